' Draws a field-of-view vignetting diagram: the camera sensor as a rectangle centred inside the
' circle of the lens's usable field, with the vignetted part tinted and a caption giving the
' percentage. PlotVignet renders it into a new bitmap for a PictureBox, and PlotVignetInPrintout
' draws one or two panels onto a print Graphics. Both entry points pass through Plot01Draw.
' Plot01Draw lays out the rectangles, gets sensor and field sizes from SystemMivanex.getFOVData,
' sets the module-level scale limits and DrawScales, then draws the area, indicator bar, captions
' and, on screen only, a row of buttons. cnvX and cnvY read that shared scale state, so
' Plot03SetupScales must run before any coordinate conversion. The screen buttons and inner
' rectangle are stored for PlotHitCheckButtons, which changes the coax and zoom display state that
' the next PlotVignet call in the setup dialog reads.
Imports System.Drawing.Drawing2D
Partial Module SystemMivanexVignet
#Region "Const"
    Private Const CNV_TO_INCH As Double = 100
    ''' <summary>
    ''' PlotVignetInPrintout adds FOV_GAP_Y to the caller's vertical cursor before the pictures and
    ''' FOV_HGT after them, and FOV_HGT is also the height of each printed picture.
    ''' </summary>
    Private Const FOV_GAP_Y As Double = 10
    Private Const FOV_GAP_X As Double = 10
    Private Const FOV_HGT As Double = 210
    Private Const FOV_WDTH As Double = 200
    Private Const FOV_MARG As Double = 100
#End Region

#Region "Enum"
    ''' <summary>
    ''' Indexes msScaleLims, so the member order (0 to 3) must match the four slots of that array.
    ''' </summary>
    Private Enum PlotOptions
        ' ReSharper disable InconsistentNaming
        PO_X_MIN
        PO_X_MAX
        PO_Y_MIN
        PO_Y_MAX
    End Enum

    ''' <summary>
    ''' Columns of the printed FOV table (PrintTable4ColMivanexFov), indexing rectTableFOVTextPosn:
    ''' 1 is the branch 1 (lower lens) column and 2 the branch 2 column.
    ''' </summary>
    Private Enum MIVANEX_COL_IDX
        OCI1_LENS_LOWER = 1
        OCI2_LENS = 2
    End Enum

    ''' <summary>
    ''' Indexes mrectCoaxZoomTypeButtons and the per-button arrays in Plot07CoaxZoomTypeDrawButtons.
    ''' Loops run from PB_COAX to PB_MAG_12, so a new button must be added inside that range and the
    ''' rectangle array enlarged.
    ''' </summary>
    Private Enum PlotButtons
        ' ReSharper disable InconsistentNaming
        PB_COAX
        PB_MAG_FIX
        PB_MAG_7
        PB_MAG_12
    End Enum

    ''' <summary>
    ''' Plot limits in object units, in PlotOptions order. The defaults only hold until the first
    ''' Plot03SetupScales call rewrites all four.
    ''' </summary>
    Private msScaleLims() As Single = {-1, 1, -1, 1}

    ''' <summary>
    ''' Pixel mapping used by cnvX and cnvY: pixels per object unit on each axis, plus the pixel
    ''' left edge and bottom edge that the minimum limits map to.
    ''' </summary>
    Private Structure DrawScales
        Dim sSFXX As Single
        Dim sSFYY As Single
        Dim nOffsetXX As Integer
        Dim nOffsetYY As Integer
    End Structure
    ''' <summary>
    ''' The single shared mapping for screen and print alike; each Plot01Draw call overwrites it
    ''' through its ByRef argument before drawing.
    ''' </summary>
    Private mtDrawScales As DrawScales

    ''' <summary>
    ''' Lens and camera-tube type/item pairs for both branches; filled by getVigFOVDrgInfo and
    ''' handed unchanged to SystemMivanex.getFOVData.
    ''' </summary>
    Public Structure VignetFOVData_MivanexLensTypesNums
        Dim nTypeLL As SystemMivanex.MIVANEX_SETUP_TYPE_COL_LENS_LOWER
        Dim nItemLL As Integer
        Dim nTypeCT_Br1 As SystemMivanex.MIVANEX_SETUP_TYPE_ROW_CAM_TUBE
        Dim nItemCT_Br1 As Integer
        Dim nTypeCT_Br2 As SystemMivanex.MIVANEX_SETUP_TYPE_ROW_CAM_TUBE
        Dim nItemCT_Br2 As Integer
    End Structure

    ''' <summary>
    ''' Screen display state, changed only by PlotHitCheckButtons. PlotVignet reads the coax flag
    ''' only inside the setup dialog, and it reads the zoom in both modes.
    ''' </summary>
    Private mbDisplayCoax As Boolean = False
    Private mnDisplayConfigTypeZoom As SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_ZOOM = SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_ZOOM.FIXED       'mode of display

    ''' <summary>
    ''' Four slots indexed by PlotButtons, filled while drawing the screen buttons. Until the first
    ''' draw they are empty rectangles, so no click can hit them.
    ''' </summary>
    Private mrectCoaxZoomTypeButtons(3) As Rectangle
    ''' <summary>
    ''' The inner plot rectangle from the most recent Plot01Draw, printouts included; clicks inside
    ''' it are never treated as button presses.
    ''' </summary>
    Private mRectSubWinHitChk As Rectangle


#End Region

#Region "Public Subs"

    ''' <summary>
    ''' Returns True only when the click lands on a button and the display state has been changed,
    ''' either by flipping coax or by selecting a zoom type. Returns False for clicks inside the
    ''' plot area or outside every button.
    ''' </summary>
    Public Function PlotHitCheckButtons(ByVal nX As Integer, ByVal nY As Integer) As Boolean
        Dim bDone As Boolean = False
        Dim nPlotButtons As PlotButtons
        Dim bCheckBut As Boolean
        Dim nButNum As PlotButtons = Nothing
        ' The plot rectangle is tested first, so a button overlapping it cannot be pressed through
        ' the overlap.
        If mRectSubWinHitChk.Contains(nX, nY) Then Return False
        For nPlotButtons = PlotButtons.PB_COAX To PlotButtons.PB_MAG_12
            bCheckBut = mrectCoaxZoomTypeButtons(nPlotButtons).Contains(nX, nY)
            If bCheckBut Then
                nButNum = nPlotButtons
                bDone = True
                Exit For
            End If
        Next
        ' nButNum starts as Nothing, which is PB_COAX (0), so this guard stops a miss from being
        ' read as a coax press.
        If Not bDone Then Return False
        Select Case nButNum
            Case PlotButtons.PB_COAX
                mbDisplayCoax = Not mbDisplayCoax
            Case PlotButtons.PB_MAG_FIX
                mnDisplayConfigTypeZoom = SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_ZOOM.FIXED
            Case PlotButtons.PB_MAG_7
                mnDisplayConfigTypeZoom = SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_ZOOM.ZOOM7
            Case PlotButtons.PB_MAG_12
                mnDisplayConfigTypeZoom = SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_ZOOM.ZOOM12
            Case Else
                Return False
        End Select

        Return True
    End Function
#End Region

#Region "Plot from print"

    ''' <summary>
    ''' Prints one panel in the single layout and two panels otherwise, each sized nW by FOV_HGT.
    ''' The vertical position comes from rectMargin.Top plus sY. sY is advanced by FOV_GAP_Y +
    ''' FOV_HGT so the caller's next output starts below the pictures. rectTableFOVTextPosn must
    ''' have index 1, and index 2 when two branches are printed.
    ''' </summary>
    Public Sub PlotVignetInPrintout(ByVal objGraphicsFOV As Graphics, ByVal rectMargin As Rectangle, ByVal rectTableFOVTextPosn() As Rectangle, ByRef sY As Single, ByRef lSystem As Integer)
        Dim nBranch As Integer = 0
        Dim objBrush As Brush
        Dim objFont As Font
        Dim objFontSmall As Font
        Dim objPen As Pen

        PlotVignetPrepFontsPenBrush(objFont, objFontSmall, objPen, objBrush)
        Dim nBranchCount As Integer
        ' nBranchCount is the upper loop bound: 0 gives one pass (branch 0) and 1 gives two
        ' passes.
        If SystemMivanexConfiguration.ConfigTypeLayout = SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_LAYOUT.OCT0_SINGLE Then
            nBranchCount = 0
        Else
            nBranchCount = 1
        End If
        sY += FOV_GAP_Y

        Dim nY As Integer = CInt(rectMargin.Left + rectMargin.Width / 2)
        Dim nH As Integer = CInt(rectMargin.Top + sY)
        Dim nW As Integer = 200
        Dim nHL As Integer = FOV_HGT
        If Not SystemMivanexConfiguration.ConfigTypeLayout = SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_LAYOUT.OCT0_SINGLE Then
            nY -= nW + 7.5
        End If
        Dim nGap As Integer = 2
        For nBranch = 0 To nBranchCount
            ' Horizontal placement is taken from the table columns. A single panel starts at
            ' column 1's left edge. In two-branch layouts, branch 0 ends at column 1's right edge
            ' and branch 1 starts at column 2's left edge.
            If SystemMivanexConfiguration.ConfigTypeLayout = SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_LAYOUT.OCT0_SINGLE Then
                nY = rectTableFOVTextPosn(MIVANEX_COL_IDX.OCI1_LENS_LOWER).X
            Else
                If nBranch = 0 Then
                    nY = rectTableFOVTextPosn(MIVANEX_COL_IDX.OCI1_LENS_LOWER).Right - nW
                Else
                    nY = rectTableFOVTextPosn(MIVANEX_COL_IDX.OCI2_LENS).X
                End If
            End If
            ' The outer rectangle is nGap pixels larger on every side. For example, at x=300 the
            ' outer box runs from x 298 with width 204, while the middle box is 300 and 200.
            Dim rectPictOuter As New Rectangle(nY - nGap, nH - nGap, nW + 2 * nGap, nHL + 2 * nGap)
            Dim rectPictMid As New Rectangle(nY, nH, nW, nHL)
            PlotVignetInPrintoutOneConfig(objGraphicsFOV, objFont, objFontSmall, objPen, objBrush, rectPictOuter, rectPictMid, sY, lSystem, nBranch)
            nY += nW + 10
        Next
        sY += FOV_HGT
        ' Only the font and pen are disposed; the brush from PlotVignetPrepFontsPenBrush is the
        ' shared stock black brush.
        objFont.Dispose()
        objFontSmall.Dispose()
        objPen.Dispose()
    End Sub

    ''' <summary>
    ''' Print path for one branch. Unlike the screen path, zoom comes from the configuration for
    ''' nBranch and coax from the configured lighting type, not from the module's display toggles.
    ''' </summary>
    Public Sub PlotVignetInPrintoutOneConfig(ByVal objGraphicsFOV As Graphics, ByVal objFont As Font, ByVal objFontSmall As Font, ByVal objPen As Pen, ByVal objBrush As Brush, ByVal rectPictOuter As Rectangle, ByVal rectPictMid As Rectangle, ByRef sY As Single, ByRef lSystem As Integer, ByVal nBranch As Integer)

        Dim bDisplayCoax As Boolean = False
        Dim tLensTypesNums As VignetFOVData_MivanexLensTypesNums = SystemMivanexConfiguration.getVigFOVDrgInfo(lSystem)
        Dim nDisplayConfigTypeZoom As SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_ZOOM = SystemMivanexConfiguration.ConfigTypeZoom(nBranch)
        ' The COAX and COAX_AND_RINGLIGHT lighting types show coax and RINGLIGHT does not. Any
        ' other value leaves coax off.
        Select Case SystemMivanexConfiguration.ConfigTypeLighting
            Case SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_LIGHTING.COAX
                bDisplayCoax = True
            Case SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_LIGHTING.RINGLIGHT
                bDisplayCoax = False
            Case SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_LIGHTING.COAX_AND_RINGLIGHT
                bDisplayCoax = True
        End Select

        Plot01Draw(objGraphicsFOV, objFont, objFontSmall, objPen, objBrush, True, rectPictOuter, rectPictMid, tLensTypesNums, nBranch, nDisplayConfigTypeZoom, bDisplayCoax, mtDrawScales)
    End Sub
#End Region
 

#Region "Plot from dialogue"
    Private Sub PrintRect(ByVal objGraphics As Graphics, ByVal rectBox As Rectangle, ByVal penBorder As Pen)
        objGraphics.DrawRectangle(penBorder, rectBox)
    End Sub

    ''' <summary>
    ''' The caller owns and must dispose the two fonts and the pen. The brush is the framework's
    ''' shared Brushes.Black and must not be disposed.
    ''' </summary>
    Private Sub PlotVignetPrepFontsPenBrush(ByRef objFont As Font, ByRef objFontSmall As Font, ByRef objPen As Pen, ByRef objBrush As Brush)
        objBrush = Brushes.Black
        objFont = New Font(FontMV.FontForDrg(), 8, FontStyle.Regular)
        objFontSmall = New Font(FontMV.FontForDrg(), 7, FontStyle.Regular)
        objPen = New Pen(Color.CadetBlue, 2)
        objPen.DashStyle = Drawing2D.DashStyle.Solid
        objPen.LineJoin = Drawing2D.LineJoin.Round
    End Sub

    ''' <summary>
    ''' Renders the diagram into a new bitmap sized to the control's client area and hands it to
    ''' PictureImageReplace. bitmapFOV returns that bitmap to the caller, and this routine does not
    ''' dispose it. Branch 0 is always drawn.
    ''' </summary>
    Public Sub PlotVignet(ByVal picDrawing As PictureBox, ByRef bitmapFOV As Bitmap, ByVal bInSetupDialog As Boolean, Optional ByVal nSelectedSys As Integer = 0)
        Dim bDisplayCoax As Boolean = False
        Dim nDisplayConfigTypeZoom As SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_ZOOM
        Dim objBrush As Brush
        Dim objFont As Font, objFontSmall As Font
        Dim objGraphicsFOV As Graphics
        Dim objPen As Pen, rectPictOuter As Rectangle, rectPictInner As Rectangle
        Dim tLensTypesNums As VignetFOVData_MivanexLensTypesNums
        Dim lSystem As Long

        ' A minimised or zero-sized control would make the Bitmap constructor fail, so nothing is
        ' allocated in that case.
        If picDrawing.ClientRectangle.Width <= 0 Or picDrawing.ClientRectangle.Height <= 0 Then Exit Sub

        PlotVignetPrepFontsPenBrush(objFont, objFontSmall, objPen, objBrush)
        Try
            rectPictOuter = Plot02aRectOuter(picDrawing)
            rectPictInner = Plot02bRectMid(picDrawing)
            bitmapFOV = New Bitmap(picDrawing.ClientRectangle.Width, picDrawing.ClientRectangle.Height)
            objGraphicsFOV = Graphics.FromImage(bitmapFOV)
            objGraphicsFOV.Clear(Color.White)

            ' In the setup dialog the coax and zoom toggles and the dialog's current lens data are
            ' used. Otherwise the system owning nSelectedSys supplies the lens data, the zoom
            ' toggle still applies, and coax stays off.
            If bInSetupDialog Then
                bDisplayCoax = mbDisplayCoax
                nDisplayConfigTypeZoom = mnDisplayConfigTypeZoom
                tLensTypesNums = SystemMivanex.getVigFOVDrgInfo()
            Else
                lSystem = Systems.FindSystemForItem(nSelectedSys)
                tLensTypesNums = SystemMivanexConfiguration.getVigFOVDrgInfo(lSystem)
                nDisplayConfigTypeZoom = mnDisplayConfigTypeZoom
            End If
            Plot01Draw(objGraphicsFOV, objFont, objFontSmall, objPen, objBrush, False, rectPictOuter, rectPictInner, tLensTypesNums, 0, nDisplayConfigTypeZoom, bDisplayCoax, mtDrawScales)
            SystemConfigDrgs.PictureImageReplace(picDrawing, bitmapFOV)
        Finally
            objFont.Dispose()
            objFontSmall.Dispose()
            objPen.Dispose()
            ' objGraphicsFOV is still Nothing if an exception occurs before Graphics.FromImage,
            ' hence the check.
            If objGraphicsFOV IsNot Nothing Then objGraphicsFOV.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' Draws one complete diagram; the step order matters. Layout comes first, then scales, because
    ''' Plot04a, Plot04b and Plot05b convert through cnvX and cnvY, which read the scales Plot03
    ''' writes. Next come the shapes, then captions over them, and finally the buttons. Plot04a and
    ''' Plot04b also return the half sizes that Plot05b needs for the bar end point.
    ''' </summary>
    Private Sub Plot01Draw(ByVal objGraphicsFOV As Graphics, ByVal objFont As Font, ByVal objFontSmall As Font, ByVal objPen As Pen, ByVal objBrush As Brush, ByVal bForPrintout As Boolean, ByRef rectPictOuter As Rectangle, ByRef rectPictMid As Rectangle, ByVal tLensTypesNums As VignetFOVData_MivanexLensTypesNums, ByVal nBranch As Integer, ByVal nDisplayConfigTypeZoom As SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_ZOOM, ByVal bDisplayCoax As Boolean, ByRef tDrawScales As DrawScales)
        Dim rectFOV As Rectangle      'bounding of FOV circle
        Dim rectSensor As Rectangle   'bounding of sensor
        Dim rectOverall As Rectangle
        Dim sFOVToUse As Single = 0.0
        Dim sFOVToUse2 As Single
        Dim sSensorHeight As Single = 0.0
        Dim sSensorHeight2 As Single
        Dim sSensorWidth As Single = 0.0
        Dim sSensorWidth2 As Single
        Dim sSensorDia As Single = 0.0
        Dim sMaxFOV_X As Single
        Dim sMaxFOV_Y As Single
        Dim bFOVCoaxNotRecom As Boolean = False
        Dim sizeOfString As SizeF
        Dim strFormat0 As StringFormat
        Dim sVigFracTot As Single

        objGraphicsFOV.SmoothingMode = Drawing2D.SmoothingMode.HighQuality
        ' The height of a sample string in the main font sets the top and bottom margins of the
        ' inner rectangle.
        sizeOfString = objGraphicsFOV.MeasureString("1000x", objFont)
        Dim bTextOverDrg As Boolean = True
        rectOverall = Plot02cRectInner(sizeOfString, rectPictMid, bForPrintout, bTextOverDrg)         'Inner rect
        ' Recorded on every draw, including printouts, so after printing the hit test uses the
        ' printed geometry until the screen is redrawn.
        mRectSubWinHitChk = rectOverall

        'Setup data, scales, 
        Plot03SetupScales(tLensTypesNums, nBranch, nDisplayConfigTypeZoom, bDisplayCoax, _
            sFOVToUse, sSensorHeight, sSensorWidth, sSensorDia, bFOVCoaxNotRecom, sMaxFOV_X, sMaxFOV_Y, rectOverall, tDrawScales)
        'Draw sensor, circle
        rectSensor = Plot04aRectSensorFOV(sSensorHeight, sSensorWidth, sSensorHeight2, sSensorWidth2)
        rectFOV = Plot04bRectMAXFOVCircle(sFOVToUse, sFOVToUse2)
        'Outline, fill, FOV text
        Plot05aFOVArea(objGraphicsFOV, objPen, bForPrintout, rectOverall, rectSensor, rectFOV, sFOVToUse, bDisplayCoax, bFOVCoaxNotRecom, sSensorDia)
        ' True in every case except coax shown with coax not recommended. In that case no bar is
        ' drawn and sVigFracTot stays 0, which is harmless because the caption then shows only the
        ' not-recommended message.
        If (Not bDisplayCoax) Or (bDisplayCoax And (Not bFOVCoaxNotRecom)) Then
            sVigFracTot = Plot05bFOVKeyDim(objGraphicsFOV, sSensorHeight, sSensorWidth, sSensorDia, sFOVToUse, sSensorWidth2, sSensorHeight2)
        End If

        strFormat0 = New StringFormat
    
        'Captions
        Plot06aTextCaption(objGraphicsFOV, objFont, objBrush, bForPrintout, rectPictOuter, rectPictMid, nDisplayConfigTypeZoom, bDisplayCoax, strFormat0, bTextOverDrg)
        'Amount of vignetting text
        Plot06bTextVig(objGraphicsFOV, objFontSmall, objBrush, bForPrintout, rectPictOuter, rectPictMid, rectOverall, sSensorHeight, sSensorWidth, sSensorDia, _
            sFOVToUse, bDisplayCoax, bFOVCoaxNotRecom, sVigFracTot, strFormat0, bTextOverDrg)
        strFormat0.Dispose()

        ' Buttons are screen-only; printouts carry no clickable controls.
        If Not bForPrintout Then
            Plot07CoaxZoomTypeDrawButtons(objGraphicsFOV, objFontSmall, objPen, objBrush, rectPictMid, rectOverall, nDisplayConfigTypeZoom, bDisplayCoax)
        End If
    End Sub

    Private Function Plot02aRectOuter(ByVal picDrawing As PictureBox) As Rectangle
        With picDrawing
            Return New Rectangle(0, 0, .Width - 0, .Height - 0)
        End With
    End Function
    Private Function Plot02bRectMid(ByVal picDrawing As PictureBox) As Rectangle
        With picDrawing
            ' Insets the drawing area by 6 pixels on each side, so a 300x200 control gives
            ' (6,6,288,188).
            Return New Rectangle(6, 6, .Width - 12, .Height - 12)
        End With
    End Function

    ''' <summary>
    ''' The top gap is a quarter of a text line. The bottom gap is one line less 2 pixels when the
    ''' text is superposed, or two lines less 2 otherwise. For example, with a line height of 12 and
    ''' superposed text, top=3 and bottom=10, so a 188-pixel middle height leaves 175.
    ''' </summary>
    Private Function Plot02cRectInner(ByVal sizeOfString As SizeF, ByVal rectPictOuter As Rectangle, ByVal bForPrintout As Boolean, ByVal bTextOverDrg As Boolean) As Rectangle
        Dim nGapRectTopTMP As Integer
        Dim nGapRectBottomTMP As Integer
        Dim nGapRectLeftTMP As Integer
        nGapRectTopTMP = sizeOfString.Height * 0.25
        nGapRectLeftTMP = 0

        If bTextOverDrg Then
            'Text superposed
            nGapRectBottomTMP = CInt(sizeOfString.Height - 2)
        Else
            If bForPrintout Then
                nGapRectBottomTMP = CInt(2 * sizeOfString.Height - 2)
            Else
                nGapRectBottomTMP = CInt(2 * sizeOfString.Height - 2)
            End If
        End If
        Return New Rectangle(rectPictOuter.Left + nGapRectLeftTMP, rectPictOuter.Top + nGapRectTopTMP, rectPictOuter.Width - nGapRectLeftTMP, rectPictOuter.Height - nGapRectBottomTMP - nGapRectTopTMP)
    End Function

    ''' <summary>
    ''' Gets sensor height, width and diagonal plus the coax and non-coax field diameters. It then
    ''' picks the diameter for the current mode and fits the larger of the sensor and the field into
    ''' rectPictInner with equal pixels per unit on both axes, so the field circle is not distorted.
    ''' Results go to the module scale limits and to tDrawScales.
    ''' </summary>
    Private Sub Plot03SetupScales(ByVal tLensTypesNums As VignetFOVData_MivanexLensTypesNums, ByVal nBranch As Integer, ByVal nDisplayConfigTypeZoom As SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_ZOOM, ByVal bDisplayCoax As Boolean, ByRef sFOVToUse As Single, ByRef sSensorHeight As Single, ByRef sSensorWidth As Single, ByRef sSensorDia As Single, ByRef bFOVCoaxNotRecom As Boolean, ByRef sMaxFOV_X As Single, ByVal sMaxFOV_Y As Single, ByVal rectPictInner As Rectangle, ByRef tDrawScales As DrawScales)
        Dim sFOVCoax As Single
        Dim sFOVNonCoax As Single
        Dim sScaleXX As Single
        Dim sScaleYY As Single
        Dim sMaxFOV_XTMP As Single
        Dim sMaxFOV_YTMP As Single
        Dim szCoaxRecomPrec As String = ""

        SystemMivanex.getFOVData(tLensTypesNums, nBranch, nDisplayConfigTypeZoom, sSensorHeight, sSensorWidth, sSensorDia, sFOVNonCoax, sFOVCoax, szCoaxRecomPrec)
        ' Only the exact text "NR" marks coax as not recommended; any other value leaves the flag
        ' as the caller set it.
        If szCoaxRecomPrec = "NR" Then bFOVCoaxNotRecom = True
        If Not bDisplayCoax Then
            sFOVToUse = sFOVNonCoax
        Else
            sFOVToUse = sFOVCoax
        End If
        ' Half-extents around the centre, since sensor and circle are both centred on the origin.
        sMaxFOV_X = 0.5 * Math.Max(sSensorWidth, sFOVToUse)
        sMaxFOV_Y = 0.5 * Math.Max(sSensorHeight, sFOVToUse)
        sScaleXX = sMaxFOV_X / (rectPictInner.Width * 0.5)
        sScaleYY = sMaxFOV_Y / (rectPictInner.Height * 0.5)
        ' The axis needing more units per pixel limits the fit, and the other axis is widened to
        ' the rectangle's aspect. For example, with width 8, height 6 and field 9 in a 200x150
        ' box, the half-extents are 4.5 each and the scales 0.045 vs 0.06. The else branch runs,
        ' giving x limits of ±6 and y limits of ±4.5, so both factors are 200/12 = 150/9 ≈ 16.7 px
        ' per unit.
        If sScaleXX > sScaleYY Then
            sMaxFOV_YTMP = sMaxFOV_X * rectPictInner.Height / rectPictInner.Width
            PlotScaleLimSetAll(-sMaxFOV_X, +sMaxFOV_X, -sMaxFOV_YTMP, +sMaxFOV_YTMP)     'x limited
        Else
            sMaxFOV_XTMP = sMaxFOV_Y * rectPictInner.Width / rectPictInner.Height
            PlotScaleLimSetAll(-sMaxFOV_XTMP, +sMaxFOV_XTMP, -sMaxFOV_Y, +sMaxFOV_Y)
        End If
        ' The Y offset is the bottom edge because object Y grows upward while pixel Y grows
        ' downward; cnvY subtracts.
        tDrawScales.nOffsetXX = rectPictInner.Left
        tDrawScales.nOffsetYY = rectPictInner.Bottom
        tDrawScales.sSFXX = CSng(rectPictInner.Width / (PlotScaleLim(PlotOptions.PO_X_MAX) - PlotScaleLim(PlotOptions.PO_X_MIN)))
        tDrawScales.sSFYY = CSng(rectPictInner.Height / (PlotScaleLim(PlotOptions.PO_Y_MAX) - PlotScaleLim(PlotOptions.PO_Y_MIN)))
    End Sub

    ''' <summary>
    ''' Returns the sensor's pixel rectangle centred on the origin. The top-left corner comes from
    ''' (-w/2, +h/2) because cnvY flips the axis. With the 16.7 px/unit example above and a 10-pixel
    ''' left edge, an 8-wide sensor gives x≈43 and width≈133. It also returns the half sizes for
    ''' Plot05bFOVKeyDim.
    ''' </summary>
    Private Function Plot04aRectSensorFOV(ByVal sSensorHeight As Single, ByVal sSensorWidth As Single, ByRef sSensorHeight2 As Single, ByRef sSensorWidth2 As Single) As Rectangle
        Dim nHeight As Integer
        Dim nWidth As Integer
        Dim nY1 As Integer
        Dim nX1 As Integer
        sSensorWidth2 = 0.5 * sSensorWidth
        sSensorHeight2 = 0.5 * sSensorHeight
        nX1 = cnvX(-sSensorWidth2)
        nY1 = cnvY(+sSensorHeight2)
        nWidth = Math.Abs(cnvX(+sSensorWidth2) - cnvX(-sSensorWidth2))
        nHeight = Math.Abs(cnvY(-sSensorHeight2) - cnvY(+sSensorHeight2))
        Return New Rectangle(nX1, nY1, nWidth, nHeight)
    End Function

    ''' <summary>
    ''' Returns the square bounding the field circle of diameter sFOVToUse, centred on the origin,
    ''' and passes back the radius in sFOVToUse2.
    ''' </summary>
    Private Function Plot04bRectMAXFOVCircle(ByVal sFOVToUse As Single, ByRef sFOVToUse2 As Single) As Rectangle
        Dim nHeight As Integer
        Dim nWidth As Integer
        Dim nY1 As Integer
        Dim nX1 As Integer
        sFOVToUse2 = 0.5 * sFOVToUse
        nX1 = cnvX(-sFOVToUse2)
        nY1 = cnvY(+sFOVToUse2)
        nWidth = Math.Abs(cnvX(+sFOVToUse2) - cnvX(-sFOVToUse2))
        nHeight = Math.Abs(cnvY(-sFOVToUse2) - cnvY(+sFOVToUse2))
        Return New Rectangle(nX1, nY1, nWidth, nHeight)
    End Function

    ''' <summary>
    ''' Paints the background over the inner rectangle: a light hatch on screen, solid green on
    ''' paper. If the field diameter exceeds the sensor diagonal, every corner lies inside the
    ''' circle, so the sensor is drawn plain white. Otherwise the sensor is tinted, salmon without
    ''' coax or peach with it, and the circle is repainted white clipped to the sensor, so only the
    ''' parts outside the circle keep the tint. When coax is shown but not recommended, only the
    ''' background is drawn.
    ''' </summary>
    Private Sub Plot05aFOVArea(ByVal objGraphicsFOV As Graphics, ByVal objPen As Pen, ByVal bForPrintout As Boolean, ByVal rectPictInner As Rectangle, ByVal rectSensor As Rectangle, ByVal rectCirc As Rectangle, ByVal sFOVToUse As Single, ByVal bDisplayCoax As Boolean, ByVal bFOVCoaxNotRecom As Boolean, ByVal sSensorDia As Single)
        Dim colorCoaxNotReco As Color
        Dim brushCircle As SolidBrush
        Dim brushHatch As HatchBrush
        Dim penCircle As Pen
        Dim brushGap As SolidBrush
        Dim brushGapHatch As HatchBrush
        If Not bForPrintout Then
            brushGapHatch = New HatchBrush(System.Drawing.Drawing2D.HatchStyle.BackwardDiagonal, Color.FromArgb(25, 0, 0, 0), Color.FromArgb(255, 255, 255, 255))
            objGraphicsFOV.FillRectangle(brushGapHatch, rectPictInner)
            brushGapHatch.Dispose()
        Else
            brushGap = New SolidBrush(SystemMivanexConfiguration.MIVANEX_GREEN_LITE)
            objGraphicsFOV.FillRectangle(brushGap, rectPictInner)
            brushGap.Dispose()
        End If
        brushCircle = New SolidBrush(SystemMivanexConfiguration.MIVANEX_BLUE_LITE)
        penCircle = New Pen(Color.DarkGray, 2)

        If sFOVToUse > sSensorDia Then
            objGraphicsFOV.FillEllipse(brushCircle, rectCirc)
            objGraphicsFOV.DrawEllipse(penCircle, rectCirc)
            objGraphicsFOV.FillRectangle(Brushes.White, rectSensor)
            objGraphicsFOV.DrawRectangle(objPen, rectSensor)
        Else
            If (Not bDisplayCoax) Then
                colorCoaxNotReco = Color.Salmon
            Else
                colorCoaxNotReco = Color.PeachPuff
            End If
            brushHatch = New HatchBrush(System.Drawing.Drawing2D.HatchStyle.DiagonalCross, Color.FromArgb(50, 0, 0, 0), colorCoaxNotReco)

            If (Not bDisplayCoax) Or (bDisplayCoax And (Not bFOVCoaxNotRecom)) Then
                objGraphicsFOV.FillEllipse(brushCircle, rectCirc)
                If (Not bDisplayCoax) Then
                    objGraphicsFOV.FillRectangle(Brushes.Salmon, rectSensor)
                Else
                    objGraphicsFOV.FillRectangle(Brushes.PeachPuff, rectSensor)
                End If
                ' The clip limits the white fill to the sensor, so the circle outside it keeps its
                ' blue fill; ResetClip must follow before the outlines are drawn.
                objGraphicsFOV.SetClip(rectSensor)
                objGraphicsFOV.FillEllipse(Brushes.White, rectCirc)
                objGraphicsFOV.ResetClip()
                objGraphicsFOV.DrawEllipse(penCircle, rectCirc)
                objGraphicsFOV.DrawRectangle(objPen, rectSensor)
            End If
            brushHatch.Dispose()
        End If
        brushCircle.Dispose()
        penCircle.Dispose()

    End Sub

    ''' <summary>
    ''' Draws a bar from the centre along the dimension being checked: to the top-right corner for
    ''' the diagonal, to the right edge midpoint for width, or to the top edge midpoint for height.
    ''' The bar is red and the method returns field/dimension when that dimension exceeds the field;
    ''' otherwise the bar is green and the return is 0. For example, a diagonal of 10 with a field
    ''' of 8 returns 0.8.
    ''' </summary>
    Private Function Plot05bFOVKeyDim(ByVal objGraphicsFOV As Graphics, ByVal sSensorHeight As Single, ByVal sSensorWidth As Single, ByVal sSensorDia As Single, ByVal sFOVToUse As Single, ByVal sSensorWidth2 As Single, ByVal sSensorHeight2 As Single) As Single
        Dim colorBar As Color = Color.Green
        Dim eLen As SpecObjSizeDim
        Dim penVignet As Pen
        Dim nYPos As Single
        Dim nXPos As Single
        Dim sVigFracVal As Single = 0.0

        nXPos = cnvX(sSensorWidth2)
        nYPos = cnvY(sSensorHeight2)

        eLen = SystemMivanex.ObjSizeDimTypeGet
        ' A line-scan image spec always checks width, whatever dimension type is set.
        If ReqsGetSpecImgIsLineScan() Then eLen = SpecObjSizeDim.enSOS_width
        Select Case eLen
            Case SpecObjSizeDim.enSOS_dia
                If sSensorDia > sFOVToUse Then
                    colorBar = Color.Red
                    sVigFracVal = sFOVToUse / sSensorDia
                End If
            Case SpecObjSizeDim.enSOS_width
                nYPos = cnvY(0)
                If sSensorWidth > sFOVToUse Then
                    colorBar = Color.Red
                    sVigFracVal = sFOVToUse / sSensorWidth
                End If
            Case Else
                nXPos = cnvX(0)
                If sSensorHeight > sFOVToUse Then
                    colorBar = Color.Red
                    sVigFracVal = sFOVToUse / sSensorHeight
                End If
        End Select

        penVignet = New Pen(colorBar, 4)
        objGraphicsFOV.DrawLine(penVignet, cnvX(0), cnvY(0), nXPos, nYPos)
        penVignet.Dispose()
        Return sVigFracVal
    End Function

    ''' <summary>
    ''' Builds the title from the zoom type, with any value other than FIXED or ZOOM7 labelled
    ''' 12.5:1. With coax it becomes, for example, "COAX FOV - Fixed mag". The title is drawn
    ''' centred along the top of rectPictOuter, using the shared StringFormat that Plot01Draw
    ''' creates and later disposes.
    ''' </summary>
    Private Sub Plot06aTextCaption(ByVal objGraphicsFOV As Graphics, ByVal objFont As Font, ByVal objBrush As Brush, ByVal bForPrintout As Boolean, ByVal rectPictOuter As Rectangle, ByVal rectPictMid As Rectangle, ByVal nDisplayConfigTypeZoom As SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_ZOOM, ByVal bDisplayCoax As Boolean, ByRef stringFormat As StringFormat, ByVal bTextOverDrg As Boolean)
        Dim nLeft As Single
        Dim nTextTop As Single
        Dim szHC As String
        Dim rfSizeD As SizeF
        Dim sizeOfStringTMP As SizeF

        nLeft = rectPictMid.Left
        nTextTop = rectPictMid.Top



        'Text caption

        stringFormat.LineAlignment = StringAlignment.Near
        stringFormat.Alignment = StringAlignment.Center
        Select Case nDisplayConfigTypeZoom
            Case SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_ZOOM.FIXED
                szHC = "FOV - Fixed mag"
            Case SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_ZOOM.ZOOM7
                szHC = "FOV - zoom 7:1 [lo]"
            Case Else
                szHC = "FOV - zoom 12.5:1 [lo]"
        End Select
        If bDisplayCoax Then
            szHC = szHC.Replace("FOV", "COAX FOV")
        End If
        rfSizeD = objGraphicsFOV.MeasureString(szHC, objFont)
        sizeOfStringTMP = objGraphicsFOV.MeasureString(szHC, objFont)
        nTextTop += 0
        If Not bForPrintout Then
            nLeft = rectPictMid.Left + 0
        Else
            nLeft = rectPictMid.Left + rectPictMid.Width - rfSizeD.Width
        End If
        nTextTop = rectPictMid.Top - rfSizeD.Height / 2
        PrintData.PrintTextThenBackground(objGraphicsFOV, objFont, szHC, rectPictOuter, stringFormat, True, False)
        stringFormat.LineAlignment = StringAlignment.Near
    End Sub

    ''' <summary>
    ''' Writes the vignetting summary centred just above the inner rectangle's bottom, over the
    ''' drawing. For example, a diagonal of 10 with a field of 8 on screen gives "Sensor FOV
    ''' Diagonal is 20% vignetted", a line break, then "[Object space 10.0mm cf 8.0mm]". On paper
    ''' the bracketed part stays on the same line.
    ''' </summary>
    Private Sub Plot06bTextVig(ByVal objGraphicsFOV As Graphics, ByVal objFontSmall As Font, ByVal objBrush As Brush, ByVal bForPrintout As Boolean, ByVal rectPictOuter As Rectangle, ByVal rectPictMid As Rectangle, ByVal rectPictInner As Rectangle, ByVal sSensorHeight As Single, ByVal sSensorWidth As Single, ByVal sSensorDia As Single, ByVal sFOVToUse As Single, ByVal bDisplayCoax As Boolean, ByVal bFOVCoaxNotRecom As Boolean, ByVal sVigFrac As Single, ByRef stringFormat As StringFormat, ByVal bTextOverDrg As Boolean)
        Dim nLeft As Single
        Dim nBottom As Single
        Dim szSpacVig As String
        Dim rectText As Rectangle
        Dim sizeOfString As SizeF

        'Text fraction vignetting
        nLeft = rectPictInner.Left + 0
        nBottom = rectPictInner.Bottom + 2
        Dim szUnit As String
        Dim szResultText As String = ""
        Dim szCoax As String = ""
        Dim szDim As String = ""
        If Not bForPrintout Then
            szUnit = vbCrLf & "[Object space "
        Else
            szUnit = " ["
        End If

        szSpacVig = Plot06Format(sFOVToUse, "mm]")

        If bDisplayCoax Then szCoax = " Coax"
        ' When coax is shown but not recommended, this message replaces the whole summary, and
        ' sVigFrac is ignored.
        If bDisplayCoax And bFOVCoaxNotRecom Then
            szResultText = "Coax illumination not recommended"
        Else
            Dim eLen As SpecObjSizeDim = SystemMivanex.ObjSizeDimTypeGet
            If ReqsGetSpecImgIsLineScan() Then eLen = SpecObjSizeDim.enSOS_width
            Select Case eLen
                Case SpecObjSizeDim.enSOS_dia
                    If Not bForPrintout Then
                        szResultText = "Sensor FOV Diagonal "
                    Else
                        szResultText = "Sensor FOV diag "
                    End If
                    ' The diagonal case tests the returned fraction, while the width and height
                    ' cases compare the sizes directly. Either way, a dimension larger than the
                    ' field yields the vignetted wording.
                    If sVigFrac > 0 Then
                        ' The % format multiplies by 100, so 1 - 0.8 prints as "20% vignetted".
                        szResultText &= "is " & Format(1 - sVigFrac, "0% vignetted") & szCoax
                    Else
                        szResultText &= " is unvignetted"
                    End If
                    szDim = Plot06Format(sSensorDia, "mm")
                    szResultText &= szUnit & Format(sSensorDia, szDim) & " cf " & Format(sFOVToUse, szSpacVig)

                Case SpecObjSizeDim.enSOS_width
                    szResultText = "Sensor FOV width "
                    If sSensorWidth > sFOVToUse Then
                        szResultText &= "is " & Format(1 - sVigFrac, "0% vignetted") & szCoax
                    Else
                        szResultText &= " is unvignetted"
                    End If
                    szDim = Plot06Format(sSensorWidth, "mm")
                    szResultText &= szUnit & Format(sSensorWidth, szDim) & " cf " & Format(sFOVToUse, szSpacVig)
                Case Else
                    szResultText = "Sensor FOV height "
                    If sSensorHeight > sFOVToUse Then
                        szResultText &= "is " & Format(1 - sVigFrac, "0% vignetted") & szCoax
                    Else
                        szResultText &= " is unvignetted"
                    End If
                    szDim = Plot06Format(sSensorHeight, "mm")
                    szResultText &= szUnit & Format(sSensorHeight, szDim) & " cf " & Format(sFOVToUse, szSpacVig)
            End Select
        End If
        sizeOfString = objGraphicsFOV.MeasureString("aa", objFontSmall)

        stringFormat.Alignment = StringAlignment.Center
        If bTextOverDrg Then
            'Text superposed
            rectText = New Rectangle(rectPictOuter.Left, CInt(rectPictInner.Bottom - sizeOfString.Height * 0.8) _
                , rectPictOuter.Width, CInt(sizeOfString.Height))
        Else
            rectText = New Rectangle(rectPictOuter.Left, CInt(rectPictInner.Bottom - sizeOfString.Height * 0.5) _
                , rectPictOuter.Width, rectPictOuter.Bottom - rectPictInner.Bottom)
        End If
        PrintData.PrintTextThenBackground(objGraphicsFOV, objFontSmall, szResultText, rectText, stringFormat, False, False)

    End Sub

    ''' <summary>
    ''' Chooses decimal places by magnitude and appends szPostFix: 150 gives "0" (prints 150), 12.34
    ''' gives "0.0" (12.3), and 0.456 gives "0.00" (0.46). The result is a format pattern, not the
    ''' formatted value.
    ''' </summary>
    Private Function Plot06Format(ByVal sVal As Single, ByVal szPostFix As String) As String
        Select Case sVal
            Case Is >= 100
                Return "0" & szPostFix
            Case Is >= 1
                Return "0.0" & szPostFix
            Case Else
                Return "0.00" & szPostFix
        End Select
    End Function

    Private Sub Plot06cTextCircleMaxAp(ByVal objGraphicsFOV As Graphics, ByVal objFont As Font, ByVal objBrush As Brush, ByRef stringFormat As StringFormat, ByVal rectCirc As Rectangle)
    End Sub
#End Region

#Region "FromSlugMe"

    ''' <summary>
    ''' Sets all four limits at once. cnvX, cnvY, invCnvX and invCnvY read these together with
    ''' mtDrawScales, so both must come from the same Plot03SetupScales call.
    ''' </summary>
    Private Sub PlotScaleLimSetAll(ByVal sValXMin As Single, ByVal sValXMax As Single, ByVal sValYMin As Single, ByVal sValYMax As Single)
        msScaleLims(PlotOptions.PO_X_MIN) = sValXMin
        msScaleLims(PlotOptions.PO_X_MAX) = sValXMax
        msScaleLims(PlotOptions.PO_Y_MIN) = sValYMin
        msScaleLims(PlotOptions.PO_Y_MAX) = sValYMax
    End Sub

    ''' <summary>
    ''' Object X to pixel X: with left edge 10, x minimum -6 and 16.7 px/unit, cnvX(0) = 10 + 6*16.7
    ''' ≈ 110, the centre of a 200-wide box.
    ''' </summary>
    Private Function cnvX(ByVal sX As Single) As Integer
        Return CInt(mtDrawScales.nOffsetXX + (sX - PlotScaleLim(PlotOptions.PO_X_MIN)) * mtDrawScales.sSFXX)
    End Function

    ''' <summary>
    ''' Object Y to pixel Y, measured up from the bottom edge: with bottom 160, y minimum -4.5 and
    ''' 16.7 px/unit, cnvY(0) ≈ 160 - 75 = 85.
    ''' </summary>
    Private Function cnvY(ByVal sY As Single) As Integer
        Return CInt(mtDrawScales.nOffsetYY - (sY - PlotScaleLim(PlotOptions.PO_Y_MIN)) * mtDrawScales.sSFYY)
    End Function

    ''' <summary>
    ''' Inverse of cnvX, turning a pixel column back into object units with the current scales.
    ''' </summary>
    Private Function invCnvX(ByVal nX As Integer) As Single
        Return (nX - mtDrawScales.nOffsetXX) / mtDrawScales.sSFXX + PlotScaleLim(PlotOptions.PO_X_MIN)
    End Function

    ''' <summary>
    ''' Inverse of cnvY, undoing the upward flip.
    ''' </summary>
    Private Function invCnvY(ByVal nY As Integer) As Single
        Dim res As Single = (mtDrawScales.nOffsetYY - nY) / mtDrawScales.sSFYY + PlotScaleLim(PlotOptions.PO_Y_MIN)
        Return res
    End Function

    Private Function PlotScaleLim(ByVal nScaleLim As PlotOptions) As Single
        Return msScaleLims(nScaleLim)
    End Function

    Private Sub PlotScaleLimSet(ByVal nScaleLim As PlotOptions, ByVal sVal As Single)
        msScaleLims(nScaleLim) = sVal
    End Sub

    Private Function PlotCoaxZoomTypeButtonRect(ByVal nScaleLim As PlotButtons) As Rectangle
        Return mrectCoaxZoomTypeButtons(nScaleLim)
    End Function

    ''' <summary>
    ''' Draws a single centred caption naming the mode, such as "Coax ZOOM 7:1", 5 pixels below a
    ''' point one text height above the middle rectangle's bottom.
    ''' </summary>
    Private Sub Plot07CoaxZoomTypeDrawPrintout(ByVal objGraphicsFOV As Graphics, ByVal objFontSmall As Font, ByVal objPen As Pen, ByVal objBrush As Brush, ByVal rectPictMid As Rectangle, ByVal rectPictInner As Rectangle, ByVal nDisplayConfigTypeZoom As SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_ZOOM, ByVal bDisplayCoax As Boolean)
        Dim x As Single
        Dim xmid As Single
        Dim sizeOfString As SizeF
        Dim y As Single
        Dim sLeft As Single
        Dim stringFormat As StringFormat
        Dim szCAndZ As String
        szCAndZ = PlotCoaxZoomTypeTextPrintout(nDisplayConfigTypeZoom, bDisplayCoax)
        sizeOfString = objGraphicsFOV.MeasureString(szCAndZ, objFontSmall)
        stringFormat = New StringFormat
        stringFormat.Alignment = StringAlignment.Center
        stringFormat.LineAlignment = StringAlignment.Center

        sLeft = rectPictMid.Left
        y = rectPictMid.Bottom - sizeOfString.Height - -5
        x = y
        xmid = CSng(sLeft + rectPictMid.Width / 2)
        objGraphicsFOV.DrawString(szCAndZ, objFontSmall, objBrush, xmid, y, stringFormat)
    End Sub

    ''' <summary>
    ''' The "Coax " prefix is added before the zoom name; any zoom value other than FIXED or ZOOM7
    ''' reads as 12.5:1.
    ''' </summary>
    Private Function PlotCoaxZoomTypeTextPrintout(ByVal nDisplayConfigTypeZoom As SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_ZOOM, ByVal bDisplayCoax As Boolean) As String
        Dim sz As String = ""
        If bDisplayCoax Then
            sz = "Coax "
        End If
        Select Case nDisplayConfigTypeZoom
            Case SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_ZOOM.FIXED
                Return sz & "FIXED"
            Case SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_ZOOM.ZOOM7
                Return sz & "ZOOM 7:1"
            Case Else
                Return sz & "ZOOM 12.5:1"
        End Select
    End Function

    ''' <summary>
    ''' The selected state is marked with a tick for coax or a filled square for the active zoom.
    ''' Labels differ in case and padding between states, so button widths change when the selection
    ''' changes.
    ''' </summary>
    Private Function PlotCoaxZoomTypeTextButton(ByVal nButton As PlotButtons, ByVal nDisplayConfigTypeZoom As SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_ZOOM, ByVal bDisplayCoax As Boolean) As String
        Select Case nButton
            Case PlotButtons.PB_COAX
                If Not bDisplayCoax Then Return "  Coax" Else Return "✔ COAX"
            Case PlotButtons.PB_MAG_FIX
                If nDisplayConfigTypeZoom = SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_ZOOM.FIXED Then Return "■ FIXED" Else Return " Fixed"
            Case PlotButtons.PB_MAG_7
                If nDisplayConfigTypeZoom = SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_ZOOM.ZOOM7 Then Return "■ 7:1" Else Return " 7:1"
            Case PlotButtons.PB_MAG_12
                If nDisplayConfigTypeZoom = SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_ZOOM.ZOOM12 Then Return "■ 12.5:1" Else Return "  12.5:1"
            Case Else
                Return ""
        End Select
    End Function
#End Region


    ''' <summary>
    ''' Screen twin of Plot07CoaxZoomTypeDrawPrintout: instead of one caption, a row of four buttons
    ''' (coax, fixed, 7:1, 12.5:1) centred under the plot. Their rectangles are kept for
    ''' PlotHitCheckButtons, which ignores clicks inside rectPictInner, so the row starts just
    ''' below it.
    ''' </summary>
    Private Sub Plot07CoaxZoomTypeDrawButtons(ByVal objGraphicsFOV As Graphics, ByVal objFontSmall As Font, ByVal objPen As Pen, ByVal objBrush As Brush, ByVal rectPictMid As Rectangle, ByVal rectPictInner As Rectangle, ByVal nDisplayConfigTypeZoom As SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_ZOOM, ByVal bDisplayCoax As Boolean)
        Const BUTTON_GAP As Single = 3
        Dim x As Single
        Dim xmid As Single
        Dim sizeOfString As SizeF
        Dim y As Single
        Dim sLeft As Single
        Dim stringFormat As StringFormat
        Dim szButton(PlotButtons.PB_MAG_12) As String
        Dim sWidth(PlotButtons.PB_MAG_12) As Single
        Dim sWidthAll As Single
        Dim nButton As PlotButtons

        stringFormat = New StringFormat
        stringFormat.Alignment = StringAlignment.Center
        stringFormat.LineAlignment = StringAlignment.Center

        'Button texts and widths; the row is as wide as the buttons and the gaps between them
        sWidthAll = -BUTTON_GAP
        For nButton = PlotButtons.PB_COAX To PlotButtons.PB_MAG_12
            szButton(nButton) = PlotCoaxZoomTypeTextButton(nButton, nDisplayConfigTypeZoom, bDisplayCoax)
            sizeOfString = objGraphicsFOV.MeasureString(szButton(nButton), objFontSmall)
            sWidth(nButton) = sizeOfString.Width + BUTTON_GAP
            sWidthAll += sWidth(nButton) + BUTTON_GAP
        Next

        sLeft = rectPictMid.Left
        y = rectPictInner.Bottom + 1
        xmid = CSng(sLeft + rectPictMid.Width / 2)
        x = xmid - sWidthAll / 2
        For nButton = PlotButtons.PB_COAX To PlotButtons.PB_MAG_12
            ' The rectangle is stored before drawing, so PlotHitCheckButtons tests exactly what is
            ' shown. The height comes from the last measured label, and all labels use the same
            ' font.
            mrectCoaxZoomTypeButtons(nButton) = New Rectangle(CInt(x), CInt(y), CInt(sWidth(nButton)), CInt(sizeOfString.Height))
            objGraphicsFOV.FillRectangle(Brushes.White, PlotCoaxZoomTypeButtonRect(nButton))
            objGraphicsFOV.DrawRectangle(objPen, PlotCoaxZoomTypeButtonRect(nButton))
            objGraphicsFOV.DrawString(szButton(nButton), objFontSmall, objBrush, PlotCoaxZoomTypeButtonRect(nButton), stringFormat)
            x += sWidth(nButton) + BUTTON_GAP
        Next
        stringFormat.Dispose()
    End Sub

End Module
