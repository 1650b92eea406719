' Lays out and draws the right-hand sensor scale of a plot and the caption boxes beside it, plus a
' few helpers for lens markers. SensorPlot_01FindPlotLims gives axis limits, and
' SensorPlot_02FindSensorPositions stores each sensor's Y pixel per plot in mtSensorsCameras.
' SensorPlot_04yLinkSensorToMarker groups sensors sharing a pixel row into markers inside a
' SensorBox, keyed on that pixel. SensorPlot_05DisplaySensorBoxes then walks mtSensorBoxes, taking
' shared x positions from box 0. Per box it either clears the sensors' drawn state or picks one of
' three layouts: one line per sensor, one line per marker, or one caption for the whole box. Each
' drawing routine writes the rectangles and shown flags it drew back into the module arrays.
Option Strict Off
Option Explicit On
Imports Microsoft.VisualBasic.Compatibility
Imports System.Math
Imports VB = Microsoft.VisualBasic

Partial Module SystemStandardBasic

#Region "New Format Plot Graphic"
#End Region

#Region "Lenses Plot - Subroutines"
    ''' <summary>
    ''' Draws a lens marker only when its bPointerAndTextShownM flag is set. It draws a horizontal
    ''' stroke along the top edge of tRectPointerLMa, the outline of tRectPointerLMb, and a
    ''' connector from the right-middle of that box to the left-middle of the text rectangle. The
    ''' stored approximate EFL caption is laid out in tRectTextLM with the caller's StringFormat.
    ''' The marker must already carry its rectangles and caption; nothing is computed here.
    ''' </summary>
    Private Sub LensesPlot_05zDisplayLensMarker(ByVal objGraphics As System.Drawing.Graphics, ByVal objFont As System.Drawing.Font, ByVal objFontSmall As System.Drawing.Font, ByVal objPen As System.Drawing.Pen, ByVal objBrush As System.Drawing.Brush, ByVal stringFormat As StringFormat, ByVal nMarker As Integer, ByVal bDebug As Boolean)

        ' Draw a marker line from the old marker to the new one
        Dim nXStart As Integer, nXEnd As Integer
        Dim nYStart As Integer, nYEnd As Integer
        Dim szCaption As String
        Dim nLens As Integer
        Dim nMrk As Integer

        szCaption = ""

        nMrk = nMarker
        With mtLensMarkers(nMrk)
            If .bPointerAndTextShownM = True Then

                objGraphics.DrawLine(objPen, .tRectPointerLMa.Left, .tRectPointerLMa.Top, .tRectPointerLMa.Right, .tRectPointerLMa.Top)
                objGraphics.DrawRectangle(objPen, .tRectPointerLMb)
                nXStart = .tRectPointerLMb.Right
                ' Midpoints are Integer results of a Double division, so a half pixel rounds to
                ' even: Top 10, Bottom 21 gives 15.5, stored as 16; Top 10, Bottom 23 gives 16.5,
                ' also stored as 16.
                nYStart = (.tRectPointerLMb.Top + .tRectPointerLMb.Bottom) / 2
                nXEnd = .tRectTextLM.Left
                nYEnd = (.tRectTextLM.Top + .tRectTextLM.Bottom) / 2
                objGraphics.DrawLine(objPen, nXStart, nYStart, nXEnd, nYEnd)

                ' Draw the text box with the EFL caption
                If bDebug = True Then
                    objGraphics.DrawRectangle(objPen, .tRectTextLM)
                End If

                nLens = .colLensesAtMarkerOrdered(1)
                ' The caption text comes ready-made from the marker record rather than being built
                ' here.
                szCaption = .szCaptionEFLApprox
                objGraphics.DrawString(szCaption, objFontSmall, objBrush, .tRectTextLM, stringFormat)

            End If
        End With
    End Sub

    ''' <summary>
    ''' Builds the rectangle covering the sensor-name column to the right of the axis. It starts at
    ''' the right edge of the RIGHT axis outline and ends at the right edge of the RIGHT_SENSORNAMES
    ''' outer outline, inset 4 pixels at top and bottom. Example: axis right 300, names outer right
    ''' 480, top 20, height 400 gives X 300, Width 180, Y 24, Height 392.
    ''' </summary>
    Private Function LensesPlot_05xPrepClipRegion(ByVal nPlot As PlotType) As System.Drawing.Rectangle
        Dim szLDebug As System.Drawing.Rectangle
        Dim tLoc As AxisTypeLocation
        Dim tLsName As AxisTypeLocation

        ' FEB2012 Need to exclude the sensor text from the redraw...
        tLoc = AxisTypeLocation.RIGHT
        tLsName = AxisTypeLocation.RIGHT_SENSORNAMES
        szLDebug.X = mtPlotData(nPlot).tPlotDataAxis(tLoc).tOutlineRectAxis.Right
        szLDebug.Y = mtPlotData(nPlot).tPlotDataAxis(tLsName).tOutlineRectOuter.Top + 4
        szLDebug.Width = -mtPlotData(nPlot).tPlotDataAxis(tLoc).tOutlineRectAxis.Right + mtPlotData(nPlot).tPlotDataAxis(tLsName).tOutlineRectOuter.Right
        szLDebug.Height = mtPlotData(nPlot).tPlotDataAxis(tLsName).tOutlineRectOuter.Height - 8

        LensesPlot_05xPrepClipRegion = szLDebug

    End Function

    ''' <summary>
    ''' Draws a three-segment step. The first segment runs horizontally at the left Y to the mid X,
    ''' the second vertically at the mid X from left Y to right Y, and the third horizontally to the
    ''' right X at the right Y. With equal Y values the middle segment has zero length and the
    ''' result is a straight line.
    ''' </summary>
    Private Sub LensesPlot_05zDrawMarkerLines(ByVal objGraphics As System.Drawing.Graphics, ByVal objPenLines As System.Drawing.Pen, ByVal nXLinesLeft As Integer, ByVal nXLinesMid As Integer, ByVal nXLinesRight As Integer, ByVal nYLinesLeft As Integer, ByVal nYLinesRight As Integer)

        objGraphics.DrawLine(objPenLines, nXLinesLeft, nYLinesLeft, nXLinesMid, nYLinesLeft)
        objGraphics.DrawLine(objPenLines, nXLinesMid, nYLinesLeft, nXLinesMid, nYLinesRight)
        objGraphics.DrawLine(objPenLines, nXLinesMid, nYLinesRight, nXLinesRight, nYLinesRight)

    End Sub
#End Region

#Region "Sensor Plot - Subroutines"
    ''' <summary>
    ''' Reads the sensor plot's limits from the RIGHT axis data whatever nAxis is. X limits are
    ''' linear. Y limits come back as log10 values and are also returned converted to linear sizes.
    ''' nAxis is used only to turn the X limits into pixel columns.
    ''' </summary>
    Private Sub SensorPlot_01FindPlotLims(ByVal nPlot As PlotType, ByVal nAxis As AxisTypeLocation,
                                          ByRef sPlotXMin As Single, ByRef sPlotXMax As Single,
                                          ByRef sPlotLog10YMin As Single, ByRef sPlotLog10YMax As Single,
                                          ByRef sPlotYMin As Single, ByRef sPlotYMax As Single,
                                          ByRef nXPixMin As Integer, ByRef nXPixMax As Integer)

        ' This routine finds the plot axis limits for the sensor plot.
        ' It also returns the pixel coordinates of max and min X values

        ' NOTE that in a plot, the y direction has to be inverted.
        ' lowest pixel value = highest y value!

        Dim tPltData As PlotDataAxis
        Dim ix As Integer
        ix = nPlot
        tPltData = mtPlotData(nPlot).tPlotDataAxis(AxisTypeLocation.RIGHT)
        With tPltData
            sPlotXMin = PlotScaleLim(tPltData, PlotButOptions.PO_X_MIN_P)
            sPlotXMax = PlotScaleLim(tPltData, PlotButOptions.PO_X_MAX_M)
            sPlotLog10YMin = PlotScaleLim(tPltData, PlotButOptions.PO_Y_MIN_P)
            sPlotLog10YMax = PlotScaleLim(tPltData, PlotButOptions.PO_Y_MAX_M)
            ' Raising 10 to the log limit recovers the linear size: a log10 limit of -1 gives 0.1,
            ' and one of 2 gives 100.
            sPlotYMin = 10 ^ sPlotLog10YMin
            sPlotYMax = 10 ^ sPlotLog10YMax
        End With
        ' These pixel columns bound the X range; nXPixMin is where the debug ticks in
        ' SensorPlot_02FindSensorPositions start.
        nXPixMin = cnvX(nPlot, nAxis, sPlotXMin)
        nXPixMax = cnvX(nPlot, nAxis, sPlotXMax)

    End Sub
    ''' <summary>
    ''' Computes and stores, for each sensor in mtSensorsCameras from index 0 to mlSensorsCameras -
    ''' 1, its Y pixel on this plot in nYPixMarker(nPlot), from the log10 of its full size for this
    ''' plot. Drawing happens only in debug mode: the axis outlines, plus a short tick and caption
    ''' for each sensor lying strictly inside the Y limits. With no sensors the loop does not run
    ''' and nothing is stored.
    ''' </summary>
    Private Sub SensorPlot_02FindSensorPositions(ByVal objGraphics As System.Drawing.Graphics, ByVal objFont As System.Drawing.Font, ByVal objFontSmall As System.Drawing.Font, ByVal objPen As System.Drawing.Pen, ByVal objBrush As System.Drawing.Brush, ByVal nPlot As PlotType, ByVal bDebug As Boolean, ByVal sPlotLog10YMin As Single, ByVal sPlotLog10YMax As Single, ByVal sPlotYMin As Single, ByVal sPlotYMax As Single, ByVal nXPixMin As Integer, ByVal nXPixMax As Integer)

        ' This is the slow bit: figure out the positions of all sensors.
        ' This had to be done due to the complexity of the names
        ' of the sensors (see also the GetsensorNames() sub)

        Dim ixFirst As Long, ixLast As Long
        Dim ixx As Long
        Dim sSensorSize As Single
        Dim szCaption As String
        Dim szFormat As System.Drawing.StringFormat
        Dim sSensorPosLogSizeBP100 As Single
        Dim sCaptionSize As System.Drawing.SizeF
        Dim nYText As Integer
        Dim nYPix As Integer

        szFormat = New System.Drawing.StringFormat
        szFormat.LineAlignment = StringAlignment.Near

        ' Only the height of this sample caption is used, to centre each debug caption on its
        ' tick.
        sCaptionSize = objGraphics.MeasureString("1000x", objFontSmall)

        ixFirst = 0
        ixLast = mlSensorsCameras - 1

        Dim ix As Integer = nPlot
        ' Half the caption height is subtracted from a tick's Y so the text straddles it: height
        ' 14 gives 7, so a tick at Y 200 puts the text top at 193.
        nYText = sCaptionSize.Height / 2

        Dim xPixMid As Integer = cnvX(nPlot, AxisTypeLocation.RIGHT, 0)
        Dim xPixTick1 As Integer = nXPixMin
        ' Debug ticks run 4 pixels right of the left plot edge, and their captions start at the
        ' tick's right end.
        Dim xPixTick2 As Integer = nXPixMin + 4

        If bDebug = True Then
            If BLS_ShowCameraSensors() = True Then
                With mtPlotData(nPlot)
                    objGraphics.DrawRectangle(objPen, .tPlotDataAxis(AxisTypeLocation.RIGHT).tOutlineRectOuter)
                    objGraphics.DrawRectangle(objPen, .tPlotDataAxis(AxisTypeLocation.RIGHT).tOutlineRectAxis)
                End With
            End If
        End If

        For ixx = ixFirst To ixLast

            '----------------------------------------------------------------------------------
            ' SENSOR VALUES (10um sensor -> -1 on log10 scale
            ' CAPTIONS
            With mtSensorsCameras(ixx)

                ' Both branches read the size for the current plot and caption it as the size with
                ' one decimal followed by the name, so 23.6 and name A give "23.6 A".
                If nPlot = PlotType.DIMENSIONS Then
                    sSensorSize = .sSizeFullSize(nPlot)
                    szCaption = Format(sSensorSize, "0.0") & " " & .szName
                Else
                    sSensorSize = .sSizeFullSize(nPlot)
                    szCaption = Format(sSensorSize, "0.0") & " " & .szName
                End If

                ' FINAL STAGE - PLOTTING THE LINES AND TEXT
                sSensorPosLogSizeBP100 = Log10(sSensorSize)
                ' The y axis is inverted. For an image the TL corner is 0,0...
                ' so the axis has to be inverted if it is from an image
                ' So: to convert input coords into pixel coords when yaxis is from
                ' an image -> cnvY. To convert input coords into pixel coords
                ' when yaxis is linear, -> cnvYLin ( = invert cnvY )

                nYPix = cnvY(nPlot, AxisTypeLocation.RIGHT, sSensorPosLogSizeBP100)
                ' This stored pixel row is read back by SensorPlot_05z1DisplaySensor to place the
                ' sensor's pointer, and it is the value the marker keys are built from.
                .nYPixMarker(nPlot) = nYPix

                If bDebug = True Then
                    ' The comparisons are strict, so a sensor lying exactly on a limit gets its
                    ' pixel stored but no debug tick.
                    If sSensorPosLogSizeBP100 > sPlotLog10YMin And sSensorPosLogSizeBP100 < sPlotLog10YMax Then
                        ' draw the marker here
                        objGraphics.DrawLine(objPen, xPixTick1, nYPix, xPixTick2, nYPix)
                        objGraphics.DrawString(szCaption, objFontSmall, objBrush, xPixTick2, nYPix - nYText, szFormat)
                    End If
                End If

            End With

        Next ixx
        ' Only the StringFormat created here is disposed; the graphics objects passed in stay with
        ' the caller.
        szFormat.Dispose()


    End Sub


    ''' <summary>
    ''' Adds one sensor to a box's markers, keyed by its Y pixel, so sensors landing on the same
    ''' pixel row share a marker. tMarkers and dictKeysToMarkers grow together: a new key always
    ''' maps to the next array index, which equals the dictionary's count before the add. Example:
    ''' sensors at rows 120, 120 and 135 give marker 0 holding two sensors and marker 1 holding one.
    ''' </summary>
    Private Sub SensorPlot_04yLinkSensorToMarker(ByVal nPlot As PlotType, ByRef tSensorBox As SensorBox, ByVal nSensorInList As Integer, ByVal nYPixMarker As Integer)

        ' Add the sensor into the marker system.

        Dim nMarkerIndex As Integer
        Dim szMarkerKey As String
        szMarkerKey = SensorPlot_04zMarkerKey(nYPixMarker)

        With tSensorBox
            ' does the marker already exist?
            If .dictKeysToMarkers.ContainsKey(szMarkerKey) Then
                ' already got it, so add to the collection of sensors at this marker
                nMarkerIndex = .dictKeysToMarkers.Item(szMarkerKey)
                ' For an existing marker only the sensor is appended; the marker's Y pixel stays
                ' as it was set when the marker was made.
                .tMarkers(nMarkerIndex).colSensorsAtMarker.Add(nSensorInList)
            Else
                ' nope, item does not exist yet so add it to this sensor box
                nMarkerIndex = .dictKeysToMarkers.Count
                ' For the first marker the array is created fresh, dropping anything the box held
                ' before. Later markers extend the array with Preserve, so earlier entries keep
                ' their data.
                If nMarkerIndex = 0 Then
                    ReDim .tMarkers(nMarkerIndex)
                Else
                    ReDim Preserve .tMarkers(nMarkerIndex)
                End If
                .tMarkers(nMarkerIndex) = SensorPlot_04yMakeMarker(nSensorInList, nYPixMarker)
                .dictKeysToMarkers.Add(szMarkerKey, nMarkerIndex)
            End If
        End With

    End Sub


    ''' <summary>
    ''' Returns a marker reset to default values and then initialised with its Y pixel and first
    ''' sensor index.
    ''' </summary>
    Private Function SensorPlot_04yMakeMarker(ByVal nSensorInList As Integer, ByVal nYPixMarker As Integer) As SensorPixMarker

        ' Add a single new marker.

        Dim tNewMarker As SensorPixMarker

        tNewMarker = Nothing
        tNewMarker.initialise(nYPixMarker, nSensorInList)
        SensorPlot_04yMakeMarker = tNewMarker

    End Function


    ''' <summary>
    ''' Builds the same key as the pixel overload, but from the sensor's stored Y pixel for this
    ''' plot, so both routes reach the same marker.
    ''' </summary>
    Private Function SensorPlot_04zMarkerKey(ByVal nPlot As PlotType, ByVal nSensorInList As Integer) As String
        Dim ix As Integer
        ix = nSensorInList
        SensorPlot_04zMarkerKey = mtSensorsCameras(ix).nYPixMarker(nPlot)
    End Function

    ''' <summary>
    ''' The key is the Y pixel as decimal text, so 137 becomes "137". Two sensors therefore share a
    ''' marker only if their pixel rows are exactly equal.
    ''' </summary>
    Private Function SensorPlot_04zMarkerKey(ByVal nYPixMarker As Integer) As String
        ' Provide an alias for finding a single marker on this plot
        SensorPlot_04zMarkerKey = nYPixMarker
    End Function

    ''' <summary>
    ''' Maps a position in the box's ordered sensor collection to an index into mtSensorsCameras.
    ''' Callers pass positions from 1 to the collection's count.
    ''' </summary>
    Private Function getSensorInList(ByVal tSensorBox As SensorBox, ByVal nSensor As Integer) As Integer
        getSensorInList = tSensorBox.colKeysToSensorsOrdered(nSensor)
    End Function

    ''' <summary>
    ''' Reads back the Y pixel that SensorPlot_02FindSensorPositions stored for this sensor and
    ''' plot.
    ''' </summary>
    Private Function SensorPlot_04mGetSensorYPixMarker(ByVal nPlot As PlotType, ByVal nSensorInList As Integer) As Integer
        Dim ix As Integer
        ix = nSensorInList
        SensorPlot_04mGetSensorYPixMarker = mtSensorsCameras(ix).nYPixMarker(nPlot)
    End Function

    ''' <summary>
    ''' Recomputes the log10 size from the sensor record, the same value
    ''' SensorPlot_02FindSensorPositions turns into a pixel row; a size of 10 gives 1.
    ''' </summary>
    Private Function SensorPlot_04mGetSensorYLog10(ByVal nPlot As PlotType, ByVal nSensorInList As Integer) As Single
        Dim ix As Integer
        ix = nSensorInList
        SensorPlot_04mGetSensorYLog10 = Log10(mtSensorsCameras(ix).sSizeFullSize(nPlot))
    End Function

    ''' <summary>
    ''' Draws or hides each sensor box of this plot in index order. The x positions of pointer and
    ''' text box are taken from box 0 only and reused for all later boxes through tItemCoords.
    ''' Vertical placement is worked out per box by the callee. Boxes marked INVISIBLE have their
    ''' sensors' stored drawing state cleared instead of being drawn.
    ''' </summary>
    Private Sub SensorPlot_05DisplaySensorBoxes(ByVal objGraphics As System.Drawing.Graphics, ByVal objFont As System.Drawing.Font, ByVal objFontSmall As System.Drawing.Font, ByVal objPen As System.Drawing.Pen, ByVal objBrush As System.Drawing.Brush, ByVal sizeOfString As SizeF, ByVal nPlot As PlotType, ByVal nPlotAlt As PlotType, ByVal bDebug As Boolean)

        Dim nLastBox As Integer
        Dim ixxx As Integer
        Dim tItemCoords As SensorItemDrgCoords
        nLastBox = mtSensorBoxes(nPlot).nBoxes - 1

        For ixxx = 0 To nLastBox

            '----------------------------------------------------------------------------------
            ' JAN2012 Re-work into subroutine to try to combine with other plots
            With tItemCoords
                ' The debug label shows box index and sensor count, placed three-quarters across
                ' the outline and centred vertically. Example: outline top 100, height 60 and
                ' string height 14 give a text top of 123.
                If bDebug = True And Not mtSensorBoxes(nPlot).tSensorBoxes(ixxx).nVisibility = SensorBoxVisibility.INVISIBLE Then
                    Dim szBoxCaption As String
                    Dim ixTextLeft As Integer
                    Dim ixTextTop As Integer
                    szBoxCaption = "B5:" & CStr(ixxx) & " " & mtSensorBoxes(nPlot).tSensorBoxes(ixxx).colKeysToSensorsOrdered.Count
                    ixTextTop = mtSensorBoxes(nPlot).tSensorBoxes(ixxx).tRectFullOutline.Top + _
                        (mtSensorBoxes(nPlot).tSensorBoxes(ixxx).tRectFullOutline.Height - sizeOfString.Height) / 2
                    ixTextLeft = mtSensorBoxes(nPlot).tSensorBoxes(ixxx).tRectFullOutline.Left + _
                                3 / 4 * mtSensorBoxes(nPlot).tSensorBoxes(ixxx).tRectFullOutline.Width

                    objGraphics.DrawString(szBoxCaption, objFontSmall, objBrush, ixTextLeft, ixTextTop)

                End If

                ' Example: box 0 at left 600 with width 120 gives a pointer from 600 to 605, a
                ' text box left of 605 + SENSOR_TEXT_OFFSET and a text width of 103. These values
                ' are taken from box 0 even when that box is INVISIBLE.
                If ixxx = 0 Then
                    .nXPointerLHS = mtSensorBoxes(nPlot).tSensorBoxes(0).tRectFullOutline.Left
                    .nXPointerRHS = .nXPointerLHS + 5
                    .nTextBoxLeft = .nXPointerRHS + SENSOR_TEXT_OFFSET
                    .nTextBoxWidth = mtSensorBoxes(nPlot).tSensorBoxes(0).tRectFullOutline.Width - 15 - 2
                    .nTextBoxHeight = sizeOfString.Height
                    ' This half height, rounded to even on .5, is subtracted from a line's middle
                    ' to get its text top.
                    .nTextHeight2 = .nTextBoxHeight / 2
                End If

                If mtSensorBoxes(nPlot).tSensorBoxes(ixxx).nVisibility = SensorBoxVisibility.INVISIBLE Then
                    SensorPlot_05zHideSensorBox(nPlot, ixxx)
                Else
                    SensorPlot_05zDisplaySensorBox(objGraphics, objFont, objFontSmall, objPen, objBrush, sizeOfString, nPlot, nPlotAlt, ixxx, tItemCoords, bDebug)
                End If

            End With
            '----------------------------------------------------------------------------------
        Next ixxx


    End Sub


    ''' <summary>
    ''' Picks a layout for one visible box from how many caption lines it can hold
    ''' (nLinesOfTextPossible). It uses one line per sensor if all its sensors fit, else one line
    ''' per marker if the markers fit, else a single caption for the whole box. In the first two
    ''' layouts the box height is split into equal slots filled from the bottom up. Each slot's
    ''' middle sets that line's text top in tItemCoords before the drawing routine is called.
    ''' </summary>
    Private Sub SensorPlot_05zDisplaySensorBox(ByVal objGraphics As System.Drawing.Graphics, ByVal objFont As System.Drawing.Font, ByVal objFontSmall As System.Drawing.Font, ByVal objPen As System.Drawing.Pen, ByVal objBrush As System.Drawing.Brush, ByVal sizeOfString As SizeF, ByVal nPlot As PlotType, ByVal nPlotAlt As PlotType, ByVal nBox As Integer, ByVal tItemCoords As SensorItemDrgCoords, ByVal bDebug As Boolean)

        ' Make an Individual Sensor Box (SensorBox) for a single location outide a lens.
        ' This maps onto a series of sensors with identical properties and cameras in this location


        Dim nLinesTextNeeded As Integer
        Dim nLinesTextPerLine As Integer
        Dim ixx As Integer
        Dim nSensorInList As Integer
        Dim nYPix As Integer
        Dim nMarkers As Integer
        Dim nSensorsVisible As Integer
        Dim nPlotText As Integer

        Dim szPrefix As String

        szPrefix = ""

        If bDebug = True Then
            szPrefix = "S: "
        End If

        nPlotText = nPlot
        With mtSensorBoxes(nPlotText).tSensorBoxes(nBox)
            nLinesTextNeeded = .colKeysToSensorsOrdered.Count
            nSensorsVisible = .nSensorsVisible

            nMarkers = .dictKeysToMarkers.Count

            nLinesTextPerLine = .nLinesOfTextPossible
            ' Slot height for the per-sensor layout, using the box's stored nSensorsVisible: a
            ' 90-pixel box with 3 visible sensors gives 30.
            nYPix = .tRectFullOutline.Height / nSensorsVisible
        End With


        If nLinesTextNeeded <= nLinesTextPerLine Then

            '-------------------------------------------------------------------------------------------------
            ' SENSORBOX (1/4) - SPACE TO SPLIT THE SENSORS
            ' There is space to display the sensors as a group - split the space into enough bins that
            ' each sensor can be displayed in the space. Note that this case (NEEDED<=LINESPERLINE) only
            ' happens if the markers are hidden or the space is smaller than anticipated....

            For ixx = 1 To nSensorsVisible
                ' Slot middles are measured from the box top, bottom slot first. With slots of 30
                ' and 3 sensors, ixx 1, 2 and 3 give 75, 45 and 15, so the first ordered sensor
                ' sits lowest.
                tItemCoords.nTextBoxMidRelative = CInt(nYPix * (nSensorsVisible + 0.5 - ixx))
                nSensorInList = getSensorInList(mtSensorBoxes(nPlotText).tSensorBoxes(nBox), ixx)
                With mtSensorBoxes(nPlotText).tSensorBoxes(nBox)
                    ' The text top is the box top plus the slot middle minus half the text height:
                    ' top 200, middle 75 and half height 7 give 268.
                    tItemCoords.nTextTop = .tRectFullOutline.Top + tItemCoords.nTextBoxMidRelative - tItemCoords.nTextHeight2
                    SensorPlot_05z1DisplaySensor(objGraphics, objFont, objFontSmall, objPen, objBrush, nPlot, nPlotAlt, nSensorInList, nBox, bDebug, .tRectFullOutline, tItemCoords, szPrefix)
                End With
            Next ixx

            '-------------------------------------------------------------------------------------------------
            ' SENSORBOX (2/4) - TOO MUCH FOR SEPARATE SENSORS
            ' Find the first nSensorsVisible/nLinesTextPerLine Markers and display text for sensors at
            ' that marker.
        ElseIf nMarkers <= nLinesTextPerLine Then

            ' Per-marker slots: a 100-pixel box with 4 markers gives slots of 25. The middles
            ' 87.5, 62.5, 37.5 and 12.5 round to even as 88, 62, 38 and 12. ixx is passed on as a
            ' 1-based marker number.
            nYPix = mtSensorBoxes(nPlotText).tSensorBoxes(nBox).tRectFullOutline.Height / nMarkers
            For ixx = 1 To nMarkers
                tItemCoords.nTextBoxMidRelative = CInt((nMarkers - ixx + 0.5) * nYPix)
                With mtSensorBoxes(nPlotText).tSensorBoxes(nBox)
                    tItemCoords.nTextTop = .tRectFullOutline.Top + tItemCoords.nTextBoxMidRelative - tItemCoords.nTextHeight2
                    SensorPlot_05z2DisplayMarker(objGraphics, objFont, objFontSmall, objPen, objBrush, nPlot, nPlotAlt, ixx, nBox, bDebug, tItemCoords)
                End With
            Next ixx

        Else

            '-------------------------------------------------------------------------------------------------
            ' SENSORBOX (3/4) SMALL ENOUGH FOR ONE BOX
            ' Local section for one sensor bin - put sensor name in middle of box
            With mtSensorBoxes(nPlotText).tSensorBoxes(nBox)
                nYPix = .tRectFullOutline.Height
                ' In the whole-box layout the caption is centred on the box; a height of 90 puts
                ' the middle 45 below the top.
                tItemCoords.nTextBoxMidRelative = 1 / 2 * nYPix
                tItemCoords.nTextTop = .tRectFullOutline.Top + tItemCoords.nTextBoxMidRelative - tItemCoords.nTextHeight2
                SensorPlot_05z3DisplaySensorBox(objGraphics, objFont, objFontSmall, objPen, objBrush, nPlot, nPlotAlt, nBox, bDebug, tItemCoords)
            End With

            '-------------------------------------------------------------------------------------------------
        End If


    End Sub

    ''' <summary>
    ''' Draws one sensor's pointer and caption at the text row chosen by the caller. If the pointer
    ''' tip at the sensor's stored Y pixel falls outside the parent box grown by 2 pixels on each
    ''' side, nothing is drawn and the sensor's stored flag and rectangles keep their previous
    ''' values. When drawn, the pointer and text rectangles and a shown flag are saved on the sensor
    ''' for this plot.
    ''' </summary>
    Private Sub SensorPlot_05z1DisplaySensor(ByVal objGraphics As System.Drawing.Graphics, _
                                             ByVal objFont As System.Drawing.Font, ByVal objFontSmall As System.Drawing.Font, _
                                             ByVal objPen As System.Drawing.Pen, ByVal objBrush As System.Drawing.Brush, ByVal nPLot As Integer, ByVal nPlotAlt As Integer, _
                                             ByVal nSensorInList As Integer, ByVal nBox As Integer, ByVal bDebug As Boolean, _
                                             ByVal trectSensorBoxParent As System.Drawing.Rectangle, ByVal tSensorCoords As SensorItemDrgCoords, _
                                             ByVal szSourcePrefix As String)

        Dim tRectPointer As System.Drawing.Rectangle = New System.Drawing.Rectangle()
        Dim tRectSensor As System.Drawing.Rectangle = New System.Drawing.Rectangle()
        Dim szCaption As String
        Dim nYPix As Integer

        nYPix = mtSensorsCameras(nSensorInList).nYPixMarker(nPLot)

        With tSensorCoords

            ' The pointer is a 2-pixel-tall strip from nXPointerLHS to nXPointerRHS, starting one
            ' pixel above the sensor row: LHS 600, RHS 605 and row 150 give (600, 149, 5, 2).
            tRectPointer = New Rectangle(.nXPointerLHS, nYPix - 1, .nXPointerRHS - .nXPointerLHS, 2)

            ' Rectangle is a value type, so growing this parameter copy by 2 pixels per side lets
            ' sensors on the box edge pass the check without changing the caller's rectangle.
            trectSensorBoxParent.Inflate(2, 2)

            If trectSensorBoxParent.Contains(.nXPointerRHS, nYPix) = False Then
                ' Do nothing - no space for the box in this location

            Else

                objGraphics.DrawRectangle(objPen, tRectPointer)

                tRectSensor = New Rectangle(.nTextBoxLeft, .nTextTop, .nTextBoxWidth, .nTextBoxHeight)
                ' Draw the text box with the sensor caption
                With mtSensorsCameras(nSensorInList)

                    .bPointerAndTextShownS(nPLot) = True
                    ' The caption is the optional prefix, the name, the size in this plot's units,
                    ' then the alternate plot's size in brackets. DIMENSIONS sizes are whole
                    ' millimetres (23.6 gives 24mm); other plots use the um format.
                    szCaption = szSourcePrefix & .szName
                    If nPLot = PlotType.DIMENSIONS Then
                        szCaption = szCaption & " " & Format(.sSizeFullSize(nPLot), "0mm")
                    Else
                        szCaption = szCaption & " " & Format(.sSizeFullSize(nPLot), "0.#um")
                    End If
                    If nPlotAlt = PlotType.DIMENSIONS Then
                        szCaption = szCaption & " [" & Format(.sSizeFullSize(nPlotAlt), "0mm]")
                    Else
                        szCaption = szCaption & " [" & Format(.sSizeFullSize(nPlotAlt), "0.#um]")
                    End If
                    If bDebug = True Then
                        szCaption = szCaption & " " & nSensorInList & "  " & nBox
                    End If

                    .tRectPointerS(nPLot) = tRectPointer
                    .tRectTextS(nPLot) = tRectSensor

                    If bDebug = True Then
                        objGraphics.DrawRectangle(objPen, .tRectTextS(nPLot))
                    End If

                    objGraphics.DrawString(szCaption, objFontSmall, objBrush, .tRectTextS(nPLot))
                    ' The connector runs from the pointer tip at the sensor row to the middle of
                    ' the text box's left edge, which is the row the caller centred the text on,
                    ' give or take rounding.
                    objGraphics.DrawLine(objPen, tSensorCoords.nXPointerRHS, nYPix, tSensorCoords.nTextBoxLeft, tSensorCoords.nTextTop + tSensorCoords.nTextHeight2)

                End With

            End If
        End With
    End Sub


    ''' <summary>
    ''' Draws one marker line of a box; nMarker is 1-based and is converted to the 0-based tMarkers
    ''' index. A marker with one sensor is drawn by SensorPlot_05z1DisplaySensor, leaving this
    ''' routine's own caption empty. With several sensors the caption counts them and joins their
    ''' names with '/', so three sensors give "3 units: " followed by A/B/C. In both cases a
    ''' chartreuse pointer is drawn at the marker's Y pixel, and the marker records its rectangles
    ''' and shown flag.
    ''' </summary>
    Private Sub SensorPlot_05z2DisplayMarker(ByVal objGraphics As System.Drawing.Graphics, ByVal objFont As System.Drawing.Font, ByVal objFontSmall As System.Drawing.Font, ByVal objPen As System.Drawing.Pen, ByVal objBrush As System.Drawing.Brush, ByVal nPlot As PlotType, ByVal nPlotAlt As PlotType, ByVal nMarker As Integer, ByVal nBox As Integer, ByVal bDebug As Boolean, ByVal tItemCoords As SensorItemDrgCoords)

        Dim szPrefix As String
        Dim tRectPointer As System.Drawing.Rectangle = New System.Drawing.Rectangle()
        Dim tRectSensor As System.Drawing.Rectangle = New System.Drawing.Rectangle()
        Dim szCaption As String
        Dim nMarkerInList As Integer
        Dim nYPix As Integer
        Dim nSensorsHere As Integer
        Dim nSensorInList As Integer
        Dim ix As Integer
        Dim pnMarkerLine As Pen
        Dim brushMarker As Brush

        szCaption = ""

        ' Display positions run from 1 and the array from 0, so marker 1 is tMarkers(0).
        nMarkerInList = nMarker - 1
        pnMarkerLine = New Pen(Color.Chartreuse)
        brushMarker = Brushes.Chartreuse

        szPrefix = ""

        If bDebug = True Then
            szPrefix = "M: "
        End If

        With mtSensorBoxes(nPlot).tSensorBoxes(nBox)
            nYPix = .tMarkers(nMarkerInList).nYPix

            nSensorsHere = .tMarkers(nMarkerInList).colSensorsAtMarker.Count

            If nSensorsHere = 1 Then
                nSensorInList = .tMarkers(nMarkerInList).colSensorsAtMarker.Item(1)
                SensorPlot_05z1DisplaySensor(objGraphics, objFont, objFontSmall, objPen, objBrush, nPlot, nPlotAlt, nSensorInList, nBox, bDebug, .tRectFullOutline, tItemCoords, szPrefix)
            Else
                szCaption = Format(nSensorsHere, "0 units: ")
                For ix = 1 To nSensorsHere
                    nSensorInList = .tMarkers(nMarkerInList).colSensorsAtMarker.Item(ix)
                    szCaption = szCaption & mtSensorsCameras(nSensorInList).szName
                    If ix < nSensorsHere Then
                        szCaption = szCaption & "/"
                    End If
                Next ix
            End If
        End With

        tRectPointer = New Rectangle(tItemCoords.nXPointerLHS, nYPix - 1, tItemCoords.nXPointerRHS - tItemCoords.nXPointerLHS, 2)
        ' The marker pointer is filled and then outlined after any sensor drawing, so it sits on
        ' top of a sensor pointer at the same row.
        objGraphics.FillRectangle(brushMarker, tRectPointer)
        objGraphics.DrawRectangle(pnMarkerLine, tRectPointer)
        tRectSensor = New Rectangle(tItemCoords.nTextBoxLeft, tItemCoords.nTextTop, tItemCoords.nTextBoxWidth, tItemCoords.nTextBoxHeight)

        ' Draw the text box with the sensor caption
        If bDebug = True Then
            objGraphics.DrawRectangle(objPen, tRectSensor)
        End If
        ' With a single sensor this draws an empty string, so only the pointer and connector are
        ' added over the sensor's own drawing.
        objGraphics.DrawString(szCaption, objFontSmall, objBrush, tRectSensor)
        objGraphics.DrawLine(objPen, tItemCoords.nXPointerRHS, nYPix, tItemCoords.nTextBoxLeft, tItemCoords.nTextTop + tItemCoords.nTextHeight2)

        With mtSensorBoxes(nPlot).tSensorBoxes(nBox).tMarkers(nMarkerInList)
            .bPointerAndTextShownM = True
            .tRectTextM = tRectSensor
            .tRectPointerM = tRectPointer
        End With
        ' Only the pen created here is disposed; Brushes.Chartreuse is a shared stock brush.
        pnMarkerLine.Dispose()

    End Sub

    ''' <summary>
    ''' Draws the whole-box layout: a bracket of three lines spanning the box from one pixel below
    ''' its top to one pixel above its bottom, with a connector from the bracket's midpoint to the
    ''' caption. One sensor is drawn through SensorPlot_05z1DisplaySensor, and the box caption stays
    ''' empty. Several sensors give a count followed by their names joined with '/'. The box then
    ''' records its pointer and text rectangles and its shown flag.
    ''' </summary>
    Private Sub SensorPlot_05z3DisplaySensorBox(ByVal objGraphics As System.Drawing.Graphics, ByVal objFont As System.Drawing.Font, ByVal objFontSmall As System.Drawing.Font, ByVal objPen As System.Drawing.Pen, ByVal objBrush As System.Drawing.Brush, ByVal nPlot As PlotType, ByVal nPlotAlt As PlotType, _
        ByVal nBox As Integer, ByVal bDebug As Boolean, ByVal tItemCoords As SensorItemDrgCoords)
        Dim szPrefix As String
        Dim tRectPointer As System.Drawing.Rectangle = New System.Drawing.Rectangle()
        Dim tRectSensor As System.Drawing.Rectangle = New System.Drawing.Rectangle()
        Dim nSensorInList As Integer
        Dim nPlotSens As Integer
        Dim nSensorsHere As Integer
        Dim ix As Integer
        Dim szCaptionNocaption As String
        Dim YT As Integer, YB As Integer, YMID As Integer

        szCaptionNocaption = ""

        szPrefix = ""

        If bDebug = True Then
            szPrefix = "G: "
        End If

        nPlotSens = nPlot

        YT = mtSensorBoxes(nPlotSens).tSensorBoxes(nBox).tRectFullOutline.Top + 1
        YB = mtSensorBoxes(nPlotSens).tSensorBoxes(nBox).tRectFullOutline.Bottom - 1
        ' Integer midpoint with halves rounding to even: YT 101 and YB 198 give 149.5, stored as
        ' 150.
        YMID = (YT + YB) / 2

        nSensorsHere = mtSensorBoxes(nPlotSens).tSensorBoxes(nBox).colKeysToSensorsOrdered.Count

        If nSensorsHere = 1 Then
            nSensorInList = mtSensorBoxes(nPlotSens).tSensorBoxes(nBox).colKeysToSensorsOrdered.Item(1)
            SensorPlot_05z1DisplaySensor(objGraphics, objFont, objFontSmall, objPen, objBrush, nPlot, nPlotAlt, nSensorInList, nBox, bDebug, _
                mtSensorBoxes(nPlotSens).tSensorBoxes(nBox).tRectFullOutline, tItemCoords, szPrefix)
        Else
            szCaptionNocaption = Format(nSensorsHere, "0 units: ")
            For ix = 1 To nSensorsHere
                nSensorInList = mtSensorBoxes(nPlotSens).tSensorBoxes(nBox).colKeysToSensorsOrdered.Item(ix)
                szCaptionNocaption = szCaptionNocaption & mtSensorsCameras(nSensorInList).szName
                If ix < nSensorsHere Then
                    szCaptionNocaption = szCaptionNocaption & "/"
                End If
            Next ix
        End If

        With mtSensorBoxes(nPlotSens).tSensorBoxes(nBox)
            ' The pointer rectangle spans the bracket's full height and is stored on the box; what
            ' appears on screen is the bracket lines drawn below.
            tRectPointer = New Rectangle(tItemCoords.nXPointerLHS, YT, tItemCoords.nXPointerRHS - tItemCoords.nXPointerLHS, YB - YT)
            ' The bracket arms start 2 pixels right of the pointer's left edge and meet the
            ' vertical stroke at nXPointerRHS.
            Dim nXLinesStart As Integer = tItemCoords.nXPointerLHS + 2
            objGraphics.DrawLine(objPen, nXLinesStart, YT, tItemCoords.nXPointerRHS, YT)
            objGraphics.DrawLine(objPen, tItemCoords.nXPointerRHS, YT, tItemCoords.nXPointerRHS, YB)
            objGraphics.DrawLine(objPen, tItemCoords.nXPointerRHS, YB, nXLinesStart, YB)

            tRectSensor = New Rectangle(tItemCoords.nTextBoxLeft, tItemCoords.nTextTop, tItemCoords.nTextBoxWidth, tItemCoords.nTextBoxHeight)

            ' Draw the text box with the sensor caption
            If bDebug = True Then
                objGraphics.DrawRectangle(objPen, tRectSensor)
            End If
            objGraphics.DrawString(szCaptionNocaption, objFontSmall, objBrush, tRectSensor)
            objGraphics.DrawLine(objPen, tItemCoords.nXPointerRHS, YMID, tItemCoords.nTextBoxLeft, tItemCoords.nTextTop + tItemCoords.nTextHeight2)

            .bPointerAndTextShownB = True
            .tRectTextB = tRectSensor
            .tRectPointerB = tRectPointer
        End With

    End Sub


    ''' <summary>
    ''' Clears the drawn state of every sensor in the box, walking the ordered collection from 1 to
    ''' its count. Nothing is drawn, and the box's own marker and B fields are left as they are.
    ''' </summary>
    Private Sub SensorPlot_05zHideSensorBox(ByVal nPlot As PlotType, ByVal nBox As Integer)
        ' Hide the sensor names and the lines for a single sensor box
        Dim ix As Integer
        Dim nSensorInList As Integer
        Dim nSensorsHere As Integer
        nSensorsHere = mtSensorBoxes(nPlot).tSensorBoxes(nBox).colKeysToSensorsOrdered.Count
        For ix = 1 To nSensorsHere
            nSensorInList = getSensorInList(mtSensorBoxes(nPlot).tSensorBoxes(nBox), ix)
            SensorPlot_05zHideSensor(nSensorInList, nPlot)
        Next ix
    End Sub
    ''' <summary>
    ''' Resets the sensor's shown flag for this plot and replaces both stored rectangles with the
    ''' placeholder from SensorPlot_HiddenRect.
    ''' </summary>
    Private Sub SensorPlot_05zHideSensor(ByVal nSensorInList As Integer, ByVal nPlot As PlotType)
        ' Hide the sensor name and the lines for a single sensor

        Dim ix As Integer

        ix = nSensorInList

        With mtSensorsCameras(ix)
            .bPointerAndTextShownS(nPlot) = False
            .tRectTextS(nPlot) = SensorPlot_HiddenRect()
            .tRectPointerS(nPlot) = SensorPlot_HiddenRect()
        End With

    End Sub

    ''' <summary>
    ''' Placeholder rectangle at the origin, SENSOR_TEXT_OFFSET wide and high; a new value is
    ''' returned on each call.
    ''' </summary>
    Private Function SensorPlot_HiddenRect() As System.Drawing.Rectangle

        Dim tRectHiddenSensor As System.Drawing.Rectangle = New System.Drawing.Rectangle(0, 0, SENSOR_TEXT_OFFSET, SENSOR_TEXT_OFFSET)
        SensorPlot_HiddenRect = tRectHiddenSensor
    End Function

#End Region
End Module
