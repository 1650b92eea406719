<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
	Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
	End Sub
	'Form overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
	Public ToolTip1 As System.Windows.Forms.ToolTip
	Public WithEvents imlToolbar As System.Windows.Forms.ImageList
	Public WithEvents pctLINOS_CBDMsg As System.Windows.Forms.PictureBox
	Public WithEvents picSchematicSimple As System.Windows.Forms.PictureBox
	Public WithEvents picPartsDrgPrint As System.Windows.Forms.PictureBox
	Public WithEvents picSchematicOrig As System.Windows.Forms.PictureBox
	Public WithEvents picLogoPrint As System.Windows.Forms.PictureBox
	Public dlgFileOpen As System.Windows.Forms.OpenFileDialog
	Public dlgFileSave As System.Windows.Forms.SaveFileDialog
	Public cmdFontDialog As System.Windows.Forms.FontDialog
	Public cmdFilePrintColor As System.Windows.Forms.ColorDialog
	Public dlgPrintDialog As System.Windows.Forms.PrintDialog
	Public WithEvents picComp As System.Windows.Forms.PictureBox
	Public WithEvents imlComps As System.Windows.Forms.ImageList
	Public WithEvents pctMIDABEX_CBDMsg As System.Windows.Forms.PictureBox
	Public WithEvents chkResShowCols As Microsoft.VisualBasic.Compatibility.VB6.CheckBoxArray
	Public WithEvents fraTab As Microsoft.VisualBasic.Compatibility.VB6.GroupBoxArray
	Public WithEvents lbl As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
	Public WithEvents lblCyneTia As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
	Public WithEvents lblRESOpt As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
	Public WithEvents lblSpec As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
	Public WithEvents tabSetupNET As System.Windows.Forms.TabControl
	Public WithEvents TabPage1 As System.Windows.Forms.TabPage
	Public WithEvents TabPage2 As System.Windows.Forms.TabPage
	Public WithEvents picLogoMain As System.Windows.Forms.PictureBox
	Public WithEvents tabDrgsNet As System.Windows.Forms.TabControl
	Public WithEvents tabDrgPage1 As System.Windows.Forms.TabPage
	Public WithEvents tabDrgPage2 As System.Windows.Forms.TabPage
	Public WithEvents tabDrgPage3 As System.Windows.Forms.TabPage
	Public WithEvents picSchematic As System.Windows.Forms.PictureBox
	Public WithEvents fraDataOne As System.Windows.Forms.Panel
	Public WithEvents lblDataOne As System.Windows.Forms.Label
	Public WithEvents picPartsDrg As System.Windows.Forms.PictureBox
	Public WithEvents fraNotes As System.Windows.Forms.Panel
	Public WithEvents txtProjNotes As System.Windows.Forms.TextBox
	Public WithEvents tlbTools As System.Windows.Forms.ToolStrip
	Public WithEvents tlbbuPrint As System.Windows.Forms.ToolStripButton
	Public WithEvents tlbbuUndo As System.Windows.Forms.ToolStripButton
	Public WithEvents tlbbuRecall As System.Windows.Forms.ToolStripButton
	Public WithEvents tlsSep1 As System.Windows.Forms.ToolStripSeparator
	Public WithEvents tlbbuOpen As System.Windows.Forms.ToolStripButton
	Public WithEvents tlbbuSaveAs As System.Windows.Forms.ToolStripButton
	Public WithEvents tlsSep2 As System.Windows.Forms.ToolStripSeparator
	Public WithEvents tlbbuViewPDF As System.Windows.Forms.ToolStripButton
	Public WithEvents tlbbuViewLenses As System.Windows.Forms.ToolStripButton
	Public WithEvents tlsSep6 As System.Windows.Forms.ToolStripSeparator
	Public WithEvents tlbbuAbout As System.Windows.Forms.ToolStripButton
	Public WithEvents tlbbuHelp As System.Windows.Forms.ToolStripButton
	Public WithEvents tlsSep7 As System.Windows.Forms.ToolStripSeparator
	Public WithEvents tlbbuEnd As System.Windows.Forms.ToolStripButton
	Public WithEvents grdCostsNET As System.Windows.Forms.DataGridView
	Public WithEvents hscrPartsDrg As System.Windows.Forms.HScrollBar
	Public WithEvents cmbSpecObjType As System.Windows.Forms.ComboBox
	Public WithEvents lstLINOCameraAdapter As System.Windows.Forms.ListBox
	Public WithEvents fraLINOCameraBodyCust As System.Windows.Forms.GroupBox
	Public WithEvents txtLINOCameraBodyCustVal As System.Windows.Forms.TextBox
	Public WithEvents cmbSpecImgSize As System.Windows.Forms.ComboBox
	Public WithEvents cmbSpecObjSizeDim As System.Windows.Forms.ComboBox
	Public WithEvents cmbSpecCong As System.Windows.Forms.ComboBox
	Public WithEvents txtSpecCongVal As System.Windows.Forms.TextBox
	Public WithEvents txtSpecObjSizeVal As System.Windows.Forms.TextBox
	Public WithEvents fraSpecImgSizeCustom As System.Windows.Forms.GroupBox
	Public WithEvents txtSpecImgSizeCustWidth As System.Windows.Forms.TextBox
	Public WithEvents chkSpecImgSizeLineSensor As System.Windows.Forms.CheckBox
	Public WithEvents txtSpecImgSizeCustHeight As System.Windows.Forms.TextBox
	Public WithEvents lblSpecImgSizeCustWidth As System.Windows.Forms.Label
	Public WithEvents lblSpecImgSizeCustHeight As System.Windows.Forms.Label
	Public WithEvents _lblSpec_4 As System.Windows.Forms.Label
	Public WithEvents _lblSpec_0 As System.Windows.Forms.Label
	Public WithEvents _lblSpec_1 As System.Windows.Forms.Label
	Public WithEvents _lblSpec_2 As System.Windows.Forms.Label
	Public WithEvents cmbResOptNosSolnsExtra As System.Windows.Forms.ComboBox
	Public WithEvents cmbResOptMagScale As System.Windows.Forms.ComboBox
	Public WithEvents chkResShowUSAParts As System.Windows.Forms.CheckBox
	Public WithEvents cmbResOptEFL As System.Windows.Forms.ComboBox
	Public WithEvents _chkResShowCols_3 As System.Windows.Forms.CheckBox
	Public WithEvents _chkResShowCols_2 As System.Windows.Forms.CheckBox
	Public WithEvents _chkResShowCols_1 As System.Windows.Forms.CheckBox
	Public WithEvents _chkResShowCols_0 As System.Windows.Forms.CheckBox
	Public WithEvents chkResShowAllExt As System.Windows.Forms.CheckBox
	Public WithEvents fraResDOF As System.Windows.Forms.GroupBox
	Public WithEvents cmbResOptDoFFn As System.Windows.Forms.ComboBox
	Public WithEvents cmbSpecCofC As System.Windows.Forms.ComboBox
	Public WithEvents _lbl_2 As System.Windows.Forms.Label
	Public WithEvents _lbl_0 As System.Windows.Forms.Label
	Public WithEvents _lbl_1 As System.Windows.Forms.Label
	Public WithEvents _lblRESOpt_4 As System.Windows.Forms.Label
	Public WithEvents _lblRESOpt_3 As System.Windows.Forms.Label
	Public WithEvents _lblRESOpt_0 As System.Windows.Forms.Label
	Public WithEvents _lblRESOpt_2 As System.Windows.Forms.Label
	Public WithEvents _lblRESOpt_1 As System.Windows.Forms.Label
	Public WithEvents grdResNET As System.Windows.Forms.DataGridView
	Private WithEvents prnPrintDocument As System.Drawing.Printing.PrintDocument
	Private WithEvents dlgPrintPreviewDialog As System.Windows.Forms.PrintPreviewDialog
	Public WithEvents tbarSpecObjSize As System.Windows.Forms.TrackBar
	Public WithEvents lblProjDesigner As System.Windows.Forms.Label
	Public WithEvents txtProjDesigner As System.Windows.Forms.TextBox
	Public WithEvents comCameraData As System.Windows.Forms.Button
	Public WithEvents cmbCameraType As System.Windows.Forms.ComboBox
	Public WithEvents tlbbuNew As System.Windows.Forms.ToolStripButton
	Public WithEvents tlbbuViewParts As System.Windows.Forms.ToolStripButton
	Public WithEvents lblSpecCofC As System.Windows.Forms.Label
	Public WithEvents tbarSpecCongVal As System.Windows.Forms.TrackBar
	Public WithEvents tlbsplOpen As System.Windows.Forms.ToolStripSplitButton
    Public WithEvents tslabelSystems As System.Windows.Forms.ToolStripLabel
	Public WithEvents lblNoGoodResults As System.Windows.Forms.Label
	Public WithEvents butSendEmail As System.Windows.Forms.Button
	Public WithEvents grdCostCol0 As System.Windows.Forms.DataGridViewTextBoxColumn
	Public WithEvents grdCostCol1 As System.Windows.Forms.DataGridViewTextBoxColumn
	Public WithEvents grdCostCol2 As System.Windows.Forms.DataGridViewTextBoxColumn
	Public WithEvents grdCostCol3 As System.Windows.Forms.DataGridViewTextBoxColumn
	Public WithEvents grdCostCol4 As System.Windows.Forms.DataGridViewLinkColumn
	Public WithEvents chkSummaryShow As System.Windows.Forms.CheckBox
	Public WithEvents cmbSummarySolidModel As System.Windows.Forms.ComboBox
	Public WithEvents butEmailRFQ As System.Windows.Forms.Button
    Public WithEvents tlbbuQuote As System.Windows.Forms.ToolStripButton
    Public WithEvents lblResOptMagScale As System.Windows.Forms.Label
    Public WithEvents chkResLensFlag_Redundant As System.Windows.Forms.CheckBox
    Public WithEvents chkResLensFlag_Prism As System.Windows.Forms.CheckBox
    Public WithEvents chkResLensFlag_NIR As System.Windows.Forms.CheckBox
    Public WithEvents chkResLensFlag_Standard As System.Windows.Forms.CheckBox
    Public WithEvents lblResLensTypes As System.Windows.Forms.Label
    Public WithEvents lblSpecImgSizeCustHeight_ As System.Windows.Forms.Label
    Public WithEvents lblSpecImgSizeCustWidth_ As System.Windows.Forms.Label
    Public WithEvents tmrOnTop As System.Windows.Forms.Timer
    Public WithEvents txtSpecCofCCustom As System.Windows.Forms.TextBox
    Public WithEvents tlbbuUpdate As System.Windows.Forms.ToolStripButton
    Public WithEvents chkResFocusTypeFlag_FocusUnit As System.Windows.Forms.CheckBox
    Public WithEvents lblResFocusTypes As System.Windows.Forms.Label
    Public WithEvents hlpProvider As System.Windows.Forms.HelpProvider
    Public WithEvents tlbLblLogo As System.Windows.Forms.ToolStripLabel
    Public WithEvents tlsSep8 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents tlbdropbuSystemMagX As System.Windows.Forms.ToolStripDropDownButton
    Public WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents tlbdropbuSystemMivanex As System.Windows.Forms.ToolStripDropDownButton
    Public WithEvents tlsSep4 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents ToolStripMenuItem4 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents ToolStripMenuItem3 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents tlsSep5 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents chkResOptHEFLOffset As System.Windows.Forms.CheckBox
    Public WithEvents ToolStripSeparator9 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents ToolStripMenuItem6 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents ToolStripSeparator8 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents ToolStripMenuItem5 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents picLogoMainDemo As System.Windows.Forms.PictureBox
    Public WithEvents chkPDFPreview As System.Windows.Forms.CheckBox
    Public WithEvents tlsSep3Standard As System.Windows.Forms.ToolStripSeparator
    Public WithEvents chkResLensFlag_YYY As System.Windows.Forms.CheckBox
    Public WithEvents chkResLensFlag_XXX As System.Windows.Forms.CheckBox
    Public WithEvents chkResLensFlag_Azimuth As System.Windows.Forms.CheckBox
    Public WithEvents chkResLensFlag_Metal As System.Windows.Forms.CheckBox
    Public WithEvents tlbbuSetupStandard As System.Windows.Forms.ToolStripButton
    Public WithEvents tlbdropbuSetupStandard As System.Windows.Forms.ToolStripDropDownButton
    Public WithEvents toolStripMenuStandardBasic As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents toolStripMenuStandardSingle As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents folderBrowserDialog As System.Windows.Forms.FolderBrowserDialog
    Public WithEvents tlbbuOptions As System.Windows.Forms.ToolStripButton
    Public WithEvents picVignetTest As System.Windows.Forms.PictureBox
    Public WithEvents tlbdropbuHelp As System.Windows.Forms.ToolStripDropDownButton
    Public WithEvents tlsSep6a As System.Windows.Forms.ToolStripSeparator
    Public WithEvents HelpToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents OptionsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents UpdateToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents OptionsToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
#End Region

	Private m_BitmapSch As System.Drawing.Bitmap
	Private m_BitmapPartsDrg As System.Drawing.Bitmap
	Private m_BitmapCBD As System.Drawing.Bitmap
	Private m_BitmapVignetTest As System.Drawing.Bitmap
	Private mbDuringLoad As Boolean = False
	Private mbDuringGridFill As Boolean = False
	Private mnSelectedSys As Short
	Private mbShowColType(3) As Boolean
	Private mbShowCostGrd As Boolean
	Private mcCMD As New CCommonDialog
	Private mcFileMenu As New CFileMenu
	Private mcPrinter As New cPrinterAPI
	Private msSpecCongRefVal As Single
	Private msSpecCongRefValBkup As Single
	Private mnSpecCongSldVal As Short
	Private mnSpecCongSldValBkup As Short
	Private msSpecObjSizeRefVal(1) As Single
	Private msSpecObjSizeRefValBkup(1) As Single
	Private mnSpecObjSizeSldVal(1) As Short
	Private mnSpecObjSizeSldValBkup(1) As Short
	Private mbHideSpecs As Boolean
	Private mbHideSpread As Boolean
	Private mbHideSysTab As Boolean
	Private mszSelectedSysCode As String = ""
	Private mszSelectedSysCodeShort As String = ""
	Private mchildFrmPreviewPDF As frmPDFPreview
	Private mbShowPreview As Boolean = False
	Private mnPageToPrint As Integer
	Private Const PIC_FOR_PRINT_HGT As Short = 275
	Private Const PIC_FOR_PRINT_WDTH As Short = 825
	Private mnVideoState As Short = 0
	Private Const DEMO_MODE_KEY As Integer = 113
	' Lens family for a preview with no selected system: no family, so no family brochure.
	Private Const PDF_UNKNOWN_FAMILY_NEG_1 As Short = -1
End Class
