Imports System.Drawing
Imports System.Reflection
Imports System.Windows.Forms

''' <summary>Opens the program's modal dialogs from its own menu items and reads module state.</summary>
Friend Module StandardSetupDriver
    ''' <summary>
    ''' Covers public and non-public, static and instance members, so Field, Member and CallPrivate
    ''' reach module-level private state and private methods.
    ''' </summary>
    Private Const ANY_FLAGS As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Static Or BindingFlags.Instance
    ''' <summary>Texts of message boxes that came up while a dialog opened (all tests).</summary>
    Public ReadOnly mszMessages As New List(Of String)

    ''' <summary>Clicks the menu item (the dialog is modal) and waits for the dialog; message boxes
    ''' that come up first are closed and kept in mszMessages.</summary>
    Public Function Open(Of T As Form)(ByVal tItem As ToolStripItem, ByRef tDone As IAsyncResult) As T
        ' The menu item shows a modal dialog and its handler returns only once the dialog closes.
        ' Posting the click keeps the test thread free, and tDone completes when the handler has
        ' returned, which Press and CloseIfOpen wait on.
        tDone = Ui.Post(Sub() tItem.PerformClick())
        ' Each pass handles one window. A series of message boxes shown before the dialog are each
        ' answered in turn until the deadline.
        Dim tEnd As Date = Now.AddSeconds(60)
        Do While Now < tEnd
            ' Message box windows are recognised by their type name, since no public type is
            ' available to test against.
            Dim frm As Form = Ui.WaitForForm(Function(f) TypeOf f Is T OrElse f.GetType().Name = "MessageBoxForm")
            If TypeOf frm Is T Then Return CType(frm, T)
            ' Answering the box lets the handler go on to the dialog. The text is kept in the
            ' shared list, which OpeningShowsNoDebugMessages expects to be empty.
            mszMessages.Add(Ui.AnswerMessageBox())
        Loop
        ' Reached when 60 seconds pass without a dialog of type T.
        Throw New TimeoutException()
    End Function

    ''' <summary>Presses a dialog's button and waits until the menu item's handler has returned.</summary>
    Public Sub Press(ByVal btn As Button, ByVal tDone As IAsyncResult)
        ' After the click closes the dialog, the handler still has to finish, for example writing
        ' the specification after OK. Waiting on tDone ensures assertions see that state.
        Ui.Run(Sub() btn.PerformClick())
        Assert.True(tDone.AsyncWaitHandle.WaitOne(60000), "the menu item's handler did not return")
    End Sub

    Public Function Field(ByVal szModule As String, ByVal szName As String) As Object
        ' Modules are found by name in frmMain's assembly. A wrong name gives Nothing, and the
        ' next line then fails.
        Dim t As Type = GetType(frmMain).Assembly.GetType("ValteLix." & szModule)
        ' GetValue(Nothing) reads a static field, which is how module-level variables are stored.
        Return t.GetField(szName, ANY_FLAGS).GetValue(Nothing)
    End Function

    Public Function Member(ByVal o As Object, ByVal szName As String) As Object
        ' Reads an instance field of a structure or object fetched by Field or from an array, with
        ' the same flags.
        Return o.GetType().GetField(szName, ANY_FLAGS).GetValue(o)
    End Function

    Public Function CallPrivate(ByVal szModule As String, ByVal szName As String, ByVal ParamArray aArgs() As Object) As Object
        Dim t As Type = GetType(frmMain).Assembly.GetType("ValteLix." & szModule)
        ' The Nothing target calls a static (module) method, and aArgs are passed in order.
        Return t.GetMethod(szName, ANY_FLAGS).Invoke(Nothing, aArgs)
    End Function

    Public Sub MouseUp(ByVal pic As Control, ByVal pt As Point, Optional ByVal nButton As MouseButtons = MouseButtons.Left)
        ' Raises OnMouseUp directly with one click and no wheel movement, so the picture's hit
        ' tests run at pt without a real mouse. pt is in the control's client pixels.
        TheProgram.Raise(pic, "OnMouseUp", New MouseEventArgs(nButton, 1, pt.X, pt.Y, 0))
    End Sub

    Public Function Centre(ByVal r As Rectangle) As Point
        ' Integer division rounds down: a rectangle at (20,30) of size 10x7 gives (25,33).
        Return New Point(r.Left + r.Width \ 2, r.Top + r.Height \ 2)
    End Function

    Public Function LensNamesInResults(ByVal frm As frmMain) As List(Of String)
        Dim tNames As New List(Of String)
        Dim nRows As Integer = Ui.Run(Function() frm.grdResNET.RowCount)
        ' Rows before EXTR_ROWS are not solutions, so reading starts there.
        For nRow As Integer = Systems.EXTR_ROWS To nRows - 1
            ' The column enum counts from one, so one is subtracted to index the row's texts.
            tNames.Add(Trim(TheProgram.RowTexts(frm.grdResNET, nRow)(Systems.SysResCols.enSR_LensName - 1)))
        Next
        Return tNames
    End Function

    ''' <summary>Closes a dialog a failed test left open, so the next test does not hang.</summary>
    Public Sub CloseIfOpen(ByVal dlg As Form, ByVal tDone As IAsyncResult)
        ' Nothing means the dialog never opened, and a completed handler means it has already
        ' closed, so there is nothing to close.
        If tDone Is Nothing OrElse tDone.IsCompleted Then Return
        Ui.Run(Sub()
                   ' Other modal windows, such as message boxes or sub-dialogs, are closed first
                   ' so dlg's modal loop can end. ToArray copies the list because closing forms
                   ' changes OpenForms.
                   For Each f As Form In Application.OpenForms.Cast(Of Form)().Where(Function(o) o.Modal AndAlso o IsNot dlg).ToArray()
                       f.Close()
                   Next
                   dlg.Close()
               End Sub)
        ' Waits up to 60 seconds for the menu handler to return, so the next test starts with no
        ' dialog pending.
        tDone.AsyncWaitHandle.WaitOne(60000)
    End Sub

    ''' <summary>Writes an INI key through the program's own writer and gives back its old value
    ''' (read through the program's reader), to restore with the same call.</summary>
    Public Function SetIni(ByVal szSection As String, ByVal szKey As String, ByVal szValue As String) As String
        Return Ui.Run(Function()
                          ' The old value is read with an empty default before writing, so passing
                          ' the returned value back to SetIni puts the key's previous text in
                          ' place.
                          Dim szOld As String = INICode.ReadFromINIString(szSection, szKey, "")
                          INICode.WriteToINIString(szSection, szKey, szValue)
                          Return szOld
                      End Function)
    End Function
End Module

''' <summary>
''' "Setup specific lens" (Standard▼ item 1 → frmStandardSetup): lens, magnification, FWD/mag
''' plot and its hit tests, lens filter, INI persistence, and OK writing the main specification.
''' </summary>
Public Class StandardSetupTests
    Implements IDisposable

    Private ReadOnly frm As frmMain = TheProgram.MainForm
    ''' <summary>
    ''' Completion of the menu item's handler, set through Open's ByRef argument. Press and Dispose
    ''' wait on it.
    ''' </summary>
    Private mtDone As IAsyncResult
    ''' <summary>
    ''' The dialog last opened, kept so Dispose can close it after a failing test.
    ''' </summary>
    Private mdlg As frmStandardSetup

    Public Sub New()
        ' xUnit creates a new instance per test, so every test starts from a new specification.
        TheProgram.Click(frm.tlbbuNew)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' CloseIfOpen does nothing once the handler has returned, so only a test that failed with
        ' the dialog still open is cleaned up here.
        If mdlg IsNot Nothing Then CloseIfOpen(mdlg, mtDone)
    End Sub

    Private Function OpenSetup() As frmStandardSetup
        mdlg = StandardSetupDriver.Open(Of frmStandardSetup)(frm.toolStripMenuStandardSingle, mtDone)
        Return mdlg
    End Function

    Private Sub PickLens(ByVal dlg As frmStandardSetup, ByVal szName As String)
        ' A name not in the list gives IndexOf -1, which leaves no lens selected.
        Ui.Run(Sub() dlg.lstLensAll.SelectedIndex = dlg.lstLensAll.Items.IndexOf(szName))
    End Sub

    ''' <summary>Manual camera data and the main form's sensor again, as on opening, then Cancel.</summary>
    Private Sub CancelWithTheCurrentSensor(ByVal dlg As frmStandardSetup)
        Ui.Run(Sub()
                   ' Camera type 0 with the current sensor puts the dialog's camera settings back
                   ' as they are on opening, so later openings in other tests are not affected.
                   dlg.cmbCameraType.SelectedIndex = 0
                   dlg.chkUseCurrSensor.Checked = True
               End Sub)
        Press(dlg.comCancel, mtDone)
    End Sub

    Private Function CurvePixels(ByVal szName As String) As PointF()
        ' One entry per plotted lens curve. Each holds szName and tPointsPixel, the curve's drawn
        ' points in the picture's pixels.
        Dim aCurves As Array = CType(Field("PlotMagFWDStandard", "mtPlotStandards"), Array)
        For Each o As Object In aCurves
            If CStr(Member(o, "szName")) = szName Then Return CType(Member(o, "tPointsPixel"), PointF())
        Next
        ' Thrown when no plotted curve has that name, for example when a lens filter leaves it
        ' out.
        Throw New Exception("no curve for " & szName)
    End Function

    Private Function ButtonRect(ByVal nButton As Integer) As Rectangle
        ' Rectangles of the plot's scale buttons in picture pixels, indexed by button number. The
        ' tests use 3 for FWD maximum up, 4 for magnification minimum down and 8 for reset.
        Return CType(CType(Field("PlotMagFWDStandard", "mrectScaleLimButtons"), Array).GetValue(nButton), Rectangle)
    End Function

    Private Function ScaleLim(ByVal nLim As Integer) As Single
        ' The tests read index 2 as the FWD axis maximum (1000 by default) and index 5 as the
        ' magnification minimum (-2 by default).
        Return Ui.Run(Function() CSng(CType(Field("PlotMagFWDStandard", "msScaleLims"), Array).GetValue(nLim)))
    End Function

    ''' <summary>A point on the drawn curve of a lens, inside the plot, that the plot's own hit
    ''' test gives to a number of lenses accepted by fHits, and not to the current lens.</summary>
    Private Function PointOnCurve(ByVal szName As String, ByVal fHits As Func(Of Integer, Boolean)) As Point
        ' Runs on the UI thread because both hit tests read the plot module's state.
        Return Ui.Run(Function()
                          Dim aPix As PointF() = CurvePixels(szName)
                          ' Samples each segment between consecutive drawn points at 0.1, 0.3,
                          ' 0.5, 0.7 and 0.9 of its length, rounded to whole pixels. From (100,50)
                          ' to (110,60) at 0.3 the point is (103,53).
                          For i As Integer = 1 To aPix.Length - 1
                              For f As Single = 0.1! To 0.9! Step 0.2!
                                  Dim pt As New Point(CInt(aPix(i - 1).X + f * (aPix(i).X - aPix(i - 1).X)), CInt(aPix(i - 1).Y + f * (aPix(i).Y - aPix(i - 1).Y)))
                                  Dim sMag, sFWD As Single, nHit As Integer
                                  ' Points the current lens's curve claims are skipped, since a
                                  ' click there sets the magnification on the current lens instead
                                  ' of choosing another lens.
                                  If PlotMagFWDStandard.PlotHitCheckSystemCurr(pt.X, pt.Y, sMag, sFWD) Then Continue For
                                  ' nHit comes back ByRef as the number of plotted lenses whose
                                  ' curves the point hits.
                                  PlotMagFWDStandard.PlotHitCheckSystemsSEL(pt.X, pt.Y, sMag, sFWD, nHit)
                                  ' fHits picks the case. One hit means the click chooses the lens
                                  ' directly, while more than one brings up the popup.
                                  If fHits(nHit) Then Return pt
                              Next
                          Next
                          ' Point.Empty, the pixel (0,0), means no sample qualified, and callers
                          ' assert against it.
                          Return Point.Empty
                      End Function)
    End Function

    <Fact>
    Public Sub ChosenLensAndMagnificationBecomeTheSpecAndTheLensIsAmongTheSolutions()
        Dim dlg = OpenSetup()
        PickLens(dlg, "Rodagon 80")
        ' The entered value is taken as a magnification and shown with the x suffix.
        TheProgram.EnterText(dlg.txtMag, "-0.25")
        Assert.Equal("-0.25x", Ui.Run(Function() dlg.txtMag.Text))
        ' The FWD the plot gives for this lens and magnification, read before OK for comparison
        ' with the specification.
        Dim sFWDShown As Single = Ui.Run(Function() SystemStandardSetup.SLS_FWDGet())
        Press(dlg.comOK, mtDone)
        ' OK writes the magnification as the object size (object type 1) and the working distance
        ' as a free working distance (type 0).
        Assert.Equal(1S, Requirements.ReqsGetSpecObjType())
        Assert.Equal(-0.25!, Requirements.ReqsGetSpecObjSize_Mag())
        Assert.Equal(0S, Requirements.ReqsGetSpecCongType())
        Assert.True(Requirements.ReqsGetSpecCongVal() > sFWDShown, "the free working distance adds H[front] to the plotted FWD")
        ' The search has run on the new specification, and the chosen lens is among its results.
        Assert.Contains("Rodagon 80", LensNamesInResults(frm))
    End Sub

    <Fact>
    Public Sub RetroMountingInvertsTheMagnificationAndTheReversedLensIsAmongTheSolutions()
        Dim dlg = OpenSetup()
        PickLens(dlg, "Rodagon 80")
        TheProgram.EnterText(dlg.txtMag, "-0.25")
        Assert.True(Ui.Run(Function() dlg.chkRetro.Enabled))
        ' With the range check off the magnification is inverted as well.
        Ui.Run(Sub()
                   ' With the range check off, retro mounting gives the reciprocal: -0.25 becomes
                   ' 1 / -0.25 = -4.0, shown as -4.0x.
                   dlg.chkMagInRange.Checked = False
                   dlg.chkRetro.Checked = True
               End Sub)
        Dim szMagFree As String = Ui.Run(Function() dlg.txtMag.Text)
        Ui.Run(Sub()
                   ' Retro is cleared before the range check is switched back on, which returns
                   ' the box to -0.25 before the checked run below.
                   dlg.chkRetro.Checked = False
                   dlg.chkMagInRange.Checked = True
               End Sub)
        Assert.Equal("-4.0x", szMagFree)
        Assert.Equal("-0.25x", Ui.Run(Function() dlg.txtMag.Text))
        ' With the range check on, retro mounting still gives -4.0x, as asserted below.
        Ui.Run(Sub() dlg.chkRetro.Checked = True)
        Dim szMag As String = Ui.Run(Function() dlg.txtMag.Text)
        Dim szLens As String = Ui.Run(Function() dlg.lblLensCurr.Text)
        Press(dlg.comOK, mtDone)
        ' The retro flag is held in the setup module after OK, so it is cleared before any
        ' assertion can fail. Later tests then open the dialog without reversed mounting.
        Ui.Run(Sub() SystemStandardSetup.SLS_RetroSet(False))
        Assert.Equal("-4.0x", szMag)
        Assert.EndsWith("Reversed", szLens)
        Assert.Equal(-4.0!, Requirements.ReqsGetSpecObjSize_Mag())
        ' A reversed lens appears in the results with the [Retro] suffix.
        Assert.Contains("Rodagon 80 [Retro]", LensNamesInResults(frm))
    End Sub

    <Fact>
    Public Sub CancelLeavesTheSpecificationAlone()
        Dim dlg = OpenSetup()
        PickLens(dlg, "Rodagon 80")
        TheProgram.EnterText(dlg.txtMag, "-0.25")
        ' Cancel must leave the values New set: object type 0 and working distance 500.
        Press(dlg.comCancel, mtDone)
        Assert.Equal(0S, Requirements.ReqsGetSpecObjType())
        Assert.Equal(500.0!, Requirements.ReqsGetSpecCongVal())
    End Sub

    <Fact>
    Public Sub MagnificationOutsideTheLensRangeIsKeptInRange()
        Dim dlg = OpenSetup()
        PickLens(dlg, "Rodagon 80")       ' -0.5x to -0.05x
        ' A magnification of 3 lies outside the lens's range, and the box shows the range end
        ' -0.5x instead.
        TheProgram.EnterText(dlg.txtMag, "3")
        Dim szMag As String = Ui.Run(Function() dlg.txtMag.Text)
        ' Cancel keeps the clamped value out of the specification.
        Press(dlg.comCancel, mtDone)
        Assert.Equal("-0.5x", szMag)
    End Sub

    <Fact>
    Public Sub CameraChosenInTheDialogShowsItsSensor()
        Dim dlg = OpenSetup()
        ' The current sensor is turned off so the camera list decides the sensor shown.
        Ui.Run(Sub() dlg.chkUseCurrSensor.Checked = False)
        Ui.Run(Sub() dlg.cmbCameraType.SelectedIndex = 2)     ' KV-5000M, 7.1 x 8.4 mm
        ' Height comes first, then width, matching the order in the expected text.
        Dim szSensor As String = Ui.Run(Function() dlg.txtSpecImgSizeCustHeight.Text & " x " & dlg.txtSpecImgSizeCustWidth.Text)
        ' Switched back to the current sensor before the lens is picked, so only the adapter
        ' choice is examined next.
        Ui.Run(Sub() dlg.chkUseCurrSensor.Checked = True)
        ' The adapter list holds only the lens's adapters (no S-Mount here), so its last item is M90.
        PickLens(dlg, "Inspec.x L 3.5/105 Float")
        ' The last item is at Count - 1.
        Ui.Run(Sub() dlg.lstCameraAdapters.SelectedIndex = dlg.lstCameraAdapters.Items.Count - 1)
        ' The setup module's record of the adapter, compared as a Short with the enum value.
        Dim nAdapter As Short = Ui.Run(Function() SystemStandardSetup.ReqsGetLINOCameraAdapterSLS())
        ' The selection goes back to the first adapter so later openings start from it.
        Ui.Run(Sub() dlg.lstCameraAdapters.SelectedIndex = 0)
        CancelWithTheCurrentSensor(dlg)
        Assert.Equal("7.1mm x 8.4mm", szSensor)
        Assert.Equal(CShort(CyneTiaCameraAdapt.enCA_M90), nAdapter)
    End Sub

    <Fact>
    Public Sub LineScanSensorChosenInTheDialogMakesTheSpecificationLineScan()
        ' The main form's sensor is saved because OK puts the dialog's sensor into the
        ' specification. It is restored before the assertion.
        Dim nSensorMain As Integer = Ui.Run(Function() frm.cmbSpecImgSize.SelectedIndex)
        Dim dlg = OpenSetup()
        Ui.Run(Sub()
                   dlg.chkUseCurrSensor.Checked = False
                   dlg.cmbCameraType.SelectedIndex = 0
                   ' Maps each display position to its sensor item and takes the first linear one.
                   ' First throws if the list has none.
                   dlg.cmbSpecImgSize.SelectedIndex = Enumerable.Range(0, dlg.cmbSpecImgSize.Items.Count).First(Function(i) ValteLixConsts.IsStandardSensorLinear(CShort(ValteLixConsts.SensorDisplayOrderToSensorItem(i))))
               End Sub)
        Press(dlg.comOK, mtDone)
        ' Read straight after OK, before the cleanup below changes the sensor again.
        Dim bLineScan As Boolean = Requirements.ReqsGetSpecImgIsLineScan()
        ' A new opening with Cancel brings back the dialog's camera settings, then the main form's
        ' sensor is set back to its saved value.
        CancelWithTheCurrentSensor(OpenSetup())
        Ui.Run(Sub() frm.cmbSpecImgSize.SelectedIndex = nSensorMain)
        Assert.True(bLineScan)
    End Sub

    <Fact>
    Public Sub TheFWDPlotDrawsTheShippedLensesInsideAVisiblePicture()
        ' As on a first start: no window size stored for the dialog yet.
        ' FormPosnGet must keep the dialog's own (autoscaled) size when none is stored.
        Dim szHeight As String = SetIni("WinPos_frmStandardSetup", "MVHeight", "0")
        ' The stored width and height are saved here and put back right after the dialog has
        ' opened, so later tests and runs keep the stored size.
        Dim szWidth As String = SetIni("WinPos_frmStandardSetup", "MVWidth", "0")
        Dim dlg = OpenSetup()
        SetIni("WinPos_frmStandardSetup", "MVHeight", szHeight)
        SetIni("WinPos_frmStandardSetup", "MVWidth", szWidth)
        ' One curve per lens selected for display, checked against the setup module's own
        ' selection.
        Dim nCurves As Integer = Ui.Run(Function() CType(Field("PlotMagFWDStandard", "mtPlotStandards"), Array).Length)
        Assert.Equal(Ui.Run(Function() SystemStandardSetup.SLS_MagFWDCurveDataLensesSEL().Length), nCurves)
        ' 24 is the full shipped list, the same total the lens filter test's count shows.
        Assert.Equal(24, nCurves)
        ' The picture must have room for the plot, and no other control of the dialog may cover it.
        Dim rPic As Rectangle = Ui.Run(Function() dlg.RectangleToClient(dlg.picFWDvMag.RectangleToScreen(dlg.picFWDvMag.ClientRectangle)))
        ' The picture's client area is converted to the dialog's client coordinates through screen
        ' coordinates, so it can be compared with the bounds of the dialog's direct child
        ' controls.
        Assert.True(rPic.Height > 120, "FWD/mag plot only " & rPic.Height & " px high")
        ' Only direct children of the dialog are checked, leaving out the main layout panel.
        Dim aCovering As String() = Ui.Run(Function() dlg.Controls.Cast(Of Control)().Where(Function(c) c.Visible AndAlso c IsNot dlg.tabLayPnlMain AndAlso c.Bounds.IntersectsWith(rPic)).Select(Function(c) c.Name).ToArray())
        Assert.True(aCovering.Length = 0, "FWD/mag plot covered by " & String.Join(", ", aCovering))
        Assert.True(Ui.Run(Function() dlg.ClientRectangle.Contains(rPic)), "FWD/mag plot cut off by the dialog's edge")
    End Sub

    <Fact>
    Public Sub ClickOnADrawnLensCurvePicksThatLens()
        Dim dlg = OpenSetup()
        ' Another lens is made current so the curve clicked below is not the current lens's curve.
        PickLens(dlg, "MeVis-C 1.6/12")
        ' A click a pixel up and left of the curve's first drawn point is within the hit radius.
        Dim tFirst As PointF = CurvePixels("Inspec.x L 4/105 3x Prism")(0)
        Dim aHits As String() = Ui.Run(Function()
                                          ' Called for its side effect. The hit lenses are left in
                                          ' mtPlotStandardsHitLenses, and the zero arguments are
                                          ' output places whose values are discarded.
                                          PlotMagFWDStandard.PlotHitCheckSystemsSEL(CInt(tFirst.X) - 1, CInt(tFirst.Y) - 1, 0, 0, 0)
                                          ' The If handles Nothing, which stands for no hits.
                                          Return CType(If(Field("PlotMagFWDStandard", "mtPlotStandardsHitLenses"), New Object() {}), Array).Cast(Of Object)().Select(Function(o) CStr(Member(o, "szName"))).ToArray()
                                      End Function)
        Assert.Contains("Inspec.x L 4/105 3x Prism", aHits)
        ' n = 1 asks for a point only this lens's curve claims, so the click picks the lens
        ' without a popup.
        Dim pt As Point = PointOnCurve("Inspec.x L 4/105 3x Prism", Function(n) n = 1)
        Assert.NotEqual(Point.Empty, pt)
        MouseUp(dlg.picFWDvMag, pt)
        Assert.Equal("Inspec.x L 4/105 3x Prism", Ui.Run(Function() CStr(dlg.lstLensAll.SelectedItem)))
        ' The label shows the name followed by two spaces and a bracketed part.
        Assert.StartsWith("Inspec.x L 4/105 3x Prism  [", Ui.Run(Function() dlg.lblLensCurr.Text))
        Press(dlg.comCancel, mtDone)
    End Sub

    <Fact>
    Public Sub ClickOnTheCurrentLensCurveTakesTheMagnificationThere()
        Dim dlg = OpenSetup()
        PickLens(dlg, "Rodagon 80")
        ' The current lens's curve. tPoints holds FWD in X and magnification in Y, and
        ' tPointsPixel holds the drawn position at the same index.
        Dim tCurr As Object = Ui.Run(Function() Field("PlotMagFWDStandard", "mtPlotCurrLens"))
        Dim aPix As PointF() = CType(Member(tCurr, "tPointsPixel"), PointF())
        Dim aVal As PointF() = CType(Member(tCurr, "tPoints"), PointF())
        ' Takes the first point right of pixel x 60 whose magnification is under 0.4 in size. If
        ' none exists the index is -1 and the next line fails.
        Dim nPt As Integer = Array.FindIndex(aPix, Function(p) p.X > 60 AndAlso Math.Abs(aVal(Array.IndexOf(aPix, p)).Y) < 0.4)
        MouseUp(dlg.picFWDvMag, New Point(CInt(aPix(nPt).X), CInt(aPix(nPt).Y)))
        Dim sMag As Single = Ui.Run(Function() SystemStandardSetup.SLS_MagGet())
        Dim szFWD As String = Ui.Run(Function() dlg.lblFWDVal.Text)
        Dim sFWD As Single = Ui.Run(Function() SystemStandardSetup.SLS_FWDGet())
        Press(dlg.comCancel, mtDone)
        ' Magnifications are negative, so the low bound is 1.05 times the value and the high bound
        ' 0.95 times it. For -0.3 the range is -0.315 to -0.285.
        Assert.InRange(sMag, aVal(nPt).Y * 1.05!, aVal(nPt).Y * 0.95!)
        ' The label formats FWD as 0.0#mm: 123.4 shows as 123.4mm and 123.456 as 123.46mm.
        Assert.Contains("FWD(on plot): " & Format(sFWD, "0.0#mm"), szFWD)
        Assert.InRange(sFWD, aVal(nPt).X * 0.95!, aVal(nPt).X * 1.05!)
    End Sub

    <Fact>
    Public Sub ClickWhereSeveralCurvesMeetOffersThemInAPopupAndItsItemPicksTheLens()
        Dim dlg = OpenSetup()
        PickLens(dlg, "MeVis-C 1.6/12")
        ' n > 1 asks for a point where several curves meet, which brings up the popup instead of a
        ' direct pick.
        Dim pt As Point = PointOnCurve("Rodagon 150", Function(n) n > 1)
        Assert.NotEqual(Point.Empty, pt)
        MouseUp(dlg.picFWDvMag, pt)
        ' The first menu item is left out, so item i here is Items(i + 1) in the menu.
        Dim aItems As String() = Ui.Run(Function() dlg.contextMenuStripPicFWDvMag.Items.Cast(Of ToolStripItem)().Skip(1).Select(Function(t) t.Text).ToArray())
        ' Lens items carry a colon, the name, two spaces and a bracket.
        Dim nItem As Integer = Array.FindIndex(aItems, Function(s) s.Contains(": Rodagon 150  ["))
        Assert.True(aItems.Length > 1 AndAlso nItem >= 0, String.Join(" | ", aItems))
        Ui.Run(Sub()
                   ' The menu is closed after the item's click so it is not left open over the
                   ' dialog.
                   dlg.contextMenuStripPicFWDvMag.Items(nItem + 1).PerformClick()
                   dlg.contextMenuStripPicFWDvMag.Close()
               End Sub)
        Assert.Equal("Rodagon 150", Ui.Run(Function() CStr(dlg.lstLensAll.SelectedItem)))
        Press(dlg.comCancel, mtDone)
    End Sub

    <Fact>
    Public Sub AFixedMacroLensIsDrawnRoundItsPointAndAClickThereOffersIt()
        ' Plot03cLensesSel draws a fixed macro lens as a small circle round the point that the hit
        ' test (PlotHitCheckSystemsSEL) checks.
        Dim dlg = OpenSetup()
        PickLens(dlg, "MeVis-C 1.6/12")
        Dim pt As Point = Ui.Run(Function()
                                     ' The macro lens's first pixel point is where the hit test
                                     ' looks for it.
                                     Dim p As PointF = CurvePixels("Macro-CCD-lens 0.5x")(0)
                                     Return New Point(CInt(p.X), CInt(p.Y))
                                 End Function)
        ' The image is cloned on the UI thread, so its pixels can be read on the test thread
        ' without touching the picture's own image.
        Dim bmp As Bitmap = Ui.Run(Function() CType(dlg.picFWDvMag.Image.Clone(), Bitmap))
        ' Centre of the circle's green (MediumSpringGreen) pixels near the point.
        Dim nX, nY, n As Integer
        ' Searches a 9x9 pixel window centred on the point.
        For x As Integer = pt.X - 4 To pt.X + 4
            For y As Integer = pt.Y - 4 To pt.Y + 4
                Dim c As Color = bmp.GetPixel(x, y)
                ' A pixel counts as marker green when G exceeds R by more than 60 and B exceeds R
                ' by more than 30. MediumSpringGreen (0,250,154) passes, and the mean position of
                ' such pixels gives the circle's centre.
                If CInt(c.G) - c.R > 60 AndAlso CInt(c.B) - c.R > 30 Then nX += x : nY += y : n += 1
            Next
        Next
        Assert.True(n > 0, "no marker drawn near the macro lens point")
        ' The circle must be centred within 1.5 pixels of the hit test's point in each direction.
        Assert.InRange(CDbl(nX) / n, pt.X - 1.5, pt.X + 1.5)
        Assert.InRange(CDbl(nY) / n, pt.Y - 1.5, pt.Y + 1.5)
        MouseUp(dlg.picFWDvMag, pt)
        Dim szPicked As String = Ui.Run(Function() CStr(dlg.lstLensAll.SelectedItem))
        Dim aItems As String() = Ui.Run(Function() dlg.contextMenuStripPicFWDvMag.Items.Cast(Of ToolStripItem)().Select(Function(t) t.Text).ToArray())
        Ui.Run(Sub() dlg.contextMenuStripPicFWDvMag.Close())
        ' Depending on nearby curves, the click either picks the lens directly or offers it in the
        ' popup, so either outcome is accepted.
        Assert.True(szPicked = "Macro-CCD-lens 0.5x" OrElse aItems.Any(Function(s) s.Contains(": Macro-CCD-lens 0.5x  [")), szPicked & " / " & String.Join(" | ", aItems))
        Press(dlg.comCancel, mtDone)
    End Sub

    <Fact>
    Public Sub ScaleButtonsUnderTheFWDAxisWidenAndResetTheRange()
        Dim dlg = OpenSetup()
        MouseUp(dlg.picFWDvMag, Centre(ButtonRect(3)))   ' X max +
        ' One press of FWD maximum up moves it from 1000 to 1200, and reset brings back 1000.
        Assert.Equal(1200.0!, ScaleLim(2))
        MouseUp(dlg.picFWDvMag, Centre(ButtonRect(8)))   ' reset
        Assert.Equal(1000.0!, ScaleLim(2))
        MouseUp(dlg.picFWDvMag, Centre(ButtonRect(4)))   ' Y min -
        ' One press of magnification minimum down moves it from -2 to -3.
        Assert.Equal(-3.0!, ScaleLim(5))
        MouseUp(dlg.picFWDvMag, Centre(ButtonRect(8)))
        Assert.Equal(-2.0!, ScaleLim(5))
        Press(dlg.comCancel, mtDone)
    End Sub

    <Fact>
    Public Sub LensFilterLimitsTheLensesPlotted()
        Dim dlg = OpenSetup()
        ' The search dialog is modal, so the click is posted, and tOpened completes when the
        ' button's handler returns.
        Dim tOpened As IAsyncResult = Ui.Post(Sub() dlg.comLensToDisplay.PerformClick())
        Dim dlgSearch = CType(Ui.WaitForForm(Function(f) TypeOf f Is frmStandardSetupSearch), frmStandardSetupSearch)
        ' A wildcard pattern. The count label is read while the dialog is still open.
        TheProgram.EnterText(dlgSearch.txtInclude, "Rodagon*")
        Dim szCount As String = Ui.Run(Function() dlgSearch.lblLensSelNos.Text)
        Ui.Run(Sub() dlgSearch.comOK.PerformClick())
        ' The lists are read only after the handler returns and the plot reflects the filter.
        Assert.True(tOpened.AsyncWaitHandle.WaitOne(30000))
        Dim aShown As String() = Ui.Run(Function() dlg.lstLensesSel.Items.Cast(Of Object)().Select(Function(o) CStr(o)).ToArray())
        Dim nCurves As Integer = Ui.Run(Function() CType(Field("PlotMagFWDStandard", "mtPlotStandards"), Array).Length)
        ' Back to all lenses for the other tests.
        tOpened = Ui.Post(Sub() dlg.comLensToDisplay.PerformClick())
        dlgSearch = CType(Ui.WaitForForm(Function(f) TypeOf f Is frmStandardSetupSearch), frmStandardSetupSearch)
        Ui.Run(Sub() dlgSearch.comAllLenses.PerformClick())
        Ui.Run(Sub() dlgSearch.comOK.PerformClick())
        Assert.True(tOpened.AsyncWaitHandle.WaitOne(30000))
        Press(dlg.comCancel, mtDone)
        Assert.Equal("6 of 24 lenses match this search", szCount)
        ' The expected order is the one the dialog lists them in.
        Assert.Equal(New String() {"Rodagon F 50", "Rodagon 50", "Rodagon-WA 80", "Rodagon 80", "Rodagon 135", "Rodagon 150"}, aShown)
        Assert.Equal(6, nCurves)
    End Sub

    <Fact>
    Public Sub WithSystemStandardShowTheLensAndCameraChosenComeBackFromTheIni()
        ' The key is set to Show and put back in the Finally block, so a failing assertion still
        ' restores the INI.
        Dim szOld As String = SetIni(INICode.INI_SECT_HIDDEN, INICode.INI_HIDDEN_SYSTEM_STANDARD_SINGLE, "Show")
        Try
            Dim dlg = OpenSetup()
            PickLens(dlg, "Rodagon 135")
            Ui.Run(Sub() dlg.chkUseCurrSensor.Checked = False)
            Ui.Run(Sub() dlg.cmbCameraType.SelectedIndex = 1)
            ' The camera's list text is kept and compared with the text after reopening.
            Dim szCamera As String = Ui.Run(Function() CStr(dlg.cmbCameraType.SelectedItem))
            Press(dlg.comCancel, mtDone)
            ' Another lens and manual sensor data in memory; opening again reads the INI.
            Ui.Run(Sub()
                       ' A different lens is selected by its code.
                       SystemStandardSetup.SLS_CurrLensSet("0701-390-000-20")
                       SystemStandardSetup.ReqsSetCD_ActivateCameraDataOptionsSLS(False)
                   End Sub)
            ' The new opening is expected to take the lens and camera from the INI, not from
            ' memory.
            dlg = OpenSetup()
            Dim szLens As String = Ui.Run(Function() CStr(dlg.lstLensAll.SelectedItem))
            Dim szCameraAgain As String = Ui.Run(Function() CStr(dlg.cmbCameraType.SelectedItem))
            CancelWithTheCurrentSensor(dlg)
            Assert.Equal("Rodagon 135", szLens)
            Assert.Equal(szCamera, szCameraAgain)
        Finally
            SetIni(INICode.INI_SECT_HIDDEN, INICode.INI_HIDDEN_SYSTEM_STANDARD_SINGLE, szOld)
        End Try
    End Sub
End Class

''' <summary>
''' "Setup from basics" (Standard▼ item 0 → frmBasicSetup, shown only with INI [JallelixOnly]
''' SystemSetupBasic=Show): key-parameter combination and values, undo/redo, the interactive plot
''' (axes, scale buttons, sensor and lens markers, suitable lenses) and OK writing the main
''' specification.
''' </summary>
Public Class BasicSetupTests
    Implements IDisposable

    ''' <summary>
    ''' Plot indices into mtPlotData, also used as the first index of the scale button array and of
    ''' per-plot arrays.
    ''' </summary>
    Private Const DIMENSIONS As Integer = 0, RESOLUTIONS As Integer = 1, DISTANCES As Integer = 2
    ''' <summary>
    ''' Axis indices within a plot.
    ''' </summary>
    Private Const LEFT_AXIS As Integer = 0, MID_AXIS As Integer = 1, RIGHT_AXIS As Integer = 2, NAMES_AXIS As Integer = 3
    Private ReadOnly frm As frmMain = TheProgram.MainForm
    ''' <summary>
    ''' The basic-setup INI key's value before the constructor changed it, restored in Dispose.
    ''' </summary>
    Private ReadOnly mszIniOld As String
    Private mtDone As IAsyncResult
    Private mdlg As frmBasicSetup

    Public Sub New()
        TheProgram.Click(frm.tlbbuNew)
        ' Set to Show so the menu item opens the dialog at all, as
        ' WithoutTheIniSettingTheMenuItemOpensNothing shows.
        mszIniOld = SetIni(INICode.INI_SECT_HIDDEN, INICode.INI_HIDDEN_SYSTEM_STANDARD_BASIC, "Show")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        If mdlg IsNot Nothing Then CloseIfOpen(mdlg, mtDone)
        ' Runs after each test, so even a failed test puts the INI key back.
        SetIni(INICode.INI_SECT_HIDDEN, INICode.INI_HIDDEN_SYSTEM_STANDARD_BASIC, mszIniOld)
    End Sub

    ''' <summary>Opens the dialog from the menu item, as the user does, with the plot's display
    ''' options the test needs and the initial values of a new specification.</summary>
    Private Function OpenBasic(Optional ByVal bCameras As Boolean = False, Optional ByVal bLenses As Boolean = False, Optional ByVal bButtons As Boolean = False) As frmBasicSetup
        ' The plot's layout follows the dialog's size: start from no stored size, as a new user.
        SetIni("WinPos_frmBasicSetup", "MVHeight", "0")
        SetIni("WinPos_frmBasicSetup", "MVWidth", "0")
        ' Opened only after both size keys are cleared, so the layout comes from the dialog's own
        ' size.
        mdlg = StandardSetupDriver.Open(Of frmBasicSetup)(frm.toolStripMenuStandardBasic, mtDone)
        Ui.Run(Sub()
                   ' Combination 0 is the one every test starts from. The plot options are set
                   ' before the values so the plot is built with them.
                   mdlg.cmbKeyParamCombo.SelectedIndex = 0
                   mdlg.chkFlagShowCameraSensors.Checked = bCameras
                   mdlg.chkFlagShowLenses.Checked = bLenses
                   mdlg.chkFlagShowScaleButtons.Checked = bButtons
               End Sub)
        ' After the reset, object 100, sensor 20 and working distance 500 give a magnification of
        ' 20 / 100 = 0.2.
        Ui.Run(Sub() mdlg.comKeyParam_DimObject_Reset.PerformClick())
        EnterValue(mdlg.txtKeyParam_DimObj, "100")
        EnterValue(mdlg.txtKeyParam_DimSensor, "20")
        EnterValue(mdlg.txtKeyParam_DistFWD, "500")
        Return mdlg
    End Function

    Private Sub EnterValue(ByVal txt As TextBox, ByVal szText As String)
        Ui.Run(Sub() txt.Text = szText)
        ' A value takes effect on Enter, raised here as OnKeyDown after Text is set, the way a
        ' user types and confirms.
        TheProgram.Raise(txt, "OnKeyDown", New KeyEventArgs(Keys.Enter))
    End Sub

    Private Function PlotAxis(ByVal nPlot As Integer, ByVal nAxis As Integer) As Object
        ' mtPlotData has one entry per plot, each with one tPlotDataAxis entry per axis.
        Return CType(Member(CType(Field("SystemStandardBasic", "mtPlotData"), Array).GetValue(nPlot), "tPlotDataAxis"), Array).GetValue(nAxis)
    End Function

    ''' <summary>Pixel row of a value on an axis, through the module's own cnvY.</summary>
    Private Function RowOf(ByVal nPlot As Integer, ByVal nAxis As Integer, ByVal sValue As Single) As Integer
        Dim t As Type = GetType(frmMain).Assembly.GetType("ValteLix.SystemStandardBasic")
        Dim m As MethodInfo = t.GetMethod("cnvY", BindingFlags.NonPublic Or BindingFlags.Static)
        Dim aP = m.GetParameters()
        ' The axes are logarithmic, so cnvY receives log10 of the value: 0.5 is passed as about
        ' -0.301. Enum.ToObject turns the integers into cnvY's enum parameter types.
        Return Ui.Run(Function() CInt(m.Invoke(Nothing, New Object() {[Enum].ToObject(aP(0).ParameterType, nPlot), [Enum].ToObject(aP(1).ParameterType, nAxis), CSng(Math.Log10(sValue))})))
    End Function

    Private Function AxisColumn(ByVal nPlot As Integer, ByVal nAxis As Integer) As Rectangle
        ' The axis column in picture pixels. A click inside it sets a value on that axis.
        Return Ui.Run(Function() CType(Member(PlotAxis(nPlot, nAxis), "tOutlineRectAxis"), Rectangle))
    End Function

    Private Function ScaleLims(ByVal nPlot As Integer, ByVal nAxis As Integer) As Single()
        ' A copy is returned so later clicks do not change values already read.
        Return Ui.Run(Function() CType(CType(Member(PlotAxis(nPlot, nAxis), "sScaleLims"), Single()).Clone(), Single()))
    End Function

    Private Function GridTexts(ByVal grd As DataGridView) As String
        ' Cells without a formatted value give an empty text, so the join does not fail.
        Return Ui.Run(Function() String.Join(" | ", grd.Rows.Cast(Of DataGridViewRow)().SelectMany(Function(r) r.Cells.Cast(Of DataGridViewCell)()).Select(Function(c) If(c.FormattedValue, "").ToString())))
    End Function

    <Fact>
    Public Sub ValuesEnteredBecomeTheSpecAndTheSearchReRuns()
        Dim dlg = OpenBasic()
        EnterValue(dlg.txtKeyParam_DistFWD, "300")
        EnterValue(dlg.txtKeyParam_DimObj, "50")
        ' With the 20mm sensor, an object of 50 gives 20 / 50 = 0.4, checked to three decimals.
        Assert.Equal(0.4!, Ui.Run(Function() SystemStandardBasic.BLS_KeyParamValMagAbs), 3)
        ' Tabs are turned into spaces so label and value can be matched with StartsWith and
        ' EndsWith.
        Dim aSolution As String() = Ui.Run(Function() dlg.lstSysRes.Items.Cast(Of Object)().Select(Function(o) CStr(o).Replace(vbTab, " ").Trim()).ToArray())
        Dim nSolutionHeight As Integer = Ui.Run(Function() dlg.lstSysRes.Height)
        Dim nItemHeight As Integer = Ui.Run(Function() dlg.lstSysRes.ItemHeight)
        ' Values are read before Cancel or OK and asserted after, so the dialog is closed through
        ' its own button and the menu handler returns normally.
        Press(dlg.comOK, mtDone)
        Assert.Equal(0S, Requirements.ReqsGetSpecCongType())
        Assert.Equal(300.0!, Requirements.ReqsGetSpecCongVal())
        Assert.Equal(1S, Requirements.ReqsGetSpecObjType())
        ' The specification stores the magnification with a negative sign, the dialog's 0.4
        ' becoming -0.4.
        Assert.Equal(-0.4!, Requirements.ReqsGetSpecObjSize_Mag(), 3)
        ' Row 0 of the main results shows the new free working distance with two decimals.
        Assert.Equal("300.00mm", TheProgram.RowTexts(frm.grdResNET, 0)(Systems.SysResCols.enSR_FreeWD - 1))
        ' The solution values list showed the new magnification in the dialog.
        Assert.Contains(aSolution, Function(l) l.StartsWith("Magnification:") AndAlso l.EndsWith("-0.40x"))
        ' The list must be tall enough to show at least five items.
        Assert.True(nSolutionHeight >= 5 * nItemHeight, "solution values list only " & nSolutionHeight & " px high")
    End Sub

    <Fact>
    Public Sub WithoutTheIniSettingTheMenuItemOpensNothing()
        ' With the key empty, the menu item's handler must return without showing the dialog.
        SetIni(INICode.INI_SECT_HIDDEN, INICode.INI_HIDDEN_SYSTEM_STANDARD_BASIC, "")
        mtDone = Ui.Post(Sub() frm.toolStripMenuStandardBasic.PerformClick())
        Dim bReturned As Boolean = mtDone.AsyncWaitHandle.WaitOne(10000)
        ' If the handler has not returned after 10 seconds, a dialog is open, so it is stored for
        ' Dispose to close.
        If Not bReturned Then mdlg = CType(Ui.WaitForForm(Function(f) TypeOf f Is frmBasicSetup), frmBasicSetup)
        Assert.True(bReturned, "Setup from basics opened without [JallelixOnly] SystemSetupBasic=Show")
        Assert.False(Ui.Run(Function() INICode.HiddenSystemBasicShow()))
    End Sub

    <Fact>
    Public Sub OpeningShowsNoDebugMessages()
        ' Every shipped standard lens EFL must fall in an EFL marker range of
        ' GetLensesSTD_MakeMarkers, or the first opening in a session shows "NO Marker" message
        ' boxes and the lens gets no marker on the plot. Every opening goes through
        ' StandardSetupDriver.Open, which keeps the message boxes of all of them.
        Dim dlg = OpenBasic()
        Press(dlg.comCancel, mtDone)
        ' The list is shared by every test, so any message box seen while opening a dialog in this
        ' run fails this test.
        Assert.Empty(StandardSetupDriver.mszMessages)
    End Sub

    <Fact>
    Public Sub TheKeyParameterCombinationDecidesWhichValuesAreEntered()
        Dim dlg = OpenBasic()
        Ui.Run(Sub() dlg.cmbKeyParamCombo.SelectedIndex = 1)   ' Object & sensor sizes. Sensor resolution
        Dim bResObj1 As Boolean = Ui.Run(Function() dlg.txtKeyParam_ResObj.Enabled)
        Dim bResSensor1 As Boolean = Ui.Run(Function() dlg.txtKeyParam_ResSensor.Enabled)
        ' A sensor pixel of 5 µm, entered in the only resolution box this combination enables.
        EnterValue(dlg.txtKeyParam_ResSensor, "5")
        ' A sensor pixel of 5um at 0.2x, comfortable resolution (2 pixels a line pair... ) seen on
        ' the object as 1000 / (2 * lp/mm on the object).
        Dim sResObj As Single = Ui.Run(Function() SystemStandardBasic.BLS_KeyParamValResObj)
        ' Switching back to combination 0 swaps which resolution box is enabled.
        Ui.Run(Sub() dlg.cmbKeyParamCombo.SelectedIndex = 0)
        Dim bResObj0 As Boolean = Ui.Run(Function() dlg.txtKeyParam_ResObj.Enabled)
        Dim bResSensor0 As Boolean = Ui.Run(Function() dlg.txtKeyParam_ResSensor.Enabled)
        Press(dlg.comCancel, mtDone)
        Assert.False(bResObj1)
        Assert.True(bResSensor1)
        Assert.True(bResObj0)
        Assert.False(bResSensor0)
        Assert.Equal(50.0!, sResObj, 1)
    End Sub

    <Fact>
    Public Sub UndoAndRedoStepThroughTheChanges()
        Dim dlg = OpenBasic()
        EnterValue(dlg.txtKeyParam_DimObj, "50")
        ' Undo brings back the 100 entered in OpenBasic and enables Redo, which reapplies 50.
        Ui.Run(Sub() dlg.comUndo.PerformClick())
        Dim szUndone As String = Ui.Run(Function() dlg.txtKeyParam_DimObj.Text)
        Dim bRedo As Boolean = Ui.Run(Function() dlg.comRedo.Enabled)
        Ui.Run(Sub() dlg.comRedo.PerformClick())
        Dim szRedone As String = Ui.Run(Function() dlg.txtKeyParam_DimObj.Text)
        Press(dlg.comCancel, mtDone)
        Assert.Equal("100.0mm", szUndone)
        Assert.True(bRedo)
        Assert.Equal("50.0mm", szRedone)
    End Sub

    <Fact>
    Public Sub ClickOnTheMagnificationAxisSetsThatMagnification()
        Dim dlg = OpenBasic()
        ' The x is the centre of the magnification axis column, and the y is that axis's row for
        ' 0.5.
        Dim pt As New Point(Centre(AxisColumn(DIMENSIONS, MID_AXIS)).X, RowOf(DIMENSIONS, MID_AXIS, 0.5!))
        ' With the object size primary, the click sets magnification 0.5 and keeps the object at
        ' 100.
        MouseUp(dlg.picSysRes, pt)
        Dim sMag As Single = Ui.Run(Function() SystemStandardBasic.BLS_KeyParamValMagAbs)
        Dim sObj As Single = Ui.Run(Function() SystemStandardBasic.BLS_KeyParamValDimObj)
        ' A click beside the sensor axis makes the sensor size primary: the magnification then
        ' keeps the sensor size and moves the object size.
        Dim rSensorAxis As Rectangle = AxisColumn(DIMENSIONS, RIGHT_AXIS)
        ' Three pixels right of the sensor axis column, outside it, so the click changes which
        ' value is primary instead of setting one.
        MouseUp(dlg.picSysRes, New Point(rSensorAxis.Right + 3, Centre(rSensorAxis).Y))
        Dim nPrimary As Integer = Ui.Run(Function() CInt(SystemStandardBasic.BLS_KeyParamPrimary(SystemStandardBasic.PlotType.DIMENSIONS)))
        ' With the sensor primary, 0.25 keeps the sensor at about 50 and moves the object to 50 /
        ' 0.25 = 200, as the ranges below allow.
        MouseUp(dlg.picSysRes, New Point(pt.X, RowOf(DIMENSIONS, MID_AXIS, 0.25!)))
        Dim sMag2 As Single = Ui.Run(Function() SystemStandardBasic.BLS_KeyParamValMagAbs)
        Dim sSensor2 As Single = Ui.Run(Function() SystemStandardBasic.BLS_KeyParamValDimSensor)
        Dim sObj2 As Single = Ui.Run(Function() SystemStandardBasic.BLS_KeyParamValDimObj)
        ' The primary axis is module state that outlives the dialog, so it is set back to the
        ' object side before closing.
        Ui.Run(Sub() SystemStandardBasic.BLS_KeyParamPrimary(SystemStandardBasic.PlotType.DIMENSIONS) = 0)
        Press(dlg.comCancel, mtDone)
        Assert.InRange(sMag, 0.48!, 0.52!)
        Assert.Equal(100.0!, sObj)
        Assert.Equal(RIGHT_AXIS, nPrimary)
        Assert.InRange(sMag2, 0.24!, 0.26!)
        Assert.InRange(sSensor2, 49.0!, 51.0!)
        Assert.InRange(sObj2, 190.0!, 210.0!)
    End Sub

    <Fact>
    Public Sub ClickOnThePrimaryAxisSetsItsValue()
        Dim dlg = OpenBasic()
        ' A click on the object size axis at the row for 50 sets that size, and the text box shows
        ' it formatted as 0.0#mm.
        Dim pt As New Point(Centre(AxisColumn(DIMENSIONS, LEFT_AXIS)).X, RowOf(DIMENSIONS, LEFT_AXIS, 50.0!))
        MouseUp(dlg.picSysRes, pt)
        Dim sObj As Single = Ui.Run(Function() SystemStandardBasic.BLS_KeyParamValDimObj)
        Dim szObj As String = Ui.Run(Function() dlg.txtKeyParam_DimObj.Text)
        Press(dlg.comCancel, mtDone)
        Assert.InRange(sObj, 48.0!, 52.0!)
        Assert.Equal(Format(sObj, "0.0#mm"), szObj)
    End Sub

    <Fact>
    Public Sub ScaleButtonsOfAnAxisStepItsRangeAndResetIt()
        Dim dlg = OpenBasic(bLenses:=True, bButtons:=True)
        ' Indexed by plot, axis and button. Button 5 is maximum up and 6 is reset.
        Dim aRects As Array = CType(Field("SystemStandardBasic", "mrectScaleLimButtons"), Array)
        Dim rUp As Rectangle = Ui.Run(Function() CType(aRects.GetValue(DISTANCES, RIGHT_AXIS, 5), Rectangle))      ' max up
        Dim rReset As Rectangle = Ui.Run(Function() CType(aRects.GetValue(DISTANCES, RIGHT_AXIS, 6), Rectangle))   ' reset
        Assert.False(rUp.IntersectsWith(AxisColumn(DISTANCES, RIGHT_AXIS)), "button inside the axis column, where a click sets the value")
        ' Index 4 of the axis's scale limits holds its maximum, and one press raises it by exactly
        ' 1.
        Dim sMaxBefore As Single = ScaleLims(DISTANCES, RIGHT_AXIS)(4)
        MouseUp(dlg.picSysRes, Centre(rUp))
        Dim sMaxUp As Single = ScaleLims(DISTANCES, RIGHT_AXIS)(4)
        ' The lens names axis follows the distance axis's maximum.
        Dim sNamesMax As Single = ScaleLims(DISTANCES, NAMES_AXIS)(4)
        MouseUp(dlg.picSysRes, Centre(rReset))
        Dim sMaxReset As Single = ScaleLims(DISTANCES, RIGHT_AXIS)(4)
        Press(dlg.comCancel, mtDone)
        Assert.Equal(sMaxBefore + 1, sMaxUp)
        Assert.Equal(sMaxUp, sNamesMax)
        Assert.Equal(sMaxBefore, sMaxReset)
    End Sub

    <Fact>
    Public Sub ACameraMarkerSitsAtItsSensorSizeAndItsClickTakesThatSensor()
        Dim dlg = OpenBasic(bCameras:=True)
        Dim aSensors As Array = CType(Field("SystemStandardBasic", "mtSensorsCameras"), Array)
        ' Takes the first camera sensor that is shown on the dimensions plot and has the given
        ' name. First throws if there is none.
        Dim nSensor As Integer = Ui.Run(Function() Enumerable.Range(0, aSensors.Length).First(Function(i) aSensors.GetValue(i) IsNot Nothing AndAlso Member(aSensors.GetValue(i), "bPointerAndTextShownS") IsNot Nothing AndAlso CType(Member(aSensors.GetValue(i), "bPointerAndTextShownS"), Boolean())(DIMENSIONS) AndAlso CStr(Member(aSensors.GetValue(i), "szName")) = "KV-1300M"))
        Dim tSensor As Object = Ui.Run(Function() aSensors.GetValue(nSensor))
        Dim sSize As Single = CType(Member(tSensor, "sSizeFullSize"), Single())(DIMENSIONS)
        Dim rPointer As Rectangle = CType(Member(tSensor, "tRectPointerS"), Rectangle())(DIMENSIONS)
        ' The pointer's centre must lie within 2 pixels of the row for the sensor's full size on
        ' the sensor axis.
        Assert.InRange(Centre(rPointer).Y, RowOf(DIMENSIONS, RIGHT_AXIS, sSize) - 2, RowOf(DIMENSIONS, RIGHT_AXIS, sSize) + 2)
        MouseUp(dlg.picSysRes, Centre(rPointer))
        Dim sDimSensor As Single = Ui.Run(Function() SystemStandardBasic.BLS_KeyParamValDimSensor)
        Dim szShown As String = Ui.Run(Function() dlg.txtKeyParam_DimSensor.Text)
        ' Taking a sensor from a marker is recorded as a step that can be undone.
        Dim bUndo As Boolean = Ui.Run(Function() dlg.comUndo.Enabled)
        Press(dlg.comCancel, mtDone)
        Assert.Equal(sSize, sDimSensor)
        Assert.Equal(Format(sSize, "0.0#mm"), szShown)
        Assert.True(bUndo)
    End Sub

    ''' <summary>
    ''' Left-clicks the plot at that point, reads the lens dialog it opens (its grid, and what the
    ''' program threw meanwhile) and closes it with Cancel.
    ''' </summary>
    Private Sub LensDialogAt(ByVal dlg As frmBasicSetup, ByVal pt As Point, ByRef szGrid As String, ByRef szErrors As String)
        ' The program's error count before the click, so only errors raised while this dialog was
        ' open are returned.
        Dim nErrorsBefore As Integer = Ui.Run(Function() Ui.mtErrors.Count)
        ' The click opens a modal lens dialog, so it is posted and tLenses completes when the
        ' click's handling returns.
        Dim tLenses As IAsyncResult = Ui.Post(Sub() MouseUp(dlg.picSysRes, pt))
        Dim dlgLenses = CType(Ui.WaitForForm(Function(f) TypeOf f Is frmBasicSetupLenses), frmBasicSetupLenses)
        szGrid = GridTexts(dlgLenses.grdLensData)
        szErrors = Ui.Run(Function() String.Join(vbLf, Ui.mtErrors.Skip(nErrorsBefore)))
        Ui.Run(Sub() dlgLenses.comCancel.PerformClick())
        ' Up to 30 seconds for the click's handler to finish after Cancel.
        Assert.True(tLenses.AsyncWaitHandle.WaitOne(30000))
    End Sub

    ''' <summary>Names of the standard lenses (as listed in the dialog) whose EFL a lens marker
    ''' with that caption covers.</summary>
    Private Function LensesAtMarker(ByVal tMarker As Object) As String()
        ' colLensesAtMarkerOrdered holds indices into mtLensesSTD, each turned into that lens's
        ' name.
        Dim aLenses As Array = CType(Field("SystemStandardBasic", "mtLensesSTD"), Array)
        Dim colLenses As Microsoft.VisualBasic.Collection = CType(Member(tMarker, "colLensesAtMarkerOrdered"), Microsoft.VisualBasic.Collection)
        Return colLenses.Cast(Of Object)().Select(Function(n) CStr(Member(aLenses.GetValue(CInt(n)), "szName"))).ToArray()
    End Function

    <Fact>
    Public Sub ABoxOfCamerasOpensTheirListWhereATryIsUndoneByCancelAndKeptByOK()
        Dim dlg = OpenBasic(bCameras:=True, bButtons:=True)
        Dim aRects As Array = CType(Field("SystemStandardBasic", "mrectScaleLimButtons"), Array)
        Dim aSensors As Array = CType(Field("SystemStandardBasic", "mtSensorsCameras"), Array)
        ' Widen the sensor size scale until some sensors are too close to name one by one and are
        ' drawn as a box: a bracket and "n units: ...".
        Dim tBox As Object = Nothing
        ' Up to three rounds, each pressing maximum up and minimum down on the sensor axis. The
        ' rounds stop once a shown box groups more than one sensor.
        For nStep As Integer = 1 To 3
            For Each nButton As Integer In New Integer() {5, 2}   ' max up, min down
                MouseUp(dlg.picSysRes, Centre(Ui.Run(Function() CType(aRects.GetValue(DIMENSIONS, RIGHT_AXIS, nButton), Rectangle))))
            Next
            Dim aBoxes As Array = Ui.Run(Function() CType(Member(CType(Field("SystemStandardBasic", "mtSensorBoxes"), Array).GetValue(DIMENSIONS), "tSensorBoxes"), Array))
            tBox = Ui.Run(Function() aBoxes.Cast(Of Object)().FirstOrDefault(Function(b) b IsNot Nothing AndAlso CBool(Member(b, "bPointerAndTextShownB")) AndAlso CType(Member(b, "colKeysToSensorsOrdered"), Microsoft.VisualBasic.Collection).Count > 1))
            If tBox IsNot Nothing Then Exit For
        Next
        Assert.NotNull(tBox)
        Dim nSensors As Integer = CType(Member(tBox, "colKeysToSensorsOrdered"), Microsoft.VisualBasic.Collection).Count
        ' The box's text rectangle is the spot clicked to open its sensor list.
        Dim rPointer As Rectangle = CType(Member(tBox, "tRectTextB"), Rectangle)
        ' The first try closes with Cancel and the second with OK.
        For nTry As Integer = 1 To 2
            Dim tSensorsDone As IAsyncResult = Ui.Post(Sub() MouseUp(dlg.picSysRes, Centre(rPointer)))
            Dim dlgSensors = CType(Ui.WaitForForm(Function(f) TypeOf f Is frmBasicSetupSensors), frmBasicSetupSensors)
            Assert.Equal(nSensors, Ui.Run(Function() dlgSensors.grdCameraType.RowCount))
            ' Choosing the second row applies its sensor at once, before the list closes, as the
            ' next check shows.
            Ui.Run(Sub() dlgSensors.grdCameraType.CurrentCell = dlgSensors.grdCameraType.Rows(1).Cells.Cast(Of DataGridViewCell)().First(Function(c) c.Visible))
            ' The VB Collection counts from one, so item 2 is the sensor index behind the grid's
            ' second row.
            Dim nChosen As Integer = Ui.Run(Function() CInt(CType(Field("SystemStandardBasic", "mcolSensorInListHitChk"), Microsoft.VisualBasic.Collection)(2)))
            Dim sChosen As Single = Ui.Run(Function() CType(Member(aSensors.GetValue(nChosen), "sSizeFullSize"), Single())(DIMENSIONS))
            Assert.Equal(sChosen, Ui.Run(Function() SystemStandardBasic.BLS_KeyParamValDimSensor))
            Dim btnClose As Button = If(nTry = 1, dlgSensors.comCancel, dlgSensors.comOK)
            Ui.Run(Sub() btnClose.PerformClick())
            Assert.True(tSensorsDone.AsyncWaitHandle.WaitOne(30000))
            If nTry = 1 Then
                ' Cancel undoes the try and returns to the 20 entered in OpenBasic.
                Assert.Equal(20.0!, Ui.Run(Function() SystemStandardBasic.BLS_KeyParamValDimSensor))
            Else
                Assert.Equal(sChosen, Ui.Run(Function() SystemStandardBasic.BLS_KeyParamValDimSensor))
                Assert.Equal(Format(sChosen, "0.0#mm"), Ui.Run(Function() dlg.txtKeyParam_DimSensor.Text))
                ' OK keeps the sensor as one undo step, so Undo returns to 20.
                Ui.Run(Sub() dlg.comUndo.PerformClick())
                Assert.Equal(20.0!, Ui.Run(Function() SystemStandardBasic.BLS_KeyParamValDimSensor))
            End If
        Next
        ' Resets the sensor axis range widened above, before closing.
        MouseUp(dlg.picSysRes, Centre(Ui.Run(Function() CType(aRects.GetValue(DIMENSIONS, RIGHT_AXIS, 6), Rectangle))))   ' reset
        Press(dlg.comCancel, mtDone)
    End Sub

    <Fact>
    Public Sub ALensMarkerSitsAtItsEFLAndItsClickListsItsLenses()
        Dim dlg = OpenBasic(bLenses:=True)
        Dim aMarkers As Array = CType(Field("SystemStandardBasic", "mtLensMarkers"), Array)
        ' Takes the first shown marker, starting from index 1 and leaving index 0 out.
        Dim tMarker As Object = Ui.Run(Function() Enumerable.Range(1, aMarkers.Length - 1).Select(Function(i) aMarkers.GetValue(i)).First(Function(m) CBool(Member(m, "bPointerAndTextShownM"))))
        Dim sEFL As Single = CSng(Member(tMarker, "sYEFL_Approx"))
        Dim aNames As String() = Ui.Run(Function() LensesAtMarker(tMarker))
        ' The marker's row must lie within 1 pixel of the row for its approximate EFL on the
        ' distance axis.
        Assert.InRange(CInt(Member(tMarker, "nYPixMarker")), RowOf(DISTANCES, RIGHT_AXIS, sEFL) - 1, RowOf(DISTANCES, RIGHT_AXIS, sEFL) + 1)
        Dim rHandle As Rectangle = CType(Member(tMarker, "tRectPointerLMb"), Rectangle)
        ' Right click: the lenses are listed inside the plot.
        MouseUp(dlg.picSysRes, Centre(rHandle), MouseButtons.Right)
        Dim aListed As String() = Ui.Run(Function() dlg.lstLenses.Items.Cast(Of Object)().Select(Function(o) CStr(o)).ToArray())
        Dim bListShown As Boolean = Ui.Run(Function() dlg.lstLenses.Visible)
        Dim szCaption As String = Ui.Run(Function() SystemStandardBasic.BLS_HitChkLensCaption)
        ' Left click: the lens dialog.
        Dim szGrid As String = "", szErrors As String = ""
        LensDialogAt(dlg, Centre(rHandle), szGrid, szErrors)
        Press(dlg.comCancel, mtDone)
        ' An empty text means the program raised no errors while the lens dialog was open.
        Assert.True(szErrors = "", szErrors)
        Assert.True(aNames.Length > 0)
        Assert.Equal("Lenses with EFL about " & CStr(Member(tMarker, "szCaptionEFLApprox")) & "mm", szCaption)
        Assert.True(bListShown)
        Assert.Equal(aNames.Length, aListed.Length)
        For Each szName As String In aNames
            ' List items carry more text after the name, hence StartsWith.
            Assert.Contains(aListed, Function(l) l.StartsWith(szName))
            Assert.Contains(szName, szGrid)
        Next
    End Sub

    <Fact>
    Public Sub ABoxOfLensMarkersSpansItsMarkersAndItsClickListsAllTheirLenses()
        Dim dlg = OpenBasic(bLenses:=True)
        ' Markers too close to caption one by one are folded into one box with a range caption
        ' such as "50-60".
        Dim tBoxes As Object = Ui.Run(Function() Field("SystemStandardBasic", "mtLensMarkerBoxes"))
        ' One shown box is examined, with its caption range, bracket and text rectangle.
        Dim aBoxes As Array = CType(Member(tBoxes, "tLensMarkerBoxes"), Array)
        Dim tBox As Object = Ui.Run(Function() aBoxes.Cast(Of Object)().First(Function(b) CBool(Member(b, "bPointerAndTextShownB"))))
        Dim szCaption As String = CStr(Member(tBox, "szCaptionEFLRange"))
        ' The caption has the form low-high, for example 50-60.
        Dim aEnds As String() = szCaption.Split("-"c)
        Dim rBracket As Rectangle = CType(Member(tBox, "tRectPointerB"), Rectangle)
        Dim rCaption As Rectangle = CType(Member(tBox, "tRectTextB"), Rectangle)
        Dim aMarkers As Array = CType(Field("SystemStandardBasic", "mtLensMarkers"), Array)
        Dim colInBox As Microsoft.VisualBasic.Collection = CType(Member(tBox, "colKeysToLensMarkerOrdered"), Microsoft.VisualBasic.Collection)
        ' Collects the lenses of every marker the box groups, in the box's order.
        Dim aNamesInBox As String() = Ui.Run(Function() colInBox.Cast(Of Object)().SelectMany(Function(n) LensesAtMarker(aMarkers.GetValue(CInt(n)))).ToArray())
        ' Larger values sit higher on the axis, so the high end marks the bracket's top and the
        ' low end its bottom.
        Assert.Equal(RowOf(DISTANCES, RIGHT_AXIS, CSng(aEnds(1))), rBracket.Top)
        Assert.Equal(RowOf(DISTANCES, RIGHT_AXIS, CSng(aEnds(0))), rBracket.Bottom)
        Assert.InRange(Centre(rCaption).Y, rBracket.Top, rBracket.Bottom)
        MouseUp(dlg.picSysRes, Centre(rCaption), MouseButtons.Right)
        Dim aListed As String() = Ui.Run(Function() dlg.lstLenses.Items.Cast(Of Object)().Select(Function(o) CStr(o)).ToArray())
        Dim szCaptionHit As String = Ui.Run(Function() SystemStandardBasic.BLS_HitChkLensCaption)
        Press(dlg.comCancel, mtDone)
        ' The caption 50-60 would give the text from 50 to 60mm.
        Assert.Equal("Lenses with EFL from " & aEnds(0) & " to " & aEnds(1) & "mm", szCaptionHit)
        Assert.Equal(aNamesInBox.Length, aListed.Length)
        For Each szName As String In aNamesInBox
            Assert.Contains(aListed, Function(l) l.StartsWith(szName))
        Next
    End Sub

    <Fact>
    Public Sub TheSuitableLensesBlockNamesTheLensesForTheEFLAndItsClickOpensThem()
        Dim dlg = OpenBasic(bLenses:=True)
        ' 100mm object on a 20mm sensor at 500mm: EFL 83.3mm, so the two 80mm Rodagons.
        Dim rBlock As Rectangle = Ui.Run(Function() CType(Field("SystemStandardBasic", "mrectSuitableLenses"), Rectangle))
        Dim szGrid As String = "", szErrors As String = ""
        LensDialogAt(dlg, Centre(rBlock), szGrid, szErrors)
        Press(dlg.comCancel, mtDone)
        Assert.True(szErrors = "", szErrors)
        Assert.Contains("Rodagon-WA 80", szGrid)
        Assert.Contains("Rodagon 80", szGrid)
        ' A lens of another series must not appear among the suitable ones.
        Assert.DoesNotContain("MeVis", szGrid)
    End Sub
End Class
