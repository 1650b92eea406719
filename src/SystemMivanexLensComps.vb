' Builds the pick-list component arrays for Mivanex objectives and camera tubes from the lens
' table, and offers a diagnostic that compares two such arrays. SetupMivaNexLensCompsNew walks
' lenses 1 to LensNos(), keeps the Mivanex ones, and passes each lens's objective and camera-tube
' part codes to two helpers. The helpers parse type and magnification from the lens title and
' append entries through SetupMivanexLensCompOne. Two collections keep state across the loop so
' that a part code shared by several lenses gives only one entry. The arrays are passed ByRef so
' that their growth by ReDim reaches the caller.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports stdole
Imports Microsoft.VisualBasic.Compatibility


Module SystemMivanexLensComps

    'this procedure sets up all the temporary lens data (for lens components in pull-down lists in optyem graphic screens)
    Public Sub SetupMivaNexLensCompsNew _
        (ByRef tLensObjStandard() As TempLensDataMivanexComp, _
         ByRef tLensObjMicroscope() As TempLensDataMivanexComp, _
         ByRef tLensCamTube() As TempLensDataMivanexComp, _
         ByRef tLensCamTubeMini() As TempLensDataMivanexComp)

        ' Keyed by objective part code, so a code seen on an earlier lens is skipped by the
        ' helper.
        Dim colLensObj As Collection = New Collection
        Dim colLensCamTube As Collection = New Collection
        Dim i As Integer
        Dim nLensNos As Integer

        ' Lens indices here are 1-based, so the loop runs 1 to the count.
        nLensNos = LensNos()
        For i = 1 To nLensNos
            Dim tLens As LensData
            tLens = LensGet(i)
            ' Only Mivanex (family 5) lenses feed these pick lists.
            If tLens.n_LensFamily = ValteLixConsts.CyneTiaLensType.enLT_Mivanex Then
                ' The part number field must hold at least two codes separated by "/": index 0 is
                ' the objective and index 1 is the camera tube.
                Dim szPNs() As String = tLens.szPartNos.Split("/")
                Dim szTitles() As String = tLens.szName.Split(":")
                ' The name must contain a ":" because only the text after it is used as the
                ' component title, for example "Lens: 5xLL 1xCT" gives "5xLL 1xCT".
                Dim szTitle As String = szTitles(1).Trim
                'now setup objectives and cam tube
                Dim tAfocal As LensDataAfocal = tLens.tAfocal
                SetupMivanexLensComps_Obj _
                    (szPNs(0), szTitle, tAfocal, _
                     colLensObj, tLensObjStandard, tLensObjMicroscope)
                SetupMivanexLensComps_CamTube _
                    (szPNs(1), szTitle, tAfocal, _
                     colLensCamTube, tLensCamTube, tLensCamTubeMini)
            End If
        Next

    End Sub

    Public Sub CompareLensCompArrays _
        (tLCOld() As TempLensDataMivanexComp, _
         tLCNew() As TempLensDataMivanexComp)

        Dim i As Integer
        Dim nUsed As Integer = UBound(tLCOld) - 1
        Dim szOut As String = ""

        ' Entries are read pairwise by index, so the new array must be at least as long as the old
        ' one.
        For i = 0 To nUsed

            'display the old comp caption
            szOut &= tLCOld(i).szCaptionLO & Chr(9) & _
                        tLCNew(i).szCaptionLO & Chr(13) & Chr(10)
            'display the old comp EFL and cam tube focal length
            szOut &= "  " & tLCOld(i).sEFL & Chr(9) & _
                        tLCNew(i).sEFL
            'check
            If CompareLensCompItem(tLCOld(i), tLCNew(i)) Then
                szOut &= Chr(9) & " ok" & Chr(13) & Chr(10)
            Else
                szOut &= Chr(9) & " BADMATCH :-(" & Chr(13) & Chr(10) & Chr(13) & Chr(10)
            End If

        Next i

        ' The report is one line of captions and one of EFLs for each entry, with ok or BADMATCH
        ' appended to the EFL line.
        MsgBox(szOut)

    End Sub

    Public Function CompareLensCompItem _
        (tLCOld As TempLensDataMivanexComp, _
         tLCNew As TempLensDataMivanexComp _
         ) As Boolean

        Dim bMatch As Boolean = True

        If tLCOld.szCaptionLO <> tLCNew.szCaptionLO Then bMatch = False
        If tLCOld.szPartNos <> tLCNew.szPartNos Then bMatch = False
        ' EFL only needs to agree within 1 percent of the new value: with a new EFL of 100, old
        ' values from 99 to 101 pass.
        If tLCOld.sEFL < tLCNew.sEFL * 0.99F Or _
            tLCOld.sEFL > tLCNew.sEFL * 1.01F Then bMatch = False
        If tLCOld.sMagMivanexLO <> tLCNew.sMagMivanexLO Then bMatch = False
        If tLCOld.sWD <> tLCNew.sWD Then bMatch = False

        If bMatch = False Then tLCNew.sNA = 0

        Return bMatch

    End Function

    Private Sub SetupMivanexLensComps_Obj _
        (szSysPartCodeObj As String, szCompTitles As String, _
         tLensAfocal As LensDataAfocal, _
         ByRef colLensObj As Collection, _
         ByRef tLensObjStandard() As TempLensDataMivanexComp, _
         ByRef tLensObjMicroscope() As TempLensDataMivanexComp)

        Dim szTS As String = ""
        Dim szMag As String = ""
        Dim sMag As Single = 0
        Dim szCaption As String = ""

        ' The code is still added to the collection when its type is not recognised, so repeats of
        ' it are skipped too.
        If colLensObj.Contains(szSysPartCodeObj) Then Exit Sub 'already exists

        ' The objective is the first space-separated word of the title, such as "5xLL", and it
        ' must contain an "x", otherwise szT2(1) does not exist.
        Dim szT1() As String = szCompTitles.Split(" ")
        szTS = szT1(0)
        Dim szT2() As String = szTS.Split("x")
        szMag = szT2(0)
        ' Val reads the leading number, so "0.5" from "0.5xHIRES" gives 0.5.
        sMag = CSng(Val(szMag))
        Dim szTT As String = UCase(szT2(1))

        ' LL entries go to the standard list, while MPAPO and HIRES both go to the microscope
        ' list; any other suffix adds nothing.
        Select Case szTT
            Case "LL"
                szCaption = szMag & "x Lower Lens"
                SetupMivanexLensCompOne(tLensObjStandard, szSysPartCodeObj, _
                    sMag, tLensAfocal.sFWD, tLensAfocal.sEFL_obj, szCaption)
            Case "MPAPO"
                szCaption = szMag & "x M Plan Apo"
                SetupMivanexLensCompOne(tLensObjMicroscope, szSysPartCodeObj, _
                    sMag, tLensAfocal.sFWD, tLensAfocal.sEFL_obj, szCaption)
            Case "HIRES"
                szCaption = szMag & "x HiRes"
                SetupMivanexLensCompOne(tLensObjMicroscope, szSysPartCodeObj, _
                    sMag, tLensAfocal.sFWD, tLensAfocal.sEFL_obj, szCaption)
            Case Else

        End Select

        colLensObj.Add(szSysPartCodeObj, szSysPartCodeObj)

    End Sub

    Private Sub SetupMivanexLensComps_CamTube _
        (szSysPartCodeCamTube As String, szCompTitles As String, _
         tLensAfocal As LensDataAfocal, _
         ByRef colLensCamTube As Collection, _
         ByRef tLensCamTubeTT() As TempLensDataMivanexComp, _
         ByRef tLensCamTubeMiniTT() As TempLensDataMivanexComp)

        Dim szTS As String = ""
        Dim szMag As String = ""
        Dim sMag As Single = 0
        Dim szCaption As String = ""

        If colLensCamTube.Contains(szSysPartCodeCamTube) Then Exit Sub 'already exists

        Dim szT1() As String = szCompTitles.Split(" ")
        ' The camera tube is the second word of the title, such as "1xCT", so the title needs at
        ' least two words.
        szTS = szT1(1)
        Dim szT2() As String = szTS.Split("x")
        szMag = szT2(0)
        sMag = CSng(Val(szMag))
        Dim szTT As String = UCase(szT2(1))

        ' CTM goes to the mini list and CT to the regular list; working distance is passed as 0
        ' because a tube has none.
        Select Case szTT
            Case "CTM"
                szCaption = szMag & "x MiniCT"
                SetupMivanexLensCompOne(tLensCamTubeMiniTT, szSysPartCodeCamTube, _
                    sMag, 0, tLensAfocal.sEFL_tube, szCaption)
            Case "CT"
                szCaption = szMag & "x CamTube"
                SetupMivanexLensCompOne(tLensCamTubeTT, szSysPartCodeCamTube, _
                    sMag, 0, tLensAfocal.sEFL_tube, szCaption)
            Case Else

        End Select

        colLensCamTube.Add(szSysPartCodeCamTube, szSysPartCodeCamTube)

    End Sub


    Private Sub SetupMivanexLensCompOne _
        (ByRef tComp() As TempLensDataMivanexComp, _
         ByVal szPartNos As String, ByVal sMag As Single, ByVal sWD As Single, _
         ByVal sEFL As Single, ByVal szCaption As String)

        'finds a blank entry, or allocates more space

        Dim i As Integer = 0

        ' An unallocated array becomes a single element at index 0.
        If tComp Is Nothing Then
            i = 0
            ReDim tComp(i)
        Else
            ' An existing array grows by one, and Preserve keeps earlier entries, so each call
            ' appends at the end.
            i = UBound(tComp)
            i += 1
            ReDim Preserve tComp(i)
        End If

        With tComp(i)
            .szPartNos = szPartNos
            .sMagMivanexLO = sMag
            .sWD = sWD
            .sEFL = sEFL
            .szCaptionLO = szCaption
        End With

    End Sub

End Module
