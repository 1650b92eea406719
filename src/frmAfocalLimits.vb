''' <summary>
''' A modal dialog for editing afocal magnification and FWD limits; it recalculates and replots the
''' in-limit systems after each change and returns whether the user accepted. Display sets the
''' targets, loads PlotMagFWDAfocal.LimValues into mtAfocalLimits, then blocks in ShowDialog. Load
''' fills the controls, sets which FWD combos are enabled and draws the first result, then clears
''' mbDuringLoad. Only after that do control handlers write selected indexes into mtAfocalLimits and
''' call UpdateResOK. OK passes the edited limits to LimValuesTempStore, while Cancel or closing the
''' window leaves them unstored.
''' </summary>
Public Class frmAfocalLimits

    ''' <summary>
    ''' Stays True from Display until the end of Load, and every handler exits early while it is
    ''' set. This stops the index changes caused by Sync filling the combos from being written back
    ''' or triggering recalculation.
    ''' </summary>
    Private mbDuringLoad As Boolean = True
    ''' <summary>
    ''' The value Display returns; only comOK_Click sets it to True.
    ''' </summary>
    Private mbUpdate As Boolean = False
    Private msMagTarg As Single = 0
    Private msFWDTarg As Single = 0
    ''' <summary>
    ''' The working set of limits that every handler edits and every PlotMagFWDAfocal call reads; it
    ''' is passed to LimValuesTempStore only on OK.
    ''' </summary>
    Private mtAfocalLimits As PlotMagFWDAfocal.AfocalConstraints
    Private m_BitmapPartsDrg As System.Drawing.Bitmap

    Public Function Display(ByVal sMagTarg As Single, ByVal sFWDTarg As Single) As Boolean

        ' Reset on each call, so reusing the same form instance starts with handlers suppressed
        ' and with a False result.
        mbDuringLoad = True
        mbUpdate = False
        msMagTarg = sMagTarg
        msFWDTarg = sFWDTarg
        mtAfocalLimits = PlotMagFWDAfocal.LimValues

        ' Blocks until the form closes, so the return value reflects whichever button closed it;
        ' the title-bar close leaves False.
        Me.ShowDialog()

        Display = mbUpdate

    End Function

    Private Sub Sync()

        ' The combo's item order must match the AfocalLimFWDType values, because the enum value is
        ' used directly as the index.
        cmbLimFWDType.SelectedIndex = mtAfocalLimits.nLimFWDType

        PlotMagFWDAfocal.FillCombosFWD(cmbLimFWDMin, cmbLimFWDMax, mtAfocalLimits)

        PlotMagFWDAfocal.FillComboMag(cmbLimMagPercent, mtAfocalLimits)

        PlotMagFWDAfocal.FillComboAfocalMaxNos(cmbAfocalMaxNos, mtAfocalLimits)

        ' The checkbox is set from PlotMagFWDAfocal.SystemsAfocalMaxOptemsOnly rather than from
        ' the bAfocalMaxNosMivanexOnly field its handler writes.
        If PlotMagFWDAfocal.SystemsAfocalMaxOptemsOnly() = True Then
            chkAfocalMaxNosMivanex.CheckState = CheckState.Checked
        Else
            chkAfocalMaxNosMivanex.CheckState = CheckState.Unchecked
        End If

    End Sub

    Private Sub SyncFWDs()

        Dim bEnabled As Boolean = True

        ' With the default FWD type, the min and max combos are greyed out; any other type enables
        ' both.
        If mtAfocalLimits.nLimFWDType = PlotMagFWDAfocal.AfocalLimFWDType.ALFWD_DEFAULT Then
            bEnabled = False
        End If

        cmbLimFWDMin.Enabled = bEnabled
        cmbLimFWDMax.Enabled = bEnabled

    End Sub

    Private Sub UpdateResOK()

        ' Called after every user edit, so OK is enabled and the caption is reset to black before
        ' recalculating.
        comOK.Enabled = True
        lblCaption2.ForeColor = Color.Black

        UpdateRes()

    End Sub

    Private Sub UpdateRes()

        ' CalcSysInLimits runs before the plot and the two text displays that follow.
        PlotMagFWDAfocal.CalcSysInLimits(msMagTarg, msFWDTarg, mtAfocalLimits)

        PlotMagFWDAfocal.PlotAfocalMagFWD(picFWDvMag, m_BitmapPartsDrg, msMagTarg, msFWDTarg, mtAfocalLimits)

        PlotMagFWDAfocal.AfocalMagFWDLimsDisplay(lblResCurrLimits, msMagTarg, msFWDTarg, mtAfocalLimits)

        PlotMagFWDAfocal.AfocalSolutionsDisplay(lstResCurrSys, mtAfocalLimits)

    End Sub

    Private Sub comOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles comOK.Click

        mbUpdate = True
        ' Only this path hands the edited limits back; Cancel just closes.
        PlotMagFWDAfocal.LimValuesTempStore(mtAfocalLimits)
        Me.Close()

    End Sub

    Private Sub comCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles comCancel.Click

        mbUpdate = False
        Me.Close()

    End Sub

    Private Sub frmAfocalLimits_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Sync()

        SyncFWDs()

        UpdateRes()

        mbDuringLoad = False

    End Sub

    Private Sub frmAfocalLimits_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Resize

        ' Load's UpdateRes already draws the plot, so resizes before that point are ignored.
        If mbDuringLoad Then Exit Sub

        PlotMagFWDAfocal.PlotAfocalMagFWD(picFWDvMag, m_BitmapPartsDrg, msMagTarg, msFWDTarg, mtAfocalLimits)

    End Sub

    Private Sub frmAfocalLimits_ResizeEnd(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.ResizeEnd

        If mbDuringLoad Then Exit Sub

        PlotMagFWDAfocal.PlotAfocalMagFWD(picFWDvMag, m_BitmapPartsDrg, msMagTarg, msFWDTarg, mtAfocalLimits)

    End Sub

    Private Sub cmbAfocalMaxNos_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbAfocalMaxNos.SelectedIndexChanged

        If mbDuringLoad Then Exit Sub

        ' Writing only when the index differs means reselecting the current item causes no
        ' recalculation.
        If mtAfocalLimits.nAfocalMaxNos <> cmbAfocalMaxNos.SelectedIndex Then
            mtAfocalLimits.nAfocalMaxNos = cmbAfocalMaxNos.SelectedIndex
            UpdateResOK()
        End If

    End Sub

    Private Sub chkAfocalMaxNosMivanex_CheckedChanged(ByVal sender As System.Object, _
                                                    ByVal e As System.EventArgs) _
                                                Handles chkAfocalMaxNosMivanex.CheckedChanged

        If mbDuringLoad Then Exit Sub

        If chkAfocalMaxNosMivanex.CheckState = CheckState.Checked Then
            mtAfocalLimits.bAfocalMaxNosMivanexOnly = True
        Else
            mtAfocalLimits.bAfocalMaxNosMivanexOnly = False
        End If

        UpdateResOK()

    End Sub

    Private Sub cmbLimFWDType_SelectedIndexChanged(ByVal sender As System.Object, _
                                                   ByVal e As System.EventArgs) Handles cmbLimFWDType.SelectedIndexChanged

        If mbDuringLoad Then Exit Sub

        If (mtAfocalLimits.nLimFWDType <> cmbLimFWDType.SelectedIndex) Then

            ' The min/max lists depend on the type, so they are refilled before the enable state
            ' is set and the result recalculated. Because mbDuringLoad is False here, any index
            ' change from the refill can reach the min/max handlers.
            mtAfocalLimits.nLimFWDType = cmbLimFWDType.SelectedIndex

            PlotMagFWDAfocal.FillCombosFWD(cmbLimFWDMin, cmbLimFWDMax, mtAfocalLimits)

            SyncFWDs()

            UpdateResOK()

        End If

    End Sub

    Private Sub cmbLimFWDMin_SelectedIndexChanged(ByVal sender As System.Object, _
                                                  ByVal e As System.EventArgs) Handles cmbLimFWDMin.SelectedIndexChanged

        If mbDuringLoad Then Exit Sub

        ' ALFWD_MM edits the MM index, and any other type edits the PC index. For example, picking
        ' item 3 under ALFWD_MM sets nLimFWDMinMM to 3 and leaves nLimFWDMinPC unchanged.
        If mtAfocalLimits.nLimFWDType = PlotMagFWDAfocal.AfocalLimFWDType.ALFWD_MM Then
            If mtAfocalLimits.nLimFWDMinMM <> cmbLimFWDMin.SelectedIndex Then
                mtAfocalLimits.nLimFWDMinMM = cmbLimFWDMin.SelectedIndex
                UpdateResOK()
            End If
        Else
            If mtAfocalLimits.nLimFWDMinPC <> cmbLimFWDMin.SelectedIndex Then
                mtAfocalLimits.nLimFWDMinPC = cmbLimFWDMin.SelectedIndex
                UpdateResOK()
            End If
        End If

    End Sub

    Private Sub cmbLimFWDMax_SelectedIndexChanged(ByVal sender As System.Object, _
                                                  ByVal e As System.EventArgs) Handles cmbLimFWDMax.SelectedIndexChanged
        If mbDuringLoad Then Exit Sub

        ' Uses the same MM/PC split as the minimum combo, so each type keeps its own maximum.
        If mtAfocalLimits.nLimFWDType = PlotMagFWDAfocal.AfocalLimFWDType.ALFWD_MM Then
            If mtAfocalLimits.nLimFWDMaxMM <> cmbLimFWDMax.SelectedIndex Then
                mtAfocalLimits.nLimFWDMaxMM = cmbLimFWDMax.SelectedIndex
                UpdateResOK()
            End If
        Else
            If mtAfocalLimits.nLimFWDMaxPC <> cmbLimFWDMax.SelectedIndex Then
                mtAfocalLimits.nLimFWDMaxPC = cmbLimFWDMax.SelectedIndex
                UpdateResOK()
            End If
        End If

    End Sub

    Private Sub cmbLimMagPercent_SelectedIndexChanged(ByVal sender As System.Object, _
                                                      ByVal e As System.EventArgs) Handles cmbLimMagPercent.SelectedIndexChanged
        If mbDuringLoad Then Exit Sub

        If mtAfocalLimits.nLimMAG <> cmbLimMagPercent.SelectedIndex Then
            mtAfocalLimits.nLimMAG = cmbLimMagPercent.SelectedIndex
            UpdateResOK()
        End If

    End Sub

    Private Sub picFWDvMag_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picFWDvMag.MouseUp

        ' For checking whether the buttons have been pressed.
        If PlotMagFWDAfocal.PlotHitCheckButtons(e.X, e.Y) = True Then
            PlotMagFWDAfocal.PlotAfocalMagFWD(picFWDvMag, m_BitmapPartsDrg, msMagTarg, msFWDTarg, mtAfocalLimits)
        End If

    End Sub

    Private Sub picFWDvMag_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles picFWDvMag.Click

    End Sub

End Class
