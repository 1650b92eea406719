Imports System.Windows.Forms

''' <summary>
''' Opening and saving a .SPEC project, the recent-files drop-down, project notes and designer,
''' options and demo mode, driven through frmMain's own controls and the
''' file dialogs the program shows.
''' </summary>
Public Class FileTests
    Implements IDisposable

    ''' <summary>
    ''' The one running main form shared by every test, so each test changes state the next one
    ''' sees; the constructor's New press is what gives each test a fresh start.
    ''' </summary>
    Private ReadOnly frm As frmMain = TheProgram.MainForm
    ''' <summary>
    ''' A folder of its own for each test instance, named with a Guid in "N" form (hex digits only),
    ''' so saved projects of different tests never meet; Dispose deletes it.
    ''' </summary>
    Private ReadOnly mszFolder As String = Path.Combine(Path.GetTempPath(), "valtelix-files-" & Guid.NewGuid().ToString("N"))

    ''' <summary>
    ''' The folder must exist before any Save As types a path into it.
    ''' </summary>
    Public Sub New()
        Directory.CreateDirectory(mszFolder)
        ' Pressing the toolbar's New discards whatever specification the previous test left on the
        ' shared form.
        TheProgram.Click(frm.tlbbuNew)
    End Sub

    ''' <summary>
    ''' Recursive delete, since the test leaves its saved .SPEC files inside.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Directory.Delete(mszFolder, True)
    End Sub

    ''' <summary>
    ''' Walks the control tree depth first, each control followed by all of its descendants; a
    ''' control with no children yields only itself. The file dialog nests its name box and buttons
    ''' inside panels, so a flat Controls list would not reach them.
    ''' </summary>
    Private Shared Function AllControls(ByVal ctl As Control) As IEnumerable(Of Control)
        Return ctl.Controls.Cast(Of Control)().SelectMany(Function(c) {c}.Concat(AllControls(c)))
    End Function

    ''' <summary>
    ''' Starts the action that shows a file dialog, types the path into the dialog's file name box,
    ''' presses its Save/Open button (as the user does) and waits for the action to finish.
    ''' </summary>
    Friend Shared Sub WithFileDialog(ByVal tAction As Action, ByVal szPath As String)
        ' The action is only posted: it does not return until the modal dialog closes, so waiting
        ' here would block; its IAsyncResult is kept and awaited at the end.
        Dim tDone As IAsyncResult = Ui.Post(tAction)
        ' The dialog is matched by its type name as text, the "+" marking a type nested in
        ' CommonDialog.
        Dim dlg As Form = Ui.WaitForForm(Function(f) f.GetType().FullName = "System.Windows.Forms.CommonDialog+DialogForm")
        ' Both steps run on the UI thread in one call, so the typed path is in place before the
        ' button is pressed.
        Ui.Run(Sub()
                   Dim tCtls As List(Of Control) = AllControls(dlg).ToList()
                   ' The editable (DropDown style) combo box is the file name box; First throws
                   ' when the dialog has none, which fails the test.
                   tCtls.OfType(Of ComboBox)().First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = szPath
                   ' Matching either caption lets one helper serve both Save As and Open dialogs.
                   tCtls.OfType(Of Button)().First(Function(b) b.Text = "Save" OrElse b.Text = "Open").PerformClick()
               End Sub)
        ' Only after the button closes the dialog does the posted action go on and finish; a
        ' timeout of 60 s fails with the message.
        Assert.True(tDone.AsyncWaitHandle.WaitOne(60000), "the dialog's action did not finish")
    End Sub

    ''' <summary>
    ''' Drives Save As through the toolbar and asserts the file was written, so later steps may read
    ''' or change it.
    ''' </summary>
    Private Sub SaveAs(ByVal szFile As String)
        WithFileDialog(Sub() frm.tlbbuSaveAs.PerformClick(), szFile)
        Assert.True(File.Exists(szFile))
    End Sub

    ''' <summary>
    ''' Reads the working distance from Requirements rather than the text box, so the value checked
    ''' is what the program stored.
    ''' </summary>
    Private Function CongVal() As Single
        Return Ui.Run(Function() Requirements.ReqsGetSpecCongVal())
    End Function

    ''' <summary>The recent-files drop-down item showing that file, or Nothing.</summary>
    Private Function RecentItem(ByVal szFile As String) As ToolStripItem
        ' Only items that are Available count, matched by their full path; FirstOrDefault returns
        ' Nothing when no item shows the file, which the missing-file test relies on.
        Return Ui.Run(Function() frm.tlbsplOpen.DropDownItems.Cast(Of ToolStripItem)().FirstOrDefault(Function(t) t.Available AndAlso t.Text = szFile))
    End Function

    <Fact>
    Public Sub SaveAsWritesASpecFileThatOpenReadsBack()
        TheProgram.EnterText(frm.txtSpecCongVal, "250")
        ' Any sensor other than the default one; its stored code is read back next so the check
        ' does not depend on the sensor table's order.
        Ui.Run(Sub() frm.cmbSpecImgSize.SelectedIndex = 3)
        Dim nSensor As Short = Ui.Run(Function() Requirements.ReqsGetSpecImgSizeType())
        Dim szFile As String = Path.Combine(mszFolder, "project1.SPEC")
        SaveAs(szFile)
        ' After saving, the form's title carries the file name in brackets.
        Assert.Contains("[project1.SPEC]", Ui.Run(Function() frm.Text))

        ' New first, so the 250 read after Open can only come from the file.
        TheProgram.Click(frm.tlbbuNew)
        WithFileDialog(Sub() frm.tlbsplOpen.PerformButtonClick(), szFile)
        Assert.Equal(250.0!, CongVal())
        ' The text box shows the stored value formatted with one decimal and the unit.
        Assert.Equal("250.0mm", Ui.Run(Function() frm.txtSpecCongVal.Text))
        ' Save As writes the program's major version; below 3 FileReadData would read the sensor
        ' code + 1, so the file would open with the next sensor.
        Assert.Equal(nSensor, Ui.Run(Function() Requirements.ReqsGetSpecImgSizeType()))
        Assert.Contains("[project1.SPEC]", Ui.Run(Function() frm.Text))
    End Sub

    <Fact>
    Public Sub SaveAsStartsInUserDataAndCancelWritesNothing()
        ' An empty file is enough for it to appear in the dialog's list of UserData.
        Dim szFile As String = Path.Combine(TheProgram.AppFolder, "UserData", "kept.SPEC")
        Directory.CreateDirectory(Path.GetDirectoryName(szFile))
        File.WriteAllText(szFile, "")
        Try
            ' A project saved elsewhere first, so the dialog holds a file name.
            SaveAs(Path.Combine(mszFolder, "elsewhere.SPEC"))
            ' All .SPEC files under the program folder before Cancel, to prove Cancel adds or
            ' changes none.
            Dim asBefore As String() = Directory.GetFiles(TheProgram.AppFolder, "*.SPEC", SearchOption.AllDirectories)
            Dim tDone As IAsyncResult = Ui.Post(Sub() frm.tlbbuSaveAs.PerformClick())
            Dim dlg As Form = Ui.WaitForForm(Function(f) f.GetType().FullName = "System.Windows.Forms.CommonDialog+DialogForm")
            ' The dialog lists the files of UserData, then Cancel.
            Dim asListed As String() = Ui.Run(Function() AllControls(dlg).OfType(Of ListView)().SelectMany(Function(l) l.Items.Cast(Of ListViewItem)()).Select(Function(t) t.Text).ToArray())
            ' Cancel closes the dialog, letting the posted Save As return.
            Ui.Run(Sub() AllControls(dlg).OfType(Of Button)().First(Function(b) b.Text = "Cancel").PerformClick())
            Assert.True(tDone.AsyncWaitHandle.WaitOne(60000), "Save As did not finish")
            ' The listing shows UserData even though the last save went to another folder.
            Assert.Contains("kept.SPEC", asListed)
            Assert.Equal(asBefore, Directory.GetFiles(TheProgram.AppFolder, "*.SPEC", SearchOption.AllDirectories))
        Finally
            ' The file is in the program folder, shared by all tests, so it is removed even when
            ' an assertion fails.
            File.Delete(szFile)
        End Try
    End Sub

    <Fact>
    Public Sub RecentFilesItemOpensTheSavedProject()
        TheProgram.EnterText(frm.txtSpecCongVal, "250")
        Dim szFile As String = Path.Combine(mszFolder, "recent.SPEC")
        SaveAs(szFile)
        TheProgram.Click(frm.tlbbuNew)
        ' The recent item found by its path; clicking it opens that project.
        TheProgram.Click(RecentItem(szFile))
        Assert.Equal(250.0!, CongVal())
        Assert.Contains("recent.SPEC]", Ui.Run(Function() frm.Text))
        ' The opened file moves to the top of the drop-down: index 0 is the very item clicked.
        Assert.Same(RecentItem(szFile), Ui.Run(Function() frm.tlbsplOpen.DropDownItems(0)))
    End Sub

    <Fact>
    Public Sub OpeningAProjectCanBeUndone()
        Dim szFile As String = Path.Combine(mszFolder, "undo.SPEC")
        ' Saved with the fresh specification's working distance of 500, before 250 is typed.
        SaveAs(szFile)
        TheProgram.EnterText(frm.txtSpecCongVal, "250")
        TheProgram.Click(RecentItem(szFile))
        ' Opening replaced the typed 250 with the file's 500.
        Assert.Equal(500.0!, CongVal())
        ' Undo goes back to the state before the open, so 250 returns.
        TheProgram.Click(frm.tlbbuUndo)
        Assert.Equal(250.0!, CongVal())
    End Sub

    <Fact>
    Public Sub MissingRecentFileIsDroppedFromTheListAndNothingIsOpened()
        Dim szFile As String = Path.Combine(mszFolder, "gone.SPEC")
        SaveAs(szFile)
        ' The recent list still names the file, which no longer exists.
        File.Delete(szFile)
        TheProgram.EnterText(frm.txtSpecCongVal, "250")
        TheProgram.Click(RecentItem(szFile))
        ' Nothing was opened: the typed 250 stays.
        Assert.Equal(250.0!, CongVal())
        Assert.Null(RecentItem(szFile))
        ' The recent list kept in ValteLix.INI no longer holds the path either.
        Assert.DoesNotContain(szFile, File.ReadAllText(Path.Combine(TheProgram.AppFolder, "ValteLix.INI")))
    End Sub

    <Fact>
    Public Sub FileWithoutVersionIsReadAsVersionTwo()
        Dim szFile As String = Path.Combine(mszFolder, "old.SPEC")
        SaveAs(szFile)
        ' Code of the sensor as saved, say n; without a version line the open yields n + 1, and 1S
        ' keeps the sum a Short for the comparison.
        Dim nSensor As Short = Ui.Run(Function() Requirements.ReqsGetSpecImgSizeType())
        ' Drops every line whose key is "Version", leaving all else as written.
        File.WriteAllLines(szFile, File.ReadAllLines(szFile).Where(Function(l) Not l.StartsWith("""Version""")).ToArray())
        WithFileDialog(Sub() frm.tlbsplOpen.PerformButtonClick(), szFile)
        Assert.Equal(nSensor + 1S, Ui.Run(Function() Requirements.ReqsGetSpecImgSizeType()))
    End Sub

    <Fact>
    Public Sub DamagedFileStillLetsTheSpecificationBeChanged()
        Dim szFile As String = Path.Combine(mszFolder, "damaged.SPEC")
        SaveAs(szFile)
        ' The file ends after the working distance's key, before its value.
        File.WriteAllLines(szFile, File.ReadAllLines(szFile).TakeWhile(Function(l) Not l.StartsWith("""SpecCongVal.""")).Concat({"""SpecCongVal."""}).ToArray())
        WithFileDialog(Sub() frm.tlbsplOpen.PerformButtonClick(), szFile)
        ' Emptied after the open, so only errors from the steps that follow remain listed.
        Ui.mtErrors.Clear()     ' the read error itself still goes up, as before
        TheProgram.EnterText(frm.txtSpecCongVal, "250")
        Assert.Equal(250.0!, CongVal())
    End Sub

    ''' <summary>The keys after the Mivanex block are requirements again.</summary>
    <Fact>
    Public Sub MivanexConfigurationAndTheRequirementsAfterItAreRead()
        ' Working distance 165 and object size 20 give at least one Mivanex solution, asserted
        ' next; without one the save would write no Mivanex block.
        TheProgram.EnterText(frm.txtSpecCongVal, "165")
        TheProgram.EnterText(frm.txtSpecObjSizeVal, "20")
        Dim n As Integer
        Assert.True(Ui.Run(Function() Systems.AnySolutionsMivanex(n)))
        ' Module-level state that outlives this test, so the original value is kept for the
        ' Finally.
        Dim bClamp As Boolean = Ui.Run(Function() SystemMivanexConfiguration.CameraTubeClamp(0))
        Try
            ' Flipped so the saved value differs from the one restored before reading.
            Ui.Run(Sub() SystemMivanexConfiguration.CameraTubeClamp(0) = Not bClamp)
            Dim szFile As String = Path.Combine(mszFolder, "mivanex.SPEC")
            SaveAs(szFile)
            ' The end marker of the Mivanex block; the notes line appended after it tests that
            ' reading goes back to requirements past the block.
            Assert.Contains("""MivanexConfigDataEnd""", File.ReadAllText(szFile))
            File.AppendAllText(szFile, """ProjectNotes"",""after the Mivanex block""" & vbCrLf)

            ' Restored before opening, so the flipped value seen after Open can only come from the
            ' file.
            Ui.Run(Sub() SystemMivanexConfiguration.CameraTubeClamp(0) = bClamp)
            TheProgram.Click(frm.tlbbuNew)
            WithFileDialog(Sub() frm.tlbsplOpen.PerformButtonClick(), szFile)
            Assert.Equal(Not bClamp, Ui.Run(Function() SystemMivanexConfiguration.CameraTubeClamp(0)))
            Assert.Equal(165.0!, CongVal())
            Assert.Equal("after the Mivanex block", Ui.Run(Function() frm.txtProjNotes.Text))
        Finally
            Ui.Run(Sub() SystemMivanexConfiguration.CameraTubeClamp(0) = bClamp)
        End Try
    End Sub

    <Fact>
    Public Sub ProjectNotesGoIntoTheRequirementsAndTheSpecFile()
        ' A comma and a line break are both in the text, so the round trip checks that neither
        ' splits the value in the file.
        Dim szNotes As String = "first line, with comma" & vbCrLf & "second line"
        TheProgram.EnterText(frm.txtProjNotes, szNotes)
        ' Typing alone puts the notes into the requirements, before any save.
        Assert.Equal(szNotes, Ui.Run(Function() Requirements.GetProjectNotes()))
        Dim szFile As String = Path.Combine(mszFolder, "notes.SPEC")
        SaveAs(szFile)
        TheProgram.Click(frm.tlbbuNew)
        ' New clears the notes, so the text after Open comes from the file.
        Assert.Equal("", Ui.Run(Function() frm.txtProjNotes.Text))
        WithFileDialog(Sub() frm.tlbsplOpen.PerformButtonClick(), szFile)
        Assert.Equal(szNotes, Ui.Run(Function() frm.txtProjNotes.Text))
    End Sub

    <Fact>
    Public Sub DesignerNameIsKeptInTheIniAndAnEmptyOneFallsBackToTheUser()
        Try
            TheProgram.EnterText(frm.txtProjDesigner, "A. Tester")
            ' Writes the requirements, with the designer, to the INI; the empty designer set next
            ' exists only in memory.
            Ui.Run(Sub() INICode.INIReqsSave())
            Ui.Run(Sub() INICode.SetProjectDesigner(""))
            ' Reading the INI back brings the saved designer's name back.
            Ui.Run(Function() INICode.INIReqsRead())
            Assert.Equal("A. Tester", Ui.Run(Function() INICode.GetProjectDesigner()))
        Finally
            ' Emptied even on failure, so later tests do not carry the test name.
            TheProgram.EnterText(frm.txtProjDesigner, "")
        End Try
        ' With the box emptied, the program fills in the logged-in user's name.
        Assert.Equal(Environment.UserName, Ui.Run(Function() frm.txtProjDesigner.Text))
    End Sub

    <Fact>
    Public Sub F2StepsThroughTheFiveDemoStatesAndBack()
        ' Names of the toolbar items that are Available, in toolbar order, compared before and
        ' after the cycle.
        Dim tShown As Func(Of String()) = Function() Ui.Run(Function() frm.tlbTools.Items.Cast(Of ToolStripItem)().Where(Function(t) t.Available).Select(Function(t) t.Name).ToArray())
        Dim szToolsBefore As String() = tShown()
        ' Per state: spec tab enabled, results grid shown, drawings shown, toolbar's New shown.
        Dim tExpected As Boolean()() = {
            New Boolean() {True, False, False, False},
            New Boolean() {False, True, False, False},
            New Boolean() {True, True, False, False},
            New Boolean() {False, True, True, False},
            New Boolean() {True, True, True, True}}
        ' Flags in the order of each row of tExpected.
        Dim tState As Func(Of Boolean()) = Function() Ui.Run(Function() New Boolean() {frm.tabSetupNET.Enabled, frm.grdResNET.Visible, frm.tabDrgsNet.Visible, frm.tlbbuNew.Available})
        Try
            For Each bState As Boolean() In tExpected
                ' Each F2 key-up moves one state on; five presses walk the five rows, the last of
                ' which has all four flags set.
                TheProgram.Raise(frm, "OnKeyUp", New KeyEventArgs(Keys.F2))
                Assert.Equal(bState, tState())
            Next
        Finally
            ' If a step failed midway, F2 is pressed until all four flags are set, at most four
            ' more times, so the form is left in that state.
            For i As Integer = 1 To 4
                If tState().All(Function(b) b) Then Exit For
                TheProgram.Raise(frm, "OnKeyUp", New KeyEventArgs(Keys.F2))
            Next
        End Try
        ' Back in the first state the toolbar shows what it showed before, no more.
        ' The toolbar items the designer hides (Setup, a second Help, ...) stay hidden after the
        ' cycle, so End is not pushed into the overflow.
        Assert.Equal(szToolsBefore, tShown())
    End Sub

    <Fact>
    Public Sub OptionsMoveTheIniToTheChosenFolderAndDefaultsBringItBack()
        ' The application title names the registry key the INI path is kept under.
        Dim szTitle As String = Ui.Run(Function() Global.ValteLix.My.MyProject.Application.Info.Title)
        Dim szINIPathBefore As String = Ui.Run(Function() INICode.INIFilePath())
        ' An empty default means no setting was stored before the test.
        Dim szRegBefore As String = GetSetting(szTitle, "ExternalFilePaths", "PathForINI", "")
        Dim szAppFolder As String = Ui.Run(Function() INICode.INIFilePathDefault())
        ' Item 1 of the Help drop-down opens the options; it is posted because the dialog is
        ' modal.
        Dim tOpenOptions As Func(Of IAsyncResult) = Function() Ui.Post(Sub() frm.tlbdropbuHelp.DropDownItems(1).PerformClick())
        Try
            ' Help > Setup options, "..." beside the INI path, pick the folder, OK.
            Dim tDone As IAsyncResult = tOpenOptions()
            Dim dlg As frmOptions = CType(Ui.WaitForForm(Function(f) TypeOf f Is frmOptions), frmOptions)
            Assert.Equal(szINIPathBefore, Ui.Run(Function() dlg.lblPathINI.Text))
            ' A file name in the chosen folder is typed; the options take only its folder, as the
            ' next check shows.
            WithFileDialog(Sub() dlg.comPathINI.PerformClick(), Path.Combine(mszFolder, "OpenFldrPath"))
            Assert.Equal(mszFolder, Ui.Run(Function() dlg.lblPathINI.Text))
            Ui.Run(Sub() dlg.comOK.PerformClick())
            Assert.True(tDone.AsyncWaitHandle.WaitOne(30000))
            Assert.True(File.Exists(Path.Combine(mszFolder, "ValteLix.INI")))
            ' Compared with FolderCorrectEnd's form of the folder, the form in which the program
            ' keeps it.
            Assert.Equal(Models3DMultiple.FolderCorrectEnd(mszFolder), Ui.Run(Function() INICode.INIFilePath()))
            ' The new path is also stored in the registry, so a later start finds the INI there.
            Assert.Equal(Models3DMultiple.FolderCorrectEnd(mszFolder), GetSetting(szTitle, "ExternalFilePaths", "PathForINI", ""))

            ' Help > Setup options, Defaults, OK: the INI goes back beside the program.
            tDone = tOpenOptions()
            dlg = CType(Ui.WaitForForm(Function(f) TypeOf f Is frmOptions), frmOptions)
            ' Defaults resets all three paths on the dialog before OK.
            Ui.Run(Sub() dlg.comDefault.PerformClick())
            Assert.Equal(szAppFolder, Ui.Run(Function() dlg.lblPathINI.Text))
            Assert.Equal(Ui.Run(Function() Models3DMultiple.Model3DFilePathLocalDefault()), Ui.Run(Function() dlg.lblPath3DDownload.Text))
            Assert.Equal(szAppFolder, Ui.Run(Function() dlg.lblPathCamera.Text))
            Ui.Run(Sub() dlg.comOK.PerformClick())
            Assert.True(tDone.AsyncWaitHandle.WaitOne(30000))
            Assert.Equal(szAppFolder, Ui.Run(Function() INICode.INIFilePath()))
        Finally
            ' A failed step must not leave the options dialog or a message box open.
            Ui.Run(Sub() Application.OpenForms.Cast(Of Form)().Where(Function(f) TypeOf f Is frmOptions OrElse f.GetType().Name = "MessageBoxForm").ToList().ForEach(Sub(f) f.Close()))
            ' The previous INI path is set back whether or not a step failed.
            Ui.Run(Sub() INICode.INIFilePathSet(szINIPathBefore))
            If szRegBefore = "" Then
                ' With nothing stored before, the whole ExternalFilePaths section is removed, but
                ' only if the test left a value in it.
                If GetSetting(szTitle, "ExternalFilePaths", "PathForINI", "") <> "" Then DeleteSetting(szTitle, "ExternalFilePaths")
            Else
                ' Otherwise the earlier registry value is written back.
                SaveSetting(szTitle, "ExternalFilePaths", "PathForINI", szRegBefore)
            End If
        End Try
    End Sub

End Class
