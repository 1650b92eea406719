Option Explicit On
Imports System.Windows.Forms

''' <summary>
''' Dialog that edits a working list of the accessories chosen for one branch. The caller's list is
''' reassigned only after OK. Row i of grdAccessCurr always shows item i of mlistAccess, so a grid
''' row index is used directly as a list index.
''' </summary>
Public Class frmMivanexAccessories

    '---------------------------------------------------------------------
    'Form          : frmMivanexAccessories
    'Purpose       : Choose accessories for Mivanex 100 and/or Twin 29 config.
    'State Machine : Used here
    '---------------------------------------------------------------------

#Region " MivanexAccessories types and constants "
    '-----------------------------------------------------------------------
    'Description  : Types and consts
    'Notes        :
    '-----------------------------------------------------------------------

#End Region

#Region " MivanexAccessories variables "
    '-----------------------------------------------------------------------
    'Description  : Module level variables
    'Notes        : Have attached 'm' to name
    '-----------------------------------------------------------------------
    Private mbDuringLoad As Boolean = False
    ''' <summary>
    ''' Set True only by OK. Cancel and closing the window leave it False.
    ''' </summary>
    Private mbUpdate As Boolean = False
    ''' <summary>
    ''' Set by any add, remove, move or direction change. Once True it stays True and keeps OK
    ''' enabled.
    ''' </summary>
    Private mbChangeMade As Boolean = False
    Private mszDesc As String
    ''' <summary>
    ''' Items offered in lstAccessOptions, indexed by mnCurrSelItemOptions.
    ''' </summary>
    Private mlistAccessOptions As List(Of MivanexAccessory)
    ''' <summary>
    ''' mlistAccess is the working list that every item action edits.
    ''' </summary>
    Private mlistAccess, mlistAccessBkup As List(Of MivanexAccessory)
    ''' <summary>
    ''' 1 while an edit handler is running. Other handlers see 1 and return without acting.
    ''' </summary>
    Private mnState As Short                   'State machine variable
    ''' <summary>
    ''' Index into mlistAccessOptions, or -1 when no option is selected, which disables Add.
    ''' </summary>
    Private mnCurrSelItemOptions As Integer = -1
    ''' <summary>
    ''' Index into mlistAccess of the selected row, or -1 when nothing is selected. It must stay
    ''' within mlistAccess whenever the list is not empty, because UpdateButtonsState reads that
    ''' item.
    ''' </summary>
    Private mnCurrSelItem As Integer = -1

#End Region

#Region "MivanexAccessories Public Methods"

    ''' <summary>
    ''' Returns True only when the dialog was closed with OK. listAccess is reassigned only if OK
    ''' was pressed and something changed.
    ''' </summary>
    Friend Function Display(ByVal szDesc As String _
                , ByVal listAccessOptions As List(Of MivanexAccessory) _
                , ByRef listAccess As List(Of MivanexAccessory)) As Boolean

        '-----------------------------------------------------------------------
        'Description    : Display the form and wait for user to close it
        'Navigation     :
        'Modification History   :
        'Notes  :list of accessories currently chosen passed as ref,
        '    passed back to invoking module
        '-----------------------------------------------------------------------
        mbDuringLoad = True
        mbUpdate = False
        mbChangeMade = False

        mnCurrSelItemOptions = -1       'indicates that nothing currently selected
        mlistAccessOptions = listAccessOptions
        mszDesc = szDesc

        ' Edits go to what OClone returns, and listAccess itself is only reassigned after OK.
        mlistAccess = SystemMivanexConfiguration.OClone(listAccess)
        mlistAccessBkup = SystemMivanexConfiguration.OClone(listAccess)
        If mlistAccess.Count = 0 Then
            mnCurrSelItem = -1
        Else
            mnCurrSelItem = 0          'within the list of accessories chosen
        End If

        ' Blocks until the form closes. Load and every edit run inside this call.
        Me.ShowDialog()
        ' OK stays disabled until a change is made, so mbChangeMade normally holds whenever
        ' mbUpdate does. Both are still checked.
        If mbUpdate And mbChangeMade Then
            listAccess = mlistAccess
        End If

        Return mbUpdate

    End Function          'Display


#End Region

#Region "MivanexAccessories Private Methods"

#Region "state machine get / set"

    '----------------------------------------------------------------------------
    'Description  :	Return the Mivanex state
    'Parameters   :
    'Returns      : Current mivanex state
    'Notes        :
    '----------------------------------------------------------------------------
    Private Function SMMivanexGet() As Short

        Return mnState
    End Function

    '----------------------------------------------------------------------------
    'Description  :	Set Mivanex state
    'Parameters   :	nState - new mivanex state
    '		:
    'Returns      :
    'Notes        :
    '----------------------------------------------------------------------------
    Private Sub SMMivanexSet(ByRef nState As Short)

        mnState = nState

        ' State 1 marks a handler as busy and shows the wait cursor. Any other value restores the
        ' default cursor.
        If mnState = 1 Then
            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
        Else
            System.Windows.Forms.Cursor.Current = Cursors.Default
        End If

    End Sub

#End Region

    '-----------------------------------------------------------------------
    'Description  : Set up the grid to show the accessories chosen
    'Navigation   :
    'Modification History   :
    'Notes        :
    '-----------------------------------------------------------------------
    Private Sub SetupGridItemsChosen()

        ' Last column index, so the loop below builds two columns: 0 for the accessory text and 1
        ' for the drawing direction.
        Const nOFFSET As Integer = 1
        Dim nDataLen As Integer = nOFFSET
        Dim szTitle As String
        Dim szColName As String
        With grdAccessCurr
            .AllowUserToAddRows = False
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .MultiSelect = False
            .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .RowHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .RowHeadersVisible = False
            .DefaultCellStyle.WrapMode = DataGridViewTriState.True
            .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.AllCells
            ' The columns built in the designer are cleared and replaced here, so the designer
            ' headers never show.
            With .Columns
                .Clear()
                For nColCount As Integer = 0 To nDataLen
                    ' Name, Header text
                    szColName = "grdcol" & CStr(nColCount)
                    If nColCount = 0 Then
                        szTitle = "Accessories"
                    Else
                        szTitle = "Drawing direction"
                    End If
                    .Add(szColName, szTitle)
                    With .Item(nColCount)
                        If nColCount = 0 Then
                            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                        Else
                            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                        End If
                        ' Sorting is switched off so the row order keeps matching the order of
                        ' mlistAccess.
                        .SortMode = DataGridViewColumnSortMode.NotSortable
                    End With
                Next nColCount
                .Item(0).Width = 200
            End With
        End With
    End Sub     'SetupGridItemsChosen

    '-----------------------------------------------------------------------
    'Description  : Update the grid items using the arguments specified
    'Navigation   :
    'Modification History   :
    'Notes        : 
    '-----------------------------------------------------------------------
    Private Sub UpdateGridItemsChosen()
        ' -1 for an empty list, so the loop is skipped and the grid is left with no rows.
        Dim nLastGridAccess As Integer = mlistAccess.Count - 1
        Dim nColCount As Integer = 0
        Dim nCountMax As Integer = 1
        Dim szPartCodeGrid As String = ""
        Dim szPartCodeChosen As String = ""
        ' A VB array bound is the upper index, so this holds two cells, one per column.
        Dim szGridAccessItem(nCountMax) As String
        Dim OAChosen As New MivanexAccessory
        ' Every row is rebuilt from mlistAccess on each call, so the grid holds no state of its
        ' own.
        With grdAccessCurr.Rows
            .Clear()
            For nRowCount As Integer = 0 To nLastGridAccess
                OAChosen = mlistAccess.Item(nRowCount)
                szPartCodeGrid = OAChosen.szPartCode
                szPartCodeChosen = Customisation.CustomPartNos_UIOnly(szPartCodeGrid)
                For nColCount = 0 To nCountMax
                    'change display of which end to draw item from (in -ve screen Y axis / + ve SOCS X axis )
                    'to aid with visualising the + or - sweep of the arm
                    If nColCount = 0 Then     'get the part number out of the access item
                        ' Two lines in one cell. The wrap mode and row auto-sizing set in
                        ' SetupGridItemsChosen make the row tall enough for both.
                        szGridAccessItem(0) = SystemMivanexConfiguration.Mivanex_PartDesc(szPartCodeGrid) _
                                              & vbNewLine & szPartCodeChosen
                    Else
                        Select Case OAChosen.nHand
                            Case MIVANEX_ACCESS_HANDEDNESS.CLOCKWISE
                                szGridAccessItem(nColCount) = "Clockwise"
                            Case MIVANEX_ACCESS_HANDEDNESS.ANTICLOCKWISE
                                szGridAccessItem(nColCount) = "Anticlockwise"
                            ' Items with any other handedness show "---", and ItemDrawChangeHands
                            ' leaves them unchanged.
                            Case Else
                                szGridAccessItem(nColCount) = "---"
                        End Select

                    End If
                Next nColCount
                .Add()
                With .Item(nRowCount)
                    .SetValues(szGridAccessItem)
                End With
            Next nRowCount
        End With
        ' Restores the highlight on the selected row after the rows were cleared.
        If mnCurrSelItem > -1 Then
            On Error Resume Next        'can be outside grid coordinates in certain circumstances
            grdAccessCurr.CurrentCell = grdAccessCurr.Item(0, mnCurrSelItem)
        End If
    End Sub      'UpdateGridItemsChosen

    '-----------------------------------------------------------------------
    'Description  : Update the label specified using the arguments specified
    'Navigation   :
    'Modification History   :
    'Notes        :
    '-----------------------------------------------------------------------
    Private Sub UpdateCaption()

        lblDesc.Text = mszDesc

    End Sub      'UpdateCaption

    '-----------------------------------------------------------------------
    'Description  : UpdateListItemOptions 
    'Navigation   :
    'Modification History   :
    'Notes        :
    '-----------------------------------------------------------------------
    Private Sub UpdateListItemOptions()
        ' Runs while mbDuringLoad is True, so any SelectedIndexChanged raised by the fill is
        ' ignored.
        SystemMivanexConfiguration.AccessoryFillListBox(lstAccessOptions, _
                    mlistAccessOptions)
    End Sub

    '-----------------------------------------------------------------------
    'Description  : UpdateButtonsState
    'Navigation   :
    'Modification History   :
    'Notes        :
    '-----------------------------------------------------------------------
    Private Sub UpdateButtonsState()
        Dim nNumItems As Integer = mlistAccess.Count
        Dim bAdd As Boolean = True
        Dim bDelete As Boolean = True
        Dim bUp As Boolean = True
        Dim bDown As Boolean = True
        Dim bClockwise As Boolean = True
        Dim bAntiClockwise As Boolean = True
        ' Add needs an option selected on the left.
        If mnCurrSelItemOptions = -1 Then
            bAdd = False
        End If
        If nNumItems = 0 Then
            bDelete = False
            bUp = False
            bDown = False
            bClockwise = False
            bAntiClockwise = False
        Else
            ' With one item it cannot move either way.
            If nNumItems = 1 Then
                bUp = False
                bDown = False
            Else
                ' The first row cannot move up and the last cannot move down. A middle row can do
                ' both.
                Select Case mnCurrSelItem
                    Case 0
                        bUp = False
                    Case nNumItems - 1
                        bDown = False
                    Case Else
                End Select
            End If
            ' Needs mnCurrSelItem to be a valid index here. -1 with a non-empty list would throw.
            Dim OACurr As MivanexAccessory = mlistAccess.Item(mnCurrSelItem)
            With OACurr
                ' Only the button for the opposite direction is enabled, so either button acts as
                ' a toggle. With no handedness both stay disabled.
                Select Case .nHand
                    Case MIVANEX_ACCESS_HANDEDNESS.ANTICLOCKWISE
                        bAntiClockwise = False
                        bClockwise = True
                    Case MIVANEX_ACCESS_HANDEDNESS.CLOCKWISE
                        bAntiClockwise = True
                        bClockwise = False
                    Case Else
                        bAntiClockwise = False
                        bClockwise = False
                End Select
            End With
        End If
        With Me
            .comItemAdd.Enabled = bAdd
            .comItemRemove.Enabled = bDelete
            .comItemMoveUp.Enabled = bUp
            .comItemMoveDown.Enabled = bDown
            .comItemDrawAntiClockwise.Enabled = bAntiClockwise
            .comItemDrawClockwise.Enabled = bClockwise
        End With
        ' OK is never disabled again once enabled, even if the edits are reversed.
        If mbChangeMade Then
            comOK.Enabled = True
        End If
    End Sub

    '-----------------------------------------------------------------------
    'Description  :  'Add the options selected at the options level to the sel. level
    'Navigation   :
    'Modification History   :
    'Notes        :
    '-----------------------------------------------------------------------
    Private Sub ItemAdd()

        'Add the options selected at the left level to the selected level:
        Dim OAddItem As New MivanexAccessory
        ' Needs mnCurrSelItemOptions >= 0, which the disabled Add button ensures.
        OAddItem = SystemMivanexConfiguration.OClone(mlistAccessOptions(mnCurrSelItemOptions))
        ' The new item goes after the selected one and the selection stays put. Example: [A, B, C]
        ' with B (1) selected, adding X gives [A, B, X, C] and B stays selected. An empty list
        ' gets the item at 0, which is then selected.
        If mnCurrSelItem = -1 Or mlistAccess.Count = 0 Then
            'ie nothing currently in the list of items chosen
            mlistAccess.Add(OAddItem)
            mnCurrSelItem = 0
        Else
            'Add the options selected at the left level to the selected level:
            mlistAccess.Insert(mnCurrSelItem + 1, OAddItem)
        End If
        mbChangeMade = True
        UpdateGridItemsChosen()
        UpdateButtonsState()
    End Sub

    '-----------------------------------------------------------------------
    'Description  :  Remove item selected at right (chosen) level
    'Navigation   :
    'Modification History   :
    'Notes        :
    '-----------------------------------------------------------------------
    Private Sub ItemRemove()
        Dim nAccessLen As Integer
        If mnCurrSelItem = -1 Then
            Exit Sub
        End If
        mbChangeMade = True
        mlistAccess.RemoveAt(mnCurrSelItem)
        nAccessLen = mlistAccess.Count
        Select Case nAccessLen
            Case 0                  'list empty so deselect it
                mnCurrSelItem = -1
            ' True only when the removed item was the last one, so the selection steps back to the
            ' new last item. Example: removing index 2 from 3 items leaves 2, and 2 < 3 moves the
            ' selection to 1. Otherwise the same index now points at the item that followed the
            ' removed one.
            Case Is < mnCurrSelItem + 1
                mnCurrSelItem = mnCurrSelItem - 1
            Case Else
                'nothing
        End Select
        UpdateGridItemsChosen()
        UpdateButtonsState()
    End Sub

    '-----------------------------------------------------------------------
    'Description  : Move item selected at right (chosen) level down the list
    'Navigation   :
    'Modification History   :
    'Notes        :
    '-----------------------------------------------------------------------
    Private Sub ItemMoveDown()

        ' Last index, not the count. The selection must be below it to have a next item.
        Dim nLenListAccess As Integer = mlistAccess.Count - 1
        If mnCurrSelItem = -1 Or mnCurrSelItem >= nLenListAccess Then    'no current selection or at end of list
            Exit Sub
        End If
        Dim Access As MivanexAccessory = SystemMivanexConfiguration.OClone(mlistAccess.Item(mnCurrSelItem))
        Dim AccessNext As MivanexAccessory = SystemMivanexConfiguration.OClone(mlistAccess.Item(mnCurrSelItem + 1))
        ' Swap, then move the selection so it stays on the same item.
        mlistAccess.Item(mnCurrSelItem) = AccessNext
        mlistAccess.Item(mnCurrSelItem + 1) = Access
        If mnCurrSelItem < nLenListAccess Then   'not yet at end of list
            mnCurrSelItem = mnCurrSelItem + 1
        End If
        mbChangeMade = True
        UpdateGridItemsChosen()
        UpdateButtonsState()
    End Sub

    '-----------------------------------------------------------------------
    'Description  : Move item selected at right (chosen) level up the list
    'Navigation   :
    'Modification History   :
    'Notes        :
    '-----------------------------------------------------------------------
    Private Sub ItemMoveUp()

        Dim AccessPrev As MivanexAccessory
        Dim Access As MivanexAccessory
        ' Also catches -1, so no separate check for no selection is needed.
        If mnCurrSelItem <= 0 Then    'no current selection or at start of list
            Exit Sub
        End If
        AccessPrev = SystemMivanexConfiguration.OClone(mlistAccess.Item(mnCurrSelItem - 1))
        Access = SystemMivanexConfiguration.OClone(mlistAccess.Item(mnCurrSelItem))
        mlistAccess.Item(mnCurrSelItem) = AccessPrev
        mlistAccess.Item(mnCurrSelItem - 1) = Access
        If mnCurrSelItem > 0 Then       'not yet at start of list
            mnCurrSelItem = mnCurrSelItem - 1
        End If
        mbChangeMade = True
        UpdateGridItemsChosen()
        UpdateButtonsState()
    End Sub

    '-----------------------------------------------------------------------
    'Description  : Change items draw direction
    'Navigation   :
    'Modification History   :
    'Notes        :
    '-----------------------------------------------------------------------
    Private Sub ItemDrawChangeHands()
        Dim nHand As MIVANEX_ACCESS_HANDEDNESS
        Dim OAccessory As MivanexAccessory
        If mnCurrSelItem = -1 Then
            Exit Sub
        End If
        OAccessory = mlistAccess.Item(mnCurrSelItem)
        ' Flips the direction. Items with any other handedness leave the method without marking a
        ' change.
        Select Case OAccessory.nHand
            Case MIVANEX_ACCESS_HANDEDNESS.ANTICLOCKWISE
                OAccessory.nHand = MIVANEX_ACCESS_HANDEDNESS.CLOCKWISE
            Case MIVANEX_ACCESS_HANDEDNESS.CLOCKWISE
                OAccessory.nHand = MIVANEX_ACCESS_HANDEDNESS.ANTICLOCKWISE
            Case Else
                Exit Sub
        End Select
        ' Writing the item back keeps the change even if MivanexAccessory is a value type.
        mlistAccess.Item(mnCurrSelItem) = OAccessory
        mbChangeMade = True
        UpdateGridItemsChosen()
        UpdateButtonsState()
    End Sub

#End Region

#Region "MivanexAccessoryOptions Events"
    '-----------------------------------------------------------------------
    'Description  : form
    'Parameters   : 
    'Returns      : 
    'Notes        : 
    '-----------------------------------------------------------------------
    Private Sub frmMivanexAccessories_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

    End Sub
    '-----------------------------------------------------------------------
    'Description  : form
    'Parameters   : 
    'Returns      : 
    'Notes        : 
    '-----------------------------------------------------------------------
    Private Sub frmMivanexAccessories_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.Icon = frmMain.Icon        'Set application icon to same as main form
        UpdateCaption()
        UpdateListItemOptions()
        ' Columns must exist before UpdateGridItemsChosen adds rows, and the button state reads
        ' the list after the grid is filled.
        SetupGridItemsChosen()
        UpdateGridItemsChosen()
        UpdateButtonsState()
        ' Cleared last so selection events raised while the controls are filled are ignored.
        mbDuringLoad = False
    End Sub
    '-----------------------------------------------------------------------
    'Description  : OK button to close the dialogue
    'Parameters   : 
    'Returns      : 
    'Notes        : 
    '-----------------------------------------------------------------------
    Private Sub comOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles comOK.Click

        ' Display reads this after ShowDialog returns.
        mbUpdate = True
        Me.Close()

    End Sub
    '-----------------------------------------------------------------------
    'Description  : cancel update
    'Parameters   : 
    'Returns      : 
    'Notes        : 
    '-----------------------------------------------------------------------
    Private Sub comCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles comCancel.Click

        mbUpdate = False
        Me.Close()

    End Sub
    '----------------------------------------------------------------------------
    'Description  : selects item from listbox (options available) 
    'Parameters   : 
    'Returns      : 
    'Notes        : 
    '----------------------------------------------------------------------------
    Private Sub lstAccessOptions_SelectedIndexChanged(ByVal sender As System.Object, _
                ByVal e As System.EventArgs) Handles lstAccessOptions.SelectedIndexChanged


        If mbDuringLoad Then
            Exit Sub
        End If
        If SMMivanexGet() = 1 Then
            Exit Sub
        End If
        ' -1 when the selection is cleared, which disables Add.
        mnCurrSelItemOptions = lstAccessOptions.SelectedIndex
        UpdateButtonsState()
    End Sub

    '----------------------------------------------------------------------------
    'Description  : select item from list of accessories which are chosen
    'Parameters   : 
    'Returns      : 
    'Notes        : 
    '----------------------------------------------------------------------------
    Private Sub grdAccessCurr_CellClick(ByVal sender As Object, _
                    ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grdAccessCurr.CellClick

        If mbDuringLoad Then
            Exit Sub
        End If
        If SMMivanexGet() = 1 Then
            Exit Sub
        End If
        If e.RowIndex < 0 Then      'header row clicked, keep current selection
            Exit Sub
        End If
        ' Wraps the change so a click arriving while it runs is ignored.
        SMMivanexSet(1)
        mnCurrSelItem = e.RowIndex
        UpdateButtonsState()
        SMMivanexSet(0)

    End Sub

    '-----------------------------------------------------------------------
    'Description  : Add an item to list of chosenc accessories
    'Parameters   : 
    'Returns      : 
    'Notes        : 
    '-----------------------------------------------------------------------
    Private Sub comItemAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles comItemAdd.Click

        ' Every edit handler follows this pattern: return if busy, set state 1, do the edit, then
        ' set state 0.
        If SMMivanexGet() = 1 Then
            Exit Sub
        End If
        SMMivanexSet(1)
        ItemAdd()
        SMMivanexSet(0)

    End Sub

    '-----------------------------------------------------------------------
    'Description  : Remove an item from list of chosenc accessories
    'Parameters   : 
    'Returns      : 
    'Notes        : 
    '-----------------------------------------------------------------------
    Private Sub comItemRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles comItemRemove.Click

        If SMMivanexGet() = 1 Then
            Exit Sub
        End If
        SMMivanexSet(1)
        ItemRemove()
        SMMivanexSet(0)

    End Sub

    '-----------------------------------------------------------------------
    'Description  : Move item up the list of chosen accessories
    'Parameters   : 
    'Returns      : 
    'Notes        : 
    '-----------------------------------------------------------------------
    Private Sub comItemMoveUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles comItemMoveUp.Click

        If SMMivanexGet() = 1 Then
            Exit Sub
        End If
        SMMivanexSet(1)
        ItemMoveUp()
        SMMivanexSet(0)

    End Sub

    '-----------------------------------------------------------------------
    'Description  : Move item down the list of chosen accessories
    'Parameters   : 
    'Returns      : 
    'Notes        : 
    '-----------------------------------------------------------------------
    Private Sub comItemMoveDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles comItemMoveDown.Click

        If SMMivanexGet() = 1 Then
            Exit Sub
        End If
        SMMivanexSet(1)
        ItemMoveDown()
        SMMivanexSet(0)

    End Sub

    '-----------------------------------------------------------------------
    'Description  : Change hand of draw for item 
    'Parameters   : 
    'Returns      : 
    'Notes        : 
    '-----------------------------------------------------------------------
    Private Sub comItemDrawAntiClockwise_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles comItemDrawAntiClockwise.Click

        If SMMivanexGet() = 1 Then
            Exit Sub
        End If
        SMMivanexSet(1)
        ' Both direction buttons call the same toggle. Only the button for the opposite direction
        ' is enabled, so the result matches the button pressed.
        ItemDrawChangeHands()
        SMMivanexSet(0)

    End Sub

    '-----------------------------------------------------------------------
    'Description  : Change hand of draw for item 
    'Parameters   : 
    'Returns      : 
    'Notes        : 
    '-----------------------------------------------------------------------
    Private Sub comItemDrawClockwise_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles comItemDrawClockwise.Click

        If SMMivanexGet() = 1 Then
            Exit Sub
        End If
        SMMivanexSet(1)
        ItemDrawChangeHands()
        SMMivanexSet(0)

    End Sub
#End Region

End Class
