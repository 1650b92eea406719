' Builds columns for grids, one new unattached column per call, which the caller then adds to a
' grid itself. The DataGridView builders set font, alignment, format and selection colours on a
' template cell and hand that cell to the column as its CellTemplate, while the last builder sets
' a DataGrid column style directly. The alignment arrives as an Integer and is converted
' implicitly under Option Strict Off, so callers must pass a valid enum value. No state is shared
' between calls.
Option Strict Off
Option Explicit On
Module DataGridViewRoutines

    Public Function DGV_CreateCol( _
        ByVal szHeader As String, _
        ByVal szFormat As String, _
        ByVal nWidth As Integer, _
        ByVal nAlignment As Integer, _
        ByVal bFloatPoint As Boolean, _
        ByVal bVisible As Boolean, _
        Optional ByVal szFontName As String = "", _
        Optional ByVal nFontSize As Integer = 8, _
        Optional ByVal nFontStyle As System.Drawing.FontStyle = System.Drawing.FontStyle.Regular _
    ) As DataGridViewColumn

        Dim column As New DataGridViewColumn()
        Dim cell As New DataGridViewTextBoxCell()
        Dim fontCol As Font
        ' A font is built only when a name is given; otherwise fontCol stays Nothing, the next
        ' block skips it, and the cell keeps the grid's inherited font.
        If szFontName <> "" Then fontCol = New Font(szFontName, nFontSize, nFontStyle)

        With cell.Style
            If szFontName <> "" Then .Font = fontCol
            ' The Integer becomes a DataGridViewContentAlignment, for example 16 for MiddleLeft or
            ' 64 for MiddleRight.
            .Alignment = nAlignment
            ' This is a .NET format string used for display, so "F2" shows 3.14159 as 3.14.
            .Format = szFormat
        End With
        ' With a Single value type, the grid parses edited text into a number instead of storing
        ' it as a string.
        If bFloatPoint Then cell.ValueType = GetType(Single)

        With column
            ' The grid copies this template cell for each new row, so the style set above reaches
            ' every row of the column.
            .CellTemplate = cell
            .HeaderText = szHeader
            .SortMode = DataGridViewColumnSortMode.Automatic
            .Visible = bVisible
            .Width = nWidth
        End With
        Return column
    End Function

    Public Function DGV_CreateColButton(ByVal szHeader As String, ByVal nWidth As Integer, ByVal bVisible As Boolean) As DataGridViewButtonColumn
        Dim column As New DataGridViewButtonColumn()
        Dim cell As New DataGridViewButtonCell()

        With cell
            With .Style
                .SelectionForeColor = Color.Black
                .SelectionBackColor = Color.Azure
            End With
        End With
        With column
            .CellTemplate = cell
            .HeaderText = szHeader
            .Width = nWidth
            ' With False, each button shows its own cell value rather than the header text.
            .UseColumnTextForButtonValue = False
            .SortMode = DataGridViewColumnSortMode.Automatic
            .Visible = bVisible
        End With

        Return column
    End Function

    Public Function DGV_CreateColCheckBox( _
        ByVal szHeader As String, _
        ByVal nWidth As Integer, _
        ByVal nAlignment As Integer, _
        ByVal bVisible As Boolean, _
        Optional ByVal szFontName As String = "", _
        Optional ByVal nFontSize As Integer = 8, _
        Optional ByVal nFontStyle As System.Drawing.FontStyle = System.Drawing.FontStyle.Regular _
    ) As DataGridViewCheckBoxColumn
        Dim column As New DataGridViewCheckBoxColumn()
        Dim cell As New DataGridViewCheckBoxCell()

        With cell
            With .Style
                If szFontName <> "" Then .Font = New Font(szFontName, nFontSize, nFontStyle)
                .Alignment = nAlignment
            End With
        End With
        With column
            .CellTemplate = cell
            .HeaderText = szHeader
            .Width = nWidth
            .Visible = bVisible
        End With

        Return column
    End Function

    Public Function DGV_CreateColLink( _
        ByVal szHeader As String, _
        ByVal nWidth As Integer, _
        ByVal nAlignment As Integer, _
        ByVal bVisible As Boolean, _
        Optional ByVal szFontName As String = "", _
        Optional ByVal nFontSize As Integer = 8, _
        Optional ByVal nFontStyle As System.Drawing.FontStyle = System.Drawing.FontStyle.Regular _
    ) As System.Windows.Forms.DataGridViewLinkColumn

        Dim column As New DataGridViewLinkColumn()
        Dim cell As New DataGridViewLinkCell()

        With cell
            With .Style
                If szFontName <> "" Then .Font = New Font(szFontName, nFontSize, nFontStyle)
                .Alignment = nAlignment
                .SelectionBackColor = Color.Azure
            End With
            ' The link colours go on the cell template: a link column outside a grid refuses them.
            .ActiveLinkColor = Color.White
            .LinkBehavior = LinkBehavior.SystemDefault
            .LinkColor = Color.Blue
            ' The grid has to remember which links were clicked for VisitedLinkColor to show.
            .TrackVisitedState = True
            .VisitedLinkColor = Color.Black
        End With
        With column
            .CellTemplate = cell
            .HeaderText = szHeader
            .SortMode = DataGridViewColumnSortMode.Automatic
            ' With False, each link shows its own cell value rather than the header text.
            .UseColumnTextForLinkValue = False
            .Visible = bVisible
            .Width = nWidth
        End With

        Return column
    End Function

    Public Function DGV_CreateColText( _
        ByVal szHeader As String, _
        ByVal szFormat As String, _
        ByVal nWidth As Integer, _
        ByVal nAlignment As Integer, _
        ByVal bVisible As Boolean _
    ) As DataGridTextBoxColumn

        ' This is a column style for the older DataGrid control, not a DataGridView column, so it
        ' has no cell template.
        Dim column As New DataGridTextBoxColumn()

        With column
            .Alignment = nAlignment
            .Format = szFormat
            .HeaderText = szHeader
            ' The column is hidden by giving it zero width, so bVisible False with nWidth 80
            ' yields a width of 0.
            .Width = If(bVisible, nWidth, 0)
        End With

        Return column
    End Function

End Module
