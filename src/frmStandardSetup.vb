' Runs a modal dialog for setting up a standard lens system. The user picks a lens, magnification,
' retro mounting, camera or sensor size, camera adapter and body length, and a
' FWD-versus-magnification plot and a vignetting plot are redrawn after each change. Each control
' event calls a Change routine, which writes the new value into shared setup state through the SLS
' and Reqs helpers. It then calls the Display, Sync and Show routines, which read that state back
' into the controls. Those routines set list and combo indexes, which raise selection events
' again, so every Change routine checks and sets a busy flag first: mnState for lists, combos and
' checkboxes, and StateMachine for typed values. Display is the entry point; it returns True only
' when OK closed the dialog.
Imports Microsoft.VisualBasic.Compatibility

Public Class frmStandardSetup

    ''' <summary>
    ''' True from the moment Display is called until the Shown event fires, so the ResizeEnd handler
    ''' does not redraw the plots while the form is still being laid out.
    ''' </summary>
    Private mbDuringLoad As Boolean = False
    ''' <summary>
    ''' Result returned by Display. Only comOK_Click sets it True, so closing with Cancel or the
    ''' window's close box leaves it False.
    ''' </summary>
    Private mbUpdate As Boolean = False
    ''' <summary>
    ''' Bitmap handed to PlotMagFWDStandard.PlotMagFWD on every FWD-versus-magnification redraw.
    ''' </summary>
    Private m_BitmapPartsDrg As Bitmap
    ''' <summary>
    ''' Bitmap handed to SystemStandardVignet.PlotVignet on every vignetting redraw.
    ''' </summary>
    Private m_BitmapVignet As Bitmap
    ''' <summary>
    ''' Busy flag for this form: 0 when idle, 1 while a Change routine or the initial setup is
    ''' running. SMSLSSet keeps the wait cursor in step with it.
    ''' </summary>
    Private mnState As Short = 0
    ''' <summary>
    ''' Named values for the first argument of SLS_CheckMagWasInRange; the mouse handler passes
    ''' DONT_INVERT_MAG, and ChangeRetro passes True, the value of INVERT_MAG.
    ''' </summary>
    Const INVERT_MAG As Boolean = True
    Const DONT_INVERT_MAG As Boolean = False
    ''' <summary>
    ''' Named values for the second argument of SLS_CheckMagWasInRange; ChangeLensCurrViaGraph and
    ''' ChangeLensCurrViaList pass True here.
    ''' </summary>
    Const CENTER_MACRO_LENS_MAG As Boolean = True
    Const DONT_CENTER_MACRO_LENS_MAG As Boolean = False

    ''' <summary>
    ''' Sets up the shared state before ShowDialog, so the Load event, which reads the INI settings
    ''' and then runs SetupDisplay, fills the controls from those values. The call blocks until the
    ''' form closes and returns mbUpdate.
    ''' </summary>
    Public Function Display() As Boolean
        mbDuringLoad = True
        Call ReqsDefaultSLS()
        Call SLS_FindStandardLensesSel()
        Me.ShowDialog()
        Display = mbUpdate
    End Function

    Private Function SMSLSGet() As Short
        SMSLSGet = mnState
    End Function

    ''' <summary>
    ''' Any value other than 1 restores the default cursor. The Change routines always pair
    ''' SMSLSSet(1) with SMSLSSet(0) on their normal exit path.
    ''' </summary>
    Private Sub SMSLSSet(ByRef nState As Short)
        mnState = nState
        If mnState = 1 Then
            Cursor.Current = Cursors.WaitCursor
        Else
            Cursor.Current = Cursors.Default
        End If
    End Sub

    ''' <summary>
    ''' Fills every control from the current shared state. It runs only from Load, under the busy
    ''' flag, so the index changes made here do not start the Change routines. Lists and lens info
    ''' come first and both plots are drawn last, so the plots use the state that has just been
    ''' synced.
    ''' </summary>
    Private Sub SetupDisplay()
        Call SLS_FillListStandardLensesALL(lstLensAll)
        Call SLS_FillListStandardLensesSEL(lstLensesSel, lblTitleLensesSel)
        Call SLS_SyncLensInfo(lblLensCurr)
        Call DisplayFWD()
        Call DisplayMag()
        Call DisplayRetro()
        Call DisplayUseCurrSensor()
        Call DisplayUseCurrSensorPnl()
        Call SetupDisplaySensorSize()
        Call DisplayCameraAdapter(True)
        Call DisplayKeepMagInRange()
        Call SyncObjSizeDimList()
        Call SyncCtrlsForCustCameraBody()
        Call SyncLensesCurvesOptionsList()
        Call ShowCurvesOptionsRelated()
        Call UpdateGraphics()
        Call DebugValues()
    End Sub


    ''' <summary>
    ''' Fills the camera combo and the standard sensor size combo, selects their current entries,
    ''' and then sets the enabled and visible state of the custom size controls to match.
    ''' </summary>
    Private Sub SetupDisplaySensorSize()
        Call CameraData.FillComboCameras(cmbCameraType)
        Call SyncComboCamera(cmbCameraType, GetCD_PartNosSLS)
        Call ValteLixConsts.FillComboSpecImgSize(cmbSpecImgSize, ReqsGetSpecImgSizeTypeSLS)
        Call SyncCustImgDimCtrls()
    End Sub

    ''' <summary>
    ''' Entry 0 of the camera combo stands for manual sensor data. When camera data is active, the
    ''' stored part numbers and adapter are looked up. A result of 0 means no matching camera, so
    ''' camera data is switched off, the user is told, and the manual entry is selected.
    ''' </summary>
    Private Sub SyncComboCamera(ByVal cmbCameraType As ComboBox, ByVal szCD_PartNos As String)
        Dim szMsg As String = ""
        Dim nIndex As Integer

        If Not ReqsGetCD_ActivateCameraDataOptionsSLS() Then
            cmbCameraType.SelectedIndex = 0
        Else
            nIndex = CameraData.CameraForPartNos(GetCD_PartNosSLS, ReqsGetCD_CameraAdapterSLS)
            If nIndex = 0 Then
                ReqsSetCD_ActivateCameraDataOptionsSLS(False)
                szMsg = "Camera  '" & szCD_PartNos & "' is not in your camera lists." & vbCrLf & vbCrLf
                szMsg &= "ValteLix will display the manual camera data option."
                MsgBox(szMsg, vbExclamation)
            End If
            cmbCameraType.SelectedIndex = nIndex
        End If
    End Sub

    ''' <summary>
    ''' The combo lists sensor sizes in display order, which differs from the stored sensor item
    ''' value, so ValteLixConsts.SensorItemToDisplayOrder converts the stored item into a combo
    ''' index.
    ''' </summary>
    Private Sub SyncComboSpecImage()
        Dim nComboIndexToUse As Integer
        Dim nSensorImgSizeItem As Integer = ReqsGetSpecImgSizeTypeSLS()
        nComboIndexToUse = ValteLixConsts.SensorItemToDisplayOrder(nSensorImgSizeItem)
        With cmbSpecImgSize
            .SelectedIndex = nComboIndexToUse
        End With
    End Sub

    ''' <summary>
    ''' Sets the enabled and visible state of the sensor size controls from two settings: whether
    ''' camera data is active, and whether the chosen size is custom. With camera data active, the
    ''' size combo and the custom fields are disabled. With manual data and a standard size, only
    ''' the combo is live and the frame caption becomes "Standard sensor value". With manual data
    ''' and a custom size, width and the line-sensor box are enabled.
    ''' </summary>
    Private Sub SyncCustImgDimCtrls()

        Dim szText As String = "Custom sensor value"
        Dim bEnableCustomSize, bEnableCustomHeight As Boolean

        If Not ReqsGetCD_ActivateCameraDataOptionsSLS() Then
            cmbSpecImgSize.Enabled = True
            If ReqsGetSpecImgSizeTypeSLS() = SpecImgSize.enSIS_a_Cust Then
                bEnableCustomSize = True
            Else
                bEnableCustomSize = False
                szText = "Standard sensor value"
            End If
        Else
            cmbSpecImgSize.Enabled = False
            bEnableCustomSize = False
        End If

        fraSpecImgSizeCustom.Text = szText
        fraSpecImgSizeCustom.Enabled = bEnableCustomSize
        txtSpecImgSizeCustWidth.Enabled = bEnableCustomSize
        lblSpecImgSizeCustWidth.Enabled = bEnableCustomSize
        lblSpecImgSizeCustWidth_.Enabled = bEnableCustomSize
        chkSpecImgSizeLineSensor.Enabled = bEnableCustomSize

        ' The line-sensor box is shown for custom sizes and when camera data is active. For a
        ' standard size it is shown only when that size is a linear sensor.
        If Not ReqsGetCD_ActivateCameraDataOptionsSLS() Then
            If ReqsGetSpecImgSizeTypeSLS() = SpecImgSize.enSIS_a_Cust Then
                chkSpecImgSizeLineSensor.Visible = True
            Else
                chkSpecImgSizeLineSensor.Visible = ValteLixConsts.IsStandardSensorLinear(ReqsGetSpecImgSizeTypeSLS)
            End If
        Else
            chkSpecImgSizeLineSensor.Visible = True 'always, for user data spec
        End If

        Call ShowSpecImgLineSensor()

        ' Height stays disabled for a line sensor even when a custom size is chosen. Only width is
        ' editable in that case.
        If bEnableCustomSize Then
            bEnableCustomHeight = Not ReqsGetSpecImgSizeLineSensorSLS()
            txtSpecImgSizeCustHeight.Enabled = bEnableCustomHeight
            lblSpecImgSizeCustHeight.Enabled = bEnableCustomHeight
            lblSpecImgSizeCustHeight_.Enabled = bEnableCustomHeight
        Else
            txtSpecImgSizeCustHeight.Enabled = bEnableCustomSize
            lblSpecImgSizeCustHeight.Enabled = bEnableCustomSize
            lblSpecImgSizeCustHeight_.Enabled = bEnableCustomSize
        End If

        ' The text boxes are refilled last, so they show the stored value after any state change.
        Call ShowSpecImgSizeCustWidth()
        Call ShowSpecImgSizeCustHeight()
    End Sub

    Private Sub ShowSpecImgLineSensor()
        With chkSpecImgSizeLineSensor
            If ReqsGetSpecImgSizeLineSensorSLS() Then
                .CheckState = System.Windows.Forms.CheckState.Checked
            Else
                .CheckState = System.Windows.Forms.CheckState.Unchecked
            End If
        End With
    End Sub

    ''' <summary>
    ''' Index 0 reads the height, and index 1 in ShowSpecImgSizeCustWidth reads the width. The
    ''' custom value is written first and then replaced by the standard size's value when the size
    ''' type is not custom, so a standard size always shows its own dimension.
    ''' </summary>
    Private Sub ShowSpecImgSizeCustHeight()
        Dim sngHalfHeight As Single

        With txtSpecImgSizeCustHeight
            sngHalfHeight = GetSpecImgSizeCustForDisplaySLS(0)
            ' The stored value is passed through CnvHalfHeightToDispSize before formatting, so the
            ' box shows the converted display size, not the stored number.
            .Text = Format(CnvHalfHeightToDispSize(sngHalfHeight), "0.0#mm")

            If ReqsGetSpecImgSizeTypeSLS() <> SpecImgSize.enSIS_a_Cust Then
                sngHalfHeight = Requirements.GetSpecImgSizeStandardForDisplay(ReqsGetSpecImgSizeTypeSLS, 0)
                .Text = Format(CnvHalfHeightToDispSize(sngHalfHeight), "0.0#mm")
            End If
        End With
    End Sub

    '//---------------------------------------------------------------------------------------
    '// Procedure: ShowSpecImgSizeCustWidth
    '// Purpose : show the Specified Image Size WIDTH value (if custom selected)

    Private Sub ShowSpecImgSizeCustWidth()
        Dim sngHalfHeight As Single

        With txtSpecImgSizeCustWidth
            sngHalfHeight = GetSpecImgSizeCustForDisplaySLS(1)
            .Text = Format(CnvHalfHeightToDispSize(sngHalfHeight), "0.0#mm")

            If ReqsGetSpecImgSizeTypeSLS() <> SpecImgSize.enSIS_a_Cust Then
                sngHalfHeight = Requirements.GetSpecImgSizeStandardForDisplay(ReqsGetSpecImgSizeTypeSLS, 1)
                .Text = Format(CnvHalfHeightToDispSize(sngHalfHeight), "0.0#mm")
            End If
        End With
    End Sub

    '//---------------------------------------------------------------------------------------
    '// Procedure: ChangeSensorCameraType
    '// Purpose : change the camera that you hope to use with the system

    Private Sub ChangeSensorCameraType()
        ' Does nothing while the main form's current sensor is in use, because the sensor panel is
        ' then driven by that data.
        If SLS_UseCurrSensorMainFormGet() Then Exit Sub
        If SMSLSGet() = 1 Then Exit Sub
        Call SMSLSSet(1)

        With cmbCameraType
            ' Index 0 is the manual-data entry. Any other index switches camera data on and copies
            ' that camera's data from the list position.
            If .SelectedIndex = 0 Then
                Call ReqsSetCD_ActivateCameraDataOptionsSLS(False)
            Else
                Call ReqsSetCD_ActivateCameraDataOptionsSLS(True)
                Call SetCameraDataFromListSLS(.SelectedIndex)
            End If
        End With

        ' SyncComboSpecImage sets cmbSpecImgSize.SelectedIndex, which raises ChangeSensorImgSize.
        ' That routine exits at once because mnState is already 1.
        Call SyncComboSpecImage()
        Call SyncCustImgDimCtrls()
        Call SyncObjSizeDimList()
        Call DisplayMag()
        Call DisplayCameraAdapter(True)
        Call SyncCtrlsForCustCameraBody()
        Call UpdateGraphics()
        Call SMSLSSet(0)
    End Sub
    ''' <summary>
    ''' Maps the combo's display position back to the stored sensor item and stores it. For a
    ''' standard size, the line-sensor flag is also set from whether that size is linear.
    ''' </summary>
    Private Sub ChangeSensorImgSize()
        If SLS_UseCurrSensorMainFormGet() Then Exit Sub
        If SMSLSGet() = 1 Then Exit Sub
        Call SMSLSSet(1)

        Dim bIsLinear As Boolean = False
        Dim nComboIndex As Integer
        Dim nDisplayItem As Integer

        With cmbSpecImgSize
            nComboIndex = .SelectedIndex
            nDisplayItem = ValteLixConsts.SensorDisplayOrderToSensorItem(nComboIndex)
            Call ReqsSetSpecImgSizeTypeValSLS(nDisplayItem)
            bIsLinear = ValteLixConsts.IsStandardSensorLinear(nDisplayItem)
            ' A custom size keeps whatever line-sensor setting the user last chose with the
            ' checkbox.
            If nDisplayItem <> SpecImgSize.enSIS_a_Cust Then
                Call ReqsSetSpecImgSizeLineSensorSLS(bIsLinear)
            End If
        End With

        Call SyncCustImgDimCtrls()
        Call SyncObjSizeDimList()
        Call DisplayMag()
        ' False skips refilling the adapter list and only re-syncs its selection, unlike the
        ' camera change, which refills it.
        Call DisplayCameraAdapter(False)
        Call SyncCtrlsForCustCameraBody()
        Call UpdateGraphics()
        Call SMSLSSet(0)
    End Sub

    ''' <summary>
    ''' Stores the checkbox state as the line-sensor flag. A line sensor disables custom height and
    ''' hides the object size dimension list, so both are re-synced before the redraw.
    ''' </summary>
    Private Sub ChangeSensorLineType()
        If SLS_UseCurrSensorMainFormGet() Then Exit Sub
        If SMSLSGet() = 1 Then Exit Sub
        Call SMSLSSet(1)

        With chkSpecImgSizeLineSensor
            If .CheckState = System.Windows.Forms.CheckState.Checked Then
                Call ReqsSetSpecImgSizeLineSensorSLS(True)
            Else
                Call ReqsSetSpecImgSizeLineSensorSLS(False)
            End If
        End With

        Call SyncCustImgDimCtrls()
        Call SyncObjSizeDimList()
        Call DisplayMag()
        Call UpdateGraphics()
        Call SMSLSSet(0)
    End Sub

    '//---------------------------------------------------------------------------------------
    '// Procedure: ChangeSensorImgSizeCustHeight
    '// Purpose : change the custom sensor Height value [then update diagrams]

    Private Sub ChangeSensorImgSizeCustHeight()
        ' Validates a typed custom height, converts it and stores it if it changed. Every exit
        ' path refreshes the text box, so invalid or rejected input is replaced by the stored
        ' value. This routine uses the StateMachine busy flag, not mnState.
        Dim sngHeightCust As Single
        Dim sngHeightSaved As Single

        ' Text that is not a valid number is discarded without a message and the stored value is
        ' shown again.
        If Not DataEntry.TestTxtAsValidFloat(txtSpecImgSizeCustHeight, False, False) Then
            Call ShowSpecImgSizeCustHeight()
            Exit Sub
        End If

        If StateMachine.SMGet() = 1 Then
            Call ShowSpecImgSizeCustHeight()
            Exit Sub
        End If
        Call StateMachine.SMSet(1)
        ' A negative entry is taken as its absolute value, so typing -5 is treated as 5.
        sngHeightCust = CSng(Math.Abs(CSng(txtSpecImgSizeCustHeight.Text)))
        sngHeightCust = Calcs.CnvDispSizeToHalfHeight(sngHeightCust)

        ' The range check applies to the value after CnvDispSizeToHalfHeight, not to the number as
        ' typed.
        If sngHeightCust < 0.1 Or sngHeightCust > 100 Then
            Cursor.Current = Cursors.Default
            Call MsgBox("Value must be more than " & VB6.Format(0.1, "0mm") & _
                " and less than " & VB6.Format(100, "0mm"))
            Call ShowSpecImgSizeCustHeight()
            Call StateMachine.SMSet(0)
            Exit Sub
        End If

        ' The value is stored and the plots redrawn only when it differs from the saved one, so
        ' pressing Enter and then leaving the box does not redraw twice.
        sngHeightSaved = Requirements.GetSpecImgSizeCustForDisplay(0)
        If sngHeightCust <> sngHeightSaved Then
            Call ReqsSetSpecImgSizeCustHeightSLS(sngHeightCust)
            Call UpdateGraphics()
        End If
        Call ShowSpecImgSizeCustHeight()

        Call StateMachine.SMSet(0)
    End Sub

    '//---------------------------------------------------------------------------------------
    '// Procedure: ChangeSensorImgSizeCustWidth
    '// Purpose : change the custom sensor Width value [then update diagrams]

    Private Sub ChangeSensorImgSizeCustWidth()
        ' Same flow as the height routine, using index 1 and the width setter. The typed value is
        ' made positive, converted with CnvDispSizeToHalfHeight, range-checked, and stored only
        ' when it changed.
        Dim sngWidthCust As Single
        Dim sngWidthSaved As Single

        If Not DataEntry.TestTxtAsValidFloat(txtSpecImgSizeCustWidth, False, False) Then
            Call ShowSpecImgSizeCustWidth()
            Exit Sub
        End If

        If StateMachine.SMGet() = 1 Then
            Call ShowSpecImgSizeCustWidth()
            Exit Sub
        End If
        Call StateMachine.SMSet(1)
        sngWidthCust = CSng(Math.Abs(CSng(txtSpecImgSizeCustWidth.Text)))
        sngWidthCust = Calcs.CnvDispSizeToHalfHeight(sngWidthCust)

        If sngWidthCust < 0.1 Or sngWidthCust > 100 Then
            Cursor.Current = Cursors.Default
            Call MsgBox("Value must be more than " & VB6.Format(0.1, "0mm") & _
                " and less than " & VB6.Format(100, "0mm"))
            Call ShowSpecImgSizeCustWidth()
            Call StateMachine.SMSet(0)
            Exit Sub
        End If

        sngWidthSaved = Requirements.GetSpecImgSizeCustForDisplay(1)
        If sngWidthCust <> sngWidthSaved Then
            Call ReqsSetSpecImgSizeCustWidthSLS(sngWidthCust)
            Call UpdateGraphics()
        End If
        Call ShowSpecImgSizeCustWidth()

        Call StateMachine.SMSet(0)
    End Sub
    ''' <summary>
    ''' nHitItem indexes the lenses found by the last plot hit test. PlotHitCheckResItemParts makes
    ''' that lens current. The magnification is then checked against the new lens's range before the
    ''' lens list, info label and both plots are re-synced.
    ''' </summary>
    Private Sub ChangeLensCurrViaGraph(ByVal nHitItem As Integer)
        Dim szName As String

        If SMSLSGet() = 1 Then Exit Sub
        Call SMSLSSet(1)
        szName = ""
        Call PlotMagFWDStandard.PlotHitCheckResItemParts(nHitItem, szName)
        Call SLS_CheckMagWasInRange(False, True)
        Call SLS_SyncListStandardLensesALL(lstLensAll)
        Call SLS_SyncLensInfo(lblLensCurr)
        Call DisplayFWD()
        Call DisplayMag()
        Call DisplayRetro()
        Call DisplayCameraAdapter(True)
        Call UpdateGraphics()
        Call SMSLSSet(0)
    End Sub

    ''' <summary>
    ''' Uses the lens list's selected position as the current lens index. The list selection does
    ''' not need re-syncing here, unlike the graph path.
    ''' </summary>
    Private Sub ChangeLensCurrViaList()
        If SMSLSGet() = 1 Then Exit Sub
        Call SMSLSSet(1)
        Call SLS_CurrLensSet(lstLensAll.SelectedIndex)
        Call SLS_SyncLensInfo(lblLensCurr)
        Call SLS_CheckMagWasInRange(False, True)
        Call DisplayFWD()
        Call DisplayMag()
        Call DisplayRetro()
        Call DisplayCameraAdapter(True)
        Call UpdateGraphics()
        Call DebugValues()
        Call SMSLSSet(0)
    End Sub

    ''' <summary>
    ''' Opens the lens search dialog. Only when it returns True is the selected-lens set rebuilt and
    ''' the FWD-versus-magnification plot redrawn; the vignetting plot does not depend on that set.
    ''' </summary>
    Private Sub ChangeLensesSel()

        If SMSLSGet() = 1 Then Exit Sub
        Call SMSLSSet(1)
        Dim frmLensesUserSel As New frmStandardSetupSearch
        If frmStandardSetupSearch.Display Then
            Call SLS_FindStandardLensesSel()
            Call SLS_FillListStandardLensesSEL(lstLensesSel, lblTitleLensesSel)
            Call UpdateGraphicsFWDMag()
        End If
        Call SMSLSSet(0)
    End Sub

    Private Sub ChangeFWD()
    End Sub
    ''' <summary>
    ''' Reads the typed magnification, forces it negative, range-checks it and stores it. The
    ''' magnification box is always refreshed from the stored value on exit.
    ''' </summary>
    Private Sub ChangeMag()
        Dim sngMag As Single
        Dim sngMagSaved As Single
        Dim szMagTyped As String

        ' Invalid text is replaced by the stored magnification without a message.
        If Not DataEntry.TestTxtAsValidFloat(txtMag, False, False) Then
            Call DisplayMag()
            Exit Sub
        End If

        szMagTyped = Trim(txtMag.Text)

        If StateMachine.SMGet() = 1 Then
            Call DisplayMag()
            Exit Sub
        End If
        Call StateMachine.SMSet(1)
        sngMag = CSng(txtMag.Text)

        ' Real-image magnification is kept negative, so a typed 0.5 becomes -0.5. A typed 0 stays
        ' 0 and is then rejected by the range test below.
        If sngMag > 0 Then
            sngMag = -sngMag
        End If

        ' Accepted range is -1000 to -0.001. For example, typing 2000 gives -2000, which is
        ' refused, while typing 0.002 gives -0.002, which is accepted.
        If sngMag < -1000 Or sngMag > -0.001 Then
            Cursor.Current = Cursors.Default
            MsgBox("For a real image, magnification is always NEGATIVE!" & vbCrLf & vbCrLf & _
                "So [in ValteLix] your magnification must " & vbCrLf & "be between " & VB6.Format(CShort(-1000), "0.0#x") & _
                " and " & VB6.Format(-0.001, "0.0###x"), MsgBoxStyle.Information, "magnification warning!")
            Call DisplayMag()
            Call StateMachine.SMSet(0)
            Exit Sub
        End If

        ' When the value changed, it is stored and checked against the lens range. The FWD label
        ' is refreshed because the working distance follows from the magnification.
        sngMagSaved = SLS_MagGet()
        If sngMag <> sngMagSaved Then
            Call SLS_MagSet(sngMag)
            Call SLS_CheckMagWasInRange(False, False)
            Call UpdateGraphics()
            Call DisplayFWD()
        End If
        Call DisplayMag()
        Call StateMachine.SMSet(0)

    End Sub

    ''' <summary>
    ''' Stores the retro setting from the checkbox, then re-checks magnification with the first
    ''' argument True. The lens info, magnification and FWD are refreshed because the retro setting
    ''' changes them.
    ''' </summary>
    Private Sub ChangeRetro()
        If SMSLSGet() = 1 Then Exit Sub
        Call SMSLSSet(1)

        If chkRetro.CheckState = System.Windows.Forms.CheckState.Checked Then
            Call SLS_RetroSet(True)
        Else
            Call SLS_RetroSet(False)
        End If

        Call SLS_CheckMagWasInRange(True, False)
        Call SLS_SyncLensInfo(lblLensCurr)

        Call DisplayMag()
        Call DisplayFWD()
        Call UpdateGraphics()
        Call SMSLSSet(0)
    End Sub

    ''' <summary>
    ''' When the option is turned on, the current magnification is checked at once. Only a False
    ''' result from that check leads to the displays and plots being refreshed. Turning the option
    ''' off only stores the flag.
    ''' </summary>
    Private Sub ChangeKeepMagInRange()
        If SMSLSGet() = 1 Then Exit Sub
        Call SMSLSSet(1)

        If chkMagInRange.CheckState = System.Windows.Forms.CheckState.Checked Then
            Call SLS_KeepMagInRangeSet(True)
            If Not SLS_CheckMagWasInRange(False, False) Then
                Call DisplayMag()
                Call DisplayFWD()
                Call UpdateGraphics()
            End If
        Else
            Call SLS_KeepMagInRangeSet(False)
        End If

        Call SMSLSSet(0)
    End Sub

    ''' <summary>
    ''' Switches between the main form's current sensor data and this form's own sensor settings.
    ''' The whole sensor panel is then rebuilt, because SetupDisplaySensorSize and the panel sync
    ''' both depend on this flag.
    ''' </summary>
    Private Sub ChangeUserCurrSensor()
        If SMSLSGet() = 1 Then Exit Sub
        Call SMSLSSet(1)
        If chkUseCurrSensor.CheckState = CheckState.Checked Then
            Call SLS_UseCurrSensorDataMainFormSet(True)
        Else
            Call SLS_UseCurrSensorDataMainFormSet(False)
        End If
        Call SetupDisplaySensorSize()
        Call DisplayUseCurrSensorPnl()
        Call SyncObjSizeDimList()
        Call DisplayMag()
        Call DisplayFWD()
        Call DisplayCameraAdapter(True)
        Call SyncCtrlsForCustCameraBody()
        Call UpdateGraphics()
        Call SMSLSSet(0)
    End Sub

    ''' <summary>
    ''' The list position is stored as the curves option. The selected-lens list is then refilled
    ''' and its controls enabled or disabled, and only the FWD-versus-magnification plot is redrawn.
    ''' </summary>
    Private Sub ChangeShowCurvesOptions()

        If SMSLSGet() = 1 Then Exit Sub
        Call SMSLSSet(1)
        Call SLS_ShowCurvesOptionsSet(lstLensesCurvesOptions.SelectedIndex)
        Call SLS_FillListStandardLensesSEL(lstLensesSel, lblTitleLensesSel)
        Call ShowCurvesOptionsRelated()
        Call UpdateGraphicsFWDMag()
        Call SMSLSSet(0)

    End Sub

    '//---------------------------------------------------------------------------------------
    '// Procedure: ChangeCameraAdapter
    '// Purpose : change the camera adapter in use for the current lens

    Private Sub ChangeCameraAdapter()
        ' The adapter list position is stored as the adapter value, and the same index is selected
        ' again inside the busy guard, so the extra selection event returns at once. The body
        ' length box and its enabled state are then refreshed for the new adapter.
        Dim nCamAdapter As Short

        If SMSLSGet() = 1 Then Exit Sub
        Call SMSLSSet(1)

        With lstCameraAdapters
            nCamAdapter = .SelectedIndex
            Call ReqsSetLINOCameraAdapterSLS(nCamAdapter)
            .SelectedIndex = nCamAdapter
        End With

        Call ShowCameraBodyLen()
        Call SyncCtrlsForCustCameraBody()

        Call SMSLSSet(0)
    End Sub

    '//---------------------------------------------------------------------------------------
    '// Procedure: ChangeCBD
    '// Purpose : change the CBD value and update graphs etc

    Private Sub ChangeCBD()
        ' Validates and stores a typed custom camera body length. The box is refreshed with the
        ' effective length on every exit path.
        Dim sngBodyLenCustomSaved As Single
        Dim sngBodyLenCustomNew As Single

        If Not DataEntry.TestTxtAsValidFloat(txtCBD, False, False) Then
            Call ShowCameraBodyLen()
            Exit Sub
        End If

        ' Unlike the sensor size routines, this busy path also resets StateMachine to 0 before
        ' returning.
        If StateMachine.SMGet() = 1 Then
            Call ShowCameraBodyLen()
            Call StateMachine.SMSet(0)
            Exit Sub
        End If
        Call StateMachine.SMSet(1)

        'ensure sensible input values (between Min & Max in user units)
        sngBodyLenCustomNew = Math.Abs(CSng(txtCBD.Text))
        If sngBodyLenCustomNew < 1 Or sngBodyLenCustomNew > 250 Then
            Cursor.Current = Cursors.Default
            MsgBox("Value must be more than " & VB6.Format(1, "0mm") & _
                " and less than " & VB6.Format(250, "0mm"))
            Call ShowCameraBodyLen()
            Call StateMachine.SMSet(0)
            Exit Sub
        End If

        'now set value and update other screen aspects
        sngBodyLenCustomSaved = GetCameraBodyCustLenSLS()
        ' Unchanged values are not stored again, so the plots are redrawn only for a real change.
        If sngBodyLenCustomNew <> sngBodyLenCustomSaved Then
            Call SetCameraBodyCustLenSLS(sngBodyLenCustomNew)
            Call UpdateGraphics()
        End If

        Call ShowCameraBodyLen()
        Call StateMachine.SMSet(0)

    End Sub

    '//---------------------------------------------------------------------------------------
    '// Procedure: ChangeObjSizeDim (and SyncObjSizeDimList)
    '// Purpose : change the displayed object dimensions between height & FOV [then update diagrams]

    Private Sub ChangeObjSizeDim()
        ' The object size list position is stored as a SpecObjSizeDim value, and both plots are
        ' redrawn with the new dimension type.
        Dim nResv As ValteLixConsts.SpecObjSizeDim

        If SMSLSGet() = 1 Then Exit Sub
        Call SMSLSSet(1)

        nResv = lstObjSizeDim.SelectedIndex

        Call SystemStandardSetup.ObjSizeDimTypeSet(nResv)
        Call UpdateGraphics()
        Call SMSLSSet(0)
    End Sub

    Private Sub DisplayFWD()
        Call SLS_SyncFWD(lblFWDVal, lblFWDValFinal)
    End Sub

    Private Sub DisplayMag()
        Call SLS_SyncMag(txtMag)
    End Sub

    Private Sub DisplayKeepMagInRange()
        Call SLS_SyncKeepMagInRange(chkMagInRange)
    End Sub

    Private Sub DisplayRetro()
        Call SLS_SyncRetro(chkRetro, lblRetro)
    End Sub

    Private Sub DisplayUseCurrSensor()
        Call SLS_SyncUseCurrSensor(chkUseCurrSensor)
    End Sub

    Private Sub DisplayUseCurrSensorPnl()
        Call SLS_SyncUseCurrSensorPnl(pnlSensorInfo)
    End Sub

    ''' <summary>
    ''' True rebuilds the adapter list for the current lens before selecting the stored adapter.
    ''' False only re-selects it, for cases where the lens has not changed.
    ''' </summary>
    Private Sub DisplayCameraAdapter(ByVal bFill As Boolean)
        If bFill Then
            Call SLS_FillListCameraAdapterForLens(lstCameraAdapters)
        End If
        Call SLS_SyncListCameraAdapterForLens(lstCameraAdapters)
    End Sub

    '//---------------------------------------------------------------------------------------
    '// Procedure: ShowCameraBodyLen
    '// Purpose : show the camera Body Len (custom selected;linear adjust or not....) 

    Private Sub ShowCameraBodyLen()
        ' The box shows what ValteLixConsts.GetCameraBodyLen returns for the adapter and the
        ' stored custom length, which may be the adapter's own length rather than the custom
        ' value.
        Dim nAdapterValue As Short
        Dim sngBodyCustom As Single
        Dim sngBodyLen As Single

        nAdapterValue = ReqsGetLINOCameraAdapterSLS()
        sngBodyCustom = GetCameraBodyCustLenSLS()
        sngBodyLen = ValteLixConsts.GetCameraBodyLen(nAdapterValue, sngBodyCustom)
        txtCBD.Text = Format(sngBodyLen, "0.0#mm")

    End Sub

    '//---------------------------------------------------------------------------------------
    '// Procedure: SyncCtrlsForCustCameraBody
    '// Purpose : enables|disables the various controls [depending on adaptor] for custom camera body

    Private Sub SyncCtrlsForCustCameraBody()
        ' The body length box is editable only when manual sensor data is in use and
        ' Requirements.ReqsUseLINOCameraBodyCustom accepts the current adapter. With camera data
        ' active it is always disabled.
        Dim nAdapterValue As Short
        Dim bState As Boolean

        If Not ReqsGetCD_ActivateCameraDataOptionsSLS() Then
            nAdapterValue = ReqsGetLINOCameraAdapterSLS()
            bState = Requirements.ReqsUseLINOCameraBodyCustom(nAdapterValue)
        Else
            bState = False
        End If

        txtCBD.Enabled = bState
        lblCBD.Enabled = bState
        Call ShowCameraBodyLen()

    End Sub

    ''' <summary>
    ''' For a line sensor, the object size dimension list and its label are hidden and the stored
    ''' choice is left as it is. Otherwise the stored choice is selected and both are shown.
    ''' </summary>
    Private Sub SyncObjSizeDimList()
        Dim bVisible As Boolean

        If Not ReqsGetSpecImgSizeLineSensorSLS() Then
            bVisible = True
            With lstObjSizeDim
                .SelectedIndex = SystemStandardSetup.ObjSizeDimTypeGet()
            End With
        Else
            bVisible = False
        End If

        lstObjSizeDim.Visible = bVisible
        lblObjSizeDim.Visible = bVisible
    End Sub

    Private Sub SyncLensesCurvesOptionsList()
        lstLensesCurvesOptions.SelectedIndex = SLS_ShowCurvesOptionsGet()
    End Sub

    ''' <summary>
    ''' With the NO_CURVES option, the selected-lens list and the button that opens the lens search
    ''' are disabled, and the list is shaded grey. Any other option restores the normal window
    ''' colour.
    ''' </summary>
    Private Sub ShowCurvesOptionsRelated()
        Dim bEnable As Boolean = True

        If SLS_ShowCurvesOptionsGet() = SystemStandardSetup.ShowCurvesOptions.NO_CURVES Then
            bEnable = False
            lstLensesSel.BackColor = Color.LightGray
        Else
            lstLensesSel.BackColor = System.Drawing.SystemColors.Window
        End If

        lstLensesSel.Enabled = bEnable
        comLensToDisplay.Enabled = bEnable
    End Sub

    '//---------------------------------------------------------------------------------------
    '// Procedure: UpdateGraphics
    '// Purpose : update the FWDvsMag and vignet plots
    '//---------------------------------------------------------------------------------------

    Private Sub UpdateGraphics()
        ' Redraws both plots. The FWD-versus-magnification plot is redrawn first, and the
        ' vignetting plot second.
        Call UpdateGraphicsFWDMag()
        Call UpdateGraphicsVignet()
    End Sub

    '//---------------------------------------------------------------------------------------
    '// Procedure: UpdateGraphicsFWDMag
    '// Purpose : update the Mag vs FWD graph

    Private Sub UpdateGraphicsFWDMag()
        Dim sngMag As Single
        Dim sngFWD As Single
        Dim afcConstraints As PlotMagFWDAfocal.AfocalConstraints

        ' The current magnification and FWD are read fresh on each call and passed with the plot's
        ' bitmap, so the plot marks the current system position.
        sngMag = SLS_MagGet()
        sngFWD = SLS_FWDGet()

        Call PlotMagFWDStandard.PlotMagFWD(picFWDvMag, m_BitmapPartsDrg, sngMag, sngFWD, afcConstraints)

    End Sub

    '//---------------------------------------------------------------------------------------
    '// Procedure: UpdateGraphicsVignet
    '// Purpose : update the vignet graph

    Private Sub UpdateGraphicsVignet()
        ' Redraws the vignetting plot into picVignet using m_BitmapVignet, passing True and 0 as
        ' its remaining arguments.
        Call SystemStandardVignet.PlotVignet(picVignet, m_BitmapVignet, True, 0)
    End Sub

    '//---------------------------------------------------------------------------------------
    '// Procedure: DebugValues

    Sub DebugValues()
    End Sub

    '/// <summary>
    '/// This code builds the context menu
    '/// </summary>
    Private Sub PrepPopupMenuLenses(ByVal nLensesHit As Integer, ByVal nX As Integer, ByVal nY As Integer, _
        ByVal sMagCl As Single, ByVal sFWDCl As Single)

        'get font props
        Dim szFontMain As String
        ' The font name and size are read from the menu before its items are cleared, so the title
        ' label can reuse them in italic.
        Dim nFontSizeMain As Integer
        With contextMenuStripPicFWDvMag
            szFontMain = .Font.Name
            nFontSizeMain = .Font.Size
            SystemConfigDrgs.PopupMenuItemsClear(contextMenuStripPicFWDvMag)
        End With

        Dim tstripitem As ToolStripControlHost
        Dim szHead As String
        Dim nItem As Integer
        Dim szItemName As String

        'add the title item
        szHead = "LENSES WITH VALUES NEAR:" & vbCrLf & _
            "     MAG=-" & PlotMagFWDStandard.FormatMag(sMagCl, "x") & _
            "  &&  FWD=" & Format(sFWDCl, "0mm")
        Dim lblHead As New Label
        lblHead.Text = szHead
        tstripitem = New ToolStripControlHost(lblHead)
        tstripitem.BackColor = Color.Transparent
        tstripitem.Font = New Drawing.Font(szFontMain, nFontSizeMain, FontStyle.Italic)
        contextMenuStripPicFWDvMag.Items.Add(tstripitem)

        'add all the items
        szItemName = ""
        ' Adds one numbered item for each lens hit. The position nItem matches the index that
        ' PlotHitCheckResItemNameFWD and ChangeLensCurrViaGraph use.
        For nItem = 0 To nLensesHit - 1
            szItemName = PlotMagFWDStandard.PlotHitCheckResItemNameFWD(nItem)
            contextMenuStripPicFWDvMag.Items.Add(PopupMenuLensItem(nItem, szItemName))
        Next nItem

        'add to control and set props
        picFWDvMag.ContextMenuStrip = contextMenuStripPicFWDvMag
        With contextMenuStripPicFWDvMag
            ' Item 0 is the title label, so item 1 is the first lens. It is selected so the
            ' keyboard starts on a lens.
            .Items(1).Select()
            .DropShadowEnabled = True
            .ShowCheckMargin = False
            .ShowImageMargin = False

            ' The menu opens 5 pixels right of and below the click point, inside the plot.
            .Show(picFWDvMag, (nX + 5), (nY + 5))

        End With

    End Sub

    '//---------------------------------------------------------------------------------------
    '// Procedure: PopupMenuLensItem
    '// Purpose : prepares the popup menu for clicked on lens


    Private Function PopupMenuLensItem(ByVal nItem As Integer, ByVal szName As String) As ToolStripMenuItem
        Dim tsmItem As ToolStripMenuItem
        Dim szItem As String

        ' "CTm" is shown as "MiniCT" only in the menu text. The stored lens name is unchanged.
        szName = szName.Replace("CTm", "MiniCT")
        ' The 1-based number and colon prefix are what PopupMenuLensItemClick parses to find the
        ' lens again; for example, item 2 with name "X" reads "3: X".
        szItem = (nItem + 1) & ": " & szName
        tsmItem = New System.Windows.Forms.ToolStripMenuItem(szItem, Nothing, AddressOf PopupMenuLensItemClick)
        PopupMenuLensItem = tsmItem

    End Function

    '//---------------------------------------------------------------------------------------
    '// Procedure: PopupMenuLensItemClick
    '// Purpose : handles choice of popup menu item

    Private Sub PopupMenuLensItemClick(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim szChoice As String
        Dim nItem As Integer
        Dim szItem As String
        Dim astrItems() As String

        'get the name of the selected lens
        szChoice = sender.ToString.Trim()
        astrItems = szChoice.Split(" "c)
        szItem = astrItems(0).Replace(":", "").Trim()
        nItem = CInt(szItem) - 1

        Call ChangeLensCurrViaGraph(nItem)

    End Sub

    '//---------------------------------------------------------------------------------------
    '// Procedure: EVENTS
    '// Purpose : EVENTS for the form
    '//---------------------------------------------------------------------------------------

    '//---------------------------------------------------------------------------------------
    '// Procedure: Form_Unload {form level event}
    Private Sub frmStandardSetup_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' The setup is saved to the INI file whether the form closed through OK, Cancel or the
        ' close box. The return value of Display only tells the caller which button closed it.
        Dim objApp As New CSApplication

        Call objApp.FormPosnSave(Me, False, 0)
        Call SystemStandardSetup.INIStandardLensSetupSave()
    End Sub

    '//---------------------------------------------------------------------------------------
    '// Procedure: Form_Load {form level event}

    Private Sub frmStandardSetup_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim objApp As New CSApplication

        ' The saved window position and the INI lens setup are restored before SetupDisplay, so
        ' the controls show the saved settings.
        Call objApp.FormPosnGet(Me, False)
        Call SystemStandardSetup.INIStandardLensSetupRead()
        Me.Icon = frmMain.Icon

        If SMSLSGet() = 1 Then Exit Sub
        Call SMSLSSet(1)

        Call SetupDisplay()
        Call SMSLSSet(0)
    End Sub

    '//---------------------------------------------------------------------------------------
    '// Procedure: frmStandardSetup_Shown shows exactly once on form load; similar to Activate
    Private Sub frmStandardSetup_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        ' Shown fires once, after the first display. From here on, a finished resize redraws the
        ' plots to the new picture box sizes.
        mbDuringLoad = False
    End Sub


    '//---------------------------------------------------------------------------------------
    '// Procedure: Form_Resize {form level event}
    Private Sub frmStandardSetup_ResizeEnd(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ResizeEnd
        If mbDuringLoad Then Exit Sub
        Call UpdateGraphics()
    End Sub

    '//---------------------------------------------------------------------------------------
    '// Procedure: comOK_Click {form level event}

    Private Sub comOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles comOK.Click
        mbUpdate = True
        Me.Close()
    End Sub

    '//---------------------------------------------------------------------------------------
    '// Procedure: comCancel_Click {form level event}

    Private Sub comCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles comCancel.Click
        mbUpdate = False
        Me.Close()
    End Sub

    '//---------------------------------------------------------------------------------------
    '// Procedure: lstLensList_SelectedIndexChanged {form level event}

    Private Sub lstLensList_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstLensAll.SelectedIndexChanged
        Call ChangeLensCurrViaList()
    End Sub

    '//---------------------------------------------------------------------------------------
    '// Procedure: comLensToDisplay_Click {form level event}

    Private Sub comLensToDisplay_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles comLensToDisplay.Click
        Call ChangeLensesSel()
    End Sub


    '//---------------------------------------------------------------------------------------
    '// Procedure: txtMag_Enter {form level event}

    Private Sub txtMag_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMag.Enter
        Call DataEntry.TextSelectAll(txtMag)
    End Sub

    '//---------------------------------------------------------------------------------------
    '// Procedure: txtMag_KeyDown {form level event}

    Private Sub txtMag_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtMag.KeyDown
        Dim KeyCode As Short = e.KeyCode
        ' Shift is computed from the modifier bits of KeyData but is not used in the choice below;
        ' only Enter applies the typed magnification.
        Dim Shift As Short = e.KeyData \ &H10000
        Select Case KeyCode
            Case System.Windows.Forms.Keys.Enter
                Call ChangeMag()
        End Select
    End Sub

    '//---------------------------------------------------------------------------------------
    '// Procedure: txtMag_Leave {form level event}

    Private Sub txtMag_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMag.Leave
        ' Leaving the box applies the value as well. A second call after Enter stores nothing,
        ' because the unchanged value is skipped in ChangeMag.
        Call ChangeMag()
    End Sub

    '//---------------------------------------------------------------------------------------
    '// Procedure: chkRetro_CheckedChanged {form level event}

    Private Sub chkRetro_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkRetro.CheckedChanged
        Call ChangeRetro()
    End Sub

    '//---------------------------------------------------------------------------------------
    '// Procedure: chkMagInRange_CheckedChanged {form level event}

    Private Sub chkMagInRange_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkMagInRange.CheckedChanged
        Call ChangeKeepMagInRange()
    End Sub

    '//---------------------------------------------------------------------------------------
    '// Procedure: chkUseCurrSensor_CheckedChanged {form level event}

    Private Sub chkUseCurrSensor_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkUseCurrSensor.CheckedChanged
        Call ChangeUserCurrSensor()
    End Sub

    '//---------------------------------------------------------------------------------------
    '// Procedure: chkShowLensName_CheckedChanged {form level event}

    Private Sub chkShowLensName_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

    '//---------------------------------------------------------------------------------------
    '// Procedure: lstCameraAdapters_SelectedIndexChanged {form level event}

    Private Sub lstCameraAdapters_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstCameraAdapters.SelectedIndexChanged
        Call ChangeCameraAdapter()
    End Sub
    '//---------------------------------------------------------------------------------------
    '// Procedure: lstObjSizeDim_SelectedIndexChanged {form level event}

    Private Sub lstObjSizeDim_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstObjSizeDim.SelectedIndexChanged
        Call ChangeObjSizeDim()
    End Sub

    '//---------------------------------------------------------------------------------------
    '// Procedure: picFWDvMag_MouseUp {form level event}

    Private Sub picFWDvMag_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picFWDvMag.MouseUp

        ' Handles clicks on the FWD-versus-magnification plot, in priority order: the plot's own
        ' buttons first, then the current system marker, then the selected lens curves.
        Dim nX As Integer = e.X
        Dim nY As Integer = e.Y
        Dim sngMag As Single
        Dim sngMagSaved As Single
        Dim sngFWD As Single
        Dim nLensesHit As Integer

        ' A right-button release does nothing here.
        If e.Button = Windows.Forms.MouseButtons.Right Then
            Exit Sub
        End If

        'the highest priority is for the buttons on display
        If PlotMagFWDStandard.PlotHitCheckButtons(nX, nY) Then
            Call UpdateGraphicsFWDMag()
            Exit Sub
        End If

        'the second highest priority is for the system loc
        If PlotMagFWDStandard.PlotHitCheckSystemCurr(nX, nY, sngMag, sngFWD) Then
            sngMagSaved = SLS_MagGet()
            If sngMag <> sngMagSaved Then
                Call SLS_MagSet(sngMag)
                Call SLS_CheckMagWasInRange(DONT_INVERT_MAG, DONT_CENTER_MACRO_LENS_MAG)
                Call DisplayFWD()
                Call DisplayMag()
                Call UpdateGraphics()
                Call SLS_SyncLensInfo(lblLensCurr)
            End If
        Else
            'the final sort of graph is for changing of the design lens
            'test to see what is at or near the click point
            nLensesHit = 0
            ' nLensesHit is reset to 0 first so that a miss leaves it at 0. One hit selects that
            ' lens at once, more than one opens a menu to pick from, and none does nothing.
            Call PlotMagFWDStandard.PlotHitCheckSystemsSEL(nX, nY, sngMag, sngFWD, nLensesHit)
            Select Case nLensesHit
                Case 1
                    Call ChangeLensCurrViaGraph(0)
                Case Is > 1
                    Call PrepPopupMenuLenses(nLensesHit, nX, nY, sngMag, sngFWD)
                Case Else
            End Select
        End If
    End Sub

    Private Sub lstLensesCurvesOptions_SelectedIndexChanged_1(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstLensesCurvesOptions.SelectedIndexChanged
        Call ChangeShowCurvesOptions()
    End Sub

    Private Sub cmbCameraType_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cmbCameraType.SelectedIndexChanged
        Call ChangeSensorCameraType()
    End Sub

    Private Sub cmbSpecImgSize_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cmbSpecImgSize.SelectedIndexChanged
        Call ChangeSensorImgSize()
    End Sub

    Private Sub txtSpecImgSizeCustHeight_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSpecImgSizeCustHeight.Enter
        Call DataEntry.TextSelectAll(txtSpecImgSizeCustHeight)
    End Sub

    Private Sub txtSpecImgSizeCustHeight_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txtSpecImgSizeCustHeight.KeyDown
        Dim KeyCode As Short = e.KeyCode
        Dim Shift As Short = e.KeyData \ &H10000
        Select Case KeyCode
            ' Keys.Return has the same value as Keys.Enter, so this matches the Enter test in the
            ' other key handlers.
            Case System.Windows.Forms.Keys.Return
                Call ChangeSensorImgSizeCustHeight()
        End Select
    End Sub

    Private Sub txtSpecImgSizeCustHeight_Leave(sender As System.Object, e As System.EventArgs) Handles txtSpecImgSizeCustHeight.Leave
        ' Leaving the box applies the height as well. An unchanged value is not stored again.
        Call ChangeSensorImgSizeCustHeight()
    End Sub

    Private Sub txtSpecImgSizeCustWidth_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSpecImgSizeCustWidth.Enter
        Call DataEntry.TextSelectAll(Me.txtSpecImgSizeCustWidth)
    End Sub

    Private Sub txtSpecImgSizeCustWidth_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txtSpecImgSizeCustWidth.KeyDown
        Dim KeyCode As Short = e.KeyCode
        Dim Shift As Short = e.KeyData \ &H10000
        Select Case KeyCode
            Case System.Windows.Forms.Keys.Enter
                Call ChangeSensorImgSizeCustWidth()
        End Select
    End Sub

    Private Sub txtSpecImgSizeCustWidth_Leave(sender As System.Object, e As System.EventArgs) Handles txtSpecImgSizeCustWidth.Leave
        ' Leaving the box applies the width, with the same unchanged-value check as the height.
        Call ChangeSensorImgSizeCustWidth()
    End Sub

    Private Sub chkSpecImgSizeLineSensor_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkSpecImgSizeLineSensor.CheckedChanged
        Call ChangeSensorLineType()
    End Sub
    Private Sub txtCBD_Enter(sender As System.Object, e As System.EventArgs) Handles txtCBD.Enter
        Call DataEntry.TextSelectAll(txtCBD)
    End Sub

    Private Sub txtCBD_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txtCBD.KeyDown
        Dim KeyCode As Short = e.KeyCode
        Dim Shift As Short = e.KeyData \ &H10000
        Select Case KeyCode
            Case System.Windows.Forms.Keys.Enter
                Call ChangeCBD()
        End Select
    End Sub

    Private Sub txtCBD_Leave(sender As System.Object, e As System.EventArgs) Handles txtCBD.Leave
        ' Leaving the box applies the body length, so a value typed without pressing Enter still
        ' takes effect.
        Call ChangeCBD()
    End Sub
    Private Sub txtCBD_TextChanged(sender As System.Object, e As System.EventArgs) Handles txtCBD.TextChanged

    End Sub

    Private Sub picFWDvMag_Click(sender As System.Object, e As System.EventArgs) Handles picFWDvMag.Click

    End Sub
End Class
