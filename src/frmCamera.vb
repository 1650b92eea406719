Option Explicit On
Imports System
Imports VB = Microsoft.VisualBasic
Imports System.Windows.Forms

Public Class frmCamera


    'Lists and updates Camera types

    'to be called by the menu item <cameras>
    ' this is a modeless dialog

    'deleted all but one instance of camera catalog in ColorDefaults initialization
    '#1.1.01.9 9/12/95 move access to catalog here
    Dim mbDuringLoad As Boolean = False   'preserve state of first time running
    Dim mbUpdate As Boolean = False     'used by the dialog's caller
    Dim mbShowPreview As Boolean = False   ' True to show PDF
    Dim mnSelIndex As Integer = 0
    Dim mchildFrmPreviewPDF As frmPDFPreview ' PDF preview
    ''' <summary>
    ''' Shows the list modally. Returns True only when a camera was picked in the Select column, and
    ''' nSelindex then holds that row's first-column value.
    ''' </summary>
    Public Function Display(ByRef nSelindex As Integer) As Boolean
        '#2.4.09 8/26/03

        mbDuringLoad = True             'for sortorder checkup routine need this
        mbUpdate = False

        'Setup the dialog
        Me.ShowDialog()

        ' Set even when nothing was picked, so it may hold 0 or an earlier value. Callers should
        ' check the return value first.
        nSelindex = mnSelIndex

        Return mbUpdate

    End Function

    ''' <summary>
    ''' Unchecking the box raises CheckedChanged, which closes the preview and drops the reference.
    ''' </summary>
    Public Sub PreviewClosed()
        chkEnablePDFPreview.Checked = False
    End Sub


    Private Sub Do3ShowPDF()
        Dim nPart As Integer

        nPart = CurrentCameraNos()
        CameraPDFLoad(nPart)

    End Sub

    Private Function CurrentCameraNos() As Integer
        ' Return the camera part number of the currently-highlighted row
        With grdCameraType
            ' Needs a current row. The part number comes from the row header cell, not from a data
            ' column.
            Return CShort(.Rows(.CurrentRow.Index).HeaderCell.Value)
        End With
    End Function

    Private Sub CurrentCameraInfo(ByRef nPart As Integer, ByRef szPartNos As String)
        Dim refCamera As Camera

        nPart = CurrentCameraNos()
        ' A part number of 0 means no camera, so szPartNos is left as the caller passed it.
        If nPart = 0 Then
            Exit Sub
        End If

        refCamera = GetCamera(nPart)
        szPartNos = refCamera.CameraName

    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        mbUpdate = False
        Me.Close()
    End Sub
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' The OK button
        mbUpdate = True
        Me.Close()
    End Sub

    Private Sub frmCamera_FormClosed(ByVal sender As Object, _
    ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        Dim old As New CSApplication

        ' Closes the preview first so it does not outlive this dialog.
        If mbShowPreview Then
            mchildFrmPreviewPDF.ForceUnload()
            mchildFrmPreviewPDF = Nothing
        End If

        ' Save the Camer Selection Dialog Window position
        old.FormPosnSave(Me, False, 0)

    End Sub

    Private Sub frmCamera_Load(ByVal sender As System.Object, _
                               ByVal e As System.EventArgs) Handles MyBase.Load
        ' Initialize the grid
        Dim old As New CSApplication

        ' Get its last position, if available
        old.FormPosnGet(Me, False)

        Me.Icon = frmMain.Icon

        ' Fill the grid with data
        CamerasDisplay(grdCameraType)

        If CameraMakerIsUnique() Then
            ' The maker name is used in the title only when every listed camera shares one maker.
            Me.Text = CameraMakerUniqueName() & " Camera Selector"
        Else

        End If

        If Not CameraDataSheetsAvailable() Then
        End If

        ' Cleared only after the grid is filled.
        mbDuringLoad = False

    End Sub

    Private Sub frmCamera_Resize(ByVal sender As Object, _
    ByVal e As System.EventArgs) Handles MyBase.Resize
        Exit Sub


    End Sub

    Private Sub grdCameraType_CellClick(ByVal sender As Object, _
    ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grdCameraType.CellClick
        Dim nCurrentCamera As Integer
        Dim szPartNos As String = ""

        ' Column 3 is the Select column. Header clicks have RowIndex -1 and never select.
        If e.RowIndex >= 0 And e.ColumnIndex = 3 Then
            ' Select this model
            mnSelIndex = CInt(grdCameraType.Rows(e.RowIndex).Cells(0).Value)
            mbUpdate = True

            Me.Close()

        Else
            ' The preview form exists only while preview is enabled.
            If Not mbShowPreview Then Exit Sub

            If e.RowIndex >= 0 Then
                CurrentCameraInfo(nCurrentCamera, szPartNos)

                mchildFrmPreviewPDF.PDFUpdateCamera(nCurrentCamera, szPartNos)
            End If
        End If
    End Sub

    Private Sub grdCameraType_CellDoubleClick(ByVal sender As Object, _
        ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grdCameraType.CellDoubleClick


    End Sub

    Private Sub chkEnablePDFPreview_CheckedChanged(ByVal sender As System.Object, _
                                                   ByVal e As System.EventArgs) Handles chkEnablePDFPreview.CheckedChanged
        Dim szPartNos As String = ""
        Dim nCurrentCamera As Integer

        If chkEnablePDFPreview.Checked Then
            mbShowPreview = True
        Else
            mbShowPreview = False
        End If

        lblPDFPreview.Visible = mbShowPreview

        If mbShowPreview Then
            CurrentCameraInfo(nCurrentCamera, szPartNos)

            ' A new preview form is made each time the box is checked. Unchecking closes it.
            mchildFrmPreviewPDF = New frmPDFPreview()
            mchildFrmPreviewPDF.DisplayCamera(nCurrentCamera, szPartNos, Me)
        Else
            If Not mchildFrmPreviewPDF Is Nothing Then
                mchildFrmPreviewPDF.Close()
                mchildFrmPreviewPDF = Nothing
            End If
        End If
    End Sub

    Private Sub tlbbuViewPDF_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tlbbuViewPDF.Click
        Do3ShowPDF()

    End Sub

    Private Sub tlbbuClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tlbbuClose.Click
        Me.Close()
    End Sub

    Private Sub tlbTools_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tlbTools.Click
        ' When clicking on the toolbar, toggle the child form position
        Call DemoModeCenterChild(frmMain, frmMain.tlbTools.Height, Me)
    End Sub

    Private Sub pnlStatus_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles pnlStatus.Click
        ' When clicking on the status panel, toggle the child form position

        Call DemoModeCenterChild(frmMain, frmMain.tlbTools.Height, Me)
    End Sub
End Class
