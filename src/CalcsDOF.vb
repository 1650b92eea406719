Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Module CalcsDOF

    Public Const RES_SHOW_COLS_DOF_EXTRA As Boolean = False
    ''' <summary>
    ''' Sentinel for a far limit at infinity. DOFFormat prints any magnitude at or above it as
    ''' Infinity.
    ''' </summary>
    Public Const INFINITY_OBJ As Double = -1.0E+20
    Public Const NM_TO_M As Single = 0.000001F

    Public Enum CofCType
        enCofC_Custom = 0
        enCofC_Airy = 1
        enCofC_CCD = 2
        enCofC_Print = 3
    End Enum

    ''' <summary>
    ''' Example: NA 0.05 gives Fn 10. A zero NA returns 0, which the DoF routines treat as no
    ''' result.
    ''' </summary>
    Public Function CalcFnEffAfocal(ByVal sNA_Tube As Single) As Single
        'fnEff = 1 / (2 * NA tube)
        If sNA_Tube <> 0 Then
            'Fn# eff = 1/2 NA of the tube
            CalcFnEffAfocal = 1 / (2 * sNA_Tube)
        Else
            'default bad
            CalcFnEffAfocal = 0
        End If


    End Function

    ''' <summary>
    ''' The outcome is reported through tRes.bDOF_Valid; the function's own return value is never
    ''' assigned.
    ''' </summary>
    Public Function CalcDOFDefault(ByRef tLens As LensData, ByRef tRes As Results, ByRef tReqs As Reqs) As Boolean
        'uses defaults: std DoF fn with inputs from act system only

        Dim dFnEffSystem As Double
        Dim dCofC As Double

        'afocal
        Dim sMagAfocal As Single
        Dim bLocal As Boolean

        Dim dEFL As Double
        Dim sFNosInfin As Double

        bLocal = tLens.bAfocal
        On Error GoTo ErrNF

        'cache needed vars
        If tLens.bAfocal Then
            'use our act image NA rel to output
            dFnEffSystem = CalcFnEffAfocal(tLens.tAfocal.sNA_tube)
            sMagAfocal = CalcMagAfocal(tLens)

        Else
            dEFL = LensOM.getOMLensEFLDef(tLens)
            sFNosInfin = tLens.sFNosInfin
            ' Example: F/4 at image distance 60 with EFL 50 gives 4.8.
            dFnEffSystem = sFNosInfin * tRes.sImgDist / dEFL          'required fnEff calc for our particular imgDist/EFL values
        End If
        dCofC = Requirements.ReqsGetSpecCircOfConf(tReqs)

        ' And binds tighter than Or, so each lens type gets its own zero test. dEFL stays 0 for
        ' afocal lenses and is checked only for the others.
        If Not bLocal And (dFnEffSystem = 0 Or dCofC = 0 Or dEFL = 0) Or _
         bLocal And (dFnEffSystem = 0 Or dCofC = 0) Then
            tRes.sDOF_FnEff = dFnEffSystem
            tRes.sDOF_DepthOfField = 0
            tRes.sDOF_DepthOfFocus = 0
            tRes.sDOF_FarDis = 0
            tRes.sDOF_Hyp = 0
            tRes.sDOF_NearDis = 0
            tRes.bDOF_Valid = False
        Else
            If bLocal Then
                Call DOFCalcAfocal_Welford(tRes, dFnEffSystem, sMagAfocal, dCofC)
                tRes.bDOF_Valid = True
            Else
                'std
                Call DoFCalc(tRes, dEFL, dFnEffSystem, sFNosInfin, dCofC)
                tRes.sAiryDiskDia = CalcAiryDiscDia(tLens, tRes)
                tRes.bDOF_Valid = True

            End If
        End If

        Exit Function

ErrNF:
        tRes.bDOF_Valid = False
    End Function
    ''' <summary>
    ''' Afocal lenses use dFnInfin directly as the effective Fn. Other lenses scale it by image
    ''' distance over EFL, as in CalcDOFDefault.
    ''' </summary>
    Public Function CalcDOFFn(ByRef tLens As LensData, ByRef tRes As Results, ByRef tReqs As Reqs, ByRef dFnInfin As Double) As Boolean
        'uses spec of FnInfin to get DoF
        'primarily used to provide FnInfin DoF for Variations vary FnInfin where value varied and only this one has value - rest have 0 in results table

        Dim dFnEffSystem As Double
        Dim dCofC As Double
        Dim tResFn As Results

        'afocal
        Dim sMagAfocal As Single
        Dim bLocal As Boolean
        Dim dEFL As Double

        bLocal = tLens.bAfocal
        On Error GoTo ErrNF

        'calc on a copy: only the FnInfin DoF is returned
        tResFn = tRes
        With tResFn
            If bLocal Then
                dFnEffSystem = dFnInfin
                sMagAfocal = CalcMagAfocal(tLens)
            Else
                dEFL = LensOM.getOMLensEFLDef(tLens)
                'scale by EFL to get image value at this FnInfin
                dFnEffSystem = dFnInfin * .sImgDist / dEFL
            End If
            dCofC = Requirements.ReqsGetSpecCircOfConf(tReqs)

            If Not bLocal And (dFnEffSystem = 0 Or dCofC = 0 Or dEFL = 0) Or _
             bLocal And (dFnEffSystem = 0 Or dCofC = 0) Then
                tRes.sDOF_DepthOfField_FNosUser = 0
                CalcDOFFn = False
                Exit Function
            End If
            If bLocal Then
                Call DOFCalcAfocal_Welford(tResFn, dFnEffSystem, sMagAfocal, dCofC)
            Else
                Call DoFCalc(tResFn, dEFL, dFnEffSystem, dFnInfin, dCofC)
            End If

            'set val for returning
            tRes.sDOF_DepthOfField_FNosUser = .sDOF_DepthOfField

        End With
        CalcDOFFn = True
        Exit Function

ErrNF:
        ' An exception here clears bDOF_Valid even when CalcDOFDefault has already filled the
        ' default DoF.
        tRes.bDOF_Valid = False
        Exit Function
    End Function

    ''' <summary>
    ''' Doubles the half depth and rounds to 5 decimals. Example: NA 0.1, mag 10 and CofC 0.01 give
    ''' 2 * 0.005 = 0.01.
    ''' </summary>
    Public Function DOFCalcAfocal_MicroTotal(ByVal dNAObj As Double, ByVal dMag As Double, ByVal dCofCImg As Double) As Single
        DOFCalcAfocal_MicroTotal = System.Math.Round(2 * DOFCalcAfocal_Micro(dNAObj, dMag, dCofCImg), 5)
    End Function

    ''' <summary>
    ''' Returns 1.22 * lambda * effective Fn. Example: F/4, image distance 60 and EFL 50 give 1.22 *
    ''' 0.0006 * 4.8 = 0.0035 mm.
    ''' </summary>
    Private Function CalcAiryDiscDia(ByRef tLens As LensData, ByRef tRes As Results) As Single
        'PSF airy disk dia

        Dim lambda As Single        'mm: green light
        Dim d As Single
        Dim k As Single
        Dim fn, a As Single
        Dim sAiryRad As Single

        k = 1                       'norm in one units
        lambda = 0.0006        '.6um for green light typ

        'get d
        d = 2 * LensOM.getOMLensEFLDef(tLens) / tLens.sFNosInfin
        fn = d / tRes.sImgDist
        sAiryRad = 0.61F * lambda / fn
        a = 1.22F * lambda * tRes.sImgDist * tLens.sFNosInfin
        a = a / (k * LensOM.getOMLensEFLDef(tLens))
        Return a

    End Function

    ''' <summary>
    ''' Thresholds are strict, so an exact decade such as 10 falls to the finer format (" 10.0mm").
    ''' Values below 0.0001 are shown in exponent form.
    ''' </summary>
    Public Function DOFCofCFormat(ByRef sVal As Single) As String
        Dim sAbs As Single

        sAbs = Math.Abs(sVal)
        If sAbs = 0 Then
            DOFCofCFormat = " 0.0mm"
        ElseIf sAbs > 10 Then
            DOFCofCFormat = VB6.Format(sVal, " 0.0;-0.0") & "mm"
        ElseIf sAbs > 1.0F Then
            DOFCofCFormat = VB6.Format(sVal, " 0.0#;-0.0#") & "mm"
        ElseIf sAbs > 0.1F Then
            DOFCofCFormat = VB6.Format(sVal, " 0.00#;-0.00#") & "mm"
        ElseIf sAbs > 0.01F Then
            DOFCofCFormat = VB6.Format(sVal, " 0.000#;-0.000#") & "mm"
        ElseIf sAbs > 0.001F Then
            DOFCofCFormat = VB6.Format(sVal, " 0.0000#;-0.0000#") & "mm"
        ElseIf sAbs > 0.0001F Then
            DOFCofCFormat = VB6.Format(sVal, " 0.00000#;-0.00000#") & "mm"
        Else
            DOFCofCFormat = VB6.Format(sVal, " 0.00e+0;-0.00e+0") & "mm"
        End If
    End Function
    ''' <summary>
    ''' Values above 0.00001 up to 0.1 switch to um, e.g. 0.05 gives "50um". Smaller values use
    ''' exponent form and keep mm. Only zero and Infinity get a leading space.
    ''' </summary>
    Public Function DOFFormat(ByRef sVal As Single, ByVal bShowUnit As Boolean) As String
        Dim sAbs As Single
        Dim sPrefix As String
        Dim sValFormatted As String
        Dim sUnits As String

        sPrefix = ""
        sUnits = "mm"
        sValFormatted = ""


        sAbs = Math.Abs(sVal)
        If sAbs = 0 Then
            sValFormatted = " 0.0"
        ElseIf sAbs >= CSng(Math.Abs(INFINITY_OBJ)) Then
            sValFormatted = " Infinity"
        ElseIf sAbs > 1000 * 1000 Then
            sValFormatted = VB6.Format(sVal, "0.0e+0;-0.0e+0")
        ElseIf sAbs > 1000 Then
            sValFormatted = VB6.Format(sVal, "0;-0")
        ElseIf sAbs > 100 Then
            sValFormatted = VB6.Format(sVal, "0.00;-0.00")
        ElseIf sAbs > 10 Then
            sValFormatted = VB6.Format(sVal, "0.0;-0.0")
        ElseIf sAbs > 1.0F Then
            sValFormatted = VB6.Format(sVal, "0.0;-0.0")
        ElseIf sAbs > 0.1F Then
            sValFormatted = VB6.Format(sVal, "0.00;-0.00")
        ElseIf sAbs > 0.01F Then
            sUnits = "um"
            sValFormatted = VB6.Format(sVal * 1000, "0;-0")
        ElseIf sAbs > 0.001F Then
            sUnits = "um"
            sValFormatted = VB6.Format(sVal * 1000, "0.0;-0.0")
        ElseIf sAbs > 0.0001F Then
            sUnits = "um"
            sValFormatted = VB6.Format(sVal * 1000, "0.0;-0.0")
        ElseIf sAbs > 0.00001F Then
            sUnits = "um"
            sValFormatted = VB6.Format(sVal * 1000, "0.00;-0.00")
        Else
            sValFormatted = VB6.Format(sVal, "0.0e+0;-0.0e+0")
        End If

        If bShowUnit Then
            DOFFormat = sPrefix & sValFormatted & sUnits
        Else
            DOFFormat = sPrefix & sValFormatted
        End If

    End Function

    ''' <summary>
    ''' Hyperfocal and the near and far limits use the infinity Fn; only depth of focus uses dFnEff.
    ''' Example: f 50, F/4, CofC 0.01 and object 300 give hyperfocal 50 * (1250 + 1) = 62550, d1
    ''' -0.004, near 298.8, far 301.2 and depth 2.4.
    ''' </summary>
    Private Sub DoFCalc(ByRef tRes As Results, ByRef dEFL As Double, ByRef dFnEff As Double, ByRef sFnInfin As Double, ByRef dCofC As Double)
        'thin lens DoF: 1/l + 1/l' = 1/EFL
        '   dEFL = EFL of the system
        '   dFnEff = effective f-number at the image distance
        '   sFnInfin = f-number at infinity conjugate
        '   dCofC = circle of confusion diameter at the image

        Dim objDistOut As Double        'obj dist, positive toward the object
        Dim dHyp As Double
        Dim d1 As Double
        Dim d3 As Double        'limits

        objDistOut = -tRes.sObjDistMV

        tRes.sDOF_DepthOfFocus = dFnEff * dCofC       'depth of focus at image from CofC

        'Hyperfocal
        dHyp = dEFL * ((dEFL) / (sFnInfin * dCofC) + 1)
        tRes.sDOF_Hyp = dHyp

        'near and far distances
        d1 = dCofC * sFnInfin * ((objDistOut + dEFL) / System.Math.Pow(dEFL, 2))
        tRes.sDOF_NearDis = -objDistOut / (1 - d1)

        d3 = -objDistOut / (1 + d1)
        ' d3 stops being positive once d1 reaches -1, which is when the object lies at or beyond
        ' the hyperfocal distance. The far limit and depth of field then carry the sentinel
        ' magnitude.
        If d3 > 0 Then tRes.sDOF_FarDis = d3 Else tRes.sDOF_FarDis = INFINITY_OBJ       'far limit at infinity

        'focus limits thru obj point
        tRes.sDOF_DepthOfField = tRes.sDOF_FarDis - tRes.sDOF_NearDis
    End Sub

    ''' <summary>
    ''' Half depth is (CofC / mag) / (2 NA). A negative mag gives a negative result, and an NA not
    ''' above 0 or a zero mag returns 0.
    ''' </summary>
    Private Function DOFCalcAfocal_Micro(ByVal dNAObj As Single, ByVal dMag As Single, ByVal dCofCImg As Single) As Single
        'microscope depth of field from object NA, mag and image CofC

        Dim dDepthOfFocusMicro As Double

        If dNAObj > 0 And dMag <> 0 Then
            dDepthOfFocusMicro = dCofCImg / dMag

            DOFCalcAfocal_Micro = dDepthOfFocusMicro / (2 * dNAObj)            'total uses 2 here, signed w/ obj point
        Else
            DOFCalcAfocal_Micro = 0
        End If
    End Function

    ''' <summary>
    ''' The range is Fn_eff * CofC / mag squared on each side of the object. Example: Fn 10, CofC
    ''' 0.01 and mag -2 give 0.025 on each side and a depth of 0.05.
    ''' </summary>
    Private Sub DOFCalcAfocal_Welford(ByRef tRes As Results, ByRef dFnEff As Double, _
                        ByRef dMag As Double, ByRef dCofC As Double)
        'Welford: depth of focus = Fn_eff * CofC at image; object range scales by mag squared
        Dim d As Double
        Dim d1 As Double
        Dim objDistOut As Double        'obj point of working dist for spreads at obj

        objDistOut = -tRes.sObjDistMV

        tRes.sDOF_DepthOfFocus = dFnEff * dCofC       'depth of focus at image from CofC

        'far obj near obj per mag
        d = dFnEff * dCofC
        d1 = Math.Abs(d / Math.Pow(dMag, 2))

        tRes.sDOF_NearDis = -objDistOut - d1
        tRes.sDOF_FarDis = -objDistOut + d1

        tRes.sDOF_DepthOfField = 2 * d1

    End Sub

End Module
