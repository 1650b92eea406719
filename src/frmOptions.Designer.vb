<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmOptions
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmOptions))
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel
        Me.comDefault = New System.Windows.Forms.Button
        Me.comOK = New System.Windows.Forms.Button
        Me.comCancel = New System.Windows.Forms.Button
        Me.comPath3DDownload = New System.Windows.Forms.Button
        Me.lblPath3DDownloadCaption = New System.Windows.Forms.Label
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.comPathINI = New System.Windows.Forms.Button
        Me.comPathCamera = New System.Windows.Forms.Button
        Me.dlgFileOpen = New System.Windows.Forms.OpenFileDialog
        Me.dlgFileSave = New System.Windows.Forms.SaveFileDialog
        Me.folderBrowserDialog = New System.Windows.Forms.FolderBrowserDialog
        Me.hlpProv = New System.Windows.Forms.HelpProvider
        Me.lblPath3DDownload = New System.Windows.Forms.Label
        Me.lblPathINI = New System.Windows.Forms.Label
        Me.lblPathINICaption = New System.Windows.Forms.Label
        Me.lblPathCamera = New System.Windows.Forms.Label
        Me.lblPathCameraCaption = New System.Windows.Forms.Label
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.BackColor = System.Drawing.Color.Transparent
        Me.TableLayoutPanel1.ColumnCount = 3
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.TableLayoutPanel1.Controls.Add(Me.comDefault, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.comOK, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.comCancel, 2, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(149, 256)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(276, 37)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'comDefault
        '
        Me.comDefault.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.comDefault.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.comDefault.Location = New System.Drawing.Point(8, 5)
        Me.comDefault.Name = "comDefault"
        Me.comDefault.Size = New System.Drawing.Size(75, 27)
        Me.comDefault.TabIndex = 2
        Me.comDefault.Text = "&Defaults"
        Me.ToolTip1.SetToolTip(Me.comDefault, "Return to default paths")
        Me.comDefault.UseVisualStyleBackColor = True
        '
        'comOK
        '
        Me.comOK.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.comOK.Location = New System.Drawing.Point(100, 5)
        Me.comOK.Name = "comOK"
        Me.comOK.Size = New System.Drawing.Size(75, 27)
        Me.comOK.TabIndex = 0
        Me.comOK.Text = "OK"
        Me.comOK.UseVisualStyleBackColor = True
        '
        'comCancel
        '
        Me.comCancel.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.comCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.comCancel.Location = New System.Drawing.Point(192, 5)
        Me.comCancel.Name = "comCancel"
        Me.comCancel.Size = New System.Drawing.Size(75, 27)
        Me.comCancel.TabIndex = 1
        Me.comCancel.Text = "Cancel"
        Me.comCancel.UseVisualStyleBackColor = True
        '
        'comPath3DDownload
        '
        Me.comPath3DDownload.Location = New System.Drawing.Point(390, 124)
        Me.comPath3DDownload.Name = "comPath3DDownload"
        Me.comPath3DDownload.Size = New System.Drawing.Size(28, 26)
        Me.comPath3DDownload.TabIndex = 1
        Me.comPath3DDownload.Text = "..."
        Me.ToolTip1.SetToolTip(Me.comPath3DDownload, "click to select 3D files download folder")
        Me.comPath3DDownload.UseVisualStyleBackColor = True
        '
        'lblPath3DDownloadCaption
        '
        Me.lblPath3DDownloadCaption.AutoSize = True
        Me.lblPath3DDownloadCaption.BackColor = System.Drawing.Color.Transparent
        Me.lblPath3DDownloadCaption.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPath3DDownloadCaption.Location = New System.Drawing.Point(12, 107)
        Me.lblPath3DDownloadCaption.Name = "lblPath3DDownloadCaption"
        Me.lblPath3DDownloadCaption.Size = New System.Drawing.Size(259, 15)
        Me.lblPath3DDownloadCaption.TabIndex = 2
        Me.lblPath3DDownloadCaption.Text = "Path for 3D file downloads [STEP && Parasolid]:"
        '
        'comPathINI
        '
        Me.comPathINI.Location = New System.Drawing.Point(390, 52)
        Me.comPathINI.Name = "comPathINI"
        Me.comPathINI.Size = New System.Drawing.Size(28, 26)
        Me.comPathINI.TabIndex = 5
        Me.comPathINI.Text = "..."
        Me.ToolTip1.SetToolTip(Me.comPathINI, "click to select INI file folder")
        Me.comPathINI.UseVisualStyleBackColor = True
        '
        'comPathCamera
        '
        Me.comPathCamera.Location = New System.Drawing.Point(390, 192)
        Me.comPathCamera.Name = "comPathCamera"
        Me.comPathCamera.Size = New System.Drawing.Size(28, 26)
        Me.comPathCamera.TabIndex = 8
        Me.comPathCamera.Text = "..."
        Me.ToolTip1.SetToolTip(Me.comPathCamera, "click to select camera data folder")
        Me.comPathCamera.UseVisualStyleBackColor = True
        '
        'hlpProv
        '
        Me.hlpProv.HelpNamespace = "ValteLix.chm"
        '
        'lblPath3DDownload
        '
        Me.lblPath3DDownload.BackColor = System.Drawing.Color.Transparent
        Me.lblPath3DDownload.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPath3DDownload.Location = New System.Drawing.Point(28, 122)
        Me.lblPath3DDownload.Name = "lblPath3DDownload"
        Me.lblPath3DDownload.Size = New System.Drawing.Size(349, 31)
        Me.lblPath3DDownload.TabIndex = 4
        Me.lblPath3DDownload.Text = "default path for 3Dfiles"
        Me.lblPath3DDownload.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblPathINI
        '
        Me.lblPathINI.BackColor = System.Drawing.Color.Transparent
        Me.lblPathINI.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPathINI.Location = New System.Drawing.Point(28, 50)
        Me.lblPathINI.Name = "lblPathINI"
        Me.lblPathINI.Size = New System.Drawing.Size(349, 31)
        Me.lblPathINI.TabIndex = 7
        Me.lblPathINI.Text = "default path for INI file"
        Me.lblPathINI.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblPathINICaption
        '
        Me.lblPathINICaption.AutoSize = True
        Me.lblPathINICaption.BackColor = System.Drawing.Color.Transparent
        Me.lblPathINICaption.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPathINICaption.Location = New System.Drawing.Point(12, 35)
        Me.lblPathINICaption.Name = "lblPathINICaption"
        Me.lblPathINICaption.Size = New System.Drawing.Size(89, 15)
        Me.lblPathINICaption.TabIndex = 6
        Me.lblPathINICaption.Text = "Path for INI file:"
        '
        'lblPathCamera
        '
        Me.lblPathCamera.BackColor = System.Drawing.Color.Transparent
        Me.lblPathCamera.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPathCamera.Location = New System.Drawing.Point(28, 190)
        Me.lblPathCamera.Name = "lblPathCamera"
        Me.lblPathCamera.Size = New System.Drawing.Size(349, 31)
        Me.lblPathCamera.TabIndex = 10
        Me.lblPathCamera.Text = "default path for 3Dfiles"
        Me.lblPathCamera.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblPathCameraCaption
        '
        Me.lblPathCameraCaption.AutoSize = True
        Me.lblPathCameraCaption.BackColor = System.Drawing.Color.Transparent
        Me.lblPathCameraCaption.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPathCameraCaption.Location = New System.Drawing.Point(12, 175)
        Me.lblPathCameraCaption.Name = "lblPathCameraCaption"
        Me.lblPathCameraCaption.Size = New System.Drawing.Size(283, 15)
        Me.lblPathCameraCaption.TabIndex = 9
        Me.lblPathCameraCaption.Text = "Path for third party camera data files [Camera*.csv]:"
        '
        'frmOptions
        '
        Me.AcceptButton = Me.comOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(199, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(166, Byte), Integer))
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.CancelButton = Me.comCancel
        Me.ClientSize = New System.Drawing.Size(437, 299)
        Me.Controls.Add(Me.lblPathCamera)
        Me.Controls.Add(Me.lblPathCameraCaption)
        Me.Controls.Add(Me.comPathCamera)
        Me.Controls.Add(Me.lblPathINI)
        Me.Controls.Add(Me.lblPathINICaption)
        Me.Controls.Add(Me.comPathINI)
        Me.Controls.Add(Me.lblPath3DDownload)
        Me.Controls.Add(Me.lblPath3DDownloadCaption)
        Me.Controls.Add(Me.comPath3DDownload)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.hlpProv.SetHelpKeyword(Me, "setupoptions.htm")
        Me.hlpProv.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.Topic)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmOptions"
        Me.hlpProv.SetShowHelp(Me, True)
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "ValteLix options"
        Me.ToolTip1.SetToolTip(Me, "Modify path for downloads")
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents comOK As System.Windows.Forms.Button
    Friend WithEvents comCancel As System.Windows.Forms.Button
    Friend WithEvents comPath3DDownload As System.Windows.Forms.Button
    Friend WithEvents lblPath3DDownloadCaption As System.Windows.Forms.Label
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents comDefault As System.Windows.Forms.Button
    Friend WithEvents dlgFileSave As System.Windows.Forms.SaveFileDialog
    Friend WithEvents folderBrowserDialog As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents hlpProv As System.Windows.Forms.HelpProvider
    Public WithEvents dlgFileOpen As System.Windows.Forms.OpenFileDialog
    Friend WithEvents lblPath3DDownload As System.Windows.Forms.Label
    Friend WithEvents lblPathINI As System.Windows.Forms.Label
    Friend WithEvents lblPathINICaption As System.Windows.Forms.Label
    Friend WithEvents comPathINI As System.Windows.Forms.Button
    Friend WithEvents lblPathCamera As System.Windows.Forms.Label
    Friend WithEvents lblPathCameraCaption As System.Windows.Forms.Label
    Friend WithEvents comPathCamera As System.Windows.Forms.Button
End Class
