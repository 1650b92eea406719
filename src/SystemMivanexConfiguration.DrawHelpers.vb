' Answers questions about the configured system by comparing part numbers held at fixed module
' levels, and the lighting and layout settings, against part-number constants. It also keeps the
' diagnostic view's toggle flags, which DiagHitCheckButton flips when a click lands in one of two
' button rectangles. The geometry helpers shrink free text regions around drawn items, map drawing
' coordinates onto the canvas, and step and rotate vectors by quarter turns. Mivanex_SetupDrgDims
' fills a part-number-to-index dictionary and a matching array of drawing sizes, and it does this
' only while the dictionary is still empty.
Option Strict Off
Option Explicit On
Imports System.Collections.Generic

Partial Module SystemMivanexConfiguration

    ''' <summary>
    ''' Compares only sizes, never positions: the text fits when both its width and its height are
    ''' within the holder's size less nMargin2. For example, a 100x40 holder with nMargin2 10
    ''' accepts 90x30 text but rejects text 91 wide.
    ''' </summary>
    Private Function MX_SysTextRectFits(ByVal rectHolder As Rectangle, ByVal rectText As Rectangle, ByVal nMargin2 As Integer) As Boolean
        If (rectText.Width > rectHolder.Width - nMargin2 _
            Or rectText.Height > rectHolder.Height - nMargin2) Then
            Return False
        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' The miscellaneous and lighting-control text is tied to the info-box toggle, so it follows
    ''' whatever DiagHitCheckButton last set.
    ''' </summary>
    Private Function MX_HasSysTextLightCtrlMiscAny() As Boolean
        Return InDiagInfoBoxShowGet()
    End Function

    ''' <summary>
    ''' Every lighting type other than NONE counts as having lighting, including the combined
    ''' coax-and-ring type.
    ''' </summary>
    Public Function HasSysGotLighting() As Boolean
        If (SystemMivanexConfiguration.ConfigTypeLighting = SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_LIGHTING.NONE) Then
            Return False
        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' Any lighting type not listed here, including NONE, falls through to False.
    ''' </summary>
    Public Function HasSysGotLightingCoax() As Boolean
        Select Case (SystemMivanexConfiguration.ConfigTypeLighting)
            ' COAX_AND_RINGLIGHT makes both this and HasSysGotLightingRing return true.
            Case SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_LIGHTING.COAX, SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_LIGHTING.COAX_AND_RINGLIGHT
                Return True
        End Select
        Return False
    End Function

    Public Function HasSysGotLightingRing() As Boolean
        Select Case (SystemMivanexConfiguration.ConfigTypeLighting)
            Case SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_LIGHTING.RINGLIGHT, SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_LIGHTING.COAX_AND_RINGLIGHT
                Return True
        End Select
        Return False
    End Function

    Public Function DoesSysSupportTunableLensFocusModule() As Boolean
        ' Only entry 0 at the lower-module level is checked. These six manual and basic modules
        ' are separate from the stepper list in HasSysGotCtrlFocusBuiltIn, so no part number
        ' passes both checks.
        Dim szPartNos As String = SystemMivanexConfiguration.LvlPartNosZ(0, SystemMivanexConfiguration.MIVANEX_LEVEL.LVL4_LOWER_MODULE)
        If szPartNos = SystemMivanexConfiguration.OPTM_GR4_LFMOD_15MMFOCUS_MANUAL _
        OrElse szPartNos = SystemMivanexConfiguration.OPTM_GR4_LFMOD_BASIC _
        OrElse szPartNos = SystemMivanexConfiguration.OPTM_GR4_LFMOD_COAXILLUM _
        OrElse szPartNos = SystemMivanexConfiguration.OPTM_GR4_LFMOD_COAXILLUM_ANALYZER _
        OrElse szPartNos = SystemMivanexConfiguration.OPTM_GR4_LFMOD_COAXILLUM_5MMFOCUS_MANUAL _
        OrElse szPartNos = SystemMivanexConfiguration.OPTM_GR4_LFMOD_COAXILLUM_ANALYZER_5MMFOCUS_MANUAL _
         Then
            Return True
        End If
        Return False
    End Function

    Public Function HasSysGotCtrl() As Boolean
        ' Or evaluates both checks without short-circuiting, which is harmless because both only
        ' read configuration.
        If HasSysGotCtrlFocus() Or HasSysGotCtrlZoom() Then
            Return True
        End If
        Return False
    End Function

    Public Function HasSysGotCtrlFocus() As Boolean
        ' Focus control currently depends only on a built-in stepper focus module, so this gives
        ' the same result as HasSysGotCtrlFocusBuiltIn.
        If HasSysGotCtrlFocusBuiltIn() Then
            Return True
        End If
        Return False
    End Function

    Public Function HasSysGotTunableLensFocusModule() As Boolean
        ' Needs both a supporting lower module and the TunableLensFocusModule setting. If either
        ' is missing, the answer is False.
        If DoesSysSupportTunableLensFocusModule() And TunableLensFocusModule Then
            Return True
        End If
        Return False
    End Function

    Public Function HasSysGotCtrlFocusBuiltIn() As Boolean
        ' True only for the three stepper-driven lower modules at entry 0, which are the ones that
        ' carry motorised focus.
        Dim szPartNos As String = SystemMivanexConfiguration.LvlPartNosZ(0, SystemMivanexConfiguration.MIVANEX_LEVEL.LVL4_LOWER_MODULE)
        If szPartNos = SystemMivanexConfiguration.OPTM_GR4_LFMOD_15MMFOCUS_STEPPER _
        OrElse szPartNos = SystemMivanexConfiguration.OPTM_GR4_LFMOD_COAXILLUM_5MMFOCUS_STEPPER _
        OrElse szPartNos = SystemMivanexConfiguration.OPTM_GR4_LFMOD_COAXILLUM_ANALYZER_5MMFOCUS_STEPPER _
         Then
            Return True
        End If
        Return False
    End Function

    Public Function HasSysGotCtrlZoom() As Boolean
        ' Entry 0 at the zoom level is checked first. A stepper or FETURA zoom there is enough on
        ' its own.
        Dim szPartNos As String = SystemMivanexConfiguration.LvlPartNosZ(0, SystemMivanexConfiguration.MIVANEX_LEVEL.LVL3_ZOOM_MODULE)
        If szPartNos = SystemMivanexConfiguration.OPTM_GR3_ZOOMMOD_12_1_STEPPER _
        OrElse szPartNos = SystemMivanexConfiguration.OPTM_GR3_ZOOMMOD_7_1_STEPPER _
         OrElse szPartNos = SystemMivanexConfiguration.OPTM_GR3_ZOOMMOD_12_1_FETURA Then
            Return True
        Else
            ' A second zoom entry, index 1, is consulted only in the dual OCT2 layout. In every
            ' other layout a non-motorised entry 0 means False.
            If SystemMivanexConfiguration.ConfigTypeLayout = SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_LAYOUT.OCT2_DUAL_IN_LVL3ZM Then
                Dim szPartNos1 As String = SystemMivanexConfiguration.LvlPartNosZ(1, SystemMivanexConfiguration.MIVANEX_LEVEL.LVL3_ZOOM_MODULE)
                If szPartNos1 = SystemMivanexConfiguration.OPTM_GR3_ZOOMMOD_12_1_STEPPER _
                OrElse szPartNos1 = SystemMivanexConfiguration.OPTM_GR3_ZOOMMOD_7_1_STEPPER _
                 OrElse szPartNos1 = SystemMivanexConfiguration.OPTM_GR3_ZOOMMOD_12_1_FETURA Then
                    Return True
                End If
                Return False
            Else
            End If
        End If
        Return False
    End Function

    ''' <summary>
    ''' Counts motorised zoom modules, with a result from 0 to 2, using the same part set and layout
    ''' rule as HasSysGotCtrlZoom, so the count is above zero exactly when that function returns
    ''' True. For example, in the dual layout with a 12:1 stepper at index 0 and a manual zoom at
    ''' index 1, the count is 1.
    ''' </summary>
    Public Function SysCtrlStepperZoomNos() As Integer
        Dim nNos As Integer = 0
        Dim szPartNos0 As String = SystemMivanexConfiguration.LvlPartNosZ(0, SystemMivanexConfiguration.MIVANEX_LEVEL.LVL3_ZOOM_MODULE)
        If szPartNos0 = SystemMivanexConfiguration.OPTM_GR3_ZOOMMOD_12_1_STEPPER _
        OrElse szPartNos0 = SystemMivanexConfiguration.OPTM_GR3_ZOOMMOD_7_1_STEPPER _
         OrElse szPartNos0 = SystemMivanexConfiguration.OPTM_GR3_ZOOMMOD_12_1_FETURA Then
            nNos += 1
        End If
        ' Index 1 is examined only in the dual layout. Otherwise the count stays at the entry-0
        ' result.
        If SystemMivanexConfiguration.ConfigTypeLayout = SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_LAYOUT.OCT2_DUAL_IN_LVL3ZM Then
            Dim szPartNos1 As String = SystemMivanexConfiguration.LvlPartNosZ(1, SystemMivanexConfiguration.MIVANEX_LEVEL.LVL3_ZOOM_MODULE)
            If szPartNos1 = SystemMivanexConfiguration.OPTM_GR3_ZOOMMOD_12_1_STEPPER _
            OrElse szPartNos1 = SystemMivanexConfiguration.OPTM_GR3_ZOOMMOD_7_1_STEPPER _
             OrElse szPartNos1 = SystemMivanexConfiguration.OPTM_GR3_ZOOMMOD_12_1_FETURA Then
                nNos += 1
            End If
        Else
        End If
        Return nNos
    End Function

    Public Function HasSysGotMisc() As Boolean
        ' Miscellaneous items are reported only through the X95 stand flag.
        Return SysMiscX95Stand
    End Function

    ''' <summary>
    ''' Returns True when the click toggled a flag, so the caller can tell the click was used. The
    ''' component-drawing button is tested first, so a point inside both rectangles flips only that
    ''' flag.
    ''' </summary>
    Public Function DiagHitCheckButton(ByVal nX As Integer, ByVal nY As Integer) As Boolean
        If mRectInDiagCompDrgShow.Contains(nX, nY) Then
            SystemMivanexConfiguration.InDiagCompDrgsShowSet(Not SystemMivanexConfiguration.InDiagCompDrgsShowGet())
            Return True
        ElseIf mRectInDiagInfoBoxShow.Contains(nX, nY) Then
            InDiagInfoBoxShowSet(Not InDiagInfoBoxShowGet())
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Private, so in this code the flag changes only through the toggle in DiagHitCheckButton.
    ''' </summary>
    Private Sub InDiagCompDrgsShowSet(ByVal bInDiagCompDrgShow As Boolean)
        mbInDiagCompDrgShow = bInDiagCompDrgShow
    End Sub

    Public Function InDiagCompDrgsShowGet() As Boolean
        Return mbInDiagCompDrgShow
    End Function

    ''' <summary>
    ''' Private, like the component-drawing setter, so the info-box flag is changed only by a click
    ''' toggle.
    ''' </summary>
    Private Sub InDiagInfoBoxShowSet(ByVal bInDiagInfoBoxShow As Boolean)
        mbInDiagInfoBoxShow = bInDiagInfoBoxShow
    End Sub

    Public Function InDiagInfoBoxShowGet() As Boolean
        Return mbInDiagInfoBoxShow
    End Function

    ''' <summary>
    ''' Stores the spread mode as given, with no check of its value.
    ''' </summary>
    Public Sub CompDrgShowInSpreadSet(ByVal nDrgShowCompsInSpread As SystemMivanexConfiguration.DrgShowCompsInSpread)
        mnDrgShowCompsInSpread = nDrgShowCompsInSpread
    End Sub

    Public Function CompDrgShowInSpreadGet() As SystemMivanexConfiguration.DrgShowCompsInSpread
        Return mnDrgShowCompsInSpread
    End Function

    ''' <summary>
    ''' Shrinks six free text regions held in tRectRegion, indexes 0 to 5, so they avoid the item
    ''' list(nItem). Each call only trims the regions, so calling it once per item leaves them clear
    ''' of every item processed. The first item of branch 0 sets the outer bounds: regions 4, 2 and
    ''' 1 are cut to end at its left edge, and regions 5, 3 and 0 are cut to start at its right
    ''' edge.
    ''' </summary>
    Private Sub MX_TextRegionsAnalyse(ByVal nBranch As Integer, ByVal nItem As Integer, ByVal list As List(Of DrawItem), ByRef tRectRegion() As Rectangle)
        Dim rectText As Rectangle = list(nItem).tSCRect
        Dim nR As Integer
        Dim nB As Integer
        Dim nL As Integer
        Dim nT As Integer
        ' And evaluates both comparisons, which is harmless because both are plain integer tests.
        If (nBranch = 0 And nItem = 0) Then
            nL = rectText.Left
            SystemMivanexConfiguration.MX_TextRectFitToLeft(tRectRegion(4), nL)
            SystemMivanexConfiguration.MX_TextRectFitToLeft(tRectRegion(2), nL)
            SystemMivanexConfiguration.MX_TextRectFitToLeft(tRectRegion(1), nL)
            nR = rectText.Right
            SystemMivanexConfiguration.MX_TextRectFitToRight(tRectRegion(5), nR)
            SystemMivanexConfiguration.MX_TextRectFitToRight(tRectRegion(3), nR)
            SystemMivanexConfiguration.MX_TextRectFitToRight(tRectRegion(0), nR)
        Else
            ' Items with zero or negative width are ignored and leave the regions unchanged.
            If (rectText.Width > 0) Then
                nL = rectText.Left
                ' Regions 4 and 5 are always clipped sideways by later items, whether or not they
                ' overlap them.
                SystemMivanexConfiguration.MX_TextRectFitToLeft(tRectRegion(4), nL)
                nR = rectText.Right
                SystemMivanexConfiguration.MX_TextRectFitToRight(tRectRegion(5), nR)
                nT = rectText.Top
                ' Regions 2 and 3 are cut to end at the item's top only when they overlap it. For
                ' example, a region spanning y 0 to 100 and an item starting at y 60 leave a
                ' region of height 60.
                If (tRectRegion(2).IntersectsWith(rectText)) Then
                    SystemMivanexConfiguration.MX_TextRectFitAbove(tRectRegion(2), nT)
                End If
                If (tRectRegion(3).IntersectsWith(rectText)) Then
                    SystemMivanexConfiguration.MX_TextRectFitAbove(tRectRegion(3), nT)
                End If
                nB = rectText.Bottom
                ' Regions 1 and 0 are cut to begin at the item's bottom, again only when they
                ' overlap.
                If (tRectRegion(1).IntersectsWith(rectText)) Then
                    SystemMivanexConfiguration.MX_TextRectFitBelow(tRectRegion(1), nB)
                End If
                If (tRectRegion(0).IntersectsWith(rectText)) Then
                    SystemMivanexConfiguration.MX_TextRectFitBelow(tRectRegion(0), nB)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Moves the left edge right to nObjRight. For example, X 10 and width 50 with nObjRight 30
    ''' give delta 20, width 30 and X 30. If the cut removes the whole width, the width is clamped
    ''' to 0 and X keeps its old value.
    ''' </summary>
    Private Sub MX_TextRectFitToRight(ByRef tRectText As Rectangle, ByVal nObjRight As Integer)
        Dim nDelta As Integer = nObjRight - tRectText.Left
        ' A rectangle already starting at or to the right of nObjRight is left unchanged.
        If nDelta <= 0 Then
            Exit Sub
        End If
        tRectText.Width -= (nDelta + 0)
        If (tRectText.Width <= 0) Then
            tRectText.Width = 0
        Else
            tRectText.X = (nObjRight + 0)
        End If
    End Sub

    ''' <summary>
    ''' Pulls the right edge back to nObjLeft and keeps X. For example, X 10 and width 50, so right
    ''' edge 60, with nObjLeft 40 give width 30. Empty rectangles are skipped, and a width that
    ''' would go negative is clamped to 0.
    ''' </summary>
    Private Sub MX_TextRectFitToLeft(ByRef tRectText As Rectangle, ByVal nObjLeft As Integer)
        If (tRectText.Width <= 0) Then
            Exit Sub
        End If
        Dim nDelta As Integer = tRectText.Right - nObjLeft
        If nDelta <= 0 Then
            Exit Sub
        End If
        tRectText.Width -= (nDelta + 0)
        If (tRectText.Width <= 0) Then
            tRectText.Width = 0
        End If
    End Sub

    ''' <summary>
    ''' Pulls the bottom edge up to nObjTop and keeps Y. For example, Y 0 and height 100 with
    ''' nObjTop 60 give height 60. Empty rectangles are skipped, and a negative height is clamped to
    ''' 0.
    ''' </summary>
    Private Sub MX_TextRectFitAbove(ByRef tRectText As Rectangle, ByVal nObjTop As Integer)
        If (tRectText.Height <= 0) Then
            Exit Sub
        End If
        Dim nDelta As Integer = tRectText.Bottom - nObjTop
        If nDelta <= 0 Then
            Exit Sub
        End If
        tRectText.Height -= (nDelta + 0)
        If (tRectText.Height < 0) Then
            tRectText.Height = 0
        End If
    End Sub

    ''' <summary>
    ''' Moves the top edge down to nObjBot. For example, Y 0 and height 100 with nObjBot 30 give Y
    ''' 30 and height 70. Y is moved before the height is clamped, so a fully covered region ends up
    ''' at nObjBot with height 0.
    ''' </summary>
    Private Sub MX_TextRectFitBelow(ByRef tRectText As Rectangle, ByVal nObjBot As Integer)
        If (tRectText.Height <= 0) Then
            Exit Sub
        End If
        Dim nDelta As Integer = nObjBot - tRectText.Top
        If nDelta <= 0 Then
            Exit Sub
        End If
        tRectText.Y = (nObjBot + 0)
        tRectText.Height -= (nDelta + 0)
        If (tRectText.Height < 0) Then
            tRectText.Height = 0
        End If
    End Sub

    ''' <summary>
    ''' Accessor for the stored gap. Both it and its setter are private to this module.
    ''' </summary>
    Private Function DrawRectVectGap() As Integer
        Return mnDrawRectVectGap
    End Function

    Private Sub DrawRectVectGapSet(ByVal nGap As Integer)
        mnDrawRectVectGap = nGap
    End Sub

    Public Sub AlterSFExtra()
        ' The extra factor is 1, so both axes keep the same scale and the aspect ratio.
        msSF_ExtrA = 1.0!
    End Sub

    ''' <summary>
    ''' Shifts drawing X by the canvas X offset.
    ''' </summary>
    Private Function DrawCnvCoordX(ByVal nXIn As Integer) As Integer
        Return mnDrawCnvOffsetX + nXIn
    End Function

    ''' <summary>
    ''' Flips the Y axis: drawing Y grows upward while canvas Y grows downward. For example, offset
    ''' 500 and Y 100 give canvas Y 400.
    ''' </summary>
    Private Function DrawCnvCoordY(ByVal nYIn As Integer) As Integer
        Return mnDrawCnvOffsetY - nYIn
    End Function

    ''' <summary>
    ''' Together with DrawValSin, gives the cosine of a quarter-turn direction: UP 1, DOWN -1, and 0
    ''' for RIGHT, LEFT or any other value.
    ''' </summary>
    Private Function DrawValCos(ByVal tDirn As DrawDirection) As Single
        Select Case (tDirn)
            Case DrawDirection.DD0_UP
                Return 1
            Case DrawDirection.DD2_DOWN
                Return -1
        End Select
        Return 0
    End Function

    ''' <summary>
    ''' The sine is -1 for RIGHT and 1 for LEFT, so RIGHT acts as a clockwise quarter turn from UP
    ''' in drawing coordinates.
    ''' </summary>
    Private Function DrawValSin(ByVal tDirn As DrawDirection) As Single
        Select Case (tDirn)
            Case DrawDirection.DD1_RIGHT
                Return -1
            Case DrawDirection.DD3_LEFT
                Return 1
        End Select
        Return 0
    End Function

    ''' <summary>
    ''' Rotates the offset (lLenX, lLenY) by the direction and adds it to coordIn. For example,
    ''' RIGHT with lLenX 10 and lLenY 20 from (0,0) gives X = 0 + 0 - 20*(-1) = 20 and Y = 0 +
    ''' 10*(-1) + 0 = -10. CInt rounds halves to the nearest even integer.
    ''' </summary>
    Private Function DrawValVectorCalc(ByVal coordIn As Point, ByVal lLenX As Single, ByVal lLenY As Single, ByVal tDirn As DrawDirection) As Point
        Dim coordOut As Point = New Point
        Dim lCos As Single = DrawValCos(tDirn)
        Dim lSin As Single = DrawValSin(tDirn)
        coordOut.X = CInt(coordIn.X + lLenX * lCos - lLenY * lSin)
        coordOut.Y = CInt(coordIn.Y + lLenX * lSin + lLenY * lCos)
        Return coordOut
    End Function

    ''' <summary>
    ''' Steps the direction one quarter turn. Clockwise adds 1 and wraps LEFT back to UP, while
    ''' anticlockwise subtracts 1 and wraps UP to LEFT. The wrap cases mean the arithmetic relies on
    ''' UP being the lowest of four consecutive values and LEFT the highest. Any other handedness
    ''' value returns the direction unchanged.
    ''' </summary>
    Private Function DrawChangeDir(ByVal dirnOld As DrawDirection, ByVal nHand As MIVANEX_ACCESS_HANDEDNESS) As DrawDirection
        Dim dirnRet As DrawDirection = dirnOld
        Select Case (nHand)
            Case MIVANEX_ACCESS_HANDEDNESS.ANTICLOCKWISE
                If (dirnOld = DrawDirection.DD0_UP) Then
                    dirnRet = DrawDirection.DD3_LEFT
                Else
                    dirnRet -= 1
                End If
            Case MIVANEX_ACCESS_HANDEDNESS.CLOCKWISE
                If (dirnOld = DrawDirection.DD3_LEFT) Then
                    dirnRet = DrawDirection.DD0_UP
                Else
                    dirnRet += 1
                End If
        End Select
        Return dirnRet
    End Function

    Public Sub Mivanex_SetupDrgDims()
        ' Builds the table only once. Once any part is registered, later calls return at once, and
        ' each part's index is set by its position in the list below.
        If mdictDrgDim.Count > 0 Then
            Exit Sub
        End If
        MX_DrawMakeKeyForDrgDim(OPTM_GR6_LENS_MACRO)
        MX_DrawMakeKeyForDrgDim(OPTM_GR5_LENS_0_4x)
        MX_DrawMakeKeyForDrgDim(OPTM_GR5_LENS_0_5x)
        MX_DrawMakeKeyForDrgDim(OPTM_GR5_LENS_0_67x)
        MX_DrawMakeKeyForDrgDim(OPTM_GR5_LENS_1_0x)
        MX_DrawMakeKeyForDrgDim(OPTM_GR5_LENS_1_25x)
        MX_DrawMakeKeyForDrgDim(OPTM_GR5_LENS_1_43x)
        MX_DrawMakeKeyForDrgDim(OPTM_GR5_LENS_1_67x)
        MX_DrawMakeKeyForDrgDim(OPTM_GR5_LENS_2_0x)
        MX_DrawMakeKeyForDrgDim(OPTM_GR5_LENS_3_0x)
        MX_DrawMakeKeyForDrgDim(OPTM_GR5_LENS_4_0x)
        MX_DrawMakeKeyForDrgDim(OPTM_GR5_LENS_ADAPTER)
        MX_DrawMakeKeyForDrgDim(OPTM_GR5_LENS_LWD_APO_2x)
        MX_DrawMakeKeyForDrgDim(OPTM_GR5_LENS_LWD_APO_5x)
        MX_DrawMakeKeyForDrgDim(OPTM_GR5_LENS_LWD_APO_10x)
        MX_DrawMakeKeyForDrgDim(OPTM_GR5_LENS_LWD_APO_20x)
        MX_DrawMakeKeyForDrgDim(OPTM_GR5_LENS_LWD_APO_50x)
        MX_DrawMakeKeyForDrgDim(OPTM_GR5_LENS_LWD_HIRES_5x)
        MX_DrawMakeKeyForDrgDim(OPTM_GR5_LENS_LWD_HIRES_10x)
        MX_DrawMakeKeyForDrgDim(OPTM_GR5_LENS_LWD_HIRES_20x)

        MX_DrawMakeKeyForDrgDim(OPTM_GR4_LFMOD_15MMFOCUS_MANUAL)
        MX_DrawMakeKeyForDrgDim(OPTM_GR4_LFMOD_15MMFOCUS_STEPPER)
        MX_DrawMakeKeyForDrgDim(OPTM_GR4_LFMOD_BASIC)
        MX_DrawMakeKeyForDrgDim(OPTM_GR4_LFMOD_FLUOR_HOLDER_LOWER)
        MX_DrawMakeKeyForDrgDim(OPTM_GR4_LFMOD_FLUOR_HOLDER_UPPER)
        MX_DrawMakeKeyForDrgDim(OPTM_GR4_LFMOD_COAXILLUM)
        MX_DrawMakeKeyForDrgDim(OPTM_GR4_LFMOD_COAXILLUM_ANALYZER)
        MX_DrawMakeKeyForDrgDim(OPTM_GR4_LFMOD_COAXILLUM_5MMFOCUS_MANUAL)
        MX_DrawMakeKeyForDrgDim(OPTM_GR4_LFMOD_COAXILLUM_ANALYZER_5MMFOCUS_MANUAL)
        MX_DrawMakeKeyForDrgDim(OPTM_GR4_LFMOD_COAXILLUM_5MMFOCUS_STEPPER)
        MX_DrawMakeKeyForDrgDim(OPTM_GR4_LFMOD_COAXILLUM_ANALYZER_5MMFOCUS_STEPPER)
        MX_DrawMakeKeyForDrgDim(OPTM_GR4_LFMOD_TUNABLE_LENS_FOCUS_MOD)

        MX_DrawMakeKeyForDrgDim(OPTM_GR3_ZOOMMOD_7_1_MANUAL)
        MX_DrawMakeKeyForDrgDim(OPTM_GR3_ZOOMMOD_7_1_MANUAL_DETENT)
        MX_DrawMakeKeyForDrgDim(OPTM_GR3_ZOOMMOD_7_1_STEPPER)
        MX_DrawMakeKeyForDrgDim("35-07-20-000")
        MX_DrawMakeKeyForDrgDim(OPTM_GR3_ZOOMMOD_12_1_MANUAL)
        MX_DrawMakeKeyForDrgDim(OPTM_GR3_ZOOMMOD_12_1_MANUAL_DETENT)
        MX_DrawMakeKeyForDrgDim(OPTM_GR3_ZOOMMOD_12_1_STEPPER)
        MX_DrawMakeKeyForDrgDim(OPTM_GR3_ZOOMMOD_12_1_FETURA)

        MX_DrawMakeKeyForDrgDim(OPTM_GR2_CAMTUBE_0_4x)
        MX_DrawMakeKeyForDrgDim(OPTM_GR2_CAMTUBE_0_5x)
        MX_DrawMakeKeyForDrgDim(OPTM_GR2_CAMTUBE_0_6x)
        MX_DrawMakeKeyForDrgDim(OPTM_GR2_CAMTUBE_0_8x)
        MX_DrawMakeKeyForDrgDim(OPTM_GR2_CAMTUBE_1_0x)
        MX_DrawMakeKeyForDrgDim(OPTM_GR2_CAMTUBEMINI_0_8x)
        MX_DrawMakeKeyForDrgDim(OPTM_GR2_CAMTUBEMINI_1_0x)
        MX_DrawMakeKeyForDrgDim(OPTM_GR2_CAMTUBEMINI_1_5x)
        MX_DrawMakeKeyForDrgDim(OPTM_GR2_CAMTUBEMINI_2_0x)
        MX_DrawMakeKeyForDrgDim(OPTM_GR2_CAMTUBEMINI_2_5x)
        MX_DrawMakeKeyForDrgDim(OPTM_GR2_CAMTUBEMINI_3_0x)
        MX_DrawMakeKeyForDrgDim(OPTM_GR2_CAMTUBE_CLAMP)

        MX_DrawMakeKeyForDrgDim(OPTM_GR1_CAMADAPT_EOS)
        MX_DrawMakeKeyForDrgDim(OPTM_GR1_CAMADAPT_F)
        MX_DrawMakeKeyForDrgDim(OPTM_GR1_CAMADAPT_C)
        MX_DrawMakeKeyForDrgDim(OPTM_GR1_CAMADAPT_4_3)
        MX_DrawMakeKeyForDrgDim(OPTM_GR1_CAMADAPT_4_3_MICRO)
        MX_DrawMakeKeyForDrgDim(OPTM_GR1_CAMADAPT_SONY)
        MX_DrawMakeKeyForDrgDim(OPTM_GR1_CAMADAPT_PENTAX_K)

        MX_DrawMakeKeyForDrgDim(OPTM_ACCESSORY_50_50_CUBE)
        MX_DrawMakeKeyForDrgDim(OPTM_ACCESSORY_MIRROR_CUBE)
        MX_DrawMakeKeyForDrgDim(OPTM_ACCESSORY_MIRROR_CUBE_ADAPTER)
        MX_DrawMakeKeyForDrgDim(OPTM_ACCESSORY_INLINE_MOUNT)
        MX_DrawMakeKeyForDrgDim(OPTM_ACCESSORY_25MM_FILTER_HOLDER)
        MX_DrawMakeKeyForDrgDim(OPTM_ACCESSORY_ADJUSTABLE_IRIS)

        MX_DrawMakeKeyForDrgDim(MIVANEX_LIGHT_COAX_LED)
        MX_DrawMakeKeyForDrgDim(MIVANEX_LIGHT_COAX_LED_90deg)
        MX_DrawMakeKeyForDrgDim(MIVANEX_LIGHT_COAX_HALO_POLARISER)
        MX_DrawMakeKeyForDrgDim(MIVANEX_LIGHT_COAX_HALO_LAMPHOUSE)
        MX_DrawMakeKeyForDrgDim(MIVANEX_LIGHT_COAX_HALO_FIBER_ADAPTER)
        MX_DrawMakeKeyForDrgDim(MIVANEX_LIGHT_COAX_HALO_FIBER)
        MX_DrawMakeKeyForDrgDim(MIVANEX_LIGHT_FIBRE_HALO_SOURCE_110V)
        MX_DrawMakeKeyForDrgDim(MIVANEX_LIGHT_FIBRE_HALO_SOURCE_220V)
        MX_DrawMakeKeyForDrgDim(MIVANEX_LIGHT_FIBRE_LED_SOURCE)

        MX_DrawMakeKeyForDrgDim(MIVANEX_LIGHT_OBLIQ_RING_LED)
        MX_DrawMakeKeyForDrgDim(MIVANEX_LIGHT_OBLIQ_RING_LED_ADAPTER)
        MX_DrawMakeKeyForDrgDim(MIVANEX_LIGHT_OBLIQ_RING_HALO_FIBER)
        MX_DrawMakeKeyForDrgDim(MIVANEX_LIGHT_OBLIQ_RING_HALO_FIBER_ADAPTER)
        MX_DrawMakeKeyForDrgDim(MIVANEX_LIGHT_OBLIQ_RING_HALO_FIBER_OBJ)

        MX_DrawMakeKeyForDrgDim(MIVANEX_CONTROL_POWER)
        MX_DrawMakeKeyForDrgDim(MIVANEX_CONTROL_OEM_BOARD)
        MX_DrawMakeKeyForDrgDim(MIVANEX_CONTROL_FOCUS_ADAPTER_BOARD)

        MX_DrawMakeKeyForDrgDim(MIVANEX_CONTROL_CORD_USA)
        MX_DrawMakeKeyForDrgDim(MIVANEX_CONTROL_CORD_EU)
        MX_DrawMakeKeyForDrgDim(MIVANEX_CONTROL_CORD_UK)

        MX_DrawMakeKeyForDrgDim(MIVANEX_STAND_X95)

    End Sub
    ''' <summary>
    ''' Registers one part number. Its index is the dictionary count before the Add, so indexes run
    ''' 0, 1, 2 in call order, and the array slot with the same index holds its graphic keys and
    ''' sizes.
    ''' </summary>
    Private Sub MX_DrawMakeKeyForDrgDim(ByVal szPartNos As String)
        Dim tDrgDim As SystemMivanexConfiguration.DrgDims = New SystemMivanexConfiguration.DrgDims
        Dim nDim As Integer = mdictDrgDim.Count
        mdictDrgDim.Add(szPartNos, nDim)
        Dim nNos As Integer = nDim + 1
        ' The upper bound is set one past the slot about to be written. For example, the first
        ' part has nDim 0, so the array gets elements 0 and 1 and only element 0 is filled.
        ReDim Preserve mtDrgDims(nNos)
        Dim nPart As Integer = nDim
        mtDrgDims(nPart).szGraphicKeyGrouped = _
                SystemMivanexConfiguration.MX_DrawingKeyAsEleGrouped(szPartNos)
        mtDrgDims(nPart).szGraphicKeyIndiv = _
                SystemMivanexConfiguration.MX_DrawingKeyAsEleIndiv(szPartNos)
        ' The width and height fields are passed to MX_DrawEle_SetSizeDrgRect, and its Boolean
        ' result becomes bDefined. The halves below are computed afterwards from whatever those
        ' fields then hold.
        mtDrgDims(nPart).bDefined = _
            SystemMivanexConfiguration.MX_DrawEle_SetSizeDrgRect(mtDrgDims(nPart).lWidth, mtDrgDims(nPart).lHeight, szPartNos)
        ' Division gives a Double, and CInt rounds halves to the nearest even integer. For
        ' example, a height of 5 gives 2 and a height of 7 gives 4.
        mtDrgDims(nPart).lHalfHeight = CInt(mtDrgDims(nPart).lHeight / 2)
        mtDrgDims(nPart).lHalfWidth = CInt(mtDrgDims(nPart).lWidth / 2)
    End Sub
End Module
