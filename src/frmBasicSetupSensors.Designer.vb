<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmBasicSetupSensors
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
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.hlpProv = New System.Windows.Forms.HelpProvider
        Me.tblPnlLayButtons = New System.Windows.Forms.TableLayoutPanel
        Me.comCancel = New System.Windows.Forms.Button
        Me.comOK = New System.Windows.Forms.Button
        Me.grdCameraType = New System.Windows.Forms.DataGridView
        Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column2 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.lblNotes = New System.Windows.Forms.Label
        Me.tblPnlLayButtons.SuspendLayout()
        CType(Me.grdCameraType, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'tblPnlLayButtons
        '
        Me.tblPnlLayButtons.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tblPnlLayButtons.BackColor = System.Drawing.Color.Transparent
        Me.tblPnlLayButtons.ColumnCount = 2
        Me.tblPnlLayButtons.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tblPnlLayButtons.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tblPnlLayButtons.Controls.Add(Me.comCancel, 0, 0)
        Me.tblPnlLayButtons.Controls.Add(Me.comOK, 0, 0)
        Me.tblPnlLayButtons.Location = New System.Drawing.Point(192, 306)
        Me.tblPnlLayButtons.Name = "tblPnlLayButtons"
        Me.tblPnlLayButtons.RowCount = 1
        Me.tblPnlLayButtons.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tblPnlLayButtons.Size = New System.Drawing.Size(200, 37)
        Me.tblPnlLayButtons.TabIndex = 3
        '
        'comCancel
        '
        Me.comCancel.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.comCancel.Location = New System.Drawing.Point(113, 3)
        Me.comCancel.Name = "comCancel"
        Me.comCancel.Size = New System.Drawing.Size(73, 27)
        Me.comCancel.TabIndex = 1
        Me.comCancel.Text = "&Cancel"
        '
        'comOK
        '
        Me.comOK.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.comOK.Enabled = False
        Me.comOK.Location = New System.Drawing.Point(13, 3)
        Me.comOK.Name = "comOK"
        Me.comOK.Size = New System.Drawing.Size(73, 27)
        Me.comOK.TabIndex = 2
        Me.comOK.Text = "&OK"
        '
        'grdCameraType
        '
        Me.grdCameraType.AllowUserToAddRows = False
        Me.grdCameraType.AllowUserToDeleteRows = False
        Me.grdCameraType.AllowUserToResizeRows = False
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(235, Byte), Integer))
        Me.grdCameraType.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.grdCameraType.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grdCameraType.BackgroundColor = System.Drawing.SystemColors.Control
        Me.grdCameraType.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.grdCameraType.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.None
        Me.grdCameraType.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdCameraType.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column1, Me.Column2})
        Me.grdCameraType.Location = New System.Drawing.Point(0, 0)
        Me.grdCameraType.MultiSelect = False
        Me.grdCameraType.Name = "grdCameraType"
        Me.grdCameraType.Size = New System.Drawing.Size(392, 297)
        Me.grdCameraType.TabIndex = 6
        '
        'Column1
        '
        Me.Column1.HeaderText = "Column1"
        Me.Column1.Name = "Column1"
        '
        'Column2
        '
        Me.Column2.HeaderText = "Column2"
        Me.Column2.Name = "Column2"
        '
        'lblNotes
        '
        Me.lblNotes.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblNotes.Location = New System.Drawing.Point(12, 311)
        Me.lblNotes.Name = "lblNotes"
        Me.lblNotes.Size = New System.Drawing.Size(187, 32)
        Me.lblNotes.TabIndex = 7
        Me.lblNotes.Text = "Notes: click on one or more sensors to try out their impact on the key paramete" & _
            "rs" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'frmBasicSetupSensors
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(390, 343)
        Me.Controls.Add(Me.lblNotes)
        Me.Controls.Add(Me.grdCameraType)
        Me.Controls.Add(Me.tblPnlLayButtons)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmBasicSetupSensors"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Selected Cameras"
        Me.tblPnlLayButtons.ResumeLayout(False)
        CType(Me.grdCameraType, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents hlpProv As System.Windows.Forms.HelpProvider
    Friend WithEvents tblPnlLayButtons As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents comCancel As System.Windows.Forms.Button
    Friend WithEvents comOK As System.Windows.Forms.Button
    Friend WithEvents grdCameraType As System.Windows.Forms.DataGridView
    Friend WithEvents Column1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents lblNotes As System.Windows.Forms.Label
End Class
