<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmStandardSetup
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmStandardSetup))
        Me.tabRedundantLost = New System.Windows.Forms.TabControl()
        Me.tabPageRedundantLost = New System.Windows.Forms.TabPage()
        Me.tabLayPnlChart = New System.Windows.Forms.TableLayoutPanel()
        Me.chkShowHideGridOptions = New System.Windows.Forms.CheckBox()
        Me.lblChartCaption = New System.Windows.Forms.Label()
        Me.tabLayPnlMain = New System.Windows.Forms.TableLayoutPanel()
        Me.lblTitleLensesSel = New System.Windows.Forms.Label()
        Me.lstLensesSel = New System.Windows.Forms.ListBox()
        Me.lblTitleLensCurr = New System.Windows.Forms.Label()
        Me.tabLayPnlListPics = New System.Windows.Forms.TableLayoutPanel()
        Me.picFWDvMag = New System.Windows.Forms.PictureBox()
        Me.picVignet = New System.Windows.Forms.PictureBox()
        Me.lstLensAll = New System.Windows.Forms.ListBox()
        Me.lblLensCurr = New System.Windows.Forms.Label()
        Me.tabLayPnlMainLenses = New System.Windows.Forms.TableLayoutPanel()
        Me.comLensToDisplay = New System.Windows.Forms.Button()
        Me.lstLensesCurvesOptions = New System.Windows.Forms.ListBox()
        Me.tabLayPnlFooter = New System.Windows.Forms.TableLayoutPanel()
        Me.picLogoMain = New System.Windows.Forms.PictureBox()
        Me.tabLayPnlButtons = New System.Windows.Forms.TableLayoutPanel()
        Me.comOK = New System.Windows.Forms.Button()
        Me.comCancel = New System.Windows.Forms.Button()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.chkRetro = New System.Windows.Forms.CheckBox()
        Me.lstCameraAdapters = New System.Windows.Forms.ListBox()
        Me.lblCameraAdapter = New System.Windows.Forms.Label()
        Me.chkMagInRange = New System.Windows.Forms.CheckBox()
        Me.chkUseCurrSensor = New System.Windows.Forms.CheckBox()
        Me.cmbSpecImgSize = New System.Windows.Forms.ComboBox()
        Me.txtSpecImgSizeCustWidth = New System.Windows.Forms.TextBox()
        Me.chkSpecImgSizeLineSensor = New System.Windows.Forms.CheckBox()
        Me.txtSpecImgSizeCustHeight = New System.Windows.Forms.TextBox()
        Me.cmbCameraType = New System.Windows.Forms.ComboBox()
        Me.lblObjSizeDim = New System.Windows.Forms.Label()
        Me.lstObjSizeDim = New System.Windows.Forms.ListBox()
        Me.tabLayPnlFWDMag = New System.Windows.Forms.TableLayoutPanel()
        Me.lblCBD = New System.Windows.Forms.Label()
        Me.txtCBD = New System.Windows.Forms.TextBox()
        Me.lblUseCurrSensor = New System.Windows.Forms.Label()
        Me.lblMag = New System.Windows.Forms.Label()
        Me.txtMag = New System.Windows.Forms.TextBox()
        Me.lblFWD = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.lblFWDVal = New System.Windows.Forms.Label()
        Me.lblRetro = New System.Windows.Forms.Label()
        Me.contextMenuStripPicFWDvMag = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.pnlSensorInfo = New System.Windows.Forms.Panel()
        Me.fraSpecImgSizeCustom = New System.Windows.Forms.GroupBox()
        Me.lblSpecImgSizeCustWidth_ = New System.Windows.Forms.Label()
        Me.lblSpecImgSizeCustHeight_ = New System.Windows.Forms.Label()
        Me.lblSpecImgSizeCustWidth = New System.Windows.Forms.Label()
        Me.lblSpecImgSizeCustHeight = New System.Windows.Forms.Label()
        Me._lblSpec_2 = New System.Windows.Forms.Label()
        Me.hlpProv = New System.Windows.Forms.HelpProvider()
        Me.lblFWDValFinal = New System.Windows.Forms.Label()
        Me.tabLayPnlChart.SuspendLayout()
        Me.tabLayPnlMain.SuspendLayout()
        Me.tabLayPnlListPics.SuspendLayout()
        CType(Me.picFWDvMag, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picVignet, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabLayPnlMainLenses.SuspendLayout()
        Me.tabLayPnlFooter.SuspendLayout()
        CType(Me.picLogoMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabLayPnlButtons.SuspendLayout()
        Me.tabLayPnlFWDMag.SuspendLayout()
        Me.pnlSensorInfo.SuspendLayout()
        Me.fraSpecImgSizeCustom.SuspendLayout()
        Me.SuspendLayout()
        '
        'tabRedundantLost
        '
        Me.tabRedundantLost.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tabRedundantLost.Location = New System.Drawing.Point(0, 0)
        Me.tabRedundantLost.Name = "tabRedundantLost"
        Me.tabRedundantLost.SelectedIndex = 0
        Me.tabRedundantLost.Size = New System.Drawing.Size(800, 600)
        Me.tabRedundantLost.TabIndex = 0
        '
        'tabPageRedundantLost
        '
        Me.tabPageRedundantLost.BackColor = System.Drawing.Color.Red
        Me.tabPageRedundantLost.Location = New System.Drawing.Point(0, 0)
        Me.tabPageRedundantLost.Name = "tabPageRedundantLost"
        Me.tabPageRedundantLost.Size = New System.Drawing.Size(800, 100)
        Me.tabPageRedundantLost.TabIndex = 0
        '
        'tabLayPnlChart
        '
        Me.tabLayPnlChart.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tabLayPnlChart.BackColor = System.Drawing.Color.FromArgb(CType(CType(199, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(166, Byte), Integer))
        Me.tabLayPnlChart.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.tabLayPnlChart.ColumnCount = 4
        Me.tabLayPnlChart.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 340.0!))
        Me.tabLayPnlChart.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 210.0!))
        Me.tabLayPnlChart.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tabLayPnlChart.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tabLayPnlChart.Controls.Add(Me.chkShowHideGridOptions, 1, 0)
        Me.tabLayPnlChart.Location = New System.Drawing.Point(0, 0)
        Me.tabLayPnlChart.Name = "tabLayPnlChart"
        Me.tabLayPnlChart.RowCount = 1
        Me.tabLayPnlChart.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tabLayPnlChart.Size = New System.Drawing.Size(200, 100)
        Me.tabLayPnlChart.TabIndex = 0
        '
        'chkShowHideGridOptions
        '
        Me.chkShowHideGridOptions.AccessibleName = ""
        Me.chkShowHideGridOptions.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkShowHideGridOptions.BackColor = System.Drawing.Color.Transparent
        Me.chkShowHideGridOptions.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkShowHideGridOptions.Location = New System.Drawing.Point(345, 2)
        Me.chkShowHideGridOptions.Margin = New System.Windows.Forms.Padding(5, 2, 5, 2)
        Me.chkShowHideGridOptions.Name = "chkShowHideGridOptions"
        Me.chkShowHideGridOptions.Size = New System.Drawing.Size(200, 96)
        Me.chkShowHideGridOptions.TabIndex = 0
        Me.chkShowHideGridOptions.Text = "Show chart options"
        Me.chkShowHideGridOptions.UseVisualStyleBackColor = False
        '
        'lblChartCaption
        '
        Me.lblChartCaption.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
        Me.lblChartCaption.BackColor = System.Drawing.Color.Transparent
        Me.lblChartCaption.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblChartCaption.Location = New System.Drawing.Point(14, 0)
        Me.lblChartCaption.Margin = New System.Windows.Forms.Padding(11, 0, 3, 0)
        Me.lblChartCaption.Name = "lblChartCaption"
        Me.lblChartCaption.Padding = New System.Windows.Forms.Padding(0, 0, 10, 0)
        Me.lblChartCaption.Size = New System.Drawing.Size(320, 47)
        Me.lblChartCaption.TabIndex = 93
        Me.lblChartCaption.Text = "Chart 1A: Fixed mag with lower lenses && mini camera tubes"
        Me.lblChartCaption.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tabLayPnlMain
        '
        Me.tabLayPnlMain.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tabLayPnlMain.AutoSize = True
        Me.tabLayPnlMain.BackColor = System.Drawing.Color.FromArgb(CType(CType(199, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(166, Byte), Integer))
        Me.tabLayPnlMain.ColumnCount = 3
        Me.tabLayPnlMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 300.0!))
        Me.tabLayPnlMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 300.0!))
        Me.tabLayPnlMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tabLayPnlMain.Controls.Add(Me.lblTitleLensesSel, 1, 0)
        Me.tabLayPnlMain.Controls.Add(Me.lstLensesSel, 1, 1)
        Me.tabLayPnlMain.Controls.Add(Me.lblTitleLensCurr, 0, 0)
        Me.tabLayPnlMain.Controls.Add(Me.tabLayPnlListPics, 0, 3)
        Me.tabLayPnlMain.Controls.Add(Me.lstLensAll, 0, 1)
        Me.tabLayPnlMain.Controls.Add(Me.lblLensCurr, 0, 2)
        Me.tabLayPnlMain.Controls.Add(Me.tabLayPnlMainLenses, 1, 2)
        Me.tabLayPnlMain.Location = New System.Drawing.Point(2, 2)
        Me.tabLayPnlMain.Margin = New System.Windows.Forms.Padding(0)
        Me.tabLayPnlMain.Name = "tabLayPnlMain"
        Me.tabLayPnlMain.RowCount = 4
        Me.tabLayPnlMain.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tabLayPnlMain.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tabLayPnlMain.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tabLayPnlMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tabLayPnlMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tabLayPnlMain.Size = New System.Drawing.Size(605, 434)
        Me.tabLayPnlMain.TabIndex = 108
        '
        'lblTitleLensesSel
        '
        Me.lblTitleLensesSel.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitleLensesSel.Location = New System.Drawing.Point(308, 5)
        Me.lblTitleLensesSel.Margin = New System.Windows.Forms.Padding(8, 5, 3, 3)
        Me.lblTitleLensesSel.Name = "lblTitleLensesSel"
        Me.lblTitleLensesSel.Size = New System.Drawing.Size(268, 17)
        Me.lblTitleLensesSel.TabIndex = 86
        Me.lblTitleLensesSel.Text = "Lenses shown in FWD/Mag plot:"
        Me.lblTitleLensesSel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lstLensesSel
        '
        Me.lstLensesSel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lstLensesSel.BackColor = System.Drawing.SystemColors.Window
        Me.lstLensesSel.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lstLensesSel.ColumnWidth = 137
        Me.lstLensesSel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstLensesSel.FormattingEnabled = True
        Me.lstLensesSel.Items.AddRange(New Object() {"Rodagon 25", "Rodagon 35", "ApoRodagon 1", "ApoRodagon 2"})
        Me.lstLensesSel.Location = New System.Drawing.Point(308, 28)
        Me.lstLensesSel.Margin = New System.Windows.Forms.Padding(7, 3, 15, 5)
        Me.lstLensesSel.MultiColumn = True
        Me.lstLensesSel.Name = "lstLensesSel"
        Me.lstLensesSel.SelectionMode = System.Windows.Forms.SelectionMode.None
        Me.lstLensesSel.Size = New System.Drawing.Size(277, 143)
        Me.lstLensesSel.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.lstLensesSel, "Lenses displayed in FWD/Mag plot")
        '
        'lblTitleLensCurr
        '
        Me.lblTitleLensCurr.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitleLensCurr.Location = New System.Drawing.Point(13, 5)
        Me.lblTitleLensCurr.Margin = New System.Windows.Forms.Padding(13, 5, 3, 3)
        Me.lblTitleLensCurr.Name = "lblTitleLensCurr"
        Me.lblTitleLensCurr.Size = New System.Drawing.Size(252, 17)
        Me.lblTitleLensCurr.TabIndex = 85
        Me.lblTitleLensCurr.Text = "Chosen Lens:"
        Me.lblTitleLensCurr.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tabLayPnlListPics
        '
        Me.tabLayPnlListPics.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tabLayPnlListPics.BackColor = System.Drawing.Color.FromArgb(CType(CType(199, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(166, Byte), Integer))
        Me.tabLayPnlListPics.ColumnCount = 3
        Me.tabLayPnlMain.SetColumnSpan(Me.tabLayPnlListPics, 3)
        Me.tabLayPnlListPics.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33332!))
        Me.tabLayPnlListPics.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33334!))
        Me.tabLayPnlListPics.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33334!))
        Me.tabLayPnlListPics.Controls.Add(Me.picFWDvMag, 0, 0)
        Me.tabLayPnlListPics.Controls.Add(Me.picVignet, 2, 0)
        Me.tabLayPnlListPics.Location = New System.Drawing.Point(0, 236)
        Me.tabLayPnlListPics.Margin = New System.Windows.Forms.Padding(0, 3, 0, 3)
        Me.tabLayPnlListPics.Name = "tabLayPnlListPics"
        Me.tabLayPnlListPics.RowCount = 1
        Me.tabLayPnlListPics.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tabLayPnlListPics.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 195.0!))
        Me.tabLayPnlListPics.Size = New System.Drawing.Size(605, 195)
        Me.tabLayPnlListPics.TabIndex = 88
        '
        'picFWDvMag
        '
        Me.picFWDvMag.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.picFWDvMag.BackColor = System.Drawing.Color.White
        Me.tabLayPnlListPics.SetColumnSpan(Me.picFWDvMag, 2)
        Me.picFWDvMag.Location = New System.Drawing.Point(14, 3)
        Me.picFWDvMag.Margin = New System.Windows.Forms.Padding(14, 3, 2, 2)
        Me.picFWDvMag.Name = "picFWDvMag"
        Me.picFWDvMag.Size = New System.Drawing.Size(386, 190)
        Me.picFWDvMag.TabIndex = 88
        Me.picFWDvMag.TabStop = False
        '
        'picVignet
        '
        Me.picVignet.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.picVignet.BackColor = System.Drawing.Color.White
        Me.picVignet.Location = New System.Drawing.Point(404, 3)
        Me.picVignet.Margin = New System.Windows.Forms.Padding(2, 3, 19, 2)
        Me.picVignet.Name = "picVignet"
        Me.picVignet.Size = New System.Drawing.Size(182, 190)
        Me.picVignet.TabIndex = 89
        Me.picVignet.TabStop = False
        '
        'lstLensAll
        '
        Me.lstLensAll.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lstLensAll.FormattingEnabled = True
        Me.lstLensAll.Location = New System.Drawing.Point(15, 28)
        Me.lstLensAll.Margin = New System.Windows.Forms.Padding(15, 3, 7, 5)
        Me.lstLensAll.MultiColumn = True
        Me.lstLensAll.Name = "lstLensAll"
        Me.lstLensAll.Size = New System.Drawing.Size(278, 143)
        Me.lstLensAll.TabIndex = 89
        '
        'lblLensCurr
        '
        Me.lblLensCurr.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblLensCurr.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLensCurr.Location = New System.Drawing.Point(13, 181)
        Me.lblLensCurr.Margin = New System.Windows.Forms.Padding(13, 5, 3, 3)
        Me.lblLensCurr.Name = "lblLensCurr"
        Me.lblLensCurr.Size = New System.Drawing.Size(284, 49)
        Me.lblLensCurr.TabIndex = 90
        Me.lblLensCurr.Text = "MeVis-C 25mm" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "abc" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "def" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.lblLensCurr.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'tabLayPnlMainLenses
        '
        Me.tabLayPnlMainLenses.ColumnCount = 2
        Me.tabLayPnlMainLenses.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tabLayPnlMainLenses.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tabLayPnlMainLenses.Controls.Add(Me.comLensToDisplay, 1, 0)
        Me.tabLayPnlMainLenses.Controls.Add(Me.lstLensesCurvesOptions, 0, 0)
        Me.tabLayPnlMainLenses.Location = New System.Drawing.Point(303, 179)
        Me.tabLayPnlMainLenses.Name = "tabLayPnlMainLenses"
        Me.tabLayPnlMainLenses.RowCount = 1
        Me.tabLayPnlMainLenses.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tabLayPnlMainLenses.Size = New System.Drawing.Size(282, 51)
        Me.tabLayPnlMainLenses.TabIndex = 92
        '
        'comLensToDisplay
        '
        Me.comLensToDisplay.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.comLensToDisplay.Location = New System.Drawing.Point(144, 3)
        Me.comLensToDisplay.Name = "comLensToDisplay"
        Me.comLensToDisplay.Size = New System.Drawing.Size(135, 27)
        Me.comLensToDisplay.TabIndex = 91
        Me.comLensToDisplay.Text = "Change lenses..."
        Me.ToolTip1.SetToolTip(Me.comLensToDisplay, "Change lenses displayed in FWD/Mag plot")
        Me.comLensToDisplay.UseVisualStyleBackColor = True
        '
        'lstLensesCurvesOptions
        '
        Me.lstLensesCurvesOptions.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lstLensesCurvesOptions.FormattingEnabled = True
        Me.lstLensesCurvesOptions.Items.AddRange(New Object() {"Curves with lens names", "Curves with lens numbers", "No curves"})
        Me.lstLensesCurvesOptions.Location = New System.Drawing.Point(3, 4)
        Me.lstLensesCurvesOptions.Margin = New System.Windows.Forms.Padding(3, 1, 3, 0)
        Me.lstLensesCurvesOptions.Name = "lstLensesCurvesOptions"
        Me.lstLensesCurvesOptions.Size = New System.Drawing.Size(134, 43)
        Me.lstLensesCurvesOptions.TabIndex = 112
        Me.ToolTip1.SetToolTip(Me.lstLensesCurvesOptions, "Select lens curves options")
        '
        'tabLayPnlFooter
        '
        Me.tabLayPnlFooter.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tabLayPnlFooter.BackColor = System.Drawing.SystemColors.Control
        Me.tabLayPnlFooter.ColumnCount = 2
        Me.tabLayPnlFooter.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tabLayPnlFooter.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tabLayPnlFooter.Controls.Add(Me.picLogoMain, 0, 0)
        Me.tabLayPnlFooter.Controls.Add(Me.tabLayPnlButtons, 1, 0)
        Me.tabLayPnlFooter.Location = New System.Drawing.Point(0, 674)
        Me.tabLayPnlFooter.Name = "tabLayPnlFooter"
        Me.tabLayPnlFooter.Padding = New System.Windows.Forms.Padding(0, 0, 15, 0)
        Me.tabLayPnlFooter.RowCount = 1
        Me.tabLayPnlFooter.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tabLayPnlFooter.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 50.0!))
        Me.tabLayPnlFooter.Size = New System.Drawing.Size(607, 50)
        Me.tabLayPnlFooter.TabIndex = 110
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
        Me.picLogoMain.TabIndex = 111
        Me.picLogoMain.TabStop = False
        Me.ToolTip1.SetToolTip(Me.picLogoMain, "Click to visit Machine Vision section of Ralvefen website")
        '
        'tabLayPnlButtons
        '
        Me.tabLayPnlButtons.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.tabLayPnlButtons.BackColor = System.Drawing.Color.Transparent
        Me.tabLayPnlButtons.ColumnCount = 2
        Me.tabLayPnlButtons.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tabLayPnlButtons.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tabLayPnlButtons.Controls.Add(Me.comOK, 0, 0)
        Me.tabLayPnlButtons.Controls.Add(Me.comCancel, 1, 0)
        Me.tabLayPnlButtons.Location = New System.Drawing.Point(416, 6)
        Me.tabLayPnlButtons.Name = "tabLayPnlButtons"
        Me.tabLayPnlButtons.RowCount = 1
        Me.tabLayPnlButtons.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tabLayPnlButtons.Size = New System.Drawing.Size(173, 37)
        Me.tabLayPnlButtons.TabIndex = 110
        '
        'comOK
        '
        Me.comOK.Anchor = System.Windows.Forms.AnchorStyles.None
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
        'chkRetro
        '
        Me.chkRetro.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkRetro.AutoSize = True
        Me.chkRetro.Location = New System.Drawing.Point(229, 94)
        Me.chkRetro.Name = "chkRetro"
        Me.chkRetro.Size = New System.Drawing.Size(52, 17)
        Me.chkRetro.TabIndex = 4
        Me.chkRetro.Text = "Retro"
        Me.ToolTip1.SetToolTip(Me.chkRetro, "Lens in retro orientation")
        Me.chkRetro.UseVisualStyleBackColor = True
        '
        'lstCameraAdapters
        '
        Me.lstCameraAdapters.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lstCameraAdapters.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.tabLayPnlFWDMag.SetColumnSpan(Me.lstCameraAdapters, 2)
        Me.lstCameraAdapters.ColumnWidth = 119
        Me.lstCameraAdapters.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstCameraAdapters.FormattingEnabled = True
        Me.lstCameraAdapters.Items.AddRange(New Object() {"C-Mount", "F-Mount"})
        Me.lstCameraAdapters.Location = New System.Drawing.Point(107, 147)
        Me.lstCameraAdapters.Margin = New System.Windows.Forms.Padding(3, 0, 3, 3)
        Me.lstCameraAdapters.MultiColumn = True
        Me.lstCameraAdapters.Name = "lstCameraAdapters"
        Me.lstCameraAdapters.Size = New System.Drawing.Size(238, 52)
        Me.lstCameraAdapters.TabIndex = 115
        Me.ToolTip1.SetToolTip(Me.lstCameraAdapters, "Adapters for this lens")
        '
        'lblCameraAdapter
        '
        Me.lblCameraAdapter.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblCameraAdapter.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCameraAdapter.Location = New System.Drawing.Point(11, 146)
        Me.lblCameraAdapter.Name = "lblCameraAdapter"
        Me.lblCameraAdapter.Size = New System.Drawing.Size(90, 57)
        Me.lblCameraAdapter.TabIndex = 116
        Me.lblCameraAdapter.Text = "Camera adapter" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & " options:" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "[you may need to try several]" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.lblCameraAdapter.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.lblCameraAdapter, "Camera adapters for the current lens")
        '
        'chkMagInRange
        '
        Me.chkMagInRange.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkMagInRange.AutoSize = True
        Me.chkMagInRange.Location = New System.Drawing.Point(229, 28)
        Me.chkMagInRange.Name = "chkMagInRange"
        Me.chkMagInRange.Size = New System.Drawing.Size(115, 17)
        Me.chkMagInRange.TabIndex = 119
        Me.chkMagInRange.Text = "Keep mag in range"
        Me.ToolTip1.SetToolTip(Me.chkMagInRange, "Keeps magnification within design range for the current lens")
        Me.chkMagInRange.UseVisualStyleBackColor = True
        '
        'chkUseCurrSensor
        '
        Me.chkUseCurrSensor.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkUseCurrSensor.AutoSize = True
        Me.chkUseCurrSensor.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkUseCurrSensor.Location = New System.Drawing.Point(229, 117)
        Me.chkUseCurrSensor.Name = "chkUseCurrSensor"
        Me.chkUseCurrSensor.Padding = New System.Windows.Forms.Padding(0, 6, 0, 0)
        Me.chkUseCurrSensor.Size = New System.Drawing.Size(113, 26)
        Me.chkUseCurrSensor.TabIndex = 122
        Me.chkUseCurrSensor.Text = "Current sensor"
        Me.ToolTip1.SetToolTip(Me.chkUseCurrSensor, "Use sensor data from main form")
        Me.chkUseCurrSensor.UseVisualStyleBackColor = True
        '
        'cmbSpecImgSize
        '
        Me.cmbSpecImgSize.BackColor = System.Drawing.SystemColors.Window
        Me.cmbSpecImgSize.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbSpecImgSize.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSpecImgSize.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbSpecImgSize.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbSpecImgSize.Items.AddRange(New Object() {"free working distance"})
        Me.cmbSpecImgSize.Location = New System.Drawing.Point(18, 48)
        Me.cmbSpecImgSize.Name = "cmbSpecImgSize"
        Me.cmbSpecImgSize.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbSpecImgSize.Size = New System.Drawing.Size(135, 22)
        Me.cmbSpecImgSize.TabIndex = 70
        Me.ToolTip1.SetToolTip(Me.cmbSpecImgSize, "Select size of CCD")
        '
        'txtSpecImgSizeCustWidth
        '
        Me.txtSpecImgSizeCustWidth.AcceptsReturn = True
        Me.txtSpecImgSizeCustWidth.BackColor = System.Drawing.SystemColors.Window
        Me.txtSpecImgSizeCustWidth.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtSpecImgSizeCustWidth.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSpecImgSizeCustWidth.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.txtSpecImgSizeCustWidth.Location = New System.Drawing.Point(44, 42)
        Me.txtSpecImgSizeCustWidth.MaxLength = 0
        Me.txtSpecImgSizeCustWidth.Name = "txtSpecImgSizeCustWidth"
        Me.txtSpecImgSizeCustWidth.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtSpecImgSizeCustWidth.Size = New System.Drawing.Size(79, 22)
        Me.txtSpecImgSizeCustWidth.TabIndex = 13
        Me.ToolTip1.SetToolTip(Me.txtSpecImgSizeCustWidth, "Full width of custom sensor")
        '
        'chkSpecImgSizeLineSensor
        '
        Me.chkSpecImgSizeLineSensor.BackColor = System.Drawing.Color.Transparent
        Me.chkSpecImgSizeLineSensor.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkSpecImgSizeLineSensor.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkSpecImgSizeLineSensor.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkSpecImgSizeLineSensor.Location = New System.Drawing.Point(44, 64)
        Me.chkSpecImgSizeLineSensor.Name = "chkSpecImgSizeLineSensor"
        Me.chkSpecImgSizeLineSensor.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkSpecImgSizeLineSensor.Size = New System.Drawing.Size(79, 21)
        Me.chkSpecImgSizeLineSensor.TabIndex = 14
        Me.chkSpecImgSizeLineSensor.Text = "line sensor"
        Me.ToolTip1.SetToolTip(Me.chkSpecImgSizeLineSensor, "if using a line sensor, then width value is used")
        Me.chkSpecImgSizeLineSensor.UseVisualStyleBackColor = False
        '
        'txtSpecImgSizeCustHeight
        '
        Me.txtSpecImgSizeCustHeight.AcceptsReturn = True
        Me.txtSpecImgSizeCustHeight.BackColor = System.Drawing.SystemColors.Window
        Me.txtSpecImgSizeCustHeight.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtSpecImgSizeCustHeight.Enabled = False
        Me.txtSpecImgSizeCustHeight.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSpecImgSizeCustHeight.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.txtSpecImgSizeCustHeight.Location = New System.Drawing.Point(44, 16)
        Me.txtSpecImgSizeCustHeight.MaxLength = 0
        Me.txtSpecImgSizeCustHeight.Name = "txtSpecImgSizeCustHeight"
        Me.txtSpecImgSizeCustHeight.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtSpecImgSizeCustHeight.Size = New System.Drawing.Size(79, 22)
        Me.txtSpecImgSizeCustHeight.TabIndex = 12
        Me.ToolTip1.SetToolTip(Me.txtSpecImgSizeCustHeight, "Full height of custom sensor")
        '
        'cmbCameraType
        '
        Me.cmbCameraType.BackColor = System.Drawing.SystemColors.Window
        Me.cmbCameraType.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbCameraType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbCameraType.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbCameraType.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbCameraType.Location = New System.Drawing.Point(9, 5)
        Me.cmbCameraType.Name = "cmbCameraType"
        Me.cmbCameraType.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbCameraType.Size = New System.Drawing.Size(188, 22)
        Me.cmbCameraType.TabIndex = 73
        Me.ToolTip1.SetToolTip(Me.cmbCameraType, "Select camera for system")
        '
        'lblObjSizeDim
        '
        Me.lblObjSizeDim.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblObjSizeDim.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblObjSizeDim.Location = New System.Drawing.Point(393, 440)
        Me.lblObjSizeDim.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.lblObjSizeDim.Name = "lblObjSizeDim"
        Me.lblObjSizeDim.Size = New System.Drawing.Size(136, 16)
        Me.lblObjSizeDim.TabIndex = 112
        Me.lblObjSizeDim.Text = "FOV key dimension:"
        Me.lblObjSizeDim.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lstObjSizeDim
        '
        Me.lstObjSizeDim.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lstObjSizeDim.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lstObjSizeDim.FormattingEnabled = True
        Me.lstObjSizeDim.Items.AddRange(New Object() {"height", "width", "diagonal"})
        Me.lstObjSizeDim.Location = New System.Drawing.Point(532, 440)
        Me.lstObjSizeDim.Margin = New System.Windows.Forms.Padding(3, 1, 3, 0)
        Me.lstObjSizeDim.Name = "lstObjSizeDim"
        Me.lstObjSizeDim.Size = New System.Drawing.Size(55, 39)
        Me.lstObjSizeDim.TabIndex = 111
        '
        'tabLayPnlFWDMag
        '
        Me.tabLayPnlFWDMag.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.tabLayPnlFWDMag.ColumnCount = 3
        Me.tabLayPnlFWDMag.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 45.83333!))
        Me.tabLayPnlFWDMag.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 54.16667!))
        Me.tabLayPnlFWDMag.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tabLayPnlFWDMag.Controls.Add(Me.lblCBD, 0, 7)
        Me.tabLayPnlFWDMag.Controls.Add(Me.txtCBD, 1, 7)
        Me.tabLayPnlFWDMag.Controls.Add(Me.lblUseCurrSensor, 0, 5)
        Me.tabLayPnlFWDMag.Controls.Add(Me.chkMagInRange, 2, 1)
        Me.tabLayPnlFWDMag.Controls.Add(Me.lblCameraAdapter, 0, 6)
        Me.tabLayPnlFWDMag.Controls.Add(Me.lblMag, 0, 1)
        Me.tabLayPnlFWDMag.Controls.Add(Me.txtMag, 1, 1)
        Me.tabLayPnlFWDMag.Controls.Add(Me.lblFWD, 0, 2)
        Me.tabLayPnlFWDMag.Controls.Add(Me.chkRetro, 2, 4)
        Me.tabLayPnlFWDMag.Controls.Add(Me.lstCameraAdapters, 1, 6)
        Me.tabLayPnlFWDMag.Controls.Add(Me.Label4, 0, 0)
        Me.tabLayPnlFWDMag.Controls.Add(Me.lblFWDVal, 1, 2)
        Me.tabLayPnlFWDMag.Controls.Add(Me.lblRetro, 0, 4)
        Me.tabLayPnlFWDMag.Controls.Add(Me.chkUseCurrSensor, 2, 5)
        Me.tabLayPnlFWDMag.Controls.Add(Me.lblFWDValFinal, 1, 3)
        Me.tabLayPnlFWDMag.Location = New System.Drawing.Point(12, 438)
        Me.tabLayPnlFWDMag.Name = "tabLayPnlFWDMag"
        Me.tabLayPnlFWDMag.RowCount = 9
        Me.tabLayPnlFWDMag.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tabLayPnlFWDMag.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tabLayPnlFWDMag.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tabLayPnlFWDMag.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tabLayPnlFWDMag.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tabLayPnlFWDMag.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tabLayPnlFWDMag.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tabLayPnlFWDMag.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tabLayPnlFWDMag.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tabLayPnlFWDMag.Size = New System.Drawing.Size(348, 233)
        Me.tabLayPnlFWDMag.TabIndex = 115
        '
        'lblCBD
        '
        Me.lblCBD.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.lblCBD.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCBD.Location = New System.Drawing.Point(6, 208)
        Me.lblCBD.Name = "lblCBD"
        Me.lblCBD.Size = New System.Drawing.Size(95, 17)
        Me.lblCBD.TabIndex = 124
        Me.lblCBD.Text = "CBD"
        Me.lblCBD.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtCBD
        '
        Me.txtCBD.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.txtCBD.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCBD.Location = New System.Drawing.Point(107, 206)
        Me.txtCBD.Name = "txtCBD"
        Me.txtCBD.Size = New System.Drawing.Size(83, 22)
        Me.txtCBD.TabIndex = 123
        '
        'lblUseCurrSensor
        '
        Me.lblUseCurrSensor.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.tabLayPnlFWDMag.SetColumnSpan(Me.lblUseCurrSensor, 2)
        Me.lblUseCurrSensor.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUseCurrSensor.Location = New System.Drawing.Point(3, 117)
        Me.lblUseCurrSensor.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
        Me.lblUseCurrSensor.Name = "lblUseCurrSensor"
        Me.lblUseCurrSensor.Padding = New System.Windows.Forms.Padding(0, 3, 0, 3)
        Me.lblUseCurrSensor.Size = New System.Drawing.Size(157, 29)
        Me.lblUseCurrSensor.TabIndex = 121
        Me.lblUseCurrSensor.Text = "Image sensor definition:"
        Me.lblUseCurrSensor.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblMag
        '
        Me.lblMag.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.lblMag.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMag.Location = New System.Drawing.Point(6, 25)
        Me.lblMag.Name = "lblMag"
        Me.lblMag.Size = New System.Drawing.Size(95, 17)
        Me.lblMag.TabIndex = 3
        Me.lblMag.Text = "Magnification"
        Me.lblMag.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtMag
        '
        Me.txtMag.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.txtMag.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtMag.Location = New System.Drawing.Point(107, 23)
        Me.txtMag.Name = "txtMag"
        Me.txtMag.Size = New System.Drawing.Size(83, 22)
        Me.txtMag.TabIndex = 1
        '
        'lblFWD
        '
        Me.lblFWD.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.lblFWD.Location = New System.Drawing.Point(41, 63)
        Me.lblFWD.Margin = New System.Windows.Forms.Padding(3)
        Me.lblFWD.Name = "lblFWD"
        Me.tabLayPnlFWDMag.SetRowSpan(Me.lblFWD, 2)
        Me.lblFWD.Size = New System.Drawing.Size(60, 13)
        Me.lblFWD.TabIndex = 2
        Me.lblFWD.Text = "FWD[mm]"
        Me.lblFWD.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label4
        '
        Me.Label4.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.tabLayPnlFWDMag.SetColumnSpan(Me.Label4, 3)
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(52, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(244, 20)
        Me.Label4.TabIndex = 117
        Me.Label4.Text = "Key design choices:"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblFWDVal
        '
        Me.lblFWDVal.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.tabLayPnlFWDMag.SetColumnSpan(Me.lblFWDVal, 2)
        Me.lblFWDVal.ForeColor = System.Drawing.SystemColors.GrayText
        Me.lblFWDVal.Location = New System.Drawing.Point(107, 48)
        Me.lblFWDVal.Name = "lblFWDVal"
        Me.lblFWDVal.Size = New System.Drawing.Size(237, 27)
        Me.lblFWDVal.TabIndex = 118
        Me.lblFWDVal.Text = "FWD: 0.0mm" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "H'Front: 23.0mm"
        '
        'lblRetro
        '
        Me.lblRetro.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.tabLayPnlFWDMag.SetColumnSpan(Me.lblRetro, 2)
        Me.lblRetro.Location = New System.Drawing.Point(3, 96)
        Me.lblRetro.Name = "lblRetro"
        Me.lblRetro.Size = New System.Drawing.Size(157, 13)
        Me.lblRetro.TabIndex = 120
        Me.lblRetro.Text = "Lens orientation [if reversible]"
        Me.lblRetro.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'contextMenuStripPicFWDvMag
        '
        Me.contextMenuStripPicFWDvMag.Name = "contextMenuStripPicFWDvMag"
        Me.contextMenuStripPicFWDvMag.Size = New System.Drawing.Size(61, 4)
        '
        'pnlSensorInfo
        '
        Me.pnlSensorInfo.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.pnlSensorInfo.Controls.Add(Me.cmbCameraType)
        Me.pnlSensorInfo.Controls.Add(Me.cmbSpecImgSize)
        Me.pnlSensorInfo.Controls.Add(Me.fraSpecImgSizeCustom)
        Me.pnlSensorInfo.Controls.Add(Me._lblSpec_2)
        Me.pnlSensorInfo.Location = New System.Drawing.Point(366, 493)
        Me.pnlSensorInfo.Name = "pnlSensorInfo"
        Me.pnlSensorInfo.Size = New System.Drawing.Size(222, 171)
        Me.pnlSensorInfo.TabIndex = 116
        '
        'fraSpecImgSizeCustom
        '
        Me.fraSpecImgSizeCustom.BackColor = System.Drawing.Color.Transparent
        Me.fraSpecImgSizeCustom.Controls.Add(Me.lblSpecImgSizeCustWidth_)
        Me.fraSpecImgSizeCustom.Controls.Add(Me.lblSpecImgSizeCustHeight_)
        Me.fraSpecImgSizeCustom.Controls.Add(Me.txtSpecImgSizeCustWidth)
        Me.fraSpecImgSizeCustom.Controls.Add(Me.chkSpecImgSizeLineSensor)
        Me.fraSpecImgSizeCustom.Controls.Add(Me.txtSpecImgSizeCustHeight)
        Me.fraSpecImgSizeCustom.Controls.Add(Me.lblSpecImgSizeCustWidth)
        Me.fraSpecImgSizeCustom.Controls.Add(Me.lblSpecImgSizeCustHeight)
        Me.fraSpecImgSizeCustom.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraSpecImgSizeCustom.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraSpecImgSizeCustom.Location = New System.Drawing.Point(18, 72)
        Me.fraSpecImgSizeCustom.Name = "fraSpecImgSizeCustom"
        Me.fraSpecImgSizeCustom.Padding = New System.Windows.Forms.Padding(0)
        Me.fraSpecImgSizeCustom.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.fraSpecImgSizeCustom.Size = New System.Drawing.Size(135, 89)
        Me.fraSpecImgSizeCustom.TabIndex = 71
        Me.fraSpecImgSizeCustom.TabStop = False
        Me.fraSpecImgSizeCustom.Text = "Custom sensor values:"
        '
        'lblSpecImgSizeCustWidth_
        '
        Me.lblSpecImgSizeCustWidth_.BackColor = System.Drawing.Color.Transparent
        Me.lblSpecImgSizeCustWidth_.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblSpecImgSizeCustWidth_.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblSpecImgSizeCustWidth_.Location = New System.Drawing.Point(6, 52)
        Me.lblSpecImgSizeCustWidth_.Name = "lblSpecImgSizeCustWidth_"
        Me.lblSpecImgSizeCustWidth_.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblSpecImgSizeCustWidth_.Size = New System.Drawing.Size(37, 12)
        Me.lblSpecImgSizeCustWidth_.TabIndex = 48
        Me.lblSpecImgSizeCustWidth_.Text = "width"
        '
        'lblSpecImgSizeCustHeight_
        '
        Me.lblSpecImgSizeCustHeight_.BackColor = System.Drawing.Color.Transparent
        Me.lblSpecImgSizeCustHeight_.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblSpecImgSizeCustHeight_.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblSpecImgSizeCustHeight_.Location = New System.Drawing.Point(6, 26)
        Me.lblSpecImgSizeCustHeight_.Name = "lblSpecImgSizeCustHeight_"
        Me.lblSpecImgSizeCustHeight_.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblSpecImgSizeCustHeight_.Size = New System.Drawing.Size(37, 12)
        Me.lblSpecImgSizeCustHeight_.TabIndex = 47
        Me.lblSpecImgSizeCustHeight_.Text = "height"
        '
        'lblSpecImgSizeCustWidth
        '
        Me.lblSpecImgSizeCustWidth.BackColor = System.Drawing.Color.Transparent
        Me.lblSpecImgSizeCustWidth.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblSpecImgSizeCustWidth.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblSpecImgSizeCustWidth.Location = New System.Drawing.Point(6, 41)
        Me.lblSpecImgSizeCustWidth.Name = "lblSpecImgSizeCustWidth"
        Me.lblSpecImgSizeCustWidth.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblSpecImgSizeCustWidth.Size = New System.Drawing.Size(37, 12)
        Me.lblSpecImgSizeCustWidth.TabIndex = 46
        Me.lblSpecImgSizeCustWidth.Text = "full"
        '
        'lblSpecImgSizeCustHeight
        '
        Me.lblSpecImgSizeCustHeight.BackColor = System.Drawing.Color.Transparent
        Me.lblSpecImgSizeCustHeight.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblSpecImgSizeCustHeight.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblSpecImgSizeCustHeight.Location = New System.Drawing.Point(6, 15)
        Me.lblSpecImgSizeCustHeight.Name = "lblSpecImgSizeCustHeight"
        Me.lblSpecImgSizeCustHeight.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblSpecImgSizeCustHeight.Size = New System.Drawing.Size(37, 12)
        Me.lblSpecImgSizeCustHeight.TabIndex = 41
        Me.lblSpecImgSizeCustHeight.Text = "full"
        '
        '_lblSpec_2
        '
        Me._lblSpec_2.BackColor = System.Drawing.Color.Transparent
        Me._lblSpec_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblSpec_2.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblSpec_2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me._lblSpec_2.Location = New System.Drawing.Point(6, 30)
        Me._lblSpec_2.Name = "_lblSpec_2"
        Me._lblSpec_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblSpec_2.Size = New System.Drawing.Size(137, 15)
        Me._lblSpec_2.TabIndex = 72
        Me._lblSpec_2.Text = "Image [sensor] size:"
        '
        'hlpProv
        '
        Me.hlpProv.HelpNamespace = "ValteLix.chm"
        '
        'lblFWDValFinal
        '
        Me.lblFWDValFinal.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblFWDValFinal.AutoSize = True
        Me.tabLayPnlFWDMag.SetColumnSpan(Me.lblFWDValFinal, 2)
        Me.lblFWDValFinal.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFWDValFinal.Location = New System.Drawing.Point(107, 75)
        Me.lblFWDValFinal.Name = "lblFWDValFinal"
        Me.lblFWDValFinal.Padding = New System.Windows.Forms.Padding(0, 0, 0, 3)
        Me.lblFWDValFinal.Size = New System.Drawing.Size(238, 16)
        Me.lblFWDValFinal.TabIndex = 125
        Me.lblFWDValFinal.Text = "FWD Modified: 123.0mm"
        Me.lblFWDValFinal.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'frmStandardSetup
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(199, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(166, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(604, 722)
        Me.Controls.Add(Me.tabLayPnlFWDMag)
        Me.Controls.Add(Me.pnlSensorInfo)
        Me.Controls.Add(Me.lblObjSizeDim)
        Me.Controls.Add(Me.lstObjSizeDim)
        Me.Controls.Add(Me.tabLayPnlFooter)
        Me.Controls.Add(Me.tabLayPnlMain)
        Me.hlpProv.SetHelpKeyword(Me, "Standardlenssetup.htm")
        Me.hlpProv.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.Topic)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(615, 752)
        Me.Name = "frmStandardSetup"
        Me.hlpProv.SetShowHelp(Me, True)
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "SETUP Specifications: Standard Ralvefen Lens"
        Me.tabLayPnlChart.ResumeLayout(False)
        Me.tabLayPnlMain.ResumeLayout(False)
        Me.tabLayPnlListPics.ResumeLayout(False)
        CType(Me.picFWDvMag, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picVignet, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabLayPnlMainLenses.ResumeLayout(False)
        Me.tabLayPnlFooter.ResumeLayout(False)
        Me.tabLayPnlFooter.PerformLayout()
        CType(Me.picLogoMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabLayPnlButtons.ResumeLayout(False)
        Me.tabLayPnlFWDMag.ResumeLayout(False)
        Me.tabLayPnlFWDMag.PerformLayout()
        Me.pnlSensorInfo.ResumeLayout(False)
        Me.fraSpecImgSizeCustom.ResumeLayout(False)
        Me.fraSpecImgSizeCustom.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents tabRedundantLost As System.Windows.Forms.TabControl
    Friend WithEvents tabPageRedundantLost As System.Windows.Forms.TabPage
    Friend WithEvents tabLayPnlChart As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents chkShowHideGridOptions As System.Windows.Forms.CheckBox
    Friend WithEvents lblChartCaption As System.Windows.Forms.Label
    Friend WithEvents tabLayPnlMain As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents lblTitleLensesSel As System.Windows.Forms.Label
    Friend WithEvents lstLensesSel As System.Windows.Forms.ListBox
    Friend WithEvents lblTitleLensCurr As System.Windows.Forms.Label
    Friend WithEvents tabLayPnlListPics As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents picFWDvMag As System.Windows.Forms.PictureBox
    Friend WithEvents picVignet As System.Windows.Forms.PictureBox
    Friend WithEvents tabLayPnlFooter As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents tabLayPnlButtons As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents comOK As System.Windows.Forms.Button
    Friend WithEvents comCancel As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents lblObjSizeDim As System.Windows.Forms.Label
    Friend WithEvents lstObjSizeDim As System.Windows.Forms.ListBox
    Friend WithEvents lstLensAll As System.Windows.Forms.ListBox
    Friend WithEvents lblLensCurr As System.Windows.Forms.Label
    Friend WithEvents comLensToDisplay As System.Windows.Forms.Button
    Friend WithEvents tabLayPnlFWDMag As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents txtMag As System.Windows.Forms.TextBox
    Friend WithEvents lblFWD As System.Windows.Forms.Label
    Friend WithEvents lblMag As System.Windows.Forms.Label
    Friend WithEvents lblCameraAdapter As System.Windows.Forms.Label
    Friend WithEvents lstCameraAdapters As System.Windows.Forms.ListBox
    Friend WithEvents chkRetro As System.Windows.Forms.CheckBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents chkMagInRange As System.Windows.Forms.CheckBox
    Friend WithEvents lblRetro As System.Windows.Forms.Label
    Friend WithEvents lblFWDVal As System.Windows.Forms.Label
    Friend WithEvents contextMenuStripPicFWDvMag As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents tabLayPnlMainLenses As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents lstLensesCurvesOptions As System.Windows.Forms.ListBox
    Friend WithEvents pnlSensorInfo As System.Windows.Forms.Panel
    Friend WithEvents chkUseCurrSensor As System.Windows.Forms.CheckBox
    Friend WithEvents lblUseCurrSensor As System.Windows.Forms.Label
    Public WithEvents cmbSpecImgSize As System.Windows.Forms.ComboBox
    Public WithEvents fraSpecImgSizeCustom As System.Windows.Forms.GroupBox
    Public WithEvents lblSpecImgSizeCustWidth_ As System.Windows.Forms.Label
    Public WithEvents lblSpecImgSizeCustHeight_ As System.Windows.Forms.Label
    Public WithEvents txtSpecImgSizeCustWidth As System.Windows.Forms.TextBox
    Public WithEvents chkSpecImgSizeLineSensor As System.Windows.Forms.CheckBox
    Public WithEvents txtSpecImgSizeCustHeight As System.Windows.Forms.TextBox
    Public WithEvents lblSpecImgSizeCustWidth As System.Windows.Forms.Label
    Public WithEvents lblSpecImgSizeCustHeight As System.Windows.Forms.Label
    Public WithEvents _lblSpec_2 As System.Windows.Forms.Label
    Public WithEvents cmbCameraType As System.Windows.Forms.ComboBox
    Friend WithEvents lblCBD As System.Windows.Forms.Label
    Friend WithEvents txtCBD As System.Windows.Forms.TextBox
    Public WithEvents picLogoMain As System.Windows.Forms.PictureBox
    Friend WithEvents hlpProv As System.Windows.Forms.HelpProvider
    Friend WithEvents lblFWDValFinal As System.Windows.Forms.Label
End Class
