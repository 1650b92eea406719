''' <summary>
''' Modal dialog listing sensors. Entering a row tries that sensor on the parent setup form, and OK
''' reports that a selection was kept.
''' </summary>
Public Class frmBasicSetupSensors
    Dim mbDuringLoad As Boolean = False
    Dim mbSysSel As Boolean = False
    Dim mnSystemsTried As Integer
    Dim mfrmBasicSetup_MyParent As frmBasicSetup
    Dim mnHitChkStatus As BasicHitChkOptions
    ''' <summary>
    ''' Blocks until the dialog closes. Returns True only when OK closed it. nSystemsTried returns
    ''' the number of tries even on Cancel.
    ''' </summary>
    Friend Function DisplayAsDialog(ByVal frmBasicSetup_MyParent As frmBasicSetup, ByVal nHitChkStatus As BasicHitChkOptions, ByRef nSystemsTried As Integer) As Boolean
        'nHitChkStatus set to ensure only cameras passing current hit check are displayed (applies to camera spec'ing) & their selection
        mbDuringLoad = True
        mfrmBasicSetup_MyParent = frmBasicSetup_MyParent
        mnHitChkStatus = nHitChkStatus
        Me.ShowDialog()
        nSystemsTried = mnSystemsTried
        DisplayAsDialog = mbSysSel
    End Function
    Private Sub AdjustFormHeight()
        'Now deal with form height
        'subroutine originated from reading Microsoft Support article #320429 & subsequent speculation
        Dim nHeightTempForm As Integer
        Dim nSensorNos As Integer = BLS_MultiSensorsNos()
        Dim nFormWidthNotInGrid As Integer 'horizontal space to accommodate form borders etc
        Dim nDGVSpaceWidth As Integer  'horizontal width within DGV not taken by displayed columns
        Dim nHeaderWidth As Integer    'width of row headers
        Dim nWidthColsVis As Integer   'width of visible columns
        Dim nTotColsWidth As Integer
        Dim nWidthHeadCols As Integer  'width of row headers plus visible columns
        Dim nHeightDGVSpacePreRow As Integer
        Dim nRowHeight As Integer
        Dim nNosRows As Integer
        Dim nColNo As Integer
        Dim nRowsVisibleHeight As Integer
        Dim nHeightColHead As Integer
        Dim nGridHeight As Integer
        Dim nGridHeadFoot As Integer 'allowance for DGV's column header & caption 
        Dim nNonClientHeight As Integer
        Dim nMarginButts As Integer    'margin below buttons
        Dim sTemp As String
        Dim cls As DataGridViewColumn
        Dim rctTemp As Rectangle

        sTemp = Me.Width & vbTab & grdCameraType.Width & vbTab
        With grdCameraType
            'find width of form not taken by DGV
            nFormWidthNotInGrid = Me.Width - .Width
            'find header width
            nHeaderWidth = .RowHeadersWidth
            nWidthHeadCols = nHeaderWidth
            ' This is the last on-screen row index plus one. It matches the row count only while
            ' the grid is scrolled to the top. With no rows it gives 0.
            nNosRows = .Rows.GetLastRow(DataGridViewElementStates.Displayed) + 1
            'get width of visible columns
            nWidthColsVis = .Columns.GetColumnsWidth(DataGridViewElementStates.Visible)
            nTotColsWidth = .Columns.GetColumnsWidth(DataGridViewElementStates.Displayed)
            sTemp = sTemp & nTotColsWidth & vbTab
            nDGVSpaceWidth = grdCameraType.Width - nTotColsWidth
            For nColNo = 0 To .Columns.Count - 1
                cls = .Columns(nColNo)
                If cls.Visible Then nWidthHeadCols = nWidthHeadCols + cls.Width
            Next nColNo
            sTemp = sTemp & nWidthHeadCols & vbCrLf
        End With

        ' Mono's GetColumnsWidth always returns 0: the widths summed in the loop above are used.
        Me.Width = 20 + nFormWidthNotInGrid + nWidthHeadCols

        With grdCameraType
            nHeightDGVSpacePreRow = .Rows.GetRowsHeight(DataGridViewElementStates.Displayed)
            ' This needs at least one row, or it throws.
            nRowHeight = .Rows(0).Height  'as all rows are the same height, choose an arbitrary visible one
            ' The grid is only resized when every sensor already fits. Otherwise only the width
            ' changes.
            If nNosRows = nSensorNos Then
                'If all sensors are displayed, make sure grid is large enough for them
                nGridHeight = .Height
                rctTemp = .GetColumnDisplayRectangle(1, True)
                nRowsVisibleHeight = rctTemp.Height
                nHeightColHead = .ColumnHeadersHeight
                nGridHeadFoot = nGridHeight - nRowsVisibleHeight
                ' For example, a 23 header, 5 rows of 22 and a head/foot of 17 give 23 + 110 + 17
                ' + 2 = 152.
                .Height = nHeightColHead + nSensorNos * nRowHeight + nGridHeadFoot + 2
            Else
                Exit Sub
            End If
        End With

        'tidy it up
        With Me
            nNonClientHeight = .Height - .ClientSize.Height
            nMarginButts = .ClientSize.Height - tblPnlLayButtons.Bottom
            ' This reuses the gap below the buttons above them as well. For example, 39 + 152 + 0
            ' + 37 + 0 = 228.
            nHeightTempForm = nNonClientHeight + grdCameraType.Bottom + nMarginButts + tblPnlLayButtons.Height + nMarginButts
            .Height = nHeightTempForm
        End With
    End Sub
    Private Sub CamerasCaption()
        Dim bAllCams As Boolean = False
        Dim sCaption As String

        sCaption = BLS_MultiSensorCaption(mnHitChkStatus, bAllCams)
        Me.Text = sCaption
    End Sub
    Private Sub CamerasDisplayInGrid()
        SensorsGridDisplay(grdCameraType)
    End Sub
    Private Sub CamerasDisplayInList()

    End Sub

    Private Function CurrentCameraNos() As Integer
        Dim grdTemp As DataGridView
        grdTemp = Me.grdCameraType
        ' The sensor number comes from the row header, not the row index. It throws if there is no
        ' current row or the value does not fit in a Short.
        CurrentCameraNos = CShort(grdTemp.Rows(grdTemp.CurrentRow.Index).HeaderCell.Value)
    End Function
    Private Sub UpdateWithSensor(ByVal nListItem As Integer)
        mnSystemsTried = mnSystemsTried + 1
        ' OK starts disabled in the designer, so it cannot be chosen until at least one sensor has
        ' been tried.
        If mnSystemsTried = 1 Then comOK.Enabled = True
        mfrmBasicSetup_MyParent.UpdateFromSensorListDialog(nListItem, mnSystemsTried)
    End Sub

    Private Sub frmBasicSetupSensors_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Dim csApp As New CSApplication
        csApp.FormPosnSave(Me, False, 0)
    End Sub

    Private Sub frmBasicSetupSensors_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim csApp As New CSApplication
        ' The saved position is restored before the size is recalculated.
        csApp.FormPosnGet(Me, True)
        Me.Icon = frmMain.Icon
        CamerasCaption()
        CamerasDisplayInGrid()
        AdjustFormHeight()
        mbDuringLoad = False
    End Sub
    Private Sub comOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles comOK.Click
        mbSysSel = True
        Me.Close()
    End Sub
    Private Sub comCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles comCancel.Click
        mbSysSel = False    'ensure that it is set to false
        Me.Close()
    End Sub
    Private Sub lstSensors_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub
    Private Sub grdCameraType_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grdCameraType.CellContentClick

    End Sub

    Private Sub grdCameraType_CellEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grdCameraType.CellEnter
        Dim nSensorNos As Integer
        ' This fires for every cell entered, so moving between columns of one row tries that
        ' sensor again and raises the count. RowIndex -1 is skipped.
        If e.RowIndex >= 0 AndAlso Not mbDuringLoad Then
            nSensorNos = CurrentCameraNos()
            UpdateWithSensor(nSensorNos)
        End If
    End Sub
End Class
