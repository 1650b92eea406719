Imports System.Windows.Forms

''' <summary>
''' Small helpers shared by the catalogue, camera, results-option and preview tests below.
''' </summary>
Friend Module CatalogueUi

    Public Sub SetIndex(ByVal cmb As ComboBox, ByVal nIndex As Integer)
        Ui.Run(Sub() cmb.SelectedIndex = nIndex)
    End Sub

    ''' <summary>Clicks a check box when it is not already in the state wanted, as the user does.</summary>
    Public Sub SetChecked(ByVal chk As CheckBox, ByVal bChecked As Boolean)
        If Ui.Run(Function() chk.Checked) <> bChecked Then TheProgram.Raise(chk, "OnClick")
    End Sub

    Public Function ColVisible(ByVal grd As DataGridView, ByVal nCol As Systems.SysResCols) As Boolean
        Return Ui.Run(Function() grd.Columns(nCol - 1).Visible)
    End Function

    ''' <summary>The texts of one column over all rows of a grid.</summary>
    Public Function ColumnTexts(ByVal grd As DataGridView, ByVal nCol As Integer) As List(Of String)
        Return Ui.Run(Function() grd.Rows.Cast(Of DataGridViewRow)().Select(Function(r) CStr(If(r.Cells(nCol).Value, ""))).ToList())
    End Function

    ''' <summary>Clicks a grid cell as the user does: it becomes the current cell, then CellClick.</summary>
    Public Sub ClickCell(ByVal grd As DataGridView, ByVal nCol As Integer, ByVal nRow As Integer)
        Ui.Run(Sub() grd.CurrentCell = grd.Rows(nRow).Cells(nCol))
        TheProgram.Raise(grd, "OnCellClick", New DataGridViewCellEventArgs(nCol, nRow))
    End Sub

    ''' <summary>ClickCell for use inside a Post (already on the UI thread).</summary>
    Public Sub ClickCellNow(ByVal grd As DataGridView, ByVal nCol As Integer, ByVal nRow As Integer)
        grd.CurrentCell = grd.Rows(nRow).Cells(nCol)
        grd.GetType().GetMethod("OnCellClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(grd, New Object() {New DataGridViewCellEventArgs(nCol, nRow)})
    End Sub

    ''' <summary>Starts something that opens a modal form and returns that form.</summary>
    Public Function OpenModal(ByVal tStart As Action, ByVal fMatch As Func(Of Form, Boolean), ByRef tDone As IAsyncResult) As Form
        tDone = Ui.Post(tStart)
        Return Ui.WaitForForm(fMatch)
    End Function

    ''' <summary>Waits until the action that opened a modal form has run to its end.</summary>
    Public Sub WaitDone(ByVal tDone As IAsyncResult)
        Assert.True(tDone.AsyncWaitHandle.WaitOne(30000), "the dialog's caller did not finish")
        Ui.Run(Sub()
               End Sub)
    End Sub

    Public Function OpenPreview() As frmPDFPreview
        Return Ui.Run(Function() Application.OpenForms.OfType(Of frmPDFPreview)().FirstOrDefault())
    End Function

    ''' <summary>
    ''' Points the desktop handler (xdg-open, reached through ShellExecute) at the stand-in in
    ''' stubs/, which logs what it was asked to open; returns the log path, emptied.
    ''' </summary>
    Public Function XdgOpenLog() As String
        Dim szStubs As String = TheProgram.AppFolder
        Do Until IO.File.Exists(IO.Path.Combine(szStubs, "stubs", "xdg-open"))
            szStubs = IO.Path.GetDirectoryName(szStubs)
        Loop
        szStubs = IO.Path.Combine(szStubs, "stubs")
        Dim szPath As String = Environment.GetEnvironmentVariable("PATH")
        If Not szPath.StartsWith(szStubs) Then Environment.SetEnvironmentVariable("PATH", szStubs & IO.Path.PathSeparator & szPath)
        Dim szLog As String = IO.Path.Combine(IO.Path.GetTempPath(), "valtelix-tests-xdg-open.log")
        IO.File.WriteAllText(szLog, "")
        Environment.SetEnvironmentVariable("XDG_OPEN_LOG", szLog)
        Return szLog
    End Function

    ''' <summary>
    ''' Clicks a "Load PDF" button and returns what xdg-open was asked to open; a message box
    ''' shown instead is closed and its text returned.
    ''' </summary>
    Public Function LoadPdf(ByVal tButton As ToolStripItem, ByVal szLog As String) As String
        IO.File.WriteAllText(szLog, "")
        Dim tDone As IAsyncResult = Ui.Post(Sub() tButton.PerformClick())
        For i As Integer = 1 To 100
            Dim szText As String = IO.File.ReadAllText(szLog).Trim()
            If szText <> "" Then
                WaitDone(tDone)
                Return szText
            End If
            If Ui.Run(Function() Application.OpenForms.Cast(Of Form)().Any(Function(f) f.Visible AndAlso f.GetType().Name = "MessageBoxForm")) Then Return Ui.AnswerMessageBox()
            Threading.Thread.Sleep(100)
        Next
        Return ""
    End Function

    ''' <summary>The data records (header dropped) of a shipped data file, split on commas.</summary>
    Public Function DataRecords(ByVal szFile As String) As List(Of String())
        Return IO.File.ReadAllLines(IO.Path.Combine(TheProgram.AppFolder, szFile)).Skip(1) _
            .Where(Function(s) s.Trim() <> "").Select(Function(s) s.Split(","c)).ToList()
    End Function
End Module

''' <summary>
''' The Results tab options (EFL range, mag-range scaling, extra solutions, column groups, lens
''' type flags, DOF F/No, circle of confusion).
''' </summary>
Public Class ResultsOptionsTests

    Private ReadOnly frm As frmMain = TheProgram.MainForm

    Public Sub New()
        TheProgram.Click(frm.tlbbuNew)
        Ui.Run(Sub() frm.tabSetupNET.SelectedTab = frm.TabPage2)
    End Sub

    <Fact>
    Public Sub MagScaleAboveOneShowsTheWarningAndTheRemarkColumn()
        SetIndex(frm.cmbResOptMagScale, 2)
        Assert.Equal(3.0!, Requirements.ReqsGetResOptMagScale())
        Assert.True(Ui.Run(Function() frm.lblResOptMagScale.Visible))
        Assert.True(ColVisible(frm.grdResNET, Systems.SysResCols.enSR_Status))
        SetIndex(frm.cmbResOptMagScale, 0)
        Assert.Equal(1.0!, Requirements.ReqsGetResOptMagScale())
        Assert.False(Ui.Run(Function() frm.lblResOptMagScale.Visible))
    End Sub

    <Fact>
    Public Sub WiderEflRangeFindsAtLeastAsManySystems()
        SetIndex(frm.cmbResOptEFL, 3)
        Assert.Equal(CShort(3), Requirements.ReqsGetResOptEFL())
        ' A lens more than 10% (the default range) from the theory EFL of row 0 is listed.
        Dim asEFL As List(Of String) = ColumnTexts(frm.grdResNET, Systems.SysResCols.enSR_EFL - 1)
        Assert.Contains(asEFL.Skip(Systems.EXTR_ROWS), Function(s) Val(s) > 0 AndAlso Math.Abs(Val(s) - Val(asEFL(0))) > 0.1 * Val(asEFL(0)))
    End Sub

    <Fact>
    Public Sub AllowMoreResultsListsTheExtraSolutionsChosen()
        Try
            Dim nRowsOne As Integer = Ui.Run(Function() frm.grdResNET.RowCount)
            Assert.False(Ui.Run(Function() frm.cmbResOptNosSolnsExtra.Enabled))
            SetChecked(frm.chkResShowAllExt, True)
            Assert.True(Ui.Run(Function() frm.cmbResOptNosSolnsExtra.Enabled))
            Dim nRowsMany As Integer = Ui.Run(Function() frm.grdResNET.RowCount)
            Assert.True(nRowsMany > nRowsOne, nRowsOne & " rows before, " & nRowsMany & " after")
            SetIndex(frm.cmbResOptNosSolnsExtra, 0)
            Assert.Equal(CShort(1), Requirements.ReqsGetResOptNosExtraSoln())
            Assert.True(Ui.Run(Function() frm.grdResNET.RowCount) <= nRowsMany)
        Finally
            SetChecked(frm.chkResShowAllExt, False)
        End Try
    End Sub

    <Fact>
    Public Sub ColumnGroupChecksShowAndHideTheirColumns()
        ' Check box index (chkResShowCols) -> the result columns of that group.
        Dim tGroups As New Dictionary(Of Integer, Systems.SysResCols()) From {
            {0, {Systems.SysResCols.enSR_TotalWD}},
            {1, {Systems.SysResCols.enSR_ObjSize, Systems.SysResCols.enSR_ImgSize, Systems.SysResCols.enSR_Mag, Systems.SysResCols.enSR_MagRange}},
            {2, {Systems.SysResCols.enSR_TotOptoMechLen, Systems.SysResCols.enSR_FlangeChipRange}},
            {3, {Systems.SysResCols.enSR_DofField}}}
        For Each tGroup In tGroups
            Dim chk As CheckBox = Ui.Run(Function() frm.chkResShowCols(CShort(tGroup.Key)))
            Dim bWas As Boolean = Ui.Run(Function() chk.Checked)
            Try
                For Each bShow In {True, False}
                    SetChecked(chk, bShow)
                    For Each nCol In tGroup.Value
                        Assert.True(ColVisible(frm.grdResNET, nCol) = bShow, chk.Text & ": " & nCol.ToString())
                    Next
                Next
            Finally
                SetChecked(chk, bWas)
            End Try
        Next
        ' The lens name and free working distance belong to no group and always show.
        Assert.True(ColVisible(frm.grdResNET, Systems.SysResCols.enSR_LensName))
        Assert.True(ColVisible(frm.grdResNET, Systems.SysResCols.enSR_FreeWD))
        Assert.Empty(Ui.mtErrors)
    End Sub

    <Fact>
    Public Sub TheLastTickedLensTypeCannotBeUnticked()
        Dim tFlags As CheckBox() = {frm.chkResLensFlag_NIR, frm.chkResLensFlag_Prism, frm.chkResLensFlag_Redundant, frm.chkResLensFlag_Metal, frm.chkResLensFlag_Azimuth}
        For Each chk In tFlags
            SetChecked(chk, False)
        Next
        Assert.False(Requirements.ReqsGetLensFlag(LensFlags.enLFg_01NIR))
        ' Only "Standard lenses" is left: unticking it is refused and the box is ticked again.
        SetChecked(frm.chkResLensFlag_Standard, False)
        Assert.True(Ui.Run(Function() frm.chkResLensFlag_Standard.Checked))
        Assert.True(Requirements.ReqsGetLensFlag(LensFlags.enLFg_00Standard))
        ' The search now lists standard lenses only: none flagged NIR, prism or redundant.
        For nRank As Integer = 1 To Ui.Run(Function() Systems.TotalSystemsGood())
            Dim n As Integer = nRank
            Dim tLens As Lenses.LensData = Ui.Run(Function() Lenses.LensGetByCode(Systems.GetSysDataLensPartNos(Systems.FindSystemForItem(n))))
            Assert.False(tLens.zbLensFlag_NIR Or tLens.bLensFlag_Prism Or tLens.bLensFlag_Redundant, tLens.szName)
        Next
    End Sub

    <Fact>
    Public Sub DofFNumberChangesTheDepthOfField()
        Dim szDof As String = TheProgram.RowTexts(frm.grdResNET, Systems.EXTR_ROWS)(Systems.SysResCols.enSR_DofField - 1)
        SetIndex(frm.cmbResOptDoFFn, 7)
        Assert.Equal(CShort(7), Requirements.ReqsGetResOptDoFFn())
        Assert.NotEqual(szDof, TheProgram.RowTexts(frm.grdResNET, Systems.EXTR_ROWS)(Systems.SysResCols.enSR_DofField - 1))
    End Sub

    <Fact>
    Public Sub CircleOfConfusionPresetAndCustomValueWithinLimits()
        SetIndex(frm.cmbSpecCofC, 3)
        Assert.Equal(0.003!, Requirements.ReqsGetSpecCircOfConf())
        Assert.False(Ui.Run(Function() frm.txtSpecCofCCustom.Enabled))
        SetIndex(frm.cmbSpecCofC, 0)
        Assert.True(Ui.Run(Function() frm.txtSpecCofCCustom.Enabled))
        TheProgram.EnterText(frm.txtSpecCofCCustom, "12")
        Assert.Equal(0.012!, Requirements.ReqsGetSpecCircOfConf())
        For Each szBad In {"60", "0.05"}
            Ui.Post(Sub()
                        frm.txtSpecCofCCustom.Text = szBad
                        frm.txtSpecCofCCustom.GetType().GetMethod("OnLeave", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(frm.txtSpecCofCCustom, New Object() {EventArgs.Empty})
                    End Sub)
            Assert.Contains("must be more than 0.1um and less than 50um", Ui.AnswerMessageBox())
            Assert.Equal(0.012!, Ui.Run(Function() Requirements.ReqsGetSpecCircOfConf()))
        Next
    End Sub
End Class

''' <summary>
''' A camera from the camera list (CameraList.csv) through the combo and through frmCamera.
''' </summary>
Public Class CameraChoiceTests

    Private ReadOnly frm As frmMain = TheProgram.MainForm

    Public Sub New()
        TheProgram.Click(frm.tlbbuNew)
        ' The camera controls are on the Specifications tab, which the user has in front.
        Ui.Run(Sub() frm.tabSetupNET.SelectedTab = frm.TabPage1)
    End Sub

    <Fact>
    Public Sub ChosenCameraSuppliesSensorPixelAdapterAndBodyDepth()
        ' Item 2 is the second camera of CameraList.csv: KV-5000M, 7.1 x 8.4 mm, 3.45 um, C-Mount, 17.526 mm.
        SetIndex(frm.cmbCameraType, 2)
        Assert.True(Requirements.ReqsGetCD_UseCameraData())
        Assert.Equal(0.00345!, Requirements.ReqsGetSpecCircOfConf())
        Assert.Equal(17.526!, Requirements.GetCameraBodyCustLen())
        Assert.Equal(CShort(CyneTiaCameraAdapt.enCA_CMount), Requirements.ReqsGetLINOCameraAdapter())
        Assert.Equal("7.1mm", Ui.Run(Function() frm.txtSpecImgSizeCustHeight.Text))
        Assert.False(Ui.Run(Function() frm.cmbSpecImgSize.Enabled))
        Assert.Equal("3.45um", Ui.Run(Function() frm.lblSpecCofC.Text))
        ' Back to manual camera data: the preset circle of confusion and the sensor combo return.
        SetIndex(frm.cmbCameraType, 0)
        Assert.False(Requirements.ReqsGetCD_UseCameraData())
        Assert.Equal(0.005!, Requirements.ReqsGetSpecCircOfConf())
        Assert.True(Ui.Run(Function() frm.cmbSpecImgSize.Enabled))
    End Sub

    <Fact>
    Public Sub DepthOfFieldUsesTheChosenCamerasPixelSize()
        ' By magnification the first system's optics do not depend on the sensor: the same lens
        ' and depth of field as with a manual circle of confusion of the camera's pixel size.
        Dim fLensAndDof = Function() String.Join("|", TheProgram.RowTexts(frm.grdResNET, Systems.EXTR_ROWS).Where(Function(s, i) i = Systems.SysResCols.enSR_LensName - 1 OrElse i = Systems.SysResCols.enSR_DofField - 1))
        Ui.Run(Sub() frm.cmbSpecObjType.SelectedIndex = 1)
        SetIndex(frm.cmbSpecCofC, 0)
        TheProgram.EnterText(frm.txtSpecCofCCustom, "3.45")
        Dim szWant As String = fLensAndDof()
        TheProgram.EnterText(frm.txtSpecCofCCustom, "12")
        SetIndex(frm.cmbCameraType, 2)      ' KV-5000M, 3.45 um
        Assert.Equal(szWant, fLensAndDof())
    End Sub

    <Fact>
    Public Sub CameraDialogListsTheShippedCamerasAndItsSelectColumnPicksOne()
        Dim tCams = DataRecords("CameraList.csv")
        Dim tDone As IAsyncResult = Nothing
        Dim dlg As frmCamera = OpenModal(Sub() frm.comCameraData.PerformClick(), Function(f) TypeOf f Is frmCamera, tDone)
        Assert.Equal(tCams.Select(Function(c) c(1)).ToList(), ColumnTexts(dlg.grdCameraType, CameraData.CameraDataCols.enCDC_CameraName))
        ' A click outside the Select column only moves the row; the dialog stays open.
        ClickCell(dlg.grdCameraType, CameraData.CameraDataCols.enCDC_CameraName, 5)
        Assert.True(Ui.Run(Function() dlg.Visible))
        ClickCell(dlg.grdCameraType, CameraData.CameraDataCols.enCDC_Select, 5)
        WaitDone(tDone)
        ' Row 6 is the NL-LS8K7 line-scan camera on an M72 mount with a 12 mm body.
        Assert.Contains("NL-LS8K7", Ui.Run(Function() frm.cmbCameraType.Text))
        Assert.Equal(CShort(CyneTiaCameraAdapt.enCA_M72), Requirements.ReqsGetLINOCameraAdapter())
        Assert.Equal("M72 x 0.75", Ui.Run(Function() frm.lstLINOCameraAdapter.Text))
        Assert.Equal(12.0!, Requirements.GetCameraBodyCustLen())
        Assert.Empty(Ui.mtErrors)
    End Sub

    <Fact>
    Public Sub CameraDialogCloseKeepsTheSpecificationAndLoadPdfOpensTheDataSheet()
        Dim szLog As String = XdgOpenLog()
        Dim tDone As IAsyncResult = Nothing
        ' A camera picked earlier in the dialog, then manual camera data chosen in the combo.
        Dim dlg As frmCamera = OpenModal(Sub() frm.comCameraData.PerformClick(), Function(f) TypeOf f Is frmCamera, tDone)
        ClickCell(dlg.grdCameraType, CameraData.CameraDataCols.enCDC_Select, 1)
        WaitDone(tDone)
        Assert.True(Requirements.ReqsGetCD_UseCameraData())
        SetIndex(frm.cmbCameraType, 0)
        ' The dialog again: Load PDF opens the chosen row's data sheet, and Close picks nothing.
        dlg = OpenModal(Sub() frm.comCameraData.PerformClick(), Function(f) TypeOf f Is frmCamera, tDone)
        ClickCell(dlg.grdCameraType, CameraData.CameraDataCols.enCDC_PartCode, 3)
        Assert.EndsWith("camera_datasheets/KV-25000M.pdf", LoadPdf(dlg.tlbbuViewPDF, szLog))
        Ui.Run(Sub() dlg.tlbbuClose.PerformClick())
        WaitDone(tDone)
        Assert.False(Requirements.ReqsGetCD_UseCameraData())
        Assert.Equal(0, Ui.Run(Function() frm.cmbCameraType.SelectedIndex))
    End Sub
End Class

''' <summary>
''' Browsing the solutions: a row selects a system, which redraws the schematic, the component
''' drawing, the data label and the cost grid; the Summary check and the Step/Parasolid combo.
''' </summary>
Public Class BrowseSolutionsTests

    Private ReadOnly frm As frmMain = TheProgram.MainForm

    Public Sub New()
        TheProgram.Click(frm.tlbbuNew)
    End Sub

    Private Sub SelectRank(ByVal nRank As Integer)
        TheProgram.Raise(frm.grdResNET, "OnCellEnter", New DataGridViewCellEventArgs(1, Systems.EXTR_ROWS + nRank - 1))
    End Sub

    <Fact>
    Public Sub SelectingARowShowsThatSystemsDrawingDataAndParts()
        Assert.True(Ui.Run(Function() Systems.TotalSystemsGood()) >= 2)
        SelectRank(1)
        Dim szSchematic As String = Ui.Run(Function() DrawingText(frm.picSchematic))
        SelectRank(2)
        Assert.NotEqual(szSchematic, Ui.Run(Function() DrawingText(frm.picSchematic)))
        Dim nSys As Integer = Ui.Run(Function() Systems.FindSystemForItem(2))
        Dim szPartNos As String = Ui.Run(Function() Systems.GetSysDataLensPartNos(nSys))
        Assert.Contains("Solution 2    Lens: " & Trim(Ui.Run(Function() Systems.GetSysDataLensName(nSys))), Ui.Run(Function() frm.lblDataOne.Text))
        Assert.True(Ui.Run(Function() frm.grdResNET.Rows(Systems.EXTR_ROWS + 1).Selected))
        Assert.NotNull(Ui.Run(Function() frm.picPartsDrg.Image))
        ' The cost grid lists the lens with the price from prices.txt and a download link.
        Dim tPrice = DataRecords("prices.txt").First(Function(r) r(0) = "lens" And r(2) = szPartNos)
        Dim nRow As Integer = ColumnTexts(frm.grdCostsNET, RelCost.CostCols.enCC1_PARTCODE).IndexOf(szPartNos)
        Assert.True(nRow >= 0, szPartNos & " not in the cost grid")
        Dim tRow As String() = TheProgram.RowTexts(frm.grdCostsNET, nRow)
        Assert.Contains(tPrice(3), tRow(RelCost.CostCols.enCC3_COST))
        Assert.Equal("1x", tRow(RelCost.CostCols.enCC2_QUANTITY).Trim())
        Assert.Equal("Download", tRow(RelCost.CostCols.enCC4_SOLIDMODEL))
        Assert.Empty(Ui.mtErrors)
    End Sub

    <Fact>
    Public Sub TotalOfAPrismLensSystemIncludesItsPrismModule()
        ' A 3x magnification at 150 mm lists the prism lens, which is used with a prism module.
        SetChecked(frm.chkResLensFlag_Prism, True)
        SetIndex(frm.cmbSpecObjType, 1)
        TheProgram.EnterText(frm.txtSpecObjSizeVal, "-3")
        TheProgram.EnterText(frm.txtSpecCongVal, "150")
        Dim nRank As Integer = Enumerable.Range(1, Ui.Run(Function() Systems.TotalSystemsGood())).First( _
            Function(n) Ui.Run(Function() Systems.GetSysHasPrismModule(Systems.FindSystemForItem(n))))
        SelectRank(nRank)
        ' The rows above the spacer and the total add up to the total, prism module included.
        Dim asCosts As List(Of String) = ColumnTexts(frm.grdCostsNET, RelCost.CostCols.enCC3_COST)
        Dim fCost As Func(Of String, Single) = Function(s) CSng(Val(New String(s.Where(Function(c) Char.IsDigit(c) Or c = "."c).ToArray())))
        Assert.Contains("0703-107-824-00", ColumnTexts(frm.grdCostsNET, RelCost.CostCols.enCC1_PARTCODE))
        Assert.Equal(asCosts.Take(asCosts.Count - 2).Sum(fCost), fCost(asCosts.Last()))
    End Sub

    <Fact>
    Public Sub RowHeaderClickShowsThatSolution()
        ' Under Mono a row-header click raises only the grid's MouseClick.
        ClickCell(frm.grdResNET, 1, Systems.EXTR_ROWS)
        Dim rHeader As Drawing.Rectangle = Ui.Run(Function() frm.grdResNET.GetCellDisplayRectangle(-1, Systems.EXTR_ROWS + 1, False))
        TheProgram.Raise(frm.grdResNET, "OnMouseClick", New MouseEventArgs(MouseButtons.Left, 1, rHeader.X + rHeader.Width \ 2, rHeader.Y + rHeader.Height \ 2, 0))
        Dim nSys As Integer = Ui.Run(Function() Systems.FindSystemForItem(2))
        Assert.Contains("Solution 2    Lens: " & Trim(Ui.Run(Function() Systems.GetSysDataLensName(nSys))), Ui.Run(Function() frm.lblDataOne.Text))
    End Sub

    <Fact>
    Public Sub ComponentDrawingOfEveryListedSystemDrawsWithoutError()
        ' The drawing takes each part's picture from My.Resources (placeholders); a
        ' missing picture must not stop the drawing.
        For nRank As Integer = 1 To Ui.Run(Function() Systems.TotalSystemsGood())
            SelectRank(nRank)
            Assert.NotNull(Ui.Run(Function() frm.picPartsDrg.Image))
            Assert.Empty(Ui.mtErrors)
        Next
        Dim img As Object = Global.ValteLix.My.Resources.ResourceManager.GetObject("focus_modular")
        Assert.IsAssignableFrom(Of Drawing.Image)(img)
        ' The scroll bar pans the drawing.
        Dim szBefore As String = Ui.Run(Function() DrawingText(frm.picPartsDrg))
        Try
            Ui.Run(Sub() frm.hscrPartsDrg.Value = 10)
            Assert.NotEqual(szBefore, Ui.Run(Function() DrawingText(frm.picPartsDrg)))
        Finally
            Ui.Run(Sub() frm.hscrPartsDrg.Value = 0)
        End Try
    End Sub

    ''' <summary>The pixels of a drawing, as text to compare.</summary>
    Private Shared Function DrawingText(ByVal pic As PictureBox) As String
        Dim bmp As Drawing.Bitmap = CType(pic.Image, Drawing.Bitmap)
        Dim sb As New Text.StringBuilder
        For y As Integer = 0 To bmp.Height - 1 Step 3
            For x As Integer = 0 To bmp.Width - 1 Step 3
                sb.Append(bmp.GetPixel(x, y).ToArgb() And &HFF)
            Next
        Next
        Return sb.ToString()
    End Function

    <Fact>
    Public Sub SummaryShowsTheModelCombo_AndItsChoiceNamesTheModelColumn()
        Ui.Run(Sub() frm.tabDrgsNet.SelectedTab = frm.tabDrgPage2)
        Dim bShown As Boolean = Ui.Run(Function() frm.cmbSummarySolidModel.Visible)
        TheProgram.Raise(frm.chkSummaryShow, "OnClick")
        Assert.NotEqual(bShown, Ui.Run(Function() frm.cmbSummarySolidModel.Visible))
        TheProgram.Raise(frm.chkSummaryShow, "OnClick")
        Assert.Equal(bShown, Ui.Run(Function() frm.cmbSummarySolidModel.Visible))
        Dim nWas As Integer = Ui.Run(Function() frm.cmbSummarySolidModel.SelectedIndex)
        Try
            For nItem As Integer = 0 To 1
                SetIndex(frm.cmbSummarySolidModel, nItem)
                Dim szHeader As String = Ui.Run(Function() frm.grdCostsNET.Columns(RelCost.CostCols.enCC4_SOLIDMODEL).HeaderText)
                Assert.Equal("3DModel " & UCase(Ui.Run(Function() Models3DSingle.Model3DTypeNameCurr())), szHeader)
                Assert.Contains(If(nItem = 0, "STEP", "PARASOLID"), szHeader)
            Next
        Finally
            SetIndex(frm.cmbSummarySolidModel, nWas)
        End Try
    End Sub
End Class

''' <summary>
''' The PDF preview of the selected system's data sheet (frmPDFPreview with a WebBrowser).
''' </summary>
Public Class PdfPreviewTests

    Private ReadOnly frm As frmMain = TheProgram.MainForm

    Public Sub New()
        TheProgram.Click(frm.tlbbuNew)
    End Sub

    <Fact>
    Public Sub PreviewFollowsTheSelectionAndClosingItUnticksTheCheck()
        TheProgram.Raise(frm.grdResNET, "OnCellEnter", New DataGridViewCellEventArgs(1, Systems.EXTR_ROWS))
        TheProgram.Click(frm.tlbbuViewPDF)
        Dim dlg As frmPDFPreview = OpenPreview()
        Try
            Assert.NotNull(dlg)
            Assert.True(Ui.Run(Function() frm.chkPDFPreview.Checked))
            Dim nSys As Integer = Ui.Run(Function() Systems.FindSystemForItem(1))
            Assert.Contains(Trim(Ui.Run(Function() Systems.GetSysDataLensName(nSys))), Ui.Run(Function() dlg.Text))
            Assert.DoesNotContain("not found", Ui.Run(Function() dlg.Text))
            TheProgram.Raise(frm.grdResNET, "OnCellEnter", New DataGridViewCellEventArgs(1, Systems.EXTR_ROWS + 1))
            nSys = Ui.Run(Function() Systems.FindSystemForItem(2))
            Assert.Contains(Trim(Ui.Run(Function() Systems.GetSysDataLensName(nSys))), Ui.Run(Function() dlg.Text))
            Assert.Same(dlg, OpenPreview())
        Finally
            If dlg IsNot Nothing Then Ui.Run(Sub() dlg.Close())
        End Try
        Assert.Null(OpenPreview())
        Assert.False(Ui.Run(Function() frm.chkPDFPreview.Checked))
        ' Ticking the check again opens a new preview.
        SetChecked(frm.chkPDFPreview, True)
        dlg = OpenPreview()
        Assert.NotNull(dlg)
        SetChecked(frm.chkPDFPreview, False)
        Assert.Null(OpenPreview())
        Assert.Empty(Ui.mtErrors)
    End Sub

    <Fact>
    Public Sub ViewWithoutSolutionsOpensNoPreviewAndUndoBringsThemBack()
        Ui.Run(Sub() frm.cmbSpecObjType.SelectedIndex = 1)
        TheProgram.EnterText(frm.txtSpecObjSizeVal, "0.2")
        TheProgram.EnterText(frm.txtSpecCongVal, "62")
        Assert.Equal(0, Ui.Run(Function() Systems.TotalSystemsGood()))
        TheProgram.Click(frm.tlbbuViewPDF)
        Assert.Null(OpenPreview())
        Assert.False(Ui.Run(Function() frm.chkPDFPreview.Checked))
        TheProgram.Click(frm.tlbbuUndo)
        Assert.Equal(500.0!, Requirements.ReqsGetSpecCongVal())
        Assert.True(Ui.Run(Function() Systems.TotalSystemsGood()) > 0)
    End Sub
End Class

''' <summary>
''' The lens catalogue (frmLenses) from the Lenses toolbar button.
''' </summary>
Public Class LensCatalogueTests

    Private ReadOnly frm As frmMain = TheProgram.MainForm

    Private Function OpenLenses(ByRef tDone As IAsyncResult) As frmLenses
        Return OpenModal(Sub() frm.tlbbuViewLenses.PerformClick(), Function(f) TypeOf f Is frmLenses, tDone)
    End Function

    Private Shared Function Col(ByVal nCol As Lenses.LensDataCols) As Integer
        Return nCol - 1
    End Function

    <Fact>
    Public Sub ListsEveryShippedLensOfTheFamilyChosen()
        ' Combo item -> the shipped lens files it lists: standard is CCD5.txt, mag.x CCD51afocal.txt,
        ' Mivanex CCD51AfocalMivanex.txt, all lenses the three.
        Dim tStd = DataRecords("CCD5.txt"), tMagX = DataRecords("CCD51afocal.txt"), tMiv = DataRecords("CCD51AfocalMivanex.txt")
        Dim tWant = {tStd.Concat(tMagX).Concat(tMiv), tStd, tMagX, tMiv}
        Dim tDone As IAsyncResult = Nothing
        Dim dlg As frmLenses = OpenLenses(tDone)
        Try
            Assert.Equal(1, Ui.Run(Function() dlg.tlbCmbLensTypes.SelectedIndex))
            For nType As Integer = 0 To 3
                SetIndex(dlg.tlbCmbLensTypes.ComboBox, nType)
                Dim tRecs = tWant(nType).ToList()
                Assert.Equal(tRecs.Select(Function(r) r(1)).OrderBy(Function(x) x).ToList(), ColumnTexts(dlg.grdLensesNET, Col(Lenses.LensDataCols.enLDC_PartCode)).OrderBy(Function(x) x).ToList())
                ' Each row's name is that part's name in the file.
                Dim tNames = tRecs.ToDictionary(Function(r) r(1), Function(r) r(2))
                For r As Integer = 0 To tRecs.Count - 1
                    Dim tRow As String() = TheProgram.RowTexts(dlg.grdLensesNET, r)
                    Assert.Equal(tNames(tRow(Col(Lenses.LensDataCols.enLDC_PartCode))), tRow(Col(Lenses.LensDataCols.enLDC_LensName)))
                Next
                ' Standard lenses are listed by EFL, afocal ones by working distance (and range).
                Dim bStd As Boolean = nType <= 1, bAfocal As Boolean = nType <> 1
                Assert.Equal(bStd, Ui.Run(Function() dlg.grdLensesNET.Columns(Col(Lenses.LensDataCols.enLDC_EFL)).Visible))
                Assert.Equal(bAfocal, Ui.Run(Function() dlg.grdLensesNET.Columns(Col(Lenses.LensDataCols.enLDC_FWD)).Visible))
                Assert.Equal(nType >= 2, Ui.Run(Function() dlg.grdLensesNET.Columns(Col(Lenses.LensDataCols.enLDC_FWDRange)).Visible))
            Next
        Finally
            SetIndex(dlg.tlbCmbLensTypes.ComboBox, 1)
            Ui.Run(Sub() dlg.tlbbuClose.PerformClick())
            WaitDone(tDone)
        End Try
    End Sub

    <Fact>
    Public Sub LoadPdfPreviewAndModelClickActOnTheChosenLens()
        Dim szLog As String = XdgOpenLog()
        Dim tDone As IAsyncResult = Nothing
        For nTime As Integer = 1 To 2       ' the form is shown again after closing, as the user does
            Dim dlg As frmLenses = OpenLenses(tDone)
            Try
                Assert.False(Ui.Run(Function() dlg.chkEnablePDFPreview.Checked))
                Dim nRow As Integer = 4
                Dim szPartNos As String = TheProgram.RowTexts(dlg.grdLensesNET, nRow)(Col(Lenses.LensDataCols.enLDC_PartCode))
                ClickCell(dlg.grdLensesNET, Col(Lenses.LensDataCols.enLDC_LensName), nRow)
                Assert.EndsWith("datasheets/" & szPartNos & ".pdf", LoadPdf(dlg.tlbbuViewPDF, szLog))
                ' The preview shows the lens of the row clicked.
                SetChecked(dlg.chkEnablePDFPreview, True)
                Dim prv As frmPDFPreview = OpenPreview()
                Assert.NotNull(prv)
                Dim szName As String = TheProgram.RowTexts(dlg.grdLensesNET, nRow + 1)(Col(Lenses.LensDataCols.enLDC_LensName))
                ClickCell(dlg.grdLensesNET, Col(Lenses.LensDataCols.enLDC_LensName), nRow + 1)
                Assert.Contains(szName, Ui.Run(Function() prv.Text))
                Assert.DoesNotContain("not found", Ui.Run(Function() prv.Text))
                ' A click on the STEP cell offers that lens's model for download.
                Dim tDl As IAsyncResult = Nothing
                Dim dl As frmDownload = OpenModal(Sub() ClickCellNow(dlg.grdLensesNET, Col(Lenses.LensDataCols.enLDC_3DStep), nRow), Function(f) TypeOf f Is frmDownload, tDl)
                Dim szItems As String = Ui.Run(Function() String.Join("|", dl.lst3DItems.Items.Cast(Of Object)()))
                Ui.Run(Sub() dl.Close())
                WaitDone(tDl)
                Assert.Contains(szPartNos, szItems)
                Assert.Contains(szPartNos & "_step.zip", szItems)
                ' Closing the preview itself unticks the check (the first time the catalogue is
                ' closed with its preview still open).
                If nTime = 2 Then
                    Ui.Run(Sub() prv.Close())
                    Assert.False(Ui.Run(Function() dlg.chkEnablePDFPreview.Checked))
                End If
            Finally
                ' Closing the catalogue closes its preview too.
                Ui.Run(Sub() dlg.tlbbuClose.PerformClick())
                WaitDone(tDone)
            End Try
            Assert.Null(OpenPreview())
        Next
        Assert.Empty(Ui.mtErrors)
    End Sub

    <Fact>
    Public Sub LensWithoutItsDataSheetIsReported()
        Dim szPdf As String = IO.Path.Combine(TheProgram.AppFolder, "datasheets", DataRecords("CCD5.txt")(0)(1) & ".pdf")
        Dim tDone As IAsyncResult = Nothing
        IO.File.Move(szPdf, szPdf & ".away")
        Try
            Dim dlg As frmLenses = OpenLenses(tDone)
            Try
                ClickCell(dlg.grdLensesNET, Col(Lenses.LensDataCols.enLDC_LensName), 0)
                Assert.Contains("is not in folder", LoadPdf(dlg.tlbbuViewPDF, XdgOpenLog()))
                SetChecked(dlg.chkEnablePDFPreview, True)
                Assert.Contains("not found", Ui.Run(Function() OpenPreview().Text))
            Finally
                Ui.Run(Sub() dlg.tlbbuClose.PerformClick())
                WaitDone(tDone)
            End Try
        Finally
            IO.File.Move(szPdf & ".away", szPdf)
        End Try
    End Sub

    <Fact>
    Public Sub PriceHeaderClickLeavesTheOrder()
        Dim tDone As IAsyncResult = Nothing
        Dim dlg As frmLenses = OpenLenses(tDone)
        Try
            Dim tOrder = ColumnTexts(dlg.grdLensesNET, Col(Lenses.LensDataCols.enLDC_PartCode))
            TheProgram.Raise(dlg.grdLensesNET, "OnColumnHeaderMouseClick", New DataGridViewCellMouseEventArgs(Col(Lenses.LensDataCols.enLDC_Price), -1, 5, 5, New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0)))
            Assert.Equal(tOrder, ColumnTexts(dlg.grdLensesNET, Col(Lenses.LensDataCols.enLDC_PartCode)))
        Finally
            Ui.Run(Sub() dlg.tlbbuClose.PerformClick())
            WaitDone(tDone)
        End Try
    End Sub
End Class

''' <summary>
''' The parts catalogue (frmParts) from the Parts toolbar button.
''' </summary>
Public Class PartsCatalogueTests

    Private ReadOnly frm As frmMain = TheProgram.MainForm

    Private Shared Function Col(ByVal nCol As PartsList.PartListCols) As Integer
        Return nCol - 1
    End Function

    <Fact>
    Public Sub ListsTheShippedPartsOfTheTypeChosen()
        Dim tAll = DataRecords("partslist5.txt").Concat(DataRecords("partslistMivanex51.txt")).ToList()
        Dim tDone As IAsyncResult = Nothing
        Dim dlg As frmParts = OpenModal(Sub() frm.tlbbuViewParts.PerformClick(), Function(f) TypeOf f Is frmParts, tDone)
        Try
            For nType As Integer = 0 To 3
                SetIndex(dlg.tlbCmbPartTypes.ComboBox, nType)
                Dim n As Integer = nType
                Dim tWant = tAll.Where(Function(r) n = 0 OrElse CInt(r(0)) = n).Select(Function(r) r(3).Trim()).ToList()
                Assert.Equal(tWant, ColumnTexts(dlg.grdPartsNET, Col(PartsList.PartListCols.enPLC_PartCode)))
            Next
        Finally
            SetIndex(dlg.tlbCmbPartTypes.ComboBox, 1)
            Ui.Run(Sub() dlg.tlbbuClose.PerformClick())
            WaitDone(tDone)
        End Try
    End Sub

    <Fact>
    Public Sub LoadPdfAndModelClickActOnTheChosenPart()
        Dim szLog As String = XdgOpenLog()
        Dim tDone As IAsyncResult = Nothing
        For nTime As Integer = 1 To 2       ' the form is shown again after closing, as the user does
            Dim dlg As frmParts = OpenModal(Sub() frm.tlbbuViewParts.PerformClick(), Function(f) TypeOf f Is frmParts, tDone)
            Try
                SetIndex(dlg.tlbCmbPartTypes.ComboBox, 3)
                Dim nRow As Integer = 2
                Dim tPart = DataRecords("partslistMivanex51.txt")(nRow)
                ClickCell(dlg.grdPartsNET, Col(PartsList.PartListCols.enPLC_PartName), nRow)
                Assert.EndsWith("datasheets/" & tPart(7).Trim(), LoadPdf(dlg.tlbbuViewPDF, szLog))
                ' The preview follows the row clicked and names its part.
                SetChecked(dlg.chkEnablePDFPreview, True)
                Dim prv As frmPDFPreview = OpenPreview()
                Assert.Contains(tPart(2).Trim(), Ui.Run(Function() prv.Text))
                ClickCell(dlg.grdPartsNET, Col(PartsList.PartListCols.enPLC_PartName), nRow + 1)
                Assert.Contains(DataRecords("partslistMivanex51.txt")(nRow + 1)(2).Trim(), Ui.Run(Function() prv.Text))
                Assert.DoesNotContain("not found", Ui.Run(Function() prv.Text))
                SetChecked(dlg.chkEnablePDFPreview, False)
                Assert.Null(OpenPreview())
                Dim tDl As IAsyncResult = Nothing
                Dim dl As frmDownload = OpenModal(Sub() ClickCellNow(dlg.grdPartsNET, Col(PartsList.PartListCols.enPLC_3DParaSolid), nRow), Function(f) TypeOf f Is frmDownload, tDl)
                Dim szItems As String = Ui.Run(Function() String.Join("|", dl.lst3DItems.Items.Cast(Of Object)()))
                Ui.Run(Sub() dl.Close())
                WaitDone(tDl)
                Assert.Contains(tPart(3).Trim(), szItems)
                Assert.Contains(tPart(9).Trim() & ".zip", szItems)
            Finally
                SetIndex(dlg.tlbCmbPartTypes.ComboBox, 1)
                Ui.Run(Sub() dlg.tlbbuClose.PerformClick())
                WaitDone(tDone)
            End Try
        Next
        Assert.Empty(Ui.mtErrors)
    End Sub

    <Fact>
    Public Sub AllStepFilesOffersEveryStandardPartWithAModel()
        Dim tWant = DataRecords("partslist5.txt").Where(Function(r) r(0) = "1" AndAlso r(5).Trim() <> "").Select(Function(r) r(3).Trim()).ToList()
        Dim tDone As IAsyncResult = Nothing, tDl As IAsyncResult = Nothing
        Dim dlg As frmParts = OpenModal(Sub() frm.tlbbuViewParts.PerformClick(), Function(f) TypeOf f Is frmParts, tDone)
        Try
            SetIndex(dlg.tlbCmbPartTypes.ComboBox, 1)
            Dim dl As frmDownload = OpenModal(Sub() dlg.tlbbu3DDownloadStep.PerformClick(), Function(f) TypeOf f Is frmDownload, tDl)
            Dim tItems = Ui.Run(Function() dl.lst3DItems.Items.Cast(Of Object)().Select(Function(o) CStr(o).Split(" "c)(0)).ToList())
            Ui.Run(Sub() dl.Close())
            WaitDone(tDl)
            Assert.Equal(tWant, tItems)
        Finally
            Ui.Run(Sub() dlg.tlbbuClose.PerformClick())
            WaitDone(tDone)
        End Try
    End Sub
End Class
