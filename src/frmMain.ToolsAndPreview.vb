' Event handlers for the main form's tools area: printing, the camera-data dialog, the object-size
' and cong sliders, the cost grid with its 3D model downloads, lens and focus-type filter boxes,
' toolbar drop-down menus, the PDF preview child form and an F2-driven demo mode. Handlers that
' change requirements use the same order: check for STATE_CHANGING, set STATE_CHANGING, back up
' for undo, change the requirement, refresh controls and results, then set STATE_GROUND. Other
' handlers use mbDuringLoad to skip work while the form loads. The selected list item
' mnSelectedSys is turned into a system index by Systems.FindSystemForItem wherever a system's
' data is needed.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Imports System
Imports System.Math
Imports System.Threading

Imports System.Console
Imports System.Threading.Thread
Imports System.Runtime.InteropServices
Imports System.Drawing.Printing

Imports ValteLix.ValteLixConsts
Imports ValteLix.ModelsMivanex

Partial Class frmMain
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "

#End Region

    ''' <summary>
    ''' Draws page mnPageToPrint of the system behind the selected item. With no good systems it
    ''' returns without drawing anything and without touching e.
    ''' </summary>
    Private Sub PrintDocument_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles prnPrintDocument.PrintPage
        Dim nSysIndex As Integer

        If Systems.TotalSystemsGood > 0 Then
            ' mnSelectedSys is an item number, not a system index; FindSystemForItem maps it to
            ' the index that the print and system-data calls expect.
            nSysIndex = Systems.FindSystemForItem(mnSelectedSys)
            PrintData.PrintPagesCurrSystem(e, nSysIndex, mnPageToPrint)
        Else
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Applies the camera chosen in the camera dialog to the requirements as a single undo step,
    ''' then refreshes lists, controls and results.
    ''' </summary>
    Private Sub comCameraData_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles comCameraData.Click
        Dim nCamDataIndex As Integer

        ' A false return from the camera dialog leaves everything unchanged. This is tested before
        ' the state guard, so the dialog still opens during STATE_CHANGING but its result is then
        ' dropped.
        If (Not frmCamera.Display(nCamDataIndex)) Then Exit Sub

        If (StateMachine.SMGet = STATE_CHANGING) Then Exit Sub

        ' STATE_CHANGING makes the guarded handlers exit early, so control events raised by
        ' SyncLists/SyncCtrls below do not re-enter and log extra undo steps. STATE_GROUND is set
        ' again at the end.
        StateMachine.SMSet(STATE_CHANGING)
        ' The undo backup is taken before any requirement changes, so one undo brings back the
        ' state from before the dialog.
        Undo.BackupReqs(enReqType.RQ_SpecUseCameraData)
        ' Index 0 turns the camera-data options off and loads nothing. Any other index turns them
        ' on and copies list entry nCamDataIndex into the requirements.
        If (nCamDataIndex = 0) Then
            ReqsSetCD_ActivateCameraDataOptions(False)
        Else
            ReqsSetCD_ActivateCameraDataOptions(True)
            SetCameraDataFromList(nCamDataIndex)
        End If

        ' SyncLists and SyncCtrls move the new requirements into the controls before UpdateResults
        ' recomputes. Their change events are ignored because of STATE_CHANGING.
        SyncLists()
        SyncCtrls()
        UpdateResults()

        StateMachine.SMSet(STATE_GROUND)
    End Sub

    Private Sub TabPage1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TabPage1.Click

    End Sub


    ''' <summary>
    ''' Only previews the value in the text box while the thumb is dragged; the requirement is
    ''' stored by the ValueChanged handler. Each slider step is 5% of the reference: with reference
    ''' 10 and Value -4 the result is 10 + (-4 × 0.05 × 10) = 8, and Value 0 gives the reference
    ''' itself.
    ''' </summary>
    Private Sub tbarSpecObjSize_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbarSpecObjSize.Scroll
        Dim sVal As Single = 0
        Dim sTextStr As String
        Dim nVal As Single
        Dim nRefVal As Single

        If (StateMachine.SMGet = STATE_CHANGING) Then Exit Sub

        ' The reference value is looked up by object type, so the same slider position means a
        ' different value for each type.
        nRefVal = msSpecObjSizeRefVal(ReqsGetSpecObjType())

        If (ReqsGetSpecObjType() = 0) Then
            ' For type 0 the raw value goes through CnvHalfHeightToDispSize and is shown in mm.
            ' Every other type is shown directly with an "x" suffix and up to five decimals.
            nVal = nRefVal + tbarSpecObjSize.Value * 0.05 * nRefVal
            sVal = CnvHalfHeightToDispSize(nVal)

            sTextStr = VB6.Format(sVal, "0.0#mm")
        Else
            sVal = nRefVal + tbarSpecObjSize.Value * 0.05 * nRefVal

            sTextStr = VB6.Format(sVal, "0.0####x")
        End If

        txtSpecObjSizeVal.Text = sTextStr
    End Sub

    ''' <summary>
    ''' Stores the slider's value as the object size requirement. Nothing is stored when it equals
    ''' the current stored value, so no undo step is logged and results are not recomputed.
    ''' </summary>
    Private Sub tbarSpecObjSize_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbarSpecObjSize.ValueChanged
        Dim sNew As Single
        Dim sCurr As Single
        Dim nRefVal As Single

        If (StateMachine.SMGet = STATE_CHANGING) Then Exit Sub

        StateMachine.SMSet(STATE_CHANGING)

        nRefVal = msSpecObjSizeRefVal(ReqsGetSpecObjType())
        ' Same formula as the Scroll handler. Here the unconverted value is compared and stored,
        ' not the converted display value.
        sNew = nRefVal + tbarSpecObjSize.Value * 0.05 * nRefVal

        ' Type 0 compares against the size value and every other type against the magnification,
        ' matching the setter chosen below.
        If (ReqsGetSpecObjType() = 0) Then
            sCurr = ReqsGetSpecObjSizeVal()
        Else
            sCurr = ReqsGetSpecObjSize_Mag()
        End If

        If (sNew <> sCurr) Then
            If (ReqsGetSpecObjType() = 0) Then
                ' The undo backup comes before the setter and SliderBkup after it, both with the
                ' same request type.
                Undo.BackupReqs(enReqType.RQ_SpecObjSizeVal_bySlider)

                ReqsSetSpecObjSizeVal(sNew)

                SliderBkup(enReqType.RQ_SpecObjSizeVal_bySlider)
            Else
                Undo.BackupReqs(enReqType.RQ_SpecObjSize_Mag_bySlider)

                ReqsSetSpecObjSize_Mag(sNew)

                SliderBkup(enReqType.RQ_SpecObjSize_Mag_bySlider)
            End If

            UpdateResults()
        End If

        ' Runs even when nothing changed, so the text box is rewritten from the stored value and
        ' replaces whatever Scroll put there.
        ShowSpecObjSizeVal()

        StateMachine.SMSet(STATE_GROUND)
    End Sub

    ''' <summary>
    ''' Live preview for the cong slider, using the same 5%-per-step rule around msSpecCongRefVal.
    ''' For example, reference 2.0 and Value 3 give 2.0 + 0.3 = 2.3, shown as "2.3mm".
    ''' </summary>
    Private Sub tbarSpecCongVal_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbarSpecCongVal.Scroll
        Dim sVal As Single = 0

        If (StateMachine.SMGet = STATE_CHANGING) Then Exit Sub

        sVal = msSpecCongRefVal + tbarSpecCongVal.Value * 0.05 * msSpecCongRefVal
        txtSpecCongVal.Text = VB6.Format(sVal, "0.0#mm")
    End Sub

    ''' <summary>
    ''' Stores the cong slider's value. An unchanged value skips the undo step and the recompute,
    ''' but the display is still refreshed.
    ''' </summary>
    Private Sub tbarSpecCongVal_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbarSpecCongVal.ValueChanged
        Dim sNew As Single
        Dim sCurr As Single

        If (StateMachine.SMGet = STATE_CHANGING) Then Exit Sub

        StateMachine.SMSet(STATE_CHANGING)

        sNew = msSpecCongRefVal + tbarSpecCongVal.Value * 0.05 * msSpecCongRefVal
        sCurr = ReqsGetSpecCongVal()

        If (sNew <> sCurr) Then
            Undo.BackupReqs(enReqType.RQ_SpecCongVal_bySlider)

            ReqsSetSpecCongVal(sNew)

            SliderBkup(enReqType.RQ_SpecCongVal_bySlider)

            UpdateResults()
        End If
        ShowSpecCongVal()

        StateMachine.SMSet(STATE_GROUND)
    End Sub

    Private Sub pctMIDABEX_CBDMsg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pctMIDABEX_CBDMsg.Click
        ' The warning asks for a positive camera body depth: bring the Specifications tab forward
        ' and put the cursor in its custom camera body depth box.
        tabSetupNET.SelectedTab = TabPage1
        txtLINOCameraBodyCustVal.Focus()
    End Sub

    ''' <summary>
    ''' A cell in column 4 of a per-part row downloads the standard 3D model for the part listing
    ''' kept in that cell's Tag; other columns of those rows do nothing. A click in either of the
    ''' last two rows downloads all standard models. With RowCount 10, rows 0–7 are per-part and
    ''' rows 8–9 download everything.
    ''' </summary>
    Private Sub grdCostsNET_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grdCostsNET.CellClick
        Dim nCol, nRow As Integer
        Dim sPartsListing As String = ""
        Dim sPath As String

        If (mbDuringLoad) Then Exit Sub

        ' The local save path is the first entry returned by Model3DFilePathLocal.
        sPath = CStr(Model3DFilePathLocal()(0))
        With grdCostsNET
            nRow = .CurrentCell.RowIndex
            If (nRow < (.RowCount - 2)) Then
                nCol = .CurrentCell.ColumnIndex

                Select Case nCol
                    Case 4
                        sPartsListing = CStr(.CurrentCell.Tag)
                        Model3DDownloadDialog(Model3DFilePathRemoteStandard(), sPath, enFile3DFamily.f0_STANDARD, ".zip", RelCost.Model3DGetStandardSingle(sPartsListing), "")
                End Select
            Else
                Model3DDownloadDialog(Model3DFilePathRemoteStandard(), sPath, enFile3DFamily.f0_STANDARD, ".zip", RelCost.Model3DGetStandardAll(), "")
            End If
        End With
    End Sub

    ''' <summary>
    ''' Flips mbShowCostGrd on every check-state change instead of reading the box. The solid-model
    ''' combo is shown to match, and the form's resize handler is rerun so the layout follows.
    ''' </summary>
    Private Sub chkSummaryShow_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkSummaryShow.CheckStateChanged
        If (mbDuringLoad) Then Exit Sub

        mbShowCostGrd = Not mbShowCostGrd

        cmbSummarySolidModel.Visible = mbShowCostGrd

        Call frmMain_Resize(Me, New System.EventArgs)
    End Sub
    ''' <summary>
    ''' Stores the chosen 3D model type, then refills the cost grid for the selected system. With no
    ''' good systems nSysIndex keeps its default of 0.
    ''' </summary>
    Private Sub cmbSummarySolidModel_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbSummarySolidModel.SelectedIndexChanged
        Dim nSysIndex As Integer

        If (mbDuringLoad) Then Exit Sub

        Call Models3DSingle.ModelType3DSet(cmbSummarySolidModel.SelectedIndex)

        If (Systems.TotalSystemsGood > 0) Then
            nSysIndex = Systems.FindSystemForItem(mnSelectedSys)
        End If

        Call RelCost.CostGridFill(grdCostsNET, nSysIndex)
    End Sub
    ''' <summary>
    ''' The mail body is built in this order: header, current requirements for the enLT_CCDFocusing
    ''' lens type, a note that no standard solution was found, and the footer. The result is passed
    ''' to EmailEnquiry.
    ''' </summary>
    Private Sub butSendEmail_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butSendEmail.Click
        Dim sSubject As String
        Dim sBody As String

        sSubject = "Enquiry about custom Machine Vision Lens"

        sBody = ""
        sBody = WebEmail.Email_Head("custom system discussion:")
        sBody &= "We would like to discuss a custom lens solution for the following requirements:" & vbCrLf
        sBody &= WebEmail.Email_CurrReqs(CyneTiaLensType.enLT_CCDFocusing) & vbCrLf
        sBody &= "[ValteLix having found no standard lens solution with the lenses in the current database]" & vbCrLf
        sBody &= WebEmail.Email_Tail()

        WebEmail.EmailEnquiry(sSubject, sBody)

    End Sub
    ''' <summary>
    ''' The RFQ button and the toolbar quote button both call EmailRFQ with True.
    ''' </summary>
    Private Sub butEmailRFQ_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butEmailRFQ.Click, tlbbuQuote.Click
        EmailRFQ(True)
    End Sub

    ''' <summary>
    ''' Each lens-flag box passes its own flag and new check state to CheckLensFlagChanged. Some
    ''' read the named box and some read sender; each handles only its own box, so both ways give
    ''' the same state.
    ''' </summary>
    Private Sub chkResLensFlag_Standard_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkResLensFlag_Standard.CheckedChanged
        Call CheckLensFlagChanged(LensFlags.enLFg_00Standard, chkResLensFlag_Standard.CheckState)
    End Sub

    Private Sub chkResLensFlag_NIR_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkResLensFlag_NIR.CheckedChanged
        Call CheckLensFlagChanged(LensFlags.enLFg_01NIR, chkResLensFlag_NIR.CheckState)
    End Sub

    Private Sub chkResLensFlag_Prism_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkResLensFlag_Prism.CheckedChanged
        Call CheckLensFlagChanged(LensFlags.enLFg_02Prism, chkResLensFlag_Prism.CheckState)
    End Sub

    Private Sub chkResLensFlag_Redundant_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkResLensFlag_Redundant.CheckedChanged
        Call CheckLensFlagChanged(LensFlags.enLFg_03Redundant, chkResLensFlag_Redundant.CheckState)
    End Sub

    Private Sub chkResLensFlag_Metal_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkResLensFlag_Metal.CheckedChanged
        Call CheckLensFlagChanged(LensFlags.enLFg_04Metal, CType(sender, CheckBox).CheckState)
    End Sub

    Private Sub chkResLensFlag_Azimuth_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkResLensFlag_Azimuth.CheckedChanged
        Call CheckLensFlagChanged(LensFlags.enLFg_05Azimuth, CType(sender, CheckBox).CheckState)
    End Sub

    Private Sub chkResLensFlag_XXX_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkResLensFlag_XXX.CheckedChanged
        Call CheckLensFlagChanged(LensFlags.enLFg_06spare1, CType(sender, CheckBox).CheckState)
    End Sub

    Private Sub chkResLensFlag_YYY_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkResLensFlag_YYY.CheckedChanged
        Call CheckLensFlagChanged(LensFlags.enLFg_07spare2, CType(sender, CheckBox).CheckState)
    End Sub

    ''' <summary>
    ''' Same pattern for the focus-unit focus type, through CheckFocusTypeFlagChanged.
    ''' </summary>
    Private Sub chkResFocusTypeFlag_FocusUnit_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkResFocusTypeFlag_FocusUnit.CheckedChanged
        Call CheckFocusTypeFlagChanged(CyneTiaFocusType.enFT_FocusUnit, chkResFocusTypeFlag_FocusUnit.CheckState)
    End Sub

    ''' <summary>
    ''' Fires once: the first tick disables the timer and clears TopMost, so the form stays on top
    ''' only until then.
    ''' </summary>
    Private Sub tmrOnTop_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrOnTop.Tick
        tmrOnTop.Enabled = False
        Me.TopMost = False
    End Sub

    ''' <summary>
    ''' The action depends on the clicked item's position in the drop-down. Only positions 0 and 1
    ''' do anything.
    ''' </summary>
    Private Sub tlbdropbuSetupStandard_DropDownItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles tlbdropbuSetupStandard.DropDownItemClicked
        Dim nButNr As Integer

        With tlbdropbuSetupStandard.DropDownItems
            nButNr = .IndexOf(e.ClickedItem)
            Select Case nButNr
                Case 0
                    Call Standard_SetupBasic()
                Case 1
                    Call Standard_SetupSingleLens()
            End Select
        End With
    End Sub
    ''' <summary>
    ''' Position 0 runs setup and 1 runs configure. Any other position, separators included, opens
    ''' the afocal limits setup.
    ''' </summary>
    Private Sub tlbdropbuSystemMagX_DropDownItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles tlbdropbuSystemMagX.DropDownItemClicked
        Dim nButNr As Integer

        With tlbdropbuSystemMagX.DropDownItems
            nButNr = .IndexOf(e.ClickedItem)
            Select Case nButNr
                Case 0
                    Call MagX_Setup()
                Case 1
                    Call MagX_Configure()
                Case Else
                    Call AfocalLimitsSetup()
            End Select
        End With

    End Sub
    ''' <summary>
    ''' Same layout as the MagX menu: 0 setup, 1 configure, anything else the afocal limits setup.
    ''' </summary>
    Private Sub tlbdropbuSystemMivanex_DropDownItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles tlbdropbuSystemMivanex.DropDownItemClicked
        Dim nButNr As Integer

        With tlbdropbuSystemMivanex.DropDownItems
            nButNr = .IndexOf(e.ClickedItem)
            Select Case nButNr
                Case 0
                    Call Mivanex_Setup()
                Case 1
                    Call Mivanex_Configure()
                Case Else
                    Call AfocalLimitsSetup()
            End Select
        End With
    End Sub
    ''' <summary>
    ''' Positions 2 and 4 and anything past 5 do nothing; 3 checks for a newer version and 5 shows
    ''' About.
    ''' </summary>
    Private Sub tlbdropbuHelp_DropDownItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles tlbdropbuHelp.DropDownItemClicked
        Dim nButNr As Integer

        With tlbdropbuHelp.DropDownItems
            nButNr = .IndexOf(e.ClickedItem)
            Select Case nButNr
                Case 0
                    Call Do08Help()
                Case 1
                    Call Do11Options()
                Case 2
                Case 3
                    Call VersionCheck.CheckForNewerVersion()
                Case 4
                Case 5
                    Call Do09About()
            End Select


        End With
    End Sub

    Private Sub picPartsDrg_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picPartsDrg.MouseDown
    End Sub

    Private Sub chkPDFPreview_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkPDFPreview.CheckedChanged
        ' The guard matters because this handler sets Checked itself. That raises CheckedChanged
        ' again, and the nested call exits at once instead of clearing the preview.
        If (StateMachine.SMGet = STATE_CHANGING) Then Exit Sub

        StateMachine.SMSet(STATE_CHANGING)

        ' Showing opens the preview for the selected system and sets mbShowPreview; with none to
        ' show, the check is unticked again. Hiding closes the child form and drops the reference.
        If (chkPDFPreview.Checked) Then
            Call CurrSysPDFPreviewDisplay()
            chkPDFPreview.Checked = mbShowPreview
        Else
            mbShowPreview = False
            Call CurrSysPDFPreviewClear()
        End If

        StateMachine.SMSet(STATE_GROUND)
    End Sub

    ''' <summary>
    ''' The preview form is created the first time and reused afterwards. The part-number string is
    ''' passed twice, followed by the lens name, the lens family and this form.
    ''' </summary>
    Private Sub CurrSysPDFPreviewDisplay()
        Dim nSysIndex As Long
        Dim sLensName As String
        Dim nLensFamily As Short
        Dim sPartsList As String

        ' Needs a selected item (1 or more) and at least one good system. Otherwise nothing is
        ' shown and mbShowPreview is left as it was.
        If ((mnSelectedSys >= 1) And (Systems.TotalSystemsGood > 0)) Then
            nSysIndex = 0
            nSysIndex = Systems.FindSystemForItem(mnSelectedSys)

            mbShowPreview = True
            If (mchildFrmPreviewPDF Is Nothing) Then mchildFrmPreviewPDF = New frmPDFPreview
            sPartsList = Systems.GetSysDataLensPartNos(nSysIndex)
            sLensName = Systems.GetSysDataLensName(nSysIndex)
            nLensFamily = Systems.GetSysDataLensFamily(nSysIndex)
            mchildFrmPreviewPDF.Display(sPartsList, sPartsList, sLensName, nLensFamily, Me)
        End If
    End Sub

    ''' <summary>
    ''' Closes the preview and drops the reference, so the next display creates a new form. Does
    ''' nothing if none exists.
    ''' </summary>
    Private Sub CurrSysPDFPreviewClear()
        If (mchildFrmPreviewPDF IsNot Nothing) Then
            mchildFrmPreviewPDF.Close()
            mchildFrmPreviewPDF = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Does nothing unless the preview is shown. With no selected item or no good systems it shows
    ''' an empty preview with PDF_UNKNOWN_FAMILY_NEG_1 instead of closing it. It relies on
    ''' mchildFrmPreviewPDF being set whenever mbShowPreview is True, which the display, clear and
    ''' close paths here keep true.
    ''' </summary>
    Private Sub CurrSysPDFPreviewRefresh()
        Dim nSysIndex As Long
        Dim sPartsList As String
        Dim sLensName As String
        Dim nLensFamily As Short

        If (mbShowPreview) Then
            If ((mnSelectedSys >= 1) And (Systems.TotalSystemsGood > 0)) Then
                nSysIndex = Systems.FindSystemForItem(mnSelectedSys)

                sPartsList = Systems.GetSysDataLensPartNos(nSysIndex)
                sLensName = Systems.GetSysDataLensName(nSysIndex)
                nLensFamily = Systems.GetSysDataLensFamily(nSysIndex)

                mchildFrmPreviewPDF.Display(sPartsList, sPartsList, sLensName, nLensFamily, Me)
            Else
                mchildFrmPreviewPDF.Display("", "", "", PDF_UNKNOWN_FAMILY_NEG_1, Me)
            End If
        End If
    End Sub

    Public Sub PreviewClosed()
        ' Unchecking raises chkPDFPreview_CheckedChanged unless the state machine is in
        ' STATE_CHANGING. That handler runs CurrSysPDFPreviewClear while mchildFrmPreviewPDF is still
        ' set, so the reference is only cleared afterwards.
        chkPDFPreview.Checked = False
        mbShowPreview = False
        mchildFrmPreviewPDF = Nothing
    End Sub

    Private Sub tlbTools_ItemClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles tlbTools.ItemClicked

    End Sub

    Private Sub tlbTools_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles tlbTools.MouseDown
    End Sub

    ''' <summary>
    ''' F2 is suppressed on both key down and key up so it never reaches the focused control. Only
    ''' key up calls DemoModeChange, so each press advances one demo step.
    ''' </summary>
    Private Sub DemoModeKeyUpHandler(ByVal o As Object, ByVal e As KeyEventArgs)
        If (e.KeyCode = Keys.F2) Then
            e.SuppressKeyPress = True
            DemoModeChange()
        End If
    End Sub
    Private Sub DemoModeKeyDownHandler(ByVal o As Object, ByVal e As KeyEventArgs)
        If (e.KeyCode = Keys.F2) Then
            e.SuppressKeyPress = True
        End If
    End Sub

    ''' <summary>
    ''' Toolbar items hidden by demo mode. Only items that were visible when hidden are recorded, so
    ''' returning to step 0 shows just those again.
    ''' </summary>
    Private mtDemoHiddenItems As New List(Of ToolStripItem)

    ''' <summary>
    ''' Moves to the next of five demo steps and applies it. Every enable flag starts True and each
    ''' step switches some off.
    ''' </summary>
    Private Sub DemoModeChange()
        Dim bEnableSetup As Boolean = True
        Dim bEnableRes As Boolean = True
        Dim bEnableDrgs As Boolean = True
        Dim bEnableTlb As Boolean = True
        Dim tsi As ToolStripItem
        Dim dgvCS As DataGridViewCellStyle
        Dim dgvCSalt As DataGridViewCellStyle
        Dim c1 As Color = Color.FromArgb(&HFFFFFFEB)
        Dim c2 As Color = Color.FromArgb(&HFFF5F5F5)
        Dim cRow As Color = Color.White
        Dim cRowAlt As Color = c1
        Dim f0 As Color = Color.Black

        ' Increments and wraps: from 4 it goes to 5 and then Mod 5 gives 0, so the steps run 0, 1,
        ' 2, 3, 4, 0 and so on.
        mnVideoState = mnVideoState + 1
        mnVideoState = mnVideoState Mod 5
        Select Case (mnVideoState)
            Case 0 'COMPLETE - e.g. for instructions
                tabSetupNET.DeselectTab(1)
                tabDrgsNet.DeselectTab(1) 'PARTS list
                tabDrgsNet.DeselectTab(2) '3D VIEW
            Case 1 'HIDE RIGHT SIDE 2/4
                bEnableRes = False
                bEnableDrgs = False
                bEnableTlb = False
                tabSetupNET.DeselectTab(1)
            Case 2 'HIGHLIGHT/IDENTIFY SPECS
                bEnableSetup = False
                bEnableDrgs = False
                bEnableTlb = False
            Case 3 'HIGHLIGHT/IDENTIFY RESULTS
                tabSetupNET.DeselectTab(0)
                bEnableDrgs = False
                bEnableTlb = False
            Case 4 'SHOW FULL GUI
                bEnableSetup = False
                ' Step 4 greys the results text and gives both row styles the same plain
                ' background, so alternate rows are no longer told apart.
                f0 = Color.FromArgb(200, 150, 150, 150)
                cRow = c2
                cRowAlt = c2
                bEnableTlb = False
        End Select

        tabSetupNET.Enabled = bEnableSetup
        ' The demo logo is moved onto the main logo's position and shown in its place whenever
        ' setup is disabled.
        picLogoMainDemo.Location = picLogoMain.Location
        picLogoMain.Visible = bEnableSetup
        picLogoMainDemo.Visible = Not bEnableSetup
        grdResNET.Visible = bEnableRes
        tabDrgsNet.Visible = bEnableDrgs

        ' Every toolbar item is enabled or disabled. The update and open buttons and the logo
        ' label keep their visibility.
        For Each tsi In tlbTools.Items
            tsi.Enabled = bEnableTlb
            If (tsi IsNot tlbbuUpdate) And (tsi IsNot tlbLblLogo) And (tsi IsNot tlbbuOpen) Then
                ' Only the items shown before the demo started are hidden, and shown again in step 0.
                If Not bEnableTlb And tsi.Available Then mtDemoHiddenItems.Add(tsi)
                If mtDemoHiddenItems.Contains(tsi) Then tsi.Visible = bEnableTlb
            End If
        Next tsi
        ' Cleared only after a toolbar-on step has made the recorded items visible again.
        If bEnableTlb Then mtDemoHiddenItems.Clear()

        ' New style objects are assigned on each call, so the styles from the previous step are
        ' replaced, not edited.
        dgvCS = New DataGridViewCellStyle
        dgvCSalt = New DataGridViewCellStyle

        With grdResNET
            .ForeColor = f0
            dgvCS.BackColor = cRow
            .RowsDefaultCellStyle = dgvCS
            dgvCSalt.BackColor = cRowAlt
            .AlternatingRowsDefaultCellStyle = dgvCSalt
        End With

        ' The form is set back to a fixed size on every demo step.
        Me.Width = 1038
        Me.Height = 824

    End Sub

    ''' <summary>
    ''' Left empty: clicking the button itself does nothing, and its menu items are handled by
    ''' DropDownItemClicked.
    ''' </summary>
    Private Sub tlbdropbuSetupStandard_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tlbdropbuSetupStandard.Click
    End Sub

    Private Sub txtSpecImgSizeCustWidth_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtSpecImgSizeCustWidth.TextChanged

    End Sub

    Private Sub picVignetTest_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picVignetTest.Click

    End Sub

    Private Sub picSchematic_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picSchematic.Click

    End Sub

    Private Sub chkSpecImgSizeLineSensor_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkSpecImgSizeLineSensor.CheckedChanged

    End Sub

    Private Sub grdResNET_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grdResNET.CellContentClick

    End Sub
End Class
