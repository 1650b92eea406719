' Derives the remaining optical key parameters (magnification, sizes, resolutions, EFL and pixel
' count) from the four inputs that the active key-parameter combo holds fixed, and keeps the plot
' data used to draw them. CalcParamVals picks one combo routine from BLS_KeyParamCombo. Each
' routine chains the basic conversions in a fixed order so that magnification exists before other
' values are divided by it or multiplied by it. The plot side keeps three PlotData entries in
' mtPlotData. Each entry has per-axis scale limits indexed by PlotButOptions, log10 ranges, and a
' draw scale that cnvX, cnvY and their inverses use to map between values and pixels.
' InitPlotDataAxesCurves must run before drawing or limit stepping, so that the axis arrays,
' default limits and background-curve values exist.
Imports System
Imports System.Math
Imports System.Text.StringBuilder
Imports System.Convert
Imports ValteLix.ValteLixStrings
Imports ValteLix.SystemErrors
Imports ValteLix.MVUnits
Imports System.Drawing

Partial Module SystemStandardBasic

#Region " Main Form Structure and Variables"

#Region " KeyParamCombos "

#End Region

    ''' <summary>
    ''' Working set passed ByRef through the CalcParamVals chain. Each UM field and its LpMM partner
    ''' are converted into each other by CalcResLpmmFromRes and CalcResFromResLpmm.
    ''' </summary>
    Public Structure KeyParamVals
        Public sDimObj As Single
        Public sDimSensor As Single
        Public sResObjUM As Single
        Public sResSensorUM As Single
        Public sDistFWD As Single
        Public sDistEFL As Single
        Public sMagAbs As Single
        Public sResObjLpMM As Single
        Public sResSensorLpMM As Single
        Public lNosOfPixels As Long
        Public bOverRideSensorData As Boolean
        Public bLineScan As Boolean
        Public nObjSizeDimType As ValteLixConsts.SpecObjSizeDim
        ''' <summary>
        ''' Sets only the input-side defaults. sMagAbs, both LpMM fields and lNosOfPixels stay zero
        ''' until a CalcParamVals routine fills them, so call CalcParamVals before reading them.
        ''' </summary>
        Public Sub Initialize()
            sDimObj = 100
            sDimSensor = 20
            sResObjUM = 20
            sResSensorUM = 5
            sDistFWD = 500
            sDistEFL = 45
            bOverRideSensorData = True
            bLineScan = False
            nObjSizeDimType = ValteLixConsts.SpecObjSizeDim.enSOS_dia
        End Sub
    End Structure

#Region " Mivanex Plot Data Structures and Their Functions"

    ''' <summary>
    ''' One axis of a plot. sScaleLims holds the current limits indexed by PlotButOptions, and
    ''' sScaleLimsDefault holds the copy restored by PlotScaleLimsReset. For LOG10 axes the Y
    ''' limits, the full range and both intervals are stored as log10 values.
    ''' </summary>
    Private Structure PlotDataAxis
        Dim axisLocation As AxisTypeLocation
        Dim axisScaleType As AxisScaleType
        Dim szCaption_Dim As String
        Dim szUnit As String
        Dim sYLogMinValFull As Single
        Dim sYLogMaxValFull As Single
        Dim sScaleLims() As Single
        Dim sScaleLimsDefault() As Single
        Dim sIntervalYMajor As Single 'log10 value
        Dim sIntervalYMinor As Single 'log10 value
        Dim tDrawScale As SystemStandardBasic.DrawScales
        Dim tOutlineRectOuter As Rectangle 'Rectangle object
        Dim tOutlineRectAxis As Rectangle 'Rectangle object
        Public Sub Initialize()
            ' Both arrays get seven slots, indices 0 to 6. PlotCopyScaleLimVals moves only slots 2
            ' to 5 between them.
            ReDim sScaleLims(6)
            ReDim sScaleLimsDefault(6)
        End Sub
    End Structure

    ''' <summary>
    ''' One background curve. sVals has three slots indexed by AxisTypeLocation for the left, middle
    ''' and right values, and UpdateBCCurveOne fills them.
    ''' </summary>
    Private Structure BackGroundCurve
        Dim sVals() As Single
        Dim curveColour As Color
        Dim bValidCurve As Boolean
        Public Sub Initialize()
            ReDim sVals(2)
            curveColour = Drawing.Color.BlanchedAlmond
            bValidCurve = True
        End Sub
        Public Sub Initialize(ByVal colour As Color)
            ReDim sVals(2)
            curveColour = colour
        End Sub
    End Structure

    Partial Private Structure PlotData
        Dim plotType As PlotType
        Dim tPlotDataAxis() As SystemStandardBasic.PlotDataAxis 'Array for default PlotDataAxes (left & right) for this plotType
        Dim tOutlineRect As Rectangle ' this is the rectangle that encases everything else for a plotId+1
        ' Array for the background curves of sValMag versus sYVal and labels
        Dim nBCNos_LHS As Integer
        ''' <summary>
        ''' UpdatePlotDataBackCurvesAxisLog fills this with 10 raised to each log10 step, so the
        ''' stored values are linear. nBCNos_LHS gives the count of written entries.
        ''' </summary>
        Dim sBCVals_LHS() As Single      ' the relevant log10 numbers for the curves
        Dim nBCNos_RHS As Integer
        Dim sBCVals_RHS() As Single      ' the relevant log10 numbers for the curves
        ''' <summary>
        ''' UpdatePlotDataBackCurvesDefine fills both arrays. The primary family holds the primary
        ''' value fixed and has one curve per secondary-axis value; the secondary family is the
        ''' reverse.
        ''' </summary>
        Dim tBCurvesFromPrimary() As SystemStandardBasic.BackGroundCurve
        Dim tBCurvesFromSecondary() As SystemStandardBasic.BackGroundCurve
    End Structure

#End Region

#End Region

#Region " KeyParamVals CALC "

    ''' <summary>
    ''' Holds the primary axis value fixed and derives the secondary one from a magnification. Only
    ''' combos c1 and c2 (DIMENSIONS plot) and c3 and c4 (RESOLUTIONS plot) are handled; all others
    ''' return without change.
    ''' </summary>
    Private Sub PlotKeyParamValsSetFromMag(ByVal sValMag As Single)
        ' From the primary axis knowing the key parameter, calculate and set the secondary axis value
        Dim nAxisPrimary As SystemStandardBasic.AxisTypeLocation
        Dim nAxisSecondary As SystemStandardBasic.AxisTypeLocation
        Dim nKPPrimary As SystemStandardBasic.KeyParamType
        Dim nKPSecondary As SystemStandardBasic.KeyParamType
        Dim nPlot As PlotType
        Dim s As Single
        Dim sRes As Single
        Dim sResLpmm As Single
        Dim sResLpmm_I As Single
        Dim sRes_I As Single

        Select Case BLS_KeyParamCombo
            Case SystemStandardBasic.KeyParamCombo.c1_DIM_OBJECT_SENSOR_RES_OBJECT_FWD, SystemStandardBasic.KeyParamCombo.c2_DIM_OBJECT_SENSOR_RES_SENSOR_FWD
                nPlot = PlotType.DIMENSIONS
            Case SystemStandardBasic.KeyParamCombo.c3_DIM_OBJECT_RES_OBJECT_SENSOR_FWD, SystemStandardBasic.KeyParamCombo.c4_DIM_SENSOR_RES_OBJECT_SENSOR_FWD
                nPlot = PlotType.RESOLUTIONS
            Case Else
                Exit Sub
        End Select
        'Get parameter types
        If (BLS_KeyParamPrimary(nPlot) = AxisTypeLocation.LEFT) Then
            nAxisPrimary = AxisTypeLocation.LEFT
            nAxisSecondary = AxisTypeLocation.RIGHT
        Else
            nAxisPrimary = AxisTypeLocation.RIGHT
            nAxisSecondary = AxisTypeLocation.LEFT
        End If
        nKPPrimary = PlotKeyParamType(nPlot, nAxisPrimary)
        s = PlotKeyParamVal(nPlot, nAxisPrimary)
        nKPSecondary = PlotKeyParamType(nPlot, nAxisSecondary)

        Select Case nKPPrimary
            ' Given sValMag (which has can vary), we now want to calculate the dimension of the sensor
            Case SystemStandardBasic.KeyParamType.t01_DIM_OBJECT
                ' Dimensions scale directly with magnification. For example, an object size of 100
                ' with sValMag 0.2 gives a sensor size of 20.
                PlotKeyParamValSet(nPlot, nAxisSecondary, s * sValMag)
                ' Given sValMag (which has can vary), we now want to calculate the dimension of the object
            Case SystemStandardBasic.KeyParamType.t02_DIM_SENSOR
                ' Inverse of the previous case: a sensor size of 20 with sValMag 0.2 gives an
                ' object size of 100.
                PlotKeyParamValSet(nPlot, nAxisSecondary, s / sValMag)
                ' We know sValMag, resSensor and we wish to find the resolution of the object
                ' sValMag = sResObjLpMM / sResSensorLpMM
            Case SystemStandardBasic.KeyParamType.t03_RES_OBJECT
                ' Resolutions go through the LpMM form, because magnification here is the ratio of
                ' object LpMM to sensor LpMM. For example, an object resolution of 20 gives
                ' 1000/(2*20) = 25; at sValMag 0.2 this becomes 125 on the sensor side, which is
                ' then converted back with ResConvFactorSensor.
                sRes = s
                sResLpmm = CalcResLpmmFromRes(2, sRes)
                sResLpmm_I = sResLpmm / sValMag
                sRes_I = CalcResFromResLpmm(ResConvFactorSensor, sResLpmm_I)
                PlotKeyParamValSet(nPlot, nAxisSecondary, sRes_I)
                ' We know sValMag, resObject and we wish to find the resolution of the sensor
                ' sValMag = sResObjLpMM / sResSensorLpMM
            Case SystemStandardBasic.KeyParamType.t04_RES_SENSOR
                ' Reverse path: the sensor value is converted to LpMM with ResConvFactorSensor,
                ' multiplied by sValMag, and converted back to the object resolution with factor
                ' 2.
                sRes_I = s
                sResLpmm_I = CalcResLpmmFromRes(ResConvFactorSensor, sRes_I)
                sResLpmm = sResLpmm_I * sValMag
                sRes = CalcResFromResLpmm(2, sResLpmm)
                PlotKeyParamValSet(nPlot, nAxisSecondary, sRes)
            ' Any other primary type leaves the secondary value unchanged.
            Case Else
        End Select
    End Sub

#End Region

#Region " PlotScaleLims and Conversions "

    ''' <summary>
    ''' The PlotButOptions value is used directly as the array index, so it must fall within the 0
    ''' to 6 range that PlotDataAxis.Initialize allocates.
    ''' </summary>
    Private Function PlotScaleLim(ByVal tPlotDataAxis As PlotDataAxis, ByVal nScaleLim As PlotButOptions) As Single
        Return tPlotDataAxis.sScaleLims(nScaleLim)
    End Function

    ''' <summary>
    ''' Writes one limit slot in place in the array the caller passes, normally an axis's
    ''' sScaleLims.
    ''' </summary>
    Private Sub PlotScaleLimSet(ByRef sScaleLims() As Single, ByVal nScaleLim As PlotButOptions, ByVal sVal As Single)
        sScaleLims(nScaleLim) = sVal
    End Sub

    ''' <summary>
    ''' Lowers the minimum by nIncr only while it is above the full-range minimum; at or below that
    ''' floor it does nothing. For example, min 0, full min -1 and step 1 give a new min of -1.
    ''' </summary>
    Private Sub PlotScaleLimMinDecr(ByRef sScaleLims() As Single, ByVal nScaleLimMin As PlotButOptions, ByVal nMin As Integer, ByVal nMinFull As Integer, ByVal nIncr As Integer)
        If (nMin > nMinFull) Then PlotScaleLimSet(sScaleLims, nScaleLimMin, nMin - nIncr)
    End Sub

    ''' <summary>
    ''' Raises the maximum by nIncr only while it is below the full-range maximum. For example, max
    ''' 2, full max 3 and step 1 give a new max of 3.
    ''' </summary>
    Private Sub PlotScaleLimMaxIncr(ByRef sScaleLims() As Single, ByVal nScaleLimMax As PlotButOptions, ByVal nMax As Integer, ByVal nMaxFull As Integer, ByVal nIncr As Integer)
        If (nMax < nMaxFull) Then PlotScaleLimSet(sScaleLims, nScaleLimMax, nMax + nIncr)
    End Sub

    ''' <summary>
    ''' Raises the minimum while keeping it below the maximum. If the max is already at its full
    ''' value and the gap is nIncr or less, the min snaps back to the full minimum. Otherwise a
    ''' too-narrow gap shifts the whole window up. For example, min 2, max 3, full max 5 and step 1
    ''' give min 3 and max 4, while min 4, max 5 and full max 5 reset the min to full min.
    ''' </summary>
    Private Sub PlotScaleLimMinIncr(ByRef sScaleLims() As Single, ByVal nScaleLimMin As PlotButOptions, ByVal nMin As Integer, ByVal nMinFull As Integer, _
                                    ByVal nScaleLimMax As PlotButOptions, ByVal nMax As Integer, ByVal nMaxFull As Integer, ByVal nIncr As Integer)
        If (nMax = nMaxFull) Then
            If (nMin < nMax - nIncr) Then
                PlotScaleLimSet(sScaleLims, nScaleLimMin, nMin + nIncr)
            Else
                PlotScaleLimSet(sScaleLims, nScaleLimMin, nMinFull)
            End If
        Else
            If (nMin < nMax - nIncr) Then
                PlotScaleLimSet(sScaleLims, nScaleLimMin, nMin + nIncr)
            Else
                PlotScaleLimSet(sScaleLims, nScaleLimMin, nMin + nIncr)
                PlotScaleLimSet(sScaleLims, nScaleLimMax, nMax + nIncr)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Mirror of PlotScaleLimMinIncr for the top end. With the min at its full value and a gap of
    ''' nIncr or less, the max snaps to full max. Otherwise both ends move down. For example, min 2,
    ''' max 3, full min 0 and step 1 give max 2 and min 1.
    ''' </summary>
    Private Sub PlotScaleLimMaxDecr(ByRef sScaleLims() As Single, ByVal nScaleLimMin As PlotButOptions, ByVal nMin As Integer, ByVal nMinFull As Integer, _
                                    ByVal nScaleLimMax As PlotButOptions, ByVal nMax As Integer, ByVal nMaxFull As Integer, ByVal nIncr As Integer)
        If (nMin = nMinFull) Then
            If (nMax > nMin + nIncr) Then
                PlotScaleLimSet(sScaleLims, nScaleLimMax, nMax - nIncr)
            Else
                PlotScaleLimSet(sScaleLims, nScaleLimMax, nMaxFull)
            End If
        Else
            If (nMax > nMin + nIncr) Then
                PlotScaleLimSet(sScaleLims, nScaleLimMax, nMax - nIncr)
            Else
                PlotScaleLimSet(sScaleLims, nScaleLimMax, nMax - nIncr)
                PlotScaleLimSet(sScaleLims, nScaleLimMin, nMin - nIncr)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns the offset plus the value's distance from the axis X minimum times sSFXX, rounded by
    ''' CInt (which rounds halves to even). For example, offset 50, min 0, scale 200 and value 0.5
    ''' give pixel 150.
    ''' </summary>
    Private Function cnvX(ByVal nPT As PlotType, ByVal nATL As AxisTypeLocation, ByVal sX As Single) As Integer
        Dim sScaleMin As Single
        With mtPlotData(nPT)
            sScaleMin = PlotScaleLim(.tPlotDataAxis(nATL), PlotButOptions.PO_X_MIN_P)
            With .tPlotDataAxis(nATL)
                Return CInt(.tDrawScale.nOffsetXX + (sX - sScaleMin) * .tDrawScale.sSFXX)
            End With
        End With
    End Function

    ''' <summary>
    ''' Screen Y grows downward, so the scaled distance is subtracted from nOffsetYY. The input must
    ''' already be log10, matching how LOG10 axes store their Y minimum. For example, offset 400,
    ''' min 0, sSFYY 100 and log value 2 give pixel 200.
    ''' </summary>
    Private Function cnvY(ByVal nPT As PlotType, ByVal nATL As AxisTypeLocation, ByVal sLog10Y As Single) As Integer
        Dim sScaleMin As Single
        With mtPlotData(nPT)
            sScaleMin = PlotScaleLim(.tPlotDataAxis(nATL), PlotButOptions.PO_Y_MIN_P)
            With .tPlotDataAxis(nATL)
                Return CInt(.tDrawScale.nOffsetYY - (sLog10Y - sScaleMin) * .tDrawScale.sSFYY)
            End With
        End With
    End Function

    ''' <summary>
    ''' Same arithmetic as cnvY. The caller passes a value in the same units as the axis limits,
    ''' which suits axes whose limits were not stored as log10.
    ''' </summary>
    Private Function cnvYLinear(ByVal nPT As PlotType, ByVal nATL As AxisTypeLocation, ByVal sY As Single) As Integer
        Dim sScaleMin As Single
        With mtPlotData(nPT)
            sScaleMin = PlotScaleLim(.tPlotDataAxis(nATL), PlotButOptions.PO_Y_MIN_P)
            With .tPlotDataAxis(nATL)
                Return CInt(.tDrawScale.nOffsetYY - (sY - sScaleMin) * .tDrawScale.sSFYY)
            End With
        End With
    End Function

    ''' <summary>
    ''' Inverse of cnvX without rounding. A cnvX then invCnvX round trip can therefore differ by up
    ''' to half a pixel's worth of value.
    ''' </summary>
    Private Function invCnvX(ByVal nPT As PlotType, ByVal nATL As AxisTypeLocation, ByVal nX As Integer) As Single
        Dim sScaleMin As Single
        With mtPlotData(nPT)
            sScaleMin = PlotScaleLim(.tPlotDataAxis(nATL), PlotButOptions.PO_X_MIN_P)
            With .tPlotDataAxis(nATL)
                Return (nX - .tDrawScale.nOffsetXX) / .tDrawScale.sSFXX + sScaleMin
            End With
        End With
    End Function

    ''' <summary>
    ''' Inverts cnvY and then raises 10 to the result, so it returns a linear value. For example,
    ''' pixel 200 with offset 400, sSFYY 100 and min 0 gives log 2 and returns 100.
    ''' </summary>
    Private Function invCnvY(ByVal nPT As PlotType, ByVal nATL As AxisTypeLocation, ByVal nY As Integer) As Single
        Dim sScaleMin As Single
        Dim sLog10Y As Single
        With mtPlotData(nPT)
            sScaleMin = PlotScaleLim(.tPlotDataAxis(nATL), PlotButOptions.PO_Y_MIN_P)
            With .tPlotDataAxis(nATL)
                sLog10Y = (.tDrawScale.nOffsetYY - nY) / .tDrawScale.sSFYY + sScaleMin
            End With
        End With
        Return CSng(Math.Pow(10, sLog10Y))
    End Function

#End Region

#Region " KeyParamVals CALC Combos "

    ''' <summary>
    ''' Each combo fixes four inputs and derives the rest; any other combo is handled as c4. The
    ''' lens check runs last so it sees the updated values.
    ''' </summary>
    Private Sub CalcParamVals(ByRef tKPVals As SystemStandardBasic.KeyParamVals)
        ' Calculates, ensures and ordered changing the remaining parameters for a given and fixed Left and Right Axis Key Parameter 
        Select Case BLS_KeyParamCombo
            Case SystemStandardBasic.KeyParamCombo.c1_DIM_OBJECT_SENSOR_RES_OBJECT_FWD
                ' Start in Plot 0
                CalcParamVals_DimObjectSensorResObjectFWD(tKPVals)
            Case SystemStandardBasic.KeyParamCombo.c2_DIM_OBJECT_SENSOR_RES_SENSOR_FWD
                ' Start in Plot 0
                CalcParamVals_DimObjectSensorResSensorWD(tKPVals)
            Case SystemStandardBasic.KeyParamCombo.c3_DIM_OBJECT_RES_OBJECT_SENSOR_FWD
                ' Start in Plot 1
                CalcParamVals_DimObjectResObjectSensorFWD(tKPVals)
            Case SystemStandardBasic.KeyParamCombo.c4_DIM_SENSOR_RES_OBJECT_SENSOR_FWD
                ' Start in Plot 1
                CalcParamVals_DimSensorResObjectSensorWD(tKPVals)
            Case Else
                CalcParamVals_DimSensorResObjectSensorWD(tKPVals)
        End Select
        GetLensesSTDSuitable()
    End Sub

    ''' <summary>
    ''' Order matters. Magnification comes from the two dimensions first, because the sensor LpMM is
    ''' obtained by dividing by it, and EFL and pixel count use the results.
    ''' </summary>
    Private Sub CalcParamVals_DimObjectSensorResObjectFWD(ByRef tKPVals As SystemStandardBasic.KeyParamVals)
        ' case c1: 'sDimObj-sDimSensor-sResObj-sFWD
        ' hence input: sDimObj-sDimSensor-sResObj-sFWD as per cases c1
        CalcPValMagFromDims(tKPVals)
        tKPVals.sResObjLpMM = CalcResLpmmFromRes(2, tKPVals.sResObjUM)
        ' For example, an object resolution of 20 gives 25 LpMM; with magnification 20/100 = 0.2,
        ' the sensor LpMM is 125.
        tKPVals.sResSensorLpMM = tKPVals.sResObjLpMM / tKPVals.sMagAbs
        tKPVals.sResSensorUM = CalcResFromResLpmm(ResConvFactorSensor, tKPVals.sResSensorLpMM)
        CalcPValEflFromFWD(tKPVals)
        CalcPValNosOfPixels(tKPVals)
    End Sub

    Private Sub CalcParamVals_DimObjectSensorResSensorWD(ByRef tKPVals As SystemStandardBasic.KeyParamVals)
        ' case c5: 'sDimObj-sDimSensor-sResSensor-sWD
        ' hence input: sDimObj-sDimSensor-sResSensor-sWD as per case c5
        CalcPValMagFromDims(tKPVals)
        tKPVals.sResSensorLpMM = CalcResLpmmFromRes(ResConvFactorSensor, tKPVals.sResSensorUM)
        ' The object LpMM is the sensor LpMM times magnification. For example, 125 * 0.2 = 25,
        ' which converts back to an object resolution of 20.
        tKPVals.sResObjLpMM = tKPVals.sResSensorLpMM * tKPVals.sMagAbs
        tKPVals.sResObjUM = CalcResFromResLpmm(2, tKPVals.sResObjLpMM)
        CalcPValEflFromFWD(tKPVals)
        CalcPValNosOfPixels(tKPVals)
    End Sub

    ''' <summary>
    ''' Here magnification comes from the two resolutions. Both LpMM values must therefore be
    ''' computed before CalcPValMagFromResLps, and the sensor dimension is derived only after that.
    ''' </summary>
    Private Sub CalcParamVals_DimObjectResObjectSensorFWD(ByRef tKPVals As SystemStandardBasic.KeyParamVals)
        ' case c7: 'sDimObj-sResObj-sResSensor-sFWD
        ' hence input: sDimObj-sResObj-sResSensor-sFWD as per cases c3, c5, c7
        tKPVals.sResObjLpMM = CalcResLpmmFromRes(2, tKPVals.sResObjUM)
        tKPVals.sResSensorLpMM = CalcResLpmmFromRes(ResConvFactorSensor, tKPVals.sResSensorUM)
        CalcPValMagFromResLps(tKPVals)
        CalcPValDimSensorFromDimObj(tKPVals)
        CalcPValEflFromFWD(tKPVals)
        CalcPValNosOfPixels(tKPVals)
    End Sub

    Private Sub CalcParamVals_DimSensorResObjectSensorWD(ByRef tKPVals As SystemStandardBasic.KeyParamVals)
        ' case c8: 'sDimSensor-sResObj-sResSensor-sWD
        ' hence input: sDimSensor-sResObj-sResSensor-sWD as per cases c4, c4, c8
        tKPVals.sResObjLpMM = CalcResLpmmFromRes(2, tKPVals.sResObjUM)
        tKPVals.sResSensorLpMM = CalcResLpmmFromRes(ResConvFactorSensor, tKPVals.sResSensorUM)
        CalcPValMagFromResLps(tKPVals)
        ' The sensor dimension is fixed here, so the object dimension is derived from it. For
        ' example, sensor 20 with magnification 0.2 gives object 100.
        CalcPValDimObjFromDimSensor(tKPVals)
        CalcPValEflFromFWD(tKPVals)
        CalcPValNosOfPixels(tKPVals)
    End Sub

#End Region

#Region " PvVal CALCS Basic "

    ''' <summary>
    ''' Computed as 1000/(factor*res). For example, factor 2 and res 20 give 25. A zero argument
    ''' makes the Double division give infinity rather than throw.
    ''' </summary>
    Private Function CalcResLpmmFromRes(ByVal sCnvFactor As Single, ByVal sRes As Single) As Single
        ' the 1000 is for conversion to mm
        Return CType((1000.0 / (sCnvFactor * sRes)), Single)
    End Function

    ''' <summary>
    ''' Uses the same formula as CalcResLpmmFromRes, so the two are mutual inverses for the same
    ''' factor: 25 with factor 2 returns 20.
    ''' </summary>
    Private Function CalcResFromResLpmm(ByVal sCnvFactor As Single, ByVal sResLpmm As Single) As Single
        Return CType((1000.0 / (sCnvFactor * sResLpmm)), Single)
    End Function

    Private Sub CalcPValDimObjFromDimSensor(ByRef tKPVals As SystemStandardBasic.KeyParamVals)
        ' Needs sMagAbs already set by the combo routine; while it is zero, the result is
        ' infinite.
        tKPVals.sDimObj = tKPVals.sDimSensor / tKPVals.sMagAbs
    End Sub

    Private Sub CalcPValDimSensorFromDimObj(ByRef tKPVals As SystemStandardBasic.KeyParamVals)
        tKPVals.sDimSensor = tKPVals.sDimObj * tKPVals.sMagAbs
    End Sub

    Private Sub CalcPValMagFromDims(ByRef tKPVals As SystemStandardBasic.KeyParamVals)
        tKPVals.sMagAbs = CalcPValMagFromDims(tKPVals.sDimObj, tKPVals.sDimSensor)
    End Sub

    ''' <summary>
    ''' Magnification is sensor size over object size, so 20 over 100 gives 0.2. The ByRef overload
    ''' of the same name writes this into sMagAbs.
    ''' </summary>
    Private Function CalcPValMagFromDims(ByVal sDimObj As Single, ByVal sDimSensor As Single) As Single
        Return CType((sDimSensor / sDimObj), Single)
    End Function

    Private Sub CalcPValMagFromResLps(ByRef tKPVals As SystemStandardBasic.KeyParamVals)
        tKPVals.sMagAbs = CalcPValMagFromResLps(tKPVals.sResObjLpMM, tKPVals.sResSensorLpMM)
    End Sub

    ''' <summary>
    ''' Magnification is object LpMM over sensor LpMM. For example, 25 over 125 gives 0.2, which
    ''' agrees with the size ratio when the inputs are consistent.
    ''' </summary>
    Private Function CalcPValMagFromResLps(ByVal sResObjLpMM As Single, ByVal sResSensorLpMM As Single) As Single
        Return CType((sResObjLpMM / sResSensorLpMM), Single)
    End Function

    Private Sub CalcPValNosOfPixels(ByRef tKPVals As SystemStandardBasic.KeyParamVals)
        ' the 1000 is for conversion to mm
        tKPVals.lNosOfPixels = CType((1000.0 * tKPVals.sDimSensor / tKPVals.sResSensorUM), Long)
    End Sub

    Private Sub CalcPValEflFromFWD(ByRef tKPVals As SystemStandardBasic.KeyParamVals)
        ' EFL = FWD*m/(m+1). For example, FWD 500 and magnification 0.2 give 100/1.2 ≈ 83.3.
        ' CalcPValMagFromFWD_EFL inverts this.
        tKPVals.sDistEFL = tKPVals.sDistFWD * tKPVals.sMagAbs / (tKPVals.sMagAbs + 1)
    End Sub

    ''' <summary>
    ''' Inverts CalcPValEflFromFWD: with n = EFL/FWD, magnification is n/(1-n). For example, EFL
    ''' 83.3 and FWD 500 give n ≈ 0.1667 and magnification 0.2. When EFL equals FWD, it returns 0
    ''' and clears bValidCalc. A non-positive result, such as when EFL exceeds FWD, is returned but
    ''' also clears bValidCalc.
    ''' </summary>
    Private Function CalcPValMagFromFWD_EFL(ByVal sFWD As Single, ByVal sEfl As Single, ByRef bValidCalc As Boolean) As Single
        Dim sNum As Single
        Dim sDenom As Single
        Dim sMag As Single

        If (sEfl <> sFWD) Then
            sNum = sEfl / sFWD
            sDenom = 1 - sNum
            sMag = sNum / sDenom
            If (sMag > 0) Then
                bValidCalc = True
            Else
                bValidCalc = False
            End If
            Return sMag
        Else
            bValidCalc = False
            Return 0
        End If
    End Function

#End Region

#Region " InitLists "

    Private Sub InitListKeyParamCombos()
        ' Fills the list only while it is empty, so repeated calls do not duplicate the four
        ' combos.
        If (mlist.Count = 0) Then
            mlist.Add(SystemStandardBasic.KeyParamCombo.c1_DIM_OBJECT_SENSOR_RES_OBJECT_FWD)
            mlist.Add(SystemStandardBasic.KeyParamCombo.c2_DIM_OBJECT_SENSOR_RES_SENSOR_FWD)
            mlist.Add(SystemStandardBasic.KeyParamCombo.c3_DIM_OBJECT_RES_OBJECT_SENSOR_FWD)
            mlist.Add(SystemStandardBasic.KeyParamCombo.c4_DIM_SENSOR_RES_OBJECT_SENSOR_FWD)
        End If
    End Sub

#End Region

#Region " My Plot Data Procedures   Axes and Curves"

    'This sub procedure initializes the plot data. That is it initializes the axes for the three plots, and establishes where these
    'axes should be relative to the standard full outlined rectangles. This call is once to initialize the Plot Data.
    Private Sub InitPlotDataAxesCurves()
        Dim nCodeBlock As Integer = 0
        Dim tDimAxis As PlotDataAxis

        ' First Dimensions Plot
        'INITPLOT1_______________________________________________________________________________
        With mtPlotData(nCodeBlock)
            .Initialize()
            .plotType = PlotType.DIMENSIONS
            'CODE TO ASSIGN TO EACH AXIS 
            'INITIALIZE LEFT AXIS
            ' Initialize the Axes and AxisLocations (LEFT, RIGHT, & MIDDLE)
            InitAxisDataOne(mtPlotData(nCodeBlock).tPlotDataAxis, "Object size", "mm", AxisTypeLocation.LEFT, AxisScaleType.LOG10, 1, 0.1, 1000, 10000, 1, 10)
            ' Initialize the Middle Axis
            InitAxisDataOne(.tPlotDataAxis, "Magnification", "", AxisTypeLocation.MID, AxisScaleType.LOG10, 0.1, 0.01, 10, 100, 1, 10)
            ' Initialize the Right Axis
            InitAxisDataOne(.tPlotDataAxis, "Sensor size", "mm", AxisTypeLocation.RIGHT, AxisScaleType.LOG10, 1, 0.1, 100, 1000, 1, 10)
            ' After the scale type, the arguments are current min, full min, current max, full
            ' max, minor interval and major interval. They are given in linear units and logged
            ' inside InitAxisDataOne for LOG10 axes, so 1 to 100 becomes 0 to 2.
            InitAxisDataOne(.tPlotDataAxis, "Sensor names", "mm", AxisTypeLocation.RIGHT_SENSORNAMES, AxisScaleType.LOG10, 1, 0.1, 100, 1000, 1, 10)
            ' assign the Inner data
            ' nAxisType = MID first
            tDimAxis = mtPlotData(nCodeBlock).tPlotDataAxis(AxisTypeLocation.MID)
        End With

        ' Second Resolutions Plot
        'INITPLOT2_______________________________________________________________________________
        nCodeBlock = 1
        With mtPlotData(nCodeBlock)
            .Initialize()
            .plotType = PlotType.RESOLUTIONS
            ' Initialize the Left Axis
            InitAxisDataOne(.tPlotDataAxis, "Object smallest feature size", "um", AxisTypeLocation.LEFT, AxisScaleType.LOG10, 1, 0.1, 100, 1000, 1, 10)
            ' Initialize the Middle Axis
            InitAxisDataOne(.tPlotDataAxis, "Magnification", "", AxisTypeLocation.MID, AxisScaleType.LOG10, 0.1, 0.01, 10, 100, 1, 10)
            ' Initialize the Right Axis
            InitAxisDataOne(.tPlotDataAxis, "Sensor pixel size", "um", AxisTypeLocation.RIGHT, AxisScaleType.LOG10, 1, 1, 100, 1000, 1, 10)
            InitAxisDataOne(.tPlotDataAxis, "Sensor names", "um", AxisTypeLocation.RIGHT_SENSORNAMES, AxisScaleType.LOG10, 1, 1, 100, 1000, 1, 10)
        End With

        ' Third FMD: Focal Magnification Distance Plot
        'INITPLOT3_______________________________________________________________________________
        nCodeBlock = 2
        With mtPlotData(nCodeBlock)
            .Initialize()
            .plotType = PlotType.DIMENSIONS
            ' Initialize the Left Axis
            InitAxisDataOne(.tPlotDataAxis, "FWD", "mm", AxisTypeLocation.LEFT, AxisScaleType.LOG10, 1, 1, 1000, 10000, 1, 10)
            ' Initialize the Middle Axis
            InitAxisDataOne(.tPlotDataAxis, "Magnification", "", AxisTypeLocation.MID, AxisScaleType.LOG10, 0.1, 0.01, 10, 100, 1, 10)
            ' Initialize the Right Axis
            InitAxisDataOne(.tPlotDataAxis, "EFL", "mm", AxisTypeLocation.RIGHT, AxisScaleType.LOG10, 1, 1, 100, 10000, 1, 10)
            InitAxisDataOne(.tPlotDataAxis, "Sensor names", "mm", AxisTypeLocation.RIGHT_SENSORNAMES, AxisScaleType.LOG10, 1, 1, 100, 10000, 1, 10)
        End With

        ' INITIALIZE THE PLOTS WITH THESE VARIABLE PARAMETERS IN MIND
        UpdatePlotDataBackCurves(mtPlotData(0), PlotType.DIMENSIONS)
        UpdatePlotDataBackCurves(mtPlotData(1), PlotType.RESOLUTIONS)
        ' The back-curve update reads only each plot's axis data, so the curve spacing for all
        ' three plots comes from their full LOG10 ranges.
        UpdatePlotDataBackCurves(mtPlotData(2), PlotType.DISTANCES)
    End Sub

    ''' <summary>
    ''' Writes the axis at index nAxisType. For LOG10 axes the Y limits, full range and intervals
    ''' are stored as log10 (a major interval of 10 becomes 1, a minor interval of 1 becomes 0);
    ''' other scale types keep them as passed. The X limits place the axis: LEFT gets 0 to 1, RIGHT
    ''' and RIGHT_SENSORNAMES get -1 to 0, and MID keeps -1 to 1. Finally the limits are copied as
    ''' defaults.
    ''' </summary>
    Private Sub InitAxisDataOne(ByRef plotDataAxis() As PlotDataAxis, ByVal szCaption As String, ByVal szUnit As String, ByVal nAxisType As AxisTypeLocation, ByVal nAxisScaleType As AxisScaleType, _
                      ByVal sYMinValCurr As Single, ByVal sYMinValFull As Single, ByVal sYMaxValCurr As Single, ByVal sYMaxValFull As Single, ByVal sYIntervalMinor As Single, ByVal sYIntervalMajor As Single)
        Dim nA, nB As Integer

        With plotDataAxis(nAxisType)
            .axisLocation = nAxisType
            .axisScaleType = nAxisScaleType
            .szCaption_Dim = szCaption
            .szUnit = szUnit
            ' Must come before any PlotScaleLimSet call, because it allocates the limit arrays
            ' being written.
            .Initialize()
            Select Case nAxisScaleType
                Case AxisScaleType.LOG10
                    PlotScaleLimSet(.sScaleLims, PlotButOptions.PO_Y_MIN_P, CType(Math.Log10(sYMinValCurr), Single))
                    .sYLogMinValFull = CType(Math.Log10(sYMinValFull), Single)
                    PlotScaleLimSet(.sScaleLims, PlotButOptions.PO_Y_MAX_M, CType(Math.Log10(sYMaxValCurr), Single))
                    .sYLogMaxValFull = CType(Math.Log10(sYMaxValFull), Single)
                    .sIntervalYMajor = CType(Math.Log10(sYIntervalMajor), Single)
                    .sIntervalYMinor = CType(Math.Log10(sYIntervalMinor), Single)
                Case Else
                    PlotScaleLimSet(.sScaleLims, PlotButOptions.PO_Y_MIN_P, sYMinValCurr)
                    .sYLogMinValFull = sYMinValFull
                    PlotScaleLimSet(.sScaleLims, PlotButOptions.PO_Y_MAX_M, sYMaxValCurr)
                    .sYLogMaxValFull = sYMaxValFull
                    .sIntervalYMajor = sYIntervalMajor
                    .sIntervalYMinor = sYIntervalMinor
            End Select
            nA = -1
            nB = 1
            Select Case nAxisType
                Case SystemStandardBasic.AxisTypeLocation.LEFT
                    nA = 0
                Case SystemStandardBasic.AxisTypeLocation.MID
                    'do nothing
                Case SystemStandardBasic.AxisTypeLocation.RIGHT, SystemStandardBasic.AxisTypeLocation.RIGHT_SENSORNAMES
                    nB = 0
            End Select
            PlotScaleLimSet(.sScaleLims, PlotButOptions.PO_X_MIN_P, nA)
            PlotScaleLimSet(.sScaleLims, PlotButOptions.PO_X_MAX_M, nB)
            ' Only slots 2 to 5 are saved as defaults; any other slot keeps its value in
            ' sScaleLimsDefault.
            PlotCopyScaleLimVals(.sScaleLims, .sScaleLimsDefault)
            ' initialize the default LimitIndexes for each plot and axis
        End With
    End Sub

    ' Here we set two things
    ' each scale lim for Xmin, Xmac, Ymin and Ymax at full values for both left and right axis
    ' Left at Xmin = 0 and Right axis at Xmax = 0 , this is tidy
    Private Sub PlotScaleLimsReset(ByVal nPlot As PlotType)
        Dim nAxis As AxisTypeLocation
        Dim nPl As Integer
        Dim nAxm As Integer
        ' Walks every AxisTypeLocation value from LEFT through RIGHT inclusive, restoring each
        ' one's saved defaults into its current limits.
        For nAxis = AxisTypeLocation.LEFT To AxisTypeLocation.RIGHT
            nPl = nPlot
            nAxm = nAxis
            ' set all scale limits to their default
            PlotCopyScaleLimVals(mtPlotData(nPl).tPlotDataAxis(nAxm).sScaleLimsDefault, mtPlotData(nPl).tPlotDataAxis(nAxm).sScaleLims)
        Next
    End Sub

    ''' <summary>
    ''' Arrays are reference types, so the target is written in place. Both arrays need at least six
    ''' elements for indices 2 to 5.
    ''' </summary>
    Private Sub PlotCopyScaleLimVals(ByVal sScaleLimSrcs() As Single, ByRef sScaleLimTrgs() As Single)
        Dim nLim As Integer
        For nLim = 2 To 5
            sScaleLimTrgs(nLim) = sScaleLimSrcs(nLim)
        Next
    End Sub

    ''' <summary>
    ''' Recomputes the left and right curve-value sets from each axis's full range; nPlot takes no
    ''' part in the calculation.
    ''' </summary>
    Private Sub UpdatePlotDataBackCurves(ByRef tPlotData As PlotData, ByVal nPlot As PlotType)
        UpdatePlotDataBackCurvesAxis(tPlotData, AxisTypeLocation.LEFT)
        UpdatePlotDataBackCurvesAxis(tPlotData, AxisTypeLocation.RIGHT)
    End Sub

    Private Sub UpdatePlotDataBackCurvesAxis(ByRef tPlotData As PlotData, ByVal nAxis As AxisTypeLocation)
        Dim sPlotScaleMinYLog As Single
        Dim sPlotScaleMaxYLog As Single

        ' Uses the full log10 range rather than the current limits, so changing the limits does
        ' not change the curve set. Axes that are not LOG10 leave their arrays untouched.
        With (tPlotData.tPlotDataAxis(nAxis))
            ' redefine backgroundcurves for this axes
            sPlotScaleMinYLog = .sYLogMinValFull
            sPlotScaleMaxYLog = .sYLogMaxValFull
            ' set each plot/axis to YLOGMIN and MAX
            Select Case .axisScaleType
                Case AxisScaleType.LOG10
                    If (nAxis = AxisTypeLocation.LEFT) Then
                        UpdatePlotDataBackCurvesAxisLog(sPlotScaleMaxYLog, sPlotScaleMinYLog, tPlotData.nBCNos_LHS, tPlotData.sBCVals_LHS)
                    Else
                        UpdatePlotDataBackCurvesAxisLog(sPlotScaleMaxYLog, sPlotScaleMinYLog, tPlotData.nBCNos_RHS, tPlotData.sBCVals_RHS)
                    End If
                Case Else
            End Select
        End With
    End Sub

    ''' <summary>
    ''' Steps from the minimum to the maximum log10 value in increments of 0.0999 and stores 10
    ''' raised to each step. For example, a range of 0 to 2 writes 21 values, from 1 up to 10^1.998
    ''' ≈ 99.5. nBCNos is then replaced by the number of values actually written.
    ''' </summary>
    Private Sub UpdatePlotDataBackCurvesAxisLog(ByVal sPlotScaleMaxYLog As Single, ByVal sPlotScaleMinYLog As Single, _
        ByRef nBCNos As Integer, ByRef sBCVals() As Single)
        ' all curves share the same x-axis
        Dim sTemp, sTemper As Single
        Dim sBCVal As Single
        Dim sXValLog As Single
        Dim nBC As Integer

        sTemp = sPlotScaleMaxYLog - sPlotScaleMinYLog
        sTemper = CType(Math.Pow(10, sPlotScaleMinYLog), Single)
        nBC = 0
        ' The first size is 10 per decade plus one. For example, a range of 2 gives 21 slots, and
        ' CType rounds to the nearest integer.
        nBCNos = CType((10 * sTemp + 1), Integer)
        ReDim sBCVals(nBCNos - 1)
        For sXValLog = sPlotScaleMinYLog To sPlotScaleMaxYLog Step CType(0.0999, Single)
            sBCVal = CType(Math.Pow(10, sXValLog), Single)
            sBCVals(nBC) = sBCVal
            nBC = nBC + 1
        Next
        nBCNos = nBC
        ' Keeps the written values at indices 0 to nBCNos-1; callers take the count from nBCNos.
        ReDim Preserve sBCVals(nBCNos)
    End Sub

    ''' <summary>
    ''' Builds both curve families from the counts in nBCNos_LHS and nBCNos_RHS, so
    ''' UpdatePlotDataBackCurves must have filled those sets first.
    ''' </summary>
    Private Sub UpdatePlotDataBackCurvesDefine(ByRef tPlotData As PlotData, ByVal nPlot As PlotType, ByVal nAxisPrimary As AxisTypeLocation, ByVal sYValPrimary As Single, _
                                ByVal nAxisSecondary As AxisTypeLocation, ByVal sYValSecondary As Single)
        Dim n25a, n25b As Integer
        Dim n24L, n24R As Integer
        Dim nc As Integer

        ' just need the backcurve numbers and the array of curve values
        n24L = tPlotData.nBCNos_LHS
        n24R = tPlotData.nBCNos_RHS
        ' Each family runs over the other axis's value set. The primary family is therefore sized
        ' by the secondary side's count, and the secondary family by the primary side's count.
        If nAxisSecondary = AxisTypeLocation.LEFT Then
            n25a = n24L - 1
            n25b = n24R - 1
        Else
            n25a = n24R - 1
            n25b = n24L - 1
        End If

        ReDim tPlotData.tBCurvesFromPrimary(n25a)
        For nc = 0 To n25a
            ' define the new values for the curve one nc
            tPlotData.tBCurvesFromPrimary(nc) = UpdateBCCurveOne(nPlot, tPlotData, nc, nAxisPrimary, sYValPrimary, nAxisSecondary)
        Next

        ReDim tPlotData.tBCurvesFromSecondary(n25b)
        For nc = 0 To n25b
            ' define the new values for the curve one nc
            tPlotData.tBCurvesFromSecondary(nc) = UpdateBCCurveOne(nPlot, tPlotData, nc, nAxisSecondary, sYValSecondary, nAxisPrimary)
        Next
    End Sub

    ''' <summary>
    ''' Fixes one side at sYValPrimary, takes the other from entry nCurve of that side's value set,
    ''' and computes the middle value. LEFT and RIGHT are read back as object and sensor whichever
    ''' side was primary. DIMENSIONS uses the size ratio, RESOLUTIONS converts both values to LpMM
    ''' first, and any other plot treats LEFT as FWD and RIGHT as EFL.
    ''' </summary>
    Private Function UpdateBCCurveOne(ByVal nPlot As PlotType, ByVal tPlotData As PlotData, ByVal nCurve As Integer, _
                    ByVal nAxisPrimary As AxisTypeLocation, ByVal sYValPrimary As Single, ByVal nAxisSecondary As AxisTypeLocation) As BackGroundCurve

        Dim sYValSecondCalc As Single
        Dim tBC As BackGroundCurve

        tBC = New BackGroundCurve()
        ' Calc the Second ary sYVal
        If nAxisSecondary = AxisTypeLocation.LEFT Then
            sYValSecondCalc = tPlotData.sBCVals_LHS(nCurve)
        Else
            sYValSecondCalc = tPlotData.sBCVals_RHS(nCurve)
        End If

        'initialize the background curve
        tBC.Initialize()
        ' set each element of the first tBCurve
        tBC.sVals(nAxisPrimary) = sYValPrimary
        ' Initialize has already sized sVals to three slots and set the curve valid. Only the Case
        ' Else branch below can change that validity.
        tBC.sVals(nAxisSecondary) = sYValSecondCalc
        ' cal the Mag value
        Dim sDimObj As Single
        Dim sDimSensor As Single
        sDimObj = tBC.sVals(AxisTypeLocation.LEFT)
        sDimSensor = tBC.sVals(AxisTypeLocation.RIGHT)
        Dim sResObjLpMM As Single
        Dim sResSensorLpMM As Single
        Select Case nPlot
            Case PlotType.DIMENSIONS
                tBC.sVals(AxisTypeLocation.MID) = CalcPValMagFromDims(sDimObj, sDimSensor)
                tBC.bValidCurve = True
                tBC.curveColour = SystemMivanexConfiguration.MIVANEX_GREEN_LITE
            Case PlotType.RESOLUTIONS
                ' For example, an object value of 20 gives 25 LpMM; paired with a sensor value
                ' whose LpMM is 125, the middle value is 0.2.
                sResObjLpMM = CalcResLpmmFromRes(2, sDimObj)
                sResSensorLpMM = CalcResLpmmFromRes(ResConvFactorSensor, sDimSensor)
                tBC.sVals(AxisTypeLocation.MID) = CalcPValMagFromResLps(sResObjLpMM, sResSensorLpMM)
                tBC.bValidCurve = True
                tBC.curveColour = SystemMivanexConfiguration.MIVANEX_BLUE_LITE
            Case Else
                ' bValidCurve is passed ByRef, so an EFL equal to or above FWD marks the curve
                ' invalid.
                tBC.sVals(AxisTypeLocation.MID) = CalcPValMagFromFWD_EFL(sDimObj, sDimSensor, tBC.bValidCurve)
                tBC.curveColour = SystemMivanexConfiguration.MIVANEX_PINK_TRANS
        End Select
        Return tBC
    End Function
#End Region

End Module
