' Builds every candidate optical system from the lens catalogue and the current requirements,
' ranks them, and supplies the result grid, the parts drawing and the schematic. SystemsFindBest
' first runs SystemsSetup. That routine fills the 1-based mtSystems array by combining each
' suitable lens with each allowed focus type, focuser unit, orientation and recursively chosen set
' of extension tubes. For each combination it computes the sensor-side stack length and the free
' working distance. SystemsRank then sorts the acceptable systems by merit function into
' mcolResGoodAll and derives a one-per-lens-and-focus-type collection and a few-per-pair
' collection. All display and query routines read items through FindSystemForItem and
' TotalSystemsGood, which choose among those three collections by one rule; mtSysTheory holds the
' theoretical solution that ranking and magnification checks compare against, so SystemsSetup must
' run before any reader.
Option Strict Off
Option Explicit On

Imports System.Drawing
Imports System.Drawing.Drawing2D

Module Systems
    ''' <summary>
    ''' Per-system optical results, filled by Calcs.CalcResActual (or CalcResTheory for mtSysTheory)
    ''' and then amended here. SystemCalcFreeWD sets sFreeWDist and sFreeWDmPrism, and
    ''' SystemCalcHdSensor sets nResClass and sMeritFn. sObjDia and sImgDia are passed through
    ''' Calcs.CnvHalfHeightToDispSize before every display or size comparison.
    ''' </summary>
    Structure Results
        Dim sObjDistMV As Single 'distance below vertex of last mech element to object (mm)
        ''' <summary>
        ''' Free working distance from the lens, set by SystemCalcFreeWD. sFreeWDmPrism is the same
        ''' value less the prism module length, and it is what the grid shows for real systems.
        ''' </summary>
        Dim sFreeWDist As Single
        Dim sFreeWDmPrism As Single
        Dim sObjDia As Single
        Dim sImgDia As Single
        Dim sFocalLenCalc As Single
        Dim sMag As Single
        Dim sFOV As Single
        Dim sImgDist As Single
        Dim sTrack As Single
        ''' <summary>
        ''' Checked in SystemsSetup: a lens whose actual results come back with this False gets no
        ''' systems at all.
        ''' </summary>
        Dim bCalcValid As Boolean
        Dim sDOF_FnEff As Single
        Dim sDOF_DepthOfFocus As Single
        Dim sDOF_DepthOfField As Single
        ''' <summary>
        ''' Depth of field at the user-chosen f-number. GridContent shows it only when the lens
        ''' f-number at infinity is not above that value; otherwise it shows "N/A".
        ''' </summary>
        Dim sDOF_DepthOfField_FNosUser As Single
        Dim sDOF_NearDis As Single
        Dim sDOF_FarDis As Single
        Dim sDOF_Hyp As Single
        Dim sAiryDiskDia As Single
        Dim bDOF_Valid As Boolean    'whether DOF well defined - can be if f/no for lens not defined
        ''' <summary>
        ''' One of Calcs.ResClass, set by SystemCalcHdSensor. Only enRC_ImgInRange systems reach the
        ''' ranked collections, and an enRC_ImgLTRange system gets no further extension tubes.
        ''' </summary>
        Dim nResClass As Short
        ''' <summary>
        ''' Ranking key: the ranked collections hold systems in ascending order of this value, so a
        ''' smaller value is listed first.
        ''' </summary>
        Dim sMeritFn As Single
        ''' <summary>
        ''' Clears only bCalcValid; every numeric field keeps its value.
        ''' </summary>
        Public Sub Initialize()
            bCalcValid = False
        End Sub
    End Structure
    ''' <summary>
    ''' One candidate system: a lens plus the adapters, rings, tubes, focuser and camera chosen for
    ''' it, with the stack lengths and results computed for that combination. Being a Structure,
    ''' assignment copies the fields, but the array fields stay shared until ReDim Preserve replaces
    ''' them, which SystemsSetupOneLensBranch does before writing.
    ''' </summary>
    Structure SystemData
        ''' <summary>
        ''' A ValteLixConsts.CyneTiaCameraAdapt code; SystemsSetup stores the requirement's camera
        ''' adapter here for every system it builds.
        ''' </summary>
        Dim nSys1CameraAdapt As Short
        ''' <summary>
        ''' A ValteLixConsts.CyneTiaFocusType code, looped from -1 up to GetFocusTypeHigh in
        ''' SystemsSetup.
        ''' </summary>
        Dim nSys2FocusType As Short 'Modular Focus, etc
        Dim tLens As Lenses.LensData
        Dim sLensAdapLen As Single
        Dim sRetroRingLen As Single
        Dim sCounterRingLen As Single  'length at minimum obj dist defined in LensPartLensFocusDist below
        ''' <summary>
        ''' Number of tubes in the system, which is also the highest used index of the four tube
        ''' arrays below; index 0 of those arrays is never filled.
        ''' </summary>
        Dim nExtTubesTotal As Short
        ''' <summary>
        ''' Sums of the per-tube minimum and maximum lengths, added to sHdSensorMin and sHdSensorMax
        ''' by SystemCalcHdSensor.
        ''' </summary>
        Dim sExtTubeLenTotMin As Single
        Dim sExtTubeLenTotMax As Single
        Dim sExtTubeLenMin() As Single
        Dim sExtTubeLenMax() As Single
        Dim szExtTubes() As String
        Dim szExtTubesDrgKeys() As String
        ''' <summary>
        ''' Set when the root system is created, using a zero custom length. SystemCalcHdSensor adds
        ''' it only when the camera adapter is used and ValteLixConsts.IsCameraAdapterFixedLen holds
        ''' for the lens family.
        ''' </summary>
        Dim sCameraAdapLen_ As Single
        Dim sCameraBodyLen As Single
        ''' <summary>
        ''' Which focuser unit this system uses, counted from 1 to GetFocuserNosEffective. It also
        ''' feeds the short system code as focus type × 10 + unit.
        ''' </summary>
        Dim nFocusUnitNos As Short
        Dim sHdSensorMin As Single 'H' distance below vertex to sensor (with chip), for tSystemMin case
        Dim sHdSensorMax As Single 'H' distance below vertex to sensor (with chip), for tSystemMax case
        Dim s_Hd_Del As Single  'valid for lenses with Hd that moves w.m. - optems
        Dim sPrismLen As Single
        Dim tRes As Results
        Dim bIsLensReversed As Boolean
        ''' <summary>
        ''' Filled by MakeGoodSysCode when a system is ranked: the short code, followed by the tube
        ''' count and each tube part number.
        ''' </summary>
        Dim szSystemCode As String
        Dim szSystemCodeShort As String
        ''' <summary>
        ''' Length of the custom adapter that closes the gap to the image plane, computed by
        ''' SystemCalcCustomCAALen. It stays 0 when the lens has no custom adapter, because each
        ''' root system starts from Nothing.
        ''' </summary>
        Dim sCustomCAALen As Single

        Dim szFocuserIFT As String    'zero length str if not an entry
        Dim sMagFracForMF As Single     '0-1, how close to limit of mag envelope for system. zero --> on limt... Set to zero for afocals (so they don't get chosen for MF)
        ''' <summary>
        ''' Resets the reversal flag, the custom adapter length and the focuser part number; all
        ''' other fields are untouched.
        ''' </summary>
        Public Sub Initialize()
            bIsLensReversed = False
            sCustomCAALen = 0.0!
            szFocuserIFT = ""
        End Sub
    End Structure
#Region "query funcs"
    'check setup
    Public Const EXTR_ROWS As Short = 2
    Public Const UNITY_MAG_SCALE As Single = 1.0!
    Public Const THEORY_SYS As Short = 0
    ''' <summary>
    ''' Pixel centre of the schematic: the lens picture is centred here, and the optical axis is
    ''' drawn at Y_MID.
    ''' </summary>
    Private Const X_MID As Integer = 355
    Private Const Y_MID As Integer = 174
    ''' <summary>
    ''' Theoretical system built from the requirements alone. Its tRes.sMag is the reference
    ''' magnification for all range checks, and its tRes feeds the grid's first row.
    ''' </summary>
    Private mtSysTheory As SystemData
    ''' <summary>
    ''' All candidate systems, 1-based up to mlSystemsTotal. MakeSystemSpace grows the array in
    ''' blocks of 1000, so entries above mlSystemsTotal are empty.
    ''' </summary>
    Private mtSystems() As SystemData
    Private mlSystemsTotal As Integer
    ''' <summary>
    ''' Counts of the three ranked collections below, refreshed together at the end of SystemsRank.
    ''' </summary>
    Private mnSystemsGoodFilteredOne As Short
    Private mnSystemsGoodFilteredMany As Short
    Private mnSystemsGoodAll As Short

    ''' <summary>
    ''' Ranked lists of mtSystems indices, best (lowest merit function) first. All holds every
    ''' accepted system; FilteredOne holds the best system per lens name and focus type;
    ''' FilteredMany holds up to ReqsGetResOptNosExtraSoln + 1 systems per such pair.
    ''' </summary>
    Private mcolResGoodFilteredOne As New Collection
    Private mcolResGoodFilteredMany As New Collection
    Private mcolResGoodAll As New Collection
    ''' <summary>
    ''' Chooses between the FilteredOne collection and one of the other two; see TotalSystemsGood.
    ''' </summary>
    Private mbResShowExtSolns As Boolean
    Private mbResShowUSAPart As Boolean

    ''' <summary>
    ''' Walks the displayed solutions in rank order through FindSystemForItem, so the answer depends
    ''' on which collection is currently shown. Returns False at once when no systems were built.
    ''' </summary>
    Public Function AnySolutionsMagX() As Boolean
        'in results
        Dim i As Long
        Dim j As Long
        Dim nTotal As Long
        If mlSystemsTotal = 0 Then Return False
        nTotal = TotalSystemsGood()
        For i = 1 To nTotal
            j = FindSystemForItem(CInt(i))
            If GetSysDataLensFamily(j) = ValteLixConsts.CyneTiaLensType.enLT_MagX Then Return True
        Next i
        Return False
    End Function
    ''' <summary>
    ''' Same walk as AnySolutionsMagX, testing for enLT_Mivanex lenses instead.
    ''' </summary>
    Public Function AnySolutionsMivanex(ByRef nSolutions As Integer) As Boolean
        'in results
        Dim i As Long
        Dim j As Long
        Dim nTotal As Long
        If mlSystemsTotal = 0 Then Return False
        nTotal = TotalSystemsGood()
        For i = 1 To nTotal
            j = FindSystemForItem(CInt(i))
            If GetSysDataLensFamily(j) = ValteLixConsts.CyneTiaLensType.enLT_Mivanex Then Return True
        Next i
        Return False
    End Function
#End Region


    '************************       TEST ROUTINES FOR GUARANTEED SYSTEM PERFORMANCE ****************************************
    'aggregated data for those lenses where the kinematics are well defined and DOF depend on FNo only
    '**************************************************************************************************************************
#Region "Standard Vignetting Tests - data structure for passing data into system standard vignetting drawing routine"

    ''' <summary>
    ''' Packs what the vignetting drawing needs for one system: the requirement's object-size
    ''' dimension type, the system magnification, the lens design image size as the field limit, and
    ''' the sensor dimensions written into sDim and sDim2 by PrintData.getSensorDims. lSystem is an
    ''' mtSystems index and is not range-checked.
    ''' </summary>
    Public Function getVigFOVDrgInfo(ByVal lSystem As Long) As SystemStandardVignet.VignetFOVData_Standard
        Dim tVigFOVDat As SystemStandardVignet.VignetFOVData_Standard
        tVigFOVDat.nSpecObjSizeDimType = Requirements.ReqsGetSpecObjSizeDim
        tVigFOVDat.sMag = mtSystems(CInt(lSystem)).tRes.sMag
        tVigFOVDat.sFOVMax = mtSystems(CInt(lSystem)).tLens.sImgSizeDesign
        PrintData.getSensorDims(tVigFOVDat.sDim, tVigFOVDat.sDim2)
        Return tVigFOVDat
    End Function
#End Region

#Region "system data access"
    ''' <summary>
    ''' Indices outside 1..TotalSystems give an empty string instead of an exception. The code
    ''' itself stays empty until MakeGoodSysCode has run for that system during ranking.
    ''' </summary>
    Public Function GetSystemCode(ByVal lSystem As Integer) As String
        If lSystem < 1 Or lSystem > TotalSystems() Then
            Return ""
        Else
            Return mtSystems(lSystem).szSystemCode
        End If
    End Function
    Public Function GetSystemCodeShort(ByVal lSystem As Integer) As String
        If lSystem < 1 Or lSystem > TotalSystems() Then
            Return ""
        Else
            Return mtSystems(lSystem).szSystemCodeShort
        End If
    End Function
    ''' <summary>
    ''' Maps a 1-based display position to an mtSystems index, choosing the collection exactly as
    ''' TotalSystemsGood and SystemsDisplay do. Extra solutions shown with ReqsGetResOptNosExtraSoln
    ''' = 0 uses all systems; extra solutions with a positive count uses FilteredMany; otherwise
    ''' FilteredOne is used. A position beyond the chosen collection's count raises from the
    ''' Collection.
    ''' </summary>
    Public Function FindSystemForItem(ByVal nItem As Integer) As Integer
        If SysResShowExtSolns() Then
            If Requirements.ReqsGetResOptNosExtraSoln() = 0 Then
                Return CInt(mcolResGoodAll(nItem))
            Else
                Return CInt(mcolResGoodFilteredMany(nItem))
            End If
        Else
            Return CInt(mcolResGoodFilteredOne(nItem))
        End If
    End Function
    ''' <summary>
    ''' This accessor and the GetSysData ones after it index mtSystems directly; unlike
    ''' GetSystemCode, they do not check the range.
    ''' </summary>
    Public Function GetSysDataLensFamily(ByRef lSystem As Integer) As Short
        Return mtSystems(lSystem).tLens.n_LensFamily
    End Function
    Public Function GetSysDataLensName(ByRef lSystem As Integer) As String
        Return mtSystems(lSystem).tLens.szName.Trim
    End Function
    Public Function GetSysDataLensPartNos(ByRef lSystem As Integer) As String
        Return mtSystems(lSystem).tLens.szPartNos
    End Function
    Public Function GetSysDataFocusType(ByRef lSystem As Integer) As Short
        Return mtSystems(lSystem).nSys2FocusType
    End Function
    Public Function GetSysDataCameraAdaptType(ByRef lSystem As Integer) As Short
        Return mtSystems(lSystem).nSys1CameraAdapt
    End Function
    Public Function GetSysDataHasCustomCameraAdaptorAdaptor(ByRef lSystem As Integer) As Boolean
        Return mtSystems(lSystem).tLens.tSpecial.bCustomCAA
    End Function
    Public Function GetSysDataCustomCameraAdaptorAdaptorLen(ByRef lSystem As Integer) As Single
        Return mtSystems(lSystem).sCustomCAALen
    End Function
    Public Function GetSysHasPrismModule(ByRef lSystem As Integer) As Boolean
        Return mtSystems(lSystem).tLens.bLensFlag_Prism
    End Function
    ''' <summary>
    ''' Builds one tab-separated bill-of-materials line in szDesc and returns the lens cost. The
    ''' line holds the localised part code, the lens name, "1x", and the currency symbol with the
    ''' cost, ending in CRLF. sz3DMOdel gets sz3DModelStep for model type 0 and sz3DModelParaSolid
    ''' for type 1, and is left as passed for any other type.
    ''' </summary>
    Public Function GetSysDataLensCost(ByRef lSystem As Integer, ByRef szDesc As String, Optional ByRef sz3DMOdel As String = "") As Single
        Dim lSystemNos As Integer
        lSystemNos = lSystem
        szDesc = SystemDisplayPartCodeLocalised(lSystem) & vbTab & mtSystems(lSystemNos).tLens.szName & vbTab & "1x" & vbTab & _
            RelCost.GetCurrSymb() & CStr(mtSystems(lSystemNos).tLens.sCost) & vbCrLf
        Select Case Models3DSingle.ModelType3D()
            Case 0
                sz3DMOdel = mtSystems(lSystemNos).tLens.sz3DModelStep
            Case 1
                sz3DMOdel = mtSystems(lSystemNos).tLens.sz3DModelParaSolid
        End Select
        Return mtSystems(lSystemNos).tLens.sCost
    End Function
    ''' <summary>
    ''' The three theory getters return meaningful values only after SystemsSetup has called
    ''' Calcs.CalcResTheory.
    ''' </summary>
    Public Function getResTheoryMag() As Single
        Return mtSysTheory.tRes.sMag
    End Function
    Public Function getResTheoryFWD() As Single
        Return mtSysTheory.tRes.sFreeWDist
    End Function
    Public Function getResTheoryObjSize() As Single
        Return mtSysTheory.tRes.sObjDia
    End Function
    ''' <summary>
    ''' Cell text for one grid column of a real system, with row number 0 passed in.
    ''' </summary>
    Public Function GetDataActual(ByRef lSelectedSys As Integer, ByRef nItem As Short) As String
        Return GridContent(nItem, 0, lSelectedSys, mtSystems(lSelectedSys), False)
    End Function
    Public Function GetDataHeader(ByRef nItem As Short) As String
        Return GridHeader(nItem)
    End Function
    ''' <summary>
    ''' Uses the nominal range (scale 1), not the user-scaled one. A system accepted under a wider
    ''' magnification scale can therefore still get the warning text.
    ''' </summary>
    Public Function GetMagWarning(ByRef lSystem As Integer, ByVal nLensFamily As Integer) As String
        Dim lSystemNos As Integer
        lSystemNos = lSystem
        If Not IsLensInNominalMagRange(mtSystems(lSystemNos).tLens, nLensFamily, mtSystems(lSystemNos).tRes.sMag, mtSystems(lSystemNos).bIsLensReversed) Then
            Return MagnificationTextWarn()
        Else
            Return ""
        End If
    End Function
    Public Function SysExtTubeNos(ByRef lSystem As Integer) As Short
        Return mtSystems(lSystem).nExtTubesTotal
    End Function
    ''' <summary>
    ''' Counts tubes whose drawing key equals either of the two thin-tube keys compared below, and
    ''' reports True when there are more than two. For example, three such tubes give True and two
    ''' give False.
    ''' </summary>
    Private Function IsExcessThinPentaxExTubes(ByRef lSystem As Integer) As Boolean
        Dim nThin As Short
        Dim i As Short
        Dim nTubes As Short
        Dim lSystemNos As Integer
        lSystemNos = lSystem
        nTubes = mtSystems(lSystemNos).nExtTubesTotal
        If nTubes > 0 Then
            For i = 1 To nTubes
                If mtSystems(lSystemNos).szExtTubesDrgKeys(i) = SYSDRG_KEY_EXTN_PENTAX_05 Or _
                        mtSystems(lSystemNos).szExtTubesDrgKeys(i) = SYSDRG_KEY_EXTN_PENTAX_1 Then nThin = CShort(nThin + 1)
            Next i
        End If
        If nThin > 2 Then
            Return True
        Else
            Return False
        End If
    End Function
    Public Sub SysCaptionExtTubesSorted(ByRef lSystem As Integer, ByRef nTubesDiff As Short, ByRef tTubesDiff() As PrintData.ExtTubeDesc)
        'groups identical extension tubes, counting the units of each
        Dim nNew As Short
        Dim i As Short
        Dim j As Short
        Dim nTubes As Short
        Dim szCapt() As String
        Dim szLen() As String
        Dim szPartNos() As String
        Dim szDrgKeys() As String
        Dim lSystemNos As Integer
        Dim m As Integer

        ' nTubesDiff is reset here, but tTubesDiff is written only for new groups. With no tubes,
        ' the routine exits and leaves the caller's array as passed.
        nTubesDiff = 0
        lSystemNos = lSystem
        nTubes = mtSystems(lSystemNos).nExtTubesTotal
        If nTubes > 0 Then
            ReDim szCapt(nTubes)
            ReDim szLen(nTubes)
            ReDim szPartNos(nTubes)
            ReDim szDrgKeys(nTubes)
            szCapt(0) = ""
            szPartNos(0) = ""
            For i = 1 To nTubes
                szCapt(i) = "Extension Tube"
                ' Length text comes from the tube's minimum length, e.g. 12.5 becomes "12.5mm".
                szLen(i) = Format(mtSystems(lSystemNos).sExtTubeLenMin(i), "0.0mm")
                szPartNos(i) = mtSystems(lSystemNos).szExtTubes(i)
                szDrgKeys(i) = mtSystems(lSystemNos).szExtTubesDrgKeys(i)
            Next i
        Else
            Exit Sub
        End If

        ' Tubes are grouped by part number in first-seen order, with entries from index 1.
        ' Example: part numbers A, B, A give A with 2 units, then B with 1 unit. Each group keeps
        ' the caption, length and drawing key of its first tube.
        For i = 1 To nTubes
            nNew = -1
            For j = 1 To nTubesDiff
                If szPartNos(i) = tTubesDiff(j).szPartNos Then
                    nNew = 0
                    tTubesDiff(j).nUnits = CShort(tTubesDiff(j).nUnits + 1)
                End If
            Next j
            If nNew = -1 Then
                nTubesDiff = CShort(nTubesDiff + 1)
                ' ReDim Preserve resizes the caller's array to exactly the group count, so callers
                ' may pass any starting size.
                ReDim Preserve tTubesDiff(nTubesDiff)
                m = nTubesDiff
                tTubesDiff(m).nUnits = 1
                tTubesDiff(m).szCapt = szCapt(i)
                tTubesDiff(m).szLen = szLen(i)
                tTubesDiff(m).szPartNos = szPartNos(i)
                tTubesDiff(m).szDrgKey = szDrgKeys(i)
            End If
        Next i
    End Sub
    ''' <summary>
    ''' Callers must initialise both outputs. They are left as passed when no focuser part is used
    ''' and for enFT_DIY.
    ''' </summary>
    Public Sub SysCaptionFocuserPartNos(ByRef lSystem As Integer, ByRef nLensType As Short, ByRef nFocusType As Short, ByRef szFocusType As String, ByRef szPartNos As String)
        Dim lSystemNos As Integer
        lSystemNos = lSystem
        ' Nothing is written unless the requirements say a focuser is used for this lens type and
        ' focus type. The part lookup gets the system's own camera adapter, focuser unit, lens
        ' part number and reversal flag, so two systems of the same lens can yield different part
        ' numbers.
        If Requirements.ReqsUseLINOFocuser(nLensType, nFocusType) Then
            Select Case nFocusType
                Case ValteLixConsts.CyneTiaFocusType.enFT_ModularFocus
                    szFocusType = "Modular Focus"
                    szPartNos = ValteLixConsts.GetFocuserPartNos(nLensType, mtSystems(lSystemNos).nSys1CameraAdapt, nFocusType, mtSystems(lSystemNos).nFocusUnitNos, mtSystems(lSystemNos).tLens.szPartNos, mtSystems(lSystemNos).bIsLensReversed)
                Case ValteLixConsts.CyneTiaFocusType.enFT_SmartFocus
                    szFocusType = "Smart Focus"
                    szPartNos = ValteLixConsts.GetFocuserPartNos(nLensType, mtSystems(lSystemNos).nSys1CameraAdapt, nFocusType, mtSystems(lSystemNos).nFocusUnitNos, mtSystems(lSystemNos).tLens.szPartNos, mtSystems(lSystemNos).bIsLensReversed)
                Case ValteLixConsts.CyneTiaFocusType.enFT_FocusAdapter
                    ' enFT_FocusAdapter blanks both outputs, and DrawFocuser draws nothing for
                    ' that type.
                    szFocusType = ""
                    szPartNos = ""
                Case ValteLixConsts.CyneTiaFocusType.enFT_FocusUnit
                    szFocusType = "Focus Unit"
                    szPartNos = ValteLixConsts.GetFocuserPartNos(nLensType, mtSystems(lSystemNos).nSys1CameraAdapt, nFocusType, mtSystems(lSystemNos).nFocusUnitNos, mtSystems(lSystemNos).tLens.szPartNos, mtSystems(lSystemNos).bIsLensReversed)
                Case ValteLixConsts.CyneTiaFocusType.enFT_FocusTubeInspec
                    szFocusType = "Focus Tube"
                    szPartNos = ValteLixConsts.GetFocuserPartNos(nLensType, mtSystems(lSystemNos).nSys1CameraAdapt, nFocusType, mtSystems(lSystemNos).nFocusUnitNos, mtSystems(lSystemNos).tLens.szPartNos, mtSystems(lSystemNos).bIsLensReversed)
                Case ValteLixConsts.CyneTiaFocusType.enFT_DIY
            End Select
        End If
    End Sub
    ''' <summary>
    ''' The adapter part depends on family, focus type, the lens's default EFL from LensOM, the lens
    ''' part number and reversal.
    ''' </summary>
    Public Function SysCaptionLensAdapterPartNos(ByRef lSystem As Integer) As String
        Dim lSystemNos As Integer
        Dim sEFL As Single
        lSystemNos = lSystem
        sEFL = LensOM.getOMLensEFLDef(mtSystems(lSystemNos).tLens)
        Return ValteLixConsts.GetLensAdapterPartNos(mtSystems(lSystemNos).tLens.n_LensFamily, mtSystems(lSystemNos).nSys2FocusType, sEFL, _
                mtSystems(lSystemNos).tLens.szPartNos, mtSystems(lSystemNos).bIsLensReversed)
    End Function
    Public Function SysCaptionPrismAdapterPartNos(ByRef lSystem As Integer) As String
        Dim lSystemNos As Integer
        lSystemNos = lSystem
        Return ValteLixConsts.GetPrismModulePartNos(mtSystems(lSystemNos).tLens.bLensFlag_Prism)
    End Function
    ''' <summary>
    ''' Reads the camera adapter from the current requirements rather than from a system, so the
    ''' answer is the same for every system. True only for modular or smart focus combined with the
    ''' M72, M90 or M95 adapter.
    ''' </summary>
    Public Function IsM72M90M95ForModularSmartFocus(ByRef nFocusType As Short) As Boolean
        Dim bIsM72 As Boolean = False
        Dim nCameraAdapter As Short = Requirements.ReqsGetLINOCameraAdapter()
        Select Case nFocusType
            Case ValteLixConsts.CyneTiaFocusType.enFT_ModularFocus, ValteLixConsts.CyneTiaFocusType.enFT_SmartFocus
                If nCameraAdapter = ValteLixConsts.CyneTiaCameraAdapt.enCA_M72 Or _
                    nCameraAdapter = ValteLixConsts.CyneTiaCameraAdapt.enCA_M90 Or _
                    nCameraAdapter = ValteLixConsts.CyneTiaCameraAdapt.enCA_M95 Then bIsM72 = True
        End Select
        Return bIsM72
    End Function
    ''' <summary>
    ''' Only enLT_CCDLargeFormat lenses in that adapter and focus case use the M72 drawing order.
    ''' </summary>
    Public Function IsStandardOrder(ByRef nLensFamily As Short, ByRef nFocusType As Short) As Boolean
        If nLensFamily <> ValteLixConsts.CyneTiaLensType.enLT_CCDLargeFormat Then
            Return True
        Else
            Return Not IsM72M90M95ForModularSmartFocus(nFocusType)
        End If
    End Function
    Public Function IsSystemReversed(ByRef lSystem As Integer) As Boolean
        Return mtSystems(lSystem).bIsLensReversed
    End Function
    Public Function TotalSystems() As Long
        Return mlSystemsTotal
    End Function
    ''' <summary>
    ''' Count of the collection that FindSystemForItem indexes. The two must use the same selection
    ''' rule, or positions would run past the end of the collection.
    ''' </summary>
    Public Function TotalSystemsGood() As Long
        If SysResShowExtSolns() Then
            If Requirements.ReqsGetResOptNosExtraSoln() = 0 Then
                Return mnSystemsGoodAll
            Else
                Return mnSystemsGoodFilteredMany
            End If
        Else
            Return mnSystemsGoodFilteredOne
        End If
    End Function
    Public Function SysResShowExtSolns() As Boolean
        Return mbResShowExtSolns
    End Function
    ''' <summary>
    ''' Changing this switches which ranked collection every reader uses. No re-ranking is needed,
    ''' because SystemsRank builds all three collections together.
    ''' </summary>
    Public Sub SysResShowExtSolnsSet(ByRef bSet As Boolean)
        mbResShowExtSolns = bSet
    End Sub
    Public Function SysResShowUSAPart() As Boolean
        SysResShowUSAPart = mbResShowUSAPart
        SysResShowUSAPart = False
    End Function
    Public Sub SysResShowUSAPartSet(ByRef bSet As Boolean)
        mbResShowUSAPart = bSet
    End Sub
#End Region

    ''' <summary>
    ''' Resource names for part drawings: DrawEleGraphic looks each key up with
    ''' My.Resources.ResourceManager.GetObject. The schematic uses the same lens key with an "L"
    ''' prefix.
    ''' </summary>
    Private Const SYSDRG_KEY_LENS_LFORMAT = "lens_lformat_rodagon"
    Private Const SYSDRG_KEY_LENS_RODAGON_F = "lens_rodagon_f"
    Private Const SYSDRG_KEY_LENS_RODAGON_M42 = "lens_rodagon_M42"
    Private Const SYSDRG_KEY_LENS_ME_VIS_C = "lens_MeVis_C"
    Private Const SYSDRG_KEY_LENS_ME_VIS_CF = "lens_MeVis_CF"
    Private Const SYSDRG_KEY_LENS_INSPEC_XM_f14 = "lens_inspec_xM_f1_4"
    Private Const SYSDRG_KEY_LENS_INSPEC_XM_f28 = "lens_inspec_xM_f2_8"
    Private Const SYSDRG_KEY_LENS_INSPEC_XL_f4 = "lens_inspec_xL_f4"
    Private Const SYSDRG_KEY_LENS_INSPEC_XL_f4_60_175 = "lens_inspec_xL_f4_60_175"
    Private Const SYSDRG_KEY_LENS_INSPEC_XL_f4_100_175 = "lens_inspec_xL_f4_100_175"
    Private Const SYSDRG_KEY_LENS_INSPEC_XL_f56 = "lens_inspec_xL_f5_6"
    Private Const SYSDRG_KEY_LENS_INSPEC_XL_f4_105_3_5x = "lens_inspec_xL_f4_105_3p5x"
    Private Const SYSDRG_KEY_APO_RODAGON_HR_05x = "lens_apo_rodagon_hr_05x"
    Private Const SYSDRG_KEY_MACRO_CCD_2x_8x = "lens_macro_ccd_mag2_0x_8_0x"
    Private Const SYSDRG_KEY_MACRO_CCD_p14x_1x = "lens_macro_ccd_mag0_14x_1_0x"
    Public Const SYSDRG_KEY_SPECIAL_INSPECL_FLOAT = "lens_special_inspec_l_float"
    Public Const SYSDRG_KEY_SPECIAL_FLO_X = "lens_special_flo_x"
    Public Const SYSDRG_KEY_MAGX_2x = "lens_magx_2x"
    Public Const SYSDRG_KEY_MAGX_5x = "lens_magx_5x"
    Public Const SYSDRG_KEY_MAGX_4_5x = "lens_magx_4_5x"
    Public Const SYSDRG_KEY_MAGX_11x = "lens_magx_11x"
    Public Const SYSDRG_KEY_MAGX_8x = "lens_magx_8x"
    Public Const SYSDRG_KEY_MAGX_18x = "lens_magx_18x"
    Public Const SYSDRG_KEY_MAGX_3_5x = "lens_magx_3_5x"
    Public Const SYSDRG_KEY_MAGX_8_7x = "lens_magx_8_7x"
    Public Const SYSDRG_KEY_MAGX_13_8x = "lens_magx_13_8x"
    Public Const SYSDRG_KEY_MIVANEX = "lens_mivanex"

    Private Const SYSDRG_KEY_ADAPT_CAMERA = "adapter_camera" 'add .bmp to it to get reference to drg
    Private Const SYSDRG_KEY_ADAPT_CAMERA_CMOUNT = "adapter_camera_c_mount"
    Private Const SYSDRG_KEY_ADAPT_CAMERA_FMOUNT = "adapter_camera_f_mount"
    Private Const SYSDRG_KEY_ADAPT_CAMERA_SLR_M42 = "adapter_camera_SLR"
    Private Const SYSDRG_KEY_ADAPT_CAMERA_M72 = "adapter_camera_m72"
    Private Const SYSDRG_KEY_ADAPT_CAMERA_M58 = "adapter_camera_m58"
    ''' <summary>
    ''' The M95 and M90 camera adapters reuse the M72 drawing, as the three matching extension-tube
    ''' keys below also do.
    ''' </summary>
    Private Const SYSDRG_KEY_ADAPT_CAMERA_M95 = "adapter_camera_m72"
    Private Const SYSDRG_KEY_ADAPT_CAMERA_M90 = "adapter_camera_m72"
    Private Const SYSDRG_KEY_ADAPT_CAMERA_MAGX_M42 = "adapter_camera_magx_m42"
    Private Const SYSDRG_KEY_ADAPT_CAMERA_MAGX_M72 = "adapter_camera_magx_m72"
    Private Const SYSDRG_KEY_ADAPT_CAMERA_MAGX_M95 = "adapter_camera_magx_m95"
    ''' <summary>
    ''' The c-mount, f-mount and m58 adapters for enLT_MagX share one generic drawing.
    ''' </summary>
    Private Const SYSDRG_KEY_ADAPT_CAMERA_MAGX_CMOUNT = "adapter_camera_magx_generic"
    Private Const SYSDRG_KEY_ADAPT_CAMERA_MAGX_FMOUNT = "adapter_camera_magx_generic"
    Private Const SYSDRG_KEY_ADAPT_CAMERA_MAGX_M58 = "adapter_camera_magx_generic"

    Private Const SYSDRG_KEY_ADAPT_LENS = "adapter_lens" 'add .bmp to it to get reference to drg
    Private Const SYSDRG_KEY_ADAPT_LENS_VGROOVE = "adapter_lens_vgroove"

    Private Const SYSDRG_KEY_EXTN_TUBE_SML = "ext_tube_sml"
    Public Const SYSDRG_KEY_EXTN_TUBE_MOD_25mm = "ext_tube_mod_focus_25mm"
    Public Const SYSDRG_KEY_EXTN_TUBE_MOD_60mm = "ext_tube_mod_focus_60mm"
    Public Const SYSDRG_KEY_EXTN_TUBE_MOD_87mm = "ext_tube_mod_focus_87_5mm"
    Public Const SYSDRG_KEY_EXTN_TUBE_SMART_12mm = "ext_tube_smart_focus_12mm"
    Public Const SYSDRG_KEY_EXTN_TUBE_SMART_24mm = "ext_tube_smart_focus_24mm"
    Public Const SYSDRG_KEY_EXTN_TUBE_SMART_48mm = "ext_tube_smart_focus_48mm"
    Public Const SYSDRG_KEY_EXTN_TUBE_SMART_120mm = "ext_tube_smart_focus_120mm"
    Public Const SYSDRG_KEY_EXTN_TUBE_M72 = "ext_tube_m72"
    Public Const SYSDRG_KEY_EXTN_TUBE_M90 = "ext_tube_m72"
    Public Const SYSDRG_KEY_EXTN_TUBE_M95 = "ext_tube_m72"
    ''' <summary>
    ''' These first two tube keys are the ones counted by the thin-tube check above.
    ''' </summary>
    Public Const SYSDRG_KEY_EXTN_PENTAX_05 = "ext_tube_pentax_0_5mm"
    Public Const SYSDRG_KEY_EXTN_PENTAX_1 = "ext_tube_pentax_1mm"
    Public Const SYSDRG_KEY_EXTN_PENTAX_5 = "ext_tube_pentax_5mm"
    Public Const SYSDRG_KEY_EXTN_PENTAX_10 = "ext_tube_pentax_10mm"
    Public Const SYSDRG_KEY_EXTN_PENTAX_20 = "ext_tube_pentax_20mm"
    Public Const SYSDRG_KEY_EXTN_PENTAX_40 = "ext_tube_pentax_40mm"

    Private Const SYSDRG_KEY_FOCUS_MODULAR = "focus_modular"
    Private Const SYSDRG_KEY_FOCUS_SMART = "focus_smart"

    ''' <summary>
    ''' Keys used for the enFT_FocusAdapter focus type: the lens adapter, counter ring, adapter
    ''' adapter, and the camera adapter drawn when the camera adapter code is 0.
    ''' </summary>
    Private Const SYSDRG_KEY_FAS_ADAPT_LENS = "fas_adapter_lens_101"
    Private Const SYSDRG_KEY_FAS_COUNTER_RING = "fas_counter_ring_102"
    Private Const SYSDRG_KEY_FAS_ADAPT_ADAPTER = "fas_adapter_adapter_104"
    Private Const SYSDRG_KEY_FAS_ADAPT_CAMERA_CMOUNT = "fas_adapter_camera_105"
    Public Const SYSDRG_KEY_FAS_EXTN_TUBE = "fas_ext_tube_106"

    Private Const SYSDRG_KEY_FOCUS_FUNIT = "focus_focusunit"
    Private Const SYSDRG_KEY_FOCUS_TUBE_INSPEC56 = "focus_focustube"

    Private Const SYSDRG_KEY_RETRO_RING = "retro_ring"

    Private Const SYSDRG_KEY_PRISM_ADAPTER = "adapter_prism"

    Private Const SYSDRG_KEY_CUSTOM_ADAPT_ADAPTER = "adapter_adapter_custom"
    Private Const SYSDRG_KEY_CUSTOM_ADAPT_ADAPTER_VAR = "adapter_adapter_custom_var"

    ''' <summary>
    ''' Order matters: SystemsRank reads the mtSystems and mtSysTheory that SystemsSetup has just
    ''' rebuilt, and it re-ranks from scratch after clearing all three collections.
    ''' </summary>
    Public Sub SystemsFindBest()
        'finds the best combinations....
        SystemsSetup()
        SystemsRank()
        SystemsShowStatus("", Cursors.Default)
    End Sub
#Region "schematic for 'design my system','selected system', and 'theory' tabs..."
    ''' <summary>
    ''' Draws the summary schematic for one system, or for the theory solution when lSystem is below
    ''' 1. All text and lines use fixed pixel coordinates laid out around X_MID and Y_MID.
    ''' </summary>
    Public Sub SchematicSelDraw(ByRef lSystem As Integer, _
                ByVal objGraphicsSch As System.Drawing.Graphics, _
                    ByVal objFont As Font, ByVal objFontHead As Font, ByVal objBrush As System.Drawing.Brush)

        Dim bTheory As Boolean
        Dim lSensorHeight As Long
        Dim sdf As New StringFormat

        Const PIC_HEIGHT As Integer = 12
        Const PIC_WIDTH As Integer = 200
        Dim rectText As New Rectangle(0, 0, PIC_WIDTH, PIC_HEIGHT)
        sdf.Alignment = StringAlignment.Center

        Dim lSensorThick As Long
        Dim tSys As SystemData
        Dim sz As String
        Dim sz3 As String
        Dim sz2 As String
        Dim szHead As String
        Dim szW As String
        Dim sDrgBrush As Brush

        If lSystem < 1 Then
            'theory system
            tSys = mtSysTheory
            szHead = "Theoretical Solution"
            bTheory = True
        Else
            tSys = mtSystems(lSystem)
            szHead = tSys.tLens.szName
            bTheory = False
            If mtSystems(lSystem).bIsLensReversed Then
                szHead += " [Retro]"
            End If
        End If

        sz = ""
        sz3 = ""
        sz2 = ""
        szW = ""
        ' 99 is the lens width used for the theory schematic, where no lens picture sets it. With
        ' 99, the left lens edge lands at CLng(355 - 49.5) = 306 (half-even rounding of 305.5) and
        ' the right edge at CLng(404.5) = 404.
        lSensorThick = 99
        lSensorHeight = 0

        objGraphicsSch.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
        If lSystem > 0 Then
            ' The lens is drawn first only to learn its scaled width through the ByRef
            ' lSensorThick; the line drawing needs that width to place arrows at the lens edges.
            ' The second call repaints the lens over those lines.
            DrawLensOnSchematic(lSystem, lSensorThick, lSensorHeight, X_MID, Y_MID, 150, objGraphicsSch, objBrush, objFont)
            SchematicSelDraw_AllLines(objGraphicsSch, tSys, lSensorThick) 'draw everything except lens
            DrawLensOnSchematic(lSystem, lSensorThick, lSensorHeight, X_MID, Y_MID, 150, objGraphicsSch, objBrush, objFont) 'lens on top of lines
        Else
            SchematicSelDraw_AllLines(objGraphicsSch, tSys, lSensorThick) 'if no solutions... No lens to draw!
        End If

        With frmMain
            ' Object and image sizes are converted from their stored values to displayed sizes
            ' before formatting, the same conversion the grid uses.
            sz = Format(Calcs.CnvHalfHeightToDispSize(tSys.tRes.sObjDia), "0.0mm")
            SystemConfigDrgs.MX_DrawText("Object", objGraphicsSch, objFont, objBrush, 82, 160, StringAlignment.Far)
            SystemConfigDrgs.MX_DrawText(sz, objGraphicsSch, objFont, objBrush, 82, 175, StringAlignment.Far)

            sz = Format(Calcs.CnvHalfHeightToDispSize(tSys.tRes.sImgDia), "0.0mm")
            SystemConfigDrgs.MX_DrawText("Image", objGraphicsSch, objFont, objBrush, 625, 160, StringAlignment.Near)
            SystemConfigDrgs.MX_DrawText(sz, objGraphicsSch, objFont, objBrush, 625, 175, StringAlignment.Near)

            SystemConfigDrgs.MX_DrawText(szHead, objGraphicsSch, objFontHead, objBrush, X_MID, 30, StringAlignment.Center)

            ' enLT_Mivanex systems get no total working distance, matching the blank grid cells
            ' for that family.
            If tSys.tLens.n_LensFamily = ValteLixConsts.CyneTiaLensType.enLT_Mivanex Then
                sz2 = "Total Working Distance - Configuration Dependent [Optems]!"
            Else
                sz2 = "Total Working Distance: " & Format(tSys.tRes.sTrack, "0.0mm")
            End If
            SystemConfigDrgs.MX_DrawText(sz2, objGraphicsSch, objFont, objBrush, X_MID, 247, StringAlignment.Center)

            sz3 = "[System Schematic - not to scale]"
            SystemConfigDrgs.MX_DrawText(sz3, objGraphicsSch, objFont, objBrush, X_MID, 265, StringAlignment.Center)

            ' The free working distance shown is net of the prism module, as in the grid for real
            ' systems.
            sz3 = "    Free Working Distance: " & Format(tSys.tRes.sFreeWDmPrism, "0.0mm")
            SystemConfigDrgs.MX_DrawText(sz3, objGraphicsSch, objFont, objBrush, 102, 75, StringAlignment.Near)

            szW = GridContent(SysResCols.enSR_FlangeChip, 0, lSystem, tSys, bTheory)
            sz3 = "Flange Focal Distance: " & szW
            SystemConfigDrgs.MX_DrawText(sz3 & "    ", objGraphicsSch, objFont, objBrush, 598, 75, StringAlignment.Far)

            szW = GridContent(SysResCols.enSR_DofField, 0, lSystem, tSys, bTheory)
            sz3 = "Depth of Field: " & szW
            SystemConfigDrgs.MX_DrawText(sz3, objGraphicsSch, objFont, objBrush, 102, 10, StringAlignment.Center)

            ' The circle-of-confusion requirement is multiplied by 1000 and shown in micrometres,
            ' e.g. 0.0055 becomes "5.5um".
            sz3 = "(Pixel size: " & Format(1000 * Requirements.ReqsGetSpecCircOfConf, "0.0um") & ")"
            SystemConfigDrgs.MX_DrawText(sz3, objGraphicsSch, objFont, objBrush, 102, 25, StringAlignment.Center)

            ' The warning uses the nominal (unscaled) magnification range. The reassurance text
            ' appears only when the range is scaled (ReqsGetResOptMagScale above 1) and the system
            ' lies within the nominal range.
            If Not Systems.IsLensInNominalMagRange(tSys.tLens, tSys.tLens.n_LensFamily, tSys.tRes.sMag, tSys.bIsLensReversed) Then
                sDrgBrush = System.Drawing.Brushes.Red
                SystemConfigDrgs.MX_DrawText(Systems.MagnificationTextWarn, objGraphicsSch, objFont, sDrgBrush, X_MID, 45, StringAlignment.Center)
            Else
                If Requirements.ReqsGetResOptMagScale() > 1 Then
                    sz3 = "This lens is operating inside the optimised magnification range"
                    SystemConfigDrgs.MX_DrawText(sz3, objGraphicsSch, objFont, objBrush, X_MID, 45, StringAlignment.Center)
                End If
            End If

        End With

    End Sub
    ''' <summary>
    ''' All coordinates are fixed pixels of the schematic except the two short horizontal arrows at
    ''' y = 90, whose inner ends follow the lens width lWidth and the lens data. One pen is shared
    ''' and reconfigured by every helper call, then disposed here.
    ''' </summary>
    Private Sub SchematicSelDraw_AllLines(ByVal objGraphicsSch As System.Drawing.Graphics, ByVal tSystem As SystemData, ByVal lWidth As Long)
        'draws all the static stuff (text, lines, arrows, etc)...
        Const BLACK_VAL As Integer = 50
        Dim colBlack As Color = Color.FromArgb(BLACK_VAL, BLACK_VAL, BLACK_VAL)
        Dim colGrey As Color = Color.FromArgb(255, 100, 100, 100)
        Const LINE_BLACK_WIDTH = 2
        Const LINE_GREY_WIDTH = 1
        Dim objPen As Pen

        Dim sToFFD As Single
        Dim sHalfWidth As Single
        Dim lEFD As Long
        Dim lFFD As Long
        Dim lBFD As Long
        sToFFD = tSystem.tLens.s_Back
        sHalfWidth = tSystem.tLens.sLensLength
        lEFD = CLng(X_MID - lWidth / 2)
        lFFD = CLng(X_MID + lWidth / 2)
        lBFD = 0
        If sHalfWidth <> 0 Then
            ' The image-side arrow start is scaled from the lens's s_Back against sLensLength over the
            ' drawn lens width. E.g. width 100, s_Back 20 and sLensLength 50 give 40 pixels. A zero
            ' sLensLength gives 0.
            lBFD = CLng(CSng(lWidth * sToFFD / sHalfWidth))
        End If

        ' The initial colour, width and caps are overwritten by the first helper call; the pen
        ' exists here only so the helpers can share one instance.
        objPen = New Pen(Color.Red, 3)
        objPen.EndCap = LineCap.SquareAnchor
        objPen.StartCap = LineCap.ArrowAnchor

        'FFD---
        SchematicSelDraw_OneLine(objGraphicsSch, objPen, 101, 90, CInt(lEFD), 90, LineCap.ArrowAnchor, LineCap.SquareAnchor, System.Drawing.Drawing2D.DashStyle.Solid, colGrey, LINE_GREY_WIDTH)
        SchematicSelDraw_ArrowHead(objGraphicsSch, objPen, 101, 90, ARROW_DIRN.LEFT, colGrey, 5)

        '---BFD
        SchematicSelDraw_OneLine(objGraphicsSch, objPen, CInt(lFFD - lBFD), 90, 609, 90, LineCap.SquareAnchor, LineCap.ArrowAnchor, System.Drawing.Drawing2D.DashStyle.Solid, colGrey, LINE_GREY_WIDTH)
        SchematicSelDraw_ArrowHead(objGraphicsSch, objPen, 609, 90, ARROW_DIRN.RIGHT, colGrey, 5)

        '<---->TWD
        SchematicSelDraw_OneLine(objGraphicsSch, objPen, 101, 263, 609, 263, LineCap.ArrowAnchor, LineCap.ArrowAnchor, System.Drawing.Drawing2D.DashStyle.Solid, colGrey, LINE_GREY_WIDTH)
        SchematicSelDraw_ArrowHead(objGraphicsSch, objPen, 101, 263, ARROW_DIRN.LEFT, colGrey, 5)
        SchematicSelDraw_ArrowHead(objGraphicsSch, objPen, 609, 263, ARROW_DIRN.RIGHT, colGrey, 5)

        '---
        SchematicSelDraw_OneLine(objGraphicsSch, objPen, 101, Y_MID, 609, Y_MID, LineCap.NoAnchor, LineCap.NoAnchor, System.Drawing.Drawing2D.DashStyle.Dot, colGrey, LINE_GREY_WIDTH)

        '---Parallel Rays
        SchematicSelDraw_OneLine(objGraphicsSch, objPen, 47, 100, 101, 100, LineCap.NoAnchor, LineCap.NoAnchor, System.Drawing.Drawing2D.DashStyle.Dot, colGrey, LINE_GREY_WIDTH)
        SchematicSelDraw_OneLine(objGraphicsSch, objPen, 47, 248, 101, 248, LineCap.NoAnchor, LineCap.NoAnchor, System.Drawing.Drawing2D.DashStyle.Dot, colGrey, LINE_GREY_WIDTH)
        SchematicSelDraw_OneLine(objGraphicsSch, objPen, 663, 100, 609, 100, LineCap.NoAnchor, LineCap.NoAnchor, System.Drawing.Drawing2D.DashStyle.Dot, colGrey, LINE_GREY_WIDTH)
        SchematicSelDraw_OneLine(objGraphicsSch, objPen, 663, 248, 609, 248, LineCap.NoAnchor, LineCap.NoAnchor, System.Drawing.Drawing2D.DashStyle.Dot, colGrey, LINE_GREY_WIDTH)

        '---Lens
        SchematicSelDraw_OneLine(objGraphicsSch, objPen, 101, 100, 310, Y_MID, LineCap.NoAnchor, LineCap.NoAnchor, System.Drawing.Drawing2D.DashStyle.Solid, colBlack, LINE_BLACK_WIDTH)
        SchematicSelDraw_OneLine(objGraphicsSch, objPen, 101, 248, 310, Y_MID, LineCap.NoAnchor, LineCap.NoAnchor, System.Drawing.Drawing2D.DashStyle.Solid, colBlack, LINE_BLACK_WIDTH)
        SchematicSelDraw_OneLine(objGraphicsSch, objPen, 400, Y_MID, 609, 100, LineCap.NoAnchor, LineCap.NoAnchor, System.Drawing.Drawing2D.DashStyle.Solid, colBlack, LINE_BLACK_WIDTH)
        SchematicSelDraw_OneLine(objGraphicsSch, objPen, 400, Y_MID, 609, 248, LineCap.NoAnchor, LineCap.NoAnchor, System.Drawing.Drawing2D.DashStyle.Solid, colBlack, LINE_BLACK_WIDTH)

        '----FFD:
        SchematicSelDraw_OneLine(objGraphicsSch, objPen, 51, 248, 51, 100, LineCap.ArrowAnchor, LineCap.ArrowAnchor, System.Drawing.Drawing2D.DashStyle.Solid, colGrey, LINE_GREY_WIDTH)
        SchematicSelDraw_ArrowHead(objGraphicsSch, objPen, 51, 100, ARROW_DIRN.UP, colGrey, 5)
        SchematicSelDraw_ArrowHead(objGraphicsSch, objPen, 51, 248, ARROW_DIRN.DOWN, colGrey, 5)


        ' A white stroke over the middle of the vertical arrow, between y = 137 and 211, leaves a
        ' gap in the line. The same is done at x = 659 below.
        SchematicSelDraw_OneLine(objGraphicsSch, objPen, 51, 211, 51, 137, LineCap.ArrowAnchor, LineCap.ArrowAnchor, System.Drawing.Drawing2D.DashStyle.Solid, Color.White, LINE_BLACK_WIDTH)

        'BFD:
        SchematicSelDraw_OneLine(objGraphicsSch, objPen, 101, 267, 101, 55, LineCap.NoAnchor, LineCap.NoAnchor, System.Drawing.Drawing2D.DashStyle.Dot, colGrey, LINE_GREY_WIDTH)
        SchematicSelDraw_OneLine(objGraphicsSch, objPen, 101, 248, 101, 100, LineCap.ArrowAnchor, LineCap.ArrowAnchor, System.Drawing.Drawing2D.DashStyle.Solid, colBlack, LINE_BLACK_WIDTH)

        SchematicSelDraw_ArrowHead(objGraphicsSch, objPen, 101, 100, ARROW_DIRN.UP, colBlack, 7)
        SchematicSelDraw_ArrowHead(objGraphicsSch, objPen, 101, 248, ARROW_DIRN.DOWN, colBlack, 7)

        SchematicSelDraw_OneLine(objGraphicsSch, objPen, 609, 267, 609, 86, LineCap.NoAnchor, LineCap.NoAnchor, System.Drawing.Drawing2D.DashStyle.Dot, colGrey, LINE_GREY_WIDTH)
        SchematicSelDraw_OneLine(objGraphicsSch, objPen, 609, 248, 609, 100, LineCap.ArrowAnchor, LineCap.ArrowAnchor, System.Drawing.Drawing2D.DashStyle.Solid, colBlack, LINE_BLACK_WIDTH)

        SchematicSelDraw_ArrowHead(objGraphicsSch, objPen, 609, 100, ARROW_DIRN.UP, colBlack, 7)
        SchematicSelDraw_ArrowHead(objGraphicsSch, objPen, 609, 248, ARROW_DIRN.DOWN, colBlack, 7)

        'Total offset obj to sensor
        SchematicSelDraw_OneLine(objGraphicsSch, objPen, 659, 248, 659, 100, LineCap.ArrowAnchor, LineCap.ArrowAnchor, System.Drawing.Drawing2D.DashStyle.Solid, colGrey, LINE_GREY_WIDTH)

        SchematicSelDraw_OneLine(objGraphicsSch, objPen, 659, 211, 659, 137, LineCap.NoAnchor, LineCap.NoAnchor, System.Drawing.Drawing2D.DashStyle.Solid, Color.White, LINE_BLACK_WIDTH)
        SchematicSelDraw_ArrowHead(objGraphicsSch, objPen, 659, 100, ARROW_DIRN.UP, colGrey, 5)
        SchematicSelDraw_ArrowHead(objGraphicsSch, objPen, 659, 248, ARROW_DIRN.DOWN, colGrey, 5)

        'Space Between Cameras
        SchematicSelDraw_OneLine(objGraphicsSch, objPen, 74, 55, 128, 55, LineCap.ArrowAnchor, LineCap.ArrowAnchor, System.Drawing.Drawing2D.DashStyle.Dot, colGrey, LINE_GREY_WIDTH)
        SchematicSelDraw_ArrowHead(objGraphicsSch, objPen, 74, 55, ARROW_DIRN.LEFT, colGrey, 5)
        SchematicSelDraw_ArrowHead(objGraphicsSch, objPen, 128, 55, ARROW_DIRN.RIGHT, colGrey, 5)

        SchematicSelDraw_OneLine(objGraphicsSch, objPen, 74, 68, 74, 42, LineCap.NoAnchor, LineCap.NoAnchor, System.Drawing.Drawing2D.DashStyle.Solid, colGrey, LINE_GREY_WIDTH)
        SchematicSelDraw_OneLine(objGraphicsSch, objPen, 128, 68, 128, 42, LineCap.NoAnchor, LineCap.NoAnchor, System.Drawing.Drawing2D.DashStyle.Solid, colGrey, LINE_GREY_WIDTH)

        objPen.Dispose()

    End Sub
    ''' <summary>
    ''' Draws a short stroke of length nWidth + 2 ending at the tip (nX1, nY1), with the arrow cap
    ''' at the tip; the stroke runs away from the pointing direction. Example: UP at (101, 100) with
    ''' width 7 draws from (101, 100) to (101, 109).
    ''' </summary>
    Private Sub SchematicSelDraw_ArrowHead(ByVal objGraphics As System.Drawing.Graphics, _
            ByVal objPen As Pen, ByVal nX1 As Integer, ByVal nY1 As Integer, ByVal dirn As ARROW_DIRN, ByVal colour As Color, ByVal nWidth As Integer)
        Dim X2 As Integer
        Dim Y2 As Integer
        Dim lOffset As Long
        lOffset = nWidth + 2
        X2 = nX1
        Y2 = nY1
        Select Case dirn
            Case ARROW_DIRN.UP
                Y2 = CInt(Y2 + lOffset)
            Case ARROW_DIRN.DOWN
                Y2 = CInt(Y2 - lOffset)
            Case ARROW_DIRN.LEFT
                X2 = CInt(X2 + lOffset)
            Case ARROW_DIRN.RIGHT
                X2 = CInt(X2 - lOffset)
        End Select

        objGraphics.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
        objPen.Color = colour
        objPen.StartCap = LineCap.ArrowAnchor
        objPen.EndCap = LineCap.NoAnchor
        objPen.DashStyle = System.Drawing.Drawing2D.DashStyle.Solid
        objPen.Width = nWidth

        objGraphics.DrawLine(objPen, nX1, nY1, X2, Y2)
    End Sub
    ''' <summary>
    ''' Solid lines are drawn with HighQuality smoothing and others with Default, and the pen's dash
    ''' style ends as the passed dash value. The shared pen keeps the last colour, width and caps it
    ''' was given, so every call sets all of them.
    ''' </summary>
    Private Sub SchematicSelDraw_OneLine(ByVal objGraphics As System.Drawing.Graphics, ByVal objPen As Pen, _
        ByVal nX1 As Integer, ByVal nY1 As Integer, ByVal nX2 As Integer, ByVal nY2 As Integer, _
        ByVal lineCapStart As LineCap, ByVal lineCapEnd As LineCap, ByVal dash As DashStyle, ByVal colour As Color, ByVal nWidth As Integer)
        If dash = System.Drawing.Drawing2D.DashStyle.Solid Then
            objPen.DashStyle = System.Drawing.Drawing2D.DashStyle.Solid
            objGraphics.SmoothingMode = Drawing2D.SmoothingMode.HighQuality
        Else
            objGraphics.SmoothingMode = Drawing2D.SmoothingMode.Default
            objPen.DashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        End If

        objPen.Color = colour
        objPen.Width = nWidth
        objPen.StartCap = lineCapStart
        objPen.EndCap = lineCapEnd
        objPen.DashStyle = dash
        objGraphics.DrawLine(objPen, nX1, nY1, nX2, nY2)

    End Sub

    ''' <summary>
    ''' Also used by GetMagWarning, the grid status path and the schematic, so every magnification
    ''' warning shares this wording.
    ''' </summary>
    Public Function MagnificationTextWarn() As String
        Return "WARNING: This lens is operating outside the optimised magnification range"
    End Function
    Public Function MagnificationTextWarnAll() As String
        Return "Please note that some solutions may be outside the optimized magnification range. If in doubt please contact " & _
            Customisation.CustCompanyName & " to discuss your application."
    End Function


    ''' <summary>
    ''' The text box is as wide as the picture and placed so that lX is its right edge (Far), its
    ''' centre (Center) or its left edge (Near). For example, a 400-pixel picture with Far and lX =
    ''' 300 spans x = -100 to 300.
    ''' </summary>
    Public Sub SuperimposeText(ByVal pct As PictureBox, ByVal objGraphicsSch As System.Drawing.Graphics, _
            ByVal objFont As Font, ByVal objBrush As System.Drawing.Brush, ByVal szText As String, ByVal lX As Integer, ByVal lY As Integer, ByVal lAlignment As StringAlignment)
        Const PIC_HEIGHT As Integer = 20
        Dim nPicWidth As Integer
        Dim rectText As System.Drawing.Rectangle
        Dim sdf As New StringFormat

        'lX is distnce from Right hand side of the PictureBox
        nPicWidth = pct.ClientSize.Width
        Select Case lAlignment
            Case StringAlignment.Far
                rectText = New Rectangle(lX - nPicWidth, lY, nPicWidth, PIC_HEIGHT)
            Case StringAlignment.Center
                rectText = New Rectangle(CInt(lX - nPicWidth / 2), lY, nPicWidth, PIC_HEIGHT)
            Case StringAlignment.Near
                rectText = New Rectangle(lX, lY, nPicWidth, PIC_HEIGHT)
        End Select

        sdf.Alignment = lAlignment
        objGraphicsSch.DrawString(szText, objFont, objBrush, rectText, sdf)

        sdf.Dispose()
    End Sub
    Private Sub SchematicSelDrawText(ByRef picTrg As PictureBox, _
            ByRef lblSrc As Label, ByRef sztext As String)
        'not sure if working properly...
        With lblSrc
            .Text = "****"
            .Visible = False
        End With
    End Sub
#End Region
    ''' <summary>
    ''' lXOffset is passed in the slot that DrawSystemStandard and DrawSystemM72 name lXCuml, so
    ''' each drawn part advances it by its width plus 40. The value returned is that running x
    ''' extent. The scroll offset, times -10, travels in the other slot and shifts every picture.
    ''' Example: a start of 20 with two parts 100 and 60 wide returns 20 + 140 + 100 = 260.
    ''' </summary>
    Public Function SystemSelSysDraw(ByRef lSystem As Integer, _
                ByVal objGraphicsPartsDrg As System.Drawing.Graphics, ByVal objBrush As System.Drawing.Brush, _
                    ByVal objFont As Font, ByRef picDrawing As PictureBox, ByVal lXScrollOffset As Integer, ByVal lYScrollHeight As Integer) As Integer
        'returns the height of the entire diagram.
        'drws e.g. lens, CCD adapter, camera. extension tubes, . highlighted, lines between.
        Const PIC_HEIGHT As Integer = 20
        Dim lXOffset As Integer
        Dim lYMid As Integer
        Dim lXCuml As Integer
        Dim lSystemNos As Integer
        Dim nLensFamily As Short
        Dim nFocusType As Short
        Dim nItem As Short

        With picDrawing
            If lSystem > 0 Then
                lSystemNos = lSystem
                nLensFamily = mtSystems(lSystemNos).tLens.n_LensFamily
                nFocusType = mtSystems(lSystemNos).nSys2FocusType

                lXOffset = PIC_HEIGHT
                ' Vertical centre for all parts is half the client height less half
                ' lYScrollHeight; e.g. 300 and 40 give 130.
                lYMid = CInt(.ClientRectangle.Height / 2 - lYScrollHeight / 2)
                nItem = 1
                lXCuml = CInt(-10 * lXScrollOffset)

                If IsStandardOrder(nLensFamily, nFocusType) Then

                    Systems.DrawSystemStandard(lSystem, nItem, lXOffset, lXCuml, lYMid, objGraphicsPartsDrg, objBrush, objFont)

                Else    'm72
                    Systems.DrawSystemM72(lSystem, nItem, lXOffset, lXCuml, lYMid, objGraphicsPartsDrg, objBrush, objFont)
                End If 'm72
            End If
        End With

        Return lXOffset
    End Function 'SystemSelSysDraw

    ''' <summary>
    ''' Same sequence as SystemSelSysDraw with no scrolling: x starts at 20, the midline is half the
    ''' given height, and nothing is returned.
    ''' </summary>
    Public Sub SystemSelSysDrawForPrint(ByRef lSystem As Integer, ByVal lPicHeight As Integer, _
                    ByVal objGraphicsPartsDrg As System.Drawing.Graphics, ByVal objBrush As System.Drawing.Brush, _
                    ByVal objFont As Font)

        Dim lXOffset As Integer
        Dim lYMid As Integer
        Dim lXCuml As Integer
        Dim lSystemNos As Integer
        Dim nLensFamily As Short
        Dim nFocusType As Short
        Dim nItem As Short

        If lSystem > 0 Then
            lSystemNos = lSystem
            nLensFamily = mtSystems(lSystemNos).tLens.n_LensFamily
            nFocusType = mtSystems(lSystemNos).nSys2FocusType

            lXOffset = 20
            lYMid = CInt(lPicHeight / 2)
            nItem = 1
            lXCuml = 0

            If IsStandardOrder(nLensFamily, nFocusType) Then

                DrawSystemStandard(lSystem, nItem, lXOffset, lXCuml, lYMid, objGraphicsPartsDrg, objBrush, objFont)

            Else    'm72

                DrawSystemM72(lSystem, nItem, lXOffset, lXCuml, lYMid, objGraphicsPartsDrg, objBrush, objFont)
            End If 'm72
        End If

    End Sub

    ''' <summary>
    ''' Draws parts left to right from the lens to the camera. Each Draw routine advances the shared
    ''' x position and item counter only when it actually draws, so a skipped part leaves no gap.
    ''' </summary>
    Private Sub DrawSystemStandard(ByRef lSystem As Integer, ByRef nItem As Short, ByRef lXCuml As Integer, ByRef lXOffset As Integer, ByRef lYMid As Integer, _
                    ByVal objGraphicsPartsDrg As System.Drawing.Graphics, ByVal objBrush As System.Drawing.Brush, ByVal objFont As Font)
        'STANDARD plcements
        Systems.DrawPrismModule(lSystem, nItem, lXCuml, lXOffset, lYMid, objGraphicsPartsDrg, objBrush, objFont)  '0 length is not drawn
        Systems.DrawLens(lSystem, nItem, lXCuml, lXOffset, lYMid, objGraphicsPartsDrg, objBrush, objFont)         'if picture of part not available - then leaves blank space
        Systems.DrawRetroRing(lSystem, nItem, lXCuml, lXOffset, lYMid, objGraphicsPartsDrg, objBrush, objFont)  '0 length is not drawn
        Systems.DrawLensAdapter(lSystem, nItem, lXCuml, lXOffset, lYMid, objGraphicsPartsDrg, objBrush, objFont) '0 length is not drawn
        Systems.DrawCounterRing(lSystem, nItem, lXCuml, lXOffset, lYMid, objGraphicsPartsDrg, objBrush, objFont) '0 length is not drawn

        Systems.DrawExtTubesV2(lSystem, nItem, lXCuml, lXOffset, lYMid, objGraphicsPartsDrg, objBrush, objFont)  '0 extension tubes is not drawn
        Systems.DrawFocuser(lSystem, nItem, lXCuml, lXOffset, lYMid, objGraphicsPartsDrg, objBrush, objFont)    '0 length (eg Inspection focuser etc) not drawn
        Systems.DrawCameraAdapterAdapter(lSystem, nItem, lXCuml, lXOffset, lYMid, objGraphicsPartsDrg, objBrush, objFont)  '0 length is not drawn
        Systems.DrawCameraAdapter(lSystem, nItem, lXCuml, lXOffset, lYMid, objGraphicsPartsDrg, objBrush, objFont) '0 length is not drawn
    End Sub
    ''' <summary>
    ''' Same parts as DrawSystemStandard, but the focuser and camera adapters come before the
    ''' extension tubes, which are drawn last.
    ''' </summary>
    Private Sub DrawSystemM72(ByRef lSystem As Integer, ByRef nItem As Short, ByRef lXCuml As Integer, ByRef lXOffset As Integer, ByRef lYMid As Integer, _
                    ByVal objGraphicsPartsDrg As System.Drawing.Graphics, ByVal objBrush As System.Drawing.Brush, ByVal objFont As Font)
        'defect m72 items (e.g. Modular Focus with m72), swap focusing device with extension stuff:
        Systems.DrawPrismModule(lSystem, nItem, lXCuml, lXOffset, lYMid, objGraphicsPartsDrg, objBrush, objFont)
        Systems.DrawLens(lSystem, nItem, lXCuml, lXOffset, lYMid, objGraphicsPartsDrg, objBrush, objFont)
        Systems.DrawRetroRing(lSystem, nItem, lXCuml, lXOffset, lYMid, objGraphicsPartsDrg, objBrush, objFont)
        Systems.DrawLensAdapter(lSystem, nItem, lXCuml, lXOffset, lYMid, objGraphicsPartsDrg, objBrush, objFont)
        Systems.DrawFocuser(lSystem, nItem, lXCuml, lXOffset, lYMid, objGraphicsPartsDrg, objBrush, objFont)
        Systems.DrawCameraAdapterAdapter(lSystem, nItem, lXCuml, lXOffset, lYMid, objGraphicsPartsDrg, objBrush, objFont)
        Systems.DrawCameraAdapter(lSystem, nItem, lXCuml, lXOffset, lYMid, objGraphicsPartsDrg, objBrush, objFont) '0 length is not drawn
        Systems.DrawExtTubesV2(lSystem, nItem, lXCuml, lXOffset, lYMid, objGraphicsPartsDrg, objBrush, objFont)
    End Sub
    ''' <summary>
    ''' The lens caption is its name, and the part line uses the localised part code. The picture is
    ''' mirrored and labelled RETRO when the system is reversed. The cost comes from
    ''' RelCost.GetCostLens, and the description it writes is discarded.
    ''' </summary>
    Private Sub DrawLens(ByRef lSystem As Integer, ByRef nItem As Short, ByRef lXCuml As Integer, ByRef lXOffset As Integer, ByRef lYMid As Integer, _
                    ByVal objGraphicsPartsDrg As System.Drawing.Graphics, ByVal objBrush As System.Drawing.Brush, ByVal objFont As Font)
        Dim nLensFamily As Short
        Dim sCost As Single
        Dim szCapt As String, szDrgKey As String
        Dim szLensPartNos As String
        Dim szDrgKeyTrg As String
        Dim szDescLens As String
        Dim lSystemNos As Integer

        szCapt = ""
        szLensPartNos = ""
        szDrgKeyTrg = ""
        szDescLens = ""
        szDrgKey = ""

        lSystemNos = lSystem
        nLensFamily = mtSystems(lSystemNos).tLens.n_LensFamily
        szCapt = mtSystems(lSystemNos).tLens.szName
        szLensPartNos = mtSystems(lSystemNos).tLens.szPartNos

        sCost = RelCost.GetCostLens(lSystem, szDescLens, "")

        szDrgKey = SystemDisplayPartCodeLocalised(lSystem)

        szDrgKeyTrg = DrawLens_GetKey(nLensFamily, mtSystems(lSystemNos).tLens.sMagMax, szLensPartNos, szCapt)
        DrawEleGraphic(szDrgKeyTrg, szCapt, szDrgKey, "", sCost, nItem, lXCuml, lXOffset, lYMid, objGraphicsPartsDrg, objBrush, objFont, mtSystems(lSystemNos).bIsLensReversed)
    End Sub
    ''' <summary>
    ''' The "L" prefix selects the schematic variant of the same drawing key. lWidth and lHeight
    ''' return the scaled picture size, which SchematicSelDraw then uses to place the arrows.
    ''' </summary>
    Private Sub DrawLensOnSchematic(ByRef lSystem As Integer, ByRef lWidth As Long, ByRef lHeight As Long, ByRef lXMid As Integer, ByRef lYMid As Integer, lYSizeMax As Integer, _
                    ByVal objGraphicsPartsDrg As System.Drawing.Graphics, ByVal objBrush As System.Drawing.Brush, ByVal objFont As Font)
        'for screen only (not PDF print) - this is scaled so that lYSize fits. Lens picture should be centred around picSys center!
        Dim nLensFamily As Short
        Dim szCapt As String, szDrgKey As String
        Dim szLensPartNos As String
        Dim szDrgKeyTrg As String
        Dim szDescLens As String
        Dim lSystemNos As Integer
        szCapt = ""
        szLensPartNos = ""
        szDrgKeyTrg = ""
        szDescLens = ""
        szDrgKey = ""

        lSystemNos = lSystem
        nLensFamily = mtSystems(lSystemNos).tLens.n_LensFamily
        szCapt = mtSystems(lSystemNos).tLens.szName
        szLensPartNos = mtSystems(lSystemNos).tLens.szPartNos

        szDrgKey = "L" & DrawLens_GetKey(nLensFamily, mtSystems(lSystemNos).tLens.sMagMax, szLensPartNos, szCapt)
        DrawEleGraphicCentered(szDrgKey, lWidth, lHeight, lXMid, lYMid, lYSizeMax, objGraphicsPartsDrg, objBrush, _
                    objFont, mtSystems(lSystemNos).bIsLensReversed)
    End Sub
    'draw individual components----------------------------------------------------------------------------------
    Private Function DrawLens_GetKey(ByVal nLensType As Short, ByVal sMagMax As Single, ByVal szPartNos As String, ByVal szCaption As String) As String
        'NB - if you change this, you MUST update plot on screen lines and - for lenses AND UPDATE LensDraw.frm if changing!!!!....
        Dim szKey As String
        Dim sz1 As String
        Dim sz2 As String
        Dim sz3 As String
        szKey = ""

        If nLensType = ValteLixConsts.CyneTiaLensType.enLT_CCDMacroFixed Then
            ' An enLT_CCDMacroFixed lens with a maximum magnitude above 1.5x uses the high-mag
            ' drawing.
            If Math.Abs(sMagMax) > 1.5 Then
                szKey = SYSDRG_KEY_MACRO_CCD_2x_8x
            Else
                szKey = SYSDRG_KEY_MACRO_CCD_p14x_1x
            End If
        ElseIf nLensType = ValteLixConsts.CyneTiaLensType.enLT_Specials Then
            sz1 = szPartNos
            If sz1 = "0703-114-000-20" Then
                'float version:
                szKey = SYSDRG_KEY_SPECIAL_INSPECL_FLOAT
            ElseIf ValteLixConsts.IsLensRodagonM42(szCaption) Then
                szKey = SYSDRG_KEY_LENS_RODAGON_M42
            Else
                szKey = SYSDRG_KEY_SPECIAL_FLO_X
            End If
        ElseIf nLensType = ValteLixConsts.CyneTiaLensType.enLT_MagX Then
            sz3 = szPartNos
            ' enLT_MagX drawings are picked by the exact part-number pair. An unlisted pair
            ' falls back to the 2x drawing.
            If sz3 = "G192-011-000/G192-031-000" Then
                szKey = SYSDRG_KEY_MAGX_2x
            ElseIf sz3 = "G192-011-000/G192-034-000" Then
                szKey = SYSDRG_KEY_MAGX_3_5x
            ElseIf sz3 = "G192-012-000/G192-031-000" Then
                szKey = SYSDRG_KEY_MAGX_5x
            ElseIf sz3 = "4401-552-830-00/G192-031-000" Then
                szKey = SYSDRG_KEY_MAGX_8x
            ElseIf sz3 = "G192-012-000/G192-034-000" Then
                szKey = SYSDRG_KEY_MAGX_8_7x
            ElseIf sz3 = "G192-011-000/G192-032-000" Then
                szKey = SYSDRG_KEY_MAGX_4_5x
            ElseIf sz3 = "G192-012-000/G192-032-000" Then
                szKey = SYSDRG_KEY_MAGX_11x
            ElseIf sz3 = "4401-552-830-00/G192-034-000" Then
                szKey = SYSDRG_KEY_MAGX_13_8x
            ElseIf sz3 = "4401-552-830-00/G192-032-000" Then
                szKey = SYSDRG_KEY_MAGX_18x
            Else
                szKey = SYSDRG_KEY_MAGX_2x
            End If
        ElseIf nLensType = ValteLixConsts.CyneTiaLensType.enLT_Mivanex Then
            szKey = SYSDRG_KEY_MIVANEX
        ElseIf nLensType = ValteLixConsts.CyneTiaLensType.enLT_CCDFocusing Then
            If ValteLixConsts.IsLensInspec(szCaption) Then
                If InStr(UCase(szCaption), "M 1") > 0 Then
                    szKey = SYSDRG_KEY_LENS_INSPEC_XM_f14
                Else
                    szKey = SYSDRG_KEY_LENS_INSPEC_XM_f28
                End If
            ElseIf ValteLixConsts.IsLensRodagonF(szCaption) Then
                szKey = SYSDRG_KEY_LENS_RODAGON_F
            ElseIf ValteLixConsts.IsLensMeVisCF(szCaption) Then
                szKey = SYSDRG_KEY_LENS_ME_VIS_CF
            Else
                szKey = SYSDRG_KEY_LENS_ME_VIS_C
            End If
        Else
            If ValteLixConsts.IsLensInspec(szCaption) Then
                If InStr(UCase(szCaption), "L 4") > 0 Then
                    If InStr(UCase(szCaption), "/60") > 0 Then
                        szKey = SYSDRG_KEY_LENS_INSPEC_XL_f4_60_175
                    ElseIf InStr(szCaption, "105 3.5x") > 0 Then
                        szKey = SYSDRG_KEY_LENS_INSPEC_XL_f4_105_3_5x
                    ElseIf InStr(szCaption, "105 3x") > 0 Then
                        szKey = SYSDRG_KEY_LENS_INSPEC_XL_f4_105_3_5x
                    Else
                        szKey = SYSDRG_KEY_LENS_INSPEC_XL_f4_100_175
                    End If
                Else
                    If InStr(szCaption, "105 5x") > 0 Then
                        szKey = SYSDRG_KEY_LENS_INSPEC_XL_f4_105_3_5x
                    Else
                        szKey = SYSDRG_KEY_LENS_INSPEC_XL_f56
                    End If
                End If
            Else
                sz2 = szPartNos
                If sz2 = "0703-109-000-20" Then
                    szKey = SYSDRG_KEY_APO_RODAGON_HR_05x
                Else
                    'for non-midabex lenses, use default
                    szKey = SYSDRG_KEY_LENS_LFORMAT
                End If
            End If
        End If
        Return szKey
    End Function
    ''' <summary>
    ''' Drawn only when the requirements call for a lens adapter with this lens, focus type and
    ''' orientation. enFT_FocusAdapter systems use their own adapter drawing; others use the
    ''' v-groove drawing when ValteLixConsts says so for this part number and orientation.
    ''' </summary>
    Private Sub DrawLensAdapter(ByRef lSystem As Integer, ByRef nItem As Short, ByRef lXCuml As Integer, ByRef lXOffset As Integer, ByRef lYMid As Integer, _
                    ByVal objGraphicsPartsDrg As System.Drawing.Graphics, ByVal objBrush As System.Drawing.Brush, ByVal objFont As Font)
        Dim szCaption As String
        Dim szPartNos As String
        Dim szDrgKey As String
        Dim sCost As Single
        Dim nFocusType As Short
        Dim nLensType As Short
        Dim lSystemNos As Integer

        szCaption = ""
        szPartNos = ""
        szDrgKey = ""
        lSystemNos = lSystem

        nLensType = mtSystems(lSystemNos).tLens.n_LensFamily
        nFocusType = mtSystems(lSystemNos).nSys2FocusType
        If Requirements.ReqsUseLINOLensAdapt(nLensType, nFocusType, mtSystems(lSystemNos).tLens.szName, _
                mtSystems(lSystemNos).tLens.szPartNos, mtSystems(lSystemNos).bIsLensReversed) Then
            szCaption = "Lens Adapter"
            szPartNos = SysCaptionLensAdapterPartNos(lSystem)
            sCost = RelCost.GetCost(szPartNos)

            If nFocusType = ValteLixConsts.CyneTiaFocusType.enFT_FocusAdapter Then
                szDrgKey = SYSDRG_KEY_FAS_ADAPT_LENS
            Else
                If ValteLixConsts.IsLensUseVGrooveAdaptorforModFocus(mtSystems(lSystemNos).tLens.szPartNos, mtSystems(lSystemNos).bIsLensReversed) Then
                    szDrgKey = SYSDRG_KEY_ADAPT_LENS_VGROOVE
                Else
                    szDrgKey = SYSDRG_KEY_ADAPT_LENS
                End If
            End If

            DrawEleGraphic(szDrgKey, szCaption, szPartNos, "", sCost, nItem, lXCuml, lXOffset, lYMid, _
                    objGraphicsPartsDrg, objBrush, objFont, False)
        End If 'required
    End Sub
    ''' <summary>
    ''' Drawn first in both orders, before the lens, when the lens carries the prism flag. Its part
    ''' number and cost come from the prism lookup.
    ''' </summary>
    Private Sub DrawPrismModule(ByRef lSystem As Integer, ByRef nItem As Short, ByRef lXCuml As Integer, ByRef lXOffset As Integer, ByRef lYMid As Integer, _
                    ByVal objGraphicsPartsDrg As System.Drawing.Graphics, ByVal objBrush As System.Drawing.Brush, ByVal objFont As Font)
        Dim szCaption As String
        Dim szPartNos As String
        Dim sCost As Single
        Dim nFocusType As Short
        Dim nLensType As Short
        Dim szDrgKey As String
        Dim lSystemNos As Integer

        lSystemNos = lSystem
        nLensType = mtSystems(lSystemNos).tLens.n_LensFamily
        nFocusType = mtSystems(lSystemNos).nSys2FocusType

        If mtSystems(lSystemNos).tLens.bLensFlag_Prism Then
            szCaption = "Prism Module"
            szPartNos = ValteLixConsts.GetPrismModulePartNos(True)
            sCost = RelCost.GetCost(szPartNos)

            szDrgKey = SYSDRG_KEY_PRISM_ADAPTER
            DrawEleGraphic(szDrgKey, szCaption, szPartNos, "", sCost, nItem, lXCuml, lXOffset, lYMid, _
                        objGraphicsPartsDrg, objBrush, objFont, False)
        End If 'required
    End Sub
    ''' <summary>
    ''' Drawn when the requirements call for a counter ring with this lens family and focus type.
    ''' </summary>
    Private Sub DrawCounterRing(ByRef lSystem As Integer, ByRef nItem As Short, ByRef lXCuml As Integer, ByRef lXOffset As Integer, ByRef lYMid As Integer, _
                    ByVal objGraphicsPartsDrg As System.Drawing.Graphics, ByVal objBrush As System.Drawing.Brush, ByVal objFont As Font)
        Dim szCaption As String
        Dim szPartNos As String
        Dim sCost As Single
        Dim nFocusType As Short
        Dim nLensType As Short
        Dim szDrgKey As String
        Dim lSystemNos As Integer

        lSystemNos = lSystem
        nLensType = mtSystems(lSystemNos).tLens.n_LensFamily
        nFocusType = mtSystems(lSystemNos).nSys2FocusType

        If Requirements.ReqsUseLINOCounterRing(nLensType, nFocusType) Then
            szCaption = "Counter Ring"
            szPartNos = ValteLixConsts.GetCounterRingPartNos(nLensType, nFocusType)
            sCost = RelCost.GetCost(szPartNos)

            szDrgKey = SYSDRG_KEY_FAS_COUNTER_RING
            DrawEleGraphic(szDrgKey, szCaption, szPartNos, "", sCost, nItem, lXCuml, lXOffset, lYMid, _
                       objGraphicsPartsDrg, objBrush, objFont, False)
        End If 'required
    End Sub
    ''' <summary>
    ''' Only reversed systems get a retro ring, and only when ValteLixConsts lists one for the lens
    ''' part number.
    ''' </summary>
    Private Sub DrawRetroRing(ByRef lSystem As Integer, ByRef nItem As Short, ByRef lXCuml As Integer, ByRef lXOffset As Integer, ByRef lYMid As Integer, _
                    ByVal objGraphicsPartsDrg As System.Drawing.Graphics, ByVal objBrush As System.Drawing.Brush, ByVal objFont As Font)
        Dim szCaption As String
        Dim szPartNos As String
        Dim szDrgKey As String
        Dim sCost As Single

        Dim lSystemNos As Integer
        lSystemNos = lSystem


        If Not mtSystems(lSystemNos).bIsLensReversed Then Exit Sub
        If ValteLixConsts.LensHasRetroRing(mtSystems(lSystemNos).tLens.szPartNos) Then
            szCaption = "Retro Ring"
            szPartNos = ValteLixConsts.GetRetroRingPartNos(mtSystems(lSystemNos).tLens.szPartNos)
            sCost = RelCost.GetCost(szPartNos)

            szDrgKey = SYSDRG_KEY_RETRO_RING
            DrawEleGraphic(szDrgKey, szCaption, szPartNos, "", sCost, nItem, lXCuml, lXOffset, lYMid, _
                objGraphicsPartsDrg, objBrush, objFont, False)
        End If 'reversed lens
    End Sub
    ''' <summary>
    ''' Draws one picture per distinct tube part, captioned with its unit count (e.g. "Extension
    ''' Tube [2x]") and priced as unit cost times units. The starting array size is only a
    ''' placeholder, since SysCaptionExtTubesSorted resizes the array.
    ''' </summary>
    Private Sub DrawExtTubesV2(ByRef lSystem As Integer, ByRef nItem As Short, ByRef lXCuml As Integer, ByRef lXOffset As Integer, ByRef lYMid As Integer, _
                    ByVal objGraphicsPartsDrg As System.Drawing.Graphics, ByVal objBrush As System.Drawing.Brush, ByVal objFont As Font)
        Dim sCost As Single

        Dim i As Short
        Dim nLensFamily As Short
        Dim nFocusType As Short
        Dim nCameraAdapt As Short
        Dim cExtTubes As Short
        Dim tCap() As PrintData.ExtTubeDesc
        ReDim tCap(EXTR_ROWS - 1)
        Systems.SysCaptionExtTubesSorted(lSystem, cExtTubes, tCap)

        With mtSystems(lSystem)
            nLensFamily = .tLens.n_LensFamily
            nFocusType = .nSys2FocusType
            nCameraAdapt = .nSys1CameraAdapt
            For i = 1 To cExtTubes
                With tCap(i)
                    sCost = RelCost.GetCost(.szPartNos) * .nUnits
                    DrawEleGraphic(.szDrgKey, .szCapt & " [" & Format(.nUnits, "0x") & "]", _
                        .szPartNos, "", sCost, nItem, lXCuml, lXOffset, lYMid, _
                        objGraphicsPartsDrg, objBrush, objFont, False)
                End With
            Next i

        End With
    End Sub
    ''' <summary>
    ''' Captions and part numbers are filled, and the cost looked up, before the requirement check;
    ''' when no focuser is required, the routine returns without drawing. enFT_FocusTubeInspec
    ''' passes its part number as the middle text rather than the part line, so it is printed on the
    ''' midline.
    ''' </summary>
    Private Sub DrawFocuser(ByRef lSystem As Integer, ByRef nItem As Short, ByRef lXCuml As Integer, ByRef lXOffset As Integer, ByRef lYMid As Integer, _
                    ByVal objGraphicsPartsDrg As System.Drawing.Graphics, ByVal objBrush As System.Drawing.Brush, ByVal objFont As Font)
        Dim szCaption As String = ""
        Dim szPartNos As String = ""
        Dim sCost As Single
        Dim nFocusType As Short
        Dim nLensType As Short
        Dim szDrgKey As String
        Dim lSystemNos As Integer

        lSystemNos = lSystem
        nLensType = mtSystems(lSystemNos).tLens.n_LensFamily
        nFocusType = mtSystems(lSystemNos).nSys2FocusType
        SysCaptionFocuserPartNos(lSystem, nLensType, nFocusType, szCaption, szPartNos)
        sCost = RelCost.GetCost(szPartNos)
        If Not Requirements.ReqsUseLINOFocuser(nLensType, nFocusType) Then Exit Sub
        Select Case nFocusType
            Case ValteLixConsts.CyneTiaFocusType.enFT_ModularFocus
                szDrgKey = SYSDRG_KEY_FOCUS_MODULAR
                DrawEleGraphic(szDrgKey, szCaption, szPartNos, "", sCost, nItem, lXCuml, lXOffset, lYMid, _
                            objGraphicsPartsDrg, objBrush, objFont, False)
            Case ValteLixConsts.CyneTiaFocusType.enFT_SmartFocus
                szDrgKey = SYSDRG_KEY_FOCUS_SMART
                DrawEleGraphic(szDrgKey, szCaption, szPartNos, "", sCost, nItem, lXCuml, lXOffset, lYMid, _
                            objGraphicsPartsDrg, objBrush, objFont, False)
            Case ValteLixConsts.CyneTiaFocusType.enFT_FocusAdapter
            Case ValteLixConsts.CyneTiaFocusType.enFT_FocusUnit
                szDrgKey = SYSDRG_KEY_FOCUS_FUNIT
                DrawEleGraphic(szDrgKey, szCaption, szPartNos, "", sCost, nItem, lXCuml, lXOffset, lYMid, _
                            objGraphicsPartsDrg, objBrush, objFont, False)
            Case ValteLixConsts.CyneTiaFocusType.enFT_FocusTubeInspec
                szDrgKey = SYSDRG_KEY_FOCUS_TUBE_INSPEC56
                DrawEleGraphic(szDrgKey, szCaption, "", szPartNos, sCost, nItem, lXCuml, lXOffset, lYMid, _
                            objGraphicsPartsDrg, objBrush, objFont, False)
            Case ValteLixConsts.CyneTiaFocusType.enFT_DIY
                'case special adds nothing: defalt action on that..
        End Select
    End Sub
    ''' <summary>
    ''' Part numbers and cost use the camera adapter from the current requirements, while the
    ''' drawing key uses the system's nSys1CameraAdapt. SystemsSetup stores the requirement's
    ''' adapter in each system, so the two agree while the requirement is unchanged. enLT_MagX picks
    ''' a drawing per adapter; other families use the enFT_FocusAdapter drawing when the adapter
    ''' code is 0, and otherwise one drawing per adapter code.
    ''' </summary>
    Private Sub DrawCameraAdapter(ByRef lSystem As Integer, ByRef nItem As Short, ByRef lXCuml As Integer, ByRef lXOffset As Integer, ByRef lYMid As Integer, _
                    ByVal objGraphicsPartsDrg As System.Drawing.Graphics, ByVal objBrush As System.Drawing.Brush, ByVal objFont As Font)
        Dim szCaption As String = ""
        Dim szPartNos As String = ""
        Dim sCost As Single
        Dim szDrgKey As String = ""
        Dim nCameraAdapt As Short
        Dim nFocusType As Short
        Dim nLensType As Short
        Dim lSystemNos As Integer
        Dim bCustomCAA As Boolean

        lSystemNos = lSystem
        nLensType = mtSystems(lSystemNos).tLens.n_LensFamily
        nFocusType = mtSystems(lSystemNos).nSys2FocusType
        nCameraAdapt = mtSystems(lSystemNos).nSys1CameraAdapt
        bCustomCAA = mtSystems(lSystemNos).tLens.tSpecial.bCustomCAA And _
            (nLensType = ValteLixConsts.CyneTiaLensType.enLT_MagX Or nLensType = ValteLixConsts.CyneTiaLensType.enLT_Mivanex)
        If Requirements.ReqsUseLINOCameraAdapt(nLensType, nFocusType, nCameraAdapt) Then

            szCaption = "Camera Adapter"
            Dim nCamSysCameraAdapter As Short = Requirements.ReqsGetLINOCameraAdapter
            szPartNos = ValteLixConsts.GetCameraAdapterPartNos(nLensType, nCamSysCameraAdapter, nFocusType)
            sCost = RelCost.GetCost(szPartNos)
            If nLensType = ValteLixConsts.CyneTiaLensType.enLT_MagX Then
                Select Case nCameraAdapt
                    Case ValteLixConsts.CyneTiaCameraAdapt.enCA_M42
                        szDrgKey = SYSDRG_KEY_ADAPT_CAMERA_MAGX_M42
                    Case ValteLixConsts.CyneTiaCameraAdapt.enCA_M72
                        szDrgKey = SYSDRG_KEY_ADAPT_CAMERA_MAGX_M72
                    Case ValteLixConsts.CyneTiaCameraAdapt.enCA_M95
                        szDrgKey = SYSDRG_KEY_ADAPT_CAMERA_MAGX_M95
                    Case ValteLixConsts.CyneTiaCameraAdapt.enCA_CMount
                        szDrgKey = SYSDRG_KEY_ADAPT_CAMERA_MAGX_CMOUNT
                    Case ValteLixConsts.CyneTiaCameraAdapt.enCA_FMount
                        szDrgKey = SYSDRG_KEY_ADAPT_CAMERA_MAGX_FMOUNT
                    Case ValteLixConsts.CyneTiaCameraAdapt.enCA_M58
                        szDrgKey = SYSDRG_KEY_ADAPT_CAMERA_MAGX_M58
                End Select
            ElseIf nLensType = ValteLixConsts.CyneTiaLensType.enLT_Mivanex Then
                ' enLT_Mivanex lenses always show the enLT_MagX M42 adapter drawing.
                szDrgKey = SYSDRG_KEY_ADAPT_CAMERA_MAGX_M42
            Else
                If nFocusType = ValteLixConsts.CyneTiaFocusType.enFT_FocusAdapter And nCameraAdapt = 0 Then
                    szDrgKey = SYSDRG_KEY_FAS_ADAPT_CAMERA_CMOUNT
                Else
                    Select Case nCameraAdapt
                        Case ValteLixConsts.CyneTiaCameraAdapt.enCA_CMount
                            szDrgKey = SYSDRG_KEY_ADAPT_CAMERA_CMOUNT
                        Case ValteLixConsts.CyneTiaCameraAdapt.enCA_FMount
                            szDrgKey = SYSDRG_KEY_ADAPT_CAMERA_FMOUNT
                        Case ValteLixConsts.CyneTiaCameraAdapt.enCA_M42
                            szDrgKey = SYSDRG_KEY_ADAPT_CAMERA_SLR_M42
                        Case ValteLixConsts.CyneTiaCameraAdapt.enCA_M72
                            szDrgKey = SYSDRG_KEY_ADAPT_CAMERA_M72
                        Case ValteLixConsts.CyneTiaCameraAdapt.enCA_M58
                            szDrgKey = SYSDRG_KEY_ADAPT_CAMERA_M58
                        Case ValteLixConsts.CyneTiaCameraAdapt.enCA_M90
                            szDrgKey = SYSDRG_KEY_ADAPT_CAMERA_M90
                        Case ValteLixConsts.CyneTiaCameraAdapt.enCA_M95
                            szDrgKey = SYSDRG_KEY_ADAPT_CAMERA_M95
                    End Select
                End If
            End If

            DrawEleGraphic(szDrgKey, szCaption, szPartNos, "", sCost, nItem, lXCuml, lXOffset, lYMid, _
                        objGraphicsPartsDrg, objBrush, objFont, False)

        End If 'required
    End Sub
    ''' <summary>
    ''' A custom adapter is captioned "Custom Adapter", costs 0 and shows its computed length on the
    ''' midline, e.g. 17.5 as "17.5mm". Its drawing is the variable-length one for enLT_Specials and
    ''' the fixed one for enLT_MagX and enLT_Mivanex. Without a custom adapter, the standard
    ''' adapter-adapter part, cost and drawing are used.
    ''' </summary>
    Private Sub DrawCameraAdapterAdapter(ByRef lSystem As Integer, ByRef nItem As Short, ByRef lXCuml As Integer, ByRef lXOffset As Integer, ByRef lYMid As Integer, _
                ByVal objGraphicsPartsDrg As System.Drawing.Graphics, ByVal objBrush As System.Drawing.Brush, ByVal objFont As Font)
        Dim szCaption As String = ""
        Dim nLensType, nOrigLensType As Short
        Dim szPartNos As String = ""
        Dim sCost As Single
        Dim nCameraAdapt As Short
        Dim nFocusType As Short
        Dim szDrgKey As String = ""
        Dim lSystemNos As Integer
        Dim szVariableLenForDrawing As String = ""
        Dim bCustomCAA As Boolean

        lSystemNos = lSystem
        nLensType = mtSystems(lSystemNos).tLens.n_LensFamily
        nOrigLensType = mtSystems(lSystemNos).tLens.n_LensFamily
        bCustomCAA = mtSystems(lSystemNos).tLens.tSpecial.bCustomCAA
        nFocusType = mtSystems(lSystemNos).nSys2FocusType
        nCameraAdapt = mtSystems(lSystemNos).nSys1CameraAdapt
        If Requirements.ReqsUseLINOCameraAdaptAdapter(nLensType, bCustomCAA, nCameraAdapt, nFocusType) Then

            'adapter adapter or could be custom adapter:
            szPartNos = ValteLixConsts.GetCameraAdapterAdapterPartNos(nLensType, bCustomCAA, nCameraAdapt, nFocusType)
            If bCustomCAA Then
                szCaption = "Custom Adapter"
                szVariableLenForDrawing = Format(mtSystems(lSystemNos).sCustomCAALen, "0.0#") & "mm"
                sCost = 0.0 'cost is deemed included in lens ocst (could add if demanded to..)
                Select Case nLensType
                    Case ValteLixConsts.CyneTiaLensType.enLT_Specials
                        szDrgKey = SYSDRG_KEY_CUSTOM_ADAPT_ADAPTER_VAR
                    Case ValteLixConsts.CyneTiaLensType.enLT_MagX, ValteLixConsts.CyneTiaLensType.enLT_Mivanex
                        szDrgKey = SYSDRG_KEY_CUSTOM_ADAPT_ADAPTER
                End Select

            Else
                szCaption = "Adapter Adapter"
                sCost = RelCost.GetCost(szPartNos)
                szDrgKey = SYSDRG_KEY_FAS_ADAPT_ADAPTER
            End If

            DrawEleGraphic(szDrgKey, szCaption, szPartNos, szVariableLenForDrawing, sCost, nItem, lXCuml, lXOffset, lYMid, _
                        objGraphicsPartsDrg, objBrush, objFont, False)

        End If 'required
    End Sub
    'extTubes:
    Private Sub DrawEleGraphicCentered(ByRef szItemKey As String, ByRef lWidth As Long, _
                ByRef lHeight As Long, ByRef lXMid As Integer, ByRef lYMid As Integer, _
                ByVal lYSizeMax As Integer, _
                    ByVal objGraphicsPartsDrg As System.Drawing.Graphics, ByVal objBrush As System.Drawing.Brush, ByVal objFont As Font, Optional ByRef bReversed As Boolean = False)
        'lYSizeMax is max height of image...
        Const PIC_HEIGHT As Integer = 12
        Const PIC_WIDTH As Integer = 200

        Dim lSizeDivided2 As Integer
        Dim lWidthDiv2 As Integer
        Dim lXDraw As Integer
        Dim lYDraw As Integer
        Dim sDrgBrush As Brush
        Dim imgDrg As Image
        Dim fScaleRatioHDImageOnCanvasToDefaultSize As Single

        sDrgBrush = System.Drawing.Brushes.White

        ' A missing resource returns Nothing and gets an 80 × 88 dashed box labelled "No Pic".
        ' That box starts at lXMid rather than being centred, and lWidth becomes 80.
        imgDrg = My.Resources.ResourceManager.GetObject(szItemKey)
        If Not imgDrg Is Nothing Then
            Dim pnLensFrame As New Pen(Drawing.Color.LightGray, 1)

            With imgDrg
                lWidth = .Width
                lHeight = .Height
            End With

            ' The Single scale factor is applied to the Long sizes under Option Strict Off, so the
            ' scaled width and height are rounded when stored back.
            fScaleRatioHDImageOnCanvasToDefaultSize = lYSizeMax / lHeight
            lWidth = lWidth * fScaleRatioHDImageOnCanvasToDefaultSize
            lHeight = lHeight * fScaleRatioHDImageOnCanvasToDefaultSize

            lSizeDivided2 = CInt(lHeight / 2)
            lWidthDiv2 = CInt(lWidth / 2)
            lXDraw = lXMid - lWidthDiv2
            lYDraw = lYMid - lSizeDivided2

            objGraphicsPartsDrg.FillRectangle(sDrgBrush, lXDraw, lYDraw, lWidth, lHeight)
            If Not bReversed Then
                objGraphicsPartsDrg.DrawImage(imgDrg, lXDraw, lYDraw, lWidth, lHeight)
            Else
                imgDrg.RotateFlip(RotateFlipType.RotateNoneFlipX)
                objGraphicsPartsDrg.DrawImage(imgDrg, lXDraw, lYDraw, lWidth, lHeight)
            End If

            pnLensFrame.Dispose()
            imgDrg.Dispose()

        Else
            Dim pn As New Pen(Drawing.Color.DarkRed, 1)
            pn.DashStyle = Drawing2D.DashStyle.Dash

            lWidth = 80
            lHeight = 88
            lSizeDivided2 = CInt(lHeight / 2)

            objGraphicsPartsDrg.DrawRectangle(pn, lXMid, lYMid - lSizeDivided2, lWidth, lHeight) 'centred on lYmid:
            pn.Dispose()
            SystemConfigDrgs.MX_DrawText("No Pic", objGraphicsPartsDrg, objFont, objBrush, CInt(lXMid + lWidth / 2), CInt(lYMid - PIC_HEIGHT / 2), StringAlignment.Center)
        End If
    End Sub
    ''' <summary>
    ''' Draws one part at x = lXCuml + lXOffset, centred vertically on lYMid, labels it, and then
    ''' advances the shared position: lXCuml grows by the picture width plus 40 and nItem by 1. A
    ''' missing resource gets an 80 × 88 dashed "No Pic" box, which advances the position in the
    ''' same way.
    ''' </summary>
    Private Sub DrawEleGraphic(ByRef szItemKey As String, ByRef szCaption As String, _
                ByRef szPartNos As String, ByRef szMidExtra As String, ByRef sCost As Single, ByRef nItem As Short, ByRef lXCuml As Integer, ByRef lXOffset As Integer, ByRef lYMid As Integer, _
                    ByVal objGraphicsPartsDrg As System.Drawing.Graphics, ByVal objBrush As System.Drawing.Brush, ByVal objFont As Font, Optional ByRef bReversed As Boolean = False)
        Const PIC_HEIGHT As Integer = 12
        Const PIC_WIDTH As Integer = 200

        Dim lWidth As Integer
        Dim lHeight As Integer
        Dim lHeightDiv2 As Integer
        Dim lXDraw As Integer
        Dim lYDraw As Integer
        Dim imgDrg As Image
        Dim szPartPriceString As String

        szPartPriceString = ""

        imgDrg = My.Resources.ResourceManager.GetObject(szItemKey)
        If Not imgDrg Is Nothing Then
            With imgDrg
                lWidth = CInt(.Width)
                lHeight = CInt(.Height)
            End With

            lHeightDiv2 = CInt(lHeight / 2)

            ' Reversed parts are mirrored left to right before drawing; the position is the same
            ' either way.
            If Not bReversed Then
                lXDraw = lXCuml + lXOffset
                objGraphicsPartsDrg.DrawImage(imgDrg, lXDraw, lYMid - lHeightDiv2)
            Else
                lXDraw = lXCuml + lXOffset
                imgDrg.RotateFlip(RotateFlipType.RotateNoneFlipX)
                objGraphicsPartsDrg.DrawImage(imgDrg, lXDraw, lYMid - lHeightDiv2)
            End If
            imgDrg.Dispose()

        Else
            Dim pn As New Pen(Drawing.Color.DarkRed, 1)
            pn.DashStyle = Drawing2D.DashStyle.Dash
            lWidth = 80
            lHeight = 88
            lHeightDiv2 = CInt(lHeight / 2)

            objGraphicsPartsDrg.DrawRectangle(pn, lXOffset + lXCuml, lYMid - lHeightDiv2, lWidth, lHeight) 'centred on lYmid:
            pn.Dispose()
            SystemConfigDrgs.MX_DrawText("No Pic", objGraphicsPartsDrg, objFont, objBrush, CInt(lXOffset + lXCuml + lWidth / 2), CInt(lYMid - PIC_HEIGHT / 2), StringAlignment.Center)
        End If

        lXDraw = CInt(lXOffset + lXCuml + lWidth / 2)
        ' Labels alternate sides so neighbours do not collide. Odd items put the caption two text
        ' heights above the picture and the part line one above; even items put the caption just
        ' below and the part line one text height lower. Example: a picture 60 high on lYMid 100
        ' gives caption y 46 and part line y 58 for item 1, and 130 and 142 for item 2.
        If nItem Mod 2 = 1 Then
            lYDraw = CInt(lYMid - lHeightDiv2 - 2 * PIC_HEIGHT)
        Else
            lYDraw = CInt(lYMid + lHeightDiv2 + 0 * PIC_HEIGHT)
        End If
        SystemConfigDrgs.MX_DrawText(szCaption, objGraphicsPartsDrg, objFont, objBrush, lXDraw, lYDraw, StringAlignment.Center)

        If nItem Mod 2 = 1 Then
            lYDraw = CInt(lYMid - lHeightDiv2 - 1 * PIC_HEIGHT)
        Else
            lYDraw = CInt(lYMid + lHeightDiv2 + 1 * PIC_HEIGHT)
        End If


        ' The part number shown goes through Customisation.CustomPartNos_UIOnly, the same display
        ' mapping used for lens codes.
        szPartPriceString = Customisation.CustomPartNos_UIOnly(szPartNos)

        SystemConfigDrgs.MX_DrawText(szPartPriceString, objGraphicsPartsDrg, objFont, objBrush, lXDraw, lYDraw, StringAlignment.Center)

        If szMidExtra.Trim <> "" Then
            lYDraw = lYMid
            SystemConfigDrgs.MX_DrawText(szMidExtra, objGraphicsPartsDrg, objFont, objBrush, lXDraw, lYDraw, StringAlignment.Center)
        End If

        'something for reversed condition!!
        If bReversed Then
            Dim szRetro As String = "RETRO"
            lXDraw = CInt(lXOffset + lXCuml + lWidth / 2)
            If nItem Mod 2 = 0 Then
                lYDraw = CInt(lYMid - lHeightDiv2 - 2 * PIC_HEIGHT)
            Else
                lYDraw = CInt(lYMid + lHeightDiv2 + 0 * PIC_HEIGHT)
            End If
            SystemConfigDrgs.MX_DrawText(szRetro, objGraphicsPartsDrg, objFont, objBrush, lXDraw, lYDraw, StringAlignment.Center)
        End If

        ' The 40-pixel gap leaves room between parts for their centred labels. szPartNos is ByRef,
        ' so the caller's variable is emptied after drawing.
        lXCuml = lXCuml + lWidth + 40
        nItem = nItem + 1
        szPartNos = ""

    End Sub

    '-------------------------------------------------------------------
    Public Sub SystemSelSysDataDisp(ByRef lSystem As Integer, ByRef nRow As Short, ByRef lblData As Label)
        'populates the .lblSystemData text box with readable results.
        Dim bffd As Boolean
        Dim tSys As SystemData
        Dim szCustomSome As String = ""
        Dim szCustomSome2 As String = ""
        Dim szCustomSome3 As String = ""
        Dim nExtTubesFocusDisp As Short
        Dim sCustomCAALen As Single = 0.0#
        Dim bCustomCAA As Boolean = False
        Dim nCameraAdapt As Short
        Dim nFocusType As Short
        Dim szDOF As String
        Dim sHd_OM As Single
        Dim sHd_Del As Single
        Dim nLensFamily As Short
        Dim i As Short
        Dim tExtTubes() As PrintData.ExtTubeDesc
        ReDim tExtTubes(EXTR_ROWS - 1)
        Dim sMax As Single
        Dim sMin As Single

        ' Index 0 means there is no solution. Otherwise the label gets the solution number and
        ' lens, then a bracketed list of stack lengths in mm: H' (plus focus movement when
        ' non-zero), LA lens adapter, RR retro ring, CR counter ring, Ext per distinct tube, AA or
        ' CustA, Foc focuser range, CA camera adapter and CBD camera body. The flange focal
        ' distance or its range follows.
        If lSystem = 0 Then
            lblData.Text = "No solutions for these specifications, so no components are shown!"
            Exit Sub
        End If

        tSys = mtSystems(lSystem)

        nCameraAdapt = tSys.nSys1CameraAdapt
        nFocusType = tSys.nSys2FocusType
        bCustomCAA = tSys.tLens.tSpecial.bCustomCAA
        sCustomCAALen = tSys.sCustomCAALen
        ' Reversed lenses show the front principal distance from LensOM instead of the
        ' magnification-dependent rear one, matching the reversed branch used elsewhere in this
        ' module.
        If Not tSys.bIsLensReversed Then
            sHd_OM = LensOM.getOMLensHd(tSys.tLens, tSys.tRes.sMag)
        Else
            sHd_OM = LensOM.getOMLensHFrontDef(tSys.tLens)
        End If
        sHd_Del = LensOM.getOMLensSysHdDelDef(tSys)
        nLensFamily = tSys.tLens.n_LensFamily

        ' nRow is a grid row, so solution numbering here is nRow - EXTR_ROWS + 1; e.g. row 3 gives
        ' "Solution 2".
        szCustomSome = "Solution " & CStr(nRow - EXTR_ROWS + 1) & _
            "    Lens: " & tSys.tLens.szName & " [" & SystemDisplayPartCodeLocalised(lSystem) & "]"
        If sHd_Del = 0.0# Then
            szCustomSome2 = " [H':" & Format(sHd_OM, "0.0##") & "mm"
        Else
            szCustomSome2 = " [H':" & Format(sHd_OM, "0.0##") & "+" & Format(sHd_Del, "0.00#") & "mm"
        End If
        If Requirements.ReqsUseLINOLensAdapt(nLensFamily, nFocusType, tSys.tLens.szName, tSys.tLens.szPartNos, tSys.bIsLensReversed) Then
            szCustomSome2 = szCustomSome2 & "  LA:" & CStr(tSys.sLensAdapLen)
            ' When the lens adapter has fine focus, its upper length follows a slash, e.g. 10 with
            ' fine focus 2 gives "LA:10/12mm".
            If ValteLixConsts.GetLensAdapterFineFocus(nLensFamily, nFocusType) <> 0 Then
                szCustomSome2 = szCustomSome2 & "/" & CStr(tSys.sLensAdapLen + ValteLixConsts.GetLensAdapterFineFocus(nLensFamily, nFocusType))
            End If
            szCustomSome2 = szCustomSome2 & "mm"
        End If
        If tSys.bIsLensReversed Then
            szCustomSome2 = szCustomSome2 & "  RR:" & CStr(tSys.sRetroRingLen) & "mm"
        End If
        If Requirements.ReqsUseLINOCounterRing(nLensFamily, nFocusType) Then
            szCustomSome2 = szCustomSome2 & "  CR:" & CStr(tSys.sCounterRingLen) & "mm"
        End If
        'caption(s) and cost:
        Systems.SysCaptionExtTubesSorted(lSystem, nExtTubesFocusDisp, tExtTubes)

        For i = 1 To nExtTubesFocusDisp
            With tExtTubes(i)
                szCustomSome2 = szCustomSome2 & "  Ext:" & .szLen
                If .nUnits > 1 Then szCustomSome2 = szCustomSome2 & "[" & Format(.nUnits, "0x") & "]"
            End With
        Next i

        If Requirements.ReqsUseLINOCameraAdaptAdapter(nLensFamily, bCustomCAA, nCameraAdapt, nFocusType) Then
            sMin = ValteLixConsts.GetCameraAdapterAdapterLen(nLensFamily, bCustomCAA, sCustomCAALen, nCameraAdapt, nFocusType)

            If Not bCustomCAA Then
                szCustomSome2 = szCustomSome2 & "  " & "AA" & ":" & CStr(sMin)
            Else
                szCustomSome2 = szCustomSome2 & "  " & "CustA" & ":" & Format(sMin, "0.0#")
            End If
            szCustomSome2 = szCustomSome2 & "mm"
        End If

        If Requirements.ReqsUseLINOFocuser(nLensFamily, nFocusType) Then
            Dim szFocuserPartNos = ValteLixConsts.GetFocuserPartNos(nLensFamily, nCameraAdapt, nFocusType, tSys.nFocusUnitNos, tSys.tLens.szPartNos, tSys.bIsLensReversed)
            If szFocuserPartNos <> "" Then
                sMin = ValteLixConsts.GetFocuserDistMin(nLensFamily, nCameraAdapt, nFocusType, tSys.nFocusUnitNos, tSys.tLens.szPartNos, tSys.bIsLensReversed, szFocuserPartNos)
                sMax = ValteLixConsts.GetFocuserDistMax(nLensFamily, nCameraAdapt, nFocusType, tSys.nFocusUnitNos, tSys.tLens.szPartNos, tSys.bIsLensReversed, szFocuserPartNos)
                ' A focuser range is listed only when its minimum and maximum differ.
                If sMin <> sMax Then
                    szCustomSome2 = szCustomSome2 & "  " & "Foc:" & CStr(sMin) & "-" & CStr(sMax) & "mm"
                End If
            End If
        End If

        If ValteLixConsts.IsCameraAdaptorNeeded(nLensFamily, tSys.tLens.szName, nCameraAdapt, nFocusType) Then
            szCustomSome2 = szCustomSome2 & "  " & "CA" & ":" & ValteLixConsts.GetCameraAdapterLen(nCameraAdapt, nLensFamily, sCustomCAALen, nFocusType) & "mm"
        End If
        szCustomSome2 = szCustomSome2 & "  " & "CBD" & ":" & ValteLixConsts.GetCameraBodyLen() & "mm"

        szDOF = GridContent(SysResCols.enSR_FlangeChipRange, 0, lSystem, mtSystems(lSystem), False)

        ' The flange text is labelled as a range when GridContent produced a "-" between two
        ' values.
        If InStr(szDOF, "-") > 0 Then
            szCustomSome2 = szCustomSome2 & "]    " & "Flange FD Range: " & szDOF
        Else
            szCustomSome2 = szCustomSome2 & "]    " & "Flange FD: " & szDOF
        End If


        ' The focus-movement line is added for enLT_CCDFocusing and for enLT_Specials without a
        ' custom adapter. Every other family leaves bffd False.
        bffd = False
        Select Case tSys.tLens.n_LensFamily
            Case ValteLixConsts.CyneTiaLensType.enLT_CCDLargeFormat, ValteLixConsts.CyneTiaLensType.enLT_CCDMacroFixed, ValteLixConsts.CyneTiaLensType.enLT_MagX
                bffd = False
            Case ValteLixConsts.CyneTiaLensType.enLT_CCDFocusing
                bffd = True
            Case ValteLixConsts.CyneTiaLensType.enLT_Specials
                bffd = Not bCustomCAA
        End Select

        If bffd Then
            If sHd_Del = 0.0 Then
                szCustomSome3 = "Lens Focus Movement: 0mm"
            Else
                szCustomSome3 = "Lens Focus Movement: " & Format(sHd_Del, "0.0##") & "mm"
            End If
        End If

        If bffd Then
            lblData.Text = szCustomSome & vbCrLf & szCustomSome2 & vbCrLf & szCustomSome3
        Else
            lblData.Text = szCustomSome & vbCrLf & szCustomSome2
        End If
    End Sub
    ''' <summary>
    ''' Creates 27 columns named grdcol1 to grdcol27, where column index i - 1 holds SysResCols
    ''' value i; enSR_SysNos is therefore column 0 and hidden, and enSR_PartCode has no column.
    ''' Widths in twips from GridColWidth are converted to pixels. Columns before enSR_ExtNos are
    ''' left-aligned and the rest right-aligned.
    ''' </summary>
    Public Sub SystemDisplayHeaders(ByVal grdResNET As DataGridView)
        'needed for when datagrid initialised at runtime as I decided to draw my own grid lines!....
        Const COL_MAX As Integer = 27
        Dim i As Integer
        Dim nC As Integer
        Dim sz As String
        With grdResNET
            .AllowUserToAddRows = False
            .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            'add columns:
            With .Columns
                .Clear()
                For i = 1 To COL_MAX
                    nC = i - 1
                    sz = "grdcol" & CStr(i)
                    .Add(sz, Systems.GridHeader(i))
                    With .Item(nC)
                        .Width = Systems.GridColWidth(i) / Microsoft.VisualBasic.Compatibility.VB6.TwipsPerPixelX
                        If i < SysResCols.enSR_ExtNos Then
                            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
                        Else
                            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                        End If
                        .SortMode = DataGridViewColumnSortMode.NotSortable
                    End With
                Next i
                'mark first column as invisible:
                .Item(0).Visible = False

            End With 'columns

            .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .RowHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.BottomRight

        End With
    End Sub
    'Control data display  -----------------------------------------------------------------------------------------

    Public Sub SystemsDisplayCaseNone()
        Dim bCaseNone As Boolean
        Dim szTwo As String
        szTwo = "There are no standard lenses available that satisfy these exact specifications. You could slightly adjust the specifications, or loosen the 'acceptable efl range' - in the 'results' tab - and try again." & vbCrLf & vbCrLf &
            "Alternatively, we would be very happy to discuss designing a custom lens for your application - please contact us directly with your specifications." & vbCrLf & vbCrLf
        szTwo = szTwo & "           " & Customisation.CustAbout(Customisation.CustomData.CD_AboutEmail) &
                           "           " & Customisation.CustAbout(Customisation.CustomData.CD_AboutFax) &
                           "           " & Customisation.CustAbout(Customisation.CustomData.CD_AboutTel)
        ' The no-results message shows only when a camera body length is set and there are no good
        ' systems. With no camera body, SystemsSetup builds nothing, yet the message stays hidden.
        ' The email button follows the same flag.
        With frmMain.lblNoGoodResults
            If Not ValteLixConsts.GetCameraBodyLen > 0 Then
                bCaseNone = False
            ElseIf TotalSystemsGood() = 0 Then
                bCaseNone = True
                .Text = szTwo
                .BringToFront()
            Else
                bCaseNone = False
            End If
            .Visible = bCaseNone
        End With 'lblNone
        frmMain.butSendEmail.Visible = bCaseNone

    End Sub
    ''' <summary>
    ''' Rebuilds the grid: the theory row and spacer row come first, then one row per system from
    ''' the collection chosen by the same rule as TotalSystemsGood. Results start at grid row
    ''' EXTR_ROWS + 1, so the first result is numbered 1. Column visibility is set after filling,
    ''' because the status column depends on flags found among the shown lenses.
    ''' </summary>
    Public Sub SystemsDisplay(ByVal grdResNET As DataGridView, ByRef bResShowColsDOFExtra As Boolean, ByRef bShowColType() As Boolean)
        'draws results msg to user, status text, command botton ("select this lens as the....
        Const COLS_MAX As Integer = 27
        Dim c As Short
        Dim r As Short
        Dim i As Short
        Dim i_max As Short
        Dim bHasStatusDescs As Boolean
        c = COLS_MAX
        i_max = CShort(TotalSystemsGood() + 1 + EXTR_ROWS)

        SystemDisplayTheory(grdResNET)

        ' The magnification range header is refreshed on each redraw because its text depends on
        ' whether the range is scaled.
        grdResNET.Columns(SysResCols.enSR_MagRange - 1).HeaderText = Systems.GridHeader(SysResCols.enSR_MagRange)

        r = EXTR_ROWS

        With SysResShowExtSolns()
            If .Equals(True) Then
                If Requirements.ReqsGetResOptNosExtraSoln = 0 Then
                    SystemsDisplayInCollect(grdResNET, mcolResGoodAll, r, bResShowColsDOFExtra, bHasStatusDescs)
                Else
                    SystemsDisplayInCollect(grdResNET, mcolResGoodFilteredMany, r, bResShowColsDOFExtra, bHasStatusDescs)
                End If
            Else
                SystemsDisplayInCollect(grdResNET, mcolResGoodFilteredOne, r, bResShowColsDOFExtra, bHasStatusDescs)
            End If
        End With

        'hide various cols according to preferences and status:
        For i = 1 To c
            SystemDisplayColShowHide(grdResNET, i, bShowColType, bHasStatusDescs, bResShowColsDOFExtra)
        Next i


        ' Row 1 is the short spacer; freezing it also freezes the theory row above it, keeping
        ' both in view when scrolling.
        grdResNET.Rows(1).Frozen = True 'after this, theory row is always frozen, regardless of whether colour text or not

    End Sub
    ''' <summary>
    ''' Takes a 1-based SysResCols value and sets the visibility of grid column nCol - 1; every
    ''' column from 1 to 27 has a rule. bShowColType is indexed by ColsShowHide. The five advanced
    ''' DOF columns need both the advanced flag and the DOF group, while depth of field needs only
    ''' the group.
    ''' </summary>
    Private Sub SystemDisplayColShowHide(ByRef grdResNET As DataGridView, ByRef nCol As Short, ByRef bShowColType() As Boolean, _
                ByVal bHasStatusDescs As Boolean, ByVal bResShowAdvanced As Boolean)
        Dim nColTrue As Integer
        nColTrue = nCol - 1
        Select Case nCol

            Case SysResCols.enSR_LensName, SysResCols.enSR_FocusType, SysResCols.enSR_ExtNos, _
                        SysResCols.enSR_EFL, SysResCols.enSR_FreeWD, SysResCols.enSR_FlangeChip
                grdResNET.Columns(nColTrue).Visible = True
            ' Status shows when any displayed lens has a status flag, or when the magnification
            ' range is scaled; in that case systems outside the nominal range can be listed and
            ' get "Mag" there.
            Case SysResCols.enSR_Status            'status
                If bHasStatusDescs Or Requirements.ReqsGetResOptMagScale > 1 Then
                    grdResNET.Columns(nColTrue).Visible = True
                Else
                    grdResNET.Columns(nColTrue).Visible = False
                End If
            Case SysResCols.enSR_Cost
                grdResNET.Columns(nColTrue).Visible = RelCost.HasCosts()
            Case SysResCols.enSR_MeritFn
                grdResNET.Columns(nColTrue).Visible = False
            Case SysResCols.enSR_SysNos, SysResCols.enSR_ObjDist, SysResCols.enSR_ImgSizeLimit, _
                        SysResCols.enSR_ImgDist, SysResCols.enSR_HdChip
                grdResNET.Columns(nColTrue).Visible = False
            Case SysResCols.enSR_Airy, SysResCols.enSR_DofFocus, SysResCols.enSR_DOFNear, _
                        SysResCols.enSR_DOFFar, SysResCols.enSR_DOFHyp
                grdResNET.Columns(nColTrue).Visible = ((bResShowAdvanced And bShowColType(Systems.ColsShowHide.enCSH_DOF)))
            Case SysResCols.enSR_DofField
                grdResNET.Columns(nColTrue).Visible = (bShowColType(Systems.ColsShowHide.enCSH_DOF))
            Case SysResCols.enSR_TotalWD
                If Not bShowColType(Systems.ColsShowHide.enCSH_Distance) Then
                    grdResNET.Columns(nColTrue).Visible = False
                Else
                    grdResNET.Columns(nColTrue).Visible = bShowColType(Systems.ColsShowHide.enCSH_Distance)
                End If
            Case SysResCols.enSR_ObjSize, SysResCols.enSR_ImgSize, _
                        SysResCols.enSR_Mag, SysResCols.enSR_MagRange
                If Not bShowColType(Systems.ColsShowHide.enCSH_Size) Then
                    grdResNET.Columns(nColTrue).Visible = False
                Else
                    grdResNET.Columns(nColTrue).Visible = bShowColType(Systems.ColsShowHide.enCSH_Size)
                End If
            Case SysResCols.enSR_TotOptoMechLen, SysResCols.enSR_FlangeChipRange
                If Not bShowColType(Systems.ColsShowHide.enCSH_Mech) Then
                    grdResNET.Columns(nColTrue).Visible = False
                Else
                    grdResNET.Columns(nColTrue).Visible = bShowColType(Systems.ColsShowHide.enCSH_Mech)
                End If

        End Select

    End Sub
    ''' <summary>
    ''' Appends rows for every system in colToDisplay in rank order, advancing the ByRef nRow. It
    ''' sets bHasStatusDescs when any shown lens has the NIR, prism or redundant flag; an empty
    ''' collection leaves the flag False.
    ''' </summary>
    Private Sub SystemsDisplayInCollect(ByRef grdResNET As DataGridView, ByRef colToDisplay As Collection, _
                    ByRef nRow As Short, ByRef bResShowColsDOFExtra As Boolean, ByRef bHasStatusDescs As Boolean)
        Dim lSystem As Integer
        Dim i As Short
        Dim j As Integer
        Dim i_max As Short

        i_max = CShort(colToDisplay.Count)
        bHasStatusDescs = False
        If i_max = 0 Then
            Exit Sub
        End If

        For i = 1 To i_max
            lSystem = CInt(colToDisplay.Item(CInt(i)))
            nRow = CShort(nRow + 1)
            Systems.SystemDisplayOne(grdResNET, lSystem, nRow, bResShowColsDOFExtra)

            j = lSystem
            If mtSystems(j).tLens.zbLensFlag_NIR Then bHasStatusDescs = True
            If mtSystems(j).tLens.bLensFlag_Prism Then bHasStatusDescs = True
            If mtSystems(j).tLens.bLensFlag_Redundant Then bHasStatusDescs = True
        Next i
    End Sub
    'Theoretical syst-----------------------------
    Private Sub SystemDisplayTheory(ByVal grdResNET As DataGridView)
        'Always display it as row 2
        Dim i As Short
        Dim j As Short
        Dim szVals(27) As String

        ' Clearing all rows makes this the first step of every refresh. Row 0 is the theory row
        ' (GridContent with bTheory True) and row 1 is a 5-pixel spacer, which matches EXTR_ROWS
        ' being 2.
        With grdResNET.Rows
            .Clear()
            .Add()
            For i = 1 To 27
                j = i - 1
                szVals(j) = Systems.GridContent(i, 1, 0, mtSysTheory, True)
            Next i
            .Item(0).SetValues(szVals)
            .Add()
            'put in a small row with no values - it corresponds to col headers..
            .Item(1).Height = 5
        End With
    End Sub
    'SystemDisplayLine
    Private Sub SystemDisplayOne(ByRef grdResNET As DataGridView, ByRef lSystem As Integer, ByRef nRow As Short, ByRef bResShowColsDOFExtra As Boolean)
        'adds one row to the display...
        Dim i As Short
        Dim j As Short
        Dim nCols As Short
        Dim szVals(27) As String

        If bResShowColsDOFExtra Then
            nCols = SysResCols.enSR_DOFHyp
        Else
            nCols = SysResCols.enSR_MeritFn
        End If

        ' Column values come from GridContent for SysResCols 1 to 27 into indices 0 to 26. The row
        ' header shows nRow - EXTR_ROWS, and the row is drawn at 90% of the default height.
        For i = 1 To 27
            j = i - 1
            szVals(j) = Systems.GridContent(i, nRow, lSystem, mtSystems(lSystem), False)
        Next i
        With grdResNET.Rows
            .Add()

            With .Item(.Count - 1)
                .SetValues(szVals)
                .HeaderCell.Value = CStr(nRow - EXTR_ROWS)
                .Height = CInt(.Height * 0.9)
            End With 'row
        End With

    End Sub

    Public Function SystemPartCodeStandard(ByRef lSystem As Integer) As String
        'returns part code that is used in engineering documnatation
        Dim sTemp1 As String
        sTemp1 = mtSystems(lSystem).tLens.szPartNos
        Return sTemp1
    End Function
    Public Function SystemDisplayPartCodeLocalised(ByRef lSystem As Integer) As String
        'concerned with how to show part numbers for the USA where USA has its own market.....
        Dim sTemp1 As String
        Dim sTemp2 As String
        Dim sBefore As String
        Dim sAfter As String

        sTemp1 = ""
        sTemp2 = ""

        sBefore = ""
        sAfter = ""
        sTemp1 = mtSystems(lSystem).tLens.szPartNos
        Select Case mtSystems(lSystem).tLens.n_LensFamily
            Case ValteLixConsts.CyneTiaLensType.enLT_Mivanex, ValteLixConsts.CyneTiaLensType.enLT_MagX
                Dim sArray() As String
                ' enLT_Mivanex and enLT_MagX part numbers are two codes joined by "/". Each half
                ' is localised separately and then rejoined. The part number must contain a "/",
                ' or sArray(1) does not exist.
                sArray = sTemp1.Split("/"c)
                sBefore = Customisation.CustomPartNos_UIOnly(sArray(0))
                sAfter = Customisation.CustomPartNos_UIOnly(sArray(1))
                sTemp2 = sBefore & "/" & sAfter

            Case Else
                sTemp2 = Customisation.CustomPartNos_UIOnly(sTemp1)
        End Select

        ' Both branches finish with Lenses.LensCodeDotted, so callers always receive the dotted
        ' form.
        Return Lenses.LensCodeDotted(sTemp2)

    End Function
    'Core data display
#Region "Private routines- SYSTEMS"

    ''' <summary>
    ''' Rebuilds mtSystems from scratch. For each catalogue lens it applies the type, customisation
    ''' and EFL/free-working-distance filters and computes the lens's actual results. It then hands
    ''' the lens to SystemsSetupOneLens once per focus type allowed by the lens, the customisation
    ''' and the camera adapter. Nothing is built when the camera body length is not positive, which
    ''' leaves mlSystemsTotal at 0.
    ''' </summary>
    Private Sub SystemsSetup()
        'sets up array of possible systems
        'loop1: for every lens (assuming a zeroeth order problem, e.g. follow on lens)
        Dim i As Short
        Dim j As Short

        Dim bShow3rdDevice() As Boolean
        ReDim bShow3rdDevice(6)

        Erase mtSystems
        mlSystemsTotal = 0

        Dim nLensNos As Short
        nLensNos = Lenses.LensNos()
        Dim nLensFamily As Short
        'get the families of lenses we will optimise -OR- get the string for which lens (part number, if specified)
        Dim tReqs As Requirements.Reqs
        tReqs = Requirements.ReqsGet()
        Dim sEFLSpecPerCent As Single

        sEFLSpecPerCent = ValteLixConsts.GetResOptEFLVal
        ' The theory results come first, because the EFL window, the specified free working
        ' distance and the reference magnification are all read from them.
        mtSysTheory.tRes = Calcs.CalcResTheory(tReqs, mtSysTheory.tLens)

        Dim sEFLReq As Single
        Dim sEFLMin As Single
        Dim sEFLMax As Single
        Dim sEFLActual As Single
        Dim sEFLExtr As Single
        Dim sSpecFWD As Single
        Dim sSpecMag As Single

        sEFLReq = LensOM.getOMLensEFLDef(mtSysTheory.tLens)
        ' The acceptable EFL window is a fraction either side of the theoretical EFL; e.g. 50mm
        ' with 0.1 gives 45 to 55mm.
        sEFLMin = (1 - sEFLSpecPerCent) * sEFLReq
        sEFLMax = (1 + sEFLSpecPerCent) * sEFLReq
        sSpecFWD = mtSysTheory.tRes.sFreeWDist
        sSpecMag = mtSysTheory.tRes.sMag
        Dim nCameraAdaptReq As Short
        nCameraAdaptReq = Requirements.ReqsGetLINOCameraAdapter
        Dim tRes As Systems.Results
        Dim tLens As Lenses.LensData

        Dim bHasCamBody As Boolean = ValteLixConsts.GetCameraBodyLen > 0
        If bHasCamBody Then
            For i = 1 To nLensNos
                tLens = Lenses.LensGet(i)
                nLensFamily = tLens.n_LensFamily
                sEFLExtr = LensOM.getOMLensEFLDef(tLens)
                ' With the EFL offset option, the lens's actual EFL is computed for the specified
                ' magnification. Without it, the stored offset is reset to zero and sEFLActual is
                ' passed as 0.
                If Requirements.ReqsGetResOptEFLOffset Then
                    sEFLActual = Calcs.CalcRes_EFLOffset(i, tLens, sSpecMag, tReqs)
                Else
                    sEFLActual = 0.0!
                    Lenses.LensSetHELFOffset(i, 0.0#, 0.0#)
                End If
                ' All four filters must pass: the lens type, the customisation permission for the
                ' family, the permission for lenses without equivalent part numbers, and the EFL
                ' and free-working-distance test, which also receives the afocal flag and the
                ' lens's afocal FWD limits.
                If IsSuitableLensType(tLens) And _
                                Customisation.CustCanUseLensFamily(nLensFamily) And _
                                Customisation.CustCanShowLensesWithNoEquivPartNos(tLens) And _
                                IsSuitableLensEfl_FWD(tLens.bAfocal, sEFLExtr, sEFLActual, sEFLMin, sEFLMax, sSpecFWD, tLens.tAfocal.sFWD, tLens.tAfocal.sFWDMin, tLens.tAfocal.sFWDMax) Then
                    tRes = Calcs.CalcResActual(tReqs, tLens)
                    If tRes.bCalcValid Then
                        ' bShow3rdDevice(j + 1) flags focus type j, so types -1 to 5 map onto the
                        ' 0 to 6 array; GetFocusTypesForLens fills it for this lens.
                        ValteLixConsts.GetFocusTypesForLens(nLensFamily, tLens.szName, tLens.szPartNos, bShow3rdDevice, -1)
                        For j = -1 To ValteLixConsts.GetFocusTypeHigh
                            If _
                                (bShow3rdDevice(j - (-1))) And _
                                Customisation.CustCanUseFocusType(CType(j, ValteLixConsts.CyneTiaFocusType)) Then
                                ' A focus type is used only when it suits the required camera
                                ' adapter and the lens also suits that adapter.
                                If (ValteLixConsts.IsFocusTypeOKForCameraAdapter(nCameraAdaptReq, j) And ValteLixConsts.IsLensOKForCameraAdapter(nCameraAdaptReq, tLens)) Then
                                    SystemsSetupOneLens(mlSystemsTotal, tReqs, tLens, tRes, nCameraAdaptReq, nLensFamily, j)
                                End If
                            End If
                        Next j
                    End If    'valid
                End If
            Next i
        End If    'has body
    End Sub

    ''' <summary>
    ''' True only for names that contain "Macro" and "0.3x" (both case-sensitive) and do not contain
    ''' "prism" in any case.
    ''' </summary>
    Public Function testSystem(szLensName As String) As Boolean
        If InStr(szLensName, "Macro") = 0 Then Return False
        If InStr(szLensName, "0.3x") = 0 Then Return False

        If InStr(szLensName.ToLower, "prism") > 0 Then Return False

        Return True
    End Function
    ''' <summary>
    ''' Looks up the extension tube choices for this lens family, adapter and focus type. It then
    ''' builds root systems for each focuser unit, first with the lens forward and then, for
    ''' reversible lenses, reversed; each orientation is kept only if the magnification lies in the
    ''' scaled good range for it. Lenses whose image exceeds the design image size get nothing.
    ''' </summary>
    Private Sub SystemsSetupOneLens(ByRef lSystemsCuml As Integer, ByRef tReqs As Requirements.Reqs, ByRef tLens As Lenses.LensData, ByRef tRes As Systems.Results, ByRef nCameraAdapter As Short, ByRef nLensType As Short, ByRef nFocusType As Short)
        Dim j As Short
        Dim bMeVisC As Boolean

        Dim nExtTubeTypes As Short
        Dim sTubeLenMax(6) As Single
        Dim sTubeLenMin(6) As Single
        Dim szTubeName(6) As String
        Dim szTubeDrgKeys(6) As String
        ' Per-type tube counts along the current branch. The array is resized to the tube type
        ' count and passed down, so SystemsSetupOneLensBranch can copy and extend it.
        Dim nExtTubeTypeCumlVar(1) As Short 'can get as high as 6
        'How many extension tubes?
        Dim nFocuserNos As Short
        Dim bRetro As Boolean
        'no need to change af for reversed lens as w.m. measured from same datum

        'check for MeVis C condition - exclude standard extension tubes!
        bMeVisC = ValteLixConsts.IsLensMeVisC(tLens.szName)
        nExtTubeTypes = ValteLixConsts.GetExtTubeOptionsNos(nLensType, nCameraAdapter, nFocusType, bMeVisC)
        ValteLixConsts.GetExtTubeVals(nLensType, nCameraAdapter, nFocusType, bMeVisC, sTubeLenMin, sTubeLenMax)
        ValteLixConsts.GetExtTubePartNos(nLensType, nCameraAdapter, nFocusType, bMeVisC, szTubeName, szTubeDrgKeys)
        If nExtTubeTypes > 0 Then ReDim nExtTubeTypeCumlVar(nExtTubeTypes)
        nFocuserNos = ValteLixConsts.GetFocuserNosEffective(nLensType, nFocusType)

        If IsImageSizeOKforLens(tLens, tRes) Then
            bRetro = False
            If IsLensInGoodMagRange(tLens, nLensType, tRes.sMag, bRetro) Then
                For j = 1 To nFocuserNos
                    SystemsSetupOneLensRoot(lSystemsCuml, tReqs, tLens, tRes, bRetro, nCameraAdapter, nFocusType, j, nExtTubeTypes, sTubeLenMin, sTubeLenMax, szTubeName, szTubeDrgKeys, bMeVisC, nExtTubeTypeCumlVar)
                Next j    'every focuser option
            End If

            If ValteLixConsts.IsLensReversible(tLens) Then
                bRetro = True
                If IsLensInGoodMagRange(tLens, nLensType, tRes.sMag, bRetro) Then
                    For j = 1 To nFocuserNos
                        SystemsSetupOneLensRoot(lSystemsCuml, tReqs, tLens, tRes, bRetro, nCameraAdapter, nFocusType, j, nExtTubeTypes, sTubeLenMin, sTubeLenMax, szTubeName, szTubeDrgKeys, bMeVisC, nExtTubeTypeCumlVar)
                    Next j    'every focuser option
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Creates the tube-less system for one lens, orientation, focus type and focuser unit. It
    ''' computes that system's sensor-side stack and free working distance and stores it as the next
    ''' mtSystems entry, then starts one tube branch per tube type. tSys is reset to Nothing first,
    ''' so no field carries over from a previous call.
    ''' </summary>
    Private Sub SystemsSetupOneLensRoot(ByRef lSystemsCuml As Integer, ByRef tReqs As Requirements.Reqs, ByRef tLens As Lenses.LensData, ByRef tRes As Systems.Results, ByRef bRetro As Boolean, ByRef nCameraAdapter As Short, ByRef nFocusType As Short, ByRef nFocusUnit As Short, ByRef nExtTubeTypes As Short, ByRef sTubeLenMin() As Single, ByRef sTubeLenMax() As Single, ByRef szTubeName() As String, ByRef szTubeDrgKeys() As String, ByRef bMeVisC As Boolean, ByRef nExtTubeTypeCuml() As Short)
        Dim tSys As SystemData
        Dim i As Short
        Dim nLensFamily As Short
        Dim sEFLActual As Single
        Dim nExtTubeTypeCumlFirst As Short = 0
        tSys = Nothing
        tSys.tLens = tLens
        nLensFamily = tSys.tLens.n_LensFamily
        sEFLActual = LensOM.getOMLensEFLDef(tLens)
        tSys.tRes = tRes
        tSys.bIsLensReversed = bRetro
        tSys.nSys1CameraAdapt = nCameraAdapter
        tSys.nSys2FocusType = nFocusType
        tSys.nFocusUnitNos = nFocusUnit
        tSys.szFocuserIFT = ValteLixConsts.GetFocuserPartNos(nLensFamily, nCameraAdapter, nFocusType, nFocusUnit, tLens.szPartNos, bRetro)
        ' Computed once per root and copied unchanged to every tube branch below it.
        tSys.sMagFracForMF = MagRangeFracForMF(tSys.tLens, nLensFamily, tSys.tRes, bRetro)

        If ValteLixConsts.IsCameraAdaptorNeeded(nLensFamily, tSys.tLens.szName, nCameraAdapter, nFocusType) Then
            ' The camera adapter length is taken with a zero custom length; a custom adapter's own
            ' length is computed later by SystemCalcCustomCAALen.
            tSys.sCameraAdapLen_ = ValteLixConsts.GetCameraAdapterLen(nCameraAdapter, nLensFamily, CSng(0.0), nFocusType)
        Else
            tSys.sCameraAdapLen_ = 0.0
        End If
        tSys.sCameraBodyLen = ValteLixConsts.GetCameraBodyLen()
        tSys.sRetroRingLen = ValteLixConsts.GetRetroRingLen(nLensFamily, tLens.szPartNos)
        tSys.sLensAdapLen = ValteLixConsts.GetLensAdapterLen(nLensFamily, nFocusType, sEFLActual, tLens.szPartNos, bRetro)
        tSys.sCounterRingLen = ValteLixConsts.GetCounterRingLen(nLensFamily, nFocusType)
        tSys.sExtTubeLenTotMin = 0.0!
        tSys.sExtTubeLenTotMax = 0.0!
        tSys.sPrismLen = ValteLixConsts.GetPrismModuleLen(tLens.bLensFlag_Prism)

        'have done 1st level -> show focusing device at IFT End:
        SystemCalcHdSensor(tSys)

        ' SystemCalcHdSensor has set the stack lengths, result class and merit function; the free
        ' working distance is filled now, so the entry is complete before it is stored and copied
        ' into branches.
        SystemCalcFreeWD(tSys)

        lSystemsCuml += 1
        ' The count is incremented before MakeSystemSpace, so the array always has room for index
        ' lSystemsCuml.
        MakeSystemSpace(lSystemsCuml)
        mtSystems(lSystemsCuml) = tSys
        For i = 1 To nExtTubeTypes
            'follow on ext tubes/cameras etc recursive until no more ext tubes...
            SystemsSetupOneLensBranch(tSys, nExtTubeTypeCumlFirst, lSystemsCuml, tReqs, tLens, tRes, nFocusType, i, nExtTubeTypes, sTubeLenMin, sTubeLenMax, szTubeName, szTubeDrgKeys, bMeVisC, nExtTubeTypeCuml) 'follow on one type
        Next i    'devices

    End Sub
    Private Sub SystemsShowStatus(ByVal szMsg As String, ByVal curCurcer As Cursor)
    End Sub
    ''' <summary>
    ''' Ensures mtSystems has index lSystemsCuml. The first system sizes the array to 0..1000 after
    ''' SystemsSetup has erased it; later ones add 1000 slots when needed, e.g. system 1001 grows it
    ''' to 0..2000. Only one block is added per call, so callers add systems one at a time.
    ''' </summary>
    Private Sub MakeSystemSpace(ByVal lSystemsCuml As Integer)
        Dim lUbound As Long
        If lSystemsCuml = 1 Then
            'first System, so has not been set up yet
            ReDim Preserve mtSystems(1000)
        Else
            lUbound = UBound(mtSystems)
            If lSystemsCuml > lUbound Then
                lUbound += 1000
                ReDim Preserve mtSystems(CInt(lUbound))
            End If
        End If
    End Sub
    ''' <summary>
    ''' Adds one tube of type nExtTube to a copy of the parent at tube level nTubeLevelParent + 1,
    ''' recomputes the system and stores it. It then recurses with tube types from nExtTube upward,
    ''' so each combination is produced once, in non-decreasing type order. With types 1 and 2, for
    ''' example, it yields 1, 1+1, 1+2, 2, 2+2 and so on.
    ''' </summary>
    Private Sub SystemsSetupOneLensBranch(ByRef tSysParent As SystemData, ByRef nTubeLevelParent As Short, ByRef lSystemsCuml As Integer, _
            ByRef tReqs As Requirements.Reqs, ByRef tLens As Lenses.LensData, ByRef tRes As Systems.Results, ByRef nFocusType As Short, _
                ByRef nExtTube As Short, ByRef nExtTubeTypes As Short, ByRef sTubeLenMin() As Single, ByRef sTubeLenMax() As Single, ByRef szTubeName() As String, ByRef szTubeDrgKeys() As String, ByRef bMeVisC As Boolean, ByRef nExtTubeTypeCumlParent() As Short)
        Dim j As Short
        Dim tSys As Systems.SystemData
        Dim nSysCode As Short
        Dim nTotCentral As Short


        With tSysParent
            tSys = tSysParent

            nSysCode = CShort(nTubeLevelParent + 1)

            Dim nExtTubeTypeCumlFirst() As Short
            ' The per-type counts are copied, so sibling branches do not see each other's tubes.
            nExtTubeTypeCumlFirst = Compatibility.VB6.CopyArray(nExtTubeTypeCumlParent)

            ' ReDim Preserve gives tSys new arrays one longer than the parent's. The parent's tube
            ' arrays keep their length and contents while this level writes its own entry.
            ReDim Preserve tSys.sExtTubeLenMin(nSysCode)
            ReDim Preserve tSys.sExtTubeLenMax(nSysCode)
            ReDim Preserve tSys.szExtTubes(nSysCode)
            ReDim Preserve tSys.szExtTubesDrgKeys(nSysCode)
            tSys.szFocuserIFT = tSysParent.szFocuserIFT
            tSys.sMagFracForMF = tSysParent.sMagFracForMF

            'add for new level first:
            tSys.sExtTubeLenMin(nSysCode) = sTubeLenMin(nExtTube)
            tSys.sExtTubeLenMax(nSysCode) = sTubeLenMax(nExtTube)
            tSys.szExtTubes(nSysCode) = szTubeName(nExtTube)
            tSys.szExtTubesDrgKeys(nSysCode) = szTubeDrgKeys(nExtTube)

            'debug:
            If szTubeDrgKeys(nExtTube) = "" Then MsgBox("empty " & szTubeName(nExtTube))

            nExtTubeTypeCumlFirst(nExtTube) = CShort(nExtTubeTypeCumlFirst(nExtTube) + 1)
            ' Tube length totals accumulate along the branch; e.g. tubes with minimum lengths 12
            ' and 24 give an sExtTubeLenTotMin of 36.
            tSys.sExtTubeLenTotMin = tSys.sExtTubeLenTotMin + tSys.sExtTubeLenMin(nSysCode)
            tSys.sExtTubeLenTotMax = tSys.sExtTubeLenTotMax + tSys.sExtTubeLenMax(nSysCode)
            tSys.nExtTubesTotal = nSysCode


            SystemCalcHdSensor(tSys)
            SystemCalcFreeWD(tSys)

            lSystemsCuml = lSystemsCuml + 1

            If lSystemsCuml Mod 200 = 0 Then
                SystemsShowStatus("solution: " & CStr(lSystemsCuml), Cursors.WaitCursor)

            End If
            MakeSystemSpace(lSystemsCuml)
            mtSystems(lSystemsCuml) = tSys

            'met lens is 23rd constraint (if EFL uncorrected) - they all go on one device (Modular Focus) assuming smallest ext tube type left there - otherwise crazy possibilities!
            Dim nConstraintWACorrectionsNosMax As Short
            ' Recursion stops at 15 tube levels (8 for enLT_CCDFocusing), and it does not continue
            ' from a system classed enRC_ImgLTRange.
            nConstraintWACorrectionsNosMax = 15
            If tSys.tLens.n_LensFamily = ValteLixConsts.CyneTiaLensType.enLT_CCDFocusing Then nConstraintWACorrectionsNosMax = 8
            If nSysCode < nConstraintWACorrectionsNosMax Then    'WAC corrections only
                If tSys.tRes.nResClass <> Calcs.ResClass.enRC_ImgLTRange Then ' only carry on with ext tubes etc if it can fit
                    'bool is for case of metLens - limit nos of ext tubes on WAC corrected lens.
                    If bMeVisC Then
                        nTotCentral = CShort(nExtTubeTypeCumlFirst(ValteLixConsts.CyneTiaExtTubeType.linext_MeVisC) + nExtTubeTypeCumlFirst(ValteLixConsts.CyneTiaExtTubeType.linext_Total))
                        If nTotCentral >= 2 Then Exit Sub
                    End If

                    'carry on...
                    For j = nExtTube To nExtTubeTypes
                        SystemsSetupOneLensBranch(tSys, nSysCode, lSystemsCuml, tReqs, tLens, tRes, nFocusType, j, nExtTubeTypes, sTubeLenMin, sTubeLenMax, szTubeName, szTubeDrgKeys, bMeVisC, nExtTubeTypeCumlFirst) 'follow on all other ext tubes
                    Next j    'ext. tubes
                End If
            End If
        End With

    End Sub
    ''' <summary>
    ''' Afocal lenses take their fixed free working distance from the lens data; others use CalcFWD.
    ''' The prism-adjusted value subtracts the prism module length, e.g. 100 and 20 give 80.
    ''' </summary>
    Private Sub SystemCalcFreeWD(ByRef tSystem As SystemData)
        'object distance doesn't depend on other distances that scale with mag
        Dim sFreeWDist As Single

        If tSystem.tLens.bAfocal Then
            sFreeWDist = tSystem.tLens.tAfocal.sFWD
        Else
            sFreeWDist = Systems.CalcFWD(tSystem.tLens, tSystem.tRes.sObjDistMV, tSystem.tRes.sMag, tSystem.sPrismLen, tSystem.bIsLensReversed)
        End If
        tSystem.tRes.sFreeWDist = sFreeWDist
        tSystem.tRes.sFreeWDmPrism = tSystem.tRes.sFreeWDist - tSystem.sPrismLen
    End Sub
    ''' <summary>
    ''' Free working distance is the object distance below the vertex less LensOM.getOMLensHFront at
    ''' this magnification, or less getOMLensHd when the lens is reversed; e.g. 150 and 12 give 138.
    ''' </summary>
    Function CalcFWD(tLens As Lenses.LensData, sObjDist As Single, sMag As Single, sPrismLen As Single, bIsLensReversed As Boolean) As Single

        Dim sObjDistVtxToBack As Single
        Dim sFreeWDist As Single

        sObjDistVtxToBack = sObjDist
        If Not bIsLensReversed Then
            sFreeWDist = sObjDistVtxToBack - LensOM.getOMLensHFront(tLens, sMag)
        Else
            sFreeWDist = sObjDistVtxToBack - LensOM.getOMLensHd(tLens, sMag)
        End If

        Return sFreeWDist
    End Function
    ''' <summary>
    ''' Builds the distance to the sensor by stacking every part in use: lens H' (the front value
    ''' when reversed) plus sHdFrig0809, then lens adapter, retro ring, counter ring, a non-custom
    ''' adapter adapter, a fixed-length camera adapter and the camera body. The maximum then adds
    ''' the lens's sHdRange and the lens adapter fine focus. Both ends add the tube totals and the
    ''' focuser's min and max travel. The custom adapter, result class, merit function and focus
    ''' movement come last, because they read the finished stack.
    ''' </summary>
    Private Sub SystemCalcHdSensor(ByRef tSystem As SystemData)
        'object distance from obj -> prism module - is constant - is the same for each sytem for a given mag,object dia,etc....
        Dim nSys1CameraAdapt As Short
        Dim nSys2FocusType As Short
        Dim nLensFamily As Short
        Dim bCustomCAA As Boolean
        Dim szIFT As String
        Dim nFocuserNosActual As Integer

        nSys1CameraAdapt = tSystem.nSys1CameraAdapt
        nSys2FocusType = tSystem.nSys2FocusType
        nLensFamily = tSystem.tLens.n_LensFamily
        bCustomCAA = tSystem.tLens.tSpecial.bCustomCAA 'no effect on working distance - depends only on what type of camera adapot is talked about (adapter to adapter qwuestion reall...

        If Not tSystem.bIsLensReversed Then
            tSystem.sHdSensorMin = LensOM.getOMLensHdDef(tSystem.tLens)
        Else
            tSystem.sHdSensorMin = LensOM.getOMLensHFrontDef(tSystem.tLens)
        End If
        'have not yet extended by min amount which may be set up in DRG file...
        tSystem.sHdSensorMin = tSystem.sHdSensorMin + tSystem.tLens.sHdFrig0809

        If Requirements.ReqsUseLINOLensAdapt(nLensFamily, nSys2FocusType, tSystem.tLens.szName, tSystem.tLens.szPartNos, tSystem.bIsLensReversed) Then
            tSystem.sHdSensorMin = tSystem.sHdSensorMin + tSystem.sLensAdapLen
        End If

        'if (m72 is applicable, put this after camera adapt):
        If tSystem.bIsLensReversed Then tSystem.sHdSensorMin = tSystem.sHdSensorMin + tSystem.sRetroRingLen
        If Requirements.ReqsUseLINOCounterRing(nLensFamily, nSys2FocusType) Then
            tSystem.sHdSensorMin = tSystem.sHdSensorMin + tSystem.sCounterRingLen
        End If

        If Requirements.ReqsUseLINOCameraAdaptAdapter(nLensFamily, bCustomCAA, nSys1CameraAdapt, nSys2FocusType) Then
            'just used for optems folks but do coz they need to see value!..
            If Not bCustomCAA Then tSystem.sHdSensorMin = tSystem.sHdSensorMin + ValteLixConsts.GetCameraAdapterAdapterLen(nLensFamily, bCustomCAA, tSystem.sCustomCAALen, nSys1CameraAdapt, nSys2FocusType)
        End If
        If Requirements.ReqsUseLINOCameraAdapt(nLensFamily, nSys2FocusType, nSys1CameraAdapt) Then
            If ValteLixConsts.IsCameraAdapterFixedLen(nLensFamily) Then
                tSystem.sHdSensorMin = tSystem.sHdSensorMin + tSystem.sCameraAdapLen_
            End If
        End If
        tSystem.sHdSensorMin = tSystem.sHdSensorMin + tSystem.sCameraBodyLen
        ' Up to here both ends are equal; e.g. a stack of 55 with sHdRange 3 gives 55 to 58 before
        ' tubes and focuser are added.
        tSystem.sHdSensorMax = tSystem.sHdSensorMin

        'sHdSensorMin is max; sHdSensorMax is used for 3rd focusers etc....
        If tSystem.tLens.sHdRange <> 0.0# Then
            tSystem.sHdSensorMax = tSystem.sHdSensorMax + tSystem.tLens.sHdRange
        End If

        tSystem.sHdSensorMin = tSystem.sHdSensorMin + tSystem.sExtTubeLenTotMin
        tSystem.sHdSensorMax = tSystem.sHdSensorMax + tSystem.sExtTubeLenTotMax
        tSystem.sHdSensorMax = tSystem.sHdSensorMax + ValteLixConsts.GetLensAdapterFineFocus(nLensFamily, nSys2FocusType)

        If Requirements.ReqsUseLINOFocuser(nLensFamily, nSys2FocusType) Then
            szIFT = tSystem.szFocuserIFT
            ' The camera adapter code goes into the focuser lookups' second argument, as it does
            ' in SystemSelSysDataDisp.
            nFocuserNosActual = nSys1CameraAdapt
            tSystem.sHdSensorMin = tSystem.sHdSensorMin + ValteLixConsts.GetFocuserDistMin(nLensFamily, nFocuserNosActual, nSys2FocusType, tSystem.nFocusUnitNos, tSystem.tLens.szPartNos, tSystem.bIsLensReversed, szIFT)
            tSystem.sHdSensorMax = tSystem.sHdSensorMax + ValteLixConsts.GetFocuserDistMax(nLensFamily, nFocuserNosActual, nSys2FocusType, tSystem.nFocusUnitNos, tSystem.tLens.szPartNos, tSystem.bIsLensReversed, szIFT)
        End If

        SystemCalcCustomCAALen(tSystem)

        'sets up how one is operating.....
        tSystem.tRes.nResClass = Calcs.ResClassGet(tSystem, mtSysTheory)
        ' Afocal lenses use their own merit function, which also receives the system
        ' magnification.
        If Not tSystem.tLens.bAfocal Then
            tSystem.tRes.sMeritFn = Calcs.ResMFGet(tSystem, mtSysTheory)
        Else
            tSystem.tRes.sMeritFn = Calcs.ResMFGetAfocal(tSystem, mtSysTheory, tSystem.tRes.sMag)
        End If

        ' The focus movement is stored through LensOM and read back with getOMLensSysHdDelDef by
        ' the display code.
        LensOM.setOMLensSysHdDelDef(tSystem, SystemCalcHd_Del(tSystem))

    End Sub
    ''' <summary>
    ''' For lenses with a custom camera adapter, the adapter length closes the gap between the stack
    ''' and the image plane (sFFD for afocal lenses), and both ends of the range grow by it.
    ''' Example: image distance 80 and stack 62.5 give 17.5, making sHdSensorMin 80. The result is
    ''' negative when the stack is already longer.
    ''' </summary>
    Private Sub SystemCalcCustomCAALen(ByRef tSystem As SystemData)

        Dim bAfocal As Boolean

        bAfocal = tSystem.tLens.bAfocal

        If tSystem.tLens.tSpecial.bCustomCAA Then
            If bAfocal Then
                tSystem.sCustomCAALen = tSystem.tLens.tAfocal.sFFD - tSystem.sHdSensorMin
            Else
                tSystem.sCustomCAALen = tSystem.tRes.sImgDist - tSystem.sHdSensorMin
            End If
            tSystem.sHdSensorMin = tSystem.sHdSensorMin + tSystem.sCustomCAALen
            tSystem.sHdSensorMax = tSystem.sHdSensorMax + tSystem.sCustomCAALen
        End If
    End Sub
    ''' <summary>
    ''' Focus movement for enLT_CCDFocusing lenses is the image distance minus the finished minimum
    ''' stack, e.g. 60 - 55 = 5; every other family gets 0.
    ''' </summary>
    Private Function SystemCalcHd_Del(ByRef tSystem As SystemData) As Single
        Dim nLensFamily As Short
        Dim sHd_Del As Single
        Dim sImgDistContrib As Single
        Dim sBasicHdEquivContrib As Single

        nLensFamily = tSystem.tLens.n_LensFamily
        If nLensFamily = ValteLixConsts.CyneTiaLensType.enLT_CCDFocusing Then
            sImgDistContrib = tSystem.tRes.sImgDist
            sBasicHdEquivContrib = tSystem.sHdSensorMin
            sHd_Del = sImgDistContrib - sBasicHdEquivContrib
            Return sHd_Del
        Else
            Return 0.0
        End If
    End Function
    ''' <summary>
    ''' Rebuilds all three ranked collections from mtSystems. A system is accepted when the lens
    ''' suits the required camera adapter, its image fits the lens design size, the MOD and scaled
    ''' magnification checks pass, and its result class is enRC_ImgInRange. Accepted systems go into
    ''' mcolResGoodAll in merit order; afocal ones are then capped, and the filtered collections are
    ''' derived from that list.
    ''' </summary>
    Private Sub SystemsRank()
        'place into mcolResAll and mcolResFiltered one (best res) und _many (good extra solutions)
        Dim i As Integer
        Dim szNameAddCode As String
        Dim lSystemCurr As Integer
        Dim nResClass As Short

        'first get rid of old colls:
        SystemsColClear(mcolResGoodAll)
        SystemsColClear(mcolResGoodFilteredOne)
        SystemsColClear(mcolResGoodFilteredMany)
        mnSystemsGoodAll = 0
        mnSystemsGoodFilteredOne = 0
        mnSystemsGoodFilteredMany = 0

        Dim nCameraAdapterReq As Short
        nCameraAdapterReq = Requirements.ReqsGetLINOCameraAdapter

        For i = 1 To mlSystemsTotal
            If i Mod 200 = 0 Then
                SystemsShowStatus("filtered solution: " & CStr(i), Cursors.WaitCursor)
            End If
            lSystemCurr = i
            If _
                ValteLixConsts.IsLensOKForCameraAdapter(nCameraAdapterReq, mtSystems(lSystemCurr).tLens) And _
                IsImageSizeOKforLens(mtSystems(lSystemCurr).tLens, mtSystems(lSystemCurr).tRes) Then

                'size:
                If Not IsSysInGoodMODMagRange(i, mtSystems(lSystemCurr).tLens.n_LensFamily) Then

                Else
                    'all OK: add at end...
                    If mtSystems(lSystemCurr).tLens.n_LensFamily = ValteLixConsts.CyneTiaLensType.enLT_CCDFocusing Then
                        ' enLT_CCDFocusing systems are passed with the lens name alone; other
                        ' families are passed with the name plus focus type. That text only feeds
                        ' MakeGoodSysCode.
                        nResClass = mtSystems(lSystemCurr).tRes.nResClass
                        'can only add to All coz is queried by mag, and don't need filtered!
                        If nResClass = Calcs.ResClass.enRC_ImgInRange Then
                            SystemsColAddGood(i, mtSystems(lSystemCurr).tRes.sMeritFn, mtSystems(lSystemCurr).tLens.szName, mcolResGoodAll)
                        Else
                            'case best lens but not best mag range:
                        End If 'resclass
                    Else
                        Select Case mtSystems(lSystemCurr).tRes.nResClass
                            Case Calcs.ResClass.enRC_ImgInRange
                                szNameAddCode = mtSystems(lSystemCurr).tLens.szName & CStr(mtSystems(lSystemCurr).nSys2FocusType)
                                SystemsColAddGood(i, mtSystems(lSystemCurr).tRes.sMeritFn, szNameAddCode, mcolResGoodAll)
                            Case Calcs.ResClass.enRC_ImgGTRange
                                'case best lens but not best mag range:
                            Case Calcs.ResClass.enRC_ImgLTRange
                        End Select 'resclass

                    End If
                End If 'size of mag
            Else
                'Lens Cam not appropriate, or image size to size
            End If 'image size to sensor size
        Next i

        ' FilteredOne must be built before FilteredMany, which uses its count as the number of
        ' distinct lens and focus type pairs.
        mcolResGoodAll = SystemsAfocalLimitNos(mcolResGoodAll)
        mnSystemsGoodAll = CShort(mcolResGoodAll.Count)
        mnSystemsGoodFilteredOne = SystemsColGoodFilteredOne(mcolResGoodAll, mcolResGoodFilteredOne)
        mnSystemsGoodFilteredMany = SystemsColGoodFilteredMany(mcolResGoodAll, mcolResGoodFilteredMany, mnSystemsGoodFilteredOne)

    End Sub

    ''' <summary>
    ''' Caps the number of afocal systems at nMax by removing the worst-ranked ones. With the
    ''' optems-only setting, only enLT_Mivanex entries are removed, at most their count minus nMax.
    ''' </summary>
    Private Function SystemsAfocalLimitNos(ByRef colResGoodAll As Collection) As Collection
        Dim i As Integer
        Dim k As Integer
        Dim j As Long
        Dim lSystem As Long
        Dim bOptemsOnly As Boolean
        Dim nTot As Integer
        Dim nRemove() As Integer
        Dim nRemoveMivanex As Integer
        Dim nRemove2 As Integer = 0
        Dim szRes As String = ""
        Dim nMax As Integer
        'reduces the number of optems by the numer over the limit, deleting the worst...

        nMax = PlotMagFWDAfocal.SystemsAfocalMax()
        bOptemsOnly = PlotMagFWDAfocal.SystemsAfocalMaxOptemsOnly
        nTot = 0
        nRemoveMivanex = 0
        ' Afocal entries are collected by position in rank order, so nRemove(nTot) is the worst.
        ' Removal runs from the highest position down, which keeps the remaining positions in
        ' nRemove valid. Example: nMax 2 with afocal entries at positions 3, 5, 8 and 9 removes 9,
        ' then 8.
        If nMax > 0 Then
            'expensive- only carry out if ther eis possible to remove something!
            ReDim nRemove(1)
            j = colResGoodAll.Count
            For i = 1 To j
                lSystem = colResGoodAll(i)
                If mtSystems(lSystem).tLens.bAfocal Then
                    nTot = nTot + 1
                    If mtSystems(lSystem).tLens.n_LensFamily = ValteLixConsts.CyneTiaLensType.enLT_Mivanex Then nRemoveMivanex = nRemoveMivanex + 1
                    ReDim Preserve nRemove(nTot)
                    nRemove(nTot) = i
                End If
            Next i

            If bOptemsOnly = False Then
                'remove everything!
                If nTot > nMax Then
                    For i = nTot To nMax + 1 Step -1
                        j = nRemove(i)
                        colResGoodAll.Remove(CInt(j))
                    Next i 'to delete
                End If
            Else
                ' k is the number of enLT_Mivanex entries that must go.
                k = nRemoveMivanex - nMax
                If nRemoveMivanex > nMax Then
                    ' Only the afocal entries beyond the first nMax are examined, from the worst
                    ' upward. Removal stops after k enLT_Mivanex entries, and afocal entries of
                    ' other families stay.
                    For i = nTot To nMax + 1 Step -1
                        j = nRemove(i)
                        lSystem = colResGoodAll(j)
                        If mtSystems(lSystem).tLens.n_LensFamily = ValteLixConsts.CyneTiaLensType.enLT_Mivanex Then
                            nRemove2 = nRemove2 + 1
                            colResGoodAll.Remove(CInt(j))
                            If nRemove2 = k Then Exit For

                        End If
                    Next i 'to delete
                End If
            End If
        End If
        Return colResGoodAll

    End Function
    ''' <summary>
    ''' enLT_CCDFocusing systems without tubes need a free working distance of at least sMOD, and
    ''' with tubes at most sMOD. Other families need at least sMOD when sMOD is positive. The
    ''' magnification check uses the user-scaled range.
    ''' </summary>
    Private Function IsSysInGoodMODMagRange(ByRef lSystem As Integer, ByVal nLensFamily As Integer) As Boolean
        If mtSystems(lSystem).tLens.n_LensFamily = ValteLixConsts.CyneTiaLensType.enLT_CCDFocusing Then
            If mtSystems(lSystem).nExtTubesTotal = 0 Then
                If mtSystems(lSystem).tRes.sFreeWDist < mtSystems(lSystem).tLens.sMOD Then Return False
            Else
                If mtSystems(lSystem).tRes.sFreeWDist > mtSystems(lSystem).tLens.sMOD Then Return False
            End If
        Else
            If mtSystems(lSystem).tLens.sMOD > 0.0# And mtSystems(lSystem).tRes.sFreeWDist < mtSystems(lSystem).tLens.sMOD Then Return False
        End If
        If Not IsLensInGoodMagRange(mtSystems(lSystem).tLens, nLensFamily, mtSystems(lSystem).tRes.sMag, mtSystems(lSystem).bIsLensReversed) Then
            Return False
        End If
        Return True
    End Function
    ''' <summary>
    ''' Afocal lenses are judged by PlotMagFWDAfocal. Otherwise the limits come from
    ''' ValteLixConsts.MagMaxMinModified with the user scale and orientation, comparisons use
    ''' magnitudes, and a zero limit is not applied. Example: limits 0.1 and 0.5 reject -0.6 and
    ''' -0.05 and accept -0.3.
    ''' </summary>
    Private Function IsLensInGoodMagRange(ByRef tLens As Lenses.LensData, ByVal nLensFamily As Integer, ByVal sMagLens As Single, ByVal bIsLensReversed As Boolean) As Boolean
        'can use to query whether this Lens in this configuration in a system should be displayed or not....
        Dim sMagMax As Single
        Dim sMagMin As Single
        Dim sResSpecMag As Single
        Dim bAfocal As Boolean

        sResSpecMag = mtSysTheory.tRes.sMag
        bAfocal = tLens.bAfocal
        If bAfocal Then
            Return PlotMagFWDAfocal.IsLensInGoodMagRangeAfocal(sResSpecMag, sMagLens)

        Else
            ValteLixConsts.MagMaxMinModified(tLens.bAfocal, sResSpecMag, Requirements.ReqsGetResOptMagScale, tLens.sMagMin, tLens.sMagMax, bIsLensReversed, sMagMin, sMagMax)
            If (sMagMax <> 0.0#) And (Math.Abs(sMagLens) > Math.Abs(sMagMax)) Then
                Return False
            End If
            If (sMagMin <> 0.0#) And (Math.Abs(sMagLens) < Math.Abs(sMagMin)) Then
                Return False
            End If
            Return True

        End If
    End Function
    ''' <summary>
    ''' Distance of the magnification from the middle of the unscaled range, measured in
    ''' half-ranges: 0 at the middle and 1 at either limit. Example: limits 0.1 and 0.5 give a
    ''' middle of 0.3 and a half-range of 0.2, so magnification 0.4 gives 0.5. Equal limits make the
    ''' division by zero give infinity or NaN.
    ''' </summary>
    Private Function MagRangeFracForMF(ByRef tLens As Lenses.LensData, nLensFamily As Integer, ByRef tRes As Systems.Results, ByRef bIsLensReversed As Boolean) As Single
        Dim sMagMax As Single
        Dim sMagMin As Single
        Dim sResSpecMag As Single
        Dim sMagMid As Single
        Dim sMagHalfRange As Single
        Dim sMagFrac As Single
        Dim sMagDev As Single

        sResSpecMag = mtSysTheory.tRes.sMag
        sMagDev = tRes.sMag

        ValteLixConsts.MagMaxMinModified(tLens.bAfocal, sResSpecMag, 1.0#, tLens.sMagMin, tLens.sMagMax, bIsLensReversed, sMagMin, sMagMax)

        If (sMagMax <> 0.0#) And (Math.Abs(tRes.sMag) > Math.Abs(sMagMax)) And _
        (sMagMin <> 0.0#) And (Math.Abs(tRes.sMag) < Math.Abs(sMagMin)) Then
            Return 0.0#
        End If
        'assuming sMagMax AND sMagMin defined: but single value if one or the other are not defined (zero):
        sMagHalfRange = (sMagMax - sMagMin) / 2
        sMagMid = (sMagMax + sMagMin) / 2
        sMagFrac = Math.Abs((sMagDev - sMagMid) / sMagHalfRange)
        Return sMagFrac

    End Function
    ''' <summary>
    ''' Same test as IsLensInGoodMagRange with a scale of 1 and no afocal branch.
    ''' </summary>
    Private Function IsLensInNominalMagRange(ByRef tLens As Lenses.LensData, ByVal nLensFAmily As Integer, ByRef sMag As Single, bIsLensReversed As Boolean) As Boolean
        'can only be used after afocal section (in afocal cases 'sMag' can get redefined rapidly)
        Dim sMagMax As Single
        Dim sMagMin As Single
        Dim sResSpecMag As Single

        sResSpecMag = mtSysTheory.tRes.sMag

        ValteLixConsts.MagMaxMinModified(tLens.bAfocal, sResSpecMag, 1, tLens.sMagMin, tLens.sMagMax, bIsLensReversed, sMagMin, sMagMax)
        If (sMagMax <> 0.0#) And (Math.Abs(sMag) > Math.Abs(sMagMax)) Then
            Return False
        End If
        If (sMagMin <> 0.0#) And (Math.Abs(sMag) < Math.Abs(sMagMin)) Then
            Return False
        End If
        Return True
    End Function
    ''' <summary>
    ''' Compares the displayed image size, converted from the stored value, with the lens design
    ''' image size; equal sizes pass.
    ''' </summary>
    Private Function IsImageSizeOKforLens(ByRef tLens As Lenses.LensData, ByRef tRes As Systems.Results) As Boolean
        Dim sImgSize As Single
        sImgSize = Calcs.CnvHalfHeightToDispSize(tRes.sImgDia)
        If sImgSize > tLens.sImgSizeDesign Then
            Return False
        Else
            Return True
        End If
    End Function
    ''' <summary>
    ''' Stamps the system codes, then inserts the index before the first entry with a larger merit
    ''' function, so the list stays in ascending merit order and equal values keep arrival order.
    ''' Example: with merits 1.0, 2.0, 2.0, a new 2.0 goes last and a new 1.5 goes second.
    ''' </summary>
    Private Sub SystemsColAddGood(ByRef lSystem As Integer, ByRef sMeritFn As Single, ByRef szLensName As String, ByRef colGoodAll As Collection)
        Dim i As Integer
        Dim lSystemChk As Integer
        Dim sMeritFnChk As Single

        MakeGoodSysCode(lSystem, szLensName)
        i = colGoodAll.Count
        If i = 0 Then
            colGoodAll.Add(lSystem)
        Else
            Dim bAdd As Boolean
            Dim nSystemNosCurr As Integer

            bAdd = False
            For nSystemNosCurr = 1 To i
                'key is that it is not equal to..
                lSystemChk = colGoodAll.Item(nSystemNosCurr)
                sMeritFnChk = SystemMeritFnGet(lSystemChk)

                If sMeritFn < sMeritFnChk Then
                    colGoodAll.Add(lSystem, Before:=nSystemNosCurr)
                    bAdd = True
                    Exit For
                End If
            Next nSystemNosCurr


            If Not bAdd Then
                'need this and all is False! - coz if not can get 200 lights (is hard to argue with
                'that ranking)
                colGoodAll.Add(lSystem)
            End If
        End If

    End Sub
    ''' <summary>
    ''' The short code is the passed name, " ##", and focus type × 10 + focuser unit; e.g. focus
    ''' type 2 with unit 1 gives " ##21". The full code appends the tube count and every tube part
    ''' number in tube order.
    ''' </summary>
    Private Sub MakeGoodSysCode(ByRef lSystem As Integer, ByRef szLensName As String)
        'used to unique qwuery sub collections within ranked colelctions.
        'The key should be the lens name, followed by ext. tubes!
        Dim j As Integer
        Dim i As Integer
        Dim szCode As String
        Dim sz As String
        Dim szAdd As String
        Dim nCurr As Integer
        szCode = ""
        szAdd = ""
        sz = ""
        nCurr = lSystem
        szAdd = " ##" & CStr(mtSystems(nCurr).nSys2FocusType * 10 + mtSystems(nCurr).nFocusUnitNos)
        szCode = szLensName & szAdd
        mtSystems(nCurr).szSystemCodeShort = szCode
        i = mtSystems(nCurr).nExtTubesTotal 'exttubetypes
        szCode = szCode & CStr(i)
        For j = 1 To i
            szCode = szCode & mtSystems(nCurr).szExtTubes(j)
        Next j
        mtSystems(nCurr).szSystemCode = szCode

    End Sub
    ''' <summary>
    ''' Keeps up to ReqsGetResOptNosExtraSoln + 1 best systems per lens name and focus type. Column
    ''' 0 of each table row holds how many systems the row has, and columns 1 onward hold the system
    ''' indices in rank order, since colGoodAll is already sorted. Rows are numbered in order of
    ''' first appearance using the same key as FilteredOne, so nUniqueLensDevCombos bounds the rows.
    ''' </summary>
    Private Function SystemsColGoodFilteredMany(ByRef colGoodAll As Collection, ByRef colGoodFilteredMany As Collection, ByRef nUniqueLensDevCombos As Short) As Integer
        'takes nMany highest ranksystems for each unique combination - rather than all syslems which score > than the highest normally.
        'Arrays seems most efficient way to do it - coll with multiple keys check would be much slower...
        Dim lSystem As Integer
        Dim nRowsColsTypes(,) As Integer
        Dim cSystemsAll As Short
        Dim nCntCurr As Short
        Dim nCntMax As Short
        Dim i As Integer
        Dim j As Short
        Dim colUnique As New Collection
        Dim nUniqueNos As Short
        Dim szKey As String
        Dim szCode As String
        Dim szTemp As String

        ReDim nRowsColsTypes(1, 1)
        szKey = ""
        szTemp = ""
        If nUniqueLensDevCombos = 0 Then
            SystemsColGoodFilteredMany = 0
            Exit Function
        End If

        'dimensions of the collection, the width is nSystemshighestUnqique (nLensDevComboUnique)
        nCntMax = CShort(Requirements.ReqsGetResOptNosExtraSoln() + 1)
        ReDim nRowsColsTypes(nUniqueLensDevCombos, nCntMax)
        cSystemsAll = colGoodAll.Count
        ' A keyed Collection.Add raises error 457 when the key already exists. With Resume Next,
        ' that error number tells a new pair from a known one.
        On Error Resume Next
        For i = 1 To cSystemsAll
            If i Mod 25 = 0 Then
                SystemsShowStatus("extra solutions: " & CStr(i), Cursors.WaitCursor)
            End If
            lSystem = colGoodAll.Item(i)
            With mtSystems(lSystem)
                szKey = .tLens.szName
                szTemp = " ##" & CStr(.nSys2FocusType)
                szCode = szKey & szTemp
                nUniqueNos = CShort(colUnique.Count + 1)
                colUnique.Add(nUniqueNos, szCode)
                Dim lNoKeyErr As Integer
                lNoKeyErr = Err.Number
                Select Case lNoKeyErr
                    Case 0
                        ' cSystemsAll is reused here as a per-row counter. The For bound was fixed
                        ' when the loop began, so this does not change the iteration count.
                        cSystemsAll = 1
                        nRowsColsTypes(nUniqueNos, 0) = cSystemsAll
                        nRowsColsTypes(nUniqueNos, cSystemsAll) = lSystem

                    Case 457
                        j = colUnique(szCode)
                        'case entry already exists: only add if less than SoluniqueRanked
                        cSystemsAll = nRowsColsTypes(j, 0)
                        If cSystemsAll < nCntMax Then
                            cSystemsAll = CShort(cSystemsAll + 1)
                            nRowsColsTypes(j, 0) = cSystemsAll
                            nRowsColsTypes(j, cSystemsAll) = lSystem
                        End If

                    Case Else
                        MsgBox(CStr(Err.Number) & vbTab & Err.Description)

                End Select
            End With
        Next i
        On Error GoTo 0

        ' Output is grouped by pair, in order of each pair's best system, and ranked within each
        ' group; e.g. with one extra solution and pairs A and B, it gives A1, A2, B1, B2. Zero
        ' cells mark unused slots and are skipped.
        For j = 1 To nUniqueLensDevCombos
            For i = 1 To nCntMax
                nCntCurr = nRowsColsTypes(j, i)
                If nCntCurr <> 0 Then
                    colGoodFilteredMany.Add(nCntCurr)
                End If
            Next i
        Next j
        SystemsColGoodFilteredMany = colGoodFilteredMany.Count
    End Function
    ''' <summary>
    ''' Walks the ranked list and offers each system under the key lens name plus " ##" plus focus
    ''' type, so only the first and best system of each pair is kept.
    ''' </summary>
    Private Function SystemsColGoodFilteredOne(ByRef colGoodAll As Collection, ByRef colGoodFilteredOne As Collection) As Integer
        'fromm ranked collection, adds the best ranked fro each system
        Dim lSystem As Integer
        Dim cSystemsAll As Integer
        Dim i As Integer
        Dim j As Integer
        Dim sMeritFn As Single
        Dim szKey As String
        Dim szSysCode As String
        Dim szAdd As String
        cSystemsAll = colGoodAll.Count
        For i = 1 To cSystemsAll
            lSystem = colGoodAll.Item(i)
            j = lSystem
            szKey = mtSystems(j).tLens.szName
            szAdd = " ##" & CStr(mtSystems(j).nSys2FocusType)
            szSysCode = szKey & szAdd
            sMeritFn = SystemMeritFnGet(lSystem)
            SystemsColGoodFilteredOneDo(lSystem, sMeritFn, szSysCode, colGoodFilteredOne)
            If i Mod 25 = 0 Then SystemsShowStatus("best solutions: " & CStr(i), Cursors.WaitCursor)

        Next i
        SystemsColGoodFilteredOne = colGoodFilteredOne.Count

    End Function
    ''' <summary>
    ''' Because colGoodAll arrives in ascending merit order, a later system rarely beats an existing
    ''' entry. When it does not, Contains skips a key already present; a keyed insert that meets a
    ''' duplicate key raises, and the handler at not_in_coll ends the call without adding.
    ''' </summary>
    Private Sub SystemsColGoodFilteredOneDo(ByRef lSystem As Integer, ByRef sMeritFn As Single, ByRef szKey As String, ByRef colGoodFilteredOne As Collection)
        Dim i As Integer
        Dim lSystemChk As Integer
        Dim sMeritFnChk As Single
        'gets all 'type' lenses with all merit fns:
        'dos the same thing as SystemColAddGood:
        Dim j As Integer
        On Error GoTo not_in_coll
        i = colGoodFilteredOne.Count
        If i = 0 Then
            colGoodFilteredOne.Add(lSystem, szKey)
        Else
            Dim bAdd As Boolean
            bAdd = False
            For j = 1 To i
                lSystemChk = colGoodFilteredOne.Item(j)
                sMeritFnChk = SystemMeritFnGet(lSystemChk)
                If sMeritFn < sMeritFnChk Then
                    colGoodFilteredOne.Add(lSystem, szKey, Before:=j)
                    bAdd = True
                    Exit For
                End If
            Next j
            If Not bAdd Then
                'need this and all is False! - coz if not can get 200 lights (is hard to argue with
                'that ranking)
                If colGoodFilteredOne.Contains(szKey) Then Exit Sub
                colGoodFilteredOne.Add(lSystem, szKey)
            End If

        End If
        Exit Sub
not_in_coll:
    End Sub
    ''' <summary>
    ''' Unkeyed insert in ascending merit order, the same rule as SystemsColAddGood but without
    ''' stamping system codes.
    ''' </summary>
    Private Sub SystemsColAdd(ByRef lSystem As Object, ByRef colToAdd As Collection, ByRef sMeritFn As Single)
        Dim i As Short
        Dim j As Short
        Dim sSysChk As Single
        i = CShort(colToAdd.Count)
        If i = 0 Then
            colToAdd.Add(lSystem)
        Else
            For j = 1 To i
                sSysChk = SystemMeritFnGet(colToAdd.Item(j))
                If sMeritFn < sSysChk Then
                    colToAdd.Add(lSystem, Before:=j)
                    Exit Sub
                End If
            Next j
            'need this and all is False!
            'case where inserted but did nmo overwrite wther was there before
            colToAdd.Add(lSystem)
        End If
    End Sub
    Private Function SystemMeritFnGet(ByRef lSystem As Integer) As Single
        Return mtSystems(lSystem).tRes.sMeritFn
    End Function
    ''' <summary>
    ''' Empties the collection in place, so the module fields keep the same Collection objects.
    ''' </summary>
    Private Sub SystemsColClear(ByRef colToClear As Collection)
        With colToClear
            Do While colToClear.Count > 0
                .Remove(1)
            Loop
        End With
    End Sub
    ''' <summary>
    ''' Direction an arrow points, used by SchematicSelDraw_ArrowHead to step back from the tip.
    ''' </summary>
    Private Enum ARROW_DIRN
        UP = 0
        RIGHT = 1
        LEFT = 2
        DOWN = 3
    End Enum
    ''' <summary>
    ''' Indices into the bShowColType flags passed to SystemsDisplay.
    ''' </summary>
    Public Enum ColsShowHide
        enCSH_Distance = 0
        enCSH_Size = 1
        enCSH_Mech = 2
        enCSH_DOF = 3
    End Enum
    ''' <summary>
    ''' Result grid columns: a value n is shown in DataGridView column n - 1, so enSR_Row and
    ''' enSR_PartCode have no grid column.
    ''' </summary>
    Public Enum SysResCols
        enSR_Row = 0
        enSR_SysNos = 1
        enSR_LensName = 2
        enSR_Status = 3
        enSR_FocusType = 4
        enSR_ExtNos = 5
        enSR_Cost = 6
        enSR_EFL = 7
        enSR_TotalWD = 8
        enSR_FreeWD = 9
        enSR_ObjDist = 10   'obect distance - supposed to be just for operators- aws meant to be used with free w.d.(both identify object pos.....
        enSR_ObjSize = 11   'change of name from "Object Size"
        enSR_ImgSize = 12
        enSR_ImgSizeLimit = 13
        enSR_Mag = 14
        enSR_MagRange = 15
        enSR_ImgDist = 16
        enSR_HdChip = 17
        enSR_TotOptoMechLen = 18
        enSR_FlangeChip = 19
        enSR_FlangeChipRange = 20
        enSR_MeritFn = 21
        enSR_Airy = 22
        enSR_DofFocus = 23
        enSR_DofField = 24
        enSR_DOFNear = 25
        enSR_DOFFar = 26
        enSR_DOFHyp = 27
        enSR_PartCode = 28
    End Enum

    ' DATA FORMATTING SUBROUTINES......
    Private Function GridHeader(ByRef nItem As Short) As String
        ' Header text for a SysResCols value. The magnification range and depth-of-field headers
        ' change with the scale and DoF f-number options, so SystemsDisplay refreshes the former
        ' on each redraw.
        Select Case nItem
            Case SysResCols.enSR_Row
                Return "     "
            Case SysResCols.enSR_LensName     'name
                Return "    " & Customisation.CompanyName & " Lens Name    "
            Case SysResCols.enSR_Status     'status
                Return " Remark "
            Case SysResCols.enSR_FocusType     'focus type
                Return " Focus Device "
            Case SysResCols.enSR_ExtNos     'ext
                Return "Ext"
            Case SysResCols.enSR_Cost     'cost
                Return "Cost"
            Case SysResCols.enSR_SysNos     'item
                Return " # "
            Case SysResCols.enSR_EFL     'Effective Focal Length
                Return " Lens EFL "
            Case SysResCols.enSR_TotalWD     'total working dist
                Return " Total W.D. "
            Case SysResCols.enSR_FreeWD     'free working dist
                Return " Free W.D.  "
            Case SysResCols.enSR_ObjDist
                Return " Front W.D. "
            Case SysResCols.enSR_ImgDist     'image dist
                Return " Image Dist "
            Case SysResCols.enSR_ObjSize     'object size
                Return " Object Size "
            Case SysResCols.enSR_ImgSize     'image size
                Return " Image Size "
            Case SysResCols.enSR_ImgSizeLimit     'image size limit
                Return " Image Max"
            Case SysResCols.enSR_Mag     'mag value
                Return " Mag Value "
            Case SysResCols.enSR_MagRange     'Mag Range (with reversion and optmag scale)
                If Requirements.ReqsGetResOptMagScale > 1 Then
                    Return "  Scaled Mag Range "
                Else
                    Return "  Mag Range "
                End If
            Case SysResCols.enSR_HdChip     'H' to the middle of the chip plane
                Return "   H' - Chip   "
            Case SysResCols.enSR_TotOptoMechLen
                Return "Lens to Camera"
            Case SysResCols.enSR_FlangeChip     'flange focal dist. with chip
                Return "Flange F.D."
            Case SysResCols.enSR_FlangeChipRange     'flange focal dist. with chip
                Return "Flange F.D. Range"
            Case SysResCols.enSR_MeritFn
                Return "  MeritFn  "
            Case SysResCols.enSR_Airy     'airy disk dia
                Return "Airy Disk Dia"
            Case SysResCols.enSR_DofFocus     'depth of focus
                Return "Depth of Focus"
            Case SysResCols.enSR_DofField     'depth of field (effective f/no)
                If Requirements.ReqsGetResOptDoFFn() = 0 Then
                    Return "Depth of Field"
                Else
                    Return "Depth of Field F/" & ValteLixConsts.DoFFnValue(Requirements.ReqsGetResOptDoFFn())
                End If
            Case SysResCols.enSR_DOFNear     'near sharp plane
                Return "Near Sharp Plane"
            Case SysResCols.enSR_DOFFar     'far sharp plane
                Return "Far Sharp Plane"
            Case SysResCols.enSR_DOFHyp     'hyperfocal distance
                Return "Hyperfocal dist."
            Case Else
                Return ""
        End Select
    End Function
    ''' <summary>
    ''' Widths are in twips and are converted to pixels by SystemDisplayHeaders; unlisted values
    ''' return 0.
    ''' </summary>
    Private Function GridColWidth(ByRef nItem As Short) As Integer
        Select Case nItem
            Case SysResCols.enSR_Row
                GridColWidth = 0 'intentionally off-screen
            Case SysResCols.enSR_LensName     'name
                GridColWidth = 2400
            Case SysResCols.enSR_Status     'NER
                GridColWidth = 700
            Case SysResCols.enSR_FocusType     'focus type
                GridColWidth = 1150
            Case SysResCols.enSR_ExtNos     'ext
                GridColWidth = 350
            Case SysResCols.enSR_Cost     'cost
                GridColWidth = 600
            Case SysResCols.enSR_SysNos     'item
                GridColWidth = 1000
            Case SysResCols.enSR_EFL     'Effective Focal Length
                GridColWidth = 900
            Case SysResCols.enSR_TotalWD     'total working dist
                GridColWidth = 1000
            Case SysResCols.enSR_FreeWD     'free working dist
                GridColWidth = 1000
            Case SysResCols.enSR_ObjDist
                GridColWidth = 1000
            Case SysResCols.enSR_ImgDist     'image dist
                GridColWidth = 1000
            Case SysResCols.enSR_ObjSize     'object size
                GridColWidth = 1000
            Case SysResCols.enSR_ImgSize     'image size
                GridColWidth = 1000
            Case SysResCols.enSR_ImgSizeLimit     'image size limit
                GridColWidth = 1000
            Case SysResCols.enSR_Mag     'mag value
                GridColWidth = 1000
            Case SysResCols.enSR_MagRange     'Mag Range (with reversion and optmag scale)
                GridColWidth = 1200
            Case SysResCols.enSR_HdChip     'H' to the middle of the chip plane
                GridColWidth = 1000
            Case SysResCols.enSR_TotOptoMechLen
                GridColWidth = 1000
            Case SysResCols.enSR_FlangeChip     'flange focal dist. with chip
                GridColWidth = 1000
            Case SysResCols.enSR_FlangeChipRange     'flange focal dist. with chip
                GridColWidth = 1500
            Case SysResCols.enSR_MeritFn
                GridColWidth = 1300
            Case SysResCols.enSR_Airy     'airy disk dia
                GridColWidth = 1000
            Case SysResCols.enSR_DofFocus     'depth of focus
                GridColWidth = 1000
            Case SysResCols.enSR_DofField     'depth of field (effective f/no)
                GridColWidth = 1000
            Case SysResCols.enSR_DOFNear     'near sharp plane
                GridColWidth = 1000
            Case SysResCols.enSR_DOFFar     'far sharp plane
                GridColWidth = 1000
            Case SysResCols.enSR_DOFHyp     'hyperfocal distance
                GridColWidth = 1000
        End Select
    End Function
    ''' <summary>
    ''' Text for one grid cell. bTheory selects the theory row, where system-specific columns are
    ''' blank and the name is "Theory". nRow is used only for the row-number column. Lengths are
    ''' formatted in mm to two decimals.
    ''' </summary>
    Private Function GridContent(ByRef nItem As Short, ByRef nRow As Short, ByRef lSystem As Integer, ByRef tSystem As SystemData, Optional ByRef bTheory As Boolean = False) As String
        Dim sTemp1 As String
        Dim sTemp2 As String
        Dim sTemp1Del As Single
        Dim sSpecMag As Single
        Dim sHd_Del As Single
        sTemp1 = ""
        sTemp2 = ""
        Dim bAfocal As Boolean

        Dim sMagMin As Single
        Dim sMagMax As Single
        bAfocal = tSystem.tLens.bAfocal
        Select Case nItem
            Case SysResCols.enSR_Row
                If Not bTheory Then
                    Return Format(nRow - EXTR_ROWS, "0")
                Else
                    Return ""
                End If
            Case SysResCols.enSR_SysNos
                If Not bTheory Then
                    Return Format(lSystem, "0")
                Else
                    Return ""
                End If
            Case SysResCols.enSR_LensName
                If Not bTheory Then
                    If Not tSystem.bIsLensReversed Then
                        Return tSystem.tLens.szName
                    Else
                        Return tSystem.tLens.szName & " [Retro]"
                    End If
                Else
                    Return "Theory"
                End If

            Case SysResCols.enSR_Status
                If Not bTheory Then
                    sTemp1 = Lenses.LensStatus(tSystem.tLens)
                    'this applies to all lens types (e.g lensmods and mac CCD)
                    If Not Systems.IsLensInNominalMagRange(tSystem.tLens, tSystem.tLens.n_LensFamily, tSystem.tRes.sMag, tSystem.bIsLensReversed) Then
                        sTemp2 = "Mag"
                    End If
                    If sTemp2 <> "" Then
                        If sTemp1 = "" Then
                            sTemp1 = sTemp2
                        Else
                            sTemp1 = sTemp1 & "," & sTemp2
                        End If
                    End If
                    Return sTemp1
                Else
                    Return " "
                End If
            Case SysResCols.enSR_FocusType
                If Not bTheory Then
                    Return ValteLixConsts.GetFocusTypeName(tSystem.tLens.n_LensFamily, tSystem.nSys2FocusType)
                Else
                    Return " "
                End If
            Case SysResCols.enSR_ExtNos
                If Not bTheory Then
                    Return Format(tSystem.nExtTubesTotal, "0")
                Else
                    Return ""
                End If
            Case SysResCols.enSR_Cost
                If Not bTheory Then
                    Return RelCost.GetSystemCost(lSystem)
                Else
                    Return ""
                End If
            Case SysResCols.enSR_EFL
                If bAfocal Then
                    Return "Micro"
                Else
                    Return Format(LensOM.getOMLensEFL(tSystem.tLens, tSystem.tRes.sMag), "0.00mm")
                End If

            Case SysResCols.enSR_TotalWD
                If tSystem.tLens.n_LensFamily = ValteLixConsts.CyneTiaLensType.enLT_Mivanex Then
                    Return ""
                Else
                    Return Format(tSystem.tRes.sTrack, "0.00mm")
                End If
            Case SysResCols.enSR_FreeWD
                If Not bTheory Then
                    Return Format(tSystem.tRes.sFreeWDmPrism, "0.00mm")
                Else
                    Return Format(tSystem.tRes.sFreeWDist, "0.00mm")
                End If
            Case SysResCols.enSR_ObjDist
                Return Format(tSystem.tRes.sObjDistMV, "0.00mm")
            Case SysResCols.enSR_ImgDist
                Return Format(tSystem.tRes.sImgDist, "0.00mm")
            Case SysResCols.enSR_ObjSize
                'diameter infact (displaye4d doubled so mag same
                Return Format(Calcs.CnvHalfHeightToDispSize(tSystem.tRes.sObjDia), "0.00mm")
            Case SysResCols.enSR_ImgSize
                'diameter infact (displaye4d doubled so mag same
                Return Format(Calcs.CnvHalfHeightToDispSize(tSystem.tRes.sImgDia), "0.00mm")
            Case SysResCols.enSR_ImgSizeLimit
                If Not bTheory Then
                    Return Format(tSystem.tLens.sImgSizeDesign, "0.00mm")
                Else
                    Return ""
                End If
            Case SysResCols.enSR_Mag
                ' Magnitudes at or below 0.01 are shown in exponent form, e.g. 0.005 as "5.0e-3".
                If Math.Abs(tSystem.tRes.sMag) > 0.01 Then
                    Return Format(tSystem.tRes.sMag, "0.0##x")
                Else
                    Return Format(tSystem.tRes.sMag, "0.0#e+0")
                End If
            Case SysResCols.enSR_MagRange      'if not reversible, in paretheses...
                ' Afocal systems show only the lens's stored sMagMin and return before the range
                ' lookup.
                If bAfocal Then
                    Return Format(tSystem.tLens.sMagMin, "0.0##")
                End If
                sSpecMag = mtSysTheory.tRes.sMag
                ValteLixConsts.MagMaxMinModified(tSystem.tLens.bAfocal, sSpecMag, Requirements.ReqsGetResOptMagScale, tSystem.tLens.sMagMin, tSystem.tLens.sMagMax, tSystem.bIsLensReversed, sMagMin, sMagMax)

                ' The range is shown as maximum to minimum after scaling. A zero stored minimum is
                ' shown as "to 0", and with both limits zero the cell is empty.
                If Math.Abs(sMagMax) > 0.0! Or Math.Abs(sMagMin) > 0.0! Then
                    If tSystem.tLens.sMagMin = 0.0 Then
                        Return Format(sMagMax, "0.0##") & " to 0"
                    Else
                        Return Format(sMagMax, "0.0##") & " to " & Format(sMagMin, "0.0##")
                    End If
                Else
                    Return ""
                End If
            Case SysResCols.enSR_HdChip
                If Not bTheory Then
                    If tSystem.sHdSensorMin <> tSystem.sHdSensorMax Then
                        ' The "0.0-" format appends a hyphen, so a range shows as, e.g.,
                        ' "55.0-58.0".
                        Return Format(tSystem.sHdSensorMin, "0.0-") & Format(tSystem.sHdSensorMax, "0.0")
                    Else
                        Return Format(tSystem.sHdSensorMin, "0.00")
                    End If
                Else 'theory
                    Return ""
                End If
            Case SysResCols.enSR_TotOptoMechLen
                If Not bTheory Then
                    If tSystem.tLens.n_LensFamily = ValteLixConsts.CyneTiaLensType.enLT_Mivanex Then
                        Return ""
                    Else
                        ' Lens-to-camera length is the total track less the free working distance
                        ' and the camera body, e.g. 300 - 100 - 20 = 180.
                        Return Format(tSystem.tRes.sTrack - tSystem.tRes.sFreeWDist - tSystem.sCameraBodyLen, "0.00mm")
                    End If
                Else 'theory
                    Return ""
                End If

            Case SysResCols.enSR_FlangeChip
                If tSystem.tLens.n_LensFamily = ValteLixConsts.CyneTiaLensType.enLT_Mivanex Then
                    Return ""
                Else
                    ' Flange focal distance is the image distance (or sFFD for afocal lenses) less
                    ' the lens H' (the front value when reversed) plus the stored focus movement;
                    ' e.g. 90 - (10 + 2) = 78.
                    sHd_Del = LensOM.getOMLensSysHdDelDef(tSystem)
                    If Not tSystem.bIsLensReversed Then
                        sTemp1Del = LensOM.getOMLensHd(tSystem.tLens, tSystem.tRes.sMag) + sHd_Del
                    Else
                        sTemp1Del = LensOM.getOMLensHFront(tSystem.tLens, tSystem.tRes.sMag) + sHd_Del
                    End If
                    If bAfocal Then
                        Return Format(tSystem.tLens.tAfocal.sFFD - sTemp1Del, "0.00mm")
                    Else
                        Return Format(tSystem.tRes.sImgDist - sTemp1Del, "0.00mm")
                    End If
                End If
            Case SysResCols.enSR_FlangeChipRange
                If Not bTheory Then
                    'differs from Optolength in that above is min length for FFD (without ext. tubes)
                    If Not tSystem.bIsLensReversed Then
                        sTemp1Del = LensOM.getOMLensHd(tSystem.tLens, tSystem.tRes.sMag)
                    Else
                        sTemp1Del = LensOM.getOMLensHFront(tSystem.tLens, tSystem.tRes.sMag)
                    End If
                    ' The range ends are the stack ends less the lens H', with the maximum also
                    ' less sHdRange; the sMagMin and sMagMax variables hold these lengths here.
                    ' Ends within 0.0001 of each other show as one value.
                    sMagMin = tSystem.sHdSensorMin - sTemp1Del
                    sMagMax = tSystem.sHdSensorMax - (sTemp1Del + tSystem.tLens.sHdRange)
                    If Math.Abs(sMagMin - sMagMax) > 0.0001 Then
                        Return Format(sMagMin, "0.0-") & Format(sMagMax, "0.0mm")
                    Else
                        Return Format(sMagMin, "0.00mm")
                    End If
                Else
                    Return ""
                End If
            Case SysResCols.enSR_MeritFn
                If Not bTheory Then
                    Return Format(tSystem.tRes.sMeritFn, "0.00")
                Else
                    Return ""
                End If

            Case SysResCols.enSR_Airy
                If Not bTheory Then
                    Return CalcsDOF.DOFCofCFormat(tSystem.tRes.sAiryDiskDia)
                Else
                    Return ""
                End If

            Case SysResCols.enSR_DofFocus
                If Not bTheory Then
                    Return CalcsDOF.DOFFormat(tSystem.tRes.sDOF_DepthOfFocus, True)
                Else
                    Return ""
                End If
            Case SysResCols.enSR_DofField
                If Not bTheory Then
                    ' Afocal lenses take their depth of field from the lens data: the enLT_MagX
                    ' table for that family and the enLT_Mivanex data for the rest.
                    If tSystem.tLens.bAfocal Then
                        'case variable DOF
                        If tSystem.tLens.n_LensFamily = ValteLixConsts.CyneTiaLensType.enLT_MagX Then
                            Return CalcsDOF.DOFFormat(tSystem.tLens.tAfocal.sDOF_magX, True)
                        Else
                            Return CalcsDOF.DOFFormat(tSystem.tLens.tAfocalMivanex.sDOF, True)
                        End If
                    Else
                        If Requirements.ReqsGetResOptDoFFn() = 0 Then
                            Return CalcsDOF.DOFFormat(tSystem.tRes.sDOF_DepthOfField, True)
                        Else
                            ' With a user f-number chosen, the value at that f-number is shown
                            ' only when the lens's f-number at infinity is at or below it;
                            ' otherwise the cell shows "N/A".
                            If tSystem.tLens.sFNosInfin <= ValteLixConsts.DoFFnValue(Requirements.ReqsGetResOptDoFFn()) Then
                                Return CalcsDOF.DOFFormat(tSystem.tRes.sDOF_DepthOfField_FNosUser, True)
                            Else
                                Return "N/A"
                            End If
                        End If 'enDoFDefault

                    End If

                Else
                    Return ""
                End If
            Case SysResCols.enSR_DOFNear
                If Not bTheory Then
                    If bAfocal Then
                        Return CalcsDOF.DOFFormat(tSystem.tRes.sDOF_NearDis, True)
                    Else
                        Return CalcsDOF.DOFFormat(tSystem.tRes.sDOF_NearDis, True)
                    End If
                Else
                    Return ""
                End If

            Case SysResCols.enSR_DOFFar
                If Not bTheory Then
                    Return CalcsDOF.DOFFormat(tSystem.tRes.sDOF_FarDis, True)
                Else
                    Return ""
                End If
            Case SysResCols.enSR_DOFHyp
                If Not bTheory Then
                    Return CalcsDOF.DOFFormat(tSystem.tRes.sDOF_Hyp, True)
                Else
                    Return ""
                End If

            Case SysResCols.enSR_PartCode
                If Not bTheory Then
                    Return tSystem.tLens.szPartNos
                Else
                    Return " "
                End If

            Case Else
                Return ""
        End Select
    End Function


#End Region

End Module
