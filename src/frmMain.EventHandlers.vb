' Event handlers of the main form link its controls to the requirement specs, the results grid and
' the toolbar commands. Several handlers follow one pattern. They leave if SMGet reports
' STATE_CHANGING, set that state and save an undo copy with Undo.BackupReqs. Then they apply the
' new value, refresh dependent controls, call UpdateResults and return to STATE_GROUND, so control
' changes made along the way do not re-enter the handlers. Load reads saved settings, fills and
' syncs the controls and sets toolbar visibility, and FormClosing writes those settings back.
' Resize places the spec tabs on the left with the results grid above the drawings tab to their
' right, while grid clicks store a list item number in mnSelectedSys that the scroll bar and
' configurator handlers later map to a collection index.
Option Strict Off
Option Explicit On

Imports System.Convert
Imports System.IO
Imports System.Security.Permissions
Imports Microsoft.VisualBasic.Compatibility

Partial Friend Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Requirements Control Events"

    'Event change - Object Size Dimension
    Private Sub cmbSpecObjSizeDim_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbSpecObjSizeDim.SelectedIndexChanged

        ' Filling or syncing the combo from code raises this event again; the state check makes
        ' those programmatic changes return at once, so only user selections record undo and
        ' recalculate.
        If SMGet() = STATE_CHANGING Then Exit Sub
        SMSet(STATE_CHANGING)
        ' The undo copy is taken before the spec changes, tagged with the requirement that is
        ' about to change, so Undo can restore the previous value.
        Undo.BackupReqs(enReqType.RQ_SpecObjSizeDim)

        With cmbSpecObjSizeDim
            ' The combo holds an item-data value for each entry, and that value is stored, not the
            ' visible position, so the list order can differ from the stored code.
            ReqsSetSpecObjSizeDim(VB6.GetItemData(cmbSpecObjSizeDim, .SelectedIndex))
        End With

        'The img size dim will also change
        ReqsSetSpecImgSizeDimRefresh()

        ' Results are recalculated only after the image size dimension has been refreshed too, so
        ' the grid reflects both changed specs.
        UpdateResults()
        ' Returning to STATE_GROUND re-enables the spec handlers; any change event raised before
        ' this line was ignored.
        SMSet(STATE_GROUND)

    End Sub

    'Event change - Object Type
    Private Sub cmbSpecObjType_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbSpecObjType.SelectedIndexChanged

        If SMGet() = STATE_CHANGING Then Exit Sub
        SMSet(STATE_CHANGING)
        Undo.BackupReqs(enReqType.RQ_SpecObjType)

        With cmbSpecObjType
            ReqsSetSpecObjType(VB6.GetItemData(cmbSpecObjType, .SelectedIndex))
        End With

        ' The slider backup is taken after the new object type is stored, so later slider changes
        ' start from the new spec.
        SliderBkup(enReqType.RQ_SpecObjType)

        ' The object size value box is refreshed for the new type before results are recalculated.
        ShowSpecObjSizeVal()

        UpdateResults()
        SMSet(STATE_GROUND)

    End Sub

#End Region

#Region "Showing Hidden Controls"

#End Region

#Region "Menu Event Handlers"

    ''' <summary>
    ''' Forwards to the lblDataOne click handler with a fresh EventArgs, so this menu command does
    ''' whatever that handler does.
    ''' </summary>
    Private Sub comCostsShow_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)

        lblDataOne_Click(lblDataOne, New System.EventArgs())

    End Sub

    Private Sub comDefault_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)

        ' The state is set without testing it first, so this reset runs even while another change
        ' is in progress. The state also blocks handlers fired by SyncLists and SyncCtrls below.
        SMSet(STATE_CHANGING)
        Undo.BackupReqs(enReqType.RQ_ActDefault)

        ' Order matters: the specs are reset first, then list contents, then control values, and
        ' only then are results recalculated from the restored specs.
        ReqsDefault()
        SyncLists()
        SyncCtrls()
        UpdateResults()

        SMSet(STATE_GROUND)

    End Sub

    Private Sub comEmail_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)

        ' A new mailer object is created on each click and used for this one call.
        Dim eMailer As New CEMail

        eMailer.OpenEmail("sales@vendor.example")

    End Sub

#End Region

#Region "Form Event Handlers"

    Private Sub frmMain_Click(sender As System.Object, e As System.EventArgs) Handles Me.Click

    End Sub

    Private Sub frmMain_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown


    End Sub

    ''' <summary>
    ''' Startup runs in a fixed order: settings are read, controls are filled and synced under
    ''' STATE_CHANGING, results are computed, toolbar items are shown by customer rights, and the
    ''' state returns to ground.
    ''' </summary>
    Private Sub frmMain_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        Dim sCmdLineFilename As String = ""

        ' While this flag is set, frmMain_Resize also moves the camera rows up when no cameras
        ' exist; it is cleared near the end of Load.
        mbDuringLoad = True

        ' KeyPreview lets the form see key presses before the focused control, which the demo mode
        ' key handlers added next depend on.
        Me.KeyPreview = True
        AddHandler Me.KeyDown, AddressOf DemoModeKeyDownHandler
        AddHandler Me.KeyUp, AddressOf DemoModeKeyUpHandler

        ' Old_Main receives the filename variable; a caption with the file title is shown later
        ' only if the variable is non-empty after this call.
        Old_Main(sCmdLineFilename)

        Dim theApp As New CSApplication
        ' The first undo entry is recorded after Old_Main and before any user change, so undo has
        ' a starting point.
        Undo.BackupReqs(enReqType.RQ_ProgStart)
        theApp.FormPosnGet(Me)

        INIShowHideRead(mbShowColType)
        INIUIChoicesRead(mbShowCostGrd)
        ' The cost grid and the summary checkbox are switched on together when cost display is
        ' enabled in the saved choices.
        If ShowGridCosts() Then
            grdCostsNET.Visible = True
            chkSummaryShow.CheckState = System.Windows.Forms.CheckState.Checked
        End If

        ' Part numbers and customisation data are read before FillLists and the camera combo sync
        ' below, which use them.
        INIPartNosUSARead()
        CustomisationDataRead()
        CustomisationPartNosRead()
        mcFileMenu.GetFilesFromINI()
        ' The recent-file list read from the INI file is turned into items under the Open split
        ' button.
        mcFileMenu.MenuSetup(tlbsplOpen)

        Me.Text = theApp.FormCaption
        ' State is set to changing before controls are filled, so every change event raised by
        ' FillLists and the Sync calls returns without recording undo.
        SMSet(STATE_CHANGING)
        SetupNoCAWarning()
        FillLists()
        SystemDisplayHeaders(grdResNET)
        SyncCtrls()
        SyncMenus()
        SyncSpecCongToolTip()
        SyncComboCamera(cmbCameraType, GetCD_PartNos())
        SyncWarnings()
        Me.lblResOptMagScale.Text = MagnificationTextWarnAll()
        ' The slider copy is taken after all controls are synced to the loaded specs.
        SliderBkup(enReqType.RQ_ProgStart)      'Make a copy of the requirements specs, incase the user changes a slider

        CostGridSetup(grdCostsNET)

        ' Setting SelectedIndex to 0 picks the first solid-model choice; the state is still
        ' changing, so handlers that test it skip work.
        cmbSummarySolidModel.SelectedIndex = 0

        'SUMMARY FORM: 12/12/08
        LoadCustLogo(Me.picLogoMain, Me.picLogoPrint, Me.ToolTip1)
        Me.picLogoMain.Cursor = Cursors.Hand

        ' Results are computed once, after every list and control holds its loaded value.
        UpdateResults()

        Me.tlsSep3Standard.Visible = True
        Me.tlbdropbuSetupStandard.Visible = True
        Me.toolStripMenuStandardBasic.Visible = HiddenSystemBasicShow()

        ' Each lens-family button and its separator get the same visibility from
        ' CustCanUseLensFamily, so hidden buttons leave no stray separator.
        Me.tlbdropbuSystemMagX.Visible = CustCanUseLensFamily(CyneTiaLensType.enLT_MagX)
        Me.tlsSep5.Visible = CustCanUseLensFamily(CyneTiaLensType.enLT_MagX)
        Me.tlbdropbuSystemMivanex.Visible = CustCanUseLensFamily(CyneTiaLensType.enLT_Mivanex)
        Me.tlsSep6.Visible = CustCanUseLensFamily(CyneTiaLensType.enLT_Mivanex)

        'VERSION 4.1: 23/5/11
        With mcCMD
            ' The form's file and folder dialogs are handed to mcCMD, which uses them for later
            ' open, save and folder choices.
            .SetDialogFileSave(dlgFileSave)
            .SetDialogFileOpen(dlgFileOpen)
            .SetDialogFolder(folderBrowserDialog)
        End With

        If sCmdLineFilename <> "" Then ShowFileTitle(sCmdLineFilename)

        ' Clearing the flag before returning to ground ends the load-only layout shift in Resize.
        mbDuringLoad = False
        SMSet(STATE_GROUND)

        ' The form is made topmost and tmrOnTop is started only after loading has finished.
        Me.TopMost = True
        Me.tmrOnTop.Enabled = True

    End Sub

    Private Sub frmMain_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Me.MouseDown

        ' Integer division maps MouseButtons.Left (&H100000) to 1 and Right (&H200000) to 2.
        ' Modifier keys divided by &H10000 give Shift 1, Control 2 and Alt 4, and the position is
        ' converted from pixels to twips.
        Dim Button As Short = CShort(eventArgs.Button \ &H100000)
        Dim Shift As Short = CShort(System.Windows.Forms.Control.ModifierKeys \ &H10000)
        Dim X As Single = CSng(VB6.PixelsToTwipsX(eventArgs.X))
        Dim Y As Single = CSng(VB6.PixelsToTwipsY(eventArgs.Y))

    End Sub

    Private Sub frmMain_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        ' Cancel is read from the event and written back unchanged at the end, so this handler
        ' never blocks closing.
        Dim Cancel As Boolean = eventArgs.Cancel
        Dim UnloadMode As System.Windows.Forms.CloseReason = eventArgs.CloseReason

        Dim theApp As New CSApplication

        ' Settings are saved only when the user closes the form or Application.Exit is called;
        ' other close reasons skip to the Cancel assignment.
        Select Case UnloadMode
            Case System.Windows.Forms.CloseReason.UserClosing, System.Windows.Forms.CloseReason.ApplicationExitCall

                ' Specs, column visibility, US part numbers, the selected tabs, the cost grid
                ' choice and the form position are saved in turn before End stops the program.
                INIReqsSave()
                INIShowHideSave(mbShowColType)
                INIPartNosUSASave()
                INIUIChoicesSave(Me.tabSetupNET.SelectedIndex, Me.tabDrgsNet.SelectedIndex, mbShowCostGrd)
                theApp.FormPosnSave(Me, True, Me.tabSetupNET.SelectedIndex)

                'Save the specs in INI file

                End

        End Select

        eventArgs.Cancel = Cancel

    End Sub

#End Region

#Region "Resizing"

    ''' <summary>
    ''' Layout is recomputed from the client area on every resize. The spec tab sits 10 pixels from
    ''' the edges on the left, and the results grid and drawings tab share the width to its right,
    ''' with the drawings tab bottom-aligned to the spec tab.
    ''' </summary>
    Private Sub frmMain_Resize(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Resize

        'Exit immediately if no action needed
        If Me.WindowState = System.Windows.Forms.FormWindowState.Minimized Then Exit Sub

        Dim tabFrame As New System.Windows.Forms.TabPage
        Dim TopWindow As Integer
        Dim TopTab As Integer
        Dim HeightTab As Integer
        Dim LeftTab As Integer
        Dim WidthTab As Integer
        Dim HeightConsole As Integer
        Dim LeftConsole As Integer
        Dim WidthConsole As Integer
        Dim WidthTabStops As Integer
        Dim WidthGridCosts As Integer
        Dim WidthTabDrgs As Integer
        Dim HeightTabDrgs As Integer

        ' All vertical placement starts below the toolbar.
        TopWindow = tlbTools.Height

        'TAB SYSTEM SELECTION
        With Me.tabSetupNET
            .Top = TopWindow + 10
            .Left = 10
            ' A 10-pixel gap is left above and below: a client height of 700 with a 40-pixel
            ' toolbar puts the tab at 50 with height 640, ending at 690.
            HeightTab = (Me.ClientRectangle.Height - TopWindow - 20)

            .Height = HeightTab
            ' The spec tab keeps its designed width; everything to its right is placed from this
            ' width.
            WidthTabStops = .Width
        End With

        'Change the Y of the controls if no camera selection required:
        If mbDuringLoad And TotalCameras() = 0 Then
            Me.comCameraData.Visible = False : Me.cmbCameraType.Visible = False
            Me._lblSpec_2.Top = Me._lblSpec_2.Top - 28 'Camera
            Me.cmbSpecImgSize.Top = Me.cmbSpecImgSize.Top - 28 'Camera
            Me.fraSpecImgSizeCustom.Top = Me.fraSpecImgSizeCustom.Top - 28 'Camera
            Me._lblSpec_4.Top = Me._lblSpec_4.Top - 28 'Camera
            Me.lstLINOCameraAdapter.Top = Me.lstLINOCameraAdapter.Top - 28 'Adaptaer
            Me.fraLINOCameraBodyCust.Top = Me.fraLINOCameraBodyCust.Top - 28 'Adaptaer
        End If
        ' Mono draws the camera combo and the custom width box taller: "..." and the line-sensor check go below them.
        Me.comCameraData.Top = Me.cmbCameraType.Bottom : Me.chkSpecImgSizeLineSensor.Top = Me.txtSpecImgSizeCustWidth.Bottom

        'Logo picture:
        With Me.picLogoMain
            'Disable on minimise and for small screens
            If (Me.WindowState = System.Windows.Forms.FormWindowState.Maximized) Then
                ' The logo is handled only for a maximized form; it is hidden when the height is
                ' below MinimumSize, and tlbLblLogo always shows when the logo does not.
                If Me.Height > 0 Then
                    If Me.Height < Me.MinimumSize.Height Then
                        Me.picLogoMain.Visible = False
                    Else
                        Me.picLogoMain.Visible = True
                    End If
                    Me.tlbLblLogo.Visible = Not Me.picLogoMain.Visible
                End If
            End If
        End With

        'LOGO FOR PRINT:
        With Me.picPartsDrgPrint
            ' The print logo box gets a fixed 825 by 275 size at the origin, independent of the
            ' window size.
            .Top = 0
            .Left = 0
            .Height = 275
            .Width = 825
        End With

        'CONSOLE
        With Me

            Dim rect As System.Drawing.Rectangle = Me.ClientRectangle

            ' Three 10-pixel gaps are taken off: a 1200-wide client with a 400-wide spec tab
            ' leaves 770 for the console, starting at 10 + 400 + 10 = 420.
            WidthConsole = rect.Width - 10 - Me.tabSetupNET.Width - 10 - 10
            LeftConsole = Me.tabSetupNET.Left + WidthTabStops + 10

        End With

        With Me.grdResNET
            .Top = TopWindow + 10
            WidthTabDrgs = WidthConsole
            ' The grid fills the height above the drawings tab with a 10-pixel gap: with HeightTab
            ' 640 and a 300-high drawings tab, the grid is 330 high, from 50 to 380.
            HeightTabDrgs = HeightTab - Me.tabDrgsNet.Height - 10
            .Width = WidthTabDrgs
            .Height = HeightTabDrgs
            .Left = 10 + WidthTabStops + 10
        End With

        With Me.pctMIDABEX_CBDMsg
            .Top = grdResNET.Top + 20 + 2
            ' Centered horizontally over the grid; the divisions give fractional values that are
            ' rounded when assigned to Left.
            .Left = grdResNET.Left + (WidthTabDrgs / 2) - (.Width / 2)
        End With

        'NO GOOD RESULTS MESSAGE
        With Me.lblNoGoodResults
            ' The message is inset 50 pixels on each side of the grid width and sits 100 pixels
            ' below the grid top.
            .Width = WidthTabDrgs - 100
            .Left = 10 + WidthTabStops + 10 + 50
            .Height = 175
            .Top = TopWindow + 10 + 100

            With Me.butSendEmail
                ' Re-parenting puts the button inside the label, so its Top and Left are relative
                ' to the label: 10 pixels above its bottom edge and centered.
                .Parent = Me.lblNoGoodResults
                .Top = Me.lblNoGoodResults.Height - .Height - 10
                .Left = (Me.lblNoGoodResults.Width / 2) - (.Width / 2)
            End With

        End With

        'TAB - SCHEMATIC, PARTS DRG, NOTES
        'Gross dimensions:

        TopTab = 5

        With Me.tabDrgsNet
            ' Bottom-aligned with the spec tab: with TopWindow 40, HeightTab 640 and height 300,
            ' Top is 50 + 640 - 300 = 390.
            .Top = TopWindow + 10 + HeightTab - .Height
            .Left = 10 + WidthTabStops + 10
            .Width = WidthTabDrgs
            ' Inner sizes come from the currently selected page, so the drawings, notes and cost
            ' controls all share that page's dimensions.
            tabFrame = .TabPages(.SelectedIndex)
        End With

        With tabFrame
            ' HeightTab is reused here for the inner page height less 10, so values computed above
            ' no longer apply: a 274 by 760 page gives 264 by 750.
            HeightTab = (.Height - 10)
            LeftTab = 5
            WidthTab = (.Width - 10)
        End With

        With Me.picSchematic
            .Left = LeftTab
            .Top = TopTab
            .Height = HeightTab
            .Width = WidthTab
        End With

        With Me.fraNotes
            .Left = LeftTab
            .Top = TopTab
            .Height = HeightTab
            .Width = WidthTab
        End With

        'Notes:
        With Me.txtProjNotes
            ' The notes box reaches the right and bottom edges of the notes frame from its own
            ' designed Left and Top.
            .Width = WidthTab - .Left
            .Height = HeightTab - .Top
        End With

        'Costs widths
        If ShowGridCosts() Then WidthGridCosts = GridCostWidthTotal() + 5 Else WidthGridCosts = 0

        With Me.picPartsDrg
            .Left = LeftTab
            .Width = (WidthTab - WidthGridCosts)
            .Top = TopTab
            ' HeightTab shrinks by 41 to leave room under the drawing: 264 becomes 223, and
            ' fraDataOne is placed at 5 + 223 = 228.
            HeightTab = HeightTab - 36 - 5
            .Height = HeightTab
        End With

        With Me.grdCostsNET
            .Width = (GridCostWidthTotal())
            ' With WidthTab 750 and a 200-wide cost total, WidthGridCosts is 205, the drawing is
            ' 545 wide, and the grid starts at 5 + 750 - 205 + 5 = 555, ending at 755 on the
            ' page's inner right edge.
            .Left = LeftTab + WidthTab - WidthGridCosts + 5
            .Top = TopTab
            .Height = HeightTab
            .Visible = ShowGridCosts()
        End With

        With Me.hscrPartsDrg
            .Left = LeftTab
            ' The scroll bar lies along the bottom of the parts drawing, overlapping its lowest
            ' strip, and matches its width.
            .Top = TopTab + HeightTab - .Height
            .Width = (WidthTab - WidthGridCosts)
        End With

        With Me.fraDataOne
            ' The data strip sits directly under the shortened drawing area, and the label inside
            ' it fills the strip from its origin.
            .Top = TopTab + HeightTab
            .Width = WidthTab
            .Left = LeftTab
            .Height = 45
        End With

        With Me.lblDataOne
            .Top = 0
            .Width = WidthTab
            .Left = 0
            .Height = 45
        End With

        Me.butEmailRFQ.Left = WidthTab - Me.butEmailRFQ.Width
        ' The PDF preview checkbox keeps the same right margin as chkSummaryShow's left offset.
        Me.chkPDFPreview.Left = WidthTab - Me.chkPDFPreview.Width - chkSummaryShow.Location.X

    End Sub

    Private Sub frmMain_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

    End Sub

#End Region

#Region "Results Grid Events"

    ''' <summary>
    ''' CellEnter fires both for user clicks and for rows made current from code; it is ignored
    ''' while the grid is being filled.
    ''' </summary>
    Private Sub grdResNET_SelectALens(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grdResNET.CellEnter
        If mbDuringGridFill Then Exit Sub

        'New system selected- display info for this:
        If e.RowIndex > -1 Then

            'Get the selected system index
            mnSelectedSys = e.RowIndex - EXTR_ROWS + 1

            With grdResNET

                Dim lSelectedSysIndex As Integer

                If mnSelectedSys > 0 Then 'DISPLAY INFO FOR THIS SYSTEM:
                    'Need true index for any collection:
                    lSelectedSysIndex = Systems.FindSystemForItem(mnSelectedSys)
                    ' The full and short codes of the selected system are stored in form fields
                    ' for use after this handler returns.
                    mszSelectedSysCode = Systems.GetSystemCode(lSelectedSysIndex)
                    mszSelectedSysCodeShort = Systems.GetSystemCodeShort(lSelectedSysIndex)
                End If

            End With

            'Just display system info:
            SystemDisplay(False)
        End If

    End Sub

    ''' <summary>
    ''' Same mapping as CellEnter but without the grid-fill guard, so a row header click always
    ''' updates the selection.
    ''' </summary>
    Private Sub grdResNET_RowHeaderMouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles grdResNET.RowHeaderMouseClick
        'New system selected- display info for this:
        If e.RowIndex > -1 Then

            'Get the selected system index
            mnSelectedSys = e.RowIndex - EXTR_ROWS + 1

            With grdResNET

                Dim lSelectedSysIndex As Integer

                If mnSelectedSys > 0 Then 'DISPLAY INFO FOR THIS SYSTEM:
                    'Need true index for any collection:
                    lSelectedSysIndex = Systems.FindSystemForItem(mnSelectedSys)
                    mszSelectedSysCode = Systems.GetSystemCode(lSelectedSysIndex)
                    mszSelectedSysCodeShort = Systems.GetSystemCodeShort(lSelectedSysIndex)
                End If

            End With

            'Just display system info:
            SystemDisplay(False)
        End If

    End Sub

    Private Sub grdResNET_CellMouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles grdResNET.CellMouseClick

        ' Only right clicks on data rows are handled; header row clicks have RowIndex below zero.
        If e.Button <> Windows.Forms.MouseButtons.Right Then Exit Sub
        If e.RowIndex < 0 Then Exit Sub

        ' The row is mapped to a list item number the same way as in the selection handlers, so it
        ' can be compared with mnSelectedSys.
        Dim nRow As Integer = e.RowIndex - EXTR_ROWS + 1
        ' The configurator opens only when the right-clicked row is already the selected system.
        ' Lens families other than MagX and Mivanex are ignored.
        If mnSelectedSys = nRow Then

            'Get the selected system index
            Dim lSelectedSysIndex As Integer = FindSystemForItem(nRow)

            ' The lens family of the selected system decides which configurator opens.
            Select Case GetSysDataLensFamily(lSelectedSysIndex)
                Case CyneTiaLensType.enLT_MagX
                    MagX_Configure()

                Case CyneTiaLensType.enLT_Mivanex
                    Mivanex_Configure()

            End Select
        End If

    End Sub

    Private Sub grdResNET_MouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles grdResNET.MouseClick
        ' Mono raises no RowHeaderMouseClick and keeps the current cell: a row-header hit makes that row current (CellEnter).
        With grdResNET.HitTest(e.X, e.Y)
            ' The column index is enSR_LensName less one; making that cell current raises
            ' CellEnter, which runs grdResNET_SelectALens for the row.
            If .Type = System.Windows.Forms.DataGridViewHitTestType.RowHeader Then grdResNET.CurrentCell = grdResNET.Item(SysResCols.enSR_LensName - 1, .RowIndex)
        End With
    End Sub

#End Region

#Region "Part Drg Scroll Bar"

    ''' <summary>
    ''' Redraws the parts drawing for the selected system at the scroll bar's position; with no good
    ''' systems there is nothing to draw and it returns.
    ''' </summary>
    Private Sub hscrPartsDrg_Change_Renamed(ByVal newScrollValue As Integer)
        Dim lSysIndex As Integer

        With grdResNET
            If Systems.TotalSystemsGood > 0 Then
                lSysIndex = Systems.FindSystemForItem(mnSelectedSys)
            Else
                Exit Sub
            End If

        End With

        'Moving to a new system: Update Pick-list:
        SystemSelSysDraw2008(lSysIndex, Me.picPartsDrg, Me.hscrPartsDrg.Value, Me.hscrPartsDrg.Height)

    End Sub

    Private Sub hscrPartsDrg_Scroll_Renamed(ByVal newScrollValue As Integer)
        Dim lSysIndex As Integer

        With grdResNET
            If Systems.TotalSystemsGood > 0 Then
                lSysIndex = Systems.FindSystemForItem(mnSelectedSys)
            Else
                Exit Sub
            End If

        End With

        'Moving to a new system: Update Pick-list:
        SystemSelSysDraw2008(lSysIndex, Me.picPartsDrg, Me.hscrPartsDrg.Value, Me.hscrPartsDrg.Height)

    End Sub

    ''' <summary>
    ''' Thumb dragging and the end of a scroll go to the two redraw routines; other scroll types are
    ''' ignored here.
    ''' </summary>
    Private Sub hscrPartsDrg_Scroll(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.ScrollEventArgs)
        Dim newScrollValue As Integer = eventArgs.NewValue
        Select Case eventArgs.Type
            Case System.Windows.Forms.ScrollEventType.ThumbTrack
                hscrPartsDrg_Scroll_Renamed(newScrollValue)
            Case System.Windows.Forms.ScrollEventType.EndScroll
                hscrPartsDrg_Change_Renamed(newScrollValue)

        End Select
    End Sub

    ''' <summary>
    ''' Any change of Value, from code or the user, redraws the parts drawing with the same call as
    ''' the scroll routines.
    ''' </summary>
    Private Sub hscrPartsDrg_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles hscrPartsDrg.ValueChanged
        Dim lSysIndex As Integer

        With grdResNET
            If Systems.TotalSystemsGood > 0 Then
                lSysIndex = Systems.FindSystemForItem(mnSelectedSys)
            Else
                Exit Sub
            End If

        End With

        'Moving to a new system: Update Pick-list:
        SystemSelSysDraw2008(lSysIndex, Me.picPartsDrg, Me.hscrPartsDrg.Value, Me.hscrPartsDrg.Height)

    End Sub

#End Region

    Private Sub lblDataOne_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lblDataOne.Click
        'OBSOLETE: Ignore clicks, now the treeview is in place
    End Sub

#Region "MIDABEX Sheet"

    ''' <summary>
    ''' Changing the camera adapter follows the guarded pattern, adding a reset of the custom body
    ''' length for most adapters.
    ''' </summary>
    Private Sub lstLINOCameraAdapter_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lstLINOCameraAdapter.SelectedIndexChanged

        If SMGet() = STATE_CHANGING Then Exit Sub
        SMSet(STATE_CHANGING)
        'UNDO:
        Undo.BackupReqs(enReqType.RQ_LINOCameraAdapter)

        'Bond camera/adapter costs do not update until they leave this cost:
        Dim lDisplayOrderIndex As Integer = CInt(Me.lstLINOCameraAdapter.SelectedIndex)
        ' The list position is converted to an adapter index, so the list order can differ from
        ' the adapter numbering.
        Dim lAdaptIndex As Integer = CADisplayOrderToAdapter(lDisplayOrderIndex)
        ReqsSetLINOCameraAdapter(lAdaptIndex)

        ' Adapters 0 and 1 keep the custom camera body length; any other adapter sets it to 0.0
        ' before the custom body fields are shown or hidden.
        Select Case ReqsGetLINOCameraAdapter()
            Case 0, 1
                'No action required

            Case Else
                'Need to zero the value
                SetCameraBodyCustLenVal(0.0#)

        End Select

        'Now the custom body fields shown/hidden:
        SyncCtrlsForCustCameraBody()

        'UPDATE the sheet:
        UpdateResults()
        ' Returning to ground happens after results are recalculated, so control updates made by
        ' UpdateResults do not trigger the spec handlers.
        SMSet(STATE_GROUND)

    End Sub

#End Region

    ''' <summary>
    ''' Both the main logo picture and the toolbar logo label use this handler, since only one of
    ''' them is visible at a time.
    ''' </summary>
    Private Sub Logo_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles picLogoMain.Click, tlbLblLogo.Click
        UrlMidabexMV()

    End Sub

    Private Sub AfocalLimitsSetup()
        ' The dialog is shown first with the theoretical magnification and FWD results; if it
        ' returns False nothing changes and no undo entry is made.
        If Not frmAfocalLimits.Display(getResTheoryMag(), getResTheoryFWD()) Then Exit Sub

        If SMGet() = STATE_CHANGING Then Exit Sub

        SMSet(STATE_CHANGING)
        ' Undo is tagged with the Mivanex solution-count requirement before the temporary limit
        ' values are applied.
        Undo.BackupReqs(enReqType.RQ_ResOptNosSolnsMivanex)

        'Ask form if OK to apply new specs:
        PlotMagFWDAfocal.LimValuesTempApply()

        SyncWarnings()

        UpdateResults()
        SMSet(STATE_GROUND)

    End Sub

    Private Sub MagX_Setup()

        Dim frmMagX As New frmMagXSetup
        Dim xNew As Integer
        Dim yNew As Integer
        Dim sMsg As String
        Dim sMsgDisplay As String

        ' The dialog fills xNew and yNew; cancelling leaves the specs untouched.
        If Not frmMagX.Display(xNew, yNew) Then Exit Sub
        frmMagX = Nothing

        sMsg = ""
        sMsgDisplay = ""

        ' CheckChangeSensorDims gets the new dimensions and two message strings; if it returns
        ' False the setup stops before any undo entry or spec change.
        If Not CheckChangeSensorDims(xNew, yNew, sMsg, sMsgDisplay) Then
            Exit Sub
        End If

        If SMGet() = STATE_CHANGING Then Exit Sub

        SMSet(STATE_CHANGING)
        Undo.BackupReqs(enReqType.RQ_SpecUseSysMagX)

        ' All spec changes for the chosen sensor size are made in one call inside the changing
        ' state, then lists, controls and warnings are resynced.
        SetSpecsForMagX(xNew, yNew)

        SyncLists()
        SyncCtrls()
        SyncWarnings()

        ' The slider backup is tagged as after a file read, as the specs were replaced as a whole.
        SliderBkup(enReqType.RQ_ActFileRead)

        UpdateResults()
        SMSet(STATE_GROUND)

    End Sub

    ''' <summary>
    ''' Opens the configurator only when good systems exist and the selected one is a MagX system;
    ''' in every other case the information message is shown.
    ''' </summary>
    Private Sub MagX_Configure()
        Dim lSelectedSys As Long
        Dim bChanged As Boolean

        If Systems.TotalSystemsGood() > 0 Then
            lSelectedSys = Systems.FindSystemForItem(mnSelectedSys)
            If Systems.GetSysDataLensFamily(lSelectedSys) = CyneTiaLensType.enLT_MagX Then
                ' The system display is refreshed, with True, only when the dialog returns True.
                If frmMagXConfiguration.Display(lSelectedSys) Then
                    SystemDisplay(True)
                End If
                Exit Sub
            End If
        End If

        MsgBox("mag.X system configurator only available for mag.X solutions!", MsgBoxStyle.Information)

    End Sub

    Private Sub Mivanex_Setup()

        Dim frmOptm As New frmMivanexSetup
        Dim nSolnIndex As Integer = 0

        If Not frmOptm.Display(nSolnIndex) Then Exit Sub
        frmOptm = Nothing

        ' An undefined camera adapter after the dialog ends the setup without changing specs.
        If SystemMivanex.CameraAdapterGet = SystemMivanex.MIVANEX_SETUP_CAM_ADAPTERS.CA0_UNDEFINED Then
            Exit Sub
        End If

        If SMGet() = STATE_CHANGING Then Exit Sub

        SMSet(STATE_CHANGING)
        Undo.BackupReqs(enReqType.RQ_SpecUseSysMivanex)

        ' The solution index chosen in the dialog decides the new specs.
        SystemMivanex.SetSpecsForMivanex(nSolnIndex)

        SyncLists()
        SyncCtrls()
        SyncWarnings()

        SliderBkup(enReqType.RQ_ActFileRead)

        UpdateResults()
        SMSet(STATE_GROUND)

    End Sub

    ''' <summary>
    ''' As MagX_Configure, but on failure it checks the list for any Mivanex solution to decide
    ''' which advice to give.
    ''' </summary>
    Private Sub Mivanex_Configure()
        Dim lSelectedSys As Long
        Dim sMsg As String
        Dim bSolnFound As Boolean
        Dim bChanged As Boolean
        Dim nSuggestSolnIndex As Integer

        If Systems.TotalSystemsGood() > 0 Then
            lSelectedSys = Systems.FindSystemForItem(mnSelectedSys)
            If Systems.GetSysDataLensFamily(lSelectedSys) = CyneTiaLensType.enLT_Mivanex Then
                bChanged = frmMivanexConfiguration.Display(lSelectedSys)
                If bChanged Then
                    SystemDisplay(True)
                End If
                Exit Sub
            End If
        End If

        'Error- suggest to change the specs in order to ensure an Mivanex soln
        sMsg = "Mivanex system configurator only available for Mivanex solutions!"
        ' If an Mivanex solution already exists in the list, the user is told to pick it. Otherwise
        ' they are offered Mivanex_Setup to change the specs.
        bSolnFound = AnySolutionsMivanex(nSuggestSolnIndex)

        If bSolnFound Then
            sMsg += vbNewLine & vbNewLine & _
                "Select one from the main list and try again"
            MsgBox(sMsg, MsgBoxStyle.Information)
        Else
            sMsg += vbNewLine & vbNewLine & _
                "Do you want to change specs to ensure an Mivanex Solution now?"

            ' Yes runs Mivanex_Setup, which shows its own dialog and only changes specs if that
            ' dialog succeeds.
            If MsgBox(sMsg, MsgBoxStyle.YesNo Or MsgBoxStyle.Information) = MsgBoxResult.Yes Then
                Mivanex_Setup()
            End If
        End If

    End Sub

#Region "Req Text Control Events"

#Region "Custom Camera Body"

    'ç* JAN2014-6: AUTOFOCUS
    Private Sub txtLINOCameraBodyCustVal_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtLINOCameraBodyCustVal.Enter

        ' Entering the box selects its whole text, so typing replaces the value.
        TextSelectAll(Me.txtLINOCameraBodyCustVal)

    End Sub

    Private Sub txtLINOCameraBodyCustVal_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtLINOCameraBodyCustVal.KeyDown
        Dim KeyCode As Short = CShort(eventArgs.KeyCode)
        ' Shift is computed as for the mouse: KeyData divided by &H10000 gives 1, 2 or 4 for
        ' Shift, Control or Alt.
        Dim Shift As Short = CShort(eventArgs.KeyData \ &H10000)

        Select Case KeyCode
            Case System.Windows.Forms.Keys.Enter
                ' Enter commits the value; leaving the box commits it too, so Enter followed by a
                ' focus move commits twice.
                ChangeCameraBodyCustVal()
        End Select

    End Sub

    Private Sub txtLINOCameraBodyCustVal_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtLINOCameraBodyCustVal.Leave

        ChangeCameraBodyCustVal()

    End Sub

#End Region

#Region "Summary Form"

    Private Sub txtProjDesigner_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtProjDesigner.KeyDown
        Dim KeyCode As Short = CShort(eventArgs.KeyCode)

        Select Case KeyCode
            Case System.Windows.Forms.Keys.Enter
                ChangeProjDesigner()
        End Select

    End Sub

    ''' <summary>
    ''' This handler is attached to both LostFocus and Leave, so one focus loss calls
    ''' ChangeProjDesigner twice.
    ''' </summary>
    Private Sub txtProjDesigner_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtProjDesigner.LostFocus, txtProjDesigner.Leave
        ChangeProjDesigner()

    End Sub

    Private Sub txtProjNotes_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtProjNotes.KeyDown
        Dim KeyCode As Short = CShort(eventArgs.KeyCode)

        Select Case KeyCode
            Case System.Windows.Forms.Keys.Enter
                ' Enter commits the notes the same way leaving the box does.
                ChangeProjNotes()
        End Select

    End Sub

    ''' <summary>
    ''' Attached to both LostFocus and Leave, so ChangeProjNotes runs twice when focus moves away.
    ''' </summary>
    Private Sub txtProjNotes_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtProjNotes.LostFocus, txtProjNotes.Leave
        ChangeProjNotes()

    End Sub

#End Region

#Region "Specifications"

    'ç* JAN2014-6: AUTOFOCUS
    'Event change - Spec Congruency Value
    Private Sub txtSpecCongVal_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtSpecCongVal.Enter

        ' Selecting all text on entry lets a typed value replace the old congruency value.
        TextSelectAll(Me.txtSpecCongVal)

    End Sub

    Private Sub txtSpecCongVal_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtSpecCongVal.KeyDown
        Dim KeyCode As Short = CShort(eventArgs.KeyCode)
        Dim Shift As Short = CShort(eventArgs.KeyData \ &H10000)

        Select Case KeyCode
            Case System.Windows.Forms.Keys.Enter
                ' Enter and Leave both route to ChangeSpecCongVal, which does the spec update.
                ChangeSpecCongVal()
        End Select

    End Sub

    Private Sub txtSpecCongVal_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtSpecCongVal.Leave
        ChangeSpecCongVal()

    End Sub

#End Region

#Region "Custom Image Size"

    Private Sub txtSpecImgSizeCustHeight_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtSpecImgSizeCustHeight.Enter

        ' The custom height box follows the same select, commit on Enter and commit on Leave
        ' pattern as the other spec boxes.
        TextSelectAll(Me.txtSpecImgSizeCustHeight)

    End Sub

    Private Sub txtSpecImgSizeCustHeight_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtSpecImgSizeCustHeight.KeyDown
        Dim KeyCode As Short = CShort(eventArgs.KeyCode)
        Dim Shift As Short = CShort(eventArgs.KeyData \ &H10000)

        Select Case KeyCode
            Case System.Windows.Forms.Keys.Enter
                ChangeSpecImgSizeCustHeight()
        End Select

    End Sub

    Private Sub txtSpecImgSizeCustHeight_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtSpecImgSizeCustHeight.Leave
        ' Leaving commits the height even if Enter already did so.
        ChangeSpecImgSizeCustHeight()

    End Sub

    Private Sub txtSpecImgSizeCustWidth_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtSpecImgSizeCustWidth.Enter

        ' The custom width box behaves like the height box above.
        TextSelectAll(Me.txtSpecImgSizeCustWidth)

    End Sub

    Private Sub txtSpecImgSizeCustWidth_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtSpecImgSizeCustWidth.KeyDown
        Dim KeyCode As Short = CShort(eventArgs.KeyCode)
        Dim Shift As Short = CShort(eventArgs.KeyData \ &H10000)

        Select Case KeyCode
            Case System.Windows.Forms.Keys.Enter
                ChangeSpecImgSizeCustWidth()
        End Select

    End Sub

    Private Sub txtSpecImgSizeCustWidth_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtSpecImgSizeCustWidth.Leave
        ' Leaving commits the width even if Enter already did so.
        ChangeSpecImgSizeCustWidth()

    End Sub

#End Region

#Region "Object Size Value"

    'Event change - spec object size value
    Private Sub txtSpecObjSizeVal_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtSpecObjSizeVal.Enter

        ' Selecting all on entry lets a new object size replace the old one.
        TextSelectAll(Me.txtSpecObjSizeVal)

    End Sub

    Private Sub txtSpecObjSizeVal_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtSpecObjSizeVal.KeyDown
        Dim KeyCode As Short = CShort(eventArgs.KeyCode)
        Dim Shift As Short = CShort(eventArgs.KeyData \ &H10000)

        Select Case KeyCode
            Case System.Windows.Forms.Keys.Enter
                ChangeSpecObjSizeVal()
        End Select

    End Sub

    Private Sub txtSpecObjSizeVal_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtSpecObjSizeVal.Leave
        ' Leaving commits the object size even if Enter already did so.
        ChangeSpecObjSizeVal()

    End Sub

#End Region

#Region "C of C custom value"

    'ç* JAN2014-6: AUTOFOCUS
    Private Sub txtSpecCofCCustom_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtSpecCofCCustom.Enter

        ' The custom C of C box follows the same select and commit pattern.
        TextSelectAll(Me.txtSpecCofCCustom)

    End Sub

    Private Sub txtSpecCofCCustom_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtSpecCofCCustom.KeyDown
        Dim KeyCode As Short = CShort(eventArgs.KeyCode)
        Dim Shift As Short = CShort(eventArgs.KeyData \ &H10000)

        Select Case KeyCode
            Case System.Windows.Forms.Keys.Enter
                ChangeSpecCofCCustomVal()
        End Select

    End Sub

    Private Sub txtSpecCofCCustom_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtSpecCofCCustom.Leave

        ' Leaving commits the custom C of C value even if Enter already did so.
        ChangeSpecCofCCustomVal()

    End Sub

#End Region

#End Region

#Region "Tool Strip Handlers "

    Private Sub tlbbuEnd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tlbbuEnd.Click
        ' Close raises FormClosing with UserClosing, so settings are saved before the program
        ' ends.
        Me.Close()
    End Sub

    Private Sub tlbbuPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tlbbuPrint.Click

        Do01Print(True)

    End Sub

    Private Sub tlbbuUndo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tlbbuUndo.Click

        Do02Undo()

    End Sub

    Private Sub tlbbuRecall_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tlbbuRecall.Click

        Do03Recall()

    End Sub

    Private Sub tlbbuNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tlbbuNew.Click

        Do04New()

    End Sub

    Private Sub tlbbuSetupStandard_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tlbbuSetupStandard.Click

        Standard_SetupSingleLens()

    End Sub

    Private Sub tlbsplOpen_ButtonClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tlbsplOpen.ButtonClick

        Do04Open()

    End Sub

    ''' <summary>
    ''' No Handles clause; for a ToolStripItem sender, ToString gives the item text, which
    ''' Do04OpenFromMenu receives.
    ''' </summary>
    Public Sub tlbsplOpen_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim filepath As String = ""

        Do04OpenFromMenu(sender.ToString)

    End Sub

    Private Sub tlbbuOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tlbbuOpen.Click

    End Sub

    Private Sub tlbbuSaveAs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tlbbuSaveAs.Click

        Do05SaveAs()

    End Sub

    Private Sub tlbbuViewPDF_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tlbbuViewPDF.Click

        ' The same state guard as the spec handlers also blocks the preview command while a change
        ' is in progress.
        If SMGet() = STATE_CHANGING Then Exit Sub
        SMSet(STATE_CHANGING)

        ' The first request turns preview on (when it shows one) and ticks chkPDFPreview while the
        ' state is set, so handlers that check the state skip the change.
        If Not mbShowPreview Then
            Me.CurrSysPDFPreviewDisplay()
            Me.chkPDFPreview.Checked = mbShowPreview
        Else
            Me.CurrSysPDFPreviewDisplay()
        End If

        SMSet(STATE_GROUND)

    End Sub

    Private Sub tlbbuViewLenses_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tlbbuViewLenses.Click

        Do07ViewLenses()

    End Sub

    Private Sub tlbbuViewParts_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tlbbuViewParts.Click

        Do07ViewParts()

    End Sub

    Private Sub tlbbuHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tlbbuHelp.Click

        Do08Help()

    End Sub

    Private Sub tlbbuAbout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tlbbuAbout.Click

        Do09About()

    End Sub

    Private Sub tlbbuUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tlbbuUpdate.Click

        ' The newer-version check runs only when this toolbar button is clicked.
        VersionCheck.CheckForNewerVersion()

    End Sub

    Private Sub tlbbuOptions_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tlbbuOptions.Click

        Do11Options()

    End Sub

#End Region

End Class
