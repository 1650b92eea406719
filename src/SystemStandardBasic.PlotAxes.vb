' Formats the current key parameters for a results list and two labels, copies standard lens key
' parameters into the Requirements specs, and draws three stacked log-scale plots onto a fresh
' bitmap that then replaces the picture box image. PlotDimsResDists is the drawing entry: it
' builds the fonts, pen, bitmap and graphics, runs Plot01Draw, swaps the image in and disposes
' what it created. Plot01Draw first lays out rectangles and draw scales into the shared
' mtPlotData, and every later drawing step reads them back through cnvX and cnvY. So layout must
' run before any drawing in each pass. The axis step draws captions, key parameter squares, log
' ticks, and the lens size ranges that appear when the lens dialog is shown.
Option Strict Off
Option Explicit On

Imports System.Math
Imports VB = Microsoft.VisualBasic

Partial Module SystemStandardBasic

#Region "Systems Standard - Basic - Cameras and Lenses"
    '******************************************************************************
    '  FUNCTION:       Systems Standard - Basic - Cameras and Lenses

    '  DESCRIPTION:

    '  PARAMETERS:     Name            I/O     Description
    '                  none

    '  RETURNS:        none

    '  HISTORY:        Date

    '   Name/Date      Dec 22, 2010
    '  Description     
    '******************************************************************************

    'Constants for sensors and cameras in select listbox
    'Constants for standard lenses in select listbox

    Private Const TICK_SF_MAJOR As Single = 0.6
    ''' <summary>
    ''' Factors on an axis's X limits that set how far its tick lines reach, so major ticks are
    ''' twice as long as minor ones: on a LEFT axis running 0 to 1 a major tick spans 0 to 0.6 and a
    ''' minor one 0 to 0.3; on a MID axis running -1 to 1 a major tick spans -0.6 to 0.6.
    ''' TICK_SF_MAJOR is also the diameter-to-height factor in SpecSetSensorDim, so changing it
    ''' changes sensor sizes as well.
    ''' </summary>
    Private Const TICK_SF_MINOR As Single = 0.3

    ''' <summary>
    ''' Rebuilds the list from mtKeyParamVals. Each row is a label padded to 25 characters, a tab,
    ''' then the value, and rows of a single space separate the groups. The two lp/mm strings also
    ''' go to the labels, so the list and the labels show identical text.
    ''' </summary>
    Public Sub BLS_SysResList(ByVal lstBox As System.Windows.Forms.ListBox, ByVal lblKeyParamResObj_value As Label, ByVal lblKeyParamResSensor_value As Label)
        Dim sRes As String
        Dim sResLPObject As String
        Dim sResLPSensor As String

        ' Formatted once and reused for both the list rows and the labels.
        sResLPObject = FormatLP_mm(mtKeyParamVals.sResObjLpMM)
        sResLPSensor = FormatLP_mm(mtKeyParamVals.sResSensorLpMM)
        With lstBox.Items
            .Clear()
            .Add(lineLen("Object size:    ", Format(mtKeyParamVals.sDimObj, "0.0# mm"), 25))
            .Add(lineLen("Sensor size: ", Format(mtKeyParamVals.sDimSensor, "0.0# mm"), 25))
            .Add(" ")
            ' The magnitude is negated before formatting, and FormatMag keeps a leading minus, so
            ' 0.5 is shown as -0.50x.
            .Add(lineLen("Magnification: ", FormatMag(-mtKeyParamVals.sMagAbs, "x"), 25))
            .Add(" ")
            .Add(lineLen("Object min feature: ", Format(mtKeyParamVals.sResObjUM, "0.0# um"), 25))
            .Add(lineLen("Object resolution: ", sResLPObject, 25))
            .Add(lineLen("Sensor resolution: ", sResLPSensor, 25))
            .Add(lineLen("Sensor pixel size: ", Format(mtKeyParamVals.sResSensorUM, "0.0# um"), 25))
            .Add(" ")
            .Add(lineLen("FWD: ", Format(mtKeyParamVals.sDistFWD, "0.0 mm"), 25))
            .Add(lineLen("EFL: ", Format(mtKeyParamVals.sDistEFL, "0.0 mm"), 25))
        End With
        ' The labels are set after the list, from the same strings.
        lblKeyParamResObj_value.Text = sResLPObject
        lblKeyParamResSensor_value.Text = sResLPSensor

    End Sub

    ''' <summary>
    ''' Chooses the number of decimals by magnitude and always shows the absolute value, so the sign
    ''' is dropped. For example, 250 gives "250 lp/mm", 45.67 gives "45.7 lp/mm", 3.456 gives "3.46
    ''' lp/mm", 0.5 gives "0.50 lp/mm" and 0.05 gives "0.050 lp/mm".
    ''' </summary>
    Private Function FormatLP_mm(ByVal sResLpmm As Single) As String
        Dim sResLpmmAbs As Single
        Dim szFactorString1 As String
        Dim szFactorString2 As String
        Dim szFormatted As String = ""

        szFactorString2 = " lp/mm"
        sResLpmmAbs = Math.Abs(sResLpmm)
        ' The cases are tested top to bottom and the first match wins. The bounds are strict, so
        ' exactly 100 takes the "0.0" format and shows as "100.0", and 0 falls to the last case.
        Select Case sResLpmmAbs
            Case Is > 100
                szFormatted = Format(sResLpmmAbs, "0")
            Case Is > 10
                szFormatted = Format(sResLpmmAbs, "0.0")
            Case Is > 1
                szFormatted = Format(sResLpmmAbs, "0.0#")
            Case Is > 0.1F
                szFormatted = Format(sResLpmmAbs, "0.00#")
            Case Else
                szFormatted = Format(sResLpmmAbs, "0.000#")
        End Select
        FormatLP_mm = szFormatted & szFactorString2
        Return FormatLP_mm
    End Function

    ''' <summary>
    ''' Uses the same magnitude-to-decimals rule as FormatLP_mm, but keeps the sign and appends
    ''' szExt. For example, -12.34 with "x" gives "-12.3x". It is also used to build the bracketed
    ''' key value labels on the plots.
    ''' </summary>
    Private Function FormatMag(ByVal sMag As Single, ByVal szExt As String) As String
        Dim sMagAbs As Single
        Dim szMag As String
        Dim szFormatted As String = ""

        sMagAbs = System.Math.Abs(sMag)
        Select Case sMagAbs
            Case Is > 100
                szMag = Format(sMagAbs, "0")
            Case Is > 10
                szMag = Format(sMagAbs, "0.0")
            Case Is > 1
                szMag = Format(sMagAbs, "0.0#")
            Case Is > 0.1F
                szMag = Format(sMagAbs, "0.00#")
            Case Else
                szMag = Format(sMagAbs, "0.000#")
        End Select

        ' Only negative values get a sign; zero prints as "0.000" followed by the extension.
        If sMag < 0 Then szFormatted = "-"
        FormatMag = szFormatted & szMag & szExt

    End Function

    ''' <summary>
    ''' PadRight only lengthens the text, so a label longer than nLen is not cut, and its value
    ''' column then starts after the tab further right.
    ''' </summary>
    Private Function lineLen(ByVal szIn As String, ByVal szIn2 As String, ByVal nLen As Integer) As String
        Dim szLine As String

        szLine = szIn.PadRight(nLen) & vbTab & szIn2
        lineLen = szLine
        Return lineLen
    End Function


    ''' <summary>
    ''' Pushes the standard lens key parameters into Requirements in a fixed order: the conjugate
    ''' type, then its FWD value; the object type, then the negated magnification, then which object
    ''' dimension it refers to. The sensor specs are touched only when the key parameters override
    ''' the sensor data.
    ''' </summary>
    Public Sub BLS_SetSpecsForStandardLenses()
        Dim iComboT As Short
        Dim sVal As Single
        Dim bVal As Boolean

        '-Define (set) specs
        iComboT = 0 'New camera distance
        ' The type is set before its value, so the value is read against the new type.
        Call Requirements.ReqsSetSpecCongType(iComboT)
        Call Requirements.ReqsSetSpecCongVal(BLS_KeyParamValDistFWD)

        iComboT = 1
        Call Requirements.ReqsSetSpecObjType(iComboT)
        ' Magnification is stored with a negative sign, matching the sign shown in the results
        ' list.
        sVal = -1 * BLS_KeyParamValMagAbs
        Call Requirements.ReqsSetSpecObjSize_Mag(sVal)
        iComboT = BLS_KeyParamObjSizeDimType
        Call Requirements.ReqsSetSpecObjSizeDim(iComboT)

        bVal = BLS_OverRideSensorData
        If bVal Then
            ' A custom sensor keeps its image size type. Otherwise any specific camera data in use
            ' is switched off first, and then the size type is reset to 0.
            If Not Requirements.IsCustomSensor() Then
                If Requirements.ReqsGetCD_UsingSpecificCameraData Then
                    Call Requirements.ReqsSetCD_ActivateCameraDataOptions(False)
                    Call Requirements.ReqsSetCD_HasSpecificCameraData(False)
                End If
                iComboT = 0
                Call Requirements.ReqsSetSpecImgSizeTypeVal(iComboT)
            End If
            ' Runs on every override, custom sensor or not: the line sensor flag and then the
            ' sensor width and height are written.
            Call Requirements.ReqsSetSpecImgSizeLineSensor(BLS_KeyParamLineSensor)
            Call SpecSetSensorDim()
        End If

        Return

    End Sub

    ''' <summary>
    ''' A line scan image is one-dimensional, so width is returned whatever object dimension the
    ''' requirements hold; otherwise the stored dimension is returned.
    ''' </summary>
    Private Function SpecGetObjSizeDimType() As ValteLixConsts.SpecObjSizeDim
        Dim enObjSizeTypeCurr As ValteLixConsts.SpecObjSizeDim
        Dim bIsLineCamera As Boolean

        bIsLineCamera = Requirements.ReqsGetSpecImgIsLineScan()

        If bIsLineCamera Then
            enObjSizeTypeCurr = ValteLixConsts.SpecObjSizeDim.enSOS_width 'Width is largest dimension for a line profile
        Else
            enObjSizeTypeCurr = Requirements.ReqsGetSpecObjSizeDim()
        End If

        Return enObjSizeTypeCurr
    End Function

    ''' <summary>
    ''' Converts the displayed sensor size to half-height form, then writes the custom image width
    ''' and height to Requirements. The 4:3 cases derive the missing side; the diameter case uses
    ''' 0.6 and 0.8, whose squares sum to 1, so the rectangle keeps the diameter and a 4:3 shape.
    ''' For a diameter of 10 this gives a height of 6 and a width of 8. Dimension types other than
    ''' the three listed change nothing.
    ''' </summary>
    Private Sub SpecSetSensorDim()
        Dim sValHH As Single
        Dim sVal As Single

        sVal = BLS_KeyParamValDimSensor
        sValHH = Calcs.CnvDispSizeToHalfHeight(sVal)
        BLS_KeyParamValDimSensor = sVal
        sVal = sValHH
        ' A line sensor gets only a width, and the object dimension is forced to width so it
        ' matches.
        If BLS_KeyParamLineSensor Then
            Call Requirements.ReqsSetSpecObjSizeDim(ValteLixConsts.SpecObjSizeDim.enSOS_width) 'Width is largest dimension for a line profile
            Call Requirements.ReqsSetSpecImgSizeCustWidth(sVal)
        Else
            Select Case BLS_KeyParamObjSizeDimType
                Case ValteLixConsts.SpecObjSizeDim.enSOS_height
                    Call Requirements.ReqsSetSpecImgSizeCustHeight(sVal)
                    ' A height of 3 gives a width of 4.
                    Call Requirements.ReqsSetSpecImgSizeCustWidth(sVal * (4.0F / 3.0F))
                Case ValteLixConsts.SpecObjSizeDim.enSOS_width
                    ' A width of 4 gives a height of 3.
                    Call Requirements.ReqsSetSpecImgSizeCustHeight(sVal / (4.0F / 3.0F))
                    Call Requirements.ReqsSetSpecImgSizeCustWidth(sVal)
                Case ValteLixConsts.SpecObjSizeDim.enSOS_dia
                    Call Requirements.ReqsSetSpecImgSizeCustHeight(sVal * TICK_SF_MAJOR)
                    Call Requirements.ReqsSetSpecImgSizeCustWidth(sVal * 0.8F)
            End Select
        End If

        Return
    End Sub

    ''' <summary>
    ''' Reads the image size back from Requirements in half-height form and converts it to display
    ''' size, the reverse of the conversion SpecSetSensorDim applies before storing.
    ''' </summary>
    Public Function GetMainFormCurrDimSensor() As Single
        Dim sVal As Single

        sVal = Requirements.GetSpecImgSize(BLS_KeyParamLineSensor, BLS_KeyParamObjSizeDimType)
        GetMainFormCurrDimSensor = Calcs.CnvHalfHeightToDispSize(sVal)

    End Function

    ''' <summary>
    ''' The object size comes from Systems in half-height form and is converted to display size; the
    ''' FWD below is returned as is.
    ''' </summary>
    Public Function GetMainFormCurrDimObject() As Single
        Dim sVal As Single

        sVal = Systems.getResTheoryObjSize()
        GetMainFormCurrDimObject = Calcs.CnvHalfHeightToDispSize(sVal)

    End Function

    Public Function GetMainFormCurrDistFWD() As Single
        Dim sVal As Single

        sVal = Systems.getResTheoryFWD()

        GetMainFormCurrDistFWD = sVal

    End Function


    ''' <summary>
    ''' Draws all three plots into a new bitmap and puts it in the picture box. tRectPlot and
    ''' tRectSensor are filled by Plot01Draw.
    ''' </summary>
    Public Sub PlotDimsResDists(ByVal picDrawing As System.Windows.Forms.PictureBox, ByRef bitmapPartsDrg As System.Drawing.Bitmap)

        '- Plotting the curves
        Dim objGraphics As System.Drawing.Graphics
        Dim objFont As System.Drawing.Font
        Dim objFontSmall As System.Drawing.Font
        Dim objPen As System.Drawing.Pen
        Dim objBrush As System.Drawing.Brush
        Dim tRectClient As System.Drawing.Rectangle
        Dim tRectPlot As System.Drawing.Rectangle
        Dim tRectSensor As System.Drawing.Rectangle
        Dim bVal As Boolean

        tRectClient = picDrawing.ClientRectangle

        ' A bitmap cannot be created with zero or negative size, so a minimised or collapsed
        ' picture box leaves the existing image untouched.
        bVal = (tRectClient.Width <= 0) Or (tRectClient.Height <= 0)
        If bVal Then
            Return
        End If

        ' Replaces bitmapPartsDrg with a new bitmap of the client size and returns the graphics
        ' bound to it.
        Plot00SetupGraphicsObjects(picDrawing, bitmapPartsDrg, objGraphics, objFont, objFontSmall, objPen, objBrush)
        Plot01Draw(picDrawing, objGraphics, objFont, objFontSmall, objPen, objBrush, tRectPlot, tRectSensor)

        ' The image is swapped in before the graphics is disposed. objBrush is the shared
        ' Brushes.Black, so it is not disposed here.
        SystemConfigDrgs.PictureImageReplace(picDrawing, bitmapPartsDrg)
        objFont.Dispose()
        objFontSmall.Dispose()
        objPen.Dispose()
        objGraphics.Dispose()

    End Sub

    ''' <summary>
    ''' Creates the drawing objects the caller must dispose: an 8-point and a 7-point font in the
    ''' drawing font family, a 1 px black solid pen with round joins, and a white bitmap of the
    ''' picture box client size with its graphics.
    ''' </summary>
    Private Sub Plot00SetupGraphicsObjects(ByVal picDrawing As System.Windows.Forms.PictureBox, ByRef bitmapPartsDrg As System.Drawing.Bitmap, _
                                           ByRef objGraphics As System.Drawing.Graphics, ByRef objFont As System.Drawing.Font, _
                                           ByRef objFontSmall As System.Drawing.Font, ByRef objPen As System.Drawing.Pen, ByRef objBrush As System.Drawing.Brush)
        Dim tRectPlot As System.Drawing.Rectangle

        objBrush = System.Drawing.Brushes.Black
        objFont = New System.Drawing.Font("Arial", 8, FontStyle.Regular)
        objFont.Dispose()
        objFont = New System.Drawing.Font(FontMV.FontForDrg(), 8, FontStyle.Regular)
        objFontSmall = New System.Drawing.Font(FontMV.FontForDrg(), 7, FontStyle.Regular)
        objPen = New System.Drawing.Pen(Color.Black, 1)
        objPen.DashStyle = Drawing2D.DashStyle.Solid
        objPen.LineJoin = Drawing2D.LineJoin.Round

        tRectPlot = picDrawing.ClientRectangle
        ' Each call allocates a new bitmap into the ByRef parameter, so the caller's variable then
        ' points at it.
        bitmapPartsDrg = New System.Drawing.Bitmap(tRectPlot.Width, tRectPlot.Height)
        objGraphics = System.Drawing.Graphics.FromImage(bitmapPartsDrg)
        objGraphics.Clear(Color.White)

        Return
    End Sub

    ''' <summary>
    ''' Measures "10000x" in the small font as the size unit for the name and marker boxes. It then
    ''' defines the sensor boxes for the dimensions and resolutions plots, places each of the
    ''' mlSensorsCameras entries, counted from 0, in them, and defines the lens marker boxes.
    ''' </summary>
    Private Sub Plot03SetupSensorLensNames(ByVal objGraphics As System.Drawing.Graphics, ByVal objFontSmall As System.Drawing.Font)
        Dim nIndexSensorCamera As Integer
        Dim tSizeOfString10000x As System.Drawing.SizeF
        Dim bVal As Boolean

        tSizeOfString10000x = objGraphics.MeasureString("10000x", objFontSmall)

        Call SensorBoxesDefine(PlotType.DIMENSIONS, tSizeOfString10000x)
        Call SensorBoxesDefine(PlotType.RESOLUTIONS, tSizeOfString10000x)
        ' One two-slot array is reused for every entry in the loop.
        Dim aszSensorCamera(1) As String
        For nIndexSensorCamera = 0 To mlSensorsCameras - 1
            Call SensorInBoxes(nIndexSensorCamera, aszSensorCamera)
        Next nIndexSensorCamera
        Call LensMarkerBoxesDefine(tSizeOfString10000x)

        Return
    End Sub

    ''' <summary>
    ''' Returns a region covering tRectPlot, built through a one-rectangle path. The caller owns the
    ''' region and must dispose it; the path is disposed once the region has been built from it.
    ''' </summary>
    Private Function Plot12LensClipPrep(ByVal tRectPlot As System.Drawing.Rectangle) As System.Drawing.Region
        Dim objGraphicsPath As System.Drawing.Drawing2D.GraphicsPath
        Dim objRegion As System.Drawing.Region


        objGraphicsPath = New System.Drawing.Drawing2D.GraphicsPath
        With objGraphicsPath
            .StartFigure()
            .AddRectangle(tRectPlot)
        End With
        objRegion = New System.Drawing.Region(objGraphicsPath)
        objGraphicsPath.Dispose()

        Plot12LensClipPrep = objRegion
    End Function

    ''' <summary>
    ''' For each plot, draws its outline and then each of the LEFT, MID and RIGHT axes; the name
    ''' strip is not drawn here. The bold font, the two highlight brushes and the string format are
    ''' made once per call and disposed at the end. The string format is shared, and each helper
    ''' sets its own alignment before use.
    ''' </summary>
    Private Sub Plot05DrawAxes(ByVal objGraphics As System.Drawing.Graphics, ByVal objFont As System.Drawing.Font, ByVal objFontSmall As System.Drawing.Font, _
                               ByVal objPen As System.Drawing.Pen, ByVal objBrush As System.Drawing.Brush)
        Dim nPlot As PlotType
        Dim nIndexPlot As Integer
        Dim nIndexPlotAxis As Integer
        Dim nAxis As AxisTypeLocation
        Dim nIndexAxis As Integer
        Dim sValTarg As Single
        Dim nAxisScaleType As AxisScaleType
        Dim tSizeOfString1000x As System.Drawing.SizeF
        Dim sizeOfStringCaption As New SizeF
        Dim objFontBold As System.Drawing.Font
        Dim objBrushPrimary As System.Drawing.Brush
        Dim objBrushSec As System.Drawing.Brush
        Dim stringFormat As New StringFormat

        stringFormat.LineAlignment = StringAlignment.Near

        ' "1000x" in the normal font is the line unit that Plot05rAxisLog uses to place the
        ' vertical key value label.
        tSizeOfString1000x = objGraphics.MeasureString("1000x", objFont)
        objFontBold = New Font(objFont.Name, objFont.Size, FontStyle.Bold)
        objBrushPrimary = New SolidBrush(SystemMivanexConfiguration.MIVANEX_GREEN)
        objBrushSec = New SolidBrush(SystemMivanexConfiguration.MIVANEX_BLUE)
        For nPlot = PlotType.DIMENSIONS To PlotType.DISTANCES
            nIndexPlot = nPlot
            '- 0007 - Iterate through plot types, key parameters, axes and tics
            objGraphics.DrawRectangle(objPen, mtPlotData(nIndexPlot).tOutlineRect)
            For nAxis = AxisTypeLocation.LEFT To AxisTypeLocation.RIGHT
                nIndexAxis = nAxis
                ' Sets nAxisScaleType and sizeOfStringCaption by reference, so it must run before
                ' the highlight square and the scale-type test that read them.
                Call Plot05DrawAxes_2Caption(objGraphics, objFont, objPen, objBrush, nPlot, nAxis, sizeOfStringCaption, stringFormat, nAxisScaleType)

                Call Plot05DrawAxes_3HiLiteKeyParamRects(objGraphics, objFont, objPen, objBrush, objBrushPrimary, objBrushSec, nPlot, nAxis, sizeOfStringCaption, stringFormat)

                ' Axes that are not LOG10 get only their caption and any highlight square.
                If nAxisScaleType = AxisScaleType.LOG10 Then
                    Call Plot05rAxisLog(objGraphics, objFont, objFontBold, objFontSmall, objPen, objBrush, nPlot, nAxis, mtPlotData(nIndexPlot).tPlotDataAxis(nIndexAxis), tSizeOfString1000x, 0)
                End If

            Next nAxis
        Next nPlot

        objFontBold.Dispose()
        objBrushPrimary.Dispose()
        objBrushSec.Dispose()
        stringFormat.Dispose()

        Return
    End Sub

    ''' <summary>
    ''' Draws the plot outline and, for each axis from LEFT to RIGHT, its outer and axis rectangles.
    ''' The nAxis argument has no effect, because the loop reuses it as its counter.
    ''' </summary>
    Private Sub Plot05DrawAxes_1OutlineAxes(ByVal objGraphics As System.Drawing.Graphics, ByVal objPen As System.Drawing.Pen, ByVal nPlot As PlotType, ByVal nAxis As AxisTypeLocation)

        Dim nIndexPlot As Integer
        Dim nIndexAxis As Integer

        nIndexPlot = nPlot
        objGraphics.DrawRectangle(objPen, mtPlotData(nIndexPlot).tOutlineRect)
        For nAxis = AxisTypeLocation.LEFT To AxisTypeLocation.RIGHT
            nIndexAxis = nAxis
            objGraphics.DrawRectangle(objPen, mtPlotData(nIndexPlot).tPlotDataAxis(nIndexAxis).tOutlineRectOuter)
            objGraphics.DrawRectangle(objPen, mtPlotData(nIndexPlot).tPlotDataAxis(nIndexAxis).tOutlineRectAxis)
        Next nAxis
        Return
    End Sub

    ''' <summary>
    ''' Draws an axis caption on the top line of the axis's outer box and returns the axis scale
    ''' type and caption size by reference. A caption narrower than the box is centred on it. A
    ''' wider one grows away from the plot middle: LEFT starts at the box's left edge, RIGHT ends at
    ''' its right edge, and MID stays centred.
    ''' </summary>
    Private Sub Plot05DrawAxes_2Caption(ByVal objGraphics As System.Drawing.Graphics, ByVal objFont As System.Drawing.Font, ByVal objPen As System.Drawing.Pen, ByVal objBrush As System.Drawing.Brush, _
                                        ByVal nPlot As PlotType, ByVal nAxis As AxisTypeLocation, ByRef sizeOfStringCaption As SizeF, ByRef stringFormat As StringFormat, ByRef nAxisScaleType As AxisScaleType)
        Dim sMargin As Single = 0
        Dim [sTop] As Single = 0
        Dim szCaption As String
        Dim nIndexPlot As Integer
        Dim nIndexAxis As Integer
        Dim bShowAxis As Boolean

        nIndexPlot = nPlot
        nIndexAxis = nAxis
        [sTop] = mtPlotData(nIndexPlot).tPlotDataAxis(nIndexAxis).tOutlineRectOuter.Top
        nAxisScaleType = mtPlotData(nIndexPlot).tPlotDataAxis(nIndexAxis).axisScaleType
        szCaption = mtPlotData(nIndexPlot).tPlotDataAxis(nIndexAxis).szCaption_Dim
        sizeOfStringCaption = objGraphics.MeasureString(szCaption, objFont)
        If sizeOfStringCaption.Width < mtPlotData(nIndexPlot).tPlotDataAxis(nIndexAxis).tOutlineRectOuter.Width Then
            stringFormat.Alignment = StringAlignment.Center
            sMargin = CType(mtPlotData(nIndexPlot).tPlotDataAxis(nIndexAxis).tOutlineRectOuter.Left + (mtPlotData(nIndexPlot).tPlotDataAxis(nIndexAxis).tOutlineRectOuter.Width / 2), Single)
        Else
            Select Case nAxis
                Case AxisTypeLocation.LEFT
                    sMargin = mtPlotData(nIndexPlot).tPlotDataAxis(nIndexAxis).tOutlineRectOuter.Left
                    stringFormat.Alignment = StringAlignment.Near
                Case AxisTypeLocation.MID
                    stringFormat.Alignment = StringAlignment.Center
                    sMargin = CType(mtPlotData(nIndexPlot).tPlotDataAxis(nIndexAxis).tOutlineRectOuter.Left + (mtPlotData(nIndexPlot).tPlotDataAxis(nIndexAxis).tOutlineRectOuter.Width / 2), Single)
                Case AxisTypeLocation.RIGHT
                    sMargin = mtPlotData(nIndexPlot).tPlotDataAxis(nIndexAxis).tOutlineRectOuter.Right
                    stringFormat.Alignment = StringAlignment.Far
            End Select
        End If

        ' Uses the same overlay test as the layout step. And and Or do not short-circuit, so both
        ' show functions are called every time.
        bShowAxis = (nPlot = PlotType.DISTANCES And BLS_ShowLenses()) Or _
                    ((nPlot <> PlotType.DISTANCES) And BLS_ShowCameraSensors())
        If bShowAxis Then
            ' With the name strip shown, the RIGHT caption ends at three quarters of its box,
            ' overriding any earlier alignment; for an outer box with Left 500 and Width 120 the
            ' text ends at x 590.
            If nAxis = AxisTypeLocation.RIGHT Then
                stringFormat.Alignment = StringAlignment.Far
                sMargin = CType(mtPlotData(nIndexPlot).tPlotDataAxis(nIndexAxis).tOutlineRectOuter.Left + (0.75 * mtPlotData(nIndexPlot).tPlotDataAxis(nIndexAxis).tOutlineRectOuter.Width), Single)
            End If
        End If
        objGraphics.DrawString(szCaption, objFont, objBrush, sMargin, [sTop], stringFormat)

        Return
    End Sub


    ''' <summary>
    ''' Marks the axis holding the plot's primary key parameter with a green "P" square. Otherwise,
    ''' if the axis holds an independent key parameter, it gets a blue "s" square. Primary wins if
    ''' both apply. The "s" square has a larger offset, so it comes out 4 px smaller.
    ''' </summary>
    Private Sub Plot05DrawAxes_3HiLiteKeyParamRects(ByVal objGraphics As System.Drawing.Graphics, ByVal objFont As System.Drawing.Font, ByVal objPen As System.Drawing.Pen, ByVal objBrush As System.Drawing.Brush, ByVal objBrushHiLitePrimary As System.Drawing.Brush, ByVal objBrushHiLiteSec As System.Drawing.Brush, _
                        ByVal nPlot As PlotType, ByVal nAxis As AxisTypeLocation, ByRef sizeOfStringCaption As SizeF, ByRef stringFormat As StringFormat)
        Dim nIndexPlot As Integer
        Dim nIndexAxis As Integer

        nIndexPlot = nPlot
        nIndexAxis = nAxis
        ' Centre alignment makes the letter centre on the x that PlotHighLightRect passes.
        stringFormat.Alignment = StringAlignment.Center
        If nAxis = BLS_KeyParamPrimary(nPlot) Then
            Call PlotHighLightRect(objGraphics, objFont, objPen, objBrush, objBrushHiLitePrimary, nAxis, _
                                   stringFormat, mtPlotData(nIndexPlot).tPlotDataAxis(nIndexAxis).tOutlineRectOuter, _
                                   mtPlotData(nIndexPlot).tPlotDataAxis(nIndexAxis).tOutlineRectAxis, sizeOfStringCaption, _
                                   15, "P")

        ElseIf BLS_KeyParamIndependant(nPlot, nAxis) Then
            Call PlotHighLightRect(objGraphics, objFont, objPen, objBrush, objBrushHiLiteSec, nAxis, _
                                   stringFormat, mtPlotData(nIndexPlot).tPlotDataAxis(nIndexAxis).tOutlineRectOuter, _
                                   mtPlotData(nIndexPlot).tPlotDataAxis(nIndexAxis).tOutlineRectAxis, sizeOfStringCaption, _
                                   17, "s")
        End If
    End Sub

    ''' <summary>
    ''' Fills a square and centres a letter in it. The side is the outer width minus the axis width,
    ''' minus twice the offset, minus 2, so a 150 px outer box, a 30 px axis column and an offset of
    ''' 15 give 88 px. LEFT squares sit offset+8 px in from the outer left edge, and every other
    ''' axis sits offset+8 px in from the outer right edge.
    ''' </summary>
    Private Sub PlotHighLightRect(ByVal objGraphics As System.Drawing.Graphics, ByVal objFont As System.Drawing.Font, ByVal objPen As System.Drawing.Pen, ByVal objBrush As System.Drawing.Brush, ByVal objBrushSolid As System.Drawing.SolidBrush, _
                    ByVal nAxis As AxisTypeLocation, ByVal stringFormat As StringFormat, ByVal tRectOuter As System.Drawing.Rectangle, ByVal tRectAxis As System.Drawing.Rectangle, ByVal sizeOfStringCaption As SizeF, _
                    ByVal nHiLightOffset As Integer, ByVal szCapt As String)
        Dim nLeft As Integer
        Dim nWidth As Integer = tRectOuter.Width - tRectAxis.Width - (2 * nHiLightOffset) - 2
        ' The square starts half a caption line below the axis column top. Option Strict Off lets
        ' the Single result round to Integer implicitly.
        Dim nTop As Integer = tRectAxis.Top + 0.5 * sizeOfStringCaption.Height
        Dim nHeight As Integer
        Dim tRect As System.Drawing.Rectangle
        Dim nCaptCenterX As Integer
        Dim nCaptCenterY As Integer

        nHeight = nWidth
        If nAxis = AxisTypeLocation.LEFT Then
            nLeft = CInt(tRectOuter.Left + nHiLightOffset + 8)
        Else '- nAxis = AxisTypeLocation.RIGHT
            nLeft = tRectOuter.Right - nWidth - nHiLightOffset - 8
        End If
        tRect = New System.Drawing.Rectangle(nLeft, nTop, nWidth, nHeight)
        objGraphics.FillRectangle(objBrushSolid, tRect)
        nCaptCenterX = CInt(tRect.Left + tRect.Width / 2)
        ' DrawString takes the top of the text, so half the text height is taken off the square's
        ' centre to centre it vertically.
        nCaptCenterY = CInt(tRect.Top + (tRect.Height / 2) - (sizeOfStringCaption.Height / 2))
        objGraphics.DrawString(szCapt, objFont, objBrush, nCaptCenterX, nCaptCenterY, stringFormat)
    End Sub

    ''' <summary>
    ''' Draws a log axis whose Y values are base-10 exponents. Each whole step from the Y minimum
    ''' gets a black major tick and a label, each decade below the top gets light gray minor ticks
    ''' at the logs of 2 to 9, and the axis line sits at X = 0. Lens ranges are added when the lens
    ''' dialog is shown, and a rotated key value label is drawn last. With Y limits of -1 to 2,
    ''' labels read 0.1, 1, 10 and 100.
    ''' </summary>
    Private Sub Plot05rAxisLog(ByVal objGraphics As System.Drawing.Graphics, ByVal objFont As System.Drawing.Font, ByVal objFontBold As System.Drawing.Font, ByVal objFontSmall As System.Drawing.Font, ByVal objPen As System.Drawing.Pen, ByVal objBrush As System.Drawing.Brush, _
                               ByVal nPlot As PlotType, ByVal nAxis As AxisTypeLocation, ByVal tPlotDataAxis As PlotDataAxis, ByVal sizeOfString As SizeF, ByVal sValTarg As Single)
        Dim nPosXText As Integer
        Dim nTicks As Integer
        Dim nXPixZero As Integer
        Dim nXPix As Integer
        Dim nXPixFiveXLabel As Integer
        Dim nXPixFiveXTic As Integer
        Dim nXPixFiveXTicTarg As Integer
        Dim nYPixMin As Integer
        Dim nYPixMax As Integer
        Dim rLogGridY As Single
        Dim rValMin As Single
        Dim rValMax As Single
        Dim rValXMin As Single
        Dim rValXMax As Single
        Dim rValYMin As Single
        Dim rValYMax As Single
        Dim stringFormatJustification As StringFormat
        Dim nTickXLeft As Integer
        Dim nTickY As Integer
        Dim nTickXRight As Integer
        Dim nTickYLastLabel As Integer
        Dim szLabel As String
        Dim sngY As Single
        Dim sTickMinor As Single
        Dim nPosYLabel As Integer
        Dim sLogGridYLabel As Single
        Dim szLabelPrefix As String
        Dim szUnit As String
        Dim sVal As Single
        Dim sPosXTextOffset As Single
        Dim sPosYTextOffset As Single
        Dim tRectOuter As System.Drawing.Rectangle
        Dim tRectAxis As System.Drawing.Rectangle
        Dim bVal As Boolean

        tRectOuter = tPlotDataAxis.tOutlineRectOuter
        tRectAxis = tPlotDataAxis.tOutlineRectAxis
        rValXMin = PlotScaleLim(tPlotDataAxis, PlotButOptions.PO_X_MIN_P)
        rValXMax = PlotScaleLim(tPlotDataAxis, PlotButOptions.PO_X_MAX_M)
        rValYMin = PlotScaleLim(tPlotDataAxis, PlotButOptions.PO_Y_MIN_P)
        rValYMax = PlotScaleLim(tPlotDataAxis, PlotButOptions.PO_Y_MAX_M)
        objPen.Width = 1
        objPen.Color = Color.FromArgb(175, 220, 220, 220)
        stringFormatJustification = New StringFormat
        stringFormatJustification.Alignment = StringAlignment.Far
        stringFormatJustification.LineAlignment = StringAlignment.Center
        sPosXTextOffset = -2
        sPosYTextOffset = -2
        ' Pixel anchors: X minimum is where labels on the outer side end, and X = 0 is where the
        ' axis line goes. That puts the line on the left edge for LEFT (0 to 1), in the middle for
        ' MID (-1 to 1) and on the right edge for RIGHT (-1 to 0).
        nXPixZero = cnvX(nPlot, nAxis, rValXMin)
        nXPix = cnvX(nPlot, nAxis, 0)
        nXPixFiveXLabel = cnvX(nPlot, nAxis, rValXMax)
        nYPixMin = cnvY(nPlot, nAxis, rValYMin)
        nYPixMax = cnvY(nPlot, nAxis, rValYMax)

        szLabelPrefix = ""
        szUnit = tPlotDataAxis.szUnit
        nTicks = 1
        ' An independent key parameter axis gets 2 px ticks and a 2 px axis line.
        If BLS_KeyParamIndependant(nPlot, nAxis) Then nTicks = 2
        ' The MID axis shows magnification, so a value of 0.1 is labelled "-0.1x" whatever the
        ' axis unit is.
        If nAxis = AxisTypeLocation.MID Then
            szLabelPrefix = "-"
            szUnit = "x"
        End If

        nPosXText = nXPixZero
        stringFormatJustification.Alignment = StringAlignment.Far
        ' Labels are right-aligned to end at the left of the column, except on RIGHT, where they
        ' start at the column's right edge.
        Select Case nAxis
            Case AxisTypeLocation.RIGHT
                nPosXText = tRectAxis.Right
                '- all text is left justified
                stringFormatJustification.Alignment = StringAlignment.Near
        End Select

        nXPixFiveXTicTarg = cnvX(nPlot, nAxis, rValXMin * TICK_SF_MAJOR)
        nXPixFiveXTic = cnvX(nPlot, nAxis, rValXMax * TICK_SF_MAJOR)
        ' Ticks fall at the minimum, the minimum plus 1, and so on, so they land on decades only
        ' when the limits are whole numbers.
        For sngY = rValYMin To rValYMax
            '- "cnvY(nPlot, nAxis, sngY)" returns the y pixel coordinate for a given y point value
            objPen.Color = System.Drawing.Color.Black
            objPen.Width = nTicks
            nTickY = cnvY(nPlot, nAxis, sngY)
            objGraphics.DrawLine(objPen, nXPixFiveXTicTarg, nTickY, nXPixFiveXTic, nTickY)
            ' 10 ^ sngY is a Double turned to text by default conversion: -2 gives "0.01" and 3
            ' gives "1000".
            szLabel = szLabelPrefix & (10 ^ sngY) & szUnit
            nTickYLastLabel = nTickY
            sLogGridYLabel = sngY
            ' Exact Single comparison works because sngY starts at the minimum and steps by 1. The
            ' bottom label is moved up 2 px and the top label down 2 px, which keeps both inside
            ' the column, since pixel Y grows downward.
            If sLogGridYLabel = rValYMin Then
                nTickYLastLabel = nTickY + sPosXTextOffset
            ElseIf sLogGridYLabel = rValYMax Then
                nTickYLastLabel = nTickY - sPosYTextOffset
            End If
            objGraphics.DrawString(szLabel, objFontSmall, objBrush, nPosXText, nTickYLastLabel, stringFormatJustification)
        Next sngY
        nXPixFiveXTicTarg = cnvX(nPlot, nAxis, rValXMin * TICK_SF_MINOR)
        nXPixFiveXTic = cnvX(nPlot, nAxis, rValXMax * TICK_SF_MINOR)
        For sngY = rValYMin To rValYMax
            '- "cnvY(nPlot, nAxis, sngY)" returns the y pixel coordinate for a given y point value
            objPen.Color = System.Drawing.Color.LightGray
            objPen.Width = 1
            ' There are no minor ticks above the top decade, which would lie outside the scale.
            If sngY < rValYMax Then
                For sTickMinor = 2 To 9
                    ' In the decade from 10 to 100 (sngY = 1) the minor ticks sit at exponents
                    ' 1.301 for 20, 1.477 for 30, and so on up to 1.954 for 90.
                    sVal = Log10(sTickMinor)
                    nTickY = cnvY(nPlot, nAxis, sngY + sVal)
                    objGraphics.DrawLine(objPen, nXPixFiveXTicTarg, nTickY, nXPixFiveXTic, nTickY)
                Next
            End If
        Next sngY
        objPen.Width = nTicks
        objPen.Color = System.Drawing.Color.Black
        ' Drawn after the ticks, with the same width as the major ticks, across the full Y range.
        objGraphics.DrawLine(objPen, nXPix, nYPixMin, nXPix, nYPixMax)

        '- 0138 - Draw regions of log axis here
        bVal = (BLS_ShowLenses() And BLS_HitChkLensDialogDisplay)
        If bVal Then
            Call Plot05xAxisLog_1aRangeSizes(objGraphics, objPen, nPlot, nAxis, nXPix, nYPixMin, nYPixMax)
            Call Plot05yAxisLog_2RangeRes(objGraphics, objPen, nPlot, nAxis, nXPix, nYPixMin, nYPixMax)
            Call Plot05zAxisLog_3aRangeLensMag(objGraphics, objPen, nPlot, nAxis, nXPix, nYPixMin, nYPixMax)
        End If


        ' Leaves the shared pen black and 1 px wide for the label and for the steps that follow.
        objPen.Color = System.Drawing.Color.Black
        objPen.Width = 1
        stringFormatJustification.Alignment = StringAlignment.Center
        stringFormatJustification.LineAlignment = StringAlignment.Center
        ' The vertical flags draw the label as a column of text centred on the point given, beside
        ' the axis.
        stringFormatJustification.FormatFlags = StringFormatFlags.DirectionRightToLeft Or StringFormatFlags.DirectionVertical
        ' Shown in brackets with FormatMag's decimals, for example "[0.50x]" on a MID axis with a
        ' value of 0.5.
        sVal = PlotKeyParamVal(nPlot, nAxis)
        szLabel = "[" & FormatMag(sVal, szUnit) & "]"
        ' Vertically centred on the axis column.
        nPosYLabel = CInt(tRectAxis.Bottom - (tRectAxis.Height / 2))
        nPosXText = CInt(tRectOuter.Left + (0.75 * sizeOfString.Height))
        Select Case nAxis
            ' LEFT places the label 0.75 of a line in from the outer left, inside the 1.5-line
            ' band kept there; MID places it just right of the axis column.
            Case AxisTypeLocation.LEFT
                nPosXText = CInt(tRectOuter.Left + (0.75 * sizeOfString.Height))
            Case AxisTypeLocation.MID
                nPosXText = CInt(tRectAxis.Right + (0.25 * sizeOfString.Height))
            Case AxisTypeLocation.RIGHT
                bVal = (nPlot = PlotType.DISTANCES And BLS_ShowLenses()) Or ((nPlot <> PlotType.DISTANCES) And BLS_ShowCameraSensors())
                ' For RIGHT with the name strip shown, the outer box starts at the axis column, so
                ' the label sits just left of the column. The resolutions plot moves it a further
                ' 20 px left.
                If bVal Then
                    nPosXText = CInt(tRectOuter.Left - (0.05 * sizeOfString.Height))
                    '- Make room for the label next to the sensor dimension label in the resolution plot
                    If nPlot = PlotType.RESOLUTIONS Then
                        nPosXText = nPosXText - 20
                    End If
                Else
                    nPosXText = CInt(tRectOuter.Right - (0.75 * sizeOfString.Height))
                End If

        End Select
        ' Independent key parameters are labelled in bold.
        bVal = BLS_KeyParamIndependant(nPlot, nAxis)
        If bVal Then
            objGraphics.DrawString(szLabel, objFontBold, objBrush, nPosXText, nPosYLabel, stringFormatJustification)
        Else
            objGraphics.DrawString(szLabel, objFont, objBrush, nPosXText, nPosYLabel, stringFormatJustification)
        End If

        objPen.Color = System.Drawing.Color.Black
        stringFormatJustification.Dispose()


        Return

    End Sub

    ''' <summary>
    ''' Draws the object size range of the hit-checked standard lens on the dimensions plot, when
    ''' the lens dialog is shown. The hit-check index is 1-based into mcolLensInListHitChk, whose
    ''' item is an index into mtLensesSTD whose lPtrLens selects the lens. LEFT uses the maximum
    ''' object size worked out from the magnification and the lens design image size, and returns if
    ''' the magnification is 0. RIGHT uses the design image size itself. A red line runs the full
    ''' axis height 5 px to one side of the axis, with the coloured range bar over it.
    ''' </summary>
    Private Sub Plot05xAxisLog_1aRangeSizes(ByVal objGraphics As System.Drawing.Graphics, ByVal objPen As System.Drawing.Pen, ByVal nPlot As PlotType, ByVal nAxis As AxisTypeLocation, ByVal nXPixZero As Integer, ByVal nYPixMin As Integer, ByVal nYPixMax As Integer)
        Dim bVal As Boolean
        Dim nLensInListHitChk As Integer
        Dim nLensCount As Integer
        Dim nIndexLensSTD As Integer
        Dim lPtrLens As Integer
        Dim nXOffset As Integer
        Dim nXPix As Integer
        Dim penRangeSize As System.Drawing.Pen
        Dim sObjSizeMax As Single
        Dim sVal As Single
        Dim nAxisT As AxisTypeLocation
        Dim nLens As Short
        Dim tLensData As Lenses.LensData

        bVal = Not (BLS_HitChkLensDialogDisplay)
        If bVal Then
            Return
        End If
        bVal = Not (nPlot = PlotType.DIMENSIONS)
        If bVal Then
            Return
        End If
        nLensInListHitChk = BLS_HitChkLensInCol
        ' An index of 0 or above the collection count means there is no valid lens, so nothing is
        ' drawn.
        bVal = (nLensInListHitChk = 0)
        If bVal Then
            Return
        End If
        nLensCount = mcolLensInListHitChk.Count
        bVal = (nLensInListHitChk > nLensCount)
        If bVal Then
            Return
        End If
        nIndexLensSTD = CInt(mcolLensInListHitChk.Item(nLensInListHitChk))
        lPtrLens = mtLensesSTD(nIndexLensSTD).lPtrLens
        ' This default is kept only for axis values not named in the cases below, which also keep
        ' an X offset of 0.
        sObjSizeMax = 10
        Select Case nAxis
            Case AxisTypeLocation.MID, AxisTypeLocation.RIGHT + 1
                Return
            Case AxisTypeLocation.LEFT
                nXOffset = 5
                sVal = BLS_KeyParamValMagAbs
                bVal = (sVal <> 0)
                If bVal Then
                    ' CType to Short raises an OverflowException for pointers outside the Short
                    ' range.
                    nLens = CType(lPtrLens, Short)
                    tLensData = Lenses.LensGet(nLens)
                    lPtrLens = nLens
                    sObjSizeMax = LensObjSizeMaxCalc(sVal, tLensData.sImgSizeDesign)
                Else
                    Return
                End If
            Case AxisTypeLocation.RIGHT
                nXOffset = -5
                nLens = CType(lPtrLens, Short)
                tLensData = Lenses.LensGet(nLens)
                lPtrLens = nLens
                sObjSizeMax = tLensData.sImgSizeDesign
        End Select
        nXPix = nXPixZero + nXOffset
        penRangeSize = New System.Drawing.Pen(System.Drawing.Color.Red, 2)
        objGraphics.DrawLine(penRangeSize, nXPix, nYPixMin, nXPix, nYPixMax)
        ' The caps and width are changed after the red line, so only the range bar is 4 px wide
        ' with round ends.
        penRangeSize.EndCap = System.Drawing.Drawing2D.LineCap.Round
        penRangeSize.Width = 4
        Call Plot05xAxisLog_1bRangeSize(objGraphics, penRangeSize, nPlot, nAxis, nXPix, nYPixMin, nYPixMax, sObjSizeMax, Color.Chartreuse)
        penRangeSize.Dispose()

        Return
    End Sub

    ''' <summary>
    ''' Draws a vertical bar from the bottom of the scale up to the exponent of sVal; sVal must be
    ''' positive for Log10 to give a finite exponent. The lower end is taken at exponent -20 and,
    ''' like the upper end, clamped to the axis ends, remembering that pixel Y grows downward. With
    ''' limits of -1 to 2 and sVal = 10, the bar runs from exponent -1 to 1.
    ''' </summary>
    Private Sub Plot05xAxisLog_1bRangeSize(ByVal objGraphics As System.Drawing.Graphics, ByVal objPen As System.Drawing.Pen, ByVal nPlot As PlotType, ByVal nAxis As AxisTypeLocation, ByVal nXPix As Integer, ByVal nYPixMin As Integer, ByVal nYPixMax As Integer, ByVal sVal As Single, ByVal lColor As System.Drawing.Color)
        Dim nYPixMinRange As Integer
        Dim nYPixMaxRange As Integer
        Dim bVal As Boolean

        nYPixMaxRange = cnvY(nPlot, nAxis, Log10(sVal))
        nYPixMinRange = cnvY(nPlot, nAxis, -20)
        bVal = (nYPixMinRange > nYPixMin)
        If bVal Then
            nYPixMinRange = nYPixMin
        End If
        bVal = (nYPixMaxRange < nYPixMax)
        If bVal Then
            nYPixMaxRange = nYPixMax
        End If
        ' If the clamped top still lies below the axis bottom, or the bottom above the axis top,
        ' the range is off the scale and nothing is drawn.
        bVal = ((nYPixMaxRange > nYPixMin) Or (nYPixMinRange < nYPixMax))
        If bVal Then
            Return
        End If
        ' Recolours the caller's pen, so the pen keeps this colour after the call.
        objPen.Color = lColor
        objGraphics.DrawLine(objPen, nXPix, nYPixMinRange, nXPix, nYPixMaxRange)

        Return

    End Sub


#End Region 'Coordinate Systems Standard - Basic Processing

    ''' <summary>
    ''' Order matters: the plot areas and the axis scales are set first, because every later step
    ''' converts values with cnvX/cnvY; the sensor and lens boxes are then rebuilt for those scales;
    ''' the curves and axes go under the sensor names and lens markers, and the scale buttons are
    ''' drawn last, on top. tRectPlot returns the area of the three plots and tRectSensor that of
    ''' their name strips.
    ''' </summary>
    Private Sub Plot01Draw(ByVal picDrawing As System.Windows.Forms.PictureBox, ByVal objGraphics As System.Drawing.Graphics, _
                           ByVal objFont As System.Drawing.Font, ByVal objFontSmall As System.Drawing.Font, _
                           ByVal objPen As System.Drawing.Pen, ByVal objBrush As System.Drawing.Brush, _
                           ByRef tRectPlot As System.Drawing.Rectangle, ByRef tRectSensor As System.Drawing.Rectangle)

        Call Plot02aPlotAreas(picDrawing, objGraphics, objFont, objFontSmall, tRectPlot, tRectSensor)
        Call Plot03SetupSensorLensNames(objGraphics, objFontSmall)
        Call Plot04BackGroundCurves(objGraphics, objFont, objFontSmall, objPen, objBrush)
        ' Axis drawing changes the shared pen, but each log axis leaves it black and 1 px wide,
        ' which is the state later steps receive.
        Call Plot05DrawAxes(objGraphics, objFont, objFontSmall, objPen, objBrush)
        Call Plot06DiffractionLimitLadders(objGraphics, objFontSmall, objPen, objBrush)
        Call Plot07CurrCurves(objGraphics, objFont, objFontSmall, objPen, objBrush)
        Call Plot09SensorNames(objGraphics, objFont, objFontSmall, objPen, objBrush)
        Call Plot11LensDetails(objGraphics, objFont, objFontSmall, objPen, objBrush)
        Call Plot13ScaleLimButtonsDraw(objGraphics, objFontSmall, objPen, objBrush, tRectPlot, tRectSensor)

        Return
    End Sub

    ''' <summary>
    ''' The three plots are stacked top to bottom in PlotType order (dimensions, resolutions,
    ''' distances), each the full width of the picture, so the distances plot ends at the bottom
    ''' right corner where LensesListDisplay puts the lens list. In a plot the LEFT, MID and RIGHT
    ''' axes are narrow columns: LEFT at the left edge with its labels left of it, RIGHT with its
    ''' labels right of it, MID half way between the LEFT and RIGHT axis lines. The name strip
    ''' (RIGHT_SENSORNAMES) takes the right 35% of a plot when sensors, or lenses on the distance
    ''' plot, are shown; otherwise it has no width. Every axis of a plot maps its own log limits
    ''' onto the same two pixel rows.
    ''' </summary>
    Private Sub Plot02aPlotAreas(ByVal picDrawing As System.Windows.Forms.PictureBox, ByVal objGraphics As System.Drawing.Graphics, _
                                 ByVal objFont As System.Drawing.Font, ByVal objFontSmall As System.Drawing.Font, _
                                 ByRef tRectPlot As System.Drawing.Rectangle, ByRef tRectSensor As System.Drawing.Rectangle)
        Dim nPlot As PlotType
        Dim nAxis As AxisTypeLocation
        Dim nPlotHeight As Integer
        Dim nKeyBand As Integer
        Dim nLabWidth As Integer
        Dim nAxWidth As Integer
        Dim nButtonWidth As Integer
        Dim nSquare As Integer
        Dim nStripWidth As Integer
        Dim nXRightEdge As Integer
        Dim nXMid As Integer
        Dim nOuterTop As Integer
        Dim nOuterHeight As Integer
        Dim nAxisTop As Integer
        Dim nAxisHeight As Integer
        Dim nYPixTop As Integer
        Dim nYPixBottom As Integer
        Dim bOverlay As Boolean
        Dim tSizeOfString1000x As System.Drawing.SizeF
        Dim tSizeOfStringSmall As System.Drawing.SizeF
        Dim tSizeOfStringLabel As System.Drawing.SizeF
        Dim tSizeOfStringButton As System.Drawing.SizeF
        Dim tRectLeftAxis As System.Drawing.Rectangle
        Dim tRectRightAxis As System.Drawing.Rectangle

        tSizeOfString1000x = objGraphics.MeasureString("1000x", objFont)
        tSizeOfStringSmall = objGraphics.MeasureString("1000x", objFontSmall)
        ' The widest tick label, e.g. the 10000mm full maximum of the FWD axis.
        tSizeOfStringLabel = objGraphics.MeasureString("10000mm", objFontSmall)
        ' Same button size as Plot13ScaleLimButtonsDraw, and an axis column holds two buttons side
        ' by side.
        tSizeOfStringButton = objGraphics.MeasureString("+", objFontSmall)
        ' Square buttons 1.2 times the larger side of "+": a 8 by 12 px glyph gives 14 px buttons
        ' and a 32 px axis column.
        nButtonWidth = CInt(System.Math.Max(tSizeOfStringButton.Width, tSizeOfStringButton.Height) * 1.2!)
        nAxWidth = 2 * nButtonWidth + 4
        ' Beside the tick labels, 1.5 lines are kept for the vertical key value label, which
        ' Plot05rAxisLog centres 0.75 of a line in from the outer edge.
        nKeyBand = CInt(1.5 * tSizeOfString1000x.Height)
        ' The tick label block is the widest label plus the key value band.
        nLabWidth = CInt(tSizeOfStringLabel.Width) + nKeyBand
        ' Side of the "P" square of PlotHighLightRect (outer width less axis width, less twice its
        ' offset of 15, less 2).
        nSquare = nLabWidth - 2 * 15 - 2

        ' Insets by the offsets on every side and 1 px more, so the right and bottom edges stay
        ' inside the bitmap.
        tRectPlot = New System.Drawing.Rectangle(OFFSET_X_L, OFFSET_Y, picDrawing.ClientRectangle.Width - 2 * OFFSET_X_L - 1, picDrawing.ClientRectangle.Height - 2 * OFFSET_Y - 1)
        ' Divides by one more than the plot count, so one plot height stays free below the last
        ' plot. Int truncates, so for a divisor of 4, 601 px gives 150.
        nPlotHeight = CInt(Int(tRectPlot.Height / (NOS_OF_PLOTS + 1)))

        For nPlot = PlotType.DIMENSIONS To PlotType.DISTANCES
            With mtPlotData(nPlot)
                ' The PlotType value picks the row, and OFFSET_Y is taken off each plot's height
                ' as the gap to the next.
                .tOutlineRect = New System.Drawing.Rectangle(tRectPlot.Left, tRectPlot.Top + CInt(nPlot) * nPlotHeight, tRectPlot.Width, nPlotHeight - OFFSET_Y)
                ' Same overlay test as Plot05DrawAxes_2Caption and Plot05rAxisLog.
                bOverlay = (nPlot = PlotType.DISTANCES And BLS_ShowLenses()) Or ((nPlot <> PlotType.DISTANCES) And BLS_ShowCameraSensors())
                nStripWidth = 0
                ' For example, a 900 px plot gives the strip 315 px.
                If bOverlay Then nStripWidth = CInt(0.35 * .tOutlineRect.Width)
                nXRightEdge = .tOutlineRect.Right - nStripWidth

                ' The caption takes the first line of the outer boxes and the axis columns the rest.
                nOuterTop = .tOutlineRect.Top + OFFSET_Y
                ' The outer boxes are inset by OFFSET_Y at top and bottom; the axis column ends
                ' OFFSET_Y above the outer bottom.
                nOuterHeight = .tOutlineRect.Height - 2 * OFFSET_Y
                nAxisTop = nOuterTop + CInt(tSizeOfString1000x.Height)
                nAxisHeight = nOuterTop + nOuterHeight - OFFSET_Y - nAxisTop
                ' Scale buttons take two rows above the axis columns and one below them: the mouse
                ' up check tries the axis columns first, so the buttons must lie outside them.
                If BLS_Flag_ShowScaleButtons Then
                    nAxisTop = nAxisTop + 2 * nButtonWidth
                    nAxisHeight = nAxisHeight - 3 * nButtonWidth
                End If
                ' The scale starts below the P/s square, which begins half a caption line below the
                ' axis top, and leaves half a label at each end for the end labels.
                nYPixTop = nAxisTop + CInt(0.5 * tSizeOfString1000x.Height) + nSquare + CInt(0.5 * tSizeOfStringSmall.Height) + 2
                ' Leaves half a small label and OFFSET_Y at the bottom.
                nYPixBottom = nAxisTop + nAxisHeight - CInt(0.5 * tSizeOfStringSmall.Height) - OFFSET_Y

                ' The LEFT column starts after OFFSET_X_L and the label block. The RIGHT column
                ' ends the same distance before the strip, so both sides are symmetric when there
                ' is no strip.
                tRectLeftAxis = New System.Drawing.Rectangle(.tOutlineRect.Left + OFFSET_X_L + nLabWidth, nAxisTop, nAxWidth, nAxisHeight)
                tRectRightAxis = New System.Drawing.Rectangle(nXRightEdge - OFFSET_X_L - nLabWidth - nAxWidth, nAxisTop, nAxWidth, nAxisHeight)
                ' For example, a LEFT column starting at 100 and a RIGHT column ending at 500 put
                ' the middle at 300, so the 32 px MID half-width gives a column from 268 to 332.
                nXMid = CInt((tRectLeftAxis.Left + tRectRightAxis.Right) / 2)
                ' LEFT: key value band and tick labels, then the axis column (x 0 to 1, line on its
                ' left edge).
                .tPlotDataAxis(AxisTypeLocation.LEFT).tOutlineRectAxis = tRectLeftAxis
                .tPlotDataAxis(AxisTypeLocation.LEFT).tOutlineRectOuter = New System.Drawing.Rectangle(tRectLeftAxis.Left - nLabWidth, nOuterTop, nLabWidth + nAxWidth, nOuterHeight)
                ' MID: tick labels, the axis column (x -1 to 1, ticks both sides of the middle line),
                ' then the key value band.
                .tPlotDataAxis(AxisTypeLocation.MID).tOutlineRectAxis = New System.Drawing.Rectangle(nXMid - nAxWidth, nAxisTop, 2 * nAxWidth, nAxisHeight)
                ' Starts one label width left of the column, since the label block less the key
                ' band is the labels, and ends a key band right of the column.
                .tPlotDataAxis(AxisTypeLocation.MID).tOutlineRectOuter = New System.Drawing.Rectangle(nXMid - nAxWidth - nLabWidth + nKeyBand, nOuterTop, nLabWidth + 2 * nAxWidth, nOuterHeight)
                ' RIGHT: the axis column (x -1 to 0, line on its right edge), then tick labels and
                ' key value band.
                .tPlotDataAxis(AxisTypeLocation.RIGHT).tOutlineRectAxis = tRectRightAxis
                .tPlotDataAxis(AxisTypeLocation.RIGHT).tOutlineRectOuter = New System.Drawing.Rectangle(tRectRightAxis.Left, nOuterTop, nAxWidth + nLabWidth, nOuterHeight)
                ' Name strip: from the end of the RIGHT labels to the plot edge.
                .tPlotDataAxis(AxisTypeLocation.RIGHT_SENSORNAMES).tOutlineRectOuter = New System.Drawing.Rectangle(nXRightEdge, nOuterTop, System.Math.Max(nStripWidth - OFFSET_X_L, 0), nOuterHeight)
                .tPlotDataAxis(AxisTypeLocation.RIGHT_SENSORNAMES).tOutlineRectAxis = New System.Drawing.Rectangle(nXRightEdge + OFFSET_X_L, nAxisTop, System.Math.Max(nStripWidth - 3 * OFFSET_X_L, 0), nAxisHeight)
            End With

            For nAxis = AxisTypeLocation.LEFT To AxisTypeLocation.RIGHT_SENSORNAMES
                ' Every axis of this plot, the name strip included, gets the same top and bottom
                ' pixel rows.
                Call Plot02bAxisScale(nPlot, nAxis, nYPixTop, nYPixBottom)
            Next nAxis

            ' Starts from the first plot's strip and grows by union, so tRectSensor covers the
            ' strips of all three plots.
            If nPlot = PlotType.DIMENSIONS Then
                tRectSensor = mtPlotData(nPlot).tPlotDataAxis(AxisTypeLocation.RIGHT_SENSORNAMES).tOutlineRectOuter
            Else
                tRectSensor = System.Drawing.Rectangle.Union(tRectSensor, mtPlotData(nPlot).tPlotDataAxis(AxisTypeLocation.RIGHT_SENSORNAMES).tOutlineRectOuter)
            End If
        Next nPlot

        Return
    End Sub

    ''' <summary>
    ''' Sets the draw scale that cnvX/cnvY use: X maps the axis's X limits across its axis column,
    ''' and Y maps its current log limits from nYPixBottom (the minimum) up to nYPixTop (the
    ''' maximum).
    ''' </summary>
    Private Sub Plot02bAxisScale(ByVal nPlot As PlotType, ByVal nAxis As AxisTypeLocation, ByVal nYPixTop As Integer, ByVal nYPixBottom As Integer)
        Dim tPlotDataAxis As PlotDataAxis
        Dim sXMin As Single
        Dim sXMax As Single
        Dim sYMin As Single
        Dim sYMax As Single

        tPlotDataAxis = mtPlotData(nPlot).tPlotDataAxis(nAxis)
        sXMin = PlotScaleLim(tPlotDataAxis, PlotButOptions.PO_X_MIN_P)
        sXMax = PlotScaleLim(tPlotDataAxis, PlotButOptions.PO_X_MAX_M)
        sYMin = PlotScaleLim(tPlotDataAxis, PlotButOptions.PO_Y_MIN_P)
        sYMax = PlotScaleLim(tPlotDataAxis, PlotButOptions.PO_Y_MAX_M)
        With mtPlotData(nPlot).tPlotDataAxis(nAxis)
            ' The X offset is the column's left pixel, and the factor is pixels per X unit: a 32
            ' px column over 0 to 1 gives 32.
            .tDrawScale.nOffsetXX = .tOutlineRectAxis.Left
            .tDrawScale.sSFXX = CSng(.tOutlineRectAxis.Width / (sXMax - sXMin))
            ' Y is anchored at the bottom row with a positive factor, so larger exponents sit
            ' higher. Rows 400 and 100 over limits of -1 to 2 give 100 px per decade. Equal limits
            ' make the factor infinite or NaN rather than raising an error.
            .tDrawScale.nOffsetYY = nYPixBottom
            .tDrawScale.sSFYY = CSng((nYPixBottom - nYPixTop) / (sYMax - sYMin))
        End With
    End Sub

End Module
