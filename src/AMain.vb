''' <summary>
''' Runs program startup by calling the setup and data-reading routines for presets, configuration
''' dictionaries, INI requirements, lenses, costs, parts lists and camera data in a fixed order. If
''' the command line is not blank, its first argument is treated as a file path. When that file
''' exists, its data is read and its title is returned through the ByRef parameter.
''' </summary>
Module AMain

    Public gbFrmAllLoaded As Boolean
    Public gcDebug As New CDebugLog

    ''' <summary>
    ''' szFileTitle is assigned only when a command-line file is found; otherwise the caller's value
    ''' is left unchanged.
    ''' </summary>
    Public Sub Old_Main(ByRef szFileTitle As String)

        Dim nFileNum As Integer
        Dim szFileDirec As String
        Dim szFilePath As String
        Dim szFileNameArray() As String
        Dim szFileSeparator() As Char = {"\"c}
        Dim nFileNumShort As Short

        ValteLixConsts.SetupCofCPresetValues()
        ValteLixConsts.SetupDoFFn()
        ValteLixConsts.SetupMagScaleValues()

        Requirements.SetupImgFormats()

        SystemMagXConfiguration.Gr5CATypesAllPartCodeSetDef()

        SystemMagXConfiguration.MagX_PartDescDictionarySetup()

        SystemMivanexConfiguration.Mivanex_PartDescDictionarySetup()

        PlotMagFWDAfocal.LimitsSetup()

        '' 1 call to READ Preserve INI File
        INICode.INIReqsRead()

        Lenses.LensDataRead() '' 3 call to READ in LensIndex.DAT

        '' 4
        SystemStandardSetup.SLS_SearchParamsInit()

        '' 5
        SystemStandardSetup.SLS_FindStandardLensesALL()

        '' 6
        SystemStandardBasic.BLS_SystemStandBasicInit()

        '' 7 call to READ data from Plot Data
        PlotMagFWDAfocal.PlotAfocalDataSetup()

        '' 8  setup prices for lenses
        RelCost.CostDataRead()
        RelCostMivanex.CostDataReadMivanex()
        '' 9 get part descriptions
        PartsList.PartsListDataRead()
        PartsList.PartsListDataReadMivanex()
        ''	10 camera data
        CameraData.CameraDataRead()

        SystemMagXConfiguration.MagX_SetupDrgDims()

        ' Command() is tested only for being non-blank; the path itself comes from the first
        ' parsed argument.
        If Trim(Command()) <> "" Then
            '' See if opening a file
            szFilePath = ""
            szFileDirec = ""
            szFilePath = My.Application.CommandLineArgs(0)
            Try
                ' Dir returns an empty string when nothing matches, so a missing file is skipped
                ' without error.
                If Dir(szFilePath) <> "" Then
                    szFileNameArray = szFilePath.Split(szFileSeparator)
                    ' The title is the text after the last backslash, e.g. "C:\data\job.mv" gives
                    ' "job.mv".
                    szFileTitle = szFileNameArray(szFileNameArray.GetUpperBound(0))
                    nFileNum = FreeFile()
                    FileOpen(nFileNum, szFilePath, OpenMode.Input)
                    ' FileReadData takes a Short file number, so the handle is narrowed for the
                    ' call and widened back afterwards.
                    nFileNumShort = CShort(nFileNum)
                    MVFileIO.FileReadData(nFileNumShort, szFileTitle)
                    nFileNum = CInt(nFileNumShort)
                    FileClose(nFileNum)
                End If
            Catch
                ' nFileNum stays 0 until FreeFile assigns a number of 1 or more, so only a handle
                ' that was obtained is closed before the INI requirements are read again.
                If nFileNum <> 0 Then FileClose(nFileNum)
                INICode.INIReqsRead()
            End Try
        End If

    End Sub
End Module
