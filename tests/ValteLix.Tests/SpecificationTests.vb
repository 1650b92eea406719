Imports System.Windows.Forms

''' <summary>
''' The specification and its ranked solutions, undo, recall, new, and the camera
''' body depth warning, driven through frmMain's own controls.
''' </summary>
Public Class SpecificationTests

    ''' <summary>
    ''' The one main form every test drives through TheProgram and Ui. Its state carries over from
    ''' test to test, so the constructor resets it first.
    ''' </summary>
    Private ReadOnly frm As frmMain = TheProgram.MainForm

    Public Sub New()
        ' New puts the specification back to its defaults before each test, with a working
        ' distance of 500. The assertions below compare against that value.
        TheProgram.Click(frm.tlbbuNew)
    End Sub

    Private Function LensNameOfRank(ByVal nRank As Integer) As String
        ' Solution rows follow the EXTR_ROWS leading rows, and the column enum counts from one,
        ' hence both offsets. Rank 1 reads row EXTR_ROWS and rank 3 reads row EXTR_ROWS + 2.
        Return TheProgram.RowTexts(frm.grdResNET, Systems.EXTR_ROWS + nRank - 1)(Systems.SysResCols.enSR_LensName - 1)
    End Function

    <Fact>
    Public Sub DefaultSpecificationListsRankedCatalogueLenses()
        Assert.Equal(500.0!, Requirements.ReqsGetSpecCongVal())
        Dim nGood As Integer = Ui.Run(Function() Systems.TotalSystemsGood())
        Assert.True(nGood > 0)
        ' The grid holds the leading rows plus one row per good system, which ties what is shown
        ' to the search count.
        Assert.Equal(Systems.EXTR_ROWS + nGood, Ui.Run(Function() frm.grdResNET.RowCount))
        Dim tNames As New List(Of String)
        For i As Short = 1 To Lenses.LensNos()
            tNames.Add(Trim(Lenses.LensGet(i).szName))
        Next
        Assert.Contains(Trim(LensNameOfRank(1)), tNames)
    End Sub

    <Fact>
    Public Sub NewWorkingDistanceReRunsTheSearch()
        ' The top solution's free working distance is read before the change, so the comparison
        ' below shows the search ran again.
        Dim szFreeWDBefore As String = TheProgram.RowTexts(frm.grdResNET, Systems.EXTR_ROWS)(Systems.SysResCols.enSR_FreeWD - 1)
        TheProgram.EnterText(frm.txtSpecCongVal, "150")
        Assert.Equal(150.0!, Requirements.ReqsGetSpecCongVal())
        Assert.NotEqual(szFreeWDBefore, TheProgram.RowTexts(frm.grdResNET, Systems.EXTR_ROWS)(Systems.SysResCols.enSR_FreeWD - 1))
    End Sub

    <Fact>
    Public Sub WorkingDistanceBelowFourMillimetresIsRefused()
        ' Post is used instead of Run because the refusal opens a modal message box. A blocking
        ' call would wait on it, while Post lets AnswerMessageBox close it.
        Ui.Post(Sub()
                    frm.txtSpecCongVal.Text = "2"
                    frm.txtSpecCongVal.GetType().GetMethod("OnLeave", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(frm.txtSpecCongVal, New Object() {EventArgs.Empty})
                End Sub)
        Assert.Contains("Value must be more than 4mm", Ui.AnswerMessageBox())
        ' The refused value leaves the previous 500 in the specification.
        Assert.Equal(500.0!, Ui.Run(Function() Requirements.ReqsGetSpecCongVal()))
    End Sub

    <Fact>
    Public Sub UndoRestoresTheLastChangeAndUndoAgainRedoesIt()
        TheProgram.EnterText(frm.txtSpecCongVal, "150")
        TheProgram.Click(frm.tlbbuUndo)
        Assert.Equal(500.0!, Requirements.ReqsGetSpecCongVal())
        ' A second Undo switches back to the changed value instead of going further back.
        TheProgram.Click(frm.tlbbuUndo)
        Assert.Equal(150.0!, Requirements.ReqsGetSpecCongVal())
    End Sub

    <Fact>
    Public Sub NewResetsTheSpecificationToItsDefaults()
        TheProgram.EnterText(frm.txtSpecCongVal, "150")
        TheProgram.Click(frm.tlbbuNew)
        Assert.Equal(500.0!, Requirements.ReqsGetSpecCongVal())
        ' New also rewrites the text box, with one decimal and the unit.
        Assert.Equal("500.0mm", Ui.Run(Function() frm.txtSpecCongVal.Text))
    End Sub

    <Fact>
    Public Sub RecallReadsBackTheSpecificationSavedInTheIni()
        TheProgram.EnterText(frm.txtSpecCongVal, "250")
        ' The INI is written with 250, then 150 is entered in memory. Recall must therefore read
        ' the file to give 250.
        Ui.Run(Sub() INICode.INIReqsSave())
        Assert.True(IO.File.Exists(IO.Path.Combine(TheProgram.AppFolder, "ValteLix.INI")))
        TheProgram.EnterText(frm.txtSpecCongVal, "150")
        TheProgram.Click(frm.tlbbuRecall)
        Assert.Equal(250.0!, Requirements.ReqsGetSpecCongVal())
    End Sub

    <Fact>
    Public Sub AdapterWithoutBodyDepthShowsTheWarningAndItsClickLeadsToTheDepthBox()
        ' The adapter at index 3 has no body depth. The zero length hides the results grid behind
        ' the warning picture until a depth is entered.
        Ui.Run(Sub() frm.lstLINOCameraAdapter.SelectedIndex = 3)
        Assert.Equal(0.0!, Requirements.GetCameraBodyCustLen())
        Assert.True(Ui.Run(Function() frm.pctMIDABEX_CBDMsg.Visible))
        Assert.False(Ui.Run(Function() frm.grdResNET.Visible))
        ' Clicking the warning moves focus to the custom depth box, and entering 40 there brings
        ' the grid back.
        TheProgram.Raise(frm.pctMIDABEX_CBDMsg, "OnClick")
        Assert.Same(frm.txtLINOCameraBodyCustVal, Ui.Run(Function() frm.ActiveControl))
        TheProgram.EnterText(frm.txtLINOCameraBodyCustVal, "40")
        Assert.True(Ui.Run(Function() frm.grdResNET.Visible))
    End Sub
End Class
