' Draws the diffraction-limit f-number ladders beside the resolution plot's right axis, the thick
' curve that joins the current key-parameter values across each plot's three axes, and the
' scale-limit buttons, and turns mouse clicks and drags on the plots into key-parameter and
' scale-limit changes. Geometry comes from the rectangles in mtPlotData, and pixel/value mapping
' goes through cnvX, cnvY and invCnvY on log10 values for log axes. Three pieces of module state
' link the calls. mrectScaleLimButtons is written when the buttons are drawn and read on mouse up,
' so buttons must be drawn before their clicks can be found. mnInDragPlot and mnInDragAxis are set
' by PlotMouseDownHitChk and read by PlotMouseDragDuring, so a drag needs a successful mouse down
' first. Every value change is written into mtKeyParamVals and then followed by BLS_CalcParamVals.
Option Strict Off
Option Explicit On

Partial Module SystemStandardBasic

#Region "Private Definitions etc."


#End Region

#Region "PlotDraw procedures"

    ''' <summary>
    ''' Builds two ladders of f-numbers for the resolution plot's right axis: a red one at the
    ''' cutoff resolution and a blue one at the 50% MTF resolution. The candidate f-numbers run from
    ''' nGridSpacing (8) down to 1, and only those whose resolution exceeds 1 are kept. Each ladder
    ''' gets one extra point appended at its end before it is drawn.
    ''' </summary>
    Private Sub Plot06DiffractionLimitLadders(ByVal objGraphics As Graphics, ByVal objFontSmall As Font, ByVal objPen As Pen, ByVal objBrush As Brush)

        Dim sFNos() As Single
        Dim nYPix() As Int32
        Dim i As Int32, nFRow As Int32, nPts As Int32
        Dim nXPixR As Int32
        Dim nLadderFBASpacing As Int32
        Dim nGridSpacing As Int32
        Dim nLength As Int32
        Dim sngMax As Single
        Dim nXTmp As Int32
        Dim rectClip As Rectangle
        Dim stringFormat As StringFormat
        Dim sizeOfString As SizeF
        Dim nTextWidth As Int32

        stringFormat = New StringFormat
        stringFormat.LineAlignment = StringAlignment.Near

        ' The width of the sample label "f1.4" sets the tick length in the helper, which uses a
        ' quarter of it.
        sizeOfString = objGraphics.MeasureString("f1.4", objFontSmall)

        nGridSpacing = 8

        With mtPlotData(PlotType.RESOLUTIONS).tPlotDataAxis(AxisTypeLocation.RIGHT)

            sngMax = PlotScaleLim(mtPlotData(PlotType.RESOLUTIONS).tPlotDataAxis(AxisTypeLocation.RIGHT), PlotButOptions.PO_X_MIN_P)
            ' The ladder's right edge sits 3 pixels left of the x pixel for sngMax scaled by
            ' TICK_SF_MAJOR on the right resolution axis.
            nXPixR = CInt(cnvX(PlotType.RESOLUTIONS, AxisTypeLocation.RIGHT, sngMax * TICK_SF_MAJOR)) - 3
            rectClip = .tOutlineRectAxis
            ' Inflate(200, 0) widens the clip by 200 pixels on each side and leaves the height
            ' unchanged, so labels and footers can spread sideways past the axis column but not
            ' above or below it.
            rectClip.Inflate(200, 0)

            '***********************

            ReDim sFNos(0)
            ReDim nYPix(0)
            nFRow = -1
            ' Walking from 8 down puts the largest f-number, which has the coarsest resolution, at
            ' index 0; the helper treats index 0 as the top of the ladder.
            For i = nGridSpacing To 1 Step -1

                ' With the fixed wavelength value, f8 gives a cutoff of 1 / (8 × 0.000546) ≈
                ' 228.9, and MTFToResUM turns that into ≈ 2.18, so it is kept. f4 gives ≈ 1.09 and
                ' is kept, while f3 gives ≈ 0.82 and is dropped, so this loop keeps 8, 7, 6, 5 and
                ' 4.
                If MTFToResUM(MTFCutoff(i)) > 1 Then
                    nFRow = nFRow + 1
                    ReDim Preserve sFNos(nFRow)
                    ReDim Preserve nYPix(nFRow)
                    sFNos(nFRow) = i
                    nYPix(nFRow) = MTFPixYCutoff(sFNos(nFRow))
                End If
            Next i
            ' The extra element gets no tick and no label; the helper uses it only as the far end
            ' of the two vertical rails (nYPix(nLength)).
            nFRow = nFRow + 1
            ReDim Preserve sFNos(nFRow)
            ReDim Preserve nYPix(nFRow)
            ' After ReDim Preserve the new element is zero, so this stores -1. MTFPixYFiftyPC
            ' takes the absolute value before the logarithm.
            sFNos(nFRow) = sFNos(nFRow) - 1
            nYPix(nFRow) = MTFPixYFiftyPC(sFNos(nFRow))

            Plot06DiffractionLimitLadder(objGraphics, objFontSmall, objPen, objBrush, nXPixR, sFNos, nYPix, True, sizeOfString, rectClip)

            '***********************

            ReDim sFNos(0)
            ReDim nYPix(0)
            nFRow = -1
            For i = nGridSpacing To 1 Step -1

                ' The test uses the 50% MTF frequency, which is MTF_AT_50PC times the cutoff, so
                ' which f-numbers pass depends on that constant rather than on the cutoff test
                ' above.
                If MTFToResUM(MTFFiftyPC(i)) > 1 Then
                    nFRow = nFRow + 1
                    ReDim Preserve sFNos(nFRow)
                    ReDim Preserve nYPix(nFRow)
                    sFNos(nFRow) = i
                    nYPix(nFRow) = MTFPixYFiftyPC(sFNos(nFRow))
                End If
            Next i
            nFRow = nFRow + 1
            ReDim Preserve sFNos(nFRow)
            ReDim Preserve nYPix(nFRow)
            sFNos(nFRow) = sFNos(nFRow) - 1
            nYPix(nFRow) = MTFPixYFiftyPC(sFNos(nFRow))

            ' False selects the blue 50% layout, with ticks and labels to the right of the rails.
            Plot06DiffractionLimitLadder(objGraphics, objFontSmall, objPen, objBrush, nXPixR, sFNos, nYPix, False, sizeOfString, rectClip)

        End With
        stringFormat.Dispose()

    End Sub

    ''' <summary>
    ''' Draws one ladder from parallel arrays: sFNos holds f-numbers and nYPix their pixel rows,
    ''' with the last element used only to end the rails. bLadderCutoff picks the colour, a left
    ''' shift of SENSOR_TEXT_OFFSET, and whether ticks and labels go left of the rails (true) or
    ''' right of them (false). The pen's colour is changed here and is not put back.
    ''' </summary>
    Private Sub Plot06DiffractionLimitLadder(ByVal objGraphics As Graphics, ByVal objFontSmall As Font, ByVal objPen As Pen, ByVal objBrushT As Brush, ByVal nXPixR As Int32, ByVal sFNos() As Single, ByVal nYPix() As Int32, ByVal bLadderCutoff As Boolean, ByVal sizeOfString As SizeF, ByRef tRectClip As Rectangle)

        Dim brushBack As SolidBrush
        Dim nXTmp As Int32
        Dim nYB As Int32, nWidthTick As Int32, nWidthText As Int32
        Dim nXTextPix As Int32, nXTickR As Int32, nXTickL As Int32, nWidthTextMax As Int32
        Dim nPixShift As Int32
        Dim i As Int32
        Dim stringFormat As StringFormat
        Dim nLength As Int32
        Dim nTickMax As Int32
        Dim nTextR As Int32, nXText As Int32, nYText As Int32
        Dim strText As String
        Dim sngTmp As Single
        Dim brushTextCutoff As Brush
        Dim sizeOfStringTmp As SizeF

        ' nLength indexes the appended end point; ticks and labels only use indices 0 to nLength -
        ' 1.
        nLength = sFNos.Length - 1

        nWidthTick = CInt(sizeOfString.Width * 0.25)
        nWidthText = 3
        nYB = 3
        nPixShift = SENSOR_TEXT_OFFSET

        ' Replace discards any clip the caller had set; ResetClip at the end leaves no clip at all
        ' rather than restoring the caller's.
        objGraphics.SetClip(tRectClip, System.Drawing.Drawing2D.CombineMode.Replace)

        ' Worked example for the blue ladder with nXPixR = 500 and nWidthTick = 5: the right rail
        ' is at 492 and the left rail at 489, and ticks run from 489 to 495, leaving room for
        ' labels from 495 on.
        nXTickR = nXPixR - nWidthTick - nWidthText
        If bLadderCutoff Then
            nXTickR = nXTickR - nPixShift
            objPen.Color = Drawing.Color.Red
            brushTextCutoff = Brushes.Red
        Else
            objPen.Color = Drawing.Color.CornflowerBlue
            brushTextCutoff = Brushes.CornflowerBlue
        End If
        ' nYB is reused here as a 3-pixel gap between the two rails.
        nXTextPix = nXTickR - nYB
        If bLadderCutoff Then
            ' On the cutoff ladder, ticks stick out 3 pixels left of the left rail and labels
            ' anchor there, right-aligned; on the blue ladder, ticks stick out 3 pixels right of
            ' the right rail.
            nXTickL = nXTextPix - nWidthText
            nXText = nXTickR
        Else
            nXTickL = nXTextPix
            nXText = nXTickR + nWidthText
        End If

        'Draw Ladder
        objGraphics.DrawLine(objPen, nXTextPix, nYPix(0), nXTextPix, nYPix(nLength))
        objGraphics.DrawLine(objPen, nXTickR, nYPix(0), nXTickR, nYPix(nLength))
        ' The loop stops before nLength, so the appended end point extends the rails without a
        ' tick of its own.
        For i = 0 To nLength - 1
            objGraphics.DrawLine(objPen, nXTickL, nYPix(i), nXText, nYPix(i))
        Next i


        'Draw Numbers - only need to do once, since vary only on X-val which has been adjusted to accommodate text
        stringFormat = New StringFormat
        stringFormat.LineAlignment = StringAlignment.Center
        Dim nFIndex As Int32
        nFIndex = 0 'value of field num for top of ladder
        stringFormat.Alignment = StringAlignment.Near

        ' Only the two extremes get labels: index 0 (the largest f-number, e.g. "f8") and nLength
        ' - 1 (the smallest one kept, e.g. "f4").
        For i = 0 To 1 'Does (0, 1)

            If i = 0 Then
                nFIndex = 0 'field num at high pixel end
            Else
                nFIndex = nLength - 1 'value of field num for bottom of ladder
            End If
            strText = "f" & sFNos(nFIndex).ToString.Trim
            If i = 0 Then
                ' Only the first label is measured; its width places the cutoff footer clear of
                ' that label.
                sizeOfStringTmp = objGraphics.MeasureString(strText, objFontSmall) 'To get one image string size for all images
                nWidthTextMax = CInt(sizeOfStringTmp.Width)
            End If
            nXTmp = nXText
            nYText = nYPix(nFIndex)
            ' Far alignment makes the text end at the left tick end, so cutoff labels grow
            ' leftward away from the rails.
            If bLadderCutoff Then
                nXTmp = nXTickL
                stringFormat.Alignment = StringAlignment.Far
            End If
            objGraphics.DrawString(strText, objFontSmall, brushTextCutoff, nXTmp, nYText, stringFormat)
        Next i


        'Do a footer
        If bLadderCutoff Then
            ' Both footers sit on the row of the top label and are right-aligned. The cutoff
            ' footer ends one label width left of the label, and the blue footer ends 3 pixels
            ' left of its left rail.
            nTextR = nXTickL - nWidthTextMax
            ' Format applies the "0nm" pattern to the wavelength function's value, giving text
            ' such as "546nm cutoff @  ".
            strText = Format(MTFWaveLenInUM, "0nm") & " cutoff @  "
            nYText = nYPix(0)
        Else
            nTextR = nXTextPix - nWidthText
            strText = "Perfect lens 50% MTF @  "
            nYText = nYPix(0)
        End If
        stringFormat.Alignment = StringAlignment.Far
        objGraphics.DrawString(strText, objFontSmall, brushTextCutoff, nTextR, nYText, stringFormat)

        objGraphics.ResetClip()
        stringFormat.Dispose()

    End Sub

    ''' <summary>
    ''' Returns the pixel row on the right resolution axis for an f-number's cutoff resolution. The
    ''' axis is fed log10 values, e.g. f8 gives resolution ≈ 2.18 and log10 ≈ 0.339.
    ''' </summary>
    Private Function MTFPixYCutoff(ByVal sFnos As Single) As Int32

        Dim sngLogVal As Single, sngValMM As Single

        sngValMM = MTFToResUM(MTFCutoff(sFnos))
        ' Abs keeps the logarithm defined when a negative f-number produces a negative resolution.
        sngLogVal = System.Math.Log10(System.Math.Abs(sngValMM))
        MTFPixYCutoff = cnvY(PlotType.RESOLUTIONS, AxisTypeLocation.RIGHT, sngLogVal)

    End Function

    Private Function MTFPixYFiftyPC(ByVal sFnos As Single) As Int32

        Dim sngLogVal As Single, sngValMM As Single

        ' This is the same frequency that MTFFiftyPC returns, written as cutoff × MTF_AT_50PC, so
        ' both ladder loops and this mapping agree.
        sngValMM = MTFToResUM(MTFCutoff(sFnos) * MTF_AT_50PC)
        sngLogVal = System.Math.Log10(System.Math.Abs(sngValMM))
        MTFPixYFiftyPC = cnvY(PlotType.RESOLUTIONS, AxisTypeLocation.RIGHT, sngLogVal)

    End Function

    Private Function MTFWaveLenInUM() As Single

        ' The value is fixed at 546; MTFWaveLenInM and the footer text both derive from it.
        MTFWaveLenInUM = 546.0!

    End Function


    Private Function MTFWaveLenInM() As Single

        ' 546 × 0.000001 gives 0.000546, the wavelength value that MTFCutoff and MTFFiftyPC divide
        ' by.
        MTFWaveLenInM = MTFWaveLenInUM() * 0.000001!

    End Function


    Private Function MTFCutoff(ByVal sFNos As Single) As Single

        'MTF cutoff in Line Pairs/mm (LPPM) - can easily be converted to microns (um)
        Dim sngWaveLenM As Single

        sngWaveLenM = MTFWaveLenInM()
        ' Single arithmetic, so f8 gives 1 / 0.004368 ≈ 228.9; an f-number of zero would give
        ' Infinity rather than an exception.
        MTFCutoff = 1 / (sFNos * sngWaveLenM)

    End Function

    Private Function MTFFiftyPC(ByVal sFNos As Single) As Single

        'MTF at 50% in Line Pairs/mm (LPPM) - can easily be converted to microns (um)
        Dim sngWaveLenM As Single

        sngWaveLenM = MTFWaveLenInM()
        ' Equals MTF_AT_50PC × MTFCutoff(sFNos) for the same f-number.
        MTFFiftyPC = MTF_AT_50PC / (sFNos * sngWaveLenM)

    End Function

    Private Function MTFToResUM(ByVal sMTFVal As Single) As Single

        ' Half the period of the given frequency, scaled by 1000: 228.9 gives 1000 / 457.8 ≈ 2.18.
        ' The 2# literal makes the division run in Double, which is then narrowed to Single on
        ' return.
        MTFToResUM = 1000 / (2# * sMTFVal)

    End Function

#End Region

#Region "Current curve logic"

    ''' <summary>
    ''' Draws, for each plot, a smooth curve through the current key-parameter value on its left,
    ''' middle and right axes, so the three related values read as one line. The pen's width is
    ''' saved and restored, but its colour is left black rather than restored.
    ''' </summary>
    Private Sub Plot07CurrCurves(ByVal objGraphics As Graphics, ByVal objFont As Font, ByVal objFontSmall As Font, ByVal objPen As Pen, ByVal objBrush As Brush)

        Dim nAxisType As AxisTypeLocation
        Dim nAxisScaleType As AxisScaleType
        Dim sngScaleSetting As Single
        ' Three elements, indexed directly by the axis enum values from LEFT to RIGHT in the loop
        ' below.
        Dim points(2) As PointF
        Dim i As PlotType
        Dim nWidth As Int32

        nWidth = CInt(objPen.Width)
        objPen.Width = 4
        objPen.Color = MIVANEX_PINK
        For i = PlotType.DIMENSIONS To PlotType.DISTANCES
            ' Clipping to the plot outline keeps a curve from spilling into neighbouring plots.
            objGraphics.SetClip(mtPlotData(i).tOutlineRect, System.Drawing.Drawing2D.CombineMode.Replace)
            For nAxisType = AxisTypeLocation.LEFT To AxisTypeLocation.RIGHT
                nAxisScaleType = mtPlotData(i).tPlotDataAxis(nAxisType).axisScaleType
                sngScaleSetting = PlotKeyParamVal(i, nAxisType)
                ' The middle axis value is the absolute magnification, so each curve links the
                ' object value, the magnification and the sensor-side value.
                points(nAxisType) = PlotCurvePrepPoint(i, nAxisType, sngScaleSetting, nAxisScaleType)
            Next nAxisType
            ' DrawCurve fits a cardinal spline, so the line bends smoothly through the middle
            ' point rather than forming a sharp corner.
            objGraphics.DrawCurve(objPen, points)
        Next i
        objGraphics.ResetClip()
        objPen.Color = Drawing.Color.Black
        objPen.Width = nWidth

    End Sub

    ''' <summary>
    ''' Maps one key-parameter value to a point on an axis. X is the axis' own position (value 0
    ''' through cnvX), and Y depends on the axis scale type.
    ''' </summary>
    Private Function PlotCurvePrepPoint(ByVal nPlot As PlotType, ByVal nAxis As AxisTypeLocation, ByVal sYVal As Single, ByVal nAxisScaleType As AxisScaleType) As PointF

        Dim nY As Int32, sngY As Single


        PlotCurvePrepPoint.X = cnvX(nPlot, nAxis, 0)
        ' Log axes are positioned by log10 of the value; Abs keeps a negative value from producing
        ' NaN.
        If nAxisScaleType = AxisScaleType.LOG10 Then
            sngY = CSng(System.Math.Log10(System.Math.Abs(sYVal)))
            PlotCurvePrepPoint.Y = cnvY(nPlot, nAxis, sngY)
        Else
            PlotCurvePrepPoint.Y = cnvYLinear(nPlot, nAxis, sYVal)
        End If

    End Function

#End Region

#Region "CheckButtons"

    ''' <summary>
    ''' Computes a square button size from the small font and hands each axis of each plot a
    ''' starting x, so Plot13ScaleLimButtonsDrawOneAxis can lay out that axis' buttons and record
    ''' their rectangles. Nothing is drawn when mbFlagShowScaleButtons is off, and
    ''' mrectScaleLimButtons then keeps whatever it last held.
    ''' </summary>
    Private Sub Plot13ScaleLimButtonsDraw(ByVal objGraphics As Graphics, ByVal objFontSmall As Font, ByVal objPen As Pen, ByVal objBrush As Brush, ByVal tRectWin As Rectangle, ByVal tRectSubWin As Rectangle)

        'Text resizeable with window
        Dim nLeft As Int32, nRight As Int32, nSpan As Int32
        Dim YP As Int32, nButtonWidth As Int32
        Dim nXLineR As Int32
        Dim nYLine As Int32
        Dim nLineLen As Int32
        Dim nLineLenMin As Int32
        Dim nAxisPix As Int32
        Dim nAxisType As AxisTypeLocation
        Dim nTextRes As Int32
        Dim nPlot As Int32, nAx As Int32, nButs As Int32
        Dim sizeOfString As SizeF
        Dim stringFormat As StringFormat
        Dim x As Single, y As Single
        Dim nPlotType As PlotType

        If mbFlagShowScaleButtons = False Then Exit Sub

        stringFormat = New StringFormat
        sizeOfString = objGraphics.MeasureString("+", objFontSmall)

        ' 1.2 × the larger side of "+" makes the button square and a little larger than the glyph,
        ' whatever font size is in use.
        nButtonWidth = CInt(System.Math.Max(sizeOfString.Width, sizeOfString.Height) * 1.2!)
        ' y is passed as the row step, equal to the button height, so button rows touch.
        y = nButtonWidth
        x = nButtonWidth
        stringFormat.Alignment = StringAlignment.Center
        stringFormat.LineAlignment = StringAlignment.Center

        x = 0.0!
        For nPlotType = PlotType.DIMENSIONS To PlotType.DISTANCES
            nPlot = nPlotType
            For nAxisType = AxisTypeLocation.LEFT To AxisTypeLocation.RIGHT
                nAx = nAxisType
                Select Case nAxisType
                    Case AxisTypeLocation.LEFT
                        ' The left axis' button pair ends flush with the right edge of its axis
                        ' column.
                        x = mtPlotData(nPlot).tPlotDataAxis(nAx).tOutlineRectAxis.Right - 2 * nButtonWidth
                    Case AxisTypeLocation.MID
                        ' The middle pair is centred: half the column width minus one button width
                        ' puts the gap between the two buttons on the centre line.
                        x = mtPlotData(nPlot).tPlotDataAxis(nAx).tOutlineRectAxis.Left + _
                          mtPlotData(nPlot).tPlotDataAxis(nAx).tOutlineRectAxis.Width / 2 - nButtonWidth
                    Case AxisTypeLocation.RIGHT
                        ' The right axis' pair starts at the left edge of its axis column.
                        x = mtPlotData(nPlot).tPlotDataAxis(nAx).tOutlineRectAxis.Left
                End Select
                Plot13ScaleLimButtonsDrawOneAxis(objGraphics, objFontSmall, objPen, objBrush, mtPlotData(nPlot).tPlotDataAxis(nAx).tOutlineRectOuter, mtPlotData(nPlot).tPlotDataAxis(nAx).tOutlineRectAxis, nButtonWidth, stringFormat, nPlotType, nAxisType, x, y, nButtonWidth)

            Next nAxisType
        Next nPlotType
        stringFormat.Dispose()

    End Sub

    ''' <summary>
    ''' Starts a drag only when the press lands inside an axis column and within 5 pixels of the row
    ''' of that axis' current key-parameter value. Plots are tried in enum order and axes left to
    ''' right, and the first match wins.
    ''' </summary>
    Public Function PlotMouseDownHitChk(ByVal nX As Single, ByVal nY As Single) As BasicHitChkOptions

        Dim i As PlotType, nAxisType As AxisTypeLocation
        Dim nYVal As Int32
        Dim bHit As Boolean

        For i = PlotType.DIMENSIONS To PlotType.DISTANCES
            If mtPlotData(i).tOutlineRect.Contains(CInt(nX), CInt(nY)) Then
                For nAxisType = AxisTypeLocation.LEFT To AxisTypeLocation.RIGHT
                    'Perform drag command
                    bHit = mtPlotData(i).tPlotDataAxis(nAxisType).tOutlineRectAxis.Contains(CInt(nX), CInt(nY))
                    If bHit Then
                        ' This conversion assumes a log axis and a positive value.
                        nYVal = PlotMouseYValToPix(i, nAxisType, PlotKeyParamVal(i, nAxisType))
                        ' Strictly less than 5, so a press 5 or more pixels above or below the
                        ' current value's row misses.
                        bHit = (System.Math.Abs(nYVal - nY) < 5)
                        If bHit Then
                            ' The backup is taken once, at drag start, not on each drag move.
                            BLSBkup_KeyParamsBackup(SysBasicBackupTypes.CHANGE_KEY_PARAM_BY_MOUSE_DRAG_START) 'as starting to drag ...
                            ' PlotMouseDragDuring reads these two fields on every move.
                            mnInDragPlot = i
                            mnInDragAxis = nAxisType
                            PlotMouseDownHitChk = BasicHitChkOptions.PRIMARY_AXIS_CURR_VALUE_DRAG_START
                            Exit Function
                        End If
                    End If
                Next nAxisType
            End If
        Next i
        PlotMouseDownHitChk = BasicHitChkOptions.MISSED

    End Function

    ''' <summary>
    ''' Moves the key parameter on the axis recorded at drag start to the value under the pointer's
    ''' y and recalculates. The x position is ignored, so the drag tracks y even outside the axis
    ''' column.
    ''' </summary>
    Public Function PlotMouseDragDuring(ByVal nY As Single) As Boolean

        Dim sVal As Single

        sVal = invCnvY(mnInDragPlot, mnInDragAxis, CInt(nY))
        ' For left and right axes, a value outside the axis' full range is ignored, so the
        ' parameter stays at the last accepted value while the pointer is past either end.
        PlotKeyParamValSet(mnInDragPlot, mnInDragAxis, sVal)
        BLS_CalcParamVals()
        ' Always reports True; the caller cannot tell whether the value was accepted.
        Return True

    End Function

    ''' <summary>
    ''' Resolves a mouse up in a fixed priority order. First come clicks on a primary axis column,
    ''' then the sensor-name column, then the lens boxes. After those come the scale-limit buttons,
    ''' and last a click on an axis' outer area that makes it the primary one. Each stage returns as
    ''' soon as it handles the point, so later stages only see points the earlier ones passed over.
    ''' </summary>
    Public Function PlotMouseUpHitChk(ByVal nX As Single, ByVal nY As Single) As BasicHitChkOptions

        Dim i As PlotType
        Dim nAxisType As AxisTypeLocation
        Dim nPlotButOptions As PlotButOptions
        Dim nYMin As Int32, nYMax As Int32, nYMinP As Int32, nYMaxM As Int32, nIntY As Int32
        Dim nPlot As Int32, nAx As Int32
        Dim nPlotRI As Int32, nAxRI As Int32
        Dim bHitMouseOverOutline As Boolean, bHitMouseOverAxis As Boolean
        Dim sngYVal As Single
        Dim nHitCode As BasicHitChkOptions
        Dim sensorHitChkOptions As BasicHitChkOptions
        Dim nYTmp As Int32
        Dim sngYTmp As Single
        Dim nHitBut As Int32, nHitPlot As Int32
        Dim lensHitChkOptions As BasicHitChkOptions
        Dim nPlotType As PlotType
        Dim nAxisIndex As AxisTypeLocation

        For nPlotType = PlotType.DIMENSIONS To PlotType.DISTANCES

            bHitMouseOverOutline = mtPlotData(nPlotType).tOutlineRect.Contains(CInt(nX), CInt(nY))
            If bHitMouseOverOutline Then
                For nAxisIndex = AxisTypeLocation.LEFT To AxisTypeLocation.RIGHT

                    bHitMouseOverAxis = mtPlotData(nPlotType).tPlotDataAxis(nAxisIndex).tOutlineRectAxis.Contains(CInt(nX), CInt(nY))

                    If bHitMouseOverAxis Then
                        ' The clicked value is taken before the axis kind is checked, because both
                        ' the key-parameter and the magnification branches need it.
                        sngYVal = invCnvY(nPlotType, nAxisIndex, CInt(nY))
                        ' Left and right axes set their own key parameter; the middle axis instead
                        ' sets parameters from a magnification.
                        bHitMouseOverAxis = (nAxisIndex <> AxisTypeLocation.MID)
                        If bHitMouseOverAxis Then

                            ' Clicks on an axis whose key parameter is not independent change
                            ' nothing.
                            bHitMouseOverAxis = BLS_KeyParamIndependant(nPlotType, nAxisIndex)
                            If bHitMouseOverAxis Then
                                BLSBkup_KeyParamsBackup(SysBasicBackupTypes.CHANGE_KEY_PARAM_BY_MOUSE_CLICK)
                                PlotKeyParamValSet(nPlotType, nAxisIndex, sngYVal)
                                BLS_CalcParamVals()
                            End If
                        Else
                            ' The backup is tagged as a magnification change, separately from the
                            ' key-parameter click above.
                            BLSBkup_KeyParamsBackup(SysBasicBackupTypes.CHANGE_MAG_BY_MOUSE_CLICK)
                            PlotKeyParamValsSetFromMag(sngYVal)
                            BLS_CalcParamVals()
                        End If
                        ' Returned for any axis-column hit, including one on a non-independent
                        ' axis where nothing changed, so the later checks are skipped.
                        Return BasicHitChkOptions.PRIMARY_AXIS_CURR_VAL_CLICK

                    End If

                Next nAxisIndex

                'Check right secondary axes which can be dragged
                '------------------------------------------------
                bHitMouseOverAxis = (nPlotType <> PlotType.DISTANCES) And BLS_ShowCameraSensors() 'plot sensors

                ' VB's And evaluates both sides, so BLS_ShowCameraSensors runs even for the
                ' distances plot.
                If bHitMouseOverAxis Then
                    nAxisIndex = AxisTypeLocation.RIGHT_SENSORNAMES
                    ' The sensor-name column is tested on its outer rectangle, which extends
                    ' beyond the axis column itself.
                    bHitMouseOverAxis = mtPlotData(nPlotType).tPlotDataAxis(nAxisIndex).tOutlineRectOuter.Contains(CInt(nX), CInt(nY))


                    If bHitMouseOverAxis Then
                        sngYTmp = invCnvY(nPlotType, nAxisIndex, CInt(nY))
                        ' nYTmp starts at -1 and is handed to SensorSelPrepData when a sensor
                        ' entry is hit.
                        nYTmp = -1

                        sensorHitChkOptions = SensorHitChk1AllBoxes(nPlotType, CInt(nX), CInt(nY), sngYTmp, nYTmp)
                        ' Any other result falls through to the lens check and then to the later
                        ' stages.
                        Select Case sensorHitChkOptions
                            Case BasicHitChkOptions.SENSOR_NAMES_SENSOR
                                mnSensorPlotClicked = nPlotType
                                SensorSelPrepData(nYTmp)
                                Return sensorHitChkOptions
                            Case BasicHitChkOptions.SENSOR_NAMES_MARKER
                                mnSensorPlotClicked = nPlotType
                                Return sensorHitChkOptions
                            Case BasicHitChkOptions.SENSOR_NAMES_BOX
                                mnSensorPlotClicked = nPlotType
                                Return sensorHitChkOptions
                        End Select
                    End If
                End If


                'Do Distances and Lenses
                '-------------------------------
                bHitMouseOverAxis = (nPlotType = PlotType.DISTANCES) And BLS_ShowLenses() 'Lenses

                ' Only the distances plot can show lens boxes, in its RIGHT_SENSORNAMES column.
                If bHitMouseOverAxis Then
                    nAxisIndex = AxisTypeLocation.RIGHT_SENSORNAMES
                    bHitMouseOverAxis = mtPlotData(nPlotType).tPlotDataAxis(nAxisIndex).tOutlineRectOuter.Contains(CInt(nX), CInt(nY))

                    If bHitMouseOverAxis Then
                        sngYTmp = invCnvY(nPlotType, nAxisIndex, CInt(nY))
                        nYTmp = -1
                        lensHitChkOptions = LensHitChk0AllBoxes(CInt(nX), CInt(nY), sngYTmp, nYTmp)
                        ' Whatever the lens check returns, a miss included, ends the search here,
                        ' so scale buttons and the primary-axis switch are not checked for points
                        ' in this column.
                        Return lensHitChkOptions
                    End If
                End If


            End If

        Next nPlotType

        ' Button rectangles come from the last time the buttons were drawn; ones never drawn are
        ' empty and contain no point.
        If BLS_Flag_ShowScaleButtons = True Then
            'Loop through to locate mouseUp
            For nPlotType = PlotType.DIMENSIONS To PlotType.DISTANCES
                For nAxisIndex = AxisTypeLocation.LEFT To AxisTypeLocation.RIGHT

                    ' Walks PlotButOptions from PO_Y_MIN_m to PO_Z_RESET, so the buttons must be
                    ' contiguous in that enum.
                    For nPlotButOptions = PlotButOptions.PO_Y_MIN_m To PlotButOptions.PO_Z_RESET
                        bHitMouseOverAxis = mrectScaleLimButtons(nPlotType, nAxisIndex, nPlotButOptions).Contains(CInt(nX), CInt(nY))
                        If bHitMouseOverAxis Then
                            nPlot = nPlotType
                            nAx = nAxisIndex
                            ' The interval, current limits and full log range are rounded to whole
                            ' numbers by CInt (half to even, e.g. 2.5 becomes 2) before the step
                            ' routines use them.
                            nIntY = CInt(mtPlotData(nPlot).tPlotDataAxis(nAx).sIntervalYMajor)
                            nYMinP = CInt(mtPlotData(nPlot).tPlotDataAxis(nAx).sScaleLims(PlotButOptions.PO_Y_MIN_P))
                            nYMin = CInt(mtPlotData(nPlot).tPlotDataAxis(nAx).sYLogMinValFull)
                            nYMaxM = CInt(mtPlotData(nPlot).tPlotDataAxis(nAx).sScaleLims(PlotButOptions.PO_Y_MAX_M))
                            nYMax = CInt(mtPlotData(nPlot).tPlotDataAxis(nAx).sYLogMaxValFull)
                            nHitBut = nPlotButOptions
                            nHitPlot = nPlotType
                            Select Case nHitBut
                                Case PlotButOptions.PO_Y_MIN_m
                                    ' Each step routine edits the axis' sScaleLims array in place,
                                    ' using the limit slot named in the call together with the
                                    ' whole-number bounds and interval read above.
                                    PlotScaleLimMinDecr(mtPlotData(nHitPlot).tPlotDataAxis(nAxisIndex).sScaleLims, PlotButOptions.PO_Y_MIN_P, nYMinP, nYMin, nIntY)
                                Case PlotButOptions.PO_Y_MIN_P
                                    PlotScaleLimMinIncr(mtPlotData(nHitPlot).tPlotDataAxis(nAxisIndex).sScaleLims, PlotButOptions.PO_Y_MIN_P, nYMinP, nYMin, PlotButOptions.PO_Y_MAX_M, nYMaxM, nYMax, nIntY)
                                Case PlotButOptions.PO_Y_MAX_M
                                    PlotScaleLimMaxDecr(mtPlotData(nHitPlot).tPlotDataAxis(nAxisIndex).sScaleLims, PlotButOptions.PO_Y_MIN_P, nYMinP, nYMin, PlotButOptions.PO_Y_MAX_M, nYMaxM, nYMax, nIntY)
                                Case PlotButOptions.PO_Y_MAX_P
                                    PlotScaleLimMaxIncr(mtPlotData(nHitPlot).tPlotDataAxis(nAxisIndex).sScaleLims, PlotButOptions.PO_Y_MAX_M, nYMaxM, nYMax, nIntY)
                                Case PlotButOptions.PO_Z_RESET
                                    PlotScaleLimsReset(nPlotType)
                            End Select
                            ' Keeps the sensor-name column on the same limits as the right axis it
                            ' sits beside.
                            ScaleLimsRightReplicate(nPlotType, nAxisIndex)
                            Return BasicHitChkOptions.SCALE_BUTTONS

                        End If
                    Next nPlotButOptions

                Next nAxisIndex
            Next nPlotType
        End If

        ' Last stage: a click on any axis' outer area whose key parameter is independent makes it
        ' the plot's primary axis.
        For nPlotType = PlotType.DIMENSIONS To PlotType.DISTANCES
            For nAxisIndex = AxisTypeLocation.LEFT To AxisTypeLocation.RIGHT

                bHitMouseOverAxis = mtPlotData(nPlotType).tPlotDataAxis(nAxisIndex).tOutlineRectOuter.Contains(CInt(nX), CInt(nY))
                If bHitMouseOverAxis Then
                    bHitMouseOverAxis = BLS_KeyParamIndependant(nPlotType, nAxisIndex)
                    If bHitMouseOverAxis Then
                        ' Clicking the axis that is already primary is not a change, so the search
                        ' moves on and can end in MISSED.
                        If BLS_KeyParamPrimary(nPlotType) <> nAxisIndex Then
                            BLS_KeyParamPrimary(nPlotType) = nAxisIndex
                            Return BasicHitChkOptions.SECONDARY_AXIS_TO_PRIMARY
                        End If
                    End If
                End If
            Next nAxisIndex
        Next nPlotType

        Return BasicHitChkOptions.MISSED

    End Function

    ''' <summary>
    ''' Only changes to the right axis are mirrored; left and middle axis limits have no companion
    ''' axis.
    ''' </summary>
    Private Sub ScaleLimsRightReplicate(ByVal nPlot As PlotType, ByVal nAxisType As AxisTypeLocation)

        If nAxisType = AxisTypeLocation.RIGHT Then

            mtPlotData(nPlot).tPlotDataAxis(AxisTypeLocation.RIGHT_SENSORNAMES).sScaleLims = mtPlotData(nPlot).tPlotDataAxis(nAxisType).sScaleLims

        End If

    End Sub

    ''' <summary>
    ''' Converts a key-parameter value to its pixel row on a log axis. It expects a positive value:
    ''' zero gives negative infinity, and unlike the curve code there is no Abs.
    ''' </summary>
    Private Function PlotMouseYValToPix(ByVal nPlot As PlotType, ByVal nAxisType As AxisTypeLocation, ByVal sYValIn As Single) As Int32

        Dim sngValProp As Single
        Dim sYVal As Single

        'This just returns value in pixels... apply to key param val lines and drag too
        sYVal = CSng(System.Math.Log10(sYValIn))
        PlotMouseYValToPix = cnvY(nPlot, nAxisType, sYVal)

    End Function

    ''' <summary>
    ''' Maps a button kind to its caption. Both "minus" buttons show a down arrow and both "plus"
    ''' buttons an up arrow, so the row (above or below the axis) tells the maximum pair from the
    ''' minimum pair.
    ''' </summary>
    Private Function PlotScaleLimButtonText(ByVal nScaleLim As PlotButOptions) As String

        Select Case nScaleLim
            Case PlotButOptions.PO_Y_MIN_m
                PlotScaleLimButtonText = "↓"
            Case PlotButOptions.PO_Y_MIN_P
                PlotScaleLimButtonText = "↑"
            Case PlotButOptions.PO_Y_MAX_M
                PlotScaleLimButtonText = "↓"
            Case PlotButOptions.PO_Y_MAX_P
                PlotScaleLimButtonText = "↑"
            Case PlotButOptions.PO_Z_RESET
                PlotScaleLimButtonText = "r"
            ' Unmatched kinds get an empty caption.
            Case Else
                PlotScaleLimButtonText = ""
        End Select

    End Function

#End Region

#Region "Key Params"

    ''' <summary>
    ''' Maps a plot and axis to the key-parameter kind they display. The middle axis of every plot
    ''' is magnification, and axes outside LEFT, MID and RIGHT fall through to the enum's default
    ''' value.
    ''' </summary>
    Private Function PlotKeyParamType(ByVal nPlot As PlotType, ByVal nAxis As AxisTypeLocation) As KeyParamType

        If nAxis = AxisTypeLocation.MID Then
            PlotKeyParamType = KeyParamType.t07_MAGNIFICATION
        Else

            Select Case nPlot
                Case PlotType.DIMENSIONS
                    Select Case nAxis
                        Case AxisTypeLocation.LEFT
                            PlotKeyParamType = KeyParamType.t01_DIM_OBJECT
                        Case AxisTypeLocation.RIGHT
                            PlotKeyParamType = KeyParamType.t02_DIM_SENSOR
                    End Select
                Case PlotType.RESOLUTIONS
                    Select Case nAxis
                        Case AxisTypeLocation.LEFT
                            PlotKeyParamType = KeyParamType.t03_RES_OBJECT
                        Case AxisTypeLocation.RIGHT
                            PlotKeyParamType = KeyParamType.t04_RES_SENSOR
                    End Select
                Case PlotType.DISTANCES
                    Select Case nAxis
                        Case AxisTypeLocation.LEFT
                            PlotKeyParamType = KeyParamType.t05_DIST_FWD
                        Case AxisTypeLocation.RIGHT
                            PlotKeyParamType = KeyParamType.t06_DIST_EFL
                    End Select
            End Select

        End If

    End Function

    ''' <summary>
    ''' Reads the current key-parameter value for a plot and axis with the same mapping as
    ''' PlotKeyParamType; unmatched axes return 0.
    ''' </summary>
    Private Function PlotKeyParamVal(ByVal nPlot As PlotType, ByVal nAxis As AxisTypeLocation) As Single

        If nAxis = AxisTypeLocation.MID Then
            PlotKeyParamVal = mtKeyParamVals.sMagAbs
        Else
            Select Case nPlot
                Case PlotType.DIMENSIONS
                    Select Case nAxis
                        Case AxisTypeLocation.LEFT
                            PlotKeyParamVal = mtKeyParamVals.sDimObj
                        Case AxisTypeLocation.RIGHT
                            PlotKeyParamVal = mtKeyParamVals.sDimSensor
                    End Select
                Case PlotType.RESOLUTIONS
                    Select Case nAxis
                        Case AxisTypeLocation.LEFT
                            PlotKeyParamVal = mtKeyParamVals.sResObjUM
                        Case AxisTypeLocation.RIGHT
                            PlotKeyParamVal = mtKeyParamVals.sResSensorUM
                    End Select
                Case PlotType.DISTANCES
                    Select Case nAxis
                        Case AxisTypeLocation.LEFT
                            PlotKeyParamVal = mtKeyParamVals.sDistFWD
                        Case AxisTypeLocation.RIGHT
                            PlotKeyParamVal = mtKeyParamVals.sDistEFL
                    End Select
            End Select
        End If

    End Function

    ''' <summary>
    ''' Writes a key-parameter value. Left and right axis values must lie within the axis' full
    ''' range, found by raising 10 to the stored full log limits, and values outside it are dropped
    ''' rather than clamped. For example, full log limits of -1 and 3 accept 0.1 to 1000, so 1500 is
    ''' ignored.
    ''' </summary>
    Private Sub PlotKeyParamValSet(ByVal nPlot As PlotType, ByVal nAxis As AxisTypeLocation, ByVal sVal As Single)

        Dim sngMax As Single, sngMin As Single

        If nAxis = AxisTypeLocation.MID Then
            ' Magnification is stored without any range check.
            mtKeyParamVals.sMagAbs = sVal
        Else
            sngMax = CSng(System.Math.Pow(10, mtPlotData(nPlot).tPlotDataAxis(nAxis).sYLogMaxValFull))
            sngMin = CSng(System.Math.Pow(10, mtPlotData(nPlot).tPlotDataAxis(nAxis).sYLogMinValFull))
            If (sVal < sngMin) Or (sVal > sngMax) Then Exit Sub

            Select Case nPlot
                Case PlotType.DIMENSIONS
                    Select Case nAxis
                        Case AxisTypeLocation.LEFT
                            mtKeyParamVals.sDimObj = sVal
                        Case AxisTypeLocation.RIGHT
                            mtKeyParamVals.sDimSensor = sVal
                    End Select
                Case PlotType.RESOLUTIONS
                    Select Case nAxis
                        Case AxisTypeLocation.LEFT
                            mtKeyParamVals.sResObjUM = sVal
                        Case AxisTypeLocation.RIGHT
                            mtKeyParamVals.sResSensorUM = sVal
                    End Select
                Case PlotType.DISTANCES
                    Select Case nAxis
                        Case AxisTypeLocation.LEFT
                            mtKeyParamVals.sDistFWD = sVal
                        Case AxisTypeLocation.RIGHT
                            mtKeyParamVals.sDistEFL = sVal
                    End Select
            End Select
        End If

    End Sub


#End Region

#Region "Shared variables"

#End Region

    ''' <summary>
    ''' Draws the five scale buttons of one axis and keeps their rectangles in
    ''' mrectScaleLimButtons, where PlotMouseUpHitChk looks for them. x is the left of a pair of
    ''' buttons and y the step between button rows. The buttons sit in the rows that
    ''' Plot02aPlotAreas leaves free outside the axis column, which the mouse up check tries
    ''' first: the reset button two rows above it, centred, the maximum pair (down, up) on the row
    ''' just above it and the minimum pair (down, up) on the row just below it.
    ''' </summary>
    Private Sub Plot13ScaleLimButtonsDrawOneAxis(ByVal objGraphics As Graphics, ByVal objFontSmall As Font, ByVal objPen As Pen, ByVal objBrush As Brush, _
                                                 ByVal tRectOuter As Rectangle, ByVal tRectAxis As Rectangle, ByVal nButtonWidth As Int32, _
                                                 ByVal stringFormat As StringFormat, ByVal nPlotType As PlotType, ByVal nAxisType As AxisTypeLocation, _
                                                 ByVal x As Single, ByVal y As Single, ByVal nButtonHeight As Int32)
        ' Worked layout with x = 100, a step and button size of 20, axis top 50 and bottom 300:
        ' the maximum pair sits at (100, 30) and (120, 30), reset at (110, 10), and the minimum
        ' pair at (100, 300) and (120, 300).
        Dim nPlotButOptions As PlotButOptions
        Dim nXBut As Int32
        Dim nYBut As Int32
        Dim tRectBut As Rectangle

        ' Walks the same contiguous range of PlotButOptions as the hit check in PlotMouseUpHitChk.
        For nPlotButOptions = PlotButOptions.PO_Y_MIN_m To PlotButOptions.PO_Z_RESET
            Select Case nPlotButOptions
                Case PlotButOptions.PO_Y_MAX_M
                    nXBut = CInt(x)
                    nYBut = CInt(tRectAxis.Top - y)
                Case PlotButOptions.PO_Y_MAX_P
                    nXBut = CInt(x) + nButtonWidth
                    nYBut = CInt(tRectAxis.Top - y)
                Case PlotButOptions.PO_Z_RESET
                    ' Half a button to the right of x centres the single reset button over the
                    ' pair below it.
                    nXBut = CInt(x + nButtonWidth / 2)
                    nYBut = CInt(tRectAxis.Top - 2 * y)
                Case PlotButOptions.PO_Y_MIN_m
                    nXBut = CInt(x)
                    ' The minimum pair starts exactly at the axis bottom, so it sits directly
                    ' under the column with no gap.
                    nYBut = tRectAxis.Bottom
                Case PlotButOptions.PO_Y_MIN_P
                    nXBut = CInt(x) + nButtonWidth
                    nYBut = tRectAxis.Bottom
                Case Else
                    ' Kinds inside the range that are not buttons get no rectangle and nothing
                    ' drawn.
                    Continue For
            End Select
            tRectBut = New Rectangle(nXBut, nYBut, nButtonWidth, nButtonHeight)
            ' The rectangle is stored before drawing so the mouse-up hit test matches exactly what
            ' is shown.
            mrectScaleLimButtons(nPlotType, nAxisType, nPlotButOptions) = tRectBut
            objGraphics.FillRectangle(Brushes.WhiteSmoke, tRectBut)
            objGraphics.DrawRectangle(objPen, tRectBut)
            objGraphics.DrawString(PlotScaleLimButtonText(nPlotButOptions), objFontSmall, objBrush, tRectBut, stringFormat)
        Next nPlotButOptions

    End Sub

End Module
