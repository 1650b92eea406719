' Builds the lens-combination grid, list boxes, chart captions and summary texts for a system made
' of one lower lens and one camera tube, and copies a chosen lens's data into the requirement
' settings. Four component arrays, filled by SetupMivanexLensComps, back the component lookups,
' counts, lists and grids. Module fields hold the current tube type, lower-lens type, selected row
' and column, zoom type, adapter, size dimension and one display flag per data item, and the INI
' routines save and restore most of them. Grid and summary code joins a lower-lens and a tube part
' number with "/" to fetch a Lenses record, turns it into text through LensComboText and
' LensComboTextItem, and colours cells by comparing the sensor size, divided by magnification,
' with the record's maximum FOV. SetupMivanexLensComps must run before any count, lookup, list or
' grid method, and GridLensComboSetupColHeaders must run before GridLensComboSetupRowContent.
Imports Microsoft.VisualBasic.Compatibility

Module SystemMivanex
    '========================================================================================
    '== Mivanex System - Code module
    '   related to selecting and displaying lens combinations and system data
    '   associated with lens combinations
    '
    '   Options 
    '   - list of lower lens components and list of camera tubes
    '   - individual data and combination data
    '   - mag types: fixed, 7x and 12x
    '
    '   Design objectives
    '   - 1 column in lens table for each combination of lower objective lens and camera tube
    '   - user can choose to display all combinations for 1 tube (as a column) 
    '   - or 1 system combination (top 4 rows) and 1 component (remaining rows)
    '========================================================================================
    '--------------------------------------------------------------------------------
    '   structures and enumerations

    Public Structure TempLensDataMivanexComp
        ''' <summary>
        ''' Each record describes one component, and the same shape serves both lower lenses and
        ''' camera tubes. Lists, grid headers and combination codes therefore read szCaptionLO,
        ''' szPartNos, sWD and sEFL without knowing which kind of component they hold.
        ''' </summary>
        Public szPartNos As String          'part nos component
        Public sMagMivanexLO As Single        'component lo mag
        Public szCaptionLO As String    'captiom
        Public sWD As Single            'working distance
        Public sEFL As Single           'required efl for combination to work!
        Public sNA As Single           'component NA
    End Structure

    ''' <summary>
    ''' Chooses which tube array feeds the grid rows. MivanexCompCamTube and NosRowCamTube send
    ''' CamTubeStandard to mtLensCamTube and any other value to mtLensCamTubeMini.
    ''' ChartCaptionLowerLensCamTube uses it to choose between the A/C and B/D chart letters.
    ''' </summary>
    Public Enum MIVANEX_SETUP_TYPE_ROW_CAM_TUBE
        CamTubeStandard
        CamTubeMini

    End Enum
    ''' <summary>
    ''' Chooses which lower-lens array feeds the grid columns. ObjectivesStandard reads
    ''' mtLensObjStandard and any other value reads mtLensObjMicroscope. In the chart caption this
    ''' type separates letters A/B from C/D.
    ''' </summary>
    Public Enum MIVANEX_SETUP_TYPE_COL_LENS_LOWER
        ObjectivesStandard
        ObjectivesMicroscope
    End Enum
    ''' <summary>
    ''' The undefined adapter makes SetSpecsForMivanex leave the requirement settings alone.
    ''' </summary>
    Public Enum MIVANEX_SETUP_CAM_ADAPTERS
        ''' <summary>
        ''' Only CA1_C_MOUNT and CA2_F_MOUNT have a mapping in SetSpecsForMivanex, to enCA_CMount
        ''' and enCA_FMount. The value lives in mnCameraAdapterType and is not written by
        ''' INIMivanexSetupSave.
        ''' </summary>
        CA0_UNDEFINED
        CA1_C_MOUNT
        CA2_F_MOUNT
    End Enum

    ''' <summary>
    ''' Values run from 0 to 11 and index mbDisplayData directly. A-items (0 to 4) add lines to
    ''' column and row headers. B01 to B05 (5 to 10) become lines of each combination cell. B06 (11)
    ''' is the fallback name line when no B-item is switched on. The INI routines persist 0 to 10,
    ''' so B06 is not stored.
    ''' </summary>
    Public Enum MIVANEX_SETUP_DISPLAY_DATA
        A01_PARTNOS
        A02_WD
        A03_EFL
        A04_MAX_FOV_OBJ
        A05_MAX_FOV_OBJ_COAX
        B01_NA
        B02_RES
        B03_MAG
        B04a_DOF_DIF_LIMIT
        B04b_DOF_PIXEL_SIZE
        B05_SENSOR_FOV_SIZE
        B06_COMBO_NAME
    End Enum

    '--------------------------------------------------------------------------------
    '   variables
    Private Const UNIT_COL_OFFSET As Integer = 1

    ''' <summary>
    ''' Zoom type for the combination grid. It holds the enum's zero value until ConfigTypeMagSet or
    ''' INIMivanexSetupRead sets it. ChartCaption, the column headers and the grid cells read it
    ''' through ConfigTypeMagGet.
    ''' </summary>
    Private mnConfigTypeMag As SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_ZOOM

    ''' <summary>
    ''' MIVANEX_LENS_NOS_OBJ_STND (10) also serves as the last display item in the loops of
    ''' LensComboText and LensComboTextUnits, which run from 5 to 10, B01_NA to B05_SENSOR_FOV_SIZE.
    ''' It also sizes LensComboTextItem's prefix and suffix arrays to 12 slots, one per enum value.
    ''' </summary>
    Private Const MIVANEX_LENS_NOS_OBJ_STND As Integer = 10
    Private Const MIVANEX_LENS_NOS_OBJ_LWD As Integer = 8
    Private Const MIVANEX_LENS_NOS_CAM_TUBE_STND As Integer = 5
    Private Const MIVANEX_LENS_NOS_CAM_TUBE_MINI As Integer = 6
    ''' <summary>
    ''' These four arrays stay Nothing until SetupMivanexLensComps passes them to
    ''' SetupMivaNexLensCompsNew. Their Length sets the grid's column and row counts, and their
    ''' zero-based positions are the nItem, row and column numbers used throughout the module.
    ''' </summary>
    Private mtLensObjStandard() As TempLensDataMivanexComp
    Private mtLensObjMicroscope() As TempLensDataMivanexComp
    Private mtLensCamTube() As TempLensDataMivanexComp
    Private mtLensCamTubeMini() As TempLensDataMivanexComp

    Private mcolDisplayOrderToLens As New Collection
    Private mcolDisplayOrderToCAItem As New Collection
    Private mcolPartsSetupDlgCT As New Collection
    Private mcolPartsSetupDlgLL As New Collection

    ''' <summary>
    ''' The type selectors start on standard tubes and standard objectives. Changing either one
    ''' switches the array behind the counts, so the selected row or column is clamped again the
    ''' next time it is read.
    ''' </summary>
    Private mnTypeRowCameraTube As MIVANEX_SETUP_TYPE_ROW_CAM_TUBE = MIVANEX_SETUP_TYPE_ROW_CAM_TUBE.CamTubeStandard
    Private mnTypeColLowerLens As MIVANEX_SETUP_TYPE_COL_LENS_LOWER = MIVANEX_SETUP_TYPE_COL_LENS_LOWER.ObjectivesStandard
    ''' <summary>
    ''' mnObjSizeDimType starts undefined and becomes enSOS_dia on the first ObjSizeDimTypeGet call.
    ''' Callers of the getter therefore never see the undefined value.
    ''' </summary>
    Private mnCameraAdapterType As MIVANEX_SETUP_CAM_ADAPTERS = MIVANEX_SETUP_CAM_ADAPTERS.CA0_UNDEFINED
    Private mnObjSizeDimType As ValteLixConsts.SpecObjSizeDim = ValteLixConsts.SpecObjSizeDim.enSOS_undefined
    'boolean array true when data to display
    Private mbDisplayData(11) As Boolean
    '   selected/current combo
    '   - set to 0 after mivanex setup reset ie. drawing reloaded
    Private mnSelectedCompCol As Integer = 0
    ''' <summary>
    ''' Zero-based row of the selected tube within the current tube array. Like the column, it is
    ''' only clamped downward, when read or set, so a negative value passes through unchanged.
    ''' </summary>
    Private mnSelectedCompRow As Integer = 0

    '   display options
    Private mbShowOptions As Boolean = False
    ''' <summary>
    ''' These flags, together with mbShowOptions, are only stored, returned and persisted to the INI
    ''' file here; the code that reads them decides what they show or hide.
    ''' </summary>
    Private mbShowSelData As Boolean = False
    Private mbShowAdvancedGrid As Boolean = False

    ''' <summary>
    ''' Separator between the lower-lens and tube part numbers in a combination code.
    ''' LensComboPartNos joins with it, LensComboPartNosSplit splits on it, and zoom B06 text pads
    ''' it with spaces. For parts X and Y the code is X/Y and is shown as X / Y.
    ''' </summary>
    Private Const LENS_COMBO_SPLIT As String = "/"

    ''' <summary>
    ''' The format 0.0## keeps at least one and at most three decimals: 0.5 shows as 0.5, 0.125 as
    ''' 0.125 and 0.12345 as 0.123. The integer formats round to whole units, so a working distance
    ''' of 64.6 shows as 65.
    ''' </summary>
    Private Const FMT_NA As String = "0.0##"
    Private Const FMT_RES As String = "0"
    Private Const FMT_MAG As String = "0.0##"
    Private Const FMT_EFL As String = "0"
    Private Const FMT_WD As String = "0"
    ''' <summary>
    ''' Passed to every CalcsDOF.DOFFormat call, so DOF values get their unit from that formatter.
    ''' The DOF entries in LensComboTextItem's suffix array stay empty.
    ''' </summary>
    Private Const SHOW_DOF_UNIT As Boolean = True

#Region "mivanex setup to vignetting"
    ''' <summary>
    ''' Packages the current grid selection for the vignetting code. The lower-lens column and tube
    ''' row come from the clamped selection getters, so they always fit the current arrays.
    ''' </summary>
    Public Function getVigFOVDrgInfo() As SystemMivanexVignet.VignetFOVData_MivanexLensTypesNums
        getVigFOVDrgInfo.nTypeLL = TypeColLensLowerGet()
        getVigFOVDrgInfo.nItemLL = SelCompColLLGet()
        getVigFOVDrgInfo.nTypeCT_Br1 = TypeRowCamTubeGet()
        getVigFOVDrgInfo.nItemCT_Br1 = SelCompRowCTGet()
        ' Branch 2 receives branch 1's tube type and row, so this drawing info describes one tube
        ' for both branches.
        getVigFOVDrgInfo.nTypeCT_Br2 = getVigFOVDrgInfo.nTypeCT_Br1
        getVigFOVDrgInfo.nItemCT_Br2 = getVigFOVDrgInfo.nItemCT_Br1
    End Function
    ''' <summary>
    ''' Returns sensor sizes scaled to the object side, plus the two FOV limits, for one branch.
    ''' Magnification is inverted before scaling: for a fixed config the factor is
    ''' 1/|CalcMagAfocal|, and for zoom it is 1/sMagLo at index zoom minus one, the low end of the
    ''' range. With a 0.5x low magnification, a 6 mm sensor side becomes 12 mm. If nConfigTypeZoom
    ''' matches no case, sMag stays 0, all sizes come out 0 and szFOVCoaxDesc keeps the caller's
    ''' value.
    ''' </summary>
    Public Sub getFOVData(tLensTypesNums As SystemMivanexVignet.VignetFOVData_MivanexLensTypesNums, _
                          nBranch As Integer, nConfigTypeZoom As SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_ZOOM, _
                          ByRef sSensorHeight As Single, ByRef sSensorWidth As Single, ByRef sSensorDia As Single, _
                          ByRef sFOVMax As Single, ByRef sFOVMaxCoax As Single, ByRef szFOVCoaxDesc As String)
        '========================================================================================
        '== SystemMivanex_Vignet_FOVData    July 5, 2013
        '--- Data gathering for FOV display/review
        '========================================================================================
        Dim szCombo As String
        Dim szLensLow As String
        Dim szCamTube As String
        Dim tCompDataCT As TempLensDataMivanexComp

        ' nBranch 0 selects the branch 1 tube entry; any other value selects branch 2.
        If nBranch = 0 Then
            tCompDataCT = MivanexCompCamTube(CType(tLensTypesNums.nTypeCT_Br1, MIVANEX_SETUP_TYPE_ROW_CAM_TUBE), tLensTypesNums.nItemCT_Br1)
        Else
            tCompDataCT = MivanexCompCamTube(CType(tLensTypesNums.nTypeCT_Br2, MIVANEX_SETUP_TYPE_ROW_CAM_TUBE), tLensTypesNums.nItemCT_Br2)
        End If

        szCamTube = tCompDataCT.szPartNos & " cam tube"
        szLensLow = MivanexCompLensLower(tLensTypesNums.nTypeLL, tLensTypesNums.nItemLL).szPartNos & " obj lens"

        szCombo = LensComboPartNos(tLensTypesNums.nItemCT_Br1, tLensTypesNums.nTypeCT_Br1, tLensTypesNums.nItemLL, tLensTypesNums.nTypeLL)

        Dim tLensData As Lenses.LensData

        ' LensGetByCode finds the lens record by its lower/tube code, and every magnification and
        ' FOV value below comes from that record.
        tLensData = Lenses.LensGetByCode(szCombo)

        Dim sMag As Single
        'default mag
        Dim nSel As Integer

        Select Case nConfigTypeZoom
            Case SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_ZOOM.FIXED
                ' Math.Abs removes the sign of the afocal magnification before inverting, so the
                ' scale factor applied to the sensor is positive.
                sMag = 1 / Math.Abs(Lenses.CalcMagAfocal(tLensData))
                szFOVCoaxDesc = ""
            Case SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_ZOOM.ZOOM7, _
                SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_ZOOM.ZOOM12
                nSel = nConfigTypeZoom - 1
                ' sMagLo and szObjSzCoaxZ are indexed by zoom type minus one, the same index that
                ' SelSysDataSensorFOVMax and SelSysDataSensorFOVMaxCoax compute.
                sMag = 1 / tLensData.tAfocalMivanex.sMagLo(nSel)
                szFOVCoaxDesc = tLensData.tAfocalMivanex.szObjSzCoaxZ(nSel).ToUpper()

        End Select

        ' True together with enSIS_a_Cust requests the current user sensor; SelSysDataSensorDims
        ' does not read the sensor-type argument on that path.
        SelSysDataSensorDims(True, ValteLixConsts.SpecImgSize.enSIS_a_Cust, sSensorHeight, sSensorWidth, sSensorDia)

        'adj sensor sizes by current mag
        sSensorHeight = sSensorHeight * sMag
        sSensorWidth = sSensorWidth * sMag
        sSensorDia = sSensorDia * sMag

        ' Both limits are read for the same zoom type as the magnification, so a caller can
        ' compare the scaled sensor sizes with sFOVMax and sFOVMaxCoax directly.
        sFOVMax = SelSysDataSensorFOVMax(tLensData, nConfigTypeZoom)
        sFOVMaxCoax = SelSysDataSensorFOVMaxCoax(tLensData, nConfigTypeZoom)
    End Sub

#End Region
    ''' <summary>
    ''' Refills the list box with one line per part code in the Collection. Collection indexes start
    ''' at 1, which is why the loop runs from 1 to Count. An empty collection leaves the list
    ''' cleared.
    ''' </summary>
    Public Sub SetupListBoxFromColParts(colSrc As Collection, ByRef lstBoxTrg As ListBox)
        Dim i As Integer

        Dim nTot As Integer = colSrc.Count

        With lstBoxTrg
            .Items.Clear()

            For i = 1 To nTot
                listAddItemWithPartDesc(CStr(colSrc(i)), lstBoxTrg)
            Next
        End With
    End Sub

    Private Sub listAddItemWithPartDesc(szPartCode As String, ByRef lstBox As ListBox)
        '=====================================================================================
        '== Lens Material Form.ListAddItemWithPartDesc     March 6, 2007
        '-------------------------------------------------------------------------------------
        '== for passed code determine description and populate listbox with code
        '== with description prefix
        '=====================================================================================
        Dim szText As String

        szText = SystemMivanexConfiguration.Mivanex_PartDesc(szPartCode) & ": " & szPartCode

        ' The item data is the count before adding, so each entry's data equals its zero-based
        ' position in the list.
        lstBox.Items.Add(New VB6.ListBoxItem(szText, lstBox.Items.Count))
    End Sub

    ''' <summary>
    ''' The four component arrays are handed to SetupMivaNexLensCompsNew here. The count, lookup and
    ''' grid methods read their Length and elements, so this must have run first.
    ''' </summary>
    Public Sub SetupMivanexLensComps()
        '----------------------------------------------------------
        '   mivanex lens components 
        '----------------------------------------------------------
        SystemMivanexLensComps.SetupMivaNexLensCompsNew(mtLensObjStandard, mtLensObjMicroscope, mtLensCamTube, mtLensCamTubeMini)
    End Sub

    ''' <summary>
    ''' List order follows the tube array, so a list index equals the grid row and the nItem used by
    ''' MivanexCompCamTube.
    ''' </summary>
    Public Sub UpdateListCameraTubes(ByRef lstCameraTube As ListBox)
        Dim i As Integer = 0
        Dim nTot As Integer
        Dim nType As MIVANEX_SETUP_TYPE_ROW_CAM_TUBE
        Dim szText As String
        Dim szPartNos As String = ""
        Dim szPartNosIn As String = ""

        ' Type and count are read together, so the loop walks exactly the array that
        ' MivanexCompCamTube reads. After a tube type change, this list must be rebuilt to match.
        nType = TypeRowCamTubeGet()
        nTot = NosRowCamTube()
        szText = ""
        szPartNos = ""
        szPartNosIn = ""

        With lstCameraTube
            .Items.Clear()

            Dim nRow As Integer
            Dim tCompData As TempLensDataMivanexComp

            For i = 1 To nTot
                'item and rows on list are zero based
                nRow = i - 1
                tCompData = MivanexCompCamTube(nType, nRow)
                szPartNos = tCompData.szPartNos
                ' CustomPartNos_UIOnly changes only the displayed part number. szPartNos in the
                ' array stays as stored, and that stored value is what combination codes and
                ' MivanexCamTubeCompRowFromPartCode compare.
                szPartNosIn = Customisation.CustomPartNos_UIOnly(szPartNos)
                szText = tCompData.szCaptionLO & "   " & vbTab & szPartNosIn

                ' The item data equals the zero-based position, and therefore equals nRow.
                .Items.Add(New VB6.ListBoxItem(szText, .Items.Count))
            Next
        End With
    End Sub

    ''' <summary>
    ''' Lists the lower lenses of the current type in array order, so a list index is the grid
    ''' column minus one, the nItem used by MivanexCompLensLower. Each line shows caption, displayed
    ''' part number and working distance. sWD is joined in its default string form, so 65.5 gives
    ''' "FWD:65.5mm".
    ''' </summary>
    Public Sub UpdateListLowerLenses(ByRef lstLowerLens As ListBox)
        Dim i As Integer = 0
        Dim nTot As Integer
        Dim szText As String
        Dim nType As MIVANEX_SETUP_TYPE_COL_LENS_LOWER
        Dim szPartNos As String = ""
        Dim szPartNosIn As String = ""

        nType = TypeColLensLowerGet()
        nTot = NosColLenLower()
        szText = ""
        szPartNos = ""
        szPartNosIn = ""

        With lstLowerLens
            .Items.Clear()

            Dim nCol As Integer
            Dim tCompData As TempLensDataMivanexComp

            For i = 1 To nTot
                'item and rows on list
                nCol = i - 1
                tCompData = MivanexCompLensLower(nType, nCol)

                szPartNos = tCompData.szPartNos
                szPartNosIn = Customisation.CustomPartNos_UIOnly(szPartNos)
                szText = tCompData.szCaptionLO & "   " & vbTab & szPartNosIn & _
                "    FWD:" & tCompData.sWD & "mm"

                .Items.Add(New VB6.ListBoxItem(szText, .Items.Count))
            Next
        End With
    End Sub

    ''' <summary>
    ''' Any type other than ObjectivesStandard reads the microscope array. nItem is a zero-based
    ''' index: a value at or past Length throws IndexOutOfRangeException, and a call made before
    ''' SetupMivanexLensComps fills the arrays throws NullReferenceException.
    ''' </summary>
    Public Function MivanexCompLensLower(nType As MIVANEX_SETUP_TYPE_COL_LENS_LOWER, nItem As Integer) As TempLensDataMivanexComp
        '========================================================================================
        '== SystemMivanex;MivanexCompLensLower    April 26, 2013
        '--- Gets the correct lens component data based on user setup choice
        '   nType = lens type standard/microscope
        '   nItem = column or row
        '========================================================================================
        If nType = MIVANEX_SETUP_TYPE_COL_LENS_LOWER.ObjectivesStandard Then
            Return mtLensObjStandard(nItem)
        Else
            Return mtLensObjMicroscope(nItem)
        End If
    End Function

    ''' <summary>
    ''' Reverse lookup from a lower-lens part number to its type and zero-based position. Standard
    ''' objectives are searched first, so a part number present in both arrays resolves to the
    ''' standard entry, and within an array the first match wins. When nothing matches, nCompRow and
    ''' nCompType keep the values the caller passed in.
    ''' </summary>
    Public Sub MivanexLensLowerCompRowFromPartCode(szPartNameLowerLens As String, _
                                                 ByRef nCompRow As Integer, _
                                                 ByRef nCompType As MIVANEX_SETUP_TYPE_COL_LENS_LOWER)
        Dim j As Integer
        Dim i As Integer

        j = mtLensObjStandard.Length - 1
        For i = 0 To j
            If szPartNameLowerLens = mtLensObjStandard(i).szPartNos Then
                nCompRow = i
                nCompType = MIVANEX_SETUP_TYPE_COL_LENS_LOWER.ObjectivesStandard
                Exit Sub
            End If
        Next

        j = mtLensObjMicroscope.Length - 1
        For i = 0 To j
            If szPartNameLowerLens = mtLensObjMicroscope(i).szPartNos Then
                nCompRow = i
                nCompType = MIVANEX_SETUP_TYPE_COL_LENS_LOWER.ObjectivesMicroscope
                Exit Sub
            End If
        Next
    End Sub

    ''' <summary>
    ''' Uses the same dispatch as MivanexCompLensLower: CamTubeStandard reads mtLensCamTube and any
    ''' other type reads the mini array, with the same index range and the same setup precondition.
    ''' </summary>
    Public Function MivanexCompCamTube(nType As MIVANEX_SETUP_TYPE_ROW_CAM_TUBE, nItem As Integer) As TempLensDataMivanexComp
        '========================================================================================
        '== SystemMivanex;MivanexCompCamTube    April 26, 2013
        '--- Gets the correct lens component data based on user setup choice
        '   nType = lens type standard/mini
        '   nItem = column or row
        '========================================================================================
        If nType = MIVANEX_SETUP_TYPE_ROW_CAM_TUBE.CamTubeStandard Then
            Return mtLensCamTube(nItem)
        Else
            Return mtLensCamTubeMini(nItem)
        End If
    End Function

    ''' <summary>
    ''' Reverse lookup for tubes: standard tubes are searched first, then mini tubes, and the first
    ''' match wins. When nothing matches, the ByRef outputs keep the caller's values.
    ''' </summary>
    Public Sub MivanexCamTubeCompRowFromPartCode(szPartNosCamTube As String, _
                                               ByRef nCompRow As Integer, _
                                               ByRef nCompType As MIVANEX_SETUP_TYPE_ROW_CAM_TUBE)
        Dim j As Integer
        Dim i As Integer

        j = mtLensCamTube.Length - 1
        For i = 0 To j
            'first determine if passed camera tube part no is std/mini
            If szPartNosCamTube = mtLensCamTube(i).szPartNos Then
                nCompRow = i
                nCompType = MIVANEX_SETUP_TYPE_ROW_CAM_TUBE.CamTubeStandard
                Exit Sub
            End If
        Next

        j = mtLensCamTubeMini.Length - 1
        For i = 0 To j
            'first determine if passed camera tube part no is std/mini
            If szPartNosCamTube = mtLensCamTubeMini(i).szPartNos Then
                nCompRow = i
                nCompType = MIVANEX_SETUP_TYPE_ROW_CAM_TUBE.CamTubeMini
                Exit Sub
            End If
        Next
    End Sub

#Region "Get/Set mivanex setup options"

    ''' <summary>
    ''' The three show flags are plain stored values; inside this module they are read only by
    ''' INIMivanexSetupSave.
    ''' </summary>
    Public Function ShowHideOptionsGet() As Boolean
        ShowHideOptionsGet = mbShowOptions
    End Function

    Public Sub ShowHideOptionsSet(bShow As Boolean)
        mbShowOptions = bShow
    End Sub

    Public Function ShowAdvancedGridGet() As Boolean
        ShowAdvancedGridGet = mbShowAdvancedGrid
    End Function

    Public Sub ShowAdvancedGridSet(bShow As Boolean)
        mbShowAdvancedGrid = bShow
    End Sub

    Public Function ShowHideSelDataGet() As Boolean
        ShowHideSelDataGet = mbShowSelData
    End Function

    Public Sub ShowHideSelDataSet(bShow As Boolean)
        mbShowSelData = bShow
    End Sub

#End Region

#Region "mivanex setup current selection"

    ''' <summary>
    ''' Before returning, clamps the stored column down to the last column of the current lower-lens
    ''' type and keeps the clamped value. For example, switching from a 10-entry array to an 8-entry
    ''' array with column 9 selected yields 7. An empty array gives -1, and a negative stored value
    ''' is returned unchanged.
    ''' </summary>
    Public Function SelCompColLLGet() As Integer
        '========================================================================================
        '== SystemMivanex;SelCompColLLGet    April 26, 2013
        '--- Gets the currently selected lower lens component
        '   as a column number representing position of lowerlens in the table
        '       0 - N where N = number of columns
        '--- determine the proper number is some other setting changed
        '========================================================================================
        Dim nMaxCol As Integer

        nMaxCol = NosColLenLower() - 1
        If mnSelectedCompCol > nMaxCol Then mnSelectedCompCol = nMaxCol

        SelCompColLLGet = mnSelectedCompCol
    End Function

    ''' <summary>
    ''' Stores nSel, then applies the same upper clamp, so a stale or too-large index lands on the
    ''' last column. No lower bound is applied.
    ''' </summary>
    Public Sub SelCompColLLSet(nSel As Integer)
        '========================================================================================
        '== SystemMivanex;SelCompColLLSet     April 26, 2013
        '--- Set currently selected lower lens component
        '   nSel = column number representing position of lowerlens in the lens table
        '       0 - N where N = number of columns
        '========================================================================================
        Dim nMaxCol As Integer

        nMaxCol = NosColLenLower() - 1

        mnSelectedCompCol = nSel
        If mnSelectedCompCol > nMaxCol Then mnSelectedCompCol = nMaxCol
    End Sub

    ''' <summary>
    ''' Applies the same clamp to the tube row, checked against the current tube array and written
    ''' back into mnSelectedCompRow.
    ''' </summary>
    Public Function SelCompRowCTGet() As Integer
        '========================================================================================
        '== SystemMivanex;SelCompRowCTGet    April 26, 2013
        '--- Gets the currently selected camera tube
        '   as a row number representing position of cam tube in the table
        '       0 - N where N = number of rows
        '--- determine the proper number is some other setting changed
        '========================================================================================
        Dim nMaxRow As Integer

        nMaxRow = NosRowCamTube() - 1
        If mnSelectedCompRow > nMaxRow Then mnSelectedCompRow = nMaxRow
        SelCompRowCTGet = mnSelectedCompRow
    End Function

    ''' <summary>
    ''' Clamps to the last row of the current tube type; values below zero are kept as given.
    ''' </summary>
    Public Sub SelCompRowCTSet(nSel As Integer)
        '========================================================================================
        '== SystemMivanex;SelCompRowSTSet   April 26, 2013
        '--- Set currently selected camera tube
        '   nSel = row number representing position of cam tube in the table
        '       0 - N where N = number of rows
        '========================================================================================
        'make sure valid
        Dim nMaxRow As Integer

        nMaxRow = NosRowCamTube() - 1

        mnSelectedCompRow = nSel
        If mnSelectedCompRow > nMaxRow Then mnSelectedCompRow = nMaxRow
    End Sub


#End Region

#Region "cam tube type - rows"
    Public Function TypeRowCamTubeGet() As MIVANEX_SETUP_TYPE_ROW_CAM_TUBE
        '========================================================================================
        '== SystemMivanex;TypeRowCameraTubeGet    April 26, 2013
        '--- Gets the current camera tube type, used for lens setup
        '========================================================================================
        TypeRowCamTubeGet = mnTypeRowCameraTube
    End Function

    ''' <summary>
    ''' Only stores the type. The selected row is not reset here and is clamped on the next
    ''' SelCompRowCTGet or SelCompRowCTSet call.
    ''' </summary>
    Public Sub TypeRowCamTubeSet(nRow As MIVANEX_SETUP_TYPE_ROW_CAM_TUBE)
        '========================================================================================
        '== SystemMivanex;TypeRowCameraTubeSet    May 10, 2013
        '--- Set the current camera tube type, used for lens setup
        '========================================================================================
        mnTypeRowCameraTube = nRow
    End Sub

#End Region

#Region "lower lens type - columns"
    Public Function TypeColLensLowerGet() As MIVANEX_SETUP_TYPE_COL_LENS_LOWER
        '========================================================================================
        '== SystemMivanex;TypeColLensLowerGet     April 26, 2013
        '--- Gets the current lower lens type, used for lens setup
        '========================================================================================
        TypeColLensLowerGet = mnTypeColLowerLens
    End Function

    ''' <summary>
    ''' Only stores the type. SelCompColLLGet clamps the selected column against the new array when
    ''' it is next called.
    ''' </summary>
    Public Sub TypeColLensLowerSet(nCol As MIVANEX_SETUP_TYPE_COL_LENS_LOWER)
        '========================================================================================
        '== SystemMivanex;TypeColLensLowerSet     April 26, 2013
        '--- Set the current lower lens type, used for lens setup
        '========================================================================================
        mnTypeColLowerLens = nCol
    End Sub
#End Region

#Region "lens numbers"
    ''' <summary>
    ''' The parameterless overloads read the current type, so counts follow the latest
    ''' TypeColLensLowerSet or TypeRowCamTubeSet call.
    ''' </summary>
    Private Function NosColLenLower() As Integer
        '========================================================================================
        '== SystemMivanex;NosColLenLower    April 26, 2013
        '--- returns number of columns of lower lens components based on user setup choice
        '========================================================================================
        Return NosColLenLower(TypeColLensLowerGet)
    End Function

    ''' <summary>
    ''' Counts are the array Lengths, so they reflect whatever SetupMivaNexLensCompsNew filled in.
    ''' Before setup the arrays are Nothing, and reading Length throws NullReferenceException.
    ''' </summary>
    Private Function NosColLenLower(nType As MIVANEX_SETUP_TYPE_COL_LENS_LOWER) As Integer
        '========================================================================================
        '== SystemMivanex;NosColLenLower    April 26, 2013
        '--- returns number of columns of lower lens components based on user setup choice
        '========================================================================================
        If nType = MIVANEX_SETUP_TYPE_COL_LENS_LOWER.ObjectivesStandard Then
            Return mtLensObjStandard.Length
        Else
            Return mtLensObjMicroscope.Length
        End If
    End Function

    Private Function NosRowCamTube() As Integer
        '========================================================================================
        '== SystemMivanex;NosRowCamTube    April 26, 2013
        '--- returns number of rows of camera tube options based on user setup choice
        '========================================================================================
        Return NosRowCamTube(TypeRowCamTubeGet)
    End Function

    ''' <summary>
    ''' As with the lower lenses, CamTubeStandard counts the standard array and any other value
    ''' counts the mini array.
    ''' </summary>
    Private Function NosRowCamTube(nType As MIVANEX_SETUP_TYPE_ROW_CAM_TUBE) As Integer
        '========================================================================================
        '== SystemMivanex;NosRowCamTube    April 26, 2013
        '--- returns number of rows of camera tube options based on user setup choice
        '========================================================================================
        If nType = MIVANEX_SETUP_TYPE_ROW_CAM_TUBE.CamTubeStandard Then
            Return mtLensCamTube.Length
        Else
            Return mtLensCamTubeMini.Length
        End If
    End Function
#End Region
#Region "endmodule rep dim type"
    ''' <summary>
    ''' When nothing has been set, returns enSOS_dia and stores it, so INIMivanexSetupSave writes
    ''' the diagonal type rather than the undefined value.
    ''' </summary>
    Public Function ObjSizeDimTypeGet() As ValteLixConsts.SpecObjSizeDim
        '========================================================================================
        '== SystemMivanex;ObjSizeDimTypeGet     April 26, 2013
        '--- Gets the current endmodule rep dimension, used for lens setup
        '========================================================================================
        If mnObjSizeDimType = ValteLixConsts.SpecObjSizeDim.enSOS_undefined Then
            mnObjSizeDimType = ValteLixConsts.SpecObjSizeDim.enSOS_dia
        End If
        Return mnObjSizeDimType
    End Function

    ''' <summary>
    ''' Accepts any value, including enSOS_undefined, which the next ObjSizeDimTypeGet call turns
    ''' back into enSOS_dia.
    ''' </summary>
    Public Sub ObjSizeDimTypeSet(nObjSizeDimType As ValteLixConsts.SpecObjSizeDim)
        '========================================================================================
        '== SystemMivanex;ObjSizeDimTypeSet     April 26, 2013
        '--- Set the current endmodule rep dimension, used for lens setup
        '========================================================================================
        mnObjSizeDimType = nObjSizeDimType
    End Sub
#End Region

#Region "camera adapter type"
    Public Function CameraAdapterGet() As MIVANEX_SETUP_CAM_ADAPTERS
        '========================================================================================
        '== SystemMivanex;CameraAdapterGet     April 26, 2013
        '--- Gets the current camera adapter type 
        '========================================================================================
        Return mnCameraAdapterType
    End Function

    ''' <summary>
    ''' Not persisted by the INI routines, so on each start the adapter is CA0_UNDEFINED until
    ''' something calls this setter.
    ''' </summary>
    Public Sub CameraAdapterSet(nMivanexCAType As MIVANEX_SETUP_CAM_ADAPTERS)
        '========================================================================================
        '== SystemMivanex;CameraAdapterSet     April 26, 2013
        '--- Set the current camera adapter type
        '========================================================================================
        mnCameraAdapterType = nMivanexCAType
    End Sub
#End Region

#Region "config/mag type"
    ''' <summary>
    ''' This is the zoom type of the combination grid, its headers and ChartCaption. The
    ''' selected-system views instead take zoom types from SystemMivanexConfiguration.ConfigTypeZoom
    ''' or loop over all three.
    ''' </summary>
    Public Function ConfigTypeMagGet() As SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_ZOOM
        '========================================================================================
        '== SystemMivanex;TypeRowMagGet     April 26, 2013
        '--- Gets the current config/mag type, used for lens setup
        '========================================================================================
        Return mnConfigTypeMag
    End Function

    Public Sub ConfigTypeMagSet(nConfigTypeMag As SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_ZOOM)
        '========================================================================================
        '== SystemMivanex;TypeRowMagSet     April 26, 2013
        '--- Set the current config/mag type, used for lens setup
        '========================================================================================
        mnConfigTypeMag = nConfigTypeMag
    End Sub
#End Region

#Region "display data setup"
    ''' <summary>
    ''' B04b_DOF_PIXEL_SIZE reports its stored flag only while the image spec is line scan; for area
    ''' scan it reads False whatever is stored. Every other item returns its flag. nItem indexes
    ''' mbDisplayData (0 to 11) directly, so a value outside that range throws
    ''' IndexOutOfRangeException.
    ''' </summary>
    Public Function DisplayDataTypeGet(nItem As MIVANEX_SETUP_DISPLAY_DATA) As Boolean
        '========================================================================================
        '== SystemMivanex;DisplayDataTypeGet     April 26, 2013
        '--- Gets the current display data type, used for lens setup
        '========================================================================================
        If nItem = MIVANEX_SETUP_DISPLAY_DATA.B04b_DOF_PIXEL_SIZE Then
            If Requirements.ReqsGetSpecImgIsLineScan() Then
                Return mbDisplayData(nItem)
            Else
                Return False
            End If
        Else
            Return mbDisplayData(nItem)
        End If
    End Function

    ''' <summary>
    ''' B04b cannot be set on its own: a direct request for it is ignored, and it takes the value
    ''' written for B04a_DOF_DIF_LIMIT. Turning DOF on therefore also turns on pixel DOF, which
    ''' DisplayDataTypeGet then shows only for line scan.
    ''' </summary>
    Public Sub DisplayDataTypeSet(nItem As MIVANEX_SETUP_DISPLAY_DATA, bDisplay As Boolean)
        '========================================================================================
        '== SystemMivanex;DisplayDataTypeSet     April 26, 2013
        '--- Set the current display data type, used for lens setup
        '========================================================================================
        If nItem <> MIVANEX_SETUP_DISPLAY_DATA.B04b_DOF_PIXEL_SIZE Then
            mbDisplayData(nItem) = bDisplay
            If nItem = MIVANEX_SETUP_DISPLAY_DATA.B04a_DOF_DIF_LIMIT Then
                mbDisplayData(MIVANEX_SETUP_DISPLAY_DATA.B04b_DOF_PIXEL_SIZE) = bDisplay
            End If

        Else
            'only store data only if not a line scan
        End If
    End Sub
#End Region

    ''' <summary>
    ''' Builds the lower/tube code from the clamped current column and row and their types, then
    ''' returns the sequence number Lenses holds for that code.
    ''' </summary>
    Public Function SelSysSeqNos() As Integer
        '========================================================================================
        '== SystemMivanex;SelSysSeqNos    May 6, 2013
        '--- seq no for selected combination
        '========================================================================================
        Dim nItemRowCT As Integer
        Dim nItemColLL As Integer
        Dim nConfigTypeLowerLens As SystemMivanex.MIVANEX_SETUP_TYPE_COL_LENS_LOWER
        Dim nConfigTypeCT As SystemMivanex.MIVANEX_SETUP_TYPE_ROW_CAM_TUBE

        nItemRowCT = SelCompRowCTGet()
        nConfigTypeCT = TypeRowCamTubeGet()

        nItemColLL = SelCompColLLGet()
        nConfigTypeLowerLens = TypeColLensLowerGet()

        Dim szCombo As String
        Dim nSeqNos As Integer

        szCombo = LensComboPartNos(nItemRowCT, nConfigTypeCT, nItemColLL, nConfigTypeLowerLens)

        nSeqNos = Lenses.LensGetSeqNos(szCombo)
        Return nSeqNos
    End Function

    ''' <summary>
    ''' The chart number follows the zoom type: 1 for fixed, 2 for 7:1, 3 for 12.5:1. The letter
    ''' follows the lower-lens and tube types. ZOOM7 with microscope objectives and mini tubes gives
    ''' "CHART 2D", then the lower-cased magnification name and an indented second line. Any other
    ''' zoom value returns an empty string.
    ''' </summary>
    Public Function ChartCaption() As String

        Dim nConfigTypeCT As SystemMivanex.MIVANEX_SETUP_TYPE_ROW_CAM_TUBE
        Dim nConfigTypeLowerLens As SystemMivanex.MIVANEX_SETUP_TYPE_COL_LENS_LOWER
        nConfigTypeCT = TypeRowCamTubeGet()
        nConfigTypeLowerLens = TypeColLensLowerGet
        Dim szMagType As String = ""
        Dim szChartCaptionBase As String = ""

        Select Case ConfigTypeMagGet
            Case SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_ZOOM.FIXED
                szMagType = "Fixed Magnification"
                szChartCaptionBase = "1"
                Return ChartCaptionLowerLensCamTube(szChartCaptionBase, szMagType, nConfigTypeCT, nConfigTypeLowerLens)

            Case SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_ZOOM.ZOOM7
                szMagType = "Mivanex Zoom 7:1"
                szChartCaptionBase = "2"
                Return ChartCaptionLowerLensCamTube(szChartCaptionBase, szMagType, nConfigTypeCT, nConfigTypeLowerLens)

            Case SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_ZOOM.ZOOM12
                szMagType = "Mivanex Zoom 12.5:1"
                szChartCaptionBase = "3"
                Return ChartCaptionLowerLensCamTube(szChartCaptionBase, szMagType, nConfigTypeCT, nConfigTypeLowerLens)

            Case Else
                Return ""

        End Select
    End Function

    ''' <summary>
    ''' Chooses a letter from A to D from the two types. Standard objectives give A with standard
    ''' tubes or B with mini tubes; other objectives give C or D. Both the magnification label and
    ''' the subtitle are lower-cased before they are joined.
    ''' </summary>
    Private Function ChartCaptionLowerLensCamTube(szChartNum As String, szMagType As String, _
                                                  nTypeCamTube As SystemMivanex.MIVANEX_SETUP_TYPE_ROW_CAM_TUBE, _
                                                  nTypeLowerLens As SystemMivanex.MIVANEX_SETUP_TYPE_COL_LENS_LOWER) As String
        Dim szChartCaptionBase As String = ""

        szMagType = szMagType.ToLower

        If nTypeLowerLens = MIVANEX_SETUP_TYPE_COL_LENS_LOWER.ObjectivesStandard Then
            If nTypeCamTube = MIVANEX_SETUP_TYPE_ROW_CAM_TUBE.CamTubeStandard Then
                Return "CHART " & szChartNum & "A      " & szMagType & _
                    vbNewLine & "         " & "Lower Lenses && Standard Camera Tubes".ToLower
            Else
                Return "CHART " & szChartNum & "B      " & szMagType & _
                    vbNewLine & "         " & "Lower Lenses && Mini Camera Tubes".ToLower
            End If
        Else
            If nTypeCamTube = MIVANEX_SETUP_TYPE_ROW_CAM_TUBE.CamTubeStandard Then
                Return "CHART " & szChartNum & "C      " & szMagType & _
                    vbNewLine & "         " & "LWD objectives && Standard Camera Tubes".ToLower
            Else
                Return "CHART " & szChartNum & "D      " & szMagType & _
                    vbNewLine & "         " & "LWD objectives && Mini Camera Tubes".ToLower
            End If
        End If

    End Function

    ''' <summary>
    ''' Rebuilds the column set. Column 0 holds row labels, and columns 1 to N are the N lower
    ''' lenses of the current type, so header i describes lens i-1. Headers depend on the zoom type
    ''' and the display flags, so this must run again after either changes and before
    ''' GridLensComboSetupRowContent, which writes cells by column index.
    ''' </summary>
    Public Sub GridLensComboSetupColHeaders(grdLensCombo As DataGridView)
        Dim i As Integer
        Dim colName As String
        Dim headerValue As String
        Dim nTypeLowerLens As SystemMivanex.MIVANEX_SETUP_TYPE_COL_LENS_LOWER
        Dim nLensLowNos As Integer
        Dim nTypeCT As SystemMivanex.MIVANEX_SETUP_TYPE_ROW_CAM_TUBE

        nTypeLowerLens = TypeColLensLowerGet
        nLensLowNos = NosColLenLower()
        nTypeCT = TypeRowCamTubeGet
        Dim nConfig As SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_ZOOM
        nConfig = ConfigTypeMagGet()

        'this setup works better in the dataGridView class
        With grdLensCombo
            'Do not allow the user to add Row to DataGridView
            .AllowUserToAddRows = False
            .SelectionMode = DataGridViewSelectionMode.CellSelect
            .MultiSelect = False
            .ColumnHeadersDefaultCellStyle.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
            .RowHeadersDefaultCellStyle.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
            .RowHeadersWidthSizeMode = DataGridViewRowHeadersWidthSizeMode.AutoSizeToAllHeaders
            .DefaultCellStyle.WrapMode = DataGridViewTriState.True
            .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.AllCells

            With .Columns
                'reset columns
                .Clear()
                ' The loop runs from 0 to N inclusive, giving N+1 columns for N lenses.
                For i = 0 To nLensLowNos
                    'add new column
                    colName = "grdcol" & CStr(i)
                    If i = 0 Then
                        headerValue = "Data & Units"
                    Else
                        ' HeaderTextColforGrid takes the grid column number, not the lens index,
                        ' and subtracts one itself.
                        headerValue = HeaderTextColforGrid(nTypeCT, i, nTypeLowerLens, nConfig)
                    End If

                    .Add(colName, headerValue)
                    With .Item(i)
                        'data col aligns right/ other columns align middle
                        If i = 0 Then
                            .DefaultCellStyle.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
                        Else
                            .DefaultCellStyle.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
                        End If
                        ' Sorting by a column would reorder the rows, and rows are matched to
                        ' tubes by index.
                        .SortMode = DataGridViewColumnSortMode.NotSortable
                    End With
                Next
                'fix the data col with
                .Item(0).Width = 80
            End With
            'freeze first column
            .Columns(0).Frozen = True
        End With
    End Sub

    ''' <summary>
    ''' Fills one row per tube of the current type. Column 0 of each row gets the same unit labels
    ''' from LensComboTextUnits. Every other cell gets the combination text for that tube and lens,
    ''' plus a back colour from the vignetting check. This needs the columns built by
    ''' GridLensComboSetupColHeaders for the same lens count, because SetValues and Item(nCol, nRow)
    ''' address cells by index.
    ''' </summary>
    Public Sub GridLensComboSetupRowContent(grdLensCombo As DataGridView)
        Dim nRow As Integer
        Dim nCol As Integer

        Dim nLensCamNos As Integer
        Dim nTypeCamTube As MIVANEX_SETUP_TYPE_ROW_CAM_TUBE
        Dim nLensLowType As MIVANEX_SETUP_TYPE_COL_LENS_LOWER
        Dim nLensLowNoZeroIdx As Integer
        Dim nLensLowNos As Integer
        Dim tCompDataCT As TempLensDataMivanexComp
        Dim nConfig As SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_ZOOM
        Dim szRowHeader As String
        Dim backColor As System.Drawing.Color

        nLensCamNos = NosRowCamTube() - 1 ' number less one because of zero indexing
        nTypeCamTube = TypeRowCamTubeGet()
        nCol = 0 'no of header item
        nLensLowNos = NosColLenLower()
        nLensLowType = TypeColLensLowerGet()

        nConfig = ConfigTypeMagGet()

        ' One slot per grid column (N lenses plus the label column). The array is reused for every
        ' row, and each slot is overwritten row by row.
        Dim arrValues(nLensLowNos) As String

        'reset to current columns/camera tubes
        With grdLensCombo.Rows
            .Clear()
            'add row for each camera tube
            For nRow = 0 To nLensCamNos
                ' Rows are appended to a freshly cleared collection, so the new row's index equals
                ' nRow.
                .Add()
                tCompDataCT = MivanexCompCamTube(nTypeCamTube, nRow)

                szRowHeader = HeaderTextRowforGrid(nRow, nTypeCamTube, nLensLowType, nConfig)

                '-------------------------------------------------
                '   row header
                '   column values - first column is labels
                '-------------------------------------------------
                With .Item(nRow)
                    For nCol = 0 To nLensLowNos
                        If nCol = 0 Then
                            'first data column has labels ie. not a lens combination value - depends on units
                            arrValues(0) = LensComboTextUnits(nConfig)
                        Else
                            nLensLowNoZeroIdx = nCol - 1
                            ' LensComboTextforGrid fills backColor ByRef, and it is applied to
                            ' this cell before the next lens overwrites it.
                            arrValues(nCol) = LensComboTextforGrid(nRow, nTypeCamTube, nLensLowNoZeroIdx, nLensLowType, nConfig, backColor)
                            grdLensCombo.Item(nCol, nRow).Style.BackColor = backColor
                        End If

                    Next
                    .HeaderCell.Value = szRowHeader
                    .SetValues(arrValues)
                End With
            Next
        End With
        ' Mono applies neither AutoSizeRowsMode nor the header auto-size here, counts no lines that wrap
        ' in their column, and paints 4 px short of them.
        Dim nHeight As Integer
        ' After the built-in auto-size calls, each header and row height is raised to the tallest
        ' wrapped text measured by GridCellWrappedHeight, plus 4. Math.Max ensures a height is
        ' never lowered below what auto-size set. For example, a header wrapping to three 15 px
        ' lines with 4 px padding measures 49 and is set to 53.
        grdLensCombo.AutoResizeColumnHeadersHeight()
        grdLensCombo.AutoResizeRowHeadersWidth(DataGridViewRowHeadersWidthSizeMode.AutoSizeToAllHeaders)
        grdLensCombo.AutoResizeRows()
        nHeight = grdLensCombo.ColumnHeadersHeight
        For Each tCol As DataGridViewColumn In grdLensCombo.Columns
            nHeight = Math.Max(nHeight, GridCellWrappedHeight(tCol.HeaderCell))
        Next
        grdLensCombo.ColumnHeadersHeight = nHeight + 4
        ' Each row starts from its own current height, so rows are sized independently of each
        ' other and of the header.
        For Each tRow As DataGridViewRow In grdLensCombo.Rows
            nHeight = tRow.Height
            For Each tCell As DataGridViewCell In tRow.Cells
                nHeight = Math.Max(nHeight, GridCellWrappedHeight(tCell))
            Next
            tRow.Height = nHeight + 4
        Next
    End Sub

    ''' <summary>Height of a grid cell's text wrapped at its column's width, padding included.</summary>
    Private Function GridCellWrappedHeight(tCell As DataGridViewCell) As Integer
        Dim tStyle As DataGridViewCellStyle = tCell.InheritedStyle
        Dim tSize As New System.Drawing.Size(tCell.OwningColumn.Width - tStyle.Padding.Horizontal, 0)
        Return TextRenderer.MeasureText(CStr(tCell.Value), tStyle.Font, tSize, TextFormatFlags.WordBreak).Height + tStyle.Padding.Vertical
    End Function

    ''' <summary>
    ''' Colours one grid cell. It returns White when the FOV size row is switched off. Otherwise the
    ''' current sensor's key dimension is divided by the magnification and compared with the
    ''' record's limits by SelSysDataSensorVigChkColour. For zoom, the low-end magnification is
    ''' used, which gives the widest field. For example, an 11 mm key dimension at 0.5x becomes 22
    ''' mm, and against a 20 mm maximum FOV the cell turns Salmon.
    ''' </summary>
    Private Function GridLensComboBackColor(tLensData As Lenses.LensData, nConfigType As SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_ZOOM, colorDef As System.Drawing.Color) As System.Drawing.Color
        Dim sSensorDia As Single
        Dim sSensorHeight As Single
        Dim sSensorWidth As Single
        Dim sSensorKeyDimFov As Single
        Dim sFOV As Single
        Dim sFOVCoax As Single
        Dim sMag As Single
        Dim nSel As Integer
        Dim sKeyDimFOV As Single

        '   exit if not displaying vignetted colours in FOV size row
        If Not DisplayDataTypeGet(MIVANEX_SETUP_DISPLAY_DATA.B05_SENSOR_FOV_SIZE) Then
            Return System.Drawing.Color.White
        End If

        SelSysDataSensorDims(True, ValteLixConsts.SpecImgSize.enSIS_a_Cust, sSensorHeight, sSensorWidth, sSensorDia)
        sSensorKeyDimFov = SelSysDataSensorKeyDim(sSensorHeight, sSensorWidth, sSensorDia)

        ' If the zoom type matches neither case, sMag stays 0 and the key FOV is 0, so the colour
        ' check compares 0 with the limits.
        Select Case nConfigType
            Case SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_ZOOM.FIXED
                sMag = 1 / Math.Abs(Lenses.CalcMagAfocal(tLensData))

            Case SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_ZOOM.ZOOM7, _
                SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_ZOOM.ZOOM12
                nSel = nConfigType - 1
                sMag = 1 / tLensData.tAfocalMivanex.sMagLo(nSel)

        End Select

        sFOV = SelSysDataSensorFOVMax(tLensData, nConfigType)
        sFOVCoax = SelSysDataSensorFOVMaxCoax(tLensData, nConfigType)

        sKeyDimFOV = sSensorKeyDimFov * sMag

        Return SelSysDataSensorVigChkColour(sKeyDimFOV, sFOV, sFOVCoax, colorDef)

    End Function

    '=====================SELECTED SYSTEM Display==================================
    Public Sub GridSelSysSetupRowsContent(ByVal grdSelSystem As DataGridView, ByVal bFirstSetup As Boolean, ByVal bShowStandardSensors As Boolean, _
        ByRef sMagCurr As Single, ByRef sFWDCurr As Single)
        '========================================================================================
        '== MivanexUserLensSelection;GridSelSysResults      May 28, 2013
        '========================================================================================
        Dim nRowResize As Integer
        Dim dataSel As Lenses.LensData
        Dim i As Integer
        Dim nCol As Integer 'includes title col
        Dim nRow As Integer = 1
        i = 0
        nCol = 3
        Dim nFirstRow As Integer
        Dim szColName As String

        Dim szTextForCell2(4, 2) As String
        ' SelSysData also fills dataSel ByRef with the lens record of the current combination. The
        ' sensor rows below read that record, so this call must come first.
        szTextForCell2 = SelSysData(dataSel, sMagCurr, sFWDCurr) '5 rows, 3 cols

        Dim szTextForCell(nCol) As String
        Dim szTextForBlank(nCol) As String
        Dim nLastRow As Integer
        Dim arrSensors() As ValteLixConsts.SpecImgSize
        ' These arrays start all light blue. SelSysDataSensor rewrites entries 1 to 3 in place
        ' with each row's vignetting colour, so a row reuses what the previous row left there,
        ' while entry 0 stays light blue.
        Dim backColorForCell() As System.Drawing.Color = {SystemMivanexConfiguration.MIVANEX_BLUE_LITE, SystemMivanexConfiguration.MIVANEX_BLUE_LITE, _
                                                          SystemMivanexConfiguration.MIVANEX_BLUE_LITE, SystemMivanexConfiguration.MIVANEX_BLUE_LITE}
        Dim backColorForBlank() As System.Drawing.Color = {System.Drawing.Color.FloralWhite, System.Drawing.Color.FloralWhite, _
                                                           System.Drawing.Color.FloralWhite, System.Drawing.Color.FloralWhite}

        'clear all existing columns only once non- data columns
        With grdSelSystem
            .ColumnHeadersDefaultCellStyle.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter

            With .Columns
                ' Columns are only added when missing, so on later calls the headers keep their
                ' first text. Titles come from the first index of szTextForCell2, where second
                ' index 0 holds each config's title.
                For i = 0 To nCol
                    szTextForCell(i) = szTextForCell2(i, 0)
                    If .Count <= i Then
                        szColName = "colSelSys" & CStr(i)

                        .Add(szColName, szTextForCell(i))
                    End If
                Next
            End With

            'update data for actual sensor setup:chip type
            'first col only header

            'Delete all rows
            With .Rows
                If bFirstSetup Then .Clear()

                For i = 0 To nCol
                    szTextForCell(i) = szTextForCell2(i, 1)
                Next
                'update data for actual sensor setup: dimensions, FOV
                GridSelSysSetupRowContent(grdSelSystem, bFirstSetup, 0, szTextForCell, backColorForCell)
                nRow = 1
                ' The current user sensor goes in row 1; the enSIS_a_Cust argument is not read
                ' because bCurrentSensor is True.
                szTextForCell = SelSysDataSensor(True, ValteLixConsts.SpecImgSize.enSIS_a_Cust, dataSel, backColorForCell)
                GridSelSysSetupRowContent(grdSelSystem, bFirstSetup, nRow, szTextForCell, backColorForCell)

                'create title of first row in table for mivanex stnd sensors
                nRow = nRow + 1
                GridSelSysSetupRowContent(grdSelSystem, bFirstSetup, nRow, szTextForBlank, backColorForBlank)
                nFirstRow = nRow
                ' The spacer row is set to 5 px and skipped by the resize loop below, so it stays
                ' thin.
                .Item(nRow).Height = 5

                'update data for mivanex stnd sensors: dimensions, FOV
                'add setup for mivanex stnd sensors
                If bShowStandardSensors Then
                    Dim nMax As Integer
                    ' Eight standard sizes from smallest to largest, the same list that
                    ' SelSysDataConfigFOV_SensorList returns.
                    ReDim arrSensors(7)  'lowest to highest
                    '-------- cam adapter options
                    arrSensors(0) = ValteLixConsts.SpecImgSize.enSIS_h_0_25
                    arrSensors(1) = ValteLixConsts.SpecImgSize.enSIS_b_0_333
                    arrSensors(2) = ValteLixConsts.SpecImgSize.enSIS_c_0_5
                    arrSensors(3) = ValteLixConsts.SpecImgSize.enSIS_e_0_666
                    arrSensors(4) = ValteLixConsts.SpecImgSize.enSIS_f_1_0
                    arrSensors(5) = ValteLixConsts.SpecImgSize.enSIS_i_1_333
                    arrSensors(6) = ValteLixConsts.SpecImgSize.enSIS_n_APS_C
                    arrSensors(7) = ValteLixConsts.SpecImgSize.enSIS_g_35mm

                    nMax = arrSensors.Length - 1
                    For i = 0 To nMax
                        nRow = nRow + 1
                        szTextForCell = SelSysDataSensor(False, arrSensors(i), dataSel, backColorForCell)
                        GridSelSysSetupRowContent(grdSelSystem, bFirstSetup, nRow, szTextForCell, backColorForCell)
                    Next
                End If

            End With
            'Do not allow the user to edit any cell
            grdSelSystem.ReadOnly = True
            grdSelSystem.SelectionMode = DataGridViewSelectionMode.RowHeaderSelect
            grdSelSystem.DefaultCellStyle.SelectionBackColor = System.Drawing.Color.Black
            grdSelSystem.DefaultCellStyle.SelectionForeColor = System.Drawing.Color.White

            nLastRow = nRow
            ' Rows 0 through the last written row are auto-sized, except the spacer. With standard
            ' sensors off, the last row is 2.
            For nRowResize = 0 To nLastRow
                If nRowResize <> nFirstRow Then
                    grdSelSystem.AutoResizeRow(nRowResize)
                End If

            Next

        End With

    End Sub

    ''' <summary>
    ''' Writes one row of four cells and their back colours. With bFirstSetup it appends a row first
    ''' and expects that row to land at nRow, so calls must come in row order on a cleared grid.
    ''' Without bFirstSetup the row must already exist. szTextForCell needs at least four entries,
    ''' and backColor needs four colours.
    ''' </summary>
    Private Sub GridSelSysSetupRowContent(ByVal grdSelSystem As DataGridView, ByVal bFirstSetup As Boolean, ByRef nRow As Integer, ByVal szTextForCell() As String, ByVal backColor() As System.Drawing.Color)
        Dim i As Integer
        Dim nCol As Integer

        nCol = 3
        'create new row for the lens combo info
        With grdSelSystem.Rows
            If bFirstSetup Then .Add()

            With .Item(nRow)
                .DefaultCellStyle.WrapMode = DataGridViewTriState.True
                .DefaultCellStyle.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
                'store data into the cells
                .SetValues(szTextForCell)
            End With

            'Set background colour of cell to indicate if vignetted or unobstructed
            For i = 0 To nCol
                grdSelSystem.Item(i, nRow).Style.BackColor = backColor(i)
            Next
        End With
    End Sub

    ''' <summary>
    ''' Returns five strings for one sensor: 0 is the sensor title, 1 the fixed config, 2 zoom 7:1
    ''' and 3 zoom 12.5:1; entry 4 is not set. Each config text is a vignetting verdict followed by
    ''' the object-side size, which is the sensor dimension divided by magnification. backColour
    ''' entries 1 to 3 are overwritten with the matching verdict colour, and entry 0 is left alone.
    ''' </summary>
    Private Function SelSysDataSensor(bCurrentSensor As Boolean, nSensor As ValteLixConsts.SpecImgSize, tLensData As Lenses.LensData, ByRef backColour() As System.Drawing.Color) As String()
        '========================================================================================
        '== MivanexUserLensSelect;SelSysDataItems     May 8, 2013
        '--- Mivanex system overview line items for overview grid
        '   standard (ref dim) sensor or current (user entered) sensor
        '========================================================================================
        Dim arrValues(4) As String
        Dim sFOV As Single
        Dim sFOVMax As Single
        Dim sFOVMaxCoax As Single
        '---------------
        'background color for the FOV line
        Dim colorBack As System.Drawing.Color

        Dim nSel As Integer
        Dim sMag As Single

        Dim szSensorTitle As String
        Dim sSensorDia As Single
        Dim sSensorHeight As Single
        Dim sSensorWidth As Single
        Dim sSensorKeyDimFov As Single

        colorBack = SystemMivanexConfiguration.MIVANEX_BLUE_LITE
        SelSysDataSensorDims(bCurrentSensor, nSensor, sSensorHeight, sSensorWidth, sSensorDia)

        sSensorKeyDimFov = SelSysDataSensorKeyDim(sSensorHeight, sSensorWidth, sSensorDia)

        szSensorTitle = SelSysDataSensorTitle(bCurrentSensor, nSensor, sSensorHeight, sSensorWidth)
        arrValues(0) = szSensorTitle

        'column value for fixed focus lenses
        sMag = 1 / Math.Abs(Lenses.CalcMagAfocal(tLensData))

        sFOVMax = SelSysDataSensorFOVMax(tLensData, SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_ZOOM.FIXED)
        sFOVMaxCoax = SelSysDataSensorFOVMaxCoax(tLensData, SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_ZOOM.FIXED)
        ' sMag is the inverse of the absolute fixed magnification, so a 2x system maps a 4.8 mm
        ' key dimension to a 2.4 mm field.
        sFOV = sSensorKeyDimFov * sMag
        arrValues(1) = SelSysDataSensorVigChk(sFOV, sFOVMax, sFOVMaxCoax) & vbNewLine
        'add effective data for sensor
        If Not Requirements.ReqsGetSpecImgIsLineScan() Then
            arrValues(1) = arrValues(1) & formatLength(sSensorHeight * sMag, "x") & _
                        formatLength(sSensorWidth * sMag, "mm")
        Else
            arrValues(1) = arrValues(1) & formatLength(sSensorWidth * sMag, "mm")
        End If
        'set background colour - 'so drawn around
        backColour(1) = SelSysDataSensorVigChkColour(sFOV, sFOVMax, sFOVMaxCoax, colorBack)

        'lowest and highest mag
        nSel = 0
        ' In this function, zoom index 0 is the 7:1 range and index 1 is the 12.5:1 range,
        ' matching the FOV limits requested with ZOOM7 and ZOOM12. The verdict and colour use the
        ' low-magnification end, the widest field; the high-magnification size appears only in the
        ' text after " : ".
        sMag = 1 / tLensData.tAfocalMivanex.sMagLo(nSel)
        Dim sMagHi As Single = 1 / tLensData.tAfocalMivanex.sMagHi(nSel)
        sFOVMax = SelSysDataSensorFOVMax(tLensData, SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_ZOOM.ZOOM7)
        sFOVMaxCoax = SelSysDataSensorFOVMaxCoax(tLensData, SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_ZOOM.ZOOM7)
        sFOV = sSensorKeyDimFov * sMag
        arrValues(2) = SelSysDataSensorVigChk(sFOV, sFOVMax, sFOVMaxCoax) & vbNewLine

        'add effective data for sensor
        If Not Requirements.ReqsGetSpecImgIsLineScan() Then
            arrValues(2) = arrValues(2) & formatLength(sSensorHeight * sMag, "x") & _
                        formatLength(sSensorWidth * sMag, "mm : ") & _
                        formatLength(sSensorHeight * sMagHi, "x") & _
                        formatLength(sSensorWidth * sMagHi, "mm")
        Else
            arrValues(2) = arrValues(2) & formatLength(sSensorWidth * sMag, "mm : ") & _
            formatLength(sSensorWidth * sMagHi, "mm")
        End If


        backColour(2) = SelSysDataSensorVigChkColour(sFOV, sFOVMax, sFOVMaxCoax, colorBack)

        ' The index moves to 1 for the 12.5:1 range, and sMag, sMagHi and both limits are
        ' recomputed, so no value from the 7:1 pass carries into this column.
        nSel = nSel + 1
        sMag = 1 / tLensData.tAfocalMivanex.sMagLo(nSel)
        sMagHi = 1 / tLensData.tAfocalMivanex.sMagHi(nSel)
        sFOVMax = SelSysDataSensorFOVMax(tLensData, SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_ZOOM.ZOOM12)
        sFOVMaxCoax = SelSysDataSensorFOVMaxCoax(tLensData, SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_ZOOM.ZOOM12)
        sFOV = sSensorKeyDimFov * sMag
        arrValues(3) = SelSysDataSensorVigChk(sFOV, sFOVMax, sFOVMaxCoax) & vbNewLine

        'add effective data for sensor
        If Not Requirements.ReqsGetSpecImgIsLineScan() Then
            arrValues(3) = arrValues(3) & formatLength(sSensorHeight * sMag, "x") & _
                        formatLength(sSensorWidth * sMag, "mm : ") & _
                        formatLength(sSensorHeight * sMagHi, "x") & _
                        formatLength(sSensorWidth * sMagHi, "mm")
        Else
            arrValues(3) = arrValues(3) & formatLength(sSensorWidth * sMag, "mm : ") & _
                formatLength(sSensorWidth * sMagHi, "mm")
        End If
        backColour(3) = SelSysDataSensorVigChkColour(sFOV, sFOVMax, sFOVMaxCoax, colorBack)
        Return arrValues
    End Function

    ''' <summary>
    ''' Picks the sensor dimension that FOV limits are compared with. For area scan it is the
    ''' diagonal, height or width chosen by ObjSizeDimTypeGet; for line scan it is the width. If the
    ''' stored dimension type matches none of the three cases, the function falls through and
    ''' returns the Single default, 0.
    ''' </summary>
    Private Function SelSysDataSensorKeyDim(sSensorHeight As Single, sSensorWidth As Single, sSensorDia As Single) As Single
        '========================================================================================
        '== MivanexUserLensSelect;SelSysDataSensorKeyDim        May 8, 2013
        '--- returns key dimension of image sensor for the set dimension ie height, width or diagonal
        '========================================================================================
        If Not Requirements.ReqsGetSpecImgIsLineScan() Then
            Select Case ObjSizeDimTypeGet()
                Case ValteLixConsts.SpecObjSizeDim.enSOS_dia
                    Return sSensorDia
                Case ValteLixConsts.SpecObjSizeDim.enSOS_height
                    Return sSensorHeight
                Case ValteLixConsts.SpecObjSizeDim.enSOS_width
                    Return sSensorWidth
            End Select
        Else
            Return sSensorWidth
        End If
    End Function

    ''' <summary>
    ''' For the current sensor, a named standard size gives its name plus dimensions. A custom size
    ''' gives the camera name when camera data is in use, otherwise "custom sensor" or "custom line
    ''' sensor", followed by dimensions; line scan shows the width alone. A standard-sensor row gets
    ''' "FOV for" and the short name. The ByRef sizes are only read, never changed.
    ''' </summary>
    Private Function SelSysDataSensorTitle(bCurrentSensor As Boolean, nSensor As ValteLixConsts.SpecImgSize, ByRef sSensorHeight As Single, ByRef sSensorWidth As Single) As String
        '========================================================================================
        '== MivanexUserLensSelect;SelSysDataSensorTitle        May 8, 2013
        '--- Title for specific sensor ie. actual user entered or standard sensor size
        '========================================================================================
        Dim szReturn As String

        szReturn = ""
        If bCurrentSensor Then
            If Requirements.ReqsGetSpecImgSizeType() <> ValteLixConsts.SpecImgSize.enSIS_a_Cust Then
                'this assumes data input with drop down boxes
                szReturn = "FOV: " & ValteLixConsts.GetNameSpecImgSize(Requirements.ReqsGetSpecImgSizeType()) & vbNewLine
                If Not Requirements.ReqsGetSpecImgIsLineScan() Then
                    szReturn = szReturn & "sensor size: " & _
                    formatLength(sSensorHeight, "x") & _
                    formatLength(sSensorWidth, "mm")
                Else
                    szReturn = szReturn & "sensor width: " & formatLength(sSensorWidth, "mm")
                End If
            Else
                szReturn = "FOV: "
                If Requirements.ReqsGetCD_UseCameraData() Then
                    szReturn = szReturn & Requirements.GetCD_CameraName()
                Else
                    If (Not Requirements.ReqsGetSpecImgIsLineScan()) Then
                        szReturn = szReturn & "custom sensor"
                    Else
                        szReturn = szReturn & "custom line sensor"
                    End If
                End If
                szReturn = szReturn & vbNewLine
                If Not Requirements.ReqsGetSpecImgIsLineScan() Then
                    szReturn = szReturn & "sensor size: " & _
                                formatLength(sSensorHeight, "x") & _
                                formatLength(sSensorWidth, "mm")
                Else
                    szReturn = szReturn & "sensor width: " & formatLength(sSensorWidth, "mm")
                End If
            End If
        Else
            szReturn = "FOV for " & ValteLixConsts.GetNameSpecImgSizeShort(nSensor)
        End If

        Return szReturn
    End Function

    ''' <summary>
    ''' With bCurrentSensor True, the user's sensor comes from PrintData.getSensorDims. When the
    ''' height is 0, the diagonal equals the width; otherwise the diagonal is the Pythagorean sum,
    ''' so 6.4 and 4.8 give 8.0. For a standard size, three values are fetched with indexes 0, 1 and
    ''' 2, and each is passed through Calcs.CnvHalfHeightToDispSize.
    ''' </summary>
    Private Sub SelSysDataSensorDims(bCurrentSensor As Boolean, nSensor As ValteLixConsts.SpecImgSize, ByRef sSensorHeight As Single, ByRef sSensorWidth As Single, ByRef sSensorDia As Single)
        '========================================================================================
        '== MivanexUserLensSelect;SelSysDataSensorDims          May 8, 2013
        '--- returns dimensions of standard/current sensor in variables sSensorxxx
        '   for current sensor values are based on image param setup
        '========================================================================================
        Dim sHeight As Single
        Dim sWidth As Single

        If bCurrentSensor Then
            PrintData.getSensorDims(sWidth, sHeight)
            'Line scan - only display horiz value for line scan
            If sHeight = 0 Then
                sSensorHeight = sHeight
                sSensorWidth = sWidth
                sSensorDia = sSensorWidth
            Else
                sSensorHeight = sWidth
                sSensorWidth = sHeight
                sSensorDia = Math.Sqrt(sSensorHeight ^ 2 + sSensorWidth ^ 2)
            End If

        Else 'use std sensor size
            ' divide by two to get a size result (half)
            sSensorHeight = Requirements.GetSpecImgSizeStandardForDisplay(CInt(nSensor), 0)
            sSensorHeight = Calcs.CnvHalfHeightToDispSize(sSensorHeight)
            sSensorWidth = Requirements.GetSpecImgSizeStandardForDisplay(CInt(nSensor), 1)
            sSensorWidth = Calcs.CnvHalfHeightToDispSize(sSensorWidth)
            sSensorDia = Requirements.GetSpecImgSizeStandardForDisplay(CInt(nSensor), 2)
            sSensorDia = Calcs.CnvHalfHeightToDispSize(sSensorDia)
        End If
    End Sub

    ''' <summary>
    ''' A config value of 0 reads the single sObjSz. Zoom types read sObjSzZ at type minus one, the
    ''' same index the magnification and coax arrays use.
    ''' </summary>
    Private Function SelSysDataSensorFOVMax(tLensData As Lenses.LensData, nConfigTypeMag As SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_ZOOM) As Single
        Dim nSel As Integer
        nSel = nConfigTypeMag - 1

        If nConfigTypeMag = 0 Then
            Return tLensData.tAfocalMivanex.sObjSz
        Else
            Return tLensData.tAfocalMivanex.sObjSzZ(nSel)
        End If
    End Function
    ''' <summary>
    ''' The coax limit for value 0 is the numeric sObjSzCoax. Zoom entries are stored as text: "NR"
    ''' in any letter case returns 19, and other text goes through Convert.ToSingle. That call reads
    ''' with the current culture and throws FormatException on non-numeric text.
    ''' </summary>
    Private Function SelSysDataSensorFOVMaxCoax(tLensData As Lenses.LensData, nConfigTypeMag As SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_ZOOM) As Single
        Dim nSel As Integer
        Dim szData As String
        nSel = nConfigTypeMag - 1

        If nConfigTypeMag = 0 Then
            Return tLensData.tAfocalMivanex.sObjSzCoax
        Else
            szData = tLensData.tAfocalMivanex.szObjSzCoaxZ(nSel).ToUpper
            If szData = "NR" Then
                Return 19
            Else
                Return Convert.ToSingle(tLensData.tAfocalMivanex.szObjSzCoaxZ(nSel))
            End If
        End If
    End Function

    ''' <summary>
    ''' The overall limit is checked first, so "FOV is vignetted" wins when both limits are
    ''' exceeded. The coax check applies only when the coax limit is positive, so a limit of 0 or
    ''' less places no coax restriction. With limits 20 and 15: 22 is vignetted, 17 is coax
    ''' vignetted and 12 is unobstructed.
    ''' </summary>
    Private Function SelSysDataSensorVigChk(sSensorKeyDimFov As Single, sDiaFOVMax As Single, sDiaFOVMaxCoax As Single) As String
        '========================================================================================
        '== MivanexUserLensSelect;SelSysDataSensorVigChk        May 8, 2013
        '--- According to args, return string indicating whether FOV of specific sensor is vignetted
        '========================================================================================
        If sSensorKeyDimFov > sDiaFOVMax Then
            Return "FOV is vignetted"
        Else
            If sDiaFOVMaxCoax > 0 And sSensorKeyDimFov > sDiaFOVMaxCoax Then
                Return "Coax FOV is vignetted"
            Else
                Return "FOV is unobstructed"
            End If
        End If

    End Function

    ''' <summary>
    ''' Makes the same decision as SelSysDataSensorVigChk but returns Salmon, PeachPuff or colorDef.
    ''' The two must change together so that verdict text and cell colour agree.
    ''' </summary>
    Private Function SelSysDataSensorVigChkColour(sSensorKeyDimFov As Single, sDiaFOVMax As Single, sDiaFOVMaxCoax As Single, colorDef As System.Drawing.Color) As System.Drawing.Color
        '========================================================================================
        '== MivanexUserLensSelect;SelSysDataSensorVigChk        May 8, 2013
        '--- According to args, return colour indicating whether FOV of specific sensor is vignetted
        '========================================================================================
        If sSensorKeyDimFov > sDiaFOVMax Then
            Return System.Drawing.Color.Salmon
        Else
            If sDiaFOVMaxCoax > 0 And sSensorKeyDimFov > sDiaFOVMaxCoax Then
                Return System.Drawing.Color.PeachPuff
            Else
                Return colorDef
            End If
        End If

    End Function

#Region "grid lens combo text"

    ''' <summary>
    ''' Header text for grid column nCol, which is lens nCol-1. It starts with the lens caption,
    ''' adds one line per switched-on A-item in enum order, then "lo mag : hi mag" for zoom configs.
    ''' The max FOV items need lens data, which comes from the combination of this lens with tube
    ''' row 0 of the current tube type.
    ''' </summary>
    Private Function HeaderTextColforGrid(nCompTypeRow As SystemMivanex.MIVANEX_SETUP_TYPE_ROW_CAM_TUBE, nCol As Integer, nCompTypeCol As MIVANEX_SETUP_TYPE_COL_LENS_LOWER, nConfigTypeMag As SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_ZOOM) As String
        Dim nLensNo As Integer
        Dim tCompDataLL As TempLensDataMivanexComp
        Dim szSysPartNos As String
        Dim tLensData As Lenses.LensData
        Dim szDescription As String
        Dim nItem As MIVANEX_SETUP_DISPLAY_DATA

        nLensNo = nCol - 1

        'data for lower lens component
        tCompDataLL = MivanexCompLensLower(nCompTypeCol, nLensNo)

        'data for system used in col
        szSysPartNos = LensComboPartNos(0, nCompTypeRow, nLensNo, nCompTypeCol)
        tLensData = Lenses.LensGetByCode(szSysPartNos)
        'start with lower lens name/caption
        szDescription = tCompDataLL.szCaptionLO

        ' A01 to A05 are enum values 0 to 4; B-items are not added to headers.
        For nItem = MIVANEX_SETUP_DISPLAY_DATA.A01_PARTNOS To MIVANEX_SETUP_DISPLAY_DATA.A05_MAX_FOV_OBJ_COAX
            If DisplayDataTypeGet(nItem) Then
                szDescription = szDescription & vbNewLine & _
                        HeaderTextColforGridItem(nItem, tCompDataLL, tLensData, nConfigTypeMag)
            End If

        Next

        If nConfigTypeMag <> SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_ZOOM.FIXED Then
            szDescription = szDescription & vbNewLine & "lo mag : hi mag"
        End If


        Return szDescription
    End Function

    ''' <summary>
    ''' Formats one A-item for a header or overview. The max FOV items read the fixed value, or the
    ''' zoom entry at type minus one. B-items return an empty string. For a zoom coax value of "NR"
    ''' (after upper-casing and trimming), the text becomes "Coax not recommended" without the "Max
    ''' Coax FOV" prefix.
    ''' </summary>
    Private Function HeaderTextColforGridItem(nOption As MIVANEX_SETUP_DISPLAY_DATA, _
                                        tCompData As TempLensDataMivanexComp, _
                                      tLensData As Lenses.LensData, _
                                      nConfigTypeMag As SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_ZOOM) As String
        Dim szReturn As String = ""
        Dim nIdx As Integer
        Dim szPartNoIn As String
        Dim szFOVCoax As String

        Select Case nOption
            Case MIVANEX_SETUP_DISPLAY_DATA.A01_PARTNOS
                szPartNoIn = Customisation.CustomPartNos_UIOnly(tCompData.szPartNos)
                szReturn = szReturn & szPartNoIn

            Case MIVANEX_SETUP_DISPLAY_DATA.A02_WD
                szReturn = szReturn & "WD: " & Format(tCompData.sWD, FMT_WD) & "mm"

            Case MIVANEX_SETUP_DISPLAY_DATA.A03_EFL
                szReturn = szReturn & "EFL: " & Format(tCompData.sEFL, FMT_EFL) & "mm"

            Case MIVANEX_SETUP_DISPLAY_DATA.A04_MAX_FOV_OBJ
                If nConfigTypeMag = SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_ZOOM.FIXED Then
                    szReturn = szReturn & formatDistance("Max FOV: ", tLensData.tAfocalMivanex.sObjSz)
                Else
                    nIdx = nConfigTypeMag - 1
                    szReturn = szReturn & formatDistance("Max FOV: ", tLensData.tAfocalMivanex.sObjSzZ(nIdx))
                End If

            Case MIVANEX_SETUP_DISPLAY_DATA.A05_MAX_FOV_OBJ_COAX
                If nConfigTypeMag = SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_ZOOM.FIXED Then
                    szReturn = szReturn & formatDistance("Max Coax FOV: ", tLensData.tAfocalMivanex.sObjSzCoax)
                Else
                    nIdx = nConfigTypeMag - 1
                    szFOVCoax = tLensData.tAfocalMivanex.szObjSzCoaxZ(nIdx).ToUpper.Trim
                    If szFOVCoax = "NR" Then
                        szFOVCoax = szFOVCoax.Replace("NR", "Coax not recommended")
                        szReturn = szReturn & szFOVCoax
                    Else
                        ' Any other coax text is converted with CSng, which throws
                        ' InvalidCastException for non-numeric text.
                        szReturn = szReturn & formatDistance("Max Coax FOV: ", CSng(tLensData.tAfocalMivanex.szObjSzCoaxZ(nIdx)))
                    End If

                End If


        End Select

        Return szReturn

    End Function

    ''' <summary>
    ''' Row header for tube nRow: the caption, then the part number and EFL when those items are
    ''' switched on. WD and the FOV items have empty cases, so switching them on adds nothing to row
    ''' headers.
    ''' </summary>
    Private Function HeaderTextRowforGrid(nRow As Integer, nCompTypeRow As MIVANEX_SETUP_TYPE_ROW_CAM_TUBE, nCompTypeCol As MIVANEX_SETUP_TYPE_COL_LENS_LOWER, nConfigTypeMag As SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_ZOOM) As String
        Dim nLensNo As Integer
        Dim tCompData As TempLensDataMivanexComp
        Dim szDescription As String
        Dim nItem As MIVANEX_SETUP_DISPLAY_DATA
        Dim szPartNoIn As String

        nLensNo = nRow

        'data for camera tube component
        tCompData = MivanexCompCamTube(nCompTypeRow, nLensNo)
        'start with camera tube name/caption
        szDescription = tCompData.szCaptionLO

        For nItem = MIVANEX_SETUP_DISPLAY_DATA.A01_PARTNOS To MIVANEX_SETUP_DISPLAY_DATA.A05_MAX_FOV_OBJ_COAX
            If DisplayDataTypeGet(nItem) Then

                Select Case nItem
                    Case MIVANEX_SETUP_DISPLAY_DATA.A01_PARTNOS
                        szPartNoIn = Customisation.CustomPartNos_UIOnly(tCompData.szPartNos)
                        szDescription = szDescription & vbNewLine & szPartNoIn
                    Case MIVANEX_SETUP_DISPLAY_DATA.A02_WD
                    Case MIVANEX_SETUP_DISPLAY_DATA.A03_EFL
                        szDescription = szDescription & vbNewLine & "EFL: " & Format(tCompData.sEFL, FMT_EFL) & "mm"
                    Case MIVANEX_SETUP_DISPLAY_DATA.A04_MAX_FOV_OBJ
                    Case MIVANEX_SETUP_DISPLAY_DATA.A05_MAX_FOV_OBJ_COAX

                End Select

            End If
        Next
        Return szDescription
    End Function

    ''' <summary>
    ''' Values of 10 and above print as whole numbers; values below 10 get one to three decimals.
    ''' 12.6 gives "13mm", 3.25 gives "3.25mm" and 3.2 gives "3.2mm".
    ''' </summary>
    Private Function formatDistance(szPrefix As String, sValue As Single) As String
        Dim szReturn As String
        Dim szFmt As String
        szReturn = szPrefix
        If sValue >= 10 Then
            'no decimals
            szFmt = "0mm"
        Else
            szFmt = "0.0##mm"
        End If
        szReturn = szReturn & Format(sValue, szFmt)
        Return szReturn
    End Function

    ''' <summary>
    ''' Uses the same threshold of 10, but with exactly one decimal below it, then appends the
    ''' suffix. 12.6 with "x" gives "13x" and 4.26 with "mm" gives "4.3mm". Callers build "h x w"
    ''' strings by chaining two calls.
    ''' </summary>
    Private Function formatLength(sValue As Single, szPostFix As String) As String
        Dim szReturn As String
        Dim szFmt As String
        szReturn = ""
        If sValue >= 10 Then
            'no decimals
            szFmt = "0"
        Else
            szFmt = "0.0"
        End If
        szReturn = szReturn & Format(sValue, szFmt) & szPostFix
        Return szReturn
    End Function

    ''' <summary>
    ''' Cell text and colour for tube nRow and lens nComp, both zero-based. LensComboText is called
    ''' with bShowAll False, so only switched-on B-items appear, one per line in enum order. This
    ''' matches the label lines that LensComboTextUnits writes in column 0. The back colour comes
    ''' from the FOV check, with White as the default.
    ''' </summary>
    Private Function LensComboTextforGrid(nRow As Integer, nCompTypeRow As MIVANEX_SETUP_TYPE_ROW_CAM_TUBE, nComp As Integer, nCompTypeCol As MIVANEX_SETUP_TYPE_COL_LENS_LOWER, _
                               nConfigTypeMag As SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_ZOOM, _
                               ByRef backColor As System.Drawing.Color) As String
        Dim szPartNos As String
        Dim tCompData As TempLensDataMivanexComp
        Dim tLensData As Lenses.LensData
        Dim szReturn As String
        Dim colorNormal As System.Drawing.Color

        szPartNos = LensComboPartNos(nRow, nCompTypeRow, nComp, nCompTypeCol)

        tCompData = MivanexCompLensLower(nCompTypeCol, nComp)

        tLensData = Lenses.LensGetByCode(szPartNos)
        szReturn = LensComboText(tCompData, tLensData, nConfigTypeMag, False)
        colorNormal = System.Drawing.Color.White
        backColor = GridLensComboBackColor(tLensData, nConfigTypeMag, colorNormal)

        Return szReturn
    End Function

#End Region

    ''' <summary>
    ''' Builds the five-entry overview line for the configuration held by
    ''' SystemMivanexConfiguration: 0 is the branch 1 overview, 1 the branch 1 data for its zoom
    ''' type, and 2 and 3 the same for branch 2; entry 4 is not set. Combination codes come from the
    ''' returned part numbers, while captions come from the returned item and type indexes, so both
    ''' must describe the same parts. If a branch's zoom type matches none of the three cases, its
    ''' data entry stays Nothing.
    ''' </summary>
    Public Function SelSysDataConfig() As String()
        '========================================================================================
        '== MivanexUserLensSelect;SelSysDataConfig
        '--- return an array of chart/table column cell data info
        '   a spreadsheet like line description 
        '========================================================================================
        Dim nItemLL As Integer
        Dim nConfigTypeLowerLens As MIVANEX_SETUP_TYPE_COL_LENS_LOWER
        Dim nItemCTBr1 As Integer
        Dim nConfigTypeCTBr1 As MIVANEX_SETUP_TYPE_ROW_CAM_TUBE
        Dim nItemCTBr2 As Integer
        Dim nConfigTypeCTBr2 As MIVANEX_SETUP_TYPE_ROW_CAM_TUBE
        Dim szCamTubeBr1 As String
        Dim szCamTubeBr2 As String
        Dim szSysPartNosBr1 As String
        Dim szSysPartNosBr2 As String
        Dim szLensLower As String
        Dim tCompDataCT As TempLensDataMivanexComp
        Dim tCompDataLL As TempLensDataMivanexComp
        '------------------------------------------------------
        '(spreadsheet line) col text
        '------------------------------------------------------
        Dim arrColItems(4) As String
        Dim nZoomTypeBr1 As SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_ZOOM
        Dim nZoomTypeBr2 As SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_ZOOM

        nZoomTypeBr1 = SystemMivanexConfiguration.ConfigTypeZoom(0)
        nZoomTypeBr2 = SystemMivanexConfiguration.ConfigTypeZoom(1)
        szCamTubeBr1 = ""
        szCamTubeBr2 = ""
        szLensLower = ""

        SystemMivanexConfiguration.GetCurrSysItems(szLensLower, nItemLL, nConfigTypeLowerLens, szCamTubeBr1, nItemCTBr1, nConfigTypeCTBr1, szCamTubeBr2, nItemCTBr2, nConfigTypeCTBr2)

        szSysPartNosBr1 = LensComboPartNos(szLensLower, szCamTubeBr1)
        szSysPartNosBr2 = LensComboPartNos(szLensLower, szCamTubeBr2)

        ' Three slots are allocated, but only 0 and 1 are used, one per branch.
        Dim tLensDataBr(2) As Lenses.LensData
        tLensDataBr(0) = Lenses.LensGetByCode(szSysPartNosBr1)
        tLensDataBr(1) = Lenses.LensGetByCode(szSysPartNosBr2)

        Dim szCamTubeBrX As String
        Dim szLensLowerBrX As String

        szCamTubeBrX = szCamTubeBr1 & " cam tube"
        szLensLowerBrX = szLensLower & " obj lens"
        tCompDataLL = MivanexCompLensLower(nConfigTypeLowerLens, nItemLL)
        tCompDataCT = MivanexCompCamTube(nConfigTypeCTBr1, nItemCTBr1)

        ' The magnification text is requested with prefix and suffix, upper-cased, and stripped of
        ' ":", so "Mag: 0.5x" appears as "MAG 0.5X". WD comes from the lower lens shared by both
        ' branches.
        arrColItems(0) = "Branch 1 Overview".ToUpper & vbNewLine & _
            tCompDataLL.szCaptionLO & ": " & Customisation.CustomPartNos_UIOnly(tCompDataLL.szPartNos) & vbNewLine & _
            tCompDataCT.szCaptionLO & ": " & Customisation.CustomPartNos_UIOnly(tCompDataCT.szPartNos) & vbNewLine & _
            vbNewLine & LensComboTextItem(tLensDataBr(0), SystemMivanex.MIVANEX_SETUP_DISPLAY_DATA.B03_MAG, nZoomTypeBr1, True, True).ToUpper.Replace(":", "") & vbNewLine & _
            HeaderTextColforGridItem(SystemMivanex.MIVANEX_SETUP_DISPLAY_DATA.A02_WD, tCompDataLL, tLensDataBr(0), nZoomTypeBr1)
        Select Case nZoomTypeBr1
            Case SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_ZOOM.FIXED
                arrColItems(1) = "Fixed Mag Config".ToUpper & vbNewLine & _
                LensComboText(tCompDataLL, tLensDataBr(0), nZoomTypeBr1, True)
            Case SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_ZOOM.ZOOM7
                arrColItems(1) = "Zoom 7 to 1".ToUpper & vbNewLine & _
                    LensComboText(tCompDataLL, tLensDataBr(0), nZoomTypeBr1, True)
            Case SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_ZOOM.ZOOM12
                arrColItems(1) = "Zoom 12.5 to 1".ToUpper & vbNewLine & _
                    LensComboText(tCompDataLL, tLensDataBr(0), nZoomTypeBr1, True)
        End Select

        szCamTubeBrX = szCamTubeBr2 & " cam tube"
        szLensLowerBrX = szLensLower & " obj lens"
        ' Only the tube changes for branch 2; tCompDataLL is shared by both branches.
        tCompDataCT = MivanexCompCamTube(nConfigTypeCTBr2, nItemCTBr2)

        arrColItems(2) = "Branch 2 Overview".ToUpper & vbNewLine & _
            tCompDataLL.szCaptionLO & ": " & Customisation.CustomPartNos_UIOnly(tCompDataLL.szPartNos) & vbNewLine & _
            tCompDataCT.szCaptionLO & ": " & Customisation.CustomPartNos_UIOnly(tCompDataCT.szPartNos) & vbNewLine & _
            vbNewLine & LensComboTextItem(tLensDataBr(1), SystemMivanex.MIVANEX_SETUP_DISPLAY_DATA.B03_MAG, nZoomTypeBr2, True, True).ToUpper.Replace(":", "") & vbNewLine & _
            HeaderTextColforGridItem(SystemMivanex.MIVANEX_SETUP_DISPLAY_DATA.A02_WD, tCompDataLL, tLensDataBr(1), nZoomTypeBr2)
        Select Case nZoomTypeBr2
            Case SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_ZOOM.FIXED
                arrColItems(3) = "Fixed Mag Config".ToUpper & vbNewLine & _
                LensComboText(tCompDataLL, tLensDataBr(1), nZoomTypeBr2, True)
            Case SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_ZOOM.ZOOM7
                arrColItems(3) = "Zoom 7 to 1".ToUpper & vbNewLine & _
                    LensComboText(tCompDataLL, tLensDataBr(1), nZoomTypeBr2, True)
            Case SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_ZOOM.ZOOM12
                arrColItems(3) = "Zoom 12.5 to 1".ToUpper & vbNewLine & _
                    LensComboText(tCompDataLL, tLensDataBr(1), nZoomTypeBr2, True)
        End Select

        Return arrColItems
    End Function

    ''' <summary>
    ''' Fills a 9 x 5 table. Row 0 is the current sensor and rows 1 to 8 are the standard sizes.
    ''' Column 0 holds sensor titles, column 1 branch 1's FOV text for its zoom type and column 2
    ''' branch 2's; column 3 is blanked and column 4 is not written.
    ''' </summary>
    Public Sub SelSysDataConfigFOV(ByRef szDataFovs(,) As String, ByRef backColorForFOVs(,) As System.Drawing.Color)
        '========================================================================================
        '== MivanexUserLensSelect;SelSysDataConfigFOV
        '--- return a 2d array (c8x5) for chart/table rows-cols
        '   row = sensor
        '   cell = branch/config fov descriptions
        '   values c0 and c2 are invalid - not used for specific values
        '   values c1=br1-A, c3=br2-A, c4=br2-A for A=current/adv config
        '   col=branch1/config val/branch2/config val
        'this differs from data in table1 and table2
        '========================================================================================
        Dim nItemLL As Integer
        Dim nConfigTypeLowerLens As MIVANEX_SETUP_TYPE_COL_LENS_LOWER
        Dim nItemCTBr1 As Integer
        Dim nConfigTypeCTBr1 As MIVANEX_SETUP_TYPE_ROW_CAM_TUBE
        Dim nItemCTBr2 As Integer
        Dim nConfigTypeCTBr2 As MIVANEX_SETUP_TYPE_ROW_CAM_TUBE
        Dim szCamTubeBr1 As String
        Dim szCamTubeBr2 As String
        Dim szSysPartNosBr1 As String
        Dim szSysPartNosBr2 As String
        Dim szLensLower As String
        '------------------------------------------------------
        'col text
        '------------------------------------------------------
        Dim arrColItems() As String
        Dim nZoomTypeBr1 As SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_ZOOM
        Dim nZoomTypeBr2 As SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_ZOOM

        Dim nConfigMax As Integer
        Dim nConfig As Integer
        Dim nSensorMax As Integer
        Dim nSys As Integer
        Dim i As Integer

        nZoomTypeBr1 = SystemMivanexConfiguration.ConfigTypeZoom(0)
        nZoomTypeBr2 = SystemMivanexConfiguration.ConfigTypeZoom(1)
        szCamTubeBr1 = ""
        szCamTubeBr2 = ""
        szLensLower = ""

        'current configuration lens, cam tube and lens zoom type data
        SystemMivanexConfiguration.GetCurrSysItems(szLensLower, nItemLL, nConfigTypeLowerLens, szCamTubeBr1, nItemCTBr1, nConfigTypeCTBr1, szCamTubeBr2, nItemCTBr2, nConfigTypeCTBr2)

        'full part nos
        szSysPartNosBr1 = LensComboPartNos(szLensLower, szCamTubeBr1)
        szSysPartNosBr2 = LensComboPartNos(szLensLower, szCamTubeBr2)
        'data on current system
        Dim tLensDataBr(2) As Lenses.LensData
        tLensDataBr(0) = Lenses.LensGetByCode(szSysPartNosBr1)
        tLensDataBr(1) = Lenses.LensGetByCode(szSysPartNosBr2)

        'background colors for text
        Dim arrBackColor_Config(3) As System.Drawing.Color
        arrBackColor_Config(0) = SystemMivanexConfiguration.MIVANEX_BLUE_LITE
        arrBackColor_Config(1) = SystemMivanexConfiguration.MIVANEX_BLUE_LITE
        arrBackColor_Config(2) = SystemMivanexConfiguration.MIVANEX_BLUE_LITE
        arrBackColor_Config(3) = SystemMivanexConfiguration.MIVANEX_BLUE_LITE

        '---------------------------------------------------
        '   first column has the stnd sensor titles for each row
        '---------------------------------------------------
        nConfig = 0
        nConfigMax = 3
        ReDim arrColItems(nConfigMax)
        '   get the 8 stnd sensor types
        Dim arrSensorList() As ValteLixConsts.SpecImgSize
        arrSensorList = SelSysDataConfigFOV_SensorList()
        nSensorMax = arrSensorList.Length - 1

        ' ReDim replaces both ByRef arrays, discarding whatever the caller passed in. The size
        ' follows the sensor list, so 8 entries give 9 rows.
        ReDim szDataFovs(nSensorMax + 1, 4)
        ReDim backColorForFOVs(nSensorMax + 1, 4)
        For nSys = 0 To 1
            ' SelSysDataSensor rewrites arrBackColor_Config on each call, and the colours are
            ' copied out straight away, so one colour array serves every row.
            arrColItems = SelSysDataSensor(True, ValteLixConsts.SpecImgSize.enSIS_a_Cust, tLensDataBr(nSys), arrBackColor_Config) 'output
            'copy to array first two cells arrColItems
            SelSysDataConfigCopy(nSys, 0, arrColItems, szDataFovs, arrBackColor_Config, backColorForFOVs)
            For i = 0 To nSensorMax
                arrColItems = SelSysDataSensor(False, arrSensorList(i), tLensDataBr(nSys), arrBackColor_Config) 'output
                'copy to array first two cells arrColItems
                SelSysDataConfigCopy(nSys, i + 1, arrColItems, szDataFovs, arrBackColor_Config, backColorForFOVs)
            Next
        Next
    End Sub

    ''' <summary>
    ''' A fixed list of eight standard sizes in ascending order. Its length sets the row count in
    ''' SelSysDataConfigFOV.
    ''' </summary>
    Private Function SelSysDataConfigFOV_SensorList() As ValteLixConsts.SpecImgSize()
        Dim arrSensors() As ValteLixConsts.SpecImgSize 'lowest to highest   
        ReDim arrSensors(7)
        '-------- cam adapter options
        arrSensors(0) = ValteLixConsts.SpecImgSize.enSIS_h_0_25
        arrSensors(1) = ValteLixConsts.SpecImgSize.enSIS_b_0_333
        arrSensors(2) = ValteLixConsts.SpecImgSize.enSIS_c_0_5
        arrSensors(3) = ValteLixConsts.SpecImgSize.enSIS_e_0_666
        arrSensors(4) = ValteLixConsts.SpecImgSize.enSIS_f_1_0
        arrSensors(5) = ValteLixConsts.SpecImgSize.enSIS_i_1_333
        arrSensors(6) = ValteLixConsts.SpecImgSize.enSIS_n_APS_C
        arrSensors(7) = ValteLixConsts.SpecImgSize.enSIS_g_35mm
        Return arrSensors
    End Function

    ''' <summary>
    ''' Copies one SelSysDataSensor result into row nSensor. The branch's zoom type plus one picks
    ''' the result column: fixed at 1, 7:1 at 2, 12.5:1 at 3. Branch 0 writes the title, with an
    ''' extra line break on standard rows, plus column 1. Branch 1 writes column 2 and blanks column
    ''' 3.
    ''' </summary>
    Private Sub SelSysDataConfigCopy(nBranch As Integer, nSensor As Integer, szTextForCell() As String, _
                                     ByRef szData(,) As String, backColorForCell() As System.Drawing.Color, _
                                     ByRef backColorForFOVs(,) As System.Drawing.Color)
        Dim nConfig As Integer
        nConfig = nBranch * 2
        Dim nBr1A As SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_ZOOM
        nBr1A = SystemMivanexConfiguration.ConfigTypeZoom(nBranch) + 1
        Dim i As Integer
        Dim j As Integer

        If nBranch = 0 Then
            szData(nSensor, 0) = szTextForCell(0) & vbNewLine
            If nSensor > 0 Then
                i = nSensor
                j = 0
                szData(i, j) = szData(i, j) & vbNewLine
            End If

            backColorForFOVs(nSensor, 0) = backColorForCell(0)
            'fov cell for current config - when Br1-A config is FOV for current sensor
            szData(nSensor, 1) = szTextForCell(CInt(nBr1A)) & vbNewLine
            backColorForFOVs(nSensor, 1) = backColorForCell(CInt(nBr1A))
        Else
            szData(nSensor, 2) = szTextForCell(CInt(nBr1A)) & vbNewLine
            backColorForFOVs(nSensor, 2) = backColorForCell(CInt(nBr1A))
            szData(nSensor, 3) = ""
            'always the seocnd config column Br2
        End If
    End Sub

    ''' <summary>
    ''' Reads the current grid selection and returns a 5 x 3 text table. Rows 0 to 3 hold the title
    ''' and body for overview, fixed, 7:1 and 12.5:1; row 4 and column 2 stay empty. tLensData,
    ''' sMagCurr and sFWDCurr are outputs. sMagCurr is the raw CalcMagAfocal result without the
    ''' Math.Abs used for display, so its sign reaches the caller; sFWDCurr is the lower lens's sWD.
    ''' </summary>
    Private Function SelSysData(ByRef tLensData As Lenses.LensData, ByRef sMagCurr As Single, ByRef sFWDCurr As Single) As String(,)
        Dim nItemLL As Integer
        Dim nConfigTypeLowerLens As MIVANEX_SETUP_TYPE_COL_LENS_LOWER
        Dim nItemRowCT As Integer

        Dim nConfigTypeCT As MIVANEX_SETUP_TYPE_ROW_CAM_TUBE
        Dim szSysPartNos As String

        Dim szCamTube As String
        Dim szLensLow As String
        Dim nConfigType As SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_ZOOM
        '------------------------------------------------------
        'col text
        '3rd col = comment
        '------------------------------------------------------
        Dim szCombo(4, 2) As String

        'get current combination data
        nItemRowCT = SelCompRowCTGet()
        nConfigTypeCT = TypeRowCamTubeGet()
        szCamTube = Customisation.CustomPartNos_UIOnly(MivanexCompCamTube(nConfigTypeCT, nItemRowCT).szPartNos) & " cam tube"

        nItemLL = SelCompColLLGet()
        nConfigTypeLowerLens = TypeColLensLowerGet()
        Dim tCompDataLL As TempLensDataMivanexComp
        tCompDataLL = MivanexCompLensLower(nConfigTypeLowerLens, nItemLL)
        szLensLow = Customisation.CustomPartNos_UIOnly(tCompDataLL.szPartNos) & " obj lens"
        'for fixed focus lenses use this mag
        nConfigType = SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_ZOOM.FIXED
        szSysPartNos = LensComboPartNos(nItemRowCT, nConfigTypeCT, nItemLL, nConfigTypeLowerLens)
        tLensData = Lenses.LensGetByCode(szSysPartNos)

        'curr wd to output for use by other functions
        sFWDCurr = tCompDataLL.sWD
        sMagCurr = Lenses.CalcMagAfocal(tLensData)

        szCombo(0, 0) = "System Overview".ToUpper
        ' The overview body shows the fixed magnification and WD whatever zoom type the grid is
        ' using.
        szCombo(0, 1) = szLensLow & vbNewLine & szCamTube & vbNewLine & vbNewLine & _
                LensComboTextItem(tLensData, SystemMivanex.MIVANEX_SETUP_DISPLAY_DATA.B03_MAG, nConfigType, True, True).ToUpper.Replace(":", "") & vbNewLine & _
                HeaderTextColforGridItem(SystemMivanex.MIVANEX_SETUP_DISPLAY_DATA.A02_WD, tCompDataLL, tLensData, nConfigType)

        nConfigType = SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_ZOOM.FIXED
        szCombo(1, 0) = "Fixed Mag Config".ToUpper
        szCombo(1, 1) = LensComboText(tCompDataLL, tLensData, nConfigType, True)

        nConfigType = SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_ZOOM.ZOOM7
        szCombo(2, 0) = "Zoom 7 to 1".ToUpper
        szCombo(2, 1) = LensComboText(tCompDataLL, tLensData, nConfigType, True)

        nConfigType = SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_ZOOM.ZOOM12
        szCombo(3, 0) = "Zoom 12.5 to 1".ToUpper
        szCombo(3, 1) = LensComboText(tCompDataLL, tLensData, nConfigType, True)

        Return szCombo
    End Function

#Region "lens text -string formation - sys mivanex unique"
    ''' <summary>
    ''' Combination code for a grid position: the lower-lens part number, "/", then the tube part
    ''' number. It uses the raw array values rather than the UI-customised numbers, because this
    ''' code is the key passed to LensGetByCode and LensGetSeqNos.
    ''' </summary>
    Private Function LensComboPartNos(nCTRow As Integer, nCompTypeCTRow As MIVANEX_SETUP_TYPE_ROW_CAM_TUBE, nLLCol As Integer, nCompTypeLLCol As MIVANEX_SETUP_TYPE_COL_LENS_LOWER) As String
        '========================================================================================
        '== SystemMivanex;LensComboPartNos     May 6, 2013
        '--- part nos of a combination xxx(lens)/yyy(camera tube)
        '   based on chosen camera tube and lower lens row,column
        '========================================================================================
        Dim szComboPartNos As String
        Dim tCompDataCT As TempLensDataMivanexComp

        szComboPartNos = MivanexCompLensLower(nCompTypeLLCol, nLLCol).szPartNos & LENS_COMBO_SPLIT
        tCompDataCT = MivanexCompCamTube(nCompTypeCTRow, nCTRow)
        szComboPartNos = szComboPartNos & tCompDataCT.szPartNos

        Return szComboPartNos
    End Function

    ''' <summary>
    ''' String overload for callers that already hold both part numbers. It does no checking, so an
    ''' empty tube part gives a code ending in "/".
    ''' </summary>
    Private Function LensComboPartNos(szPartNosLowerLens As String, szPartNosCamTube As String) As String
        '========================================================================================
        '== SystemMivanex;LensComboPartNos     May 6, 2013
        '--- part nos of a combination xxx(lens)/yyy(camera tube)
        '   based on passed part nos for tube and lens
        '========================================================================================
        Dim szComboPartNos As String

        szComboPartNos = szPartNosLowerLens & LENS_COMBO_SPLIT
        szComboPartNos = szComboPartNos & szPartNosCamTube

        Return szComboPartNos
    End Function

    ''' <summary>
    ''' Inverse of LensComboPartNos: the text before the first "/" is the lower lens and the next
    ''' segment is the tube. A code without "/" throws IndexOutOfRangeException at szParts(1), and
    ''' any segments after a second "/" are dropped.
    ''' </summary>
    Public Sub LensComboPartNosSplit(szSysPartNos As String, ByRef szLensLower As String, ByRef szCamTube As String)
        Dim szParts As String()
        szParts = Split(szSysPartNos, LENS_COMBO_SPLIT)
        szLensLower = szParts(0)
        szCamTube = szParts(1)

    End Sub

    ''' <summary>
    ''' Joins text lines for B01 to B05 (values 5 to 10) in enum order. With bShowAll False it shows
    ''' only switched-on items, as in the grid cells. With bShowAll True it shows every item except
    ''' the FOV size line, pixel DOF follows its flag, and both max FOV lines are appended. Prefixes
    ''' and suffixes appear only when bShowAll is True. If no line results, the B06 combination name
    ''' is returned so the text is not empty.
    ''' </summary>
    Private Function LensComboText(tCompDataLensLower As TempLensDataMivanexComp, tLensData As Lenses.LensData, nConfigType As SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_ZOOM, _
                                   bShowAll As Boolean) As String
        '========================================================================================
        '== SystemMivanex;LensComboText        May 6, 2013
        '--- key data for a specific system
        '   can be one line only or 
        '========================================================================================
        Dim szReturn As String = ""
        Dim bShow As Boolean
        Dim bShowPreFix As Boolean
        Dim bShowPostFix As Boolean
        Dim nItem As SystemMivanex.MIVANEX_SETUP_DISPLAY_DATA
        Dim szText As String

        bShowPreFix = bShowAll
        bShowPostFix = bShowAll

        For nItem = 5 To MIVANEX_LENS_NOS_OBJ_STND
            bShow = DisplayDataTypeGet(nItem)

            If LensComboTextShowLineLogic(nItem, bShowAll) Then
                szText = LensComboTextItem(tLensData, nItem, nConfigType, bShowPreFix, bShowPostFix)
                If szReturn = "" Then
                    szReturn = szText
                Else
                    szReturn = szReturn & vbNewLine & szText
                End If
            End If
        Next
        If bShowAll Then
            'add max FOV after mag
            szReturn = szReturn & vbNewLine & HeaderTextColforGridItem(MIVANEX_SETUP_DISPLAY_DATA.A04_MAX_FOV_OBJ, tCompDataLensLower, tLensData, nConfigType)
            szReturn = szReturn & vbNewLine & HeaderTextColforGridItem(MIVANEX_SETUP_DISPLAY_DATA.A05_MAX_FOV_OBJ_COAX, tCompDataLensLower, tLensData, nConfigType)

        End If

        ' Reached only with bShowAll False and all B-items switched off. LensComboTextUnits
        ' mirrors this case with its "system mag" label.
        If szReturn = "" Then
            szReturn = LensComboTextItem(tLensData, MIVANEX_SETUP_DISPLAY_DATA.B06_COMBO_NAME, nConfigType, False, False)
        End If

        Return szReturn
    End Function

    ''' <summary>
    ''' Selection rule shared by summary text and grid text. B05 is left out of summaries. B04b
    ''' stays tied to its flag, which DisplayDataTypeGet already limits to line scan and which
    ''' follows the B04a setting.
    ''' </summary>
    Private Function LensComboTextShowLineLogic(nItem As SystemMivanex.MIVANEX_SETUP_DISPLAY_DATA, bShowAll As Boolean) As Boolean
        Dim bShow As Boolean

        bShow = DisplayDataTypeGet(nItem)
        If Not bShowAll Then
            Return bShow
        Else
            'show all in mivanex combo box display of results
            Select Case nItem
                Case MIVANEX_SETUP_DISPLAY_DATA.B05_SENSOR_FOV_SIZE
                    Return False
                Case MIVANEX_SETUP_DISPLAY_DATA.B04b_DOF_PIXEL_SIZE
                    'depends on other lines showing
                    Return bShow
                Case Else
                    'show all table option selection
                    Return True
            End Select
        End If

    End Function

    ''' <summary>
    ''' Formats one B-item for a lens record. Fixed configs use single values; zoom configs show the
    ''' low value, then the high value, at index type minus one. Prefix labels and units are filled
    ''' only on request; otherwise the arrays hold Nothing, which joins as empty text. A-items and
    ''' unmatched values return an empty string.
    ''' </summary>
    Private Function LensComboTextItem(tLensData As Lenses.LensData, nItem As SystemMivanex.MIVANEX_SETUP_DISPLAY_DATA, nConfigType As SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_ZOOM, bShowPreFix As Boolean, bShowPostFix As Boolean) As String
        '========================================================================================
        '== Mivanex;LensComboTextItem
        '--- data for selected lens combo ie not for grid
        '   for fixed and zoom types
        '   for specified item 2-12 in table
        '   - af data - item 4-5
        '   - mag data - 7-8
        '========================================================================================
        Dim nSel As Integer
        'prefix data
        Dim arrText(MIVANEX_LENS_NOS_OBJ_STND + 1) As String
        'postfix data
        Dim arrTextUnits(MIVANEX_LENS_NOS_OBJ_STND + 1) As String
        'sensor/lens combo comp
        Dim sSensorDia As Single
        Dim sSensorHeight As Single
        Dim sSensorWidth As Single
        '------------------------------
        'dof variables
        Dim sDOFLine As Single
        '------------------------------
        Dim sDOFHi As Single
        Dim sNAHi As Single
        Dim sMagHi As Single
        '------------------------------
        Dim sDOFLo As Single
        Dim sNALo As Single
        Dim sMagLo As Single
        '------------------------------
        Dim sMag As Single
        Dim szDash As String
        Dim szDashShowMode As String

        '--------------------------------------------------
        '   setup prefix/postfix arrays
        '--------------------------------------------------
        sDOFLine = Requirements.ReqsGetSpecCircOfConf
        If bShowPreFix Then
            arrText(MIVANEX_SETUP_DISPLAY_DATA.B01_NA) = "NA:  "
            arrText(MIVANEX_SETUP_DISPLAY_DATA.B02_RES) = "Res: "
            arrText(MIVANEX_SETUP_DISPLAY_DATA.B03_MAG) = "Mag: "
            arrText(MIVANEX_SETUP_DISPLAY_DATA.B04a_DOF_DIF_LIMIT) = "DOF: "
            arrText(MIVANEX_SETUP_DISPLAY_DATA.B04b_DOF_PIXEL_SIZE) = "DOF [P]: "
            arrText(MIVANEX_SETUP_DISPLAY_DATA.B05_SENSOR_FOV_SIZE) = "FOV: "
        End If

        If bShowPostFix Then
            arrTextUnits(MIVANEX_SETUP_DISPLAY_DATA.B01_NA) = ""
            arrTextUnits(MIVANEX_SETUP_DISPLAY_DATA.B02_RES) = "lp/mm"
            arrTextUnits(MIVANEX_SETUP_DISPLAY_DATA.B03_MAG) = "x"
            arrTextUnits(MIVANEX_SETUP_DISPLAY_DATA.B04a_DOF_DIF_LIMIT) = ""
            arrTextUnits(MIVANEX_SETUP_DISPLAY_DATA.B04b_DOF_PIXEL_SIZE) = ""
            arrTextUnits(MIVANEX_SETUP_DISPLAY_DATA.B05_SENSOR_FOV_SIZE) = "mm"
        End If

        '----------------------------------------------------------------------------------
        '   zoom = mag for the lens specification
        '   FIXED = no zoom
        '   ZOOM7 = zoom type 1 ie. 7:1, ZOOM12 = zoom type 2 ie. 12.5:1
        '----------------------------------------------------------------------------------
        If nConfigType = SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_ZOOM.FIXED Then
            Select Case nItem
                Case MIVANEX_SETUP_DISPLAY_DATA.B01_NA
                    Return arrText(nItem) & Format(tLensData.tAfocal.sNA_obj, FMT_NA) & arrTextUnits(nItem)
                Case MIVANEX_SETUP_DISPLAY_DATA.B02_RES
                    Return arrText(nItem) & Format(tLensData.tAfocalMivanex.sRes, FMT_RES) & arrTextUnits(nItem)
                Case MIVANEX_SETUP_DISPLAY_DATA.B03_MAG
                    Return arrText(nItem) & Format(Math.Abs(Lenses.CalcMagAfocal(tLensData)), FMT_MAG) & arrTextUnits(nItem)
                Case MIVANEX_SETUP_DISPLAY_DATA.B04a_DOF_DIF_LIMIT
                    Return arrText(nItem) & CalcsDOF.DOFFormat(tLensData.tAfocalMivanex.sDOF, SHOW_DOF_UNIT) & arrTextUnits(nItem)
                Case MIVANEX_SETUP_DISPLAY_DATA.B04b_DOF_PIXEL_SIZE
                    'must calc value for mivanex here
                    sNALo = tLensData.tAfocal.sNA_obj
                    sMagLo = Math.Abs(Lenses.CalcMagAfocal(tLensData))
                    sDOFLo = CalcsDOF.DOFCalcAfocal_MicroTotal(sNALo, sMagLo, sDOFLine)
                    Return arrText(nItem) & CalcsDOF.DOFFormat(sDOFLo, SHOW_DOF_UNIT) & arrTextUnits(nItem)
                Case MIVANEX_SETUP_DISPLAY_DATA.B05_SENSOR_FOV_SIZE
                    SelSysDataSensorDims(True, ValteLixConsts.SpecImgSize.enSIS_a_Cust, sSensorHeight, sSensorWidth, sSensorDia)
                    'ajd fow based on mag
                    sMag = 1 / Math.Abs(Lenses.CalcMagAfocal(tLensData))
                    If Not Requirements.ReqsGetSpecImgIsLineScan() Then
                        Return formatLength(sSensorHeight * sMag, "x") & _
                        formatLength(sSensorWidth * sMag, arrTextUnits(nItem))
                    Else
                        Return formatLength(sSensorWidth * sMag, arrTextUnits(nItem))
                    End If
                Case MIVANEX_SETUP_DISPLAY_DATA.B06_COMBO_NAME
                    ' The fixed name drops "Mivanex " and breaks at ": ", giving a two-line cell.
                    Return arrText(nItem) & tLensData.szName.Replace("Mivanex ", "").Replace(": ", vbNewLine)
            End Select

        Else
            'zoom data - 2 cols of items - varies with zoom
            szDash = ""
            ' With suffixes on, ranges use "-" for both value items and DOF items. Without
            ' suffixes, value items use "  :  " and DOF items " : ", in line with the "lo mag : hi
            ' mag" header. A magnification range from 0.5 to 3.5 reads "Mag: 0.5-3.5x" in a
            ' summary and "0.5  :  3.5" in a grid cell.
            If bShowPostFix Then
                szDashShowMode = "-"
                szDash = "-" 'always even when only showing a single config - Br2-A or 7to1 but not both
            Else
                szDashShowMode = "  :  "
                szDash = " : " 'always even when only showing a single config - Br2-A or 7to1 but not both
            End If
            nSel = nConfigType - 1

            Select Case nItem
                Case MIVANEX_SETUP_DISPLAY_DATA.B01_NA
                    Return arrText(nItem) & _
                        Format(tLensData.tAfocalMivanex.sNALo(nSel), FMT_NA) & _
                        szDashShowMode & _
                        Format(tLensData.tAfocalMivanex.sNAHi(nSel), FMT_NA) & _
                        arrTextUnits(nItem)
                Case MIVANEX_SETUP_DISPLAY_DATA.B02_RES
                    Return arrText(nItem) & _
                        Format(tLensData.tAfocalMivanex.sResLo(nSel), FMT_RES) & _
                        szDashShowMode & _
                        Format(tLensData.tAfocalMivanex.sResHi(nSel), FMT_RES) & _
                        arrTextUnits(nItem)
                Case MIVANEX_SETUP_DISPLAY_DATA.B03_MAG
                    Return arrText(nItem) & _
                        Format(tLensData.tAfocalMivanex.sMagLo(nSel), FMT_MAG) & _
                        szDashShowMode & _
                        Format(tLensData.tAfocalMivanex.sMagHi(nSel), FMT_MAG) & _
                        arrTextUnits(nItem)
                Case MIVANEX_SETUP_DISPLAY_DATA.B04a_DOF_DIF_LIMIT
                    Return arrText(nItem) & _
                        CalcsDOF.DOFFormat(tLensData.tAfocalMivanex.sDOFLo(nSel), SHOW_DOF_UNIT) & _
                        szDash & _
                        CalcsDOF.DOFFormat(tLensData.tAfocalMivanex.sDOFHi(nSel), SHOW_DOF_UNIT) & _
                        arrTextUnits(nItem)
                ' Low and high pixel DOF are each computed from their own NA and magnification at
                ' the ends of the range.
                Case MIVANEX_SETUP_DISPLAY_DATA.B04b_DOF_PIXEL_SIZE
                    sNALo = tLensData.tAfocalMivanex.sNALo(nSel)
                    sMagLo = tLensData.tAfocalMivanex.sMagLo(nSel)
                    sDOFLo = CalcsDOF.DOFCalcAfocal_MicroTotal(sNALo, sMagLo, sDOFLine)
                    sNAHi = tLensData.tAfocalMivanex.sNAHi(nSel)
                    sMagHi = tLensData.tAfocalMivanex.sMagHi(nSel)
                    sDOFHi = CalcsDOF.DOFCalcAfocal_MicroTotal(sNAHi, sMagHi, sDOFLine)

                    Return arrText(nItem) & _
                        CalcsDOF.DOFFormat(sDOFLo, SHOW_DOF_UNIT) & _
                        szDash & _
                        CalcsDOF.DOFFormat(sDOFHi, SHOW_DOF_UNIT) & _
                        arrTextUnits(nItem)
                Case MIVANEX_SETUP_DISPLAY_DATA.B05_SENSOR_FOV_SIZE
                    SelSysDataSensorDims(True, ValteLixConsts.SpecImgSize.enSIS_a_Cust, sSensorWidth, sSensorHeight, sSensorDia)
                    'ajd fow based on mag
                    sMag = 1 / tLensData.tAfocalMivanex.sMagLo(nSel)
                    sMagHi = 1 / tLensData.tAfocalMivanex.sMagHi(nSel)
                    If Not Requirements.ReqsGetSpecImgIsLineScan() Then
                        Return _
                        formatLength(sSensorWidth * sMag, "x") & _
                        formatLength(sSensorHeight * sMag, arrTextUnits(nItem) & " : ") & _
                        formatLength(sSensorWidth * sMagHi, "x") & _
                        formatLength(sSensorHeight * sMagHi, arrTextUnits(nItem))
                    Else
                        Return _
                        formatLength(sSensorHeight * sMag, arrTextUnits(nItem) & " : ") & _
                             formatLength(sSensorHeight * sMagHi, arrTextUnits(nItem))
                    End If

                Case MIVANEX_SETUP_DISPLAY_DATA.B06_COMBO_NAME
                    ' Zoom B06 shows the combination code with spaces around the separator, so
                    ' "X/Y" becomes "X / Y"; fixed B06 shows the record name instead.
                    Return tLensData.szPartNos.Replace(LENS_COMBO_SPLIT, " " & LENS_COMBO_SPLIT & " ")
            End Select
        End If

        Return ""
    End Function

    ''' <summary>
    ''' Label text for grid column 0: one label per switched-on B-item, using the same order and
    ''' filter as LensComboText with bShowAll False. Each label therefore sits on the same line as
    ''' its value in the lens cells. With nothing switched on it returns "system mag", matching the
    ''' name fallback.
    ''' </summary>
    Private Function LensComboTextUnits(nConfigType As SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_ZOOM) As String
        '========================================================================================
        '== SystemMivanex;LensComboTextUnits        May 6, 2013
        '--- labels for grid first col - only a top 4 items are displayed
        '   for variable col count cols
        '========================================================================================
        Dim nItem As SystemMivanex.MIVANEX_SETUP_DISPLAY_DATA
        Dim szText As String
        Dim szReturn As String = ""

        For nItem = 5 To MIVANEX_LENS_NOS_OBJ_STND
            If DisplayDataTypeGet(nItem) Then
                szText = LensComboTextItemUnits(nItem, nConfigType, True)
                If szReturn = "" Then 'must comapre to "" - vbNewLine is only a single char - 2 actually
                    szReturn = szText
                Else
                    szReturn = szReturn & vbNewLine & szText
                End If
            End If

        Next

        If szReturn.Trim = "" Then
            'show name string
            szReturn = LensComboTextItemUnits(MIVANEX_SETUP_DISPLAY_DATA.B06_COMBO_NAME, nConfigType, True)
        End If

        Return szReturn
    End Function

    ''' <summary>
    ''' The label depends on the item alone, and A-items get an empty string. The units named here
    ''' must agree with the suffixes set in LensComboTextItem.
    ''' </summary>
    Private Function LensComboTextItemUnits(nItem As SystemMivanex.MIVANEX_SETUP_DISPLAY_DATA, _
                                             nConfigType As SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_ZOOM, _
                                             bDisplay As Boolean) As String
        '========================================================================================
        '== SystemMivanex;LensComboTextItemUnits    May 7, 2013
        '--- lens combo item - units
        '========================================================================================
        Select Case nItem
            Case MIVANEX_SETUP_DISPLAY_DATA.B01_NA
                Return "NA"
            Case MIVANEX_SETUP_DISPLAY_DATA.B02_RES
                Return "Res [lp/mm]"
            Case MIVANEX_SETUP_DISPLAY_DATA.B03_MAG
                Return "Mag [x]"
            Case MIVANEX_SETUP_DISPLAY_DATA.B04a_DOF_DIF_LIMIT
                Return "DOF"
            Case MIVANEX_SETUP_DISPLAY_DATA.B04b_DOF_PIXEL_SIZE
                Return "DOF P"
            Case MIVANEX_SETUP_DISPLAY_DATA.B05_SENSOR_FOV_SIZE
                Return "FOV [mm]"
            Case MIVANEX_SETUP_DISPLAY_DATA.B06_COMBO_NAME
                Return "system mag"
        End Select

        Return ""
    End Function

#End Region

    ''' <summary>
    ''' Copies lens nLens into the requirement settings for the chosen adapter. It sets the Cong
    ''' type to 0 with the lens's sFWD as its value, the object type to 1, the object size dimension
    ''' (area scan only) from ObjSizeDimTypeGet, the magnification from sMagMin, and the adapter
    ''' mount. The lens is fetched before the adapter check, but nothing is written unless the
    ''' adapter is C-mount or F-mount. A custom camera body length of 0 or less is replaced by 1.
    ''' </summary>
    Public Sub SetSpecsForMivanex(nLens As Integer)
        Dim nCamType As Integer 'transfers C/F from mivanex to ios but not required here
        Dim sCamBodyLenVal As Single
        Dim tLensData As Lenses.LensData

        tLensData = Lenses.LensGet(nLens)
        Select Case CameraAdapterGet
            Case MIVANEX_SETUP_CAM_ADAPTERS.CA1_C_MOUNT
                nCamType = ValteLixConsts.CyneTiaCameraAdapt.enCA_CMount
            Case MIVANEX_SETUP_CAM_ADAPTERS.CA2_F_MOUNT
                nCamType = ValteLixConsts.CyneTiaCameraAdapt.enCA_FMount
            Case Else
                Exit Sub
        End Select

        Requirements.ReqsSetSpecCongType(0)
        Requirements.ReqsSetSpecCongVal(tLensData.tAfocal.sFWD)

        Requirements.ReqsSetSpecObjType(1)
        If Not Requirements.ReqsGetSpecImgIsLineScan() Then
            'always set for area scan
            Requirements.ReqsSetSpecObjSizeDim(CShort(ObjSizeDimTypeGet()))
        End If


        Requirements.ReqsSetSpecObjSize_Mag(tLensData.sMagMin)
        Requirements.ReqsSetLINOCameraAdapter(nCamType)
        'use cam adapter choice and WD to determine a cam body length

        sCamBodyLenVal = Requirements.GetCameraBodyCustLen()
        If sCamBodyLenVal <= 0 Then
            Requirements.SetCameraBodyCustLenVal(1)
        End If

    End Sub

    ''' <summary>
    ''' Restores setup from the "mivanexSetup" INI section, falling back to the default given in
    ''' each read. Type values are cast straight to the enums, so a stored number is taken as it is.
    ''' Display flags 0 to 10 are read with defaults from bInit, indexed by enum value: part
    ''' numbers, WD, EFL, max FOV, Res, Mag and DOF default on, the rest off. Each flag goes through
    ''' DisplayDataTypeSet, so the stored B04b value is ignored and B04b ends up equal to B04a.
    ''' </summary>
    Public Sub INIMivanexSetupRead()
        '========================================================================================
        '== ImageParametersForm.INIMivanexSetupRead     May 16, 2012
        '-------------------------------------------------------------------------------------
        '== INI - read
        '========================================================================================
        Dim bValue As Boolean
        Dim bInit() As Boolean
        Dim itemDat As SystemMivanex.MIVANEX_SETUP_DISPLAY_DATA
        Dim itemLast As SystemMivanex.MIVANEX_SETUP_DISPLAY_DATA
        Dim szKey As String

        ShowHideOptionsSet(CBool(INICode.ReadFromINIString("mivanexSetup", "mivanexSetupShowOptions", CStr(False))))
        ShowHideSelDataSet(CBool(INICode.ReadFromINIString("mivanexSetup", "mivanexSetupShowSelData", CStr(True))))
        ShowAdvancedGridSet(CBool(INICode.ReadFromINIString("mivanexSetup", "mivanexSetupShowAdvanced", CStr(False))))
        TypeRowCamTubeSet(CType(INICode.ReadFromINIString("mivanexSetup", "mivanexSetupTypeCamTube", CStr(0)), MIVANEX_SETUP_TYPE_ROW_CAM_TUBE))
        TypeColLensLowerSet(CType(INICode.ReadFromINIString("mivanexSetup", "mivanexSetupTypeLowLens", CStr(0)), MIVANEX_SETUP_TYPE_COL_LENS_LOWER))
        ConfigTypeMagSet(CType(INICode.ReadFromINIString("mivanexSetup", "mivanexSetupTypeMag", CStr(0)), SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_ZOOM))
        ObjSizeDimTypeSet(CType(INICode.ReadFromINIString("mivanexSetup", "mivanexSetupObjSizeDim", CStr(ValteLixConsts.SpecObjSizeDim.enSOS_dia)), ValteLixConsts.SpecObjSizeDim))
        'need an array of boolean settings
        itemLast = SystemMivanex.MIVANEX_SETUP_DISPLAY_DATA.B05_SENSOR_FOV_SIZE
        ReDim bInit(0 To itemLast)
        ' The eleven defaults cover items 0 to 10, so itemLast must not go past 10.
        bInit = {True, True, True, True, False, False, True, True, True, False, False}
        Dim item As Integer = 0

        For itemDat = item To itemLast
            ' The key is the fixed prefix followed by the enum's integer value, so B01_NA (5) is
            ' stored as "mivanexSetupDispData515". Renumbering the enum silently points old INI
            ' entries at other items.
            szKey = "mivanexSetupDispData51" & CStr(itemDat)
            bValue = CBool(INICode.ReadFromINIString("mivanexSetup", szKey, CStr(bInit(itemDat))))
            DisplayDataTypeSet(itemDat, bValue)
        Next
    End Sub

    ''' <summary>
    ''' Writes the same keys the reader uses. Flags are saved through DisplayDataTypeGet, so under
    ''' area scan B04b is written as off; the reader ignores that entry. The camera adapter and the
    ''' selected row and column are not saved.
    ''' </summary>
    Public Sub INIMivanexSetupSave()
        '========================================================================================
        '== ImageParametersForm.INIMivanexSetupSave     May 16, 2012
        '-------------------------------------------------------------------------------------
        '== INI - write
        '========================================================================================
        Dim szValue As String
        Dim itemDat As SystemMivanex.MIVANEX_SETUP_DISPLAY_DATA
        Dim itemLast As SystemMivanex.MIVANEX_SETUP_DISPLAY_DATA
        Dim szKey As String

        INICode.WriteToINIString("mivanexSetup", "mivanexSetupShowOptions", INICode.INIBoolToIntStr(ShowHideOptionsGet()))
        INICode.WriteToINIString("mivanexSetup", "mivanexSetupShowSelData", INICode.INIBoolToIntStr(ShowHideSelDataGet()))
        INICode.WriteToINIString("mivanexSetup", "mivanexSetupShowAdvanced", INICode.INIBoolToIntStr(ShowAdvancedGridGet()))
        INICode.WriteToINIString("mivanexSetup", "mivanexSetupTypeCamTube", CStr(CInt(TypeRowCamTubeGet())))
        INICode.WriteToINIString("mivanexSetup", "mivanexSetupTypeLowLens", CStr(CInt(TypeColLensLowerGet())))
        INICode.WriteToINIString("mivanexSetup", "mivanexSetupTypeMag", CStr(CInt(ConfigTypeMagGet())))
        INICode.WriteToINIString("mivanexSetup", "mivanexSetupObjSizeDim", CStr(CInt(ObjSizeDimTypeGet())))
        'need an array of boolean settings
        itemLast = SystemMivanex.MIVANEX_SETUP_DISPLAY_DATA.B05_SENSOR_FOV_SIZE
        Dim item As Integer = 0

        For itemDat = item To itemLast
            szKey = "mivanexSetupDispData51" & CStr(itemDat)
            szValue = INICode.INIBoolToIntStr(DisplayDataTypeGet(itemDat))
            INICode.WriteToINIString("mivanexSetup", szKey, szValue)
        Next
    End Sub
End Module
