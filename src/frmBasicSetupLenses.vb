Public Class frmBasicSetupLenses

    ' Windows form to display one or more sets of hit checking lens data

    ' Both User and Manufacturer hit checking files have a fixed structure in which each
    '  record may contain one or two sets of hit checking lens data.  Each set describes
    '  acceptable hit checking for a range of lens sizes at a given system magninification.
    ' Although not all lens file records contain more than one lens combination, I have
    '  chosen this display approach since it results in a more uniform handling of data
    '  display, as well as saving space on the screen.
    ' An alternative approach would be to display lens data in a table and provide radio
    '  buttons to select the lens size.


    Private mbDuringLoad As Boolean = False

    Private mszMyParentName As String = ""

    Private mfrmBasicSetup_MyParent As frmBasicSetup

    Private mnSystemsTried As Integer

    ''' <summary>
    ''' ShowDialog blocks here until the form closes.
    ''' </summary>
    Public Sub DisplayAsDialog(ByVal frmBasicSetup_MyParent As frmBasicSetup)

        ' Displays this Form as a dialog (modal) window.  That is, the user may realistically
        '  use this form only, not the form which called it.
        ' Displaying a form as a dialog is comparatively rare, 
        '  The method taken by MultiUI.DisplayAsDialog() is typical.

        Me.mbDuringLoad = True

        ' Set before Show/ShowDialog, because the Load handler reports to this parent.
        Me.mfrmBasicSetup_MyParent = frmBasicSetup_MyParent

        ' Set the parent form of this window.  In this way when the user does a FormShow,
        '  it will appear belew its parent
        Me.Owner = frmBasicSetup_MyParent

        ' Display this form as a dialog box.
        Me.ShowDialog()

    End Sub

    Public Sub DisplayAsFloating(ByVal frmBasicSetup_MyParent As frmBasicSetup)

        ' Displays this Form as a floating window.  That is, the user may switch away
        '  from this form to the form which called it
        ' Displaying a form floating is the same as displaying it modeless
        Me.mbDuringLoad = True

        ' Set before Show, because the Load handler reports to this parent.
        Me.mfrmBasicSetup_MyParent = frmBasicSetup_MyParent

        ' Set the parent form of this window.  In this way when the user does a FormShow,
        '  it will appear belew its parent
        Me.Owner = frmBasicSetup_MyParent

        ' Display this form as a floating window 
        Me.Show()

    End Sub
    Public Sub DisplayUpdate(Optional ByVal bOnLoad As Boolean = False)

        ' Since a form to display hit checking data for lenses cannot close when its parent
        '  closes, it acts to some extent as an independent form - 
        '
        ' Therefore, while most forms update themselves when events occur elswhere together
        '  with a call to DisplayFromUpdate() (which updates all forms), this form
        '  gets an additional Update method to update from both the Parent Form and
        '  also from other forms, in particular the Basic Setup form which can cause
        '  a systems change

        LensesCaption()

        ' LensesGridDisplay fills the rows and their header lens numbers, which AdjustFormHeight
        ' and CurrentLensInCol then read.
        LensesDisplayInGrid()
        ' Must follow LensesDisplayInGrid, because it measures the rows just loaded.
        AdjustFormHeight(bOnLoad)

        ' Displays hit checking data for the current lens in the hit checking table on
        '  the parent form.
        UpdateWithLens(1)

    End Sub
    Private Sub AdjustFormHeight(ByVal bOnLoad As Boolean)

        ' The extent to which the user wants to require hit checking data file grid may be 
        '   over a range of values.
        ' Quite reasonably, he/she may initially expect that the grid will be tall enough
        '   to display all possible entires, but may not like the appearance which that
        '   will create.
        ' An alternative approach is to show only five rows in the grid.  Since the approach
        '   to displaying more rows in the grid is by means of a vertical scroll bar, once
        '   again some users can react negaitively to the table height.
        ' Here, therefore we follow an approach of showing the numbers of lens combinations
        '   available, up to a maximum of ten.

        Dim nNumberLensCombinations As Integer

        Dim nAvailableWidth As Integer
        Dim nColWidth As Integer
        Dim nColWidthDisplayed As Integer
        Dim nWidthVisibleCols As Integer
        Dim nRowHeight As Integer
        Dim nRowsHeight As Integer
        Dim nRowHeadersWidth As Integer
        Dim nExcessWidth As Integer

        Dim nRowNo As Integer

        Dim nColNo As Integer
        Dim nNoColsTotal As Integer

        Dim nFormHeightNC As Integer

        Dim nFormBotton As Integer
        Dim nNewFormHeight As Integer

        Dim sMsg As String

        ' Determine the number of lens combinations which this form is to display
        nNumberLensCombinations = BLS_MultiLensNos()

        sMsg = CStr(Me.Width) & vbTab & CStr(Me.grdLensData.Width) & vbTab

        With Me.grdLensData

            ' The part of the form width which is unavailable to the data grid
            '   is the width of the horizontal outer border of the form (usually 2 pixels)
            '    plus the width of the vertical column headers (RowHeadersWdith)
            nExcessWidth = Me.Width - .Width
            nRowHeadersWidth = .RowHeadersWidth

            nColWidth = nRowHeadersWidth

            ' GetLastRow (DataGridViewElementStates.Displayed) gives the index of the last
            '  displayed row, which is 1 less than the number of rows displayed

            nRowNo = .Rows.GetLastRow(DataGridViewElementStates.Displayed) + 1

            With .Columns

                nWidthVisibleCols = .GetColumnsWidth(DataGridViewElementStates.Visible)
                sMsg = sMsg & CStr(nWidthVisibleCols) & vbTab

                nColWidthDisplayed = .GetColumnsWidth(DataGridViewElementStates.Displayed)
                sMsg = sMsg & CStr(nColWidthDisplayed) & vbTab

                nAvailableWidth = Me.grdLensData.Width - nColWidthDisplayed

                nNoColsTotal = .Count - 1

                For nColNo = 0 To nNoColsTotal

                    With .Item(nColNo)
                        If .Visible = True Then nColWidth = nColWidth + .Width
                    End With
                Next

                sMsg = sMsg & CStr(nColWidth) & vbTab

            End With

        End With

        ' When first loaded, widen the form to show the row headers and all visible columns
        If bOnLoad Then Me.Width = 20 + nExcessWidth + nColWidth

        With Me.grdLensData

            ' Now vertical direction
            '
            ' The part of the form height which is unavailable to the data grid
            '   is the width of the horizontal outer border of the form (usually 2 pixels)
            '   (the Header columns (other than the Caption) and buttons being displayed 
            '   to the right of the grid and not within this form (Me))

            ' In the original version of this code I set the height of the grid to be equal to the
            '  height of all the visible rows but in fact it is far better to allow the user to
            '  scroll down.  This is because it is wasteful of screen space if all possible
            '  data is displayed if the user doesn't intend to use it.
            ' However, in the case where only five items (or less) are shown, scrolling could
            '  well be considered unnatural and probably unacceptable.

            ' GetRowsHeight (DatagridviewElementStates.Displayed) gives the total height 
            '  of all displayed rows, but is slow to execute
            With .Rows
                nRowsHeight = .GetRowsHeight(DataGridViewElementStates.Displayed)
                ' Needs at least one visible row; while the form loads, no row may count as
                ' displayed yet. GetFirstRow returns -1 when there is none, and the indexer then
                ' fails.
                nRowHeight = .Item(.GetFirstRow(DataGridViewElementStates.Visible)).Height
            End With

            ' The grid is fitted exactly when fewer than ten combinations exist or the displayed
            ' rows already equal their count; otherwise the method returns and the height is left
            ' to the user.
            If nRowNo = nNumberLensCombinations Or nNumberLensCombinations < 10 Then

                ' Grid already matches requirements.  Make it fit perfectly
                Dim nGridHt As Integer
                Dim nNCareaHt As Integer
                Dim nColHeadSep As Integer
                Dim nColHeadHt As Integer

                nGridHt = .Height
                nNCareaHt = .GetColumnDisplayRectangle(1, True).Height
                nColHeadHt = .ColumnHeadersHeight
                ' Whatever of the grid height lies outside the displayed area of column 1. Column
                ' index 1 must exist.
                nColHeadSep = nGridHt - nNCareaHt

                ' For example, 4 combinations with 22-pixel rows, a 23-pixel column header and a
                ' 3-pixel nColHeadSep give 23 + 88 + 3 + 2 = 116.
                .Height = nColHeadHt + (nNumberLensCombinations * nRowHeight) + nColHeadSep + 2   ' gives bottom of grid

            Else
                ' Don't set form height - leave the user to choose

                Exit Sub

            End If

        End With

        ' Determine the excess height of the form - part of the form not used to diplsay 
        '   the grid etc - so that if a form height is set it will allow room for 
        '   the grid etc. 
        With Me
            ' Both values are read before the height changes. The button panel is anchored to the
            ' bottom and moves with it, while the grid is not, so the grid height set above holds.
            nFormHeightNC = .Height - .ClientSize.Height
            nFormBotton = .ClientSize.Height - tblPnlLayButtons.Bottom
            ' The bottom gap is counted twice, once above and once below the button panel. For
            ' example, 30 non-client + 116 grid bottom + 3 + 37 + 3 gives 189.
            nNewFormHeight = nFormHeightNC + Me.grdLensData.Bottom + nFormBotton + Me.tblPnlLayButtons.Height + nFormBotton
            .Height = nNewFormHeight              ' gives bottom of grid and OK button
        End With

    End Sub

    Private Function CurrentLensInCol() As Integer


        With Me.grdLensData

            ' The lens index is held in the row header cell
            CurrentLensInCol = CType(.Rows(.CurrentRow.Index).HeaderCell.Value, Short)

        End With

    End Function

    Private Sub UpdateWithLens(ByVal nListItem As Integer)

        ' Counts every lens sent to the parent, including the one sent by DisplayUpdate.
        mnSystemsTried += 1

        ' Update the parent form from the lens list hit checking form
        mfrmBasicSetup_MyParent.UpdateFromLensListDialog(nListItem)

    End Sub

    Private Sub LensesCaption()

        Me.Text = BLS_HitChkLensCaption.Replace(vbCrLf, "")

    End Sub

    Private Sub LensesDisplayInGrid()

        LensesGridDisplay(Me.grdLensData)

    End Sub

#Region "Form Initialisation and closing down code"

    ''' <summary>
    ''' FormPosnSave runs here, after FormClosing has reset the parent.
    ''' </summary>
    Private Sub frmBasicSetupLenses_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) _
        Handles Me.FormClosed

        Dim oCSApp As CSApplication

        oCSApp = New CSApplication

        ' Save the current location and size of this form
        oCSApp.FormPosnSave(Me, False, 0)

        BLS_HitChkLensDialogDisplay = False

    End Sub

    ''' <summary>
    ''' Runs before FormClosed. Sending 0 tells the parent to drop the lens data shown for this
    ''' dialog.
    ''' </summary>
    Private Sub frmBasicSetupLenses_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) _
        Handles Me.FormClosing


        '  Remove any temporary data with current paramter set
        mfrmBasicSetup_MyParent.UpdateFromLensListDialog(0)

    End Sub


    Private Sub frmBasicSetupLenses_Load(ByVal sender As Object, ByVal e As EventArgs) _
        Handles MyBase.Load

        Dim oCSApp As CSApplication

        oCSApp = New CSApplication

        ' Set the window position from the values saved in the registry
        oCSApp.FormPosnGet(Me, True)

        Me.Icon = My.Forms.frmMain.Icon

        ' Set before DisplayUpdate and cleared again in FormClosed.
        BLS_HitChkLensDialogDisplay = True

        ' Display all hit checking information against the current lens in the hit checking dialog
        '  on the parent form
        DisplayUpdate(True)
        ' The parent gets lens 1 here as well as through DisplayUpdate. This direct call does not
        ' add to mnSystemsTried.
        mfrmBasicSetup_MyParent.UpdateFromLensListDialog(1)

        ' Clear the flag used to ignore click events during FormLoad.
        mbDuringLoad = False


    End Sub

#End Region

    Private Sub comOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Close()
    End Sub

    Private Sub comCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
            Handles comCancel.Click

        Me.Close()
    End Sub

    Private Sub grdLensData_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) _
            Handles grdLensData.CellContentClick

    End Sub

    Private Sub grdLensData_CellEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) _
        Handles grdLensData.CellEnter


        Dim nLensNo As Integer

        ' Negative row indexes come from header cells, which carry no lens number.
        If e.RowIndex < 0 OrElse mbDuringLoad Then Exit Sub

        ' Obtain the hit checking lens number associated with this row
        '  and display it in the hit checking table on the parent form
        nLensNo = CurrentLensInCol()
        UpdateWithLens(nLensNo)

    End Sub

End Class
