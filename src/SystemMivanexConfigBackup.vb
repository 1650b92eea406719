''' <summary>
''' Keeps an undo/redo history of the global configuration held in
''' SystemMivanexConfiguration.ConfigDefn, using two stacks of snapshots, each tagged with the GUI
''' event that caused the change. Callers invoke SysBackup before altering the configuration, so the
''' pre-change state goes onto the undo stack and any redo history is discarded. Undo and redo each
''' pop a snapshot from one stack, capture the current configuration onto the other stack under the
''' same event tag, then assign the popped snapshot back to ConfigDefn. The tooltip functions read
''' the tag on top of each stack to describe what the next undo or redo would bring back.
''' </summary>
Module SystemMivanexConfigBackup

    ''' <summary>
    ''' Tags stored with each snapshot; DescForEvent maps them to the text shown after "Undo: " or
    ''' "Redo: ". Values count up from 0 in declaration order.
    ''' </summary>
    Public Enum MIVANEX_SYSCONFIG_BACKUP_EVENTS
        CHANGE_CONFIG_LAYOUT = 0
        CHANGE_CONFIG_NEW
        CHANGE_CONFIG_ZOOM
        CHANGE_CONFIG_ANALYSIS
        CHANGE_CONFIG_LIGHTING
        CHANGE_LEVEL_1CA_PART
        CHANGE_LEVEL_2CT_PART
        CHANGE_LEVEL_3ZM_PART
        CHANGE_LEVEL_4LF_PART
        CHANGE_LEVEL_5LL_PART
        CHANGE_ACCESS_LEVEL_2CT
        CHANGE_ACCESS_LEVEL_3ZM
        CHANGE_ACCESS_LEVEL_4LF
        CHANGE_ACCESS_LEVEL_5LL
        CHANGE_TUNABLE_LENS_FOCUS_MODULE
        CHANGE_ILLUMIN_COAX
        CHANGE_ILLUMIN_RING
        CHANGE_CONTROL
        CHANGE_MISC
        CHANGE_ACCESSORY_LIST
        CHANGE_CAMERA_TUBE_CLAMP
        CHANGE_MIRROR_CUBE_BR2LR
        CHANGE_MIRROR_CUBE_LVL5
        CHANGE_SYS_LIGHT
        CHANGE_SYS_CONTROL
        CHANGE_SYS_MISC
    End Enum 'MIVANEX_SYSCONFIG_BACKUP_EVENTS


    ''' <summary>
    ''' One history entry, pairing a configuration copy with the event tag under which it was
    ''' recorded.
    ''' </summary>
    Private Structure MivanexSystemBackup
        Public nEvent As MIVANEX_SYSCONFIG_BACKUP_EVENTS        '!< (Enum) What action in the GUI triggered this change.
        Public tSystem As SystemMivanexConfiguration.MivanexConfig          '!< System configuration description.
    End Structure

#Region "Backup member structures"
    ''' <summary>
    ''' Top of mcolUndo is the state the next undo restores; top of mcolRedo is the state the next
    ''' redo restores. Both are module-level, so one history is shared by every caller.
    ''' </summary>
    Dim mcolUndo As Stack(Of MivanexSystemBackup) = New Stack(Of MivanexSystemBackup)
    Dim mcolRedo As Stack(Of MivanexSystemBackup) = New Stack(Of MivanexSystemBackup)
#End Region

#Region "Public functions"

    ''' <summary>
    ''' Zero means SysUndoOne would do nothing and ToolTipForUndo returns only its prefix.
    ''' </summary>
    Function CountInUndo() As Integer
        Return mcolUndo.Count
    End Function 'CountInUndo

    ''' <summary>
    ''' Zero means SysRedoOne would do nothing and ToolTipForRedo returns only its prefix.
    ''' </summary>
    Function CountInRedo() As Integer
        Return mcolRedo.Count
    End Function 'CountInRedo

    ''' <summary>
    ''' Must be called before the configuration is changed, since it snapshots ConfigDefn as it
    ''' stands now. A new edit starts a new branch, so redo is cleared; for example, two undos
    ''' followed by SysBackup leave the redo count at 0.
    ''' </summary>
    Sub SysBackup(ByVal nEvent As MIVANEX_SYSCONFIG_BACKUP_EVENTS)
        Dim tObj As MivanexSystemBackup = SystemBkupCloneMake(nEvent)     ' Backup
        mcolUndo.Push(tObj)                                             '!< Put current backup object onto undo stack
        SysBackupClearRedo()
    End Sub 'SysBackup

    ''' <summary>
    ''' Mirror of SysUndoOne and does nothing on an empty redo stack. The current state is captured
    ''' before SysRestore overwrites it, so the next undo returns here, and the new undo entry
    ''' reuses the popped tag so both tooltips name the same change.
    ''' </summary>
    Sub SysRedoOne()
        If mcolRedo.Count() > 0 Then
            ' Backup current state, put the backup on the undo stack.
            Dim tObj As MivanexSystemBackup = mcolRedo.Pop()      '!< Bring what is at the top of the redo stack
            Dim tMake As MivanexSystemBackup = SystemBkupCloneMake(tObj.nEvent) '!< Backup current state
            mcolUndo.Push(tMake)
            SysRestore(tObj)                                    '!< Put it on global form.
            StackClearTop(mcolRedo)
        End If
    End Sub 'SysRedoOne

    ''' <summary>
    ''' Example: after SysBackup(CHANGE_ILLUMIN_RING) and an edit, this pops the pre-edit snapshot,
    ''' pushes the edited state onto redo tagged CHANGE_ILLUMIN_RING, and restores the pre-edit
    ''' state; counts go from undo 1, redo 0 to undo 0, redo 1.
    ''' </summary>
    Sub SysUndoOne()
        If mcolUndo.Count() > 0 Then
            ' Backup current state, put the backup on the redo stack.
            Dim tObj As MivanexSystemBackup = mcolUndo.Pop()          '!< Bring what is at the top of the undo stack
            Dim tMake As MivanexSystemBackup = SystemBkupCloneMake(tObj.nEvent) '!< Backup current state
            mcolRedo.Push(tMake)
            SysRestore(tObj)                                        '!< Put it on global form.
            StackClearTop(mcolUndo)
        End If
    End Sub 'SysUndoOne

    ''' <summary>
    ''' Empties both stacks without touching ConfigDefn; afterwards both tooltips show only their
    ''' prefixes.
    ''' </summary>
    Sub SysBackupClearAll()
        mcolUndo.Clear()
        mcolRedo.Clear()
    End Sub 'SysBackupClearAll


#End Region

#Region "Private utilities"
    Private Sub SysBackupClearRedo()
        mcolRedo.Clear()
    End Sub 'SysBackupClearRedo


    ''' <summary>
    ''' Peeks rather than pops, so the text describes the entry SysUndoOne would restore without
    ''' changing the history.
    ''' </summary>
    Function ToolTipForUndo() As String
        Dim szStartPart As String = "Undo: "
        If mcolUndo.Count() > 0 Then
            szStartPart &= DescForEvent(mcolUndo.Peek().nEvent)
        End If
        Return szStartPart
    End Function 'ToolTipForUndo

    ''' <summary>
    ''' Same as ToolTipForUndo but for the entry SysRedoOne would restore.
    ''' </summary>
    Function ToolTipForRedo() As String
        Dim szStartPart As String = "Redo: "
        If mcolRedo.Count() > 0 Then
            szStartPart &= DescForEvent(mcolRedo.Peek().nEvent)
        End If
        Return szStartPart
    End Function 'ToolTipForRedo

    ''' <summary>
    ''' Overwrites the global configuration with the stored copy; the previous state survives only
    ''' if the caller captured it first, as SysUndoOne and SysRedoOne do.
    ''' </summary>
    Private Sub SysRestore(ByVal tSysBackup As MivanexSystemBackup)
        SystemMivanexConfiguration.ConfigDefn = tSysBackup.tSystem
    End Sub 'SysRestore

    ''' <summary>
    ''' Produces the configuration value stored in each snapshot, taken from OClone applied to the
    ''' current ConfigDefn.
    ''' </summary>
    Private Function SystemCurrClone() As SystemMivanexConfiguration.MivanexConfig
        Dim theClone As SystemMivanexConfiguration.MivanexConfig  ' Return object
        theClone = New SystemMivanexConfiguration.MivanexConfig(True)
        theClone = SystemMivanexConfiguration.OClone(SystemMivanexConfiguration.ConfigDefn)
        Return theClone
    End Function 'SystemCurrClone

    ''' <summary>
    ''' Shared by backup, undo and redo so every stack entry is built the same way: the current
    ''' configuration plus the given tag.
    ''' </summary>
    Private Function SystemBkupCloneMake(ByVal nEvent As MIVANEX_SYSCONFIG_BACKUP_EVENTS) As MivanexSystemBackup
        Dim tMake As MivanexSystemBackup
        tMake.tSystem = SystemCurrClone()       ' Current state of the global config system object.
        tMake.nEvent = nEvent
        Return tMake
    End Function 'SystemBkupCloneMake

    Private Sub StackClearTop(ByRef stackTO As Stack(Of MivanexSystemBackup))
    End Sub 'StackClearTop

    ''' <summary>
    ''' Any value without its own case yields an empty string, so the tooltip then shows only "Undo:
    ''' " or "Redo: ".
    ''' </summary>
    Private Function DescForEvent(ByVal nEvent As MIVANEX_SYSCONFIG_BACKUP_EVENTS) As String
        Select Case (nEvent)
            Case MIVANEX_SYSCONFIG_BACKUP_EVENTS.CHANGE_CONFIG_LAYOUT
                Return "layout"
            Case MIVANEX_SYSCONFIG_BACKUP_EVENTS.CHANGE_CONFIG_NEW
                Return "Default configuration"
            Case MIVANEX_SYSCONFIG_BACKUP_EVENTS.CHANGE_CONFIG_ZOOM
                Return "zoom/fixed mag"
            Case MIVANEX_SYSCONFIG_BACKUP_EVENTS.CHANGE_CONFIG_ANALYSIS
                Return "analysis mode"
            Case MIVANEX_SYSCONFIG_BACKUP_EVENTS.CHANGE_CONFIG_LIGHTING
                Return "illumination mode"
            Case MIVANEX_SYSCONFIG_BACKUP_EVENTS.CHANGE_LEVEL_1CA_PART
                Return "part: camera adapter"
            Case MIVANEX_SYSCONFIG_BACKUP_EVENTS.CHANGE_LEVEL_2CT_PART
                Return "part: camera tube"
            Case MIVANEX_SYSCONFIG_BACKUP_EVENTS.CHANGE_LEVEL_3ZM_PART
                Return "part: zoom/fixed module"
            Case MIVANEX_SYSCONFIG_BACKUP_EVENTS.CHANGE_LEVEL_4LF_PART
                Return "part: lower function module"
            Case MIVANEX_SYSCONFIG_BACKUP_EVENTS.CHANGE_LEVEL_5LL_PART
                Return "part: lower lens"
            Case MIVANEX_SYSCONFIG_BACKUP_EVENTS.CHANGE_ACCESS_LEVEL_2CT
                Return "accessories: beneath camera tube"
            Case MIVANEX_SYSCONFIG_BACKUP_EVENTS.CHANGE_ACCESS_LEVEL_3ZM
                Return "accessories: beneath zoom/fixed mag module"
            Case MIVANEX_SYSCONFIG_BACKUP_EVENTS.CHANGE_ACCESS_LEVEL_4LF
                Return "accessories: beneath lower function module"
            Case MIVANEX_SYSCONFIG_BACKUP_EVENTS.CHANGE_ACCESS_LEVEL_5LL
                Return "accessories: beneath lower lens"
            Case MIVANEX_SYSCONFIG_BACKUP_EVENTS.CHANGE_TUNABLE_LENS_FOCUS_MODULE
                Return "optional autofocus unit"
            Case MIVANEX_SYSCONFIG_BACKUP_EVENTS.CHANGE_ILLUMIN_COAX
                Return "coax light system details"
            Case MIVANEX_SYSCONFIG_BACKUP_EVENTS.CHANGE_ILLUMIN_RING
                Return "ring-light system details"
            Case MIVANEX_SYSCONFIG_BACKUP_EVENTS.CHANGE_CONTROL
                Return "control system details"
            Case MIVANEX_SYSCONFIG_BACKUP_EVENTS.CHANGE_MISC
                Return "miscellaneous"
            Case MIVANEX_SYSCONFIG_BACKUP_EVENTS.CHANGE_ACCESSORY_LIST
                Return "change accessories"
            Case MIVANEX_SYSCONFIG_BACKUP_EVENTS.CHANGE_CAMERA_TUBE_CLAMP
                Return "camera tube clamp"
            Case MIVANEX_SYSCONFIG_BACKUP_EVENTS.CHANGE_MIRROR_CUBE_BR2LR
                Return "mirror cube for image reversal correction"
            Case MIVANEX_SYSCONFIG_BACKUP_EVENTS.CHANGE_MIRROR_CUBE_LVL5
                Return "mirror cube at system tip with LWD objective"
            Case MIVANEX_SYSCONFIG_BACKUP_EVENTS.CHANGE_SYS_LIGHT
                Return "Illumination system"
            Case MIVANEX_SYSCONFIG_BACKUP_EVENTS.CHANGE_SYS_CONTROL
                Return "Control system"
            Case Else
                Return ""
        End Select
    End Function 'DescForEvent
#End Region

End Module
