' Exports the rows of a DataGridView into a new, visible Excel workbook through late-bound COM
' automation, which Option Strict Off allows on plain Object variables. Each public export starts
' Excel, copies header and cell text into the first worksheet with excelSheetDataCopy, then styles
' and autofits the header row using cell names built by excelColHeaderCellName. The second public
' export also writes two configuration blocks below the grid and styles their first row the same
' way. When mbInTypeLibDebug is False, the thread culture is switched to en-GB around the
' automation and restored afterwards. Failures inside the helpers are swallowed, while a failure
' in an export closes Excel and shows a message.
Option Strict Off
Option Explicit On

Imports System.Globalization.CultureInfo
Imports System.Globalization
Imports System.Drawing

Module ExcelExport

    ''' <summary>
    ''' Height in points for a styled header row; excelSheetFormat applies only heights from 6 to
    ''' 34, so 25 passes its check.
    ''' </summary>
    Private Const HEAD_ROW_HEIGHT As Integer = 25
    ''' <summary>
    ''' Added to the font size the header range already has, not set as an absolute size.
    ''' </summary>
    Private Const HEAD_ROW_TEXT_SIZE_INCR As Integer = 2
    ''' <summary>
    ''' Added to the last used sheet row to place the next block: after last row 11 the block starts
    ''' at row 14, leaving rows 12 and 13 empty.
    ''' </summary>
    Private Const GAP_ROWS As Integer = 3


    'used for excel interop debug
    Private mbInTypeLibDebug As Boolean = True


#Region " ExportDataGridViewToExcel "

    ''' <summary>
    ''' Exports the grid to a new workbook and leaves Excel open for the user. nColsLast is the
    ''' zero-based sheet column of the last header to style: with 8 grid columns it is 6 (column G),
    ''' or 5 (column F) when RelCost reports no costs. The workbook is made visible only after
    ''' copying and formatting finish; on any exception Excel is closed without prompts and the
    ''' message is shown instead.
    ''' </summary>
    Public Sub ExportDataGridViewToExcel(ByVal grdData As DataGridView, ByVal szCurrSymb As String, _
                                                                        ByVal bHasCost As Boolean)
        Dim ExcelApp, ExcelWkBk, ExcelSheet As Object

        Dim nRows, nColsLast, nColLastHeaderIndex, nRow As Integer
        Dim culturePrev As CultureInfo
        Dim bRestoreCulture As Boolean

        nRows = grdData.RowCount
        nColsLast = grdData.ColumnCount - 1 - 1 'and remove data column (not to be exported)

        If Not RelCost.HasCosts() Then nColsLast = nColsLast - 1

        Dim szColFirstHeaderCell As String = "" : Dim szColLastHeaderCell As String = ""

        ' The culture is captured and switched only when mbInTypeLibDebug is False; a culture name
        ' already containing EN-, such as en-US, leaves bRestoreCulture False, so nothing is
        ' changed or restored.
        If Not mbInTypeLibDebug Then
            culturePrev = cultureGet()
            bRestoreCulture = Not isCurtureEnglish(culturePrev)
            If bRestoreCulture Then cultureSetEnglish()
        End If

        Try
            ' Starts a new Excel instance through COM; if this throws, the Catch branch runs with
            ' ExcelApp still Nothing and skips the Quit call.
            ExcelApp = CreateObject("Excel.Application")
            ExcelWkBk = ExcelApp.WorkBooks.Add
            ExcelSheet = ExcelWkBk.WorkSheets(1)

            nRow = excelSheetDataCopy(grdData, ExcelSheet, szCurrSymb, bHasCost)

            ' The styled header range runs from A1 to the nColsLast column in row 1;
            ' excelColHeaderCellName turns any index beyond Z into A1.
            szColFirstHeaderCell = excelColHeaderCellName(0, 1)
            szColLastHeaderCell = excelColHeaderCellName(nColsLast, 1)
            excelSheetFormat(ExcelSheet, szColFirstHeaderCell, szColLastHeaderCell, HEAD_ROW_HEIGHT, True, HEAD_ROW_TEXT_SIZE_INCR)
            excelSheetFormatColAutoFit(ExcelSheet, szColLastHeaderCell)

            ExcelApp.Visible = True

        Catch ex As Exception
            ' Could not start excel.
            If Not ExcelApp Is Nothing Then
                ' Suppresses Excel prompts so Quit is not held up by a dialog about the unsaved
                ' workbook.
                ExcelApp.DisplayAlerts = False
                ExcelApp.Quit()
            End If
            MsgBox("Unable to launch Excel" & vbCrLf & ex.Message, Microsoft.VisualBasic.MsgBoxStyle.Information, "Export Mivanex configuration to Excel")
        End Try
        '=========================================================================================


        If Not mbInTypeLibDebug Then
            ' Restoring happens after the Try block, so the caller's culture comes back on both
            ' the success and the failure path.
            If bRestoreCulture Then cultureRestore(culturePrev)
        End If

        ' Only the local references are cleared; the Excel instance made visible above stays open
        ' for the user.
        ExcelSheet = Nothing : ExcelWkBk = Nothing : ExcelApp = Nothing

    End Sub

    ''' <summary>
    ''' Same flow as ExportDataGridViewToExcel, followed by two configuration blocks written below
    ''' the grid. Here the cost check is a separate HasCosts call made after the copy, and one more
    ''' column is dropped from the header range.
    ''' </summary>
    Public Sub ExportDataGridViewToExcel_Mivanex(ByVal grdData As DataGridView, ByVal szCurrSymb As String, _
                                                                        ByVal bHasCost As Boolean)
        Dim ExcelApp, ExcelWkBk, ExcelSheet As Object

        Dim nRows, nColsLast, nColLastHeaderIndex, nRow As Integer
        Dim culturePrev As CultureInfo
        Dim bRestoreCulture As Boolean

        nRows = grdData.RowCount
        nColsLast = grdData.ColumnCount - 1 - 1 'and remove data column (not to be exported)

        Dim szColFirstHeaderCell As String = "" : Dim szColLastHeaderCell As String = ""
        Dim nColExtraDataGTO As Integer
        Dim nRowAccessory As Object
        Dim szColLastHeaderCellGTO As String

        nRowAccessory = New Object
        szColLastHeaderCellGTO = ""

        If Not mbInTypeLibDebug Then
            culturePrev = cultureGet()
            bRestoreCulture = Not isCurtureEnglish(culturePrev)
            If bRestoreCulture Then cultureSetEnglish()
        End If

        Try
            ExcelApp = CreateObject("Excel.Application")
            ExcelWkBk = ExcelApp.WorkBooks.Add
            ExcelSheet = ExcelWkBk.WorkSheets(1)

            nRow = excelSheetDataCopy(grdData, ExcelSheet, szCurrSymb, bHasCost)

            'due to extra column in MIVANEX configuration
            nColsLast = nColsLast - 1
            'update last column
            If Not RelCostMivanex.HasCostsMivanex() Then nColsLast = nColsLast - 1

            ' With 9 grid columns nColsLast starts at 7, drops to 6 after the extra-column step,
            ' giving A1:G1, or A1:F1 when there are no costs.
            szColFirstHeaderCell = excelColHeaderCellName(0, 1)
            szColLastHeaderCell = excelColHeaderCellName(nColsLast, 1)

            excelSheetFormat(ExcelSheet, szColFirstHeaderCell, szColLastHeaderCell, HEAD_ROW_HEIGHT, True, HEAD_ROW_TEXT_SIZE_INCR)
            excelSheetFormatColAutoFit(ExcelSheet, szColLastHeaderCell)

            'header and data for GTO additional source cost data
            nRow = nRow + GAP_ROWS
            ' The extra-data function writes from nRow and returns the last column index of its
            ' first block (1 or 3), which sizes this second header range: a copy returning row 11
            ' gives nRow 14 and, with 3 returned, the range A14:D14.
            nColExtraDataGTO = extraDataMivanex(ExcelSheet, nRow, szColLastHeaderCell)
            szColFirstHeaderCell = excelColHeaderCellName(0, nRow)
            szColLastHeaderCell = excelColHeaderCellName(nColExtraDataGTO, nRow)
            excelSheetFormat(ExcelSheet, szColFirstHeaderCell, szColLastHeaderCell, HEAD_ROW_HEIGHT, True, HEAD_ROW_TEXT_SIZE_INCR)
            ' AutoFit works on entire columns, so this refits columns A through the returned
            ' column for the grid and the extra blocks alike.
            excelSheetFormatColAutoFit(ExcelSheet, szColLastHeaderCell)

            ExcelApp.Visible = True

        Catch ex As Exception
            ' Could not start excel.
            If Not ExcelApp Is Nothing Then
                ExcelApp.DisplayAlerts = False
                ExcelApp.Quit()
            End If
            MsgBox("Unable to launch Excel" & vbCrLf & ex.Message, Microsoft.VisualBasic.MsgBoxStyle.Information, "Export Mivanex configuration to Excel")
        End Try
        '=========================================================================================


        If Not mbInTypeLibDebug Then
            If bRestoreCulture Then cultureRestore(culturePrev)
        End If

        ExcelSheet = Nothing : ExcelWkBk = Nothing : ExcelApp = Nothing

    End Sub


#End Region

    ''' <summary>
    ''' Writes two blocks of configuration text starting at sheet row nRow and returns the last
    ''' zero-based column index of the first block. The single layout gives two columns in each
    ''' block; any other layout gives four columns in the first block and three in the second.
    ''' </summary>
    Private Function extraDataMivanex(ByVal ExcelSheet As Object, ByVal nRow As Integer, ByVal szColLastHeaderCell As String) As Integer
        Dim nRowExtraData As Integer
        Dim cellsExtraData(,) As String
        Dim tagsExtra(,) As Color
        Dim nColsExtraData As Integer
        Dim nColsWfovExtraData, nColsFovExtraData As Integer
        Dim nColEpixel As Integer
        Dim arLines() As String
        Dim nRowCell As Integer

        With ExcelSheet

            'chamo mesma funcao do windows form para ter ficheiro igual
            'assim basta não preencher o campo de custo
            Dim arCellsTitles() As String = New String(4) {}

            'WFOV vs FOV
            If SystemMivanexConfiguration.ConfigTypeLayout = SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_LAYOUT.OCT0_SINGLE Then
                nColsWfovExtraData = 1
            Else
                nColsWfovExtraData = 3
            End If

            arCellsTitles = SystemMivanex.SelSysDataConfig()

            ' Each array entry holds one column of text with lines separated by CRLF; its lines go
            ' down column nColEpixel+1 from nRow, so an entry with three lines fills rows nRow to
            ' nRow+2. Entries 0 through nColsWfovExtraData are read.
            For nColEpixel = 0 To nColsWfovExtraData
                Dim arTmp() As String
                arTmp = Strings.Split(arCellsTitles(nColEpixel), vbCrLf)
                nColsExtraData = arTmp.GetUpperBound(0)
                nRowExtraData = Math.Max(nRowExtraData, nColsExtraData) 'highest row count of all loops
                For nRowCell = 0 To nColsExtraData
                    .cells(nRow + nRowCell, nColEpixel + 1) = arTmp(nRowCell)
                Next
            Next

            'FOV data
            nRow = nRow + (nRowExtraData + GAP_ROWS)
            ' The second block starts GAP_ROWS below the lowest row of the first: with nRow 14 and
            ' a longest entry of five lines (upper bound 4) it starts at row 21.
            If SystemMivanexConfiguration.ConfigTypeLayout = SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_LAYOUT.OCT0_SINGLE Then
                nColsFovExtraData = 1
            Else
                nColsFovExtraData = 2
            End If
            ' After this call cellsExtraData is read as a rows-by-columns table: rows 0 to the
            ' upper bound of its first dimension, columns 0 through nColsFovExtraData, so it needs
            ' at least that many columns.
            SystemMivanex.SelSysDataConfigFOV(cellsExtraData, tagsExtra)

            nColsExtraData = cellsExtraData.GetUpperBound(0)
            For nRowCell = 0 To nColsExtraData
                For nColEpixel = 0 To nColsFovExtraData
                    .cells(nRow + nRowCell, nColEpixel + 1) = cellsExtraData(nRowCell, nColEpixel)
                Next
                ' Only the first row of this block gets the bracketed label, one column right of
                ' the last written column, e.g. column D when three columns are written.
                If nRowCell = 0 Then
                    .cells(nRow, nColsFovExtraData + 2) = "[" & "SELECTED SENSOR" & "]"
                End If
            Next

        End With

        ' The returned index belongs to the first block, not the second.
        Return nColsWfovExtraData

    End Function

    ''' <summary>
    ''' Copies headers into sheet row 1 and cell text into rows 2 onward, one sheet column per grid
    ''' column, then deletes columns that must not appear. Columns are classified by keywords in
    ''' their header text; when several headers share a keyword the last one wins, and an index left
    ''' at -1 never matches a column. The result is the loop counter after the row loop, the grid
    ''' row count plus one, which is the last sheet row written; an empty grid gives 1. Exceptions
    ''' are swallowed and the counter is returned as it stood.
    ''' </summary>
    Private Function excelSheetDataCopy(ByVal grdDataSrc As DataGridView, ByRef excelSheetTrg As Object, _
                                        ByVal szCurrSymb As String, ByVal bHasCost As Boolean) As Integer
        Dim arCell As Object : Dim nRowsSrc As Integer : Dim szHeaderText As String : Dim nCol, nRow As Integer
        Dim nColsLast As Integer
        Dim nColCost, nColCost3d, nColCostGraph, nColCostTargetWeights, nColCostTargetLength As Integer

        nRowsSrc = grdDataSrc.RowCount
        nColCost = -1 : nColCost3d = -1 : nColCostGraph = -1 : nColCostTargetWeights = -1
        nColCostTargetLength = -1

        nColsLast = grdDataSrc.ColumnCount - 1
        arCell = New Object
        Dim szCellText As String : Dim szCellFirst As String : Dim szCellLast As String
        szHeaderText = "" : szCellText = ""

        Try
            '----------------------------------------------------------------------------
            '2014-01-06: solucao temporaria baseada em experiência e na informação

            'para dar a fonte a tudo....

            With excelSheetTrg.Range("A1", "Z100")
                ' Sets the base font over a fixed A1:Z100 block before writing; header styling
                ' later replaces the font of the header range.
                .font.name = "Tahoma"
            End With

            With excelSheetTrg

                '----------------------------------------------------------------------------
                'Create headers.
                For nCol = 0 To nColsLast
                    szHeaderText = grdDataSrc.Columns(nCol).HeaderText
                    ' A header containing COST marks the cost column and gets the currency symbol
                    ' appended, e.g. Cost becomes Cost [$].
                    If szHeaderText.ToUpper.Contains("COST") Then
                        nColCost = nCol
                        If Not szCurrSymb = "" Then szHeaderText = szHeaderText & " [" & szCurrSymb & "]"
                    End If
                    If szHeaderText.ToUpper.Contains("3D") Then nColCost3d = nCol
                    If szHeaderText.ToUpper.Contains("GRAPHIC") Then nColCostGraph = nCol
                    If szHeaderText.ToUpper.Contains("WEIGHT") Then nColCostTargetWeights = nCol
                    If szHeaderText.ToUpper.Contains("LENGTH") Then nColCostTargetLength = nCol

                    If szHeaderText.ToUpper.Trim.Equals("X") Then szHeaderText = ""

                    ' The 3D and graphic columns always get an empty header, and the cost column
                    ' does too when bHasCost is False.
                    If nCol = nColCost3d Or nCol = nColCostGraph Or (nCol = nColCost And Not bHasCost) Then
                        .cells(1, (nCol + 1)) = ""
                    Else
                        .cells(1, (nCol + 1)) = szHeaderText
                    End If
                Next

                For nRow = 1 To nRowsSrc
                    For nCol = 0 To nColsLast
                        ' Cells whose value is Nothing are skipped and stay empty in the sheet.
                        arCell = grdDataSrc.Rows(nRow - 1).Cells(nCol).Value
                        If Not arCell Is Nothing Then
                            szCellText = arCell.ToString
                            ' Select Case takes the first matching case, so a column flagged both
                            ' as 3D or graphic and as cost is blanked rather than handled as cost.
                            Select Case nCol
                                Case nColCost3d, nColCostGraph
                                    .cells(nRow + 1, (nCol + 1)) = ""
                                Case nColCost
                                    If bHasCost Then
                                        ' Removes the currency symbol from the value text, e.g.
                                        ' $120 becomes 120, since the symbol is already shown in
                                        ' the header.
                                        If Not szCurrSymb = "" Then szCellText = szCellText.Replace(szCurrSymb, "")
                                    Else
                                        szCellText = "" 'not shown to client
                                    End If
                                    .cells(nRow + 1, (nCol + 1)) = szCellText
                                Case nColCostTargetWeights, nColCostTargetLength
                                    .cells(nRow + 1, (nCol + 1)) = szCellText
                                    ' Weight and length cells get an explicit horizontal alignment
                                    ' value in addition to their text.
                                    .cells(nRow + 1, (nCol + 1)).HorizontalAlignment = -4152
                                Case Else
                                    .cells(nRow + 1, (nCol + 1)) = szCellText
                            End Select
                        End If
                    Next
                Next

                'Delete cost column if no cost, and graphic cost column.
                If Not bHasCost And Not nColCost = -1 Then .Columns(nColCost + 1).delete
                ' The graphic column is deleted whenever one was found, regardless of bHasCost.
                If Not nColCostGraph = -1 Then .Columns(nColCostGraph + 1).delete

            End With
        Catch ex As Exception
        End Try

        Return nRow

    End Function

    ''' <summary>
    ''' Variant of excelSheetDataCopy that keeps the graphic and cost columns: only 3D cells and,
    ''' when costs are hidden, the cost header and values are blanked. The base font covers A1:G100
    ''' and, like the removal of graphic cells, is applied only when mbInTypeLibDebug is False.
    ''' </summary>
    Private Function zexcelSheetDataCopyMinimal(ByVal grdDataSrc As DataGridView, ByRef excelSheetTrg As Object, _
                                          ByVal szCurrSymb As String, ByVal bHasCost As Boolean) As Integer
        Dim arCell As Object : Dim nRowsSrc As Integer : Dim szHeaderText As String
        Dim nRow, nCol As Integer
        Dim nColsLast As Integer
        Dim nColCost, nColCost3d, nColCostGraph, nColCostTargetWeights, nColCostTargetLength As Integer

        Dim cellValue As Object

        nRowsSrc = grdDataSrc.RowCount
        nColCost = -1 : nColCost3d = -1 : nColCostGraph = -1 : nColCostTargetWeights = -1
        nColCostTargetLength = -1

        nColsLast = grdDataSrc.ColumnCount - 1
        arCell = New Object
        Dim szCellText As String : Dim szCellFirst As String : Dim szCellLast As String
        szHeaderText = "" : szCellText = ""

        Try
            If Not mbInTypeLibDebug Then
                With excelSheetTrg.Range("A1", "G100")
                    .font.name = "Tahoma"
                End With
            End If

            With excelSheetTrg

                'Create headers.
                For nCol = 0 To nColsLast
                    szHeaderText = grdDataSrc.Columns(nCol).HeaderText
                    If szHeaderText.ToUpper.Contains("COST") Then
                        nColCost = nCol
                        If Not szCurrSymb = "" Then szHeaderText = szHeaderText & " [" & szCurrSymb & "]"
                    End If
                    If szHeaderText.ToUpper.Contains("3D") Then nColCost3d = nCol
                    If szHeaderText.ToUpper.Contains("GRAPHIC") Then nColCostGraph = nCol
                    If szHeaderText.ToUpper.Contains("WEIGHT") Then nColCostTargetWeights = nCol
                    If szHeaderText.ToUpper.Contains("LENGTH") Then nColCostTargetLength = nCol

                    If szHeaderText.ToUpper.Trim.Equals("X") Then szHeaderText = ""

                    If nCol = nColCost3d Or (nCol = nColCost And Not bHasCost) Then
                        .cells(1, (nCol + 1)) = ""
                    Else
                        .cells(1, (nCol + 1)) = szHeaderText
                    End If
                Next

                For nRow = 1 To nRowsSrc
                    For nCol = 0 To nColsLast
                        arCell = grdDataSrc.Rows(nRow - 1).Cells(nCol).Value
                        If Not arCell Is Nothing Then
                            szCellText = arCell.ToString
                            Select Case nCol
                                Case nColCost3d
                                    .cells(nRow + 1, (nCol + 1)) = ""
                                Case nColCost
                                    If bHasCost Then
                                        If Not szCurrSymb = "" Then szCellText = szCellText.Replace(szCurrSymb, "")
                                    Else
                                        szCellText = "" 'not shown to client
                                    End If
                                    .cells(nRow + 1, (nCol + 1)) = szCellText
                                Case nColCostTargetWeights, nColCostTargetLength
                                    .cells(nRow + 1, (nCol + 1)) = szCellText
                                    ' The written cell is fetched back as an object so its
                                    ' alignment can be set through that reference.
                                    cellValue = .cells(nRow + 1, (nCol + 1))
                                    cellValue.HorizontalAlignment = -4152
                                Case Else
                                    .cells(nRow + 1, (nCol + 1)) = szCellText
                            End Select
                        End If
                    Next
                Next

                'Delete graphic cost cells.
                If Not mbInTypeLibDebug Then
                    ' Graphic cells from the header down to the last data row are removed as one
                    ' range: column index 4 with 10 grid rows gives E1:E11.
                    If nColCostGraph > -1 Then
                        Dim szCostCellFirst As String : Dim szCostCellLast As String : Dim celCost As Object
                        szCostCellFirst = excelColHeaderCellName(nColCostGraph, 1)
                        szCostCellLast = excelColHeaderCellName(nColCostGraph, nRowsSrc + 1)
                        celCost = .Range(szCostCellFirst & ":" & szCostCellLast)
                        celCost.delete(-4159)
                        celCost = Nothing
                    End If
                End If

            End With
        Catch ex As Exception
        End Try

        Return nRow

    End Function

    ''' <summary>
    ''' Turns a zero-based column index and a row into an A1-style cell name by adding 65 to get the
    ''' letter's character code: nCol 3 with nRow 1 gives D1. Only columns A to Z are handled; any
    ''' index below 0 or above 25 yields A1.
    ''' </summary>
    Private Function excelColHeaderCellName(ByVal nCol As Integer, ByVal nRow As Integer) As String
        Dim ColLetter As Char

        If nCol > -1 And nCol < 26 Then
            ColLetter = Convert.ToChar((nCol + 1 + 64))
            Return ColLetter & nRow
        Else 'error
            Return "A1"
        End If

    End Function

    ''' <summary>
    ''' Two-argument overload: sets the height of row 1 to HEAD_ROW_HEIGHT and makes A1 through the
    ''' given cell bold with a font two points larger. Errors are ignored.
    ''' </summary>
    Private Sub excelSheetFormat(ByVal ExcelSheet As Object, ByVal szColLastHeaderCell As String)

        Try
            '----------------------------------------------------------------------------
            'set row of headers to more high
            With ExcelSheet.Range("A1")
                .RowHeight = HEAD_ROW_HEIGHT
            End With

            With ExcelSheet.Range("A1", szColLastHeaderCell)
                .Font.Bold = True
                .Font.Size = .Font.Size + 2
            End With

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Styles a header range with an optional row height, font face, boldness, a font size
    ''' increment, alignment values, a fill colour and borders. Errors are ignored, so a bad range
    ''' name leaves the sheet unstyled without stopping the export.
    ''' </summary>
    Private Sub excelSheetFormat(ByVal ExcelSheet As Object, ByVal szColFirstHeaderCell As String, ByVal szColLastHeaderCell As String, _
                                        ByVal nRowHeight As Integer, ByVal bBold As Boolean, ByVal nFontSizeIncr As Integer)
        Try

            With ExcelSheet.Range(szColFirstHeaderCell, szColLastHeaderCell)
                ' Heights outside 6 to 34 are ignored and the row keeps its current height; 25
                ' from HEAD_ROW_HEIGHT is applied.
                If nRowHeight > 5 And nRowHeight < 35 Then .RowHeight = nRowHeight

                .Font.name = "Century Gothic"
                .Font.Bold = bBold
                ' The increment is added to the size in effect at this point, so styling the same
                ' range twice enlarges the text twice.
                .Font.Size = .Font.Size + nFontSizeIncr
                .HorizontalAlignment = -4108
                .VerticalAlignment = -4108

                ' ColorTranslator.ToOle converts the .NET colour into the OLE colour value that
                ' the COM interior property takes.
                .interior.color = ColorTranslator.ToOle(Color.Chartreuse)
                With .Borders
                    .LineStyle = 1
                    .ColorIndex = 15
                    .Weight = 2
                End With
            End With

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Autofits entire columns from A through the column of the given cell; the row part of the
    ''' cell name does not limit the fit. Errors are ignored.
    ''' </summary>
    Private Sub excelSheetFormatColAutoFit(ByVal ExcelSheet As Object, ByVal szColLastHeaderCell As String)

        Try
            With ExcelSheet.Range("A1", szColLastHeaderCell)
                .EntireColumn.AutoFit()
            End With

        Catch ex As Exception

        End Try

    End Sub


    Private Function cultureGet() As CultureInfo
        Return System.Threading.Thread.CurrentThread.CurrentCulture
    End Function

    ''' <summary>
    ''' Matches any culture name containing EN- after upper-casing, so en-US and en-GB both count as
    ''' English and are left in place.
    ''' </summary>
    Private Function isCurtureEnglish(ByVal culture As CultureInfo) As Boolean
        Dim szCultureName As String
        szCultureName = culture.Name.ToUpper

        Return szCultureName.Contains("EN-")
    End Function

    ''' <summary>
    ''' Replaces only CurrentCulture of the calling thread; CurrentUICulture is left unchanged.
    ''' </summary>
    Private Sub cultureSetEnglish()
        System.Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo("en-GB")
        Exit Sub
    End Sub

    ''' <summary>
    ''' Puts back the culture captured by cultureGet before the export started.
    ''' </summary>
    Private Sub cultureRestore(ByVal culturePrev As CultureInfo)
        System.Threading.Thread.CurrentThread.CurrentCulture = culturePrev
        Exit Sub
    End Sub


    ''' <summary>
    ''' This routine, the next one and releaseObject have empty bodies, so calling them has no
    ''' effect.
    ''' </summary>
    Private Sub zPrintDataGridViewToExcel_vC(ByVal grdData As DataGridView, ByVal szCurrSymb As String)
    End Sub


    Private Sub zPrintDataGridViewToExcel(ByVal DataGridView1 As DataGridView)
    End Sub

    Private Sub releaseObject(ByVal obj As Object)
    End Sub

End Module
