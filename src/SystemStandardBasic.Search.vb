' Builds the lookup data behind a lens and sensor chooser. It filters the lens catalogue into a
' 1-based standard-lens array with per-lens magnification ranges, bins those lenses under fixed
' EFL markers, keeps an EFL-sorted collection of lenses that suit the current key parameters, and
' lists camera and standard sensors. GetLensesSTDSuitable builds the standard list only while
' mnLensesSTD is zero, and recomputes magnification info only when the scale factor changes;
' BLS_SuitableLensDescSimple then reads the sorted collection. SensorBoxesDefine must run before
' SensorInBox places sensors into logarithmic boxes and before the hit-check chain tests boxes,
' then sensors, markers and outlines.
Option Strict Off
Option Explicit On
Imports Microsoft.VisualBasic.Compatibility
Imports System.Drawing
Partial Module SystemStandardBasic

#Region "declarations - sensors"

#End Region

#Region "declarations - lens plot data"

#End Region

#Region "declarations - sensor plot data"

#End Region

#Region "Private routines - suitable lenses"

	''' <summary>
	''' Builds a line-per-lens text listing. It reads the first nLens entries of mcolSuitableLenses,
	''' so that collection must hold at least as many items as BLS_SuitableLensNos reports. szTitle
	''' is assigned only when at least one lens exists; with none it keeps its incoming value.
	''' </summary>
	Private Function BLS_SuitableLensDescSimple(ByVal nLinesMax As Integer, ByVal sEFL_KPMin As Single, ByVal sEFL_KPMax As Single, ByRef szTitle As String) As String
		Dim nPtrLensSTD As Integer
		Dim nPtrLens As Integer
		Dim tLens As Lenses.LensData
		Dim i As Integer
		Dim lPtrLens As Short
		Dim nLens As Short
		Dim bLensNosLinit As Boolean

		nLens = BLS_SuitableLensNos() 'this produces the SORTED array of suitable lenses (incl all stds!)

		bLensNosLinit = False

		Dim sKeyParamVal As Single = BLS_KeyParamValMagAbs

		' Range header, e.g. min 9.6 and max 14.4 give "EFL 10-14mm"; the unit suffix rides on the
		' max format only.
		Dim sLine As String = "EFL " & Format(sEFL_KPMin, "0") & "-" & Format(sEFL_KPMax, "0mm")
		Dim sOut As String
		If nLens = 0 Then
			sOut = sLine & ": no lenses" & vbCrLf
		Else
			If nLens = 1 Then
				sOut = sLine & ": one lens" & vbCrLf
			Else
				sOut = sLine & ": " & CStr(nLens) & " lenses" & vbCrLf
			End If
			szTitle = sOut

			' Two lines are reserved for the header and the trailing marker. For example,
			' nLinesMax 10 with 12 lenses shows 8 names and then "... more lenses ...". If
			' nLinesMax is below 3, the count drops to zero or less and no names are listed.
			If nLens + 2 > nLinesMax Then
				nLens = nLinesMax - 2 'TWO BLANK SPACES IN THE sOUT FOR ANY 'line first and last
				bLensNosLinit = True
			End If

			For i = 1 To nLens
				' Double indirection: the collection holds an index into mtLensesSTD, whose
				' lPtrLens is the catalogue index passed to Lenses.LensGet. CShort limits that
				' index to the Short range.
				nPtrLensSTD = CInt(mcolSuitableLenses.Item(i))
				nPtrLens = CInt(mtLensesSTD(nPtrLensSTD).lPtrLens)
				lPtrLens = CShort(nPtrLens)
				tLens = Lenses.LensGet(lPtrLens)
				nPtrLens = lPtrLens
				With tLens
					sOut = sOut & .szName

					' Names are separated by CrLf with nothing after the last one, unless the
					' truncation marker is appended.
					If i <> nLens Then
						sOut = sOut & vbCrLf
					Else
						If bLensNosLinit Then
							sOut = sOut & vbCrLf & "... more lenses ..."
						End If
					End If
				End With
			Next i
		End If

		Return sOut

	End Function

	''' <summary>
	''' Fills mtLensesSTD from the catalogue with lenses of family 0, 1 or 3, 1-based with slot 0
	''' unused. mnLensesSTD is incremented from its value on entry while the array is reset, so the
	''' routine relies on that count being zero, which is the only case in which
	''' GetLensesSTDSuitable calls it.
	''' </summary>
	Private Sub GetLensesSTD()

		Dim i As Short
		Dim tLens As Lenses.LensData
		Dim nPtrLens As Integer
		Dim lPtrLens As Short 'clng
		Dim nLens As Short

		Dim nPtrLensSTD As Integer
		Dim sTokens As String
		Dim nCount As Integer
		Dim nTokenCount As Integer

		nLens = Lenses.LensNos()

		'need to add the markers first so that the  array of markers is there to get linked to the lense sin the collection
		'that is made
		GetLensesSTD_MakeMarkers()

		ReDim mtLensesSTD(0)

		For i = 1 To nLens
			tLens = Lenses.LensGet(i)
			With tLens
				Select Case .n_LensFamily


					Case 0, 1, 3

						mnLensesSTD = mnLensesSTD + 1

						ReDim Preserve mtLensesSTD(mnLensesSTD)

						nPtrLensSTD = mnLensesSTD

						mtLensesSTD(nPtrLensSTD).initialise()

						mtLensesSTD(nPtrLensSTD).lPtrLens = i
						mtLensesSTD(nPtrLensSTD).szName = .szName

						With mtLensesSTD(nPtrLensSTD)
							' The default EFL stored here later decides which marker bin the lens
							' joins in GetLensesSTD_LinkMarkersToLenses.
							.sSEFLDefault = LensOM.getOMLensEFLDef(tLens)

							' The rounded EFL is taken from the last space-separated word of the
							' name after removing "azimuth" and "full metal". For example, "abc 35
							' azimuth" becomes "abc 35", which gives 35. If that word is not
							' numeric, CInt throws and the catalogue focal length is used instead.
							sTokens = .szName.Replace("azimuth", "").Trim
							sTokens = sTokens.Replace("full metal", "").Trim
							Dim arrTokens() As String = sTokens.Split(" "c)
							nCount = arrTokens.Length
							nTokenCount = nCount - 1
							Try
								.sEFLRounded = CInt(arrTokens(nTokenCount))
							Catch
								.sEFLRounded = CInt(tLens.s_FocalLen)
							End Try

						End With
				End Select
			End With

		Next i

		' Linking runs after every standard lens exists and needs the marker array that was built
		' before the loop.
		GetLensesSTD_LinkMarkersToLenses()

	End Sub


	'---------------------------------------------------------------------------------------
	' Procedure : GetLensesSTDMagInfoFixed
	' DateTime  : 11/09/2007
	' Purpose   : places on the LensBLS item the info on the magnification range in both full and lo res screen
	'---------------------------------------------------------------------------------------
	Private Sub GetLensesSTDMagInfoFixed(ByVal sLensesMagRangeSF As Single)

		'only calculate the mag info once...

		'----------------------------------------------------------
		'for each lens
		'work out the mags with the appropriate sizes for discrete sensor sizes
		'----------------------------------------------------------

		Dim i As Integer
		Dim nPtrLens As Integer
		Dim lPtrLens As Short 'clng
		Dim tLens As Lenses.LensData

		Dim nLensesSTD_Active As Integer
		Dim nLensesSTD_Loop As Integer


		' For each standard lens, fetches its catalogue record and fills that lens's tMagInfo
		' array in place through the ByRef argument of GetLensesSTDMagInfoFixedOne.
		nLensesSTD_Active = mnLensesSTD

		For nLensesSTD_Loop = 1 To nLensesSTD_Active

			nPtrLens = CInt(mtLensesSTD(nLensesSTD_Loop).lPtrLens)
			lPtrLens = CShort(nPtrLens)

			tLens = Lenses.LensGet(lPtrLens)

			nPtrLens = lPtrLens
			GetLensesSTDMagInfoFixedOne(nLensesSTD_Loop, tLens, sLensesMagRangeSF, mtLensesSTD(nLensesSTD_Loop).tMagInfo)

		Next nLensesSTD_Loop

	End Sub

	''' <summary>
	''' Fills magnification ranges 0 and 1 for every lens, and ranges 2 and 3 only for reversible
	''' lenses. Range 0 is the raw catalogue min/max. Range 1 is widened by the scale factor. Range
	''' 2 is reversed with factor 1. Range 3 is reversed and scaled. The loops assume the enum
	''' values run consecutively in that order, and tMagInfo must be sized to at least the highest
	''' range used.
	''' </summary>
	Private Sub GetLensesSTDMagInfoFixedOne(ByVal nLensSTD As Integer, ByVal tLens As Lenses.LensData, ByVal sLensesMagRangeSF As Single, ByRef tMagInfo() As LensBLSMagItem)
		Dim bTL1 As Boolean
		Dim nLensMagRange As LensMagRange
		Dim nLensMagRangeMax As LensMagRange

		bTL1 = ValteLixConsts.IsLensReversible(tLens)

		nLensMagRangeMax = LensMagRange.enLMV_1IN_RANGE_EXTENDED
		If bTL1 Then nLensMagRangeMax = LensMagRange.enLMV_3IN_RANGE_REV_EXTENDED
		For nLensMagRange = LensMagRange.enLMV_0IN_RANGE To nLensMagRangeMax
			tMagInfo(nLensMagRange).initialise()
		Next nLensMagRange

		tMagInfo(LensMagRange.enLMV_0IN_RANGE).sMin_NNN = tLens.sMagMin
		tMagInfo(LensMagRange.enLMV_0IN_RANGE).sMax_NNN = tLens.sMagMax

		Dim i As Integer

		i = LensMagRange.enLMV_1IN_RANGE_EXTENDED

		ValteLixConsts.MagMaxMinModifiedStandard(sLensesMagRangeSF, tLens.sMagMin, tLens.sMagMax, False,
												 tMagInfo(i).sMin_NNN, tMagInfo(i).sMax_NNN)
		If bTL1 Then
			i = LensMagRange.enLMV_2IN_RANGE_REV
			ValteLixConsts.MagMaxMinModifiedStandard(1, tLens.sMagMin, tLens.sMagMax, True,
												 tMagInfo(i).sMin_NNN, tMagInfo(i).sMax_NNN)
			i = LensMagRange.enLMV_3IN_RANGE_REV_EXTENDED
			ValteLixConsts.MagMaxMinModifiedStandard(sLensesMagRangeSF, tLens.sMagMin, tLens.sMagMax, True,
												 tMagInfo(i).sMin_NNN, tMagInfo(i).sMax_NNN)
		End If

		For nLensMagRange = LensMagRange.enLMV_0IN_RANGE To nLensMagRangeMax
			With tMagInfo(nLensMagRange)
				' Log10(0) would be negative infinity, so a zero bound stores -10 as a floor. Abs
				' lets a negative magnification still take a log, e.g. 0.5 or -0.5 both give about
				' -0.301.
				If .sMin_NNN = 0 Then .sLog10Minzz = -10 Else .sLog10Minzz = CSng((System.Math.Log10(System.Math.Abs(.sMin_NNN))))
				If .sMax_NNN = 0 Then .sLog10Max = -10 Else .sLog10Max = CSng((System.Math.Log10(System.Math.Abs(.sMax_NNN))))
			End With
		Next nLensMagRange

	End Sub

	''' <summary>
	''' Resets and rebuilds 17 ascending EFL markers (approx value, low bound, high bound, label).
	''' Lenses are matched with low exclusive and high inclusive, so a default EFL in a gap, such as
	''' 13 (between 12.1 and 15.9), matches no marker.
	''' </summary>
	Private Sub GetLensesSTD_MakeMarkers()

		mnLensMarkers = 0

		GetLensesSTD_MakeMarker(3, 2.9, 3.5, "3")
		GetLensesSTD_MakeMarker(12, 11.9, 12.1, "12")
		GetLensesSTD_MakeMarker(16, 15.9, 16.1, "16")
		GetLensesSTD_MakeMarker(25, 24.9, 25.3, "25")
		GetLensesSTD_MakeMarker(28, 27.5, 28.5, "28")
		GetLensesSTD_MakeMarker(35, 34.9, 36.5, "35")
		GetLensesSTD_MakeMarker(40, 39.5, 40.5, "40")
		GetLensesSTD_MakeMarker(50, 48, 52, "50")
		GetLensesSTD_MakeMarker(60, 57, 63, "60")
		GetLensesSTD_MakeMarker(75, 73, 77, "75")
		GetLensesSTD_MakeMarker(80, 79, 84, "80")
		GetLensesSTD_MakeMarker(90, 89, 91, "90")
		GetLensesSTD_MakeMarker(100, 99, 101, "100")
		GetLensesSTD_MakeMarker(105, 103, 114, "105")
		GetLensesSTD_MakeMarker(120, 119, 121, "120")
		GetLensesSTD_MakeMarker(135, 133, 137, "135")
		GetLensesSTD_MakeMarker(150, 148, 152, "150")

	End Sub

	''' <summary>
	''' Appends one marker to the 1-based mtLensMarkers. On the first marker the array is re-created
	''' without Preserve, which discards markers from any earlier build.
	''' </summary>
	Private Sub GetLensesSTD_MakeMarker(ByVal sYApproxVal As Single, ByVal sYLowVal As Single, ByVal sYHiVal As Single, ByVal szDescApproxVal As String)
		Dim tMarker As LensPixMarker

		tMarker = New LensPixMarker()

		tMarker.initialise(sYLowVal, sYHiVal, sYApproxVal, szDescApproxVal)

		mnLensMarkers = mnLensMarkers + 1
		If mnLensMarkers = 1 Then
			ReDim mtLensMarkers(mnLensMarkers)
		Else
			ReDim Preserve mtLensMarkers(mnLensMarkers)
		End If
		mtLensMarkers(mnLensMarkers) = tMarker

	End Sub

	''' <summary>
	''' Puts each standard lens, in array order, into the first marker whose range (low, high]
	''' contains its default EFL. For example, 50 falls in 48 &lt; 50 &lt;= 52, the "50" marker.
	''' Within a marker, lenses are kept sorted by default EFL.
	''' </summary>
	Private Sub GetLensesSTD_LinkMarkersToLenses()

		Dim nLensesSTD_Loop As Integer
		Dim nLensesSTD_Active As Integer
		Dim nMarkers_Active As Integer
		Dim nMarker As Integer
		Dim nMarker_End As Integer

		Dim nPos As Integer

		Dim sEFLRounded As Single
		Dim sEFLUsed As Single

		nLensesSTD_Active = mnLensesSTD
		nMarker_End = mnLensMarkers

		'loop for each lens (stdmustbe) in the order they were listed on OM
		For nLensesSTD_Loop = 1 To nLensesSTD_Active

			'what bin is this lens going into ?
			sEFLRounded = mtLensesSTD(nLensesSTD_Loop).sEFLRounded
			sEFLUsed = mtLensesSTD(nLensesSTD_Loop).sSEFLDefault
			For nMarker = 1 To nMarker_End
				' Only sSEFLDefault decides the bin; the rounded EFL read above plays no part in
				' the comparison.
				If sEFLUsed > mtLensMarkers(nMarker).sYEFL_Low And sEFLUsed <= mtLensMarkers(nMarker).sYEFL_Hi Then

					LensToBoxAddOrdered(mtLensMarkers(nMarker), nLensesSTD_Loop)

					nPos = nPos + 1

					Exit For

				ElseIf nMarker = nMarker_End Then
					' The message box appears only when even the last marker fails to match,
					' because the match test is checked first on every pass.
					MsgBox("NO Marker: " & nLensesSTD_Loop & vbTab & sEFLUsed)

				End If
			Next nMarker
		Next nLensesSTD_Loop
	End Sub

	''' <summary>
	''' Insertion-sorts a standard-lens index into the marker's collection by ascending default EFL.
	''' The test is strict, so a lens with an equal EFL goes after those already present and keeps
	''' arrival order. The collection is a shared reference object, so adding through the local
	''' variable updates the marker, and setting it to Nothing only drops that local reference.
	''' </summary>
	Private Sub LensToBoxAddOrdered(ByVal tLensBox As LensPixMarker, ByVal nLensSTD As Integer)

		Dim nCount As Integer
		Dim nCountLens As Integer
		Dim sEFLNew As Single
		Dim sEFLOld As Single
		Dim col As Collection

		sEFLNew = 0
		sEFLOld = 0

		col = tLensBox.colLensesAtMarkerOrdered
		If col.Count = 0 Then
			col.Add(nLensSTD)
			GoTo exit_UpdateSortedBoxArrays
		End If

		sEFLNew = mtLensesSTD(nLensSTD).sSEFLDefault

		For nCount = 1 To col.Count
			nCountLens = CInt(col.Item(nCount))
			sEFLOld = mtLensesSTD(nCountLens).sSEFLDefault
			If sEFLNew < sEFLOld Then
				col.Add(nLensSTD, , nCount)
				GoTo exit_UpdateSortedBoxArrays
			End If
		Next nCount

		col.Add(nLensSTD, , , col.Count)

exit_UpdateSortedBoxArrays:
		col = Nothing

	End Sub

#End Region

#Region "Private routines - use of Lenses"
	''' <summary>
	''' Rebuilds mcolSuitableLenses as standard-lens indices sorted by EFL at the current
	''' magnification. Each lens's sSEFLDefault is overwritten with that EFL before it is tested, so
	''' every comparison in the insertion sort uses values from this same call.
	''' </summary>
	Private Sub GetLensesSTDSuitable()


		Dim nPtrLens As Integer
		Dim tLens As Lenses.LensData
		Dim nLensesSTD_Loop As Integer
		Dim nLensesSTDPtrs As Integer
		Dim nLensesNew As Integer
		Dim sEFLMinNew As Single
		Dim sEFLMaxNew As Single 'KP'
		Dim sEFLMinOld As Single
		Dim sEFLMaxOld As Single 'KP'
		Dim sCurrentMinOffFocusEFL As Single
		Dim sFWDMin As Single
		Dim sFWD As Single
		Dim i As Integer
		Dim sEFLNew As Single
		Dim sEFLOld As Single
		Dim bInserted As Boolean
		Dim nLensInListPtr As Integer
		Dim nLensSTD As Integer
		Dim lPtrLens As Short

		If mnLensesSTD = 0 Then
			GetLensesSTD()
		End If

		If msLensesMagRangeSF <> Requirements.ReqsGetResOptMagScale Then
			msLensesMagRangeSF = Requirements.ReqsGetResOptMagScale
			GetLensesSTDMagInfoFixed(msLensesMagRangeSF)
		End If

		nLensesSTDPtrs = mnLensesSTD
		sCurrentMinOffFocusEFL = 0

		' The EFL key parameter, though held in a variable named for FWD, is the centre of the EFL
		' window computed below. The FWD parameter is passed separately to the suitability test.
		sFWDMin = BLS_KeyParamValDistEFL
		Dim sMagAbs As Single = BLS_KeyParamValMagAbs
		sFWD = BLS_KeyParamValDistFWD

		GetLensesEFLRange(sFWDMin, sEFLMinNew, sEFLMaxNew)

		' The list is rebuilt from empty on each call.
		mcolSuitableLenses.Clear()

		Dim sDebug As String = "GetSuitableLenses" & vbCrLf
		For nLensesNew = 1 To nLensesSTDPtrs

			nLensSTD = nLensesNew
			nPtrLens = CInt(mtLensesSTD(nLensSTD).lPtrLens)
			lPtrLens = CShort(nPtrLens)

			tLens = Lenses.LensGet(lPtrLens)

			nPtrLens = lPtrLens
			sEFLNew = LensOM.getOMLensEFL(tLens, sMagAbs)
			mtLensesSTD(nLensSTD).sSEFLDefault = sEFLNew

			' A lens is kept only if it passes both the type test and the EFL/working-distance
			' test. The off-focus minimum passed here is always 0.
			If ValteLixConsts.IsSuitableLensType(tLens) And ValteLixConsts.IsSuitableLensEfl_FWD(tLens.bAfocal, sEFLNew, sCurrentMinOffFocusEFL, sEFLMinNew, sEFLMaxNew, sFWD, tLens.tAfocal.sFWD, tLens.tAfocal.sFWDMin, tLens.tAfocal.sFWDMax) Then

				nLensInListPtr = mcolSuitableLenses.Count

				If nLensInListPtr = 0 Then
					'this must be larger than the min so enter it with no key specified...smalll
					mcolSuitableLenses.Add(nLensSTD)

				Else
					bInserted = False

					' Inserts before the first listed lens with a larger EFL. For example, with
					' EFLs 25 and 50 listed, a new 35 goes to position 2, giving 25, 35, 50. An
					' equal EFL falls through and is appended.
					For i = 1 To nLensInListPtr

						nLensesSTD_Loop = CInt(mcolSuitableLenses.Item(i))

						sEFLOld = mtLensesSTD(nLensesSTD_Loop).sSEFLDefault

						If sEFLNew < sEFLOld Then
							mcolSuitableLenses.Add(nLensSTD, , i)
							bInserted = True
						End If

						If bInserted Then GoTo ENTRY_APPLIED
					Next i

ENTRY_APPLIED:
					If Not bInserted Then
						mcolSuitableLenses.Add(nLensSTD, , , mcolSuitableLenses.Count)
					End If
				End If 'If nLensInListPtr = 0
			End If
		Next nLensesNew
	End Sub

	''' <summary>
	''' Sets a symmetric fractional window around the key EFL. For example, EFL 50 with a delta of
	''' 0.2 gives a minimum of 40 and a maximum of 60.
	''' </summary>
	Private Sub GetLensesEFLRange(ByVal sEFL_KP As Single, ByRef sEFL_KPMin As Single, ByRef sEFL_KPMax As Single)
		Dim sDeltaScale As Single
		sDeltaScale = ValteLixConsts.GetResOptEFLVal()
		sEFL_KPMin = (1 - sDeltaScale) * sEFL_KP
		sEFL_KPMax = (1 + sDeltaScale) * sEFL_KP
	End Sub


	''' <summary>
	''' Refreshes the standard-sensor list, then rebuilds the 0-based mtSensorsCameras from every
	''' camera whose line-scan flag matches and whose adaptor matches the chosen adaptor type.
	''' mlSensorsCameras ends as the number kept and is 0 when nothing matches. Size slots 0 and 1
	''' are indexed by the PlotType values that SensorInBox reads.
	''' </summary>
	Public Sub GetSensors()

		Dim bLineScan As Boolean = BLS_KeyParamLineSensor
		Dim nObjSizeDim As ValteLixConsts.SpecObjSizeDim = BLS_KeyParamObjSizeDimType
		Dim nSensorMarking As Integer = -1

		GetSensorStandard(bLineScan, nObjSizeDim)

		Dim lCameras As Long
		Dim tCamera As Camera
		Dim lPtrCamera As Long
		Dim nPtrSensor As Integer
		Dim lPtrSensor As Long

		lCameras = CameraData.TotalCameras()
		lPtrCamera = 0
		lPtrSensor = -1

		' Erase clears sensors from any earlier call, so an empty result leaves no stale entries.
		Erase mtSensorsCameras

		If lCameras = 0 Then
			mlSensorsCameras = 0
		Else
			For lPtrCamera = 1 To lCameras
				tCamera = CameraData.GetCamera(CInt(lPtrCamera))
				If tCamera.IsLineScan = bLineScan Then
					' The CA type SENSOR_CHOICE_CA_TYPE_ALL accepts cameras with any adaptor.
					If BLS_SensorOptions_CAType = SENSOR_CHOICE_CA_TYPE_ALL Or BLS_SensorOptions_CAType = tCamera.CameraAdaptor Then
						lPtrSensor = lPtrSensor + 1
						ReDim Preserve mtSensorsCameras(lPtrSensor)
						nPtrSensor = CInt(lPtrSensor)
						mtSensorsCameras(nPtrSensor).initialise()
						mtSensorsCameras(nPtrSensor).lPtrCamera = lPtrCamera
						mtSensorsCameras(nPtrSensor).szName = tCamera.CameraName
						mtSensorsCameras(nPtrSensor).nCAItem = tCamera.CameraAdaptor

						'longDimSize
						mtSensorsCameras(nPtrSensor).sSizeFullSize(0) = Calcs.CnvHalfHeightToDispSize(CameraData.GetSensorSizeCamera(lPtrCamera, bLineScan, CShort(nObjSizeDim)))
						mtSensorsCameras(nPtrSensor).sSizeFullSize(1) = tCamera.PixelWidth * 1000 'm to mm
					End If

				End If
			Next lPtrCamera
			mlSensorsCameras = lPtrSensor + 1
		End If
	End Sub

	''' <summary>
	''' Rebuilds the 0-based standard-sensor array from markings 1 to 13. It keeps only those whose
	''' linear flag equals bLineScan and stores their name and the size from Requirements, and the
	''' count ends as the number kept.
	''' </summary>
	Private Sub GetSensorStandard(ByVal bLineScan As Boolean, ByVal nObjSizeTypeDim As ValteLixConsts.SpecObjSizeDim)
		Dim nPtrSensor As Integer
		Dim nLenth_Unused As Integer
		Dim nPtr As Integer
		Dim nSensorMarking As Integer
		Dim nSensorMarkingLast As Integer


		nSensorMarkingLast = 13
		nPtrSensor = -1

		Erase mtSensorsStandard_Unused

		'LOOP FOR BOTH 2D AND LINEAR
		For nSensorMarking = 1 To nSensorMarkingLast
			If ValteLixConsts.IsStandardSensorLinear(nSensorMarking) = bLineScan Then
				nPtrSensor = nPtrSensor + 1

				ReDim Preserve mtSensorsStandard_Unused(nPtrSensor)

				nPtr = nPtrSensor

				mtSensorsStandard_Unused(nPtr).initialise()
				mtSensorsStandard_Unused(nPtr).szName = ValteLixConsts.GetNameSpecImgSizeShort(nSensorMarking)

				mtSensorsStandard_Unused(nPtr).sSizeFullSize(0) = Requirements.GetSensorSizeStandard(CShort(nSensorMarking), bLineScan, CShort(nObjSizeTypeDim))

			End If
		Next nSensorMarking
		nLenth_Unused = nPtrSensor + 1
		mnSensorsStandard_Unused = nLenth_Unused
	End Sub


#End Region

#Region "Private routines"

	''' <summary>
	''' Splits the sensor-name axis, from its log minimum to its log maximum, into decades, and each
	''' decade into linearly spaced boxes. For example, logs -1 to 2 give 3 decades; with 9 boxes
	''' per decade that makes 27 boxes, and the first decade runs 0.1-0.2, 0.2-0.3, and so on up to
	''' 0.9-1.0. The axis must span at least one whole decade, because nTot is a divisor.
	''' </summary>
	Private Sub SensorBoxesDefine(ByVal nPlot As PlotType, ByVal sizeOfStringUnits As System.Drawing.SizeF)
		Dim sYLogMin As Single
		Dim sYLogMax As Single
		Dim nBoxesPerDecade As Integer
		Dim sBoxesZYHeight As Integer
		Dim nTot As Integer
		Dim i As Integer
		Dim j As Integer
		Dim nPtrBox As Integer
		Dim nTopBox As Integer
		Dim nBottomBox As Integer
		Dim sYMinLogForBox As Single
		Dim sYMaxLogForBox As Single
		Dim sYSpread As Single
		Dim sizeOfStringUnitsAsInt As Integer
		Dim sTest As String


		sizeOfStringUnitsAsInt = sizeOfStringUnits.Height - 1

		sYLogMin = mtPlotData(nPlot).tPlotDataAxis(AxisTypeLocation.RIGHT_SENSORNAMES).sYLogMinValFull
		sYLogMax = mtPlotData(nPlot).tPlotDataAxis(AxisTypeLocation.RIGHT_SENSORNAMES).sYLogMaxValFull

		nTot = sYLogMax - sYLogMin

		nBottomBox = cnvY(nPlot, AxisTypeLocation.RIGHT_SENSORNAMES, sYLogMin)
		nTopBox = cnvY(nPlot, AxisTypeLocation.RIGHT_SENSORNAMES, sYLogMax)

		sBoxesZYHeight = CInt(System.Math.Abs(nBottomBox - nTopBox) / nTot)

		Dim sBoxesPerZ As Single

		' Pixel height per decade divided by text height. Only when more than 20 text lines fit in
		' a decade are 9 boxes used; otherwise 5 are used.
		sBoxesPerZ = sBoxesZYHeight / sizeOfStringUnitsAsInt

		mnSensorBoxesPerDecade(nPlot) = 9
		Select Case sBoxesPerZ
			Case Is > 20

			Case Else
				mnSensorBoxesPerDecade(nPlot) = 5
		End Select

		nPtrBox = 0

		sTest = ""

		With mtSensorBoxes(nPlot)
			.sLog10YMinForPlot = sYLogMin
			.nBoxes = mnSensorBoxesPerDecade(nPlot) * nTot
			' The array is sized with an upper bound of nBoxes, giving one slot more than is
			' filled.
			ReDim .tSensorBoxes(.nBoxes)

			For i = 0 To nTot - 1
				sYMinLogForBox = CSng(System.Math.Pow(10, (sYLogMin + i)))
				sYMaxLogForBox = CSng(System.Math.Pow(10, (sYLogMin + i + 1)))
				sYSpread = (sYMaxLogForBox - sYMinLogForBox) / mnSensorBoxesPerDecade(nPlot)
				For j = 0 To mnSensorBoxesPerDecade(nPlot) - 1
					.tSensorBoxes(nPtrBox).Initialise()
					.tSensorBoxes(nPtrBox).sYMin = sYMinLogForBox + (sYSpread * j)
					.tSensorBoxes(nPtrBox).sYMax = .tSensorBoxes(nPtrBox).sYMin + sYSpread

					.tSensorBoxes(nPtrBox).sLog10YMin = CSng(System.Math.Log10(.tSensorBoxes(nPtrBox).sYMin))
					.tSensorBoxes(nPtrBox).sLog10YMax = CSng(System.Math.Log10(.tSensorBoxes(nPtrBox).sYMax))

					nPtrBox = nPtrBox + 1
				Next j
			Next i
		End With

		Exit Sub

	End Sub

	''' <summary>
	''' Places one sensor in the boxes of each plot type from DIMENSIONS up to 1, and appends its
	''' size text to the matching szOut entry.
	''' </summary>
	Private Sub SensorInBoxes(ByVal nSensorInList As Integer, ByRef szOut() As String)
		Dim nPlot As PlotType

		For nPlot = PlotType.DIMENSIONS To CType(1, PlotType)

			SensorInBox(nPlot, nSensorInList, szOut(nPlot))

		Next nPlot

	End Sub

	''' <summary>
	''' Computes the box index directly from the log of the sensor size. Take size 0.35 with a plot
	''' minimum log of -1: the units are 0.544, nTens is 0, and sLog10Val is 3.5. With 9 boxes per
	''' decade, nBox is -1 and nUnits is Int(0.1*3.5*10) = 3, giving box 2, which covers 0.3-0.4.
	''' With 5 boxes per decade the factor is 6, giving Int(2.1) = 2 and box 1, which covers
	''' 0.28-0.46.
	''' </summary>
	Private Sub SensorInBox(ByVal nPlot As PlotType, ByVal nSensorInList As Integer, ByRef szOut As String)

		Dim nBox As Integer
		Dim nBoxTopPlus As Integer
		Dim sLog10Value As Double
		Dim sLog10Val As Double
		Dim nTens As Integer
		Dim nUnits As Integer
		Dim sLog10Units As Double
		Dim sSensorSize As Double


		With mtSensorsCameras(nSensorInList)

			sSensorSize = .sSizeFullSize(CInt(nPlot))
			sLog10Value = System.Math.Log10(sSensorSize)

			szOut &= Format(System.Math.Pow(10, sLog10Value), "0.00 ")

			sLog10Units = sLog10Value - mtSensorBoxes(nPlot).sLog10YMinForPlot

			nTens = CInt(Int(sLog10Units))
			sLog10Units = sLog10Units - nTens

			' The tiny multiplier nudges values sitting exactly on a box edge upward, so rounding
			' does not drop them into the box below.
			sLog10Val = (System.Math.Pow(10, sLog10Units)) * 1.000001F

			nBox = (mnSensorBoxesPerDecade(nPlot) * nTens) - 1

			nUnits = CInt(Int(0.1 * (sLog10Val * (mnSensorBoxesPerDecade(nPlot) + 1))))

			nBoxTopPlus = nBox + nUnits

			' The index is clamped and then moved by at most one box. The Boolean result is
			' ignored, and the adjusted index is used as it stands.
			SensorInBoxChk(mtSensorBoxes(nPlot).tSensorBoxes, nBoxTopPlus, mtSensorBoxes(nPlot).nBoxes, nSensorInList, CSng(sSensorSize))
		End With

		' The box's collection is a reference object, so adding through this copy of the box
		' updates the stored box.
		SensorInBoxAddOrdered(nPlot, mtSensorBoxes(nPlot).tSensorBoxes(nBoxTopPlus), nSensorInList)

		Exit Sub
	End Sub

	''' <summary>
	''' Clamps nBox to 0 through nBoxes-1, and returns False when it has to. Otherwise it moves one
	''' box up if sY is above the box maximum or one box down if below the minimum, again returning
	''' False. It returns True only when sY lies within the box, with both edges inclusive.
	''' </summary>
	Private Function SensorInBoxChk(ByVal tSensorBoxes() As SensorBox, ByRef nBox As Integer, ByVal nBoxes As Integer, ByVal nSensorInList As Integer, ByVal sY As Single) As Boolean

		Dim nBoxesMax As Integer
		Dim nPtrBox As Integer


		nBoxesMax = nBoxes - 1

		If nBox < 0 Then
			nBox = 0
			Return False
		ElseIf nBox > nBoxesMax Then
			nBox = nBoxesMax
			Return False
		End If

		nPtrBox = nBox

		If sY > tSensorBoxes(nPtrBox).sYMax Then
			nBox = nBox + 1
			Return False
		ElseIf sY < tSensorBoxes(nPtrBox).sYMin Then
			nBox = nBox - 1
			Return False
		Else
			Return True
		End If
	End Function

	''' <summary>
	''' Insertion-sorts a sensor index into the box's collection by ascending size for this plot,
	''' using the same strict comparison as LensToBoxAddOrdered, so equal sizes keep arrival order.
	''' </summary>
	Private Sub SensorInBoxAddOrdered(ByVal nPlot As PlotType, ByVal tSensorBox As SensorBox, ByVal nSensorInListNew As Integer)

		Dim nCount As Integer
		Dim nCountSensor As Integer
		Dim sYValSensorPlotNew As Single
		Dim sYValSensorPlotOld As Single
		Dim col As Collection

		sYValSensorPlotNew = 0
		sYValSensorPlotOld = 0

		col = tSensorBox.colKeysToSensorsOrdered
		If col.Count = 0 Then
			col.Add(nSensorInListNew)
			GoTo exit_SensorInBoxAddOrdered
		End If

		sYValSensorPlotNew = mtSensorsCameras(nSensorInListNew).sSizeFullSize(CInt(nPlot))

		For nCount = 1 To col.Count
			nCountSensor = CInt(col.Item(nCount))
			sYValSensorPlotOld = mtSensorsCameras(nCountSensor).sSizeFullSize(CInt(nPlot))
			If sYValSensorPlotNew < sYValSensorPlotOld Then
				col.Add(nSensorInListNew, , nCount)
				GoTo exit_SensorInBoxAddOrdered
			End If
		Next nCount

		col.Add(nSensorInListNew, , , col.Count)

exit_SensorInBoxAddOrdered:
		col = Nothing

	End Sub

	''' <summary>
	''' Records the clicked sensor and runs the key-parameter backup before the sync and apply
	''' steps.
	''' </summary>
	Private Sub SensorSelPrepData(ByVal nSensorInList As Integer)
		BLS_HitChkSensor = nSensorInList
		SystemStandardBasicBackup.BLSBkup_KeyParamsBackup(SystemStandardBasicBackup.SysBasicBackupTypes.CHANGE_KEY_PARAM_BY_SENSOR_CLICK)
		KeyParamSyncForSensor()
		BLS_ApplyDataForSensor()
	End Sub

	''' <summary>
	''' Finds the first visible box whose outline spans nY vertically and tests it. If that test
	''' misses and a later box exists, it also tests the next box, when that box is visible, because
	''' a hit can sit just past the box found. nBox still equals the hit box after Exit For, so
	''' nBoxNext is the box after it.
	''' </summary>
	Private Function SensorHitChk1AllBoxes(ByVal nPlot As PlotType, ByVal nX As Single, ByVal nY As Single, ByVal sYVal As Single, ByRef nSensorInList As Integer) As BasicHitChkOptions
		Dim nBoxes As Integer
		Dim nBox As Integer
		Dim nBoxHit As Integer
		Dim nTestSucceed As BasicHitChkOptions
		Dim szDebug As String
		Dim nBoxNext As Integer
		Dim nSensorBoxVisibility As SensorBoxVisibility


		' nBoxes holds the last box index, not the count.
		nBoxes = mtSensorBoxes(nPlot).nBoxes - 1
		nBoxHit = HIT_CHK_NO_BOX

		For nBox = 0 To nBoxes
			If mtSensorBoxes(nPlot).tSensorBoxes(nBox).nVisibility <> SensorBoxVisibility.INVISIBLE Then
				If nY >= mtSensorBoxes(nPlot).tSensorBoxes(nBox).tRectFullOutline.Top And nY <= mtSensorBoxes(nPlot).tSensorBoxes(nBox).tRectFullOutline.Bottom Then
					nBoxHit = nBox
					Exit For
				End If
			End If
		Next nBox

		If nBoxHit = HIT_CHK_NO_BOX Then
			Return BasicHitChkOptions.MISSED
		Else
			szDebug = ""
			nTestSucceed = SensorHitChk2OneBox(nPlot, nBoxHit, nBoxes, nX, nY, sYVal, nSensorInList, szDebug)
			Select Case nTestSucceed
				Case BasicHitChkOptions.SENSOR_NAMES_SENSOR, BasicHitChkOptions.SENSOR_NAMES_BOX, BasicHitChkOptions.SENSOR_NAMES_MARKER
					Return nTestSucceed

				Case Else
					If nTestSucceed = BasicHitChkOptions.MISSED And nBoxHit < nBoxes Then
						nBoxNext = nBox + 1
						nSensorBoxVisibility = mtSensorBoxes(nPlot).tSensorBoxes(nBoxNext).nVisibility

						If nSensorBoxVisibility <> SensorBoxVisibility.INVISIBLE Then
							nTestSucceed = SensorHitChk2OneBox(nPlot, nBoxNext, nBoxes, nX, nY, sYVal, nSensorInList, szDebug)
						End If

						Select Case nTestSucceed
							Case BasicHitChkOptions.SENSOR_NAMES_SENSOR, BasicHitChkOptions.SENSOR_NAMES_BOX, BasicHitChkOptions.SENSOR_NAMES_MARKER
								Return nTestSucceed

							Case Else
								Return nTestSucceed
						End Select
					End If
			End Select
		End If

	End Function

	''' <summary>
	''' Tests in priority order: sensors in the box, then markers, then the box outline. The first
	''' success is returned, and MISSED is returned if none succeeds.
	''' </summary>
	Private Function SensorHitChk2OneBox(ByVal nPlot As PlotType, ByRef nBox As Integer, ByVal nBoxes As Integer,
											ByVal nX As Single, ByVal nY As Single, ByVal sYVal As Single, ByRef nSensorInList As Integer, ByRef szDebug As String) As BasicHitChkOptions
		Dim nTestSucceed As BasicHitChkOptions
		nTestSucceed = BasicHitChkOptions.MISSED

		nTestSucceed = SensorHitChk3AllSensorsInBox(nPlot, nBox, nX, nY, sYVal, nSensorInList, szDebug)
		If nTestSucceed = BasicHitChkOptions.SENSOR_NAMES_SENSOR Then
			Return nTestSucceed
		End If

		nTestSucceed = SensorHitChk4AllMarkersInBox(nPlot, nBox, nX, nY, sYVal, szDebug)
		If nTestSucceed = BasicHitChkOptions.SENSOR_NAMES_MARKER Then
			Return nTestSucceed
		End If

		nTestSucceed = SensorHitChk5OneSensorBox(nPlot, nBox, nX, nY, sYVal, szDebug)
		If nTestSucceed = BasicHitChkOptions.SENSOR_NAMES_BOX Then
			Return nTestSucceed
		End If

		Return BasicHitChkOptions.MISSED
	End Function

	''' <summary>
	''' Walks the box's sensors in their sorted order (1-based), and the first sensor hit wins;
	''' nSensorInList is set by the per-sensor test.
	''' </summary>
	Private Function SensorHitChk3AllSensorsInBox(ByVal nPlot As PlotType, ByRef nBox As Integer, ByVal nX As Single, ByVal nY As Single, ByVal sYVal As Single, ByRef nSensorInList As Integer, ByRef szDebug As String) As BasicHitChkOptions
		Dim nTestSucceed As BasicHitChkOptions
		Dim nSensorsInBox As Integer
		Dim nInBox As Integer
		nSensorsInBox = mtSensorBoxes(nPlot).tSensorBoxes(nBox).colKeysToSensorsOrdered.Count
		For nInBox = 1 To nSensorsInBox
			nTestSucceed = SensorHitChk3OneSensorInBox(nPlot, nBox, nInBox, nX, nY, sYVal, nSensorInList, szDebug)
			If nTestSucceed = BasicHitChkOptions.SENSOR_NAMES_SENSOR Then
				Return nTestSucceed
			End If
		Next nInBox
		Return BasicHitChkOptions.MISSED
	End Function

#End Region
End Module
