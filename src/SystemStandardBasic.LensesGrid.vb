' Fills two controls that summarise the candidate lenses and lays out the lens markers on the
' plot. A compact ListBox of pass/fail flags sits over the distances plot, and a DataGridView
' holds one read-only row per lens, with colour-coded fit cells. Both controls walk the lenses in
' the display order given by mcolLensInListHitChk. Each reads the mtLensesSTD entry and fetches
' the lens record with LensGet. The plot helpers share module state in mtLensMarkerBoxes and
' mtLensMarkers. The linking pass (LensesPlot_04...) must run before the display pass
' (LensesPlot_05...), because the display pass reads the box membership, show flags, captions and
' rectangles that the linking pass writes.
Imports System.Drawing.Drawing2D

Partial Module SystemStandardBasic
    '-----------------------------------------------------------------------------------
    ' PROCEDURE:    LensesListDisplay()
    ' DESCRIPTION:  Displays a list of lenses with their fit indicators
    '-----------------------------------------------------------------------------------
    Sub LensesListDisplay(ByVal lstLenses As ListBox, ByVal picSysRes As PictureBox)
        Dim i As Integer, j As Integer
        Dim nLensMarker As Integer, nLensNos As Integer
        Dim sTEMP As String
        Dim nSpacing As Integer, nHeight As Integer, nBottom As Integer, nRight As Integer, nItemCount As Integer
        Dim nPlotNo As Integer
        Dim tLens As Lenses.LensData
        Dim tLensMagStatus As LensMagRange
        Dim sTempObjDia As Single, sTempObj As Single, sTempSensor As Single, sOMMax As Single

        ' A hidden list reports a height of 0 in BLS_LensListHeight, so the stored height never
        ' describes a list that is not on screen.
        If BLS_ShowLenses() = False Then BLS_LensListHeight = 0 : lstLenses.Visible = False : Exit Sub

        ' With no lenses selected the list is hidden in the same way, and no items are built.
        If BLS_MultiLensNos() = 0 Then BLS_LensListHeight = 0 : lstLenses.Visible = False : Exit Sub
        nLensNos = BLS_MultiLensNos()

        ' Each row takes the ListBox item height plus one pixel. For example, an ItemHeight of 13
        ' gives a spacing of 14. The distances plot's outline is the anchor for the list's
        ' position.
        nSpacing = lstLenses.ItemHeight + 1 : sTEMP = "" : nPlotNo = PlotType.DISTANCES

        ' The outline's bottom and right edges are in picture-box coordinates. They are offset by
        ' the picture box's own position below.
        nBottom = mtPlotData(nPlotNo).tOutlineRect.Bottom : nRight = mtPlotData(nPlotNo).tOutlineRect.Right
        ' The key parameters are read once for the whole list. sTempObjDia is the first argument
        ' to LensObjSizeMaxCalc, and the sensor and object dimensions are the values tested
        ' against each lens.
        sTempObjDia = BLS_KeyParamValMagAbs : sTempSensor = BLS_KeyParamValDimSensor : sTempObj = BLS_KeyParamValDimObj

        With lstLenses
            ' The list grows with the lens count up to 11 rows, and extra lenses scroll. For
            ' example, 4 lenses at spacing 14 give a height of 56, and 20 lenses give 154.
            .Height = If(nLensNos < 11, nLensNos, 11) * nSpacing

            ' Height must be set before Top and Left because both use .Height and .Width. This
            ' places the list's bottom-right corner 4 pixels inside the plot outline, converted
            ' into the parent's coordinates.
            .Top = picSysRes.Top + nBottom - .Height - 4
            .Left = picSysRes.Left + nRight - .Width - 4
            With .Items
                .Clear()
                For i = 1 To nLensNos
                    ' mcolLensInListHitChk maps the 1-based display position i to an index into
                    ' mtLensesSTD. The list order follows that mapping, not the order of
                    ' mtLensesSTD.
                    nLensMarker = mcolLensInListHitChk(i) : j = nLensMarker
                    tLensMagStatus = mtLensesSTD(j).nMagRangeStatus
                    Dim nPtrLens As Integer : nPtrLens = mtLensesSTD(j).lPtrLens
                    tLens = LensGet(nPtrLens)

                    ' Each item reads like "name [flags]", with one letter per test inside the
                    ' brackets.
                    sTEMP = tLens.szName & " ["

                    Select Case tLensMagStatus
                        ' A leading "r" is added only for the two reversed in-range statuses, so
                        ' the bracket holds either three or four letters.
                        Case LensMagRange.enLMV_2IN_RANGE_REV, LensMagRange.enLMV_3IN_RANGE_REV_EXTENDED : sTEMP = sTEMP & "r"
                    End Select

                    'MAG RANGE FITS?
                    Select Case tLensMagStatus
                        ' Only the out-of-range status gives "x". Extended and reversed statuses
                        ' still count as fitting and give "y".
                        Case LensMagRange.enLMV_4OUT_OF_RANGE : sTEMP = sTEMP & "x"
                        Case Else : sTEMP = sTEMP & "y"
                    End Select

                    'SENSOR COVERS
                    If sTempSensor > tLens.sImgSizeDesign Then sTEMP = sTEMP & "x" Else sTEMP = sTEMP & "y"

                    'FIELD COVERS
                    sOMMax = LensObjSizeMaxCalc(sTempObjDia, tLens.sImgSizeDesign)
                    ' The letter before this one is "x" when the sensor dimension exceeds the
                    ' lens's design image size. This letter is "x" when the object dimension
                    ' exceeds the maximum object size for that image size. Equal values pass both
                    ' tests. For example, a reversed in-range lens with sensor 11 against image
                    ' size 16 and object 50 against a maximum of 40 gives "name [ryyx]".
                    If sTempObj > sOMMax Then sTEMP = sTEMP & "x" Else sTEMP = sTEMP & "y"

                    sTEMP = sTEMP & "]"
                    .Add((sTEMP))
                Next i
            End With
            .Visible = True
            ' The height is recorded only after the list is filled and shown, so
            ' BLS_LensListHeight matches the visible control.
            BLS_LensListHeight = lstLenses.Height
        End With

        Exit Sub

    End Sub

    '-----------------------------------------------------------------------------------
    ' PROCEDURE:    LensesGridDisplay()
    ' DESCRIPTION:  Displays a grid of lens information
    '-----------------------------------------------------------------------------------
    Public Sub LensesGridDisplay(ByVal grdLensData As DataGridView)
        ' i is typed as the column enum, so the same variable drives column creation, cell slots
        ' and AutoResizeColumn indices.
        Dim i As BSD_LensDataCols, j As Integer, k As Integer, nLensNos As Integer
        Dim sTempObjDieFromRef As Single, sTempSWD As Single
        Dim nItem As Short, nWidth As Integer, nAlignment As Integer
        Dim bVisible As Boolean, bFloatPoint As Boolean, bCreateButton As Boolean
        Dim szFormat As String, szColHeaderPost As String, nFontsize As Integer, szFontName As String, nFontStyle As FontStyle
        ' Slots 0 to 12 are indexed by column enum value up to enLDC_Select_Last, so the bound must
        ' stay at least that value. SetValues fills cells in array order.
        Dim sValues(12) As Object, sValue As Single, sValue2 As Single, Row As DataGridViewRow
        Dim nLens As Integer, nLensMarker As Integer
        Dim tLens As Lenses.LensData, tMagStatus As LensMagRange
        Dim sOMMax As Single, sTempObjDiaFromMax As Single

        szFormat = "" : szColHeaderPost = "" : szFontName = ""
        nFontStyle = FontStyle.Regular : szColHeaderPost = "" : nFontsize = 8 : nLensMarker = 11

        'SENSOR PARAMETERS
        sTempObjDieFromRef = BLS_KeyParamValMagAbs
        ' sTempObjDieFromRef is passed to LensesGridContentNum as its sMag argument, and sTempSWD
        ' as its sObjDistTheory argument, which is used for the FWD column.
        sTempSWD = BLS_KeyParamValDistFWD

        With grdLensData
            ' Turning off the new-row placeholder keeps the row count equal to the lens count, so
            ' row j-1 always belongs to display position j.
            .AllowUserToAddRows = False : .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            With .Columns
                ' Columns are rebuilt on every call, so each column's index equals its enum value.
                ' Row.Cells(i), sValues(k) and AutoResizeColumn(i) all rely on this.
                .Clear()
                For i = BSD_LensDataCols.enLDC_SysNos To BSD_LensDataCols.enLDC_Select_Last
                    ' The defaults are reapplied before each column's overrides. Because the
                    ' format, visibility and font variables are shared across loop passes, this
                    ' stops one column's settings from leaking into the next.
                    LensesGridColDefaults(i, szFormat, nWidth, nAlignment, bFloatPoint, bVisible, szFontName, nFontsize, nFontStyle)
                    Select Case i
                        Case BSD_LensDataCols.enLDC_SysNos : bVisible = True
                        Case BSD_LensDataCols.enLDC_LensName : nAlignment = DataGridViewContentAlignment.MiddleCenter : nFontStyle = FontStyle.Bold
                        Case BSD_LensDataCols.enLDC_Orientation : nAlignment = DataGridViewContentAlignment.MiddleLeft
                        Case BSD_LensDataCols.enLDC_EFL : szFormat = "0.##mm" : bFloatPoint = True
                        Case BSD_LensDataCols.enLDC_FWD : szFormat = "0.0mm" : bFloatPoint = True
                        Case BSD_LensDataCols.enLDC_ObjCirc : szFormat = "0.##mm" : bFloatPoint = True
                        Case BSD_LensDataCols.enLDC_ImageCirc : szFormat = "0.##mm" : bFloatPoint = True
                        ' The minimum object distance column is hidden when the key parameters
                        ' describe a line sensor.
                        Case BSD_LensDataCols.enLDC_MOD : szFormat = "0.00mm" : bFloatPoint = True : bVisible = Not (BLS_KeyParamLineSensor)
                        Case BSD_LensDataCols.enLDC_Mag
                            ' The Mag column is still created and filled so that column indices
                            ' stay aligned, but it is never shown.
                            bVisible = False
                        Case BSD_LensDataCols.enLDC_MagRange : bVisible = True
                        ' Price appears only when HasCosts reports costs are available.
                        Case BSD_LensDataCols.enLDC_Price : bVisible = HasCosts()
                    End Select
                    ' The final column is a button column whose header comes from CameraGridHeader
                    ' rather than LensesGridColHeader.
                    If i = BSD_LensDataCols.enLDC_Select_Last Then
                        .Add(DGV_CreateColButton(CameraGridHeader(i, szColHeaderPost), nWidth, bVisible))
                    Else
                        .Add(DGV_CreateCol(LensesGridColHeader(i, szColHeaderPost), szFormat, nWidth, nAlignment, bFloatPoint, bVisible, szFontName, nFontsize, nFontStyle))
                    End If
                Next i
            End With

            .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter : .RowHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.BottomRight
            ' The row header is fixed at 50 pixels to hold the 1-based row number set below.
            .RowHeadersWidth = 50

            'SET VALUES OF EACH RECORD STORED
            nLensNos = BLS_MultiLensNos()
            With .Rows
                For j = 1 To nLensNos
                    ' k is overwritten with the column index in the inner loop. nLensMarker
                    ' therefore keeps the mtLensesSTD index for the numeric-content call.
                    nLensMarker = mcolLensInListHitChk(j) : k = nLensMarker
                    tMagStatus = mtLensesSTD(k).nMagRangeStatus
                    nLens = mtLensesSTD(k).lPtrLens
                    tLens = LensGet(nLens)
                    ' Add() appends one blank row. With the placeholder row disabled, it lands at
                    ' index j-1.
                    .Add()
                    nItem = j - 1
                    ' The row header shows the 1-based display position, not the mtLensesSTD
                    ' index.
                    .Item(nItem).HeaderCell.Value = CStr(j)

                    For i = BSD_LensDataCols.enLDC_SysNos To BSD_LensDataCols.enLDC_Select_Last
                        ' This converts the enum column to the integer slot that SetValues maps
                        ' onto the cell with the same index.
                        k = i
                        Select Case i
                            Case BSD_LensDataCols.enLDC_ObjCirc, BSD_LensDataCols.enLDC_ImageCirc, _
                                BSD_LensDataCols.enLDC_EFL, BSD_LensDataCols.enLDC_FWD, BSD_LensDataCols.enLDC_MOD, _
                                BSD_LensDataCols.enLDC_Mag
                                ' Numeric columns hold Single values so the grid can apply the
                                ' per-column format, such as "0.##mm". This call receives the
                                ' mtLensesSTD index, while the text call below receives the
                                ' display position j.
                                sValues(k) = LensesGridContentNum(nLensMarker, tLens, i, sTempObjDieFromRef, sTempSWD)
                            ' Text cells are padded with one space on each side.
                            Case Else : sValues(k) = " " & LensesGridContent(j, tLens, i, tMagStatus) & " "
                        End Select
                    Next i
                    ' SetValues fills cells from index 0 in array order. The row is then locked
                    ' against editing.
                    Row = .Item(nItem) : Row.SetValues(sValues) : Row.ReadOnly = True : Row = Nothing
                Next j
            End With

            ' The loop stops at Price, so the button column keeps the width it was created with.
            ' Lens name, orientation and every column after orientation size to their displayed
            ' cells while ignoring headers. Only the remaining columns below orientation also fit
            ' their header text.
            For i = BSD_LensDataCols.enLDC_SysNos To BSD_LensDataCols.enLDC_Price
                Select Case i
                    Case BSD_LensDataCols.enLDC_LensName, BSD_LensDataCols.enLDC_Orientation : .AutoResizeColumn(i, DataGridViewAutoSizeColumnMode.DisplayedCellsExceptHeader)
                    Case Is > BSD_LensDataCols.enLDC_Orientation : .AutoResizeColumn(i, DataGridViewAutoSizeColumnMode.DisplayedCellsExceptHeader)
                    Case Else : .AutoResizeColumn(i, DataGridViewAutoSizeColumnMode.DisplayedCells)
                End Select
            Next i

            'COLOUR CHANGE ACCORDING
            '11 - CIRCULAR IMAGE COVERAGE
            '12 - CIRCULAR OBJECT COVERAGE (SYSTEM OR FOV + SENSSOR ASPECT RATIO)
            '13 - SYSTEM MAG RANGE
            sValue = BLS_KeyParamValDimSensor : sValue2 = BLS_KeyParamValDimObj
            ' Colouring is a second pass over the finished rows. It repeats the same display-order
            ' mapping so that row j-1 is tested against the same lens whose values it shows.
            For j = 1 To nLensNos
                nLensMarker = mcolLensInListHitChk(j) : k = nLensMarker
                nLens = mtLensesSTD(k).lPtrLens : tMagStatus = mtLensesSTD(k).nMagRangeStatus
                tLens = LensGet(nLens)
                nItem = j - 1 : Row = .Rows.Item(nItem)

                '13
                i = BSD_LensDataCols.enLDC_MagRange
                Select Case tMagStatus
                    ' In-range statuses, forward or reversed, show green, as on the plot. Extended
                    ' range statuses show yellow. Every other status, including out of range,
                    ' shows red.
                    Case LensMagRange.enLMV_0IN_RANGE, LensMagRange.enLMV_2IN_RANGE_REV : Row.Cells(i).Style.BackColor = Color.Chartreuse
                    Case LensMagRange.enLMV_1IN_RANGE_EXTENDED, LensMagRange.enLMV_3IN_RANGE_REV_EXTENDED : Row.Cells(i).Style.BackColor = Color.Yellow
                    Case Else : Row.Cells(i).Style.BackColor = Color.Red
                End Select

                '11
                i = BSD_LensDataCols.enLDC_ImageCirc
                ' The image-circle cell turns red when the sensor dimension exceeds the design
                ' image size, and an equal size stays green. For example, a sensor of 17.6 against
                ' an image size of 16 gives red.
                If sValue > tLens.sImgSizeDesign Then
                    Row.Cells(i).Style.BackColor = Color.Red
                Else
                    Row.Cells(i).Style.BackColor = Color.Chartreuse
                End If

                '12
                If sTempObjDieFromRef <> 0 Then
                    ' When the key magnification parameter is 0, the object-circle cell keeps its
                    ' default colour. Otherwise it is tested with the same LensObjSizeMaxCalc call
                    ' that fills its value, so the number and its colour agree.
                    i = BSD_LensDataCols.enLDC_ObjCirc : sTempObjDiaFromMax = LensObjSizeMaxCalc(sTempObjDieFromRef, tLens.sImgSizeDesign)
                    If sValue2 > sTempObjDiaFromMax Then Row.Cells(i).Style.BackColor = Color.Red Else Row.Cells(i).Style.BackColor = Color.Chartreuse
                End If
                ' The row reference is released before the next pass picks up the next row.
                Row = Nothing
            Next j
        End With

    End Sub

    '-----------------------------------------------------------------------------------
    Private Function LensesGridContent(ByVal nLens As Integer, ByVal tLens As Lenses.LensData, ByVal nItem As BSD_LensDataCols, ByVal nMagRangeStatus As LensMagRange) As String

        ' Returns the text cells. nLens here is the 1-based display position, which is shown as
        ' the row's number.
        Select Case nItem
            Case BSD_LensDataCols.enLDC_SysNos : Return Format$(nLens, "0")
            Case BSD_LensDataCols.enLDC_LensName : Return tLens.szName
            Case BSD_LensDataCols.enLDC_Orientation

                ' A lens that cannot be reversed always reads "Standard", whatever its range
                ' status. The trailing space keeps these labels the same width as the padding
                ' style used in the grid.
                If IsLensReversible(tLens) = False Then Return "Standard "

                Select Case nMagRangeStatus
                    ' For a reversible lens, only the two reversed in-range statuses read
                    ' "Reverse", and every other status reads "Forward".
                    Case LensMagRange.enLMV_2IN_RANGE_REV, LensMagRange.enLMV_3IN_RANGE_REV_EXTENDED : Return "Reverse "
                    Case Else : Return "Forward "
                End Select

            ' Infinity f-numbers are shown with at most one decimal. For example, 2.8 gives
            ' "F/2.8" and 4 gives "F/4".
            Case BSD_LensDataCols.enLDC_FNos : Return "F/" & Format$(tLens.sFNosInfin, "0.#")
            Case BSD_LensDataCols.enLDC_MagRange

                Dim sResOptScale As Single, sTolLower As Single, sTolUpper As Single, sTolLowerABS As Single, sTolUpperABS As Single
                ' Both tolerances start at 0. If MagMaxMinModifiedStandard leaves them there, the
                ' cell ends up empty.
                sResOptScale = Requirements.ReqsGetResOptMagScale() : sTolLower = 0 : sTolUpper = 0

                Dim bAllowanceForLensReverse As Boolean
                ' The reverse allowance passed on is true only for a reversible lens whose status
                ' is one of the reversed in-range values.
                If IsLensReversible(tLens) = False Then
                    bAllowanceForLensReverse = False
                Else
                    Select Case nMagRangeStatus
                        Case LensMagRange.enLMV_2IN_RANGE_REV, LensMagRange.enLMV_3IN_RANGE_REV_EXTENDED : bAllowanceForLensReverse = True
                        Case Else : bAllowanceForLensReverse = False
                    End Select
                End If

                ' The scaled range shown in the cell is read from sTolLower and sTolUpper after
                ' this call, using the lens's stored minimum and maximum magnification.
                MagMaxMinModifiedStandard(sResOptScale, tLens.sMagMin, tLens.sMagMax, _
                    bAllowanceForLensReverse, _
                    sTolUpper, sTolLower)

                ' If both tolerances are zero, the case drops through to the empty-string return
                ' at the end.
                If System.Math.Abs(sTolLower) > 0 Or System.Math.Abs(sTolUpper) > 0 Then
                    ' When the lens's stored minimum magnification is 0, the upper end is printed
                    ' as the literal "0" instead of the formatted sTolUpper.
                    If tLens.sMagMin = 0 Then
                        Return FormatMag(sTolLower, "x") & " to 0"
                    Else
                        Return FormatMag(sTolLower, "x") & " to " & FormatMag(sTolUpper, "x")
                    End If
                End If

            Case BSD_LensDataCols.enLDC_Price
                ' The cost is shown with up to two decimals and the currency symbol appended. For
                ' example, 120.5 gives "120.5" followed by the symbol.
                Return Format$(tLens.sCost, "0.##") & GetCurrSymb()
        End Select

        ' Columns not handled above, and a magnification range with both tolerances at zero, give
        ' an empty cell.
        Return ""

    End Function

    '-----------------------------------------------------------------------------------
    Private Function LensesGridContentNum(ByVal nLensSTD As Integer, ByVal tLens As Lenses.LensData, _
                                        ByVal nItem As BSD_LensDataCols, _
                                        ByVal sMag As Single, ByVal sObjDistTheory As Single) As Single

        ' Returns the Single values for the numeric columns. sMag is the key magnification
        ' parameter and sObjDistTheory is the key working-distance parameter.
        Select Case nItem
            Case BSD_LensDataCols.enLDC_EFL : Return getOMLensEFL(tLens, sMag)
            Case BSD_LensDataCols.enLDC_FWD
                Dim bPrismType As Boolean, sPrismLen As Single
                ' The prism module length is looked up from the lens's prism flag, while the
                ' prism-type switch passed to CalcFWD is fixed at False.
                sPrismLen = GetPrismModuleLen(tLens.bLensFlag_Prism) : bPrismType = False
                Return CalcFWD(tLens, sObjDistTheory, sMag, sPrismLen, bPrismType)

            ' This is the same maximum object size that drives the object-circle colour test, so
            ' the displayed limit and its colour are consistent.
            Case BSD_LensDataCols.enLDC_ObjCirc : Return LensObjSizeMaxCalc(sMag, tLens.sImgSizeDesign)  'No margin!
            Case BSD_LensDataCols.enLDC_ImageCirc : Return tLens.sImgSizeDesign
            Case BSD_LensDataCols.enLDC_MOD : Return tLens.sMOD

        End Select

    End Function

    '-----------------------------------------------------------------------------------
    Private Sub LensesGridColDefaults(ByVal nCol As Integer, ByRef szFormat As String, ByRef nWidth As Integer, ByRef nAlignment As Integer, _
                                     ByRef bFloatPoint As Boolean, ByRef bVisible As Boolean, _
                                     ByRef szFontName As String, ByRef nFontsize As Integer, ByRef nFontStyle As FontStyle)

        ' Baseline for every column: visible, right-aligned, not floating point, no format, and
        ' Arial 8 regular. LensesGridDisplay then overrides individual settings per column.
        bVisible = True : nAlignment = DataGridViewContentAlignment.MiddleRight : bFloatPoint = False : szFormat = ""
        ' The column index is narrowed to Short for the width table.
        nWidth = LensesGridColWidth(CShort(nCol)) : szFontName = "Arial" : nFontsize = 8 : nFontStyle = FontStyle.Regular

    End Sub

    '-----------------------------------------------------------------------------------
    Private Function LensesGridColWidth(ByRef nItem As Short) As Short

        ' Widths in pixels at creation time. Columns not listed, including the button column, get
        ' 50. Most columns are later resized to their content by AutoResizeColumn.
        Select Case nItem
            Case BSD_LensDataCols.enLDC_SysNos : Return 20
            Case BSD_LensDataCols.enLDC_LensName : Return 130
            Case BSD_LensDataCols.enLDC_Orientation : Return 70
            Case BSD_LensDataCols.enLDC_FNos : Return 35
            Case BSD_LensDataCols.enLDC_ObjCirc : Return 45 'FIELD COVERAGE
            Case BSD_LensDataCols.enLDC_ImageCirc : Return 45 'SENSOR COVERAGE
            Case BSD_LensDataCols.enLDC_EFL : Return 50
            Case BSD_LensDataCols.enLDC_FWD : Return 50
            Case BSD_LensDataCols.enLDC_Mag : Return 60
            Case BSD_LensDataCols.enLDC_MOD : Return 60  'MOD
            Case BSD_LensDataCols.enLDC_MagRange : Return 60
            Case BSD_LensDataCols.enLDC_Price : Return 50
            Case Else : Return 50
        End Select

    End Function

    '-----------------------------------------------------------------------------------
    Private Function LensesGridColHeader(ByRef nItem As BSD_LensDataCols, ByVal szPostFix As String) As String

        ' szPostFix is appended to every header, and a column not listed gets the postfix alone.
        ' LensesGridDisplay passes an empty postfix.
        Select Case nItem
            Case BSD_LensDataCols.enLDC_SysNos : Return "#" & szPostFix
            Case BSD_LensDataCols.enLDC_LensName : Return "Lens Name" & szPostFix
            Case BSD_LensDataCols.enLDC_Orientation : Return "Orientation" & szPostFix
            Case BSD_LensDataCols.enLDC_ObjCirc : Return "Max object dia" & szPostFix
            Case BSD_LensDataCols.enLDC_ImageCirc : Return "Max image dia" & szPostFix
            Case BSD_LensDataCols.enLDC_EFL : Return "EFL real" & szPostFix
            Case BSD_LensDataCols.enLDC_FWD : Return "FWD real" & szPostFix
            Case BSD_LensDataCols.enLDC_FNos : Return "F/Nos" & szPostFix
            Case BSD_LensDataCols.enLDC_MOD : Return "Min object dist" & szPostFix
            Case BSD_LensDataCols.enLDC_Mag : Return "Mag" & szPostFix
            ' When the resolution-optimised scale exceeds 1, the header shows it rounded to a
            ' whole number. For example, a scale of 2 gives "Mag range [scaled: 2x]".
            Case BSD_LensDataCols.enLDC_MagRange : Return "Mag range" & _
                                    If(Requirements.ReqsGetResOptMagScale() > 1.0F, " [scaled: " & Format$(Requirements.ReqsGetResOptMagScale(), "0x]"), "") & szPostFix
            Case BSD_LensDataCols.enLDC_Price : Return "Price" & szPostFix
            Case Else : Return szPostFix
        End Select

    End Function

    '##################################################################################
    ' PLOT ROUTINES - LENSES
    '##################################################################################

#Region "PLOT - LENSES"

    '-----------------------------------------------------------------------------------
    Private Sub LensesPlot_01FindPlotLims(ByVal nPlot As PlotType, ByVal nAxis As AxisTypeLocation, _
                               ByRef sPlotXMin As Single, ByRef sPlotXMax As Single, _
                               ByRef sPlotLog10YMin As Single, ByRef sPlotLog10YMax As Single, ByRef sPlotYMin As Single, ByRef sPlotYMax As Single, _
                               ByRef nXPixMin As Integer, ByRef nXPixMax As Integer)

        ' Lens plots reuse the sensor plot's limits, so both share the same axis ranges and pixel
        ' span.
        SensorPlot_01FindPlotLims(nPlot, nAxis, sPlotXMin, sPlotXMax, sPlotLog10YMin, sPlotLog10YMax, sPlotYMin, sPlotYMax, nXPixMin, nXPixMax)

    End Sub

    '-----------------------------------------------------------------------------------
    Private Sub LensesPlot_02DEBUG_FindLensesPositions(ByVal objGraphics As Graphics, _
                                     ByVal objFont As Font, ByVal objFontSmall As Font, _
                                     ByVal objPen As Pen, ByVal objBrush As Brush, _
                                     ByVal nPlot As PlotType, ByVal bDebug As Boolean, _
                                     ByVal sPlotLog10YMin As Single, ByVal sPlotLog10YMax As Single, ByVal sPlotYMin As Single, ByVal sPlotYMax As Single, _
                                     ByVal nXPixMin As Integer, ByVal nXPixMax As Integer)

        ' The sensor-names right axis is the one used to convert EFL values into Y pixels.
        Dim nAxis As AxisTypeLocation : nAxis = AxisTypeLocation.RIGHT_SENSORNAMES
        Dim nLens As Integer, nLensNo As Long, i As Integer, j As Integer, nYPixEFL As Integer, sEFL As Single, sEFLstr As String, sLog10EFL As Single, nYPixTextMaxM As Integer
        Dim sTempObjDia As Single, TEMPsizeObj As SizeF, nDimHeight As Integer, nYL As Integer, nYH As Integer, sPlotIncTemp As Single
        'DIMENSIONS FOR GRAPHICAL REPRESENTATION OF SENSOR COVERAGE
        Dim tDimRect As Rectangle
        Dim tPDAX As PlotDataAxis, sPlotLog10YInc As Single

        TEMPsizeObj = objGraphics.MeasureString("1000x", objFontSmall)

        'SCAN THROUGH LENSES
        nLensNo = 1 : j = mnLensesSTD : sTempObjDia = BLS_KeyParamValMagAbs

        tPDAX = mtPlotData(nPlot).tPlotDataAxis(AxisTypeLocation.RIGHT)

        'DEBUG MODE DISPLAYS ACTUAL SENSOR POSITIONS IN BLACK OUTLINE BOXES TO THE RIGHT OF THE PLOT AREA
        nDimHeight = CInt(TEMPsizeObj.Height / 2.0F)
        nYL = cnvX(nPlot, nAxis, 0)
        ' Each debug tick is 4 pixels wide starting at nXPixMin. nXPixMin is passed by value, so
        ' this only affects the local copy.
        nXPixMin = nXPixMin : nXPixMax = nXPixMin + 4

        If bDebug = True Then
            If BLS_ShowLenses() = True Then
            End If
        End If

        ' The scan covers every mtLensesSTD entry in stored order, not the display order used by
        ' the list and grid.
        For i = 1 To j
            nLens = mtLensesSTD(i).lPtrLens : sEFL = mtLensesSTD(i).sEFLRounded
            Dim tLens As Lenses.LensData = LensGet(nLens)

            ' The axis is logarithmic, so the rounded EFL is converted to log10 before mapping.
            ' For example, an EFL of 50 gives about 1.699.
            sEFLstr = Format$(sEFL, "0") : sLog10EFL = System.Math.Log10(sEFL)
            nYPixEFL = cnvY(nPlot, nAxis, sLog10EFL)

            If bDebug = True Then
                sPlotIncTemp = sPlotLog10YMax - sPlotLog10YMin
                ' Headroom above the top of the axis is 6.5% of the log span without scale buttons
                ' and 10% with them. For example, a span of 2 decades gives 0.13 or 0.2.
                If BLS_Flag_ShowScaleButtons = False Then sPlotIncTemp = sPlotIncTemp * 0.065 Else sPlotIncTemp = sPlotIncTemp * 0.1
                ' The lower bound is strict and the upper bound is extended by the headroom, so
                ' markers just above the top of the axis are still drawn.
                If sLog10EFL > sPlotLog10YMin And sLog10EFL < sPlotLog10YMax + sPlotIncTemp Then
                    objGraphics.DrawLine(objPen, nXPixMin, nYPixEFL, nXPixMax, nYPixEFL)
                    ' A 3 by 3 box is drawn just right of the tick, starting one pixel above the
                    ' tick line.
                    tDimRect = New Rectangle(nXPixMax + 1, nYPixEFL - 1, 3, 3) : objGraphics.DrawRectangle(objPen, tDimRect)
                End If
            End If

        Next i
    End Sub

    '-----------------------------------------------------------------------------------
    Private Sub LensesPlot_04LinkMarkerBoxesToMarkers(ByVal objGraphics As Graphics, _
                                            ByVal objPen As Pen, ByVal objFontSmall As Font, _
                                            ByVal nPlot As PlotType, _
                                            ByVal bDebug As Boolean, _
                                            ByVal sizeOfString As SizeF)

        Dim nBox As Integer, nBoxLast As Integer, nLensMarker As Integer, nLensMarkerLast As Integer, nLensMarkerLastUsed As Integer
        Dim nReposnLensMarkerInBox As Integer, sReport As String, nLinesOfTextPossible As Integer, nMarkersInBox As Integer
        Dim nYPixMarker As Integer, nHeightOfCaption As Integer, nYPixBoxMin As Integer, nYPixBoxMax As Integer

        ' Boxes are indexed from 0 to nBoxes-1, while markers run from 1 to mnLensMarkers.
        nBoxLast = mtLensMarkerBoxes.nBoxes - 1
        nLensMarkerLast = mnLensMarkers
        ' The scan for each box resumes just after the last marker assigned, so a marker joins at
        ' most one box. This relies on markers and boxes sharing the same vertical order.
        nLensMarkerLastUsed = 1

        For nBox = 0 To nBoxLast
            ' Membership and the show flag are reset first, so repeated layout passes do not pile
            ' up stale keys.
            mtLensMarkerBoxes.tLensMarkerBoxes(nBox).colKeysToLensMarkerOrdered.Clear()
            'CLEAR FIRST VALUES OF BOX COLLECTION
            mtLensMarkerBoxes.tLensMarkerBoxes(nBox).bPointerAndTextShownB = False
            nYPixBoxMin = mtLensMarkerBoxes.tLensMarkerBoxes(nBox).nYPixMin
            nYPixBoxMax = mtLensMarkerBoxes.tLensMarkerBoxes(nBox).nYPixMax
            'SCAN THROUGH LENS MARKERS
            For nLensMarker = nLensMarkerLastUsed To nLensMarkerLast
                nYPixMarker = mtLensMarkers(nLensMarker).nYPixMarker
                'NOW LINK LENS MARKERS WITHIN BOX TO THEIR ASSOCIATED BOXES
                If nYPixMarker >= nYPixBoxMax And nYPixMarker <= nYPixBoxMin Then
                    mtLensMarkerBoxes.tLensMarkerBoxes(nBox).colKeysToLensMarkerOrdered.Add(nLensMarker)
                    ' The inner loop still runs to the last marker for the current box. Only the
                    ' starting point for the next box moves.
                    nLensMarkerLastUsed = nLensMarker + 1
                End If
            Next nLensMarker
        Next nBox
        'NOW HOW MANY LINES OF TEXT CAN THE TEXT BOX HOLD
        nHeightOfCaption = CInt(sizeOfString.Height)
        ' sReport collects the top positions written by the repositioning step, because it is
        ' passed by reference.
        sReport = "LensesPlot_04LinkMarkersToBoxes" & vbCrLf
        For nBox = 0 To nBoxLast
            nMarkersInBox = mtLensMarkerBoxes.tLensMarkerBoxes(nBox).colKeysToLensMarkerOrdered.Count
            nLinesOfTextPossible = mtLensMarkerBoxes.tLensMarkerBoxes(nBox).tRectFullOutline.Height
            ' No markers hides the box. One marker, or as many markers as the box has lines for,
            ' hides the box and spaces the markers inside it. More markers than that are folded
            ' into a bracket with a single EFL range caption.
            Select Case nMarkersInBox
                Case 0
                    LensesPlot_04x0BoxNotDisplayed(nBox)
                Case 1
                    LensesPlot_04x0BoxNotDisplayed(nBox)
                    LensesPlot_04zReposnMarkerInBox(nBox, nHeightOfCaption, sReport)
                Case Else
                    If nMarkersInBox <= mtLensMarkerBoxes.tLensMarkerBoxes(nBox).nLinesOfTextPossibleB Then
                        LensesPlot_04x0BoxNotDisplayed(nBox)
                        LensesPlot_04zReposnMarkerInBox(nBox, nHeightOfCaption, sReport)
                    Else
                        ' The caption must be built before the box is positioned, because the
                        ' positioning step measures szCaptionEFLRange.
                        LensesPlot_04x1BoxMakeCaption(nBox, nMarkersInBox)
                        LensesPlot_04x2BoxPosnRect(objGraphics, objFontSmall, sizeOfString, nBox, nMarkersInBox)
                    End If
            End Select
        Next
        Exit Sub
    End Sub

    '-----------------------------------------------------------------------------------
    Private Sub LensesPlot_04x0BoxNotDisplayed(ByVal nBox As Integer)
        'NO BOX GETS DISPLAYED
        Dim nMarkerBox As Integer : nMarkerBox = nBox
        ' Clearing the flag and the caption stops a range from an earlier layout pass from being
        ' drawn for this box.
        mtLensMarkerBoxes.tLensMarkerBoxes(nMarkerBox).bPointerAndTextShownB = False

        mtLensMarkerBoxes.tLensMarkerBoxes(nMarkerBox).szCaptionEFLRange = ""
        Exit Sub
    End Sub

    '-----------------------------------------------------------------------------------
    Private Sub LensesPlot_04x1BoxMakeCaption(ByVal nBox As Integer, ByVal nMarkersInBox As Integer)
        'CREATE A CAPTION FOR THE BOX THAT SHOWS THE RANGE OF EFLS OF THIS GROUPING
        Dim i As Integer, j As Integer, nMarkerBox As Integer, nLensMarker As Integer
        ' The box is marked as shown, and each of its member markers is marked as hidden, so only
        ' the combined caption is drawn.
        nMarkerBox = nBox : mtLensMarkerBoxes.tLensMarkerBoxes(nMarkerBox).bPointerAndTextShownB = True
        For i = 1 To nMarkersInBox
            ' The key collection is 1-based, and each entry is an index into mtLensMarkers.
            j = mtLensMarkerBoxes.tLensMarkerBoxes(nMarkerBox).colKeysToLensMarkerOrdered(i) : nLensMarker = j
            mtLensMarkers(nLensMarker).bPointerAndTextShownM = False
            Select Case i
                Case 1
                    ' Only the first and last markers contribute, joined by "-", for example
                    ' "25-50". Markers in between add nothing to the caption.
                    mtLensMarkerBoxes.tLensMarkerBoxes(nMarkerBox).szCaptionEFLRange = mtLensMarkers(nLensMarker).szCaptionEFLApprox
                Case nMarkersInBox
                    mtLensMarkerBoxes.tLensMarkerBoxes(nMarkerBox).szCaptionEFLRange = mtLensMarkerBoxes.tLensMarkerBoxes(nMarkerBox).szCaptionEFLRange & _
                        "-" & mtLensMarkers(nLensMarker).szCaptionEFLApprox
            End Select
        Next i
        Exit Sub
    End Sub

    '-----------------------------------------------------------------------------------
    Private Sub LensesPlot_04zReposnMarkerInBox(ByVal nBox As Integer, ByVal nTextHeight As Integer, ByRef szDebug As String)
        'REPOSITION LENS MARKERS IN EMPTY BOX - PREVENTS FOUL LENSMARKER PERMUTATIONS
        Dim i As Integer, j As Integer, nMarkerBox As Integer, nLensMarker As Integer, nMarkerItems As Integer, nBoxHeight As Integer, nBoxPosn As Integer
        Dim nSpacing As Integer, nBoxMin As Integer
        ' Half the text height is used to centre each marker's text on its slot.
        Dim nHoldHalfText As Integer : nHoldHalfText = CInt(nTextHeight / 2.0#)
        Dim nLMRL As Integer, nLMRT As Integer, tRectNEW As Rectangle

        nMarkerBox = nBox : nMarkerItems = mtLensMarkerBoxes.tLensMarkerBoxes(nMarkerBox).colKeysToLensMarkerOrdered.Count
        ' This is only reached with at least one marker, so the divisor is never zero. The box
        ' height is split into equal slots. For example, a height of 90 with 3 markers gives slots
        ' of 30, with centres 15, 45 and 75 pixels above the bottom edge.
        nSpacing = CInt(mtLensMarkerBoxes.tLensMarkerBoxes(nMarkerBox).tRectFullOutline.Height / nMarkerItems)
        nBoxMin = CInt(nSpacing / 2.0#)
        ' The first slot centre sits half a slot above the box's bottom edge.
        nBoxPosn = mtLensMarkerBoxes.tLensMarkerBoxes(nMarkerBox).tRectFullOutline.Bottom - nBoxMin

        For i = 1 To nMarkerItems
            j = mtLensMarkerBoxes.tLensMarkerBoxes(nMarkerBox).colKeysToLensMarkerOrdered(i) : nLensMarker = j
            ' Only the vertical position changes. The text keeps its left edge, width and height.
            nLMRT = nBoxPosn - nHoldHalfText : nLMRL = mtLensMarkers(nLensMarker).tRectTextLM.Left
            mtLensMarkers(nLensMarker).bPointerAndTextShownM = True
            tRectNEW = New Rectangle(nLMRL, nLMRT, mtLensMarkers(nLensMarker).tRectTextLM.Width, mtLensMarkers(nLensMarker).tRectTextLM.Height)
            'TEST CODE FOR REPOSN OF LENS MARKERS IN EMPTY BOX
            szDebug = szDebug & " " & tRectNEW.Top
            mtLensMarkers(nLensMarker).tRectTextLM = tRectNEW
            ' Each following marker moves one slot up, so collection order runs from the bottom of
            ' the box to the top.
            nBoxPosn = nBoxPosn - nSpacing
        Next i
        Exit Sub
    End Sub

    '-----------------------------------------------------------------------------------
    Private Sub LensesPlot_05DisplayLensMarkerBoxes(ByVal objGraphics As Graphics, _
                                        ByVal objFont As Font, ByVal objFontSmall As Font, _
                                        ByVal objPen As Pen, ByVal objBrush As Brush, _
                                        ByVal nPlot As PlotType, _
                                        ByVal bDebug As Boolean, _
                                        ByVal sPlotLog10YMin As Single, ByVal sPlotLog10YMax As Single, ByVal sPlotYMin As Single, ByVal sPlotYMax As Single, _
                                        ByVal nXPixMin As Integer, ByVal nXPixMax As Integer)

        Dim i As Integer, nBox As Integer, nBoxLast As Integer, nLensMarker As Integer, nMarkersInBox As Integer, sizeOfString As SizeF

        ' Captions are drawn top-aligned inside their rectangles.
        Dim tSFTemp As New StringFormat : tSFTemp.LineAlignment = StringAlignment.Near
        sizeOfString = objGraphics.MeasureString("1000x", objFontSmall)

        ' Drawing is limited to the region from LensesPlot_05xPrepClipRegion, replacing any
        ' existing clip until ResetClip at the end.
        objGraphics.SetClip(LensesPlot_05xPrepClipRegion(nPlot), Drawing2D.CombineMode.Replace)

        With mtPlotData(nPlot).tPlotDataAxis(AxisTypeLocation.RIGHT) : End With

        nBoxLast = mtLensMarkerBoxes.nBoxes - 1

        ' The branches here mirror the decision made in the linking pass, so nLinesOfTextPossibleB
        ' and the membership must not change between the two passes.
        For nBox = 0 To nBoxLast
            nMarkersInBox = mtLensMarkerBoxes.tLensMarkerBoxes(nBox).colKeysToLensMarkerOrdered.Count
            Select Case nMarkersInBox
                Case 0
                Case 1
                    ' A single member is always drawn as its own marker, whatever the box would
                    ' allow.
                    nLensMarker = mtLensMarkerBoxes.tLensMarkerBoxes(nBox).colKeysToLensMarkerOrdered(1)
                    mtLensMarkers(nLensMarker).bPointerAndTextShownM = True
                    LensesPlot_05zDisplayLensMarker(objGraphics, objFont, objFontSmall, objPen, objBrush, tSFTemp, nLensMarker, bDebug)
                Case Else
                    ' When every member fits in the box's text lines, each marker is drawn
                    ' individually and the box's own caption is suppressed.
                    If mtLensMarkerBoxes.tLensMarkerBoxes(nBox).nLinesOfTextPossibleB >= nMarkersInBox Then
                        'NOT YET FILTERING FOR OVERLAPPING MARKERS - ALL MARKERS ARE ASSUMED TO BE WITHIN VIEWING AREA.
                        mtLensMarkerBoxes.tLensMarkerBoxes(nBox).bPointerAndTextShownB = False
                        For i = 1 To nMarkersInBox
                            nLensMarker = mtLensMarkerBoxes.tLensMarkerBoxes(nBox).colKeysToLensMarkerOrdered(i)
                            mtLensMarkers(nLensMarker).bPointerAndTextShownM = True
                            LensesPlot_05zDisplayLensMarker(objGraphics, objFont, objFontSmall, objPen, objBrush, tSFTemp, nLensMarker, bDebug)
                        Next i
                    Else
                        ' Otherwise only the bracket and range caption are drawn, because the
                        ' linking pass flagged the member markers as hidden.
                        LensesPlot_05xDisplayLensMarkerBox(objGraphics, objFont, objFontSmall, objPen, objBrush, tSFTemp, nBox, bDebug)
                    End If
            End Select
        Next nBox
        objGraphics.ResetClip()
        ' The StringFormat was created here, so it is released here once all boxes are drawn.
        tSFTemp.Dispose()
        Exit Sub
    End Sub

    '-----------------------------------------------------------------------------------
    Private Sub LensesPlot_05xDisplayLensMarkerBox(ByVal objGraphics As Graphics, _
                                        ByVal objFont As Font, ByVal objFontSmall As Font, _
                                        ByVal objPen As Pen, ByVal objBrush As Brush, _
                                        ByVal stringFormat As StringFormat, _
                                        ByVal nBox As Integer, ByVal bDebug As Boolean)

        'POINTER
        Dim nLensMarkerBox As Integer, nLensMarker As Integer, tRect As Rectangle
        nLensMarkerBox = nBox
        ' Only boxes flagged by the caption step are drawn, so boxes cleared by
        ' LensesPlot_04x0BoxNotDisplayed produce nothing.
        If mtLensMarkerBoxes.tLensMarkerBoxes(nLensMarkerBox).bPointerAndTextShownB = True Then
            ' The three lines form a "]" shape: the top edge, the right edge, then the bottom
            ' edge, with the left side left open.
            objGraphics.DrawLine(objPen, mtLensMarkerBoxes.tLensMarkerBoxes(nLensMarkerBox).tRectPointerB.Left, mtLensMarkerBoxes.tLensMarkerBoxes(nLensMarkerBox).tRectPointerB.Top, _
                                              mtLensMarkerBoxes.tLensMarkerBoxes(nLensMarkerBox).tRectPointerB.Right, mtLensMarkerBoxes.tLensMarkerBoxes(nLensMarkerBox).tRectPointerB.Top)
            objGraphics.DrawLine(objPen, mtLensMarkerBoxes.tLensMarkerBoxes(nLensMarkerBox).tRectPointerB.Right, mtLensMarkerBoxes.tLensMarkerBoxes(nLensMarkerBox).tRectPointerB.Top, _
                                 mtLensMarkerBoxes.tLensMarkerBoxes(nLensMarkerBox).tRectPointerB.Right, mtLensMarkerBoxes.tLensMarkerBoxes(nLensMarkerBox).tRectPointerB.Bottom)
            objGraphics.DrawLine(objPen, mtLensMarkerBoxes.tLensMarkerBoxes(nLensMarkerBox).tRectPointerB.Right, mtLensMarkerBoxes.tLensMarkerBoxes(nLensMarkerBox).tRectPointerB.Bottom, _
                                            mtLensMarkerBoxes.tLensMarkerBoxes(nLensMarkerBox).tRectPointerB.Left, mtLensMarkerBoxes.tLensMarkerBoxes(nLensMarkerBox).tRectPointerB.Bottom)
            'TEXT
            If bDebug = True Then objGraphics.DrawRectangle(objPen, mtLensMarkerBoxes.tLensMarkerBoxes(nLensMarkerBox).tRectTextB)
            'NO EFL MARKER...DEAL WITH A RANGE OF SENSORS
            objGraphics.DrawString(mtLensMarkerBoxes.tLensMarkerBoxes(nLensMarkerBox).szCaptionEFLRange, objFontSmall, objBrush, mtLensMarkerBoxes.tLensMarkerBoxes(nLensMarkerBox).tRectTextB, stringFormat)

        End If
        Exit Sub
    End Sub
#End Region

    '##################################################################################
    ' MODULE VARIABLES
    '##################################################################################
    'ARRAY STORING LENSES

    ''' <summary>
    ''' Places the bracket and range caption of a box whose markers are folded into one caption.
    ''' The bracket (tRectPointerB, drawn as "]" by LensesPlot_05xDisplayLensMarkerBox) spans the
    ''' rows of the box's markers: markers are in EFL order, so the first is the lowest on screen
    ''' and the last the highest. The caption, sized to its text, sits just right of the bracket,
    ''' centred on it; no connector is drawn to it.
    ''' </summary>
    Private Sub LensesPlot_04x2BoxPosnRect(ByVal objGraphics As System.Drawing.Graphics, ByVal objFontSmall As System.Drawing.Font, _
                                           ByVal sizeOfString As SizeF, ByVal nBox As Integer, ByVal nMarkersInBox As Integer)
        Dim nLensMarkerFirst As Integer
        Dim nLensMarkerLast As Integer
        Dim nYTop As Integer
        Dim nYBottom As Integer
        Dim nYMid As Integer
        Dim sizeOfCaption As SizeF

        With mtLensMarkerBoxes.tLensMarkerBoxes(nBox)
            ' Keys are 1-based, and the last key is at nMarkersInBox.
            nLensMarkerFirst = .colKeysToLensMarkerOrdered(1)
            nLensMarkerLast = .colKeysToLensMarkerOrdered(nMarkersInBox)
            nYBottom = mtLensMarkers(nLensMarkerFirst).nYPixMarker
            nYTop = mtLensMarkers(nLensMarkerLast).nYPixMarker
            ' The midpoint of the bracket is where the caption is centred. For example, a bottom
            ' of 300 and a top of 240 give 270.
            nYMid = CInt((nYTop + nYBottom) / 2)

            ' The bracket starts at the box's left edge, is SENSOR_MARKER_LEN plus 3 pixels wide,
            ' and spans exactly the pixel distance between the outer markers.
            .tRectPointerB = New System.Drawing.Rectangle(.tRectFullOutline.Left, nYTop, SENSOR_MARKER_LEN + 3, nYBottom - nYTop)
            sizeOfCaption = objGraphics.MeasureString(.szCaptionEFLRange, objFontSmall)
            ' The caption's height comes from the "1000x" sample so that all captions share one
            ' line height. Its width is the measured caption width, rounded, plus one pixel.
            .tRectTextB = New System.Drawing.Rectangle(.tRectPointerB.Right + SENSOR_TEXT_OFFSET_RH, nYMid - CInt(sizeOfString.Height / 2), _
                                                       CInt(sizeOfCaption.Width) + 1, CInt(sizeOfString.Height))
        End With

    End Sub

End Module
