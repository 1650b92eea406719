''' <summary>
''' Solves object and image distances, magnification and track for a lens against the user's spec,
''' then fills the depth-of-field fields on the same Results. Magnification is negative for a real
''' inverted image, so sMag = -sImgDia / sObjDia throughout.
''' </summary>
Module Calcs

    ''' <summary>
    ''' ResClassGet returns these values as Short.
    ''' </summary>
    Public Enum ResClass
        enRC_ImgInRange = 0
        enRC_ImgGTRange = 1
        enRC_ImgLTRange = 2
    End Enum

    ''' <summary>
    ''' Ideal-lens result from the spec alone. Any other nSpecCongType returns the blank Results,
    ''' whose bCalcValid stays at its default.
    ''' </summary>
    Public Function CalcResTheory(ByRef tReq As Reqs, ByRef tLens As LensData) As Results
        CalcResTheory = New Results
        Select Case tReq.nSpecCongType
            Case SpecCong.enSC_FrontWD
                CalcResTheory = CalcRes_l_h_hd_theory(tReq, tLens)
            Case SpecCong.enSC_TotalWD
                CalcResTheory = CalcResTotalWDtheory(tReq, tLens)
        End Select

        'dof
        CalcDOFDefault(tLens, CalcResTheory, tReq)

        'add in special FnEff for vary DoFFn
        If Requirements.ReqsGetResOptDoFFn <> 0 Then
            ' Must follow CalcDOFDefault because it adds only sDOF_DepthOfField_FNosUser. An
            ' exception inside it clears the bDOF_Valid that CalcDOFDefault set.
            CalcDOFFn(tLens, CalcResTheory, tReq, DoFFnValue(Requirements.ReqsGetResOptDoFFn))
        End If
    End Function
    ''' <summary>
    ''' Result for a real lens from its OM data at the spec magnification. An afocal lens ignores
    ''' the spec type.
    ''' </summary>
    Public Function CalcResActual(ByRef tReq As Reqs, ByRef tLens As LensData) As Results
        CalcResActual = New Results
        If tLens.bAfocal Then
            CalcResActual = CalcRes_afocal(tReq, tLens)
        Else
            Select Case tReq.nSpecCongType
                Case SpecCong.enSC_FrontWD
                    'ActualOptVary h_hd or vary_l or vary_T same here as spec not used
                    Select Case tReq.nResOptVary
                        Case ResOptVary.enRO_vary_h
                            CalcResActual = CalcRes_h_hd(tReq, tLens)
                        ' For enRO_vary_l and enRO_vary_hd the blank Results from above is kept.
                        Case ResOptVary.enRO_vary_l
                        Case ResOptVary.enRO_vary_hd
                    End Select
                Case SpecCong.enSC_TotalWD
                    CalcResActual = CalcRes_h_hd(tReq, tLens)
            End Select
        End If

        'DOF
        CalcDOFDefault(tLens, CalcResActual, tReq)

        'add in special FnEff for vary DoFFn
        If Requirements.ReqsGetResOptDoFFn <> 0 Then
            CalcDOFFn(tLens, CalcResActual, tReq, DoFFnValue(Requirements.ReqsGetResOptDoFFn))
        End If
    End Function

    ''' <summary>
    ''' The spec value cancels out: sResult = sFrontP * sMag / (sMag - 1). Example: sFrontP 10 and
    ''' sMag -0.5 give 10 * -0.5 / -1.5 = 3.33. A zero spec value or an sMag of 1 yields infinity or
    ''' NaN, since Single division does not throw.
    ''' </summary>
    Public Function CalcRes_EFLOffset(ByVal nLens As Integer, ByRef tLensReal As LensData, ByVal sMag As Single, ByRef tReq As Requirements.Reqs) As Single
        'calc EFL offset due to magnification from OM data: get H of front principal plane from OM
        Dim sFrontP As Single               'front H princ
        Dim sFracOfTheory As Single         'based on front principal of this lens versus spec value
        Dim sSpecCong As Single
        Dim sResult As Single

        'calc EFL Offset from OM DATA
        With Lenses.LensGet(nLens)
            ' The afocal test reads the stored lens nLens, not tLensReal.
            If .bAfocal = True Then
                'EFL offset loc: afocal lens
                Lenses.LensSetHELFOffset(nLens, 0, 0)
                tLensReal.sEFLOffsetH = 0
                CalcRes_EFLOffset = 0
            Else
                'offset for "real" lens due to magnification
                'get front H of system at this mag
                sFrontP = LensOM.getOMLensHFront(tLensReal, sMag)
                sSpecCong = tReq.sSpecCongVal

                'get relative spacing
                sFracOfTheory = sFrontP / sSpecCong

                'use frac to get offset EFL value
                sResult = sFracOfTheory * sSpecCong * sMag / (sMag - 1)

                'store for current lens also (per its mag)
                Lenses.LensSetHELFOffset(nLens, sResult, sFracOfTheory)
                tLensReal.sEFLOffsetH = sResult

                'return
                CalcRes_EFLOffset = sResult
            End If
        End With
    End Function

    ''' <summary>
    ''' Fit score where every term adds, so penalties only ever raise it. The EFL term counts
    ''' relative mismatch in steps of 1e-7: theory 50 against evaluated 50.5 gives 100000. Each
    ''' 10000 penalty therefore equals a 0.1% EFL mismatch.
    ''' </summary>
    Public Function ResMFGet(ByRef tSysToEval As SystemData, ByRef tSysTheory As SystemData) As Single
        'magnify factor compares how close the system EFL(sd) is to the theoretical EFL(st), plus penalties
        Dim sEFLTheory As Single
        Dim sMagTheory As Single
        Dim sEFLSysToEval As Single
        Dim sEFLFrac As Single
        Dim sSensorExtra As Single
        Dim sExtTubesExtra As Single
        Dim sMagExtra As Single

        sEFLTheory = LensOM.getOMLensEFLDef(tSysTheory.tLens)
        sMagTheory = tSysTheory.tRes.sMag
        sEFLSysToEval = LensOM.getOMLensEFL(tSysToEval.tLens, sMagTheory)       'system EFL at theory Mag

        sEFLFrac = Int(10000000.0 * Math.Abs(sEFLSysToEval - sEFLTheory) / sEFLTheory)

        ' Image distance must sit at least 1 inside each sensor limit: with limits 10 and 20 only
        ' 11 to 19 passes. ResClassGet uses no such margin, so a system can be in range there and
        ' still take this penalty.
        If (tSysToEval.tRes.sImgDist > tSysToEval.sHdSensorMax - 1) Then
            'make impossible if not within sensor limits
            sSensorExtra = 10000
        ElseIf (tSysToEval.tRes.sImgDist < tSysToEval.sHdSensorMin + 1) Then
            sSensorExtra = 10000
        Else
            sSensorExtra = 0
        End If

        'make impossible if extension tubes: massive penalty
        sExtTubesExtra = 10000.0 * tSysToEval.nExtTubesTotal

        'extra mf per mag frac
        sMagExtra = Math.Abs(10000.0 * tSysToEval.sMagFracForMF)

        'calc MF
        ResMFGet = sEFLFrac + sSensorExtra + sExtTubesExtra + sMagExtra
    End Function

    Public Function ResMFGetAfocalOld(ByRef tSysToEval As SystemData, ByRef tSysTheory As SystemData, ByVal sMagReal As Single) As Single
        'magnify factor compares how close the system Mag is to the theoretical Mag and the system FWD to the theoretical FWD
        Dim sMagTheory As Single
        Dim sMagFrac As Single
        Dim sFWDTheory As Single
        Dim sFWDSysToEval As Single
        Dim sFWDFrac As Single

        'get both mag and fwd fracs
        sMagTheory = tSysTheory.tRes.sMag
        sFWDTheory = tSysTheory.tRes.sFreeWDist
        sFWDSysToEval = tSysToEval.tLens.tAfocal.sFWD

        'mag frac
        sMagFrac = Int(10000000.0 * Math.Abs((sMagReal - sMagTheory) / sMagTheory))

        'fwd frac
        sFWDFrac = Int(10000000.0 * Math.Abs(sFWDSysToEval - sFWDTheory) / sFWDTheory)          'wd diff works better directly

        'calc MF
        ResMFGetAfocalOld = sMagFrac + sFWDFrac

    End Function
    ''' <summary>
    ''' Theory mag and FWD come from the tSysTheory results. The real mag is passed in, not read
    ''' from tSysToEval.
    ''' </summary>
    Public Function ResMFGetAfocal(ByRef tSysToEval As SystemData, ByRef tSysTheory As SystemData, ByVal sMagReal As Single) As Single
        'magnify factor compares how close the system Mag is to the theoretical Mag and the system FWD to the theoretical FWD
        Dim sMagTheory As Single
        Dim sFWDTheory As Single
        Dim sFWDSysToEval As Single

        sMagTheory = tSysTheory.tRes.sMag
        sFWDTheory = tSysTheory.tRes.sFreeWDist
        sFWDSysToEval = tSysToEval.tLens.tAfocal.sFWD

        'calc MF
        ResMFGetAfocal = ResMFGetAfocal(sMagTheory, sFWDTheory, sMagReal, sFWDSysToEval)

    End Function
    ''' <summary>
    ''' Example: mag -0.5 against -0.51 adds 200000, and FWD 100 against 101 adds 100000, for a
    ''' score of 300000.
    ''' </summary>
    Public Function ResMFGetAfocal(ByVal sMagTheory As Single, ByVal sFWDTheory As Single, ByVal sMagReal As Single, ByVal sFWDReal As Single) As Single
        'magnify factor compares how close the system Mag is to the theoretical Mag and the system FWD to the theoretical FWD
        Dim sMagFrac As Single
        Dim sFWDFrac As Single

        'mag and fwd fracs
        sMagFrac = Int(10000000.0 * Math.Abs((sMagReal - sMagTheory) / sMagTheory))        'mag diff enough
        sFWDFrac = Int(10000000.0 * Math.Abs(sFWDReal - sFWDTheory) / sFWDTheory)          'wd diff works better directly

        'calc MF
        ResMFGetAfocal = sMagFrac + (sFWDFrac)

    End Function

    ''' <summary>
    ''' Afocal lenses are classed by FFD, others by image distance. Limits are inclusive, so a value
    ''' equal to either limit is in range.
    ''' </summary>
    Public Function ResClassGet(ByRef tSysToEval As SystemData, ByRef tSysTheory As SystemData) As Short
        'class: image distance in, above or below the sensor range

        Dim sImgDist As Single
        Dim sSensorMin As Single
        Dim sSensorMax As Single

        If (tSysToEval.tLens.bAfocal) Then
            sImgDist = tSysToEval.tLens.tAfocal.sFFD
        Else
            sImgDist = tSysToEval.tRes.sImgDist
        End If
        sSensorMin = tSysToEval.sHdSensorMin
        sSensorMax = tSysToEval.sHdSensorMax

        'focus error roomier for macro lens models to reduce overlap
        If (tSysToEval.tLens.n_LensFamily = CyneTiaLensType.enLT_CCDMacroFixed) Then
            sSensorMin = sSensorMin * 0.99F
            sSensorMax = sSensorMax * 1.01F
        End If
        'more range for one pos macro lens
        If InStr(tSysToEval.tLens.szName, "Macro-CCD-lens") > 0 Then
            sSensorMin = sSensorMin * 0.98F
            sSensorMax = sSensorMax * 1.02F
        End If

        If (sImgDist > sSensorMax) Then
            ResClassGet = ResClass.enRC_ImgGTRange
        ElseIf (sImgDist < sSensorMin) Then
            ResClassGet = ResClass.enRC_ImgLTRange
        Else
            ResClassGet = ResClass.enRC_ImgInRange
        End If

    End Function

    Public Function CnvDispSizeToHalfHeight(ByRef sVal As Single) As Single
        CnvDispSizeToHalfHeight = sVal / 2
    End Function
    Public Function CnvHalfHeightToDispSize(ByRef sVal As Single) As Single
        CnvHalfHeightToDispSize = sVal * 2
    End Function

    ''' <summary>
    ''' The spec value is the object distance, and FWD equals it because the principal plane
    ''' separation is taken as zero. Example: object 300 and mag -0.2 give image 60, track 360 and
    ''' EFL 1/(1/60 + 1/300) = 50.
    ''' </summary>
    Private Function CalcRes_l_h_hd_theory(ByRef tReq As Reqs, ByRef tLens As LensData) As Results
        Dim nObjType As Short
        Dim sHdist As Single


        nObjType = tReq.nSpecObjType
        'mag/obj size is calced first and treated as known for this variation
        On Error GoTo Err_CalcRes

        'fundamental eqns with final workup
        CalcRes_l_h_hd_theory.sObjDistMV = tReq.sSpecCongVal
        CalcRes_l_h_hd_theory.sFreeWDist = CalcRes_l_h_hd_theory.sObjDistMV
        'target vals
        CalcRes_l_h_hd_theory.sImgDia = Requirements.ReqsGetSpecSizeImgVal

        'to start: sObjSize can be other than spec
        If (nObjType = SpecObjType.enSOT_size) Then
            CalcRes_l_h_hd_theory.sObjDia = Requirements.ReqsGetSpecObjSizeVal
            CalcRes_l_h_hd_theory.sMag = -CalcRes_l_h_hd_theory.sImgDia / CalcRes_l_h_hd_theory.sObjDia
        Else
            CalcRes_l_h_hd_theory.sMag = Requirements.ReqsGetSpecObjSize_Mag
            CalcRes_l_h_hd_theory.sObjDia = -CalcRes_l_h_hd_theory.sImgDia / CalcRes_l_h_hd_theory.sMag
        End If
        CalcRes_l_h_hd_theory.sImgDist = -CalcRes_l_h_hd_theory.sMag * CalcRes_l_h_hd_theory.sObjDistMV
        sHdist = 0      'set for future compat
        CalcRes_l_h_hd_theory.sTrack = CalcRes_l_h_hd_theory.sObjDistMV + sHdist + CalcRes_l_h_hd_theory.sImgDist

        'setOMLensEFLDefTheory inputs this EFL to the lens here which in turn outputs it for other fns
        'image distance equation to get EFL per 1/f = 1/l + 1/l'
        LensOM.setOMLensEFLDefTheory(tLens, 1 / (1 / CalcRes_l_h_hd_theory.sImgDist + 1 / CalcRes_l_h_hd_theory.sObjDistMV))

        CalcRes_l_h_hd_theory.bCalcValid = True
        Exit Function

Err_CalcRes:
        CalcRes_l_h_hd_theory.bCalcValid = False

    End Function

    ''' <summary>
    ''' There is no error handler, so bCalcValid is always True. Object and image distances are the
    ''' objective and tube EFLs, and track is FWD plus lens length plus FFD.
    ''' </summary>
    Private Function CalcRes_afocal(ByRef tReq As Reqs, ByRef tLens As LensData) As Results
        Dim sMag As Single

        sMag = CalcMagAfocal(tLens)
        'target vals
        CalcRes_afocal.sImgDia = Requirements.ReqsGetSpecSizeImgVal
        'theoretical
        CalcRes_afocal.sMag = sMag
        CalcRes_afocal.sObjDia = -CalcRes_afocal.sImgDia / CalcRes_afocal.sMag
        CalcRes_afocal.sObjDistMV = tLens.tAfocal.sEFL_obj

        CalcRes_afocal.sImgDist = tLens.tAfocal.sEFL_tube


        CalcRes_afocal.sTrack = tLens.tAfocal.sFWD + tLens.sLensLength + tLens.tAfocal.sFFD

        CalcRes_afocal.bCalcValid = True

    End Function

    ''' <summary>
    ''' Thin-lens conjugates at EFL f and mag m: image f(1 - m), object f(1 - 1/m). Example: f 50
    ''' and m -0.2 give image 60, object 300 and track 360 plus Hd. EFL and Hd are read at this mag
    ''' because the OM data varies with it.
    ''' </summary>
    Private Function CalcRes_h_hd(ByRef tReq As Reqs, ByRef tLens As LensData) As Results
        'given spec of h (or m), hd (and eval - irrelevant), find l

        'ASSUMPTIONS and INITS
        'h and hd fixed as spec by user to define system

        'functional: use H discrepancy to adjust image distance and then mag adjusts to discrepancy and provides new l
        Dim nObjType As Short
        Dim sEFLTheorydef As Single
        Dim sHddef As Single

        nObjType = tReq.nSpecObjType
        On Error GoTo Err_CalcRes

        'fundamental eqns with final workup
        'target vals
        CalcRes_h_hd.sImgDia = Requirements.ReqsGetSpecSizeImgVal

        'to start: sObjSize can be other than spec
        If (nObjType = SpecObjType.enSOT_size) Then
            CalcRes_h_hd.sObjDia = Requirements.ReqsGetSpecObjSizeVal
            CalcRes_h_hd.sMag = -CalcRes_h_hd.sImgDia / CalcRes_h_hd.sObjDia
        Else                'mag
            CalcRes_h_hd.sMag = Requirements.ReqsGetSpecObjSize_Mag
            CalcRes_h_hd.sObjDia = -CalcRes_h_hd.sImgDia / CalcRes_h_hd.sMag
        End If
        sEFLTheorydef = LensOM.getOMLensEFL(tLens, CalcRes_h_hd.sMag)          'EFL of act lens at our mag
        sHddef = LensOM.getOMLensHHd(tLens, CalcRes_h_hd.sMag)                  'Hd of act lens at our mag

        CalcRes_h_hd.sImgDist = sEFLTheorydef * (1 - CalcRes_h_hd.sMag)
        CalcRes_h_hd.sObjDistMV = sEFLTheorydef * (1 - 1 / CalcRes_h_hd.sMag)
        CalcRes_h_hd.sTrack = CalcRes_h_hd.sObjDistMV + sHddef + CalcRes_h_hd.sImgDist

        CalcRes_h_hd.bCalcValid = True
        Exit Function

Err_CalcRes:
        CalcRes_h_hd.bCalcValid = False

    End Function

    ''' <summary>
    ''' Gives the full angle. Example: size 40 at distance 100 gives 2 * atan(0.2) = 22.6 degrees.
    ''' </summary>
    Private Function CalcFOV(ByRef sObjDia As Single, ByRef sObjDist As Single) As Single
        'field of view angle from object dia and object dist: val is in degrees only
        CalcFOV = 2 * Math.Atan(0.5 * sObjDia / sObjDist) * 180 / 3.141592654
    End Function

    ''' <summary>
    ''' sFnum and sLight are fixed at 1, so they leave every formula unchanged. The object distance
    ''' makes object plus Hd plus image equal the spec track: track 400, Hd 40 and mag -0.2 give
    ''' object 360 / 1.2 = 300 and image 60.
    ''' </summary>
    Private Function CalcResTotalWDtheory(ByRef tReq As Reqs, ByRef tLens As LensData) As Results
        Dim nObjType As Short
        Dim sFnum As Single
        Dim sLight As Single
        'total WD: solve for obj dist per total track spec
        'mag and h_hd vary to acc req wd

        On Error GoTo Err_CalcRes
        nObjType = tReq.nSpecObjType
        sFnum = 1
        sLight = 1 / sFnum

        Dim sTtotalSpec As Single
        Dim sHdef As Single

        'total WD model: use total track from spec
        sTtotalSpec = tReq.sSpecCongVal
        sHdef = LensOM.getOMLensHHdDef(tLens)       'def H coord rel to act lens

        'fundamental eqns with final workup
        CalcResTotalWDtheory.sTrack = tReq.sSpecCongVal

        'target vals
        CalcResTotalWDtheory.sImgDia = Requirements.ReqsGetSpecSizeImgVal
        If (nObjType = SpecObjType.enSOT_size) Then
            CalcResTotalWDtheory.sObjDia = Requirements.ReqsGetSpecObjSizeVal
            CalcResTotalWDtheory.sMag = -CalcResTotalWDtheory.sImgDia / CalcResTotalWDtheory.sObjDia
        Else                'mag
            CalcResTotalWDtheory.sMag = Requirements.ReqsGetSpecObjSize_Mag
            CalcResTotalWDtheory.sObjDia = -CalcResTotalWDtheory.sImgDia / CalcResTotalWDtheory.sMag
        End If

        ' Explicit guard because Single division by zero returns infinity instead of raising an
        ' error. A mag of 1 has no finite solution.
        If (CalcResTotalWDtheory.sMag - sFnum) = 0 Then GoTo Err_CalcRes
        CalcResTotalWDtheory.sObjDistMV = -sFnum * (sTtotalSpec - sHdef) / (CalcResTotalWDtheory.sMag - sFnum)
        CalcResTotalWDtheory.sFreeWDist = CalcResTotalWDtheory.sObjDistMV

        CalcResTotalWDtheory.sImgDist = -CalcResTotalWDtheory.sMag * CalcResTotalWDtheory.sObjDistMV / sLight

        'image distance equation to get EFL per 1/f = 1/l + 1/l'
        LensOM.setOMLensEFLDefTheory(tLens, 1 / (1 / CalcResTotalWDtheory.sImgDist + sFnum / CalcResTotalWDtheory.sObjDistMV))

        CalcResTotalWDtheory.bCalcValid = True
        Exit Function

Err_CalcRes:
        CalcResTotalWDtheory.bCalcValid = False
        Exit Function

    End Function
    Private Function zCalcResTotalWD(ByRef tReq As Reqs, ByRef tLens As LensData) As Results
        zCalcResTotalWD = New Results
    End Function

    Private Function zCalcResObjSize(ByRef tReq As Reqs, ByRef tLens As LensData) As Results
        zCalcResObjSize = New Results
    End Function
End Module
