Imports System.Drawing.Drawing2D
Imports System.Math

Partial Module SystemStandardBasic


    ' =================================================Baseline& Plot 05 Lens BLS_Flag_ShowBackLensCurves
    ' Green line from EFL/f number to EFL/minimum object size = max telescope Fno, shadow line from EFL/minimum object size to EFL/max Sno = max microscope Fno
    ' then green line to resolution limit of telescope objective for MTF>40%, then shadow line to limit of microscope objective, then before that the limit for MTF=20%.

    Private Sub Plot05yAxisLog_2RangeRes(ByVal objGraphics As Graphics, ByVal objPen As Pen, ByVal nPlot As PlotType, ByVal nAxis As AxisTypeLocation, ByVal nXPixZero As Integer, ByVal nYPixMin As Integer, ByVal nYPixMax As Integer)
        ' Plot marker at lens EFL and  minimum object/max magnification, showing the total range of suitable magnifications.

        Dim nLensInList As Integer
        Dim nLensSTDVersion As Integer
        Dim nLens As Integer

        Dim nXPixTrack As Integer
        Dim nXPixOffset As Integer

        Dim nY03MaxTelescopeObjFoc As Integer
        Dim nY20MaxTelescopeObjFoc As Integer
        Dim nY40MaxTelescopeObjFoc As Integer

        Dim objPenBack As Pen

        Dim sMaxLpmm As Single
        Dim sF50PC As Single
        Dim sF20PC As Single

        Dim sResLog03 As Single
        Dim sResLog20 As Single
        Dim sResLog40 As Single

        Dim iLens As Lenses.LensData
        Dim intL As Integer

        ' Draws, for the lens chosen in the hit list, three stacked vertical segments on the
        ' RESOLUTIONS right axis, 5 px left of nXPixZero. The Y positions are log10 of resolutions
        ' in micrometres.
        If nPlot <> PlotType.RESOLUTIONS Then Exit Sub
        If nAxis <> AxisTypeLocation.RIGHT Then Exit Sub

        nLensInList = BLS_HitChkLensInCol
        ' If the list has been rebuilt since the index was set, an index beyond its count draws
        ' nothing.
        If nLensInList = 0 Then Exit Sub
        nLensSTDVersion = mcolLensInListHitChk.Count
        If nLensInList > nLensSTDVersion Then Exit Sub
        nLens = CInt(mcolLensInListHitChk(nLensInList))
        intL = CInt(mtLensesSTD(nLens).lPtrLens)
        iLens = Lenses.LensGet(intL) ' see vb2008 target type help

        ' find pixel location of box

        nXPixOffset = -5 ' = width of box
        nXPixTrack = nXPixZero + nXPixOffset

        ' find log of top and bottom of box   lens list object focus

        sMaxLpmm = ValteLixConsts.GetLensMaxLpmm(iLens.szPartNos, iLens.szName) ' Max res of lens

        sF50PC = MTFFiftyPC(iLens.sFNosInfin)
        sF20PC = MTFCutoff(iLens.sFNosInfin)

        sResLog03 = CSng(System.Math.Log10(MTFToResUM(sMaxLpmm)))
        nY03MaxTelescopeObjFoc = cnvY(nPlot, nAxis, sResLog03)

        ' nY20MaxTelescopeObjFoc is set from the 50% MTF frequency and nY40MaxTelescopeObjFoc from
        ' the cutoff frequency, regardless of the numbers in their names.
        sResLog20 = CSng(System.Math.Log10(MTFToResUM(sF50PC)))
        nY20MaxTelescopeObjFoc = cnvY(nPlot, nAxis, sResLog20)

        ' get resolution cut off limit for SNo f/number. Mono. For white-> 1/sno -> lens AIRY -> resolution.
        sResLog40 = CSng(System.Math.Log10(MTFToResUM(sF20PC)))
        nY40MaxTelescopeObjFoc = cnvY(nPlot, nAxis, sResLog40)


        '  next line has the new object drawing the line with a wider pen
        ' first line goes from top of range to cutoff of object drawing lens
        objPenBack = New Pen(Color.Chartreuse, 4)
        objGraphics.DrawLine(objPenBack, nXPixTrack, nY03MaxTelescopeObjFoc, nXPixTrack, nYPixMax)

        ' second line goes from resolution cutoff due to passing object to maximum resolution at pupil.
        objPenBack.Color = Color.CornflowerBlue
        objPenBack.Width = 2
        ' The pen is reused, so this dot style also applies to the red segment below.
        objPenBack.DashStyle = Drawing2D.DashStyle.Dot
        objGraphics.DrawLine(objPenBack, nXPixTrack, nY20MaxTelescopeObjFoc, nXPixTrack, nY03MaxTelescopeObjFoc)

        ' third line goes from maximum resolution limited by pupil to 50% MTF at pupil
        objPenBack.Color = Color.Red
        objGraphics.DrawLine(objPenBack, nXPixTrack, nY40MaxTelescopeObjFoc, nXPixTrack, nY20MaxTelescopeObjFoc)
        objPenBack.Dispose()
    End Sub

    ''' <summary>
    ''' Draws on the MID axis only, using the pixel limits stored by
    ''' LensHitChk0xUpdateMagRangeInfoOne. Those limits reflect the axis scaling at the time of the
    ''' last hit check.
    ''' </summary>
    Private Sub Plot05zAxisLog_3aRangeLensMag(ByVal objGraphics As Graphics, ByVal objPen As Pen, ByVal nPlot As PlotType, ByVal nAxis As AxisTypeLocation, ByVal nXPixZero As Integer, ByVal nYPixMin As Integer, ByVal nYPixMax As Integer)
        ' Plot marker at lens EFL and  minimum object/max magnification, showing the total range of suitable magnifications.

        Dim nLensInList As Integer
        Dim nLensSTDVersion As Integer
        Dim nLens As Integer
        Dim nXPixTrack As Integer

        If nAxis <> AxisTypeLocation.MID Then Exit Sub

        nLensInList = BLS_HitChkLensInCol
        If nLensInList = 0 Then Exit Sub
        nLensSTDVersion = mcolLensInListHitChk.Count
        If nLensInList > nLensSTDVersion Then Exit Sub
        nLens = CInt(mcolLensInListHitChk(nLensInList))

        nXPixTrack = nXPixZero + 5
        ' Pen tracking along right hand side. To plot line with multiple segments, use same name pen and change features.
        Dim objPenTrack As New Pen(Color.Red, 2) ' Pen tracking along right hand side
        ' The red track is drawn full height first, so any part of it not covered by a range
        ' segment shows as out of range.
        objGraphics.DrawLine(objPenTrack, nXPixTrack, nYPixMin, nXPixTrack, nYPixMax)

        objPenTrack.Width = 3
        ' The extended range is drawn narrower and before the normal range, so the wider normal
        ' segment covers it where they overlap.
        Plot05zAxisLog_3bRangeLensMagSeg(objGraphics, objPenTrack, nPlot, nXPixTrack, nYPixMin, nYPixMax, mtLensesSTD(nLens).tMagInfo(LensMagRange.enLMV_1IN_RANGE_EXTENDED), Color.Yellow)

        objPenTrack.Width = 4
        Plot05zAxisLog_3bRangeLensMagSeg(objGraphics, objPenTrack, nPlot, nXPixTrack, nYPixMin, nYPixMax, mtLensesSTD(nLens).tMagInfo(LensMagRange.enLMV_0IN_RANGE), Color.Chartreuse)

        Dim iLens As Lenses.LensData

        iLens = Lenses.LensGet(mtLensesSTD(nLens).lPtrLens) ' see vb2008 target type help

        ' Ranges 2 and 3 are read only for reversible lenses, the same test under which
        ' LensHitChk0xUpdateMagRangeInfoOne refreshes their pixels.
        If ValteLixConsts.IsLensReversible(iLens) Then
            objPenTrack.Width = 3
            Plot05zAxisLog_3bRangeLensMagSeg(objGraphics, objPenTrack, nPlot, nXPixTrack, nYPixMin, nYPixMax, mtLensesSTD(nLens).tMagInfo(LensMagRange.enLMV_3IN_RANGE_REV_EXTENDED), Color.Yellow)

            objPenTrack.Width = 4
            Plot05zAxisLog_3bRangeLensMagSeg(objGraphics, objPenTrack, nPlot, nXPixTrack, nYPixMin, nYPixMax, mtLensesSTD(nLens).tMagInfo(LensMagRange.enLMV_2IN_RANGE_REV), Color.Chartreuse)

        End If
        objPenTrack.Dispose()

    End Sub

    ''' <summary>
    ''' This routine assumes nYPixMin is the bottom pixel of the plot and nYPixMax the top, with Y
    ''' growing downward. It sets only the pen colour, so the caller must set the width before each
    ''' call.
    ''' </summary>
    Private Sub Plot05zAxisLog_3bRangeLensMagSeg(ByVal objGraphics As Graphics, ByVal objPen As Pen, ByVal nPlot As PlotType, ByVal nXPix As Integer, ByVal nYPixMin As Integer, ByVal nYPixMax As Integer, ByVal tMagInfo As LensBLSMagItem, ByVal lColor As Color)
        Dim nYPixMinz As Integer
        Dim nYPixMaxz As Integer

        nYPixMinz = CInt(tMagInfo.nYPixMinzz(nPlot))
        nYPixMaxz = CInt(tMagInfo.nYPixMax(nPlot))

        ' Clamps the segment to the plot. With the plot at 400 to 20 and a segment at 450 to 380,
        ' the segment drawn is 400 to 380.
        If nYPixMinz > nYPixMin Then nYPixMinz = nYPixMin
        If nYPixMaxz < nYPixMax Then nYPixMaxz = nYPixMax
        ' A segment lying wholly below or wholly above the plot is skipped. For example, 500 to
        ' 450 fails the test nYPixMaxz > nYPixMin.
        If nYPixMaxz > nYPixMin Or nYPixMinz < nYPixMax Then Exit Sub

        objPen.Color = lColor
        objGraphics.DrawLine(objPen, nXPix, nYPixMinz, nXPix, nYPixMaxz)
    End Sub

    ''' <summary>
    ''' The curves are recomputed for the current key values and drawn on all three plots, each plot
    ''' clipped to its outline. The caller's pen colour is changed and then reset to black.
    ''' </summary>
    Private Sub Plot04BackGroundCurves(ByVal objGraphics As Graphics, ByVal objFont As Font, ByVal objFontSmall As Font, ByVal objPen As Pen, ByVal objBrush As Brush)
        Dim nAxis As AxisTypeLocation
        Dim nAxisOtherY As AxisTypeLocation
        Dim nAxisScaleType As AxisScaleType
        Dim nBC As Integer
        Dim nBCMax As Integer
        Dim nPlot As PlotType
        Dim sVal As Single
        Dim tPlotLine() As PointF
        Dim nAxisPrimary As AxisTypeLocation
        Dim nAxisSecondary As AxisTypeLocation
        Dim sKeyValP As Single
        Dim sKeyValS As Single
        Dim ErrorBackCurveP As Exception
        Dim ErrorBackCurveS As Exception
        Dim nP As Integer
        Dim nPlotL As PlotType
        Dim nPlotM As PlotType

        ' When both flags are off, UpdatePlotDataBackCurvesDefine is skipped as well, so the
        ' stored curves keep their old values.
        If BLS_Flag_ShowBackCurvesFromPrimaryVal = False And BLS_Flag_ShowBackCurvesFromSecondaryVal = False Then Exit Sub

        ' Gives three points, one per axis from LEFT to RIGHT. The nAxis loop uses the axis value
        ' as the array index, so those values must lie in 0 to 2.
        ReDim tPlotLine(2)

        For nPlotM = PlotType.DIMENSIONS To PlotType.RESOLUTIONS
            nP = CInt(nPlotM)
            objGraphics.SetClip(mtPlotData(nP).tOutlineRect, CombineMode.Replace)

            ' Complicated enough to put into routine 
            nAxisPrimary = BLS_KeyParamPrimary(nPlotM) 'Determine which KPP came through
            sKeyValP = PlotKeyParamVal(nPlotM, nAxisPrimary)
            ' Any axis other than LEFT counts as primary on the right, with LEFT taken as
            ' secondary.
            If nAxisPrimary = AxisTypeLocation.LEFT Then nAxisSecondary = AxisTypeLocation.RIGHT Else nAxisSecondary = AxisTypeLocation.LEFT
            sKeyValS = PlotKeyParamVal(nPlotM, nAxisSecondary)

            UpdatePlotDataBackCurvesDefine(mtPlotData(nP), nPlotM, nAxisPrimary, sKeyValP, nAxisSecondary, sKeyValS)

            If BLS_Flag_ShowBackCurvesFromPrimaryVal = True Then
                nBCMax = mtPlotData(nP).tBCurvesFromPrimary.Length - 1
                For nBC = 0 To nBCMax
                    If mtPlotData(nP).tBCurvesFromPrimary(nBC).bValidCurve = True Then
                        ' An exception ends only the current curve. Curves after it, and the clip
                        ' reset below, still run.
                        Try
                            For nAxis = AxisTypeLocation.LEFT To AxisTypeLocation.RIGHT
                                nAxisScaleType = CType(mtPlotData(nP).tPlotDataAxis(nAxis).axisScaleType, SystemStandardBasic.AxisScaleType)
                                sVal = mtPlotData(nP).tBCurvesFromPrimary(nBC).sVals(nAxis)
                                tPlotLine(nAxis) = PlotCurvePrepPoint(nPlotM, nAxis, sVal, nAxisScaleType)
                            Next
                            objPen.Color = mtPlotData(nP).tBCurvesFromPrimary(nBC).curveColour
                            objGraphics.DrawCurve(objPen, tPlotLine)
                        Catch ErrorBackCurveP

                        End Try
                    End If
                Next
            End If

            If BLS_Flag_ShowBackCurvesFromSecondaryVal = True Then
                nBCMax = mtPlotData(nP).tBCurvesFromSecondary.Length - 1
                For nBC = 0 To nBCMax
                    If mtPlotData(nP).tBCurvesFromSecondary(nBC).bValidCurve = True Then
                        Try
                            For nAxis = AxisTypeLocation.LEFT To AxisTypeLocation.RIGHT
                                nAxisScaleType = CType(mtPlotData(nP).tPlotDataAxis(nAxis).axisScaleType, SystemStandardBasic.AxisScaleType)
                                sVal = mtPlotData(nP).tBCurvesFromSecondary(nBC).sVals(nAxis)
                                tPlotLine(nAxis) = PlotCurvePrepPoint(nPlotM, nAxis, sVal, nAxisScaleType)
                            Next
                            objPen.Color = mtPlotData(nP).tBCurvesFromSecondary(nBC).curveColour
                            objGraphics.DrawCurve(objPen, tPlotLine)
                        Catch ErrorBackCurveS

                        End Try
                    End If
                Next
            End If
            objGraphics.ResetClip()
        Next nPlotM

        objPen.Color = Color.Black

    End Sub

    ''' <summary>
    ''' Runs the five sensor steps for DIMENSIONS and RESOLUTIONS only. Steps 01 to 03 fill the ByRef
    ''' locals that later steps read, so their order must be kept.
    ''' </summary>
    Private Sub Plot09SensorNames(ByVal objGraphics As Graphics, ByVal objFont As Font, ByVal objFontSmall As Font, ByVal objPen As Pen, ByVal objBrush As Brush)
        ' new. same names as in version 2.5

        Dim lSensorMin As Long
        Dim lSensorMax As Long
        Dim nPlot As PlotType
        Dim nPlotAlt As PlotType

        Dim nYPosSensMinPix As Single
        Dim nYPosSensMaxPix As Integer
        Dim xYTrackLast As Single
        Dim sSensWidthLin As Single
        Dim nBoxesRadius As Integer
        Dim sSpaceBetween As Single
        Dim sngLog10YMinLens As Single
        Dim sngLog10YMaxLens As Single

        Dim nAxis As AxisTypeLocation = AxisTypeLocation.RIGHT_SENSORNAMES

        Dim sfLens As SizeF
        ' Initialise format of string drawing commands
        ' The width of "1000x" in the small font sizes the boxes in steps 03 to 05.
        sfLens = objGraphics.MeasureString("1000x", objFontSmall)

        lSensorMin = 0 ' mAryLoVals.lSensorMin
        lSensorMax = mlSensorsCameras - 1 ' mAryLoVals.lSensorMax

        If BLS_ShowCameraSensors() = False Then Exit Sub
        ' find locations for sensor lines, update positions and copy to shared data area
        ' does the following:
        '_________________________________________________________01FindPlotLims
        '_________________________________________________________02FindSensorPositions -> array of lines for sensors in plot array 1
        '_________________________________________________________03FindBoxesCoordsVisPrelim
        '_________________________________________________________04LinkSensorsToMarkers
        '_________________________________________________________05DisplaySensorBoxes


        For nPlot = PlotType.DIMENSIONS To PlotType.RESOLUTIONS
            If nPlot = PlotType.DIMENSIONS Then nPlotAlt = PlotType.RESOLUTIONS Else nPlotAlt = PlotType.DIMENSIONS ' Draw sensor name after 2nd plot done only

            SensorPlot_01FindPlotLims(nPlot _
                                     , nAxis _
                                     , sngLog10YMaxLens _
                                     , sngLog10YMinLens _
                                     , xYTrackLast _
                                     , nYPosSensMinPix _
                                     , sSensWidthLin _
                                     , sSpaceBetween _
                                     , nYPosSensMaxPix _
                                     , nBoxesRadius)

            SensorPlot_02FindSensorPositions(objGraphics _
                                            , objFont _
                                            , objFontSmall _
                                            , objPen _
                                            , objBrush _
                                            , nPlot _
                                            , False _
                                            , xYTrackLast _
                                            , nYPosSensMinPix _
                                            , sSensWidthLin _
                                            , sSpaceBetween _
                                            , nYPosSensMaxPix _
                                            , nBoxesRadius)

            SensorPlot_03FindBoxesCoordsVisPrelim(objGraphics _
                                                 , objFont _
                                                 , objFontSmall _
                                                 , objPen _
                                                 , objBrush _
                                                 , nPlot _
                                                 , False _
                                                 , xYTrackLast _
                                                 , nYPosSensMinPix _
                                                 , sSensWidthLin _
                                                 , sSpaceBetween _
                                                 , nYPosSensMaxPix _
                                                 , nBoxesRadius _
                                                 , sfLens)

            SensorPlot_04LinkSensorsToMarkers(objGraphics _
                                             , objPen _
                                             , nPlot _
                                             , False _
                                             , sfLens)

            SensorPlot_05DisplaySensorBoxes(objGraphics _
                                           , objFont _
                                           , objFontSmall _
                                           , objPen _
                                           , objBrush _
                                           , sfLens _
                                           , nPlot _
                                           , nPlotAlt _
                                           , False)
        Next
    End Sub

    ''' <summary>
    ''' Runs the six lens marker steps on the DISTANCES plot only. Each step reads the positions and
    ''' limits that the earlier steps left in the locals and module arrays.
    ''' </summary>
    Private Sub Plot11LensDetails(ByVal objGraphics As Graphics, ByVal objFont As Font, ByVal objFontSmall As Font, ByVal objPen As Pen, ByVal objBrush As Brush)

        Dim sngLog10YMinLens As Single
        Dim sngLog10YMaxLens As Single

        Dim lSensorMin As Long
        Dim lSensorMax As Long

        Dim nPlot As PlotType
        Dim nYPosSensMinPix As Single
        Dim nYPosSensMaxPix As Integer
        Dim xYTrackLast As Single
        Dim sSensWidthLin As Single
        Dim nBoxesRadius As Integer
        Dim sSpaceBetween As Single

        Dim nAxis As AxisTypeLocation = AxisTypeLocation.RIGHT_SENSORNAMES

        Dim sfLens As SizeF

        ' Initialise format of string drawing commands
        sfLens = objGraphics.MeasureString("1000x", objFontSmall)

        lSensorMin = 0 ' mAryLoVals.lSensorMin
        lSensorMax = mlSensorsCameras - 1 ' mAryLoVals.lSensorMax

        If BLS_ShowLenses() = False Then Exit Sub
        nPlot = PlotType.DISTANCES


        ' Fills the plot limits and spacing passed by reference into every later step.
        LensesPlot_01FindPlotLims(nPlot _
                                 , nAxis _
                                 , sngLog10YMaxLens _
                                 , sngLog10YMinLens _
                                 , xYTrackLast _
                                 , nYPosSensMinPix _
                                 , sSensWidthLin _
                                 , sSpaceBetween _
                                 , nYPosSensMaxPix _
                                 , nBoxesRadius)

        LensesPlot_02FindLensMarkerPositions(objGraphics _
                                            , objFont _
                                            , objFontSmall _
                                            , objPen _
                                            , objBrush _
                                            , nPlot _
                                            , True _
                                            , xYTrackLast _
                                            , nYPosSensMinPix _
                                            , sSensWidthLin _
                                            , sSpaceBetween _
                                            , nYPosSensMaxPix _
                                            , nBoxesRadius)

        LensesPlot_03FindBoxesCoords(objGraphics _
                                    , objFont _
                                    , objFontSmall _
                                    , objPen _
                                    , objBrush _
                                    , nPlot _
                                    , False _
                                    , xYTrackLast _
                                    , nYPosSensMinPix _
                                    , sSensWidthLin _
                                    , sSpaceBetween _
                                    , nYPosSensMaxPix _
                                    , nBoxesRadius _
                                    , sfLens)

        LensesPlot_04LinkMarkerBoxesToMarkers(objGraphics _
                                             , objPen _
                                             , objFontSmall _
                                             , nPlot _
                                             , False _
                                             , sfLens)

        LensesPlot_05DisplayLensMarkerBoxes(objGraphics _
                                           , objFont _
                                           , objFontSmall _
                                           , objPen _
                                           , objBrush _
                                           , nPlot _
                                           , False _
                                           , xYTrackLast _
                                           , nYPosSensMinPix _
                                           , sSensWidthLin _
                                           , sSpaceBetween _
                                           , nYPosSensMaxPix _
                                           , nBoxesRadius)

        LensesPlot_06DisplaySuitableLenses(objGraphics _
                                          , objFont _
                                          , objFontSmall _
                                          , objPen _
                                          , objBrush _
                                          , nPlot _
                                          , True)

    End Sub

    ''' <summary>
    ''' Cuts the DISTANCES plot range into decades and each decade into equal linear steps. With a
    ''' log minimum of 1 and 4 boxes per decade, the first decade 10 to 100 gives boxes 10-32.5,
    ''' 32.5-55, 55-77.5 and 77.5-100.
    ''' </summary>
    Private Sub LensMarkerBoxesDefine(ByVal sizeOfStringUnits As SizeF)

        Dim nBoxCount As Integer
        Dim nCounterDecades As Integer
        Dim nCounterBox As Integer
        Dim sYMinDec As Single
        Dim sYMaxDec As Single
        Dim sYInc As Single

        Dim nNumDec As Integer
        Dim nPlot As PlotType
        Dim sngLog10YMinLens As Single
        Dim sngLog10YMaxLens As Single
        Dim nHeightPixels As Integer

        nPlot = PlotType.DISTANCES

        nHeightPixels = CInt(sizeOfStringUnits.Height - 1)

        BoxesPerDecade(nPlot, nHeightPixels, sngLog10YMinLens, sngLog10YMaxLens, nNumDec, mnLensMarkerBoxesPerDecade)

        nBoxCount = 0

        mtLensMarkerBoxes.sLog10YMinForPlot = sngLog10YMinLens
        mtLensMarkerBoxes.nBoxes = mnLensMarkerBoxesPerDecade * nNumDec
        ' ReDim makes nBoxes + 1 elements. The loop below fills only 0 to nBoxes - 1, and the hit
        ' check reads the same range.
        ReDim mtLensMarkerBoxes.tLensMarkerBoxes(mtLensMarkerBoxes.nBoxes)

        For nCounterDecades = 0 To nNumDec - 1
            ' Decades start at the axis log minimum itself, so a minimum that is not a whole
            ' number gives box limits that are not round numbers.
            sYMinDec = CSng(Pow(10, sngLog10YMinLens + nCounterDecades))
            sYMaxDec = CSng(Pow(10, sngLog10YMinLens + nCounterDecades + 1))
            sYInc = (sYMaxDec - sYMinDec) / mnLensMarkerBoxesPerDecade
            With mtLensMarkerBoxes
                For nCounterBox = 0 To mnLensMarkerBoxesPerDecade - 1
                    With .tLensMarkerBoxes(nBoxCount)
                        .Initialise()
                        .sYMin = sYMinDec + sYInc * nCounterBox
                        .sYMax = .sYMin + sYInc
                        .sLog10YMin = CSng(Log10(CDbl(.sYMin)))
                        .sLog10YMax = CSng(Log10(CDbl(.sYMax)))
                    End With
                    nBoxCount += 1
                Next
            End With
        Next
    End Sub

    ''' <summary>
    ''' Picks how many linear boxes to cut each decade into, so that even the smallest box is taller
    ''' than the text drawn in it. sLog10YMin, sLog10YMax and nDecades are returned to the caller
    ''' for building the boxes.
    ''' </summary>
    Private Sub BoxesPerDecade(ByVal nPlot As PlotType, _
                                    ByVal nTextHeight As Integer, _
                                    ByRef sLog10YMin As Single, _
                                    ByRef sLog10YMax As Single, _
                                    ByRef nDecades As Integer, _
                                    ByRef nBoxesPerDecade As Integer)

        Dim nIndexPlot As Integer
        Dim nIndexAxis As Integer
        Dim nIndexMin As Integer
        Dim nIndexMax As Integer
        Dim sngBoxHeightSmallestAvailable As Single
        Dim sMessage As String
        Dim nSmallestBoxHeight As Integer

        Dim sng1 As Single ' Text height in pixels per 

        Dim nD As Integer

        nIndexPlot = CInt(nPlot)
        nIndexAxis = 3

        sLog10YMin = mtPlotData(nIndexPlot).tPlotDataAxis(nIndexAxis).sYLogMinValFull
        sLog10YMax = mtPlotData(nIndexPlot).tPlotDataAxis(nIndexAxis).sYLogMaxValFull
        ' CInt rounds half to even, so a span of 2.5 decades gives 2. This count must not be 0,
        ' because the pixel height per decade is divided by it.
        nDecades = CInt(sLog10YMax - sLog10YMin)
        nIndexMin = cnvY(nPlot, AxisTypeLocation.RIGHT_SENSORNAMES, sLog10YMin)
        nIndexMax = cnvY(nPlot, AxisTypeLocation.RIGHT_SENSORNAMES, sLog10YMax)
        nSmallestBoxHeight = CInt(Abs(nIndexMin - nIndexMax) / nDecades)
        sMessage = "BoxesPerDecade" & vbCrLf
        ' Tries the largest count first and takes the first one whose smallest box exceeds the
        ' text height less 2. With 200 px per decade and text height 14, 9 gives 9.2, 8 gives 10.4
        ' and 7 gives 12.0, none above 12, while 6 gives 14.1, so 6 is chosen.
        For nD = 9 To 3 Step -1
            sngBoxHeightSmallestAvailable = CSng(nSmallestBoxHeight * BoxHeightSmallest(nD))
            sMessage = sMessage & nD & vbTab & BoxHeightSmallest(nD) & vbTab & sngBoxHeightSmallestAvailable & vbCrLf

            If sngBoxHeightSmallestAvailable > (nTextHeight - 2) Then
                nBoxesPerDecade = nD
                Exit Sub
            End If
        Next

        ' This is reached only when not even 3 boxes fit. Pixels per decade divided by text height
        ' then chooses between 9 and 4.
        sng1 = CSng(nSmallestBoxHeight / nTextHeight)
        nBoxesPerDecade = 9
        If sng1 > 20 Then Exit Sub
        nBoxesPerDecade = 4

    End Sub

    ''' <summary>
    ''' Gives the log height, as a fraction of a decade, of the top and smallest box when a decade
    ''' is cut into nStep boxes of equal linear width. For nStep = 9: 1 - Log10(1 + 8) = 0.046. For
    ''' nStep = 3: 1 - Log10(1 + 6) = 0.155.
    ''' </summary>
    Private Function BoxHeightSmallest(ByVal nStep As Integer) As Single

        BoxHeightSmallest = CSng(1 - Log10(1 + ((nStep - 1) * 9) / nStep))
    End Function

    Private Sub LensSelPrepData(ByVal nLensInList As Integer)

    End Sub

    ''' <summary>
    ''' The suitable-lenses rectangle is tested before any box. Each box is then tested before its
    ''' own markers, and the first hit returns. On a miss the caption is empty.
    ''' </summary>
    Private Function LensHitChk0AllBoxes(ByVal nX As Single, ByVal nY As Single, ByVal sYVal As Single, ByRef nLensInList As Integer) As BasicHitChkOptions

        Dim nLensMarker As Integer
        Dim nBoxIndexMax As Integer
        Dim nReturn As BasicHitChkOptions

        Dim nLensSel As Integer

        ' has all lenses if none outside one of the ranges has been chosen.

        Dim nPlot As PlotType
        nPlot = PlotType.DISTANCES

        nLensMarker = 0

        nBoxIndexMax = mtLensMarkerBoxes.nBoxes - 1

        ' Clearing the list here means a miss leaves no lenses selected.
        mcolLensInListHitChk.Clear()

        ' Perhaps rectangle of suitable lenses has been chosen
        If mrectSuitableLenses.Contains(CInt(nX), CInt(nY)) Then
            LensHitChk1Suitables()
            LensHitChk0xUpdateMagRangeInfo()
            BLS_HitChkLensCaption = LensesHitChkCaptionSuitable()
            Return BasicHitChkOptions.LENS_SUITABLE_EFLS
        End If

        ' if not suitable lenses which have all lenses selected, look through the other more limited selections
        ' one of the boxes -> 1 to 4, or all lenses within a box of marker -> 5 or nothing -> exit with zero
        For nLensSel = 0 To nBoxIndexMax

            'Does box nLensSel contain nX & nY?
            nReturn = LensHitChk2Box(nLensSel, CInt(nX), CInt(nY))
            ' A box outline is tested before the markers it holds, so a click inside a shown box
            ' never reaches a marker.
            If nReturn <> BasicHitChkOptions.MISSED Then
                LensHitChk0xUpdateMagRangeInfo()
                BLS_HitChkLensCaption = LensesHitChkCaptionBox(nLensSel)
                Return nReturn
            End If

            nReturn = LensHitChk3AllMarkersInBox(nLensSel, CInt(nX), CInt(nY), nLensMarker)
            If nReturn <> BasicHitChkOptions.MISSED Then
                LensHitChk0xUpdateMagRangeInfo()
                BLS_HitChkLensCaption = LensesHitChkCaptionMarker(nLensMarker)
                Return nReturn
            End If
        Next

        ' no hit found so exit
        BLS_HitChkLensCaption = ""
        Return BasicHitChkOptions.MISSED
    End Function

    ''' <summary>
    ''' Uses the text before the first ':' of mszSuitableLensesCaption, which must not be Nothing.
    ''' For example, "EFL 8-25mm: 12" becomes "Lenses with EFL from 8 to 25mm". Every '-' in that
    ''' text is replaced.
    ''' </summary>
    Private Function LensesHitChkCaptionSuitable() As String
        ' Returns the caption which says what lenses with captions or an * were found.

        Dim sResult As String
        Dim aryCaption() As String
        aryCaption = mszSuitableLensesCaption.Split(":"c)
        sResult = "Lenses with " & aryCaption(0)
        sResult = sResult.Replace("EFL", "EFL from")
        sResult = sResult.Replace("-", " to ")
        Return sResult
    End Function

    Private Function LensesHitChkCaptionBox(ByVal nBoxHit As Integer) As String
        ' Returns the caption which says what lenses with captions or an * were found.

        Dim nNumberOfLenses As Integer
        Dim sResult As String

        sResult = "Lenses with EFL from "
        nNumberOfLenses = mcolLensInListHitChk.Count
        ' Every hyphen is replaced, so the EFL range caption must use '-' only as the range
        ' separator.
        sResult = sResult & mtLensMarkerBoxes.tLensMarkerBoxes(nBoxHit).szCaptionEFLRange & "mm"
        sResult = sResult.Replace("-", " to ")
        Return sResult
    End Function

    Private Function LensesHitChkCaptionMarker(ByVal nMarkerHit As Integer) As String
        ' Returns the caption which says what lenses with captions or an * were found.

        Dim nNumberOfLenses As Integer
        Dim sResult As String

        sResult = "Lenses with EFL about "
        nNumberOfLenses = mcolLensInListHitChk.Count
        sResult = sResult & mtLensMarkers(nMarkerHit).szCaptionEFLApprox & "mm"
        Return sResult
    End Function

    Private Sub LensHitChk0xUpdateMagRangeInfo()
        Dim nHitMax As Integer
        Dim nHitLoop As Integer
        Dim nLensIndexSTD As Integer
        ' New magnification measurement.
        ' For all lens colKeysToLensMarker called by point and click or box selection, specify ranges mSngMinzz etc in all plots, to create Sub LensesPlotMinZoomLoopLine04PlotSensors

        ' find all lenses in list called, and run subroutine which finds magnification end points for range, center and zoom in and out, with base sngLog10YMinLens.
        nHitMax = mcolLensInListHitChk.Count

        Dim sngMetricMagAbs As Single
        ' The key magnification is negated before it is compared. Each range test below accepts a
        ' value from sMax_NNN up to sMin_NNN. For example, with 0.5 and stored bounds -1 and -0.1,
        ' -0.5 lies within range.
        sngMetricMagAbs = -BLS_KeyParamValMagAbs

        For nHitLoop = 1 To nHitMax
            nLensIndexSTD = CInt(mcolLensInListHitChk(nHitLoop))
            LensHitChk0xUpdateMagRangeInfoOne(nLensIndexSTD, sngMetricMagAbs)
        Next

    End Sub

    ''' <summary>
    ''' Sets nMagRangeStatus and the pixel limits of each magnification range in all three plots.
    ''' Literal indexes 0 to 3 in tMagInfo follow the order of LensMagRange, 0 to 3.
    ''' </summary>
    Private Sub LensHitChk0xUpdateMagRangeInfoOne(ByVal nLensSTD As Integer, ByVal sMagNeg As Single)

        Dim bRevLens As Boolean
        Dim nAxisMid As AxisTypeLocation
        Dim nIndex As Integer
        Dim nPlot As PlotType
        Dim nLMR As LensMagRange
        Dim nLMRStart As LensMagRange
        Dim nLMREnd As LensMagRange

        Dim iLens As Lenses.LensData
        Dim intL As Integer

        With mtLensesSTD(nLensSTD)
            intL = CInt(.lPtrLens)
            iLens = Lenses.LensGet(intL) ' see vb2008 target type help
            bRevLens = ValteLixConsts.IsLensReversible(iLens)
            nLMRStart = LensMagRange.enLMV_0IN_RANGE
            nLMREnd = LensMagRange.enLMV_1IN_RANGE_EXTENDED
            If bRevLens = True Then nLMREnd = LensMagRange.enLMV_3IN_RANGE_REV_EXTENDED

            .nMagRangeStatus = LensMagRange.enLMV_4OUT_OF_RANGE
            ' The normal range takes priority over the extended one. A lens that fits neither
            ' stays at enLMV_4OUT_OF_RANGE.
            If sMagNeg <= .tMagInfo(0).sMin_NNN And sMagNeg >= .tMagInfo(0).sMax_NNN Then
                .nMagRangeStatus = LensMagRange.enLMV_0IN_RANGE
            Else
                If sMagNeg <= .tMagInfo(1).sMin_NNN And sMagNeg >= .tMagInfo(1).sMax_NNN Then .nMagRangeStatus = LensMagRange.enLMV_1IN_RANGE_EXTENDED
            End If

            ' Reverse ranges are tested only when no forward range matched, so a forward match
            ' always wins.
            If .nMagRangeStatus = LensMagRange.enLMV_4OUT_OF_RANGE And bRevLens = True Then
                If sMagNeg <= .tMagInfo(2).sMin_NNN And sMagNeg >= .tMagInfo(2).sMax_NNN Then
                    .nMagRangeStatus = LensMagRange.enLMV_2IN_RANGE_REV
                Else
                    If sMagNeg <= .tMagInfo(3).sMin_NNN And sMagNeg >= .tMagInfo(3).sMax_NNN Then .nMagRangeStatus = LensMagRange.enLMV_3IN_RANGE_REV_EXTENDED
                End If
            End If

            nAxisMid = AxisTypeLocation.MID
            For nPlot = PlotType.DIMENSIONS To PlotType.RESOLUTIONS
                ' The loop relies on the reverse ranges coming after the forward ones in the enum.
                ' A non-reversible lens refreshes only ranges 0 and 1.
                For nLMR = nLMRStart To nLMREnd
                    nIndex = CInt(nLMR)
                    .tMagInfo(nIndex).nYPixMinzz(nPlot) = cnvY(nPlot, nAxisMid, .tMagInfo(nIndex).sLog10Minzz)
                    .tMagInfo(nIndex).nYPixMax(nPlot) = cnvY(nPlot, nAxisMid, .tMagInfo(nIndex).sLog10Max)
                Next nLMR
            Next nPlot
        End With
    End Sub

    ''' <summary>
    ''' Items are copied rather than the collection shared. Later Clear calls on the hit list
    ''' therefore leave mcolSuitableLenses intact.
    ''' </summary>
    Private Sub LensHitChk1Suitables()
        ' update list of selected suitable lenses to list used for selection.
        Dim nMax As Integer
        Dim nLoop As Integer

        nMax = mcolSuitableLenses.Count
        mcolLensInListHitChk.Clear() ' is to be made equal to colverysuitablelenses

        For nLoop = 1 To nMax
            mcolLensInListHitChk.Add(mcolSuitableLenses.Item(nLoop))
        Next
    End Sub

    Private Function LensHitChk2Box(ByVal nBox As Integer, ByVal nX As Integer, ByVal nY As Integer) As BasicHitChkOptions
        ' nX, and nY are the coordinates of the pointer.
        ' search for a match for position (nSenX, nSenY) with existing box between horizontal lines.
        ' Loop through boxes (several sizes), 
        ' if found:
        '   set CurrentPanel and update plot instructions
        '   set global and local pointer to the box

        Dim nLens As Integer
        Dim nLenses As Integer
        Dim nLoop As Integer

        With mtLensMarkerBoxes.tLensMarkerBoxes(nBox)

            ' A box whose pointer and text are not shown cannot be hit.
            If .bPointerAndTextShownB = False Then Return BasicHitChkOptions.MISSED
            If .tRectFullOutline.Contains(nX, nY) = False Then Return BasicHitChkOptions.MISSED

            nLenses = .colKeysToLensMarkerOrdered.Count
            mcolLensInListHitChk.Clear() ' is to be made equal to colKeysToLensMarker

            For nLoop = 1 To nLenses
                nLens = CInt(.colKeysToLensMarkerOrdered(nLoop)) ' lens index
                LensHitChkMarkerAddLensesToCollection(nLens, mcolLensInListHitChk)
            Next
            Return BasicHitChkOptions.LENS_NAMES_BOX
        End With
    End Function

    ''' <summary>
    ''' nMarker is ByRef. It holds the hit marker only when the result is not MISSED; on a miss it
    ''' holds the last one tried.
    ''' </summary>
    Private Function LensHitChk3AllMarkersInBox(ByVal nBox As Integer, ByVal nX As Integer, ByVal nY As Integer, ByRef nMarker As Integer) As BasicHitChkOptions
        ' search for a match for position (nSenX, nSenY) with existing box between horizontal lines.
        ' Loop through boxes (several sizes), 
        ' if found:
        '   set CurrentPanel and update plot instructions
        '   set global and local pointer to the box

        Dim nLensMarkerTot As Integer
        Dim nLoop As Integer

        Dim nReturn As BasicHitChkOptions
        nReturn = BasicHitChkOptions.MISSED

        With mtLensMarkerBoxes.tLensMarkerBoxes(nBox)

            nLensMarkerTot = .colKeysToLensMarkerOrdered.Count

            If nLensMarkerTot = 0 Then Return BasicHitChkOptions.MISSED

            For nLoop = 1 To nLensMarkerTot

                ' Entries of colKeysToLensMarkerOrdered are used as indexes into mtLensMarkers.
                nMarker = CInt(.colKeysToLensMarkerOrdered(nLoop)) ' lens index
                nReturn = LensHitChk3OneMarkerInBox(nMarker, nX, nY)

                ' if found
                If nReturn <> BasicHitChkOptions.MISSED Then
                    mcolLensInListHitChk.Clear() ' is to be made equal to colKeysToLensMarker
                    LensHitChkMarkerAddLensesToCollection(nMarker, mcolLensInListHitChk)
                    Return nReturn
                End If
            Next
        End With
    End Function

    Private Function LensHitChk3OneMarkerInBox(ByVal nMarker As Integer, ByVal nX As Integer, ByVal nY As Integer) As BasicHitChkOptions
        Dim nIndex As Integer

        ' Textbox or plot position is on the screen and thus can be hit detected

        nIndex = nMarker
        ' Text and pointer areas give the same result, so the order of the two tests affects only
        ' speed.
        With mtLensMarkers(nIndex)
            If .bPointerAndTextShownM = True Then
                'Graph string area is greater than marker area, therefore test first
                If .tRectTextLM.Contains(nX, nY) = True Then
                    Return BasicHitChkOptions.LENS_NAMES_MARKER
                End If
                If .tRectPointerLMb.Contains(nX, nY) = True Then
                    Return BasicHitChkOptions.LENS_NAMES_MARKER
                End If
            End If
        End With
        Return BasicHitChkOptions.MISSED
    End Function

    ''' <summary>
    ''' Collection.Add is called without a key, so a lens reached through two markers of one box is
    ''' added twice.
    ''' </summary>
    Private Sub LensHitChkMarkerAddLensesToCollection(ByVal nMarker As Integer, ByRef colLenses As Collection)
        Dim nLensMax As Integer
        Dim nLensLoop As Integer
        Dim nLens As Integer
        With mtLensMarkers(nMarker).colLensesAtMarkerOrdered
            'update hitchk list from marker list at mouse location
            nLensMax = .Count
            For nLensLoop = 1 To nLensMax
                nLens = CInt(.Item(nLensLoop))
                colLenses.Add(nLens)
            Next
        End With

    End Sub

    ''' <summary>
    ''' Zero magnification returns 10000 times the image size rather than dividing by zero. With an
    ''' image size of 10 and magnification 0.5 the result is 20; with magnification 0 it is 100000.
    ''' </summary>
    Private Function LensObjSizeMaxCalc(ByVal sMagKP As Single, ByVal sImgSizeMax As Single) As Single
        ' at a particular plotted value of object distance, the range of object distance of a lens has to be limited by the maximum object size 

        If sMagKP = 0 Then Return 10000 * sImgSizeMax
        Return sImgSizeMax / sMagKP

    End Function
    ''' <summary>
    ''' Works out, for the current scale, where each sensor box of the plot lies in the name strip
    ''' and whether it shows. A box is cut to the visible part of the scale: VISIBLE_ABOVE or
    ''' VISIBLE_BELOW when it runs past the top or bottom, INVISIBLE when none of its sensors lies in
    ''' the visible part. A box that shows gives every one of its sensors a slot (nSensorsVisible);
    ''' SensorPlot_05z1DisplaySensor then skips those whose row lies outside the cut outline. Runs
    ''' after SensorPlot_02FindSensorPositions, which sets the sensor rows.
    ''' </summary>
    Private Sub SensorPlot_03FindBoxesCoordsVisPrelim(ByVal objGraphics As System.Drawing.Graphics, ByVal objFont As System.Drawing.Font, ByVal objFontSmall As System.Drawing.Font, _
                                                      ByVal objPen As System.Drawing.Pen, ByVal objBrush As System.Drawing.Brush, ByVal nPlot As PlotType, ByVal bDebug As Boolean, _
                                                      ByVal sPlotLog10YMin As Single, ByVal sPlotLog10YMax As Single, ByVal sPlotYMin As Single, ByVal sPlotYMax As Single, _
                                                      ByVal nXPixMin As Integer, ByVal nXPixMax As Integer, ByVal sizeOfString As SizeF)
        Dim nAxis As AxisTypeLocation = AxisTypeLocation.RIGHT_SENSORNAMES
        Dim ix As Integer
        Dim nBox As Integer
        Dim nBoxLast As Integer
        Dim nSensor As Integer
        Dim nSensorInList As Integer
        Dim nSensorsInRange As Integer
        Dim nYPix As Integer
        Dim nYPixPlotTop As Integer
        Dim nYPixPlotBottom As Integer
        Dim nTop As Integer
        Dim nBottom As Integer

        ' Shown flags and hit rectangles of the previous draw are cleared; SensorPlot_05 sets them
        ' again for every sensor it draws.
        For ix = 0 To CInt(mlSensorsCameras) - 1
            SensorPlot_05zHideSensor(ix, nPlot)
        Next ix

        nYPixPlotTop = cnvY(nPlot, nAxis, sPlotLog10YMax)
        nYPixPlotBottom = cnvY(nPlot, nAxis, sPlotLog10YMin)
        nBoxLast = mtSensorBoxes(nPlot).nBoxes - 1

        For nBox = 0 To nBoxLast
            With mtSensorBoxes(nPlot).tSensorBoxes(nBox)
                ' Box limits over the full scale range; screen Y grows downward, so the maximum is
                ' the top.
                .nYPixMin = cnvY(nPlot, nAxis, .sLog10YMin)
                .nYPixMax = cnvY(nPlot, nAxis, .sLog10YMax)
                .bPointerAndTextShownB = False
                .nVisibility = SensorBoxVisibility.VISIBLE
                nTop = .nYPixMax
                nBottom = .nYPixMin
                If nTop < nYPixPlotTop Then nTop = nYPixPlotTop : .nVisibility = SensorBoxVisibility.VISIBLE_ABOVE
                If nBottom > nYPixPlotBottom Then nBottom = nYPixPlotBottom : .nVisibility = SensorBoxVisibility.VISIBLE_BELOW

                nSensorsInRange = 0
                For nSensor = 1 To .colKeysToSensorsOrdered.Count
                    nSensorInList = .colKeysToSensorsOrdered(nSensor)
                    nYPix = SensorPlot_04mGetSensorYPixMarker(nPlot, nSensorInList)
                    If nYPix >= nTop And nYPix <= nBottom Then nSensorsInRange = nSensorsInRange + 1
                Next nSensor

                If nBottom <= nTop Or nSensorsInRange = 0 Then
                    .nVisibility = SensorBoxVisibility.INVISIBLE
                    .nSensorsVisible = 0
                Else
                    .nSensorsVisible = .colKeysToSensorsOrdered.Count
                End If

                ' Every box keeps the strip's left edge and width, even an invisible one, as
                ' SensorPlot_05DisplaySensorBoxes takes the pointer column from box 0.
                .tRectFullOutline = New System.Drawing.Rectangle(nXPixMin, nTop, nXPixMax - nXPixMin, System.Math.Max(nBottom - nTop, 0))
                .nLinesOfTextPossible = CInt(Int(.tRectFullOutline.Height / sizeOfString.Height))

                If bDebug = True And .nVisibility <> SensorBoxVisibility.INVISIBLE Then
                    objGraphics.DrawRectangle(objPen, .tRectFullOutline)
                End If
            End With
        Next nBox

    End Sub

    ''' <summary>
    ''' Rebuilds the markers of every box: the box's sensors, in size order, are grouped by pixel
    ''' row through SensorPlot_04yLinkSensorToMarker, so tMarkers runs from the lowest row on screen
    ''' upward. Only sensors whose row lies inside the box's visible outline are linked, and
    ''' invisible boxes get no markers.
    ''' </summary>
    Private Sub SensorPlot_04LinkSensorsToMarkers(ByVal objGraphics As System.Drawing.Graphics, ByVal objPen As System.Drawing.Pen, _
                                                  ByVal nPlot As PlotType, ByVal bDebug As Boolean, ByVal sizeOfString As SizeF)
        Dim nBox As Integer
        Dim nBoxLast As Integer
        Dim nSensor As Integer
        Dim nSensors As Integer
        Dim nSensorInList As Integer
        Dim nYPixMarker As Integer
        Dim tRectBox As System.Drawing.Rectangle

        nBoxLast = mtSensorBoxes(nPlot).nBoxes - 1

        For nBox = 0 To nBoxLast
            ' Markers of the previous draw are dropped; the first new marker starts a fresh array.
            mtSensorBoxes(nPlot).tSensorBoxes(nBox).dictKeysToMarkers.Clear()
            mtSensorBoxes(nPlot).tSensorBoxes(nBox).tMarkers = Nothing

            If mtSensorBoxes(nPlot).tSensorBoxes(nBox).nVisibility <> SensorBoxVisibility.INVISIBLE Then
                tRectBox = mtSensorBoxes(nPlot).tSensorBoxes(nBox).tRectFullOutline
                nSensors = mtSensorBoxes(nPlot).tSensorBoxes(nBox).colKeysToSensorsOrdered.Count
                For nSensor = 1 To nSensors
                    nSensorInList = getSensorInList(mtSensorBoxes(nPlot).tSensorBoxes(nBox), nSensor)
                    nYPixMarker = SensorPlot_04mGetSensorYPixMarker(nPlot, nSensorInList)
                    If nYPixMarker >= tRectBox.Top And nYPixMarker <= tRectBox.Bottom Then
                        SensorPlot_04yLinkSensorToMarker(nPlot, mtSensorBoxes(nPlot).tSensorBoxes(nBox), nSensorInList, nYPixMarker)
                        If bDebug = True Then
                            objGraphics.DrawLine(objPen, tRectBox.Left, nYPixMarker, tRectBox.Left + SENSOR_MARKER_LEN, nYPixMarker)
                        End If
                    End If
                Next nSensor
            End If
        Next nBox

    End Sub


    ''' <summary>
    ''' Places every lens marker on the name strip at the row of its approximate EFL. A marker has
    ''' a short tick from the strip's left edge (tRectPointerLMa), a 3 px handle after it
    ''' (tRectPointerLMb) and its caption SENSOR_TEXT_OFFSET further right, centred on the row
    ''' (LensesPlot_04zReposnMarkerInBox may move the caption up or down later). All markers start
    ''' hidden; LensesPlot_04 and LensesPlot_05 decide which show. With bDebug, a tick is drawn at
    ''' every marker with lenses inside the plot range, as in LensesPlot_02DEBUG_FindLensesPositions.
    ''' </summary>
    Private Sub LensesPlot_02FindLensMarkerPositions(ByVal objGraphics As System.Drawing.Graphics, _
                                                     ByVal objFont As System.Drawing.Font, ByVal objFontSmall As System.Drawing.Font, _
                                                     ByVal objPen As System.Drawing.Pen, ByVal objBrush As System.Drawing.Brush, _
                                                     ByVal nPlot As PlotType, ByVal bDebug As Boolean, _
                                                     ByVal sPlotLog10YMin As Single, ByVal sPlotLog10YMax As Single, ByVal sPlotYMin As Single, ByVal sPlotYMax As Single, _
                                                     ByVal nXPixMin As Integer, ByVal nXPixMax As Integer)
        Dim nAxis As AxisTypeLocation = AxisTypeLocation.RIGHT_SENSORNAMES
        Dim nLensMarker As Integer
        Dim nYPix As Integer
        Dim nYPixNoLens As Integer
        Dim nTextHalf As Integer
        Dim sLog10EFL As Single
        Dim sizeOfString As SizeF

        sizeOfString = objGraphics.MeasureString("1000x", objFontSmall)
        nTextHalf = CInt(sizeOfString.Height / 2)
        ' A marker with no lens is put a decade below the full scale minimum, below the lowest lens
        ' marker box, so LensesPlot_04LinkMarkerBoxesToMarkers links it to no box and it is never
        ' shown; LensesPlot_05zDisplayLensMarker reads the first lens of every marker it shows.
        nYPixNoLens = cnvY(nPlot, nAxis, mtPlotData(nPlot).tPlotDataAxis(nAxis).sYLogMinValFull - 1)

        For nLensMarker = 1 To mnLensMarkers
            With mtLensMarkers(nLensMarker)
                sLog10EFL = CSng(System.Math.Log10(.sYEFL_Approx))
                If .colLensesAtMarkerOrdered.Count = 0 Then
                    nYPix = nYPixNoLens
                Else
                    nYPix = cnvY(nPlot, nAxis, sLog10EFL)
                End If
                .nYPixMarker = nYPix
                .bPointerAndTextShownM = False
                .tRectPointerLMa = New System.Drawing.Rectangle(nXPixMin, nYPix, SENSOR_MARKER_LEN - 1, 1)
                .tRectPointerLMb = New System.Drawing.Rectangle(nXPixMin + SENSOR_MARKER_LEN, nYPix - 1, 3, 3)
                .tRectTextLM = New System.Drawing.Rectangle(.tRectPointerLMb.Right + SENSOR_TEXT_OFFSET, nYPix - nTextHalf, CInt(sizeOfString.Width), CInt(sizeOfString.Height))

                If bDebug = True Then
                    If .colLensesAtMarkerOrdered.Count > 0 And sLog10EFL > sPlotLog10YMin And sLog10EFL < sPlotLog10YMax Then
                        objGraphics.DrawLine(objPen, nXPixMin, nYPix, nXPixMin + 4, nYPix)
                    End If
                End If
            End With
        Next nLensMarker

    End Sub

    ''' <summary>
    ''' Works out the pixel limits and outline of every lens marker box for the current scale. The
    ''' outline spans the box's full value range (off screen parts included, as the drawing is
    ''' clipped to the strip) and is as wide as the marker column: tick, handle, the caption gap and
    ''' room for a range caption such as "105-135". nLinesOfTextPossibleB is how many captions fit
    ''' one above the other in the box.
    ''' </summary>
    Private Sub LensesPlot_03FindBoxesCoords(ByVal objGraphics As System.Drawing.Graphics, _
                                             ByVal objFont As System.Drawing.Font, ByVal objFontSmall As System.Drawing.Font, _
                                             ByVal objPen As System.Drawing.Pen, ByVal objBrush As System.Drawing.Brush, _
                                             ByVal nPlot As PlotType, ByVal bDebug As Boolean, _
                                             ByVal sPlotLog10YMin As Single, ByVal sPlotLog10YMax As Single, ByVal sPlotYMin As Single, ByVal sPlotYMax As Single, _
                                             ByVal nXPixMin As Integer, ByVal nXPixMax As Integer, ByVal sizeOfString As SizeF)
        Dim nAxis As AxisTypeLocation = AxisTypeLocation.RIGHT_SENSORNAMES
        Dim nBox As Integer
        Dim nBoxLast As Integer
        Dim nWidth As Integer

        nWidth = SENSOR_MARKER_LEN + 3 + SENSOR_TEXT_OFFSET + CInt(2 * sizeOfString.Width)
        If nWidth > nXPixMax - nXPixMin Then nWidth = nXPixMax - nXPixMin
        nBoxLast = mtLensMarkerBoxes.nBoxes - 1

        For nBox = 0 To nBoxLast
            With mtLensMarkerBoxes.tLensMarkerBoxes(nBox)
                ' Screen Y grows downward, so the box maximum is its top row.
                .nYPixMin = cnvY(nPlot, nAxis, .sLog10YMin)
                .nYPixMax = cnvY(nPlot, nAxis, .sLog10YMax)
                .tRectFullOutline = New System.Drawing.Rectangle(nXPixMin, .nYPixMax, nWidth, .nYPixMin - .nYPixMax)
                .nLinesOfTextPossibleB = CInt(Int(.tRectFullOutline.Height / sizeOfString.Height))
                .bPointerAndTextShownB = False
                If bDebug = True Then
                    objGraphics.DrawRectangle(objPen, .tRectFullOutline)
                End If
            End With
        Next nBox

    End Sub

    ''' <summary>
    ''' Writes the suitable lenses (BLS_SuitableLensDescSimple: the EFL band and the lens names) as
    ''' a block in the name strip, right of the marker column, centred on the key EFL and kept
    ''' inside the strip and above the lens list (BLS_LensListHeight). A bar marks the EFL band and
    ''' a stepped line joins the key EFL to the block. The block is the hit area
    ''' mrectSuitableLenses, and its first line is kept as mszSuitableLensesCaption for
    ''' LensesHitChkCaptionSuitable. With bDebug the block is outlined.
    ''' </summary>
    Private Sub LensesPlot_06DisplaySuitableLenses(ByVal objGraphics As System.Drawing.Graphics, _
                                                   ByVal objFont As System.Drawing.Font, ByVal objFontSmall As System.Drawing.Font, _
                                                   ByVal objPen As System.Drawing.Pen, ByVal objBrush As System.Drawing.Brush, _
                                                   ByVal nPlot As PlotType, ByVal bDebug As Boolean)
        Dim nAxis As AxisTypeLocation = AxisTypeLocation.RIGHT_SENSORNAMES
        Dim sEFL As Single
        Dim sEFLMin As Single
        Dim sEFLMax As Single
        Dim nYPixEFL As Integer
        Dim nYPixEFLMin As Integer
        Dim nYPixEFLMax As Integer
        Dim nXRange As Integer
        Dim nXLeft As Integer
        Dim nWidth As Integer
        Dim nTop As Integer
        Dim nTopMin As Integer
        Dim nBottomMax As Integer
        Dim nLinesMax As Integer
        Dim szTitle As String
        Dim szDesc As String
        Dim sizeOfString As SizeF
        Dim sizeOfDesc As SizeF
        Dim tRectStrip As System.Drawing.Rectangle
        Dim objRegion As System.Drawing.Region
        Dim objPenRange As System.Drawing.Pen

        tRectStrip = mtPlotData(nPlot).tPlotDataAxis(nAxis).tOutlineRectAxis
        sizeOfString = objGraphics.MeasureString("1000x", objFontSmall)

        nXRange = mtLensMarkerBoxes.tLensMarkerBoxes(0).tRectFullOutline.Right + SENSOR_TEXT_OFFSET_RH
        nXLeft = nXRange + SENSOR_TEXT_OFFSET
        nWidth = tRectStrip.Right - nXLeft
        nTopMin = tRectStrip.Top
        nBottomMax = tRectStrip.Bottom - BLS_LensListHeight
        nLinesMax = CInt(Int((nBottomMax - nTopMin) / sizeOfString.Height))

        ' Same EFL band as GetLensesSTDSuitable used to fill mcolSuitableLenses.
        sEFL = BLS_KeyParamValDistEFL
        Call GetLensesEFLRange(sEFL, sEFLMin, sEFLMax)
        szTitle = ""
        szDesc = BLS_SuitableLensDescSimple(nLinesMax, sEFLMin, sEFLMax, szTitle)
        ' With no suitable lens the title is not set; the text itself ("EFL a-bmm: no lenses")
        ' then serves, as only its part before the ':' is read.
        If szTitle = "" Then szTitle = szDesc
        mszSuitableLensesCaption = szTitle

        sizeOfDesc = objGraphics.MeasureString(szDesc, objFontSmall, nWidth)
        nYPixEFL = cnvY(nPlot, nAxis, CSng(System.Math.Log10(sEFL)))
        nYPixEFLMin = cnvY(nPlot, nAxis, CSng(System.Math.Log10(sEFLMin)))
        nYPixEFLMax = cnvY(nPlot, nAxis, CSng(System.Math.Log10(sEFLMax)))
        nTop = nYPixEFL - CInt(sizeOfDesc.Height / 2)
        If nTop + CInt(sizeOfDesc.Height) > nBottomMax Then nTop = nBottomMax - CInt(sizeOfDesc.Height)
        If nTop < nTopMin Then nTop = nTopMin
        mrectSuitableLenses = New System.Drawing.Rectangle(nXLeft, nTop, nWidth, CInt(sizeOfDesc.Height))

        ' Clipped to the strip, like the lens markers.
        objRegion = Plot12LensClipPrep(LensesPlot_05xPrepClipRegion(nPlot))
        objGraphics.SetClip(objRegion, System.Drawing.Drawing2D.CombineMode.Replace)
        objPenRange = New System.Drawing.Pen(Color.Chartreuse, 3)
        objGraphics.DrawLine(objPenRange, nXRange, nYPixEFLMin, nXRange, nYPixEFLMax)
        LensesPlot_05zDrawMarkerLines(objGraphics, objPen, nXRange, nXRange + CInt(SENSOR_TEXT_OFFSET / 2), nXLeft, nYPixEFL, mrectSuitableLenses.Top + CInt(mrectSuitableLenses.Height / 2))
        If bDebug = True Then
            objGraphics.DrawRectangle(objPen, mrectSuitableLenses)
        End If
        objGraphics.DrawString(szDesc, objFontSmall, objBrush, mrectSuitableLenses)
        objGraphics.ResetClip()

        objPenRange.Dispose()
        objRegion.Dispose()

    End Sub

End Module
