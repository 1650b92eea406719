' Runs a modal setup dialog that edits key imaging parameters: object and sensor dimension, object
' and sensor resolution, and two distances. The values live in SystemStandardBasic, and the dialog
' redraws a plot of the results in picSysRes. Control events call Change methods. Each one
' validates the input, takes an undo backup through SystemStandardBasicBackup, writes the new
' value to SystemStandardBasic and recalculates through CalcRes. Display and Sync methods then
' push the stored values back into the controls. The shared busy state in mnState stops handlers
' that fire during programmatic control updates from starting a second change. Display
' recalculates, shows the form modally and returns whether OK closed it, and the sensor and lens
' child dialogs report back through the public Update methods.
Imports Microsoft.VisualBasic.Compatibility

''' <summary>
''' Keeps only UI state of its own: parameter values, flags and the undo store are all read and
''' written through SystemStandardBasic and SystemStandardBasicBackup.
''' </summary>
Public Class frmBasicSetup
    'allow the display to be switched on or off by changes during the load process
    Private mbDuringLoad As Boolean = True
    'pass info back to the main application if information has changed
    Private mbUpdate As Boolean = False

    ''' <summary>
    ''' Handed to PlotDimsResDists together with picSysRes on every redraw from DisplayGraphics.
    ''' </summary>
    Private m_BitmapPartsDrg As Bitmap

    ''' <summary>
    ''' Matches the SelectedIndex that WinForms list controls report when no row is selected;
    ''' SyncCtrlsResValsOther sets the object size list to it for line sensors.
    ''' </summary>
    Private Const LIST_UNSELECTED = -1

    '===============================================================
    'for drag operations on the sys res plot
    Private mnState As Int16 = 0  '=0 idle, =1 busy
    ''' <summary>
    ''' Set only when the plot hit check on MouseDown reports a drag start, and cleared on the next
    ''' MouseDown or MouseUp; MouseMove acts only while it is set, and MouseUp uses it to tell the
    ''' end of a drag from a plain click.
    ''' </summary>
    Private mbInDrag As Boolean = False
    ''' <summary>
    ''' Picture box coordinates of the pointer where the current drag began.
    ''' </summary>
    Private mpointMouseDown As Point


    ''' <summary>
    ''' Recalculates the derived values from the stored parameters before the form loads, then
    ''' blocks in ShowDialog until the form closes; the result is True only after comOK_Click, while
    ''' Cancel or closing the window on a new form returns False.
    ''' </summary>
    Public Function Display() As Boolean
        'gets results from calling routine
        mbDuringLoad = True

        '-------------------------------------------------------
        'first need to set the basic setup values
        '-------------------------------------------------------
        SystemStandardBasic.BLS_CalcParamVals()

        '-------------------------------------------------------
        Me.ShowDialog()
        ' By now ShowDialog has returned, so mbUpdate already holds whatever comOK_Click or
        ' comCancel_Click set.
        Display = mbUpdate 'pass values back to calling routine
    End Function


    ''' <summary>
    ''' nSystemsTried counts how many sensors the child dialog has applied so far; backing up only
    ''' on the first try means the backup holds the parameters from before any sensor in this dialog
    ''' session was applied.
    ''' </summary>
    Public Sub UpdateFromSensorListDialog(ByVal nSensor As Int32, ByVal nSystemsTried As Int32)
        'this is called from the child dialog
        'if called from the child and this is the first time it has been called
        '   then backup the parameters

        If nSystemsTried = 1 Then Call SystemStandardBasicBackup.BLSBkup_SensorListDialog_Backup()

        '============================================================
        'pass the sensors data back to the list box
        Call SystemStandardBasic.BLS_ApplyDataForSensor(nSensor)
        ' Recalculates and refreshes the controls for the applied sensor; no further backup is
        ' taken here.
        Call Me.ChangeKeyParamsBySensorSelMultiple()

    End Sub

    ''' <summary>
    ''' Applies the chosen lens's data and redraws with False, so the open lens list is not hidden.
    ''' </summary>
    Public Sub UpdateFromLensListDialog(ByVal nLensInCol As Int32)
        'this is called from the child dialog

        Call SystemStandardBasic.BLS_ApplyDataForLens(nLensInCol)
        Call Me.DisplayGraphics(False)
    End Sub

    '==================================================================================
    Private Sub UpdateFromLensList(ByVal nLensInCol As Int32)
        '==============================================================================
        BLS_HitChkLensDialogDisplay = True
        ' The flag set just above makes the next ListForLensesHide call rebuild the lens list
        ' through LensesListDisplay once and then clear the flag, before the list is hidden.
        Call SystemStandardBasic.BLS_ApplyDataForLens(nLensInCol)
        Call Me.DisplayGraphics(False)
    End Sub

    '==================================================================================
    Private Function SMSLSGet() As Int16
        '==============================================================================
        Return mnState
    End Function

    '==================================================================================
    Private Sub SMSLSSet(ByRef nState As Int16)
        '==============================================================================
        mnState = nState
        ' State 1 marks a change in progress. The Change methods that start with SMSLSGet return
        ' at once while it is set, so events raised when code assigns SelectedIndex or CheckState
        ' do not start a nested change or take extra backups. The wait cursor shows the same state
        ' to the user.
        If mnState = 1 Then
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        Else
            ' Any value other than 1 counts as idle; the callers here pass only 0 or 1.
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        End If
    End Sub

    '-----------------------------------------------------------------------
    Private Sub PrintPlot()
        '-----------------------------------------------------------------------
        ' sets the document on the "print" dialog
        dlgPrintDialog.Document = prnPrintDocument

        ' pops up the "print" dialog
        If dlgPrintDialog.ShowDialog() = DialogResult.OK Then
            ' prints the document
            dlgPrintDialog.Document.Print()
        End If
    End Sub

    ''' <summary>
    ''' Steps one entry back in the undo store when bHandleBackup is True, then rebuilds the view
    ''' from the restored values: recalc, resync every control group, redisplay. The busy state is
    ''' held throughout, so the combos and checkboxes that SyncAll sets do not run their own Change
    ''' handlers.
    ''' </summary>
    Private Sub ChangeByUndo(Optional bHandleBackup As Boolean = True)
        ' Returns at once when another change is running, for example when reached from an event
        ' fired in the middle of one.
        If SMSLSGet() = 1 Then Exit Sub

        Me.SMSLSSet(1)
        ' ShowDialogforSensors passes False after a cancelled sensor dialog, so in that case only
        ' the recalc, sync and redisplay steps below run.
        If bHandleBackup Then Call SystemStandardBasicBackup.BLSBkup_SysUndoOne()
        Me.CalcRes()
        ' Everything is resynced, not just the text boxes, because a restored state can differ in
        ' the combos, the checkboxes and the sensor options as well as the values.
        Me.SyncAll()
        Me.DisplayRes()
        Me.SMSLSSet(0)
    End Sub

    ''' <summary>
    ''' Mirror of ChangeByUndo that steps forward through the redo store; it always calls the backup
    ''' step.
    ''' </summary>
    Private Sub ChangeByRedo()
        If SMSLSGet() = 1 Then Exit Sub

        Me.SMSLSSet(1)
        Call SystemStandardBasicBackup.BLSBkup_SysRedoOne()
        Me.CalcRes()
        Me.SyncAll()
        Me.DisplayRes()
        Me.SMSLSSet(0)
    End Sub

    ''' <summary>
    ''' Runs when the key parameter combo changes. A backup is taken on every call that gets past
    ''' the guard, before the new combination is stored, so undo returns to the previous
    ''' combination.
    ''' </summary>
    Private Sub ChangeKeyParamCombo()
        If SMSLSGet() = 1 Then Exit Sub
        Me.SMSLSSet(1)
        With Me.cmbKeyParamCombo
            Call SystemStandardBasicBackup.BLSBkup_KeyParamsBackup(SystemStandardBasicBackup.SysBasicBackupTypes.CHANGE_KEY_PARAM_COMBO)
            ' Combo rows are in display order. BLS_KeyParamComboFromSeq maps a row to a stored
            ' combination, and SyncCtrlsCombo maps back with BLS_KeyParamSeqFromCombo, so the two
            ' mappings must stay inverses of each other.
            BLS_KeyParamCombo = BLS_KeyParamComboFromSeq(.SelectedIndex)
        End With
        Me.CalcRes()
        ' Only the text boxes are resynced, since the combination decides which key values are
        ' independent and so which boxes are enabled and which reset buttons work.
        Me.SyncCtrlsTextResVals()
        Me.DisplayRes()
        Me.SMSLSSet(0)
    End Sub

    ''' <summary>
    ''' Forwards to the single-selection path; both the child sensor dialog and the popup menu call
    ''' this entry point.
    ''' </summary>
    Private Sub ChangeKeyParamsBySensorSelMultiple()
        Call Me.ChangeKeyParamsBySensorSelSingle()
    End Sub

    ''' <summary>
    ''' Runs after a sensor's data has been applied, from the sensor dialog, the popup menu or a
    ''' plot click. It has no busy check and leaves backups to those callers.
    ''' </summary>
    Private Sub ChangeKeyParamsBySensorSelSingle()
        'no need for backup as always done in calling routine
        Call Me.CalcRes()

        ' The busy state wraps only the combo sync, so the SelectedIndexChanged events it raises
        ' stop at the guard in ChangeKeyParamCombo and ChangeSensorConvFactor instead of taking
        ' backups.
        Me.SMSLSSet(1)
        Me.SyncCtrlsCombo()
        ' Sets the state back to idle even if a caller had set it to busy.
        Me.SMSLSSet(0)
        Me.SyncCtrlsTextResVals()
        Me.DisplayRes()
    End Sub


    ''' <summary>
    ''' The combo index is cast straight to BLS_ResConversionFactorSensor, so the item order in
    ''' cmbResCnvFactor must match the enum values; SyncCtrlsCombo casts back with CInt.
    ''' </summary>
    Private Sub ChangeSensorConvFactor()
        If SMSLSGet() = 1 Then Exit Sub

        Me.SMSLSSet(1)
        Dim nOld As SystemStandardBasic.BLS_ResConversionFactorSensor = BLS_ResConvFactor
        Dim nNew As SystemStandardBasic.BLS_ResConversionFactorSensor = CType(Me.cmbResCnvFactor.SelectedIndex, SystemStandardBasic.BLS_ResConversionFactorSensor)
        ' Only a real change is backed up and recalculated, so reselecting the current factor adds
        ' no undo entry.
        If nOld <> nNew Then
            Call SystemStandardBasicBackup.BLSBkup_KeyParamsBackup(SystemStandardBasicBackup.SysBasicBackupTypes.CHANGE_RES_CNV_FACTOR)
            BLS_ResConvFactor = nNew
            Me.CalcRes()
            Me.DisplayRes()
        End If
        Me.SMSLSSet(0)
    End Sub


    ''' <summary>
    ''' Reset button path: copies the object dimension currently held by the main form into this
    ''' setup.
    ''' </summary>
    Private Sub ChangeKeyParamValDimObjectToCurr()
        'get the value from the main form
        'load it into the parameter setup

        If SMSLSGet() = 1 Then
            ' If a change is already in progress, the box is only rewritten from the stored value
            ' and the state is set back to idle.
            Call Me.DisplayKeyParamValDimObj()
            Me.SMSLSSet(0)
            Exit Sub
        End If
        Me.SMSLSSet(1)

        Dim fMainProg As Single = SystemStandardBasic.GetMainFormCurrDimObject()
        Dim fCurrValue As Single = SystemStandardBasic.BLS_KeyParamValDimObj
        ' Backup and recalc happen only when the main form's value differs from the stored one;
        ' equal values add no undo entry.
        If fMainProg <> fCurrValue Then
            Call SystemStandardBasicBackup.BLSBkup_KeyParamsBackup(SystemStandardBasicBackup.SysBasicBackupTypes.RESET_DIM_OBJECT)
            SystemStandardBasic.BLS_KeyParamValDimObj = fMainProg
            Call Me.CalcRes()
            Call Me.DisplayRes()
            ' After the recalc the sensor dimension box is also rewritten from its stored value.
            Call Me.DisplayKeyParamValDimSensor()
        End If

        'ensure we end up with text box having the correct value from the program
        Call Me.DisplayKeyParamValDimObj()
        Me.SMSLSSet(0)
    End Sub

    ''' <summary>
    ''' Commits the object dimension text box on Enter or on losing focus. Checks run in order: the
    ''' text must parse as a float, then the busy guard, then the range. Each rejection rewrites the
    ''' box from the stored value, so invalid text does not stay on screen.
    ''' </summary>
    Private Sub ChangeKeyParamValDimObj()
        If Not DataEntry.TestTxtAsValidFloat(txtKeyParam_DimObj, False, False) Then
            Call Me.DisplayKeyParamValDimObj()
            Exit Sub
        End If
        If SMSLSGet() = 1 Then
            Call Me.DisplayKeyParamValDimObj()
            Me.SMSLSSet(0)
            Exit Sub
        End If
        Me.SMSLSSet(1)

        Dim fVal As Single
        ' Math.Abs turns a typed negative into its magnitude, so "-30" is taken as 30.
        fVal = Math.Abs(CType(Me.txtKeyParam_DimObj.Text, Single))

        'chk within physical limits
        If fVal < 1 Or fVal > 250 Then
            ' Both limits are inclusive: 1 and 250 are accepted, 0.9 and 250.5 are rejected. The
            ' busy state had set the wait cursor, so it is put back before the message box
            ' appears.
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
            MsgBox("Value must be more than " & Format(1, "0mm") & " and less than " & _
                   VB6.Format(250, "0mm"))
            ' The rejected entry is replaced with the previous stored value, and the state returns
            ' to idle before leaving.
            Call Me.DisplayKeyParamValDimObj()
            Me.SMSLSSet(0)
            Exit Sub
        End If

        Dim fPrevVal As Single
        fPrevVal = SystemStandardBasic.BLS_KeyParamValDimObj
        ' Committing the same value twice, as with Enter followed by tabbing away, takes no second
        ' backup because of this comparison.
        If fPrevVal <> fVal Then
            Call SystemStandardBasicBackup.BLSBkup_KeyParamsBackup(SystemStandardBasicBackup.SysBasicBackupTypes.CHANGE_KEY_PARAM_COMBO)
            SystemStandardBasic.BLS_KeyParamValDimObj = fVal
            Call Me.CalcRes()
            Call Me.DisplayRes()
        End If
        ' The box is always rewritten at the end in the "0.0#mm" form, whatever was typed: 50
        ' shows as "50.0mm" and 12.5 as "12.5mm".
        Call Me.DisplayKeyParamValDimObj()

        Me.SMSLSSet(0)
    End Sub

    ''' <summary>
    ''' Reset button path for the sensor dimension; same flow as ChangeKeyParamValDimObjectToCurr,
    ''' with the main form's current sensor dimension as the source.
    ''' </summary>
    Private Sub ChangeKeyParamValDimSensorToCurr()
        'get the value from the main form
        'load it into the parameter setup


        If SMSLSGet() = 1 Then
            Call Me.DisplayKeyParamValDimSensor()
            Me.SMSLSSet(0)
            Exit Sub
        End If
        Me.SMSLSSet(1)

        Dim fMainProg As Single = SystemStandardBasic.GetMainFormCurrDimSensor()
        Dim fCurrValue As Single = SystemStandardBasic.BLS_KeyParamValDimSensor
        If fMainProg <> fCurrValue Then
            Call SystemStandardBasicBackup.BLSBkup_KeyParamsBackup(SystemStandardBasicBackup.SysBasicBackupTypes.RESET_DIM_SENSOR)
            SystemStandardBasic.BLS_KeyParamValDimSensor = fMainProg
            Call Me.CalcRes()
            Call Me.DisplayRes()
            ' After the recalc the object dimension box is also rewritten from its stored value.
            Call Me.DisplayKeyParamValDimObj()
        End If

        'ensure we end up with text box having the correct value from the program
        Call Me.DisplayKeyParamValDimSensor()
        Me.SMSLSSet(0)
    End Sub

    ''' <summary>
    ''' Same validation and commit flow as ChangeKeyParamValDimObj, applied to the sensor dimension
    ''' with the same limits of 1 to 250 inclusive.
    ''' </summary>
    Private Sub ChangeKeyParamValDimSensor()
        If Not DataEntry.TestTxtAsValidFloat(txtKeyParam_DimSensor, False, False) Then
            Call Me.DisplayKeyParamValDimSensor()
            Exit Sub
        End If
        If SMSLSGet() = 1 Then
            Call Me.DisplayKeyParamValDimSensor()
            Me.SMSLSSet(0)
            Exit Sub
        End If
        Me.SMSLSSet(1)

        Dim fVal As Single
        ' A negative entry is taken as its magnitude, as for the object dimension.
        fVal = Math.Abs(CType(Me.txtKeyParam_DimSensor.Text, Single))

        'chk within physical limits
        If fVal < 1 Or fVal > 250 Then
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
            MsgBox("Value must be more than " & Format(1, "0mm") & " and less than " & _
                   VB6.Format(250, "0mm"))
            Call Me.DisplayKeyParamValDimSensor()
            Me.SMSLSSet(0)
            Exit Sub
        End If

        Dim fPrevVal As Single
        fPrevVal = SystemStandardBasic.BLS_KeyParamValDimSensor
        If fPrevVal <> fVal Then
            Call SystemStandardBasicBackup.BLSBkup_KeyParamsBackup(SystemStandardBasicBackup.SysBasicBackupTypes.CHANGE_KEY_PARAM_DIMS_SENSOR)
            SystemStandardBasic.BLS_KeyParamValDimSensor = fVal
            Call Me.CalcRes()
            Call Me.DisplayRes()
        End If
        Call Me.DisplayKeyParamValDimSensor()
        Me.SMSLSSet(0)
    End Sub

    ''' <summary>
    ''' Commits the object resolution box using the same flow; the accepted range is 0.5 to 100
    ''' inclusive, so 0.4 is rejected and 0.5 passes.
    ''' </summary>
    Private Sub ChangeKeyParamValResObj()
        If Not DataEntry.TestTxtAsValidFloat(txtKeyParam_ResObj, False, False) Then
            Call Me.DisplayKeyParamValResObj()
            Exit Sub
        End If
        If SMSLSGet() = 1 Then
            Call Me.DisplayKeyParamValResObj()
            Me.SMSLSSet(0)
            Exit Sub
        End If
        Me.SMSLSSet(1)

        Dim fVal As Single
        ' Math.Abs makes "-2" count as 2, which then passes the range check.
        fVal = Math.Abs(CType(Me.txtKeyParam_ResObj.Text, Single))
        'chk within physical limits
        If fVal < 0.5 Or fVal > 100 Then
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
            MsgBox("Value must be more than " & Format(0.5, "0um") & " and less than " & _
                   VB6.Format(100, "0um"))
            Call Me.DisplayKeyParamValResObj()
            Me.SMSLSSet(0)
            Exit Sub
        End If

        Dim fPrevVal As Single
        fPrevVal = SystemStandardBasic.BLS_KeyParamValResObj
        ' An unchanged value skips the backup and recalc; the box is still rewritten below in
        ' "0.0#um" form.
        If fPrevVal <> fVal Then
            Call SystemStandardBasicBackup.BLSBkup_KeyParamsBackup(SystemStandardBasicBackup.SysBasicBackupTypes.CHANGE_KEY_PARAM_RES_OBJ)
            SystemStandardBasic.BLS_KeyParamValResObj = fVal
            Call Me.CalcRes()
            Call Me.DisplayRes()
        End If

        Call Me.DisplayKeyParamValResObj()

        Me.SMSLSSet(0)
    End Sub

    ''' <summary>
    ''' Commits the sensor resolution box with the same flow and the same 0.5 to 100 inclusive range
    ''' as the object resolution.
    ''' </summary>
    Private Sub ChangeKeyParamValResSensor()
        If Not DataEntry.TestTxtAsValidFloat(txtKeyParam_ResSensor, False, False) Then
            Call Me.DisplayKeyParamValResSensor()
            Exit Sub
        End If
        If SMSLSGet() = 1 Then
            Call Me.DisplayKeyParamValResSensor()
            Me.SMSLSSet(0)
            Exit Sub
        End If
        Me.SMSLSSet(1)

        Dim fVal As Single
        fVal = Math.Abs(CType(Me.txtKeyParam_ResSensor.Text, Single))

        'chk within physical limits
        If fVal < 0.5 Or fVal > 100 Then
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
            MsgBox("Value must be more than " & Format(0.5, "0um") & " and less than " & _
                   VB6.Format(100, "0um"))
            Call Me.DisplayKeyParamValResSensor()
            Me.SMSLSSet(0)
            Exit Sub
        End If

        Dim fPrevVal As Single
        fPrevVal = SystemStandardBasic.BLS_KeyParamValResSensor
        If fPrevVal <> fVal Then
            Call SystemStandardBasicBackup.BLSBkup_KeyParamsBackup(SystemStandardBasicBackup.SysBasicBackupTypes.CHANGE_KEY_PARAM_RES_SENSOR)
            SystemStandardBasic.BLS_KeyParamValResSensor = fVal
            Call Me.CalcRes()
            Call Me.DisplayRes()
        End If
        Call Me.DisplayKeyParamValResSensor()
        Me.SMSLSSet(0)
    End Sub

    ''' <summary>
    ''' Reset button path for the first distance: takes the main form's current value, and if it
    ''' differs, backs up, stores it, recalculates and also rewrites the EFL box.
    ''' </summary>
    Private Sub ChangeKeyParamValDistFWDToCurr()
        'get the value from the main form
        'load it into the parameter setup

        If SMSLSGet() = 1 Then
            Call Me.DisplayKeyParamValDistFWD()
            Me.SMSLSSet(0)
            Exit Sub
        End If
        Me.SMSLSSet(1)

        Dim fMainProg As Single = SystemStandardBasic.GetMainFormCurrDistFWD()
        Dim fCurrValue As Single = SystemStandardBasic.BLS_KeyParamValDistFWD
        If fMainProg <> fCurrValue Then
            Call SystemStandardBasicBackup.BLSBkup_KeyParamsBackup(SystemStandardBasicBackup.SysBasicBackupTypes.RESET_DIST_FWD)
            SystemStandardBasic.BLS_KeyParamValDistFWD = fMainProg
            Call Me.CalcRes()
            Call Me.DisplayRes()
            Call Me.DisplayKeyParamValDistEFL()
        End If

        'ensure we end up with text box having the correct value from the program
        Call Me.DisplayKeyParamValDistFWD()
        Me.SMSLSSet(0)
    End Sub


    ''' <summary>
    ''' Commits the first distance box with the same flow; the accepted range is 5 to 10000
    ''' inclusive, so 4.9 is rejected and 10000 passes.
    ''' </summary>
    Private Sub ChangeKeyParamValDistFWD()
        If Not DataEntry.TestTxtAsValidFloat(txtKeyParam_DistFWD, False, False) Then
            Call Me.DisplayKeyParamValDistFWD()
            Exit Sub
        End If
        If SMSLSGet() = 1 Then
            Call Me.DisplayKeyParamValDistFWD()
            Me.SMSLSSet(0)
            Exit Sub
        End If
        Me.SMSLSSet(1)

        Dim fVal As Single
        fVal = Math.Abs(CType(Me.txtKeyParam_DistFWD.Text, Single))

        'chk within physical limits
        If fVal < 5 Or fVal > 10000 Then
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
            MsgBox("Value must be more than " & Format(5, "0um") & " and less than " & _
                   VB6.Format(10000, "0um"))
            Call Me.DisplayKeyParamValDistFWD()
            Me.SMSLSSet(0)
            Exit Sub
        End If

        Dim fPrevVal As Single
        fPrevVal = SystemStandardBasic.BLS_KeyParamValDistFWD
        If fPrevVal <> fVal Then
            Call SystemStandardBasicBackup.BLSBkup_KeyParamsBackup(SystemStandardBasicBackup.SysBasicBackupTypes.CHANGE_KEY_PARAM_DIST_FWD)
            SystemStandardBasic.BLS_KeyParamValDistFWD = fVal
            Call Me.CalcRes()
            Call Me.DisplayRes()
        End If
        Call Me.DisplayKeyParamValDistFWD()
        Me.SMSLSSet(0)
    End Sub
    ''' <summary>
    ''' Commits the EFL box with the same flow; the accepted range is 5 to 250 inclusive.
    ''' </summary>
    Private Sub ChangeKeyParamValDistEFL()
        If Not DataEntry.TestTxtAsValidFloat(txtKeyParam_DistEFL, False, False) Then
            Call Me.DisplayKeyParamValDistEFL()
            Exit Sub
        End If
        If SMSLSGet() = 1 Then
            Call Me.DisplayKeyParamValDistEFL()
            Me.SMSLSSet(0)
            Exit Sub
        End If
        Me.SMSLSSet(1)

        Dim fVal As Single
        fVal = Math.Abs(CType(Me.txtKeyParam_DistEFL.Text, Single))

        'chk within physical limits
        If fVal < 5 Or fVal > 250 Then
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
            MsgBox("Value must be more than " & Format(5, "0um") & " and less than " & _
                   VB6.Format(250, "0um"))
            Call Me.DisplayKeyParamValDistEFL()
            Me.SMSLSSet(0)
            Exit Sub
        End If

        Dim fPrevVal As Single
        fPrevVal = SystemStandardBasic.BLS_KeyParamValDistEFL
        If fPrevVal <> fVal Then
            Call SystemStandardBasicBackup.BLSBkup_KeyParamsBackup(SystemStandardBasicBackup.SysBasicBackupTypes.CHANGE_KEY_PARAM_DIST_EFL)
            SystemStandardBasic.BLS_KeyParamValDistEFL = fVal
            Call Me.CalcRes()
            Call Me.DisplayRes()
        End If
        Call Me.DisplayKeyParamValDistEFL()
        Me.SMSLSSet(0)
    End Sub

    ''' <summary>
    ''' Compares the checkbox with the stored line sensor flag, so a CheckedChanged raised by
    ''' SyncCtrlsResValsOther setting the same state takes no backup.
    ''' </summary>
    Private Sub ChangeKeyParamOtherLineScan()
        'handles the checkbox state for line scan camera
        If SMSLSGet() = 1 Then Exit Sub
        Me.SMSLSSet(1)

        Dim bKeyParamLineSensor As Boolean = False
        If Me.chkKeyParamSensorLineScan.CheckState = CheckState.Checked Then
            bKeyParamLineSensor = True
        End If

        If bKeyParamLineSensor <> BLS_KeyParamLineSensor Then
            Call SystemStandardBasicBackup.BLSBkup_KeyParamsBackup(SystemStandardBasicBackup.SysBasicBackupTypes.CHANGE_PARAM_LINESCAN)
            SystemStandardBasic.BLS_KeyParamLineSensor = bKeyParamLineSensor
            'this change will affect the values in the list of sensors
            Call SystemStandardBasic.GetSensors()
            ' Redraws with the lens list hidden, then SyncCtrlsResValsOther disables or refills
            ' the object size list for the new state. Its SelectedIndexChanged stops at the guard
            ' because the state is still busy.
            Me.DisplayGraphics(True)
            Me.SyncCtrlsResValsOther()
            Me.SyncUndoRedoCtrls()
        End If

        Me.SMSLSSet(0)
    End Sub

    ''' <summary>
    ''' Returns early on no selection, which is the state SyncCtrlsResValsOther leaves the list in
    ''' for line sensors.
    ''' </summary>
    Private Sub ChangeKeyParamOtherObjSizeDim()
        'handles the dim w/h/d for object
        If SMSLSGet() = 1 Then Exit Sub
        If Me.lstKeyParamObjSizeDim.SelectedIndex = LIST_UNSELECTED Then Exit Sub
        Me.SMSLSSet(1)

        With Me.lstKeyParamObjSizeDim
            ' The list index is compared with, and cast directly to,
            ' ValteLixConsts.SpecObjSizeDim, so the list rows must be in the enum's order.
            If .SelectedIndex <> BLS_KeyParamObjSizeDimType Then
                Call SystemStandardBasicBackup.BLSBkup_KeyParamsBackup(SystemStandardBasicBackup.SysBasicBackupTypes.CHANGE_PARAM_OBJ_SIZE_DIM_TYPE)
                BLS_KeyParamObjSizeDimType = CType(.SelectedIndex, ValteLixConsts.SpecObjSizeDim)
                'this change will affect the values in the list of sensors
                Call SystemStandardBasic.GetSensors()
            End If
            ' The undo buttons are synced and the plot is redrawn even when the selection matched
            ' the stored value.
            Me.SyncUndoRedoCtrls()
        End With
        Call Me.DisplayGraphics(True)
        Me.SMSLSSet(0)
    End Sub

    ''' <summary>
    ''' Copies the checkbox into the stored flag and redraws with the lens list hidden. It checks
    ''' the busy state but does not set it, and takes no backup, so these display flags are not
    ''' recorded in the undo store.
    ''' </summary>
    Private Sub ChangeFlagShowButtons()
        If SMSLSGet() = 1 Then Exit Sub

        If Me.chkFlagShowScaleButtons.CheckState = CheckState.Checked Then
            SystemStandardBasic.BLS_Flag_ShowScaleButtons = True
        Else
            SystemStandardBasic.BLS_Flag_ShowScaleButtons = False
        End If
        Me.DisplayGraphics(True)
    End Sub

    Private Sub ChangeFlagShowCurvesFromPrimaryVal()
        If SMSLSGet() = 1 Then Exit Sub

        If Me.chkFlagShowBackCurvesPrimary.CheckState = CheckState.Checked Then
            SystemStandardBasic.BLS_Flag_ShowBackCurvesFromPrimaryVal = True
        Else
            SystemStandardBasic.BLS_Flag_ShowBackCurvesFromPrimaryVal = False
        End If
        Me.DisplayGraphics(True)
    End Sub

    Private Sub ChangeFlagShowCurvesFromSecondaryVal()
        If SMSLSGet() = 1 Then Exit Sub

        If Me.chkFlagShowBackCurvesSecondary.CheckState = CheckState.Checked Then
            SystemStandardBasic.BLS_Flag_ShowBackCurvesFromSecondaryVal = True
        Else
            SystemStandardBasic.BLS_Flag_ShowBackCurvesFromSecondaryVal = False
        End If
        Me.DisplayGraphics(True)
    End Sub

    ''' <summary>
    ''' The adaptor list stays hidden, while the combo's visibility comes from BLS_ShowCameraSensors
    ''' rather than directly from the flag just stored.
    ''' </summary>
    Private Sub ChangeFlagShowCameraSensors()
        If SMSLSGet() = 1 Then Exit Sub

        If Me.chkFlagShowCameraSensors.CheckState = CheckState.Checked Then
            SystemStandardBasic.BLS_Flag_ShowCameraSensors = True
        Else
            SystemStandardBasic.BLS_Flag_ShowCameraSensors = False
        End If
        Me.lstSensor_CameraAdaptors.Visible = False
        Me.cmbSensor_CameraAdaptors.Visible = SystemStandardBasic.BLS_ShowCameraSensors()
        Me.DisplayGraphics(True)
    End Sub

    ''' <summary>
    ''' Besides storing the flag, this always hides the lens label and the lens list before
    ''' redrawing.
    ''' </summary>
    Private Sub ChangeFlagShowLenses()
        If SMSLSGet() = 1 Then Exit Sub

        If Me.chkFlagShowLenses.CheckState = CheckState.Checked Then
            SystemStandardBasic.BLS_Flag_ShowLenses = True
        Else
            SystemStandardBasic.BLS_Flag_ShowLenses = False
        End If
        Me.lblLenses_currItems.Visible = False
        Me.lstLenses.Visible = False
        Me.DisplayGraphics(True)
    End Sub

    ''' <summary>
    ''' No backup and no reload of sensor data; only the visibility of the sensor option controls
    ''' and their values are resynced from the stored state.
    ''' </summary>
    Private Sub ChangeFlagOverRideSensorData()
        If SMSLSGet() = 1 Then Exit Sub

        Me.SMSLSSet(1)
        If Me.chkOverrideSensorData.CheckState = CheckState.Checked Then
            SystemStandardBasic.BLS_OverRideSensorData = True
        Else
            SystemStandardBasic.BLS_OverRideSensorData = False
        End If
        'don't reload this data as want to save other info entered
        Call Me.SyncVisibilitySensorCtrls()
        Call Me.SyncCtrlsResValsOther()
        Me.SMSLSSet(0)
    End Sub

    ''' <summary>
    ''' The combo row is in display order, and BLS_CADisplayOrderToAdapter converts it to the
    ''' adapter value that is stored. The sensor list is rebuilt and the plot redrawn, with no
    ''' backup taken and no recalc.
    ''' </summary>
    Private Sub ChangeSensor_CAType_viaCMB()
        If SMSLSGet() = 1 Then Exit Sub

        Me.SMSLSSet(1)
        Dim nEnumCA As Int32
        Dim nDisplayOrder As Int32

        With Me.cmbSensor_CameraAdaptors
            nDisplayOrder = .SelectedIndex
            nEnumCA = SystemStandardBasic.BLS_CADisplayOrderToAdapter(nDisplayOrder)
            SystemStandardBasic.BLS_SensorOptions_CAType = nEnumCA
            'this change will affect the values in the list of sensors
            SystemStandardBasic.GetSensors()
            Me.DisplayGraphics(True)
        End With

        Me.SMSLSSet(0)
    End Sub

    ''' <summary>
    ''' Pushes every stored value into the controls. Several of these calls set SelectedIndex or
    ''' CheckState and so raise change events; the callers ChangeByUndo, ChangeByRedo and
    ''' SetupDisplay (from Load) hold the busy state while it runs.
    ''' </summary>
    Private Sub SyncAll()
        Me.SyncCtrlsCombo()
        Me.SyncCtrlsTextResVals()
        Me.SyncVisibilitySensorCtrls()
        Me.SyncCtrlsResValsOther()
        Me.SyncUndoRedoCtrls()
        Me.SyncChkBoxFlagsForGraphics()
    End Sub

    Private Sub SyncCtrlsCombo()
        'ensures the listed combo was selected is the one selected
        Dim nSeq As Int32 = BLS_KeyParamSeqFromCombo(BLS_KeyParamCombo)
        ' Converts the stored combination back to its display row, the reverse of
        ' BLS_KeyParamComboFromSeq in ChangeKeyParamCombo.
        cmbKeyParamCombo.SelectedIndex = nSeq
        cmbResCnvFactor.SelectedIndex = CInt(BLS_ResConvFactor)

    End Sub

    ''' <summary>
    ''' Each key value box is paired with a label whose font it copies, and the two dimensions also
    ''' pass their reset buttons.
    ''' </summary>
    Private Sub SyncCtrlsTextResVals()
        'syncs the text boxes with the stored values
        Call SyncCtrlsResValOne(Me.txtKeyParam_DimObj, Me.lblKeyParamDimObj, Me.comKeyParam_DimObject_Reset, SystemStandardBasic.KeyParamType.t01_DIM_OBJECT)
        Call SyncCtrlsResValOne(Me.txtKeyParam_DimSensor, Me.lblKeyParamDimSensor, Me.comKeyParam_DimSensor_Reset, SystemStandardBasic.KeyParamType.t02_DIM_SENSOR)
        Call SyncCtrlsResValOne(Me.txtKeyParam_ResObj, Me.lblKeyParamResObj, SystemStandardBasic.KeyParamType.t03_RES_OBJECT)
        Call SyncCtrlsResValOne(Me.txtKeyParam_ResSensor, Me.lblKeyParamDimSensor, SystemStandardBasic.KeyParamType.t04_RES_SENSOR)
        Call SyncCtrlsResValOne(Me.txtKeyParam_DistFWD, Me.lblKeyParamDistFWD, SystemStandardBasic.KeyParamType.t05_DIST_FWD)
        Call SyncCtrlsResValOne(Me.txtKeyParam_DistEFL, Me.lblKeyParamDistEFL, SystemStandardBasic.KeyParamType.t06_DIST_EFL)
    End Sub

    ''' <summary>
    ''' Overload for values that have a reset button: the button is enabled only when the value is
    ''' independent under the current combination, then the shared styling runs.
    ''' </summary>
    Private Sub SyncCtrlsResValOne(ByVal txtKeyParam As TextBox, ByVal lblKeyParam As Label, ByVal comReset As Button, ByVal keyParam As SystemStandardBasic.KeyParamType)
        comReset.Enabled = SystemStandardBasic.BLS_KeyParamIndependant(keyParam)
        Call SyncCtrlsResValOne(txtKeyParam, lblKeyParam, keyParam)
    End Sub

    ''' <summary>
    ''' Independent values get an enabled box in black; dependent ones get a disabled box in gray.
    ''' Either way the font is the label's font two points larger, with CInt rounding, so 8.25
    ''' becomes 10.25 and then 10. Dependent boxes use the Font constructor without a style, which
    ''' gives Regular.
    ''' </summary>
    Private Sub SyncCtrlsResValOne(ByVal txtKeyParam As TextBox, ByVal lblKeyParam As Label, ByVal keyParam As SystemStandardBasic.KeyParamType)
        'syncs the text boxes with the stored values
        Dim fontRes As Drawing.Font
        Dim nFontSize As Int32

        With txtKeyParam
            If BLS_KeyParamIndependant(keyParam) Then
                .Enabled = True
                .ForeColor = System.Drawing.Color.Black
                With lblKeyParam.Font
                    nFontSize = CInt(.Size + 2)
                    fontRes = New Drawing.Font(.FontFamily, nFontSize, .Style)
                End With
                .Font = fontRes
            Else
                .Enabled = False
                .ForeColor = Drawing.Color.Gray
                With lblKeyParam.Font
                    nFontSize = CInt(.Size + 2)
                    fontRes = New Drawing.Font(.FontFamily, nFontSize)
                End With
                .Font = fontRes
            End If
        End With

    End Sub

    Private Sub SyncCtrlsResValsOther()
        'syncs the controls which set other info
        Dim bLimitsSet As Boolean = BLS_OverRideSensorData
        Dim bLineSensor As Boolean
        ' With override on, the stored line sensor flag is used and the checkbox is editable;
        ' otherwise the value comes from ReqsGetSpecImgIsLineScan and the checkbox is disabled.
        If bLimitsSet Then
            bLineSensor = BLS_KeyParamLineSensor
        Else
            bLineSensor = ReqsGetSpecImgIsLineScan()
        End If
        With chkKeyParamSensorLineScan
            .Enabled = bLimitsSet
            If bLineSensor Then
                .CheckState = CheckState.Checked
            Else
                .CheckState = CheckState.Unchecked
            End If
        End With
        ' Line sensors have no object size choice, so the list is disabled and its selection
        ' cleared to -1; ChangeKeyParamOtherObjSizeDim ignores that state through LIST_UNSELECTED.
        With Me.lstKeyParamObjSizeDim
            .Enabled = Not bLineSensor
            If Not bLineSensor Then
                .SelectedIndex = BLS_KeyParamObjSizeDimType

            Else
                .SelectedIndex = -1
            End If
        End With

    End Sub

    Private Sub SyncUndoRedoCtrls()
        'syncs the undo & redo buttons to the current value
        If BLSBkup_CountInUndo() = 0 Then
            Me.comUndo.Enabled = False
        Else
            With Me.comUndo
                .Enabled = True
            End With
        End If

        If BLSBkup_CountInRedo() = 0 Then
            Me.comRedo.Enabled = False
        Else
            With Me.comRedo
                .Enabled = True
            End With
        End If

    End Sub

    ''' <summary>
    ''' Setting CheckState raises CheckedChanged, and those handlers return at the busy guard when
    ''' this runs inside SyncAll.
    ''' </summary>
    Private Sub SyncChkBoxFlagsForGraphics()
        'syncs the controls which control the graphics display
        If BLS_Flag_ShowScaleButtons Then
            Me.chkFlagShowScaleButtons.CheckState = CheckState.Checked
        Else
            Me.chkFlagShowScaleButtons.CheckState = CheckState.Unchecked
        End If
        If BLS_Flag_ShowBackCurvesFromPrimaryVal Then
            Me.chkFlagShowBackCurvesPrimary.CheckState = CheckState.Checked
        Else
            Me.chkFlagShowBackCurvesPrimary.CheckState = CheckState.Unchecked
        End If
        If BLS_Flag_ShowBackCurvesFromSecondaryVal Then
            Me.chkFlagShowBackCurvesSecondary.CheckState = CheckState.Checked
        Else
            Me.chkFlagShowBackCurvesSecondary.CheckState = CheckState.Unchecked
        End If
        If BLS_Flag_ShowCameraSensors Then
            Me.chkFlagShowCameraSensors.CheckState = CheckState.Checked
        Else
            Me.chkFlagShowCameraSensors.CheckState = CheckState.Unchecked
        End If

        If BLS_Flag_ShowLenses Then
            Me.chkFlagShowLenses.CheckState = CheckState.Checked
        Else
            Me.chkFlagShowLenses.CheckState = CheckState.Unchecked
        End If
        ' Uses the same visibility rule for the adaptor list and combo as
        ' ChangeFlagShowCameraSensors, so both paths leave the controls alike.
        Me.lstSensor_CameraAdaptors.Visible = False
        Me.cmbSensor_CameraAdaptors.Visible = BLS_ShowCameraSensors()
        Me.lblLenses_currItems.Visible = False

    End Sub

    Private Sub SyncVisibilitySensorCtrls()
        'controls if individual sensor options should be displayed
        Dim bDisplayOptions As Boolean
        Me.chkOverrideSensorData.Visible = False  'never display this

        ' Although the checkbox is hidden, its state still mirrors the stored override flag, so
        ' SyncCtrlsResValsOther and this method stay consistent.
        If BLS_OverRideSensorData Then
            Me.chkOverrideSensorData.CheckState = CheckState.Checked
        Else
            Me.chkOverrideSensorData.CheckState = CheckState.Unchecked
        End If

        ' The line scan and object size controls are shown only for a custom sensor or when
        ' override is on.
        If IsCustomSensor() Or BLS_OverRideSensorData Then
            bDisplayOptions = True
        Else
            bDisplayOptions = False
        End If
        Me.lblKeyParamSensors.Visible = bDisplayOptions
        Me.chkKeyParamSensorLineScan.Visible = bDisplayOptions
        Me.lblKeyParamObjSizeDim.Visible = bDisplayOptions
        Me.lstKeyParamObjSizeDim.Visible = bDisplayOptions

        ' The camera sensor checkbox appears only when CameraData reports at least one camera.
        If CameraData.TotalCameras() > 0 Then
            Me.chkFlagShowCameraSensors.Visible = True
        Else
            Me.chkFlagShowCameraSensors.Visible = False

        End If

    End Sub

    ''' <summary>
    ''' Every derived value comes from the stored key parameters through BLS_CalcParamVals; Display
    ''' and Load call it directly as well, so the plot never draws stale results.
    ''' </summary>
    Private Sub CalcRes()
        'given to the basic values calculated everything else
        Call SystemStandardBasic.BLS_CalcParamVals()
    End Sub

    ''' <summary>
    ''' Order of refresh: hide the lens list (which itself redraws), rewrite every key value box,
    ''' refill the results list, redraw, then update the undo and redo buttons.
    ''' </summary>
    Private Sub DisplayRes()
        Call Me.ListForLensesHide(False)
        Call Me.DisplayKeyParamVals()
        Call Me.DisplayResVals()
        Call Me.DisplayGraphics(False)
        Call Me.SyncUndoRedoCtrls()
    End Sub

    ''' <summary>
    ''' Redraws the plot into picSysRes; True first hides the lens list, while False leaves it as it
    ''' is.
    ''' </summary>
    Private Sub DisplayGraphics(ByVal bHideLensList As Boolean)
        If bHideLensList Then Call Me.ListForLensesHide(False)
        Call PlotDimsResDists(Me.picSysRes, m_BitmapPartsDrg)   'plot on the picture box
    End Sub

    Private Sub DisplayResVals()
        ' Fills the results list and, alongside it, the two resolution value labels.
        BLS_SysResList(Me.lstSysRes, Me.lblKeyParamResObj_value, Me.lblKeyParamResSensor_value)
    End Sub

    Private Sub DisplayKeyParamVals()
        '----------------------------------------------------------------------------
        'Update all the others
        '----------------------------------------------------------------------------
        Call Me.DisplayKeyParamValDimObj()
        Call Me.DisplayKeyParamValDimSensor()

        Call Me.DisplayKeyParamValResObj()
        Call Me.DisplayKeyParamValResSensor()

        Call Me.DisplayKeyParamValDistFWD()
        Call Me.DisplayKeyParamValDistEFL()

    End Sub


    ''' <summary>
    ''' Format pattern "0.0#" shows one or two decimals followed by the literal unit text: 50 gives
    ''' "50.0mm", 12.5 gives "12.5mm".
    ''' </summary>
    Private Sub DisplayKeyParamValDimObj()
        Me.txtKeyParam_DimObj.Text = Format(BLS_KeyParamValDimObj, "0.0#mm")
    End Sub
    Private Sub DisplayKeyParamValDimSensor()
        Me.txtKeyParam_DimSensor.Text = Format(BLS_KeyParamValDimSensor, "0.0#mm")
    End Sub
    ''' <summary>
    ''' Same pattern with "um" as the suffix, so 0.5 shows as "0.5um".
    ''' </summary>
    Private Sub DisplayKeyParamValResObj()
        Me.txtKeyParam_ResObj.Text = Format(BLS_KeyParamValResObj, "0.0#um")
    End Sub

    Private Sub DisplayKeyParamValResSensor()
        Me.txtKeyParam_ResSensor.Text = Format(BLS_KeyParamValResSensor, "0.0#um")
    End Sub

    Private Sub DisplayKeyParamValDistFWD()
        Me.txtKeyParam_DistFWD.Text = Format(BLS_KeyParamValDistFWD, "0.0#mm")
    End Sub

    Private Sub DisplayKeyParamValDistEFL()
        Me.txtKeyParam_DistEFL.Text = Format(BLS_KeyParamValDistEFL, "0.0#mm")
    End Sub
    ''' <summary>
    ''' Used once at load: sync the controls from the stored values, fill the camera adaptor list
    ''' and combo, then run a full display. Filling the combo can raise its SelectedIndexChanged
    ''' event, which is why Load calls this only while busy.
    ''' </summary>
    Private Sub SetupDisplay()
        Me.SyncAll()
        'make all those passive listing items
        BLS_FillListLINOCameraAdapter(Me.lstSensor_CameraAdaptors)
        BLS_FillCmbLINOCameraAdapter(Me.cmbSensor_CameraAdaptors)
        Me.DisplayRes()
    End Sub

    Private Sub ListForLensesShow()
        '---------------------------------------------------------------------------
        'show the list
        '---------------------------------------------------------------------------
        LensesListDisplay(Me.lstLenses, Me.picSysRes)
        ' LensesListDisplay receives the list and the picture box, then the plot is redrawn
        ' without hiding the list just shown.
        Me.DisplayGraphics(False)  'plot on the picture box
    End Sub

    Private Sub ListForLensesHide(Optional ByVal bRedoGraphicsInRoutine As Boolean = False)
        '---------------------------------------------------------------------------
        ' hide the list
        '---------------------------------------------------------------------------
        BLS_LensListHeight = 0

        ' Set by UpdateFromLensList after a lens is chosen in lstLenses; the flag is consumed here
        ' once, so only the first hide after that choice rebuilds the list display before the plot
        ' is redrawn.
        If BLS_HitChkLensDialogDisplay Then
            'user has pressed the lens list control box so need to do a graphics update
            '   override the optionin the call
            BLS_HitChkLensDialogDisplay = False
            Call LensesListDisplay(Me.lstLenses, Me.picSysRes)
            Me.DisplayGraphics(False)  'plot on the picture box
        Else
            Call Me.DisplayGraphics(False)  'plot on the picture box
        End If
        '   whenever clear is called ensure the list is made invisible
        Me.lstLenses.Visible = False
    End Sub

    Private Sub ShowDialogForLenses()
        'just display the form in its normal mode
        Dim frmDo As New frmBasicSetupLenses
        ' A new child form is created for each opening and shown with this form as its owner.
        frmDo.DisplayAsDialog(Me)
    End Sub

    ''' <summary>
    ''' Shows the sensor dialog, then confirms or rolls back through the backup store depending on
    ''' its result.
    ''' </summary>
    Private Sub ShowDialogforSensors(ByVal nHitChkStatus As SystemStandardBasic.BasicHitChkOptions)
        'just display the form in its normal mode

        Dim bSystemUpdated As Boolean
        Dim frmDo As New frmBasicSetupSensors

        Dim nSystemsTried As Int32
        bSystemUpdated = frmDo.DisplayAsDialog(Me, nHitChkStatus, nSystemsTried)

        ' A count of 0 means no sensor was tried, so neither backup routine is called.
        If nSystemsTried = 0 Then
            'nothing done in this dialog % nothing done in any after
            Exit Sub
        End If

        ' OK keeps the applied sensor and only refreshes the undo buttons. Cancel calls
        ' ApresCancel and then ChangeByUndo(False), which recalculates and resyncs without
        ' stepping the undo store itself.
        If bSystemUpdated Then
            Call SystemStandardBasicBackup.BLSBkup_SensorListDialog_ApresOK()
            Call Me.SyncUndoRedoCtrls()
        Else
            Call SystemStandardBasicBackup.BLSBkup_SensorListDialog_ApresCancel()
            Call Me.ChangeByUndo(False)
            'dont sync Sensors for this case
        End If

        frmDo = Nothing
    End Sub

    ''' <summary>
    ''' Rebuilds the sensors context menu from scratch: a bold title label as item 0, then one
    ''' numbered entry per sensor, shown next to the pointer.
    ''' </summary>
    Private Sub ShowPopupMenuforSensors(ByVal nX As Int32, ByVal nY As Int32, ByVal nHitChkStatus As SystemStandardBasic.BasicHitChkOptions)
        Dim szTitle As String
        Dim nNoOfItems As Int32
        Dim szName As String
        Dim nSensor As Int32

        Dim bTitleActive As Boolean = True
        Dim menuItem As ToolStripControlHost
        Dim nFont As Int32
        Dim szFont As String
        With Me.contextMenuStripSensors
            With .Font
                szFont = .Name
                ' CInt rounds the menu's font size, so 8.25 becomes 8 in the title font.
                nFont = CInt(.Size)
            End With
            SystemConfigDrgs.PopupMenuItemsClear(Me.contextMenuStripSensors)
        End With

        ' The title text comes from the hit status, with bTitleActive passed in.
        szTitle = BLS_MultiSensorCaption(nHitChkStatus, bTitleActive)
        Dim MyLabel As New System.Windows.Forms.Label()
        MyLabel.Text = szTitle
        menuItem = New ToolStripControlHost(MyLabel)
        menuItem.BackColor = Color.Transparent

        menuItem.Font = New Drawing.Font(szFont, nFont, Drawing.FontStyle.Bold)
        Me.contextMenuStripSensors.Items.Add(menuItem)


        'now add the sensor list
        szName = ""
        nNoOfItems = BLS_MultiSensorsNos()
        ' Numbering starts at 1, matching the number that PopupMenuSensorItem_ClickHandler parses
        ' back out of the text.
        For nSensor = 1 To nNoOfItems
            szName = BLS_MultiSensorItemDescForPopupMenu(nSensor)
            Me.contextMenuStripSensors.Items.Add(PopupMenuSensorItem(nSensor, szName))
        Next

        picSysRes.ContextMenuStrip = Me.contextMenuStripSensors
        With Me.contextMenuStripSensors
            ' Item 0 is the title label, so index 1 is the first sensor entry.
            .Items(1).Select()

            .DropShadowEnabled = True
            .ShowCheckMargin = False
            .ShowImageMargin = False
            ' Opens 5 pixels right of and below the given point, so the menu sits beside the
            ' pointer.
            .Show(Me.picSysRes, nX + 5, nY + 5)
        End With
    End Sub

    Private Function PopupMenuSensorItem(ByVal nItem As Int32, ByVal szName As String) As ToolStripMenuItem
        ' The item text has the form "n: name", for example "3: name"; the click handler recovers
        ' n from that text instead of storing it anywhere else.
        PopupMenuSensorItem = New ToolStripMenuItem(nItem & ": " & szName, Nothing, New EventHandler(AddressOf PopupMenuSensorItem_ClickHandler))
    End Function

    Private Sub PopupMenuSensorItem_ClickHandler(ByVal sender As Object, ByVal e As System.EventArgs)
        ' ToolStripItem.ToString returns the item's Text. "3: name" splits on spaces into "3:" and
        ' the rest; removing the colon leaves "3", and CInt gives 3.
        Dim szItem As String = sender.ToString().Trim()
        Dim aszItem() As String
        aszItem = szItem.Split(" "c)

        Dim szNum As String
        szNum = aszItem(0).Replace(":", "").Trim()
        Dim nItem As Int32
        nItem = CInt(szNum)

        ' Unlike a plot click, this path takes its own backup before applying the sensor, so undo
        ' returns to the previous parameters.
        Call SystemStandardBasicBackup.BLSBkup_KeyParamsBackup(SystemStandardBasicBackup.SysBasicBackupTypes.CHANGE_KEY_PARAM_BY_SENSOR_CLICK)
        Call SystemStandardBasic.BLS_ApplyDataForSensor(nItem)
        Call Me.ChangeKeyParamsBySensorSelMultiple()
    End Sub

#Region "basic form calls"
    ''' <summary>
    ''' Runs for OK, Cancel and closing the window alike: saves the window position and the ini
    ''' values, then clears the backup store, so undo history does not outlive the dialog.
    ''' </summary>
    Private Sub frmBasicSetup_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Dim clsApp As New CSApplication
        clsApp.FormPosnSave(Me, False, 0)

        'save the various ini values
        Call SystemStandardBasic.INIStandardBasicSetupSave()

        'tidy up backup files
        Call SystemStandardBasicBackup.BLSBkup_SysBackupClearAll()
    End Sub
    ''' <summary>
    ''' Order matters: restore the position, read the ini values, rebuild the sensor list and
    ''' recalculate before any control is filled from the stored values.
    ''' </summary>
    Private Sub frmBasicSetup_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        '----------------------------------------------------------------------------------
        'restore position & size of form
        '----------------------------------------------------------------------------------
        Dim clsApp As New CSApplication
        clsApp.FormPosnGet(Me, False)

        Call SystemStandardBasic.INIStandardBasicSetupRead()
        'REqd as if called from lens determin f0m can play with the lists
        Call SystemStandardBasic.GetSensors()

        Call Me.CalcRes()   'get the res first

        'set the icon as the same as the main menu
        Me.Icon = frmMain.Icon

        ' Busy is held during SetupDisplay so that control changes made while filling the form do
        ' not run Change handlers or take backups.
        If SMSLSGet() = 1 Then Exit Sub
        Me.SMSLSSet(1)

        '==============================================================================
        Me.SetupDisplay()

        Me.SMSLSSet(0)
    End Sub

    Private Sub frmBasicSetup_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        ' From here on, Resize and ResizeEnd redraw the plot.
        mbDuringLoad = False
    End Sub
    ''' <summary>
    ''' Both Resize and ResizeEnd redraw the plot, so it is refreshed during a drag resize and once
    ''' more when the drag ends; both are ignored until Shown.
    ''' </summary>
    Private Sub frmBasicSetup_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        'redraws the graphics to fill the new form
        If mbDuringLoad Then Exit Sub
        Call Me.DisplayGraphics(False)
    End Sub
    Private Sub frmBasicSetup_ResizeEnd(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ResizeEnd
        'redraws the graphics to fill the new form
        If mbDuringLoad Then Exit Sub
        Call Me.DisplayGraphics(False)
    End Sub
#End Region

#Region "user entry"
    Private Sub comOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles comOK.Click
        ' Set before Close so Display can read it once ShowDialog returns.
        mbUpdate = True
        Me.Close()
    End Sub
    Private Sub comCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles comCancel.Click
        ' Set explicitly so Display returns False even if a value was changed before Cancel was
        ' pressed.
        mbUpdate = False
        Me.Close()
    End Sub


    '-------------------------------------------------------------------------------------------------------
    '   undo / redo
    '-------------------------------------------------------------------------------------------------------
    Private Sub comUndo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles comUndo.Click
        ' The default argument steps the undo store, unlike the cancel path in
        ' ShowDialogforSensors.
        Call Me.ChangeByUndo()
    End Sub

    Private Sub comRedo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles comRedo.Click
        Call Me.ChangeByRedo()
    End Sub

    '-------------------------------------------------------------------------------------------------------
    '   key params combo
    '-------------------------------------------------------------------------------------------------------
    Private Sub cmbKeyParamCombo_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbKeyParamCombo.SelectedIndexChanged
        ' Programmatic changes from SyncCtrlsCombo also arrive here and stop at the busy guard.
        Call Me.ChangeKeyParamCombo()
    End Sub

    '-------------------------------------------------------------------------------------------------------
    '   res conversion factor 
    '-------------------------------------------------------------------------------------------------------
    Private Sub cmbResCnvFactor_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbResCnvFactor.SelectedIndexChanged
        Call Me.ChangeSensorConvFactor()
    End Sub

    '-------------------------------------------------------------------------------------------------------
    '   key param & key dimension value
    '-------------------------------------------------------------------------------------------------------
    Private Sub txtKeyParam_DimObj_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtKeyParam_DimObj.Enter
        ' Selecting all the text on entry means typing replaces the formatted value, for example
        ' "50.0mm".
        DataEntry.TextSelectAll(txtKeyParam_DimObj)
    End Sub
    Private Sub txtKeyParam_DimObj_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtKeyParam_DimObj.KeyDown
        ' Enter commits straight away while focus stays in the box; leaving it later commits again
        ' through LostFocus, where the equality check avoids a second backup.
        Dim nKeyCode As Short = e.KeyCode
        Select Case nKeyCode
            Case Windows.Forms.Keys.Enter
                Call Me.ChangeKeyParamValDimObj()
        End Select
    End Sub

    Private Sub txtKeyParam_DimObj_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtKeyParam_DimObj.LostFocus
        ' Commits whatever is in the box when focus moves away, including text never confirmed
        ' with Enter.
        Call Me.ChangeKeyParamValDimObj()
    End Sub
    Private Sub comKeyParam_DimObject_Reset_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles comKeyParam_DimObject_Reset.Click
        ' Pulls the object dimension from the main form.
        Call Me.ChangeKeyParamValDimObjectToCurr()
    End Sub

    Private Sub txtKeyParam_DimSensor_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtKeyParam_DimSensor.Enter
        ' Same select-all on entry as the object dimension box.
        DataEntry.TextSelectAll(txtKeyParam_DimSensor)
    End Sub
    Private Sub txtKeyParam_DimSensor_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtKeyParam_DimSensor.KeyDown
        Dim nKeyCode As Short = e.KeyCode
        Select Case nKeyCode
            Case Windows.Forms.Keys.Enter
                ' Enter commits the sensor dimension.
                Call Me.ChangeKeyParamValDimSensor()
        End Select
    End Sub

    Private Sub txtKeyParam_DimSensor_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtKeyParam_DimSensor.LostFocus
        ' Leaving the box commits the sensor dimension.
        Call Me.ChangeKeyParamValDimSensor()
    End Sub
    Private Sub comKeyParam_DimSensor_Reset_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles comKeyParam_DimSensor_Reset.Click
        ' Pulls the sensor dimension from the main form.
        Call Me.ChangeKeyParamValDimSensorToCurr()
    End Sub

    Private Sub txtKeyParam_ResObj_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtKeyParam_ResObj.Enter
        ' Same select-all on entry as the other key value boxes.
        DataEntry.TextSelectAll(txtKeyParam_ResObj)
    End Sub
    Private Sub txtKeyParam_ResObj_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtKeyParam_ResObj.KeyDown
        Dim nKeyCode As Short = e.KeyCode
        Select Case nKeyCode
            Case Windows.Forms.Keys.Enter
                ' Enter commits the object resolution.
                Call Me.ChangeKeyParamValResObj()
        End Select
    End Sub
    Private Sub txtKeyParam_ResObj_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtKeyParam_ResObj.LostFocus
        ' Leaving the box commits the object resolution.
        Call Me.ChangeKeyParamValResObj()
    End Sub

    Private Sub txtKeyParam_ResSensor_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtKeyParam_ResSensor.Enter
        ' Same select-all on entry as the other key value boxes.
        DataEntry.TextSelectAll(txtKeyParam_ResSensor)
    End Sub
    Private Sub txtKeyParam_ResSensor_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtKeyParam_ResSensor.KeyDown
        Dim nKeyCode As Short = e.KeyCode
        Select Case nKeyCode
            Case Windows.Forms.Keys.Enter
                ' Enter commits the sensor resolution.
                Call Me.ChangeKeyParamValResSensor()
        End Select
    End Sub
    Private Sub txtKeyParam_ResSensor_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtKeyParam_ResSensor.LostFocus
        ' Leaving the box commits the sensor resolution.
        Call Me.ChangeKeyParamValResSensor()
    End Sub

    Private Sub txtKeyParam_DistFWD_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtKeyParam_DistFWD.Enter
        ' Same select-all on entry as the other key value boxes.
        DataEntry.TextSelectAll(txtKeyParam_DistFWD)
    End Sub
    Private Sub txtKeyParam_DistFWD_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtKeyParam_DistFWD.KeyDown
        Dim nKeyCode As Short = e.KeyCode
        Select Case nKeyCode
            Case Windows.Forms.Keys.Enter
                ' Enter commits the first distance.
                Call Me.ChangeKeyParamValDistFWD()
        End Select
    End Sub
    Private Sub txtKeyParam_DistFWD_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtKeyParam_DistFWD.LostFocus
        ' Leaving the box commits the first distance.
        Call Me.ChangeKeyParamValDistFWD()
    End Sub
    Private Sub comKeyParam_DimFWDReset_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles comKeyParam_DimFWDReset.Click
        ' Pulls the first distance from the main form.
        Call Me.ChangeKeyParamValDistFWDToCurr()
    End Sub

    Private Sub txtKeyParam_DistEFL_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtKeyParam_DistEFL.Enter
        ' Same select-all on entry as the other key value boxes.
        DataEntry.TextSelectAll(txtKeyParam_DistEFL)
    End Sub
    Private Sub txtKeyParam_DistEFL_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtKeyParam_DistEFL.KeyDown
        Dim nKeyCode As Short = e.KeyCode
        Select Case nKeyCode
            Case Windows.Forms.Keys.Enter
                ' Enter commits the EFL.
                Call Me.ChangeKeyParamValDistEFL()
        End Select
    End Sub
    Private Sub txtKeyParam_DistEFL_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtKeyParam_DistEFL.LostFocus
        ' Leaving the box commits the EFL.
        Call Me.ChangeKeyParamValDistEFL()
    End Sub


    '-------------------------------------------------------------------------------------------------------
    'listing values other than using graphics values
    '-------------------------------------------------------------------------------------------------------
    Private Sub lstSysRes_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstSysRes.SelectedIndexChanged
        'just return to not selected
        Me.lstSysRes.SelectedIndex = -1
    End Sub
    '-------------------------------------------------------------------------------------------------------
    'graphical key pars
    '-------------------------------------------------------------------------------------------------------
    Private Sub picSysRes_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picSysRes.MouseDown
        ' Cleared on every press so a drag flag left from an earlier gesture cannot carry over.
        mbInDrag = False

        ' Right-button presses never start a drag; right-clicks are handled on MouseUp.
        If e.Button = System.Windows.Forms.MouseButtons.Right Then Exit Sub

        Dim nHitChk As SystemStandardBasic.BasicHitChkOptions
        ' Only the drag-start hit code begins a drag; every other hit is handled at release in
        ' picSysRes_MouseUp.
        nHitChk = SystemStandardBasic.PlotMouseDownHitChk(e.X, e.Y)
        If nHitChk = SystemStandardBasic.BasicHitChkOptions.PRIMARY_AXIS_CURR_VALUE_DRAG_START Then
            mbInDrag = True
            mpointMouseDown.X = e.X
            mpointMouseDown.Y = e.Y
            ' Redraws at once so the plot shows the drag has started.
            Call Me.DisplayRes()
        End If

    End Sub

    Private Sub picSysRes_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picSysRes.MouseMove

        ' A drag is followed only with the left or middle button, and only after MouseDown started
        ' one.
        If e.Button = System.Windows.Forms.MouseButtons.Right Then Exit Sub


        If Not mbInDrag Then Exit Sub

        ' Only the vertical position is passed; a True return means the dragged value changed, so
        ' the whole display is refreshed.
        If SystemStandardBasic.PlotMouseDragDuring(e.Y) Then
            Me.DisplayRes()
        End If

    End Sub

    Private Sub picSysRes_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picSysRes.MouseUp
        Dim bRightClicInPlot As Boolean = False
        ' Recorded because the lens hit codes below treat a right click differently from a left
        ' click.
        If e.Button = System.Windows.Forms.MouseButtons.Right Then bRightClicInPlot = True

        ' only used when dragging curve to overlay
        If mbInDrag Then
            'nothing except code to reset vars
            mbInDrag = False
            ' Ending a drag skips the click handling below, so a drag is never also treated as a
            ' click.
            Exit Sub
        End If

        '=============================================
        'not dragging thus went down & up in same spot
        'need to see what mouse down was over
        Dim nHitCode As SystemStandardBasic.BasicHitChkOptions
        ' The hit check is repeated at the release point to decide what the click was on.
        nHitCode = SystemStandardBasic.PlotMouseUpHitChk(e.X, e.Y)
        Select Case nHitCode
            Case SystemStandardBasic.BasicHitChkOptions.PRIMARY_AXIS_CURR_VAL_CLICK
                Call Me.DisplayRes()
            Case SystemStandardBasic.BasicHitChkOptions.SECONDARY_AXIS_TO_PRIMARY
                Call Me.DisplayGraphics(True)
            Case SystemStandardBasic.BasicHitChkOptions.SCALE_BUTTONS
                Call Me.DisplayGraphics(True)
            Case SystemStandardBasic.BasicHitChkOptions.SENSOR_NAMES_SENSOR
                ' The sensor's data is expected to be applied already at this point; this only
                ' refreshes the view and takes no backup.
                Call Me.ChangeKeyParamsBySensorSelSingle()
            Case SystemStandardBasic.BasicHitChkOptions.SENSOR_NAMES_BOX
                ' The sensor box and the sensor marker both open the sensor dialog, and the hit
                ' code tells it which was clicked.
                Me.ShowDialogforSensors(nHitCode)
            Case SystemStandardBasic.BasicHitChkOptions.SENSOR_NAMES_MARKER
                Me.ShowDialogforSensors(nHitCode)
            Case SystemStandardBasic.BasicHitChkOptions.LENS_SUITABLE_EFLS, _
                SystemStandardBasic.BasicHitChkOptions.LENS_NAMES_BOX, _
                SystemStandardBasic.BasicHitChkOptions.LENS_NAMES_MARKER
                ' For the lens hit codes, a left click opens the lens dialog and a right click
                ' shows the inline lens list over the plot.
                If Not bRightClicInPlot Then
                    Me.ShowDialogForLenses()
                Else
                    Me.ListForLensesShow()
                End If
            Case SystemStandardBasic.BasicHitChkOptions.MISSED
                ' Clicking empty plot area closes the inline lens list.
                Me.ListForLensesHide(True)
                'we dont want to display lenses list
        End Select

    End Sub


    '-------------------------------------------------------------------------------------------------------------
    'This region is assorted other controls which change drawn items, lists, etc....

    'THis includes drawing the various backgriund curvesm lists of the sesnors gor y curve etc...
    '-------------------------------------------------------------------------------------------------------------
    '-------------------------------------------------------------------------------------------------------
    '   picture box shows (or NOT) the graphics buttons to expand the scale for dims res dists graphic
    '-------------------------------------------------------------------------------------------------------
    Private Sub chkFlagShowScaleButtons_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkFlagShowScaleButtons.CheckedChanged
        ' User and SyncChkBoxFlagsForGraphics changes both arrive here; the Change methods filter
        ' the second kind through the busy guard.
        Me.ChangeFlagShowButtons()
    End Sub
    Private Sub chkFlagShowBackCurvesPrimary_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkFlagShowBackCurvesPrimary.CheckedChanged
        ' Stores the primary curves flag and redraws.
        Call Me.ChangeFlagShowCurvesFromPrimaryVal()
    End Sub

    Private Sub chkFlagShowBackCurvesSecondary_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkFlagShowBackCurvesSecondary.CheckedChanged
        ' Stores the secondary curves flag and redraws.
        Call Me.ChangeFlagShowCurvesFromSecondaryVal()
    End Sub

    Private Sub chkFlagShowCameraSensors_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkFlagShowCameraSensors.CheckedChanged
        ' Stores the camera sensors flag, updates the adaptor controls and redraws.
        Call Me.ChangeFlagShowCameraSensors()
    End Sub

    Private Sub chkFlagShowLenses_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkFlagShowLenses.CheckedChanged
        ' Stores the lenses flag, hides the lens list and redraws.
        Call Me.ChangeFlagShowLenses()
    End Sub
    '-------------------------------------------------------------------------------------------------------
    '   individual sensor options (line scan || width & height 
    '-------------------------------------------------------------------------------------------------------
    Private Sub chkOverrideSensorData_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkOverrideSensorData.CheckedChanged
        ' Also raised when SyncVisibilitySensorCtrls sets the hidden checkbox, which the busy
        ' guard filters out.
        Call Me.ChangeFlagOverRideSensorData()
    End Sub

    Private Sub chkKeyParamSensorLineScan_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkKeyParamSensorLineScan.CheckedChanged
        ' Also raised when SyncCtrlsResValsOther sets the checkbox; the flag comparison then finds
        ' no change.
        Call Me.ChangeKeyParamOtherLineScan()
    End Sub

    Private Sub lstKeyParamObjSizeDim_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstKeyParamObjSizeDim.SelectedIndexChanged
        ' Also raised when the list is cleared to -1 for line sensors, which the handler ignores.
        Me.ChangeKeyParamOtherObjSizeDim()
    End Sub

    Private Sub cmbSensor_CameraAdaptors_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbSensor_CameraAdaptors.SelectedIndexChanged
        ' Also raised while the combo is filled at load, which the busy guard filters out.
        Call Me.ChangeSensor_CAType_viaCMB()
    End Sub

    '-------------------------------------------------------------------------------------------------------
    '  list boxes
    '-------------------------------------------------------------------------------------------------------

    Private Sub lstLenses_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstLenses.LostFocus
    End Sub
    Private Sub lstLenses_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstLenses.SelectedIndexChanged
        ' Converts the 0-based row to the 1-based lens number used by BLS_ApplyDataForLens: the
        ' first row, 0, becomes 1, and no selection, -1, becomes 0.
        Dim nSelectedItem As Int32 = Me.lstLenses.SelectedIndex + 1
        Call Me.UpdateFromLensList(nSelectedItem)
    End Sub

    Private Sub txtKeyParam_ResSensor_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtKeyParam_ResSensor.TextChanged

    End Sub
#End Region

#Region "printing"
    '-------------------------------------------------------------------------------------------------------
    ' prints graphic objects
    '-------------------------------------------------------------------------------------------------------

    Private Sub comPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles comPrint.Click
        ' On OK in the print dialog, Print raises PrintPage on prnPrintDocument, which is handled
        ' by PrintDocument_PrintPage.
        Me.PrintPlot()
    End Sub
    Private Sub PrintDocument_PrintPage(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles prnPrintDocument.PrintPage
        MsgBox("Print event stub")
    End Sub
#End Region
 
End Class
