' Builds the candidate part lists for each optical level, picks a default part number for each
' level from the current analysis, lighting, zoom and motor settings, and fills UI list boxes and
' labels with part numbers passed through Customisation.CustomPartNos_UIOnly. Each default is
' chosen from a level's collection and committed through DefaultRefreshPartFromCol, so a
' collection has to be rebuilt for the current configuration before its default is set. It also
' draws the system diagram, either to a bitmap for a PictureBox or into a caller's print Graphics.
' Analysis and lighting changes are coupled: each change backs up the system, adjusts the other
' setting to match, and then resyncs the level 4 parts and the form controls.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System.Drawing
Imports System.Drawing.Printing
Imports System.Drawing.Imaging
Imports System.Drawing.Text.TextRenderingHint
Imports System.Math

Partial Module SystemMivanexConfiguration
#Region "Parts List"
    ''' <summary>
    ''' Part numbers are kept as strings because they are used directly as collection keys and as
    ''' list items. The GR1 to GR5 prefixes follow the levels the setup methods below fill.
    ''' </summary>
    Private Const OPTM_GR1_CAMADAPT_F As String = "25-60-24-000"
    Private Const OPTM_GR1_CAMADAPT_C As String = "35-08-70-000"

    Private Const OPTM_GR2_CAMTUBE_0_4x As String = "35-08-00-000"
    Private Const OPTM_GR3_ZOOMMOD_7_1_MANUAL As String = "35-31-10-000"
    Private Const OPTM_GR3_ZOOMMOD_7_1_MANUAL_DETENT As String = "35-31-40-000"
    Private Const OPTM_GR3_ZOOMMOD_7_1_STEPPER As String = "35-31-60-000"
    Private Const OPTM_GR3_ZOOMMOD_12_1_MANUAL As String = "35-41-10-000"
    Private Const OPTM_GR3_ZOOMMOD_12_1_MANUAL_DETENT As String = "35-41-40-000"
    Private Const OPTM_GR3_ZOOMMOD_12_1_STEPPER As String = "35-41-60-000"

    Private Const OPTM_GR4_LFMOD_15MMFOCUS_MANUAL As String = "35-03-10-000"
    Private Const OPTM_GR4_LFMOD_15MMFOCUS_STEPPER As String = "35-03-30-000"
    Private Const OPTM_GR4_LFMOD_BASIC As String = "35-01-00-000"
    Private Const OPTM_GR4_LFMOD_COAXILLUM As String = "35-04-00-000"
    Private Const OPTM_GR4_LFMOD_COAXILLUM_ANALYZER As String = "35-04-03-000"
    Private Const OPTM_GR4_LFMOD_COAXILLUM_5MMFOCUS_MANUAL As String = "35-04-10-000"
    Private Const OPTM_GR4_LFMOD_COAXILLUM_ANALYZER_5MMFOCUS_MANUAL As String = "35-04-13-000"
    Private Const OPTM_GR4_LFMOD_COAXILLUM_5MMFOCUS_STEPPER As String = "35-04-30-000"
    Private Const OPTM_GR4_LFMOD_COAXILLUM_ANALYZER_5MMFOCUS_STEPPER As String = "35-04-33-000"

    Private Const OPTM_GR5_LENS_0_4x As String = "35-00-11-000"
    Private Const OPTM_GR5_LENS_0_5x As String = "35-00-10-000"
    Private Const OPTM_GR5_LENS_0_67x As String = "35-00-09-000"
    Private Const OPTM_GR5_LENS_1_25x As String = "35-00-06-000"
    Private Const OPTM_GR5_LENS_1_43x As String = "35-00-05-000"
    Private Const OPTM_GR5_LENS_1_67x As String = "35-00-04-000"
    Private Const OPTM_GR5_LENS_2_0x As String = "35-00-03-000"
    Private Const OPTM_GR5_LENS_3_0x As String = "35-00-01-000"
    Private Const OPTM_GR5_LENS_4_0x As String = "35-00-02-000"
    Private Const OPTM_GR5_LENS_LWD_APO_10x As String = "28-21-10-000"
    Private Const OPTM_GR5_LENS_LWD_HIRES_5x As String = "28-20-44-000"
    Private Const OPTM_GR5_LENS_LWD_HIRES_10x As String = "28-20-45-000"
    Private Const OPTM_GR5_LENS_LWD_HIRES_20x As String = "28-20-46-000"

    ''' <summary>
    ''' Lighting and controller part numbers are not put in any level collection; they only appear
    ''' in control texts built by the SetupCtrls methods.
    ''' </summary>
    Private Const MIVANEX_LIGHT_COAX_LED_90deg As String = "29-69-13-000"
    Private Const MIVANEX_LIGHT_COAX_HALO_POLARISER As String = "29-69-02-000"
    Private Const MIVANEX_LIGHT_FIBRE_HALO_SOURCE_110V As String = "29-60-83-000"
    Private Const MIVANEX_LIGHT_FIBRE_HALO_SOURCE_220V As String = "29-60-84-000"
    Private Const MIVANEX_LIGHT_FIBRE_LED_SOURCE As String = "35-07-35-000"

    Private Const MIVANEX_CONTROL_POWER As String = "35-05-20-000"

    Private Const MIVANEX_CONTROL_CORD_USA As String = "30-17-37-000"
    Private Const MIVANEX_CONTROL_CORD_EU As String = "30-17-36-000"
    Private Const MIVANEX_CONTROL_CORD_UK As String = "30-17-33-000"

#End Region

#Region "Set Up Collections"
    ''' <summary>
    ''' Rebuilds the level 4 candidate list only when it is empty or bOverRide is set, so callers
    ''' must pass True after changing analysis or lighting, or the old list stays in place.
    ''' </summary>
    Public Sub Lvl4LFSetupTypesCol(ByVal bOverRide As Boolean)

        If mcolPartsLvl4LF.Count = 0 Or bOverRide Then
            mcolPartsLvl4LF.Clear()

            ' Fluorescence takes priority over lighting: it leaves exactly one candidate, the
            ' basic module, whatever lighting is set.
            If ConfigTypeAnalysis = MIVANEX_CONFIG_TYPE_ANALYSIS.FLUORESCENSE Then
                'we keep the focus for LVL4 but it cannot be coax
                ColItemAdd(mcolPartsLvl4LF, OPTM_GR4_LFMOD_BASIC)
                Exit Sub
            End If

            Select Case ConfigTypeLighting
                ' Coax lighting lists only coax illuminator modules. Polarisation gets the
                ' analyzer variants and standard gets the plain ones. Any other analysis type adds
                ' nothing here and leaves the collection empty.
                Case MIVANEX_CONFIG_TYPE_LIGHTING.COAX, MIVANEX_CONFIG_TYPE_LIGHTING.COAX_AND_RINGLIGHT
                    Select Case ConfigTypeAnalysis

                        Case MIVANEX_CONFIG_TYPE_ANALYSIS.POLARISATION
                            ColItemAdd(mcolPartsLvl4LF, OPTM_GR4_LFMOD_COAXILLUM_ANALYZER)
                            ColItemAdd(mcolPartsLvl4LF, OPTM_GR4_LFMOD_COAXILLUM_ANALYZER_5MMFOCUS_MANUAL)
                            ColItemAdd(mcolPartsLvl4LF, OPTM_GR4_LFMOD_COAXILLUM_ANALYZER_5MMFOCUS_STEPPER)

                        Case MIVANEX_CONFIG_TYPE_ANALYSIS.STANDARD
                            ColItemAdd(mcolPartsLvl4LF, OPTM_GR4_LFMOD_COAXILLUM)
                            ColItemAdd(mcolPartsLvl4LF, OPTM_GR4_LFMOD_COAXILLUM_5MMFOCUS_MANUAL)
                            ColItemAdd(mcolPartsLvl4LF, OPTM_GR4_LFMOD_COAXILLUM_5MMFOCUS_STEPPER)

                    End Select


                ' Without coax lighting, the analysis type is ignored and the basic and 15 mm
                ' focus modules are offered.
                Case Else
                    ColItemAdd(mcolPartsLvl4LF, OPTM_GR4_LFMOD_BASIC)
                    ColItemAdd(mcolPartsLvl4LF, OPTM_GR4_LFMOD_15MMFOCUS_MANUAL)
                    ColItemAdd(mcolPartsLvl4LF, OPTM_GR4_LFMOD_15MMFOCUS_STEPPER)

            End Select

        End If
    End Sub

    ''' <summary>
    ''' Fills the lower lens list that colLL refers to, using the same empty-or-override rule as
    ''' level 4. The order of the Add calls is the order the list shows.
    ''' </summary>
    Private Sub Lvl5LLSetupTypesCol(ByRef colLL As Collection, ByVal bOverRide As Boolean)
        If colLL.Count = 0 Or bOverRide Then
            colLL.Clear()
            ColItemAdd(colLL, OPTM_GR5_LENS_0_4x)
            ColItemAdd(colLL, OPTM_GR5_LENS_0_5x)
            ColItemAdd(colLL, OPTM_GR5_LENS_0_67x)
            ColItemAdd(colLL, OPTM_GR5_LENS_1_25x)
            ColItemAdd(colLL, OPTM_GR5_LENS_1_43x)
            ColItemAdd(colLL, OPTM_GR5_LENS_1_67x)
            ColItemAdd(colLL, OPTM_GR5_LENS_2_0x)
            ColItemAdd(colLL, OPTM_GR5_LENS_3_0x)
            ColItemAdd(colLL, OPTM_GR5_LENS_4_0x)
            ColItemAdd(colLL, OPTM_GR5_LENS_LWD_APO_2x)
            ColItemAdd(colLL, OPTM_GR5_LENS_LWD_APO_5x)
            ColItemAdd(colLL, OPTM_GR5_LENS_LWD_APO_10x)
            ColItemAdd(colLL, OPTM_GR5_LENS_LWD_APO_20x)
            ColItemAdd(colLL, OPTM_GR5_LENS_LWD_APO_50x)
            ColItemAdd(colLL, OPTM_GR5_LENS_LWD_HIRES_5x)
            ColItemAdd(colLL, OPTM_GR5_LENS_LWD_HIRES_10x)
            ColItemAdd(colLL, OPTM_GR5_LENS_LWD_HIRES_20x)

        End If
    End Sub
    ''' <summary>
    ''' The part number is both the item and its key, so Contains can test membership by part
    ''' number. Adding the same part twice raises an ArgumentException from Collection.Add.
    ''' </summary>
    Private Sub ColItemAdd(ByVal col As Collection, ByVal szItem As String)
        col.Add(szItem, szItem)
    End Sub
#End Region

    ''' <summary>
    ''' Sets defaults for every level of one system. The system's lens part string is split into the
    ''' lower lens part and a second part, which becomes the branch 1 camera tube. Levels 1 to 3 are
    ''' set for branches 0 and 1, level 4 for branch 1 only, and the lower lens for branch 0
    ''' straight from the split, with no check against mcolPartsLvl5LL.
    ''' </summary>
    Public Sub LvlsAllPartNosSetDef(ByVal lSystem As Long)
        Dim szProductPartNos As String
        Dim szLensPartNoLL As String
        Dim szManip As String

        szProductPartNos = GetSysDataLensPartNos(lSystem)
        szLensPartNoLL = ""
        szManip = ""
        LensComboPartNosSplit(szProductPartNos, szLensPartNoLL, szManip)

        Lvl1CAPartNosSetDef(0)
        Lvl1CAPartNosSetDef(1)
        Lvl2CTPartNosSetDef(0, szManip)
        Lvl2CTPartNosSetDef(1, szManip)
        Lvl3ZMPartNosSetDef(0)
        Lvl3ZMPartNosSetDef(1)
        Lvl4LFPartNosSetDef()
        LvlPartNosSet(0, MIVANEX_LEVEL.LVL5_LOWER_LENS, szLensPartNoLL)
    End Sub

    ''' <summary>
    ''' Writes a camera adapter only when the branch has none, so a part the user already picked
    ''' survives. Universal and any unlisted adapter type get the _C part; the Sony type gets the _F
    ''' part.
    ''' </summary>
    Private Sub Lvl1CAPartNosSetDef(ByVal nBranch As Integer)
        Const cnLvl As MIVANEX_LEVEL = MIVANEX_LEVEL.LVL1_CAMERA_ADAPTER
        Dim szDef As String

        If LvlPartNosZ(nBranch, cnLvl) = "" Then
            Select Case Requirements.ReqsGetLINOCameraAdapter
                Case MIVANEX_CAMERA_ADAPTER_TYPE.CATYPE_UNIVERSAL
                    szDef = OPTM_GR1_CAMADAPT_C

                Case MIVANEX_CAMERA_ADAPTER_TYPE.CATYPE_SONY
                    szDef = OPTM_GR1_CAMADAPT_F

                Case Else
                    szDef = OPTM_GR1_CAMADAPT_C
            End Select
            LvlPartNosSet(nBranch, cnLvl, szDef)
        End If

    End Sub
    ''' <summary>
    ''' On branch 1 the camera tube is always overwritten with szCamTube, even if the user chose
    ''' another. Other branches get the 0.4x tube only when nothing is set yet.
    ''' </summary>
    Private Sub Lvl2CTPartNosSetDef(ByVal nBranch As Integer, ByVal szCamTube As String)
        Const cnLvl As MIVANEX_LEVEL = MIVANEX_LEVEL.LVL2_CAMERA_TUBE

        If nBranch = MIVANEX_BRANCH_1 Then
            LvlPartNosSet(nBranch, cnLvl, szCamTube)
        ElseIf LvlPartNosZ(nBranch, cnLvl) = "" Then
            LvlPartNosSet(nBranch, cnLvl, OPTM_GR2_CAMTUBE_0_4x)
        End If

    End Sub

    ''' <summary>
    ''' With a motor, the stepper module of the zoom range is always proposed. Without one, a
    ''' current manual or manual detent module of the same range is kept, and anything else is
    ''' replaced by the plain manual module. The result is then checked against the branch's own
    ''' level 3 collection.
    ''' </summary>
    Public Sub Lvl3ZMPartNosSetDef(ByVal nBranch As Integer)
        Const cnLvl As MIVANEX_LEVEL = MIVANEX_LEVEL.LVL3_ZOOM_MODULE
        Dim szPartCode As String = LvlPartNosZ(nBranch, cnLvl)
        Dim szDef As String = ""
        Dim bIsMotorised As Boolean = ControlMotorLvl3Zoom(nBranch)
        Dim colToUse As Collection

        'we may lose the manual trim module when swapping to full step digital since we can only default to stepper
        'if it is useful info for UI
        Select Case ConfigTypeZoom(nBranch)
            ' The fixed zoom default is a literal part number rather than one of the constants
            ' above.
            Case MIVANEX_CONFIG_TYPE_ZOOM.FIXED
                szDef = "35-07-20-000"

            Case MIVANEX_CONFIG_TYPE_ZOOM.ZOOM7
                If bIsMotorised Then
                    szDef = OPTM_GR3_ZOOMMOD_7_1_STEPPER
                ElseIf Not (szPartCode = OPTM_GR3_ZOOMMOD_7_1_MANUAL Or szPartCode = OPTM_GR3_ZOOMMOD_7_1_MANUAL_DETENT) Then
                    szDef = OPTM_GR3_ZOOMMOD_7_1_MANUAL
                End If

            Case MIVANEX_CONFIG_TYPE_ZOOM.ZOOM12
                If bIsMotorised Then
                    szDef = OPTM_GR3_ZOOMMOD_12_1_STEPPER
                ElseIf Not (szPartCode = OPTM_GR3_ZOOMMOD_12_1_MANUAL Or szPartCode = OPTM_GR3_ZOOMMOD_12_1_MANUAL_DETENT) Then
                    szDef = OPTM_GR3_ZOOMMOD_12_1_MANUAL
                End If
        End Select

        ' Branch 1 uses mcolPartsLvl3ZMBr1 and every other branch value uses mcolPartsLvl3ZMBr2.
        If nBranch = MIVANEX_BRANCH_1 Then
            colToUse = mcolPartsLvl3ZMBr1
        Else
            colToUse = mcolPartsLvl3ZMBr2
        End If

        DefaultRefreshPartFromCol(nBranch, cnLvl, szDef, szPartCode, colToUse)
    End Sub

    ''' <summary>
    ''' Level 4 exists only on branch 1. The default depends on analysis first, then the focus
    ''' motor, then whether lighting includes coax. Example: polarisation, no motor, current part is
    ''' the analyzer with 5 mm manual focus. szDef stays blank and that part is kept, because the
    ''' polarisation list built under coax lighting contains it. If the current part were the basic
    ''' module, szDef would become the plain analyzer instead.
    ''' </summary>
    Private Sub Lvl4LFPartNosSetDef()
        Const cnLvl As MIVANEX_LEVEL = MIVANEX_LEVEL.LVL4_LOWER_MODULE
        Const nBranch As Integer = MIVANEX_BRANCH_1
        Dim szPartCode As String = LvlPartNosZ(nBranch, cnLvl)
        Dim szDef As String = ""
        Dim bMotorised As Boolean
        Dim bLightCoax As Boolean = False

        bMotorised = ControlMotorLvl4Focus
        bLightCoax = (ConfigTypeLighting = MIVANEX_CONFIG_TYPE_LIGHTING.COAX Or ConfigTypeLighting = MIVANEX_CONFIG_TYPE_LIGHTING.COAX_AND_RINGLIGHT)

        Select Case ConfigTypeAnalysis
            Case MIVANEX_CONFIG_TYPE_ANALYSIS.FLUORESCENSE
                szDef = OPTM_GR4_LFMOD_BASIC

            ' The polarisation branch does not test bLightCoax. It relies on _LI and _AN keeping
            ' polarisation paired with coax lighting, and on the level 4 list only holding
            ' analyzer parts under coax lighting.
            Case MIVANEX_CONFIG_TYPE_ANALYSIS.POLARISATION
                If bMotorised Then
                    szDef = OPTM_GR4_LFMOD_COAXILLUM_ANALYZER_5MMFOCUS_STEPPER
                ElseIf Not (szPartCode = OPTM_GR4_LFMOD_COAXILLUM_ANALYZER Or szPartCode = OPTM_GR4_LFMOD_COAXILLUM_ANALYZER_5MMFOCUS_MANUAL) Then
                    szDef = OPTM_GR4_LFMOD_COAXILLUM_ANALYZER
                End If

            ' Standard and any other non-fluorescence analysis land here. The coax or 15 mm
            ' stepper is chosen when motorised; otherwise a matching manual or plain module is
            ' kept or proposed.
            Case Else
                If bMotorised Then
                    If bLightCoax Then
                        szDef = OPTM_GR4_LFMOD_COAXILLUM_5MMFOCUS_STEPPER
                    Else
                        szDef = OPTM_GR4_LFMOD_15MMFOCUS_STEPPER
                    End If
                Else
                    If bLightCoax Then
                        If Not (szPartCode = OPTM_GR4_LFMOD_COAXILLUM Or szPartCode = OPTM_GR4_LFMOD_COAXILLUM_5MMFOCUS_MANUAL) Then
                            szDef = OPTM_GR4_LFMOD_COAXILLUM
                        End If
                    Else
                        If Not (szPartCode = OPTM_GR4_LFMOD_BASIC Or szPartCode = OPTM_GR4_LFMOD_15MMFOCUS_MANUAL) Then
                            szDef = OPTM_GR4_LFMOD_BASIC
                        End If
                    End If
                End If
        End Select

        ' szDef only takes effect if it is in mcolPartsLvl4LF, so Lvl4LFSetupTypesCol must already
        ' reflect the current analysis and lighting.
        DefaultRefreshPartFromCol(nBranch, cnLvl, szDef, szPartCode, mcolPartsLvl4LF)

    End Sub
    ''' <summary>
    ''' Priority: a non-blank proposed part that is in the collection wins. Next, the current part
    ''' is left alone if the collection holds it. Otherwise the first item is used, because
    ''' Collection indexes start at 1. Both sides of the first And are evaluated, and the fallback
    ''' needs the collection to hold at least one part.
    ''' </summary>
    Private Sub DefaultRefreshPartFromCol(ByVal nBranch As Integer, ByVal nLevel As MIVANEX_LEVEL, ByVal szPartNew As String, ByVal szPartNosCurr As String, ByVal colToUse As Collection)
        'if the new part no given is present then set it. 
        'otherwise, set to existing if exisitng is in current collection 
        'otherwise default to the 1st part in the combo list
        If Not szPartNew = "" And colToUse.Contains(szPartNew) Then
            LvlPartNosSet(nBranch, nLevel, szPartNew)

        ElseIf Not colToUse.Contains(szPartNosCurr) Then
            LvlPartNosSet(nBranch, nLevel, colToUse.Item(1))

        End If
    End Sub

    ''' <summary>
    ''' Maps a branch to the branch whose level 3 settings apply. Only the dual-in-level-3 layout
    ''' keeps separate branches; every other layout folds onto branch 1.
    ''' </summary>
    Private Function BranchLvl3(ByVal nBranch As Integer) As Integer
        '4/6/13: ive reorganised the collections so that they are lvl3 vs lvl4 (and axes L and S have no meaning there
        If ConfigTypeLayout = MIVANEX_CONFIG_TYPE_LAYOUT.OCT2_DUAL_IN_LVL3ZM Then
            Return nBranch
        Else
            Return MIVANEX_BRANCH_1
        End If
    End Function
    '14/2/12: not used nor exposed. idea was that iam forced to choose a camera adapter due to universal may not work,
    'but cam adapter is built into and determined by certain cameras and choice is needed. since i want to give no choice,
    'then this is not used.
    Public Function IsLensOKForCameraAdapter_Mivanex(ByVal nCameraAdapter As Integer, ByVal szPartCode As String) As Boolean
        ' The result depends only on the adapter type, and szPartCode is not read. Only the
        ' Coolsnap type returns False.
        Select Case nCameraAdapter
            Case MIVANEX_CAMERA_ADAPTER_TYPE.CATYPE_COOLSNAP
                Return False

            Case Else
                Return True
        End Select
    End Function
    Public Function PlaceHolder_Gr5CATypePartCodeAny(ByVal nCameraAdapter As Short) As String
        Return ""
    End Function

#Region "Lvl4 and others ctrls light, motors etc: setting the comboboxes"
    ''' <summary>
    ''' Sets the coax checkbox captions and refills the fibre source list. Clearing first keeps
    ''' repeated calls from duplicating entries, and the Add order fixes which index means 110 V
    ''' halogen, 220 V halogen and LED.
    ''' </summary>
    Public Sub SetupCtrlsLightCoax(ByVal chkSysLight_LEDPrismCoax As CheckBox, ByVal chkSysLight_FiberPolariserCoax As CheckBox, ByVal lstSysLight_FiberSourceCoax As ListBox)
        chkSysLight_LEDPrismCoax.Text = "LED Coax Right Angle " & Customisation.CustomPartNos_UIOnly(MIVANEX_LIGHT_COAX_LED_90deg)
        chkSysLight_FiberPolariserCoax.Text = "Polariser " & Customisation.CustomPartNos_UIOnly(MIVANEX_LIGHT_COAX_HALO_POLARISER)

        With lstSysLight_FiberSourceCoax.Items
            .Clear()
            .Add("110v Halogen Illuminator " & Customisation.CustomPartNos_UIOnly(MIVANEX_LIGHT_FIBRE_HALO_SOURCE_110V))
            .Add("220v Halogen Illuminator " & Customisation.CustomPartNos_UIOnly(MIVANEX_LIGHT_FIBRE_HALO_SOURCE_220V))
            .Add("LED Illuminator " & Customisation.CustomPartNos_UIOnly(MIVANEX_LIGHT_FIBRE_LED_SOURCE))
        End With

    End Sub
    ''' <summary>
    ''' Same three fibre sources, in the same order, as the coax source list, so one index means the
    ''' same source in both lists.
    ''' </summary>
    Public Sub SetupCtrlsLightRing(ByVal lstSysLight_FiberSourceRing As ListBox)
        With lstSysLight_FiberSourceRing.Items
            .Clear()
            .Add("110v Halogen Illuminator " & Customisation.CustomPartNos_UIOnly(MIVANEX_LIGHT_FIBRE_HALO_SOURCE_110V))
            .Add("220v Halogen Illuminator " & Customisation.CustomPartNos_UIOnly(MIVANEX_LIGHT_FIBRE_HALO_SOURCE_220V))
            .Add("LED Illuminator " & Customisation.CustomPartNos_UIOnly(MIVANEX_LIGHT_FIBRE_LED_SOURCE))
        End With

    End Sub
    ''' <summary>
    ''' The focus and zoom controller lists get identical items, and so do the two cord lists, so
    ''' one selected index means the same part in either list. Each list is cleared before
    ''' refilling.
    ''' </summary>
    Public Sub SetupCtrlsSteppers(ByVal lstSysCtrlUnit As ListBox, ByVal lstSysCtrlPowerCord As ListBox, ByVal lstSysCtrlUnit_Zoom As ListBox, ByVal lstSysCtrlPowerCord_Zoom As ListBox)
        'Control Unit
        'Power Cord

        With lstSysCtrlUnit.Items
            .Clear()
            .Add("Controller with 24V power supply " & Customisation.CustomPartNos_UIOnly(MIVANEX_CONTROL_POWER))
            .Add("Controller OEM Board " & Customisation.CustomPartNos_UIOnly(MIVANEX_CONTROL_OEM_BOARD))
        End With
        With lstSysCtrlUnit_Zoom.Items
            .Clear()
            .Add("Controller with 24V power supply " & Customisation.CustomPartNos_UIOnly(MIVANEX_CONTROL_POWER))
            .Add("Controller OEM Board " & Customisation.CustomPartNos_UIOnly(MIVANEX_CONTROL_OEM_BOARD))
        End With
        With lstSysCtrlPowerCord.Items
            .Clear()
            .Add("N American cord " & Customisation.CustomPartNos_UIOnly(MIVANEX_CONTROL_CORD_USA))
            .Add("European cord " & Customisation.CustomPartNos_UIOnly(MIVANEX_CONTROL_CORD_EU))
            .Add("United Kingdom cord " & Customisation.CustomPartNos_UIOnly(MIVANEX_CONTROL_CORD_UK))
        End With
        With lstSysCtrlPowerCord_Zoom.Items
            .Clear()
            .Add("N American cord " & Customisation.CustomPartNos_UIOnly(MIVANEX_CONTROL_CORD_USA))
            .Add("European cord " & Customisation.CustomPartNos_UIOnly(MIVANEX_CONTROL_CORD_EU))
            .Add("United Kingdom cord " & Customisation.CustomPartNos_UIOnly(MIVANEX_CONTROL_CORD_UK))
        End With

    End Sub
#End Region

#Region "LEVELS number abstraction:  config, UI lists, labels, part selections..."

#Region "Set the items in the ui listboxes; the ui control"
    '3/2/13: part lists pulled from collections > must be a way to abstract
    Public Sub SetupListConfigTypeLayout(ByVal lstBox As ListBox)
        ' These wrappers only choose which module collection feeds the list box; the shared
        ' helpers do the filling.
        SetupListBoxFromColConfigType(mcolConfigTypeLayout, lstBox)
    End Sub
    Public Sub SetupListConfigTypeZoom(ByVal lstBox As ListBox)
        SetupListBoxFromColConfigType(mcolConfigTypeZoom, lstBox)
    End Sub
    Public Sub SetupListConfigTypeAnalysis(ByVal lstBox As ListBox)
        SetupListBoxFromColConfigType(mcolConfigTypeAnalysis, lstBox)
    End Sub
    Public Sub SetupListConfigTypeLight(ByVal lstBox As ListBox)
        SetupListBoxFromColConfigType(mcolConfigTypeLight, lstBox)
    End Sub

    Public Sub SetupListBoxLvl1CA(ByVal lstBox As ListBox)
        SetupListBoxFromColParts(mcolPartsLvl1CA, lstBox)
    End Sub
    Public Sub SetupListBoxLvl2CT(ByVal lstBox As ListBox)
        SetupListBoxFromColParts(mcolPartsLvl2CT, lstBox)
    End Sub
    Public Sub SetupListBoxLvl3ZM(ByRef lstBox As ListBox, ByVal nBranch As Integer)
        ' Level 3 is the only level whose list depends on the branch, through
        ' Lvl3ZM_TypesCollection.
        SetupListBoxFromColParts(Lvl3ZM_TypesCollection(nBranch), lstBox)
    End Sub
    Public Sub SetupListBoxLvl4LF(ByVal lstBox As ListBox)
        SetupListBoxFromColParts(mcolPartsLvl4LF, lstBox)
    End Sub
    Public Sub SetupListBoxLvl5LL(ByVal lstBox As ListBox)
        SetupListBoxFromColParts(mcolPartsLvl5LL, lstBox)
    End Sub
#End Region

#Region "find the partcode from the the listbox, collection"
    ''' <summary>
    ''' Maps a list position to a part code through the collection for that branch and level.
    ''' Positions only match while the list box still holds the items filled from that same
    ''' collection.
    ''' </summary>
    Public Function GetPartCodeForListItem(ByVal nBranch As Integer, ByVal nLevel As MIVANEX_LEVEL, ByVal nItemInList As Integer) As String
        Return GetPartCodeForListItem(GetPartsColforLevel(nBranch, nLevel), nItemInList)
    End Function
    ''' <summary>
    ''' Inverse of GetPartCodeForListItem, with the same collection lookup and the same condition.
    ''' </summary>
    Public Function GetListItemFromPartCode(ByVal nBranch As Integer, ByVal nLevel As MIVANEX_LEVEL, ByVal szPartCode As String) As Integer
        Return GetListItemFromPartCode(GetPartsColforLevel(nBranch, nLevel), szPartCode)
    End Function
#End Region

    Public Sub Mivanex_DrawSystem(ByVal lSystem As Integer, ByVal picDrawing As PictureBox, ByRef bitmapPartsDrg As Bitmap)
        'based on the sys data; draw the LKW and set up the normal sim text and parts drawing elements

        Dim szFontFace As String = ""
        Dim rectPic As Rectangle
        Dim rectActive As Rectangle

        'Validate the picturebox
        rectPic = picDrawing.ClientRectangle
        ' Stops before any GDI objects are made. A Bitmap with zero width or height throws, and
        ' that happens when the picture box has no client area.
        If rectPic.Width <= 0 Or rectPic.Height <= 0 Then
            Exit Sub
        End If

        Dim brushBlack As Brush = Brushes.Black
        szFontFace = FontMV.FontForDrg
        Dim fontPartLabel As Font = New Font(szFontFace, 8, FontStyle.Regular)
        Dim fontTypeLabel As Font = New Font(szFontFace, 7, FontStyle.Regular)
        Dim penFrameSystem As Pen = New Pen(Color.CadetBlue, 2)
        penFrameSystem.DashStyle = Drawing2D.DashStyle.Solid
        penFrameSystem.LineJoin = Drawing2D.LineJoin.Round
        Dim objGraphicsPartsDrg As Graphics
        ' The new bitmap is handed back through bitmapPartsDrg and shown as picDrawing.Image. It
        ' is not disposed here, so the caller owns it.
        bitmapPartsDrg = New Bitmap(picDrawing.ClientRectangle.Width, picDrawing.ClientRectangle.Height)
        objGraphicsPartsDrg = Graphics.FromImage(bitmapPartsDrg)
        objGraphicsPartsDrg.Clear(Color.White)

        ' Size of the active area: a 15 px margin on each side plus 5 px more at the bottom.
        ' Example: a 400 x 300 picture gives an active area at (15,15) of 370 x 255, ending at y =
        ' 270. That leaves 30 px below for MX_DrawButtons.
        rectPic = New Rectangle(0, 0, picDrawing.Width, picDrawing.Height)
        rectActive = New Rectangle(15, 15, rectPic.Width - 30, rectPic.Height - 30 - 5)

        ' The system is drawn before the buttons so the buttons paint over it. The final True is
        ' passed here and False in the print path.
        MX_DrawSystem(lSystem, objGraphicsPartsDrg, brushBlack, fontPartLabel, fontTypeLabel, penFrameSystem, rectPic, rectActive, True)

        MX_DrawButtons(objGraphicsPartsDrg, fontTypeLabel, penFrameSystem, brushBlack, rectPic, rectActive)
        picDrawing.Image = bitmapPartsDrg

        'Dispose
        fontPartLabel.Dispose()
        ' Fonts, pen and Graphics are disposed, but Brushes.Black is a shared system brush and is
        ' left alone.
        fontTypeLabel.Dispose()
        penFrameSystem.Dispose()
        objGraphicsPartsDrg.Dispose()

    End Sub
    ''' <summary>
    ''' Draws onto a Graphics owned by the print caller, so it is not disposed here, and no toggle
    ''' buttons are drawn.
    ''' </summary>
    Public Sub Mivanex_PrintDrawSystem(ByVal objGraphicsPartsDrg As Graphics, ByVal tRectPict As Rectangle, ByVal lSystem As Integer, ByVal nHeightHeader As Integer, ByVal nHeightFooter As Integer, ByVal nSmallGap As Integer)

        Dim brushBlack As Brush = Brushes.Black
        Dim fontPartLabel As Font = New Font(FontMV.FontForDrg, 8, FontStyle.Regular)
        Dim fontTypeLabel As Font = New Font(FontMV.FontForDrg, 7, FontStyle.Regular)
        Dim penFrameSystem As Pen = New Pen(Color.CadetBlue, 2)
        penFrameSystem.DashStyle = Drawing2D.DashStyle.Solid
        penFrameSystem.LineJoin = Drawing2D.LineJoin.Round
        Dim nHeightOthers As Integer
        Dim tRectActive As Rectangle
        tRectActive = Nothing

        'For Print we want
        nHeightOthers = nHeightHeader + nHeightFooter + 2 * nSmallGap
        tRectActive.Width = tRectPict.Width
        tRectActive.X = tRectPict.Left
        tRectActive.Height = tRectPict.Height - nHeightOthers
        tRectActive.Y = tRectPict.Top + nHeightHeader + nSmallGap

        MX_DrawSystem(lSystem, objGraphicsPartsDrg, brushBlack, fontPartLabel, fontTypeLabel, penFrameSystem, tRectPict, tRectActive, False)

        'Dispose
        fontPartLabel.Dispose()
        fontTypeLabel.Dispose()
        penFrameSystem.Dispose()
    End Sub
#End Region

#Region "Connectivity between Analysis and Lighting and movement"
    'analysis puts contraint on lighting (and in at least one instance....movement?)

    Public Sub ASM_AnalyLightControl(ByVal lstConfgAnalysis As ListBox, ByVal lstConfgLight As ListBox, ByVal lstLvl4LF_Types As ListBox, ByVal chkLvl4LF_RingLight As CheckBox, ByVal chkLvl5LL_RingLight As CheckBox)

        ' Only refreshes the controls from the current configuration and changes no settings.
        SyncAnalyLightControlCtrls(lstConfgAnalysis, lstConfgLight, lstLvl4LF_Types, chkLvl4LF_RingLight, chkLvl5LL_RingLight)

    End Sub
    Public Sub ASM_AnalyLightControl_AN(ByVal nConfigAnalysis As MIVANEX_CONFIG_TYPE_ANALYSIS, ByRef lstConfgAnalysis As ListBox, ByRef lstConfgLight As ListBox, ByRef lstLvl4LF_Types As ListBox, ByRef chkLvl4LF_RingLight As CheckBox, ByRef chkLvl5LL_RingLight As CheckBox)

        ' An unchanged selection returns before SysBackup, so reselecting the same analysis
        ' creates no backup entry.
        If ConfigTypeAnalysis = nConfigAnalysis Then
            Exit Sub
        End If

        '*** Backup before change
        SysBackup(MIVANEX_SYSCONFIG_BACKUP_EVENTS.CHANGE_CONFIG_ANALYSIS)

        ' The backup runs first so it captures the configuration as it was before any of the
        ' changes below.
        ConfigTypeAnalysis = nConfigAnalysis

        Select Case nConfigAnalysis
            ' Fluorescence needs coax lighting: no lighting becomes coax, and ring light becomes
            ' coax plus ring light. Lighting that already includes coax is left alone.
            Case MIVANEX_CONFIG_TYPE_ANALYSIS.FLUORESCENSE

                '10/6/13: lets not alter the config of lighting unless the lighting options are going to be messed with
                If ConfigTypeLighting = MIVANEX_CONFIG_TYPE_LIGHTING.NONE Then
                    ConfigTypeLighting = MIVANEX_CONFIG_TYPE_LIGHTING.COAX
                ElseIf ConfigTypeLighting = MIVANEX_CONFIG_TYPE_LIGHTING.RINGLIGHT Then
                    ConfigTypeLighting = MIVANEX_CONFIG_TYPE_LIGHTING.COAX_AND_RINGLIGHT
                End If
                ' The focus motor is switched off because fluorescence offers only the basic level
                ' 4 module, which has no stepper variant.
                If ControlMotorLvl4Focus Then ControlMotorLvl4Focus = False

            ' Polarisation gets the same lighting mapping as fluorescence, but the focus motor is
            ' left on, because analyzer modules have a stepper variant.
            Case MIVANEX_CONFIG_TYPE_ANALYSIS.POLARISATION
                '10/6/13: lets not alter the config of lighting unless the lighting options are going to be messed with
                Select Case ConfigTypeLighting
                    Case MIVANEX_CONFIG_TYPE_LIGHTING.NONE
                        ConfigTypeLighting = MIVANEX_CONFIG_TYPE_LIGHTING.COAX
                    Case MIVANEX_CONFIG_TYPE_LIGHTING.RINGLIGHT
                        ConfigTypeLighting = MIVANEX_CONFIG_TYPE_LIGHTING.COAX_AND_RINGLIGHT
                End Select

        End Select


        ' Level 4 parts are resynced before the controls, since the new analysis and lighting
        ' change which level 4 modules are valid.
        SyncAnalyLightControlLvl4Parts(lstLvl4LF_Types)
        SyncAnalyLightControlCtrls(lstConfgAnalysis, lstConfgLight, lstLvl4LF_Types, chkLvl4LF_RingLight, chkLvl5LL_RingLight)

    End Sub
    Public Sub ASM_AnalyLightControl_LI(ByVal nConfigLight As MIVANEX_CONFIG_TYPE_LIGHTING, ByRef lstConfgAnalysis As ListBox, ByRef lstConfgLight As ListBox, ByRef lstLvl4LF_Types As ListBox, ByRef chkLvl4LF_RingLight As CheckBox, ByRef chkLvl5LL_RingLight As CheckBox)

        ' As with analysis, a repeated selection neither backs up nor resyncs.
        If ConfigTypeLighting = nConfigLight Then
            Exit Sub
        End If

        '*** Backup before change
        SysBackup(MIVANEX_SYSCONFIG_BACKUP_EVENTS.CHANGE_CONFIG_LIGHTING)

        ConfigTypeLighting = nConfigLight

        Select Case nConfigLight
            Case MIVANEX_CONFIG_TYPE_LIGHTING.COAX
                'this condition cant happen
                If ConfigTypeAnalysis = MIVANEX_CONFIG_TYPE_ANALYSIS.FLUORESCENSE Then
                End If
            ' Both coax lighting types keep the current analysis unchanged.
            Case MIVANEX_CONFIG_TYPE_LIGHTING.COAX_AND_RINGLIGHT
            ' Without coax lighting the analyzer modules are not offered, so polarisation falls
            ' back to standard. Fluorescence is not changed here.
            Case Else
                '9/6/13: adjust the analysis config to equivalent
                If ConfigTypeAnalysis = MIVANEX_CONFIG_TYPE_ANALYSIS.POLARISATION Then
                    ConfigTypeAnalysis = MIVANEX_CONFIG_TYPE_ANALYSIS.STANDARD
                End If
        End Select
        SyncAnalyLightControlLvl4Parts(lstLvl4LF_Types)
        SyncAnalyLightControlCtrls(lstConfgAnalysis, lstConfgLight, lstLvl4LF_Types, chkLvl4LF_RingLight, chkLvl5LL_RingLight)

    End Sub


#End Region


    ''' <summary>
    ''' Draws the two toggle buttons of the configuration drawing, component drawings and info box,
    ''' in the bottom margin under the frame (the frame sits 5 px outside tRectSubWin), and keeps
    ''' their rectangles for DiagHitCheckButton. A button that is on shows a tick and uppercase text.
    ''' Called after the system is drawn (MX_DrawSystem restores the transform), so the buttons lie over
    ''' the component drawings and the rectangles are in picture pixels.
    ''' </summary>
    Private Sub MX_DrawButtons(ByVal objGraphicsPartsDrg As Graphics, ByVal objFont As Font, ByVal objPen As Pen, ByVal objBrush As Brush, ByVal tRectPict As Rectangle, ByVal tRectSubWin As Rectangle)
        ' BUTTON_GAP serves both as padding added to each button's text width and as the space
        ' between the two buttons.
        Const BUTTON_GAP As Integer = 4
        Dim szCompDrgs As String
        Dim szInfoBox As String
        Dim sizeOfString As SizeF
        Dim nButtonHeight As Integer
        Dim x As Integer
        Dim y As Integer
        Dim stringFormat As StringFormat

        ' The tick and uppercase text mark a button that is on, so the captions change with the
        ' stored show state on every redraw.
        If InDiagCompDrgsShowGet() Then szCompDrgs = "✔ DRAWINGS" Else szCompDrgs = "  Drawings"
        If InDiagInfoBoxShowGet() Then szInfoBox = "✔ INFO BOX" Else szInfoBox = "  Info box"

        stringFormat = New StringFormat
        stringFormat.Alignment = StringAlignment.Center
        stringFormat.LineAlignment = StringAlignment.Center

        'Bottom left of the picture, under the frame, one text line high
        sizeOfString = objGraphicsPartsDrg.MeasureString(szCompDrgs, objFont)
        ' Both buttons use the height of the first caption, so they line up even though their
        ' widths differ.
        nButtonHeight = CInt(sizeOfString.Height)
        ' Subtracting one more pixel keeps the bottom border inside the picture. Example: a 300 px
        ' picture with a 12 px caption gives y = 287.
        y = tRectPict.Bottom - nButtonHeight - 1
        x = tRectSubWin.Left
        mRectInDiagCompDrgShow = New Rectangle(x, y, CInt(sizeOfString.Width) + BUTTON_GAP, nButtonHeight)

        ' The second button starts BUTTON_GAP pixels right of the first button's right edge.
        x = mRectInDiagCompDrgShow.Right + BUTTON_GAP
        sizeOfString = objGraphicsPartsDrg.MeasureString(szInfoBox, objFont)
        mRectInDiagInfoBoxShow = New Rectangle(x, y, CInt(sizeOfString.Width) + BUTTON_GAP, nButtonHeight)

        'Draw
        objGraphicsPartsDrg.FillRectangle(Brushes.White, mRectInDiagCompDrgShow)
        objGraphicsPartsDrg.DrawRectangle(objPen, mRectInDiagCompDrgShow)
        objGraphicsPartsDrg.DrawString(szCompDrgs, objFont, objBrush, mRectInDiagCompDrgShow, stringFormat)

        objGraphicsPartsDrg.FillRectangle(Brushes.White, mRectInDiagInfoBoxShow)
        objGraphicsPartsDrg.DrawRectangle(objPen, mRectInDiagInfoBoxShow)
        objGraphicsPartsDrg.DrawString(szInfoBox, objFont, objBrush, mRectInDiagInfoBoxShow, stringFormat)

        ' The StringFormat created above is disposed here; the Graphics, font, pen and brush
        ' belong to the caller.
        stringFormat.Dispose()

    End Sub

End Module
