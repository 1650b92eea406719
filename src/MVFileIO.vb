''' <summary>
''' Saves and loads a .SPEC project as a flat run of key/value pairs through Visual Basic's
''' sequential file Input and WriteLine. FileSaveData writes each field of the current requirements
''' under a fixed key. It then writes a flag for each solution type and hands the same file number
''' to the MagX or Mivanex writer. FileReadData reads one key per pass and stores the value that
''' follows it in a fresh Reqs. While a solution flag is active, it passes each key to the matching
''' reader, and only at end of file does it publish the result through Requirements.ReqsSet. The
''' caller opens the file and passes its number, and neither routine opens or closes it.
''' </summary>
Module MVFileIO

    Public Const USER_FOLDER As String = "UserData"

    ''' <summary>
    ''' The pipe is the same separator that splits IO_FILTER_SPEC into its description and its
    ''' pattern.
    ''' </summary>
    Public Const CHR_PIPE As String = "|"

    ' Save dialog for .SPEC files: its filter, the filter's index and the default extension.
    Public Const IO_FILTER_SPEC As String = "Test file (*.SPEC)|*.SPEC"
    ''' <summary>
    ''' FileSaveData does not write this constant under "Version"; it writes the application's major
    ''' version instead.
    ''' </summary>
    Public Const FILE_SPEC_VERSION As Short = 1
    Public Const FILE_SPEC_TYPE As String = "SPEC"

    ''' <summary>
    ''' Expects nFreeFile to be open for input at the start of a file written by FileSaveData.
    ''' Because keys are matched by name, their order does not matter, except where the notes below
    ''' say so.
    ''' </summary>
    Public Sub FileReadData(ByRef nFreeFile As Short, ByRef szFileTitle As String)

        Dim szData As String = ""
        Dim szDataLine As String = ""
        Dim bMagXData As Boolean = False
        Dim bMivanexData As Boolean = False
        ' Initialize gives defaults, so any key missing from the file leaves its field at that
        ' default rather than at the previous project's value.
        Dim reqDataIn As Requirements.Reqs = New Requirements.Reqs

        Dim MetaData As String = ""
        ' A file with no Version key is treated as version 2, so it gets the old image-size
        ' numbering shift below.
        Dim nMetaVersion As Short = 2

        Call reqDataIn.Initialize()

        ' A key that matches no case is ignored. Its value is then read as a key on the next pass
        ' and is ignored too, unless it happens to match a key.
        Do While Not EOF(nFreeFile)
            Input(nFreeFile, szData)
            With reqDataIn
                ' The title stored is the one passed in by the caller, not one read from the file.
                .szFileTitle = szFileTitle
                Select Case szData
                    ' The version is held only in this local and is never stored. It therefore
                    ' affects SpecImgSize only if it is read before that key.
                    Case "Version" : Input(nFreeFile, nMetaVersion)
                    Case "SpecCongType" : Input(nFreeFile, .nSpecCongType)
                    Case "SpecCongVal." : Input(nFreeFile, .sSpecCongVal)
                    Case "SpecObjType" : Input(nFreeFile, .nSpecObjType)
                    Case "SpecObjSizeType" : Input(nFreeFile, .nSpecObjSizeDim)
                    Case "SpecObjSizeVal" : Input(nFreeFile, .sSpecObjSizeVal)
                    Case "SpecObjSize__Mag" : Input(nFreeFile, .sSpecObjSize_Mag)
                    Case "SpecImgSize"
                        Input(nFreeFile, .nSpecImgSizeType)
                        ' Files older than version 3 number image-size types one lower. For
                        ' example, a stored 2 becomes 3.
                        If nMetaVersion < 3 Then
                            .nSpecImgSizeType = CShort(.nSpecImgSizeType + 1)
                        End If
                    Case "SpecImgSizeCustHeight"
                        Input(nFreeFile, .sImgDimHeightCust)
                        ' The diagonal is recomputed after both height and width, because either
                        ' may arrive first. Once both are read, it is sqrt(h² + w²); for example,
                        ' 3 and 4 give 5.
                        .sImgDimDiaCust = Math.Sqrt((.sImgDimHeightCust) ^ 2 + (.sImgDimWidthCust) ^ 2)
                    Case "SpecImgSizeCustWidth"
                        Input(nFreeFile, .sImgDimWidthCust)
                        .sImgDimDiaCust = Math.Sqrt((.sImgDimHeightCust) ^ 2 + (.sImgDimWidthCust) ^ 2)
                    Case "SpecImgSizeLineSensor"
                        Input(nFreeFile, MetaData)
                        ' WriteLine saves Booleans as #TRUE#, and -1 is Visual Basic's numeric
                        ' True. Any other text reads as False.
                        If MetaData = "#TRUE#" Or MetaData = "-1" Then
                            .bSpecImgIsLineScan = True
                        Else
                            .bSpecImgIsLineScan = False
                        End If
                    Case "SpecCircleOfConfusion" : Input(nFreeFile, .sSpecCircOfConf)
                    Case "LensType" : Input(nFreeFile, .nLINOLensType)
                    Case "MountSystemType" : Input(nFreeFile, .nLINOFocusType)
                    Case "CameraAdapterType" : Input(nFreeFile, .nLINOCameraAdapter)
                    Case "CameraBodyCustVal" : Input(nFreeFile, .sLINOCamBodyCustLen)

                    Case "DoFFn" : Input(nFreeFile, .nResOptDoFFn)
                    Case "EFLRange" : Input(nFreeFile, .nResOptEFL)
                    Case "MagScale" : Input(nFreeFile, .sResOptMagScale)
                    Case "NosExtraSoln" : Input(nFreeFile, .nResOptNosSolnExtra)
                    Case "ParamVary" : Input(nFreeFile, .nResOptVary)
                    Case "ProjectNotes" : Input(nFreeFile, .szNotes)

                    ' These camera keys are present only when the project was saved with
                    ' CD_HasData set. Otherwise the fields keep their Initialize defaults.
                    Case "CD_HasData" : Input(nFreeFile, .bCD_UsingSpecificCameraData)
                    Case "CD_UseData" : Input(nFreeFile, .bCD_ActivatedCameraData)
                    Case "CDMaker" : Call Input(nFreeFile, .DCamera.Maker)
                    Case "CDName" : Call Input(nFreeFile, .DCamera.CameraName)
                    Case "CDPartnos" : Call Input(nFreeFile, .DCamera.PartNos)
                    Case "CDLineScan" : Call Input(nFreeFile, .DCamera.IsLineScan)
                    Case "CDAdaptor" : Call Input(nFreeFile, .DCamera.CameraAdaptor)
                    Case "CD_CBD" : Call Input(nFreeFile, .DCamera.CameraBodyDepth)
                    Case "CDSensorHeight" : Call Input(nFreeFile, .DCamera.SensorHalfHeight)
                    Case "CDSensorWidth" : Call Input(nFreeFile, .DCamera.SensorHalfWidth)
                    Case "CDPixelWidth" : Call Input(nFreeFile, .DCamera.PixelWidth)

                    Case "LensFLUseStandard" : Input(nFreeFile, .bLensFlags(0))
                    Case "LensFLUseNIR" : Input(nFreeFile, .bLensFlags(1))
                    Case "LensFLUsePrism" : Input(nFreeFile, .bLensFlags(2))
                    Case "LensFLUseRedundant" : Input(nFreeFile, .bLensFlags(3))
                    Case "LensFLUseMetal" : Input(nFreeFile, .bLensFlags(4))
                    Case "LensFLUseAzimuth" : Input(nFreeFile, .bLensFlags(5))
                    Case "LensFLUseSpare1" : Input(nFreeFile, .bLensFlags(6))
                    Case "LensFLUseSpare2" : Input(nFreeFile, .bLensFlags(7))

                    ' The flag is set by the key alone; the Boolean after it is read into
                    ' szDataLine only to move past it.
                    Case "hasMagXSolns" : Input(nFreeFile, szDataLine) : bMagXData = True
                    ' The end marker clears the flag before the check below runs, so this key is
                    ' not passed to FileReadDataMagX.
                    Case "MagXConfigDataEnd" : Input(nFreeFile, szDataLine) : bMagXData = False

                    Case "hasMivanexSolns" : Input(nFreeFile, szDataLine) : bMivanexData = True
                    Case "MivanexConfigDataEnd" : Input(nFreeFile, szDataLine) : bMivanexData = False
                End Select
            End With

            ' This runs on the same pass that set the flag, with szData holding "hasMagXSolns".
            ' The reader receives the camera adapter type read so far, which the save order puts
            ' before the solution blocks.
            If bMagXData = True Then
                Call SystemMagXConfiguration.FileReadDataMagX(nFreeFile, reqDataIn.nLINOCameraAdapter, szData)
            End If
            If bMivanexData Then
                Call SystemMivanexConfiguration.FileReadDataMivanex(nFreeFile, reqDataIn.nLINOCameraAdapter, szData)
            End If

        Loop

        'Finally set the requirements
        Call Requirements.ReqsSet(reqDataIn)
        ' This comes after ReqsSet, so any state it reads from Requirements already holds the
        ' loaded values.
        Call Requirements.ReqsSetSpecImgSizeDimRefresh()

    End Sub

    ''' <summary>
    ''' Writes the current requirements as key/value pairs, then any stored MagX and Mivanex
    ''' solutions.
    ''' </summary>
    Public Sub FileSaveData(ByRef nFreeFile As Short, ByRef szFileTitle As String)

        ' The title is stamped and written back through ReqsSet before any output, so the
        ' requirements carry the name of the file being saved.
        Dim reqDataOut As Requirements.Reqs = Requirements.ReqsGet()

        With reqDataOut
            .szFileTitle = szFileTitle

            Call Requirements.ReqsSet(reqDataOut)

            ' The reader compares this against 3. Saves from a build whose major version is below
            ' 3 would therefore have their image-size type shifted up by one when loaded.
            WriteLine(nFreeFile, "Version", CShort(My.Application.Info.Version.Major))

            WriteLine(nFreeFile, "SpecCongType", .nSpecCongType)
            WriteLine(nFreeFile, "SpecCongVal.", .sSpecCongVal)
            WriteLine(nFreeFile, "SpecObjType", .nSpecObjType)
            WriteLine(nFreeFile, "SpecObjSizeType", .nSpecObjSizeDim)
            WriteLine(nFreeFile, "SpecObjSizeVal", .sSpecObjSizeVal)
            WriteLine(nFreeFile, "SpecObjSize__Mag", .sSpecObjSize_Mag)
            WriteLine(nFreeFile, "SpecImgSize", .nSpecImgSizeType)
            ' Height and width are saved through GetSpecImgSizeCustForDisplay rather than taken
            ' from the fields. No diagonal is saved, because the reader rebuilds it from these
            ' two.
            WriteLine(nFreeFile, "SpecImgSizeCustHeight", Requirements.GetSpecImgSizeCustForDisplay(0))
            WriteLine(nFreeFile, "SpecImgSizeCustWidth", Requirements.GetSpecImgSizeCustForDisplay(1))
            ' WriteLine emits #TRUE# or #FALSE#, which the reader's text test for this key
            ' accepts.
            WriteLine(nFreeFile, "SpecImgSizeLineSensor", .bSpecImgIsLineScan)
            WriteLine(nFreeFile, "SpecCircleOfConfusion", .sSpecCircOfConf)

            WriteLine(nFreeFile, "CameraAdapterType", .nLINOCameraAdapter)
            WriteLine(nFreeFile, "LensType", .nLINOLensType)
            WriteLine(nFreeFile, "MountSystemType", .nLINOFocusType)

            ' The body length comes from GetCameraBodyCustLen, not from the sLINOCamBodyCustLen
            ' field that the reader fills.
            WriteLine(nFreeFile, "CameraBodyCustVal", Requirements.GetCameraBodyCustLen())

            WriteLine(nFreeFile, "DoFFn", .nResOptDoFFn)
            WriteLine(nFreeFile, "EFLRange", .nResOptEFL)
            WriteLine(nFreeFile, "MagScale", .sResOptMagScale)
            WriteLine(nFreeFile, "NosExtraSoln", .nResOptNosSolnExtra)
            WriteLine(nFreeFile, "ParamVary", .nResOptVary)

            WriteLine(nFreeFile, "CD_HasData", .bCD_UsingSpecificCameraData)

            ' The camera block is skipped when no specific camera data is used. Only CD_HasData is
            ' then written, and a load keeps the defaults for the rest.
            If .bCD_UsingSpecificCameraData Then
                WriteLine(nFreeFile, "CD_UseData", .bCD_ActivatedCameraData)
                With .DCamera
                    WriteLine(nFreeFile, "CDMaker", .Maker)
                    WriteLine(nFreeFile, "CDName", .CameraName)
                    WriteLine(nFreeFile, "CDPartnos", .PartNos)
                    WriteLine(nFreeFile, "CDLineScan", .IsLineScan)
                    WriteLine(nFreeFile, "CDAdaptor", .CameraAdaptor)
                    WriteLine(nFreeFile, "CD_CBD", .CameraBodyDepth)
                    WriteLine(nFreeFile, "CDSensorHeight", .SensorHalfHeight)
                    WriteLine(nFreeFile, "CDSensorWidth", .SensorHalfWidth)
                    WriteLine(nFreeFile, "CDPixelWidth", .PixelWidth)
                End With
            End If

            ' Trim strips spaces only. Notes that are nothing but a line break, such as " " &
            ' vbCrLf, are therefore saved as an empty string.
            If Trim(.szNotes) <> ControlChars.NewLine Then
                WriteLine(nFreeFile, "ProjectNotes", .szNotes)
            Else
                WriteLine(nFreeFile, "ProjectNotes", "")
            End If

            ' Lens flags 0 to 7 each get their own key, matching the eight keys the reader maps
            ' back by index.
            WriteLine(nFreeFile, "LensFLUseStandard", .bLensFlags(0))
            WriteLine(nFreeFile, "LensFLUseNIR", .bLensFlags(1))
            WriteLine(nFreeFile, "LensFLUsePrism", .bLensFlags(2))
            WriteLine(nFreeFile, "LensFLUseRedundant", .bLensFlags(3))
            WriteLine(nFreeFile, "LensFLUseMetal", .bLensFlags(4))
            WriteLine(nFreeFile, "LensFLUseAzimuth", .bLensFlags(5))
            WriteLine(nFreeFile, "LensFLUseSpare1", .bLensFlags(6))
            WriteLine(nFreeFile, "LensFLUseSpare2", .bLensFlags(7))

        End With

        'Solution Information:
        Dim MagXCondition As Boolean = Systems.AnySolutionsMagX()
        ' The flag is written whether it is True or False. The solution block follows only when it
        ' is True.
        WriteLine(nFreeFile, "hasMagXSolns", MagXCondition)

        If MagXCondition = True Then
            Call SystemMagXConfiguration.FileSaveDataMagX(nFreeFile)
        End If

        Dim nCurrentSamples As Integer
        ' nCurrentSamples is passed in only to satisfy this call and is not read afterwards.
        Dim MivanexCondition As Boolean = Systems.AnySolutionsMivanex(nCurrentSamples)
        'Check on the result:
        WriteLine(nFreeFile, "hasMivanexSolns", MivanexCondition)
        ' The Mivanex block comes last, after the MagX block, in the same file.
        If MivanexCondition = True Then
            Call SystemMivanexConfiguration.FileSaveDataMivanex(nFreeFile)
        End If

    End Sub

End Module
