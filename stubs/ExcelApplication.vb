' Stand-in for Microsoft Excel's COM server "Excel.Application", which ExcelExport.vb starts with
' CreateObject and drives late-bound. Mono has no COM: its CreateObject makes the class of the
' program whose ProgId attribute fits, so this class answers that call, with only the members the
' export uses. It keeps the values the export writes in a sparse grid (and each cell's font size,
' which the export reads back), deletes columns and shifts the cells as Excel does, and when it is
' made visible saves each sheet's used cells as a tab-separated text file in the temp folder, writes
' the path to the console and hands the file to the desktop's handler (ShellExecute in
' Win32Api.vb), as Excel would show the workbook. Formats that the text does not hold (fonts,
' alignment, row heights, fill, borders, column widths) are taken and dropped.
Option Strict Off
Option Explicit On

Imports System.IO
Imports System.Text
Imports System.Runtime.InteropServices

<ProgId("Excel.Application")>
Public Class ExcelApplication

    Private ReadOnly mWorkbooks As New ExcelWorkbooks

    Public ReadOnly Property Workbooks() As ExcelWorkbooks
        Get
            Return mWorkbooks
        End Get
    End Property

    Public WriteOnly Property Visible() As Boolean
        Set(ByVal bValue As Boolean)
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

    ''' <summary>Taken and dropped: the stand-in shows no prompts.</summary>
    Public WriteOnly Property DisplayAlerts() As Boolean
        Set(ByVal bValue As Boolean)
        End Set
    End Property

    ''' <summary>Closes the workbooks unsaved, as Excel does once its alerts are off.</summary>
    Public Sub Quit()
        mWorkbooks.Items.Clear()
    End Sub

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

    ''' <summary>By 1-based position.</summary>
    Public ReadOnly Property Worksheets(ByVal Index As Integer) As ExcelWorksheet
        Get
            Return Sheets(Index - 1)
        End Get
    End Property

End Class

''' <summary>Value and font size of one cell; a new cell has Excel's default size.</summary>
Friend Class ExcelCell
    Public Value As Object
    Public FontSize As Double = 11
End Class

Public Class ExcelWorksheet

    Friend Const MAX_ROWS As Integer = 1048576
    Friend Const MAX_COLS As Integer = 16384

    Public ReadOnly Name As String
    ' Key: row * (MAX_COLS + 1) + column; only cells that were written or formatted are kept.
    Private mCells As New Dictionary(Of Long, ExcelCell)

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

    ''' <summary>Range("A1") or Range("A1", "C3").</summary>
    Public Function Range(ByVal Cell1 As String, Optional ByVal Cell2 As String = Nothing) As ExcelRange
        Dim nRow1, nCol1, nRow2, nCol2 As Integer
        ParseCell(Cell1, nRow1, nCol1)
        If Cell2 Is Nothing Then Return New ExcelRange(Me, nRow1, nCol1, nRow1, nCol1)
        ParseCell(Cell2, nRow2, nCol2)
        Return New ExcelRange(Me, Math.Min(nRow1, nRow2), Math.Min(nCol1, nCol2), Math.Max(nRow1, nRow2), Math.Max(nCol1, nCol2))
    End Function

    ''' <summary>A whole column, by 1-based number.</summary>
    Public Function Columns(ByVal Index As Integer) As ExcelRange
        Return New ExcelRange(Me, 1, Index, MAX_ROWS, Index)
    End Function

    ''' <summary>"C12" as row 12, column 3.</summary>
    Private Sub ParseCell(ByVal szCell As String, ByRef nRow As Integer, ByRef nCol As Integer)
        Dim i As Integer = 0
        nCol = 0
        Do While i < szCell.Length AndAlso Char.IsLetter(szCell(i))
            nCol = nCol * 26 + (AscW(szCell(i)) - AscW("A"c) + 1)
            i += 1
        Loop
        nRow = CInt(szCell.Substring(i))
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

    ''' <summary>The cells of a bounded block, made where missing.</summary>
    Friend Function CellsIn(ByVal tRange As ExcelRange) As List(Of ExcelCell)
        Dim tList As New List(Of ExcelCell)
        With tRange
            For nRow As Integer = .Row1 To .Row2
                For nCol As Integer = .Col1 To .Col2
                    tList.Add(CellAt(nRow, nCol, True))
                Next
            Next
        End With
        Return tList
    End Function

    ''' <summary>Removes the block's cells and moves those to its right left, by the block's width.</summary>
    Friend Sub DeleteCells(ByVal tRange As ExcelRange)
        Dim tMoved As New Dictionary(Of Long, ExcelCell)
        Dim nCols As Integer = tRange.Col2 - tRange.Col1 + 1
        For Each tPair As KeyValuePair(Of Long, ExcelCell) In mCells
            Dim nRow As Integer = CInt(tPair.Key \ (MAX_COLS + 1))
            Dim nCol As Integer = CInt(tPair.Key Mod (MAX_COLS + 1))
            If tRange.Holds(nRow, nCol) Then Continue For
            If nCol > tRange.Col2 AndAlso nRow >= tRange.Row1 AndAlso nRow <= tRange.Row2 Then nCol -= nCols
            tMoved(Key(nRow, nCol)) = tPair.Value
        Next
        mCells = tMoved
    End Sub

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

    ''' <summary>Fills the block; an empty string empties the cells, as in Excel.</summary>
    Public WriteOnly Property Value() As Object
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
            Return New ExcelInterior
        End Get
    End Property

    Public ReadOnly Property Borders() As ExcelBorders
        Get
            Return New ExcelBorders
        End Get
    End Property

    Public WriteOnly Property HorizontalAlignment() As Object
        Set(ByVal value As Object)
        End Set
    End Property

    Public WriteOnly Property VerticalAlignment() As Object
        Set(ByVal value As Object)
        End Set
    End Property

    Public WriteOnly Property RowHeight() As Object
        Set(ByVal value As Object)
        End Set
    End Property

    Public ReadOnly Property EntireColumn() As ExcelRange
        Get
            Return New ExcelRange(Sheet, 1, Col1, ExcelWorksheet.MAX_ROWS, Col2)
        End Get
    End Property

    ''' <summary>Excel's AutoFit of the columns' widths, which the text does not hold.</summary>
    Public Sub AutoFit()
    End Sub

    ''' <summary>Deletes whole columns (Columns(n)): the cells to their right move left.</summary>
    Public Function Delete() As Object
        Sheet.DeleteCells(Me)
        Return True
    End Function

End Class

''' <summary>The font of a range: its size reads the top-left cell and sets every cell.</summary>
Public Class ExcelFont
    Private ReadOnly mRange As ExcelRange
    Friend Sub New(ByVal tRange As ExcelRange)
        mRange = tRange
    End Sub
    Public WriteOnly Property Name() As Object
        Set(ByVal value As Object)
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
    Public WriteOnly Property Bold() As Object
        Set(ByVal value As Object)
        End Set
    End Property
End Class

''' <summary>The fill of a range.</summary>
Public Class ExcelInterior
    Public WriteOnly Property Color() As Object
        Set(ByVal value As Object)
        End Set
    End Property
End Class

''' <summary>All borders of a range at once, as Range.Borders without an index.</summary>
Public Class ExcelBorders
    Public WriteOnly Property LineStyle() As Object
        Set(ByVal value As Object)
        End Set
    End Property
    Public WriteOnly Property ColorIndex() As Object
        Set(ByVal value As Object)
        End Set
    End Property
    Public WriteOnly Property Weight() As Object
        Set(ByVal value As Object)
        End Set
    End Property
End Class
