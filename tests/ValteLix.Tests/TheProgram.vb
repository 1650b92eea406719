Imports System.Windows.Forms

''' <summary>
''' The program as a user starts it: frmMain's default instance shown on the UI thread, which runs
''' its Load (start-up readers, first search). Shown once for all tests.
''' </summary>
Friend Module TheProgram
    Private mbShown As Boolean

    Public ReadOnly Property MainForm() As frmMain
        Get
            If Not mbShown Then
                ' Each run starts as a first start: no INI left by an earlier run.
                For Each szIni As String In IO.Directory.GetFiles(AppFolder, "*.INI")
                    IO.File.Delete(szIni)
                Next
                Ui.Run(Sub()
                           ' The test host, not ValteLix.exe, is the entry assembly here: point the
                           ' program's My.Application.Info (one per thread) at ValteLix.exe, so it
                           ' finds its data beside it as when started.
                           GetType(ApplicationServices.ApplicationBase).GetField("m_AssemblyInfo", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance) _
                               .SetValue(Global.ValteLix.My.MyProject.Application, New ApplicationServices.AssemblyInfo(GetType(frmMain).Assembly))
                           Dim frm As frmMain = Global.ValteLix.My.MyProject.Forms.frmMain
                           frm.Show()
                       End Sub)
                Assert.True(Ui.mtErrors.Count = 0, String.Join(vbLf, Ui.mtErrors))
                mbShown = True
            End If
            Return Ui.Run(Function() Global.ValteLix.My.MyProject.Forms.frmMain)
        End Get
    End Property

    ''' <summary>Clicks a toolbar item of frmMain (on the UI thread) and waits for its handler.</summary>
    Public Sub Click(ByVal tItem As ToolStripItem)
        Ui.Run(Sub() tItem.PerformClick())
    End Sub

    ''' <summary>Raises a protected On* event method of a control, as the user's action does.</summary>
    Public Sub Raise(ByVal ctl As Control, ByVal szOnMethod As String, Optional ByVal e As EventArgs = Nothing)
        Ui.Run(Sub()
                   Dim tMethod = ctl.GetType().GetMethod(szOnMethod, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                   tMethod.Invoke(ctl, New Object() {If(e, EventArgs.Empty)})
               End Sub)
    End Sub

    ''' <summary>Types a value into a text box and leaves it, as the user does.</summary>
    Public Sub EnterText(ByVal txt As TextBox, ByVal szText As String)
        Ui.Run(Sub() txt.Text = szText)
        Raise(txt, "OnLeave")
    End Sub

    ''' <summary>The cell texts of a results grid row.</summary>
    Public Function RowTexts(ByVal grd As DataGridView, ByVal nRow As Integer) As String()
        Return Ui.Run(Function() grd.Rows(nRow).Cells.Cast(Of DataGridViewCell)().Select(Function(c) If(c.FormattedValue, "").ToString()).ToArray())
    End Function

    ''' <summary>The folder of ValteLix.exe, where it reads its data and writes its INI.</summary>
    Public ReadOnly Property AppFolder() As String
        Get
            Return IO.Path.GetDirectoryName(GetType(frmMain).Assembly.Location)
        End Get
    End Property
End Module
