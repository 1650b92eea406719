''' <summary>
''' Shows the parts catalogue in a grid as a modal dialog and lets the user download 3D model files
''' or preview a part's PDF. Display sets mbDuringLoad before ShowDialog, so the Load handler fills
''' the grid through PartsList.PartsListDisplay while cell clicks are ignored, and Load then clears
''' the flag. Choosing a part type in the combo stores it in PartsList.DisplayType, then refreshes
''' the caption and button visibility and redraws the grid. The bulk download buttons and a click on
''' a 3D column cell both build Model3DInfo records through PrepForDownLoad for
''' Models3DMultiple.Model3DDownloadDialog. A checkbox owns a child preview form, which cell clicks
''' update and which is closed along with this form.
''' </summary>
Friend Class frmParts
    ' 5.1.1 STArt the ball rolling integrating 3d file into this [ main ] part catalogue
    ' 4251: trap  cell click NOT content 
    Private mbDuringLoad As Boolean
    ''' <summary>
    ''' Mirrors chkEnablePDFPreview; while True, mchildFrmPreviewPDF has been created and cell
    ''' clicks and FormClosed use it.
    ''' </summary>
    Private mbShowPreview As Boolean = False
    ''' <summary>
    ''' Holds an eState value; the combo handler reads it to stop re-entry while the display type is
    ''' being changed.
    ''' </summary>
    Private mnState As Integer = 0
    ''' <summary>
    ''' Created when the preview checkbox is ticked, and set to Nothing when it is cleared or this
    ''' form closes.
    ''' </summary>
    Private mchildFrmPreviewPDF As frmPDFPreview

    ''' <summary>
    ''' Busy guard for the handlers, as in the other forms' SMMivanexSet: 1 is busy (wait cursor),
    ''' 0 is ready, which is also the state mnState starts in.
    ''' </summary>
    Private Enum eState As Short
        enSTATE_READY = 0
        enSTATE_STATIC = 1
    End Enum

    Private Function SMMivanexGet() As Short
        SMMivanexGet = mnState
    End Function

    ''' <summary>
    ''' Any value other than enSTATE_STATIC, including enSTATE_READY, restores the default cursor.
    ''' </summary>
    Private Sub SMMivanexSet(ByRef nState As Short)
        mnState = nState

        If mnState = eState.enSTATE_STATIC Then
            Cursor.Current = Cursors.WaitCursor
        Else
            Cursor.Current = Cursors.Default
        End If
    End Sub
    ''' <summary>
    ''' The flag must be set before ShowDialog because Load runs inside it; ShowDialog then blocks
    ''' until the form closes.
    ''' </summary>
    Public Sub Display()
        mbDuringLoad = True
        Me.ShowDialog()

    End Sub


    ''' <summary>
    ''' Passes the current mbDuringLoad, which is False once Load has finished.
    ''' </summary>
    Public Sub ForceUpdate()
        PartsList.PartsListDisplay(mbDuringLoad, grdPartsNET, PartsList.DisplayType)
    End Sub

    ''' <summary>
    ''' Clearing the checkbox raises CheckedChanged, which hides the label and closes the preview
    ''' form if one is still held.
    ''' </summary>
    Public Sub PreviewClosed()
        chkEnablePDFPreview.Checked = False
    End Sub

    ''' <summary>
    ''' Loads the PDF for the part on the grid's current row, not for any clicked row.
    ''' </summary>
    Private Sub Do3ShowPDF()
        Call PartsList.PartsListPDFLoad(PartNosCurrent())

    End Sub

    ''' <summary>
    ''' Collects every part that matches the displayed type and has a model file in column nCol,
    ''' then opens one download dialog for them all. szPathSrcRemote is overwritten on each pass, so
    ''' the dialog gets the path left by the last part processed.
    ''' </summary>
    Private Sub DownloadAllPartsStandard(ByVal nCol As PartsList.PartListCols)
        Dim nPart As Short
        Dim nFSource As Models3DMultiple.enFile3DFamily
        Dim nPartListTypePartToDL As PartsList.PartListTypes
        Dim szPathSrcRemote As String
        Dim aModel3DInfo() As Models3DMultiple.Model3DInfo
        Dim model3DInfoPart As Models3DMultiple.Model3DInfo
        Dim nNumberOfFiles As Integer
        Dim bInclude, bHasFile As Boolean

        szPathSrcRemote = ""
        Dim szPathDestLocalBase As String = Models3DMultiple.Model3DFilePathLocal()(0)
        Dim nType3DToGet As PartsList.PartListTypes = PartsList.DisplayType
        Dim nNumber As Short = PartsList.PartsListNos()
        ' Starts at -1 so the first matching part lands at index 0; the variable always holds the
        ' highest filled index.
        nNumberOfFiles = 0 - 1

        ' Part numbers are 0-based, from 0 to PartsListNos (the highest index).
        For nPart = 0 To nNumber
            model3DInfoPart = PrepForDownLoad(nPart, nCol, nPartListTypePartToDL, szPathSrcRemote, nFSource)
            With model3DInfoPart
                bInclude = False
                ' With all types shown, every part is considered; otherwise only parts of the
                ' shown type are. For example, with mag.X displayed, a standard part is skipped.
                Select Case nType3DToGet
                    Case PartsList.PartListTypes.enPLT_ALL_TYPES
                        bInclude = True
                    Case Else
                        If nPartListTypePartToDL = nType3DToGet Then
                            bInclude = True
                        End If
                End Select


                bHasFile = bInclude And (.szFile <> String.Empty)
                If (bHasFile) Then
                    nNumberOfFiles = nNumberOfFiles + 1
                    ' The first match allocates a one-element array and each later match grows it
                    ' by one, keeping earlier entries; after three matches the indices are 0 to 2.
                    If nNumberOfFiles = 0 Then
                        ReDim aModel3DInfo(0)
                    Else
                        ReDim Preserve aModel3DInfo(nNumberOfFiles)
                    End If
                    aModel3DInfo(nNumberOfFiles) = model3DInfoPart
                End If
            End With
        Next nPart

        'display a dialog asking to which folder to download
        Models3DMultiple.Model3DDownloadDialog(szPathSrcRemote, szPathDestLocalBase, Models3DMultiple.enFile3DFamily.f0_STANDARD, "", aModel3DInfo, "for selected parts")

    End Sub

    'convert Part [noadl param] into following
    '                               BOTH for downloading AND document displays
    Private Function PrepForDownLoad(ByVal nPart As Short, ByVal nCol As Lenses.LensDataCols,
    ByRef partListType As PartsList.PartListTypes, ByRef szPathSrcRemote As String,
    ByRef nFileFamily As Models3DMultiple.enFile3DFamily) _
    As Models3DMultiple.Model3DInfo
        ' Looks up the part's code, description and type, then asks PartsList for the model leaf
        ' name and remote path in column nCol. partListType and szPathSrcRemote are also returned
        ' by reference, and DownloadAllPartsStandard filters on that type.
        Dim sz3DFileLeafName As String = ""
        Dim szPartCode As String
        Dim szPartDesc As String

        szPartCode = ""
        szPartDesc = ""

        Call PartInfo(nPart, szPartCode, szPartDesc, partListType)
        ' This fills the leaf name and remote path by reference. A leaf equal to
        ' String.Empty means the part has no model and is skipped by the callers.
        Call PartsList.Parts3DModelFile(nPart, nCol, partListType, sz3DFileLeafName, szPathSrcRemote)

        ' Fills the function's own return value field by field.
        With PrepForDownLoad
            .szFile = sz3DFileLeafName
            .szPartName = szPartCode
            .szPartDesc = szPartDesc
            .szTempSrcRemotePath = szPathSrcRemote
        End With
    End Function
    ''' <summary>
    ''' The row header holds the 1-based unsorted row number, so a header of "5" gives unsorted row
    ''' 4, which PartsList maps to a part number; a current row must exist.
    ''' </summary>
    Private Function PartNosCurrent() As Integer
        With grdPartsNET
            'convert to unsorted row
            Dim nUnsortedRow As Integer = CShort(.Rows(.CurrentRow.Index).HeaderCell.Value) - 1
            PartNosCurrent = PartsList.CnvUnsortedRowToPartNos(nUnsortedRow)
        End With
    End Function
    Private Sub PartInfoCurrent(ByRef nPart As Integer, ByRef szPartNos As String, ByRef szPartDesc As String, ByRef nPartListType As PartsList.PartListTypes)
        nPart = PartNosCurrent()
        Call PartInfo(nPart, szPartNos, szPartDesc, nPartListType)
    End Sub
    ''' <summary>
    ''' Reads the code, description and type from the PartsList entry for nPart.
    ''' </summary>
    Private Sub PartInfo(ByVal nPart As Integer, ByRef szPartNos As String, ByRef szPartDesc As String, ByRef nPartListType As PartsList.PartListTypes)
        With PartsList.PartListGet(nPart)
            szPartNos = .szPartCode
            szPartDesc = .szDesc
            nPartListType = .nPartListTypeU
        End With
    End Sub
    ''' <summary>
    ''' Builds the window title and decides which bulk download buttons show, both from
    ''' PartsList.DisplayType.
    ''' </summary>
    Private Sub RefreshCaptionsCtrlVis()
        Dim szTextTitle As String = "ValteLix: "
        Dim bIsAll As Boolean = False
        Dim bIsMivanex As Boolean = False

        Select Case (PartsList.DisplayType)
            Case PartsList.PartListTypes.enPLT_ALL_TYPES
                szTextTitle = szTextTitle & "List of all accessories [standard, mag.X & Mivanex]"
                bIsAll = True
            Case PartsList.PartListTypes.enPLT_STANDARD
                szTextTitle = szTextTitle & "List of standard lens accessories"
                ' Standard also sets bIsAll, so it shows both download buttons. mag.X shows
                ' neither, and Mivanex shows only STEP.
                bIsAll = True
            Case PartsList.PartListTypes.enPLT_MAGX
                szTextTitle = szTextTitle & "List of mag.x parts"
            Case PartsList.PartListTypes.enPLT_MIVANEX
                szTextTitle = szTextTitle & "List of Mivanex parts"
                bIsMivanex = True
        End Select

        Me.Text = szTextTitle

        With tlbbu3DDownloadStep
            ' STEP shows for all types, standard and Mivanex; Parasolid (below) shows only for all
            ' types and standard.
            .Visible = bIsAll Or bIsMivanex
            .Text = "All 3D" + vbCrLf + "STEP" + vbCrLf + "files"
        End With
        With tlbbu3DDownloadPara
            .Visible = bIsAll
            .Text = "All 3D" + vbCrLf + "Parasolid" + vbCrLf + "files"
        End With

    End Sub
    ''' <summary>
    ''' Relies on the combo items being in the same order as the PartListTypes values; if the index
    ''' changes, SelectedIndexChanged fires and runs ChangeDisplayType.
    ''' </summary>
    Private Sub SyncDisplayType()
        tlbCmbPartTypes.SelectedIndex = PartsList.DisplayType
    End Sub

    Private Sub ChangeDisplayType(ByVal nDisplayType As Lenses.LensDisplayType)

        ' The type must be stored first, because both the captions and the grid redraw read
        ' PartsList.DisplayType.
        PartsList.DisplayType = nDisplayType

        Call RefreshCaptionsCtrlVis()

        Call Me.ForceUpdate()
    End Sub

    ''' <summary>
    ''' Closes the preview child before saving this form's position.
    ''' </summary>
    Private Sub frmParts_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Dim c As New CSApplication
        If mbShowPreview Then
            mchildFrmPreviewPDF.ForceUnload()
            mchildFrmPreviewPDF = Nothing
        End If
        Call c.FormPosnSave(Me, False, 0)
    End Sub

    ''' <summary>
    ''' Order matters: position and icon first, then combo, captions and grid, and only then is the
    ''' flag cleared so cell clicks take effect.
    ''' </summary>
    Private Sub frmParts_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Dim c As New CSApplication

        Call c.FormPosnGet(Me, False)
        Me.Icon = frmMain.Icon

        Call SyncDisplayType()
        Call Me.RefreshCaptionsCtrlVis()

        Call PartsList.PartsListDisplay(mbDuringLoad, grdPartsNET, PartsList.DisplayType)

        mbDuringLoad = False
    End Sub

    'Instead, this can cope with resizing from the Windows Message loop.
    Private Sub frmParts_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        ' A minimized form has no usable client area, so there is nothing to lay out.
        If Me.WindowState = System.Windows.Forms.FormWindowState.Minimized Then
            Exit Sub
        End If

        Const nGap As Integer = 7
        Dim nWidth As Integer
        Dim nHeight As Integer
        Dim nToolbarHeight As Integer
        Dim nStatusHeight As Integer

        nToolbarHeight = Me.tlbTools.Height
        nStatusHeight = Me.pnlStatus.Height

        With Me
            ' Worked example: a client area of 800 by 600 with a 40 toolbar and a 20 status panel
            ' gives width 786, height 600-7-40-5-20 = 528 and top 7+40+20 = 67.
            nWidth = .ClientRectangle.Width - nGap - nGap
            nHeight = .ClientRectangle.Height - 7 - nToolbarHeight - 5 - nStatusHeight
        End With

        With grdPartsNET
            .Top = nGap + nToolbarHeight + nStatusHeight
            .Left = nGap
            .Width = nWidth
            .Height = nHeight
        End With

    End Sub
    Private Sub tlbbuClose_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tlbbuClose.Click
        Me.Close()
    End Sub

    Private Sub tlbbuViewPDF_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tlbbuViewPDF.Click
        Do3ShowPDF()
    End Sub
    ''' <summary>
    ''' A click on a 3D column of a data row starts a single-part download and returns; any other
    ''' click updates the preview if it is showing.
    ''' </summary>
    Private Sub grdPartsNET_CellClick(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.DataGridViewCellEventArgs) Handles grdPartsNET.CellClick
        Dim szPartNos As String = ""
        Dim szPartDesc As String = ""
        Dim szPartName As String = ""
        Dim szPathSrcRemote As String = ""
        Dim szPathDestLocalBase As String = Models3DMultiple.Model3DFilePathLocal()(0)
        Dim nCol As PartsList.PartListCols
        Dim nPart As Integer
        Dim nPartListTypeU As PartsList.PartListTypes
        Dim aModel3DInfo() As Models3DMultiple.Model3DInfo
        Dim nFSource As Models3DMultiple.enFile3DFamily = Models3DMultiple.enFile3DFamily.f0_STANDARD
        Dim bClickInHeader As Boolean

        ReDim aModel3DInfo(0)
        bClickInHeader = False

        ' Clicks that arrive while the grid is being filled in Load are ignored.
        If mbDuringLoad Then
            'header is clicked during load: lead with load event
            Exit Sub
        End If

        If eventArgs.RowIndex < 0 Then
            'perhaps move this check out and trap nPartNos - 1
            bClickInHeader = True
        End If

        'j253, update preview [if showing] with part associated with current row
        nPart = PartNosCurrent()


        'get the column corresponding to the clicked data
        With grdPartsNET
            ' ColumnIndex is 0-based and PartListCols is 1-based, so grid column 3 maps to
            ' enumerated value 4.
            nCol = .CurrentCell.ColumnIndex + 1  'from enumerated value to col nos which are 1 based
        End With


        ' A header click on a 3D column skips the download and falls through to the preview step,
        ' which also ignores header rows.
        Select Case nCol
            'implement only if valid part [ie all bar hdr] is selected
            Case PartsList.PartListCols.enPLC_3DStep,
                PartsList.PartListCols.enPLC_3DParaSolid
                If Not bClickInHeader Then
                    'j394 after moving to VS08 began to fail adding dimensions
                    ' insert into array and take ubound rather than dimensions
                    aModel3DInfo(0) = PrepForDownLoad(nPart, nCol, nPartListTypeU, szPathSrcRemote, nFSource)
                    ' The dialog opens only when the part has a model file; either way the handler
                    ' exits, so the preview is not updated.
                    If aModel3DInfo(0).szFile <> String.Empty Then
                        Models3DMultiple.Model3DDownloadDialog(szPathSrcRemote, szPathDestLocalBase, nFSource, "", aModel3DInfo, "for selected part")
                    End If
                    Exit Sub
                End If

        End Select

        ' Does nothing while the preview is off. PartInfo's third argument is the description, so
        ' szPartName receives the description, not the code.
        If Not mbShowPreview Then
        ElseIf eventArgs.RowIndex >= 0 Then
            Call PartInfo(nPart, szPartNos, szPartName, nPartListTypeU)
            mchildFrmPreviewPDF.PDFUpdatePart(nPart, szPartName)
        End If

    End Sub
    ''' <summary>
    ''' Ticking creates a fresh preview for the current row; clearing closes and releases any
    ''' existing one.
    ''' </summary>
    Private Sub chkEnablePDFPreview_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkEnablePDFPreview.CheckedChanged
        Dim nPart As Integer
        Dim nPartListTypeU As PartsList.PartListTypes
        Dim szPartNos As String = ""
        Dim szPartDesc As String = ""

        If chkEnablePDFPreview.Checked Then
            mbShowPreview = True
        Else
            mbShowPreview = False
        End If

        lblPDFPreview.Visible = mbShowPreview

        If mbShowPreview Then
            PartInfoCurrent(nPart, szPartNos, szPartDesc, nPartListTypeU)

            mchildFrmPreviewPDF = New frmPDFPreview
            mchildFrmPreviewPDF.DisplayPart(nPart, szPartDesc, Me)
        Else
            If Not (mchildFrmPreviewPDF Is Nothing) Then
                mchildFrmPreviewPDF.Close()
                mchildFrmPreviewPDF = Nothing
            End If
        End If

    End Sub

    Private Sub grdPartsNET_CellContentClick(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.DataGridViewCellEventArgs) Handles grdPartsNET.CellContentClick
        'fires irrespective of click in or out of cell!  Cell click is safer
    End Sub

    Private Sub tlbCmbPartTypes_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tlbCmbPartTypes.SelectedIndexChanged
        ' If a change is already in progress, a nested SelectedIndexChanged exits at once;
        ' otherwise the state is busy for the change and set back to ready after it.
        If (SMMivanexGet() = eState.enSTATE_STATIC) Then Exit Sub
        SMMivanexSet(eState.enSTATE_STATIC)
        Call ChangeDisplayType(tlbCmbPartTypes.SelectedIndex)
        SMMivanexSet(eState.enSTATE_READY)
    End Sub
    'keep this hijacker active in case we adopt single instance form as enforced earlier
    Private Sub tlbTools_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tlbTools.Click
        ' Recentres this form over frmMain, offset by the main toolbar's height.
        DemoModeCenterChild(frmMain, frmMain.tlbTools.Height, Me)
    End Sub

    'keep this hijacker active in case we adopt single instance form as enforced earlier
    Private Sub pnlStatus_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pnlStatus.Click
        DemoModeCenterChild(frmMain, frmMain.tlbTools.Height, Me)
    End Sub

    ''' <summary>
    ''' The column value chooses the STEP file for each part.
    ''' </summary>
    Private Sub tlbbu3DDownloadStep_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tlbbu3DDownloadStep.Click
        DownloadAllPartsStandard(PartsList.PartListCols.enPLC_3DStep)
    End Sub

    ''' <summary>
    ''' The column value chooses the Parasolid file for each part.
    ''' </summary>
    Private Sub tlbbu3DDownloadPara_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tlbbu3DDownloadPara.Click
        DownloadAllPartsStandard(PartsList.PartListCols.enPLC_3DParaSolid)
    End Sub

    ''' <summary>
    ''' No body, so clicking the combo does nothing beyond the SelectedIndexChanged handling.
    ''' </summary>
    Private Sub tlbCmbPartTypes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tlbCmbPartTypes.Click

    End Sub

    Private Sub tlbLstTypes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tlbLstTypes.Click
        'only tested for enabling via breadcrumb.
        'removble after decided we will not provide this control

    End Sub

    Private Sub MagxPartsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MagxPartsToolStripMenuItem.Click
    End Sub
End Class
