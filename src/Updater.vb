Option Strict Off
Option Explicit On

Imports System
Imports System.Net
Imports System.IO
Imports System.Diagnostics

''' <summary>
''' Checks a remote update list for a newer build of the running application and, if the user
''' agrees, launches a separate updater program kept in the application folder. UpdatesCheckFor
''' downloads the list and hands it to chkFileGetContents, which splits each entry with splitLine
''' and uses compareVersions to judge whether the listed build is newer. Along the way it returns,
''' through a ByRef argument, the updater version the list advertises. UpdaterStart takes that
''' version, fetches the updater again when the local copy is missing or older, and starts it with a
''' command line describing the app. Download and launch errors are shown in message boxes and give
''' False.
''' </summary>
Module Updater

    ''' <summary>
    ''' Base address for both the update list and the updater; the URL joins below assume it ends
    ''' with a slash, and it is also passed to the updater.
    ''' </summary>
    Private Const mszRemoteURI As String = "https://www.vendor.example/valtelix_update/"
    Private Const mszUpdatesFile As String = "update.txt" ' file listing available updates
    ''' <summary>
    ''' Used as the local file name, as the remote file name, and as the entry name matched
    ''' case-insensitively in the update list.
    ''' </summary>
    Private Const mszUpdaterEXE = "ValteLixNeu.exe"
    Private Const COM_LINE_DIVIDER As String = "|||"

    ''' <summary>
    ''' Returns True once the updater process has started. szUpdaterVerNew is the version read from
    ''' the list; an empty value parses as 0, so any existing local updater is then kept.
    ''' </summary>
    Public Function UpdaterStart(ByRef cApp As CSApplication, ByRef szUpdaterVerNew As String) As Boolean
        Dim szURI_Updater As String, szPathFileLoc_Updater As String, szCom As String
        Dim szPathDirLoc As String
        Dim szMsgDldFail As String, szMsgRunFail As String
        Dim bDownload As Boolean

        ' cApp.Path is joined to the file name without a separator, so it must already end with
        ' one.
        szPathDirLoc = cApp.Path   ' the updater app must be located in the apps directory
        szPathFileLoc_Updater = szPathDirLoc & mszUpdaterEXE
        szURI_Updater = mszRemoteURI & mszUpdaterEXE

        Dim webClient As WebClient = getWebClientWithCredentials()

        szMsgDldFail = "Update aborted: could not download the Updater."
        szMsgRunFail = "Update aborted: Updater would not start."

        bDownload = False

        ' Dir returns an empty string when nothing matches, so a missing updater is always
        ' downloaded.
        If Dir(szPathFileLoc_Updater) = "" Then
            bDownload = True
        Else
            ' File exists, but check it's most recent version.
            If compareVersions(getFileVersion(szPathFileLoc_Updater), szUpdaterVerNew) < 0 Then
                deleteFile(szPathFileLoc_Updater)
                bDownload = True
            End If
        End If

        If bDownload Then

            Try
                webClient.DownloadFile(szURI_Updater, szPathFileLoc_Updater)  ' Download the Web resource and save it into the application folder.
            Catch err As Exception
                Dim szMsg As String = szMsgDldFail & vbCrLf & vbCrLf & "'" & err.Message & "'"
                MsgBox(szMsg, MsgBoxStyle.Critical, cApp.TitleVer & ": Update aborted")
                UpdaterStart = False
                Exit Function
            End Try
        End If

        szCom = cApp.GUID & COM_LINE_DIVIDER & cApp.Title() & COM_LINE_DIVIDER & cApp.VersionFull & "|||" & mszRemoteURI

        Try
            System.Diagnostics.Process.Start(szPathFileLoc_Updater, szCom)
        Catch err As Exception
            Dim szMsg As String = szMsgRunFail & vbCrLf & vbCrLf & "'" & err.Message & "'"
            MsgBox(szMsg, MsgBoxStyle.Critical, cApp.TitleVer & ": Update aborted")
            UpdaterStart = False
            Exit Function
        End Try

        UpdaterStart = True
    End Function

    ''' <summary>
    ''' Returns True only when the list names a newer build and the user presses OK; Cancel, an
    ''' up-to-date or unlisted app, or a download error give False. szUpdaterVerNew is set from the
    ''' list once its GUID matches.
    ''' </summary>
    Public Function UpdatesCheckFor(ByRef cApp As CSApplication, ByRef szUpdaterVerNew As String) As Boolean
        Dim webClient As WebClient = getWebClientWithCredentials()
        Dim szAppTitle As String, szAppTitleVer As String, szAppVerFull As String
        Dim szAppVerNew As String, szMsg As String
        Dim szSourceCode As String, szMsgFail As String

        szAppTitle = cApp.Title
        szAppTitleVer = cApp.TitleVer()
        szAppVerFull = cApp.VersionFull
        szAppVerNew = ""

        szMsg = ""
        szMsgFail = ""

        szMsgFail = "There was a problem accessing update information." & vbCrLf & _
                    "If you can, sort out the problem listed below or try again later."

        Try
            ' Get the Webpage.  
            szSourceCode = webClient.DownloadString(mszRemoteURI & mszUpdatesFile)

            ' chkFileGetContents shows its own message for each negative outcome, so only a True
            ' result needs the prompt here.
            If chkFileGetContents(szSourceCode, szAppTitle, szAppTitleVer, szAppVerFull, cApp.GUID, szMsg, szAppVerNew, szUpdaterVerNew) Then
                If MsgBox("Update description: '" & szMsg & "'" & vbCrLf & vbCrLf & "Do you want to start the update process now?" & vbCrLf & vbCrLf & "NB updating will stop & then restart " + szAppTitle + ".", MsgBoxStyle.OkCancel Or MsgBoxStyle.Question, szAppTitleVer & " update to " & szAppVerNew) = MsgBoxResult.Ok Then
                    UpdatesCheckFor = True
                Else
                    UpdatesCheckFor = False
                End If
            Else
                UpdatesCheckFor = False
            End If

        Catch err As Exception
            szMsg = szMsgFail & vbCrLf & vbCrLf & "'" & err.Message() & "'"
            MsgBox(szMsg, MsgBoxStyle.Critical, szAppTitleVer & ": Update check failed")
            UpdatesCheckFor = False
        End Try

    End Function

    ''' <summary>
    ''' The proxy authenticates with the current user's default credentials, so requests can pass an
    ''' authenticating proxy.
    ''' </summary>
    Private Function getWebClientWithCredentials() As WebClient
        Dim webClient As WebClient = New WebClient()
        Dim myCache As System.Net.CredentialCache

        webClient.Proxy.Credentials = myCache.DefaultCredentials
        getWebClientWithCredentials = webClient
    End Function

    Private Function getFileVersion(ByVal szFileName As String) As String
        Try
            getFileVersion = FileVersionInfo.GetVersionInfo(szFileName).FileVersion
        Catch ex As Exception
            getFileVersion = "0.0.0.0"
        End Try
    End Function

    Private Function compareVersions(ByVal szA As String, ByVal szB As String) As Integer
        Dim aA() As String = szA.Split("."c)
        Dim aB() As String = szB.Split("."c)
        Dim i As Integer, nA As Long, nB As Long
        For i = 0 To Math.Max(aA.Length, aB.Length) - 1
            nA = 0
            nB = 0
            If i < aA.Length Then Long.TryParse(aA(i).Trim(), nA)
            If i < aB.Length Then Long.TryParse(aB(i).Trim(), nB)
            If nA <> nB Then Return nA.CompareTo(nB)
        Next i
        Return 0
    End Function

    ''' <summary>
    ''' Shows a short message and returns False if deletion throws; UpdaterStart ignores the result
    ''' and attempts the download anyway.
    ''' </summary>
    Private Function deleteFile(ByVal szFileName As String) As Boolean
        Try
            IO.File.Delete(szFileName)
            deleteFile = True
        Catch ex As Exception
            MsgBox("could not delete")
            deleteFile = False
        End Try
    End Function

    Private Function chkFileGetContents(ByVal szContents As String, _
                                          ByVal szTitle As String, _
                                          ByVal szTitleVer As String, _
                                          ByVal szVerCurr As String, _
                                          ByVal szGUIDofApp As String, _
                                          ByRef szUpdateDesc As String, _
                                          ByRef szVerNew As String, _
                                          ByRef szUpdaterVerNew As String) As Boolean

        Dim i As Integer, imax As Integer
        Dim aFileLines() As String
        Dim szMsg As String, szMsg2 As String
        Dim szLineName As String, szLineVer As String, szLineCom As String
        Dim szFileCurr As String
        Dim bCurrFileIDFound As Boolean

        ' Dropping LF and splitting on CR accepts CRLF or bare CR endings; an LF-only file
        ' collapses to one line and reads as having no update.
        szContents = szContents.Replace(vbLf, "")
        aFileLines = szContents.Split(vbCr) ' new fileread

        imax = aFileLines.Length

        szMsg = "No update is currently listed for " & szTitle & "."
        szMsg2 = "You already have the latest version of " & szTitle & "."

        ' Fewer than three lines leaves no entries after the GUID and description.
        If imax < 3 OrElse (Not aFileLines(0).ToLower = szGUIDofApp.ToLower) Then
            MsgBox(szMsg, MsgBoxStyle.Information, szTitleVer & ": Update not available")
            chkFileGetContents = False
            Exit Function
        End If

        szUpdateDesc = aFileLines(1)

        szLineName = ""
        szLineVer = ""
        szLineCom = ""
        szFileCurr = szTitle & ".exe"
        bCurrFileIDFound = False
        ' Cleared so a list without an updater entry yields an empty version, which UpdaterStart
        ' treats as 0.
        szUpdaterVerNew = ""

        ' Repeated names are not rejected; the last matching line wins.
        For i = 2 To imax - 1
            splitLine(aFileLines(i), szLineName, szLineVer, szLineCom)

            If szLineName.ToLower = szFileCurr.ToLower Then
                bCurrFileIDFound = True
                szVerNew = szLineVer
            End If
            If szLineName.ToLower = mszUpdaterEXE.ToLower Then
                szUpdaterVerNew = szLineVer
            End If
        Next i

        If Not bCurrFileIDFound Then
            MsgBox(szMsg, MsgBoxStyle.Information, szTitleVer & ": Update not available")
            chkFileGetContents = False
            Exit Function
        End If

        If compareVersions(szVerNew, szVerCurr) <= 0 Then
            ' the file listed is the same as the one they have.
            MsgBox(szMsg2, MsgBoxStyle.Information, szTitleVer & " is current version.")
            chkFileGetContents = False
            Exit Function
        End If
        chkFileGetContents = True
    End Function

    Private Sub splitLine(ByVal szLine As String, ByRef szName As String, _
                          ByRef szVersion As String, ByRef szComment As String)
        Dim i As Integer
        Dim aSplit() As String
        Dim sz As String
        ' Make up to three substrings from the text. 
        ' fred;1.2.3.4 ' comments for this line
        szVersion = ""
        szComment = ""

        aSplit = Split(szLine, "'", 2)  ' Split but only once on ' 
        i = aSplit.Length
        If i > 1 Then
            szComment = aSplit(1).Trim()
        End If

        sz = aSplit(0)
        ' Only the text between the first and second semicolons becomes the version; anything
        ' after a second semicolon is dropped.
        aSplit = Split(sz, ";", , CompareMethod.Binary) ' Split on ; 
        i = aSplit.Length
        If i > 1 Then
            szVersion = aSplit(1).Trim()
        End If

        szName = aSplit(0).Trim()
    End Sub

End Module
