' A modal dialog that downloads a list of 3D model files one after another from a remote path into
' a local download folder, showing per-file and overall progress. Display3D stores the caller's
' inputs and shows the form, and the Load handler lists the parts and the folder. The Start button
' begins a chain: StartNextDownload launches one asynchronous download, and the completion handler
' calls it again, advancing the shared index mnFile until every item has been tried. Failures
' collect in mcolFailedFiles, and the last pass deletes their local files and writes a summary.
' mModel3DInfo, mszFileInList and mnBytesInFile describe the file in flight, so one download runs
' at a time.
Imports System.ComponentModel  '  obj browser for .NET
Imports System.Math  '  trig & statistics
Imports System.IO

Public Class frmDownload

    Private mbDuringLoad As Boolean = False
    Private m3DModels() As Model3DInfo
    Private mszRemotePath As String = ""
    Private mnfile3DFamily As enFile3DFamily
    Private mszFileExt As String
    Private mcolFailedFiles As New Collection
    Private mszCaptExtra As String = ""

    ''' <summary>
    ''' Fields are filled before ShowDialog because the Load handler reads them. The caption suffix
    ''' gets a leading space if it lacks one: "Set B" becomes " Set B", and an empty suffix becomes
    ''' a single space.
    ''' </summary>
    Friend Sub Display3D(ByVal szRemotePath As String, ByVal szLocalPath As String, _
      ByVal file3DFamily As enFile3DFamily, ByVal szFileExt As String, _
      ByVal t3DModels() As Model3DInfo, ByVal szCaptExtra As String)
        mbDuringLoad = True
        mszRemotePath = szRemotePath
        mnfile3DFamily = file3DFamily
        mszFileExt = szFileExt
        m3DModels = t3DModels
        mszCaptExtra = szCaptExtra
        If Microsoft.VisualBasic.Left(mszCaptExtra, 1) <> " " Then
            mszCaptExtra = " " & mszCaptExtra
        End If
        ' Blocks until the form is closed, so the caller resumes only after downloads finish or
        ' the user closes the dialog.
        Me.ShowDialog()
    End Sub

    ''' <summary>
    ''' Each part is listed as name, description and file name, separated by two spaces. m3DModels
    ''' must not be Nothing, since its Length is read here.
    ''' </summary>
    Private Sub ShowParts()
        Me.Text = Me.Text & mszCaptExtra
        Dim i As Integer
        Dim ub As Integer = m3DModels.Length - 1
        lst3DItems.Items.Clear()
        lstProblemFiles.Items.Clear()
        For i = 0 To ub
            lst3DItems.Items.Add(m3DModels(i).szPartName & _
                "  " & m3DModels(i).szPartDesc & "  " & m3DModels(i).szFile)
        Next i
    End Sub

    Private Sub ShowDownloadFolder()
        lblCurrDownloadFolder.Text = Model3DFilePathLocal()
    End Sub

    ''' <summary>
    ''' The folder dialog opens at the current download folder, and the new folder is saved and
    ''' shown only when the dialog reports success.
    ''' </summary>
    Private Sub ChangeDownloadFolder()
        Dim cdlg As New CCommonDialog
        Dim szNewDownloadFolder As String = Model3DFilePathLocal()
        If cdlg.FileReadForFolderOnly(szNewDownloadFolder) Then
            Model3DFilePathLocalSet(szNewDownloadFolder)
            ShowDownloadFolder()
        End If
    End Sub

    Private Sub ChangeDownloadFolderOld()
        Dim CS As New CSApplication
        Dim fbd = New FolderBrowserDialog
        With fbd
            .RootFolder = Environment.SpecialFolder.Desktop
            .SelectedPath = Model3DFilePathLocal()
            .Description = "Choose folder for downloading 3DModel files:"
            .ShowNewFolderButton = True
        End With
        SendKeys.Send("{TAB}{TAB}{RIGHT}")
        ' fancy trick to show new-folder button. see
        ' kbase.discovery.com, "How to show or hide the ¿New Folder¿ button in the FolderBrowserDialog Class control in Visual Basic.NET or in Visual Basic 2005" (ID Q319959, last reviewed  2/27/2007)
        If fbd.ShowDialog() = DialogResult.OK Then
            ' Only an OK result stores the chosen path and refreshes the label.
            Model3DFilePathLocalSet(fbd.SelectedPath)
            ShowDownloadFolder()
        End If
        fbd = Nothing
    End Sub

    '  ---------------------------------------------
    '          DOWNLOAD CODE
    '  ---------------------------------------------
    Private mnFile As Integer = -1
    ''' <summary>
    ''' mnFile starts at -1 so the first StartNextDownload call moves it to 0, which triggers the
    ''' one-time preparation below.
    ''' </summary>
    Private mnBytesInFile As Long = 0

    Private Function ItemCount() As Integer
        ItemCount = m3DModels.Length
    End Function

    Private Sub StartNextDownload()
        ' With an empty list nothing starts, and the summary and Close caption are never set.
        If ItemCount() = 0 Then Exit Sub
        mnFile += 1
        ' Preparation runs once per run. If it fails, no file is downloaded, and the Start button
        ' stays disabled.
        If mnFile = 0 Then
            If Not Model3DDownloadFilePrep(mnfile3DFamily) Then
                Exit Sub
            End If
            ' Maximum equals the item count because each completion or caught failure adds exactly
            ' one.
            prgFilesTotal.Maximum = ItemCount()
            prgFilesTotal.Value = 0
        End If

        If mnFile < ItemCount() Then
            Dim wc As System.Net.WebClient
            mnBytesInFile = 0
            ' These shared fields must be set before the async call, because the progress,
            ' completion and failure handlers read them.
            mModel3DInfo = m3DModels(mnFile)
            Dim szFileName As String = ""
            Dim nFile As Integer = mnFile
            szFileName = m3DModels(nFile).szFile & mszFileExt
            mszFileInList = szFileName & "  " & m3DModels(nFile).szPartDesc
            ' The existing local copy is backed up before it can be overwritten. The backup folder
            ' is removed at the end only when no file failed.
            Model3DFileBackup(szFileName, mnfile3DFamily)
            Dim szSrcPath As String
            ' A per-model remote path overrides the dialog's. For szFile "part1" and extension
            ' ".x", the source becomes that path followed by "part1.x".
            If mModel3DInfo.szTempSrcRemotePath <> "" Then
                szSrcPath = mModel3DInfo.szTempSrcRemotePath & szFileName
            Else
                szSrcPath = mszRemotePath & szFileName
            End If
            Dim szLocalPath As String = Model3DFilePathLocal() _
                & szFileName
            Dim nItem As Integer = mnFile
            lblCurrDownloadResults.Text = m3DModels(nItem).szPartName & _
                " " & vbTab & m3DModels(nItem).szPartDesc

            ' A new WebClient and its two handlers are set up for each file.
            wc = getWebClientWithCredentials()
            AddHandler wc.DownloadProgressChanged, _
                AddressOf client_ProgressChanged
            AddHandler wc.DownloadFileCompleted, _
                AddressOf client_DownloadCompleted
            ' If the Uri is malformed or the download cannot start, the file is recorded as
            ' failed, the total bar advances, and the next file starts right away by recursion.
            Try
                Dim uri As New Uri(szSrcPath)
                wc.DownloadFileAsync(uri, szLocalPath)
            Catch ex As Exception
                MsgBox(ex.ToString & vbCrLf & ex.Message)
                FailedDownload()
                prgFilesTotal.Value += 1
                StartNextDownload()
            End Try
        Else
            ' All items have been handled, so the bars are reset and the cancel button now reads
            ' Close.
            prgFileOneFrac.Value = 0
            prgFilesTotal.Value = 0
            comCancel.Text = "Close"

            '  delete any zero length files
            Dim nFilesPlanned As Integer = ItemCount()
            ' Collection indexes start at 1, hence the loop from 1 to Count.
            Dim nFilesFailed As Integer = mcolFailedFiles.Count
            If nFilesFailed > 0 Then
                Dim i As Integer = 0
                Dim ModelOneDesc As Model3DInfo
                For i = 1 To nFilesFailed
                    ModelOneDesc = CType(mcolFailedFiles(i), Model3DInfo)
                    '  could simply delete all failed files, but zero len files
                    '  should not be there to begin with
                    Dim szFileName As String = ModelOneDesc.szFile & mszFileExt
                    Dim szLocalPath As String = Model3DFilePathLocal() _
                        & szFileName
                    ' File.Delete does not raise an error when the file itself is absent, so
                    ' failures that never wrote a file pass through.
                    System.IO.File.Delete(szLocalPath)
                Next i
            End If

            ' A single-file run names the part. Longer runs report a count. Any exception from the
            ' labels or the backup cleanup is discarded.
            Try
                If nFilesPlanned = 1 Then
                    Dim szPart As String = m3DModels(0).szPartName
                    If nFilesFailed = 0 Then
                        lblCurrDownloadResults.Text = szPart & " downloaded"
                        Model3DFolderBackupDelete(mnfile3DFamily)
                    Else
                        lblCurrDownloadResults.Text = szPart _
                            & " not available/failed to download"
                    End If
                Else
                    Select Case nFilesFailed
                        Case 0
                            lblCurrDownloadResults.Text = "All files downloaded"
                            Model3DFolderBackupDelete(mnfile3DFamily)
                        Case 1
                            lblCurrDownloadResults.Text = _
                                "One file not available/failed to download"
                        Case Else
                            lblCurrDownloadResults.Text = CStr(nFilesFailed) & _
                                " files not available/failed to download"
                    End Select
                End If
            Catch ex As Exception
            End Try
        End If
    End Sub

    Dim mModel3DInfo As Model3DInfo
    ''' <summary>
    ''' Text shown in the problem list, also used as the key in mcolFailedFiles.
    ''' </summary>
    Private mszFileInList As String

    Private Sub client_ProgressChanged(ByVal sender As Object, _
        ByVal e As System.Net.DownloadProgressChangedEventArgs)

        ' Calculate download progress in percentage of this one file 
        Try
            ' The percentage is truncated to a whole number, so 1500 of 4000 bytes gives 37.5 and
            ' the bar shows 37.
            Dim dblFileReceived As Double = Double.Parse(e.BytesReceived.ToString())
            Dim dblFileTotal As Double = Double.Parse(e.TotalBytesToReceive.ToString())
            ' Remembered for the completion handler. An unknown size of -1 is kept as -1, which
            ' that handler does not treat as empty.
            mnBytesInFile = e.TotalBytesToReceive
            If dblFileTotal > 0 Then
                Dim dblPercentage As Double = 100 * dblFileReceived / dblFileTotal
                ' Show in UI thread and update progress only by full number 
                prgFileOneFrac.Value = Int32.Parse(Truncate(dblPercentage).ToString())
            ElseIf dblFileTotal = 0 Then
                ' A total of 0 is treated as failure; a negative total means the size is unknown.
                ' The Contains check in FailedDownload keeps repeated events from adding the file twice.
                FailedDownload()
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub client_DownloadCompleted(ByVal sender As Object, _
        ByVal e As System.ComponentModel.AsyncCompletedEventArgs)

        ' When no progress event arrived, mnBytesInFile is still 0 from the reset in
        ' StartNextDownload, so the file counts as failed.
        prgFilesTotal.Value += 1
        ' Holds the last reported total size, so a file reported as empty counts as failed, as
        ' does one whose download ended with an error.
        If mnBytesInFile = 0 OrElse e.Error IsNot Nothing Then
            FailedDownload()
        End If

        '  log/display results of this download, then continue with next
        StartNextDownload()

    End Sub

    ''' <summary>
    ''' Reveals the problem list on the first failure. The key check is needed because
    ''' Collection.Add raises an error on a duplicate key. Two models with the same file name and
    ''' description share one entry.
    ''' </summary>
    Private Sub FailedDownload()
        lstProblemFiles.Visible = True
        lblProblemFiles.Visible = True
        If Not mcolFailedFiles.Contains(mszFileInList) Then
            mcolFailedFiles.Add(mModel3DInfo, mszFileInList)
            lstProblemFiles.Items.Add(mszFileInList)
        End If
    End Sub

    '  ===========DOWNLOAD CODE

    Private Sub comStart_Click(ByVal sender As System.Object, _
            ByVal e As System.EventArgs) Handles comStart.Click
        ' Disabling Start keeps a second chain from running, since both would advance the same
        ' mnFile.
        comStart.Enabled = False
        lblCurrDownloadResults.Text = ""
        prgFileOneFrac.Value = 0
        prgFilesTotal.Value = 0
        StartNextDownload()

    End Sub

    Private Sub comCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles comCancel.Click
        Me.Close()
    End Sub

    Private Sub frmDownload_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ShowParts()
        ShowDownloadFolder()
        mbDuringLoad = False
    End Sub

    Private Sub butCurrFolder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butCurrFolder.Click
        ChangeDownloadFolder()
    End Sub
End Class
