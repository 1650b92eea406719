' Supplies the fixed option tables and lookup rules used to configure an optical system. It fills
' Windows Forms list and combo boxes from the current requirement values and maps between list
' positions and enum values. It also returns part numbers and lengths for camera adapters,
' extension tubes, focusers, lens adapters, retro rings and prism modules, chosen by lens family,
' focus type, EFL and part number. Fill routines read the current choice through Requirements and
' select the matching row, and some of them write a default back when nothing matches.
' SetupCofCPresetValues, SetupMagScaleValues and SetupDoFFn must fill the preset arrays before the
' matching combo fill or value lookup runs, while the two display-order collections build
' themselves on first use. Many part number functions have a length or distance partner that tests
' the same branch conditions, so a change on one side usually needs the same change on the other.
Imports VB = Microsoft.VisualBasic
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

''' <summary>
''' Module state lives in the three preset Object arrays, the two lazily built display-order
''' collections and the Focus Unit switch. None of it is reset: each Setup routine replaces its
''' array wholesale, and each collection is filled only once, on first use.
''' </summary>
Module ValteLixConsts

    ' everything that appears to be not project specific
    Public Const PI As Double = 3.141592654
    ''' <summary>
    ''' Factors between millimetres and micrometres. CofCValueFormated multiplies preset values held
    ''' in mm by CNV_MM_to_UM to show them in um, so 0.004 is shown as 4.0.
    ''' </summary>
    Public Const CNV_MM_to_UM As Double = 1000.0
    Public Const CNV_UM_to_MM As Double = 0.001
    ''' <summary>
    ''' Character code 13, the value a key handler receives for the Enter key.
    ''' </summary>
    Public Const KEY_CODE_ENTER As Integer = 13
    ''' <summary>
    ''' This is the highest CyneTiaCameraAdapt value. The display table has positions 0 to 7, and the
    ''' loops over it use their own count of 7, so adding an adapter means changing all of them.
    ''' </summary>
    Public Const MAX_CAMERA_ADAPTER As Integer = 7 ' if you do change this, alter the ordering in CADisplayOrderToAdapter
    ''' <summary>
    ''' Fixed camera body lengths returned by GetCameraBodyLen for C-Mount, F-Mount and S-Mount. The
    ''' five threaded adapters use the custom length instead.
    ''' </summary>
    Public Const C_MOUNT_CBD As Double = 17.5
    Public Const F_MOUNT_CBD As Double = 46.5
    Public Const S_MOUNT_CBD As Double = 6.8

    ' the first of the adapter order dependent options
    Public Const COFC_CUSTOM_ITEM As Short = 0

    ' the second option group, pointing to the data that makes those options
    Private mvCofC

    ' the third option group, just the options
    Private mvMagScale

    ' the lens adapter default value
    Public Const DOF_FN_DEFAULT As Short = 0

    ' the fourth option group, pointing to the data that makes those options
    Private mvDOFFn

    ' this is the accepted width (depth) for the M32-to-M30.5 adapter in mm
    Private Const M32_adaptor_width As Single = 3.5 ' in cf version was 3.7, arb choice
    ' this is the limit for some of the optics, depends on lens, it is EFL, not BFL
    ' 65mm N118 as cf measured this as the EFL, so was concluding that the other group should be EFL
    Private Const MOD_FOC_EFL_LIM_FOR_M32 As Single = 34.99 ' changed on the basis of mivanex feedback: was 35 when was 72 in cf version


    ''' <summary>
    ''' Keyed by the camera adapter value as a string, each entry holds that adapter's list
    ''' position. The collection stays empty until CAAdapterToDisplayOrder first runs and builds it
    ''' through CAAdaptorToDisplayOrderMake.
    ''' </summary>
    Private mcolCAItemToDisplayOrder As New Collection ' private pointer for pre 4 country version
    ''' <summary>
    ''' Gates the three-tube path for focusing lenses in GetExtTubeOptionsNos, GetExtTubeVals and
    ''' GetExtTubePartNos. All three ask this same function, so the tube count, the lengths and the
    ''' part numbers stay in step whenever RelCost.HasCosts changes.
    ''' </summary>
    Public Function TEMP0809_ShowFMountRings() As Boolean
        ' this would be great in 1.0, without the c-mount adapter, but not yet available in 1.1.0
        ' when available the g_RelCosts should be repopulated in default config
        Return RelCost.HasCosts
    End Function

    ' needs list of camera adapters populating
    Public Sub FillListLINOCameraAdapter(ByRef lstCameraAdapter As System.Windows.Forms.ListBox)
        ' Lists the eight adapters in display order rather than enum order, stores the list
        ' position as item data, and selects the row whose adapter equals the current requirement.
        ' For example, a required adapter of 0 (C-Mount) sits at position 1, so row 1 is selected.
        ' Code that reads the selection must pass the position back through
        ' CADisplayOrderToAdapter to get the adapter value. If no row matches, nothing stays
        ' selected after Clear.
        Dim sCountCADisp As Short = 7
        Dim nCACurr As Short
        ' The required adapter is read once, before the list is rebuilt, so clearing the rows
        ' cannot change the value being matched.
        Dim nCAIndexVal As Short = Requirements.ReqsGet.nLINOCameraAdapter
        Dim szCAName As String
        With lstCameraAdapter
            .Items.Clear()
            For nCADisp As Short = 0 To sCountCADisp
                ' The adapter value and the list position differ for most rows, so they must not
                ' be swapped: row 0 shows adapter 6 and row 6 shows adapter 7.
                nCACurr = CADisplayOrderToAdapter(nCADisp)
                szCAName = GetCameraAdapterName(nCACurr)
                .Items.Add(New VB6.ListBoxItem(szCAName, nCADisp))
                If nCACurr = nCAIndexVal Then
                    .SelectedIndex = nCADisp
                End If
            Next nCADisp
        End With
    End Sub

    ''' <summary>
    ''' Maps list position to CyneTiaCameraAdapt, so S-Mount is listed first. The eight cases must
    ''' use each adapter value exactly once, because CAAdapterToDisplayOrder inverts this table
    ''' through a keyed Collection and a repeated value would fail on a duplicate key. Positions
    ''' outside 0 to 7 give C-Mount.
    ''' </summary>
    Public Function CADisplayOrderToAdapter(ByVal nItem As Integer) As Integer
        ' For example, position 4 returns 4 (M58) while position 5 returns 3 (M72), so M58 is
        ' listed before M72 even though its enum value is higher.
        Select Case nItem
            Case 0
                Return 6 ' S-Mount
            Case 1
                Return 0 ' C-Mount
            Case 2
                Return 1 ' F-Mount
            Case 3
                Return 2 ' M42x1
            Case 4
                Return 4 ' M58x0.75
            Case 5
                Return 3 ' M72x0.75
            Case 6
                Return 7 ' M90x1
            Case 7
                Return 5 ' M95x1
            Case Else
                Return 0
        End Select
    End Function

    ''' <summary>
    ''' Inverts CADisplayOrderToAdapter. For each position 0 to 7 it stores that position under the
    ''' key of the adapter shown there, so key "3" (M72) holds 5 and key "6" (S-Mount) holds 0.
    ''' </summary>
    Private Sub CAAdaptorToDisplayOrderMake()
        Dim sCountCA As Short = 7
        Dim nCAIndex As Short
        Dim nCADisp As Short

        For nCADisp = 0 To sCountCA
            nCAIndex = CADisplayOrderToAdapter(nCADisp)
            mcolCAItemToDisplayOrder.Add(nCADisp, CStr(nCAIndex))
        Next nCADisp
    End Sub

    Public Function CAAdapterToDisplayOrder(ByVal nCAItem As Integer) As Integer
        Dim sKey As String

        ' A count of 0 means the table has not been built yet. Building it here on the first call
        ' means callers need no setup step, and every later call reuses the same collection.
        If mcolCAItemToDisplayOrder.Count = 0 Then
            CAAdaptorToDisplayOrderMake()
        End If
        sKey = CStr(nCAItem)
        ' An adapter value with no key, such as 8 or -1, returns 0, which is the position of
        ' S-Mount in the list.
        If mcolCAItemToDisplayOrder.Contains(sKey) = True Then
            Return CInt(mcolCAItemToDisplayOrder.Item(sKey))
        Else
            Return 0
        End If
    End Function

    ''' <summary>
    ''' Maps a sensor list position to its SpecImgSize value so that the list reads Custom, then 1/4
    ''' inch, the CCD sizes from 1/3 to 1 inch, 4/3 inch, APS-C, 35mm and the four line scan sizes.
    ''' Each value 0 to 13 appears exactly once, and SensorItemToDisplayOrderMake relies on that
    ''' because it keys a Collection by the returned value. Positions outside 0 to 13 give 0, the
    ''' Custom item.
    ''' </summary>
    Public Function SensorDisplayOrderToSensorItem(ByVal nItem As Integer) As Integer
        Select Case nItem
            Case 0
                Return 0
            Case 1
                Return 7
            Case 2
                Return 1
            Case 3
                Return 2
            Case 4
                Return 3
            Case 5
                Return 4
            Case 6
                Return 5
            Case 7
                Return 8
            Case 8
                Return 13
            Case 9
                Return 6
            Case 10
                Return 9
            Case 11
                Return 10
            Case 12
                Return 11
            Case 13
                Return 12
            Case Else
                Return 0
        End Select
    End Function

    ''' <summary>
    ''' Keyed by the SpecImgSize value as a string, each entry holds the sensor's list position.
    ''' SensorItemToDisplayOrderMake fills it on first use.
    ''' </summary>
    Private mcolSensorItemToDisplayOrder As New Collection
    Private Sub SensorItemToDisplayOrderMake()
        ' Here nSIIndex holds the list position and nSIDisp the sensor value it maps to. For
        ' example, position 8 maps to sensor 13 (APS-C), so key "13" stores 8. Adding the same key
        ' twice would make Collection.Add throw, so the sensor table must stay one to one.
        Dim sCountSII As Short = 13
        Dim nSIIndex As Short
        Dim nSIDisp As Short

        For nSIIndex = 0 To sCountSII
            nSIDisp = SensorDisplayOrderToSensorItem(nSIIndex)
            mcolSensorItemToDisplayOrder.Add(nSIIndex, CStr(nSIDisp))
        Next nSIIndex
    End Sub

    Public Function SensorItemToDisplayOrder(ByVal nSensorItem As Integer) As Integer
        Dim sKey As String

        ' As with the adapter table, the first call builds the collection. An unknown sensor value
        ' gives position 0, the Custom row.
        If mcolSensorItemToDisplayOrder.Count = 0 Then
            SensorItemToDisplayOrderMake()
        End If
        sKey = CStr(nSensorItem)
        If mcolSensorItemToDisplayOrder.Contains(sKey) = True Then
            Return CInt(mcolSensorItemToDisplayOrder.Item(sKey))
        Else
            Return 0
        End If
    End Function

    Public Sub FillComboResOptEFL(ByRef cmbResOptEFL As System.Windows.Forms.ComboBox)
        ' Rows 0 to 3 follow the ResOptEFL values directly, so the row index, the item data and
        ' the enum value are the same number. A stored value of 2 selects the "<15% " row, and a
        ' value outside 0 to 3 leaves nothing selected.
        Dim nCount As Short = 3
        Dim nCur As Short
        Dim nCurVal As Short = Requirements.ReqsGetResOptEFL

        With cmbResOptEFL
            .Items.Clear()
            For nCur = 0 To nCount
                ' Row text comes from GetResOptEFLName, so a new ResOptEFL value needs a name
                ' there and a larger bound here.
                .Items.Add(New VB6.ListBoxItem(GetResOptEFLName(nCur), nCur))
                If nCur = nCurVal Then
                    .SelectedIndex = nCur
                End If
            Next nCur
        End With
    End Sub

    Public Sub FillComboSpecCong(ByRef cmbSpecCong As System.Windows.Forms.ComboBox)
        ' Two rows, 0 and 1, for SpecCong.enSC_FrontWD and enSC_TotalWD. The row index equals the
        ' stored requirement value.
        Dim nCount As Short = 1 ' 2 constrains
        Dim nCur As Short
        Dim nCurVal As Short = Requirements.ReqsGetSpecCongType

        With cmbSpecCong
            .Items.Clear()
            For nCur = 0 To nCount
                .Items.Add(New VB6.ListBoxItem(GetNameSpecObjCong(nCur), nCur))
                If nCur = nCurVal Then
                    .SelectedIndex = nCur
                End If
            Next nCur
        End With
    End Sub

    Public Sub FillComboSpecObjType(ByRef cmbSpecObjType As System.Windows.Forms.ComboBox)
        ' Two rows matching SpecObjType, size then magnification, with the row index equal to the
        ' stored requirement value.
        Dim nCount As Short = 1 ' 2 objects
        Dim nCur As Short
        Dim nCurVal As Short = Requirements.ReqsGetSpecObjType

        With cmbSpecObjType
            .Items.Clear()
            For nCur = 0 To nCount
                .Items.Add(New VB6.ListBoxItem(GetNameSpecObjType(nCur), nCur))
                If nCur = nCurVal Then
                    .SelectedIndex = nCur
                End If
            Next nCur
        End With
    End Sub

    Public Sub FillComboSpecObjSizeDim(ByRef cmbSpecObjSizeDim As System.Windows.Forms.ComboBox)
        ' Lists height, width and diameter only. SpecObjSizeDim.enSOS_undefined (3) has no row, so
        ' a stored 3 leaves the combo with no selection.
        Dim nCount As Short = 2 ' 3 obj dims
        Dim nCur As Short
        Dim nCurVal As Short = Requirements.ReqsGetSpecObjSizeDim

        With cmbSpecObjSizeDim
            .Items.Clear()
            For nCur = 0 To nCount
                .Items.Add(New VB6.ListBoxItem(GetNameSpecObjSizeDim(nCur), nCur))
                If nCur = nCurVal Then
                    .SelectedIndex = nCur
                End If
            Next nCur
        End With
    End Sub

    Public Sub FillComboSpecImgSize(ByRef cmbSpecImgSize As System.Windows.Forms.ComboBox, ByVal nSensorItemReq As Short)
        ' Rows follow the SensorDisplayOrderToSensorItem order, and the item data is the row
        ' position, not the SpecImgSize value. To turn a selected row back into a sensor value,
        ' pass its position through SensorDisplayOrderToSensorItem. For example, nSensorItemReq =
        ' 13 (APS-C) selects row 8.
        Dim nCountSII As Short = 13
        Dim nSIIndex As Short
        Dim nSIDisp As Short
        Dim szSIName As String

        With cmbSpecImgSize
            .Items.Clear()
            For nSIIndex = 0 To nCountSII
                nSIDisp = SensorDisplayOrderToSensorItem(nSIIndex)
                szSIName = GetNameSpecImgSize(nSIDisp)
                .Items.Add(New VB6.ListBoxItem(szSIName, nSIIndex))
                If nSIDisp = nSensorItemReq Then
                    .SelectedIndex = nSIIndex
                End If
            Next nSIIndex
        End With
    End Sub
    Public Sub FillComboSpecImgSize(ByRef cmbSpecImgSize As System.Windows.Forms.ComboBox)
        ' Overload that selects whichever sensor the requirements currently hold.
        Dim nSISel As Short = Requirements.ReqsGetSpecImgSizeType()
        FillComboSpecImgSize(cmbSpecImgSize, nSISel)
    End Sub

    Public Function FillComboSpecCOfC(ByRef cmbSpecCofC As System.Windows.Forms.ComboBox) As Boolean
        Dim bFound As Boolean = False
        Dim nSel As Short

        ' CofCPresetValues returns the upper bound, 11 for the twelve presets, so the loop adds
        ' rows 1 to 12 after the Custom row. SetupCofCPresetValues must have run first, or mvCofC
        ' is still unset.
        Dim nCount As Short = CofCPresetValues()
        Dim sCurVal As Single = Requirements.ReqsGetSpecCircOfConf
        Dim szCofCCur As String
        Dim nCur As Short

        With cmbSpecCofC
            .Items.Clear()
            ' Row 0 is always Custom, the position COFC_CUSTOM_ITEM names, so every preset sits
            ' one row below its array index.
            .Items.Add("Custom")
            For nCur = 0 To nCount
                szCofCCur = CofCValueFormated(CofCPresetValue(nCur))
                .Items.Add(New VB6.ListBoxItem(szCofCCur))
                ' The match is an exact Single comparison with the stored value, so only a value
                ' taken from this same preset table matches. For example, 0.003 is preset 2 and
                ' selects row 3.
                If sCurVal = CofCPresetValue(nCur) Then
                    nSel = nCur + 1
                    .SelectedIndex = nSel
                    bFound = True
                End If
            Next nCur
            ' With no preset match, the Custom row is selected and False is returned so the caller
            ' can treat the value as custom. The requirement itself is not changed here.
            If bFound = False Then
                .SelectedIndex = 0
            End If
        End With
        Return bFound
    End Function

    Public Sub FillComboResOptMagScale(ByRef cmbResOptMagScale As System.Windows.Forms.ComboBox)
        Dim bFound As Boolean = False
        Dim sMagScale As Short

        ' Upper bound of mvMagScale, 3 for the four scales 1.0, 2.0, 3.0 and 5.0.
        ' SetupMagScaleValues must have run first.
        Dim nCount As Short = MagScaleValues()
        Dim sCurVal As Single = Requirements.ReqsGetResOptMagScale
        Dim nCur As Short

        With cmbResOptMagScale
            .Items.Clear()
            For nCur = 0 To nCount
                ' The 1.0 scale is labelled as the default. The row index is stored as item data,
                ' so rows and scale indexes match one to one.
                If MagScaleValue(nCur) = 1.0 Then
                    .Items.Add(VB6.Format(MagScaleValue(nCur), "0.0") & "x [default]")
                Else
                    .Items.Add(VB6.Format(MagScaleValue(nCur), "0.0") & "x")
                End If
                VB6.SetItemData(cmbResOptMagScale, nCur, nCur)
                ' Another exact Single comparison: the stored scale must equal one of the four
                ' array values to be found.
                If sCurVal = MagScaleValue(nCur) Then
                    .SelectedIndex = nCur
                    bFound = True
                End If
            Next nCur
            ' Unlike the CofC combo, an unmatched scale is written back to the requirements.
            ' MagScaleValueDefItem is 0, so the requirement becomes 1.0 and row 0 is selected.
            If bFound = False Then
                sMagScale = MagScaleValueDefItem
                Requirements.ReqsSetResOptMagScale((MagScaleValue(sMagScale)))
                .SelectedIndex = MagScaleValueDefItem
            End If
        End With
    End Sub

    ''' <summary>
    ''' Row 0 is the default-lens entry, the index DOF_FN_DEFAULT names, and rows 1 to 7 show the
    ''' F-numbers from mvDOFFn, so SetupDoFFn must have run first. The requirement stores the row
    ''' index, not the F-number: a stored 3 selects the F/5.6 row, and an index outside 0 to 7 is
    ''' reset to 0 in the requirements.
    ''' </summary>
    Public Sub FillComboResOptDoFFn(ByRef cmbResOptDoFFn As System.Windows.Forms.ComboBox)
        Dim bFound As Boolean = False
        Dim nCount As Short = DoFFnValues()
        Dim nCur As Short
        Dim szFN As String
        With cmbResOptDoFFn
            .Items.Clear()
            For nCur = 0 To nCount
                If nCur = 0 Then
                    .Items.Add("Default Lens F/Nos")
                Else
                    szFN = DoFFnValue(nCur)
                    .Items.Add("F/" & szFN)
                End If
                VB6.SetItemData(cmbResOptDoFFn, nCur, nCur)
                ' Item data was just set to nCur, so this compares the row index with the stored
                ' requirement index.
                If VB6.GetItemData(cmbResOptDoFFn, nCur) = Requirements.ReqsGetResOptDoFFn Then
                    .SelectedIndex = nCur
                    bFound = True
                End If
            Next nCur
            If bFound = False Then
                Requirements.ReqsSetResOptDoFFn(0)
                .SelectedIndex = 0
            End If
        End With
    End Sub

    Public Sub SetupDoFFn()
        ' The leading 0 only holds the place of the default-lens row, so each F-number's index
        ' matches its row in FillComboResOptDoFFn. UBound of this array is 7.
        mvDOFFn = New Object() {CInt(0), 2.8, 4, 5.6, 8, 11, 16, 22}
    End Sub
    Private Function DoFFnValues() As Short
        Return UBound(mvDOFFn)
    End Function
    ''' <summary>
    ''' Reads one F-number by row index. Index 0 gives 0, and an index above 7 throws from the array
    ''' access.
    ''' </summary>
    Public Function DoFFnValue(ByRef nItem As Short) As Single
        Return mvDOFFn(nItem)
    End Function

    Public Sub FillComboResOptNosExtraSoln(ByRef cmbNosExtraSoln As System.Windows.Forms.ComboBox)

        ' Offers 1, 2, 3, 5 and 10 extra systems, where 5 comes from
        ' CyneTiaExtraSolutions.enETN_Five. Unlike the other combos, the item data is the count
        ' itself, so the requirement holds a count: a stored 5 selects row 3.
        Dim mvSols As Object = New Object() {CInt(1), CInt(2), CInt(3), CyneTiaExtraSolutions.enETN_Five, CInt(10)}
        Dim nCount As Short = UBound(mvSols)
        Dim bFound As Boolean = False
        Dim nCur As Short

        With cmbNosExtraSoln
            .Items.Clear()
            For nCur = 0 To nCount
                If nCur = 0 Then
                    .Items.Add("1 extra system")
                Else
                    .Items.Add(mvSols(nCur) & " extra systems")
                End If
                ' Storing the count rather than the row index is what lets the comparison below
                ' match against the stored count directly.
                VB6.SetItemData(cmbNosExtraSoln, nCur, mvSols(nCur))
                If VB6.GetItemData(cmbNosExtraSoln, nCur) = Requirements.ReqsGetResOptNosExtraSoln Then
                    .SelectedIndex = nCur
                    bFound = True
                End If
            Next nCur
            ' a crude default is used, there is no real default, 1 is arbitrary
            If bFound = False Then
                ' For example, a stored 4 has no row, so the requirement becomes 1 and row 0 is
                ' selected.
                Requirements.ReqsSetResOptNosSolnExtra(1)
                .SelectedIndex = 0
            End If
        End With
    End Sub

    ' these are all fixed values
    Public Sub SetupCofCPresetValues()

        ' Twelve fixed values in mm, indexed 0 to 11. CofCPresetValue reads them, and
        ' FillComboSpecCOfC lists them after the Custom row. Calling this again replaces the whole
        ' array.
        mvCofC = New Object() {0.0017, 0.0022, 0.003, 0.0035, 0.004, 0.005, 0.006, 0.007, 0.008, 0.009, 0.01, 0.014}
    End Sub
    Private Function CofCPresetValues() As Short
        ' Returns the upper bound, not the count: 11 for twelve presets, which callers use
        ' directly as an inclusive loop end.
        Return UBound(mvCofC)
    End Function
    ''' <summary>
    ''' Returns preset nItem in mm. The array holds Object values, so the result is converted to
    ''' Single on return, and an index above 11 throws.
    ''' </summary>
    Public Function CofCPresetValue(ByRef nItem As Short) As Single
        Return mvCofC(nItem)
    End Function
    ''' <summary>
    ''' Index 5 points at 0.005 mm in mvCofC.
    ''' </summary>
    Public Function CofCValueDefItem() As Short
        ' There isn't a default in this version:
        ' When arrive at the page, nothing is selected until the user selects
        Return 5
    End Function
    ''' <summary>
    ''' Formats a value held in mm as micrometres with one or two decimals and a "um" suffix. For
    ''' example, 0.0017 gives "1.7um" and 0.014 gives "14.0um".
    ''' </summary>
    Public Function CofCValueFormated(ByVal sVal As Single) As String
        ' CVS are in mm
        ' formation should match that achieved by the list box,
        ' i.e. it is formating not transfer (double cnv)
        Return VB6.Format(CNV_MM_to_UM * sVal, "0.0#") & "um"
    End Function
    Public Sub SetupMagScaleValues()

        ' Upper bound 3. Index 0 holds 1.0, the value MagScaleValueDefItem points at.
        mvMagScale = New Object() {1.0, 2.0, 3.0, 5.0}
        ' with Mag >=16, toolmaker optics is all that is certain to work

    End Sub
    Private Function MagScaleValues() As Short
        Return UBound(mvMagScale)
    End Function
    ''' <summary>
    ''' Returns the scale at nItem. An index beyond 3 throws.
    ''' </summary>
    Public Function MagScaleValue(ByRef nItem As Short) As Single
        Return mvMagScale(nItem)
    End Function
    ''' <summary>
    ''' Index 0, the 1.0 scale, which FillComboResOptMagScale falls back to when the stored scale
    ''' matches no row.
    ''' </summary>
    Public Function MagScaleValueDefItem() As Short
        ' is set as 1 in version 140428
        Return 0
    End Function

    ''' <summary>
    ''' Chooses the magnification range routine. The afocal path works only from sMagTheory through
    ''' PlotMagFWDAfocal and ignores the input range, scale and reversal flag. The standard path
    ''' works from those inputs. Both paths write only the two ByRef outputs.
    ''' </summary>
    Public Sub MagMaxMinModified(ByVal bAfocal As Boolean, ByVal sMagTheory As Single, ByVal sScaleFocal As Single, ByVal sMagMinIn As Single, _
                ByVal sMagMaxIn As Single, ByVal bIsLensReversed As Boolean, ByRef sMagMinOut As Single, ByRef sMagMaxOut As Single)

        If bAfocal = True Then
            PlotMagFWDAfocal.MagMaxMinModifiedAfocal(sMagTheory, sMagMinOut, sMagMaxOut)
        Else
            MagMaxMinModifiedStandard((sScaleFocal), sMagMinIn, sMagMaxIn, bIsLensReversed, sMagMinOut, sMagMaxOut)
        End If
    End Sub
    Public Sub MagMaxMinModifiedStandard(ByVal sScaleFocal As Single, ByVal sMagMinIn As Single, ByVal sMagMaxIn As Single, ByVal bIsLensReversed As Boolean, ByRef sMagMinOut As Single, ByRef sMagMaxOut As Single)
        ' A focal scale below 1 leaves the range unchanged, so a scale of 0.8 gives back the input
        ' minimum and maximum.
        If sScaleFocal >= 1.0 Then
            ' In normal use the range widens at both ends. For example, scale 2 with an input of
            ' 0.5 to 3 gives 0.25 to 6.
            If bIsLensReversed = False Then
                ' normal use
                sMagMaxOut = (sMagMaxIn * sScaleFocal)
                sMagMinOut = (sMagMinIn / sScaleFocal)

            Else
                ' reversed use
                If (sMagMinIn <> 0.0) Then
                    ' Reversed use inverts the input range and applies the scale. With scale 2,
                    ' minimum -0.5 and maximum -0.2, the new maximum is (1 / -0.5) * 2 = -4 and
                    ' the new minimum is (1 / -0.2) / 2 = -2.5. A zero minimum would divide by
                    ' zero, so that case sets the maximum to -10 instead.
                    sMagMaxOut = ((1.0 / sMagMinIn) * sScaleFocal)
                Else
                    ' plotted as infinite
                    sMagMaxOut = -10
                End If
                sMagMinOut = ((1.0 / sMagMaxIn) / sScaleFocal)

                ' the maximum value should not be + for higher than 1x mag
                ' dont want to bother sort out the need here, just the appearance
                If sMagMinOut >= -1.0 Then
                    ' A reversed minimum at or above -1 is pushed just below it, so a computed
                    ' -0.8, or any positive value, becomes -1.0001.
                    sMagMinOut = -1.0001
                End If
            End If
        Else
            sMagMaxOut = sMagMaxIn
            sMagMinOut = sMagMinIn
        End If

    End Sub

    ''' <summary>
    ''' Display name for each adapter value. Any value outside the enum gives an empty string.
    ''' </summary>
    Public Function GetCameraAdapterName(ByRef nCameraAdapter As Short) As String
        Select Case nCameraAdapter
            Case CyneTiaCameraAdapt.enCA_CMount
                Return "C-Mount"
            Case CyneTiaCameraAdapt.enCA_FMount
                Return "F-Mount/Nikon"
            Case CyneTiaCameraAdapt.enCA_M42
                Return "M42 x 1"
            Case CyneTiaCameraAdapt.enCA_M72
                Return "M72 x 0.75"
            Case CyneTiaCameraAdapt.enCA_M58
                Return "M58 x 0.75"
            Case CyneTiaCameraAdapt.enCA_M95
                Return "M95 x 1"
            Case CyneTiaCameraAdapt.enCA_SMount
                Return "S-Mount"

            Case CyneTiaCameraAdapt.enCA_M90
                Return "M90 x 1"
            Case Else
                Return ""
        End Select
    End Function

    ''' <summary>
    ''' Returns False only for the MagX and Mivanex families, whose adapter length comes from the
    ''' custom value in GetCameraAdapterLen. Every other family is treated as fixed length.
    ''' </summary>
    Public Function IsCameraAdapterFixedLen(ByVal nLensFamily As Short) As Boolean
        Select Case nLensFamily
            Case CyneTiaLensType.enLT_MagX, CyneTiaLensType.enLT_Mivanex
                Return False '  valid still
                ' uniquely tied to lens family, so is used here instead of camera variable
            Case Else
                Return True
        End Select
    End Function

    ''' <summary>
    ''' MagX and Mivanex use the custom length, CCDLargeFormat takes a fixed length by focus type, and
    ''' every other family gives 0. The focus adapter length of 7.0 applies to C-Mount only.
    ''' </summary>
    Public Function GetCameraAdapterLen(ByRef nCameraAdapter As Short, ByRef nLensFamily As Short _
            , ByRef sCustomCAALen As Single, ByRef nFocusType As Short) As Single
        ' For example, a CCDLargeFormat lens with Smart Focus on M58 gives 2.5, while the same
        ' lens with a Focus Adapter on M42 gives 0.
        Select Case nLensFamily
            Case CyneTiaLensType.enLT_MagX, CyneTiaLensType.enLT_Mivanex
                Return sCustomCAALen

            Case Else
                If nLensFamily <> CyneTiaLensType.enLT_CCDLargeFormat Then
                    Return 0.0
                Else
                    Select Case nFocusType
                        Case CyneTiaFocusType.enFT_ModularFocus, CyneTiaFocusType.enFT_SmartFocus
                            Return GetCameraAdapterLen_ModSmartFocus(nCameraAdapter)

                        Case CyneTiaFocusType.enFT_FocusAdapter
                            If nCameraAdapter = CyneTiaCameraAdapt.enCA_CMount Then
                                Return 7.0
                            Else
                                ' c-mount only
                                Return 0.0
                            End If

                        Case Else
                            Return 0.0
                    End Select
                End If
        End Select
    End Function
    ''' <summary>
    ''' Length by adapter for Modular and Smart Focus. C-Mount, F-Mount and M42 share 0.7, and M90
    ''' and M95 share 2.7, while S-Mount and unknown values give 0.
    ''' </summary>
    Private Function GetCameraAdapterLen_ModSmartFocus(ByRef nCameraAdapter As Short) As Single
        Select Case nCameraAdapter
            Case CyneTiaCameraAdapt.enCA_CMount, CyneTiaCameraAdapt.enCA_FMount, CyneTiaCameraAdapt.enCA_M42
                Return 0.7
            Case CyneTiaCameraAdapt.enCA_M72
                Return 1.7
            Case CyneTiaCameraAdapt.enCA_M58
                Return 2.5
            Case CyneTiaCameraAdapt.enCA_M90, CyneTiaCameraAdapt.enCA_M95
                Return 2.7
            Case CyneTiaCameraAdapt.enCA_SMount
                Return 0.0
            Case Else
                Return 0.0
        End Select
    End Function

    ''' <summary>
    ''' Every family other than MagX and Mivanex gets a part number here, whereas GetCameraAdapterLen
    ''' gives a length only for CCDLargeFormat.
    ''' </summary>
    Public Function GetCameraAdapterPartNos(ByRef nLensFamily As Short, ByRef nCameraAdapter As Short, ByRef nFocusType As Short) As String
        ' see WIP - Codelists - Products
        Select Case nLensFamily
            ' MagX and Mivanex defer to their own configuration modules. The other families take
            ' the focus-adapter part only for the C-Mount plus Focus Adapter pair, and otherwise
            ' one part per adapter. S-Mount and unknown adapters give an empty string.
            Case CyneTiaLensType.enLT_MagX
                ' several camera adapters
                Return SystemMagXConfiguration.Gr5CATypePartCodeSelected(nCameraAdapter)

            Case CyneTiaLensType.enLT_Mivanex
                Return SystemMivanexConfiguration.PlaceHolder_Gr5CATypePartCodeAny(nCameraAdapter)

            Case Else
                ' FocusAdapter has only C-Mount limit, it has already been switched off
                If nFocusType = CyneTiaFocusType.enFT_FocusAdapter And nCameraAdapter = CyneTiaCameraAdapt.enCA_CMount Then
                    Return "2408-005-105-00"
                Else
                    Select Case nCameraAdapter
                        Case CyneTiaCameraAdapt.enCA_CMount
                            Return "2408-009-106-00"
                        Case CyneTiaCameraAdapt.enCA_FMount ' same as SMart and Modular focus
                            Return "2408-009-142-00"
                        Case CyneTiaCameraAdapt.enCA_M42
                            Return "2408-009-119-00"
                        Case CyneTiaCameraAdapt.enCA_M72
                            Return "2408-009-134-00"
                        Case CyneTiaCameraAdapt.enCA_M58
                            Return "2408-009-132-00"
                        Case CyneTiaCameraAdapt.enCA_M95
                            Return "2408-009-155-00"
                        Case CyneTiaCameraAdapt.enCA_M90
                            Return "2408-009-166-00"

                        Case CyneTiaCameraAdapt.enCA_SMount
                            Return "" ' Not repaired by design

                        Case Else
                            Return ""
                    End Select
                End If
        End Select
    End Function
    ''' <summary>
    ''' Returns a part only when Requirements.ReqsUseLINOCameraAdaptAdapter says the extra adapter
    ''' is used. A custom adapter is reported as "user made" for Specials, MagX and Mivanex and as
    ''' empty for other families; otherwise the fixed stock part is returned.
    ''' GetCameraAdapterAdapterLen makes the same requirement test first.
    ''' </summary>
    Public Function GetCameraAdapterAdapterPartNos(ByRef nLensFamily As Short, ByRef bCustomCAA As Boolean, ByRef nCameraAdapter As Short, ByRef nFocusType As Short) As String
        If Requirements.ReqsUseLINOCameraAdaptAdapter(nLensFamily, bCustomCAA, nCameraAdapter, nFocusType) = True Then
            If bCustomCAA = True Then
                Select Case nLensFamily
                    Case CyneTiaLensType.enLT_Specials, CyneTiaLensType.enLT_MagX, CyneTiaLensType.enLT_Mivanex
                        Return "user made"
                    Case Else
                        Return "" ' should never happen, no clue what it is
                End Select
            Else
                Return "2408-005-104-00"
            End If
        Else
            Return ""
        End If
    End Function
    Public Function GetCameraAdapterAdapterLen(ByRef nLensFamily As Short, ByRef bCustomCAA As Boolean, ByRef sCustomCAALen As Single _
            , ByRef nCameraAdapter As Short, ByRef nFocusType As Short) As Single
        ' A custom adapter uses the supplied length whatever the family, and the stock adapter is
        ' 11.0. When the requirement test fails, the length is 0.
        If Requirements.ReqsUseLINOCameraAdaptAdapter(nLensFamily, bCustomCAA, nCameraAdapter, nFocusType) = True Then
            If bCustomCAA = True Then
                Return sCustomCAALen
            Else
                Return 11.0
            End If
        Else
            Return 0.0
        End If
    End Function


    ''' <summary>
    ''' Reads the current adapter and custom length from the requirements and hands them to the
    ''' overload below.
    ''' </summary>
    Public Function GetCameraBodyLen() As Single
        Dim nCA As Integer = Requirements.ReqsGetLINOCameraAdapter
        Dim CustomLen As Single = Requirements.GetCameraBodyCustLen
        Return GetCameraBodyLen(nCA, CustomLen)
    End Function
    ''' <summary>
    ''' C-Mount, F-Mount and S-Mount return the fixed constants 17.5, 46.5 and 6.8. The five
    ''' threaded adapters return sCustLen. Any other value hits the empty Case Else and returns 0,
    ''' the default of the unassigned Single.
    ''' </summary>
    Public Function GetCameraBodyLen(ByVal nCameraAdapter As Integer, ByVal sCustLen As Single) As Single
        Dim sCameraBodyLen As Single
        Select Case nCameraAdapter
            Case CyneTiaCameraAdapt.enCA_CMount
                sCameraBodyLen = C_MOUNT_CBD
            Case CyneTiaCameraAdapt.enCA_FMount
                sCameraBodyLen = F_MOUNT_CBD
            Case CyneTiaCameraAdapt.enCA_M42
                sCameraBodyLen = sCustLen
            Case CyneTiaCameraAdapt.enCA_M72
                sCameraBodyLen = sCustLen
            Case CyneTiaCameraAdapt.enCA_M58
                sCameraBodyLen = sCustLen
            Case CyneTiaCameraAdapt.enCA_M90
                sCameraBodyLen = sCustLen
            Case CyneTiaCameraAdapt.enCA_M95
                sCameraBodyLen = sCustLen
            Case CyneTiaCameraAdapt.enCA_SMount
                sCameraBodyLen = S_MOUNT_CBD
            Case Else

        End Select
        Return sCameraBodyLen
    End Function

    ''' <summary>
    ''' Only a CCDLargeFormat lens with a Focus Adapter gets a counter ring part. Every other
    ''' combination gives an empty string.
    ''' </summary>
    Public Function GetCounterRingPartNos(ByRef nLensType As Short, ByRef nLINOFocusType As Short) As String
        If nLensType <> CyneTiaLensType.enLT_CCDLargeFormat Then
            Return ""
        End If
        Select Case nLINOFocusType
            Case CyneTiaFocusType.enFT_FocusAdapter
                Return "2408-005-102-00"
            Case Else
                Return ""
        End Select
    End Function
    ' not sure if should take into account any LINO nFocusType dependency here
    Public Function GetCounterRingLen(ByRef nLensType As Short, ByRef nLINOFocusType As Short) As Single
        ' Every branch returns 0, so the counter ring adds no length for any lens or focus type.
        If nLensType <> CyneTiaLensType.enLT_CCDLargeFormat Then
            Return 0.0
        End If
        Select Case nLINOFocusType
            Case CyneTiaFocusType.enFT_FocusAdapter
                Return 0.0
            Case Else
                Return 0.0
        End Select
    End Function

    Public Function GetExtTubeOptionsNos(ByRef nLensType As Short, ByRef nCameraAdapter As Short _
            , ByRef nFocusType As Short, ByRef bMeVisC As Boolean) As Short

        ' Counts the tube choices that GetExtTubeVals and GetExtTubePartNos fill from slot 1
        ' upward. Fixed macro lenses get none. Focusing lenses get 6 for MeVisC, 3 when
        ' TEMP0809_ShowFMountRings is True, and 0 otherwise. All other families go by focus type,
        ' with M72, M90 and M95 limited to one tube: Smart Focus on C-Mount gives 4, but on M95
        ' gives 1. A focus type with no case, such as enFT_NotNeeded, leaves the count at 0.
        Dim nExtTubeOptionsNos As Short
        If nLensType = CyneTiaLensType.enLT_CCDMacroFixed Then
            nExtTubeOptionsNos = 0
        ElseIf nLensType = CyneTiaLensType.enLT_CCDFocusing Then
            If bMeVisC = True Then
                nExtTubeOptionsNos = 6
            Else
                If TEMP0809_ShowFMountRings() = True Then
                    nExtTubeOptionsNos = 3
                    ' 1094.2408.xxx.012 <5% focus shift
                    ' 1094.2408.xxx.020 <10%
                    ' 1094.2408.xxx.030 <15%
                Else
                    nExtTubeOptionsNos = 0
                    ' no custom parts available
                End If
            End If
        Else
            ' M72, M90 and M95 adapters get one tube.
            Dim bM72M90orM95 As Boolean
            ' These three adapters share the single-tube rule for Modular and Smart Focus.
            ' GetExtTubeVals and GetExtTubePartNos repeat the same test, so all three must list
            ' the same adapters.
            If (nCameraAdapter = CyneTiaCameraAdapt.enCA_M72 Or nCameraAdapter = CyneTiaCameraAdapt.enCA_M90 Or nCameraAdapter = CyneTiaCameraAdapt.enCA_M95) Then
                bM72M90orM95 = True
            Else
                bM72M90orM95 = False
            End If

            Select Case nFocusType
                Case CyneTiaFocusType.enFT_ModularFocus
                    If bM72M90orM95 = False Then
                        nExtTubeOptionsNos = 3
                    Else
                        nExtTubeOptionsNos = 1
                    End If
                Case CyneTiaFocusType.enFT_SmartFocus
                    If bM72M90orM95 = False Then
                        nExtTubeOptionsNos = 4
                    Else
                        nExtTubeOptionsNos = 1
                    End If
                Case CyneTiaFocusType.enFT_FocusAdapter
                    nExtTubeOptionsNos = 1
                Case CyneTiaFocusType.enFT_FocusUnit
                    nExtTubeOptionsNos = 0
                Case CyneTiaFocusType.enFT_FocusTubeInspec ' focus tube
                    nExtTubeOptionsNos = 0 ' already has virtually an extension tube
                Case CyneTiaFocusType.enFT_DIY
                    nExtTubeOptionsNos = 1
            End Select
        End If
        Return nExtTubeOptionsNos
    End Function
    ' output variables
    Public Sub GetExtTubeVals( _
        ByRef nLensType As Short, ByRef nCameraAdapter As Short, ByRef nFocusType As Short _
            , ByRef bMeVisC As Boolean, ByRef sTubeValsMin() As Single, ByRef sTubeValsMax() As Single)

        ' the range of an option is set,
        ' but a previously selected option may have been invalidated by changes to the lens or the focus type
        Dim nExtTubeOptionsNos As Short

        ' Fills slots 1 upward of the caller's arrays with tube lengths, in the same slot order as
        ' GetExtTubePartNos, so slot i of each array describes the same tube. The arrays must
        ' already be large enough for the count from GetExtTubeOptionsNos (up to index 6 for
        ' MeVisC), because nothing here resizes them. Every path that sets lengths then replaces
        ' sTubeValsMax with a copy of sTubeValsMin, so each tube has one fixed length with equal
        ' minimum and maximum.
        Dim bM72orM95orM90 As Boolean
        If nLensType = CyneTiaLensType.enLT_CCDMacroFixed Then
            nExtTubeOptionsNos = 0
        ElseIf nLensType = CyneTiaLensType.enLT_CCDFocusing Then
            ' The count is fetched only for consistency with the other branch. The lengths here
            ' are set by the MeVisC flag and TEMP0809_ShowFMountRings directly, matching the 6 or
            ' 3 slots that count reports.
            nExtTubeOptionsNos = GetExtTubeOptionsNos(nLensType, nCameraAdapter, nFocusType, bMeVisC)
            If bMeVisC = True Then
                sTubeValsMin(1) = 0.5
                sTubeValsMin(2) = 1.0
                sTubeValsMin(3) = 5.0
                sTubeValsMin(4) = 10.0
                sTubeValsMin(5) = 20.0
                sTubeValsMin(6) = 40.0
            Else
                If TEMP0809_ShowFMountRings() = True Then
                    sTubeValsMin(1) = 12.0
                    sTubeValsMin(2) = 20.0
                    sTubeValsMin(3) = 36.0
                End If
            End If
            ' The copy is made even when neither branch filled a slot, so sTubeValsMax then
            ' mirrors whatever the caller passed in sTubeValsMin.
            sTubeValsMax = VB6.CopyArray(sTubeValsMin)
        Else
            If (nCameraAdapter = CyneTiaCameraAdapt.enCA_M72 Or nCameraAdapter = CyneTiaCameraAdapt.enCA_M90 Or nCameraAdapter = CyneTiaCameraAdapt.enCA_M95) Then
                bM72orM95orM90 = True
            Else
                bM72orM95orM90 = False
            End If

            nExtTubeOptionsNos = GetExtTubeOptionsNos(nLensType, nCameraAdapter, nFocusType, bMeVisC)
            ' The count check repeats GetExtTubeOptionsNos, so focus types with no tubes, such as
            ' Focus Unit and Focus Tube, leave both arrays untouched.
            If nExtTubeOptionsNos > 0 Then


                ' confusing name, these values are assuming difference
                Select Case nFocusType
                    Case CyneTiaFocusType.enFT_ModularFocus

                        ' Modular Focus gives three tubes of 24.5, 60 and 87.5 for most adapters,
                        ' while M72, M90 and M95 get a single tube of 24.
                        If bM72orM95orM90 = False Then
                            sTubeValsMin(1) = 24.5
                            sTubeValsMin(2) = 60.0
                            sTubeValsMin(3) = 87.5
                        Else
                            sTubeValsMin(1) = 24.0
                        End If

                        sTubeValsMax = VB6.CopyArray(sTubeValsMin)
                    Case CyneTiaFocusType.enFT_SmartFocus

                        ' Smart Focus gives four tubes of 12, 24, 48 and 120, or a single tube of
                        ' 24 for M72, M90 and M95.
                        If bM72orM95orM90 = False Then
                            sTubeValsMin(1) = 12
                            sTubeValsMin(2) = 24
                            sTubeValsMin(3) = 48
                            sTubeValsMin(4) = 120
                        Else
                            sTubeValsMin(1) = 24.0
                        End If

                        sTubeValsMax = VB6.CopyArray(sTubeValsMin)
                    Case CyneTiaFocusType.enFT_FocusAdapter

                        ' Just the adapter
                        sTubeValsMin(1) = 11.0

                        sTubeValsMax = VB6.CopyArray(sTubeValsMin)
                    Case CyneTiaFocusType.enFT_FocusUnit

                        sTubeValsMin(1) = 11.0

                        sTubeValsMax = VB6.CopyArray(sTubeValsMin)

                    Case CyneTiaFocusType.enFT_FocusTubeInspec

                        sTubeValsMin(1) = 0.0

                        sTubeValsMax = VB6.CopyArray(sTubeValsMin)

                    Case CyneTiaFocusType.enFT_DIY

                        sTubeValsMin(1) = 0.0

                        sTubeValsMax = VB6.CopyArray(sTubeValsMin)

                End Select
            Else
                ' 0 extension tubes options

            End If
        End If
    End Sub


    ''' <summary>
    ''' Fills part numbers and drawing keys into slots 1 upward, using the same slots and counts as
    ''' GetExtTubeVals. The caller must size the arrays, and any slot a branch does not cover keeps
    ''' its previous contents.
    ''' </summary>
    Public Sub GetExtTubePartNos(ByRef nLensType As Short, ByRef nCameraAdapter As Short _
            , ByRef nFocusType As Short, ByRef bMeVisC As Boolean, ByRef szTubePartNos() As String, ByRef szExtTubeDrgKeys() As String)

        Dim bM72orM95orM90 As Boolean
        Dim nExtTubeOptionsNosPresent As Short
        If nLensType = CyneTiaLensType.enLT_CCDMacroFixed Then
            nExtTubeOptionsNosPresent = 0
        ElseIf nLensType = CyneTiaLensType.enLT_CCDFocusing Then
            nExtTubeOptionsNosPresent = GetExtTubeOptionsNos(nLensType, nCameraAdapter, nFocusType, bMeVisC)
            ' MeVisC gets six parts and six drawing keys. The drawing keys run from the thinnest
            ' tube in slot 1 to the thickest in slot 6, matching the 0.5 to 40 lengths set by
            ' GetExtTubeVals.
            If bMeVisC = True Then
                szTubePartNos(1) = "2408-017-113-00"
                szTubePartNos(2) = "2408-017-112-00"
                szTubePartNos(3) = "2408-017-111-00"
                szTubePartNos(4) = "2408-017-110-00"
                szTubePartNos(5) = "2408-017-109-00"
                szTubePartNos(6) = "2408-017-108-00"
                szExtTubeDrgKeys(1) = "ext_tube_pentax_0_5mm"
                szExtTubeDrgKeys(2) = "ext_tube_pentax_1mm"
                szExtTubeDrgKeys(3) = "ext_tube_pentax_5mm"
                szExtTubeDrgKeys(4) = "ext_tube_pentax_10mm"
                szExtTubeDrgKeys(5) = "ext_tube_pentax_20mm"
                szExtTubeDrgKeys(6) = "ext_tube_pentax_40mm"
            Else
                ' Filled only when TEMP0809_ShowFMountRings is True, the same test that sets the
                ' count to 3 in GetExtTubeOptionsNos.
                If TEMP0809_ShowFMountRings() = True Then
                    szTubePartNos(1) = "1094.2408.xxx.012"
                    szTubePartNos(2) = "1094.2408.xxx.020"
                    szTubePartNos(3) = "1094.2408.xxx.030"
                    szExtTubeDrgKeys(1) = "ext_tube_pentax_0_5mm"
                    szExtTubeDrgKeys(2) = "ext_tube_pentax_1mm"
                    szExtTubeDrgKeys(3) = "ext_tube_pentax_5mm"
                End If
            End If
        Else
            If (nCameraAdapter = CyneTiaCameraAdapt.enCA_M72 Or nCameraAdapter = CyneTiaCameraAdapt.enCA_M90 Or nCameraAdapter = CyneTiaCameraAdapt.enCA_M95) Then
                bM72orM95orM90 = True
            Else
                bM72orM95orM90 = False
            End If

            nExtTubeOptionsNosPresent = GetExtTubeOptionsNos(nLensType, nCameraAdapter, nFocusType, bMeVisC)
            If nExtTubeOptionsNosPresent > 0 Then


                Select Case nFocusType
                    Case CyneTiaFocusType.enFT_ModularFocus
                        If bM72orM95orM90 = False Then
                            szTubePartNos(1) = "2408-009-113-00" ' WIP notation n1635863
                            szTubePartNos(2) = "2408-009-123-00"
                            szTubePartNos(3) = "2408-009-122-00"
                            szExtTubeDrgKeys(1) = "ext_tube_mod_focus_25mm"
                            szExtTubeDrgKeys(2) = "ext_tube_mod_focus_60mm"
                            szExtTubeDrgKeys(3) = "ext_tube_mod_focus_87_5mm"
                        Else
                            ' M72, M95 and M90 each have their own part but share one drawing key.
                            ' The last Else is M90, because bM72orM95orM90 already limits the
                            ' adapter to those three.
                            If nCameraAdapter = CyneTiaCameraAdapt.enCA_M72 Then
                                szTubePartNos(1) = "2408-009-135-00" ' WIP notation n1635863
                                szExtTubeDrgKeys(1) = "ext_tube_m72"
                            Else
                                If nCameraAdapter = CyneTiaCameraAdapt.enCA_M95 Then
                                    szTubePartNos(1) = "2408-009-156-00" ' WIP notation n1635863
                                    szExtTubeDrgKeys(1) = "ext_tube_m72"
                                Else
                                    szTubePartNos(1) = "2408-009-167-00" ' WIP notation n1635863
                                    szExtTubeDrgKeys(1) = "ext_tube_m72"
                                End If
                            End If
                        End If
                    Case CyneTiaFocusType.enFT_SmartFocus
                        If bM72orM95orM90 = False Then
                            szTubePartNos(1) = "2408-021-108-00" ' WIP notation n1635863
                            szTubePartNos(2) = "2408-021-109-00"
                            szTubePartNos(3) = "2408-021-110-00"
                            szTubePartNos(4) = "2408-021-111-00"
                            szExtTubeDrgKeys(1) = "ext_tube_smart_focus_12mm"
                            szExtTubeDrgKeys(2) = "ext_tube_smart_focus_24mm"
                            szExtTubeDrgKeys(3) = "ext_tube_smart_focus_48mm"
                            szExtTubeDrgKeys(4) = "ext_tube_smart_focus_120mm"

                        Else
                            ' Same three-way adapter split as the Modular Focus branch, with the
                            ' same part numbers, so a single-tube change must be made in both.
                            If nCameraAdapter = CyneTiaCameraAdapt.enCA_M72 Then
                                szTubePartNos(1) = "2408-009-135-00" ' WIP notation n1635863
                                szExtTubeDrgKeys(1) = "ext_tube_m72"
                            Else
                                If nCameraAdapter = CyneTiaCameraAdapt.enCA_M95 Then
                                    szTubePartNos(1) = "2408-009-156-00" ' WIP notation n1635863
                                    szExtTubeDrgKeys(1) = "ext_tube_m72"
                                Else
                                    szTubePartNos(1) = "2408-009-167-00" ' WIP notation n1635863
                                    szExtTubeDrgKeys(1) = "ext_tube_m72"
                                End If
                            End If
                        End If
                    ' DIY sets only the part text "Custom" and no drawing key, so slot 1 of
                    ' szExtTubeDrgKeys keeps whatever it held before.
                    Case CyneTiaFocusType.enFT_FocusAdapter
                        ' just the adapter, from get camera adapter
                        szTubePartNos(1) = "2408-005-106-00"
                        szExtTubeDrgKeys(1) = "fas_ext_tube_106"
                    Case CyneTiaFocusType.enFT_FocusUnit
                        ' also just the adapter
                    Case CyneTiaFocusType.enFT_FocusTubeInspec
                        'nothing

                    Case CyneTiaFocusType.enFT_DIY
                        ' as it is an existing standard item the release manager will complain about any change,
                        ' even though this is fine
                        szTubePartNos(1) = "Custom"

                End Select
            Else

            End If
        End If
    End Sub

    ''' <summary>
    ''' Module-wide switch for the Focus Unit option, False until ReqsSetUseFocusType turns it on.
    ''' UsableFocusTypes reads it, so GetFocusTypesForLens never offers Focus Unit while it is
    ''' False.
    ''' </summary>
    Private mbUseFocusUnit As Boolean = False
    ''' <summary>
    ''' Only enFT_FocusUnit can be switched. A call for any other focus type does nothing.
    ''' </summary>
    Public Sub ReqsSetUseFocusType(ByVal nFocusType As CyneTiaFocusType, ByVal bUsable As Boolean)
        If nFocusType = CyneTiaFocusType.enFT_FocusUnit Then
            mbUseFocusUnit = bUsable
        End If
    End Sub

    ''' <summary>
    ''' Reports the switch for Focus Unit. Any other type reaches the end without a Return and
    ''' yields False, the Boolean default.
    ''' </summary>
    Public Function ReqsGetUseFocusType(ByVal nFocusType As CyneTiaFocusType) As Boolean
        If nFocusType = CyneTiaFocusType.enFT_FocusUnit Then
            Return mbUseFocusUnit
        Else

        End If
    End Function

    ''' <summary>
    ''' The range NotNeeded To SmartFocus covers -1, 0 and 1 by enum value, so the cases together
    ''' cover all seven focus types, and only Focus Unit depends on the switch.
    ''' </summary>
    Private Function UsableFocusTypes(ByVal nFocusType As CyneTiaFocusType) As Boolean
        Select Case nFocusType
            Case CyneTiaFocusType.enFT_NotNeeded To CyneTiaFocusType.enFT_SmartFocus, CyneTiaFocusType.enFT_FocusAdapter, CyneTiaFocusType.enFT_FocusTubeInspec, CyneTiaFocusType.enFT_DIY
                Return True
            Case CyneTiaFocusType.enFT_FocusUnit
                Return mbUseFocusUnit
        End Select
    End Function


    Public Sub GetFocusTypesForLens(ByRef nLensType As Short, ByRef szLensName As String, ByVal szPartNos As String, ByRef bFocusTypes() As Boolean, ByVal nTypeOffset As Short)
        ' Sets bFocusTypes(type - nTypeOffset) True for each focus type the lens may use. With
        ' nTypeOffset = -1, enFT_NotNeeded lands in slot 0 and enFT_DIY in slot 6, so the array
        ' must span those slots. All slots are cleared first, then the lens rules turn some on,
        ' and the final loop turns off any type that UsableFocusTypes rejects.
        Dim nTUsable As Integer
        Dim nFocusType As Short

        For nFocusType = -1 To CyneTiaFocusType.enFT_DIY
            bFocusTypes(nFocusType - nTypeOffset) = False
        Next

        ' Families other than CCDLargeFormat need no focuser, so only the NotNeeded slot is set.
        If nLensType <> CyneTiaLensType.enLT_CCDLargeFormat Then
            bFocusTypes(-1 - nTypeOffset) = True
        Else
            ' these are difference limited to some lenses, for this lens
            'RELOGIC currently, assuming only deactivation here

            If Not IsLensInspec(szLensName) Then
                ' A non-Inspec large-format lens starts with Modular, Smart, Focus Adapter and
                ' Focus Unit, then specific part numbers remove some. For example,
                ' "0701-389-000-20" loses Smart Focus, while "0703-109-000-20" keeps only Modular
                ' and gains Focus Tube. No branch sets the DIY slot, so it stays False.
                bFocusTypes(CyneTiaFocusType.enFT_ModularFocus - nTypeOffset) = True
                bFocusTypes(CyneTiaFocusType.enFT_SmartFocus - nTypeOffset) = True
                bFocusTypes(CyneTiaFocusType.enFT_FocusAdapter - nTypeOffset) = True
                bFocusTypes(CyneTiaFocusType.enFT_FocusUnit - nTypeOffset) = True

                Select Case szPartNos

                    Case "0703-109-000-20"
                        bFocusTypes(CyneTiaFocusType.enFT_SmartFocus - nTypeOffset) = False
                        bFocusTypes(CyneTiaFocusType.enFT_FocusAdapter - nTypeOffset) = False
                        bFocusTypes(CyneTiaFocusType.enFT_FocusUnit - nTypeOffset) = False
                        bFocusTypes(CyneTiaFocusType.enFT_FocusTubeInspec - nTypeOffset) = True
                    Case "0701-404-000-20"
                        bFocusTypes(CyneTiaFocusType.enFT_SmartFocus - nTypeOffset) = False
                        bFocusTypes(CyneTiaFocusType.enFT_FocusAdapter - nTypeOffset) = False
                        bFocusTypes(CyneTiaFocusType.enFT_FocusUnit - nTypeOffset) = False
                    Case "0701-389-000-20", "0801-272-000-20"
                        bFocusTypes(CyneTiaFocusType.enFT_SmartFocus - nTypeOffset) = False
                    Case "0801-273-000-20"
                        bFocusTypes(CyneTiaFocusType.enFT_SmartFocus - nTypeOffset) = False
                    Case Else


                End Select
            Else
                ' Inspec names never get Smart Focus, Focus Adapter or Focus Unit. Those that
                ' IsLensInspecWithFocusTube accepts also get the Focus Tube slot.
                If Not IsLensInspecWithFocusTube(szLensName) Then
                    bFocusTypes(CyneTiaFocusType.enFT_ModularFocus - nTypeOffset) = True
                Else
                    bFocusTypes(CyneTiaFocusType.enFT_FocusTubeInspec - nTypeOffset) = True
                    bFocusTypes(CyneTiaFocusType.enFT_ModularFocus - nTypeOffset) = True ' inspecs always have modular focus as an option
                End If
            End If
        End If

        ' this removes any then obsolete focus methods
        For nFocusType = -1 To CyneTiaFocusType.enFT_DIY
            ' The And keeps every earlier False, and also drops Focus Unit unless mbUseFocusUnit
            ' is set.
            nTUsable = nFocusType - nTypeOffset
            bFocusTypes(nTUsable) = bFocusTypes(nTUsable) And UsableFocusTypes(nFocusType)
        Next
    End Sub

    ''' <summary>
    ''' The highest focus type that SystemsSetup loops over from enFT_NotNeeded, the same upper end
    ''' GetFocusTypesForLens fills.
    ''' </summary>
    Public Function GetFocusTypeHigh() As Short
        Return CyneTiaFocusType.enFT_DIY
    End Function

    ''' <summary>
    ''' Names exist only for CCDLargeFormat. Other families and enFT_NotNeeded give an empty string,
    ''' and DIY is shown as "Engineered".
    ''' </summary>
    Public Function GetFocusTypeName(ByRef nLensType As Short, ByRef nFocusType As Short) As String
        ' cost and similar: need to correct for other non standard
        If nLensType <> CyneTiaLensType.enLT_CCDLargeFormat Then
            Return ""
        Else
            Select Case nFocusType
                Case CyneTiaFocusType.enFT_ModularFocus
                    Return "Modular Focus"
                Case CyneTiaFocusType.enFT_SmartFocus
                    Return "Smart Focus"
                Case CyneTiaFocusType.enFT_FocusAdapter
                    Return "Focus Adapter"
                Case CyneTiaFocusType.enFT_FocusUnit
                    Return "Focus Unit"
                Case CyneTiaFocusType.enFT_FocusTubeInspec
                    Return "Focus Tube"
                Case CyneTiaFocusType.enFT_DIY
                    Return "Engineered"
                Case Else
                    Return ""
            End Select
        End If
    End Function

    ''' <summary>
    ''' Non-large-format families report 1. Focus Unit gives 3, matching the three sizes that
    ''' GetFocuserPartNos and the distance functions handle. Focus Tube gives 7, matching the seven
    ''' parts in each table of GetFocuserPartNos_InspecFocusType_M78M95. enFT_NotNeeded matches no
    ''' case and returns 0.
    ''' </summary>
    Public Function GetFocuserNosEffective(ByRef nLensType As Short, ByRef nLINOFocusType As Short) As Short
        ' not used:   nFocusUnitNos As Short, ByRef szLensPartNos As String, ByRef bIsReversed As Boolean
        If nLensType <> CyneTiaLensType.enLT_CCDLargeFormat Then
            Return 1
        Else
            Select Case nLINOFocusType
                Case CyneTiaFocusType.enFT_ModularFocus
                    Return 1
                Case CyneTiaFocusType.enFT_SmartFocus
                    Return 1
                Case CyneTiaFocusType.enFT_FocusAdapter
                    Return 1
                Case CyneTiaFocusType.enFT_FocusUnit
                    Return 3
                Case CyneTiaFocusType.enFT_FocusTubeInspec
                    Return 7
                Case CyneTiaFocusType.enFT_DIY
                    Return 0
            End Select

        End If
    End Function
    ' this could pass limited variables
    Public Function GetFocuserPartNos(ByRef nLensType As Short, ByVal nCameraAdapter As Short, ByRef nFocusType As Short, ByRef nFocusUnitNos As Short, ByRef szLensPartNos As String, ByRef bIsReversed As Boolean) As String
        ' Non-large-format families return "---" rather than an empty string. Modular and Smart
        ' Focus have one part each. Focus Unit picks a part by nFocusUnitNos 1 to 3 from one of
        ' two tables chosen by lens part number. Focus Tube is handed to the adapter-specific
        ' tables.
        If nLensType <> CyneTiaLensType.enLT_CCDLargeFormat Then
            Return "---"
        Else

            Select Case nFocusType
                Case CyneTiaFocusType.enFT_ModularFocus
                    Return "2408-009-000-42"
                Case CyneTiaFocusType.enFT_SmartFocus
                    Return "2408-021-000-43"
                Case CyneTiaFocusType.enFT_FocusAdapter
                    'no focus
                    Return ""

                Case CyneTiaFocusType.enFT_FocusUnit
                    Select Case szLensPartNos
                        ' The same eight part numbers appear in GetLensAdapterPartNos and
                        ' GetLensAdapterLen_ModFocus, so the three lists should be kept identical.
                        Case "0701-398-000-40", "0703-096-000-40", "0703-096-000-41", "0703-028-000-21", "0703-028-000-24" _
                                    , "0703-043-000-22", "0703-043-000-20", "0701-277-000-40"

                            ' < 34mm EFL lens
                            Select Case nFocusUnitNos
                                Case 1
                                    Return "2408-012-000-35"
                                Case 2
                                    Return "2408-012-000-36"
                                Case 3
                                    Return "2408-012-000-37"
                                Case Else
                                    Return ""
                            End Select

                        Case Else

                            'also used for other m72 and M95 applications
                            Select Case nFocusUnitNos
                                Case 1
                                    Return "2408-012-000-23"
                                Case 2
                                    Return "2408-012-000-28"
                                Case 3
                                    Return "2408-012-000-29"
                                Case Else
                                    Return ""
                            End Select
                    End Select
                Case CyneTiaFocusType.enFT_FocusTubeInspec
                    Return GetFocuserPartNos_InspecFocusType_M78M95(szLensPartNos, bIsReversed, nCameraAdapter, nFocusUnitNos)

                Case CyneTiaFocusType.enFT_DIY
                    Return ""
                Case Else
                    Return ""
            End Select
        End If
    End Function

    Private Function GetFocuserPartNos_InspecFocusType_M78M95(ByVal szLensPartNos As String, ByVal bIsReversed As Boolean, ByVal nCameraAdapter As CyneTiaCameraAdapt, ByVal nFocusUnitNos As Integer) As String


        ' Chooses the M95 table or the table for every other adapter. Within each table, counts 1
        ' to 6 select a part, and any other count, including 7 and 0, selects the last. The
        ' distance tables pair each M95 part with the other table's part at the same count, so
        ' both give the same distances.
        If nCameraAdapter = CyneTiaCameraAdapt.enCA_M95 Then
            'also used for other m72 and M95 applications
            Select Case nFocusUnitNos
                Case 1
                    Return "2408-012-000-43"
                Case 2
                    Return "2408-012-000-41"
                Case 3
                    Return "2408-012-000-45"
                Case 4
                    Return "2408-012-000-48"
                Case 5
                    Return "2408-012-000-46"
                Case 6
                    Return "2408-012-000-49"
                Case Else
                    Return "2408-012-000-50"
            End Select

        Else
            'also used for other m72 and M95 applications
            Select Case nFocusUnitNos
                Case 1
                    Return "2408-012-000-30"
                Case 2
                    Return "2408-012-000-31"
                Case 3
                    Return "2408-012-000-33"
                Case 4
                    Return "2408-012-000-38"
                Case 5
                    Return "2408-012-000-47"
                Case 6
                    Return "2408-012-000-39"
                Case Else
                    Return "2408-012-000-40"
            End Select
        End If
    End Function

    ' these are defined by frame contact
    Public Function GetFocuserDistMin(ByRef nLensType As Short, ByRef nCameraAdapter As Integer, ByRef nFocusType As Short, ByRef nFocusUnitNos As Short, ByRef szLensPartNos As String, ByRef bIsReversed As Boolean _
                        , ByVal szFocuserPartNosIFT As String) As Single
        ' Nearest focuser distance by focus type. Focus Unit uses nFocusUnitNos 1 to 3 (63.6,
        ' 93.0, 120.7), and any other count leaves 0. Focus Tube needs the focuser part already
        ' chosen by GetFocuserPartNos, passed in as szFocuserPartNosIFT.
        Dim sFocuserDist As Single
        If nLensType <> CyneTiaLensType.enLT_CCDLargeFormat Then
            sFocuserDist = 0.0
        Else

            Select Case nFocusType
                Case CyneTiaFocusType.enFT_ModularFocus
                    sFocuserDist = 15.8
                Case CyneTiaFocusType.enFT_SmartFocus
                    sFocuserDist = 15.0
                Case CyneTiaFocusType.enFT_FocusAdapter
                    sFocuserDist = 0.0
                Case CyneTiaFocusType.enFT_FocusUnit
                    Select Case nFocusUnitNos
                        Case 1
                            sFocuserDist = 63.6
                        Case 2
                            sFocuserDist = 93.0
                        Case 3
                            sFocuserDist = 120.7
                    End Select

                Case CyneTiaFocusType.enFT_FocusTubeInspec
                    ' The lookup works on the focuser part number alone, so GetFocuserPartNos must
                    ' run before this for the Focus Tube case.
                    sFocuserDist = GetFocuserDistMin_InspecFocusType_V41(szFocuserPartNosIFT, bIsReversed, nCameraAdapter)
                Case CyneTiaFocusType.enFT_DIY
                    sFocuserDist = 0.0
            End Select

            ' these lenses are fitted with the m32 to m30.5 lens adapter
            Select Case szLensPartNos
                ' These two lenses carry the M32-to-M30.5 adapter, so its 3.5 width is added. For
                ' example, Modular Focus on "0801-272-000-20" gives 15.8 + 3.5 = 19.3.
                Case "0801-272-000-20", "0801-273-000-20"
                    sFocuserDist += M32_adaptor_width
            End Select
        End If
        Return sFocuserDist

    End Function

    Private Function GetFocuserDistMin_InspecFocusType_V41(ByVal szFocuserPartNos As String, ByVal bIsReversed As Boolean, ByVal nCameraAdapter As CyneTiaCameraAdapt) As Single

        ' Each Case pairs the M95 part and the other-adapter part that
        ' GetFocuserPartNos_InspecFocusType_M78M95 gives for the same count, so both share one
        ' distance. For count 1 the minimum is 108.6. A part number not in the table falls out of
        ' the Select and returns 0.
        Select Case szFocuserPartNos
            Case "2408-012-000-43", "2408-012-000-30"
                Return 108.6
            Case "2408-012-000-41", "2408-012-000-31"
                Return 71.0
            Case "2408-012-000-46", "2408-012-000-47"
                Return 335.0
            Case "2408-012-000-45", "2408-012-000-33"
                Return 531.0
            Case "2408-012-000-48", "2408-012-000-38"
                Return 172.9
            Case "2408-012-000-49", "2408-012-000-39"
                Return 220.0
            Case "2408-012-000-50", "2408-012-000-40"
                Return 300.0
        End Select
    End Function

    Public Function GetFocuserDistMax(ByRef nLensType As Short, ByRef nCameraAdapter As Integer, ByRef nFocusType As Short _
                , ByRef nFocusUnitNos As Short, ByRef szLensPartNos As String, ByRef bIsReversed As Boolean, ByVal szFocuserPartNosIFT As String) As Single

        Dim sFocuserDist As Single
        If nLensType <> CyneTiaLensType.enLT_CCDLargeFormat Then
            sFocuserDist = 0.0
        Else
            ' Farthest distances. Together with the minimum function they give each focuser's
            ' range, for example 15.8 to 40.8 for Modular Focus and 63.6 to 93.6 for a count-1
            ' Focus Unit.
            Select Case nFocusType
                Case CyneTiaFocusType.enFT_ModularFocus
                    sFocuserDist = 40.8
                Case CyneTiaFocusType.enFT_SmartFocus
                    sFocuserDist = 27.4
                Case CyneTiaFocusType.enFT_FocusAdapter
                    sFocuserDist = 0.0
                Case CyneTiaFocusType.enFT_FocusUnit
                    Select Case nFocusUnitNos
                        Case 1
                            sFocuserDist = 93.6
                        Case 2
                            sFocuserDist = 124.5
                        Case 3
                            sFocuserDist = 161.4
                    End Select
                Case CyneTiaFocusType.enFT_FocusTubeInspec
                    ' Like the minimum, this needs the focuser part already chosen for the Focus
                    ' Tube case.
                    sFocuserDist = GetFocuserDistMax_InspecFocusType_V41(szFocuserPartNosIFT, bIsReversed, nCameraAdapter)
                Case CyneTiaFocusType.enFT_DIY
                    sFocuserDist = 0.0
            End Select

            ' these lenses are fitted with the m32 to m30.5 lens adapter
            Select Case szLensPartNos
                Case "0801-272-000-20", "0801-273-000-20"
                    ' The same adapter width is added to the maximum, so the range is shifted
                    ' rather than widened.
                    sFocuserDist += M32_adaptor_width
            End Select
        End If
        Return sFocuserDist
    End Function

    Private Function GetFocuserDistMax_InspecFocusType_V41(ByVal szFocuserPartNos As String, ByVal bIsReversed As Boolean, ByVal nCameraAdapter As CyneTiaCameraAdapt) As Single
        ' Maximums for the same part pairs as the minimum table, for example 186.0 for count 1.
        ' Unknown parts give 0.
        Select Case szFocuserPartNos
            Case "2408-012-000-43", "2408-012-000-30"
                Return 186.0
            Case "2408-012-000-41", "2408-012-000-31"
                Return 127.6
            Case "2408-012-000-46", "2408-012-000-47"
                Return 390.0
            Case "2408-012-000-45", "2408-012-000-33"
                Return 589.0
            Case "2408-012-000-48", "2408-012-000-38"
                Return 256.0
            Case "2408-012-000-49", "2408-012-000-39"
                Return 330.0
            Case "2408-012-000-50", "2408-012-000-40"
                Return 490.0
        End Select
    End Function


    Public Function GetLensAdapterPartNos(ByRef nLensType As Short, ByRef nLINOFocusType As Short _
                        , ByRef sEFL As Single, ByRef szPartNos As String, ByVal bRetro As Boolean) As String
        If nLensType <> CyneTiaLensType.enLT_CCDLargeFormat Then
            Return ""
        Else


            Select Case nLINOFocusType
                Case CyneTiaFocusType.enFT_ModularFocus ' modular focus
                    ' The test is strictly greater, so an EFL of exactly 34.99 uses the short
                    ' adapter and an EFL of 35 uses the longer ones.
                    If sEFL > MOD_FOC_EFL_LIM_FOR_M32 Then
                        If IsLensUseVGrooveAdaptorforModFocus(szPartNos, bRetro) = True Then
                            Return "2408-009-147-00"
                        Else
                            ' Trimmed before matching, so part numbers with surrounding spaces
                            ' still find their case here.
                            Select Case Trim(szPartNos)
                                Case "0701-398-000-40", "0703-096-000-40", "0703-096-000-41", "0703-028-000-21", "0703-028-000-24" _
                                    , "0703-043-000-22", "0703-043-000-20", "0701-277-000-40"
                                    Return "2408-009-112-00"
                                Case "0701-404-000-20"
                                    Return "2408-009-157-00"

                                Case "0703-109-000-20"
                                    Return ""
                                Case Else
                                    Return "2408-009-118-00"
                            End Select


                        End If
                    Else
                        Return "2408-009-111-00"
                    End If

                Case CyneTiaFocusType.enFT_SmartFocus ' smart focus
                    Return ""

                Case CyneTiaFocusType.enFT_FocusAdapter ' focus adapter
                    Return "2408-005-101-00"

                Case CyneTiaFocusType.enFT_FocusUnit ' focus unit
                    Return ""
                Case CyneTiaFocusType.enFT_FocusTubeInspec ' focus tube
                    Return ""

                Case CyneTiaFocusType.enFT_DIY
                    Return ""

                Case Else
                    Return ""
            End Select
        End If

    End Function

    ''' <summary>
    ''' Lens adapter length for CCDLargeFormat lenses. Modular Focus is worked out from EFL and part
    ''' number, Focus Adapter is 3.0, and every other focus type gives 0.
    ''' </summary>
    Public Function GetLensAdapterLen(ByRef nLensType As Short, ByRef nFocusType As Short, ByVal sEFL As Single, ByVal szPartNos As String, bRetro As Boolean) As Single
        If nLensType <> CyneTiaLensType.enLT_CCDLargeFormat Then
            Return 0.0
        Else
            Select Case nFocusType
                Case CyneTiaFocusType.enFT_ModularFocus
                    Return GetLensAdapterLen_ModFocus(nLensType, nFocusType, sEFL, szPartNos, bRetro)

                Case CyneTiaFocusType.enFT_SmartFocus
                    Return 0.0

                Case CyneTiaFocusType.enFT_FocusAdapter
                    Return 3.0

                Case CyneTiaFocusType.enFT_FocusUnit
                    Return 0.0

                Case CyneTiaFocusType.enFT_FocusTubeInspec
                    Return 0.0
                Case CyneTiaFocusType.enFT_DIY
                    Return 0.0

                Case Else
                    Return 0.0
            End Select
        End If
    End Function
    Private Function GetLensAdapterLen_ModFocus(ByRef nLensType As Short, ByRef nFocusType As Short, ByVal sEFL As Single, ByVal szPartNos As String, ByVal bRetro As Boolean) As Single

        Dim sLensAdapterLen As Single
        ' Mirrors the Modular Focus branch of GetLensAdapterPartNos: 20.0 for the V-groove
        ' adapter, 3.7 for the listed lenses and the default, 14.3 for "0701-404-000-20", and -6.5
        ' for the short-EFL adapter, the only negative length here. For "0703-109-000-20" the
        ' V-groove test is True only when not retro, so a retro fit falls to the list and gets 0,
        ' matching its empty part number.
        If sEFL > MOD_FOC_EFL_LIM_FOR_M32 Then
            If IsLensUseVGrooveAdaptorforModFocus(szPartNos, bRetro) = True Then
                sLensAdapterLen = 20.0
            Else
                Select Case Trim(szPartNos)
                    Case "0701-398-000-40", "0703-096-000-40", "0703-096-000-41", "0703-028-000-21", "0703-028-000-24" _
                        , "0703-043-000-22", "0703-043-000-20", "0701-277-000-40"
                        sLensAdapterLen = 3.7
                    Case "0701-404-000-20"
                        sLensAdapterLen = 14.3
                    Case "0703-109-000-20"
                        sLensAdapterLen = 0.0
                    Case Else
                        sLensAdapterLen = 3.7

                End Select
            End If
        Else
            sLensAdapterLen = -6.5

        End If
        Return sLensAdapterLen
    End Function

    ' this is brought out as a separate function
    Public Function GetLensAdapterFineFocus(ByRef nLensType As Short, ByRef nFocusType As Short) As Single
        ' Gives 5.0 only for the Focus Adapter on a CCDLargeFormat lens. GetLensAdapterLen gives
        ' 3.0 for the same case, and the two values are returned separately.
        If nLensType <> CyneTiaLensType.enLT_CCDLargeFormat Then
            Return 0.0
        Else
            Select Case nFocusType
                Case CyneTiaFocusType.enFT_FocusAdapter
                    Return 5.0

                Case Else
                    Return 0.0
            End Select
        End If
    End Function

    ''' <summary>
    ''' Both the part number here and the 48.1 length in GetPrismModuleLen depend only on the lens
    ''' prism flag, with no family check.
    ''' </summary>
    Public Function GetPrismModulePartNos(ByVal bLensHasPrism As Boolean) As String
        ' stand alone, not on the list
        If bLensHasPrism = True Then
            Return "0703-107-824-00"
        Else
            Return ""
        End If
    End Function
    Public Function GetPrismModuleLen(ByVal bLensHasPrism As Boolean) As Single
        If bLensHasPrism = True Then
            Return 48.1
        Else
            Return 0.0
        End If
    End Function
    ' these are meant for configuration
    Public Function LensHasRetroRing(ByRef szPartNos As String) As Boolean
        ' Every lens has a retro ring except these four part numbers, which return False. Any
        ' other string returns True.
        Select Case szPartNos
            Case "0703-082-000-20", "0703-083-000-20", "0703-084-000-20" _
                    , "0703-085-000-20"
                Return False

        End Select
        Return True
    End Function


    Public Function GetRetroRingPartNos(ByVal szLensPartNos As String) As String
        ' Unlike GetRetroRingLen, this checks neither the lens family nor LensHasRetroRing, so it
        ' returns a part number for any input.
        If szLensPartNos = "0703-109-000-20" Then
            Return "2408-009-152-00"
        Else
            Return "2408-009-158-00"

        End If
    End Function


    Public Function GetRetroRingLen(ByRef nLensType As Short, ByRef szLensPartNos As String) As Single

        If nLensType <> CyneTiaLensType.enLT_CCDLargeFormat Then
            Return 0.0
        Else
            ' A CCDLargeFormat lens with a ring gets 7 for "0703-109-000-20" and 1.1 otherwise.
            ' The four ring-less parts and all other families give 0.
            If LensHasRetroRing(szLensPartNos) = True Then
                If szLensPartNos = "0703-109-000-20" Then
                    Return 7
                Else

                    Return 1.1
                End If
            Else
                Return 0.0
            End If
        End If
    End Function


    ''' <summary>
    ''' True only for the four line scan sizes, j to m. Area sizes, Custom and values outside the
    ''' enum give False.
    ''' </summary>
    Public Function IsStandardSensorLinear(ByRef nSensorStandard As Short) As Boolean
        Select Case nSensorStandard
            Case SpecImgSize.enSIS_a_Cust _
                    , SpecImgSize.enSIS_b_0_333 _
                    , SpecImgSize.enSIS_c_0_5 _
                    , SpecImgSize.enSIS_d_0_555 _
                    , SpecImgSize.enSIS_e_0_666 _
                    , SpecImgSize.enSIS_f_1_0 _
                    , SpecImgSize.enSIS_g_35mm _
                    , SpecImgSize.enSIS_h_0_25 _
                    , SpecImgSize.enSIS_i_1_333 _
                    , SpecImgSize.enSIS_n_APS_C
                Return False
            Case SpecImgSize.enSIS_j_ls8k_7u _
                    , SpecImgSize.enSIS_k_ls12k_5u _
                    , SpecImgSize.enSIS_l_ls12k_5_2u _
                    , SpecImgSize.enSIS_m_ls16k_5u

                Return True
        End Select
        Return False
    End Function

    ''' <summary>
    ''' Short labels, kept case for case with GetNameSpecImgSize. A value outside the enum gives an
    ''' empty string.
    ''' </summary>
    Public Function GetNameSpecImgSizeShort(ByRef nItem As SpecImgSize) As String
        Select Case nItem
            Case SpecImgSize.enSIS_a_Cust
                Return "Custom"

            '1/3 inch CCD 3.6 by 4.8mm
            Case SpecImgSize.enSIS_b_0_333
                Return "1/3"" CCD"

            ' these dimensions are for horizontal by vertical
            '1/2 inch CCD 6.4 by 4.8mm
            Case SpecImgSize.enSIS_c_0_5
                Return "1/2"" CCD"

            '1/1.8 inch CCD 7.2 by 5.4mm
            Case SpecImgSize.enSIS_d_0_555
                Return "1/1.8"" CCD"

            '2/3 inch CCD 8.8 by 6.6mm
            Case SpecImgSize.enSIS_e_0_666
                Return "2/3"" CCD"

            '1 inch CCD 12.8 by 9.6mm
            Case SpecImgSize.enSIS_f_1_0
                Return "1"" CCD"


            Case SpecImgSize.enSIS_g_35mm
                Return "35mm"

            '1/4 inch CCD 4.8 by 3.6mm
            Case SpecImgSize.enSIS_h_0_25
                Return "1/4"" CCD"

            ' 4/3inch CCD 17.6 by 13.2mm
            Case SpecImgSize.enSIS_i_1_333
                Return "4/3"" CCD"

            Case SpecImgSize.enSIS_j_ls8k_7u
                Return "8k 7µm ls"

            Case SpecImgSize.enSIS_k_ls12k_5u
                Return "12k 5µm ls"

            Case SpecImgSize.enSIS_l_ls12k_5_2u
                Return "12k 5.2µm TDI ls"

            Case SpecImgSize.enSIS_m_ls16k_5u
                Return "16k 5µm ls"

            Case SpecImgSize.enSIS_n_APS_C
                Return "APS-C"
            Case Else
                Return ""
        End Select
    End Function

    ''' <summary>
    ''' Long labels shown in the sensor combo rows. A new SpecImgSize value also needs a place in
    ''' SensorDisplayOrderToSensorItem and a larger loop bound than 13 in the fill and make
    ''' routines.
    ''' </summary>
    Public Function GetNameSpecImgSize(ByRef nItem As Short) As String
        Select Case nItem
            Case SpecImgSize.enSIS_a_Cust
                Return "Custom"

            '1/3 inch CCD 3.6 by 4.8mm
            Case SpecImgSize.enSIS_b_0_333
                Return "1/3 inch CCD"

            ' these dimensions are for horizontal by vertical
            '1/2 inch CCD 6.4 by 4.8mm
            Case SpecImgSize.enSIS_c_0_5
                Return "1/2 inch CCD"

            '1/1.8 inch CCD 7.2 by 5.4mm
            Case SpecImgSize.enSIS_d_0_555
                Return "1/1.8 inch CCD"

            '2/3 inch CCD 8.8 by 6.6mm
            Case SpecImgSize.enSIS_e_0_666
                Return "2/3 inch CCD"

            '1 inch CCD 12.8 by 9.6mm
            Case SpecImgSize.enSIS_f_1_0
                Return "1 inch CCD"


            Case SpecImgSize.enSIS_g_35mm
                Return "35mm"

            '1/4 inch CCD 4.8 by 3.6mm
            Case SpecImgSize.enSIS_h_0_25
                Return "1/4 inch CCD"

            ' 4/3inch CCD 17.6 by 13.2mm
            Case SpecImgSize.enSIS_i_1_333
                Return "4/3 inch CCD"

            Case SpecImgSize.enSIS_j_ls8k_7u
                Return "8k 7µm line scan"

            Case SpecImgSize.enSIS_k_ls12k_5u
                Return "12k 5µm line scan"

            Case SpecImgSize.enSIS_l_ls12k_5_2u
                Return "12k 5.2µm TDI line scan"

            Case SpecImgSize.enSIS_m_ls16k_5u
                Return "16k 5µm line scan"

            Case SpecImgSize.enSIS_n_APS_C
                Return "APS-C"
            Case Else
                Return ""
        End Select
    End Function

    Public Function GetNameSpecObjType(ByRef nItem As Short) As String
        Select Case nItem
            Case SpecObjType.enSOT_size
                Return "Object Size"
            Case SpecObjType.enSOT_mag
                Return "Magnification"
            Case Else
                Return ""
        End Select
    End Function

    ''' <summary>
    ''' enSOS_undefined has no name here and gives an empty string.
    ''' </summary>
    Public Function GetNameSpecObjSizeDim(ByRef nItem As Short) As String
        Select Case nItem
            Case SpecObjSizeDim.enSOS_height
                Return "Height"
            Case SpecObjSizeDim.enSOS_width
                Return "Width"
            Case SpecObjSizeDim.enSOS_dia
                Return "Full diameter"
            Case Else
                Return ""
        End Select
    End Function

    Public Function GetNameSpecObjCong(ByRef nItem As Short) As String
        Select Case nItem
            Case SpecCong.enSC_FrontWD
                Return "Free Working Distance"
            Case SpecCong.enSC_TotalWD
                Return "Total Working Distance"
            Case Else
                Return ""
        End Select
    End Function
    ''' <summary>
    ''' Labels for the four ResOptEFL tolerances. GetResOptEFLVal gives the matching fraction for
    ''' each.
    ''' </summary>
    Public Function GetResOptEFLName(ByRef nItem As Short) As String
        Select Case nItem
            Case ResOptEFL.enROE_05
                Return "<5% of theory value"
            Case ResOptEFL.enROE_10
                Return "<10% "
            Case ResOptEFL.enROE_15
                Return "<15% "
            Case ResOptEFL.enROE_20
                Return "<20% "
            Case Else
                Return ""
        End Select
    End Function
    ''' <summary>
    ''' Turns the stored tolerance into a fraction from 0.05 to 0.2. A stored value outside 0 to 3
    ''' matches no case and returns 0.
    ''' </summary>
    Public Function GetResOptEFLVal() As Single
        Select Case Requirements.ReqsGetResOptEFL
            Case ResOptEFL.enROE_05
                Return 0.05
            Case ResOptEFL.enROE_10
                Return 0.1
            Case ResOptEFL.enROE_15
                Return 0.15
            Case ResOptEFL.enROE_20
                Return 0.2
        End Select
    End Function


    ' these are to be used to select items from specific lists
    Public Function IsCameraAdaptorNeeded(ByRef nLensFamily As Short, ByVal szLensName As String, ByRef nCameraAdapter As Short, ByRef nFocusType As Short) As Boolean
        ' Specials need a camera adapter only for names that IsLensRodagonM42 accepts. Other
        ' families always need one, except a Focus Adapter on M42, which returns False.
        Select Case nLensFamily
            Case CyneTiaLensType.enLT_Specials
                If (IsLensRodagonM42(szLensName) = True) Then
                    Return True
                Else
                    Return False
                End If
            Case Else
                Select Case nFocusType
                    Case CyneTiaFocusType.enFT_FocusAdapter
                        Select Case nCameraAdapter
                            Case CyneTiaCameraAdapt.enCA_M42
                                Return False
                            Case Else
                                Return True
                        End Select
                    Case Else
                        Return True
                End Select
        End Select
    End Function
    ''' <summary>
    ''' Case-insensitive substring test used by GetLensMaxLpmm. The named tests below use the same
    ''' InStr approach with fixed text.
    ''' </summary>
    Private Function IsLensOfType(ByVal szLensName As String, ByVal szType As String) As Boolean
        If InStr(UCase(szLensName), UCase(szType)) > 0 Then
            Return True
        End If
        Return False
    End Function
    Public Function IsLensFloX(ByVal szLensName As String) As Boolean
        If InStr(UCase(szLensName), UCase("FLO.X")) > 0 Then
            Return True
        End If
        Return False
    End Function

    Public Function IsLensRogonar(ByVal szLensName As String) As Boolean
        If InStr(UCase(szLensName), UCase("ROGONAR-S")) > 0 Then
            Return True
        End If
        Return False
    End Function

    Public Function IsLensRodagon(ByVal szLensName As String) As Boolean
        ' Also matches every name that IsLensRodagonM42 or IsLensRodagonF accepts, since their
        ' search texts contain this one.
        If InStr(UCase(szLensName), "RODAGON") > 0 Then
            Return True
        End If
        Return False
    End Function
    ' the threading differs
    Public Function IsLensRodagonM42(ByVal szLensName As String) As Boolean
        If InStr(UCase(szLensName), UCase("RODAGON M42")) > 0 Then
            Return True
        End If
        Return False
    End Function

    Public Function IsLensRodagonF(ByVal szLensName As String) As Boolean
        If InStr(UCase(szLensName), UCase("RODAGON F")) > 0 Then
            Return True
        End If
        Return False
    End Function
    Public Function IsLensInspec(ByRef szLensName As String) As Boolean
        If InStr(UCase(szLensName), "INSPEC") > 0 Then
            Return True
        End If
        Return False
    End Function
    Public Function IsLensMeVisC(ByRef szLensName As String) As Boolean
        If InStr(UCase(szLensName), "MEVIS-C") > 0 Then
            Return True
        End If
        Return False
    End Function
    Public Function IsLensMeVisCF(ByRef szLensName As String) As Boolean
        ' Any name this accepts is also accepted by IsLensMeVisC, so a caller that tests
        ' IsLensMeVisC first takes that branch for both.
        If InStr(UCase(szLensName), "MEVIS-CF") > 0 Then
            Return True
        End If
        Return False
    End Function

    Public Function IsLensInspecWithFocusTube(ByRef szLensName As String) As Boolean
        ' Only Inspec names qualify: those containing "L 5.6" in any case, or one of the three
        ' "105" texts. The "105" texts are matched case-sensitively, because szLensName is not
        ' upper-cased there.
        If IsLensInspec(szLensName) Then
            If (InStr(UCase(szLensName), "L 5.6") > 0) Then
                Return True
            Else
                If (InStr(szLensName, "105 3x") > 0 Or InStr(szLensName, "105 3.5x") > 0 _
                        Or InStr(szLensName, "105 5x") > 0) Then
                    Return True
                End If
            End If
        End If
        Return False
    End Function


    Public Function IsLensUseVGrooveAdaptorforModFocus(ByVal szPartNos As String, ByVal bRetro As Boolean) As Boolean

        ' The listed parts always use the V-groove adapter, "0703-109-000-20" uses it only when
        ' not retro, and any other part never does.
        Select Case szPartNos
            Case "0703-082-000-20", "0703-083-000-20", "0703-084-000-20" _
                    , "0703-085-000-20" _
                    , "0703-104-000-20", "0703-105-000-20" _
                    , "0703-095-000-21" _
                    , "0703-107-000-20" _
                    , "0703-102-000-20", "0703-108-000-20"
                Return True

            Case "0703-109-000-20"
                Return Not bRetro
            Case Else
                Return False
        End Select
    End Function


    Public Function GetLensMaxLpmm(ByVal szPartCode As String, ByVal szLensName As String) As Single


        ' default
        Dim nReturn As Single = 20.0
        ' The limit is chosen by name tests in a fixed order, and the first match wins. Inspec
        ' subtypes come first: M 40, L 3.5 40 or 50, L 4 50 or 60, L 5.6 72, any other Inspec 40.
        ' Then IsLensMeVisC gives 80, IsLensRodagon gives 80 for APO part "0703-109-000-20" and 40
        ' otherwise, IsLensRogonar 40, IsLensFloX 100, and any other name 20. For example,
        ' "INSPEC.X L 4" with part "0019-003-000-49" gives 60.
        If IsLensInspec(szLensName) Then

            Dim nTypeIM2d5 As Boolean = IsLensOfType(szLensName, "INSPEC.X M")
            If nTypeIM2d5 = True Then
                nReturn = 40.0
            Else
                Dim nTypeIL3d5 As Boolean = IsLensOfType(szLensName, "INSPEC.X L 3.5")
                If nTypeIL3d5 = True Then
                    If szPartCode = "0703-114-000-20" Then
                        nReturn = 50
                    Else
                        nReturn = 40.0
                    End If
                Else
                    Dim nTypeIL4 As Boolean = IsLensOfType(szLensName, "INSPEC.X L 4")
                    If nTypeIL4 = True Then
                        Select Case szPartCode
                            Case "0019-002-000-50", "0019-003-000-49"
                                nReturn = 60
                            Case Else
                                nReturn = 50.0
                        End Select
                    Else
                        Dim nTypeIL5d6 As Boolean = IsLensOfType(szLensName, "INSPEC.X L 5.6")
                        If nTypeIL5d6 = True Then
                            nReturn = 72.0
                        Else
                            nReturn = 40.0
                        End If
                    End If
                End If
            End If
        Else

            Dim nTypeMeVisC As Boolean = IsLensMeVisC(szLensName)
            ' MeVisC is tested before the Rodagon group, so a name matching both gets 80.
            If nTypeMeVisC = True Then
                nReturn = 80.0
            Else

                Dim nTypeRodagon As Boolean = IsLensRodagon(szLensName)
                If nTypeRodagon = True Then

                    Dim nTypeAPO As Boolean = IsLensOfType(szLensName, "APO")
                    If nTypeAPO Then
                        If szPartCode = "0703-109-000-20" Then
                            nReturn = 80.0
                        Else
                            nReturn = 40.0
                        End If
                    Else

                        nReturn = 40.0 ' standard rodagon

                    End If
                Else

                    Dim nTypeRogonar As Boolean = IsLensRogonar(szLensName)
                    If nTypeRogonar = True Then
                        nReturn = 40.0
                    Else

                        Dim nTypeFloX As Boolean = IsLensFloX(szLensName)
                        If nTypeFloX = True Then
                            nReturn = 100.0
                        Else
                            nReturn = 20.0
                        End If

                    End If
                End If
            End If
        End If

        Return nReturn

    End Function

    ''' <summary>
    ''' S-Mount allows only enFT_NotNeeded. On other adapters Focus Unit needs M72, Focus Tube needs
    ''' M72 or M95, and Focus Adapter needs C-Mount, F-Mount or M42, while Modular, Smart, DIY and
    ''' NotNeeded fit any of them. For example, Focus Tube on M90 returns False.
    ''' </summary>
    Public Function IsFocusTypeOKForCameraAdapter(ByRef nCameraAdapter As Short, ByRef nFocusType As Short) As Boolean
        If nCameraAdapter = CyneTiaCameraAdapt.enCA_SMount Then
            If nFocusType = CyneTiaFocusType.enFT_NotNeeded Then
                Return True
            Else
                Return False
            End If
        Else
            If nFocusType = CyneTiaFocusType.enFT_FocusUnit Then
                If nCameraAdapter = CyneTiaCameraAdapt.enCA_M72 Then
                    Return True
                Else
                    Return False
                End If
            ElseIf nFocusType = CyneTiaFocusType.enFT_FocusTubeInspec Then
                If nCameraAdapter = CyneTiaCameraAdapt.enCA_M72 Or nCameraAdapter = CyneTiaCameraAdapt.enCA_M95 Then
                    Return True
                Else
                    Return False
                End If
            ElseIf nFocusType = CyneTiaFocusType.enFT_FocusAdapter Then
                Select Case nCameraAdapter
                    Case CyneTiaCameraAdapt.enCA_CMount, CyneTiaCameraAdapt.enCA_FMount, CyneTiaCameraAdapt.enCA_M42
                        Return True
                    Case Else
                        Return False
                End Select
            Else
                ' no constraint on focus type in other cases
                Return True
            End If
        End If
    End Function

    Public Function IsLensOKForCameraAdapter(ByRef nCameraAdapter As Short, ByRef tLens As Lenses.LensData) As Boolean

        ' Fixed macro lenses fit C-Mount only. Focusing lenses are judged by name tests in order:
        ' MeVisC fits C-Mount, Inspec and RodagonF names fit F-Mount, and any other name fits
        ' nothing. MagX and Mivanex defer to their own modules, and every other family returns
        ' True.
        Dim nLensFamily As Short = tLens.n_LensFamily
        Dim szLensName As String = tLens.szName
        Dim szLensPartNos As String = tLens.szPartNos

        Select Case nLensFamily
            Case CyneTiaLensType.enLT_CCDMacroFixed
                Return nCameraAdapter = CyneTiaCameraAdapt.enCA_CMount

            Case CyneTiaLensType.enLT_CCDFocusing
                If (IsLensMeVisC(szLensName)) Then
                    Return nCameraAdapter = CyneTiaCameraAdapt.enCA_CMount
                ElseIf (IsLensInspec(szLensName)) Then
                    Return nCameraAdapter = CyneTiaCameraAdapt.enCA_FMount
                ElseIf (IsLensRodagonF(szLensName)) Then
                    Return nCameraAdapter = CyneTiaCameraAdapt.enCA_FMount
                Else
                    Return False
                End If

            Case CyneTiaLensType.enLT_Specials
                ' On S-Mount a Specials lens must match IsLensFloX. On other adapters a RodagonM42
                ' name fits only M42, and any other name fits only if it is an Inspec name.
                If nCameraAdapter = CyneTiaCameraAdapt.enCA_SMount Then
                    Return IsLensFloX(szLensName)
                ElseIf (IsLensRodagonM42(szLensName)) Then
                    Return nCameraAdapter = CyneTiaCameraAdapt.enCA_M42
                Else
                    Return (IsLensInspec(szLensName))
                End If

            Case CyneTiaLensType.enLT_MagX
                Return SystemMagXConfiguration.IsLensOKForCameraAdapter_MagX(nCameraAdapter, szLensPartNos)

            Case CyneTiaLensType.enLT_Mivanex
                ' not enough info for relogic on metric threaded items
                Return SystemMivanexConfiguration.IsLensOKForCameraAdapter_Mivanex(nCameraAdapter, szLensPartNos)

            Case Else

                ' lens is m42 ff o only optics
                If IsLensInspec(szLensName) Then
                    Return True
                Else
                    Return True
                End If
        End Select

    End Function

    Public Function IsSuitableLensEfl_FWD(ByVal bAfocal As Boolean, ByVal sEFLLens As Single, ByVal sEFLLensOffset As Single, ByVal sEFLTheoryMin As Single, ByVal sEFLTheoryMax As Single _
            , ByVal sFWDTheory As Single, ByVal sFWDLens As Single, ByVal sFWDLensMin As Single, ByVal sFWDLensMax As Single) As Boolean
        ' Afocal lenses are judged on free working distance by PlotMagFWDAfocal. Other lenses are
        ' judged on EFL less its offset within an inclusive range: EFL 50 with offset 2 gives 48,
        ' which passes for 45 to 55 and fails for 48.5 to 55.
        If bAfocal Then
            Dim sAfocalFWDLim As PlotMagFWDAfocal.AfocalLimFWDType = PlotMagFWDAfocal.SystemsAfocalFWDType
            Return PlotMagFWDAfocal.IsSuitableLensFWDAfocal(sFWDTheory, sFWDLens, sFWDLensMin, sFWDLensMax, sAfocalFWDLim)
        Else
            Dim sEFLLensActual As Single = (sEFLLens - sEFLLensOffset)
            ' thread tolerance not considered
            If sEFLLensActual >= sEFLTheoryMin And sEFLLensActual <= sEFLTheoryMax Then
                Return True
            Else
                Return False
            End If
        End If
    End Function

    Public Function IsSuitableLensType(ByRef tLens As Lenses.LensData) As Boolean


        Dim bReturn As Boolean = False

        ' This one part is accepted whatever flag filters are set.
        If tLens.szPartNos = "0701-404-000-20" Then
            Return True
        End If

        ' Acceptance is an OR over the enabled flag filters. Standard accepts a lens with no flags
        ' at all, and each other filter accepts lenses carrying that flag. A prism lens is
        ' rejected when only Standard is enabled and accepted once the Prism filter is on. With no
        ' filter enabled, only the part above passes.
        If Requirements.ReqsGetLensFlag(LensFlags.enLFg_00Standard) = True Then
            ' In each term, = is a comparison, which binds tighter than And, so the value is True
            ' only when all seven flags are False.
            Dim bFlagsForStandard = tLens.zbLensFlag_NIR = False _
                        And tLens.bLensFlag_Prism = False _
                        And tLens.bLensFlag_Redundant = False _
                        And tLens.bLensFlag_Metal = False _
                        And tLens.bLensFlag_Azimuth = False _
                        And tLens.bLensFlag_spare1 = False _
                        And tLens.bLensFlag_spare2 = False
            If bFlagsForStandard = True Then
                bReturn = True
            End If
        End If
        If Requirements.ReqsGetLensFlag(LensFlags.enLFg_01NIR) = True Then
            If tLens.zbLensFlag_NIR = True Then
                bReturn = True
            End If
        End If
        If Requirements.ReqsGetLensFlag(LensFlags.enLFg_02Prism) = True Then
            If tLens.bLensFlag_Prism = True Then
                bReturn = True
            End If
        End If
        If Requirements.ReqsGetLensFlag(LensFlags.enLFg_03Redundant) = True Then
            If tLens.bLensFlag_Redundant = True Then
                bReturn = True
            End If
        End If
        If Requirements.ReqsGetLensFlag(LensFlags.enLFg_04Metal) = True Then
            If tLens.bLensFlag_Metal = True Then
                bReturn = True
            End If
        End If
        If Requirements.ReqsGetLensFlag(LensFlags.enLFg_05Azimuth) = True Then
            If tLens.bLensFlag_Azimuth = True Then
                bReturn = True
            End If
        End If
        If Requirements.ReqsGetLensFlag(LensFlags.enLFg_06spare1) = True Then
            If tLens.bLensFlag_spare1 = True Then
                bReturn = True
            End If
        End If
        If Requirements.ReqsGetLensFlag(LensFlags.enLFg_07spare2) = True Then
            If tLens.bLensFlag_spare2 = True Then
                bReturn = True
            End If
        End If

        If bReturn = True Then
            Return True
        Else
            Return False
        End If
    End Function

    Public Function IsLensReversible(ByRef tLens As Lenses.LensData) As Boolean
        ' Only CCDLargeFormat lenses can be reversed, and the seven listed parts are excluded.
        ' Every other family returns False.
        If tLens.n_LensFamily = CyneTiaLensType.enLT_CCDLargeFormat Then
            Select Case tLens.szPartNos
                Case "0703-104-000-20", "0703-105-000-20" _
                        , "0703-095-000-21" _
                        , "0703-107-000-20"
                    Return False
                Case "0019-003-000-49", "0019-002-000-50" _
                        , "0703-005-000-40"

                    ' the 0703-005-000-41 is selected standard here
                    'because it is the same price as the reversible version,
                    'but that version is currently first choice for general standard
                    'due to convenience of not requiring reverse reading marks.
                    Return False
                Case Else
                    Return True
            End Select
        Else
            Return False
        End If
    End Function

    Public Sub AboutRalvefen()

        Dim szApptitlever As String = ""
        Dim szAddr As String = ""
        Dim szTel As String = ""
        Dim sApp As New CSApplication

        szApptitlever = Customisation.CustCompanyName & " " & sApp.Title & ": " & "About..."

        szAddr = szAddr & Customisation.CustAboutAddr
        szTel = Customisation.CustAbout(Customisation.CustomData.CD_AboutTel)
        ' The contact items are joined with no separator, so any spacing or line breaks between
        ' telephone, fax, email, web and the last item must already be inside the Customisation
        ' values.
        szTel = szTel & Customisation.CustAbout(Customisation.CustomData.CD_AboutFax)
        szTel = szTel & Customisation.CustAbout(Customisation.CustomData.CD_AboutEmail)
        szTel = szTel & Customisation.CustAbout(Customisation.CustomData.CD_AboutWeb)
        szTel = szTel & _
                (Customisation.CustAbout(Customisation.CustomData.CD_AboutTwitter)) + vbCrLf
        szTel = szTel & sApp.Copyright + vbCrLf
        szTel = szTel & sApp.Author
        frmAbout.Display(szAddr, szTel)

    End Sub

    ''' <summary>
    ''' Flag filter indexes passed to Requirements.ReqsGetLensFlag in IsSuitableLensType, one for
    ''' each lens flag field it tests, plus 0 for the Standard no-flag filter.
    ''' </summary>
    Public Enum LensFlags
        enLFg_00Standard = 0
        enLFg_01NIR = 1
        enLFg_02Prism = 2
        enLFg_03Redundant = 3
        enLFg_04Metal = 4
        enLFg_05Azimuth = 5
        enLFg_06spare1 = 6
        enLFg_07spare2 = 7
    End Enum

    ''' <summary>
    ''' These values are the stored adapter codes, and list order comes separately from
    ''' CADisplayOrderToAdapter. A new value needs a case there, a name in GetCameraAdapterName and
    ''' entries in the length and part tables.
    ''' </summary>
    Public Enum CyneTiaCameraAdapt
        enCA_CMount = 0
        enCA_FMount = 1
        enCA_M42 = 2
        enCA_M72 = 3
        enCA_M58 = 4
        enCA_M95 = 5
        enCA_SMount = 6
        enCA_M90 = 7
    End Enum

    ''' <summary>
    ''' enETN_Five supplies the 5 among FillComboResOptNosExtraSoln's choices.
    ''' </summary>
    Public Enum CyneTiaExtraSolutions
        enETN_AllSoln = 0
        enETN_Five = 5
    End Enum

    ''' <summary>
    ''' NotNeeded is -1, so the loops in GetFocusTypesForLens start there and the array offset must
    ''' allow a negative type. UsableFocusTypes relies on NotNeeded, ModularFocus and SmartFocus
    ''' being consecutive for its range case.
    ''' </summary>
    Public Enum CyneTiaFocusType
        enFT_NotNeeded = -1
        enFT_ModularFocus = 0
        enFT_SmartFocus = 1
        enFT_FocusAdapter = 2
        enFT_FocusUnit = 3
        enFT_FocusTubeInspec = 4
        enFT_DIY = 5
    End Enum

    Public Enum CyneTiaLensType
        enLT_CCDFocusing = 0
        enLT_CCDLargeFormat = 1
        enLT_CCDMacroFixed = 2
        enLT_Specials = 3
        enLT_MagX = 4
        enLT_Mivanex = 5
        ' No lens data file uses the families below (they hold 0 to 5), so the cases naming them
        ' in Lenses.CalcHdRange and RelCost.CostGridFill never match.
        enLT_POA_MODULE_3D_InspecL_1_5xZoom = 6
        enLT_Azimuth = 7
        Liq = 8
        Phase = 9
        Mini = 10
    End Enum

    ''' <summary>
    ''' Tube type slots, counted from 1 as GetExtTubePartNos fills them, for a MeVisC lens: slot 1
    ''' is the 0.5mm and slot 2 the 1mm Pentax tube. SystemsSetupOneLensBranch stops a branch at two
    ''' of these thin tubes, as IsExcessThinPentaxExTubes allows no more than two.
    ''' </summary>
    Public Enum CyneTiaExtTubeType
        linext_MeVisC = 1
        linext_Total = 2
    End Enum

    Public Enum PDFPreview
        Lens = 0
        Part = 1
        Camera = 2
    End Enum

    ''' <summary>
    ''' Values 0 to 3 are both the combo rows in FillComboResOptEFL and the keys that
    ''' GetResOptEFLVal turns into 0.05 to 0.2.
    ''' </summary>
    Public Enum ResOptEFL
        enROE_05 = 0
        enROE_10 = 1
        enROE_15 = 2
        enROE_20 = 3
    End Enum

    Public Enum ResOptVary
        enRO_vary_h = 0
        enRO_vary_hd = 1
        enRO_vary_l = 2
    End Enum

    Public Enum SpecCong
        enSC_FrontWD = 0
        enSC_TotalWD = 1
    End Enum

    ''' <summary>
    ''' Sensor codes 0 to 13. List order is set separately by SensorDisplayOrderToSensorItem, and
    ''' the loops in SensorItemToDisplayOrderMake and FillComboSpecImgSize stop at 13.
    ''' </summary>
    Public Enum SpecImgSize
        enSIS_a_Cust = 0
        enSIS_b_0_333 = 1
        enSIS_c_0_5 = 2
        enSIS_d_0_555 = 3
        enSIS_e_0_666 = 4
        enSIS_f_1_0 = 5
        enSIS_g_35mm = 6
        enSIS_h_0_25 = 7
        enSIS_i_1_333 = 8
        enSIS_j_ls8k_7u = 9
        enSIS_k_ls12k_5u = 10
        enSIS_l_ls12k_5_2u = 11
        enSIS_m_ls16k_5u = 12
        enSIS_n_APS_C = 13
    End Enum

    ''' <summary>
    ''' FillComboSpecObjSizeDim lists only 0 to 2, so enSOS_undefined never appears as a row.
    ''' </summary>
    Public Enum SpecObjSizeDim
        enSOS_height = 0
        enSOS_width = 1
        enSOS_dia = 2
        enSOS_undefined = 3
    End Enum

    Public Enum SpecObjType
        enSOT_size = 0
        enSOT_mag = 1
    End Enum

End Module
