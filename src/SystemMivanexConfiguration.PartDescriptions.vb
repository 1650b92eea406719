' Turns part codes for a modular optical system into short readable labels through one lookup
' function. The codes are constants grouped by prefix, plus one literal code. The groups cover
' lenses and objectives, focus modules, zoom modules, camera tubes, camera mount adapters,
' accessories, illuminators, stepper controller parts and a stand. The function reads and changes
' no module state, so its result depends only on its argument, and callers need no particular call
' order.
Partial Module SystemMivanexConfiguration

    ''' <summary>
    ''' Because it is Private, only code in this module's partial parts can call it. It returns the
    ''' label for szPartCode, "..." for the print-empty code, and an empty string for any code it
    ''' does not list, so an empty result tells a caller the part is unknown.
    ''' </summary>
    Private Function PartDescInitial(ByVal szPartCode As String) As String
        ' Cases are tested top to bottom and the first equal one wins. Letter case is compared
        ' according to the project's Option Compare setting. If two listed codes are equal, only
        ' the label that appears earlier can ever be returned.
        Select Case szPartCode
            Case OPTM_GR6_LENS_MACRO
                Return "Infinity Macro"
            ' These lens labels pair a magnification with a focal length whose product is about
            ' 200mm. For example, 0.4 × 500 = 200, 1.25 × 160 = 200, and 3 × 67 ≈ 200. The focal
            ' length is therefore 200 divided by the magnification, rounded to a whole millimetre.
            Case OPTM_GR5_LENS_0_4x
                Return "0.4x / 500mm"
            Case OPTM_GR5_LENS_0_5x
                Return "0.5x / 400mm"
            Case OPTM_GR5_LENS_0_67x
                Return "0.67x / 300mm"
            Case OPTM_GR5_LENS_1_0x
                Return "1x / 200mm"
            Case OPTM_GR5_LENS_1_25x
                Return "1.25x / 160mm"
            Case OPTM_GR5_LENS_1_43x
                Return "1.43x / 140mm"
            Case OPTM_GR5_LENS_1_67x
                Return "1.67x / 120mm"
            Case OPTM_GR5_LENS_2_0x
                Return "2x / 100mm"
            Case OPTM_GR5_LENS_3_0x
                Return "3x / 67mm"
            Case OPTM_GR5_LENS_4_0x
                Return "4x / 50mm"
            Case OPTM_GR5_LENS_ADAPTER
                Return "Objective Adapter"
            ' The M Plan Apo and HiRes objectives are labelled with magnification only, with no
            ' focal length.
            Case OPTM_GR5_LENS_LWD_APO_2x
                Return "2x M Plan Apo"
            Case OPTM_GR5_LENS_LWD_APO_5x
                Return "5x M Plan Apo"
            Case OPTM_GR5_LENS_LWD_APO_10x
                Return "10x M Plan Apo"
            Case OPTM_GR5_LENS_LWD_APO_20x
                Return "20x M Plan Apo"
            Case OPTM_GR5_LENS_LWD_APO_50x
                Return "50x M Plan Apo"
            Case OPTM_GR5_LENS_LWD_HIRES_5x
                Return "5x HiRes"
            Case OPTM_GR5_LENS_LWD_HIRES_10x
                Return "10x HiRes"
            Case OPTM_GR5_LENS_LWD_HIRES_20x
                Return "20x HiRes"
            ' Each combination of coax illumination, analyzer and 5mm manual or stepper focus has
            ' its own code and a fully spelled-out label. Labels are not built up from separate
            ' parts, so a new combination needs its own Case.
            Case OPTM_GR4_LFMOD_15MMFOCUS_MANUAL
                Return "15mm Focus Manual"
            Case OPTM_GR4_LFMOD_15MMFOCUS_STEPPER
                Return "15mm Focus Stepper"
            Case OPTM_GR4_LFMOD_BASIC
                Return "Basic LFM"
            Case OPTM_GR4_LFMOD_FLUOR_HOLDER_LOWER
                Return "Fluorescent Cube Holder"
            Case OPTM_GR4_LFMOD_FLUOR_HOLDER_UPPER
                Return "Fluorescent Cube Holder Upper"
            Case OPTM_GR4_LFMOD_COAXILLUM
                Return "Coax Illumination "
            Case OPTM_GR4_LFMOD_COAXILLUM_ANALYZER
                Return "Coax Illumination Analyzer"
            Case OPTM_GR4_LFMOD_COAXILLUM_5MMFOCUS_MANUAL
                Return "Coax Illumination 5mm Focus Manual"
            Case OPTM_GR4_LFMOD_COAXILLUM_ANALYZER_5MMFOCUS_MANUAL
                Return "Coax Illumination 5mm Focus Manual + Analyzer"
            Case OPTM_GR4_LFMOD_COAXILLUM_5MMFOCUS_STEPPER
                Return "Coax Illumination 5mm Focus Stepper"
            Case OPTM_GR4_LFMOD_COAXILLUM_ANALYZER_5MMFOCUS_STEPPER
                Return "Coax Illumination 5mm Focus Stepper + Analyzer"
            Case OPTM_GR4_LFMOD_TUNABLE_LENS_FOCUS_MOD
                Return "Tunable Lens Focus Module"
            ' The 12_1 constants further down are labelled 12.5:1, so the ratio in a constant's
            ' name cannot be relied on to reproduce its label.
            Case OPTM_GR3_ZOOMMOD_7_1_MANUAL
                Return "7:1 Zoom Manual"
            Case OPTM_GR3_ZOOMMOD_7_1_MANUAL_DETENT
                Return "7:1 Zoom Manual Detent"
            Case OPTM_GR3_ZOOMMOD_7_1_STEPPER
                Return "7:1 Zoom Stepper"
            ' This code is matched as a literal string rather than through a named constant, so it
            ' must match exactly, including the hyphens.
            Case "35-07-20-000"
                Return "Aperture Set"
            Case OPTM_GR3_ZOOMMOD_12_1_MANUAL
                Return "12.5:1 Zoom Manual"
            Case OPTM_GR3_ZOOMMOD_12_1_MANUAL_DETENT
                Return "12.5:1 Zoom Manual Detent"
            Case OPTM_GR3_ZOOMMOD_12_1_STEPPER
                Return "12.5:1 Zoom Stepper"
            Case OPTM_GR3_ZOOMMOD_12_1_FETURA
                Return "12.5:1 Fetura+"
            ' Camera tube labels run the other way from the lens labels: the focal length is the
            ' magnification times 200mm. For example, 0.6 × 200 = 120mm, and for a mini tube 2.5 ×
            ' 200 = 500mm.
            Case OPTM_GR2_CAMTUBE_0_4x
                Return "Camera Tube 0.4X / 80mm"
            Case OPTM_GR2_CAMTUBE_0_5x
                Return "Camera Tube 0.5X / 100mm"
            Case OPTM_GR2_CAMTUBE_0_6x
                Return "Camera Tube 0.6X / 120mm"
            Case OPTM_GR2_CAMTUBE_0_8x
                Return "Camera Tube 0.8X / 160mm"
            Case OPTM_GR2_CAMTUBE_1_0x
                Return "Camera Tube 1X / 200mm"
            Case OPTM_GR2_CAMTUBEMINI_0_8x
                Return "Mini Camera Tube 0.8x / 160mm"
            Case OPTM_GR2_CAMTUBEMINI_1_0x
                Return "Mini Camera Tube 1x / 200mm"
            Case OPTM_GR2_CAMTUBEMINI_1_5x
                Return "Mini Camera Tube 1.5x / 300mm"
            Case OPTM_GR2_CAMTUBEMINI_2_0x
                Return "Mini Camera Tube 2x / 400mm"
            Case OPTM_GR2_CAMTUBEMINI_2_5x
                Return "Mini Camera Tube 2.5x / 500mm"
            Case OPTM_GR2_CAMTUBEMINI_3_0x
                Return "Mini Camera Tube 3x / 600mm"
            Case OPTM_GR2_CAMTUBE_CLAMP
                Return "Camera Tube Clamp"
            ' Camera adapters are labelled by mount name alone, with no magnification or focal
            ' length.
            Case OPTM_GR1_CAMADAPT_EOS
                Return "EOS"
            Case OPTM_GR1_CAMADAPT_F
                Return "F Mount"
            Case OPTM_GR1_CAMADAPT_C
                Return "C Mount"
            Case OPTM_GR1_CAMADAPT_4_3
                Return "4/3"
            Case OPTM_GR1_CAMADAPT_4_3_MICRO
                Return "Micro 4/3"
            Case OPTM_GR1_CAMADAPT_SONY
                Return "Sony Alpha"
            Case OPTM_GR1_CAMADAPT_PENTAX_K
                Return "Pentax K"
            ' Accessory labels describe the physical part only.
            Case OPTM_ACCESSORY_50_50_CUBE
                Return "50/50 Cube"
            Case OPTM_ACCESSORY_MIRROR_CUBE
                Return "Mirror Cube"
            Case OPTM_ACCESSORY_MIRROR_CUBE_ADAPTER
                Return "Mirror Cube Adapter"
            Case OPTM_ACCESSORY_INLINE_MOUNT
                Return "Inline Mount"
            Case OPTM_ACCESSORY_25MM_FILTER_HOLDER
                Return "25.4mm Filter Holder"
            Case "35-07-20-000"
                Return "Aperture Set"
            Case OPTM_ACCESSORY_ADJUSTABLE_IRIS
                Return "Adjustable Iris"
            ' Illumination parts cover coax LED and halogen fibre setups, stand-alone fibre
            ' sources for 110v and 220v, and oblique ringlights with their adapters.
            Case MIVANEX_LIGHT_COAX_LED
                Return "LED Coax Illuminator"
            Case MIVANEX_LIGHT_COAX_LED_90deg
                Return "LED Coax Right Angle"
            Case MIVANEX_LIGHT_COAX_HALO_POLARISER
                Return "Polariser"
            Case MIVANEX_LIGHT_COAX_HALO_LAMPHOUSE
                Return "Fiber Optic Lamphouse"
            Case MIVANEX_LIGHT_COAX_HALO_FIBER_ADAPTER
                Return "10mm Fiber Optic Adapter"
            Case MIVANEX_LIGHT_COAX_HALO_FIBER
                Return "60inch Flexible Fiber Optic"
            Case MIVANEX_LIGHT_FIBRE_HALO_SOURCE_110V
                Return "110v Halogen Illuminator"
            Case MIVANEX_LIGHT_FIBRE_HALO_SOURCE_220V
                Return "220v Halogen Illuminator"
            Case MIVANEX_LIGHT_FIBRE_LED_SOURCE
                Return "LED Illuminator"
            Case MIVANEX_LIGHT_OBLIQ_RING_LED
                Return "LED Optic Ringlight"
            Case MIVANEX_LIGHT_OBLIQ_RING_LED_ADAPTER
                Return "LED Optic Ringlight Adapter"
            Case MIVANEX_LIGHT_OBLIQ_RING_HALO_FIBER
                Return "Fiber Optic Ringlight"
            Case MIVANEX_LIGHT_OBLIQ_RING_HALO_FIBER_ADAPTER
                Return "Fiber Optic Ringlight Adapter"
            Case MIVANEX_LIGHT_OBLIQ_RING_HALO_FIBER_OBJ
                Return "Objective Ringlight 40inches"

            ' Stepper controller parts and regional power cords each have their own code, so each
            ' cord region is listed as a separate Case.
            Case MIVANEX_CONTROL_POWER
                Return "Stepper Controller 24v Power Supply"
            Case MIVANEX_CONTROL_OEM_BOARD
                Return "Stepper Controller OEM Board"
            Case MIVANEX_CONTROL_FOCUS_ADAPTER_BOARD
                Return "Controller Adapter for Focus Module"
            Case MIVANEX_CONTROL_CORD_USA
                Return "N Amer Cord"
            Case MIVANEX_CONTROL_CORD_EU
                Return "EU Cord"
            Case MIVANEX_CONTROL_CORD_UK
                Return "UK Cord"
            Case MIVANEX_STAND_X95
                Return "X95 System Stand"

            ' The print-empty code yields "..." rather than an empty string, which keeps it
            ' distinct from an unknown code.
            Case OPTM_PRINT_EMPTY
                Return "..."
            ' Any unlisted code returns an empty string instead of raising an error. A Nothing
            ' argument compares equal to an empty string in Visual Basic, so it also lands here
            ' unless some listed code is itself empty.
            Case Else
                Return ""
        End Select
    End Function

End Module
