' Stand-in for Microsoft Excel's COM server "Excel.Application", which ExcelExport.vb starts with
' CreateObject and drives late-bound. Mono has no COM: its CreateObject makes the class of the
' program whose ProgId attribute fits, so this class answers that call, with only the members the
' export uses. It keeps the cells the export writes in a sparse grid (value and format per cell),
' deletes and shifts them as Excel does, and when it is made visible saves each sheet's used cells
' as a tab-separated text file in the temp folder, writes the path to the console and hands the file
' to the desktop's handler (ShellExecute in Win32Api.vb), as Excel would show the workbook.
Option Strict Off
Option Explicit On

Imports System.IO
Imports System.Text
Imports System.Runtime.InteropServices

<ProgId("Excel.Application")>
Public Class ExcelApplication

    Private ReadOnly mWorkbooks As New ExcelWorkbooks
    Private mbVisible As Boolean

    Public ReadOnly Property Workbooks() As ExcelWorkbooks
        Get
            Return mWorkbooks
        End Get
    End Property

    Public Property Visible() As Boolean
        Get
            Return mbVisible
        End Get
        Set(ByVal bValue As Boolean)
            mbVisible = bValue
            If Not bValue Then Exit Property
            For Each tBook As ExcelWorkbook In mWorkbooks.Items
                For Each tSheet As ExcelWorksheet In tBook.Sheets
                    Dim szFile As String = Path.Combine(Path.GetTempPath(), tBook.Name & "_" & tSheet.Name & "_" & _
                                                        DateTime.Now.ToString("yyyyMMdd_HHmmss_fff") & ".txt")
                    tSheet.SaveAsText(szFile)
                    Console.WriteLine("Excel stand-in: " & tBook.Name & " " & tSheet.Name & " saved to " & szFile)
                    ShellExecute(0, "open", szFile, "", "", 1)
                Next
            Next
        End Set
    End Property

End Class

Public Class ExcelWorkbooks

    Friend ReadOnly Items As New List(Of ExcelWorkbook)

    ''' <summary>A new workbook "BookN" with one empty sheet, as Excel's default template gives.</summary>
    Public Function Add() As ExcelWorkbook
        Dim tBook As New ExcelWorkbook("Book" & (Items.Count + 1))
        Items.Add(tBook)
        Return tBook
    End Function

End Class

Public Class ExcelWorkbook

    Friend ReadOnly Sheets As New List(Of ExcelWorksheet)
    Public ReadOnly Name As String

    Friend Sub New(ByVal szName As String)
        Name = szName
        Sheets.Add(New ExcelWorksheet("Sheet1"))
    End Sub

    ''' <summary>By 1-based position or by sheet name.</summary>
    Public ReadOnly Property Worksheets(ByVal Index As Object) As ExcelWorksheet
        Get
            If TypeOf Index Is String Then Return Sheets.Find(Function(t) String.Compare(t.Name, CStr(Index), True) = 0)
            Return Sheets(CInt(Index) - 1)
        End Get
    End Property

End Class

''' <summary>Value and format of one cell; a new cell has Excel's defaults.</summary>
Friend Class ExcelCell
    Public Value As Object
    Public FontName As String = "Calibri"
    Public FontSize As Double = 11
    Public FontBold As Boolean
    Public HorizontalAlignment As Object = 1       ' xlGeneral
    Public VerticalAlignment As Object = -4107     ' xlBottom
    Public InteriorColor As Object = 16777215      ' white: no fill
    Public BorderLineStyle As Object = -4142       ' xlNone
    Public BorderColorIndex As Object = -4105      ' xlColorIndexAutomatic
    Public BorderWeight As Object = 2              ' xlThin
End Class

Public Class ExcelWorksheet

    Friend Const MAX_ROWS As Integer = 1048576
    Friend Const MAX_COLS As Integer = 16384
    Private Const STANDARD_HEIGHT As Double = 15

    Public ReadOnly Name As String
    ' Key: row * (MAX_COLS + 1) + column; only cells that were written or formatted are kept.
    Private mCells As New Dictionary(Of Long, ExcelCell)
    Private mRowHeights As New Dictionary(Of Integer, Double)
    Private mColWidths As New Dictionary(Of Integer, Double)

    Friend Sub New(ByVal szName As String)
        Name = szName
    End Sub

    ''' <summary>.Cells(row, column) is that cell; assigning to it sets its value.</summary>
    Public Property Cells(ByVal RowIndex As Object, ByVal ColumnIndex As Object) As Object
        Get
            Return New ExcelRange(Me, CInt(RowIndex), CInt(ColumnIndex), CInt(RowIndex), CInt(ColumnIndex))
        End Get
        Set(ByVal value As Object)
            CType(Cells(RowIndex, ColumnIndex), ExcelRange).Value = value
        End Set
    End Property

    ''' <summary>Range("A1"), Range("A1:C3"), Range("B:C"), Range("2:4"), or Range(first, last).</summary>
    Public Function Range(ByVal Cell1 As Object, Optional ByVal Cell2 As Object = Nothing) As ExcelRange
        Dim tFirst As ExcelRange = TryCast(Cell1, ExcelRange)
        If tFirst Is Nothing Then tFirst = ParseAddress(CStr(Cell1))
        If Cell2 Is Nothing Then Return tFirst
        Dim tLast As ExcelRange = TryCast(Cell2, ExcelRange)
        If tLast Is Nothing Then tLast = ParseAddress(CStr(Cell2))
        Return New ExcelRange(Me, Math.Min(tFirst.Row1, tLast.Row1), Math.Min(tFirst.Col1, tLast.Col1), _
                                  Math.Max(tFirst.Row2, tLast.Row2), Math.Max(tFirst.Col2, tLast.Col2))
    End Function

    ''' <summary>Whole column(s): by 1-based number, letter or "B:D".</summary>
    Public Function Columns(ByVal Index As Object) As ExcelRange
        If TypeOf Index Is String Then
            Dim szCols() As String = CStr(Index).Split(":"c)
            Return Range(szCols(0) & ":" & szCols(szCols.Length - 1))
        End If
        Return New ExcelRange(Me, 1, CInt(Index), MAX_ROWS, CInt(Index))
    End Function

    ''' <summary>"A1", "$B$2", "A1:C3", "B:C" or "2:4" as a range of this sheet.</summary>
    Private Function ParseAddress(ByVal szAddress As String) As ExcelRange
        Dim szParts() As String = szAddress.Replace("$", "").Trim().ToUpper().Split(":"c)
        Dim nRow1, nCol1, nRow2, nCol2 As Integer
        ParseCell(szParts(0), nRow1, nCol1)
        ParseCell(szParts(szParts.Length - 1), nRow2, nCol2)
        ' A column-only part ("B") spans every row, a row-only part ("2") every column.
        If nRow1 = 0 Then nRow1 = 1 : nRow2 = MAX_ROWS
        If nCol1 = 0 Then nCol1 = 1 : nCol2 = MAX_COLS
        Return New ExcelRange(Me, Math.Min(nRow1, nRow2), Math.Min(nCol1, nCol2), Math.Max(nRow1, nRow2), Math.Max(nCol1, nCol2))
    End Function

    Private Sub ParseCell(ByVal szCell As String, ByRef nRow As Integer, ByRef nCol As Integer)
        Dim i As Integer = 0
        nCol = 0
        Do While i < szCell.Length AndAlso Char.IsLetter(szCell(i))
            nCol = nCol * 26 + (AscW(szCell(i)) - AscW("A"c) + 1)
            i += 1
        Loop
        If i < szCell.Length Then nRow = CInt(szCell.Substring(i)) Else nRow = 0
    End Sub

    Private Shared Function Key(ByVal nRow As Integer, ByVal nCol As Integer) As Long
        Return CLng(nRow) * (MAX_COLS + 1) + nCol
    End Function

    ''' <summary>The cell, made with Excel's defaults when bCreate is set; Nothing if it was never used.</summary>
    Friend Function CellAt(ByVal nRow As Integer, ByVal nCol As Integer, ByVal bCreate As Boolean) As ExcelCell
        Dim tCell As ExcelCell = Nothing
        If Not mCells.TryGetValue(Key(nRow, nCol), tCell) AndAlso bCreate Then
            tCell = New ExcelCell
            mCells(Key(nRow, nCol)) = tCell
        End If
        Return tCell
    End Function

    ''' <summary>
    ''' The cells of the block. A block of whole rows or columns gives only the cells already in
    ''' use (the rest keep the defaults); a bounded block gives all of its cells, making them.
    ''' </summary>
    Friend Function CellsIn(ByVal tRange As ExcelRange) As List(Of ExcelCell)
        Dim tList As New List(Of ExcelCell)
        With tRange
            If .Row2 = MAX_ROWS OrElse .Col2 = MAX_COLS Then
                For Each tPair As KeyValuePair(Of Long, ExcelCell) In mCells
                    If .Holds(CInt(tPair.Key \ (MAX_COLS + 1)), CInt(tPair.Key Mod (MAX_COLS + 1))) Then tList.Add(tPair.Value)
                Next
            Else
                For nRow As Integer = .Row1 To .Row2
                    For nCol As Integer = .Col1 To .Col2
                        tList.Add(CellAt(nRow, nCol, True))
                    Next
                Next
            End If
        End With
        Return tList
    End Function

    Friend Sub RowHeightSet(ByVal nRow As Integer, ByVal dHeight As Double)
        mRowHeights(nRow) = dHeight
    End Sub

    Friend Function RowHeightGet(ByVal nRow As Integer) As Double
        Dim dHeight As Double
        If mRowHeights.TryGetValue(nRow, dHeight) Then Return dHeight
        Return STANDARD_HEIGHT
    End Function

    ''' <summary>Each column gets the width of its longest text, scaled by that cell's font size.</summary>
    Friend Sub AutoFitColumns(ByVal nCol1 As Integer, ByVal nCol2 As Integer)
        Dim tWidths As New Dictionary(Of Integer, Double)
        For Each tPair As KeyValuePair(Of Long, ExcelCell) In mCells
            Dim nCol As Integer = CInt(tPair.Key Mod (MAX_COLS + 1))
            If nCol < nCol1 OrElse nCol > nCol2 OrElse tPair.Value.Value Is Nothing Then Continue For
            Dim dWidth As Double = CStr(tPair.Value.Value).Length * tPair.Value.FontSize / 11
            Dim dPrev As Double
            If Not tWidths.TryGetValue(nCol, dPrev) OrElse dWidth > dPrev Then tWidths(nCol) = dWidth
        Next
        For nCol As Integer = nCol1 To nCol2
            If tWidths.ContainsKey(nCol) Then mColWidths(nCol) = tWidths(nCol) Else mColWidths.Remove(nCol)
        Next
    End Sub

    ''' <summary>
    ''' Removes the block's cells and moves the cells below it up (bShiftUp) or those to its right
    ''' left, by the block's height or width; deleting whole rows or columns moves their heights or
    ''' widths too.
    ''' </summary>
    Friend Sub DeleteCells(ByVal tRange As ExcelRange, ByVal bShiftUp As Boolean)
        Dim tMoved As New Dictionary(Of Long, ExcelCell)
        Dim nRows As Integer = tRange.Row2 - tRange.Row1 + 1
        Dim nCols As Integer = tRange.Col2 - tRange.Col1 + 1
        For Each tPair As KeyValuePair(Of Long, ExcelCell) In mCells
            Dim nRow As Integer = CInt(tPair.Key \ (MAX_COLS + 1))
            Dim nCol As Integer = CInt(tPair.Key Mod (MAX_COLS + 1))
            If tRange.Holds(nRow, nCol) Then Continue For
            If bShiftUp AndAlso nRow > tRange.Row2 AndAlso nCol >= tRange.Col1 AndAlso nCol <= tRange.Col2 Then nRow -= nRows
            If Not bShiftUp AndAlso nCol > tRange.Col2 AndAlso nRow >= tRange.Row1 AndAlso nRow <= tRange.Row2 Then nCol -= nCols
            tMoved(Key(nRow, nCol)) = tPair.Value
        Next
        mCells = tMoved
        If bShiftUp AndAlso nCols = MAX_COLS Then mRowHeights = Shifted(mRowHeights, tRange.Row1, tRange.Row2)
        If Not bShiftUp AndAlso nRows = MAX_ROWS Then mColWidths = Shifted(mColWidths, tRange.Col1, tRange.Col2)
    End Sub

    ''' <summary>The map without the entries n1..n2, later entries moved down to close the gap.</summary>
    Private Shared Function Shifted(ByVal tMap As Dictionary(Of Integer, Double), ByVal n1 As Integer, ByVal n2 As Integer) As Dictionary(Of Integer, Double)
        Dim tNew As New Dictionary(Of Integer, Double)
        For Each tPair As KeyValuePair(Of Integer, Double) In tMap
            If tPair.Key < n1 Then tNew(tPair.Key) = tPair.Value
            If tPair.Key > n2 Then tNew(tPair.Key - (n2 - n1 + 1)) = tPair.Value
        Next
        Return tNew
    End Function

    ''' <summary>
    ''' Writes rows 1 to the last row holding a value, columns 1 to the last column holding one, one
    ''' line per row and a TAB between cells; like Excel's "Text (Tab delimited)", a value with a
    ''' TAB, line break or quote is quoted, its quotes doubled.
    ''' </summary>
    Friend Sub SaveAsText(ByVal szFile As String)
        Dim nRowLast, nColLast As Integer
        For Each tPair As KeyValuePair(Of Long, ExcelCell) In mCells
            If tPair.Value.Value Is Nothing Then Continue For
            nRowLast = Math.Max(nRowLast, CInt(tPair.Key \ (MAX_COLS + 1)))
            nColLast = Math.Max(nColLast, CInt(tPair.Key Mod (MAX_COLS + 1)))
        Next
        Dim sbText As New StringBuilder
        For nRow As Integer = 1 To nRowLast
            For nCol As Integer = 1 To nColLast
                If nCol > 1 Then sbText.Append(vbTab)
                Dim tCell As ExcelCell = CellAt(nRow, nCol, False)
                If tCell Is Nothing OrElse tCell.Value Is Nothing Then Continue For
                Dim szText As String = CStr(tCell.Value)
                If szText.IndexOfAny(New Char() {ControlChars.Tab, ControlChars.Cr, ControlChars.Lf, """"c}) >= 0 Then
                    szText = """" & szText.Replace("""", """""") & """"
                End If
                sbText.Append(szText)
            Next
            sbText.Append(vbCrLf)
        Next
        File.WriteAllText(szFile, sbText.ToString(), Encoding.UTF8)
    End Sub

End Class

''' <summary>A block of cells, rows Row1..Row2 and columns Col1..Col2 (1-based).</summary>
Public Class ExcelRange

    Friend ReadOnly Sheet As ExcelWorksheet
    Friend ReadOnly Row1, Col1, Row2, Col2 As Integer

    Friend Sub New(ByVal tSheet As ExcelWorksheet, ByVal nRow1 As Integer, ByVal nCol1 As Integer, ByVal nRow2 As Integer, ByVal nCol2 As Integer)
        Sheet = tSheet : Row1 = nRow1 : Col1 = nCol1 : Row2 = nRow2 : Col2 = nCol2
    End Sub

    Friend Function Holds(ByVal nRow As Integer, ByVal nCol As Integer) As Boolean
        Return nRow >= Row1 AndAlso nRow <= Row2 AndAlso nCol >= Col1 AndAlso nCol <= Col2
    End Function

    ''' <summary>The top-left cell, which Excel reads a block's format from; Nothing if unused.</summary>
    Friend Function FirstCell() As ExcelCell
        Return Sheet.CellAt(Row1, Col1, False)
    End Function

    ''' <summary>Applies a change to every cell of the block.</summary>
    Friend Sub ForEachCell(ByVal SetCell As Action(Of ExcelCell))
        For Each tCell As ExcelCell In Sheet.CellsIn(Me)
            SetCell(tCell)
        Next
    End Sub

    ''' <summary>
    ''' One cell's value; a block reads as a 1-based array of values. Setting fills the block, and
    ''' an empty string empties the cells, as in Excel.
    ''' </summary>
    Public Property Value() As Object
        Get
            If Row1 = Row2 AndAlso Col1 = Col2 Then Return If(FirstCell(), New ExcelCell).Value
            Dim aValues(,) As Object = CType(Array.CreateInstance(GetType(Object), New Integer() {Row2 - Row1 + 1, Col2 - Col1 + 1}, New Integer() {1, 1}), Object(,))
            For nRow As Integer = Row1 To Row2
                For nCol As Integer = Col1 To Col2
                    Dim tCell As ExcelCell = Sheet.CellAt(nRow, nCol, False)
                    If tCell IsNot Nothing Then aValues(nRow - Row1 + 1, nCol - Col1 + 1) = tCell.Value
                Next
            Next
            Return aValues
        End Get
        Set(ByVal value As Object)
            If TypeOf value Is String AndAlso CStr(value) = "" Then value = Nothing
            ForEachCell(Sub(t) t.Value = value)
        End Set
    End Property

    Public ReadOnly Property Font() As ExcelFont
        Get
            Return New ExcelFont(Me)
        End Get
    End Property

    Public ReadOnly Property Interior() As ExcelInterior
        Get
            Return New ExcelInterior(Me)
        End Get
    End Property

    Public ReadOnly Property Borders() As ExcelBorders
        Get
            Return New ExcelBorders(Me)
        End Get
    End Property

    Public Property HorizontalAlignment() As Object
        Get
            Return If(FirstCell(), New ExcelCell).HorizontalAlignment
        End Get
        Set(ByVal value As Object)
            ForEachCell(Sub(t) t.HorizontalAlignment = value)
        End Set
    End Property

    Public Property VerticalAlignment() As Object
        Get
            Return If(FirstCell(), New ExcelCell).VerticalAlignment
        End Get
        Set(ByVal value As Object)
            ForEachCell(Sub(t) t.VerticalAlignment = value)
        End Set
    End Property

    ''' <summary>Height in points of the block's rows (setting sizes each whole row).</summary>
    Public Property RowHeight() As Object
        Get
            Return Sheet.RowHeightGet(Row1)
        End Get
        Set(ByVal value As Object)
            For nRow As Integer = Row1 To Row2
                Sheet.RowHeightSet(nRow, CDbl(value))
            Next
        End Set
    End Property

    Public ReadOnly Property EntireColumn() As ExcelRange
        Get
            Return New ExcelRange(Sheet, 1, Col1, ExcelWorksheet.MAX_ROWS, Col2)
        End Get
    End Property

    ''' <summary>Sizes the block's columns to their contents; Excel's AutoFit on a whole-column range.</summary>
    Public Sub AutoFit()
        Sheet.AutoFitColumns(Col1, Col2)
    End Sub

    ''' <summary>
    ''' Shift is xlShiftUp (-4162) or xlShiftToLeft (-4159). Left out, Excel decides by the shape:
    ''' whole columns shift left, whole rows up, a block taller than wide left, any other block up.
    ''' </summary>
    Public Function Delete(Optional ByVal Shift As Object = Nothing) As Object
        Const xlShiftToLeft As Integer = -4159
        Const xlShiftUp As Integer = -4162
        Dim bShiftUp As Boolean
        If Shift IsNot Nothing Then
            If CInt(Shift) <> xlShiftToLeft AndAlso CInt(Shift) <> xlShiftUp Then Throw New ArgumentException("Delete: Shift must be xlShiftToLeft or xlShiftUp")
            bShiftUp = (CInt(Shift) = xlShiftUp)
        ElseIf Row2 - Row1 + 1 = ExcelWorksheet.MAX_ROWS Then
            bShiftUp = False
        ElseIf Col2 - Col1 + 1 = ExcelWorksheet.MAX_COLS Then
            bShiftUp = True
        Else
            bShiftUp = Not (Row2 - Row1 > Col2 - Col1)
        End If
        Sheet.DeleteCells(Me, bShiftUp)
        Return True
    End Function

End Class

''' <summary>The font of a range: reads the top-left cell, sets every cell.</summary>
Public Class ExcelFont
    Private ReadOnly mRange As ExcelRange
    Friend Sub New(ByVal tRange As ExcelRange)
        mRange = tRange
    End Sub
    Public Property Name() As Object
        Get
            Return If(mRange.FirstCell(), New ExcelCell).FontName
        End Get
        Set(ByVal value As Object)
            mRange.ForEachCell(Sub(t) t.FontName = CStr(value))
        End Set
    End Property
    Public Property Size() As Object
        Get
            Return If(mRange.FirstCell(), New ExcelCell).FontSize
        End Get
        Set(ByVal value As Object)
            mRange.ForEachCell(Sub(t) t.FontSize = CDbl(value))
        End Set
    End Property
    Public Property Bold() As Object
        Get
            Return If(mRange.FirstCell(), New ExcelCell).FontBold
        End Get
        Set(ByVal value As Object)
            mRange.ForEachCell(Sub(t) t.FontBold = CBool(value))
        End Set
    End Property
End Class

''' <summary>The fill of a range: Color is an OLE colour (BGR).</summary>
Public Class ExcelInterior
    Private ReadOnly mRange As ExcelRange
    Friend Sub New(ByVal tRange As ExcelRange)
        mRange = tRange
    End Sub
    Public Property Color() As Object
        Get
            Return If(mRange.FirstCell(), New ExcelCell).InteriorColor
        End Get
        Set(ByVal value As Object)
            mRange.ForEachCell(Sub(t) t.InteriorColor = value)
        End Set
    End Property
End Class

''' <summary>All borders of a range at once, as Range.Borders without an index.</summary>
Public Class ExcelBorders
    Private ReadOnly mRange As ExcelRange
    Friend Sub New(ByVal tRange As ExcelRange)
        mRange = tRange
    End Sub
    Public Property LineStyle() As Object
        Get
            Return If(mRange.FirstCell(), New ExcelCell).BorderLineStyle
        End Get
        Set(ByVal value As Object)
            mRange.ForEachCell(Sub(t) t.BorderLineStyle = value)
        End Set
    End Property
    Public Property ColorIndex() As Object
        Get
            Return If(mRange.FirstCell(), New ExcelCell).BorderColorIndex
        End Get
        Set(ByVal value As Object)
            mRange.ForEachCell(Sub(t) t.BorderColorIndex = value)
        End Set
    End Property
    Public Property Weight() As Object
        Get
            Return If(mRange.FirstCell(), New ExcelCell).BorderWeight
        End Get
        Set(ByVal value As Object)
            mRange.ForEachCell(Sub(t) t.BorderWeight = value)
        End Set
    End Property
End Class
