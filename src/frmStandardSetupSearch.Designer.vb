<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmStandardSetupSearch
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmStandardSetupSearch))
        Me.tabLayPnlClose = New System.Windows.Forms.TableLayoutPanel
        Me.comOK = New System.Windows.Forms.Button
        Me.comCancel = New System.Windows.Forms.Button
        Me.tabLayPnlMain = New System.Windows.Forms.TableLayoutPanel
        Me.lblMag2 = New System.Windows.Forms.Label
        Me.txtMagLeastNeg = New System.Windows.Forms.TextBox
        Me.lblMag1 = New System.Windows.Forms.Label
        Me.lblSubFamilies = New System.Windows.Forms.Label
        Me.lblExclude = New System.Windows.Forms.Label
        Me.txtExclude = New System.Windows.Forms.TextBox
        Me.lblInclude = New System.Windows.Forms.Label
        Me.txtInclude = New System.Windows.Forms.TextBox
        Me.lstSubTypes = New System.Windows.Forms.ListBox
        Me.txtMagMostNeg = New System.Windows.Forms.TextBox
        Me.chkSubTypesAll = New System.Windows.Forms.CheckBox
        Me.lblTitle = New System.Windows.Forms.Label
        Me.lstLensesSel = New System.Windows.Forms.ListBox
        Me.lblLensSelNos = New System.Windows.Forms.Label
        Me.tabLayPnlFns = New System.Windows.Forms.TableLayoutPanel
        Me.comAllLenses = New System.Windows.Forms.Button
        Me.comReset = New System.Windows.Forms.Button
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.hlpProv = New System.Windows.Forms.HelpProvider
        Me.tabLayPnlFooter = New System.Windows.Forms.TableLayoutPanel
        Me.picLogoMain = New System.Windows.Forms.PictureBox
        Me.tabLayPnlClose.SuspendLayout()
        Me.tabLayPnlMain.SuspendLayout()
        Me.tabLayPnlFns.SuspendLayout()
        Me.tabLayPnlFooter.SuspendLayout()
        CType(Me.picLogoMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'tabLayPnlClose
        '
        Me.tabLayPnlClose.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tabLayPnlClose.BackColor = System.Drawing.SystemColors.Control
        Me.tabLayPnlClose.ColumnCount = 2
        Me.tabLayPnlClose.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tabLayPnlClose.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tabLayPnlClose.Controls.Add(Me.comOK, 0, 0)
        Me.tabLayPnlClose.Controls.Add(Me.comCancel, 1, 0)
        Me.tabLayPnlClose.Location = New System.Drawing.Point(344, 3)
        Me.tabLayPnlClose.Name = "tabLayPnlClose"
        Me.tabLayPnlClose.RowCount = 1
        Me.tabLayPnlClose.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tabLayPnlClose.Size = New System.Drawing.Size(146, 44)
        Me.tabLayPnlClose.TabIndex = 0
        '
        'comOK
        '
        Me.comOK.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.comOK.Location = New System.Drawing.Point(3, 8)
        Me.comOK.Name = "comOK"
        Me.comOK.Size = New System.Drawing.Size(67, 27)
        Me.comOK.TabIndex = 0
        Me.comOK.Text = "OK"
        '
        'comCancel
        '
        Me.comCancel.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.comCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.comCancel.Location = New System.Drawing.Point(77, 8)
        Me.comCancel.Margin = New System.Windows.Forms.Padding(3, 3, 0, 3)
        Me.comCancel.Name = "comCancel"
        Me.comCancel.Size = New System.Drawing.Size(67, 27)
        Me.comCancel.TabIndex = 1
        Me.comCancel.Text = "Cancel"
        '
        'tabLayPnlMain
        '
        Me.tabLayPnlMain.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tabLayPnlMain.ColumnCount = 4
        Me.tabLayPnlMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.tabLayPnlMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.tabLayPnlMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.tabLayPnlMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.tabLayPnlMain.Controls.Add(Me.lblMag2, 2, 4)
        Me.tabLayPnlMain.Controls.Add(Me.txtMagLeastNeg, 3, 4)
        Me.tabLayPnlMain.Controls.Add(Me.lblMag1, 0, 4)
        Me.tabLayPnlMain.Controls.Add(Me.lblSubFamilies, 0, 3)
        Me.tabLayPnlMain.Controls.Add(Me.lblExclude, 0, 2)
        Me.tabLayPnlMain.Controls.Add(Me.txtExclude, 1, 2)
        Me.tabLayPnlMain.Controls.Add(Me.lblInclude, 0, 1)
        Me.tabLayPnlMain.Controls.Add(Me.txtInclude, 1, 1)
        Me.tabLayPnlMain.Controls.Add(Me.lstSubTypes, 2, 3)
        Me.tabLayPnlMain.Controls.Add(Me.txtMagMostNeg, 1, 4)
        Me.tabLayPnlMain.Controls.Add(Me.chkSubTypesAll, 1, 3)
        Me.tabLayPnlMain.Controls.Add(Me.lblTitle, 0, 0)
        Me.tabLayPnlMain.Controls.Add(Me.lstLensesSel, 0, 6)
        Me.tabLayPnlMain.Controls.Add(Me.lblLensSelNos, 0, 5)
        Me.tabLayPnlMain.Location = New System.Drawing.Point(15, 12)
        Me.tabLayPnlMain.Name = "tabLayPnlMain"
        Me.tabLayPnlMain.RowCount = 7
        Me.tabLayPnlMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tabLayPnlMain.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.tabLayPnlMain.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.tabLayPnlMain.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.tabLayPnlMain.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.tabLayPnlMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.tabLayPnlMain.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.tabLayPnlMain.Size = New System.Drawing.Size(475, 394)
        Me.tabLayPnlMain.TabIndex = 1
        '
        'lblMag2
        '
        Me.lblMag2.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblMag2.AutoSize = True
        Me.lblMag2.Location = New System.Drawing.Point(239, 205)
        Me.lblMag2.Name = "lblMag2"
        Me.lblMag2.Size = New System.Drawing.Size(112, 26)
        Me.lblMag2.TabIndex = 9
        Me.lblMag2.Text = "Minimum acceptable magnification"
        Me.lblMag2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtMagLeastNeg
        '
        Me.txtMagLeastNeg.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtMagLeastNeg.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtMagLeastNeg.Location = New System.Drawing.Point(357, 208)
        Me.txtMagLeastNeg.Name = "txtMagLeastNeg"
        Me.txtMagLeastNeg.Size = New System.Drawing.Size(115, 22)
        Me.txtMagLeastNeg.TabIndex = 8
        Me.txtMagLeastNeg.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lblMag1
        '
        Me.lblMag1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblMag1.AutoSize = True
        Me.lblMag1.Location = New System.Drawing.Point(3, 205)
        Me.lblMag1.Name = "lblMag1"
        Me.lblMag1.Size = New System.Drawing.Size(112, 26)
        Me.lblMag1.TabIndex = 7
        Me.lblMag1.Text = "Maximum acceptable magnification"
        Me.lblMag1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblSubFamilies
        '
        Me.lblSubFamilies.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblSubFamilies.Location = New System.Drawing.Point(3, 140)
        Me.lblSubFamilies.Name = "lblSubFamilies"
        Me.lblSubFamilies.Size = New System.Drawing.Size(99, 65)
        Me.lblSubFamilies.TabIndex = 5
        Me.lblSubFamilies.Text = "Lens sub families"
        Me.lblSubFamilies.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblExclude
        '
        Me.lblExclude.AutoSize = True
        Me.lblExclude.Location = New System.Drawing.Point(3, 83)
        Me.lblExclude.Name = "lblExclude"
        Me.lblExclude.Size = New System.Drawing.Size(96, 26)
        Me.lblExclude.TabIndex = 2
        Me.lblExclude.Text = "Exclude: " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "[wildcards allowed]"
        '
        'txtExclude
        '
        Me.txtExclude.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtExclude.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.tabLayPnlMain.SetColumnSpan(Me.txtExclude, 3)
        Me.txtExclude.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtExclude.Location = New System.Drawing.Point(121, 86)
        Me.txtExclude.Margin = New System.Windows.Forms.Padding(3, 3, 3, 10)
        Me.txtExclude.Multiline = True
        Me.txtExclude.Name = "txtExclude"
        Me.txtExclude.Size = New System.Drawing.Size(351, 44)
        Me.txtExclude.TabIndex = 3
        '
        'lblInclude
        '
        Me.lblInclude.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblInclude.AutoSize = True
        Me.lblInclude.Location = New System.Drawing.Point(3, 20)
        Me.lblInclude.Name = "lblInclude"
        Me.lblInclude.Size = New System.Drawing.Size(112, 52)
        Me.lblInclude.TabIndex = 0
        Me.lblInclude.Text = "Search for: " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "[wildcards allowed. Use ';' to seperate multiple terms]"
        '
        'txtInclude
        '
        Me.txtInclude.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtInclude.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.tabLayPnlMain.SetColumnSpan(Me.txtInclude, 3)
        Me.txtInclude.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtInclude.Location = New System.Drawing.Point(121, 23)
        Me.txtInclude.Margin = New System.Windows.Forms.Padding(3, 3, 3, 10)
        Me.txtInclude.Multiline = True
        Me.txtInclude.Name = "txtInclude"
        Me.txtInclude.Size = New System.Drawing.Size(351, 50)
        Me.txtInclude.TabIndex = 1
        '
        'lstSubTypes
        '
        Me.lstSubTypes.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lstSubTypes.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.tabLayPnlMain.SetColumnSpan(Me.lstSubTypes, 2)
        Me.lstSubTypes.ColumnWidth = 110
        Me.lstSubTypes.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstSubTypes.FormattingEnabled = True
        Me.lstSubTypes.Items.AddRange(New Object() {"Rogonar", "Rodagon", "ApoRodagon", "MeVisC", "Inspec.x M", "Inspec.x L", "Macro", "Specials"})
        Me.lstSubTypes.Location = New System.Drawing.Point(239, 143)
        Me.lstSubTypes.Margin = New System.Windows.Forms.Padding(3, 3, 3, 10)
        Me.lstSubTypes.MultiColumn = True
        Me.lstSubTypes.Name = "lstSubTypes"
        Me.lstSubTypes.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.lstSubTypes.Size = New System.Drawing.Size(233, 52)
        Me.lstSubTypes.TabIndex = 4
        '
        'txtMagMostNeg
        '
        Me.txtMagMostNeg.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtMagMostNeg.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtMagMostNeg.Location = New System.Drawing.Point(121, 208)
        Me.txtMagMostNeg.Name = "txtMagMostNeg"
        Me.txtMagMostNeg.Size = New System.Drawing.Size(112, 22)
        Me.txtMagMostNeg.TabIndex = 6
        Me.txtMagMostNeg.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'chkSubTypesAll
        '
        Me.chkSubTypesAll.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkSubTypesAll.Location = New System.Drawing.Point(121, 159)
        Me.chkSubTypesAll.Name = "chkSubTypesAll"
        Me.chkSubTypesAll.Size = New System.Drawing.Size(112, 27)
        Me.chkSubTypesAll.TabIndex = 10
        Me.chkSubTypesAll.Text = "All families"
        Me.chkSubTypesAll.UseVisualStyleBackColor = True
        '
        'lblTitle
        '
        Me.lblTitle.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblTitle.AutoSize = True
        Me.tabLayPnlMain.SetColumnSpan(Me.lblTitle, 4)
        Me.lblTitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitle.Location = New System.Drawing.Point(3, 0)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(469, 20)
        Me.lblTitle.TabIndex = 11
        Me.lblTitle.Text = "Select standard Ralvefen lenses to display in FWD v Mag plot"
        Me.lblTitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lstLensesSel
        '
        Me.lstLensesSel.BackColor = System.Drawing.SystemColors.Control
        Me.lstLensesSel.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.tabLayPnlMain.SetColumnSpan(Me.lstLensesSel, 4)
        Me.lstLensesSel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstLensesSel.FormattingEnabled = True
        Me.lstLensesSel.Location = New System.Drawing.Point(3, 264)
        Me.lstLensesSel.MultiColumn = True
        Me.lstLensesSel.Name = "lstLensesSel"
        Me.lstLensesSel.SelectionMode = System.Windows.Forms.SelectionMode.None
        Me.lstLensesSel.Size = New System.Drawing.Size(469, 130)
        Me.lstLensesSel.TabIndex = 12
        '
        'lblLensSelNos
        '
        Me.lblLensSelNos.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tabLayPnlMain.SetColumnSpan(Me.lblLensSelNos, 4)
        Me.lblLensSelNos.Location = New System.Drawing.Point(3, 231)
        Me.lblLensSelNos.Name = "lblLensSelNos"
        Me.lblLensSelNos.Size = New System.Drawing.Size(469, 30)
        Me.lblLensSelNos.TabIndex = 13
        Me.lblLensSelNos.Text = "5 lenses selected from 64:"
        Me.lblLensSelNos.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        '
        'tabLayPnlFns
        '
        Me.tabLayPnlFns.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.tabLayPnlFns.BackColor = System.Drawing.SystemColors.Control
        Me.tabLayPnlFns.ColumnCount = 2
        Me.tabLayPnlFns.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tabLayPnlFns.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tabLayPnlFns.Controls.Add(Me.comAllLenses, 0, 0)
        Me.tabLayPnlFns.Controls.Add(Me.comReset, 1, 0)
        Me.tabLayPnlFns.Location = New System.Drawing.Point(173, 3)
        Me.tabLayPnlFns.Name = "tabLayPnlFns"
        Me.tabLayPnlFns.RowCount = 1
        Me.tabLayPnlFns.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tabLayPnlFns.Size = New System.Drawing.Size(146, 44)
        Me.tabLayPnlFns.TabIndex = 2
        '
        'comAllLenses
        '
        Me.comAllLenses.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.comAllLenses.Location = New System.Drawing.Point(1, 8)
        Me.comAllLenses.Margin = New System.Windows.Forms.Padding(0, 3, 3, 3)
        Me.comAllLenses.Name = "comAllLenses"
        Me.comAllLenses.Size = New System.Drawing.Size(67, 27)
        Me.comAllLenses.TabIndex = 0
        Me.comAllLenses.Text = "Clear"
        Me.ToolTip1.SetToolTip(Me.comAllLenses, "Clears current search")
        '
        'comReset
        '
        Me.comReset.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.comReset.Location = New System.Drawing.Point(76, 8)
        Me.comReset.Name = "comReset"
        Me.comReset.Size = New System.Drawing.Size(67, 27)
        Me.comReset.TabIndex = 1
        Me.comReset.Text = "Reset"
        Me.ToolTip1.SetToolTip(Me.comReset, "Return to original search")
        '
        'hlpProv
        '
        Me.hlpProv.HelpNamespace = "ValteLix.chm"
        '
        'tabLayPnlFooter
        '
        Me.tabLayPnlFooter.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tabLayPnlFooter.BackColor = System.Drawing.SystemColors.Control
        Me.tabLayPnlFooter.ColumnCount = 3
        Me.tabLayPnlFooter.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 170.0!))
        Me.tabLayPnlFooter.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tabLayPnlFooter.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tabLayPnlFooter.Controls.Add(Me.picLogoMain, 0, 0)
        Me.tabLayPnlFooter.Controls.Add(Me.tabLayPnlFns, 1, 0)
        Me.tabLayPnlFooter.Controls.Add(Me.tabLayPnlClose, 2, 0)
        Me.tabLayPnlFooter.Location = New System.Drawing.Point(0, 417)
        Me.tabLayPnlFooter.Name = "tabLayPnlFooter"
        Me.tabLayPnlFooter.Padding = New System.Windows.Forms.Padding(0, 0, 12, 0)
        Me.tabLayPnlFooter.RowCount = 1
        Me.tabLayPnlFooter.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tabLayPnlFooter.Size = New System.Drawing.Size(505, 50)
        Me.tabLayPnlFooter.TabIndex = 3
        '
        'picLogoMain
        '
        Me.picLogoMain.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.picLogoMain.BackColor = System.Drawing.Color.White
        Me.picLogoMain.Cursor = System.Windows.Forms.Cursors.Cross
        Me.picLogoMain.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picLogoMain.ForeColor = System.Drawing.SystemColors.ControlText
        Me.picLogoMain.Image = CType(resources.GetObject("picLogoMain.Image"), System.Drawing.Image)
        Me.picLogoMain.Location = New System.Drawing.Point(0, 0)
        Me.picLogoMain.Margin = New System.Windows.Forms.Padding(0, 0, 3, 3)
        Me.picLogoMain.Name = "picLogoMain"
        Me.picLogoMain.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.picLogoMain.Size = New System.Drawing.Size(163, 47)
        Me.picLogoMain.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.picLogoMain.TabIndex = 112
        Me.picLogoMain.TabStop = False
        Me.ToolTip1.SetToolTip(Me.picLogoMain, "Click to visit Machine Vision section of Ralvefen website")
        '
        'frmStandardSetupSearch
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(199, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(166, Byte), Integer))
        Me.CancelButton = Me.comCancel
        Me.ClientSize = New System.Drawing.Size(502, 463)
        Me.Controls.Add(Me.tabLayPnlFooter)
        Me.Controls.Add(Me.tabLayPnlMain)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.hlpProv.SetHelpKeyword(Me, "Standardlenssetupsearch.htm")
        Me.hlpProv.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.Topic)
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(508, 500)
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(508, 491)
        Me.Name = "frmStandardSetupSearch"
        Me.hlpProv.SetShowHelp(Me, True)
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Standard Lenses: Search Criterion"
        Me.tabLayPnlClose.ResumeLayout(False)
        Me.tabLayPnlMain.ResumeLayout(False)
        Me.tabLayPnlMain.PerformLayout()
        Me.tabLayPnlFns.ResumeLayout(False)
        Me.tabLayPnlFooter.ResumeLayout(False)
        Me.tabLayPnlFooter.PerformLayout()
        CType(Me.picLogoMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents tabLayPnlClose As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents comOK As System.Windows.Forms.Button
    Friend WithEvents comCancel As System.Windows.Forms.Button
    Friend WithEvents tabLayPnlMain As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents lblInclude As System.Windows.Forms.Label
    Friend WithEvents lblExclude As System.Windows.Forms.Label
    Friend WithEvents txtExclude As System.Windows.Forms.TextBox
    Friend WithEvents txtInclude As System.Windows.Forms.TextBox
    Friend WithEvents lstSubTypes As System.Windows.Forms.ListBox
    Friend WithEvents lblSubFamilies As System.Windows.Forms.Label
    Friend WithEvents lblMag1 As System.Windows.Forms.Label
    Friend WithEvents txtMagMostNeg As System.Windows.Forms.TextBox
    Friend WithEvents tabLayPnlFns As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents comAllLenses As System.Windows.Forms.Button
    Friend WithEvents comReset As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents lblMag2 As System.Windows.Forms.Label
    Friend WithEvents txtMagLeastNeg As System.Windows.Forms.TextBox
    Friend WithEvents chkSubTypesAll As System.Windows.Forms.CheckBox
    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents lstLensesSel As System.Windows.Forms.ListBox
    Friend WithEvents lblLensSelNos As System.Windows.Forms.Label
    Friend WithEvents hlpProv As System.Windows.Forms.HelpProvider
    Friend WithEvents tabLayPnlFooter As System.Windows.Forms.TableLayoutPanel
    Public WithEvents picLogoMain As System.Windows.Forms.PictureBox
End Class
