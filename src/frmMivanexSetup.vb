Option Explicit On

Imports ValteLix.ValteLixConsts
Imports ValteLix.SystemMivanexConfiguration

Public Class frmMivanexSetup

    Private mbDuringLoad As Boolean = False
    Private mbUpdate As Boolean = False

    ''' <summary>
    ''' This is a copy taken in Display. It is refreshed only after the limits dialog is accepted.
    ''' </summary>
    Private mtAfocalLimits As PlotMagFWDAfocal.AfocalConstraints

    Private m_BitmapPartsDrg As Bitmap
    Private m_BitmapVignet As Bitmap

    ''' <summary>
    ''' Sentinel returned through Display when no system was accepted.
    ''' </summary>
    Private Const NO_SEL As Integer = -2
    Private mnMivanexLens As Integer = NO_SEL

    'Mivanex lens combination selection spreadsheet structure
    Private Const UNIT_COL_OFFSET As Integer = 1    'first column left blank

    'State Machine
    Private mnState As Short = 0

    Private mbFirstSetup As Boolean = True

    Private mbShowStandardSensors As Boolean = False

    Private msFWDTarg As Single
    Private msMagTarg As Single

    'Tabbed dialog
    Private Const TAB_LISTS As Integer = 0
    ''' <summary>
    ''' These values match the order tabPageLists and tabPageChart are added to tabSelections.
    ''' </summary>
    Private Const TAB_CHART As Integer = 1

    'StateMachine
    Private Function SMMivanexGet() As Short
        SMMivanexGet = mnState
    End Function
    ''' <summary>
    ''' State 1 marks the form as busy and shows the wait cursor. Every event handler returns at
    ''' once while the state is 1. Setting SelectedIndex, CheckState or CurrentCell from code raises
    ''' the control's event, and this guard stops those events from writing back into SystemMivanex or
    ''' starting a second refresh. Any new handler must start with the same check and end with
    ''' SMMivanexSet(0).
    ''' </summary>
    Private Sub SMMivanexSet(ByRef nState As Short)
        mnState = nState
        If mnState = 1 Then
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        Else
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        End If
    End Sub

    ''' <summary>
    ''' Shows the form modally. nMivanexLens receives SelSysSeqNos after OK and NO_SEL after Cancel.
    ''' Any close other than OK returns False.
    ''' </summary>
    Public Function Display(ByRef nMivanexLens As Integer) As Boolean

        ' This must be set before ShowDialog so that Load's ShowHidePanels moves the tabs. Load
        ' clears it.
        mbDuringLoad = True

        'Coupling between main form and mivanex setup
        mtAfocalLimits = PlotMagFWDAfocal.LimValues

        Me.ShowDialog()

        nMivanexLens = mnMivanexLens
        Display = mbUpdate

    End Function

    ''' <summary>
    ''' nHitItem indexes the results of the last PlotHitCheckSystems call. Each class is set before
    ''' its row or column index, because the lists and the grid are filled per class. Reversing that
    ''' order would apply the index to the old class's list.
    ''' </summary>
    Private Sub ChangeCurrSelViaGraph(ByVal nHitItem As Integer)

        Dim nRow As Integer
        Dim nCol As Integer
        Dim nTypeRowCamTube As SystemMivanex.MIVANEX_SETUP_TYPE_ROW_CAM_TUBE
        Dim nTypeColLensLower As SystemMivanex.MIVANEX_SETUP_TYPE_COL_LENS_LOWER
        Dim szMivanexCTLow As String = ""

        ' The lists and grid are resynced below, and this busy state stops their change events
        ' from feeding back.
        Me.SMMivanexSet(1)

        'Get parts for current selected item from graph
        PlotMagFWDAfocal.PlotHitCheckResItemParts(nHitItem, szMivanexCTLow, nRow, nTypeRowCamTube, nCol, nTypeColLensLower)

        'Sync Row Cam Tube class list object
        SystemMivanex.TypeRowCamTubeSet(nTypeRowCamTube)
        Me.SyncListCameraTubeClass()
        'Sync row cam tube (list object)
        SystemMivanex.SelCompRowCTSet(nRow)
        Me.SetupCTList()

        'Sync column Lens Lower class list object
        SystemMivanex.TypeColLensLowerSet(nTypeColLensLower)
        Me.SyncListLowerLensClass()
        'Sync column lens lower (list object)
        SystemMivanex.SelCompColLLSet(nCol)
        Me.SetupLLList()

        'Update display
        Me.ShowChartCaption()
        Me.SetupFillDataGrid()
        Me.ShowCurrSysData()
        Me.SyncGrdSelection()

        Me.SMMivanexSet(0)

    End Sub

    ''' <summary>
    ''' The lens grid fills the chart tab from below the options panel, or from the panel's top when
    ''' it is hidden. With the designer sizes (tab 313, panel top 47, height 85), the grid runs 132
    ''' to 313 when shown and 47 to 313 when hidden.
    ''' </summary>
    Private Sub ShowHidePanels()

        Dim nHeight As Integer
        Dim nHeightForm As Integer
        Dim nHeightShow As Integer
        Dim nTopGrid As Integer

        'If first time through then shift tabbed dialog to bottom of form
        If mbDuringLoad Then
            Dim nTabHead As Integer

            'Shift tabs to bottom
            nTabHead = tabSelections.ItemSize.Height + 6
            With tabSelections
                .Top = Me.pnlOptionsGen.Height - tabSelections.ItemSize.Height - 6
                ' Height is added to, not assigned, so this block must run only once per load.
                ' mbDuringLoad guards it.
                .Height += nTabHead
            End With

            pnlOptionsGen.BringToFront()

        End If

        'All work out bottom for grid
        nHeightForm = tabPageChart.Height
        nHeightShow = pnlOptionsChart.Height
        nTopGrid = pnlOptionsChart.Top

        If ShowHideOptionsGet() Then
            pnlOptionsChart.Visible = True
            nTopGrid = pnlOptionsChart.Top + nHeightShow
        Else
            pnlOptionsChart.Visible = False
            nTopGrid = pnlOptionsChart.Top
        End If

        nHeight = nHeightForm - nTopGrid

        'Set grid top & bottom
        With Me.grdLensCombo
            .Top = nTopGrid
            .Height = nHeight
        End With

    End Sub

    ''' <summary>
    ''' Called while busy, so setting these controls does not write back into SystemMivanex.
    ''' </summary>
    Private Sub SyncLensLists()

        'Sync camera tube class list
        SyncListCameraTubeClass()

        'Sync lower lens class list
        SyncListLowerLensClass()

        'Sync grid display zoom list
        Me.lstGridDisplayZoomType.SelectedIndex = CInt(ConfigTypeMagGet())

        'Grid spreadsheet display options
        SyncChkBox(SystemMivanex.MIVANEX_SETUP_DISPLAY_DATA.A01_PARTNOS, chkDispA01)
        SyncChkBox(SystemMivanex.MIVANEX_SETUP_DISPLAY_DATA.A02_WD, chkDispA02)
        SyncChkBox(SystemMivanex.MIVANEX_SETUP_DISPLAY_DATA.A03_EFL, chkDispA03)
        SyncChkBox(SystemMivanex.MIVANEX_SETUP_DISPLAY_DATA.A04_MAX_FOV_OBJ, chkDispA04)
        SyncChkBox(SystemMivanex.MIVANEX_SETUP_DISPLAY_DATA.A05_MAX_FOV_OBJ_COAX, chkDispA05)

        SyncChkBox(SystemMivanex.MIVANEX_SETUP_DISPLAY_DATA.B01_NA, chkDispB01)
        SyncChkBox(SystemMivanex.MIVANEX_SETUP_DISPLAY_DATA.B02_RES, chkDispB02)
        SyncChkBox(SystemMivanex.MIVANEX_SETUP_DISPLAY_DATA.B03_MAG, chkDispB03)
        SyncChkBox(SystemMivanex.MIVANEX_SETUP_DISPLAY_DATA.B04a_DOF_DIF_LIMIT, chkDispB04)
        SyncChkBox(SystemMivanex.MIVANEX_SETUP_DISPLAY_DATA.B05_SENSOR_FOV_SIZE, chkDispB05)

        'Show hide grid options
        SyncChkBox(SystemMivanex.ShowHideOptionsGet(), chkShowHideGridOptions)

        'Show hide lens data
        SyncChkBox(SystemMivanex.ShowHideSelDataGet(), chkShowHideSelSys)

    End Sub

    Private Sub SyncObjSizeDimList()
        Dim bShowList As Boolean

        'if area detector then show list
        If Not ReqsGetSpecImgIsLineScan() Then
            bShowList = True
            lstObjSizeDim.SelectedIndex = SystemMivanex.ObjSizeDimTypeGet()
        Else
            bShowList = False
        End If

        lstObjSizeDim.Visible = bShowList
        lblObjSizeDim.Visible = bShowList

    End Sub

    Private Sub SyncCameraAdapterList()
        Dim nList As Integer

        With lstCameraAdapter

            'Set list selction
            If SystemMivanex.CameraAdapterGet() = SystemMivanex.MIVANEX_SETUP_CAM_ADAPTERS.CA0_UNDEFINED Then
                'No camera adapter selected and list deselected 
                .SelectedIndex = -1
                ' OK stays disabled until an adapter is chosen, so Display can only return True
                ' with an adapter set.
                Me.comOK.Enabled = False
            Else
                ' List item i stands for adapter value i + 1. For example, value 1 selects
                ' "C-Mount" at index 0 and value 2 selects "F-Mount". The list order must follow
                ' the enum after CA0_UNDEFINED.
                nList = CInt(SystemMivanex.CameraAdapterGet()) - 1
                .SelectedIndex = nList
                Me.comOK.Enabled = True
            End If

        End With

    End Sub

    Private Sub SyncChkBox(ByVal bCheck As Boolean, ByVal chkBox As CheckBox)

        If bCheck Then
            chkBox.CheckState = CheckState.Checked
        Else
            chkBox.CheckState = CheckState.Unchecked
        End If

    End Sub

    Private Sub SyncChkBox(ByVal nOption As SystemMivanex.MIVANEX_SETUP_DISPLAY_DATA, ByVal chkBox As CheckBox)

        If SystemMivanex.DisplayDataTypeGet(nOption) Then
            chkBox.CheckState = CheckState.Checked
        Else
            chkBox.CheckState = CheckState.Unchecked
        End If

    End Sub

    Private Sub SetupCTList()

        'Setup camera tube list
        Call SystemMivanex.UpdateListCameraTubes(lstCameraTubes)

        'Sync to list selection
        Call SyncListCameraTube()

    End Sub

    Private Sub SetupLLList()

        'Setup lower lens list
        Call SystemMivanex.UpdateListLowerLenses(lstLowerLenses)

        'Sync to list selection
        Call SyncListLowerLens()

    End Sub

    ''' <summary>
    ''' Headers are built before rows. Rebuilding loses the current cell, so the selection is
    ''' restored afterwards.
    ''' </summary>
    Private Sub SetupFillDataGrid()

        'Setup grid from mivanex parts list
        Call SystemMivanex.GridLensComboSetupColHeaders(grdLensCombo)
        Call SystemMivanex.GridLensComboSetupRowContent(grdLensCombo)

        'Sync selection
        Call SyncGrdSelection()

    End Sub

    ''' <summary>
    ''' The plot uses msMagTarg and msFWDTarg as they stand after the grid call, so this call order
    ''' matters.
    ''' </summary>
    Private Sub ShowCurrSysData()

        Call SystemMivanex.GridSelSysSetupRowsContent(grdSelSystem, mbFirstSetup, mbShowStandardSensors, msMagTarg, msFWDTarg)

        'Plot FWD v Mag targets
        Call PlotMagFWDAfocal.PlotAfocalMagFWD(Me.picFWDvMag, m_BitmapPartsDrg, msMagTarg, msFWDTarg, mtAfocalLimits)

        'Vignetting
        Call PlotVignetting()

        ' Only the first call after load, or after the standard-sensors toggle, passes True to the
        ' grid routine.
        mbFirstSetup = False

    End Sub

    Private Sub ShowChartCaption()

        'Display current grid slection caption
        lblChartCaption.Text = SystemMivanex.ChartCaption

    End Sub

    ''' <summary>
    ''' The selection came from this list, so only the grid and data are resynced.
    ''' </summary>
    Private Sub ChangeListSelCameraTube(ByVal nSelItem As Integer)

        'Select component
        Call SystemMivanex.SelCompRowCTSet(nSelItem)

        'Update data display
        Call ShowCurrSysData()
        Call SyncGrdSelection()

    End Sub

    Private Sub ChangeListSelLowerLens(ByVal nSelItem As Integer)

        'Select component
        Call SystemMivanex.SelCompColLLSet(nSelItem)

        'Update data display
        Call ShowCurrSysData()
        Call SyncGrdSelection()

    End Sub

    Private Sub SyncListCameraTubeClass()

        With lstTypeRowCameraTubeClass
            .SelectedIndex = TypeRowCamTubeGet()
        End With

    End Sub

    Private Sub SyncListCameraTube()

        Dim nItem As Integer

        'Get list selected item
        nItem = SelCompRowCTGet()

        'Set list selected item
        lstCameraTubes.SelectedIndex = nItem

    End Sub

    Private Sub SyncListLowerLensClass()

        'Set list selected item
        With lstTypeColLowerLensClass
            .SelectedIndex = TypeColLensLowerGet()
        End With

    End Sub

    Private Sub SyncListLowerLens()

        Dim nItem As Integer

        'Get list selected item
        nItem = SelCompColLLGet()

        'Set list selected item
        lstLowerLenses.SelectedIndex = nItem

    End Sub

    Private Sub SyncAdvancedGridVis()

        'Check box
        If ShowAdvancedGridGet() Then
            chkBoxShowChart.CheckState = CheckState.Checked
            tabSelections.SelectedIndex = TAB_CHART
            lblHint.Visible = True
            grdSelSystem.Anchor = AnchorStyles.Bottom Or AnchorStyles.Left
            grdSelSystem.Left = 0
            picVignetAdv.Anchor = AnchorStyles.Bottom Or AnchorStyles.Left
            picVignetAdv.Left = grdSelSystem.Right + 2
        Else
            chkBoxShowChart.CheckState = CheckState.Unchecked
            tabSelections.SelectedIndex = TAB_LISTS
            lblHint.Visible = False
            grdSelSystem.Anchor = AnchorStyles.Bottom
            ' The selected-system grid is centred in simple mode. With 605 and 586, the left edge
            ' is 302.5 - 293 = 9.5, and the implicit Integer conversion rounds this to 10.
            grdSelSystem.Left = ((Me.ClientSize.Width / 2) - (grdSelSystem.Width / 2)) + 0 'go offset
            picVignetAdv.Anchor = AnchorStyles.Bottom
        End If

        'Size the Data Selection and Vignetting panels
        grdSelSystem.Top = tabSelections.Top + tabSelections.Height - 3
        grdSelSystem.Height = Me.tabLayPnlBand.Top - grdSelSystem.Top

        SetHelpTopic()

    End Sub

    Private Sub SetHelpTopic()
        Dim strTopic As String

        If ShowAdvancedGridGet() Then
            strTopic = "setupadvancedUI"
        Else
            strTopic = "setupsimpleUI"
        End If
        ' The keyword becomes, for example, "setupadvancedUI.htm" under the Topic navigator set in
        ' the designer.
        strTopic = strTopic & ".htm"

        hlpProv.SetHelpKeyword(Me, strTopic)

    End Sub

    ''' <summary>
    ''' On Error Resume Next swallows the indexer exception when either selection is -1 or outside
    ''' the grid. The current cell is then left unchanged. Setting CurrentCell raises CellEnter,
    ''' which the busy state turns away.
    ''' </summary>
    Private Sub SyncGrdSelection()
        Dim nRow As Integer
        Dim nCol As Integer

        nCol = SelCompColLLGet() + 1 ' Col zero is row header
        nRow = SelCompRowCTGet()
        On Error Resume Next
        grdLensCombo.CurrentCell = grdLensCombo(nCol, nRow)

    End Sub

    Private Sub GridDisplayOptionChanged(ByVal nOption As SystemMivanex.MIVANEX_SETUP_DISPLAY_DATA, ByVal chkState As CheckState)


        'Apply selected option
        If chkState = CheckState.Checked Then
            SystemMivanex.DisplayDataTypeSet(nOption, True)
        Else
            SystemMivanex.DisplayDataTypeSet(nOption, False)
        End If

        'update grids
        SetupFillDataGrid()

    End Sub

    Private Sub PlotVignetting()

        ' Both picture boxes share m_BitmapVignet, and only the one for the current mode is drawn.
        If Not ShowAdvancedGridGet() Then
            'Plot basic vignet
            SystemMivanexVignet.PlotVignet(picVignet, m_BitmapVignet, True, 0)
            'Hide Advanced vignet
            picVignetAdv.Visible = False
        Else
            'Plot advanced vignet
            SystemMivanexVignet.PlotVignet(picVignetAdv, m_BitmapVignet, True, 0)
            'Show Advanced vignet
            picVignetAdv.Visible = True
        End If

    End Sub

#Region "Form level events"

    ''' <summary>
    ''' Position and settings are saved on every close, including Cancel.
    ''' </summary>
    Private Sub frmMivanexSetup_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Dim cSetup As New CSApplication

        Call cSetup.FormPosnSave(Me, False, 0)

        'Save data entry INI settings
        Call SystemMivanex.INIMivanexSetupSave()

    End Sub

    ''' <summary>
    ''' The INI settings are read before any sync, so every control reflects the stored state. All
    ''' syncs run while the state is 1, so the values set here do not fire handlers back.
    ''' </summary>
    Private Sub frmMivanexSetup_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim cSetup As New CSApplication


        'Restore window position

        Call cSetup.FormPosnGet(Me, False)

        'Read application INI settings
        Call SystemMivanex.INIMivanexSetupRead()

        'Main program icon
        Me.Icon = frmMain.Icon

        'Show UI
        If SMMivanexGet() = 1 Then Exit Sub
        Me.SMMivanexSet(1)

        'Display sub-lens type
        Me.SyncAdvancedGridVis()

        'Display lens transforms list
        Me.ShowHidePanels()

        'Display all lens lists
        Me.SyncLensLists()

        'Setup lens grid
        Me.ShowChartCaption()
        ' The grid and lists are filled before ShowCurrSysData so it shows the restored selection.
        Call SetupFillDataGrid()
        Call SetupCTList()
        Call SetupLLList()

        'Show radio button selected lens data list & plots reflavice of grid highlight
        Call ShowCurrSysData()

        'Obj size
        Call SyncObjSizeDimList()

        'Camera adapter
        Call SyncCameraAdapterList()

        ' Later ShowHidePanels calls then leave the tab position alone.
        mbDuringLoad = False


        Me.SMMivanexSet(0)

    End Sub

    Private Sub comCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles comCancel.Click

        mbUpdate = False

        mnMivanexLens = NO_SEL
        Me.Close()

    End Sub

    Private Sub comOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles comOK.Click

        mbUpdate = True
        mnMivanexLens = SystemMivanex.SelSysSeqNos()
        Me.Close()

    End Sub

#End Region

#Region "Chart events"

    Private Sub grdLensCombo_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grdLensCombo.CellClick

        Dim nRow As Integer
        Dim nCol As Integer

        'Show UI
        If SMMivanexGet() = 1 Then Exit Sub
        Me.SMMivanexSet(1)

        'Note on MIVANEX chart click using semi-light selection
        'this is counter intuitive as it seems that the cell does
        'get selected briefly. Ignore as cell change event handles
        'this situation

        nRow = e.RowIndex
        ' Column 0 holds the row headers, so grid column c is lower lens c - 1. Header clicks give
        ' a row or lens index below 0 and drop to the resync branch.
        nCol = e.ColumnIndex - 1

        If nRow >= 0 And nCol >= 0 Then
            'Set Selected component based on current chart cell selection
            SystemMivanex.SelCompRowCTSet(nRow)
            SystemMivanex.SelCompColLLSet(nCol)

            'Update data display
            Me.ShowCurrSysData()

            'Sync list selection
            Me.SyncListCameraTube()
            Me.SyncListLowerLens()
        Else
            '(generally on header clicks)
            'Reset grid display selection to Currently selected parts
            Me.SyncGrdSelection()
        End If

        Me.SMMivanexSet(0)

    End Sub

    ''' <summary>
    ''' This handler matches CellClick. It also fires on keyboard moves and when code sets
    ''' CurrentCell. The second case is ignored whenever the state is 1.
    ''' </summary>
    Private Sub grdLensCombo_CellEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grdLensCombo.CellEnter

        Dim nRow As Integer
        Dim nCol As Integer

        'Show UI
        If SMMivanexGet() = 1 Then Exit Sub
        Me.SMMivanexSet(1)

        'Note on MIVANEX chart click using semi-light selection
        'this is counter intuitive as it seems that the cell does
        'get selected briefly. Ignore as cell change event handles
        'this situation

        nRow = e.RowIndex
        nCol = e.ColumnIndex - 1

        If nRow >= 0 And nCol >= 0 Then
            'Set Selected component based on current chart cell selection
            SystemMivanex.SelCompRowCTSet(nRow)
            SystemMivanex.SelCompColLLSet(nCol)

            'Update data display
            Me.ShowCurrSysData()

            'Sync list selection
            Me.SyncListCameraTube()
            Me.SyncListLowerLens()
        Else
            '(generally on header clicks)
            'Reset grid display selection to Currently selected parts
            Me.SyncGrdSelection()
        End If

        Me.SMMivanexSet(0)

    End Sub

    ''' <summary>
    ''' The grid is for display only, so any selection is cleared.
    ''' </summary>
    Private Sub grdSelSystem_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdSelSystem.SelectionChanged

        'Data display only, no selection
        grdSelSystem.ClearSelection()

    End Sub

#End Region

#Region "Lens selection list events"

    Private Sub lstTypeRowCameraTube_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstTypeRowCameraTubeClass.SelectedIndexChanged

        'Show UI
        If SMMivanexGet() = 1 Then Exit Sub
        Me.SMMivanexSet(1)

        'Obtain item & set as selected
        SystemMivanex.TypeRowCamTubeSet(lstTypeRowCameraTubeClass.SelectedIndex)

        'Reflect change in Label
        Me.ShowChartCaption()

        'Setup and show data selection
        Me.SetupFillDataGrid()
        Me.SetupCTList()
        Me.ShowCurrSysData()

        Me.SMMivanexSet(0)

    End Sub

    Private Sub lstTypeColLowerLens_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstTypeColLowerLensClass.SelectedIndexChanged

        'Show UI
        If SMMivanexGet() = 1 Then Exit Sub
        Me.SMMivanexSet(1)

        'Obtain item & set as selected
        SystemMivanex.TypeColLensLowerSet(lstTypeColLowerLensClass.SelectedIndex)

        'Reflect change in Label
        Me.ShowChartCaption()

        'Setup and show data selection
        Me.SetupFillDataGrid()
        Me.SetupLLList()
        Me.ShowCurrSysData()

        Me.SMMivanexSet(0)

    End Sub

    ''' <summary>
    ''' Only the chart depends on the zoom type, so the selected-system data is not redrawn.
    ''' </summary>
    Private Sub lstGridDisplayZoomType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstGridDisplayZoomType.SelectedIndexChanged

        'Show UI
        If SMMivanexGet() = 1 Then Exit Sub
        Me.SMMivanexSet(1)

        'Obtain item & set as selected
        SystemMivanex.ConfigTypeMagSet(lstGridDisplayZoomType.SelectedIndex)

        'Reflect change in Label
        Me.ShowChartCaption()

        'Setup and show data selection
        Me.SetupFillDataGrid()

        Me.SMMivanexSet(0)

    End Sub

    Private Sub lstObjSizeDim_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstObjSizeDim.SelectedIndexChanged
        Dim nObjSizeDimType As SpecObjSizeDim

        'Show UI
        If SMMivanexGet() = 1 Then Exit Sub
        Me.SMMivanexSet(1)

        'Set item
        nObjSizeDimType = lstObjSizeDim.SelectedIndex
        SystemMivanex.ObjSizeDimTypeSet(nObjSizeDimType)

        'Update data display
        Me.SetupFillDataGrid()
        Me.ShowCurrSysData()

        Me.SMMivanexSet(0)

    End Sub

    Private Sub lstCameraAdapter_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstCameraAdapter.SelectedIndexChanged

        'Show UI
        If SMMivanexGet() = 1 Then Exit Sub
        Me.SMMivanexSet(1)

        'Get selected camera adapter     [Mivanex code base]
        Dim OA As SystemMivanex.MIVANEX_SETUP_CAM_ADAPTERS = lstCameraAdapter.SelectedIndex + 1
        SystemMivanex.CameraAdapterSet(OA)

        'Enable OK button
        comOK.Enabled = True

        Me.SMMivanexSet(0)

    End Sub

#End Region

#Region "Display option events"

    Private Sub chkDispA01_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkDispA01.CheckedChanged

        'Show UI
        If SMMivanexGet() = 1 Then Exit Sub
        Me.SMMivanexSet(1)

        GridDisplayOptionChanged(SystemMivanex.MIVANEX_SETUP_DISPLAY_DATA.A01_PARTNOS, chkDispA01.CheckState)

        Me.SMMivanexSet(0)

    End Sub

    Private Sub chkDispA02_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkDispA02.CheckedChanged

        'Show UI
        If SMMivanexGet() = 1 Then Exit Sub
        Me.SMMivanexSet(1)

        GridDisplayOptionChanged(SystemMivanex.MIVANEX_SETUP_DISPLAY_DATA.A02_WD, chkDispA02.CheckState)

        Me.SMMivanexSet(0)

    End Sub

    Private Sub chkDispA03_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkDispA03.CheckedChanged

        'Show UI
        If SMMivanexGet() = 1 Then Exit Sub
        Me.SMMivanexSet(1)

        GridDisplayOptionChanged(SystemMivanex.MIVANEX_SETUP_DISPLAY_DATA.A03_EFL, chkDispA03.CheckState)

        Me.SMMivanexSet(0)

    End Sub

    Private Sub chkDispA04_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkDispA04.CheckedChanged


        'Show UI
        If SMMivanexGet() = 1 Then Exit Sub
        Me.SMMivanexSet(1)

        GridDisplayOptionChanged(SystemMivanex.MIVANEX_SETUP_DISPLAY_DATA.A04_MAX_FOV_OBJ, chkDispA04.CheckState)

        Me.SMMivanexSet(0)

    End Sub

    Private Sub chkDispA05_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkDispA05.CheckedChanged

        'Show UI
        If SMMivanexGet() = 1 Then Exit Sub
        Me.SMMivanexSet(1)

        GridDisplayOptionChanged(SystemMivanex.MIVANEX_SETUP_DISPLAY_DATA.A05_MAX_FOV_OBJ_COAX, chkDispA05.CheckState)

        Me.SMMivanexSet(0)

    End Sub


    Private Sub chkDispB01_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkDispB01.CheckedChanged

        'Show UI
        If SMMivanexGet() = 1 Then Exit Sub
        Me.SMMivanexSet(1)

        GridDisplayOptionChanged(SystemMivanex.MIVANEX_SETUP_DISPLAY_DATA.B01_NA, chkDispB01.CheckState)

        Me.SMMivanexSet(0)

    End Sub

    Private Sub chkDispB02_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkDispB02.CheckedChanged

        'Show UI
        If SMMivanexGet() = 1 Then Exit Sub
        Me.SMMivanexSet(1)

        GridDisplayOptionChanged(SystemMivanex.MIVANEX_SETUP_DISPLAY_DATA.B02_RES, chkDispB02.CheckState)

        Me.SMMivanexSet(0)

    End Sub

    Private Sub chkDispB03_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkDispB03.CheckedChanged

        'Show UI
        If SMMivanexGet() = 1 Then Exit Sub
        Me.SMMivanexSet(1)

        GridDisplayOptionChanged(SystemMivanex.MIVANEX_SETUP_DISPLAY_DATA.B03_MAG, chkDispB03.CheckState)

        Me.SMMivanexSet(0)

    End Sub

    Private Sub chkDispB04_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkDispB04.CheckedChanged


        'Show UI
        If SMMivanexGet() = 1 Then Exit Sub
        Me.SMMivanexSet(1)

        GridDisplayOptionChanged(SystemMivanex.MIVANEX_SETUP_DISPLAY_DATA.B04a_DOF_DIF_LIMIT, chkDispB04.CheckState)

        Me.SMMivanexSet(0)

    End Sub

    Private Sub chkDispB05_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkDispB05.CheckedChanged

        'Show UI
        If SMMivanexGet() = 1 Then Exit Sub
        Me.SMMivanexSet(1)

        GridDisplayOptionChanged(SystemMivanex.MIVANEX_SETUP_DISPLAY_DATA.B05_SENSOR_FOV_SIZE, chkDispB05.CheckState)

        Me.SMMivanexSet(0)

    End Sub

#End Region

#Region "Show/hide panels events"

    Private Sub comPanelOptionsShowHide_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        'Show UI
        If SMMivanexGet() = 1 Then Exit Sub
        Me.SMMivanexSet(1)

        'Set to opposite
        Call SystemMivanex.ShowHideOptionsSet(Not SystemMivanex.ShowHideOptionsGet())

        'display new setting
        Me.ShowHidePanels()

        Me.SMMivanexSet(0)

    End Sub

    ''' <summary>
    ''' This toggles the stored setting instead of reading Checked. It relies on SyncLensLists
    ''' having put the checkbox and the setting in step at load.
    ''' </summary>
    Private Sub chkShowHideGridOptions_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkShowHideGridOptions.CheckedChanged

        'Show UI
        If SMMivanexGet() = 1 Then Exit Sub
        Me.SMMivanexSet(1)

        'Set to opposite
        Call SystemMivanex.ShowHideOptionsSet(Not SystemMivanex.ShowHideOptionsGet())

        'display new setting
        Me.ShowHidePanels()

        Me.SMMivanexSet(0)

    End Sub

    Private Sub chkShowHideSelSys_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkShowHideSelSys.CheckedChanged

        'Show UI
        If SMMivanexGet() = 1 Then Exit Sub
        Me.SMMivanexSet(1)

        'Set to opposite
        Call SystemMivanex.ShowHideSelDataSet(Not SystemMivanex.ShowHideSelDataGet())

        'display new setting
        Me.ShowHidePanels()

        Me.SMMivanexSet(0)

    End Sub

#End Region

#Region "Simple Tab controls"

    Private Sub lstLowerLens_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstLowerLenses.SelectedIndexChanged

        'Show UI
        If SMMivanexGet() = 1 Then Exit Sub
        Me.SMMivanexSet(1)

        'lens
        ChangeListSelLowerLens(lstLowerLenses.SelectedIndex())

        Me.SMMivanexSet(0)

    End Sub

    Private Sub lstCameraTube_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstCameraTubes.SelectedIndexChanged

        'Show UI
        If SMMivanexGet() = 1 Then Exit Sub
        Me.SMMivanexSet(1)

        'lens
        ChangeListSelCameraTube(lstCameraTubes.SelectedIndex())

        Me.SMMivanexSet(0)

    End Sub

    Private Sub chkBoxShowChart_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkBoxShowChart.CheckedChanged

        'Show UI
        If SMMivanexGet() = 1 Then Exit Sub
        Me.SMMivanexSet(1)

        'Save current setting
        If chkBoxShowChart.CheckState = CheckState.Checked Then
            SystemMivanex.ShowAdvancedGridSet(True)
        Else
            SystemMivanex.ShowAdvancedGridSet(False)
        End If

        'update display
        Me.SyncAdvancedGridVis()
        Me.SyncGrdSelection()

        'Reshow the data for the current selection with or wtihout vignet
        If Not ShowAdvancedGridGet() Then
            ' In simple mode the FWD plot and the list vignet are redrawn. In advanced mode only
            ' the vignet moves to picVignetAdv.
            Me.ShowCurrSysData()
        Else
            PlotVignetting()
        End If

        Me.SMMivanexSet(0)

    End Sub

    Private Sub chkBoxShowStandardSensors_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkBoxShowStandardSensors.CheckedChanged

        'Show UI
        If SMMivanexGet() = 1 Then Exit Sub
        Me.SMMivanexSet(1)

        'Save current setting
        mbShowStandardSensors = Not (mbShowStandardSensors)
        ' True only for this one call, the same value ShowCurrSysData passes on its first run. The
        ' flag starts False and so does the checkbox, so toggling the field keeps them in step.
        mbFirstSetup = True

        'Update data display
        SystemMivanex.GridSelSysSetupRowsContent(grdSelSystem, mbFirstSetup, mbShowStandardSensors, msMagTarg, msFWDTarg)

        'Update data display
        mbFirstSetup = False

        Me.SMMivanexSet(0)

    End Sub

#End Region

#Region "Checker buttons and plot"

    ''' <summary>
    ''' A right click opens the limits dialog, and the plot is redrawn whether or not it is
    ''' accepted. Any other button tests the plot buttons first and then lens points. One hit
    ''' selects it directly, and several hits open a numbered menu.
    ''' </summary>
    Private Sub picFWDvMag_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picFWDvMag.MouseUp

        Dim nResCount As Integer
        Dim rFWDcl As Single
        Dim rMagcl As Single
        Dim nChecker As Integer

        'if right mouse button then open limits setup form
        If e.Button = Windows.Forms.MouseButtons.Right Then
            If frmAfocalLimits.Display(msMagTarg, msFWDTarg) Then
                'Note that value set true does not mean that some user changed occurred as it just returns
                'that the user has just changed something
                Call PlotMagFWDAfocal.LimValuesTempApply()
                'Retrieve limits
                mtAfocalLimits = PlotMagFWDAfocal.LimValues
            End If

            'replot
            Call PlotMagFWDAfocal.PlotAfocalMagFWD(Me.picFWDvMag, m_BitmapPartsDrg, msMagTarg, msFWDTarg, mtAfocalLimits)

            'Check if features on the graph where hit if using the left mouse button
        ElseIf PlotMagFWDAfocal.PlotHitCheckButtons(e.X, e.Y) Then

            'Buttions hit
            Call PlotMagFWDAfocal.PlotAfocalMagFWD(Me.picFWDvMag, m_BitmapPartsDrg, msMagTarg, msFWDTarg, mtAfocalLimits)

        Else
            'Item hit
            nResCount = 0

            ' nResCount is reset to 0 before the call and then holds the number of systems near
            ' the point.
            Call PlotMagFWDAfocal.PlotHitCheckSystems(e.X, e.Y, CyneTiaLensType.enLT_Mivanex, rMagcl, rFWDcl, nResCount)
            nChecker = nResCount

            If nChecker = 1 Then
                'If only one item in checker then use it to set selected lens
                Call ChangeCurrSelViaGraph(0)
            ElseIf nChecker > 1 Then
                'if more than one item within checker dimensions then place all choices
                'in popup menu
                Call PrepPopupMenuLenses(nResCount, e.X, e.Y, rMagcl, rFWDcl)
            Else
                'No lens hit
            End If

        End If

    End Sub

    ''' <summary>
    ''' Right clicks are ignored. PlotVignetting draws into whichever box the current mode shows.
    ''' </summary>
    Private Sub picVignet_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picVignet.MouseUp, picVignetAdv.MouseUp

        'Check if features on the graph where hit if using the left mouse button
        If e.Button = Windows.Forms.MouseButtons.Right Then Exit Sub

        If SystemMivanexVignet.PlotHitCheckButtons(e.X, e.Y) Then
            Call PlotVignetting()
        End If

    End Sub

    Private Sub PrepPopupMenuLenses(ByVal nLensesHit As Integer, ByVal nX As Integer, ByVal nY As Integer, ByVal sMagCl As Single, ByVal sFWDCl As Single)

        Dim nSize As Integer
        Dim nFamilyName As String
        Dim item As ToolStripControlHost   'append menu item
        Dim nItem As Integer   'iterator
        Dim szItem As String
        Dim szName As String

        'Clear out from previous use
        SystemConfigDrgs.PopupMenuItemsClear(Me.contextMenuStripPicFWDvMag)

        'Set up generic popup characteristics
        'Add in checker results
        'Append all results near the chosen mag/FWD combination then set as context menu
        szItem = "OPTEMS WITH VALUES NEAR:" & ControlChars.NewLine & _
                 "     MAG=" & Format(sMagCl, "0.0x") & "  &&  FWD=" & Format(sFWDCl, "0mm")

        'Fix to avoid italic scaling
        With contextMenuStripPicFWDvMag
            nFamilyName = .Font.Name
            ' CInt rounds the size to a whole point. For example, 8.25 gives 8.
            nSize = CInt(.Font.Size)
        End With

        ' A Label with mnemonics on shows the "&&" in the title as a single "&".
        Dim aTitle As Label = New Label
        aTitle.Text = szItem
        item = New ToolStripControlHost(aTitle)
        item.BackColor = Color.Transparent
        item.Font = New Font(nFamilyName, nSize, FontStyle.Italic)

        contextMenuStripPicFWDvMag.Items.Add(item)

        szName = ""
        For nItem = 0 To nLensesHit - 1
            szName = PlotMagFWDAfocal.PlotHitCheckResItemNameFWD(nItem)
            contextMenuStripPicFWDvMag.Items.Add(PopupMenuLensItem(nItem, szName))
        Next

        picFWDvMag.ContextMenuStrip = contextMenuStripPicFWDvMag

        'Show the menu 
        With contextMenuStripPicFWDvMag
            ' Index 0 is the title label host, so Items(1) is the first lens result. This assumes
            ' nLensesHit is at least 1.
            .Items(1).Select()
            .DropShadowEnabled = True
            .ShowCheckMargin = False
            .ShowImageMargin = False

            'Show just under the mouse cursor
            .Show(Me.picFWDvMag, nX + 5, nY + 5)

        End With


    End Sub

    ''' <summary>
    ''' Menu items are numbered from 1 while results are indexed from 0. PopupMenuLensItemClick
    ''' undoes this offset, so the two must change together.
    ''' </summary>
    Private Function PopupMenuLensItem(ByVal nItem As Integer, ByVal szName As String) As ToolStripMenuItem

        Dim szTitle As String

        'Covert camera tube name to mini
        szName = szName.Replace("CTm", "MiniCT")

        'Format as a complete title
        szTitle = (nItem + 1) & ": " & szName

        'Note image as argument needed for CheckOnClick
        PopupMenuLensItem = New ToolStripMenuItem(szTitle, Nothing, AddressOf PopupMenuLensItemClick)

    End Function

    ''' <summary>
    ''' The lens index is parsed back from the menu text, so this depends on the "N: NAME" format
    ''' built in PopupMenuLensItem. For example, "12: name" splits to "12", which gives result item
    ''' 11.
    ''' </summary>
    Private Sub PopupMenuLensItemClick(ByVal sender As Object, ByVal e As System.EventArgs)

        Dim sParse() As String
        Dim szName As String
        Dim nResItem As Integer

        'All items formated as "N: NAME"
        szName = sender.ToString().Trim()

        sParse = szName.Split(" "c)
        szName = sParse(0).Replace(":", "").Trim
        nResItem = CInt(szName) - 1


        Call ChangeCurrSelViaGraph(nResItem)

    End Sub

    ''' <summary>
    ''' The plots are redrawn once the drag ends rather than on every size change.
    ''' </summary>
    Private Sub frmMivanexSetup_ResizeEnd(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ResizeEnd

        'Need to redo plot when resizing completed
        Call PlotMagFWDAfocal.PlotAfocalMagFWD(Me.picFWDvMag, m_BitmapPartsDrg, msMagTarg, msFWDTarg, mtAfocalLimits)

        Call PlotVignetting()

    End Sub

#End Region

    Private Sub pnlOptionsGen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pnlOptionsGen.Click
        Customisation.DemoModeCenterChild(frmMain, 0, Me)
    End Sub

    Private Sub picVignet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picVignet.Click

    End Sub
End Class
