' Groups the application's small helper classes. CCommonDialog drives open, save and folder
' dialogs, most of them supplied by the caller, and hands the chosen path back through ByRef
' arguments. CDebugLog appends lines to a log file next to the executable. CFileMenu keeps a
' newest-first list of up to 12 files, mirrors it to INI keys, and mirrors it to the drop-down
' items of a toolbar split button. cPrinterAPI caches a printout font name and size in the
' settings store, and CSApplication reports title, version and path details, saves and restores
' form positions through INI keys, and logs and shows errors.
Option Strict On
Option Explicit On
Friend Class CCommonDialog

    ''' <summary>
    ''' The dialog instances come from the caller through SetDialogFileOpen, SetDialogFileSave and
    ''' SetDialogFolder; each must be set before the matching FileRead, FileSave or FolderBrowsez
    ''' call, because those methods use the field directly.
    ''' </summary>
    Private mCDlgOpen As OpenFileDialog
    Private mCDlgSave As SaveFileDialog
    Private mCDlgFolder As FolderBrowserDialog

    ''' <summary>
    ''' Full path and bare name of the last file chosen in FileSave.
    ''' </summary>
    Private mszFileNameSave As String
    Private mszFileTitleSave As String

    ''' <summary>
    ''' Full path and name of the last file chosen in FileRead; FileRead seeds the dialog with
    ''' mszFileNameRead so it reopens on the previous pick.
    ''' </summary>
    Private mszFileNameRead As String
    Private mszFileTitleRead As String
    Private mszFolderName As String

    Public Sub SetDialogFileSave(ByRef CDlg As Object)
        ' CType throws InvalidCastException if the object is not a SaveFileDialog, so a wrong
        ' control fails here rather than when the dialog is shown.
        mCDlgSave = CType(CDlg, System.Windows.Forms.SaveFileDialog)
    End Sub

    Public Sub SetDialogFileOpen(ByRef CDlg As Object)
        mCDlgOpen = CType(CDlg, System.Windows.Forms.OpenFileDialog)
    End Sub
    Public Sub SetDialogFolder(ByVal CDlg As Object)
        mCDlgFolder = CType(CDlg, System.Windows.Forms.FolderBrowserDialog)
    End Sub
    '------------------------------------------------------
    ' brings up standard browse dialog by file save method
    '------------------------------------------------------
    Public Function FolderBrowsez(ByRef szFolder As String) As Boolean

        With mCDlgFolder
            .Description = "current folder for 3D file downloads"
            .RootFolder = Environment.SpecialFolder.MyComputer
            .SelectedPath = szFolder
            .ShowNewFolderButton = True
            ' Resume Next lets an error from ShowDialog fall through to the Err.Number test below
            ' instead of propagating.
            On Error Resume Next
            ' Cancel or any other non-OK result returns False before Err is examined, so the
            ' Select below only runs after OK.
            If .ShowDialog() <> System.Windows.Forms.DialogResult.OK Then Return False
            Select Case Err.Number
                Case 0
                    ' szFolder is ByRef: the caller gets the new folder only on success, and
                    ' otherwise keeps the value that seeded SelectedPath.
                    szFolder = .SelectedPath
                    Return True

                ' Error 32755 returns False silently; any other error is shown in a message box
                ' first.
                Case 32755
                    On Error GoTo 0
                    Return False

                Case Else
                    MsgBox("File save error: " & Err.Description)
                    Return False

            End Select
        End With
    End Function

    '------------------------------------------------------
    ' brings up standard save dialog
    '------------------------------------------------------
    Public Function FileSave(ByRef szFilter As String, ByRef nFilterIndex As Short, ByRef szDefaultExt As String, ByRef szDialogTitle As String, ByRef szFilePath As String, ByRef szFileTitle As String) As Boolean

        With mCDlgSave
            ' The dialog is seeded from the caller's name and folder; on success the same ByRef
            ' arguments carry back the chosen name, folder and filter.
            .FileName = szFileTitle
            .Filter = szFilter
            .FilterIndex = nFilterIndex
            .DefaultExt = szDefaultExt
            .Title = szDialogTitle
            .CheckPathExists = True
            .CheckPathExists = True
            ' OverwritePrompt makes the dialog itself ask before an existing file is replaced, so
            ' callers need not check.
            .OverwritePrompt = True
            .InitialDirectory = szFilePath

            ' Display Save Dialog
            On Error Resume Next

            If .ShowDialog() <> System.Windows.Forms.DialogResult.OK Then Return False
            Select Case Err.Number
                Case 0
                    mszFileNameSave = .FileName
                    ' DirectoryInfo.Name yields the last path segment, which here is the file name
                    ' with its extension.
                    mszFileTitleSave = (New IO.DirectoryInfo(.FileName)).Name

                    szFileTitle = mszFileTitleSave
                    ' The folder is the full path minus the name's length, keeping the trailing
                    ' separator: for C:\data\a.txt (13 chars) and a.txt (5 chars), Left takes 8
                    ' chars and gives C:\data\.
                    szFilePath = Left(mszFileNameSave, Len(mszFileNameSave) - Len(mszFileTitleSave))
                    ' The chosen filter position is returned so the caller can pass it back in and
                    ' reopen on the same file type.
                    nFilterIndex = CShort(.FilterIndex)
                    Return True

                Case 32755
                    On Error GoTo 0
                    Return False

                Case Else
                    MsgBox("File save error: " & Err.Description)
                    Return False

            End Select
        End With
    End Function

    '------------------------------------------------------
    ' brings up standard open dialog basically hacked to allow bypass of file requirement
    '------------------------------------------------------
    Public Function FileReadForFolderOnly(ByRef szFolder As String) As Boolean

        ' A fresh dialog is created and disposed by Using, so this method needs no Set call and
        ' shares no state with FileRead.
        Using CDlg As New OpenFileDialog
            With CDlg
                ' The filter matches only *.none and all existence and name checks are off, so the
                ' dialog accepts the placeholder name in whatever folder the user has opened.
                .Filter = "foldersOnly|*.none"
                .CheckFileExists = False
                .CheckPathExists = False
                .ValidateNames = False
                .Title = "Open folder of choice - then click 'Open' button"
                .FileName = "OpenFldrPath"
                If .ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                    ' GetParent strips the placeholder: opening C:\data and clicking Open returns
                    ' C:\data\OpenFldrPath, whose parent is C:\data.
                    szFolder = IO.Directory.GetParent(.FileName).FullName
                    Return True
                Else
                    Return False
                End If
            End With
        End Using

    End Function

    '------------------------------------------------------
    ' brings up standard open dialog
    '------------------------------------------------------
    Public Function FileRead(ByRef szFilter As String, ByRef nFilterIndex As Short, ByRef szDefaultExt As String, ByRef szDialogTitle As String, ByRef szFilePath As String, ByRef szFileTitle As String) As Boolean

        With mCDlgOpen
            ' Seeding FileName with the previous pick reopens the dialog on it; the field is unset
            ' before the first successful read.
            .FileName = mszFileNameRead
            .Filter = szFilter
            .FilterIndex = nFilterIndex
            .DefaultExt = szDefaultExt
            .Title = szDialogTitle
            ' CheckFileExists makes the dialog refuse names that do not exist, so only an existing
            ' file can be accepted.
            .CheckFileExists = True
            .CheckPathExists = True
            .CheckPathExists = True
            .InitialDirectory = szFilePath

            ' Display Open Dialog
            On Error Resume Next
            If .ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                mszFileNameRead = .FileName
                mszFileTitleRead = (New IO.DirectoryInfo(.FileName)).Name

                szFileTitle = mszFileTitleRead
                ' Same split as in FileSave: the bare name's length is cut from the end of the
                ' full path, leaving the folder with its trailing separator.
                szFilePath = Left(mszFileNameRead, Len(mszFileNameRead) - Len(mszFileTitleRead))
                nFilterIndex = CShort(.FilterIndex)
                Return True
            Else
                Return False
            End If
        End With
    End Function
    ''' <summary>
    ''' Works by length, not by searching for the title text, so a folder name that contains the
    ''' title does not confuse it: C:\a\b.txt with b.txt gives C:\a\.
    ''' </summary>
    Private Function GetFilePath(ByRef szFileName As String, ByRef szFileTitle As String) As String
    'Returns path from given  full filename given its title
    'allows for possibility that filetitle contains same substring as filepath
    'as per bug 3.1.1

        Dim szPath As String

        ' Clearing Err first keeps an error left over from earlier code from being taken as a
        ' failure of Left.
        Err.Clear()
        On Error Resume Next
        ' If the title is longer than the full name, the length is negative, Left raises an error,
        ' and Case Else returns an empty string.
        szPath = Left(szFileName, Len(szFileName) - Len(szFileTitle))
        Select Case Err.Number
            Case 0
                GetFilePath = szPath

            Case Else
                GetFilePath = ""
        End Select
    End Function
End Class
'###########################################################
'
'   Version# 1.1.0
' - writes simple error log to file given file# and message
'
'   version history
' - 1.1.0: 3/25/14: updated version for valtelix 2014
'
'###########################################################

Friend Class CDebugLog
    ''' <summary>
    ''' The log sits in the application's directory; the constructor builds its full path once.
    ''' </summary>
    Private Const LOG_FILE As String = "Debug.Log"
    Private mszFilePath As String
    Private mobjWriter As System.IO.StreamWriter
    ''' <summary>
    ''' Dir returns an empty string for a missing file, so the delete is skipped on a first run.
    ''' Call this before LogStart or after LogStop, because the writer holds the file open.
    ''' </summary>
    Public Sub LogClear()
        If Dir(mszFilePath) <> "" Then Kill(mszFilePath)
    End Sub
    Public Sub LogStart()
        ' Append mode keeps earlier entries unless LogClear ran first; WriteToLog and LogStop need
        ' this call first, because mobjWriter is Nothing until then.
        mobjWriter = New System.IO.StreamWriter(mszFilePath, True)
    End Sub
    Public Sub WriteToLog(ByRef szMsg As String)
        Dim nf As Short

        nf = CShort(FreeFile())
        ' Lines are buffered by the StreamWriter and are sure to reach the disk only when LogStop
        ' flushes and closes it.
        mobjWriter.WriteLine(szMsg)
    End Sub
    Public Sub LogStop()
        ' After Close the writer cannot be reused, so LogStart must run again before any further
        ' WriteToLog.
        mobjWriter.Flush()
        mobjWriter.Close()
    End Sub
    Private Sub Class_Initialize_Renamed()
        mszFilePath = My.Application.Info.DirectoryPath
        ' A separator is added only when missing, so C:\App and C:\App\ both lead to
        ' C:\App\Debug.Log.
        If Right(mszFilePath, 1) <> "\" Then mszFilePath = mszFilePath & "\"
        mszFilePath = mszFilePath & LOG_FILE
    End Sub
    Public Sub New()
        MyBase.New()
        Class_Initialize_Renamed()
    End Sub

End Class
Public Class CFileMenu
    '----------------------------
    ' history: (in reverse date order)
    ' * ver 2.2.3: rev3: * updated for use with VPS file handling
    '----------------------------

    '####################  cFileMenu  ##########################

    Private mcolFiles As New Collection
    ''' <summary>
    ''' The Collection stores each path as both value and key, so a path appears at most once, and
    ''' index 1 is the newest. Entries persist as File1 to File12 in this INI section.
    ''' </summary>
    Private Const INI_SECT_FILES_NEW As String = "FilesInMenu"
    Private Const INI_SECT_KEY As String = "File"
    ''' <summary>
    ''' MAX_FILES bounds the collection, the INI keys written and the drop-down items MenuSetup
    ''' creates.
    ''' </summary>
    Private Const MAX_FILES As Integer = 12
    ''' <summary>
    ''' True while MenuSync rewrites item texts, so handlers can check DuringMenuChange and ignore
    ''' those updates.
    ''' </summary>
    Private mbDuringMenuChange As Boolean

    Public ReadOnly Property Count() As Integer
        Get
            Count = mcolFiles.Count
        End Get
    End Property

    Public Function DuringMenuChange() As Boolean

        DuringMenuChange = mbDuringMenuChange
    End Function

    Public Function GetFileTitle(ByVal nItem As Integer) As String
        On Error GoTo L0
        ' Collection indices are one-based; an index outside 1 to Count raises an error, jumps to
        ' L0 and returns an empty string.
        GetFileTitle = CStr(mcolFiles.Item(nItem))
        Exit Function
L0:
        GetFileTitle = ""
    End Function

    Public Sub AddFile(ByVal szFileTitle As String)
        On Error Resume Next
        ' Removing by key first drops any existing copy, so re-adding a file moves it to the top
        ' instead of raising a duplicate-key error; if the key is absent, Resume Next skips the
        ' error.
        mcolFiles.Remove(szFileTitle)
        If mcolFiles.Count = 0 Then
            mcolFiles.Add(szFileTitle, szFileTitle)
        Else
            ' Inserting before index 1 makes the file the newest; an empty collection needs a
            ' plain Add because Before must name an existing item.
            mcolFiles.Add(szFileTitle, szFileTitle, 1)
        End If
        If Count > MAX_FILES Then
            ' The last, oldest entries are dropped until 12 remain: with 12 files, adding a
            ' thirteenth removes index 13.
            Do While Count > MAX_FILES
                mcolFiles.Remove(Count)
            Loop
        End If

        ' Each change is written to the INI file at once, so the stored list matches the
        ' collection.
        SaveFilesToINI()
    End Sub

    Public Sub DelFile(ByVal szFileTitle As String)
        On Error Resume Next
        ' Removing an unknown path raises an error that Resume Next skips; the list is unchanged
        ' but is still rewritten.
        mcolFiles.Remove(szFileTitle)

        SaveFilesToINI()

        Exit Sub
    End Sub

    ''' <summary>
    ''' Reads File1 to File12 in order and skips blank keys and paths for which Dir returns nothing.
    ''' Entries are appended to what the collection already holds.
    ''' </summary>
    Public Sub GetFilesFromINI()
        'this does SIMILAR to MRU
        'however does check that files selection directory't exist 
        Dim nItem As Integer
        Dim szFile As String
        Dim szKeyItem As String
        'for enum convenience, files must be numbered  from 1
        On Error GoTo L0
        For nItem = 1 To MAX_FILES
            szKeyItem = INI_SECT_KEY & Format(nItem, "0")
            szFile = Trim(INICode.ReadFromINIString(INI_SECT_FILES_NEW, szKeyItem, ""))
            If szFile <> "" Then
                ' A path listed twice makes Add raise a duplicate-key error; L0 resumes at the
                ' next statement, so the copy is skipped and the loop goes on.
                If Dir(szFile) <> "" Then mcolFiles.Add(szFile, szFile)
            End If
        Next nItem
        Exit Sub
L0:
        Resume Next

    End Sub

    Public Sub SaveFilesToINI()

        Dim nItem As Integer
        Dim szFile As String
        Dim szKeyItem As String

        Dim nTempCount As Integer
        nTempCount = Count
        ' All 12 keys are written each time, with blanks past Count, so entries that left the list
        ' are cleared in the INI file rather than left behind.
        For nItem = 1 To MAX_FILES
            szKeyItem = INI_SECT_KEY & Format(nItem, "0")
            On Error Resume Next
            If nItem <= Count Then
                szFile = CStr(mcolFiles.Item(nItem))
            Else
                szFile = ""
            End If
            INICode.WriteToINIString(INI_SECT_FILES_NEW, szKeyItem, szFile)
        Next nItem

    End Sub

    ''' <summary>
    ''' Drop-down items are indexed from 0 and the collection from 1, so item n shows file n+1;
    ''' items past the file count are hidden and blanked.
    ''' </summary>
    Public Sub MenuSync(ByVal tlbsplOpen As ToolStripSplitButton)
        'sync menu entries with list of files in Collection object
        Dim nStart As Integer
        Dim nItem As Integer
        Dim nFiles As Integer
        nStart = 1

        ' Resume Next below means an error on one item cannot end the loop early, so the flag is
        ' cleared after the loop.
        mbDuringMenuChange = True
        nFiles = Count
        nItem = tlbsplOpen.DropDownItems.Count
        On Error Resume Next
        For nItem = 0 To CType(tlbsplOpen.DropDownItems.Count - 1, Integer)
            With CType(tlbsplOpen.DropDownItems(nItem), ToolStripItem)
                If nItem < nFiles Then
                    .Text = GetFileTitle(nItem + 1)
                    .Visible = True
                Else
                    .Visible = False
                    .Text = ""
                End If
            End With
        Next nItem
        mbDuringMenuChange = False

    End Sub

    Public Sub MenuSetup(ByVal tlbsplOpen As ToolStripSplitButton)
        'one drop-down entry per recent file slot; MenuSync then gives each its file and shows it
        Dim nItem As Integer
        Dim tsItem As ToolStripMenuItem

        ' Each call appends another 12 items and handlers, so calling it twice doubles the
        ' drop-down.
        For nItem = 1 To MAX_FILES
            tsItem = New ToolStripMenuItem
            ' A pick opens the file named by the entry's text (frmMain.tlbsplOpen_Click).
            AddHandler tsItem.Click, AddressOf frmMain.tlbsplOpen_Click
            tlbsplOpen.DropDownItems.Add(tsItem)
        Next nItem

    End Sub
End Class


    Friend Class cPrinterAPI

    '###########################################################
    '
    '   Version# 1.0.0
    ' - using win32 API functions to find and utilise printer
    '
    '   version history
    ' - 1.0.0: 7/30/10: mvscreen sourcecode moved here from another file and seperated (from cseapplication.vb)
    '###########################################################
    '  Print/PageSetup related variables
    Private mszFontName As String
    ''' <summary>
    ''' Cached font name and size; an empty name or a size of 0 means the value has not yet been
    ''' loaded from settings.
    ''' </summary>
    Private msFontSize As Single

    ''' <summary>
    ''' Section and key names used under the application title with GetSetting and SaveSetting,
    ''' which keep values in the registry.
    ''' </summary>
    Private Const REG_SECT_DRG As String = "ValteLixPrintout"
    Private Const REG_SECT_FONT_NAME As String = "MVFontName"
    Private Const REG_SECT_FONT_SIZE As String = "MVFontSize"

    Public Sub DocStart()
    End Sub
    Public Sub DocEndPage()

    End Sub
    Public Sub DocEnd()

    End Sub

    Public Function ISOFontNameGet() As String
        If mszFontName = "" Then
            ' Loads the stored name once, with Arial as the default, then serves the cached value.
            mszFontName = GetSetting(My.Application.Info.Title, REG_SECT_DRG, REG_SECT_FONT_NAME, "Arial")
        End If
        ISOFontNameGet = mszFontName

    End Function

    Public Sub ISOFontNameSet(ByRef szName As String)

        If Trim(mszFontName) <> "" Then
            mszFontName = szName
            SaveSetting(My.Application.Info.Title, REG_SECT_DRG, REG_SECT_FONT_NAME, mszFontName)
        End If

    End Sub

    Public Sub ISOFontSizeDefaults(ByRef sFontSizeMain As Single, ByRef sFontSizesFS() As Single)
        '   Get font sizes based on printer type:
        sFontSizeMain = 9 'printer_dpi topic a4 doubling up causes default size to g
    End Sub

    Public Function ISOFontSizeGet() As Single
        If msFontSize = 0 Then
            ' GetSetting returns text, and the default of 9 applies when nothing is stored; stored
            ' text that is not a number makes CSng throw.
            msFontSize = CSng(GetSetting(My.Application.Info.Title, REG_SECT_DRG, REG_SECT_FONT_SIZE, CStr(9)))
        End If
        ISOFontSizeGet = msFontSize
    End Function
    Public Sub ISOFontSizeSet(ByRef sSize As Single)
        ' A new size is stored only when a nonzero size is already cached, that is, after
        ' ISOFontSizeGet has run.
        If msFontSize = 0 Then Exit Sub
        msFontSize = sSize
        SaveSetting(My.Application.Info.Title, REG_SECT_DRG, REG_SECT_FONT_SIZE, CStr(msFontSize))
    End Sub


    Public Sub PrintText(ByRef sztext As String, ByRef sX As Single, ByRef sY As Single)
    End Sub
    Public Sub PrintTextIntoBox(ByRef sztext As String, ByRef sXLeft As Single, ByRef sYTop As Single, ByRef sXRight As Single, ByRef sYBot As Single)
    End Sub
    Public Sub PrintRect(ByRef sX1 As Single, ByRef sY1 As Single, ByRef sX2 As Single, ByRef sY2 As Single)
    End Sub

    Public Sub PrintBitMap(ByRef picSrc As PictureBox, ByRef sXTrg As Single, ByRef sXTrg2 As Single, ByRef sYTopTrg As Single, ByRef sSF As Single, ByRef nPrintMode As Short, ByRef sYHeightTrg As Single)
    End Sub
    Public Sub FontPrep(ByRef szFontName As String, ByRef sFontSize As Single, ByRef lFontWeight As Integer)

    End Sub

    Public Sub FontCleanup()
    End Sub

    Public Function PrinterSelect(ByRef cdlgToUse As Object, ByRef nCopies As Short) As Boolean
    End Function

    Public Function PrinterPageHeight() As Single
    End Function
    Public Function PrinterPageWidth() As Single
    End Function

End Class
Friend Class CSApplication
    '####################  cSApplication  ##########################
    '
    '   Version# 2.2.0
    ' -- App manipulates 3D drawing and user stuff:
    '     intended to take care of mainly 3D related functions
    '     eg get/set 3D obj dimensions
    '
    '   version history
    ' -- 3.1.0: 21/2/13: removed focal length list functions (all moved to flpair.cls)
    ' -- 2.1.0: 15/06/2000: 3D graphic now in mvscreen.frm (form 3d graphic),
    '      no need for mvapp.ocx tp be included with MV application setup
    '      changed lens Etcetera table to lensfile and querry table to camera table
    '----------------------------
    ' Get/set app details
    Public ReadOnly Property Author() As String
        Get
            Author = "Author: Dr Jane Doe - " & My.Application.Info.CompanyName
        End Get
    End Property

    Public ReadOnly Property Copyright() As String
        Get
            Copyright = "Copyright © " & My.Application.Info.Copyright & Microsoft.VisualBasic.Compatibility.VB6.Format(Now, " yyyy")
        End Get
    End Property

    Public ReadOnly Property Comment() As String
        Get
            Comment = My.Application.Info.Description
        End Get
    End Property

    Public ReadOnly Property Path() As String
        Get
            ' Returns the folder with a trailing backslash, so callers can append a file name
            ' directly.
            If Right(My.Application.Info.DirectoryPath, 1) = "\" Then
                Path = My.Application.Info.DirectoryPath
            Else
                Path = My.Application.Info.DirectoryPath & "\"
            End If
        End Get
    End Property

    Public ReadOnly Property Title() As String
        Get
            ' Falls back to the assembly name when the Title attribute is empty.
            If My.Application.Info.Title <> "" Then
                Title = My.Application.Info.Title
            Else
                Title = My.Application.Info.AssemblyName
            End If
        End Get
    End Property

    Public ReadOnly Property TitleVer() As String
        Get
            TitleVer = Title & " " & Version
        End Get
    End Property

    Public ReadOnly Property TitleVerShort() As String
        Get
            TitleVerShort = Title & " " & My.Application.Info.Version.Major & "." & My.Application.Info.Version.Minor
        End Get
    End Property

    Public ReadOnly Property VersionShort() As String
        Get
            VersionShort = My.Application.Info.Version.Major & "." & My.Application.Info.Version.Minor
        End Get
    End Property

    Public ReadOnly Property Version() As String
        Get
            Version = My.Application.Info.Version.Major & "." & My.Application.Info.Version.Minor & "." & My.Application.Info.Version.Build
        End Get
    End Property

    Public ReadOnly Property VersionFull() As String
        Get
            VersionFull = My.Application.Info.Version.Major & "." & My.Application.Info.Version.Minor & "." & My.Application.Info.Version.Build & "." & My.Application.Info.Version.Revision
        End Get
    End Property

    Public ReadOnly Property GUID() As String
        Get
            Dim programID As System.Guid

            ' Reads the first GuidAttribute on the assembly holding My.Application's type; if none
            ' is declared, indexing the empty result throws.
            programID = New System.Guid(CType(My.Application.GetType().Assembly.GetCustomAttributes(GetType(System.Runtime.InteropServices.GuidAttribute), False)(0), System.Runtime.InteropServices.GuidAttribute).Value)

            Return programID.ToString
        End Get
    End Property

    Public Function FormCaption() As String
    'returns summary of app details for toolbar
        FormCaption = Title & " " & Version & ": CCD Lens selector "
        ' When IsCustomised is true, the customer name from CustCompanyName is put in front of the
        ' caption.
        If IsCustomised() Then FormCaption = CustCompanyName() & " - " & FormCaption
    End Function
    '##################### Form Positioning  #################################
    Public Sub FormPosnSave(ByRef frm As Form, ByRef bMain As Boolean, ByVal nTabSelIndex As Integer)

        Dim szFormName As String

        With frm
            ' Each form gets its own INI section named WinPos_ plus its Name, so two forms with
            ' the same Name share one saved position.
            szFormName = "WinPos_" & .Name
            INICode.WriteToINIString(szFormName, "MVTop", CStr(.Top))
            INICode.WriteToINIString(szFormName, "MVLeft", CStr(.Left))
            ' The form's Height is stored under MVWidth and its Width under MVHeight; FormPosnGet
            ' reads them with the same pairing, so both methods must change together.
            INICode.WriteToINIString(szFormName, "MVWidth", CStr(.Height))
            INICode.WriteToINIString(szFormName, "MVHeight", CStr(.Width))
            ' Only the main form records its selected tab index.
            If bMain Then INICode.WriteToINIString(szFormName, "MVTab", CStr(nTabSelIndex))

        End With
    End Sub

    Public Sub FormPosnGet(ByRef frm As Form, Optional ByVal bIsDialog As Boolean = False)

        Dim szFormName As String
        Dim nTop As Integer
        Dim nLeft As Integer
        Dim nWidth As Integer
        Dim nHeight As Integer
        Dim nTabSelected As Short

        With frm

            szFormName = "WinPos_" & .Name
            nTop = INICode.ReadFromINIInt(szFormName, "MVTop")
            nLeft = INICode.ReadFromINIInt(szFormName, "MVLeft")
            ' nWidth holds the saved height and nHeight the saved width, matching the key pairing
            ' in FormPosnSave.
            nWidth = INICode.ReadFromINIInt(szFormName, "MVWidth")
            nHeight = INICode.ReadFromINIInt(szFormName, "MVHeight")
            'ensure work area  visible
            If nTop < 0 Then nTop = 0
            If nLeft < 0 Then nLeft = 0
            ' A saved size larger than the primary screen is cut to 90% of it: a stored height of
            ' 1500 on a 1080-high screen becomes 972.
            If nWidth > Screen.PrimaryScreen.Bounds.Height() Then nWidth = CInt(0.9 * Screen.PrimaryScreen.Bounds.Height())
            If nHeight > Screen.PrimaryScreen.Bounds.Width() Then nHeight = CInt(0.9 * Screen.PrimaryScreen.Bounds.Width())

            ' 0 means nothing is stored yet. The form then keeps its own size (at least its minimum), or a third of
            ' the screen, and is centred. For example, with no minimum on a 1080-high screen the
            ' height is 360 and the top is 360.
            If nWidth <= 0 Then
                If .MinimumSize.Height > 0 Then
                    nWidth = Math.Max(.MinimumSize.Height, .Height)
                Else
                    nWidth = CInt(Screen.PrimaryScreen.Bounds.Height() / 3.0#)
                End If
                nTop = CInt(Screen.PrimaryScreen.Bounds.Height() / 2.0# - nWidth / 2.0#)
            End If
            If nHeight <= 0 Then
                If .MinimumSize.Width > 0 Then
                    nHeight = Math.Max(.MinimumSize.Width, .Width)
                Else
                    nHeight = CInt(Screen.PrimaryScreen.Bounds.Width() / 3.0#)
                End If
                nLeft = CInt(Screen.PrimaryScreen.Bounds.Width() / 2.0# - nHeight / 2.0#)
            End If
            'Ensure not invisible -- if off screen, bring to bottom right of screen
            If nTop + nWidth > Screen.PrimaryScreen.Bounds.Height() Then
                ' The window's far edge is put on the screen edge: a top of 900 with a height of
                ' 400 on a 1080-high screen becomes 680.
                nTop = Screen.PrimaryScreen.Bounds.Height() - nWidth
            End If
            If nLeft + nHeight > Screen.PrimaryScreen.Bounds.Width() Then
                nLeft = Screen.PrimaryScreen.Bounds.Width() - nHeight
            End If

            ' Dialogs are only moved and keep their designed size; other forms get position and
            ' size in one SetBounds call.
            If Not bIsDialog Then
                .SetBounds(nLeft, nTop, nHeight, nWidth)
            Else
                .Left = nLeft
                .Top = nTop
            End If
            On Error Resume Next
            nTabSelected = CShort(INICode.ReadFromINIInt(szFormName, "MVTab"))
        End With
    End Sub

    ''' <summary>
    ''' Appends a timestamped entry to ERROR.LOG, echoes it to the debug output, then shows the user
    ''' message. The relative file name puts the log in the current working directory.
    ''' </summary>
    Public Sub ErrorDisplay(ByRef sUserMsg As String, ByRef sInternalMsg As String, ByRef iInternalCode As Short)
        Dim sFileNum As Short
        Dim sText As String

        ' FreeFile supplies an unused file number, and the file is closed before the message box,
        ' so it is not held open while the box is shown.
        sFileNum = CShort(FreeFile())
        FileOpen(sFileNum, "ERROR.LOG", OpenMode.Append)
        sText = Now & vbCrLf & sUserMsg
        sText = sText & vbCrLf & "  Error: [" & CStr(iInternalCode) & "]: " & sInternalMsg & vbCrLf
        PrintLine(sFileNum, sText)
        FileClose(sFileNum)
        System.Diagnostics.Debug.Print(sText)
        Call MsgBox(sUserMsg, MsgBoxStyle.Exclamation, Title)

    End Sub


End Class
