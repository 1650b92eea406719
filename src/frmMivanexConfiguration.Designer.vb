Partial Class frmMivanexConfiguration
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMivanexConfiguration))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Me.tlbTools = New System.Windows.Forms.ToolStrip
        Me.tlbbuSort = New System.Windows.Forms.ToolStripSplitButton
        Me.DefaultSortOrderToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SortByNameToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SortByEFLToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SortByFNosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SortByImageSizeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripLabel1 = New System.Windows.Forms.ToolStripLabel
        Me.tlbbuViewPDF = New System.Windows.Forms.ToolStripButton
        Me.tlbbuPrint = New System.Windows.Forms.ToolStripButton
        Me.tlbbuQuote = New System.Windows.Forms.ToolStripButton
        Me.tlbbuExcel = New System.Windows.Forms.ToolStripButton
        Me.tlbbuUndo = New System.Windows.Forms.ToolStripButton
        Me.tlbbuRedo = New System.Windows.Forms.ToolStripButton
        Me.tlbbuNewConfig = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator
        Me.tlbbuClose = New System.Windows.Forms.ToolStripButton
        Me.hlpProv = New System.Windows.Forms.HelpProvider
        Me.splitLeft = New System.Windows.Forms.SplitContainer
        Me.tabLayPnlMain = New System.Windows.Forms.TableLayoutPanel
        Me.lstConfigTypeAnalysis = New System.Windows.Forms.ListBox
        Me.lstConfigTypeLighting = New System.Windows.Forms.ListBox
        Me.lstConfigTypeLayout = New System.Windows.Forms.ListBox
        Me.tabOptions = New System.Windows.Forms.TabControl
        Me.tabOptionsLvl1CA = New System.Windows.Forms.TabPage
        Me.tabLayPnlLvl1CA = New System.Windows.Forms.TableLayoutPanel
        Me.lblLvl1CA_CaptionBr2 = New System.Windows.Forms.Label
        Me.lstLvl1CA_TypesBr1 = New System.Windows.Forms.ListBox
        Me.lstLvl1CA_TypesBr2 = New System.Windows.Forms.ListBox
        Me.lblLvl1CA_CaptionBr1 = New System.Windows.Forms.Label
        Me.tabOptionsLvl2CT = New System.Windows.Forms.TabPage
        Me.tabLayPnlLvl2CT = New System.Windows.Forms.TableLayoutPanel
        Me.chkLvl2CT_AccessMirrorCubeLR = New System.Windows.Forms.CheckBox
        Me.lblLvl2CT_AccessBr2 = New System.Windows.Forms.Label
        Me.lblLvl2CT_CaptionBr2 = New System.Windows.Forms.Label
        Me.lblLvl2CT_CaptionBr1 = New System.Windows.Forms.Label
        Me.lblLvl2CT_AccessBr1 = New System.Windows.Forms.Label
        Me.lblLvl2CT_AccessSplitter = New System.Windows.Forms.Label
        Me.lstLvl2CT_TypesBr1 = New System.Windows.Forms.ListBox
        Me.lstLvl2CT_TypesBr2 = New System.Windows.Forms.ListBox
        Me.chkLvl2CT_ClampBr1 = New System.Windows.Forms.CheckBox
        Me.chkLvl2CT_ClampBr2 = New System.Windows.Forms.CheckBox
        Me.lblLvl2CT_AccessBrJoint = New System.Windows.Forms.Label
        Me.lblLvl2CT_TubeClampNotes = New System.Windows.Forms.Label
        Me.tabOptionsLvl3ZM = New System.Windows.Forms.TabPage
        Me.tabLayPnlLvl3ZM = New System.Windows.Forms.TableLayoutPanel
        Me.chkLvl3ZM_AccessMirrorCubeLR = New System.Windows.Forms.CheckBox
        Me.lblLvl3ZM_AccessBrJoint = New System.Windows.Forms.Label
        Me.lstLvl3ZM_TypesBr1 = New System.Windows.Forms.ListBox
        Me.lstLvl3ZM_TypesBr2 = New System.Windows.Forms.ListBox
        Me.lblLvl3ZM_CaptionBr2 = New System.Windows.Forms.Label
        Me.lstConfigTypeZM_Br1 = New System.Windows.Forms.ListBox
        Me.lstConfigTypeZM_Br2 = New System.Windows.Forms.ListBox
        Me.lblLvl3ZM_CaptionBr1 = New System.Windows.Forms.Label
        Me.lblLvl3ZM_AccessBr1 = New System.Windows.Forms.Label
        Me.lblLvl3ZM_AccessBr2 = New System.Windows.Forms.Label
        Me.lblLvl3ZM_AccessSplitter = New System.Windows.Forms.Label
        Me.tabOptionsLvl4LF = New System.Windows.Forms.TabPage
        Me.tabLayPnlLvl4LF = New System.Windows.Forms.TableLayoutPanel
        Me.chkLvl4LF_RingLight = New System.Windows.Forms.CheckBox
        Me.lstLvl4LF_Types = New System.Windows.Forms.ListBox
        Me.lblLvl4LF_Caption = New System.Windows.Forms.Label
        Me.lblLvl4LF_Access = New System.Windows.Forms.Label
        Me.chkLvl4LF_TunableLensFocusModule = New System.Windows.Forms.CheckBox
        Me.comLvl4LF_TunableLensFocusModule = New System.Windows.Forms.Button
        Me.tabOptionsLvl5LL = New System.Windows.Forms.TabPage
        Me.tabLayPnlLvl5LL = New System.Windows.Forms.TableLayoutPanel
        Me.chkLvl5LL_MirrorCube = New System.Windows.Forms.CheckBox
        Me.chkLvl5LL_RingLight = New System.Windows.Forms.CheckBox
        Me.lstLvl5LL_Types = New System.Windows.Forms.ListBox
        Me.lblLvl5LL_Caption = New System.Windows.Forms.Label
        Me.lblLvl5LL_Access = New System.Windows.Forms.Label
        Me.tabOptionsSysLightCoax = New System.Windows.Forms.TabPage
        Me.tabLayPnlSysLightCoax = New System.Windows.Forms.TableLayoutPanel
        Me.chkSysLight_UserSuppliedKitCoax = New System.Windows.Forms.CheckBox
        Me.lblSysLight_NoteCoax = New System.Windows.Forms.Label
        Me.lstSysLight_FormatCoax = New System.Windows.Forms.ListBox
        Me.chkSysLight_FiberPolariserCoax = New System.Windows.Forms.CheckBox
        Me.lstSysLight_FiberSourceCoax = New System.Windows.Forms.ListBox
        Me.chkSysLight_LEDPrismCoax = New System.Windows.Forms.CheckBox
        Me.lblSysLight_StandardPartsCoax = New System.Windows.Forms.Label
        Me.tabOptionsSysLightRing = New System.Windows.Forms.TabPage
        Me.tabLayPnlSysLightRing = New System.Windows.Forms.TableLayoutPanel
        Me.chkSysLight_UserSuppliedKitRing = New System.Windows.Forms.CheckBox
        Me.lblSysLight_NoteRing = New System.Windows.Forms.Label
        Me.lstSysLight_FormatRing = New System.Windows.Forms.ListBox
        Me.lstSysLight_FiberSourceRing = New System.Windows.Forms.ListBox
        Me.lblSysLight_StandardPartsRing = New System.Windows.Forms.Label
        Me.tabOptionsSysCtrl = New System.Windows.Forms.TabPage
        Me.tabLayPnlSysCtrl = New System.Windows.Forms.TableLayoutPanel
        Me.lblSysCtrlStandard = New System.Windows.Forms.Label
        Me.lblSysCtrlCaption_Zoom = New System.Windows.Forms.Label
        Me.lblSysCtrlCaption = New System.Windows.Forms.Label
        Me.lstSysCtrlUnit = New System.Windows.Forms.ListBox
        Me.lstSysCtrlPowerCord = New System.Windows.Forms.ListBox
        Me.lstSysCtrlPowerCord_Zoom = New System.Windows.Forms.ListBox
        Me.lstSysCtrlUnit_Zoom = New System.Windows.Forms.ListBox
        Me.tabOptionsSysMisc = New System.Windows.Forms.TabPage
        Me.tabLayPnlSysMisc = New System.Windows.Forms.TableLayoutPanel
        Me.chkSysMisc_X95Stand = New System.Windows.Forms.CheckBox
        Me.lblSysMiscCaption = New System.Windows.Forms.Label
        Me.tabLayPnlSelSystem = New System.Windows.Forms.TableLayoutPanel
        Me.lblSelSystemImageRevBr1 = New System.Windows.Forms.Label
        Me.lblSelSystemOverallBr1 = New System.Windows.Forms.Label
        Me.lblSelSystemBr2 = New System.Windows.Forms.Label
        Me.lblSelSystemOverallBr2 = New System.Windows.Forms.Label
        Me.lblSelSystemBr1 = New System.Windows.Forms.Label
        Me.lblSelSystemImageRevBr2 = New System.Windows.Forms.Label
        Me.tabResults = New System.Windows.Forms.TabControl
        Me.tabResultsCompList = New System.Windows.Forms.TabPage
        Me.cmbDrgShowInSpread = New System.Windows.Forms.ComboBox
        Me.grdPartsList = New System.Windows.Forms.DataGridView
        Me.grdCostCol0 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.grdCostCol1 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.grdCostCol2 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.grdCostCol3 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.grdCostCol4 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.tabResultsDrg = New System.Windows.Forms.TabPage
        Me.picDrawing = New System.Windows.Forms.PictureBox
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.tlbTools.SuspendLayout()
        Me.splitLeft.Panel1.SuspendLayout()
        Me.splitLeft.Panel2.SuspendLayout()
        Me.splitLeft.SuspendLayout()
        Me.tabLayPnlMain.SuspendLayout()
        Me.tabOptions.SuspendLayout()
        Me.tabOptionsLvl1CA.SuspendLayout()
        Me.tabLayPnlLvl1CA.SuspendLayout()
        Me.tabOptionsLvl2CT.SuspendLayout()
        Me.tabLayPnlLvl2CT.SuspendLayout()
        Me.tabOptionsLvl3ZM.SuspendLayout()
        Me.tabLayPnlLvl3ZM.SuspendLayout()
        Me.tabOptionsLvl4LF.SuspendLayout()
        Me.tabLayPnlLvl4LF.SuspendLayout()
        Me.tabOptionsLvl5LL.SuspendLayout()
        Me.tabLayPnlLvl5LL.SuspendLayout()
        Me.tabOptionsSysLightCoax.SuspendLayout()
        Me.tabLayPnlSysLightCoax.SuspendLayout()
        Me.tabOptionsSysLightRing.SuspendLayout()
        Me.tabLayPnlSysLightRing.SuspendLayout()
        Me.tabOptionsSysCtrl.SuspendLayout()
        Me.tabLayPnlSysCtrl.SuspendLayout()
        Me.tabOptionsSysMisc.SuspendLayout()
        Me.tabLayPnlSysMisc.SuspendLayout()
        Me.tabLayPnlSelSystem.SuspendLayout()
        Me.tabResults.SuspendLayout()
        Me.tabResultsCompList.SuspendLayout()
        CType(Me.grdPartsList, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabResultsDrg.SuspendLayout()
        CType(Me.picDrawing, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'tlbTools
        '
        Me.tlbTools.AutoSize = False
        Me.tlbTools.Font = New System.Drawing.Font("Tahoma", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.tlbTools.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tlbbuSort, Me.ToolStripSeparator1, Me.ToolStripLabel1, Me.tlbbuViewPDF, Me.tlbbuPrint, Me.tlbbuQuote, Me.tlbbuExcel, Me.tlbbuUndo, Me.tlbbuRedo, Me.tlbbuNewConfig, Me.ToolStripSeparator2, Me.ToolStripSeparator3, Me.tlbbuClose})
        Me.tlbTools.Location = New System.Drawing.Point(0, 0)
        Me.tlbTools.Name = "tlbTools"
        Me.tlbTools.Padding = New System.Windows.Forms.Padding(0, 0, 2, 0)
        Me.tlbTools.Size = New System.Drawing.Size(973, 50)
        Me.tlbTools.TabIndex = 55
        Me.tlbTools.Text = "ToolStrip1"
        '
        'tlbbuSort
        '
        Me.tlbbuSort.AutoSize = False
        Me.tlbbuSort.AutoToolTip = False
        Me.tlbbuSort.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DefaultSortOrderToolStripMenuItem, Me.SortByNameToolStripMenuItem, Me.SortByEFLToolStripMenuItem, Me.SortByFNosToolStripMenuItem, Me.SortByImageSizeToolStripMenuItem})
        Me.tlbbuSort.Image = CType(resources.GetObject("tlbbuSort.Image"), System.Drawing.Image)
        Me.tlbbuSort.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tlbbuSort.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tlbbuSort.Name = "tlbbuSort"
        Me.tlbbuSort.Size = New System.Drawing.Size(50, 47)
        Me.tlbbuSort.Text = "&Sort"
        Me.tlbbuSort.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.tlbbuSort.Visible = False
        '
        'DefaultSortOrderToolStripMenuItem
        '
        Me.DefaultSortOrderToolStripMenuItem.Name = "DefaultSortOrderToolStripMenuItem"
        Me.DefaultSortOrderToolStripMenuItem.Size = New System.Drawing.Size(164, 22)
        Me.DefaultSortOrderToolStripMenuItem.Text = "Default sort Order"
        '
        'SortByNameToolStripMenuItem
        '
        Me.SortByNameToolStripMenuItem.Name = "SortByNameToolStripMenuItem"
        Me.SortByNameToolStripMenuItem.Size = New System.Drawing.Size(164, 22)
        Me.SortByNameToolStripMenuItem.Text = "Sort by Name"
        '
        'SortByEFLToolStripMenuItem
        '
        Me.SortByEFLToolStripMenuItem.Name = "SortByEFLToolStripMenuItem"
        Me.SortByEFLToolStripMenuItem.Size = New System.Drawing.Size(164, 22)
        Me.SortByEFLToolStripMenuItem.Text = "Sort by EFL"
        '
        'SortByFNosToolStripMenuItem
        '
        Me.SortByFNosToolStripMenuItem.Name = "SortByFNosToolStripMenuItem"
        Me.SortByFNosToolStripMenuItem.Size = New System.Drawing.Size(164, 22)
        Me.SortByFNosToolStripMenuItem.Text = "Sort by FNos"
        '
        'SortByImageSizeToolStripMenuItem
        '
        Me.SortByImageSizeToolStripMenuItem.Name = "SortByImageSizeToolStripMenuItem"
        Me.SortByImageSizeToolStripMenuItem.Size = New System.Drawing.Size(164, 22)
        Me.SortByImageSizeToolStripMenuItem.Text = "Sort by Image Size"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 50)
        Me.ToolStripSeparator1.Visible = False
        '
        'ToolStripLabel1
        '
        Me.ToolStripLabel1.AutoSize = False
        Me.ToolStripLabel1.BackgroundImage = CType(resources.GetObject("ToolStripLabel1.BackgroundImage"), System.Drawing.Image)
        Me.ToolStripLabel1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ToolStripLabel1.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolStripLabel1.Name = "ToolStripLabel1"
        Me.ToolStripLabel1.Size = New System.Drawing.Size(100, 47)
        '
        'tlbbuViewPDF
        '
        Me.tlbbuViewPDF.AutoSize = False
        Me.tlbbuViewPDF.AutoToolTip = False
        Me.tlbbuViewPDF.Image = CType(resources.GetObject("tlbbuViewPDF.Image"), System.Drawing.Image)
        Me.tlbbuViewPDF.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tlbbuViewPDF.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tlbbuViewPDF.Name = "tlbbuViewPDF"
        Me.tlbbuViewPDF.Size = New System.Drawing.Size(55, 47)
        Me.tlbbuViewPDF.Text = "&Load PDF"
        Me.tlbbuViewPDF.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.tlbbuViewPDF.ToolTipText = "Load the specifyier guide for Mivanex systems"
        '
        'tlbbuPrint
        '
        Me.tlbbuPrint.AutoSize = False
        Me.tlbbuPrint.Image = CType(resources.GetObject("tlbbuPrint.Image"), System.Drawing.Image)
        Me.tlbbuPrint.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tlbbuPrint.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tlbbuPrint.Name = "tlbbuPrint"
        Me.tlbbuPrint.Size = New System.Drawing.Size(55, 47)
        Me.tlbbuPrint.Text = "&Print"
        Me.tlbbuPrint.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.tlbbuPrint.ToolTipText = "Print current mivanex configuration"
        '
        'tlbbuQuote
        '
        Me.tlbbuQuote.AutoSize = False
        Me.tlbbuQuote.Image = CType(resources.GetObject("tlbbuQuote.Image"), System.Drawing.Image)
        Me.tlbbuQuote.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tlbbuQuote.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tlbbuQuote.Name = "tlbbuQuote"
        Me.tlbbuQuote.Size = New System.Drawing.Size(55, 47)
        Me.tlbbuQuote.Text = "&Quote"
        Me.tlbbuQuote.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.tlbbuQuote.ToolTipText = "Prepare email requesting quotation for current Mivanex configuration"
        '
        'tlbbuExcel
        '
        Me.tlbbuExcel.AutoSize = False
        Me.tlbbuExcel.Image = CType(resources.GetObject("tlbbuExcel.Image"), System.Drawing.Image)
        Me.tlbbuExcel.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tlbbuExcel.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tlbbuExcel.Name = "tlbbuExcel"
        Me.tlbbuExcel.Size = New System.Drawing.Size(55, 47)
        Me.tlbbuExcel.Text = "Excel"
        Me.tlbbuExcel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.tlbbuExcel.ToolTipText = "Export component list to Excel"
        '
        'tlbbuUndo
        '
        Me.tlbbuUndo.AutoSize = False
        Me.tlbbuUndo.Image = CType(resources.GetObject("tlbbuUndo.Image"), System.Drawing.Image)
        Me.tlbbuUndo.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tlbbuUndo.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tlbbuUndo.Name = "tlbbuUndo"
        Me.tlbbuUndo.Size = New System.Drawing.Size(55, 47)
        Me.tlbbuUndo.Text = "&Undo"
        Me.tlbbuUndo.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.tlbbuUndo.ToolTipText = "Undo"
        '
        'tlbbuRedo
        '
        Me.tlbbuRedo.AutoSize = False
        Me.tlbbuRedo.Image = CType(resources.GetObject("tlbbuRedo.Image"), System.Drawing.Image)
        Me.tlbbuRedo.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tlbbuRedo.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tlbbuRedo.Name = "tlbbuRedo"
        Me.tlbbuRedo.Size = New System.Drawing.Size(55, 47)
        Me.tlbbuRedo.Text = "&Redo"
        Me.tlbbuRedo.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.tlbbuRedo.ToolTipText = "Redo"
        '
        'tlbbuNewConfig
        '
        Me.tlbbuNewConfig.AutoSize = False
        Me.tlbbuNewConfig.Image = CType(resources.GetObject("tlbbuNewConfig.Image"), System.Drawing.Image)
        Me.tlbbuNewConfig.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tlbbuNewConfig.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tlbbuNewConfig.Name = "tlbbuNewConfig"
        Me.tlbbuNewConfig.Size = New System.Drawing.Size(55, 47)
        Me.tlbbuNewConfig.Text = "&New"
        Me.tlbbuNewConfig.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.tlbbuNewConfig.ToolTipText = "Make default Mivanex configuration"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 50)
        Me.ToolStripSeparator2.Visible = False
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 50)
        '
        'tlbbuClose
        '
        Me.tlbbuClose.AutoSize = False
        Me.tlbbuClose.AutoToolTip = False
        Me.tlbbuClose.Image = CType(resources.GetObject("tlbbuClose.Image"), System.Drawing.Image)
        Me.tlbbuClose.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tlbbuClose.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tlbbuClose.Name = "tlbbuClose"
        Me.tlbbuClose.Size = New System.Drawing.Size(50, 47)
        Me.tlbbuClose.Text = "&Close"
        Me.tlbbuClose.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'hlpProv
        '
        Me.hlpProv.HelpNamespace = "ValteLix.chm"
        '
        'splitLeft
        '
        Me.splitLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.splitLeft.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
        Me.splitLeft.Location = New System.Drawing.Point(0, 50)
        Me.splitLeft.MinimumSize = New System.Drawing.Size(410, 0)
        Me.splitLeft.Name = "splitLeft"
        Me.splitLeft.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'splitLeft.Panel1
        '
        Me.splitLeft.Panel1.Controls.Add(Me.tabLayPnlMain)
        Me.splitLeft.Panel1.Controls.Add(Me.tabOptions)
        Me.splitLeft.Panel1.Padding = New System.Windows.Forms.Padding(8)
        Me.splitLeft.Panel1MinSize = 200
        '
        'splitLeft.Panel2
        '
        Me.splitLeft.Panel2.Controls.Add(Me.tabLayPnlSelSystem)
        Me.splitLeft.Panel2.Padding = New System.Windows.Forms.Padding(8)
        Me.splitLeft.Size = New System.Drawing.Size(470, 675)
        Me.splitLeft.SplitterDistance = 504
        Me.splitLeft.TabIndex = 58
        '
        'tabLayPnlMain
        '
        Me.tabLayPnlMain.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tabLayPnlMain.ColumnCount = 2
        Me.tabLayPnlMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tabLayPnlMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tabLayPnlMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tabLayPnlMain.Controls.Add(Me.lstConfigTypeAnalysis, 1, 1)
        Me.tabLayPnlMain.Controls.Add(Me.lstConfigTypeLighting, 0, 1)
        Me.tabLayPnlMain.Controls.Add(Me.lstConfigTypeLayout, 0, 0)
        Me.tabLayPnlMain.Location = New System.Drawing.Point(11, 0)
        Me.tabLayPnlMain.Name = "tabLayPnlMain"
        Me.tabLayPnlMain.Padding = New System.Windows.Forms.Padding(0, 0, 0, 5)
        Me.tabLayPnlMain.RowCount = 2
        Me.tabLayPnlMain.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.tabLayPnlMain.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.tabLayPnlMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tabLayPnlMain.Size = New System.Drawing.Size(459, 138)
        Me.tabLayPnlMain.TabIndex = 4
        '
        'lstConfigTypeAnalysis
        '
        Me.lstConfigTypeAnalysis.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lstConfigTypeAnalysis.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lstConfigTypeAnalysis.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstConfigTypeAnalysis.FormattingEnabled = True
        Me.lstConfigTypeAnalysis.ItemHeight = 16
        Me.lstConfigTypeAnalysis.Items.AddRange(New Object() {"Standard light microscopy", "Fluorescence microscopy", "Polarisation microscopy"})
        Me.lstConfigTypeAnalysis.Location = New System.Drawing.Point(232, 60)
        Me.lstConfigTypeAnalysis.Margin = New System.Windows.Forms.Padding(3, 6, 3, 6)
        Me.lstConfigTypeAnalysis.Name = "lstConfigTypeAnalysis"
        Me.lstConfigTypeAnalysis.Size = New System.Drawing.Size(224, 64)
        Me.lstConfigTypeAnalysis.TabIndex = 12
        '
        'lstConfigTypeLighting
        '
        Me.lstConfigTypeLighting.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lstConfigTypeLighting.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lstConfigTypeLighting.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstConfigTypeLighting.FormattingEnabled = True
        Me.lstConfigTypeLighting.ItemHeight = 16
        Me.lstConfigTypeLighting.Items.AddRange(New Object() {"No Illumination systems", "Coaxial Illumination", "Ring Light", "Coax & Ring Light"})
        Me.lstConfigTypeLighting.Location = New System.Drawing.Point(3, 60)
        Me.lstConfigTypeLighting.Margin = New System.Windows.Forms.Padding(3, 6, 3, 6)
        Me.lstConfigTypeLighting.Name = "lstConfigTypeLighting"
        Me.lstConfigTypeLighting.Size = New System.Drawing.Size(223, 64)
        Me.lstConfigTypeLighting.TabIndex = 11
        '
        'lstConfigTypeLayout
        '
        Me.lstConfigTypeLayout.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lstConfigTypeLayout.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.tabLayPnlMain.SetColumnSpan(Me.lstConfigTypeLayout, 2)
        Me.lstConfigTypeLayout.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstConfigTypeLayout.FormattingEnabled = True
        Me.lstConfigTypeLayout.ItemHeight = 16
        Me.lstConfigTypeLayout.Items.AddRange(New Object() {"One Branch ", "Two Branches: different Camera Tubes & Adapters", "Two Branches: different Zoom Modules, Camera Tubes & Adapters"})
        Me.lstConfigTypeLayout.Location = New System.Drawing.Point(3, 3)
        Me.lstConfigTypeLayout.Name = "lstConfigTypeLayout"
        Me.lstConfigTypeLayout.Size = New System.Drawing.Size(453, 48)
        Me.lstConfigTypeLayout.TabIndex = 3
        '
        'tabOptions
        '
        Me.tabOptions.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tabOptions.Controls.Add(Me.tabOptionsLvl1CA)
        Me.tabOptions.Controls.Add(Me.tabOptionsLvl2CT)
        Me.tabOptions.Controls.Add(Me.tabOptionsLvl3ZM)
        Me.tabOptions.Controls.Add(Me.tabOptionsLvl4LF)
        Me.tabOptions.Controls.Add(Me.tabOptionsLvl5LL)
        Me.tabOptions.Controls.Add(Me.tabOptionsSysLightCoax)
        Me.tabOptions.Controls.Add(Me.tabOptionsSysLightRing)
        Me.tabOptions.Controls.Add(Me.tabOptionsSysCtrl)
        Me.tabOptions.Controls.Add(Me.tabOptionsSysMisc)
        Me.tabOptions.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tabOptions.ItemSize = New System.Drawing.Size(112, 21)
        Me.tabOptions.Location = New System.Drawing.Point(14, 141)
        Me.tabOptions.Margin = New System.Windows.Forms.Padding(0)
        Me.tabOptions.Multiline = True
        Me.tabOptions.Name = "tabOptions"
        Me.tabOptions.Padding = New System.Drawing.Point(3, 3)
        Me.tabOptions.SelectedIndex = 0
        Me.tabOptions.Size = New System.Drawing.Size(453, 364)
        Me.tabOptions.TabIndex = 1
        '
        'tabOptionsLvl1CA
        '
        Me.tabOptionsLvl1CA.BackColor = System.Drawing.Color.YellowGreen
        Me.tabOptionsLvl1CA.Controls.Add(Me.tabLayPnlLvl1CA)
        Me.tabOptionsLvl1CA.Location = New System.Drawing.Point(4, 46)
        Me.tabOptionsLvl1CA.Name = "tabOptionsLvl1CA"
        Me.tabOptionsLvl1CA.Padding = New System.Windows.Forms.Padding(3)
        Me.tabOptionsLvl1CA.Size = New System.Drawing.Size(445, 314)
        Me.tabOptionsLvl1CA.TabIndex = 0
        Me.tabOptionsLvl1CA.Text = "Camera Adapters"
        Me.tabOptionsLvl1CA.UseVisualStyleBackColor = True
        '
        'tabLayPnlLvl1CA
        '
        Me.tabLayPnlLvl1CA.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tabLayPnlLvl1CA.AutoScroll = True
        Me.tabLayPnlLvl1CA.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(247, Byte), Integer), CType(CType(176, Byte), Integer))
        Me.tabLayPnlLvl1CA.ColumnCount = 2
        Me.tabLayPnlLvl1CA.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tabLayPnlLvl1CA.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tabLayPnlLvl1CA.Controls.Add(Me.lblLvl1CA_CaptionBr2, 1, 0)
        Me.tabLayPnlLvl1CA.Controls.Add(Me.lstLvl1CA_TypesBr1, 0, 1)
        Me.tabLayPnlLvl1CA.Controls.Add(Me.lstLvl1CA_TypesBr2, 1, 1)
        Me.tabLayPnlLvl1CA.Controls.Add(Me.lblLvl1CA_CaptionBr1, 0, 0)
        Me.tabLayPnlLvl1CA.Location = New System.Drawing.Point(0, 0)
        Me.tabLayPnlLvl1CA.Margin = New System.Windows.Forms.Padding(0)
        Me.tabLayPnlLvl1CA.Name = "tabLayPnlLvl1CA"
        Me.tabLayPnlLvl1CA.Padding = New System.Windows.Forms.Padding(5)
        Me.tabLayPnlLvl1CA.RowCount = 3
        Me.tabLayPnlLvl1CA.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tabLayPnlLvl1CA.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.tabLayPnlLvl1CA.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.tabLayPnlLvl1CA.Size = New System.Drawing.Size(445, 318)
        Me.tabLayPnlLvl1CA.TabIndex = 0
        '
        'lblLvl1CA_CaptionBr2
        '
        Me.lblLvl1CA_CaptionBr2.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblLvl1CA_CaptionBr2.AutoSize = True
        Me.lblLvl1CA_CaptionBr2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLvl1CA_CaptionBr2.Location = New System.Drawing.Point(225, 8)
        Me.lblLvl1CA_CaptionBr2.Name = "lblLvl1CA_CaptionBr2"
        Me.lblLvl1CA_CaptionBr2.Size = New System.Drawing.Size(212, 13)
        Me.lblLvl1CA_CaptionBr2.TabIndex = 8
        Me.lblLvl1CA_CaptionBr2.Text = "branch two:"
        Me.lblLvl1CA_CaptionBr2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lstLvl1CA_TypesBr1
        '
        Me.lstLvl1CA_TypesBr1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lstLvl1CA_TypesBr1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lstLvl1CA_TypesBr1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstLvl1CA_TypesBr1.FormattingEnabled = True
        Me.lstLvl1CA_TypesBr1.Items.AddRange(New Object() {"EOS ", "F Mount", "C\CS Mount", "4/3", "Micro 4/3", "Sony Alpha", "Pentax K"})
        Me.lstLvl1CA_TypesBr1.Location = New System.Drawing.Point(8, 31)
        Me.lstLvl1CA_TypesBr1.Margin = New System.Windows.Forms.Padding(3, 6, 3, 6)
        Me.lstLvl1CA_TypesBr1.Name = "lstLvl1CA_TypesBr1"
        Me.lstLvl1CA_TypesBr1.Size = New System.Drawing.Size(211, 91)
        Me.lstLvl1CA_TypesBr1.TabIndex = 5
        '
        'lstLvl1CA_TypesBr2
        '
        Me.lstLvl1CA_TypesBr2.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lstLvl1CA_TypesBr2.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lstLvl1CA_TypesBr2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstLvl1CA_TypesBr2.FormattingEnabled = True
        Me.lstLvl1CA_TypesBr2.Items.AddRange(New Object() {"EOS ", "F Mount", "C\CS Mount", "4/3", "Micro 4/3", "Sony Alpha", "Pentax K"})
        Me.lstLvl1CA_TypesBr2.Location = New System.Drawing.Point(225, 31)
        Me.lstLvl1CA_TypesBr2.Margin = New System.Windows.Forms.Padding(3, 6, 3, 6)
        Me.lstLvl1CA_TypesBr2.Name = "lstLvl1CA_TypesBr2"
        Me.lstLvl1CA_TypesBr2.Size = New System.Drawing.Size(212, 91)
        Me.lstLvl1CA_TypesBr2.TabIndex = 6
        '
        'lblLvl1CA_CaptionBr1
        '
        Me.lblLvl1CA_CaptionBr1.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblLvl1CA_CaptionBr1.AutoSize = True
        Me.lblLvl1CA_CaptionBr1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLvl1CA_CaptionBr1.Location = New System.Drawing.Point(8, 8)
        Me.lblLvl1CA_CaptionBr1.Name = "lblLvl1CA_CaptionBr1"
        Me.lblLvl1CA_CaptionBr1.Size = New System.Drawing.Size(211, 13)
        Me.lblLvl1CA_CaptionBr1.TabIndex = 7
        Me.lblLvl1CA_CaptionBr1.Text = "branch one:"
        Me.lblLvl1CA_CaptionBr1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'tabOptionsLvl2CT
        '
        Me.tabOptionsLvl2CT.Controls.Add(Me.tabLayPnlLvl2CT)
        Me.tabOptionsLvl2CT.Location = New System.Drawing.Point(4, 46)
        Me.tabOptionsLvl2CT.Name = "tabOptionsLvl2CT"
        Me.tabOptionsLvl2CT.Padding = New System.Windows.Forms.Padding(3)
        Me.tabOptionsLvl2CT.Size = New System.Drawing.Size(445, 314)
        Me.tabOptionsLvl2CT.TabIndex = 1
        Me.tabOptionsLvl2CT.Text = "Camera Tubes"
        Me.tabOptionsLvl2CT.UseVisualStyleBackColor = True
        '
        'tabLayPnlLvl2CT
        '
        Me.tabLayPnlLvl2CT.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tabLayPnlLvl2CT.AutoScroll = True
        Me.tabLayPnlLvl2CT.ColumnCount = 2
        Me.tabLayPnlLvl2CT.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tabLayPnlLvl2CT.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tabLayPnlLvl2CT.Controls.Add(Me.chkLvl2CT_AccessMirrorCubeLR, 1, 5)
        Me.tabLayPnlLvl2CT.Controls.Add(Me.lblLvl2CT_AccessBr2, 1, 4)
        Me.tabLayPnlLvl2CT.Controls.Add(Me.lblLvl2CT_CaptionBr2, 1, 0)
        Me.tabLayPnlLvl2CT.Controls.Add(Me.lblLvl2CT_CaptionBr1, 0, 0)
        Me.tabLayPnlLvl2CT.Controls.Add(Me.lblLvl2CT_AccessBr1, 0, 4)
        Me.tabLayPnlLvl2CT.Controls.Add(Me.lblLvl2CT_AccessSplitter, 0, 6)
        Me.tabLayPnlLvl2CT.Controls.Add(Me.lstLvl2CT_TypesBr1, 0, 1)
        Me.tabLayPnlLvl2CT.Controls.Add(Me.lstLvl2CT_TypesBr2, 1, 1)
        Me.tabLayPnlLvl2CT.Controls.Add(Me.chkLvl2CT_ClampBr1, 0, 2)
        Me.tabLayPnlLvl2CT.Controls.Add(Me.chkLvl2CT_ClampBr2, 1, 2)
        Me.tabLayPnlLvl2CT.Controls.Add(Me.lblLvl2CT_AccessBrJoint, 0, 7)
        Me.tabLayPnlLvl2CT.Controls.Add(Me.lblLvl2CT_TubeClampNotes, 0, 3)
        Me.tabLayPnlLvl2CT.Location = New System.Drawing.Point(0, 0)
        Me.tabLayPnlLvl2CT.Name = "tabLayPnlLvl2CT"
        Me.tabLayPnlLvl2CT.Padding = New System.Windows.Forms.Padding(5)
        Me.tabLayPnlLvl2CT.RowCount = 9
        Me.tabLayPnlLvl2CT.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tabLayPnlLvl2CT.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.tabLayPnlLvl2CT.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.tabLayPnlLvl2CT.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tabLayPnlLvl2CT.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.tabLayPnlLvl2CT.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.tabLayPnlLvl2CT.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.tabLayPnlLvl2CT.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.tabLayPnlLvl2CT.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tabLayPnlLvl2CT.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tabLayPnlLvl2CT.Size = New System.Drawing.Size(445, 387)
        Me.tabLayPnlLvl2CT.TabIndex = 1
        '
        'chkLvl2CT_AccessMirrorCubeLR
        '
        Me.chkLvl2CT_AccessMirrorCubeLR.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.chkLvl2CT_AccessMirrorCubeLR.AutoSize = True
        Me.chkLvl2CT_AccessMirrorCubeLR.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkLvl2CT_AccessMirrorCubeLR.Location = New System.Drawing.Point(248, 252)
        Me.chkLvl2CT_AccessMirrorCubeLR.Margin = New System.Windows.Forms.Padding(3, 6, 3, 0)
        Me.chkLvl2CT_AccessMirrorCubeLR.Name = "chkLvl2CT_AccessMirrorCubeLR"
        Me.chkLvl2CT_AccessMirrorCubeLR.Size = New System.Drawing.Size(166, 17)
        Me.chkLvl2CT_AccessMirrorCubeLR.TabIndex = 61
        Me.chkLvl2CT_AccessMirrorCubeLR.Text = "Mirror cube - image correction"
        Me.ToolTip1.SetToolTip(Me.chkLvl2CT_AccessMirrorCubeLR, "[default:yes] this corrects image reversal")
        Me.chkLvl2CT_AccessMirrorCubeLR.UseVisualStyleBackColor = True
        '
        'lblLvl2CT_AccessBr2
        '
        Me.lblLvl2CT_AccessBr2.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblLvl2CT_AccessBr2.AutoSize = True
        Me.lblLvl2CT_AccessBr2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLvl2CT_AccessBr2.Location = New System.Drawing.Point(225, 227)
        Me.lblLvl2CT_AccessBr2.Margin = New System.Windows.Forms.Padding(3, 6, 3, 6)
        Me.lblLvl2CT_AccessBr2.Name = "lblLvl2CT_AccessBr2"
        Me.lblLvl2CT_AccessBr2.Size = New System.Drawing.Size(212, 13)
        Me.lblLvl2CT_AccessBr2.TabIndex = 10
        Me.lblLvl2CT_AccessBr2.Text = "Click to add accessories"
        Me.lblLvl2CT_AccessBr2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblLvl2CT_CaptionBr2
        '
        Me.lblLvl2CT_CaptionBr2.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblLvl2CT_CaptionBr2.AutoSize = True
        Me.lblLvl2CT_CaptionBr2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLvl2CT_CaptionBr2.Location = New System.Drawing.Point(225, 8)
        Me.lblLvl2CT_CaptionBr2.Name = "lblLvl2CT_CaptionBr2"
        Me.lblLvl2CT_CaptionBr2.Size = New System.Drawing.Size(212, 13)
        Me.lblLvl2CT_CaptionBr2.TabIndex = 8
        Me.lblLvl2CT_CaptionBr2.Text = "branch two:"
        Me.lblLvl2CT_CaptionBr2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblLvl2CT_CaptionBr1
        '
        Me.lblLvl2CT_CaptionBr1.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblLvl2CT_CaptionBr1.AutoSize = True
        Me.lblLvl2CT_CaptionBr1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLvl2CT_CaptionBr1.Location = New System.Drawing.Point(8, 8)
        Me.lblLvl2CT_CaptionBr1.Name = "lblLvl2CT_CaptionBr1"
        Me.lblLvl2CT_CaptionBr1.Size = New System.Drawing.Size(211, 13)
        Me.lblLvl2CT_CaptionBr1.TabIndex = 7
        Me.lblLvl2CT_CaptionBr1.Text = "branch one [fixed]:"
        Me.lblLvl2CT_CaptionBr1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblLvl2CT_AccessBr1
        '
        Me.lblLvl2CT_AccessBr1.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblLvl2CT_AccessBr1.AutoSize = True
        Me.lblLvl2CT_AccessBr1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLvl2CT_AccessBr1.Location = New System.Drawing.Point(8, 227)
        Me.lblLvl2CT_AccessBr1.Margin = New System.Windows.Forms.Padding(3, 6, 3, 6)
        Me.lblLvl2CT_AccessBr1.Name = "lblLvl2CT_AccessBr1"
        Me.lblLvl2CT_AccessBr1.Size = New System.Drawing.Size(211, 13)
        Me.lblLvl2CT_AccessBr1.TabIndex = 9
        Me.lblLvl2CT_AccessBr1.Text = "Click to add accessories" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.lblLvl2CT_AccessBr1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblLvl2CT_AccessSplitter
        '
        Me.lblLvl2CT_AccessSplitter.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblLvl2CT_AccessSplitter.AutoSize = True
        Me.tabLayPnlLvl2CT.SetColumnSpan(Me.lblLvl2CT_AccessSplitter, 2)
        Me.lblLvl2CT_AccessSplitter.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLvl2CT_AccessSplitter.Location = New System.Drawing.Point(8, 269)
        Me.lblLvl2CT_AccessSplitter.Margin = New System.Windows.Forms.Padding(3, 0, 3, 6)
        Me.lblLvl2CT_AccessSplitter.Name = "lblLvl2CT_AccessSplitter"
        Me.lblLvl2CT_AccessSplitter.Size = New System.Drawing.Size(429, 16)
        Me.lblLvl2CT_AccessSplitter.TabIndex = 11
        Me.lblLvl2CT_AccessSplitter.Text = "50/50 Cube [splitter]"
        Me.lblLvl2CT_AccessSplitter.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lstLvl2CT_TypesBr1
        '
        Me.lstLvl2CT_TypesBr1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lstLvl2CT_TypesBr1.BackColor = System.Drawing.SystemColors.GradientInactiveCaption
        Me.lstLvl2CT_TypesBr1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lstLvl2CT_TypesBr1.Enabled = False
        Me.lstLvl2CT_TypesBr1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstLvl2CT_TypesBr1.FormattingEnabled = True
        Me.lstLvl2CT_TypesBr1.Items.AddRange(New Object() {"CT 0.4x", "CT 0.5x", "CT 0.6x", "CT 0.8x", "CT 1.0x", "CT 0.4x", "CT 0.5x", "CT 0.6x", "CT 0.8x", "CT 1.0x", "CT 1.0x"})
        Me.lstLvl2CT_TypesBr1.Location = New System.Drawing.Point(8, 31)
        Me.lstLvl2CT_TypesBr1.Margin = New System.Windows.Forms.Padding(3, 6, 3, 6)
        Me.lstLvl2CT_TypesBr1.Name = "lstLvl2CT_TypesBr1"
        Me.lstLvl2CT_TypesBr1.Size = New System.Drawing.Size(211, 143)
        Me.lstLvl2CT_TypesBr1.TabIndex = 60
        '
        'lstLvl2CT_TypesBr2
        '
        Me.lstLvl2CT_TypesBr2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lstLvl2CT_TypesBr2.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lstLvl2CT_TypesBr2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstLvl2CT_TypesBr2.FormattingEnabled = True
        Me.lstLvl2CT_TypesBr2.Items.AddRange(New Object() {"CT 0.4x", "CT 0.5x", "CT 0.6x", "CT 0.8x", "CT 1.0x"})
        Me.lstLvl2CT_TypesBr2.Location = New System.Drawing.Point(225, 31)
        Me.lstLvl2CT_TypesBr2.Margin = New System.Windows.Forms.Padding(3, 6, 3, 6)
        Me.lstLvl2CT_TypesBr2.Name = "lstLvl2CT_TypesBr2"
        Me.lstLvl2CT_TypesBr2.Size = New System.Drawing.Size(212, 143)
        Me.lstLvl2CT_TypesBr2.TabIndex = 6
        '
        'chkLvl2CT_ClampBr1
        '
        Me.chkLvl2CT_ClampBr1.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.chkLvl2CT_ClampBr1.AutoSize = True
        Me.chkLvl2CT_ClampBr1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkLvl2CT_ClampBr1.Location = New System.Drawing.Point(52, 183)
        Me.chkLvl2CT_ClampBr1.Margin = New System.Windows.Forms.Padding(3, 3, 3, 1)
        Me.chkLvl2CT_ClampBr1.Name = "chkLvl2CT_ClampBr1"
        Me.chkLvl2CT_ClampBr1.Size = New System.Drawing.Size(122, 17)
        Me.chkLvl2CT_ClampBr1.TabIndex = 13
        Me.chkLvl2CT_ClampBr1.Text = "Camera Tube Clamp"
        Me.chkLvl2CT_ClampBr1.UseVisualStyleBackColor = True
        '
        'chkLvl2CT_ClampBr2
        '
        Me.chkLvl2CT_ClampBr2.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.chkLvl2CT_ClampBr2.AutoSize = True
        Me.chkLvl2CT_ClampBr2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkLvl2CT_ClampBr2.Location = New System.Drawing.Point(270, 183)
        Me.chkLvl2CT_ClampBr2.Margin = New System.Windows.Forms.Padding(3, 3, 3, 1)
        Me.chkLvl2CT_ClampBr2.Name = "chkLvl2CT_ClampBr2"
        Me.chkLvl2CT_ClampBr2.Size = New System.Drawing.Size(122, 17)
        Me.chkLvl2CT_ClampBr2.TabIndex = 14
        Me.chkLvl2CT_ClampBr2.Text = "Camera Tube Clamp"
        Me.chkLvl2CT_ClampBr2.UseVisualStyleBackColor = True
        '
        'lblLvl2CT_AccessBrJoint
        '
        Me.lblLvl2CT_AccessBrJoint.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblLvl2CT_AccessBrJoint.AutoSize = True
        Me.tabLayPnlLvl2CT.SetColumnSpan(Me.lblLvl2CT_AccessBrJoint, 2)
        Me.lblLvl2CT_AccessBrJoint.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLvl2CT_AccessBrJoint.Location = New System.Drawing.Point(8, 297)
        Me.lblLvl2CT_AccessBrJoint.Margin = New System.Windows.Forms.Padding(3, 6, 3, 6)
        Me.lblLvl2CT_AccessBrJoint.Name = "lblLvl2CT_AccessBrJoint"
        Me.lblLvl2CT_AccessBrJoint.Size = New System.Drawing.Size(429, 13)
        Me.lblLvl2CT_AccessBrJoint.TabIndex = 12
        Me.lblLvl2CT_AccessBrJoint.Text = "Click to add accessories"
        Me.lblLvl2CT_AccessBrJoint.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblLvl2CT_TubeClampNotes
        '
        Me.lblLvl2CT_TubeClampNotes.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tabLayPnlLvl2CT.SetColumnSpan(Me.lblLvl2CT_TubeClampNotes, 2)
        Me.lblLvl2CT_TubeClampNotes.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLvl2CT_TubeClampNotes.Location = New System.Drawing.Point(8, 201)
        Me.lblLvl2CT_TubeClampNotes.Name = "lblLvl2CT_TubeClampNotes"
        Me.lblLvl2CT_TubeClampNotes.Size = New System.Drawing.Size(429, 18)
        Me.lblLvl2CT_TubeClampNotes.TabIndex = 62
        Me.lblLvl2CT_TubeClampNotes.Text = "NB clamps for standard stereo type stands also available [76, 82, 83 or 84mm dia]" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.lblLvl2CT_TubeClampNotes.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'tabOptionsLvl3ZM
        '
        Me.tabOptionsLvl3ZM.Controls.Add(Me.tabLayPnlLvl3ZM)
        Me.tabOptionsLvl3ZM.Location = New System.Drawing.Point(4, 46)
        Me.tabOptionsLvl3ZM.Name = "tabOptionsLvl3ZM"
        Me.tabOptionsLvl3ZM.Size = New System.Drawing.Size(445, 314)
        Me.tabOptionsLvl3ZM.TabIndex = 3
        Me.tabOptionsLvl3ZM.Text = "Zoom"
        Me.tabOptionsLvl3ZM.UseVisualStyleBackColor = True
        '
        'tabLayPnlLvl3ZM
        '
        Me.tabLayPnlLvl3ZM.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tabLayPnlLvl3ZM.AutoScroll = True
        Me.tabLayPnlLvl3ZM.ColumnCount = 2
        Me.tabLayPnlLvl3ZM.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tabLayPnlLvl3ZM.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tabLayPnlLvl3ZM.Controls.Add(Me.chkLvl3ZM_AccessMirrorCubeLR, 1, 4)
        Me.tabLayPnlLvl3ZM.Controls.Add(Me.lblLvl3ZM_AccessBrJoint, 0, 6)
        Me.tabLayPnlLvl3ZM.Controls.Add(Me.lstLvl3ZM_TypesBr1, 0, 2)
        Me.tabLayPnlLvl3ZM.Controls.Add(Me.lstLvl3ZM_TypesBr2, 1, 2)
        Me.tabLayPnlLvl3ZM.Controls.Add(Me.lblLvl3ZM_CaptionBr2, 1, 0)
        Me.tabLayPnlLvl3ZM.Controls.Add(Me.lstConfigTypeZM_Br1, 0, 1)
        Me.tabLayPnlLvl3ZM.Controls.Add(Me.lstConfigTypeZM_Br2, 1, 1)
        Me.tabLayPnlLvl3ZM.Controls.Add(Me.lblLvl3ZM_CaptionBr1, 0, 0)
        Me.tabLayPnlLvl3ZM.Controls.Add(Me.lblLvl3ZM_AccessBr1, 0, 3)
        Me.tabLayPnlLvl3ZM.Controls.Add(Me.lblLvl3ZM_AccessBr2, 1, 3)
        Me.tabLayPnlLvl3ZM.Controls.Add(Me.lblLvl3ZM_AccessSplitter, 0, 5)
        Me.tabLayPnlLvl3ZM.Location = New System.Drawing.Point(0, 0)
        Me.tabLayPnlLvl3ZM.Name = "tabLayPnlLvl3ZM"
        Me.tabLayPnlLvl3ZM.Padding = New System.Windows.Forms.Padding(5)
        Me.tabLayPnlLvl3ZM.RowCount = 8
        Me.tabLayPnlLvl3ZM.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tabLayPnlLvl3ZM.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.tabLayPnlLvl3ZM.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.tabLayPnlLvl3ZM.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.tabLayPnlLvl3ZM.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.tabLayPnlLvl3ZM.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.tabLayPnlLvl3ZM.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.tabLayPnlLvl3ZM.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tabLayPnlLvl3ZM.Size = New System.Drawing.Size(445, 387)
        Me.tabLayPnlLvl3ZM.TabIndex = 2
        '
        'chkLvl3ZM_AccessMirrorCubeLR
        '
        Me.chkLvl3ZM_AccessMirrorCubeLR.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.chkLvl3ZM_AccessMirrorCubeLR.AutoSize = True
        Me.chkLvl3ZM_AccessMirrorCubeLR.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkLvl3ZM_AccessMirrorCubeLR.Location = New System.Drawing.Point(248, 171)
        Me.chkLvl3ZM_AccessMirrorCubeLR.Margin = New System.Windows.Forms.Padding(3, 6, 3, 0)
        Me.chkLvl3ZM_AccessMirrorCubeLR.Name = "chkLvl3ZM_AccessMirrorCubeLR"
        Me.chkLvl3ZM_AccessMirrorCubeLR.Size = New System.Drawing.Size(166, 17)
        Me.chkLvl3ZM_AccessMirrorCubeLR.TabIndex = 15
        Me.chkLvl3ZM_AccessMirrorCubeLR.Text = "Mirror cube - image correction"
        Me.ToolTip1.SetToolTip(Me.chkLvl3ZM_AccessMirrorCubeLR, "[default:yes] this corrects image reversal")
        Me.chkLvl3ZM_AccessMirrorCubeLR.UseVisualStyleBackColor = True
        '
        'lblLvl3ZM_AccessBrJoint
        '
        Me.lblLvl3ZM_AccessBrJoint.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblLvl3ZM_AccessBrJoint.AutoSize = True
        Me.tabLayPnlLvl3ZM.SetColumnSpan(Me.lblLvl3ZM_AccessBrJoint, 2)
        Me.lblLvl3ZM_AccessBrJoint.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLvl3ZM_AccessBrJoint.Location = New System.Drawing.Point(8, 216)
        Me.lblLvl3ZM_AccessBrJoint.Margin = New System.Windows.Forms.Padding(3, 6, 3, 6)
        Me.lblLvl3ZM_AccessBrJoint.Name = "lblLvl3ZM_AccessBrJoint"
        Me.lblLvl3ZM_AccessBrJoint.Size = New System.Drawing.Size(429, 13)
        Me.lblLvl3ZM_AccessBrJoint.TabIndex = 14
        Me.lblLvl3ZM_AccessBrJoint.Text = "Click to add accessories"
        Me.lblLvl3ZM_AccessBrJoint.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lstLvl3ZM_TypesBr1
        '
        Me.lstLvl3ZM_TypesBr1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lstLvl3ZM_TypesBr1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lstLvl3ZM_TypesBr1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstLvl3ZM_TypesBr1.FormattingEnabled = True
        Me.lstLvl3ZM_TypesBr1.Items.AddRange(New Object() {"Zoom Manual", "Zoom Manual Detent", "Zoom Stepper Motorised", "Fetura"})
        Me.lstLvl3ZM_TypesBr1.Location = New System.Drawing.Point(8, 82)
        Me.lstLvl3ZM_TypesBr1.Margin = New System.Windows.Forms.Padding(3, 6, 3, 6)
        Me.lstLvl3ZM_TypesBr1.Name = "lstLvl3ZM_TypesBr1"
        Me.lstLvl3ZM_TypesBr1.Size = New System.Drawing.Size(211, 52)
        Me.lstLvl3ZM_TypesBr1.TabIndex = 10
        '
        'lstLvl3ZM_TypesBr2
        '
        Me.lstLvl3ZM_TypesBr2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lstLvl3ZM_TypesBr2.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lstLvl3ZM_TypesBr2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstLvl3ZM_TypesBr2.FormattingEnabled = True
        Me.lstLvl3ZM_TypesBr2.Items.AddRange(New Object() {"Zoom Manual", "Zoom Manual Detent", "Zoom Stepper Motorised", "Zoom Stepper Fetura"})
        Me.lstLvl3ZM_TypesBr2.Location = New System.Drawing.Point(225, 82)
        Me.lstLvl3ZM_TypesBr2.Margin = New System.Windows.Forms.Padding(3, 6, 3, 6)
        Me.lstLvl3ZM_TypesBr2.Name = "lstLvl3ZM_TypesBr2"
        Me.lstLvl3ZM_TypesBr2.Size = New System.Drawing.Size(212, 52)
        Me.lstLvl3ZM_TypesBr2.TabIndex = 9
        '
        'lblLvl3ZM_CaptionBr2
        '
        Me.lblLvl3ZM_CaptionBr2.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblLvl3ZM_CaptionBr2.AutoSize = True
        Me.lblLvl3ZM_CaptionBr2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLvl3ZM_CaptionBr2.Location = New System.Drawing.Point(225, 8)
        Me.lblLvl3ZM_CaptionBr2.Name = "lblLvl3ZM_CaptionBr2"
        Me.lblLvl3ZM_CaptionBr2.Size = New System.Drawing.Size(212, 13)
        Me.lblLvl3ZM_CaptionBr2.TabIndex = 8
        Me.lblLvl3ZM_CaptionBr2.Text = "branch two:"
        Me.lblLvl3ZM_CaptionBr2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lstConfigTypeZM_Br1
        '
        Me.lstConfigTypeZM_Br1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lstConfigTypeZM_Br1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lstConfigTypeZM_Br1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstConfigTypeZM_Br1.FormattingEnabled = True
        Me.lstConfigTypeZM_Br1.Items.AddRange(New Object() {"Fixed Magnification", "Zoom 7:1", "Zoom 12.5:1"})
        Me.lstConfigTypeZM_Br1.Location = New System.Drawing.Point(8, 31)
        Me.lstConfigTypeZM_Br1.Margin = New System.Windows.Forms.Padding(3, 6, 3, 6)
        Me.lstConfigTypeZM_Br1.Name = "lstConfigTypeZM_Br1"
        Me.lstConfigTypeZM_Br1.Size = New System.Drawing.Size(211, 39)
        Me.lstConfigTypeZM_Br1.TabIndex = 5
        '
        'lstConfigTypeZM_Br2
        '
        Me.lstConfigTypeZM_Br2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lstConfigTypeZM_Br2.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lstConfigTypeZM_Br2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstConfigTypeZM_Br2.FormattingEnabled = True
        Me.lstConfigTypeZM_Br2.Items.AddRange(New Object() {"Fixed Magnification", "Zoom 7:1", "Zoom 12.5:1"})
        Me.lstConfigTypeZM_Br2.Location = New System.Drawing.Point(225, 31)
        Me.lstConfigTypeZM_Br2.Margin = New System.Windows.Forms.Padding(3, 6, 3, 6)
        Me.lstConfigTypeZM_Br2.Name = "lstConfigTypeZM_Br2"
        Me.lstConfigTypeZM_Br2.Size = New System.Drawing.Size(212, 39)
        Me.lstConfigTypeZM_Br2.TabIndex = 6
        '
        'lblLvl3ZM_CaptionBr1
        '
        Me.lblLvl3ZM_CaptionBr1.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblLvl3ZM_CaptionBr1.AutoSize = True
        Me.lblLvl3ZM_CaptionBr1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLvl3ZM_CaptionBr1.Location = New System.Drawing.Point(8, 8)
        Me.lblLvl3ZM_CaptionBr1.Name = "lblLvl3ZM_CaptionBr1"
        Me.lblLvl3ZM_CaptionBr1.Size = New System.Drawing.Size(211, 13)
        Me.lblLvl3ZM_CaptionBr1.TabIndex = 7
        Me.lblLvl3ZM_CaptionBr1.Text = "branch one:"
        Me.lblLvl3ZM_CaptionBr1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblLvl3ZM_AccessBr1
        '
        Me.lblLvl3ZM_AccessBr1.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblLvl3ZM_AccessBr1.AutoSize = True
        Me.lblLvl3ZM_AccessBr1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLvl3ZM_AccessBr1.Location = New System.Drawing.Point(8, 146)
        Me.lblLvl3ZM_AccessBr1.Margin = New System.Windows.Forms.Padding(3, 6, 3, 6)
        Me.lblLvl3ZM_AccessBr1.Name = "lblLvl3ZM_AccessBr1"
        Me.lblLvl3ZM_AccessBr1.Size = New System.Drawing.Size(211, 13)
        Me.lblLvl3ZM_AccessBr1.TabIndex = 12
        Me.lblLvl3ZM_AccessBr1.Text = "Click to add accessories"
        Me.lblLvl3ZM_AccessBr1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblLvl3ZM_AccessBr2
        '
        Me.lblLvl3ZM_AccessBr2.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblLvl3ZM_AccessBr2.AutoSize = True
        Me.lblLvl3ZM_AccessBr2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLvl3ZM_AccessBr2.Location = New System.Drawing.Point(225, 146)
        Me.lblLvl3ZM_AccessBr2.Margin = New System.Windows.Forms.Padding(3, 6, 3, 6)
        Me.lblLvl3ZM_AccessBr2.Name = "lblLvl3ZM_AccessBr2"
        Me.lblLvl3ZM_AccessBr2.Size = New System.Drawing.Size(212, 13)
        Me.lblLvl3ZM_AccessBr2.TabIndex = 11
        Me.lblLvl3ZM_AccessBr2.Text = "Click to add accessories"
        Me.lblLvl3ZM_AccessBr2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblLvl3ZM_AccessSplitter
        '
        Me.lblLvl3ZM_AccessSplitter.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblLvl3ZM_AccessSplitter.AutoSize = True
        Me.tabLayPnlLvl3ZM.SetColumnSpan(Me.lblLvl3ZM_AccessSplitter, 2)
        Me.lblLvl3ZM_AccessSplitter.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLvl3ZM_AccessSplitter.Location = New System.Drawing.Point(8, 188)
        Me.lblLvl3ZM_AccessSplitter.Margin = New System.Windows.Forms.Padding(3, 0, 3, 6)
        Me.lblLvl3ZM_AccessSplitter.Name = "lblLvl3ZM_AccessSplitter"
        Me.lblLvl3ZM_AccessSplitter.Size = New System.Drawing.Size(429, 16)
        Me.lblLvl3ZM_AccessSplitter.TabIndex = 13
        Me.lblLvl3ZM_AccessSplitter.Text = "50/50 Cube [splitter]"
        Me.lblLvl3ZM_AccessSplitter.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'tabOptionsLvl4LF
        '
        Me.tabOptionsLvl4LF.Controls.Add(Me.tabLayPnlLvl4LF)
        Me.tabOptionsLvl4LF.Location = New System.Drawing.Point(4, 46)
        Me.tabOptionsLvl4LF.Name = "tabOptionsLvl4LF"
        Me.tabOptionsLvl4LF.Size = New System.Drawing.Size(445, 314)
        Me.tabOptionsLvl4LF.TabIndex = 4
        Me.tabOptionsLvl4LF.Text = "Lower Functions"
        Me.tabOptionsLvl4LF.UseVisualStyleBackColor = True
        '
        'tabLayPnlLvl4LF
        '
        Me.tabLayPnlLvl4LF.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tabLayPnlLvl4LF.AutoScroll = True
        Me.tabLayPnlLvl4LF.ColumnCount = 4
        Me.tabLayPnlLvl4LF.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 5.0!))
        Me.tabLayPnlLvl4LF.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 45.0!))
        Me.tabLayPnlLvl4LF.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.tabLayPnlLvl4LF.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.tabLayPnlLvl4LF.Controls.Add(Me.chkLvl4LF_RingLight, 0, 6)
        Me.tabLayPnlLvl4LF.Controls.Add(Me.lstLvl4LF_Types, 0, 3)
        Me.tabLayPnlLvl4LF.Controls.Add(Me.lblLvl4LF_Caption, 0, 0)
        Me.tabLayPnlLvl4LF.Controls.Add(Me.lblLvl4LF_Access, 0, 4)
        Me.tabLayPnlLvl4LF.Controls.Add(Me.chkLvl4LF_TunableLensFocusModule, 1, 1)
        Me.tabLayPnlLvl4LF.Controls.Add(Me.comLvl4LF_TunableLensFocusModule, 3, 1)
        Me.tabLayPnlLvl4LF.Location = New System.Drawing.Point(0, 0)
        Me.tabLayPnlLvl4LF.Name = "tabLayPnlLvl4LF"
        Me.tabLayPnlLvl4LF.Padding = New System.Windows.Forms.Padding(5)
        Me.tabLayPnlLvl4LF.RowCount = 8
        Me.tabLayPnlLvl4LF.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tabLayPnlLvl4LF.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.tabLayPnlLvl4LF.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.tabLayPnlLvl4LF.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.tabLayPnlLvl4LF.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.tabLayPnlLvl4LF.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.tabLayPnlLvl4LF.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.tabLayPnlLvl4LF.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tabLayPnlLvl4LF.Size = New System.Drawing.Size(445, 387)
        Me.tabLayPnlLvl4LF.TabIndex = 3
        '
        'chkLvl4LF_RingLight
        '
        Me.chkLvl4LF_RingLight.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
        Me.chkLvl4LF_RingLight.AutoSize = True
        Me.tabLayPnlLvl4LF.SetColumnSpan(Me.chkLvl4LF_RingLight, 4)
        Me.chkLvl4LF_RingLight.Enabled = False
        Me.chkLvl4LF_RingLight.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkLvl4LF_RingLight.Location = New System.Drawing.Point(185, 176)
        Me.chkLvl4LF_RingLight.Margin = New System.Windows.Forms.Padding(3, 6, 3, 6)
        Me.chkLvl4LF_RingLight.Name = "chkLvl4LF_RingLight"
        Me.chkLvl4LF_RingLight.Size = New System.Drawing.Size(74, 17)
        Me.chkLvl4LF_RingLight.TabIndex = 14
        Me.chkLvl4LF_RingLight.Text = "Ring Light"
        Me.chkLvl4LF_RingLight.UseVisualStyleBackColor = True
        '
        'lstLvl4LF_Types
        '
        Me.lstLvl4LF_Types.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lstLvl4LF_Types.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.tabLayPnlLvl4LF.SetColumnSpan(Me.lstLvl4LF_Types, 4)
        Me.lstLvl4LF_Types.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstLvl4LF_Types.FormattingEnabled = True
        Me.lstLvl4LF_Types.Items.AddRange(New Object() {"15mm Focus Manual", "15mm Focus Stepper", "Basic", "Coax Illumination", "Coax Illumination with 5mm Focus", "Coax Illumination with 5mm Focus Stepper Motor"})
        Me.lstLvl4LF_Types.Location = New System.Drawing.Point(8, 61)
        Me.lstLvl4LF_Types.Margin = New System.Windows.Forms.Padding(3, 6, 3, 6)
        Me.lstLvl4LF_Types.Name = "lstLvl4LF_Types"
        Me.lstLvl4LF_Types.Size = New System.Drawing.Size(429, 78)
        Me.lstLvl4LF_Types.TabIndex = 10
        '
        'lblLvl4LF_Caption
        '
        Me.lblLvl4LF_Caption.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblLvl4LF_Caption.AutoSize = True
        Me.tabLayPnlLvl4LF.SetColumnSpan(Me.lblLvl4LF_Caption, 4)
        Me.lblLvl4LF_Caption.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLvl4LF_Caption.Location = New System.Drawing.Point(8, 8)
        Me.lblLvl4LF_Caption.Name = "lblLvl4LF_Caption"
        Me.lblLvl4LF_Caption.Size = New System.Drawing.Size(429, 13)
        Me.lblLvl4LF_Caption.TabIndex = 7
        Me.lblLvl4LF_Caption.Text = "main stem:"
        Me.lblLvl4LF_Caption.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblLvl4LF_Access
        '
        Me.lblLvl4LF_Access.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblLvl4LF_Access.AutoSize = True
        Me.tabLayPnlLvl4LF.SetColumnSpan(Me.lblLvl4LF_Access, 4)
        Me.lblLvl4LF_Access.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLvl4LF_Access.Location = New System.Drawing.Point(8, 151)
        Me.lblLvl4LF_Access.Margin = New System.Windows.Forms.Padding(3, 6, 3, 6)
        Me.lblLvl4LF_Access.Name = "lblLvl4LF_Access"
        Me.lblLvl4LF_Access.Size = New System.Drawing.Size(429, 13)
        Me.lblLvl4LF_Access.TabIndex = 12
        Me.lblLvl4LF_Access.Text = "Click to add accessories" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.lblLvl4LF_Access.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'chkLvl4LF_TunableLensFocusModule
        '
        Me.chkLvl4LF_TunableLensFocusModule.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
        Me.chkLvl4LF_TunableLensFocusModule.AutoSize = True
        Me.chkLvl4LF_TunableLensFocusModule.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkLvl4LF_TunableLensFocusModule.Location = New System.Drawing.Point(43, 31)
        Me.chkLvl4LF_TunableLensFocusModule.Margin = New System.Windows.Forms.Padding(3, 6, 3, 6)
        Me.chkLvl4LF_TunableLensFocusModule.Name = "chkLvl4LF_TunableLensFocusModule"
        Me.chkLvl4LF_TunableLensFocusModule.Size = New System.Drawing.Size(161, 18)
        Me.chkLvl4LF_TunableLensFocusModule.TabIndex = 15
        Me.chkLvl4LF_TunableLensFocusModule.Text = "Tunable Lens Focus Module"
        Me.chkLvl4LF_TunableLensFocusModule.UseVisualStyleBackColor = True
        '
        'comLvl4LF_TunableLensFocusModule
        '
        Me.comLvl4LF_TunableLensFocusModule.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.comLvl4LF_TunableLensFocusModule.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.comLvl4LF_TunableLensFocusModule.Location = New System.Drawing.Point(347, 28)
        Me.comLvl4LF_TunableLensFocusModule.Name = "comLvl4LF_TunableLensFocusModule"
        Me.comLvl4LF_TunableLensFocusModule.Size = New System.Drawing.Size(75, 23)
        Me.comLvl4LF_TunableLensFocusModule.TabIndex = 16
        Me.comLvl4LF_TunableLensFocusModule.Text = "Datasheet"
        Me.ToolTip1.SetToolTip(Me.comLvl4LF_TunableLensFocusModule, "Load datasheet pdf for the TLFM")
        Me.comLvl4LF_TunableLensFocusModule.UseVisualStyleBackColor = True
        '
        'tabOptionsLvl5LL
        '
        Me.tabOptionsLvl5LL.Controls.Add(Me.tabLayPnlLvl5LL)
        Me.tabOptionsLvl5LL.Location = New System.Drawing.Point(4, 46)
        Me.tabOptionsLvl5LL.Name = "tabOptionsLvl5LL"
        Me.tabOptionsLvl5LL.Size = New System.Drawing.Size(445, 314)
        Me.tabOptionsLvl5LL.TabIndex = 5
        Me.tabOptionsLvl5LL.Text = "Lower Lens"
        Me.tabOptionsLvl5LL.UseVisualStyleBackColor = True
        '
        'tabLayPnlLvl5LL
        '
        Me.tabLayPnlLvl5LL.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tabLayPnlLvl5LL.AutoScroll = True
        Me.tabLayPnlLvl5LL.ColumnCount = 1
        Me.tabLayPnlLvl5LL.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tabLayPnlLvl5LL.Controls.Add(Me.chkLvl5LL_MirrorCube, 0, 4)
        Me.tabLayPnlLvl5LL.Controls.Add(Me.chkLvl5LL_RingLight, 0, 5)
        Me.tabLayPnlLvl5LL.Controls.Add(Me.lstLvl5LL_Types, 0, 2)
        Me.tabLayPnlLvl5LL.Controls.Add(Me.lblLvl5LL_Caption, 0, 0)
        Me.tabLayPnlLvl5LL.Controls.Add(Me.lblLvl5LL_Access, 0, 3)
        Me.tabLayPnlLvl5LL.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tabLayPnlLvl5LL.Location = New System.Drawing.Point(0, 0)
        Me.tabLayPnlLvl5LL.Name = "tabLayPnlLvl5LL"
        Me.tabLayPnlLvl5LL.Padding = New System.Windows.Forms.Padding(5)
        Me.tabLayPnlLvl5LL.RowCount = 7
        Me.tabLayPnlLvl5LL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tabLayPnlLvl5LL.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.tabLayPnlLvl5LL.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.tabLayPnlLvl5LL.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.tabLayPnlLvl5LL.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.tabLayPnlLvl5LL.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.tabLayPnlLvl5LL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tabLayPnlLvl5LL.Size = New System.Drawing.Size(445, 387)
        Me.tabLayPnlLvl5LL.TabIndex = 4
        '
        'chkLvl5LL_MirrorCube
        '
        Me.chkLvl5LL_MirrorCube.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
        Me.chkLvl5LL_MirrorCube.AutoSize = True
        Me.chkLvl5LL_MirrorCube.Location = New System.Drawing.Point(117, 198)
        Me.chkLvl5LL_MirrorCube.Margin = New System.Windows.Forms.Padding(3, 6, 3, 6)
        Me.chkLvl5LL_MirrorCube.Name = "chkLvl5LL_MirrorCube"
        Me.chkLvl5LL_MirrorCube.Size = New System.Drawing.Size(210, 17)
        Me.chkLvl5LL_MirrorCube.TabIndex = 15
        Me.chkLvl5LL_MirrorCube.Text = "Mirror Cube [object at 90deg to system]"
        Me.chkLvl5LL_MirrorCube.UseVisualStyleBackColor = True
        '
        'chkLvl5LL_RingLight
        '
        Me.chkLvl5LL_RingLight.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
        Me.chkLvl5LL_RingLight.AutoSize = True
        Me.chkLvl5LL_RingLight.Enabled = False
        Me.chkLvl5LL_RingLight.Location = New System.Drawing.Point(137, 227)
        Me.chkLvl5LL_RingLight.Margin = New System.Windows.Forms.Padding(3, 6, 3, 6)
        Me.chkLvl5LL_RingLight.Name = "chkLvl5LL_RingLight"
        Me.chkLvl5LL_RingLight.Size = New System.Drawing.Size(171, 17)
        Me.chkLvl5LL_RingLight.TabIndex = 14
        Me.chkLvl5LL_RingLight.Text = "Ring Light [for LWD Objective]"
        Me.chkLvl5LL_RingLight.UseVisualStyleBackColor = True
        '
        'lstLvl5LL_Types
        '
        Me.lstLvl5LL_Types.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lstLvl5LL_Types.BackColor = System.Drawing.SystemColors.GradientInactiveCaption
        Me.lstLvl5LL_Types.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lstLvl5LL_Types.ColumnWidth = 210
        Me.lstLvl5LL_Types.Enabled = False
        Me.lstLvl5LL_Types.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstLvl5LL_Types.FormattingEnabled = True
        Me.lstLvl5LL_Types.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6", "7", "8", "9", "2x M Plan Apo", "5x M Plan Apo", "10x M Plan Apo", "20x M Plan Apo", "50x M Plan Apo", "5x Hi-Res", "10x Hi-Res", "20x Hi-Res"})
        Me.lstLvl5LL_Types.Location = New System.Drawing.Point(8, 31)
        Me.lstLvl5LL_Types.Margin = New System.Windows.Forms.Padding(3, 6, 3, 6)
        Me.lstLvl5LL_Types.MultiColumn = True
        Me.lstLvl5LL_Types.Name = "lstLvl5LL_Types"
        Me.lstLvl5LL_Types.Size = New System.Drawing.Size(429, 117)
        Me.lstLvl5LL_Types.TabIndex = 10
        '
        'lblLvl5LL_Caption
        '
        Me.lblLvl5LL_Caption.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblLvl5LL_Caption.AutoSize = True
        Me.lblLvl5LL_Caption.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLvl5LL_Caption.Location = New System.Drawing.Point(8, 8)
        Me.lblLvl5LL_Caption.Name = "lblLvl5LL_Caption"
        Me.lblLvl5LL_Caption.Size = New System.Drawing.Size(429, 13)
        Me.lblLvl5LL_Caption.TabIndex = 7
        Me.lblLvl5LL_Caption.Text = "main stem [fixed]:"
        Me.lblLvl5LL_Caption.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblLvl5LL_Access
        '
        Me.lblLvl5LL_Access.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblLvl5LL_Access.AutoSize = True
        Me.lblLvl5LL_Access.Location = New System.Drawing.Point(8, 160)
        Me.lblLvl5LL_Access.Margin = New System.Windows.Forms.Padding(3, 6, 3, 6)
        Me.lblLvl5LL_Access.Name = "lblLvl5LL_Access"
        Me.lblLvl5LL_Access.Size = New System.Drawing.Size(429, 26)
        Me.lblLvl5LL_Access.TabIndex = 12
        Me.lblLvl5LL_Access.Text = "Click to add accessories: " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Mirror cube [with LWD objective]" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.lblLvl5LL_Access.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblLvl5LL_Access.Visible = False
        '
        'tabOptionsSysLightCoax
        '
        Me.tabOptionsSysLightCoax.Controls.Add(Me.tabLayPnlSysLightCoax)
        Me.tabOptionsSysLightCoax.Location = New System.Drawing.Point(4, 46)
        Me.tabOptionsSysLightCoax.Name = "tabOptionsSysLightCoax"
        Me.tabOptionsSysLightCoax.Size = New System.Drawing.Size(445, 314)
        Me.tabOptionsSysLightCoax.TabIndex = 6
        Me.tabOptionsSysLightCoax.Text = "Coaxial Lighting"
        Me.tabOptionsSysLightCoax.UseVisualStyleBackColor = True
        '
        'tabLayPnlSysLightCoax
        '
        Me.tabLayPnlSysLightCoax.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tabLayPnlSysLightCoax.AutoScroll = True
        Me.tabLayPnlSysLightCoax.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(247, Byte), Integer), CType(CType(176, Byte), Integer))
        Me.tabLayPnlSysLightCoax.ColumnCount = 2
        Me.tabLayPnlSysLightCoax.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 60.0!))
        Me.tabLayPnlSysLightCoax.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 40.0!))
        Me.tabLayPnlSysLightCoax.Controls.Add(Me.chkSysLight_UserSuppliedKitCoax, 0, 6)
        Me.tabLayPnlSysLightCoax.Controls.Add(Me.lblSysLight_NoteCoax, 0, 11)
        Me.tabLayPnlSysLightCoax.Controls.Add(Me.lstSysLight_FormatCoax, 0, 0)
        Me.tabLayPnlSysLightCoax.Controls.Add(Me.chkSysLight_FiberPolariserCoax, 0, 2)
        Me.tabLayPnlSysLightCoax.Controls.Add(Me.lstSysLight_FiberSourceCoax, 0, 5)
        Me.tabLayPnlSysLightCoax.Controls.Add(Me.chkSysLight_LEDPrismCoax, 0, 1)
        Me.tabLayPnlSysLightCoax.Controls.Add(Me.lblSysLight_StandardPartsCoax, 0, 3)
        Me.tabLayPnlSysLightCoax.Location = New System.Drawing.Point(0, 1)
        Me.tabLayPnlSysLightCoax.Name = "tabLayPnlSysLightCoax"
        Me.tabLayPnlSysLightCoax.Padding = New System.Windows.Forms.Padding(5)
        Me.tabLayPnlSysLightCoax.RowCount = 12
        Me.tabLayPnlSysLightCoax.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.tabLayPnlSysLightCoax.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.tabLayPnlSysLightCoax.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.tabLayPnlSysLightCoax.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.tabLayPnlSysLightCoax.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.tabLayPnlSysLightCoax.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.tabLayPnlSysLightCoax.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.tabLayPnlSysLightCoax.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.tabLayPnlSysLightCoax.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.tabLayPnlSysLightCoax.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.tabLayPnlSysLightCoax.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.tabLayPnlSysLightCoax.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tabLayPnlSysLightCoax.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tabLayPnlSysLightCoax.Size = New System.Drawing.Size(445, 310)
        Me.tabLayPnlSysLightCoax.TabIndex = 5
        '
        'chkSysLight_UserSuppliedKitCoax
        '
        Me.chkSysLight_UserSuppliedKitCoax.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tabLayPnlSysLightCoax.SetColumnSpan(Me.chkSysLight_UserSuppliedKitCoax, 2)
        Me.chkSysLight_UserSuppliedKitCoax.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkSysLight_UserSuppliedKitCoax.Location = New System.Drawing.Point(8, 195)
        Me.chkSysLight_UserSuppliedKitCoax.Margin = New System.Windows.Forms.Padding(3, 6, 3, 3)
        Me.chkSysLight_UserSuppliedKitCoax.Name = "chkSysLight_UserSuppliedKitCoax"
        Me.chkSysLight_UserSuppliedKitCoax.Size = New System.Drawing.Size(429, 40)
        Me.chkSysLight_UserSuppliedKitCoax.TabIndex = 72
        Me.chkSysLight_UserSuppliedKitCoax.Text = "User to supply Illumination subsystem.  This will probably require a custom adapte" & _
            "r or modification."
        Me.ToolTip1.SetToolTip(Me.chkSysLight_UserSuppliedKitCoax, "dont use standard ralvefen lighting sub system which need no modificatione")
        Me.chkSysLight_UserSuppliedKitCoax.UseVisualStyleBackColor = True
        '
        'lblSysLight_NoteCoax
        '
        Me.lblSysLight_NoteCoax.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblSysLight_NoteCoax.AutoSize = True
        Me.tabLayPnlSysLightCoax.SetColumnSpan(Me.lblSysLight_NoteCoax, 2)
        Me.lblSysLight_NoteCoax.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSysLight_NoteCoax.Location = New System.Drawing.Point(8, 244)
        Me.lblSysLight_NoteCoax.Margin = New System.Windows.Forms.Padding(3, 6, 3, 6)
        Me.lblSysLight_NoteCoax.Name = "lblSysLight_NoteCoax"
        Me.lblSysLight_NoteCoax.Padding = New System.Windows.Forms.Padding(0, 2, 0, 0)
        Me.lblSysLight_NoteCoax.Size = New System.Drawing.Size(429, 55)
        Me.lblSysLight_NoteCoax.TabIndex = 70
        Me.lblSysLight_NoteCoax.Text = resources.GetString("lblSysLight_NoteCoax.Text")
        Me.lblSysLight_NoteCoax.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lstSysLight_FormatCoax
        '
        Me.lstSysLight_FormatCoax.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lstSysLight_FormatCoax.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.tabLayPnlSysLightCoax.SetColumnSpan(Me.lstSysLight_FormatCoax, 2)
        Me.lstSysLight_FormatCoax.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstSysLight_FormatCoax.FormattingEnabled = True
        Me.lstSysLight_FormatCoax.ItemHeight = 16
        Me.lstSysLight_FormatCoax.Items.AddRange(New Object() {"LED Illumination system", "Illumination via fiber optic [Halogen or LED]"})
        Me.lstSysLight_FormatCoax.Location = New System.Drawing.Point(8, 11)
        Me.lstSysLight_FormatCoax.Margin = New System.Windows.Forms.Padding(3, 6, 3, 6)
        Me.lstSysLight_FormatCoax.Name = "lstSysLight_FormatCoax"
        Me.lstSysLight_FormatCoax.Size = New System.Drawing.Size(429, 32)
        Me.lstSysLight_FormatCoax.TabIndex = 68
        '
        'chkSysLight_FiberPolariserCoax
        '
        Me.chkSysLight_FiberPolariserCoax.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkSysLight_FiberPolariserCoax.AutoSize = True
        Me.chkSysLight_FiberPolariserCoax.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkSysLight_FiberPolariserCoax.Location = New System.Drawing.Point(8, 87)
        Me.chkSysLight_FiberPolariserCoax.Margin = New System.Windows.Forms.Padding(3, 6, 3, 6)
        Me.chkSysLight_FiberPolariserCoax.Name = "chkSysLight_FiberPolariserCoax"
        Me.chkSysLight_FiberPolariserCoax.Size = New System.Drawing.Size(255, 20)
        Me.chkSysLight_FiberPolariserCoax.TabIndex = 66
        Me.chkSysLight_FiberPolariserCoax.Text = "Polariser  29-69-02-000"
        Me.chkSysLight_FiberPolariserCoax.UseVisualStyleBackColor = True
        '
        'lstSysLight_FiberSourceCoax
        '
        Me.lstSysLight_FiberSourceCoax.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lstSysLight_FiberSourceCoax.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lstSysLight_FiberSourceCoax.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstSysLight_FiberSourceCoax.FormattingEnabled = True
        Me.lstSysLight_FiberSourceCoax.ItemHeight = 16
        Me.lstSysLight_FiberSourceCoax.Items.AddRange(New Object() {"110v Halogen Illuminator  29-60-83-000", "220v Halogen Illuminator  29-60-84-000", "LED Illuminator  35-07-35-000"})
        Me.lstSysLight_FiberSourceCoax.Location = New System.Drawing.Point(8, 135)
        Me.lstSysLight_FiberSourceCoax.Margin = New System.Windows.Forms.Padding(3, 6, 3, 6)
        Me.lstSysLight_FiberSourceCoax.Name = "lstSysLight_FiberSourceCoax"
        Me.lstSysLight_FiberSourceCoax.Size = New System.Drawing.Size(255, 48)
        Me.lstSysLight_FiberSourceCoax.TabIndex = 65
        '
        'chkSysLight_LEDPrismCoax
        '
        Me.chkSysLight_LEDPrismCoax.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkSysLight_LEDPrismCoax.AutoSize = True
        Me.chkSysLight_LEDPrismCoax.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkSysLight_LEDPrismCoax.Location = New System.Drawing.Point(8, 55)
        Me.chkSysLight_LEDPrismCoax.Margin = New System.Windows.Forms.Padding(3, 6, 3, 6)
        Me.chkSysLight_LEDPrismCoax.Name = "chkSysLight_LEDPrismCoax"
        Me.chkSysLight_LEDPrismCoax.Size = New System.Drawing.Size(255, 20)
        Me.chkSysLight_LEDPrismCoax.TabIndex = 62
        Me.chkSysLight_LEDPrismCoax.Text = "LED Coax Right Angle  29-69-13-000"
        Me.chkSysLight_LEDPrismCoax.UseVisualStyleBackColor = True
        '
        'lblSysLight_StandardPartsCoax
        '
        Me.lblSysLight_StandardPartsCoax.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblSysLight_StandardPartsCoax.AutoSize = True
        Me.tabLayPnlSysLightCoax.SetColumnSpan(Me.lblSysLight_StandardPartsCoax, 2)
        Me.lblSysLight_StandardPartsCoax.Location = New System.Drawing.Point(8, 113)
        Me.lblSysLight_StandardPartsCoax.Name = "lblSysLight_StandardPartsCoax"
        Me.lblSysLight_StandardPartsCoax.Size = New System.Drawing.Size(429, 16)
        Me.lblSysLight_StandardPartsCoax.TabIndex = 71
        Me.lblSysLight_StandardPartsCoax.Text = "standard parts"
        Me.lblSysLight_StandardPartsCoax.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tabOptionsSysLightRing
        '
        Me.tabOptionsSysLightRing.Controls.Add(Me.tabLayPnlSysLightRing)
        Me.tabOptionsSysLightRing.Location = New System.Drawing.Point(4, 46)
        Me.tabOptionsSysLightRing.Name = "tabOptionsSysLightRing"
        Me.tabOptionsSysLightRing.Size = New System.Drawing.Size(445, 314)
        Me.tabOptionsSysLightRing.TabIndex = 9
        Me.tabOptionsSysLightRing.Text = "Ring Lighting"
        Me.tabOptionsSysLightRing.UseVisualStyleBackColor = True
        '
        'tabLayPnlSysLightRing
        '
        Me.tabLayPnlSysLightRing.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tabLayPnlSysLightRing.AutoScroll = True
        Me.tabLayPnlSysLightRing.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(247, Byte), Integer), CType(CType(176, Byte), Integer))
        Me.tabLayPnlSysLightRing.ColumnCount = 2
        Me.tabLayPnlSysLightRing.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 60.0!))
        Me.tabLayPnlSysLightRing.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 40.0!))
        Me.tabLayPnlSysLightRing.Controls.Add(Me.chkSysLight_UserSuppliedKitRing, 0, 6)
        Me.tabLayPnlSysLightRing.Controls.Add(Me.lblSysLight_NoteRing, 0, 11)
        Me.tabLayPnlSysLightRing.Controls.Add(Me.lstSysLight_FormatRing, 0, 0)
        Me.tabLayPnlSysLightRing.Controls.Add(Me.lstSysLight_FiberSourceRing, 0, 5)
        Me.tabLayPnlSysLightRing.Controls.Add(Me.lblSysLight_StandardPartsRing, 0, 3)
        Me.tabLayPnlSysLightRing.Location = New System.Drawing.Point(0, 2)
        Me.tabLayPnlSysLightRing.Name = "tabLayPnlSysLightRing"
        Me.tabLayPnlSysLightRing.Padding = New System.Windows.Forms.Padding(5)
        Me.tabLayPnlSysLightRing.RowCount = 12
        Me.tabLayPnlSysLightRing.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.tabLayPnlSysLightRing.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.tabLayPnlSysLightRing.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.tabLayPnlSysLightRing.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.tabLayPnlSysLightRing.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.tabLayPnlSysLightRing.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.tabLayPnlSysLightRing.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.tabLayPnlSysLightRing.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.tabLayPnlSysLightRing.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.tabLayPnlSysLightRing.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.tabLayPnlSysLightRing.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.tabLayPnlSysLightRing.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tabLayPnlSysLightRing.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tabLayPnlSysLightRing.Size = New System.Drawing.Size(445, 310)
        Me.tabLayPnlSysLightRing.TabIndex = 6
        '
        'chkSysLight_UserSuppliedKitRing
        '
        Me.chkSysLight_UserSuppliedKitRing.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tabLayPnlSysLightRing.SetColumnSpan(Me.chkSysLight_UserSuppliedKitRing, 2)
        Me.chkSysLight_UserSuppliedKitRing.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkSysLight_UserSuppliedKitRing.Location = New System.Drawing.Point(8, 131)
        Me.chkSysLight_UserSuppliedKitRing.Margin = New System.Windows.Forms.Padding(3, 6, 3, 3)
        Me.chkSysLight_UserSuppliedKitRing.Name = "chkSysLight_UserSuppliedKitRing"
        Me.chkSysLight_UserSuppliedKitRing.Size = New System.Drawing.Size(429, 40)
        Me.chkSysLight_UserSuppliedKitRing.TabIndex = 72
        Me.chkSysLight_UserSuppliedKitRing.Text = "User to supply Illumination subsystem.  This will probably require a custom adapte" & _
            "r or modification."
        Me.ToolTip1.SetToolTip(Me.chkSysLight_UserSuppliedKitRing, "dont use standard ralvefen lighting sub system which need no modificatione")
        Me.chkSysLight_UserSuppliedKitRing.UseVisualStyleBackColor = True
        '
        'lblSysLight_NoteRing
        '
        Me.lblSysLight_NoteRing.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblSysLight_NoteRing.AutoSize = True
        Me.tabLayPnlSysLightRing.SetColumnSpan(Me.lblSysLight_NoteRing, 2)
        Me.lblSysLight_NoteRing.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSysLight_NoteRing.Location = New System.Drawing.Point(8, 180)
        Me.lblSysLight_NoteRing.Margin = New System.Windows.Forms.Padding(3, 6, 3, 6)
        Me.lblSysLight_NoteRing.Name = "lblSysLight_NoteRing"
        Me.lblSysLight_NoteRing.Padding = New System.Windows.Forms.Padding(0, 2, 0, 0)
        Me.lblSysLight_NoteRing.Size = New System.Drawing.Size(429, 93)
        Me.lblSysLight_NoteRing.TabIndex = 70
        Me.lblSysLight_NoteRing.Text = resources.GetString("lblSysLight_NoteRing.Text")
        Me.lblSysLight_NoteRing.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lstSysLight_FormatRing
        '
        Me.lstSysLight_FormatRing.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lstSysLight_FormatRing.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.tabLayPnlSysLightRing.SetColumnSpan(Me.lstSysLight_FormatRing, 2)
        Me.lstSysLight_FormatRing.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstSysLight_FormatRing.FormattingEnabled = True
        Me.lstSysLight_FormatRing.ItemHeight = 16
        Me.lstSysLight_FormatRing.Items.AddRange(New Object() {"LED Illumination system", "Illumination via fiber optic [Halogen or LED]"})
        Me.lstSysLight_FormatRing.Location = New System.Drawing.Point(8, 11)
        Me.lstSysLight_FormatRing.Margin = New System.Windows.Forms.Padding(3, 6, 3, 6)
        Me.lstSysLight_FormatRing.Name = "lstSysLight_FormatRing"
        Me.lstSysLight_FormatRing.Size = New System.Drawing.Size(429, 32)
        Me.lstSysLight_FormatRing.TabIndex = 68
        '
        'lstSysLight_FiberSourceRing
        '
        Me.lstSysLight_FiberSourceRing.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lstSysLight_FiberSourceRing.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lstSysLight_FiberSourceRing.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstSysLight_FiberSourceRing.FormattingEnabled = True
        Me.lstSysLight_FiberSourceRing.ItemHeight = 16
        Me.lstSysLight_FiberSourceRing.Items.AddRange(New Object() {"110v Halogen Illuminator  29-60-83-000", "220v Halogen Illuminator  29-60-84-000", "LED Illuminator  35-07-35-000"})
        Me.lstSysLight_FiberSourceRing.Location = New System.Drawing.Point(8, 71)
        Me.lstSysLight_FiberSourceRing.Margin = New System.Windows.Forms.Padding(3, 6, 3, 6)
        Me.lstSysLight_FiberSourceRing.Name = "lstSysLight_FiberSourceRing"
        Me.lstSysLight_FiberSourceRing.Size = New System.Drawing.Size(255, 48)
        Me.lstSysLight_FiberSourceRing.TabIndex = 65
        '
        'lblSysLight_StandardPartsRing
        '
        Me.lblSysLight_StandardPartsRing.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblSysLight_StandardPartsRing.AutoSize = True
        Me.tabLayPnlSysLightRing.SetColumnSpan(Me.lblSysLight_StandardPartsRing, 2)
        Me.lblSysLight_StandardPartsRing.Location = New System.Drawing.Point(8, 49)
        Me.lblSysLight_StandardPartsRing.Name = "lblSysLight_StandardPartsRing"
        Me.lblSysLight_StandardPartsRing.Size = New System.Drawing.Size(429, 16)
        Me.lblSysLight_StandardPartsRing.TabIndex = 71
        Me.lblSysLight_StandardPartsRing.Text = "standard parts"
        Me.lblSysLight_StandardPartsRing.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tabOptionsSysCtrl
        '
        Me.tabOptionsSysCtrl.Controls.Add(Me.tabLayPnlSysCtrl)
        Me.tabOptionsSysCtrl.Location = New System.Drawing.Point(4, 46)
        Me.tabOptionsSysCtrl.Name = "tabOptionsSysCtrl"
        Me.tabOptionsSysCtrl.Size = New System.Drawing.Size(445, 314)
        Me.tabOptionsSysCtrl.TabIndex = 7
        Me.tabOptionsSysCtrl.Text = "Control System"
        Me.tabOptionsSysCtrl.UseVisualStyleBackColor = True
        '
        'tabLayPnlSysCtrl
        '
        Me.tabLayPnlSysCtrl.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tabLayPnlSysCtrl.AutoScroll = True
        Me.tabLayPnlSysCtrl.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(247, Byte), Integer), CType(CType(176, Byte), Integer))
        Me.tabLayPnlSysCtrl.ColumnCount = 2
        Me.tabLayPnlSysCtrl.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tabLayPnlSysCtrl.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tabLayPnlSysCtrl.Controls.Add(Me.lblSysCtrlStandard, 0, 1)
        Me.tabLayPnlSysCtrl.Controls.Add(Me.lblSysCtrlCaption_Zoom, 1, 4)
        Me.tabLayPnlSysCtrl.Controls.Add(Me.lblSysCtrlCaption, 0, 0)
        Me.tabLayPnlSysCtrl.Controls.Add(Me.lstSysCtrlUnit, 0, 2)
        Me.tabLayPnlSysCtrl.Controls.Add(Me.lstSysCtrlPowerCord, 0, 3)
        Me.tabLayPnlSysCtrl.Controls.Add(Me.lstSysCtrlPowerCord_Zoom, 1, 6)
        Me.tabLayPnlSysCtrl.Controls.Add(Me.lstSysCtrlUnit_Zoom, 1, 5)
        Me.tabLayPnlSysCtrl.Location = New System.Drawing.Point(0, -2)
        Me.tabLayPnlSysCtrl.Margin = New System.Windows.Forms.Padding(0)
        Me.tabLayPnlSysCtrl.Name = "tabLayPnlSysCtrl"
        Me.tabLayPnlSysCtrl.Padding = New System.Windows.Forms.Padding(5)
        Me.tabLayPnlSysCtrl.RowCount = 9
        Me.tabLayPnlSysCtrl.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.tabLayPnlSysCtrl.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.tabLayPnlSysCtrl.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.tabLayPnlSysCtrl.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.tabLayPnlSysCtrl.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.tabLayPnlSysCtrl.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.tabLayPnlSysCtrl.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.tabLayPnlSysCtrl.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.tabLayPnlSysCtrl.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tabLayPnlSysCtrl.Size = New System.Drawing.Size(445, 318)
        Me.tabLayPnlSysCtrl.TabIndex = 1
        '
        'lblSysCtrlStandard
        '
        Me.lblSysCtrlStandard.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblSysCtrlStandard.AutoSize = True
        Me.tabLayPnlSysCtrl.SetColumnSpan(Me.lblSysCtrlStandard, 2)
        Me.lblSysCtrlStandard.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSysCtrlStandard.Location = New System.Drawing.Point(8, 27)
        Me.lblSysCtrlStandard.Name = "lblSysCtrlStandard"
        Me.lblSysCtrlStandard.Size = New System.Drawing.Size(429, 16)
        Me.lblSysCtrlStandard.TabIndex = 11
        Me.lblSysCtrlStandard.Text = "Controller adapter for focus modules  35-05-99-000"
        Me.lblSysCtrlStandard.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblSysCtrlCaption_Zoom
        '
        Me.lblSysCtrlCaption_Zoom.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblSysCtrlCaption_Zoom.AutoSize = True
        Me.lblSysCtrlCaption_Zoom.Enabled = False
        Me.lblSysCtrlCaption_Zoom.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSysCtrlCaption_Zoom.Location = New System.Drawing.Point(225, 147)
        Me.lblSysCtrlCaption_Zoom.Name = "lblSysCtrlCaption_Zoom"
        Me.lblSysCtrlCaption_Zoom.Padding = New System.Windows.Forms.Padding(0, 3, 0, 3)
        Me.lblSysCtrlCaption_Zoom.Size = New System.Drawing.Size(212, 22)
        Me.lblSysCtrlCaption_Zoom.TabIndex = 8
        Me.lblSysCtrlCaption_Zoom.Text = "Zoom stepper control:"
        Me.lblSysCtrlCaption_Zoom.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblSysCtrlCaption_Zoom.Visible = False
        '
        'lblSysCtrlCaption
        '
        Me.lblSysCtrlCaption.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblSysCtrlCaption.AutoSize = True
        Me.tabLayPnlSysCtrl.SetColumnSpan(Me.lblSysCtrlCaption, 2)
        Me.lblSysCtrlCaption.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSysCtrlCaption.Location = New System.Drawing.Point(8, 5)
        Me.lblSysCtrlCaption.Name = "lblSysCtrlCaption"
        Me.lblSysCtrlCaption.Padding = New System.Windows.Forms.Padding(0, 3, 0, 3)
        Me.lblSysCtrlCaption.Size = New System.Drawing.Size(429, 22)
        Me.lblSysCtrlCaption.TabIndex = 7
        Me.lblSysCtrlCaption.Text = "Stepper controller[s]"
        Me.lblSysCtrlCaption.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lstSysCtrlUnit
        '
        Me.lstSysCtrlUnit.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lstSysCtrlUnit.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.tabLayPnlSysCtrl.SetColumnSpan(Me.lstSysCtrlUnit, 2)
        Me.lstSysCtrlUnit.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstSysCtrlUnit.FormattingEnabled = True
        Me.lstSysCtrlUnit.ItemHeight = 16
        Me.lstSysCtrlUnit.Items.AddRange(New Object() {"Controller with 24V power supply  35-05-20-000", "Controller OEM board  35-05-00-000"})
        Me.lstSysCtrlUnit.Location = New System.Drawing.Point(8, 49)
        Me.lstSysCtrlUnit.Margin = New System.Windows.Forms.Padding(3, 6, 3, 6)
        Me.lstSysCtrlUnit.Name = "lstSysCtrlUnit"
        Me.lstSysCtrlUnit.Size = New System.Drawing.Size(429, 32)
        Me.lstSysCtrlUnit.TabIndex = 5
        '
        'lstSysCtrlPowerCord
        '
        Me.lstSysCtrlPowerCord.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lstSysCtrlPowerCord.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.tabLayPnlSysCtrl.SetColumnSpan(Me.lstSysCtrlPowerCord, 2)
        Me.lstSysCtrlPowerCord.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstSysCtrlPowerCord.FormattingEnabled = True
        Me.lstSysCtrlPowerCord.ItemHeight = 16
        Me.lstSysCtrlPowerCord.Items.AddRange(New Object() {"N American cord  30-17-37-000", "European cord  30-17-36-000", "United Kingdom cord  30-17-33-000"})
        Me.lstSysCtrlPowerCord.Location = New System.Drawing.Point(8, 93)
        Me.lstSysCtrlPowerCord.Margin = New System.Windows.Forms.Padding(3, 6, 3, 6)
        Me.lstSysCtrlPowerCord.Name = "lstSysCtrlPowerCord"
        Me.lstSysCtrlPowerCord.Size = New System.Drawing.Size(429, 48)
        Me.lstSysCtrlPowerCord.TabIndex = 9
        Me.ToolTip1.SetToolTip(Me.lstSysCtrlPowerCord, "power cord type")
        '
        'lstSysCtrlPowerCord_Zoom
        '
        Me.lstSysCtrlPowerCord_Zoom.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lstSysCtrlPowerCord_Zoom.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lstSysCtrlPowerCord_Zoom.Enabled = False
        Me.lstSysCtrlPowerCord_Zoom.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstSysCtrlPowerCord_Zoom.FormattingEnabled = True
        Me.lstSysCtrlPowerCord_Zoom.ItemHeight = 16
        Me.lstSysCtrlPowerCord_Zoom.Items.AddRange(New Object() {"N American cord  30-17-37-000", "European cord  30-17-36-000", "United Kingdom cord  30-17-33-000"})
        Me.lstSysCtrlPowerCord_Zoom.Location = New System.Drawing.Point(225, 219)
        Me.lstSysCtrlPowerCord_Zoom.Margin = New System.Windows.Forms.Padding(3, 6, 3, 6)
        Me.lstSysCtrlPowerCord_Zoom.Name = "lstSysCtrlPowerCord_Zoom"
        Me.lstSysCtrlPowerCord_Zoom.Size = New System.Drawing.Size(212, 48)
        Me.lstSysCtrlPowerCord_Zoom.TabIndex = 10
        Me.ToolTip1.SetToolTip(Me.lstSysCtrlPowerCord_Zoom, "power cord type")
        Me.lstSysCtrlPowerCord_Zoom.Visible = False
        '
        'lstSysCtrlUnit_Zoom
        '
        Me.lstSysCtrlUnit_Zoom.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lstSysCtrlUnit_Zoom.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lstSysCtrlUnit_Zoom.Enabled = False
        Me.lstSysCtrlUnit_Zoom.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstSysCtrlUnit_Zoom.FormattingEnabled = True
        Me.lstSysCtrlUnit_Zoom.ItemHeight = 16
        Me.lstSysCtrlUnit_Zoom.Items.AddRange(New Object() {"Controller with 24V power supply  35-05-20-000", "Controller OEM board  35-05-00-000"})
        Me.lstSysCtrlUnit_Zoom.Location = New System.Drawing.Point(225, 175)
        Me.lstSysCtrlUnit_Zoom.Margin = New System.Windows.Forms.Padding(3, 6, 3, 6)
        Me.lstSysCtrlUnit_Zoom.Name = "lstSysCtrlUnit_Zoom"
        Me.lstSysCtrlUnit_Zoom.Size = New System.Drawing.Size(212, 32)
        Me.lstSysCtrlUnit_Zoom.TabIndex = 6
        Me.lstSysCtrlUnit_Zoom.Visible = False
        '
        'tabOptionsSysMisc
        '
        Me.tabOptionsSysMisc.Controls.Add(Me.tabLayPnlSysMisc)
        Me.tabOptionsSysMisc.Location = New System.Drawing.Point(4, 46)
        Me.tabOptionsSysMisc.Name = "tabOptionsSysMisc"
        Me.tabOptionsSysMisc.Size = New System.Drawing.Size(445, 314)
        Me.tabOptionsSysMisc.TabIndex = 8
        Me.tabOptionsSysMisc.Text = "Miscellaneous"
        Me.tabOptionsSysMisc.UseVisualStyleBackColor = True
        '
        'tabLayPnlSysMisc
        '
        Me.tabLayPnlSysMisc.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tabLayPnlSysMisc.AutoScroll = True
        Me.tabLayPnlSysMisc.ColumnCount = 1
        Me.tabLayPnlSysMisc.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tabLayPnlSysMisc.Controls.Add(Me.chkSysMisc_X95Stand, 0, 5)
        Me.tabLayPnlSysMisc.Controls.Add(Me.lblSysMiscCaption, 0, 0)
        Me.tabLayPnlSysMisc.Location = New System.Drawing.Point(0, -5)
        Me.tabLayPnlSysMisc.Name = "tabLayPnlSysMisc"
        Me.tabLayPnlSysMisc.Padding = New System.Windows.Forms.Padding(5)
        Me.tabLayPnlSysMisc.RowCount = 7
        Me.tabLayPnlSysMisc.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tabLayPnlSysMisc.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.tabLayPnlSysMisc.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.tabLayPnlSysMisc.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.tabLayPnlSysMisc.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.tabLayPnlSysMisc.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.tabLayPnlSysMisc.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tabLayPnlSysMisc.Size = New System.Drawing.Size(445, 324)
        Me.tabLayPnlSysMisc.TabIndex = 4
        '
        'chkSysMisc_X95Stand
        '
        Me.chkSysMisc_X95Stand.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
        Me.chkSysMisc_X95Stand.AutoSize = True
        Me.chkSysMisc_X95Stand.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkSysMisc_X95Stand.Location = New System.Drawing.Point(166, 31)
        Me.chkSysMisc_X95Stand.Margin = New System.Windows.Forms.Padding(3, 6, 3, 6)
        Me.chkSysMisc_X95Stand.Name = "chkSysMisc_X95Stand"
        Me.chkSysMisc_X95Stand.Size = New System.Drawing.Size(113, 17)
        Me.chkSysMisc_X95Stand.TabIndex = 14
        Me.chkSysMisc_X95Stand.Text = "X95 System Stand"
        Me.chkSysMisc_X95Stand.UseVisualStyleBackColor = True
        '
        'lblSysMiscCaption
        '
        Me.lblSysMiscCaption.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblSysMiscCaption.AutoSize = True
        Me.lblSysMiscCaption.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSysMiscCaption.Location = New System.Drawing.Point(8, 8)
        Me.lblSysMiscCaption.Name = "lblSysMiscCaption"
        Me.lblSysMiscCaption.Size = New System.Drawing.Size(429, 13)
        Me.lblSysMiscCaption.TabIndex = 7
        Me.lblSysMiscCaption.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'tabLayPnlSelSystem
        '
        Me.tabLayPnlSelSystem.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tabLayPnlSelSystem.BackColor = System.Drawing.SystemColors.GradientInactiveCaption
        Me.tabLayPnlSelSystem.ColumnCount = 4
        Me.tabLayPnlSelSystem.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 23.0!))
        Me.tabLayPnlSelSystem.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 27.0!))
        Me.tabLayPnlSelSystem.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 23.0!))
        Me.tabLayPnlSelSystem.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 27.0!))
        Me.tabLayPnlSelSystem.Controls.Add(Me.lblSelSystemImageRevBr1, 0, 1)
        Me.tabLayPnlSelSystem.Controls.Add(Me.lblSelSystemOverallBr1, 0, 0)
        Me.tabLayPnlSelSystem.Controls.Add(Me.lblSelSystemBr2, 3, 0)
        Me.tabLayPnlSelSystem.Controls.Add(Me.lblSelSystemOverallBr2, 2, 0)
        Me.tabLayPnlSelSystem.Controls.Add(Me.lblSelSystemBr1, 1, 0)
        Me.tabLayPnlSelSystem.Controls.Add(Me.lblSelSystemImageRevBr2, 2, 1)
        Me.tabLayPnlSelSystem.Location = New System.Drawing.Point(15, 0)
        Me.tabLayPnlSelSystem.Name = "tabLayPnlSelSystem"
        Me.tabLayPnlSelSystem.RowCount = 2
        Me.tabLayPnlSelSystem.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tabLayPnlSelSystem.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.tabLayPnlSelSystem.Size = New System.Drawing.Size(452, 157)
        Me.tabLayPnlSelSystem.TabIndex = 102
        '
        'lblSelSystemImageRevBr1
        '
        Me.lblSelSystemImageRevBr1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblSelSystemImageRevBr1.BackColor = System.Drawing.Color.Transparent
        Me.tabLayPnlSelSystem.SetColumnSpan(Me.lblSelSystemImageRevBr1, 2)
        Me.lblSelSystemImageRevBr1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSelSystemImageRevBr1.ForeColor = System.Drawing.Color.Red
        Me.lblSelSystemImageRevBr1.Location = New System.Drawing.Point(3, 132)
        Me.lblSelSystemImageRevBr1.Margin = New System.Windows.Forms.Padding(3, 0, 3, 6)
        Me.lblSelSystemImageRevBr1.Name = "lblSelSystemImageRevBr1"
        Me.lblSelSystemImageRevBr1.Padding = New System.Windows.Forms.Padding(0, 0, 0, 2)
        Me.lblSelSystemImageRevBr1.Size = New System.Drawing.Size(219, 19)
        Me.lblSelSystemImageRevBr1.TabIndex = 5
        Me.lblSelSystemImageRevBr1.Text = "Warning:  Image Reversed"
        Me.lblSelSystemImageRevBr1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblSelSystemOverallBr1
        '
        Me.lblSelSystemOverallBr1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblSelSystemOverallBr1.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.lblSelSystemOverallBr1.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.lblSelSystemOverallBr1.Location = New System.Drawing.Point(2, 4)
        Me.lblSelSystemOverallBr1.Margin = New System.Windows.Forms.Padding(2, 4, 2, 6)
        Me.lblSelSystemOverallBr1.Name = "lblSelSystemOverallBr1"
        Me.lblSelSystemOverallBr1.Padding = New System.Windows.Forms.Padding(2)
        Me.lblSelSystemOverallBr1.Size = New System.Drawing.Size(99, 122)
        Me.lblSelSystemOverallBr1.TabIndex = 3
        Me.lblSelSystemOverallBr1.Text = "Overall Br1"
        '
        'lblSelSystemBr2
        '
        Me.lblSelSystemBr2.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblSelSystemBr2.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.lblSelSystemBr2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.lblSelSystemBr2.Location = New System.Drawing.Point(330, 4)
        Me.lblSelSystemBr2.Margin = New System.Windows.Forms.Padding(2, 4, 2, 6)
        Me.lblSelSystemBr2.Name = "lblSelSystemBr2"
        Me.lblSelSystemBr2.Padding = New System.Windows.Forms.Padding(2)
        Me.lblSelSystemBr2.Size = New System.Drawing.Size(120, 122)
        Me.lblSelSystemBr2.TabIndex = 2
        Me.lblSelSystemBr2.Text = "Details Br2" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'lblSelSystemOverallBr2
        '
        Me.lblSelSystemOverallBr2.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblSelSystemOverallBr2.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.lblSelSystemOverallBr2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.lblSelSystemOverallBr2.Location = New System.Drawing.Point(227, 4)
        Me.lblSelSystemOverallBr2.Margin = New System.Windows.Forms.Padding(2, 4, 2, 6)
        Me.lblSelSystemOverallBr2.Name = "lblSelSystemOverallBr2"
        Me.lblSelSystemOverallBr2.Padding = New System.Windows.Forms.Padding(2)
        Me.lblSelSystemOverallBr2.Size = New System.Drawing.Size(99, 122)
        Me.lblSelSystemOverallBr2.TabIndex = 1
        Me.lblSelSystemOverallBr2.Text = "Overall Br2"
        '
        'lblSelSystemBr1
        '
        Me.lblSelSystemBr1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblSelSystemBr1.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.lblSelSystemBr1.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.lblSelSystemBr1.Location = New System.Drawing.Point(105, 4)
        Me.lblSelSystemBr1.Margin = New System.Windows.Forms.Padding(2, 4, 2, 6)
        Me.lblSelSystemBr1.Name = "lblSelSystemBr1"
        Me.lblSelSystemBr1.Padding = New System.Windows.Forms.Padding(2)
        Me.lblSelSystemBr1.Size = New System.Drawing.Size(118, 122)
        Me.lblSelSystemBr1.TabIndex = 0
        Me.lblSelSystemBr1.Text = "Details Br1" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'lblSelSystemImageRevBr2
        '
        Me.lblSelSystemImageRevBr2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblSelSystemImageRevBr2.BackColor = System.Drawing.Color.Transparent
        Me.tabLayPnlSelSystem.SetColumnSpan(Me.lblSelSystemImageRevBr2, 2)
        Me.lblSelSystemImageRevBr2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSelSystemImageRevBr2.ForeColor = System.Drawing.Color.Red
        Me.lblSelSystemImageRevBr2.Location = New System.Drawing.Point(228, 132)
        Me.lblSelSystemImageRevBr2.Margin = New System.Windows.Forms.Padding(3, 0, 3, 6)
        Me.lblSelSystemImageRevBr2.Name = "lblSelSystemImageRevBr2"
        Me.lblSelSystemImageRevBr2.Padding = New System.Windows.Forms.Padding(0, 0, 0, 2)
        Me.lblSelSystemImageRevBr2.Size = New System.Drawing.Size(221, 19)
        Me.lblSelSystemImageRevBr2.TabIndex = 4
        Me.lblSelSystemImageRevBr2.Text = "Warning:  Image Reversed"
        Me.lblSelSystemImageRevBr2.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'tabResults
        '
        Me.tabResults.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tabResults.Controls.Add(Me.tabResultsCompList)
        Me.tabResults.Controls.Add(Me.tabResultsDrg)
        Me.tabResults.Location = New System.Drawing.Point(476, 50)
        Me.tabResults.Name = "tabResults"
        Me.tabResults.SelectedIndex = 0
        Me.tabResults.Size = New System.Drawing.Size(491, 665)
        Me.tabResults.TabIndex = 59
        '
        'tabResultsCompList
        '
        Me.tabResultsCompList.Controls.Add(Me.cmbDrgShowInSpread)
        Me.tabResultsCompList.Controls.Add(Me.grdPartsList)
        Me.tabResultsCompList.Location = New System.Drawing.Point(4, 22)
        Me.tabResultsCompList.Name = "tabResultsCompList"
        Me.tabResultsCompList.Padding = New System.Windows.Forms.Padding(3)
        Me.tabResultsCompList.Size = New System.Drawing.Size(483, 639)
        Me.tabResultsCompList.TabIndex = 1
        Me.tabResultsCompList.Text = "Components list:"
        Me.tabResultsCompList.UseVisualStyleBackColor = True
        '
        'cmbDrgShowInSpread
        '
        Me.cmbDrgShowInSpread.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.cmbDrgShowInSpread.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbDrgShowInSpread.FormattingEnabled = True
        Me.cmbDrgShowInSpread.Items.AddRange(New Object() {"No component graphics", "Component graphics - all vertical", "Component graphics - minimise height"})
        Me.cmbDrgShowInSpread.Location = New System.Drawing.Point(137, 615)
        Me.cmbDrgShowInSpread.Name = "cmbDrgShowInSpread"
        Me.cmbDrgShowInSpread.Size = New System.Drawing.Size(213, 21)
        Me.cmbDrgShowInSpread.TabIndex = 56
        '
        'grdPartsList
        '
        Me.grdPartsList.AllowUserToAddRows = False
        Me.grdPartsList.AllowUserToDeleteRows = False
        Me.grdPartsList.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grdPartsList.BackgroundColor = System.Drawing.Color.White
        Me.grdPartsList.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.grdPartsList.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdPartsList.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.grdCostCol0, Me.grdCostCol1, Me.grdCostCol2, Me.grdCostCol3, Me.grdCostCol4})
        Me.grdPartsList.Location = New System.Drawing.Point(3, 6)
        Me.grdPartsList.Name = "grdPartsList"
        Me.grdPartsList.ReadOnly = True
        Me.grdPartsList.RowHeadersVisible = False
        Me.grdPartsList.RowTemplate.ReadOnly = True
        Me.grdPartsList.Size = New System.Drawing.Size(480, 606)
        Me.grdPartsList.TabIndex = 55
        '
        'grdCostCol0
        '
        Me.grdCostCol0.HeaderText = "Branch"
        Me.grdCostCol0.Name = "grdCostCol0"
        Me.grdCostCol0.ReadOnly = True
        Me.grdCostCol0.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.grdCostCol0.Width = 50
        '
        'grdCostCol1
        '
        Me.grdCostCol1.HeaderText = "Section"
        Me.grdCostCol1.Name = "grdCostCol1"
        Me.grdCostCol1.ReadOnly = True
        Me.grdCostCol1.Width = 50
        '
        'grdCostCol2
        '
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.grdCostCol2.DefaultCellStyle = DataGridViewCellStyle1
        Me.grdCostCol2.HeaderText = "Component"
        Me.grdCostCol2.Name = "grdCostCol2"
        Me.grdCostCol2.ReadOnly = True
        Me.grdCostCol2.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.grdCostCol2.Width = 120
        '
        'grdCostCol3
        '
        Me.grdCostCol3.HeaderText = "Part number"
        Me.grdCostCol3.Name = "grdCostCol3"
        Me.grdCostCol3.ReadOnly = True
        Me.grdCostCol3.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.grdCostCol3.Width = 120
        '
        'grdCostCol4
        '
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.grdCostCol4.DefaultCellStyle = DataGridViewCellStyle2
        Me.grdCostCol4.HeaderText = "Cost"
        Me.grdCostCol4.Name = "grdCostCol4"
        Me.grdCostCol4.ReadOnly = True
        Me.grdCostCol4.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.grdCostCol4.Width = 50
        '
        'tabResultsDrg
        '
        Me.tabResultsDrg.Controls.Add(Me.picDrawing)
        Me.tabResultsDrg.Location = New System.Drawing.Point(4, 22)
        Me.tabResultsDrg.Name = "tabResultsDrg"
        Me.tabResultsDrg.Padding = New System.Windows.Forms.Padding(3)
        Me.tabResultsDrg.Size = New System.Drawing.Size(483, 639)
        Me.tabResultsDrg.TabIndex = 0
        Me.tabResultsDrg.Text = "System schematic:"
        Me.tabResultsDrg.UseVisualStyleBackColor = True
        '
        'picDrawing
        '
        Me.picDrawing.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.picDrawing.BackColor = System.Drawing.Color.LightSteelBlue
        Me.picDrawing.BackgroundImage = CType(resources.GetObject("picDrawing.BackgroundImage"), System.Drawing.Image)
        Me.picDrawing.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.picDrawing.Location = New System.Drawing.Point(0, 0)
        Me.picDrawing.Margin = New System.Windows.Forms.Padding(3, 3, 5, 3)
        Me.picDrawing.Name = "picDrawing"
        Me.picDrawing.Size = New System.Drawing.Size(483, 639)
        Me.picDrawing.TabIndex = 58
        Me.picDrawing.TabStop = False
        '
        'frmMivanexConfiguration
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(973, 725)
        Me.Controls.Add(Me.tabResults)
        Me.Controls.Add(Me.splitLeft)
        Me.Controls.Add(Me.tlbTools)
        Me.hlpProv.SetHelpKeyword(Me, "configuratorintroduction.htm")
        Me.hlpProv.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.Topic)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(900, 750)
        Me.Name = "frmMivanexConfiguration"
        Me.hlpProv.SetShowHelp(Me, True)
        Me.Text = "frmMivanexConfigurator"
        Me.tlbTools.ResumeLayout(False)
        Me.tlbTools.PerformLayout()
        Me.splitLeft.Panel1.ResumeLayout(False)
        Me.splitLeft.Panel2.ResumeLayout(False)
        Me.splitLeft.ResumeLayout(False)
        Me.tabLayPnlMain.ResumeLayout(False)
        Me.tabOptions.ResumeLayout(False)
        Me.tabOptionsLvl1CA.ResumeLayout(False)
        Me.tabLayPnlLvl1CA.ResumeLayout(False)
        Me.tabLayPnlLvl1CA.PerformLayout()
        Me.tabOptionsLvl2CT.ResumeLayout(False)
        Me.tabLayPnlLvl2CT.ResumeLayout(False)
        Me.tabLayPnlLvl2CT.PerformLayout()
        Me.tabOptionsLvl3ZM.ResumeLayout(False)
        Me.tabLayPnlLvl3ZM.ResumeLayout(False)
        Me.tabLayPnlLvl3ZM.PerformLayout()
        Me.tabOptionsLvl4LF.ResumeLayout(False)
        Me.tabLayPnlLvl4LF.ResumeLayout(False)
        Me.tabLayPnlLvl4LF.PerformLayout()
        Me.tabOptionsLvl5LL.ResumeLayout(False)
        Me.tabLayPnlLvl5LL.ResumeLayout(False)
        Me.tabLayPnlLvl5LL.PerformLayout()
        Me.tabOptionsSysLightCoax.ResumeLayout(False)
        Me.tabLayPnlSysLightCoax.ResumeLayout(False)
        Me.tabLayPnlSysLightCoax.PerformLayout()
        Me.tabOptionsSysLightRing.ResumeLayout(False)
        Me.tabLayPnlSysLightRing.ResumeLayout(False)
        Me.tabLayPnlSysLightRing.PerformLayout()
        Me.tabOptionsSysCtrl.ResumeLayout(False)
        Me.tabLayPnlSysCtrl.ResumeLayout(False)
        Me.tabLayPnlSysCtrl.PerformLayout()
        Me.tabOptionsSysMisc.ResumeLayout(False)
        Me.tabLayPnlSysMisc.ResumeLayout(False)
        Me.tabLayPnlSysMisc.PerformLayout()
        Me.tabLayPnlSelSystem.ResumeLayout(False)
        Me.tabResults.ResumeLayout(False)
        Me.tabResultsCompList.ResumeLayout(False)
        CType(Me.grdPartsList, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabResultsDrg.ResumeLayout(False)
        CType(Me.picDrawing, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
