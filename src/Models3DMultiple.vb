Option Explicit On
Option Strict On
''' <summary>
''' Holds the local download folder and its backup folder for every model family. Both paths are
''' cached in module fields after the first lookup.
''' </summary>
Module Models3DMultiple

#Region "3DModels folder in Application folder"
    Private Const FILES3D_PC_FOLDER_NAME As String = "3DModels"
    Private Const FILES3D_PC_FOLDER_NAME_BACKUP As String = "_Backup"
    ' Folder Structure - consists of 3 folders:
    '   1. Standard. General component 3D models
    '   2. Mivanex. 3D models for Mivanex optics
    '   3. MagX. 3D models for MagX chassis
#End Region

    Public Enum enFile3DFamily
        f0_STANDARD = 0
        f1_MAGX = 1
        f2_MIVANEX = 2
    End Enum

#Region "3D Models Download"
    Public Structure Model3DInfo
        Public szPartName As String
        Public szPartDesc As String
        Public szFile As String ' Does not contain the .zip extension
        Public szTempSrcRemotePath As String
        Public Sub New(ByVal szPN As String, ByVal szPD As String, ByVal szF As String, ByVal szSRP As String)
            szPartName = szPN
            szPartDesc = szPD
            szFile = szF
            szTempSrcRemotePath = szSRP
        End Sub
    End Structure
#End Region

#Region "File Path"
    Private mszModels3DPath As String = ""
    Private mszModels3DBackupPath As String = ""
    Private Const REG_SECT_3DMODELS As String = "MV 3DModels"
    Private Const REG_KEY_3DMODELS_LOCAL_PATH As String = "Download Path Local"
#End Region

#Region "Dialog for Download"
    Public Sub Model3DDownloadDialog(ByVal szRemotePath As String, ByRef szLocalPath As String, ByVal file3DFamily As Models3DMultiple.enFile3DFamily, ByVal szExt As String,
                                   ByVal t3DModels() As Model3DInfo, ByVal szCaptExtra As String)
        Dim moForm As frmDownload = New frmDownload
        moForm.Display3D(szRemotePath, szLocalPath, file3DFamily, szExt, t3DModels, szCaptExtra)
    End Sub
#End Region

#Region "Backup files Creation and Deletion"
    ''' <summary>
    ''' Returns False if the backup folder could not be prepared. The error has already been
    ''' shown to the user by then.
    ''' </summary>
    Public Function Model3DDownloadFilePrep(ByVal file3DFamily As Models3DMultiple.enFile3DFamily) As Boolean
        ' Create the backup folder if it does not exist
        ' If backup folder does exist, then the FOLDER AND ITS FILES will be deleted to:
        '   i) Avoid stray unnecessary files
        '   ii) Avoid having the popup at end of download where the user is asked if he wants to
        '       download and replace newer files stored online, older files stored locally

        Return B_BackupFolderCreate(file3DFamily)

    End Function
    ''' <summary>
    ''' Moves the file rather than copying it, so the local folder no longer holds it
    ''' afterwards. A source file that does not exist is skipped silently. Errors are shown to
    ''' the user and never rethrown.
    ''' </summary>
    Public Sub Model3DFileBackup(ByVal szFileToBackup As String, ByVal file3DFamily As Models3DMultiple.enFile3DFamily)
        Dim szFileAndPathLocal As String = Model3DFilePathLocal()
        Dim szFileAndPathBackup As String = Model3DFilePathLocalBackup(file3DFamily)

        Dim szSourcePathFile As String = szFileAndPathLocal & szFileToBackup
        Dim szDestinPathFile As String = szFileAndPathBackup & szFileToBackup

        Try
            With My.Computer.FileSystem
                If .FileExists(szSourcePathFile) Then
                    If .FileExists(szDestinPathFile) Then
                        ' MoveFile throws if the destination already exists, so the previous
                        ' backup copy is removed first.
                        .DeleteFile(szDestinPathFile)
                    End If
                    .MoveFile(szSourcePathFile, szDestinPathFile)
                End If
            End With
        Catch ex As Exception
            MsgBox("Fail in File Backup: " & ex.Message & vbCrLf & vbCrLf)
        End Try
    End Sub
    Public Sub Model3DFolderBackupDelete(ByVal file3DFamily As Models3DMultiple.enFile3DFamily)

        Dim szFileAndPathBackup As String = Model3DFilePathLocalBackup(file3DFamily)
        ' Nothing is caught here, so a missing folder or a locked file raises to the caller.
        My.Computer.FileSystem.DeleteDirectory(szFileAndPathBackup, FileIO.DeleteDirectoryOption.DeleteAllContents)
    End Sub

#End Region

#Region "Remote and Local Folder Path files"
    Public Function Model3DFilePathRemoteStandard() As String

        Return Models3DSingle.WEB_URL_3D_MODELS_STANDARD

    End Function
    Public Function Model3DFilePathRemoteMivanex() As String

        Return Models3DSingle.WEB_URL_3D_MODELS_MIVANEX

    End Function
    Public Function Model3DFilePathRemoteMagX() As String

        Return Models3DSingle.WEB_URL_3D_MODELS_MAGX

    End Function

#End Region

#Region "Local models Path procedures"
    ''' <summary>
    ''' The path is normalised to end in "\" before it is saved. It is stored per user under the
    ''' application title, so the same title must be used when reading it back.
    ''' </summary>
    Public Sub Model3DFilePathLocalSetAsDefault(ByVal szPath As String)
        Dim szProductName As String = My.Application.Info.Title

        Model3DFilePathLocalSet(FolderCorrectEnd(szPath))
        SaveSetting(szProductName, REG_SECT_3DMODELS, REG_KEY_3DMODELS_LOCAL_PATH, Model3DFilePathLocal())
    End Sub
    Public Sub Model3DFilePathLocalSet(ByVal szPath As String)
        mszModels3DPath = FolderCorrectEnd(szPath)
    End Sub
    ''' <summary>
    ''' Reads the registry only while the cache is empty or blank. It falls back to the 3DModels
    ''' folder next to the executable. Once a path is set, the registry is not read again.
    ''' </summary>
    Public Function Model3DFilePathLocal() As String
        If mszModels3DPath.Trim = "" Then
            Dim szProductName As String = My.Application.Info.Title
            ' Check the registry for the saved Startup screen path
            mszModels3DPath = GetSetting(szProductName, REG_SECT_3DMODELS,
                                         REG_KEY_3DMODELS_LOCAL_PATH, Model3DFilePathLocalDefault())
        End If
        ' The result always ends in "\", so callers append a file name directly.
        Return FolderCorrectEnd(mszModels3DPath)
    End Function
    Public Function Model3DFilePathLocalDefault() As String
        Return FolderCorrectEnd(MyAppPath() & FILES3D_PC_FOLDER_NAME)
    End Function
    ''' <summary>
    ''' Trims the path and adds "\" only if it is missing, e.g. " C:\Models " becomes
    ''' "C:\Models\". An empty string becomes "\".
    ''' </summary>
    Public Function FolderCorrectEnd(ByVal szPath As String) As String
        Dim szPathLoc As String = szPath.Trim
        If Not Right(szPathLoc, 1).Equals("\") Then
            szPathLoc &= "\"
        End If
        Return szPathLoc
    End Function
    ''' <summary>
    ''' Computed once and cached. Later changes to the models path do not move the backup
    ''' folder. file3DFamily is not used, so all families share one backup folder. This reads
    ''' the cached field directly, so Model3DFilePathLocal must have run first to load it.
    ''' </summary>
    Private Function Model3DFilePathLocalBackup(ByVal file3DFamily As Models3DMultiple.enFile3DFamily) As String
        If mszModels3DBackupPath Is Nothing Then
            mszModels3DBackupPath = ""
        End If
        If mszModels3DBackupPath.Trim = "" Then
            ' Initialization the first time.
            Dim caSeparator() As Char = {"\"c}
            ' Removing the trailing "\" makes the suffix extend the folder name instead of
            ' creating a subfolder. For example, "C:\App\3DModels\" gives
            ' "C:\App\3DModels_Backup\".
            mszModels3DBackupPath = mszModels3DPath.TrimEnd(caSeparator)
            mszModels3DBackupPath = FolderCorrectEnd(mszModels3DBackupPath & FILES3D_PC_FOLDER_NAME_BACKUP)
        End If
        Return mszModels3DBackupPath
    End Function

#End Region

#Region "Prep for Download"
    ''' <summary>
    ''' Creates the local folder if it is missing. An existing backup folder is deleted and
    ''' recreated, so any files it held from an earlier run are lost.
    ''' </summary>
    Private Function B_BackupFolderCreate(ByVal file3DFamily As Models3DMultiple.enFile3DFamily) As Boolean
        '3D Models Backup Procedures

        ' Old files are copied to the backup folder, so the user can download or not later.

        ' First, the old backup folder or files are deleted 
        '        in order to keep the old files in the normal folder until the end.

        ' After from the download the new files are moved to the Normal folder,
        '        leaving the Backup folder empty.

        Dim szErrMsg As String = ""
        Dim szFileAndPathLocal As String = Model3DFilePathLocal()
        Dim szFileAndPathBackup As String = Model3DFilePathLocalBackup(file3DFamily)

        Try

            If Not My.Computer.FileSystem.DirectoryExists(szFileAndPathLocal) Then
                My.Computer.FileSystem.CreateDirectory(szFileAndPathLocal)
            End If
            If Not My.Computer.FileSystem.DirectoryExists(szFileAndPathBackup) Then
                My.Computer.FileSystem.CreateDirectory(szFileAndPathBackup)
                If My.Computer.FileSystem.DirectoryExists(szFileAndPathBackup) Then
                    ' Folder successfully created
                End If
            Else
                ' Deleting and recreating the folder is what empties it. The contents are not
                ' cleared file by file.
                My.Computer.FileSystem.DeleteDirectory(szFileAndPathBackup, FileIO.DeleteDirectoryOption.DeleteAllContents)

                My.Computer.FileSystem.CreateDirectory(szFileAndPathBackup)
                If My.Computer.FileSystem.DirectoryExists(szFileAndPathBackup) Then
                    ' Folder successfully created
                End If
            End If
        Catch ex As Exception
            MsgBox("Fail in Backup folder creation: " & ex.Message & vbCrLf & vbCrLf & szErrMsg)
            B_BackupFolderCreate = False
            Exit Function
        End Try

        B_BackupFolderCreate = True
    End Function
#End Region

    ''' <summary>
    ''' DirectoryPath normally has no trailing "\". A drive root does have one, hence the check.
    ''' </summary>
    Public Function MyAppPath() As String
        'Path for the Application
        Dim szPath As String = My.Application.Info.DirectoryPath

        If Right(szPath, 1) = "\" Then Return szPath

        MyAppPath = szPath & "\"
    End Function

End Module
