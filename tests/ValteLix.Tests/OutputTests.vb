Imports System.Windows.Forms
Imports System.Drawing
Imports System.Diagnostics
Imports System.Net
Imports System.Net.Sockets

''' <summary>
''' Print, the quote e-mail, the custom-lens enquiry, 3D model downloads, About, the company web
''' page and the check for update, driven through frmMain's own controls. Links the
''' program hands to the desktop are read from the log of the xdg-open stand-in (stubs/); the web
''' servers are a local server on 127.0.0.1 reached as the default proxy, which the program's
''' WebClient uses.
''' </summary>
Public Class OutputTests
    Implements IDisposable

    ''' <summary>
    ''' The main form is shared by every test, so each test starts from the state the constructor
    ''' gives it rather than from a fresh form.
    ''' </summary>
    Private ReadOnly frm As frmMain = TheProgram.MainForm
    ''' <summary>
    ''' The log sits at a fixed path in the temp folder and is deleted both when a test starts and
    ''' when it ends, so Opened sees only the requests of the current test.
    ''' </summary>
    Private ReadOnly mszLog As String = Path.Combine(Path.GetTempPath(), "valtelix-output-tests-xdg.log")
    ''' <summary>
    ''' PATH is saved here so Dispose can restore it after the constructor puts the stubs folder in
    ''' front.
    ''' </summary>
    Private ReadOnly mszPath As String = Environment.GetEnvironmentVariable("PATH")
    ''' <summary>
    ''' The previous value is kept, even when unset, so Dispose can put the environment back exactly
    ''' as it was.
    ''' </summary>
    Private ReadOnly mszLogBefore As String = Environment.GetEnvironmentVariable("XDG_OPEN_LOG")
    ''' <summary>
    ''' This is saved before any ServeWww call, so StopWww can restore the proxy the process had
    ''' before the test.
    ''' </summary>
    Private ReadOnly mtProxy As IWebProxy = WebRequest.DefaultWebProxy
    Private mtServer As TcpListener
    Private mszWww As String
    ''' <summary>
    ''' The error count at construction is the baseline Dispose compares against, so errors left by
    ''' earlier tests are not counted here.
    ''' </summary>
    Private ReadOnly mnErrors As Integer = Ui.mtErrors.Count

    Public Sub New()
        ' Clicking New resets the shared form to the program's default project; the quote test
        ' relies on its defaults, such as an FWD of 500.0mm.
        TheProgram.Click(frm.tlbbuNew)
        ' Removing a log left by an earlier run makes the line count in Opened start at zero.
        File.Delete(mszLog)
        ' With the stubs folder first in PATH, a lookup of xdg-open finds the program in stubs
        ' before any other.
        Environment.SetEnvironmentVariable("PATH", StubsFolder() & Path.PathSeparator & mszPath)
        ' The log path is passed through the environment; Opened reads the same file.
        Environment.SetEnvironmentVariable("XDG_OPEN_LOG", mszLog)
    End Sub

    ''' <summary>
    ''' Restores the environment in reverse of the constructor, then shuts down the web server.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Environment.SetEnvironmentVariable("PATH", mszPath)
        Environment.SetEnvironmentVariable("XDG_OPEN_LOG", mszLogBefore)
        File.Delete(mszLog)
        ' StopWww also resets the default proxy, even when the test never started a server.
        StopWww()
        ' Nothing escaped the program's event handlers during the test.
        Assert.Equal(mnErrors, Ui.mtErrors.Count)
    End Sub

#Region "Helpers"
    ''' <summary>
    ''' Walks up from the application folder one parent at a time and stops at the first folder that
    ''' holds stubs/xdg-open.
    ''' </summary>
    Private Shared Function StubsFolder() As String
        Dim szDir As String = TheProgram.AppFolder
        Do Until File.Exists(Path.Combine(szDir, "stubs", "xdg-open"))
            szDir = Path.GetDirectoryName(szDir)
        Loop
        Return Path.Combine(szDir, "stubs")
    End Function

    ''' <summary>What the program handed to the desktop (xdg-open), one entry a request.</summary>
    Private Function Opened(Optional ByVal nCount As Integer = 1) As String()
        ' Polls every 100 ms for up to 15 s until the log has at least nCount lines. On timeout it
        ' returns an empty array, so callers using Single() fail. Each line keeps only the text
        ' after its first tab; a line with no tab gives IndexOf -1, plus 1 gives 0, so the whole
        ' line is kept.
        Dim tEnd As Date = Now.AddSeconds(15)
        Do
            If File.Exists(mszLog) Then
                Dim asLines As String() = File.ReadAllLines(mszLog)
                If asLines.Length >= nCount Then Return asLines.Select(Function(s) s.Substring(s.IndexOf(vbTab) + 1)).ToArray()
            End If
            Threading.Thread.Sleep(100)
        Loop While Now < tEnd
        Return New String() {}
    End Function

    ''' <summary>The body of a mailto: link, its line breaks decoded.</summary>
    Private Shared Function MailBody(ByVal szLink As String) As String
        ' Takes everything after the first "body=" and decodes only CRLF and tab escapes; any
        ' other percent escapes stay as they are. For example "...body=a%0D%0A%09b" gives "a",
        ' CRLF, tab, "b".
        Return szLink.Substring(szLink.IndexOf("body=") + 5).Replace("%0D%0A", vbCrLf).Replace("%09", vbTab)
    End Function

    ''' <summary>Specification by free working distance and magnification, then the search.</summary>
    Private Sub SpecWDAndMag(ByVal szWD As String, ByVal szMag As String)
        ' Runs on the UI thread to pick the second object-type entry. The two entered texts alone
        ' are expected to update the solutions, since callers check the selected family straight
        ' afterwards.
        Ui.Run(Sub() frm.cmbSpecObjType.SelectedIndex = 1)
        TheProgram.EnterText(frm.txtSpecCongVal, szWD)
        TheProgram.EnterText(frm.txtSpecObjSizeVal, szMag)
    End Sub

    Private Function SelectedFamily() As ValteLixConsts.CyneTiaLensType
        ' Reads, on the UI thread, the lens family of the system found for item 1 and casts it to
        ' the enum the tests compare against.
        Return Ui.Run(Function() CType(Systems.GetSysDataLensFamily(Systems.FindSystemForItem(1)), ValteLixConsts.CyneTiaLensType))
    End Function

    ''' <summary>Clicks a drop-down item of the toolbar (e.g. Help▼ "About ValteLix") without waiting.</summary>
    Private Function PostDropDownClick(ByVal tDrop As ToolStripDropDownItem, ByVal szItem As String) As IAsyncResult
        ' Posting returns at once, so a modal dialog opened by the click does not block the test
        ' thread. First throws if no item has exactly that text.
        Return Ui.Post(Sub() tDrop.DropDownItems.Cast(Of ToolStripItem)().First(Function(t) t.Text = szItem).PerformClick())
    End Function

    ''' <summary>Clicks a cell of a grid as the user does (current cell, then CellClick), without waiting.</summary>
    Private Sub PostCellClick(ByVal grd As DataGridView, ByVal nCol As Integer, ByVal nRow As Integer)
        ' The current cell is set before the event, in the same order as a mouse click.
        Ui.Post(Sub()
                    grd.CurrentCell = grd.Rows(nRow).Cells(nCol)
                    ' OnCellClick is protected, so it is reached through reflection; the event
                    ' args take the column first, then the row.
                    grd.GetType().GetMethod("OnCellClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(grd, New Object() {New DataGridViewCellEventArgs(nCol, nRow)})
                End Sub)
    End Sub

    ''' <summary>The pixels of a control as it draws itself, row by row.</summary>
    Private Shared Function Drawn(ByVal ctl As Control) As Integer()
        ' The bitmap matches the control's size, so the comparison covers every pixel it draws.
        Using bmp As New Bitmap(ctl.Width, ctl.Height)
            ctl.DrawToBitmap(bmp, New Rectangle(Point.Empty, ctl.Size))
            ' Flattens the pixels in row order: with a width of 10, index 23 maps to x = 23 Mod 10
            ' = 3 and y = 23 \ 10 = 2. ARGB integers let SequenceEqual compare colours exactly.
            Return Enumerable.Range(0, bmp.Width * bmp.Height).Select(Function(i) bmp.GetPixel(i Mod bmp.Width, i \ bmp.Width).ToArgb()).ToArray()
        End Using
    End Function

    ''' <summary>
    ''' Prints through a Print button and the Print dialog's OK to the default printer (the "PDF" printer
    ''' of stubs/pdf-printer.sh) and returns the text (pdftotext) of each page of the PDF it writes to ~/PDF.
    ''' </summary>
    Private Function PrintThroughTheDialog(Optional ByVal tPrint As ToolStripItem = Nothing) As String()
        ' Files already in the folder are recorded, so the new PDF is the one missing from that
        ' list.
        Dim szDir As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile), "PDF")
        Directory.CreateDirectory(szDir)
        Dim asBefore As String() = Directory.GetFiles(szDir)
        If tPrint Is Nothing Then tPrint = frm.tlbbuPrint
        ' The click is posted because it opens the modal Print dialog. That dialog is then found
        ' by its title and its type name.
        Dim tClick As IAsyncResult = Ui.Post(Sub() tPrint.PerformClick())
        Dim dlg As Form = Ui.WaitForForm(Function(f) f.Text = "Print" AndAlso f.GetType().Name = "DialogForm")
        Ui.Run(Sub() dlg.Controls.OfType(Of Button)().First(Function(b) b.Text = "OK").PerformClick())
        ' Waits up to 10 s for the click handler to return after OK; the result of the wait is not
        ' checked.
        tClick.AsyncWaitHandle.WaitOne(10000)
        Dim szPdf As String = Nothing, nLength As Long = -1
        Dim tEnd As Date = Now.AddSeconds(60)
        ' Stops after 60 s, or once a new file exists and its length is positive and unchanged
        ' across one 500 ms sleep, meaning the writer has finished. The length is taken before the
        ' sleep and compared after it.
        Do Until Now > tEnd OrElse (szPdf IsNot Nothing AndAlso nLength > 0 AndAlso nLength = New FileInfo(szPdf).Length)
            If szPdf IsNot Nothing Then nLength = New FileInfo(szPdf).Length
            Threading.Thread.Sleep(500)
            If szPdf Is Nothing Then szPdf = Directory.GetFiles(szDir).Except(asBefore).FirstOrDefault()
        Loop
        ' Fails the test when no new file appeared within the time limit.
        Assert.NotNull(szPdf)
        ' Given "-" as its output, pdftotext writes the text to standard output; the path is
        ' quoted so spaces survive.
        Using tText As Process = Process.Start(New ProcessStartInfo("pdftotext", """" & szPdf & """ -") With {.UseShellExecute = False, .RedirectStandardOutput = True})
            Dim szText As String = tText.StandardOutput.ReadToEnd()
            File.Delete(szPdf)
            ' pdftotext ends each page with a form feed, so trailing form feeds are trimmed before
            ' splitting: "p1<FF>p2<FF>" gives {"p1", "p2"}.
            Return szText.TrimEnd(ChrW(12)).Split(ChrW(12))
        End Using
    End Function

    ''' <summary>
    ''' A web server on 127.0.0.1 serving the files of a temp folder (its paths as the vendor's), set
    ''' as the default proxy so the program's requests for the vendor's hosts reach it.
    ''' </summary>
    Private Sub ServeWww(ByVal ParamArray asPathAndText() As String)
        ' The same folder is emptied and recreated on every call, so files served by an earlier
        ' call are not served again.
        mszWww = Path.Combine(Path.GetTempPath(), "valtelix-output-tests-www")
        If Directory.Exists(mszWww) Then Directory.Delete(mszWww, True)
        Directory.CreateDirectory(mszWww)
        ' Arguments come in pairs of relative path and file text, so i steps by 2. With no
        ' arguments the folder stays empty and every request gets a 404.
        For i As Integer = 0 To asPathAndText.Length - 1 Step 2
            Dim szFile As String = Path.Combine(mszWww, asPathAndText(i))
            Directory.CreateDirectory(Path.GetDirectoryName(szFile))
            File.WriteAllText(szFile, asPathAndText(i + 1))
        Next
        ' Port 0 lets the system choose a free port; it is read back from LocalEndpoint when the
        ' proxy is set.
        mtServer = New TcpListener(IPAddress.Loopback, 0)
        mtServer.Start()
        ' Local copies tie the thread to this listener and folder, even after StopWww sets the
        ' field to Nothing or a later call replaces it.
        Dim tServer As TcpListener = mtServer, szWww As String = mszWww
        Dim tThread As New Threading.Thread(Sub()
                                                Try
                                                    Do
                                                        ' Handles one request per connection and closes it,
                                                        ' which matches the "Connection: close" header it
                                                        ' sends.
                                                        Using tClient As TcpClient = tServer.AcceptTcpClient(), tStream As NetworkStream = tClient.GetStream()
                                                            Dim tReader As New StreamReader(tStream)
                                                            Dim szRequest As String = tReader.ReadLine()
                                                            ' Skips the header lines up to the blank line. At
                                                            ' end of stream ReadLine gives Nothing, which VB
                                                            ' compares equal to "", so the loop also ends there.
                                                            Do While tReader.ReadLine() <> ""
                                                            Loop
                                                            Dim szFile As String = Path.Combine(szWww, New Uri(szRequest.Split(" "c)(1)).AbsolutePath.TrimStart("/"c))
                                                            ' A missing file gets a "not found" body and a 404
                                                            ' status line, so the program sees a server error
                                                            ' rather than a dropped connection.
                                                            Dim abBody As Byte() = If(File.Exists(szFile), File.ReadAllBytes(szFile), System.Text.Encoding.ASCII.GetBytes("not found"))
                                                            Dim abHead As Byte() = System.Text.Encoding.ASCII.GetBytes(If(File.Exists(szFile), "HTTP/1.0 200 OK", "HTTP/1.0 404 Not Found") & vbCrLf &
                                                                                                               "Content-Length: " & abBody.Length & vbCrLf & "Connection: close" & vbCrLf & vbCrLf)
                                                            tStream.Write(abHead, 0, abHead.Length)
                                                            tStream.Write(abBody, 0, abBody.Length)
                                                        End Using
                                                    Loop
                                                Catch ex As SocketException
                                                    ' stopped
                                                End Try
                                            End Sub)
        ' A background thread cannot keep the test process alive if the listener is never stopped.
        tThread.IsBackground = True
        tThread.Start()
        ' Requests that go through the default proxy reach this server whatever host they name.
        WebRequest.DefaultWebProxy = New WebProxy("127.0.0.1", CType(mtServer.LocalEndpoint, IPEndPoint).Port)
    End Sub

    Private Sub StopWww()
        ' The proxy is restored before the early return, so it is reset even when no server was
        ' started.
        WebRequest.DefaultWebProxy = mtProxy
        If mtServer Is Nothing Then Return
        mtServer.Stop()
        mtServer = Nothing
        ' Deletes the served files; the folder path is the one the matching ServeWww call set.
        Directory.Delete(mszWww, True)
    End Sub
#End Region

#Region "Print"
    <Fact>
    Public Sub PrintOfAStandardLensGivesOneDataSheetPage()
        ' This precondition checks that the default project's family comes before MagX in the
        ' enum.
        Assert.True(SelectedFamily() < ValteLixConsts.CyneTiaLensType.enLT_MagX)
        TheProgram.EnterText(frm.txtProjNotes, "Check the caps on line 4")
        Dim asPages As String() = PrintThroughTheDialog()
        Assert.Equal(1, asPages.Length)
        Assert.Contains("Designer: " & Ui.Run(Function() frm.txtProjDesigner.Text), asPages(0))
        Assert.Contains("Free Working Distance - F.W.D", asPages(0))
        Assert.Contains(Ui.Run(Function() frm.txtSpecCongVal.Text), asPages(0))
        ' The component and part code of the cost grid's first row must both appear on the single
        ' page.
        Assert.Contains(TheProgram.RowTexts(frm.grdCostsNET, 0)(RelCost.CostCols.enCC0_COMPONENT), asPages(0))
        Assert.Contains(TheProgram.RowTexts(frm.grdCostsNET, 0)(RelCost.CostCols.enCC1_PARTCODE), asPages(0))
        Assert.Contains("Check the caps on line 4", asPages(0))
        Assert.Contains("Find out more at www.lensvendor.example/machine-vision", asPages(0))
    End Sub

    <Fact>
    Public Sub PrintOfAMagXSystemGivesTwoPages()
        ' A working distance of 62 with a magnification of 2 yields a MagX system, which prints on
        ' two pages.
        SpecWDAndMag("62", "2")
        Assert.Equal(ValteLixConsts.CyneTiaLensType.enLT_MagX, SelectedFamily())
        Dim asPages As String() = PrintThroughTheDialog()
        Assert.Equal(2, asPages.Length)
        ' The second row's part code is expected on page two, not on the data sheet page.
        Assert.Contains(TheProgram.RowTexts(frm.grdCostsNET, 1)(RelCost.CostCols.enCC1_PARTCODE), asPages(1))
        ' A new print job starts again at page 1.
        Assert.Equal(2, PrintThroughTheDialog().Length)
    End Sub

    <Fact>
    Public Sub PrintOfAMivanexSystemIsRefusedHereAndGivesThreePagesFromItsConfigurator()
        ' A working distance of 165 with a magnification of 0.2 selects a Mivanex system.
        SpecWDAndMag("165", "0.2")
        Assert.Equal(ValteLixConsts.CyneTiaLensType.enLT_Mivanex, SelectedFamily())
        ' The click is posted because it raises a modal message box. Answering Yes leads to the
        ' configurator opening, which the next lines wait for.
        Ui.Post(Sub() frm.tlbbuPrint.PerformClick())
        Assert.Contains("Mivanex printouts must come from inside the Mivanex configurator", Ui.AnswerMessageBox(DialogResult.Yes))
        Dim frmConfig As frmMivanexConfiguration = CType(Ui.WaitForForm(Function(f) TypeOf f Is frmMivanexConfiguration), frmMivanexConfiguration)
        Dim asPages As String(), szTubePartNo As String
        Try
            ' Reads column 4 of the first parts-list row whose column 2 starts with "Camera Tube",
            ' before printing.
            szTubePartNo = Ui.Run(Function() CStr(frmConfig.grdPartsList.Rows.Cast(Of DataGridViewRow)().First(Function(r) CStr(r.Cells(2).Value).StartsWith("Camera Tube")).Cells(4).Value))
            asPages = PrintThroughTheDialog(frmConfig.tlbbuPrint)
        Finally
            ' The configurator is closed in Finally, so a failed print does not leave it open for
            ' later tests.
            Ui.Run(Sub() frmConfig.tlbbuClose.PerformClick())
        End Try
        Assert.Equal(3, asPages.Length)
        Assert.Contains(szTubePartNo, asPages(0))
        Assert.Contains("Field of view information", asPages(0))
    End Sub

    <Fact>
    Public Sub PrintIsRefusedWithoutSolutions()
        ' This working distance and magnification give no good system at all.
        SpecWDAndMag("62", "0.2")
        Assert.Equal(0, Ui.Run(Function() Systems.TotalSystemsGood()))
        Ui.Post(Sub() frm.tlbbuPrint.PerformClick())
        Assert.Contains("No real system to print!", Ui.AnswerMessageBox())
        ' After the refusal no form titled "Print" may be open.
        Assert.False(Ui.Run(Function() Application.OpenForms.Cast(Of Form)().Any(Function(f) f.Text = "Print")))
    End Sub
#End Region

#Region "Quote, enquiry"
    <Fact>
    Public Sub QuoteMailsThePartsOfTheCostGridAndTheRequirements()
        ' Uses the default project set up by the constructor.
        TheProgram.Click(frm.tlbbuQuote)
        Dim szLink As String = Opened().Single()
        Assert.StartsWith("mailto:inspection@lensvendor.example?subject=Request for quotation&body=", szLink)
        Dim szBody As String = MailBody(szLink)
        Dim nRows As Integer = Ui.Run(Function() frm.grdCostsNET.RowCount)
        Assert.True(nRows > 2)
        ' Every row except the last two must appear as five spaces, column 2, "....", column 1,
        ' then " [", trimmed column 0, "]" and CRLF.
        For i As Integer = 0 To nRows - 3
            Dim asCells As String() = TheProgram.RowTexts(frm.grdCostsNET, i)
            Assert.Contains("     " & asCells(2) & "...." & asCells(1) & " [" & asCells(0).Trim() & "]" & vbCrLf, szBody)
        Next
        ' Counts the "...." separators from the drop in length when they are removed: a body with
        ' 3 of them is 12 characters shorter, giving 3. It must match the number of part rows, so
        ' no extra line has a separator.
        Assert.Equal(nRows - 2, (szBody.Length - szBody.Replace("....", "").Length) \ 4)
        Assert.DoesNotContain("All files", szBody)
        ' The default FWD is written with one decimal and "mm" after a fixed label.
        Assert.Contains("This is a solution for the following requirements:" & vbCrLf & "     FWD:      500.0mm" & vbCrLf, szBody)
        Assert.Contains("     Adapter:      C-Mount" & vbCrLf, szBody)
    End Sub

    <Fact>
    Public Sub QuoteOfAMagXSystemAddsItsConfiguration()
        SpecWDAndMag("62", "2")
        TheProgram.Click(frm.tlbbuQuote)
        Dim szBody As String = MailBody(Opened().Single())
        Assert.Contains("[mag.x full configuration details listed below]", szBody)
        Assert.Contains("Full mag.x configuration data:", szBody)
        ' An entered magnification of "2" is written as "-2.00x", with a minus sign and two
        ' decimals.
        Assert.Contains("     Mag:      -2.00x" & vbCrLf, szBody)
    End Sub

    <Fact>
    Public Sub QuoteIsRefusedForAMivanexSystemAndWithoutSolutionsOffersTheEnquiry()
        SpecWDAndMag("165", "0.2")
        Ui.Post(Sub() frm.tlbbuQuote.PerformClick())
        ' Answering No must send no mail; the later Single() on the log confirms that only the
        ' enquiry link was opened.
        Assert.Contains("Mivanex quotations must come from inside the Mivanex configurator", Ui.AnswerMessageBox(DialogResult.No))

        SpecWDAndMag("62", "0.2")
        Ui.Post(Sub() frm.tlbbuQuote.PerformClick())
        ' With no solutions, answering Yes opens the custom-lens enquiry mail.
        Assert.Contains("There are no standard lens solutions to this set of requirements.", Ui.AnswerMessageBox(DialogResult.Yes))
        Assert.StartsWith("mailto:inspection@lensvendor.example?subject=Enquiry about custom Machine Vision Lens&body=", Opened().Single())
    End Sub

    <Fact>
    Public Sub NoResultsEnquiryButtonMailsTheRequirements()
        SpecWDAndMag("62", "0.2")
        ' The enquiry button must be visible when the search finds no solution.
        Assert.True(Ui.Run(Function() frm.butSendEmail.Visible))
        Ui.Run(Sub() frm.butSendEmail.PerformClick())
        Dim szLink As String = Opened().Single()
        Assert.StartsWith("mailto:inspection@lensvendor.example?subject=Enquiry about custom Machine Vision Lens&body=", szLink)
        Dim szBody As String = MailBody(szLink)
        ' An FWD of 62 becomes "62.0mm" and a magnification of 0.2 becomes "-0.20x".
        Assert.Contains("We would like to discuss a custom lens solution for the following requirements:" & vbCrLf & "     FWD:      62.0mm" & vbCrLf & "     Mag:      -0.20x" & vbCrLf, szBody)
        Assert.Contains("[ValteLix having found no standard lens solution with the lenses in the current database]", szBody)
    End Sub
#End Region

#Region "3D models"
    ''' <summary>The model names behind the Download cells of the cost grid's part rows.</summary>
    Private Function GridModels() As List(Of String)
        ' Runs on the UI thread and skips the last two rows, like the quote body does. It keeps
        ' each distinct model tag of a cell reading "Download", in grid order.
        Return Ui.Run(Function()
                          Dim t As New List(Of String)
                          For i As Integer = 0 To frm.grdCostsNET.RowCount - 3
                              Dim tCell = frm.grdCostsNET.Rows(i).Cells(RelCost.CostCols.enCC4_SOLIDMODEL)
                              If CStr(tCell.Value) = "Download" AndAlso Not t.Contains(CStr(tCell.Tag)) Then t.Add(CStr(tCell.Tag))
                          Next
                          Return t
                      End Function)
    End Function

    Private Function OpenDownloadDialog(ByVal nRow As Integer) As frmDownload
        ' The click is posted because the download dialog is modal; the dialog is then found by
        ' its type.
        PostCellClick(frm.grdCostsNET, RelCost.CostCols.enCC4_SOLIDMODEL, nRow)
        Return CType(Ui.WaitForForm(Function(f) TypeOf f Is frmDownload), frmDownload)
    End Function

    ''' <summary>Clicks Start and waits until every file is done (Cancel turns to Close); the result line.</summary>
    Private Function StartDownload(ByVal dlg As frmDownload) As String
        ' After Start, polls every 100 ms for up to 30 s until Cancel reads "Close". On timeout
        ' the result label is read anyway, so the assertions report the state at that point.
        Ui.Run(Sub() dlg.comStart.PerformClick())
        Dim tEnd As Date = Now.AddSeconds(30)
        Do Until Ui.Run(Function() dlg.comCancel.Text) = "Close" OrElse Now > tEnd
            Threading.Thread.Sleep(100)
        Loop
        Return Ui.Run(Function() dlg.lblCurrDownloadResults.Text)
    End Function

    Private Function DialogFiles(ByVal dlg As frmDownload) As String()
        ' Returns the dialog's list entries as text, in the order shown.
        Return Ui.Run(Function() dlg.lst3DItems.Items.Cast(Of Object)().Select(Function(o) CStr(o)).ToArray())
    End Function

    <Fact>
    Public Sub DownloadCellOfAPartOffersThatModelAndAllFilesOffersEveryModel()
        ' The default project needs more than two distinct models for the single-row and all-files
        ' cases to differ.
        Dim tModels As List(Of String) = GridModels()
        Assert.True(tModels.Count > 2)
        Dim nRows As Integer = Ui.Run(Function() frm.grdCostsNET.RowCount)

        ' Row 1's cell offers only that part's model, listed as column 1, two spaces, column 0,
        ' two spaces, then the model name.
        Dim dlg As frmDownload = OpenDownloadDialog(1)
        Dim asFiles As String() = DialogFiles(dlg)
        Ui.Run(Sub() dlg.comCancel.PerformClick())
        Dim asRow As String() = TheProgram.RowTexts(frm.grdCostsNET, 1)
        Dim szModel As String = Ui.Run(Function() CStr(frm.grdCostsNET.Rows(1).Cells(RelCost.CostCols.enCC4_SOLIDMODEL).Tag))
        Assert.Equal({asRow(1) & "  " & asRow(0) & "  " & szModel}, asFiles)

        ' The last row's cell offers every model, in the same order GridModels found them.
        dlg = OpenDownloadDialog(nRows - 1)
        asFiles = DialogFiles(dlg)
        Ui.Run(Sub() dlg.comCancel.PerformClick())
        Assert.Equal(tModels.Count, asFiles.Length)
        For i As Integer = 0 To tModels.Count - 1
            Assert.EndsWith("  " & tModels(i), asFiles(i))
        Next
    End Sub

    <Fact>
    Public Sub StartDownloadsTheModelsFromTheServerAndListsTheMissingOnes()
        Dim tModels As List(Of String) = GridModels()
        Dim tServed As New List(Of String)
        For i As Integer = 1 To tModels.Count - 1
            ' Every model except the first is served from the standard folder with the text
            ' "model" and its name, so exactly the first one fails.
            tServed.Add("valtelix/models3d/standard/" & tModels(i) & ".zip")
            tServed.Add("model " & tModels(i))
        Next
        ServeWww(tServed.ToArray())
        ' Backslashes become slashes, and file names are appended directly, so the tests rely on
        ' this path ending with a separator.
        Dim szFolder As String = Ui.Run(Function() Models3DMultiple.Model3DFilePathLocal()).Replace("\", "/")

        Dim dlg As frmDownload = OpenDownloadDialog(Ui.Run(Function() frm.grdCostsNET.RowCount) - 1)
        Dim szResult As String = StartDownload(dlg)
        ' The problem list is read before the dialog closes.
        Dim asFailed As String() = Ui.Run(Function() dlg.lstProblemFiles.Items.Cast(Of Object)().Select(Function(o) CStr(o)).ToArray())
        Ui.Run(Sub() dlg.comCancel.PerformClick())
        Try
            Assert.Equal("One file not available/failed to download", szResult)
            ' The failed entry names the zip file, two spaces, then the first column of row 0,
            ' whose model is the first one found.
            Assert.Equal({tModels(0) & ".zip  " & TheProgram.RowTexts(frm.grdCostsNET, 0)(0)}, asFailed)
            Assert.False(File.Exists(szFolder & tModels(0) & ".zip"))
            For i As Integer = 1 To tModels.Count - 1
                Assert.Equal("model " & tModels(i), File.ReadAllText(szFolder & tModels(i) & ".zip"))
            Next
        Finally
            ' Deletes every model file, including the one that should be missing, even when an
            ' assertion fails.
            For Each szModel As String In tModels
                File.Delete(szFolder & szModel & ".zip")
            Next
        End Try
    End Sub

    <Fact>
    Public Sub ModelsOfMagXPartsComeFromTheMagXFolderAndLensModelsFromTheStandardFolder()
        ' This MagX case yields exactly two models: the lens first, then its camera adapter.
        SpecWDAndMag("62", "2")
        Dim tModels As List(Of String) = GridModels()
        Assert.Equal(2, tModels.Count)
        ' The mag.x lens (a catalogue lens) and its mag.x camera adapter (type 2 in partslist5.txt).
        ServeWww("valtelix/models3d/standard/" & tModels(0) & ".zip", "lens", "valtelix/models3d/magx/" & tModels(1) & ".zip", "adapter")
        ' Backslashes become slashes and file names are appended directly, as in the previous
        ' test.
        Dim szFolder As String = Ui.Run(Function() Models3DMultiple.Model3DFilePathLocal()).Replace("\", "/")
        Dim dlg As frmDownload = OpenDownloadDialog(Ui.Run(Function() frm.grdCostsNET.RowCount) - 1)
        Dim szResult As String = StartDownload(dlg)
        Ui.Run(Sub() dlg.comCancel.PerformClick())
        Try
            ' Only the magx path serves the adapter, so "All files downloaded" together with the
            ' file text shows it came from there.
            Assert.Equal("All files downloaded", szResult)
            Assert.Equal("adapter", File.ReadAllText(szFolder & tModels(1) & ".zip"))
        Finally
            For Each szModel As String In tModels
                File.Delete(szFolder & szModel & ".zip")
            Next
        End Try
    End Sub
#End Region

#Region "About, web page"
    <Fact>
    Public Sub AboutShowsAddressContactsCopyrightYearAndVersion()
        ' The click is posted because the About box is modal.
        PostDropDownClick(frm.tlbdropbuHelp, "About ValteLix")
        Dim dlg As frmAbout = CType(Ui.WaitForForm(Function(f) TypeOf f Is frmAbout), frmAbout)
        ' The three texts are read before the dialog closes; the assertions run afterwards.
        Dim asTexts As String() = Ui.Run(Function() New String() {dlg.lblText1.Text, dlg.lblText2.Text, dlg.lblVersion.Text})
        ' The address label shows its "&" (as in "GmbH & Co. KG"), not as an underlined mnemonic:
        ' it is drawn as a label on the same spot whose every "&" is doubled, which shows one "&".
        Dim bAmpersandShown As Boolean = Ui.Run(Function()
                                                    ' The copy gets the original's bounds, font, padding
                                                    ' and colours, and is added to the same form, so
                                                    ' only the doubled "&" differs. Drawn then compares
                                                    ' both pixel by pixel, and the copy is removed
                                                    ' afterwards.
                                                    Dim lbl As New Label With {.Text = dlg.lblText1.Text.Replace("&", "&&"), .Bounds = dlg.lblText1.Bounds, .Font = dlg.lblText1.Font,
                                                                               .Padding = dlg.lblText1.Padding, .ForeColor = dlg.lblText1.ForeColor, .BackColor = dlg.lblText1.BackColor}
                                                    dlg.Controls.Add(lbl)
                                                    Dim bSame As Boolean = Drawn(lbl).SequenceEqual(Drawn(dlg.lblText1))
                                                    dlg.Controls.Remove(lbl)
                                                    Return bSame
                                                End Function)
        ' The box is closed before any assertion, so a failure does not leave a modal dialog open.
        Ui.Run(Sub() dlg.OK_Button.PerformClick())
        Assert.StartsWith("Ralvefen Photonics GmbH & Co. KG" & vbCrLf, asTexts(0))
        Assert.True(bAmpersandShown)
        Assert.Contains("Sample Street 1" & vbCrLf & "00000 Sampletown", asTexts(0))
        Assert.Contains("Tel:  +49 (0)00/000 000-0" & vbCrLf & "Email:  inspection@lensvendor.example" & vbCrLf & "Web:  www.lensvendor.example/machine-vision", asTexts(1))
        Assert.Contains("Copyright © ", asTexts(1))
        Assert.Contains(CStr(Now.Year), asTexts(1))
        Dim tVersion As Version = GetType(frmMain).Assembly.GetName().Version
        ' Only major, minor and build are shown; the revision is left out.
        Assert.Equal("Version " & tVersion.Major & "." & tVersion.Minor & "." & tVersion.Build, asTexts(2))
    End Sub

    <Fact>
    Public Sub LogoClickOpensTheCompanyWebPage()
        ' Raise calls the protected OnClick of the logo picture.
        TheProgram.Raise(frm.picLogoMain, "OnClick")
        ' Exactly one link must be opened.
        Assert.Equal({"http://www.lensvendor.example/machine-vision"}, Opened())
    End Sub

    <Fact>
    Public Sub AboutClickedAgainWhileOpenDoesNoHarmAndOpensAgainAfterClosing()
        ' Under Mono the Help drop-down stays open over the modal About box, so it can be clicked again.
        For nOpen As Integer = 1 To 2
            ' The first click stays pending while its modal box is open; tDone completes only
            ' after OK closes it.
            Dim tDone As IAsyncResult = PostDropDownClick(frm.tlbdropbuHelp, "About ValteLix")
            Dim dlg As frmAbout = CType(Ui.WaitForForm(Function(f) TypeOf f Is frmAbout), frmAbout)
            Dim tAgain As IAsyncResult = PostDropDownClick(frm.tlbdropbuHelp, "About ValteLix")
            ' The second click must return within 10 s instead of waiting on a second modal box.
            Assert.True(tAgain.AsyncWaitHandle.WaitOne(10000))
            ' EndInvoke rethrows what the second click threw.
            frm.EndInvoke(tAgain)
            ' The first box must still be shown after the second click.
            Assert.True(Ui.Run(Function() dlg.Visible))
            Ui.Run(Sub() dlg.OK_Button.PerformClick())
            ' Waits on the first click only after OK, so the next iteration opens the box afresh.
            WaitDone(tDone)
        Next
    End Sub
#End Region

#Region "Check for update"
    ''' <summary>
    ''' Serves the reply as the version info file, clicks the menu item, answers the message box and
    ''' returns its text. The server is stopped each time, so every call starts from a fresh folder
    ''' and proxy.
    ''' </summary>
    Private Function CheckForUpdate(ByVal szReply As String, Optional ByVal nAnswer As DialogResult = DialogResult.OK) As String
        ServeWww("valtelix/version_info/valtelix_versioninfo.txt", szReply)
        PostDropDownClick(frm.tlbdropbuHelp, "Check for update")
        Dim szText As String = Ui.AnswerMessageBox(nAnswer)
        StopWww()
        Return szText
    End Function

    <Fact>
    Public Sub CheckForUpdateOffersTheDownloadPageOfANewerVersion()
        ' The reply has the form name:version. Answering Yes to the newer-version message opens
        ' the download page.
        Assert.Contains("ValteLix v9.0.1 is now available for download.", CheckForUpdate("ValteLix:9.0.1", DialogResult.Yes))
        Assert.Equal({"http://www.lensmaker.example/request-valtelix-software.html"}, Opened())
    End Sub

    <Fact>
    Public Sub CheckForUpdateComparesTheVersionsAndRefusesAnUnknownReply()
        ' The program's own version string is read on the UI thread, so serving the same value
        ' reports it as current.
        Dim szCurrent As String = Ui.Run(Function() New CSApplication().Version)
        Assert.Contains("You already have v" & szCurrent & " - the most recent version of ValteLix.", CheckForUpdate("ValteLix:" & szCurrent))
        ' A reply that is not name:version, or one that names another program, gives the same
        ' "unable" message.
        Assert.Contains("Unable to access version info at this time.", CheckForUpdate("<html>Moved</html>"))
        Assert.Contains("Unable to access version info at this time.", CheckForUpdate("Othello:1.0.0"))
        ' With nothing served, the request gets a 404, and the message reports that status code.
        ' The server keeps running until Dispose stops it.
        ServeWww()
        PostDropDownClick(frm.tlbdropbuHelp, "Check for update")
        Assert.Contains("[Server responce 404: file not found]", Ui.AnswerMessageBox())
    End Sub
#End Region
End Class
