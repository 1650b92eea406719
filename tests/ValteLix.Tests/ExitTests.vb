Imports System.Runtime.InteropServices
Imports System.Threading

''' <summary>
''' Exit. frmMain_FormClosing writes ValteLix.INI and then ends the process, so a
''' copy of the program is started as a user starts it, and its main window is closed the way the
''' window's close box does it (the X11 WM_DELETE_WINDOW message, sent through libX11, which Mono's
''' Windows Forms already needs; no extra package).
''' </summary>
Public Class ExitTests
    Implements IDisposable

    Private ReadOnly frm As frmMain = TheProgram.MainForm
    Private ReadOnly mszApp As String = Path.Combine(Path.GetTempPath(), "valtelix-exit-" & Guid.NewGuid().ToString("N"))

    Public Sub New()
        ' A copy of the program folder without its INI, as on a machine where it never ran.
        Dim szFrom As String = TheProgram.AppFolder
        Directory.CreateDirectory(mszApp)
        For Each szDir As String In Directory.GetDirectories(szFrom, "*", SearchOption.AllDirectories)
            Directory.CreateDirectory(mszApp & szDir.Substring(szFrom.Length))
        Next
        For Each szFile As String In Directory.GetFiles(szFrom, "*", SearchOption.AllDirectories)
            If Not szFile.EndsWith(".INI", StringComparison.OrdinalIgnoreCase) Then File.Copy(szFile, mszApp & szFile.Substring(szFrom.Length))
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Directory.Delete(mszApp, True)
    End Sub

    <DllImport("libX11")> Private Shared Function XOpenDisplay(ByVal pName As IntPtr) As IntPtr
    End Function
    <DllImport("libX11")> Private Shared Function XCloseDisplay(ByVal pDisplay As IntPtr) As Integer
    End Function
    <DllImport("libX11")> Private Shared Function XDefaultRootWindow(ByVal pDisplay As IntPtr) As IntPtr
    End Function
    <DllImport("libX11")> Private Shared Function XQueryTree(ByVal pDisplay As IntPtr, ByVal w As IntPtr, ByRef wRoot As IntPtr, ByRef wParent As IntPtr, ByRef pChildren As IntPtr, ByRef nChildren As Integer) As Integer
    End Function
    <DllImport("libX11")> Private Shared Function XFetchName(ByVal pDisplay As IntPtr, ByVal w As IntPtr, ByRef pName As IntPtr) As Integer
    End Function
    <DllImport("libX11")> Private Shared Function XGetWindowAttributes(ByVal pDisplay As IntPtr, ByVal w As IntPtr, ByVal tAttributes As Byte()) As Integer
    End Function
    <DllImport("libX11")> Private Shared Function XInternAtom(ByVal pDisplay As IntPtr, ByVal szName As String, ByVal bOnlyIfExists As Boolean) As IntPtr
    End Function
    <DllImport("libX11")> Private Shared Function XSendEvent(ByVal pDisplay As IntPtr, ByVal w As IntPtr, ByVal bPropagate As Boolean, ByVal nMask As IntPtr, ByVal tEvent As Long()) As Integer
    End Function
    <DllImport("libX11")> Private Shared Function XFlush(ByVal pDisplay As IntPtr) As Integer
    End Function

    ''' <summary>The shown top-level windows whose title is the program's main form caption.</summary>
    Private Shared Function MainWindows(ByVal pDisplay As IntPtr) As List(Of IntPtr)
        Dim tFound As New List(Of IntPtr)
        Dim wRoot, wParent, pChildren As IntPtr
        Dim nChildren As Integer
        XQueryTree(pDisplay, XDefaultRootWindow(pDisplay), wRoot, wParent, pChildren, nChildren)
        For i As Integer = 0 To nChildren - 1
            Dim w As IntPtr = Marshal.ReadIntPtr(pChildren, i * IntPtr.Size)
            Dim pName As IntPtr
            Dim tAttributes(255) As Byte
            XGetWindowAttributes(pDisplay, w, tAttributes)
            ' map_state (offset 92 in XWindowAttributes on 64-bit) is IsViewable (2) once shown.
            If XFetchName(pDisplay, w, pName) <> 0 AndAlso BitConverter.ToInt32(tAttributes, 92) = 2 AndAlso
               Marshal.PtrToStringAnsi(pName).Contains("CCD Lens selector") Then tFound.Add(w)
        Next
        Return tFound
    End Function

    ''' <summary>
    ''' Starts ValteLix.exe from the copy, waits for its main window, closes that window as its
    ''' close box does and waits for the program to end.
    ''' </summary>
    Friend Sub StartAndCloseTheWindow(ByVal szArgs As String)
        Dim pDisplay As IntPtr = XOpenDisplay(IntPtr.Zero)
        Dim tOthers As List(Of IntPtr) = MainWindows(pDisplay)
        Dim tInfo As New ProcessStartInfo("mono", "ValteLix.exe " & szArgs) With {.WorkingDirectory = mszApp, .UseShellExecute = False}
        tInfo.EnvironmentVariables("MONO_IOMAP") = "all"
        Dim tProc As Process = Process.Start(tInfo)
        Try
            Dim w As IntPtr = IntPtr.Zero
            Dim tEnd As Date = Now.AddSeconds(120)
            Do While w = IntPtr.Zero AndAlso Now < tEnd AndAlso Not tProc.HasExited
                Thread.Sleep(500)
                w = MainWindows(pDisplay).FirstOrDefault(Function(x) Not tOthers.Contains(x))
            Loop
            Assert.NotEqual(IntPtr.Zero, w)
            ' A ClientMessage (33) of type WM_PROTOCOLS, format 32, data WM_DELETE_WINDOW.
            Dim tEvent(23) As Long
            tEvent(0) = 33
            tEvent(3) = pDisplay.ToInt64()
            tEvent(4) = w.ToInt64()
            tEvent(5) = XInternAtom(pDisplay, "WM_PROTOCOLS", False).ToInt64()
            tEvent(6) = 32
            tEvent(7) = XInternAtom(pDisplay, "WM_DELETE_WINDOW", False).ToInt64()
            XSendEvent(pDisplay, w, False, IntPtr.Zero, tEvent)
            XFlush(pDisplay)
            Assert.True(tProc.WaitForExit(60000), "the program did not end when its window was closed")
            Assert.Equal(0, tProc.ExitCode)
        Finally
            If Not tProc.HasExited Then tProc.Kill()
            XCloseDisplay(pDisplay)
        End Try
    End Sub

    Friend Function IniSection(ByVal szSection As String) As String()
        Dim szINI As String = Path.Combine(mszApp, "ValteLix.INI")
        Assert.True(File.Exists(szINI), "no ValteLix.INI beside the program")
        Return File.ReadAllLines(szINI).SkipWhile(Function(l) l.Trim() <> "[" & szSection & "]").Skip(1).TakeWhile(Function(l) Not l.StartsWith("[")).ToArray()
    End Function

    <Fact>
    Public Sub ClosingTheWindowSavesTheSpecificationInTheIniThatTheNextStartReads()
        ' A project opened from the command line gives the session a specification of its own.
        TheProgram.Click(frm.tlbbuNew)
        TheProgram.EnterText(frm.txtSpecCongVal, "321")
        Dim szSpec As String = Path.Combine(mszApp, "exitcheck.SPEC")
        FileTests.WithFileDialog(Sub() frm.tlbbuSaveAs.PerformClick(), szSpec)
        TheProgram.Click(frm.tlbbuNew)

        StartAndCloseTheWindow("""" & szSpec & """")
        Dim szSaved As String() = IniSection("Requirements")
        Assert.Contains("ReqsSet=-1", szSaved)
        Assert.Contains("SpecCongVal.=321", szSaved)

        ' The next start reads the INI back: closing it again saves the same requirements.
        StartAndCloseTheWindow("")
        Assert.Equal(szSaved, IniSection("Requirements"))
    End Sub

End Class
