' Handles events from the system tab controls and toolbar of the configuration form. Each working
' handler follows one pattern: it checks a shared busy flag through SMMivanexGet, sets it to 1,
' applies the change, then sets it back to 0. Events raised by its own updates therefore return
' early. Several handlers have no body.
#Region "Option Statements"
Option Explicit On

#End Region

#Region "Imports"
Imports VB = Microsoft.VisualBasic
Imports System.Drawing.Drawing2D
#End Region

Partial Public Class frmMivanexConfiguration
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Members take the values 0 through 9 in declaration order, so reordering them shifts every
    ''' value.
    ''' </summary>
    Private Enum RES_COLS_MIVANEX As Integer

        RC0_BRANCH
        RC1_SECTION
        RC2_COMPONENT
        RC3_PIC
        RC4_PARTCODE
        RC5_QUANTITY
        RC6_COST
        RC7_WEIGHT
        RC8_LEN
        RC9_SOLIDMODEL
    End Enum

#Region "TabSystem Components control"

    Private Sub cmbDrgShowInSpread_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbDrgShowInSpread.SelectedIndexChanged

        Dim ShowFlag As SystemMivanexConfiguration.DrgShowCompsInSpread

        ' A flag of 1 means another handler is already mid-update, so this one leaves at once
        ' instead of rebuilding the grid again.
        If (SMMivanexGet() = 1) Then
            Exit Sub
        End If
        SMMivanexSet(1)

        ' The list position is cast straight to the enum, so the combo's item order must match the
        ' enum's values.
        ShowFlag = CType(cmbDrgShowInSpread.SelectedIndex, SystemMivanexConfiguration.DrgShowCompsInSpread)

        ' The results grid's layout and then its contents are rebuilt only when the stored setting
        ' actually differs from the selection.
        If ShowFlag <> SystemMivanexConfiguration.CompDrgShowInSpreadGet() Then

            SystemMivanexConfiguration.CompDrgShowInSpreadSet(CType(cmbDrgShowInSpread.SelectedIndex, SystemMivanexConfiguration.DrgShowCompsInSpread))
            SetupResultsGrid()
            UpdateResGrid()
        End If

        SMMivanexSet(0)

    End Sub
    Private Sub lstSysCtrlPowerCord_Zoom_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lstSysCtrlPowerCord_Zoom.SelectedIndexChanged

    End Sub
    Private Sub chkSysMisc_X95Stand_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkSysMisc_X95Stand.CheckedChanged

        If (SMMivanexGet() = 1) Then
            Exit Sub
        End If
        SMMivanexSet(1)

        ChangeSysMisc_X95Stand(chkSysMisc_X95Stand.CheckState)
        SMMivanexSet(0)

    End Sub
#End Region

#Region "Tab Control"
    Private Sub tlbTools_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tlbTools.Click
        ' A click anywhere on the toolbar passes the main form, 0 and this form to
        ' DemoModeCenterChild.
        Customisation.DemoModeCenterChild(My.Forms.frmMain, 0, Me)
    End Sub
    Private Sub tlbTools_ItemClicked(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles tlbTools.ItemClicked

    End Sub
    Private Sub lblSelSystemBr1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lblSelSystemBr1.Click

    End Sub
#End Region

End Class
