''' <summary>
''' Loads camera records from every Camera*.csv file in one data folder into a module-level
''' collection keyed by camera key, and serves them by 1-based position to grids, combo boxes,
''' sensor-size lookups and datasheet viewers. The folder path is resolved lazily: an empty cached
''' path is filled from the registry, falling back to the application folder.
''' CameraFilePathCSVsSetAsDefault copies the CSVs and the camera_datasheets subfolder to a new
''' folder before storing that folder as the path. CameraDataRead must run before the query and
''' display routines, because they read the collection, the per-adaptor counts and the single-maker
''' and datasheet flags it fills. Grid columns are laid out and filled in the order of the
''' CameraDataCols enum.
''' </summary>
Module CameraData
    'module for camera data and decisions
#Region "declarations"
#Region "camera consts"
    'consts
    Public Const CAMERA_DATA_MANUAL As Integer = 0
    Private Const CAMERA_FILE As String = "Camera.csv"
    ''' <summary>
    ''' Only top-level files whose names start with "Camera" and end in .csv are read or moved; the
    ''' "Bkup_" copies made when moving do not match this pattern, so they are never reloaded or
    ''' copied again.
    ''' </summary>
    Private Const CAMERA_FILE_WILDCARD As String = "Camera*.csv"
    'sub-folder structure
    Private Const DIR_DATASHEET_NAME As String = "camera_datasheets"
    ''' <summary>
    ''' The trailing backslash lets the folder be appended straight to a path that already ends in a
    ''' separator, giving &lt;path&gt;camera_datasheets\.
    ''' </summary>
    Private Const DIR_DATASHEETS_FOLDER As String = DIR_DATASHEET_NAME & "\"
    'registry
    Private Const REG_SECT_CAMERA As String = "Camera"
    ''' <summary>
    ''' Value name under the Camera section of the application's settings, which are looked up by
    ''' My.Application.Info.Title both when read and when saved.
    ''' </summary>
    Private Const REG_KEY_CAMERA_PATH As String = "Data Path"
    'shell
#End Region
#End Region
#Region "Camera Path Finding"
    ''' <summary>
    ''' changes the camera csv path and copies over to the new loc all the csv files from the given path
    ''' </summary>
    ''' <param name="szCSVPathNew">desired path for csv's</param>
    Public Sub CameraFilePathCSVsSetAsDefault(ByVal szCSVPathNew As String)
        'current path
        Dim szCSVPathOld As String = CameraFilePathCSVs()
        'outerr
        Dim szOPMsg As String = "Unable to change Camera CSV's path"
        ' The error text is built before the new path is normalised, so it shows the path exactly
        ' as it was passed in.
        Dim szOPDescription As String = ""
        szOPDescription = szOPMsg & ": " & vbCrLf
        szOPDescription = szOPDescription & "Current path: " & szCSVPathOld & vbCrLf
        szOPDescription = szOPDescription & "Desired path: " & szCSVPathNew & vbCrLf & vbCrLf
        ' Normalised so it compares like the old path, which CameraFilePathCSVs already returns
        ' with a corrected end; String.Equals is case-sensitive, so paths that differ only in
        ' letter case count as different and the copy goes ahead.
        szCSVPathNew = FolderCorrectEnd(szCSVPathNew)
        'proceed if dirs differ
        If szCSVPathOld.Equals(szCSVPathNew) = True Then
            'same path & file; do nothing...
        Else
            ' Any failure in creating, copying or saving is reported in one message box; szOPMsg
            ' and szOPDescription are reassigned as the steps progress, so the box names the last
            ' stage reached, and steps already done are not undone.
            Try
                'use shortcut name
                With My.Computer.FileSystem
                    'if new DNE, create it
                    If Not (.DirectoryExists(szCSVPathNew)) Then
                        ' CreateDirectory also builds any missing parent folders, so a nested new
                        ' path works in one call.
                        .CreateDirectory(szCSVPathNew)
                    End If
                    'if exists (or created), copy camera files there
                    If (.DirectoryExists(szCSVPathNew)) Then
                        'data sheets subfolder - old and new
                        Dim szDSPathOld As String = szCSVPathOld & DIR_DATASHEETS_FOLDER
                        ' Both datasheet paths end in a separator because both CSV paths do.
                        Dim szDSPathNew As String = szCSVPathNew & DIR_DATASHEETS_FOLDER
                        ' CSV files are copied first; a file of the same name already in the new
                        ' folder is kept as a Bkup_ copy.
                        szOPMsg = "Unable to copy camera CSV file[s] to selected folder"
                        'copy files as new owners
                        CopyCameraFileCSVs(szCSVPathOld, szCSVPathNew)
                        'data sheet subfolder - current ones kept in an updated new name
                        Dim szDSPathBkup As String = BkupFolderName(szCSVPathNew)
                        'copy existing to new
                        szOPMsg = "Unable to copy camera datasheet file[s] to selected sub folder"
                        ' Before the old datasheets overwrite the new folder, any datasheet folder
                        ' already there is copied to a numbered Bkup folder; BkupFolderName
                        ' returns the unchanged datasheet path when none exists, and then the
                        ' equality test skips that copy.
                        szOPDescription = szOPMsg & ": " & vbCrLf
                        szOPDescription = szOPDescription & "Current path: " & szDSPathOld & vbCrLf
                        szOPDescription = szOPDescription & "Desired path: " & szDSPathNew & vbCrLf & vbCrLf
                        If Not szDSPathBkup.Equals(szDSPathNew) Then .CopyDirectory(szDSPathNew, szDSPathBkup, True)
                        ' Datasheets are copied only when the old path has a datasheet subfolder.
                        If .DirectoryExists(szDSPathOld) Then .CopyDirectory(szDSPathOld, szDSPathNew, True)
                        'finally, update path
                        CameraFilePathCSVsSet(szCSVPathNew)
                        'save the new-ish path to the registry
                        Dim szApp As String = My.Application.Info.Title
                        ' CameraFilePathCSVs now returns the path just cached without rereading
                        ' the registry, so the saved value matches the one in memory.
                        SaveSetting(szApp, REG_SECT_CAMERA, REG_KEY_CAMERA_PATH, CameraFilePathCSVs())
                    End If
                End With
                'pass back an outerror, as required
            Catch ex As Exception
                ' Only a message is shown; the path stays as it was if the failure came before
                ' CameraFilePathCSVsSet.
                MsgBox(szOPDescription & "Error details: " & ex.Message, MsgBoxStyle.Exclamation, _
                       szOPMsg)
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Picks an unused folder name for keeping the datasheets already in the new location, and
    ''' creates that folder when one is needed. Example: if camera_datasheets\ and
    ''' Bkup1camera_datasheets both exist, the loop tries Bkup1, then Bkup2, and creates and returns
    ''' &lt;path&gt;Bkup2camera_datasheets. With no camera_datasheets\ folder the loop never runs,
    ''' nothing is created and the plain datasheet path comes back.
    ''' </summary>
    Private Function BkupFolderName(ByVal szCSVPathNew As String) As String
        'add a Bkup folder to hold current data sheets (if any), then pass cam data sheets to new homes
        Dim szDSPathNew As String = szCSVPathNew & DIR_DATASHEETS_FOLDER
        Dim nFolders As Integer
        Dim bDone As Boolean = False
        'create stuff
        With My.Computer.FileSystem
            ' The first test is on the datasheets folder itself; later tests check each numbered
            ' candidate until an unused name turns up.
            Do While .DirectoryExists(szDSPathNew)
                nFolders = nFolders + 1
                ' The candidate has no trailing separator, unlike DIR_DATASHEETS_FOLDER.
                Dim szFolder As String = "Bkup" & Format(nFolders, "0") & DIR_DATASHEET_NAME
                szDSPathNew = szCSVPathNew & szFolder
                ' Records that a backup name was chosen, so the folder gets created after the
                ' loop.
                bDone = True
            Loop
            'create needed dir
            If (bDone) Then .CreateDirectory(szDSPathNew)
        End With

        'pass back path
        BkupFolderName = szDSPathNew
    End Function
    ''' <summary>
    ''' Copies every top-level Camera*.csv from the old folder into the new one, overwriting. Both
    ''' paths must end in a separator, since file names are appended to them directly. A same-named
    ''' file already in the new folder is first renamed to Bkup_&lt;name&gt;, replacing any earlier
    ''' Bkup_ copy, so only the most recently displaced version survives.
    ''' </summary>
    Private Sub CopyCameraFileCSVs(ByVal szCSVPathOld As String, ByVal szCSVPathNew As String)
        'copy over all camera files
        Dim szCamFile As String = ""
        With My.Computer.FileSystem
            For Each szFile As String In .GetFiles(szCSVPathOld, FileIO.SearchOption.SearchTopLevelOnly, CAMERA_FILE_WILDCARD)
                ' GetFiles returns full paths; only the bare name is kept so it can be joined to
                ' both folders.
                szCamFile = .GetName(szFile)
                Dim szOldCam As String = szCSVPathOld & szCamFile
                Dim szNewCam As String = szCSVPathNew & szCamFile
                If (.FileExists(szNewCam)) Then
                    Dim szBkupCam As String = "Bkup_" & szCamFile
                    Dim szBkupPathCam As String = szCSVPathNew & szBkupCam

                    ' RenameFile fails when the target name already exists, so the older backup is
                    ' deleted first.
                    If (.FileExists(szBkupPathCam)) Then
                        .DeleteFile(szBkupPathCam)
                    End If
                    'we are relying on the bkup folder to hold the full copy of the file
                    .RenameFile(szNewCam, szBkupCam)
                End If

                .CopyFile(szOldCam, szNewCam, True)
            Next
        End With
    End Sub
    ''' <summary>
    ''' sets csv camera path for current solution
    ''' </summary>
    ''' <param name="szPath"></param>
    Public Sub CameraFilePathCSVsSet(ByVal szPath As String)
        ' Stored with a corrected end; any non-blank value stops CameraFilePathCSVs from reading
        ' the registry.
        mszCameraFilesPath = FolderCorrectEnd(szPath)
    End Sub
    ''' <summary>
    ''' gets camera csv path with input+output folder name
    ''' </summary>
    ''' <returns></returns>
    Public Function CameraFilePathCSVs() As String
        'use registry if avail
        If mszCameraFilesPath.Trim = "" Then
            'reset from Registry
            Dim szApp As String = My.Application.Info.Title
            ' Only an empty or all-blank cache triggers this read; the default applies when no
            ' registry value has been saved, and the result is cached for later calls.
            mszCameraFilesPath = GetSetting(szApp, REG_SECT_CAMERA, REG_KEY_CAMERA_PATH, CameraFilePathCSVsDefault)
        End If

        Return FolderCorrectEnd(mszCameraFilesPath)
    End Function
    ''' <summary>
    ''' camera path for all data (input + output and default csv input path)
    ''' </summary>
    ''' <returns></returns>
    Public Function CameraFilePathCSVsDefault() As String
        ' Used as the GetSetting default, so until a path is saved the CSVs are looked for in the
        ' application folder.
        Return FolderCorrectEnd(MyAppPath)
    End Function
    ''' <summary>
    ''' gets camera pdf location with input+output folder name
    ''' </summary>
    ''' <returns></returns>
    Public Function CameraFilesPathDataSheets() As String
        ' Relies on CameraFilePathCSVs ending in a separator; for example C:\Cams\ gives
        ' C:\Cams\camera_datasheets\.
        Return CameraFilePathCSVs() & DIR_DATASHEETS_FOLDER
    End Function
    ''' <summary>
    ''' Shows a camera's datasheet in the given browser control and returns the outcome: an empty
    ''' string when the position is outside 1..TotalCameras or the camera names no datasheet, the
    ''' full path when the file exists and is shown, and "missed - no pdf" when it does not exist.
    ''' </summary>
    Public Function CameraPDFPreview(ByVal nPart As Integer, _
                                     ByVal browserToUse As WebBrowser) As String
        Dim app As New CSApplication
        CameraPDFPreview = ""
        Dim szPDFPath As String
        Dim szPDFpart As String
        Dim szWholePath As String
        ' Camera positions are 1-based, matching the Collection.
        If nPart <= TotalCameras() And nPart >= 1 Then
            Dim oCam As Camera
            oCam = GetCamera(nPart)
            szPDFPath = CameraFilesPathDataSheets()
            szPDFpart = oCam.DataSheet
            szWholePath = szPDFPath & szPDFpart
            oCam = Nothing
            'exit if no part number
            If Trim(szPDFpart) = "" Then Exit Function
            'exist?
            If Dir$(szWholePath, FileAttribute.Normal) <> "" Then
                ' The browser is made visible only when a file is found; otherwise its visibility
                ' is left as it was.
                browserToUse.Navigate(szWholePath)
                browserToUse.Visible = True
                CameraPDFPreview = szWholePath
            Else
                CameraPDFPreview = "missed - no pdf"
            End If
        End If
    End Function
    ''' <summary>
    ''' Opens a camera's datasheet in whatever program the shell associates with the file, for a
    ''' position in 1..TotalCameras; other positions do nothing. A blank datasheet name or a file
    ''' missing from the datasheet folder produces a message naming the camera and the folder.
    ''' </summary>
    Public Sub CameraPDFLoad(ByVal nPart As Integer)
        Dim app As New CSApplication
        If nPart <= TotalCameras() And nPart >= 1 Then
            Dim oCam As Camera
            oCam = GetCamera(nPart)
            Dim szPDFPath As String = CameraFilesPathDataSheets()
            Dim szWholePath As String = szPDFPath & Trim(oCam.DataSheet)
            ' AndAlso skips the file test when the datasheet name is blank, since the path would
            ' then be just the folder.
            If Trim(oCam.DataSheet) <> "" AndAlso Dir$(szWholePath, FileAttribute.Normal) <> "" Then
                Dim lRet As Integer
                ' Uses the "open" verb with show command 1, a normal window; ShellExecute returns
                ' a value above 32 on success, so 32 or less is reported as a failure.
                lRet = ShellExecute(0, "open", szWholePath, "", "", _
                                1)
                If lRet <= 32 Then _
                    MsgBox("unable to load " & oCam.DataSheet & _
                           " from " & szPDFPath, vbInformation)

            Else
                MsgBox("PDF for Camera " & oCam.CameraName & _
                       " is not in folder " & szPDFPath, vbInformation)
            End If
            oCam = Nothing
        End If
    End Sub
#End Region
#Region "camera retriev"
    ''' <summary>
    ''' nCamera is a 1-based position in the collection, not a key; an out-of-range value makes
    ''' Collection.Item throw.
    ''' </summary>
    Public Function GetCamera(ByVal nCamera As Integer) As Camera
        Return DirectCast(mColCameras.Item(nCamera), Camera)
    End Function
    ''' <summary>
    ''' Returns half of one image dimension for the camera at a 1-based position. Area sensors use
    ''' the requested dimension; line sensors ignore it and always give the half width.
    ''' </summary>
    Public Function GetSensorSizeCamera(ByVal lCamera As Long, _
                                       ByVal bLineSensor As Boolean, ByVal nReqsGetSpecObjSizeDim As Short) As Single
        Dim oCam As Camera
        oCam = DirectCast(mColCameras.Item(lCamera), Camera)
        If Not bLineSensor Then
            GetSensorSizeCamera = oCam.ImageDimHalf(CType(nReqsGetSpecObjSizeDim, ValteLixConsts.SpecObjSizeDim))
        Else
            GetSensorSizeCamera = oCam.ImageDimHalf(ValteLixConsts.SpecObjSizeDim.enSOS_width)
        End If
    End Function
#End Region
#Region "camera data"
    ''' <summary>
    ''' True only while every loaded camera shares one maker, compared trimmed and upper-cased;
    ''' false before any camera has been loaded.
    ''' </summary>
    Public Function CameraMakerIsUnique() As Boolean
        Return mbSingleMaker
    End Function
    ''' <summary>
    ''' The first loaded camera's maker, trimmed and upper-cased; meaningful only while
    ''' CameraMakerIsUnique is true.
    ''' </summary>
    Public Function CameraMakerUniqueName() As String
        Return mszMakerOne
    End Function
    ''' <summary>
    ''' Loads every top-level Camera*.csv in the camera folder into the collection, then marks the
    ''' data as checked. One file number is taken once and reused, because each file is closed
    ''' before the next one is opened. The collection is not cleared, so a repeated call adds only
    ''' cameras whose keys are not yet present. mbHasDataSheets is passed by reference and ends true
    ''' if any accepted camera has a datasheet.
    ''' </summary>
    Public Sub CameraDataRead()
        'current varis
        Dim nFreeFile As Short = FreeFile()
        'currnet camera app data path
        Dim szAppPath As String = CameraFilePathCSVs()
        If (Right(szAppPath, 1) <> "\") Then szAppPath = szAppPath & "\"
        ' Files are read in the order GetFiles returns them, and that order decides which copy of
        ' a duplicate key is kept.
        For Each szCamFile As String In My.Computer.FileSystem.GetFiles(szAppPath, FileIO.SearchOption.SearchTopLevelOnly, CAMERA_FILE_WILDCARD)
            CameraDataReadFileOne(szCamFile, nFreeFile, mbHasDataSheets)
        Next

        mbDataCheckedFor = True
    End Sub
    ''' <summary>
    ''' szAppPath is the full path of one CSV file. The file starts with a title field and a date
    ''' that is handed to every Camera.ReadData call. The rest of that first line is skipped, and
    ''' each later ReadData call consumes one camera record until end of file.
    ''' </summary>
    Private Sub CameraDataReadFileOne(ByVal szAppPath As String, _
                                      ByVal nFreeFile As Short, _
                                      ByRef bDataSheets As Boolean)
        Dim nDims As Integer
        'current varis
        Dim szAppTitle As String = ""
        Dim dPCVersion As Date
        Dim szLine As String = ""
        Dim nCameraAdapter As Integer

        'read each type into current coll
        'from 'Maker'; check file exists
        If Dir(szAppPath, FileAttribute.Normal) <> "" Then
            'open camera file and read the first items (for this, in file, all same)
            FileOpen(nFreeFile, szAppPath, OpenMode.Input)
            Try
            Input(nFreeFile, szAppTitle)
            Input(nFreeFile, dPCVersion)
            ' Discards whatever remains of the header line, so the loop starts at the first camera
            ' record.
            szLine = LineInput(nFreeFile)
            'read a camera app's data type
            Do While (Not EOF(nFreeFile))
                'ouput this camera to the Collection of camera data types
                Dim oCam As New Camera
                ' A record for which ReadData returns False is dropped and changes no counts or
                ' flags.
                If oCam.ReadData(dPCVersion, nFreeFile) Then
                    'ok
                    ' Keys stay unique: a camera key already loaded, from this or an earlier file,
                    ' is skipped, and the first one read is kept.
                    If Not mColCameras.Contains(oCam.CameraKey) Then
                        ' The adaptor number indexes the count array directly, so it must lie in
                        ' 0..7, the bounds of mnCamerasForCA.
                        mnCamerasForCA(oCam.CameraAdaptor) = mnCamerasForCA(oCam.CameraAdaptor) + 1
                        ' Once any accepted camera has a datasheet, the flag stays true.
                        bDataSheets = bDataSheets Or oCam.HasDataSheet
                        mColCameras.Add(oCam, oCam.CameraKey)
                        'single maker?
                        If TotalCameras() = 1 Then
                            ' TotalCameras is 1 only right after the very first camera, across all
                            ' files, is added; that camera sets the reference maker.
                            mszMakerOne = Trim(UCase(oCam.Maker))
                            mbSingleMaker = True
                        ElseIf mbSingleMaker Then
                            'check
                            If Trim(UCase(oCam.Maker)) <> mszMakerOne Then
                                ' After a different maker is seen the flag stays false, because
                                ' the ElseIf is skipped from then on. For example, makers "X1", "
                                ' x1 " and "Y2" leave it true after two cameras and false after
                                ' the third.
                                mbSingleMaker = False
                            End If
                        End If
                        nDims = nDims + 1
                    End If
                Else
                End If
            Loop
            Finally
            'no errors/fails
            Dim lFileNos(0) As Integer
            ' The Finally closes the file even when a read throws, so the shared file number is
            ' free for the next file; the exception still passes on to CameraDataRead's caller.
            lFileNos(0) = nFreeFile
            FileClose(lFileNos)
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Returns the 1-based position of a camera whose CameraKey equals the part number followed
    ''' directly by the adaptor text, or 0 when none matches. For example, part "P-100" with adaptor
    ''' "3" looks for key "P-1003". With several matches, the first one whose CameraAdaptor equals
    ''' the adaptor text wins, and 0 is returned if none does.
    ''' </summary>
    Public Function CameraForPartNos(ByVal szCD_PartNos As String, _
                                ByVal szCD_Adaptor As String) As Integer
        Dim colCams As New Collection
        Dim n As Integer
        Dim nCameras As Integer = CInt(TotalCameras())
        For n = 1 To nCameras
            ' Positions are gathered by scanning the whole collection rather than by looking up
            ' the key.
            If mColCameras.Item(n).CameraKey = szCD_PartNos & szCD_Adaptor Then colCams.Add(n)
        Next
        Dim ncolCameras As Integer = colCams.Count
        'reduced by adaptor?
        Select Case ncolCameras
            Case 1
                CameraForPartNos = CInt(colCams.Item(1))
            Case 0
                CameraForPartNos = 0
            Case Is > 1
                For i As Integer = 1 To ncolCameras
                    n = CInt(colCams.Item(i))
                    If mColCameras.Item(n).CameraAdaptor = szCD_Adaptor Then
                        CameraForPartNos = n
                        Exit Function
                    End If
                Next
                CameraForPartNos = 0
            Case Else

        End Select

    End Function
    ''' <summary>
    ''' Rebuilds the grid from scratch. It clears the columns, adds one column per CameraDataCols
    ''' value from enCDC_SysNos to enCDC_Price (13 columns, 0..12, with enCDC_DataSheets not shown),
    ''' then adds one read-only row per loaded camera. Maker is hidden when all cameras share one
    ''' maker, SysNos and Price are always hidden, and Select is a button column.
    ''' </summary>
    Public Sub CamerasDisplay(ByVal grdCameraType As DataGridView)
        Dim nColWidth As Integer
        Dim bVisible As Boolean
        Dim bFloatPoint As Boolean
        Dim nAlignment As Integer
        Dim szFormat As String = ""
        Dim szFontName As String = ""
        Dim nFontsize As Integer = 8
        Dim nFontStyle As FontStyle = FontStyle.Regular
        'set default col attributes and cols of grid
        Const nCols As Short = 12
        Dim nRows As Short = CShort(TotalCameras())
        Dim nCol As Short
        ' Slots 0..nCols hold one value per column in enum order, ready for SetValues.
        Dim szDims(nCols) As Object
        With grdCameraType
            'set up grid
            .AllowUserToAddRows = False
            .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            With .Columns
                .Clear()
                For nCol = 0 To nCols
                    ' Defaults are reset for every column before the overrides below, so a setting
                    ' such as bold or hidden never carries over to the next column.
                    CamerasDisplayColDefaults(nCol, szFormat, nColWidth, nAlignment, _
                                              bFloatPoint, bVisible, szFontName, _
                                              nFontsize, nFontStyle)
                    Select Case nCol
                        Case CameraDataCols.enCDC_SysNos
                            bVisible = False
                        Case CameraDataCols.enCDC_CameraName
                            nAlignment = DataGridViewContentAlignment.MiddleLeft
                            nFontStyle = FontStyle.Bold
                        Case CameraDataCols.enCDC_Maker
                            nAlignment = DataGridViewContentAlignment.MiddleLeft
                            bVisible = Not CameraMakerIsUnique()
                        Case CameraDataCols.enCDC_PartCode
                            nAlignment = DataGridViewContentAlignment.MiddleLeft
                        Case CameraDataCols.enCDC_CBD, _
                             CameraDataCols.enCDC_SensorHeight, _
                             CameraDataCols.enCDC_SensorWidth, _
                             CameraDataCols.enCDC_SensorDiag
                            ' A format of "0.00mm" shows two decimals followed by the literal
                            ' letters, so 4.8 appears as 4.80mm.
                            szFormat = "0.00mm"
                            bFloatPoint = True
                        Case CameraDataCols.enCDC_PixelWidth
                            ' Paired with the x1000 scaling in CameraGridContentNum, so a stored
                            ' 0.0055 shows as 5.50um.
                            szFormat = "0.00um"
                            bFloatPoint = True
                        Case CameraDataCols.enCDC_Price
                            bVisible = False
                        Case CameraDataCols.enCDC_DataSheets
                            'leave
                        Case Else

                    End Select
                    If nCol = CameraDataCols.enCDC_Select Then
                        .Add(DataGridViewRoutines.DGV_CreateColButton(CameraGridHeader(nCol), nColWidth, _
                                                                    bVisible))
                    Else
                        .Add(DataGridViewRoutines.DGV_CreateCol(CameraGridHeader(nCol), szFormat, nColWidth, _
                                         nAlignment, bFloatPoint, bVisible, szFontName, nFontsize, nFontStyle))
                    End If
                Next
            End With
            'set up header
            .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .RowHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.BottomRight
            .RowHeadersWidth = 50
            'set up contents; one row per camera
            Dim rCams As DataGridViewRowCollection = .Rows
            ' nRow is 1-based and is the camera's position in the collection; nCamera = nRow - 1
            ' is the 0-based grid row.
            For nRow As Short = 1 To nRows
                rCams.Add()
                Dim nCamera As Short = CShort(nRow - 1)
                'set header date cell - provided by default
                rCams.Item(nCamera).HeaderCell.Value = CStr(nRow)
                For nCol = 0 To nCols
                    Dim nItem As Short = nCol
                    Select Case nCol
                        ' Enum values 7 to 11 (CBD, SensorHeight, SensorWidth, SensorDiag,
                        ' PixelWidth) are numeric and come from CameraGridContentNum; all others
                        ' are text.
                        Case CameraDataCols.enCDC_CBD To CameraDataCols.enCDC_PixelWidth
                            szDims(nItem) = CameraGridContentNum(nRow, nCol)
                        Case Else
                            ' The second argument, nRow, is what CameraGridContent uses as the
                            ' camera position; that function never reads the first argument.
                            szDims(nItem) = CameraGridContent(nCamera, nRow, nCol)
                    End Select
                Next
                With rCams.Item(nCamera)
                    ' SetValues fills cells in column order from index 0, so szDims must follow
                    ' the column order built above.
                    .SetValues(szDims)
                    .ReadOnly = True
                End With
            Next
        End With
    End Sub
    ''' <summary>
    ''' Resets every ByRef display attribute for one column to its default: visible, right-aligned,
    ''' not floating point, no format, Arial 8 regular, with the width taken from
    ''' CameraGridColWidth.
    ''' </summary>
    Private Sub CamerasDisplayColDefaults(ByVal nCol As Integer, _
                                          ByRef szFormat As String, _
                                          ByRef nWidth As Integer, _
                                          ByRef nAlignment As Integer, _
                                          ByRef bFloatPoint As Boolean, _
                                          ByRef bVisible As Boolean, _
                                          ByRef szFontName As String, _
                                          ByRef nFontsize As Integer, _
                                          ByRef nFontStyle As FontStyle)
        bVisible = True
        nAlignment = DataGridViewContentAlignment.MiddleRight
        bFloatPoint = False
        szFormat = ""
        nWidth = CameraGridColWidth(nCol)
        szFontName = "Arial"
        nFontsize = 8
        nFontStyle = FontStyle.Regular
    End Sub
    ''' <summary>
    ''' The public form appends a suffix to the header text; for example, enCDC_SensorWidth with "
    ''' (mm)" gives "Sensor Width (mm)".
    ''' </summary>
    Public Function CameraGridHeader(ByRef nItem As Short, ByVal szPostFix As String) As String
        Return CameraGridHeader(nItem) & szPostFix
    End Function
    ''' <summary>
    ''' Header text for each CameraDataCols value; enCDC_DataSheets and any other value give an
    ''' empty string.
    ''' </summary>
    Private Function CameraGridHeader(ByRef nItem As Short) As String
        Select Case nItem
            Case CameraDataCols.enCDC_SysNos
                CameraGridHeader = " # "
            Case CameraDataCols.enCDC_Maker
                CameraGridHeader = "Maker"
            Case CameraDataCols.enCDC_CameraName
                CameraGridHeader = "Camera Name"
            Case CameraDataCols.enCDC_Select
                CameraGridHeader = "Select"
            Case CameraDataCols.enCDC_PartCode
                CameraGridHeader = "Part Number"
            Case CameraDataCols.enCDC_SensorHeight
                CameraGridHeader = "Sensor Height"
            Case CameraDataCols.enCDC_SensorWidth
                CameraGridHeader = "Sensor Width"
            Case CameraDataCols.enCDC_SensorDiag
                CameraGridHeader = "Sensor Diagonal"
            Case CameraDataCols.enCDC_PixelWidth
                CameraGridHeader = "Pixel Width"
            Case CameraDataCols.enCDC_LineScan
                CameraGridHeader = "Detector Type"
            Case CameraDataCols.enCDC_CameraAdaptor
                CameraGridHeader = "Camera Adapter"
            Case CameraDataCols.enCDC_CBD
                CameraGridHeader = "Camera Body Depth"
            Case CameraDataCols.enCDC_Price
                CameraGridHeader = "Price"

            Case Else
                CameraGridHeader = ""
        End Select
    End Function
    ''' <summary>
    ''' Pixel widths per column; any value not listed, such as enCDC_DataSheets, falls back to 50.
    ''' </summary>
    Private Function CameraGridColWidth(ByRef nItem As Short) As Short
        Select Case nItem
            Case CameraDataCols.enCDC_SysNos
                CameraGridColWidth = 20
            Case CameraDataCols.enCDC_Maker
                CameraGridColWidth = 90
            Case CameraDataCols.enCDC_CameraName
                CameraGridColWidth = 170
            Case CameraDataCols.enCDC_Select
                CameraGridColWidth = 50
            Case CameraDataCols.enCDC_PartCode
                CameraGridColWidth = 140
            Case CameraDataCols.enCDC_SensorHeight
                CameraGridColWidth = 60
            Case CameraDataCols.enCDC_SensorWidth
                CameraGridColWidth = 60
            Case CameraDataCols.enCDC_SensorDiag
                CameraGridColWidth = 60
            Case CameraDataCols.enCDC_PixelWidth
                CameraGridColWidth = 60
            Case CameraDataCols.enCDC_LineScan
                CameraGridColWidth = 85
            Case CameraDataCols.enCDC_CBD
                CameraGridColWidth = 60
            Case CameraDataCols.enCDC_CameraAdaptor
                CameraGridColWidth = 90
            Case CameraDataCols.enCDC_Price
                CameraGridColWidth = 50
            Case Else
                CameraGridColWidth = 50
        End Select
    End Function
    ''' <summary>
    ''' Returns the text for one cell, with nCamera as the 1-based camera position; nRow is not
    ''' read. Out-of-range positions give an empty string, as do the numeric columns and any
    ''' unlisted column, which CamerasDisplay fills from CameraGridContentNum instead.
    ''' </summary>
    Public Function CameraGridContent(ByRef nRow As Short, _
                                      ByRef nCamera As Short, _
                                      ByRef nItem As Short) As String
        'return the itemyth item of cameray camera
        If nCamera < 1 Or nCamera > TotalCameras() Then
            CameraGridContent = ""
        Else
            ' Held as Object, so Maker, CameraName and the other members are resolved by late
            ' binding at run time.
            Dim oCam As Object = mColCameras.Item(CInt(nCamera))
            Select Case nItem
                Case CameraDataCols.enCDC_SysNos
                    CameraGridContent = Format(nCamera, "0")
                Case CameraDataCols.enCDC_Maker
                    CameraGridContent = oCam.Maker
                Case CameraDataCols.enCDC_CameraName
                    CameraGridContent = oCam.CameraName
                Case CameraDataCols.enCDC_Select
                    'always a button
                    CameraGridContent = "Now"
                Case CameraDataCols.enCDC_PartCode
                    CameraGridContent = oCam.PartNos
                Case CameraDataCols.enCDC_LineScan
                    If oCam.IsLineScan = True Then
                        CameraGridContent = "Line Scan"
                    Else
                        CameraGridContent = "Area Detector"
                    End If
                Case CameraDataCols.enCDC_CameraAdaptor
                    With oCam
                        CameraGridContent = GetCameraAdapterName(.CameraAdaptor)
                    End With
                Case CameraDataCols.enCDC_Price
                    ' The Price cell gets only the currency symbol from RelCost, not an amount.
                    CameraGridContent = RelCost.GetCurrSymb()
                Case Else
                    CameraGridContent = ""
            End Select
        End If
    End Function
    ''' <summary>
    ''' Returns the number for one numeric cell of the camera at 1-based position nCamera, which
    ''' must lie in 1..TotalCameras because Collection.Item throws otherwise; unlisted columns
    ''' return 0.
    ''' </summary>
    Public Function CameraGridContentNum(ByRef nCamera As Short, _
                                      ByRef nItem As Short) As Single
        'returns the value of the nCamerayth camera's sensor size, depending on nItem as selected dim
        Dim oCam As Object = mColCameras.Item(CInt(nCamera))
        Select Case nItem
            Case CameraDataCols.enCDC_CBD
                CameraGridContentNum = oCam.CameraBodyDepth
            Case CameraDataCols.enCDC_PixelWidth
                CameraGridContentNum = CSng(oCam.PixelWidth * 1000.0)
            Case CameraDataCols.enCDC_SensorHeight
                With oCam
                    ' Half sizes are turned into display sizes by CnvHalfHeightToDispSize, and the
                    ' same conversion is applied to width and diagonal.
                    CameraGridContentNum = CnvHalfHeightToDispSize(.SensorHalfHeight)
                End With
            Case CameraDataCols.enCDC_SensorWidth
                With oCam
                    CameraGridContentNum = CnvHalfHeightToDispSize(.SensorHalfWidth)
                End With
            Case CameraDataCols.enCDC_SensorDiag
                Dim fSensorDiag As Single
                'sensor diag is halfheight 2 + halfwidth2 ^1/2, except case of line scan camera where = halfwidth
                If oCam.IsLineScan = True Then
                    fSensorDiag = oCam.SensorHalfWidth
                Else
                    fSensorDiag = CSng(Math.Sqrt(oCam.SensorHalfWidth ^ 2 + oCam.SensorHalfHeight ^ 2))
                End If
                CameraGridContentNum = CnvHalfHeightToDispSize(fSensorDiag)
            Case Else
                ' Other columns leave the result at its default of 0.
                oCam = Nothing
        End Select
    End Function
    ''' <summary>
    ''' Fills the combo so that item index n matches camera position n: index 0 is always the
    ''' manual-entry item, which lines up with CAMERA_DATA_MANUAL = 0. With no cameras loaded, the
    ''' combo keeps only that item and is hidden.
    ''' </summary>
    Public Sub FillComboCameras(ByVal cmbCameraType As ComboBox)
        'current varis
        Dim nCameras As Integer = CInt(TotalCameras())
        Dim ncBox As Integer
        Dim szcBoxInComboBox As String
        With cmbCameraType
            'clear it all
            .Items.Clear()
            'first item will always be cmbCameraType item to force maunal entry
            szcBoxInComboBox = "Manual Camera Data"
            .Items.Add(szcBoxInComboBox)
            If (nCameras > 0) Then
                For ncBox = 1 To nCameras
                    Dim oCam As Object = mColCameras.Item(ncBox)
                    ' The maker prefix is left out when all cameras share one maker, as with the
                    ' grid's Maker column.
                    If mbSingleMaker Then
                        szcBoxInComboBox = oCam.CameraName & " " & " " & _
                                           GetCameraAdapterName(oCam.CameraAdaptor)
                    Else
                        szcBoxInComboBox = (oCam.Maker & _
                        ": " & _
                        oCam.CameraName & _
                        " " & _
                        GetCameraAdapterName(oCam.CameraAdaptor))
                    End If
                    oCam = Nothing
                    .Items.Add(szcBoxInComboBox)
                Next
            Else
                .Visible = False
            End If
        End With
    End Sub
    Public Function CameraDataSheetsAvailable() As Boolean
        Return mbHasDataSheets
    End Function
    ''' <summary>
    ''' Collection.Count, which is also the highest valid 1-based camera position.
    ''' </summary>
    Public Function TotalCameras() As Long
        Return CLng(mColCameras.Count)
    End Function
    ''' <summary>
    ''' Number of accepted cameras for one adaptor number; nCAItem must be 0..7 or the array access
    ''' throws.
    ''' </summary>
    Public Function TotalCamerasForCA(ByVal nCAItem As Integer) As Integer
        Return mnCamerasForCA(nCAItem)
    End Function
#End Region
#Region "declarations"
    'camera files
    Private mColCameras As New Collection
    ''' <summary>
    ''' Set true once CameraDataRead has finished scanning the folder.
    ''' </summary>
    Private mbDataCheckedFor As Boolean = False
    Private mbSingleMaker As Boolean = False
    Private mszMakerOne As String = ""
    ''' <summary>
    ''' Becomes true when any accepted camera reports a datasheet; nothing in this module resets it.
    ''' </summary>
    Private mbHasDataSheets As Boolean = False
    'current camera file repo path for current solution
    Private mszCameraFilesPath As String = ""
    ''' <summary>
    ''' Eight slots, indexes 0..7, one per adaptor number, counted in CameraDataReadFileOne.
    ''' </summary>
    Private mnCamerasForCA(7) As Integer
    ''' <summary>
    ''' Column order of the camera grid. Each value is both the grid column index and the szDims
    ''' slot, so reordering members moves columns and shifts the 7..11 numeric range tested in
    ''' CamerasDisplay.
    ''' </summary>
    Public Enum CameraDataCols
        enCDC_SysNos
        enCDC_Maker
        enCDC_CameraName
        enCDC_Select
        enCDC_PartCode
        enCDC_CameraAdaptor
        enCDC_LineScan
        enCDC_CBD
        enCDC_SensorHeight
        enCDC_SensorWidth
        enCDC_SensorDiag
        enCDC_PixelWidth
        enCDC_Price
        enCDC_DataSheets
    End Enum

#End Region
End Module
