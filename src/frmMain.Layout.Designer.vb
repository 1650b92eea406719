Partial Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Windows Form Designer generated code"
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
    Me.components = New System.ComponentModel.Container()
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
    Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
    Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
    Dim DataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
    Dim DataGridViewCellStyle12 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
    Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
    Me.cmbSpecObjType = New System.Windows.Forms.ComboBox()
    Me.lstLINOCameraAdapter = New System.Windows.Forms.ListBox()
    Me.txtLINOCameraBodyCustVal = New System.Windows.Forms.TextBox()
    Me.cmbSpecImgSize = New System.Windows.Forms.ComboBox()
    Me.cmbSpecObjSizeDim = New System.Windows.Forms.ComboBox()
    Me.cmbSpecCong = New System.Windows.Forms.ComboBox()
    Me.txtSpecCongVal = New System.Windows.Forms.TextBox()
    Me.txtSpecObjSizeVal = New System.Windows.Forms.TextBox()
    Me.txtSpecImgSizeCustWidth = New System.Windows.Forms.TextBox()
    Me.chkSpecImgSizeLineSensor = New System.Windows.Forms.CheckBox()
    Me.txtSpecImgSizeCustHeight = New System.Windows.Forms.TextBox()
    Me.cmbResOptNosSolnsExtra = New System.Windows.Forms.ComboBox()
    Me.cmbResOptMagScale = New System.Windows.Forms.ComboBox()
    Me.cmbResOptEFL = New System.Windows.Forms.ComboBox()
    Me._chkResShowCols_3 = New System.Windows.Forms.CheckBox()
    Me._chkResShowCols_2 = New System.Windows.Forms.CheckBox()
    Me._chkResShowCols_1 = New System.Windows.Forms.CheckBox()
    Me._chkResShowCols_0 = New System.Windows.Forms.CheckBox()
    Me.chkResShowAllExt = New System.Windows.Forms.CheckBox()
    Me.cmbResOptDoFFn = New System.Windows.Forms.ComboBox()
    Me.cmbSpecCofC = New System.Windows.Forms.ComboBox()
    Me.comCameraData = New System.Windows.Forms.Button()
    Me.cmbCameraType = New System.Windows.Forms.ComboBox()
    Me.chkSummaryShow = New System.Windows.Forms.CheckBox()
    Me.cmbSummarySolidModel = New System.Windows.Forms.ComboBox()
    Me.chkResLensFlag_Redundant = New System.Windows.Forms.CheckBox()
    Me.chkResLensFlag_Prism = New System.Windows.Forms.CheckBox()
    Me.chkResLensFlag_NIR = New System.Windows.Forms.CheckBox()
    Me.chkResLensFlag_Standard = New System.Windows.Forms.CheckBox()
    Me.chkResFocusTypeFlag_FocusUnit = New System.Windows.Forms.CheckBox()
    Me.chkResOptHEFLOffset = New System.Windows.Forms.CheckBox()
    Me.chkPDFPreview = New System.Windows.Forms.CheckBox()
    Me.chkResLensFlag_Metal = New System.Windows.Forms.CheckBox()
    Me.chkResLensFlag_Azimuth = New System.Windows.Forms.CheckBox()
    Me.chkResLensFlag_XXX = New System.Windows.Forms.CheckBox()
    Me.chkResLensFlag_YYY = New System.Windows.Forms.CheckBox()
    Me.imlToolbar = New System.Windows.Forms.ImageList(Me.components)
    Me.dlgFileOpen = New System.Windows.Forms.OpenFileDialog()
    Me.dlgFileSave = New System.Windows.Forms.SaveFileDialog()
    Me.cmdFontDialog = New System.Windows.Forms.FontDialog()
    Me.dlgPrintDialog = New System.Windows.Forms.PrintDialog()
    Me.imlComps = New System.Windows.Forms.ImageList(Me.components)
    Me.chkResShowCols = New Microsoft.VisualBasic.Compatibility.VB6.CheckBoxArray(Me.components)
    Me.fraTab = New Microsoft.VisualBasic.Compatibility.VB6.GroupBoxArray(Me.components)
    Me.lbl = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
    Me.lblCyneTia = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
    Me.lblRESOpt = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
    Me.lblSpec = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
    Me.tabSetupNET = New System.Windows.Forms.TabControl()
    Me.TabPage1 = New System.Windows.Forms.TabPage()
    Me.tbarSpecCongVal = New System.Windows.Forms.TrackBar()
    Me.tbarSpecObjSize = New System.Windows.Forms.TrackBar()
    Me.fraLINOCameraBodyCust = New System.Windows.Forms.GroupBox()
    Me.fraSpecImgSizeCustom = New System.Windows.Forms.GroupBox()
    Me.lblSpecImgSizeCustWidth_ = New System.Windows.Forms.Label()
    Me.lblSpecImgSizeCustHeight_ = New System.Windows.Forms.Label()
    Me.lblSpecImgSizeCustWidth = New System.Windows.Forms.Label()
    Me.lblSpecImgSizeCustHeight = New System.Windows.Forms.Label()
    Me._lblSpec_4 = New System.Windows.Forms.Label()
    Me._lblSpec_0 = New System.Windows.Forms.Label()
    Me._lblSpec_1 = New System.Windows.Forms.Label()
    Me._lblSpec_2 = New System.Windows.Forms.Label()
    Me.TabPage2 = New System.Windows.Forms.TabPage()
    Me.lblResFocusTypes = New System.Windows.Forms.Label()
    Me.lblResLensTypes = New System.Windows.Forms.Label()
    Me.lblResOptMagScale = New System.Windows.Forms.Label()
    Me.chkResShowUSAParts = New System.Windows.Forms.CheckBox()
    Me.fraResDOF = New System.Windows.Forms.GroupBox()
    Me.txtSpecCofCCustom = New System.Windows.Forms.TextBox()
    Me.lblSpecCofC = New System.Windows.Forms.Label()
    Me._lbl_2 = New System.Windows.Forms.Label()
    Me._lbl_0 = New System.Windows.Forms.Label()
    Me._lbl_1 = New System.Windows.Forms.Label()
    Me._lblRESOpt_4 = New System.Windows.Forms.Label()
    Me._lblRESOpt_3 = New System.Windows.Forms.Label()
    Me._lblRESOpt_0 = New System.Windows.Forms.Label()
    Me._lblRESOpt_2 = New System.Windows.Forms.Label()
    Me._lblRESOpt_1 = New System.Windows.Forms.Label()
    Me.tabDrgsNet = New System.Windows.Forms.TabControl()
    Me.tabDrgPage1 = New System.Windows.Forms.TabPage()
    Me.tabDrgPage2 = New System.Windows.Forms.TabPage()
    Me.hscrPartsDrg = New System.Windows.Forms.HScrollBar()
    Me.grdCostsNET = New System.Windows.Forms.DataGridView()
    Me.grdCostCol0 = New System.Windows.Forms.DataGridViewTextBoxColumn()
    Me.grdCostCol1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
    Me.grdCostCol2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
    Me.grdCostCol3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
    Me.grdCostCol4 = New System.Windows.Forms.DataGridViewLinkColumn()
    Me.fraDataOne = New System.Windows.Forms.Panel()
    Me.lblDataOne = New System.Windows.Forms.Label()
    Me.tabDrgPage3 = New System.Windows.Forms.TabPage()
    Me.fraNotes = New System.Windows.Forms.Panel()
    Me.txtProjDesigner = New System.Windows.Forms.TextBox()
    Me.lblProjDesigner = New System.Windows.Forms.Label()
    Me.txtProjNotes = New System.Windows.Forms.TextBox()
    Me.tlbTools = New System.Windows.Forms.ToolStrip()
    Me.tlsSep1 = New System.Windows.Forms.ToolStripSeparator()
    Me.tlsSep2 = New System.Windows.Forms.ToolStripSeparator()
    Me.tlsSep3Standard = New System.Windows.Forms.ToolStripSeparator()
    Me.tlsSep4 = New System.Windows.Forms.ToolStripSeparator()
    Me.tlsSep5 = New System.Windows.Forms.ToolStripSeparator()
    Me.tlsSep6 = New System.Windows.Forms.ToolStripSeparator()
    Me.tlsSep6a = New System.Windows.Forms.ToolStripSeparator()
    Me.tlsSep7 = New System.Windows.Forms.ToolStripSeparator()
    Me.tslabelSystems = New System.Windows.Forms.ToolStripLabel()
    Me.tlsSep8 = New System.Windows.Forms.ToolStripSeparator()
    Me.grdResNET = New System.Windows.Forms.DataGridView()
    Me.prnPrintDocument = New System.Drawing.Printing.PrintDocument()
    Me.dlgPrintPreviewDialog = New System.Windows.Forms.PrintPreviewDialog()
    Me.lblNoGoodResults = New System.Windows.Forms.Label()
    Me.tmrOnTop = New System.Windows.Forms.Timer(Me.components)
    Me.hlpProvider = New System.Windows.Forms.HelpProvider()
    Me.folderBrowserDialog = New System.Windows.Forms.FolderBrowserDialog()
    Me.butSendEmail = New System.Windows.Forms.Button()
    Me.tlbbuPrint = New System.Windows.Forms.ToolStripButton()
    Me.tlbbuQuote = New System.Windows.Forms.ToolStripButton()
    Me.tlbbuUndo = New System.Windows.Forms.ToolStripButton()
    Me.tlbbuRecall = New System.Windows.Forms.ToolStripButton()
    Me.tlbbuNew = New System.Windows.Forms.ToolStripButton()
    Me.tlbsplOpen = New System.Windows.Forms.ToolStripSplitButton()
    Me.tlbbuOpen = New System.Windows.Forms.ToolStripButton()
    Me.tlbbuSaveAs = New System.Windows.Forms.ToolStripButton()
    Me.tlbbuViewPDF = New System.Windows.Forms.ToolStripButton()
    Me.tlbbuViewLenses = New System.Windows.Forms.ToolStripButton()
    Me.tlbbuViewParts = New System.Windows.Forms.ToolStripButton()
    Me.tlbbuSetupStandard = New System.Windows.Forms.ToolStripButton()
    Me.tlbdropbuSetupStandard = New System.Windows.Forms.ToolStripDropDownButton()
    Me.toolStripMenuStandardBasic = New System.Windows.Forms.ToolStripMenuItem()
    Me.toolStripMenuStandardSingle = New System.Windows.Forms.ToolStripMenuItem()
    Me.tlbdropbuSystemMagX = New System.Windows.Forms.ToolStripDropDownButton()
    Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
    Me.ToolStripMenuItem4 = New System.Windows.Forms.ToolStripMenuItem()
    Me.ToolStripSeparator9 = New System.Windows.Forms.ToolStripSeparator()
    Me.ToolStripMenuItem6 = New System.Windows.Forms.ToolStripMenuItem()
    Me.tlbdropbuSystemMivanex = New System.Windows.Forms.ToolStripDropDownButton()
    Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
    Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripMenuItem()
    Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
    Me.ToolStripMenuItem5 = New System.Windows.Forms.ToolStripMenuItem()
    Me.tlbdropbuHelp = New System.Windows.Forms.ToolStripDropDownButton()
    Me.HelpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
    Me.OptionsToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
    Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
    Me.UpdateToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
    Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
    Me.OptionsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
    Me.tlbbuHelp = New System.Windows.Forms.ToolStripButton()
    Me.tlbbuAbout = New System.Windows.Forms.ToolStripButton()
    Me.tlbbuUpdate = New System.Windows.Forms.ToolStripButton()
    Me.tlbbuOptions = New System.Windows.Forms.ToolStripButton()
    Me.tlbbuEnd = New System.Windows.Forms.ToolStripButton()
    Me.tlbLblLogo = New System.Windows.Forms.ToolStripLabel()
    Me.picVignetTest = New System.Windows.Forms.PictureBox()
    Me.picSchematic = New System.Windows.Forms.PictureBox()
    Me.butEmailRFQ = New System.Windows.Forms.Button()
    Me.picPartsDrg = New System.Windows.Forms.PictureBox()
    Me.picLogoMainDemo = New System.Windows.Forms.PictureBox()
    Me.picLogoMain = New System.Windows.Forms.PictureBox()
    Me.picSchematicSimple = New System.Windows.Forms.PictureBox()
    Me.picPartsDrgPrint = New System.Windows.Forms.PictureBox()
    Me.picSchematicOrig = New System.Windows.Forms.PictureBox()
    Me.picLogoPrint = New System.Windows.Forms.PictureBox()
    Me.picComp = New System.Windows.Forms.PictureBox()
    Me.pctMIDABEX_CBDMsg = New System.Windows.Forms.PictureBox()
    Me.pctLINOS_CBDMsg = Me.pctMIDABEX_CBDMsg
    CType(Me.chkResShowCols, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.fraTab, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.lbl, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.lblCyneTia, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.lblRESOpt, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.lblSpec, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.chkResShowCols.SetIndex(Me._chkResShowCols_0, CType(0, Short))
    Me.chkResShowCols.SetIndex(Me._chkResShowCols_1, CType(1, Short))
    Me.chkResShowCols.SetIndex(Me._chkResShowCols_2, CType(2, Short))
    Me.chkResShowCols.SetIndex(Me._chkResShowCols_3, CType(3, Short))
    Me.tabSetupNET.SuspendLayout()
    Me.TabPage1.SuspendLayout()
    CType(Me.tbarSpecCongVal, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.tbarSpecObjSize, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.fraLINOCameraBodyCust.SuspendLayout()
    Me.fraSpecImgSizeCustom.SuspendLayout()
    Me.TabPage2.SuspendLayout()
    Me.fraResDOF.SuspendLayout()
    Me.tabDrgsNet.SuspendLayout()
    Me.tabDrgPage1.SuspendLayout()
    Me.tabDrgPage2.SuspendLayout()
    CType(Me.grdCostsNET, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.fraDataOne.SuspendLayout()
    Me.tabDrgPage3.SuspendLayout()
    Me.fraNotes.SuspendLayout()
    Me.tlbTools.SuspendLayout()
    CType(Me.grdResNET, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.picVignetTest, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.picSchematic, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.picPartsDrg, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.picLogoMainDemo, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.picLogoMain, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.picSchematicSimple, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.picPartsDrgPrint, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.picSchematicOrig, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.picLogoPrint, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.picComp, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.pctMIDABEX_CBDMsg, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.SuspendLayout()
    '
    'cmbSpecObjType
    '
    Me.cmbSpecObjType.BackColor = System.Drawing.SystemColors.Window
    Me.cmbSpecObjType.Cursor = System.Windows.Forms.Cursors.Default
    Me.cmbSpecObjType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
    Me.cmbSpecObjType.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.cmbSpecObjType.ForeColor = System.Drawing.SystemColors.WindowText
    Me.cmbSpecObjType.Items.AddRange(New Object() {"Object size", "Magnification"})
    Me.cmbSpecObjType.Location = New System.Drawing.Point(15, 114)
    Me.cmbSpecObjType.Name = "cmbSpecObjType"
    Me.cmbSpecObjType.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.cmbSpecObjType.Size = New System.Drawing.Size(135, 22)
    Me.cmbSpecObjType.TabIndex = 4
    Me.ToolTip1.SetToolTip(Me.cmbSpecObjType, "Select object size or magnification")
    '
    'lstLINOCameraAdapter
    '
    Me.lstLINOCameraAdapter.BackColor = System.Drawing.SystemColors.Window
    Me.lstLINOCameraAdapter.Cursor = System.Windows.Forms.Cursors.Default
    Me.lstLINOCameraAdapter.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lstLINOCameraAdapter.ForeColor = System.Drawing.SystemColors.WindowText
    Me.lstLINOCameraAdapter.ItemHeight = 16
    Me.lstLINOCameraAdapter.Items.AddRange(New Object() {"C-Mount", "F-Mount", "M42", "M72", "M58", "M95", "S-mount", "M90"})
    Me.lstLINOCameraAdapter.Location = New System.Drawing.Point(23, 406)
    Me.lstLINOCameraAdapter.Name = "lstLINOCameraAdapter"
    Me.lstLINOCameraAdapter.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.lstLINOCameraAdapter.Size = New System.Drawing.Size(127, 132)
    Me.lstLINOCameraAdapter.TabIndex = 15
    Me.ToolTip1.SetToolTip(Me.lstLINOCameraAdapter, "Select camera adapter")
    '
    'txtLINOCameraBodyCustVal
    '
    Me.txtLINOCameraBodyCustVal.AcceptsReturn = True
    Me.txtLINOCameraBodyCustVal.BackColor = System.Drawing.SystemColors.Window
    Me.txtLINOCameraBodyCustVal.Cursor = System.Windows.Forms.Cursors.IBeam
    Me.txtLINOCameraBodyCustVal.Enabled = False
    Me.txtLINOCameraBodyCustVal.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.txtLINOCameraBodyCustVal.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
    Me.txtLINOCameraBodyCustVal.Location = New System.Drawing.Point(20, 18)
    Me.txtLINOCameraBodyCustVal.MaxLength = 0
    Me.txtLINOCameraBodyCustVal.Name = "txtLINOCameraBodyCustVal"
    Me.txtLINOCameraBodyCustVal.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.txtLINOCameraBodyCustVal.Size = New System.Drawing.Size(103, 22)
    Me.txtLINOCameraBodyCustVal.TabIndex = 17
    Me.ToolTip1.SetToolTip(Me.txtLINOCameraBodyCustVal, "Camera body depth [distance from front edge to chip]")
    '
    'cmbSpecImgSize
    '
    Me.cmbSpecImgSize.BackColor = System.Drawing.SystemColors.Window
    Me.cmbSpecImgSize.Cursor = System.Windows.Forms.Cursors.Default
    Me.cmbSpecImgSize.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
    Me.cmbSpecImgSize.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.cmbSpecImgSize.ForeColor = System.Drawing.SystemColors.WindowText
    Me.cmbSpecImgSize.Items.AddRange(New Object() {"free working distance"})
    Me.cmbSpecImgSize.Location = New System.Drawing.Point(15, 262)
    Me.cmbSpecImgSize.Name = "cmbSpecImgSize"
    Me.cmbSpecImgSize.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.cmbSpecImgSize.Size = New System.Drawing.Size(135, 22)
    Me.cmbSpecImgSize.TabIndex = 10
    Me.ToolTip1.SetToolTip(Me.cmbSpecImgSize, "Select size of CCD")
    '
    'cmbSpecObjSizeDim
    '
    Me.cmbSpecObjSizeDim.BackColor = System.Drawing.SystemColors.Window
    Me.cmbSpecObjSizeDim.Cursor = System.Windows.Forms.Cursors.Default
    Me.cmbSpecObjSizeDim.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
    Me.cmbSpecObjSizeDim.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.cmbSpecObjSizeDim.ForeColor = System.Drawing.SystemColors.WindowText
    Me.cmbSpecObjSizeDim.Items.AddRange(New Object() {"free working distance"})
    Me.cmbSpecObjSizeDim.Location = New System.Drawing.Point(15, 138)
    Me.cmbSpecObjSizeDim.Name = "cmbSpecObjSizeDim"
    Me.cmbSpecObjSizeDim.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.cmbSpecObjSizeDim.Size = New System.Drawing.Size(135, 22)
    Me.cmbSpecObjSizeDim.TabIndex = 5
    Me.ToolTip1.SetToolTip(Me.cmbSpecObjSizeDim, "Select sensor dimension to match to object size")
    '
    'cmbSpecCong
    '
    Me.cmbSpecCong.BackColor = System.Drawing.SystemColors.Window
    Me.cmbSpecCong.Cursor = System.Windows.Forms.Cursors.Default
    Me.cmbSpecCong.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
    Me.cmbSpecCong.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.cmbSpecCong.ForeColor = System.Drawing.SystemColors.WindowText
    Me.cmbSpecCong.Items.AddRange(New Object() {"free working distance"})
    Me.cmbSpecCong.Location = New System.Drawing.Point(15, 28)
    Me.cmbSpecCong.Name = "cmbSpecCong"
    Me.cmbSpecCong.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.cmbSpecCong.Size = New System.Drawing.Size(135, 22)
    Me.cmbSpecCong.TabIndex = 1
    Me.ToolTip1.SetToolTip(Me.cmbSpecCong, "Select distance type")
    '
    'txtSpecCongVal
    '
    Me.txtSpecCongVal.AcceptsReturn = True
    Me.txtSpecCongVal.BackColor = System.Drawing.SystemColors.Window
    Me.txtSpecCongVal.Cursor = System.Windows.Forms.Cursors.IBeam
    Me.txtSpecCongVal.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.txtSpecCongVal.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
    Me.txtSpecCongVal.Location = New System.Drawing.Point(15, 50)
    Me.txtSpecCongVal.MaxLength = 0
    Me.txtSpecCongVal.Name = "txtSpecCongVal"
    Me.txtSpecCongVal.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.txtSpecCongVal.Size = New System.Drawing.Size(135, 22)
    Me.txtSpecCongVal.TabIndex = 2
    Me.ToolTip1.SetToolTip(Me.txtSpecCongVal, "Enter distance value in mm")
    '
    'txtSpecObjSizeVal
    '
    Me.txtSpecObjSizeVal.AcceptsReturn = True
    Me.txtSpecObjSizeVal.BackColor = System.Drawing.SystemColors.Window
    Me.txtSpecObjSizeVal.Cursor = System.Windows.Forms.Cursors.IBeam
    Me.txtSpecObjSizeVal.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.txtSpecObjSizeVal.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
    Me.txtSpecObjSizeVal.Location = New System.Drawing.Point(15, 162)
    Me.txtSpecObjSizeVal.MaxLength = 0
    Me.txtSpecObjSizeVal.Name = "txtSpecObjSizeVal"
    Me.txtSpecObjSizeVal.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.txtSpecObjSizeVal.Size = New System.Drawing.Size(135, 22)
    Me.txtSpecObjSizeVal.TabIndex = 6
    Me.ToolTip1.SetToolTip(Me.txtSpecObjSizeVal, "Enter +ve object size value in mm OR a -ve magnification")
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
    Me.chkSpecImgSizeLineSensor.BackColor = System.Drawing.SystemColors.Control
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
    'cmbResOptNosSolnsExtra
    '
    Me.cmbResOptNosSolnsExtra.BackColor = System.Drawing.SystemColors.Window
    Me.cmbResOptNosSolnsExtra.Cursor = System.Windows.Forms.Cursors.Default
    Me.cmbResOptNosSolnsExtra.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
    Me.cmbResOptNosSolnsExtra.Enabled = False
    Me.cmbResOptNosSolnsExtra.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.cmbResOptNosSolnsExtra.ForeColor = System.Drawing.SystemColors.WindowText
    Me.cmbResOptNosSolnsExtra.Location = New System.Drawing.Point(15, 291)
    Me.cmbResOptNosSolnsExtra.Name = "cmbResOptNosSolnsExtra"
    Me.cmbResOptNosSolnsExtra.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.cmbResOptNosSolnsExtra.Size = New System.Drawing.Size(137, 22)
    Me.cmbResOptNosSolnsExtra.TabIndex = 34
    Me.ToolTip1.SetToolTip(Me.cmbResOptNosSolnsExtra, "Select max number of solutions per lens/focus device combination")
    '
    'cmbResOptMagScale
    '
    Me.cmbResOptMagScale.BackColor = System.Drawing.SystemColors.Window
    Me.cmbResOptMagScale.Cursor = System.Windows.Forms.Cursors.Default
    Me.cmbResOptMagScale.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
    Me.cmbResOptMagScale.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.cmbResOptMagScale.ForeColor = System.Drawing.SystemColors.WindowText
    Me.cmbResOptMagScale.Location = New System.Drawing.Point(15, 572)
    Me.cmbResOptMagScale.Name = "cmbResOptMagScale"
    Me.cmbResOptMagScale.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.cmbResOptMagScale.Size = New System.Drawing.Size(135, 22)
    Me.cmbResOptMagScale.TabIndex = 40
    Me.ToolTip1.SetToolTip(Me.cmbResOptMagScale, "select scale factor for the magnification range of the lens")
    '
    'cmbResOptEFL
    '
    Me.cmbResOptEFL.BackColor = System.Drawing.SystemColors.Window
    Me.cmbResOptEFL.Cursor = System.Windows.Forms.Cursors.Default
    Me.cmbResOptEFL.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
    Me.cmbResOptEFL.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.cmbResOptEFL.ForeColor = System.Drawing.SystemColors.WindowText
    Me.cmbResOptEFL.Location = New System.Drawing.Point(17, 519)
    Me.cmbResOptEFL.Name = "cmbResOptEFL"
    Me.cmbResOptEFL.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.cmbResOptEFL.Size = New System.Drawing.Size(135, 22)
    Me.cmbResOptEFL.TabIndex = 39
    Me.ToolTip1.SetToolTip(Me.cmbResOptEFL, "Select acceptable variation of real system EFL from theoretical value")
    '
    '_chkResShowCols_3
    '
    Me._chkResShowCols_3.BackColor = System.Drawing.SystemColors.Control
    Me._chkResShowCols_3.Cursor = System.Windows.Forms.Cursors.Default
    Me._chkResShowCols_3.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me._chkResShowCols_3.ForeColor = System.Drawing.SystemColors.ControlText
    Me._chkResShowCols_3.Location = New System.Drawing.Point(15, 98)
    Me._chkResShowCols_3.Name = "_chkResShowCols_3"
    Me._chkResShowCols_3.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me._chkResShowCols_3.Size = New System.Drawing.Size(151, 21)
    Me._chkResShowCols_3.TabIndex = 28
    Me._chkResShowCols_3.Text = "Depth of Field data"
    Me.ToolTip1.SetToolTip(Me._chkResShowCols_3, "Show columns containing depth of field/focus data")
    Me._chkResShowCols_3.UseVisualStyleBackColor = False
    '
    '_chkResShowCols_2
    '
    Me._chkResShowCols_2.BackColor = System.Drawing.SystemColors.Control
    Me._chkResShowCols_2.Cursor = System.Windows.Forms.Cursors.Default
    Me._chkResShowCols_2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me._chkResShowCols_2.ForeColor = System.Drawing.SystemColors.ControlText
    Me._chkResShowCols_2.Location = New System.Drawing.Point(15, 74)
    Me._chkResShowCols_2.Name = "_chkResShowCols_2"
    Me._chkResShowCols_2.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me._chkResShowCols_2.Size = New System.Drawing.Size(151, 21)
    Me._chkResShowCols_2.TabIndex = 27
    Me._chkResShowCols_2.Text = "More mechanical data"
    Me.ToolTip1.SetToolTip(Me._chkResShowCols_2, "Show columns containing 'mechanical' data")
    Me._chkResShowCols_2.UseVisualStyleBackColor = False
    '
    '_chkResShowCols_1
    '
    Me._chkResShowCols_1.BackColor = System.Drawing.SystemColors.Control
    Me._chkResShowCols_1.Cursor = System.Windows.Forms.Cursors.Default
    Me._chkResShowCols_1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me._chkResShowCols_1.ForeColor = System.Drawing.SystemColors.ControlText
    Me._chkResShowCols_1.Location = New System.Drawing.Point(15, 50)
    Me._chkResShowCols_1.Name = "_chkResShowCols_1"
    Me._chkResShowCols_1.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me._chkResShowCols_1.Size = New System.Drawing.Size(151, 21)
    Me._chkResShowCols_1.TabIndex = 26
    Me._chkResShowCols_1.Text = "Object/image size data"
    Me.ToolTip1.SetToolTip(Me._chkResShowCols_1, "Show columns containing object image size related values")
    Me._chkResShowCols_1.UseVisualStyleBackColor = False
    '
    '_chkResShowCols_0
    '
    Me._chkResShowCols_0.BackColor = System.Drawing.SystemColors.Control
    Me._chkResShowCols_0.Cursor = System.Windows.Forms.Cursors.Default
    Me._chkResShowCols_0.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me._chkResShowCols_0.ForeColor = System.Drawing.SystemColors.ControlText
    Me._chkResShowCols_0.Location = New System.Drawing.Point(15, 26)
    Me._chkResShowCols_0.Name = "_chkResShowCols_0"
    Me._chkResShowCols_0.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me._chkResShowCols_0.Size = New System.Drawing.Size(151, 21)
    Me._chkResShowCols_0.TabIndex = 25
    Me._chkResShowCols_0.Text = "More distance data"
    Me.ToolTip1.SetToolTip(Me._chkResShowCols_0, "Show columns containing distance related values")
    Me._chkResShowCols_0.UseVisualStyleBackColor = False
    '
    'chkResShowAllExt
    '
    Me.chkResShowAllExt.BackColor = System.Drawing.SystemColors.Control
    Me.chkResShowAllExt.Cursor = System.Windows.Forms.Cursors.Default
    Me.chkResShowAllExt.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.chkResShowAllExt.ForeColor = System.Drawing.SystemColors.ControlText
    Me.chkResShowAllExt.Location = New System.Drawing.Point(15, 267)
    Me.chkResShowAllExt.Name = "chkResShowAllExt"
    Me.chkResShowAllExt.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.chkResShowAllExt.Size = New System.Drawing.Size(147, 21)
    Me.chkResShowAllExt.TabIndex = 33
    Me.chkResShowAllExt.Text = "Allow more results"
    Me.ToolTip1.SetToolTip(Me.chkResShowAllExt, "Show extra solutions for each lens/focus-device combination")
    Me.chkResShowAllExt.UseVisualStyleBackColor = False
    '
    'cmbResOptDoFFn
    '
    Me.cmbResOptDoFFn.BackColor = System.Drawing.SystemColors.Window
    Me.cmbResOptDoFFn.Cursor = System.Windows.Forms.Cursors.Default
    Me.cmbResOptDoFFn.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
    Me.cmbResOptDoFFn.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.cmbResOptDoFFn.ForeColor = System.Drawing.SystemColors.WindowText
    Me.cmbResOptDoFFn.Items.AddRange(New Object() {"Default F/Nos", "F/1.2", "F/1.4"})
    Me.cmbResOptDoFFn.Location = New System.Drawing.Point(16, 96)
    Me.cmbResOptDoFFn.Name = "cmbResOptDoFFn"
    Me.cmbResOptDoFFn.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.cmbResOptDoFFn.Size = New System.Drawing.Size(119, 22)
    Me.cmbResOptDoFFn.TabIndex = 32
    Me.ToolTip1.SetToolTip(Me.cmbResOptDoFFn, "select an F number for DOF calculations")
    '
    'cmbSpecCofC
    '
    Me.cmbSpecCofC.BackColor = System.Drawing.SystemColors.Window
    Me.cmbSpecCofC.Cursor = System.Windows.Forms.Cursors.Default
    Me.cmbSpecCofC.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
    Me.cmbSpecCofC.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.cmbSpecCofC.ForeColor = System.Drawing.SystemColors.WindowText
    Me.cmbSpecCofC.Location = New System.Drawing.Point(16, 34)
    Me.cmbSpecCofC.Name = "cmbSpecCofC"
    Me.cmbSpecCofC.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.cmbSpecCofC.Size = New System.Drawing.Size(60, 22)
    Me.cmbSpecCofC.TabIndex = 29
    Me.ToolTip1.SetToolTip(Me.cmbSpecCofC, "Select minimum detail size allowed by your sensor")
    '
    'comCameraData
    '
    Me.comCameraData.FlatStyle = System.Windows.Forms.FlatStyle.System
    Me.comCameraData.Location = New System.Drawing.Point(166, 237)
    Me.comCameraData.Name = "comCameraData"
    Me.comCameraData.Size = New System.Drawing.Size(22, 16)
    Me.comCameraData.TabIndex = 9
    Me.comCameraData.Text = "..."
    Me.ToolTip1.SetToolTip(Me.comCameraData, "Select camera for system from detailed list")
    Me.comCameraData.UseVisualStyleBackColor = True
    '
    'cmbCameraType
    '
    Me.cmbCameraType.BackColor = System.Drawing.SystemColors.Window
    Me.cmbCameraType.Cursor = System.Windows.Forms.Cursors.Default
    Me.cmbCameraType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
    Me.cmbCameraType.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.cmbCameraType.ForeColor = System.Drawing.SystemColors.WindowText
    Me.cmbCameraType.Location = New System.Drawing.Point(0, 216)
    Me.cmbCameraType.Name = "cmbCameraType"
    Me.cmbCameraType.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.cmbCameraType.Size = New System.Drawing.Size(188, 22)
    Me.cmbCameraType.TabIndex = 8
    Me.ToolTip1.SetToolTip(Me.cmbCameraType, "Select camera for system")
    '
    'chkSummaryShow
    '
    Me.chkSummaryShow.AutoSize = True
    Me.chkSummaryShow.Location = New System.Drawing.Point(7, 4)
    Me.chkSummaryShow.Name = "chkSummaryShow"
    Me.chkSummaryShow.Size = New System.Drawing.Size(71, 18)
    Me.chkSummaryShow.TabIndex = 75
    Me.chkSummaryShow.Text = "Summary"
    Me.ToolTip1.SetToolTip(Me.chkSummaryShow, "Display summary spreadshet for system with downloads")
    Me.chkSummaryShow.UseVisualStyleBackColor = True
    '
    'cmbSummarySolidModel
    '
    Me.cmbSummarySolidModel.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
    Me.cmbSummarySolidModel.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.cmbSummarySolidModel.FormattingEnabled = True
    Me.cmbSummarySolidModel.ItemHeight = 12
    Me.cmbSummarySolidModel.Items.AddRange(New Object() {"Step", "Parasolid"})
    Me.cmbSummarySolidModel.Location = New System.Drawing.Point(7, 24)
    Me.cmbSummarySolidModel.Name = "cmbSummarySolidModel"
    Me.cmbSummarySolidModel.Size = New System.Drawing.Size(71, 20)
    Me.cmbSummarySolidModel.TabIndex = 52
    Me.ToolTip1.SetToolTip(Me.cmbSummarySolidModel, "Select type of 3D model for download links")
    Me.cmbSummarySolidModel.Visible = False
    '
    'chkResLensFlag_Redundant
    '
    Me.chkResLensFlag_Redundant.BackColor = System.Drawing.SystemColors.Control
    Me.chkResLensFlag_Redundant.Cursor = System.Windows.Forms.Cursors.Default
    Me.chkResLensFlag_Redundant.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.chkResLensFlag_Redundant.ForeColor = System.Drawing.SystemColors.ControlText
    Me.chkResLensFlag_Redundant.Location = New System.Drawing.Point(17, 422)
    Me.chkResLensFlag_Redundant.Name = "chkResLensFlag_Redundant"
    Me.chkResLensFlag_Redundant.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.chkResLensFlag_Redundant.Size = New System.Drawing.Size(90, 21)
    Me.chkResLensFlag_Redundant.TabIndex = 38
    Me.chkResLensFlag_Redundant.Text = "Redundant"
    Me.ToolTip1.SetToolTip(Me.chkResLensFlag_Redundant, "Include redundant lenses")
    Me.chkResLensFlag_Redundant.UseVisualStyleBackColor = False
    '
    'chkResLensFlag_Prism
    '
    Me.chkResLensFlag_Prism.BackColor = System.Drawing.SystemColors.Control
    Me.chkResLensFlag_Prism.Cursor = System.Windows.Forms.Cursors.Default
    Me.chkResLensFlag_Prism.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.chkResLensFlag_Prism.ForeColor = System.Drawing.SystemColors.ControlText
    Me.chkResLensFlag_Prism.Location = New System.Drawing.Point(17, 398)
    Me.chkResLensFlag_Prism.Name = "chkResLensFlag_Prism"
    Me.chkResLensFlag_Prism.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.chkResLensFlag_Prism.Size = New System.Drawing.Size(74, 21)
    Me.chkResLensFlag_Prism.TabIndex = 37
    Me.chkResLensFlag_Prism.Text = "Prism"
    Me.ToolTip1.SetToolTip(Me.chkResLensFlag_Prism, "Include lenses optimised for a prism module")
    Me.chkResLensFlag_Prism.UseVisualStyleBackColor = False
    '
    'chkResLensFlag_NIR
    '
    Me.chkResLensFlag_NIR.BackColor = System.Drawing.SystemColors.Control
    Me.chkResLensFlag_NIR.Cursor = System.Windows.Forms.Cursors.Default
    Me.chkResLensFlag_NIR.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.chkResLensFlag_NIR.ForeColor = System.Drawing.SystemColors.ControlText
    Me.chkResLensFlag_NIR.Location = New System.Drawing.Point(17, 374)
    Me.chkResLensFlag_NIR.Name = "chkResLensFlag_NIR"
    Me.chkResLensFlag_NIR.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.chkResLensFlag_NIR.Size = New System.Drawing.Size(74, 21)
    Me.chkResLensFlag_NIR.TabIndex = 36
    Me.chkResLensFlag_NIR.Text = "N.I.R."
    Me.ToolTip1.SetToolTip(Me.chkResLensFlag_NIR, "Include lenses designed for Near Infra Red [NIR]")
    Me.chkResLensFlag_NIR.UseVisualStyleBackColor = False
    '
    'chkResLensFlag_Standard
    '
    Me.chkResLensFlag_Standard.BackColor = System.Drawing.SystemColors.Control
    Me.chkResLensFlag_Standard.Cursor = System.Windows.Forms.Cursors.Default
    Me.chkResLensFlag_Standard.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.chkResLensFlag_Standard.ForeColor = System.Drawing.SystemColors.ControlText
    Me.chkResLensFlag_Standard.Location = New System.Drawing.Point(17, 350)
    Me.chkResLensFlag_Standard.Name = "chkResLensFlag_Standard"
    Me.chkResLensFlag_Standard.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.chkResLensFlag_Standard.Size = New System.Drawing.Size(105, 21)
    Me.chkResLensFlag_Standard.TabIndex = 35
    Me.chkResLensFlag_Standard.Text = "Standard lenses"
    Me.ToolTip1.SetToolTip(Me.chkResLensFlag_Standard, "Include standard lenses in results")
    Me.chkResLensFlag_Standard.UseVisualStyleBackColor = False
    '
    'chkResFocusTypeFlag_FocusUnit
    '
    Me.chkResFocusTypeFlag_FocusUnit.BackColor = System.Drawing.SystemColors.Control
    Me.chkResFocusTypeFlag_FocusUnit.Cursor = System.Windows.Forms.Cursors.Default
    Me.chkResFocusTypeFlag_FocusUnit.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.chkResFocusTypeFlag_FocusUnit.ForeColor = System.Drawing.SystemColors.ControlText
    Me.chkResFocusTypeFlag_FocusUnit.Location = New System.Drawing.Point(17, 467)
    Me.chkResFocusTypeFlag_FocusUnit.Name = "chkResFocusTypeFlag_FocusUnit"
    Me.chkResFocusTypeFlag_FocusUnit.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.chkResFocusTypeFlag_FocusUnit.Size = New System.Drawing.Size(151, 21)
    Me.chkResFocusTypeFlag_FocusUnit.TabIndex = 91
    Me.chkResFocusTypeFlag_FocusUnit.Text = "Focus Unit"
    Me.ToolTip1.SetToolTip(Me.chkResFocusTypeFlag_FocusUnit, "include redundant Focus Unit solutions")
    Me.chkResFocusTypeFlag_FocusUnit.UseVisualStyleBackColor = False
    '
    'chkResOptHEFLOffset
    '
    Me.chkResOptHEFLOffset.AutoSize = True
    Me.chkResOptHEFLOffset.Enabled = False
    Me.chkResOptHEFLOffset.Location = New System.Drawing.Point(165, 523)
    Me.chkResOptHEFLOffset.Name = "chkResOptHEFLOffset"
    Me.chkResOptHEFLOffset.Size = New System.Drawing.Size(67, 18)
    Me.chkResOptHEFLOffset.TabIndex = 94
    Me.chkResOptHEFLOffset.Text = "Offset H"
    Me.ToolTip1.SetToolTip(Me.chkResOptHEFLOffset, "Offset EFL range for non-zero H")
    Me.chkResOptHEFLOffset.UseVisualStyleBackColor = True
    Me.chkResOptHEFLOffset.Visible = False
    '
    'chkPDFPreview
    '
    Me.chkPDFPreview.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.chkPDFPreview.AutoSize = True
    Me.chkPDFPreview.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
    Me.chkPDFPreview.Location = New System.Drawing.Point(635, 3)
    Me.chkPDFPreview.Name = "chkPDFPreview"
    Me.chkPDFPreview.Size = New System.Drawing.Size(88, 18)
    Me.chkPDFPreview.TabIndex = 78
    Me.chkPDFPreview.Text = "PDF Preview"
    Me.chkPDFPreview.TextAlign = System.Drawing.ContentAlignment.MiddleRight
    Me.ToolTip1.SetToolTip(Me.chkPDFPreview, "Display PDF for current lens")
    Me.chkPDFPreview.UseVisualStyleBackColor = True
    '
    'chkResLensFlag_Metal
    '
    Me.chkResLensFlag_Metal.BackColor = System.Drawing.SystemColors.Control
    Me.chkResLensFlag_Metal.Cursor = System.Windows.Forms.Cursors.Default
    Me.chkResLensFlag_Metal.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.chkResLensFlag_Metal.ForeColor = System.Drawing.SystemColors.ControlText
    Me.chkResLensFlag_Metal.Location = New System.Drawing.Point(114, 374)
    Me.chkResLensFlag_Metal.Name = "chkResLensFlag_Metal"
    Me.chkResLensFlag_Metal.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.chkResLensFlag_Metal.Size = New System.Drawing.Size(65, 21)
    Me.chkResLensFlag_Metal.TabIndex = 95
    Me.chkResLensFlag_Metal.Text = "Metal"
    Me.ToolTip1.SetToolTip(Me.chkResLensFlag_Metal, "Include lenses with full metal housing - extra robust and stable")
    Me.chkResLensFlag_Metal.UseVisualStyleBackColor = False
    '
    'chkResLensFlag_Azimuth
    '
    Me.chkResLensFlag_Azimuth.BackColor = System.Drawing.SystemColors.Control
    Me.chkResLensFlag_Azimuth.Cursor = System.Windows.Forms.Cursors.Default
    Me.chkResLensFlag_Azimuth.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.chkResLensFlag_Azimuth.ForeColor = System.Drawing.SystemColors.ControlText
    Me.chkResLensFlag_Azimuth.Location = New System.Drawing.Point(114, 398)
    Me.chkResLensFlag_Azimuth.Name = "chkResLensFlag_Azimuth"
    Me.chkResLensFlag_Azimuth.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.chkResLensFlag_Azimuth.Size = New System.Drawing.Size(65, 21)
    Me.chkResLensFlag_Azimuth.TabIndex = 96
    Me.chkResLensFlag_Azimuth.Text = "Azimuth"
    Me.ToolTip1.SetToolTip(Me.chkResLensFlag_Azimuth, "Include lenses with marked case to show best azimuth for a line sensor" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10))
    Me.chkResLensFlag_Azimuth.UseVisualStyleBackColor = False
    '
    'chkResLensFlag_XXX
    '
    Me.chkResLensFlag_XXX.BackColor = System.Drawing.SystemColors.Control
    Me.chkResLensFlag_XXX.Cursor = System.Windows.Forms.Cursors.Default
    Me.chkResLensFlag_XXX.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.chkResLensFlag_XXX.ForeColor = System.Drawing.SystemColors.ControlText
    Me.chkResLensFlag_XXX.Location = New System.Drawing.Point(114, 422)
    Me.chkResLensFlag_XXX.Name = "chkResLensFlag_XXX"
    Me.chkResLensFlag_XXX.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.chkResLensFlag_XXX.Size = New System.Drawing.Size(65, 21)
    Me.chkResLensFlag_XXX.TabIndex = 97
    Me.chkResLensFlag_XXX.Text = "spare"
    Me.ToolTip1.SetToolTip(Me.chkResLensFlag_XXX, "Include lenses designed for XXX?")
    Me.chkResLensFlag_XXX.UseVisualStyleBackColor = False
    Me.chkResLensFlag_XXX.Visible = False
    '
    'chkResLensFlag_YYY
    '
    Me.chkResLensFlag_YYY.BackColor = System.Drawing.SystemColors.Control
    Me.chkResLensFlag_YYY.Cursor = System.Windows.Forms.Cursors.Default
    Me.chkResLensFlag_YYY.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.chkResLensFlag_YYY.ForeColor = System.Drawing.SystemColors.ControlText
    Me.chkResLensFlag_YYY.Location = New System.Drawing.Point(114, 446)
    Me.chkResLensFlag_YYY.Name = "chkResLensFlag_YYY"
    Me.chkResLensFlag_YYY.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.chkResLensFlag_YYY.Size = New System.Drawing.Size(65, 21)
    Me.chkResLensFlag_YYY.TabIndex = 98
    Me.chkResLensFlag_YYY.Text = "spare"
    Me.ToolTip1.SetToolTip(Me.chkResLensFlag_YYY, "Include lenses designed for YYY?")
    Me.chkResLensFlag_YYY.UseVisualStyleBackColor = False
    Me.chkResLensFlag_YYY.Visible = False
    '
    'imlToolbar
    '
    Me.imlToolbar.ImageStream = CType(resources.GetObject("imlToolbar.ImageStream"), System.Windows.Forms.ImageListStreamer)
    Me.imlToolbar.TransparentColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
    Me.imlToolbar.Images.SetKeyName(0, "buPrint")
    Me.imlToolbar.Images.SetKeyName(1, "buUndo")
    Me.imlToolbar.Images.SetKeyName(2, "buRecall")
    Me.imlToolbar.Images.SetKeyName(3, "buOpen")
    Me.imlToolbar.Images.SetKeyName(4, "buSaveAs")
    Me.imlToolbar.Images.SetKeyName(5, "buViewPDF")
    Me.imlToolbar.Images.SetKeyName(6, "buViewAll")
    Me.imlToolbar.Images.SetKeyName(7, "buHelp")
    Me.imlToolbar.Images.SetKeyName(8, "buAbout")
    Me.imlToolbar.Images.SetKeyName(9, "buEnd")
    '
    'imlComps
    '
    Me.imlComps.ImageStream = CType(resources.GetObject("imlComps.ImageStream"), System.Windows.Forms.ImageListStreamer)
    Me.imlComps.TransparentColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
    Me.imlComps.Images.SetKeyName(0, "lens_lformat_rodagon")
    Me.imlComps.Images.SetKeyName(1, "lens_me_vis_c")
    Me.imlComps.Images.SetKeyName(2, "lens_inspec_xL_f4")
    Me.imlComps.Images.SetKeyName(3, "lens_inspec_xL_f4_60_175")
    Me.imlComps.Images.SetKeyName(4, "lens_inspec_xL_f4_100_175")
    Me.imlComps.Images.SetKeyName(5, "lens_inspec_xL_f5-6")
    Me.imlComps.Images.SetKeyName(6, "lens_inspec_xM_f2-8")
    Me.imlComps.Images.SetKeyName(7, "lens_inspec_xM_f1-4")
    Me.imlComps.Images.SetKeyName(8, "lens_inspec_x2")
    Me.imlComps.Images.SetKeyName(9, "lens_inspec_x4")
    Me.imlComps.Images.SetKeyName(10, "adapter_lens")
    Me.imlComps.Images.SetKeyName(11, "ext_tube_sml")
    Me.imlComps.Images.SetKeyName(12, "ext_tube_m72")
    Me.imlComps.Images.SetKeyName(13, "ext_tube_mod_focus_25mm")
    Me.imlComps.Images.SetKeyName(14, "ext_tube_mod_focus_60mm")
    Me.imlComps.Images.SetKeyName(15, "ext_tube_mod_focus_87-5mm")
    Me.imlComps.Images.SetKeyName(16, "ext_tube_smart_focus_12mm")
    Me.imlComps.Images.SetKeyName(17, "ext_tube_smart_focus_24mm")
    Me.imlComps.Images.SetKeyName(18, "ext_tube_smart_focus_48mm")
    Me.imlComps.Images.SetKeyName(19, "ext_tube_smart_focus_120mm")
    Me.imlComps.Images.SetKeyName(20, "focus_modular")
    Me.imlComps.Images.SetKeyName(21, "focus_smart")
    Me.imlComps.Images.SetKeyName(22, "focus_focusunit")
    Me.imlComps.Images.SetKeyName(23, "focus_focustube")
    Me.imlComps.Images.SetKeyName(24, "adapter_camera_c-mount")
    Me.imlComps.Images.SetKeyName(25, "adapter_camera_f-mount")
    Me.imlComps.Images.SetKeyName(26, "adapter_camera_SLR")
    Me.imlComps.Images.SetKeyName(27, "adapter_camera_m72")
    Me.imlComps.Images.SetKeyName(28, "adapter_camera_m58")
    Me.imlComps.Images.SetKeyName(29, "fas_adapter_lens_101")
    Me.imlComps.Images.SetKeyName(30, "fas_counter_ring_102")
    Me.imlComps.Images.SetKeyName(31, "fas_adapter_adapter_104")
    Me.imlComps.Images.SetKeyName(32, "fas_adapter_camera_105")
    Me.imlComps.Images.SetKeyName(33, "fas_ext_tube_106")
    Me.imlComps.Images.SetKeyName(34, "ext_tube_pentax_0_5mm")
    Me.imlComps.Images.SetKeyName(35, "ext_tube_pentax_1mm")
    Me.imlComps.Images.SetKeyName(36, "ext_tube_pentax_5mm")
    Me.imlComps.Images.SetKeyName(37, "ext_tube_pentax_10mm")
    Me.imlComps.Images.SetKeyName(38, "ext_tube_pentax_20mm")
    Me.imlComps.Images.SetKeyName(39, "ext_tube_pentax_40mm")
    Me.imlComps.Images.SetKeyName(40, "retro_ring")
    '
    'tabSetupNET
    '
    Me.tabSetupNET.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
    Me.tabSetupNET.Controls.Add(Me.TabPage1)
    Me.tabSetupNET.Controls.Add(Me.TabPage2)
    Me.tabSetupNET.Location = New System.Drawing.Point(8, 53)
    Me.tabSetupNET.Name = "tabSetupNET"
    Me.tabSetupNET.SelectedIndex = 0
    Me.tabSetupNET.Size = New System.Drawing.Size(196, 737)
    Me.tabSetupNET.TabIndex = 0
    '
    'TabPage1
    '
    Me.TabPage1.BackColor = System.Drawing.SystemColors.Control
    Me.TabPage1.Controls.Add(Me.picLogoMainDemo)
    Me.TabPage1.Controls.Add(Me.tbarSpecCongVal)
    Me.TabPage1.Controls.Add(Me.cmbCameraType)
    Me.TabPage1.Controls.Add(Me.comCameraData)
    Me.TabPage1.Controls.Add(Me.tbarSpecObjSize)
    Me.TabPage1.Controls.Add(Me.cmbSpecObjType)
    Me.TabPage1.Controls.Add(Me.lstLINOCameraAdapter)
    Me.TabPage1.Controls.Add(Me.fraLINOCameraBodyCust)
    Me.TabPage1.Controls.Add(Me.cmbSpecImgSize)
    Me.TabPage1.Controls.Add(Me.cmbSpecObjSizeDim)
    Me.TabPage1.Controls.Add(Me.cmbSpecCong)
    Me.TabPage1.Controls.Add(Me.txtSpecCongVal)
    Me.TabPage1.Controls.Add(Me.txtSpecObjSizeVal)
    Me.TabPage1.Controls.Add(Me.fraSpecImgSizeCustom)
    Me.TabPage1.Controls.Add(Me._lblSpec_4)
    Me.TabPage1.Controls.Add(Me._lblSpec_0)
    Me.TabPage1.Controls.Add(Me._lblSpec_1)
    Me.TabPage1.Controls.Add(Me._lblSpec_2)
    Me.TabPage1.Controls.Add(Me.picLogoMain)
    Me.TabPage1.Location = New System.Drawing.Point(4, 23)
    Me.TabPage1.Name = "TabPage1"
    Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
    Me.TabPage1.Size = New System.Drawing.Size(188, 710)
    Me.TabPage1.TabIndex = 0
    Me.TabPage1.Text = "Specifications"
    '
    'tbarSpecCongVal
    '
    Me.tbarSpecCongVal.AutoSize = False
    Me.tbarSpecCongVal.Location = New System.Drawing.Point(10, 70)
    Me.tbarSpecCongVal.Margin = New System.Windows.Forms.Padding(0)
    Me.tbarSpecCongVal.MaximumSize = New System.Drawing.Size(145, 15)
    Me.tbarSpecCongVal.Minimum = -10
    Me.tbarSpecCongVal.Name = "tbarSpecCongVal"
    Me.tbarSpecCongVal.Size = New System.Drawing.Size(145, 15)
    Me.tbarSpecCongVal.TabIndex = 3
    '
    'tbarSpecObjSize
    '
    Me.tbarSpecObjSize.AutoSize = False
    Me.tbarSpecObjSize.Location = New System.Drawing.Point(10, 182)
    Me.tbarSpecObjSize.Margin = New System.Windows.Forms.Padding(0)
    Me.tbarSpecObjSize.MaximumSize = New System.Drawing.Size(145, 15)
    Me.tbarSpecObjSize.Minimum = -10
    Me.tbarSpecObjSize.Name = "tbarSpecObjSize"
    Me.tbarSpecObjSize.Size = New System.Drawing.Size(145, 15)
    Me.tbarSpecObjSize.TabIndex = 7
    '
    'fraLINOCameraBodyCust
    '
    Me.fraLINOCameraBodyCust.BackColor = System.Drawing.SystemColors.Control
    Me.fraLINOCameraBodyCust.Controls.Add(Me.txtLINOCameraBodyCustVal)
    Me.fraLINOCameraBodyCust.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.fraLINOCameraBodyCust.ForeColor = System.Drawing.SystemColors.ControlText
    Me.fraLINOCameraBodyCust.Location = New System.Drawing.Point(15, 543)
    Me.fraLINOCameraBodyCust.Name = "fraLINOCameraBodyCust"
    Me.fraLINOCameraBodyCust.Padding = New System.Windows.Forms.Padding(0)
    Me.fraLINOCameraBodyCust.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.fraLINOCameraBodyCust.Size = New System.Drawing.Size(135, 47)
    Me.fraLINOCameraBodyCust.TabIndex = 16
    Me.fraLINOCameraBodyCust.TabStop = False
    Me.fraLINOCameraBodyCust.Text = "Camera body depth:"
    '
    'fraSpecImgSizeCustom
    '
    Me.fraSpecImgSizeCustom.BackColor = System.Drawing.SystemColors.Control
    Me.fraSpecImgSizeCustom.Controls.Add(Me.lblSpecImgSizeCustWidth_)
    Me.fraSpecImgSizeCustom.Controls.Add(Me.lblSpecImgSizeCustHeight_)
    Me.fraSpecImgSizeCustom.Controls.Add(Me.txtSpecImgSizeCustWidth)
    Me.fraSpecImgSizeCustom.Controls.Add(Me.chkSpecImgSizeLineSensor)
    Me.fraSpecImgSizeCustom.Controls.Add(Me.txtSpecImgSizeCustHeight)
    Me.fraSpecImgSizeCustom.Controls.Add(Me.lblSpecImgSizeCustWidth)
    Me.fraSpecImgSizeCustom.Controls.Add(Me.lblSpecImgSizeCustHeight)
    Me.fraSpecImgSizeCustom.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.fraSpecImgSizeCustom.ForeColor = System.Drawing.SystemColors.ControlText
    Me.fraSpecImgSizeCustom.Location = New System.Drawing.Point(15, 286)
    Me.fraSpecImgSizeCustom.Name = "fraSpecImgSizeCustom"
    Me.fraSpecImgSizeCustom.Padding = New System.Windows.Forms.Padding(0)
    Me.fraSpecImgSizeCustom.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.fraSpecImgSizeCustom.Size = New System.Drawing.Size(135, 89)
    Me.fraSpecImgSizeCustom.TabIndex = 11
    Me.fraSpecImgSizeCustom.TabStop = False
    Me.fraSpecImgSizeCustom.Text = "Custom sensor values:"
    '
    'lblSpecImgSizeCustWidth_
    '
    Me.lblSpecImgSizeCustWidth_.BackColor = System.Drawing.SystemColors.Control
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
    Me.lblSpecImgSizeCustHeight_.BackColor = System.Drawing.SystemColors.Control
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
    Me.lblSpecImgSizeCustWidth.BackColor = System.Drawing.SystemColors.Control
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
    Me.lblSpecImgSizeCustHeight.BackColor = System.Drawing.SystemColors.Control
    Me.lblSpecImgSizeCustHeight.Cursor = System.Windows.Forms.Cursors.Default
    Me.lblSpecImgSizeCustHeight.ForeColor = System.Drawing.SystemColors.ControlText
    Me.lblSpecImgSizeCustHeight.Location = New System.Drawing.Point(6, 15)
    Me.lblSpecImgSizeCustHeight.Name = "lblSpecImgSizeCustHeight"
    Me.lblSpecImgSizeCustHeight.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.lblSpecImgSizeCustHeight.Size = New System.Drawing.Size(37, 12)
    Me.lblSpecImgSizeCustHeight.TabIndex = 41
    Me.lblSpecImgSizeCustHeight.Text = "full"
    '
    '_lblSpec_4
    '
    Me._lblSpec_4.BackColor = System.Drawing.SystemColors.Control
    Me._lblSpec_4.Cursor = System.Windows.Forms.Cursors.Default
    Me._lblSpec_4.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me._lblSpec_4.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
    Me._lblSpec_4.Location = New System.Drawing.Point(3, 388)
    Me._lblSpec_4.Name = "_lblSpec_4"
    Me._lblSpec_4.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me._lblSpec_4.Size = New System.Drawing.Size(145, 15)
    Me._lblSpec_4.TabIndex = 73
    Me._lblSpec_4.Text = "Camera adapter type:"
    '
    '_lblSpec_0
    '
    Me._lblSpec_0.BackColor = System.Drawing.SystemColors.Control
    Me._lblSpec_0.Cursor = System.Windows.Forms.Cursors.Default
    Me._lblSpec_0.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me._lblSpec_0.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
    Me._lblSpec_0.Location = New System.Drawing.Point(3, 12)
    Me._lblSpec_0.Name = "_lblSpec_0"
    Me._lblSpec_0.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me._lblSpec_0.Size = New System.Drawing.Size(145, 15)
    Me._lblSpec_0.TabIndex = 71
    Me._lblSpec_0.Text = "Object distance:"
    '
    '_lblSpec_1
    '
    Me._lblSpec_1.BackColor = System.Drawing.SystemColors.Control
    Me._lblSpec_1.Cursor = System.Windows.Forms.Cursors.Default
    Me._lblSpec_1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me._lblSpec_1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
    Me._lblSpec_1.Location = New System.Drawing.Point(3, 98)
    Me._lblSpec_1.Name = "_lblSpec_1"
    Me._lblSpec_1.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me._lblSpec_1.Size = New System.Drawing.Size(117, 15)
    Me._lblSpec_1.TabIndex = 70
    Me._lblSpec_1.Text = "Object size:"
    '
    '_lblSpec_2
    '
    Me._lblSpec_2.BackColor = System.Drawing.SystemColors.Control
    Me._lblSpec_2.Cursor = System.Windows.Forms.Cursors.Default
    Me._lblSpec_2.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me._lblSpec_2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
    Me._lblSpec_2.Location = New System.Drawing.Point(3, 244)
    Me._lblSpec_2.Name = "_lblSpec_2"
    Me._lblSpec_2.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me._lblSpec_2.Size = New System.Drawing.Size(137, 15)
    Me._lblSpec_2.TabIndex = 69
    Me._lblSpec_2.Text = "Image [sensor] size:"
    '
    'TabPage2
    '
    Me.TabPage2.BackColor = System.Drawing.SystemColors.Control
    Me.TabPage2.Controls.Add(Me.chkResLensFlag_YYY)
    Me.TabPage2.Controls.Add(Me.chkResLensFlag_XXX)
    Me.TabPage2.Controls.Add(Me.chkResLensFlag_Azimuth)
    Me.TabPage2.Controls.Add(Me.chkResLensFlag_Metal)
    Me.TabPage2.Controls.Add(Me.chkResOptHEFLOffset)
    Me.TabPage2.Controls.Add(Me.chkResFocusTypeFlag_FocusUnit)
    Me.TabPage2.Controls.Add(Me.lblResFocusTypes)
    Me.TabPage2.Controls.Add(Me.chkResLensFlag_Redundant)
    Me.TabPage2.Controls.Add(Me.chkResLensFlag_Prism)
    Me.TabPage2.Controls.Add(Me.chkResLensFlag_NIR)
    Me.TabPage2.Controls.Add(Me.chkResLensFlag_Standard)
    Me.TabPage2.Controls.Add(Me.lblResLensTypes)
    Me.TabPage2.Controls.Add(Me.lblResOptMagScale)
    Me.TabPage2.Controls.Add(Me.cmbResOptNosSolnsExtra)
    Me.TabPage2.Controls.Add(Me.cmbResOptMagScale)
    Me.TabPage2.Controls.Add(Me.chkResShowUSAParts)
    Me.TabPage2.Controls.Add(Me.cmbResOptEFL)
    Me.TabPage2.Controls.Add(Me._chkResShowCols_3)
    Me.TabPage2.Controls.Add(Me._chkResShowCols_2)
    Me.TabPage2.Controls.Add(Me._chkResShowCols_1)
    Me.TabPage2.Controls.Add(Me._chkResShowCols_0)
    Me.TabPage2.Controls.Add(Me.chkResShowAllExt)
    Me.TabPage2.Controls.Add(Me.fraResDOF)
    Me.TabPage2.Controls.Add(Me._lblRESOpt_4)
    Me.TabPage2.Controls.Add(Me._lblRESOpt_3)
    Me.TabPage2.Controls.Add(Me._lblRESOpt_0)
    Me.TabPage2.Controls.Add(Me._lblRESOpt_2)
    Me.TabPage2.Controls.Add(Me._lblRESOpt_1)
    Me.TabPage2.Location = New System.Drawing.Point(4, 23)
    Me.TabPage2.Name = "TabPage2"
    Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
    Me.TabPage2.Size = New System.Drawing.Size(188, 710)
    Me.TabPage2.TabIndex = 1
    Me.TabPage2.Text = "Results"
    '
    'lblResFocusTypes
    '
    Me.lblResFocusTypes.BackColor = System.Drawing.SystemColors.Control
    Me.lblResFocusTypes.Cursor = System.Windows.Forms.Cursors.Default
    Me.lblResFocusTypes.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lblResFocusTypes.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
    Me.lblResFocusTypes.Location = New System.Drawing.Point(5, 453)
    Me.lblResFocusTypes.Name = "lblResFocusTypes"
    Me.lblResFocusTypes.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.lblResFocusTypes.Size = New System.Drawing.Size(145, 15)
    Me.lblResFocusTypes.TabIndex = 92
    Me.lblResFocusTypes.Text = "Focus Types [old]:"
    '
    'lblResLensTypes
    '
    Me.lblResLensTypes.BackColor = System.Drawing.SystemColors.Control
    Me.lblResLensTypes.Cursor = System.Windows.Forms.Cursors.Default
    Me.lblResLensTypes.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lblResLensTypes.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
    Me.lblResLensTypes.Location = New System.Drawing.Point(5, 336)
    Me.lblResLensTypes.Name = "lblResLensTypes"
    Me.lblResLensTypes.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.lblResLensTypes.Size = New System.Drawing.Size(177, 15)
    Me.lblResLensTypes.TabIndex = 90
    Me.lblResLensTypes.Text = "Lens Types [to be included]:"
    '
    'lblResOptMagScale
    '
    Me.lblResOptMagScale.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
    Me.lblResOptMagScale.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
    Me.lblResOptMagScale.Location = New System.Drawing.Point(6, 597)
    Me.lblResOptMagScale.Name = "lblResOptMagScale"
    Me.lblResOptMagScale.Padding = New System.Windows.Forms.Padding(2, 3, 2, 3)
    Me.lblResOptMagScale.Size = New System.Drawing.Size(176, 79)
    Me.lblResOptMagScale.TabIndex = 85
    Me.lblResOptMagScale.Text = "Please note that some solutions may be outside the optimized magnification range." & _
        " If in doubt please contact Ralvefen to discuss your application" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
    Me.lblResOptMagScale.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
    '
    'chkResShowUSAParts
    '
    Me.chkResShowUSAParts.BackColor = System.Drawing.SystemColors.Control
    Me.chkResShowUSAParts.Cursor = System.Windows.Forms.Cursors.Default
    Me.chkResShowUSAParts.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.chkResShowUSAParts.ForeColor = System.Drawing.SystemColors.ControlText
    Me.chkResShowUSAParts.Location = New System.Drawing.Point(23, 717)
    Me.chkResShowUSAParts.Name = "chkResShowUSAParts"
    Me.chkResShowUSAParts.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.chkResShowUSAParts.Size = New System.Drawing.Size(139, 21)
    Me.chkResShowUSAParts.TabIndex = 77
    Me.chkResShowUSAParts.Text = "show USA numbers"
    Me.chkResShowUSAParts.UseVisualStyleBackColor = False
    Me.chkResShowUSAParts.Visible = False
    '
    'fraResDOF
    '
    Me.fraResDOF.BackColor = System.Drawing.SystemColors.Control
    Me.fraResDOF.Controls.Add(Me.txtSpecCofCCustom)
    Me.fraResDOF.Controls.Add(Me.lblSpecCofC)
    Me.fraResDOF.Controls.Add(Me.cmbResOptDoFFn)
    Me.fraResDOF.Controls.Add(Me.cmbSpecCofC)
    Me.fraResDOF.Controls.Add(Me._lbl_2)
    Me.fraResDOF.Controls.Add(Me._lbl_0)
    Me.fraResDOF.Controls.Add(Me._lbl_1)
    Me.fraResDOF.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.fraResDOF.ForeColor = System.Drawing.SystemColors.ControlText
    Me.fraResDOF.Location = New System.Drawing.Point(15, 120)
    Me.fraResDOF.Name = "fraResDOF"
    Me.fraResDOF.Padding = New System.Windows.Forms.Padding(0)
    Me.fraResDOF.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.fraResDOF.Size = New System.Drawing.Size(147, 125)
    Me.fraResDOF.TabIndex = 29
    Me.fraResDOF.TabStop = False
    Me.fraResDOF.Text = "DOF calculation options:"
    '
    'txtSpecCofCCustom
    '
    Me.txtSpecCofCCustom.Enabled = False
    Me.txtSpecCofCCustom.Location = New System.Drawing.Point(82, 35)
    Me.txtSpecCofCCustom.Name = "txtSpecCofCCustom"
    Me.txtSpecCofCCustom.Size = New System.Drawing.Size(52, 20)
    Me.txtSpecCofCCustom.TabIndex = 30
    Me.txtSpecCofCCustom.Text = "5.5um"
    '
    'lblSpecCofC
    '
    Me.lblSpecCofC.BackColor = System.Drawing.SystemColors.Window
    Me.lblSpecCofC.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
    Me.lblSpecCofC.Location = New System.Drawing.Point(3, 69)
    Me.lblSpecCofC.Name = "lblSpecCofC"
    Me.lblSpecCofC.Size = New System.Drawing.Size(31, 14)
    Me.lblSpecCofC.TabIndex = 31
    Me.lblSpecCofC.Text = "CofC"
    Me.lblSpecCofC.Visible = False
    '
    '_lbl_2
    '
    Me._lbl_2.BackColor = System.Drawing.SystemColors.Control
    Me._lbl_2.Cursor = System.Windows.Forms.Cursors.Default
    Me._lbl_2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me._lbl_2.ForeColor = System.Drawing.SystemColors.ControlText
    Me._lbl_2.Location = New System.Drawing.Point(16, 80)
    Me._lbl_2.Name = "_lbl_2"
    Me._lbl_2.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me._lbl_2.Size = New System.Drawing.Size(125, 13)
    Me._lbl_2.TabIndex = 73
    Me._lbl_2.Text = "F/Number for calculation"
    '
    '_lbl_0
    '
    Me._lbl_0.BackColor = System.Drawing.SystemColors.Control
    Me._lbl_0.Cursor = System.Windows.Forms.Cursors.Default
    Me._lbl_0.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me._lbl_0.ForeColor = System.Drawing.SystemColors.ControlText
    Me._lbl_0.Location = New System.Drawing.Point(16, 18)
    Me._lbl_0.Name = "_lbl_0"
    Me._lbl_0.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me._lbl_0.Size = New System.Drawing.Size(DEMO_MODE_KEY, 13)
    Me._lbl_0.TabIndex = 77
    Me._lbl_0.Text = "Pixel size [microns]"
    '
    '_lbl_1
    '
    Me._lbl_1.BackColor = System.Drawing.SystemColors.Control
    Me._lbl_1.Cursor = System.Windows.Forms.Cursors.Default
    Me._lbl_1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me._lbl_1.ForeColor = System.Drawing.SystemColors.ControlText
    Me._lbl_1.Location = New System.Drawing.Point(16, 56)
    Me._lbl_1.Name = "_lbl_1"
    Me._lbl_1.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me._lbl_1.Size = New System.Drawing.Size(DEMO_MODE_KEY, 13)
    Me._lbl_1.TabIndex = 52
    Me._lbl_1.Text = "[circle of confusion]"
    '
    '_lblRESOpt_4
    '
    Me._lblRESOpt_4.BackColor = System.Drawing.SystemColors.Control
    Me._lblRESOpt_4.Cursor = System.Windows.Forms.Cursors.Default
    Me._lblRESOpt_4.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me._lblRESOpt_4.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
    Me._lblRESOpt_4.Location = New System.Drawing.Point(3, 554)
    Me._lblRESOpt_4.Name = "_lblRESOpt_4"
    Me._lblRESOpt_4.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me._lblRESOpt_4.Size = New System.Drawing.Size(145, 15)
    Me._lblRESOpt_4.TabIndex = 84
    Me._lblRESOpt_4.Text = "Mag Range Scaling:"
    '
    '_lblRESOpt_3
    '
    Me._lblRESOpt_3.BackColor = System.Drawing.SystemColors.Control
    Me._lblRESOpt_3.Cursor = System.Windows.Forms.Cursors.Default
    Me._lblRESOpt_3.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me._lblRESOpt_3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
    Me._lblRESOpt_3.Location = New System.Drawing.Point(3, 697)
    Me._lblRESOpt_3.Name = "_lblRESOpt_3"
    Me._lblRESOpt_3.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me._lblRESOpt_3.Size = New System.Drawing.Size(145, 15)
    Me._lblRESOpt_3.TabIndex = 82
    Me._lblRESOpt_3.Text = "Lens Part Codes:"
    Me._lblRESOpt_3.Visible = False
    '
    '_lblRESOpt_0
    '
    Me._lblRESOpt_0.BackColor = System.Drawing.SystemColors.Control
    Me._lblRESOpt_0.Cursor = System.Windows.Forms.Cursors.Default
    Me._lblRESOpt_0.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me._lblRESOpt_0.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
    Me._lblRESOpt_0.Location = New System.Drawing.Point(3, 12)
    Me._lblRESOpt_0.Name = "_lblRESOpt_0"
    Me._lblRESOpt_0.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me._lblRESOpt_0.Size = New System.Drawing.Size(145, 15)
    Me._lblRESOpt_0.TabIndex = 81
    Me._lblRESOpt_0.Text = "Extra information:"
    '
    '_lblRESOpt_2
    '
    Me._lblRESOpt_2.BackColor = System.Drawing.SystemColors.Control
    Me._lblRESOpt_2.Cursor = System.Windows.Forms.Cursors.Default
    Me._lblRESOpt_2.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me._lblRESOpt_2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
    Me._lblRESOpt_2.Location = New System.Drawing.Point(3, 253)
    Me._lblRESOpt_2.Name = "_lblRESOpt_2"
    Me._lblRESOpt_2.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me._lblRESOpt_2.Size = New System.Drawing.Size(145, 15)
    Me._lblRESOpt_2.TabIndex = 80
    Me._lblRESOpt_2.Text = "Extra Solutions:"
    '
    '_lblRESOpt_1
    '
    Me._lblRESOpt_1.BackColor = System.Drawing.SystemColors.Control
    Me._lblRESOpt_1.Cursor = System.Windows.Forms.Cursors.Default
    Me._lblRESOpt_1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me._lblRESOpt_1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
    Me._lblRESOpt_1.Location = New System.Drawing.Point(5, 501)
    Me._lblRESOpt_1.Name = "_lblRESOpt_1"
    Me._lblRESOpt_1.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me._lblRESOpt_1.Size = New System.Drawing.Size(145, 15)
    Me._lblRESOpt_1.TabIndex = 79
    Me._lblRESOpt_1.Text = "Acceptable EFL range:"
    '
    'tabDrgsNet
    '
    Me.tabDrgsNet.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.tabDrgsNet.Controls.Add(Me.tabDrgPage1)
    Me.tabDrgsNet.Controls.Add(Me.tabDrgPage2)
    Me.tabDrgsNet.Controls.Add(Me.tabDrgPage3)
    Me.tabDrgsNet.Location = New System.Drawing.Point(213, 466)
    Me.tabDrgsNet.Name = "tabDrgsNet"
    Me.tabDrgsNet.SelectedIndex = 0
    Me.tabDrgsNet.Size = New System.Drawing.Size(794, 324)
    Me.tabDrgsNet.TabIndex = 51
    '
    'tabDrgPage1
    '
    Me.tabDrgPage1.BackColor = System.Drawing.Color.Transparent
    Me.tabDrgPage1.Controls.Add(Me.picVignetTest)
    Me.tabDrgPage1.Controls.Add(Me.picSchematic)
    Me.tabDrgPage1.Location = New System.Drawing.Point(4, 23)
    Me.tabDrgPage1.Name = "tabDrgPage1"
    Me.tabDrgPage1.Padding = New System.Windows.Forms.Padding(3)
    Me.tabDrgPage1.Size = New System.Drawing.Size(786, 297)
    Me.tabDrgPage1.TabIndex = 0
    Me.tabDrgPage1.Text = "Schematic System Drawing"
    Me.tabDrgPage1.UseVisualStyleBackColor = True
    '
    'tabDrgPage2
    '
    Me.tabDrgPage2.BackColor = System.Drawing.Color.Transparent
    Me.tabDrgPage2.Controls.Add(Me.hscrPartsDrg)
    Me.tabDrgPage2.Controls.Add(Me.grdCostsNET)
    Me.tabDrgPage2.Controls.Add(Me.fraDataOne)
    Me.tabDrgPage2.Controls.Add(Me.picPartsDrg)
    Me.tabDrgPage2.Location = New System.Drawing.Point(4, 23)
    Me.tabDrgPage2.Name = "tabDrgPage2"
    Me.tabDrgPage2.Padding = New System.Windows.Forms.Padding(3)
    Me.tabDrgPage2.Size = New System.Drawing.Size(786, 297)
    Me.tabDrgPage2.TabIndex = 1
    Me.tabDrgPage2.Text = "Components Drawing"
    Me.tabDrgPage2.UseVisualStyleBackColor = True
    '
    'hscrPartsDrg
    '
    Me.hscrPartsDrg.Cursor = System.Windows.Forms.Cursors.Default
    Me.hscrPartsDrg.LargeChange = 5
    Me.hscrPartsDrg.Location = New System.Drawing.Point(8, 49)
    Me.hscrPartsDrg.Maximum = 104
    Me.hscrPartsDrg.Name = "hscrPartsDrg"
    Me.hscrPartsDrg.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.hscrPartsDrg.Size = New System.Drawing.Size(221, 17)
    Me.hscrPartsDrg.TabIndex = 89
    Me.hscrPartsDrg.TabStop = True
    '
    'grdCostsNET
    '
    Me.grdCostsNET.AllowUserToAddRows = False
    Me.grdCostsNET.AllowUserToDeleteRows = False
    Me.grdCostsNET.Anchor = System.Windows.Forms.AnchorStyles.None
    Me.grdCostsNET.BackgroundColor = System.Drawing.Color.White
    Me.grdCostsNET.BorderStyle = System.Windows.Forms.BorderStyle.None
    Me.grdCostsNET.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
    Me.grdCostsNET.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.grdCostCol0, Me.grdCostCol1, Me.grdCostCol2, Me.grdCostCol3, Me.grdCostCol4})
    Me.grdCostsNET.Location = New System.Drawing.Point(338, 107)
    Me.grdCostsNET.Name = "grdCostsNET"
    Me.grdCostsNET.ReadOnly = True
    Me.grdCostsNET.RowHeadersVisible = False
    Me.grdCostsNET.RowTemplate.ReadOnly = True
    Me.grdCostsNET.Size = New System.Drawing.Size(394, 136)
    Me.grdCostsNET.TabIndex = 52
    '
    'grdCostCol0
    '
    Me.grdCostCol0.HeaderText = "Component"
    Me.grdCostCol0.Name = "grdCostCol0"
    Me.grdCostCol0.ReadOnly = True
    Me.grdCostCol0.Width = 120
    '
    'grdCostCol1
    '
    DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
    Me.grdCostCol1.DefaultCellStyle = DataGridViewCellStyle9
    Me.grdCostCol1.HeaderText = "Part number"
    Me.grdCostCol1.Name = "grdCostCol1"
    Me.grdCostCol1.ReadOnly = True
    Me.grdCostCol1.Width = 120
    '
    'grdCostCol2
    '
    Me.grdCostCol2.HeaderText = "#"
    Me.grdCostCol2.Name = "grdCostCol2"
    Me.grdCostCol2.ReadOnly = True
    Me.grdCostCol2.Width = 20
    '
    'grdCostCol3
    '
    DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
    Me.grdCostCol3.DefaultCellStyle = DataGridViewCellStyle10
    Me.grdCostCol3.HeaderText = "Cost"
    Me.grdCostCol3.Name = "grdCostCol3"
    Me.grdCostCol3.ReadOnly = True
    Me.grdCostCol3.Width = 50
    '
    'grdCostCol4
    '
    Me.grdCostCol4.HeaderText = "Solid Model"
    Me.grdCostCol4.Name = "grdCostCol4"
    Me.grdCostCol4.ReadOnly = True
    Me.grdCostCol4.ToolTipText = "Download solid model for this part"
    Me.grdCostCol4.Width = 70
    '
    'fraDataOne
    '
    Me.fraDataOne.BackColor = System.Drawing.SystemColors.Control
    Me.fraDataOne.Controls.Add(Me.chkPDFPreview)
    Me.fraDataOne.Controls.Add(Me.butEmailRFQ)
    Me.fraDataOne.Controls.Add(Me.cmbSummarySolidModel)
    Me.fraDataOne.Controls.Add(Me.chkSummaryShow)
    Me.fraDataOne.Controls.Add(Me.lblDataOne)
    Me.fraDataOne.Cursor = System.Windows.Forms.Cursors.Default
    Me.fraDataOne.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.fraDataOne.ForeColor = System.Drawing.SystemColors.ControlText
    Me.fraDataOne.Location = New System.Drawing.Point(6, 83)
    Me.fraDataOne.Name = "fraDataOne"
    Me.fraDataOne.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.fraDataOne.Size = New System.Drawing.Size(726, 49)
    Me.fraDataOne.TabIndex = 51
    Me.fraDataOne.Text = "Frame1"
    '
    'lblDataOne
    '
    Me.lblDataOne.BackColor = System.Drawing.SystemColors.Control
    Me.lblDataOne.Cursor = System.Windows.Forms.Cursors.Default
    Me.lblDataOne.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lblDataOne.ForeColor = System.Drawing.SystemColors.ControlText
    Me.lblDataOne.Location = New System.Drawing.Point(114, 0)
    Me.lblDataOne.Name = "lblDataOne"
    Me.lblDataOne.Padding = New System.Windows.Forms.Padding(0, 3, 0, 0)
    Me.lblDataOne.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.lblDataOne.Size = New System.Drawing.Size(169, 49)
    Me.lblDataOne.TabIndex = 51
    Me.lblDataOne.Text = "data for selected system"
    Me.lblDataOne.TextAlign = System.Drawing.ContentAlignment.TopCenter
    '
    'tabDrgPage3
    '
    Me.tabDrgPage3.BackColor = System.Drawing.Color.Transparent
    Me.tabDrgPage3.Controls.Add(Me.fraNotes)
    Me.tabDrgPage3.Location = New System.Drawing.Point(4, 23)
    Me.tabDrgPage3.Name = "tabDrgPage3"
    Me.tabDrgPage3.Size = New System.Drawing.Size(786, 297)
    Me.tabDrgPage3.TabIndex = 2
    Me.tabDrgPage3.Text = "Project Notes"
    Me.tabDrgPage3.UseVisualStyleBackColor = True
    '
    'fraNotes
    '
    Me.fraNotes.BackColor = System.Drawing.Color.White
    Me.fraNotes.Controls.Add(Me.txtProjDesigner)
    Me.fraNotes.Controls.Add(Me.lblProjDesigner)
    Me.fraNotes.Controls.Add(Me.txtProjNotes)
    Me.fraNotes.Cursor = System.Windows.Forms.Cursors.Default
    Me.fraNotes.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.fraNotes.ForeColor = System.Drawing.SystemColors.ControlText
    Me.fraNotes.Location = New System.Drawing.Point(8, 20)
    Me.fraNotes.Name = "fraNotes"
    Me.fraNotes.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.fraNotes.Size = New System.Drawing.Size(737, 184)
    Me.fraNotes.TabIndex = 55
    Me.fraNotes.Text = "Enter notes on this project:"
    '
    'txtProjDesigner
    '
    Me.txtProjDesigner.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.txtProjDesigner.Location = New System.Drawing.Point(59, 0)
    Me.txtProjDesigner.Name = "txtProjDesigner"
    Me.txtProjDesigner.Size = New System.Drawing.Size(546, 20)
    Me.txtProjDesigner.TabIndex = 39
    '
    'lblProjDesigner
    '
    Me.lblProjDesigner.AutoSize = True
    Me.lblProjDesigner.Location = New System.Drawing.Point(0, 3)
    Me.lblProjDesigner.Name = "lblProjDesigner"
    Me.lblProjDesigner.Size = New System.Drawing.Size(53, 14)
    Me.lblProjDesigner.TabIndex = 38
    Me.lblProjDesigner.Text = "Designer:"
    '
    'txtProjNotes
    '
    Me.txtProjNotes.AcceptsReturn = True
    Me.txtProjNotes.BackColor = System.Drawing.SystemColors.Window
    Me.txtProjNotes.Cursor = System.Windows.Forms.Cursors.IBeam
    Me.txtProjNotes.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.txtProjNotes.ForeColor = System.Drawing.SystemColors.WindowText
    Me.txtProjNotes.Location = New System.Drawing.Point(3, 26)
    Me.txtProjNotes.MaxLength = 0
    Me.txtProjNotes.Multiline = True
    Me.txtProjNotes.Name = "txtProjNotes"
    Me.txtProjNotes.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.txtProjNotes.Size = New System.Drawing.Size(254, 137)
    Me.txtProjNotes.TabIndex = 53
    '
    'tlbTools
    '
    Me.tlbTools.AutoSize = False
    Me.tlbTools.Font = New System.Drawing.Font("Tahoma", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
    Me.tlbTools.ImageScalingSize = New System.Drawing.Size(24, 23)
    Me.tlbTools.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tlbbuPrint, Me.tlbbuQuote, Me.tlbbuUndo, Me.tlbbuRecall, Me.tlsSep1, Me.tlbbuNew, Me.tlbsplOpen, Me.tlbbuOpen, Me.tlbbuSaveAs, Me.tlsSep2, Me.tlbbuViewPDF, Me.tlbbuViewLenses, Me.tlbbuViewParts, Me.tlsSep3Standard, Me.tlbbuSetupStandard, Me.tlbdropbuSetupStandard, Me.tlsSep4, Me.tlbdropbuSystemMagX, Me.tlsSep5, Me.tlbdropbuSystemMivanex, Me.tlsSep6, Me.tlbdropbuHelp, Me.tlsSep6a, Me.tlbbuHelp, Me.tlbbuAbout, Me.tlbbuUpdate, Me.tlbbuOptions, Me.tlsSep7, Me.tlbbuEnd, Me.tslabelSystems, Me.tlbLblLogo, Me.tlsSep8})
    Me.tlbTools.Location = New System.Drawing.Point(0, 0)
    Me.tlbTools.Name = "tlbTools"
    Me.tlbTools.Size = New System.Drawing.Size(1033, 47)
    Me.tlbTools.TabIndex = 80
    Me.tlbTools.Text = "ToolStrip1"
    '
    'tlsSep1
    '
    Me.tlsSep1.Name = "tlsSep1"
    Me.tlsSep1.Size = New System.Drawing.Size(6, 47)
    '
    'tlsSep2
    '
    Me.tlsSep2.Name = "tlsSep2"
    Me.tlsSep2.Size = New System.Drawing.Size(6, 47)
    '
    'tlsSep3Standard
    '
    Me.tlsSep3Standard.Name = "tlsSep3Standard"
    Me.tlsSep3Standard.Size = New System.Drawing.Size(6, 47)
    Me.tlsSep3Standard.Visible = False
    '
    'tlsSep4
    '
    Me.tlsSep4.Name = "tlsSep4"
    Me.tlsSep4.Size = New System.Drawing.Size(6, 47)
    '
    'tlsSep5
    '
    Me.tlsSep5.Name = "tlsSep5"
    Me.tlsSep5.Size = New System.Drawing.Size(6, 47)
    '
    'tlsSep6
    '
    Me.tlsSep6.Name = "tlsSep6"
    Me.tlsSep6.Size = New System.Drawing.Size(6, 47)
    '
    'tlsSep6a
    '
    Me.tlsSep6a.Name = "tlsSep6a"
    Me.tlsSep6a.Size = New System.Drawing.Size(6, 47)
    '
    'tlsSep7
    '
    Me.tlsSep7.Name = "tlsSep7"
    Me.tlsSep7.Size = New System.Drawing.Size(6, 47)
    Me.tlsSep7.Visible = False
    '
    'tslabelSystems
    '
    Me.tslabelSystems.Name = "tslabelSystems"
    Me.tslabelSystems.Size = New System.Drawing.Size(0, 44)
    '
    'tlsSep8
    '
    Me.tlsSep8.Name = "tlsSep8"
    Me.tlsSep8.Size = New System.Drawing.Size(6, 47)
    '
    'grdResNET
    '
    Me.grdResNET.AllowUserToAddRows = False
    Me.grdResNET.AllowUserToDeleteRows = False
    DataGridViewCellStyle11.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(235, Byte), Integer))
    Me.grdResNET.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle11
    Me.grdResNET.BackgroundColor = System.Drawing.SystemColors.Control
    Me.grdResNET.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
    Me.grdResNET.Location = New System.Drawing.Point(213, 60)
    Me.grdResNET.Name = "grdResNET"
    Me.grdResNET.ReadOnly = True
    DataGridViewCellStyle12.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
    DataGridViewCellStyle12.BackColor = System.Drawing.SystemColors.Control
    DataGridViewCellStyle12.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    DataGridViewCellStyle12.ForeColor = System.Drawing.SystemColors.WindowText
    DataGridViewCellStyle12.SelectionBackColor = System.Drawing.SystemColors.Highlight
    DataGridViewCellStyle12.SelectionForeColor = System.Drawing.SystemColors.HighlightText
    DataGridViewCellStyle12.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
    Me.grdResNET.RowHeadersDefaultCellStyle = DataGridViewCellStyle12
    Me.grdResNET.RowHeadersWidth = 51
    Me.grdResNET.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
    Me.grdResNET.Size = New System.Drawing.Size(240, 150)
    Me.grdResNET.TabIndex = 50
    '
    'dlgPrintPreviewDialog
    '
    Me.dlgPrintPreviewDialog.AutoScrollMargin = New System.Drawing.Size(0, 0)
    Me.dlgPrintPreviewDialog.AutoScrollMinSize = New System.Drawing.Size(0, 0)
    Me.dlgPrintPreviewDialog.ClientSize = New System.Drawing.Size(398, 298)
    Me.dlgPrintPreviewDialog.Enabled = True
    Me.dlgPrintPreviewDialog.Icon = CType(resources.GetObject("dlgPrintPreviewDialog.Icon"), System.Drawing.Icon)
    Me.dlgPrintPreviewDialog.Name = "dlgPrintPreviewDialog"
    Me.dlgPrintPreviewDialog.Visible = False
    '
    'lblNoGoodResults
    '
    Me.lblNoGoodResults.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
    Me.lblNoGoodResults.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lblNoGoodResults.Location = New System.Drawing.Point(459, 106)
    Me.lblNoGoodResults.Name = "lblNoGoodResults"
    Me.lblNoGoodResults.Size = New System.Drawing.Size(250, 83)
    Me.lblNoGoodResults.TabIndex = 82
    Me.lblNoGoodResults.Text = "No good results so contact Ralvefen"
    '
    'tmrOnTop
    '
    Me.tmrOnTop.Interval = 1000
    '
    'hlpProvider
    '
    Me.hlpProvider.HelpNamespace = "ValteLix.chm"
    '
    'butSendEmail
    '
    Me.butSendEmail.AutoSize = True
    Me.butSendEmail.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
    Me.butSendEmail.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.butSendEmail.Image = CType(resources.GetObject("butSendEmail.Image"), System.Drawing.Image)
    Me.butSendEmail.Location = New System.Drawing.Point(468, 163)
    Me.butSendEmail.Name = "butSendEmail"
    Me.butSendEmail.Size = New System.Drawing.Size(42, 41)
    Me.butSendEmail.TabIndex = 83
    Me.butSendEmail.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
    Me.ToolTip1.SetToolTip(Me.butSendEmail, "Load  email client to request discussion on a custom solution")
    Me.butSendEmail.UseVisualStyleBackColor = True
    '
    'tlbbuPrint
    '
    Me.tlbbuPrint.AutoSize = False
    Me.tlbbuPrint.AutoToolTip = False
    Me.tlbbuPrint.Image = CType(resources.GetObject("tlbbuPrint.Image"), System.Drawing.Image)
    Me.tlbbuPrint.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
    Me.tlbbuPrint.ImageTransparentColor = System.Drawing.Color.Magenta
    Me.tlbbuPrint.Name = "tlbbuPrint"
    Me.tlbbuPrint.Size = New System.Drawing.Size(49, 44)
    Me.tlbbuPrint.Text = "Print"
    Me.tlbbuPrint.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
    Me.tlbbuPrint.ToolTipText = "Print data for current system"
    '
    'tlbbuQuote
    '
    Me.tlbbuQuote.AutoSize = False
    Me.tlbbuQuote.Image = CType(resources.GetObject("tlbbuQuote.Image"), System.Drawing.Image)
    Me.tlbbuQuote.ImageTransparentColor = System.Drawing.Color.Magenta
    Me.tlbbuQuote.Name = "tlbbuQuote"
    Me.tlbbuQuote.Size = New System.Drawing.Size(49, 44)
    Me.tlbbuQuote.Text = "Quote"
    Me.tlbbuQuote.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
    Me.tlbbuQuote.ToolTipText = "Load email client ready to request quotation for current system"
    '
    'tlbbuUndo
    '
    Me.tlbbuUndo.AutoSize = False
    Me.tlbbuUndo.AutoToolTip = False
    Me.tlbbuUndo.Image = CType(resources.GetObject("tlbbuUndo.Image"), System.Drawing.Image)
    Me.tlbbuUndo.ImageTransparentColor = System.Drawing.Color.Magenta
    Me.tlbbuUndo.Name = "tlbbuUndo"
    Me.tlbbuUndo.Size = New System.Drawing.Size(49, 44)
    Me.tlbbuUndo.Text = "Undo"
    Me.tlbbuUndo.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
    Me.tlbbuUndo.ToolTipText = "Undo last action"
    '
    'tlbbuRecall
    '
    Me.tlbbuRecall.AutoSize = False
    Me.tlbbuRecall.AutoToolTip = False
    Me.tlbbuRecall.Image = CType(resources.GetObject("tlbbuRecall.Image"), System.Drawing.Image)
    Me.tlbbuRecall.ImageTransparentColor = System.Drawing.Color.Magenta
    Me.tlbbuRecall.Name = "tlbbuRecall"
    Me.tlbbuRecall.Size = New System.Drawing.Size(49, 44)
    Me.tlbbuRecall.Text = "Recall"
    Me.tlbbuRecall.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
    Me.tlbbuRecall.ToolTipText = "Recall specifications & options used on program load"
    '
    'tlbbuNew
    '
    Me.tlbbuNew.AutoSize = False
    Me.tlbbuNew.AutoToolTip = False
    Me.tlbbuNew.Image = CType(resources.GetObject("tlbbuNew.Image"), System.Drawing.Image)
    Me.tlbbuNew.ImageTransparentColor = System.Drawing.Color.Magenta
    Me.tlbbuNew.Name = "tlbbuNew"
    Me.tlbbuNew.Size = New System.Drawing.Size(49, 44)
    Me.tlbbuNew.Text = "New"
    Me.tlbbuNew.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
    Me.tlbbuNew.ToolTipText = "Create a new project"
    '
    'tlbsplOpen
    '
    Me.tlbsplOpen.Image = CType(resources.GetObject("tlbsplOpen.Image"), System.Drawing.Image)
    Me.tlbsplOpen.ImageTransparentColor = System.Drawing.Color.Magenta
    Me.tlbsplOpen.Name = "tlbsplOpen"
    Me.tlbsplOpen.Size = New System.Drawing.Size(49, 44)
    Me.tlbsplOpen.Text = "Open"
    Me.tlbsplOpen.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
    Me.tlbsplOpen.ToolTipText = "Read an existing specifications file"
    '
    'tlbbuOpen
    '
    Me.tlbbuOpen.AutoSize = False
    Me.tlbbuOpen.AutoToolTip = False
    Me.tlbbuOpen.Enabled = False
    Me.tlbbuOpen.Image = CType(resources.GetObject("tlbbuOpen.Image"), System.Drawing.Image)
    Me.tlbbuOpen.ImageTransparentColor = System.Drawing.Color.Magenta
    Me.tlbbuOpen.Name = "tlbbuOpen"
    Me.tlbbuOpen.Size = New System.Drawing.Size(49, 44)
    Me.tlbbuOpen.Text = "Open"
    Me.tlbbuOpen.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
    Me.tlbbuOpen.ToolTipText = "Read an existing specifications file"
    Me.tlbbuOpen.Visible = False
    '
    'tlbbuSaveAs
    '
    Me.tlbbuSaveAs.AutoSize = False
    Me.tlbbuSaveAs.AutoToolTip = False
    Me.tlbbuSaveAs.Image = CType(resources.GetObject("tlbbuSaveAs.Image"), System.Drawing.Image)
    Me.tlbbuSaveAs.ImageTransparentColor = System.Drawing.Color.Magenta
    Me.tlbbuSaveAs.Name = "tlbbuSaveAs"
    Me.tlbbuSaveAs.Size = New System.Drawing.Size(49, 44)
    Me.tlbbuSaveAs.Text = "SaveAs"
    Me.tlbbuSaveAs.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
    Me.tlbbuSaveAs.ToolTipText = "Save this project to disk"
    '
    'tlbbuViewPDF
    '
    Me.tlbbuViewPDF.AutoSize = False
    Me.tlbbuViewPDF.Image = CType(resources.GetObject("tlbbuViewPDF.Image"), System.Drawing.Image)
    Me.tlbbuViewPDF.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
    Me.tlbbuViewPDF.Name = "tlbbuViewPDF"
    Me.tlbbuViewPDF.Size = New System.Drawing.Size(52, 44)
    Me.tlbbuViewPDF.Text = "View PDF"
    Me.tlbbuViewPDF.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
    Me.tlbbuViewPDF.ToolTipText = "Show datasheet pdf for current lens"
    '
    'tlbbuViewLenses
    '
    Me.tlbbuViewLenses.AutoSize = False
    Me.tlbbuViewLenses.Image = CType(resources.GetObject("tlbbuViewLenses.Image"), System.Drawing.Image)
    Me.tlbbuViewLenses.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
    Me.tlbbuViewLenses.Name = "tlbbuViewLenses"
    Me.tlbbuViewLenses.Size = New System.Drawing.Size(52, 44)
    Me.tlbbuViewLenses.Text = "Lenses"
    Me.tlbbuViewLenses.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
    Me.tlbbuViewLenses.ToolTipText = "Show list of all Ralvefen Machine Vision Lenses"
    '
    'tlbbuViewParts
    '
    Me.tlbbuViewParts.AutoSize = False
    Me.tlbbuViewParts.Image = CType(resources.GetObject("tlbbuViewParts.Image"), System.Drawing.Image)
    Me.tlbbuViewParts.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
    Me.tlbbuViewParts.Name = "tlbbuViewParts"
    Me.tlbbuViewParts.Size = New System.Drawing.Size(52, 44)
    Me.tlbbuViewParts.Text = "Parts"
    Me.tlbbuViewParts.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
    Me.tlbbuViewParts.ToolTipText = "Show list of all Ralvefen Machine Vision Accessories"
    '
    'tlbbuSetupStandard
    '
    Me.tlbbuSetupStandard.AutoSize = False
    Me.tlbbuSetupStandard.Image = CType(resources.GetObject("tlbbuSetupStandard.Image"), System.Drawing.Image)
    Me.tlbbuSetupStandard.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
    Me.tlbbuSetupStandard.ImageTransparentColor = System.Drawing.Color.White
    Me.tlbbuSetupStandard.Name = "tlbbuSetupStandard"
    Me.tlbbuSetupStandard.Size = New System.Drawing.Size(52, 44)
    Me.tlbbuSetupStandard.Text = "Setup"
    Me.tlbbuSetupStandard.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
    Me.tlbbuSetupStandard.ToolTipText = "Setup initial conditions"
    Me.tlbbuSetupStandard.Visible = False
    '
    'tlbdropbuSetupStandard
    '
    Me.tlbdropbuSetupStandard.AutoSize = False
    Me.tlbdropbuSetupStandard.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.toolStripMenuStandardBasic, Me.toolStripMenuStandardSingle})
    Me.tlbdropbuSetupStandard.Image = CType(resources.GetObject("tlbdropbuSetupStandard.Image"), System.Drawing.Image)
    Me.tlbdropbuSetupStandard.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
    Me.tlbdropbuSetupStandard.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
    Me.tlbdropbuSetupStandard.ImageTransparentColor = System.Drawing.Color.Magenta
    Me.tlbdropbuSetupStandard.Name = "tlbdropbuSetupStandard"
    Me.tlbdropbuSetupStandard.Size = New System.Drawing.Size(85, 44)
    Me.tlbdropbuSetupStandard.Text = "Standard"
    Me.tlbdropbuSetupStandard.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
    Me.tlbdropbuSetupStandard.ToolTipText = "standard lens setup: from basics and for a specific lens"
    Me.tlbdropbuSetupStandard.Visible = False
    '
    'toolStripMenuStandardBasic
    '
    Me.toolStripMenuStandardBasic.Name = "toolStripMenuStandardBasic"
    Me.toolStripMenuStandardBasic.ShortcutKeys = CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Alt) _
                Or System.Windows.Forms.Keys.S), System.Windows.Forms.Keys)
    Me.toolStripMenuStandardBasic.Size = New System.Drawing.Size(230, 22)
    Me.toolStripMenuStandardBasic.Text = "Setup from basics"
    Me.toolStripMenuStandardBasic.ToolTipText = "Setup conditions from object/sensor parameters"
    '
    'toolStripMenuStandardSingle
    '
    Me.toolStripMenuStandardSingle.Name = "toolStripMenuStandardSingle"
    Me.toolStripMenuStandardSingle.ShortcutKeys = CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift) _
                Or System.Windows.Forms.Keys.S), System.Windows.Forms.Keys)
    Me.toolStripMenuStandardSingle.Size = New System.Drawing.Size(230, 22)
    Me.toolStripMenuStandardSingle.Text = "Setup specific lens"
    Me.toolStripMenuStandardSingle.ToolTipText = "Setup conditioons to get a specific lens in the solutions"
    '
    'tlbdropbuSystemMagX
    '
    Me.tlbdropbuSystemMagX.AutoSize = False
    Me.tlbdropbuSystemMagX.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem1, Me.ToolStripMenuItem4, Me.ToolStripSeparator9, Me.ToolStripMenuItem6})
    Me.tlbdropbuSystemMagX.Image = CType(resources.GetObject("tlbdropbuSystemMagX.Image"), System.Drawing.Image)
    Me.tlbdropbuSystemMagX.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
    Me.tlbdropbuSystemMagX.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
    Me.tlbdropbuSystemMagX.ImageTransparentColor = System.Drawing.Color.Magenta
    Me.tlbdropbuSystemMagX.Name = "tlbdropbuSystemMagX"
    Me.tlbdropbuSystemMagX.Size = New System.Drawing.Size(85, 44)
    Me.tlbdropbuSystemMagX.Text = "mag.x"
    Me.tlbdropbuSystemMagX.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
    Me.tlbdropbuSystemMagX.ToolTipText = "mag.x setup & configure"
    '
    'ToolStripMenuItem1
    '
    Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
    Me.ToolStripMenuItem1.ShortcutKeys = CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Alt) _
                Or System.Windows.Forms.Keys.M), System.Windows.Forms.Keys)
    Me.ToolStripMenuItem1.Size = New System.Drawing.Size(243, 22)
    Me.ToolStripMenuItem1.Text = "Setup specs for mag.x"
    Me.ToolStripMenuItem1.ToolTipText = "Define specification to get a mag.x solution"
    '
    'ToolStripMenuItem4
    '
    Me.ToolStripMenuItem4.Name = "ToolStripMenuItem4"
    Me.ToolStripMenuItem4.ShortcutKeys = CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift) _
                Or System.Windows.Forms.Keys.M), System.Windows.Forms.Keys)
    Me.ToolStripMenuItem4.Size = New System.Drawing.Size(243, 22)
    Me.ToolStripMenuItem4.Text = "mag.x configurator"
    Me.ToolStripMenuItem4.ToolTipText = "Configure full mag.x system"
    '
    'ToolStripSeparator9
    '
    Me.ToolStripSeparator9.Name = "ToolStripSeparator9"
    Me.ToolStripSeparator9.Size = New System.Drawing.Size(240, 6)
    '
    'ToolStripMenuItem6
    '
    Me.ToolStripMenuItem6.Name = "ToolStripMenuItem6"
    Me.ToolStripMenuItem6.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.L), System.Windows.Forms.Keys)
    Me.ToolStripMenuItem6.Size = New System.Drawing.Size(243, 22)
    Me.ToolStripMenuItem6.Text = "mag.x/Mivanex limits"
    Me.ToolStripMenuItem6.ToolTipText = "Limits on micro inspection systems in the search results"
    '
    'tlbdropbuSystemMivanex
    '
    Me.tlbdropbuSystemMivanex.AutoSize = False
    Me.tlbdropbuSystemMivanex.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
    Me.tlbdropbuSystemMivanex.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem2, Me.ToolStripMenuItem3, Me.ToolStripSeparator8, Me.ToolStripMenuItem5})
    Me.tlbdropbuSystemMivanex.Image = CType(resources.GetObject("tlbdropbuSystemMivanex.Image"), System.Drawing.Image)
    Me.tlbdropbuSystemMivanex.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
    Me.tlbdropbuSystemMivanex.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
    Me.tlbdropbuSystemMivanex.ImageTransparentColor = System.Drawing.Color.Magenta
    Me.tlbdropbuSystemMivanex.Name = "tlbdropbuSystemMivanex"
    Me.tlbdropbuSystemMivanex.Size = New System.Drawing.Size(85, 44)
    Me.tlbdropbuSystemMivanex.Text = "Mivanex"
    Me.tlbdropbuSystemMivanex.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
    Me.tlbdropbuSystemMivanex.ToolTipText = "Mivanex setup & configure"
    '
    'ToolStripMenuItem2
    '
    Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
    Me.ToolStripMenuItem2.ShortcutKeys = CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Alt) _
                Or System.Windows.Forms.Keys.O), System.Windows.Forms.Keys)
    Me.ToolStripMenuItem2.Size = New System.Drawing.Size(245, 22)
    Me.ToolStripMenuItem2.Text = "Setup specs for Mivanex"
    Me.ToolStripMenuItem2.ToolTipText = "Define specification to get an Mivanex solution"
    '
    'ToolStripMenuItem3
    '
    Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
    Me.ToolStripMenuItem3.ShortcutKeys = CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift) _
                Or System.Windows.Forms.Keys.O), System.Windows.Forms.Keys)
    Me.ToolStripMenuItem3.Size = New System.Drawing.Size(245, 22)
    Me.ToolStripMenuItem3.Text = "Mivanex configurator"
    Me.ToolStripMenuItem3.ToolTipText = "Configure full Mivanex system"
    '
    'ToolStripSeparator8
    '
    Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
    Me.ToolStripSeparator8.Size = New System.Drawing.Size(242, 6)
    '
    'ToolStripMenuItem5
    '
    Me.ToolStripMenuItem5.Name = "ToolStripMenuItem5"
    Me.ToolStripMenuItem5.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.L), System.Windows.Forms.Keys)
    Me.ToolStripMenuItem5.Size = New System.Drawing.Size(245, 22)
    Me.ToolStripMenuItem5.Text = "mag.x/Mivanex limits"
    Me.ToolStripMenuItem5.ToolTipText = "Limits on micro inspection systems in the search results"
    '
    'tlbdropbuHelp
    '
    Me.tlbdropbuHelp.AutoSize = False
    Me.tlbdropbuHelp.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
    Me.tlbdropbuHelp.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.HelpToolStripMenuItem, Me.OptionsToolStripMenuItem1, Me.ToolStripSeparator2, Me.UpdateToolStripMenuItem, Me.ToolStripSeparator1, Me.OptionsToolStripMenuItem})
    Me.tlbdropbuHelp.Image = CType(resources.GetObject("tlbdropbuHelp.Image"), System.Drawing.Image)
    Me.tlbdropbuHelp.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
    Me.tlbdropbuHelp.ImageTransparentColor = System.Drawing.Color.Magenta
    Me.tlbdropbuHelp.Name = "tlbdropbuHelp"
    Me.tlbdropbuHelp.Size = New System.Drawing.Size(60, 44)
    Me.tlbdropbuHelp.Text = "Help"
    Me.tlbdropbuHelp.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
    Me.tlbdropbuHelp.ToolTipText = "Help options"
    '
    'HelpToolStripMenuItem
    '
    Me.HelpToolStripMenuItem.Name = "HelpToolStripMenuItem"
    Me.HelpToolStripMenuItem.ShortcutKeys = System.Windows.Forms.Keys.F1
    Me.HelpToolStripMenuItem.Size = New System.Drawing.Size(157, 22)
    Me.HelpToolStripMenuItem.Text = "Help"
    '
    'OptionsToolStripMenuItem1
    '
    Me.OptionsToolStripMenuItem1.Name = "OptionsToolStripMenuItem1"
    Me.OptionsToolStripMenuItem1.Size = New System.Drawing.Size(157, 22)
    Me.OptionsToolStripMenuItem1.Text = "Setup options"
    '
    'ToolStripSeparator2
    '
    Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
    Me.ToolStripSeparator2.Size = New System.Drawing.Size(154, 6)
    '
    'UpdateToolStripMenuItem
    '
    Me.UpdateToolStripMenuItem.Name = "UpdateToolStripMenuItem"
    Me.UpdateToolStripMenuItem.Size = New System.Drawing.Size(157, 22)
    Me.UpdateToolStripMenuItem.Text = "Check for update"
    '
    'ToolStripSeparator1
    '
    Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
    Me.ToolStripSeparator1.Size = New System.Drawing.Size(154, 6)
    '
    'OptionsToolStripMenuItem
    '
    Me.OptionsToolStripMenuItem.Name = "OptionsToolStripMenuItem"
    Me.OptionsToolStripMenuItem.Size = New System.Drawing.Size(157, 22)
    Me.OptionsToolStripMenuItem.Text = "About ValteLix"
    '
    'tlbbuHelp
    '
    Me.tlbbuHelp.AutoSize = False
    Me.tlbbuHelp.Enabled = False
    Me.tlbbuHelp.Image = CType(resources.GetObject("tlbbuHelp.Image"), System.Drawing.Image)
    Me.tlbbuHelp.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
    Me.tlbbuHelp.Name = "tlbbuHelp"
    Me.tlbbuHelp.Size = New System.Drawing.Size(52, 44)
    Me.tlbbuHelp.Text = "Help"
    Me.tlbbuHelp.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
    Me.tlbbuHelp.ToolTipText = "Show ValteLix helpfile"
    Me.tlbbuHelp.Visible = False
    '
    'tlbbuAbout
    '
    Me.tlbbuAbout.AutoSize = False
    Me.tlbbuAbout.Enabled = False
    Me.tlbbuAbout.Image = CType(resources.GetObject("tlbbuAbout.Image"), System.Drawing.Image)
    Me.tlbbuAbout.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
    Me.tlbbuAbout.Name = "tlbbuAbout"
    Me.tlbbuAbout.Size = New System.Drawing.Size(52, 44)
    Me.tlbbuAbout.Text = "About"
    Me.tlbbuAbout.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
    Me.tlbbuAbout.ToolTipText = "About ValteLix & copyright"
    Me.tlbbuAbout.Visible = False
    '
    'tlbbuUpdate
    '
    Me.tlbbuUpdate.AutoSize = False
    Me.tlbbuUpdate.Enabled = False
    Me.tlbbuUpdate.Image = CType(resources.GetObject("tlbbuUpdate.Image"), System.Drawing.Image)
    Me.tlbbuUpdate.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
    Me.tlbbuUpdate.ImageTransparentColor = System.Drawing.Color.Magenta
    Me.tlbbuUpdate.Name = "tlbbuUpdate"
    Me.tlbbuUpdate.Size = New System.Drawing.Size(52, 44)
    Me.tlbbuUpdate.Text = "Update?"
    Me.tlbbuUpdate.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
    Me.tlbbuUpdate.ToolTipText = "Check for available program update"
    Me.tlbbuUpdate.Visible = False
    '
    'tlbbuOptions
    '
    Me.tlbbuOptions.AutoSize = False
    Me.tlbbuOptions.Enabled = False
    Me.tlbbuOptions.Image = CType(resources.GetObject("tlbbuOptions.Image"), System.Drawing.Image)
    Me.tlbbuOptions.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
    Me.tlbbuOptions.ImageTransparentColor = System.Drawing.Color.Magenta
    Me.tlbbuOptions.Name = "tlbbuOptions"
    Me.tlbbuOptions.Size = New System.Drawing.Size(52, 44)
    Me.tlbbuOptions.Text = "Options"
    Me.tlbbuOptions.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
    Me.tlbbuOptions.ToolTipText = "options for ValteLix"
    Me.tlbbuOptions.Visible = False
    '
    'tlbbuEnd
    '
    Me.tlbbuEnd.AutoSize = False
    Me.tlbbuEnd.Font = New System.Drawing.Font("Tahoma", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
    Me.tlbbuEnd.Image = CType(resources.GetObject("tlbbuEnd.Image"), System.Drawing.Image)
    Me.tlbbuEnd.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
    Me.tlbbuEnd.Name = "tlbbuEnd"
    Me.tlbbuEnd.Size = New System.Drawing.Size(52, 44)
    Me.tlbbuEnd.Text = "End"
    Me.tlbbuEnd.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
    Me.tlbbuEnd.ToolTipText = "End program"
    '
    'tlbLblLogo
    '
    Me.tlbLblLogo.AutoSize = False
    Me.tlbLblLogo.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
    Me.tlbLblLogo.Image = CType(resources.GetObject("tlbLblLogo.Image"), System.Drawing.Image)
    Me.tlbLblLogo.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
    Me.tlbLblLogo.IsLink = True
    Me.tlbLblLogo.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
    Me.tlbLblLogo.Margin = New System.Windows.Forms.Padding(10, 1, 0, 2)
    Me.tlbLblLogo.Name = "tlbLblLogo"
    Me.tlbLblLogo.Size = New System.Drawing.Size(163, 44)
    Me.tlbLblLogo.ToolTipText = "Click to visit Machine Vision section of Ralvefen website"
    Me.tlbLblLogo.Visible = False
    '
    'picVignetTest
    '
    Me.picVignetTest.BackColor = System.Drawing.Color.PeachPuff
    Me.picVignetTest.Location = New System.Drawing.Point(675, 6)
    Me.picVignetTest.Margin = New System.Windows.Forms.Padding(2, 3, 19, 8)
    Me.picVignetTest.Name = "picVignetTest"
    Me.picVignetTest.Size = New System.Drawing.Size(325, 286)
    Me.picVignetTest.TabIndex = 90
    Me.picVignetTest.TabStop = False
    Me.picVignetTest.Visible = False
    '
    'picSchematic
    '
    Me.picSchematic.BackColor = System.Drawing.Color.White
    Me.picSchematic.Cursor = System.Windows.Forms.Cursors.Default
    Me.picSchematic.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.picSchematic.ForeColor = System.Drawing.SystemColors.ControlText
    Me.picSchematic.Image = CType(resources.GetObject("picSchematic.Image"), System.Drawing.Image)
    Me.picSchematic.Location = New System.Drawing.Point(6, 6)
    Me.picSchematic.Name = "picSchematic"
    Me.picSchematic.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.picSchematic.Size = New System.Drawing.Size(664, 295)
    Me.picSchematic.TabIndex = 28
    Me.picSchematic.TabStop = False
    '
    'butEmailRFQ
    '
    Me.butEmailRFQ.Anchor = System.Windows.Forms.AnchorStyles.Top
    Me.butEmailRFQ.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.butEmailRFQ.Image = CType(resources.GetObject("butEmailRFQ.Image"), System.Drawing.Image)
    Me.butEmailRFQ.Location = New System.Drawing.Point(356, 4)
    Me.butEmailRFQ.Name = "butEmailRFQ"
    Me.butEmailRFQ.Size = New System.Drawing.Size(43, 42)
    Me.butEmailRFQ.TabIndex = 77
    Me.ToolTip1.SetToolTip(Me.butEmailRFQ, "Load your email client ready to request quotation for current system")
    Me.butEmailRFQ.UseVisualStyleBackColor = True
    Me.butEmailRFQ.Visible = False
    '
    'picPartsDrg
    '
    Me.picPartsDrg.BackColor = System.Drawing.Color.White
    Me.picPartsDrg.Cursor = System.Windows.Forms.Cursors.Default
    Me.picPartsDrg.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.picPartsDrg.ForeColor = System.Drawing.SystemColors.ControlText
    Me.picPartsDrg.Location = New System.Drawing.Point(6, 5)
    Me.picPartsDrg.Name = "picPartsDrg"
    Me.picPartsDrg.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.picPartsDrg.Size = New System.Drawing.Size(555, 61)
    Me.picPartsDrg.TabIndex = 29
    Me.picPartsDrg.TabStop = False
    '
    'picLogoMainDemo
    '
    Me.picLogoMainDemo.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
    Me.picLogoMainDemo.BackColor = System.Drawing.Color.White
    Me.picLogoMainDemo.Cursor = System.Windows.Forms.Cursors.Cross
    Me.picLogoMainDemo.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.picLogoMainDemo.ForeColor = System.Drawing.SystemColors.ControlText
    Me.picLogoMainDemo.Image = CType(resources.GetObject("picLogoMainDemo.Image"), System.Drawing.Image)
    Me.picLogoMainDemo.Location = New System.Drawing.Point(12, 595)
    Me.picLogoMainDemo.Name = "picLogoMainDemo"
    Me.picLogoMainDemo.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.picLogoMainDemo.Size = New System.Drawing.Size(163, 47)
    Me.picLogoMainDemo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
    Me.picLogoMainDemo.TabIndex = 74
    Me.picLogoMainDemo.TabStop = False
    Me.ToolTip1.SetToolTip(Me.picLogoMainDemo, "Click to visit Machine Vision section of Ralvefen website")
    Me.picLogoMainDemo.Visible = False
    '
    'picLogoMain
    '
    Me.picLogoMain.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
    Me.picLogoMain.BackColor = System.Drawing.Color.White
    Me.picLogoMain.Cursor = System.Windows.Forms.Cursors.Cross
    Me.picLogoMain.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.picLogoMain.ForeColor = System.Drawing.SystemColors.ControlText
    Me.picLogoMain.Image = CType(resources.GetObject("picLogoMain.Image"), System.Drawing.Image)
    Me.picLogoMain.Location = New System.Drawing.Point(12, 648)
    Me.picLogoMain.Name = "picLogoMain"
    Me.picLogoMain.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.picLogoMain.Size = New System.Drawing.Size(163, 47)
    Me.picLogoMain.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
    Me.picLogoMain.TabIndex = 41
    Me.picLogoMain.TabStop = False
    Me.ToolTip1.SetToolTip(Me.picLogoMain, "Click to visit Machine Vision section of Ralvefen website")
    '
    'picSchematicSimple
    '
    Me.picSchematicSimple.BackColor = System.Drawing.Color.White
    Me.picSchematicSimple.Cursor = System.Windows.Forms.Cursors.Default
    Me.picSchematicSimple.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.picSchematicSimple.ForeColor = System.Drawing.SystemColors.ControlText
    Me.picSchematicSimple.Image = CType(resources.GetObject("picSchematicSimple.Image"), System.Drawing.Image)
    Me.picSchematicSimple.Location = New System.Drawing.Point(738, 247)
    Me.picSchematicSimple.Name = "picSchematicSimple"
    Me.picSchematicSimple.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.picSchematicSimple.Size = New System.Drawing.Size(664, 238)
    Me.picSchematicSimple.TabIndex = 63
    Me.picSchematicSimple.TabStop = False
    Me.picSchematicSimple.Visible = False
    '
    'picPartsDrgPrint
    '
    Me.picPartsDrgPrint.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
    Me.picPartsDrgPrint.Cursor = System.Windows.Forms.Cursors.Default
    Me.picPartsDrgPrint.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.picPartsDrgPrint.ForeColor = System.Drawing.SystemColors.ControlText
    Me.picPartsDrgPrint.Location = New System.Drawing.Point(371, 216)
    Me.picPartsDrgPrint.Name = "picPartsDrgPrint"
    Me.picPartsDrgPrint.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.picPartsDrgPrint.Size = New System.Drawing.Size(354, 73)
    Me.picPartsDrgPrint.TabIndex = 62
    Me.picPartsDrgPrint.TabStop = False
    Me.ToolTip1.SetToolTip(Me.picPartsDrgPrint, "Schematic of proposed solution")
    Me.picPartsDrgPrint.Visible = False
    '
    'picSchematicOrig
    '
    Me.picSchematicOrig.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
    Me.picSchematicOrig.Cursor = System.Windows.Forms.Cursors.Default
    Me.picSchematicOrig.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.picSchematicOrig.ForeColor = System.Drawing.SystemColors.ControlText
    Me.picSchematicOrig.Image = CType(resources.GetObject("picSchematicOrig.Image"), System.Drawing.Image)
    Me.picSchematicOrig.Location = New System.Drawing.Point(206, 230)
    Me.picSchematicOrig.Name = "picSchematicOrig"
    Me.picSchematicOrig.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.picSchematicOrig.Size = New System.Drawing.Size(441, 185)
    Me.picSchematicOrig.TabIndex = 55
    Me.picSchematicOrig.TabStop = False
    Me.picSchematicOrig.Visible = False
    '
    'picLogoPrint
    '
    Me.picLogoPrint.BackColor = System.Drawing.Color.White
    Me.picLogoPrint.Cursor = System.Windows.Forms.Cursors.Default
    Me.picLogoPrint.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.picLogoPrint.ForeColor = System.Drawing.SystemColors.ControlText
    Me.picLogoPrint.Image = CType(resources.GetObject("picLogoPrint.Image"), System.Drawing.Image)
    Me.picLogoPrint.Location = New System.Drawing.Point(679, 45)
    Me.picLogoPrint.Name = "picLogoPrint"
    Me.picLogoPrint.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.picLogoPrint.Size = New System.Drawing.Size(550, 233)
    Me.picLogoPrint.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
    Me.picLogoPrint.TabIndex = 53
    Me.picLogoPrint.TabStop = False
    Me.picLogoPrint.Visible = False
    '
    'picComp
    '
    Me.picComp.BackColor = System.Drawing.SystemColors.Control
    Me.picComp.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
    Me.picComp.Cursor = System.Windows.Forms.Cursors.Default
    Me.picComp.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.picComp.ForeColor = System.Drawing.SystemColors.ControlText
    Me.picComp.Location = New System.Drawing.Point(610, 66)
    Me.picComp.Name = "picComp"
    Me.picComp.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.picComp.Size = New System.Drawing.Size(37, 37)
    Me.picComp.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
    Me.picComp.TabIndex = 47
    Me.picComp.TabStop = False
    Me.picComp.Visible = False
    '
    'pctMIDABEX_CBDMsg
    '
    Me.pctMIDABEX_CBDMsg.Anchor = System.Windows.Forms.AnchorStyles.Top
    Me.pctMIDABEX_CBDMsg.Cursor = System.Windows.Forms.Cursors.Default
    Me.pctMIDABEX_CBDMsg.Image = CType(resources.GetObject("pctMIDABEX_CBDMsg.Image"), System.Drawing.Image)
    Me.pctMIDABEX_CBDMsg.Location = New System.Drawing.Point(213, 351)
    Me.pctMIDABEX_CBDMsg.Name = "pctMIDABEX_CBDMsg"
    Me.pctMIDABEX_CBDMsg.Size = New System.Drawing.Size(640, 270)
    Me.pctMIDABEX_CBDMsg.TabIndex = 77
    Me.pctMIDABEX_CBDMsg.TabStop = False
    Me.pctMIDABEX_CBDMsg.Visible = False
    '
    'frmMain
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 14.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.BackColor = System.Drawing.SystemColors.Control
    Me.ClientSize = New System.Drawing.Size(1033, 798)
    Me.Controls.Add(Me.butSendEmail)
    Me.Controls.Add(Me.lblNoGoodResults)
    Me.Controls.Add(Me.grdResNET)
    Me.Controls.Add(Me.tlbTools)
    Me.Controls.Add(Me.tabDrgsNet)
    Me.Controls.Add(Me.tabSetupNET)
    Me.Controls.Add(Me.picSchematicSimple)
    Me.Controls.Add(Me.picPartsDrgPrint)
    Me.Controls.Add(Me.picSchematicOrig)
    Me.Controls.Add(Me.picLogoPrint)
    Me.Controls.Add(Me.picComp)
    Me.Controls.Add(Me.pctMIDABEX_CBDMsg)
    Me.Cursor = System.Windows.Forms.Cursors.Default
    Me.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.hlpProvider.SetHelpKeyword(Me, "IntroductiontoValteLix.htm")
    Me.hlpProvider.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.Topic)
    Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
    Me.KeyPreview = True
    Me.Location = New System.Drawing.Point(189, 145)
    Me.MinimumSize = New System.Drawing.Size(975, 785)
    Me.Name = "frmMain"
    Me.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.hlpProvider.SetShowHelp(Me, True)
    Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
    Me.Tag = "Main"
    Me.Text = "ValteLix: CCD Lens selector"
    CType(Me.chkResShowCols, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.fraTab, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.lbl, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.lblCyneTia, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.lblRESOpt, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.lblSpec, System.ComponentModel.ISupportInitialize).EndInit()
    Me.tabSetupNET.ResumeLayout(False)
    Me.TabPage1.ResumeLayout(False)
    Me.TabPage1.PerformLayout()
    CType(Me.tbarSpecCongVal, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.tbarSpecObjSize, System.ComponentModel.ISupportInitialize).EndInit()
    Me.fraLINOCameraBodyCust.ResumeLayout(False)
    Me.fraLINOCameraBodyCust.PerformLayout()
    Me.fraSpecImgSizeCustom.ResumeLayout(False)
    Me.fraSpecImgSizeCustom.PerformLayout()
    Me.TabPage2.ResumeLayout(False)
    Me.TabPage2.PerformLayout()
    Me.fraResDOF.ResumeLayout(False)
    Me.fraResDOF.PerformLayout()
    Me.tabDrgsNet.ResumeLayout(False)
    Me.tabDrgPage1.ResumeLayout(False)
    Me.tabDrgPage2.ResumeLayout(False)
    CType(Me.grdCostsNET, System.ComponentModel.ISupportInitialize).EndInit()
    Me.fraDataOne.ResumeLayout(False)
    Me.fraDataOne.PerformLayout()
    Me.tabDrgPage3.ResumeLayout(False)
    Me.fraNotes.ResumeLayout(False)
    Me.fraNotes.PerformLayout()
    Me.tlbTools.ResumeLayout(False)
    Me.tlbTools.PerformLayout()
    CType(Me.grdResNET, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.picVignetTest, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.picSchematic, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.picPartsDrg, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.picLogoMainDemo, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.picLogoMain, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.picSchematicSimple, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.picPartsDrgPrint, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.picSchematicOrig, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.picLogoPrint, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.picComp, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.pctMIDABEX_CBDMsg, System.ComponentModel.ISupportInitialize).EndInit()
    Me.ResumeLayout(False)
    Me.PerformLayout()

  End Sub
#End Region 
End Class
