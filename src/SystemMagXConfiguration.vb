' Keeps a zoom magnification system's order as part codes in five groups: base unit, light chain,
' filter pair, accessories and camera adapter. Objective and tube lens come from the system's lens
' part numbers. Choices live in module fields, are set through properties and list boxes, and are
' saved to data files and an INI section under matching keys. Rule functions keyed on the base
' unit decide which groups apply, and the cost grid, printed lists and drawing apply those rules
' in one item order. MagX_PartDescDictionarySetup, MagX_SetupDrgDims and GR5CASubsetPrep fill the
' tables the lookups read.
Partial Module SystemMagXConfiguration

    'List of part codes
    'PART CODES+PUB/PRI - GLOBAL CONSTANTS
    ' PRIVATE constant (usable in MagX module only)
    '====================================

    Public Const MAGX_PDF_BROCHURE As String = "Ralvefen MagX system 125 brochure_2016"

    Private mbDuringLoad As Boolean = False

    'drawing dimensions stored by part code
    Private mcolDrgDim As New Collection
    ''' <summary>
    ''' Drawing data per part, indexed by the number mcolDrgDim stores under the part code.
    ''' MX_DrawMakeKeyForDrgDim grows it one slot ahead of use, and MX_DrawStoreSubGraphicsCoords
    ''' later writes each part's layout offsets into the same entry.
    ''' </summary>
    Private mtDrgDims() As DrgDims

    'zoom mag system: objective
    Private Const MAGX_LENS_OBJ_8X As String = "4401-552-830-00"
    ''' <summary>
    ''' Objectives are never picked from a list: PartCodeLensObjForSystem takes them from the
    ''' system's lens string, which joins objective code and tube code with a slash.
    ''' </summary>
    Private Const MAGX_LENS_OBJ_5X As String = "G192-012-000"
    Private Const MAGX_LENS_OBJ_2X As String = "G192-011-000"             'only used in messages

    ''' <summary>
    ''' Tube lenses are also read from the lens string, by PartCodeLensTubeForSystem, and the tube
    ''' then decides which camera adapters are accepted and which adapter codes enter the subset.
    ''' </summary>
    Private Const MAGX_LENS_TUBE_1X As String = "G192-031-000"
    Private Const MAGX_LENS_TUBE_1_7X As String = "G192-034-000"
    Private Const MAGX_LENS_TUBE_2_25X As String = "G192-032-000"

    'Group 1 items
    '=============
    Private Const MAGX_BASE_UNIT_NO_TURRET_DISCONT As String = "G192-001-000"
    ''' <summary>
    ''' The three _DISCONT base units are not in the offered list; ReplaceDisconUnits turns any of
    ''' them read from a data file or the INI into MAGX_BASE_UNIT_COMPACT_FILTER.
    ''' </summary>
    Private Const MAGX_BASE_UNIT_TURRET_MAN_DISCONT As String = "G192-006-000"
    Private Const MAGX_BASE_UNIT_TURRET_AUTO_DISCONT As String = "G192-003-000"

    Private Const MAGX_BASE_UNIT_DIRECT As String = "G192-009-000"
    Private Const MAGX_BASE_UNIT_COMPACT As String = "G192-080-000"
    Private Const MAGX_BASE_UNIT_COMPACT_AUTOFOCUS As String = "G192-081-000"

    ''' <summary>
    ''' Because this equals MAGX_BASE_UNIT_COMPACT, a Select Case that lists the default also
    ''' matches the compact unit, as in DrawingKey.
    ''' </summary>
    Private Const MAGX_DEFAULT_BASE_UNIT As String = MAGX_BASE_UNIT_COMPACT

    ''' <summary>
    ''' Apart from the discontinued units, only these two _FILTER variants make
    ''' RuleBaseUnitAllowFilterPair True, so only they bring in the filter group.
    ''' </summary>
    Private Const MAGX_BASE_UNIT_COMPACT_FILTER As String = "G192-082-000"
    Private Const MAGX_BASE_UNIT_COMPACT_AUTOFOCUS_FILTER As String = "G192-083-000"

    'Group 2 items
    '=============
    Private Const MAGX_LIGHT_SOURCE_DISCONT As String = "G405-607-000"
    ''' <summary>
    ''' It is never priced or drawn: PartCodeForOrderGr2LightSource returns it for
    ''' ORDER_LSOP_0_NONE, DrawingKey maps it to an empty key, and SetupListofLightSources shows a
    ''' fixed customer-supplied text in its row.
    ''' </summary>
    Private Const MAGX_LIGHT_SOURCE_NONE As String = "oooo" 'used as marker
    Private Const MAGX_LIGHT_SOURCE_XCITE As String = "010-00340R805-00039"
    ''' <summary>
    ''' The fiber guide is both light chain position 1 and the single priced source item when the
    ''' light source option is ORDER_LSOP_1_FIBER_ONLY.
    ''' </summary>
    Private Const MAGX_LIGHT_FIBER_GUIDE As String = "G405-524-000"


    ''' <summary>
    ''' Fills light chain position 2 in place of a part code; MX_GetCostGr2LightChain swaps it for
    ''' Gr2FiberAdapter before pricing, and SetupGr2LightChainSource uses it as the adapter check
    ''' box label.
    ''' </summary>
    Private Const MAGX_LIGHT_CHOOSE_FIBER_ADAPTER As String = "Fiber Adapter..." 'used as marker


    Private Const MAGX_LIGHT_FIBER_ADAPTER_9MM As String = "G192-043-000"
    Private Const MAGX_LIGHT_FIBER_ADAPTER_7MM As String = "G192-045-000"

    ''' <summary>
    ''' Also forced as the adapter whenever the light source option is fiber only, through the
    ''' Gr2FiberAdapter getter, whatever the user picked in the adapter list.
    ''' </summary>
    Private Const MAGX_DEFAULT_LIGHT_FIBER_ADAPTER As String = MAGX_LIGHT_FIBER_ADAPTER_7MM

    ''' <summary>
    ''' Listed, priced and drawn only when RuleBaseUnitAllowIllumTubeInLightChain accepts the base
    ''' unit, even though Gr2ItemsUsed reports it as always used.
    ''' </summary>
    Private Const MAGX_LIGHT_ILLUM_TUBE_ADAPTER As String = "G192-080-905"

    'Group 3 : filters
    '=============
    Private Const MAGX_FILTER_POLARIZ_SHORT_DISCONT As String = "G192-062-000"
    Private Const MAGX_FILTER_POLARIZ_LONG_DISCONT As String = "G192-063-000"

    Private Const MAGX_FILTER_DUMMY_SHORT_DISCONT As String = "G192-065-000"
    Private Const MAGX_FILTER_DUMMY_LONG_DISCONT As String = "G192-066-000"

    ''' <summary>
    ''' zGr3FilterLong and Gr3FilterShort return it for an empty slot;
    ''' PrintMagX_Gr3FilterPairDiscont skips slots holding it, and DrawingKey maps it to the
    ''' empty-slot picture key.
    ''' </summary>
    Private Const MAGX_FILTER_EMPTY_DISCONT As String = ".." 'not in price list as not available

    ''' <summary>
    ''' Current filters: Gr3FilterA and Gr3FilterB each return one of these two codes according to
    ''' the chosen MAGX_FILTERS_POL pair.
    ''' </summary>
    Private Const MAGX_FILTER_POLARIZ As String = "G192-080-919"
    Private Const MAGX_FILTER_DUMMY As String = "G192-080-082"

    'part code dictionary to be used to store the descriptors based on part code
    Private mdictionParts As New Generic.Dictionary(Of String, String)
    ''' <summary>
    ''' Joins two part codes in one list line, as in the mixed filter pair row and the discontinued
    ''' pair rows.
    ''' </summary>
    Private Const MAGX_FILTER_PAIR_SPLIT As String = " / "

    'Old approach filter pairs and discont pieces
    Private Const MAGX_DEFAULT_FILTER_PAIR As zMAGX_FILTERS_DISCONT = zMAGX_FILTERS_DISCONT.FP0_Pp

    'Group 4 - misc accessories - dic, piezo ....
    '=================================
    Private Const MAGX_OBJACC_PIEZO As String = "4401-535-822-01"
    Private Const MAGX_OBJACC_DARKFIELD As String = "G192-044-901"
    ''' <summary>
    ''' Which DIC code is ordered follows the piezo flag: PartCodeForOrderGr4Misc returns the
    ''' _FOR_PIEZO code when ORDER_MISC_0_PIEZO is set and the _NO_PIEZO code otherwise.
    ''' </summary>
    Private Const MAGX_OBJACC_DIC_NO_PIEZO As String = "4401-574-823-00"
    Private Const MAGX_OBJACC_DIC_FOR_PIEZO As String = "4401-574-824-00"

    ''' <summary>
    ''' The carrier is allowed with every base unit, the mount only with MAGX_BASE_UNIT_DIRECT; both
    ''' are placed in column 2 of the drawing beside column 1 items.
    ''' </summary>
    Private Const MAGX_OBJACC_X95_CARRIER As String = "G192-080-912"
    Private Const MAGX_OBJACC_X95_MOUNT_DA As String = "4401-535-138-00"

    'Group 5 : camera adapters
    '===========================
    Private Const MAGX_CA_M42 As String = "G192-073-000"
    ''' <summary>
    ''' Gr5CATypesAllPartCodeSetDef groups these codes by adapter type; for the M72 and F-mount
    ''' types the _173x or _225x variant is chosen by the system tube in GR5CASubsetPrep.
    ''' </summary>
    Private Const MAGX_CA_M72_DALSA656_225x As String = "G192-071-000"
    Private Const MAGX_CA_M95 As String = "G192-074-000"

    ''' <summary>
    ''' These four share the generic adapter picture key in DrawingKey, so they draw with the same
    ''' picture and differ only in code and text.
    ''' </summary>
    Private Const MAGX_CA_CMOUNT As String = "4401-535-134-00"
    Private Const MAGX_CA_FMOUNT As String = "4401-535-824-00"
    Private Const MAGX_CA_M58_SVS As String = "4401-535-133-00"
    Private Const MAGX_CA_M58_ISVI As String = "4401-535-135-00"

    Private Const MAGX_CA_M72_DALSA656_173x As String = "G192-078-000"
    Private Const MAGX_CA_FMOUNT_173x As String = "4401-535-825-00"

    ''' <summary>
    ''' MAGX_CA_FINGERLAKE_225x is appended to every adapter type's full list, but GR5CASubsetPrep
    ''' keeps it in a subset only when the system tube is 2.25x.
    ''' </summary>
    Private Const MAGX_CA_FINGERLAKE_225x As String = "G192-075-011"
    Private Const MAGX_CA_M72_DALSA12_225x As String = "G192-077-000"

    'not yet used part codes and matching string constants
    Private Const MAGX_CA_CUSTOM As String = "CA_Custom"

    '=============================
    'END PART CODES

    'store values to ensure correct lists are stored also once user selects change already made will know what must be - need allow for default if part code description not OK
    '=========================================================================================================================
    Private mcolGr1BaseUnits As New Collection
    ''' <summary>
    ''' Like mcolGr1BaseUnits, filled once on first need by its SetupCol routine; the collection
    ''' order is the list box order, so list row n is collection item n+1.
    ''' </summary>
    Private mcolGr2FiberAdapters As New Collection
    ''' <summary>
    ''' Filled only by SetupGr2LightChainSource, so IsThisCodeForGr2LightSourceOptionsOK finds
    ''' nothing before that has run.
    ''' </summary>
    Private mcolGr2LightSourceOptions As New Collection

    'BEGIN VARS
    '==========================
    Private mszGr1BaseUnit As String = MAGX_DEFAULT_BASE_UNIT
    ''' <summary>
    ''' One flag per OrderGr2LightChain value, indexed by the enum; positions 2 and 3 are
    ''' compulsory, so Gr2ItemsUsed reports True for them whatever is stored here.
    ''' </summary>
    Private mbGr2LightChainItems() As Boolean = {True, True, True, True}
    Private mnGr2LightSourceOption As OrderGr2LightSourceOptions = OrderGr2LightSourceOptions.ORDER_LSOP_2_XCITE
    Private mszGr2FiberAdapter As String = MAGX_DEFAULT_LIGHT_FIBER_ADAPTER
    Private mnGr3FilterPairDiscont As zMAGX_FILTERS_DISCONT = MAGX_DEFAULT_FILTER_PAIR
    ''' <summary>
    ''' Current filter pair; Gr3FilterPairDiscont also reads and writes this field through casts
    ''' between the two filter enums.
    ''' </summary>
    Private mnGr3FilterPair As MAGX_FILTERS_POL = MAGX_FILTERS_POL.FPP0_DD
    ''' <summary>
    ''' One flag per OrderGr4Misc value, all off by default; the older data file key magxMisc
    ''' restores only the first two.
    ''' </summary>
    Private mbGr4MiscItems() As Boolean = {False, False, False, False, False}

    ''' <summary>
    ''' Same number GetListItemFromPartCode and GetListItemFromPartCodeGr5CAType return when a part
    ''' code is not in the list.
    ''' </summary>
    Public Const NO_MAGX_ITEM As Integer = -1

    ''' <summary>
    ''' List boxes count from 0 and VB Collection objects from 1; adding this turns list row 0 into
    ''' collection item 1, and CNV_INDEX_VBCOL_TO_LIST, which is -1, turns it back.
    ''' </summary>
    Private CNV_INDEX_LIST_TO_VBCOL As Integer = 1
    Private CNV_INDEX_VBCOL_TO_LIST As Integer = -CNV_INDEX_LIST_TO_VBCOL

    'camera adapter part codes: all codes by camera adapter type, current code by type and subset for the current tube
    Private mcolGr5CATypesAllPartCodes(7) As Collection
    ''' <summary>
    ''' mcolGr5CATypesAllPartCodes has slots 0 to 7, one per camera adapter type value, each keyed
    ''' by part code; this flag records that Gr5CATypesAllPartCodeSetDef has filled them, and
    ''' Gr5CATypePartCodeSet, Gr5CATypePartCodeSelected and SetupGr5ListCAOptions check it first.
    ''' </summary>
    Private mbGr5CATypesAllPartCodeDef As Boolean = False
    ''' <summary>
    ''' Chosen code per adapter type, so each type keeps its own choice while the user switches
    ''' between types.
    ''' </summary>
    Private mszGr5CATypePartCodeCurr(7) As String
    ''' <summary>
    ''' Codes of the selected adapter type that fit the system tube, rebuilt by GR5CASubsetPrep; its
    ''' order is the order of the adapter list box, keyed by part code.
    ''' </summary>
    Private mcolGr5CATypesTempSubset As New Collection

    'drawing layout
    Private Const PIC_GAP_VERT_TEXT As Integer = 40
    ''' <summary>
    ''' PIC_GAP_VERT_TEXT is the fixed room under each picture for its two text lines; it is added
    ''' in pixels without scaling, while picture heights are multiplied by the scale factor.
    ''' </summary>
    Private Const PIC_GAP_HORIZ As Integer = 5

    ''' <summary>
    ''' True places the base unit in the upper part of column 1 under the tube lens; False would
    ''' make it the first item of the lower part, below the tallest upper column.
    ''' </summary>
    Private mbDraw_Col1UpperIncBase As Boolean = True
    ''' <summary>
    ''' Set by MX_DrawDefnPosnsScale from the X95 rules and flags and read by
    ''' MX_DrawGr4MiscX95Items, so the layout step must run before drawing, as both draw entry
    ''' points do.
    ''' </summary>
    Private mbDraw_X95Carrier As Boolean = False
    Private mbDraw_X95MountDA As Boolean = False

    'ALL BOXES WILL BE IN ENGLISH ESP FOR THE ORDER FORM

    Public Enum MAGX_FILTERS_POL
        ''' <summary>
        ''' Current pair: the first letter is filter A and the second filter B, D dummy and P
        ''' polarizing, as Gr3FilterA and Gr3FilterB map them.
        ''' </summary>
        FPP0_DD = 0
        FPP1_PP = 1
        FPP2_PD = 2
    End Enum

    ''' <summary>
    ''' Discontinued slides: the first letter gives the long slide and the second the short one, P
    ''' or p polarizing, D or d dummy, n none, as zGr3FilterLong and Gr3FilterShort decode them.
    ''' </summary>
    Public Enum zMAGX_FILTERS_DISCONT
        FP0_Pp = 0
        FP1_Dd = 1
        FP2_Pn = 2
        FP3_np = 3
        FP4_Dn = 4
        FP5_nd = 5
        FP6_nn = 6
    End Enum

    ''' <summary>
    ''' Positions in the light chain; they index mbGr2LightChainItems and the four comma-separated
    ''' values of the magxLightChainItem INI entry.
    ''' </summary>
    Public Enum OrderGr2LightChain
        ORDER_LS_0_SOURCE = 0
        ORDER_LS_1_FIBERGUIDE = 1
        ORDER_LS_2_FIBER_ADAPTER_CHOICE = 2
        ORDER_LS_3_ILLUM_TUBE = 3
    End Enum

    ''' <summary>
    ''' Light source choice; only _1_ and _2_ add a priced and drawn source item, _0_ adds nothing
    ''' to the chain.
    ''' </summary>
    Public Enum OrderGr2LightSourceOptions
        ORDER_LSOP_0_NONE = 0
        ORDER_LSOP_1_FIBER_ONLY = 1
        ORDER_LSOP_2_XCITE = 2

    End Enum

    ''' <summary>
    ''' Indexes mbGr4MiscItems and the five values of the magxMiscv5 record in data files and the
    ''' INI.
    ''' </summary>
    Public Enum OrderGr4Misc

        ORDER_MISC_0_PIEZO = 0
        ORDER_MISC_1_DARKFIELD = 1
        ORDER_MISC_2_DIC = 2
        ORDER_MISC_3_X95_CARRIER = 3
        ORDER_MISC_4_X95_MOUNT_DA = 4
    End Enum

    ''' <summary>
    ''' Picture and layout for one part. lWidth and lHeight are the picture size before scaling;
    ''' lXOffsetFromCenter is an unscaled x shift from the drawing's middle; lDelYScale is a y in
    ''' picture units that is multiplied by the scale factor, and lDelYNoScale is added in pixels
    ''' for text gaps and the top margin.
    ''' </summary>
    Private Structure DrgDims
        Public bDefined As Boolean
        Public objCompPic As Image
        Public lWidth As Integer
        Public lHeight As Integer
        Public lXOffsetFromCenter As Single
        Public lDelYScale As Single
        Public lDelYNoScale As Single
    End Structure

    'replace with the unique partcode generation when used in drawings
    Private Sub zPartsList()

    End Sub

    Private Sub zPricesList()
        '    2.5	G192-084-120	USD	 
        '    5	G192-084-100	USD	 
        '    10	G192-084-110	USD	 
        '    15	G192-084-130	USD	 
        '    20	4401-572-999-00	USD	 
        '    30	G192-084-080	USD	 
        '    40	G192-084-081	USD	 
        '    50	G192-084-090	USD	 
        '    60	G192-084-091	USD	 
        ' 
        '    64	 	 	 
        '    66	G192-084-080	USD	2 + 3 (40 + 60) 

        ', 67	G192-084-081	USD	2 + 3  Zusätzlich ohne Anzeige als Option zu wählen 

        '    70	G192-084-001	USD	 
        '    75	G192-084-002	USD	 
        '    80	G192-084-003	USD	 
        '    85	G192-084-004	USD	 
        '    90	G192-084-005	USD	 
        ' 
        '    95	 	 	 
        '    98	G192-080-070	USD	 
        '    99	 	 	 
        ' 
        '     100	 	 	 
        '     105	4401-540-813-00	USD	Kamerahalter C-Mount 

        ', 118	4401-558-825-00	USD	Digital-Kamera-Befestigung F-Mount - Mit IR Filter - besonders empfohlen bei Webcams 

        ', 106	4401-540-824-00	USD	Digital-Kamera-Befestigung F-Mount

    End Sub

    ''' <summary>
    ''' Builds the resource key for a part's picture: dashes become underscores and a group prefix
    ''' is added, so G192-009-000 gives magX_Gr1_G192_009_000. Several adapters share the generic
    ''' key, the empty filter slot has its own key, and the no-source marker and unknown codes give
    ''' an empty key.
    ''' </summary>
    Private Function DrawingKey(ByVal szPartCode As String) As String

        Dim szKey As String
        szKey = szPartCode.Replace("-", "_")
        Select Case szPartCode

            Case MAGX_LENS_OBJ_8X, MAGX_LENS_OBJ_5X, MAGX_LENS_OBJ_2X,
                MAGX_LENS_TUBE_1X, MAGX_LENS_TUBE_1_7X, MAGX_LENS_TUBE_2_25X
                Return "magX_Gr0_" + szKey

            Case MAGX_CA_M42, MAGX_CA_M72_DALSA656_225x, MAGX_CA_M95

                Return "magX_CA_" + szKey

            Case MAGX_CA_M72_DALSA656_173x
                Return "magX_CA_" + szKey

            Case MAGX_CA_CMOUNT, MAGX_CA_FMOUNT, MAGX_CA_M58_SVS,
                MAGX_CA_M58_ISVI

                Return "magX_CA_generic"

            Case MAGX_CA_FMOUNT_173x
                Return "magX_CA_" + szKey

            Case MAGX_CA_FINGERLAKE_225x, MAGX_CA_M72_DALSA12_225x
                Return "magX_CA_generic"

            Case MAGX_CA_CUSTOM
                Return "magX_CA_Custom"

            ' MAGX_DEFAULT_BASE_UNIT is MAGX_BASE_UNIT_COMPACT, so the compact unit is matched
            ' here.
            Case MAGX_BASE_UNIT_NO_TURRET_DISCONT, MAGX_BASE_UNIT_TURRET_MAN_DISCONT, MAGX_BASE_UNIT_TURRET_AUTO_DISCONT,
                MAGX_BASE_UNIT_DIRECT, MAGX_DEFAULT_BASE_UNIT,
                MAGX_BASE_UNIT_COMPACT_AUTOFOCUS

                Return "magX_Gr1_" + szKey

            Case MAGX_BASE_UNIT_COMPACT_FILTER, MAGX_BASE_UNIT_COMPACT_AUTOFOCUS_FILTER

                Return "magX_Gr1_" + szKey

            Case MAGX_LIGHT_SOURCE_DISCONT, MAGX_LIGHT_FIBER_GUIDE, MAGX_LIGHT_ILLUM_TUBE_ADAPTER,
                MAGX_LIGHT_FIBER_ADAPTER_7MM, MAGX_LIGHT_FIBER_ADAPTER_9MM

                Return "magX_Gr2_" + szKey

            Case MAGX_LIGHT_SOURCE_XCITE
                Return "magX_Gr2_" + szKey

            Case MAGX_LIGHT_SOURCE_NONE
                Return ""

            Case MAGX_FILTER_POLARIZ_SHORT_DISCONT, MAGX_FILTER_DUMMY_SHORT_DISCONT,
                MAGX_FILTER_POLARIZ_LONG_DISCONT, MAGX_FILTER_DUMMY_LONG_DISCONT

                Return "magX_Gr3_" + szKey

            Case MAGX_FILTER_EMPTY_DISCONT
                Return "magX_Gr3_empty"

            Case MAGX_FILTER_POLARIZ, MAGX_FILTER_DUMMY
                Return "magX_Gr3_" + szKey

            Case MAGX_OBJACC_DARKFIELD

                Return "magX_Gr4_" + szKey

            Case MAGX_OBJACC_PIEZO
                Return "magX_Gr4_" + szKey

            Case MAGX_OBJACC_DIC_NO_PIEZO, MAGX_OBJACC_DIC_FOR_PIEZO,
                MAGX_OBJACC_X95_CARRIER, MAGX_OBJACC_X95_MOUNT_DA

                Return "magX_Gr4_" + szKey

            Case Else
                Return ""

        End Select

    End Function

    ''' <summary>
    ''' Maps a light chain position to its code; position 2 returns the choose-adapter label, which
    ''' callers replace with Gr2FiberAdapter, and values outside 0 to 3 give an empty string.
    ''' </summary>
    Private Function PartCodeForOrderGr2LightChain(ByVal nOrder As Integer) As String

        Select Case nOrder
            Case OrderGr2LightChain.ORDER_LS_0_SOURCE
                Return MAGX_LIGHT_SOURCE_DISCONT
            Case OrderGr2LightChain.ORDER_LS_1_FIBERGUIDE
                Return MAGX_LIGHT_FIBER_GUIDE
            Case OrderGr2LightChain.ORDER_LS_2_FIBER_ADAPTER_CHOICE
                Return MAGX_LIGHT_CHOOSE_FIBER_ADAPTER
            Case OrderGr2LightChain.ORDER_LS_3_ILLUM_TUBE
                Return MAGX_LIGHT_ILLUM_TUBE_ADAPTER
            Case Else
                Return ""
        End Select

    End Function

    ''' <summary>
    ''' Part code for the light source option; ORDER_LSOP_0_NONE and any other value give
    ''' MAGX_LIGHT_SOURCE_NONE, which the cost and drawing code skip.
    ''' </summary>
    Private Function PartCodeForOrderGr2LightSource(ByVal nOrder As OrderGr2LightSourceOptions) As String

        Select Case nOrder
            Case OrderGr2LightSourceOptions.ORDER_LSOP_2_XCITE
                Return MAGX_LIGHT_SOURCE_XCITE
            Case OrderGr2LightSourceOptions.ORDER_LSOP_1_FIBER_ONLY
                Return MAGX_LIGHT_FIBER_GUIDE
            Case Else
                Return MAGX_LIGHT_SOURCE_NONE
        End Select

    End Function

    ''' <summary>
    ''' Part code for an accessory position. The DIC code is picked from the current piezo flag, so
    ''' changing the piezo check changes which DIC is listed, priced and drawn. Unknown positions
    ''' give an empty string.
    ''' </summary>
    Public Function PartCodeForOrderGr4Misc(ByVal nOrder As Integer) As String

        Select Case nOrder
            Case OrderGr4Misc.ORDER_MISC_0_PIEZO
                Return MAGX_OBJACC_PIEZO
            Case OrderGr4Misc.ORDER_MISC_1_DARKFIELD
                Return MAGX_OBJACC_DARKFIELD
            Case OrderGr4Misc.ORDER_MISC_2_DIC
                'DIC module depends on the piezo unit being used
                If Gr4ItemsUsed(OrderGr4Misc.ORDER_MISC_0_PIEZO) Then
                    Return MAGX_OBJACC_DIC_FOR_PIEZO
                Else
                    Return MAGX_OBJACC_DIC_NO_PIEZO
                End If
            Case OrderGr4Misc.ORDER_MISC_3_X95_CARRIER
                Return MAGX_OBJACC_X95_CARRIER
            Case OrderGr4Misc.ORDER_MISC_4_X95_MOUNT_DA
                Return MAGX_OBJACC_X95_MOUNT_DA
            Case Else
                Return ""
        End Select

    End Function

    ''' <summary>
    ''' Checks a base unit code against the offered list, filling that list on first use;
    ''' discontinued codes fail here, which is why FileReadDataMagX maps them first.
    ''' </summary>
    Private Function IsThisCodeForGr1BaseUnitOK(ByVal szPartNos As String) As Boolean
        If mcolGr1BaseUnits.Count = 0 Then SetupColBaseUnits(mcolGr1BaseUnits)
        Return IsItemInCollection(szPartNos, mcolGr1BaseUnits)
    End Function

    ''' <summary>
    ''' Fiber adapter codes are checked against the two offered adapters, filled on first use.
    ''' </summary>
    Private Function IsThisCodeForGr2FiberAdapterOK(ByVal szPartNos As String) As Boolean
        If mcolGr2FiberAdapters.Count = 0 Then SetupColFiberAdapters(mcolGr2FiberAdapters)
        Return IsItemInCollection(szPartNos, mcolGr2FiberAdapters)
    End Function

    ''' <summary>
    ''' This list is not filled here, so the check is False until SetupGr2LightChainSource has run.
    ''' </summary>
    Private Function IsThisCodeForGr2LightSourceOptionsOK(ByVal szPartNos As String) As Boolean
        Return IsItemInCollection(szPartNos, mcolGr2LightSourceOptions)
    End Function

    ''' <summary>
    ''' Linear search from item 1 comparing values; an empty collection gives False.
    ''' </summary>
    Private Function IsItemInCollection(ByVal szItem As String, ByVal col As Collection) As Boolean

        Dim nItem As Integer

        For nItem = 1 To col.Count
            If col(nItem) = szItem Then Return True
        Next nItem

        Return False

    End Function

    Private Sub cases()

    End Sub

    ''' <summary>
    ''' An empty value is ignored, so a blank read keeps the current base unit; any other text is
    ''' stored as given.
    ''' </summary>
    Public Property Gr1BaseUnit() As String
        Get
            Return mszGr1BaseUnit
        End Get
        Set(ByVal value As String)
            If value <> "" Then mszGr1BaseUnit = value
        End Set
    End Property

    ''' <summary>
    ''' Reports the light chain group as used in every case and ignores assignments; whether the
    ''' chain applies is decided by RuleBaseUnitAllowLightChain.
    ''' </summary>
    Public Property Gr2Used() As Boolean
        Get
            Return True
        End Get
        Set(ByVal value As Boolean)
        End Set
    End Property

    ''' <summary>
    ''' Positions for which Gr2ItemCompulsary is True read as used and cannot be switched off; the
    ''' others read and write mbGr2LightChainItems. nItem must be 0 to 3 to index the array.
    ''' </summary>
    Public Property Gr2ItemsUsed(ByVal nItem As Integer) As Boolean
        Get
            If Not Gr2ItemCompulsary(CType(nItem, OrderGr2LightChain)) Then
                Return mbGr2LightChainItems(nItem)
            Else
                Return True
            End If
        End Get
        Set(ByVal value As Boolean)
            If Not Gr2ItemCompulsary(CType(nItem, OrderGr2LightChain)) Then mbGr2LightChainItems(nItem) = value
        End Set
    End Property

    Public Property Gr2LightSourceOption() As OrderGr2LightSourceOptions
        Get
            Return mnGr2LightSourceOption
        End Get
        Set(ByVal value As OrderGr2LightSourceOptions)
            mnGr2LightSourceOption = value
        End Set
    End Property

    ''' <summary>
    ''' The fiber adapter choice and the illumination tube are compulsory; source and fiber guide
    ''' are optional.
    ''' </summary>
    Public Function Gr2ItemCompulsary(ByVal nItem As OrderGr2LightChain) As Boolean

        Select Case nItem
            Case OrderGr2LightChain.ORDER_LS_2_FIBER_ADAPTER_CHOICE, OrderGr2LightChain.ORDER_LS_3_ILLUM_TUBE
                Return True
            Case Else
                Return False
        End Select

    End Function

    ''' <summary>
    ''' With the fiber-only option the stored adapter is ignored and
    ''' MAGX_DEFAULT_LIGHT_FIBER_ADAPTER is returned, which is why SetupGr2LightChainSource disables
    ''' the adapter list then. An empty value leaves the stored adapter unchanged.
    ''' </summary>
    Public Property Gr2FiberAdapter() As String
        Get
            If Gr2LightSourceOption = OrderGr2LightSourceOptions.ORDER_LSOP_1_FIBER_ONLY Then
                Return MAGX_DEFAULT_LIGHT_FIBER_ADAPTER
            Else
                Return mszGr2FiberAdapter
            End If
        End Get
        Set(ByVal value As String)
            If value <> "" Then mszGr2FiberAdapter = value
        End Set
    End Property

    ''' <summary>
    ''' Shares mnGr3FilterPair with Gr3FilterPair and converts between the two enums by numeric
    ''' value.
    ''' </summary>
    Public Property Gr3FilterPairDiscont() As zMAGX_FILTERS_DISCONT
        Get
            Return CType(mnGr3FilterPair, zMAGX_FILTERS_DISCONT)
        End Get
        Set(ByVal value As zMAGX_FILTERS_DISCONT)
            mnGr3FilterPair = CType(value, MAGX_FILTERS_POL)
        End Set
    End Property

    ''' <summary>
    ''' Long slide: a P first letter gives the polarizing long slide, D the dummy, and FP3, FP5 and
    ''' FP6 the empty-slot marker.
    ''' </summary>
    Public Function zGr3FilterLong() As String

        Select Case Gr3FilterPairDiscont
            Case zMAGX_FILTERS_DISCONT.FP0_Pp, zMAGX_FILTERS_DISCONT.FP2_Pn
                Return MAGX_FILTER_POLARIZ_LONG_DISCONT
            Case zMAGX_FILTERS_DISCONT.FP1_Dd, zMAGX_FILTERS_DISCONT.FP4_Dn
                Return MAGX_FILTER_DUMMY_LONG_DISCONT
            Case Else
                Return MAGX_FILTER_EMPTY_DISCONT
        End Select

    End Function

    ''' <summary>
    ''' Short slide: Pp and np give the polarizing short slide, Dd and nd the dummy, and FP2, FP4
    ''' and FP6 the empty-slot marker.
    ''' </summary>
    Public Function Gr3FilterShort() As String

        Select Case Gr3FilterPairDiscont
            Case zMAGX_FILTERS_DISCONT.FP0_Pp, zMAGX_FILTERS_DISCONT.FP3_np
                Return MAGX_FILTER_POLARIZ_SHORT_DISCONT
            Case zMAGX_FILTERS_DISCONT.FP1_Dd, zMAGX_FILTERS_DISCONT.FP5_nd
                Return MAGX_FILTER_DUMMY_SHORT_DISCONT
            Case Else
                Return MAGX_FILTER_EMPTY_DISCONT
        End Select

    End Function

    ''' <summary>
    ''' FP6_nn and any value outside the enum give an empty text.
    ''' </summary>
    Public Function Gr3FilterTextDiscont() As String

        Select Case Gr3FilterPairDiscont
            Case zMAGX_FILTERS_DISCONT.FP0_Pp
                Return "Polarizing filter slides [pair]"
            Case zMAGX_FILTERS_DISCONT.FP1_Dd
                Return "Dummy filter slides [pair]"
            Case zMAGX_FILTERS_DISCONT.FP2_Pn
                Return "Polarizing filter slide long"
            Case zMAGX_FILTERS_DISCONT.FP3_np
                Return "Polarizing filter slide short"
            Case zMAGX_FILTERS_DISCONT.FP4_Dn
                Return "Dummy filter slide long"
            Case zMAGX_FILTERS_DISCONT.FP5_nd
                Return "Dummy filter slide short"
            Case Else
                Return ""
        End Select

    End Function

    Public Property Gr3FilterPair() As MAGX_FILTERS_POL
        Get
            Return mnGr3FilterPair
        End Get
        Set(ByVal value As MAGX_FILTERS_POL)
            mnGr3FilterPair = value
        End Set
    End Property

    ''' <summary>
    ''' Filter A is polarizing for FPP1_PP and FPP2_PD and dummy otherwise. With Gr3FilterB this
    ''' gives dummy and dummy for DD, polarizing twice for PP, and polarizing plus dummy for PD.
    ''' </summary>
    Public Function Gr3FilterA() As String

        Select Case Gr3FilterPair
            Case MAGX_FILTERS_POL.FPP1_PP, MAGX_FILTERS_POL.FPP2_PD
                Return MAGX_FILTER_POLARIZ
            Case Else
                Return MAGX_FILTER_DUMMY
        End Select

    End Function

    ''' <summary>
    ''' Only FPP1_PP makes B polarizing, so the mixed pair gets its dummy half here.
    ''' </summary>
    Public Function Gr3FilterB() As String

        Select Case Gr3FilterPair
            Case MAGX_FILTERS_POL.FPP1_PP
                Return MAGX_FILTER_POLARIZ
            Case Else
                Return MAGX_FILTER_DUMMY
        End Select

    End Function

    ''' <summary>
    ''' Any value other than DD and PP, FPP2_PD included, is described as the mixed pair.
    ''' </summary>
    Public Function Gr3FilterText() As String

        Select Case Gr3FilterPair
            Case MAGX_FILTERS_POL.FPP0_DD
                Return "Dummy filter pair"
            Case MAGX_FILTERS_POL.FPP1_PP
                Return "Polarizing filter pair"
            Case Else
                Return "Polarizing filter + Dummy filter"
        End Select

    End Function

    ''' <summary>
    ''' nItem must be an OrderGr4Misc value, 0 to 4. No base unit check is made here; the rule
    ''' functions are applied where items are priced, listed and drawn.
    ''' </summary>
    Public Property Gr4ItemsUsed(ByVal nItem As Integer) As Boolean
        Get
            Return mbGr4MiscItems(nItem)
        End Get
        Set(ByVal value As Boolean)
            mbGr4MiscItems(nItem) = value
        End Set
    End Property

    ''' <summary>
    ''' Reads one record after the caller has read its key into szItem. Each case reads exactly the
    ''' fields FileSaveDataMagX wrote for that key and in the same order, so the file position stays
    ''' aligned for the next key. Keys not listed read nothing. nCAType is the adapter type the
    ''' loaded adapter code belongs to.
    ''' </summary>
    Public Sub FileReadDataMagX(ByRef nFreeFile As Short, ByVal nCAType As ValteLixConsts.CyneTiaCameraAdapt, ByRef szItem As String)

        Dim szDataIn As String = ""
        Dim szDummyOrPairV4 As String = ""

        Select Case szItem

            Case "magxBaseUnit"
                Input(nFreeFile, szDataIn)
                ' Discontinued base units are mapped before the check, as mcolGr1BaseUnits lists
                ' only current units. A code not in it keeps the current unit.
                szDataIn = ReplaceDisconUnits(szDataIn)
                If IsThisCodeForGr1BaseUnitOK(szDataIn) Then Gr1BaseUnit = szDataIn

            Case "magxLightChainItem"
                ' The flags go straight into the array, so the compulsory positions keep whatever
                ' the file holds, though Gr2ItemsUsed still reports them as used.
                Input(nFreeFile, mbGr2LightChainItems(OrderGr2LightChain.ORDER_LS_0_SOURCE))
                Input(nFreeFile, mbGr2LightChainItems(OrderGr2LightChain.ORDER_LS_1_FIBERGUIDE))
                Input(nFreeFile, mbGr2LightChainItems(OrderGr2LightChain.ORDER_LS_2_FIBER_ADAPTER_CHOICE))
                Input(nFreeFile, mbGr2LightChainItems(OrderGr2LightChain.ORDER_LS_3_ILLUM_TUBE))

            Case "magxLightChainFiberAdapter"
                Input(nFreeFile, szDataIn)
                ' A code not in mcolGr2FiberAdapters keeps the current adapter.
                If IsThisCodeForGr2FiberAdapterOK(szDataIn) Then Gr2FiberAdapter = szDataIn

            Case "magxLightSourceOption"
                Dim nSource As Integer
                Input(nFreeFile, nSource)
                ' Saved as the enum's integer by FileSaveDataMagX, so the number maps back to the
                ' same member.
                Gr2LightSourceOption = CType(nSource, OrderGr2LightSourceOptions)

            Case "magxFilterPair"
                ' Older pair record: the value is read to move past it and is not applied.
                Input(nFreeFile, szDummyOrPairV4)


            Case "magxFilterPairv5"

                'configure now as MAGX_FILTERS_POL only goes up to filter pair index 2
                Input(nFreeFile, szDummyOrPairV4)

                Dim nFilter As MAGX_FILTERS_POL
                ' The trimmed text is converted with CInt; for example " 2" becomes FPP2_PD, while
                ' 5 fails the range test and the current pair stays.
                nFilter = CInt(szDummyOrPairV4.Trim)

                If (nFilter >= 0) And (nFilter <= 2) Then Gr3FilterPair = nFilter

            Case "magxMisc"       'Dic, piezo etc

                ' Older record with only two flags; DIC and both X95 flags keep their current
                ' values.
                Input(nFreeFile, mbGr4MiscItems(OrderGr4Misc.ORDER_MISC_0_PIEZO))
                Input(nFreeFile, mbGr4MiscItems(OrderGr4Misc.ORDER_MISC_1_DARKFIELD))

            Case "magxMiscv5"
                Input(nFreeFile, mbGr4MiscItems(OrderGr4Misc.ORDER_MISC_0_PIEZO))
                Input(nFreeFile, mbGr4MiscItems(OrderGr4Misc.ORDER_MISC_1_DARKFIELD))
                Input(nFreeFile, mbGr4MiscItems(OrderGr4Misc.ORDER_MISC_2_DIC))
                Input(nFreeFile, mbGr4MiscItems(OrderGr4Misc.ORDER_MISC_3_X95_CARRIER))
                Input(nFreeFile, mbGr4MiscItems(OrderGr4Misc.ORDER_MISC_4_X95_MOUNT_DA))

            Case "magxCAItem"   'all cam adaps that might be used in edns
                Dim szCode As String = ""
                Input(nFreeFile, szCode)
                ' Goes through Gr5CATypePartCodeSet, which keeps the code only if it belongs to
                ' nCAType's list.
                SystemMagXConfiguration.Gr5CATypePartCodeSet(nCAType, szCode)

        End Select

    End Sub

    ''' <summary>
    ''' Writes one WriteLine record per key in the order FileReadDataMagX reads them, always in the
    ''' newest formats (magxFilterPairv5 and magxMiscv5), and closes the block with a
    ''' MagXConfigDataEnd record holding -1.
    ''' </summary>
    Public Sub FileSaveDataMagX(ByVal nFreeFile As Integer)

        'config
        WriteLine(nFreeFile, "magxBaseUnit", Gr1BaseUnit)

        ' Gr2ItemsUsed is written instead of the raw array, so the compulsory positions are saved
        ' as True.
        WriteLine(nFreeFile, "magxLightChainItem", Gr2ItemsUsed(OrderGr2LightChain.ORDER_LS_0_SOURCE), Gr2ItemsUsed(OrderGr2LightChain.ORDER_LS_1_FIBERGUIDE),
                  Gr2ItemsUsed(OrderGr2LightChain.ORDER_LS_2_FIBER_ADAPTER_CHOICE), Gr2ItemsUsed(OrderGr2LightChain.ORDER_LS_3_ILLUM_TUBE))

        ' The getter's value is saved, so with fiber only the default adapter is stored rather
        ' than the list choice.
        WriteLine(nFreeFile, "magxLightChainFiberAdapter", Gr2FiberAdapter)
        WriteLine(nFreeFile, "magxLightSourceOption", CInt(Gr2LightSourceOption))

        WriteLine(nFreeFile, "magxFilterPairv5", Gr3FilterPair)

        WriteLine(nFreeFile, "magxMiscv5", Gr4ItemsUsed(OrderGr4Misc.ORDER_MISC_0_PIEZO), Gr4ItemsUsed(OrderGr4Misc.ORDER_MISC_1_DARKFIELD),
                  Gr4ItemsUsed(OrderGr4Misc.ORDER_MISC_2_DIC), Gr4ItemsUsed(OrderGr4Misc.ORDER_MISC_3_X95_CARRIER), Gr4ItemsUsed(OrderGr4Misc.ORDER_MISC_4_X95_MOUNT_DA))

        'only CA used in solution
        WriteLine(nFreeFile, "magxCAItem", Gr5CATypePartCode())

        'end of item
        WriteLine(nFreeFile, "MagXConfigDataEnd", "-1")

    End Sub

    'settings file , ini,save and load of vals
    Public Sub INIMagXRead()

        'section code
        Dim szValIn As String
        ' Restores the configuration from the magxConfiguration INI section, reading the keys
        ' INIMagXSave writes; each default is either the current value or a value that switches
        ' items on.
        Dim szValOut As String
        Dim szDefault As String
        Dim szVals() As String

        'base unit only have one item
        Gr1BaseUnit = ReplaceDisconUnits(INICode.ReadFromINIString("magxConfiguration", "magxBaseUnit", MAGX_DEFAULT_BASE_UNIT))

        ' Each default "-1" converts with CBool to True, so with no saved entry all four light
        ' chain positions are on; the split index equals the OrderGr2LightChain value.
        szDefault = "-1,-1,-1,-1" '"-1" marks new config data
        szValIn = INICode.ReadFromINIString("magxConfiguration", "magxLightChainItem", szDefault)
        szVals = szValIn.Split(CChar(","))

        ' Assignments go through Gr2ItemsUsed, whose setter ignores the compulsory positions 2 and
        ' 3.
        Gr2ItemsUsed(OrderGr2LightChain.ORDER_LS_0_SOURCE) = CBool(szVals(OrderGr2LightChain.ORDER_LS_0_SOURCE))
        Gr2ItemsUsed(OrderGr2LightChain.ORDER_LS_1_FIBERGUIDE) = CBool(szVals(OrderGr2LightChain.ORDER_LS_1_FIBERGUIDE))
        Gr2ItemsUsed(OrderGr2LightChain.ORDER_LS_2_FIBER_ADAPTER_CHOICE) = CBool(szVals(OrderGr2LightChain.ORDER_LS_2_FIBER_ADAPTER_CHOICE))
        Gr2ItemsUsed(OrderGr2LightChain.ORDER_LS_3_ILLUM_TUBE) = CBool(szVals(OrderGr2LightChain.ORDER_LS_3_ILLUM_TUBE))


        ' The setter ignores an empty value; a non-empty code is stored without checking the
        ' adapter list.
        Gr2FiberAdapter = INICode.ReadFromINIString("magxConfiguration", "magxLightChainFiberAdapter", MAGX_DEFAULT_LIGHT_FIBER_ADAPTER)
        ' The current option, written as its number, is the default, so a missing key leaves the
        ' option unchanged.
        Gr2LightSourceOption = CType(CInt(INICode.ReadFromINIString("magxConfiguration", "magxLightSourceOption", CStr(CInt(Gr2LightSourceOption)))), OrderGr2LightSourceOptions)

        ' Read as an integer and cast straight to MAGX_FILTERS_POL.
        Gr3FilterPair = CType(INICode.ReadFromINIInt("magxConfiguration", "magxFilterPairv5"), MAGX_FILTERS_POL)

        szDefault = ""

        ' Older key with two flags; its empty default means it is skipped when absent.
        szValIn = INICode.ReadFromINIString("magxConfiguration", "magxMisc", szDefault)
        If Not szValIn = "" Then
            szVals = szValIn.Split(CChar(","))
            Gr4ItemsUsed(OrderGr4Misc.ORDER_MISC_0_PIEZO) = CBool(szVals(OrderGr4Misc.ORDER_MISC_0_PIEZO))
            Gr4ItemsUsed(OrderGr4Misc.ORDER_MISC_1_DARKFIELD) = CBool(szVals(OrderGr4Misc.ORDER_MISC_1_DARKFIELD))
        End If


        ' When magxMiscv5 is absent this default turns all five accessories on, replacing what
        ' magxMisc gave; when present its values override magxMisc.
        szDefault = "-1,-1,-1,-1,-1"

        szValIn = INICode.ReadFromINIString("magxConfiguration", "magxMiscv5", szDefault)

        If Not szValIn = "" Then
            szVals = szValIn.Split(CChar(","))
            Gr4ItemsUsed(OrderGr4Misc.ORDER_MISC_0_PIEZO) = CBool(szVals(OrderGr4Misc.ORDER_MISC_0_PIEZO))
            Gr4ItemsUsed(OrderGr4Misc.ORDER_MISC_1_DARKFIELD) = CBool(szVals(OrderGr4Misc.ORDER_MISC_1_DARKFIELD))
            Gr4ItemsUsed(OrderGr4Misc.ORDER_MISC_2_DIC) = CBool(szVals(OrderGr4Misc.ORDER_MISC_2_DIC))
            Gr4ItemsUsed(OrderGr4Misc.ORDER_MISC_3_X95_CARRIER) = CBool(szVals(OrderGr4Misc.ORDER_MISC_3_X95_CARRIER))
            Gr4ItemsUsed(OrderGr4Misc.ORDER_MISC_4_X95_MOUNT_DA) = CBool(szVals(OrderGr4Misc.ORDER_MISC_4_X95_MOUNT_DA))

        End If

        'only CA used in solution
        szValOut = Gr5CATypePartCode()
        ' The current code of the selected adapter type is the default, and the value read is kept
        ' only if it belongs to that type's list.
        szValIn = INICode.ReadFromINIString("magxConfiguration", "magxCAItem", szValOut)
        SystemMagXConfiguration.Gr5CATypePartCodeSet(CType(Requirements.ReqsGetLINOCameraAdapter(), ValteLixConsts.CyneTiaCameraAdapt), szValIn)

    End Sub

    ''' <summary>
    ''' Writes the configuration to the magxConfiguration INI section under the keys INIMagXRead
    ''' reads; flag lists are joined with commas in enum order, each flag turned into text by
    ''' INICode.INIBoolToIntStr.
    ''' </summary>
    Public Sub INIMagXSave()

        'section code
        Dim sz1 As String
        Dim sz2 As String

        sz1 = INICode.INIBoolToIntStr(Gr2ItemsUsed(OrderGr2LightChain.ORDER_LS_0_SOURCE)) & "," &
                  INICode.INIBoolToIntStr(Gr2ItemsUsed(OrderGr2LightChain.ORDER_LS_1_FIBERGUIDE)) & "," &
                  INICode.INIBoolToIntStr(Gr2ItemsUsed(OrderGr2LightChain.ORDER_LS_2_FIBER_ADAPTER_CHOICE)) & "," &
                  INICode.INIBoolToIntStr(Gr2ItemsUsed(OrderGr2LightChain.ORDER_LS_3_ILLUM_TUBE))

        INICode.WriteToINIString("magxConfiguration", "magxBaseUnit", Gr1BaseUnit)
        INICode.WriteToINIString("magxConfiguration", "magxLightChainItem", sz1)
        INICode.WriteToINIString("magxConfiguration", "magxLightChainFiberAdapter", Gr2FiberAdapter)
        INICode.WriteToINIString("magxConfiguration", "magxLightSourceOption", CStr(CInt(Gr2LightSourceOption)))
        INICode.WriteToINIString("magxConfiguration", "magxFilterPairv5", Gr3FilterPair)

        sz1 = INICode.INIBoolToIntStr(Gr4ItemsUsed(OrderGr4Misc.ORDER_MISC_0_PIEZO)) & "," &
              INICode.INIBoolToIntStr(Gr4ItemsUsed(OrderGr4Misc.ORDER_MISC_1_DARKFIELD)) & "," &
              INICode.INIBoolToIntStr(Gr4ItemsUsed(OrderGr4Misc.ORDER_MISC_2_DIC)) & "," &
              INICode.INIBoolToIntStr(Gr4ItemsUsed(OrderGr4Misc.ORDER_MISC_3_X95_CARRIER)) & "," &
              INICode.INIBoolToIntStr(Gr4ItemsUsed(OrderGr4Misc.ORDER_MISC_4_X95_MOUNT_DA))
        INICode.WriteToINIString("magxConfiguration", "magxMiscv5", sz1)

        'only CA used in solution
        sz2 = Gr5CATypePartCode()
        INICode.WriteToINIString("magxConfiguration", "magxCAItem", sz2)

    End Sub

    'list boxes and check boxes set up
    '==================================
    Public Sub SetupGr1ListBaseUnits(ByVal lstBox As ListBox)

        ' Filled on first use, here or by the load check in FileReadDataMagX.
        If mcolGr1BaseUnits.Count = 0 Then SetupColBaseUnits(mcolGr1BaseUnits)
        ' Row n of the list box shows collection item n+1, which GetPartCodeForListItemGr1BaseUnit
        ' relies on to map a selection back to a code.
        SetupListBox(mcolGr1BaseUnits, lstBox)

    End Sub

    ''' <summary>
    ''' Labels the two compulsory check boxes and fills the adapter and light source lists; the
    ''' source and fiber guide check boxes get no label here.
    ''' </summary>
    Public Sub SetupGr2LightChainSource(ByVal lstBoxGr2FiberAdapters As ListBox, ByVal lstGr2LightSourceOptions As ListBox, ByVal chkGr2_0LightSource As CheckBox, ByVal chkGr2_1FiberGuide As CheckBox, ByVal chkGr2_2FiberAdapter As CheckBox, ByVal chkGr2_3IllumTube As CheckBox)

        Dim szPartCode As String

        szPartCode = PartCodeForOrderGr2LightChain(OrderGr2LightChain.ORDER_LS_2_FIBER_ADAPTER_CHOICE)
        ' The label is the choose-adapter text alone, since that text has no entry in the parts
        ' dictionary.
        chkGr2_2FiberAdapter.Text = szPartCode

        szPartCode = PartCodeForOrderGr2LightChain(OrderGr2LightChain.ORDER_LS_3_ILLUM_TUBE)
        chkGr2_3IllumTube.Text = szPartCode & ": " & MagX_PartDesc(szPartCode)

        If mcolGr2FiberAdapters.Count = 0 Then SetupColFiberAdapters(mcolGr2FiberAdapters)
        SetupListBox(mcolGr2FiberAdapters, lstBoxGr2FiberAdapters)

        ' With fiber only the adapter is fixed by the Gr2FiberAdapter getter, so the list is
        ' disabled.
        If Gr2LightSourceOption = OrderGr2LightSourceOptions.ORDER_LSOP_1_FIBER_ONLY Then lstBoxGr2FiberAdapters.Enabled = False

        If mcolGr2LightSourceOptions.Count = 0 Then SetupColLightSourceOptions(mcolGr2LightSourceOptions)
        SetupListofLightSources(mcolGr2LightSourceOptions, lstGr2LightSourceOptions)

    End Sub

    ''' <summary>
    ''' The print and grid loops start at the fiber adapter position; source and fiber guide are
    ''' covered by the light source option instead.
    ''' </summary>
    Private Function Gr2LightChainItemFirst() As Integer
        Return OrderGr2LightChain.ORDER_LS_2_FIBER_ADAPTER_CHOICE
    End Function

    ''' <summary>
    ''' The loops reach the illumination tube only when the base unit allows it; otherwise they stop
    ''' after the fiber adapter.
    ''' </summary>
    Private Function Gr2LightChainItemLast() As Integer

        If RuleBaseUnitAllowIllumTubeInLightChain(Gr1BaseUnit) Then
            Return OrderGr2LightChain.ORDER_LS_3_ILLUM_TUBE
        Else
            Return OrderGr2LightChain.ORDER_LS_2_FIBER_ADAPTER_CHOICE
        End If

    End Function

    ''' <summary>
    ''' List order equals the MAGX_FILTERS_POL values, so the selected row can be used as the pair
    ''' value.
    ''' </summary>
    Public Sub SetupGr3ListFilters(ByVal lstBoxPair As ListBox)
        SetupListofFilterPairs(lstBoxPair)
    End Sub

    ''' <summary>
    ''' Labels each accessory check box as code and description; the DIC label is chosen from the
    ''' piezo flag at the time of this call.
    ''' </summary>
    Public Sub SetupGr4Misc(ByVal chkPiezo As CheckBox, ByVal chkDarkfield As CheckBox, ByVal chkDIC As CheckBox, ByVal chkX95 As CheckBox, ByVal chkX95MountDA As CheckBox)

        Dim szPartCode As String

        szPartCode = PartCodeForOrderGr4Misc(OrderGr4Misc.ORDER_MISC_0_PIEZO)
        chkPiezo.Text = szPartCode & ": " & MagX_PartDesc(szPartCode)

        szPartCode = PartCodeForOrderGr4Misc(OrderGr4Misc.ORDER_MISC_1_DARKFIELD)
        chkDarkfield.Text = szPartCode & ": " & MagX_PartDesc(szPartCode)

        szPartCode = PartCodeForOrderGr4Misc(OrderGr4Misc.ORDER_MISC_2_DIC)
        chkDIC.Text = szPartCode & ": " & MagX_PartDesc(szPartCode)

        szPartCode = PartCodeForOrderGr4Misc(OrderGr4Misc.ORDER_MISC_3_X95_CARRIER)
        chkX95.Text = szPartCode & ": " & MagX_PartDesc(szPartCode)

        szPartCode = PartCodeForOrderGr4Misc(OrderGr4Misc.ORDER_MISC_4_X95_MOUNT_DA)
        chkX95MountDA.Text = szPartCode & ": " & MagX_PartDesc(szPartCode)

    End Sub

    ''' <summary>
    ''' Fills the list from the subset built by GR5CASubsetPrep for the current system; the full
    ''' per-type lists are made on first call.
    ''' </summary>
    Public Sub SetupGr5ListCAOptions(ByVal lstBox As ListBox)

        Dim enCA As Integer

        If Not mbGr5CATypesAllPartCodeDef Then Gr5CATypesAllPartCodeSetDef()

        enCA = Requirements.ReqsGetLINOCameraAdapter()
        SetupListBox(mcolGr5CATypesTempSubset, lstBox)

    End Sub

    ''' <summary>
    ''' Clears the list and adds each collection item in order as code and description; each
    ''' ListBoxItem carries its list position as data.
    ''' </summary>
    Private Sub SetupListBox(ByVal colSrc As Collection, ByVal lstBoxTrg As ListBox)

        Dim nItem As Integer
        Dim nNoItems As Integer

        nNoItems = colSrc.Count

        With lstBoxTrg
            .Items.Clear()
            For nItem = 1 To nNoItems
                listAddItemWithPartDesc(CStr(colSrc(nItem)), lstBoxTrg)
            Next nItem
        End With

    End Sub

    ''' <summary>
    ''' Like SetupListBox, but the no-source marker row shows a fixed text with no code, keeping one
    ''' row per collection item so indexes still line up.
    ''' </summary>
    Private Sub SetupListofLightSources(ByVal colSrc As Collection, ByVal lstBoxTrg As ListBox)

        Dim nItem As Integer
        Dim nNoItems As Integer

        nNoItems = colSrc.Count

        With lstBoxTrg
            .Items.Clear()
            For nItem = 1 To nNoItems
                If colSrc(nItem) = MAGX_LIGHT_SOURCE_NONE Then
                    listAddItemWithCustomDesc("", "Customer supplied light source & fibre", lstBoxTrg)
                Else
                    listAddItemWithPartDesc(CStr(colSrc(nItem)), lstBoxTrg)
                End If
            Next nItem
        End With

    End Sub

    ''' <summary>
    ''' Three rows in MAGX_FILTERS_POL order, so the row number is the pair value: 0 dummy pair, 1
    ''' polarizing pair, 2 mixed.
    ''' </summary>
    Private Sub SetupListofFilterPairs(ByVal lstBoxTrg As ListBox)

        Dim szCodes As String = ""
        Dim szDesc As String = ""

        With lstBoxTrg
            .Items.Clear()

            szCodes = MAGX_FILTER_DUMMY
            szDesc = "Dummy filter pair"
            listAddItemWithCustomDesc(szCodes, szDesc, lstBoxTrg)

            szCodes = MAGX_FILTER_POLARIZ
            szDesc = "Polarising filter pair"
            listAddItemWithCustomDesc(szCodes, szDesc, lstBoxTrg)

            szCodes = MAGX_FILTER_POLARIZ & MAGX_FILTER_PAIR_SPLIT & MAGX_FILTER_DUMMY
            szDesc = "Polarising + Dummy filter"
            listAddItemWithCustomDesc(szCodes, szDesc, lstBoxTrg)
        End With

    End Sub

    ''' <summary>
    ''' Seven rows for the discontinued slides; the last row has no code and shows only its text.
    ''' </summary>
    Private Sub SetupListofFilterPairsDiscont(ByVal lstBoxTrg As ListBox)

        Dim szCodes As String = ""
        Dim szDesc As String = ""

        With lstBoxTrg
            .Items.Clear()

            szCodes = MAGX_FILTER_POLARIZ_LONG_DISCONT & MAGX_FILTER_PAIR_SPLIT & MAGX_FILTER_POLARIZ_SHORT_DISCONT
            szDesc = "Polarising filter pair"
            listAddItemWithCustomDesc(szCodes, szDesc, lstBoxTrg)

            szCodes = MAGX_FILTER_DUMMY_LONG_DISCONT & MAGX_FILTER_PAIR_SPLIT & MAGX_FILTER_DUMMY_SHORT_DISCONT
            szDesc = "Dummy filter pair"
            listAddItemWithCustomDesc(szCodes, szDesc, lstBoxTrg)

            szCodes = MAGX_FILTER_POLARIZ_LONG_DISCONT
            szDesc = "Polarising filter long"
            listAddItemWithCustomDesc(szCodes, szDesc, lstBoxTrg)

            szCodes = MAGX_FILTER_POLARIZ_SHORT_DISCONT
            szDesc = "Polarising filter short"
            listAddItemWithCustomDesc(szCodes, szDesc, lstBoxTrg)

            szCodes = MAGX_FILTER_DUMMY_LONG_DISCONT
            szDesc = "Dummy filter long"
            listAddItemWithCustomDesc(szCodes, szDesc, lstBoxTrg)

            szCodes = MAGX_FILTER_DUMMY_SHORT_DISCONT
            szDesc = "Dummy filter short"
            listAddItemWithCustomDesc(szCodes, szDesc, lstBoxTrg)

            szCodes = ""
            szDesc = "No filter units"
            listAddItemWithCustomDesc(szCodes, szDesc, lstBoxTrg)
        End With

    End Sub

    ''' <summary>
    ''' The order here is the list order, so row 0 is MAGX_BASE_UNIT_DIRECT; discontinued units are
    ''' left out.
    ''' </summary>
    Private Sub SetupColBaseUnits(ByVal col As Collection)

        colAddItem(MAGX_BASE_UNIT_DIRECT, col)
        colAddItem(MAGX_BASE_UNIT_COMPACT, col)
        colAddItem(MAGX_BASE_UNIT_COMPACT_AUTOFOCUS, col)
        colAddItem(MAGX_BASE_UNIT_COMPACT_FILTER, col)
        colAddItem(MAGX_BASE_UNIT_COMPACT_AUTOFOCUS_FILTER, col)

    End Sub

    Private Sub SetupColFiberAdapters(ByVal col As Collection)

        colAddItem(MAGX_LIGHT_FIBER_ADAPTER_7MM, col)
        colAddItem(MAGX_LIGHT_FIBER_ADAPTER_9MM, col)

    End Sub

    ''' <summary>
    ''' Row 0 is the no-source marker, row 1 the fiber guide and row 2 the full light source,
    ''' matching OrderGr2LightSourceOptions by number.
    ''' </summary>
    Private Sub SetupColLightSourceOptions(ByVal col As Collection)

        colAddItem(MAGX_LIGHT_SOURCE_NONE, col)
        colAddItem(MAGX_LIGHT_FIBER_GUIDE, col)
        colAddItem(MAGX_LIGHT_SOURCE_XCITE, col)

    End Sub

    Private Sub SetupColFilterPairsDiscont(ByVal col As Collection)

        colAddItem(MAGX_FILTER_POLARIZ_SHORT_DISCONT, col)
        colAddItem(MAGX_FILTER_POLARIZ_LONG_DISCONT, col)
        colAddItem(MAGX_FILTER_DUMMY_SHORT_DISCONT, col)
        colAddItem(MAGX_FILTER_DUMMY_LONG_DISCONT, col)

    End Sub

    Private Sub SetupColFilterPairs(ByVal col As Collection)

        colAddItem(MAGX_FILTER_POLARIZ, col)
        colAddItem(MAGX_FILTER_DUMMY, col)

    End Sub

    ''' <summary>
    ''' The key is the count before adding, so items get keys "0", "1" and so on, matching their
    ''' list row; the third item added gets key "2" and collection index 3.
    ''' </summary>
    Private Sub colAddItem(ByVal szItem As String, ByVal col As Collection)

        Dim nCount As Integer = col.Count
        col.Add(szItem, CStr(nCount))

    End Sub

    ''' <summary>
    ''' A non-empty bAltText replaces the code and description text; the item data is its position
    ''' in the list.
    ''' </summary>
    Private Sub listChkAddItem(ByVal szPartCode As String, ByVal bAltText As String, ByVal lstChkBox As CheckedListBox)

        Dim szText As String

        If bAltText <> "" Then
            szText = bAltText
        Else
            szText = szPartCode & ": " & MagX_PartDesc(szPartCode)
        End If

        lstChkBox.Items.Add(New Microsoft.VisualBasic.Compatibility.VB6.ListBoxItem(szText, lstChkBox.Items.Count))

    End Sub

    ''' <summary>
    ''' Without codes only the description is shown, as for the no-filter row.
    ''' </summary>
    Private Sub listAddItemWithCustomDesc(ByVal szCodes As String, ByVal szDesc As String, ByVal lstBox As ListBox)

        If szCodes <> "" Then
            lstBox.Items.Add(New Microsoft.VisualBasic.Compatibility.VB6.ListBoxItem(szCodes & ": " & szDesc, lstBox.Items.Count))
        Else
            lstBox.Items.Add(New Microsoft.VisualBasic.Compatibility.VB6.ListBoxItem(szDesc, lstBox.Items.Count))
        End If

    End Sub

    Private Sub listAddItemWithPartDesc(ByVal szPartCode As String, ByVal lstBox As ListBox)

        Dim szText As String = szPartCode & ": " & MagX_PartDesc(szPartCode)
        lstBox.Items.Add(New Microsoft.VisualBasic.Compatibility.VB6.ListBoxItem(szText, lstBox.Items.Count))

    End Sub

    'part descriptions
    '=================
    Public Sub MagX_PartDescDictionarySetup()

        ' Runs once: a second pass would add keys already present, which Dictionary.Add rejects.
        If mdictionParts.Count > 0 Then Exit Sub

        SavePartInDictionary(MAGX_LENS_OBJ_8X)
        SavePartInDictionary(MAGX_LENS_OBJ_5X)
        SavePartInDictionary(MAGX_LENS_OBJ_2X)
        SavePartInDictionary(MAGX_LENS_TUBE_1X)
        SavePartInDictionary(MAGX_LENS_TUBE_1_7X)
        SavePartInDictionary(MAGX_LENS_TUBE_2_25X)
        SavePartInDictionary(MAGX_BASE_UNIT_NO_TURRET_DISCONT)
        SavePartInDictionary(MAGX_BASE_UNIT_TURRET_MAN_DISCONT)
        SavePartInDictionary(MAGX_BASE_UNIT_TURRET_AUTO_DISCONT)
        SavePartInDictionary(MAGX_BASE_UNIT_DIRECT)
        SavePartInDictionary(MAGX_BASE_UNIT_COMPACT)
        SavePartInDictionary(MAGX_BASE_UNIT_COMPACT_AUTOFOCUS)
        SavePartInDictionary(MAGX_BASE_UNIT_COMPACT_FILTER)
        SavePartInDictionary(MAGX_BASE_UNIT_COMPACT_AUTOFOCUS_FILTER)
        SavePartInDictionary(MAGX_LIGHT_SOURCE_DISCONT)
        SavePartInDictionary(MAGX_LIGHT_SOURCE_NONE)
        SavePartInDictionary(MAGX_LIGHT_SOURCE_XCITE)
        SavePartInDictionary(MAGX_LIGHT_FIBER_GUIDE)
        SavePartInDictionary(MAGX_LIGHT_FIBER_ADAPTER_9MM)
        SavePartInDictionary(MAGX_LIGHT_FIBER_ADAPTER_7MM)
        SavePartInDictionary(MAGX_LIGHT_ILLUM_TUBE_ADAPTER)
        SavePartInDictionary(MAGX_FILTER_POLARIZ_SHORT_DISCONT)
        SavePartInDictionary(MAGX_FILTER_POLARIZ_LONG_DISCONT)
        SavePartInDictionary(MAGX_FILTER_DUMMY_SHORT_DISCONT)
        SavePartInDictionary(MAGX_FILTER_DUMMY_LONG_DISCONT)
        SavePartInDictionary(MAGX_FILTER_POLARIZ)
        SavePartInDictionary(MAGX_FILTER_DUMMY)
        SavePartInDictionary(MAGX_OBJACC_PIEZO)
        SavePartInDictionary(MAGX_OBJACC_DARKFIELD)
        SavePartInDictionary(MAGX_OBJACC_DIC_NO_PIEZO)
        SavePartInDictionary(MAGX_OBJACC_DIC_FOR_PIEZO)
        SavePartInDictionary(MAGX_OBJACC_X95_CARRIER)
        SavePartInDictionary(MAGX_OBJACC_X95_MOUNT_DA)
        SavePartInDictionary(MAGX_CA_M72_DALSA656_225x)
        SavePartInDictionary(MAGX_CA_M72_DALSA656_173x)
        SavePartInDictionary(MAGX_CA_M42)
        SavePartInDictionary(MAGX_CA_M95)
        SavePartInDictionary(MAGX_CA_CMOUNT)
        SavePartInDictionary(MAGX_CA_FMOUNT)
        SavePartInDictionary(MAGX_CA_FMOUNT_173x)
        SavePartInDictionary(MAGX_CA_M58_SVS)
        SavePartInDictionary(MAGX_CA_M58_ISVI)
        SavePartInDictionary(MAGX_CA_FINGERLAKE_225x)
        SavePartInDictionary(MAGX_CA_M72_DALSA12_225x)

    End Sub

    ''' <summary>
    ''' Stores the text from PartDescInitial under the part code; all later lookups go through
    ''' MagX_PartDesc.
    ''' </summary>
    Private Sub SavePartInDictionary(ByVal szKey As String)
        mdictionParts.Add(szKey, PartDescInitial(szKey))
    End Sub

    ''' <summary>
    ''' Gives "" for codes not in the dictionary, and for every code before
    ''' MagX_PartDescDictionarySetup has run.
    ''' </summary>
    Public Function MagX_PartDesc(ByVal szPartCode As String) As String

        If mdictionParts.ContainsKey(szPartCode) Then
            Return mdictionParts(szPartCode)
        Else
            Return ""
        End If

    End Function

    ''' <summary>
    ''' Blank codes give False without a message; other unknown codes show a warning first.
    ''' </summary>
    Private Function IsTrueMagXPart(ByVal szPartCode As String) As Boolean

        If mdictionParts.ContainsKey(szPartCode) Then
            Return True
        Else
            If Trim(szPartCode) <> "" Then MsgBox("True magX Part? " & szPartCode & " not in database", MsgBoxStyle.Exclamation)
            Return False
        End If

    End Function

    ''' <summary>
    ''' Fixed English text for each known code, "" otherwise. Both M72 6.56mm codes share one text,
    ''' as do both F-mount codes, so the tube variant shows only in the part code.
    ''' </summary>
    Public Function PartDescInitial(ByVal szPartCode As String) As String

        Select Case szPartCode
            Case MAGX_LENS_OBJ_8X
                Return "Objective lens LD-Plan Apo 8x/0.32"
            Case MAGX_LENS_OBJ_5X
                Return "Objective lens LD-Plan Apo 5x/0.2"
            Case MAGX_LENS_OBJ_2X
                Return "Objective lens LD-Plan Apo 2x/0.08"
            Case MAGX_LENS_TUBE_1X
                Return "Tube lens 1x"
            Case MAGX_LENS_TUBE_1_7X
                Return "Tube lens 1.7x"
            Case MAGX_LENS_TUBE_2_25X
                Return "Tube lens 2.25x"
            Case MAGX_BASE_UNIT_NO_TURRET_DISCONT
                Return "Base unit without turret - discontinued"
            Case MAGX_BASE_UNIT_TURRET_MAN_DISCONT
                Return "Base unit with manual turret - discontinued"
            Case MAGX_BASE_UNIT_TURRET_AUTO_DISCONT
                Return "Base unit with motorized turret - discontinued"
            Case MAGX_BASE_UNIT_DIRECT
                Return "Direct adapter"
            Case MAGX_BASE_UNIT_COMPACT
                Return "Compact Base unit"
            Case MAGX_BASE_UNIT_COMPACT_AUTOFOCUS
                Return "Compact Base unit AutoFocus"
            Case MAGX_BASE_UNIT_COMPACT_FILTER
                Return "Compact Base unit + filters"
            Case MAGX_BASE_UNIT_COMPACT_AUTOFOCUS_FILTER
                Return "Compact Base unit AutoFocus + filters"
            Case MAGX_LIGHT_SOURCE_DISCONT
                Return "Light source CLS-LED"
            Case MAGX_LIGHT_SOURCE_NONE
                Return "No light source required"
            Case MAGX_LIGHT_SOURCE_XCITE
                Return "X-Cite 110LED w/ 5mm fiber"
            Case MAGX_LIGHT_FIBER_GUIDE
                Return "Liquid light guide"
            Case MAGX_LIGHT_FIBER_ADAPTER_9MM
                Return "Fiber adapter 9 mm"
            Case MAGX_LIGHT_FIBER_ADAPTER_7MM
                Return "Fiber adapter 7 mm"
            Case MAGX_LIGHT_ILLUM_TUBE_ADAPTER
                Return "Illumination tube"
            Case MAGX_FILTER_POLARIZ_SHORT_DISCONT
                Return "Polarizing filter slide short"
            Case MAGX_FILTER_POLARIZ_LONG_DISCONT
                Return "Polarizing filter slide long"
            Case MAGX_FILTER_DUMMY_SHORT_DISCONT
                Return "Dummy slide short"
            Case MAGX_FILTER_DUMMY_LONG_DISCONT
                Return "Dummy slide long"
            Case MAGX_FILTER_POLARIZ
                Return "Polarizing filter"
            Case MAGX_FILTER_DUMMY
                Return "Dummy filter"
            Case MAGX_OBJACC_PIEZO
                Return "Piezo-Unit"
            Case MAGX_OBJACC_DARKFIELD
                Return "Darkfield illumination adapter"
            Case MAGX_OBJACC_DIC_NO_PIEZO
                Return "DIC module for use w/o piezo unit"
            Case MAGX_OBJACC_DIC_FOR_PIEZO
                Return "DIC module for use with piezo unit"
            Case MAGX_OBJACC_X95_CARRIER
                Return "X95 Carrier"
            Case MAGX_OBJACC_X95_MOUNT_DA
                Return "Mount for Direct Adapter"
            Case MAGX_CA_M72_DALSA656_225x
                Return "Camera adapter M72 6.56mm"
            Case MAGX_CA_M72_DALSA656_173x
                Return "Camera adapter M72 6.56mm"
            Case MAGX_CA_M42
                Return "Camera adapter M42"
            Case MAGX_CA_M95
                Return "Camera adapter M95"
            Case MAGX_CA_CMOUNT
                Return "Camera adapter CMount"
            Case MAGX_CA_FMOUNT
                Return "Camera adapter FMount"
            Case MAGX_CA_FMOUNT_173x
                Return "Camera adapter FMount"
            Case MAGX_CA_M58_SVS
                Return "Camera adapter M58 SVS"
            Case MAGX_CA_M58_ISVI
                Return "Camera adapter M58 ISVI"
            Case MAGX_CA_FINGERLAKE_225x
                Return "Camera adapter Finger Lakes PC"
            Case MAGX_CA_M72_DALSA12_225x
                Return "Camera adapter M72 12mm"
            Case Else
                Return ""
        End Select

    End Function

    'rules for which items may be used with which base unit
    '======================================================
    Public Function RuleBaseUnitAllowFilterPair(ByVal szPartCodeBaseUnit As String) As Boolean

        ' Filter slides apply to the three discontinued base units and the two compact _FILTER
        ' units; every other code, unknown ones included, has no filter group.
        Select Case szPartCodeBaseUnit
            Case MAGX_BASE_UNIT_NO_TURRET_DISCONT, MAGX_BASE_UNIT_TURRET_MAN_DISCONT, MAGX_BASE_UNIT_TURRET_AUTO_DISCONT
                Return True
            Case MAGX_BASE_UNIT_COMPACT_FILTER, MAGX_BASE_UNIT_COMPACT_AUTOFOCUS_FILTER
                Return True
            Case Else
                Return False
        End Select

    End Function

    Public Function RuleBaseUnitAllowIllumTubeInLightChain(ByVal szPartCodeBaseUnit As String) As Boolean

        ' Only the four compact units take the illumination tube.
        Select Case szPartCodeBaseUnit
            Case MAGX_BASE_UNIT_COMPACT, MAGX_BASE_UNIT_COMPACT_AUTOFOCUS
                Return True
            Case MAGX_BASE_UNIT_COMPACT_FILTER, MAGX_BASE_UNIT_COMPACT_AUTOFOCUS_FILTER
                Return True
            Case Else
                Return False
        End Select

    End Function

    Public Function RuleBaseUnitAllowLightChain(ByVal szPartCodeBaseUnit As String) As Boolean

        ' Every base unit except the direct adapter has a light chain, unknown codes included.
        Select Case szPartCodeBaseUnit
            Case MAGX_BASE_UNIT_DIRECT
                Return False
            Case Else
                Return True
        End Select

    End Function

    Public Function RuleBaseUnitAllowGr4DarkField(ByVal szPartCodeBaseUnit As String) As Boolean

        ' Both branches return True, so darkfield is allowed with any base unit.
        Select Case szPartCodeBaseUnit
            Case MAGX_BASE_UNIT_DIRECT
                Return True
            Case Else
                Return True
        End Select

    End Function

    Public Function RuleBaseUnitAllowGr4PiezoUnit(ByVal szPartCodeBaseUnit As String) As Boolean

        ' The piezo unit fits only the four compact units.
        Select Case szPartCodeBaseUnit
            Case MAGX_BASE_UNIT_COMPACT, MAGX_BASE_UNIT_COMPACT_AUTOFOCUS
                Return True
            Case MAGX_BASE_UNIT_COMPACT_FILTER, MAGX_BASE_UNIT_COMPACT_AUTOFOCUS_FILTER
                Return True
            Case Else
                Return False
        End Select

    End Function

    ''' <summary>
    ''' Looks up the system's lens string, reports through bAllowDICLensOK whether the objective
    ''' alone allows DIC, and returns the full rule from the private overload that takes the lens
    ''' string.
    ''' </summary>
    Public Function RuleBaseUnitAllowGr4DIC(ByVal szPartCodeBaseUnit As String, ByVal lSystem As Long, ByRef bAllowDICLensOK As Boolean) As Boolean

        Dim szSysPartNos As String

        szSysPartNos = Systems.GetSysDataLensPartNos(lSystem)
        bAllowDICLensOK = RuleBaseUnitAllowGr4DICObjectiveOK(szSysPartNos)
        Return RuleBaseUnitAllowGr4DIC(szPartCodeBaseUnit, szSysPartNos)

    End Function

    ''' <summary>
    ''' Unknown lens strings resolve to the 2x objective and so give False.
    ''' </summary>
    Private Function RuleBaseUnitAllowGr4DICObjectiveOK(ByVal szSysPartNos As String) As Boolean

        'DIC only with the 5x objective
        Dim szObjective As String = PartCodeLensObjForSystem(szSysPartNos)

        If szObjective = MAGX_LENS_OBJ_5X Then
            Return True
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' DIC needs both a compact base unit and the 5x objective; for example a compact unit with an
    ''' 8x objective gives False.
    ''' </summary>
    Private Function RuleBaseUnitAllowGr4DIC(ByVal szPartCodeBaseUnit As String, ByVal szSysPartNos As String) As Boolean

        Dim bObjectiveOK As Boolean

        Select Case szPartCodeBaseUnit
            Case MAGX_BASE_UNIT_COMPACT, MAGX_BASE_UNIT_COMPACT_AUTOFOCUS, MAGX_BASE_UNIT_COMPACT_FILTER, MAGX_BASE_UNIT_COMPACT_AUTOFOCUS_FILTER
                bObjectiveOK = RuleBaseUnitAllowGr4DICObjectiveOK(szSysPartNos)
                If bObjectiveOK Then
                    Return True
                Else
                    Return False
                End If
            Case Else
                Return False
        End Select

    End Function

    ''' <summary>
    ''' The X95 carrier is allowed with any base unit, so only its flag decides.
    ''' </summary>
    Public Function RuleBaseUnitAllowGr4X95Carrier(ByVal szPartCodeBaseUnit As String) As Boolean
        Return True
    End Function

    Public Function RuleBaseUnitAllowGr4X95MountDA(ByVal szPartCodeBaseUnit As String) As Boolean

        ' The mount for the direct adapter is allowed only with MAGX_BASE_UNIT_DIRECT.
        Select Case szPartCodeBaseUnit
            Case MAGX_BASE_UNIT_DIRECT
                Return True
            Case Else
                Return False
        End Select

    End Function

    'list item <-> part code
    '=======================
    Public Function GetPartCodeForListItemGr1BaseUnit(ByVal nItemInList As Integer) As String
        ' List row n maps to collection item n+1; rows past the end give "".
        Return GetPartCodeForListItem(mcolGr1BaseUnits, nItemInList)
    End Function

    Public Function GetPartCodeForListItemGr2FiberAdapter(ByVal nItemInList As Integer) As String
        Return GetPartCodeForListItem(mcolGr2FiberAdapters, nItemInList)
    End Function

    Public Function GetPartCodeForListItemGr2LightSourceOptions(ByVal nItemInList As Integer) As String
        Return GetPartCodeForListItem(mcolGr2LightSourceOptions, nItemInList)
    End Function

    Public Function GetListItemFromPartCodeGr1BaseUnit(ByVal szPartCode As String) As Integer
        Return GetListItemFromPartCode(mcolGr1BaseUnits, szPartCode)
    End Function

    Public Function GetListItemFromPartCodeGr2FiberAdapter(ByVal szPartCode As String) As Integer
        Return GetListItemFromPartCode(mcolGr2FiberAdapters, szPartCode)
    End Function

    Public Function GetListItemFromPartCodeGr2LightSourceOptions(ByVal szPartCode As String) As Integer
        Return GetListItemFromPartCode(mcolGr2LightSourceOptions, szPartCode)
    End Function

    ''' <summary>
    ''' For example row 2 becomes item 3; if the collection holds only two items, "" is returned.
    ''' </summary>
    Private Function GetPartCodeForListItem(ByVal colToChk As Collection, ByVal nItemInList As Integer) As String

        Dim nItemCol As Integer = nItemInList + CNV_INDEX_LIST_TO_VBCOL

        If nItemCol <= colToChk.Count Then
            Return CStr(colToChk(nItemCol))
        Else
            Return ""
        End If

    End Function

    ''' <summary>
    ''' Returns the zero-based list row of the code, so item 1 gives row 0, or -1 when the code is
    ''' absent.
    ''' </summary>
    Private Function GetListItemFromPartCode(ByVal colToChk As Collection, ByVal szPartCode As String) As Integer

        Dim nItemOnList As Integer
        Dim nItemCol As Integer

        For nItemCol = 1 To colToChk.Count
            If szPartCode = colToChk(nItemCol) Then
                nItemOnList = nItemCol + CNV_INDEX_VBCOL_TO_LIST
                Return nItemOnList
            End If
        Next nItemCol

        Return -1

    End Function

    'IMPORTANT! draw unit tube separate from lns no but related to what sold.
    Public Sub MagX_DrawSystem(ByVal lSystem As Integer, ByVal picDrawing As PictureBox, ByRef bitmapPartsDrg As Bitmap) 'byref used to pass back

        ' Draws the configuration into a new bitmap the size of the picture box, shows it there
        ' and passes it back through bitmapPartsDrg. The layout runs before drawing because
        ' drawing reads the offsets the layout stores.
        Dim nOffsetCol1Upper As Integer
        Dim nOffsetCol2 As Integer
        Dim nOffsetCol3 As Integer

        Dim sSF As Single
        Dim sWidth As Single
        Dim nHeightDraw As Integer

        Dim objBrush As Brush = Brushes.Black
        Dim objFont As New Font("Arial", 8, FontStyle.Regular)
        Dim objGraphicsPartsDrg As Graphics
        Dim rectPictDrawing As Rectangle

        rectPictDrawing = picDrawing.ClientRectangle
        'Exit sub if no height and width received (zero because of scaling is used)
        If rectPictDrawing.Width <= 0 Or rectPictDrawing.Height <= 0 Then
            ' The font is disposed on this early exit too, and bitmapPartsDrg is left as it was.
            objFont.Dispose()
            Exit Sub
        End If


        ' A new bitmap on each call; the previous one is replaced in the picture box.
        bitmapPartsDrg = New Bitmap(rectPictDrawing.Width, rectPictDrawing.Height)

        'create the area to draw and draw into it the table pic
        objGraphicsPartsDrg = Graphics.FromImage(bitmapPartsDrg)

        'clear out this area
        objGraphicsPartsDrg.Clear(Color.White)

        'define the scale and each of the x and y offsets for each of the custom drawing sections
        With picDrawing.ClientRectangle

            ' Computes the scale factor and stores every part's offset before anything is drawn.
            MX_DrawDefnPosnsScale(lSystem, .Width, .Height, sSF, nOffsetCol1Upper, nOffsetCol2, nOffsetCol3)

            ' Half the width is the x of the drawing's middle, from which every part offset is
            ' measured.
            sWidth = CSng(.Width / 2)
            nHeightDraw = .Y

            MX_DrawSystem(lSystem, sSF, CInt(sWidth), nHeightDraw, nOffsetCol1Upper, nOffsetCol2, nOffsetCol3, objGraphicsPartsDrg, objBrush, objFont)

            ' The bitmap stays with the picture box and the caller; only the font and Graphics
            ' made here are disposed.
            picDrawing.Image = bitmapPartsDrg
            objFont.Dispose()
            objGraphicsPartsDrg.Dispose()

        End With

    End Sub

    ''' <summary>
    ''' Print version: draws into the caller's Graphics inside tRectPict below a header, inset by
    ''' nGap at the sides, within a border. Example: tRectPict at 50,50 sized 800 by 1000, header
    ''' 100, footer 60 and gap 10 give a drawing area at 60,150 of 780 by 830.
    ''' </summary>
    Public Sub MagX_PrintDrawSystem(ByVal objGraphicsPartsDrg As Graphics, ByVal penBorder As Pen, ByVal tRectPict As Rectangle, ByVal lSystem As Integer, ByVal nHeightHeader As Integer, ByVal nHeadFooter As Integer, ByVal nGap As Integer)

        Dim nOffsetCol1Upper As Integer
        Dim nOffsetCol2 As Integer
        Dim nOffsetCol3 As Integer

        Dim sSF As Single
        Dim sWidth As Single
        Dim nHeightDraw As Integer
        Dim nHeightTotalFixed As Integer

        Dim rectPictDrawing As New Rectangle

        Dim objBrush As Brush = Brushes.Black
        Dim objFont As New Font("Arial", 8, FontStyle.Regular)

        nHeightTotalFixed = nHeightHeader + nHeadFooter + nGap

        With rectPictDrawing

            .Width = tRectPict.Width - 2 * nGap
            .X = tRectPict.Left + nGap

            .Height = tRectPict.Height - nHeightTotalFixed
            .Y = tRectPict.Top + nHeightHeader

        End With

        nHeightDraw = rectPictDrawing.Y

        'define the scale and each of the x and y offsets for each of the custom drawing sections
        MX_DrawDefnPosnsScale(lSystem, rectPictDrawing.Width, rectPictDrawing.Height, sSF, nOffsetCol1Upper, nOffsetCol2, nOffsetCol3)

        sWidth = CSng(rectPictDrawing.Width / 2)
        objGraphicsPartsDrg.DrawRectangle(penBorder, rectPictDrawing)

        ' Moves the origin to the drawing area's corner so the same layout and drawing code as on
        ' screen works here; the shift is undone afterwards.
        objGraphicsPartsDrg.TranslateTransform(rectPictDrawing.X, rectPictDrawing.Y)

        MX_DrawSystem(lSystem, sSF, CInt(sWidth), nHeightDraw, nOffsetCol1Upper, nOffsetCol2, nOffsetCol3, objGraphicsPartsDrg, objBrush, objFont)

        objGraphicsPartsDrg.TranslateTransform(-rectPictDrawing.X, -rectPictDrawing.Y)

        objFont.Dispose()

    End Sub

    ''' <summary>
    ''' Fills the three arrays with column 1 parts in drawing order: adapter, tube, base unit, DIC,
    ''' piezo, objective, darkfield, then X95 mount and carrier. Each entry comes from the
    ''' tab-separated line one MX_GetCost call builds, and optional parts pass the same rule checks
    ''' as the grid and drawing. Returns True in every case.
    ''' </summary>
    Public Function PrintMagX_CAToObj(ByVal lSystem As Long, ByRef szPartNos() As String, ByRef szItemName() As String, ByRef sCost() As Single) As Boolean

        '1 line per item

        Dim nItem As Integer
        Dim sCost1Part As Single
        Dim szDescIn As String
        Dim szLens As String
        Dim szComp As String

        szLens = ""
        nItem = 0
        szDescIn = ""
        szComp = ""

        '===================================
        'LENS SYSTEM
        szLens = Systems.GetSysDataLensPartNos(lSystem)

        '===================================
        'cam adapters

        MX_GetCostGr5CA(lSystem, sCost1Part, szDescIn, szComp)
        ' sCost1Part collects the running total across the calls; only part code and name reach
        ' the arrays.
        nItem = PrintMagX_AddItem(nItem, szDescIn, szPartNos, szItemName, sCost)

        'tube lens
        MX_GetCostTubeLens(lSystem, szLens, sCost1Part, szDescIn, szComp)
        nItem = PrintMagX_AddItem(nItem, szDescIn, szPartNos, szItemName, sCost)

        'base unit
        MX_GetCostGr1BaseUnit(lSystem, sCost1Part, szDescIn, szComp)
        nItem = PrintMagX_AddItem(nItem, szDescIn, szPartNos, szItemName, sCost)

        'dic
        If RuleBaseUnitAllowGr4DIC(Gr1BaseUnit, szLens) And Gr4ItemsUsed(OrderGr4Misc.ORDER_MISC_2_DIC) Then
            MX_GetCostGr4DIC(lSystem, sCost1Part, szDescIn, szComp)
            nItem = PrintMagX_AddItem(nItem, szDescIn, szPartNos, szItemName, sCost)
        End If

        'piezo
        If RuleBaseUnitAllowGr4PiezoUnit(Gr1BaseUnit) And Gr4ItemsUsed(OrderGr4Misc.ORDER_MISC_0_PIEZO) Then
            MX_GetCostGr4Item(lSystem, OrderGr4Misc.ORDER_MISC_0_PIEZO, sCost1Part, szDescIn, szComp)
            nItem = PrintMagX_AddItem(nItem, szDescIn, szPartNos, szItemName, sCost)
        End If


        MX_GetCostObjective(lSystem, szLens, sCost1Part, szDescIn, szComp)
        nItem = PrintMagX_AddItem(nItem, szDescIn, szPartNos, szItemName, sCost)

        'dark and darkfield
        If RuleBaseUnitAllowGr4DarkField(Gr1BaseUnit) And Gr4ItemsUsed(OrderGr4Misc.ORDER_MISC_1_DARKFIELD) Then
            MX_GetCostGr4Item(lSystem, OrderGr4Misc.ORDER_MISC_1_DARKFIELD, sCost1Part, szDescIn, szComp)
            nItem = PrintMagX_AddItem(nItem, szDescIn, szPartNos, szItemName, sCost)
        End If

        'X95
        If RuleBaseUnitAllowGr4X95MountDA(Gr1BaseUnit) And Gr4ItemsUsed(OrderGr4Misc.ORDER_MISC_4_X95_MOUNT_DA) Then
            MX_GetCostGr4Item(lSystem, OrderGr4Misc.ORDER_MISC_4_X95_MOUNT_DA, sCost1Part, szDescIn, szComp)
            nItem = PrintMagX_AddItem(nItem, szDescIn, szPartNos, szItemName, sCost)
        End If

        '========================================================================================================================
        ' So, if Direct Adapter selected and Dil mount need to add Carrier unit
        '========================================================================================================================

        If RuleBaseUnitAllowGr4X95Carrier(Gr1BaseUnit) And Gr4ItemsUsed(OrderGr4Misc.ORDER_MISC_3_X95_CARRIER) Then
            MX_GetCostGr4Item(lSystem, OrderGr4Misc.ORDER_MISC_3_X95_CARRIER, sCost1Part, szDescIn, szComp)
            nItem = PrintMagX_AddItem(nItem, szDescIn, szPartNos, szItemName, sCost)
        End If

        Return True

    End Function

    ''' <summary>
    ''' Takes the line in szDescIn, grows the three arrays to nItem+1, stores part code and
    ''' description at nItem and returns the next index; blank input adds nothing. szDescIn is
    ''' cleared either way so the next MX_GetCost call starts a new line. Each Print function starts
    ''' at 0, and resizing to one element drops earlier content, so the arrays hold one group only.
    ''' </summary>
    Private Function PrintMagX_AddItem(ByRef nItem As Integer, ByRef szDescIn As String, ByRef szPartNos() As String, ByRef szItemName() As String, ByRef sCost() As Single) As Integer

        Dim vSplit() As String
        Dim vSplit2(4) As String

        If Trim(szDescIn) <> "" Then

            ReDim Preserve szPartNos(nItem)
            ReDim Preserve szItemName(nItem)
            ReDim Preserve sCost(nItem)

            vSplit = Split(szDescIn, vbTab)

            szPartNos(nItem) = vSplit(0)
            szItemName(nItem) = vSplit(1)

            nItem = nItem + 1

        End If

        szDescIn = ""
        Return nItem

    End Function

    ''' <summary>
    ''' Lists the light chain only when the base unit has one: the source for fiber only or full
    ''' source, then the fiber adapter, then the illumination tube if the base unit allows it.
    ''' Returns True when at least one line was added.
    ''' </summary>
    Public Function PrintMagX_Gr2LightChain(ByVal lSystem As Long, ByRef szPartNos() As String, ByRef szItemName() As String, ByRef sCost() As Single) As Boolean

        'lines print order or costs/quants/part nos
        'order:
        '--------------------------------------------
        '1 LS
        '2 FG 
        '3 FAC
        '4 IT

        Dim nItem As Integer

        Dim sCost1Part As Single
        Dim szDescIn As String
        Dim szComp As String
        Dim bChkItem As Boolean
        Dim nItemChk As Integer
        Dim bComp As OrderGr2LightSourceOptions

        Dim bGr2Printed As Boolean

        bGr2Printed = False

        szComp = ""
        nItem = 0
        szDescIn = ""
        '===================================
        'Light source only if base unit supports it

        If RuleBaseUnitAllowLightChain(Gr1BaseUnit) Then      'not needed as string match covers it, but report if not to screen

            bComp = Gr2LightSourceOption

            Select Case bComp

                Case OrderGr2LightSourceOptions.ORDER_LSOP_2_XCITE, OrderGr2LightSourceOptions.ORDER_LSOP_1_FIBER_ONLY
                    MX_GetCostGr2LightSourceOption(lSystem, sCost1Part, szDescIn, szComp)
                    nItem = PrintMagX_AddItem(nItem, szDescIn, szPartNos, szItemName, sCost)

                    bGr2Printed = True

            End Select

            For nItemChk = Gr2LightChainItemFirst() To Gr2LightChainItemLast()

                ' Compulsory positions read as True here, so the fiber adapter is always listed.
                bChkItem = Gr2ItemsUsed(nItemChk)

                If nItemChk = OrderGr2LightChain.ORDER_LS_3_ILLUM_TUBE Then bChkItem = bChkItem And RuleBaseUnitAllowIllumTubeInLightChain(Gr1BaseUnit)
                If bChkItem Then
                    MX_GetCostGr2LightChain(lSystem, nItemChk, sCost1Part, szDescIn, szComp)
                    nItem = PrintMagX_AddItem(nItem, szDescIn, szPartNos, szItemName, sCost)

                    bGr2Printed = True

                End If

            Next nItemChk

        End If

        'return true if is there are one or more costs in the light chain
        Return bGr2Printed

    End Function

    ''' <summary>
    ''' Returns -1 when the base unit takes filters and 0 otherwise, whatever was listed.
    ''' </summary>
    Public Function PrintMagX_Gr3FilterPair(ByVal lSystem As Long, ByRef szPartNos() As String, ByRef szItemName() As String, ByRef sCost() As Single) As Integer

        'This sub is for use with the current ordering codes: discontinued options are under PrintMagX_Gr3FilterPairDiscont

        Dim sCost1Part As Single
        Dim szDescIn As String
        Dim szComp As String
        Dim nItem As Integer

        szDescIn = ""
        szComp = ""
        nItem = 0

        If RuleBaseUnitAllowFilterPair(Gr1BaseUnit) Then

            ' DD and PP are two equal filters, priced together on one 2x line; the mixed pair
            ' needs one line per filter.
            If Gr3FilterPair <> MAGX_FILTERS_POL.FPP2_PD Then
                MX_GetCostGr3FilterPairMatchedItems(lSystem, Gr3FilterA, sCost1Part, szDescIn, szComp)
                nItem = PrintMagX_AddItem(nItem, szDescIn, szPartNos, szItemName, sCost)
            Else
                'do this option pair with: get cost and return part no for item
                zMX_GetCostGr3FilterPairItem(lSystem, Gr3FilterA, sCost1Part, szDescIn, szComp)
                nItem = PrintMagX_AddItem(nItem, szDescIn, szPartNos, szItemName, sCost)

                zMX_GetCostGr3FilterPairItem(lSystem, Gr3FilterB, sCost1Part, szDescIn, szComp)
                nItem = PrintMagX_AddItem(nItem, szDescIn, szPartNos, szItemName, sCost)
            End If

            Return -1
        Else
            Return 0

        End If

    End Function

    ''' <summary>
    ''' Discontinued slides: returns 0 when the base unit has no filter slot or both slots are
    ''' empty; otherwise each non-empty slot becomes its own line and -1 is returned.
    ''' </summary>
    Public Function PrintMagX_Gr3FilterPairDiscont(ByVal lSystem As Long, ByRef szPartNos() As String, ByRef szItemName() As String, ByRef sCost() As Single) As Integer

        Dim sCost1Part As Single
        Dim szDescIn As String
        Dim szComp As String
        Dim nItem As Integer

        szDescIn = ""
        szComp = ""
        nItem = 0

        If RuleBaseUnitAllowFilterPair(Gr1BaseUnit) Then

            'if both empty then return null
            If (zGr3FilterLong() = MAGX_FILTER_EMPTY_DISCONT) And (Gr3FilterShort = MAGX_FILTER_EMPTY_DISCONT) Then
                Return 0
            Else

                'do this option pair with: get cost and return part no for item
                If Not (zGr3FilterLong() = MAGX_FILTER_EMPTY_DISCONT) Then

                    zMX_GetCostGr3FilterPairItem(lSystem, zGr3FilterLong(), sCost1Part, szDescIn, szComp)
                    nItem = PrintMagX_AddItem(nItem, szDescIn, szPartNos, szItemName, sCost)
                End If

                If Not (Gr3FilterShort = MAGX_FILTER_EMPTY_DISCONT) Then
                    zMX_GetCostGr3FilterPairItem(lSystem, Gr3FilterShort, sCost1Part, szDescIn, szComp)
                    nItem = PrintMagX_AddItem(nItem, szDescIn, szPartNos, szItemName, sCost)
                End If

                Return -1

            End If

        Else
            Return 0

        End If


    End Function

    ''' <summary>
    ''' Appends a blank row and then a black total row with white text. Column 4 of the total row
    ''' must hold a DataGridViewLinkCell, as the cast requires. With costs known the total shows the
    ''' currency symbol and the sum rounded by the "0" format, so 1234.6 gives 1235. nRow ends two
    ''' rows further on.
    ''' </summary>
    Public Sub MX_GridPartsTotals(ByRef lSystem As Integer, ByRef nRow As Short, ByRef grdCostsNet As DataGridView, ByVal sCostCuml As Single)

        'insert a blank row and then the total row formatted accordingly
        Dim nTotals(5) As String
        With grdCostsNet

            'end of items list
            With .Rows
                .Add()
                .Item(nRow).SetValues(nTotals)
            End With
            nRow = nRow + 1

            'total costs
            If RelCost.HasCosts() Then
                nTotals(0) = "Total"
            Else
                nTotals(0) = ""
            End If

            nTotals(1) = ""
            nTotals(2) = ""
            If RelCost.HasCosts() Then
                nTotals(3) = RelCost.GetCurrSymb & Format(sCostCuml, "0")
            Else
                nTotals(3) = ""
            End If
            nTotals(4) = "All files"

            With .Rows

                .Add()
                'fill in item summary info
                With .Item(nRow)
                    'make bk black writing, fwd white

                    With .DefaultCellStyle
                        .BackColor = Color.Black
                        .ForeColor = Color.White
                    End With

                    .SetValues(nTotals)

                    'link to all files
                    Dim linkCell As DataGridViewLinkCell = CType(.Cells.Item(4), DataGridViewLinkCell)
                    linkCell.LinkColor = Color.White
                    linkCell.TrackVisitedState = False

                    'tooltiptext inherent part of cell 
                    With .Cells.Item(4)
                        .ToolTipText = "Download all available 3DModel files for this solution"
                    End With


                End With

            End With

            nRow = nRow + 1

        End With

    End Sub

    ''' <summary>
    ''' Trims spaces, then removes trailing characters with codes below 15, such as the carriage
    ''' return and line feed vbNewLine leaves on the last tab field, stopping at the first other
    ''' character; "$80" followed by CR LF becomes "$80".
    ''' </summary>
    Private Function MX_SplitCostCleanup(ByRef szIn As String) As String

        Dim sz As String
        Dim szChar As Short
        Dim szLen As Short

        sz = Trim(szIn)
        szLen = CShort(Len((sz)))
        While szLen > 0

            szChar = CShort(Asc(Microsoft.VisualBasic.Right(sz, 1)))
            If szChar < 15 Then
                sz = Microsoft.VisualBasic.Left(sz, CInt(szLen - 1))
                szLen = CShort(Len((sz)))
            Else
                Exit While
            End If

        End While

        Return sz

    End Function

    ''' <summary>
    ''' Writes the one line the MX_GetCost call before it appended to szDesc (part code,
    ''' description, quantity and cost split by tabs) as a grid row in the group colour lColourGroup,
    ''' then clears szDesc so the next MX_GetCost call starts empty. A part with a 3D model gets
    ''' "Download" in the solid model column, the model name in that cell's Tag, and is listed once
    ''' in col3DModels (keyed by model name) and t3DModels for the download dialog. Caller resets
    ''' both before the first row: col3DModels empty, t3DModels with one empty element 0, which the
    ''' first model fills.
    ''' </summary>
    Private Sub MX_SplitCost(ByRef nRow As Short, ByRef grdCostsNet As DataGridView, ByRef szDesc As String, ByVal sz3DModel As String, ByVal lColourGroup As Color, ByRef t3DModels() As Models3DMultiple.Model3DInfo, ByRef col3DModels As Collection)

        Dim vSplit() As String
        Dim szRow(RES_COLS_MAGX.enCC4_SOLIDMODEL) As String

        If Trim(szDesc) <> "" Then

            vSplit = Split(szDesc, vbTab)
            sz3DModel = Trim(sz3DModel)

            ' The part code comes first in the line but goes to the second column.
            szRow(RES_COLS_MAGX.enCC0_COMPONENT) = vSplit(1)
            szRow(RES_COLS_MAGX.enCC1_PARTCODE) = vSplit(0)
            szRow(RES_COLS_MAGX.enCC2_QUANTITY) = vSplit(2)
            ' The cost is the last field on its line and still carries the line break, removed
            ' here.
            szRow(RES_COLS_MAGX.enCC3_COST) = MX_SplitCostCleanup(vSplit(3))
            If sz3DModel = "" Then
                szRow(RES_COLS_MAGX.enCC4_SOLIDMODEL) = ""
            Else
                szRow(RES_COLS_MAGX.enCC4_SOLIDMODEL) = "Download"
            End If

            With grdCostsNet.Rows
                .Add()
                With .Item(nRow)
                    .DefaultCellStyle.BackColor = lColourGroup
                    .SetValues(szRow)
                    With .Cells.Item(RES_COLS_MAGX.enCC4_SOLIDMODEL)
                        If sz3DModel = "" Then
                            .Tag = ""
                            .ToolTipText = "no model file yet"
                        Else
                            .Tag = sz3DModel
                            .ToolTipText = sz3DModel
                        End If
                    End With
                End With
            End With

            'store each model once for the download of one or all files
            Models3DSingle.Model3DInfoAdd(t3DModels, col3DModels, szRow(RES_COLS_MAGX.enCC1_PARTCODE), szRow(RES_COLS_MAGX.enCC0_COMPONENT), sz3DModel, "")

            nRow = nRow + 1

        End If

        szDesc = ""

    End Sub

    ''' <summary>
    ''' First grid group: clears the grid and sets nRow to 0, so it must run before the light chain,
    ''' filter and X95 groups, which append. Rows follow column 1 of the drawing, all in AliceBlue.
    ''' sCostCuml is not reset; the caller owns the total. sz3DModel is overwritten by each
    ''' MX_GetCost call and read by the MX_SplitCost after it.
    ''' </summary>
    Public Sub MX_GridPartsCAToObj(lSystem As Long, ByRef grdCostsNet As DataGridView, ByRef nRow As Short, ByRef sCostCuml As Single, ByRef szDesc As String, ByRef t3DModels() As Models3DMultiple.Model3DInfo, ByRef col3DModels As Collection, Optional ByRef sz3DModel As String = "")

        Dim szLens As String = ""
        Dim lColourGroup As Color

        szLens = Systems.GetSysDataLensPartNos(lSystem)
        lColourGroup = Color.AliceBlue

        'reset row pointer for the grid
        grdCostsNet.Rows.Clear()
        nRow = 0

        '=========================================
        MX_GetCostGr5CA(lSystem, sCostCuml, szDesc, sz3DModel)
        MX_SplitCost(nRow, grdCostsNet, szDesc, sz3DModel, lColourGroup, t3DModels, col3DModels)

        MX_GetCostTubeLens(lSystem, szLens, sCostCuml, szDesc, sz3DModel)
        MX_SplitCost(nRow, grdCostsNet, szDesc, sz3DModel, lColourGroup, t3DModels, col3DModels)

        MX_GetCostGr1BaseUnit(lSystem, sCostCuml, szDesc, sz3DModel)
        MX_SplitCost(nRow, grdCostsNet, szDesc, sz3DModel, lColourGroup, t3DModels, col3DModels)

        'dic
        If RuleBaseUnitAllowGr4DIC(Gr1BaseUnit, szLens) And Gr4ItemsUsed(OrderGr4Misc.ORDER_MISC_2_DIC) Then
            ' MX_GetCostGr4Item picks the DIC code from the piezo flag, matching the printed list
            ' and the drawing.
            MX_GetCostGr4Item(lSystem, OrderGr4Misc.ORDER_MISC_2_DIC, sCostCuml, szDesc, sz3DModel)
            MX_SplitCost(nRow, grdCostsNet, szDesc, sz3DModel, lColourGroup, t3DModels, col3DModels)
        End If

        'piezo
        If RuleBaseUnitAllowGr4PiezoUnit(Gr1BaseUnit) And Gr4ItemsUsed(OrderGr4Misc.ORDER_MISC_0_PIEZO) Then
            MX_GetCostGr4Item(lSystem, OrderGr4Misc.ORDER_MISC_0_PIEZO, sCostCuml, szDesc, sz3DModel)
            MX_SplitCost(nRow, grdCostsNet, szDesc, sz3DModel, lColourGroup, t3DModels, col3DModels)

        End If

        MX_GetCostObjective(lSystem, szLens, sCostCuml, szDesc, sz3DModel)
        MX_SplitCost(nRow, grdCostsNet, szDesc, sz3DModel, lColourGroup, t3DModels, col3DModels)

        'dark and darkfield
        If RuleBaseUnitAllowGr4DarkField(Gr1BaseUnit) And Gr4ItemsUsed(OrderGr4Misc.ORDER_MISC_1_DARKFIELD) Then
            MX_GetCostGr4Item(lSystem, OrderGr4Misc.ORDER_MISC_1_DARKFIELD, sCostCuml, szDesc, sz3DModel)
            MX_SplitCost(nRow, grdCostsNet, szDesc, sz3DModel, lColourGroup, t3DModels, col3DModels)
        End If


    End Sub

    ''' <summary>
    ''' Appends light chain rows in Cornsilk when the base unit has a chain, in the same order as
    ''' PrintMagX_Gr2LightChain and the drawing's column 2.
    ''' </summary>
    Public Sub MX_GridPartsGr2LightChain(lSystem As Long, ByRef grdCostsNet As DataGridView, ByRef nRow As Short, ByRef sCostCuml As Single, ByRef szDesc As String, ByRef t3DModels() As Models3DMultiple.Model3DInfo, ByRef col3DModels As Collection, Optional ByRef sz3DModel As String = "")

        Dim bUseExtra As Boolean
        Dim lColourGroup As Color
        Dim nItemChk As Integer
        Dim bComp As OrderGr2LightSourceOptions
        Dim bChkItem As Boolean

        If RuleBaseUnitAllowLightChain(Gr1BaseUnit) Then      'not needed as string match covers it, but report if not to screen

            lColourGroup = Color.Cornsilk

            bComp = Gr2LightSourceOption
            bUseExtra = RuleBaseUnitAllowIllumTubeInLightChain(Gr1BaseUnit)
            Select Case bComp

                Case OrderGr2LightSourceOptions.ORDER_LSOP_2_XCITE, OrderGr2LightSourceOptions.ORDER_LSOP_1_FIBER_ONLY
                    MX_GetCostGr2LightSourceOption(lSystem, sCostCuml, szDesc, sz3DModel)
                    MX_SplitCost(nRow, grdCostsNet, szDesc, sz3DModel, lColourGroup, t3DModels, col3DModels)

            End Select

            For nItemChk = Gr2LightChainItemFirst() To Gr2LightChainItemLast()

                bChkItem = Gr2ItemsUsed(nItemChk)

                'illum tube only if base unit allows it
                If nItemChk = OrderGr2LightChain.ORDER_LS_3_ILLUM_TUBE Then bChkItem = bChkItem And bUseExtra
                If bChkItem Then
                    MX_GetCostGr2LightChain(lSystem, nItemChk, sCostCuml, szDesc, sz3DModel)
                    MX_SplitCost(nRow, grdCostsNet, szDesc, sz3DModel, lColourGroup, t3DModels, col3DModels)
                End If

            Next nItemChk

        End If

    End Sub

    ''' <summary>
    ''' Appends filter rows in MintCream: one 2x row for a matched pair, or one row per filter for
    ''' the mixed pair, each with its own 3D model name.
    ''' </summary>
    Public Sub MX_GridPartsGr3FilterPair(lSystem As Long, ByRef grdCostsNet As DataGridView, ByRef nRow As Short, ByRef sCostCuml As Single, ByRef szDesc As String, ByRef t3DModels() As Models3DMultiple.Model3DInfo, ByRef col3DModels As Collection, Optional ByRef sz3DModelA As String = "", Optional ByRef sz3DModelB As String = "")

        Dim lColourGroup As Color

        lColourGroup = Color.MintCream

        If RuleBaseUnitAllowFilterPair(Gr1BaseUnit) Then

            If Gr3FilterPair <> MAGX_FILTERS_POL.FPP2_PD Then
                'if have identical items
                MX_GetCostGr3FilterPairMatchedItems(lSystem, Gr3FilterA, sCostCuml, szDesc, sz3DModelA)
                MX_SplitCost(nRow, grdCostsNet, szDesc, sz3DModelA, lColourGroup, t3DModels, col3DModels)

            Else
                'if have non identical items
                zMX_GetCostGr3FilterPairItem(lSystem, Gr3FilterA, sCostCuml, szDesc, sz3DModelA)
                MX_SplitCost(nRow, grdCostsNet, szDesc, sz3DModelA, lColourGroup, t3DModels, col3DModels)

                zMX_GetCostGr3FilterPairItem(lSystem, Gr3FilterB, sCostCuml, szDesc, sz3DModelB)
                MX_SplitCost(nRow, grdCostsNet, szDesc, sz3DModelB, lColourGroup, t3DModels, col3DModels)

            End If

        End If

    End Sub

    ''' <summary>
    ''' Appends the X95 mount and then the carrier in MistyRose, each only when its rule and flag
    ''' allow it.
    ''' </summary>
    Public Sub MX_GridPartsGr4X95(lSystem As Long, ByRef grdCostsNet As DataGridView, ByRef nRow As Short, ByRef sCostCuml As Single, ByRef szDesc As String, ByRef t3DModels() As Models3DMultiple.Model3DInfo, ByRef col3DModels As Collection, Optional ByRef sz3DModelA As String = "", Optional ByRef sz3DModelB As String = "")

        Dim lColourGroup As Color
        lColourGroup = Color.MistyRose

        'X95
        If RuleBaseUnitAllowGr4X95MountDA(Gr1BaseUnit) And Gr4ItemsUsed(OrderGr4Misc.ORDER_MISC_4_X95_MOUNT_DA) Then
            MX_GetCostGr4Item(lSystem, OrderGr4Misc.ORDER_MISC_4_X95_MOUNT_DA, sCostCuml, szDesc, sz3DModelA)
            MX_SplitCost(nRow, grdCostsNet, szDesc, sz3DModelA, lColourGroup, t3DModels, col3DModels)
        End If

        If RuleBaseUnitAllowGr4X95Carrier(Gr1BaseUnit) And Gr4ItemsUsed(OrderGr4Misc.ORDER_MISC_3_X95_CARRIER) Then
            MX_GetCostGr4Item(lSystem, OrderGr4Misc.ORDER_MISC_3_X95_CARRIER, sCostCuml, szDesc, sz3DModelA)
            MX_SplitCost(nRow, grdCostsNet, szDesc, sz3DModelA, lColourGroup, t3DModels, col3DModels)
        End If

    End Sub

    ' MagX costs
    ' =================================

    Private Function MX_GetCostTubeLens(ByVal lSystem As Long, ByVal szSysPartNos As String, ByRef sCostCuml As Single, ByRef szDesc As String, Optional ByRef sz3DModel As String = "") As Single

        ' Shared pattern of the MX_GetCost functions: find the part code, add its price to
        ' sCostCuml, append code, description, quantity and currency plus price to szDesc,
        ' tab-separated and ended by vbNewLine, and set sz3DModel to the part's model name. A
        ' price of 40 adds 40 to the total and a line ending in 1x, a tab and the symbol with 40.
        ' Here the code is the tube from the lens string.
        Dim sCost As Single
        Dim szPartNos As String
        Dim szDescOfPart As String

        szPartNos = PartCodeLensTubeForSystem(szSysPartNos)
        szDescOfPart = MagX_PartDesc(szPartNos)

        sCost = RelCost.GetCost(szPartNos)

        'sum in cost
        sCostCuml = sCostCuml + sCost

        'add to description list
        szDesc = szDesc & szPartNos & vbTab & szDescOfPart & vbTab & "1x" & vbTab & RelCost.GetCurrSymb() & CStr(sCost) & vbNewLine

        'get drawing
        sz3DModel = PartsList.PartListModel3DMagX(szPartNos)

        Return sCost

    End Function

    Private Function MX_GetCostObjective(ByVal lSystem As Long, ByVal szSysPartNos As String, ByRef sCostCuml As Single, ByRef szDesc As String, Optional ByRef sz3DModel As String = "") As Single

        ' The objective comes from the lens string; unknown strings price the 2x objective.
        Dim sCost As Single
        Dim szPartNos As String
        Dim szDescOfPart As String

        szPartNos = PartCodeLensObjForSystem(szSysPartNos)
        szDescOfPart = MagX_PartDesc(szPartNos)

        sCost = RelCost.GetCost(szPartNos)

        'sum in cost
        sCostCuml = sCostCuml + sCost

        'add to description list
        szDesc = szDesc & szPartNos & vbTab & szDescOfPart & vbTab & "1x" & vbTab & RelCost.GetCurrSymb() & CStr(sCost) & vbNewLine

        'get drawing
        sz3DModel = PartsList.PartListModel3DMagX(szPartNos)

        Return sCost

    End Function

    'base unit
    '=========
    Private Function MX_GetCostGr1BaseUnit(ByVal lSystem As Long, ByRef sCostCuml As Single, ByRef szDesc As String, Optional ByRef sz3DModel As String = "") As Single

        ' The base unit is priced as stored; a code without a description still gets a line, with
        ' an empty text field.
        Dim sCost As Single
        Dim szPartNos As String
        Dim szDescOfPart As String

        szPartNos = Gr1BaseUnit
        szDescOfPart = MagX_PartDesc(szPartNos)
        sCost = RelCost.GetCost(szPartNos)

        'sum in cost
        sCostCuml = sCostCuml + sCost

        'add to description list
        szDesc = szDesc & szPartNos & vbTab & szDescOfPart & vbTab & "1x" & vbTab & RelCost.GetCurrSymb() & CStr(sCost) & vbNewLine

        'get drawing
        sz3DModel = PartsList.PartListModel3DMagX(szPartNos)

        Return sCost

    End Function


    '=============================
    'GROUP 2 ITEMS
    '=============

    Private Function MX_GetCostGr2LightSourceOption(ByVal lSystem As Long, ByRef sCostCuml As Single, ByRef szDesc As String, Optional ByRef sz3DModel As String = "") As Single

        ' With ORDER_LSOP_0_NONE nothing is added to the total or to szDesc.
        Dim sCost As Single
        Dim szPartNos As String
        Dim szDescOfPart As String

        'can have none cost
        If Gr2LightSourceOption = OrderGr2LightSourceOptions.ORDER_LSOP_0_NONE Then
            Return ""       'return nothing

        End If

        szPartNos = PartCodeForOrderGr2LightSource(Gr2LightSourceOption)
        szDescOfPart = MagX_PartDesc(szPartNos)
        sCost = RelCost.GetCost(szPartNos)

        'sum in cost
        sCostCuml = sCostCuml + sCost

        'add to description list
        szDesc = szDesc & szPartNos & vbTab & szDescOfPart & vbTab & "1x" & vbTab & RelCost.GetCurrSymb() & CStr(sCost) & vbNewLine

        'get drawing
        sz3DModel = PartsList.PartListModel3DMagX(szPartNos)

        Return sCost

    End Function

    Private Function MX_GetCostGr2LightChain(ByVal lSystem As Long, ByVal nItem As Integer, ByRef sCostCuml As Single, ByRef szDesc As String, Optional ByRef sz3DModel As String = "") As Single

        ' Positions switched off add nothing. For position 2 the choose-adapter label is replaced
        ' by Gr2FiberAdapter, so the chosen adapter is the one priced.
        Dim sCost As Single
        Dim szPartNos As String
        Dim szDescOfPart As String

        'can have none cost
        If Gr2ItemsUsed(nItem) = False Then
            Return ""       'return nothing

        End If

        szPartNos = PartCodeForOrderGr2LightChain(nItem)
        If nItem = OrderGr2LightChain.ORDER_LS_2_FIBER_ADAPTER_CHOICE Then szPartNos = Gr2FiberAdapter

        szDescOfPart = MagX_PartDesc(szPartNos)
        sCost = RelCost.GetCost(szPartNos)

        'sum in cost
        sCostCuml = sCostCuml + sCost

        'add to description list
        szDesc = szDesc & szPartNos & vbTab & szDescOfPart & vbTab & "1x" & vbTab & RelCost.GetCurrSymb() & CStr(sCost) & vbNewLine

        'get drawing
        sz3DModel = PartsList.PartListModel3DMagX(szPartNos)

        Return sCost


    End Function

    Private Function zMX_GetCostGr3FilterPairItem(ByVal lSystem As Long, ByVal szPartNos As String, ByRef sCostCuml As Single, ByRef szDesc As String, Optional ByRef sz3DModel As String = "") As Single

        ' One filter at its unit price, used for each half of the mixed pair and for each
        ' discontinued slide.
        Dim sCost1Part As Single
        Dim szDescOfPart As String
        szDescOfPart = MagX_PartDesc(szPartNos)

        sCost1Part = RelCost.GetCost(szPartNos)

        'sum in cost
        sCostCuml = sCostCuml + sCost1Part

        'add to description list
        szDesc = szDesc & szPartNos & vbTab & szDescOfPart & vbTab & "1x" & vbTab & RelCost.GetCurrSymb() & sCost1Part & vbNewLine

        'get drawing
        sz3DModel = PartsList.PartListModel3DMagX(szPartNos)

        'print cost is the cost of one part
        Return sCost1Part

    End Function

    Private Function MX_GetCostGr3FilterPairMatchedItems(ByVal lSystem As Long, ByVal szPartNos As String, ByRef sCostCuml As Single, ByRef szDesc As String, Optional ByRef sz3DModel As String = "") As Single

        ' Two identical filters on one line: a unit price of 25 adds 50 to the total and writes 2x
        ' with 50.
        Dim sCost1Part As Single
        Dim szDescOfPart As String
        szDescOfPart = MagX_PartDesc(szPartNos)

        sCost1Part = 2 * RelCost.GetCost(szPartNos)

        'sum in cost
        sCostCuml = sCostCuml + sCost1Part

        'add to description list
        szDesc = szDesc & szPartNos & vbTab & szDescOfPart & vbTab & "2x" & vbTab & RelCost.GetCurrSymb() & sCost1Part & vbNewLine

        'get drawing
        sz3DModel = PartsList.PartListModel3DMagX(szPartNos)

        Return sCost1Part

    End Function

    Private Function MX_GetCostGr4Item(ByVal lSystem As Long, ByVal nGr4Item As OrderGr4Misc, ByRef sCostCuml As Single, ByRef szDesc As String, Optional ByRef sz3DModel As String = "") As Single

        ' Accessory from its OrderGr4Misc position; for DIC the code follows the piezo flag.
        Dim sCost As Single
        Dim szPartNos As String
        Dim szDescOfPart As String

        szPartNos = PartCodeForOrderGr4Misc(nGr4Item)
        szDescOfPart = MagX_PartDesc(szPartNos)
        sCost = RelCost.GetCost(szPartNos)

        'sum in cost
        sCostCuml = sCostCuml + sCost

        'add to description list
        szDesc = szDesc & szPartNos & vbTab & szDescOfPart & vbTab & "1x" & vbTab & RelCost.GetCurrSymb() & CStr(sCost) & vbNewLine

        'get drawing
        sz3DModel = PartsList.PartListModel3DMagX(szPartNos)

        Return sCost

    End Function

    Private Function MX_GetCostGr4DIC(ByVal lSystem As Long, ByRef sCostCuml As Single, ByRef szDesc As String, Optional ByRef sz3DModel As String = "") As Single

        ' Position 2 is ORDER_MISC_2_DIC, so this prices the same code MX_GetCostGr4Item gives for
        ' DIC.
        Dim sCost As Single
        Dim szPartNos As String
        Dim szDescOfPart As String

        szPartNos = PartCodeForOrderGr4Misc(2)
        szDescOfPart = MagX_PartDesc(szPartNos)
        sCost = RelCost.GetCost(szPartNos)

        'sum in cost
        sCostCuml = sCostCuml + sCost

        'add to description list
        szDesc = szDesc & szPartNos & vbTab & szDescOfPart & vbTab & "1x" & vbTab & RelCost.GetCurrSymb() & CStr(sCost) & vbNewLine

        'get drawing
        sz3DModel = PartsList.PartListModel3DMagX(szPartNos)

        Return sCost

    End Function

    Private Function MX_GetCostGr5CA(ByVal lSystem As Long, ByRef sCostCuml As Single, ByRef szDesc As String, Optional ByRef sz3DModel As String = "") As Single

        ' Prices the code currently chosen for the adapter type that Requirements reports as
        ' selected.
        Dim sCost As Single
        Dim szPartNos As String
        Dim szDescOfPart As String

        szPartNos = Gr5CATypePartCode()
        szDescOfPart = MagX_PartDesc(szPartNos)
        sCost = RelCost.GetCost(szPartNos)

        'sum in cost
        sCostCuml = sCostCuml + sCost

        'add to description list
        szDesc = szDesc & szPartNos & vbTab & szDescOfPart & vbTab & "1x" & vbTab & RelCost.GetCurrSymb() & CStr(sCost) & vbNewLine

        'get drawing
        sz3DModel = PartsList.PartListModel3DMagX(szPartNos)

        Return sCost


    End Function


    ''' <summary>
    ''' Column order of the parts grid; MX_SplitCost fills a row array of this size and
    ''' MX_GridPartsTotals puts the download link in column 4.
    ''' </summary>
    Public Enum RES_COLS_MAGX
        enCC0_COMPONENT = 0
        enCC1_PARTCODE = 1
        enCC2_QUANTITY = 2
        enCC3_COST = 3
        enCC4_SOLIDMODEL = 4
    End Enum

    'COMMON TO ALL COL0-3

    Public Function MX_GridPartsColWidth(ByRef nItem As Short) As Integer

        ' Fixed widths per column; the cost column gets 0 when there are no costs, hiding it, and
        ' column numbers outside the enum return 0.
        Const COST_WIDTH As Integer = 50

        Select Case nItem

            Case RES_COLS_MAGX.enCC0_COMPONENT
                Return 180 'at least fot now

            Case RES_COLS_MAGX.enCC1_PARTCODE
                Return 90

            Case RES_COLS_MAGX.enCC2_QUANTITY
                Return 20

            Case RES_COLS_MAGX.enCC3_COST
                If RelCost.HasCosts Then
                    Return COST_WIDTH
                Else
                    Return 0
                End If

            Case RES_COLS_MAGX.enCC4_SOLIDMODEL
                Return 70

        End Select

    End Function

    ''' <summary>
    ''' The column 4 header names the current 3D model type in upper case.
    ''' </summary>
    Public Function MX_PartsGridHeader(ByRef nItem As Short) As String

        Select Case nItem

            Case RES_COLS_MAGX.enCC0_COMPONENT
                Return "Component"

            Case RES_COLS_MAGX.enCC1_PARTCODE
                Return "Part number"

            Case RES_COLS_MAGX.enCC2_QUANTITY
                Return "#"

            Case RES_COLS_MAGX.enCC3_COST
                Return "Cost"

            Case RES_COLS_MAGX.enCC4_SOLIDMODEL
                Return "3DModels " & UCase(Models3DSingle.Model3DTypeNameCurrMagX())

            Case Else
                Return ""

        End Select

    End Function

    ''' <summary>
    ''' Finds the tube from the lens string and accepts the adapter type if that tube takes it: 1x
    ''' takes C-mount and M42, 1.7x F-mount and M72, and 2.25x F-mount, M72, M58 and M95. Unknown
    ''' lens strings resolve to the 1x tube.
    ''' </summary>
    Public Function IsLensOKForCameraAdapter_MagX(ByVal nCameraAdapter As Integer, ByVal szPartCode As String) As Boolean

        'for zoom mag 125 only. So no need for laser checks

        Dim bIsLensOKForCameraAdapter As Boolean

        Dim szLensTube As String = ""

        'GET PART CODE FOR tube fitted on system
        szLensTube = PartCodeLensTubeForSystem(szPartCode)

        Select Case szLensTube

            Case MAGX_LENS_TUBE_1X
                bIsLensOKForCameraAdapter = isCameraAdapterOK_ForTube_1X(nCameraAdapter)

            Case MAGX_LENS_TUBE_1_7X
                bIsLensOKForCameraAdapter = isCameraAdapterOK_ForTube_1_7X(nCameraAdapter)

            Case MAGX_LENS_TUBE_2_25X
                bIsLensOKForCameraAdapter = isCameraAdapterOK_ForTube_2_25X(nCameraAdapter)

        End Select

        Return bIsLensOKForCameraAdapter

    End Function

    Private Function isCameraAdapterOK_ForTube_1X(ByVal nCameraAdapter As Integer) As Boolean

        Select Case nCameraAdapter

            Case _
                 ValteLixConsts.CyneTiaCameraAdapt.enCA_CMount, _
                 ValteLixConsts.CyneTiaCameraAdapt.enCA_M42

                Return True

            Case Else
                Return False

        End Select

    End Function

    Private Function isCameraAdapterOK_ForTube_1_7X(ByVal nCameraAdapter As Integer) As Boolean

        Select Case nCameraAdapter

            Case _
                  ValteLixConsts.CyneTiaCameraAdapt.enCA_FMount, _
                  ValteLixConsts.CyneTiaCameraAdapt.enCA_M72

                Return True

            Case Else
                Return False

        End Select

    End Function

    Private Function isCameraAdapterOK_ForTube_2_25X(ByVal nCameraAdapter As Integer) As Boolean

        Select Case nCameraAdapter

            Case _
                 ValteLixConsts.CyneTiaCameraAdapt.enCA_FMount, _
                  ValteLixConsts.CyneTiaCameraAdapt.enCA_M72, _
                  ValteLixConsts.CyneTiaCameraAdapt.enCA_M58, ValteLixConsts.CyneTiaCameraAdapt.enCA_M95

                Return True

            Case Else
                Return False

        End Select

    End Function

    'this fn returns the lens objective for the part codes of the combinations currently used.
    'if others would be used, add them as a constant at the top with definitions, and add the case here.
    Private Function PartCodeLensObjForSystem(ByVal szPartCodeSys As String) As String

        'No checks if system is actually a 125 system.

        Select Case szPartCodeSys

            ' The lens string is the objective code, a slash and the tube code; only these nine
            ' exact combinations are recognised, and anything else gives the 2x objective.
            Case MAGX_LENS_OBJ_2X & "/" & MAGX_LENS_TUBE_1X, MAGX_LENS_OBJ_2X & "/" & MAGX_LENS_TUBE_1_7X, MAGX_LENS_OBJ_2X & "/" & MAGX_LENS_TUBE_2_25X
                Return MAGX_LENS_OBJ_2X

            Case MAGX_LENS_OBJ_5X & "/" & MAGX_LENS_TUBE_1X, MAGX_LENS_OBJ_5X & "/" & MAGX_LENS_TUBE_1_7X, MAGX_LENS_OBJ_5X & "/" & MAGX_LENS_TUBE_2_25X
                Return MAGX_LENS_OBJ_5X

            Case MAGX_LENS_OBJ_8X & "/" & MAGX_LENS_TUBE_1X, MAGX_LENS_OBJ_8X & "/" & MAGX_LENS_TUBE_1_7X, MAGX_LENS_OBJ_8X & "/" & MAGX_LENS_TUBE_2_25X
                Return MAGX_LENS_OBJ_8X

            Case Else
                Return MAGX_LENS_OBJ_2X

        End Select
    End Function

    'this fn returns the lens tube for the part codes
    'crucialy the tube needs to be identified from these
    Private Function PartCodeLensTubeForSystem(ByVal szPartCodeSys As String) As String

        'No checks if system is actually a 125 system.

        Select Case szPartCodeSys

            ' Same nine combinations, matched by tube; anything else gives the 1x tube, which then
            ' also decides the adapter checks and subsets.
            Case MAGX_LENS_OBJ_2X & "/" & MAGX_LENS_TUBE_1X, MAGX_LENS_OBJ_5X & "/" & MAGX_LENS_TUBE_1X,
            MAGX_LENS_OBJ_8X & "/" & MAGX_LENS_TUBE_1X
                Return MAGX_LENS_TUBE_1X

            Case MAGX_LENS_OBJ_2X & "/" & MAGX_LENS_TUBE_1_7X, MAGX_LENS_OBJ_5X & "/" & MAGX_LENS_TUBE_1_7X,
            MAGX_LENS_OBJ_8X & "/" & MAGX_LENS_TUBE_1_7X
                Return MAGX_LENS_TUBE_1_7X

            Case MAGX_LENS_OBJ_2X & "/" & MAGX_LENS_TUBE_2_25X, MAGX_LENS_OBJ_5X & "/" & MAGX_LENS_TUBE_2_25X,
            MAGX_LENS_OBJ_8X & "/" & MAGX_LENS_TUBE_2_25X
                Return MAGX_LENS_TUBE_2_25X

            Case Else
                Return MAGX_LENS_TUBE_1X

        End Select


    End Function


    ''' <summary>
    ''' Depends on mcolGr5CATypesAllPartCodes being filled by Gr5CATypesAllPartCodeSetDef. For
    ''' example M72 with a 1.7x tube gives a one-item subset holding the 173x adapter, while a 2.25x
    ''' tube gives the three 2.25x adapter codes.
    ''' </summary>
    Public Sub GR5CASubsetPrep(ByVal lSystem As Long)

        'Get the part code for the tube fitted in the system, 
        'get the part code for the selected camera adapter 
        'get part code for the subset that can be used with the system tube  
        'Set the subset to be used
        'if the part code of the selected camera adapter is not in the subset that can be fitted with this tube then 
        'set the part code for the camera adapter selected to the first of the subset

        Dim szSystemLensTubePartCode As String
        Dim szCodeCurrentCAType As String
        Dim nSubsetSize As Integer, nnn As Integer
        Dim enCA As ValteLixConsts.CyneTiaCameraAdapt
        Dim bLensCodeMatched As Boolean
        Dim szLensPartNos As String

        'get the part code for the tube fitted in the system 
        szLensPartNos = Systems.GetSysDataLensPartNos(lSystem)
        szSystemLensTubePartCode = PartCodeLensTubeForSystem(szLensPartNos)

        'get tube code stored for selected ca type
        enCA = CType(Requirements.ReqsGetLINOCameraAdapter, ValteLixConsts.CyneTiaCameraAdapt)

        ' Cleared first; each key is the part code, so Contains checks membership by code.
        mcolGr5CATypesTempSubset.Clear()    'reset last collection with last subset
        ' Number of stored codes for the type, which needs the per-type lists already built.
        nSubsetSize = CInt(Gr5CATypePartCodesNos(enCA))
        szCodeCurrentCAType = ""

        'loop set up subset
        Select Case enCA


            ' M72 and F-mount subsets are built from the tube directly rather than from the stored
            ' per-type list.
            Case ValteLixConsts.CyneTiaCameraAdapt.enCA_M72

                'add the items that fit the tube to the subset
                If (szSystemLensTubePartCode = MAGX_LENS_TUBE_1_7X) Then
                    mcolGr5CATypesTempSubset.Add(MAGX_CA_M72_DALSA656_173x, MAGX_CA_M72_DALSA656_173x)
                Else
                    mcolGr5CATypesTempSubset.Add(MAGX_CA_M72_DALSA656_225x, MAGX_CA_M72_DALSA656_225x)
                End If
                If (szSystemLensTubePartCode = MAGX_LENS_TUBE_2_25X) Then
                    mcolGr5CATypesTempSubset.Add(MAGX_CA_M72_DALSA12_225x, MAGX_CA_M72_DALSA12_225x)
                    mcolGr5CATypesTempSubset.Add(MAGX_CA_FINGERLAKE_225x, MAGX_CA_FINGERLAKE_225x)
                End If

                ' A current code that does not fit the tube goes back to the first subset item.
                If Not mcolGr5CATypesTempSubset.Contains(mszGr5CATypePartCodeCurr(CInt(enCA))) Then mszGr5CATypePartCodeCurr(CInt(enCA)) = mcolGr5CATypesTempSubset(1)

            Case ValteLixConsts.CyneTiaCameraAdapt.enCA_FMount

                'add the items that fit the tube to the subset
                If (szSystemLensTubePartCode = MAGX_LENS_TUBE_1_7X) Then
                    mcolGr5CATypesTempSubset.Add(MAGX_CA_FMOUNT_173x, MAGX_CA_FMOUNT_173x)
                Else
                    mcolGr5CATypesTempSubset.Add(MAGX_CA_FMOUNT, MAGX_CA_FMOUNT)
                End If
                If (szSystemLensTubePartCode = MAGX_LENS_TUBE_2_25X) Then
                    mcolGr5CATypesTempSubset.Add(MAGX_CA_FINGERLAKE_225x, MAGX_CA_FINGERLAKE_225x)
                End If

                If Not mcolGr5CATypesTempSubset.Contains(mszGr5CATypePartCodeCurr(CInt(enCA))) Then mszGr5CATypePartCodeCurr(CInt(enCA)) = mcolGr5CATypesTempSubset(1)

            ' Other types take every stored code in order, dropping MAGX_CA_FINGERLAKE_225x unless
            ' the tube is 2.25x; the current code stays if it was added and otherwise becomes the
            ' first subset item.
            Case Else
                'loop though and add each of the matched part codes to list

                If nSubsetSize > 0 Then

                    bLensCodeMatched = False

                    For nnn = 1 To nSubsetSize

                        szCodeCurrentCAType = CStr(mcolGr5CATypesAllPartCodes(CInt(enCA))(nnn))

                        Select Case szCodeCurrentCAType

                            Case MAGX_CA_FINGERLAKE_225x 'only with the 2.25x tube
                                If szSystemLensTubePartCode = MAGX_LENS_TUBE_2_25X Then
                                    mcolGr5CATypesTempSubset.Add(szCodeCurrentCAType, szCodeCurrentCAType)
                                    If szCodeCurrentCAType = mszGr5CATypePartCodeCurr(CInt(enCA)) Then bLensCodeMatched = True
                                End If

                            Case Else
                                mcolGr5CATypesTempSubset.Add(szCodeCurrentCAType, szCodeCurrentCAType)
                                If szCodeCurrentCAType = mszGr5CATypePartCodeCurr(CInt(enCA)) Then bLensCodeMatched = True

                        End Select

                    Next nnn

                    If Not bLensCodeMatched Then

                        mszGr5CATypePartCodeCurr(CInt(enCA)) = mcolGr5CATypesTempSubset(1)

                    End If


                End If

        End Select

    End Sub

    ''' <summary>
    ''' Builds the list of codes allowed for each adapter type from 0 to enCA_M90, keyed by code,
    ''' appends MAGX_CA_FINGERLAKE_225x to every list, and makes each list's first code the current
    ''' choice. Because it resets those choices, callers run it only while
    ''' mbGr5CATypesAllPartCodeDef is False.
    ''' </summary>
    Public Sub Gr5CATypesAllPartCodeSetDef()

        'set the collections for the list of the allowed part codes for each camera adapter
        Dim enCAExcl As ValteLixConsts.CyneTiaCameraAdapt = ValteLixConsts.CyneTiaCameraAdapt.enCA_M90
        Dim enCA As ValteLixConsts.CyneTiaCameraAdapt
        For enCA = 0 To enCAExcl

            mcolGr5CATypesAllPartCodes(CInt(enCA)) = New Collection

            'store list of allowed part codes, key set to part code
            Select Case enCA

                Case ValteLixConsts.CyneTiaCameraAdapt.enCA_M42

                    mcolGr5CATypesAllPartCodes(CInt(enCA)).Add(MAGX_CA_M42, MAGX_CA_M42)

                Case ValteLixConsts.CyneTiaCameraAdapt.enCA_M72

                    mcolGr5CATypesAllPartCodes(CInt(enCA)).Add(MAGX_CA_M72_DALSA656_225x, MAGX_CA_M72_DALSA656_225x)
                    mcolGr5CATypesAllPartCodes(CInt(enCA)).Add(MAGX_CA_M72_DALSA12_225x, MAGX_CA_M72_DALSA12_225x)
                    mcolGr5CATypesAllPartCodes(CInt(enCA)).Add(MAGX_CA_M72_DALSA656_173x, MAGX_CA_M72_DALSA656_173x)

                Case ValteLixConsts.CyneTiaCameraAdapt.enCA_M95

                    mcolGr5CATypesAllPartCodes(CInt(enCA)).Add(MAGX_CA_M95, MAGX_CA_M95)

                Case ValteLixConsts.CyneTiaCameraAdapt.enCA_CMount
                    mcolGr5CATypesAllPartCodes(CInt(enCA)).Add(MAGX_CA_CMOUNT, MAGX_CA_CMOUNT)

                Case ValteLixConsts.CyneTiaCameraAdapt.enCA_FMount
                    mcolGr5CATypesAllPartCodes(CInt(enCA)).Add(MAGX_CA_FMOUNT, MAGX_CA_FMOUNT)
                    mcolGr5CATypesAllPartCodes(CInt(enCA)).Add(MAGX_CA_FMOUNT_173x, MAGX_CA_FMOUNT_173x)    'and 1.73x format 

                Case ValteLixConsts.CyneTiaCameraAdapt.enCA_M58
                    mcolGr5CATypesAllPartCodes(CInt(enCA)).Add(MAGX_CA_M58_SVS, MAGX_CA_M58_SVS)
                    mcolGr5CATypesAllPartCodes(CInt(enCA)).Add(MAGX_CA_M58_ISVI, MAGX_CA_M58_ISVI)

            End Select

            'available codes in all cases
            mcolGr5CATypesAllPartCodes(CInt(enCA)).Add(MAGX_CA_FINGERLAKE_225x, MAGX_CA_FINGERLAKE_225x)


            'set the stored code for each: the first item is the recommended one for the default
            If mcolGr5CATypesAllPartCodes(CInt(enCA)).Count() > 0 Then mszGr5CATypePartCodeCurr(CInt(enCA)) = mcolGr5CATypesAllPartCodes(CInt(enCA))(1)

        Next enCA

        'now have default code and all code collections (all possible options by cam type)

        mbGr5CATypesAllPartCodeDef = True

    End Sub

    Public Sub Gr5CATypePartCodeSet(ByVal nCAType As ValteLixConsts.CyneTiaCameraAdapt, ByVal szPartCode As String)

        'for fileload
        'only set current entry if it is in the collection for this camera adapter type

        If Not mbGr5CATypesAllPartCodeDef Then Gr5CATypesAllPartCodeSetDef()

        ' Codes outside the type's list are ignored, keeping the current choice.
        If mcolGr5CATypesAllPartCodes(CInt(nCAType)).Contains(szPartCode) Then
            mszGr5CATypePartCodeCurr(CInt(nCAType)) = mcolGr5CATypesAllPartCodes(CInt(nCAType))(szPartCode)
        End If

    End Sub

    ''' <summary>
    ''' Current code for the adapter type Requirements reports as selected.
    ''' </summary>
    Private Function Gr5CATypePartCode() As String

        Dim enCA As Integer
        'gr 5 options depending on CA
        '==================================
        enCA = Requirements.ReqsGetLINOCameraAdapter() 'called when apply saved data and if user changes choice. 
        Return Gr5CATypePartCodeSelected(CType(enCA, ValteLixConsts.CyneTiaCameraAdapt))

    End Function

    ''' <summary>
    ''' Fills the per-type lists on first use, then returns the stored choice for nCAType.
    ''' </summary>
    Public Function Gr5CATypePartCodeSelected(ByVal nCAType As ValteLixConsts.CyneTiaCameraAdapt) As String

        If Not mbGr5CATypesAllPartCodeDef Then Gr5CATypesAllPartCodeSetDef()
        Return mszGr5CATypePartCodeCurr(CInt(nCAType))

    End Function

    ''' <summary>
    ''' Count of all codes for the type, as text; GR5CASubsetPrep converts it back with CInt.
    ''' </summary>
    Public Function Gr5CATypePartCodesNos(ByVal nCAType As ValteLixConsts.CyneTiaCameraAdapt) As String

        Gr5CATypePartCodesNos = CType(mcolGr5CATypesAllPartCodes(CInt(nCAType)).Count, String)

    End Function

    Public Function Gr5CATypePartCodesSubSetNos() As String

        Gr5CATypePartCodesSubSetNos = CStr(mcolGr5CATypesTempSubset.Count)

    End Function


    ''' <summary>
    ''' Maps a list row to the subset built by GR5CASubsetPrep: row n is subset item n+1, and rows
    ''' past the end give "".
    ''' </summary>
    Public Function GetPartCodeForListItemGr5CAType(ByVal nCAType As ValteLixConsts.CyneTiaCameraAdapt, ByVal nItemInList As Integer) As String

        'return part code for list item in selected list
        'Gets it from the currently stored collection - only for this cam type, not for all possible cam types
        Dim nItemCol As Integer

        nItemCol = nItemInList + SystemMagXConfiguration.CNV_INDEX_LIST_TO_VBCOL

        With mcolGr5CATypesTempSubset

            If nItemCol <= .Count() Then
                GetPartCodeForListItemGr5CAType = CStr(.Item(nItemCol))
            Else
                GetPartCodeForListItemGr5CAType = ""
            End If

        End With

    End Function

    ''' <summary>
    ''' Returns the subset row of szPartCode, or -1 when it is not in the subset; the keyed Contains
    ''' check comes before the scan for its position.
    ''' </summary>
    Public Function GetListItemFromPartCodeGr5CAType(ByVal nCAType As ValteLixConsts.CyneTiaCameraAdapt, ByVal szPartCode As String) As Integer

        'return list item for part code in selected list
        'Gets it from the currently stored collection - only for this cam type, not for all possible cam types

        Dim nNoItems As Integer
        Dim nItemOnList As Integer
        Dim nItemCol As Integer

        With mcolGr5CATypesTempSubset

            If .Contains(szPartCode) Then

                nNoItems = .Count

                For nItemCol = 1 To nNoItems

                    If .Item(nItemCol) = szPartCode Then
                        'found item index in required collection, get list item index and return 
                        nItemOnList = nItemCol + SystemMagXConfiguration.CNV_INDEX_VBCOL_TO_LIST 'removed offset from list

                        GetListItemFromPartCodeGr5CAType = nItemOnList

                        Exit Function

                    End If

                Next nItemCol

            End If

        End With

        GetListItemFromPartCodeGr5CAType = -1

    End Function

    ''' <summary>
    ''' Maps the three discontinued base units to the compact unit with filters, which also allows
    ''' the filter group, and leaves every other code unchanged.
    ''' </summary>
    Private Function ReplaceDisconUnits(ByVal szPartNos As String) As String

        Select Case szPartNos

            Case MAGX_BASE_UNIT_NO_TURRET_DISCONT, MAGX_BASE_UNIT_TURRET_AUTO_DISCONT, MAGX_BASE_UNIT_TURRET_MAN_DISCONT
                Return MAGX_BASE_UNIT_COMPACT_FILTER
            Case Else
                Return szPartNos
        End Select

    End Function

    'drawing of the system
    '=====================
    Private Sub MX_DrawSystem(ByRef lSystem As Integer, ByVal sSF As Single, ByVal nXMid As Integer, ByVal nYTop As Integer, ByRef nOffsetCol1Upper As Integer, ByRef nOffsetCol2 As Integer, ByRef nOffsetCol3 As Integer, ByVal objGraphicsPartsDrg As Graphics, ByVal objBrush As Brush, ByVal objFont As Font)

        ' Draws column 1 from adapter to objective, then light chain, filters and X95 items, each
        ' using the offsets MX_DrawDefnPosnsScale stored; bicubic interpolation smooths the scaled
        ' pictures.
        Dim szSysPartCode As String = Systems.GetSysDataLensPartNos(lSystem)

        objGraphicsPartsDrg.InterpolationMode = System.Drawing.Drawing2D.InterpolationMode.HighQualityBicubic

        MX_DrawCAToObj(szSysPartCode, sSF, nXMid, nOffsetCol1Upper, objGraphicsPartsDrg, objBrush, objFont)
        MX_DrawGr2LightChain(sSF, nXMid, nOffsetCol2, objGraphicsPartsDrg, objBrush, objFont)
        MX_DrawGr3FilterPair(sSF, nXMid, nOffsetCol3, objGraphicsPartsDrg, objBrush, objFont)
        MX_DrawGr4MiscX95Items(sSF, nXMid, nOffsetCol1Upper, objGraphicsPartsDrg, objBrush, objFont)

    End Sub

    ''' <summary>
    ''' Upper items use nOffsetCol1Upper to line up with the tallest upper column; lower items use 0
    ''' because their stored y already continues below that column.
    ''' </summary>
    Private Sub MX_DrawCAToObj(ByVal szSysPartCode As String, ByVal sSF As Single, ByVal nXMid As Integer, ByRef nOffsetCol1Upper As Integer, ByVal objGraphicsPartsDrg As Graphics, ByVal objBrush As Brush, ByVal objFont As Font)

        Dim nItem As Short
        Dim szMidExtra As String = ""
        Dim szPartNos As String = ""

        'camera adapter
        szPartNos = Gr5CATypePartCode()
        MX_DrawOneItem(szPartNos, sSF, szMidExtra, nItem, nXMid, nOffsetCol1Upper, objGraphicsPartsDrg, objBrush, objFont)

        'tube lens
        szPartNos = PartCodeLensTubeForSystem(szSysPartCode)
        MX_DrawOneItem(szPartNos, sSF, szMidExtra, nItem, nXMid, nOffsetCol1Upper, objGraphicsPartsDrg, objBrush, objFont)

        'base unit
        szPartNos = Gr1BaseUnit
        If Not mbDraw_Col1UpperIncBase Then
            MX_DrawOneItem(szPartNos, sSF, szMidExtra, nItem, nXMid, 0, objGraphicsPartsDrg, objBrush, objFont)
        Else
            MX_DrawOneItem(szPartNos, sSF, szMidExtra, nItem, nXMid, nOffsetCol1Upper, objGraphicsPartsDrg, objBrush, objFont)
        End If

        'dic
        If RuleBaseUnitAllowGr4DIC(Gr1BaseUnit, szSysPartCode) And Gr4ItemsUsed(OrderGr4Misc.ORDER_MISC_2_DIC) Then
            szPartNos = PartCodeForOrderGr4Misc(OrderGr4Misc.ORDER_MISC_2_DIC)
            MX_DrawOneItem(szPartNos, sSF, szMidExtra, nItem, nXMid, 0, objGraphicsPartsDrg, objBrush, objFont)
        End If

        'piezo
        If RuleBaseUnitAllowGr4PiezoUnit(Gr1BaseUnit) And Gr4ItemsUsed(OrderGr4Misc.ORDER_MISC_0_PIEZO) Then
            szPartNos = PartCodeForOrderGr4Misc(OrderGr4Misc.ORDER_MISC_0_PIEZO)
            MX_DrawOneItem(szPartNos, sSF, szMidExtra, nItem, nXMid, 0, objGraphicsPartsDrg, objBrush, objFont)
        End If

        'objective
        szPartNos = PartCodeLensObjForSystem(szSysPartCode)
        MX_DrawOneItem(szPartNos, sSF, szMidExtra, nItem, nXMid, 0, objGraphicsPartsDrg, objBrush, objFont)

        'darkfield
        If RuleBaseUnitAllowGr4DarkField(Gr1BaseUnit) And Gr4ItemsUsed(OrderGr4Misc.ORDER_MISC_1_DARKFIELD) Then
            szPartNos = PartCodeForOrderGr4Misc(OrderGr4Misc.ORDER_MISC_1_DARKFIELD)
            MX_DrawOneItem(szPartNos, sSF, szMidExtra, nItem, nXMid, 0, objGraphicsPartsDrg, objBrush, objFont)
        End If

    End Sub

    ''' <summary>
    ''' Draws only when the base unit has a light chain, in the same order as column 2 in
    ''' MX_DrawDefnPosnsScale, each item shifted by nOffsetCol2.
    ''' </summary>
    Private Sub MX_DrawGr2LightChain(ByVal sSF As Single, ByVal nXMid As Single, ByRef nOffsetCol2 As Integer, ByVal objGraphicsPartsDrg As Graphics, ByVal objBrush As Brush, ByVal objFont As Font)

        Dim nItem As Short
        Dim enSource As OrderGr2LightSourceOptions
        Dim szMidExtra As String = ""
        Dim szPartNos As String

        If Not RuleBaseUnitAllowLightChain(Gr1BaseUnit) Then Exit Sub

        enSource = Gr2LightSourceOption
        szPartNos = PartCodeForOrderGr2LightSource(enSource)

        Select Case enSource
            Case OrderGr2LightSourceOptions.ORDER_LSOP_2_XCITE, OrderGr2LightSourceOptions.ORDER_LSOP_1_FIBER_ONLY
                MX_DrawOneItem(szPartNos, sSF, szMidExtra, nItem, CInt(nXMid), nOffsetCol2, objGraphicsPartsDrg, objBrush, objFont)
        End Select

        ' The fiber adapter is compulsory, so Gr2ItemsUsed is True here and it is drawn.
        If Gr2ItemsUsed(OrderGr2LightChain.ORDER_LS_2_FIBER_ADAPTER_CHOICE) Then MX_DrawOneItem(Gr2FiberAdapter, sSF, szMidExtra, nItem, CInt(nXMid), nOffsetCol2, objGraphicsPartsDrg, objBrush, objFont)

        If RuleBaseUnitAllowIllumTubeInLightChain(Gr1BaseUnit) Then
            If Gr2ItemsUsed(OrderGr2LightChain.ORDER_LS_3_ILLUM_TUBE) Then MX_DrawOneItem(PartCodeForOrderGr2LightChain(OrderGr2LightChain.ORDER_LS_3_ILLUM_TUBE), sSF, szMidExtra, nItem, CInt(nXMid), nOffsetCol2, objGraphicsPartsDrg, objBrush, objFont)
        End If

    End Sub

    Private Sub MX_DrawGr3FilterPair(ByVal sSF As Single, ByVal nXMid As Single, ByRef nOffsetYCol3 As Integer, ByVal objGraphicsPartsDrg As Graphics, ByVal objBrush As Brush, ByVal objFont As Font)

        Dim nItem As Short
        Dim nOffsetTextX As Integer
        Dim lYOffset As Long
        Dim szFilterA As String
        Dim szFilterB As String
        Dim szLine1 As String
        Dim szLine2 As String
        Dim tDimA As DrgDims
        Dim tDimB As DrgDims

        If Not RuleBaseUnitAllowFilterPair(Gr1BaseUnit) Then Exit Sub

        If RuleBaseUnitAllowFilterPair(Gr1BaseUnit) Then

            szFilterA = Gr3FilterA()
            szFilterB = Gr3FilterB()

            If Not Gr3FilterPair = MAGX_FILTERS_POL.FPP2_PD Then
                szLine1 = szFilterA
            Else
                szLine1 = szFilterA & " , " & szFilterB
            End If
            szLine2 = Gr3FilterText()

            'caption centred between the two filters
            tDimA = MX_DrawGetDrgDim(Gr3FilterA())
            tDimB = MX_DrawGetDrgDim(Gr3FilterB())
            ' Moves the caption by half the x distance between the two stored offsets; offsets
            ' -110 and -75 give -(-35)/2 = 17.5, which CInt rounds to 18.
            nOffsetTextX = CInt(-(tDimA.lXOffsetFromCenter - tDimB.lXOffsetFromCenter) / 2)

            ' Filters are raised 20 pixels above the column 3 offset.
            lYOffset = CLng(nOffsetYCol3 - 20.0)

            MX_DrawOneItemCustCap(Gr3FilterA(), sSF, szLine1, szLine2, nItem, CInt(nXMid), nOffsetTextX, CInt(lYOffset), objGraphicsPartsDrg, objBrush, objFont)
            MX_DrawOneItemCustCap(Gr3FilterB(), sSF, "", "", nItem, CInt(nXMid), 0, CInt(lYOffset), objGraphicsPartsDrg, objBrush, objFont)

        End If

    End Sub

    Private Sub MX_DrawGr3FilterPairDiscont(ByVal sSF As Single, ByVal nXMid As Single, ByRef nOffsetYCol3 As Integer, ByVal objGraphicsPartsDrg As Graphics, ByVal objBrush As Brush, ByVal objFont As Font)

        Dim nItem As Short
        Dim nOffsetTextX As Integer
        Dim szFilterLong As String
        Dim szFilterShort As String
        Dim szLine1 As String
        Dim szLine2 As String
        Dim tDimA As DrgDims
        Dim tDimB As DrgDims

        If Not RuleBaseUnitAllowFilterPair(Gr1BaseUnit) Then Exit Sub

        If RuleBaseUnitAllowFilterPair(Gr1BaseUnit) Then

            szFilterLong = zGr3FilterLong()
            szFilterShort = Gr3FilterShort()

            If szFilterLong = MAGX_FILTER_EMPTY_DISCONT Then
                If szFilterShort = MAGX_FILTER_EMPTY_DISCONT Then
                    szLine1 = "No filters selected"
                Else
                    szLine1 = szFilterShort
                End If
            Else
                If szFilterShort = MAGX_FILTER_EMPTY_DISCONT Then
                    szLine1 = szFilterLong
                Else
                    szLine1 = szFilterLong & " , " & szFilterShort
                End If
            End If
            szLine2 = Gr3FilterText()

            tDimA = MX_DrawGetDrgDim(zGr3FilterLong())
            tDimB = MX_DrawGetDrgDim(Gr3FilterShort())
            nOffsetTextX = CInt(-(tDimA.lXOffsetFromCenter - tDimB.lXOffsetFromCenter) / 2)

            MX_DrawOneItemCustCap(zGr3FilterLong(), sSF, szLine1, szLine2, nItem, CInt(nXMid), nOffsetTextX, nOffsetYCol3, objGraphicsPartsDrg, objBrush, objFont)
            MX_DrawOneItemCustCap(Gr3FilterShort(), sSF, "", "", nItem, CInt(nXMid), 0, nOffsetYCol3, objGraphicsPartsDrg, objBrush, objFont)

        End If

    End Sub

    ''' <summary>
    ''' Draws the X95 items the layout flagged, at y offset 0, since their positions were already
    ''' set beside column 1.
    ''' </summary>
    Private Sub MX_DrawGr4MiscX95Items(ByVal sSF As Single, ByVal nXMid As Single, ByRef nOffsetYCol As Integer, ByVal objGraphicsPartsDrg As Graphics, ByVal objBrush As Brush, ByVal objFont As Font)

        Dim nItem As Short
        Dim szMidExtra As String = ""
        Dim szPartNos As String = ""

        If mbDraw_X95Carrier Then
            szPartNos = PartCodeForOrderGr4Misc(OrderGr4Misc.ORDER_MISC_3_X95_CARRIER)
            MX_DrawOneItem(szPartNos, sSF, szMidExtra, nItem, CInt(nXMid), 0, objGraphicsPartsDrg, objBrush, objFont)
        End If

        If mbDraw_X95MountDA Then
            szPartNos = PartCodeForOrderGr4Misc(OrderGr4Misc.ORDER_MISC_4_X95_MOUNT_DA)
            MX_DrawOneItem(szPartNos, sSF, szMidExtra, nItem, CInt(nXMid), 0, objGraphicsPartsDrg, objBrush, objFont)
        End If

    End Sub

    ''' <summary>
    ''' Takes the caption from the parts dictionary and the key from DrawingKey, then hands off to
    ''' MX_DrawEleGraphic.
    ''' </summary>
    Private Sub MX_DrawOneItem(ByVal szPartNos As String, ByVal sSF As Single, ByRef szMidExtra As String, ByRef nItem As Short, ByVal nXMid As Integer, ByVal lYOffset As Integer, ByVal objGraphicsPartsDrg As Graphics, ByVal objBrush As Brush, ByVal objFont As Font)

        Dim sCost As Single
        Dim szCaption As String
        Dim szItemKey As String = DrawingKey(szPartNos)

        szCaption = MagX_PartDesc(szPartNos)
        sCost = RelCost.GetCost(szPartNos)

        MX_DrawEleGraphic(szItemKey, sSF, nXMid, lYOffset, szCaption, szPartNos, szMidExtra, sCost, nItem, objGraphicsPartsDrg, objBrush, objFont)

    End Sub

    Private Sub MX_DrawOneItemCustCap(ByVal szPartNos As String, ByVal sSF As Single, ByRef szLine1 As String, ByRef szLine2 As String, ByRef nItem As Short, ByVal nXMid As Integer, ByVal nOffsetTextX As Integer, ByVal lYOffset As Integer, ByVal objGraphicsPartsDrg As Graphics, ByVal objBrush As Brush, ByVal objFont As Font)

        Dim sCost As Single
        Dim szItemKey As String = DrawingKey(szPartNos)

        sCost = RelCost.GetCost(szPartNos)

        MX_DrawEleGraphicCustText(szItemKey, sSF, nXMid, nOffsetTextX, lYOffset, szLine1, szLine2, szPartNos, nItem, objGraphicsPartsDrg, objBrush, objFont)

    End Sub

    ''' <summary>
    ''' Draws the stored picture scaled by sSF at nXMid plus its offset, then part code and
    ''' description centred below. Example: nXMid 300, offset -55, width 100 and sSF 0.5 give x =
    ''' 300 - 55 - 25 = 220 and a text centre of 245. A part without a picture draws no image.
    ''' </summary>
    Private Sub MX_DrawEleGraphic(ByRef szItemKey As String, ByVal sSF As Single, ByRef nXMid As Integer, ByVal lYOffset As Integer, ByRef szCaption As String, ByRef szPartNos As String, ByRef szMidExtra As String, ByRef sCost As Single, ByRef nItem As Short, ByVal objGraphicsPartsDrg As Graphics, ByVal objBrush As Brush, ByVal objFont As Font)

        Dim tDim As DrgDims
        Dim nHeightNoPic As Integer
        Dim nHeight As Integer
        Dim nTextGap As Integer = 12
        Dim nWidthNoPic As Integer
        Dim nHalfWidth As Integer
        Dim nWidth As Integer
        Dim nX As Integer
        Dim nXText As Integer
        Dim nY As Integer
        Dim nYText As Integer
        Dim objCompPic As Image = Nothing

        tDim = MX_DrawGetDrgDim(szPartNos)

        If tDim.bDefined Then
            nHalfWidth = CInt(tDim.lWidth / 2)
            nWidth = CInt(tDim.lWidth * sSF)
            nHeight = CInt(tDim.lHeight * sSF)
            nY = CInt(lYOffset + tDim.lDelYNoScale + tDim.lDelYScale * sSF)
            nX = CInt(nXMid + tDim.lXOffsetFromCenter - tDim.lWidth / 2 * sSF)
            objGraphicsPartsDrg.DrawImage(tDim.objCompPic, nX, nY, nWidth, nHeight)
        Else
            Dim penDash As New Pen(Color.DarkRed, 1)
            penDash.DashStyle = System.Drawing.Drawing2D.DashStyle.Dash
            nWidthNoPic = 88
            nHeightNoPic = 20
            nHalfWidth = CInt(nWidthNoPic / 2)
            penDash.Dispose()
        End If

        'part number and description below the picture
        nYText = CInt(nY + tDim.lHeight * sSF)
        nXText = CInt(nX + tDim.lWidth / 2 * sSF)
        SystemConfigDrgs.MX_DrawText(szPartNos, objGraphicsPartsDrg, objFont, objBrush, nXText, nYText, StringAlignment.Center)
        nYText = nYText + nTextGap
        SystemConfigDrgs.MX_DrawText(MagX_PartDesc(szPartNos), objGraphicsPartsDrg, objFont, objBrush, nXText, nYText, StringAlignment.Center)

    End Sub

    ''' <summary>
    ''' Like MX_DrawEleGraphic, but with caller-given lines and the text centre moved by
    ''' nOffsetTextX.
    ''' </summary>
    Private Sub MX_DrawEleGraphicCustText(ByRef szItemKey As String, ByVal sSF As Single, ByRef nXMid As Integer, ByVal nOffsetTextX As Integer, ByVal lYOffset As Integer, ByRef szLine1 As String, ByRef szLine2 As String, ByRef szPartNos As String, ByRef nItem As Short, ByVal objGraphicsPartsDrg As Graphics, ByVal objBrush As Brush, ByVal objFont As Font)

        Dim tDim As DrgDims
        Dim nHeightNoPic As Integer
        Dim nHeight As Integer
        Dim nTextGap As Integer = 12
        Dim nWidthNoPic As Integer
        Dim nHalfWidth As Integer
        Dim nWidth As Integer
        Dim nX As Integer
        Dim nXText As Integer
        Dim nY As Integer
        Dim nYText As Integer
        Dim objCompPic As Image = Nothing

        tDim = MX_DrawGetDrgDim(szPartNos)

        If tDim.bDefined Then
            nHalfWidth = CInt(tDim.lWidth / 2)
            nWidth = CInt(tDim.lWidth * sSF)
            nHeight = CInt(tDim.lHeight * sSF)
            nY = CInt(lYOffset + tDim.lDelYNoScale + tDim.lDelYScale * sSF)
            nX = CInt(nXMid + tDim.lXOffsetFromCenter - tDim.lWidth / 2 * sSF)
            objGraphicsPartsDrg.DrawImage(tDim.objCompPic, nX, nY, nWidth, nHeight)
        Else
            Dim penDash As New Pen(Color.DarkRed, 1)
            penDash.DashStyle = System.Drawing.Drawing2D.DashStyle.Dash
            nWidthNoPic = 88
            nHeightNoPic = 20
            nHalfWidth = CInt(nWidthNoPic / 2)
            penDash.Dispose()
        End If

        'custom caption below the picture
        nYText = CInt(nY + tDim.lHeight * sSF)
        nXText = CInt(nX + tDim.lWidth / 2 * sSF + nOffsetTextX)
        SystemConfigDrgs.MX_DrawText(szLine1, objGraphicsPartsDrg, objFont, objBrush, nXText, nYText, StringAlignment.Center)
        nYText = nYText + nTextGap
        SystemConfigDrgs.MX_DrawText(szLine2, objGraphicsPartsDrg, objFont, objBrush, nXText, nYText, StringAlignment.Center)

    End Sub

    ''' <summary>
    ''' Lays out the drawing: counts columns from the base unit rules, sums item heights per column,
    ''' picks one scale factor for width and height, stores each part's offsets in mtDrgDims, and
    ''' returns the y shifts that align the ends of the upper columns. Column 1 upper holds adapter,
    ''' tube and base unit, column 2 the light chain, column 3 the filters, and column 1 lower
    ''' continues below the tallest upper column.
    ''' </summary>
    Private Sub MX_DrawDefnPosnsScale(ByVal lSystem As Long, ByVal nPicWidth As Integer, ByVal nPicBoxHeight As Integer, ByRef sSF As Single, ByRef nOffsetCol1Upper As Integer, ByRef nOffsetCol2 As Integer, ByRef nOffsetCol3 As Integer)

        Dim bScaleColOffsets As Boolean
        Dim nWidthCA As Integer
        Dim nWidthBase As Integer
        Dim nHalfWidthCA As Integer
        Dim nHeightTotal As Integer
        Dim nHeightCol1Lower As Integer
        Dim nHeightCol1Upper As Integer
        Dim nYEndCol1 As Integer
        Dim nHeightCol2 As Integer
        Dim nYEndCol2 As Integer
        Dim nHeightCol3 As Integer
        Dim nYEndCol3 As Integer
        Dim nCols As Integer
        Dim nColMax As Integer
        Dim nDelX As Integer
        Dim nDelXLower As Integer
        Dim nHeightAll As Integer
        Dim nHeightUpperMax As Integer
        Dim nHeightItem As Integer
        Dim nHeightItemCol1 As Integer
        Dim nHeightItemCol2 As Integer
        Dim nHeightItemCol3 As Integer
        Dim nXShift As Integer
        Dim nXCol1 As Integer
        Dim nXCol2 As Integer
        Dim nXCol3 As Integer
        Dim nXCol3B As Integer
        Dim nYTop As Integer
        Dim nYDelCol1 As Integer
        Dim nYDelCol2 As Integer
        Dim nYDelCol3 As Integer
        Dim nHeightText As Integer
        Dim nItemsAll As Integer
        Dim nItemsCol1Lower As Integer
        Dim nItemsCol1Upper As Integer
        Dim nItemsCol2 As Integer
        Dim nItemsCol3 As Integer
        Dim nWidthAll As Integer
        Dim nDelYNoScale As Integer
        Dim nDelYNoScaleCol1 As Integer
        Dim nDelYNoScaleCol2 As Integer
        Dim nDelYNoScaleCol3 As Integer
        Dim nDelYScale As Integer
        Dim nDelYScaleCol1 As Integer
        Dim nDelYScaleCol2 As Integer
        Dim nDelYScaleCol3 As Integer
        Dim sSFWidth As Single
        Dim sSFHeight As Single
        Dim szPartNos As String
        Dim szSysPartNos As String
        Dim enSource As OrderGr2LightSourceOptions
        Dim szSourcePartNos As String
        Dim bPrevItem As Boolean
        Dim tDim As DrgDims

        szSysPartNos = Systems.GetSysDataLensPartNos(lSystem)

        'number of columns
        nCols = 1
        ' Reset on each layout, so the X95 flags reflect only the current rules and choices.
        mbDraw_X95Carrier = False
        mbDraw_X95MountDA = False

        If RuleBaseUnitAllowGr4X95Carrier(Gr1BaseUnit) Then
            If Gr4ItemsUsed(OrderGr4Misc.ORDER_MISC_3_X95_CARRIER) Then mbDraw_X95Carrier = True
        End If
        If RuleBaseUnitAllowGr4X95MountDA(Gr1BaseUnit) Then
            If Gr4ItemsUsed(OrderGr4Misc.ORDER_MISC_4_X95_MOUNT_DA) Then mbDraw_X95MountDA = True
        End If

        If RuleBaseUnitAllowLightChain(Gr1BaseUnit) Then nCols = nCols + 1
        If RuleBaseUnitAllowFilterPair(Gr1BaseUnit) Then nCols = nCols + 1
        ' With no chain and no filters, X95 items still need a second column to sit in.
        If nCols = 1 And (mbDraw_X95Carrier Or mbDraw_X95MountDA) Then nCols = nCols + 1

        'column 1 upper: camera adapter and tube lens
        tDim = MX_DrawGetDrgDim(Gr5CATypePartCode())
        ' The adapter width sets the spacing of every column.
        nWidthCA = tDim.lWidth
        nHalfWidthCA = CInt(nWidthCA / 2)
        nHeightCol1Upper = PIC_GAP_VERT_TEXT + tDim.lHeight
        nItemsCol1Upper = 1

        tDim = MX_DrawGetDrgDim(PartCodeLensTubeForSystem(szSysPartNos))
        nHeightCol1Upper = nHeightCol1Upper + (PIC_GAP_VERT_TEXT + tDim.lHeight)
        nItemsCol1Upper = nItemsCol1Upper + 1

        'x positions of the columns
        Select Case nCols
            ' Column x offsets from the middle: with adapter width 100, two columns give -55 and
            ' 55, and three give 0, 110 and -110, with filter B at -110 + 35 = -75.
            Case 1
                nXCol1 = -nHalfWidthCA + nHalfWidthCA
            Case 2
                nXCol1 = -nWidthCA - PIC_GAP_HORIZ + nHalfWidthCA
                nXCol2 = PIC_GAP_HORIZ + nHalfWidthCA
            Case 3
                nXCol1 = -nHalfWidthCA + nHalfWidthCA
                nXCol2 = nHalfWidthCA + 10 + nHalfWidthCA
                nXCol3 = -nWidthCA - nHalfWidthCA - 10 + nHalfWidthCA
                nXCol3B = CInt(nXCol3 + nWidthCA * 0.35)
        End Select

        ' For example three columns with adapter width 100 need 330.
        nWidthAll = nCols * (nWidthCA + 10)

        'base unit upper or lower part of column 1
        If Not mbDraw_Col1UpperIncBase Then
            tDim = MX_DrawGetDrgDim(Gr1BaseUnit)
            nHeightCol1Lower = PIC_GAP_VERT_TEXT + tDim.lHeight
            nWidthBase = tDim.lWidth
            nItemsCol1Lower = 1
        Else
            tDim = MX_DrawGetDrgDim(Gr1BaseUnit)
            nHeightCol1Upper = nHeightCol1Upper + (PIC_GAP_VERT_TEXT + tDim.lHeight)
            nWidthBase = tDim.lWidth
            nItemsCol1Upper = nItemsCol1Upper + 1
        End If

        'column 1 lower
        If RuleBaseUnitAllowGr4DIC(Gr1BaseUnit, szSysPartNos) And Gr4ItemsUsed(OrderGr4Misc.ORDER_MISC_2_DIC) Then
            tDim = MX_DrawGetDrgDim(PartCodeForOrderGr4Misc(OrderGr4Misc.ORDER_MISC_2_DIC))
            nHeightCol1Lower = nHeightCol1Lower + (PIC_GAP_VERT_TEXT + tDim.lHeight)
            nItemsCol1Lower = nItemsCol1Lower + 1
        End If

        If RuleBaseUnitAllowGr4PiezoUnit(Gr1BaseUnit) And Gr4ItemsUsed(OrderGr4Misc.ORDER_MISC_0_PIEZO) Then
            tDim = MX_DrawGetDrgDim(PartCodeForOrderGr4Misc(OrderGr4Misc.ORDER_MISC_0_PIEZO))
            nHeightCol1Lower = nHeightCol1Lower + (PIC_GAP_VERT_TEXT + tDim.lHeight)
            nItemsCol1Lower = nItemsCol1Lower + 1
        End If

        tDim = MX_DrawGetDrgDim(PartCodeLensObjForSystem(szSysPartNos))
        nHeightCol1Lower = nHeightCol1Lower + (PIC_GAP_VERT_TEXT + tDim.lHeight)
        nItemsCol1Lower = nItemsCol1Lower + 1

        If RuleBaseUnitAllowGr4DarkField(Gr1BaseUnit) And Gr4ItemsUsed(OrderGr4Misc.ORDER_MISC_1_DARKFIELD) Then
            tDim = MX_DrawGetDrgDim(PartCodeForOrderGr4Misc(OrderGr4Misc.ORDER_MISC_1_DARKFIELD))
            nHeightCol1Lower = nHeightCol1Lower + (PIC_GAP_VERT_TEXT + tDim.lHeight)
            nItemsCol1Lower = nItemsCol1Lower + 1
        End If

        nItemsAll = nItemsCol1Upper + nItemsCol1Lower
        nHeightTotal = nHeightCol1Upper + nHeightCol1Lower

        'column 2: light chain
        If RuleBaseUnitAllowLightChain(Gr1BaseUnit) Then
            nItemsCol2 = 0
            enSource = Gr2LightSourceOption
            szSourcePartNos = PartCodeForOrderGr2LightSource(enSource)
            Select Case enSource
                Case OrderGr2LightSourceOptions.ORDER_LSOP_2_XCITE, OrderGr2LightSourceOptions.ORDER_LSOP_1_FIBER_ONLY
                    tDim = MX_DrawGetDrgDim(szSourcePartNos)
                    nHeightCol2 = PIC_GAP_VERT_TEXT + tDim.lHeight
                    nItemsCol2 = 1
            End Select

            If Gr2ItemsUsed(OrderGr2LightChain.ORDER_LS_2_FIBER_ADAPTER_CHOICE) Then
                tDim = MX_DrawGetDrgDim(Gr2FiberAdapter)
                nHeightCol2 = nHeightCol2 + (PIC_GAP_VERT_TEXT + tDim.lHeight)
                nItemsCol2 = nItemsCol2 + 1
            End If

            If RuleBaseUnitAllowIllumTubeInLightChain(Gr1BaseUnit) Then
                If Gr2ItemsUsed(OrderGr2LightChain.ORDER_LS_3_ILLUM_TUBE) Then
                    tDim = MX_DrawGetDrgDim(MAGX_LIGHT_ILLUM_TUBE_ADAPTER)
                    nHeightCol2 = nHeightCol2 + (PIC_GAP_VERT_TEXT + tDim.lHeight)
                    ' The illumination tube adds 60 more height beyond its picture and text gap.
                    nHeightCol2 = nHeightCol2 + 60
                    nItemsCol2 = nItemsCol2 + 1
                End If
            End If
        End If

        'column 3: filters
        If RuleBaseUnitAllowFilterPair(Gr1BaseUnit) Then
            tDim = MX_DrawGetDrgDim(Gr3FilterA())
            nHeightCol3 = PIC_GAP_VERT_TEXT + tDim.lHeight
            nItemsCol3 = 1
        End If

        'tallest upper column
        Select Case nCols
            ' The tallest upper column, with ties going to the lower column number, decides where
            ' column 1 lower starts and whose item count enters the text height.
            Case 1
                nHeightUpperMax = nHeightCol1Upper
                nYDelCol1 = 0
                nColMax = 1
            Case 2
                If nHeightCol1Upper > nHeightCol2 Then
                    nHeightUpperMax = nHeightCol1Upper
                    nColMax = 1
                Else
                    nHeightUpperMax = nHeightCol2
                    nColMax = 2
                End If
                nYDelCol1 = nHeightUpperMax - nHeightCol1Upper
                nYDelCol2 = nHeightUpperMax - nHeightCol2
            Case 3
                If nHeightCol1Upper >= nHeightCol2 And nHeightCol1Upper >= nHeightCol3 Then
                    nHeightUpperMax = nHeightCol1Upper
                    nColMax = 1
                ElseIf nHeightCol2 >= nHeightCol1Upper And nHeightCol2 >= nHeightCol3 Then
                    nHeightUpperMax = nHeightCol2
                    nColMax = 2
                Else
                    nHeightUpperMax = nHeightCol3
                    nColMax = 3
                End If
                nYDelCol1 = nHeightUpperMax - nHeightCol1Upper
                nYDelCol2 = nHeightUpperMax - nHeightCol2
                nYDelCol3 = nHeightUpperMax - nHeightCol3
        End Select

        nHeightAll = nHeightUpperMax + nHeightCol1Lower

        'fixed text heights
        Select Case nColMax
            Case 1
                ' Unscaled text room is one PIC_GAP_VERT_TEXT per item of the tallest upper column
                ' and of column 1 lower, plus one; 3 + 2 + 1 items give 240.
                nHeightText = (nItemsCol1Upper + nItemsCol1Lower + 1) * PIC_GAP_VERT_TEXT
            Case 2
                nHeightText = (nItemsCol2 + nItemsCol1Lower + 1) * PIC_GAP_VERT_TEXT
            Case 3
                nHeightText = (nItemsCol3 + nItemsCol1Lower + 1) * PIC_GAP_VERT_TEXT
        End Select

        'scale factor
        sSFHeight = CSng((nPicBoxHeight - nHeightText) / (nHeightAll - nHeightText))
        sSFWidth = CSng(nPicWidth / nWidthAll)

        nYTop = 0
        nXShift = 0

        ' The smaller factor wins, capped at 1; when the width factor is chosen the drawing is
        ' centred vertically, when the height factor is chosen it starts at the top. Height 0.6
        ' and width 2 give 0.6 with nYTop 0.
        If sSFHeight >= 1 Then
            If sSFWidth >= 1 Then
                sSF = 1
                nYTop = CInt((nPicBoxHeight - nHeightText - sSF * (nHeightAll - nHeightText)) / 2)
            Else
                sSF = sSFWidth
                nYTop = CInt((nPicBoxHeight - nHeightText - sSF * (nHeightAll - nHeightText)) / 2)
            End If
        Else
            If sSFWidth >= 1 Then
                sSF = sSFHeight
                nYTop = 0
            ElseIf sSFHeight >= sSFWidth Then
                sSF = sSFWidth
                nYTop = CInt((nPicBoxHeight - nHeightText - sSF * (nHeightAll - nHeightText)) / 2)
            Else
                sSF = sSFHeight
                nYTop = 0
            End If
        End If

        ' A fixed 20 pixel top margin is added in every case.
        nYTop = CInt(nYTop + 20.0)

        ' bScaleColOffsets is fixed False, so the per-column deltas are zero and column alignment
        ' comes from the offsets returned at the end.
        bScaleColOffsets = False
        If bScaleColOffsets Then
            nYDelCol1 = CInt(nYDelCol1 * sSF)
            nYDelCol2 = CInt(nYDelCol2 * sSF)
            nYDelCol3 = CInt(nYDelCol3 * sSF)
        Else
            nYDelCol1 = 0
            nYDelCol2 = 0
            nYDelCol3 = 0
        End If

        'column 1 upper positions
        szPartNos = ""
        ' Each next item moves down by the previous picture height in scaled units and one text
        ' gap in pixels, so its drawn y is lDelYNoScale + lDelYScale * sSF.
        szPartNos = Gr5CATypePartCode()
        nDelX = nXCol1
        nDelYScale = 0
        nDelYNoScale = nYTop + nYDelCol1
        MX_DrawStoreSubGraphicsCoords(szPartNos, nDelX, nDelYScale, nDelYNoScale)
        tDim = MX_DrawGetDrgDim(szPartNos)
        nHeightItem = tDim.lHeight

        szPartNos = PartCodeLensTubeForSystem(szSysPartNos)
        nDelYScale = nDelYScale + nHeightItem
        nDelYNoScale = nDelYNoScale + PIC_GAP_VERT_TEXT
        MX_DrawStoreSubGraphicsCoords(szPartNos, nDelX, nDelYScale, nDelYNoScale)
        tDim = MX_DrawGetDrgDim(szPartNos)
        nHeightItem = tDim.lHeight

        If mbDraw_Col1UpperIncBase Then
            szPartNos = Gr1BaseUnit
            nDelYScale = nDelYScale + nHeightItem
            nDelYNoScale = nDelYNoScale + PIC_GAP_VERT_TEXT
            MX_DrawStoreSubGraphicsCoords(szPartNos, nDelX, nDelYScale, nDelYNoScale)
            tDim = MX_DrawGetDrgDim(szPartNos)
            nHeightItem = tDim.lHeight

            If mbDraw_X95MountDA Then
                szPartNos = PartCodeForOrderGr4Misc(OrderGr4Misc.ORDER_MISC_4_X95_MOUNT_DA)
                ' The mount for the direct adapter sits in column 2 at the base unit's height.
                MX_DrawStoreSubGraphicsCoords(szPartNos, nXCol2, nDelYScale, nDelYNoScale)
            End If
        End If

        ' Bottom of the last upper picture in pixels, used at the end to align the columns.
        nYEndCol1 = CInt(nDelYNoScale + nDelYScale * sSF + nHeightItem * sSF)
        nDelYScaleCol1 = nDelYScale
        nDelYNoScaleCol1 = nDelYNoScale
        nHeightItemCol1 = nHeightItem

        'column 2 positions
        If RuleBaseUnitAllowLightChain(Gr1BaseUnit) Then
            ' While bPrevItem is False nothing is placed yet, so the next item starts at the
            ' column top instead of below a previous one, since the source may be absent.
            bPrevItem = False
            nDelX = nXCol2
            enSource = Gr2LightSourceOption
            szSourcePartNos = PartCodeForOrderGr2LightSource(enSource)

            Select Case enSource
                Case OrderGr2LightSourceOptions.ORDER_LSOP_2_XCITE, OrderGr2LightSourceOptions.ORDER_LSOP_1_FIBER_ONLY
                    nDelYScale = 0
                    nDelYNoScale = nYTop + nYDelCol2
                    MX_DrawStoreSubGraphicsCoords(szSourcePartNos, nDelX, nDelYScale, nDelYNoScale)
                    tDim = MX_DrawGetDrgDim(szSourcePartNos)
                    nHeightItem = tDim.lHeight
                    bPrevItem = True
            End Select

            If Gr2ItemsUsed(OrderGr2LightChain.ORDER_LS_2_FIBER_ADAPTER_CHOICE) Then
                szPartNos = Gr2FiberAdapter
                If bPrevItem Then
                    nDelYScale = nDelYScale + nHeightItem
                    nDelYNoScale = nDelYNoScale + PIC_GAP_VERT_TEXT
                Else
                    nDelYScale = 0
                    nDelYNoScale = nYTop + nYDelCol2
                End If
                MX_DrawStoreSubGraphicsCoords(szPartNos, nDelX, nDelYScale, nDelYNoScale)
                tDim = MX_DrawGetDrgDim(szPartNos)
                nHeightItem = tDim.lHeight
                bPrevItem = True
            End If

            If RuleBaseUnitAllowIllumTubeInLightChain(Gr1BaseUnit) Then
                If Gr2ItemsUsed(OrderGr2LightChain.ORDER_LS_3_ILLUM_TUBE) Then
                    szPartNos = PartCodeForOrderGr2LightChain(OrderGr2LightChain.ORDER_LS_3_ILLUM_TUBE)
                    If bPrevItem Then
                        nDelYScale = nDelYScale + nHeightItem
                        nDelYNoScale = nDelYNoScale + PIC_GAP_VERT_TEXT
                    Else
                        nDelYScale = 0
                        nDelYNoScale = nYTop + nYDelCol2
                    End If
                    MX_DrawStoreSubGraphicsCoords(szPartNos, nDelX, nDelYScale, nDelYNoScale)
                    tDim = MX_DrawGetDrgDim(szPartNos)
                    nHeightItem = tDim.lHeight
                End If
            End If

            nYEndCol2 = CInt(nDelYNoScale + nDelYScale * sSF + nHeightItem * sSF)
            nDelYScaleCol2 = nDelYScale
            nDelYNoScaleCol2 = nDelYNoScale
            nHeightItemCol2 = nHeightItem
        End If

        'column 3 positions
        If RuleBaseUnitAllowFilterPair(Gr1BaseUnit) Then
            ' Both filters share one y; filter B differs only in x.
            szPartNos = Gr3FilterA()
            nDelX = nXCol3
            nDelYScale = 0
            nDelYNoScale = nYTop + nYDelCol3
            MX_DrawStoreSubGraphicsCoords(szPartNos, nDelX, nDelYScale, nDelYNoScale)
            tDim = MX_DrawGetDrgDim(szPartNos)
            nHeightItem = tDim.lHeight

            szPartNos = Gr3FilterB()
            nDelX = nXCol3B
            MX_DrawStoreSubGraphicsCoords(szPartNos, nDelX, nDelYScale, nDelYNoScale)

            nYEndCol3 = CInt(nDelYNoScale + nDelYScale * sSF + nHeightItem * sSF)
            nDelYScaleCol3 = nDelYScale
            nDelYNoScaleCol3 = nDelYNoScale
            nHeightItemCol3 = nHeightItem
        End If

        'column 1 lower continues below the tallest upper column
        nDelX = nXCol1
        ' Column 1 lower starts under the last item of the tallest upper column, using that
        ' column's stored y values.
        Select Case nColMax
            Case 1
                nDelYScale = nDelYScaleCol1
                nDelYNoScale = nDelYNoScaleCol1
                nHeightItem = nHeightItemCol1
            Case 2
                nDelYScale = nDelYScaleCol2
                nDelYNoScale = nDelYNoScaleCol2
                nHeightItem = nHeightItemCol2
            Case 3
                nDelYScale = nDelYScaleCol3
                nDelYNoScale = nDelYNoScaleCol3
                nHeightItem = nHeightItemCol3
        End Select

        nDelXLower = nDelX
        If Not mbDraw_Col1UpperIncBase Then
            szPartNos = Gr1BaseUnit
            nDelYScale = nDelYScale + nHeightItem
            nDelYNoScale = nDelYNoScale + PIC_GAP_VERT_TEXT
            MX_DrawStoreSubGraphicsCoords(szPartNos, nDelXLower, nDelYScale, nDelYNoScale)
            tDim = MX_DrawGetDrgDim(szPartNos)
            nHeightItem = tDim.lHeight
        End If

        If RuleBaseUnitAllowGr4DIC(Gr1BaseUnit, szSysPartNos) And Gr4ItemsUsed(OrderGr4Misc.ORDER_MISC_2_DIC) Then
            szPartNos = PartCodeForOrderGr4Misc(OrderGr4Misc.ORDER_MISC_2_DIC)
            nDelYScale = nDelYScale + nHeightItem
            nDelYNoScale = nDelYNoScale + PIC_GAP_VERT_TEXT
            MX_DrawStoreSubGraphicsCoords(szPartNos, nDelX, nDelYScale, nDelYNoScale)
            tDim = MX_DrawGetDrgDim(szPartNos)
            nHeightItem = tDim.lHeight
        End If

        If RuleBaseUnitAllowGr4PiezoUnit(Gr1BaseUnit) And Gr4ItemsUsed(OrderGr4Misc.ORDER_MISC_0_PIEZO) Then
            szPartNos = PartCodeForOrderGr4Misc(OrderGr4Misc.ORDER_MISC_0_PIEZO)
            nDelYScale = nDelYScale + nHeightItem
            nDelYNoScale = nDelYNoScale + PIC_GAP_VERT_TEXT
            MX_DrawStoreSubGraphicsCoords(szPartNos, nDelX, nDelYScale, nDelYNoScale)
            tDim = MX_DrawGetDrgDim(szPartNos)
            nHeightItem = tDim.lHeight
        End If

        szPartNos = PartCodeLensObjForSystem(szSysPartNos)
        nDelYScale = nDelYScale + nHeightItem
        nDelYNoScale = nDelYNoScale + PIC_GAP_VERT_TEXT
        MX_DrawStoreSubGraphicsCoords(szPartNos, nDelX, nDelYScale, nDelYNoScale)
        tDim = MX_DrawGetDrgDim(szPartNos)
        nHeightItem = tDim.lHeight

        If RuleBaseUnitAllowGr4DarkField(Gr1BaseUnit) And Gr4ItemsUsed(OrderGr4Misc.ORDER_MISC_1_DARKFIELD) Then
            szPartNos = PartCodeForOrderGr4Misc(OrderGr4Misc.ORDER_MISC_1_DARKFIELD)
            nDelYScale = nDelYScale + nHeightItem
            nDelYNoScale = nDelYNoScale + PIC_GAP_VERT_TEXT
            MX_DrawStoreSubGraphicsCoords(szPartNos, nDelX, nDelYScale, nDelYNoScale)
            tDim = MX_DrawGetDrgDim(szPartNos)
            nHeightItem = tDim.lHeight
        End If

        ' The carrier sits in column 2 with its bottom level with the last column 1 item: a
        ' previous height of 80 and a carrier of 50 move it down 30 scaled units.
        If mbDraw_X95Carrier Then
            szPartNos = PartCodeForOrderGr4Misc(OrderGr4Misc.ORDER_MISC_3_X95_CARRIER)
            tDim = MX_DrawGetDrgDim(szPartNos)
            nDelYScale = nDelYScale + (nHeightItem - tDim.lHeight)
            MX_DrawStoreSubGraphicsCoords(szPartNos, nXCol2, nDelYScale, nDelYNoScale)
        End If

        'offsets of the columns relative to the tallest one
        Select Case nColMax
            ' Each shorter upper column is shifted down by the difference in end y, so all upper
            ' columns end on one line; column 1 tallest, ending at 400, and column 2 ending at 320
            ' give nOffsetCol2 = 80.
            Case 1
                nOffsetCol1Upper = 0
                nOffsetCol2 = nYEndCol1 - nYEndCol2
                nOffsetCol3 = nYEndCol1 - nYEndCol3
            Case 2
                nOffsetCol1Upper = nYEndCol2 - nYEndCol1
                nOffsetCol2 = 0
                nOffsetCol3 = nYEndCol2 - nYEndCol3
            Case 3
                nOffsetCol1Upper = nYEndCol3 - nYEndCol1
                nOffsetCol2 = nYEndCol3 - nYEndCol2
                nOffsetCol3 = 0
        End Select

    End Sub

    ''' <summary>
    ''' Writes layout offsets into the part's entry; codes without an entry are ignored. Each code
    ''' has one entry, so a code placed twice keeps its last position.
    ''' </summary>
    Private Sub MX_DrawStoreSubGraphicsCoords(ByVal szPartNos As String, ByVal nDelX As Integer, ByVal nDelYScale As Integer, ByVal nDelYNoScale As Integer)

        If mcolDrgDim.Contains(szPartNos) Then
            Dim nIndex As Integer = CInt(mcolDrgDim(szPartNos))
            With mtDrgDims(nIndex)
                .lXOffsetFromCenter = nDelX
                .lDelYScale = nDelYScale
                .lDelYNoScale = nDelYNoScale
            End With
        End If

    End Sub

    ''' <summary>
    ''' Builds the picture table once; later calls return at once. A part needs an entry here to be
    ''' drawn, since MX_DrawGetDrgDim otherwise gives an empty one with no picture.
    ''' </summary>
    Public Sub MagX_SetupDrgDims()

        If mcolDrgDim.Count > 0 Then Exit Sub

        MX_DrawMakeKeyForDrgDim(MAGX_LENS_OBJ_8X)
        MX_DrawMakeKeyForDrgDim(MAGX_LENS_OBJ_5X)
        MX_DrawMakeKeyForDrgDim(MAGX_LENS_OBJ_2X)
        MX_DrawMakeKeyForDrgDim(MAGX_LENS_TUBE_1X)
        MX_DrawMakeKeyForDrgDim(MAGX_LENS_TUBE_1_7X)
        MX_DrawMakeKeyForDrgDim(MAGX_LENS_TUBE_2_25X)
        MX_DrawMakeKeyForDrgDim(MAGX_BASE_UNIT_NO_TURRET_DISCONT)
        MX_DrawMakeKeyForDrgDim(MAGX_BASE_UNIT_TURRET_MAN_DISCONT)
        MX_DrawMakeKeyForDrgDim(MAGX_BASE_UNIT_TURRET_AUTO_DISCONT)
        MX_DrawMakeKeyForDrgDim(MAGX_BASE_UNIT_DIRECT)
        MX_DrawMakeKeyForDrgDim(MAGX_BASE_UNIT_COMPACT)
        MX_DrawMakeKeyForDrgDim(MAGX_BASE_UNIT_COMPACT_AUTOFOCUS)
        MX_DrawMakeKeyForDrgDim(MAGX_BASE_UNIT_COMPACT_FILTER)
        MX_DrawMakeKeyForDrgDim(MAGX_BASE_UNIT_COMPACT_AUTOFOCUS_FILTER)
        MX_DrawMakeKeyForDrgDim(MAGX_LIGHT_SOURCE_DISCONT)
        MX_DrawMakeKeyForDrgDim(MAGX_LIGHT_SOURCE_NONE)
        MX_DrawMakeKeyForDrgDim(MAGX_LIGHT_SOURCE_XCITE)
        MX_DrawMakeKeyForDrgDim(MAGX_LIGHT_FIBER_GUIDE)
        MX_DrawMakeKeyForDrgDim(MAGX_LIGHT_FIBER_ADAPTER_7MM)
        MX_DrawMakeKeyForDrgDim(MAGX_LIGHT_FIBER_ADAPTER_9MM)
        MX_DrawMakeKeyForDrgDim(MAGX_LIGHT_ILLUM_TUBE_ADAPTER)
        MX_DrawMakeKeyForDrgDim(MAGX_FILTER_DUMMY_LONG_DISCONT)
        MX_DrawMakeKeyForDrgDim(MAGX_FILTER_DUMMY_SHORT_DISCONT)
        MX_DrawMakeKeyForDrgDim(MAGX_FILTER_POLARIZ_LONG_DISCONT)
        MX_DrawMakeKeyForDrgDim(MAGX_FILTER_POLARIZ_SHORT_DISCONT)
        MX_DrawMakeKeyForDrgDim(MAGX_FILTER_EMPTY_DISCONT)
        MX_DrawMakeKeyForDrgDim(MAGX_FILTER_POLARIZ)
        MX_DrawMakeKeyForDrgDim(MAGX_FILTER_DUMMY)
        MX_DrawMakeKeyForDrgDim(MAGX_OBJACC_PIEZO)
        MX_DrawMakeKeyForDrgDim(MAGX_OBJACC_DARKFIELD)
        MX_DrawMakeKeyForDrgDim(MAGX_OBJACC_DIC_NO_PIEZO)
        MX_DrawMakeKeyForDrgDim(MAGX_OBJACC_DIC_FOR_PIEZO)
        MX_DrawMakeKeyForDrgDim(MAGX_OBJACC_X95_CARRIER)
        MX_DrawMakeKeyForDrgDim(MAGX_OBJACC_X95_MOUNT_DA)
        MX_DrawMakeKeyForDrgDim(MAGX_CA_M42)
        MX_DrawMakeKeyForDrgDim(MAGX_CA_M72_DALSA656_225x)
        MX_DrawMakeKeyForDrgDim(MAGX_CA_M72_DALSA656_173x)
        MX_DrawMakeKeyForDrgDim(MAGX_CA_M95)
        MX_DrawMakeKeyForDrgDim(MAGX_CA_CMOUNT)
        MX_DrawMakeKeyForDrgDim(MAGX_CA_FMOUNT)
        MX_DrawMakeKeyForDrgDim(MAGX_CA_FMOUNT_173x)
        MX_DrawMakeKeyForDrgDim(MAGX_CA_M58_SVS)
        MX_DrawMakeKeyForDrgDim(MAGX_CA_M58_ISVI)
        MX_DrawMakeKeyForDrgDim(MAGX_CA_FINGERLAKE_225x)
        MX_DrawMakeKeyForDrgDim(MAGX_CA_M72_DALSA12_225x)
        MX_DrawMakeKeyForDrgDim(MAGX_CA_CUSTOM)

    End Sub

    ''' <summary>
    ''' Appends one entry: the index is the count before adding, the array grows to one slot past
    ''' it, and MX_DrawEleGraphicFindSize fills picture and size from the drawing key and reports
    ''' whether it found them. The collection then maps the part code to that index; a repeated code
    ''' would be rejected as a duplicate key.
    ''' </summary>
    Private Sub MX_DrawMakeKeyForDrgDim(ByVal szPartNos As String)

        Dim tDim As DrgDims
        Dim nIndex As Integer
        Dim nUpper As Integer
        Dim objCompPic As Image
        Dim szKey As String = DrawingKey(szPartNos)

        tDim = New DrgDims
        objCompPic = Nothing

        nIndex = mcolDrgDim.Count
        nUpper = nIndex + 1
        ReDim Preserve mtDrgDims(nUpper)

        With mtDrgDims(nIndex)
            .bDefined = SystemConfigDrgs.MX_DrawEleGraphicFindSize(szKey, .objCompPic, .lWidth, .lHeight)
        End With

        mcolDrgDim.Add(nIndex, szPartNos)

    End Sub

    ''' <summary>
    ''' Returns the stored entry, or an empty DrgDims with bDefined False and zero sizes and offsets
    ''' for unknown codes.
    ''' </summary>
    Private Function MX_DrawGetDrgDim(ByVal szPartNos As String) As DrgDims

        If mcolDrgDim.Contains(szPartNos) Then
            Dim nIndex As Integer = CInt(mcolDrgDim(szPartNos))
            Return mtDrgDims(nIndex)
        Else
            Return Nothing
        End If

    End Function

End Module
