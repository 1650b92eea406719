' Downloads single 3D model zip files from a web server and keeps the chosen model format settings
' for the standard and chassis families. Remote URLs are built from constant folder segments plus
' the model name with ".zip" added, and a blank name yields "". Model3DDownloadOneFilez turns that
' "" into a message, and otherwise starts an asynchronous WebClient download into the local folder
' given by Models3DMultiple. The target file and outcome live in module fields that the progress
' and completion handlers read later. On failure the user may retry by opening the URL through the
' shell, and helpers build and select Model3DInfo lists for the multi-file dialog.
Option Explicit On
Option Strict On
Module Models3DSingle

#Region "Web Server Folders Path"
    Private Const SERVER_FOLDER_VALTELIX As String = "valtelix/"
    ''' <summary>
    ''' Each folder constant ends in "/" so plain concatenation builds nested URLs: the family URLs
    ''' are root, then the models folder, then the family folder, and the remote path functions in
    ''' Models3DMultiple return them as prefixes for file names.
    ''' </summary>
    Public Const WEB_SERVER_ROOT As String =
        "http://" & "downloads.example" & "/" & SERVER_FOLDER_VALTELIX

    Private Const SERVER_FOLDER_VERSION_INFO As String = "version_info/"
    Public Const WEB_URL_VERSION_INFO As String = WEB_SERVER_ROOT & SERVER_FOLDER_VERSION_INFO

    Private Const SERVER_FOLDER_3DMODELS As String = "models3d/"
    Private Const WEB_URL_3D_MODELS As String = WEB_SERVER_ROOT & SERVER_FOLDER_3DMODELS

    Public Const SERVER_FOLDER_3D_STANDARD As String = "standard/"
    Public Const SERVER_FOLDER_3D_MAGX As String = "magx/"
    Public Const SERVER_FOLDER_3D_MIVANEX As String = "mivanex/"
    Public Const WEB_URL_3D_MODELS_STANDARD As String = WEB_URL_3D_MODELS & SERVER_FOLDER_3D_STANDARD
    Public Const WEB_URL_3D_MODELS_MIVANEX As String = WEB_URL_3D_MODELS & SERVER_FOLDER_3D_MIVANEX
    Public Const WEB_URL_3D_MODELS_MAGX As String = WEB_URL_3D_MODELS & SERVER_FOLDER_3D_MAGX
#End Region

#Region "Open Components dir in Windows Explorer"
#End Region

    ''' <summary>
    ''' Stored as a plain Integer; 0 and 1 match the implicit values of the Model3DType members, and
    ''' Model3DTypeNameCurr casts it back to that enum.
    ''' </summary>
    Private mnModelType3D As Integer = 0 ' 0 Step, 1 Parasolid
    Public Enum Model3DType
        enM3D_Step
        enM3D_Parasolid
    End Enum

    Private mnModelType3DMagX As Integer = 0 ' 0 Step, 1 Parasolid

#Region "Single File Download and Tracking Variables"
    ''' <summary>
    ''' Shared between DownloadFileByWebClient and the two WebClient handlers, which run after it
    ''' returns, so these fields describe the most recently started download.
    ''' </summary>
    Private mszFile As String = ""
    Private mszPathFileRemote As String = ""
    Private mszPathFileLocal As String = ""
    Private mbFailedDownload As Boolean = False
    Private mnBytesInFile As Long = 0
#End Region

#Region "Download Folder Structure"

    ' Folder Structure - consists of 3 folders:
    '   1. Standard. General component 3D models
    '   2. Mivanex. 3D models for Mivanex optics
    '   3. MagX. 3D models for MagX chassis

#End Region

#Region "Single File Download"
    Public Sub Model3DDownloadOneFilez(ByVal szPathFileRemote As String, ByVal szPartType As String)
        ' The Model3DRemotePathFileFromName functions return "" for a blank model name, so this
        ' check is where a missing model reaches the user as a message instead of a failed
        ' request.
        If Trim(szPathFileRemote) = "" Then
            MsgBox("No 3D model file yet available for this " & szPartType, vbInformation)
            Exit Sub
        End If

        DownloadFileByWebClient(szPathFileRemote)
    End Sub
#End Region

#Region "3D Model Types"
    Public Function ModelType3D() As Integer
        Return mnModelType3D
    End Function
    ''' <summary>
    ''' No range check is made; any value other than 0 is later named "Parasolid".
    ''' </summary>
    Public Sub ModelType3DSet(ByVal nVal As Integer)

        mnModelType3D = nVal

    End Sub

    Public Function ModelType3DMagX() As Integer
        Return mnModelType3DMagX
    End Function
    Public Sub ModelType3DSetMagX(ByVal nVal As Integer)

        mnModelType3DMagX = nVal

    End Sub
#End Region

#Region "Remote Path and File"

    Public Function Model3DFileName(ByVal szModel As String) As String
        If Trim(szModel) = "" Then
            Return ""
        End If

        ' The test finds ".zip" anywhere in the name, so "lens" becomes "lens.zip" while
        ' "lens.zip" is returned unchanged.
        If szModel.Contains(".zip") Then
            Return szModel
        End If

        Return szModel & ".zip"

    End Function

    Public Function Model3DRemotePathFileFromNameStandard(ByVal szModel As String) As String
        If Trim(szModel) = "" Then
            Return ""
        End If
        Return Model3DFilePathRemoteStandard() & Model3DFileName(szModel)
    End Function
    Public Function Model3DRemotePathFileFromNameMivanex(ByVal szModel As String) As String
        If Trim(szModel) = "" Then
            Return ""
        End If
        Return Model3DFilePathRemoteMivanex() & Model3DFileName(szModel)
    End Function
    Public Function Model3DRemotePathFileFromNameMagX(ByVal szModel As String) As String
        If Trim(szModel) = "" Then
            Return ""
        End If
        Return Model3DFilePathRemoteMagX() & Model3DFileName(szModel)
    End Function

#End Region

#Region "3D Model Name and filename"
    Public Function Model3DTypeName(ByVal nType As Model3DType) As String

        ' Every value other than Step, including out-of-range ones, falls to Parasolid; for
        ' example, after ModelType3DSet(5), Model3DTypeNameCurr returns "Parasolid".
        Select Case nType
            Case Models3DSingle.Model3DType.enM3D_Step
                Return "Step"
            Case Else
                Return "Parasolid"
        End Select
    End Function
    Public Function Model3DTypeNameCurr() As String
        Return Model3DTypeName(CType(ModelType3D(), Model3DType))
    End Function
    Public Function Model3DTypeNameCurrMagX() As String
        Return Model3DTypeName(CType(ModelType3DMagX(), Model3DType))
    End Function

#End Region

    ''' <summary>
    ''' Returns a one-element array holding the first entry whose szFile matches; when none matches,
    ''' the element is a default Model3DInfo whose strings are Nothing.
    ''' </summary>
    Public Function Model3DGetSingle(ByVal t3DModels() As Models3DMultiple.Model3DInfo, ByVal szFile As String) As Models3DMultiple.Model3DInfo()

        Dim t3DModelsReturn(0) As Models3DMultiple.Model3DInfo

        Dim i As Integer
        For i = 0 To t3DModels.Length - 1
            If t3DModels(i).szFile = szFile Then
                t3DModelsReturn(0) = t3DModels(i)
                Return t3DModelsReturn
            End If
        Next i
        Return t3DModelsReturn
    End Function

    ''' <summary>
    ''' Adds a grid row's model to t3DModels, the list the download dialog offers, once per model
    ''' file: col3DModels keys the files already listed by name. A row without a model adds
    ''' nothing. t3DModels starts as one empty element, which the first model fills. szRemotePath
    ''' "" leaves the model to the dialog's own server folder.
    ''' </summary>
    Public Sub Model3DInfoAdd(ByRef t3DModels() As Models3DMultiple.Model3DInfo, ByVal col3DModels As Collection, ByVal szPartNos As String, ByVal szDesc As String, ByVal sz3DModel As String, ByVal szRemotePath As String)
        Dim nItem As Integer

        sz3DModel = Trim(sz3DModel)
        If sz3DModel = "" Then Exit Sub
        If col3DModels.Contains(sz3DModel) Then Exit Sub

        ' Count equals the next free index because each accepted model adds one key; after two
        ' models Count is 2, the array grows to three elements and the new model goes in slot 2.
        ' The first model uses slot 0 without resizing.
        nItem = col3DModels.Count
        If nItem > 0 Then
            ReDim Preserve t3DModels(nItem)
        End If
        t3DModels(nItem) = New Models3DMultiple.Model3DInfo(szPartNos, szDesc, sz3DModel, szRemotePath)
        ' The key is the trimmed model name; Collection keys compare without regard to case, so
        ' names differing only in case count as one model.
        col3DModels.Add(nItem, sz3DModel)
    End Sub

    Public Function getWebClientWithCredentials() As System.Net.WebClient

        Dim client As New Net.WebClient
        ' Default credentials let the request pass through a system proxy that requires the
        ' current Windows login.
        client.Proxy.Credentials = System.Net.CredentialCache.DefaultCredentials
        Return client

    End Function

    ''' <summary>
    ''' The local file name is the last segment after "/", e.g. ".../mivanex/lens.zip" gives
    ''' "lens.zip".
    ''' </summary>
    Private Function DownloadFileByWebClient(ByVal szPathFileRemote As String) As Boolean
        Dim caSeparator() As Char = {"/"c}
        Dim asFiles() As String = szPathFileRemote.Split(caSeparator)
        Dim szFile As String = asFiles(asFiles.Length - 1)

        Dim szPathLocal As String = Models3DMultiple.Model3DFilePathLocal()


        ' Resetting these before the asynchronous call keeps values from an earlier download out
        ' of the handlers for this one.
        mnBytesInFile = 0
        mszPathFileRemote = szPathFileRemote
        mszFile = szFile
        mszPathFileLocal = szPathLocal & szFile
        mbFailedDownload = False

        Dim client As Net.WebClient = getWebClientWithCredentials()

        AddHandler client.DownloadProgressChanged, AddressOf client_ProgressChanged
        AddHandler client.DownloadFileCompleted, AddressOf client_DownloadCompleted

        Dim uriFileRemote As New Uri(szPathFileRemote)
        Try
            If Not My.Computer.FileSystem.DirectoryExists(szPathLocal) Then
                My.Computer.FileSystem.CreateDirectory(szPathLocal)
            End If
            ' DownloadFileAsync returns at once; success or failure of the transfer itself is
            ' handled in client_DownloadCompleted, not here.
            client.DownloadFileAsync(uriFileRemote, mszPathFileLocal)
        Catch ex As Exception
            MsgBox("Unable to download " & szFile & vbCrLf & vbCrLf & ex.Message, vbExclamation, "Download Failed")
            DownloadFileByWebClient = False
            Exit Function
        End Try

    End Function

    Private Sub client_ProgressChanged(sender As Object, e As System.Net.DownloadProgressChangedEventArgs)
        Try
            ' Despite its name, bytesReceived holds the total expected size; WebClient reports -1
            ' when the server sends no length, so a non-positive total marks the download as
            ' failed.
            Dim bytesIn As Double = Double.Parse(e.BytesReceived.ToString)
            Dim bytesReceived As Double = Double.Parse(e.TotalBytesToReceive.ToString)
            ' Saved so client_DownloadCompleted can tell whether a known size ever arrived; it
            ' stays 0 if no progress event fired.
            mnBytesInFile = e.TotalBytesToReceive
            Dim percentage As Double

            If bytesReceived > 0 Then
                percentage = 100 * bytesIn / bytesReceived
            Else
                mbFailedDownload = True
            End If
        Catch ex As Exception

        End Try

    End Sub
    Private Sub client_DownloadCompleted(sender As Object, e As System.ComponentModel.AsyncCompletedEventArgs)
        ' An error or cancellation is folded into the same flag the progress handler sets.
        If e.Error IsNot Nothing OrElse e.Cancelled Then
            mbFailedDownload = True
        End If
        ' A set flag deletes the local file before offering the retry, while a zero size alone
        ' offers the retry but leaves the file in place. For example, a server that omits the
        ' length gives a total of -1, which sets the flag, so the file is deleted and the prompt
        ' shown.
        If mbFailedDownload Or mnBytesInFile <= 0 Then
            If mbFailedDownload Then
                System.IO.File.Delete(mszPathFileLocal)
            End If
            If MsgBox("Unable to download " & mszFile & vbCrLf & vbCrLf &
                      "Do you want to try alternative method", vbQuestion Or vbYesNo, "Download Failed") = MsgBoxResult.Yes Then
                DownloadFileByShell(mszPathFileRemote)
            End If
        Else
            MsgBox(mszFile & vbCrLf & vbCrLf &
                   "Downloaded to ..\3DModels folder in ValteLix.", vbInformation, "Download Success")
        End If

    End Sub

    Private Function DownloadFileByShell(ByVal szPathFileRemote As String) As Boolean
        Dim Ret As Long
        Dim hwnd As Integer
        hwnd = 0

        ' Opening the URL through the shell hands it to the system's default handler for that
        ' address, which then downloads outside this module; a result of 32 or less is treated as
        ' failure.
        Ret = ShellExecute(hwnd, "open", szPathFileRemote, "", "", 1)

        If Ret <= 32 Then
            MsgBox("unable to download " & szPathFileRemote, vbInformation)
        End If

    End Function

End Module
