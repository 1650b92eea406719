Friend Class frmLenses
    ' The lens catalogue: every lens of the chosen family in a grid (Lenses.LensesDisplay), with a
    ' PDF preview of the selected lens and downloads of its 3D models.
    Private mbDuringLoad As Boolean
    Private mbShowPreview As Boolean = False
    Private mchildFrmPreviewPDF As frmPDFPreview

    Public Sub Display()
        ' This must be set before ShowDialog, because Load runs inside ShowDialog and passes this
        ' flag to LensesDisplay, which then builds the grid columns.
        mbDuringLoad = True
        Me.ShowDialog()

    End Sub

    Public Sub ForceUpdate()
        ' The columns are built in Load, so before the first Display there is nothing to refill:
        ' Load fills the grid when the form is shown.
        If grdLensesNET.Columns.Count = 0 Then Exit Sub
        Call Lenses.LensesDisplay(mbDuringLoad, grdLensesNET)
    End Sub

    Public Sub PreviewClosed()
        ' Unchecking raises CheckedChanged, which closes the preview and drops the reference.
        chkEnablePDFPreview.Checked = False
    End Sub

    Private Sub Do3ShowPDF()
        Dim nLens As Short
        Dim szPartNos As String = ""
        Dim szLensName As String = ""
        Dim nLensFamily As Short

        Call LensInfoCurrent(nLens, szPartNos, szLensName, nLensFamily)
        ' With no lens row there is no part number, and an empty one would open any PDF.
        If nLens < 1 Then Exit Sub
        Call Lenses.LensPDFLoad(szPartNos, nLensFamily, "PDF for Lens")

    End Sub

    'convert the lens and 3D column into the download info for the dialog
    Private Function PrepForDownLoad(ByVal nLens As Short, ByVal nCol As Lenses.LensDataCols,
    ByRef szPathSrcRemote As String) As Models3DMultiple.Model3DInfo
        Dim szPartNos As String = ""
        Dim szLensName As String = ""
        Dim nLensFamily As Short
        Dim sz3DFileLeafName As String
        Dim sz3DFilePath As String

        Call LensInfo(nLens, szPartNos, szLensName, nLensFamily)
        ' The leaf is "" when the lens has no model for this column, and the caller skips it.
        sz3DFileLeafName = Lenses.Lens3DModelFile(nLens, nCol)
        ' The path is the remote folder followed by the leaf, so the folder is what precedes it.
        sz3DFilePath = Lenses.Lens3DModelFilePath(nLens, nCol)
        szPathSrcRemote = Strings.Left(sz3DFilePath, Len(sz3DFilePath) - Len(sz3DFileLeafName))

        With PrepForDownLoad
            .szFile = sz3DFileLeafName
            .szPartName = szPartNos
            .szPartDesc = szLensName
            .szTempSrcRemotePath = szPathSrcRemote
        End With
    End Function

    Private Function LensNosRow(ByVal nRow As Integer) As Short
        ' Rows are filtered and may be sorted, so the lens number is read from the hidden SysNos
        ' column. Grid column n - 1 holds LensDataCols value n.
        LensNosRow = CShort(grdLensesNET.Rows(nRow).Cells(Lenses.LensDataCols.enLDC_SysNos - 1).Value)
    End Function

    Private Function LensNosCurrent() As Short
        With grdLensesNET
            ' An empty list has no current row and so no lens.
            If .CurrentRow Is Nothing Then Return 0
            LensNosCurrent = LensNosRow(.CurrentRow.Index)
        End With
    End Function

    Private Sub LensInfoCurrent(ByRef nLens As Short, ByRef szPartNos As String, ByRef szLensName As String, ByRef nLensFamily As Short)
        nLens = LensNosCurrent()
        Call LensInfo(nLens, szPartNos, szLensName, nLensFamily)
    End Sub

    Private Sub LensInfo(ByVal nLens As Short, ByRef szPartNos As String, ByRef szLensName As String, ByRef nLensFamily As Short)
        ' Lens 0 means no lens: the empty part number then blanks the preview.
        If nLens < 1 Then Exit Sub
        With Lenses.LensGet(nLens)
            szPartNos = .szPartNos
            szLensName = .szName
            nLensFamily = .n_LensFamily
        End With
    End Sub

    Private Sub RefreshCaptions()
        Dim szTextTitle As String = "ValteLix: "

        Select Case (Lenses.DisplayType)
            Case Lenses.LensDisplayType.ALL
                szTextTitle = szTextTitle & "List of all lenses [standard, mag.X & Mivanex]"
            Case Lenses.LensDisplayType.STANDARD_ONLY
                szTextTitle = szTextTitle & "List of standard lenses"
            Case Lenses.LensDisplayType.MAG_X_ONLY
                szTextTitle = szTextTitle & "List of mag.x lenses"
            Case Lenses.LensDisplayType.MIVANEX_ONLY
                szTextTitle = szTextTitle & "List of Mivanex lenses"
        End Select

        Me.Text = szTextTitle
    End Sub

    Private Sub SyncDisplayType()
        ' Combo item order must match the Lenses.DisplayType values, because the index and the
        ' type are used interchangeably.
        tlbCmbLensTypes.SelectedIndex = Lenses.DisplayType
    End Sub

    Private Sub ChangeDisplayType(ByVal nDisplayType As Lenses.LensDisplayType)

        Lenses.DisplayType = nDisplayType

        Call RefreshCaptions()

        Call Me.ForceUpdate()
    End Sub

    Private Sub frmLenses_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Dim c As New CSApplication
        ' The preview form exists only while mbShowPreview is set, so it is unloaded before the
        ' position is saved.
        If mbShowPreview Then
            mchildFrmPreviewPDF.ForceUnload()
            mchildFrmPreviewPDF = Nothing
        End If
        Call c.FormPosnSave(Me, False, 0)
    End Sub

    Private Sub frmLenses_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Dim c As New CSApplication

        Call c.FormPosnGet(Me, False)
        Me.Icon = frmMain.Icon

        Call SyncDisplayType()
        Call RefreshCaptions()

        Call Lenses.LensesDisplay(mbDuringLoad, grdLensesNET)
        ' Mono's grid sorts a number column by parsing its formatted text, which the currency
        ' symbol of the price breaks, so a click on the price header does not sort.
        grdLensesNET.Columns(Lenses.LensDataCols.enLDC_Price - 1).SortMode = DataGridViewColumnSortMode.NotSortable

        mbDuringLoad = False
    End Sub

    Private Sub tlbbuClose_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tlbbuClose.Click
        Me.Close()
    End Sub

    Private Sub tlbbuViewPDF_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tlbbuViewPDF.Click
        Do3ShowPDF()
    End Sub

    Private Sub grdLensesNET_CellClick(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.DataGridViewCellEventArgs) Handles grdLensesNET.CellClick
        Dim szPartNos As String = ""
        Dim szLensName As String = ""
        Dim nLensFamily As Short
        Dim szPathSrcRemote As String = ""
        Dim szPathDestLocalBase As String = Models3DMultiple.Model3DFilePathLocal()
        Dim nCol As Lenses.LensDataCols
        Dim nLens As Short
        Dim aModel3DInfo() As Models3DMultiple.Model3DInfo

        ReDim aModel3DInfo(0)

        ' Clicks between Display and the end of Load are ignored while the grid is being filled,
        ' and header clicks (row -1) only sort.
        If mbDuringLoad Or eventArgs.RowIndex < 0 Then Exit Sub

        nLens = LensNosRow(eventArgs.RowIndex)

        ' ColumnIndex is 0-based and the column enum has no grid column for enLDC_Row, so grid
        ' column n holds enum value n + 1.
        nCol = eventArgs.ColumnIndex + 1

        Select Case nCol
            Case Lenses.LensDataCols.enLDC_3DStep, Lenses.LensDataCols.enLDC_3DParaSolid
                aModel3DInfo(0) = PrepForDownLoad(nLens, nCol, szPathSrcRemote)
                If aModel3DInfo(0).szFile <> "" Then
                    Models3DMultiple.Model3DDownloadDialog(szPathSrcRemote, szPathDestLocalBase, Models3DMultiple.enFile3DFamily.f0_STANDARD, "", aModel3DInfo, "for selected lens")
                End If
                ' A click in a 3D column only downloads and never updates the preview.
                Exit Sub
        End Select

        If mbShowPreview Then
            Call LensInfo(nLens, szPartNos, szLensName, nLensFamily)
            mchildFrmPreviewPDF.PDFUpdate(szPartNos, szPartNos, szLensName, nLensFamily)
        End If

    End Sub

    Private Sub chkEnablePDFPreview_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkEnablePDFPreview.CheckedChanged
        Dim nLens As Short
        Dim szPartNos As String = ""
        Dim szLensName As String = ""
        Dim nLensFamily As Short

        If chkEnablePDFPreview.Checked Then
            mbShowPreview = True
        Else
            mbShowPreview = False
        End If

        lblPDFPreview.Visible = mbShowPreview

        If mbShowPreview Then
            Call LensInfoCurrent(nLens, szPartNos, szLensName, nLensFamily)

            ' A new preview form is created each time the box is checked, using the lens on the
            ' current row.
            mchildFrmPreviewPDF = New frmPDFPreview
            mchildFrmPreviewPDF.Display(szPartNos, szPartNos, szLensName, nLensFamily, Me)
        Else
            If Not (mchildFrmPreviewPDF Is Nothing) Then
                mchildFrmPreviewPDF.Close()
                mchildFrmPreviewPDF = Nothing
            End If
        End If

    End Sub

    Private Sub tlbCmbLensTypes_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tlbCmbLensTypes.SelectedIndexChanged
        ' Load sets the index before the grid has columns; Load then fills the grid itself.
        If mbDuringLoad Then Exit Sub
        ' SelectedIndex is taken as the display type, so items must keep enum order.
        Call ChangeDisplayType(tlbCmbLensTypes.SelectedIndex)
    End Sub
End Class
