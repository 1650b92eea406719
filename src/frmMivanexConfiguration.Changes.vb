' Handles every change a user can make to the Mivanex configuration of one system in a modal form.
' Display stores the system number, shows the form and returns mbUpdate once it closes. Most
' Change handlers follow the same order: take an undo snapshot with
' SystemMivanexConfigBackup.SysBackup, write the new value into the shared
' SystemMivanexConfiguration state, re-find the items that depend on it, then refresh the affected
' controls and call UpdateResults(False). Some handlers first compare the new value with the
' stored one and do nothing when they match. Undo and redo take no snapshot and instead rebuild
' both branches before a full refresh.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic

Partial Public Class frmMivanexConfiguration
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' mlSystem is stored before ShowDialog so that any set-up run while the dialog is open sees
    ''' this system; ShowDialog blocks until the form closes, and only then is mbUpdate returned.
    ''' </summary>
    Public Function Display(ByVal lSystem As Long) As Boolean

        'Store Passed Variables
        mlSystem = lSystem

        'Set-up Form Display and then wait until closed
        Me.ShowDialog()

        'Return if Changes were made
        Display = mbUpdate

    End Function

#Region "State Machine: MIVANEX Config State"

    ''' <summary>
    ''' Reads the state last stored by SMMivanexSet, so callers can test the state without touching
    ''' the cursor.
    ''' </summary>
    Private Function SMMivanexGet() As Short
        SMMivanexGet = mnState
    End Function

    ''' <summary>
    ''' Only the STATE_CHANGING (1) state shows the wait cursor. Any other state restores the default
    ''' cursor.
    ''' </summary>
    Private Sub SMMivanexSet(ByRef nState As Short)

        mnState = nState

        If mnState = StateMachine.STATE_CHANGING Then
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        Else
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        End If

    End Sub

#End Region

#Region "Initialisation and INI"

    ''' <summary>
    ''' Walks the control tree under the container depth first, recursing into each control that has
    ''' children, so nested panels at any depth are visited.
    ''' </summary>
    Private Sub ProcessControls(ctrlContainer As Control)
        For Each CurrentControl As Control In ctrlContainer.Controls
            If CurrentControl.HasChildren Then
                ProcessControls(CurrentControl)
            End If
        Next
    End Sub

    ''' <summary>
    ''' The order matters: the configuration is initialised for mlSystem before any list, stepper or
    ''' grid is built from it, UpdateAfterChgMajor(False) then fills every control, and the saved
    ''' tab choice is applied last, once the tabs are populated.
    ''' </summary>
    Private Sub ChangeAfterInitialSetup()

        ProcessControls(Me.splitLeft.Panel1)

        Me.Text = "Mivanex Configurator: " & GetSysDataLensName(mlSystem)

        Call SystemMivanexConfiguration.InitialiseForSys(mlSystem)

        Call SetupListsConfigTypesAll()

        Call SetupCtrlsLightStepper()

        Call SetupResultsGrid()

        Call UpdateAfterChgMajor(False)

        Call TabSelectionINIRead()

    End Sub

    Private Sub TabSelectionINIRead()
        Dim nTmpHorizIndex As Integer = 0
        Dim sDef As String = "0"

        ' If the stored text is not numeric or the index cannot be set, the error is skipped, the
        ' tab keeps its current selection and the second read still runs; sDef is passed as the
        ' fallback value for a missing key.
        On Error Resume Next

        nTmpHorizIndex = CInt(INICode.ReadFromINIString("mivanexConfig", "MivanexConfigFormTabOption", sDef))
        tabOptions.SelectedIndex = nTmpHorizIndex

        nTmpHorizIndex = CInt(INICode.ReadFromINIString("mivanexConfig", "MivanexConfigFormTabRes", sDef))
        tabResults.SelectedIndex = nTmpHorizIndex
    End Sub

    ''' <summary>
    ''' Writes the same section and keys that TabSelectionINIRead reads, so the next time the form
    ''' opens it restores the tabs selected now.
    ''' </summary>
    Private Sub TabSelectionINISave()
        INICode.WriteToINIString("mivanexConfig", "MivanexConfigFormTabOption", tabOptions.SelectedIndex)
        INICode.WriteToINIString("mivanexConfig", "MivanexConfigFormTabRes", tabResults.SelectedIndex)
    End Sub

#End Region

#Region "Change Programmatically"

    Private Sub ChangeByUndo()
        ' Undo takes no backup of its own. The restored state may differ on either branch, so both
        ' branches' camera tube items and zoom module lists are found again before the full refresh.
        Call SystemMivanexConfigBackup.SysUndoOne()

        Call SystemMivanexConfiguration.FindCurrSysItemsCTBr1()
        Call SystemMivanexConfiguration.FindCurrSysItemsCTBr2()
        ' 0 and 1 are the two branch indexes, as in nBranch elsewhere, so the zoom module types
        ' are rebuilt for both branches.
        Call SystemMivanexConfiguration.Lvl3ZMSetupTypesCol(0, True)
        Call SystemMivanexConfiguration.Lvl3ZMSetupTypesCol(1, True)
        Call UpdateAfterChgMajor(False)
    End Sub

    ''' <summary>
    ''' Redo mirrors undo: no snapshot of its own, and both branches are rebuilt because the
    ''' restored state may differ on either one.
    ''' </summary>
    Private Sub ChangeByRedo()
        Call SystemMivanexConfigBackup.SysRedoOne()

        Call SystemMivanexConfiguration.FindCurrSysItemsCTBr1()
        Call SystemMivanexConfiguration.FindCurrSysItemsCTBr2()
        Call SystemMivanexConfiguration.Lvl3ZMSetupTypesCol(0, True)
        Call SystemMivanexConfiguration.Lvl3ZMSetupTypesCol(1, True)
        Call UpdateAfterChgMajor(False)
    End Sub

    ''' <summary>
    ''' The snapshot is taken before ConfigMakeNew, so the whole old configuration can be undone;
    ''' InitialiseForSys(mlSystem) then prepares the new configuration for the same system, as the
    ''' initial set-up does.
    ''' </summary>
    Private Sub ChangeByNewConfig()
        Call SystemMivanexConfigBackup.SysBackup(SystemMivanexConfigBackup.MIVANEX_SYSCONFIG_BACKUP_EVENTS.CHANGE_CONFIG_NEW)

        Call SystemMivanexConfiguration.ConfigMakeNew()
        Call SystemMivanexConfiguration.InitialiseForSys(mlSystem)

        Call UpdateAfterChgMajor(False)
    End Sub

#End Region

#Region "Change: Mivanex Configuration"

    ''' <summary>
    ''' The snapshot is taken without comparing layouts, so choosing the current layout again still
    ''' adds an undo step. The layout affects control visibility, the level 1 to 3 part lists and
    ''' the branch 2 mirror cube checkbox, and the camera tube items of both branches are found
    ''' again before the current data and results are refreshed.
    ''' </summary>
    Private Sub ChangeConfigTypeLayout(ByVal nItem As SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_LAYOUT)
        Call SystemMivanexConfigBackup.SysBackup(SystemMivanexConfigBackup.MIVANEX_SYSCONFIG_BACKUP_EVENTS.CHANGE_CONFIG_LAYOUT)

        SystemMivanexConfiguration.ConfigTypeLayout = nItem

        Call UpdateCtrlVis()
        Call UpdateListsPartsSelectionLvl1CA()
        Call UpdateListsPartsSelectionLvl2CT()
        Call UpdateListsPartsSelectionLvl3ZM()
        Call UpdateChkBoxMirrorCubeBr2LR()

        Call SystemMivanexConfiguration.FindCurrSysItemsCTBr1()
        Call SystemMivanexConfiguration.FindCurrSysItemsCTBr2()

        Call UpdateCurrSysData()
        Call refreshAuxTabs()
        Call UpdateResults(False)
    End Sub

    ''' <summary>
    ''' nBranch picks the branch whose zoom type changes. For example, nBranch = 1 sets
    ''' ConfigTypeZoom(1), rebuilds that branch's zoom module types, resets its zoom part numbers to
    ''' their defaults and re-finds only the branch 2 camera tube items.
    ''' </summary>
    Private Sub ChangeConfigTypeZoom(ByVal nItem As SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_ZOOM, ByVal nBranch As Integer)
        Call SystemMivanexConfigBackup.SysBackup(SystemMivanexConfigBackup.MIVANEX_SYSCONFIG_BACKUP_EVENTS.CHANGE_CONFIG_ZOOM)

        SystemMivanexConfiguration.ConfigTypeZoom(nBranch) = nItem
        Call SystemMivanexConfiguration.Lvl3ZMSetupTypesCol(nBranch, True)
        Call SystemMivanexConfiguration.Lvl3ZMPartNosSetDef(nBranch)

        If nBranch = 0 Then
            Call SystemMivanexConfiguration.FindCurrSysItemsCTBr1()
        Else
            Call SystemMivanexConfiguration.FindCurrSysItemsCTBr2()
        End If

        Call UpdateListsPartsLvl3ZM()
        Call UpdateListsPartsSelectionLvl3ZM()
        Call UpdateCurrSysData()
        Call refreshAuxTabs()
        Call UpdateResults(False)
    End Sub

    Private Sub ChangeConfigTypeAnalysis(ByVal nItem As SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_ANALYSIS)
        ' The analysis type, lighting type, level 4 type list and both ring light checkboxes are
        ' passed together, so they are updated as one. ASM_AnalyLightControl_AN takes the backup
        ' itself, only when the analysis changes, so one undo step reverses one change.
        Call SystemMivanexConfiguration.ASM_AnalyLightControl_AN(nItem, lstConfigTypeAnalysis, lstConfigTypeLighting, lstLvl4LF_Types, chkLvl4LF_RingLight, chkLvl5LL_RingLight)
        ' The analysis may switch the coax light on, so the standard light parts follow the lighting.
        Call SystemMivanexConfiguration.SysLightPartsStandardRefresh(SystemMivanexConfiguration.MIVANEX_SYS_LIGHT.COAXIAL)
        ' Ring light parts are refreshed as well, because both ring light checkboxes are passed to
        ' the same analysis call and may have changed.
        Call SystemMivanexConfiguration.SysLightPartsStandardRefresh(SystemMivanexConfiguration.MIVANEX_SYS_LIGHT.RING)

        Call refreshAuxTabs()
        Call UpdateResults(False)
    End Sub

    Private Sub ChangeConfigTypeLighting(ByVal nItem As SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_LIGHTING)
        ' ASM_AnalyLightControl_LI takes the backup itself, only when the lighting changes.
        Call SystemMivanexConfiguration.ASM_AnalyLightControl_LI(nItem, lstConfigTypeAnalysis, lstConfigTypeLighting, lstLvl4LF_Types, chkLvl4LF_RingLight, chkLvl5LL_RingLight)

        ' Same coax-then-ring parts refresh as after an analysis change, since the lighting call
        ' receives the same lists and checkboxes.
        Call SystemMivanexConfiguration.SysLightPartsStandardRefresh(SystemMivanexConfiguration.MIVANEX_SYS_LIGHT.COAXIAL)
        Call SystemMivanexConfiguration.SysLightPartsStandardRefresh(SystemMivanexConfiguration.MIVANEX_SYS_LIGHT.RING)

        Call refreshAuxTabs()
        Call UpdateResults(False)
    End Sub

#End Region

#Region "Change: Lvl1CA"

    ''' <summary>
    ''' ChangePartLvl already refreshes the current data and results when the part changes, so
    ''' nothing more follows for a camera adapter.
    ''' </summary>
    Private Sub ChangePartLvl1CA(ByVal nItem As Integer, ByVal nBranch As Integer)
        If ChangePartLvl(nItem, nBranch, SystemMivanexConfiguration.MIVANEX_LEVEL.LVL1_CAMERA_ADAPTER, SystemMivanexConfigBackup.MIVANEX_SYSCONFIG_BACKUP_EVENTS.CHANGE_LEVEL_1CA_PART) Then
        End If
    End Sub

#End Region

#Region "Change: Lvl2CT"

    Private Sub ChangePartLvl2CT(ByVal nItem As Integer, ByVal nBranch As Integer)
        ' Results are refreshed here only when ChangePartLvl reports that the part code actually
        ' changed.
        If ChangePartLvl(nItem, nBranch, SystemMivanexConfiguration.MIVANEX_LEVEL.LVL2_CAMERA_TUBE, SystemMivanexConfigBackup.MIVANEX_SYSCONFIG_BACKUP_EVENTS.CHANGE_LEVEL_2CT_PART) Then
            Call UpdateResults(False)
        End If
    End Sub

#End Region

#Region "Change: Lvl3ZM"

    Private Sub ChangePartLvl3ZM(ByVal nItem As Integer, ByVal nBranch As Integer)
        If ChangePartLvl(nItem, nBranch, SystemMivanexConfiguration.MIVANEX_LEVEL.LVL3_ZOOM_MODULE, SystemMivanexConfigBackup.MIVANEX_SYSCONFIG_BACKUP_EVENTS.CHANGE_LEVEL_3ZM_PART) Then
            Call UpdateResults(False)
        End If
    End Sub

#End Region

#Region "Change: Lvl4LF"

    ''' <summary>
    ''' The level 4 part goes through the same ASM_AnalyLightControl call family as analysis and
    ''' lighting, with the same lists and checkboxes. The auto focus controls, auxiliary tabs and
    ''' toolbar are refreshed afterwards so that they reflect the new part.
    ''' </summary>
    Private Sub ChangePartLvl4LF(ByVal nItem As Integer)
        Call SystemMivanexConfiguration.ASM_AnalyLightControl_PRT(nItem, lstConfigTypeAnalysis, lstConfigTypeLighting, lstLvl4LF_Types, chkLvl4LF_RingLight, chkLvl5LL_RingLight)

        Call UpdateCtrlVisAutoFocus()
        Call refreshAuxTabs()
        Call UpdateToolbar()
        Call UpdateResults(False)
    End Sub

#End Region

#Region "Change: Part Level"

    ''' <summary>
    ''' Turns a list index into a part code and applies it only when it differs from the stored code
    ''' for that branch and level. In that case it takes the snapshot of the given event type,
    ''' stores the code and refreshes the dependent items, then returns True. When the code matches,
    ''' for example when the current item is picked again, it returns the default False and no undo
    ''' step is added.
    ''' </summary>
    Private Function ChangePartLvl(ByVal nItem As Integer, ByVal nBranch As Integer, ByVal nPartLevel As SystemMivanexConfiguration.MIVANEX_LEVEL, ByVal nBkupType As SystemMivanexConfigBackup.MIVANEX_SYSCONFIG_BACKUP_EVENTS) As Boolean
        ' nItem is a position in the level's list, not a part code, so it is converted through
        ' GetPartCodeForListItem for the given branch and level.
        Dim sPartCode As String = SystemMivanexConfiguration.GetPartCodeForListItem(nBranch, nPartLevel, nItem)

        If sPartCode <> SystemMivanexConfiguration.LvlPartNosZ(nBranch, nPartLevel) Then
            Call SystemMivanexConfigBackup.SysBackup(nBkupType)

            Call SystemMivanexConfiguration.LvlPartNosSet(nBranch, nPartLevel, sPartCode)

            ' A camera adapter or camera tube change re-finds the camera tube items of its own
            ' branch only. Branch 0 is the first branch, and any other value is the second.
            Select Case nPartLevel
                Case SystemMivanexConfiguration.MIVANEX_LEVEL.LVL1_CAMERA_ADAPTER, SystemMivanexConfiguration.MIVANEX_LEVEL.LVL2_CAMERA_TUBE
                    If nBranch = 0 Then
                        Call SystemMivanexConfiguration.FindCurrSysItemsCTBr1()
                    Else
                        Call SystemMivanexConfiguration.FindCurrSysItemsCTBr2()
                    End If
                    Call UpdateCurrSysData()
                Case SystemMivanexConfiguration.MIVANEX_LEVEL.LVL3_ZOOM_MODULE
                    ' A zoom module change does not re-find camera tube items; it rebuilds the tab
                    ' control instead.
                    Call refreshTabControl()
            End Select

            ' Runs for every level, including after the camera tube case's own UpdateCurrSysData
            ' call.
            Call UpdateCurrSysData()
            Call UpdateResults(False)
            ChangePartLvl = True
        End If
    End Function

    ''' <summary>
    ''' The checkbox state is converted to a Boolean first, so that a snapshot is taken only when
    ''' the stored flag really changes; the control-section visibility and data then follow the new
    ''' flag.
    ''' </summary>
    Private Sub ChangeTunableLensFocusModule(ByVal chkState As System.Windows.Forms.CheckState)
        Dim bState As Boolean = CnvChkStateToBoolean(chkState)

        If SystemMivanexConfiguration.TunableLensFocusModule <> bState Then
            Call SystemMivanexConfigBackup.SysBackup(SystemMivanexConfigBackup.MIVANEX_SYSCONFIG_BACKUP_EVENTS.CHANGE_TUNABLE_LENS_FOCUS_MODULE)
            SystemMivanexConfiguration.TunableLensFocusModule = bState
            Call UpdateCtrlVisCtrl()
            Call UpdateSysCtrl()
            Call UpdateResults(False)
        End If
    End Sub

#End Region

#Region "Change: Camera Tube Clamp"

    ''' <summary>
    ''' The snapshot is taken before the new value is known, so ticking the box to its current state
    ''' still adds an undo step; nBranch indexes the per-branch clamp flag.
    ''' </summary>
    Private Sub ChangeCameraTubeClamp(ByVal chkState As System.Windows.Forms.CheckState, ByVal nBranch As Integer)
        Dim bState As Boolean

        Call SystemMivanexConfigBackup.SysBackup(SystemMivanexConfigBackup.MIVANEX_SYSCONFIG_BACKUP_EVENTS.CHANGE_CAMERA_TUBE_CLAMP)

        bState = CnvChkStateToBoolean(chkState)
        SystemMivanexConfiguration.CameraTubeClamp(nBranch) = bState

        Call UpdateResults(False)
    End Sub

#End Region

#Region "Change: Mirror Cube"

    ''' <summary>
    ''' Backs up unconditionally, then stores the flag and redraws the branch 2 mirror cube checkbox
    ''' from the stored value, so the checkbox matches the configuration.
    ''' </summary>
    Private Sub ChangeMirrorCubeBr2LRCorrection(ByVal nLevel As SystemMivanexConfiguration.MIVANEX_LEVEL, ByVal chkState As System.Windows.Forms.CheckState)
        Dim bState As Boolean

        Call SystemMivanexConfigBackup.SysBackup(SystemMivanexConfigBackup.MIVANEX_SYSCONFIG_BACKUP_EVENTS.CHANGE_MIRROR_CUBE_BR2LR)

        bState = CnvChkStateToBoolean(chkState)
        SystemMivanexConfiguration.MirrorCubeBr2LRCorrection = bState

        Call UpdateChkBoxMirrorCubeBr2LR()
        Call UpdateCurrSysData()
        Call UpdateResults(False)
    End Sub

    ''' <summary>
    ''' Unlike the branch 2 correction, no checkbox is redrawn here; only the current data and the
    ''' results are refreshed.
    ''' </summary>
    Private Sub ChangeMirrorCubeLvl5(ByVal chkState As System.Windows.Forms.CheckState)
        Dim bState As Boolean

        Call SystemMivanexConfigBackup.SysBackup(SystemMivanexConfigBackup.MIVANEX_SYSCONFIG_BACKUP_EVENTS.CHANGE_MIRROR_CUBE_LVL5)

        bState = CnvChkStateToBoolean(chkState)
        SystemMivanexConfiguration.MirrorCubeLvl5Tip = bState

        Call UpdateCurrSysData()
        Call UpdateResults(False)
    End Sub

#End Region

#Region "Change: Sys Light"

    ''' <summary>
    ''' Acts only when the format differs from the stored one. It refreshes the standard parts of
    ''' the given light and then redraws only that light's tab: COAXIAL redraws the coax tab, and
    ''' any other light redraws the ring tab.
    ''' </summary>
    Private Sub ChangeSysLight_Format(ByVal nIndex As SystemMivanexConfiguration.MIVANEX_SYS_LIGHT_SOURCE_FORMAT, ByVal nLight As SystemMivanexConfiguration.MIVANEX_SYS_LIGHT)
        If SystemMivanexConfiguration.SysLightFormat(nLight) <> nIndex Then
            Call SystemMivanexConfigBackup.SysBackup(SystemMivanexConfigBackup.MIVANEX_SYSCONFIG_BACKUP_EVENTS.CHANGE_SYS_LIGHT)

            SystemMivanexConfiguration.SysLightFormat(nLight) = nIndex
            Call SystemMivanexConfiguration.SysLightPartsStandardRefresh(nLight)

            If nLight = SystemMivanexConfiguration.MIVANEX_SYS_LIGHT.COAXIAL Then
                Call refreshTabLightCoax()
            Else
                Call refreshTabLightRing()
            End If

            Call UpdateResults(False)
        End If
    End Sub

    ''' <summary>
    ''' The LED prism option applies to the coax light only, so only the coax standard parts are
    ''' refreshed; it shares the CHANGE_SYS_LIGHT snapshot event with the other light options.
    ''' </summary>
    Private Sub ChangeSysLight_CoaxLEDPrism(ByVal chkState As System.Windows.Forms.CheckState)
        Dim bState As Boolean = CnvChkStateToBoolean(chkState)

        If SystemMivanexConfiguration.SysLightCoaxLEDPrism90 <> bState Then
            Call SystemMivanexConfigBackup.SysBackup(SystemMivanexConfigBackup.MIVANEX_SYSCONFIG_BACKUP_EVENTS.CHANGE_SYS_LIGHT)
            SystemMivanexConfiguration.SysLightCoaxLEDPrism90 = bState
            Call SystemMivanexConfiguration.SysLightPartsStandardRefresh(SystemMivanexConfiguration.MIVANEX_SYS_LIGHT.COAXIAL)
            Call UpdateResults(False)
        End If
    End Sub

    ''' <summary>
    ''' Same pattern as the LED prism option: coax parts only, and a snapshot only when the flag
    ''' changes.
    ''' </summary>
    Private Sub ChangeSysLight_CoaxFiberPolariser(ByVal chkState As System.Windows.Forms.CheckState)
        Dim bState As Boolean = CnvChkStateToBoolean(chkState)

        If SystemMivanexConfiguration.SysLightCoaxFiberPolariser <> bState Then
            Call SystemMivanexConfigBackup.SysBackup(SystemMivanexConfigBackup.MIVANEX_SYSCONFIG_BACKUP_EVENTS.CHANGE_SYS_LIGHT)
            SystemMivanexConfiguration.SysLightCoaxFiberPolariser = bState
            Call SystemMivanexConfiguration.SysLightPartsStandardRefresh(SystemMivanexConfiguration.MIVANEX_SYS_LIGHT.COAXIAL)
            Call UpdateResults(False)
        End If
    End Sub

    ''' <summary>
    ''' Switching to a user-supplied kit does not refresh the standard parts; it only redraws the
    ''' tab of the given light, using the same COAXIAL-or-ring choice as the format change.
    ''' </summary>
    Private Sub ChangeSysLight_UserSupplyKit(ByVal chkState As System.Windows.Forms.CheckState, ByVal nLight As SystemMivanexConfiguration.MIVANEX_SYS_LIGHT)
        Dim bState As Boolean = CnvChkStateToBoolean(chkState)

        If SystemMivanexConfiguration.SysLightUserSuppliedKit(nLight) <> bState Then
            Call SystemMivanexConfigBackup.SysBackup(SystemMivanexConfigBackup.MIVANEX_SYSCONFIG_BACKUP_EVENTS.CHANGE_SYS_LIGHT)

            SystemMivanexConfiguration.SysLightUserSuppliedKit(nLight) = bState

            If nLight = SystemMivanexConfiguration.MIVANEX_SYS_LIGHT.COAXIAL Then
                Call refreshTabLightCoax()
            Else
                Call refreshTabLightRing()
            End If

            Call UpdateResults(False)
        End If
    End Sub

    ''' <summary>
    ''' The list index is cast straight to MIVANEX_SYS_FIBRE_SOURCE, so the list order must match
    ''' the enum order. Index 1 becomes enum value 1.
    ''' </summary>
    Private Sub ChangeSysLight_FiberSource(ByVal nIndex As Integer, ByVal nLight As SystemMivanexConfiguration.MIVANEX_SYS_LIGHT)
        ' The stored enum is compared as an Integer against the list index. For example, a stored
        ' value of 2 with nIndex 2 changes nothing and takes no snapshot.
        If CInt(SystemMivanexConfiguration.SysLightFiberSource(nLight)) <> nIndex Then
            Call SystemMivanexConfigBackup.SysBackup(SystemMivanexConfigBackup.MIVANEX_SYSCONFIG_BACKUP_EVENTS.CHANGE_SYS_LIGHT)
            SystemMivanexConfiguration.SysLightFiberSource(nLight) = CType(nIndex, SystemMivanexConfiguration.MIVANEX_SYS_FIBRE_SOURCE)
            Call SystemMivanexConfiguration.SysLightPartsStandardRefresh(nLight)
            Call UpdateResults(False)
        End If
    End Sub

#End Region

#Region "Change: Sys Ctrl"

    ''' <summary>
    ''' A snapshot is taken only for a different unit, and the control-section visibility is
    ''' refreshed because it depends on the unit chosen.
    ''' </summary>
    Private Sub ChangeSysCtrl_Unit(ByVal nIndex As SystemMivanexConfiguration.MIVANEX_SYS_CTRL_UNIT)
        If SystemMivanexConfiguration.SysCtrlUnit <> nIndex Then
            Call SystemMivanexConfigBackup.SysBackup(SystemMivanexConfigBackup.MIVANEX_SYSCONFIG_BACKUP_EVENTS.CHANGE_SYS_CONTROL)
            SystemMivanexConfiguration.SysCtrlUnit = nIndex
            Call UpdateCtrlVisCtrl()
            Call UpdateResults(False)
        End If
    End Sub

#End Region

End Class
