' Keeps one shared requirements record, mtReqs, and a table of standard sensor sizes, msImgDims,
' and serves reads and writes of project requirements through module functions. Getters for image
' format, line scan, circle of confusion, camera adapter and body length take their value from the
' selected Camera only when camera data is both chosen and activated, and from the stored fields
' otherwise. SetupImgFormats must fill the table before size lookups, and bLensFlags must be
' allocated, by Initialize or by a record passed to ReqsSet, before flags are read. The
' ReqsUseLINO functions turn lens family, focus type and adapter into which mechanical parts are
' needed.
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Module Requirements

	''' <summary>
	''' Value type: assigning or returning it copies every field, but the copy shares the bLensFlags
	''' array with its source, so flag edits through ReqsGet's result do reach mtReqs while field
	''' edits do not.
	''' </summary>
	Public Structure Reqs
		Public szFileTitle As String
		Public nSpecCongType As Short
		Public sSpecCongVal As Single
		Public nSpecObjType As Short
		Public nSpecObjSizeDim As Short
		Public sSpecObjSizeVal As Single
		Public sSpecObjSize_Mag As Single
		Public nSpecImgSizeType As Short
		Public sSpecImgSizeVal As Single
		Public sImgDimHeightCust As Single
		Public sImgDimWidthCust As Single
		Public sImgDimDiaCust As Single
		Public bSpecImgIsLineScan As Boolean
		Public sSpecCircOfConf As Single
		Public nLINOCameraAdapter As Short
		Public nLINOLensType As Short
		Public nLINOFocusType As Short
		Public sLINOCamBodyCustLen As Single
		Public nResOptVary As Short
		Public nResOptEFL As Short
		Public nResOptNosSolnExtra As Short
		Public szNotes As String
		Public sResOptMagScale As Single
		Public nResOptDoFFn As Short
		Public bCD_UsingSpecificCameraData As Boolean
		Public bCD_ActivatedCameraData As Boolean
		''' <summary>
		''' Set to a new Camera by Initialize and to a cloned list camera by SetCameraDataFromList;
		''' the resolving getters use it only under camera data.
		''' </summary>
		Public DCamera As Camera
		''' <summary>
		''' Eight lens flags indexed by LensFlags values; Nothing until Initialize allocates them.
		''' </summary>
		Public bLensFlags() As Boolean
		Public bEFLOffset As Boolean

		''' <summary>
		''' Resets only the notes, file title, camera state, lens flags, magnification scale,
		''' extra-solution count and EFL offset. All other fields keep their values, which is why
		''' ReqsDefault fills the rest after calling it. ReDim(7) allocates eight flags, indices 0
		''' to 7, with the first six True.
		''' </summary>
		Public Sub Initialize()
			szFileTitle = ""
			szNotes = ""
			bCD_UsingSpecificCameraData = False
			bCD_ActivatedCameraData = False
			DCamera = New Camera
			ReDim bLensFlags(7)
			bLensFlags(0) = True
			bLensFlags(1) = True
			bLensFlags(2) = True
			bLensFlags(3) = True
			bLensFlags(4) = True
			bLensFlags(5) = True
			bLensFlags(6) = False
			bLensFlags(7) = False
			sResOptMagScale = 1.0#
			nResOptNosSolnExtra = 5
			bEFLOffset = False
		End Sub

	End Structure

	''' <summary>
	''' Rows are read by SpecImgSize value and columns by SpecObjSizeDim value. Row 0 is never
	''' filled and reads as 0.
	''' </summary>
	Private msImgDims(13, 2) As Single
	''' <summary>
	''' The single live record; getters and setters work on it directly, while ReqsGet and ReqsSet
	''' exchange copies of it.
	''' </summary>
	Private mtReqs As Reqs

	''' <summary>
	''' The enum value is used directly as an array index, so it must lie in 0 to 7, and bLensFlags
	''' must already be allocated.
	''' </summary>
	Public Function ReqsGetLensFlag(ByVal nIndex As ValteLixConsts.LensFlags) As Boolean
		ReqsGetLensFlag = mtReqs.bLensFlags(nIndex)
	End Function

	Public Sub ReqsSetLensFlag(ByVal nIndex As ValteLixConsts.LensFlags, ByVal bVal As Boolean)
		mtReqs.bLensFlags(nIndex) = bVal
	End Sub

	''' <summary>
	''' Marks specific camera data as chosen, but getters switch to the camera only once
	''' ReqsSetCD_ActivateCameraDataOptions(True) has also set the activation flag.
	''' </summary>
	Public Sub SetCameraDataFromList(ByVal nCamera As Integer)
		mtReqs.DCamera = CType((CameraData.GetCamera(nCamera)).Clone(), Camera)
		mtReqs.bCD_UsingSpecificCameraData = True
	End Sub

	Public Sub ReqsCheckObjSizeMag()

		' Both values being exactly 0 is taken as damaged requirements. ReqsDefault then replaces
		' all the fields it sets, including the notes and both camera-data flags.
		If mtReqs.sSpecImgSizeVal = 0.0# And mtReqs.sSpecObjSize_Mag = 0.0# Then
			'NB: Requirements are bad - Probably the file are damaged - use defaults so software is useful
			ReqsDefault()
		End If
	End Sub

	Public Sub ReqsDefault()
		' Initialize must come first: it clears both camera-data flags, so the later
		' GetSpecImgSize call takes the stored-value branch rather than the camera.
		mtReqs.Initialize()
		mtReqs.nSpecCongType = ValteLixConsts.SpecCong.enSC_FrontWD
		mtReqs.sSpecCongVal = 500.0#
		mtReqs.nSpecObjType = ValteLixConsts.SpecObjType.enSOT_size
		mtReqs.nSpecObjSizeDim = ValteLixConsts.SpecObjSizeDim.enSOS_height
		mtReqs.sSpecObjSizeVal = 10.0#
		mtReqs.sSpecObjSize_Mag = -0.2
		mtReqs.nSpecImgSizeType = ValteLixConsts.SpecImgSize.enSIS_f_1_0
		' For a non-custom type this reads the msImgDims row for enSIS_f_1_0 at the height column
		' set above, which is 0 unless SetupImgFormats has already run.
		mtReqs.sSpecImgSizeVal = GetSpecImgSize(mtReqs.nSpecImgSizeType)
		mtReqs.bSpecImgIsLineScan = False
		mtReqs.sImgDimHeightCust = 10.0#
		mtReqs.sImgDimWidthCust = 10.0#
		' The diagonal comes from the two custom sides: Sqrt(10^2 + 10^2) = Sqrt(200), about
		' 14.14.
		mtReqs.sImgDimDiaCust = CSng(Math.Sqrt((mtReqs.sImgDimHeightCust ^ 2) + (mtReqs.sImgDimWidthCust ^ 2)))
		mtReqs.nLINOCameraAdapter = ValteLixConsts.CyneTiaCameraAdapt.enCA_CMount
		mtReqs.sSpecCircOfConf = ValteLixConsts.CofCPresetValue(ValteLixConsts.CofCValueDefItem())
		mtReqs.nResOptDoFFn = ValteLixConsts.DOF_FN_DEFAULT
		mtReqs.nResOptVary = ResOptVary.enRO_vary_h
		mtReqs.nResOptEFL = ResOptEFL.enROE_10
		mtReqs.nResOptNosSolnExtra = 5
		mtReqs.szNotes = ""
		mtReqs.bCD_UsingSpecificCameraData = False
		mtReqs.bCD_ActivatedCameraData = False
	End Sub

	''' <summary>
	''' Trims the current DCamera's text whether or not camera data is activated; the two getters
	''' below do the same.
	''' </summary>
	Public Function GetCD_Maker() As String
		GetCD_Maker = Trim(mtReqs.DCamera.Maker)
	End Function

	Public Function GetCD_CameraName() As String
		GetCD_CameraName = Trim(mtReqs.DCamera.CameraName)
	End Function
	Public Function GetCD_PartNos() As String
		GetCD_PartNos = Trim(mtReqs.DCamera.PartNos)
	End Function

	''' <summary>
	''' Under camera data, the camera's body depth replaces the stored custom length set by
	''' SetCameraBodyCustLenVal.
	''' </summary>
	Public Function GetCameraBodyCustLen() As Single
		If Not ReqsGetCD_UseCameraData() Then
			Return mtReqs.sLINOCamBodyCustLen
		Else
			Return GetCD_CameraBodyCustLen()
		End If
	End Function

	Private Function GetCD_CameraBodyCustLen() As Single
		Return mtReqs.DCamera.CameraBodyDepth
	End Function

	Public Function GetProjectNotes()
		Return mtReqs.szNotes
	End Function

	''' <summary>
	''' Resolves a size from stored data only, never from camera data. A standard type indexes
	''' msImgDims by type row and dimension column. The custom type uses the custom sides, and a
	''' line sensor always gets the width. A dimension that matches no Case returns 0.
	''' </summary>
	Public Function GetSensorSizeStandard(ByVal nSensorType As Short, ByVal bLineSensor As Boolean, _
		  ByVal nReqsGetSpecObjSizeDim As Short) As Single

		Dim ntReqs As Reqs
		If nSensorType <> ValteLixConsts.SpecImgSize.enSIS_a_Cust Then
			GetSensorSizeStandard = msImgDims(nSensorType, nReqsGetSpecObjSizeDim)
		Else
			ntReqs = mtReqs
			If Not bLineSensor Then

				Select Case nReqsGetSpecObjSizeDim
					Case ValteLixConsts.SpecObjSizeDim.enSOS_dia
						GetSensorSizeStandard = ntReqs.sImgDimDiaCust
					Case ValteLixConsts.SpecObjSizeDim.enSOS_height
						GetSensorSizeStandard = ntReqs.sImgDimHeightCust
					Case ValteLixConsts.SpecObjSizeDim.enSOS_width
						GetSensorSizeStandard = ntReqs.sImgDimWidthCust
				End Select
			Else
				GetSensorSizeStandard = ntReqs.sImgDimWidthCust
			End If
		End If
	End Function

	''' <summary>
	''' Core size lookup; the other overloads supply its arguments from mtReqs. Without camera data
	''' it follows GetSensorSizeStandard but reads the custom sides from tReqs, so it can resolve
	''' sizes for a record other than mtReqs. With camera data the sensor type is ignored.
	''' </summary>
	Public Function GetSpecImgSize(ByRef nSensorType As Short, _
		  ByVal bReqsGetCD_UseCameraData As Boolean, _
		  ByVal bLineSensor As Boolean, _
		  ByVal nReqsGetSpecObjSizeDim As Short, _
		  ByVal tReqs As Reqs) As Single

		If Not bReqsGetCD_UseCameraData Then
			If nSensorType <> ValteLixConsts.SpecImgSize.enSIS_a_Cust Then
				GetSpecImgSize = msImgDims(nSensorType, nReqsGetSpecObjSizeDim)
			Else
				If Not bLineSensor Then

					Select Case nReqsGetSpecObjSizeDim
						Case ValteLixConsts.SpecObjSizeDim.enSOS_dia
							GetSpecImgSize = tReqs.sImgDimDiaCust
						Case ValteLixConsts.SpecObjSizeDim.enSOS_height
							GetSpecImgSize = tReqs.sImgDimHeightCust
						Case ValteLixConsts.SpecObjSizeDim.enSOS_width
							GetSpecImgSize = tReqs.sImgDimWidthCust
					End Select
				Else
					GetSpecImgSize = tReqs.sImgDimWidthCust
				End If
			End If
		Else
			' In the camera branch, the requested dimension still picks which ImageDimHalf entry
			' is read for an area sensor, while a line sensor always reads width.
			If Not bLineSensor Then
				GetSpecImgSize = tReqs.DCamera.ImageDimHalf(nReqsGetSpecObjSizeDim)
			Else
				GetSpecImgSize = tReqs.DCamera.ImageDimHalf(ValteLixConsts.SpecObjSizeDim.enSOS_width)
			End If
		End If
	End Function

	''' <summary>
	''' Passes the stored type rather than ReqsGetSpecImgSizeType, so camera data is chosen by the
	''' flag argument, not by the type being reported as custom.
	''' </summary>
	Public Function GetSpecImgSize(ByVal bLineSensor As Boolean, ByVal nObjSizeDim As Short) As Single
		GetSpecImgSize = GetSpecImgSize(mtReqs.nSpecImgSizeType, ReqsGetCD_UseCameraData(), bLineSensor, nObjSizeDim, mtReqs)
	End Function

	''' <summary>
	''' Resolves the size for the current line-scan setting and the stored object-size dimension.
	''' ReqsDefault, ReqsSetSpecImgSizeTypeVal and ReqsSetSpecImgSizeDimRefresh cache its result in
	''' sSpecImgSizeVal.
	''' </summary>
	Private Function GetSpecImgSize(ByRef nSensorType As Short) As Single
		GetSpecImgSize = GetSpecImgSize(nSensorType, _
		ReqsGetCD_UseCameraData(), _
		ReqsGetSpecImgIsLineScan(), _
		ReqsGetSpecObjSizeDim(), _
		mtReqs)
	End Function

	''' <summary>
	''' Raw table read with no custom or camera handling; the type must be 0 to 13 and the dimension
	''' 0 to 2, or the array access throws.
	''' </summary>
	Public Function GetSpecImgSizeStandardForDisplay(ByVal nSensorType As Integer, ByVal nDim As Integer) As Single
		GetSpecImgSizeStandardForDisplay = msImgDims(nSensorType, nDim)
	End Function

	Public Function GetSpecImgSizeCustForDisplay(ByRef nDim As Short, _
		  ByVal bReqsGetCD_UseCameraData As Boolean, _
		  ByVal tReqs As Reqs) As Single

		If Not bReqsGetCD_UseCameraData Then
			' A dimension that matches no Case leaves the result at 0.
			Select Case nDim
				Case ValteLixConsts.SpecObjSizeDim.enSOS_dia
					GetSpecImgSizeCustForDisplay = tReqs.sImgDimDiaCust
				Case ValteLixConsts.SpecObjSizeDim.enSOS_height
					GetSpecImgSizeCustForDisplay = tReqs.sImgDimHeightCust
				Case ValteLixConsts.SpecObjSizeDim.enSOS_width
					GetSpecImgSizeCustForDisplay = tReqs.sImgDimWidthCust
			End Select
		Else
			' With camera data, the custom-size display shows the camera's ImageDimHalf value for
			' the same dimension.
			GetSpecImgSizeCustForDisplay = GetCD_ImgSizeCustForDisplay(nDim, tReqs)
		End If

	End Function
	Public Function GetSpecImgSizeCustForDisplay(ByRef nDim As Short) As Single
		GetSpecImgSizeCustForDisplay = GetSpecImgSizeCustForDisplay(nDim, ReqsGetCD_UseCameraData(), mtReqs)
	End Function
	Private Function GetCD_ImgSizeCustForDisplay(ByRef nDim As Short, ByVal tReqs As Reqs) As Single
		GetCD_ImgSizeCustForDisplay = tReqs.DCamera.ImageDimHalf(nDim)
	End Function
	''' <summary>
	''' Returns a copy; change it and pass it to ReqsSet to update the stored record.
	''' </summary>
	Public Function ReqsGet() As Reqs
		ReqsGet = mtReqs
	End Function

	Public Function ReqsGetCD_ActivateCameraDataOptions() As Boolean
		ReqsGetCD_ActivateCameraDataOptions = mtReqs.bCD_ActivatedCameraData
	End Function
	Public Function IsCustomSensor() As Boolean
		' When camera data options are active this returns False, even though
		' ReqsGetSpecImgSizeType would then report enSIS_a_Cust.
		If Not ReqsGetCD_ActivateCameraDataOptions() Then	 'NB! Important before call ReqsGetSpecImgSizeType. considers this variable
			'ReqsGetCD_UseCameraData must be false
			If (ReqsGetSpecImgSizeType() = ValteLixConsts.SpecImgSize.enSIS_a_Cust) Then Return True Else Return False
		Else
			Return False
		End If
	End Function
	Public Function ReqsGetCD_UsingSpecificCameraData_INI() As Boolean
		ReqsGetCD_UsingSpecificCameraData_INI = ReqsGetCD_UsingSpecificCameraData()
	End Function
	Public Function ReqsGetCD_UsingSpecificCameraData() As Boolean
		ReqsGetCD_UsingSpecificCameraData = mtReqs.bCD_UsingSpecificCameraData
	End Function
	''' <summary>
	''' Camera data drives the getters only when both flags are True; choosing a camera without
	''' activating the options keeps the stored values in force.
	''' </summary>
	Public Function ReqsGetCD_UseCameraData() As Boolean
		ReqsGetCD_UseCameraData = ReqsGetCD_UsingSpecificCameraData() And ReqsGetCD_ActivateCameraDataOptions()
	End Function

	''' <summary>
	''' Under camera data, the camera's own adapter replaces the one set by
	''' ReqsSetLINOCameraAdapter, and ReqsUseLINOCameraBodyCustom reads this resolved value.
	''' </summary>
	Public Function ReqsGetLINOCameraAdapter() As Short
		If Not ReqsGetCD_UseCameraData() Then
			ReqsGetLINOCameraAdapter = mtReqs.nLINOCameraAdapter
		Else
			ReqsGetLINOCameraAdapter = ReqsGetCD_CameraAdapter()
		End If
	End Function

	Public Function ReqsGetCD_CameraAdapter() As Short
		ReqsGetCD_CameraAdapter = mtReqs.DCamera.CameraAdaptor
	End Function
	Public Function ReqsGetLINOLensType() As Short
		ReqsGetLINOLensType = mtReqs.nLINOLensType
	End Function

	Public Function ReqsGetResOptDoFFn() As Short
		ReqsGetResOptDoFFn = mtReqs.nResOptDoFFn
	End Function

	Public Function ReqsGetResOptEFL() As Short
		ReqsGetResOptEFL = mtReqs.nResOptEFL
	End Function

	Public Function ReqsGetResOptMagScale() As Single
		ReqsGetResOptMagScale = mtReqs.sResOptMagScale
	End Function


	Public Function ReqsGetResOptNosExtraSoln() As Short
		ReqsGetResOptNosExtraSoln = mtReqs.nResOptNosSolnExtra
	End Function

	Public Function ReqsGetResOptVary() As Short
		ReqsGetResOptVary = mtReqs.nResOptVary
	End Function
	Public Function ReqsGetResOptEFLOffset() As Boolean
		Return False
	End Function
	Public Function ReqsGetSpecCongType() As Short
		ReqsGetSpecCongType = mtReqs.nSpecCongType
	End Function

	Public Function ReqsGetSpecCongVal() As Single
		ReqsGetSpecCongVal = mtReqs.sSpecCongVal
	End Function

	''' <summary>
	''' Under camera data the type is always reported as custom, so callers take the custom or
	''' camera paths instead of a table row.
	''' </summary>
	Public Function ReqsGetSpecImgSizeType() As Short
		If Not ReqsGetCD_UseCameraData() Then
			ReqsGetSpecImgSizeType = mtReqs.nSpecImgSizeType
		Else
			ReqsGetSpecImgSizeType = ReqsGetCD_ImgSizeType()
		End If
	End Function
	Private Function ReqsGetCD_ImgSizeType() As Short
		ReqsGetCD_ImgSizeType = ValteLixConsts.SpecImgSize.enSIS_a_Cust
	End Function
	''' <summary>
	''' Computes afresh instead of returning the cached sSpecImgSizeVal, so it reflects camera-data
	''' and dimension changes made since the cache was last set.
	''' </summary>
	Public Function ReqsGetSpecSizeImgVal() As Single
		ReqsGetSpecSizeImgVal = GetSpecImgSize(mtReqs.nSpecImgSizeType)
	End Function
	Public Function ReqsGetSpecImgIsLineScan() As Boolean
		' Under camera data, the camera's IsLineScan takes precedence over the stored flag set by
		' ReqsSetSpecImgSizeLineSensor.
		If Not ReqsGetCD_UseCameraData() Then
			ReqsGetSpecImgIsLineScan = mtReqs.bSpecImgIsLineScan
		Else
			ReqsGetSpecImgIsLineScan = ReqsGetCD_ImgSizeIsLineScan()
		End If
	End Function
	Private Function ReqsGetCD_ImgSizeIsLineScan() As Boolean
		ReqsGetCD_ImgSizeIsLineScan = mtReqs.DCamera.IsLineScan
	End Function

	Public Function ReqsGetSpecObjType() As Short
		ReqsGetSpecObjType = mtReqs.nSpecObjType
	End Function

	Public Function ReqsGetSpecObjSizeDim() As Short
		ReqsGetSpecObjSizeDim = mtReqs.nSpecObjSizeDim
	End Function

	Public Function ReqsGetSpecObjSizeVal() As Single
		ReqsGetSpecObjSizeVal = mtReqs.sSpecObjSizeVal
	End Function

	Public Function ReqsGetSpecObjSize_Mag() As Single
		ReqsGetSpecObjSize_Mag = mtReqs.sSpecObjSize_Mag
	End Function

	''' <summary>
	''' This getter also writes: a stored value of 0 or less is replaced by the preset default. That
	''' repair happens only when camera data is off, because with camera data the overload below
	''' returns the pixel width instead.
	''' </summary>
	Public Function ReqsGetSpecCircOfConf() As Single
		If Not ReqsGetCD_UseCameraData() Then
			If mtReqs.sSpecCircOfConf <= 0.0# Then
				mtReqs.sSpecCircOfConf = ValteLixConsts.CofCPresetValue(ValteLixConsts.CofCValueDefItem())
			End If
		End If
		ReqsGetSpecCircOfConf = ReqsGetSpecCircOfConf(mtReqs)
	End Function
	Public Function ReqsGetSpecCircOfConf(ByVal tReqs As Reqs) As Single
		' With camera data, the camera's pixel width is used as the circle of confusion; a zero
		' value is returned as it is.
		If Not (tReqs.bCD_UsingSpecificCameraData And tReqs.bCD_ActivatedCameraData) Then
			ReqsGetSpecCircOfConf = tReqs.sSpecCircOfConf
		Else
			ReqsGetSpecCircOfConf = tReqs.DCamera.PixelWidth
		End If
	End Function
	
	Public Sub ReqsSpecCongValShow(ByRef txtBox As System.Windows.Forms.TextBox)
		Dim szItem As String = ""

		' The value is formatted with at least one and at most two decimals.
		szItem = VB6.Format(ReqsGetSpecCongVal(), "0.0#mm")
		txtBox.Text = szItem

	End Sub

	''' <summary>
	''' Replaces the whole record. Because the array is shared, later changes to the elements of the
	''' caller's bLensFlags array also show up here.
	''' </summary>
	Public Sub ReqsSet(ByRef tReq As Reqs)
		mtReqs = tReq
	End Sub

	''' <summary>
	''' Only marks camera data as chosen and loads no camera, so DCamera keeps whatever
	''' SetCameraDataFromList or Initialize last stored.
	''' </summary>
	Public Sub ReqsSetCD_HasSpecificCameraData(ByVal bUse As Boolean)
		mtReqs.bCD_UsingSpecificCameraData = bUse
	End Sub
	Public Sub ReqsSetCD_ActivateCameraDataOptions(ByVal bUse As Boolean)
		mtReqs.bCD_ActivatedCameraData = bUse
	End Sub

	Public Sub ReqsSetLINOCameraAdapter(ByRef nReqVal As Short)
		mtReqs.nLINOCameraAdapter = nReqVal
	End Sub

	Public Sub ReqsSetResOptDoFFn(ByRef nReqVal As Short)
		mtReqs.nResOptDoFFn = nReqVal
	End Sub

	Public Sub ReqsSetResOptEFL(ByRef nReqVal As Short)
		mtReqs.nResOptEFL = nReqVal
	End Sub

	Public Sub ReqsSetResOptMagScale(ByRef sReqVal As Single)
		mtReqs.sResOptMagScale = sReqVal
	End Sub

	Public Sub ReqsSetResOptNosSolnExtra(ByRef nReqVal As Short)
		mtReqs.nResOptNosSolnExtra = nReqVal
	End Sub

	Public Sub ReqsSetResOptVary(ByRef nReqVal As Short)
		mtReqs.nResOptVary = nReqVal
	End Sub

	Public Sub ReqsSetResOptEFLOffset(ByVal bVal As Boolean)
		mtReqs.bEFLOffset = bVal
	End Sub

	Public Sub ReqsSetSpecCongType(ByRef nReqVal As Short)
		mtReqs.nSpecCongType = nReqVal
	End Sub

	Public Sub ReqsSetSpecCongVal(ByRef sVal As Single)
		mtReqs.sSpecCongVal = sVal
	End Sub

	Public Sub ReqsSetSpecImgSizeCustHeight(ByRef sVal As Single)
		' Goes through SetSpecImagSizeCust so the diagonal is recomputed along with each side.
		SetSpecImagSizeCust(sVal, ValteLixConsts.SpecObjSizeDim.enSOS_height)
	End Sub

	Public Sub ReqsSetSpecImgSizeCustWidth(ByRef sVal As Single)
		SetSpecImagSizeCust(sVal, ValteLixConsts.SpecObjSizeDim.enSOS_width)
	End Sub

	Public Sub ReqsSetSpecImgSizeTypeVal(ByRef nReqVal As Short)
		mtReqs.nSpecImgSizeType = nReqVal
		' Keeps the cached size in step with the new type straight away.
		mtReqs.sSpecImgSizeVal = GetSpecImgSize(mtReqs.nSpecImgSizeType)
	End Sub
	Public Sub ReqsSetSpecImgSizeDimRefresh()
		' The setters for object-size dimension, line scan, custom sides and camera data leave
		' sSpecImgSizeVal unchanged, so call this after them to bring the cache up to date.
		mtReqs.sSpecImgSizeVal = GetSpecImgSize(mtReqs.nSpecImgSizeType)
	End Sub

	Public Sub ReqsSetSpecImgSizeLineSensor(ByRef bLine As Boolean)
		mtReqs.bSpecImgIsLineScan = bLine
	End Sub

	Public Sub ReqsSetSpecObjType(ByRef nReqVal As Short)
		mtReqs.nSpecObjType = nReqVal
	End Sub

	Public Sub ReqsSetSpecObjSizeDim(ByRef nReqVal As Short)
		mtReqs.nSpecObjSizeDim = nReqVal
	End Sub

	Public Sub ReqsSetSpecObjSizeVal(ByRef sVal As Single)
		mtReqs.sSpecObjSizeVal = sVal
	End Sub

	Public Sub ReqsSetSpecObjSize_Mag(ByRef sVal As Single)
		mtReqs.sSpecObjSize_Mag = sVal
	End Sub

	Public Sub ReqsSetSpecCircOfConf(ByRef sVal As Single)
		' A value of 0 or less is ignored, and the previous circle of confusion is kept.
		If sVal > 0 Then mtReqs.sSpecCircOfConf = sVal
	End Sub

	Public Function ReqsUseLINOCameraBodyCustom() As Boolean
		ReqsUseLINOCameraBodyCustom = ReqsUseLINOCameraBodyCustom(ReqsGetLINOCameraAdapter())
	End Function

	''' <summary>
	''' Only C, F and S mount give False; every other adapter value, unknown ones included, gives
	''' True.
	''' </summary>
	Public Function ReqsUseLINOCameraBodyCustom(ByVal nLINOCameraAdapter As Short) As Boolean
		Select Case nLINOCameraAdapter
			Case ValteLixConsts.CyneTiaCameraAdapt.enCA_CMount, ValteLixConsts.CyneTiaCameraAdapt.enCA_FMount, ValteLixConsts.CyneTiaCameraAdapt.enCA_SMount
				Return False
			Case Else
				Return True
		End Select
	End Function

	Public Function ReqsUseLINOLensAdapt(ByRef nLensFamily As Short, _
	  ByRef nFocusType As Short, ByRef szLensName As String, ByVal szPartNos As String, ByVal bRetro As Boolean) As Boolean

		' The CCDFocusing, CCDMacroFixed, Specials, MagX and Mivanex families never need a lens
		' adapter. The focus type is checked only for other families.
		Select Case nLensFamily
			Case ValteLixConsts.CyneTiaLensType.enLT_CCDFocusing
				Return False
			Case ValteLixConsts.CyneTiaLensType.enLT_CCDMacroFixed
				Return False
			Case ValteLixConsts.CyneTiaLensType.enLT_Specials
				Return False
			Case ValteLixConsts.CyneTiaLensType.enLT_MagX
				Return False
			Case ValteLixConsts.CyneTiaLensType.enLT_Mivanex
				'    OK no adapter
				Return False
			Case Else
				Select Case nFocusType
					Case ValteLixConsts.CyneTiaFocusType.enFT_ModularFocus
						' For modular focus, the V-groove check wins first. Then this one part
						' number is excluded, and otherwise any non-Inspec lens needs an adapter.
						If ValteLixConsts.IsLensUseVGrooveAdaptorforModFocus(szPartNos, bRetro) Then
							Return True
						Else
							' This part number is checked only after the V-groove check fails, so
							' a V-groove match still returns True for it.
							If szPartNos = "0703-109-000-20" Then
								Return False
							Else
								If Not ValteLixConsts.IsLensInspec(szLensName) Then
									Return True
								Else
									Return False
								End If
							End If
						End If
					' The focus adapter applies the Inspec test alone, without the V-groove check
					' or the part-number exception used for modular focus.
					Case ValteLixConsts.CyneTiaFocusType.enFT_FocusAdapter
						If Not ValteLixConsts.IsLensInspec(szLensName) Then
							Return True
						Else
							Return False
						End If
					Case ValteLixConsts.CyneTiaFocusType.enFT_SmartFocus
						Return False
					Case ValteLixConsts.CyneTiaFocusType.enFT_FocusUnit
						Return False
					Case ValteLixConsts.CyneTiaFocusType.enFT_FocusTubeInspec
						Return False
					Case Else
						Return False
				End Select
		End Select

	End Function

	Public Function ReqsUseLINOFocuser(ByRef nLensFamily As Short, ByRef nFocusType As Short) As Boolean
		Select Case nLensFamily
			Case ValteLixConsts.CyneTiaLensType.enLT_CCDFocusing
				Return False
			Case ValteLixConsts.CyneTiaLensType.enLT_CCDMacroFixed
				Return False
			Case ValteLixConsts.CyneTiaLensType.enLT_Specials
				Return False
			Case ValteLixConsts.CyneTiaLensType.enLT_MagX
				Return False
			Case ValteLixConsts.CyneTiaLensType.enLT_Mivanex
				'    OK no adapter
				Return False
			Case Else
				' For families other than those listed, the focuser and the counter ring are
				' exclusive: the focus adapter gets only the ring, and the other four focus types
				' only the focuser.
				Select Case nFocusType
					Case ValteLixConsts.CyneTiaFocusType.enFT_ModularFocus, ValteLixConsts.CyneTiaFocusType.enFT_SmartFocus, _
							ValteLixConsts.CyneTiaFocusType.enFT_FocusUnit, ValteLixConsts.CyneTiaFocusType.enFT_FocusTubeInspec
						Return True
					Case ValteLixConsts.CyneTiaFocusType.enFT_FocusAdapter
						Return False
					Case Else
						Return False
				End Select
		End Select

	End Function
	Public Function ReqsUseLINOCounterRing(ByRef nLensFamily As Short, ByRef nFocusType As Short) As Boolean
		Select Case nLensFamily
			Case ValteLixConsts.CyneTiaLensType.enLT_CCDFocusing
				Return False
			Case ValteLixConsts.CyneTiaLensType.enLT_CCDMacroFixed
				Return False
			Case ValteLixConsts.CyneTiaLensType.enLT_Specials
				Return False
			Case ValteLixConsts.CyneTiaLensType.enLT_MagX
				Return False
			Case ValteLixConsts.CyneTiaLensType.enLT_Mivanex
				'    OK no adapter
				Return False
			Case Else
				' True only for the focus adapter, the one listed focus type for which
				' ReqsUseLINOFocuser returns False.
				Select Case nFocusType
					Case ValteLixConsts.CyneTiaFocusType.enFT_FocusAdapter
						Return True
					Case ValteLixConsts.CyneTiaFocusType.enFT_ModularFocus, ValteLixConsts.CyneTiaFocusType.enFT_SmartFocus, _
							ValteLixConsts.CyneTiaFocusType.enFT_FocusUnit, ValteLixConsts.CyneTiaFocusType.enFT_FocusTubeInspec
						Return False
					Case Else
						Return False
				End Select
		End Select

	End Function

	''' <summary>
	''' Decides from family, focus type and adapter whether a camera adapter part is needed;
	''' CCDFocusing, CCDMacroFixed and Specials never need one.
	''' </summary>
	Public Function ReqsUseLINOCameraAdapt(ByRef nLensFamily As Short, ByRef nFocusType As Short, _
	  ByRef nCameraAdapter As Short) As Boolean

		Select Case nLensFamily
			Case ValteLixConsts.CyneTiaLensType.enLT_CCDFocusing
				Return False
			Case ValteLixConsts.CyneTiaLensType.enLT_CCDMacroFixed
				Return False
			Case ValteLixConsts.CyneTiaLensType.enLT_Specials
				Return False
			Case ValteLixConsts.CyneTiaLensType.enLT_MagX
				' MagX and Mivanex need a camera adapter only with no focus type and one of the
				' listed adapters.
				If nFocusType = ValteLixConsts.CyneTiaFocusType.enFT_NotNeeded Then
					Select Case nCameraAdapter
						Case ValteLixConsts.CyneTiaCameraAdapt.enCA_M58, ValteLixConsts.CyneTiaCameraAdapt.enCA_M42, _
								ValteLixConsts.CyneTiaCameraAdapt.enCA_M95
							Return True
						Case ValteLixConsts.CyneTiaCameraAdapt.enCA_FMount, ValteLixConsts.CyneTiaCameraAdapt.enCA_CMount, _
							ValteLixConsts.CyneTiaCameraAdapt.enCA_M72
							Return True
					End Select
				End If
				Return False
			Case ValteLixConsts.CyneTiaLensType.enLT_Mivanex
				If nFocusType = ValteLixConsts.CyneTiaFocusType.enFT_NotNeeded Then
					' Mivanex accepts only C and F mount here, a subset of the six adapters MagX
					' accepts.
					Select Case nCameraAdapter
						Case ValteLixConsts.CyneTiaCameraAdapt.enCA_CMount, ValteLixConsts.CyneTiaCameraAdapt.enCA_FMount
							Return True
					End Select
				End If
				Return False
			Case Else
				Select Case nFocusType
					Case ValteLixConsts.CyneTiaFocusType.enFT_ModularFocus, ValteLixConsts.CyneTiaFocusType.enFT_SmartFocus
						Return True
					Case ValteLixConsts.CyneTiaFocusType.enFT_FocusAdapter
						' With the focus adapter, every adapter except M42 needs a camera
						' adapter.
						If nCameraAdapter <> ValteLixConsts.CyneTiaCameraAdapt.enCA_M42 Then
							Return True
						Else
							Return False
						End If
					' For the remaining families, focus unit and focus tube never need a camera
					' adapter, and neither does an unknown focus type.
					Case ValteLixConsts.CyneTiaFocusType.enFT_FocusUnit, ValteLixConsts.CyneTiaFocusType.enFT_FocusTubeInspec
						Return False
					Case Else
						Return False
				End Select
		End Select

	End Function

	Public Function ReqsUseLINOCameraAdaptAdapter(ByRef nLensFamily As Short, ByRef bCustomCAA As Boolean, _
	  ByRef nCameraAdapter As Short, ByRef nFocusType As Short) As Boolean

		' Only Specials and the focus-adapter case of the remaining families can return True.
		Select Case nLensFamily
			Case ValteLixConsts.CyneTiaLensType.enLT_CCDFocusing
				Return False
			Case ValteLixConsts.CyneTiaLensType.enLT_CCDMacroFixed
				Return False
			Case ValteLixConsts.CyneTiaLensType.enLT_Specials
				' Specials need an adapter-adapter only with no focus type and a custom adapter
				' requested.
				If nFocusType = ValteLixConsts.CyneTiaFocusType.enFT_NotNeeded Then
					If bCustomCAA Then
						Return True
					Else
						Return False
					End If
				Else
					Return False
				End If
			Case ValteLixConsts.CyneTiaLensType.enLT_MagX
				Return False
			Case ValteLixConsts.CyneTiaLensType.enLT_Mivanex
				Return False
			Case Else
				' With the focus adapter, C-Mount and M42 need no adapter-adapter. With M42,
				' ReqsUseLINOCameraAdapt is also False, so no camera adapter part is needed at
				' all.
				If nFocusType = ValteLixConsts.CyneTiaFocusType.enFT_FocusAdapter Then
					Select Case nCameraAdapter
						Case ValteLixConsts.CyneTiaCameraAdapt.enCA_CMount, ValteLixConsts.CyneTiaCameraAdapt.enCA_M42
							Return False
						Case Else
							Return True
					End Select
				Else
					Return False
				End If
		End Select

	End Function

	Public Sub SetProjectNotes(ByRef szNotes As String)
		mtReqs.szNotes = szNotes
	End Sub

	'==================================================Camera Data Size===================================

	Public Sub SetSpecImagSizeCust(ByRef sVal As Single, ByRef dDim As Short)
		' Any dimension other than height, diameter included, writes the width. Sides are stored
		' as absolute values and the diagonal is recomputed: height 3 followed by width -4 gives
		' width 4 and diagonal 5.
		If dDim = ValteLixConsts.SpecObjSizeDim.enSOS_height Then
			mtReqs.sImgDimHeightCust = Math.Abs(sVal)
		Else
			mtReqs.sImgDimWidthCust = Math.Abs(sVal)
		End If
		mtReqs.sImgDimDiaCust = CSng(Math.Sqrt((mtReqs.sImgDimHeightCust ^ 2) + (mtReqs.sImgDimWidthCust ^ 2)))
	End Sub

	Public Sub SetCameraBodyCustLenVal(ByRef sVal As Single)
		' Used only while camera data is off; otherwise GetCameraBodyCustLen returns the camera's
		' body depth.
		mtReqs.sLINOCamBodyCustLen = sVal
	End Sub
	''' <summary>
	''' Must run before any table lookup, since unfilled entries read as 0. Rows 1 to 13 are filled.
	''' Rows 9 to 12 have height 0 and a diameter equal to their width, so a height lookup on them
	''' gives 0.
	''' </summary>
	Public Sub SetupImgFormats()

		'HighestValueOfDimsAssumedIsFormatSize

		'EU Standard for Sensor Sizes
		'EU 1 = 1.8/2.4/3.0
		'EU 2 = 2.4/3.2/4.0
		'EU 3 = 2.66/3.59/4.465
		'EU 4 = 3.3/4.4/5.5
		'EU 5 = 4.8/6.4/8.0
		'EU Specials!!!
		'EU Large Format Camera = 12 x 18 x 21.65
		msImgDims(1, ValteLixConsts.SpecObjSizeDim.enSOS_height) = 1.8
		msImgDims(1, ValteLixConsts.SpecObjSizeDim.enSOS_width) = 2.4
		msImgDims(1, ValteLixConsts.SpecObjSizeDim.enSOS_dia) = 3.0
		msImgDims(2, ValteLixConsts.SpecObjSizeDim.enSOS_height) = 2.4
		msImgDims(2, ValteLixConsts.SpecObjSizeDim.enSOS_width) = 3.2
		msImgDims(2, ValteLixConsts.SpecObjSizeDim.enSOS_dia) = 4.0
		msImgDims(3, ValteLixConsts.SpecObjSizeDim.enSOS_height) = 2.66
		msImgDims(3, ValteLixConsts.SpecObjSizeDim.enSOS_width) = 3.59
		msImgDims(3, ValteLixConsts.SpecObjSizeDim.enSOS_dia) = 4.465
		msImgDims(4, ValteLixConsts.SpecObjSizeDim.enSOS_height) = 3.3
		msImgDims(4, ValteLixConsts.SpecObjSizeDim.enSOS_width) = 4.4
		msImgDims(4, ValteLixConsts.SpecObjSizeDim.enSOS_dia) = 5.5
		msImgDims(5, ValteLixConsts.SpecObjSizeDim.enSOS_height) = 4.8
		msImgDims(5, ValteLixConsts.SpecObjSizeDim.enSOS_width) = 6.4
		msImgDims(5, ValteLixConsts.SpecObjSizeDim.enSOS_dia) = 8.0
		msImgDims(6, ValteLixConsts.SpecObjSizeDim.enSOS_height) = 12.0
		msImgDims(6, ValteLixConsts.SpecObjSizeDim.enSOS_width) = 18.0
		msImgDims(6, ValteLixConsts.SpecObjSizeDim.enSOS_dia) = 21.65
		'USA C-Mount  (Very similar to Standard Format)
		msImgDims(7, ValteLixConsts.SpecObjSizeDim.enSOS_height) = 1.2
		msImgDims(7, ValteLixConsts.SpecObjSizeDim.enSOS_width) = 1.6
		msImgDims(7, ValteLixConsts.SpecObjSizeDim.enSOS_dia) = 2.0
		msImgDims(8, ValteLixConsts.SpecObjSizeDim.enSOS_height) = 6.5
		msImgDims(8, ValteLixConsts.SpecObjSizeDim.enSOS_width) = 8.65
		msImgDims(8, ValteLixConsts.SpecObjSizeDim.enSOS_dia) = 10.8
		msImgDims(9, ValteLixConsts.SpecObjSizeDim.enSOS_height) = 0.0
		msImgDims(9, ValteLixConsts.SpecObjSizeDim.enSOS_width) = 28.672
		msImgDims(9, ValteLixConsts.SpecObjSizeDim.enSOS_dia) = 28.672
		msImgDims(10, ValteLixConsts.SpecObjSizeDim.enSOS_height) = 0.0
		msImgDims(10, ValteLixConsts.SpecObjSizeDim.enSOS_width) = 30.72
		msImgDims(10, ValteLixConsts.SpecObjSizeDim.enSOS_dia) = 30.72
		msImgDims(11, ValteLixConsts.SpecObjSizeDim.enSOS_height) = 0.0
		msImgDims(11, ValteLixConsts.SpecObjSizeDim.enSOS_width) = 31.2
		msImgDims(11, ValteLixConsts.SpecObjSizeDim.enSOS_dia) = 31.2
		msImgDims(12, ValteLixConsts.SpecObjSizeDim.enSOS_height) = 0.0
		msImgDims(12, ValteLixConsts.SpecObjSizeDim.enSOS_width) = 40.96
		msImgDims(12, ValteLixConsts.SpecObjSizeDim.enSOS_dia) = 40.96
		msImgDims(13, ValteLixConsts.SpecObjSizeDim.enSOS_height) = 8.35
		msImgDims(13, ValteLixConsts.SpecObjSizeDim.enSOS_width) = 12.55
		msImgDims(13, ValteLixConsts.SpecObjSizeDim.enSOS_dia) = 15.0
	End Sub
End Module
