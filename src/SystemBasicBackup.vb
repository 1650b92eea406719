Module SystemStandardBasicBackup

    ''' <summary>
    ''' This is one undo/redo snapshot of the key parameters. Copying it copies the nKeyValPrimary
    ''' reference, not the array.
    ''' </summary>
    Private Structure SystemBasicBackup
        Dim nEventType As SysBasicBackupTypes
        Dim nKeyParamCombo As KeyParamCombo
        Dim nResConvFactorSensorType As BLS_ResConversionFactorSensor  ' for all sensors that have not had their factor set yet
        Dim tKeyParamVals As KeyParamVals
        Dim nKeyValPrimary() As AxisTypeLocation 'for each of the key parameters as axes set where names are on axis 
        Sub initialise()
            ' A bound of 2 gives three entries. This must run before the backup calls fill the
            ' array.
            ReDim nKeyValPrimary(2)
        End Sub
    End Structure
    ''' <summary>
    ''' Members count from 0, so a default SystemBasicBackup carries CHANGE_KEY_PARAM_COMBO.
    ''' </summary>
    Public Enum SysBasicBackupTypes

        'BLS settings that need to be backed up or recorded include
        'sensor name list kept on a per plot basis, ordered lists
        'key param settings
        'resolution line resolution multiplier setting only
        CHANGE_KEY_PARAM_COMBO
        CHANGE_RES_CNV_FACTOR
        CHANGE_KEY_PARAM_DIMS_OBJ
        CHANGE_KEY_PARAM_DIMS_SENSOR
        CHANGE_KEY_PARAM_RES_OBJ
        CHANGE_KEY_PARAM_RES_SENSOR
        CHANGE_KEY_PARAM_DIST_FWD
        CHANGE_KEY_PARAM_DIST_EFL
        CHANGE_PARAM_LINESCAN 'set the line scan modes
        CHANGE_PARAM_OBJ_SIZE_DIM_TYPE ' set whether to use large , small, medium, vertical or horizontal
        CHANGE_KEY_PARAM_BY_MOUSE_DRAG_START ' drag start up or down
        CHANGE_KEY_PARAM_BY_MOUSE_CLICK 'key param via circle click
        CHANGE_MAG_BY_MOUSE_CLICK
        RESET_DIM_OBJECT
        RESET_DIM_SENSOR
        RESET_DIST_FWD
        CHANGE_KEY_PARAM_BY_SENSOR_CLICK
        'names on screen do not need to be backed up 
    End Enum
    '===============================================================================================

    Private mtBkupPreSD As SystemBasicBackup 'prior to sensor dialog
    ''' <summary>
    ''' Stack returns the most recent push first, which gives last-in, first-out undo order.
    ''' </summary>
    Private mcolUndo As New Stack(Of SystemBasicBackup) 'most recent item is on the top
    Private mcolRedo As New Stack(Of SystemBasicBackup) 'most recent item is on the top

    Public Function BLSBkup_CountInUndo() As Integer
        Return mcolUndo.Count
    End Function
    Public Function BLSBkup_CountInRedo() As Integer
        Return mcolRedo.Count
    End Function
    'undo redo for key parameters - all copes of the original one are just deletes
    Public Sub BLSBkup_KeyParamsBackup(ByVal nEvent As SysBasicBackupTypes)
        'this can be used to backup all the params in the ALL_PARAMS_KEY_ITEM just in case it sorts out the ready access for all of them
        Dim tSysBkupTemp As SystemBasicBackup
        ' This captures the state as it is now, so callers run it before applying the change it
        ' describes.
        tSysBkupTemp = SystemBkupCloneMake(nEvent)
        mcolUndo.Push(tSysBkupTemp)
        ' A new change starts a new branch, so entries waiting to be redone no longer apply.
        SysBackupClearRedo()
    End Sub
    'undo redo for sensor List form ready 'lazy' copy of backup
    Public Sub BLSBkup_SensorListDialog_Backup()
        ' This snapshot is held outside both stacks. Cancel restores it and OK turns it into one
        ' undo entry, so a whole dialog session undoes in one step.
        mtBkupPreSD = SystemCurrClone()
    End Sub
    Public Sub BLSBkup_SensorListDialog_ApresCancel()
        ' This restores the snapshot taken by BLSBkup_SensorListDialog_Backup. If that never ran,
        ' it restores a default structure whose nKeyValPrimary is Nothing.
        SysRestore(mtBkupPreSD)
        'no changes made
        'no change to the undo/redo for cancel 
    End Sub
    Public Sub BLSBkup_SensorListDialog_ApresOK()
        Dim tSysBkupTemp As New SystemBasicBackup
        tSysBkupTemp.initialise()
        tSysBkupTemp.nEventType = SysBasicBackupTypes.CHANGE_KEY_PARAM_BY_SENSOR_CLICK
        ' The pre-dialog values, not the current ones, go into the entry, so undo returns to where
        ' things stood before the dialog opened.
        BLS_KeyItemsAllClone(mtBkupPreSD.nKeyParamCombo, tSysBkupTemp.nKeyParamCombo,
                                             mtBkupPreSD.tKeyParamVals, tSysBkupTemp.tKeyParamVals,
                                             mtBkupPreSD.nResConvFactorSensorType, tSysBkupTemp.nResConvFactorSensorType,
                                             mtBkupPreSD.nKeyValPrimary, tSysBkupTemp.nKeyValPrimary)
        mcolUndo.Push(tSysBkupTemp)
        SysBackupClearRedo()
    End Sub
    Public Sub BLSBkup_SysRedoOne()
        If mcolRedo.Count > 0 Then
            Dim Sysbackup As SystemBasicBackup = mcolRedo.Pop()
            ' The current state is captured before SysRestore. If it were taken after, the undo
            ' entry would hold the restored state and undoing this redo would change nothing. The
            ' event type is kept so both tooltips describe the same change.
            Dim tSysBkupTemp = SystemBkupCloneMake(Sysbackup.nEventType)
            mcolUndo.Push(tSysBkupTemp)
            SysRestore(Sysbackup)
            StackClearTop(mcolRedo)
        End If
    End Sub
    Public Sub BLSBkup_SysUndoOne()
        If mcolUndo.Count > 0 Then
            Dim Sysbackup As SystemBasicBackup = mcolUndo.Pop()
            ' This is captured before the restore for the same reason as in redo.
            Dim tSysBkupTemp = SystemBkupCloneMake(Sysbackup.nEventType)
            mcolRedo.Push(tSysBkupTemp)
            SysRestore(Sysbackup)
            StackClearTop(mcolUndo)
        End If
    End Sub
    Public Sub BLSBkup_SysBackupClearAll()
        mcolUndo.Clear()
        mcolRedo.Clear()
    End Sub
    Public Function BLSBkup_ToolTipForUndo() As String
        Dim szText As String = "Undo: "
        If mcolUndo.Count > 0 Then
            ' Peek throws on an empty Stack, hence the Count check. With nothing to undo, the text
            ' stays "Undo: ".
            szText = szText & DescForEvent(mcolUndo.Peek.nEventType) 'describe the last event in the UNDO collection
        End If
        Return szText
    End Function
    Public Function BLSBkup_ToolTipForRedo() As String
        Dim szText As String = "Redo: "
        If mcolRedo.Count > 0 Then
            szText = szText & DescForEvent(mcolRedo.Peek.nEventType) 'describe the last event in the REDO collection
        End If
        Return szText

    End Function

    Private Sub SysBackupClearRedo()
        mcolRedo.Clear()
    End Sub
    Private Sub SysRestore(ByVal tSysBackup As SystemBasicBackup)
        BLS_KeyParamsRestore(tSysBackup.nKeyParamCombo,
                             tSysBackup.tKeyParamVals, 'this will be both a parameter input and then it will be an output
                             tSysBackup.nResConvFactorSensorType,
                             tSysBackup.nKeyValPrimary)
    End Sub
    Private Function SystemCurrClone() As SystemBasicBackup
        'clones back exactly
        Dim tSysTemp As SystemBasicBackup
        ' The array has to exist before BLS_KeyItemsAllBackup receives it.
        tSysTemp.initialise()
        'first clone the current into the trestore item so that we can switch back to identical code.
        BLS_KeyItemsAllBackup(tSysTemp.nKeyParamCombo,
                                             tSysTemp.tKeyParamVals,
                                             tSysTemp.nResConvFactorSensorType,
                                             tSysTemp.nKeyValPrimary)
        Return tSysTemp
    End Function
    Private Function SystemBkupCloneMake(ByVal nEventType As SysBasicBackupTypes) As SystemBasicBackup
        Dim tSysTemp As SystemBasicBackup : tSysTemp.initialise()
        ' This overwrites the whole structure, including the array created on the line above.
        tSysTemp = SystemCurrClone()
        tSysTemp.nEventType = nEventType
        Return tSysTemp
    End Function
    Private Sub StackClearTop(ByRef stackTO As Stack(Of SystemBasicBackup))
        'this then would allow for removing only one type of UNDO/REDO event from the stack when doing a series of them
        ' e.g. dragging up and down a single control would give lots of control points 
        'As we only save the instruction to get from one to the other. The last drag point backup becomes redundant on the next drag point - so only the first one actually has any value.
    End Sub
    Private Function DescForEvent(ByVal nEvent As SysBasicBackupTypes) As String
        Select Case nEvent

            Case SysBasicBackupTypes.CHANGE_KEY_PARAM_COMBO
                Return "Change key parameter combination"
            Case SysBasicBackupTypes.CHANGE_RES_CNV_FACTOR
                Return "Change sensor resolution conversion factor"

            Case SysBasicBackupTypes.CHANGE_KEY_PARAM_DIMS_OBJ
                Return "Change key parameter object size"
            Case SysBasicBackupTypes.CHANGE_KEY_PARAM_DIMS_SENSOR
                Return "Change key parameter sensor size"
            Case SysBasicBackupTypes.CHANGE_KEY_PARAM_RES_OBJ
                Return "Change key parameter object resolution"
            Case SysBasicBackupTypes.CHANGE_KEY_PARAM_RES_SENSOR
                Return "Change key parameter sensor resolution"
            Case SysBasicBackupTypes.CHANGE_KEY_PARAM_DIST_FWD
                Return "Change key parameter FWD"
            Case SysBasicBackupTypes.CHANGE_KEY_PARAM_DIST_EFL
                Return "Change key parameter EFL"
            Case SysBasicBackupTypes.CHANGE_MAG_BY_MOUSE_CLICK
                Return "Change magnification"
            Case SysBasicBackupTypes.CHANGE_PARAM_LINESCAN
                Return "Change line scan option"
            Case SysBasicBackupTypes.CHANGE_PARAM_OBJ_SIZE_DIM_TYPE
                Return "Change object size dim type"
            Case SysBasicBackupTypes.CHANGE_KEY_PARAM_BY_MOUSE_CLICK
                Return "Change key parameter by mouse click"
            Case SysBasicBackupTypes.CHANGE_KEY_PARAM_BY_MOUSE_DRAG_START
                Return "Change key parameter by drag"
            Case SysBasicBackupTypes.RESET_DIM_OBJECT
                Return "reset object dimension to value shown on main form"
            Case SysBasicBackupTypes.RESET_DIM_SENSOR
                Return "reset sensor dimension to value shown on main form"
            Case SysBasicBackupTypes.RESET_DIST_FWD
                Return "reset FWD to value selected on shown form"
            Case SysBasicBackupTypes.CHANGE_KEY_PARAM_BY_SENSOR_CLICK
                Return "Select a specific sensor by clicking on graphic"
        End Select
        ' Every SysBasicBackupTypes member has a case above, so this line is reached only for a
        ' value outside the enum.
        Return ""
    End Function
End Module
