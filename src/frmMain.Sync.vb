Option Strict Off
Option Explicit On

Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Partial Friend Class frmMain
	Inherits System.Windows.Forms.Form

    '******************** ROUTINES FOR REFRESHING THE CONTROLS *******************
    '
    '
    Private Sub SyncComboMagScale(ByRef cmbToSync As ComboBox, ByRef sMagScaleReq As Single)
        Dim nDiff As Single
        Dim nDiffMin As Single
        Dim nPos As Short
        Dim nPosBest As Short
        ' Only items closer than 100 to the requested scale count as a match. If none is that
        ' close, nPosBest keeps its default of 0 and the first item is chosen.
        nDiffMin = 100
        With cmbToSync
            For nPos = 0 To .Items.Count - 1
                nDiff = Math.Abs(sMagScaleReq - MagScaleValue(nPos))
                ' On an exact match the method returns before ReqsSetResOptMagScale. The
                ' requirement is left as it was, because it already equals a listed value.
                If nDiff = 0 Then
                    .SelectedIndex = nPos
                    Exit Sub
                ElseIf nDiff < nDiffMin Then
                    nPosBest = nPos
                    nDiffMin = nDiff
                End If
            Next nPos
            .SelectedIndex = nPosBest
            ' With no exact match, the nearest listed scale replaces the requested one, so the
            ' requirement and the combo agree. For example, a request of 0.3 with items 0.25 and
            ' 0.5 selects 0.25 and stores 0.25.
            Call ReqsSetResOptMagScale(MagScaleValue(.SelectedIndex))
        End With
    End Sub
    '
    Private Sub SyncComboCamera(ByVal cmbCameraType As ComboBox, ByVal szCD_PartNos As String)
        Dim sMsg As String
        Dim nCameraMatch As Integer

        'This is a confused mess --- the user interface is confused


        sMsg = ""
        If Not ReqsGetCD_ActivateCameraDataOptions() Then
            ' Index 0 of the camera combo is the manual camera data entry.
            cmbCameraType.SelectedIndex = 0
        Else
            ' The lookup uses GetCD_PartNos() and the adapter setting. szCD_PartNos is used only
            ' in the message below.
            nCameraMatch = CameraForPartNos(GetCD_PartNos(), CStr(ReqsGetCD_CameraAdapter())) 'This returns 0 if camera data cannot be determined in the Camera List lists
            If nCameraMatch = 0 Then
                ' An unknown camera switches the requirements to manual camera data, matching
                ' index 0 selected below.
                Call ReqsSetCD_ActivateCameraDataOptions(False)
                sMsg = "Camera  '" & szCD_PartNos & "' is not in your camera lists." & vbCrLf & vbCrLf
                sMsg = sMsg & "ValteLix will display the manual camera data option."
                MsgBox(sMsg, MsgBoxStyle.Exclamation)
            End If
            cmbCameraType.SelectedIndex = nCameraMatch
        End If
    End Sub
    '
    Private Sub SyncList(ByRef lstToSync As ListBox, ByRef nVal As Short)
        Dim nPos As Short
        With lstToSync
            For nPos = 0 To .Items.Count - 1
                ' There is no early exit, so the last item whose data equals nVal is selected. If
                ' nothing matches, the selection stays as it was.
                If VB6.GetItemData(lstToSync, nPos) = nVal Then .SelectedIndex = nPos
            Next nPos
        End With
    End Sub
    '
    Private Sub SyncTrackBar(ByRef tbar As TrackBar, ByVal nSldVal As Short)
        ' TrackBar.Value throws ArgumentOutOfRangeException when nSldVal is outside
        ' Minimum..Maximum.
        tbar.Value = nSldVal
    End Sub
    '
    '
    '********************* ROUTINES FOR UNDO OF SLIDER CHANGES *******************
    '
    '
    Private Sub SliderBkup(ByRef nAction As Short)
        Dim nPos As Short
        Select Case nAction
            ' Code 1 only sets reference values and makes no slider backup. Codes not listed in
            ' this Select do nothing.
            Case 1 'Set reference values for all slider movements
                msSpecCongRefVal = ReqsGetSpecCongVal()
                msSpecObjSizeRefVal(0) = ReqsGetSpecObjSizeVal()
                msSpecObjSizeRefVal(1) = ReqsGetSpecObjSize_Mag()
            Case 3     'Do backup of slider and reference value for spec cong movement
                'Slider backup
                mnSpecCongSldValBkup = mnSpecCongSldVal
                ' After the backup the slider returns to 0 and the reference is re-read from the
                ' requirements. Slider position 0 therefore always means the value now in force.
                mnSpecCongSldVal = 0
                Call SyncTrackBar(tbarSpecCongVal, mnSpecCongSldVal)
                'Reference values backup
                msSpecCongRefValBkup = msSpecCongRefVal
                msSpecCongRefVal = ReqsGetSpecCongVal()
            Case 7 'Do backup of slider and reference value for fixed size
                'Slider backup
                mnSpecObjSizeSldValBkup(0) = mnSpecObjSizeSldVal(0)
                mnSpecObjSizeSldVal(0) = 0
                Call SyncTrackBar(tbarSpecObjSize, mnSpecObjSizeSldVal(0))
                'Reference values backup
                msSpecObjSizeRefValBkup(0) = msSpecObjSizeRefVal(0)
                msSpecObjSizeRefVal(0) = ReqsGetSpecObjSizeVal()
            Case 9 'Do backup of slider and reference value for magnified size
                'Slider backup
                mnSpecObjSizeSldValBkup(1) = mnSpecObjSizeSldVal(1)
                mnSpecObjSizeSldVal(1) = 0
                Call SyncTrackBar(tbarSpecObjSize, mnSpecObjSizeSldVal(1))
                'Reference values backup
                msSpecObjSizeRefValBkup(1) = msSpecObjSizeRefVal(1)
                msSpecObjSizeRefVal(1) = ReqsGetSpecObjSize_Mag()
            Case 34, 35 'Backup all slider and reference values
                'Slider backups
                mnSpecCongSldValBkup = mnSpecCongSldVal
                mnSpecObjSizeSldValBkup(0) = mnSpecObjSizeSldVal(0)
                mnSpecObjSizeSldValBkup(1) = mnSpecObjSizeSldVal(1)
                mnSpecCongSldVal = 0
                mnSpecObjSizeSldVal(0) = 0
                mnSpecObjSizeSldVal(1) = 0
                Call SyncTrackBar(tbarSpecCongVal, mnSpecCongSldVal)
                If ReqsGetSpecObjType() = 0 Then 'Track bar tracks either Object fixed size or object magnification, depending on selected button
                    ' The single object-size track bar shows either the fixed-size slot or the
                    ' magnification slot, chosen by the object type.
                    Call SyncTrackBar(tbarSpecObjSize, mnSpecObjSizeSldVal(0))
                Else
                    Call SyncTrackBar(tbarSpecObjSize, mnSpecObjSizeSldVal(1))
                End If
                'Reference values backups
                msSpecCongRefValBkup = msSpecCongRefVal
                msSpecObjSizeRefValBkup(0) = msSpecObjSizeRefVal(0)
                msSpecObjSizeRefValBkup(1) = msSpecObjSizeRefVal(1)
                msSpecCongRefVal = ReqsGetSpecCongVal()
                msSpecObjSizeRefVal(0) = ReqsGetSpecObjSizeVal()
                msSpecObjSizeRefVal(1) = ReqsGetSpecObjSize_Mag()
            Case 4 'Backup slider value for spec cong entry
                'Slider backup
                mnSpecCongSldValBkup = mnSpecCongSldVal
                ' Here the slider is not reset. Its current position becomes the live value, and
                ' the previous position is kept as the backup.
                mnSpecCongSldVal = CShort(tbarSpecCongVal.Value)
            Case 8 'Do backup of slider value for object size
                'Slider backup
                mnSpecObjSizeSldValBkup(0) = mnSpecObjSizeSldVal(0)
                mnSpecObjSizeSldVal(0) = CShort(tbarSpecObjSize.Value)
            Case 10 'Do backup of slider value for object magnif
                'Slider backup
                mnSpecObjSizeSldValBkup(1) = mnSpecObjSizeSldVal(1)
                mnSpecObjSizeSldVal(1) = CShort(tbarSpecObjSize.Value)
            Case 5 'Sync object size track bar
                If ReqsGetSpecObjType() = 0 Then 'Track bar tracks either Object fixed size or object magnification, depending on selected button
                    Call SyncTrackBar(tbarSpecObjSize, mnSpecObjSizeSldVal(0))
                Else
                    Call SyncTrackBar(tbarSpecObjSize, mnSpecObjSizeSldVal(1))
                End If
        End Select
    End Sub
    '
    Private Sub SliderUndo(ByRef nAction As Short)
        Dim nPos As Short
        Select Case nAction
            Case 3 'Restore slider value and reference value for spec cong
                'Slider restore
                Call Swap_int(mnSpecCongSldValBkup, mnSpecCongSldVal)
                Call SyncTrackBar(tbarSpecCongVal, mnSpecCongSldVal)
                'Reference values restore
                Call Swap_sng(msSpecCongRefValBkup, msSpecCongRefVal)
            Case 7 'Restore final slider value and reference values for fixed size
                'Slider restore
                Call Swap_int(mnSpecObjSizeSldValBkup(0), mnSpecObjSizeSldVal(0))
                Call SyncTrackBar(tbarSpecObjSize, mnSpecObjSizeSldVal(0))
                'Reference values restore
                Call Swap_sng(msSpecObjSizeRefValBkup(0), msSpecObjSizeRefVal(0))
            Case 9 'Restore final slider value and reference values for magnified size
                'Slider restore
                Call Swap_int(mnSpecObjSizeSldValBkup(1), mnSpecObjSizeSldVal(1))
                Call SyncTrackBar(tbarSpecObjSize, mnSpecObjSizeSldVal(1))
                'Reference values restore
                Call Swap_sng(msSpecObjSizeRefValBkup(1), msSpecObjSizeRefVal(1))
            Case 34, 35 'Restore all slider and reference values
                'Slider restore
                Call Swap_int(mnSpecCongSldValBkup, mnSpecCongSldVal)
                Call Swap_int(mnSpecObjSizeSldValBkup(0), mnSpecObjSizeSldVal(0))
                Call Swap_int(mnSpecObjSizeSldValBkup(1), mnSpecObjSizeSldVal(1))
                Call SyncTrackBar(tbarSpecCongVal, mnSpecCongSldVal)
                If ReqsGetSpecObjType() = 0 Then 'Track bar tracks either Object fixed size or object magnification, depending on selected button
                    Call SyncTrackBar(tbarSpecObjSize, mnSpecObjSizeSldVal(0))
                Else
                    Call SyncTrackBar(tbarSpecObjSize, mnSpecObjSizeSldVal(1))
                End If
                'Reference values restore
                Call Swap_sng(msSpecCongRefValBkup, msSpecCongRefVal)
                Call Swap_sng(msSpecObjSizeRefValBkup(0), msSpecObjSizeRefVal(0))
                Call Swap_sng(msSpecObjSizeRefValBkup(1), msSpecObjSizeRefVal(1))
            Case 4 'Restore slider value for spec cong entry
                'Slider restore
                Call Swap_int(mnSpecCongSldValBkup, mnSpecCongSldVal)
                Call SyncTrackBar(tbarSpecCongVal, mnSpecCongSldVal)
            Case 8 'Restore slider value for object size
                'Slider restore
                Call Swap_int(mnSpecObjSizeSldValBkup(0), mnSpecObjSizeSldVal(0))
                Call SyncTrackBar(tbarSpecObjSize, mnSpecObjSizeSldVal(0))
            Case 10 'Restore slider value for object magnif
                'Slider restore
                Call Swap_int(mnSpecObjSizeSldValBkup(1), mnSpecObjSizeSldVal(1))
                Call SyncTrackBar(tbarSpecObjSize, mnSpecObjSizeSldVal(1))
            Case 5 'Sync object size track bar
                If ReqsGetSpecObjType() = 0 Then 'Track bar tracks either Object fixed size or object magnification, depending on selected button
                    Call SyncTrackBar(tbarSpecObjSize, mnSpecObjSizeSldVal(0))
                Else
                    Call SyncTrackBar(tbarSpecObjSize, mnSpecObjSizeSldVal(1))
                End If
        End Select
    End Sub
    '
    '
    '************************* RE-SYNC SHIFTERS WITH WARNINGS *****************************
    '
    '
    Private Sub SetupNoCAWarning()
        Call SetupNoCBDTextDraw()
    End Sub
    '
    Private Function ShowGridCosts() As Boolean
        ShowGridCosts = mbShowCostGrd
    End Function
    '
    Private Sub ShowLINOCameraBodyLen()
        txtLINOCameraBodyCustVal.Text = VB6.Format(GetCameraBodyLen(), "0.0#mm")
    End Sub
    '
    '
    '******************* ROUTINES FOR CUSTOM REQUIREMENTS MODULE *******************
    '
    '
    Private Sub ShowFileTitle(ByRef szFileTitle As String)
        'Show the filename and title bar
        Dim cs As New CSApplication
        ' A blank or space-only title shows the caption alone.
        If Trim(szFileTitle) <> "" Then
            Text = cs.FormCaption & "  [" & szFileTitle & "]" 'Shows the user what the filename was after he loads it.'
        Else
            Text = cs.FormCaption
        End If
    End Sub
    '
    Private Sub ShowProjectNotes()
        txtProjNotes.Text = GetProjectNotes()
    End Sub
    '
    Private Sub ShowProjectDesigner()
        txtProjDesigner.Text = GetProjectDesigner()
    End Sub
    '
    Private Sub ShowSpecCongVal()
        Call ReqsSpecCongValShow(txtSpecCongVal)
    End Sub
    '
    Private Sub ShowSpecImgSizeCustHeight()
        'Displayed values are rounded to 1 decimal place.  However raw values are used to compute other information
        'when user accepts the current display.
        txtSpecImgSizeCustHeight.Text = Format(CnvHalfHeightToDispSize(GetSpecImgSizeCustForDisplay(0)), "0.0#mm")
        ' The custom value is written first and replaced when a standard sensor is selected; type
        ' 0 means custom. With "0.0#mm", 12.3 shows as "12.3mm" and 12.34 as "12.34mm".
        If ReqsGetSpecImgSizeType() <> 0 Then
            txtSpecImgSizeCustHeight.Text = Format(CnvHalfHeightToDispSize(GetSpecImgSizeStandardForDisplay(ReqsGetSpecImgSizeType(), 0)), "0.0#mm")
        End If
    End Sub
    '
    Private Sub ShowSpecImgSizeCustWidth()
        'Displayed values are rounded to 1 decimal place.  However raw values are used to compute other information
        'when user accepts the current display.
        txtSpecImgSizeCustWidth.Text = Format(CnvHalfHeightToDispSize(GetSpecImgSizeCustForDisplay(1)), "0.0#mm")
        ' Same rule as the height: type 0 keeps the custom width.
        If ReqsGetSpecImgSizeType() <> 0 Then
            txtSpecImgSizeCustWidth.Text = Format(CnvHalfHeightToDispSize(GetSpecImgSizeStandardForDisplay(ReqsGetSpecImgSizeType(), 1)), "0.0#mm")
        End If
    End Sub
    '
    Private Sub ShowSpecCofCCustom(ByVal bShow As Boolean)
        ' When hidden, the custom box is emptied as well as disabled.
        If Not bShow Then
            txtSpecCofCCustom.Text = ""
            txtSpecCofCCustom.Enabled = False
        Else
            txtSpecCofCCustom.Text = CofCValueFormated(ReqsGetSpecCircOfConf())
            txtSpecCofCCustom.Enabled = True
        End If
    End Sub
    '
    'Doesn't show custom values (see other call setup)
    Private Sub ShowSpecImgLineSensor()
        With chkSpecImgSizeLineSensor
            If ReqsGetSpecImgIsLineScan() Then
                .CheckState = System.Windows.Forms.CheckState.Checked
            Else
                .CheckState = System.Windows.Forms.CheckState.Unchecked
            End If
        End With
    End Sub
    '
    Private Sub ShowSpecObjSizeVal()
        Dim szSpecObjSizeVal As String

        ' Type 0 shows a fixed size in mm. Any other type shows a magnification, with 0.5 as
        ' "0.5x" and 0.125 as "0.125x".
        If ReqsGetSpecObjType() = 0 Then
            szSpecObjSizeVal = VB6.Format(CnvHalfHeightToDispSize(ReqsGetSpecObjSizeVal()), "0.0#mm")
        Else
            szSpecObjSizeVal = VB6.Format(ReqsGetSpecObjSize_Mag(), "0.0###x")
        End If
        txtSpecObjSizeVal.Text = szSpecObjSizeVal
    End Sub
    '
    '
    '*********************** ROUTINES FOR SYSTEM DISPLAY AND DRAWING**************************
    '
    '
    Private Sub SystemDisplay(ByRef bForcetoOne As Boolean)
        Dim nSysIndex As Integer
        Dim nRow As Short

        'Figure out the system you want to display based on cardinal definition of the best system
        If mnSelectedSys < 1 Then
            mnSelectedSys = 1
        ElseIf mnSelectedSys > TotalSystemsGood() Then
            mnSelectedSys = TotalSystemsGood()
        End If

        With grdResNET
            .MultiSelect = False
            If .RowCount > 1 Then
                ' MatchedRow also rewrites mnSelectedSys to the rank it found, so the selected
                ' system follows the same design across a new search even when its rank changes.
                If Not (MatchedRow(nRow)) Then
                    nRow = CShort(RowForSys(mnSelectedSys))
                End If
            Else
                nRow = 0
            End If
            ' With no good systems the first grid row is selected, whatever was matched above.
            If TotalSystemsGood() = 0 Then
                nRow = 0
            End If
            ' Row selection needs at least one grid row.
            If .RowCount > 0 Then
                .Rows(nRow).Selected = True
            End If
            If TotalSystemsGood() > 0 Then
                nSysIndex = FindSystemForItem(mnSelectedSys)
            End If
        End With
        On Error GoTo 0

        Call SchematicSelDraw2008(nSysIndex)
        Call UpdateGraphicsVignet(nSysIndex)

        'Draw system data
        Call SystemSelSysDataDisp(nSysIndex, nRow, lblDataOne)

        'Draw system parts in the first frame
        Call SystemSelSysDraw2008((nSysIndex), picPartsDrg, hscrPartsDrg.Value, hscrPartsDrg.Height)
        'Draw cost part items
        Call CostGridFill(grdCostsNET, nSysIndex)

        'Current printout report
        Call CurrSysPDFPreviewRefresh()

    End Sub
    '
    Private Function MatchedRow(ByRef nRow As Integer) As Boolean
        Dim nSysIndex As Integer
        Dim nSysTotal As Integer
        Dim nSysCount As Integer
        Dim nSelectedSysNo As Integer
        Dim szCurrSysCode As String
        Dim szCurrSysCodeShort As String

        'Try to find current system in the array of all systems regardless of score
        nSysTotal = TotalSystemsGood()
        ' A full-code match is tried across all ranks before any short-code match. A full match at
        ' a lower rank wins over a short-code match at a higher rank.
        For nSysCount = 1 To nSysTotal
            nSysIndex = FindSystemForItem(nSysCount)
            szCurrSysCode = GetSystemCode(nSysIndex)
            If mszSelectedSysCode = szCurrSysCode Then
                nRow = RowForSys(nSysCount)
                mnSelectedSys = nSysCount
                MatchedRow = True
                Exit Function
            End If
        Next nSysCount

        'Try to find current system by its short code
        For nSysCount = 1 To nSysTotal
            nSysIndex = FindSystemForItem(nSysCount)
            szCurrSysCodeShort = GetSystemCodeShort(nSysIndex)
            If mszSelectedSysCodeShort = szCurrSysCodeShort Then
                nRow = RowForSys(nSysCount)
                mnSelectedSys = nSysCount
                MatchedRow = True
                Exit Function
            End If
        Next nSysCount

        'Return rank one as the default
        nRow = RowForSys(1)
        mnSelectedSys = 1
        MatchedRow = True
    End Function
    '
    Private Function RowForSys(ByVal nSelectedSys As Short) As Long
        ' The grid has two header rows at indices 0 and 1, so rank 1 is at row 2 and rank 3 at row
        ' 4.
        RowForSys = nSelectedSys + 2 - 1 'Two for the header rows
    End Function
    '
    Private Sub UpdateResults()
        'Find the best systems, show results in grid and draw best system


        Dim SaveTotalSys As Short

        'Find best system
        Call SystemsFindBest()

        'Show grid and schematic
        Call SystemsDisplay2008()
        Call SystemDisplay(True)
    End Sub
    '
    Private Sub chkResShowAllExt_CheckStateChanged(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles chkResShowAllExt.CheckStateChanged

        ' The SM flag stops handlers from running again when this handler changes other controls
        ' programmatically. Every path out after SMSet(1) must reach SMSet(0), or later changes
        ' are ignored.
        If SMGet() = 1 Then Exit Sub
        ' The flag is set before the setting changes, because SystemsDisplay2008 and SystemDisplay
        ' may change other controls.
        Call SMSet(1)

        With chkResShowAllExt
            If .CheckState = System.Windows.Forms.CheckState.Checked Then
                Call SysResShowExtSolnsSet(True)
            Else
                Call SysResShowExtSolnsSet(False)
            End If
        End With

        ' The extra-solutions combo is enabled from the stored setting, not from the check box.
        cmbResOptNosSolnsExtra.Enabled = SysResShowExtSolns()

        'Show grid and schematic
        Call SystemsDisplay2008()
        Call SystemDisplay(True)

        Call SMSet(0)
    End Sub
    '
    Private Sub chkResShowCols_CheckStateChanged(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles chkResShowCols.CheckStateChanged
        Dim Index As Short = chkResShowCols.GetIndex(eventSender)

        ' Index comes from the control array, and mbShowColType must have an entry for each check
        ' box.
        If chkResShowCols(Index).CheckState = System.Windows.Forms.CheckState.Checked Then
            mbShowColType(Index) = True
        Else
            mbShowColType(Index) = False
        End If

        Call SystemsDisplay2008()
        Call SystemDisplay(True)
    End Sub
    '
    Private Sub chkResShowUSAParts_CheckStateChanged(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles chkResShowUSAParts.CheckStateChanged


        With chkResShowUSAParts
            If .CheckState = System.Windows.Forms.CheckState.Checked Then
                Call SysResShowUSAPartSet(True)
            Else
                Call SysResShowUSAPartSet(False)
            End If
        End With

        ' The setting is stored even during load; only the redraw is skipped.
        If mbDuringLoad Then Exit Sub
        Call SystemDisplay(True)
        ' frmLenses is refreshed only after all forms have loaded.
        If gbFrmAllLoaded Then frmLenses.ForceUpdate()

    End Sub
    '
    '*********************** ROUTINES FOR CUSTOM REQUIREMENTS MODULE *********************
    '
    '
    Private Sub chkSpecImgSizeLineSensor_CheckStateChanged(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles chkSpecImgSizeLineSensor.CheckStateChanged


        If SMGet() = 1 Then Exit Sub
        Call SMSet(1)
        ' The backup is taken before the requirement changes, so it holds the earlier state.
        Call BackupReqs(11)

        With chkSpecImgSizeLineSensor
            If .CheckState = System.Windows.Forms.CheckState.Checked Then
                Call ReqsSetSpecImgSizeLineSensor(True)
            Else
                Call ReqsSetSpecImgSizeLineSensor(False)
            End If
        End With

        'First update the active requirements with the current change(s).  Then go on to handle the specifics of this dialog box.
        Call ReqsSetSpecImgSizeDimRefresh()

        'Show custom values user entry boxes and their units
        Call SyncCustImgDimCtrls()

        'Show requirement cardinalities; not dependent on anything except to have been fully updated by processing the exisiting customer requirements
        Call UpdateResults()

        Call SMSet(0)

    End Sub
    '
    Private Sub chkSpecUseCameraData_CheckStateChanged(ByVal sender As Object, ByVal e As EventArgs)

        If SMGet() = 1 Then Exit Sub
        Call SMSet(1)

        Call SMSet(0)

    End Sub
    '
    Private Sub _chkResShowCols_0_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles _chkResShowCols_0.CheckedChanged
        Dim Index As Integer = 0
        Call CheckResColsChanged(Index, _chkResShowCols_0.CheckState)
    End Sub
    Private Sub _chkResShowCols_1_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles _chkResShowCols_1.CheckedChanged
        Dim Index As Integer = 1
        Call CheckResColsChanged(Index, _chkResShowCols_1.CheckState)
    End Sub
    Private Sub _chkResShowCols_2_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles _chkResShowCols_2.CheckedChanged
        Dim Index As Integer = 2
        Call CheckResColsChanged(Index, _chkResShowCols_2.CheckState)
    End Sub
    Private Sub _chkResShowCols_3_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles _chkResShowCols_3.CheckedChanged
        Dim Index As Integer = 3
        Call CheckResColsChanged(Index, _chkResShowCols_3.CheckState)
    End Sub
    '
    Private Sub cmbCameraType_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cmbCameraType.SelectedIndexChanged
        If SMGet() = 1 Then Exit Sub
        Call SMSet(1)
        ' BackupReqs runs before any requirement is changed by the selection.
        Call BackupReqs(14)

        With cmbCameraType
            ' Any index other than 0 loads camera data from the list at that same index.
            If .SelectedIndex = 0 Then 'User is selecting manual camera data entry
                Call ReqsSetCD_ActivateCameraDataOptions(False)
            Else
                Call ReqsSetCD_ActivateCameraDataOptions(True)
                Call SetCameraDataFromList(.SelectedIndex)
            End If
        End With

        'Show the part data associated with the selected camera type
        Call SyncLists()
        'Show camera data choices width, heights, types; do not use these choices to chnge customer choices
        Call SyncCtrls()
        'Show cardinalities
        Call UpdateResults()

        Call SMSet(0)
    End Sub
    '
    Private Sub cmbResOptDoFFn_SelectedIndexChanged(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles cmbResOptDoFFn.SelectedIndexChanged


        If SMGet() = 1 Then Exit Sub
        Call SMSet(1)
        Call BackupReqs(26)

        With cmbResOptDoFFn
            Call ReqsSetResOptDoFFn(.SelectedIndex)
        End With

        Call UpdateResults()

        Call SMSet(0)

    End Sub
    '
    Private Sub cmbResOptNosSolnsExtra_SelectedIndexChanged(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles cmbResOptNosSolnsExtra.SelectedIndexChanged


        If SMGet() = 1 Then Exit Sub
        Call SMSet(1)
        Call BackupReqs(30)

        With cmbResOptNosSolnsExtra
            Call ReqsSetResOptNosSolnExtra(CShort(VB6.GetItemData(cmbResOptNosSolnsExtra, .SelectedIndex)))
        End With

        Call UpdateResults()

        Call SMSet(0)

    End Sub
    '
    Private Sub cmbResOptMagScale_SelectedIndexChanged(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles cmbResOptMagScale.SelectedIndexChanged
        If SMGet() = 1 Then Exit Sub
        Call SMSet(1)
        Call BackupReqs(29)

        With cmbResOptMagScale
            Call ReqsSetResOptMagScale(MagScaleValue(.SelectedIndex))
        End With

        ' Warnings are re-synced before the search so that both reflect the new scale.
        Call SyncWarnings()
        Call UpdateResults()

        Call SMSet(0)

    End Sub
    '
    Private Sub cmbResOptEFL_SelectedIndexChanged(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles cmbResOptEFL.SelectedIndexChanged
        If SMGet() = 1 Then Exit Sub
        Call SMSet(1)
        Call BackupReqs(28)

        With cmbResOptEFL
            Call ReqsSetResOptEFL(VB6.GetItemData(cmbResOptEFL, .SelectedIndex))
        End With

        Call UpdateResults()

        Call SMSet(0)

    End Sub

    Private Sub chkResOptHEFLOffset_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkResOptHEFLOffset.CheckedChanged

        If (SMGet() = 1) Then Exit Sub
        Call SMSet(1)
        Call BackupReqs(28)

        With chkResOptHEFLOffset
            If .CheckState = System.Windows.Forms.CheckState.Checked Then
                Call ReqsSetResOptEFLOffset(True)
            Else
                Call ReqsSetResOptEFLOffset(False)
            End If
        End With

        Call UpdateResults()

        Call SMSet(0)

    End Sub


    Private Sub cmbSpecCofC_SelectedIndexChanged(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles cmbSpecCofC.SelectedIndexChanged
        'Either user selects a preset value or he selects the custom value.'
        Dim szMsg As String
        Dim nCofCVal As Short
        Dim nCofCPresetValId As Short
        Dim nCofCPresetVal As Single

        If (SMGet() = 1) Then Exit Sub

        Call SMSet(1)
        Call BackupReqs(13)

        With cmbSpecCofC
            nCofCVal = .SelectedIndex
            ' Index 0 is the custom value, and index n uses preset n-1; index 3 reads preset 2.
            If nCofCVal > 0 Then 'User selects a preset value; set the preset value for the circle of confusion and disable custom value
                nCofCPresetValId = CShort(nCofCVal - 1)
                nCofCPresetVal = CofCPresetValue(nCofCPresetValId)
                Call ReqsSetSpecCircOfConf(nCofCPresetVal)
                txtSpecCofCCustom.Enabled = False 'Disable specific customer value
                ' Choosing a preset clears and disables the custom box; the custom value is not
                ' changed.
                Call ShowSpecCofCCustom(False)
            Else 'User selects the custom value;  make that value enabled.
                txtSpecCofCCustom.Enabled = True 'Enable custom value text box
                Call ShowSpecCofCCustom(True)
            End If
        End With

        Call UpdateResults()

        Call SMSet(0)

    End Sub
    '
    Private Sub cmbSpecCong_SelectedIndexChanged(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles cmbSpecCong.SelectedIndexChanged

        If SMGet() = 1 Then Exit Sub
        Call SMSet(1)
        Call BackupReqs(2)

        With cmbSpecCong
            Call ReqsSetSpecCongType(VB6.GetItemData(cmbSpecCong, .SelectedIndex))
        End With
        ShowSpecCongVal()
        Call SyncSpecCongToolTip()
        UpdateResults()
        Call SMSet(0)
    End Sub
    '
    Private Sub cmbSpecImgSize_SelectedIndexChanged(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles cmbSpecImgSize.SelectedIndexChanged


        Dim NewIndex As Integer
        Dim sel As Integer
        Dim nValLineSensor As Boolean
        Dim bLineSensor As Boolean

        bLineSensor = False

        If SMGet() = 1 Then Exit Sub
        Call SMSet(1)
        Call BackupReqs(11)

        'Set the custom chip data type
        With cmbSpecImgSize

            'Map the display order of this combo box to the sensor item.
            sel = .SelectedIndex
            ' The combo's display order differs from the sensor item order, so the index must be
            ' mapped before it is stored.
            NewIndex = SensorDisplayOrderToSensorItem(sel)
            Call ReqsSetSpecImgSizeTypeVal(NewIndex)
            nValLineSensor = IsStandardSensorLinear(NewIndex)
            ' Item 0 is the custom sensor. It keeps the line-sensor flag the user set, while
            ' standard sensors take the flag from their own data.
            If NewIndex <> 0 Then
                Call ReqsSetSpecImgSizeLineSensor(nValLineSensor)
            End If

        End With

        'Show custom values user entry boxes and their units
        Call SyncCustImgDimCtrls()

        'If user selects a line sensor the object size dimension menu item shifts from the 45
        'degree object dimension to plain width dimension.

        If nValLineSensor Then
            ' Only object dimension 0 is switched to 1 for a line sensor; any other dimension
            ' already chosen is kept.
            If (ReqsGetSpecObjSizeDim() = 0) Then
                Call ReqsSetSpecObjSizeDim(1)
                ' The combo is synced while the SM flag is set, so its change handler exits at
                ' once.
                Call SyncCombo(cmbSpecObjSizeDim, ReqsGetSpecObjSizeDim())
            End If
        End If

        ' The search runs after every requirement change above, so results reflect all of them.
        Call UpdateResults()

        Call SMSet(0)
    End Sub
End Class
