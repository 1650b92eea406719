Partial Module SystemMivanexConfiguration

#Region "Configuration ini file methods"

#Region "constants"
    Private Const DRAW_ITEM_Y_OFFSET As Integer = 10
    ''' <summary>
    ''' Used both to build branch-one keys and to recognise them when decoding. Branch-two keys use
    ''' the literal "_BRTWO_".
    ''' </summary>
    Private Const INI_BRANCH_ONE As String = "_BRONE_"
#End Region

#Region "Mivanex configuration .ini reading and writing"

    ''' <summary>   Read parameters from mivanex .ini file. </summary>
    ''' 
    Public Sub INIMivanexRead()
        Dim i As Integer                               'branch index
        Dim szIniFile As String = "mivanexConfig"        'initialisation file in application folder
        Dim szIniSection As String                     'ini file section
        Dim szKeyName As String                        'key name ini file
        Dim szDefault As String                        'default ini file
        Dim szValueOut As String                       'return value ini file

        Dim szMivanexPartFolder As String                'mivanex part folder
        Dim szMivanexVersionCode As String               'mivanex version code

        Dim szSysCtrlLightCoaxData As String           'mivanex config file system control coaxial light data
        Dim szSysCtrlLightRingData As String           'mivanex config file system control ring light data
        Dim szSysCtrlFocusZoom2Data As String          'mivanex config file system control second branch focus and zoom data
        Dim szSysMiscData As String                    'mivanex config file system control misc data

        'read system layout level
        szIniSection = "mivanexConfigSysLayout"
        szDefault = CStr(0)
        ' A missing key reads as "0", giving the enum value 0. A non-numeric value makes CType
        ' throw.
        ConfigTypeLayout = CType(ReadFromINIString(szIniFile, szIniSection, szDefault), MIVANEX_CONFIG_TYPE_LAYOUT)
        szIniSection = "mivanexConfigSysAnalysis"
        szDefault = CStr(0)
        ConfigTypeAnalysis = CType(ReadFromINIString(szIniFile, szIniSection, szDefault), MIVANEX_CONFIG_TYPE_ANALYSIS)
        szIniSection = "mivanexConfigSysLight"
        szDefault = CStr(0)
        ConfigTypeLighting = CType(ReadFromINIString(szIniFile, szIniSection, szDefault), MIVANEX_CONFIG_TYPE_LIGHTING)
        szIniSection = "mivanexConfigSysZoomBr1"
        szDefault = CStr(0)
        ConfigTypeZoom(0) = CType(ReadFromINIString(szIniFile, szIniSection, szDefault), MIVANEX_CONFIG_TYPE_ZOOM)
        ' In the single layout the branch-two zoom type is not read, so ConfigTypeZoom(1) keeps
        ' its previous value.
        If ConfigTypeLayout <> MIVANEX_CONFIG_TYPE_LAYOUT.OCT0_SINGLE Then
            szIniSection = "mivanexConfigSysZoomBr2"
            szDefault = CStr(0)
            ConfigTypeZoom(1) = CType(ReadFromINIString(szIniFile, szIniSection, szDefault), MIVANEX_CONFIG_TYPE_ZOOM)
        End If

        i = 0
        szMivanexPartFolder = ""
        ' Iterates the numeric enum values up to 4 and skips the camera tube and lower lens
        ' levels. This range must match the one used in INIMivanexSave, or keys will be written
        ' but never read.
        For nLevel As MIVANEX_LEVEL = MIVANEX_LEVEL.LVL1_CAMERA_ADAPTER To 4
            If nLevel <> MIVANEX_LEVEL.LVL2_CAMERA_TUBE And nLevel <> MIVANEX_LEVEL.LVL5_LOWER_LENS Then
                'fetch part number for level
                szKeyName = INIKeyMakeKeyPart(i, nLevel)
                szValueOut = ""
                szMivanexPartFolder = ReadFromINIString(szIniFile, szKeyName, szValueOut)
                szMivanexPartFolder = FileRead_UpVersionChk(szMivanexPartFolder)
                ' An empty value skips the level, so it keeps whatever part it held before this
                ' read.
                If szMivanexPartFolder <> "" Then            'check for invalid mivanex part numbers 
                    LvlPartNosSet(i, nLevel, szMivanexPartFolder)
                    If nLevel = MIVANEX_LEVEL.LVL4_LOWER_MODULE Then
                        ' The level 4 focus motor is set only from branch one's lower module part.
                        ControlMotorLvl4FocusSetByPart(szMivanexPartFolder)
                    End If
                End If
            End If
        Next
        szIniSection = "mivanexConfigCTClampBr1"
        szDefault = "0"
        szMivanexVersionCode = ReadFromINIString(szIniFile, szIniSection, szDefault)
        ' i is still 0 here because the loop above does not change it, so this is branch one's
        ' clamp. CBool accepts "0" and "1" or "True" and "False"; other text throws.
        CameraTubeClamp(i) = CBool(szMivanexVersionCode)

        i = 1
        If ConfigTypeLayout <> MIVANEX_CONFIG_TYPE_LAYOUT.OCT0_SINGLE Then
            Dim nkeyTempEnd As MIVANEX_LEVEL = MIVANEX_LEVEL.LVL2_CAMERA_TUBE
            If (ConfigTypeLayout = MIVANEX_CONFIG_TYPE_LAYOUT.OCT2_DUAL_IN_LVL3ZM) Then
                nkeyTempEnd = MIVANEX_LEVEL.LVL3_ZOOM_MODULE
            End If
            ' Branch two covers levels from 0 up to the camera tube, or up to the zoom module when
            ' the layout is OCT2_DUAL_IN_LVL3ZM.
            For nkeyLevel As MIVANEX_LEVEL = 0 To nkeyTempEnd
                szKeyName = INIKeyMakeKeyPart(i, nkeyLevel)
                szValueOut = ""
                szMivanexPartFolder = ReadFromINIString(szIniFile, szKeyName, szValueOut)
                szMivanexPartFolder = FileRead_UpVersionChk(szMivanexPartFolder)
                ' VB's And evaluates both sides, so IsTrueMivanexPart is also called when the
                ' value is empty. Only branch two filters parts this way.
                If szMivanexPartFolder <> "" And IsTrueMivanexPart(szMivanexPartFolder) Then            'check for invalid mivanex part numbers 
                    LvlPartNosSet(i, nkeyLevel, szMivanexPartFolder)
                End If
            Next nkeyLevel
            szIniSection = "mivanexConfigCTClampBr2"
            szDefault = "0"
            szMivanexVersionCode = ReadFromINIString(szIniFile, szIniSection, szDefault)
            CameraTubeClamp(i) = CBool(szMivanexVersionCode)

            szIniSection = "mivanexConfigMirrorCubeBr2LR"
            ' A missing key reads as "-1", and CBool("-1") is True, so the branch-two mirror cube
            ' correction defaults to on.
            szDefault = "-1"
            Dim szMirrorcubeLR2 As String = ReadFromINIString(szIniFile, szIniSection, szDefault)
            MirrorCubeBr2LRCorrection = CBool(szMirrorcubeLR2)
        End If

        i = 0
        For nLevel As MIVANEX_ACCESS_LIST = MIVANEX_ACCESS_LIST.LVL2CT_SPL_ABOVE To 5
            szKeyName = INIKeyMakeAccessories(i, CType(nLevel, MIVANEX_LEVEL))
            szValueOut = ""
            Dim szMivanexAccessFolderTemp As String = ReadFromINIString(szIniFile, szKeyName, szValueOut)
            Dim MivanexAccessProperty As New List(Of MivanexAccessory)
            If szMivanexAccessFolderTemp <> "" Then
                'decode ini data to accessory
                MivanexAccessProperty = INIDataDecodeAccessories(szMivanexAccessFolderTemp, i, CType(nLevel, MIVANEX_ACCESS_LIST))
            End If

            ' Every slot gets a list, even when the key is empty, so slots in this range are never
            ' left holding an old list.
            AccessoryList(i, nLevel) = MivanexAccessProperty
        Next
        'MirrorCube(0) branch correction
        szIniSection = "mivanexConfigMirrorCubeLvl5Tip"
        szDefault = "0"
        Dim szMirrorcubeLvl5Tip As String = ReadFromINIString(szIniFile, szIniSection, szDefault)
        MirrorCubeLvl5Tip = CBool(szMirrorcubeLvl5Tip)

        i = 1
        If ConfigTypeLayout <> MIVANEX_CONFIG_TYPE_LAYOUT.OCT0_SINGLE Then
            Dim nAccessLength As MIVANEX_ACCESS_LIST = MIVANEX_ACCESS_LIST.LVL2CT_SPL_BELOW
            If (ConfigTypeLayout = MIVANEX_CONFIG_TYPE_LAYOUT.OCT2_DUAL_IN_LVL3ZM) Then
                nAccessLength = MIVANEX_ACCESS_LIST.LVL3ZM_SPL_BELOW
            End If
            For nLevel As MIVANEX_ACCESS_LIST = 0 To nAccessLength
                szKeyName = INIKeyMakeAccessories(i, CType(nLevel, MIVANEX_LEVEL))
                szValueOut = ""
                Dim szMivanexAccessFolderTemp As String = ReadFromINIString(szIniFile, szKeyName, szValueOut)
                Dim MivanexAccessProperty As New List(Of MivanexAccessory)
                If szMivanexAccessFolderTemp <> "" Then
                    'decode ini data to accessory
                    MivanexAccessProperty = INIDataDecodeAccessories(szMivanexAccessFolderTemp, i, CType(nLevel, MIVANEX_ACCESS_LIST))
                End If

                AccessoryList(i, nLevel) = MivanexAccessProperty
            Next
        Else
            'clean out accessories from branch 2 not being used
            For nLevel As MIVANEX_ACCESS_LIST = MIVANEX_ACCESS_LIST.LVL2CT_SPL_ABOVE To 5
                ' In the single layout, branch-two accessories are cleared so that lists from an
                ' earlier dual configuration do not stay in memory. Save does not write branch-two
                ' keys in this layout.
                AccessoryList(i, nLevel) = New List(Of MivanexAccessory)
            Next
        End If

        szIniSection = "mivanexSysLightCoax"
        szDefault = ""
        szSysCtrlLightCoaxData = ReadFromINIString(szIniFile, szIniSection, szDefault)
        ' When the section is empty, decoding is skipped and the light settings keep their
        ' previous values.
        If szSysCtrlLightCoaxData <> "" Then
            'decode ini data to Control
            INIDataDecodeSysLight(szSysCtrlLightCoaxData, MIVANEX_SYS_LIGHT.COAXIAL)
        End If

        szIniSection = "mivanexSysLightRing"
        szDefault = ""
        szSysCtrlLightRingData = ReadFromINIString(szIniFile, szIniSection, szDefault)
        If szSysCtrlLightRingData <> "" Then
            'decode ini data to Control
            INIDataDecodeSysLight(szSysCtrlLightRingData, MIVANEX_SYS_LIGHT.RING)
        End If

        'read system control Focus and zoom level
        szIniSection = "mivanexSysControlFocusZoom2"
        szDefault = ""
        szSysCtrlFocusZoom2Data = ReadFromINIString(szIniFile, szIniSection, szDefault)
        If szSysCtrlFocusZoom2Data <> "" Then
            'decode ini data to Control
            INIDataDecodeSysCtrlFocZoom(szSysCtrlFocusZoom2Data)
        End If

        'read system misc data
        szIniSection = "mivanexSysMisc"
        szDefault = ""
        szSysMiscData = ReadFromINIString(szIniFile, szIniSection, szDefault)
        If szSysMiscData <> "" Then
            'decode ini data to Control
            INIDataDecodeSysMisc(szSysMiscData)

        End If

        szIniSection = "MivanexDrgShowInSpread"
        szDefault = CStr(0)
        CompDrgShowInSpreadSet(CType(ReadFromINIString(szIniFile, szIniSection, szDefault), DrgShowCompsInSpread))

        szIniSection = "MivanexDrgShowInDiag"
        szDefault = "0"
        InDiagCompDrgsShowSet(CBool(ReadFromINIString(szIniFile, szIniSection, szDefault)))

        szIniSection = "MivanexInfoBoxShowInDiag"
        szDefault = "0"
        InDiagInfoBoxShowSet(CBool(ReadFromINIString(szIniFile, szIniSection, szDefault)))
    End Sub

    ''' <summary>
    ''' save Mivanex configuration to .ini file.
    ''' </summary>
    ''' 
    Public Sub INIMivanexSave()
        Dim i As Integer                                  'array index
        Dim szKeyName As String                           'key name ini file
        Dim szValueIn As String                           'value to ini file

        Dim szIniFile As String = "mivanexConfig"           'initialisation file in application folder
        Dim szIniSection As String                        'ini file section

        'save system layout level
        szIniSection = "mivanexConfigSysLayout"
        ' CStr of the enum writes its number, which the CType in INIMivanexRead turns back into
        ' the enum.
        szValueIn = CStr(ConfigTypeLayout)
        WriteToINIString(szIniFile, szIniSection, szValueIn)
        szIniSection = "mivanexConfigSysAnalysis"
        szValueIn = CStr(ConfigTypeAnalysis)
        WriteToINIString(szIniFile, szIniSection, szValueIn)
        szIniSection = "mivanexConfigSysLight"
        szValueIn = CStr(ConfigTypeLighting)
        WriteToINIString(szIniFile, szIniSection, szValueIn)
        szIniSection = "mivanexConfigSysZoomBr1"
        szValueIn = CStr(ConfigTypeZoom(0))
        WriteToINIString(szIniFile, szIniSection, szValueIn)
        ' Branch-two keys are only written for dual layouts. Older branch-two entries left in the
        ' file are ignored on read while the layout is single.
        If ConfigTypeLayout <> MIVANEX_CONFIG_TYPE_LAYOUT.OCT0_SINGLE Then
            szIniSection = "mivanexConfigSysZoomBr2"
            szValueIn = CStr(ConfigTypeZoom(1))
            WriteToINIString(szIniFile, szIniSection, szValueIn)
        End If

        i = 0
        ' This range and its skipped levels must stay the same as in INIMivanexRead.
        For nLevel As MIVANEX_LEVEL = MIVANEX_LEVEL.LVL1_CAMERA_ADAPTER To 4
            If nLevel <> MIVANEX_LEVEL.LVL2_CAMERA_TUBE And nLevel <> MIVANEX_LEVEL.LVL5_LOWER_LENS Then
                szKeyName = INIKeyMakeKeyPart(i, nLevel)
                szValueIn = LvlPartNosZ(i, nLevel)
                WriteToINIString(szIniFile, szKeyName, szValueIn)
                LvlPartNosZ(i, nLevel) = szValueIn
            End If
        Next
        szIniSection = "mivanexConfigCTClampBr1"
        ' i is still 0 here, so this writes branch one's clamp.
        szValueIn = INICode.INIBoolToIntStr(CameraTubeClamp(i))
        WriteToINIString(szIniFile, szIniSection, szValueIn)

        If ConfigTypeLayout <> MIVANEX_CONFIG_TYPE_LAYOUT.OCT0_SINGLE Then
            i = 1
            Dim nkeyTempEnd As MIVANEX_LEVEL = MIVANEX_LEVEL.LVL2_CAMERA_TUBE
            If (ConfigTypeLayout = MIVANEX_CONFIG_TYPE_LAYOUT.OCT2_DUAL_IN_LVL3ZM) Then
                nkeyTempEnd = MIVANEX_LEVEL.LVL3_ZOOM_MODULE
            End If
            For nLevel As MIVANEX_LEVEL = 0 To nkeyTempEnd
                szKeyName = INIKeyMakeKeyPart(i, nLevel)
                szValueIn = LvlPartNosZ(i, nLevel)
                WriteToINIString(szIniFile, szKeyName, szValueIn)
                LvlPartNosZ(i, nLevel) = szValueIn
            Next
            szIniSection = "mivanexConfigCTClampBr2"
            szValueIn = INICode.INIBoolToIntStr(CameraTubeClamp(i))
            WriteToINIString(szIniFile, szIniSection, szValueIn)
            szIniSection = "mivanexConfigMirrorCubeBr2LR"
            szValueIn = (INICode.INIBoolToIntStr(MirrorCubeBr2LRCorrection()))
            WriteToINIString(szIniFile, szIniSection, szValueIn)
        End If

        i = 0
        For nLevel As MIVANEX_ACCESS_LIST = MIVANEX_ACCESS_LIST.LVL2CT_SPL_ABOVE To 5
            szKeyName = INIKeyMakeAccessories(i, CType(nLevel, MIVANEX_LEVEL))
            ' An empty list is written as "0", never as an empty string.
            szValueIn = INIDataMakeAccessories(i, nLevel)
            WriteToINIString(szIniFile, szKeyName, szValueIn)
        Next
        szIniSection = "mivanexConfigMirrorCubeLvl5Tip"
        szValueIn = INICode.INIBoolToIntStr(MirrorCubeLvl5Tip)
        WriteToINIString(szIniFile, szIniSection, szValueIn)
        i = 1
        If ConfigTypeLayout <> MIVANEX_CONFIG_TYPE_LAYOUT.OCT0_SINGLE Then
            Dim nAccessLength As MIVANEX_ACCESS_LIST = MIVANEX_ACCESS_LIST.LVL2CT_SPL_BELOW
            If (ConfigTypeLayout = MIVANEX_CONFIG_TYPE_LAYOUT.OCT2_DUAL_IN_LVL3ZM) Then
                nAccessLength = MIVANEX_ACCESS_LIST.LVL3ZM_SPL_BELOW
            End If
            ' These range limits must match the branch-two accessory loop in INIMivanexRead.
            For nLevel As MIVANEX_ACCESS_LIST = 0 To nAccessLength
                szKeyName = INIKeyMakeAccessories(i, CType(nLevel, MIVANEX_LEVEL))
                szValueIn = INIDataMakeAccessories(i, nLevel)
                WriteToINIString(szIniFile, szKeyName, szValueIn)
            Next
        End If

        'make system control coaxial light data for writing
        szIniSection = "mivanexSysLightCoax"
        szValueIn = (INIDataMakeSysLight(MIVANEX_SYS_LIGHT.COAXIAL))
        WriteToINIString(szIniFile, szIniSection, szValueIn)

        szIniSection = "mivanexSysLightRing"
        szValueIn = (INIDataMakeSysLight(MIVANEX_SYS_LIGHT.RING))
        WriteToINIString(szIniFile, szIniSection, szValueIn)

        szIniSection = "mivanexSysControlFocusZoom2"
        szValueIn = (INIDataMakeSysCtrlFocZoom())
        WriteToINIString(szIniFile, szIniSection, szValueIn)

        szIniSection = "mivanexSysMisc"
        szValueIn = (INIDataMakeSysMisc())
        WriteToINIString(szIniFile, szIniSection, szValueIn)

        szIniSection = "MivanexDrgShowInSpread"
        ' Written as the enum's number so that the CType in INIMivanexRead can restore it.
        szValueIn = CStr(CompDrgShowInSpreadGet())
        WriteToINIString(szIniFile, szIniSection, szValueIn)

        szIniSection = "MivanexDrgShowInDiag"
        szValueIn = INICode.INIBoolToIntStr(InDiagCompDrgsShowGet())
        WriteToINIString(szIniFile, szIniSection, szValueIn)

        szIniSection = "MivanexInfoBoxShowInDiag"
        szValueIn = INICode.INIBoolToIntStr(InDiagInfoBoxShowGet())
        WriteToINIString(szIniFile, szIniSection, szValueIn)
    End Sub

    ''' <summary>   Create the mivanex level part INI key. </summary>
    ''' 
    ''' <param name="nBranch">  Branch number. </param>
    ''' <param name="nLevel">   The MIVANEX level. </param>
    ''' 
    ''' <returns>   The INI key. </returns>
    ''' 
    Private Function INIKeyMakeKeyPart(ByVal nBranch As Integer, ByVal nLevel As MIVANEX_LEVEL) As String
        If nBranch = 0 Then
            ' CStr of the enum gives its number, so level 3 on branch one becomes
            ' "mivanexConfigKeyPart_BRONE_3". Any nBranch other than 0 produces a branch-two key.
            Return "mivanexConfigKeyPart" & INI_BRANCH_ONE & CStr(nLevel)
        Else
            Return "mivanexConfigKeyPart" & "_BRTWO_" & CStr(nLevel)
        End If
    End Function

    ''' <summary>   Decode the mivanex level key INI key to maintenance structures. </summary>
    ''' 
    ''' <param name="szKey">      The INI key. </param>
    ''' <param name="nBranch">    Reference to the INI parameter to receive the value. </param>
    ''' <param name="nLevel">     Reference to the INI parameter to receive the value. </param>
    ''' 
    ''' <returns>   true if valid INI key parsed. </returns>
    ''' 
    Private Function INIKeyDecodeKeyPart(ByVal szKey As String, ByRef nBranch As Integer, ByRef nLevel As MIVANEX_LEVEL) As Boolean
        'decode key
        If Left(szKey, Len("mivanexConfigKeyPart")) = "mivanexConfigKeyPart" Then
            ' A key is treated as branch two whenever it lacks INI_BRANCH_ONE; the "_BRTWO_" text
            ' is never checked.
            If InStr(szKey, INI_BRANCH_ONE) > 0 Then
                nBranch = 0
            Else
                nBranch = 1
            End If
            ' Only the last character is read, so levels must be single digits. A key ending in
            ' "12" would decode as level 2.
            nLevel = CInt(Right(szKey.Trim, 1))
            Return True
        End If
        Return False
    End Function

    ''' <summary>   Create the mivanex level accessories INI key. </summary>
    ''' 
    ''' <param name="nBranch">  Branch number. </param>
    ''' <param name="nLevel">   The MIVANEX level. </param>
    ''' 
    ''' <returns>   The INI key. </returns>
    ''' 
    Private Function INIKeyMakeAccessories(ByVal nBranch As Integer, ByVal nLevel As MIVANEX_LEVEL) As String
        If nBranch = 0 Then
            Return "mivanexConfigAccess" & INI_BRANCH_ONE & CStr(nLevel)
        Else
            Return "mivanexConfigAccess" & "_BRTWO_" & CStr(nLevel)
        End If
    End Function

    ''' <summary>   Decode the mivanex level accessories INI key to maintenance structures. </summary>
    ''' 
    ''' <param name="szKey">      The INI key. </param>
    ''' <param name="nBranch">    Reference to the INI parameter to receive the value. </param>
    ''' <param name="nLevelAccess">     Reference to the INI parameter to receive the value. </param>
    ''' 
    ''' <returns>   true if valid INI key parsed. </returns>
    ''' 
    Private Function INIKeyDecodeAccessories(ByVal szKey As String, ByRef nBranch As Integer, ByRef nLevelAccess As MIVANEX_ACCESS_LIST) As Boolean
        'decode key
        If Left(szKey, Len("mivanexConfigAccess")) = "mivanexConfigAccess" Then
            If InStr(szKey, INI_BRANCH_ONE) > 0 Then
                nBranch = 0
            Else
                nBranch = 1
            End If
            ' Only the last character is read, so accessory lines must be single digits.
            nLevelAccess = CInt(Right(szKey.Trim, 1))
            Return True
        End If
        Return False
    End Function

    ''' <summary>   Create the mivanex level accessories INI data. </summary>
    ''' 
    ''' <param name="nBranch"> Branch number. </param>
    ''' <param name="nLevelAccess"> The MIVANEX level. </param>
    ''' 
    ''' <returns>   The INI data. </returns>
    ''' 
    Private Function INIDataMakeAccessories(ByVal nBranch As Integer, ByVal nLevelAccess As MIVANEX_ACCESS_LIST) As String
        Dim MivanexAccessProperty As List(Of MivanexAccessory)
        MivanexAccessProperty = AccessoryList(nBranch, nLevelAccess)
        Dim nCount As Integer = MivanexAccessProperty.Count
        Dim nCountIndex As Integer = nCount - 1
        Dim szConfigLevelAccess As String = "0"
        If nCount > 0 Then
            szConfigLevelAccess = CStr(nCount)
            ' Output is the count followed by code and handedness pairs. For example, two
            ' accessories give "2,P1,0,P2,1", and an empty list gives "0", which reads back as an
            ' empty list.
            For j As Integer = 0 To nCountIndex
                Dim MivanexAccessSingle As MivanexAccessory = MivanexAccessProperty(j)
                szConfigLevelAccess = szConfigLevelAccess & "," & MivanexAccessSingle.szPartCode & "," & CInt(MivanexAccessSingle.nHand)
            Next j
        End If
        Return szConfigLevelAccess
    End Function

    ''' <summary>   Decode the mivanex level accessories INI data to maintenance structures.  Return It as List(of mivanexAccessories)</summary>
    ''' 
    ''' <param name="szData">         The INI data . </param>
    ''' <param name="nBranch">      Branch number. </param>
    ''' <param name="nLevelAccess">Access list line. </param>
    ''' 
    ''' <returns>   The decoded accessories. </returns>
    ''' 
    Private Function INIDataDecodeAccessories(ByVal szData As String, ByVal nBranch As Integer, ByVal nLevelAccess As MIVANEX_ACCESS_LIST) As List(Of MivanexAccessory)
        Dim szDataParse() As String = szData.Split(CChar(","))
        Dim MivanexAccessProperty As New List(Of MivanexAccessory)
        Dim nCount As Integer = CInt(szDataParse(0))
        Dim nCountIndex As Integer = nCount - 1
        Dim szPartCode As String = ""
        If nCount > 0 Then
            For nStep As Integer = 0 To nCountIndex
                ' Pairs start after the count field, so entry n takes its part code from field
                ' 2n+1 and its handedness from field 2n+2. For n = 0 that is fields 1 and 2. The
                ' data must hold at least 1 + 2 * count fields.
                Dim StepPlus1 As Integer = (nStep + 1) * 2
                Dim MivanexAccessSingle As MivanexAccessory = Nothing
                szPartCode = szDataParse(StepPlus1 - 1)
                ' Entries whose code fails IsTrueMivanexPart are dropped, so the list returned can
                ' be shorter than the count field says.
                If IsTrueMivanexPart(szPartCode) Then
                    MivanexAccessSingle.szPartCode = szPartCode
                    MivanexAccessSingle.nHand = CType(szDataParse(StepPlus1), MIVANEX_ACCESS_HANDEDNESS)
                    MivanexAccessProperty.Add(MivanexAccessSingle)
                End If
            Next nStep
        End If
        Return MivanexAccessProperty
    End Function

    ''' <summary>   Create the mivanex sys light definitions string. </summary>
    ''' 
    ''' <param name="nLight"> The mivanex light type. </param>
    ''' 
    ''' <returns>   The INI String. </returns>
    ''' 
    Private Function INIDataMakeSysLight(ByVal nLight As MIVANEX_SYS_LIGHT) As String
        Dim szConfigSysLig As String = ""
        ' The coaxial prism and polariser flags are written for every light type, but they are
        ' only read back for COAXIAL.
        szConfigSysLig = CStr(mtSysConfig.nSysLightFormat(nLight)) & "," & INICode.INIBoolToIntStr(mtSysConfig.bSysLightCoaxLEDPrism90) &
                              "," & INICode.INIBoolToIntStr(mtSysConfig.bSysLightCoaxFiberPolariser) &
                              "," & INICode.INIBoolToIntStr(mtSysConfig.bSysLightFiberIllum220V(nLight)) &
                              "," & INICode.INIBoolToIntStr(mtSysConfig.bSysLightUserSuppliedKit(nLight)) &
                              "," & CStr(mtSysConfig.nSysLightFibreSource(nLight)) & ",,,"
        Return szConfigSysLig
    End Function

    ''' <summary>   Decode the mivanex sys light definitions string to maintenance structures. </summary>
    ''' 
    ''' <param name="szData"> The INI string. </param>
    ''' <param name="nLight"> The mivanex light type. </param>
    ''' 
    Private Sub INIDataDecodeSysLight(ByVal szData As String, ByVal nLight As MIVANEX_SYS_LIGHT)
        Dim szDataParse() As String = szData.Split(CChar(","))
        ' The field is converted to an integer before being cast to the light source format enum.
        mtSysConfig.nSysLightFormat(nLight) = CType(CInt(szDataParse(0)), MIVANEX_SYS_LIGHT_SOURCE_FORMAT)
        If nLight = MIVANEX_SYS_LIGHT.COAXIAL Then
            mtSysConfig.bSysLightCoaxLEDPrism90 = CBool(szDataParse(1))
            mtSysConfig.bSysLightCoaxFiberPolariser = CBool(szDataParse(2))
        End If
        mtSysConfig.bSysLightFiberIllum220V(nLight) = CBool(szDataParse(3))
        ' Short strings of four fields or fewer have no kit or fibre source fields. The kit flag
        ' becomes False and the source is derived as 1 when the 220V flag is set, otherwise 0.
        ' With more than four fields, at least six are needed.
        If szDataParse.Count > 4 Then
            mtSysConfig.bSysLightUserSuppliedKit(nLight) = CBool(szDataParse(4))
            ' A blank source field falls back to the same 220V rule as a short string.
            If szDataParse(5).Trim <> "" Then
                mtSysConfig.nSysLightFibreSource(nLight) = CInt((szDataParse(5)))
            Else
                If mtSysConfig.bSysLightFiberIllum220V(nLight) = True Then
                    mtSysConfig.nSysLightFibreSource(nLight) = 1
                Else
                    mtSysConfig.nSysLightFibreSource(nLight) = 0
                End If
            End If
        Else
            mtSysConfig.bSysLightUserSuppliedKit(nLight) = False
            If mtSysConfig.bSysLightFiberIllum220V(nLight) = True Then
                mtSysConfig.nSysLightFibreSource(nLight) = 1
            Else
                mtSysConfig.nSysLightFibreSource(nLight) = 0
            End If
        End If
    End Sub

    ''' <summary>    Create the mivanex Sys control focus and zoom definitions string. </summary>
    ''' 
    ''' <returns>   The INI String. </returns>
    ''' 
    Private Function INIDataMakeSysCtrlFocZoom() As String
        Dim szConfigSysCtrlFocZoom As String = ""
        ' Unit and power coordinate are each written twice, giving five fields, for example
        ' "2,1,2,1,0"; the last field is the tunable lens flag as 1 or 0.
        szConfigSysCtrlFocZoom = CStr(mtSysConfig.nSysCtrlUnit) & "," & CStr(mtSysConfig.nSysCtrlPowerCoord) &
                                 "," & CStr(mtSysConfig.nSysCtrlUnit) & "," & CStr(mtSysConfig.nSysCtrlPowerCoord) &
                                 "," & INICode.INIBoolToIntStr(mtSysConfig.bTunableLensFocusModule)
        Return szConfigSysCtrlFocZoom
    End Function

    ''' <summary>   Decode the mivanex sys control focus and zoom definitions string to maintenance structures. </summary>
    ''' 
    ''' <param name="szData">   The INI string. </param>
    ''' 
    Private Sub INIDataDecodeSysCtrlFocZoom(ByVal szData As String)
        Dim szDataParse() As String = szData.Split(CChar(","))
        mtSysConfig.nSysCtrlUnit = CType(CInt(szDataParse(0)), MIVANEX_SYS_CTRL_UNIT)
        mtSysConfig.nSysCtrlPowerCoord = CType(CInt(szDataParse(1)), MIVANEX_SYS_CTRL_CORD)
        ' This overwrites the values read from fields 0 and 1, so the second pair in the string is
        ' the one kept. The string needs at least five fields.
        mtSysConfig.nSysCtrlUnit = CType(CInt(szDataParse(2)), MIVANEX_SYS_CTRL_UNIT)
        mtSysConfig.nSysCtrlPowerCoord = CType(CInt(szDataParse(3)), MIVANEX_SYS_CTRL_CORD)
        mtSysConfig.bTunableLensFocusModule = CBool(szDataParse(4))
    End Sub

    ''' <summary>   Create the mivanex sys misc definitions string. </summary>
    ''' 
    ''' <returns>   The INI String. </returns>
    ''' 
    Private Function INIDataMakeSysMisc() As String
        Dim szConfigSysMisc As String = ""
        szConfigSysMisc = INICode.INIBoolToIntStr(mtSysConfig.bSysMisc95Stand)
        Return szConfigSysMisc
    End Function

    ''' <summary>   Decode the mivanex sys misc definitions to maintenance structures. </summary>
    ''' 
    ''' <param name="szData">   The INI string. </param>
    ''' 
    Private Sub INIDataDecodeSysMisc(ByVal szData As String)
        Dim szDataParse() As String = szData.Split(CChar(","))
        ' Only the first field is used, holding the 95 stand flag as 1 or 0.
        mtSysConfig.bSysMisc95Stand = CBool(szDataParse(0))
    End Sub

#End Region

#End Region

    ''' <summary>
    ''' Exposes the same structure that the INI save and read methods encode and decode.
    ''' </summary>
    Public Property ConfigDefn() As MivanexConfig
        Get
            Return mtSysConfig
        End Get
        Set(ByVal value As MivanexConfig)
            mtSysConfig = value
        End Set
    End Property


End Module
