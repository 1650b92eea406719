' Holds the part codes for optical modules and accessories, plus the drawing keys that name their
' drawing groups. It also has lookups that turn level and configuration-type enum values into
' display text. The level and type description functions are plain Select Case tables, and each
' returns an empty string for any value it does not list. MX_DrawingKeyAsEleGrouped compares a
' part code string against the code constants and returns one drawing key, so every part of the
' same level shares a key, and unlisted codes get MIVANEX_DRG_KEY_EMPTY.
Partial Module SystemMivanexConfiguration

    ' Camera Adapter Levels
    Private Const OPTM_GR1_CAMADAPT_EOS As String = "25-60-23-000"
    ''' <summary>
    ''' The adapter codes here all share the 25-60 prefix and differ only in the third pair, so a
    ''' change to one constant must keep it distinct from the others or two adapters would become
    ''' indistinguishable in the lookup.
    ''' </summary>
    Private Const OPTM_GR1_CAMADAPT_4_3 As String = "25-60-26-000"
    Private Const OPTM_GR1_CAMADAPT_4_3_MICRO As String = "25-60-27-000"
    Private Const OPTM_GR1_CAMADAPT_SONY As String = "25-60-28-000"
    Private Const OPTM_GR1_CAMADAPT_PENTAX_K As String = "25-60-29-000"
    ' Camera Tube Levels
    Private Const OPTM_GR2_CAMTUBE_0_5x As String = "35-08-01-000"
    ''' <summary>
    ''' Full-size tubes use third pairs 01 to 06 and mini tubes use 11 to 16 under the same 35-08
    ''' prefix; both ranges map to the same camera tube drawing key.
    ''' </summary>
    Private Const OPTM_GR2_CAMTUBE_0_6x As String = "35-08-02-000"
    Private Const OPTM_GR2_CAMTUBE_0_8x As String = "35-08-04-000"
    Private Const OPTM_GR2_CAMTUBE_1_0x As String = "35-08-06-000"
    Private Const OPTM_GR2_CAMTUBEMINI_0_8x As String = "35-08-11-000"
    Private Const OPTM_GR2_CAMTUBEMINI_1_0x As String = "35-08-12-000"
    Private Const OPTM_GR2_CAMTUBEMINI_1_5x As String = "35-08-13-000"
    Private Const OPTM_GR2_CAMTUBEMINI_2_0x As String = "35-08-14-000"
    Private Const OPTM_GR2_CAMTUBEMINI_2_5x As String = "35-08-15-000"
    Private Const OPTM_GR2_CAMTUBEMINI_3_0x As String = "35-08-16-000"
    ' Zoom Mod Levels 
    ''' <summary>
    ''' This code uses a different number format from the others, yet it still matches exactly as a
    ''' zoom module in the lookup.
    ''' </summary>
    Private Const OPTM_GR3_ZOOMMOD_12_1_FETURA As String = "4401-592-000-21"
    ' Lower Func Mod Levels (ie Focus Mods/Fluorescence/Polarisation)
    ' Lower Lens Levels
    Private Const OPTM_GR5_LENS_1_0x As String = "35-00-08-000"
    ' Accessory Additions
    Private Const OPTM_ACCESSORY_INLINE_MOUNT As String = "35-07-11-000"
    Private Const OPTM_ACCESSORY_25MM_FILTER_HOLDER As String = "35-07-21-000"
    Private Const OPTM_ACCESSORY_ADJUSTABLE_IRIS As String = "35-07-25-000"

    ''' <summary>
    ''' These keys are group names rather than part names: MX_DrawingKeyAsEleGrouped returns one key
    ''' for many part codes, and the mount key is shared by the tube clamp and the inline mount
    ''' accessory.
    ''' </summary>
    Private Const MIVANEX_DRG_KEY_GR1 As String = "t01_CamAdapter175"
    Private Const MIVANEX_DRG_KEY_GR2 As String = "t02_CamTube175"
    Private Const MIVANEX_DRG_KEY_GR3 As String = "t03_Zoom175"
    Private Const MIVANEX_DRG_KEY_GR4 As String = "t04_LowerMod175"
    Private Const MIVANEX_DRG_KEY_GR5 As String = "t05_LowerLens175"
    Private Const MIVANEX_DRG_KEY_CUBE_50_50 As String = "t10_BeamSplit175"
    Private Const MIVANEX_DRG_KEY_CUBE_MIRROR As String = "t10b_MirrorCube175"
    Private Const MIVANEX_DRG_KEY_MOUNT As String = "t11_Mount"
    Private Const MIVANEX_DRG_KEY_AP_SET As String = "t12_ApertureSet175"
    Private Const MIVANEX_DRG_KEY_IRIS As String = "t13_Iris175"

    ''' <summary>
    ''' Maps a level to its full display name; a value outside the five listed levels falls past the
    ''' Select and yields an empty string, so callers should read "" as an unknown level.
    ''' </summary>
    Public Function EnumDescMivanexLevel(ByVal nLevel As MIVANEX_LEVEL) As String
        ' READABLE VERSION
        Select Case nLevel
            Case MIVANEX_LEVEL.LVL1_CAMERA_ADAPTER
                Return "Camera Adapter"
            Case MIVANEX_LEVEL.LVL2_CAMERA_TUBE
                Return "Camera Tube"
            Case MIVANEX_LEVEL.LVL3_ZOOM_MODULE
                Return "Zoom Mod"
            Case MIVANEX_LEVEL.LVL4_LOWER_MODULE
                Return "Lower Func Mod"
            Case MIVANEX_LEVEL.LVL5_LOWER_LENS
                Return "Lower Lens"
        End Select
        Return ""
    End Function

    ''' <summary>
    ''' The short codes follow EnumDescMivanexLevel case for case, so a new level needs an entry in
    ''' both functions to keep the long and short labels in step.
    ''' </summary>
    Public Function EnumDescMivanexLevelShort(ByVal nLevel As MIVANEX_LEVEL) As String
        ' SHORT VERSION
        Select Case nLevel
            Case MIVANEX_LEVEL.LVL1_CAMERA_ADAPTER
                Return "CA"
            Case MIVANEX_LEVEL.LVL2_CAMERA_TUBE
                Return "CT"
            Case MIVANEX_LEVEL.LVL3_ZOOM_MODULE
                Return "ZM"
            Case MIVANEX_LEVEL.LVL4_LOWER_MODULE
                Return "LFM"
            Case MIVANEX_LEVEL.LVL5_LOWER_LENS
                Return "LL"
        End Select
        Return ""
    End Function

    ''' <summary>
    ''' szReturn is never reassigned, so any layout value not listed returns the empty string it
    ''' starts with.
    ''' </summary>
    Private Function ConfigTypeDescLayout(ByVal nType As MIVANEX_CONFIG_TYPE_LAYOUT) As String
        Dim szReturn As String = ""
        Select Case nType
            Case MIVANEX_CONFIG_TYPE_LAYOUT.OCT0_SINGLE
                Return "Basic system - no path splitter"
            Case MIVANEX_CONFIG_TYPE_LAYOUT.OCT1_DUAL_IN_LVL2CT
                Return "Split system with two sets of camera tubes & adapters"
            Case MIVANEX_CONFIG_TYPE_LAYOUT.OCT2_DUAL_IN_LVL3ZM
                Return "Split system with two sets of zoom modules, camera tubes & adapters"
        End Select
        Return szReturn
    End Function

    ''' <summary>
    ''' Same table pattern as the layout lookup: an unlisted zoom type returns the empty initial
    ''' value of szReturn.
    ''' </summary>
    Private Function ConfigTypeDescZoom(ByVal nType As MIVANEX_CONFIG_TYPE_ZOOM) As String
        Dim szReturn As String = ""
        Select Case nType
            Case MIVANEX_CONFIG_TYPE_ZOOM.FIXED
                Return "Fixed Magnification"
            Case MIVANEX_CONFIG_TYPE_ZOOM.ZOOM7
                Return "Zoom 7:1"
            Case MIVANEX_CONFIG_TYPE_ZOOM.ZOOM12
                Return "Zoom 12.5:1"
        End Select
        Return szReturn
    End Function

    ''' <summary>
    ''' Unlisted analysis types return the empty initial value of szReturn.
    ''' </summary>
    Private Function ConfigTypeDescAnalysis(ByVal nType As MIVANEX_CONFIG_TYPE_ANALYSIS) As String
        Dim szReturn As String = ""

        Select Case nType
            Case MIVANEX_CONFIG_TYPE_ANALYSIS.Standard
                Return "Standard light analysis"
            Case MIVANEX_CONFIG_TYPE_ANALYSIS.FLUORESCENSE
                Return "Fluorescence analysis"
            Case MIVANEX_CONFIG_TYPE_ANALYSIS.POLARISATION
                Return "Polarisation analysis"
        End Select
        Return szReturn
    End Function

    ''' <summary>
    ''' COAX_AND_RINGLIGHT has its own case rather than being built from the COAX and RINGLIGHT
    ''' texts, and unlisted values return an empty string.
    ''' </summary>
    Private Function ConfigTypeDescLighting(ByVal nType As MIVANEX_CONFIG_TYPE_LIGHTING) As String
        Dim szReturn As String = ""
        Select Case nType
            Case MIVANEX_CONFIG_TYPE_LIGHTING.NONE
                Return "No illumination systems"
            Case MIVANEX_CONFIG_TYPE_LIGHTING.COAX
                Return "Coaxial illumination"
            Case MIVANEX_CONFIG_TYPE_LIGHTING.RINGLIGHT
                Return "Ring light"
            Case MIVANEX_CONFIG_TYPE_LIGHTING.COAX_AND_RINGLIGHT
                Return "Coaxial & ring light"

        End Select
        Return szReturn
    End Function

    ''' <summary>
    ''' Each case returns directly, so the first Case whose list contains the code decides the
    ''' result, and order matters wherever a code appears twice. For example, "35-07-20-000" appears
    ''' in the zoom-module list and again in the aperture-set list; the zoom case comes first, so
    ''' the code returns MIVANEX_DRG_KEY_GR3.
    ''' </summary>
    Private Function MX_DrawingKeyAsEleGrouped(ByVal szPartCode As String) As String

        Select Case szPartCode

            Case OPTM_GR5_LENS_0_4x, OPTM_GR5_LENS_0_5x, OPTM_GR5_LENS_0_67x, OPTM_GR5_LENS_1_0x, OPTM_GR5_LENS_1_25x, OPTM_GR5_LENS_1_43x, _
                OPTM_GR5_LENS_2_0x, OPTM_GR5_LENS_3_0x, OPTM_GR5_LENS_4_0x
                Return MIVANEX_DRG_KEY_GR5
            ' Returns a literal empty string, which is a separate value from the
            ' MIVANEX_DRG_KEY_EMPTY returned for unlisted codes.
            Case OPTM_GR5_LENS_ADAPTER
                Return ""

            ' The APO and high-resolution objectives share the lower-lens key with the standard
            ' lenses, so all of them draw from the same group.
            Case OPTM_GR5_LENS_LWD_APO_2x, OPTM_GR5_LENS_LWD_APO_5x, OPTM_GR5_LENS_LWD_APO_10x, OPTM_GR5_LENS_LWD_APO_20x, OPTM_GR5_LENS_LWD_APO_50x
                Return MIVANEX_DRG_KEY_GR5
            Case OPTM_GR5_LENS_LWD_HIRES_5x, OPTM_GR5_LENS_LWD_HIRES_10x, OPTM_GR5_LENS_LWD_HIRES_20x
                Return MIVANEX_DRG_KEY_GR5
            ' Every focus, fluorescence holder, coaxial illumination and tunable lens module
            ' resolves to the single lower-module key.
            Case OPTM_GR4_LFMOD_15MMFOCUS_MANUAL, OPTM_GR4_LFMOD_15MMFOCUS_STEPPER, OPTM_GR4_LFMOD_BASIC, _
                 OPTM_GR4_LFMOD_FLUOR_HOLDER_LOWER, OPTM_GR4_LFMOD_FLUOR_HOLDER_UPPER, _
                OPTM_GR4_LFMOD_COAXILLUM, OPTM_GR4_LFMOD_COAXILLUM_ANALYZER, _
                OPTM_GR4_LFMOD_COAXILLUM_5MMFOCUS_MANUAL, OPTM_GR4_LFMOD_COAXILLUM_ANALYZER_5MMFOCUS_MANUAL, OPTM_GR4_LFMOD_COAXILLUM_5MMFOCUS_STEPPER, _
                OPTM_GR4_LFMOD_COAXILLUM_ANALYZER_5MMFOCUS_STEPPER, OPTM_GR4_LFMOD_TUNABLE_LENS_FOCUS_MOD
                Return MIVANEX_DRG_KEY_GR4
            Case OPTM_GR3_ZOOMMOD_7_1_MANUAL, OPTM_GR3_ZOOMMOD_7_1_MANUAL_DETENT, OPTM_GR3_ZOOMMOD_7_1_STEPPER, _
                 "35-07-20-000", OPTM_GR3_ZOOMMOD_12_1_MANUAL, OPTM_GR3_ZOOMMOD_12_1_MANUAL_DETENT, OPTM_GR3_ZOOMMOD_12_1_STEPPER, _
                 OPTM_GR3_ZOOMMOD_12_1_FETURA
                Return MIVANEX_DRG_KEY_GR3
            Case OPTM_GR2_CAMTUBE_0_4x, OPTM_GR2_CAMTUBE_0_5x, OPTM_GR2_CAMTUBE_0_6x, OPTM_GR2_CAMTUBE_0_8x, OPTM_GR2_CAMTUBE_1_0x
                Return MIVANEX_DRG_KEY_GR2
            Case OPTM_GR2_CAMTUBEMINI_0_8x, OPTM_GR2_CAMTUBEMINI_1_0x, OPTM_GR2_CAMTUBEMINI_1_5x, OPTM_GR2_CAMTUBEMINI_2_0x, _
                OPTM_GR2_CAMTUBEMINI_2_5x, OPTM_GR2_CAMTUBEMINI_3_0x
                Return MIVANEX_DRG_KEY_GR2
            ' The tube clamp maps to the mount key, not the camera tube key.
            Case OPTM_GR2_CAMTUBE_CLAMP
                Return MIVANEX_DRG_KEY_MOUNT
            Case OPTM_GR1_CAMADAPT_EOS, OPTM_GR1_CAMADAPT_F, OPTM_GR1_CAMADAPT_C, OPTM_GR1_CAMADAPT_4_3,
                OPTM_GR1_CAMADAPT_4_3_MICRO, OPTM_GR1_CAMADAPT_SONY, OPTM_GR1_CAMADAPT_PENTAX_K
                Return MIVANEX_DRG_KEY_GR1

            ' Beam-path cubes get their own keys instead of a level key, and the 50/50 cube and
            ' the mirror cube stay distinct.
            Case OPTM_ACCESSORY_50_50_CUBE
                Return MIVANEX_DRG_KEY_CUBE_50_50
            Case OPTM_ACCESSORY_MIRROR_CUBE
                Return MIVANEX_DRG_KEY_CUBE_MIRROR
            ' This case has no Return, so control leaves the Select and reaches the final return
            ' of MIVANEX_DRG_KEY_EMPTY.
            Case OPTM_ACCESSORY_MIRROR_CUBE_ADAPTER
                ' Empty
            Case OPTM_ACCESSORY_INLINE_MOUNT
                Return MIVANEX_DRG_KEY_MOUNT
            ' The 25 mm filter holder returns the aperture-set key.
            Case OPTM_ACCESSORY_25MM_FILTER_HOLDER, "35-07-20-000"
                Return MIVANEX_DRG_KEY_AP_SET
            Case OPTM_ACCESSORY_ADJUSTABLE_IRIS
                Return MIVANEX_DRG_KEY_IRIS
        End Select
        ' Reached for any code that no case lists, and for the mirror cube adapter, whose case
        ' returns nothing.
        Return MIVANEX_DRG_KEY_EMPTY

    End Function


End Module
