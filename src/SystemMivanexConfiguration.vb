Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Module SystemMivanexConfiguration
#Region "Public Consts - PDFs / Filenames"
	
	'Catalogues
	Public Const MIVANEX_PDF_BROCHURE_OLD	 As String = "2015_10_Mivanex FUSION SpecGde_w Mini Tubes_Update_REV3"	 'replaced by 2016 version on 070716
	Public Const MIVANEX_PDF_BROCHURE_SPECIFIER As String = "2016_07_Mivanex FUSION SpecGde_w Mini Tubes_Update_FINAL_ED2_REV4"
	''' <summary>
	''' This is the part number of OPTM_GR4_LFMOD_TUNABLE_LENS_FOCUS_MOD followed by " OUTLINE".
	''' </summary>
	Public Const MIVANEX_PDF_BROCHURE_TLFM As String = "35-03-50-000 OUTLINE"
#End Region
	
	
#Region "Public Consts - System"
	
	''' <summary>
	''' Equals MIVANEX_BRANCH_2, the highest branch index, not a count of branches.
	''' </summary>
	Public Const MIVANEX_MAX_BRANCHES As Integer = 1
	Public Const MIVANEX_BRANCH_1 As Short = 0
	Public Const MIVANEX_BRANCH_2 As Short = 1
	
	
	Public Const MIVANEX_ZOOM_NOS As Integer = 2
	
	
	''' <summary>
	''' Sentinel value that FileReadDataMivanex uses to tell whether a config-type key was read.
	''' </summary>
	Public Const NO_MIVANEX_ITEM As Integer = -1
	
#End Region
	
	
#Region "Public Types - Data Structures"
	
	'NOTE: There is currently NO 25mm filter option for the 45' restricted tube.
	'
	'      11/11/08 Assume that if there is NO 25mm Filter Holder then instead place a
	'      Blank panel (35-07-22-000) in its place to enable a standard spread to be achieved.
	
#End Region
	
	
#Region "Private Consts - Common Parts"
	
	Public Const OPTM_PRINT_EMPTY As String = "  " 'Used for when a config part no is reqd for a data file,
	'  even though there is no part chosen for printing
	
	Public Const OPTM_GR2_CAMTUBE_CLAMP As String = "35-07-10-000"
	
	''' <summary>
	''' Same part number as OPTM_ACCESSORY_APERTURE_SET.
	''' </summary>
	Const OPTM_GR3_ZOOMMOD_APERTURE_SET As String = "35-07-20-000"	 'can be used as an alt to Iris if there is no stepper motor in the system
	
	
	
	Public Const OPTM_GR4_LFMOD_FLUOR_HOLDER_LOWER As String = "35-07-03-000"
	Public Const OPTM_GR4_LFMOD_FLUOR_HOLDER_UPPER As String = "35-07-04-000"
	Public Const OPTM_GR4_LFMOD_TUNABLE_LENS_FOCUS_MOD As String = "35-03-50-000"
	
	
	
	Public Const OPTM_GR5_LENS_ADAPTER As String = "30-17-03-000" 	 '" flat adapter"
	'  "LWD APO 2.0x (35/100/200 mm WD)"
	Public Const OPTM_GR5_LENS_LWD_APO_2x As String = "28-21-02-001"
	'  "LWD APO 5.0x (10/20/30 mm WD)"
	Public Const OPTM_GR5_LENS_LWD_APO_5x As String = "28-21-05-001"
	'  "LWD APO 20.0x (3.1 mm WD)"
	Public Const OPTM_GR5_LENS_LWD_APO_20x As String = "28-21-11-001"
	
	Public Const OPTM_GR5_LENS_LWD_APO_50x As String = "28-21-50-001"
	
	Public Const OPTM_ACCESSORY_50_50_CUBE As String = "35-07-01-000"
	Public Const OPTM_ACCESSORY_MIRROR_CUBE As String = "35-07-00-000"
	Public Const OPTM_ACCESSORY_MIRROR_CUBE_ADAPTER As String = "35-07-02-000" 	 'for use with Br2 = Restrict Angle 135'
	Const OPTM_ACCESSORY_APERTURE_SET As String = "35-07-20-000" 	 'can be used as an alt to Iris if there is no stepper motor in the system
	Const OPTM_GR6_LENS_MACRO As String = "42-35-41-000"
	Const OPTM_NO_PART As String = ""
	
	
	Const MIVANEX_LIGHT_COAX_LED As String = "35-07-50-000"
	
	Const MIVANEX_LIGHT_COAX_HALO_LAMPHOUSE As String = "30-16-02-000" 'Changed to this 16/03/2016
	
	Const MIVANEX_LIGHT_COAX_HALO_FIBER_ADAPTER As String = "30-16-01-000"
	
	Const MIVANEX_LIGHT_COAX_HALO_FIBER As String = "30-16-60-000" 'changed to this 16/03/2016
	
	
	'Replaced these with Halogen versions 18/08/03
	
	'Keep for now for legacy compatibilty
	Const MIVANEX_LIGHT_OBLIQ_RING_LED As String = "35-07-41-000"
	Const MIVANEX_LIGHT_OBLIQ_RING_LED_ADAPTER As String = "35-07-40-000"
	Const MIVANEX_LIGHT_OBLIQ_RING_HALO_FIBER_ADAPTER As String = "29-69-21-000"
	Const MIVANEX_LIGHT_OBLIQ_RING_HALO_FIBER As String = "29-60-81-000" 	 ' NOT CURRENTLY IN LIBRARY as NEED DRAWING
	Const MIVANEX_LIGHT_OBLIQ_RING_HALO_FIBER_OBJ As String = "30-16-50-000"
	
	
	Const MIVANEX_CONTROL_OEM_BOARD As String = "35-05-00-000"
	Public Const MIVANEX_CONTROL_FOCUS_ADAPTER_BOARD As String = "35-05-99-000"
	
	Const MIVANEX_STAND_X95 As String = "35-07-12-000"
	
	Private mdictionParts As New Dictionary(Of String, String)
	Const EMPTY_INI As String = ""
	
#End Region
	
	
#Region "Drawing Consts / Variables"
	
	Public MIVANEX_FONT_DRG As String
	Public MIVANEX_FONT_GRID As String
	
	Public MIVANEX_GREEN As Color = Color.FromArgb(255, 150, 205, 120)
	Public MIVANEX_GREEN_LITE As Color = Color.FromArgb(255, 190, 235, 200)
	Public MIVANEX_GREEN_LITE_PLUS As Color = Color.FromArgb(255, 225, 248, 230)
	Public MIVANEX_BLUE As Color = Color.FromArgb(255, 0, 90, 170)
	Public MIVANEX_BLUE_LITE As Color = Color.FromArgb(255, 180, 210, 240)
	Public MIVANEX_BLUE_LITE_PLUS As Color = Color.FromArgb(255, 220, 235, 250)
	Public MIVANEX_PINK As Color = Color.FromArgb(255, 220, 60, 140)
	Public MIVANEX_PINK_LITE As Color = Color.FromArgb(255, 245, 195, 220)
	Public MIVANEX_PINK_TRANS As Color = Color.FromArgb(96, 220, 60, 140)
	
	Private COLOUR_BR1 As Color
	Private COLOUR_BR2 As Color
	Private COLOUR_SPLIT As Color
	
	Const MIVANEX_UNIT_WIDTH As Single = 55.5F
	Const MIVANEX_UNIT_HEIGHT_MIN As Single = 40.0F
	
	Public Const MIVANEX_DRG_KEY_EMPTY As String = "t99_NoPic175"
	
	Private mnDrgShowCompsInSpread As DrgShowCompsInSpread
	Private mbInDiagCompDrgShow As Boolean
	Private mRectInDiagCompDrgShow As Rectangle
	Private mbInDiagInfoBoxShow As Boolean
	Private mRectInDiagInfoBoxShow As Rectangle
	
	Private mdictDrgDim As New Dictionary(Of String, Integer)
	Private mtDrgDims() As DrgDims
	
	Private mtListDrawItemsBr1 As New List(Of DrawItem)
	Private mtListDrawItemsBr2 As New List(Of DrawItem)
	Private mtDrawMinMaxBr1 As DrawMinMax
	Private mtDrawMinMaxBr2 As DrawMinMax
	
	Private mnDrawCnvOffsetY As Integer
	Private mnDrawCnvOffsetX As Integer
	
	Const PIC_GAP_VERT_TEXT As Integer = 0
	Const PIC_GAP_VERT_TEXT_SMALL As Integer = 0
	
	Private mszInitSysPartNos As String
	
	Const INI_BRANCH_TWO As String = "_BRTWO_"
	
	Const NO_HAND As MIVANEX_ACCESS_HANDEDNESS = MIVANEX_ACCESS_HANDEDNESS.NONE
	
	Const OPTIMAL As Boolean = True
	Const SUB_OPTIMAL As Boolean = False
	
	Const TEXT_RECT_GAP As Integer = 0
	Private mnDrawRectVectGap As Integer
	Private msSF_ExtrA As Single
	
#End Region
	
	
#Region "API Calls"
	
	
	
#End Region
	
	
#Region "OEM Group Internal Variables"
	Private mtSysConfig As MivanexConfig = New MivanexConfig(True)
	
	Private CNV_INDEX_LIST_TO_VBCOL As Integer = 1  ' list index 0 is VB Collection item 1
	Private CNV_INDEX_VBCOL_TO_LIST As Integer = -1
	
	Private mbConfigTypeColsSetup As Boolean
	'          One col per group (of 6) & one for each zoom module mag multiplier (there are 2 zoom modules on Restrict Mivanex systems)
	'          These setup in registry (within .dll as a resource file)'
	Private mcolConfigTypeLayout As New VB.Collection 	' to hold CONFIG_TYPE_LAYOUT Col
	
	Private mcolConfigTypeZoom As New VB.Collection 	' to hold CONFIG_TYPE_ZOOM Cols
	Private mcolConfigTypeAnalysis As New VB.Collection 	' to hold CONFIG_TYPE_ANALYSIS Col
	Private mcolConfigTypeLight As New VB.Collection 	' to hold CONFIG_TYPE_LIGHTING Col
	
	Private mbAccessoryListsSetup As Boolean
	Private mcolPartsLvl1CA As New VB.Collection 	' to hold column data
	Private mcolPartsLvl2CT As New VB.Collection 	' to hold column data
	Private mcolPartsLvl3ZMBr1 As New VB.Collection 	' to hold column data
	Private mcolPartsLvl3ZMBr2 As New VB.Collection 	' to hold column data
	Private mcolPartsLvl4LF As New VB.Collection 	' to hold column data
	Private mcolPartsLvl5LL As New VB.Collection 	' to hold column data
	Private mListAccessLvl(MIVANEX_LEVEL.LVL5_LOWER_LENS) As List(Of MivanexAccessory)
	
	Private mszSelSysLL As String
	Private mnSelSysLLRow As Integer
	Private mnSelSysLLType As MIVANEX_SETUP_TYPE_COL_LENS_LOWER
	
	Private mszSelSysCTBr1 As String
	Private mnSelSysCTBr1Row As Integer
	Private mnSelSysCTBr1Type As MIVANEX_SETUP_TYPE_ROW_CAM_TUBE
	
	Private mszSelSysCTBr2 As String
	Private mnSelSysCTBr2Row As Integer
	Private mnSelSysCTBr2Type As MIVANEX_SETUP_TYPE_ROW_CAM_TUBE
	
	
#End Region
	
	
#Region "OEM External Variables"
	
#End Region
	
	
#Region "Public Sub / Functions"
	''' <summary>
	''' Rebuilds every lookup list only when the system's lens part-number string differs from the
	''' one cached at the last successful build, so repeated calls for the same system do no work.
	''' The steps run in a fixed order. Columns and defaults are set up first, then drawing
	''' dimensions, then the current camera-tube and lower-lens items are located, and the
	''' config-type columns and accessory lists are built last.
	''' </summary>
	Public Sub InitialiseForSys(ByVal lSystem As Long)
		Dim szSysLensPartNos As String
		
		szSysLensPartNos = GetSysDataLensPartNos(lSystem)
		
		If szSysLensPartNos <> mszInitSysPartNos Then
			LvlsAllPartNosSetupCols(True)
			LvlsAllPartNosSetDef(lSystem)
			Mivanex_SetupDrgDims()
			FindCurrSysItemsLL()
			FindCurrSysItemsCTBr1()
			FindCurrSysItemsCTBr2()
			ConfigTypesSetupCols()
			AccessoriesSetupLists()
			' The cache is updated only after every step has finished, so if an earlier step
			' throws, the next call rebuilds again.
			mszInitSysPartNos = szSysLensPartNos
		End If
	End Sub
	
	''' <summary>
	''' Handles one key read from the data file and consumes exactly one value for it with Input.
	''' The checks run in sequence, and each group exits once its key has matched, so a value is
	''' never read twice.
	''' </summary>
	Public Sub FileReadDataMivanex(ByRef nFreeFile As Short, ByVal nCAType As CyneTiaCameraAdapt, ByRef szItem As String)
		
		Dim nZoomBranch As Integer
		' NO_MIVANEX_ITEM marks that no config-type key matched. This relies on none of the
		' config-type values ever being stored as -1.
		Dim nDataIn As Integer = NO_MIVANEX_ITEM
		
		Dim eThisLvl As MIVANEX_LEVEL
		Dim eThisList As MIVANEX_ACCESS_LIST
		
		Dim szPartNo As String
		Dim szPartNoLine As String = ""
		Dim szDataLine As String
		Dim szDataTmp As String
		Dim szFlagIn As String
		
		Dim tListOfAccessories As List(Of MivanexAccessory)
		
		
		szDataTmp = szItem
		
		Select Case szDataTmp
			Case "mivanexConfigSysLayout"
				Input(nFreeFile, nDataIn)
				' These values were saved as plain integers by FileSaveDataMivanex and are cast back
				' without a range check.
				ConfigTypeLayout = CType(nDataIn, MIVANEX_CONFIG_TYPE_LAYOUT)
			Case "mivanexConfigSysAnalysis"
				Input(nFreeFile, nDataIn)
				ConfigTypeAnalysis = CType(nDataIn, MIVANEX_CONFIG_TYPE_ANALYSIS)
			Case "mivanexConfigSysLight"
				Input(nFreeFile, nDataIn)
				ConfigTypeLighting = CType(nDataIn, MIVANEX_CONFIG_TYPE_LIGHTING)
			Case "mivanexConfigSysZoomBr1"
				Input(nFreeFile, nDataIn)
				ConfigTypeZoom(MIVANEX_BRANCH_1) = CType(nDataIn, MIVANEX_CONFIG_TYPE_ZOOM)
			Case "mivanexConfigSysZoomBr2"
				Input(nFreeFile, nDataIn)
				ConfigTypeZoom(MIVANEX_BRANCH_2) = CType(nDataIn, MIVANEX_CONFIG_TYPE_ZOOM)
		End Select
		
		
		If nDataIn <> NO_MIVANEX_ITEM Then Exit Sub
		
		' Reset so a part line left over from an earlier call cannot be mistaken for fresh input.
		szPartNoLine = ""
		
		If INIKeyDecodeKeyPart(szItem, nZoomBranch, eThisLvl) Then
			Input(nFreeFile, szPartNoLine)
			
			'Look out for the old Fetura PartNo - if found replace with the current PartNo to continue as before
			szPartNoLine = FileRead_UpVersionChk(szPartNoLine)
			
			'If applicable need to set related system control first as it affects the setup of all the related PartNo buffers
			Select Case eThisLvl
				' The type columns have to be rebuilt before LvlPartNosSet, because the part
				' number is set against the columns for the current setup.
				Case MIVANEX_LEVEL.LVL3_ZOOM_MODULE
					Lvl3ZMSetupTypesCol(nZoomBranch, True) 'setup to default, then the list columns for current cam adapt
				Case MIVANEX_LEVEL.LVL4_LOWER_MODULE
					Call ControlMotorLvl4FocusSetByPart(szPartNoLine)
					Call Lvl4LFSetupTypesCol(True)
			End Select
			
			' Placeholders such as OPTM_PRINT_EMPTY are read and dropped, which leaves the level's
			' part number as it was before the read.
			If IsTrueMivanexPart(szPartNoLine) = True Then
				LvlPartNosSet(nZoomBranch, eThisLvl, szPartNoLine)
			Else
				'Valid file writes can still have a strings > OPTM_PRINT_EMPTY for e.g. when the part not reqd for a system,
				'  for a custom data file write, want to define a Part No string to write in place of a real part no to a data file
			End If
			' Exit here even when nothing was stored, because the value has already been consumed.
			Exit Sub
		End If
		
		' An empty flag means no flag key matched. A matched key whose value is empty also counts
		' as no match.
		szFlagIn = ""
		
		Select Case szItem
			Case "mivanexConfigCTClampBr1"
				Input(nFreeFile, szFlagIn)
				' CBool accepts numeric text, where zero is False and anything else is True, as
				' well as True or False text. Any other text throws InvalidCastException.
				CameraTubeClamp(MIVANEX_BRANCH_1) = CBool(szFlagIn)
			Case "mivanexConfigCTClampBr2"
				Input(nFreeFile, szFlagIn)
				CameraTubeClamp(MIVANEX_BRANCH_2) = CBool(szFlagIn)
			Case "mivanexConfigMirrorCubeBr2LR"
				Input(nFreeFile, szFlagIn)
				MirrorCubeBr2LRCorrection = CBool(szFlagIn) 'SMALL hack to keep it simple.
			Case "mivanexConfigMirrorCubeLvl5Tip"
				Input(nFreeFile, szFlagIn)
				MirrorCubeLvl5Tip = CBool(szFlagIn) 'SMALL hack to keep it simple.
		End Select
		
		If szFlagIn <> "" Then Exit Sub
		
		szDataLine = ""
		
		If INIKeyDecodeAccessories(szItem, nZoomBranch, eThisList) Then
			
			Input(nFreeFile, szDataLine)
			
			tListOfAccessories = New List(Of MivanexAccessory)
			' An empty data line still replaces the stored list with an empty one, so loading
			' clears any accessories set earlier.
			If szDataLine <> "" Then tListOfAccessories = INIDataDecodeAccessories(szDataLine, nZoomBranch, eThisList)
			
			AccessoryList(nZoomBranch, eThisList) = tListOfAccessories
			
			Exit Sub
		End If
		
		Select Case szItem
			Case "mivanexSysLightCoax"
				' Cleared before each read so the decoder never sees text from an earlier key.
				szDataTmp = ""
				Input(nFreeFile, szDataTmp)
				INIDataDecodeSysLight(szDataTmp, MIVANEX_SYS_LIGHT.COAXIAL)
			Case "mivanexSysLightRing"
				szDataTmp = ""
				Input(nFreeFile, szDataTmp)
				INIDataDecodeSysLight(szDataTmp, MIVANEX_SYS_LIGHT.RING)
			Case "mivanexSysControlFocusZoom2"
				szDataTmp = ""
				Input(nFreeFile, szDataTmp)
				INIDataDecodeSysCtrlFocZoom(szDataTmp)
			Case "mivanexSysMisc"
				szDataTmp = ""
				Input(nFreeFile, szDataTmp)
				INIDataDecodeSysMisc(szDataTmp)
		End Select
		
	End Sub
	
	''' <summary>
	''' Maps one superseded Fetura zoom part number to OPTM_GR3_ZOOMMOD_12_1_FETURA. Every other
	''' string comes back unchanged.
	''' </summary>
	Private Function FileRead_UpVersionChk(ByVal szIn As String) As String
		'Take Mivanex Prod System file with the old Fetura Part No & replace with the new one
		'(this enables continued valid read of file)
		
		Select Case szIn
			Case "4401-572-000-20"
				FileRead_UpVersionChk = OPTM_GR3_ZOOMMOD_12_1_FETURA
			Case Else
				FileRead_UpVersionChk = szIn
		End Select
	End Function
	''' <summary>
	''' Every key written here has to be one that FileReadDataMivanex recognises, with exactly one
	''' value on each line.
	''' </summary>
	Public Sub FileSaveDataMivanex(ByVal nFreeFile As Integer)
		
		Dim nSystem As Integer
		Dim eThisLvl As MIVANEX_LEVEL
		Dim eLvlStart As MIVANEX_LEVEL
		Dim eLvlEnd As MIVANEX_LEVEL
		Dim eThisList As MIVANEX_ACCESS_LIST
		Dim eListStart As MIVANEX_ACCESS_LIST
		Dim eListEnd As MIVANEX_ACCESS_LIST
		Dim szPartNoLine As String
		Dim szDataLine As String
		
		' Enum values are written as integers, so renumbering any config-type enum changes how
		' existing files are read.
		WriteLine(nFreeFile, "mivanexConfigSysLayout", ConfigTypeLayout)
		WriteLine(nFreeFile, "mivanexConfigSysAnalysis", ConfigTypeAnalysis)
		WriteLine(nFreeFile, "mivanexConfigSysLight", ConfigTypeLighting)
		WriteLine(nFreeFile, "mivanexConfigSysZoomBr1", ConfigTypeZoom(MIVANEX_BRANCH_1))
		' Single layouts do not write the Br2 zoom type, so on load ConfigTypeZoom(MIVANEX_BRANCH_2)
		' keeps its previous value.
		If ConfigTypeLayout <> MIVANEX_CONFIG_TYPE_LAYOUT.OCT0_SINGLE Then WriteLine(nFreeFile, "mivanexConfigSysZoomBr2", ConfigTypeZoom(MIVANEX_BRANCH_2))
		
		'PARTNOS Branch One
		nSystem = MIVANEX_BRANCH_1
		'  For Branch One go through Lvls 1 to 5, skipping Lvls 2 and 5
		For eThisLvl = MIVANEX_LEVEL.LVL1_CAMERA_ADAPTER To MIVANEX_LEVEL.LVL5_LOWER_LENS
			If eThisLvl <> MIVANEX_LEVEL.LVL2_CAMERA_TUBE And eThisLvl <> MIVANEX_LEVEL.LVL5_LOWER_LENS Then
				WriteLine(nFreeFile, INIKeyMakeKeyPart(nSystem, eThisLvl), LvlPartNosZ(nSystem, eThisLvl))
			End If
		Next eThisLvl
		WriteLine(nFreeFile, "mivanexConfigCTClampBr1", INICode.INIBoolToIntStr(CameraTubeClamp(nSystem)))
		
		'PARTNOS Branch Two
		If ConfigTypeLayout <> MIVANEX_CONFIG_TYPE_LAYOUT.OCT0_SINGLE Then
			nSystem = MIVANEX_BRANCH_2 'Avoids a tonne of copy & pasting
			
			eLvlStart = MIVANEX_LEVEL.LVL2_CAMERA_TUBE
			' Sets the last level written for branch two. OCT2_DUAL_IN_LVL3ZM writes levels 1 to
			' 3, and any other dual layout writes levels 1 and 2.
			If ConfigTypeLayout = MIVANEX_CONFIG_TYPE_LAYOUT.OCT2_DUAL_IN_LVL3ZM Then eLvlStart = MIVANEX_LEVEL.LVL3_ZOOM_MODULE
			
			' The For loop steps through the enum's numeric values, so MIVANEX_LEVEL has to stay
			' ascending and contiguous from LVL1 upwards.
			For eThisLvl = MIVANEX_LEVEL.LVL1_CAMERA_ADAPTER To eLvlStart
				WriteLine(nFreeFile, INIKeyMakeKeyPart(nSystem, eThisLvl), LvlPartNosZ(nSystem, eThisLvl))
			Next eThisLvl
			
			WriteLine(nFreeFile, "mivanexConfigCTClampBr2", INICode.INIBoolToIntStr(CameraTubeClamp(nSystem)))
			WriteLine(nFreeFile, "mivanexConfigMirrorCubeBr2LR", INICode.INIBoolToIntStr(MirrorCubeBr2LRCorrection))
		End If
		
		'ACCESSORIES ABOVE the BEAM SPLITTER or MIRROR CUBE
		nSystem = MIVANEX_BRANCH_1
		eListStart = MIVANEX_ACCESS_LIST.LVL2CT_SPL_ABOVE
		
		' Branch one writes every accessory list from LVL2CT_SPL_ABOVE to LVL5LL, even
		' when a list is empty.
		For eThisList = eListStart To MIVANEX_ACCESS_LIST.LVL5LL
			' The key is built from the list's numeric value treated as an MIVANEX_LEVEL. Reordering
			' either enum changes the saved keys and breaks reading older files.
			szPartNoLine = INIKeyMakeAccessories(nSystem, CType(eThisList, MIVANEX_LEVEL))
			szDataLine = INIDataMakeAccessories(nSystem, eThisList)
			WriteLine(nFreeFile, szPartNoLine, szDataLine)
		Next eThisList
		
		WriteLine(nFreeFile, "mivanexConfigMirrorCubeLvl5Tip", INICode.INIBoolToIntStr(MirrorCubeLvl5Tip))
		
		'ACCESSORIES BELOW the BEAM SPLITTER or MIRROR CUBE
		nSystem = MIVANEX_BRANCH_2 'Avoids a tonne of copy & pasting
		
		If ConfigTypeLayout <> MIVANEX_CONFIG_TYPE_LAYOUT.OCT0_SINGLE Then
			
			
			eListEnd = MIVANEX_ACCESS_LIST.LVL2CT_SPL_BELOW
			' Mirrors the branch-two level range. It reaches LVL3ZM_SPL_BELOW only when the split
			' is at the zoom module.
			If ConfigTypeLayout = MIVANEX_CONFIG_TYPE_LAYOUT.OCT2_DUAL_IN_LVL3ZM Then eListEnd = MIVANEX_ACCESS_LIST.LVL3ZM_SPL_BELOW
			
			' Starts at LVL2CT_SPL_ABOVE (0), so the lists written for branch two depend on the numeric order
			' of MIVANEX_ACCESS_LIST.
			For eThisList = MIVANEX_ACCESS_LIST.LVL2CT_SPL_ABOVE To eListEnd
				szPartNoLine = INIKeyMakeAccessories(nSystem, CType(eThisList, MIVANEX_LEVEL))
				szDataLine = INIDataMakeAccessories(nSystem, eThisList)
				WriteLine(nFreeFile, szPartNoLine, szDataLine)
			Next eThisList
		End If
		
		'OTHER SYSTEM LEVEL CONFIG DATA
		WriteLine(nFreeFile, "mivanexSysLightCoax", INIDataMakeSysLight(MIVANEX_SYS_LIGHT.COAXIAL))
		WriteLine(nFreeFile, "mivanexSysLightRing", INIDataMakeSysLight(MIVANEX_SYS_LIGHT.RING))
		WriteLine(nFreeFile, "mivanexSysControlFocusZoom2", INIDataMakeSysCtrlFocZoom())
		WriteLine(nFreeFile, "mivanexSysMisc", INIDataMakeSysMisc())
		
		' Always written last, after every other Mivanex key.
		WriteLine(nFreeFile, "MivanexConfigDataEnd", "-1")
		
	End Sub
	
#End Region
	
End Module
