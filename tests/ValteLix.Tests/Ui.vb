Imports System.Threading
Imports System.Windows.Forms

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Runs the program's forms on one thread with a message loop, as the program does, so that modal
''' dialogs and message boxes can be driven from the test thread while they are open.
''' </summary>
Friend Module Ui
    Private mfrmPump As Form
    Private ReadOnly mLock As New Object
    ''' <summary>Exceptions that escaped the program's event handlers on the UI thread.</summary>
    Public ReadOnly mtErrors As New List(Of Exception)

    Private Sub StartPump()
        SyncLock mLock
            If mfrmPump IsNot Nothing Then Return
            Dim tReady As New ManualResetEvent(False)
            AddHandler AppDomain.CurrentDomain.UnhandledException, Sub(o, e) IO.File.AppendAllText(IO.Path.Combine(IO.Path.GetTempPath(), "valtelix-tests-crash.log"), e.ExceptionObject.ToString() & vbLf)
            Dim tThread As New Thread(Sub()
                                          Application.SetUnhandledExceptionMode(UnhandledExceptionMode.CatchException)
                                          AddHandler Application.ThreadException, Sub(o, e) mtErrors.Add(e.Exception)
                                          mfrmPump = New Form With {.ShowInTaskbar = False}
                                          Dim h = mfrmPump.Handle
                                          tReady.Set()
                                          Application.Run()
                                      End Sub)
            tThread.IsBackground = True
            tThread.SetApartmentState(ApartmentState.STA)
            tThread.Start()
            tReady.WaitOne()
        End SyncLock
    End Sub

    ''' <summary>Runs the action on the UI thread and waits for it.</summary>
    Public Sub Run(ByVal tAction As Action)
        StartPump()
        mfrmPump.Invoke(tAction)
    End Sub

    Public Function Run(Of T)(ByVal tFunc As Func(Of T)) As T
        StartPump()
        Return CType(mfrmPump.Invoke(tFunc), T)
    End Function

    ''' <summary>Starts the action on the UI thread without waiting (e.g. one that shows a dialog).</summary>
    Public Function Post(ByVal tAction As Action) As IAsyncResult
        StartPump()
        Return mfrmPump.BeginInvoke(tAction)
    End Function

    ''' <summary>Waits until an open form of that type (or a message box) shows, and returns it.</summary>
    Public Function WaitForForm(ByVal fMatch As Func(Of Form, Boolean), Optional ByVal nSeconds As Integer = 30) As Form
        Dim tEnd As Date = Now.AddSeconds(nSeconds)
        Do While Now < tEnd
            Dim frm As Form = Run(Function() Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f.Visible AndAlso fMatch(f)))
            If frm IsNot Nothing Then Return frm
            Thread.Sleep(100)
        Loop
        Throw New TimeoutException("no such form opened")
    End Function

    ''' <summary>Waits for a message box, returns its text and closes it with the given answer.</summary>
    Public Function AnswerMessageBox(Optional ByVal nAnswer As DialogResult = DialogResult.OK, Optional ByVal nSeconds As Integer = 30) As String
        Dim frm As Form = WaitForForm(Function(f) f.GetType().Name = "MessageBoxForm", nSeconds)
        Return Run(Function()
                       Dim szText As String = CStr(frm.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(frm))
                       frm.DialogResult = nAnswer
                       frm.Close()
                       Return szText
                   End Function)
    End Function
End Module
