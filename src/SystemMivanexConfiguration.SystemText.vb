' Turns a configured system into drawing keys, printable part text and a drawn picture on a
' caller's Graphics. MX_DrawSystem runs a fixed sequence: lay out both branches at unit size,
' scale into the sub-window, optionally frame it, add the system text, then draw. It restores the
' caller's transform at the end. The text builders assemble lettered sections for control, coaxial
' light, ring light and miscellaneous parts, each listing its parts through MX_SysTextPrep at the
' requested text amount. The length text reads mtDrawMinMaxBr1 and mtDrawMinMaxBr2, which
' MX_Model1SetupUnscaled resets and fills, so it reflects the last layout run.
Option Explicit On
Option Strict On

Imports System.Drawing.Drawing2D

Partial Module SystemMivanexConfiguration
    ''' <summary>
    ''' Builds a drawing key from a group prefix plus the part code with hyphens turned into
    ''' underscores, so "35-07-20-000" becomes "..._35_07_20_000". Codes matching no Case yield an
    ''' empty string, which callers must treat as no key.
    ''' </summary>
    Private Function MX_DrawingKeyAsEleIndiv(szPartCode As String) As String
        ' szPartCode must not be Nothing, because Replace is called on it before any Case is
        ' tested.
        Dim szIndiv As String = szPartCode.Replace("-", "_")

        Select Case szPartCode
            Case OPTM_GR6_LENS_MACRO
                Return "mivanex_Gr6_MACRO" & szIndiv

            Case OPTM_GR5_LENS_0_4x, OPTM_GR5_LENS_0_5x, OPTM_GR5_LENS_0_67x _
                , OPTM_GR5_LENS_1_0x, OPTM_GR5_LENS_1_25x, OPTM_GR5_LENS_1_43x _
                , OPTM_GR5_LENS_2_0x, OPTM_GR5_LENS_3_0x, OPTM_GR5_LENS_4_0x
                Return "mivanex_Gr5_" & szIndiv
            Case OPTM_GR5_LENS_ADAPTER
                Return "mivanex_Gr5_ObjAdp_" & szIndiv
            Case OPTM_GR5_LENS_LWD_APO_2x, OPTM_GR5_LENS_LWD_APO_5x _
                , OPTM_GR5_LENS_LWD_APO_10x, OPTM_GR5_LENS_LWD_APO_20x, OPTM_GR5_LENS_LWD_APO_50x
                Return "mivanex_Gr5_APO_" & szIndiv
            Case OPTM_GR5_LENS_LWD_HIRES_5x, OPTM_GR5_LENS_LWD_HIRES_10x, OPTM_GR5_LENS_LWD_HIRES_20x
                Return "mivanex_Gr5_HIRES_" & szIndiv

            Case OPTM_GR4_LFMOD_15MMFOCUS_MANUAL, OPTM_GR4_LFMOD_15MMFOCUS_STEPPER _
                , OPTM_GR4_LFMOD_BASIC, OPTM_GR4_LFMOD_FLUOR_HOLDER_LOWER, OPTM_GR4_LFMOD_FLUOR_HOLDER_UPPER _
                , OPTM_GR4_LFMOD_COAXILLUM, OPTM_GR4_LFMOD_COAXILLUM_ANALYZER _
                , OPTM_GR4_LFMOD_COAXILLUM_5MMFOCUS_MANUAL, OPTM_GR4_LFMOD_COAXILLUM_ANALYZER_5MMFOCUS_MANUAL _
                , OPTM_GR4_LFMOD_COAXILLUM_5MMFOCUS_STEPPER, OPTM_GR4_LFMOD_COAXILLUM_ANALYZER_5MMFOCUS_STEPPER _
                , OPTM_GR4_LFMOD_TUNABLE_LENS_FOCUS_MOD
                Return "mivanex_Gr4_" & szIndiv

            ' Select Case stops at the first matching Case, so the literal "35-07-20-000" listed
            ' here gets the Gr3 prefix even though it is also listed among the accessories.
            Case OPTM_GR3_ZOOMMOD_7_1_MANUAL, OPTM_GR3_ZOOMMOD_7_1_MANUAL_DETENT, OPTM_GR3_ZOOMMOD_7_1_STEPPER, "35-07-20-000" _
                , OPTM_GR3_ZOOMMOD_12_1_MANUAL, OPTM_GR3_ZOOMMOD_12_1_MANUAL_DETENT, OPTM_GR3_ZOOMMOD_12_1_STEPPER _
                , OPTM_GR3_ZOOMMOD_12_1_FETURA
                Return "mivanex_Gr3_" & szIndiv

            Case OPTM_GR2_CAMTUBE_0_4x, OPTM_GR2_CAMTUBE_0_5x, OPTM_GR2_CAMTUBE_0_6x, OPTM_GR2_CAMTUBE_0_8x, OPTM_GR2_CAMTUBE_1_0x
                Return "mivanex_Gr2_" & szIndiv
            Case OPTM_GR2_CAMTUBEMINI_0_8x, OPTM_GR2_CAMTUBEMINI_1_0x _
                , OPTM_GR2_CAMTUBEMINI_1_5x, OPTM_GR2_CAMTUBEMINI_2_0x, OPTM_GR2_CAMTUBEMINI_2_5x, OPTM_GR2_CAMTUBEMINI_3_0x
                Return "mivanex_Gr2_Mini_" & szIndiv
            Case OPTM_GR2_CAMTUBE_CLAMP
                Return "mivanex_Gr2_Clamp_" & szIndiv

            Case OPTM_GR1_CAMADAPT_EOS, OPTM_GR1_CAMADAPT_F, OPTM_GR1_CAMADAPT_C _
                , OPTM_GR1_CAMADAPT_4_3, OPTM_GR1_CAMADAPT_4_3_MICRO, OPTM_GR1_CAMADAPT_SONY, OPTM_GR1_CAMADAPT_PENTAX_K
                Return "mivanex_Gr1_" & szIndiv

            Case OPTM_ACCESSORY_50_50_CUBE, OPTM_ACCESSORY_MIRROR_CUBE, OPTM_ACCESSORY_MIRROR_CUBE_ADAPTER _
                , OPTM_ACCESSORY_INLINE_MOUNT, OPTM_ACCESSORY_25MM_FILTER_HOLDER, "35-07-20-000", OPTM_ACCESSORY_ADJUSTABLE_IRIS
                Return "mivanex_Access_" & szIndiv

            Case MIVANEX_LIGHT_COAX_LED, MIVANEX_LIGHT_COAX_LED_90deg, MIVANEX_LIGHT_COAX_HALO_POLARISER _
                , MIVANEX_LIGHT_COAX_HALO_LAMPHOUSE, MIVANEX_LIGHT_COAX_HALO_FIBER_ADAPTER, MIVANEX_LIGHT_COAX_HALO_FIBER _
                , MIVANEX_LIGHT_FIBRE_HALO_SOURCE_110V, MIVANEX_LIGHT_FIBRE_HALO_SOURCE_220V, MIVANEX_LIGHT_FIBRE_LED_SOURCE _
                , MIVANEX_LIGHT_OBLIQ_RING_LED, MIVANEX_LIGHT_OBLIQ_RING_LED_ADAPTER, MIVANEX_LIGHT_OBLIQ_RING_HALO_FIBER _
                , MIVANEX_LIGHT_OBLIQ_RING_HALO_FIBER_ADAPTER, MIVANEX_LIGHT_OBLIQ_RING_HALO_FIBER_OBJ
                Return "mivanex_Light_" & szIndiv

            Case Else
                Return ""
        End Select
    End Function

    ''' <summary>
    ''' The steps run in a fixed order: the unscaled layout resets and rebuilds both branches'
    ''' extents and lengths before scaling, border, text and drawing use the Graphics.
    ''' </summary>
    Private Sub MX_DrawSystem(ByRef lSystem As Integer, objGraphicsPartsDrg As Graphics, objBrush As Brush, objFont As Font _
                             , objFontSmall As Font, objPen As Pen _
                             , tRectPict As Rectangle, tRectSubWin As Rectangle, bDrawBorder As Boolean)
        ' Interpolation is set on the caller's Graphics and is not put back afterwards, unlike the
        ' transform.
        objGraphicsPartsDrg.InterpolationMode = InterpolationMode.HighQualityBicubic
        ' Graphics.Transform returns a copy of the matrix, so the scaling and text shifts made
        ' below do not alter this saved value.
        Dim tTransformPrev As Matrix = objGraphicsPartsDrg.Transform

        MX_Model1SetupUnscaled()
        MX_Model2Scale(objGraphicsPartsDrg, objBrush, objFont, objFontSmall, objPen, tRectSubWin)
        MX_Model3DrawBorder(objGraphicsPartsDrg, objPen, tRectSubWin, bDrawBorder)

        MX_Model4SysText(objGraphicsPartsDrg, objBrush, objFont, objFontSmall, objPen, tRectSubWin)

        MX_Model4Draw(objGraphicsPartsDrg, objBrush, objFont, objFontSmall, objPen, tRectSubWin)
        ' Restore the caller's transform (the printed page's scale under Mono) so later drawing on
        ' the same Graphics is not affected by the text shifts.
        objGraphicsPartsDrg.Transform = tTransformPrev

    End Sub
    ''' <summary>
    ''' Draws a frame 5 pixels outside the sub-window on every side. A sub-window at (10,10) sized
    ''' 100x50 gives a frame at (5,5) sized 110x60. Rectangle is a value type, so tRectSubWin itself
    ''' is unchanged.
    ''' </summary>
    Private Sub MX_Model3DrawBorder(objGraphicsPartsDrg As Graphics, objPen As Pen, tRectSubWin As Rectangle, bDrawBorder As Boolean)

        If Not bDrawBorder Then Exit Sub

        Dim tRectBorder As Rectangle = tRectSubWin
        tRectBorder.Inflate(5, 5)
        objGraphicsPartsDrg.DrawRectangle(objPen, tRectBorder)

    End Sub

#Region "System Text"

    ''' <summary>
    ''' Joins the non-optical sections, each prefixed by a letter from nIndex, separated by one
    ''' blank line, then appends the length data. nIndex only advances when a section is emitted, so
    ''' letters stay consecutive: with control and miscellaneous present but no lighting, they read
    ''' A) and B).
    ''' </summary>
    Private Function MX_SysTextPrepLightCtrlAll(nTextAmount As SYS_TEXT_AMOUNT) As String
        Dim nIndex As Integer = 0
        Dim szLine As String = ""
        Dim szCtrl As String = ""
        Dim szTextLine As String = ""
        Dim szHeader As String

        If HasSysGotCtrl() Then
            ' szLine is still empty here, so no break is added and the control section always
            ' starts the string.
            If Not szLine = "" Then szCtrl = szCtrl & vbCrLf & vbCrLf
            szTextLine = MX_SysTextPrepCtrl(nTextAmount)
            If Not szTextLine = "" Then
                szCtrl = szCtrl & Chr(Asc("A") + nIndex) & ") " & szTextLine
                nIndex += 1
            End If
        End If

        ' And evaluates both sides, so SysLightUserSuppliedKit is called even when there is no
        ' lighting; a kit the user supplies gets no section.
        If HasSysGotLighting() And Not SysLightUserSuppliedKit(MIVANEX_SYS_LIGHT.COAXIAL) Then
            szTextLine = MX_SysTextPrepLight(nTextAmount, MIVANEX_SYS_LIGHT.COAXIAL)
            If Not szTextLine = "" Then
                If Not szCtrl = "" Then szCtrl = szCtrl & vbCrLf & vbCrLf
                szTextLine = Chr(Asc("A") + nIndex) & ") " & szTextLine
                nIndex += 1
            End If
            ' When the light text is empty this appends nothing and no letter is used.
            szCtrl = szCtrl & szTextLine
        End If

        If HasSysGotLighting() And Not SysLightUserSuppliedKit(MIVANEX_SYS_LIGHT.RING) Then
            szTextLine = MX_SysTextPrepLight(nTextAmount, MIVANEX_SYS_LIGHT.RING)
            If Not szTextLine = "" Then
                If Not szCtrl = "" Then szCtrl = szCtrl & vbCrLf & vbCrLf
                szTextLine = Chr(Asc("A") + nIndex) & ") " & szTextLine
                nIndex += 1
            End If
            szCtrl = szCtrl & szTextLine
        End If

        ' The miscellaneous section always takes a letter, because MX_SysTextPrepMisc returns at
        ' least its heading even for an empty part list.
        If HasSysGotMisc() Then
            If Not szCtrl = "" Then szCtrl = szCtrl & vbCrLf & vbCrLf
            szCtrl = szCtrl & Chr(Asc("A") + nIndex) & ") " & MX_SysTextPrepMisc(nTextAmount)
            nIndex += 1
        End If

        ' Three line breaks leave two blank lines between the lettered sections and the length
        ' data.
        If Not szCtrl = "" Then szCtrl = szCtrl & vbCrLf & vbCrLf & vbCrLf

        ' The length text always has a heading, so szLine is not empty here; the header below is
        ' added only when at least one lettered section exists.
        szLine = szCtrl & MX_SysTextPrepDims(nTextAmount)
        If Not szLine = "" Then
            szHeader = ""
            If Not szCtrl = "" Then szHeader = vbCrLf & "NON OPTICAL ITEMS:" & vbCrLf
            szLine = szHeader & szLine
        End If

        MX_SysTextPrepLightCtrlAll = szLine

    End Function
    ''' <summary>
    ''' Returns an empty string when the chosen light has no parts. Otherwise it returns a heading,
    ''' long for FULL and short for the other amounts, followed by the part lines.
    ''' </summary>
    Private Function MX_SysTextPrepLight(nTextAmount As SYS_TEXT_AMOUNT, nLight As MIVANEX_SYS_LIGHT) As String
        Dim tList As List(Of String)
        Dim szLight As String = ""
        MX_SysTextPrepLight = ""

        tList = SysLightPartsAllGet(nLight)
        If tList.Count > 0 Then
            Select Case nTextAmount
                Case SYS_TEXT_AMOUNT.FULL
                    If nLight = MIVANEX_SYS_LIGHT.COAXIAL Then szLight = "COAXIAL LIGHT SYSTEM" Else szLight = "RING LIGHT SYSTEM"
                Case Else
                    If nLight = MIVANEX_SYS_LIGHT.COAXIAL Then szLight = "COAX LIGHT" Else szLight = "RING LIGHT"
            End Select
            szLight = szLight & MX_SysTextPrep(tList, nTextAmount)

            MX_SysTextPrepLight = szLight
        End If
    End Function
    ''' <summary>
    ''' Both text amounts use the same heading, so only the part lines differ by amount.
    ''' </summary>
    Private Function MX_SysTextPrepMisc(nTextAmount As SYS_TEXT_AMOUNT) As String
        Select Case nTextAmount
            Case SYS_TEXT_AMOUNT.FULL
                MX_SysTextPrepMisc = "MISCELLANEOUS"
            Case Else
                MX_SysTextPrepMisc = "MISCELLANEOUS"
        End Select
        MX_SysTextPrepMisc = MX_SysTextPrepMisc & MX_SysTextPrep(SysMiscPartsAllGet(), nTextAmount)

    End Function
    ''' <summary>
    ''' Writes the length data from the branch extents. Single layouts give one total for branch 1;
    ''' other layouts give three lines per branch. A length of 245.6 formats as "246mm". ReDim(3)
    ''' makes four headings, of which indices 0 to 2 are filled.
    ''' </summary>
    Private Function MX_SysTextPrepDims(nTextAmount As SYS_TEXT_AMOUNT) As String
        Dim szLine, szHdng() As String
        Dim nBr As Integer
        Dim tDrawMinMaxBr As DrawMinMax
        ReDim szHdng(3)

        MX_SysTextPrepDims = ""
        szLine = ""
        Select Case nTextAmount
            Case SYS_TEXT_AMOUNT.FULL
                szLine = "UNFOLDED LENGTH DATA"
                szHdng(0) = "tip to camera:"
                szHdng(1) = "tip to splitter:"
                szHdng(2) = "splitter to camera:"
            Case Else
                szLine = "LENGTH DATA"
                szHdng(0) = "full:"
                szHdng(1) = "tip/splitter:"
                szHdng(2) = "splitter/camera:"
        End Select

        If ConfigTypeLayout = MIVANEX_CONFIG_TYPE_LAYOUT.OCT0_SINGLE Then
            szLine = szLine & vbCrLf & _
                     szHdng(0) & Format(mtDrawMinMaxBr1.tDrawLengths.sDLenTot, "0mm")
        Else
            For nBr = 0 To 1
                If nBr = 0 Then tDrawMinMaxBr = mtDrawMinMaxBr1 Else tDrawMinMaxBr = mtDrawMinMaxBr2
                ' Format(nBr + 1, "0   ") yields "1   " or "2   ", padding the branch number
                ' before the first heading.
                szLine = szLine & vbCrLf & _
                         "Branch " & Format(nBr + 1, "0   ") & szHdng(0) & Format(tDrawMinMaxBr.tDrawLengths.sDLenTot, "0mm ")
                szLine = szLine & vbCrLf & _
                         szHdng(1) & Format(tDrawMinMaxBr.tDrawLengths.sDLenToSplitter, "0mm")
                szLine = szLine & vbCrLf & _
                         szHdng(2) & Format(tDrawMinMaxBr.tDrawLengths.sDLenFromSplitter, "0mm")
                ' A blank line separates the two branch blocks, and only the first block gets one.
                If nBr = 0 Then szLine = szLine & vbCrLf
            Next
        End If
        MX_SysTextPrepDims = szLine

    End Function
    ''' <summary>
    ''' Every part line is preceded by a line break, so a non-empty result starts on a new line
    ''' below the caller's heading. An empty list gives an empty string.
    ''' </summary>
    Private Function MX_SysTextPrep(tListParts As List(Of String), nTextAmount As SYS_TEXT_AMOUNT) As String
        Dim szPart As String = ""
        Dim szPartNo As String = ""
        Dim szSysPart As String = ""
        Dim nPart As Integer

        For nPart = 0 To tListParts.Count - 1
            szPart = tListParts(nPart)
            ' The shown number comes from Customisation.CustomPartNos_UIOnly for the part, not
            ' from the raw code in the list.
            szPartNo = Customisation.CustomPartNos_UIOnly(szPart)

            Select Case nTextAmount
                Case SYS_TEXT_AMOUNT.FULL
                    ' FULL shows description and part number, DESC_ONLY shows only the description,
                    ' CODE_ONLY shows only the part number; any other amount adds nothing.
                    szSysPart = szSysPart & vbCrLf & Mivanex_PartDesc(szPart) & OPTM_PRINT_EMPTY & szPartNo
                Case SYS_TEXT_AMOUNT.DESC_ONLY
                    szSysPart = szSysPart & vbCrLf & Mivanex_PartDesc(szPart)
                Case SYS_TEXT_AMOUNT.CODE_ONLY
                    szSysPart = szSysPart & vbCrLf & szPartNo
            End Select
        Next

        MX_SysTextPrep = szSysPart

    End Function
    ''' <summary>
    ''' Builds the control section from the lists, flag and count left by SysCtrlPartsAllGet. A
    ''' count of 0 returns an empty string so the caller skips the section and its letter. Any count
    ''' other than 0, 1 or 2 keeps the singular heading.
    ''' </summary>
    Private Function MX_SysTextPrepCtrl(nTextAmount As SYS_TEXT_AMOUNT) As String
        Dim bBW As Boolean
        Dim nBr As Integer
        Dim szCtrlText As String = "CONTROL SYSTEM"
        Dim szSysPart As String
        Dim tListControl As List(Of String) = New List(Of String)
        Dim tListDims As List(Of String) = New List(Of String)

        SysCtrlPartsAllGet(tListControl, tListDims, bBW, nBr)

        szSysPart = ""
        Select Case nBr
            Case 0    'no control part exists
                Return ""
            Case 1  'one control part exists
                szCtrlText = "CONTROL SYSTEM"
            Case 2  'two control parts exist
                szCtrlText = "CONTROL SYSTEMS"
        End Select

        ' When bBW is set, the tListDims lines are placed before the control part lines.
        If bBW Then
            'B&W and colours in use
            szCtrlText = szCtrlText & MX_SysTextPrep(tListDims, nTextAmount)
            szSysPart = ""
        End If 'bBW

        'one or both control parts may exist
        szCtrlText = szCtrlText & MX_SysTextPrep(tListControl, nTextAmount)

        Return szCtrlText

    End Function
    ''' <summary>
    ''' Measures the text with the given font and returns a rectangle at the origin, padded by
    ''' nBorder on each side. With a border of 4, a measured 120.4 by 18.6 rounds through CInt to
    ''' 120 by 19 and becomes 128 by 27.
    ''' </summary>
    Private Function MX_SysTextSize(objGraphicsPartsDrg As Graphics, objFont As Font, szText As String, nBorder As Integer) As Rectangle
        Dim sSize As SizeF = New SizeF
        Dim nBorderBoth As Integer = 2 * nBorder
        sSize = objGraphicsPartsDrg.MeasureString(szText, objFont)
        MX_SysTextSize = New Rectangle(0, 0, CInt(sSize.Width), CInt(sSize.Height))
        MX_SysTextSize.Width = MX_SysTextSize.Width + nBorderBoth
        MX_SysTextSize.Height = MX_SysTextSize.Height + nBorderBoth

    End Function

#End Region

    ''' <summary>
    ''' Lays out both branches at unit size (user space, Y up, lower lens at the origin). The
    ''' extents and lengths are reset first, because the part routines only ever widen and add to
    ''' them. Branch 2 is always laid out: its parts below the splitter stay hidden, and in the
    ''' single layout all of them do; only dual layouts scale and draw it.
    ''' </summary>
    Private Sub MX_Model1SetupUnscaled()

        'Extents start at the origin, counts and lengths at 0
        mtDrawMinMaxBr1 = New DrawMinMax(0, 0, 0)
        mtDrawMinMaxBr2 = New DrawMinMax(0, 0, 0)

        ' Index 0 pairs with the branch 1 list and extents and index 1 with branch 2, and branch 1
        ' is laid out first.
        Call MX_Model1SetupBr(0, mtListDrawItemsBr1, mtDrawMinMaxBr1)
        Call MX_Model1SetupBr(1, mtListDrawItemsBr2, mtDrawMinMaxBr2)

    End Sub

End Module
