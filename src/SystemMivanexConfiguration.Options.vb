' Exposes the options of a configured optical system held in the shared mtSysConfig record and
' turns them into part-number lists for lighting, control units, miscellaneous items and the full
' opto-mechanical print list. Property setters write straight into mtSysConfig; the layout and
' analysis setters also update dependent beam-splitter slots or accessory lists. The part builders
' (SysLightPartsAllGet, SysCtrlPartsAllGet, SysOptoMechPartsGetAll) read these properties at call
' time, so settings must be made before building. The standard light parts list is cached per
' light and only rebuilt by SysLightPartsStandardRefresh. MirrorSurfacesCount walks the same
' accessory lists the print builder uses, counting mirror cubes along a branch's path.
Option Explicit On
Option Strict On


Imports System.Collections.Generic
Imports System.Drawing
Imports System.Windows.Forms
Imports System.IO
Imports System.Drawing.Printing

Partial Module SystemMivanexConfiguration

#Region "GLOBALS"
#End Region

#Region "'CONFIG LAYOUT OPTIONS - defines how branches relate to each other, use Lists OPTM_ACCESS for I/C and they specify intialise incoming mivanex parts spl/cubes"
    Public Property ConfigTypeLayout() As MIVANEX_CONFIG_TYPE_LAYOUT
        Get
            Return mtSysConfig.nConfigTypeLayout
        End Get
        Set(ByVal value As MIVANEX_CONFIG_TYPE_LAYOUT)
            ' The layout is stored before the branch-1 splitter slots are adjusted. The 50/50 cube
            ' is placed in exactly one of the level-2 or level-3 slots, or neither for a single
            ' layout; a layout value not listed below leaves both slots as they were.
            mtSysConfig.nConfigTypeLayout = value
            Select Case value
                Case MIVANEX_CONFIG_TYPE_LAYOUT.OCT1_DUAL_IN_LVL2CT 'prism above - mivanex code
                    mtSysConfig.tBranch(MIVANEX_BRANCH_1).szBeamSplitLvl2CT = OPTM_ACCESSORY_50_50_CUBE
                    mtSysConfig.tBranch(MIVANEX_BRANCH_1).szBeamSplitLvl3ZM = ""   'REMOVE
                Case MIVANEX_CONFIG_TYPE_LAYOUT.OCT2_DUAL_IN_LVL3ZM 'prism below
                    mtSysConfig.tBranch(MIVANEX_BRANCH_1).szBeamSplitLvl2CT = ""   'REMOVE
                    mtSysConfig.tBranch(MIVANEX_BRANCH_1).szBeamSplitLvl3ZM = OPTM_ACCESSORY_50_50_CUBE
                Case MIVANEX_CONFIG_TYPE_LAYOUT.OCT0_SINGLE
                    mtSysConfig.tBranch(MIVANEX_BRANCH_1).szBeamSplitLvl2CT = ""   'REMOVE
                    mtSysConfig.tBranch(MIVANEX_BRANCH_1).szBeamSplitLvl3ZM = ""   'REMOVE
            End Select
        End Set
    End Property

    Public Property ConfigTypeAnalysis() As MIVANEX_CONFIG_TYPE_ANALYSIS
        Get
            Return mtSysConfig.nConfigTypeAnalysis
        End Get
        Set(ByVal value As MIVANEX_CONFIG_TYPE_ANALYSIS)
            mtSysConfig.nConfigTypeAnalysis = value
            ' The level-3 zoom accessory list is rebuilt straight after the new analysis type is
            ' stored, so the refresh sees the new value.
            AccessoriesRefreshListLvl3ZM()  'this was a BIG bug, the I/C needs to be updated before branches 
        End Set
    End Property

    Public Property ConfigTypeLighting() As MIVANEX_CONFIG_TYPE_LIGHTING
        Get
            Return mtSysConfig.nConfigTypeLighting
        End Get
        Set(ByVal value As MIVANEX_CONFIG_TYPE_LIGHTING)
            mtSysConfig.nConfigTypeLighting = value
        End Set
    End Property

    Public Property ConfigTypeZoom(ByVal nBranch As Integer) As MIVANEX_CONFIG_TYPE_ZOOM
        Get
            ' The branch number goes through BranchLvl3 before indexing tBranch, in both get and
            ' set, so the zoom type may be stored on a different tBranch entry than the one the
            ' caller passed.
            Return mtSysConfig.tBranch(BranchLvl3(nBranch)).nConfigTypeZoom
        End Get
        Set(ByVal value As MIVANEX_CONFIG_TYPE_ZOOM)
            mtSysConfig.tBranch(BranchLvl3(nBranch)).nConfigTypeZoom = value
        End Set
    End Property

    Public Property CameraTubeClamp(ByVal nBranch As Integer) As Boolean
        Get
            ' Unlike ConfigTypeZoom, this indexes tBranch directly with the caller's branch
            ' number.
            Return mtSysConfig.tBranch(nBranch).bCameraTubeClamp
        End Get
        Set(ByVal value As Boolean)
            mtSysConfig.tBranch(nBranch).bCameraTubeClamp = value
        End Set
    End Property

#End Region

#Region "'LvlPartNos() - level 5 lower module completely custom so we hard code part nos"

    Public Property MirrorCubeBr2LRCorrection() As Boolean
        Get
            Return mtSysConfig.bMirrorCubeBr2LRCorrect
        End Get
        Set(ByVal value As Boolean)
            mtSysConfig.bMirrorCubeBr2LRCorrect = value
        End Set
    End Property

    Public Property MirrorCubeLvl5Tip() As Boolean
        Get
            ' The stored flag is only reported when the lower lens is a standard objective and
            ' branch 1's level-5 part passes HasLowerLensWDForMirrorCube (the 3.0x or 4.0x lens);
            ' otherwise the getter returns False even if the flag is set.
            If CurrLowerLensType() = SystemMivanex.MIVANEX_SETUP_TYPE_COL_LENS_LOWER.ObjectivesStandard Then
                Dim szPartCode As String = LvlPartNosZ(MIVANEX_BRANCH_1, MIVANEX_LEVEL.LVL5_LOWER_LENS)
                If HasLowerLensWDForMirrorCube(szPartCode) = True Then Return mtSysConfig.bMirrorCubeBrLVL5Tip
            End If
            Return False
        End Get
        Set(ByVal value As Boolean)
            ' The setter stores unconditionally, so a set flag is kept through lens changes and
            ' reappears once a qualifying lens is selected again.
            mtSysConfig.bMirrorCubeBrLVL5Tip = value
        End Set
    End Property

#End Region

#Region "SYSTEM LIGHTING"

    Public Property SysLightFormat(ByVal nLight As MIVANEX_SYS_LIGHT) As MIVANEX_SYS_LIGHT_SOURCE_FORMAT
        Get
            Return mtSysConfig.nSysLightFormat(nLight)
        End Get
        Set(ByVal value As MIVANEX_SYS_LIGHT_SOURCE_FORMAT)
            mtSysConfig.nSysLightFormat(nLight) = value
        End Set
    End Property

    Public Property SysLightCoaxLEDPrism90() As Boolean
        Get
            Return mtSysConfig.bSysLightCoaxLEDPrism90
        End Get
        Set(ByVal value As Boolean)
            mtSysConfig.bSysLightCoaxLEDPrism90 = value
        End Set
    End Property

    Public Property SysLightCoaxFiberPolariser() As Boolean
        Get
            Return mtSysConfig.bSysLightCoaxFiberPolariser
        End Get
        Set(ByVal value As Boolean)
            mtSysConfig.bSysLightCoaxFiberPolariser = value
        End Set
    End Property

    Public Property SysLightFiberSource(ByVal nLight As MIVANEX_SYS_LIGHT) As MIVANEX_SYS_FIBRE_SOURCE
        Get
            ' The stored per-light value is converted back to the fibre source enum on read.
            Return CType(mtSysConfig.nSysLightFibreSource(nLight), MIVANEX_SYS_FIBRE_SOURCE)
        End Get
        Set(ByVal value As MIVANEX_SYS_FIBRE_SOURCE)
            mtSysConfig.nSysLightFibreSource(nLight) = value
        End Set
    End Property

    Public Property SysLightUserSuppliedKit(ByVal nLight As MIVANEX_SYS_LIGHT) As Boolean
        Get
            Return mtSysConfig.bSysLightUserSuppliedKit(nLight)
        End Get
        Set(ByVal value As Boolean)
            mtSysConfig.bSysLightUserSuppliedKit(nLight) = value
        End Set
    End Property

    ''' <summary>
    ''' Lighting type NONE overrides everything. A coaxial light is only active for COAX or
    ''' COAX_AND_RINGLIGHT, and any light other than COAXIAL is treated as the ringlight. Fiber is
    ''' chosen only for HALOGEN_FIBER; every other format maps to LED.
    ''' </summary>
    Public Function SysLightSubset(ByVal nLight As MIVANEX_SYS_LIGHT) As MIVANEX_SYS_LIGHT_SUBSET
        If ConfigTypeLighting = MIVANEX_CONFIG_TYPE_LIGHTING.NONE Then Return MIVANEX_SYS_LIGHT_SUBSET.NONE
        If nLight = MIVANEX_SYS_LIGHT.COAXIAL Then
            Select Case ConfigTypeLighting
                Case MIVANEX_CONFIG_TYPE_LIGHTING.COAX, MIVANEX_CONFIG_TYPE_LIGHTING.COAX_AND_RINGLIGHT
                    If SysLightFormat(nLight) = MIVANEX_SYS_LIGHT_SOURCE_FORMAT.HALOGEN_FIBER Then
                        Return MIVANEX_SYS_LIGHT_SUBSET.COAX_FIBER
                    Else
                        Return MIVANEX_SYS_LIGHT_SUBSET.COAX_LED
                    End If
            End Select
        Else    'lvl4 ringlight 
            Select Case ConfigTypeLighting
                Case MIVANEX_CONFIG_TYPE_LIGHTING.RINGLIGHT, MIVANEX_CONFIG_TYPE_LIGHTING.COAX_AND_RINGLIGHT
                    ' When the lower lens supports an objective ringlight, the objective-fibre
                    ' subset is chosen whatever the source format is.
                    If CurrLowerLensSupportsObjRingLight() = False Then
                        If SysLightFormat(nLight) = MIVANEX_SYS_LIGHT_SOURCE_FORMAT.HALOGEN_FIBER Then
                            Return MIVANEX_SYS_LIGHT_SUBSET.RINGLIGHT_FIBER
                        Else
                            Return MIVANEX_SYS_LIGHT_SUBSET.RINGLIGHT_LED
                        End If
                    Else
                        Return MIVANEX_SYS_LIGHT_SUBSET.RINGLIGHT_FIBER_OBJ
                    End If
            End Select
        End If
        ' Reached when the lighting type does not include this light, e.g. a COAXIAL light with
        ' lighting type RINGLIGHT.
        Return MIVANEX_SYS_LIGHT_SUBSET.NONE
    End Function

    Public Sub SysLightPartsStandardRefresh(ByVal nLight As MIVANEX_SYS_LIGHT)
        ' This is the stored list object itself, which SysLightPartsStandardGet also returns, so
        ' clearing and refilling it here changes what every holder of that reference sees.
        Dim listAllStand As List(Of String) = mtSysConfig.tListSysLightPartsStandard(nLight)
        listAllStand.Clear()
        ' For subset NONE the list is left empty; each other subset fills it with a fixed set of
        ' parts in a fixed order.
        Select Case SysLightSubset(nLight)
            Case MIVANEX_SYS_LIGHT_SUBSET.NONE
                Exit Sub
            Case MIVANEX_SYS_LIGHT_SUBSET.COAX_FIBER
                listAllStand.Add(MIVANEX_LIGHT_COAX_HALO_LAMPHOUSE)
                listAllStand.Add(MIVANEX_LIGHT_COAX_HALO_FIBER_ADAPTER)
                listAllStand.Add(MIVANEX_LIGHT_COAX_HALO_FIBER)
            Case MIVANEX_SYS_LIGHT_SUBSET.COAX_LED
                listAllStand.Add(MIVANEX_LIGHT_COAX_LED)

            Case MIVANEX_SYS_LIGHT_SUBSET.RINGLIGHT_FIBER
                listAllStand.Add(MIVANEX_LIGHT_OBLIQ_RING_HALO_FIBER_ADAPTER)
                listAllStand.Add(MIVANEX_LIGHT_OBLIQ_RING_HALO_FIBER)
            Case MIVANEX_SYS_LIGHT_SUBSET.RINGLIGHT_LED
                listAllStand.Add(MIVANEX_LIGHT_OBLIQ_RING_LED_ADAPTER)
                listAllStand.Add(MIVANEX_LIGHT_OBLIQ_RING_LED)
            Case MIVANEX_SYS_LIGHT_SUBSET.RINGLIGHT_FIBER_OBJ
                listAllStand.Add(MIVANEX_LIGHT_OBLIQ_RING_HALO_FIBER_OBJ)
        End Select
    End Sub

    Public Function SysLightPartsStandardGet(ByVal nLight As MIVANEX_SYS_LIGHT) As List(Of String)
        ' Returns the cached list without recomputing it, so it reflects the lighting settings as
        ' of the last SysLightPartsStandardRefresh for this light.
        Return mtSysConfig.tListSysLightPartsStandard(nLight)
    End Function

    Public Function SysLightPartsAllGet(ByVal nLight As MIVANEX_SYS_LIGHT) As List(Of String)
        ' A new list is built so the inserts and adds below never alter the cached standard list.
        Dim tList As New List(Of String)
        tList.AddRange(SysLightPartsStandardGet(nLight))
        Select Case SysLightSubset(nLight)
            Case MIVANEX_SYS_LIGHT_SUBSET.COAX_FIBER
                ' Optional extras are inserted at index 0, ahead of the standard parts; e.g. coax
                ' fiber with polariser gives polariser, lamphouse, fiber adapter, fiber.
                If SysLightCoaxFiberPolariser = True Then tList.Insert(0, MIVANEX_LIGHT_COAX_HALO_POLARISER)
            Case MIVANEX_SYS_LIGHT_SUBSET.COAX_LED
                If SysLightCoaxLEDPrism90 = True Then tList.Insert(0, MIVANEX_LIGHT_COAX_LED_90deg)
        End Select
        Select Case SysLightSubset(nLight)
            Case MIVANEX_SYS_LIGHT_SUBSET.COAX_FIBER, MIVANEX_SYS_LIGHT_SUBSET.RINGLIGHT_FIBER, MIVANEX_SYS_LIGHT_SUBSET.RINGLIGHT_FIBER_OBJ
                ' Every fiber subset gets a light source appended last; any fibre source value
                ' other than the two halogen voltages selects the LED fibre source.
                Select Case SysLightFiberSource(nLight)
                    Case MIVANEX_SYS_FIBRE_SOURCE.HALOV220
                        tList.Add(MIVANEX_LIGHT_FIBRE_HALO_SOURCE_220V)
                    Case MIVANEX_SYS_FIBRE_SOURCE.HALOV110
                        tList.Add(MIVANEX_LIGHT_FIBRE_HALO_SOURCE_110V)
                    Case Else
                        tList.Add(MIVANEX_LIGHT_FIBRE_LED_SOURCE)
                End Select
        End Select

        Return tList
    End Function
#End Region

#Region "Miscellaneous"

    Public Function SysMiscPartsAllGet() As List(Of String)
        Dim tList As New List(Of String)
        If HasSysGotMisc() = True Then
            ' The X95 stand is the only miscellaneous part, and it is added only when
            ' HasSysGotMisc is true and the stand option is set.
            If SysMiscX95Stand = True Then tList.Insert(0, MIVANEX_STAND_X95)
        End If
        Return tList
    End Function

    Public Property TunableLensFocusModule() As Boolean
        Get
            Return mtSysConfig.bTunableLensFocusModule
        End Get
        Set(ByVal value As Boolean)
            mtSysConfig.bTunableLensFocusModule = value
        End Set
    End Property

    Public Property SysCtrlUnit() As MIVANEX_SYS_CTRL_UNIT
        Get
            Return mtSysConfig.nSysCtrlUnit
        End Get
        Set(ByVal value As MIVANEX_SYS_CTRL_UNIT)
            mtSysConfig.nSysCtrlUnit = value
        End Set
    End Property
    Public Property SysCtrlPowerCoord() As MIVANEX_SYS_CTRL_CORD
        Get
            Return mtSysConfig.nSysCtrlPowerCoord
        End Get
        Set(ByVal value As MIVANEX_SYS_CTRL_CORD)
            mtSysConfig.nSysCtrlPowerCoord = value
        End Set
    End Property
    Public Property SysMiscX95Stand() As Boolean
        Get
            Return mtSysConfig.bSysMisc95Stand
        End Get
        Set(ByVal value As Boolean)
            mtSysConfig.bSysMisc95Stand = value
        End Set
    End Property

    ''' <summary>
    ''' The two lists are appended to and never cleared, so the caller supplies them.
    ''' bHasSysCtrlFocus is only assigned when at least one control unit is needed; with zero units
    ''' it keeps the caller's value.
    ''' </summary>
    Public Sub SysCtrlPartsAllGet(ByRef tListParts As List(Of String), ByRef tListPartsAdapter As List(Of String), ByRef bHasSysCtrlFocus As Boolean, ByRef nCtrlUnits As Integer)
        nCtrlUnits = SysCtrlUnitsNos()
        If nCtrlUnits > 0 Then
            bHasSysCtrlFocus = HasSysGotCtrlFocus()
            If bHasSysCtrlFocus = True Then tListPartsAdapter.Add(MIVANEX_CONTROL_FOCUS_ADAPTER_BOARD)
            ' The power unit adds the power part followed by the power cord part for the chosen
            ' region. OEM adds only the OEM board, and any other unit value adds no unit parts.
            Select Case SysCtrlUnit
                Case MIVANEX_SYS_CTRL_UNIT.INC_POWER
                    tListParts.Add(MIVANEX_CONTROL_POWER)
                    tListParts.Add(SysCtrlPowerCoordPart(SysCtrlPowerCoord))
                Case MIVANEX_SYS_CTRL_UNIT.OEM
                    tListParts.Add(MIVANEX_CONTROL_OEM_BOARD)
            End Select
        End If
    End Sub

    Public Function SysCtrlUnitsNos() As Integer
        ' Boards are the stepper zoom count plus one if focus control is present; e.g. two zoom
        ' boards and focus make 3, which needs 2 control units.
        Dim nBoards As Integer = SysCtrlStepperZoomNos()
        If HasSysGotCtrlFocus() = True Then nBoards += 1
        Select Case nBoards          'CsTAR102
            Case 0
                Return 0
            Case 1, 2 'zoom only 2 axis
                Return 1
            Case 3
                Return 2
        End Select
        ' Any board count outside 0 to 3 also gives 0 units.
        Return 0
    End Function

    Private Function SysCtrlPowerCoordPart(ByVal nCoordType As MIVANEX_SYS_CTRL_CORD) As String
        Select Case nCoordType
            Case MIVANEX_SYS_CTRL_CORD.USA
                Return MIVANEX_CONTROL_CORD_USA
            Case MIVANEX_SYS_CTRL_CORD.UK
                Return MIVANEX_CONTROL_CORD_UK
            ' Any cord type other than USA or UK, including an unexpected value, yields the EU
            ' cord.
            Case Else 'MIVANEX_SYS_CTRL_CORD.EU
                Return MIVANEX_CONTROL_CORD_EU
        End Select
    End Function


#End Region

#Region "OPT/MECH DATA -SYSTEM ALL PARTS FOR PRINTING "

    '''' <summary>
    '''' Gets strings and structures.  
    '''' </summary>
    '''' <remarks>
    '''' Calc from the current system, builds and holds a list of relevent MIVANEX part numbers for all parts for all levels.
    '''' </remarks>
    Public Function SysOptoMechPartsGetAll(ByVal nBranch As Integer) As List(Of PrintData.MivanexPartPrint)
        ' Rows are added in print order: the branch parts for the current layout first, then the
        ' shared lower parts taken from branch 1. OPTM_PRINT_EMPTY rows separate the branch
        ' blocks.
        Dim tList As New List(Of PrintData.MivanexPartPrint)

        Dim szBrName As String = ""

        Select Case ConfigTypeLayout
            Case MIVANEX_CONFIG_TYPE_LAYOUT.OCT0_SINGLE     'single layout 
                ' In the single layout the name "Single" also labels the lower module and
                ' objective rows added after the Select.
                szBrName = "Single"
                tList.Add(New PrintData.MivanexPartPrint(LvlPartNosZ(MIVANEX_BRANCH_1, MIVANEX_LEVEL.LVL1_CAMERA_ADAPTER), szBrName, "Camera Adapter"))
                tList.Add(New PrintData.MivanexPartPrint(LvlPartNosZ(MIVANEX_BRANCH_1, MIVANEX_LEVEL.LVL2_CAMERA_TUBE), szBrName, "Camera Tube"))
                If CameraTubeClamp(MIVANEX_BRANCH_1) = True Then tList.Add(New PrintData.MivanexPartPrint(OPTM_GR2_CAMTUBE_CLAMP))
                SysOptoMechPartsGetAccess(AccessoryList(MIVANEX_BRANCH_1, MIVANEX_ACCESS_LIST.LVL2CT_SPL_ABOVE), tList)
                tList.Add(New PrintData.MivanexPartPrint(LvlPartNosZ(MIVANEX_BRANCH_1, MIVANEX_LEVEL.LVL3_ZOOM_MODULE), szBrName, "Zoom"))   'NO SPL/CUBE
                SysOptoMechPartsGetAccess(AccessoryList(MIVANEX_BRANCH_1, MIVANEX_ACCESS_LIST.LVL3ZM_SPL_ABOVE), tList)

            Case MIVANEX_CONFIG_TYPE_LAYOUT.OCT1_DUAL_IN_LVL2CT     'dualBranch layout above 
                tList.Add(New PrintData.MivanexPartPrint(LvlPartNosZ(MIVANEX_BRANCH_1, MIVANEX_LEVEL.LVL1_CAMERA_ADAPTER), "Branch 1", "Camera Adapter"))
                tList.Add(New PrintData.MivanexPartPrint(LvlPartNosZ(MIVANEX_BRANCH_1, MIVANEX_LEVEL.LVL2_CAMERA_TUBE), "Branch 1", "Camera Tube"))
                If CameraTubeClamp(MIVANEX_BRANCH_1) = True Then tList.Add(New PrintData.MivanexPartPrint(OPTM_GR2_CAMTUBE_CLAMP))
                SysOptoMechPartsGetAccess(AccessoryList(MIVANEX_BRANCH_1, MIVANEX_ACCESS_LIST.LVL2CT_SPL_ABOVE), tList)
                ' In the dual layouts each branch gets its own block, from camera adapter down,
                ' and the 50/50 path splitter row closes the branch section.
                tList.Add(New PrintData.MivanexPartPrint(OPTM_PRINT_EMPTY))
                tList.Add(New PrintData.MivanexPartPrint(LvlPartNosZ(MIVANEX_BRANCH_2, MIVANEX_LEVEL.LVL1_CAMERA_ADAPTER), "Branch 2", "Camera Adapter"))
                tList.Add(New PrintData.MivanexPartPrint(LvlPartNosZ(MIVANEX_BRANCH_2, MIVANEX_LEVEL.LVL2_CAMERA_TUBE), "Branch 2", "Camera Tube"))
                If CameraTubeClamp(MIVANEX_BRANCH_2) = True Then tList.Add(New PrintData.MivanexPartPrint(OPTM_GR2_CAMTUBE_CLAMP))
                SysOptoMechPartsGetAccess(AccessoryList(MIVANEX_BRANCH_2, MIVANEX_ACCESS_LIST.LVL2CT_SPL_ABOVE), tList)
                If MirrorCubeBr2LRCorrection = True Then tList.Add(New PrintData.MivanexPartPrint(OPTM_ACCESSORY_MIRROR_CUBE, "Branch 2", ""))
                tList.Add(New PrintData.MivanexPartPrint(OPTM_PRINT_EMPTY))
                tList.Add(New PrintData.MivanexPartPrint(OPTM_ACCESSORY_50_50_CUBE, "Path splitter", ""))
                ' Only the splitter's below-list and the zoom rows that follow, plus the lower
                ' rows after the Select, carry the "Main stem" name.
                szBrName = "Main stem"
                SysOptoMechPartsGetAccess(AccessoryList(MIVANEX_BRANCH_1, MIVANEX_ACCESS_LIST.LVL2CT_SPL_BELOW), tList)
                tList.Add(New PrintData.MivanexPartPrint(LvlPartNosZ(MIVANEX_BRANCH_1, MIVANEX_LEVEL.LVL3_ZOOM_MODULE), szBrName, "Zoom"))
                SysOptoMechPartsGetAccess(AccessoryList(MIVANEX_BRANCH_1, MIVANEX_ACCESS_LIST.LVL3ZM_SPL_ABOVE), tList)

            Case MIVANEX_CONFIG_TYPE_LAYOUT.OCT2_DUAL_IN_LVL3ZM     '2=dualBranch layout below 
                tList.Add(New PrintData.MivanexPartPrint(LvlPartNosZ(MIVANEX_BRANCH_1, MIVANEX_LEVEL.LVL1_CAMERA_ADAPTER), "Branch 1", "Camera Adapter"))
                tList.Add(New PrintData.MivanexPartPrint(LvlPartNosZ(MIVANEX_BRANCH_1, MIVANEX_LEVEL.LVL2_CAMERA_TUBE), "Branch 1", "Camera Tube"))
                If CameraTubeClamp(MIVANEX_BRANCH_1) = True Then tList.Add(New PrintData.MivanexPartPrint(OPTM_GR2_CAMTUBE_CLAMP))
                SysOptoMechPartsGetAccess(AccessoryList(MIVANEX_BRANCH_1, MIVANEX_ACCESS_LIST.LVL2CT_SPL_ABOVE), tList)
                tList.Add(New PrintData.MivanexPartPrint(LvlPartNosZ(MIVANEX_BRANCH_1, MIVANEX_LEVEL.LVL3_ZOOM_MODULE), "Branch 1", "Zoom"))
                SysOptoMechPartsGetAccess(AccessoryList(MIVANEX_BRANCH_1, MIVANEX_ACCESS_LIST.LVL3ZM_SPL_ABOVE), tList)
                tList.Add(New PrintData.MivanexPartPrint(OPTM_PRINT_EMPTY))
                tList.Add(New PrintData.MivanexPartPrint(LvlPartNosZ(MIVANEX_BRANCH_2, MIVANEX_LEVEL.LVL1_CAMERA_ADAPTER), "Branch 2", "Camera Adapter"))
                tList.Add(New PrintData.MivanexPartPrint(LvlPartNosZ(MIVANEX_BRANCH_2, MIVANEX_LEVEL.LVL2_CAMERA_TUBE), "Branch 2", "Camera Tube"))
                If CameraTubeClamp(MIVANEX_BRANCH_2) = True Then tList.Add(New PrintData.MivanexPartPrint(OPTM_GR2_CAMTUBE_CLAMP))
                SysOptoMechPartsGetAccess(AccessoryList(MIVANEX_BRANCH_2, MIVANEX_ACCESS_LIST.LVL2CT_SPL_ABOVE), tList)
                tList.Add(New PrintData.MivanexPartPrint(LvlPartNosZ(MIVANEX_BRANCH_2, MIVANEX_LEVEL.LVL3_ZOOM_MODULE), "Branch 2", "Zoom"))
                SysOptoMechPartsGetAccess(AccessoryList(MIVANEX_BRANCH_2, MIVANEX_ACCESS_LIST.LVL3ZM_SPL_ABOVE), tList)
                If MirrorCubeBr2LRCorrection = True Then tList.Add(New PrintData.MivanexPartPrint(OPTM_ACCESSORY_MIRROR_CUBE, "", ""))
                tList.Add(New PrintData.MivanexPartPrint(OPTM_PRINT_EMPTY))
                tList.Add(New PrintData.MivanexPartPrint(OPTM_ACCESSORY_50_50_CUBE, "Path splitter", ""))
                ' In this layout the splitter sits in level 3, so the accessories below it come
                ' from the level-3 below-list rather than the level-2 one.
                SysOptoMechPartsGetAccess(AccessoryList(MIVANEX_BRANCH_1, MIVANEX_ACCESS_LIST.LVL3ZM_SPL_BELOW), tList)
                szBrName = "main stem"

        End Select

        ' The remaining rows are the lower stack common to all layouts, always read from branch 1:
        ' optional tunable focus module and fluorescence holder, lower module and its accessories,
        ' lens adapter for microscope objectives, objective, and the mirror cube adapter and cube
        ' pair when the level-5 tip applies.
        If HasSysGotTunableLensFocusModule() = True Then tList.Add(New PrintData.MivanexPartPrint(OPTM_GR4_LFMOD_TUNABLE_LENS_FOCUS_MOD, "", "")) 'force even though it is not in print list directly will add to doc
        If ConfigTypeAnalysis = MIVANEX_CONFIG_TYPE_ANALYSIS.FLUORESCENSE Then tList.Add(New PrintData.MivanexPartPrint(OPTM_GR4_LFMOD_FLUOR_HOLDER_LOWER))
        tList.Add(New PrintData.MivanexPartPrint(LvlPartNosZ(MIVANEX_BRANCH_1, MIVANEX_LEVEL.LVL4_LOWER_MODULE), szBrName, "Lower Function"))
        SysOptoMechPartsGetAccess(AccessoryList(MIVANEX_BRANCH_1, MIVANEX_ACCESS_LIST.LVL4LW), tList)
        If CurrLowerLensType() = SystemMivanex.MIVANEX_SETUP_TYPE_COL_LENS_LOWER.ObjectivesMicroscope Then tList.Add(New PrintData.MivanexPartPrint(OPTM_GR5_LENS_ADAPTER))
        tList.Add(New PrintData.MivanexPartPrint(LvlPartNosZ(MIVANEX_BRANCH_1, MIVANEX_LEVEL.LVL5_LOWER_LENS), szBrName, "Objective"))
        If MirrorCubeLvl5Tip = True Then
            tList.Add(New PrintData.MivanexPartPrint(OPTM_ACCESSORY_MIRROR_CUBE_ADAPTER))
            tList.Add(New PrintData.MivanexPartPrint(OPTM_ACCESSORY_MIRROR_CUBE))
        End If

        Return tList
    End Function

    Private Sub SysOptoMechPartsGetAccess(ByVal tListOfAccess As List(Of MivanexAccessory), ByRef tListToAdd As List(Of PrintData.MivanexPartPrint))
        ' Each accessory becomes one print row holding only its part code, appended in list order.
        Dim nCount As Integer = tListOfAccess.Count
        For i As Integer = 0 To nCount - 1
            Dim szCode As String = tListOfAccess(i).szPartCode
            tListToAdd.Add(New PrintData.MivanexPartPrint(szCode))
        Next i
    End Sub

    Public Function MirrorSurfacesCount(ByVal nBranch As Integer) As Integer
        ' Surfaces are summed along the light path from the objective up to the requested branch;
        ' the lower level-4 list and the level-5 tip always come from branch 1.
        Dim nCount As Integer = 0
        If MirrorCubeLvl5Tip = True Then nCount += 1
        nCount += MirrorCubesInAccessoryList(MIVANEX_BRANCH_1, MIVANEX_ACCESS_LIST.LVL4LW, nCount)
        If ConfigTypeLayout = MIVANEX_CONFIG_TYPE_LAYOUT.OCT2_DUAL_IN_LVL3ZM Then
            ' The level-3 below-list is only on the path when the splitter sits in level 3.
            nCount += MirrorCubesInAccessoryList(MIVANEX_BRANCH_1, MIVANEX_ACCESS_LIST.LVL3ZM_SPL_BELOW, nCount)
        End If
        ' For branch 2 in the single layout the level-3 and level-2 above-lists are skipped, since
        ' that layout has only branch 1.
        If nBranch = MIVANEX_BRANCH_1 Or ConfigTypeLayout <> MIVANEX_CONFIG_TYPE_LAYOUT.OCT0_SINGLE Then
            nCount += MirrorCubesInAccessoryList(BranchLvl3(nBranch), MIVANEX_ACCESS_LIST.LVL3ZM_SPL_ABOVE, nCount)
        End If
        If ConfigTypeLayout = MIVANEX_CONFIG_TYPE_LAYOUT.OCT1_DUAL_IN_LVL2CT Then
            nCount += MirrorCubesInAccessoryList(MIVANEX_BRANCH_1, MIVANEX_ACCESS_LIST.LVL2CT_SPL_BELOW, nCount)
        End If
        If nBranch = MIVANEX_BRANCH_1 Or ConfigTypeLayout <> MIVANEX_CONFIG_TYPE_LAYOUT.OCT0_SINGLE Then
            nCount += MirrorCubesInAccessoryList(nBranch, MIVANEX_ACCESS_LIST.LVL2CT_SPL_ABOVE, nCount)
        End If
        ' In a dual layout branch 2 always gets one extra surface, plus one more for the
        ' left/right correction cube; e.g. no cubes in any list, no tip, correction on, gives 2
        ' for branch 2 and 0 for branch 1.
        If ConfigTypeLayout <> MIVANEX_CONFIG_TYPE_LAYOUT.OCT0_SINGLE Then
            If nBranch = MIVANEX_BRANCH_2 Then
                nCount += 1
                If MirrorCubeBr2LRCorrection = True Then nCount += 1
            End If
        End If
        Return nCount
    End Function

    Private Function MirrorCubesInAccessoryList(ByVal nBranch As Integer, ByVal nLevel As MIVANEX_ACCESS_LIST, ByVal nCubes As Integer) As Integer
        Dim tList As List(Of MivanexAccessory) = AccessoryList(nBranch, nLevel)
        Dim nCount As Integer = tList.Count
        ' An empty accessory list contributes nothing.
        If nCount = 0 Then Return 0
        ' The result is the number of entries in this one list whose part code equals the mirror
        ' cube code; the caller adds it to its running total.
        nCubes = 0
        nCount -= 1
        For i As Integer = 0 To nCount
            Dim tAcce As SystemMivanexConfiguration.MivanexAccessory = tList(i)
            If tAcce.szPartCode = OPTM_ACCESSORY_MIRROR_CUBE Then
                nCubes += 1
            End If
        Next i
        Return nCubes
    End Function

#End Region

#Region "LOWER MODULES ACCESSORIES FOR LVL5"

    Public Function CurrLowerLensType() As SystemMivanex.MIVANEX_SETUP_TYPE_COL_LENS_LOWER
        ' Returns the lower lens type held in module field mnSelSysLLType.
        Return mnSelSysLLType
    End Function

    Private Function CurrLowerLensSupportsObjRingLight() As Boolean
        ' Microscope objectives always support the objective ringlight; otherwise only branch 1's
        ' 4.0x lower lens does.
        If CurrLowerLensType() = SystemMivanex.MIVANEX_SETUP_TYPE_COL_LENS_LOWER.ObjectivesMicroscope Then Return True
        Dim szPartCode As String = LvlPartNosZ(MIVANEX_BRANCH_1, MIVANEX_LEVEL.LVL5_LOWER_LENS)
        Select Case szPartCode
            Case OPTM_GR5_LENS_4_0x
                Return True
        End Select
        Return False
    End Function

    Public Function HasLowerLensWDForMirrorCube(ByVal szPartCodeLowerLens As String) As Boolean
        ' The listed lens codes fall out of the Select to the Return True below; any other code,
        ' including an empty one, returns False.
        Select Case szPartCodeLowerLens
            Case OPTM_GR5_LENS_3_0x, OPTM_GR5_LENS_4_0x 'ie both have mirror cube WD
            Case Else
                Return False
        End Select
        Return True
    End Function

#End Region

End Module
