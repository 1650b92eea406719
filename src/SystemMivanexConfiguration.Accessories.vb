' Holds the accessory, part-number and motor-control helpers of the shared system configuration,
' all reading and writing the module-level mtSysConfig record and the option lists and collections
' kept beside it. Part selections go in through LvlPartNosSet, which also recomputes the
' stepper-motor zoom flag, and come out as list indexes, captions, labels and list-box rows for
' the setup UI. The OClone overloads build an independent copy of a whole configuration, branch by
' branch and accessory by accessory, so edits can be reverted or cancelled. The option lists and
' type collections are built lazily behind once-only flags or an override switch, so later
' refreshes must be requested explicitly.
Partial Module SystemMivanexConfiguration

    Public Property ControlMotorLvl3Zoom(ByVal nBranch As Integer) As Boolean
        Get
            ' The branch argument is mapped through BranchLvl3 before indexing tBranch, so the
            ' flag is stored on whichever branch owns the zoom level.
            Return mtSysConfig.tBranch(BranchLvl3(nBranch)).bControlMotorZoom
        End Get
        Private Set(ByVal value As Boolean)
            ' The setter is private, so the flag can only change from inside this module, through
            ' ControlMotorLvl3ZoomSetByPart.
            mtSysConfig.tBranch(BranchLvl3(nBranch)).bControlMotorZoom = value
        End Set
    End Property

    Private Sub ControlMotorLvl3ZoomSetByPart(ByVal szPart As String, ByVal nBranch As Integer)
        Dim nBr As Integer = BranchLvl3(nBranch)
        ' The flag is True only for the two stepper zoom parts and the Fetura zoom part; any other
        ' code, including an empty or unknown one, turns it off.
        If szPart = OPTM_GR3_ZOOMMOD_7_1_STEPPER Or szPart = OPTM_GR3_ZOOMMOD_12_1_STEPPER Or szPart = OPTM_GR3_ZOOMMOD_12_1_FETURA Then
            ControlMotorLvl3Zoom(nBr) = True
        Else
            ControlMotorLvl3Zoom(nBr) = False
        End If
    End Sub

    Private Property ControlMotorLvl4Focus As Boolean
        Get
            ' A single system-wide flag, not stored per branch like the zoom motor flag.
            Return mtSysConfig.bControlMotorFocus
        End Get
        Set(ByVal value As Boolean)
            mtSysConfig.bControlMotorFocus = value
        End Set
    End Property

    Private Sub ControlMotorLvl4FocusSetByPart(ByVal szPart As String)
        ' True only for the three stepper focus modules; every other part code clears the flag.
        If szPart = OPTM_GR4_LFMOD_15MMFOCUS_STEPPER Or szPart = OPTM_GR4_LFMOD_COAXILLUM_5MMFOCUS_STEPPER Or szPart = OPTM_GR4_LFMOD_COAXILLUM_ANALYZER_5MMFOCUS_STEPPER Then
            ControlMotorLvl4Focus = True
        Else
            ControlMotorLvl4Focus = False
        End If
    End Sub

    Public Property LvlPartNosZ(ByVal nBranch As Integer, ByVal nLevel As MIVANEX_LEVEL) As String
        Get
            ' Reads the part code stored for the branch and level; stored values are written
            ' through LvlPartNosSet.
            Return mtSysConfig.tBranch(nBranch).szStagePart(nLevel)
        End Get
        Private Set(ByVal szPart As String)
        End Set
    End Property

    Public Sub LvlPartNosSet(ByVal nBranch As Integer, ByVal nLevel As MIVANEX_LEVEL, ByVal szPart As String)
        ' The part code is stored first, and only then does the zoom level recompute its motor
        ' flag from that code.
        mtSysConfig.tBranch(nBranch).szStagePart(nLevel) = szPart
        ' Only the zoom module level updates a motor flag here; parts stored for other levels
        ' leave both motor flags as they were.
        If nLevel = MIVANEX_LEVEL.LVL3_ZOOM_MODULE Then ControlMotorLvl3ZoomSetByPart(szPart, nBranch)
    End Sub

    'Retrieve system configuration attributes for selected branch. (All levels)
    Public Function LvlPartNosListItem(ByVal nBranch As Integer, ByVal nLevel As MIVANEX_LEVEL) As Integer
        ' Turns the stored part code into its position in the level's parts collection, so a
        ' dropdown can reselect the current part.
        Dim partCode As String = LvlPartNosZ(nBranch, nLevel)
        Dim col As Collection = GetPartsColforLevel(nBranch, nLevel)
        Dim nItem As Integer = GetListItemFromPartCode(col, partCode)
        Return nItem
    End Function

    Public Function AccessoryCaption(ByVal nBranch As Integer, ByVal nLevelAccess As MIVANEX_ACCESS_LIST) As String
        Dim szCaption As String = ""
        Dim szBr As String
        ' Only branch 0 is called "Branch ONE"; any other value, not just 1, gets "Branch TWO".
        If nBranch = 0 Then szBr = "Branch ONE:" Else szBr = "Branch TWO:" ' friendlier for end user

        ' Each access level gets a fixed first line, and dual layouts add a second line. For
        ' example, LVL2CT_SPL_ABOVE under OCT1 on branch 1 gives the camera tube text, a new line,
        ' then "Branch TWO: above the beam splitter". Under any other layout only the first line
        ' is returned.
        Select Case nLevelAccess
            Case MIVANEX_ACCESS_LIST.LVL2CT_SPL_ABOVE
                szCaption = "Accessories between the camera tube and the zoom/mag module "
                Select Case ConfigTypeLayout
                    Case MIVANEX_CONFIG_TYPE_LAYOUT.OCT1_DUAL_IN_LVL2CT
                        szCaption = szCaption & vbNewLine & szBr & " above the beam splitter"
                    Case MIVANEX_CONFIG_TYPE_LAYOUT.OCT2_DUAL_IN_LVL3ZM
                        szCaption = szCaption & vbNewLine & szBr
                End Select
            Case MIVANEX_ACCESS_LIST.LVL2CT_SPL_BELOW
                szCaption = "Accessories between the camera tube and the zoom/mag module "
                Select Case ConfigTypeLayout
                    Case MIVANEX_CONFIG_TYPE_LAYOUT.OCT1_DUAL_IN_LVL2CT
                        szCaption = szCaption & vbNewLine & "Below the beam splitter"
                    Case MIVANEX_CONFIG_TYPE_LAYOUT.OCT2_DUAL_IN_LVL3ZM
                        'not valid
                End Select
            Case MIVANEX_ACCESS_LIST.LVL3ZM_SPL_ABOVE
                szCaption = "Accessories between the zoom/mag module and the lower function module "
                Select Case ConfigTypeLayout
                    Case MIVANEX_CONFIG_TYPE_LAYOUT.OCT1_DUAL_IN_LVL2CT
                        'not valid
                    Case MIVANEX_CONFIG_TYPE_LAYOUT.OCT2_DUAL_IN_LVL3ZM
                        szCaption = szCaption & vbNewLine & szBr & " above the beam splitter"
                End Select
            Case MIVANEX_ACCESS_LIST.LVL3ZM_SPL_BELOW
                szCaption = "Accessories between the zoom/mag module and the lower function module "
                Select Case ConfigTypeLayout
                    Case MIVANEX_CONFIG_TYPE_LAYOUT.OCT1_DUAL_IN_LVL2CT
                        'not valid...
                    Case MIVANEX_CONFIG_TYPE_LAYOUT.OCT2_DUAL_IN_LVL3ZM
                        szCaption = szCaption & vbNewLine & " Below the beam splitter"
                End Select
            Case MIVANEX_ACCESS_LIST.LVL4LW
                szCaption = "Accessories between the lower function module and the lower lens "
            Case MIVANEX_ACCESS_LIST.LVL5LL
                szCaption = "Accessories beneath the lower lens "
        End Select

        ' An access level not matched above returns the empty string.
        Return szCaption
    End Function

    Public Property AccessoryList(ByVal nBranch As Integer, ByVal nLevel As MIVANEX_ACCESS_LIST) As List(Of MivanexAccessory)
        Get
            ' Returns the branch's own list object, so adding to or removing from it changes the
            ' live configuration directly.
            Return mtSysConfig.tBranch(nBranch).listLvlAccess(nLevel)
        End Get
        Set(ByVal list As List(Of MivanexAccessory))
            ' Replaces the stored reference; the list passed in becomes the branch's list without
            ' being copied.
            mtSysConfig.tBranch(nBranch).listLvlAccess(nLevel) = list
        End Set
    End Property

    Public Property AccessoryListOptions(ByVal nLevel As MIVANEX_LEVEL) As List(Of MivanexAccessory)
        Get
            ' These are the per-level choices offered to the user, shared by both branches and
            ' built by AccessoriesSetupLists.
            Return mListAccessLvl(nLevel)
        End Get
        Set(ByVal list As List(Of MivanexAccessory))
            mListAccessLvl(nLevel) = list
        End Set
    End Property

    'clone for control control fidelity to action revert and cancel
    Public Function OClone(ByVal tConfigSrc As MivanexConfig) As MivanexConfig
        ' Any field not copied below keeps the value given by the MivanexConfig(True) constructor,
        ' so a new field added to the record must also be copied here.
        Dim tConfigTgt As New MivanexConfig(True)
        tConfigTgt.nConfigTypeLayout = tConfigSrc.nConfigTypeLayout
        tConfigTgt.nConfigTypeAnalysis = tConfigSrc.nConfigTypeAnalysis
        tConfigTgt.nConfigTypeLighting = tConfigSrc.nConfigTypeLighting
        tConfigTgt.bControlMotorFocus = tConfigSrc.bControlMotorFocus
        tConfigTgt.bMirrorCubeBr2LRCorrect = tConfigSrc.bMirrorCubeBr2LRCorrect
        tConfigTgt.bMirrorCubeBrLVL5Tip = tConfigSrc.bMirrorCubeBrLVL5Tip

        'branches
        tConfigTgt.tBranch(0) = OClone(tConfigSrc.tBranch(0))
        ' Each branch is deep-copied through the branch overload, so edits to the clone's part
        ' arrays and accessory lists never reach the source.
        tConfigTgt.tBranch(1) = OClone(tConfigSrc.tBranch(1))

        'Lens focus module
        tConfigTgt.bTunableLensFocusModule = tConfigSrc.bTunableLensFocusModule

        'Light Control (arrays copied, so the clone does not share them with the source)
        tConfigTgt.nSysLightFormat = tConfigSrc.nSysLightFormat.Clone()
        tConfigTgt.bSysLightCoaxLEDPrism90 = tConfigSrc.bSysLightCoaxLEDPrism90
        tConfigTgt.bSysLightCoaxFiberPolariser = tConfigSrc.bSysLightCoaxFiberPolariser
        tConfigTgt.bSysLightFiberIllum220V = tConfigSrc.bSysLightFiberIllum220V.Clone()
        tConfigTgt.nSysLightFibreSource = tConfigSrc.nSysLightFibreSource.Clone()
        tConfigTgt.bSysLightUserSuppliedKit = tConfigSrc.bSysLightUserSuppliedKit.Clone()

        'Control Unit
        tConfigTgt.nSysCtrlUnit = tConfigSrc.nSysCtrlUnit
        tConfigTgt.nSysCtrlPowerCoord = tConfigSrc.nSysCtrlPowerCoord

        'ControlSystem Group
        tConfigTgt.nSysCtrlUnit = tConfigSrc.nSysCtrlUnit
        tConfigTgt.nSysCtrlPowerCoord = tConfigSrc.nSysCtrlPowerCoord

        'misc group
        tConfigTgt.bSysMisc95Stand = tConfigSrc.bSysMisc95Stand
        Return tConfigTgt
    End Function

    'private clone for branch level config
    Private Function OClone(ByVal tConfigSrc As MivanexConfigBranch) As MivanexConfigBranch
        Dim tConfigTgt As New MivanexConfigBranch(True)
        tConfigTgt.nConfigTypeZoom = tConfigSrc.nConfigTypeZoom

        'setup array parts
        Array.Copy(tConfigSrc.szStagePart, tConfigTgt.szStagePart, 5)

        'accessories
        Dim accessLvl As MIVANEX_ACCESS_LIST
        ' Walks every access list from LVL2CT_SPL_ABOVE to LVL5LL, which assumes those enum values
        ' form one contiguous range.
        For accessLvl = MIVANEX_ACCESS_LIST.LVL2CT_SPL_ABOVE To MIVANEX_ACCESS_LIST.LVL5LL
            ' Each list is rebuilt with new accessory objects, so the clone shares no list or
            ' element with the source.
            tConfigTgt.listLvlAccess(accessLvl) = OClone(tConfigSrc.listLvlAccess(accessLvl))
        Next

        'splitter & clamp
        tConfigTgt.szBeamSplitLvl2CT = tConfigSrc.szBeamSplitLvl2CT
        tConfigTgt.szBeamSplitLvl3ZM = tConfigSrc.szBeamSplitLvl3ZM
        tConfigTgt.bCameraTubeClamp = tConfigSrc.bCameraTubeClamp
        tConfigTgt.bControlMotorZoom = tConfigSrc.bControlMotorZoom
        Return tConfigTgt
    End Function

    Public Function OClone(ByVal tConfigSrc As List(Of MivanexAccessory)) As List(Of MivanexAccessory)
        Dim tConfigTgt As New List(Of MivanexAccessory)
        ' An empty source gives an empty new list; a Nothing source fails on Count.
        For x As Integer = 0 To tConfigSrc.Count - 1
            tConfigTgt.Add(OClone(tConfigSrc(x)))
        Next
        Return tConfigTgt
    End Function
    Public Function OClone(ByVal tConfigSrc As MivanexAccessory) As MivanexAccessory
        ' Only the part code, handedness and optimal flag are carried over; any other member of
        ' the accessory keeps its default value.
        Return New MivanexAccessory With {.szPartCode = tConfigSrc.szPartCode, .nHand = tConfigSrc.nHand, .bOptimalFoLevel = tConfigSrc.bOptimalFoLevel}
    End Function

    Public Sub ConfigTypesSetupCols()
        Dim nType As Integer = 0
        ' The guard flag makes the fill run once per session, so repeated calls do not duplicate
        ' entries.
        If Not mbConfigTypeColsSetup Then
            'layout
            Dim arrayCTLayoutEnums As Array = [Enum].GetValues(GetType(MIVANEX_CONFIG_TYPE_LAYOUT)) 'not very useful really
            Dim sz As String
            ' The enum values themselves are only counted; nType runs 0, 1, 2 and so on, so an
            ' enum with three values adds descriptions 0, 1 and 2 in that order.
            For Each sz In arrayCTLayoutEnums
                ColItemAdd(mcolConfigTypeLayout, ConfigTypeDescLayout(nType))
                nType = nType + 1
            Next

            nType = 0
            'zoom
            Dim arrayCTZoomEnums As Array = [Enum].GetValues(GetType(MIVANEX_CONFIG_TYPE_ZOOM))
            For Each sz In arrayCTZoomEnums
                ColItemAdd(mcolConfigTypeZoom, ConfigTypeDescZoom(nType))
                nType = nType + 1
            Next

            nType = 0
            'analysis
            Dim arrayCTAnalysis As Array = [Enum].GetValues(GetType(MIVANEX_CONFIG_TYPE_ANALYSIS))
            For Each sz In arrayCTAnalysis
                ColItemAdd(mcolConfigTypeAnalysis, ConfigTypeDescAnalysis(nType))
                nType = nType + 1
            Next

            nType = 0
            'lighting
            Dim arrayCTLighting As Array = [Enum].GetValues(GetType(MIVANEX_CONFIG_TYPE_LIGHTING))
            For Each sz In arrayCTLighting
                ColItemAdd(mcolConfigTypeLight, ConfigTypeDescLighting(nType))
                nType = nType + 1
            Next
            ' Set only after all four collections are filled.
            mbConfigTypeColsSetup = True
        End If
    End Sub

    Public Sub AccessoryFillLabel(ByRef lblToFill As Label, ByVal nBranch As Integer, ByVal nLevelAccess As MIVANEX_ACCESS_LIST)
        ' The label shows the branch's live list, so it must be refilled after that list changes.
        Dim col As List(Of MivanexAccessory) = AccessoryList(nBranch, nLevelAccess)
        Dim nCountOfAccessories As Integer = col.Count
        Dim s32IdxTo As Integer = nCountOfAccessories - 1

        Dim szPartCode As String
        Dim szInput As String = ""
        Dim szDisplay As String = ""
        Dim nNodeCnter As Integer
        Dim oOA As MivanexAccessory

        With lblToFill
            .Text = "" 'flush
            ' For two accessories the text is "desc1: input1", a new line, then "desc2: input2";
            ' no new line follows the last entry.
            If nCountOfAccessories > 0 Then 'list em
                For nNodeCnter = 0 To s32IdxTo
                    oOA = col(nNodeCnter)
                    szPartCode = oOA.szPartCode
                    szInput = CustomPartNos_UIOnly(szPartCode)
                    szDisplay = szDisplay & Mivanex_PartDesc(szPartCode) & ": " & szInput
                    If nNodeCnter < s32IdxTo Then szDisplay = szDisplay & vbNewLine
                Next
                .Text = szDisplay
            Else
                ' An empty list shows a prompt instead of a blank label.
                .Text = "Click to add accessories"
            End If
        End With
    End Sub

    Public Sub AccessoryFillListBox(ByVal lstToFill As ListBox, ByVal listData As List(Of MivanexAccessory))
        Dim nCountOfAccessories As Integer = listData.Count
        Dim s32IdxTo As Integer = nCountOfAccessories - 1

        Dim szPartCode As String
        Dim szInput As String = ""
        Dim szDisplay As String
        Dim nNodeCnter As Integer

        With lstToFill
            ' Clearing first keeps rows from piling up across refills; an empty list simply leaves
            ' the box empty.
            .Items.Clear() 'flush
            For nNodeCnter = 0 To s32IdxTo
                szPartCode = listData(nNodeCnter).szPartCode
                szInput = CustomPartNos_UIOnly(szPartCode)
                szDisplay = Mivanex_PartDesc(szPartCode) & ": " & szInput
                ' Items.Count is read before the add, so each row's item data is 0, 1, 2 and so
                ' on, matching the accessory's index in listData.
                .Items.Add(New Microsoft.VisualBasic.Compatibility.VB6.ListBoxItem(szDisplay, .Items.Count))
            Next
        End With
    End Sub

    Public Function AccessoryCount(ByVal nBranch As Integer, ByVal nLevel As MIVANEX_ACCESS_LIST) As Integer
        ' Fails if the stored list for that branch and level is Nothing.
        Return AccessoryList(nBranch, nLevel).Count
    End Function

    Public Function AccessoryCountAll() As Integer
        Dim n As Integer
        ' The above-splitter camera tube and zoom lists and both lower lists of branch 0 are
        ' counted under every layout.
        n = AccessoryCount(0, MIVANEX_ACCESS_LIST.LVL2CT_SPL_ABOVE)
        n = n + AccessoryCount(0, MIVANEX_ACCESS_LIST.LVL3ZM_SPL_ABOVE)
        n = n + AccessoryCount(0, MIVANEX_ACCESS_LIST.LVL4LW)
        n = n + AccessoryCount(0, MIVANEX_ACCESS_LIST.LVL5LL)
        ' Branch 1 and the below-splitter lists count only in the two dual layouts, and branch 1's
        ' lower-module and lower-lens lists are never counted. For example, OCT2 with one
        ' accessory in each list counted here gives 4 + 3 = 7.
        Select Case ConfigTypeLayout
            Case MIVANEX_CONFIG_TYPE_LAYOUT.OCT1_DUAL_IN_LVL2CT
                n = n + AccessoryCount(1, MIVANEX_ACCESS_LIST.LVL2CT_SPL_ABOVE)
                ' With layout OCT1 the below-splitter camera tube accessories are taken from branch
                ' 0 only.
                n = n + AccessoryCount(0, MIVANEX_ACCESS_LIST.LVL2CT_SPL_BELOW)
            Case MIVANEX_CONFIG_TYPE_LAYOUT.OCT2_DUAL_IN_LVL3ZM
                n = n + AccessoryCount(1, MIVANEX_ACCESS_LIST.LVL2CT_SPL_ABOVE)
                ' With layout OCT2 the below-splitter zoom accessories are taken from branch 0 only.
                n = n + AccessoryCount(0, MIVANEX_ACCESS_LIST.LVL3ZM_SPL_BELOW)
                n = n + AccessoryCount(1, MIVANEX_ACCESS_LIST.LVL3ZM_SPL_ABOVE)
        End Select
        Return n
    End Function

    Public Sub AccessoriesSetupLists()
        ' The options are built once per session, so they reflect the analysis type at the time of
        ' the first call; AccessoriesRefreshListLvl3ZM brings the zoom level up to date later.
        If Not mbAccessoryListsSetup Then
            Dim nLevel As MIVANEX_LEVEL
            For nLevel = MIVANEX_LEVEL.LVL2_CAMERA_TUBE To MIVANEX_LEVEL.LVL5_LOWER_LENS
                'instantiate the lists
                mListAccessLvl(nLevel) = New List(Of MivanexAccessory)
            Next
            ' Each setup routine assigns its own new list, taking the place of the empty one made
            ' in the loop above.
            AccessoriesSetupListLvl2CT()
            AccessoriesSetupListLvl3ZM()
            AccessoriesSetupListLvl4LF()
            AccessoriesSetupListLvl5FF()
            mbAccessoryListsSetup = True
        End If
    End Sub

    Private Sub AccessoriesSetupListLvl2CT()
        Dim listLvl2CT As New List(Of MivanexAccessory)
        AccessoryListAdd(listLvl2CT, OPTM_ACCESSORY_MIRROR_CUBE, MIVANEX_ACCESS_HANDEDNESS.CLOCKWISE, True)
        AccessoryListAdd(listLvl2CT, OPTM_ACCESSORY_INLINE_MOUNT, MIVANEX_ACCESS_HANDEDNESS.NONE, True)
        ' A literal part code is used here instead of a named constant.
        AccessoryListAdd(listLvl2CT, "35-07-20-000", MIVANEX_ACCESS_HANDEDNESS.NONE, True)
        AccessoryListAdd(listLvl2CT, OPTM_ACCESSORY_ADJUSTABLE_IRIS, MIVANEX_ACCESS_HANDEDNESS.NONE, True)
        AccessoryListAdd(listLvl2CT, OPTM_ACCESSORY_25MM_FILTER_HOLDER, MIVANEX_ACCESS_HANDEDNESS.NONE, True)
        mListAccessLvl(MIVANEX_LEVEL.LVL2_CAMERA_TUBE) = listLvl2CT
    End Sub
    Private Sub AccessoriesSetupListLvl3ZM()
        Dim listLvl3ZM As New List(Of MivanexAccessory)
        AccessoryListAdd(listLvl3ZM, OPTM_ACCESSORY_MIRROR_CUBE, MIVANEX_ACCESS_HANDEDNESS.CLOCKWISE, True)
        AccessoryListAdd(listLvl3ZM, OPTM_ACCESSORY_INLINE_MOUNT, MIVANEX_ACCESS_HANDEDNESS.NONE, True)
        ' The filter holder is the only option in this list added with the optimal flag set to
        ' False.
        AccessoryListAdd(listLvl3ZM, OPTM_ACCESSORY_25MM_FILTER_HOLDER, MIVANEX_ACCESS_HANDEDNESS.NONE, False)
        ' The upper fluorescence holder is offered only when the analysis type is fluorescence at
        ' build time.
        If ConfigTypeAnalysis = MIVANEX_CONFIG_TYPE_ANALYSIS.FLUORESCENSE Then
            AccessoryListAdd(listLvl3ZM, OPTM_GR4_LFMOD_FLUOR_HOLDER_UPPER, MIVANEX_ACCESS_HANDEDNESS.NONE, True)
        End If
        mListAccessLvl(MIVANEX_LEVEL.LVL3_ZOOM_MODULE) = listLvl3ZM
    End Sub

    Private Sub AccessoriesRefreshListLvl3ZM()
        'used after change in configured analysis type
        'assume valid and only one
        Dim listLvl3ZM As List(Of MivanexAccessory) = mListAccessLvl(MIVANEX_LEVEL.LVL3_ZOOM_MODULE)
        ' Does nothing until the options have been built, so it cannot add the holder to a list
        ' that is missing or empty.
        If listLvl3ZM Is Nothing Then Exit Sub
        If listLvl3ZM.Count = 0 Then Exit Sub
        Dim bHaveFluorHolder As Boolean = AccessoryListContains(mListAccessLvl(MIVANEX_LEVEL.LVL3_ZOOM_MODULE), OPTM_GR4_LFMOD_FLUOR_HOLDER_UPPER)
        ' Adds or removes the holder so that the list matches the current analysis type; calling
        ' it twice in a row changes nothing the second time.
        If ConfigTypeAnalysis = MIVANEX_CONFIG_TYPE_ANALYSIS.FLUORESCENSE Then
            If Not bHaveFluorHolder Then
                ' The holder goes on the end, the same position the initial setup gives it when
                ' the rest of the list is unchanged.
                AccessoryListAdd(listLvl3ZM, OPTM_GR4_LFMOD_FLUOR_HOLDER_UPPER, MIVANEX_ACCESS_HANDEDNESS.NONE, True)
            End If
        Else
            If bHaveFluorHolder Then
                ' Only the first matching entry is removed.
                AccessoryListRemove(listLvl3ZM, OPTM_GR4_LFMOD_FLUOR_HOLDER_UPPER)
            End If
        End If
    End Sub

    Private Sub AccessoriesSetupListLvl4LF()
        Dim listLvl4LF As New List(Of MivanexAccessory)
        AccessoryListAdd(listLvl4LF, OPTM_ACCESSORY_MIRROR_CUBE, MIVANEX_ACCESS_HANDEDNESS.CLOCKWISE, True)
        AccessoryListAdd(listLvl4LF, OPTM_ACCESSORY_INLINE_MOUNT, MIVANEX_ACCESS_HANDEDNESS.NONE, True)
        mListAccessLvl(MIVANEX_LEVEL.LVL4_LOWER_MODULE) = listLvl4LF
    End Sub
    Private Sub AccessoriesSetupListLvl5FF()
        Dim listLvl5FF As New List(Of MivanexAccessory)
        AccessoryListAdd(listLvl5FF, OPTM_ACCESSORY_MIRROR_CUBE, MIVANEX_ACCESS_HANDEDNESS.CLOCKWISE, True)
        AccessoryListAdd(listLvl5FF, OPTM_ACCESSORY_MIRROR_CUBE_ADAPTER, MIVANEX_ACCESS_HANDEDNESS.CLOCKWISE, True)
        AccessoryListAdd(listLvl5FF, OPTM_ACCESSORY_INLINE_MOUNT, MIVANEX_ACCESS_HANDEDNESS.NONE, True)
        mListAccessLvl(MIVANEX_LEVEL.LVL5_LOWER_LENS) = listLvl5FF
    End Sub

    Private Sub AccessoryListAdd(ByVal listOA As List(Of MivanexAccessory), ByVal szPart As String, ByVal nHand As MIVANEX_ACCESS_HANDEDNESS, ByVal bOptimal As Boolean)
        ' The new accessory goes on the end, so the order of calls fixes the order the options
        ' appear in.
        Dim oa As New MivanexAccessory(szPart, nHand, bOptimal)
        listOA.Add(oa)
    End Sub
    Private Function AccessoryListContains(ByVal listOA As List(Of MivanexAccessory), ByVal szPart As String) As Boolean
        Dim oa As New MivanexAccessory
        ' Linear scan comparing part codes; the first match ends it.
        For Each oa In listOA
            If oa.szPartCode = szPart Then Return True
        Next
        Return False
    End Function
    Private Sub AccessoryListRemove(ByVal listOA As List(Of MivanexAccessory), ByVal szPart As String)
        Dim oa As New MivanexAccessory
        For Each oa In listOA
            If oa.szPartCode = szPart Then
                ' Leaving right after the removal is required, because changing a list while For
                ' Each is enumerating it throws on the next step.
                listOA.Remove(oa)
                Exit Sub
            End If
        Next
    End Sub

    Public Sub FillColsForSetupDialog(ByVal colPartsSetupDlgCT As Collection, ByVal colPartsSetupDlgLL As Collection, ByVal bOverRide As Boolean)
        ' Fills caller-owned collections with the same camera tube and lower lens parts as the
        ' module's own collections.
        Lvl2CTSetupTypesCol(colPartsSetupDlgCT, bOverRide)
        Lvl5LLSetupTypesCol(colPartsSetupDlgLL, bOverRide)
    End Sub

    Public Sub LvlsAllPartNosSetupCols(ByVal bOverRide As Boolean)
        Lvl1CASetupTypesCol(bOverRide)
        Lvl2CTSetupTypesCol(mcolPartsLvl2CT, bOverRide)
        ' The zoom collection is filled separately for each branch, because each branch can have
        ' its own zoom type.
        Lvl3ZMSetupTypesCol(0, bOverRide)
        Lvl3ZMSetupTypesCol(1, bOverRide)
        Lvl4LFSetupTypesCol(bOverRide)
        Lvl5LLSetupTypesCol(mcolPartsLvl5LL, bOverRide)
    End Sub

    Private Sub Lvl1CASetupTypesCol(ByVal bOverRide As Boolean)
        ' Fills only an empty collection unless overriding; Clear runs first so an override
        ' replaces entries rather than appending to them.
        If mcolPartsLvl1CA.Count = 0 Or bOverRide Then
            mcolPartsLvl1CA.Clear()
            ColItemAdd(mcolPartsLvl1CA, OPTM_GR1_CAMADAPT_C)
            ColItemAdd(mcolPartsLvl1CA, OPTM_GR1_CAMADAPT_F)
            ColItemAdd(mcolPartsLvl1CA, OPTM_GR1_CAMADAPT_EOS)
            ColItemAdd(mcolPartsLvl1CA, OPTM_GR1_CAMADAPT_4_3)
            ColItemAdd(mcolPartsLvl1CA, OPTM_GR1_CAMADAPT_4_3_MICRO)
            ColItemAdd(mcolPartsLvl1CA, OPTM_GR1_CAMADAPT_SONY)
            ColItemAdd(mcolPartsLvl1CA, OPTM_GR1_CAMADAPT_PENTAX_K)
        End If
    End Sub

    Private Sub Lvl2CTSetupTypesCol(ByRef colCT As Collection, ByVal bOverRide As Boolean)
        ' ByRef has no effect on the result here, because the collection is only changed in place
        ' and never reassigned.
        If colCT.Count = 0 Or bOverRide Then
            colCT.Clear()
            ColItemAdd(colCT, OPTM_GR2_CAMTUBE_0_4x)
            ColItemAdd(colCT, OPTM_GR2_CAMTUBE_0_5x)
            ColItemAdd(colCT, OPTM_GR2_CAMTUBE_0_6x)
            ColItemAdd(colCT, OPTM_GR2_CAMTUBE_0_8x)
            ColItemAdd(colCT, OPTM_GR2_CAMTUBE_1_0x)
            ColItemAdd(colCT, OPTM_GR2_CAMTUBEMINI_0_8x)
            ColItemAdd(colCT, OPTM_GR2_CAMTUBEMINI_1_0x)
            ColItemAdd(colCT, OPTM_GR2_CAMTUBEMINI_1_5x)
            ColItemAdd(colCT, OPTM_GR2_CAMTUBEMINI_2_0x)
            ColItemAdd(colCT, OPTM_GR2_CAMTUBEMINI_2_5x)
            ColItemAdd(colCT, OPTM_GR2_CAMTUBEMINI_3_0x)
        End If
    End Sub

    Public Sub Lvl3ZMSetupTypesCol(ByVal nBranch As Integer, ByVal bOverRide As Boolean)
        Dim col As Collection = Lvl3ZM_TypesCollection(nBranch)
        ' A non-empty collection is left alone, so after a branch's zoom type changes this must be
        ' called with bOverRide True or the old parts stay.
        If col.Count = 0 Or bOverRide Then
            col.Clear()
            ' ZOOM7 offers three parts, ZOOM12 four, and any other zoom type a single literal part
            ' code.
            Select Case ConfigTypeZoom(nBranch)
                Case MIVANEX_CONFIG_TYPE_ZOOM.ZOOM7
                    ColItemAdd(col, OPTM_GR3_ZOOMMOD_7_1_MANUAL)
                    ColItemAdd(col, OPTM_GR3_ZOOMMOD_7_1_MANUAL_DETENT)
                    ColItemAdd(col, OPTM_GR3_ZOOMMOD_7_1_STEPPER)
                Case MIVANEX_CONFIG_TYPE_ZOOM.ZOOM12
                    ColItemAdd(col, OPTM_GR3_ZOOMMOD_12_1_MANUAL)
                    ColItemAdd(col, OPTM_GR3_ZOOMMOD_12_1_MANUAL_DETENT)
                    ColItemAdd(col, OPTM_GR3_ZOOMMOD_12_1_STEPPER)
                    ColItemAdd(col, OPTM_GR3_ZOOMMOD_12_1_FETURA)
                Case Else
                    ColItemAdd(col, "35-07-20-000")
            End Select
        End If
    End Sub

    Private Function Lvl3ZM_TypesCollection(ByVal nBranch As Integer) As Collection
        ' Branch 0 maps to the first collection and any other value to the second.
        If nBranch = 0 Then
            Return mcolPartsLvl3ZMBr1
        Else
            Return mcolPartsLvl3ZMBr2
        End If
    End Function

End Module
