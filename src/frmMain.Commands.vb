' Runs the form's menu and toolbar commands and keeps its controls in step with the current
' requirements. Opening a spec file holds the state machine at 1, calls the undo backup, reads the
' file, then refreshes lists, controls, menus, warnings, slider and results before returning the
' state to 0. Saving opens a numbered output file in the chosen folder and adds the saved path to
' the recent-file menu. The quotation e-mail is built as one string: a header, either the cost
' grid rows or the Mivanex system name, the current requirements, a family-specific parts listing
' and a tail. The Sync methods read requirement getters and push the values into checkboxes,
' combos, labels and enable flags, and SyncCtrls runs several of them in one fixed order.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Imports System.IO
Imports System.IO.Path
Imports System.Math
Imports System.Text.RegularExpressions

Partial Friend Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Loads a spec file chosen from the recent-file menu. A path that Dir cannot find is dropped
    ''' from the recent list instead of being read. A failed read closes the handle, resets the
    ''' state machine and rethrows, so none of the refresh steps run and the path is not added to
    ''' the recent list.
    ''' </summary>
    Private Sub Do04OpenFromMenu(ByVal szFilePathTitle As String)
        'set file path to load from, and add it to the list of "recent" files
        Dim nFileToLoad As Short
        Dim sFileName As String

        ' The last backslash-separated piece is the bare name shown as the title; for
        ' "C:\Data\a.spec" that is "a.spec", and a path with no backslash gives the whole string.
        Dim arrFilePathLoaded() As String = Split(szFilePathTitle, "\")
        sFileName = ""

        ' The state stays at 1 for the whole load and is set back to 0 on every way out, including
        ' the rethrow in the Catch.
        StateMachine.SMSet(1)

        ' Called before any data is read, with the same 34 that SliderBkup receives after a
        ' successful load.
        Undo.BackupReqs(34)

        sFileName = arrFilePathLoaded(arrFilePathLoaded.Length - 1)
        ' Dir returns an empty string when nothing matches the path, which sends control to the
        ' Else branch.
        If Dir(szFilePathTitle) <> "" Then
            'opening reqs
            nFileToLoad = FreeFile
            Try
                FileOpen(nFileToLoad, szFilePathTitle, OpenMode.Input)

                'main reading sub
                FileReadData(nFileToLoad, sFileName)
            Catch
                FileClose(nFileToLoad)
                StateMachine.SMSet(0)
                Throw
            End Try
            ' The recent list is updated before SyncMenus runs, so the refreshed menu already
            ' contains this path.
            FileClose(nFileToLoad)
            mcFileMenu.AddFile(szFilePathTitle) 'add the open file to the list of recently opened files
            SyncLists()
            SyncCtrls()
            SyncMenus()
            SyncWarnings()
            SliderBkup(34)
            UpdateResults()
            ShowFileTitle(sFileName)

        Else
            'remove from menu in case the last open failed
            mcFileMenu.DelFile(szFilePathTitle)
            SyncMenus()
            SyncWarnings()
        End If

        StateMachine.SMSet(0)

    End Sub

    ''' <summary>
    ''' Asks for a name and folder, writes the current data there and updates the title and
    ''' recent-file menu. Errors from any step after the resume statement don't stop the sub; they
    ''' are seen only at the Err check after the file is closed.
    ''' </summary>
    Private Sub Do05SaveAs()
        Dim tApp As CSApplication
        Dim nSpecType As Short
        Dim nFileToSave As Short
        Dim sFileType As String, szTitle As String
        Dim szDirectory As String, szFileName As String

        tApp = New CSApplication

        sFileType = ""
        szTitle = ""
        szDirectory = ""
        szFileName = ""

        nSpecType = FILE_SPEC_VERSION  'current spec file type//
        sFileType = FILE_SPEC_TYPE
        szTitle = "Save specifications/options to disk for re-use"
        szDirectory = tApp.Path & "UserData"

        ' This setting stays in force to the end of the sub, so failures in MkDir, the dialog,
        ' FileOpen, FileSaveData or FileClose all fall through to the single Err.Number test
        ' below.
        On Error Resume Next
        ' The folder is created only when Dir finds nothing at that path, before the dialog
        ' starts in it.
        If Dir(szDirectory) = "" Then MkDir(szDirectory)
        ' A False result ends the sub with nothing written; the path saved later is szDirectory &
        ' szFileName as they stand after this call.
        If Not mcCMD.FileSave(IO_FILTER_SPEC, nSpecType, sFileType, szTitle, szDirectory, szFileName) Then Exit Sub

        ' Leading and trailing spaces are stripped before the name is used both for the path and
        ' for the title.
        szFileName = Trim(szFileName)
        nFileToSave = FreeFile
        FileOpen(nFileToSave, szDirectory & szFileName, OpenMode.Output)

        FileSaveData(nFileToSave, szFileName)

        FileClose(nFileToSave)
        ' Any error raised since the resume statement lands here, and the title and recent list
        ' are then left unchanged.
        If Err.Number <> 0 Then
            MsgBox("The file could not be saved.", vbExclamation)
            Exit Sub
        End If
        ShowFileTitle(szFileName)

        ' Add the file to the recently opened file list and sync file menus
        mcFileMenu.AddFile(szDirectory & szFileName)
        SyncMenus()

    End Sub

    ''' <summary>
    ''' Opens the PDF for the currently selected system, using its standard part code and lens
    ''' family. With no good systems it jumps to the message at the label instead.
    ''' </summary>
    Private Sub Do06ViewPDF()

        Dim sPartNos As String
        Dim nOrigSys As Integer
        Dim enOrigLensType As CyneTiaLensType

        ' The selected item is mapped to a system index only when at least one system is good.
        If TotalSystemsGood() > 0 Then
            nOrigSys = FindSystemForItem(mnSelectedSys)
        Else
            GoTo notuse
        End If

        sPartNos = SystemPartCodeStandard(nOrigSys)
        enOrigLensType = GetSysDataLensFamily(nOrigSys)
        LensPDFLoad(sPartNos, enOrigLensType, "PDF for Lens")

        Exit Sub
notuse:

        ' ...without a valid system, show a message
        MsgBox("No real system so no PDF!  " &
               "You will need to change the specifications and get real solutions first.",
               vbInformation,
               "PDF not available")
    End Sub

    Private Sub Do07ViewLenses()
        frmLenses.Display()
    End Sub

    ''' <summary>
    ''' Opens the accessories form only when the parts list has at least one entry; with zero it
    ''' shows a message.
    ''' </summary>
    Private Sub Do07ViewParts()
        If PartsList.PartsListNos > 0 Then
            frmParts.Display()
        Else
            MsgBox("Currently no Accessories to display", vbInformation)
        End If
    End Sub

    Private Sub Do08Help()
        Help.ShowHelp(Me, "valtelix.chm")
    End Sub

    Private Sub Do09About()
        AboutRalvefen()
    End Sub

    ''' <summary>
    ''' Closes the main form only when both the update check and the updater launch return True;
    ''' szUpgradeTo is passed from the check to the launch.
    ''' </summary>
    Private Sub Do10Update()
        ' The updates module helps with auto-updating
        Dim tApp As CSApplication
        Dim szUpgradeTo As String
        tApp = New CSApplication
        szUpgradeTo = ""

        If Updater.UpdatesCheckFor(tApp, szUpgradeTo) Then
            If Updater.UpdaterStart(tApp, szUpgradeTo) Then
                ' Close the app so the updater can over-write the .exe file
                Me.Close()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Shows the options dialog with the current INI, local 3D model and camera CSV paths, then
    ''' stores as default only the paths whose values differ from what they were before the dialog
    ''' opened.
    ''' </summary>
    Private Sub Do11Options()
        Dim Dlg As frmOptions
        Dim szINIPathOriginal As String
        Dim szModelPathOriginal As String
        Dim szCamsPathOriginal As String
        Dim szINIPath As String, szPath3DLocal As String, szPathCSVs As String

        Dlg = New frmOptions

        szINIPath = INIFilePath
        szINIPathOriginal = szINIPath

        szPath3DLocal = Model3DFilePathLocal()
        szModelPathOriginal = szPath3DLocal

        szPathCSVs = CameraFilePathCSVs()
        szCamsPathOriginal = szPathCSVs

        ' A False result from the dialog leaves every stored path untouched.
        If Not Dlg.Display(szINIPath, szPath3DLocal, szPathCSVs) Then Exit Sub
        ' Each path is compared with the copy taken before the dialog, so an unchanged path is
        ' never written back.
        If szINIPath <> szINIPathOriginal Then
            INIPathSetAsDefault(szINIPath)
        End If

        If szPath3DLocal <> szModelPathOriginal Then
            Model3DFilePathLocalSetAsDefault(szPath3DLocal)
        End If

        If szPathCSVs <> szCamsPathOriginal Then
            CameraFilePathCSVsSetAsDefault(szPathCSVs)
        End If

        Dlg = Nothing

    End Sub

    ''' <summary>
    ''' Drafts a quotation request e-mail for the selected system. With no good systems it offers a
    ''' custom discussion instead. A Mivanex system requested from the main form is not quoted here;
    ''' from elsewhere it is first initialised for the selected system and then quoted as a named
    ''' system.
    ''' </summary>
    Public Sub EmailRFQ(ByVal bFromMainForm As Boolean)
        'ask for type and amount
        'email for a quote

        Dim szSubject As String = "Request for quotation", szBody As String = ""
        Dim Ctrl As DataGridView
        Dim szDetails As String
        Dim nSysSelected, i As Integer
        Dim enOrigLensType As CyneTiaLensType
        Dim nMsgBoxResult As MsgBoxResult
        Dim Cells As DataGridViewCellCollection

        If Systems.TotalSystemsGood() > 0 Then
            nSysSelected = Systems.FindSystemForItem(mnSelectedSys)
            enOrigLensType = GetSysDataLensFamily(nSysSelected)
            ' From the main form an Mivanex system is not quoted here. The user may open the
            ' configurator, and the sub exits without drafting an e-mail either way.
            If enOrigLensType = CyneTiaLensType.enLT_Mivanex And bFromMainForm Then
                szDetails = "Mivanex quotations must come from inside the Mivanex configurator"
                szDetails = szDetails & vbCrLf & vbCrLf & "Do you want to load the configurator now?"
                If MsgBox(szDetails, MsgBoxStyle.YesNo, "Quotation for an Mivanex system") = vbYes Then
                    Mivanex_Configure()
                End If
                Exit Sub
            ElseIf enOrigLensType = CyneTiaLensType.enLT_Mivanex Then
                SystemMivanexConfiguration.InitialiseForSys(nSysSelected)
            End If
            'preamble
            szBody = Email_Head("quotation request:")
            If Not enOrigLensType = CyneTiaLensType.enLT_Mivanex Then
                szBody = szBody & "Please would you quote for XXX sets of the following items:" & vbCrLf
                Ctrl = grdCostsNET
                ' The last two grid rows are left out; with 7 rows the loop covers rows 0 to 4,
                ' and with fewer than 3 rows the body never runs. Each row becomes "     <cell
                ' 2>....<cell 1> [<cell 0 trimmed>]".
                For i = 0 To Ctrl.RowCount - 3
                    Cells = Ctrl.Rows(i).Cells
                    szBody = szBody & "     " & Cells(2).FormattedValue.ToString
                    szBody = szBody & "...." & Cells(1).FormattedValue.ToString
                    szBody = szBody & " [" & Cells(0).FormattedValue.ToString.Trim & "]" & vbCrLf
                    Cells = Nothing
                Next i
                Ctrl = Nothing
            Else
                szBody = szBody & "Please would you quote for XXX sets of the Mivanex Fusion system:" & vbCrLf
                szBody = szBody & "     " & GetSysDataLensName(nSysSelected).Trim
            End If

            ' Only the MagX and Mivanex families get a pointer line to the detail section; other
            ' families go straight to the blank line.
            Select Case enOrigLensType
                Case CyneTiaLensType.enLT_MagX
                    szBody = szBody & "     [mag.x full configuration details listed below]" & vbCrLf
                Case CyneTiaLensType.enLT_Mivanex
                    szBody = szBody & "      - full configuration details listed below" & vbCrLf
            End Select

            szBody = szBody & vbCrLf
            'add the specs
            szBody = szBody & "This is a solution for the following requirements:" & vbCrLf
            szBody = szBody & Email_CurrReqs(enOrigLensType)

            'add the config details if needed
            Select Case enOrigLensType
                Case CyneTiaLensType.enLT_MagX
                    szBody = EmailRFQ_magx(szBody, nSysSelected)
                Case CyneTiaLensType.enLT_Mivanex
                    szBody = EmailRFQ_Mivanex(szBody, nSysSelected)
            End Select
            szBody = szBody & Email_Tail()

            EmailEnquiry(szSubject, szBody)

        Else
            'ask if want to discuss with us
            szDetails = ""
            szDetails = "There are no standard lens solutions to this set of requirements." & vbCrLf & vbCrLf
            szDetails = szDetails & "Do you want to discuss a custom solution with us?"
            ' A Yes answer calls the send-e-mail button handler directly, with this form as sender
            ' and empty event arguments.
            nMsgBoxResult = MsgBox((szDetails), MsgBoxStyle.Information + MsgBoxStyle.YesNo)
            If nMsgBoxResult = vbYes Then
                butSendEmail_Click(Me, New System.EventArgs)
            End If

        End If

    End Sub

    ''' <summary>
    ''' Appends the full Mivanex parts listing to szBody. The optical system heading depends on the
    ''' layout type, and every section is listed with quantity 1 except the stepper items. Each
    ''' lighting section is added only when the system has lighting and that light is not a
    ''' user-supplied kit.
    ''' </summary>
    Private Function EmailRFQ_Mivanex(ByVal szBody As String, ByVal lSystem As Integer) As String
        Dim szTemp As String
        Dim szItemName As String


        szTemp = vbCrLf & vbCrLf & "Full Mivanex configuration data:" & vbCrLf

        Select Case ConfigTypeLayout
            Case MIVANEX_CONFIG_TYPE_LAYOUT.OCT0_SINGLE
                szItemName = "Optical system"
            Case Else
                szItemName = "Optical system - dual FOV"
        End Select

        szTemp = szTemp & vbTab & szItemName & vbCrLf

        ' Optical system components
        szTemp = szTemp & EmailRFQ_ListAddListItems(SysOptoMechPartsGetAll(0), 1) & vbCrLf

        ' Coaxial light
        If HasSysGotLighting() And Not SysLightUserSuppliedKit(MIVANEX_SYS_LIGHT.COAXIAL) Then
            szTemp = szTemp & "Coaxial Illumination sub-system" & vbCrLf
            szTemp = szTemp & EmailRFQ_ListAddListItems(SysLightPartsAllGet(MIVANEX_SYS_LIGHT.COAXIAL), 1) & vbCrLf
        End If

        ' Ring light
        If HasSysGotLighting() And Not SysLightUserSuppliedKit(MIVANEX_SYS_LIGHT.RING) Then
            szTemp = szTemp & "Ring Illumination sub-system" & vbCrLf
            szTemp = szTemp & EmailRFQ_ListAddListItems(SysLightPartsAllGet(MIVANEX_SYS_LIGHT.RING), 1) & vbCrLf
        End If

        ' The control section adds nothing when there are no controllers, because
        ' EmailRFQ_MivanexCtrl then returns an empty string.
        szTemp = szTemp & EmailRFQ_MivanexCtrl(szTemp)

        ' Miscellaneous
        If HasSysGotMisc() Then
            szTemp = szTemp & "Miscellaneous items" & vbCrLf
            szTemp = szTemp & EmailRFQ_ListAddListItems(SysMiscPartsAllGet(), 1) & vbCrLf
        End If

        Return szBody & szTemp

    End Function

    ''' <summary>
    ''' Builds the stepper control section from the lists, flag and count as SysCtrlPartsAllGet
    ''' leaves them. A count of 0 gives an empty string, 1 or 2 sets the stepper quantity to that
    ''' number, and any other count leaves nMult at its default 0 so those items print as "0x".
    ''' </summary>
    Private Function EmailRFQ_MivanexCtrl(ByVal szIn As String) As String

        Dim bUseHRControl As Boolean
        Dim nCtrlNos As Integer
        Dim szTemp As String
        Dim nMult As Integer

        Dim tlStList As List(Of String) = New List(Of String)
        Dim tlCtrlList As List(Of String) = New List(Of String)

        SysCtrlPartsAllGet(tlStList, tlCtrlList, bUseHRControl, nCtrlNos)

        'return Blank if required
        szTemp = ""
        Select Case nCtrlNos
            Case 0 : Return ""
            Case 1 : nMult = 1
            Case 2 : nMult = 2
        End Select

        'pseudo-header
        szTemp = ""
        If nCtrlNos = 0 Then
            Return ""
        Else
            szTemp = "Stepper control sub-system" & vbCrLf
            ' The extra control list is printed only when the flag is set, always at quantity 1,
            ' ahead of the stepper items.
            If bUseHRControl Then szTemp = szTemp & EmailRFQ_ListAddListItems(tlCtrlList, 1)
            szTemp = szTemp & EmailRFQ_ListAddListItems(tlStList, nMult) & vbCrLf
        End If

        Return szTemp
    End Function

    ''' <summary>
    ''' Turns a list of part codes into one line each: quantity, code and looked-up description. For
    ''' quantity 2 a line reads "2x     &lt;code&gt;     &lt;description&gt;"; an empty list gives
    ''' an empty string.
    ''' </summary>
    Private Function EmailRFQ_ListAddListItems(ByVal tList As List(Of String), ByVal nQuantity As Integer) As String
        'Adds the full enquiry description
        Dim i As Integer
        Dim szTemp As String
        Dim szPartCode As String
        Dim szPartName As String

        szTemp = ""
        For i = 0 To tList.Count - 1
            szPartCode = tList(i)
            szPartName = Mivanex_PartDesc(szPartCode)
            szTemp = szTemp & Format(nQuantity, "0x") & "     " & szPartCode & "     " & szPartName & vbCrLf
        Next i

        Return szTemp

    End Function

    ''' <summary>
    ''' Same line format for print records, with two differences: a record whose code is two spaces
    ''' becomes an indented description only, with no quantity, and a record with a non-empty
    ''' structure gets " [&lt;level&gt; in &lt;structure&gt;]" added.
    ''' </summary>
    Private Function EmailRFQ_ListAddListItems(ByVal tList As List(Of PrintData.MivanexPartPrint), ByVal nQuantity As Integer) As String
        'Adds the full enquiry description
        Dim i As Integer
        Dim szTemp As String
        Dim szPartCode As String
        Dim szPartName As String

        szTemp = ""
        For i = 0 To tList.Count - 1
            With tList(i)
                szPartCode = .szPartCode
                ' A two-space code marks a row with no part number to quote, so only five spaces
                ' and the description lookup for that code are written.
                If szPartCode <> "  " Then
                    szPartName = Mivanex_PartDesc(szPartCode)
                    szTemp = szTemp & Format(nQuantity, "0x") & "     " & szPartCode & "     " & szPartName
                    If .szStructure <> "" Then
                        szTemp = szTemp & " [" & .szLevel
                        If .szStructure <> "" Then szTemp = szTemp & " in " & .szStructure
                        szTemp = szTemp & "]"
                    End If
                Else
                    szTemp = szTemp & "     " & Mivanex_PartDesc(szPartCode)
                End If
                szTemp = szTemp & vbCrLf
            End With
        Next i

        Return szTemp

    End Function

    ''' <summary>
    ''' Appends the mag.x listing in up to three sections: the core optomechanics always, the light
    ''' chain only when PrintMagX_Gr2LightChain returns True, and the filters only when
    ''' PrintMagX_Gr3FilterPair returns -1, the value VB uses for True. Each section loops up to the
    ''' upper bound of szItemName, so szPartNos must have at least as many elements.
    ''' </summary>
    Private Function EmailRFQ_magx(ByVal szBody As String, ByVal lSystem As Integer) As String
        Dim szTemp As String
        Dim nTo As Integer, i As Integer
        Dim sCost() As Single
        Dim szPartNos() As String, szItemName() As String

        ReDim szPartNos(0)
        ReDim szItemName(0)
        ReDim sCost(0)
        PrintmagXPrepArrays(szPartNos, szItemName, sCost)

        'core system...
        PrintMagX_CAToObj(lSystem, szPartNos, szItemName, sCost)

        ' No line break follows the heading, so the tab and the first section title sit on the
        ' same line as it.
        szTemp = vbCrLf & vbCrLf & "Full mag.x configuration data:"
        szTemp = szTemp & vbTab & "mag.x key optomechanics" & vbCrLf
        nTo = UBound(szItemName, 1)
        For i = 0 To nTo
            szTemp = szTemp & szPartNos(i) & "     " & szItemName(i) & vbCrLf
        Next i

        'light chain...
        PrintmagXPrepArrays(szPartNos, szItemName, sCost)
        If PrintMagX_Gr2LightChain(lSystem, szPartNos, szItemName, sCost) Then
            szTemp = szTemp & vbCrLf & vbTab & "mag.x light chain" & vbCrLf
            nTo = UBound(szItemName, 1)
            For i = 0 To nTo
                szTemp = szTemp & szPartNos(i) & "     " & szItemName(i) & vbCrLf
            Next i
        End If

        'filter...
        PrintmagXPrepArrays(szPartNos, szItemName, sCost)
        ' The arrays were reset just above, so only entries from this call are printed.
        If PrintMagX_Gr3FilterPair(lSystem, szPartNos, szItemName, sCost) = -1 Then
            szTemp = szTemp & vbCrLf & vbTab & "mag.x filter unit[s]" & vbCrLf
            nTo = UBound(szItemName, 1)
            For i = 0 To nTo
                szTemp = szTemp & szPartNos(i) & "     " & szItemName(i) & vbCrLf
            Next i
        End If

        'add results and finish...
        Return szBody & szTemp & vbCrLf
    End Function

    ''' <summary>
    ''' ReDim without Preserve throws away the previous contents, and ByRef makes the caller's
    ''' arrays the new one-element arrays, so one section's parts never appear in the next.
    ''' </summary>
    Private Sub PrintmagXPrepArrays(ByRef szPartNos() As String, ByRef szItemName() As String, ByRef sCost() As Single)
        ReDim szPartNos(0)
        ReDim szItemName(0)
        ReDim sCost(0)
    End Sub

    'stuff to affect ctrls
    Private Sub FillLists()

        FillComboSpecCong(cmbSpecCong)
        FillComboSpecObjType(cmbSpecObjType)
        FillComboSpecObjSizeDim(cmbSpecObjSizeDim)
        FillComboSpecImgSize(cmbSpecImgSize)

        Dim bCustom As Boolean

        ' The fill routine's result is inverted here: a False return means the custom
        ' circle-of-confusion entry is shown.
        bCustom = Not FillComboSpecCOfC(cmbSpecCofC) 'custom click
        ShowSpecCofCCustom(bCustom)

        FillListLINOCameraAdapter(lstLINOCameraAdapter)

        FillComboCameras(cmbCameraType)

        FillComboResOptDoFFn(cmbResOptDoFFn)
        FillComboResOptEFL(cmbResOptEFL)

        FillComboResOptMagScale(cmbResOptMagScale)

        FillComboResOptNosExtraSoln(cmbResOptNosSolnsExtra)

    End Sub

    ''' <summary>
    ''' Column visibility boxes 0 to 3 follow the matching mbShowColType entries, followed by the US
    ''' parts and EFL offset options.
    ''' </summary>
    Private Sub SyncCtrlsCheckBox()
        SyncCtrlCheckBoxState(chkResShowCols(0), mbShowColType(0))
        SyncCtrlCheckBoxState(chkResShowCols(1), mbShowColType(1))
        SyncCtrlCheckBoxState(chkResShowCols(2), mbShowColType(2))
        SyncCtrlCheckBoxState(chkResShowCols(3), mbShowColType(3))
        SyncCtrlCheckBoxState(chkResShowUSAParts, SysResShowUSAPart)
        SyncCtrlCheckBoxState(chkResOptHEFLOffset, ReqsGetResOptEFLOffset)

    End Sub

    Private Sub SyncCtrlsLensFlags()

        SyncCtrlCheckBoxState(chkResLensFlag_Standard, ReqsGetLensFlag(LensFlags.enLFg_00Standard))
        SyncCtrlCheckBoxState(chkResLensFlag_NIR, ReqsGetLensFlag(LensFlags.enLFg_01NIR))
        SyncCtrlCheckBoxState(chkResLensFlag_Prism, ReqsGetLensFlag(LensFlags.enLFg_02Prism))
        SyncCtrlCheckBoxState(chkResLensFlag_Redundant, ReqsGetLensFlag(LensFlags.enLFg_03Redundant))
        SyncCtrlCheckBoxState(chkResLensFlag_Metal, ReqsGetLensFlag(LensFlags.enLFg_04Metal))
        SyncCtrlCheckBoxState(chkResLensFlag_Azimuth, ReqsGetLensFlag(LensFlags.enLFg_05Azimuth))
        SyncCtrlCheckBoxState(chkResLensFlag_XXX, ReqsGetLensFlag(LensFlags.enLFg_06spare1))
        SyncCtrlCheckBoxState(chkResLensFlag_YYY, ReqsGetLensFlag(LensFlags.enLFg_07spare2))

        SyncCtrlCheckBoxState(chkResFocusTypeFlag_FocusUnit, ReqsGetUseFocusType(CyneTiaFocusType.enFT_FocusUnit))
    End Sub

    ''' <summary>
    ''' Maps a Boolean onto the two states only; this never sets Indeterminate.
    ''' </summary>
    Private Sub SyncCtrlCheckBoxState(ByVal chkBox As CheckBox, ByVal bVal As Boolean)
        If bVal Then
            chkBox.CheckState = CheckState.Checked
        Else
            chkBox.CheckState = CheckState.Unchecked
        End If
    End Sub

    ''' <summary>
    ''' While camera data options are active, the CofC combo and custom box are hidden and a
    ''' disabled label is laid over the combo's exact position and size, showing the formatted
    ''' requirement value. Otherwise the label is hidden and both input controls are made visible
    ''' again.
    ''' </summary>
    Private Sub SyncCtrlsForCameraData()
        If ReqsGetCD_ActivateCameraDataOptions() Then

            ' Hide the choices combo box and the custom choice text box
            cmbSpecCofC.Visible = False
            txtSpecCofCCustom.Visible = False

            ' Instead, show the label
            With lblSpecCofC
                .Visible = True
                .Enabled = False
                .Location = cmbSpecCofC.Location
                .Size = cmbSpecCofC.Size
                .Text = CofCValueFormated(ReqsGetSpecCircOfConf())
            End With

        Else

            ' Don't factor in camera data, so show the choice controls again
            lblSpecCofC.Visible = False
            cmbSpecCofC.Visible = True
            txtSpecCofCCustom.Visible = True

        End If
    End Sub

    ''' <summary>
    ''' The custom body box and frame are enabled only when camera data options are off and the
    ''' custom body is selected. The results grid is shown only for a body length above zero; zero
    ''' or less shows the message picture in its place.
    ''' </summary>
    Private Sub SyncCtrlsForCustCameraBody()
        Dim bEnable As Boolean

        If Not (ReqsGetCD_ActivateCameraDataOptions()) Then
            bEnable = ReqsUseLINOCameraBodyCustom()
        Else
            bEnable = False
        End If

        txtLINOCameraBodyCustVal.Enabled = bEnable
        Call ShowLINOCameraBodyLen()
        fraLINOCameraBodyCust.Enabled = bEnable

        If GetCameraBodyLen() > 0.0# Then
            grdResNET.Visible = True
            pctMIDABEX_CBDMsg.Visible = False
        Else
            grdResNET.Visible = False
            pctMIDABEX_CBDMsg.Visible = True
        End If

    End Sub

    ''' <summary>
    ''' Sets the sensor size controls for three cases. With camera data on, the preset combo and
    ''' custom group are disabled. With camera data off and size type 0, the group is enabled and
    ''' titled custom. With any other type, it is disabled and titled standard. Height controls are
    ''' enabled only when the group is enabled and line scan is off; a custom line sensor thus has
    ''' width enabled and height disabled.
    ''' </summary>
    Private Sub SyncCustImgDimCtrls()
        'disables custom sensor group if a preset is chosen
        Dim bEnable As Boolean
        Dim szTemp As String

        szTemp = "Custom sensor value"

        If Not ReqsGetCD_ActivateCameraDataOptions() Then
            cmbSpecImgSize.Enabled = True
            If ReqsGetSpecImgSizeType() = 0 Then
                bEnable = True
            Else
                bEnable = False
                szTemp = "Standard sensor value"
            End If
        Else
            cmbSpecImgSize.Enabled = False
            bEnable = False
        End If

        fraSpecImgSizeCustom.Text = szTemp
        fraSpecImgSizeCustom.Enabled = bEnable
        txtSpecImgSizeCustWidth.Enabled = bEnable
        lblSpecImgSizeCustWidth.Enabled = bEnable
        lblSpecImgSizeCustWidth_.Enabled = bEnable
        chkSpecImgSizeLineSensor.Enabled = bEnable

        If Not ReqsGetCD_ActivateCameraDataOptions() Then
            If ReqsGetSpecImgSizeType() = 0 Then
                chkSpecImgSizeLineSensor.Visible = True
            Else
                ' For a preset sensor the line-sensor box is shown only when that preset is
                ' linear; in the other two cases it is always visible.
                chkSpecImgSizeLineSensor.Visible = ValteLixConsts.IsStandardSensorLinear(ReqsGetSpecImgSizeType())
            End If
        Else
            chkSpecImgSizeLineSensor.Visible = True
        End If
        ShowSpecImgLineSensor()

        If bEnable Then
            Dim bEnableHeight As Boolean
            bEnableHeight = Not ReqsGetSpecImgIsLineScan()
            txtSpecImgSizeCustHeight.Enabled = bEnableHeight
            lblSpecImgSizeCustHeight.Enabled = bEnableHeight
            lblSpecImgSizeCustHeight_.Enabled = bEnableHeight
        Else
            txtSpecImgSizeCustHeight.Enabled = bEnable
            lblSpecImgSizeCustHeight.Enabled = bEnable
            lblSpecImgSizeCustHeight_.Enabled = bEnable
        End If


        ' Width and height displays are refreshed after their enable states are set.
        ShowSpecImgSizeCustWidth()
        ShowSpecImgSizeCustHeight()

    End Sub
    ''' <summary>
    ''' Only the free and total working distance types set a tooltip; any other type leaves the
    ''' existing tooltip in place.
    ''' </summary>
    Private Sub SyncSpecCongToolTip()

        Select Case ReqsGetSpecCongType()
            Case SpecCong.enSC_FrontWD
                ToolTip1.SetToolTip(txtSpecCongVal, "Enter free working" & vbNewLine & " distance in mm")
            Case SpecCong.enSC_TotalWD
                ToolTip1.SetToolTip(txtSpecCongVal, "Enter total working distance in mm")
        End Select

    End Sub

    ''' <summary>
    ''' The stored adapter value is converted to its position in the display order before being
    ''' selected, and the list is locked while camera data options are active.
    ''' </summary>
    Private Sub SyncCameraAdaptorCtrls()
        Dim nVal As Integer, nDOrd As Integer

        nVal = ReqsGetLINOCameraAdapter()
        nDOrd = CAAdapterToDisplayOrder(nVal)
        With lstLINOCameraAdapter
            .Enabled = Not ReqsGetCD_ActivateCameraDataOptions()
            .SelectedIndex = nDOrd
        End With

    End Sub

    ''' <summary>
    ''' Value displays are refreshed first. SyncCustImgDimCtrls repeats the line-sensor, width and
    ''' height refreshes after setting enable states. SyncCtrlsForCameraData runs after the sensor
    ''' and adapter steps, so its visibility settings for the CofC controls are the last ones
    ''' applied here.
    ''' </summary>
    Private Sub SyncCtrls()
        'sync the main ctrls with reqs

        ShowSpecCongVal()
        ShowSpecObjSizeVal()

        ShowSpecImgSizeCustWidth()
        ShowSpecImgSizeCustHeight()
        ShowSpecImgLineSensor()
        SyncCustImgDimCtrls()

        SyncCameraAdaptorCtrls()

        SyncCtrlsForCustCameraBody()

        SyncCtrlsForCameraData()

        SyncCtrlsLensFlags()
        SyncCtrlsCheckBox()

        ShowProjectDesigner()
        ShowProjectNotes()

    End Sub

    Private Sub SyncMenus()
        'syncronisation of menus to reqs file
        'most of the interaction is done in file menu code class
        mcFileMenu.MenuSync(tlbsplOpen)

    End Sub

    ''' <summary>
    ''' Selects list entries from a single snapshot of the requirements. Sensor and adapter values
    ''' go through their display-order mappings before selection, while other combos are matched on
    ''' item data.
    ''' </summary>
    Private Sub SyncLists()
        'syncronisation for the main lists
        Dim tReqs As Requirements.Reqs

        tReqs = Requirements.ReqsGet()
        SyncCombo(cmbSpecCong, tReqs.nSpecCongType)
        SyncCombo(cmbSpecObjType, tReqs.nSpecObjType)
        SyncCombo(cmbSpecObjSizeDim, tReqs.nSpecObjSizeDim)

        Dim Item As Integer
        Item = SensorItemToDisplayOrder(tReqs.nSpecImgSizeType)
        SyncCombo(cmbSpecImgSize, Item)

        ' If we're using camera data sync the combo b displaying the right message
        If ReqsGetCD_ActivateCameraDataOptions() Then
            ' Overrides the sensor selection made above, putting the combo at the display position
            ' of item 0 while camera data options are on.
            cmbSpecImgSize.SelectedIndex = SensorItemToDisplayOrder(0)
        End If

        SyncCombo(cmbResOptDoFFn, tReqs.nResOptDoFFn)
        SyncCombo(cmbResOptEFL, tReqs.nResOptEFL)
        SyncComboCofC(cmbSpecCofC, tReqs.sSpecCircOfConf)

        SyncComboMagScale(cmbResOptMagScale, tReqs.sResOptMagScale)
        SyncCombo(cmbResOptNosSolnsExtra, tReqs.nResOptNosSolnExtra)

        Item = CAAdapterToDisplayOrder(tReqs.nLINOCameraAdapter)
        SyncList(lstLINOCameraAdapter, Item)

        SyncComboCamera(cmbCameraType, tReqs.DCamera.PartNos)

    End Sub

    ''' <summary>
    ''' The scale warning shows only for a value above 1; a value of 1 hides it.
    ''' </summary>
    Private Sub SyncWarnings()
        If ReqsGetResOptMagScale() > 1 Then
            lblResOptMagScale.Visible = True
        Else
            lblResOptMagScale.Visible = False
        End If

    End Sub

    ''' <summary>
    ''' Checks every item and sets SelectedIndex on each whose item data equals nVal, so with
    ''' duplicates the last match wins and with no match the current selection is left alone.
    ''' </summary>
    Private Sub SyncCombo(ByRef cmbToSync As ComboBox, ByRef nVal As Short)
        Dim i As Short

        With cmbToSync
            For i = 0 To .Items.Count - 1
                If VB6.GetItemData(cmbToSync, i) = nVal Then
                    .SelectedIndex = i
                End If
            Next i
        End With

    End Sub

    ''' <summary>
    ''' Entry 0 of the combo is the custom choice and entry i holds preset i-1. An exact match
    ''' selects that entry and hides the custom field; anything else selects entry 0 and shows it.
    ''' For example, a value equal to preset 2 selects entry 3.
    ''' </summary>
    Private Sub SyncComboCofC(ByRef cmbToSync As ComboBox, ByRef sCofCReq As Single)
        'selects the COfC from the combo
        Dim i As Short, j As Short
        Dim sCofCPres As Single, sDiff As Single
        Dim sDiffMin As Single

        sDiffMin = 100 'big

        With cmbToSync
            ' Only a difference of exactly 0 counts as a match, so a value differing from a preset
            ' by any amount is treated as custom.
            For i = 1 To .Items.Count - 1
                j = i - 1
                sCofCPres = CofCPresetValue(j)
                sDiff = Abs(sCofCReq - sCofCPres)
                If sDiff = 0 Then
                    .SelectedIndex = i
                    ShowSpecCofCCustom(False)
                    Exit Sub
                End If
            Next i

            'no custom value entered yet so fudge bigtime
            If sCofCReq = 0 Then ReqsSetSpecCircOfConf(CofCPresetValue(CofCValueDefItem))

            'ok to  customs
            ShowSpecCofCCustom(True)
            .SelectedIndex = 0
        End With

    End Sub

End Class
