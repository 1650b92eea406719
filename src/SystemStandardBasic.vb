Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility
Imports System.Drawing.Printing
Imports System.Windows.Forms
Imports System.Drawing.Drawing2D


Partial Module SystemStandardBasic
    '
    ' Local structures
    Private mtKeyParamVals As KeyParamVals = New KeyParamVals
    Private mnKeyParamCombo As KeyParamCombo
    Private mlist As List(Of KeyParamCombo) = New List(Of KeyParamCombo) 

    '
    ' Local constants
    Const RES_CONV_FACTOR_COMFORTABLE As Single = 4 '4u min - but include fudge for now
    Const RES_CONV_FACTOR_MINIMAL As Single = 2 '2um min - sampled rez only
    Const RES_CONV_FACTOR_OBJECT As Single = 2 '2um min - nyquist limit on object
    '
    Private mnResConvFactorSensorType As BLS_ResConversionFactorSensor = BLS_ResConversionFactorSensor.COMFORTABLE
    '
    Private mnKeyValPrimary(2) As AxisTypeLocation
    Private Const NOS_OF_PLOTS As Integer = 2
    Private Const SUB_PLOTS_AXES As Integer = 2
    Private Const SUB_PLOT_SENSOR_NAMES As Integer = 3
    Private Const MAX_BUTTONS As Integer = 6
    '
    Private mrectScaleLimButtons(SUB_PLOTS_AXES, SUB_PLOT_SENSOR_NAMES - 1, MAX_BUTTONS) As Rectangle
    '
    Private mtPlotData(NOS_OF_PLOTS) As PlotData
    '
    ' holdings for sensor data
    Private mnSensorBoxesPerDecade(NOS_OF_PLOTS - 1) As Integer
    Const SENSOR_BOXES_PER_DECADE_MAX As Integer = 9
    Const HIT_CHK_NO_ITEM As Integer = -1
    Const HIT_CHK_NO_BOX As Integer = -1
    Private mtSensorBoxes(NOS_OF_PLOTS - 1) As SensorBoxesPerPlot
    '
    'To hold a list of sensor items vaguely matching the current parameters by poss. size, type, etc.
    Private mnSensorInListHitChk As Integer =-1 'item selected from current sensor money shot(;-) list - ignored for MultiSense
    Private mcolSensorInListHitChk As VB.Collection = New VB.Collection 'sensor to show for money shot
    Private mcolSuitableLenses As VB.Collection = New VB.Collection   'Collection of Assoc Suitable Lenses to show for the sensor
    Private mcolLensInListHitChk As VB.Collection = New VB.Collection   'Collection of possible selected Suitable Lenses to show for the sensor
    '
    Private mtSensorsCameras() As Sensor 'all the cameras
    ''' <summary>
    ''' Count for mtSensorsCameras.
    ''' </summary>
    Private mlSensorsCameras As Long
    Private mtSensorsStandard_Unused() As Sensor ' standard sensors within core
    Private mnSensorsStandard_Unused As Integer
    Private mtLensesSTD() As LensBLS '
    ''' <summary>
    ''' Count for mtLensesSTD.
    ''' </summary>
    Private mnLensesSTD As Integer
    Private msLensesMagRangeSF As Single 'multiply by the max(0.25,min(4,res conv)) - used to determine suitability
    '
    Private mtLensMarkers() As LensPixMarker
    ''' <summary>
    ''' Count for mtLensMarkers.
    ''' </summary>
    Private mnLensMarkers As Integer
    Private mtLensMarkerBoxes As LensMarkerBoxesPerPlot
    '
    Const LENS_BOXES_PER_DECADE_MAX As Integer = 9
    Private mnLensMarkerBoxesPerDecade As Integer
    '
    Private mrectSuitableLenses As Rectangle
    Private mszSuitableLensesCaption As String
    '
    Private mszLensInListHitChkCaption As String
    Private mnLensInColHitChk As Integer
    Private mbLensHitChkDisplay As Boolean 'display the suitable lenses as HitChk or as list (true = HitChk)
    Private mnLensListHeight As Integer '?used to keep track of the HitChk line of lenses above the backcurves
    '
    Private mnSensorChoices_CAItem As Integer = SENSOR_CHOICE_CA_TYPE_ALL 'currently selected camera adapter type

    '
    Const SENSOR_CHOICE_CA_TYPE_ALL As Integer = -1
    ''' <summary>
    ''' Keeps list rows non-negative: -1 (all adapters) + 1 = row 0.
    ''' </summary>
    Const SENSOR_CHOICE_CA_OFFSET As Integer = 1
    '
    Dim mbFlagShowScaleButtons As Boolean = False
    Dim mbFlagShowBackCurvesFromPrimaryVal As Boolean = True 'show whole backCurve set based on primary keyparam - ie res
    Dim mbFlagShowBackCurvesFromSecondaryVal As Boolean = True 'show selected backCurve set based on secondary keyparam - ie dims for res
    Dim mbFlagShowCameraSensors As Boolean = True 'for moneyshot - otherwise standard sensors - 
    Dim mbFlagShowLenses As Boolean = True
    '
    Private Const SENSOR_MARKER_LEN As Integer = 5
    Private Const SENSOR_TEXT_OFFSET As Integer = 10
    Private Const SENSOR_TEXT_OFFSET_RH As Integer = 2
    '
    '
    ' I/O plotting
    Private Const PLOT_RES As PlotType = PlotType.RESOLUTIONS
    Private Const AXIS_IMG As AxisTypeLocation = AxisTypeLocation.RIGHT
    '
    'so that we pick the right data from the right pixel boundary: MTF & focus.
    Const MTF_AT_50PC As Single = 0.40397  '(AlignSystem.c is very accurate)
    '
    Private mnSensorPlotClicked As PlotType
    '
    Private msSensorHitRegionYMax As Single
    Private msSensorHitRegionYMin As Single
    '
    'Max and min pixel boundaries for plot [used when coord xfer by user clicking-Drag sense]
    Private mnInDragPlot As PlotType
    Private mnInDragAxis As AxisTypeLocation
    ''' <summary>
    ''' Gap in physical dots between the plot and its frame.
    ''' </summary>
    Const OFFSET_X_L = 1     'gap in physical dots - FormGeometricOpticsMainPlot 
    Const OFFSET_Y = 1      'gap in physical dots - FormGeometricOpticsMainPlot 
    '
     Property BLS_LensListHeight() As Integer
        Get
            Return mnLensListHeight
        End Get
        Set(ByVal Value As Integer)
            mnLensListHeight = Value
        End Set
    End Property
    Property BLS_HitChkLensCaption() As String
        Get
            Return mszLensInListHitChkCaption
        End Get
        Set(ByVal Value As String)
            mszLensInListHitChkCaption = Value
        End Set
    End Property
    Property BLS_HitChkLensInCol() As Integer
        Get
            Return mnLensInColHitChk
        End Get
        Set(ByVal Value As Integer)
            ' Values from 0 to Count inclusive are accepted, and anything else is silently dropped
            ' so the previous value stays. 0 is accepted even though collection positions start at
            ' 1.
            If Value >= 0 And Value <= mcolLensInListHitChk.Count Then
                mnLensInColHitChk = Value
            End If
        End Set
    End Property
    Property BLS_HitChkLensDialogDisplay() As Boolean
        Get
            Return mbLensHitChkDisplay
        End Get
        Set(ByVal Value As Boolean)
            mbLensHitChkDisplay = Value
        End Set
    End Property
    Property BLS_HitChkSensor() As Integer
        Get
            Return mnSensorInListHitChk
        End Get
        Set(ByVal Value As Integer)
            mnSensorInListHitChk = Value
        End Set
    End Property
    Public Sub BLS_ApplyDataForSensor()
        Dim nSensorItem As Integer
        ' This must already hold a valid index into mtSensorsCameras; at its starting value of -1
        ' the array read below fails.
        nSensorItem = BLS_HitChkSensor
        ' The HEIGHT element of the camera's full size feeds the sensor dimension and the WIDTH
        ' element feeds the sensor resolution. Nothing is resynchronised afterwards.
        BLS_KeyParamValDimSensor = mtSensorsCameras(nSensorItem).sSizeFullSize(ValteLixConsts.SpecObjSizeDim.enSOS_height)
        BLS_KeyParamValResSensor = mtSensorsCameras(nSensorItem).sSizeFullSize(ValteLixConsts.SpecObjSizeDim.enSOS_width)
    End Sub
    Public Sub BLS_ApplyDataForSensor(ByVal nItem As Integer)
        'Called to apply the sensor data from current MultiSensor stuff
        Dim nSensorItem As Integer
        ' VB collections count from 1, so 0 is never a valid position in mcolSensorInListHitChk;
        ' it stands for the "All Camera adapters" choice and leaves the key values untouched.
        If nItem = 0 Then
            Exit Sub 'All Camera Adapter types selected - so lest does nothing (prob. want to make it All Cameras or All stanadrd sensors?)
        End If
        ' Each collection item is an index into mtSensorsCameras, not the camera itself.
        nSensorItem = mcolSensorInListHitChk(nItem)
        BLS_HitChkSensor = nSensorItem
        Call BLS_ApplyDataForSensor()
    End Sub
    Public Sub BLS_ApplyDataForLens(ByVal nItem As Integer)
        'Called to apply the sensor data from current suitable lenses
        BLS_HitChkLensInCol = nItem
        Call BLS_ApplyDataForLens()
    End Sub
    Public Sub BLS_ApplyDataForLens()
    End Sub

    Public Function BLS_MultiSensorCaption(ByVal nHitChkStatus As BasicHitChkOptions, ByVal bForPopupMenu As Boolean) As String

        Dim szObjSizeDim As String
        Dim szDiagWidthHeight As String
        Dim sValYMax As String
        Dim sValYMin As String
        '
        ' Do Caption 1 - Actual Sensor
        ' The name and type etc
        If bForPopupMenu = True Then
            ' The "0 " pattern puts the space before the label, e.g. "5 Cameras".
            BLS_MultiSensorCaption = Format(BLS_MultiSensorsNos, "0 ") & "Cameras"
        Else
            BLS_MultiSensorCaption = "Selected Cameras: " & Format(BLS_MultiSensorsNos, "0 ") & "units"
        End If
        '
        ' object or sensor
        szObjSizeDim = ""
        ' For a line sensor the word "size" replaces diagonal, height or width.
        If BLS_KeyParamLineSensor = True Then
            szObjSizeDim = "size" 'prevent disp object as a width 
        Else
            Select Case BLS_KeyParamObjSizeDimType
                Case ValteLixConsts.SpecObjSizeDim.enSOS_dia
                    szObjSizeDim = "diagonal"
                Case ValteLixConsts.SpecObjSizeDim.enSOS_height
                    szObjSizeDim = "height"
                Case ValteLixConsts.SpecObjSizeDim.enSOS_width
                    szObjSizeDim = "width"
            End Select
        End If
        '
        If mnSensorPlotClicked = PlotType.DIMENSIONS Then
            ' Letters that are not number placeholders are copied as written, so 12.34 formats as
            ' "12.3mm" and 3.45 as "3.5um". The unit follows whichever plot was clicked.
            szDiagWidthHeight = "0.0mm"
        Else
            szDiagWidthHeight = "0.0um"
        End If
        '
        sValYMax = Format(msSensorHitRegionYMax, szDiagWidthHeight)
        sValYMin = Format(msSensorHitRegionYMin, szDiagWidthHeight)
        ' A click on the sensor names box shows the Min to Max range. Any other hit shows only the
        ' Max value.
        If nHitChkStatus = BasicHitChkOptions.SENSOR_NAMES_BOX Then
            If mnSensorPlotClicked = PlotType.DIMENSIONS Then
                BLS_MultiSensorCaption = BLS_MultiSensorCaption & " with " & szObjSizeDim & " from " & sValYMin & " to " & sValYMax
            Else
                BLS_MultiSensorCaption = BLS_MultiSensorCaption & " with resolution from " & sValYMin & " to " & sValYMax
            End If
        Else
            If mnSensorPlotClicked = PlotType.DIMENSIONS Then
                BLS_MultiSensorCaption = BLS_MultiSensorCaption & " with " & szObjSizeDim & " " & sValYMax
            Else
                BLS_MultiSensorCaption = BLS_MultiSensorCaption & " with resolution " & sValYMax
            End If
        End If
        '
        If bForPopupMenu = True Then
            ' The popup caption spans two lines: the summary line, then a header naming the
            ' columns of the item lines.
            BLS_MultiSensorCaption = BLS_MultiSensorCaption & vbCrLf
        End If
        '
        If bForPopupMenu = True Then
            ' The header order matches the item lines: the clicked plot's value first, then the
            ' other value in brackets.
            If mnSensorPlotClicked = PlotType.DIMENSIONS Then
                BLS_MultiSensorCaption = BLS_MultiSensorCaption & "Sensor " & szObjSizeDim & "  & pixel size"
            Else
                BLS_MultiSensorCaption = BLS_MultiSensorCaption & "Sensor pixel size & " & szObjSizeDim
            End If
        End If
    End Function
    '
    Public Function BLS_MultiSensorsNos() As Integer
        'How many possible sensor items are there in the suitable sensors collection?
        BLS_MultiSensorsNos = mcolSensorInListHitChk.Count
    End Function

    Public Function BLS_MultiLensNos() As Integer

        'How many possible lens items are there in the suitable lenses collection?
        BLS_MultiLensNos = mcolLensInListHitChk.Count

    End Function
    ''' <summary>
    ''' Maps a 1-based position in the suitable-sensor collection to its camera, then returns that
    ''' camera's lPtrCamera.
    ''' </summary>
    Private Function BLS_MultiSensorItemPtr(ByVal nItem As Integer) As Long
        'return the memory ptr (back to actual item) for the item in the possible sensors lists
        Dim nSensorItem As Integer

        nSensorItem = mcolSensorInListHitChk(nItem)
        BLS_MultiSensorItemPtr = mtSensorsCameras(nSensorItem).lPtrCamera

    End Function
    Public Function BLS_MultiSensorItemDescForPopupMenu(ByVal nItem As Integer) As String

        Dim nSensorItem As Integer
        Dim nPlot As PlotType 'clicked uom
        Dim nPlotOther As PlotType 'other key uom 'use for deciding what to present
        Dim szDWH As String
        '
        nSensorItem = mcolSensorInListHitChk(nItem)
        '
        BLS_MultiSensorItemDescForPopupMenu = ""
        nPlot = mnSensorPlotClicked
        If nPlot = PlotType.DIMENSIONS Then
            nPlotOther = PlotType.RESOLUTIONS
        Else
            nPlotOther = PlotType.DIMENSIONS
        End If
        szDWH = ""
        If BLS_KeyParamLineSensor = True Then
            szDWH = "" 'prevent disp object as a width 
        Else
            Select Case BLS_KeyParamObjSizeDimType
                Case ValteLixConsts.SpecObjSizeDim.enSOS_dia
                    szDWH = "d"
                Case ValteLixConsts.SpecObjSizeDim.enSOS_height
                    szDWH = "h"
                Case ValteLixConsts.SpecObjSizeDim.enSOS_width
                    szDWH = "w"
            End Select
        End If
        '
        With mtSensorsCameras(nSensorItem)
            If nPlot = PlotType.DIMENSIONS Then
                BLS_MultiSensorItemDescForPopupMenu = BLS_MultiSensorItemDescForPopupMenu & " " & Format(.sSizeFullSize(nPlot), "0.0mm")
                ' The closing bracket sits inside the format string, so 3.45 gives " [3.5um]". A
                ' full entry reads like " 11.3mm [3.5um]  name".
                BLS_MultiSensorItemDescForPopupMenu = BLS_MultiSensorItemDescForPopupMenu & " [" & Format(.sSizeFullSize(nPlotOther), "0.0um]") 
            Else
                BLS_MultiSensorItemDescForPopupMenu = BLS_MultiSensorItemDescForPopupMenu & " " & Format(.sSizeFullSize(nPlot), "0.0um")
                BLS_MultiSensorItemDescForPopupMenu = BLS_MultiSensorItemDescForPopupMenu & " [" & Format(.sSizeFullSize(nPlotOther), "0.0mm]")
            End If
            BLS_MultiSensorItemDescForPopupMenu = BLS_MultiSensorItemDescForPopupMenu & "  " & .szName
            ' The adapter name is added only when all adapters are listed, because otherwise every
            ' entry shares one adapter.
            If BLS_SensorOptions_CAType = SENSOR_CHOICE_CA_TYPE_ALL Then
                BLS_MultiSensorItemDescForPopupMenu = BLS_MultiSensorItemDescForPopupMenu & ": " & GetCameraAdapterName(.nCAItem)
            End If
        End With
    End Function
    ''' <summary>
    ''' Maps a 1-based position in mcolLensInListHitChk to its entry in mtLensesSTD, then returns
    ''' that lens's lPtrLens.
    ''' </summary>
    Private Function BLS_MultiLensItemPtr(ByVal nItem As Integer) As Long
        'return the memory ptr (back to actual item) for the item in the possible lens list
        Dim nLensItem As Integer

        nLensItem = mcolLensInListHitChk(nItem)
        BLS_MultiLensItemPtr = mtLensesSTD(nLensItem).lPtrLens

    End Function
    Public Function BLS_MultiLensesDescTest() As String
        Dim nLenses As Integer
        Dim nItem As Integer
        Dim nLensItem As Integer
        Dim szDesc As String = ""

        nLenses = mcolLensInListHitChk.Count
        ' An empty collection still returns text rather than an empty string.
        If nLenses = 0 Then
            szDesc = ": no lenses" & vbCrLf
        Else
            ' Collection positions run from 1 to Count. Each line gives the position, the
            ' mtLensesSTD index and the lens name.
            For nItem = 1 To nLenses
                nLensItem = mcolLensInListHitChk(nItem)
                szDesc = szDesc & nItem & " " & nLensItem & " " & mtLensesSTD(nLensItem).szName
                szDesc = szDesc & vbCrLf
            Next nItem
        End If
        BLS_MultiLensesDescTest = szDesc
    End Function
    Public Sub BLS_KeyItemsAllClone(ByVal nKeyParamComboSrc As KeyParamCombo, ByRef nKeyParamComboTrg As KeyParamCombo, _
                                   ByVal tKeyParamValsSrc As KeyParamVals, ByRef tKeyParamValsTrg As KeyParamVals, _
                                   ByVal nResConvFactorSensorTypeSrc As BLS_ResConversionFactorSensor, _
                                  ByRef nResConvFactorSensorTypeTrg As BLS_ResConversionFactorSensor, _
                                   ByVal nKeyValPrimarySrc() As AxisTypeLocation, _
                                   ByRef nKeyValPrimaryTrg() As AxisTypeLocation)
        'So BLS can be dealt with by Generic Sync procedure without having to sort key params
        nKeyParamComboTrg = nKeyParamComboSrc
        ' The target comes first and the source second, the reverse of this routine's own
        ' parameter order.
        Call BLS_KeyParamsClone(tKeyParamValsTrg, tKeyParamValsSrc)
        'currently 1 globally reflects other variables - think as is
        nResConvFactorSensorTypeTrg = nResConvFactorSensorTypeSrc
        ' Assumes DIMENSIONS to DISTANCES are consecutive values that fit in both arrays. The
        ' arrays are passed in and are not resized here.
        For i As PlotType = PlotType.DIMENSIONS To PlotType.DISTANCES
            nKeyValPrimaryTrg(i) = nKeyValPrimarySrc(i)
        Next i
    End Sub
    ''' <summary>
    ''' Only these eight fields are copied. sDistEFL and sMagAbs in the target keep whatever they
    ''' held.
    ''' </summary>
    Private Sub BLS_KeyParamsClone(ByRef tKeyParamValsTrg As KeyParamVals, ByRef tKeyParamValsSrc As KeyParamVals)
        With tKeyParamValsTrg
            .sDimObj = tKeyParamValsSrc.sDimObj
            .sDimSensor = tKeyParamValsSrc.sDimSensor
            .sResObjUM = tKeyParamValsSrc.sResObjUM
            .sResSensorUM = tKeyParamValsSrc.sResSensorUM
            .sDistFWD = tKeyParamValsSrc.sDistFWD
            .bLineScan = tKeyParamValsSrc.bLineScan
            .nObjSizeDimType = tKeyParamValsSrc.nObjSizeDimType
            .bOverRideSensorData = tKeyParamValsSrc.bOverRideSensorData
        End With
    End Sub
    Public Sub BLS_KeyItemsAllBackup(ByRef nKeyParamComboBkup As KeyParamCombo, ByRef tKeyParamValsBkup As KeyParamVals, _
                                  ByRef nResConvFactorSensorTypeBkup As BLS_ResConversionFactorSensor, _
                                  ByRef nKeyValPrimaryBkup() As AxisTypeLocation)
        ' The combo is copied raw, so a later restore brings back exactly this combo without any
        ' primary axis resync.
        nKeyParamComboBkup = mnKeyParamCombo
        Call BLS_KeyParamsClone(tKeyParamValsBkup, mtKeyParamVals)
        'currently i reflects other variables - think so far
        nResConvFactorSensorTypeBkup = mnResConvFactorSensorType

        ' The caller's array must already have room up to DISTANCES.
        For i As PlotType = PlotType.DIMENSIONS To PlotType.DISTANCES
            nKeyValPrimaryBkup(i) = mnKeyValPrimary(i)
        Next i
    End Sub
    ''' <summary>
    ''' Fields are assigned directly rather than through the properties, so neither
    ''' KeyParamPrimarySync nor any other setter logic runs. The primaries come back exactly as
    ''' saved.
    ''' </summary>
    Public Sub BLS_KeyParamsRestore(ByVal nKeyParamComboBkup As KeyParamCombo, ByVal tKeyParamValsBkup As KeyParamVals, _
                                   ByVal nResConvFactorSensorTypeBkup As BLS_ResConversionFactorSensor, _
                                  ByVal nKeyValPrimaryBkup() As AxisTypeLocation)
        'So BLS can be dealt with by Generic Sync procedure without having to sort key params
        mnKeyParamCombo = nKeyParamComboBkup
        With mtKeyParamVals
            .sDimObj = tKeyParamValsBkup.sDimObj
            .sDimSensor = tKeyParamValsBkup.sDimSensor
            .sResObjUM = tKeyParamValsBkup.sResObjUM
            .sResSensorUM = tKeyParamValsBkup.sResSensorUM
            .sDistFWD = tKeyParamValsBkup.sDistFWD
            .bLineScan = tKeyParamValsBkup.bLineScan
            .nObjSizeDimType = tKeyParamValsBkup.nObjSizeDimType
            .bOverRideSensorData = tKeyParamValsBkup.bOverRideSensorData
        End With
        'currently i reflects other variables - think so far
        mnResConvFactorSensorType = nResConvFactorSensorTypeBkup
        '
        For i As PlotType = PlotType.DIMENSIONS To PlotType.DISTANCES
            mnKeyValPrimary(i) = nKeyValPrimaryBkup(i)
        Next i
    End Sub
    '
#Region "Sensor Conditions on Primary V Secondary"
    '
    Public Property BLS_KeyParamCombo() As KeyParamCombo
        Get
            BLS_KeyParamCombo = mnKeyParamCombo
        End Get
        Set(ByVal Value As KeyParamCombo)
            ' NOTE - GENERAL code to Syncrhonise currently resident in Basic as does his from core space
            ' ie Line scan sensor
            mnKeyParamCombo = Value
            'so think what we need - possibly set primary by calling code if needed
            KeyParamPrimarySync()
        End Set
    End Property
    ''' <summary>
    ''' Stores the combo without KeyParamPrimarySync, so the caller sets the primary axes explicitly
    ''' afterwards.
    ''' </summary>
    Private Sub BLS_KeyParamComboSetBySensor(ByVal Value As KeyParamCombo)
        mnKeyParamCombo = Value
    End Sub
    Public Function BLS_KeyParamIndependant(ByVal paramToChk As KeyParamType) As Boolean
        ' KeyParamCombo acts as a set of bit flags for the independent parameters. Any non-zero
        ' overlap with the flag converts to True under Option Strict Off.
        BLS_KeyParamIndependant = (paramToChk And BLS_KeyParamCombo)
    End Function
    '
    Private Function BLS_KeyParamIndependant(ByVal nPlot As PlotType, ByVal nAxisType As AxisTypeLocation) As Boolean
        Dim nKeyParamType As KeyParamType

        ' Turns a plot and axis pair into the single key parameter flag tested against the current
        ' combo.
        nKeyParamType = PlotKeyParamType(nPlot, nAxisType)

        BLS_KeyParamIndependant = BLS_KeyParamIndependant(nKeyParamType)
    End Function
    '
    Public Property BLS_KeyParamPrimary(ByVal nPlot As PlotType) As AxisTypeLocation
        Get
            BLS_KeyParamPrimary = mnKeyValPrimary(nPlot)
        End Get
        Set(ByVal nAxisType As AxisTypeLocation)
            mnKeyValPrimary(nPlot) = nAxisType
        End Set
    End Property
    ''' <summary>
    ''' Moves combos whose dimension is object-based onto the matching sensor-based combo. Combos
    ''' already sensor-based are left as they are.
    ''' </summary>
    Private Sub KeyParamSyncForSensor()
        ' Make sensor axis independent - always for dims
        ' It should be set as such for moneyshot so sync shouldn't be changing anything
        Select Case BLS_KeyParamCombo
            Case KeyParamCombo.c1_DIM_OBJECT_SENSOR_RES_OBJECT_FWD
                BLS_KeyParamComboSetBySensor(KeyParamCombo.c2_DIM_OBJECT_SENSOR_RES_SENSOR_FWD)
                BLS_KeyParamPrimary(PlotType.RESOLUTIONS) = AxisTypeLocation.RIGHT
            Case KeyParamCombo.c2_DIM_OBJECT_SENSOR_RES_SENSOR_FWD
                'nothing to do
            Case KeyParamCombo.c3_DIM_OBJECT_RES_OBJECT_SENSOR_FWD
                BLS_KeyParamComboSetBySensor(KeyParamCombo.c4_DIM_SENSOR_RES_OBJECT_SENSOR_FWD)
                BLS_KeyParamPrimary(PlotType.DIMENSIONS) = AxisTypeLocation.RIGHT
            Case KeyParamCombo.c4_DIM_SENSOR_RES_OBJECT_SENSOR_FWD
                'nothing to do
        End Select
    End Sub
    '
    Private Sub KeyParamPrimarySync()
        ' Auto sync of secondary bottom left or right

        Dim nAxisTypeCurrentDims As AxisTypeLocation
        Dim nAxisTypeCurrentRes As AxisTypeLocation
        nAxisTypeCurrentDims = BLS_KeyParamPrimary(PlotType.DIMENSIONS)
        nAxisTypeCurrentRes = BLS_KeyParamPrimary(PlotType.RESOLUTIONS)
        ' MID is only replaced where listed below; otherwise the current primary for that plot is
        ' kept. Combos not named here change only the distances plot.
        Select Case BLS_KeyParamCombo
            Case KeyParamCombo.c1_DIM_OBJECT_SENSOR_RES_OBJECT_FWD
                If nAxisTypeCurrentDims = AxisTypeLocation.MID Then
                    BLS_KeyParamPrimary(PlotType.DIMENSIONS) = AxisTypeLocation.LEFT
                End If
                BLS_KeyParamPrimary(PlotType.RESOLUTIONS) = AxisTypeLocation.LEFT
            Case KeyParamCombo.c2_DIM_OBJECT_SENSOR_RES_SENSOR_FWD
                If nAxisTypeCurrentDims = AxisTypeLocation.MID Then
                    BLS_KeyParamPrimary(PlotType.DIMENSIONS) = AxisTypeLocation.LEFT
                End If
                ' make sure if RES on mid (irrelevent) then left as prim then move to right
                BLS_KeyParamPrimary(PlotType.RESOLUTIONS) = AxisTypeLocation.RIGHT
            Case KeyParamCombo.c3_DIM_OBJECT_RES_OBJECT_SENSOR_FWD
                BLS_KeyParamPrimary(PlotType.DIMENSIONS) = AxisTypeLocation.LEFT
                If nAxisTypeCurrentRes = AxisTypeLocation.MID Then
                    BLS_KeyParamPrimary(PlotType.RESOLUTIONS) = AxisTypeLocation.LEFT
                End If
            Case KeyParamCombo.c4_DIM_SENSOR_RES_OBJECT_SENSOR_FWD
                BLS_KeyParamPrimary(PlotType.DIMENSIONS) = AxisTypeLocation.RIGHT
                If nAxisTypeCurrentRes = AxisTypeLocation.MID Then
                    BLS_KeyParamPrimary(PlotType.RESOLUTIONS) = AxisTypeLocation.LEFT
                End If
        End Select
        ' Whatever the combo, distances always have their primary on the left axis.
        BLS_KeyParamPrimary(PlotType.DISTANCES) = AxisTypeLocation.LEFT
    End Sub
    '
#End Region
    '
#Region "Sensor Conversion Factor"
    '
    Public Property BLS_ResConvFactor() As BLS_ResConversionFactorSensor
        Get
            BLS_ResConvFactor = mnResConvFactorSensorType 'ignoring object for now
        End Get
        Set(ByVal Value As BLS_ResConversionFactorSensor)
            mnResConvFactorSensorType = Value 'ignoring object for now
        End Set
    End Property
    '
    Private Function ResConvFactorSensor() As Single
        ' Any type other than COMFORTABLE falls back to the minimal factor, 4 versus 2.
        Select Case mnResConvFactorSensorType
            Case BLS_ResConversionFactorSensor.COMFORTABLE
                ResConvFactorSensor = RES_CONV_FACTOR_COMFORTABLE
            Case Else
                ResConvFactorSensor = RES_CONV_FACTOR_MINIMAL
        End Select
    End Function
    '
#End Region
    '
#Region "BLS Parameters via Menu Options"
    Public Property BLS_OverRideSensorData() As Boolean
        Get
            ' Reads always return True. The value written by the setter is stored but never
            ' returned here.
            BLS_OverRideSensorData = True
        End Get
        Set(ByVal Value As Boolean)
            ' ignore toggle as we know there are standard sensors - done to avoid alot of code changes
            ' at present not receiving value so why set
            ' It does mean that this array will not update when the camera sensors are loaded
            ' so it is a vital update bit to fix:
            ' either always load up fresh (the best long term option which will mean reconvfact has to change)
            ' when removing imgpnel and magnifier controls; or
            ' user forced update; or
            ' regularly reading system caches info that it just poses the question why store it?
            mtKeyParamVals.bOverRideSensorData = Value ' keep vars in synch but ignore
        End Set
    End Property
    '
#End Region
    '
#Region "BLS Parameters -> from Microscope's Key Dims"
    '
    Public Property BLS_KeyParamValDimObj() As Single
        Get
            BLS_KeyParamValDimObj = mtKeyParamVals.sDimObj
        End Get
        Set(ByVal Value As Single)
            mtKeyParamVals.sDimObj = Value
        End Set
    End Property
    Public Property BLS_KeyParamValDimSensor() As Single
        Get
            BLS_KeyParamValDimSensor = mtKeyParamVals.sDimSensor
        End Get
        Set(ByVal Value As Single)
            mtKeyParamVals.sDimSensor = Value
        End Set
    End Property
    '
#End Region
    '
#Region "BLS Parameters -> from Microscope's Key Resolutions"
    '
    Public Property BLS_KeyParamValResObj() As Single
        Get
            BLS_KeyParamValResObj = mtKeyParamVals.sResObjUM
        End Get
        Set(ByVal Value As Single)
            mtKeyParamVals.sResObjUM = Value
        End Set
    End Property
    Public Property BLS_KeyParamValResSensor() As Single
        Get
            BLS_KeyParamValResSensor = mtKeyParamVals.sResSensorUM
        End Get
        Set(ByVal Value As Single)
            mtKeyParamVals.sResSensorUM = Value
        End Set
    End Property
    '
#End Region
    '
#Region "BLS Parameters -> from Microscope's Key Distances"
    '
    Public Property BLS_KeyParamValDistFWD() As Single
        Get
            BLS_KeyParamValDistFWD = mtKeyParamVals.sDistFWD
        End Get
        Set(ByVal Value As Single)
            mtKeyParamVals.sDistFWD = Value
        End Set
    End Property
    Public Property BLS_KeyParamValDistEFL() As Single
        Get
            BLS_KeyParamValDistEFL = mtKeyParamVals.sDistEFL
        End Get
        Set(ByVal Value As Single)
            mtKeyParamVals.sDistEFL = Value
        End Set
    End Property
    '
#End Region

#Region "BLS Parameters -> from Microscope's Mags"
    '
    Public Property BLS_KeyParamValMagAbs() As Single
        Get
            BLS_KeyParamValMagAbs = mtKeyParamVals.sMagAbs
        End Get
        Private Set(ByVal Value As Single)
            mtKeyParamVals.sMagAbs = Value
        End Set
    End Property
    '
#End Region
    '
#Region "OverRiding Size Dims"
    '
    Public Property BLS_KeyParamLineSensor() As Boolean 'Sensor true or obj false ?one line res so only 1 item shown otherwise
        'Whether we are currently showing results for the object or the image 'sensor' plane
        Get
            BLS_KeyParamLineSensor = mtKeyParamVals.bLineScan
        End Get
        Set(ByVal Value As Boolean)
            mtKeyParamVals.bLineScan = Value
        End Set
    End Property
    Public Property BLS_KeyParamObjSizeDimType() As ValteLixConsts.SpecObjSizeDim
        Get
            BLS_KeyParamObjSizeDimType = mtKeyParamVals.nObjSizeDimType
        End Get
        Set(ByVal Value As ValteLixConsts.SpecObjSizeDim)
            mtKeyParamVals.nObjSizeDimType = Value
        End Set
    End Property
    '
#End Region
#Region "BLS working with mlist"
    Public Function BLS_KeyParamComboFromSeq(ByVal nItem As Integer) As KeyParamCombo
        ' mlist is a zero-based List, so nItem must be between 0 and Count - 1.
        BLS_KeyParamComboFromSeq = mlist(nItem)
    End Function

    Public Function BLS_KeyParamSeqFromCombo(ByVal keyParam As KeyParamCombo) As Integer
        ' Returns -1 when the combo is not in mlist.
        BLS_KeyParamSeqFromCombo = mlist.IndexOf(keyParam)
    End Function

#End Region

#Region "BLS Display Options"
    '
    Public Property BLS_Flag_ShowScaleButtons() As Boolean 'don't forget to set them to invis
        Get
            BLS_Flag_ShowScaleButtons = mbFlagShowScaleButtons
        End Get
        Set(ByVal Value As Boolean)
            mbFlagShowScaleButtons = Value
        End Set
    End Property
    '
    Public Property BLS_Flag_ShowBackCurvesFromPrimaryVal() As Boolean 'don't forget to set them to invis
        Get
            BLS_Flag_ShowBackCurvesFromPrimaryVal = mbFlagShowBackCurvesFromPrimaryVal
        End Get
        Set(ByVal Value As Boolean)
            mbFlagShowBackCurvesFromPrimaryVal = Value
        End Set
    End Property
    '
    Public Property BLS_Flag_ShowBackCurvesFromSecondaryVal() As Boolean 'don't forget to set them to invis
        Get
            BLS_Flag_ShowBackCurvesFromSecondaryVal = mbFlagShowBackCurvesFromSecondaryVal
        End Get
        Set(ByVal Value As Boolean)
            mbFlagShowBackCurvesFromSecondaryVal = Value
        End Set
    End Property
    '
    Public Property BLS_Flag_ShowCameraSensors() As Boolean 'by default?
        Get
            BLS_Flag_ShowCameraSensors = mbFlagShowCameraSensors
        End Get
        Set(ByVal Value As Boolean)
            mbFlagShowCameraSensors = Value
        End Set
    End Property
    Public Function BLS_ShowCameraSensors() As Boolean
        ' With no cameras loaded the answer is False whatever the flag says.
        If CameraData.TotalCameras > 0 Then
            BLS_ShowCameraSensors = BLS_Flag_ShowCameraSensors 'and is a valid option in BLS_InitialiseAfterLoad()
        Else
            BLS_ShowCameraSensors = False
        End If
    End Function
    Public Property BLS_Flag_ShowLenses() As Boolean 'by default?
        Get
            BLS_Flag_ShowLenses = mbFlagShowLenses
        End Get
        Set(ByVal Value As Boolean)
            mbFlagShowLenses = Value
        End Set
    End Property
    Public Function BLS_ShowLenses() As Boolean
        BLS_ShowLenses = BLS_Flag_ShowLenses
    End Function
    '
#End Region
    '
#Region "Display Options by Sensor Type for Moneyshot"
    '
    Public Property BLS_SensorOptions_CAType() As Integer
        ' cahnge value somewhere - probably best in drop down handing eg sensor or cahgning cam ladp size
        Get
            BLS_SensorOptions_CAType = mnSensorChoices_CAItem
        End Get
        Set(ByVal Value As Integer)
            mnSensorChoices_CAItem = Value
        End Set
    End Property
    '
    Public Sub BLS_FillListLINOCameraAdapter(ByRef lstCameraAdapter As ListBox)
        Dim nCACode As Short
        Dim nCATypesMax As Short
        Dim nCAItem As Short
        Dim nDisplayItem As Short
        Dim nItemSelected As Short
        Dim szOptionText As String

        ' Adapter display orders 0 to 7 are listed, giving nine rows in total with the "all" row.
        nCATypesMax = 7 'MAX_CAMERA_ADAPTERS_IN_SYSTEM 
        '
        ' Synch option current value to CA status
        nItemSelected = BLS_SensorOptions_CAType
        '
        With lstCameraAdapter
            .Items.Clear()
            '
            ' Write in option for all adapter types
            nCAItem = SENSOR_CHOICE_CA_TYPE_ALL
            ' SENSOR_CHOICE_CA_OFFSET moves the -1 "all" code to list row 0, so adapter display
            ' order n appears at row n + 1, e.g. order 0 at row 1 and order 7 at row 8.
            nDisplayItem = nCAItem + SENSOR_CHOICE_CA_OFFSET
            szOptionText = "All Camera adapters"
            .Items.Add(New VB6.ListBoxItem(szOptionText, nDisplayItem))
            If nCAItem = nItemSelected Then
                .SelectedIndex = nDisplayItem
            End If
            '
            ' Write in options for each adapter type
            For nCAItem = 0 To nCATypesMax
                nCACode = CADisplayOrderToAdapter(nCAItem)
                ' The adapter name has "/Nikon" removed so list entries stay short.
                szOptionText = GetCameraAdapterName(nCACode) 'cut out searching for camera adapters
                szOptionText = szOptionText.Replace("/Nikon", "")
                '
                If CameraData.TotalCamerasForCA(nCACode) > 0 Then
                    ' Gives e.g. " [12]" when twelve cameras use this adapter.
                    szOptionText = szOptionText & Format(CameraData.TotalCamerasForCA(nCACode), " [0]")
                Else
                    szOptionText = szOptionText & " ... none"
                End If
                '
                nDisplayItem = nCAItem + SENSOR_CHOICE_CA_OFFSET
                ' The item data is the display order plus the offset, not the adapter code.
                ' BLS_CADisplayOrderToAdapter turns a row back into a code.
                .Items.Add(New VB6.ListBoxItem(szOptionText, nCAItem + SENSOR_CHOICE_CA_OFFSET)) ' idx (NOT CODE BUT ORDER)
                ' BLS_SensorOptions_CAType holds an adapter code, so it is matched against the
                ' mapped code rather than the loop order. If no code matches, no row is selected.
                If nCACode = nItemSelected Then
                    .SelectedIndex = nDisplayItem
                End If
            Next nCAItem
        End With
    End Sub
    '
    Public Sub BLS_FillCmbLINOCameraAdapter(ByRef cmbCameraAdapter As ComboBox)
        Dim nCACode As Short
        Dim nCATypesMax As Short
        Dim nCAItem As Short
        Dim nDisplayItem As Short
        Dim nItemSelected As Short
        Dim szOptionText As String

        nCATypesMax = 7 'MAX_CAMERA_ADAPTERS_IN_SYSTEM 
        '
        ' Synch option current value to CA status
        nItemSelected = BLS_SensorOptions_CAType
        '
        With cmbCameraAdapter
            .Items.Clear()
            '
            ' Write in option for all adapter types
            nCAItem = SENSOR_CHOICE_CA_TYPE_ALL
            nDisplayItem = nCAItem + SENSOR_CHOICE_CA_OFFSET
            szOptionText = "All Camera adapters"
            .Items.Add(New VB6.ListBoxItem(szOptionText, nDisplayItem))
            If nCAItem = nItemSelected Then
                .SelectedIndex = nDisplayItem
            End If
            '
            ' Write in options for each adapter type
            For nCAItem = 0 To nCATypesMax
                nCACode = CADisplayOrderToAdapter(nCAItem)
                szOptionText = GetCameraAdapterName(nCACode) 'cut out searching for camera adapters
                szOptionText = szOptionText.Replace("/Nikon", "")
                '
                If CameraData.TotalCamerasForCA(nCACode) > 0 Then
                    szOptionText = szOptionText & Format(CameraData.TotalCamerasForCA(nCACode), " [0]")
                Else
                    szOptionText = szOptionText & " ... none"
                End If
                '
                nDisplayItem = nCAItem + SENSOR_CHOICE_CA_OFFSET
                ' Same row layout as the list box version: row = display order + offset, and the
                ' item data is the order, not the code.
                .Items.Add(New VB6.ListBoxItem(szOptionText, nCAItem + SENSOR_CHOICE_CA_OFFSET)) ' idx (NOT CODE BUT ORDER)
                ' As in the list box version, selection compares the stored adapter code, not the
                ' row.
                If nCACode = nItemSelected Then
                    .SelectedIndex = nDisplayItem
                End If
            Next nCAItem
        End With

    End Sub
    '
#End Region
    '
#Region "Display Options by Sensor Type for Moneyshot - Prim"
    '
    Public Function BLS_CADisplayOrderToAdapter(ByVal nItem As Integer) As Integer
        Dim nCAItem As Integer
        ' Row 0 is the "all" entry. Other rows go back to a display order by removing the offset,
        ' e.g. row 3 becomes order 2, which is then mapped to its adapter code.
        If nItem = 0 Then
            BLS_CADisplayOrderToAdapter = SENSOR_CHOICE_CA_TYPE_ALL 'where it is the first one nItem = 0
        Else
            nCAItem = nItem - SENSOR_CHOICE_CA_OFFSET
            BLS_CADisplayOrderToAdapter = CADisplayOrderToAdapter(nCAItem)
        End If
    End Function
    '
    Private Function BLS_CAAdapterToDisplayOrder(ByVal nCAItem As Integer) As Integer


    End Function
    '
#End Region

    ''' <summary>
    ''' Counts mcolSuitableLenses, which is a separate collection from mcolLensInListHitChk counted
    ''' by BLS_MultiLensNos.
    ''' </summary>
    Public Function BLS_SuitableLensNos() As Integer
        BLS_SuitableLensNos = mcolSuitableLenses.Count
    End Function

End Module
