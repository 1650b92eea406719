' Keeps the program's settings in one INI file whose folder is remembered in the registry, and
' maps requirement, result-option, camera, lens-flag, UI and afocal values to and from named
' sections and keys. Every read and write goes through ReadFromINIString, ReadFromINIInt or
' WriteToINIString, and each of these rebuilds the full file name from INIFilePath, so changing
' the folder with INIPathSetAsDefault redirects all later calls. Booleans are mostly stored as the
' integer strings "-1" and "0" made by INIBoolToIntStr and are turned back with CBool. INIReqsSave
' and INIReqsRead work as a pair: the read relies on the ReqsSet flag and on the MagX and Mivanex
' presence flags that the save writes, and it hands a filled Requirements structure to
' Requirements.ReqsSet before it loads the MagX, Mivanex and afocal data.
Imports System.IO
Imports Microsoft.VisualBasic.FileIO
Imports System.Math
Imports Microsoft.VisualBasic.Compatibility

Public Module INICode
    Public Const PIPE = "|"
    ''' <summary>
    ''' Stored forms of True and False. They match what INIBoolToIntStr produces, because CInt(True)
    ''' is -1 in Visual Basic.
    ''' </summary>
    Public Const INI_TRUE = "-1"
    Public Const INI_FALSE = "0"
    '---------------------------------------------------------------------------------------
    Public Const INI_SECT_GENERAL = "General"
    ''' <summary>
    ''' INIReqsSave writes only the major part of the application version here. INIReqsRead uses it
    ''' only as a zero or non-zero test when it converts the image size type.
    ''' </summary>
    Public Const INI_GEN_VERSION = "Version"
    '---------------------------------------------------------------------------------------
    Public Const INI_SECT_UI = "UIChoices"
    Public Const INI_UI_MAIN_TAB_SPEC = "UIMainTabSpec"
    Public Const INI_UI_MAIN_TAB_CURRSYS = "UIMainTabCURRSys"
    Public Const INI_UI_MAIN_CHK_CURRSYS_SUMMARY = "UIMainChkCurrSysSummary"
    '---------------------------------------------------------------------------------------
    Public Const INI_SECT_SYMBOLS = "Symbols"
    '---------------------------------------------------------------------------------------
    Public Const INI_SECT_REQ = "Requirements"
    ''' <summary>
    ''' Every INIReqsSave call sets this key to INI_TRUE. Unless it reads as true, INIReqsRead
    ''' treats the whole requirements block as absent and falls back to Requirements.ReqsDefault.
    ''' </summary>
    Public Const INI_REQ_DEFINED = "ReqsSet"
    Public Const INI_REQ_SPEC_CONG_TYPE = "SpecCongType"
    ''' <summary>
    ''' The key text ends in a period and must stay exactly so, or values already saved under it
    ''' will no longer be found.
    ''' </summary>
    Public Const INI_REQ_SPEC_CONG_VAL = "SpecCongVal."
    Public Const INI_REQ_SPEC_OBJ_TYPE = "SpecObjType"
    Public Const INI_REQ_SPEC_OBJ_SIZE_DIM = "SpecObjSizeType"
    Public Const INI_REQ_SPEC_OBJ_SIZE_VAL = "SpecObjSizeVal"
    Public Const INI_REQ_SPEC_OBJ_SIZE_MAG = "SpecObjSize__Mag" '  sSpecObjSize_Mag
    Public Const INI_REQ_SPEC_IMG_SIZE_TYPE = "SpecImgSize"
    Public Const INI_REQ_SPEC_IMG_CUST_WIDTH = "SpecImgSizeCustWidth"
    Public Const INI_REQ_SPEC_IMG_CUST_HEIGHT = "SpecImgSizeCustHeight"
    Public Const INI_REQ_SPEC_IMG_LINE_SENSOR = "SpecImgSizeLineSensor"
    Public Const INI_REQ_SPEC_CIRC_OF_CONFUSE = "SpecCircleOfConfusion"
    Public Const INI_REQ_KEY_LENS_TYPE = "LensType"
    Public Const INI_REQ_FOCUS_TYPE = "MountSystemType"
    Public Const INI_REQ_EXT_TUBES_MAX_NOS = "ExtTubesMaxNos"
    Public Const INI_REQ_CAMERA_ADAPT_TYPE = "CameraAdapterType"
    Public Const INI_REQ_CAMERA_BODY_CUST_LEN_VAL = "CameraBodyCustVal"
    '---------------------------------------------------------------------------------------
    Public Const INI_SECT_RES_OPT = "ResOptions"
    Public Const INI_RES_OPT_DOF_FN = "DoFFn"
    Public Const INI_RES_OPT_EFL = "EFLRange"
    Public Const INI_RES_OPT_MAG_SCALE = "MagScale"
    Public Const INI_RES_OPT_NOS_SOLN_EXTRA = "NosExtraSoln"
    Public Const INI_RES_OPT_NOS_SOLN_MIVANEX = "NosMivanexSolns"
    Public Const INI_RES_OPT_VARY = "ParamVary"
    ''' <summary>
    ''' Used as a prefix: INIShowHideRead and INIShowHideSave append 0 to 3 to form the keys
    ''' ShowCols0 through ShowCols3.
    ''' </summary>
    Public Const INI_RES_SHOW = "ShowCols"
    Public Const INI_RES_PARTNOS_USA = "PartNosUSA"
    Public Const INI_RES_FOCUSUNIT_SOLNS_SHOW = "FocusUnitSolnShow"
    '---------------------------------------------------------------------------------------
    Public Const INI_SECT_CAMERA = "CameraData"
    Public Const INI_CAMERA_MAKER = "CDMaker"
    Public Const INI_CAMERA_NAME = "CDName"
    Public Const INI_CAMERA_PARTNOS = "CDPartnos"
    Public Const INI_CAMERA_LINESCAN = "CDLineScan"
    Public Const INI_CAMERA_ADAPTER = "CDAdaptor"
    Public Const INI_CAMERA_CBD = "CD_CBD"
    Public Const INI_CAMERA_SENSORHEIGHT = "CDSensorHeight"
    Public Const INI_CAMERA_SENSORWIDTH = "CDSensorWidth"
    Public Const INI_CAMERA_PIXELWIDTH = "CDPixelWidth"
    ''' <summary>
    ''' This flag and the UseData flag are written as CStr of a Boolean, so the file holds True or
    ''' False text here rather than -1 or 0. CBool accepts both forms when reading.
    ''' </summary>
    Public Const INI_CAMERA_HAS_DATA = "CD_HasData"
    Public Const INI_CAMERA_USE_DATA = "CD_UseData"
    '---------------------------------------------------------------------------------------
    Public Const INI_SECT_MISC = "Miscellaneous"
    Public Const INI_MISC_NOTES = "ProjectNotes"
    Public Const INI_MISC_DESIGNER = "Designer"
    '---------------------------------------------------------------------------------------
    Public Const INI_SECT_WINPOS = "WinPos"
    Public Const INI_WP_TOP = "MVTop"
    Public Const INI_WP_LEFT = "MVLeft"
    Public Const INI_WP_HEIGHT = "MVWidth"
    Public Const INI_WP_WIDTH = "MVHeight"
    Public Const INI_WP_TAB = "MVTab"
    '---------------------------------------------------------------------------------------
    Public Const INI_SECT_LENSFLAGS = "LensFlags"
    Public Const INI_REQ_LENS_FLAG_STANDARD = "LensFLUseStandard"
    Public Const INI_REQ_LENS_FLAG_NIR = "LensFLUseNIR"
    Public Const INI_REQ_LENS_FLAG_PRISM = "LensFLUsePrism"
    Public Const INI_REQ_LENS_FLAG_REDUNDANT = "LensFLUseRedundant"
    Public Const INI_REQ_LENS_FLAG_METAL = "LensFLUseMetal"
    Public Const INI_REQ_LENS_FLAG_AZIMUTH = "LensFLUseAzimuth"
    Public Const INI_REQ_LENS_FLAG_SPARE1 = "LensFLUseSpare1"
    Public Const INI_REQ_LENS_FLAG_SPARE2 = "LensFLUseSpare2"
    '---------------------------------------------------------------------------------------
    Public Const INI_SECT_MAGX_CONFIG = "magxConfiguration"
    ''' <summary>
    ''' Presence flag written on every save. When it reads false, INIReqsRead skips
    ''' SystemMagXConfiguration.INIMagXRead entirely.
    ''' </summary>
    Public Const INI_MAGX_HAS = "hasMagXSolns"

    '17 Mar 2010 : New INI keys to flag end of MagX config data, to enable MagX solns config data to grow
    '   without needing a new key to be added to the end
    Public Const INI_MAGX_HAS_ENDED = "MagXConfigDataEnd"

    ' Group 1 of MagX config data, ":" - lines in running order = NULL_FULLSCREEN_BASE_UNIT, MAGX_FULLSCREEN_BASE_UNIT
    Public Const INI_MAGX_GR1_BASE_UNIT = "magxBaseUnit"

    ' Group 2 of MagX config data, ":" - lines in running order = MAGX_L_CHAIN_DIA_18, MAGX_L_CHAIN_DIA_13, _
    '                                                             MAGX_SM_FIBER_ADAPT, MAGX_FC_FIBER_ADAPT, _
    '                                                             MAGX_3FT_FREE_FORM_FIBER,
    '                                                             MAGX_LLS_VIS_TUNGSTEN, MAGX_LLS_INFRARED_BROADBAND
    Public Const INI_MAGX_GR2_LIGHT_CHAIN_ITEMS = "magxLightChainItem"
    Public Const INI_MAGX_GR2_LIGHT_CHAIN_FIBER_ADAPTER = "magxLightChainFiberAdapter"
    Public Const INI_MAGX_GR2_LIGHT_SOURCE_OPTION = "magxLightSourceOption"

    ' Group 3 of MagX config data, ":" - lines in running order = extra one for NUll pair, then one line per pair
    ' 1x
    Public Const INI_MAGX_GR3_FILTER_PAIR_DISCONT = "magxFilterPair"
    ' 2.x
    Public Const INI_MAGX_GR3_FILTER_PAIR = "magxFilterPairv5"

    ' Group 4 of MagX config data: ":" - lines in running order = MAGX_IRIS_EXT_TUBE, MAGX_IRIS_EXT_L_CHAIN_MOUNT, _
    '                                                            MAGX_IRIS_EXT_L_CHAIN_MOUNT, MAGX_SH_IRIS, _
    '                                                            MAGX_IRIS_EXT_TUBE_LONG, MAGX_L_CHAIN_MOUNT, _
    '                                                            MAGX_IRIS_EXT_TUBE_ADJ, MAGX_IRIS_EXT_TUBE_ADJ_LONG
    ' 1.x
    Public Const INI_MAGX_GR4_MISC_ITEMS = "magxMisc"
    ' 2.x
    Public Const INI_MAGX_GR4_MISC_ITEMSv5 = "magxMiscv5"

    ' Group 5 of MagX config data: ":" - lines in running order = MAGX_CA_IRIS_EXT_TUBE, MAGX_CA_IRIS_EXT_TUBE_ADJ
    Public Const INI_MAGX_GR5_CA_ITEMS = "magxCAItem"
    '---------------------------------------------------------------------------------------
    Public Const INI_FILE_TITLE = "ValteLix.INI"
    ''' <summary>
    ''' Name given to an INI file that already exists in the target folder. INIPathSetAsDefault
    ''' renames that file to this name before it copies the current file over.
    ''' </summary>
    Public Const INI_FILE_TITLE_BKUP = "ValteLixBkup.INI"

    ''' <summary>
    ''' Length of the fixed buffers ReadFromINIString passes to the profile call. A stored value
    ''' longer than the buffer, minus its terminating null, comes back cut short.
    ''' </summary>
    Public Const DEF_STRING_SIZE As Short = 200
    '---------------------------------------------------------------------------------------
    ' s 34 determinig what lives where changed 09/30/2009 : This should be the only change between 5.0.31 and 5.0.32

    ' ===============================================================================================================
    ' === Mivanex Setup : SCI  Hardware setup & display choices for the mivanex tab at the start of 5.0.32
    ' === each setup value on the mivanex form has a corresponding line in the INI done New for 5.0.32
    ' ===============================================================================================================
    Public Const INI_SECT_MIVANEX_SETUP = "mivanexSetup"
    Public Const INI_MIVANEX_SETUP_SHOW_OPTIONS = "mivanexSetupShowOptions"
    Public Const INI_MIVANEX_SETUP_SHOW_SEL_DATA = "mivanexSetupShowSelData"
    Public Const INI_MIVANEX_SETUP_SHOW_ADVANCED_GRID = "mivanexSetupShowAdvanced"
    ' the following lines are ':' delimited lists of short index to the Cam tube/Retro combo dropdown
    Public Const INI_MIVANEX_SETUP_TYPE_CAM_TUBE = "mivanexSetupTypeCamTube"
    Public Const INI_MIVANEX_SETUP_TYPE_LOW_LENS = "mivanexSetupTypeLowLens"
    Public Const INI_MIVANEX_SETUP_TYPE_MAG = "mivanexSetupTypeMag"
    Public Const INI_MIVANEX_SETUP_DISP_DATA_ = "mivanexSetupDispData51"
    Public Const INI_MIVANEX_SETUP_OBJ_SIZE_DIM = "mivanexSetupObjSizeDim"
    ' === End Mivanex Setup
    ' ===============================================================================================================
    ' === Mivanex Config : SCI : Current values for Mivanex configuration Back.
    ' === New for 5.0.32
    ' ===============================================================================================================
    Public Const INI_SECT_MIVANEX_CONFIG = "mivanexConfig"
    ''' <summary>
    ''' Like the MagX flag, this decides whether INIReqsRead calls
    ''' SystemMivanexConfiguration.INIMivanexRead.
    ''' </summary>
    Public Const INI_MIVANEX_HAS = "hasMivanexSolns"
    Public Const INI_MIVANEX_HAS_ENDED = "MivanexConfigDataEnd"
    ' -- 04/25/2012 : ref-lay changes

    ' Start of Mivanex configuration data
    Public Const INI_MIVANEX_CONFIG_SYS_LAYOUT = "mivanexConfigSysLayout"
    Public Const INI_MIVANEX_CONFIG_SYS_ANALYSIS = "mivanexConfigSysAnalysis"
    Public Const INI_MIVANEX_CONFIG_SYS_LIGHT = "mivanexConfigSysLight"
    Public Const INI_MIVANEX_CONFIG_SYS_ZOOM_BR1 = "mivanexConfigSysZoomBr1"
    Public Const INI_MIVANEX_CONFIG_SYS_ZOOM_BR2 = "mivanexConfigSysZoomBr2"
    Public Const INI_MIVANEX_CONFIG_KEYPART = "mivanexConfigKeyPart"
    Public Const INI_MIVANEX_CONFIG_CTCLAMP_BR1 = "mivanexConfigCTClampBr1"
    Public Const INI_MIVANEX_CONFIG_CTCLAMP_BR2 = "mivanexConfigCTClampBr2"
    Public Const INI_MIVANEX_MIRROR_CUBE_BR2LR = "mivanexConfigMirrorCubeBr2LR"
    Public Const INI_MIVANEX_MIRROR_CUBE_LVL5TIP = "mivanexConfigMirrorCubeLvl5Tip"
    Public Const INI_MIVANEX_CONFIG_ACCESSORY = "mivanexConfigAccess"

    Public Const INI_MIVANEX_SYS_LIGHT_COAX = "mivanexSysLightCoax"
    Public Const INI_MIVANEX_SYS_LIGHT_RING = "mivanexSysLightRing"
    Public Const INI_MIVANEX_SYS_CTRL_FOC_ZOOM = "mivanexSysControlFocusZoom2"
    Public Const INI_MIVANEX_SYS_MISC = "mivanexSysMisc"

    ' Results shows/hides
    Public Const INI_MIVANEX_COMP_DRG_IN_SPREAD = "MivanexDrgShowInSpread"
    Public Const INI_MIVANEX_COMP_DRG_IN_DIAG = "MivanexDrgShowInDiag"
    Public Const INI_MIVANEX_INFO_BOX_IN_DIAG = "MivanexInfoBoxShowInDiag"

    Public Const INI_MIVANEX_CONFIG_TAB_OPTION = "MivanexConfigFormTabOption"
    Public Const INI_MIVANEX_CONFIG_TAB_RES = "MivanexConfigFormTabRes"

    ' === End Mivanex Config
    ' ===============================================================================================================
    ' -- 09/06/2012 : Afocal Support
    Public Const INI_SECT_AFOCAL = "AfocalConstrints"

    Public Const INI_REQ_AFOCAL_MAX_LENS_NOS = "afocalMaxLensNoss"
    ''' <summary>
    ''' Afocal maximum lens count that INIReqsRead uses when the afocalMaxLensNoss key is missing.
    ''' </summary>
    Public Const INIT_AFOCAL_MAX_LENS_NOS = 3
    Public Const INI_REQ_AFOCAL_MAX_LENS_NOS_MIVANEX_ONLY = "afocalMaxLensNosMivanexOnly"

    Public Const INI_REQ_AFOCAL_FWD_TYPE = "afocalFWDType"
    Public Const INI_REQ_AFOCAL_FWD_MIN_PC = "afocalFWDMinPC"
    Public Const INI_REQ_AFOCAL_FWD_MAX_PC = "afocalFWDMaxPC"
    Public Const INI_REQ_AFOCAL_FWD_MIN_MM = "afocalFWDMinMM"
    Public Const INI_REQ_AFOCAL_FWD_MAX_MM = "afocalFWDMaxMM"
    Public Const INI_REQ_AFOCAL_MAG = "afocalMag"

    ''' <summary>
    ''' Section whose keys unlock the standard and basic system setups. HiddenSystemStandardShow and
    ''' HiddenSystemBasicShow return True only when their key holds the text Show.
    ''' </summary>
    Public Const INI_SECT_HIDDEN = "JallelixOnly"
    Public Const INI_HIDDEN_SYSTEM_STANDARD_SINGLE = "SystemStandard"
    ' Insert v5.0.34:
    Public Const INI_HIDDEN_SYSTEM_STANDARD_BASIC = "SystemSetupBasic"
    '  End v5.0.34 insert
    Private Const HIDDEN_STUFF_SHOW = "Show"

    Public Const INI_SECT_STD_LENS_SETUP = "STDLensSetup"
    Public Const INI_STD_SETUP_CURR_LENS_PARTCODE = "STDSetupCurrLensPartCode"
    Public Const INI_STD_SETUP_REQ_CAMERA_ADAPT_TYPE = "STDSetupCamAdapt"
    Public Const INI_STD_SETUP_MAG = "STDSetupMag"
    Public Const INI_STD_SETUP_RETRO = "STDSetupRetro"
    Public Const INI_STD_SETUP_USE_CURR_SENSOR = "STDSetupUseCurrSensor"
    Public Const INI_STD_SETUP_OBJ_SIZE_TYPE_DIM = "STDSetupObjSizeDimType"
    Public Const INI_STD_SETUP_REQ_CAMERA_BODY_CUST_LEN_VAL = "STDSetupCameraBodyCustVal"
    Public Const INI_STD_SETUP_KEEP_MAG_IN_RANGE = "STDSetupKeepMagInRange"
    Public Const INI_STD_SETUP_PLOT_CURVE_OPTIONS = "STDSetupShowCurveOptions"

    Public Const INI_STD_SETUP_SECT_CAMERA = "STDCameraData"
    Public Const INI_STD_SETUP_CAMERA_MAKER = "STDCDMaker"
    Public Const INI_STD_SETUP_CAMERA_NAME = "STDCDName"
    Public Const INI_STD_SETUP_CAMERA_PARTNOS = "STDCDPartnos"
    Public Const INI_STD_SETUP_CAMERA_LINESCAN = "STDCDLineScan"
    Public Const INI_STD_SETUP_CAMERA_ADAPTER = "STDCDAdaptor"
    Public Const INI_STD_SETUP_CAMERA_CBD = "STDCD_CBD"
    Public Const INI_STD_SETUP_CAMERA_SENSORHEIGHT = "STDCDSensorHeight"
    Public Const INI_STD_SETUP_CAMERA_SENSORWIDTH = "STDCDSensorWidth"
    Public Const INI_STD_SETUP_CAMERA_PIXELWIDTH = "STDCDPixelWidth"
    Public Const INI_STD_SETUP_CAMERA_HAS_DATA = "STDCD_HasData"
    Public Const INI_STD_SETUP_CAMERA_USE_DATA = "STDCD_UseData"

    Public Const INI_SECT_STD_LENS_SETUP_SEARCH = "STDLensSetupSearch"
    Public Const INI_STD_SEARCH_INCLUDE = "STDSearchInclude"
    Public Const INI_STD_SEARCH_EXCLUDE = "STDSearchExclude"
    Public Const INI_STD_SEARCH_SUBTYPE_ALL = "STDSearchSubtypeAll"
    Public Const INI_STD_SEARCH_SUBTYPE_ONE = "STDSearchSubtypeOne"
    Public Const INI_STD_SEARCH_MAG_LEAST_NEG = "STDSearchMagMax"
    Public Const INI_STD_SEARCH_MAG_MOST_NEG = "STDSearchMagMin"

    'Beginning of basic System Setup Key Words
    '09/23/2013 Keypart of STD Setup
    Public Const INI_SECT_BASIC_LENS_SETUP = "STDBasicSetup"
    Public Const INI_BASIC_KEY_PARAM_COMBO = "STDBASKeyParamCombo"
    Public Const INI_BASIC_KEY_PARAM_DIM_OBJ = "STDBASKeyParamDimObj"
    Public Const INI_BASIC_KEY_PARAM_DIM_SEN = "STDBASKeyParamDimSensor"
    Public Const INI_BASIC_KEY_PARAM_RES_OBJ = "STDBASKeyParamResObj"
    Public Const INI_BASIC_KEY_PARAM_RES_SEN = "STDBASKeyParamResSensor"
    Public Const INI_BASIC_KEY_PARAM_RES_CNV_FAC = "STDBASKeyParamResCnvFac"
    Public Const INI_BASIC_KEY_PARAM_DIST_FWD = "STDBASKeyParamDistFWD"
    Public Const INI_BASIC_KEY_PARAM_DIST_EFL = "STDBASKeyParamDistEFL"
    Public Const INI_BASIC_KEY_PARAM_IS_LINE_SCAN = "STDBASKeyParamIsLineScan"
    Public Const INI_BASIC_KEY_PARAM_OBJ_SIZE_TYPE_DIM = "STDBASKeyParamObjSizeTypeDim"
    Public Const INI_BASIC_KEY_PARAM_PRIMARY = "STDBASKeyParamPrimary"

    'Plot Display 09/23/2013
    Public Const INI_BASIC_PLOT_SCALES = "STDBASPlotScales"
    Public Const INI_BASIC_FLAG_SHOW_SCALE_BUTTONS = "STDBASFlagShowScaleButtons"
    Public Const INI_BASIC_FLAG_SHOW_SCALE_FROM_PRI = "STDBASFlagShowCurvesFromPrimary"
    Public Const INI_BASIC_FLAG_SHOW_SCALE_FROM_SEC = "STDBASFlagShowCurvesFromSecondary"
    Public Const INI_BASIC_FLAG_SHOW_LENSES = "STDBASFlagShowLenses"
    Public Const INI_BASIC_FLAG_SHOW_CAMERA_SENSORS = "STDBASFlagShowCameraSensors"
    Public Const INI_BASIC_FLAG_OVERRIDE_SENSOR = "STDBASFlagOverrideSensor"
    Public Const INI_BASIC_SENSOR_CA_TYPE = "STDBASSensorCAType"

    '09/30/2009 Removed key enum, ValteLixconts XXX_Maxi, NOT_USED as needed


    Private mszNotesFile As String
    Private Const MVNOTES_FILE = "ValteLixNotes.txt"
    Private mbLoadLastVals As Boolean
    '---------------------------------------------------------------------------------------
    ' External INI file location registry function calls

    Private Const REG_SECT_INI As String = "ExternalFilePaths"  ' registry section for location of INI data
    ''' <summary>
    ''' Together with the application title, names the registry value that INIFilePath reads and
    ''' INIPathSetAsDefault writes to remember the INI folder.
    ''' </summary>
    Private Const REG_KEY_INI_LOCAL_PATH As String = "PathForINI"

    'There are three functions that any code addition must go through so we can count on this to work (sort of)
    ' All INI Function calls manipulate the INI file based on the location value in "ExternalFilePaths \ PathForINI"
    ' which is accessible from within the standard installation directories

    Public Sub INIPathSetAsDefault(ByVal szINIPathNew As String)
        ' Moves INI storage to a new folder. It copies the current file there, then switches the
        ' in-memory path and the registry value, but only if the copied file exists afterwards. An
        ' exception raised before INIFilePathSet runs leaves the old path in force. The exception
        ' is shown in a message box that names both paths.
        Dim szINIPathCurr As String
        Dim szFile As String
        Dim szFileCurr As String
        Dim szFileBKUP As String
        Dim szFileBUKPCurr As String
        Dim szAppTitle As String
        Dim szMessageTitle As String
        Dim szMessage As String
        Dim MyFile As Microsoft.VisualBasic.MyServices.FileSystemProxy

        szMessageTitle = "Unable to change INI path"
        szMessage = ""

        szINIPathCurr = INIFilePath()
        ' Both sides pass through FolderCorrectEnd (INIFilePath applies it too), so the Equals
        ' test compares them in the same form. String.Equals is ordinal, so a path that differs
        ' only in letter case counts as a new folder.
        szINIPathNew = FolderCorrectEnd(szINIPathNew)

        If (szINIPathCurr.Equals(szINIPathNew)) Then
            Exit Sub
        End If

        Try
            MyFile = My.Computer.FileSystem

            ' -- Create target directory if it does not exist

            If (MyFile.DirectoryExists(szINIPathNew) = False) Then
                ' CreateDirectory also creates any missing parent folders of the new path.
                MyFile.CreateDirectory(szINIPathNew)
            End If

            ' Nothing is copied and the path does not change unless the target folder exists at
            ' this point.
            If (MyFile.DirectoryExists(szINIPathNew)) Then
                szFileCurr = szINIPathCurr & INI_FILE_TITLE
                szFile = szINIPathNew & INI_FILE_TITLE
                ' From here on, an exception is reported under the copy title rather than the
                ' path-change title.
                szMessageTitle = "Unable to copy INI file to selected folder"
                If (MyFile.FileExists(szFile) = True) Then
                    ' RenameFile takes only a new file name, not a path, so the backup stays in
                    ' the target folder. Any older backup is deleted first because renaming onto
                    ' an existing name fails.
                    szFileBUKPCurr = INI_FILE_TITLE_BKUP
                    szFileBKUP = szINIPathNew & szFileBUKPCurr
                    If MyFile.FileExists(szFileBKUP) Then MyFile.DeleteFile(szFileBKUP)
                    MyFile.RenameFile(szFile, szFileBUKPCurr)
                End If
                ' AllDialogs shows the shell progress and overwrite dialogs. Cancelling raises
                ' OperationCanceledException, which the Catch below reports. The shared FileIO
                ' routine is called because Mono's My.Computer.FileSystem.CopyFile with a UIOption
                ' treats the source as a folder and fails.
                Microsoft.VisualBasic.FileIO.FileSystem.CopyFile(szFileCurr, szFile, UIOption.AllDialogs)
                ' The in-memory path and the registry value change only when the copied file is
                ' actually present in the new folder.
                If MyFile.FileExists(szFile) = True Then
                    INIFilePathSet(szINIPathNew)
                    szAppTitle = My.Application.Info.Title
                    ' Saves the path that INIFilePath now returns, so the first INIFilePath call
                    ' in the next session picks up the new folder.
                    SaveSetting(szAppTitle, REG_SECT_INI, REG_KEY_INI_LOCAL_PATH, INIFilePath)
                End If
            End If
            MyFile = Nothing
        Catch ex As System.Exception
            szMessage = szMessageTitle & ": " & vbCrLf
            szMessage = szMessage & "Current path: " & szINIPathCurr & vbCrLf
            szMessage = szMessage & "Desired path: " & szINIPathNew & vbCrLf & vbCrLf
            ' The exception is not rethrown. After the call, INIFilePath shows which folder is in
            ' effect.
            MsgBox(szMessage & "Error details: " & ex.Message, MsgBoxStyle.Exclamation, szMessageTitle)
        End Try
    End Sub
    ''' <summary>
    ''' Cached INI folder. It stays empty until INIFilePathSet runs or INIFilePath first fills it
    ''' from the registry.
    ''' </summary>
    Private mszINIPath As String = ""
    Public Sub INIFilePathSet(szPath As String)
        mszINIPath = FolderCorrectEnd(szPath)
    End Sub
    Public Function INIFilePath() As String
        Dim szAppTitle As String

        ' Lazy load. On the first call, or whenever the cache holds only blanks, the registry
        ' value is read. If no value has been saved, INIFilePathDefault is used. Later calls reuse
        ' the cache without reading the registry.
        If mszINIPath.Trim = "" Then
            szAppTitle = My.Application.Info.Title
            mszINIPath = GetSetting(szAppTitle, REG_SECT_INI, REG_KEY_INI_LOCAL_PATH, INIFilePathDefault)
        End If
        ' The cached value passes through FolderCorrectEnd on every return, so every caller gets
        ' the path in the same form that INIPathSetAsDefault compares and saves.
        INIFilePath = Models3DMultiple.FolderCorrectEnd(mszINIPath)
    End Function
    Public Function INIFilePathDefault() As String
        ' Fallback when the registry holds no path, so a first run keeps the INI file in the
        ' folder that Models3DMultiple.MyAppPath gives.
        INIFilePathDefault = Models3DMultiple.FolderCorrectEnd(Models3DMultiple.MyAppPath)
    End Function
    '---------------------------------------------------------------------------------------
    Public Sub NotesRead()
        ' Loads the notes text file kept in the INI folder into the requirements' notes field.
        ' Each line read gets CRLF appended, so a two-line file becomes line one, CRLF, line two,
        ' CRLF. When the file is absent, Dir returns an empty string and the requirements are left
        ' untouched.
        Dim MyApp As New CSApplication
        Dim MyFile As Short
        Dim aryFiles() As Integer
        Dim szLine As String = ""
        Dim szNote As String = ""
        Dim szLocNotes As String = ""
        Dim gReq As Requirements.Reqs
        ' FreeFile supplies an unused file number, which FileOpen, EOF, LineInput and FileClose
        ' then share.
        MyFile = FreeFile()

        szLocNotes = INIFilePath() & MVNOTES_FILE
        If Dir(szLocNotes) <> "" Then
            FileOpen(MyFile, szLocNotes, OpenMode.Input)
            While Not EOF(MyFile)
                szNote = LineInput(MyFile)
                szLine = szLine & szNote & vbCrLf
            End While
            ' FileClose takes a parameter array of file numbers, so the single number is wrapped
            ' in a one-element array.
            ReDim aryFiles(0)
            aryFiles(0) = MyFile
            FileClose(aryFiles)
            ' The text read is handed to the requirements as the project notes.
            gReq = Requirements.ReqsGet
            gReq.szNotes = szLine
            Call Requirements.ReqsSet(gReq)
        End If
    End Sub
    ''' <summary>
    ''' Returns True only when the basic key in the hidden section, once trimmed, equals Show. A
    ''' missing key reads as empty and gives False.
    ''' </summary>
    Public Function HiddenSystemBasicShow() As Boolean
        'Modified from the hiddensystemstandardshow to use the basic key
        HiddenSystemBasicShow = False
        Dim szTmp As String
        szTmp = ReadFromINIString(INI_SECT_HIDDEN, INI_HIDDEN_SYSTEM_STANDARD_BASIC, "").Trim
        If szTmp = HIDDEN_STUFF_SHOW Then HiddenSystemBasicShow = True
    End Function
    ''' <summary>
    ''' Same test as HiddenSystemBasicShow, applied to the SystemStandard key.
    ''' </summary>
    Public Function HiddenSystemStandardShow() As Boolean
        HiddenSystemStandardShow = False
        Dim szTmp As String
        szTmp = ReadFromINIString(INI_SECT_HIDDEN, INI_HIDDEN_SYSTEM_STANDARD_SINGLE, "").Trim
        If szTmp = HIDDEN_STUFF_SHOW Then HiddenSystemStandardShow = True
    End Function

    ''' <summary>
    ''' Reads the USA part-number display choice, with False as the default when the key is missing,
    ''' and passes it to Systems. INIPartNosUSASave writes the same key back from Systems.
    ''' </summary>
    Public Sub INIPartNosUSARead()
        Dim bValue As Boolean
        bValue = CBool(ReadFromINIString(INI_SECT_RES_OPT, INI_RES_PARTNOS_USA, INIBoolToIntStr(False)))
        Systems.SysResShowUSAPartSet(bValue)
    End Sub
    Public Sub INIPartNosUSASave()
        WriteToINIString(INI_SECT_RES_OPT, INI_RES_PARTNOS_USA, INIBoolToIntStr(Systems.SysResShowUSAPart))
    End Sub
    ''' <summary>
    ''' Fills the first four entries of the caller's array, so the array must hold indexes 0 to 3.
    ''' When their keys are missing, columns 0 and 2 default to shown and columns 1 and 3 to hidden.
    ''' </summary>
    Public Sub INIShowHideRead(ByRef bShowColType() As Boolean)
        bShowColType(0) = CBool(ReadFromINIString(INI_SECT_RES_OPT, INI_RES_SHOW & CStr(0), INIBoolToIntStr(True)))
        bShowColType(1) = CBool(ReadFromINIString(INI_SECT_RES_OPT, INI_RES_SHOW & CStr(1), INIBoolToIntStr(False)))
        bShowColType(2) = CBool(ReadFromINIString(INI_SECT_RES_OPT, INI_RES_SHOW & CStr(2), INIBoolToIntStr(True)))
        bShowColType(3) = CBool(ReadFromINIString(INI_SECT_RES_OPT, INI_RES_SHOW & CStr(3), INIBoolToIntStr(False)))
    End Sub
    ''' <summary>
    ''' Writes the same four keys that INIShowHideRead reads, as -1 or 0.
    ''' </summary>
    Public Sub INIShowHideSave(ByRef bShowColType() As Boolean)
        Dim sShow As Short
        For sShow = 0 To 3
            WriteToINIString(INI_SECT_RES_OPT, INI_RES_SHOW & CStr(sShow), INIBoolToIntStr(bShowColType(sShow)))
        Next sShow
    End Sub

    '---------------------------------------------------------------------------------------
    Public Sub INIReqsSave()
        ' Writes the current requirements, result options, camera data, lens flags, MagX and
        ' Mivanex configurations, afocal limits and designer name to the INI file. It also marks
        ' the requirements block as defined, so INIReqsRead will load it.
        Dim gReq As Requirements.Reqs
        Dim bLensMagX As Boolean
        Dim bLensMivanex As Boolean
        Dim nNosSolnsMivanex As Integer

        ' INIReqsRead treats any non-zero value stored here as true when it converts the image
        ' size type.
        WriteToINIString(INI_SECT_GENERAL, INI_GEN_VERSION, CStr(My.Application.Info.Version.Major))
        gReq = Requirements.ReqsGet

        WriteToINIString(INI_SECT_REQ, INI_REQ_DEFINED, INI_TRUE)
        WriteToINIString(INI_SECT_REQ, INI_REQ_SPEC_CONG_TYPE, CStr(gReq.nSpecCongType))
        WriteToINIString(INI_SECT_REQ, INI_REQ_SPEC_CONG_VAL, CStr(gReq.sSpecCongVal))
        WriteToINIString(INI_SECT_REQ, INI_REQ_SPEC_OBJ_TYPE, CStr(gReq.nSpecObjType))
        WriteToINIString(INI_SECT_REQ, INI_REQ_SPEC_OBJ_SIZE_DIM, CStr(gReq.nSpecObjSizeDim))
        WriteToINIString(INI_SECT_REQ, INI_REQ_SPEC_OBJ_SIZE_VAL, CStr(gReq.sSpecObjSizeVal))
        WriteToINIString(INI_SECT_REQ, INI_REQ_SPEC_OBJ_SIZE_MAG, CStr(gReq.sSpecObjSize_Mag))
        ' Index 0 is stored under the custom height key and index 1 under the width key.
        ' INIReqsRead reads them back in that pairing.
        WriteToINIString(INI_SECT_REQ, INI_REQ_SPEC_IMG_CUST_HEIGHT, CStr(Requirements.GetSpecImgSizeCustForDisplay(0S)))
        WriteToINIString(INI_SECT_REQ, INI_REQ_SPEC_IMG_CUST_WIDTH, CStr(Requirements.GetSpecImgSizeCustForDisplay(1S)))
        WriteToINIString(INI_SECT_REQ, INI_REQ_SPEC_IMG_LINE_SENSOR, INIBoolToIntStr(gReq.bSpecImgIsLineScan))
        WriteToINIString(INI_SECT_REQ, INI_REQ_SPEC_IMG_SIZE_TYPE, CStr(gReq.nSpecImgSizeType))
        WriteToINIString(INI_SECT_REQ, INI_REQ_SPEC_CIRC_OF_CONFUSE, CStr(gReq.sSpecCircOfConf))
        WriteToINIString(INI_SECT_REQ, INI_REQ_CAMERA_ADAPT_TYPE, CStr(gReq.nLINOCameraAdapter))
        WriteToINIString(INI_SECT_REQ, INI_REQ_KEY_LENS_TYPE, CStr(gReq.nLINOLensType))
        WriteToINIString(INI_SECT_REQ, INI_REQ_CAMERA_BODY_CUST_LEN_VAL, CStr(Requirements.GetCameraBodyCustLen))
        '---------------------------------------------------------------------------------------
        WriteToINIString(INI_SECT_RES_OPT, INI_RES_OPT_DOF_FN, CStr(gReq.nResOptDoFFn))
        WriteToINIString(INI_SECT_RES_OPT, INI_RES_OPT_EFL, CStr(gReq.nResOptEFL))
        WriteToINIString(INI_SECT_RES_OPT, INI_RES_OPT_MAG_SCALE, CStr(gReq.sResOptMagScale))
        WriteToINIString(INI_SECT_RES_OPT, INI_RES_OPT_NOS_SOLN_EXTRA, CStr(gReq.nResOptNosSolnExtra))
        WriteToINIString(INI_SECT_RES_OPT, INI_RES_OPT_VARY, CStr(gReq.nResOptVary))
        ' The Boolean is stored as CStr text, so the file holds True or False, which CBool reads
        ' back.
        WriteToINIString(INI_SECT_RES_OPT, INI_RES_FOCUSUNIT_SOLNS_SHOW, CStr(ValteLixConsts.ReqsGetUseFocusType(ValteLixConsts.CyneTiaFocusType.enFT_FocusUnit)))
        WriteToINIString(INI_SECT_CAMERA, INI_CAMERA_HAS_DATA, CStr(gReq.bCD_UsingSpecificCameraData))
        WriteToINIString(INI_SECT_CAMERA, INI_CAMERA_USE_DATA, CStr(gReq.bCD_ActivatedCameraData))

        With gReq
            ' Camera details are written only when the INI-specific getter reports that specific
            ' camera data is in use. Otherwise the camera keys already in the file are left as
            ' they were.
            If Requirements.ReqsGetCD_UsingSpecificCameraData_INI = True Then
                With .DCamera
                    WriteToINIString(INI_SECT_CAMERA, INI_CAMERA_MAKER, .Maker)
                    WriteToINIString(INI_SECT_CAMERA, INI_CAMERA_NAME, .CameraName)
                    WriteToINIString(INI_SECT_CAMERA, INI_CAMERA_PARTNOS, .PartNos)
                    WriteToINIString(INI_SECT_CAMERA, INI_CAMERA_LINESCAN, CStr(.IsLineScan))
                    WriteToINIString(INI_SECT_CAMERA, INI_CAMERA_ADAPTER, CStr(.CameraAdaptor))
                    WriteToINIString(INI_SECT_CAMERA, INI_CAMERA_CBD, CStr(.CameraBodyDepth))
                    WriteToINIString(INI_SECT_CAMERA, INI_CAMERA_SENSORHEIGHT, CStr(.SensorHalfHeight))
                    WriteToINIString(INI_SECT_CAMERA, INI_CAMERA_SENSORWIDTH, CStr(.SensorHalfWidth))
                    WriteToINIString(INI_SECT_CAMERA, INI_CAMERA_PIXELWIDTH, CStr(.PixelWidth))
                End With
            End If
        End With

        WriteToINIString(INI_SECT_LENSFLAGS, INI_REQ_LENS_FLAG_STANDARD, INIBoolToIntStr(gReq.bLensFlags(LensFlags.enLFg_00Standard)))
        ' NIR support removed for now
        WriteToINIString(INI_SECT_LENSFLAGS, INI_REQ_LENS_FLAG_NIR, INIBoolToIntStr(True))
        WriteToINIString(INI_SECT_LENSFLAGS, INI_REQ_LENS_FLAG_PRISM, INIBoolToIntStr(gReq.bLensFlags(LensFlags.enLFg_02Prism)))
        WriteToINIString(INI_SECT_LENSFLAGS, INI_REQ_LENS_FLAG_REDUNDANT, INIBoolToIntStr(gReq.bLensFlags(LensFlags.enLFg_03Redundant)))
        WriteToINIString(INI_SECT_LENSFLAGS, INI_REQ_LENS_FLAG_METAL, INIBoolToIntStr(gReq.bLensFlags(LensFlags.enLFg_04Metal)))
        WriteToINIString(INI_SECT_LENSFLAGS, INI_REQ_LENS_FLAG_AZIMUTH, INIBoolToIntStr(gReq.bLensFlags(LensFlags.enLFg_05Azimuth)))
        WriteToINIString(INI_SECT_LENSFLAGS, INI_REQ_LENS_FLAG_SPARE1, INIBoolToIntStr(gReq.bLensFlags(LensFlags.enLFg_06spare1)))
        WriteToINIString(INI_SECT_LENSFLAGS, INI_REQ_LENS_FLAG_SPARE2, INIBoolToIntStr(gReq.bLensFlags(LensFlags.enLFg_07spare2)))

        'VIS: Record MagX Config -----------------------------------------------------------
        bLensMagX = Systems.AnySolutionsMagX()
        WriteToINIString(INI_SECT_MAGX_CONFIG, INI_MAGX_HAS, INIBoolToIntStr(bLensMagX))
        ' The MagX section is written only when there are MagX solutions. The flag above is
        ' written either way, because it alone decides whether INIReqsRead reads that section. The
        ' Mivanex flag below follows the same rule.
        If bLensMagX = True Then
            SystemMagXConfiguration.INIMagXSave()
        End If

        bLensMivanex = Systems.AnySolutionsMivanex(nNosSolnsMivanex)

        WriteToINIString(INI_SECT_MIVANEX_CONFIG, INI_MIVANEX_HAS, INIBoolToIntStr(bLensMivanex))
        If bLensMivanex = True Then
            Call SystemMivanexConfiguration.INIMivanexSave()
        End If


        ' The afocal limits are held on PlotMagFWDAfocal rather than in the requirements
        ' structure, so they are written from there. INIReqsRead restores them by assigning a
        ' whole structure back.
        With PlotMagFWDAfocal.LimValues

            WriteToINIString(INI_SECT_AFOCAL, INI_REQ_AFOCAL_FWD_TYPE, CStr(.nLimFWDType))
            WriteToINIString(INI_SECT_AFOCAL, INI_REQ_AFOCAL_FWD_MIN_PC, CStr(.nLimFWDMinPC))
            WriteToINIString(INI_SECT_AFOCAL, INI_REQ_AFOCAL_FWD_MAX_PC, CStr(.nLimFWDMaxPC))
            WriteToINIString(INI_SECT_AFOCAL, INI_REQ_AFOCAL_FWD_MIN_MM, CStr(.nLimFWDMinMM))
            WriteToINIString(INI_SECT_AFOCAL, INI_REQ_AFOCAL_FWD_MAX_MM, CStr(.nLimFWDMaxMM))
            WriteToINIString(INI_SECT_AFOCAL, INI_REQ_AFOCAL_MAG, CStr(.nLimMAG))
            WriteToINIString(INI_SECT_AFOCAL, INI_REQ_AFOCAL_MAX_LENS_NOS, CStr(.nAfocalMaxNos))
            WriteToINIString(INI_SECT_AFOCAL, INI_REQ_AFOCAL_MAX_LENS_NOS_MIVANEX_ONLY, INIBoolToIntStr(.bAfocalMaxNosMivanexOnly))
        End With


        ' Writes the cached designer name. GetProjectDesigner fills it with the logged-on user
        ' name if none has been set.
        WriteToINIString(INI_SECT_MISC, INI_MISC_DESIGNER, GetProjectDesigner())
    End Sub
    ''' <summary>
    ''' Stores the selected indexes of the two main tab controls under the UIChoices section.
    ''' </summary>
    Public Sub INIUIChoicesSave(ByVal nTabSetupNet As Integer, _
                                ByVal nTabDrgsNet As Integer, _
                                ByVal bShowCostGrd As Boolean)
        WriteToINIString(INI_SECT_UI, INI_UI_MAIN_TAB_SPEC, CStr(nTabSetupNet))
        WriteToINIString(INI_SECT_UI, INI_UI_MAIN_TAB_CURRSYS, CStr(nTabDrgsNet))
    End Sub
    ''' <summary>
    ''' Restores both tab selections, defaulting to the first tab when a key is missing. A saved
    ''' index must still be within the tab control's range, or the assignment throws.
    ''' </summary>
    Public Sub INIUIChoicesRead(ByRef bShowCostGrd As Boolean)
        Dim nTab As Integer

        nTab = CInt(ReadFromINIString(INI_SECT_UI, INI_UI_MAIN_TAB_SPEC, "0"))
        frmMain.tabSetupNET.SelectedIndex = nTab
        nTab = CInt(ReadFromINIString(INI_SECT_UI, INI_UI_MAIN_TAB_CURRSYS, "0"))
        frmMain.tabDrgsNet.SelectedIndex = nTab
    End Sub
    '---------------------------------------------------------------------------------------
    ' To convert the integer True
    Public Function INIBoolToIntStr(ByVal bIn As Boolean) As String
        ' CInt(True) is -1 and CInt(False) is 0, so the results are "-1" and "0", the same text as
        ' INI_TRUE and INI_FALSE.
        INIBoolToIntStr = CStr(CInt(bIn))
    End Function

    '---------------------------------------------------------------------------------------
    Private mszProjectDesigner As String = ""
    ''' <summary>
    ''' Falls back to System.Environment.UserName whenever the cached name is empty, and keeps that
    ''' name so later calls return it without asking again.
    ''' </summary>
    Function GetProjectDesigner() As String
        If mszProjectDesigner = "" Then
            mszProjectDesigner = System.Environment.UserName
        End If
        GetProjectDesigner = mszProjectDesigner
    End Function
    ''' <summary>
    ''' Setting an empty name makes the next GetProjectDesigner call fall back to the user name
    ''' again.
    ''' </summary>
    Sub SetProjectDesigner(ByVal szProjectDesigner As String)
        mszProjectDesigner = szProjectDesigner
    End Sub

    ''' <summary>
    ''' Loads the saved requirements into a fresh structure and hands it to Requirements.ReqsSet,
    ''' then loads the MagX, Mivanex and afocal data and returns True. When the ReqsSet key is
    ''' missing or false, it applies Requirements.ReqsDefault and returns False. Integer keys are
    ''' read through ReadFromINIInt, so a missing one becomes 0. String keys use the defaults given
    ''' inline.
    ''' </summary>
    Function INIReqsRead() As Boolean
        Dim gReq As New Requirements.Reqs
        Dim bHasConfig As Boolean
        Dim bLoadCameraConfig As Boolean
        Dim bVersLEq22 As Boolean
        Dim bNetUseFocusUnitSoln As Boolean
        Dim szTmp As String
        Dim nCofCDefItem As Short
        Dim nTmp As Integer
        Dim netAfocal As PlotMagFWDAfocal.AfocalConstraints

        ' Called before any field is set, so fields not read from the file keep whatever
        ' Initialize gives them.
        gReq.Initialize()

        bHasConfig = CBool(ReadFromINIString(INI_SECT_REQ, INI_REQ_DEFINED, INIBoolToIntStr(False)))
        If bHasConfig = True Then
            ' Any non-zero version text converts to True, while a missing key gives "0" and False.
            ' Only that distinction is used below.
            bVersLEq22 = CBool(ReadFromINIString(INI_SECT_GENERAL, INI_GEN_VERSION, "0"))

            gReq.nSpecCongType = CShort(ReadFromINIInt(INI_SECT_REQ, INI_REQ_SPEC_CONG_TYPE))
            gReq.sSpecCongVal = CSng(ReadFromINIString(INI_SECT_REQ, INI_REQ_SPEC_CONG_VAL, "500.0"))
            gReq.nSpecObjType = CShort(ReadFromINIInt(INI_SECT_REQ, INI_REQ_SPEC_OBJ_TYPE))
            gReq.nSpecObjSizeDim = CShort(ReadFromINIInt(INI_SECT_REQ, INI_REQ_SPEC_OBJ_SIZE_DIM))
            gReq.sSpecObjSizeVal = CSng(ReadFromINIString(INI_SECT_REQ, INI_REQ_SPEC_OBJ_SIZE_VAL, "10.0"))      ' 09/17/09 Always in inches
            gReq.sSpecObjSize_Mag = CSng(ReadFromINIString(INI_SECT_REQ, INI_REQ_SPEC_OBJ_SIZE_MAG, "-0.1"))      ' 10/8/2009 read Magnification
            ' When the version flag is False, the stored type is shifted up by one; when it is
            ' True, the stored value is used as it is. Example: a stored 2 with no Version key
            ' loads as 2 + 1 = 3, while the same 2 with a non-zero Version loads as 2.
            If bVersLEq22 = False Then
                gReq.nSpecImgSizeType = CShort(ReadFromINIInt(INI_SECT_REQ, INI_REQ_SPEC_IMG_SIZE_TYPE) + 1)     ' modern versions of INI, CCD is 1
            Else
                gReq.nSpecImgSizeType = CShort(ReadFromINIInt(INI_SECT_REQ, INI_REQ_SPEC_IMG_SIZE_TYPE))   ' older versions of INI, CCD is SPECCCD_TYPE_STANDARD=0
            End If

            gReq.sImgDimHeightCust = CSng(ReadFromINIString(INI_SECT_REQ, INI_REQ_SPEC_IMG_CUST_HEIGHT, "30.0"))        ' 09/17/09 Always in inches
            gReq.sImgDimWidthCust = CSng(ReadFromINIString(INI_SECT_REQ, INI_REQ_SPEC_IMG_CUST_WIDTH, "30.0"))       ' 09/17/09 Always in inches
            ' The custom diagonal is derived from height and width rather than stored. For
            ' example, 30 and 30 give the square root of 1800, about 42.43.
            gReq.sImgDimDiaCust = CSng(Math.Sqrt(gReq.sImgDimHeightCust ^ 2 + gReq.sImgDimWidthCust ^ 2))

            gReq.bSpecImgIsLineScan = CBool(ReadFromINIString(INI_SECT_REQ, INI_REQ_SPEC_IMG_LINE_SENSOR, INIBoolToIntStr(False)))
            ' The circle-of-confusion default comes from the preset list at its default index, so
            ' a missing key yields the program's current preset value.
            nCofCDefItem = ValteLixConsts.CofCValueDefItem()
            gReq.sSpecCircOfConf = CSng(ReadFromINIString(INI_SECT_REQ, INI_REQ_SPEC_CIRC_OF_CONFUSE, _
                                                              CStr(ValteLixConsts.CofCPresetValue(nCofCDefItem))))  ' 09/17/2009 standard value is now 0.25 mm, not 0.5

            gReq.nLINOCameraAdapter = CShort(ReadFromINIInt(INI_SECT_REQ, INI_REQ_CAMERA_ADAPT_TYPE))
            gReq.sLINOCamBodyCustLen = CSng(ReadFromINIString(INI_SECT_REQ, INI_REQ_CAMERA_BODY_CUST_LEN_VAL, CStr(17.5)))

            gReq.nResOptDoFFn = CShort(ReadFromINIInt(INI_SECT_RES_OPT, INI_RES_OPT_DOF_FN))
            gReq.nResOptEFL = CShort(ReadFromINIInt(INI_SECT_RES_OPT, INI_RES_OPT_EFL))
            gReq.sResOptMagScale = CSng(ReadFromINIString(INI_SECT_RES_OPT, INI_RES_OPT_MAG_SCALE, CStr(1.0)))
            ' This count is read as a string with a default of 5 rather than through
            ' ReadFromINIInt, so a missing key gives 5, not 0.
            gReq.nResOptNosSolnExtra = CShort(ReadFromINIString(INI_SECT_RES_OPT, INI_RES_OPT_NOS_SOLN_EXTRA, CStr(5)))
            gReq.nResOptVary = CShort(ReadFromINIInt(INI_SECT_RES_OPT, INI_RES_OPT_VARY))
            bNetUseFocusUnitSoln = CBool(ReadFromINIString(INI_SECT_RES_OPT, INI_RES_FOCUSUNIT_SOLNS_SHOW, "0"))
            ' The focus-unit choice is applied to ValteLixConsts straight away instead of being
            ' kept in the requirements structure.
            ValteLixConsts.ReqsSetUseFocusType(ValteLixConsts.CyneTiaFocusType.enFT_FocusUnit, bNetUseFocusUnitSoln)

            ' Notes are taken from the ProjectNotes key here. NotesRead sets the same field from
            ' the separate notes text file.
            gReq.szNotes = ReadFromINIString(INI_SECT_MISC, INI_MISC_NOTES, "")

            ' Camera details are read only when the HasData flag is true. Otherwise the activated
            ' flag is forced to False, so camera data is never marked as in use without its
            ' details.
            gReq.bCD_UsingSpecificCameraData = CBool(ReadFromINIString(INI_SECT_CAMERA, INI_CAMERA_HAS_DATA, "0"))
            If gReq.bCD_UsingSpecificCameraData Then
                With gReq.DCamera
                    .Maker = ReadFromINIString(INI_SECT_CAMERA, INI_CAMERA_MAKER, "")
                    .CameraName = ReadFromINIString(INI_SECT_CAMERA, INI_CAMERA_NAME, "")
                    .PartNos = ReadFromINIString(INI_SECT_CAMERA, INI_CAMERA_PARTNOS, "")
                    .IsLineScan = CBool(ReadFromINIString(INI_SECT_CAMERA, INI_CAMERA_LINESCAN, "0"))
                    .CameraAdaptor = CShort(CInt(ReadFromINIString(INI_SECT_CAMERA, INI_CAMERA_ADAPTER, CStr(0))))
                    .CameraBodyDepth = CSng(ReadFromINIString(INI_SECT_CAMERA, INI_CAMERA_CBD, ""))
                    .SensorHalfHeight = CSng(ReadFromINIString(INI_SECT_CAMERA, INI_CAMERA_SENSORHEIGHT, ""))
                    .SensorHalfWidth = CSng(ReadFromINIString(INI_SECT_CAMERA, INI_CAMERA_SENSORWIDTH, ""))
                    .PixelWidth = CSng(ReadFromINIString(INI_SECT_CAMERA, INI_CAMERA_PIXELWIDTH, ""))
                End With
                gReq.bCD_ActivatedCameraData = CBool(ReadFromINIString(INI_SECT_CAMERA, INI_CAMERA_USE_DATA, "0"))
            Else
                gReq.bCD_ActivatedCameraData = False
            End If


            ' Every lens flag defaults to True when its key is missing, so a file without a
            ' LensFlags section enables every flag.
            gReq.bLensFlags(LensFlags.enLFg_00Standard) = CBool(ReadFromINIString(INI_SECT_LENSFLAGS, INI_REQ_LENS_FLAG_STANDARD, INIBoolToIntStr(True)))
            gReq.bLensFlags(LensFlags.enLFg_01NIR) = CBool(ReadFromINIString(INI_SECT_LENSFLAGS, INI_REQ_LENS_FLAG_NIR, INIBoolToIntStr(True)))
            gReq.bLensFlags(LensFlags.enLFg_02Prism) = CBool(ReadFromINIString(INI_SECT_LENSFLAGS, INI_REQ_LENS_FLAG_PRISM, INIBoolToIntStr(True)))
            gReq.bLensFlags(LensFlags.enLFg_03Redundant) = CBool(ReadFromINIString(INI_SECT_LENSFLAGS, INI_REQ_LENS_FLAG_REDUNDANT, INIBoolToIntStr(True)))
            gReq.bLensFlags(LensFlags.enLFg_04Metal) = CBool(ReadFromINIString(INI_SECT_LENSFLAGS, INI_REQ_LENS_FLAG_METAL, INIBoolToIntStr(True)))
            gReq.bLensFlags(LensFlags.enLFg_05Azimuth) = CBool(ReadFromINIString(INI_SECT_LENSFLAGS, INI_REQ_LENS_FLAG_AZIMUTH, INIBoolToIntStr(True)))
            gReq.bLensFlags(LensFlags.enLFg_06spare1) = CBool(ReadFromINIString(INI_SECT_LENSFLAGS, INI_REQ_LENS_FLAG_SPARE1, INIBoolToIntStr(True)))
            gReq.bLensFlags(LensFlags.enLFg_07spare2) = CBool(ReadFromINIString(INI_SECT_LENSFLAGS, INI_REQ_LENS_FLAG_SPARE2, INIBoolToIntStr(True)))

            ' A missing designer key yields the current user name, which SetProjectDesigner then
            ' caches.
            szTmp = ReadFromINIString(INI_SECT_MISC, INI_MISC_DESIGNER, System.Environment.UserName)
            SetProjectDesigner(szTmp)

            ' Requirements are handed over before the MagX, Mivanex and afocal reads. A failure in
            ' those later reads still leaves the requirements set.
            Call Requirements.ReqsSet(gReq)

            'VIS:  Read MagX Config
            bLoadCameraConfig = CBool(ReadFromINIString(INI_SECT_MAGX_CONFIG, INI_MAGX_HAS, INIBoolToIntStr(False)))
            ' Read the MagX section only when the save recorded MagX solutions; the Mivanex flag
            ' below gates its section the same way.
            If bLoadCameraConfig = True Then
                SystemMagXConfiguration.INIMagXRead()
            End If

            ' The same Boolean variable is reused here for the Mivanex presence flag.
            bLoadCameraConfig = CBool(ReadFromINIString(INI_SECT_MIVANEX_CONFIG, INI_MIVANEX_HAS, INIBoolToIntStr(False)))
            If bLoadCameraConfig = True Then
                Call SystemMivanexConfiguration.INIMivanexRead()
            End If

            ' The afocal values are built in a local structure and assigned to
            ' PlotMagFWDAfocal.LimValues in one step, once all of them are read.
            With netAfocal
                nTmp = CInt(ReadFromINIString(INI_SECT_AFOCAL, INI_REQ_AFOCAL_FWD_TYPE, CStr(0)))
                .nLimFWDType = CType(nTmp, PlotMagFWDAfocal.AfocalLimFWDType)
                ' Stored type codes above 2 are replaced by the default type. For example, a saved
                ' 7 loads as ALFWD_DEFAULT.
                If CInt(.nLimFWDType) > 2 Then
                    .nLimFWDType = PlotMagFWDAfocal.AfocalLimFWDType.ALFWD_DEFAULT
                End If
                ' Defaults when keys are missing: 2 and 3 for the percentage limits, 2 and 5 for
                ' the millimetre limits, and 3 for the magnification limit.
                .nLimFWDMinPC = CInt(ReadFromINIString(INI_SECT_AFOCAL, INI_REQ_AFOCAL_FWD_MIN_PC, "2"))
                .nLimFWDMaxPC = CInt(ReadFromINIString(INI_SECT_AFOCAL, INI_REQ_AFOCAL_FWD_MAX_PC, "3"))
                .nLimFWDMinMM = CInt(ReadFromINIString(INI_SECT_AFOCAL, INI_REQ_AFOCAL_FWD_MIN_MM, "2"))
                .nLimFWDMaxMM = CInt(ReadFromINIString(INI_SECT_AFOCAL, INI_REQ_AFOCAL_FWD_MAX_MM, "5"))
                .nLimMAG = CInt(ReadFromINIString(INI_SECT_AFOCAL, INI_REQ_AFOCAL_MAG, "3"))
                .nAfocalMaxNos = CInt(ReadFromINIString(INI_SECT_AFOCAL, INI_REQ_AFOCAL_MAX_LENS_NOS, CStr(INIT_AFOCAL_MAX_LENS_NOS)))
                .bAfocalMaxNosMivanexOnly = CBool(ReadFromINIString(INI_SECT_AFOCAL, INI_REQ_AFOCAL_MAX_LENS_NOS_MIVANEX_ONLY, INIBoolToIntStr(False)))

                PlotMagFWDAfocal.LimValues = netAfocal
            End With

            ' Refreshes the image size dimensions only after the requirements, including the size
            ' type and the custom height and width, have been set.
            Requirements.ReqsSetSpecImgSizeDimRefresh()
            Return True
        Else
            ' With no saved requirements, nothing else in the file is read, including the MagX,
            ' Mivanex, afocal and designer values.
            Requirements.ReqsDefault()
            Return False
        End If
    End Function

    Public Sub INIPosnSave()
    End Sub

    Public Sub INIPosnRead()
    End Sub
    ''' <summary>
    ''' Returns the trimmed value of a key, or szDefOpt when the key is missing or holds only
    ''' blanks. The profile call is given a default of 200 spaces, so a missing key fills the buffer
    ''' with exactly that text. Comparing the result with the all-space buffer then tells a missing
    ''' key from a present one. A key stored with a blank value cannot be told from a missing one
    ''' and also yields szDefOpt.
    ''' </summary>
    Public Function ReadFromINIString(ByRef szSectionName As String, _
                                        ByRef szKeyName As String, _
                                       Optional ByRef szDefOpt As String = "") As String
        Dim sLen As Integer
        Dim sT As Short
        Dim szDefault As New Compatibility.VB6.FixedLengthString(DEF_STRING_SIZE)
        Dim szReturn As New Compatibility.VB6.FixedLengthString(DEF_STRING_SIZE)
        Dim szFile As String
        Dim szTmp As New Compatibility.VB6.FixedLengthString(DEF_STRING_SIZE)

        szFile = INIFilePath() & INI_FILE_TITLE
        szDefault.Value = StrDup(DEF_STRING_SIZE, Chr(32))   ' same as saying =SPACE(DEF_STRING_SIZE)
        szReturn.Value = szDefault.Value
        szTmp.Value = szDefault.Value
        sLen = GetPrivateProfileString(szSectionName, szKeyName, szDefault.Value, szTmp.Value, DEF_STRING_SIZE, szFile)

        ' The Win32 call ends the text with a null character. Each null is turned into a space so
        ' that the comparison and Trim below treat the unused tail of the buffer as blanks.
        sT = InStr(szTmp.Value, Chr(0))
        Do While sT <> 0
            Mid(szTmp.Value, sT, 1) = " "
            sT = InStr(szTmp.Value, Chr(0))
        Loop


        ' Example: a stored value of 12.5 leaves 12.5, then a space where the null was, then
        ' spaces. That differs from the all-space buffer, so the result trims to 12.5.
        If szTmp.Value <> szReturn.Value Then
            ReadFromINIString = Trim(szTmp.Value)
        Else
            ReadFromINIString = szDefOpt
        End If
    End Function
    ''' <summary>
    ''' Reads an integer through the Win32 profile call with 0 as the default. A missing key, a
    ''' stored 0 and text that does not start with digits all return 0.
    ''' </summary>
    Public Function ReadFromINIInt(ByRef szSectionName As String, _
                                   ByRef szKeyName As String) As Integer
        Dim nDef As Integer
        Dim nRead As Integer
        Dim szFile As String

        szFile = INIFilePath() & INI_FILE_TITLE
        nDef = 0

        nRead = GetPrivateProfileInt(szSectionName, szKeyName, nDef, szFile)
        If nRead <> nDef Then
            ReadFromINIInt = nRead
        Else
            ReadFromINIInt = nDef
        End If
    End Function

    ''' <summary>
    ''' Writes one key through the Win32 profile call, which creates the file, section and key as
    ''' needed. The file path is rebuilt from INIFilePath on every call. Values must already be
    ''' text; callers convert Booleans with INIBoolToIntStr.
    ''' </summary>
    Public Sub WriteToINIString(ByRef szSectionName As String, ByRef szKeyName As String, ByRef szToWrite As String)
        Dim sReturn As Short
        Dim szFile As String

        szFile = INIFilePath() & INI_FILE_TITLE
        sReturn = CShort(WritePrivateProfileString(szSectionName, szKeyName, szToWrite, szFile))
    End Sub


    ''' <summary>
    ''' Lower-cases and trims the input. It returns True for true, wahr or vrai, and False for
    ''' false, falsch or faux. Any other text falls through Case Else into the handler label and
    ''' returns False, as does any error raised while converting the input.
    ''' </summary>
    Private Function CBoolMulti(ByRef vIn As Object) As Boolean
        '**************************************************************************
        '
        '   PURPOSE:                    Converts the variant into a boolean
        '
        '**************************************************************************
        Dim szIn As String
        '**************************************************************************
        On Error GoTo ErrHandler

        szIn = LCase$(Trim$(CStr(vIn)))
        Select Case szIn
            Case "true", "wahr", "vrai"
                CBoolMulti = True
                Exit Function

            Case "false", "falsch", "faux"
                CBoolMulti = False
                Exit Function

            Case Else
        End Select

' Reached both by falling out of the Select for unrecognised text and by an error. Either way the
' result is False.
ErrHandler:

        CBoolMulti = False

    End Function


End Module
