Option Strict Off
Option Explicit On

Imports System
Imports System.Net
Imports System.IO

Module VersionCheck

    Private Const mszRemoteURI As String = "http://mediabase.lens-shop.example/valtelix/version_info/"
    Private Const mszVersionFile As String = "valtelix_versioninfo.txt" ' file listing most current version number of mv
    ''' <summary>
    ''' Page opened in the browser when the reply lists a version newer than the running one.
    ''' </summary>
    Private Const mszDownloadPage As String = "http://www.lensmaker.example/request-valtelix-software.html"


    Private mbFailedDownload As Boolean = False
    Private mnBytesInFile As Long = 0

    ''' <summary>
    ''' Returns as soon as the request starts; the outcome is shown later by
    ''' client_DownloadStringCompleted, so callers learn nothing from this call.
    ''' </summary>
    Public Sub CheckForNewerVersion()
        Dim szPathFileRemote As String
        szPathFileRemote = mszRemoteURI & mszVersionFile

        DownloadFileByWebClient(szPathFileRemote)
    End Sub

    Private Function DownloadFileByWebClient(ByVal szPathFileRemote As String) As Boolean
        mbFailedDownload = False

        Dim webClient As WebClient = Models3DSingle.getWebClientWithCredentials()

        ' Attached before the download starts so that its completion is reported to
        ' client_DownloadStringCompleted.
        AddHandler webClient.DownloadStringCompleted, AddressOf client_DownloadStringCompleted

        Dim uri As New System.Uri(szPathFileRemote)

        Try
            ' This Catch only sees errors raised while starting the request; failures during the
            ' transfer surface later, when the handler reads e.Result.
            webClient.DownloadStringAsync(uri)
        Catch ex As Exception
            MsgBox("Version Check: Unable to access version info at this time.", MsgBoxStyle.Information, "Update availability")
            DownloadFileByWebClient = False
        End Try

    End Function

    ''' <summary>
    ''' Returns True when szVerNew is the same as or older than szVerCurr. When both parse as
    ''' System.Version, e.g. 2.10 against 2.9, they compare numerically and give False here; if
    ''' either fails to parse, the two strings are compared as plain text instead.
    ''' </summary>
    Private Function IsVersionNotNewer(ByVal szVerNew As String, ByVal szVerCurr As String) As Boolean
        Dim vNew As System.Version = Nothing
        Dim vCurr As System.Version = Nothing
        If System.Version.TryParse(szVerNew, vNew) AndAlso System.Version.TryParse(szVerCurr, vCurr) Then
            Return vNew <= vCurr
        End If
        Return szVerNew <= szVerCurr
    End Function

    Private Sub client_DownloadStringCompleted(ByVal sender As Object, ByVal e As System.Net.DownloadStringCompletedEventArgs)
        Dim szPromptTitle As String

        szPromptTitle = "ValteLix update availability"

        Try
            ' Get the Webpage.
            Dim szContents As String = e.Result
            Dim aFileLines() As String
            Dim szApp As String, cApp As CSApplication, szVerCurr As String, szVerNew As String
            Dim szMsg As String, szMsg2 As String

            ' Expected content is a name, a colon and a version number; a reply without a colon
            ' makes aFileLines(1) throw, which the general Catch reports.
            aFileLines = szContents.Split(":")
            szApp = aFileLines(0)
            szVerNew = aFileLines(1).Trim()   ' Version number of newer version

            ' The name must match ignoring case and surrounding spaces, and the version may be at
            ' most ten characters long.
            If szApp.Trim().ToUpper <> "ValteLix".ToUpper Or Len(szVerNew) > 10 Then
                ' Access OK, but info is not like ValteLix verison info
                szMsg = "Unable to access version info at this time.  Try again later."
                szMsg = szMsg & vbCrLf & szVerNew
                MsgBox(szMsg, MsgBoxStyle.Information, szPromptTitle)
            Else
                ' Access OK, info like ValteLix verison info

                cApp = New CSApplication()
                ' The running version comes from a new CSApplication instance.
                szVerCurr = cApp.Version

                If IsVersionNotNewer(szVerNew, szVerCurr) Then
                    szMsg2 = "Congratulations!" & vbCrLf & vbCrLf & _
                             "You already have v" & szVerNew & " - the most recent version of ValteLix." & vbCrLf & vbCrLf & _
                             "Please do check again for updates every few months."
                    MsgBox(szMsg2, MsgBoxStyle.Information, szPromptTitle)
                Else
                    ' N.B. Code currently assumes that any differece from current version means newer 

                    szMsg2 = "ValteLix v" & szVerNew & " is now available for download." & vbCrLf & vbCrLf & _
                             "Do you want to see the relevant ValteLix web-page in your browser?"
                    If MsgBox(szMsg2, MsgBoxStyle.YesNo Or MsgBoxStyle.Question, szPromptTitle) = MsgBoxResult.Yes Then
                        ShellExecute(0, "open", mszDownloadPage, "", "", 1)
                    End If
                End If
            End If

        Catch ex As WebException

            Dim szResult As String
            Dim szMsg As String

            ' Both the full exception text and its message are searched, so any occurrence of 404
            ' in either selects the short not-found note.
            szResult = ex.ToString() & ex.Message
            szMsg = "Unable to access version info at this time.  Try again later."

            If InStr(szResult, "404") > 0 Then
                szMsg = szMsg & vbCrLf & vbCrLf & "[Server responce 404: file not found]"
            Else
                szMsg = szMsg & vbCrLf & vbCrLf & ex.ToString() & vbCrLf & ex.Message
            End If

            MsgBox(szMsg, MsgBoxStyle.Information, szPromptTitle)

        Catch ex As Exception
            Dim szResult As String
            Dim szMsg As String

            szResult = ex.ToString() & ex.Message
            szMsg = "Unable to access version info at this time.  Try again later."

            If InStr(szResult, "404") > 0 Then
                szMsg = szMsg & vbCrLf & vbCrLf & "[Server responce 404: file not found]"
            Else
                szMsg = szMsg & vbCrLf & vbCrLf & ex.ToString() & vbCrLf & ex.Message
            End If


            MsgBox(szMsg, MsgBoxStyle.Information, szPromptTitle)
        End Try
    End Sub
End Module
