<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMagXSetup
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMagXSetup))
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel
        Me.comPDF = New System.Windows.Forms.Button
        Me.comCancel = New System.Windows.Forms.Button
        Me.comOK = New System.Windows.Forms.Button
        Me.lblLens = New System.Windows.Forms.Label
        Me.lblAdapter = New System.Windows.Forms.Label
        Me.lblCaption1 = New System.Windows.Forms.Label
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.pctLogoMagX = New System.Windows.Forms.PictureBox
        Me.lstLens = New System.Windows.Forms.ListBox
        Me.lstCameraAdapter = New System.Windows.Forms.ListBox
        Me.hlpProv = New System.Windows.Forms.HelpProvider
        Me.lblCaption2 = New System.Windows.Forms.Label
        Me.lblSizeLensImgMax = New System.Windows.Forms.Label
        Me.lblSizeSensor = New System.Windows.Forms.Label
        Me.lblStatus = New System.Windows.Forms.Label
        Me.TableLayoutPanel1.SuspendLayout()
        CType(Me.pctLogoMagX, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.BackColor = System.Drawing.Color.Transparent
        Me.TableLayoutPanel1.ColumnCount = 4
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33334!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33334!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33334!))
        Me.TableLayoutPanel1.Controls.Add(Me.comPDF, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.comCancel, 3, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.comOK, 2, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(164, 498)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(276, 37)
        Me.TableLayoutPanel1.TabIndex = 1
        '
        'comPDF
        '
        Me.comPDF.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.comPDF.Location = New System.Drawing.Point(6, 5)
        Me.comPDF.Name = "comPDF"
        Me.comPDF.Size = New System.Drawing.Size(72, 27)
        Me.comPDF.TabIndex = 2
        Me.comPDF.Text = "&PDF"
        Me.ToolTip1.SetToolTip(Me.comPDF, "View pdf summary of mag.X configurations")
        '
        'comCancel
        '
        Me.comCancel.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.comCancel.Location = New System.Drawing.Point(196, 5)
        Me.comCancel.Name = "comCancel"
        Me.comCancel.Size = New System.Drawing.Size(73, 27)
        Me.comCancel.TabIndex = 4
        Me.comCancel.Text = "&Cancel"
        '
        'comOK
        '
        Me.comOK.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.comOK.Enabled = False
        Me.comOK.Location = New System.Drawing.Point(111, 5)
        Me.comOK.Name = "comOK"
        Me.comOK.Size = New System.Drawing.Size(72, 27)
        Me.comOK.TabIndex = 3
        Me.comOK.Text = "&OK"
        Me.ToolTip1.SetToolTip(Me.comOK, "Press OK and ValteLix will setup" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & " conditions to ensure that" & _
                " the selected" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "optics combination will appear as" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "a solution in the main program")
        '
        'lblLens
        '
        Me.lblLens.BackColor = System.Drawing.Color.Transparent
        Me.lblLens.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblLens.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLens.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.lblLens.Location = New System.Drawing.Point(12, 66)
        Me.lblLens.Name = "lblLens"
        Me.lblLens.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblLens.Size = New System.Drawing.Size(260, 15)
        Me.lblLens.TabIndex = 75
        Me.lblLens.Text = "mag.X basic system [objective + tube lens]:"
        '
        'lblAdapter
        '
        Me.lblAdapter.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblAdapter.BackColor = System.Drawing.Color.Transparent
        Me.lblAdapter.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblAdapter.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAdapter.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.lblAdapter.Location = New System.Drawing.Point(12, 249)
        Me.lblAdapter.Name = "lblAdapter"
        Me.lblAdapter.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblAdapter.Size = New System.Drawing.Size(145, 15)
        Me.lblAdapter.TabIndex = 74
        Me.lblAdapter.Text = "Camera adapter type:"
        '
        'lblCaption1
        '
        Me.lblCaption1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblCaption1.BackColor = System.Drawing.Color.Transparent
        Me.lblCaption1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCaption1.Location = New System.Drawing.Point(12, 9)
        Me.lblCaption1.Name = "lblCaption1"
        Me.lblCaption1.Size = New System.Drawing.Size(428, 54)
        Me.lblCaption1.TabIndex = 76
        Me.lblCaption1.Text = "Choose MAG.X key components:" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & " - optics [objective and tube lens] " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & " - camera adapter "
        '
        'pctLogoMagX
        '
        Me.pctLogoMagX.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.pctLogoMagX.BackgroundImage = CType(resources.GetObject("pctLogoMagX.BackgroundImage"), System.Drawing.Image)
        Me.pctLogoMagX.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.pctLogoMagX.Location = New System.Drawing.Point(24, 506)
        Me.pctLogoMagX.Name = "pctLogoMagX"
        Me.pctLogoMagX.Size = New System.Drawing.Size(99, 24)
        Me.pctLogoMagX.TabIndex = 77
        Me.pctLogoMagX.TabStop = False
        '
        'lstLens
        '
        Me.lstLens.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lstLens.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstLens.FormattingEnabled = True
        Me.lstLens.ItemHeight = 16
        Me.lstLens.Items.AddRange(New Object() {"lens 1", "lens 2", "lens 3", "lens 4", "lens 5", "lens 6", "lens 7", "lens 8", "lens 9"})
        Me.lstLens.Location = New System.Drawing.Point(24, 84)
        Me.lstLens.Name = "lstLens"
        Me.lstLens.Size = New System.Drawing.Size(416, 148)
        Me.lstLens.TabIndex = 0
        '
        'lstCameraAdapter
        '
        Me.lstCameraAdapter.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lstCameraAdapter.Enabled = False
        Me.lstCameraAdapter.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstCameraAdapter.FormattingEnabled = True
        Me.lstCameraAdapter.ItemHeight = 15
        Me.lstCameraAdapter.Location = New System.Drawing.Point(24, 267)
        Me.lstCameraAdapter.Name = "lstCameraAdapter"
        Me.lstCameraAdapter.Size = New System.Drawing.Size(416, 94)
        Me.lstCameraAdapter.TabIndex = 1
        '
        'hlpProv
        '
        Me.hlpProv.HelpNamespace = "ValteLix.chm"
        '
        'lblCaption2
        '
        Me.lblCaption2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblCaption2.BackColor = System.Drawing.Color.Transparent
        Me.lblCaption2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCaption2.ForeColor = System.Drawing.Color.Silver
        Me.lblCaption2.Location = New System.Drawing.Point(12, 471)
        Me.lblCaption2.Name = "lblCaption2"
        Me.lblCaption2.Size = New System.Drawing.Size(434, 19)
        Me.lblCaption2.TabIndex = 80
        Me.lblCaption2.Text = "Press OK to setup specifications for your choices" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'lblSizeLensImgMax
        '
        Me.lblSizeLensImgMax.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblSizeLensImgMax.BackColor = System.Drawing.Color.Transparent
        Me.lblSizeLensImgMax.Location = New System.Drawing.Point(142, 373)
        Me.lblSizeLensImgMax.Name = "lblSizeLensImgMax"
        Me.lblSizeLensImgMax.Size = New System.Drawing.Size(173, 19)
        Me.lblSizeLensImgMax.TabIndex = 85
        Me.lblSizeLensImgMax.Text = "Max Img size: 25mm"
        Me.lblSizeLensImgMax.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblSizeSensor
        '
        Me.lblSizeSensor.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblSizeSensor.BackColor = System.Drawing.Color.Transparent
        Me.lblSizeSensor.Location = New System.Drawing.Point(25, 373)
        Me.lblSizeSensor.Name = "lblSizeSensor"
        Me.lblSizeSensor.Size = New System.Drawing.Size(115, 19)
        Me.lblSizeSensor.TabIndex = 84
        Me.lblSizeSensor.Text = "Sensor size: 30mm"
        Me.lblSizeSensor.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblStatus
        '
        Me.lblStatus.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblStatus.BackColor = System.Drawing.Color.Transparent
        Me.lblStatus.Location = New System.Drawing.Point(24, 399)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(291, 71)
        Me.lblStatus.TabIndex = 83
        Me.lblStatus.Text = "Sensor size: image size"
        '
        'frmMagXSetup
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(458, 547)
        Me.Controls.Add(Me.lblSizeLensImgMax)
        Me.Controls.Add(Me.lblSizeSensor)
        Me.Controls.Add(Me.lblStatus)
        Me.Controls.Add(Me.lblCaption2)
        Me.Controls.Add(Me.lstCameraAdapter)
        Me.Controls.Add(Me.lstLens)
        Me.Controls.Add(Me.pctLogoMagX)
        Me.Controls.Add(Me.lblCaption1)
        Me.Controls.Add(Me.lblLens)
        Me.Controls.Add(Me.lblAdapter)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.hlpProv.SetHelpKeyword(Me, "magxconditionssetup.htm")
        Me.hlpProv.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.Topic)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmMagXSetup"
        Me.hlpProv.SetShowHelp(Me, True)
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Tag = "MagXSetup"
        Me.Text = "SETUP Specifications: MAG.X"
        Me.TableLayoutPanel1.ResumeLayout(False)
        CType(Me.pctLogoMagX, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents comOK As System.Windows.Forms.Button
    Friend WithEvents comCancel As System.Windows.Forms.Button
    Public WithEvents lblLens As System.Windows.Forms.Label
    Public WithEvents lblAdapter As System.Windows.Forms.Label
    Friend WithEvents lblCaption1 As System.Windows.Forms.Label
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents pctLogoMagX As System.Windows.Forms.PictureBox
    Friend WithEvents lstLens As System.Windows.Forms.ListBox
    Friend WithEvents lstCameraAdapter As System.Windows.Forms.ListBox
    Friend WithEvents hlpProv As System.Windows.Forms.HelpProvider
    Friend WithEvents lblCaption2 As System.Windows.Forms.Label
    Friend WithEvents lblSizeLensImgMax As System.Windows.Forms.Label
    Friend WithEvents lblSizeSensor As System.Windows.Forms.Label
    Friend WithEvents lblStatus As System.Windows.Forms.Label
    Friend WithEvents comPDF As System.Windows.Forms.Button
End Class
