Imports System.Drawing
Imports System.Windows.Forms

''' <summary>
''' The mag.x setup and configurator, the right-click on the selected row, the choices kept in
''' the INI and the .SPEC file, and the rules the configurator rests on, driven through frmMain's
''' mag.x drop-down, its results grid and the two dialogs. Prices are those of src/Data/prices.txt.
''' </summary>
Public Class MagXTests
    Implements IDisposable

    Private ReadOnly frm As frmMain = TheProgram.MainForm
    ''' <summary>
    ''' The posted action behind the dialog opened last; Press and Dispose wait on it.
    ''' </summary>
    Private mtShown As IAsyncResult
    ''' <summary>
    ''' Error count when the dialog was opened, so Press fails only on errors raised since then.
    ''' </summary>
    Private mnErrors As Integer

    ' Lens display order in the setup list (file order of CCD51afocal.txt).
    Private Const LENS_2X_TUBE_1X As Integer = 0
    ''' <summary>
    ''' Indexes 1 and 4 have no name here; the Theory below uses index 1 directly.
    ''' </summary>
    Private Const LENS_2X_TUBE_2_25X As Integer = 2
    Private Const LENS_5X_TUBE_1X As Integer = 3
    Private Const LENS_5X_TUBE_2_25X As Integer = 5

    Public Sub New()
        ' A fresh specification, so the working distance starts at 500, as the Cancel tests check.
        TheProgram.Click(frm.tlbbuNew)
    End Sub

    ''' <summary>A failed assertion leaves its dialog open: close it so the next test starts clean.</summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Ui.Run(Sub()
                   ' ToList takes a copy first, since closing a form changes OpenForms during the
                   ' loop.
                   For Each dlg As Form In Application.OpenForms.Cast(Of Form)().Where(Function(f) f.Visible AndAlso f IsNot frm AndAlso f.Modal).ToList()
                       dlg.Close()
                   Next
               End Sub)
        ' Closing the dialog lets the posted caller finish; waiting keeps it from running into the
        ' next test. The result is not checked.
        If mtShown IsNot Nothing Then mtShown.AsyncWaitHandle.WaitOne(30000)
    End Sub

    ''' <summary>Starts what opens a modal dialog and returns the dialog once it shows.</summary>
    Private Function Open(Of T As Form)(ByVal tAction As Action, Optional ByVal fMatch As Func(Of Form, Boolean) = Nothing) As T
        ' Recorded before the action is posted, so errors the action raises count as new.
        mnErrors = Ui.mtErrors.Count
        mtShown = Ui.Post(tAction)
        ' Without a matcher any form of type T matches; the Save As test passes one because that
        ' dialog is a plain Form.
        Return CType(Ui.WaitForForm(If(fMatch, Function(f) TypeOf f Is T)), T)
    End Function

    ''' <summary>Presses a button that closes the dialog, then waits for what the program does next.</summary>
    Private Sub Press(ByVal btn As Button)
        Ui.Run(Sub() btn.PerformClick())
        ' The dialog's caller only returns once the dialog is closed, so this wait covers what the
        ' program does after it.
        Assert.True(mtShown.AsyncWaitHandle.WaitOne(60000), "the dialog's caller did not finish")
        ' The message lists the new errors, one per line.
        Assert.True(Ui.mtErrors.Count = mnErrors, String.Join(vbLf, Ui.mtErrors.Skip(mnErrors)))
    End Sub

    Private Function ItemTexts(ByVal lst As ListBox) As List(Of String)
        ' Trailing blanks are dropped so item texts compare with plain names.
        Return Ui.Run(Function() lst.Items.Cast(Of Object)().Select(Function(o) o.ToString().TrimEnd()).ToList())
    End Function

    Private Function OpenSetup() As frmMagXSetup
        ' Item 0 of the mag.x drop-down is Setup, item 1 the configurator.
        Return Open(Of frmMagXSetup)(Sub() frm.tlbdropbuSystemMagX.DropDownItems(0).PerformClick())
    End Function

    ''' <summary>mag.x▼ Setup: picks the lens (display order) and the camera adapter, then OK.</summary>
    Private Sub SetUpMagX(ByVal nLens As Integer, ByVal szAdapter As String)
        Dim dlg As frmMagXSetup = OpenSetup()
        Ui.Run(Sub() dlg.lstLens.SelectedIndex = nLens)
        ' Index of the adapter by its shown text, so callers need not know the list order.
        Dim nAdapter As Integer = ItemTexts(dlg.lstCameraAdapter).IndexOf(szAdapter)
        Ui.Run(Sub() dlg.lstCameraAdapter.SelectedIndex = nAdapter)
        Press(dlg.comOK)
    End Sub

    Private Function ConfigureByMenu() As frmMagXConfiguration
        Return Open(Of frmMagXConfiguration)(Sub() frm.tlbdropbuSystemMagX.DropDownItems(1).PerformClick())
    End Function

    ''' <summary>Selects the rank 1 row, then right-clicks it.</summary>
    Private Function ConfigureByRightClick() As frmMagXConfiguration
        ' The rank 1 row sits at index EXTR_ROWS, after that many rows above it.
        Dim nRow As Integer = Systems.EXTR_ROWS
        ' The row is made current first, since the right-click acts on the selected row.
        Ui.Run(Sub() frm.grdResNET.CurrentCell = frm.grdResNET.Rows(nRow).Cells(1))
        Dim e As New DataGridViewCellMouseEventArgs(1, nRow, 5, 5, New MouseEventArgs(MouseButtons.Right, 1, 0, 0, 0))
        ' OnCellMouseClick is protected, so reflection calls it on the grid, raising
        ' CellMouseClick with a right button at cell (1, row) as a real click would.
        Return Open(Of frmMagXConfiguration)(Sub() GetType(DataGridView).GetMethod("OnCellMouseClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(frm.grdResNET, New Object() {e}))
    End Function

    ''' <summary>Parts grid rows as "component|part number|quantity|cost", without the blank and total rows.</summary>
    Private Function PartRows(ByVal dlg As frmMagXConfiguration) As List(Of String)
        Dim nRows As Integer = Ui.Run(Function() dlg.grdPartsList.RowCount)
        ' The last two rows are the blank and total rows, so Range stops two short; with 11 rows,
        ' rows 0 to 8 are parts. Only the first four cells are joined.
        Return Enumerable.Range(0, nRows - 2).Select(Function(i) String.Join("|", TheProgram.RowTexts(dlg.grdPartsList, i).Take(4))).ToList()
    End Function

    Private Function TotalCost(ByVal dlg As frmMagXConfiguration) As String
        Dim nRows As Integer = Ui.Run(Function() dlg.grdPartsList.RowCount)
        ' Cell 3 of the last row is the total cost.
        Return TheProgram.RowTexts(dlg.grdPartsList, nRows - 1)(3)
    End Function

    ''' <summary>The selected base unit, light source, fiber adapter, filter pair and camera adapter.</summary>
    Private Function Choices(ByVal dlg As frmMagXConfiguration) As Integer()
        ' Same order as the array Choose takes.
        Return Ui.Run(Function() New Integer() {dlg.lstGr1BaseUnits.SelectedIndex, dlg.lstGr2LightSourceOptions.SelectedIndex, dlg.lstGr2FiberAdapters.SelectedIndex, dlg.lstGr3FilterPairs.SelectedIndex, dlg.lstGr5CAOptions.SelectedIndex})
    End Function

    ''' <summary>
    ''' Makes the choices through the form's own lists; the fiber adapter is picked while the X-Cite
    ''' source keeps its list enabled, as a user must.
    ''' </summary>
    Private Sub Choose(ByVal dlg As frmMagXConfiguration, ByVal nChoices As Integer())
        Ui.Run(Sub()
                   dlg.lstGr1BaseUnits.SelectedIndex = nChoices(0)
                   ' X-Cite (index 2) first, as the fiber adapter list is enabled only with it;
                   ' the wanted light source is set after the adapter.
                   dlg.lstGr2LightSourceOptions.SelectedIndex = 2
                   dlg.lstGr2FiberAdapters.SelectedIndex = nChoices(2)
                   dlg.lstGr2LightSourceOptions.SelectedIndex = nChoices(1)
                   dlg.lstGr3FilterPairs.SelectedIndex = nChoices(3)
                   dlg.lstGr5CAOptions.SelectedIndex = nChoices(4)
               End Sub)
    End Sub

    <Fact>
    Public Sub SetupSetsTheSpecsForTheChosenOpticsAndAdapterAndRanksThatSystemFirst()
        Dim dlg As frmMagXSetup = OpenSetup()
        Ui.Run(Sub() dlg.lstLens.SelectedIndex = LENS_5X_TUBE_1X)
        ' OK stays disabled until an adapter is picked.
        Assert.False(Ui.Run(Function() dlg.comOK.Enabled))
        Assert.Equal("Lens image size [max]: 25.0mm", Ui.Run(Function() dlg.lblSizeLensImgMax.Text))
        Ui.Run(Sub() dlg.lstCameraAdapter.SelectedIndex = ItemTexts(dlg.lstCameraAdapter).IndexOf("M42 x 1"))
        Assert.True(Ui.Run(Function() dlg.comOK.Enabled))
        Press(dlg.comOK)

        ' The setup sets the working distance of the chosen optics: 36 for 5x with a 1x tube.
        Assert.Equal(36.0!, Requirements.ReqsGetSpecCongVal())
        Assert.Equal(CShort(ValteLixConsts.CyneTiaCameraAdapt.enCA_M42), Requirements.ReqsGetLINOCameraAdapter())
        ' Lens name column of the rank 1 row; the enum counts from 1 and cells from 0, hence the -
        ' 1.
        Assert.Equal("mag.x 125 5x", Trim(TheProgram.RowTexts(frm.grdResNET, Systems.EXTR_ROWS)(Systems.SysResCols.enSR_LensName - 1)))
    End Sub

    <Fact>
    Public Sub SetupFlagsALensWhoseImageIsSmallerThanTheSensorAndLeavesTheSpecs()
        ' Line scan 8k x 7um: 57.3mm, more than the 25mm of a 1x tube, less than the 62mm of a 2.25x tube.
        Ui.Run(Sub() frm.cmbSpecImgSize.SelectedIndex = ValteLixConsts.SensorItemToDisplayOrder(ValteLixConsts.SpecImgSize.enSIS_j_ls8k_7u))
        Dim dlg As frmMagXSetup = OpenSetup()
        Ui.Run(Sub() dlg.lstLens.SelectedIndex = LENS_2X_TUBE_1X)
        ' The 2x lens with a 1x tube is flagged against the 57.3mm line-scan sensor.
        Assert.StartsWith("Maximum lens image size is too small for chosen sensor.", Ui.Run(Function() dlg.lblStatus.Text))
        Assert.Equal(Color.Red, Ui.Run(Function() dlg.lblSizeSensor.BackColor))
        ' The 2.25x tube covers the sensor, so status and colour clear.
        Ui.Run(Sub() dlg.lstLens.SelectedIndex = LENS_2X_TUBE_2_25X)
        Assert.Equal("", Ui.Run(Function() dlg.lblStatus.Text))
        Assert.Equal(Color.Transparent, Ui.Run(Function() dlg.lblSizeSensor.BackColor))

        Ui.Run(Sub()
                   dlg.lstLens.SelectedIndex = LENS_2X_TUBE_1X
                   dlg.lstCameraAdapter.SelectedIndex = 0
               End Sub)
        Press(dlg.comOK)
        ' OK with a flagged lens leaves the working distance at the fresh 500.
        Assert.Equal(500.0!, Requirements.ReqsGetSpecCongVal())
    End Sub

    <Fact>
    Public Sub SetupWithACameraFromTheListFlagsAnAdapterThatIsNotTheCameras()
        ' Camera 2 of CameraList.csv: KV-5000M, C-Mount.
        Ui.Run(Sub() frm.cmbCameraType.SelectedIndex = 2)
        Dim dlg As frmMagXSetup = OpenSetup()
        Ui.Run(Sub()
                   dlg.lstLens.SelectedIndex = LENS_2X_TUBE_1X
                   dlg.lstCameraAdapter.SelectedIndex = ItemTexts(dlg.lstCameraAdapter).IndexOf("M42 x 1")
               End Sub)
        ' An M42 adapter does not match the C-Mount camera chosen above.
        Assert.StartsWith("This camera uses a different camera adapter", Ui.Run(Function() dlg.lblStatus.Text))
        Ui.Run(Sub() dlg.lstCameraAdapter.SelectedIndex = ItemTexts(dlg.lstCameraAdapter).IndexOf("C-Mount"))
        Assert.Equal("", Ui.Run(Function() dlg.lblStatus.Text))
        Press(dlg.comCancel)
    End Sub

    ''' <summary>The adapters a tube lens takes (IsLensOKForCameraAdapter_MagX); Cancel keeps the specs.</summary>
    <Theory>
    <InlineData(0, "C-Mount|M42 x 1")>
    <InlineData(1, "F-Mount/Nikon|M72 x 0.75")>
    <InlineData(2, "F-Mount/Nikon|M58 x 0.75|M72 x 0.75|M95 x 1")>
    Public Sub SetupListsTheCameraAdaptersTheTubeLensTakes(ByVal nLens As Integer, ByVal szAdapters As String)
        Dim dlg As frmMagXSetup = OpenSetup()
        Ui.Run(Sub() dlg.lstLens.SelectedIndex = nLens)
        ' The adapter list holds exactly the adapters of that tube lens, in this order.
        Assert.Equal(szAdapters.Split("|"c), ItemTexts(dlg.lstCameraAdapter))
        Ui.Run(Sub() dlg.lstCameraAdapter.SelectedIndex = 0)
        Press(dlg.comCancel)
        ' Cancel leaves the working distance at the fresh 500.
        Assert.Equal(500.0!, Requirements.ReqsGetSpecCongVal())
    End Sub

    <Fact>
    Public Sub RightClickOnTheSelectedMagXRowOpensTheConfiguratorAndEachChoiceRedrawsThePartsList()
        ' A 2.25x tube with M72, matching the camera adapters listed below.
        SetUpMagX(LENS_5X_TUBE_2_25X, "M72 x 0.75")
        Dim dlg As frmMagXConfiguration = ConfigureByRightClick()
        Assert.Equal({"G192-009-000: Direct adapter", "G192-080-000: Compact Base unit", "G192-081-000: Compact Base unit AutoFocus", "G192-082-000: Compact Base unit + filters", "G192-083-000: Compact Base unit AutoFocus + filters"}, ItemTexts(dlg.lstGr1BaseUnits))
        Assert.Equal({"Customer supplied light source & fibre", "G405-524-000: Liquid light guide", "010-00340R805-00039: X-Cite 110LED w/ 5mm fiber"}, ItemTexts(dlg.lstGr2LightSourceOptions))
        Assert.Equal({"G192-045-000: Fiber adapter 7 mm", "G192-043-000: Fiber adapter 9 mm"}, ItemTexts(dlg.lstGr2FiberAdapters))
        Assert.Equal(3, ItemTexts(dlg.lstGr3FilterPairs).Count)
        Assert.Equal({"G192-071-000: Camera adapter M72 6.56mm", "G192-077-000: Camera adapter M72 12mm", "G192-075-011: Camera adapter Finger Lakes PC"}, ItemTexts(dlg.lstGr5CAOptions))

        Ui.Run(Sub()
                   ' Each control of the group is taken as a CheckBox, so the loop rests on the
                   ' group holding only check boxes; all are cleared so the parts list shows only
                   ' the choices made.
                   For Each chk As CheckBox In dlg.grpGr4Misc.Controls
                       chk.Checked = False
                   Next
               End Sub)
        ' Compact Base unit + filters, X-Cite, 9 mm fiber adapter, filter pair 2, M72 12mm
        ' adapter.
        Choose(dlg, {3, 2, 1, 2, 1})
        Assert.Equal({"Camera adapter M72 12mm|G192-077-000|1x|$270",
                      "Tube lens 2.25x|G192-032-000|1x|$1600",
                      "Compact Base unit + filters|G192-082-000|1x|$3600",
                      "Objective lens LD-Plan Apo 5x/0.2|G192-012-000|1x|$2650",
                      "X-Cite 110LED w/ 5mm fiber|010-00340R805-00039|1x|$2900",
                      "Fiber adapter 9 mm|G192-043-000|1x|$160",
                      "Illumination tube|G192-080-905|1x|$380",
                      "Polarizing filter|G192-080-919|1x|$290",
                      "Dummy filter|G192-080-082|1x|$55"}, PartRows(dlg))
        ' Sum of the nine rows: 270 + 1600 + 3600 + 2650 + 2900 + 160 + 380 + 290 + 55 = 11905.
        Assert.Equal("$11905", TotalCost(dlg))

        ' Fiber only: the liquid light guide replaces the X-Cite, and it takes the 7 mm adapter.
        Ui.Run(Sub() dlg.lstGr2LightSourceOptions.SelectedIndex = 1)
        ' Rows 5 and 6 of the list hold the light source and its fiber adapter.
        Assert.Equal({"Liquid light guide|G405-524-000|1x|$420", "Fiber adapter 7 mm|G192-045-000|1x|$160"}, PartRows(dlg).Skip(4).Take(2))
        ' The fiber adapter is fixed once the liquid light guide is chosen.
        Assert.False(Ui.Run(Function() dlg.lstGr2FiberAdapters.Enabled))

        ' The DIC module follows the piezo unit.
        Ui.Run(Sub()
                   dlg.chkGr4_0Piezo.Checked = True
                   dlg.chkGr4_2DIC.Checked = True
               End Sub)
        ' DIC is listed just before the piezo unit, at rows 4 and 5.
        Assert.Equal({"DIC module for use with piezo unit|4401-574-824-00|1x|$2050", "Piezo-Unit|4401-535-822-01|1x|$4800"}, PartRows(dlg).Skip(3).Take(2))

        ' The direct adapter takes no light chain, filters, piezo or DIC.
        Ui.Run(Sub() dlg.lstGr1BaseUnits.SelectedIndex = 0)
        Assert.Equal({"Camera adapter M72 12mm|G192-077-000|1x|$270",
                      "Tube lens 2.25x|G192-032-000|1x|$1600",
                      "Direct adapter|G192-009-000|1x|$900",
                      "Objective lens LD-Plan Apo 5x/0.2|G192-012-000|1x|$2650"}, PartRows(dlg))
        ' With the direct adapter the light chain and filter groups are disabled.
        Assert.False(Ui.Run(Function() dlg.grpGr2LightChain.Enabled))
        Assert.False(Ui.Run(Function() dlg.grpGr3FilterPair.Enabled))
        Press(dlg.comClose)
    End Sub

    <Fact>
    Public Sub ConfiguratorOnAStandardLensSaysItIsForMagXOnly()
        ' Posted, not waited on: the message box blocks the click until it is answered.
        Ui.Post(Sub() frm.tlbdropbuSystemMagX.DropDownItems(1).PerformClick())
        Assert.Contains("only available for mag.X solutions", Ui.AnswerMessageBox())
    End Sub

    <Fact>
    Public Sub ConfiguratorReportsAChangeOnlyWhenAChoiceWasMade()
        SetUpMagX(LENS_5X_TUBE_1X, "C-Mount")
        ' The system behind the rank 1 item, given to Display directly.
        Dim lSystem As Integer = Ui.Run(Function() Systems.FindSystemForItem(1))
        Dim bChanged As Boolean = True
        ' Display returns whether a choice changed; the posted lambda stores it, and Press waits
        ' for it to be set.
        Dim dlg As frmMagXConfiguration = Open(Of frmMagXConfiguration)(Sub() bChanged = Global.ValteLix.My.MyProject.Forms.frmMagXConfiguration.Display(lSystem))
        Press(dlg.comClose)
        Assert.False(bChanged)

        dlg = Open(Of frmMagXConfiguration)(Sub() bChanged = Global.ValteLix.My.MyProject.Forms.frmMagXConfiguration.Display(lSystem))
        ' Toggling Darkfield is a change whatever its start value.
        Ui.Run(Sub() dlg.chkGr4_1Darkfield.Checked = Not dlg.chkGr4_1Darkfield.Checked)
        Press(dlg.comClose)
        Assert.True(bChanged)
    End Sub

    <Fact>
    Public Sub ChoicesAreKeptInTheIniAndRecalled()
        SetUpMagX(LENS_5X_TUBE_2_25X, "M72 x 0.75")
        Dim dlg As frmMagXConfiguration = ConfigureByMenu()
        Choose(dlg, {3, 1, 0, 1, 2})
        Press(dlg.comClose)
        ' Saved at exit into a new INI, so no key left by an earlier run can stand in for one not written.
        Dim szIni As String = Path.Combine(TheProgram.AppFolder, "ValteLix.INI")
        ' The INI is deleted first, so the key checked next was written by this save.
        File.Delete(szIni)
        Ui.Run(Sub() INICode.INIReqsSave())
        ' G192-082-000 is base unit 3, the one chosen above.
        Assert.Contains("magxBaseUnit=G192-082-000", File.ReadAllText(szIni))

        dlg = ConfigureByMenu()
        Choose(dlg, {1, 2, 1, 0, 0})
        Press(dlg.comClose)
        ' Recall reads the INI back over the other choices just made.
        TheProgram.Click(frm.tlbbuRecall)

        dlg = ConfigureByMenu()
        Dim nChoices As Integer() = Choices(dlg)
        Press(dlg.comClose)
        Assert.Equal({3, 1, 0, 1, 2}, nChoices)
    End Sub

    <Fact>
    Public Sub ChoicesAreSavedInTheSpecFileAndReadBack()
        SetUpMagX(LENS_5X_TUBE_2_25X, "M58 x 0.75")
        Dim dlg As frmMagXConfiguration = ConfigureByMenu()
        Choose(dlg, {4, 0, 1, 2, 1})
        Press(dlg.comClose)
        Dim szFile As String = Path.Combine(Path.GetTempPath(), "tmagx-test.SPEC")
        ' Deleted first, so the checks read only what this save writes.
        File.Delete(szFile)
        ' The Save As dialog is found by its title, since it is a plain Form.
        Dim dlgSave As Form = Open(Of Form)(Sub() frm.tlbbuSaveAs.PerformClick(), Function(f) f.Text = "Save specifications/options to disk for re-use")
        ' Exact type ComboBox with DropDown style excludes derived combo boxes.
        Ui.Run(Sub() dlgSave.Controls.OfType(Of ComboBox)().Single(Function(c) c.GetType() Is GetType(ComboBox) AndAlso c.DropDownStyle = ComboBoxStyle.DropDown).Text = szFile)
        Press(dlgSave.Controls.OfType(Of Button)().Single(Function(b) b.Text = "Save"))
        Dim szText As String = File.ReadAllText(szFile)
        ' #TRUE# is how Visual Basic's Write # writes a Boolean.
        Assert.Contains("""hasMagXSolns"",#TRUE#", szText)
        ' G192-083-000 is base unit 4, the one chosen above.
        Assert.Contains("""magxBaseUnit"",""G192-083-000""", szText)
        Assert.Contains("""magxCAItem"",""4401-535-135-00""", szText)

        dlg = ConfigureByMenu()
        Choose(dlg, {1, 2, 0, 0, 0})
        Press(dlg.comClose)
        ' Read back through the recent-files menu.
        Ui.Run(Sub() frm.tlbsplOpen.DropDownItems.Cast(Of ToolStripItem)().First(Function(i) i.Text = szFile).PerformClick())

        dlg = ConfigureByMenu()
        Dim nChoices As Integer() = Choices(dlg)
        Press(dlg.comClose)
        Assert.Equal({4, 0, 1, 2, 1}, nChoices)

        ' Read back at start-up with the file on the command line, before any configurator was
        ' shown: that start keeps the choices and saves them in its INI when it is closed.
        Using tStart As New ExitTests()
            tStart.StartAndCloseTheWindow("""" & szFile & """")
            Dim szSaved As String() = tStart.IniSection(INICode.INI_SECT_MAGX_CONFIG)
            Assert.Contains("magxBaseUnit=G192-083-000", szSaved)
            ' G192-043-000 is the 9 mm fiber adapter, index 1 of the list chosen above.
            Assert.Contains("magxLightChainFiberAdapter=G192-043-000", szSaved)
        End Using
    End Sub

    ''' <summary>Which choices each base unit allows (Rule* functions), one row per branch.</summary>
    <Theory>
    <InlineData("G192-009-000", False, False, False, False, True)>
    <InlineData("G192-080-000", True, True, False, True, False)>
    <InlineData("G192-082-000", True, True, True, True, False)>
    Public Sub EachBaseUnitAllowsItsOwnItems(ByVal szBaseUnit As String, ByVal bLightChain As Boolean, ByVal bIllumTube As Boolean, ByVal bFilterPair As Boolean, ByVal bPiezo As Boolean, ByVal bX95MountDA As Boolean)
        ' The Rule functions take the base unit's part number and are called without the UI
        ' thread.
        Assert.Equal(bLightChain, SystemMagXConfiguration.RuleBaseUnitAllowLightChain(szBaseUnit))
        Assert.Equal(bIllumTube, SystemMagXConfiguration.RuleBaseUnitAllowIllumTubeInLightChain(szBaseUnit))
        Assert.Equal(bFilterPair, SystemMagXConfiguration.RuleBaseUnitAllowFilterPair(szBaseUnit))
        Assert.Equal(bPiezo, SystemMagXConfiguration.RuleBaseUnitAllowGr4PiezoUnit(szBaseUnit))
        Assert.Equal(bX95MountDA, SystemMagXConfiguration.RuleBaseUnitAllowGr4X95MountDA(szBaseUnit))
    End Sub
End Class
