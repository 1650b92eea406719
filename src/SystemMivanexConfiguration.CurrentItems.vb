' Keeps the part chosen at each configuration level in step with the analysis, lighting and
' focus-motor settings and with the form controls that show them. Choosing a lower-module part
' goes through ASM_AnalyLightControl_PRT: it backs up the configuration, stores the part, sets the
' motor and analysis settings from the part code, then rebuilds and reselects the list and check
' boxes. The FindCurrSysItems routines copy the current lower-lens and camera-tube parts, with
' their table rows and types, into module fields. GetCurrSysItems later hands those fields back,
' so the FindCurrSysItems routines must run first. Part codes are kept in one-based Collections
' per level, mapped to and from list positions, and given descriptions from a dictionary that
' Mivanex_PartDescDictionarySetup fills once.
Partial Module SystemMivanexConfiguration

#Region "Lvl4 Setup SUBASSEM specifics for LENS & FOCUS and LOWER LENS on top"
    ''' <summary>
    ''' Takes nItem, the list position of the chosen lower-module part. When it maps to a different
    ''' part from the one stored, the old configuration is backed up before the new part is written,
    ''' so the backup holds the state from before the change.
    ''' </summary>
    Public Sub ASM_AnalyLightControl_PRT(ByVal nItem As Integer, ByRef lstConfgAnalysis As ListBox, ByRef lstConfgLight As ListBox, ByRef lstLvl4LF_Types As ListBox, ByRef chkLvl4LF_RingLight As CheckBox, ByRef chkLvl5LL_RingLight As CheckBox)
        '' make configs 
        '' -- to set motor content of part
        '' -- if part change then log a change happened
        Dim nBranch As Integer = MIVANEX_BRANCH_1 ' no system level branch 
        Dim nLevel As Integer = MIVANEX_LEVEL.LVL4_LOWER_MODULE
        Dim szPart As String = GetPartCodeForListItem(nBranch, nLevel, nItem)
        Dim szPartOLD As String = LvlPartNosZ(nBranch, nLevel)
        ' Choosing the same part again returns here, so no backup is made and the motor, analysis
        ' and control states are left as they were.
        If (szPart = szPartOLD) Then Exit Sub
        '''''
        SysBackup(MIVANEX_SYSCONFIG_BACKUP_EVENTS.CHANGE_LEVEL_4LF_PART)
        ''' SET the motor & coaxillum options
        '''''''''''''''''''''''''''''
        Dim bMotor As Boolean = False
        ' These four flags are set only from the part code, not from the current settings, so the
        ' same part always gives the same flags.
        Dim bLightCoaxillum As Boolean = False
        Dim bAnalyzer As Boolean = False
        Dim bAnalyzerBasic As Boolean = False
        Select Case szPart
            ' Only the three stepper parts turn the focus motor on. Every other part, the manual
            ' ones included, leaves bMotor False, so ControlMotorLvl4Focus is cleared for them.
            Case OPTM_GR4_LFMOD_15MMFOCUS_STEPPER, OPTM_GR4_LFMOD_COAXILLUM_5MMFOCUS_STEPPER, OPTM_GR4_LFMOD_COAXILLUM_ANALYZER_5MMFOCUS_STEPPER
                bMotor = True
        End Select
        '  coaxillum 
        Select Case szPart
            ' The coax flag is set for the six parts whose constants name a coax module, with or
            ' without an analyzer or focus drive.
            Case OPTM_GR4_LFMOD_COAXILLUM, OPTM_GR4_LFMOD_COAXILLUM_5MMFOCUS_MANUAL, OPTM_GR4_LFMOD_COAXILLUM_5MMFOCUS_STEPPER, OPTM_GR4_LFMOD_COAXILLUM_ANALYZER, OPTM_GR4_LFMOD_COAXILLUM_ANALYZER_5MMFOCUS_MANUAL, OPTM_GR4_LFMOD_COAXILLUM_ANALYZER_5MMFOCUS_STEPPER
                bLightCoaxillum = True
        End Select
        Select Case szPart
            ' OPTM_GR4_LFMOD_BASIC gets its own flag instead of bAnalyzer, which lets the
            ' FLUORESCENSE branch below tell it apart from parts that have no analyzer at all.
            Case OPTM_GR4_LFMOD_BASIC ' new unit for analyzer only,  least cost, light only via ringlight @lower lens threads 
                bAnalyzerBasic = True
            Case OPTM_GR4_LFMOD_COAXILLUM_ANALYZER, OPTM_GR4_LFMOD_COAXILLUM_ANALYZER_5MMFOCUS_MANUAL, OPTM_GR4_LFMOD_COAXILLUM_ANALYZER_5MMFOCUS_STEPPER
                bAnalyzer = True
        End Select
        '''''''''''''''''''''''''''''
        '  make new lens part 
        LvlPartNosSet(nBranch, nLevel, szPart)
        ' set focus motor status & analysis & light control
        ControlMotorLvl4Focus = bMotor
        Select Case ConfigTypeLighting
            Case MIVANEX_CONFIG_TYPE_LIGHTING.COAX
                If (bLightCoaxillum) Then ConfigTypeLighting = MIVANEX_CONFIG_TYPE_LIGHTING.COAX
            Case MIVANEX_CONFIG_TYPE_LIGHTING.COAX_AND_RINGLIGHT
                If (bLightCoaxillum) Then ConfigTypeLighting = MIVANEX_CONFIG_TYPE_LIGHTING.COAX_AND_RINGLIGHT
            Case MIVANEX_CONFIG_TYPE_LIGHTING.RINGLIGHT
                If (Not bLightCoaxillum) Then ConfigTypeLighting = MIVANEX_CONFIG_TYPE_LIGHTING.RINGLIGHT
            Case MIVANEX_CONFIG_TYPE_LIGHTING.NONE
                If (Not bLightCoaxillum) Then ConfigTypeLighting = MIVANEX_CONFIG_TYPE_LIGHTING.NONE
        End Select
        ' Example: with STANDARD selected and OPTM_GR4_LFMOD_COAXILLUM_ANALYZER chosen, bAnalyzer
        ' is True, but the STANDARD branch only writes when it is False, so STANDARD stays
        ' selected.
        Select Case ConfigTypeAnalysis
            Case MIVANEX_CONFIG_TYPE_ANALYSIS.POLARISATION
                If (bAnalyzer) Then ConfigTypeAnalysis = MIVANEX_CONFIG_TYPE_ANALYSIS.POLARISATION
            Case MIVANEX_CONFIG_TYPE_ANALYSIS.STANDARD
                If (Not bAnalyzer) Then ConfigTypeAnalysis = MIVANEX_CONFIG_TYPE_ANALYSIS.STANDARD
            ' Only this branch can change the analysis type. Analyzer parts move it to
            ' POLARISATION, and other parts move it to STANDARD. OPTM_GR4_LFMOD_BASIC sets neither
            ' flag, so FLUORESCENSE is kept for it.
            Case MIVANEX_CONFIG_TYPE_ANALYSIS.FLUORESCENSE
                If (bAnalyzer) Then
                    ConfigTypeAnalysis = MIVANEX_CONFIG_TYPE_ANALYSIS.POLARISATION
                Else
                    If (Not bAnalyzerBasic) Then ConfigTypeAnalysis = MIVANEX_CONFIG_TYPE_ANALYSIS.STANDARD
                End If
        End Select
        ' The part list is rebuilt before the controls are synced, so the selection set next
        ' points into the refreshed list and not the old one.
        SyncAnalyLightControlLvl4Parts(lstLvl4LF_Types)
        SyncAnalyLightControlCtrls(lstConfgAnalysis, lstConfgLight, lstLvl4LF_Types, chkLvl4LF_RingLight, chkLvl5LL_RingLight)
    End Sub
    ''' <summary>
    ''' Runs after a part change so that the lower-module types, their default part numbers and the
    ''' list box are rebuilt, in that order, before any selection is made.
    ''' </summary>
    Private Sub SyncAnalyLightControlLvl4Parts(ByRef lstLvl4LF_Types As ListBox)
        Lvl4LFSetupTypesCol(True)
        Lvl4LFPartNosSetDef()
        SetupListBoxLvl4LF(lstLvl4LF_Types)
    End Sub
    Private Sub SyncAnalyLightControlCtrls(ByRef lstConfgAnalysis As ListBox, ByRef lstConfgLight As ListBox, ByRef lstLvl4LF_Types As ListBox, ByRef chkLvl4LF_RingLight As CheckBox, ByRef chkLvl5LL_RingLight As CheckBox)
        ' The enum values of ConfigTypeAnalysis and ConfigTypeLighting are used directly as list
        ' positions. Both lists must therefore hold their entries in enum order, with the first
        ' enum value at index 0.
        lstConfgAnalysis.SelectedIndex = ConfigTypeAnalysis
        lstConfgLight.SelectedIndex = ConfigTypeLighting
        ' The lower-module part's list position is read from branch 0.
        lstLvl4LF_Types.SelectedIndex = LvlPartNosListItem(0, MIVANEX_LEVEL.LVL4_LOWER_MODULE)
        Dim bChkBoxLvl4LF_RingLight As Boolean = False
        Dim bChkBoxLvl5LL_RingLight As Boolean = False
        ' At most one ring-light box ends up checked. If the lighting includes a ring light, the
        ' lower-lens box is checked when that lens supports an objective ring light, and the
        ' lower-module box otherwise. For COAX or NONE both boxes are cleared.
        Select Case ConfigTypeLighting
            Case MIVANEX_CONFIG_TYPE_LIGHTING.RINGLIGHT, MIVANEX_CONFIG_TYPE_LIGHTING.COAX_AND_RINGLIGHT
                If (CurrLowerLensSupportsObjRingLight()) Then
                    bChkBoxLvl5LL_RingLight = True
                Else
                    bChkBoxLvl4LF_RingLight = True
                End If
        End Select
        SyncCheckBoxState(chkLvl4LF_RingLight, bChkBoxLvl4LF_RingLight)
        SyncCheckBoxState(chkLvl5LL_RingLight, bChkBoxLvl5LL_RingLight)
    End Sub
    ''' <summary>
    ''' Maps a Boolean onto the two-state CheckState and never sets Indeterminate. CheckBox is a
    ''' reference type, so passing it ByVal still changes the form control.
    ''' </summary>
    Private Sub SyncCheckBoxState(ByVal chkBox As CheckBox, ByVal bChecked As Boolean)
        If (bChecked) Then
            chkBox.CheckState = CheckState.Checked
        Else
            chkBox.CheckState = CheckState.Unchecked
        End If
    End Sub
#End Region

    ''''''''''''''''''' BACKUP CTRL
    Public Sub FindCurrSysItemsLL()
        ' set default config 
        mszSelSysLL = LvlPartNosZ(0, MIVANEX_LEVEL.LVL5_LOWER_LENS)
        ' Caches the current branch-0 lower-lens part, with its component row and type, in the
        ' mszSelSysLL and mnSelSysLL fields. GetCurrSysItems returns these cached values, so this
        ' must run after a part change and before they are read.
        Dim nTypePara As Integer
        MivanexLensLowerCompRowFromPartCode(mszSelSysLL, mnSelSysLLRow, nTypePara)
        mnSelSysLLType = nTypePara
    End Sub
    Public Sub FindCurrSysItemsCTBr1()
        ' set default config 
        mszSelSysCTBr1 = LvlPartNosZ(0, MIVANEX_LEVEL.LVL2_CAMERA_TUBE)
        ' Same caching as for the lower lens, here for the branch-0 camera tube.
        Dim nTypePara As Integer
        MivanexCamTubeCompRowFromPartCode(mszSelSysCTBr1, mnSelSysCTBr1Row, nTypePara)
        mnSelSysCTBr1Type = nTypePara
    End Sub
    Public Sub FindCurrSysItemsCTBr2()
        ' set default config 
        mszSelSysCTBr2 = LvlPartNosZ(1, MIVANEX_LEVEL.LVL2_CAMERA_TUBE)
        ' Caches the branch-1 camera tube; together with the branch-0 routine it fills both
        ' camera-tube slots that GetCurrSysItems returns.
        Dim nTypePara As Integer
        MivanexCamTubeCompRowFromPartCode(mszSelSysCTBr2, mnSelSysCTBr2Row, nTypePara)
        mnSelSysCTBr2Type = nTypePara
    End Sub

    ''' <summary>
    ''' Builds the lens-type record by looking up the row and type of the lower lens and of both
    ''' camera tubes. The part numbers used come from the current level settings (branch 0 for the
    ''' lower lens, branches 0 and 1 for the camera tubes), and these replace the initial values
    ''' before any lookup.
    ''' </summary>
    Public Function getVigFOVDrgInfo(ByVal lSystem As Long) As SystemMivanexVignet.VignetFOVData_MivanexLensTypesNums
        Dim szLowerLens As String = GetSysDataLensPartNos(lSystem) ' get default part nos string (for only the system components) from DB
        Dim szCamTubeBr1 As String = "#" ' dummy string to be passed in arrays as "no component data" from component arrays
        Dim szCamTubeBr2 As String = "#" ' dummy string to be passed in arrays as "no component data" from component arrays
        ' fill out partNos for respective branches and then get the setup types for lookups in other functions 
        szLowerLens = LvlPartNosZ(0, MIVANEX_LEVEL.LVL5_LOWER_LENS)
        szCamTubeBr1 = LvlPartNosZ(0, MIVANEX_LEVEL.LVL2_CAMERA_TUBE)
        szCamTubeBr2 = LvlPartNosZ(1, MIVANEX_LEVEL.LVL2_CAMERA_TUBE)
        Dim tVigFOVInfo As SystemMivanexVignet.VignetFOVData_MivanexLensTypesNums
        MivanexLensLowerCompRowFromPartCode(szLowerLens, tVigFOVInfo.nItemLL, tVigFOVInfo.nTypeLL)
        MivanexCamTubeCompRowFromPartCode(szCamTubeBr1, tVigFOVInfo.nItemCT_Br1, tVigFOVInfo.nTypeCT_Br1)
        MivanexCamTubeCompRowFromPartCode(szCamTubeBr2, tVigFOVInfo.nItemCT_Br2, tVigFOVInfo.nTypeCT_Br2)
        ' The record goes back by value, so the caller gets three row/type pairs in one structure.
        getVigFOVDrgInfo = tVigFOVInfo
    End Function
    ''' <summary>
    ''' Copies out the values cached by the FindCurrSysItems routines without looking anything up
    ''' again, so it reports whatever those routines last stored.
    ''' </summary>
    Public Sub GetCurrSysItems(ByRef szLowerLens As String, ByRef nSelSysLLRow As Integer, ByRef nSelSysLLType As MIVANEX_SETUP_TYPE_COL_LENS_LOWER, ByRef szCamTubeBr1 As String, ByRef nSelSysCTBr1Row As Integer, ByRef nSelSysCTBr1Type As MIVANEX_SETUP_TYPE_ROW_CAM_TUBE, ByRef szCamTubeBr2 As String, ByRef nSelSysCTBr2Row As Integer, ByRef nSelSysCTBr2Type As MIVANEX_SETUP_TYPE_ROW_CAM_TUBE)
        szLowerLens = mszSelSysLL ' default LOWER LENS
        nSelSysLLType = mnSelSysLLType
        nSelSysLLRow = mnSelSysLLRow  ' typical 0-> 
        szCamTubeBr1 = mszSelSysCTBr1
        nSelSysCTBr1Type = mnSelSysCTBr1Type
        nSelSysCTBr1Row = mnSelSysCTBr1Row ' typical 0->
        szCamTubeBr2 = mszSelSysCTBr2
        nSelSysCTBr2Type = mnSelSysCTBr2Type
        nSelSysCTBr2Row = mnSelSysCTBr2Row ' typical 0->
    End Sub

    ' -------------------------------------------------------------------------------------------'
    Public Sub SetupMivanexLensCompsOLD(ByRef tLensObjStandard() As TempLensDataMivanexComp, ByRef tLensObjMicroscope() As TempLensDataMivanexComp, ByRef tLensCamTube() As TempLensDataMivanexComp, ByRef tLensCamTubeMini() As TempLensDataMivanexComp)
        ' Each call passes one array slot, a part code, a magnification, the sWD and sEFL values,
        ' and a caption. The caption is the magnification text plus the current section suffix, so
        ' "0.4x" & " Lower Lens" gives "0.4x Lower Lens".
        Dim szSection As String = " Lower Lens"
        SetupMivanexLensCompOneOLD(tLensObjStandard(0), OPTM_GR5_LENS_0_4x, 0.4, 490, 500, "0.4x" & szSection) ' 0.400
        SetupMivanexLensCompOneOLD(tLensObjStandard(1), OPTM_GR5_LENS_0_5x, 0.5, 390, 400, "0.5x" & szSection) ' 0.500
        SetupMivanexLensCompOneOLD(tLensObjStandard(2), OPTM_GR5_LENS_0_67x, 0.67, 290, 300, "0.67x" & szSection) ' 0.670
        SetupMivanexLensCompOneOLD(tLensObjStandard(3), OPTM_GR5_LENS_1_0x, 1, 190, 200, "1x" & szSection) ' 1.000
        SetupMivanexLensCompOneOLD(tLensObjStandard(4), OPTM_GR5_LENS_1_25x, 1.25, 155, 160, "1.25x" & szSection)
        SetupMivanexLensCompOneOLD(tLensObjStandard(5), OPTM_GR5_LENS_1_43x, 1.43, 135, 140, "1.43x" & szSection)
        SetupMivanexLensCompOneOLD(tLensObjStandard(6), OPTM_GR5_LENS_1_67x, 1.67, 110, 120, "1.67x" & szSection)
        SetupMivanexLensCompOneOLD(tLensObjStandard(7), OPTM_GR5_LENS_2_0x, 2, 95, 100, "2x" & szSection)
        SetupMivanexLensCompOneOLD(tLensObjStandard(8), OPTM_GR5_LENS_3_0x, 3, 50, 67, "3x" & szSection)
        SetupMivanexLensCompOneOLD(tLensObjStandard(9), OPTM_GR5_LENS_4_0x, 4, 32, 50, "4x" & szSection)
        ' szSection is switched between groups. The M Plan Apo entries take tLensObjMicroscope
        ' slots 0 to 4, and the HiRes entries continue in the same array at slots 5 to 7.
        szSection = " M Plan Apo"
        SetupMivanexLensCompOneOLD(tLensObjMicroscope(0), OPTM_GR5_LENS_LWD_APO_2x, 2, 34, 100, "2x" & szSection) '  2.000
        SetupMivanexLensCompOneOLD(tLensObjMicroscope(1), OPTM_GR5_LENS_LWD_APO_5x, 5, 41, MIVANEX_UNIT_HEIGHT_MIN, "5x" & szSection) ' 5.000
        SetupMivanexLensCompOneOLD(tLensObjMicroscope(2), OPTM_GR5_LENS_LWD_APO_10x, 10, 34, 20, "10x" & szSection) '10.000
        SetupMivanexLensCompOneOLD(tLensObjMicroscope(3), OPTM_GR5_LENS_LWD_APO_20x, 20, 20, 10, "20x" & szSection)
        SetupMivanexLensCompOneOLD(tLensObjMicroscope(4), OPTM_GR5_LENS_LWD_APO_50x, 50, 13, 4, "50x" & szSection)
        szSection = " HiRes"
        SetupMivanexLensCompOneOLD(tLensObjMicroscope(5), OPTM_GR5_LENS_LWD_HIRES_5x, 5, 34, MIVANEX_UNIT_HEIGHT_MIN, "5x" & szSection)
        SetupMivanexLensCompOneOLD(tLensObjMicroscope(6), OPTM_GR5_LENS_LWD_HIRES_10x, 10, 19, 20, "10x" & szSection)
        SetupMivanexLensCompOneOLD(tLensObjMicroscope(7), OPTM_GR5_LENS_LWD_HIRES_20x, 20, 13, 10, "20x" & szSection) '20.000
        szSection = " CamTube"
        ' Camera-tube rows pass 0 for sWD and differ only in magnification, sEFL and caption.
        SetupMivanexLensCompOneOLD(tLensCamTube(0), OPTM_GR2_CAMTUBE_0_4x, 0.4, 0, 80, "0.4x" & szSection)
        SetupMivanexLensCompOneOLD(tLensCamTube(1), OPTM_GR2_CAMTUBE_0_5x, 0.5, 0, 100, "0.5x" & szSection)
        SetupMivanexLensCompOneOLD(tLensCamTube(2), OPTM_GR2_CAMTUBE_0_6x, 0.6, 0, 120, "0.6x" & szSection)
        SetupMivanexLensCompOneOLD(tLensCamTube(3), OPTM_GR2_CAMTUBE_0_8x, 0.8, 0, 160, "0.8x" & szSection)
        SetupMivanexLensCompOneOLD(tLensCamTube(4), OPTM_GR2_CAMTUBE_1_0x, 1, 0, 200, "1x" & szSection) ' 1.000
        szSection = " MiniCT"
        SetupMivanexLensCompOneOLD(tLensCamTubeMini(0), OPTM_GR2_CAMTUBEMINI_0_8x, 0.8, 0, 160, "0.8x" & szSection)
        SetupMivanexLensCompOneOLD(tLensCamTubeMini(1), OPTM_GR2_CAMTUBEMINI_1_0x, 1, 0, 200, "1x" & szSection) ' 1.000
        SetupMivanexLensCompOneOLD(tLensCamTubeMini(2), OPTM_GR2_CAMTUBEMINI_1_5x, 1.5, 0, 300, "1.5x" & szSection)
        SetupMivanexLensCompOneOLD(tLensCamTubeMini(3), OPTM_GR2_CAMTUBEMINI_2_0x, 2, 0, 400, "2x" & szSection)
        SetupMivanexLensCompOneOLD(tLensCamTubeMini(4), OPTM_GR2_CAMTUBEMINI_2_5x, 2.5, 0, 500, "2.5x" & szSection)
        SetupMivanexLensCompOneOLD(tLensCamTubeMini(5), OPTM_GR2_CAMTUBEMINI_3_0x, 3, 0, 600, "3x" & szSection)
    End Sub
    Private Sub SetupMivanexLensCompOneOLD(ByRef tComp As TempLensDataMivanexComp, ByVal szPartNos As String, ByVal sMag As Single, ByVal sWD As Single, ByVal sEFL As Single, ByVal szCaption As String)
        ' setup one unit into a passed by reference temp compoonent
    End Sub
    ' new get part codes
    Private Function GetPartCodeForListItem(ByVal colToChk As Collection, ByVal nItemInList As Integer) As String
        ' VB Collections are one-based, so the list position is shifted by CNV_INDEX_LIST_TO_VBCOL
        ' before use. A position past the end returns an empty string instead of raising an error.
        Dim nItemInCol As Integer = nItemInList + CNV_INDEX_LIST_TO_VBCOL
        If (nItemInCol > colToChk.Count) Then
            GetPartCodeForListItem = ""
            Exit Function
        End If
        GetPartCodeForListItem = CStr(colToChk(nItemInCol))
    End Function
    ''' <summary>
    ''' Picks the part-code collection for a level. Only the zoom-module level depends on nBranch;
    ''' the other levels share one collection across branches.
    ''' </summary>
    Private Function GetPartsColforLevel(ByVal nBranch As Integer, ByVal nLevel As MIVANEX_LEVEL) As Collection
        Dim colRtn As Collection
        colRtn = Nothing
        Select Case nLevel
            Case MIVANEX_LEVEL.LVL1_CAMERA_ADAPTER
                colRtn = mcolPartsLvl1CA
            Case MIVANEX_LEVEL.LVL2_CAMERA_TUBE
                colRtn = mcolPartsLvl2CT
            Case MIVANEX_LEVEL.LVL3_ZOOM_MODULE
                colRtn = Lvl3ZM_TypesCollection(nBranch)
            Case MIVANEX_LEVEL.LVL4_LOWER_MODULE
                colRtn = mcolPartsLvl4LF
            Case MIVANEX_LEVEL.LVL5_LOWER_LENS
                colRtn = mcolPartsLvl5LL
            Case Else
                ' An unknown level gets a new empty Collection instead of Nothing, so callers can
                ' read Count and loop over it without a null check.
                colRtn = New Collection
        End Select
        GetPartsColforLevel = colRtn
    End Function
    ''' <summary>
    ''' Searches the one-based collection in order. When a code appears twice the first match wins,
    ''' and its index is shifted back by CNV_INDEX_VBCOL_TO_LIST. The result is -1 when the code is
    ''' absent or the collection is empty.
    ''' </summary>
    Private Function GetListItemFromPartCode(ByVal colToChk As Collection, ByVal szPartCode As String) As Integer
        Dim nCount As Integer = colToChk.Count
        Dim nItemInsideCol As Integer
        For nItemInsideCol = 1 To nCount
            If szPartCode = colToChk(nItemInsideCol) Then
                GetListItemFromPartCode = nItemInsideCol + CNV_INDEX_VBCOL_TO_LIST
                Exit Function
            End If
        Next
        GetListItemFromPartCode = -1
    End Function
    ' new get part codes
    Private Sub SetupListBoxFromColConfigType(ByVal colSrc As Collection, ByRef lstBoxTrg As ListBox)
        'fill list sourced from a part code collection
        Dim nCount As Integer = colSrc.Count
        ' Fills the list with the raw part codes. Each ListBoxItem's data value is .Items.Count
        ' taken before the add, so after the clear the items get 0, 1, 2 and so on, matching their
        ' list positions.
        Dim nItemInsideCol As Integer
        With lstBoxTrg
            Dim szPartCode As String
            ' clear down the list
            .Items().Clear()
            For nItemInsideCol = 1 To nCount
                szPartCode = CStr(colSrc(nItemInsideCol))
                .Items.Add(New Compatibility.VB6.ListBoxItem(szPartCode, .Items.Count))
            Next
        End With
    End Sub
    ''' <summary>
    ''' Works like SetupListBoxFromColConfigType, but each line shows the part description as well
    ''' as the code, and the items keep collection order.
    ''' </summary>
    Private Sub SetupListBoxFromColParts(ByVal colSrc As Collection, ByRef lstBoxTrg As ListBox)
        'fill list sourced from a part code collection
        ' adds part description to the target list 
        Dim nCount As Integer = colSrc.Count
        Dim nItemInsideCol As Integer

        'fill list
        With lstBoxTrg
            ' clear down the list
            .Items().Clear()
            For nItemInsideCol = 1 To nCount
                listAddItemWithPartDesc(CStr(colSrc(nItemInsideCol)), lstBoxTrg)
            Next
        End With
    End Sub

    Private Sub listAddItemWithPartDesc(ByVal szPartCode As String, ByRef lstBox As ListBox)
        ' The line text is the description, a colon and the UI form of the code. A code missing
        ' from the dictionary gets an empty description, so its line starts with ": ".
        Dim szPartCodeCustom As String = CustomPartNos_UIOnly(szPartCode)
        Dim szItemString As String = Mivanex_PartDesc(szPartCode) & ": " & szPartCodeCustom
        lstBox.Items.Add(New Compatibility.VB6.ListBoxItem(szItemString, lstBox.Items.Count))
    End Sub

    Private Sub zz_mivanex_part_cases()
    End Sub
    Public Sub ConfigMakeNew()
        mszInitSysPartNos = ""
        ' Clears the initial part-number string and replaces the module configuration with a fresh
        ' MivanexConfig built with True.
        Dim tConfigNew As MivanexConfig = New MivanexConfig(True)
        mtSysConfig = tConfigNew
    End Sub

    ' part number functions 
    Public Sub Mivanex_PartDescDictionarySetup()
        ' Setup on startup of the dictionary of part #'s & descriptions
        If mdictionParts.Count > 0 Then Exit Sub
        ' GROUP 6 -- macro only lens
        SavePartInDictionary(OPTM_GR6_LENS_MACRO)
        'group 5: optics & lens objectives
        SavePartInDictionary(OPTM_GR5_LENS_0_4x)
        ' Each code is stored once with its PartDescInitial text. The Count check at the start
        ' makes any later call return at once instead of adding the same keys again.
        SavePartInDictionary(OPTM_GR5_LENS_0_5x)
        SavePartInDictionary(OPTM_GR5_LENS_0_67x)
        SavePartInDictionary(OPTM_GR5_LENS_1_0x)
        SavePartInDictionary(OPTM_GR5_LENS_1_25x)
        SavePartInDictionary(OPTM_GR5_LENS_1_43x)
        SavePartInDictionary(OPTM_GR5_LENS_1_67x)
        SavePartInDictionary(OPTM_GR5_LENS_2_0x)
        SavePartInDictionary(OPTM_GR5_LENS_3_0x)
        SavePartInDictionary(OPTM_GR5_LENS_4_0x)
        SavePartInDictionary(OPTM_GR5_LENS_ADAPTER)
        SavePartInDictionary(OPTM_GR5_LENS_LWD_APO_2x)
        SavePartInDictionary(OPTM_GR5_LENS_LWD_APO_5x)
        SavePartInDictionary(OPTM_GR5_LENS_LWD_APO_10x)
        SavePartInDictionary(OPTM_GR5_LENS_LWD_APO_20x)
        SavePartInDictionary(OPTM_GR5_LENS_LWD_APO_50x)
        SavePartInDictionary(OPTM_GR5_LENS_LWD_HIRES_5x)
        SavePartInDictionary(OPTM_GR5_LENS_LWD_HIRES_10x)
        SavePartInDictionary(OPTM_GR5_LENS_LWD_HIRES_20x)
        ' group 4: LENS & FOCUS parts
        SavePartInDictionary(OPTM_GR4_LFMOD_15MMFOCUS_MANUAL)
        SavePartInDictionary(OPTM_GR4_LFMOD_15MMFOCUS_STEPPER)
        SavePartInDictionary(OPTM_GR4_LFMOD_BASIC)
        SavePartInDictionary(OPTM_GR4_LFMOD_FLUOR_HOLDER_LOWER)
        SavePartInDictionary(OPTM_GR4_LFMOD_FLUOR_HOLDER_UPPER)
        SavePartInDictionary(OPTM_GR4_LFMOD_COAXILLUM)
        SavePartInDictionary(OPTM_GR4_LFMOD_COAXILLUM_ANALYZER)
        SavePartInDictionary(OPTM_GR4_LFMOD_COAXILLUM_5MMFOCUS_MANUAL)
        SavePartInDictionary(OPTM_GR4_LFMOD_COAXILLUM_ANALYZER_5MMFOCUS_MANUAL)
        SavePartInDictionary(OPTM_GR4_LFMOD_COAXILLUM_5MMFOCUS_STEPPER)
        SavePartInDictionary(OPTM_GR4_LFMOD_COAXILLUM_ANALYZER_5MMFOCUS_STEPPER)
        SavePartInDictionary(OPTM_GR4_LFMOD_TUNABLE_LENS_FOCUS_MOD)
        'group 3: zoom modules
        SavePartInDictionary(OPTM_GR3_ZOOMMOD_7_1_MANUAL)
        SavePartInDictionary(OPTM_GR3_ZOOMMOD_7_1_MANUAL_DETENT)
        SavePartInDictionary(OPTM_GR3_ZOOMMOD_7_1_STEPPER)
        SavePartInDictionary("35-07-20-000")
        SavePartInDictionary(OPTM_GR3_ZOOMMOD_12_1_MANUAL)
        SavePartInDictionary(OPTM_GR3_ZOOMMOD_12_1_MANUAL_DETENT)
        SavePartInDictionary(OPTM_GR3_ZOOMMOD_12_1_STEPPER)
        SavePartInDictionary(OPTM_GR3_ZOOMMOD_12_1_FETURA)
        ' group 2: camera tubes
        SavePartInDictionary(OPTM_GR2_CAMTUBE_0_4x)
        SavePartInDictionary(OPTM_GR2_CAMTUBE_0_5x)
        SavePartInDictionary(OPTM_GR2_CAMTUBE_0_6x)
        SavePartInDictionary(OPTM_GR2_CAMTUBE_0_8x)
        SavePartInDictionary(OPTM_GR2_CAMTUBE_1_0x)
        SavePartInDictionary(OPTM_GR2_CAMTUBEMINI_0_8x)
        SavePartInDictionary(OPTM_GR2_CAMTUBEMINI_1_0x)
        SavePartInDictionary(OPTM_GR2_CAMTUBEMINI_1_5x)
        SavePartInDictionary(OPTM_GR2_CAMTUBEMINI_2_0x)
        SavePartInDictionary(OPTM_GR2_CAMTUBEMINI_2_5x)
        SavePartInDictionary(OPTM_GR2_CAMTUBEMINI_3_0x)
        SavePartInDictionary(OPTM_GR2_CAMTUBE_CLAMP)
        ' group 1: camera adapters
        SavePartInDictionary(OPTM_GR1_CAMADAPT_EOS)
        SavePartInDictionary(OPTM_GR1_CAMADAPT_F)
        SavePartInDictionary(OPTM_GR1_CAMADAPT_C)
        SavePartInDictionary(OPTM_GR1_CAMADAPT_4_3)
        SavePartInDictionary(OPTM_GR1_CAMADAPT_4_3_MICRO)
        SavePartInDictionary(OPTM_GR1_CAMADAPT_SONY)
        SavePartInDictionary(OPTM_GR1_CAMADAPT_PENTAX_K)
        ' = accessories 
        SavePartInDictionary(OPTM_ACCESSORY_50_50_CUBE)
        SavePartInDictionary(OPTM_ACCESSORY_MIRROR_CUBE)
        SavePartInDictionary(OPTM_ACCESSORY_MIRROR_CUBE_ADAPTER)
        SavePartInDictionary(OPTM_ACCESSORY_INLINE_MOUNT)
        SavePartInDictionary(OPTM_ACCESSORY_25MM_FILTER_HOLDER)
        SavePartInDictionary(OPTM_ACCESSORY_ADJUSTABLE_IRIS)
        ' = lights
        ' LED
        SavePartInDictionary(MIVANEX_LIGHT_COAX_LED)
        SavePartInDictionary(MIVANEX_LIGHT_COAX_LED_90deg)
        ' fiber light
        SavePartInDictionary(MIVANEX_LIGHT_COAX_HALO_POLARISER)
        SavePartInDictionary(MIVANEX_LIGHT_COAX_HALO_LAMPHOUSE)
        SavePartInDictionary(MIVANEX_LIGHT_COAX_HALO_FIBER_ADAPTER)
        SavePartInDictionary(MIVANEX_LIGHT_COAX_HALO_FIBER)
        SavePartInDictionary(MIVANEX_LIGHT_FIBRE_HALO_SOURCE_110V)
        SavePartInDictionary(MIVANEX_LIGHT_FIBRE_HALO_SOURCE_220V)
        SavePartInDictionary(MIVANEX_LIGHT_FIBRE_LED_SOURCE)
        ' angle ring light whole type
        SavePartInDictionary(MIVANEX_LIGHT_OBLIQ_RING_LED)
        SavePartInDictionary(MIVANEX_LIGHT_OBLIQ_RING_LED_ADAPTER)
        SavePartInDictionary(MIVANEX_LIGHT_OBLIQ_RING_HALO_FIBER)
        SavePartInDictionary(MIVANEX_LIGHT_OBLIQ_RING_HALO_FIBER_ADAPTER)
        SavePartInDictionary(MIVANEX_LIGHT_OBLIQ_RING_HALO_FIBER_OBJ)
        ' = controls
        SavePartInDictionary(MIVANEX_CONTROL_POWER)
        SavePartInDictionary(MIVANEX_CONTROL_OEM_BOARD)
        SavePartInDictionary(MIVANEX_CONTROL_FOCUS_ADAPTER_BOARD)
        SavePartInDictionary(MIVANEX_CONTROL_CORD_USA)
        SavePartInDictionary(MIVANEX_CONTROL_CORD_EU)
        SavePartInDictionary(MIVANEX_CONTROL_CORD_UK)
        ' = stand type part codes
        SavePartInDictionary(MIVANEX_STAND_X95)
        ' = other types 
        SavePartInDictionary(OPTM_PRINT_EMPTY)
    End Sub
    Private Sub SavePartInDictionary(ByVal szKey As String)
        ' The description is computed once here, so later lookups through Mivanex_PartDesc read
        ' the stored text without calling PartDescInitial again.
        mdictionParts.Add(szKey, PartDescInitial(szKey))
    End Sub
    Public Function Mivanex_PartDesc(ByVal szPartCode As String) As String
        ' outputs the part description for an Mivanex part (empty for unknown parts)
        If mdictionParts.ContainsKey(szPartCode) Then
            ' A code that is not in the dictionary gives an empty description instead of an error,
            ' which listAddItemWithPartDesc relies on when it builds list lines.
            Mivanex_PartDesc = mdictionParts.Item(szPartCode)
        Else
            Mivanex_PartDesc = ""
        End If
    End Function
    Private Function IsTrueMivanexPart(ByVal szPartCode As String) As Boolean
        ' Checks whether the dictionary contains the part code
        ' then does some fail safe on any list creates 
        Dim bRtn As Boolean = mdictionParts.ContainsKey(szPartCode)
        ' A known code returns True at once. An unknown code returns False, and the warning box
        ' appears only when the trimmed code is not blank, so blank entries fail quietly.
        If bRtn Then
            IsTrueMivanexPart = True
            Exit Function
        Else
            If Not (Trim(szPartCode) = "") Then
                MsgBox("True Mivanex Part? " & szPartCode & " not in database", MsgBoxStyle.Exclamation)
            End If
            IsTrueMivanexPart = False
        End If
    End Function

End Module
