' Declares the designer-generated part of a Windows Forms window: its list boxes, check boxes,
' labels, table layout panels, toolbar buttons, a combo box and a tab control holding a picture
' box and a data grid. It also holds the form's private state fields and unit and quantity
' constants. The constructor builds every control through InitializeComponent. Dispose releases
' the component container and then always passes on to the base form.
Option Explicit On
Imports Microsoft.VisualBasic.ControlChars
Imports Microsoft.VisualBasic.FileIO
Imports System.Environment

Imports Models3DMultiple
Imports CoreDataObjects
Imports DesignObjects
Imports MivanexDrgObjects
Imports frmWindow.frmConfigurationWindow
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmMivanexConfiguration
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' InitializeComponent must run first, because every control field below is Nothing until it
    ''' does; any constructor code that touches a control has to come after this call.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes MyBase.Dispose run even if disposing the container throws, so
        ' the base form still releases its handle and child controls.
        Try
            ' disposing is False when the call comes from the finalizer, and then managed objects
            ' are left alone; AndAlso short-circuits, so a container that was never created is
            ' skipped without a null reference.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    ''' <summary>
    ''' Container for designer-created components; it may stay Nothing, which is why Dispose checks
    ''' it before use.
    ''' </summary>
    Private components As System.ComponentModel.IContainer
    ''' <summary>
    ''' WithEvents lets methods with Handles clauses attach to these controls; assigning a new
    ''' instance to one of these fields moves its handlers to the new instance.
    ''' </summary>
    Friend WithEvents lstLvl4LF_Types As System.Windows.Forms.ListBox
    Friend WithEvents lblLvl4LF_Caption As System.Windows.Forms.Label
    Friend WithEvents lblLvl4LF_Access As System.Windows.Forms.Label
    Friend WithEvents chkLvl4LF_RingLight As System.Windows.Forms.CheckBox
    Friend WithEvents tabLayPnlLvl5LL As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents chkLvl5LL_RingLight As System.Windows.Forms.CheckBox
    Friend WithEvents lstLvl5LL_Types As System.Windows.Forms.ListBox
    Friend WithEvents lblLvl5LL_Caption As System.Windows.Forms.Label
    Friend WithEvents lblLvl5LL_Access As System.Windows.Forms.Label
    Friend WithEvents tabLayPnlSysLightCoax As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents tlbbuRedo As System.Windows.Forms.ToolStripButton
    Friend WithEvents lstLvl2CT_TypesBr1 As System.Windows.Forms.ListBox
    Friend WithEvents tabResults As System.Windows.Forms.TabControl
    Friend WithEvents tabResultsDrg As System.Windows.Forms.TabPage
    Friend WithEvents tabResultsCompList As System.Windows.Forms.TabPage
    Friend WithEvents picDrawing As System.Windows.Forms.PictureBox
    Friend WithEvents grdPartsList As System.Windows.Forms.DataGridView
    Friend WithEvents tabLayPnlSelSystem As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents lblSelSystemOverallBr1 As System.Windows.Forms.Label
    Friend WithEvents lblSelSystemBr2 As System.Windows.Forms.Label
    Friend WithEvents lblSelSystemOverallBr2 As System.Windows.Forms.Label
    Friend WithEvents lblSelSystemBr1 As System.Windows.Forms.Label
    Friend WithEvents tabLayPnlMain As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents lstConfigTypeLighting As System.Windows.Forms.ListBox
    Friend WithEvents lstConfigTypeLayout As System.Windows.Forms.ListBox
    Friend WithEvents lstConfigTypeAnalysis As System.Windows.Forms.ListBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents grdCostCol0 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents grdCostCol1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents grdCostCol2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents grdCostCol3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents grdCostCol4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents chkLvl3ZM_AccessMirrorCubeLR As System.Windows.Forms.CheckBox
    Friend WithEvents chkLvl2CT_AccessMirrorCubeLR As System.Windows.Forms.CheckBox
    Friend WithEvents lblSelSystemImageRevBr2 As System.Windows.Forms.Label
    Friend WithEvents chkLvl5LL_MirrorCube As System.Windows.Forms.CheckBox
    Friend WithEvents lblSelSystemImageRevBr1 As System.Windows.Forms.Label
    Friend WithEvents chkSysLight_LEDPrismCoax As System.Windows.Forms.CheckBox
    Friend WithEvents lstSysLight_FiberSourceCoax As System.Windows.Forms.ListBox
    Friend WithEvents chkSysLight_FiberPolariserCoax As System.Windows.Forms.CheckBox
    Friend WithEvents lstSysLight_FormatCoax As System.Windows.Forms.ListBox
    Friend WithEvents lblSysLight_NoteCoax As System.Windows.Forms.Label
    Friend WithEvents lblSysLight_StandardPartsCoax As System.Windows.Forms.Label
    Friend WithEvents tabLayPnlSysCtrl As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents lblSysCtrlCaption_Zoom As System.Windows.Forms.Label
    Friend WithEvents lstSysCtrlUnit As System.Windows.Forms.ListBox
    Friend WithEvents lstSysCtrlUnit_Zoom As System.Windows.Forms.ListBox
    Friend WithEvents lblSysCtrlCaption As System.Windows.Forms.Label
    Friend WithEvents lstSysCtrlPowerCord As System.Windows.Forms.ListBox
    Friend WithEvents lstSysCtrlPowerCord_Zoom As System.Windows.Forms.ListBox
    Friend WithEvents lblSysCtrlStandard As System.Windows.Forms.Label
    Friend WithEvents tabLayPnlSysMisc As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents chkSysMisc_X95Stand As System.Windows.Forms.CheckBox
    Friend WithEvents lblSysMiscCaption As System.Windows.Forms.Label
    Friend WithEvents tlbbuQuote As System.Windows.Forms.ToolStripButton
    Friend WithEvents chkSysLight_UserSuppliedKitCoax As System.Windows.Forms.CheckBox
    Friend WithEvents tlbbuExcel As System.Windows.Forms.ToolStripButton
    Friend WithEvents tabOptionsSysLightRing As System.Windows.Forms.TabPage
    Friend WithEvents tabLayPnlSysLightRing As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents chkSysLight_UserSuppliedKitRing As System.Windows.Forms.CheckBox
    Friend WithEvents lblSysLight_NoteRing As System.Windows.Forms.Label
    Friend WithEvents lstSysLight_FormatRing As System.Windows.Forms.ListBox
    Friend WithEvents lstSysLight_FiberSourceRing As System.Windows.Forms.ListBox
    Friend WithEvents lblSysLight_StandardPartsRing As System.Windows.Forms.Label
    Friend WithEvents chkLvl4LF_TunableLensFocusModule As System.Windows.Forms.CheckBox
    Friend WithEvents lblLvl2CT_TubeClampNotes As System.Windows.Forms.Label
    Friend WithEvents tlbbuNewConfig As System.Windows.Forms.ToolStripButton
    Friend WithEvents cmbDrgShowInSpread As System.Windows.Forms.ComboBox
    Friend WithEvents comLvl4LF_TunableLensFocusModule As System.Windows.Forms.Button

#Region " Private Vars"

    Private mbUpdate As Boolean = False '...the drawing part of the DataCheck Proc is under way
    Private mnState As Short = 0 '...0 = nothing, 1=new drg, 2=edit existing drg
    Private mlSystem As Long '...holds furlong uid number for the system
    ''' <summary>
    ''' Nothing until assigned; while set, this GDI+ Bitmap holds image memory outside the managed
    ''' heap.
    ''' </summary>
    Private m_BitmapPartsDrg As Bitmap '...drawing bit map
    ''' <summary>
    ''' Declared without bounds, so the array is Nothing until a ReDim sizes it; check for Nothing
    ''' before reading Length or UBound.
    ''' </summary>
    Private mt3DModels() As Model3DInfo
    ''' <summary>
    ''' Created here, so it is not Nothing once the form is constructed; a VB Collection is 1-based,
    ''' so its first item is at index 1.
    ''' </summary>
    Private mcol3DModels As Collection = New Collection

#End Region

#Region " Inits"
    ''' <summary>
    ''' Quantity multipliers for one or two of an item, named so that counts are not bare numbers.
    ''' </summary>
    Private Const QUANT_1X As Integer = 1
    Private Const QUANT_2X As Integer = 2
    ''' <summary>
    ''' Multiply grams by this to get ounces, e.g. 500 g × 0.03527399 ≈ 17.637 oz; multiply that by
    ''' OZ_TO_LB for pounds, 17.637 × 0.0625 ≈ 1.102 lb.
    ''' </summary>
    Private Const GRAM_TO_OZ As Single = 0.03527399
    ''' <summary>
    ''' 0.0625 is exactly 1/16, the inverse of LB_TO_OZ, and both are powers of two, so 2 lb × 16 =
    ''' 32 oz and 32 × 0.0625 = 2 lb round-trip without rounding error.
    ''' </summary>
    Private Const OZ_TO_LB As Single = 0.0625
    Private Const LB_TO_OZ As Single = 16

    ''' <summary>
    ''' Names the value True for use as a flag argument; as a compile-time constant it cannot change
    ''' at run time.
    ''' </summary>
    Private Const UPDATE_GRAPHICS_ONLY As Boolean = True
#End Region

End Class
