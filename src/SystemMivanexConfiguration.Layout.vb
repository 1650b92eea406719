' Lays out the optical train of a configured system as a chain of draw items in a y-up use space,
' then works out the scales and offsets that fit that chain into a drawing window.
' MX_Model1SetupBr walks one branch from the lower lens to the camera adapter, calling the PartAdd
' helpers in stacking order. Each helper starts its part where the previous one ended, carrying
' the reference point, direction and first-item flag along by reference. Each helper also widens
' the shared DrawMinMax bounds, up/down counts and cumulative lengths. Parts added through
' MX_Model1Setup_PartAddAsMirrorCube can turn the direction of travel, while all others keep it.
' MX_Model2Scale reads the per-branch bounds and item lists held in module fields, so those must
' already hold setup results.
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System
Imports System.Collections.Generic

Partial Module SystemMivanexConfiguration
#Region "MivaNex Configuration Constants"
    'Optics module
    'Accessories
#End Region

#Region "Config Interpreter - Type Values"
#End Region
#Region "Misc"
#End Region

#Region "Draw Vars"
    ''' <summary>
    ''' Horizontal gap, in use-space units, left before a part when travelling left or right;
    ''' vertical travel uses DRAW_ITEM_Y_OFFSET instead.
    ''' </summary>
    Private Const DRAW_ITEM_X_OFFSET As Integer = 25
    ''' <summary>
    ''' Short alias for the clockwise handedness, used where a turn is always clockwise, such as the
    ''' tip mirror cube and the branch 2 splitter.
    ''' </summary>
    Private Const CLOCKWISE As MIVANEX_ACCESS_HANDEDNESS = MIVANEX_ACCESS_HANDEDNESS.CLOCKWISE
#End Region

#Region "Draw Top Level"
#End Region

#Region "Draw light control"
    ''' <summary>
    ''' Outlines rect as an upright part with no handedness or mirroring, passing White as the
    ''' colour argument, then writes szText inside it with the given horizontal alignment and near
    ''' vertical alignment. The box is drawn first so the text lands on top of it.
    ''' </summary>
    Private Sub MX_SysTextDrawLightCtrl(objGraphicsPartsDrg As Graphics, objBrush As Brush, objFont As Font, objPen As Pen, rect As Rectangle, nOffset As Integer, szText As String, nAlign As StringAlignment)

        MX_Model4Draw_Rect(objGraphicsPartsDrg, objPen, rect, "", DrawDirection.DD0_UP, MIVANEX_ACCESS_HANDEDNESS.NONE, True, _
                           DrawMirrorDirn.DMD0_NONE, False, Color.White)
        Call SystemConfigDrgs.MX_DrawText(szText, objGraphicsPartsDrg, objFont, objBrush, rect, nAlign, StringAlignment.Near)

    End Sub

#End Region

#Region "Draw Setup General"
    ''' <summary>
    ''' Returns the X extent as min and max separated by a tab, so a range of -40 to 120 gives
    ''' "-40", a tab, then "120".
    ''' </summary>
    Private Function temp_MM(tDraw As DrawMinMax) As String
        temp_MM = CStr(tDraw.nDrawXMin) & vbTab & CStr(tDraw.nDrawXMax)
    End Function

    ''' <summary>
    ''' Builds the ordered draw items for one branch, 0 or 1, from the lower lens at the base up to
    ''' the camera adapter, clearing the list first. The reference point starts at the origin
    ''' travelling up, and each call below moves the point, direction and bFirstItem on, so the call
    ''' order here is the physical stacking order. tDrawMinMax is not reset here, so its bounds and
    ''' counts build on whatever the caller passed in.
    ''' </summary>
    Private Sub MX_Model1SetupBr(nBranch As Integer, ByRef tListDrawItems As List(Of DrawItem), ByRef tDrawMinMax As DrawMinMax)
        Dim nLevel As MIVANEX_LEVEL
        Dim tDirectionNext As DrawDirection
        Dim tDimensions As Drawing.Point
        Dim nBranchLvl3 As Integer
        Dim bShowPart As Boolean
        Dim lLensTypeIdx As Integer
        Dim bFirstItem As Boolean
        Dim listAccess As List(Of MivanexAccessory)

        'Init vars
        tListDrawItems.Clear()
        tDimensions = New Drawing.Point(0, 0)
        ' Colours are reset on every call; COLOUR_BR1 is then overwritten below according to the
        ' branch.
        COLOUR_BR1 = Color.FromArgb(255, 224, 224, 255)
        COLOUR_BR2 = Color.FromArgb(255, 255, 255, 140)
        COLOUR_SPLIT = Color.FromArgb(255, 255, 168, 168)
        tDirectionNext = Valtelix.DrawDirection.DD0_UP
        ' Lengths accumulate into the below-splitter total until a 50/50 cube is added, see
        ' MX_Model1Setup_PartAddCumlLen.
        tDrawMinMax.tDrawLengths.bBelowSplitter = True
        '-------------------------
        ' Main setup loop
        '-------------------------
        If nBranch = 0 Then
            'Branch 1 - always show
            bShowPart = True
            COLOUR_BR1 = Color.FromArgb(255, 224, 224, 255)
            bFirstItem = True
            lLensTypeIdx = 1
        Else
            ' On branch 1 the shared lower parts are still laid out, so its geometry lines up with
            ' branch 0, but they are added hidden; showing is switched on only once the dual
            ' layout's splitter has been added.
            bShowPart = False
            COLOUR_BR1 = Color.FromArgb(255, 255, 255, 192)
            'Branch 2 - always show Objectives Microscope Lower Lens, From the Accessory list for level 3 zoom module
            '   labelled 'LVL3ZM_SPL_BELOW' show CCD Observation Lower Lens
            '   not show either, if the layout is dual
            Select Case ConfigTypeLayout
                Case MIVANEX_CONFIG_TYPE_LAYOUT.OCT0_SINGLE
                    ' With bFirstItem False even the first upward part takes the usual Y gap
                    ' instead of starting exactly at the origin.
                    bFirstItem = False
                    lLensTypeIdx = 1
                Case MIVANEX_CONFIG_TYPE_LAYOUT.OCT1_DUAL_IN_LVL2CT
                    bFirstItem = True
                    lLensTypeIdx = 1
                Case MIVANEX_CONFIG_TYPE_LAYOUT.OCT2_DUAL_IN_LVL3ZM
                    bFirstItem = True
                    lLensTypeIdx = 0
            End Select
        End If

        '---------------
        'LVL5_LOWER_LENS
        '---------------
        nLevel = MIVANEX_LEVEL.LVL5_LOWER_LENS
        'Lens
        If MirrorCubeLvl5Tip Then
            ' With a mirror cube at the tip the branch starts travelling left, and the start point
            ' is raised by the cube's half height when that value is positive, before the cube
            ' turns the path.
            tDirectionNext = Valtelix.DrawDirection.DD3_LEFT
            With MX_DrawGetDrgDim(OPTM_ACCESSORY_MIRROR_CUBE)
                If .lHalfHeight > 0 Then
                    tDimensions.Y = .lHalfHeight
                End If
            End With

            'Mirror Cube
            Call MX_Model1Setup_PartAddAsMirrorCube(nBranch, tListDrawItems, OPTM_ACCESSORY_MIRROR_CUBE, tDirectionNext, CLOCKWISE, tDimensions, tDrawMinMax, bShowPart, bFirstItem, COLOUR_BR1)
            'Mirror Cube Adapter (M52 x M52) 35-07-02-000
            Call MX_Model1Setup_PartAdd(nBranch, tListDrawItems, OPTM_ACCESSORY_MIRROR_CUBE_ADAPTER, "", tDirectionNext, tDimensions, tDrawMinMax, bShowPart, bFirstItem, COLOUR_BR1)

        End If
        ' The lower lens always follows any tip cubes; column 0 of LvlPartNosZ is used whatever
        ' the branch, so both branches stack the same lower parts.
        Call MX_Model1Setup_PartAdd(nBranch, tListDrawItems, LvlPartNosZ(0, nLevel), EnumDescMivanexLevel(nLevel), tDirectionNext, tDimensions, tDrawMinMax, bShowPart, bFirstItem, COLOUR_BR1)
        If CurrLowerLensType() = MIVANEX_SETUP_TYPE_COL_LENS_LOWER.ObjectivesMicroscope Then
            'Lens Adapter for Objective lens
            Call MX_Model1Setup_PartAdd(nBranch, tListDrawItems, OPTM_GR5_LENS_ADAPTER, "", tDirectionNext, tDimensions, tDrawMinMax, bShowPart, bFirstItem, COLOUR_BR1)
        End If
        '---------------
        'LVL4_LOWER_MODULE
        '---------------
        'alL4LW accessories
        listAccess = AccessoryList(0, MIVANEX_ACCESS_LIST.LVL4LW)
        ' Lower-module accessories come after the lens and its adapter and before the module
        ' itself; MX_Model1Setup_PartAddAccessories adds them last entry first.
        Call MX_Model1Setup_PartAddAccessories(0, tListDrawItems, listAccess, tDirectionNext, tDimensions, tDrawMinMax, bShowPart, bFirstItem, COLOUR_BR1)
        'Module
        nLevel = MIVANEX_LEVEL.LVL4_LOWER_MODULE
        Call MX_Model1Setup_PartAdd(nBranch, tListDrawItems, LvlPartNosZ(0, nLevel), EnumDescMivanexLevel(nLevel), tDirectionNext, tDimensions, tDrawMinMax, bShowPart, bFirstItem, COLOUR_BR1)
        ' OPTM_GR4_LFMOD_FLUOR_HOLDER_LOWER
        If ConfigTypeAnalysis = MIVANEX_CONFIG_TYPE_ANALYSIS.FLUORESCENSE Then
            ' The fluorescence holder stacks directly above the lower module and reuses the
            ' module's level description.
            Call MX_Model1Setup_PartAdd(nBranch, tListDrawItems, OPTM_GR4_LFMOD_FLUOR_HOLDER_LOWER, EnumDescMivanexLevel(nLevel), tDirectionNext, tDimensions, tDrawMinMax, bShowPart, bFirstItem, COLOUR_BR1)
        End If
        ' The tunable lens focus module, when present, sits above the lower module and any
        ' fluorescence holder, below the zoom-level parts.
        If HasSysGotTunableLensFocusModule() Then
            ' OPTM_GR4_LFMOD_TUNABLE_LENS_FOCUS_MOD
            Call MX_Model1Setup_PartAdd(nBranch, tListDrawItems, OPTM_GR4_LFMOD_TUNABLE_LENS_FOCUS_MOD, "", tDirectionNext, tDimensions, tDrawMinMax, bShowPart, bFirstItem, COLOUR_BR1)
        End If

        '------------------------------------------------------
        'LVL3_ZOOM_MODULE - (Lower one for single / dual LF)
        '------------------------------------------------------
        If ConfigTypeLayout = MIVANEX_CONFIG_TYPE_LAYOUT.OCT2_DUAL_IN_LVL3ZM Then
            ' ONLY SHOW FOR OCT2_DUAL_IN_LVL3ZM SWITCH the type of Beam splitter
            'alL3ZM_SPL_BELOW accessories
            listAccess = AccessoryList(0, MIVANEX_ACCESS_LIST.LVL3ZM_SPL_BELOW)
            ' In the OCT2 layout the split happens at the zoom level: accessories below it are
            ' added first, then the splitter, plus the turn on branch 1, and from then on every
            ' part of this branch is shown.
            Call MX_Model1Setup_PartAddAccessories(0, tListDrawItems, listAccess, tDirectionNext, tDimensions, tDrawMinMax, bShowPart, bFirstItem, COLOUR_BR1)
            ' Mirror/Splitter Cubes on LHS when dual
            Call MX_Model1Setup_PartAddSplitterAndMirror(nBranch, tListDrawItems, tDirectionNext, tDimensions, tDrawMinMax, bShowPart, bFirstItem)
            'OPtion to show next accsesories Always on Branch 1 otherwise if Dual In Lvl2 Camera tube and to show next accessories
            bShowPart = True
        End If
        ' Accessories above the zoom-level splitter come from column 0 on branch 0 and in the OCT1
        ' layout, where both branches still share them below the camera-tube split. In the OCT2
        ' layout they come from branch 1's own column because the branches have already divided.
        ' In the single layout branch 1 adds none.
        If (nBranch = 0) Or (nBranch = 1 And ConfigTypeLayout = MIVANEX_CONFIG_TYPE_LAYOUT.OCT1_DUAL_IN_LVL2CT) Then
            'alL3_SPL_ABOVE accessories
            listAccess = AccessoryList(0, MIVANEX_ACCESS_LIST.LVL3ZM_SPL_ABOVE)
            Call MX_Model1Setup_PartAddAccessories(nBranch, tListDrawItems, listAccess, tDirectionNext, tDimensions, tDrawMinMax, bShowPart, bFirstItem, COLOUR_BR1)

        ElseIf nBranch = 1 And ConfigTypeLayout = MIVANEX_CONFIG_TYPE_LAYOUT.OCT2_DUAL_IN_LVL3ZM Then
            'alL3_SPL_ABOVE accessories
            listAccess = AccessoryList(nBranch, MIVANEX_ACCESS_LIST.LVL3ZM_SPL_ABOVE)
            Call MX_Model1Setup_PartAddAccessories(nBranch, tListDrawItems, listAccess, tDirectionNext, tDimensions, tDrawMinMax, bShowPart, bFirstItem, COLOUR_BR1)
        End If

        'LVL3_ZOOM_MODULE - (Upper for Dual CCT/CCD) OR (Only one for single / dual LF)
        ' ONLY SHOW FOR OCT2_DUAL_IN_LVL3ZM SWITCH the type of Beam splitter
        nLevel = MIVANEX_LEVEL.LVL3_ZOOM_MODULE

        ' BranchLvl3 picks which LvlPartNosZ column supplies the zoom module for this branch.
        nBranchLvl3 = BranchLvl3(nBranch)
        Call MX_Model1Setup_PartAdd(nBranch, tListDrawItems, LvlPartNosZ(nBranchLvl3, nLevel), EnumDescMivanexLevel(nLevel), tDirectionNext, tDimensions, tDrawMinMax, bShowPart, bFirstItem, COLOUR_BR1)

        '---------------------------------------------------------
        'LVL2_BEAMSPLIT_CAM_TUBE - (Upper one for single) OR (Upper for Dual CCT/CCD) OR (Lower for Single LF  / LOWER for Dual LF)
        '---------------------------------------------------------
        If ConfigTypeLayout = MIVANEX_CONFIG_TYPE_LAYOUT.OCT1_DUAL_IN_LVL2CT Then
            ' ONLY SHOW FOR OCT1_DUAL_IN_LVL2CT across BOTH branches SWITCH the type of Beam splitter
            '  MX_Model1Setup_PartAddSplitterAndMirror when going into Dual LF 1:1 then 90 degrees into beam splitter below
            'alL2CT_SPL BELOW accessories
            listAccess = AccessoryList(0, MIVANEX_ACCESS_LIST.LVL2CT_SPL_BELOW)
            ' In the OCT1 layout the split happens at the camera-tube level instead, with the same
            ' below, splitter, then show sequence as the zoom-level case above.
            Call MX_Model1Setup_PartAddAccessories(0, tListDrawItems, listAccess, tDirectionNext, tDimensions, tDrawMinMax, bShowPart, bFirstItem, COLOUR_BR1)
            ' Mirror/Splitter Cubes on LHS when dual
            Call MX_Model1Setup_PartAddSplitterAndMirror(nBranch, tListDrawItems, tDirectionNext, tDimensions, tDrawMinMax, bShowPart, bFirstItem)
            'OPtion to show next accsesories Always on Branch 1 otherwise if Dual In Lvl2 Camera tube and to show next accessories
            bShowPart = True
        End If
        'alL2CT_SPL ABOVE accessories
        If nBranch = 0 Or _
            (nBranch = 1 And ConfigTypeLayout = MIVANEX_CONFIG_TYPE_LAYOUT.OCT1_DUAL_IN_LVL2CT) Or _
            (nBranch = 1 And ConfigTypeLayout = MIVANEX_CONFIG_TYPE_LAYOUT.OCT2_DUAL_IN_LVL3ZM) Then
            ' From here each branch reads its own accessory column; in the single layout branch 1
            ' skips these accessories.
            listAccess = AccessoryList(nBranch, MIVANEX_ACCESS_LIST.LVL2CT_SPL_ABOVE)
            Call MX_Model1Setup_PartAddAccessories(nBranch, tListDrawItems, listAccess, tDirectionNext, tDimensions, tDrawMinMax, bShowPart, bFirstItem, COLOUR_BR1)
        End If
        'MivanexOpticsModule_Core
        If CameraTubeClamp(nBranch) Then
            'Camera Tube Clamp (35-07-10-000)
            Call MX_Model1Setup_PartAdd(nBranch, tListDrawItems, OPTM_GR2_CAMTUBE_CLAMP, "", tDirectionNext, tDimensions, tDrawMinMax, bShowPart, bFirstItem, COLOUR_BR1)
        End If

        '---------------
        'LVL2_CAMERA_TUBE
        '---------------
        nLevel = MIVANEX_LEVEL.LVL2_CAMERA_TUBE
        ' Camera tube and camera adapter both use the branch's own part-number column, and the
        ' adapter ends the chain at the top of the branch.
        Call MX_Model1Setup_PartAdd(nBranch, tListDrawItems, LvlPartNosZ(nBranch, nLevel), EnumDescMivanexLevel(nLevel), tDirectionNext, tDimensions, tDrawMinMax, bShowPart, bFirstItem, COLOUR_BR1)


        '---------------
        'LVL1_CAMERA_ADAPTER
        '---------------
        nLevel = MIVANEX_LEVEL.LVL1_CAMERA_ADAPTER
        Call MX_Model1Setup_PartAdd(nBranch, tListDrawItems, LvlPartNosZ(nBranch, nLevel), EnumDescMivanexLevel(nLevel), tDirectionNext, tDimensions, tDrawMinMax, bShowPart, bFirstItem, COLOUR_BR1)

    End Sub

    ''' <summary>
    ''' Adds every accessory in listAccess from the last entry to the first, so the last entry sits
    ''' nearest the part already placed. Mirror cubes go through MX_Model1Setup_PartAddAsMirrorCube
    ''' with their own handedness and may turn the path. Any other code is added as a straight part
    ''' with no level text.
    ''' </summary>
    Private Sub MX_Model1Setup_PartAddAccessories(nBranch As Integer, ByRef tListDrawItems As List(Of DrawItem), listAccess As List(Of MivanexAccessory), _
                                                  ByRef tDirn As DrawDirection, ByRef tPointRef As Point, ByRef tDrawMinMax As DrawMinMax, bShow As Boolean, ByRef bFirstItem As Boolean, lColour As Color)
        Dim nIdxRev As Integer
        Dim szPartNos As String
        Dim nAccessHand As MIVANEX_ACCESS_HANDEDNESS
        Dim UTPartInfo As MivanexAccessory

        nIdxRev = listAccess.Count - 1
        szPartNos = ""
        nAccessHand = MIVANEX_ACCESS_HANDEDNESS.NONE
        ' An empty list adds nothing; the loop would also run zero times, since nIdxRev is then
        ' -1.
        If listAccess.Count < 1 Then Exit Sub

        For Splitters As Integer = nIdxRev To 0 Step -1
            UTPartInfo = listAccess(Splitters)
            szPartNos = UTPartInfo.szPartCode
            nAccessHand = UTPartInfo.nHand
            Select Case szPartNos
                Case OPTM_ACCESSORY_MIRROR_CUBE
                    Call MX_Model1Setup_PartAddAsMirrorCube(nBranch, tListDrawItems, szPartNos, tDirn, nAccessHand, tPointRef, tDrawMinMax, bShow, bFirstItem, lColour)
                Case Else
                    Call MX_Model1Setup_PartAdd(nBranch, tListDrawItems, szPartNos, "", tDirn, tPointRef, tDrawMinMax, bShow, bFirstItem, lColour)
            End Select
        Next
    End Sub

    ''' <summary>
    ''' Adds the 50/50 splitter cube. On branch 0 it is a straight part, so branch 0 keeps its
    ''' direction through it. On branch 1 it is a clockwise turn, optionally followed by an
    ''' anticlockwise mirror cube. Both branch 1 cubes are shown even while bShow is False, and the
    ''' cubes use the fixed split and branch 2 colours.
    ''' </summary>
    Private Sub MX_Model1Setup_PartAddSplitterAndMirror(nBranch As Integer, ByRef tListDrawItems As List(Of DrawItem), ByRef tDirn As DrawDirection, ByRef tPointRef As Point, ByRef tDrawMinMax As DrawMinMax, bShow As Boolean, ByRef bFirstItem As Boolean)
        If nBranch = 0 Then
            Call MX_Model1Setup_PartAdd(0, tListDrawItems, OPTM_ACCESSORY_50_50_CUBE, "", tDirn, tPointRef, tDrawMinMax, bShow, bFirstItem, COLOUR_SPLIT)
        Else
            'Branch 2/CCD always CLOCKWISE
            Call MX_Model1Setup_PartAddAsMirrorCube(1, tListDrawItems, OPTM_ACCESSORY_50_50_CUBE, tDirn, CLOCKWISE, tPointRef, tDrawMinMax, True, bFirstItem, COLOUR_SPLIT)
            'And allow user to operat on the MIRROR_CUBE
            If MirrorCubeBr2LRCorrection Then
                Call MX_Model1Setup_PartAddAsMirrorCube(1, tListDrawItems, OPTM_ACCESSORY_MIRROR_CUBE, tDirn, MIVANEX_ACCESS_HANDEDNESS.ANTICLOCKWISE, tPointRef, tDrawMinMax, True, bFirstItem, COLOUR_BR2)
            End If
        End If
    End Sub


    ''' <summary>
    ''' Appends one straight part. It keeps the current direction, starts one gap beyond tPointRef
    ''' in that direction, and gets its end from DrawValVectorCalc given the start, 0, its drawing
    ''' height and the direction. It leaves tPointRef at that end for the next part. Example
    ''' travelling up from (0,100) with gap G: the start is (0,100+G), unless this is the first
    ''' upward part, which starts at (0,100).
    ''' </summary>
    Private Sub MX_Model1Setup_PartAdd(nBranch As Integer, ByRef tListDrawItems As List(Of DrawItem), szPartNos As String, szLevel As String, ByRef tDirn As DrawDirection, ByRef tPointRef As Point, ByRef tDrawMinMax As DrawMinMax, bShow As Boolean, ByRef bFirstItem As Boolean, lColour As Color)
        Dim tDrawItem As DrawItem


        tDrawItem = New DrawItem(szPartNos, szLevel, tDirn, bShow)
        tDrawItem.tDrgDim = MX_DrawGetDrgDim(tDrawItem.szPartNos)
        ' Straight parts carry no handedness and end in the direction they started.
        tDrawItem.nHand = MIVANEX_ACCESS_HANDEDNESS.NONE
        tDrawItem.lColour = lColour
        tDrawItem.tDirnEnd = tDrawItem.tDirnStart

        tDrawItem.tUSCoordStart = tPointRef

        '----------------------
        'Set Start of next item
        'Only ever move on Y we have finished moving onto new 
        'Y line and should have been in turn on the previous part
        Select Case tDrawItem.tDirnStart
            Case Valtelix.DrawDirection.DD0_UP
                'First Start 1-1
                'Start at 0,0 not up
                If bFirstItem = False Then
                    ' Only the first upward part of a chain starts exactly at the reference point
                    ' and then clears the flag. Down, left and right always take their gap,
                    ' because bFirstItem is consulted only when travelling up.
                    tDrawItem.tUSCoordStart.Y += DRAW_ITEM_Y_OFFSET
                Else
                    bFirstItem = False
                End If
            Case Valtelix.DrawDirection.DD2_DOWN
                tDrawItem.tUSCoordStart.Y -= DRAW_ITEM_Y_OFFSET
            Case Valtelix.DrawDirection.DD3_LEFT
                tDrawItem.tUSCoordStart.X -= DRAW_ITEM_X_OFFSET
            Case Valtelix.DrawDirection.DD1_RIGHT
                tDrawItem.tUSCoordStart.X += DRAW_ITEM_X_OFFSET
        End Select

        tDrawItem.tUSCoordEnd = DrawValVectorCalc(tDrawItem.tUSCoordStart, 0, tDrawItem.tDrgDim.lHeight, tDrawItem.tDirnStart)
        ' Chaining: the next part starts from this end point.
        tPointRef = tDrawItem.tUSCoordEnd

        ' The rectangle and bounds use the shifted start, so they include the gap rather than the
        ' incoming tPointRef.
        tDrawItem.tUSRect = MX_Model1Setup_MakeRect(tDrawItem)
        Call MX_Model1Setup_PartMaxMinChk(tDrawItem, tDrawMinMax)

        'Cumulative Lengths
        Call MX_Model1Setup_PartAddCumlLen(nBranch, szPartNos, tDrawMinMax)

        ' Added last, after the bounds and lengths, so an exception in those steps leaves the list
        ' unchanged.
        tListDrawItems.Add(tDrawItem)
    End Sub

    ''' <summary>
    ''' Adds the part's parts-list length to the running total and to one side of the splitter:
    ''' below until the first 50/50 cube, above it afterwards. The cube's own length counts only in
    ''' the total. Example: parts of 30 and 20, the cube at 10, then 40 give a total of 100, 50 to
    ''' the splitter and 40 from it.
    ''' </summary>
    Private Sub MX_Model1Setup_PartAddCumlLen(nBranch As Integer, szPartNos As String, ByRef tDrawMinMax As DrawMinMax)
        Dim sDlen As Single

        'Cumulative Lengths
        Dim tPartInfo As PartsList.PartListData
        tPartInfo = PartsList.PartListGetName(szPartNos)
        sDlen = partLength(tPartInfo)
        tDrawMinMax.tDrawLengths.sDLenTot += sDlen
        ' Once cleared, the flag stays cleared for this DrawMinMax, so a second cube adds only to
        ' the total.
        If szPartNos = OPTM_ACCESSORY_50_50_CUBE Then
            tDrawMinMax.tDrawLengths.bBelowSplitter = False
        ElseIf tDrawMinMax.tDrawLengths.bBelowSplitter Then
            tDrawMinMax.tDrawLengths.sDLenToSplitter += sDlen
        Else
            tDrawMinMax.tDrawLengths.sDLenFromSplitter += sDlen
        End If
    End Sub

    ''' <summary>
    ''' Uses sMivanexLenCT when it is positive. A zero or negative value falls back to sMivanexLen.
    ''' </summary>
    Public Function partLength(tPartInfo As PartsList.PartListData) As Single
        If tPartInfo.sMivanexLenCT > 0 Then
            partLength = tPartInfo.sMivanexLenCT
        Else
            partLength = tPartInfo.sMivanexLen
        End If
    End Function

    ''' <summary>
    ''' Builds the part's use-space rectangle. For up and down travel the drawing height runs along
    ''' Y; for left and right the width and height swap. The position is then shifted so the box
    ''' straddles the path, with Y naming the upper edge in the y-up space. Example: UP from (0,10)
    ''' with height 40, width 30 and half width 15 gives X -15, Y 50, 30 wide and 40 high.
    ''' </summary>
    Private Function MX_Model1Setup_MakeRect(tPart As DrawItem) As Rectangle
        ' Fields are set on the function name itself, which acts as the local return variable
        ' holding this Rectangle.
        MX_Model1Setup_MakeRect = New Rectangle()
        Select Case tPart.tDirnStart
            Case Valtelix.DrawDirection.DD0_UP, Valtelix.DrawDirection.DD2_DOWN
                'Effectively 'y' by 'x'
                MX_Model1Setup_MakeRect.Height = tPart.tDrgDim.lHeight
                MX_Model1Setup_MakeRect.Width = tPart.tDrgDim.lWidth
            Case Else
                'Effectively 'x' by 'y'
                MX_Model1Setup_MakeRect.Height = tPart.tDrgDim.lWidth
                MX_Model1Setup_MakeRect.Width = tPart.tDrgDim.lHeight
        End Select
        MX_Model1Setup_MakeRect.X = tPart.tUSCoordStart.X
        MX_Model1Setup_MakeRect.Y = tPart.tUSCoordStart.Y
        Select Case tPart.tDirnStart
            Case Valtelix.DrawDirection.DD0_UP
                MX_Model1Setup_MakeRect.X += -tPart.tDrgDim.lHalfWidth
                MX_Model1Setup_MakeRect.Y += tPart.tDrgDim.lHeight
            ' Horizontal boxes are centred across the path by moving Y up half a width; leftward
            ' boxes also move X back by the full length because they extend towards negative X.
            Case Valtelix.DrawDirection.DD1_RIGHT
                MX_Model1Setup_MakeRect.Y += tPart.tDrgDim.lHalfWidth
            Case Valtelix.DrawDirection.DD2_DOWN
                MX_Model1Setup_MakeRect.X += -tPart.tDrgDim.lHalfWidth
            Case Valtelix.DrawDirection.DD3_LEFT
                MX_Model1Setup_MakeRect.X += -tPart.tDrgDim.lHeight
                MX_Model1Setup_MakeRect.Y += tPart.tDrgDim.lHalfWidth
        End Select
    End Function


    ''' <summary>
    ''' Appends a cube that can turn the path. The outgoing direction comes from DrawChangeDir with
    ''' the handedness and is written back through tDirn, so every later part follows it. The start
    ''' uses the same gap rule as a straight part, and DrawValVectorCalc receives a signed half
    ''' width and the half height, where a straight part passes 0 and its full height. No rectangle
    ''' is set for a cube. tListDrawItems is ByVal, but List is a reference type, so Add still
    ''' reaches the caller's list.
    ''' </summary>
    Private Sub MX_Model1Setup_PartAddAsMirrorCube(nBranch As Integer, tListDrawItems As List(Of DrawItem), szPartNos As String, ByRef tDirn As DrawDirection, nHand As MIVANEX_ACCESS_HANDEDNESS, ByRef tPointRef As Point, ByRef tDrawMinMax As DrawMinMax, bShow As Boolean, ByRef bFirstItem As Boolean, lColour As Color)
        Dim lHalfWidth As Single
        Dim lHalfHeight As Single
        Dim tDrawItem As DrawItem
        tDrawItem = New DrawItem(szPartNos, "", tDirn, bShow)

        tDrawItem.tDrgDim = MX_DrawGetDrgDim(tDrawItem.szPartNos)
        tDrawItem.nHand = nHand
        tDrawItem.lColour = lColour
        ' The turn is worked out first, but the start offset below still follows tDirnStart, the
        ' incoming direction.
        tDirn = DrawChangeDir(tDrawItem.tDirnStart, nHand)
        tDrawItem.tDirnEnd = tDirn

        'Start
        tDrawItem.tUSCoordStart = tPointRef
        '----------------------
        'Set Start of next item
        'Only ever move on Y we have finished moving onto new 
        'Y line and should have been in turn on the previous part
        Select Case tDrawItem.tDirnStart
            Case Valtelix.DrawDirection.DD0_UP
                If bFirstItem = False Then
                    tDrawItem.tUSCoordStart.Y += DRAW_ITEM_Y_OFFSET
                Else
                    bFirstItem = False
                End If
            Case Valtelix.DrawDirection.DD2_DOWN
                tDrawItem.tUSCoordStart.Y -= DRAW_ITEM_Y_OFFSET
            Case Valtelix.DrawDirection.DD3_LEFT
                tDrawItem.tUSCoordStart.X -= DRAW_ITEM_X_OFFSET
            Case Valtelix.DrawDirection.DD1_RIGHT
                tDrawItem.tUSCoordStart.X += DRAW_ITEM_X_OFFSET
        End Select

        'End
        lHalfHeight = tDrawItem.tDrgDim.lHalfHeight
        ' Both NONE and ANTICLOCKWISE take the negative half width.
        If nHand = MIVANEX_ACCESS_HANDEDNESS.CLOCKWISE Then
            lHalfWidth = tDrawItem.tDrgDim.lHalfWidth
        Else
            lHalfWidth = -tDrawItem.tDrgDim.lHalfWidth
        End If
        tDrawItem.tUSCoordEnd = DrawValVectorCalc(tDrawItem.tUSCoordStart, lHalfWidth, lHalfHeight, tDrawItem.tDirnStart)
        tPointRef = tDrawItem.tUSCoordEnd

        'Max/Min and 'Cumulative' lengths
        Call MX_Model1Setup_PartMaxMinChk(tDrawItem, tDrawMinMax)
        Call MX_Model1Setup_PartAddCumlLen(nBranch, szPartNos, tDrawMinMax)
        tListDrawItems.Add(tDrawItem)
    End Sub

    ''' <summary>
    ''' Widens the shared bounds with the four corners of the part's box in y-up use space, then
    ''' counts it as an up or down part. The corners follow the incoming direction and the full
    ''' drawing height, cubes included. Example: UP from (0,10) with height 40 and half width 15
    ''' gives corners (-15,50), (15,50), (-15,10) and (15,10).
    ''' </summary>
    Private Sub MX_Model1Setup_PartMaxMinChk(tPart As DrawItem, ByRef tDrawMinMax As DrawMinMax)
        Dim lHalfWidth As Integer
        Dim lHalfHeight As Integer
        Dim pntBL As Point
        Dim pntTL As Point
        Dim pntBR As Point
        Dim pntTR As Point

        pntBL = New Point(tPart.tUSCoordStart)
        pntTL = New Point(tPart.tUSCoordStart)
        pntBR = New Point(tPart.tUSCoordStart)
        pntTR = New Point(tPart.tUSCoordStart)
        lHalfWidth = 0
        lHalfHeight = 0
        Select Case tPart.tDirnStart
            Case Valtelix.DrawDirection.DD0_UP
                lHalfWidth = tPart.tDrgDim.lHalfWidth
                lHalfHeight = tPart.tDrgDim.lHeight
                pntTL.X += -lHalfWidth
                pntTL.Y += lHalfHeight
                pntTR.X += lHalfWidth
                pntTR.Y += lHalfHeight
                pntBL.X += -lHalfWidth
                pntBL.Y += 0
                pntBR.X += lHalfWidth
                pntBR.Y += 0
            Case Valtelix.DrawDirection.DD2_DOWN
                lHalfWidth = tPart.tDrgDim.lHalfWidth
                lHalfHeight = tPart.tDrgDim.lHeight
                pntTL.X += -lHalfWidth
                pntTL.Y += 0
                pntTR.X += lHalfWidth
                pntTR.Y += 0
                pntBL.X += -lHalfWidth
                pntBL.Y += -lHalfHeight
                pntBR.X += lHalfWidth
                pntBR.Y += -lHalfHeight
            Case Valtelix.DrawDirection.DD1_RIGHT
                ' For horizontal travel the height runs along X and the half width across Y,
                ' matching the swap in MX_Model1Setup_MakeRect.
                lHalfWidth = tPart.tDrgDim.lHeight
                lHalfHeight = tPart.tDrgDim.lHalfWidth
                pntTL.X += 0
                pntTL.Y += lHalfHeight
                pntTR.X += lHalfWidth
                pntTR.Y += lHalfHeight
                pntBL.X += 0
                pntBL.Y += -lHalfHeight
                pntBR.X += lHalfWidth
                pntBR.Y += -lHalfHeight
            Case Valtelix.DrawDirection.DD3_LEFT
                lHalfWidth = tPart.tDrgDim.lHeight
                lHalfHeight = tPart.tDrgDim.lHalfWidth
                pntTL.X += -lHalfWidth
                pntTL.Y += lHalfHeight
                pntTR.X += 0
                pntTR.Y += lHalfHeight
                pntBL.X += -lHalfWidth
                pntBL.Y += -lHalfHeight
                pntBR.X += 0
                pntBR.Y += -lHalfHeight
        End Select
        'Find max(s)
        Call MX_Model1Setup_PartMaxMinChkCorner(pntTL, tDrawMinMax)
        Call MX_Model1Setup_PartMaxMinChkCorner(pntTR, tDrawMinMax)
        Call MX_Model1Setup_PartMaxMinChkCorner(pntBL, tDrawMinMax)
        Call MX_Model1Setup_PartMaxMinChkCorner(pntBR, tDrawMinMax)
        'Find Up/Down Counts
        If tPart.tDirnStart = tPart.tDirnEnd Then
            Select Case tPart.tDirnStart
                Case Valtelix.DrawDirection.DD0_UP
                    DrawCumlCountUp(tPart, tDrawMinMax)
                Case Valtelix.DrawDirection.DD2_DOWN
                    DrawCumlCountDown(tPart, tDrawMinMax)
            End Select
        Else
            'Critical for Mirror Cubes etc, used to be based on start generally
            Select Case tPart.tDirnEnd
                Case Valtelix.DrawDirection.DD0_UP
                    DrawCumlCountUp(tPart, tDrawMinMax)
                Case Valtelix.DrawDirection.DD2_DOWN
                    DrawCumlCountDown(tPart, tDrawMinMax)
            End Select
        End If
    End Sub
    ''' <summary>
    ''' Only ever widens the range; each coordinate is compared on its own, so different corners can
    ''' set different limits.
    ''' </summary>
    Private Sub MX_Model1Setup_PartMaxMinChkCorner(tPoint As Point, ByRef tDrawMM As DrawMinMax)
        If tPoint.X < tDrawMM.nDrawXMin Then tDrawMM.nDrawXMin = tPoint.X
        If tPoint.X > tDrawMM.nDrawXMax Then tDrawMM.nDrawXMax = tPoint.X
        If tPoint.Y < tDrawMM.nDrawYMin Then tDrawMM.nDrawYMin = tPoint.Y
        If tPoint.Y > tDrawMM.nDrawYMax Then tDrawMM.nDrawYMax = tPoint.Y
    End Sub

    ''' <summary>
    ''' Counts one upward part and adds its drawing height to the upward length; the count feeds
    ''' nTextItemsUp in MX_Model2Scale_01FindMaxMin.
    ''' </summary>
    Private Sub DrawCumlCountUp(tPart As DrawItem, ByRef tDrawMM As DrawMinMax)
        tDrawMM.nUpCount += 1
        tDrawMM.nUpLen += tPart.tDrgDim.lHeight
    End Sub
    Private Sub DrawCumlCountDown(tPart As DrawItem, ByRef tDrawMM As DrawMinMax)
        ' The first downward part records the Y where the downward run begins; later ones leave it
        ' unchanged.
        If tDrawMM.nDownCount = 0 Then tDrawMM.nDownStartY = tPart.tUSCoordStart.Y
        tDrawMM.nDownCount += 1
        tDrawMM.nDownLen += tPart.tDrgDim.lHeight
    End Sub

    ''' <summary>
    ''' Fits the branches into tRectSubWin. It records the window's bottom and left, merges the
    ''' branch bounds, derives one set of scales and offsets, and passes the same scales to each
    ''' branch so both share one size. The branch 2 item list is passed on only outside the single
    ''' layout.
    ''' </summary>
    Private Sub MX_Model2Scale(objGraphicsPartsDrg As Graphics, objBrush As Brush, objFont As Font, _
                               objFontSmall As Font, objPen As Pen, tRectSubWin As Rectangle)
        Dim bOnlyScale As Boolean
        Dim bTextDetail As Boolean
        Dim nTextItemsUp As Integer 'Length of the up branch, given as number of labels
        Dim nTextHeight As Integer 'Heigth of the up branch, given in useSpace
        Dim nXMin As Integer 'Limits of the draw, given in useSpace
        Dim nXSize As Integer 'Width of the whole tree, given in useSpace
        Dim nYMin As Integer 'Limits of the draw, given in useSpace
        Dim nYSize As Integer 'Height of the whole tree, given in useSpace
        Dim tDrawScales As DrawScales
        Dim bTextInRect As Boolean

        bOnlyScale = True
        bTextDetail = MX_HasSysTextLightCtrlMiscAny()

        'Remember offsets of drawing for adding labels
        mnDrawCnvOffsetY = tRectSubWin.Bottom
        mnDrawCnvOffsetX = tRectSubWin.Left

        'Update the max/min values in tree
        Call MX_Model2Scale_01FindMaxMin(mtDrawMinMaxBr1, mtDrawMinMaxBr2, nTextItemsUp, _
                                         nTextHeight, nXMin, nXSize, nYMin, nYSize)
        tDrawScales = MX_Model2Scale_02Scale(tRectSubWin, nTextItemsUp, nTextHeight, nXMin, nXSize, _
                                             nYMin, nYSize, bTextInRect)
        Call MX_Model2Scale_Branch(objGraphicsPartsDrg, tDrawScales, 0, mtListDrawItemsBr1)
        If ConfigTypeLayout <> MIVANEX_CONFIG_TYPE_LAYOUT.OCT0_SINGLE Then
            Call MX_Model2Scale_Branch(objGraphicsPartsDrg, tDrawScales, 1, mtListDrawItemsBr2)
        End If

    End Sub


    ''' <summary>
    ''' Merges the two branches' extents into one box and reports the larger upward count. In the
    ''' single layout branch 2 is not read and its values stay 0, so the merged box then always
    ''' contains 0 on both axes. Example: branch 1 X from 10 to 90 alone gives nXMin 0 and nXSize
    ''' 90.
    ''' </summary>
    Private Sub MX_Model2Scale_01FindMaxMin(tDrawMinMaxBr1 As DrawMinMax, tDrawMinMaxBr2 As DrawMinMax, _
                                            ByRef nTextItemsUp As Integer, ByRef nTextHeight As Integer, _
                                            ByRef nXMin As Integer, ByRef nXSize As Integer, _
                                            ByRef nYMin As Integer, ByRef nYSize As Integer)
        'Find max/min
        Dim nTextItemsUpBr1 As Integer
        Dim nTextItemsUpBr2 As Integer
        Dim nTextHeightBr1 As Integer
        Dim nTextHeightBr2 As Integer
        Dim nXMinBr1 As Integer
        Dim nXMaxBr1 As Integer
        Dim nYMinBr1 As Integer
        Dim nYMaxBr1 As Integer
        Dim nXMinBr2 As Integer
        Dim nXMaxBr2 As Integer
        Dim nYMinBr2 As Integer
        Dim nYMaxBr2 As Integer
        Dim nXMax As Integer
        Dim nYMax As Integer

        nTextItemsUpBr1 = 0
        nTextItemsUpBr2 = 0
        nTextHeightBr1 = 0
        nTextHeightBr2 = 0
        nTextItemsUpBr1 = tDrawMinMaxBr1.nUpCount
        ' Multiplying by zero means the text heights, and so nTextHeight, always come back 0.
        nTextHeightBr1 = tDrawMinMaxBr1.nUpCount * 0
        nXMinBr1 = tDrawMinMaxBr1.nDrawXMin
        nXMaxBr1 = tDrawMinMaxBr1.nDrawXMax
        nYMinBr1 = tDrawMinMaxBr1.nDrawYMin
        nYMaxBr1 = tDrawMinMaxBr1.nDrawYMax


        If ConfigTypeLayout <> MIVANEX_CONFIG_TYPE_LAYOUT.OCT0_SINGLE Then
            nTextItemsUpBr2 = tDrawMinMaxBr2.nUpCount
            nTextHeightBr2 = tDrawMinMaxBr2.nUpCount * 0
            nXMinBr2 = tDrawMinMaxBr2.nDrawXMin
            nXMaxBr2 = tDrawMinMaxBr2.nDrawXMax
            nYMinBr2 = tDrawMinMaxBr2.nDrawYMin
            nYMaxBr2 = tDrawMinMaxBr2.nDrawYMax
        End If

        nTextItemsUp = Math.Max(nTextItemsUpBr1, nTextItemsUpBr2)
        nTextHeight = Math.Max(nTextHeightBr1, nTextHeightBr2)
        nXMin = Math.Min(nXMinBr1, nXMinBr2)
        nXMax = Math.Max(nXMaxBr1, nXMaxBr2)
        nYMin = Math.Min(nYMinBr1, nYMinBr2)
        nYMax = Math.Max(nYMaxBr1, nYMaxBr2)

        'Compute tree size in useSpace
        nXSize = nXMax - nXMin
        nYSize = nYMax - nYMin

    End Sub

    ''' <summary>
    ''' Chooses X and Y scale factors and offsets so the merged box fits the window and is centred.
    ''' Factors of 1 or more mean the tree already fits, and it is then kept at scale 1 rather than
    ''' enlarged. Otherwise the tighter axis sets the scale, and msSF_ExtrA, refreshed by
    ''' AlterSFExtra, is applied to the other axis. bTextInRect is always set True.
    ''' </summary>
    Private Function MX_Model2Scale_02Scale(tRectSubWin As Rectangle, nTextItemsUp As Integer, nTextHeight As Integer, _
                               nXMin As Integer, nXSize As Integer, nYMin As Integer, _
                               nYSize As Integer, ByRef bTextInRect As Boolean) As DrawScales
        Dim nDrawXOffset As Integer
        Dim sSFExtraVert As Single
        Dim sSFExtraHoriz As Single
        Dim sScaleFactorX As Single
        Dim sScaleFactorY As Single
        Dim nOffsetTextY As Integer
        Dim nTextQity As Integer
        Dim tDrawScales As DrawScales

        tDrawScales = New DrawScales(1, 1, 0, 0)

        ' The quantity is multiplied by zero, so nTextHeight becomes 0 whatever the caller passed
        ' and the full window height is used.
        nTextQity = nTextItemsUp + 1 'Added in .5
        nTextHeight = nTextQity * 0
        nDrawXOffset = 0
        'Find scale factors to squeeze the entire
        'tree into the available drawing area
        'we leave some space: look these strange
        'expressions from a simple formula...
        sScaleFactorY = (tRectSubWin.Height - nTextHeight) / nYSize
        ' The / operator works in floating point, so a zero size with a non-empty window gives
        ' positive infinity and that axis counts as fitting. Example: a 400 by 300 window and a
        ' 200 by 600 tree give an X factor of 2 and a Y factor of 0.5.
        sScaleFactorX = (tRectSubWin.Width - nDrawXOffset) / nXSize

        'So that text fits in drawing rectangle
        sSFExtraVert = sScaleFactorY
        sSFExtraHoriz = sScaleFactorX
        bTextInRect = True
        If sSFExtraVert >= 1 Then
            If sSFExtraHoriz >= 1 Then
                ' This is effectively no scale
                tDrawScales.sSFYY = 1
                tDrawScales.sSFXX = 1
                nOffsetTextY = DRAW_ITEM_Y_OFFSET 'Adds the line between Labels and Parts
            Else
                'Special case - Text will not fit
                tDrawScales.sSFXX = sSFExtraHoriz
                tDrawScales.sSFYY = sSFExtraHoriz
                nOffsetTextY = 11 'just adds 'spacing'
            End If
            ' Centres the box by mapping its midpoint, nXMin + nXSize/2, to the middle of the
            ' window. Example: width 400, nXMin -50, nXSize 200 and factor 1 give 200 - 50 = 150,
            ' so X 50 lands at 200. CInt rounds halves to the nearest even integer.
            tDrawScales.nOffsetX = CInt(tRectSubWin.Width / 2 - tDrawScales.sSFXX * (nXMin + nXSize / 2))
            tDrawScales.nOffsetYY = CInt(tRectSubWin.Height / 2 - nTextHeight / 2 - tDrawScales.sSFYY * (nYMin + nYSize / 2))
        Else
            ' AlterSFExtra is called before msSF_ExtrA is read in any of the cases below.
            AlterSFExtra()
            If sSFExtraHoriz >= 1 Then
                ' Height is the limit and the width has room, so Y takes the vertical factor and X
                ' takes that factor times msSF_ExtrA. With the factors 2 and 0.5 from the example,
                ' Y becomes 0.5 and X becomes 0.5 times msSF_ExtrA.
                tDrawScales.sSFXX = sSFExtraVert * msSF_ExtrA
                tDrawScales.sSFYY = sSFExtraVert
                nOffsetTextY = 20
            Else
                ' Both axes are too small. The smaller factor stays on its own axis and the other
                ' axis gets that factor times msSF_ExtrA.
                If sSFExtraVert >= sSFExtraHoriz Then
                    'Special case - Text may not fit
                    tDrawScales.sSFXX = sSFExtraHoriz
                    tDrawScales.sSFYY = sSFExtraHoriz * msSF_ExtrA
                    nOffsetTextY = 21
                Else
                    tDrawScales.sSFXX = sSFExtraVert * msSF_ExtrA
                    tDrawScales.sSFYY = sSFExtraVert
                    nOffsetTextY = 22
                End If
            End If
            tDrawScales.nOffsetX = CInt(tRectSubWin.Width / 2 - tDrawScales.sSFXX * (nXMin + nXSize / 2))
            ' This is the same centring as above, written as (H - factor*size)/2 - factor*min,
            ' which equals H/2 - factor*(min + size/2); the X offset then gets one extra unit.
            tDrawScales.nOffsetYY = CInt((tRectSubWin.Height - tDrawScales.sSFYY * nYSize) / 2 - tDrawScales.sSFYY * nYMin)
            tDrawScales.nOffsetX += 1
        End If

        MX_Model2Scale_02Scale = tDrawScales
    End Function
#End Region

End Module
