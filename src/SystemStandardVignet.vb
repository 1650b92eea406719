' Draws a field-of-view diagram that compares a lens's maximum image circle with the sensor
' rectangle, both scaled by the system magnification. It draws either into a fresh bitmap for a
' picture box or onto a printout page. Both entry points prepare fonts and a pen, pick the data
' record and frame rectangles, then call Plot01Draw. Plot01Draw sizes the inner plot area, fixes
' the world-to-pixel scale, draws the circle, sensor and key-dimension line, and writes the
' caption and vignetting text. The scale lives in module state (msScaleLims and mtDrawScales) that
' cnvX and cnvY read, so Plot03SetupScales must run before any shape is converted.
Option Explicit On
Imports System.Drawing.Drawing2D

#Region "SystemOps - Vignetting"
Module SystemStandardVignet

    Private Const CNV_TO_INCH As Double = 100
    Private Const FOV_GAP_Y As Double = 10
    Private Const FOV_GAP_X As Double = 10
    Private Const FOV_HGT As Double = 210
    Private Const FOV_WDTH As Double = 200
    Private Const FOV_MARG As Double = 100

    ''' <summary>
    ''' Set to the inner plot rectangle on each Plot01Draw call, before the zero-magnification exit.
    ''' </summary>
    Private mRectSubWinHitChk As Rectangle

#Region "Printing of Vignet page"
    ''' <summary>
    ''' Draws the diagram against the right edge of the margin, at vertical offset sY from the
    ''' margin top. sY is advanced by FOV_GAP_Y before and after so later content starts below a
    ''' gap. The height comes from rectBoxPic and the width keeps the FOV_WDTH:FOV_HGT proportion.
    ''' </summary>
    Public Sub PlotVignetInPrintout(ByVal objGraphicsFOV As Graphics, ByVal rectMargin As Rectangle, ByVal rectBoxPic As Rectangle, ByRef sY As Single, ByRef lSystem As Integer)
        Dim objBrush As Brush
        Dim objFont As Font
        Dim objFontSmall As Font
        Dim objPen As Pen
        Dim nHgt As Integer
        Dim nWdth As Integer
        Dim nX As Integer
        Dim nY As Integer
        Dim rectPlot As Rectangle, rectPrintBorder As Rectangle
        Dim nBorder As Integer

        PlotVignetPrepFontsPenBrush(objFont, objFontSmall, objPen, objBrush)

        sY += FOV_GAP_Y 'sY was incremented at crossing in printout

        nBorder = 2 'border width
        nHgt = rectBoxPic.Height
        ' Keeps the 200:210 proportion; e.g. a 420-pixel-high box gives 420*200/210 = 400 pixels
        ' of width.
        nWdth = CInt(rectBoxPic.Height * FOV_WDTH / FOV_HGT)
        nX = CInt(rectMargin.Right - nWdth - FOV_GAP_X)
        nY = CInt(rectMargin.Top + sY)
        ' The border rectangle extends nBorder pixels beyond the plot on every side and serves as
        ' the outer rectangle inside which the caption and vignetting text are placed.
        rectPrintBorder = New Rectangle(nX - nBorder, nY - nBorder, nWdth + 2 * nBorder, nHgt + 2 * nBorder)
        rectPlot = New Rectangle(nX, nY, nWdth, nHgt)

        Dim vignetFOVData As VignetFOVData_Standard = Systems.getVigFOVDrgInfo(lSystem)
        Plot01Draw(objGraphicsFOV, objFont, objFontSmall, objPen, objBrush, True, rectPrintBorder, rectPlot, vignetFOVData, mtDrawScales)
        ' The brush is the stock Brushes.Black, so only the fonts and pen created by the prep
        ' routine are disposed here.
        objFont.Dispose()
        objFontSmall.Dispose()
        objPen.Dispose()
        sY += FOV_GAP_Y 'just a small gap between pages
    End Sub
    ''' <summary>
    ''' The caller owns and must dispose the two fonts and the pen. Both fonts use the drawing
    ''' family from FontMV.FontForDrg, at 8 and 7 points.
    ''' </summary>
    Private Sub PlotVignetPrepFontsPenBrush(ByRef objFont As Font, ByRef objFontSmall As Font, ByRef objPen As Pen, ByRef objBrush As Brush)
        objBrush = Brushes.Black
        objFont = New Font("Arial", 8, FontStyle.Regular)
        objFont.Dispose()
        objFont = New Font(FontMV.FontForDrg(), 8, FontStyle.Regular)
        objFontSmall = New Font(FontMV.FontForDrg(), 7, FontStyle.Regular)

        objPen = New Pen(Color.CadetBlue, 2)
        objPen.DashStyle = Drawing2D.DashStyle.Solid
        objPen.LineJoin = LineJoin.Round
    End Sub
#End Region

    Private mtDrawScales As DrawScales

#Region "Screen draw of vignet page"
    ''' <summary>
    ''' Renders the diagram into a new bitmap the size of the picture box client area, returns it
    ''' through bitmapFOV and installs it on the picture box. It returns without drawing, leaving
    ''' bitmapFOV untouched, when the client area has zero width or height.
    ''' </summary>
    Public Sub PlotVignet(ByVal picDrawing As PictureBox, ByRef bitmapFOV As Bitmap, ByVal bInSetupDialog As Boolean, _
                          Optional ByVal nSelectedSys As Integer = 0)
        Dim rectBorderMid As Rectangle
        Dim rectBorderInner As Rectangle

        Dim objBrush As Brush
        Dim objFont As Font
        Dim objFontSmall As Font
        Dim objPen As Pen
        Dim objGraphicsFOV As Graphics

        Dim recClient As Rectangle
        recClient = picDrawing.ClientRectangle()
        If (recClient.Width <= 0) Or (recClient.Height <= 0) Then Exit Sub

        PlotVignetPrepFontsPenBrush(objFont, objFontSmall, objPen, objBrush)

        ' The outer frame spans the whole client area. The mid frame is inset 6 pixels per side
        ' and is the area from which the plot region is carved.
        rectBorderMid = Plot02aRectOuter(picDrawing)

        rectBorderInner = Plot02bRectMid(picDrawing)

        With picDrawing.ClientRectangle()
            bitmapFOV = New Bitmap(.Width, .Height)
            objGraphicsFOV = Graphics.FromImage(bitmapFOV)
            objGraphicsFOV.Clear(Color.White)
            Dim tVignetFOVData As VignetFOVData_Standard
            ' In the setup dialog the data comes from the dialog's working values; otherwise
            ' nSelectedSys is first mapped to a system index.
            If bInSetupDialog = True Then
                tVignetFOVData = SystemStandardSetup.getVigFOVDrgInfo()
            Else
                Dim lSystem As Long = Systems.FindSystemForItem(nSelectedSys)
                tVignetFOVData = Systems.getVigFOVDrgInfo(lSystem)
            End If

            ' mtDrawScales is passed by reference so Plot01Draw fills the module scale that cnvX
            ' and cnvY read.
            Plot01Draw(objGraphicsFOV, objFont, objFontSmall, objPen, objBrush, False, rectBorderMid, rectBorderInner, tVignetFOVData, mtDrawScales)

            SystemConfigDrgs.PictureImageReplace(picDrawing, bitmapFOV)

            objFont.Dispose()
            objFont = Nothing

            objFontSmall.Dispose()
            objFontSmall = Nothing

            objPen.Dispose()
            objPen = Nothing

            ' The Graphics is released after the bitmap is installed; the bitmap itself stays with
            ' the picture box and the caller.
            objGraphicsFOV.Dispose()
            objGraphicsFOV = Nothing

        End With
    End Sub
#End Region

#Region "Plot - cleaned up"
    ''' <summary>
    ''' Drawing pipeline shared by screen and print, and its order matters. The inner rectangle must
    ''' exist before the scales are set, and the scales before any rectangle is converted. The
    ''' fraction from Plot05bFOVKeyDim then feeds the vignetting text. With zero magnification it
    ''' returns after only computing the inner rectangle, so nothing is drawn.
    ''' </summary>
    Private Sub Plot01Draw(ByVal objGraphicsFOV As Graphics, ByVal objFont As Font, ByVal objFontSmall As Font, ByVal objPen As Pen, ByVal objBrush As Brush, _
                    ByVal bForPrintout As Boolean, _
                    ByRef rectPictOuter As Rectangle, ByRef rectPictMid As Rectangle, _
                    ByVal tLensFOVData As VignetFOVData_Standard, ByRef tDrawScales As DrawScales)
        Dim bTextOverDrg As Boolean = True
        Dim bFOVCoaxNotRecom As Boolean
        Dim rectPictInner As Rectangle
        Dim sFOVToUse As Single, sFOVToUseHalf As Single, sSensorHeight As Single, sSensorWidth As Single, sSensorDia As Single
        Dim sMaxFOV_X As Single = 0, sMaxFOV_Y As Single = 0
        Dim sSensorHeight2 As Single, sSensorWidth2 As Single
        Dim sFOVMax As Single = 0
        Dim tSizeOfString As SizeF
        Dim rectSensorFOV As Rectangle, rectFOVCircle As Rectangle
        Dim objStringFormat As StringFormat

        objGraphicsFOV.SmoothingMode = Drawing2D.SmoothingMode.HighQuality

        '-----------------------------------------------
        tSizeOfString = objGraphicsFOV.MeasureString("1000x", objFont)
        ' The inner margins are sized from the height of a sample string in the main font, so the
        ' caption above and the text below fit.
        rectPictInner = Plot02cRectInner(tSizeOfString, rectPictMid, bTextOverDrg)
        mRectSubWinHitChk = rectPictInner

        '-----------------------------------------------
        If tLensFOVData.sMag = 0 Then Exit Sub
        ' Returns the sensor sizes and FOV already divided by the magnification, and sets
        ' msScaleLims and tDrawScales.
        Plot03SetupScales(tLensFOVData, sFOVToUse, sSensorHeight, sSensorWidth, sSensorDia, bFOVCoaxNotRecom, _
                sFOVMax, sMaxFOV_X, sMaxFOV_Y, rectPictInner, tDrawScales)

        '-----------------------------------------------
        rectSensorFOV = Plot04aRectSensorFOV(sSensorHeight, sSensorWidth, sSensorHeight2, sSensorWidth2)
        rectFOVCircle = Plot04bRectMAXFOVCircle(sFOVToUse, sFOVToUseHalf)

        '-----------------------------------------------
        Plot05aFOVArea(objGraphicsFOV, objPen, bForPrintout, rectPictInner, rectSensorFOV, rectFOVCircle, sFOVToUse, bFOVCoaxNotRecom, sSensorDia)

        '-----------------------------------------------
        Dim sKeyDimFrac As Single

        ' Equals the FOV divided by the key sensor dimension when the FOV is smaller, else 0.
        sKeyDimFrac = Plot05bFOVKeyDim(objGraphicsFOV, tLensFOVData, sSensorHeight, sSensorWidth, sSensorDia, sFOVToUse, sSensorWidth2, sSensorHeight2)

        '-----------------------------------------------
        objStringFormat = New StringFormat()
        ' Both text routines share one StringFormat and put its alignment back afterwards.
        Plot06aTextCaption(objGraphicsFOV, objFont, objBrush, bForPrintout, rectPictOuter, sFOVMax, objStringFormat, bTextOverDrg)

        '-----------------------------------------------
        Plot06bTextVig(objGraphicsFOV, objFontSmall, objBrush, bForPrintout, rectPictOuter, rectPictInner, _
         tLensFOVData, sSensorHeight, sSensorWidth, sSensorDia, sFOVToUse, bFOVCoaxNotRecom, sKeyDimFrac, objStringFormat, bTextOverDrg)
        objStringFormat.Dispose()

        '-----------------------------------------------
    End Sub
    ''' <summary>
    ''' Frame at the client origin covering the full client size.
    ''' </summary>
    Private Function Plot02aRectOuter(picDrawing As PictureBox) As Rectangle
        'Set up inner picborder rect 
        Dim rectBorderMid As Rectangle
        Dim recClient As Rectangle

        recClient = picDrawing.ClientRectangle()
        rectBorderMid = New Rectangle(0, 0, recClient.Width, recClient.Height)

        Return rectBorderMid
    End Function
    ''' <summary>
    ''' Inset of 6 pixels per side, measured from the control's outer Width and Height.
    ''' </summary>
    Private Function Plot02bRectMid(picDrawing As PictureBox) As Rectangle
        'Set up inner picbin border rect 
        Dim rectBorderInner As Rectangle

        With picDrawing
            rectBorderInner = New Rectangle(6, 6, .Width - 12, .Height - 12)
        End With

        Return rectBorderInner
    End Function

    ''' <summary>
    ''' Carves the plot area out of the mid frame, leaving one text line at the top for the caption
    ''' and a bottom band for the vignetting text. E.g. a string height of 14 gives a 14-pixel top
    ''' band and, with bTextOverDrg, a 12-pixel bottom band, so a 300-high mid frame yields a
    ''' 274-high inner rectangle. Without bTextOverDrg the bottom band is 19 pixels.
    ''' </summary>
    Private Function Plot02cRectInner(ByVal sizeOfString As SizeF, ByVal rectPictMid As Rectangle, ByVal bTextOverDrg As Boolean) As Rectangle
        'sets up picb subwindow in Mid picbin border 
        Dim rectPictInner As Rectangle
        Dim nSpaceBetweenTextAndPictureTop As Integer
        Dim nSpaceBetweenTextAndPictureBottom As Integer
        Dim nSpaceBetweenTextAndPictureSide As Integer


        nSpaceBetweenTextAndPictureTop = CInt(1 * sizeOfString.Height)   '1*StringHeight to blank above pictureBox

        nSpaceBetweenTextAndPictureSide = 0
        If bTextOverDrg Then
            nSpaceBetweenTextAndPictureBottom = CInt(sizeOfString.Height - 2)
            '1*StringHeight to blank below pictureBox
        Else
            '1.5*StringHeight below picture box
            nSpaceBetweenTextAndPictureBottom = CInt(1.5 * sizeOfString.Height - 2)
        End If

        rectPictInner = New Rectangle(rectPictMid.Left + nSpaceBetweenTextAndPictureSide, _
                   rectPictMid.Top + nSpaceBetweenTextAndPictureTop, _
               rectPictMid.Width - nSpaceBetweenTextAndPictureSide, _
               rectPictMid.Height - nSpaceBetweenTextAndPictureBottom - nSpaceBetweenTextAndPictureTop)

        Return rectPictInner
    End Function

    ''' <summary>
    ''' Divides the sizes from getFOVData by |sMag|; e.g. an 8.8 mm sensor width at magnification
    ''' -0.5 becomes 17.6. It then picks limits so the larger of sensor and FOV circle fits, with
    ''' equal units per pixel in X and Y so the circle stays round.
    ''' </summary>
    Private Sub Plot03SetupScales(ByVal tLensFOVData As VignetFOVData_Standard, _
            ByRef sFOVToUse As Single, ByRef sSensorHeight As Single, ByRef sSensorWidth As Single, ByRef sSensorDia As Single, _
            ByRef bFOVCoaxNotRecom As Boolean, ByRef sFOVMax As Single, ByRef sMaxFOV_X As Single, ByVal sMaxFOV_Y As Single, _
            ByVal rectPictInner As Rectangle, ByRef tDrawScales As DrawScales)
        'sets up coord scaling 
        Dim sRatioXFov As Single, sRatioYFov As Single
        Dim sMaxFOV_X_fake As Single, sMaxFOV_Y_fake As Single, sMag As Single
        SystemStandardSetup.getFOVData(tLensFOVData, sSensorHeight, sSensorWidth, sSensorDia, sFOVMax)
        sMag = Math.Abs(tLensFOVData.sMag)

        ' Guards the reciprocal. With sMag 0 the sizes would stay unscaled, though Plot01Draw
        ' already exits before reaching this for that case.
        If sMag <> 0 Then sMag = 1.0F / sMag

        sSensorHeight *= sMag
        sSensorWidth *= sMag
        sSensorDia *= sMag

        sFOVToUse = sFOVMax * sMag

        ' Semi-extents are half the larger of the sensor side and the FOV circle diameter along
        ' each axis.
        sMaxFOV_X = CSng(0.5 * Math.Max(sSensorWidth, sFOVToUse))
        sMaxFOV_Y = CSng(0.5 * Math.Max(sSensorHeight, sFOVToUse))


        sRatioXFov = sMaxFOV_X / (rectPictInner.Width * 0.5) '.5 as semi-width currently
        sRatioYFov = sMaxFOV_Y / (rectPictInner.Height * 0.5) '.5 as semi-hgt currently

        ' The axis needing more units per pixel sets the scale, and the other axis is widened to
        ' match. E.g. a 400x300 inner area with semi-extents 10 and 5 gives ratios 0.05 and 0.033,
        ' so X wins. The Y limits become ±7.5, and both scale factors are 400/20 = 300/15 = 20
        ' pixels per unit.
        If sRatioXFov > sRatioYFov Then
            sMaxFOV_Y_fake = sMaxFOV_X * rectPictInner.Height / rectPictInner.Width
            PlotScaleLimSetAll(-sMaxFOV_X, sMaxFOV_X, -sMaxFOV_Y_fake, sMaxFOV_Y_fake)
        Else
            sMaxFOV_X_fake = sMaxFOV_Y * rectPictInner.Width / rectPictInner.Height
            PlotScaleLimSetAll(-sMaxFOV_X_fake, sMaxFOV_X_fake, -sMaxFOV_Y, sMaxFOV_Y)
        End If

        ' The pixel origin is the inner rectangle's bottom-left corner, matching the minimum X and
        ' Y limits, so world Y grows upward.
        tDrawScales.nOffsetXX = rectPictInner.Left
        tDrawScales.nOffsetYY = rectPictInner.Bottom
        tDrawScales.sSFXX = rectPictInner.Width / (PlotScaleLim(PlotOptions.PO_X_MAX) - PlotScaleLim(PlotOptions.PO_X_MIN))
        tDrawScales.sSFYY = rectPictInner.Height / (PlotScaleLim(PlotOptions.PO_Y_MAX) - PlotScaleLim(PlotOptions.PO_Y_MIN))

    End Sub

    ''' <summary>
    ''' Returns the sensor outline in pixels, centred on the world origin. Its top-left comes from
    ''' (-w/2, +h/2) because cnvY flips Y. The half sizes are also returned for the key-dimension
    ''' line.
    ''' </summary>
    Private Function Plot04aRectSensorFOV(ByVal sSensorHeight As Single, ByVal sSensorWidth As Single, _
                      ByRef sSensorHeight2 As Single, ByRef sSensorWidth2 As Single) As Rectangle
        Dim rectSensorFOV As Rectangle
        Dim nX As Integer, nY As Integer, nWdth As Integer, nHgt As Integer

        sSensorWidth2 = 0.5 * sSensorWidth
        sSensorHeight2 = 0.5 * sSensorHeight
        nX = cnvX(-sSensorWidth2)
        nY = cnvY(+sSensorHeight2)
        nWdth = Math.Abs(cnvX(sSensorWidth2) - cnvX(-sSensorWidth2)) '(640 pixels width nominal)
        nHgt = Math.Abs(cnvY(-sSensorHeight2) - cnvY(+sSensorHeight2)) '(480 pixels hgt nominal)

        rectSensorFOV = New Rectangle(nX, nY, nWdth, nHgt) 'units are mm
        Return rectSensorFOV
    End Function
    ''' <summary>
    ''' Bounding square of the FOV circle in pixels, built the same way from half the FOV diameter;
    ''' the equal X and Y scale keeps it square.
    ''' </summary>
    Private Function Plot04bRectMAXFOVCircle(ByVal sFOVToUse As Single, ByRef sFOVToUseHalf As Single) As Rectangle
        Dim rectFOVCircle As Rectangle
        Dim nX As Integer, nY As Integer, nWdth As Integer, nHgt As Integer

        sFOVToUseHalf = 0.5 * sFOVToUse
        nX = cnvX(-sFOVToUseHalf)
        nY = cnvY(+sFOVToUseHalf)
        nWdth = Math.Abs(cnvX(sFOVToUseHalf) - cnvX(-sFOVToUseHalf)) '(640 pixels width nominal)
        nHgt = Math.Abs(cnvY(-sFOVToUseHalf) - cnvY(+sFOVToUseHalf)) '(480 pixels hgt nominal)

        rectFOVCircle = New Rectangle(nX, nY, nWdth, nHgt) 'units are mm
        Return rectFOVCircle
    End Function
    ''' <summary>
    ''' On screen, a light hatch is first laid over the plot area. If the FOV circle is wider than
    ''' the sensor diagonal, the whole sensor lies inside it and is drawn white over the blue
    ''' circle. Otherwise the sensor is filled salmon and the circle is painted white clipped to the
    ''' sensor. Only the sensor corners outside the circle then stay salmon, marking the vignetted
    ''' part.
    ''' </summary>
    Private Sub Plot05aFOVArea(objGraphicsFOV As Graphics, ByVal objPen As Pen, ByVal bForPrintout As Boolean, _
                               ByVal rectInner As Rectangle, ByVal rectSensor As Rectangle, ByVal rectCirc As Rectangle, _
                               ByVal sFOVToUse As Single, ByVal bFOVCoaxNotRecom As Boolean, _
                               ByVal sSensorDia As Single)

        If bForPrintout = False Then
            Dim myHatchBrush As HatchBrush = New HatchBrush(HatchStyle.BackwardDiagonal, Color.FromArgb(25, 0, 0, 0), Color.FromArgb(255, 255, 255, 255))
            objGraphicsFOV.FillRectangle(myHatchBrush, rectInner)
            myHatchBrush.Dispose()
        End If

        Dim objBrushBlue As New SolidBrush(SystemMivanexConfiguration.MIVANEX_BLUE_LITE)
        Dim objPenCirc As Pen = New Pen(Color.DarkGray, 2)
        Dim ColorToUse As Color
        Dim myHatchBrushRed As HatchBrush

        ' A FOV exactly equal to the diagonal takes the second branch.
        If sFOVToUse > sSensorDia Then 'Plotting for FOV covering the whole Sensor, 

            objGraphicsFOV.FillEllipse(objBrushBlue, rectCirc)
            objGraphicsFOV.DrawEllipse(objPenCirc, rectCirc)

            objGraphicsFOV.FillRectangle(Brushes.White, rectSensor)
            objGraphicsFOV.DrawRectangle(objPen, rectSensor)
            '------------------------------
        Else 'Plotting for FOV smaller than Sensor diagonal, 
            'so must find a "red" that allows me to see picture element
            ColorToUse = Color.Salmon
            myHatchBrushRed = New HatchBrush(HatchStyle.DiagonalCross, Color.FromArgb(50, 0, 0, 0), ColorToUse)

            objGraphicsFOV.FillEllipse(objBrushBlue, rectCirc)

            objGraphicsFOV.FillRectangle(Brushes.Salmon, rectSensor)

            ' The clip keeps the white fill inside the sensor, so the circle outside it stays
            ' blue. ResetClip must come before the outlines are drawn.
            objGraphicsFOV.SetClip(rectSensor)
            objGraphicsFOV.FillEllipse(Brushes.White, rectCirc)
            objGraphicsFOV.ResetClip()

            objGraphicsFOV.DrawEllipse(objPenCirc, rectCirc)

            objGraphicsFOV.DrawRectangle(objPen, rectSensor)
            myHatchBrushRed.Dispose()

        End If
        objBrushBlue.Dispose()
        objPenCirc.Dispose()
    End Sub
    ''' <summary>
    ''' Draws a thick line from the world origin toward the sensor dimension the spec uses: the
    ''' top-right corner for the diagonal, the right-edge midpoint for width, or the top-edge
    ''' midpoint for height. Green means the FOV covers that dimension. Red means it falls short,
    ''' and the return is FOV over that dimension, e.g. a 15 mm FOV on a 20 mm diagonal gives 0.75;
    ''' otherwise 0 is returned.
    ''' </summary>
    Private Function Plot05bFOVKeyDim(objGraphicsFOV As Graphics, tLensFOVData As VignetFOVData_Standard, _
                          ByVal sSensorHeight As Single, ByVal sSensorWidth As Single, _
                          ByVal sSensorDia As Single, ByVal sFOVToUse As Single, ByVal sSensorWidth2 As Single, ByVal sSensorHeight2 As Single) As Single
        Dim sX As Single, sY As Single, ColorToUse As Color
        Dim nSpecObjSizeDim As ValteLixConsts.SpecObjSizeDim
        Dim penBlue As Pen
        Dim sKeyDimFrac As Single
        sX = cnvX(sSensorWidth2) '(640 pixels width nominal)
        sY = cnvY(sSensorHeight2) '(480 pixels hgt nominal)
        sKeyDimFrac = 0

        'Draw lines depicting appropriate sensor dimension-FOV interection
        ColorToUse = Color.Green
        nSpecObjSizeDim = tLensFOVData.nSpecObjSizeDimType
        ' Line-scan requirements force the width case whatever the stored type is. Plot06bTextVig
        ' applies the same override, so the line and the text agree.
        If Requirements.ReqsGetSpecImgIsLineScan() Then nSpecObjSizeDim = ValteLixConsts.SpecObjSizeDim.enSOS_width

        Select Case nSpecObjSizeDim
            Case ValteLixConsts.SpecObjSizeDim.enSOS_dia
                If sSensorDia > sFOVToUse Then 'FOV smaller than Sensor diag, so need to change line color and work length
                    ColorToUse = Color.Red
                    sKeyDimFrac = sFOVToUse / sSensorDia
                End If

            Case ValteLixConsts.SpecObjSizeDim.enSOS_width
                sY = cnvY(0) '(480 pixels hgt nominal)
                If sSensorWidth > sFOVToUse Then 'FOV smaller than Sensor width, so need to change line color and work length
                    ColorToUse = Color.Red
                    sKeyDimFrac = sFOVToUse / sSensorWidth
                End If

            ' Every other type, including any value not listed, uses the height.
            Case Else ' case SpecObjSizeDim.enSOS_height 
                sX = cnvX(0) '(640 pixels width nominal)

                If sSensorHeight > sFOVToUse Then 'FOV smaller than Sensor height, so need to change line color and work length
                    ColorToUse = Color.Red
                    sKeyDimFrac = sFOVToUse / sSensorHeight
                End If

        End Select

        penBlue = New Pen(ColorToUse, 4)
        objGraphicsFOV.DrawLine(penBlue, cnvX(0), cnvY(0), sX, sY)
        penBlue.Dispose()
        Return sKeyDimFrac
    End Function


    ''' <summary>
    ''' Builds a two-line caption with the maximum image size and draws it centred across the whole
    ''' outer rectangle via PrintData.PrintTextThenBackground. The alignment is then set back to
    ''' Near for the next user of the shared StringFormat.
    ''' </summary>
    Private Sub Plot06aTextCaption(ByVal objGraphicsFOV As Graphics, ByVal objFont As Font, ByVal objBrush As Brush, _
                    ByVal bForPrintout As Boolean, ByVal rectPictOuter As Rectangle, ByVal sFOVMax As Single, _
                    ByRef objStringFormat As StringFormat, ByVal bTextOverDrg As Boolean)
        Dim sX As Single, sY As Single
        Dim tSizeOfString As SizeF
        Dim szOut As String
        Dim szTmp As String

        ' The decimal count is chosen from the size of the value, and the resulting pattern is
        ' applied to the same value.
        szTmp = Plot06Format(sFOVMax, "mm")
        szOut = "FOV for lens" & Chr(13) & Chr(10) & "max image size " & Format(sFOVMax, szTmp)
        tSizeOfString = objGraphicsFOV.MeasureString(szOut, objFont)

        'put 'FOV for lens' text black above the pictb

        If bForPrintout = False Then
            sX = rectPictOuter.Left + 0
        Else
            sX = rectPictOuter.Left + rectPictOuter.Width - tSizeOfString.Width
        End If


        sY = rectPictOuter.Top
        With objStringFormat
            .Alignment = StringAlignment.Center
            PrintData.PrintTextThenBackground(objGraphicsFOV, objFont, szOut, rectPictOuter, objStringFormat, True, False)
            .Alignment = StringAlignment.Near
        End With

    End Sub
    ''' <summary>
    ''' Returns a number pattern with fewer decimals for larger values, with szPostFix appended as
    ''' literal text: 150 gives "0mm", 5 gives "0.0mm" and 0.5 gives "0.00mm". Negative values fall
    ''' to the two-decimal case.
    ''' </summary>
    Private Function Plot06Format(ByVal sVal As Single, ByVal szPostFix As String) As String
        Dim sTemp As Single

        sTemp = sVal
        If sTemp >= 100.0F Then Return "0" & szPostFix
        If sTemp >= 1.0F Then Return "0.0" & szPostFix
        Plot06Format = "0.00" & szPostFix
    End Function
    ''' <summary>
    ''' Writes one vignetting statement for the key sensor dimension into the band between the inner
    ''' and outer bottoms. The screen form puts the bracketed sizes on a second line, while the
    ''' printout keeps them inline. E.g. a 22.5 mm diagonal with a 15 mm FOV gives sVigFrac 0.667,
    ''' so the text reads "Sensor FOV Diagonal is 33% vignetted" followed by "[Object space 22.5mm
    ''' cf 15.0mm]".
    ''' </summary>
    Private Sub Plot06bTextVig(ByVal objGraphicsFOV As Graphics, ByVal objFontSmall As Font, ByVal objBrush As Brush, ByVal bForPrintout As Boolean, _
                    ByVal rectPictOuter As Rectangle, ByVal rectPictInner As Rectangle, _
                    ByVal tLensFOVData As VignetFOVData_Standard, _
                    ByVal sSensorHeight As Single, ByVal sSensorWidth As Single, ByVal sSensorDia As Single, ByVal sFOVToUse As Single, _
                    ByVal bFOVCoaxNotRecom As Boolean, ByVal sVigFrac As Single, ByRef objStringFormat As StringFormat, _
                    ByVal bTextOverDrg As Boolean)
        Dim nHorizPos As Integer
        Dim szOut As String, szTmp As String, szTmp2 As String, szTmp2Pren As String
        Dim tRectOut As Rectangle
        Dim nSpecObjSizeDim As ValteLixConsts.SpecObjSizeDim
        Dim szArr() As String
        'Must find if if any is vignetted and their vig fracs
        szTmp2 = ""
        szTmp2Pren = ""

        If bForPrintout = False Then
            szTmp2Pren = vbCrLf & "[Object space "
        Else
            szTmp2Pren = " ["
        End If

        szOut = ""
        ' The suffix "mm]" closes the bracket opened by szTmp2Pren.
        szTmp = Plot06Format(sFOVToUse, "mm]")

        nSpecObjSizeDim = tLensFOVData.nSpecObjSizeDimType
        If Requirements.ReqsGetSpecImgIsLineScan() Then nSpecObjSizeDim = ValteLixConsts.SpecObjSizeDim.enSOS_width
        Select Case nSpecObjSizeDim
            Case ValteLixConsts.SpecObjSizeDim.enSOS_dia
                If bForPrintout = False Then
                    szOut = "Sensor FOV Diagonal "
                Else
                    szOut = "Sensor FOV diag "
                End If

                ' The diagonal case tests the fraction from Plot05bFOVKeyDim, which is above 0
                ' when the FOV is positive and smaller than the diagonal. The width and height
                ' cases compare the sizes directly instead.
                If sVigFrac > 0 Then
                    szOut = szOut & "is " & Format(1 - sVigFrac, "0% vignetted") & szTmp2
                Else
                    szOut = szOut & " is unvignetted"
                End If
                szTmp2 = Plot06Format(sSensorDia, "mm")
                szArr = {szOut, szTmp2Pren, Format(sSensorDia, szTmp2), " cf ", Format(sFOVToUse, szTmp)}
                szOut = String.Concat(szArr)

            Case ValteLixConsts.SpecObjSizeDim.enSOS_width
                szOut = "Sensor FOV Width "
                If sSensorWidth > sFOVToUse Then
                    szOut = szOut & "is " & Format(1 - sVigFrac, "0% vignetted") & szTmp2
                Else
                    szOut = szOut & " is unvignetted"
                End If
                szTmp2 = Plot06Format(sSensorWidth, "mm")
                szArr = {szOut, szTmp2Pren, Format(sSensorWidth, szTmp2), " cf ", Format(sFOVToUse, szTmp)}
                szOut = String.Concat(szArr)

            Case Else ' case SpecObjSizeDim.enSOS_height, SpecObjSizeDim.enSOS_xy
                szOut = "Sensor FOV Height "
                If sSensorHeight > sFOVToUse Then
                    szOut = szOut & "is " & Format(1 - sVigFrac, "0% vignetted") & szTmp2
                Else
                    szOut = szOut & " is unvignetted"
                End If
                szTmp2 = Plot06Format(sSensorHeight, "mm")
                szArr = {szOut, szTmp2Pren, Format(sSensorHeight, szTmp2), " cf ", Format(sFOVToUse, szTmp)}
                szOut = String.Concat(szArr)

        End Select

        ' The text band runs the full outer width, from the plot's bottom edge down to the outer
        ' bottom. Both bTextOverDrg branches build this same rectangle.
        tRectOut = New Rectangle(rectPictOuter.Left, rectPictInner.Bottom, rectPictOuter.Width, _
                                rectPictOuter.Bottom - rectPictInner.Bottom)
        If bTextOverDrg Then
            tRectOut = New Rectangle(rectPictOuter.Left, rectPictInner.Bottom, rectPictOuter.Width, _
                                rectPictOuter.Bottom - rectPictInner.Bottom)
        Else
            tRectOut = New Rectangle(rectPictOuter.Left, rectPictInner.Bottom, rectPictOuter.Width, _
                                   rectPictOuter.Bottom - rectPictInner.Bottom)
        End If
        ' Saves and restores the caller's alignment so the shared StringFormat is left as it was
        ' found.
        nHorizPos = objStringFormat.Alignment
        With objStringFormat
            .Alignment = StringAlignment.Center
            PrintData.PrintTextThenBackground(objGraphicsFOV, objFontSmall, szOut, tRectOut, objStringFormat, False, False)
            .Alignment = nHorizPos
        End With
    End Sub
    Private Sub Plot06cTextCircleMaxAp(ByVal objGraphicsFOV As Graphics, ByVal objFont As Font, ByVal objBrush As Brush, ByRef objStringFormat As StringFormat, ByVal tRectCirc As Rectangle)
    End Sub
#End Region

#Region "Scales - Dvlpmnt work"
    'Common cnv routines

    Private Structure DrawScales
        ''' <summary>
        ''' Pixels per world unit along X, set by Plot03SetupScales.
        ''' </summary>
        Public sSFXX As Single
        Public sSFYY As Single
        ''' <summary>
        ''' Pixel column of the minimum X limit, i.e. the inner rectangle's left edge.
        ''' </summary>
        Public nOffsetXX As Integer
        ''' <summary>
        ''' Pixel row of the minimum Y limit, i.e. the inner rectangle's bottom edge.
        ''' </summary>
        Public nOffsetYY As Integer
    End Structure
    ''' <summary>
    ''' Indexes into msScaleLims in the order X min, X max, Y min, Y max.
    ''' </summary>
    Private Enum PlotOptions As Integer
        PO_X_MIN = 0
        PO_X_MAX
        PO_Y_MIN
        PO_Y_MAX
    End Enum

    ''' <summary>
    ''' World-unit plot limits read by cnvX and cnvY; the defaults of ±1 apply until
    ''' PlotScaleLimSetAll runs.
    ''' </summary>
    Private msScaleLims() As Single = {-1, 1, -1, 1}
    Private Sub PlotScaleLimSetAll(ByVal sValXMin As Single, ByVal sValXMax As Single, ByVal sValYMin As Single, ByVal sValYMax As Single)
        msScaleLims(0) = sValXMin
        msScaleLims(1) = sValXMax
        msScaleLims(2) = sValYMin
        msScaleLims(3) = sValYMax
    End Sub
    ''' <summary>
    ''' Maps world X to a pixel column as the offset plus the distance from X min times the scale.
    ''' E.g. with limits ±10, scale 20 and left 0, cnvX(0) = (0+10)*20 = 200.
    ''' </summary>
    Private Function cnvX(ByVal sX As Single) As Integer
        Return CInt(mtDrawScales.nOffsetXX + (sX - PlotScaleLim(PlotOptions.PO_X_MIN)) * mtDrawScales.sSFXX)
    End Function
    ''' <summary>
    ''' Subtracts because pixel rows grow downward: Y min maps to the inner bottom and higher Y
    ''' moves up. CInt rounds to the nearest pixel.
    ''' </summary>
    Private Function cnvY(ByVal sY As Single) As Integer
        Return CInt(mtDrawScales.nOffsetYY - (sY - PlotScaleLim(PlotOptions.PO_Y_MIN)) * mtDrawScales.sSFYY)
    End Function
    ''' <summary>
    ''' Inverse of cnvX, using the current scale, so it is meaningful only after Plot03SetupScales
    ''' has run.
    ''' </summary>
    Private Function invCnvX(ByVal nX As Integer) As Single
        Return ((nX - mtDrawScales.nOffsetXX) / mtDrawScales.sSFXX) + PlotScaleLim(PlotOptions.PO_X_MIN)
    End Function
    Private Function invCnvY(ByVal nY As Integer) As Single
        Dim sY As Single
        sY = ((mtDrawScales.nOffsetYY - nY) / mtDrawScales.sSFYY) + PlotScaleLim(PlotOptions.PO_Y_MIN)
        Return sY
    End Function
    Private Function PlotScaleLim(ByVal nScaleLim As PlotOptions) As Single
        Return msScaleLims(nScaleLim)
    End Function
    Private Sub PlotScaleLimSet(ByVal nScaleLim As PlotOptions, ByVal sVal As Single)
        msScaleLims(nScaleLim) = sVal
    End Sub
#End Region

#Region "public vardefns and enums"
    ''' <summary>
    ''' Per-system data the diagram reads: the dimension type, the magnification (0 suppresses the
    ''' plot and its sign is ignored) and the maximum FOV. The remaining fields are not read
    ''' directly in this module and go through SystemStandardSetup.getFOVData.
    ''' </summary>
    Public Structure VignetFOVData_Standard
        Public nSpecObjSizeDimType As ValteLixConsts.SpecObjSizeDim
        Public sMag As Single
        Public sFOVMax As Single
        Public sDim As Single
        Public sDim2 As Single
    End Structure

#End Region
End Module
#End Region
