Imports System.Drawing
Imports System.Windows.Forms

''' <summary>
''' The Mivanex set-up dialog (lens grid and lists, FWD-vs-mag chart, vignetting plot), the Mivanex
''' configurator (choices, parts grid, undo/redo/new, drawing, Excel and quote) and the afocal
''' limits, driven through the Mivanex drop-down of frmMain, its results grid and the
''' dialogs' own controls.
''' </summary>
Public Class MivanexTests
    Implements IDisposable

    Private ReadOnly frm As frmMain = TheProgram.MainForm
    Private ReadOnly mnErrorsAtStart As Integer
    Private mtPosted As Threading.ManualResetEvent

    Public Sub New()
        TheProgram.Click(frm.tlbbuNew)
        mnErrorsAtStart = Ui.mtErrors.Count
    End Sub

    ''' <summary>A failed test may leave its dialogs open: close them, newest first, so the next test starts clean.</summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        For nTry As Integer = 1 To 6
            Dim tOpen As Form = Ui.Run(Function() Application.OpenForms.Cast(Of Form)().LastOrDefault(Function(f) f.Visible AndAlso f.Modal))
            If tOpen Is Nothing Then Exit For
            Ui.Run(Sub() tOpen.Close())
            Threading.Thread.Sleep(500)
        Next
    End Sub

#Region "helpers"

    ''' <summary>Starts what opens a modal dialog, notes when that has finished, and waits for the dialog.</summary>
    Private Function OpenDialog(Of T As Form)(ByVal tOpen As Action) As T
        Dim tDone As New Threading.ManualResetEvent(False)
        mtPosted = tDone
        Ui.Post(Sub()
                    Try
                        tOpen()
                    Finally
                        tDone.Set()
                    End Try
                End Sub)
        Return CType(Ui.WaitForForm(Function(f) TypeOf f Is T), T)
    End Function

    ''' <summary>Closes the dialog opened by OpenDialog (OK, Cancel...) and waits for its caller to end.</summary>
    Private Sub CloseDialog(ByVal tClose As Action)
        Ui.Run(tClose)
        Assert.True(mtPosted.WaitOne(60000), "the dialog's caller did not finish")
        Ui.Run(Sub() Application.DoEvents())
        Assert.True(Ui.mtErrors.Count = mnErrorsAtStart, String.Join(vbLf, Ui.mtErrors))
    End Sub

    ''' <summary>Through an accessory label's dialog, adds the first option and presses OK; gives the dialog's count of chosen accessories before OK.</summary>
    Private Function AddFirstAccessoryOption(ByVal lblAccess As Label) As Integer
        Dim tConfigPosted As Threading.ManualResetEvent = mtPosted
        Dim dlgAcc As frmMivanexAccessories = OpenDialog(Of frmMivanexAccessories)(Sub() TheProgram.Raise(lblAccess, "OnClick"))
        Ui.Run(Sub()
                   dlgAcc.lstAccessOptions.SelectedIndex = 0
                   dlgAcc.comItemAdd.PerformClick()
               End Sub)
        Dim nChosen As Integer = Ui.Run(Function() dlgAcc.grdAccessCurr.RowCount)
        CloseDialog(Sub() dlgAcc.comOK.PerformClick())
        mtPosted = tConfigPosted
        Return nChosen
    End Function

    Private Function MivanexMenu(ByVal nItem As Integer) As Action
        Return Sub() frm.tlbdropbuSystemMivanex.DropDownItems(nItem).PerformClick()
    End Function

    ''' <summary>The Mivanex set-up as a user does it: C-Mount, the standard lens classes, one lower lens and one camera tube, OK.</summary>
    Private Sub SetupMivanexSpecs(ByVal nLowerLens As Integer, ByVal nCamTube As Integer)
        Dim dlg As frmMivanexSetup = OpenDialog(Of frmMivanexSetup)(MivanexMenu(0))
        Ui.Run(Sub()
                   dlg.lstCameraAdapter.SelectedIndex = 0
                   dlg.lstTypeRowCameraTubeClass.SelectedIndex = 0
                   dlg.lstTypeColLowerLensClass.SelectedIndex = 0
                   dlg.lstLowerLenses.SelectedIndex = nLowerLens
                   dlg.lstCameraTubes.SelectedIndex = nCamTube
               End Sub)
        CloseDialog(Sub() dlg.comOK.PerformClick())
    End Sub

    ''' <summary>The ranks (1 = best) of the Mivanex systems in the results.</summary>
    Private Function MivanexRanks() As List(Of Integer)
        Return Ui.Run(Function()
                          Dim tRanks As New List(Of Integer)
                          For nRank As Integer = 1 To Systems.TotalSystemsGood()
                              If Systems.GetSysDataLensFamily(Systems.FindSystemForItem(nRank)) = ValteLixConsts.CyneTiaLensType.enLT_Mivanex Then tRanks.Add(nRank)
                          Next
                          Return tRanks
                      End Function)
    End Function

    Private Function LensNameOfRank(ByVal nRank As Integer) As String
        Return Trim(TheProgram.RowTexts(frm.grdResNET, Systems.EXTR_ROWS + nRank - 1)(Systems.SysResCols.enSR_LensName - 1))
    End Function

    ''' <summary>Selects the results row of that rank, then right-clicks it, which opens the configurator.</summary>
    Private Function OpenConfiguratorByRightClick(ByVal nRank As Integer) As frmMivanexConfiguration
        Dim nRow As Integer = Systems.EXTR_ROWS + nRank - 1
        Ui.Run(Sub() frm.grdResNET.CurrentCell = frm.grdResNET(1, nRow))
        Dim dlg As frmMivanexConfiguration = OpenDialog(Of frmMivanexConfiguration)(
            Sub() frm.grdResNET.GetType().GetMethod("OnCellMouseClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(frm.grdResNET,
                New Object() {New DataGridViewCellMouseEventArgs(1, nRow, 5, 5, New MouseEventArgs(MouseButtons.Right, 1, 5, 5, 0))}))
        Return dlg
    End Function

    ''' <summary>A Mivanex system ranked first and its configurator open on the default configuration.</summary>
    Private Function OpenConfiguratorOnMivanex() As frmMivanexConfiguration
        SetupMivanexSpecs(1, 1)
        Dim dlg As frmMivanexConfiguration = OpenConfiguratorByRightClick(MivanexRanks()(0))
        Ui.Run(Sub() dlg.tlbbuNewConfig.PerformClick())
        Return dlg
    End Function

    ''' <summary>The parts grid as the user reads it: one string array per row.</summary>
    Private Function PartsRows(ByVal dlg As frmMivanexConfiguration) As List(Of String())
        Return Ui.Run(Function()
                          Dim tRows As New List(Of String())
                          For nRow As Integer = 0 To dlg.grdPartsList.RowCount - 1
                              tRows.Add(dlg.grdPartsList.Rows(nRow).Cells.Cast(Of DataGridViewCell)().Select(Function(c) If(TypeOf c.Value Is String, CStr(c.Value), "")).ToArray())
                          Next
                          Return tRows
                      End Function)
    End Function

    ''' <summary>The project's stubs/ folder (stand-ins such as xdg-open), found above the program's folder.</summary>
    Private Shared Function StubsFolder() As String
        Dim tDir As IO.DirectoryInfo = New IO.DirectoryInfo(TheProgram.AppFolder)
        Do Until IO.File.Exists(IO.Path.Combine(tDir.FullName, "stubs", "xdg-open"))
            tDir = tDir.Parent
        Loop
        Return IO.Path.Combine(tDir.FullName, "stubs")
    End Function

    Private Shared Function PrivateField(ByVal tModule As Type, ByVal szName As String) As Object
        Return tModule.GetField(szName, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static).GetValue(Nothing)
    End Function

    Private Shared Function Centre(ByVal rect As Rectangle) As Point
        Return New Point(rect.Left + rect.Width \ 2, rect.Top + rect.Height \ 2)
    End Function

    Private Shared Sub MouseUpAt(ByVal ctl As Control, ByVal pt As Point, Optional ByVal nButton As MouseButtons = MouseButtons.Left)
        TheProgram.Raise(ctl, "OnMouseUp", New MouseEventArgs(nButton, 1, pt.X, pt.Y, 0))
    End Sub

    Private Shared Function ImageBytes(ByVal pic As PictureBox) As Byte()
        Return Ui.Run(Function()
                          Using ms As New IO.MemoryStream
                              pic.Image.Save(ms, Imaging.ImageFormat.Png)
                              Return ms.ToArray()
                          End Using
                      End Function)
    End Function

#End Region

#Region "Mivanex set-up"

    <Fact>
    Public Sub SetupOkSetsTheSpecsOfTheChosenCombinationAndRanksItFirst()
        SetupMivanexSpecs(1, 1)
        Assert.Equal(86.0!, Requirements.ReqsGetSpecCongVal())
        Assert.Equal(-0.5!, Ui.Run(Function() Requirements.ReqsGetSpecObjSize_Mag()))
        Assert.Equal("Mivanex FUSION: 1xLL 0.5xCT", LensNameOfRank(1))
    End Sub

    ''' <summary>
    ''' In the simple view the chart and vignetting plot are drawn at a usable size, and a click on
    ''' a lone Mivanex marker selects its combination in both lists and in the system data grid.
    ''' </summary>
    <Fact>
    Public Sub ClickOnAChartMarkerSelectsThatCombination()
        Dim dlg As frmMivanexSetup = OpenDialog(Of frmMivanexSetup)(MivanexMenu(0))
        Ui.Run(Sub()
                   dlg.chkBoxShowChart.Checked = False
                   dlg.lstTypeRowCameraTubeClass.SelectedIndex = 0
                   dlg.lstTypeColLowerLensClass.SelectedIndex = 0
                   dlg.lstLowerLenses.SelectedIndex = 2
                   dlg.lstCameraTubes.SelectedIndex = 3
               End Sub)
        Assert.True(Ui.Run(Function() dlg.picFWDvMag.Height) > 80, "FWD chart height " & Ui.Run(Function() dlg.picFWDvMag.Height))
        Assert.True(Ui.Run(Function() dlg.picVignet.Height) > 80, "vignetting plot height " & Ui.Run(Function() dlg.picVignet.Height))
        ' The marker of 0.5xLL 0.4xCT (FWD 165, mag 0.2), where the chart plotted it.
        Dim tMarker As Rectangle = Ui.Run(Function()
                                              Dim tPlots As Array = CType(PrivateField(GetType(PlotMagFWDAfocal), "mtPlotAfocals"), Array)
                                              For Each tPlot As Object In tPlots
                                                  If CStr(tPlot.GetType().GetField("szPartNos").GetValue(tPlot)) = "35-00-10-000/35-08-00-000" Then Return CType(tPlot.GetType().GetField("rectPlotPosn").GetValue(tPlot), Rectangle)
                                              Next
                                              Return Rectangle.Empty
                                          End Function)
        Assert.False(tMarker.IsEmpty)
        MouseUpAt(dlg.picFWDvMag, Centre(tMarker))
        Assert.Equal(0, Ui.Run(Function() dlg.lstLowerLenses.SelectedIndex))
        Assert.Equal(0, Ui.Run(Function() dlg.lstCameraTubes.SelectedIndex))
        Assert.Contains("35-00-10-000", TheProgram.RowTexts(dlg.grdSelSystem, 0)(0))
        ' Refilling the system data grid for the standard sensors keeps its four columns.
        Ui.Run(Sub() dlg.chkBoxShowStandardSensors.Checked = Not dlg.chkBoxShowStandardSensors.Checked)
        Ui.Run(Sub() dlg.chkBoxShowStandardSensors.Checked = Not dlg.chkBoxShowStandardSensors.Checked)
        Assert.Equal(4, Ui.Run(Function() dlg.grdSelSystem.ColumnCount))
        CloseDialog(Sub() dlg.comCancel.PerformClick())
    End Sub

    ''' <summary>The chart's scale buttons: "←" pulls in the FWD maximum, "r" resets the scales.</summary>
    <Fact>
    Public Sub ChartScaleButtonsZoomAndResetTheFWDAxis()
        Dim dlg As frmMivanexSetup = OpenDialog(Of frmMivanexSetup)(MivanexMenu(0))
        Ui.Run(Sub() dlg.chkBoxShowChart.Checked = False)
        Dim tButtons As Rectangle() = Ui.Run(Function() CType(CType(PrivateField(GetType(PlotMagFWDAfocal), "mrectScaleLimButtons"), Rectangle()).Clone(), Rectangle()))
        Dim tLimits As Single() = CType(PrivateField(GetType(PlotMagFWDAfocal), "msScaleLims"), Single())
        Assert.Equal(600.0!, tLimits(1))
        MouseUpAt(dlg.picFWDvMag, Centre(tButtons(1)))       ' PO_X_MAX
        Assert.Equal(500.0!, tLimits(1))
        MouseUpAt(dlg.picFWDvMag, Centre(tButtons(4)))       ' PO_RESET
        Assert.Equal(600.0!, tLimits(1))
        CloseDialog(Sub() dlg.comCancel.PerformClick())
    End Sub

    <Fact>
    Public Sub RightClickOnTheChartOpensTheAfocalLimits()
        Dim dlg As frmMivanexSetup = OpenDialog(Of frmMivanexSetup)(MivanexMenu(0))
        Ui.Run(Sub() dlg.chkBoxShowChart.Checked = False)
        Dim tSetupPosted As Threading.ManualResetEvent = mtPosted
        Dim dlgLimits As frmAfocalLimits = OpenDialog(Of frmAfocalLimits)(Sub() MouseUpAt(dlg.picFWDvMag, New Point(100, 50), MouseButtons.Right))
        Assert.Contains("Current Limits", Ui.Run(Function() dlgLimits.lblResCurrLimits.Text))
        CloseDialog(Sub() dlgLimits.comCancel.PerformClick())
        mtPosted = tSetupPosted
        CloseDialog(Sub() dlg.comCancel.PerformClick())
    End Sub

    ''' <summary>The vignetting plot's buttons: "Coax" toggles the coax view, "7:1" shows the 7:1 zoom.</summary>
    <Fact>
    Public Sub VignettingButtonsSwitchTheCoaxAndZoomView()
        Dim dlg As frmMivanexSetup = OpenDialog(Of frmMivanexSetup)(MivanexMenu(0))
        Ui.Run(Sub() dlg.chkBoxShowChart.Checked = False)
        Dim tButtons As Rectangle() = Ui.Run(Function() CType(CType(PrivateField(GetType(SystemMivanexVignet), "mrectCoaxZoomTypeButtons"), Rectangle()).Clone(), Rectangle()))
        Dim bCoax As Boolean = CBool(PrivateField(GetType(SystemMivanexVignet), "mbDisplayCoax"))
        MouseUpAt(dlg.picVignet, Centre(tButtons(0)))
        Assert.Equal(Not bCoax, CBool(PrivateField(GetType(SystemMivanexVignet), "mbDisplayCoax")))
        MouseUpAt(dlg.picVignet, Centre(tButtons(2)))
        Assert.Equal(SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_ZOOM.ZOOM7, CType(PrivateField(GetType(SystemMivanexVignet), "mnDisplayConfigTypeZoom"), SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_ZOOM))
        MouseUpAt(dlg.picVignet, Centre(tButtons(1)))
        Assert.Equal(SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_ZOOM.FIXED, CType(PrivateField(GetType(SystemMivanexVignet), "mnDisplayConfigTypeZoom"), SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_ZOOM))
        MouseUpAt(dlg.picVignet, Centre(tButtons(0)))
        CloseDialog(Sub() dlg.comCancel.PerformClick())
    End Sub

    ''' <summary>Switching to the advanced chart shows the selected combination as the grid's current cell.</summary>
    <Fact>
    Public Sub AdvancedChartHighlightsTheSelectedCombination()
        Dim dlg As frmMivanexSetup = OpenDialog(Of frmMivanexSetup)(MivanexMenu(0))
        Ui.Run(Sub()
                   dlg.chkBoxShowChart.Checked = False
                   dlg.lstLowerLenses.SelectedIndex = 2
                   dlg.lstCameraTubes.SelectedIndex = 1
                   dlg.chkBoxShowChart.Checked = True
               End Sub)
        Assert.Equal(3, Ui.Run(Function() dlg.grdLensCombo.CurrentCell.ColumnIndex))
        Assert.Equal(1, Ui.Run(Function() dlg.grdLensCombo.CurrentCell.RowIndex))
        ' A click on another cell selects that combination.
        Ui.Run(Sub() dlg.grdLensCombo.CurrentCell = dlg.grdLensCombo(2, 3))
        Assert.Equal(1, Ui.Run(Function() dlg.lstLowerLenses.SelectedIndex))
        Assert.Equal(3, Ui.Run(Function() dlg.lstCameraTubes.SelectedIndex))
        Ui.Run(Sub() dlg.chkBoxShowChart.Checked = False)
        CloseDialog(Sub() dlg.comCancel.PerformClick())
    End Sub

    ''' <summary>
    ''' Under Zoom 12.5:1 with every option ticked, lines wrap in their 100 px columns (the 0.5x
    ''' lens's DOF, "Coax not recommended"): each row and the column headers are tall enough for them.
    ''' </summary>
    <Fact>
    Public Sub AdvancedChartRowsFitTheirWrappedLines()
        Dim dlg As frmMivanexSetup = OpenDialog(Of frmMivanexSetup)(MivanexMenu(0))
        Dim tExtra As CheckBox() = {dlg.chkDispA05, dlg.chkDispB01, dlg.chkDispB05}
        Ui.Run(Sub()
                   dlg.lstGridDisplayZoomType.SelectedIndex = 2
                   For Each tBox As CheckBox In tExtra
                       tBox.Checked = True
                   Next
                   dlg.chkBoxShowChart.Checked = True
               End Sub)
        Dim fnWrapped As Func(Of DataGridViewCell, Integer) =
            Function(c) TextRenderer.MeasureText(CStr(c.Value), c.InheritedStyle.Font, New Size(c.OwningColumn.Width - c.InheritedStyle.Padding.Horizontal, 0), TextFormatFlags.WordBreak).Height
        Ui.Run(Sub()
                   For Each tCol As DataGridViewColumn In dlg.grdLensCombo.Columns
                       Assert.True(dlg.grdLensCombo.ColumnHeadersHeight >= fnWrapped(tCol.HeaderCell), tCol.HeaderText)
                   Next
                   For Each tRow As DataGridViewRow In dlg.grdLensCombo.Rows
                       For Each tCell As DataGridViewCell In tRow.Cells
                           Assert.True(tRow.Height >= fnWrapped(tCell), CStr(tCell.Value))
                       Next
                   Next
                   dlg.chkBoxShowChart.Checked = False
                   For Each tBox As CheckBox In tExtra
                       tBox.Checked = False
                   Next
                   dlg.lstGridDisplayZoomType.SelectedIndex = 0
               End Sub)
        CloseDialog(Sub() dlg.comCancel.PerformClick())
    End Sub

#End Region

#Region "Mivanex configurator"

    ''' <summary>
    ''' The parts grid lists the default configuration with the shipped prices (pricesMivanex.txt)
    ''' and weights and lengths (partslistMivanex51.txt), and the totals row adds them up.
    ''' </summary>
    <Fact>
    Public Sub ConfiguratorPartsGridShowsShippedCostsWeightsAndTotals()
        Dim dlg As frmMivanexConfiguration = OpenConfiguratorOnMivanex()
        Assert.Contains("Mivanex FUSION: 1xLL 0.5xCT", Ui.Run(Function() dlg.Text))
        Dim tRows As List(Of String()) = PartsRows(dlg)
        Dim tAdapter As String() = tRows.First(Function(r) r(4) = "35-08-70-000")
        Assert.Equal("C Mount", tAdapter(2))
        Assert.Equal("$95", tAdapter(6))
        Assert.Equal("40g", tAdapter(7))
        Assert.Equal("10mm", tAdapter(8))
        Dim tLens As String() = tRows.First(Function(r) r(4) = "35-00-08-000")
        Assert.NotEqual("$0", tLens(6))
        Dim sCost As Single = 0, sWeight As Single = 0
        For Each tRow As String() In tRows.Take(tRows.Count - 1)
            sCost += CSng(Val(tRow(6).Replace("$", "")))
            sWeight += CSng(Val(tRow(7)))
        Next
        Dim tTotal As String() = tRows.Last()
        Assert.Equal("Totals", tTotal(0))
        Assert.Equal("$" & sCost, tTotal(6))
        Assert.StartsWith(Format(sWeight, "#g"), tTotal(7))
        CloseDialog(Sub() dlg.tlbbuClose.PerformClick())
    End Sub

    ''' <summary>
    ''' Undo steps back over one change at a time, Redo steps forward again, and New can be undone:
    ''' X95 stand, then coaxial lighting, then fluorescence analysis.
    ''' </summary>
    <Fact>
    Public Sub UndoRedoAndNewStepThroughEarlierConfigurations()
        Dim dlg As frmMivanexConfiguration = OpenConfiguratorOnMivanex()
        Dim fStand As Predicate(Of String()) = Function(r) r(0) = "Miscellaneous"
        Dim fCoax As Predicate(Of String()) = Function(r) r(0) = "Coax Light"
        Dim fFluor As Predicate(Of String()) = Function(r) r(4) = "35-07-03-000"
        Ui.Run(Sub() dlg.chkSysMisc_X95Stand.Checked = True)
        Ui.Run(Sub() dlg.lstConfigTypeLighting.SelectedIndex = 1)
        Ui.Run(Sub() dlg.lstConfigTypeAnalysis.SelectedIndex = 1)
        Dim tRows As List(Of String()) = PartsRows(dlg)
        Assert.True(tRows.Exists(fStand) AndAlso tRows.Exists(fCoax) AndAlso tRows.Exists(fFluor))
        Ui.Run(Sub() dlg.tlbbuUndo.PerformClick())
        tRows = PartsRows(dlg)
        Assert.True(tRows.Exists(fStand) AndAlso tRows.Exists(fCoax) AndAlso Not tRows.Exists(fFluor), "first undo")
        Assert.Equal(0, Ui.Run(Function() dlg.lstConfigTypeAnalysis.SelectedIndex))
        Ui.Run(Sub() dlg.tlbbuUndo.PerformClick())
        tRows = PartsRows(dlg)
        Assert.True(tRows.Exists(fStand) AndAlso Not tRows.Exists(fCoax), "second undo")
        Assert.Equal(0, Ui.Run(Function() dlg.lstConfigTypeLighting.SelectedIndex))
        Ui.Run(Sub() dlg.tlbbuUndo.PerformClick())
        Assert.False(PartsRows(dlg).Exists(fStand), "third undo")
        Assert.False(Ui.Run(Function() dlg.chkSysMisc_X95Stand.Checked))
        Ui.Run(Sub() dlg.tlbbuRedo.PerformClick())
        Ui.Run(Sub() dlg.tlbbuRedo.PerformClick())
        tRows = PartsRows(dlg)
        Assert.True(tRows.Exists(fStand) AndAlso tRows.Exists(fCoax) AndAlso Not tRows.Exists(fFluor), "two redos")
        Assert.Equal(1, Ui.Run(Function() dlg.lstConfigTypeLighting.SelectedIndex))
        Ui.Run(Sub() dlg.tlbbuNewConfig.PerformClick())
        tRows = PartsRows(dlg)
        Assert.False(tRows.Exists(fStand) OrElse tRows.Exists(fCoax), "new")
        Ui.Run(Sub() dlg.tlbbuUndo.PerformClick())
        tRows = PartsRows(dlg)
        Assert.True(tRows.Exists(fStand) AndAlso tRows.Exists(fCoax), "undo of new")
        CloseDialog(Sub() dlg.tlbbuClose.PerformClick())
    End Sub

    ''' <summary>Undo and Redo of a zoom type change offer the restored type's zoom modules, its module selected.</summary>
    <Fact>
    Public Sub UndoAndRedoOfAZoomTypeChangeOfferThatTypesZoomModules()
        Dim dlg As frmMivanexConfiguration = OpenConfiguratorOnMivanex()
        Ui.Run(Sub() dlg.lstConfigTypeZM_Br1.SelectedIndex = 1)
        Ui.Run(Sub() dlg.tlbbuUndo.PerformClick())
        Assert.Equal(1, Ui.Run(Function() dlg.lstLvl3ZM_TypesBr1.Items.Count))
        Assert.Equal(0, Ui.Run(Function() dlg.lstLvl3ZM_TypesBr1.SelectedIndex))
        Assert.Contains(PartsRows(dlg), Function(r) r(4) = "35-07-20-000")
        Ui.Run(Sub() dlg.tlbbuRedo.PerformClick())
        Assert.Equal(3, Ui.Run(Function() dlg.lstLvl3ZM_TypesBr1.Items.Count))
        Assert.NotEqual(-1, Ui.Run(Function() dlg.lstLvl3ZM_TypesBr1.SelectedIndex))
        Assert.DoesNotContain(PartsRows(dlg), Function(r) r(4) = "35-07-20-000")
        CloseDialog(Sub() dlg.tlbbuClose.PerformClick())
    End Sub

    ''' <summary>"New" after a 7:1 zoom gives the fixed magnification with its aperture set.</summary>
    <Fact>
    Public Sub NewAfterAZoomGivesTheApertureSet()
        Dim dlg As frmMivanexConfiguration = OpenConfiguratorOnMivanex()
        Ui.Run(Sub()
                   dlg.lstConfigTypeZM_Br1.SelectedIndex = 1
                   dlg.tlbbuNewConfig.PerformClick()
               End Sub)
        Assert.Equal(0, Ui.Run(Function() dlg.lstConfigTypeZM_Br1.SelectedIndex))
        Assert.Contains(PartsRows(dlg), Function(r) r(4) = "35-07-20-000")
        CloseDialog(Sub() dlg.tlbbuClose.PerformClick())
    End Sub

    ''' <summary>
    ''' The first branch's camera tube list changes the configuration, its parts and its drawing
    ''' NB the list is shown disabled ("branch one [fixed]", UpdateCtrlVis), so only the
    ''' program sets it; this drives its handler as a selection would.
    ''' </summary>
    <Fact>
    Public Sub BranchOneCameraTubeChoiceChangesTheConfigurationAndDrawing()
        Dim dlg As frmMivanexConfiguration = OpenConfiguratorOnMivanex()
        Ui.Run(Sub() dlg.tabResults.SelectedTab = dlg.tabResultsDrg)
        Dim szTube As String = SystemMivanexConfiguration.LvlPartNosZ(0, SystemMivanexConfiguration.MIVANEX_LEVEL.LVL2_CAMERA_TUBE)
        Dim tDrawing As Byte() = ImageBytes(dlg.picDrawing)
        Dim nOther As Integer = Ui.Run(Function() If(dlg.lstLvl2CT_TypesBr1.SelectedIndex = 0, 1, 0))
        Ui.Run(Sub() dlg.lstLvl2CT_TypesBr1.SelectedIndex = nOther)
        Dim szNewTube As String = SystemMivanexConfiguration.LvlPartNosZ(0, SystemMivanexConfiguration.MIVANEX_LEVEL.LVL2_CAMERA_TUBE)
        Assert.NotEqual(szTube, szNewTube)
        Assert.Contains(PartsRows(dlg), Function(r) r(4) = szNewTube)
        Assert.DoesNotContain(PartsRows(dlg), Function(r) r(4) = szTube)
        Assert.NotEqual(tDrawing, ImageBytes(dlg.picDrawing))
        Ui.Run(Sub() dlg.tlbbuUndo.PerformClick())
        Assert.Equal(szTube, SystemMivanexConfiguration.LvlPartNosZ(0, SystemMivanexConfiguration.MIVANEX_LEVEL.LVL2_CAMERA_TUBE))
        CloseDialog(Sub() dlg.tlbbuClose.PerformClick())
    End Sub

    ''' <summary>
    ''' The layout choice: two camera branches add the second branch's parts and the path splitter.
    ''' The zoom choice puts a zoom module in place of the fixed one.
    ''' </summary>
    <Fact>
    Public Sub LayoutAndZoomChoicesChangeTheParts()
        Dim dlg As frmMivanexConfiguration = OpenConfiguratorOnMivanex()
        Dim szZoomFixed As String = SystemMivanexConfiguration.LvlPartNosZ(0, SystemMivanexConfiguration.MIVANEX_LEVEL.LVL3_ZOOM_MODULE)
        Ui.Run(Sub() dlg.lstConfigTypeZM_Br1.SelectedIndex = 1)
        Dim szZoom7 As String = SystemMivanexConfiguration.LvlPartNosZ(0, SystemMivanexConfiguration.MIVANEX_LEVEL.LVL3_ZOOM_MODULE)
        Assert.NotEqual(szZoomFixed, szZoom7)
        Assert.Contains(PartsRows(dlg), Function(r) r(4) = szZoom7)
        Ui.Run(Sub() dlg.lstConfigTypeLayout.SelectedIndex = 1)
        Dim tRows As List(Of String()) = PartsRows(dlg)
        Assert.Contains(tRows, Function(r) r(0) = "Branch 2")
        Assert.Contains(tRows, Function(r) r(0) = "Path splitter")
        ' Fluorescence switches on the coax light, and its parts are listed.
        Ui.Run(Sub()
                   dlg.lstConfigTypeLighting.SelectedIndex = SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_LIGHTING.NONE
                   dlg.lstConfigTypeAnalysis.SelectedIndex = SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_ANALYSIS.FLUORESCENSE
               End Sub)
        Assert.Contains(PartsRows(dlg), Function(r) r(0) = "Coax Light")
        ' Polarisation needs the coax light, so a ring light alone steps it down to standard.
        Ui.Run(Sub()
                   dlg.lstConfigTypeAnalysis.SelectedIndex = SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_ANALYSIS.POLARISATION
                   dlg.lstConfigTypeLighting.SelectedIndex = SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_LIGHTING.RINGLIGHT
               End Sub)
        Assert.Equal(SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_ANALYSIS.STANDARD, Ui.Run(Function() SystemMivanexConfiguration.ConfigTypeAnalysis))
        Assert.Equal(0, Ui.Run(Function() dlg.lstConfigTypeAnalysis.SelectedIndex))
        ' A mirror cube on the second branch's path reverses its image: in bino the accessories
        ' below the zoom module are shared, in stereo that branch has its own zoom and tube ones.
        Assert.True(MirrorCubeReversesBranchTwo(dlg, dlg.lblLvl3ZM_AccessBr1))
        Ui.Run(Sub() dlg.lstConfigTypeLayout.SelectedIndex = SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_LAYOUT.OCT2_DUAL_IN_LVL3ZM)
        Assert.True(MirrorCubeReversesBranchTwo(dlg, dlg.lblLvl3ZM_AccessBr2))
        Assert.True(MirrorCubeReversesBranchTwo(dlg, dlg.lblLvl2CT_AccessBr2))
        CloseDialog(Sub() dlg.tlbbuClose.PerformClick())
    End Sub

    ''' <summary>Adds a mirror cube through an accessory label's dialog; True when the second branch's image caption changes.</summary>
    Private Function MirrorCubeReversesBranchTwo(ByVal dlg As frmMivanexConfiguration, ByVal lblAccess As Label) As Boolean
        Dim szImage As String = Ui.Run(Function() dlg.lblSelSystemImageRevBr2.Text)
        AddFirstAccessoryOption(lblAccess)
        Return szImage <> Ui.Run(Function() dlg.lblSelSystemImageRevBr2.Text)
    End Function

    ''' <summary>
    ''' A second branch's camera tube shows in that branch's overview, and the 7:1 zoom stepper's
    ''' controller shows on the Control System tab.
    ''' </summary>
    <Fact>
    Public Sub TubeAndZoomStepperChoicesUpdateTheOverviewAndControlTab()
        Dim dlg As frmMivanexConfiguration = OpenConfiguratorOnMivanex()
        Ui.Run(Sub()
                   dlg.lstConfigTypeLayout.SelectedIndex = 1
                   dlg.lstLvl2CT_TypesBr2.SelectedIndex = 4
               End Sub)
        Assert.Contains(SystemMivanexConfiguration.LvlPartNosZ(1, SystemMivanexConfiguration.MIVANEX_LEVEL.LVL2_CAMERA_TUBE), Ui.Run(Function() dlg.lblSelSystemOverallBr2.Text))
        Ui.Run(Sub()
                   dlg.lstConfigTypeZM_Br1.SelectedIndex = 1
                   dlg.lstLvl3ZM_TypesBr1.SelectedIndex = 2
               End Sub)
        Assert.Contains(PartsRows(dlg), Function(r) r(0) = "Control Unit")
        Assert.Equal("Stepper controller:", Ui.Run(Function() dlg.lblSysCtrlCaption.Text))
        CloseDialog(Sub() dlg.tlbbuClose.PerformClick())
    End Sub

    ''' <summary>An accessory added through the accessories dialog appears in the parts grid.</summary>
    <Fact>
    Public Sub AccessoryAddedInTheAccessoriesDialogIsListed()
        Dim dlg As frmMivanexConfiguration = OpenConfiguratorOnMivanex()
        Assert.Equal(1, AddFirstAccessoryOption(dlg.lblLvl4LF_Access))
        Dim szPart As String = SystemMivanexConfiguration.AccessoryList(0, SystemMivanexConfiguration.MIVANEX_ACCESS_LIST.LVL4LW)(0).szPartCode
        Assert.Contains(PartsRows(dlg), Function(r) r(1) = "accessory" AndAlso r(4) = szPart)
        CloseDialog(Sub() dlg.tlbbuClose.PerformClick())
    End Sub

    ''' <summary>
    ''' The drawing's two buttons toggle the component drawings and the info box, and stay visible
    ''' (drawn over the system) whichever way they are set.
    ''' </summary>
    <Fact>
    Public Sub DrawingButtonsToggleDrawingsAndInfoBoxAndStayVisible()
        Dim dlg As frmMivanexConfiguration = OpenConfiguratorOnMivanex()
        ' A narrow drawing too low for the system at full size: it is scaled to the picture's
        ' height and fills it top to bottom, down to the buttons.
        Dim tSize As Size = Ui.Run(Function() dlg.picDrawing.Size)
        Ui.Run(Sub()
                   dlg.tabResults.SelectedTab = dlg.tabResultsDrg
                   dlg.picDrawing.Size = New Size(300, 400)
               End Sub)
        Dim bDrawings As Boolean = SystemMivanexConfiguration.InDiagCompDrgsShowGet()
        Dim bInfo As Boolean = SystemMivanexConfiguration.InDiagInfoBoxShowGet()
        Dim rectDrawings As Rectangle = CType(PrivateField(GetType(SystemMivanexConfiguration), "mRectInDiagCompDrgShow"), Rectangle)
        MouseUpAt(dlg.picDrawing, Centre(rectDrawings))
        Assert.Equal(Not bDrawings, SystemMivanexConfiguration.InDiagCompDrgsShowGet())
        Dim rectInfo As Rectangle = CType(PrivateField(GetType(SystemMivanexConfiguration), "mRectInDiagInfoBoxShow"), Rectangle)
        MouseUpAt(dlg.picDrawing, Centre(rectInfo))
        Assert.Equal(Not bInfo, SystemMivanexConfiguration.InDiagInfoBoxShowGet())
        For Each bOn As Boolean In {True, False}
            If SystemMivanexConfiguration.InDiagCompDrgsShowGet() <> bOn Then MouseUpAt(dlg.picDrawing, Centre(rectDrawings))
            If SystemMivanexConfiguration.InDiagInfoBoxShowGet() Then MouseUpAt(dlg.picDrawing, Centre(rectInfo))
            ' Inside its frame each button shows only its white face and black text, where the
            ' drawing would otherwise show its colours.
            For Each rect As Rectangle In {CType(PrivateField(GetType(SystemMivanexConfiguration), "mRectInDiagCompDrgShow"), Rectangle), CType(PrivateField(GetType(SystemMivanexConfiguration), "mRectInDiagInfoBoxShow"), Rectangle)}
                Dim nColoured As Integer = Ui.Run(Function()
                                                      Dim bmp As Bitmap = CType(dlg.picDrawing.Image, Bitmap)
                                                      Dim n As Integer = 0
                                                      For x As Integer = rect.Left + 2 To rect.Right - 3
                                                          For y As Integer = rect.Top + 2 To rect.Bottom - 3
                                                              Dim c As Color = bmp.GetPixel(x, y)
                                                              If Math.Max(Math.Abs(CInt(c.R) - c.G), Math.Abs(CInt(c.G) - c.B)) > 12 Then n += 1
                                                          Next
                                                      Next
                                                      Return n
                                                  End Function)
                Assert.True(nColoured = 0, "button covered by the drawing (component drawings " & bOn & ", info box off): " & nColoured & " coloured pixels")
            Next
        Next
        If SystemMivanexConfiguration.InDiagCompDrgsShowGet() <> bDrawings Then MouseUpAt(dlg.picDrawing, Centre(rectDrawings))
        If SystemMivanexConfiguration.InDiagInfoBoxShowGet() <> bInfo Then MouseUpAt(dlg.picDrawing, Centre(rectInfo))
        Ui.Run(Sub() dlg.picDrawing.Size = tSize)
        CloseDialog(Sub() dlg.tlbbuClose.PerformClick())
    End Sub

    ''' <summary>"Excel" writes the parts grid: headers (cost with its currency), then each part row with its cost as a number.</summary>
    <Fact>
    Public Sub ExcelExportWritesThePartsGrid()
        Dim dlg As frmMivanexConfiguration = OpenConfiguratorOnMivanex()
        Dim tRows As List(Of String()) = PartsRows(dlg)
        ' The sheet is saved as text and handed to the desktop (the xdg-open stand-in's log).
        Dim szLines As String() = IO.File.ReadAllLines(LoadPdf(dlg.tlbbuExcel, XdgOpenLog()).Split(ControlChars.Tab).Last())
        Dim szHeader As String() = szLines(0).Split(ControlChars.Tab)
        Assert.Equal({"Section", "Module", "Component", "Part number", "", "Cost [$]", "Weight", "In system length"}, szHeader.Take(8).ToArray())
        Dim tAdapterLine As String() = szLines.First(Function(l) l.Contains("35-08-70-000")).Split(ControlChars.Tab)
        Assert.Equal({"Optics", "Camera Adapter", "C Mount", "35-08-70-000", "1", "95", "40g", "10mm"}, tAdapterLine.Take(8).ToArray())
        For Each tRow As String() In tRows.Where(Function(r) r(4) <> "")
            Assert.Contains(szLines, Function(l) l.Contains(tRow(4) & vbTab & tRow(5) & vbTab & tRow(6).Replace("$", "")))
        Next
        CloseDialog(Sub() dlg.tlbbuClose.PerformClick())
    End Sub

    ''' <summary>"Quote" drafts the e-mail of the configured system (a mailto: link handed to the desktop).</summary>
    <Fact>
    Public Sub QuoteFromTheConfiguratorDraftsTheEmail()
        Dim dlg As frmMivanexConfiguration = OpenConfiguratorOnMivanex()
        Ui.Run(Sub()
                   dlg.lstConfigTypeLighting.SelectedIndex = 1
                   dlg.lstConfigTypeAnalysis.SelectedIndex = SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_ANALYSIS.FLUORESCENSE
               End Sub)
        Dim szLog As String = IO.Path.Combine(IO.Path.GetTempPath(), "mivanextests-xdg.log")
        IO.File.Delete(szLog)
        Dim szPathPrev As String = Environment.GetEnvironmentVariable("PATH")
        Dim szLogPrev As String = Environment.GetEnvironmentVariable("XDG_OPEN_LOG")
        Environment.SetEnvironmentVariable("PATH", StubsFolder() & IO.Path.PathSeparator & szPathPrev)
        Environment.SetEnvironmentVariable("XDG_OPEN_LOG", szLog)
        Try
            Ui.Run(Sub() dlg.tlbbuQuote.PerformClick())
            Dim tEnd As Date = Now.AddSeconds(20)
            Do While Not IO.File.Exists(szLog) AndAlso Now < tEnd
                Threading.Thread.Sleep(200)
            Loop
        Finally
            Environment.SetEnvironmentVariable("PATH", szPathPrev)
            Environment.SetEnvironmentVariable("XDG_OPEN_LOG", szLogPrev)
        End Try
        Threading.Thread.Sleep(500)
        Dim szMail As String = Uri.UnescapeDataString(IO.File.ReadAllText(szLog))
        Assert.Contains("mailto:", szMail)
        Assert.Contains("Mivanex FUSION: 1xLL 0.5xCT", szMail)
        Assert.Contains("35-08-70-000", szMail)
        Assert.Contains("COAX", szMail.ToUpper())
        ' The lower fluorescence holder priced in the parts grid is quoted too.
        Assert.Contains("35-07-03-000", szMail)
        CloseDialog(Sub() dlg.tlbbuClose.PerformClick())
    End Sub

#End Region

#Region "Afocal limits"

    ''' <summary>
    ''' A wider magnification tolerance lets more Mivanex systems in, and the maximum number of
    ''' systems caps them; OK applies the limits and re-runs the search.
    ''' </summary>
    <Fact>
    Public Sub AfocalLimitsToleranceAndMaximumChangeTheMivanexSolutions()
        SetupMivanexSpecs(1, 1)
        Dim tSaved As PlotMagFWDAfocal.AfocalConstraints = PlotMagFWDAfocal.LimValues
        Try
            Assert.Single(MivanexRanks())
            Dim dlg As frmAfocalLimits = OpenDialog(Of frmAfocalLimits)(MivanexMenu(3))
            Ui.Run(Sub()
                       dlg.cmbLimMagPercent.SelectedIndex = dlg.cmbLimMagPercent.Items.Count - 1      ' +/-50%
                       dlg.cmbAfocalMaxNos.SelectedIndex = 0                                        ' all solutions
                   End Sub)
            CloseDialog(Sub() dlg.comOK.PerformClick())
            Dim nAll As Integer = MivanexRanks().Count
            Assert.True(nAll > 2, "Mivanex solutions with +/-50%: " & nAll)
            dlg = OpenDialog(Of frmAfocalLimits)(MivanexMenu(3))
            Ui.Run(Sub() dlg.cmbAfocalMaxNos.SelectedIndex = 2)
            CloseDialog(Sub() dlg.comOK.PerformClick())
            Assert.Equal(2, MivanexRanks().Count)
        Finally
            Ui.Run(Sub()
                       PlotMagFWDAfocal.LimValues = tSaved
                       frm.tlbbuNew.PerformClick()
                   End Sub)
        End Try
    End Sub

    ''' <summary>FWD limits in millimetres replace the data-file FWD range.</summary>
    <Fact>
    Public Sub AfocalLimitsFWDInMillimetresUseTheChosenMinAndMax()
        SetupMivanexSpecs(1, 1)
        Dim tSaved As PlotMagFWDAfocal.AfocalConstraints = PlotMagFWDAfocal.LimValues
        Try
            ' A target 20 mm beyond every data-file range of the 1x lower lens (FWD 86).
            TheProgram.EnterText(frm.txtSpecCongVal, "106")
            Assert.Empty(MivanexRanks())
            Dim dlg As frmAfocalLimits = OpenDialog(Of frmAfocalLimits)(MivanexMenu(3))
            Ui.Run(Sub()
                       dlg.cmbLimFWDType.SelectedIndex = PlotMagFWDAfocal.AfocalLimFWDType.ALFWD_MM
                       dlg.cmbLimFWDMin.SelectedIndex = 4          ' -25mm
                       dlg.cmbLimFWDMax.SelectedIndex = 0          ' +5mm
                   End Sub)
            Assert.True(Ui.Run(Function() dlg.cmbLimFWDMin.Enabled))
            CloseDialog(Sub() dlg.comOK.PerformClick())
            Assert.NotEmpty(MivanexRanks())
            Assert.Equal("Mivanex FUSION: 1xLL 0.5xCT", LensNameOfRank(MivanexRanks()(0)))
        Finally
            Ui.Run(Sub()
                       PlotMagFWDAfocal.LimValues = tSaved
                       frm.tlbbuNew.PerformClick()
                   End Sub)
        End Try
    End Sub

#End Region

End Class
