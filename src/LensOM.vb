''' <summary>
''' Supplies lens values (focal length, Hd, HHd, length and the derived HFront) either from the
''' defaults stored in LensData or, when a lens has custom OM variables, from a polynomial in the
''' magnification. Each getter checks bHasOMCustomVars and then that variable's bOMVarTypeUsed flag,
''' falls back to its default getter, and otherwise calls CalcValue, which picks an evaluator from
''' nOMVarTypePoly that reads dOMVarTypeCoeffs(variable, power). LensDataSpecialRead fills these
''' fields from CCD5sp.txt in the application directory: ProcessSpecialData tracks each block from
''' its lens tag to its /end-lens tag, fills a working LensDataSpecial through ProcessDataVarType
''' and passes it to LensSetSpecial at the end tag. A block's variable lines must therefore come
''' after its lens line and before its end line.
''' </summary>
Friend Module LensOM
    ' define OM custom variable fields here.
    '  NOTE: customization fields are hard coded, 
    '       and should be limited to linear types.

    Enum OMVarTypePoly
        enOMVTP_Const = 0
        enOMVTP_Linear = 1
        enOMVTP_Quadratic = 2
        enOMVTP_Cubic = 3
        'rough experimental nth order
        enOMVTP_Power = 4
        enOMVTP_InvPower = 5
    End Enum

    ''' <summary>
    ''' Values index the first dimension of bOMVarTypeUsed, nOMVarTypePoly and dOMVarTypeCoeffs, so
    ''' each variable keeps its own flag, polynomial kind and coefficient row.
    ''' </summary>
    Private Enum OMVarTypes As Integer

        enOMVT_EFL = 0
        enOMVT_HHd = 1
        enOMVT_HdFlange = 2
        enOMVT_H = 3    'enOMVT_H is the calculated variable (not really custom)
        enOMVT_LEN = 4

    End Enum

    Public Const OM_VAR_TYPE_NOS As Short = 4

    Public Const OM_VAR_TYPE_POLYNOS As Short = 5
    Public Const OM_VAR_TYPE_MAX_COEFF_NOS As Short = 3

    ''' <summary>
    ''' Tag names are compared against the lower-cased text between '&lt;' and the first '&gt;' of a
    ''' line, so tags in the file are case-insensitive.
    ''' </summary>
    Private Const FILE_ITEM_LENS_START As String = "lens"
    Private Const FILE_ITEM_COMMENT As String = "<comment>"
    Private Const FILE_ITEM_NAME As String = "name"
    Private Const FILE_ITEM_CUSTOM_CAA As String = "custom_caa"
    Private Const FILE_ITEM_VAR_EFL As String = "v_efl"
    Private Const FILE_ITEM_VAR_HHD As String = "v_hhd"
    Private Const FILE_ITEM_VAR_HDFLANGE As String = "v_hdflange"
    Private Const FILE_ITEM_VAR_LEN As String = "v_len"
    ''' <summary>
    ''' Stored with the leading slash because only '&lt;' is stripped from the tag, so a line
    ''' "&lt;/end-lens&gt;" yields this item.
    ''' </summary>
    Private Const FILE_ITEM_LENS_END As String = "/end-lens"


    Public Function getOMLensEFLDef(ByRef tLens As LensData) As Single
        getOMLensEFLDef = tLens.s_FocalLen
    End Function

    Public Sub setOMLensEFLDefTheory(ByRef tLens As LensData, ByVal sFocalLenInfin As Single)
        tLens.s_FocalLen = sFocalLenInfin
    End Sub

    ''' <summary>
    ''' Magnification only matters when the EFL variable is used; otherwise the stored infinity
    ''' focal length is returned whatever sMag is.
    ''' </summary>
    Public Function getOMLensEFL(ByRef tLens As LensData, ByVal sMag As Single) As Single
        getOMLensEFL = 0
        If Not tLens.tSpecial.bHasOMCustomVars Then
            Return getOMLensEFLDef(tLens)
        End If

        If Not tLens.tSpecial.bOMVarTypeUsed(OMVarTypes.enOMVT_EFL) Then
            Return getOMLensEFLDef(tLens)
        Else

            'return stored default value
            getOMLensEFL = CalcValue(tLens.tSpecial, OMVarTypes.enOMVT_EFL, sMag)
        End If

    End Function
    Public Function getOMLensHdOptimalMag(ByRef tLens As LensData) As Single
        getOMLensHdOptimalMag = tLens.s_HdMagOptimal
    End Function

    Public Function getOMLensHdDef(ByRef tLens As LensData) As Single
        getOMLensHdDef = tLens.s_HdMagInfin
    End Function

    ''' <summary>
    ''' Uses the HdFlange variable; with it unused, the stored infinity-magnification Hd is
    ''' returned.
    ''' </summary>
    Public Function getOMLensHd(ByRef tLens As LensData, ByVal sMag As Single) As Single
        getOMLensHd = 0
        If Not tLens.tSpecial.bHasOMCustomVars Then
            Return getOMLensHdDef(tLens)
        End If

        If Not tLens.tSpecial.bOMVarTypeUsed(OMVarTypes.enOMVT_HdFlange) Then
            Return getOMLensHdDef(tLens)
        Else
            'return stored default value
            getOMLensHd = CalcValue(tLens.tSpecial, OMVarTypes.enOMVT_HdFlange, sMag)
        End If

    End Function

    Public Function getOMLensSysHdDelDef(ByRef tSys As SystemData) As Single
        getOMLensSysHdDelDef = tSys.s_Hd_Del
    End Function

    Public Sub setOMLensSysHdDelDef(ByRef tSys As SystemData, ByVal sVal As Single)
        tSys.s_Hd_Del = sVal
    End Sub


    Public Function getOMLensHHdDef(ByRef tLens As LensData) As Single
        getOMLensHHdDef = tLens.s_HHd
    End Function

    Public Function getOMLensHHd(ByRef tLens As LensData, ByVal sMag As Single) As Single


        getOMLensHHd = 0
        If Not tLens.tSpecial.bHasOMCustomVars Then
            Return getOMLensHHdDef(tLens)
        End If
        If Not tLens.tSpecial.bOMVarTypeUsed(OMVarTypes.enOMVT_HHd) Then
            Return getOMLensHHdDef(tLens)
        End If
        'return stored default value
        getOMLensHHd = CalcValue(tLens.tSpecial, OMVarTypes.enOMVT_HHd, sMag)

    End Function


#If TRUE Then

    Public Function getOMLensHFrontDef(ByRef tLens As LensData) As Single
        getOMLensHFrontDef = tLens.s_HFront
    End Function

    ''' <summary>
    ''' Fills s_HFront from the default length, back, Hd and HHd, and getOMLensHFront returns this
    ''' stored value for lenses without custom variables, so it has to run before that value means
    ''' anything.
    ''' </summary>
    Public Sub CalcOMLensFrontDef(ByRef tLens As LensData)
        tLens.s_HFront = CalcHFront(tLens.szName, getOMLensLenDef(tLens), tLens.s_Back, getOMLensHdDef(tLens), getOMLensHHdDef(tLens))
    End Sub
    Public Function getOMLensHFront(ByRef tLens As LensData, ByVal sMag As Single) As Single
        Dim sH As Single
        Dim sHHd As Single
        Dim sHDProx As Single
        Dim sLen As Single

        If Not tLens.tSpecial.bHasOMCustomVars Then
            Return getOMLensHFrontDef(tLens)
        End If
        ' If none of the three inputs varies with magnification, the result would match the stored
        ' default, so the stored value is returned without recomputing.
        If Not tLens.tSpecial.bOMVarTypeUsed(OMVarTypes.enOMVT_HHd) And Not tLens.tSpecial.bOMVarTypeUsed(OMVarTypes.enOMVT_HdFlange) And Not tLens.tSpecial.bOMVarTypeUsed(OMVarTypes.enOMVT_LEN) Then
            Return getOMLensHFrontDef(tLens)
        End If
        ' Each input falls back to its own default when its variable is unused, so a mix of fixed
        ' and varying inputs is allowed.
        sH = getOMLensHd(tLens, sMag)
        sHHd = getOMLensHHd(tLens, sMag)
        sLen = getOMLensLen(tLens, sMag)
        sHDProx = CalcHFront(tLens.szName, sLen, tLens.s_Back, sH, sHHd)

        'return stored default value
        getOMLensHFront = sHDProx

    End Function

#End If

    Public Function getOMLensLenDef(ByRef tLens As LensData) As Single
        getOMLensLenDef = tLens.sLensLength
    End Function

    Public Function getOMLensLen(ByRef tLens As LensData, ByVal sMag As Single) As Single
        getOMLensLen = 0
        If Not tLens.tSpecial.bHasOMCustomVars Then
            Return getOMLensLenDef(tLens)
        End If

        If Not tLens.tSpecial.bOMVarTypeUsed(OMVarTypes.enOMVT_LEN) Then
            Return getOMLensLenDef(tLens)
        Else
            'return stored default value
            getOMLensLen = CalcValue(tLens.tSpecial, OMVarTypes.enOMVT_LEN, sMag)
        End If

    End Function

    Public Function getOMLensHEFLOffset(ByRef tLens As LensData) As Single
        getOMLensHEFLOffset = tLens.sEFLOffsetH
    End Function


    Private Function CalcHFront(ByVal szLensName As String, ByVal sLen As Single, ByVal sBack As Single, ByVal sHd As Single, ByVal sHHd As Single) As Single

        ' For example, length 60, back 10, Hd 20 and HHd 5 give 60 - 10 - 20 - 5 = 25. The lens
        ' name is not used in the calculation.
        CalcHFront = sLen - sBack - sHd - sHHd
    End Function

    Public Sub TempSetupSpecials_InspecFloat(ByRef tLens As LensData)
        Exit Sub
    End Sub
    Public Sub TempSetupSpecials_Flox(ByRef tLens As LensData)
        Exit Sub
    End Sub
    Private Function CalcValue(ByRef tLensSpecial As LensDataSpecial, ByVal nItem As Short, ByVal sValIn As Single) As Single

        ' A kind outside 0 to 5 matches no case and the function returns 0.
        Select Case tLensSpecial.nOMVarTypePoly(nItem)

            Case OMVarTypePoly.enOMVTP_Const
                CalcValue = CalcValueConst(tLensSpecial, nItem, sValIn)
            Case OMVarTypePoly.enOMVTP_Linear
                CalcValue = CalcValueLinear(tLensSpecial, nItem, sValIn)
            Case OMVarTypePoly.enOMVTP_Quadratic
                CalcValue = CalcValueQuadratic(tLensSpecial, nItem, sValIn)
            Case OMVarTypePoly.enOMVTP_Cubic
                CalcValue = CalcValueCubic(tLensSpecial, nItem, sValIn)
            Case OMVarTypePoly.enOMVTP_Power
                CalcValue = CalcValuePower(tLensSpecial, nItem, sValIn)
            Case OMVarTypePoly.enOMVTP_InvPower
                CalcValue = CalcValueInvPower(tLensSpecial, nItem, sValIn)
        End Select

    End Function
    Private Function CalcValueConst(ByRef tLensSpecial As LensDataSpecial, ByVal nOMVarType As Short, ByVal sValIn As Single) As Single
        CalcValueConst = tLensSpecial.dOMVarTypeCoeffs(nOMVarType, 0)
    End Function
    Private Function CalcValueLinear(ByRef tLensSpecial As LensDataSpecial, ByVal nOMVarType As Short, ByVal sValIn As Single) As Single
        ' For example, coefficients 50 and 0.5 at magnification 0.2 give 50 + 0.5 * 0.2 = 50.1.
        CalcValueLinear = tLensSpecial.dOMVarTypeCoeffs(nOMVarType, 0) + tLensSpecial.dOMVarTypeCoeffs(nOMVarType, 1) * sValIn
    End Function
    Private Function CalcValueQuadratic(ByRef tLensSpecial As LensDataSpecial, ByVal nOMVarType As Short, ByVal sValIn As Single) As Single
        ' For example, coefficients 1, 2 and 3 at x = 2 give 1 + 4 + 12 = 17.
        CalcValueQuadratic = tLensSpecial.dOMVarTypeCoeffs(nOMVarType, 0) + tLensSpecial.dOMVarTypeCoeffs(nOMVarType, 1) * sValIn _
                + tLensSpecial.dOMVarTypeCoeffs(nOMVarType, 2) * sValIn ^ 2
    End Function
    Private Function CalcValueCubic(ByRef tLensSpecial As LensDataSpecial, ByVal nOMVarType As Short, ByVal sValIn As Single) As Single
        CalcValueCubic = tLensSpecial.dOMVarTypeCoeffs(nOMVarType, 0) + tLensSpecial.dOMVarTypeCoeffs(nOMVarType, 1) * sValIn _
                + tLensSpecial.dOMVarTypeCoeffs(nOMVarType, 2) * sValIn ^ 2 + tLensSpecial.dOMVarTypeCoeffs(nOMVarType, 3) * sValIn ^ 3
    End Function

    Private Function CalcValuePower(ByRef tLensSpecial As LensDataSpecial, ByVal nOMVarType As Short, ByVal sValIn As Single) As Single
        CalcValuePower = tLensSpecial.dOMVarTypeCoeffs(nOMVarType, 0) + tLensSpecial.dOMVarTypeCoeffs(nOMVarType, 1) * sValIn
    End Function
    Private Function CalcValueInvPower(ByRef tLensSpecial As LensDataSpecial, ByVal nOMVarType As Short, ByVal sValIn As Single) As Single
        Dim sTempVal As Single
        ' The result is 1 / (c0 + c1 * x); for example, c0 = 2, c1 = 0.5 and x = 4 give 1 / 4 =
        ' 0.25.
        sTempVal = tLensSpecial.dOMVarTypeCoeffs(nOMVarType, 0) + tLensSpecial.dOMVarTypeCoeffs(nOMVarType, 1) * sValIn
        ' A zero denominator returns 0 instead of dividing.
        If sTempVal <> 0 Then
            CalcValueInvPower = 1.0# / sTempVal
        Else
            CalcValueInvPower = 0.0#
        End If
    End Function

    Public Sub LensDataSpecialRead(ByRef szAppPath As String)

        Dim szName As String
        Dim szLineIn As String
        Dim szLineComp As String
        Dim nID As Integer
        Dim tLensSpecial As LensDataSpecial
        Dim sTotBuff As String
        Dim bInlens As Boolean
        Dim bGoodPartCode As Boolean
        Dim nFF As Short
        sTotBuff = ""
        bGoodPartCode = False
        bInlens = False
        nFF = FreeFile()
        ' The caller's argument is overwritten with the application directory, because it is
        ' passed ByRef.
        szAppPath = My.Application.Info.DirectoryPath
        If Right(szAppPath, 1) <> "\" Then szAppPath = szAppPath & "\"
        szName = szAppPath & "CCD5sp.txt"
        '''''    input file for customized lens data for adjustments to:
        '''''           measured back focal lengths
        '''''           custom OM lens focal lengths and magnifications
        If Dir$(szName) = "" Then
            'no
            Exit Sub
        End If
        FileOpen(nFF, szName, OpenMode.Input)
        ' Finally closes the file even when a malformed line throws; the exception still
        ' propagates to the caller.
        Try
        'load in the lines of data
        Do While Not EOF(nFF)
            szLineIn = LineInput(nFF)
            szLineIn = szLineIn.Trim
            ' Only the comment check uses the lower-cased copy; the original text is passed on, so
            ' values such as part codes keep their case.
            szLineComp = szLineIn.ToLower
            If szLineIn <> "" Then
                ' Any line that contains "<comment>" anywhere is skipped whole.
                If InStr(szLineComp, FILE_ITEM_COMMENT) = 0 Then
                    'else not a comment just copy
                    'write out the regular text
                    sTotBuff = sTotBuff & szLineIn & vbCrLf

                    'write out the special text
                    ProcessSpecialData(szLineIn, bGoodPartCode, bInlens, nID, tLensSpecial)
                End If
            End If
        Loop
        Finally
        FileClose(nFF)
        End Try

    End Sub

    Private Sub ProcessSpecialData(ByVal szLine As String, ByRef bGoodPartCode As Boolean, ByRef bInlens As Boolean, ByRef nLensID As Integer, ByRef tLensSpecial As LensDataSpecial)
        Dim szaWork As String()
        Dim szItem As String
        Dim szVal As String
        Dim szaWork2 As String()
        Dim szCode As String
        Dim tLens As LensData
        Dim szErr As String

        'look for <xxxx> '
        'extract value
        'set flags

        szaWork = szLine.Split(CChar(">"))
        ' For "<v_efl> 2, 50.0, 0.5 </v_efl>", splitting on '>' gives "<v_efl", so the item is
        ' "v_efl", and the second piece, cut at '<', gives the value "2, 50.0, 0.5". A line
        ' without '>' has no second piece and throws here.
        szItem = szaWork(0).Replace("<", "").Trim.ToLower
        szaWork2 = szaWork(1).Split(CChar("<"))
        szVal = szaWork2(0).Trim

        Select Case szItem

            Case FILE_ITEM_LENS_START

                'set up the tLensSpecial for that line item
                bInlens = True

                szCode = szVal
                ' The lens looked up by part code supplies both its sequence number, used later as
                ' the store key, and its current special data, used as the starting point for the
                ' block's edits.
                If IsLensWithPartCode(szCode) Then

                    nLensID = LensGetSeqNos(szCode)
                    tLens = LensGetByCode(szCode)
                    tLensSpecial = tLens.tSpecial
                    bGoodPartCode = True

                Else
                    'popup
                    szErr = "Part Code error in CCD5sp.txt" & vbCrLf & szCode & " has no matching lens!"
                    MsgBox(szErr, MsgBoxStyle.Information)
                    ' With the flag false, the block's edits are not stored at the end tag.
                    bGoodPartCode = False
                End If

            Case FILE_ITEM_NAME
                'name of lens (a redundant check)
            Case FILE_ITEM_CUSTOM_CAA
                If bInlens Then
                    ' Only "true" in any case sets the flag; any other value leaves it as it was.
                    If szVal.Trim.ToUpper = "TRUE" Then
                        tLensSpecial.bCustomCAA = True
                    End If
                End If

            Case FILE_ITEM_VAR_EFL

                ' Variable lines are applied to the working copy whether or not a lens block is
                ' open; only custom_caa checks bInlens.
                ProcessDataVarType(OMVarTypes.enOMVT_EFL, szVal, tLensSpecial)

            Case FILE_ITEM_VAR_HHD

                ProcessDataVarType(OMVarTypes.enOMVT_HHd, szVal, tLensSpecial)

            Case FILE_ITEM_VAR_HDFLANGE
                ProcessDataVarType(OMVarTypes.enOMVT_HdFlange, szVal, tLensSpecial)

            Case FILE_ITEM_VAR_LEN
                ProcessDataVarType(OMVarTypes.enOMVT_LEN, szVal, tLensSpecial)

            Case FILE_ITEM_LENS_END
                ' The lens is updated only here, so a block without an end line is never stored.
                If bGoodPartCode Then   ' and we're done
                    LensSetSpecial(nLensID, tLensSpecial)
                End If
                ' Reset even for a bad part code, so the next lens line starts a fresh block.
                bInlens = False
        End Select

    End Sub
    Private Sub ProcessDataVarType(ByVal nVarType As Integer, ByVal szVal As String, ByRef tLensSpecial As LensDataSpecial)
        Dim szaWork As String()
        Dim j As Integer
        Dim i As Integer
        Dim nType As Integer

        szaWork = szVal.Split(CChar(","))
        ' The first comma field gives the count of coefficients and so the polynomial degree plus
        ' one; it must be numeric, or CInt throws.
        nType = CInt(szaWork(0).Trim)

        Select Case nType
            ' A type of 0 or 1 marks the variable unused, so its getter returns the stored
            ' default. bHasOMCustomVars is left as it was.
            Case 0, 1
                tLensSpecial.bOMVarTypeUsed(nVarType) = False
                tLensSpecial.nOMVarTypePoly(nVarType) = OMVarTypePoly.enOMVTP_Const
            Case Else
                tLensSpecial.bOMVarTypeUsed(nVarType) = True
                'polynomial coefficients
                Select Case nType
                    Case 2
                        tLensSpecial.nOMVarTypePoly(nVarType) = OMVarTypePoly.enOMVTP_Linear
                    Case 3
                        tLensSpecial.nOMVarTypePoly(nVarType) = OMVarTypePoly.enOMVTP_Quadratic
                    Case 4
                        tLensSpecial.nOMVarTypePoly(nVarType) = OMVarTypePoly.enOMVTP_Cubic
                End Select
                ' Field j becomes coefficient j - 1. For "2, 50.0, 0.5" this gives coefficient 0 =
                ' 50 and coefficient 1 = 0.5. Fewer fields than the type needs throws an index
                ' error.
                For j = 1 To nType
                    i = j - 1
                    tLensSpecial.dOMVarTypeCoeffs(nVarType, i) = Val(szaWork(j))
                Next
                ' Set whenever any variable is used, so the H flag reflects the lens as a whole.
                tLensSpecial.bOMVarTypeUsed(OMVarTypes.enOMVT_H) = True 'note: H global used H for all
                ' Once set, the getters look at the per-variable flags instead of returning
                ' defaults straight away.
                tLensSpecial.bHasOMCustomVars = True
        End Select

    End Sub

End Module
