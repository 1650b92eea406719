' A modal dialog that lets the user pick a mag.X lens and then a camera adapter for that lens, and
' hands both choices back to the caller. The load handler fills the lens list and empties and
' disables the adapter list. Choosing a lens clears the adapter choice and refills the adapter
' list from that lens's part numbers. Every selection change then runs CheckAllSel, which
' refreshes the size labels, the field-size status and the OK button. mnMagXLens and
' mnMagXCamAdapt hold the selections that these handlers share.
Option Strict Off
Option Explicit On

Public Class frmMagXSetup
    Private mbDuringLoad As Boolean = False
    Private mbUpdate As Boolean = False
    ''' <summary>
    ''' Marks a selection as not yet made; OK stays disabled while either field holds it.
    ''' </summary>
    Private Const NO_SEL As Integer = -2
    Private mnMagXLens As Integer = NO_SEL
    Private mnMagXCamAdapt As Integer = NO_SEL

    ''' <summary>
    ''' ShowDialog blocks until the form closes, and the selections are then copied out through
    ''' ByRef; the result is True only if OK closed the form, and a cancelled dialog may return
    ''' NO_SEL values.
    ''' </summary>
    Public Function Display(ByRef nMagXLens As Integer, ByRef nMagXCamAdapter As Integer) As Boolean
        mbDuringLoad = True
        ShowDialog()
        nMagXLens = mnMagXLens
        nMagXCamAdapter = mnMagXCamAdapt
        Display = mbUpdate
    End Function

    Private Sub DisplayImageSensorSize(ByVal nMagXLens As Integer)
        Dim sImgWid As Single
        Dim nTemp As Integer
        Dim sImgWidMax As Single
        Dim sImgHalfHeight As Single

        'Get the spec. value
        sImgHalfHeight = Requirements.ReqsGetSpecSizeImgVal()
        ' The sensor width comes from the spec half-height, so this label is filled even when no
        ' lens is chosen.
        sImgWid = Calcs.CnvHalfHeightToDispSize(sImgHalfHeight)
        lblSizeSensor.Text = "Sensor size: " & Format(sImgWid, "0.0mm")

        'Get the lens data for maximum image size
        If nMagXLens <> NO_SEL Then
            nTemp = nMagXLens
            Dim ld As Lenses.LensData = Lenses.LensGet(nTemp)
            nMagXLens = nTemp
            sImgWidMax = ld.sImgSizeDesign
            lblSizeLensImgMax.Text = "Lens image size [max]: " & Format(sImgWidMax, "0.0mm")
        Else
            lblSizeLensImgMax.Text = "Lens image size [max]: "
        End If

    End Sub

    Private Sub DisplayIsFieldSizeOK(ByVal nMagXLens As Integer, ByVal nMagXCamAdapt As Integer)
        Dim sText As String = ""
        Dim sReason As String = ""

        'Check lens and adapter combined values of SpecValue(s)
        If nMagXLens <> NO_SEL Then
            ' On failure the check's text is shown and the sensor label turns red; Exit Sub skips
            ' the transparent reset below, so the red stays until a later check passes.
            If (SystemMagX.CheckChangeSensorDims(nMagXLens, nMagXCamAdapt, sText, sReason) = False) Then
                lblStatus.Text = sText
                lblSizeSensor.BackColor = Color.Red
                Exit Sub
            Else
                lblStatus.Text = ""
            End If

        Else
            lblStatus.Text = ""
        End If

        lblSizeSensor.BackColor = Color.Transparent
    End Sub

    Private Sub CheckAllSel()
        DisplayImageSensorSize(mnMagXLens)
        DisplayIsFieldSizeOK(mnMagXLens, mnMagXCamAdapt)

        ' Both the lens and the adapter must be chosen before OK can confirm.
        If (mnMagXLens <> NO_SEL) And (mnMagXCamAdapt <> NO_SEL) Then
            comOK.Enabled = True
            lblCaption2.ForeColor = Color.Black
        Else
            comOK.Enabled = False
        End If

    End Sub

    Private Sub comPDF_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles comPDF.Click
        'Show the PDF summary of the configurations
        Dim sFilename As String = "mag.x_125_optical_config"
        Lenses.LensPDFLoad(sFilename, 0, "mag.X configurations PDF")


    End Sub
    Private Sub comOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles comOK.Click
        ' Display reads this flag after ShowDialog returns.
        mbUpdate = True
        Me.Close()
    End Sub


    Private Sub comCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles comCancel.Click
        mbUpdate = False
        Me.Close()
    End Sub

    Private Sub frmMagXSetup_FormClosed(ByVal sender As System.Object, ByVal e As FormClosedEventArgs) Handles MyBase.FormClosed
    End Sub

    Private Sub frmMagXSetup_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Resetting here makes each showing of the form start with nothing selected.
        mnMagXLens = NO_SEL
        mnMagXCamAdapt = NO_SEL

        SystemMagX.FillListMagXLenses(lstLens)
        With lstCameraAdapter
            .Enabled = False
            .Items.Clear()
        End With

        'Initialize display with nothing selected
        DisplayImageSensorSize(mnMagXLens)
        DisplayIsFieldSizeOK(mnMagXLens, mnMagXCamAdapt)

        mbDuringLoad = False
    End Sub

    Private Sub lstLens_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstLens.SelectedIndexChanged

        Dim sPart As String = ""
        Dim nLnDisplay As Integer = lstLens.SelectedIndex
        ' The list position is mapped to a lens index because the display order can differ from
        ' the lens numbering.
        Dim nLn As Integer = SystemMagX.DisplayOrderToLens(nLnDisplay)

        ' Re-selecting the same lens keeps the current adapter choice.
        If (nLn <> mnMagXLens) Then
            mnMagXLens = nLn
            mnMagXCamAdapt = NO_SEL 'User must select a valid one
            Dim ld As Lenses.LensData = Lenses.LensGet(mnMagXLens)
            sPart = ld.szPartNos
            SystemMagX.FillListMagXCameraAdapter(sPart, lstCameraAdapter)
            CheckAllSel()
        End If

    End Sub

    Private Sub lstAdapter_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstCameraAdapter.SelectedIndexChanged
        Dim sPart As String
        Dim nAp As Integer
        Dim nAdDisplay As Integer
        Dim ld As Lenses.LensData

        'No lens selected yet
        If mnMagXLens = NO_SEL Then
            Exit Sub
        End If

        'Get the part numbers of the selected lens
        ld = Lenses.LensGet(mnMagXLens)
        sPart = ld.szPartNos

        'Figure out which one has been chosen
        nAdDisplay = lstCameraAdapter.SelectedIndex
        ' The adapter index depends on the lens's part numbers as well as on the list position.
        nAp = SystemMagX.DisplayOrderToCameraAdapter(nAdDisplay, sPart)
        mnMagXCamAdapt = nAp

        CheckAllSel()

    End Sub

End Class
