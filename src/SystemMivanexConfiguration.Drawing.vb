' Turns two branches of draw items into chained drawing coordinates and then draws them onto a
' Graphics surface as rectangles, mirror diagonals, part images, link lines and captions. The
' Model2Scale routines walk a branch in list order, sharing one ByRef point and a first-item flag,
' so each part starts where the previous part ended. They store each item's start, end and
' converted rectangle back on the item. The Model4 routines only read those stored values, so
' scaling has to run before drawing. The system-text routine tries shorter and shorter
' light-control text until one version fits a text region.
Option Strict Off
Option Explicit On

Imports Microsoft.VisualBasic.Compatibility
Partial Module SystemMivanexConfiguration

    '        DESCRIP:  Mivanex  DPU system configuration module

    '    LLLL MMMM       Phase 1 Shared Code

    'This file is shared by LLLL and MMMM - links to the actual project.

    'LLLL only: symbol LLLL defined.
    'MMMM only: symbol MMMM defined.

    ' All Modules, with following exception, are in project

    'This module (System_LLLL_or_MMMM) present in both projects but must be
    'identical - it is configured during compilation by the
    ' above symbols to the required project.OBJECT_NAME

    ' Symbols are set in ValteLix.vbproj.user or equivalent; one-time action
    '    in Project_MMMM.vb.


    'Constant to simplify some code

    '*  Procedure: MX_Model2Scale_Branch
    '   Purpose: Draws a branch
    '   Inputs:
    '   Outputs: Scale, Scale_Y_Offset
    '            Scale_Side.X, Scale_Side.Y = max extent
    '   Version: V4.9.C  10th December 2015   (Expand Mirror Cube to Dog leg)

    Private Sub MX_Model2Scale_Branch(objGraphicsPartsDrg As Graphics, tScale As DrawScales, nBranch As Int16, ByRef list As List(Of DrawItem))
        ' Also read before the loop assigns it, while it still holds its default of 0.
        Dim nStep As Integer
        Dim nLast As Integer
        Dim tPoint As Point
        Dim nUpDown As Integer
        Dim tPart As DrawItem
        Dim bFirstItem As Boolean

        ' An empty list gives -1, so the loop below runs no times.
        nLast = list.Count - 1

        '---- Get the coordinates of the beginning sytem - dimensions yet to be calculated
        tPoint = New Point(tScale.nOffsetX, tScale.nOffsetYY)

        '---- Initial offset

        nUpDown = 0
        ' When MirrorCubeLvl5Tip is set, the start point moves down by the scaled half height of
        ' the first item (nStep is still 0). For example, lHalfHeight 40 with sSFYY 0.5 moves Y by
        ' 20.
        If MirrorCubeLvl5Tip Then
            tPart = list(nStep)
            nUpDown = CInt(tPart.tDrgDim.lHalfHeight * tScale.sSFYY)
            'MIRROR_CUBE_LEVEL5_TIP
            nUpDown = nUpDown + 0
            tPoint.Y += nUpDown
        End If

        ' Only the first upward part in the branch skips the cutter-rod gap. The part routines
        ' clear this flag through ByRef, so every later part gets the gap.
        bFirstItem = True
        ' tPoint is passed ByRef and each call leaves it at that part's end, so list order sets
        ' the shape of the chain.
        For nStep = 0 To nLast
            ' A part with handedness NONE is a straight part. Every other handedness is laid out
            ' as a mirror cube that turns the chain sideways.
            Select Case list(nStep).nHand
                Case MIVANEX_ACCESS_HANDEDNESS.NONE
                    MX_Model2Scale_Part(list(nStep), tPoint, tScale, objGraphicsPartsDrg, bFirstItem)
                Case Else
                    MX_Model2Scale_PartAsMirrorCube(list(nStep), tPoint, tScale, objGraphicsPartsDrg, bFirstItem)
            End Select
        Next nStep

    End Sub

    '*  Function: MX_Model2Scale_MakeRect
    '   Purpose: Build the rectangle of a part
    '   Requires rectangle to be caertively scaled for picture
    '   Inputs:
    '   Outputs:

    Private Function MX_Model2Scale_MakeRect(tPart As DrawItem, sSFX As Single, sSFY As Single) As Rectangle

        ' The result is built in the function-name variable and returned when the function ends.
        MX_Model2Scale_MakeRect = New Rectangle

        ' For vertical directions the part's height runs along Y. For horizontal directions the
        ' two dimensions swap, so the part's length lies along X.
        Select Case tPart.tDirnStart
            Case DrawDirection.DD0_UP, DrawDirection.DD2_DOWN
                MX_Model2Scale_MakeRect.Height = CInt(tPart.tDrgDim.lHeight * sSFY)
                MX_Model2Scale_MakeRect.Width = CInt(tPart.tDrgDim.lWidth * sSFX)
            Case Else
                MX_Model2Scale_MakeRect.Height = CInt(tPart.tDrgDim.lWidth * sSFY)
                MX_Model2Scale_MakeRect.Width = CInt(tPart.tDrgDim.lHeight * sSFY)
        End Select

        'Now x,y of start
        MX_Model2Scale_MakeRect.X = tPart.tSCCoordStart.X
        ' The start coordinate is still unconverted here; the callers convert X and Y to screen
        ' space afterwards.
        MX_Model2Scale_MakeRect.Y = tPart.tSCCoordStart.Y

        'Now adjust to make x,y topleft of rectangle
        Select Case tPart.tDirnStart
            ' For an upward part, X moves left by half the width, which centres the rectangle on
            ' the start point, and Y moves by the full length. Example: start (100,200),
            ' lHalfWidth 10, lHeight 60, scale 1 gives X 90 and Y 260.
            Case DrawDirection.DD0_UP
                MX_Model2Scale_MakeRect.X = CInt(MX_Model2Scale_MakeRect.X + (0 - tPart.tDrgDim.lHalfWidth) * sSFX)
                MX_Model2Scale_MakeRect.Y = CInt(MX_Model2Scale_MakeRect.Y + tPart.tDrgDim.lHeight * sSFY)
            ' For a rightward part, X stays at the start and only Y moves by the half width, so
            ' the part is centred across its direction of travel.
            Case DrawDirection.DD1_RIGHT
                MX_Model2Scale_MakeRect.Y = CInt(MX_Model2Scale_MakeRect.Y + tPart.tDrgDim.lHalfWidth * sSFY)
            ' For a downward part, only X is centred; Y stays at the start point.
            Case DrawDirection.DD2_DOWN
                MX_Model2Scale_MakeRect.X = CInt(MX_Model2Scale_MakeRect.X + (0 - tPart.tDrgDim.lHalfWidth) * sSFX)
            ' For a leftward part, X moves back by the full length so the rectangle lies to the
            ' left of the start, and Y is centred by the half width.
            Case DrawDirection.DD3_LEFT
                MX_Model2Scale_MakeRect.X = CInt(MX_Model2Scale_MakeRect.X + (0 - tPart.tDrgDim.lHeight) * sSFX)
                MX_Model2Scale_MakeRect.Y = CInt(MX_Model2Scale_MakeRect.Y + tPart.tDrgDim.lHalfWidth * sSFY)
        End Select

    End Function

    '*  Procedure: MX_Model2Scale_Part
    '   Purpose: Draws a part
    '   Inputs:
    '   Outputs: Scale, Scale_Y_Offset
    '            Scale_Side.X, Scale_Side.Y = max extent
    '   Version: V4.9.B  18th October 2011   (Use 4.0 to reduce slope size)

    Private Sub MX_Model2Scale_Part(ByRef tPart As DrawItem, ByRef tPointRef As Point, tScale As DrawScales, objGraphicsPartsDrg As System.Drawing.Graphics, ByRef bFirstItem As Boolean)
        ' A model-unit gap between stacked vertical parts, scaled by sSFYY. With sSFYY 0.5 it
        ' becomes 5.
        Const GAP_CUTTER_ROD As Integer = 10
        ' A model-unit shift applied to horizontal parts, scaled by sSFXX.
        Const THREAD_OFFSET As Integer = 25  'Nearly RADIUS so matches exterior of rod
        Dim tPointEnd As Point
        Dim tDirnSaveStart As DrawDirection


        '---- Draw a filled rectangle

        tDirnSaveStart = tPart.tDirnStart

        ' Only vertical parts first move the shared reference point, by DrawRectVectGap(): upward
        ' parts add to Y and downward parts subtract from it. Horizontal parts leave it unchanged.
        Select Case tPart.tDirnStart
            Case DrawDirection.DD0_UP
                tPointRef.Y += DrawRectVectGap()
            Case DrawDirection.DD2_DOWN
                tPointRef.Y -= DrawRectVectGap()
            Case DrawDirection.DD1_RIGHT
            Case DrawDirection.DD3_LEFT
        End Select

        ' The start is copied only after the reference shift. The adjustments below change the
        ' part's start but not tPointRef.
        tPart.tSCCoordStart = tPointRef

        Select Case tPart.tDirnStart
            Case DrawDirection.DD0_UP
                ' The first upward part takes no cutter-rod gap and clears the caller's flag.
                ' Downward parts always take the gap, whatever the flag says.
                If Not (bFirstItem) Then
                    tPart.tSCCoordStart.Y = CInt(tPart.tSCCoordStart.Y + GAP_CUTTER_ROD * tScale.sSFYY)
                Else
                    bFirstItem = False
                End If
            Case DrawDirection.DD2_DOWN
                tPart.tSCCoordStart.Y = CInt(tPart.tSCCoordStart.Y - GAP_CUTTER_ROD * tScale.sSFYY)
            Case DrawDirection.DD3_LEFT
                ' Example: sSFXX 2 shifts a leftward part 50 units to the left of the reference
                ' point.
                tPart.tSCCoordStart.X = CInt(tPart.tSCCoordStart.X - THREAD_OFFSET * tScale.sSFXX)
            Case DrawDirection.DD1_RIGHT
                tPart.tSCCoordStart.X = CInt(tPart.tSCCoordStart.X + THREAD_OFFSET * tScale.sSFXX)
        End Select

        ' The end point is the start point carried the scaled full length along the start
        ' direction, with a zero second argument. The mirror-cube routine passes a nonzero value
        ' in that position.
        tPointEnd = DrawValVectorCalc(tPart.tSCCoordStart, 0.0F, tPart.tDrgDim.lHeight * tScale.sSFYY, tPart.tDirnStart)
        tPart.tSCCoordEnd = tPointEnd
        ' The next part in the branch starts here, which is how the parts chain end to start.
        tPointRef = tPointEnd  'To figure start coordinate of nex item - start at end of last

        'Rectangle
        If tPart.bShow Then
            ' Hidden parts still move the chain forward but get no rectangle. The rectangle is
            ' converted to drawing coordinates here, while the start and end stay unconverted
            ' until MX_Model4Draw_PartsLink converts them.
            tPart.tSCRect = MX_Model2Scale_MakeRect(tPart, tScale.sSFXX, tScale.sSFYY)
            tPart.tSCRect.X = DrawCnvCoordX(tPart.tSCRect.X)
            tPart.tSCRect.Y = DrawCnvCoordY(tPart.tSCRect.Y)
        End If

    End Sub

    '*  Procedure: MX_Model2Scale_PartAsMirrorCube
    '   Purpose: Draws a part
    '   Inputs:
    '   Outputs: Scale, Scale_Y_Offset
    '            Scale_Side.X, Scale_Side.Y = max extent
    '   Version: V4.9.C  10th December 2015   (Expand Mirror Cube to Dog leg)

    Private Sub MX_Model2Scale_PartAsMirrorCube(ByRef tPart As DrawItem, ByRef tPointRef As Point, tScale As DrawScales, objGraphicsPartsDrg As System.Drawing.Graphics, ByRef bFirstItem As Boolean)
        Const GAP_CUTTER_ROD As Integer = 10
        Const MIRROR_CUBE_HALF_WIDTH As Integer = 25 'MIRROR_CUBE_HALF_WIDTH Real width
        Dim tPointEnd As Point
        Dim tDirnSaveStart As DrawDirection
        Const bGap As Integer = 0
        Dim nHand2X As Integer
        Dim nHand2Y As Integer
        Dim sHeight, sVect As Single

        '---- Draw a filled rectangle


        nHand2X = 0
        nHand2Y = 0

        tDirnSaveStart = tPart.tDirnStart
        ' Unlike a straight part, only an upward cube shifts the reference point by
        ' DrawRectVectGap().
        Select Case tPart.tDirnStart
            Case DrawDirection.DD0_UP
                tPointRef.Y += DrawRectVectGap()
            Case DrawDirection.DD2_DOWN
            Case DrawDirection.DD1_RIGHT
            Case DrawDirection.DD3_LEFT
        End Select

        tPart.tSCCoordStart = tPointRef

        Select Case tPart.tDirnStart
            Case DrawDirection.DD0_UP
                If Not (bFirstItem) Then
                    tPart.tSCCoordStart.Y = CInt(tPart.tSCCoordStart.Y + GAP_CUTTER_ROD * tScale.sSFYY)
                Else
                    bFirstItem = False
                End If
            Case DrawDirection.DD2_DOWN
                tPart.tSCCoordStart.Y = CInt(tPart.tSCCoordStart.Y - GAP_CUTTER_ROD * tScale.sSFYY)
            ' The horizontal offset here uses a literal 25 scaled by sSFYY.
            Case DrawDirection.DD3_LEFT
                tPart.tSCCoordStart.X = CInt(tPart.tSCCoordStart.X - 25 * tScale.sSFYY)
            Case DrawDirection.DD1_RIGHT
                tPart.tSCCoordStart.X = CInt(tPart.tSCCoordStart.X + 25 * tScale.sSFYY)
        End Select

        ' Handedness sets the side the chain turns to. CLOCKWISE gives +lHalfWidth and any other
        ' handedness gives -lHalfWidth; for example, 30 becomes +30 or -30.
        If tPart.nHand = CLOCKWISE Then
            sHeight = tPart.tDrgDim.lHalfWidth
        Else
            sHeight = -tPart.tDrgDim.lHalfWidth
        End If
        ' A vertical start scales the side offset by sSFXX and the length by sSFYY; a horizontal
        ' start swaps the two scales. Example: UP, clockwise, lHalfHeight 50, lHalfWidth 30, sSFXX
        ' 2, sSFYY 1 gives sVect 50 and sHeight 60.
        Select Case tPart.tDirnStart
            Case DrawDirection.DD0_UP, DrawDirection.DD2_DOWN
                sVect = tPart.tDrgDim.lHalfHeight * tScale.sSFYY
                sHeight = sHeight * tScale.sSFXX
            Case Else
                sVect = tPart.tDrgDim.lHalfHeight * tScale.sSFXX
                sHeight = sHeight * tScale.sSFYY
        End Select

        ' The end point is moved sideways by the half width as well as forward by the half height.
        ' The next part therefore leaves from the side of the cube.
        tPointEnd = DrawValVectorCalc(tPart.tSCCoordStart, sHeight, sVect, tPart.tDirnStart)
        tPart.tSCCoordEnd = tPointEnd
        tPointRef = tPointEnd  'To figure start coordinate of nex item - start at end of last

        'Rectangle
        If tPart.bShow Then
            ' As for straight parts, only shown cubes get a rectangle, and only the rectangle is
            ' converted to drawing coordinates.
            tPart.tSCRect = MX_Model2Scale_MakeRect(tPart, tScale.sSFXX, tScale.sSFYY)
            tPart.tSCRect.X = DrawCnvCoordX(tPart.tSCRect.X)
            tPart.tSCRect.Y = DrawCnvCoordY(tPart.tSCRect.Y)
        End If


    End Sub

    '*  Procedure: MX_Model4SysText
    '   Purpose: Write ALL the text conditional upon lights.  Also moigt be needed
    '            Before machine starts
    '   Inputs:
    '   Outputs:
    '   Version: V4.5.0b  1st May 2013   (Basic mivanex, for config diag)

    Private Sub MX_Model4SysText(objGraphicsPartsDrg As System.Drawing.Graphics, objBrush As Brush, objFont As Font, objFontSmall As Font, objPen As Pen, tRectSubWin As Rectangle)

        Const bShowLvl2IfEmpty As Boolean = True
        Dim bMachOperating As Boolean
        Dim nBranch As Integer
        Dim nStepIdx As Integer
        Dim nStepLast As Integer
        Dim rectText As Rectangle
        Dim tRectTextRegion() As Rectangle
        Dim tRectTextEvent As Rectangle
        Dim tRectTextEvent2 As Rectangle
        Dim rectTextPrev As Rectangle

        Dim lastGap As Integer
        Dim bGotGapToPrev As Boolean

        Dim sCutOD As Single

        Dim sSFYY As Single
        Dim nOffsetYY As Integer
        Dim bFirstItem As Boolean

        Dim StrArray(1) As String
        Dim rectBoundary As Rectangle
        Dim bNoToWrap As Boolean
        Dim bNotDrawingCutter As Boolean
        Dim bFirst As Boolean

        Dim eLen As SYS_TEXT_AMOUNT

        Dim eRect, eRectSR As TEXT_RECT    'MAX_RECT_IDS
        Dim eRectTL As Integer

        Dim listText As List(Of Rectangle)


        '---- Now draw the system

        tRectTextRegion = MX_Model1SetupTextRegions(tRectSubWin)

        bFirst = True

        ' When no light-control text is present, nothing in this routine analyses regions or draws
        ' text.
        bMachOperating = MX_HasSysTextLightCtrlMiscAny()

        '---- Branch A


        For nStepIdx = 0 To mtListDrawItemsBr1.Count - 1
            ' Branch 1 is analysed with branch index 0. The analysis works on the region array
            ' that the system text uses below.
            If bMachOperating Then MX_TextRegionsAnalyse(0, nStepIdx, mtListDrawItemsBr1, tRectTextRegion)
        Next nStepIdx

        '---- Mivanex line
        '1234567890123456789012345678901234567890
        '...Optm Value nn nnn smm
        If ConfigTypeLayout <> MIVANEX_CONFIG_TYPE_LAYOUT.OCT0_SINGLE Then
            ' Branch 2 is analysed only for layouts other than the single layout, the same test
            ' MX_Model4Draw uses.
            For nStepIdx = 0 To mtListDrawItemsBr2.Count - 1
                If bMachOperating Then MX_TextRegionsAnalyse(1, nStepIdx, mtListDrawItemsBr2, tRectTextRegion)
            Next nStepIdx
        End If

        '---- System text

        If bMachOperating Then

            ' Within each pair, the wider region goes first: the wider of regions 0 and 1, then
            ' the wider of regions 2 and 3. The loop below indexes this list by the numeric
            ' TEXT_RECT value.
            listText = New List(Of Rectangle)
            If tRectTextRegion(1).Width > tRectTextRegion(0).Width Then
                listText.Add(tRectTextRegion(1))
                listText.Add(tRectTextRegion(0))
            Else
                listText.Add(tRectTextRegion(0))
                listText.Add(tRectTextRegion(1))
            End If
            If tRectTextRegion(2).Width > tRectTextRegion(3).Width Then
                listText.Add(tRectTextRegion(2))
                listText.Add(tRectTextRegion(3))
            Else
                listText.Add(tRectTextRegion(3))
                listText.Add(tRectTextRegion(2))
            End If


            ' The text is tried from FULL down to CODE_ONLY. The first length that fits anywhere is
            ' drawn; if none fits, no system text is drawn.
            For eLen = SYS_TEXT_AMOUNT.FULL To SYS_TEXT_AMOUNT.CODE_ONLY
                ' StrArray(0) holds the text for the current amount and is measured with the small
                ' font, so the size matches the text that gets drawn.
                StrArray(0) = MX_SysTextPrepLightCtrlAll(eLen)
                rectBoundary = MX_SysTextSize(objGraphicsPartsDrg, objFontSmall, StrArray(0), 5)

                '---- Put text top left as required

                If tRectTextRegion(4).Width + tRectTextRegion(5).Width > rectBoundary.Width + DRAW_ITEM_Y_OFFSET Then
                    ' Region 4 is widened by half the text width plus 1. For example, text 120
                    ' wide gives a gap of 61.
                    lastGap = CInt(rectBoundary.Width / 2 + 1)
                    tRectTextEvent2 = New Rectangle
                    eRectTL = 4
                    tRectTextEvent2.X = tRectTextRegion(eRectTL).X
                    tRectTextEvent2.Y = tRectTextRegion(eRectTL).Y
                    tRectTextEvent2.Width = tRectTextRegion(eRectTL).Width + lastGap
                    tRectTextEvent2.Height = tRectTextRegion(eRectTL).Height
                    ' If the text fits and is drawn centred, the Graphics is translated right by
                    ' half the text width and the eLen loop ends. The translation stays on the
                    ' Graphics after this method returns, so anything drawn later on it is
                    ' shifted.
                    If MX_SysTextChkFitDraw(objGraphicsPartsDrg, objBrush, objFontSmall, objPen, eRect, tRectTextEvent2, rectBoundary, DRAW_ITEM_Y_OFFSET, StrArray(0)) Then
                        lastGap = CInt(rectBoundary.Width / 2)
                        objGraphicsPartsDrg.TranslateTransform(CSng(lastGap), 0)
                        Exit For
                    End If

                End If

                '---- Put text top right as required
                For eRect = TEXT_RECT.BR To TEXT_RECT.TL    '3
                    ' The first region that fits draws the text, and Exit Sub ends the whole
                    ' routine, so no shorter amount is tried.
                    If MX_SysTextChkFitDraw(objGraphicsPartsDrg, objBrush, objFontSmall, objPen, eRect, listText(eRect), rectBoundary, DRAW_ITEM_Y_OFFSET, StrArray(0)) Then

                        Exit Sub

                    End If
                Next eRect


            Next eLen

        End If


    End Sub

    ''' <summary>
    ''' Every TEXT_RECT slot gets the same rectangle: the sub-window grown by 2 on each side, then
    ''' moved up-left by 1. For example, (10,10,100,50) becomes (7,7,104,54). The array has six
    ''' slots, so each TEXT_RECT value must lie in 0 to 5.
    ''' </summary>
    Private Function MX_Model1SetupTextRegions(ByVal tRectSubWin As Rectangle) As Rectangle()
        Dim listRect(5) As Rectangle
        For Each eRect As TEXT_RECT In [Enum].GetValues(GetType(TEXT_RECT))
            listRect(eRect) = Rectangle.Inflate(tRectSubWin, 2, 2)
            listRect(eRect).Offset(-1, -1)
        Next
        Return listRect
    End Function
    '*  Procedure: MX_Model4Draw
    '   Purpose: Draws entire system according to licence
    '   Inputs:
    '   Outputs:
    '   Version: V4.5.0b  24th April 2013  (Mivanex, with comp key level)

    Private Sub MX_Model4Draw(objGraphicsPartsDrg As System.Drawing.Graphics, objBrush As Brush, objFont As Font, objFontSmall As Font, objPen As Pen, tRectSubWin As Rectangle)

        ' Passed as bTextInRect, so every part's caption is drawn inside its rectangle as one
        ' centred line.
        Const bAllStepsTextInRect As Boolean = True '//  Draw text inside rectangle.
        Dim nStepIdx As Integer
        Dim nStepLast As Integer
        Dim tListDrawItems As List(Of DrawItem)
        Dim bFirstItem As Boolean
        Dim nPartNoStrProgress As String


        '---- Basic parts, level 1 & 2  calculate offset first 




        tListDrawItems = mtListDrawItemsBr1
        bFirstItem = True
        ' Each part is drawn first, then joined to the part before it. Index 0 has no predecessor
        ' and gets no link.
        For nStepIdx = 0 To tListDrawItems.Count - 1

            ' The same handedness split as in scaling chooses the drawing routine, so each item is
            ' drawn the same way it was laid out.
            If tListDrawItems(nStepIdx).nHand = MIVANEX_ACCESS_HANDEDNESS.NONE Then
                MX_Model4Draw_Part(tListDrawItems(nStepIdx), objGraphicsPartsDrg, objBrush, objFontSmall, objPen, bAllStepsTextInRect, bFirstItem)
            Else
                MX_Model4Draw_PartAsMirrorCube(tListDrawItems(nStepIdx), objGraphicsPartsDrg, objBrush, objFontSmall, objPen, bAllStepsTextInRect, bFirstItem)
            End If

            '---- Line linking

            If nStepIdx > 0 Then
                MX_Model4Draw_PartsLink(tListDrawItems(nStepIdx - 1), tListDrawItems(nStepIdx), objGraphicsPartsDrg, objPen)
            End If

        Next nStepIdx

        ' The branch-2 list is picked up whatever the layout, but it is drawn only when the layout
        ' is not single.
        tListDrawItems = mtListDrawItemsBr2
        bFirstItem = True
        If ConfigTypeLayout <> MIVANEX_CONFIG_TYPE_LAYOUT.OCT0_SINGLE Then

            For nStepIdx = 0 To tListDrawItems.Count - 1

                If tListDrawItems(nStepIdx).nHand = MIVANEX_ACCESS_HANDEDNESS.NONE Then
                    MX_Model4Draw_Part(tListDrawItems(nStepIdx), objGraphicsPartsDrg, objBrush, objFontSmall, objPen, bAllStepsTextInRect, bFirstItem)
                Else
                    MX_Model4Draw_PartAsMirrorCube(tListDrawItems(nStepIdx), objGraphicsPartsDrg, objBrush, objFontSmall, objPen, bAllStepsTextInRect, bFirstItem)
                End If

                '---- Line linking

                If nStepIdx > 0 Then
                    MX_Model4Draw_PartsLink(tListDrawItems(nStepIdx - 1), tListDrawItems(nStepIdx), objGraphicsPartsDrg, objPen)
                End If

            Next nStepIdx
        End If

    End Sub
    '*  Procedure: MX_Model4Draw_Part
    '   Purpose: Draws one part, part number, text, rectangle
    '   Inputs:
    '   Outputs: Scale
    '   Version: V4.5.0b  21st April 2013

    Private Sub MX_Model4Draw_Part(ByRef tPart As DrawItem, objGraphicsPartsDrg As System.Drawing.Graphics, objBrush As Brush, objFont As Font, objPen As Pen, bTextInRect As Boolean, ByRef bFirstItem As Boolean)
        Dim nLen As Integer
        Dim szPartName As String = "" 'Part number rootdescription
        Dim szPart As String
        Dim szDesc As String


        '---- Do the item

        If tPart.bShow Then
            ' Only shown parts are drawn. The part number is converted for display before use.
            szPartName = Customisation.CustomPartNos_UIOnly(tPart.szPartNos)
            szPart = szPartName
            ' A non-empty level goes on its own line above the part number, joined by CR LF.
            If tPart.szLevel <> "" Then
                szPart = tPart.szLevel & Chr(13) & Chr(10) & szPart
            End If
            szDesc = tPart.szDesc
            Dim len As String = ""
            Dim _PartListData As PartsList.PartListData = PartsList.PartListGetName(tPart.szPartNos)
            ' A length line is added only when the part list records a positive sMivanexLen.
            If _PartListData.sMivanexLen > 0 Then len = Format(partLength(_PartListData), "h:0mm")
            ' The length, when present, becomes a new line under the description.
            If len <> "" Then len = Chr(13) & Chr(10) & len
            szDesc += len

            ' Straight parts get no mirror diagonal and pass the raw part number for the image
            ' lookup. The key-level flag chooses a solid or dashed outline.
            MX_Model4Draw_Rect(objGraphicsPartsDrg, objPen, tPart.tSCRect, tPart.szPartNos, tPart.tDirnEnd, tPart.nHand, tPart.bKeyLevelItem, DrawMirrorDirn.DMD0_NONE, False, tPart.lColour)

            ' When component drawings are shown, MX_Model4Draw_Rect draws a part image instead of
            ' a caption.
            If Not InDiagCompDrgsShowGet() Then MX_Model4Draw_TextForRect(objGraphicsPartsDrg, objBrush, objFont, objPen, tPart.tSCRect, szPart, szDesc, bTextInRect)

        End If

    End Sub

    '*  Procedure: MX_Model4Draw_PartsLink
    '   Purpose: Draws link between parts
    '   Inputs:
    '   Outputs: Scale
    '   Version: V4.5.0b  21st April 2013

    Private Sub MX_Model4Draw_PartsLink(ByRef tPart1 As DrawItem, ByRef tPart2 As DrawItem, objGraphicsPartsDrg As System.Drawing.Graphics, objPen As Pen)
        Dim nPenWidth As Integer

        ' The width is saved as an Integer, so a fractional pen width is rounded when it is
        ' restored. A width of 1 draws the link 4 wide and then goes back to 1.
        nPenWidth = CInt(objPen.Width)
        objPen.Width = (4 * objPen.Width)
        ' Start and end points are stored unconverted by the scaling routines, so they are
        ' converted here to match the already converted rectangles.
        objGraphicsPartsDrg.DrawLine(objPen, DrawCnvCoordX(tPart1.tSCCoordEnd.X), DrawCnvCoordY(tPart1.tSCCoordEnd.Y), DrawCnvCoordX(tPart2.tSCCoordStart.X), DrawCnvCoordY(tPart2.tSCCoordStart.Y))
        objPen.Width = nPenWidth

    End Sub

    '*  Procedure: MX_Model4Draw_PartAsMirrorCube
    '   Purpose: Draws one part, part number, text, rectangle
    '   Inputs:
    '   Outputs: Scale
    '   Version: V4.9.0   27th September 2011

    Private Sub MX_Model4Draw_PartAsMirrorCube(ByRef tPart As DrawItem, objGraphicsPartsDrg As System.Drawing.Graphics, objBrush As Brush, objFont As Font, objPen As Pen, bTextInRect As Boolean, ByRef bFirstItem As Boolean)
        Dim bDrawMirrorSolid As Boolean
        Dim bGreen As Boolean
        Dim nMirrorDirn As DrawMirrorDirn
        Dim szPartName As String
        Dim szPart As String
        Dim szDesc As String
        Dim nLen As Integer


        '---- Do the item

        If tPart.bShow Then

            ' Anticlockwise cubes get LT_TO_RB for a vertical start and LB_TO_RT otherwise. Every
            ' other handedness gets the opposite diagonal.
            nMirrorDirn = DrawMirrorDirn.DMD0_NONE
            If tPart.nHand = MIVANEX_ACCESS_HANDEDNESS.ANTICLOCKWISE Then
                Select Case tPart.tDirnStart
                    Case DrawDirection.DD0_UP, DrawDirection.DD2_DOWN
                        nMirrorDirn = DrawMirrorDirn.DMD1_LT_TO_RB
                    Case Else
                        nMirrorDirn = DrawMirrorDirn.DMD2_LB_TO_RT
                End Select
            Else
                Select Case tPart.tDirnStart
                    Case DrawDirection.DD0_UP, DrawDirection.DD2_DOWN
                        nMirrorDirn = DrawMirrorDirn.DMD2_LB_TO_RT
                    Case Else
                        nMirrorDirn = DrawMirrorDirn.DMD1_LT_TO_RB
                End Select
            End If

            bDrawMirrorSolid = True

            szPartName = tPart.szPartNos
            szPart = Customisation.CustomPartNos_UIOnly(szPartName)
            szDesc = Mivanex_PartDesc(tPart.szPartNos)
            bGreen = tPart.bKeyLevelItem
            ' The 50/50 cube is drawn only as a dotted diagonal, with no outline, caption or
            ' image.
            If tPart.szPartNos = OPTM_ACCESSORY_50_50_CUBE Then
                bDrawMirrorSolid = False
                szPartName = ""
                szDesc = ""
                bGreen = True
            Else
                Dim _PartListData As PartsList.PartListData
                _PartListData = PartsList.PartListGetName(tPart.szPartNos)
                ' Unlike straight parts, the length line here depends on partLength itself being
                ' positive, not on sMivanexLen.
                If partLength(_PartListData) > 0 Then szDesc += Chr(13) & Chr(10) & Format(partLength(_PartListData), "h:0mm")
            End If
            If tPart.szPartNos <> OPTM_ACCESSORY_50_50_CUBE Then

                ' The raw part number goes to the image lookup, while the converted number is used
                ' for the caption.
                MX_Model4Draw_Rect(objGraphicsPartsDrg, objPen, tPart.tSCRect, szPartName, tPart.tDirnEnd, tPart.nHand, bGreen, nMirrorDirn, bDrawMirrorSolid, tPart.lColour)
                If Not InDiagCompDrgsShowGet() Then MX_Model4Draw_TextForRect(objGraphicsPartsDrg, objBrush, objFont, objPen, tPart.tSCRect, szPart, szDesc, bTextInRect)
            Else
                MX_Model4Draw_Mirror(objGraphicsPartsDrg, objPen, tPart.tSCRect, nMirrorDirn, bDrawMirrorSolid)
            End If
        End If

    End Sub

    '*  Procedure: MX_Model4Draw_Rect
    '   Purpose: Draw single rectangle box
    '   Inputs:
    '   Outputs: Scale
    '   Version: V4.5.0b  24th April 2013  (Mivanex, with comp key level)

    Private Sub MX_Model4Draw_Rect(objGraphicsPartsDrg As Graphics, objPen As Pen, rect As Rectangle, szPartNos As String, tDirn As DrawDirection, nHand As MIVANEX_ACCESS_HANDEDNESS, bKeyLevel As Boolean, nDrawMirrorDirn As DrawMirrorDirn, bDrawMirrorSolid As Boolean, lColour As Color)

        ' The coloured frame is 10 wide and inset inside the rectangle. In component-drawing mode
        ' it is half the rectangle's width, so the inset strokes from both sides cover the whole
        ' width.
        Dim penValteLix As Pen = New Pen(lColour, 10.0F)
        Dim objImagetGraphic As Image
        Dim rectAspect As Rectangle
        Dim nInflateY As Integer
        Dim nInflateX As Integer
        Dim eRotate As RotateFlipType
        Dim sMultipleAspect As Single
        Dim sSetupAspect As Single


        '---- Draw a rectangle

        If InDiagCompDrgsShowGet() Then penValteLix = New Pen(lColour, CSng(rect.Width / 2))
        With penValteLix
            .DashStyle = Drawing2D.DashStyle.Solid
            .Alignment = Drawing2D.PenAlignment.Inset
            .LineJoin = Drawing2D.LineJoin.Round
        End With

        If Not InDiagCompDrgsShowGet() Then
            objGraphicsPartsDrg.DrawRectangle(penValteLix, rect)
        Else
            objGraphicsPartsDrg.DrawRectangle(penValteLix, rect)
        End If
        ' The coloured frame pen is local to this call and is disposed here. The caller's objPen
        ' is then drawn over the frame.
        penValteLix.Dispose()
        ' This changes the dash style of the caller's pen. MX_Model4Draw_Mirror resets it to solid
        ' before returning.
        If bKeyLevel Then
            objPen.DashStyle = Drawing2D.DashStyle.Solid
        Else
            objPen.DashStyle = Drawing2D.DashStyle.Dash
        End If
        objGraphicsPartsDrg.DrawRectangle(objPen, rect)

        ' DMD0_NONE draws no diagonal, so straight parts get only the outline.
        MX_Model4Draw_Mirror(objGraphicsPartsDrg, objPen, rect, nDrawMirrorDirn, bDrawMirrorSolid)
        If InDiagCompDrgsShowGet() Then

            If szPartNos.Trim <> "" Then
                objImagetGraphic = Nothing
                If MX_DrawEleGraphicFind(szPartNos, objImagetGraphic) Then
                    eRotate = RotateFlipType.RotateNoneFlipNone
                    ' The rotation depends on handedness and the end direction passed in. NONE, or
                    ' any handedness not listed, leaves the image unrotated.
                    Select Case nHand
                        Case MIVANEX_ACCESS_HANDEDNESS.CLOCKWISE
                            Select Case tDirn
                                Case DrawDirection.DD0_UP
                                    eRotate = RotateFlipType.RotateNoneFlipNone
                                Case DrawDirection.DD1_RIGHT
                                    eRotate = RotateFlipType.Rotate90FlipNone
                                Case DrawDirection.DD2_DOWN
                                    eRotate = RotateFlipType.Rotate180FlipNone
                                Case DrawDirection.DD3_LEFT
                                    eRotate = RotateFlipType.Rotate270FlipNone
                            End Select
                        Case MIVANEX_ACCESS_HANDEDNESS.ANTICLOCKWISE
                            Select Case tDirn
                                Case DrawDirection.DD0_UP
                                    eRotate = RotateFlipType.Rotate270FlipNone
                                Case DrawDirection.DD1_RIGHT
                                    eRotate = RotateFlipType.RotateNoneFlipNone
                                Case DrawDirection.DD2_DOWN
                                    eRotate = RotateFlipType.Rotate90FlipNone
                                Case DrawDirection.DD3_LEFT
                                    eRotate = RotateFlipType.Rotate180FlipNone
                            End Select
                        Case MIVANEX_ACCESS_HANDEDNESS.MIRROR
                            Select Case tDirn
                                Case DrawDirection.DD0_UP
                                    eRotate = RotateFlipType.Rotate270FlipX
                                Case DrawDirection.DD1_RIGHT
                                    eRotate = RotateFlipType.Rotate180FlipX
                                Case DrawDirection.DD2_DOWN
                                    eRotate = RotateFlipType.Rotate90FlipX
                                Case DrawDirection.DD3_LEFT
                                    eRotate = RotateFlipType.RotateNoneFlipX
                            End Select
                    End Select
                    ' RotateFlip changes this image object in place; it is disposed after drawing.
                    objImagetGraphic.RotateFlip(eRotate)

                    ' This keeps the image's aspect ratio inside the rectangle. Example: a 100x200
                    ' image in an 80x100 rectangle gives width 100/2 = 50, so X shrinks by 15 on
                    ' each side. A 200x100 image gives height 80*0.5 = 40, so Y shrinks by 30 on
                    ' each side.
                    sSetupAspect = CSng(objImagetGraphic.Height / objImagetGraphic.Width)
                    sMultipleAspect = CSng(rect.Height / rect.Width)
                    nInflateY = 0
                    nInflateX = 0
                    nInflateX = 0
                    nInflateY = 0
                    rectAspect = rect
                    If sSetupAspect > sMultipleAspect Then
                        ''Set the image MAINLY based on height
                        nInflateY = rect.Height / sSetupAspect
                        nInflateX = CInt((-(rect.Width - nInflateY) / 2))
                        rectAspect.Inflate(nInflateX, 0)
                    Else
                        ''Set the image based on width MAINLY
                        nInflateX = rect.Width * sSetupAspect
                        nInflateY = CInt((-(rect.Height - nInflateX) / 2))
                        rectAspect.Inflate(0, nInflateY)
                    End If
                    objGraphicsPartsDrg.DrawImage(objImagetGraphic, rectAspect)
                    objImagetGraphic.Dispose()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' The pen is set solid, or dotted when bDrawMirrorSolid is false, and is always left solid on
    ''' exit. Callers therefore get a solid pen back.
    ''' </summary>
    Private Sub MX_Model4Draw_Mirror(objGraphicsPartsDrg As Graphics, objPen As Pen, rect As Rectangle, nDrawMirrorDirn As DrawMirrorDirn, bDrawMirrorSolid As Boolean)

        objPen.DashStyle = Drawing2D.DashStyle.Solid
        If Not bDrawMirrorSolid Then objPen.DashStyle = Drawing2D.DashStyle.Dot
        Select Case nDrawMirrorDirn
            Case DrawMirrorDirn.DMD0_NONE
            Case DrawMirrorDirn.DMD1_LT_TO_RB
                objGraphicsPartsDrg.DrawLine(objPen, rect.Left, rect.Top, rect.Right, rect.Bottom)
            Case DrawMirrorDirn.DMD2_LB_TO_RT
                objGraphicsPartsDrg.DrawLine(objPen, rect.Left, rect.Bottom, rect.Right, rect.Top)
        End Select
        objPen.DashStyle = Drawing2D.DashStyle.Solid

    End Sub

    '*  Procedure: MX_Model4Draw_TextForRect
    '   Purpose: Draw two lines of text - positioned centrally
    '   Inputs:
    '   Outputs: Scale
    '   Version: V4.5.0b  21st April 2013

    Private Sub MX_Model4Draw_TextForRect(objGraphicsPartsDrg As Graphics, objBrush As Brush, objFont As Font, objPen As Pen, rect As Rectangle, szText1 As String, szText2 As String, bTextInRect As Boolean)

        '---- Draw two lines of text - positioned centrally
        If bTextInRect Then
            ' Both texts are joined into one string and centred both ways in the rectangle. Any CR
            ' LF inside them still breaks lines.
            Dim szLine As String = szText1 & " " & szText2
            MX_DrawText(szLine, objGraphicsPartsDrg, objFont, objBrush, rect, StringAlignment.Center, StringAlignment.Center)
        Else
            Dim nMidX As Integer
            Dim nBottY As Integer
            Dim nPosx, nPosY As Integer

            ' Outside the rectangle, the two lines are centred under it: the first 3 below the
            ' bottom and the second 12 lower. Example: Left 40, Width 60, Bottom 100 gives centre
            ' X 70 with Y 103 and 115.
            nBottY = rect.Bottom
            nMidX = rect.Left + rect.Width / 2
            nPosx = nMidX
            nPosY = nBottY + 3
            MX_DrawText(szText1, objGraphicsPartsDrg, objFont, objBrush, nPosx, nPosY, StringAlignment.Center)
            nPosY = nPosY + 12
            MX_DrawText(szText2, objGraphicsPartsDrg, objFont, objBrush, nPosx, nPosY, StringAlignment.Center)

        End If

    End Sub

    '*  Procedure: MX_SysTextChkFitDraw
    '   Purpose: Draw out one string
    '   Inputs:
    '   Outputs:
    '   Version: V4.5.0b  27th December 2012

    Private Function MX_SysTextChkFitDraw(objGraphicsPartsDrg As System.Drawing.Graphics, objBrush As Brush, objFont As Font, objPen As Pen, nSector As Integer, rectHolder As Rectangle, rectText As Rectangle, nMargin2 As Integer, szText As String) As Boolean

        '//  Draw out one string

        If MX_SysTextRectFits(rectHolder, rectText, nMargin2) Then
            ' The text rectangle is centred in the holder. Example: holder (0,0,200,100) and text
            ' 80x20 give X 60 and Y 40.
            rectText.X = CInt((rectHolder.Left + rectHolder.Right) / 2 - rectText.Width / 2)
            rectText.Y = CInt((rectHolder.Top + rectHolder.Bottom) / 2 - rectText.Height / 2)
            MX_SysTextDrawLightCtrl(objGraphicsPartsDrg, objBrush, objFont, objPen, rectText, 0, szText, StringAlignment.Center)
            Return True
        Else
            Return False
        End If
    End Function

End Module
