' Tests plot clicks against sensor, marker and box labels, fills the camera sensor grid, and reads
' and writes the basic setup in the INI section "STDBasicSetup". The hit tests read label
' rectangles from mtSensorBoxes and mtSensorsCameras; a marker or box hit also refills the shared
' list mcolSensorInListHitChk and the Y range msSensorHitRegionYMin/YMax. The grid is built column
' by column, with SensorsGridColDefaults resetting every setting before each column's overrides,
' then gets one read-only row per multi-sensor item. Reading fills mtKeyParamVals, flags and
' per-plot axis settings and scales, then calls KeyParamPrimarySync once; saving writes the same
' keys back.
Option Strict Off
Option Explicit On

Imports System
Imports Microsoft.VisualBasic
Imports System.Math
Imports System.Drawing.Drawing2D
Imports System.Drawing
Imports System.Drawing.Text
Imports System.Drawing.Printing
Imports System.Windows.Forms
Imports System.Runtime.InteropServices
Imports Microsoft.VisualBasic.Compatibility
Imports System.Collections.ObjectModel

Partial Module SystemStandardBasic

    ''' <summary>
    ''' Turns nSensor, a position in the box's ordered sensor collection, into a sensor number and
    ''' tests the point against that sensor's pointer and text rectangles for this plot. On a hit
    ''' the sensor number goes out through nSensorInList; on a miss nSensorInList keeps whatever the
    ''' caller passed in.
    ''' </summary>
    Private Function SensorHitChk3OneSensorInBox(ByVal nPlot As PlotType, ByRef nBox As Integer, ByVal nSensor As Integer, ByVal nX As Single, ByVal nY As Single, _
                                    ByVal sYVal As Single, ByRef nSensorInList As Integer, ByRef szDebug As String) As BasicHitChkOptions
        Dim bFlag As Boolean
        Dim nSensorNo As Integer

        nSensorNo = mtSensorBoxes(nPlot).tSensorBoxes(nBox).colKeysToSensorsOrdered(nSensor)
        With mtSensorsCameras(nSensorNo)
            ' A hidden label counts as a miss whatever its rectangles hold.
            If .bPointerAndTextShownS(nPlot) Then
                bFlag = .tRectPointerS(nPlot).Contains(nX, nY)
                If bFlag = True Then
                    nSensorInList = nSensorNo
                    Return BasicHitChkOptions.SENSOR_NAMES_SENSOR
                Else
                    bFlag = .tRectTextS(nPlot).Contains(nX, nY)
                    If bFlag = True Then
                        nSensorInList = nSensorNo
                        Return BasicHitChkOptions.SENSOR_NAMES_SENSOR
                    Else
                        Return BasicHitChkOptions.MISSED
                    End If
                End If
            Else
                Return BasicHitChkOptions.MISSED
            End If
        End With

    End Function

    ''' <summary>
    ''' Tests markers 0 to Count - 1 in turn and stops at the first hit, so where marker labels
    ''' overlap the lower index wins. With no markers nMarkerMax is -1, the loop does not run and
    ''' the result is MISSED.
    ''' </summary>
    Private Function SensorHitChk4AllMarkersInBox(ByVal nPlot As PlotType, ByRef nBox As Integer, ByVal nX As Single, ByVal nY As Single, _
                                                 ByVal sYVal As Single, ByRef szDebug As String) As BasicHitChkOptions

        Dim bOutcome As BasicHitChkOptions
        Dim nMarker As Integer
        Dim nMarkerMax As Integer

        nMarkerMax = mtSensorBoxes(nPlot).tSensorBoxes(nBox).dictKeysToMarkers.Count - 1
        For nMarker = 0 To nMarkerMax
            ' A hit here also rebuilds mcolSensorInListHitChk and the hit region as a side effect.
            bOutcome = SensorHitChk4OneMarkerInBox(nPlot, nBox, nMarker, nX, nY, sYVal, szDebug)
            If bOutcome = BasicHitChkOptions.SENSOR_NAMES_MARKER Then Return bOutcome
        Next nMarker
        Return BasicHitChkOptions.MISSED

    End Function

    ''' <summary>
    ''' Tests one marker's pointer and text rectangles. On a hit it replaces the shared sensor list
    ''' with the marker's sensors. A miss returns early, so the list and the Y range from an earlier
    ''' hit stay as they were.
    ''' </summary>
    Private Function SensorHitChk4OneMarkerInBox(ByVal nPlot As PlotType, ByRef nBox As Integer, ByVal nMarker As Integer, ByVal nX As Single, ByVal nY As Single, _
                                                  ByVal sYVal As Single, ByRef szDebug As String) As BasicHitChkOptions
        Dim bFlag As Boolean
        Dim bOutcome As BasicHitChkOptions
        Dim nSensor As Integer
        Dim nSensorNo As Integer
        Dim nSensorInCollCount As Integer

        bOutcome = BasicHitChkOptions.MISSED
        With mtSensorBoxes(nPlot).tSensorBoxes(nBox)
            If .tMarkers(nMarker).bPointerAndTextShownM = True Then
                bFlag = .tMarkers(nMarker).tRectPointerM.Contains(nX, nY)
                If bFlag = True Then
                    bOutcome = BasicHitChkOptions.SENSOR_NAMES_MARKER
                Else
                    bFlag = .tMarkers(nMarker).tRectTextM.Contains(nX, nY)
                    If bFlag = True Then
                        bOutcome = BasicHitChkOptions.SENSOR_NAMES_MARKER
                    Else
                        Return BasicHitChkOptions.MISSED
                    End If
                End If
            Else
                Return BasicHitChkOptions.MISSED
            End If
        End With

        ' On a marker hit the region is one value: YMin and YMax both take the first sensor's full
        ' size. With sizes 4.8 and 6.4 at the marker, both become 4.8.
        If bOutcome = BasicHitChkOptions.SENSOR_NAMES_MARKER Then
            mcolSensorInListHitChk.Clear()
            msSensorHitRegionYMax = 0

            msSensorHitRegionYMax = 0
            nSensorInCollCount = mtSensorBoxes(nPlot).tSensorBoxes(nBox).tMarkers(nMarker).colSensorsAtMarker.Count
            ' Runs from 1 to Count. If the marker has no sensors, the list is left empty, YMax
            ' stays 0 and YMin keeps its earlier value.
            For nSensor = 1 To nSensorInCollCount
                nSensorNo = mtSensorBoxes(nPlot).tSensorBoxes(nBox).tMarkers(nMarker).colSensorsAtMarker(nSensor)
                mcolSensorInListHitChk.Add(nSensorNo)
                If nSensor = 1 Then
                    msSensorHitRegionYMax = mtSensorsCameras(nSensorNo).sSizeFullSize(nPlot)
                    msSensorHitRegionYMin = msSensorHitRegionYMax
                End If
            Next nSensor
        End If

        Return bOutcome

    End Function

    ''' <summary>
    ''' Tests the box's own pointer and text rectangles. A hit here selects the whole box rather
    ''' than one sensor or marker.
    ''' </summary>
    Private Function SensorHitChk5OneSensorBox(ByVal nPlot As PlotType, ByRef nBox As Integer, ByVal nX As Single, ByVal nY As Single, _
                                    ByVal sYVal As Single, ByRef szDebug As String) As BasicHitChkOptions

        Dim bFlag As Boolean
        Dim bOutcome As BasicHitChkOptions
        Dim nSensor As Integer
        Dim nSensorNo As Integer
        Dim nSensorInCollCount As Integer
        Dim nRunPosition As Integer

        bOutcome = BasicHitChkOptions.MISSED
        With mtSensorBoxes(nPlot).tSensorBoxes(nBox)
            If .bPointerAndTextShownB = True Then
                bFlag = .tRectPointerB.Contains(nX, nY)
                If bFlag = True Then
                    bOutcome = BasicHitChkOptions.SENSOR_NAMES_BOX
                Else
                    bFlag = .tRectTextB.Contains(nX, nY)
                    If bFlag = True Then
                        bOutcome = BasicHitChkOptions.SENSOR_NAMES_BOX
                    Else
                        Return BasicHitChkOptions.MISSED
                    End If
                End If
            Else
                Return BasicHitChkOptions.MISSED
            End If
        End With

        ' A box hit lists every sensor in the box. The region runs from the first sensor's full
        ' size to the last one's. With sizes 4.8, 6.4 and 8.8 in that order, YMin is 4.8 and YMax
        ' is 8.8. With a single sensor both YMin and YMax take that sensor's size.
        If bOutcome = BasicHitChkOptions.SENSOR_NAMES_BOX Then
            mcolSensorInListHitChk.Clear()
            nSensorInCollCount = mtSensorBoxes(nPlot).tSensorBoxes(nBox).colKeysToSensorsOrdered.Count
            ' With an empty ordered collection the list is cleared and neither YMin nor YMax
            ' changes.
            For nSensor = 1 To nSensorInCollCount
                nSensorNo = mtSensorBoxes(nPlot).tSensorBoxes(nBox).colKeysToSensorsOrdered(nSensor)
                mcolSensorInListHitChk.Add(nSensorNo)
                nRunPosition = nSensor
                If nRunPosition = 1 Then
                    msSensorHitRegionYMin = mtSensorsCameras(nSensorNo).sSizeFullSize(nPlot)
                End If
                If nRunPosition = nSensorInCollCount Then
                    msSensorHitRegionYMax = mtSensorsCameras(nSensorNo).sSizeFullSize(nPlot)
                End If
            Next nSensor

        End If

        Return bOutcome

    End Function

    ''' <summary>
    ''' Clears the columns and rebuilds all 13 (indices 0 to 12), then adds one read-only row per
    ''' multi-sensor item and fits the widths. The loop counters are used directly as CameraDataCols
    ''' values and as indices into tObjCell, whose 13 slots match the 13 columns.
    ''' </summary>
    Public Sub SensorsGridDisplay(ByVal grdCameraType As DataGridView)

        Dim bVisible As Boolean
        Dim bFloatPoint As Boolean
        Dim nWidth As Integer
        Dim nAlignment As Integer
        Dim nFontsize As Integer
        Dim nCol As Short
        Dim nCont As Short
        Dim nColTot As Short
        Dim nFontStyle As System.Drawing.FontStyle
        Dim nRow As Short
        Dim nCameras As Integer
        Dim sCamerasTot As Integer
        Dim lPtr As Long
        Dim tObjCell(12) As Object
        Dim szText As String
        Dim szFormat As String
        Dim szDummy As String = ""
        Dim szFontName As String

        With grdCameraType
            .AllowUserToAddRows = False 'remove empty row
            .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect

            With .Columns
                .Clear()
                nColTot = 0
                Do While nColTot <= 12
                    ' Resets every ByRef setting for this column first, so a bold style or a small
                    ' font set for one column cannot carry into the next.
                    SensorsGridColDefaults(nColTot, szFormat, nWidth, nAlignment, bFloatPoint, bVisible, szFontName, nFontsize, nFontStyle)
                    Select Case nColTot
                        Case CameraDataCols.enCDC_SysNos
                            bVisible = False
                        Case CameraDataCols.enCDC_Maker
                            nAlignment = DataGridViewContentAlignment.MiddleLeft
                            ' The maker column is shown only when CameraData.CameraMakerIsUnique
                            ' is False.
                            bVisible = Not (CameraData.CameraMakerIsUnique)
                        Case CameraDataCols.enCDC_CameraName
                            nAlignment = DataGridViewContentAlignment.MiddleCenter
                            nFontStyle = (FontStyle.Bold)
                        Case CameraDataCols.enCDC_Select
                            bVisible = False
                        Case CameraDataCols.enCDC_PartCode
                            nAlignment = DataGridViewContentAlignment.MiddleLeft
                        Case CameraDataCols.enCDC_CameraAdaptor
                            ' The CA column is shown only for CA type SENSOR_CHOICE_CA_TYPE_ALL,
                            ' which is the INI default.
                            If BLS_SensorOptions_CAType = SENSOR_CHOICE_CA_TYPE_ALL Then
                                bVisible = True
                            Else
                                bVisible = False
                            End If
                        Case CameraDataCols.enCDC_LineScan
                            bVisible = False
                        Case CameraDataCols.enCDC_CBD
                            bVisible = False
                        ' For area sensors the width column is bold when width is the chosen
                        ' object dimension, and size 7 otherwise. For line sensors it keeps the
                        ' default Arial 8 regular and, unlike height and diagonal, stays visible.
                        Case CameraDataCols.enCDC_SensorWidth
                            szFormat = "0.00mm"
                            bFloatPoint = True
                            If BLS_KeyParamLineSensor = False Then
                                If BLS_KeyParamObjSizeDimType = SpecObjSizeDim.enSOS_width Then
                                    nFontStyle = FontStyle.Bold
                                Else
                                    nFontsize = 7
                                End If
                            End If
                        Case CameraDataCols.enCDC_SensorHeight
                            szFormat = "0.00mm"
                            bFloatPoint = True
                            bVisible = Not (BLS_KeyParamLineSensor)
                            If BLS_KeyParamLineSensor = False Then
                                If BLS_KeyParamObjSizeDimType = SpecObjSizeDim.enSOS_height Then
                                    nFontStyle = FontStyle.Bold
                                Else
                                    nFontsize = 7
                                End If
                            End If
                        Case CameraDataCols.enCDC_SensorDiag
                            szFormat = "0.00mm"
                            bFloatPoint = True
                            bVisible = Not (BLS_KeyParamLineSensor)
                            If BLS_KeyParamLineSensor = False Then
                                If BLS_KeyParamObjSizeDimType = SpecObjSizeDim.enSOS_dia Then
                                    nFontStyle = FontStyle.Bold
                                Else
                                    nFontsize = 7
                                End If
                            End If
                        ' The pixel column is bold for area sensors and regular for line sensors.
                        Case CameraDataCols.enCDC_PixelWidth
                            szFormat = "0.00um"
                            bFloatPoint = True
                            If BLS_KeyParamLineSensor = False Then nFontStyle = FontStyle.Bold
                        Case CameraDataCols.enCDC_Price
                            bVisible = False
                    End Select

                    ' The Select column is built as a button column; every other index gets an
                    ' ordinary formatted column.
                    If nColTot = CameraDataCols.enCDC_Select Then
                        'the buttons currently will be only the code--items off
                        .Add(DataGridViewRoutines.DGV_CreateColButton(CameraData.CameraGridHeader(nColTot, szDummy), nWidth, bVisible))
                    Else
                        .Add(DataGridViewRoutines.DGV_CreateCol(CameraData.CameraGridHeader(nColTot, szDummy), szFormat, nWidth, nAlignment, bFloatPoint, bVisible, szFontName, nFontsize, nFontStyle))
                    End If

                    nColTot += 1
                Loop
            End With

            .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .RowHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.BottomRight
            .RowHeadersWidth = 50

            ' Each item gets a handle lPtr for the content lookups. Row index is nCameras - 1,
            ' while the row header shows the 1-based count: for three items, rows 0 to 2 get
            ' headers "1", "2" and "3".
            sCamerasTot = BLS_MultiSensorsNos()
            With .Rows
                For nCameras = 1 To sCamerasTot
                    lPtr = BLS_MultiSensorItemPtr(nCameras)
                    .Add()
                    nRow = nCameras - 1
                    .Item(nRow).HeaderCell.Value = CStr(nCameras)
                    For nCont = 0 To 12
                        nCol = nCont
                        Select Case nCont
                            ' This range depends on the CameraDataCols order: every column from
                            ' enCDC_CBD to enCDC_PixelWidth gets a numeric value, so the float
                            ' formats apply. Reordering the enum moves columns between numeric and
                            ' text content.
                            Case CameraDataCols.enCDC_CBD To CameraDataCols.enCDC_PixelWidth
                                tObjCell(nCol) = CameraData.CameraGridContentNum(lPtr, nCont)
                            Case CameraDataCols.enCDC_CameraAdaptor
                                ' Removes a fixed maker suffix from the adaptor text before it is
                                ' shown.
                                tObjCell(nCol) = CameraData.CameraGridContent(nRow, lPtr, nCont).Replace("/Nikon", "")
                            Case Else
                                ' Text columns get one trailing space appended to their content.
                                tObjCell(nCol) = CameraData.CameraGridContent(nRow, lPtr, nCont) & " "
                        End Select
                    Next nCont
                    With .Item(nRow)
                        ' SetValues fills the row's cells in column order from the array. The
                        ' array is reused for every row, but each pass of nCont overwrites all 13
                        ' slots, so no value carries over from the row before.
                        .SetValues(tObjCell)
                        .ReadOnly = True
                    End With
                Next nCameras
            End With

            ' Only columns 0 to 5 are fitted here. The camera name column includes its header in
            ' the fit and the others ignore theirs. Later columns keep the widths from
            ' SensorsGridColWidth unless the next block changes them.
            For nCol = 0 To 5
                If nCol < CameraDataCols.enCDC_CameraName Then
                    .AutoResizeColumn(nCol, DataGridViewAutoSizeColumnMode.DisplayedCellsExceptHeader)
                ElseIf nCol > CameraDataCols.enCDC_CameraName Then
                    .AutoResizeColumn(nCol, DataGridViewAutoSizeColumnMode.DisplayedCellsExceptHeader)
                Else
                    .AutoResizeColumn(nCol, DataGridViewAutoSizeColumnMode.DisplayedCells)
                End If
            Next nCol

            ' Runs only for area sensors, where height and diagonal are visible.
            If BLS_KeyParamLineSensor = False Then
                For nCol = CameraDataCols.enCDC_SensorHeight To CameraDataCols.enCDC_SensorDiag
                    ' This compares the object-size type with the column's offset from the
                    ' height column: SpecObjSizeDim height, width, diameter (0 to 2) follow the
                    ' same order as these three columns. The column that matches the chosen
                    ' dimension keeps its fixed width, and the others are fitted and widened by 4
                    ' pixels.
                    If BLS_KeyParamObjSizeDimType <> nCol - CameraDataCols.enCDC_SensorHeight Then
                        .AutoResizeColumn(nCol, DataGridViewAutoSizeColumnMode.DisplayedCellsExceptHeader)
                        .Columns(nCol).Width += 4
                    End If
                Next nCol
            End If

        End With

    End Sub

    ''' <summary>
    ''' Base settings for any column: visible, right-aligned, not floating point, no format, Arial 8
    ''' regular, and the width from SensorsGridColWidth. SensorsGridDisplay then changes only what
    ''' differs for a given column.
    ''' </summary>
    Private Sub SensorsGridColDefaults(ByVal nCol As Integer, ByRef szFormat As String, ByRef nWidth As Integer, ByRef nAlignment As Integer, _
                                      ByRef bFloatPoint As Boolean, ByRef bVisible As Boolean, ByRef szFontName As String, ByRef nFontsize As Integer, _
                                      ByRef nFontStyle As System.Drawing.FontStyle)
        bVisible = True
        nAlignment = DataGridViewContentAlignment.MiddleRight
        bFloatPoint = False
        szFormat = ""
        nWidth = SensorsGridColWidth(nCol)
        szFontName = "Arial"
        nFontsize = 8
        nFontStyle = FontStyle.Regular

    End Sub

    ''' <summary>
    ''' Starting width in pixels for each column. Any index not listed falls to Case Else and gets
    ''' 50.
    ''' </summary>
    Private Function SensorsGridColWidth(ByRef nItem As Short) As Short
        Select Case nItem
            Case CameraDataCols.enCDC_SysNos
                Return 20
            Case CameraDataCols.enCDC_Maker
                Return 60
            Case CameraDataCols.enCDC_CameraName
                Return 130
            Case CameraDataCols.enCDC_Select
                Return 50
            Case CameraDataCols.enCDC_PartCode
                Return 50
            Case CameraDataCols.enCDC_CameraAdaptor
                Return 25
            Case CameraDataCols.enCDC_LineScan
                Return 25
            Case CameraDataCols.enCDC_CBD
                Return 20
            Case CameraDataCols.enCDC_SensorHeight
                Return 60
            Case CameraDataCols.enCDC_SensorWidth
                Return 60
            Case CameraDataCols.enCDC_SensorDiag
                Return 60
            Case CameraDataCols.enCDC_PixelWidth
                Return 60
            Case CameraDataCols.enCDC_Price
                Return 50
            Case Else
                Return 50
        End Select

    End Function
    ''' <summary>
    ''' Sets the default key parameter combination and re-initializes mtKeyParamVals. It then builds
    ''' the combination list and the plot axes and curves, in that order.
    ''' </summary>
    Public Sub BLS_SystemStandBasicInit()
        BLS_KeyParamCombo = KeyParamCombo.c1_DIM_OBJECT_SENSOR_RES_OBJECT_FWD
        mtKeyParamVals.Initialize()
        InitListKeyParamCombos()
        InitPlotDataAxesCurves()
    End Sub


    ''' <summary>
    ''' Does nothing, leaving all current values in place, when HiddenSystemBasicShow returns False.
    ''' Otherwise a missing key falls back to a default: the numeric values default to those of a
    ''' freshly initialized KeyParamVals, not to the current contents of mtKeyParamVals.
    ''' </summary>
    Public Sub INIStandardBasicSetupRead()
        Dim nPlot As PlotType
        Dim tKeyParamVals As KeyParamVals
        Dim nObjSizeDimType As SpecObjSizeDim
        Dim szDummy As String
        Dim szIdent As String

        If INICode.HiddenSystemBasicShow() = False Then Exit Sub
        szDummy = "STDBasicSetup"
        szIdent = "STDBASKeyParamCombo"
        mnKeyParamCombo = CType(CInt(INICode.ReadFromINIString(szDummy, szIdent, CStr(23))), KeyParamCombo)

        ' Used only as the source of default values for the reads below.
        tKeyParamVals = New KeyParamVals()
        tKeyParamVals.Initialize()

        With mtKeyParamVals
            .sDimObj = CType(INICode.ReadFromINIString(szDummy, "STDBASKeyParamDimObj", CStr(tKeyParamVals.sDimObj)), Single)
            .sDimSensor = CType(INICode.ReadFromINIString(szDummy, "STDBASKeyParamDimSensor", CStr(tKeyParamVals.sDimSensor)), Single)
            .sResObjUM = CType(INICode.ReadFromINIString(szDummy, "STDBASKeyParamResObj", CStr(tKeyParamVals.sResObjUM)), Single)
            .sResSensorUM = CType(INICode.ReadFromINIString(szDummy, "STDBASKeyParamResSensor", CStr(tKeyParamVals.sResSensorUM)), Single)
            .sDistFWD = CType(INICode.ReadFromINIString(szDummy, "STDBASKeyParamDistFWD", CStr(tKeyParamVals.sDistFWD)), Single)
            .sDistEFL = CType(INICode.ReadFromINIString(szDummy, "STDBASKeyParamDistEFL", CStr(tKeyParamVals.sDistEFL)), Single)
            ' Booleans are stored as numeric strings. VB converts "0" to False and any other
            ' number, such as "-1", to True.
            .bLineScan = CType(INICode.ReadFromINIString(szDummy, "STDBASKeyParamIsLineScan", "0"), Boolean)
        End With

        ' If the INI has no object size dimension, the default is the current one from
        ' SpecGetObjSizeDimType.
        nObjSizeDimType = SpecGetObjSizeDimType()
        mtKeyParamVals.nObjSizeDimType = CType(CType(INICode.ReadFromINIString(szDummy, "STDBASKeyParamObjSizeTypeDim", CStr(nObjSizeDimType)), Integer), SpecObjSizeDim)
        mtKeyParamVals.bOverRideSensorData = CType(INICode.ReadFromINIString(szDummy, "STDBASFlagOverrideSensor", "-1"), Boolean)

        szIdent = "STDBASKeyParamResCnvFac"
        mnResConvFactorSensorType = CType(CType(INICode.ReadFromINIString(szDummy, szIdent, CStr(0)), Integer), BLS_ResConversionFactorSensor)

        ' Each plot's key is this name with the plot's numeric enum value appended, so a plot
        ' value of 2 reads "STDBASKeyParamObjSizeTypeDim2". That keeps it apart from the
        ' unsuffixed key read above.
        For nPlot = PlotType.DIMENSIONS To PlotType.DISTANCES
            szIdent = "STDBASKeyParamObjSizeTypeDim" & CStr(nPlot)
            BLS_KeyParamPrimary(nPlot) = CType(CInt(INICode.ReadFromINIString(szDummy, szIdent, CStr(0))), AxisTypeLocation)
            INI_ReadPlotScales(szDummy, nPlot)
        Next nPlot
        ' Called once after the loop, when the primary axis settings of all plots have been read.
        KeyParamPrimarySync()

        mbFlagShowScaleButtons = CType(INICode.ReadFromINIString(szDummy, "STDBASFlagShowScaleButtons", "0"), Boolean)
        mbFlagShowBackCurvesFromPrimaryVal = CType(INICode.ReadFromINIString(szDummy, "STDBASFlagShowCurvesFromPrimary", "-1"), Boolean)
        mbFlagShowBackCurvesFromSecondaryVal = CType(INICode.ReadFromINIString(szDummy, "STDBASFlagShowCurvesFromSecondary", "-1"), Boolean)
        mbFlagShowCameraSensors = CType(INICode.ReadFromINIString(szDummy, "STDBASFlagShowCameraSensors", "0"), Boolean)
        mbFlagShowLenses = CType(INICode.ReadFromINIString(szDummy, "STDBASFlagShowLenses", "0"), Boolean)
        ' The default SENSOR_CHOICE_CA_TYPE_ALL is the one value that makes SensorsGridDisplay
        ' show the adaptor column.
        BLS_SensorOptions_CAType = CType(INICode.ReadFromINIString(szDummy, "STDBASSensorCAType", CStr(SENSOR_CHOICE_CA_TYPE_ALL)), Integer)


    End Sub

    ''' <summary>
    ''' Writes the same keys that INIStandardBasicSetupRead reads. Booleans go through
    ''' INIBoolToIntStr, and enums are written with CStr as their numeric values, so the reader's
    ''' CInt and CType conversions can turn them back.
    ''' </summary>
    Public Sub INIStandardBasicSetupSave()
        Dim nPlot As PlotType
        Dim szDummy As String
        Dim szIdent As String

        szDummy = "STDBasicSetup"
        szIdent = "STDBASKeyParamCombo"
        INICode.WriteToINIString(szDummy, szIdent, CStr(mnKeyParamCombo))

        With mtKeyParamVals
            INICode.WriteToINIString(szDummy, "STDBASKeyParamDimObj", CStr(.sDimObj))
            INICode.WriteToINIString(szDummy, "STDBASKeyParamDimSensor", CStr(.sDimSensor))
            INICode.WriteToINIString(szDummy, "STDBASKeyParamResObj", CStr(.sResObjUM))
            INICode.WriteToINIString(szDummy, "STDBASKeyParamResSensor", CStr(.sResSensorUM))
            INICode.WriteToINIString(szDummy, "STDBASKeyParamDistFWD", CStr(.sDistFWD))
            INICode.WriteToINIString(szDummy, "STDBASKeyParamDistEFL", CStr(.sDistEFL))
            INICode.WriteToINIString(szDummy, "STDBASKeyParamIsLineScan", INICode.INIBoolToIntStr(.bLineScan))
        End With

        INICode.WriteToINIString(szDummy, "STDBASKeyParamObjSizeTypeDim", CStr(mtKeyParamVals.nObjSizeDimType))
        INICode.WriteToINIString(szDummy, "STDBASFlagOverrideSensor", INICode.INIBoolToIntStr(mtKeyParamVals.bOverRideSensorData))

        szIdent = "STDBASKeyParamResCnvFac"
        INICode.WriteToINIString(szDummy, szIdent, CStr(mnResConvFactorSensorType))


        For nPlot = PlotType.DIMENSIONS To PlotType.DISTANCES
            szIdent = "STDBASKeyParamObjSizeTypeDim" & CStr(nPlot)
            INICode.WriteToINIString(szDummy, szIdent, CStr(CType(BLS_KeyParamPrimary(nPlot), Integer)))
            INI_SavePlotScales(szDummy, nPlot)
        Next nPlot

        INICode.WriteToINIString(szDummy, "STDBASFlagShowScaleButtons", INICode.INIBoolToIntStr(mbFlagShowScaleButtons))
        INICode.WriteToINIString(szDummy, "STDBASFlagShowCurvesFromPrimary", INICode.INIBoolToIntStr(mbFlagShowBackCurvesFromPrimaryVal))
        INICode.WriteToINIString(szDummy, "STDBASFlagShowCurvesFromSecondary", INICode.INIBoolToIntStr(mbFlagShowBackCurvesFromSecondaryVal))
        INICode.WriteToINIString(szDummy, "STDBASFlagShowCameraSensors", INICode.INIBoolToIntStr(mbFlagShowCameraSensors))
        INICode.WriteToINIString(szDummy, "STDBASFlagShowLenses", INICode.INIBoolToIntStr(mbFlagShowLenses))
        INICode.WriteToINIString(szDummy, "STDBASSensorCAType", CStr(BLS_SensorOptions_CAType))
    End Sub

    ''' <summary>
    ''' Builds one comma-separated line per plot. Each axis location from LEFT to RIGHT adds its
    ''' "min,max" pair, with a comma between pairs. A location with limits 10 and 1000 contributes
    ''' "10,1000".
    ''' </summary>
    Private Sub INI_SavePlotScales(ByVal szSect As String, ByVal nPlot As PlotType)
        Dim nLeftRightInd As AxisTypeLocation
        Dim nMax As Integer
        Dim nMin As Integer
        Dim szIdent As String
        Dim szText As String
        Dim tPlotDataAxis As PlotDataAxis

        szIdent = "STDBASPlotScales" & CStr(nPlot)
        With mtPlotData(nPlot)
            szText = ""
            For nLeftRightInd = AxisTypeLocation.LEFT To AxisTypeLocation.RIGHT
                tPlotDataAxis = .tPlotDataAxis(nLeftRightInd)
                ' CInt rounds limits to whole numbers, so a limit of 0.4 is saved as 0.
                nMin = CInt(PlotScaleLim(tPlotDataAxis, PlotButOptions.PO_Y_MIN_P))
                nMax = CInt(PlotScaleLim(tPlotDataAxis, PlotButOptions.PO_Y_MAX_M))
                szText += CStr(nMin) & "," & CStr(nMax)
                If nLeftRightInd < AxisTypeLocation.RIGHT Then szText += ","
            Next nLeftRightInd
            INICode.WriteToINIString(szSect, szIdent, szText)
        End With

    End Sub

    ''' <summary>
    ''' Reads the line written by INI_SavePlotScales. A missing or blank line, or one that does not
    ''' split into exactly six fields, leaves every scale unchanged. A field that is not numeric
    ''' makes CInt throw.
    ''' </summary>
    Private Sub INI_ReadPlotScales(ByVal szSect As String, ByVal nPlot As Integer)
        Dim szTest As String
        Dim bValFlag As Boolean
        Dim nEq1 As Integer
        Dim nLeftRight As AxisTypeLocation
        Dim nMax As Integer
        Dim nMin As Integer
        Dim nPlotVal As Integer
        Dim nSeg1 As Integer
        Dim nSegTot As Integer
        Dim szIdent As String
        Dim szText As String
        Dim szText2 As String
        Dim tText() As String
        Dim tPlotDataAxis As PlotDataAxis

        szIdent = "STDBASPlotScales" & CStr(nPlot)
        szText = ""
        szTest = INICode.ReadFromINIString(szSect, szIdent, szText)
        If szTest.Trim = "" Then Exit Sub
        tText = Split(szTest, ",")
        nSegTot = tText.Length
        If nSegTot <> 6 Then Exit Sub
        nPlotVal = nPlot

        szText2 = ""
        nSeg1 = 0
        For nLeftRight = AxisTypeLocation.LEFT To AxisTypeLocation.RIGHT
            nMin = 0
            nMax = 0
            tPlotDataAxis = mtPlotData(nPlotVal).tPlotDataAxis(nLeftRight)
            ' The location with enum value k reads fields 2k and 2k + 1, matching the order in
            ' which the saver writes its pairs.
            nEq1 = 2 * nLeftRight
            nMin = CInt(tText(nEq1))
            nMax = CInt(tText(nEq1 + 1))
            ' A pair is applied only if max is above min and both lie inside the axis's full
            ' range. With a range of 1 to 10000, "10,1000" is applied, while "1000,10" and
            ' "0,1000" are ignored and the axis keeps its current limits.
            If nMax > nMin Then
                bValFlag = (nMin >= tPlotDataAxis.sYLogMinValFull And nMin <= tPlotDataAxis.sYLogMaxValFull And (nMax >= tPlotDataAxis.sYLogMinValFull And nMax <= tPlotDataAxis.sYLogMaxValFull))
                If bValFlag Then
                    With mtPlotData(nPlotVal).tPlotDataAxis(nLeftRight)
                        .sScaleLims(PlotButOptions.PO_Y_MIN_P) = nMin
                        .sScaleLims(PlotButOptions.PO_Y_MAX_M) = nMax
                    End With
                End If
            End If
            ' Runs at the RIGHT location whether or not that location's pair was accepted.
            If nLeftRight = AxisTypeLocation.RIGHT Then ScaleLimsRightReplicate(CType(nPlot, PlotType), nLeftRight)
        Next nLeftRight
    End Sub

    ''' <summary>
    ''' Runs CalcParamVals on the module's key parameter values.
    ''' </summary>
    Public Sub BLS_CalcParamVals()
        CalcParamVals(mtKeyParamVals)
    End Sub


End Module
