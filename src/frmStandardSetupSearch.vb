' Modal dialog for editing the standard-lens search criteria: Display loads the current criteria,
' shows the form and returns whether OK stored changes. Edits go into a working copy,
' mtStandardLensSearch, while mtStandardLensSearchBkup keeps the criteria as loaded so Reset can
' return to them. OK writes the working copy back through SLS_SearchParamsSet and Cancel drops it.
' Each Change routine copies one control's value into the working copy and re-runs the lens match,
' and the Sync routines push the working copy back into the controls. The busy state in mnState
' stops control events raised by those Sync writes from feeding back into the Change routines.
Option Explicit On
Imports Microsoft.VisualBasic.Compatibility
Public Class frmStandardSetupSearch

    ' States
    Private mbDuringLoad As Boolean = False
    ''' <summary>
    ''' Result returned by Display; only the OK button sets it True, so closing the window any other
    ''' way reports no update.
    ''' </summary>
    Private mbUpdate As Boolean = False

    ' Data
    Private mtStandardLensSearch As StandardLensSearch = New StandardLensSearch
    ''' <summary>
    ''' Criteria as they were when Display opened the form, kept unchanged so Reset can restore them
    ''' any number of times.
    ''' </summary>
    Private mtStandardLensSearchBkup As StandardLensSearch = New StandardLensSearch
    ''' <summary>
    ''' Busy flag for the SMSLS guard: 1 while a Change or load routine is updating controls, 0 when
    ''' idle.
    ''' </summary>
    Private mnState As Short = 0

    Public Function Display() As Boolean

        mbDuringLoad = True
        mbUpdate = False
        ' The subtype array is cloned for both the working copy and the backup, so editing subtype
        ' selections in the dialog cannot alter the backup or the array SLS_SearchParamsGet
        ' returned.
        mtStandardLensSearch = SLS_SearchParamsGet()
        mtStandardLensSearch.bShowSubType = mtStandardLensSearch.bShowSubType.Clone()
        mtStandardLensSearchBkup = mtStandardLensSearch
        mtStandardLensSearchBkup.bShowSubType = mtStandardLensSearch.bShowSubType.Clone()

        ' ShowDialog blocks until the form closes, so mbUpdate is read only after OK or Cancel has
        ' run.
        Me.ShowDialog()
        Display = mbUpdate

    End Function
    ' State change
    Private Function SMSLSGet() As Short
        SMSLSGet = mnState
    End Function
    ''' <summary>
    ''' Setting state 1 also shows the wait cursor and any other value restores the default cursor,
    ''' so every SMSLSSet(1) must be paired with SMSLSSet(0) on each exit path.
    ''' </summary>
    Private Sub SMSLSSet(ByRef nState As Short)
        mnState = nState
        If (mnState = 1) Then
            System.Windows.Forms.Cursor.Current = Windows.Forms.Cursors.WaitCursor
        Else
            System.Windows.Forms.Cursor.Current = Windows.Forms.Cursors.Default
        End If
    End Sub
    ' Local
    Private Sub SetupDisplay()
        ' Called only with the busy state already set to 1, so the CheckedChanged and
        ' SelectedIndexChanged events raised by these writes return early instead of overwriting
        ' the criteria being displayed.
        SyncTermInclude()
        SyncTermExclude()
        SyncAllSubTypes()
        FillListSubTypes()
        ShowHideListSubTypes()
        SyncMagMostNeg()
        SyncMagLeastNeg()
        SyncLensSelListLabel()
    End Sub
    ' Change
    Private Sub ChangeToAllLenses()

        ' change to no search criteria (all lenses)

        Dim tLensSearch As StandardLensSearch
        ' Skips the reset when another change is already in progress.
        If SMSLSGet() = 1 Then Exit Sub
        SMSLSSet(1)
        tLensSearch.Initialize()
        ' Only the working copy is replaced; the backup is left alone so Reset still returns to
        ' the criteria the dialog opened with.
        mtStandardLensSearch = tLensSearch
        SetupDisplay()
        SMSLSSet(0)
    End Sub
    Private Sub ChangeToOrig()

        ' change to original search criteria 
        If SMSLSGet() = 1 Then Exit Sub
        SMSLSSet(1)
        mtStandardLensSearch = mtStandardLensSearchBkup
        ' Cloning again keeps later edits from reaching the backup's array, so a second Reset
        ' still restores the original selections.
        mtStandardLensSearch.bShowSubType = mtStandardLensSearchBkup.bShowSubType.Clone()
        SetupDisplay()
        SMSLSSet(0)
    End Sub
    Private Sub ChangeAllSubTypes()
        If SMSLSGet() = 1 Then Exit Sub
        SMSLSSet(1)
        If chkSubTypesAll.CheckState = CheckState.Checked Then
            mtStandardLensSearch.bShowAllSubTypes = True
        Else
            mtStandardLensSearch.bShowAllSubTypes = False
        End If
        ShowHideListSubTypes()
        SyncLensSelListLabel()
        SMSLSSet(0)
    End Sub
    Private Sub ChangeSelectedSubTypes()

        Dim nSubType As Integer
        Dim bSel As Boolean
        Dim ls As ListBox

        ls = lstSubTypes
        If SMSLSGet() = 1 Then Exit Sub
        SMSLSSet(1)
        ' List index equals the subtype value because FillListSubTypes adds one entry per subtype
        ' over the same range 0 to FINAL_SPECIALS, in order.
        For nSubType = 0 To StandardSubTypes.FINAL_SPECIALS
            bSel = ls.GetSelected(nSubType)
            mtStandardLensSearch.bShowSubType(nSubType) = bSel
            SyncLensSelListLabel()
        Next
        SMSLSSet(0)
    End Sub
    Private Sub ChangeTermInclude()
        If SMSLSGet() = 1 Then Exit Sub
        SMSLSSet(1)
        mtStandardLensSearch.szInclude = txtInclude.Text
        SyncLensSelListLabel()
        SMSLSSet(0)
    End Sub
    Private Sub ChangeTermExclude()
        If SMSLSGet() = 1 Then
            Exit Sub
        End If
        SMSLSSet(1)

        mtStandardLensSearch.szExclude = txtExclude.Text
        SyncLensSelListLabel()
        SMSLSSet(0)
    End Sub
    Private Sub ChangeMagMostNeg()


        Dim f As Single
        Dim fWas As Single
        Dim s As String


        ' Invalid text is discarded by redisplaying the stored limit, so the field never keeps an
        ' entry the criteria did not accept.
        If Not TestTxtAsValidFloat(txtMagMostNeg, False, False) Then SyncMagMostNeg() : Exit Sub
        s = Trim$(txtMagMostNeg.Text)
        ' This routine is guarded by SMGet/SMSet, not the SMSLS state used by the other Change
        ' routines.
        If SMGet() = 1 Then
            SyncMagMostNeg()
            Exit Sub
        End If
        SMSet(1)

        f = CSng(txtMagMostNeg.Text)
        ' Limits are stored as negative numbers, so a positive entry is negated; for example
        ' typing 3 stores -3. Zero stays 0, which SyncMagMostNeg shows as a blank field.
        If f > 0.0 Then f = -f
        fWas = mtStandardLensSearch.sLimitMagMostNeg
        If fWas <> f Then
            mtStandardLensSearch.sLimitMagMostNeg = f
            ' The order check runs only when both limits are negative; a limit of zero or above
            ' skips it. Example: with the least-negative limit at -5, entering 2 gives -2, and
            ' since -2 > -5 both limits are handed to Undo.Swap_sng.
            If mtStandardLensSearch.sLimitMagMostNeg < 0.0 And _
              mtStandardLensSearch.sLimitMagLeastNeg < 0.0 Then
                If mtStandardLensSearch.sLimitMagMostNeg > _
                   mtStandardLensSearch.sLimitMagLeastNeg Then
                    Undo.Swap_sng(mtStandardLensSearch.sLimitMagMostNeg, _
                                 mtStandardLensSearch.sLimitMagLeastNeg)
                End If

            End If
            SyncLensSelListLabel()
        End If
        ' Both fields are redisplayed because the order check can change either stored limit.
        SyncMagMostNeg()
        SyncMagLeastNeg()

        SMSet(0)

    End Sub
    Private Sub ChangeMagLeastNeg()

        Dim f As Single
        Dim fWas As Single
        Dim s As String


        If Not TestTxtAsValidFloat(txtMagLeastNeg, False, False) Then SyncMagLeastNeg() : Exit Sub
        s = Trim$(txtMagLeastNeg.Text)
        If SMGet() = 1 Then
            SyncMagLeastNeg()
            Exit Sub
        End If
        SMSet(1)

        f = CSng(txtMagLeastNeg.Text)
        ' Same sign rule as the most-negative limit: typing 1.5 stores -1.5 and 0 leaves the limit
        ' at zero, shown blank.
        If f > 0.0 Then f = -f
        fWas = mtStandardLensSearch.sLimitMagLeastNeg
        If fWas <> f Then
            mtStandardLensSearch.sLimitMagLeastNeg = f
            ' With the most-negative limit at -2, entering 4 here gives -4; -2 > -4, so both
            ' limits go to Undo.Swap_sng.
            If mtStandardLensSearch.sLimitMagMostNeg < 0.0 And _
             mtStandardLensSearch.sLimitMagLeastNeg < 0.0 Then
                If mtStandardLensSearch.sLimitMagMostNeg > _
                   mtStandardLensSearch.sLimitMagLeastNeg Then
                    Undo.Swap_sng(mtStandardLensSearch.sLimitMagMostNeg, _
                                 mtStandardLensSearch.sLimitMagLeastNeg)
                End If

            End If
            SyncLensSelListLabel()
        End If
        SyncMagLeastNeg()
        SyncMagMostNeg()

        SMSet(0)

    End Sub
    'Sync
    Private Sub FillListSubTypes()
        Dim nSubType As StandardSubTypes
        Dim ls As ListBox
        ls = lstSubTypes
        With ls
            ' Rebuilt from scratch each time, adding exactly one name per subtype in enum order,
            ' so list positions stay aligned with bShowSubType indices.
            .Items.Clear()
            For nSubType = 0 To StandardSubTypes.FINAL_SPECIALS
                With .Items
                    .Add(StandardLensSubTypesName(nSubType))
                End With
                If mtStandardLensSearch.bShowSubType(nSubType) Then
                    ' SetSelected raises SelectedIndexChanged; the busy state set by the caller
                    ' keeps that event from writing a partly restored selection back into the
                    ' criteria.
                    .SetSelected(nSubType, True)
                End If
            Next
        End With
    End Sub

    Private Sub ShowHideListSubTypes()

        ' With all subtypes chosen the individual list is hidden rather than cleared, so its
        ' selections reappear if the box is unchecked.
        If mtStandardLensSearch.bShowAllSubTypes Then
            lstSubTypes.Visible = False
        Else
            lstSubTypes.Visible = True
        End If
    End Sub
    Private Sub SyncAllSubTypes()

        If mtStandardLensSearch.bShowAllSubTypes Then
            chkSubTypesAll.CheckState = CheckState.Checked
        Else
            chkSubTypesAll.CheckState = CheckState.Unchecked
        End If
    End Sub
    Private Sub SyncTermExclude()
        txtExclude.Text = mtStandardLensSearch.szExclude
    End Sub
    Private Sub SyncTermInclude()
        txtInclude.Text = mtStandardLensSearch.szInclude
    End Sub

    Private Sub SyncMagMostNeg()
        ' A limit of zero or above is shown as an empty field; only negative limits are formatted
        ' with FormatMag.
        If mtStandardLensSearch.sLimitMagMostNeg >= 0.0 Then
            txtMagMostNeg.Text = ""
        Else
            txtMagMostNeg.Text = PlotMagFWDStandard.FormatMag( _
                                                           mtStandardLensSearch.sLimitMagMostNeg, "")

        End If

    End Sub
    Private Sub SyncMagLeastNeg()
        If mtStandardLensSearch.sLimitMagLeastNeg >= 0.0 Then
            txtMagLeastNeg.Text = ""
        Else
            txtMagLeastNeg.Text = PlotMagFWDStandard.FormatMag( _
                                                           mtStandardLensSearch.sLimitMagLeastNeg, "")
        End If
    End Sub
    Private Sub SyncLensSelListLabel()

        ' Hands the lens list box, the count label and the working criteria to
        ' SLS_FindStandardLensesSel, so each edit re-runs the match against the current criteria.
        SLS_FindStandardLensesSel(Me.lstLensesSel, _
                                  Me.lblLensSelNos, _
                                  mtStandardLensSearch)
    End Sub
    ' Form
    Private Sub frmStandardSetupSearch_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Dim a As CSApplication = New CSApplication
        ' Saves the window position on every close, OK or Cancel, for FormPosnGet to restore on
        ' the next load.
        a.FormPosnSave(Me, False, 0)
        Exit Sub
    End Sub
    Private Sub frmStandardSetupSearch_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim a As CSApplication = New CSApplication
        ' Window position is restored before the controls are filled.
        a.FormPosnGet(Me, False)
        Me.Icon = frmMain.Icon
        Dim i As Integer
        If SMSLSGet() = 1 Then Exit Sub
        SMSLSSet(1)
        SetupDisplay()
        ' Cleared only after SetupDisplay has filled every control, marking the end of loading.
        mbDuringLoad = False
        SMSLSSet(0)
    End Sub

    ' Objects
    Private Sub chkSubTypesAll_CheckedChanged(ByVal sender As System.Object, _
                                              ByVal e As System.EventArgs) Handles chkSubTypesAll.CheckedChanged
        ChangeAllSubTypes()
    End Sub
    Private Sub comOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles comOK.Click
        mbUpdate = True
        ' The working copy is stored only here; Cancel and the window's close box leave the stored
        ' criteria untouched.
        SLS_SearchParamsSet(mtStandardLensSearch)
        Me.Close()
    End Sub
    Private Sub comCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles comCancel.Click
        mbUpdate = False
        Me.Close()
    End Sub

    Private Sub comAllLenses_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles comAllLenses.Click
        ChangeToAllLenses()
    End Sub
    Private Sub comReset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles comReset.Click
        ChangeToOrig()
    End Sub

    Private Sub lstSubTypes_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstSubTypes.SelectedIndexChanged
        ChangeSelectedSubTypes()
    End Sub

    ''' <summary>
    ''' Selecting all text on entry lets a new term replace the old one by typing.
    ''' </summary>
    Private Sub txtInclude_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtInclude.Enter
        TextSelectAll(txtInclude)
    End Sub
    Private Sub txtInclude_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtInclude.KeyDown
        Dim nKeyCode As Short
        Dim nShift As Short
        nKeyCode = e.KeyCode
        nShift = e.KeyData \ 65536
        Select Case nKeyCode
            ' Return commits the term at once; leaving the field commits it too, so a term may be
            ' committed twice with the same text.
            Case Keys.Return
                ChangeTermInclude()
        End Select
    End Sub
    Private Sub txtInclude_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtInclude.Leave
        ChangeTermInclude()
    End Sub

    Private Sub txtExclude_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtExclude.Enter
        TextSelectAll(txtExclude)
    End Sub
    Private Sub txtExclude_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtExclude.KeyDown
        Dim nKeyCode As Short
        Dim nShift As Short
        nKeyCode = e.KeyCode
        nShift = e.KeyData \ 65536
        Select Case nKeyCode
            Case Keys.Return
                ChangeTermExclude()
        End Select
    End Sub
    Private Sub txtExclude_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtExclude.Leave
        ChangeTermExclude()
    End Sub


    Private Sub txtMagMostNeg_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMagMostNeg.Enter
        TextSelectAll(txtMagMostNeg)
    End Sub

    Private Sub txtMagMostNeg_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtMagMostNeg.KeyDown
        Dim nKeyCode As Short
        Dim nShift As Short
        nKeyCode = e.KeyCode
        nShift = e.KeyData \ 65536
        Select Case nKeyCode
            ' Return commits the value without leaving the field; Leave below commits it again,
            ' and a repeat with the same value changes nothing because ChangeMagMostNeg compares
            ' against the stored limit first.
            Case Keys.Return
                ChangeMagMostNeg()
        End Select
    End Sub

    Private Sub txtMagMostNeg_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMagMostNeg.Leave
        ChangeMagMostNeg()
    End Sub
    Private Sub txtMagLeastNeg_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMagLeastNeg.Enter
        TextSelectAll(txtMagLeastNeg)
    End Sub
    Private Sub txtMagLeastNeg_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtMagLeastNeg.KeyDown
        Dim nKeyCode As Short
        Dim nShift As Short
        nKeyCode = e.KeyCode
        nShift = e.KeyData \ 65536
        Select Case nKeyCode
            Case Keys.Return
                ' As with the most-negative field, Return and Leave both commit, and an unchanged
                ' value leaves the criteria and lens list alone.
                ChangeMagLeastNeg()
        End Select
    End Sub

    Private Sub txtMagLeastNeg_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMagLeastNeg.Leave
        ChangeMagLeastNeg()
    End Sub

    Private Sub txtMagMostNeg_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtMagMostNeg.TextChanged

    End Sub
End Class
