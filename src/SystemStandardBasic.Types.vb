Option Strict Off
Option Explicit On
Imports System.Reflection
Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility
Imports System.Math
Imports System.Runtime.InteropServices
Imports System.Collections.Generic

Imports System.IO.MemoryStream
Imports System.Collections.ObjectModel

Partial Module SystemStandardBasic
    '===========================================================================================
    Partial Private Structure PlotData 'this is the plot form data
        Sub Initialize()
            ' An upper bound of 3 gives indices 0 to 3, which is four entries.
            ReDim tPlotDataAxis(3) ' there are four axes
        End Sub
    End Structure

    ' All messing about and distances are in mm.
    ' Dims are held in mm.
    ' Coords in pix are held as nXPix
    ' YPIX in pixels are 0 at the top of the window and move down to max for lowest value on screen
    '===========================================================================================
    'all the info about the sensors is here
    'this is a structure of values for all sensors but for just one sensor
    Public Structure Sensor
        Dim lPtrCamera As Long 'eScan_GetSensor.CameraPtr_GET(i)
        Dim szName As String 'lPtrCamera.Name_GET
        Dim szDescFull As String 'CamDescFM_GET(ptrCam)
        Dim nCAItem As Integer         '0 based -.- short name ?
        Dim sSizeFullSize() As Single 'in mm full size (not cropped) - values are for already calculated constants
        Dim nYPixMarker() As Integer 'used to hold 'single marker' coords
        Dim bPointerAndTextShownS() As Boolean 'is maker shown
        Dim tRectPointerS() As Rectangle
        Dim tRectTextS() As Rectangle

        ''' <summary>
        ''' The arrays are Nothing on a new Sensor, so this must run before any of them is indexed.
        ''' Each ReDim(1) gives two entries, 0 and 1, and all five arrays share that bound so one
        ''' index addresses matching entries across them.
        ''' </summary>
        Sub initialise()
            ReDim sSizeFullSize(1) 'holds ca dims
            ReDim nYPixMarker(1)
            ReDim tRectPointerS(1) 'drag and click targets for marker symbol
            ReDim tRectTextS(1) 'drag and click targets for marker text
            ReDim bPointerAndTextShownS(1)
        End Sub
    End Structure
    ''' <summary>
    ''' Groups the sensors that land on one pixel row so they share one pointer and one text block.
    ''' </summary>
    Private Structure SensorPixMarker ' a marker for a single value (split X and Y use this structure)
        'sensor names related
        Dim nYPix As Integer '?
        Dim bPointerAndTextShownM As Boolean
        Dim tRectPointerM As Rectangle    ' a handle for the pointer to the marker
        Dim tRectTextM As Rectangle    ' a handle for the marker text

        Dim colSensorsAtMarker As Collection 'a collection of all the sensors located at that marker in the 'master collection
        'only the first one is drawn (if it is shown, allows for the possibility of control over order later
        Sub initialise(ByVal nYPixVal As Integer, ByVal nSensorInList As Integer)
            ' Assigning a new Collection drops any sensors added by an earlier call, so
            ' re-initialising resets the marker to a single sensor.
            colSensorsAtMarker = New Collection
            ' Collection is 1-based, so this first sensor is item 1. That is the one that gets
            ' drawn.
            colSensorsAtMarker.Add(nSensorInList) ' add in the first sensor
            bPointerAndTextShownM = False
            nYPix = nYPixVal
        End Sub


    End Structure
    Private Structure SensorBox
        'sensor names related
        Dim sYMax As Single
        Dim sYMin As Single
        Dim sLog10YMax As Single    ' in mm up the page
        Dim sLog10YMin As Single    ' in mm up the page
        Dim nYPixMax As Integer   ' the number in pixels to go up from zero - taking screen scroll into account
        Dim nYPixMin As Integer   ' the number in pixels to go down from zero - taking screen scroll into account
        Dim nLinesOfTextPossible As Integer   ' the number in pixels to go up from zero - taking screen scroll into account
        Dim nVisibility As SensorBoxVisibility ' visible, off screen below, off screen above, invisible
        Dim tRectFullOutline As Rectangle ' a handle for the full size of the box
        Dim bPointerAndTextShownB As Boolean '' control too detailed control on ordering later
        Dim tRectPointerB As Rectangle    ' a handle for the pointer to the box
        Dim tRectTextB As Rectangle    ' a handle for the box text

        Dim colKeysToSensorsOrdered As Collection 'ordered keys of the dictionary - the dictionary is ordered by sensor ordering and then by marker position (top (left edge?) to bottom
        ' this is the order to draw names in
        'order sensors in groups at each marker using the collection
        Dim nSensorsVisible As Integer  ' how many sensors are visible at the moment - will later be split by s and m

        ''' <summary>
        ''' Dictionary.Add throws on a repeated key, so each sensor id maps to one marker only.
        ''' Assigning through the indexer overwrites instead.
        ''' </summary>
        Dim dictKeysToMarkers As Dictionary(Of String, Integer) ' everything by sensor id - text - the marker number in terms of the top marker to the bottom marker
        'this is a 1 based list of markers - they are produced in vertical order

        Dim tMarkers() As SensorPixMarker

        ''' <summary>
        ''' Only the collection and dictionary are created here, and tMarkers stays Nothing until it
        ''' is sized elsewhere. Both are reference types, so copying a SensorBox shares them rather
        ''' than duplicating them.
        ''' </summary>
        Sub Initialise()
            colKeysToSensorsOrdered = New Collection
            dictKeysToMarkers = New Dictionary(Of String, Integer) ' everything by sensor id - text - the marker number in terms of the top marker to the bottom marker
        End Sub


    End Structure
    Private Structure LensBLSMagItem
        'max values, for magnifications are stored as values not pixes as - 1.5x -> 'name' -> 2 gives -0.5 -> move down (log scale) -> 1 -> mark is that for the bottom of the range. which should be the x1 point.
        Dim sMax_NNN As Single ' the maximum object size for this sensor assuming that the reference value is 'deltaX' D  Y etc
        Dim sMin_NNN As Single

        Dim sLog10Max As Single     'the value in mm (note an 'objectsize and a 'mag item so different units to above
        Dim sLog10Minzz As Single
        'instead of lists for marker boxes - lists and a couple of 'ofsets
        Dim nYPixMax() As Single ' the y values for the max and min for these ranges - plus the one where you get a change of text
        Dim nYPixMinzz() As Single ' the y values for the max and min for these ranges

        Sub initialise()
            ' A bound of 2 gives three entries, 0 to 2: the max, the min and the point where the
            ' text changes.
            ReDim nYPixMax(2)   ' this should index out the y value from the appropriate list for a magnification of this item
            ReDim nYPixMinzz(2)   ' this should index out the y value from the appropriate list for a magnification of this item
        End Sub


    End Structure
    Private Structure LensBLS
        'lens names on left column along with EFLS.
        Dim lPtrLens As Long 'c1_Lens.PTR 'lView_NamesOfLensesSelected.Items.Item(i).SubItems(LDC_PtrLIst.ToString).Text
        Dim szName As String ' c1_Lens.LensName 'lView_NamesOfLensesSelected.Items.Item(i).SubItems(LDC_Name.ToString).Text
        Dim szDescFull As String 'is the 'new' desc that is the name plus the description 'does not have the mag range in it at the moment
        Dim sSEFLDefault As Single 'c1_Lens.EFL_Get
        Dim sEFLRounded As Single 'c1_Lens.EFL_Get_Rounded_ToLookup
        Dim nYPixPointer As Integer    ' they all need a pointer - some pointers have names next to them
        'just use marker Y position - the text will be next to it, the pointer will be the line at the top of the text (ie moving the pixel position down by half the font height
        Dim bPointerAndTextShownS As Boolean   ' does this need to be here at all??
        Dim tRectPointerL As Rectangle    ' a handle for the pointer to the box marker used to select it
        Dim tRectTextL As Rectangle    ' a handle for the box text used to select it

        ' 'range of magnifications for this sensor
        Dim nMagRangeStatus As LensMagRange 'dont switch to next magnification item until we are out of the range of magnificaiton values for this item 
        Dim tMagInfo() As LensBLSMagItem 'holds values and positions for the magnifications

        Sub initialise()
            bPointerAndTextShownS = False
            ' ReDim(3) gives four LensBLSMagItem entries, but each entry's own arrays stay Nothing
            ' until its initialise is called.
            ReDim tMagInfo(3)
        End Sub
    End Structure

    Private Structure LensPixMarker ' a marker for a single value (split X and Y use this structure)
        'lens name only (not description/magnification information) for a specific pixel - 'at' in the name means that there is a marker on the graph
        ' the marker can have multiple values. Therefore the information is in two parts
        'the marker information needs to be common for all names at a specific marker.
        'the marker 'position information is a common over all markers for the details of the plot, the sensor and the ca
        Dim szCaptionEFLApprox As String 'plot grid y value - only needed one or none per marker
        Dim szCaptionFull As String '='M95 (95mm) would be at 95mm with full text being 'lens dimension'
        'used to determine if specific values fit in a plot range
        Dim sYEFL_Approx As Single 'plot grid y value - only needed two per marker - set equal for 'point (edges)
        Dim sYEFL_Low As Single 'plot grid y value - only needed two per marker - set equal for 'point (edges)
        Dim sYEFL_Hi As Single 'plot grid y value - only needed two per marker - set equal for 'point (edges)
        'used to draw the maker - a point. A different direction marker can be used if the value is off the bottom of the chart
        Dim nYPixMarker As Integer 'plot pixel value for the marker

        'different pointers are used for the others but with a single one for the marker the other pointers can just lie on thr marker point
        Dim bPointerAndTextShownM As Boolean

        Dim tRectPointerLMa As Rectangle ' a handle for the pointer to the point marker used to select it a
        Dim tRectPointerLMb As Rectangle ' a handle for the pointer to the point marker used to select it b
        Dim tRectTextLM As Rectangle 'for the lens name for this marker

        Dim colLensesAtMarkerOrdered As Collection 'ordered for drawing all the names for a specific marker depends on ordering of the list of lenses originally

        ''' <summary>
        ''' This overload sets the EFL bounds and the approx caption but leaves nYPixMarker and
        ''' szCaptionFull as they were (0 and Nothing on a fresh marker).
        ''' </summary>
        Sub initialise(ByVal sYLowVal As Single, ByVal sYHiVal As Single, ByVal sYApproxVal As Single, ByVal szDescApproxVal As String)
            sYEFL_Hi = sYHiVal
            sYEFL_Low = sYLowVal
            sYEFL_Approx = sYApproxVal
            szCaptionEFLApprox = szDescApproxVal
            colLensesAtMarkerOrdered = New Collection
            bPointerAndTextShownM = False
        End Sub
        ''' <summary>
        ''' This overload leaves the three sYEFL fields as they were, so on a fresh marker any range
        ''' test against them sees 0.
        ''' </summary>
        Sub initialise(ByVal nYPixVal As Integer, ByVal nSensorInList As Integer)

            szCaptionEFLApprox = "" 'no approx caption for these 
            colLensesAtMarkerOrdered = New Collection
            ' Despite the parameter name, this is the first entry of the lens collection, held at
            ' item 1.
            colLensesAtMarkerOrdered.Add(nSensorInList)
            bPointerAndTextShownM = False
            nYPixMarker = nYPixVal
        End Sub

    End Structure

    ''' <summary>
    ''' Members after the first count up from 0, so the digit in each name matches its value, 0 to
    ''' 4. A field of this type starts as enLMV_0IN_RANGE.
    ''' </summary>
    Private Enum LensMagRange
        enLMV_0IN_RANGE = 0
        enLMV_1IN_RANGE_EXTENDED
        enLMV_2IN_RANGE_REV
        enLMV_3IN_RANGE_REV_EXTENDED
        enLMV_4OUT_OF_RANGE
    End Enum
    Private Structure LensMarkerBoxesPerPlot
        Dim nBoxes As Integer
        Dim sLog10YMinForPlot As Single

        'this is a list of lens markerboxes in vertical order (top to bottom) for a given plot type and plot and configuration e.g. all the EFLS = 100mm.
        Dim tLensMarkerBoxes() As SystemStandardBasic.LensMarkerBox 'the order in this list is all that is required later.

    End Structure
    Private Structure LensMarkerBox
        'sensor names related
        Dim szCaptionEFLRange As String '=EFL 110-120mm e.g.  used for labelling the boxes when drawing them
        Dim szCaptionFull As String '='M95 (95mm) would be at 95mm with full text being 'lens dimension'
        'used to determine if specific values fit in a plot range
        Dim sYMax As Single 'plot grid y value
        Dim sYMin As Single 'plot grid y value
        'used to draw the maker - a filled box . A different direction marker can be used if the value is off the bottom of the chart

        Dim sLog10YMax As Single    ' in mm up the page not used anywhere at the moment
        Dim sLog10YMin As Single    ' in mm up the page
        Dim nYPixMax As Integer   ' the number in pixels to go up from zero - taking screen scroll into account
        Dim nYPixMin As Integer   ' the number in pixels to go down from zero - taking screen scroll into account

        Dim nLinesOfTextPossibleB As Integer   ' the number in pixels to go up from zero - taking screen scroll into account
        Dim tRectFullOutline As Rectangle ' a handle for the full size of the box
        Dim bPointerAndTextShownB As Boolean '' control too detailed control on ordering later
        Dim tRectPointerB As Rectangle    ' a handle for the tail and the pointer to the box
        Dim tRectTextB As Rectangle    ' a handle for the box text (complete text - i.e. including the range)

        Dim colKeysToLensMarkerOrdered As Collection 'ordered keys of the dictionary - each key has a marker function

        Dim nLensMarkersVisible As Integer  ' how many sensors are visible at the moment - will later be split by s and m

        ''' <summary>
        ''' Only the collection is created. The string, Single and Rectangle fields keep whatever
        ''' values they held before.
        ''' </summary>
        Sub Initialise()
            colKeysToLensMarkerOrdered = New Collection
        End Sub

    End Structure
    '====================================================================================================
    Private Structure SensorItemDrgCoords
        ' the coords are used both for drawing and for selecting
        ' item parts available are line pointer (4 lines) - across one square of the name box, down to the
        '
        Dim nXPointerLHS As Integer 'this is the coord of the ?
        Dim nXPointerRHS As Integer 'this is the coord of the ?
        Dim nTextTop As Integer       ' this is where the top of the text will go (after centering in the box - if there is extraspace (all the text will be centered in the pointer itself
        '                       We could make it less draggy
        Dim nTextBoxLeft As Integer ' the coord of the left edge - does not have to be on screen
        Dim nTextBoxWidth As Integer ' required for quick selction by dragging to see if the drag lies over the target
        Dim nTextBoxHeight As Integer ' required for quick selction by dragging to see if the drag lies over the target
        Dim nTextBoxMidRelative As Integer ' for simple drawing of lines to the pointer for all names held in the array
        Dim nTextHeight As Integer ' required for quick selction by dragging to see if the drag lies over the target
        Dim nTextHeight2 As Integer ' = nTextHeight*2
    End Structure

    ''' <summary>
    ''' Values run 0 to 12 in declaration order, so enLDC_Select_Last equals the number of columns
    ''' before it. Inserting a member shifts every later value.
    ''' </summary>
    Private Enum BSD_LensDataCols
        enLDC_SysNos = 0 ' the system numbers for the lens
        enLDC_LensName ' only the lens name
        enLDC_Orientation 'depends on above but a function works out 
        enLDC_MagRange ' works out the value
        enLDC_ObjCirc
        enLDC_ImageCirc
        enLDC_EFL
        enLDC_FWD
        enLDC_FNos
        enLDC_MOD
        enLDC_Mag
        enLDC_Price
        enLDC_Select_Last
    End Enum
    ''' <summary>
    ''' PO_X_MIN_P is 0 and the rest follow in order up to PO_Z_RESET at 6.
    ''' </summary>
    Private Enum PlotButOptions
        PO_X_MIN_P = 0
        PO_X_MAX_M
        PO_Y_MIN_m
        PO_Y_MIN_P
        PO_Y_MAX_M
        PO_Y_MAX_p
        PO_Z_RESET
    End Enum

    'sensor markers have been made with text to be shown on the right
    '=====================================================================================================================
    'used to choose the type of array later for the measurement lines
    ' also used to set the
    Public Enum PlotType
        DIMENSIONS = 0
        RESOLUTIONS
        DISTANCES
    End Enum
    ''' <summary>
    ''' MISSED is 0, so an unassigned result of this type reads as a miss.
    ''' </summary>
    Enum BasicHitChkOptions
        MISSED = 0
        PRIMARY_AXIS_CURR_VAL_CLICK         'we ar looking to find the primary axis value down the left hand side 
        PRIMARY_AXIS_CURR_VALUE_DRAG_START  ' key value control box
        '  can also be used for a non key value primary axis value - first one only (later a control point could be dragged onto the axis to add another one?)
        SECONDARY_AXIS_TO_PRIMARY 'we are looking to find a secondary value and drag it into the primary - we need to know which primary axis it is to be dragged to though
        SCALE_BUTTONS 'just a box but nicer to make it a circle
        SENSOR_NAMES_BOX     'box text target (trim down to line level later
        SENSOR_NAMES_MARKER  'marker line
        SENSOR_NAMES_SENSOR 'chart selection click x y for all the sensors at a marker (includes a sensor name change possibly
        LENS_NAMES_BOX    'box text target (trim down to line level later
        LENS_NAMES_MARKER 'marker line
        LENS_SUITABLE_EFLS
    End Enum
    ''' <summary>
    ''' These are selectors, not the factors themselves. COMFORTABLE is 0 and AT_RES_LIMIT is 1, and
    ''' 0 is also the default for a field of this type.
    ''' </summary>
    Public Enum BLS_ResConversionFactorSensor 'values used to multiply sensor resolution to allow comfortable viewing
        '1 for 'at resolution limit'. 1.5 should be 'user' defined
        '2 for comfortable viewing
        COMFORTABLE = 0
        AT_RES_LIMIT
    End Enum

    ''' <summary>
    ''' Each value is the Or of four KeyParamType flags, and all four combinations include
    ''' t05_DIST_FWD. For example, 23 = 1+2+4+16 (object size, sensor size, object resolution, FWD),
    ''' 27 = 1+2+8+16, 29 = 1+4+8+16 and 30 = 2+4+8+16.
    ''' </summary>
    Public Enum KeyParamCombo
        c1_DIM_OBJECT_SENSOR_RES_OBJECT_FWD = 23
        c2_DIM_OBJECT_SENSOR_RES_SENSOR_FWD = 27
        c3_DIM_OBJECT_RES_OBJECT_SENSOR_FWD = 29
        c4_DIM_SENSOR_RES_OBJECT_SENSOR_FWD = 30
    End Enum
    ''' <summary>
    ''' Each value is a power of two, so flags combine with Or and test with And without
    ''' overlapping. The KeyParamCombo values are built from these.
    ''' </summary>
    <FlagsAttribute()> Public Enum KeyParamType
        t01_DIM_OBJECT = 1
        t02_DIM_SENSOR = 2
        t03_RES_OBJECT = 4
        t04_RES_SENSOR = 8
        t05_DIST_FWD = 16
        t06_DIST_EFL = 32
        t07_MAGNIFICATION = 64
    End Enum
    ''' <summary>
    ''' LEFT is 0, so an array of this type sized by ReDim starts with every entry on the left axis.
    ''' </summary>
    Enum AxisTypeLocation
        '  can also be used for a non key value primary axis value - first one only (later a control point could be dragged onto the axis to add another one?)
        LEFT = 0
        MID
        RIGHT
        RIGHT_SENSORNAMES ' on a sensor plot righth hand side an axis just for sensor names
    End Enum

    Private Enum AxisScaleType 'axis values uses between max and min values
        LINEAR = 0       ' a number between 1-9 to multiply the base of the power of ten below the max value -1 i.e. if max value is 568 then the base is 100. The
        'starting value in this case is 5 - giving a axis scale of 100. so multiples of 500 up to the max value
        'possible problem with 10 page sizes over a small range of numbers, e.g. 480-520, with an axis of 10. In this case modify the min axis to make it 500 and then the above can go ahead.
        'if the axis goes below zero then reduce the starting value by one - this should give 2 marks below zero not one.
        LOG10            'The base of 1 log unit is 10, 0-1, 1-10, 10-100, and so on forever -ve or +ve. Any page size below 10 has its top number knocked down by one order
    End Enum

    ''' <summary>
    ''' VISIBLE is 0, so a new SensorBox starts out as visible.
    ''' </summary>
    Private Enum SensorBoxVisibility 'single boxes are boxes representing names and allowing things to be links during drops. They can be off screen, on screen, invisible
        VISIBLE = 0
        VISIBLE_ABOVE ' has above as invisible in itself - check this for mouse clicks
        VISIBLE_BELOW
        INVISIBLE 'all multi-marker boxes are invisible - the text is written separately 
    End Enum
    Private Structure SensorBoxesPerPlot
        Dim nBoxes As Integer
        Dim sLog10YMinForPlot As Single

        'this is a list of sensor markerboxes in vertical order (top to bottom) for a given plot type and plot and configuration e.g. all the pages sizes = 8mm.
        Dim tSensorBoxes() As SystemStandardBasic.SensorBox 'the order in this list is all that is required later.

    End Structure
    'cloned from default sizes array of lens ranges
    'lens ranges etc are available for drop down menus but we have come up with a much easier way of doing it and that is to set a lens range for each sensor. (so you can go from sensor 1 in one ca to sensor 1 in a different CA.
    Private Structure DrawScales
        Dim sSFXX As Single
        Dim sSFYY As Single
        Dim nOffsetXX As Integer
        Dim nOffsetYY As Integer
    End Structure
End Module
