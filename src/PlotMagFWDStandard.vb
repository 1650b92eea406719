' Draws a chart of magnification (log10 scale, one decade per grid line) against free working
' distance into a new bitmap for a PictureBox, then answers mouse clicks on that chart. PlotMagFWD
' sets the sub-window and the pixel scales, then draws the grid, the curves of the selected
' standard lenses, the target cursor lines, the current lens curve and a set of scale buttons.
' While drawing it stores module state: the sub-window, the button rectangles and the curves with
' their pixel points. PlotHitCheckSystemsSEL, PlotHitCheckSystemCurr and PlotHitCheckButtons read
' that state, so they only work after a draw. A button click changes the axis limits in
' msScaleLims, which take effect at the next PlotMagFWD call. After PlotHitCheckSystemsSEL returns
' True, the two PlotHitCheckResItem routines index the hit list it built.
Option Explicit On
Imports System.Math

Module PlotMagFWDStandard

'--------------------------------------------------------------------------------
Public Structure PlotStandardCurves
   Public szName As String
   Public nType As ValteLixConsts.CyneTiaLensType
   Public nSubType As SystemStandardSetup.StandardSubTypes
   Public szPartNos As String
   Public bReversed As Boolean
   ''' <summary>
   ''' X is free working distance and Y is magnification. Plot04LensCnvData plots the log10 of the
   ''' absolute Y, so every Y must be nonzero: Log10(0) is negative infinity, which cnvY cannot
   ''' convert with CInt.
   ''' </summary>
   Public tPoints() As PointF
   ''' <summary>
   ''' Used in place of tPoints when bReversed is True. The pixel array is still sized from tPoints,
   ''' so this array needs at least as many points.
   ''' </summary>
   Public tPointsRev() As PointF
   ''' <summary>
   ''' Filled by Plot04LensCnvData during a draw and read by the hit tests, so it always matches the
   ''' scales of the most recent draw.
   ''' </summary>
   Public tPointsPixel() As PointF
   ''' <summary>
   ''' Written by PlotHitCheckOnLines: the hit type of the first segment that was close enough, or
   ''' HTP_0Miss.
   ''' </summary>
   Public nHitPointType As HitPointType
   '----------------------------------------
   Public Sub Initialize()
      ' Only the name is cleared; the point arrays and the other fields keep their values.
      szName = ""
   End Sub
End Structure

''' <summary>
''' How a click relates to one segment: no hit, a single-point segment within the radius, a line
''' crossed by the hit circle, or a line exactly tangent to it.
''' </summary>
Public Enum HitPointType
   HTP_0Miss = 0
   HTP_1PointInside = 1
   HTP_2Transverse = 2
   HTP_3Graze = 3     'gradual entry
End Enum
''' <summary>
''' Maps chart units to pixels: pixels per FWD unit and per magnification decade, plus the pixel
''' position of the bottom left corner (the current minimums).
''' </summary>
Private Structure DrawScales
   Dim sSFXX, sSFYY As Single
   Dim nOffsetXX, nOffsetYY As Integer
End Structure

Public Const CURVE_POINTS As Integer = 15
Public Const DRAW_MAG_MIN As Single = 0.002

''' <summary>
''' X limits in FWD units. The full range 0 to 4000 bounds the buttons, 0 to 1000 is the starting
''' and reset view, and 200 is both the button step and the spacing of the main vertical grid lines.
''' </summary>
Private Const PLOT_FULL_X_MIN As Single = 0#
Private Const PLOT_START_X_MIN As Single = 0#
Private Const PLOT_START_X_MAX As Single = 1000
Private Const PLOT_FULL_X_MAX As Single = 4000
Private Const PLOT_X_STEP As Single = 200

''' <summary>
''' Y limits are log10 of magnification. The full range -3 to 2 is 0.001x to 100x, the start view -2
''' to 1 is 0.01x to 10x, and each step is one decade.
''' </summary>
Private Const PLOT_FULL_Y_MIN As Single = -3
Private Const PLOT_START_Y_MIN As Single = -2
Private Const PLOT_START_Y_MAX As Single = 1
Private Const PLOT_FULL_Y_MAX As Single = 2
Private Const PLOT_Y_STEP As Single = 1

Private Const PLOT_NO_LENS As Integer = -1
''' <summary>
''' Radius in pixels of the dot drawn for a fixed lens, which has no curve.
''' </summary>
Private Const PLOT_CIRC_RAD As Integer = 2
Private Const PLOT_CIRC_DIA As Integer = 2 * PLOT_CIRC_RAD

''' <summary>
''' Hit tolerance around a curve in pixels. The squared value (4) is compared with squared
''' distances, so no square roots are needed.
''' </summary>
Private HIT_PLOT_RAD As Single = PLOT_CIRC_RAD
Private HIT_PLOT_DIA As Single = 2 * HIT_PLOT_RAD
Private HIT_PLOT_RAD_SQR As Single = HIT_PLOT_RAD * HIT_PLOT_RAD

''' <summary>
''' Number of entries in mtPlotStandardsHitLenses after the last PlotHitCheckSystemsSEL.
''' </summary>
Private mnHitLenses As Integer = 0
''' <summary>
''' Current lens curve from the last draw; PlotHitCheckSystemCurr tests its pixel points.
''' </summary>
Private mtPlotCurrLens As PlotStandardCurves
''' <summary>
''' Selected lens curves, fetched again on every draw by Plot03cLensesSel. The pixel points stored
''' here are what PlotHitCheckSystemsSEL tests.
''' </summary>
Private mtPlotStandards() As PlotStandardCurves
''' <summary>
''' Copies of the curves hit by the last selection click, in list order, with their hit types filled
''' in.
''' </summary>
Private mtPlotStandardsHitLenses() As PlotStandardCurves

''' <summary>
''' Grid rectangle from the last draw. Clicks inside it are tested against curves; clicks outside it
''' are tested against the buttons.
''' </summary>
Private mRectSubWinHitChk As Rectangle
Private mtDrawScales As DrawScales

''' <summary>
''' Current axis limits, indexed by PlotButOptions. Only indices 1, 2, 5 and 6 are read and written,
''' holding X min, X max, Y min and Y max. The other four slots just fill out the index range.
''' </summary>
Private msScaleLims() As Single = New Single() {PLOT_FULL_X_MIN, PLOT_START_X_MIN, PLOT_START_X_MAX, 0, _
                                                0, PLOT_START_Y_MIN, PLOT_START_Y_MAX, 0}
''' <summary>
''' Each value names one scale button and is also its index into mrectScaleLimButtons. The
''' PO_X_MIN_P, PO_X_MAX_M, PO_Y_MIN_P and PO_Y_MAX_M values double as the indices of the four
''' limits in msScaleLims.
''' </summary>
Private Enum PlotButOptions
   PO_X_MIN_m = 0
   PO_X_MIN_P = 1
   PO_X_MAX_M = 2
   PO_X_MAX_p = 3
   PO_Y_MIN_m = 4
   PO_Y_MIN_P = 5
   PO_Y_MAX_M = 6
   PO_Y_MAX_p = 7
   PO_Z_RESET = 8
End Enum
''' <summary>
''' One rectangle per button, 0 to PO_Z_RESET. Until the first draw they are all empty, so no click
''' can match a button.
''' </summary>
Private mrectScaleLimButtons(PlotButOptions.PO_Z_RESET) As Rectangle

''' <summary>
''' Entry point for drawing. It builds a new bitmap, draws everything into it and hands it to the
''' picture box. As a side effect it refreshes the module state that the hit checks rely on.
''' </summary>
Public Sub PlotMagFWD(ByVal picDrawing As PictureBox, ByRef bitmapPartsDrg As Bitmap, ByVal sMagTarg As Single, ByVal sFWDTarg As Single, ByVal tAfocalLims As PlotMagFWDAfocal.AfocalConstraints)
   '-----------------------------------------------------------------------
   Dim objGraphics As Graphics
   Dim objFont As Font, objFontSmall As Font
   Dim objPen As Pen
   Dim objBrush As Brush
   '----------------------------------------
   'for basic circle plotting:
   Dim rectPict As Rectangle, rectSubWin As Rectangle, rectClient As Rectangle
   '----------------------------------------
   rectClient = picDrawing.ClientRectangle
   ' A zero-sized client area cannot hold a bitmap, so nothing is drawn and the previous hit-check
   ' state stays as it was.
   If rectClient.Width <= 0 Or rectClient.Height <= 0 Then Return
   ' Replaces bitmapPartsDrg through ByRef with a new white bitmap the size of the client area,
   ' and returns the Graphics, fonts, pen and brush drawn with.
   Plot00SetupGraphicsObjects(picDrawing, bitmapPartsDrg, objGraphics, objFont, objFontSmall, objPen, objBrush)
   ' Fills rectSubWin and the module scales before any point conversion, then draws every layer.
   Plot01Draw(picDrawing, objGraphics, objFont, objFontSmall, objPen, objBrush, rectPict, rectSubWin _
         , mtDrawScales, sMagTarg, sFWDTarg, tAfocalLims)
   ' The frame goes on after all layers so it lies on top of the clipped curves; the pen is black
   ' at this point because the button step sets it last.
   objGraphics.DrawRectangle(objPen, rectSubWin)
   ' The finished bitmap is passed to SystemConfigDrgs.PictureImageReplace together with the
   ' picture box.
   SystemConfigDrgs.PictureImageReplace(picDrawing, bitmapPartsDrg)
   ' The brush is not disposed because it is the shared stock Brushes.Black.
   objFont.Dispose() : objFontSmall.Dispose() : objPen.Dispose() : objGraphics.Dispose()
End Sub

''' <summary>
''' Builds a display label for one entry of the last hit list: the curve's name followed by the
''' magnification range of its lens in brackets. nHitItem must be 0 to mnHitLenses - 1, and the list
''' exists only after a click that hit something.
''' </summary>
Public Function PlotHitCheckResItemNameFWD(ByVal nHitItem As Integer) As String
   '----------------------------------------
   Dim szNameOut As String
   Dim tLens As Lenses.LensData
   Dim szPartsLens As String
   '--------------------------------
   With mtPlotStandardsHitLenses(nHitItem)
      szNameOut = .szName
      szPartsLens = .szPartNos
   End With
   '--------------------------------
   tLens = Lenses.LensGetByCode(szPartsLens)
   ' Looks the lens up by the curve's part numbers, e.g. "name  [range]", where the range text
   ' comes from SLS_LensInfoMagRange.
   szNameOut &= "  [" & SystemStandardSetup.SLS_LensInfoMagRange(tLens) & "]"
   '---------------------------------------------------------------------
   Return szNameOut
   '=================================
End Function

''' <summary>
''' Makes the chosen hit the current lens through SLS_CurrLensSet and returns its name in szTitle.
''' Any exception, such as an index outside the hit list, is reported in a message box instead of
''' being thrown to the caller.
''' </summary>
Public Sub PlotHitCheckResItemParts(ByVal nHitItem As Integer, ByRef szTitle As String)
   '----------------------------------------------------------------------
   Dim szPartsLens As String
   '--------------------------------
   If mtPlotStandards IsNot Nothing Then
      ' If the lookup fails before szTitle is assigned, szTitle keeps the value the caller passed
      ' in.
      Try
         With mtPlotStandardsHitLenses(nHitItem)
            szPartsLens = .szPartNos
            szTitle = .szName
         End With
         SystemStandardSetup.SLS_CurrLensSet(szPartsLens)
      Catch ex As Exception
         ' Inside the Catch, Err.Number and Err.Description describe the caught exception.
         Dim szMsg As String = "Please try again." & ControlChars.NewLine & ControlChars.NewLine _
               & "Error #" & Err.Number & ": " & Err.Description
         MsgBox(szMsg, MsgBoxStyle.Information, "Mouseclick Error Handled")
      End Try
   Else
      MsgBox("Please try again.", MsgBoxStyle.Information, "Mouseclick Error Handled")
   End If
   Return
   '=================================
End Sub

''' <summary>
''' Handles a click for the selected curves. It converts the pixel to FWD and magnification, then
''' collects every curve passing within HIT_PLOT_RAD of the click. It returns True when at least one
''' curve is hit. Outside the sub-window it returns False and leaves the outputs and the old hit
''' list untouched.
''' </summary>
Public Function PlotHitCheckSystemsSEL(ByVal nX As Integer, ByVal nY As Integer, ByRef sMagCl As Single _
      , ByRef sFWDCl As Single, ByRef nLensesHit As Integer) As Boolean
   '----------------------------------------------------------------------
   Dim nItemNo As Integer
   Dim nItemMax As Integer
   Dim szLensesHit As String
   Dim nXC, nYC As Integer
   '----------------------------------------
   If mtPlotStandards IsNot Nothing Then
      ' Every stored curve is tested; the hit list can hold several overlapping curves.
      nItemMax = mtPlotStandards.Count - 1  'all the mounts defined as having different apertures
      szLensesHit = ""
      'Check if mouse is within window to be able to select at all
      If Not mRectSubWinHitChk.Contains(nX, nY) Then Return False
      ' over drawing, so check if could be at corner of a parts implied boxes
      sFWDCl = invCnvX(nX)
      ' invCnvY returns the magnification itself (10 to the log value), not the log, so sMagCl is
      ' always positive here.
      sMagCl = invCnvY(nY)
      '--------------------------------
      mtPlotStandardsHitLenses = Nothing : mnHitLenses = 0   ' set up for no lens clicked on
      ' The previous hit list has just been cleared, so a click that misses everything leaves the
      ' count at 0 and the list at Nothing.
      nLensesHit = 0
      For nItemNo = 0 To nItemMax
         ' The array element is passed ByRef, so its nHitPointType is updated in mtPlotStandards
         ' before the copy below takes it along.
         If PlotHitCheckOnLines(mtPlotStandards(nItemNo), nX, nY) Then
            nLensesHit += 1
            ' The list grows by one slot per hit, so it is exactly nLensesHit long.
            ReDim Preserve mtPlotStandardsHitLenses(nLensesHit - 1)
            ' Structure assignment copies the fields, but the point arrays in the copy are the
            ' same array objects as in mtPlotStandards.
            mtPlotStandardsHitLenses(nLensesHit - 1) = mtPlotStandards(nItemNo)
            With mtPlotStandardsHitLenses(nLensesHit - 1)
               szLensesHit &= nLensesHit & vbTab & .szName _
                     & " " & .nHitPointType.ToString _
                     & vbNewLine
            End With
         End If
      Next
      '---------------------------------------------------------------
      mnHitLenses = nLensesHit
      ' mnHitLenses has been set before returning, so the item routines see the same count either
      ' way.
      If nLensesHit > 0 Then Return True
   End If
   Return False  'no lens close enough
   '=================================
End Function

''' <summary>
''' Same test as PlotHitCheckSystemsSEL, but only against the current lens curve, with no hit list
''' kept.
''' </summary>
Public Function PlotHitCheckSystemCurr(ByVal nX As Integer, ByVal nY As Integer _
               , ByRef sMagCl As Single, ByRef sFWDCl As Single) As Boolean
   '----------------------------------------------------------------------
   Dim szLensesHit As String
   Dim nXC, nYC As Integer
   '----------------------------------------
   szLensesHit = ""
   ' Check if mouse is too far away from anything
   If Not mRectSubWinHitChk.Contains(nX, nY) Then Return False
   'over drawing, so check if could be at corner of a parts implied boxes
   sFWDCl = invCnvX(nX)
   ' The magnification is returned negated, e.g. a click on the 0.1x grid line gives -0.1.
   sMagCl = -invCnvY(nY)
   '----------------------------------------
   If PlotHitCheckOnLines(mtPlotCurrLens, nX, nY) Then
      Return True
   End If
   Return False  'no lens close enough
   '=================================
End Function

''' <summary>
''' Treats consecutive pixel points as straight segments and stops at the first one within the hit
''' radius. The curve on screen is a spline through the same points, so between points the test
''' follows the chords, not the drawn curve exactly. tPointsPixel must have been filled by a draw; a
''' single point gives no segments and always misses.
''' </summary>
Private Function PlotHitCheckOnLines(ByRef tPlot As PlotStandardCurves, ByVal nXC As Integer, ByVal nYC As Integer) As Boolean
   '-----------------------------------------------------------------------
   Dim nV As Integer, nVMax As Integer
   Dim tPointPrev As PointF
   Dim tPointCurr As PointF
   Dim nHitType As HitPointType
   '----------------------------------------
   nVMax = tPlot.tPointsPixel.Count - 1
   ' An empty or missing pixel array fails here, before any segment is tested.
   tPointPrev = tPlot.tPointsPixel(0)
   For nV = 1 To nVMax
      tPointCurr = tPlot.tPointsPixel(nV)
      ' On a hit, the segment's hit type is stored in the curve passed by reference.
      If PlotHitCheckOnLineSeg(tPointPrev, tPointCurr, nXC, nYC, nHitType) Then
         tPlot.nHitPointType = nHitType
         Return True
      End If
      tPointPrev = tPointCurr
   Next
   ' A miss also overwrites any hit type left from an earlier click.
   tPlot.nHitPointType = HitPointType.HTP_0Miss
   Return False ' no hit along lines
   '=================================
End Function

''' <summary>
''' Tests whether the circle of radius HIT_PLOT_RAD around the click meets the segment. The click is
''' moved to the origin, so (sA, sB) and (sC, sD) are the two ends relative to it. A padded bounding
''' box limits the test to the segment's area, and a discriminant then checks the line through the
''' ends.
''' </summary>
Private Function PlotHitCheckOnLineSeg(ByVal tPoint1 As PointF, ByVal tPoint2 As PointF _
      , ByVal nXC As Integer, ByVal nYC As Integer, ByRef nHitPointType As HitPointType) As Boolean
   Dim sDeterminant As Single, sS1sqr As Single
   Dim sA As Single, sB As Single, sC As Single, sD As Single, sE As Single
   Dim sDX As Single, sDY As Single
   '-----------------------------------------------------------------------
   sA = tPoint1.X - nXC : sB = tPoint1.Y - nYC
   ' For ends (10,10) and (20,10) and a click at (15,11): sA=-5, sB=-1, sC=5, sD=-1.
   sC = tPoint2.X - nXC : sD = tPoint2.Y - nYC
   ' Stays a miss unless a test below sets a hit type.
   nHitPointType = HitPointType.HTP_0Miss
   '----------------------------------------
   If tPoint1.Equals(tPoint2) Then    'same point
      ' Equal ends form no line, so the test falls back to the squared distance from the click to
      ' the point, compared with 4.
      sS1sqr = CSng(Pow(sA, 2) + Pow(sB, 2))
      If sS1sqr <= HIT_PLOT_RAD_SQR Then
         nHitPointType = HitPointType.HTP_1PointInside  'point inside
         Return True  'nearby point ie close
      Else
         Return False
      End If
   End If
   sDX = sC - sA
   ' Segment direction. In the example sDX=10 and sDY=0.
   sDY = sD - sB
   '----------------------------------------
   Dim sX, sY, sW, sH As Single
   sX = tPoint1.X : If (tPoint2.X < sX) Then sX = tPoint2.X
   sX = sX - HIT_PLOT_RAD  'x1dash
   sY = tPoint1.Y : If tPoint2.Y < sY Then sY = tPoint2.Y
   sY = sY - HIT_PLOT_RAD  'y1dash
   ' The box is the segment's extent grown by the radius on every side, e.g. x 8 to 22 and y 8 to
   ' 12 for the example. Rectangle.Contains excludes the right and bottom edges.
   sW = Math.Abs(sDX) + HIT_PLOT_DIA
   sH = Math.Abs(sDY) + HIT_PLOT_DIA
   Dim rectAreaCurve As New Rectangle(CInt(sX), CInt(sY), CInt(sW), CInt(sH))
   ' Rejects clicks beyond the ends of the segment, since the test below is for the whole infinite
   ' line.
   If Not rectAreaCurve.Contains(nXC, nYC) Then Return False
   '----------------------------------------
   sS1sqr = CSng(Pow(sDX, 2) + Pow(sDY, 2))
   ' Cross product of the two end vectors. Its absolute value divided by the segment length is the
   ' click's distance from the line.
   sE = sA * sD - sC * sB
   ' r² times the squared length minus sE². In the example sS1sqr=100 and sE=10, so 4*100-100 =
   ' 300 > 0, a hit at distance 1. A click at (15,13) gives sE=30 and 400-900 < 0, a miss at
   ' distance 3.
   sDeterminant = HIT_PLOT_RAD_SQR * sS1sqr - CSng(Pow(sE, 2))
   If sDeterminant > 0 Then
      nHitPointType = HitPointType.HTP_2Transverse
      Return True
   ElseIf sDeterminant = 0 Then  'just touching - pass
      ' Only an exact zero counts as tangent; with Single arithmetic this rarely occurs.
      nHitPointType = HitPointType.HTP_3Graze   'just about to hit so stop
      Return True
   Else
      Return False
   End If
   '=================================
End Function

''' <summary>
''' Applies a scale button click to the axis limits and returns True so the caller can redraw.
''' Clicks inside the sub-window never reach the buttons. The first rectangle in enum order that
''' contains the click wins.
''' </summary>
Public Function PlotHitCheckButtons(ByVal nX As Integer, ByVal nY As Integer) As Boolean
   '----------------------------------------------------------------------
   Dim bClicked As Boolean = False
   Dim btnOptionClick As PlotButOptions
   Dim btnOption As PlotButOptions
   '----------------------------------------
   'check fwd/mag/sub buttons
   If mRectSubWinHitChk.Contains(nX, nY) Then Return False  'click in plot subwindow, so exit
   '----------------------------------------
   For btnOption = PlotButOptions.PO_X_MIN_m To PlotButOptions.PO_Z_RESET
      ' The rectangles come from the last draw, so they match what is on screen.
      If mrectScaleLimButtons(btnOption).Contains(nX, nY) Then
         btnOptionClick = btnOption : bClicked = True : Exit For
      End If
   Next
   '========================================
   If bClicked Then
      '#####################
      Select Case btnOptionClick
         Case PlotButOptions.PO_X_MIN_m  'xMin-
            ' Lowers X min by 200 unless it is already at the full minimum, e.g. 200 to 0.
            PlotScaleLimMinDecr(PlotButOptions.PO_X_MIN_P, CInt(PlotScaleLim(PlotButOptions.PO_X_MIN_P)) _
                  , CInt(PLOT_FULL_X_MIN), CInt(PLOT_X_STEP))
         Case PlotButOptions.PO_X_MIN_P  'xMin+
            ' Raises X min by 200 while keeping it below X max; see PlotScaleLimMinIncr for the
            ' wrap and shift cases.
            PlotScaleLimMinIncr(PlotButOptions.PO_X_MIN_P, CInt(PlotScaleLim(PlotButOptions.PO_X_MIN_P)) _
                  , CInt(PLOT_FULL_X_MIN), PlotButOptions.PO_X_MAX_M, CInt(PlotScaleLim(PlotButOptions.PO_X_MAX_M)) _
                  , CInt(PLOT_FULL_X_MAX), CInt(PLOT_X_STEP))
         Case PlotButOptions.PO_X_MAX_M  'xMax-
            ' Lowers X max by 200 while keeping it above X min; see PlotScaleLimMaxDecr.
            PlotScaleLimMaxDecr(PlotButOptions.PO_X_MIN_P, CInt(PlotScaleLim(PlotButOptions.PO_X_MIN_P)) _
                  , CInt(PLOT_FULL_X_MIN), PlotButOptions.PO_X_MAX_M, CInt(PlotScaleLim(PlotButOptions.PO_X_MAX_M)) _
                  , CInt(PLOT_FULL_X_MAX), CInt(PLOT_X_STEP))
         Case PlotButOptions.PO_X_MAX_p  'xMax+
            ' Raises X max by 200 unless it is already at 4000.
            PlotScaleLimMaxIncr(PlotButOptions.PO_X_MAX_M, CInt(PlotScaleLim(PlotButOptions.PO_X_MAX_M)) _
                  , CInt(PLOT_FULL_X_MAX), CInt(PLOT_X_STEP))
         Case PlotButOptions.PO_Y_MIN_m  'yMin-
            ' Lowers Y min by one decade unless it is already at -3.
            PlotScaleLimMinDecr(PlotButOptions.PO_Y_MIN_P, CInt(PlotScaleLim(PlotButOptions.PO_Y_MIN_P)) _
                  , CInt(PLOT_FULL_Y_MIN), CInt(PLOT_Y_STEP))
         Case PlotButOptions.PO_Y_MIN_P  'yMin+
            ' The literal 2 passed as the full maximum equals PLOT_FULL_Y_MAX.
            PlotScaleLimMinIncr(PlotButOptions.PO_Y_MIN_P, CInt(PlotScaleLim(PlotButOptions.PO_Y_MIN_P)) _
                  , CInt(PLOT_FULL_Y_MIN), PlotButOptions.PO_Y_MAX_M, CInt(PlotScaleLim(PlotButOptions.PO_Y_MAX_M)) _
                  , CInt(2), CInt(PLOT_Y_STEP))
         Case PlotButOptions.PO_Y_MAX_M  'yMax-
            ' Lowers Y max by a decade, shifting or resetting as PlotScaleLimMaxDecr decides.
            PlotScaleLimMaxDecr(PlotButOptions.PO_Y_MIN_P, CInt(PlotScaleLim(PlotButOptions.PO_Y_MIN_P)) _
                  , CInt(PLOT_FULL_Y_MIN), PlotButOptions.PO_Y_MAX_M, CInt(PlotScaleLim(PlotButOptions.PO_Y_MAX_M)) _
                  , CInt(2), CInt(PLOT_Y_STEP))
         Case PlotButOptions.PO_Y_MAX_p  'yMax+
            ' Raises Y max by a decade unless it is already at 2.
            PlotScaleLimMaxIncr(PlotButOptions.PO_Y_MAX_M, CInt(PlotScaleLim(PlotButOptions.PO_Y_MAX_M)) _
                  , CInt(2), CInt(PLOT_Y_STEP))
         Case PlotButOptions.PO_Z_RESET  '@ reset
            ' Reset returns to the starting view, X 0 to 1000 and Y -2 to 1, not to the full
            ' range.
            PlotScaleLimSetAll(PLOT_START_X_MIN, PLOT_START_X_MAX, PLOT_START_Y_MIN, PLOT_START_Y_MAX)
         Case Else : Return False
      End Select
      ' A matched button always reports True, even when its limit was already at the end of the
      ' range and nothing changed.
      Return True
      '========================================
   Else
      Return False
   End If
End Function

''' <summary>
''' Creates the drawing objects and a new white bitmap sized to the picture box's client area. All
''' the layers draw onto the Graphics made from that bitmap.
''' </summary>
Private Sub Plot00SetupGraphicsObjects(ByVal picDrawing As PictureBox, ByRef bitmapPartsDrg As Bitmap, ByRef objGraphics As Graphics _
            , ByRef objFont As Font, ByRef objFontSmall As Font, ByRef objPen As Pen, ByRef objBrush As Brush)
   '----------------------------------------------------------------------
   Dim tRectColour As Rectangle
   '----------------------------------------
   objBrush = Brushes.Black
   objFont = New Font("Arial", 8.0!, FontStyle.Regular)
   objFont.Dispose()
   ' Both fonts use the family from FontMV.FontForDrg, at 8 and 7 points.
   objFont = New Font(FontMV.FontForDrg, 8.0!, FontStyle.Regular)
   objFontSmall = New Font(FontMV.FontForDrg, 7.0!, FontStyle.Regular)
   objPen = New Pen(Color.Black, 1.0!)
   objPen.DashStyle = System.Drawing.Drawing2D.DashStyle.Solid
   objPen.LineJoin = System.Drawing.Drawing2D.LineJoin.Round
   tRectColour = picDrawing.ClientRectangle
   ' The caller's variable now refers to this new bitmap.
   bitmapPartsDrg = New Bitmap(tRectColour.Width, tRectColour.Height)
   objGraphics = Graphics.FromImage(bitmapPartsDrg)
   ' Starts every draw from blank white, so earlier layers never show through.
   objGraphics.Clear(Color.White)
   ' clear screen so clicks do not redraw
End Sub

''' <summary>
''' Order matters: the sub-window and the scales are set before any cnvX/cnvY call, the grid and
''' the selected lenses go under the target cursor and the current lens, and the scale buttons are
''' laid out last, outside the sub-window, where PlotHitCheckButtons looks for them.
''' </summary>
Private Sub Plot01Draw(ByVal picDrawing As PictureBox, ByVal objGraphics As Graphics, ByVal objFont As Font _
      , ByVal objFontSmall As Font, ByVal objPen As Pen, ByVal objBrush As Brush _
      , ByRef rectPict As Rectangle, ByRef rectSubWin As Rectangle, ByRef tDrawScales As DrawScales _
      , ByVal sMagTarg As Single, ByVal sFWDTarg As Single, ByVal tAfocalLims As PlotMagFWDAfocal.AfocalConstraints)
   '----------------------------------------------------------------------
   Dim sizeOfString As SizeF, sizeOfLabel As SizeF
   Dim nGapLeft As Integer, nGapRight As Integer, nGapTop As Integer, nGapBottom As Integer
   Dim sPlotXMin As Single, sPlotXMax As Single, sPlotYMin As Single, sPlotYMax As Single
   '----------------------------------------
   objGraphics.SmoothingMode = Drawing2D.SmoothingMode.HighQuality
   ' "1000x" is a sample caption whose height sets the text bands round the grid. The widest
   ' magnification label, the one at the full Y minimum, sets the room left of the grid.
   sizeOfString = objGraphics.MeasureString("1000x", objFont)
   ' The label at the full Y minimum, "-0.001x", is used as the widest label width.
   sizeOfLabel = objGraphics.MeasureString("-" & Pow(10, PLOT_FULL_Y_MIN) & "x", objFontSmall)
   ' The whole client area, in pixel coordinates starting at 0,0.
   rectPict = New Rectangle(0, 0, picDrawing.ClientRectangle.Width, picDrawing.ClientRectangle.Height)
   ' Left: the vertical Mag caption and the labels. Bottom: the FWD labels, then the FWD caption
   ' with the scale buttons at its ends, a little over two lines. Top: half a line for the top
   ' label, which is centred on the top grid line.
   nGapLeft = CInt(1.5 * sizeOfString.Height + sizeOfLabel.Width)
   nGapRight = CInt(0.5 * sizeOfString.Height)
   nGapTop = CInt(0.5 * sizeOfString.Height)
   nGapBottom = CInt(2.2 * sizeOfString.Height)
   ' The grid area is the client area minus the four text gaps.
   rectSubWin = New Rectangle(rectPict.Left + nGapLeft, rectPict.Top + nGapTop _
         , rectPict.Width - nGapLeft - nGapRight, rectPict.Height - nGapTop - nGapBottom)
   ' Stored for the hit checks, which must use the same rectangle as the drawing.
   mRectSubWinHitChk = rectSubWin
   '----------------------------------------
   ' SCALES: X is the free working distance, Y the log10 of the magnification. The offsets are
   ' the pixels of the current minimums, the bottom left corner of the sub-window.
   sPlotXMin = PlotScaleLim(PlotButOptions.PO_X_MIN_P) : sPlotXMax = PlotScaleLim(PlotButOptions.PO_X_MAX_M)
   sPlotYMin = PlotScaleLim(PlotButOptions.PO_Y_MIN_P) : sPlotYMax = PlotScaleLim(PlotButOptions.PO_Y_MAX_M)
   ' The pixel origin is the bottom left corner because pixel Y grows downward while magnification
   ' grows upward.
   tDrawScales.nOffsetXX = rectSubWin.Left
   tDrawScales.nOffsetYY = rectSubWin.Bottom
   ' Pixels per unit, e.g. a 600 px wide grid over 0 to 1000 gives 0.6 per mm, and a 300 px high
   ' grid over -2 to 1 gives 100 per decade.
   tDrawScales.sSFXX = CSng(rectSubWin.Width / (sPlotXMax - sPlotXMin))
   tDrawScales.sSFYY = CSng(rectSubWin.Height / (sPlotYMax - sPlotYMin))
   '----------------------------------------
   Plot02aFWDMagLimits(objGraphics, objFontSmall, objPen, objBrush, rectSubWin, sMagTarg, sFWDTarg, tAfocalLims _
         , sPlotXMin, sPlotXMax, sPlotYMin, sPlotYMax)
   ' The grid layers are drawn before the curves so that the curves lie on top of the lines.
   Plot03GridMag(objGraphics, objFont, objFontSmall, objPen, objBrush, rectPict, rectSubWin, sizeOfString _
         , sPlotXMin, sPlotXMax, sPlotYMin, sPlotYMax, sMagTarg)
   Plot03GridFWD(objGraphics, objFont, objFontSmall, objPen, objBrush, rectPict, rectSubWin, sizeOfString _
         , sPlotXMin, sPlotXMax, sPlotYMin, sPlotYMax, sFWDTarg)
   ' This step also refreshes mtPlotStandards and its pixel points for PlotHitCheckSystemsSEL.
   Plot03cLensesSel(objGraphics, objFontSmall, objPen, objBrush, rectSubWin, sPlotXMin, sPlotXMax, sPlotYMin, sPlotYMax)
   Plot03dCursor(objGraphics, objFontSmall, objPen, objBrush, sMagTarg, sFWDTarg, sPlotXMin, sPlotXMax, sPlotYMin, sPlotYMax)
   ' This step also refreshes mtPlotCurrLens for PlotHitCheckSystemCurr.
   Plot04LensCurr(objGraphics, objPen, objBrush, rectSubWin, sPlotXMin, sPlotXMax, sPlotYMin, sPlotYMax)
   Plot04bSymbols(objGraphics, objFont, objPen, objBrush, rectSubWin)
   '----------------------------------------
   Plot05ScaleLimButtons(objGraphics, objFontSmall, objPen, objBrush, rectPict, rectSubWin, sizeOfString)
   '=================================
End Sub

Private Sub Plot02aFWDMagLimits(ByVal objGraphics As Graphics, ByVal objFontSmall As Font _
         , ByVal objPen As Pen, ByVal objBrush As Brush, ByVal tRectSubWin As Rectangle _
         , ByVal sMagTarg As Single, ByVal sFWDTarg As Single, ByVal tAfocalLims As PlotMagFWDAfocal.AfocalConstraints _
         , ByVal sPlotXMin As Single, ByVal sPlotXMax As Single, ByVal sPlotYMin As Single, ByVal sPlotYMax As Single)
   '----------------------------------------------------------------------
   'Draw invalid parts of plot.
   '========================================
End Sub

''' <summary>
''' Draws one horizontal grid line per whole decade from Y min to Y max, each with a label such as
''' "-0.01x" just left of the grid. It adds short ticks for 2x to 9x within each decade and the
''' vertical "Mag [...]" caption.
''' </summary>
Private Sub Plot03GridMag(ByVal objGraphics As Graphics, ByVal objFont As Font, ByVal objFontSmall As Font _
         , ByVal objPen As Pen, ByVal objBrush As Brush, ByVal tRectPict As Rectangle, ByVal tRectSubWin As Rectangle _
         , ByVal sizeOfString As SizeF, ByVal sPlotXMin As Single, ByVal sPlotXMax As Single, ByVal sPlotYMin As Single _
         , ByVal sPlotYMax As Single, ByVal sMagTarg As Single)
   '----------------------------------------------------------------------
   Dim nLayer As Integer
   Dim sMag As Single
   Dim nYBottom As Integer, nXMid As Integer
   Dim nXLeft, nXRight As Integer  ' pixel locn vertical grid lines
   Dim sHorSpacing As Single, sVerSpacing As Single
   Dim sYPos, sXPos As Single
   Dim szPos As String
   Dim objStringFormat As StringFormat
   '----------------------------------------
   objPen.Width = 1
   ' This colour is overwritten with LightGray before any line is drawn.
   objPen.Color = Color.FromArgb(175, 220, 220, 220)
   ' Set format of string.
   objStringFormat = New StringFormat()
   ' Far alignment ends each label at the grid's left edge, so it sits in the left gap.
   objStringFormat.Alignment = System.Drawing.StringAlignment.Far
   objStringFormat.LineAlignment = System.Drawing.StringAlignment.Center
   '----------------------------------------
   'MAG GRIDLINES
   sXPos = -2  'offset to start first column of zero loc from MAG TARG number
   ' Both ends of every horizontal line, computed once for all decades.
   nXLeft = cnvX(sPlotXMin) : nXRight = cnvX(sPlotXMax)
   ' The limits are whole numbers and the step is 1, so the Single counter lands exactly on each
   ' decade.
   For sYPos = sPlotYMin To sPlotYMax
      'draw main large grid line
      objPen.Color = Color.LightGray
      objGraphics.DrawLine(objPen, nXLeft, cnvY(sYPos), nXRight, cnvY(sYPos))
      ' Pow(10, -2) is written as 0.01, so this label reads "-0.01x". Only the first, bottom label
      ' is shifted up 2 px by sXPos.
      objGraphics.DrawString("-" & Pow(10, sYPos) & "x", objFontSmall, objBrush _
            , CSng(nXLeft), cnvY(sYPos) + sXPos, objStringFormat)
      sXPos = 0
      'draw intermediate grid lines (log 10 scale)
      objPen.Color = Color.LightGray
      Dim sLogValueZero As Single
      Dim sLogValueStep As Single
      ' The top decade gets no ticks, since they would lie above the grid.
      If sYPos < sPlotYMax Then
         For sLogValueZero = 2.0# To 9.0! Step 1.0#
            ' Ticks sit at log10(2) to log10(9) above the decade line, e.g. 5 at -2 + 0.699 for
            ' 0.05x, each 2 px long from the left edge.
            sLogValueStep = Math.Log10(sLogValueZero)
            objGraphics.DrawLine(objPen, nXLeft, cnvY(sYPos + sLogValueStep), nXLeft + 2, cnvY(sYPos + sLogValueStep))
         Next
      End If
   Next
   '========================================
   ' MAG Label on ordinate, not on curve
   objPen.Color = Color.Black
   objStringFormat.Alignment = System.Drawing.StringAlignment.Center
   objStringFormat.LineAlignment = System.Drawing.StringAlignment.Center
   ' Vertical text, so the caption runs up the left side.
   objStringFormat.FormatFlags = StringFormatFlags.DirectionRightToLeft _
         Or StringFormatFlags.DirectionVertical
   ' FormatMag gives, e.g., "Mag [-0.050x]" for a target of -0.05.
   Dim szOutMag As String = "Mag" & " [" & FormatMag(sMagTarg, "x]")
   'place text one line away from the left, centred in the plot
   Dim nYMiddle As Integer = CInt(tRectSubWin.Bottom - tRectSubWin.Height / 2)
   ' Three quarters of a line height in from the picture's left edge, inside the gap reserved for
   ' this caption.
   Dim nXLabel As Integer = CInt(tRectPict.Left + 0.75 * sizeOfString.Height)
   objGraphics.DrawString(szOutMag, objFont, objBrush, CSng(nXLabel), CSng(nYMiddle), objStringFormat)
   ' The shared pen is left black for the layers drawn after this one.
   objPen.Color = Color.Black
   '=================================
   objStringFormat.Dispose()
End Sub

''' <summary>
''' Draws vertical grid lines every 200 mm from X min to X max, with a value label under each and
''' short ticks every 20 mm, then the "Free Working Distance [...]" caption centred under the grid.
''' </summary>
Private Sub Plot03GridFWD(ByVal objGraphics As Graphics, ByVal objFont As Font, ByVal objFontSmall As Font _
         , ByVal objPen As Pen, ByVal objBrush As Brush, ByVal tRectPict As Rectangle, ByVal tRectSubWin As Rectangle _
         , ByVal sizeOfString As SizeF, ByVal sPlotXMin As Single, ByVal sPlotXMax As Single, ByVal sPlotYMin As Single _
         , ByVal sPlotYMax As Single, ByVal sFWDTarg As Single)
   '----------------------------------------------------------------------
   Dim sHorSpacing As Single, sVerSpacing As Single
   Dim sYPos, sXPos As Single
   Dim szPos As String
   Dim szOutFWD As String
   Dim objStringFormat As StringFormat
   '----------------------------------------
   objPen.Width = 1
   objPen.Color = Color.FromArgb(175, 220, 220, 220)
   ' Set format of string.
   objStringFormat = New StringFormat()
   ' This is a new StringFormat, so the vertical flags used for the Mag caption do not carry over.
   objStringFormat.Alignment = System.Drawing.StringAlignment.Far
   objStringFormat.LineAlignment = System.Drawing.StringAlignment.Center
   '----------------------------------------
   sYPos = -2 'offset to start first line from MAG TARG number
   objPen.Color = Color.LightGray
   objStringFormat.FormatFlags = CType(0, StringFormatFlags)
   objStringFormat.LineAlignment = StringAlignment.Near
   ' Labels start a tenth of a line below the bottom grid line.
   sYPos = CSng(sizeOfString.Height * 0.1)
   ' X limits stay on multiples of 200, so the last step lands exactly on X max.
   For sXPos = sPlotXMin To sPlotXMax Step PLOT_X_STEP
      'draw main large grid line
      objGraphics.DrawLine(objPen, cnvX(sXPos), cnvY(sPlotYMin), cnvX(sXPos), cnvY(sPlotYMax))
      ' The first label is left-aligned and the last right-aligned, so neither one runs outside
      ' the grid's ends.
      Select Case sXPos
         Case sPlotXMin : objStringFormat.Alignment = StringAlignment.Near
         Case sPlotXMax : objStringFormat.Alignment = StringAlignment.Far
         Case Else : objStringFormat.Alignment = StringAlignment.Center
      End Select
      ' The Single value is turned into text, e.g. 1000 becomes "1000".
      objGraphics.DrawString(sXPos, objFontSmall, objBrush, CSng(cnvX(sXPos)), CSng(cnvY(sPlotYMin) + sYPos), objStringFormat)
      ' No ticks after the last line, since they would lie right of the grid.
      If sXPos < sPlotXMax Then
         'draw intermediate grid lines
         objPen.Color = Color.LightGray
         Dim sXLoc As Single
         Dim sXLimStep As Single = 20
         Dim sXLimFirst As Single = sXLimStep
         Dim sXLimLast As Single = PLOT_X_STEP - sXLimStep
         ' Nine ticks at 20 to 180 mm past each main line, each 2 px high above the bottom edge.
         For sXLoc = sXLimFirst To sXLimLast Step sXLimStep
            objGraphics.DrawLine(objPen, cnvX(sXPos + sXLoc), cnvY(sPlotYMin) _
                  , cnvX(sXPos + sXLoc), cnvY(sPlotYMin) - 2)
         Next
      End If
   Next
   ' The caption is placed almost a full line below the grid, under the value labels.
   sYPos = CSng(sizeOfString.Height * 0.95)
   ' CENTRE ON Magnification ZERO STEP
   objStringFormat.Alignment = StringAlignment.Center
   ' In the format "0mm]" the letters and bracket are literal text, so 85.4 becomes "85mm]".
   szOutFWD = "Free Working Distance" & "   [" & Format(sFWDTarg, "0mm]")
   objGraphics.DrawString(szOutFWD, objFont, objBrush _
         , CSng(tRectSubWin.Left + tRectSubWin.Width / 2), cnvY(sPlotYMin) + sYPos, objStringFormat)
   objPen.Color = Color.Black
   '=================================
   objStringFormat.Dispose()
End Sub

''' <summary>
''' Fetches the selected lens curves into mtPlotStandards, converts each to pixels and stores those
''' points for the hit checks. Each curve is drawn in its sub-type colour, clipped to the grid, and
''' then labelled at its first point.
''' </summary>
Private Sub Plot03cLensesSel(ByVal objGraphics As Graphics, ByVal objFontSmall As Font _
         , ByVal objPen As Pen, ByVal objBrush As Brush, ByVal tRectSubWin As Rectangle _
         , ByVal sPlotXMin As Single, ByVal sPlotXMax As Single, ByVal sPlotYMin As Single, ByVal sPlotYMax As Single)
   '----------------------------------------------------------------------
   Dim nV, nVMax, nC As Integer
   Dim objPenMounts As Pen
   Dim objStringFormat As StringFormat
   Dim szName As String
   Dim tCircPoint As PointF
   Dim tCircRect As Rectangle
   '----------------------------------------
   ' LENS TYPES
   '----------------------------------------
   mtPlotStandards = SystemStandardSetup.SLS_MagFWDCurveDataLensesSEL()
   ' With no curves there is nothing to draw, and PlotHitCheckSystemsSEL will also find
   ' mtPlotStandards empty and return False.
   If mtPlotStandards Is Nothing Then Return
   '----------------------------------------
   nVMax = mtPlotStandards.Count - 1
   ' Set format of string.
   objStringFormat = New StringFormat()
   objStringFormat.Alignment = System.Drawing.StringAlignment.Near
   objStringFormat.LineAlignment = System.Drawing.StringAlignment.Center
   ' Clipping to the grid cuts curves at its edges when they reach beyond the current limits.
   objGraphics.SetClip(Plot04LensClipPrep(tRectSubWin), System.Drawing.Drawing2D.CombineMode.Intersect)
   objPenMounts = New Pen(Color.DarkGray, 1.0!)
   objPenMounts.EndCap = System.Drawing.Drawing2D.LineCap.Round
   For nC = 0 To nVMax
      ' The colour is looked up from the curve's sub-type through SystemStandardSetup.
      objPenMounts.Color = SystemStandardSetup.StandardLensSubTypesColour( _
            mtPlotStandards(nC).nSubType)
      ' The pixel points are stored back into the module array, not just used for drawing.
      mtPlotStandards(nC).tPointsPixel = Plot04LensCnvData(mtPlotStandards(nC))
      ' A curve of type enLT_CCDMacroFixed is shown as a small circle at its first point instead
      ' of a spline.
      If mtPlotStandards(nC).nType <> ValteLixConsts.CyneTiaLensType.enLT_CCDMacroFixed Then
         objGraphics.DrawCurve(objPenMounts, mtPlotStandards(nC).tPointsPixel)
      Else
         tCircPoint = mtPlotStandards(nC).tPointsPixel(0)
         ' Moves from the centre to the top left corner of a 4 px circle.
         tCircPoint.X -= PLOT_CIRC_RAD : tCircPoint.Y -= PLOT_CIRC_RAD
         tCircRect = New Rectangle(CInt(tCircPoint.X), CInt(tCircPoint.Y), PLOT_CIRC_DIA, PLOT_CIRC_DIA)
         objGraphics.DrawEllipse(objPenMounts, tCircRect)
      End If
   Next
   '----------------------------------------
   For nC = 0 To nVMax
      ' All curves are drawn before any label, so every label lies on top of the curves.
      If SystemStandardSetup.SLS_ShowCurvesOptionsGet() = SystemStandardSetup.ShowCurvesOptions.CURVES_NAMES Then
         szName = mtPlotStandards(nC).szName
      Else
         ' Without names, each label is the curve's number in the lens list, counted from 1.
         szName = Format(nC + 1, "0")
      End If
      ' Each label starts at the curve's first pixel point and is centred on it vertically. It is
      ' still clipped to the grid.
      objGraphics.DrawString(szName, objFontSmall, objBrush _
            , CSng(mtPlotStandards(nC).tPointsPixel(0).X), CSng(mtPlotStandards(nC).tPointsPixel(0).Y), objStringFormat)
   Next
   '----------------------------------------    
   objGraphics.ResetClip()  'now restricted to grid area
   ' The clip is reset before returning, so later layers start unclipped.
   objPenMounts.Dispose()
   '=================================
   objStringFormat.Dispose()
End Sub

''' <summary>
''' Draws the target magnification and target FWD as green dashed lines across the grid. Each line
''' is drawn only when its target lies strictly inside the current limits.
''' </summary>
Private Sub Plot03dCursor(ByVal objGraphics As Graphics, ByVal objFontSmall As Font _
         , ByVal objPen As Pen, ByVal objBrush As Brush, ByVal sMagTarg As Single, ByVal sFWDTarg As Single _
         , ByVal sPlotXMin As Single, ByVal sPlotXMax As Single, ByVal sPlotYMin As Single, ByVal sPlotYMax As Single)
   '-----------------------------------------------------------------------
   Dim nX As Integer
   Dim sLog10MagTarg As Single, sConvMagTarg As Single, sConvFWDTarg As Single
   Dim szName As String
   Dim objStringFormat As StringFormat
   '----------------------------------------
   szName = ""
   nX = cnvX(sPlotXMax)
   ' The sign of the target is ignored. A zero target gives negative infinity, which fails the
   ' range test, so no line is drawn.
   sLog10MagTarg = CSng(Math.Log10(Math.Abs(sMagTarg)))
   objStringFormat = New StringFormat()
   objPen.Color = Color.Green
   ' The shared pen is changed here and set back to solid, width 1, at the end.
   objPen.DashStyle = System.Drawing.Drawing2D.DashStyle.Dash
   '---------------------------------------- 
   objPen.Width = 2
   'x axis MAG TARG line
   If sLog10MagTarg > sPlotYMin And sLog10MagTarg < sPlotYMax Then
      ' Example: a target of -0.05 gives log -1.301, which is inside -2 to 1, so a horizontal line
      ' is drawn at 0.05x.
      objGraphics.DrawLine(objPen, cnvX(sPlotXMin), cnvY(sLog10MagTarg) _
            , cnvX(sPlotXMax), cnvY(sLog10MagTarg))
   End If
   'y axis FWD TARG line
   If sFWDTarg > sPlotXMin And sFWDTarg < sPlotXMax Then
      ' A vertical line at the target FWD, spanning the full height of the grid.
      objGraphics.DrawLine(objPen, cnvX(sFWDTarg), cnvY(sPlotYMin), cnvX(sFWDTarg), cnvY(sPlotYMax))
   End If
   objPen.DashStyle = System.Drawing.Drawing2D.DashStyle.Solid
   ' The colour stays green; the button step sets the pen back to black.
   objPen.Width = 1
   '=================================
   objStringFormat.Dispose()
End Sub

''' <summary>
''' Fetches the current lens curve, stores its pixel points in mtPlotCurrLens for
''' PlotHitCheckSystemCurr, and draws it as a thick red spline clipped to the grid.
''' </summary>
Private Sub Plot04LensCurr(ByVal objGraphics As Graphics _
         , ByVal objPen As Pen, ByVal objBrush As Brush, ByVal tRectSubWin As Rectangle _
         , ByVal sPlotXMin As Single, ByVal sPlotXMax As Single, ByVal sPlotYMin As Single, ByVal sPlotYMax As Single)
   '----------------------------------------------------------------------
   Dim nV, nVMax As Integer
   Dim objPenMounts As Pen
   '----------------------------------------
   ' LENS ONLY
   mtPlotCurrLens = SystemStandardSetup.SLS_MagFWDCurveDataCurrLens()
   ' Clipped the same way as the selected curves.
   objGraphics.SetClip(Plot04LensClipPrep(tRectSubWin), System.Drawing.Drawing2D.CombineMode.Intersect)
   ' Drawn after the selected curves and 4 px wide, so the current lens shows on top of them.
   objPenMounts = New Pen(Color.Red, 4)
   objPenMounts.EndCap = System.Drawing.Drawing2D.LineCap.Round
   mtPlotCurrLens.tPointsPixel = Plot04LensCnvData(mtPlotCurrLens)
   objGraphics.DrawCurve(objPenMounts, mtPlotCurrLens.tPointsPixel)
   objGraphics.ResetClip()  'now restricted to grid area
   objPenMounts.Dispose()
   '=================================
End Sub

''' <summary>
''' Builds a closed outline along the curve: forward through the points, then back through the same
''' points shifted 50 px right and 5 px down. For points p0, p1, p2 the path runs p0-p1-p2, then to
''' p1+(50,5) and p0+(50,5), and closes back to p0.
''' </summary>
Private Function Plot04LensCurvePathPrep(ByVal tPointsPixel() As PointF) As Drawing2D.GraphicsPath
   '-----------------------------------------------------------------------
   Dim objPath As New Drawing2D.GraphicsPath()
   Dim tPointRev As PointF
   Dim tPointPrv, tPointCurr, tPointLast As PointF
   Dim tPointStart, tPointEnd As PointF
   Dim nV As Integer, nVFirst, nVLast As Integer
   '----------------------------------------
   objPath.AddLines(tPointsPixel)
   ' The number of points, used both as a count and, minus 1, as the last index.
   nVLast = tPointsPixel.Count
   tPointPrv = tPointsPixel(nVLast - 1)
   ' Walks backward from the second-to-last point; only the copies are shifted, so the stored
   ' points stay as they were.
   For nV = (nVLast - 2) To 0 Step -1
      tPointCurr = tPointsPixel(nV)
      tPointCurr.X += 50
      tPointCurr.Y += 5
      objPath.AddLine(tPointPrv, tPointCurr)
      tPointPrv = tPointCurr
   Next
   ' Closing the figure adds the final edge from the shifted first point back to p0.
   objPath.CloseFigure()
   Return objPath
   '=================================
End Function

''' <summary>
''' Region from the curve's polyline. As with any GDI+ fill, the open figure counts as closed back
''' to its first point.
''' </summary>
Private Function Plot04LensCurveRegionPrep(ByVal tPointsPixel() As PointF) As Region
   '-----------------------------------------------------------------------
   Dim objPath As New Drawing2D.GraphicsPath()
   Dim objRegion As Region
   '----------------------------------------
   objPath.AddLines(tPointsPixel)
   objRegion = New Region(objPath)
   Return objRegion
   '=================================
End Function

''' <summary>
''' A region equal to the grid rectangle, used as the clip for the curves.
''' </summary>
Private Function Plot04LensClipPrep(ByVal tRectSubWin As Rectangle) As Region
   '-----------------------------------------------------------------------
   Dim objPath As New Drawing2D.GraphicsPath()
   objPath.StartFigure()  ' starts new figure
   objPath.AddRectangle(tRectSubWin)
   Dim objRegion = New Region(objPath)
   Return objRegion
   '=================================
End Function

''' <summary>
''' Converts a curve to pixels: X goes through cnvX, and Y through log10 of its absolute value and
''' then cnvY. Example with a 600 by 300 grid at left 50 and bottom 330, X 0 to 1000 and Y -2 to 1:
''' the point (500, -0.1) becomes (350, 230).
''' </summary>
Private Function Plot04LensCnvData(ByVal tCurve As PlotStandardCurves) As PointF()
   '-----------------------------------------------------------------------
   Dim nV, nVMax As Integer
   Dim sLog10Y As Single
   Dim tPointsSource() As PointF
   Dim tPointsOut() As PointF
   '----------------------------------------
   nVMax = tCurve.tPoints.Count - 1
   ' The output always has as many points as tPoints, whichever source is used.
   ReDim tPointsOut(nVMax)
   If tCurve.bReversed = False Then
      tPointsSource = tCurve.tPoints
   Else
      tPointsSource = tCurve.tPointsRev
   End If
   ' use reversed points from tCurve if true
   For nV = 0 To nVMax
      ' The absolute value makes negative and positive magnifications plot at the same height.
      sLog10Y = CSng(Math.Log10(Math.Abs(tPointsSource(nV).Y)))
      With tPointsOut(nV)
         .X = cnvX(tPointsSource(nV).X)
         .Y = cnvY(sLog10Y)
      End With
   Next
   Return tPointsOut
   '=================================
End Function

Private Sub Plot04bSymbols(ByVal objGraphicsAfocalLims As Graphics, ByVal objFont As Font _
         , ByVal objPen As Pen, ByVal objBrush As Brush, ByVal tRectSubWin As Rectangle)
   '----------------------------------------------------------------------
   '=================================
End Sub

''' <summary>
''' Lays out and draws the scale buttons outside the sub-window: the X pairs under the two ends of
''' the FWD axis, the Y pairs left of the two ends of the magnification axis, and reset in the
''' bottom left corner. The pen is left black, so the caller's frame is drawn in black.
''' </summary>
Private Sub Plot05ScaleLimButtons(ByVal objGraphics As Graphics, ByVal objFontSmall As Font _
         , ByVal objPen As Pen, ByVal objBrush As Brush, ByVal tRectPict As Rectangle, ByVal tRectSubWin As Rectangle _
         , ByVal sizeOfString As SizeF)
   '----------------------------------------------------------------------
   Dim btnOption As PlotButOptions
   Dim sizeOfButton As SizeF
   Dim nButtonWidth As Integer
   Dim nXCol As Integer, nYRow As Integer
   Dim objStringFormat As StringFormat
   '----------------------------------------
   ' Buttons are square, 1.2 times the larger side of "+".
   sizeOfButton = objGraphics.MeasureString("+", objFontSmall)
   ' Buttons are square; e.g. if "+" measures 8 by 11, each button is CInt(13.2) = 13 px.
   nButtonWidth = CInt(Max(sizeOfButton.Width, sizeOfButton.Height) * 1.2!)
   ' The row is the FWD caption line, below the FWD labels. The column is the left edge, beside
   ' the vertical Mag caption.
   nYRow = CInt(tRectSubWin.Bottom + 0.95 * sizeOfString.Height)
   ' 2 px in from the picture's left edge.
   nXCol = tRectPict.Left + 2
   mrectScaleLimButtons(PlotButOptions.PO_X_MIN_m) = New Rectangle(tRectSubWin.Left, nYRow, nButtonWidth, nButtonWidth)
   ' The X min pair sits at the left end of the grid: lower, then raise.
   mrectScaleLimButtons(PlotButOptions.PO_X_MIN_P) = New Rectangle(tRectSubWin.Left + nButtonWidth, nYRow, nButtonWidth, nButtonWidth)
   mrectScaleLimButtons(PlotButOptions.PO_X_MAX_M) = New Rectangle(tRectSubWin.Right - 2 * nButtonWidth, nYRow, nButtonWidth, nButtonWidth)
   ' The X max pair ends flush with the grid's right edge.
   mrectScaleLimButtons(PlotButOptions.PO_X_MAX_p) = New Rectangle(tRectSubWin.Right - nButtonWidth, nYRow, nButtonWidth, nButtonWidth)
   mrectScaleLimButtons(PlotButOptions.PO_Y_MIN_m) = New Rectangle(nXCol, tRectSubWin.Bottom - nButtonWidth, nButtonWidth, nButtonWidth)
   ' For Y min, the lowering button is at the bottom and the raising button just above it, so each
   ' arrow points the way the limit moves.
   mrectScaleLimButtons(PlotButOptions.PO_Y_MIN_P) = New Rectangle(nXCol, tRectSubWin.Bottom - 2 * nButtonWidth, nButtonWidth, nButtonWidth)
   mrectScaleLimButtons(PlotButOptions.PO_Y_MAX_M) = New Rectangle(nXCol, tRectSubWin.Top + nButtonWidth, nButtonWidth, nButtonWidth)
   ' For Y max, the raising button sits at the very top and the lowering button just below it.
   mrectScaleLimButtons(PlotButOptions.PO_Y_MAX_p) = New Rectangle(nXCol, tRectSubWin.Top, nButtonWidth, nButtonWidth)
   ' Reset shares the caption row, in the left column below the Y buttons.
   mrectScaleLimButtons(PlotButOptions.PO_Z_RESET) = New Rectangle(nXCol, nYRow, nButtonWidth, nButtonWidth)
   '----------------------------------------
   objStringFormat = New StringFormat()
   objStringFormat.Alignment = System.Drawing.StringAlignment.Center
   objStringFormat.LineAlignment = System.Drawing.StringAlignment.Center
   objPen.Color = Color.Black
   For btnOption = PlotButOptions.PO_X_MIN_m To PlotButOptions.PO_Z_RESET
      ' Filled white before the outline and arrow, so each button covers anything drawn under it.
      objGraphics.FillRectangle(Brushes.White, PlotScaleLimButtonRect(btnOption))
      objGraphics.DrawRectangle(objPen, PlotScaleLimButtonRect(btnOption))
      objGraphics.DrawString(PlotScaleLimButtonText(btnOption), objFontSmall, objBrush, PlotScaleLimButtonRect(btnOption), objStringFormat)
   Next
   '=================================
   objStringFormat.Dispose()
End Sub

Private Sub PlotScaleLimMinDecr(ByVal nScaleLimMin As PlotButOptions, ByVal nMin As Integer, ByVal nMinFull As Integer, ByVal nIncr As Integer)
   ' Lowers a minimum by one step unless it is already at the full minimum. Limits stay on the
   ' step grid, so one step down from above the full minimum never passes it.
   If nMin > nMinFull Then PlotScaleLimSet(nScaleLimMin, nMin - nIncr)
End Sub
Private Sub PlotScaleLimMaxIncr(ByVal nScaleLimMax As PlotButOptions, ByVal nMax As Integer, ByVal nMaxFull As Integer, ByVal nIncr As Integer)
   ' Raises a maximum by one step unless it is already at the full maximum.
   If nMax < nMaxFull Then PlotScaleLimSet(nScaleLimMax, nMax + nIncr)
End Sub
''' <summary>
''' Raises a minimum by one step without letting it reach the maximum. With the maximum at full: X
''' min 3800 and max 4000 is no longer below 4000 - 200, so min jumps back to 0, showing the whole
''' range. With the maximum below full: min 800 and max 1000 shift together to 1000 and 1200, moving
''' the window right.
''' </summary>
Private Sub PlotScaleLimMinIncr(ByVal nScaleLimMin As PlotButOptions, ByVal nMin As Integer, ByVal nMinFull As Integer, _
      ByVal nScaleLimMax As PlotButOptions, ByVal nMax As Integer, ByVal nMaxFull As Integer, ByVal nIncr As Integer)
   If nMax = nMaxFull Then
      'shrink from left end. ordered so do RHS limit first
      If nMin < nMax - nIncr Then
         PlotScaleLimSet(nScaleLimMin, nMin + nIncr)
      Else : PlotScaleLimSet(nScaleLimMin, nMinFull)
      End If
   Else
      If nMin < nMax - nIncr Then
         PlotScaleLimSet(nScaleLimMin, nMin + nIncr)
      Else  ' just move region
         PlotScaleLimSet(nScaleLimMin, nMin + nIncr)
         PlotScaleLimSet(nScaleLimMax, nMax + nIncr)
      End If
   End If
End Sub
''' <summary>
''' Mirror of PlotScaleLimMinIncr for the maximum. With the minimum at full: max 200 and min 0
''' resets max to the full maximum. Otherwise a one-step gap moves the window left, e.g. min 200 and
''' max 400 become 0 and 200.
''' </summary>
Private Sub PlotScaleLimMaxDecr(ByVal nScaleLimMin As PlotButOptions, ByVal nMin As Integer, ByVal nMinFull As Integer, _
      ByVal nScaleLimMax As PlotButOptions, ByVal nMax As Integer, ByVal nMaxFull As Integer, ByVal nIncr As Integer)
   If nMin = nMinFull Then
      If nMax > nMin + nIncr Then
         PlotScaleLimSet(nScaleLimMax, nMax - nIncr)
      Else : PlotScaleLimSet(nScaleLimMax, nMaxFull)
      End If
   Else
      If nMax > nMin + nIncr Then
         PlotScaleLimSet(nScaleLimMax, nMax - nIncr)
      Else  ' just move region
         PlotScaleLimSet(nScaleLimMax, nMax - nIncr)
         PlotScaleLimSet(nScaleLimMin, nMin - nIncr)
      End If
   End If
End Sub

''' <summary>
''' Formats a magnification with fewer decimals as it grows: over 10 none, over 1 one, over 0.1 two,
''' otherwise three. Examples: 25.4 is "25", exactly 10 is "10.0", 0.254 is "0.25", 0.05 is "0.050".
''' A minus sign is added for negative values and szExt is appended, so -0.5 with "x]" gives
''' "-0.50x]".
''' </summary>
Friend Function FormatMag(ByVal sMag As Single, ByVal szExt As String) As String
   '-----------------------------------------------------------------------
   Dim sAbsMag As Single
   Dim szMagNum As String, szMagNeg As String
   '----------------------------------------
   szMagNeg = ""
   sAbsMag = Math.Abs(sMag)
   Select Case True
      Case sAbsMag > 10.0! : szMagNum = Format(sAbsMag, "0")
      Case sAbsMag > 1.0! : szMagNum = Format(sAbsMag, "0.0")
      Case sAbsMag > 0.1! : szMagNum = Format(sAbsMag, "0.00")
      Case Else : szMagNum = Format(sAbsMag, "0.000")
   End Select
   If sMag < 0 Then szMagNeg = "-"
   Return szMagNeg & szMagNum & szExt
   '=================================
End Function

Private Function PlotScaleLim(ByVal nScaleLim As PlotButOptions) As Single
   ' Reads one limit; only the four limit indices hold meaningful values.
   Return msScaleLims(nScaleLim)
End Function
Private Sub PlotScaleLimSet(ByVal nScaleLim As PlotButOptions, ByVal sVal As Single)
   msScaleLims(nScaleLim) = sVal
End Sub
Private Sub PlotScaleLimSetAll(ByVal sValXMin As Single, ByVal sValXMax As Single, ByVal sValYMin As Single, ByVal sValYMax As Single)
   ' Indices 1, 2, 5 and 6 are PO_X_MIN_P, PO_X_MAX_M, PO_Y_MIN_P and PO_Y_MAX_M, the slots that
   ' PlotScaleLim reads.
   msScaleLims(1) = sValXMin : msScaleLims(2) = sValXMax
   msScaleLims(5) = sValYMin : msScaleLims(6) = sValYMax
End Sub
Private Function PlotScaleLimButtonRect(ByVal nScaleLim As PlotButOptions) As Rectangle
   ' Returns the rectangle from the last draw.
   Return mrectScaleLimButtons(nScaleLim)
End Function
Private Function PlotScaleLimButtonText(ByVal nScaleLim As PlotButOptions) As String
   ' Each arrow shows which way its limit moves on screen, and "r" marks reset.
   Select Case nScaleLim
      Case PlotButOptions.PO_X_MIN_m : Return "←"
      Case PlotButOptions.PO_X_MIN_P : Return "→"
      Case PlotButOptions.PO_X_MAX_M : Return "←"
      Case PlotButOptions.PO_X_MAX_p : Return "→"
      Case PlotButOptions.PO_Y_MIN_m : Return "↓"
      Case PlotButOptions.PO_Y_MIN_P : Return "↑"
      Case PlotButOptions.PO_Y_MAX_M : Return "↓"
      Case PlotButOptions.PO_Y_MAX_p : Return "↑"
      Case PlotButOptions.PO_Z_RESET : Return "r"
      Case Else : Return ""
   End Select
End Function

Private Function cnvX(ByVal sX As Single) As Integer
   ' X min is read live from msScaleLims, but the offset and scale come from the last draw. After
   ' a limit change, conversions only agree again after the next PlotMagFWD. With left 50, X min 0
   ' and 0.6 px per mm, 250 mm becomes pixel 200.
   Return CInt(mtDrawScales.nOffsetXX + (sX - PlotScaleLim(PlotButOptions.PO_X_MIN_P)) * mtDrawScales.sSFXX)
End Function
Private Function cnvY(ByVal sLog10Y As Single) As Integer
   ' Subtracts because pixel Y grows downward. With bottom 330, Y min -2 and 100 px per decade,
   ' log -1 (0.1x) becomes pixel 230.
   Return CInt(mtDrawScales.nOffsetYY - (sLog10Y - PlotScaleLim(PlotButOptions.PO_Y_MIN_P)) * mtDrawScales.sSFYY)
End Function
Private Function invCnvX(ByVal nX As Integer) As Single
   ' Inverse of cnvX: pixel 200 gives (200 - 50) / 0.6 + 0 = 250 mm.
   Return CSng((nX - mtDrawScales.nOffsetXX) / mtDrawScales.sSFXX + PlotScaleLim(PlotButOptions.PO_X_MIN_P))
End Function
Private Function invCnvY(ByVal nY As Integer) As Single
   Dim sLog10Y As Single
   ' Inverse of cnvY in log units: pixel 230 gives (330 - 230) / 100 - 2 = -1.
   sLog10Y = CSng((mtDrawScales.nOffsetYY - nY) / mtDrawScales.sSFYY + PlotScaleLim(PlotButOptions.PO_Y_MIN_P))
   ' Returns the magnification itself, here 0.1, which is always positive.
   Return CSng(Math.Pow(10, sLog10Y))
End Function

End Module
