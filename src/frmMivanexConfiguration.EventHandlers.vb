Partial Public Class frmMivanexConfiguration
  Inherits Form

  Private Sub UpdateCtrlVisCtrl()
    Dim nCtrlUnits As Integer

    nCtrlUnits = SystemMivanexConfiguration.SysCtrlUnitsNos

    ' Zero stepper units means there is nothing to drive, so the controller choices are hidden and
    ' the standard-parts label is blanked.
    If nCtrlUnits > 0 Then
      lblSysCtrlStandard.Visible = True
      lstSysCtrlUnit.Visible = True
      ' The power cord choice only applies to the control unit with power included.
      If SystemMivanexConfiguration.SysCtrlUnit = MIVANEX_SYS_CTRL_UNIT.INC_POWER Then
        lstSysCtrlPowerCord.Visible = True
      Else
        lstSysCtrlPowerCord.Visible = False
      End If

    Else
      'No steppers available
      lblSysCtrlCaption.Text = "No steppers to control"
      lblSysCtrlStandard.Visible = False
      lblSysCtrlStandard.Text = ""
      lstSysCtrlUnit.Visible = False
      lstSysCtrlPowerCord.Visible = False
    End If

  End Sub

  Private Sub UpdateCtrlVisSysLightCoax()
    Dim bFormatVis As Boolean, bLedPrismVis As Boolean, bFibPolVis As Boolean, bFiberSrcVis As Boolean, bEditEnable As Boolean
    Dim bIsSysLightDef As Boolean

    bFormatVis = True
    bLedPrismVis = False
    bFibPolVis = False
    bFiberSrcVis = False
    bIsSysLightDef = True

    'Determine whether user supplied kit can be set (only if the stand is not defined :
    Select Case SystemMivanexConfiguration.ConfigTypeLighting
      ' Coaxial lighting is unavailable with no lighting or ring light only. Its whole panel is
      ' disabled and the user-supplied-kit option is hidden.
      Case MIVANEX_CONFIG_TYPE_LIGHTING.NONE, MIVANEX_CONFIG_TYPE_LIGHTING.RINGLIGHT
        bIsSysLightDef = False
        tabLayPnlSysLightCoax.Enabled = False

      Case Else 'MIVANEX_CONFIG_TYPE_LIGHTING.SINGLE, MIVANEX_CONFIG_TYPE_LIGHTING.DUAL, MIVANEX_CONFIG_TYPE_LIGHTING.JOINTLIGHT
        'Enable Panel
        tabLayPnlSysLightCoax.Enabled = True

    End Select

    'Can be a bit more specific with visibility
    chkSysLight_UserSuppliedKitCoax.Visible = bIsSysLightDef
    lblSysLight_NoteCoax.Visible = bIsSysLightDef

    'Set which components must be visible
    Select Case SystemMivanexConfiguration.SysLightSubset(MIVANEX_SYS_LIGHT.COAXIAL) 'MIVANEX_SYS_LIGHT_SUBSET
      ' The flags start with the format visible and the rest hidden. Each case below sets every
      ' flag it depends on. A subset not listed keeps those defaults.
      Case MIVANEX_SYS_LIGHT_SUBSET.NONE
        bFormatVis = False
        bLedPrismVis = False
        bFibPolVis = False
        bFiberSrcVis = False

      ' Only the two coax subsets occur here (SysLightSubset). Both keep the LED/fibre format
      ' list visible, so the user can switch between them; each shows its own options.
      Case MIVANEX_SYS_LIGHT_SUBSET.RINGLIGHT_FIBER_OBJ
        bLedPrismVis = True
        bFibPolVis = True
        bFiberSrcVis = True

      Case MIVANEX_SYS_LIGHT_SUBSET.COAX_LED
        bFormatVis = True
        bLedPrismVis = True
        bFibPolVis = False
        bFiberSrcVis = False

      Case MIVANEX_SYS_LIGHT_SUBSET.RINGLIGHT_FIBER
        bFormatVis = False
        bLedPrismVis = False
        bFibPolVis = True
        bFiberSrcVis = False

      Case MIVANEX_SYS_LIGHT_SUBSET.RINGLIGHT_LED
        bFormatVis = False
        bLedPrismVis = False
        bFibPolVis = False
        bFiberSrcVis = True

      Case MIVANEX_SYS_LIGHT_SUBSET.COAX_FIBER
        bFormatVis = True
        bLedPrismVis = False
        bFibPolVis = True
        bFiberSrcVis = True


    End Select

    lstSysLight_FormatCoax.Visible = bFormatVis
    chkSysLight_LEDPrismCoax.Visible = bLedPrismVis
    chkSysLight_FiberPolariserCoax.Visible = bFibPolVis
    lstSysLight_FiberSourceCoax.Visible = bFiberSrcVis

    'Set which components must be enabled
    bEditEnable = Not SystemMivanexConfiguration.SysLightUserSuppliedKit(MIVANEX_SYS_LIGHT.COAXIAL)

    lstSysLight_FormatCoax.Enabled = bEditEnable  'Passes to child controls in same panel
    chkSysLight_LEDPrismCoax.Enabled = bEditEnable  'Passes to child controls in same panel
    chkSysLight_FiberPolariserCoax.Enabled = bEditEnable
    lstSysLight_FiberSourceCoax.Enabled = bEditEnable
    lblSysLight_StandardPartsCoax.Enabled = bEditEnable 'Whether it is std etc

  End Sub

  Private Sub UpdateCtrlVisSysLightRing()
    Dim bFormatVis As Boolean, bEditEnable As Boolean, bFiberSrcVis As Boolean
    Dim bIsSysLightDef As Boolean

    bFormatVis = True
    bFiberSrcVis = False
    bIsSysLightDef = True

    'Determine whether user supplied kit can be set (only if the stand is not defined
    Select Case SystemMivanexConfiguration.ConfigTypeLighting
      ' Ring lighting is unavailable with no lighting or coaxial only. Unlike coaxial, ring light
      ' only keeps the ring panel enabled.
      Case MIVANEX_CONFIG_TYPE_LIGHTING.NONE, MIVANEX_CONFIG_TYPE_LIGHTING.COAX
        bIsSysLightDef = False
        tabLayPnlSysLightRing.Enabled = False
      Case Else 'bConfigTypeLighting = MIVANEX_CONFIG_TYPE_LIGHTING.DUAL, MIVANEX_CONFIG_TYPE_LIGHTING.JOINTLIGHT, MIVANEX_CONFIG_TYPE_LIGHTING.Z_MOTION_ONLY
        'Enable Panel
        tabLayPnlSysLightRing.Enabled = True
    End Select

    'Can be a bit more specific with visibility
    chkSysLight_UserSuppliedKitRing.Visible = bIsSysLightDef
    lblSysLight_NoteRing.Visible = bIsSysLightDef

    'Set which components must be visible
    Select Case SystemMivanexConfiguration.SysLightSubset(MIVANEX_SYS_LIGHT.RING)
      Case MIVANEX_SYS_LIGHT_SUBSET.NONE
        bFormatVis = False
        bFiberSrcVis = False

      Case MIVANEX_SYS_LIGHT_SUBSET.RINGLIGHT_FIBER_OBJ
        bFiberSrcVis = True

      ' COAX_LED (never a ring subset) and RINGLIGHT_LED set nothing, so they show the format
      ' list and hide the fibre source list.
      Case MIVANEX_SYS_LIGHT_SUBSET.COAX_LED

      Case MIVANEX_SYS_LIGHT_SUBSET.RINGLIGHT_FIBER
        bFiberSrcVis = True

      Case MIVANEX_SYS_LIGHT_SUBSET.RINGLIGHT_LED

      Case MIVANEX_SYS_LIGHT_SUBSET.COAX_FIBER
        bFormatVis = False
        bFiberSrcVis = True
    End Select

    lstSysLight_FormatRing.Visible = bFormatVis
    lstSysLight_FiberSourceRing.Visible = bFiberSrcVis

    'Set which components must be enabled
    bEditEnable = Not SystemMivanexConfiguration.SysLightUserSuppliedKit(MIVANEX_SYS_LIGHT.RING)
    lstSysLight_FormatRing.Enabled = bEditEnable Or Not SystemMivanexConfiguration.SysLightUserSuppliedKit(MIVANEX_SYS_LIGHT.RING) 'Passes to child controls in same panel
    lstSysLight_FiberSourceRing.Enabled = bEditEnable Or Not SystemMivanexConfiguration.SysLightUserSuppliedKit(MIVANEX_SYS_LIGHT.RING) 'Passes to child controls in same panel
    lblSysLight_StandardPartsRing.Enabled = bEditEnable  'Whether it is std etc

  End Sub

  ''' <summary>
  ''' Shows or hides the second column of a two-column table layout by resizing it rather than
  ''' changing visibility. Shown gives a 50/50 split. Hidden gives column 0 the full width.
  ''' </summary>
  Private Sub UpdateCtrlVisTabPnlLay(tabLayPnl As TableLayoutPanel, bShowCol1 As Boolean)
    With tabLayPnl
      If bShowCol1 = True Then
        'Normal widths
        'Set column s
        .ColumnStyles(0).Width = 50
        With .ColumnStyles(1)
          ' Column 1 is switched back to percent, because the hide branch leaves it absolute.
          .SizeType = SizeType.Percent
          .Width = 50
        End With
      Else
        'Widen to 100%
        'Set column s
        .ColumnStyles(0).Width = 100
        With .ColumnStyles(1)
          ' Column 1 is hidden by making it absolute with zero width. A percent width of 0 would
          ' still take part in the percent split.
          .SizeType = SizeType.Absolute
          .Width = 0
        End With
      End If
    End With
  End Sub

  Private Sub UpdateCaption()
    'Caption of this form is handled automatically

  End Sub


  Private Sub UpdateToolbar()
    Dim nCount As Integer

    'Enable/disable buttons in the toolbar

    'Undo
    nCount = SystemMivanexConfigBackup.CountInUndo
    If nCount = 0 Then
      'No more items can be undone
      tlbbuUndo.Enabled = False
    Else
      'Items can be undone
      With tlbbuUndo
        .Enabled = True
        .ToolTipText = SystemMivanexConfigBackup.ToolTipForUndo
      End With
    End If

    'Redo
    nCount = SystemMivanexConfigBackup.CountInRedo
    If nCount = 0 Then
      'No more items can be redone
      tlbbuRedo.Enabled = False
    Else
      'Items can be redone
      With tlbbuRedo
        .Enabled = True
        .ToolTipText = SystemMivanexConfigBackup.ToolTipForRedo
      End With
    End If
  End Sub


  'Updates the caption, toolbar and any other outputs to match the current system configuration
  Private Sub UpdateResults(Optional ByVal bGraphicsOnly As Boolean = False)

    If Not bGraphicsOnly Then
      'Updates the caption
      UpdateCaption()
      'Update the toolbar
      UpdateToolbar()
      'Update Results Grid
      UpdateResGrid()

    End If

    'Draw the diagram
    Mivanex_DrawSystem(mlSystem, picDrawing, m_BitmapPartsDrg)

  End Sub

  Private Sub frmMivanexConfiguration_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
    Dim c As New CSApplication
    ' The form position is stored before the history is cleared. This does not depend on the
    ' configuration.
    c.FormPosnSave(Me, False, 0)

    'Save the default tab of the main tab control
    TabSelectionINISave()

    'Clear backup
    SystemMivanexConfigBackup.SysBackupClearAll()

  End Sub

  Private Sub frmMivanexConfiguration_Load(sender As Object, e As EventArgs) Handles MyBase.Load
    Dim ctApp As New CSApplication

    'Set the position and size
    ctApp.FormPosnGet(Me, False)

    ' The form takes the main window's icon.
    Icon = frmMain.Icon

    'Needto ensure no undefned events are fired by the components being initialised
    SMMivanexSet(1)

    'do this once so that the form is updated with the initialisation
    ChangeAfterInitialSetup()

    'enable events
    SMMivanexSet(0)

  End Sub

  Private Sub frmMivanexConfiguration_Resize(sender As Object, e As EventArgs) Handles Me.Resize

  End Sub


  Private Sub lstConfigTypeLayout_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstConfigTypeLayout.SelectedIndexChanged
    'Prevent undefined events from being fired in this control
    If SMMivanexGet() = 1 Then Exit Sub
    ' Every handler follows the same guard. The flag is raised before the change so that list and
    ' checkbox updates made while the form is refreshed raise events that return at once instead
    ' of recursing. It is lowered afterwards so the next user action gets through.
    SMMivanexSet(1)

    ChangeConfigTypeLayout(lstConfigTypeLayout.SelectedIndex)

    SMMivanexSet(0)
  End Sub

  Private Sub lstConfigTypeZM_Br1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstConfigTypeZM_Br1.SelectedIndexChanged
    'Prevent undefined events from being fired in this control
    If SMMivanexGet() = 1 Then Exit Sub
    SMMivanexSet(1)

    ' The second argument picks the branch: 0 for branch 1 and 1 for branch 2. The same mapping is
    ' used by every Br1/Br2 handler below.
    ChangeConfigTypeZoom(lstConfigTypeZM_Br1.SelectedIndex, 0)

    SMMivanexSet(0)
  End Sub

  Private Sub lstConfigTypeZM_Br2_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstConfigTypeZM_Br2.SelectedIndexChanged
    'Prevent undefined events from being fired in this control
    If SMMivanexGet() = 1 Then Exit Sub
    SMMivanexSet(1)

    ChangeConfigTypeZoom(lstConfigTypeZM_Br2.SelectedIndex, 1)

    SMMivanexSet(0)
  End Sub

  Private Sub lstConfigTypeAnalysis_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstConfigTypeAnalysis.SelectedIndexChanged
    'Prevent undefined events from being fired in this control
    If SMMivanexGet() = 1 Then Exit Sub
    SMMivanexSet(1)

    ChangeConfigTypeAnalysis(lstConfigTypeAnalysis.SelectedIndex)

    SMMivanexSet(0)
  End Sub

  Private Sub lstConfigTypeLighting_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstConfigTypeLighting.SelectedIndexChanged
    'Prevent undefined events from being fired in this control
    If SMMivanexGet() = 1 Then Exit Sub
    SMMivanexSet(1)

    ChangeConfigTypeLighting(lstConfigTypeLighting.SelectedIndex)

    SMMivanexSet(0)
  End Sub

  Private Sub lstLvl1CA_TypesBr1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstLvl1CA_TypesBr1.SelectedIndexChanged
    'Prevent undefined events from being fired in this control
    If SMMivanexGet() = 1 Then Exit Sub
    SMMivanexSet(1)

    ChangePartLvl1CA(lstLvl1CA_TypesBr1.SelectedIndex, 0)

    SMMivanexSet(0)
  End Sub

  Private Sub lstLvl1CA_TypesBr2_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstLvl1CA_TypesBr2.SelectedIndexChanged
    'Prevent undefined events from being fired in this control
    If SMMivanexGet() = 1 Then Exit Sub
    SMMivanexSet(1)

    ChangePartLvl1CA(lstLvl1CA_TypesBr2.SelectedIndex, 1)

    SMMivanexSet(0)
  End Sub

  Private Sub lstLvl2CT_TypesBr1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstLvl2CT_TypesBr1.SelectedIndexChanged
    'Prevent undefined events from being fired in this control
    If SMMivanexGet() = 1 Then Exit Sub
    SMMivanexSet(1)

    ChangePartLvl2CT(lstLvl2CT_TypesBr1.SelectedIndex, 0)

    SMMivanexSet(0)

  End Sub

  Private Sub lstLvl2CT_TypesBr2_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstLvl2CT_TypesBr2.SelectedIndexChanged
    'Prevent undefined events from being fired in this control
    If SMMivanexGet() = 1 Then Exit Sub
    SMMivanexSet(1)

    ChangePartLvl2CT(lstLvl2CT_TypesBr2.SelectedIndex, 1)

    SMMivanexSet(0)

  End Sub

  Private Sub chkLvl2CT_ClampBr1_CheckedChanged(sender As Object, e As EventArgs) Handles chkLvl2CT_ClampBr1.CheckedChanged
    'Prevent undefined events from being fired in this control
    If SMMivanexGet() = 1 Then Exit Sub
    SMMivanexSet(1)

    ChangeCameraTubeClamp(chkLvl2CT_ClampBr1.CheckState, 0)

    SMMivanexSet(0)

  End Sub

  Private Sub chkLvl2CT_ClampBr2_CheckedChanged(sender As Object, e As EventArgs) Handles chkLvl2CT_ClampBr2.CheckedChanged
    'Prevent undefined events from being fired in this control
    If SMMivanexGet() = 1 Then Exit Sub
    SMMivanexSet(1)

    ChangeCameraTubeClamp(chkLvl2CT_ClampBr2.CheckState, 1)

    SMMivanexSet(0)

  End Sub

  Private Sub lblLvl2CT_AccessBr1_Click(sender As Object, e As EventArgs) Handles lblLvl2CT_AccessBr1.Click
    'Prevent undefined events from being fired in this control
    If SMMivanexGet() = 1 Then Exit Sub
    SMMivanexSet(1)

    ' The clicked label is passed in along with the branch, level and accessory list.
    ChangeAccessories(0, MIVANEX_LEVEL.LVL2_CAMERA_TUBE, MIVANEX_ACCESS_LIST.LVL2CT_SPL_ABOVE, lblLvl2CT_AccessBr1)

    SMMivanexSet(0)

  End Sub

  Private Sub lblLvl2CT_AccessBr2_Click(sender As Object, e As EventArgs) Handles lblLvl2CT_AccessBr2.Click
    'Prevent undefined events from being fired in this control
    If SMMivanexGet() = 1 Then Exit Sub
    SMMivanexSet(1)

    ChangeAccessories(1, MIVANEX_LEVEL.LVL2_CAMERA_TUBE, MIVANEX_ACCESS_LIST.LVL2CT_SPL_ABOVE, lblLvl2CT_AccessBr2)

    SMMivanexSet(0)

  End Sub

  Private Sub chkLvl2CT_AccessMirrorCubeLR_CheckedChanged(sender As Object, e As EventArgs) Handles chkLvl2CT_AccessMirrorCubeLR.CheckedChanged
    'Prevent undefined events from being fired in this control
    If SMMivanexGet() = 1 Then Exit Sub
    SMMivanexSet(1)

    ' The correction is set from CheckState, so an indeterminate checkbox is passed through as it
    ' is.
    ChangeMirrorCubeBr2LRCorrection(MIVANEX_LEVEL.LVL2_CAMERA_TUBE, chkLvl2CT_AccessMirrorCubeLR.CheckState)

    SMMivanexSet(0)

  End Sub

  Private Sub lblLvl2CT_AccessBrJoint_Click(sender As Object, e As EventArgs) Handles lblLvl2CT_AccessBrJoint.Click
    'Prevent undefined events from being fired in this control
    If SMMivanexGet() = 1 Then Exit Sub
    SMMivanexSet(1)

    ' The joint accessory is passed branch 0, with the list for below the splitter instead of
    ' above it.
    ChangeAccessories(0, MIVANEX_LEVEL.LVL2_CAMERA_TUBE, MIVANEX_ACCESS_LIST.LVL2CT_SPL_BELOW, lblLvl2CT_AccessBrJoint)

    SMMivanexSet(0)

  End Sub

  Private Sub lstLvl3ZM_TypesBr1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstLvl3ZM_TypesBr1.SelectedIndexChanged
    'Prevent undefined events from being fired in this control
    If SMMivanexGet() = 1 Then Exit Sub
    SMMivanexSet(1)

    ChangePartLvl3ZM(lstLvl3ZM_TypesBr1.SelectedIndex, 0)

    SMMivanexSet(0)

  End Sub

  Private Sub lstLvl3ZM_TypesBr2_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstLvl3ZM_TypesBr2.SelectedIndexChanged
    'Prevent undefined events from being fired in this control
    If SMMivanexGet() = 1 Then Exit Sub
    SMMivanexSet(1)

    ChangePartLvl3ZM(lstLvl3ZM_TypesBr2.SelectedIndex, 1)

    SMMivanexSet(0)

  End Sub

  Private Sub lblLvl3ZM_AccessBr1_Click(sender As Object, e As EventArgs) Handles lblLvl3ZM_AccessBr1.Click
    'Prevent undefined events from being fired in this control
    If SMMivanexGet() = 1 Then Exit Sub
    SMMivanexSet(1)

    ChangeAccessories(0, MIVANEX_LEVEL.LVL3_ZOOM_MODULE, MIVANEX_ACCESS_LIST.LVL3ZM_SPL_ABOVE, lblLvl3ZM_AccessBr1)

    SMMivanexSet(0)

  End Sub

  Private Sub lblLvl3ZM_AccessBr2_Click(sender As Object, e As EventArgs) Handles lblLvl3ZM_AccessBr2.Click
    'Prevent undefined events from being fired in this control
    If SMMivanexGet() = 1 Then Exit Sub
    SMMivanexSet(1)

    ChangeAccessories(1, MIVANEX_LEVEL.LVL3_ZOOM_MODULE, MIVANEX_ACCESS_LIST.LVL3ZM_SPL_ABOVE, lblLvl3ZM_AccessBr2)

    SMMivanexSet(0)

  End Sub

  Private Sub chkLvl3ZM_AccessMirrorCubeLR_CheckedChanged(sender As Object, e As EventArgs) Handles chkLvl3ZM_AccessMirrorCubeLR.CheckedChanged
    'Prevent undefined events from being fired in this control
    If SMMivanexGet() = 1 Then Exit Sub
    SMMivanexSet(1)

    ChangeMirrorCubeBr2LRCorrection(MIVANEX_LEVEL.LVL3_ZOOM_MODULE, chkLvl3ZM_AccessMirrorCubeLR.CheckState)

    SMMivanexSet(0)

  End Sub

  Private Sub lblLvl3ZM_AccessBrJoint_Click(sender As Object, e As EventArgs) Handles lblLvl3ZM_AccessBrJoint.Click
    'Prevent undefined events from being fired in this control
    If SMMivanexGet() = 1 Then Exit Sub
    SMMivanexSet(1)

    ' As at the camera tube level, the joint accessory uses branch 0 and the list for below the
    ' splitter.
    ChangeAccessories(0, MIVANEX_LEVEL.LVL3_ZOOM_MODULE, MIVANEX_ACCESS_LIST.LVL3ZM_SPL_BELOW, lblLvl3ZM_AccessBrJoint)

    SMMivanexSet(0)

  End Sub

  Private Sub chkLvl4LF_TunableLensFocusModule_CheckedChanged(sender As Object, e As EventArgs) Handles chkLvl4LF_TunableLensFocusModule.CheckedChanged
    'Prevent undefined events from being fired in this control
    If SMMivanexGet() = 1 Then Exit Sub
    SMMivanexSet(1)

    ChangeTunableLensFocusModule(chkLvl4LF_TunableLensFocusModule.CheckState)

    SMMivanexSet(0)

  End Sub

  Private Sub comLvl4LF_TunableLensFocusModule_Click(sender As Object, e As EventArgs) Handles comLvl4LF_TunableLensFocusModule.Click
    Lenses.LensPDFLoad("35-03-50-000 OUTLINE", "Mivanex brochure for the tunable lens focus module PDF:")
  End Sub

  Private Sub lstLvl4LF_Types_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstLvl4LF_Types.SelectedIndexChanged
    'Prevent undefined events from being fired in this control
    If SMMivanexGet() = 1 Then Exit Sub
    SMMivanexSet(1)

    ChangePartLvl4LF(lstLvl4LF_Types.SelectedIndex)

    SMMivanexSet(0)

  End Sub

  Private Sub lblLvl4LF_Access_Click(sender As Object, e As EventArgs) Handles lblLvl4LF_Access.Click
    'Prevent undefined events from being fired in this control
    If SMMivanexGet() = 1 Then Exit Sub
    SMMivanexSet(1)

    ChangeAccessories(0, MIVANEX_LEVEL.LVL4_LOWER_MODULE, MIVANEX_ACCESS_LIST.LVL4LW, lblLvl4LF_Access)

    SMMivanexSet(0)

  End Sub

  Private Sub lstLvl5LL_Types_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstLvl5LL_Types.SelectedIndexChanged

  End Sub

  Private Sub lblLvl5LL_Access_Click(sender As Object, e As EventArgs) Handles lblLvl5LL_Access.Click
    'Prevent undefined events from being fired in this control
    If SMMivanexGet() = 1 Then Exit Sub
    SMMivanexSet(1)

    ChangeAccessories(0, MIVANEX_LEVEL.LVL5_LOWER_LENS, MIVANEX_ACCESS_LIST.LVL5LL, lblLvl5LL_Access)

    SMMivanexSet(0)
  End Sub

  Private Sub chkLvl5LL_MirrorCube_CheckedChanged(sender As Object, e As EventArgs) Handles chkLvl5LL_MirrorCube.CheckedChanged
    'Prevent undefined events from being fired in this control
    If SMMivanexGet() = 1 Then Exit Sub
    SMMivanexSet(1)

    ChangeMirrorCubeLvl5(chkLvl5LL_MirrorCube.CheckState)

    SMMivanexSet(0)
  End Sub

  Private Sub tlbbuViewPDF_Click(sender As Object, e As EventArgs) Handles tlbbuViewPDF.Click
    Lenses.LensPDFLoad("2016_07_Mivanex FUSION SpecGde_w Mini Tubes_Update_FINAL_ED2_REV4", 5, "Mivanex brochure PDF:")
  End Sub

  Private Sub tlbbuClose_Click(sender As Object, e As EventArgs) Handles tlbbuClose.Click
    Me.Close()
  End Sub

  Private Sub tlbbuPrint_Click(sender As Object, e As EventArgs) Handles tlbbuPrint.Click
    frmMain.Do01Print(False)
  End Sub

  Private Sub tlbbuQuote_Click(sender As Object, e As EventArgs) Handles tlbbuQuote.Click
    frmMain.EmailRFQ(False)
  End Sub

  Private Sub tlbbuExcel_Click(sender As Object, e As EventArgs) Handles tlbbuExcel.Click
    ' The export takes the parts grid as shown, with the current currency symbol and whether costs
    ' are included.
    ExportDataGridViewToExcel_Mivanex(grdPartsList, GetCurrSymbMivanex, HasCostsMivanex)
  End Sub

  Private Sub tlbbuUndo_Click(sender As Object, e As EventArgs) Handles tlbbuUndo.Click
    'Prevent undefined events from being fired in this control
    If SMMivanexGet() = 1 Then Exit Sub
    SMMivanexSet(1)

    ' Undo reloads controls from the history, so the guard keeps those reloads from being recorded
    ' as new changes.
    ChangeByUndo()

    SMMivanexSet(0)

  End Sub

  Private Sub tlbbuRedo_Click(sender As Object, e As EventArgs) Handles tlbbuRedo.Click
    'Prevent undefined events from being fired in this control
    If SMMivanexGet() = 1 Then Exit Sub
    SMMivanexSet(1)

    ChangeByRedo()

    SMMivanexSet(0)

  End Sub

  Private Sub tlbbuNewConfig_Click(sender As Object, e As EventArgs) Handles tlbbuNewConfig.Click
    'Prevent undefined events from being fired in this control
    If SMMivanexGet() = 1 Then Exit Sub
    SMMivanexSet(1)

    ' Starting a new configuration goes through the same guard, so the control resets it causes do
    ' not each start their own change.
    ChangeByNewConfig()

    SMMivanexSet(0)

  End Sub

  Private Sub grdPartsList_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles grdPartsList.CellClick
    'If a 3D model is clicked download it

    Dim nModelnos() As Models3DMultiple.Model3DInfo

    Dim strFilename As String, strDialogBoxText As String, rtn As Boolean
    Dim nRowNo As Integer, nColNo As RES_COLS_MIVANEX

    strDialogBoxText = ""
    ' Index 2 of the returned local paths is used as the download target for every model.
    strFilename = Model3DFilePathLocal()(2)

    With grdPartsList
      'get the selected row
      nRowNo = .CurrentCell.RowIndex
      nRowNo = .CurrentCell.RowIndex
      nColNo = .CurrentCell.ColumnIndex

      ' Any row but the last is a single part. The last row acts as the "all parts" row, so
      ' clicking its solid-model cell offers every model at once.
      If nRowNo < .RowCount - 1 Then
        'must be cell in the one row
        Select Case nColNo
          Case RES_COLS_MIVANEX.RC9_SOLIDMODEL
            'if a solid model is clicked, select that one to download
            strDialogBoxText = .CurrentCell.Tag
            nModelnos = Model3DGetSingleMivanex(strDialogBoxText)

            Model3DDownloadDialog(Model3DFilePathRemoteMivanex, strFilename, enFile3DFamily.f2_MIVANEX, "", nModelnos, " for Mivanex system")

        End Select


      Else
        'clicked an area in the last row
        Select Case nColNo
          Case RES_COLS_MIVANEX.RC9_SOLIDMODEL
            'if a solid model is clicked, select all these to download
            nModelnos = Model3DGetAllMivanex()
            Model3DDownloadDialog(Model3DFilePathRemoteMivanex, strFilename, enFile3DFamily.f2_MIVANEX, "", nModelnos, " for Mivanex system")

        End Select


      End If

    End With

  End Sub

  Private Sub grdPartsList_SelectionChanged(sender As Object, e As EventArgs) Handles grdPartsList.SelectionChanged
    'Clear selection so that user cannot access any other cell

    grdPartsList.ClearSelection()

  End Sub


  Private Sub picDrawing_MouseUp(sender As Object, e As MouseEventArgs) Handles picDrawing.MouseUp
    Dim bRefreshDrawing As Boolean

    'Allow the user to check a button on the screen
    'Activate on left button up
    If e.Button = System.Windows.Forms.MouseButtons.Right Then Exit Sub

    ' Returns True when a clickable area on the diagram was hit and the drawing must change.
    bRefreshDrawing = SystemMivanexConfiguration.DiagHitCheckButton(e.X, e.Y)

    'Update calculations
    If bRefreshDrawing = True Then UpdateResults(True)

  End Sub

  Private Sub picDrawing_Resize(sender As Object, e As EventArgs) Handles picDrawing.Resize


  End Sub

  Private Sub picDrawing_SizeChanged(sender As Object, e As EventArgs) Handles picDrawing.SizeChanged
    ' The diagram is redrawn at the new picture size, with no change to the configuration.
    UpdateResults(True)
  End Sub

  Private Sub lstSysLight_FormatCoax_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstSysLight_FormatCoax.SelectedIndexChanged
    'Prevent undefined events from being fired in this control
    If SMMivanexGet() = 1 Then Exit Sub
    SMMivanexSet(1)

    With lstSysLight_FormatCoax
      ' The list order must match these cases: index 0 is LED and index 1 is halogen fibre. Any
      ' other index, such as -1 when the list is cleared, changes nothing.
      Select Case .SelectedIndex
        Case 0 'MIVANEX_SYS_LIGHT_SOURCE_FORMAT.LED
          ChangeSysLight_Format(MIVANEX_SYS_LIGHT_SOURCE_FORMAT.LED, MIVANEX_SYS_LIGHT.COAXIAL)

        Case 1 'MIVANEX_SYS_LIGHT_SOURCE_FORMAT.FIBRE_OPTIC
          ChangeSysLight_Format(MIVANEX_SYS_LIGHT_SOURCE_FORMAT.HALOGEN_FIBER, MIVANEX_SYS_LIGHT.COAXIAL)

      End Select
    End With

    SMMivanexSet(0)

  End Sub

  Private Sub lstSysLight_FormatRing_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstSysLight_FormatRing.SelectedIndexChanged
    'Prevent undefined events from being fired in this control
    If SMMivanexGet() = 1 Then Exit Sub
    SMMivanexSet(1)

    With lstSysLight_FormatRing
      ' The list order is the same as the coaxial format list: index 0 is LED and index 1 is
      ' halogen fibre.
      Select Case .SelectedIndex
        Case 0 'MIVANEX_SYS_LIGHT_SOURCE_FORMAT.LED
          ChangeSysLight_Format(MIVANEX_SYS_LIGHT_SOURCE_FORMAT.LED, MIVANEX_SYS_LIGHT.RING)

        Case 1 'MIVANEX_SYS_LIGHT_SOURCE_FORMAT.FIBRE_OPTIC
          ChangeSysLight_Format(MIVANEX_SYS_LIGHT_SOURCE_FORMAT.HALOGEN_FIBER, MIVANEX_SYS_LIGHT.RING)

      End Select
    End With

    SMMivanexSet(0)

  End Sub

  Private Sub chkSysLight_LEDPrismCoax_CheckedChanged(sender As Object, e As EventArgs) Handles chkSysLight_LEDPrismCoax.CheckedChanged
    'Prevent undefined events from being fired in this control
    If SMMivanexGet() = 1 Then Exit Sub
    SMMivanexSet(1)

    ChangeSysLight_CoaxLEDPrism(chkSysLight_LEDPrismCoax.CheckState)

    SMMivanexSet(0)

  End Sub

  Private Sub chkSysLight_FiberPolariserCoax_CheckedChanged(sender As Object, e As EventArgs) Handles chkSysLight_FiberPolariserCoax.CheckedChanged
    'Prevent undefined events from being fired in this control
    If SMMivanexGet() = 1 Then Exit Sub
    SMMivanexSet(1)

    ChangeSysLight_CoaxFiberPolariser(chkSysLight_FiberPolariserCoax.CheckState)

    SMMivanexSet(0)

  End Sub

  Private Sub chkSysLight_UserSuppliedKitCoax_CheckedChanged(sender As Object, e As EventArgs) Handles chkSysLight_UserSuppliedKitCoax.CheckedChanged
    'Prevent undefined events from being fired in this control
    If SMMivanexGet() = 1 Then Exit Sub
    SMMivanexSet(1)

    ChangeSysLight_UserSupplyKit(chkSysLight_UserSuppliedKitCoax.CheckState, MIVANEX_SYS_LIGHT.COAXIAL)

    SMMivanexSet(0)

  End Sub

  Private Sub chkSysLight_UserSuppliedKitRing_CheckedChanged(sender As Object, e As EventArgs) Handles chkSysLight_UserSuppliedKitRing.CheckedChanged
    'Prevent undefined events from being fired in this control
    If SMMivanexGet() = 1 Then Exit Sub
    SMMivanexSet(1)

    ChangeSysLight_UserSupplyKit(chkSysLight_UserSuppliedKitRing.CheckState, MIVANEX_SYS_LIGHT.RING)

    SMMivanexSet(0)

  End Sub

  Private Sub lstSysLight_FiberSourceCoax_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstSysLight_FiberSourceCoax.SelectedIndexChanged
    'Prevent undefined events from being fired in this control
    If SMMivanexGet() = 1 Then Exit Sub
    SMMivanexSet(1)

    ChangeSysLight_FiberSource(lstSysLight_FiberSourceCoax.SelectedIndex, MIVANEX_SYS_LIGHT.COAXIAL)

    SMMivanexSet(0)

  End Sub

  Private Sub lstSysLight_FiberSourceRing_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstSysLight_FiberSourceRing.SelectedIndexChanged
    'Prevent undefined events from being fired in this control
    If SMMivanexGet() = 1 Then Exit Sub
    SMMivanexSet(1)

    ChangeSysLight_FiberSource(lstSysLight_FiberSourceRing.SelectedIndex, MIVANEX_SYS_LIGHT.RING)

    SMMivanexSet(0)

  End Sub

  Private Sub lstSysCtrlUnit_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstSysCtrlUnit.SelectedIndexChanged
    'Prevent undefined events from being fired in this control
    If SMMivanexGet() = 1 Then Exit Sub
    SMMivanexSet(1)

    ChangeSysCtrl_Unit(lstSysCtrlUnit.SelectedIndex)

    SMMivanexSet(0)

  End Sub

  Private Sub lstSysCtrlPowerCord_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstSysCtrlPowerCord.SelectedIndexChanged
    'Prevent undefined events from being fired in this control
    If SMMivanexGet() = 1 Then Exit Sub
    SMMivanexSet(1)

    ChangeSysCtrl_PowerCoord(lstSysCtrlPowerCord.SelectedIndex)

    SMMivanexSet(0)

  End Sub


  Private Sub lstSysCtrlUnit_Zoom_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstSysCtrlUnit_Zoom.SelectedIndexChanged

  End Sub

End Class
