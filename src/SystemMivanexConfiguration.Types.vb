Imports ValteLix.SystemConfigDrgs
Imports ValteLix.ClassTxtFile
Partial Module SystemMivanexConfiguration


    ' Media format
    ' drawing scale on paper
    ' drawing rdimensions derived from format and scale
    ' Items of Mivanex assembly are defined (drawn at SF = 1.0)
    ' Default drawing scale is defined, actual scale and image settings derived


    ' drawing layout region, elements are rectangles
    '
    ' In prefered orientation, A3 format is drawn in landscape and A4 portrait
    ' (the paper pivots, not the drawing - the effect is that the drawing top edge is on the long edge of the paper
    ' Drawing width is up to 1150mm
    ' Drawing Height is up to 310mm
    ' BOX
#Region "MIVANEX ASSEMBLY CONFIGURATIONS"

    '
    ' define key areas - zoom module, camera tube, light, lower module, objective and stage
    ' a box around these key areas, dims known through configuration (level)
    ' extend box to camera tube or zoom module
    ' group anything above as a rectangular box
    '
    ' The configuration layout is a set of lines, boxes, areas - which can be located
    ' on the drawing from a reference point
    ' draw rectangle from a to b with inclined and curved sides, and circle, quarter circle and half circle
    ' lines are either perpendicular to big ends, equal length from mid point of big ends, or a point is found
    ' in the centre of the ends 

    ' Sketch and print to scale : butt end sketching
    ' Parts may be drawn to scale within a configuration set of rectangular boxes.
    ' define components all with accurate dimensions
    ' define boxes with lines   
    ' define sections with one or more boxes.
    ' define configurations with one or more sections, with the scale and page orientation recorded.
    '
    ' Define base set of mivanex components 
    ' These can be foolscap size, and merged from separate files on the section
    ' picture , default imagedraw to highlight section
    ' each part is stored with dimensions - the main rectangle at a scale of 1.0 with lines joining points as needed
    '
    ' one of three layouts, one of which a split occurs above stage
    ' one of 3 levels accessories attach to 
    ' one of type zoom can occur
    Enum DrgShowCompsInSpread
        NO_PICS = 0         ' just partnos
        PICS_VERT = 1       ' PIC above PN above then text to right
        PICS_MIN_HEIGHT = 2 ' For a pair of boxes in bottom w/s area stack pic and partnum below desc text
    End Enum

    Enum MIVANEX_CONFIG_TYPES
        OCT_LAYOUT
        OCT_ANALYSIS
        OCT_LIGHTING
        OCT_ZOOM
    End Enum

    ' in brochure specs - 1x Camera Port, 2x , 3x and 4x Camera Ports are shown
    ' Layout - type of camera ports, location of zoom module
    Enum MIVANEX_CONFIG_TYPE_LAYOUT
        OCT0_SINGLE
        OCT1_DUAL_IN_LVL2CT
        OCT2_DUAL_IN_LVL3ZM
    End Enum
    ' config 1x
    Enum MIVANEX_CONFIG_TYPE_ZOOM
        FIXED
        ZOOM7
        ZOOM12
    End Enum
    'Analysis slider is only available for the Zoom 7 and Zoom 12 configurations.  then all polariser accessories can be used
    ' in layout 1 either zoom module or singleport camera tube is possible
    Enum MIVANEX_CONFIG_TYPE_ANALYSIS
        STANDARD
        FLUORESCENSE
        POLARISATION
    End Enum
    Enum MIVANEX_CONFIG_TYPE_LIGHTING
        NONE
        COAX
        RINGLIGHT
        COAX_AND_RINGLIGHT
    End Enum

    ''' <summary>
    ''' Values 0 to 4 index MivanexConfigBranch.szStagePart, so reordering members changes which slot
    ''' holds which level.
    ''' </summary>
    Enum MIVANEX_LEVEL
        LVL1_CAMERA_ADAPTER
        LVL2_CAMERA_TUBE
        LVL3_ZOOM_MODULE
        LVL4_LOWER_MODULE
        LVL5_LOWER_LENS
        LVL6_MACRO
    End Enum

    ''' <summary>
    ''' When key levels are known, config formation can be known, Accessory options across branches clear then
    ''' Form branches by working up , then down from key levels
    ''' A lamp or coax item must go between two drawn items, lower module or cameraadapter or cameratube or zoommodule
    ''' Anything else ,
    ''' fluor module must go between light and lower module
    ''' light must go between light above and lower module
    ''' </summary>
    ''' <remarks></remarks>
    Structure MivanexConfigBranch
        Dim nConfigTypeZoom As MIVANEX_CONFIG_TYPE_ZOOM
        Dim szStagePart() As String  ' part codes for fixed level components
        ''' <summary>
        ''' Indexed by MIVANEX_ACCESS_LIST, where levels 2 and 3 each have an above-splitter and a
        ''' below-splitter list.
        ''' </summary>
        Dim listLvlAccess() As List(Of MivanexAccessory)
        Dim szBeamSplitLvl2CT As String
        Dim szBeamSplitLvl3ZM As String
        Dim bCameraTubeClamp As Boolean
        Dim bControlMotorZoom As Boolean
        ''' <summary>
        ''' A Structure cannot declare a parameterless Sub New. A plain Dim therefore leaves
        ''' szStagePart and listLvlAccess as Nothing, and only this constructor allocates them.
        ''' </summary>
        Public Sub New(ByVal bDef As Boolean)
            ' Five slots, indexed by MIVANEX_LEVEL from LVL1_CAMERA_ADAPTER (0) to LVL5_LOWER_LENS
            ' (4). LVL6_MACRO has no slot.
            ReDim szStagePart(MIVANEX_LEVEL.LVL5_LOWER_LENS)
            szStagePart(0) = OPTM_GR1_CAMADAPT_C
            szStagePart(1) = "" ' either Camtube or zoom module
            szStagePart(2) = ""
            szStagePart(3) = ""
            szStagePart(4) = ""
            ' Six lists, indexed by MIVANEX_ACCESS_LIST and not by MIVANEX_LEVEL. Every slot gets an
            ' empty list so callers can Add without a Nothing check.
            ReDim listLvlAccess(MIVANEX_ACCESS_LIST.LVL5LL)
            For i As MIVANEX_ACCESS_LIST = MIVANEX_ACCESS_LIST.LVL2CT_SPL_ABOVE To MIVANEX_ACCESS_LIST.LVL5LL
                listLvlAccess(i) = New List(Of MivanexAccessory)
            Next
        End Sub
    End Structure

    ''' <summary>
    ''' The order matters: values are used as array indices in MivanexConfigBranch.listLvlAccess, and
    ''' the constructor loop runs from the first to the last member.
    ''' </summary>
    Public Enum MIVANEX_ACCESS_LIST
        LVL2CT_SPL_ABOVE
        LVL2CT_SPL_BELOW
        LVL3ZM_SPL_ABOVE
        LVL3ZM_SPL_BELOW
        LVL4LW
        LVL5LL
    End Enum

    Enum MIVANEX_ACCESS_HANDEDNESS
        NONE
        CLOCKWISE
        ANTICLOCKWISE
        MIRROR      ' drawn mirrored (image flipped in MX_Model4Draw_Rect); added last so stored values keep their meaning
    End Enum

    Structure MivanexAccessory
        Dim szPartCode As String
        Dim nHand As MIVANEX_ACCESS_HANDEDNESS
        Dim bOptimalFoLevel As Boolean
        Public Sub New(ByVal iszPartCode As String, ByVal inHand As MIVANEX_ACCESS_HANDEDNESS, ByVal ibOptimalFoLevel As Boolean)
            szPartCode = iszPartCode
            nHand = inHand
            bOptimalFoLevel = ibOptimalFoLevel
        End Sub
    End Structure

    ''' <summary>
    ''' The camera adapter index held in the requirements (ReqsGetLINOCameraAdapter), which for a
    ''' Mivanex system is the C-mount or F-mount index of CyneTiaCameraAdapt. CoolSnap cameras have
    ''' no index there, so CATYPE_COOLSNAP takes the next free value and matches no adapter.
    ''' </summary>
    Enum MIVANEX_CAMERA_ADAPTER_TYPE
        CATYPE_UNIVERSAL = CyneTiaCameraAdapt.enCA_CMount
        CATYPE_SONY = CyneTiaCameraAdapt.enCA_FMount
        CATYPE_COOLSNAP = CyneTiaCameraAdapt.enCA_M90 + 1
    End Enum

    Enum MIVANEX_SYS_CTRL_UNIT
        INC_POWER
        OEM
    End Enum

    Enum MIVANEX_SYS_CTRL_CORD
        USA
        EU
        UK
    End Enum

    Enum MIVANEX_SYS_FIBRE_SOURCE
        HALOV110
        HALOV220
        LED
    End Enum

    Enum MIVANEX_SYS_LIGHT_HALO_POWER
        V110
        V220
    End Enum
    Enum MIVANEX_SYS_LIGHT
        COAXIAL
        RING
    End Enum
    Enum MIVANEX_SYS_LIGHT_SUBSET
        NONE
        COAX_LED
        COAX_FIBER
        RINGLIGHT_LED
        RINGLIGHT_FIBER
        RINGLIGHT_FIBER_OBJ     ' OBJ version fix focus
    End Enum
    Enum MIVANEX_SYS_LIGHT_SOURCE_FORMAT
        NONE
        LED
        HALOGEN_FIBER
    End Enum

#End Region

#Region "DRAWING CONSTRUCTION"

    ' Drawing layout
    ' Drawing width spans zoom modules to mivanex lower module
    ' Split drawing of mivanex to the left of the drawing with the zoom modules to the right
    ' build drawing region as a set of components, drawn at actual size
    ' main box is stage to above level 2 (camera adapter or camera tube)
    ' there are upper boxes from camera tube to camera model
    ' if upper boxes width > main box width then draww scale is decreased 
    ' from width of max upper box, set draw scale such that layout fits in drawing region
    ' if lower box widths > first upper box widths then the whole drawing is split, and end a draw scale which will fit the
    ' derived draw scale to the remaining drawing region 

    Private Structure DrgDims
        Public bDefined As Boolean
        Public lWidth As Integer
        Public lHeight As Integer
        Public lHalfWidth As Integer
        Public lHalfHeight As Integer
        Public szGraphicKeyGrouped As String
        Public szGraphicKeyIndiv As String
        ''' <summary>
        ''' bDefined stays False and all sizes stay 0; only the two graphic keys are set.
        ''' </summary>
        Public Sub New(ByVal szGraphicKey As String)
            szGraphicKeyGrouped = szGraphicKey
            szGraphicKeyIndiv = szGraphicKey
        End Sub
    End Structure

    ''' <summary>
    ''' Scale in X and Y may differ; the offsets place drawing point (0,0) on the output.
    ''' </summary>
    Private Structure DrawScales
        Public sSFXX As Single
        Public sSFYY As Single
        Public nOffsetX As Integer
        Public nOffsetYY As Integer
        Public Sub New(ByVal isSFX As Single, ByVal isSFY As Single, ByVal inOffsetX As Integer, ByVal inOffsetY As Integer)
            sSFXX = isSFX        ' pixels per millimetre
            sSFYY = isSFY
            nOffsetX = inOffsetX ' of (0,0) on the drawing point
            nOffsetYY = inOffsetY
        End Sub
    End Structure

    ' when drawing zoommodule and above and from there down , set drawing lengths
    ' otherwise the whole drawing is treated as one
    Private Structure DrawLengths
        Public sDLenTot As Single
        Public bBelowSplitter As Boolean
        Public sDLenToSplitter As Single
        Public sDLenFromSplitter As Single
        ''' <summary>
        ''' sDLenFromSplitter is left at 0 and bBelowSplitter starts True; only the total and
        ''' to-splitter lengths take initval.
        ''' </summary>
        Public Sub New(ByVal initval As Single)
            bBelowSplitter = True
            sDLenTot = initval
            sDLenTot = initval
            sDLenToSplitter = initval
        End Sub
    End Structure

    ' ll zooms the same width, camtubes to lowermodule always below
    ' and can be anything, so when draw is first calculated upper dims fix width, lower dims fix length
    ' and assuming all above are components dispose of the set of keys in the up dds list
    Private Structure DrawMinMax
        Public nDrawXMin As Integer
        Public nDrawYMin As Integer
        Public nDrawXMax As Integer
        Public nDrawYMax As Integer
        Public nUpCount As Integer
        Public nUpLen As Integer
        Public nDownCount As Integer
        Public nDownStartY As Integer
        Public nDownLen As Integer
        Public tDrawLengths As DrawLengths
        ''' <summary>
        ''' tDrawLengths is not passed through DrawLengths.New, so it starts with bBelowSplitter
        ''' False and all lengths 0. nDrawYMin always starts at 0.
        ''' </summary>
        Public Sub New(ByVal nXMin As Integer, ByVal nXMax As Integer, ByVal nYMax As Integer)
            nDrawXMin = nXMin
            nDrawXMax = nXMax
            nDrawYMin = 0
            nDrawYMax = nYMax
            nUpCount = 0
            nUpLen = 0
            nDownCount = 0
            nDownStartY = 0
            nDownLen = 0
        End Sub
    End Structure

    ' Is built as items are selected, can be modified through code
    Private Structure DrawItem
        Public szPartNos As String
        Public szDesc As String
        Public szLevel As String
        Public bKeyLevelItem As Boolean
        Public bShow As Boolean
        Public lColour As Color
        Public nHand As MIVANEX_ACCESS_HANDEDNESS
        Public tDirnStart As DrawDirection
        Public tDirnEnd As DrawDirection
        Public tDrgDim As DrgDims
        Public tUSCoordStart As Point    ' US Stands for unit size,so it scales to be used for original bitmap
        Public tUSCoordEnd As Point
        Public tUSRect As Rectangle
        Public tSCCoordStart As Point     ' SC stands for scaled coordinates,so it scales to be used for drawing
        Public tSCCoordEnd As Point
        Public tSCRect As Rectangle


        ''' <summary>
        ''' iszLevel must not be Nothing, because Trim is called on it. A blank or all-space level
        ''' marks the item as not a key-level item.
        ''' </summary>
        Public Sub New(ByVal iszPartCode As String, ByVal iszLevel As String, ByVal idirn As DrawDirection, ByVal ibShow As Boolean)
            szPartNos = iszPartCode
            ' The description is looked up once here, so a later change to szPartNos does not
            ' update szDesc.
            szDesc = Mivanex_PartDesc(szPartNos)
            szLevel = iszLevel.Trim
            If szLevel = "" Then
                bKeyLevelItem = False
            Else
                bKeyLevelItem = True
            End If
            ' Start and end direction begin equal and can be changed separately afterwards.
            tDirnStart = idirn
            tDirnEnd = idirn
            bShow = ibShow
            tUSRect = New Rectangle
            tSCRect = New Rectangle
            lColour = MIVANEX_GREEN_LITE_PLUS
        End Sub
    End Structure

    Private Enum DrawDirection
        DD0_UP
        DD1_RIGHT
        DD2_DOWN
        DD3_LEFT
    End Enum

    Private Enum DrawMirrorDirn
        DMD0_NONE
        DMD1_LT_TO_RB
        DMD2_LB_TO_RT
    End Enum


#End Region

    ''' <summary>
    ''' Sets the drawing-element size in pixels for a part. It returns True only when the size comes
    ''' from the part's picture or from a non-zero listed length. It returns False for the fixed
    ''' fallback sizes, so both out values are still set when it returns False.
    ''' </summary>
    Private Function MX_DrawEle_SetSizeDrgRect(ByRef lWidthPx As Integer, ByRef lHeightPx As Integer, ByVal szPartNos As String) As Boolean
        Dim sCalcLen As Single
        Dim sDWCalc As Single      ' dwg width for full size to precise fit
        ' 
        Dim imDraw As Image = Nothing
        '
        Dim bDrafted As Boolean = SystemConfigDrgs.MX_DrawEleGraphicFind(szPartNos, imDraw)
        If bDrafted Then
            With imDraw
                lHeightPx = .Height
                lWidthPx = .Width

            End With
            imDraw.Dispose()
            ' The picture's own pixel size is used as is, with no scaling to the 175 px unit
            ' width.
            Return True

        Else
            '
            ' Element is basic, not drafted with dims given
            ' Dims have to be derived from part listval
            sDWCalc = MIVANEX_UNIT_WIDTH
            ' Default element length, width is 175 (approx 25mm
            sCalcLen = 0.0#
            ' Basic elements must be on the part list, get length from LV sMivanexLen variable
            If PartsList.PartListContains(szPartNos) Then
                ' get list item data from picklist array
                Dim oPickEle As PartsList.PartListData = PartsList.PartListGetName(szPartNos)
                sCalcLen = oPickEle.sMivanexLen
            End If
            '
            ' width is fixed in logic
            lWidthPx = 175
            ' A zero length means the part is not on the parts list or has no listed length.
            ' Lengths at or below MIVANEX_UNIT_HEIGHT_MIN all get the same height, 7000 /
            ' MIVANEX_UNIT_WIDTH, whatever their value.
            If sCalcLen <> 0 Then
                ' Length is given in Listval
                ' height is 175 pixels for 25.0mm length
                ' this is a full length of up to 30-45mm
                If sCalcLen > MIVANEX_UNIT_HEIGHT_MIN Then
                    ' Height scales with listed length against the unit width, at 175 px per
                    ' MIVANEX_UNIT_WIDTH. A length equal to MIVANEX_UNIT_WIDTH gives a square 175 x
                    ' 175 element, and twice that length gives 350. The Single result is rounded
                    ' into the Integer.
                    lHeightPx = 175 * sCalcLen / sDWCalc ' unit width here for full width fit
                Else
                    ' small value items are given in 1000x actual value
                    lHeightPx = 7000 / sDWCalc
                End If
                Return True

            Else
                ' Not dimensioned in listval, fixed values for most though dims should be given in listvals
                ' Most also would not be drawn in layouts and if drawn should have dims set in listval

                lHeightPx = 100
                ' Width stays 175 and height 100 unless a case overrides them. Cases that return
                ' False early keep those values, so callers still get a usable 175 x 100 box.
                Select Case szPartNos
                    Case OPTM_GR6_LENS_MACRO : lHeightPx = 300
                    Case OPTM_GR5_LENS_0_4x,
                        OPTM_GR5_LENS_0_5x,
                        OPTM_GR5_LENS_0_67x,
                        OPTM_GR5_LENS_1_0x,
                        OPTM_GR5_LENS_1_25x,
                        OPTM_GR5_LENS_1_43x,
                        OPTM_GR5_LENS_1_67x,
                        OPTM_GR5_LENS_2_0x : lHeightPx = 100
                    Case OPTM_GR5_LENS_3_0x,
                        OPTM_GR5_LENS_4_0x : lHeightPx = 140
                    Case OPTM_GR5_LENS_ADAPTER : lHeightPx = 140    ' definition is if wide 300x100 no adapter is required
                    Case OPTM_GR5_LENS_LWD_APO_2x,
                        OPTM_GR5_LENS_LWD_APO_5x,
                        OPTM_GR5_LENS_LWD_APO_10x,
                        OPTM_GR5_LENS_LWD_APO_20x,
                        OPTM_GR5_LENS_LWD_APO_50x : lHeightPx = 300
                    Case OPTM_GR5_LENS_LWD_HIRES_5x,
                        OPTM_GR5_LENS_LWD_HIRES_10x,
                        OPTM_GR5_LENS_LWD_HIRES_20x : lHeightPx = 300
                    Case OPTM_GR4_LFMOD_BASIC,
                        OPTM_GR4_LFMOD_TUNABLE_LENS_FOCUS_MOD : lHeightPx = 140
                    Case OPTM_GR4_LFMOD_15MMFOCUS_MANUAL,
                        OPTM_GR4_LFMOD_15MMFOCUS_STEPPER,
                        OPTM_GR4_LFMOD_COAXILLUM,
                        OPTM_GR4_LFMOD_COAXILLUM_ANALYZER,
                        OPTM_GR4_LFMOD_COAXILLUM_5MMFOCUS_MANUAL,
                        OPTM_GR4_LFMOD_COAXILLUM_ANALYZER_5MMFOCUS_MANUAL,
                        OPTM_GR4_LFMOD_COAXILLUM_5MMFOCUS_STEPPER,
                        OPTM_GR4_LFMOD_COAXILLUM_ANALYZER_5MMFOCUS_STEPPER : lHeightPx = 250
                    Case "35-07-20-000" : lHeightPx = 140
                    Case OPTM_GR3_ZOOMMOD_7_1_MANUAL, OPTM_GR3_ZOOMMOD_7_1_MANUAL_DETENT, OPTM_GR3_ZOOMMOD_7_1_STEPPER : lHeightPx = 250
                    Case OPTM_GR3_ZOOMMOD_12_1_MANUAL, OPTM_GR3_ZOOMMOD_12_1_MANUAL_DETENT, OPTM_GR3_ZOOMMOD_12_1_STEPPER, OPTM_GR3_ZOOMMOD_12_1_FETURA : lHeightPx = 400
                    Case OPTM_GR2_CAMTUBE_0_4x, OPTM_GR2_CAMTUBE_0_5x, OPTM_GR2_CAMTUBE_0_6x, OPTM_GR2_CAMTUBE_0_8x,
                        OPTM_GR2_CAMTUBE_1_0x : Return False
                    Case OPTM_GR2_CAMTUBEMINI_0_8x, OPTM_GR2_CAMTUBEMINI_1_0x, OPTM_GR2_CAMTUBEMINI_1_5x, OPTM_GR2_CAMTUBEMINI_2_0x, OPTM_GR2_CAMTUBEMINI_2_5x, OPTM_GR2_CAMTUBEMINI_3_0x : Return False
                    Case OPTM_GR2_CAMTUBE_CLAMP : lHeightPx = 75
                    Case OPTM_GR1_CAMADAPT_EOS, OPTM_GR1_CAMADAPT_F, OPTM_GR1_CAMADAPT_4_3_MICRO, OPTM_GR1_CAMADAPT_SONY, OPTM_GR1_CAMADAPT_PENTAX_K : lHeightPx = 100
                    Case OPTM_GR1_CAMADAPT_C, OPTM_GR1_CAMADAPT_4_3 : lHeightPx = 150
                    Case OPTM_ACCESSORY_50_50_CUBE, OPTM_ACCESSORY_MIRROR_CUBE, OPTM_GR4_LFMOD_FLUOR_HOLDER_LOWER, OPTM_GR4_LFMOD_FLUOR_HOLDER_UPPER, MIVANEX_LIGHT_COAX_LED_90deg : lHeightPx = 175
                    Case OPTM_ACCESSORY_MIRROR_CUBE_ADAPTER, OPTM_ACCESSORY_INLINE_MOUNT, OPTM_ACCESSORY_25MM_FILTER_HOLDER, "35-07-20-000", OPTM_ACCESSORY_ADJUSTABLE_IRIS : lHeightPx = 140
                    ' Light items are widened to 300 px; every other fallback keeps the 175 px
                    ' width.
                    Case MIVANEX_LIGHT_COAX_LED : lWidthPx = 300 : lHeightPx = 140
                    Case MIVANEX_LIGHT_COAX_HALO_FIBER, MIVANEX_LIGHT_OBLIQ_RING_HALO_FIBER : lWidthPx = 300 : lHeightPx = 140
                    Case MIVANEX_LIGHT_COAX_HALO_POLARISER, MIVANEX_LIGHT_COAX_HALO_LAMPHOUSE, MIVANEX_LIGHT_COAX_HALO_FIBER_ADAPTER : Return False
                    Case MIVANEX_LIGHT_FIBRE_HALO_SOURCE_110V,
                    MIVANEX_LIGHT_FIBRE_HALO_SOURCE_220V : lWidthPx = 300 : lHeightPx = 140
                    Case MIVANEX_LIGHT_OBLIQ_RING_LED : lWidthPx = 300 : lHeightPx = 140
                    Case MIVANEX_LIGHT_OBLIQ_RING_LED_ADAPTER, MIVANEX_LIGHT_OBLIQ_RING_HALO_FIBER_ADAPTER, MIVANEX_LIGHT_OBLIQ_RING_HALO_FIBER_OBJ : Return False
                    Case Else : lHeightPx = 75
                End Select
                ' The fixed sizes above are still returned through the ByRef values. False only
                ' tells the caller that they did not come from a picture or a listed length.
                Return False
            End If
        End If
    End Function

    Private Function MX_DrawGetDrgDim(ByVal szPartNos As String) As DrgDims
        ' mdictDrgDim maps a part code to its index in mtDrgDims, so the dictionary and the array
        ' must be kept in step.
        If mdictDrgDim.ContainsKey(szPartNos) Then
            Dim nDDOrdinal As Integer = mdictDrgDim.Item(szPartNos)
            Return mtDrgDims(nDDOrdinal)
        End If
        ' An unknown part gets a DrgDims with both graphic keys set to MIVANEX_DRG_KEY_EMPTY,
        ' bDefined False and all sizes 0, rather than an exception.
        Return New DrgDims(MIVANEX_DRG_KEY_EMPTY)
    End Function

    ''' <summary>
    ''' Never throws for an unknown part; compare the result with MIVANEX_DRG_KEY_EMPTY to detect it.
    ''' </summary>
    Public Function MX_DrgKeyEleGrouped(ByVal szPartNos As String) As String
        Return MX_DrawGetDrgDim(szPartNos).szGraphicKeyGrouped
    End Function

    Public Function MX_DrgKeyEleIndiv(ByVal szPartNos As String) As String
        Return MX_DrawGetDrgDim(szPartNos).szGraphicKeyIndiv
    End Function

End Module
