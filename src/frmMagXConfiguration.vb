Option Strict Off
Option Explicit On

Imports Models3DMultiple

''' <summary>
''' mag.x configurator for one system: base unit, light chain, filter pair, miscellaneous items
''' and camera adapter. Each choice is stored in SystemMagXConfiguration at once, and the drawing
''' and parts grid are redrawn from there.
''' </summary>
Public Class frmMagXConfiguration

    ''' <summary>
    ''' True while lists and check boxes are filled or set from the configuration, so their change
    ''' events are not taken as the user's choices. Starts True, as the designer's sizing raises
    ''' events before Display has given a system.
    ''' </summary>
    Private mbDuringLoad As Boolean = True
    ''' <summary>
    ''' Set once any choice is stored; Display returns it so the caller redraws the system.
    ''' </summary>
    Private mbUpdate As Boolean = False
    Private mlSystem As Long
    Private m_BitmapPartsDrg As Bitmap
    ''' <summary>
    ''' Models of the parts in the grid, for the download of one file or all; both are refilled
    ''' with the grid.
    ''' </summary>
    Private mt3DModels() As Model3DInfo
    Private mcol3DModels As New Collection

    ''' <summary>
    ''' Sets up the form for lSystem, then blocks until it closes. Returns True if the
    ''' configuration was changed.
    ''' </summary>
    Public Function Display(ByVal lSystem As Long) As Boolean

        mlSystem = lSystem
        mbUpdate = False

        ' Set up here rather than in Load, so a shown-again form is set up for the new system.
        mbDuringLoad = True
        SetupForSys()
        mbDuringLoad = False

        Me.ShowDialog()

        Display = mbUpdate

    End Function

    Private Sub SetupForSys()

        Me.Text = "mag.x Configurator: " & Systems.GetSysDataLensName(CInt(mlSystem))

        SystemMagXConfiguration.SetupGr1ListBaseUnits(lstGr1BaseUnits)
        SystemMagXConfiguration.SetupGr2LightChainSource(lstGr2FiberAdapters, lstGr2LightSourceOptions, chkGr2_0LightSource, chkGr2_1FiberGuide, chkGr2_2FiberAdapter, chkGr2_3IllumTube)
        SystemMagXConfiguration.SetupGr3ListFilters(lstGr3FilterPairs)

        ' Only the camera adapters that fit the tube of this system are listed.
        SystemMagXConfiguration.GR5CASubsetPrep(mlSystem)
        SystemMagXConfiguration.SetupGr5ListCAOptions(lstGr5CAOptions)

        cmbSolidModel.SelectedIndex = Models3DSingle.ModelType3DMagX()

        UpdateCtrls()
        UpdateResults()

    End Sub

    ''' <summary>
    ''' Sets every list and check box from the stored configuration, and enables only what the
    ''' base unit allows.
    ''' </summary>
    Private Sub UpdateCtrls()

        Dim szBaseUnit As String = SystemMagXConfiguration.Gr1BaseUnit
        Dim enCA As ValteLixConsts.CyneTiaCameraAdapt = CType(Requirements.ReqsGetLINOCameraAdapter(), ValteLixConsts.CyneTiaCameraAdapt)
        Dim bAllowDIC As Boolean
        Dim bAllowDICLensOK As Boolean
        Dim bDuringLoad As Boolean = mbDuringLoad

        mbDuringLoad = True

        'group 1: base unit
        lstGr1BaseUnits.SelectedIndex = SystemMagXConfiguration.GetListItemFromPartCodeGr1BaseUnit(szBaseUnit)

        'group 2: light chain; the light source list index is the OrderGr2LightSourceOptions value
        grpGr2LightChain.Enabled = SystemMagXConfiguration.RuleBaseUnitAllowLightChain(szBaseUnit)
        lstGr2LightSourceOptions.SelectedIndex = SystemMagXConfiguration.Gr2LightSourceOption
        ' With fiber only the adapter is fixed, so its list is locked (SetupGr2LightChainSource
        ' only ever locks it).
        lstGr2FiberAdapters.Enabled = (SystemMagXConfiguration.Gr2LightSourceOption <> SystemMagXConfiguration.OrderGr2LightSourceOptions.ORDER_LSOP_1_FIBER_ONLY)
        lstGr2FiberAdapters.SelectedIndex = SystemMagXConfiguration.GetListItemFromPartCodeGr2FiberAdapter(SystemMagXConfiguration.Gr2FiberAdapter)

        ' Source and fiber guide follow the light source list; their (hidden) boxes carry only the
        ' stored flags. Fiber adapter and illumination tube are compulsory, shown ticked and locked.
        UpdateChkGr2(chkGr2_0LightSource, SystemMagXConfiguration.OrderGr2LightChain.ORDER_LS_0_SOURCE)
        UpdateChkGr2(chkGr2_1FiberGuide, SystemMagXConfiguration.OrderGr2LightChain.ORDER_LS_1_FIBERGUIDE)
        UpdateChkGr2(chkGr2_2FiberAdapter, SystemMagXConfiguration.OrderGr2LightChain.ORDER_LS_2_FIBER_ADAPTER_CHOICE)
        UpdateChkGr2(chkGr2_3IllumTube, SystemMagXConfiguration.OrderGr2LightChain.ORDER_LS_3_ILLUM_TUBE)
        chkGr2_3IllumTube.Visible = SystemMagXConfiguration.RuleBaseUnitAllowIllumTubeInLightChain(szBaseUnit)

        'group 3: filter pair; the list index is the MAGX_FILTERS_POL value
        grpGr3FilterPair.Enabled = SystemMagXConfiguration.RuleBaseUnitAllowFilterPair(szBaseUnit)
        lstGr3FilterPairs.SelectedIndex = SystemMagXConfiguration.Gr3FilterPair

        'group 4: miscellaneous; texts set again as the DIC part follows the piezo choice
        SystemMagXConfiguration.SetupGr4Misc(chkGr4_0Piezo, chkGr4_1Darkfield, chkGr4_2DIC, chkGr4_3X95Carrier, chkGr4_4X95MountDA)
        chkGr4_0Piezo.Checked = SystemMagXConfiguration.Gr4ItemsUsed(SystemMagXConfiguration.OrderGr4Misc.ORDER_MISC_0_PIEZO)
        chkGr4_0Piezo.Enabled = SystemMagXConfiguration.RuleBaseUnitAllowGr4PiezoUnit(szBaseUnit)
        chkGr4_1Darkfield.Checked = SystemMagXConfiguration.Gr4ItemsUsed(SystemMagXConfiguration.OrderGr4Misc.ORDER_MISC_1_DARKFIELD)
        chkGr4_1Darkfield.Enabled = SystemMagXConfiguration.RuleBaseUnitAllowGr4DarkField(szBaseUnit)
        chkGr4_2DIC.Checked = SystemMagXConfiguration.Gr4ItemsUsed(SystemMagXConfiguration.OrderGr4Misc.ORDER_MISC_2_DIC)
        bAllowDIC = SystemMagXConfiguration.RuleBaseUnitAllowGr4DIC(szBaseUnit, mlSystem, bAllowDICLensOK)
        chkGr4_2DIC.Enabled = bAllowDIC
        chkGr4_3X95Carrier.Checked = SystemMagXConfiguration.Gr4ItemsUsed(SystemMagXConfiguration.OrderGr4Misc.ORDER_MISC_3_X95_CARRIER)
        chkGr4_3X95Carrier.Enabled = SystemMagXConfiguration.RuleBaseUnitAllowGr4X95Carrier(szBaseUnit)
        chkGr4_4X95MountDA.Checked = SystemMagXConfiguration.Gr4ItemsUsed(SystemMagXConfiguration.OrderGr4Misc.ORDER_MISC_4_X95_MOUNT_DA)
        chkGr4_4X95MountDA.Enabled = SystemMagXConfiguration.RuleBaseUnitAllowGr4X95MountDA(szBaseUnit)

        'group 5: camera adapter of the current camera adapter type
        lstGr5CAOptions.SelectedIndex = SystemMagXConfiguration.GetListItemFromPartCodeGr5CAType(enCA, SystemMagXConfiguration.Gr5CATypePartCodeSelected(enCA))

        mbDuringLoad = bDuringLoad

    End Sub

    Private Sub UpdateChkGr2(ByVal chkItem As CheckBox, ByVal nItem As SystemMagXConfiguration.OrderGr2LightChain)

        chkItem.Checked = SystemMagXConfiguration.Gr2ItemsUsed(nItem)
        chkItem.Enabled = Not SystemMagXConfiguration.Gr2ItemCompulsary(nItem)

    End Sub

    ''' <summary>
    ''' Parts grid and drawing from the stored configuration; grid rows in the order of the
    ''' printout, then the total row.
    ''' </summary>
    Private Sub UpdateResults()

        Dim nRow As Short = 0
        Dim sCostCuml As Single = 0
        Dim szDesc As String = ""

        SetupResultsGrid()

        mcol3DModels.Clear()
        ReDim mt3DModels(0)

        SystemMagXConfiguration.MX_GridPartsCAToObj(mlSystem, grdPartsList, nRow, sCostCuml, szDesc, mt3DModels, mcol3DModels)
        SystemMagXConfiguration.MX_GridPartsGr2LightChain(mlSystem, grdPartsList, nRow, sCostCuml, szDesc, mt3DModels, mcol3DModels)
        SystemMagXConfiguration.MX_GridPartsGr3FilterPair(mlSystem, grdPartsList, nRow, sCostCuml, szDesc, mt3DModels, mcol3DModels)
        SystemMagXConfiguration.MX_GridPartsGr4X95(mlSystem, grdPartsList, nRow, sCostCuml, szDesc, mt3DModels, mcol3DModels)
        SystemMagXConfiguration.MX_GridPartsTotals(CInt(mlSystem), nRow, grdPartsList, sCostCuml)

        SystemMagXConfiguration.MagX_DrawSystem(CInt(mlSystem), picDrawing, m_BitmapPartsDrg)

    End Sub

    ''' <summary>
    ''' Headers and widths from the module; a width of 0 (the cost column without prices) hides
    ''' the column. The 3D header names the current model type. Component, part number and 3D
    ''' columns then size to their text (designer AutoSizeMode), so no part number is cut.
    ''' </summary>
    Private Sub SetupResultsGrid()

        Dim nItem As Short
        Dim nWidth As Integer

        With grdPartsList
            For nItem = SystemMagXConfiguration.RES_COLS_MAGX.enCC0_COMPONENT To SystemMagXConfiguration.RES_COLS_MAGX.enCC4_SOLIDMODEL
                .Columns(nItem).HeaderText = SystemMagXConfiguration.MX_PartsGridHeader(nItem)
                nWidth = SystemMagXConfiguration.MX_GridPartsColWidth(nItem)
                .Columns(nItem).Visible = (nWidth > 0)
                If nWidth > 0 Then .Columns(nItem).Width = nWidth
            Next nItem
        End With

    End Sub

    ''' <summary>
    ''' After a choice is stored: controls follow what the base unit now allows, then the grid and
    ''' drawing are redrawn.
    ''' </summary>
    Private Sub ChangeDone()

        mbUpdate = True
        UpdateCtrls()
        UpdateResults()

    End Sub

    Private Sub frmMagXConfiguration_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim ctApp As New CSApplication

        'Set the position and size
        ctApp.FormPosnGet(Me, False)

        Icon = frmMain.Icon

    End Sub

    Private Sub frmMagXConfiguration_FormClosed(ByVal sender As System.Object, ByVal e As FormClosedEventArgs) Handles Me.FormClosed
        Dim c As New CSApplication

        c.FormPosnSave(Me, False, 0)

    End Sub

    Private Sub lstGr1BaseUnits_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstGr1BaseUnits.SelectedIndexChanged
        If mbDuringLoad Then Exit Sub

        SystemMagXConfiguration.Gr1BaseUnit = SystemMagXConfiguration.GetPartCodeForListItemGr1BaseUnit(lstGr1BaseUnits.SelectedIndex)
        ChangeDone()
    End Sub

    Private Sub lstGr2LightSourceOptions_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstGr2LightSourceOptions.SelectedIndexChanged
        If mbDuringLoad Then Exit Sub

        SystemMagXConfiguration.Gr2LightSourceOption = CType(lstGr2LightSourceOptions.SelectedIndex, SystemMagXConfiguration.OrderGr2LightSourceOptions)
        ChangeDone()
    End Sub

    Private Sub lstGr2FiberAdapters_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstGr2FiberAdapters.SelectedIndexChanged
        If mbDuringLoad Then Exit Sub

        SystemMagXConfiguration.Gr2FiberAdapter = SystemMagXConfiguration.GetPartCodeForListItemGr2FiberAdapter(lstGr2FiberAdapters.SelectedIndex)
        ChangeDone()
    End Sub

    Private Sub lstGr3FilterPairs_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstGr3FilterPairs.SelectedIndexChanged
        If mbDuringLoad Then Exit Sub

        SystemMagXConfiguration.Gr3FilterPair = CType(lstGr3FilterPairs.SelectedIndex, SystemMagXConfiguration.MAGX_FILTERS_POL)
        ChangeDone()
    End Sub

    ''' <summary>
    ''' One handler for the five miscellaneous boxes; the box gives the OrderGr4Misc item.
    ''' </summary>
    Private Sub chkGr4_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkGr4_0Piezo.CheckedChanged, chkGr4_1Darkfield.CheckedChanged, chkGr4_2DIC.CheckedChanged, chkGr4_3X95Carrier.CheckedChanged, chkGr4_4X95MountDA.CheckedChanged
        Dim nItem As SystemMagXConfiguration.OrderGr4Misc

        If mbDuringLoad Then Exit Sub

        If sender Is chkGr4_0Piezo Then
            nItem = SystemMagXConfiguration.OrderGr4Misc.ORDER_MISC_0_PIEZO
        ElseIf sender Is chkGr4_1Darkfield Then
            nItem = SystemMagXConfiguration.OrderGr4Misc.ORDER_MISC_1_DARKFIELD
        ElseIf sender Is chkGr4_2DIC Then
            nItem = SystemMagXConfiguration.OrderGr4Misc.ORDER_MISC_2_DIC
        ElseIf sender Is chkGr4_3X95Carrier Then
            nItem = SystemMagXConfiguration.OrderGr4Misc.ORDER_MISC_3_X95_CARRIER
        Else
            nItem = SystemMagXConfiguration.OrderGr4Misc.ORDER_MISC_4_X95_MOUNT_DA
        End If

        SystemMagXConfiguration.Gr4ItemsUsed(nItem) = CType(sender, CheckBox).Checked
        ChangeDone()
    End Sub

    Private Sub lstGr5CAOptions_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstGr5CAOptions.SelectedIndexChanged
        Dim enCA As ValteLixConsts.CyneTiaCameraAdapt

        If mbDuringLoad Then Exit Sub

        enCA = CType(Requirements.ReqsGetLINOCameraAdapter(), ValteLixConsts.CyneTiaCameraAdapt)
        SystemMagXConfiguration.Gr5CATypePartCodeSet(enCA, SystemMagXConfiguration.GetPartCodeForListItemGr5CAType(enCA, lstGr5CAOptions.SelectedIndex))
        ChangeDone()
    End Sub

    Private Sub cmbSolidModel_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbSolidModel.SelectedIndexChanged
        If mbDuringLoad Then Exit Sub

        ' Only the model files listed change, not the configuration.
        Models3DSingle.ModelType3DSetMagX(cmbSolidModel.SelectedIndex)
        UpdateResults()
    End Sub

    ''' <summary>
    ''' A part's "Download" cell downloads its model; the last two rows (blank and total) download
    ''' every model in the grid.
    ''' </summary>
    Private Sub grdPartsList_CellClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles grdPartsList.CellClick
        Dim szPathLocal As String
        Dim szModel As String

        If mbDuringLoad Then Exit Sub
        If e.RowIndex < 0 Then Exit Sub

        szPathLocal = Model3DFilePathLocal()
        With grdPartsList
            If e.RowIndex < .RowCount - 2 Then
                If e.ColumnIndex = SystemMagXConfiguration.RES_COLS_MAGX.enCC4_SOLIDMODEL Then
                    szModel = CStr(.Rows(e.RowIndex).Cells(e.ColumnIndex).Tag)
                    If szModel <> "" Then
                        Model3DDownloadDialog(Model3DFilePathRemoteMagX(), szPathLocal, enFile3DFamily.f1_MAGX, ".zip", Models3DSingle.Model3DGetSingle(mt3DModels, szModel), " for mag.x system")
                    End If
                End If
            ElseIf mcol3DModels.Count > 0 Then
                Model3DDownloadDialog(Model3DFilePathRemoteMagX(), szPathLocal, enFile3DFamily.f1_MAGX, ".zip", mt3DModels, " for mag.x system")
            End If
        End With

    End Sub

    Private Sub picDrawing_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles picDrawing.SizeChanged
        If mbDuringLoad Then Exit Sub

        ' The drawing is redone at the new size; the configuration is unchanged.
        SystemMagXConfiguration.MagX_DrawSystem(CInt(mlSystem), picDrawing, m_BitmapPartsDrg)
    End Sub

    Private Sub comPDF_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles comPDF.Click
        Lenses.LensPDFLoad(SystemMagXConfiguration.MAGX_PDF_BROCHURE, "mag.x brochure PDF:")
    End Sub

End Class
