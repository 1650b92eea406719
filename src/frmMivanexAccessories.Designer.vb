<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMivanexAccessories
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMivanexAccessories))
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.pctLogoMivanexFusion = New System.Windows.Forms.PictureBox()
        Me.tabLayPnlButtons = New System.Windows.Forms.TableLayoutPanel()
        Me.comOK = New System.Windows.Forms.Button()
        Me.comCancel = New System.Windows.Forms.Button()
        Me.tabLayPnlMain = New System.Windows.Forms.TableLayoutPanel()
        Me.grdAccessCurr = New System.Windows.Forms.DataGridView()
        Me.col1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.lstAccessOptions = New System.Windows.Forms.ListBox()
        Me.comItemAdd = New System.Windows.Forms.Button()
        Me.tabLayPnlDesc = New System.Windows.Forms.TableLayoutPanel()
        Me.lblDesc = New System.Windows.Forms.Label()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.comItemMoveUp = New System.Windows.Forms.Button()
        Me.comItemDrawAntiClockwise = New System.Windows.Forms.Button()
        Me.comItemRemove = New System.Windows.Forms.Button()
        Me.comItemDrawClockwise = New System.Windows.Forms.Button()
        Me.comItemMoveDown = New System.Windows.Forms.Button()
        Me.lbWarn = New System.Windows.Forms.Label()
        Me.tabLayPnlVertButtons = New System.Windows.Forms.TableLayoutPanel()
        Me.hlpProv = New System.Windows.Forms.HelpProvider()
        CType(Me.pctLogoMivanexFusion, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabLayPnlButtons.SuspendLayout()
        Me.tabLayPnlMain.SuspendLayout()
        CType(Me.grdAccessCurr, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabLayPnlDesc.SuspendLayout()
        Me.tabLayPnlVertButtons.SuspendLayout()
        Me.SuspendLayout()
        '
        'pctLogoMivanexFusion
        '
        Me.pctLogoMivanexFusion.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.pctLogoMivanexFusion.BackgroundImage = CType(resources.GetObject("pctLogoMivanexFusion.BackgroundImage"), System.Drawing.Image)
        Me.pctLogoMivanexFusion.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.pctLogoMivanexFusion.Location = New System.Drawing.Point(11, 343)
        Me.pctLogoMivanexFusion.Name = "pctLogoMivanexFusion"
        Me.pctLogoMivanexFusion.Size = New System.Drawing.Size(99, 37)
        Me.pctLogoMivanexFusion.TabIndex = 81
        Me.pctLogoMivanexFusion.TabStop = False
        '
        'tabLayPnlButtons
        '
        Me.tabLayPnlButtons.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tabLayPnlButtons.BackColor = System.Drawing.Color.Transparent
        Me.tabLayPnlButtons.ColumnCount = 2
        Me.tabLayPnlButtons.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tabLayPnlButtons.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tabLayPnlButtons.Controls.Add(Me.comOK, 0, 0)
        Me.tabLayPnlButtons.Controls.Add(Me.comCancel, 1, 0)
        Me.tabLayPnlButtons.Location = New System.Drawing.Point(339, 343)
        Me.tabLayPnlButtons.Name = "tabLayPnlButtons"
        Me.tabLayPnlButtons.RowCount = 1
        Me.tabLayPnlButtons.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tabLayPnlButtons.Size = New System.Drawing.Size(173, 37)
        Me.tabLayPnlButtons.TabIndex = 82
        '
        'comOK
        '
        Me.comOK.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.comOK.Enabled = False
        Me.comOK.Location = New System.Drawing.Point(5, 5)
        Me.comOK.Name = "comOK"
        Me.comOK.Size = New System.Drawing.Size(75, 27)
        Me.comOK.TabIndex = 23
        Me.comOK.Text = "&OK"
        '
        'comCancel
        '
        Me.comCancel.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.comCancel.Location = New System.Drawing.Point(98, 5)
        Me.comCancel.Margin = New System.Windows.Forms.Padding(3, 3, 0, 3)
        Me.comCancel.Name = "comCancel"
        Me.comCancel.Size = New System.Drawing.Size(75, 27)
        Me.comCancel.TabIndex = 24
        Me.comCancel.Text = "&Cancel"
        '
        'tabLayPnlMain
        '
        Me.tabLayPnlMain.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tabLayPnlMain.ColumnCount = 3
        Me.tabLayPnlMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 230.0!))
        Me.tabLayPnlMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 32.0!))
        Me.tabLayPnlMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tabLayPnlMain.Controls.Add(Me.grdAccessCurr, 2, 0)
        Me.tabLayPnlMain.Controls.Add(Me.lstAccessOptions, 0, 0)
        Me.tabLayPnlMain.Controls.Add(Me.comItemAdd, 1, 0)
        Me.tabLayPnlMain.Location = New System.Drawing.Point(11, 53)
        Me.tabLayPnlMain.Name = "tabLayPnlMain"
        Me.tabLayPnlMain.RowCount = 1
        Me.tabLayPnlMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tabLayPnlMain.Size = New System.Drawing.Size(466, 273)
        Me.tabLayPnlMain.TabIndex = 83
        '
        'grdAccessCurr
        '
        Me.grdAccessCurr.AllowUserToAddRows = False
        Me.grdAccessCurr.AllowUserToDeleteRows = False
        Me.grdAccessCurr.AllowUserToResizeColumns = False
        Me.grdAccessCurr.AllowUserToResizeRows = False
        Me.grdAccessCurr.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.grdAccessCurr.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.grdAccessCurr.BackgroundColor = System.Drawing.SystemColors.Control
        Me.grdAccessCurr.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grdAccessCurr.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.grdAccessCurr.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdAccessCurr.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.col1, Me.Column1})
        Me.grdAccessCurr.Location = New System.Drawing.Point(265, 3)
        Me.grdAccessCurr.MultiSelect = False
        Me.grdAccessCurr.Name = "grdAccessCurr"
        Me.grdAccessCurr.ReadOnly = True
        Me.grdAccessCurr.RowHeadersVisible = False
        Me.grdAccessCurr.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.grdAccessCurr.Size = New System.Drawing.Size(200, 267)
        Me.grdAccessCurr.TabIndex = 21
        '
        'col1
        '
        Me.col1.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.col1.HeaderText = "Accessory"
        Me.col1.MinimumWidth = 100
        Me.col1.Name = "col1"
        Me.col1.ReadOnly = True
        '
        'Column1
        '
        Me.Column1.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.Column1.HeaderText = "╗║╔"
        Me.Column1.MinimumWidth = 25
        Me.Column1.Name = "Column1"
        Me.Column1.ReadOnly = True
        Me.Column1.Width = 40
        '
        'lstAccessOptions
        '
        Me.lstAccessOptions.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lstAccessOptions.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstAccessOptions.FormattingEnabled = True
        Me.lstAccessOptions.ItemHeight = 16
        Me.lstAccessOptions.Items.AddRange(New Object() {"Mirror cube: 35-07-00-000", "Mirror cube adaptor: 35-07-02-000", "Inline mount: 35-07-11-000", "25.4mm filter holder: 35-07-21-000", "Aperture Set: 35-07-20-000", "Adjustable iris: 35-07-25-000"})
        Me.lstAccessOptions.Location = New System.Drawing.Point(3, 86)
        Me.lstAccessOptions.Name = "lstAccessOptions"
        Me.lstAccessOptions.Size = New System.Drawing.Size(224, 100)
        Me.lstAccessOptions.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.lstAccessOptions, "List of available accessories")
        '
        'comItemAdd
        '
        Me.comItemAdd.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.comItemAdd.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.comItemAdd.Location = New System.Drawing.Point(233, 123)
        Me.comItemAdd.Name = "comItemAdd"
        Me.comItemAdd.Size = New System.Drawing.Size(26, 27)
        Me.comItemAdd.TabIndex = 22
        Me.comItemAdd.Text = "→"
        Me.comItemAdd.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.comItemAdd, "Add item / insert after")
        Me.comItemAdd.UseVisualStyleBackColor = True
        '
        'tabLayPnlDesc
        '
        Me.tabLayPnlDesc.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tabLayPnlDesc.BackColor = System.Drawing.Color.FromArgb(CType(CType(199, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(166, Byte), Integer))
        Me.tabLayPnlDesc.BackgroundImage = CType(resources.GetObject("tabLayPnlDesc.BackgroundImage"), System.Drawing.Image)
        Me.tabLayPnlDesc.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.tabLayPnlDesc.ColumnCount = 1
        Me.tabLayPnlDesc.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tabLayPnlDesc.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tabLayPnlDesc.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tabLayPnlDesc.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tabLayPnlDesc.Controls.Add(Me.lblDesc, 0, 0)
        Me.tabLayPnlDesc.Location = New System.Drawing.Point(0, 0)
        Me.tabLayPnlDesc.Name = "tabLayPnlDesc"
        Me.tabLayPnlDesc.RowCount = 1
        Me.tabLayPnlDesc.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tabLayPnlDesc.Size = New System.Drawing.Size(525, 47)
        Me.tabLayPnlDesc.TabIndex = 103
        '
        'lblDesc
        '
        Me.lblDesc.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblDesc.BackColor = System.Drawing.Color.Transparent
        Me.lblDesc.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDesc.Location = New System.Drawing.Point(11, 0)
        Me.lblDesc.Margin = New System.Windows.Forms.Padding(11, 0, 11, 0)
        Me.lblDesc.Name = "lblDesc"
        Me.lblDesc.Size = New System.Drawing.Size(503, 47)
        Me.lblDesc.TabIndex = 4
        Me.lblDesc.Text = "Accessories for branch1 between camera tube and zoom" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Above beam split" & _
            "ter"
        Me.lblDesc.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'comItemMoveUp
        '
        Me.comItemMoveUp.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.comItemMoveUp.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.comItemMoveUp.Location = New System.Drawing.Point(3, 5)
        Me.comItemMoveUp.Name = "comItemMoveUp"
        Me.comItemMoveUp.Size = New System.Drawing.Size(26, 27)
        Me.comItemMoveUp.TabIndex = 23
        Me.comItemMoveUp.Text = "↑"
        Me.comItemMoveUp.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.comItemMoveUp, "Move up list")
        Me.comItemMoveUp.UseVisualStyleBackColor = True
        '
        'comItemDrawAntiClockwise
        '
        Me.comItemDrawAntiClockwise.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.comItemDrawAntiClockwise.Enabled = False
        Me.comItemDrawAntiClockwise.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.comItemDrawAntiClockwise.Location = New System.Drawing.Point(3, 42)
        Me.comItemDrawAntiClockwise.Name = "comItemDrawAntiClockwise"
        Me.comItemDrawAntiClockwise.Size = New System.Drawing.Size(26, 27)
        Me.comItemDrawAntiClockwise.TabIndex = 24
        Me.comItemDrawAntiClockwise.Text = "╝"
        Me.comItemDrawAntiClockwise.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.comItemDrawAntiClockwise, "Draw as anticlockwise")
        Me.comItemDrawAntiClockwise.UseVisualStyleBackColor = True
        '
        'comItemRemove
        '
        Me.comItemRemove.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.comItemRemove.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.comItemRemove.Location = New System.Drawing.Point(3, 79)
        Me.comItemRemove.Name = "comItemRemove"
        Me.comItemRemove.Size = New System.Drawing.Size(26, 27)
        Me.comItemRemove.TabIndex = 25
        Me.comItemRemove.Text = "←"
        Me.comItemRemove.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.comItemRemove, "Remove item")
        Me.comItemRemove.UseVisualStyleBackColor = True
        '
        'comItemDrawClockwise
        '
        Me.comItemDrawClockwise.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.comItemDrawClockwise.Enabled = False
        Me.comItemDrawClockwise.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.comItemDrawClockwise.Location = New System.Drawing.Point(3, 116)
        Me.comItemDrawClockwise.Name = "comItemDrawClockwise"
        Me.comItemDrawClockwise.Size = New System.Drawing.Size(26, 27)
        Me.comItemDrawClockwise.TabIndex = 26
        Me.comItemDrawClockwise.Text = "╗"
        Me.comItemDrawClockwise.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.comItemDrawClockwise, "Draw as clockwise")
        Me.comItemDrawClockwise.UseVisualStyleBackColor = True
        '
        'comItemMoveDown
        '
        Me.comItemMoveDown.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.comItemMoveDown.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.comItemMoveDown.Location = New System.Drawing.Point(3, 153)
        Me.comItemMoveDown.Name = "comItemMoveDown"
        Me.comItemMoveDown.Size = New System.Drawing.Size(26, 27)
        Me.comItemMoveDown.TabIndex = 27
        Me.comItemMoveDown.Text = "↓"
        Me.comItemMoveDown.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.comItemMoveDown, "Move down list")
        Me.comItemMoveDown.UseVisualStyleBackColor = True
        '
        'lbWarn
        '
        Me.lbWarn.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbWarn.BackColor = System.Drawing.Color.Transparent
        Me.lbWarn.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbWarn.Location = New System.Drawing.Point(128, 341)
        Me.lbWarn.Name = "lbWarn"
        Me.lbWarn.Size = New System.Drawing.Size(194, 41)
        Me.lbWarn.TabIndex = 104
        Me.lbWarn.Text = "Warning: not every combination will give the desired results!"
        Me.lbWarn.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'tabLayPnlVertButtons
        '
        Me.tabLayPnlVertButtons.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tabLayPnlVertButtons.ColumnCount = 1
        Me.tabLayPnlVertButtons.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tabLayPnlVertButtons.Controls.Add(Me.comItemRemove, 0, 2)
        Me.tabLayPnlVertButtons.Controls.Add(Me.comItemDrawAntiClockwise, 0, 1)
        Me.tabLayPnlVertButtons.Controls.Add(Me.comItemMoveDown, 0, 4)
        Me.tabLayPnlVertButtons.Controls.Add(Me.comItemDrawClockwise, 0, 3)
        Me.tabLayPnlVertButtons.Controls.Add(Me.comItemMoveUp, 0, 0)
        Me.tabLayPnlVertButtons.Location = New System.Drawing.Point(482, 97)
        Me.tabLayPnlVertButtons.Name = "tabLayPnlVertButtons"
        Me.tabLayPnlVertButtons.RowCount = 5
        Me.tabLayPnlVertButtons.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.tabLayPnlVertButtons.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.tabLayPnlVertButtons.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.tabLayPnlVertButtons.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.tabLayPnlVertButtons.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.tabLayPnlVertButtons.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tabLayPnlVertButtons.Size = New System.Drawing.Size(32, 185)
        Me.tabLayPnlVertButtons.TabIndex = 105
        '
        'hlpProv
        '
        Me.hlpProv.HelpNamespace = "ValteLix.chm"
        '
        'frmMivanexAccessories
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(524, 388)
        Me.Controls.Add(Me.tabLayPnlVertButtons)
        Me.Controls.Add(Me.lbWarn)
        Me.Controls.Add(Me.tabLayPnlDesc)
        Me.Controls.Add(Me.tabLayPnlMain)
        Me.Controls.Add(Me.tabLayPnlButtons)
        Me.Controls.Add(Me.pctLogoMivanexFusion)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.hlpProv.SetHelpKeyword(Me, "configuratoraccessories.htm")
        Me.hlpProv.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.Topic)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmMivanexAccessories"
        Me.hlpProv.SetShowHelp(Me, True)
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Mivanex Accessory Chooser"
        CType(Me.pctLogoMivanexFusion, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabLayPnlButtons.ResumeLayout(False)
        Me.tabLayPnlMain.ResumeLayout(False)
        CType(Me.grdAccessCurr, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabLayPnlDesc.ResumeLayout(False)
        Me.tabLayPnlVertButtons.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pctLogoMivanexFusion As System.Windows.Forms.PictureBox
    Friend WithEvents tabLayPnlButtons As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents comOK As System.Windows.Forms.Button
    Friend WithEvents comCancel As System.Windows.Forms.Button
    Friend WithEvents tabLayPnlMain As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents tabLayPnlDesc As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents lblDesc As System.Windows.Forms.Label
    Friend WithEvents lstAccessOptions As System.Windows.Forms.ListBox
    Friend WithEvents grdAccessCurr As System.Windows.Forms.DataGridView
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents comItemAdd As System.Windows.Forms.Button
    Friend WithEvents comItemMoveUp As System.Windows.Forms.Button
    Friend WithEvents comItemDrawAntiClockwise As System.Windows.Forms.Button
    Friend WithEvents comItemRemove As System.Windows.Forms.Button
    Friend WithEvents comItemDrawClockwise As System.Windows.Forms.Button
    Friend WithEvents comItemMoveDown As System.Windows.Forms.Button
    Friend WithEvents lbWarn As System.Windows.Forms.Label
    Friend WithEvents tabLayPnlVertButtons As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents col1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents hlpProv As System.Windows.Forms.HelpProvider
End Class
