' Keeps the stored Mivanex configuration in step with control changes and builds the parts-list
' grid from that configuration. Each change handler returns at once when the value is unchanged.
' Otherwise it records a backup event before writing the new value, then calls
' UpdateResults(False). SetupResultsGrid creates the columns once, in RES_COLS_MIVANEX order, so
' each enum value can be used as a column index. UpdateResGrid clears the rows and the 3D model
' store, then walks the configuration in a fixed assembly order; per-part helpers fill a ten-cell
' string array, price it through UpdateResGridFindCostWeightLengthLink (which adds to the running
' cost and weight totals), write the row and attach its graphic.
Option Strict Off
Option Explicit On
Imports Microsoft.VisualBasic.Compatibility
Imports System.Drawing
Imports System.Windows.Forms
Imports System.IO
Imports VB = Microsoft.VisualBasic
Partial Public Class frmMivanexConfiguration
    Inherits System.Windows.Forms.Form
#Region "Decl"

#End Region

#Region "Mivanex System controls"


    ''' <summary>
    ''' Called with the new power cord choice. The early exit means choosing the current value again
    ''' records no backup event and does not rebuild the results.
    ''' </summary>
    Private Sub ChangeSysCtrl_PowerCoord(ByVal nIndex As SystemMivanexConfiguration.MIVANEX_SYS_CTRL_CORD)
        'Clicked on the power coord..
        If SystemMivanexConfiguration.SysCtrlPowerCoord = nIndex Then Exit Sub
        ' The backup is taken before SysCtrlPowerCoord is assigned, so the recorded state is the
        ' one that existed before this change.
        Dim eEvent As SystemMivanexConfigBackup.MIVANEX_SYSCONFIG_BACKUP_EVENTS = SystemMivanexConfigBackup.MIVANEX_SYSCONFIG_BACKUP_EVENTS.CHANGE_SYS_CONTROL
        SystemMivanexConfigBackup.SysBackup(eEvent)

        SystemMivanexConfiguration.SysCtrlPowerCoord = nIndex
        ' Runs only after the new value has been stored, so the results rebuild reads the changed
        ' configuration.
        UpdateResults(False)
    End Sub


    Private Sub ChangeSysMisc_X95Stand(ByVal chkState As System.Windows.Forms.CheckState)
        '******************************************************************************
        'Purpose:   Include the Mivanex X95 stand
        '******************************************************************************
        Dim bIncludeStand As Boolean = CnvChkStateToBoolean(chkState)
        ' The check state is reduced to a Boolean before comparing, so moving between Unchecked
        ' and Indeterminate is treated as no change and is ignored.
        If SystemMivanexConfiguration.SysMiscX95Stand = bIncludeStand Then Exit Sub

        ' As with the power cord, the backup must come before SysMiscX95Stand is written, or it
        ' would hold the new value.
        Dim eEvent As SystemMivanexConfigBackup.MIVANEX_SYSCONFIG_BACKUP_EVENTS = SystemMivanexConfigBackup.MIVANEX_SYSCONFIG_BACKUP_EVENTS.CHANGE_SYS_MISC
        SystemMivanexConfigBackup.SysBackup(eEvent)

        SystemMivanexConfiguration.SysMiscX95Stand = bIncludeStand
        UpdateResults(False)
    End Sub

    ''' <summary>
    ''' Only Checked maps to True; Unchecked and Indeterminate both give False. For example,
    ''' Indeterminate returns False.
    ''' </summary>
    Private Function CnvChkStateToBoolean(ByVal chkState As System.Windows.Forms.CheckState) As Boolean
        If chkState = CheckState.Checked Then Return True
        Return False
    End Function

    ''' <summary>
    ''' Inverse of CnvChkStateToBoolean, but it only ever returns Checked or Unchecked, never
    ''' Indeterminate.
    ''' </summary>
    Private Function CnvBooleanToChkState(ByVal bVal As Boolean) As CheckState
        If bVal Then
            Return CheckState.Checked
        Else
            Return CheckState.Unchecked
        End If
    End Function

    ''' <summary>
    ''' Opens the accessory chooser for one branch and accessory list. The available options come
    ''' from the level (nLevel), while the current selection comes from the branch and list
    ''' (nBranch, nLevelAccess). Nothing is stored, backed up or refreshed unless Display returns
    ''' True.
    ''' </summary>
    Private Sub ChangeAccessories(ByVal nBranch As Integer, ByVal nLevel As SystemMivanexConfiguration.MIVANEX_LEVEL, ByVal nLevelAccess As SystemMivanexConfiguration.MIVANEX_ACCESS_LIST, ByVal lblToRefresh As Label)
        Dim accessors As List(Of SystemMivanexConfiguration.MivanexAccessory)
        ' The full set of accessories offered at this level, shown as the choices in the dialog.
        accessors = SystemMivanexConfiguration.AccessoryListOptions(nLevel)
        Dim accountAccess As List(Of SystemMivanexConfiguration.MivanexAccessory)
        ' The branch's current selection; this same list object is handed to the dialog and later
        ' written back.
        accountAccess = SystemMivanexConfiguration.AccessoryList(nBranch, nLevelAccess)

        ' Dialog title for this branch and accessory list.
        Dim sCaption As String = SystemMivanexConfiguration.AccessoryCaption(nBranch, nLevelAccess)

        'Show the form
        If frmMivanexAccessories.Display(sCaption, accessors, accountAccess) Then
            ' Backup is recorded only after the dialog is accepted, so a cancelled dialog leaves
            ' no backup entry.
            Dim eEvent As SystemMivanexConfigBackup.MIVANEX_SYSCONFIG_BACKUP_EVENTS = SystemMivanexConfigBackup.MIVANEX_SYSCONFIG_BACKUP_EVENTS.CHANGE_ACCESSORY_LIST
            SystemMivanexConfigBackup.SysBackup(eEvent)

            ' The list passed to Display is stored back as the branch's accessory list for this
            ' position.
            SystemMivanexConfiguration.AccessoryList(nBranch, nLevelAccess) = accountAccess
            ' Refreshes the label passed in by the caller, then the current system data, and only
            ' then the results, so the grid reads the newly stored list.
            UpdateAccessories(nBranch, nLevelAccess, lblToRefresh)
            UpdateCurrSysData()
            UpdateResults(False)
        End If
    End Sub

#End Region

#Region "Results Grid"

    ''' <summary>
    ''' Builds the grid's columns and shared styles. It must run before UpdateResGrid, which writes
    ''' rows into these columns by enum index. Word wrap combined with AllCells row auto-sizing lets
    ''' long component names grow their row's height.
    ''' </summary>
    Private Sub SetupResultsGrid()
        '******************************************************************************
        'Purpose: Setup the data grid
        '******************************************************************************
        With grdPartsList
            ' Base cell font at 8 point; the branch column and accessory cells override it further
            ' down.
            .DefaultCellStyle.Font = New Font(FontMV.FontForGrid(), 8)
            ' Rows come only from UpdateResGrid, so the blank new-row line is turned off.
            .AllowUserToAddRows = False
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .MultiSelect = False
            .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .RowHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            ' Row headers are hidden; the section column (RC0) does the job of labelling groups of
            ' rows.
            .RowHeadersVisible = False
            .DefaultCellStyle.WrapMode = DataGridViewTriState.True
            .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.AllCells


            With .Columns
                ' Clearing first means calling setup again rebuilds the columns rather than
                ' appending a second set.
                .Clear()
                ' Last column to create; the loop runs through RC9 inclusive.
                Dim nFinalCol As Integer = RES_COLS_MIVANEX.RC9_SOLIDMODEL
                Dim sColName As String
                Dim sCaption As String
                Dim nCol As RES_COLS_MIVANEX

                ' Columns are added in enum order from RC0 to RC9, so each column's index equals
                ' its RES_COLS_MIVANEX value. The .Item(nCol) call below and every
                ' arrstrData(RES_COLS_MIVANEX.xxx) write depend on this, so keep the enum and this
                ' loop in step.
                For nCol = RES_COLS_MIVANEX.RC0_BRANCH To nFinalCol
                    ' VB turns the enum into its number when concatenating, so RC4_PARTCODE gives
                    ' the name "grdcol4". Only the plain text columns added below receive this
                    ' name.
                    sColName = "grdcol" & nCol
                    ' Caption for every column type; the link column below sets its header text
                    ' directly instead.
                    sCaption = SetupResultsGridHeader(nCol)

                    ' The graphic column is an image column, which UpdateResGridItemGraphic fills
                    ' per row.
                    If nCol = RES_COLS_MIVANEX.RC3_PIC Then
                        'Pic col
                        Dim picCol As New DataGridViewImageColumn
                        ' Sized to its cells so a graphic is not clipped.
                        picCol.HeaderText = sCaption
                        picCol.AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
                        .Add(picCol)

                    ElseIf nCol = RES_COLS_MIVANEX.RC9_SOLIDMODEL Then
                        'Cad button
                        Dim linkCol As New System.Windows.Forms.DataGridViewLinkColumn
                        With linkCol
                            ' Assigned directly, so SetupResultsGridHeader's RC9 caption never
                            ' appears in the grid.
                            .HeaderText = "3DModels"
                            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                            .DefaultCellStyle.SelectionBackColor = Color.Azure
                            .SortMode = DataGridViewColumnSortMode.NotSortable
                            .Width = 100
                        End With
                        .Add(linkCol)

                    Else

                        ' Adds a plain text column with the name and caption built above.
                        .Add(sColName, sCaption)

                        'Apply formatting :)
                        With .Item(nCol)
                            Select Case nCol

                                Case RES_COLS_MIVANEX.RC0_BRANCH
                                    .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                                    ' Section labels are shown in bold so that group starts stand
                                    ' out.
                                    .DefaultCellStyle.Font = New Font(FontMV.FontForGrid(), 8, FontStyle.Bold)

                                Case RES_COLS_MIVANEX.RC5_QUANTITY
                                    .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                                    ' Narrow, because it only ever holds a quantity such as "1".
                                    .Width = 20

                                ' Cost, weight and length are right-aligned so the numbers line
                                ' up.
                                Case RES_COLS_MIVANEX.RC6_COST
                                    .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                                    .Width = 65

                                Case RES_COLS_MIVANEX.RC7_WEIGHT
                                    .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                                    .Width = 75

                                Case RES_COLS_MIVANEX.RC8_LEN
                                    .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                                    .Width = 65

                                Case Else
                                    .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

                            End Select

                            ' Sorting is disabled so rows stay in the assembly order UpdateResGrid
                            ' writes them in; section labels sit only on the first row of each
                            ' group.
                            .SortMode = DataGridViewColumnSortMode.NotSortable
                        End With
                    End If
                Next
            End With
        End With

    End Sub

    ''' <summary>
    ''' Maps each column to its header caption. Any value without a case gets an empty caption.
    ''' </summary>
    Private Function SetupResultsGridHeader(ByVal nCol As RES_COLS_MIVANEX) As String
        '******************************************************************************
        'Purpose:   Header text has change a bit with mivanex config layouts
        '******************************************************************************
        Select Case nCol
            Case RES_COLS_MIVANEX.RC0_BRANCH
                Return "Section"
            Case RES_COLS_MIVANEX.RC1_SECTION 'We will not show for Mivanex config
                Return "Module"
            Case RES_COLS_MIVANEX.RC2_COMPONENT
                Return "Component"
            Case RES_COLS_MIVANEX.RC4_PARTCODE
                Return "Part number"
            Case RES_COLS_MIVANEX.RC3_PIC
                Return "Graphic"
            Case RES_COLS_MIVANEX.RC5_QUANTITY
                ' Header for the quantity column.
                Return "x"
            Case RES_COLS_MIVANEX.RC6_COST
                Return "Cost"
            Case RES_COLS_MIVANEX.RC7_WEIGHT
                Return "Weight"
            Case RES_COLS_MIVANEX.RC8_LEN
                Return "In system length"
            Case RES_COLS_MIVANEX.RC9_SOLIDMODEL
                Return "3DModel"
            Case Else
                Return ""
        End Select

    End Function

    ''' <summary>
    ''' Rebuilds every row from the current configuration. Optical parts come first in assembly
    ''' order for the active layout, then the parts common to every layout, then lighting, control
    ''' units, miscellaneous parts and the total row. Column visibility is adjusted at the end.
    ''' </summary>
    Private Sub UpdateResGrid()
        '******************************************************************************
        'Purpose:   Update the results grid in the form.
        '******************************************************************************
        Dim lColourPaleGreen As Color
        Dim lColourPaleBlue As Color
        Dim lColourPalePink As Color
        Dim lPaleYellowPath As Color
        Dim lPaleBrownPath As Color
        Dim lSalmonPathLite As Color
        Dim lSalmonPath As Color
        Dim lSalmonPathDark As Color
        Dim lBlack As Color
        Dim nRow As Integer
        ' Running totals, passed ByRef through every helper down to
        ' UpdateResGridFindCostWeightLengthLink, which adds each row's cost and weight. The total
        ' row reads their final values.
        Dim sCostCumul As Single = 0
        Dim sWeightCumul As Single = 0
        Dim nLastLevel As MIVANEX_LEVEL = MIVANEX_LEVEL.LVL3_ZOOM_MODULE

        lColourPaleGreen = MIVANEX_GREEN_LITE
        lColourPaleBlue = MIVANEX_BLUE_LITE
        lColourPalePink = MIVANEX_PINK_LITE
        lPaleYellowPath = Color.PapayaWhip
        lPaleBrownPath = Color.NavajoWhite
        lSalmonPathLite = Color.LightSalmon
        lSalmonPath = Color.Salmon
        lSalmonPathDark = Color.DarkSalmon
        lBlack = Color.Black

        ' The model store is emptied before any row is written, so the download list only holds
        ' models for rows in this rebuild.
        mcol3DModels.Clear()
        ReDim mt3DModels(0)

        With grdPartsList.Rows
            ' All rows are removed; the grid is always rebuilt in full, never patched.
            .Clear()

            '*** ORDER OF MIVANEX CONFIGURATION
            'Cam adapter, Cam tube, Aperture, Cam tube clamp, 
            'Zoom module, Filter, Up beam (mirror cube), Lower Lens mount, Filter sliders
            'Spl, Ob adapter, Mirror cube, obective/microscope, Coax and ring light
            '*** End of Order of configuration. Note that SPL and LFM are a hpb involving the zoom module
            Select Case SystemMivanexConfiguration.ConfigTypeLayout

                ' Single layout: one branch, 0, in green from the camera adapter through the zoom
                ' module and its accessories.
                Case SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_LAYOUT.OCT0_SINGLE
                    'Updating single branch: Main branch 1 
                    UpdateResGridMainItem(grdPartsList, nRow, 0, MIVANEX_LEVEL.LVL1_CAMERA_ADAPTER, lColourPaleGreen, sCostCumul, sWeightCumul)
                    UpdateResGridMainItem(grdPartsList, nRow, 0, MIVANEX_LEVEL.LVL2_CAMERA_TUBE, lColourPaleGreen, sCostCumul, sWeightCumul)
                    UpdateResGridCameraClamp(grdPartsList, nRow, 0, lColourPaleGreen, sCostCumul, sWeightCumul)
                    UpdateResGridAccessories(grdPartsList, nRow, 0, MIVANEX_ACCESS_LIST.LVL2CT_SPL_ABOVE, lColourPaleGreen, sCostCumul, sWeightCumul)
                    UpdateResGridMainItem(grdPartsList, nRow, 0, MIVANEX_LEVEL.LVL3_ZOOM_MODULE, lColourPaleGreen, sCostCumul, sWeightCumul)
                    UpdateResGridAccessories(grdPartsList, nRow, 0, MIVANEX_ACCESS_LIST.LVL3ZM_SPL_ABOVE, lColourPaleGreen, sCostCumul, sWeightCumul)

                ' Dual layout split at the camera tube. Each branch, 0 green and 1 blue, gets its
                ' own adapter, tube, clamp and upper accessories, followed by the splitter parts
                ' and one shared zoom module.
                Case SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_LAYOUT.OCT1_DUAL_IN_LVL2CT
                    'Updating dual branch: Cam adapter, cam tube (Don't need to update the system controls)
                    'Pale green accessories above the spl..
                    'Green branch
                    UpdateResGridMainItem(grdPartsList, nRow, 0, MIVANEX_LEVEL.LVL1_CAMERA_ADAPTER, lColourPaleGreen, sCostCumul, sWeightCumul)
                    UpdateResGridMainItem(grdPartsList, nRow, 0, MIVANEX_LEVEL.LVL2_CAMERA_TUBE, lColourPaleGreen, sCostCumul, sWeightCumul)
                    UpdateResGridCameraClamp(grdPartsList, nRow, 0, lColourPaleGreen, sCostCumul, sWeightCumul)
                    UpdateResGridAccessories(grdPartsList, nRow, 0, MIVANEX_ACCESS_LIST.LVL2CT_SPL_ABOVE, lColourPaleGreen, sCostCumul, sWeightCumul)
                    'Blue branch
                    UpdateResGridMainItem(grdPartsList, nRow, 1, MIVANEX_LEVEL.LVL1_CAMERA_ADAPTER, lColourPaleBlue, sCostCumul, sWeightCumul)
                    UpdateResGridMainItem(grdPartsList, nRow, 1, MIVANEX_LEVEL.LVL2_CAMERA_TUBE, lColourPaleBlue, sCostCumul, sWeightCumul)
                    UpdateResGridCameraClamp(grdPartsList, nRow, 1, lColourPaleBlue, sCostCumul, sWeightCumul)
                    UpdateResGridAccessories(grdPartsList, nRow, 1, MIVANEX_ACCESS_LIST.LVL2CT_SPL_ABOVE, lColourPaleBlue, sCostCumul, sWeightCumul)
                    'Mirror cube
                    UpdateResGridMirrorCubeLRCorrect(grdPartsList, nRow, lColourPaleBlue, sCostCumul, sWeightCumul)
                    'Beam split
                    UpdateResGridBeamSplitter(grdPartsList, nRow, lColourPalePink, sCostCumul, sWeightCumul)
                    'Below the SPL.. Mag changer (NYI). For mivanex, these are actually just normal
                    UpdateResGridAccessories(grdPartsList, nRow, 0, MIVANEX_ACCESS_LIST.LVL2CT_SPL_BELOW, lColourPaleGreen, sCostCumul, sWeightCumul)
                    'Green branch
                    UpdateResGridMainItem(grdPartsList, nRow, 0, MIVANEX_LEVEL.LVL3_ZOOM_MODULE, lColourPaleGreen, sCostCumul, sWeightCumul)
                    UpdateResGridAccessories(grdPartsList, nRow, 0, MIVANEX_ACCESS_LIST.LVL3ZM_SPL_ABOVE, lColourPaleGreen, sCostCumul, sWeightCumul)

                ' Dual layout split at the zoom module. Both branches run through their own zoom
                ' module before the splitter parts. The lower-module row then takes the "Main
                ' stem" label (see UpdateResGridMainItem).
                Case SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_LAYOUT.OCT2_DUAL_IN_LVL3ZM
                    'Updating dual branch: Cam adapter, cam tube (Don't need to update the system controls)
                    'Pale green accessories above the spl.. The whole Green branch
                    UpdateResGridMainItem(grdPartsList, nRow, 0, MIVANEX_LEVEL.LVL1_CAMERA_ADAPTER, lColourPaleGreen, sCostCumul, sWeightCumul)
                    UpdateResGridMainItem(grdPartsList, nRow, 0, MIVANEX_LEVEL.LVL2_CAMERA_TUBE, lColourPaleGreen, sCostCumul, sWeightCumul)
                    UpdateResGridCameraClamp(grdPartsList, nRow, 0, lColourPaleGreen, sCostCumul, sWeightCumul)
                    UpdateResGridAccessories(grdPartsList, nRow, 0, MIVANEX_ACCESS_LIST.LVL2CT_SPL_ABOVE, lColourPaleGreen, sCostCumul, sWeightCumul)
                    UpdateResGridMainItem(grdPartsList, nRow, 0, MIVANEX_LEVEL.LVL3_ZOOM_MODULE, lColourPaleGreen, sCostCumul, sWeightCumul)
                    UpdateResGridAccessories(grdPartsList, nRow, 0, MIVANEX_ACCESS_LIST.LVL3ZM_SPL_ABOVE, lColourPaleGreen, sCostCumul, sWeightCumul)

                    'The whole Blue branch
                    UpdateResGridMainItem(grdPartsList, nRow, 1, MIVANEX_LEVEL.LVL1_CAMERA_ADAPTER, lColourPaleBlue, sCostCumul, sWeightCumul)
                    UpdateResGridMainItem(grdPartsList, nRow, 1, MIVANEX_LEVEL.LVL2_CAMERA_TUBE, lColourPaleBlue, sCostCumul, sWeightCumul)
                    UpdateResGridCameraClamp(grdPartsList, nRow, 1, lColourPaleBlue, sCostCumul, sWeightCumul)
                    UpdateResGridAccessories(grdPartsList, nRow, 1, MIVANEX_ACCESS_LIST.LVL2CT_SPL_ABOVE, lColourPaleBlue, sCostCumul, sWeightCumul)
                    UpdateResGridMainItem(grdPartsList, nRow, 1, MIVANEX_LEVEL.LVL3_ZOOM_MODULE, lColourPaleBlue, sCostCumul, sWeightCumul)
                    UpdateResGridAccessories(grdPartsList, nRow, 1, MIVANEX_ACCESS_LIST.LVL3ZM_SPL_ABOVE, lColourPaleBlue, sCostCumul, sWeightCumul)

                    'Mirror cube
                    UpdateResGridMirrorCubeLRCorrect(grdPartsList, nRow, lColourPaleBlue, sCostCumul, sWeightCumul)
                    UpdateResGridBeamSplitter(grdPartsList, nRow, lColourPalePink, sCostCumul, sWeightCumul)
                    ' In this layout the below-splitter accessories come from the LVL3ZM list, not
                    ' the LVL2CT list used in the other dual layout.
                    UpdateResGridAccessories(grdPartsList, nRow, 0, MIVANEX_ACCESS_LIST.LVL3ZM_SPL_BELOW, lColourPaleGreen, sCostCumul, sWeightCumul)

            End Select

            'Low profile adapter
            UpdateResGridAutoFocus(grdPartsList, nRow, 0, lColourPaleGreen, sCostCumul, sWeightCumul)
            'Lower module and filter slider
            UpdateResGridMainItem(grdPartsList, nRow, 0, MIVANEX_LEVEL.LVL4_LOWER_MODULE, lColourPaleGreen, sCostCumul, sWeightCumul)
            UpdateResGridAccessories(grdPartsList, nRow, 0, MIVANEX_ACCESS_LIST.LVL4LW, lColourPaleGreen, sCostCumul, sWeightCumul)

            'Objective adapter
            UpdateResGridObjAdapter(grdPartsList, nRow, 0, lColourPaleGreen, sCostCumul, sWeightCumul)
            'Column/lower lens mount
            UpdateResGridMainItem(grdPartsList, nRow, 0, MIVANEX_LEVEL.LVL5_LOWER_LENS, lColourPaleGreen, sCostCumul, sWeightCumul)
            'Mirror cube at tip end (affects the length of the lower lens end of the mivanex)
            UpdateResGridMirrorCubeLvl5Tip(grdPartsList, nRow, lColourPaleGreen, sCostCumul, sWeightCumul)


            'Lighting
            UpdateResGridSysLighting(grdPartsList, nRow, lPaleYellowPath, sCostCumul, sWeightCumul, MIVANEX_SYS_LIGHT.COAXIAL)
            UpdateResGridSysLighting(grdPartsList, nRow, lPaleBrownPath, sCostCumul, sWeightCumul, MIVANEX_SYS_LIGHT.RING)
            'System control units
            UpdateResGridSysCtrl(grdPartsList, nRow, lSalmonPathLite, sCostCumul, sWeightCumul)
            'System MISC (Add in x95 stand etc)
            UpdateResGridSysMisc(grdPartsList, nRow, lSalmonPathDark, sCostCumul, sWeightCumul)

            'Cost total
            UpdateResGridCostTotal(grdPartsList, nRow, lBlack, sCostCumul, sWeightCumul)

        End With

        With grdPartsList
            ' Both arms of this If show the branch column, so it is visible in every layout.
            If SystemMivanexConfiguration.ConfigTypeLayout = MIVANEX_CONFIG_TYPE_LAYOUT.OCT0_SINGLE Then
                'Single branch, force show the section header
                .Columns(RES_COLS_MIVANEX.RC0_BRANCH).Visible = True
            Else
                'Two brances - the branch number is shown by section col.
                .Columns(RES_COLS_MIVANEX.RC0_BRANCH).Visible = True
            End If
            ' The graphic column is hidden when the drawing setting is NO_PICS and shown for any
            ' other setting.
            If SystemMivanexConfiguration.CompDrgShowInSpreadGet() = SystemMivanexConfiguration.DrgShowCompsInSpread.NO_PICS Then
                .Columns(RES_COLS_MIVANEX.RC3_PIC).Visible = False
            Else
                .Columns(RES_COLS_MIVANEX.RC3_PIC).Visible = True
            End If

            ' The cost column is shown only when HasCostsMivanex reports costs are available. The
            ' running cost total is still gathered either way.
            .Columns(RES_COLS_MIVANEX.RC6_COST).Visible = RelCostMivanex.HasCostsMivanex()

        End With

    End Sub

    ''' <summary>
    ''' Adds a thin spacer row. Auto-sizing is turned off while the height is set, because AllCells
    ''' auto-sizing would size the row to its content; it is turned back on afterwards.
    ''' </summary>
    Private Sub MakeGap()
        With grdPartsList
            .Rows.Add()
            .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None
            With .Rows(.RowCount - 1)
                .Height = 5
            End With
            .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.AllCells
        End With
    End Sub

    ''' <summary>
    ''' Writes the row for one main optical level of one branch. nRow is ByRef, so the caller's row
    ''' counter advances along with the return value. The part number comes from LvlPartNosZ for the
    ''' branch and level; the display code is the customised form of that number.
    ''' </summary>
    Private Function UpdateResGridMainItem(ByVal grdPartsList As DataGridView, ByRef nRow As Integer, ByVal nBranch As Integer, ByVal nLevel As MIVANEX_LEVEL, ByVal lColour As Color, ByRef sCostCuml As Single, ByRef sWeightCuml As Single) As Integer
        '******************************************************************************
        'Purpose:   Update the results grid in the form.
        '******************************************************************************
        Dim sSectionName As String = ""
        Dim sDescrip As String = CType(SystemMivanexConfiguration.EnumDescMivanexLevel(nLevel), String)
        Dim sPartNos As String = CType(SystemMivanexConfiguration.LvlPartNosZ(nBranch, nLevel), String)
        ' The customised code is only for display; cost, weight and model lookups all use the
        ' original sPartNos.
        Dim sPartNosCust As String = Customisation.CustomPartNos_UIOnly(sPartNos)
        ' Indexes 0 to 9, one per RES_COLS_MIVANEX column; RC3 stays empty because the graphic is
        ' set separately.
        Dim arrstrData(9) As String
        Dim sLinkLen As String = ""

        If nLevel = MIVANEX_LEVEL.LVL4_LOWER_MODULE Then
            ' When the holder row is written, it already carries the level's description, so that
            ' text is cleared here to avoid showing it twice.
            If UpdateResGridFluorsecentHolder(grdPartsList, nRow, lColour, sCostCuml, sWeightCuml) Then sDescrip = ""
        End If

        ' Chooses which rows carry a section label. OCT1 labels each camera adapter by branch and
        ' puts "Main stem" on the shared zoom module. OCT2 puts "Main stem" on the lower module,
        ' because both zoom modules there belong to branches. Other layouts label only the camera
        ' adapter, as "Optics".
        Select Case SystemMivanexConfiguration.ConfigTypeLayout
            Case MIVANEX_CONFIG_TYPE_LAYOUT.OCT1_DUAL_IN_LVL2CT
                'Label types branch 1, branch 2
                If nLevel = MIVANEX_LEVEL.LVL1_CAMERA_ADAPTER Then
                    ' + binds tighter than &, so branch index 1 gives "Branch 2".
                    sSectionName = "Branch " & nBranch + 1
                ElseIf nLevel = MIVANEX_LEVEL.LVL3_ZOOM_MODULE Then
                    sSectionName = "Main stem"
                End If

            Case MIVANEX_CONFIG_TYPE_LAYOUT.OCT2_DUAL_IN_LVL3ZM
                If nLevel = MIVANEX_LEVEL.LVL1_CAMERA_ADAPTER Then
                    sSectionName = "Branch " & nBranch + 1
                ElseIf nLevel = MIVANEX_LEVEL.LVL4_LOWER_MODULE Then
                    sSectionName = "Main stem"
                End If

            Case Else
                'Label only types on the first item
                If nLevel = MIVANEX_LEVEL.LVL1_CAMERA_ADAPTER Then
                    sSectionName = "Optics"

                Else
                    sSectionName = ""

                End If
        End Select

        arrstrData(RES_COLS_MIVANEX.RC0_BRANCH) = sSectionName
        arrstrData(RES_COLS_MIVANEX.RC1_SECTION) = sDescrip
        arrstrData(RES_COLS_MIVANEX.RC2_COMPONENT) = SystemMivanexConfiguration.Mivanex_PartDesc(sPartNos)
        arrstrData(RES_COLS_MIVANEX.RC4_PARTCODE) = sPartNosCust

        ' Fills quantity, cost, weight, length and model cells for a quantity of 1, and adds to
        ' the running totals.
        UpdateResGridFindCostWeightLengthLink(sPartNos, arrstrData, sLinkLen, 1, sCostCuml, sWeightCuml)
        ' The value returned here becomes the row counter, and the graphic call below uses it.
        nRow = UpdateResGridItem(grdPartsList, nRow, lColour, arrstrData, sLinkLen)
        UpdateResGridItemGraphic(grdPartsList, nRow, sPartNos)
        Return nRow

    End Function

    ''' <summary>
    ''' Adds the fixed LFM part, labelled as a main-stem accessory, only when the configuration has
    ''' a tunable lens focus module. nRow is ByVal, so the caller sees the new count only through
    ''' the return value.
    ''' </summary>
    Private Function UpdateResGridAutoFocus(ByVal grdPartsList As DataGridView, ByVal nRow As Integer, ByVal nBranch As Integer, ByVal lColour As Color, ByRef sCostCuml As Single, ByRef sWeightCuml As Single) As Integer
        '******************************************************************************
        'Purpose:   Update the results grid with the LFM accessory
        '******************************************************************************
        If SystemMivanexConfiguration.HasSysGotTunableLensFocusModule Then
            'LFM
            Dim sLinkLen As String = ""
            Dim sPartNos As String = "35-03-50-000"
            Dim sPartNosCust As String = Customisation.CustomPartNos_UIOnly(sPartNos)
            Dim arrstrData(9) As String
            arrstrData(RES_COLS_MIVANEX.RC0_BRANCH) = "Main stem"
            arrstrData(RES_COLS_MIVANEX.RC1_SECTION) = "LFM accessory"

            arrstrData(RES_COLS_MIVANEX.RC2_COMPONENT) = SystemMivanexConfiguration.Mivanex_PartDesc(sPartNos)
            arrstrData(RES_COLS_MIVANEX.RC4_PARTCODE) = sPartNosCust

            UpdateResGridFindCostWeightLengthLink(sPartNos, arrstrData, sLinkLen, 1, sCostCuml, sWeightCuml)
            nRow = UpdateResGridItem(grdPartsList, nRow, lColour, arrstrData, sLinkLen)

            UpdateResGridItemGraphic(grdPartsList, nRow, sPartNos)
        End If

        Return nRow

    End Function

    ''' <summary>
    ''' Adds the fixed objective adapter part only when the lower lens type is ObjectivesMicroscope.
    ''' </summary>
    Private Function UpdateResGridObjAdapter(ByVal grdPartsList As DataGridView, ByVal nRow As Integer, ByVal nBranch As Integer, ByVal lColour As Color, ByRef sCostCuml As Single, ByRef sWeightCuml As Single) As Integer
        '******************************************************************************
        'Purpose:   Update the results grid with the objective adapter
        '******************************************************************************
        If SystemMivanexConfiguration.CurrLowerLensType = SystemMivanex.MIVANEX_SETUP_TYPE_COL_LENS_LOWER.ObjectivesMicroscope Then

            Dim sLinkLen As String = ""
            Dim sPartNos As String = "30-17-03-000"
            Dim sPartNosCust As String = Customisation.CustomPartNos_UIOnly(sPartNos)
            Dim arrstrData(9) As String
            arrstrData(RES_COLS_MIVANEX.RC0_BRANCH) = ""
            arrstrData(RES_COLS_MIVANEX.RC1_SECTION) = ""
            arrstrData(RES_COLS_MIVANEX.RC2_COMPONENT) = SystemMivanexConfiguration.Mivanex_PartDesc(sPartNos)
            arrstrData(RES_COLS_MIVANEX.RC4_PARTCODE) = sPartNosCust

            UpdateResGridFindCostWeightLengthLink(sPartNos, arrstrData, sLinkLen, 1, sCostCuml, sWeightCuml)
            nRow = UpdateResGridItem(grdPartsList, nRow, lColour, arrstrData, sLinkLen)

            UpdateResGridItemGraphic(grdPartsList, nRow, sPartNos)
        End If

        Return nRow

    End Function

    ''' <summary>
    ''' Adds the fixed clamp part for a branch only when that branch has its camera tube clamp set.
    ''' </summary>
    Private Function UpdateResGridCameraClamp(ByVal grdPartsList As DataGridView, ByVal nRow As Integer, ByVal nBranch As Integer, ByVal lColour As Color, ByRef sCostCuml As Single, ByRef sWeightCuml As Single) As Integer
        '******************************************************************************
        'Purpose:   Update the results grid with the camera tube clamp
        '******************************************************************************
        If SystemMivanexConfiguration.CameraTubeClamp(nBranch) Then
            Dim sLinkLen As String = ""
            Dim sPartNos As String = "35-07-10-000"
            Dim sPartNosCust As String = Customisation.CustomPartNos_UIOnly(sPartNos)
            Dim arrstrData(9) As String
            arrstrData(RES_COLS_MIVANEX.RC0_BRANCH) = ""
            arrstrData(RES_COLS_MIVANEX.RC1_SECTION) = ""
            arrstrData(RES_COLS_MIVANEX.RC2_COMPONENT) = SystemMivanexConfiguration.Mivanex_PartDesc(sPartNos)
            arrstrData(RES_COLS_MIVANEX.RC4_PARTCODE) = sPartNosCust

            UpdateResGridFindCostWeightLengthLink(sPartNos, arrstrData, sLinkLen, 1, sCostCuml, sWeightCuml)
            nRow = UpdateResGridItem(grdPartsList, nRow, lColour, arrstrData, sLinkLen)

            UpdateResGridItemGraphic(grdPartsList, nRow, sPartNos)
        End If

        Return nRow

    End Function

    ''' <summary>
    ''' Adds the fixed fluorescence holder row only for fluorescence analysis. Returns True when it
    ''' wrote the row, which is how UpdateResGridMainItem knows to clear its own description. nRow
    ''' is ByRef here, so the caller's counter advances.
    ''' </summary>
    Private Function UpdateResGridFluorsecentHolder(ByVal grdPartsList As DataGridView, ByRef nRow As Integer, ByVal lColour As Color, ByRef sCostCuml As Single, ByRef sWeightCuml As Single) As Boolean
        '******************************************************************************
        'Purpose:   Update the results grid with a fluoresence holder
        '******************************************************************************
        If SystemMivanexConfiguration.ConfigTypeAnalysis = SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_ANALYSIS.FLUORESCENSE Then
            Dim sLinkLen As String
            Dim sLable As String
            Dim sPartNos As String = "35-07-03-000"
            Dim sPartNosCust As String = Customisation.CustomPartNos_UIOnly(sPartNos)
            Dim arrstrData(9) As String
            sLinkLen = ""
            ' Labelled with the lower-module level description because it is listed as part of
            ' that module.
            sLable = SystemMivanexConfiguration.EnumDescMivanexLevel(SystemMivanexConfiguration.MIVANEX_LEVEL.LVL4_LOWER_MODULE)

            arrstrData(RES_COLS_MIVANEX.RC0_BRANCH) = ""
            arrstrData(RES_COLS_MIVANEX.RC1_SECTION) = sLable
            arrstrData(RES_COLS_MIVANEX.RC2_COMPONENT) = SystemMivanexConfiguration.Mivanex_PartDesc(sPartNos)
            arrstrData(RES_COLS_MIVANEX.RC4_PARTCODE) = sPartNosCust

            UpdateResGridFindCostWeightLengthLink(sPartNos, arrstrData, sLinkLen, 1, sCostCuml, sWeightCuml)
            nRow = UpdateResGridItem(grdPartsList, nRow, lColour, arrstrData, sLinkLen)

            UpdateResGridItemGraphic(grdPartsList, nRow, sPartNos)

            Return True
        End If

        Return False

    End Function

    ''' <summary>
    ''' Writes the fixed splitter part unconditionally. UpdateResGrid calls it only in the two dual
    ''' layouts, in pink.
    ''' </summary>
    Private Function UpdateResGridBeamSplitter(ByVal grdPartsList As DataGridView, ByVal nRow As Integer, ByVal lColour As Color, ByRef sCostCuml As Single, ByRef sWeightCuml As Single) As Integer
        '******************************************************************************
        'Purpose:   Update the results grid with a beam splitter
        '******************************************************************************
        Dim sLinkLen As String = ""
        Dim sPartNos As String
        Dim sPartNosCust As String
        Dim arrstrData(9) As String
        sPartNos = "35-07-01-000"
        sPartNosCust = Customisation.CustomPartNos_UIOnly(sPartNos)

        arrstrData(RES_COLS_MIVANEX.RC0_BRANCH) = "Path splitter"
        arrstrData(RES_COLS_MIVANEX.RC1_SECTION) = ""
        arrstrData(RES_COLS_MIVANEX.RC2_COMPONENT) = SystemMivanexConfiguration.Mivanex_PartDesc(sPartNos)
        arrstrData(RES_COLS_MIVANEX.RC4_PARTCODE) = sPartNosCust

        UpdateResGridFindCostWeightLengthLink(sPartNos, arrstrData, sLinkLen, 1, sCostCuml, sWeightCuml)
        nRow = UpdateResGridItem(grdPartsList, nRow, lColour, arrstrData, sLinkLen)

        UpdateResGridItemGraphic(grdPartsList, nRow, sPartNos)
        Return nRow

    End Function

    ''' <summary>
    ''' Adds the image reversal part only when the branch 2 left-right correction flag is set.
    ''' </summary>
    Private Function UpdateResGridMirrorCubeLRCorrect(ByVal grdPartsList As DataGridView, ByVal nRow As Integer, ByVal lColour As Color, ByRef sCostCuml As Single, ByRef sWeightCuml As Single) As Integer
        '******************************************************************************
        'Purpose:   Update the results grid with a beam splitter for mirror image correction
        '******************************************************************************
        Dim sLinkLen As String = ""
        Dim sPartNos As String
        Dim sPartNosCust As String
        Dim arrstrData(9) As String

        If SystemMivanexConfiguration.MirrorCubeBr2LRCorrection Then
            'Only add in if the corrector is in place (camera at bottom of the cube
            sPartNos = "35-07-00-000"
            sPartNosCust = Customisation.CustomPartNos_UIOnly(sPartNos)
            arrstrData(RES_COLS_MIVANEX.RC0_BRANCH) = "Image reversal correction"
            arrstrData(RES_COLS_MIVANEX.RC1_SECTION) = ""
            arrstrData(RES_COLS_MIVANEX.RC2_COMPONENT) = SystemMivanexConfiguration.Mivanex_PartDesc(sPartNos)
            arrstrData(RES_COLS_MIVANEX.RC4_PARTCODE) = sPartNosCust

            UpdateResGridFindCostWeightLengthLink(sPartNos, arrstrData, sLinkLen, 1, sCostCuml, sWeightCuml)
            nRow = UpdateResGridItem(grdPartsList, nRow, lColour, arrstrData, sLinkLen)

            UpdateResGridItemGraphic(grdPartsList, nRow, sPartNos)

        End If

        Return nRow

    End Function

    ''' <summary>
    ''' When the tip mirror cube is set, writes two rows: the cube and a bottom support part. The
    ''' same data array is reused for both.
    ''' </summary>
    Private Function UpdateResGridMirrorCubeLvl5Tip(ByVal grdPartsList As DataGridView, ByVal nRow As Integer, ByVal lColour As Color, ByRef sCostCuml As Single, ByRef sWeightCuml As Single) As Integer
        '******************************************************************************
        'Purpose:   Update the results grid with a mirror cube next to the lower lens mount
        '******************************************************************************
        Dim sLinkLen As String = ""
        Dim sPartNos As String
        Dim sPartNosCust As String
        Dim arrstrData(9) As String


        If SystemMivanexConfiguration.MirrorCubeLvl5Tip Then
            sPartNos = "35-07-02-000"
            sPartNosCust = Customisation.CustomPartNos_UIOnly(sPartNos)
            arrstrData(RES_COLS_MIVANEX.RC0_BRANCH) = ""
            arrstrData(RES_COLS_MIVANEX.RC1_SECTION) = ""
            arrstrData(RES_COLS_MIVANEX.RC2_COMPONENT) = SystemMivanexConfiguration.Mivanex_PartDesc(sPartNos)
            arrstrData(RES_COLS_MIVANEX.RC4_PARTCODE) = sPartNosCust

            UpdateResGridFindCostWeightLengthLink(sPartNos, arrstrData, sLinkLen, 1, sCostCuml, sWeightCuml)
            nRow = UpdateResGridItem(grdPartsList, nRow, lColour, arrstrData, sLinkLen)

            UpdateResGridItemGraphic(grdPartsList, nRow, sPartNos)
            'Bottom support
            sPartNos = "35-07-00-000"
            sPartNosCust = Customisation.CustomPartNos_UIOnly(sPartNos)
            arrstrData(RES_COLS_MIVANEX.RC0_BRANCH) = ""
            arrstrData(RES_COLS_MIVANEX.RC1_SECTION) = ""
            arrstrData(RES_COLS_MIVANEX.RC2_COMPONENT) = SystemMivanexConfiguration.Mivanex_PartDesc(sPartNos)
            arrstrData(RES_COLS_MIVANEX.RC4_PARTCODE) = sPartNosCust

            UpdateResGridFindCostWeightLengthLink(sPartNos, arrstrData, sLinkLen, 1, sCostCuml, sWeightCuml)
            nRow = UpdateResGridItem(grdPartsList, nRow, lColour, arrstrData, sLinkLen)

            UpdateResGridItemGraphic(grdPartsList, nRow, sPartNos)

            Return nRow

        End If

    End Function

    ''' <summary>
    ''' Writes one row per accessory stored for this branch and list, in stored order; an empty list
    ''' writes no rows. Every row has a blank section cell and "accessory" in column 1.
    ''' </summary>
    Private Function UpdateResGridAccessories(ByVal grdPartsList As DataGridView, ByVal nRow As Integer, ByVal nBranch As Integer, ByVal nLevelAccess As MIVANEX_ACCESS_LIST, ByVal lColour As Color, ByRef sCostCuml As Single, ByRef sWeightCuml As Single) As Integer
        '******************************************************************************
        'Purpose:   Update the results grid with the items currently specified
        '******************************************************************************
        Dim lstAccessories As List(Of MivanexAccessory) = SystemMivanexConfiguration.AccessoryList(nBranch, nLevelAccess)
        ' Count of stored accessories; with 0 items nLastAccessory is -1, but the check below
        ' skips the loop anyway.
        Dim nNumItems As Integer = lstAccessories.Count
        ' Left at its default of 0, so the loop starts at the first accessory.
        Dim nFirstAccessory As Integer
        Dim nLastAccessory As Integer = nNumItems - 1
        Dim sDescrip As String = ""
        Dim sPartNos As String
        Dim sPartNosCust As String = ""
        Dim arrstrData(9) As String
        Dim sLinkLen As String = ""

        arrstrData(RES_COLS_MIVANEX.RC0_BRANCH) = ""
        ' Set once before the loop and never changed, so every accessory row shows "accessory".
        arrstrData(RES_COLS_MIVANEX.RC1_SECTION) = "accessory"

        If nNumItems > 0 Then
            'Setup font
            Dim pFont As New Font(grdPartsList.Font.Name, 7, grdPartsList.Font.Style)


            ' Only the component, part code and cost columns change from one item to the next.
            For nAccessor As Integer = nFirstAccessory To nLastAccessory
                sPartNos = lstAccessories(nAccessor).szPartCode
                sPartNosCust = Customisation.CustomPartNos_UIOnly(sPartNos)

                sDescrip = SystemMivanexConfiguration.Mivanex_PartDesc(sPartNos)

                arrstrData(RES_COLS_MIVANEX.RC2_COMPONENT) = sDescrip
                arrstrData(RES_COLS_MIVANEX.RC4_PARTCODE) = sPartNosCust
                UpdateResGridFindCostWeightLengthLink(sPartNos, arrstrData, sLinkLen, 1, sCostCuml, sWeightCuml)
                nRow = UpdateResGridItem(grdPartsList, nRow, lColour, arrstrData, sLinkLen)
                UpdateResGridItemGraphic(grdPartsList, nRow, sPartNos)

                'Apply smaller font for names
                'Cell is one above..
                With grdPartsList.Item(1, nRow - 1)
                    .Style.Alignment = DataGridViewContentAlignment.TopCenter
                    .Style.Font = pFont
                End With
            Next
        End If

        Return nRow

    End Function

    ''' <summary>
    ''' Lists all lighting parts for one light type. Nothing is written when the user supplies their
    ''' own kit (the empty Then branch) or when there are no parts.
    ''' </summary>
    Private Function UpdateResGridSysLighting(ByVal grdPartsList As DataGridView, ByVal nRow As Integer, ByVal lColour As Color, ByRef sCostCuml As Single, ByRef sWeightCuml As Single, ByVal nLight As SystemMivanexConfiguration.MIVANEX_SYS_LIGHT) As Integer
        '******************************************************************************
        'Purpose:   Update the results grid with the lighting for the system.
        '******************************************************************************
        If SystemMivanexConfiguration.SysLightUserSuppliedKit(nLight) Then
        Else

            Dim lstParts As List(Of String) = SystemMivanexConfiguration.SysLightPartsAllGet(nLight)
            If lstParts.Count = 0 Then Exit Function

            'Single Line, no branch to destinguish
            If nLight = SystemMivanexConfiguration.MIVANEX_SYS_LIGHT.COAXIAL Then
                ' Labelled by light type with a section text; the list helper receives
                ' quantity-style argument 1 for both lights.
                UpdateResGridListNonOpticals(grdPartsList, lstParts, "Coax Light", nRow, lColour, 1, sCostCuml, sWeightCuml)
            Else
                UpdateResGridListNonOpticals(grdPartsList, lstParts, "Ring Light", nRow, lColour, 1, sCostCuml, sWeightCuml)
            End If
        End If


    End Function

    ''' <summary>
    ''' Lists the control units. SysCtrlPartsAllGet fills both lists, the user-kit flag and the unit
    ''' count through its ByRef arguments.
    ''' </summary>
    Private Function UpdateResGridSysCtrl(ByVal grdPartsList As DataGridView, ByVal nRow As Integer, ByVal lColour As Color, ByRef sCostCuml As Single, ByRef sWeightCuml As Single) As Integer
        '******************************************************************************
        'Purpose:   Update the results grid with the control units for the system.
        '******************************************************************************
        Dim lstControlUnits As New List(Of String)
        Dim lstMisc As New List(Of String)
        Dim bUserSuppliedKit As Boolean
        Dim nNumUnits As Integer

        SystemMivanexConfiguration.SysCtrlPartsAllGet(lstControlUnits, lstMisc, bUserSuppliedKit, nNumUnits)

        Dim sSectionText As String = ""
        Dim nNewLine As Integer

        ' The unit count picks a singular or plural label; 0 units writes nothing. Any other count
        ' leaves the label empty and nNewLine at 0.
        Select Case nNumUnits
            Case 0
                Exit Function

            Case 1
                sSectionText = "Control Unit"
                nNewLine = 1

            Case 2
                sSectionText = "Control Units"
                nNewLine = 2
        End Select

        ' With a user-supplied kit, the misc parts are listed first under the section label. The
        ' label is then cleared so the control units that follow do not repeat it.
        If bUserSuppliedKit Then
            UpdateResGridListNonOpticals(grdPartsList, lstMisc, sSectionText, nRow, lColour, 1, sCostCuml, sWeightCuml)
            sSectionText = ""
        End If

        UpdateResGridListNonOpticals(grdPartsList, lstControlUnits, sSectionText, nRow, lColour, nNewLine, sCostCuml, sWeightCuml)

    End Function

    ''' <summary>
    ''' Fills the quantity, cost, weight, length and 3D model columns of one row for szPartNos, and
    ''' adds the row's cost and weight (times nQuantity) to the running totals. Cost comes from
    ''' pricesMivanex.txt, weight and length from partslistMivanex51.txt; a value not listed is 0
    ''' and its cell is left empty. sz3DModel returns the model file for the row's link, or "";
    ''' each model is listed once in mt3DModels for the download of one or all files.
    ''' </summary>
    Private Sub UpdateResGridFindCostWeightLengthLink(ByVal szPartNos As String, ByRef szTextForCell() As String, ByRef sz3DModel As String, ByVal nQuantity As Integer, ByRef sCostCuml As Single, ByRef sWeightCuml As Single)
        Dim sCost As Single
        Dim sWeight As Single
        Dim sLength As Single
        Dim tPartInfo As PartsList.PartListData

        'cost
        sCost = RelCostMivanex.GetCostMivanex(szPartNos) * nQuantity
        sCostCuml = sCostCuml + sCost

        'weight and in system length
        tPartInfo = PartsList.PartListGetName(szPartNos)
        ' Weight per unit times quantity, added to the running weight total.
        sWeight = tPartInfo.sMivanexWeight * nQuantity
        sWeightCuml = sWeightCuml + sWeight
        ' Length comes from the same parts-list record; it is not multiplied by quantity.
        sLength = SystemMivanexConfiguration.partLength(tPartInfo)

        szTextForCell(RES_COLS_MIVANEX.RC5_QUANTITY) = CStr(nQuantity)
        ' Always written as the currency symbol followed by the Single's default text, so 12.5
        ' shows as the symbol then "12.5", and a zero cost shows as the symbol then "0".
        szTextForCell(RES_COLS_MIVANEX.RC6_COST) = RelCostMivanex.GetCurrSymbMivanex & sCost
        szTextForCell(RES_COLS_MIVANEX.RC7_WEIGHT) = ""
        ' The "0" pattern rounds to a whole number and "g" is copied as literal text, so 152.4
        ' becomes "152g". A zero or negative weight leaves the cell empty.
        If sWeight > 0 Then szTextForCell(RES_COLS_MIVANEX.RC7_WEIGHT) = Format(sWeight, "0g")
        szTextForCell(RES_COLS_MIVANEX.RC8_LEN) = ""
        ' Same rule as weight: 87.6 becomes "88mm", and a length of 0 leaves the cell blank.
        If sLength > 0 Then szTextForCell(RES_COLS_MIVANEX.RC8_LEN) = Format(sLength, "0mm")

        'solid model link
        sz3DModel = Models3DSingle.Model3DFileName(Trim(PartsList.PartListModel3D(szPartNos)))
        If sz3DModel = "" Then
            szTextForCell(RES_COLS_MIVANEX.RC9_SOLIDMODEL) = ""
        Else
            szTextForCell(RES_COLS_MIVANEX.RC9_SOLIDMODEL) = "Download"
            'store each model once for the download of one or all files
            Models3DSingle.Model3DInfoAdd(mt3DModels, mcol3DModels, szTextForCell(RES_COLS_MIVANEX.RC4_PARTCODE), szTextForCell(RES_COLS_MIVANEX.RC2_COMPONENT), sz3DModel, "")
        End If

    End Sub

#End Region


End Class
