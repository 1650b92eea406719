Option Strict On
Option Explicit On

Imports Microsoft.VisualBasic.Compatibility

Public Module SystemMagX
    'Common routines for mag.x
    Private mcolDisplayOrderToLens As New Collection
    Private mcolDisplayOrderToCAItem As New Collection

    Public Function CheckChangeSensorDims(ByVal nLens As Integer, ByVal nCameraAdapter As Integer, ByRef szFail As String, ByRef szFailTitle As String) As Boolean
        'Check if sensor larger than mag.x lens. This can only happen in non-light microscope design.
        'Should be used for camera OR sensor chage - both in mag.x
        'Also checks that adapters can be assigned - this can only happen if module is being used and a camera has been selected - so we check for this again.
        'nCameraAdapter is unchanged if no change - same method for cameraBOD and module cameras.
        'void nCameraAdapter to ignore this test.
        Dim lD As Single
        Dim sImgSize As Single
        Dim sImgSizeH As Single
        Dim myError As Boolean = False
        Dim myAdapterOK As Boolean = False
        Dim bModCamera As Boolean

        ' With module camera data, a mismatched adapter fails at once, before the sensor size is
        ' checked. Otherwise myAdapterOK only chooses the failure wording.
        bModCamera = Requirements.ReqsGetCD_ActivateCameraDataOptions()
        If bModCamera Then
            If Not (Requirements.ReqsGetLINOCameraAdapter() = nCameraAdapter) Then
                szFail = "This camera uses a different camera adapter to your mag.x setup choice." & _
                    "You will need to change one of them." & _
                    vbCrLf & "Current specification will not change!"
                szFailTitle = "Mag.x setup failure warning"
                Return False
            Else
                myAdapterOK = True
            End If
        Else
            'Fixed camera.
            If Not (Requirements.ReqsGetSpecImgSizeType = 0) Then
                'Already set - unchanged.
                myAdapterOK = True
            End If
        End If

        sImgSizeH = Requirements.ReqsGetSpecSizeImgVal
        ' Only this converted value is compared; the specification is not written here.
        lD = Calcs.CnvHalfHeightToDispSize(sImgSizeH) 'This value used for testing - specification unchanged.

        Dim objLensData As Lenses.LensData = Lenses.LensGet(CShort(nLens))
        With objLensData
            sImgSize = .sImgSizeDesign
        End With
        ' Equal sizes pass.
        If lD > sImgSize Then
            If myAdapterOK Then
                szFail = "Maximum lens image size is too small for chosen sensor. " & _
                    "Select a smaller sensor to see this mag.x lens as a solution. " & _
                vbCrLf & "Current specification will not change!"

            Else
                szFail = "Maximum lens image size is too small for your sensor dimensions. " & _
                    "Enter smaller sensor values to see this mag.x lens as a solution. " & _
                vbCrLf & "Current specification will not change!"
            End If
            szFailTitle = "Mag.x setup failure warning"
            Return False
        End If
        Return True
    End Function

    Public Sub SetSpecsForMagX(ByVal nLens As Integer, ByVal nCameraAdapter As Integer)
        'Sets standard mag.x values.
        'The only varying ones are c-mount/f-mount, light microscope adapter
        'And these are defined in SetCameraGRupAdapterGroupForMagX
        'Code assigning mag.x values basically copied from SetCameraGRupAdapterGroupForMagX
        Dim objLensData As Lenses.LensData = Lenses.LensGet(CShort(nLens))
        Dim lD As Single

        With objLensData
            Requirements.ReqsSetSpecCongType(0)
            Requirements.ReqsSetSpecCongVal(.tAfocal.sFWD)  'congugate length
            Requirements.ReqsSetSpecObjType(1)
            Requirements.ReqsSetSpecObjSize_Mag(.sMagMin)
        End With

        Requirements.ReqsSetLINOCameraAdapter(CShort(nCameraAdapter))

        'Camera adapater length test
        lD = Requirements.GetCameraBodyCustLen
        ' A zero or negative length is replaced by 1, so later calculations always get a positive
        ' length.
        If lD <= 0 Then
            'Causes an issue at BloomTolerance in Lens Solutions and CalculatePlacementofLenses. 
            'For a BOD camera - possibly issues elsewhere - so set a defaultValueIf "0"
            Requirements.SetCameraBodyCustLenVal(1.0!)
        End If

    End Sub

    Public Sub FillListMagXLenses(ByRef lstLens As ListBox)
        'This fills listLens with items. Variables set to programmed defaults

        Dim objLensData As Lenses.LensData
        Dim i As Short, nStop As Short
        Dim szListItem As String
        Dim szTemp As String
        Dim nLens As Integer

        DisplayOrderToLensMake()
        ' An empty map gives nStop of -1 and leaves the list empty.
        nStop = CShort(mcolDisplayOrderToLens.Count - 1)

        With lstLens
            .Items.Clear()
            For i = 0 To nStop
                nLens = DisplayOrderToLens(i)
                objLensData = Lenses.LensGet(CShort(nLens))
                szTemp = objLensData.szPartNos.Trim + ": " + objLensData.szName.Trim
                ' Padding to 45 characters lines up the tab-separated FWD column; longer text is
                ' not cut. Example: FWD 12.34 shows as " FWD:12.3mm".
                If (szTemp).Length < 45 Then
                    szTemp = szTemp.PadRight(45)
                End If
                szListItem = szTemp + vbTab & Format(objLensData.tAfocal.sFWD, " FWD:0.0mm")
                ' The item data is the display position, not the lens number; map it back with
                ' DisplayOrderToLens.
                .Items.Add(New VB6.ListBoxItem(szListItem, i))
            Next
        End With
    End Sub

    Public Sub FillListMagXCameraAdapter(ByVal szPartCode As String, ByRef lstCameraAdapter As ListBox)
        'This fills lstCameraAdapter with items. Variables set to programmed defaults

        Dim nCA As Short
        Dim i As Short, nStop As Short
        Dim szListItem As String

        DisplayOrderToCameraAdaptorMake(szPartCode)
        nStop = CShort(mcolDisplayOrderToCAItem.Count - 1)

        With lstCameraAdapter
            .Enabled = False
            .Items.Clear()
            For i = 0 To nStop
                ' Each call rebuilds the adapter map from szPartCode, giving the same order as the
                ' map built above.
                nCA = CShort(DisplayOrderToCameraAdapter(i, szPartCode))
                szListItem = ValteLixConsts.GetCameraAdapterName(nCA)
                .Items.Add(New VB6.ListBoxItem(szListItem, i))
            Next
            .Enabled = True
        End With
    End Sub

    Public Function DisplayOrderToLens(ByVal nDisplayItem As Integer) As Integer
        'Get lens number for mag.x from display order.
        Dim szKey As String

        ' A position not in the map returns 0, the same value a lens numbered 0 would give.
        If mcolDisplayOrderToLens.Count = 0 Then DisplayOrderToLensMake()

        szKey = CStr(nDisplayItem)
        If mcolDisplayOrderToLens.Contains(szKey) Then
            Return CInt(mcolDisplayOrderToLens.Item(szKey))
        End If
        Return 0

    End Function

    Private Sub DisplayOrderToLensMake()
        'Fills mcolDisplayOrderToLens in correct order
        Dim objLens As Lenses.LensData
        Dim nLens As Short
        Dim nLensCodes As Short
        Dim nOrder As Short

        nLensCodes = Lenses.LensNos
        nOrder = -1
        ' The map is filled once; later calls keep the first result.
        If mcolDisplayOrderToLens.Count > 0 Then Exit Sub
        ' The loop includes LensNos, so display order follows lens number order among family 4
        ' lenses.
        For nLens = 0 To nLensCodes
            objLens = Lenses.LensGet(nLens)
            If objLens.n_LensFamily = 4 Then 'mag.x lens family
                nOrder = CShort(nOrder + 1)
                mcolDisplayOrderToLens.Add(nLens, CStr(nOrder))
            End If
        Next

    End Sub

    Public Function DisplayOrderToCameraAdapter(ByVal nDisplayItem As Integer, ByVal szPartCode As String) As Integer
        'Get camera adapter number for mag.x from display order.
        Dim szKey As String

        DisplayOrderToCameraAdaptorMake(szPartCode)
        szKey = CStr(nDisplayItem)
        If mcolDisplayOrderToCAItem.Contains(szKey) Then
            Return CInt(mcolDisplayOrderToCAItem.Item(szKey))
        End If
        Return 0

    End Function

    Private Sub DisplayOrderToCameraAdaptorMake(ByVal szPartCode As String)
        'Fills mcolDisplayOrderToCAItem in correct order
        Dim nAdapter As Short
        Dim nAdapterCodes As Short
        Dim nOrder As Short, nCA As Short

        'Make the default order & values
        'Varies according to mxCode and other specifications up till choice of camera adapter. i.e. -CC or -FC endings in mxCode.
        nAdapterCodes = 7
        nOrder = -1
        ' Cleared on every call because the allowed adapters depend on szPartCode.
        mcolDisplayOrderToCAItem.Clear()
        For nCA = 0 To nAdapterCodes
            nAdapter = CShort(ValteLixConsts.CADisplayOrderToAdapter(nCA))
            If SystemMagXConfiguration.IsLensOKForCameraAdapter_MagX(nAdapter, szPartCode) Then
                ' The order only advances for accepted adapters, so keys run from "0" without
                ' gaps.
                nOrder = CShort(nOrder + 1)
                mcolDisplayOrderToCAItem.Add(nAdapter, CStr(nOrder)) 'Adapter Key, Order as index
            End If
        Next

    End Sub

End Module
