' Holds the state behind the standard-lens setup screen: a master list of standard lenses, a
' filtered selection, the current lens and camera adapter, the magnification and the working
' distance derived from it, and a private copy of the camera and sensor requirements.
' SLS_FindStandardLensesALL builds the master collections and defaults the current lens.
' INIStandardLensSetupRead needs both: it takes its default part code from the current lens and
' looks saved part codes up in the master collection, then applies the stored search criteria
' through SLS_FindStandardLensesSel. Magnification changes go through SLS_MagSet followed by
' SLS_CalcFWDFromMag, which fills the FWD, H-front and combined values. The Sync routines display
' those values, and SLS_SetSpecsForStandardLenses pushes them into the Requirements module. Most
' requirement getters and setters defer to the Requirements module while the use-current-sensor
' flag is set, and otherwise read or write the module-local mtReqs.
Imports Microsoft.VisualBasic.Compatibility

Friend Module SystemStandardSetup 'begin 6 Jan 06

    ''' <summary>
    ''' Sentinel meaning no current lens; SLS_FindStandardLensesALL tests mnCurrLens &lt; 0 and then
    ''' defaults it to the first standard lens.
    ''' </summary>
    Const INI_STD_SETUP_CURR_LENS_UNDEF As Integer = -1
    ''' <summary>
    ''' Retro flag as the user set it, stored even for lenses that cannot be reversed, so readers
    ''' combine it with IsLensReversible before using it for FWD or curve calculations.
    ''' </summary>
    Private mbValRetro As Boolean
    ''' <summary>
    ''' H-front value last computed by SLS_CalcFWDFromMag; it is added to the FWD to give
    ''' msValFWDMod.
    ''' </summary>
    Private msValHFront As Single
    ''' <summary>
    ''' CURVES_NUM here makes SLS_FillListStandardLensesSEL prefix each selected lens with its
    ''' number.
    ''' </summary>
    Private mnShowCurvesOptions As ShowCurvesOptions
    ''' <summary>
    ''' Scale factor passed to MagMaxMinModifiedStandard by the range check and info labels;
    ''' CalcMagFWDCurveData uses its own local constant of the same value.
    ''' </summary>
    Const MAG_SCALE_FACTOR As Single = 1

    ''' <summary>
    ''' Restores this screen's settings from the INI sections STDLensSetup, STDCameraData and
    ''' STDLensSetupSearch, then rebuilds the selected lens collection. Each read supplies a
    ''' default, so a missing key still leaves a usable setting.
    ''' </summary>
    Sub INIStandardLensSetupRead()
        Dim tLens As Lenses.LensData

        ' Nothing is read unless HiddenSystemStandardShow returns True; INIStandardLensSetupSave
        ' uses the same guard so reads and writes stay paired.
        If HiddenSystemStandardShow() = False Then
            Exit Sub
        End If

        Dim szSect As String
        Dim sKeyCurrLensValue As String = ""
        Dim sKeyCurrLens As String
        Dim nTemp As Integer
        Dim sTemp As Single
        Dim dCam As Camera
        Dim tStandardLensSearch As StandardLensSearch

        szSect = "STDLensSetup"

        tLens = Lenses.LensGet(mnCurrLens)
        sKeyCurrLens = "STDSetupCurrLensPartCode"
        ' The current lens's own part number is the default, so a missing key keeps the current
        ' lens.
        sKeyCurrLensValue = ReadFromINIString(szSect, sKeyCurrLens, tLens.szPartNos)

        'Current Lens (needed for others)
        If SLS_CurrLensSet(sKeyCurrLensValue) = True Then
            '   currLens in collection
            GetCameraAdaptersForLens(mnCurrLens)
            ' Reached only when the saved part code named a standard lens other than the current
            ' one, because SLS_CurrLensSet returns False for an unknown or unchanged lens; the
            ' allowed adapters were rebuilt for the new lens just above, and the first of them is
            ' the default.
            sKeyCurrLens = "STDSetupCamAdapt"
            nTemp = CInt(ReadFromINIString(szSect, sKeyCurrLens, mcolCameraAdapterForLens.Item(1)))
            ' if camera adapter also in collection then use it
            If mcolCameraAdapterForLens.Contains(CStr(nTemp)) = True Then
                ' The saved adapter is accepted only if the rebuilt collection holds it under its
                ' number as a string key; otherwise the choice GetCameraAdaptersForLens made
                ' stands.
                mnLinoCameraAdapter = nTemp
            End If
        End If

        sKeyCurrLens = "STDSetupObjSizeDimType"
        ' Defaults to the diameter dimension; the value read is converted implicitly to
        ' SpecObjSizeDim.
        ObjSizeDimTypeSet(ReadFromINIString(szSect, sKeyCurrLens, CInt(SpecObjSizeDim.enSOS_dia)))

        sKeyCurrLens = "STDSetupShowCurveOptions"
        ' Default 0 is CURVES_NAMES.
        Call SLS_ShowCurvesOptionsSet(ReadFromINIString(szSect, sKeyCurrLens, CInt(ShowCurvesOptions.CURVES_NAMES)))

        sKeyCurrLens = "STDSetupMag"
        ' Zero is the default and means no saved magnification; only a nonzero value is stored,
        ' and the FWD values are then recalculated so they agree with it.
        sTemp = ReadFromINIString(szSect, sKeyCurrLens, 0.0#)
        If sTemp <> 0 Then
            SLS_MagSet(sTemp)
            SLS_CalcFWDFromMag()
        End If

        sKeyCurrLens = "STDSetupCameraBodyCustVal"
        ' Custom camera body length, default 17.5, stored in mtReqs.sLINOCamBodyCustLen by
        ' SetCameraBodyCustLenSLS.
        SetCameraBodyCustLenSLS(ReadFromINIString(szSect, sKeyCurrLens, 17.5))

        sKeyCurrLens = "STDSetupRetro"
        ' Booleans are stored as integer strings: "0" converts to False and "-1" to True, so retro
        ' defaults off and use-current-sensor defaults on.
        Call SLS_RetroSet(ReadFromINIString(szSect, sKeyCurrLens, "0"))

        sKeyCurrLens = "STDSetupUseCurrSensor"
        Call SLS_UseCurrSensorDataMainFormSet(ReadFromINIString(szSect, sKeyCurrLens, "-1"))

        ' user specified camera data
        szSect = "STDCameraData"
        sKeyCurrLens = "STDCD_HasData"
        ' Whether the user entered specific camera data; when False the camera fields are skipped
        ' and the activation flag is forced to False in the Else branch below.
        mtReqs.bCD_UsingSpecificCameraData = ReadFromINIString(szSect, sKeyCurrLens, "0")

        If mtReqs.bCD_UsingSpecificCameraData = True Then
            ' Each camera field below is read through dCam, taken from mtReqs.DCamera.
            dCam = mtReqs.DCamera

            sKeyCurrLens = "STDCDMaker"
            dCam.Maker = ReadFromINIString(szSect, sKeyCurrLens, "")

            sKeyCurrLens = "STDCDName"
            dCam.CameraName = ReadFromINIString(szSect, sKeyCurrLens, "")

            sKeyCurrLens = "STDCDPartnos"
            dCam.PartNos = ReadFromINIString(szSect, sKeyCurrLens, "")

            sKeyCurrLens = "STDCDLineScan"
            dCam.IsLineScan = CBool(ReadFromINIString(szSect, sKeyCurrLens, "0"))

            sKeyCurrLens = "STDCDAdaptor"
            ' The adapter defaults to the enCA_CMount value.
            dCam.CameraAdaptor = CInt(ReadFromINIString(szSect, sKeyCurrLens, CInt(ValteLixConsts.CyneTiaCameraAdapt.enCA_CMount)))

            sKeyCurrLens = "STDCD_CBD"
            dCam.CameraBodyDepth = ReadFromINIString(szSect, sKeyCurrLens, "")

            sKeyCurrLens = "STDCDSensorHeight"
            dCam.SensorHalfHeight = ReadFromINIString(szSect, sKeyCurrLens, "")

            sKeyCurrLens = "STDCDSensorWidth"
            dCam.SensorHalfWidth = ReadFromINIString(szSect, sKeyCurrLens, "")

            sKeyCurrLens = "STDCDPixelWidth"
            dCam.PixelWidth = ReadFromINIString(szSect, sKeyCurrLens, "")

            ' Releases only the local reference.
            dCam = Nothing

            sKeyCurrLens = "STDCD_UseData"
            ' The activation flag is read only when camera data exists.
            mtReqs.bCD_ActivatedCameraData = ReadFromINIString(szSect, sKeyCurrLens, "0")

        Else
            mtReqs.bCD_ActivatedCameraData = False
        End If
        'NB this only selects one camera, to select "current camera", need to read"CameraCurrItemNo" but 
        'read this in toolform - ensuring that the localINI file controls when " mbUseSpecificCameraData = INICode.ReadFromINIString("CameraData", "CameraCurrUsedForVignet_Y0", "0")" is done - used in tool form


        tStandardLensSearch.Initialize()

        ' Initialize always sets bInitialised, so this block runs on every read, and saved values
        ' override the show-everything defaults Initialize set.
        If tStandardLensSearch.bInitialised = True Then
            szSect = "STDLensSetupSearch"
            sKeyCurrLens = "STDSearchInclude"
            tStandardLensSearch.szInclude = ReadFromINIString(szSect, sKeyCurrLens, "")
            sKeyCurrLens = "STDSearchExclude"
            tStandardLensSearch.szExclude = ReadFromINIString(szSect, sKeyCurrLens, "")

            sKeyCurrLens = "STDSearchSubtypeAll"
            ' Defaults to -1 (True), meaning subtype filtering is off.
            tStandardLensSearch.bShowAllSubTypes = ReadFromINIString(szSect, sKeyCurrLens, "-1")

            Dim nLensSubtypeType As StandardSubTypes
            Dim sTempKeyCurrLens As String
            ' Walks the subtype values 0 to 7, so the keys are STDSearchSubtypeOne0 to
            ' STDSearchSubtypeOne7 and each flag lands in the bShowSubType element of the same
            ' index; reordering StandardSubTypes changes which saved flag belongs to which
            ' subtype.
            For nLensSubtypeType = StandardSubTypes.ROGONAR To StandardSubTypes.FINAL_SPECIALS
                sTempKeyCurrLens = "STDSearchSubtypeOne" & CStr(nLensSubtypeType)
                tStandardLensSearch.bShowSubType(nLensSubtypeType) = ReadFromINIString(szSect, sTempKeyCurrLens, "-1")
            Next

            sKeyCurrLens = "STDSearchMagMax"
            ' STDSearchMagMax holds the least-negative magnification limit and STDSearchMagMin the
            ' most-negative one; zero means no limit, as SearchCriteriaMag treats it.
            tStandardLensSearch.sLimitMagLeastNeg = ReadFromINIString(szSect, sKeyCurrLens, 0.0#)

            sKeyCurrLens = "STDSearchMagMin"
            tStandardLensSearch.sLimitMagMostNeg = ReadFromINIString(szSect, sKeyCurrLens, 0.0#)

        End If
        ' The restored criteria replace the stored ones before the selection is rebuilt from them.
        SLS_SearchParamsSet(tStandardLensSearch)

        ' Rebuilds the selected collections so the plot list reflects the restored criteria.
        SLS_FindStandardLensesSel()

    End Sub

    ''' <summary>
    ''' Writes the keys INIStandardLensSetupRead reads, with booleans converted by INIBoolToIntStr
    ''' to the integer strings the reader expects. Does nothing unless HiddenSystemStandardShow
    ''' returns True.
    ''' </summary>
    Sub INIStandardLensSetupSave()
        Dim tLens As Lenses.LensData
        Dim sKeyCurrLensValue As String
        Dim szSect As String
        Dim sKeyCurrLens As String

        If HiddenSystemStandardShow() = False Then
            Exit Sub
        End If

        tLens = Lenses.LensGet(mnCurrLens)
        sKeyCurrLensValue = tLens.szPartNos
        szSect = "STDLensSetup"
        sKeyCurrLens = "STDSetupCurrLensPartCode"
        WriteToINIString(szSect, sKeyCurrLens, sKeyCurrLensValue)

        sKeyCurrLens = "STDSetupCamAdapt"
        ' Saves this screen's own adapter, not the camera-data adapter that
        ' ReqsGetLINOCameraAdapterSLS may report.
        WriteToINIString(szSect, sKeyCurrLens, CStr(SLS_CAGet))

        sKeyCurrLens = "STDSetupObjSizeDimType"
        WriteToINIString(szSect, sKeyCurrLens, CStr(ObjSizeDimTypeGet))

        sKeyCurrLens = "STDSetupShowCurveOptions"
        WriteToINIString(szSect, sKeyCurrLens, CStr(SLS_ShowCurvesOptionsGet))

        sKeyCurrLens = "STDSetupMag"
        WriteToINIString(szSect, sKeyCurrLens, CStr(SLS_MagGet))

        sKeyCurrLens = "STDSetupCameraBodyCustVal"
        ' GetCameraBodyCustLenSLS returns the camera's body depth while camera data is in use, so
        ' that is the value saved under this key in that case.
        WriteToINIString(szSect, sKeyCurrLens, CStr(GetCameraBodyCustLenSLS))

        sKeyCurrLens = "STDSetupRetro"
        WriteToINIString(szSect, sKeyCurrLens, INIBoolToIntStr(SLS_RetroGet))

        sKeyCurrLens = "STDSetupUseCurrSensor"
        WriteToINIString(szSect, sKeyCurrLens, INIBoolToIntStr(SLS_UseCurrSensorMainFormGet))

        ' user specified camera data
        szSect = "STDCameraData"
        sKeyCurrLens = "STDCD_HasData"
        ' Both camera-data flags are written even when the camera fields below are not.
        WriteToINIString(szSect, sKeyCurrLens, INIBoolToIntStr(mtReqs.bCD_UsingSpecificCameraData))

        sKeyCurrLens = "STDCD_UseData"
        WriteToINIString(szSect, sKeyCurrLens, INIBoolToIntStr(mtReqs.bCD_ActivatedCameraData))

        Dim dCam As Camera = mtReqs.DCamera

        ' This getter reports the main form's flag while the use-current-sensor flag is set, so
        ' whether the camera fields are written can differ from the local flag saved above.
        If ReqsGetCD_UsingSpecificCameraDataSLS() = True Then
            sKeyCurrLens = "STDCDMaker"
            WriteToINIString(szSect, sKeyCurrLens, dCam.Maker)

            sKeyCurrLens = "STDCDName"
            WriteToINIString(szSect, sKeyCurrLens, dCam.CameraName)

            sKeyCurrLens = "STDCDPartnos"
            WriteToINIString(szSect, sKeyCurrLens, dCam.PartNos)

            sKeyCurrLens = "STDCDLineScan"
            WriteToINIString(szSect, sKeyCurrLens, INIBoolToIntStr(dCam.IsLineScan))

            sKeyCurrLens = "STDCDAdaptor"
            WriteToINIString(szSect, sKeyCurrLens, CStr(dCam.CameraAdaptor))

            sKeyCurrLens = "STDCD_CBD"
            WriteToINIString(szSect, sKeyCurrLens, CStr(dCam.CameraBodyDepth))

            sKeyCurrLens = "STDCDSensorHeight"
            WriteToINIString(szSect, sKeyCurrLens, CStr(dCam.SensorHalfHeight))

            sKeyCurrLens = "STDCDSensorWidth"
            WriteToINIString(szSect, sKeyCurrLens, CStr(dCam.SensorHalfWidth))

            sKeyCurrLens = "STDCDPixelWidth"
            WriteToINIString(szSect, sKeyCurrLens, CStr(dCam.PixelWidth))

        End If
        dCam = Nothing

        Dim tStandardLensSearch As StandardLensSearch
        ' If SLS_SearchParamsInit or an INI read has never run, bInitialised is False and no
        ' search keys are written.
        tStandardLensSearch = SLS_SearchParamsGet()

        If tStandardLensSearch.bInitialised = True Then
            szSect = "STDLensSetupSearch"
            sKeyCurrLens = "STDSearchInclude"
            WriteToINIString(szSect, sKeyCurrLens, tStandardLensSearch.szInclude)
            sKeyCurrLens = "STDSearchExclude"
            WriteToINIString(szSect, sKeyCurrLens, tStandardLensSearch.szExclude)
            sKeyCurrLens = "STDSearchSubtypeAll"
            WriteToINIString(szSect, sKeyCurrLens, INIBoolToIntStr(tStandardLensSearch.bShowAllSubTypes))

            Dim nLensSubtypeType As StandardSubTypes
            Dim sTempKeyCurrLens As String
            ' Same key pattern and index order as the read loop.
            For nLensSubtypeType = StandardSubTypes.ROGONAR To StandardSubTypes.FINAL_SPECIALS
                sTempKeyCurrLens = "STDSearchSubtypeOne" & CStr(nLensSubtypeType)
                WriteToINIString(szSect, sTempKeyCurrLens, INIBoolToIntStr(tStandardLensSearch.bShowSubType(nLensSubtypeType)))
            Next
            sKeyCurrLens = "STDSearchMagMax"
            WriteToINIString(szSect, sKeyCurrLens, CStr(tStandardLensSearch.sLimitMagLeastNeg))

            sKeyCurrLens = "STDSearchMagMin"
            WriteToINIString(szSect, sKeyCurrLens, CStr(tStandardLensSearch.sLimitMagMostNeg))

        End If
    End Sub

    ''' <summary>
    ''' Criteria applied by SLS_FindStandardLensesSel(); set through SLS_SearchParamsSet, including
    ''' by the INI read.
    ''' </summary>
    Private mtStandardLensSearch As StandardLensSearch
    'to get these values, need to declare a type and tStandardLensSearch outside of the class, in this module
    Private mtStandardLensSearchBkup As StandardLensSearch
    ''' <summary>
    ''' Filter settings for the standard lens list, where an empty name list or zero limit means no
    ''' restriction. Because bShowSubType is an array, copying the structure copies only the array
    ''' reference, so a copy returned by SLS_SearchParamsGet shares its flags with the stored
    ''' criteria.
    ''' </summary>
    Structure StandardLensSearch
        Public bInitialised As Boolean
        Public szInclude As String
        Public szExclude As String
        Public bShowAllSubTypes As Boolean
        ''' <summary>
        ''' Indexed by StandardSubTypes; consulted only while bShowAllSubTypes is False.
        ''' </summary>
        Public bShowSubType() As Boolean
        ''' <summary>
        ''' Compared by SearchCriteriaMag against the lens's sMagMax and sMagMin; zero disables each
        ''' limit.
        ''' </summary>
        Public sLimitMagMostNeg As Single
        Public sLimitMagLeastNeg As Single
        ''' <summary>
        ''' Focal length limits used by SearchCriteriaEFL, where zero disables each limit.
        ''' </summary>
        Public sLimitEFLHi As Single
        Public sLimitEFLLo As Single
        Public sLimitFWDHi As Single
        Public sLimitFWDLo As Single

        ''' <summary>
        ''' Resets to the show-everything state: empty include and exclude lists, all subtypes
        ''' shown, and a new array with indices 0 to 7, one per StandardSubTypes value, all True.
        ''' The limit fields are left as they were.
        ''' </summary>
        Sub Initialize()
            bInitialised = True
            szInclude = ""
            szExclude = ""
            bShowAllSubTypes = True
            ReDim bShowSubType(7)
            Dim i As Integer
            For i = 0 To 7
                'default all of these = showall,... otherwise everything not selected
                bShowSubType(i) = True
            Next
        End Sub
    End Structure

    ''' <summary>
    ''' Visual Basic Collection indices start at 1.
    ''' </summary>
    Private Const FIRST_LENS_SEQ_NOS As Integer = 1
    Private Const FIRST_CA As Integer = 1
    ''' <summary>
    ''' Master list of standard lenses in lens-table order: the value is the lens number and the key
    ''' its part number. The Seq companion uses the same keys but holds each lens's 0-based
    ''' position, which is its index in the list box SLS_FillListStandardLensesALL fills.
    ''' </summary>
    Private mcolStandardLensesALL As New Collection
    Private mcolStandardLensesALLSeq As New Collection
    ''' <summary>
    ''' Filtered subset built by SLS_FindStandardLensesSel with the same key scheme; its Seq
    ''' companion holds 0-based positions within the selection.
    ''' </summary>
    Private mcolStandardLensesSel As New Collection
    Private mcolStandardLensesSelSeq As New Collection
    ''' <summary>
    ''' Lens number of the current lens, passed to Lenses.LensGet; -1 until
    ''' SLS_FindStandardLensesALL defaults it.
    ''' </summary>
    Private mnCurrLens As Integer = INI_STD_SETUP_CURR_LENS_UNDEF

    ''' <summary>
    ''' Adapter chosen on this screen; GetCameraAdaptersForLens resets it to the first allowed
    ''' adapter whenever it is not allowed for the current lens.
    ''' </summary>
    Private mnLinoCameraAdapter As CyneTiaCameraAdapt = CyneTiaCameraAdapt.enCA_CMount
    ''' <summary>
    ''' Working magnification, negative by the module's convention; 0 means not yet set, which
    ''' SetInitialMagFwd tests.
    ''' </summary>
    Private msValMag As Single = 0.0#
    ''' <summary>
    ''' True makes the requirement getters and setters defer to the Requirements module instead of
    ''' mtReqs.
    ''' </summary>
    Private mbUseCurrSensor As Boolean = True
    ''' <summary>
    ''' Module-local requirements used while the use-current-sensor flag is off.
    ''' </summary>
    Private mtReqs As Requirements.Reqs

    ''' <summary>
    ''' Starts undefined; ObjSizeDimTypeGet turns it into the diameter type on first read.
    ''' </summary>
    Private mnObjSizeDimType As SpecObjSizeDim = SpecObjSizeDim.enSOS_undefined
    ''' <summary>
    ''' FWD computed from the magnification; msValFWDMod below is the same plus the H-front value.
    ''' </summary>
    Private msValFWD As Single = 0.0#
    Private msValFWDMod As Single = 0.0#

    ''' <summary>
    ''' When True, SLS_CheckMagWasInRange clamps the magnification into the lens's shown range.
    ''' </summary>
    Private mbKeepMagInRange As Boolean = True

    ''' <summary>
    ''' Initialises the stored criteria only once, so calling it again keeps any filters already
    ''' set.
    ''' </summary>
    Public Sub SLS_SearchParamsInit()
        If mtStandardLensSearch.bInitialised = False Then
            mtStandardLensSearch.Initialize()
        End If
    End Sub

    Public Function SLS_SearchParamsGet() As StandardLensSearch
        Return mtStandardLensSearch
    End Function

    ''' <summary>
    ''' Replaces the stored criteria; the selection is not rebuilt until SLS_FindStandardLensesSel()
    ''' is called.
    ''' </summary>
    Public Sub SLS_SearchParamsSet(ByVal tSearch As StandardLensSearch)
        mtStandardLensSearch = tSearch
    End Sub

    ''' <summary>
    ''' Converts a 0-based list box index to a 1-based Collection index: list item 0 is collection
    ''' item 1.
    ''' </summary>
    Private COL_LIST_OFFSET As Integer = 1
    ''' <summary>
    ''' Returns True only when the lens passes every filter in turn: include names, exclude names,
    ''' subtypes (skipped while all subtypes are shown) and magnification limits. The first failure
    ''' ends the check.
    ''' </summary>
    Private Function SearchCriteriaApply(ByVal tLens As Lenses.LensData, ByVal tStandardLensSearch As StandardLensSearch) As Boolean
        Dim szLensName As String = tLens.szName
        If SearchCriteriaInclude(szLensName, tStandardLensSearch) = False Then
            Return False
        End If
        If SearchCriteriaExclude(szLensName, tStandardLensSearch) = False Then
            Return False
        End If
        If tStandardLensSearch.bShowAllSubTypes = False Then
            If SearchCriteriaSubTypes(szLensName, tLens.n_LensFamily, tStandardLensSearch) = False Then
                Return False
            End If
        End If
        If SearchCriteriaMag(tLens, tStandardLensSearch) = False Then
            Return False
        End If
        Return True
    End Function

    'lens includes if any names in list match
    'lens names must not include any names in the exclude list
    Private Function SearchCriteriaInclude(ByVal szName As String, ByVal tStandardLensSearch As StandardLensSearch) As Boolean
        Dim nNames As Integer
        'if length of INCLUDE list = 0 then return TRUE (all names included )
        Dim szTempInclude As String = tStandardLensSearch.szInclude.Trim.ToUpper
        If szTempInclude = "" Then
            Return True
        End If

        Dim listparts() As String
        ' Semicolon-separated Like patterns, so wildcards apply: "AB*;CD 5?" keeps names starting
        ' AB, or CD 5 followed by exactly one character.
        listparts = szTempInclude.Split(CChar(";"))

        nNames = listparts.Count - 1
        Dim szLensName As String
        For nNames = 0 To listparts.Count - 1
            szLensName = listparts(nNames).Trim
            If szLensName <> "" Then
                ' A name passes if any one pattern matches the whole name; the first match ends
                ' the search.
                If szName.ToUpper Like szLensName Then
                    Return True
                End If
            End If 'blank condition
        Next
        Return False
    End Function

    Private Function SearchCriteriaExclude(ByVal szName As String, ByVal tStandardLensSearch As StandardLensSearch) As Boolean
        Dim nNames As Integer
        'if length of EXCLUDE list = 0 then return TRUE (no names excluded )
        Dim szTempExclude As String = tStandardLensSearch.szExclude.Trim.ToUpper
        If szTempExclude = "" Then
            Return True
        End If

        Dim listparts() As String
        listparts = szTempExclude.Split(CChar(";"))

        nNames = listparts.Count - 1
        Dim szLensName As String
        For nNames = 0 To listparts.Count - 1
            szLensName = listparts(nNames).Trim
            If szLensName <> "" Then
                ' Any matching pattern rejects the lens; a list with no usable patterns rejects
                ' nothing.
                If szName.ToUpper Like szLensName Then
                    Return False
                End If
            End If 'blank condition
        Next
        Return True
    End Function

    ''' <summary>
    ''' Each limit is checked only if nonzero. With sLimitMagMostNeg -0.5 and a lens sMagMax of -1,
    ''' -0.5 &gt; -1 so the lens is rejected; with sLimitMagLeastNeg -2 and a lens sMagMin of -0.1,
    ''' -2 &lt; -0.1 so it is rejected as well.
    ''' </summary>
    Private Function SearchCriteriaMag(ByVal tLens As Lenses.LensData, ByVal tStandardLensSearch As StandardLensSearch) As Boolean
        If tStandardLensSearch.sLimitMagMostNeg = 0 And tStandardLensSearch.sLimitMagLeastNeg = 0 Then
            Return True
        End If
        If tStandardLensSearch.sLimitMagMostNeg <> 0 Then
            If tStandardLensSearch.sLimitMagMostNeg > tLens.sMagMax Then
                Return False
            End If
        End If
        If tStandardLensSearch.sLimitMagLeastNeg <> 0 Then
            If tStandardLensSearch.sLimitMagLeastNeg < tLens.sMagMin Then
                Return False
            End If
        End If
        Return True
    End Function

    ''' <summary>
    ''' Keeps lenses whose focal length lies within the limits, ignoring any zero limit: with Lo 20
    ''' and Hi 60 a 50 mm lens passes, and a 75 mm lens fails because 60 &lt; 75.
    ''' </summary>
    Private Function SearchCriteriaEFL(ByVal tLens As Lenses.LensData, ByVal tStandardLensSearch As StandardLensSearch) As Boolean
        If tStandardLensSearch.sLimitEFLHi = 0 And tStandardLensSearch.sLimitEFLLo = 0 Then
            Return True
        End If
        If tStandardLensSearch.sLimitEFLHi <> 0 Then
            If tStandardLensSearch.sLimitEFLHi < tLens.s_FocalLen Then
                Return False
            End If
        End If
        If tStandardLensSearch.sLimitEFLLo <> 0 Then
            If tStandardLensSearch.sLimitEFLLo > tLens.s_FocalLen Then
                Return False
            End If
        End If
        Return True
    End Function

    ''' <summary>
    ''' True when any enabled subtype matches. FINAL_SPECIALS matches lenses of family 3; every
    ''' other subtype matches when its StandardLensSubTypesName text starts the lens name. With
    ''' every flag False nothing matches.
    ''' </summary>
    Private Function SearchCriteriaSubTypes(ByVal szLensName As String, ByVal nLensType As Integer, ByVal tStandardLensSearch As StandardLensSearch) As Boolean
        Dim nLensSubtypeType As StandardSubTypes
        For nLensSubtypeType = StandardSubTypes.ROGONAR To StandardSubTypes.FINAL_SPECIALS
            If tStandardLensSearch.bShowSubType(nLensSubtypeType) = True Then
                If nLensSubtypeType = StandardSubTypes.FINAL_SPECIALS Then
                    If nLensType = 3 Then
                        Return True
                    End If
                Else
                    If InStr(szLensName, StandardLensSubTypesName(nLensSubtypeType)) = 1 Then  ' 1 means look only at beginning of string.
                        Return True
                    End If
                End If
            End If
        Next
        Return False
    End Function
#Region "Label setup: Standard Lens selected; Standard lens CA; Spec:SystemTypeRadioButtons(); Spec: Img Size; Camera lens;"
    ''' <summary>
    ''' selects from the collection of all standard lenses the lens at the list item position
    ''' and stores it as the current lens
    ''' </summary>
    ''' <param name="nLstItem">The list item selected (stored as a collection index)</param>
    Sub SLS_CurrLensSet(ByVal nLstItem As Integer)
        ' Maps a master list box index to a lens number: list item 0 reads collection item 1.
        Dim nListItem As Integer
        nListItem = nLstItem + COL_LIST_OFFSET
        mnCurrLens = mcolStandardLensesALL.Item(nListItem)
    End Sub

    ''' <summary>
    ''' if the lens part number is in the collection and is not the current lens,
    ''' then set it as the current lens
    ''' </summary>
    ''' <param name="szPartNos"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Function SLS_CurrLensSet(ByVal szPartNos As String) As Boolean
        Dim nLensToSet As Integer
        ' The part number is looked up as a Collection key. True tells the caller the current lens
        ' actually changed; an unknown part number and the already-current lens both give False
        ' and change nothing.
        If mcolStandardLensesALL.Contains(szPartNos) Then
            nLensToSet = mcolStandardLensesALL.Item(szPartNos)
            If mnCurrLens <> nLensToSet Then
                mnCurrLens = nLensToSet
                Return True
            End If
        End If
        Return False
    End Function

    ''' <summary>
    '''  sets the camera adapter to the lens's allowed camera adapter at list position nLstItem
    ''' </summary>
    ''' <param name="nLstItem">camera adapter item index selected in list</param>
    ''' <remarks></remarks>
    Private Sub SLS_CASet(ByVal nLstItem As Integer)
        ' List index plus one reads mcolCameraAdapterForLens, which GetCameraAdaptersForLens fills
        ' in list order, so the index is valid only while that collection matches the list shown.
        Dim nListItem As Integer
        nListItem = nLstItem + COL_LIST_OFFSET
        mnLinoCameraAdapter = mcolCameraAdapterForLens.Item(nListItem)
    End Sub

    ''' <summary>
    ''' Narrows the adapter to Short for the requirement interfaces and the INI save.
    ''' </summary>
    Private Function SLS_CAGet() As Short
        Return mnLinoCameraAdapter
    End Function

    Function ObjSizeDimTypeGet() As SpecObjSizeDim
        ' An undefined type is replaced by the diameter type and kept, so later reads and the INI
        ' save also see diameter.
        If mnObjSizeDimType = SpecObjSizeDim.enSOS_undefined Then
            mnObjSizeDimType = SpecObjSizeDim.enSOS_dia
        End If
        Return mnObjSizeDimType
    End Function

    Sub ObjSizeDimTypeSet(ByVal nObjSizeDimType As SpecObjSizeDim)
        mnObjSizeDimType = nObjSizeDimType
    End Sub

    Function SLS_FWDGet() As Single
        Return msValFWD
    End Function

    Private Sub SLS_FWDSet(ByVal sVal As Single)
        msValFWD = sVal
    End Sub

    Private Function SLS_FWDModGet() As Single
        Return msValFWDMod
    End Function

    Private Sub SLS_FWDModSet(ByVal sVal As Single)
        msValFWDMod = sVal
    End Sub
    Private Function SLS_HFrontGet() As Single
        Return msValHFront
    End Function

    Private Sub SLS_HFrontSet(ByVal sVal As Single)
        msValHFront = sVal
    End Sub

    Function SLS_MagGet() As Single
        Return msValMag
    End Function

    ''' <summary>
    ''' Zero is refused and the previous magnification kept, because the FWD formulas divide by the
    ''' magnification.
    ''' </summary>
    Sub SLS_MagSet(ByVal sVal As Single)
        If sVal = 0.0# Then
            'alert - cannot be 0 - do not set the magnification
        Else
            msValMag = sVal
        End If
    End Sub

    Function SLS_RetroGet() As Boolean
        Return mbValRetro
    End Function

    Sub SLS_RetroSet(ByVal bVal As Boolean)
        mbValRetro = bVal
    End Sub

    Function SLS_KeepMagInRangeGet() As Boolean
        Return mbKeepMagInRange
    End Function

    Sub SLS_KeepMagInRangeSet(ByVal bVal As Boolean)
        mbKeepMagInRange = bVal
    End Sub

    Function SLS_UseCurrSensorMainFormGet() As Boolean
        Return mbUseCurrSensor
    End Function

    Sub SLS_UseCurrSensorDataMainFormSet(ByVal bVal As Boolean)
        mbUseCurrSensor = bVal
    End Sub

    ''' <summary>
    ''' Values 0 to 2 are saved to the INI as integers; 0 (CURVES_NAMES) is the read default.
    ''' </summary>
    Enum ShowCurvesOptions
        CURVES_NAMES
        CURVES_NUM
        NO_CURVES
    End Enum

    Function SLS_ShowCurvesOptionsGet() As ShowCurvesOptions
        Return mnShowCurvesOptions
    End Function

    Sub SLS_ShowCurvesOptionsSet(ByVal nVal As ShowCurvesOptions)
        mnShowCurvesOptions = nVal
    End Sub

    ''' <summary>
    ''' Values 0 to 7 index StandardLensSearch.bShowSubType and form the INI key suffixes, so their
    ''' order and count must match the eight-element array Initialize creates.
    ''' </summary>
    Enum StandardSubTypes
        ROGONAR
        RODAGON
        APO_RODAGON
        MEVIS
        INSPECX_M
        INSPECX_L
        MACRO
        FINAL_SPECIALS
    End Enum

    ''' <summary>
    ''' Text each subtype is matched against in lens names; values with no Case of their own, the
    ''' first member included, fall to Case Else.
    ''' </summary>
    Function StandardLensSubTypesName(ByVal nType As StandardSubTypes) As String
        Select Case nType
            Case StandardSubTypes.RODAGON
                Return "Rodagon"
            Case StandardSubTypes.APO_RODAGON
                Return "Apo"
            Case StandardSubTypes.MEVIS
                Return "MeVis-"
            Case StandardSubTypes.INSPECX_M
                Return "Inspec.x M"
            Case StandardSubTypes.INSPECX_L
                Return "Inspec.x L"
            Case StandardSubTypes.MACRO
                Return "Macro"
            Case StandardSubTypes.FINAL_SPECIALS
                Return "Special"
            Case Else 'ROGONAR
                Return "Rogonar"
        End Select
    End Function

    ''' <summary>
    ''' Colour per subtype, with the same Case Else fallback as StandardLensSubTypesName.
    ''' </summary>
    Function StandardLensSubTypesColour(ByVal nType As StandardSubTypes) As Color
        Select Case nType
            Case StandardSubTypes.RODAGON
                Return Color.Indigo
            Case StandardSubTypes.APO_RODAGON
                Return Color.RosyBrown
            Case StandardSubTypes.MEVIS
                Return Color.DarkSlateBlue
            Case StandardSubTypes.INSPECX_M
                Return Color.DarkGreen
            Case StandardSubTypes.INSPECX_L
                Return Color.Orange
            Case StandardSubTypes.MACRO
                Return Color.MediumSpringGreen
            Case StandardSubTypes.FINAL_SPECIALS
                Return Color.Black
            Case Else 'ROGONAR
                Return Color.Violet
        End Select
    End Function

    ''' <summary>
    ''' Family 3 is always FINAL_SPECIALS. Otherwise the first value, in declaration order, whose
    ''' name text occurs anywhere in the lens name wins. With no match a message box appears and
    ''' Nothing is returned, which for an enum is 0, the first member.
    ''' </summary>
    Private Function xStandardLensSubTypeFromName(ByVal szName As String, ByVal nLensType As Short) As StandardSubTypes
        Dim tTypes As Array = System.Enum.GetValues(GetType(StandardSubTypes))
        If nLensType = 3 Then
            Return StandardSubTypes.FINAL_SPECIALS
        Else
            Dim nType As Integer
            For Each nType In tTypes
                If InStr(szName, StandardLensSubTypesName(nType)) > 0 Then
                    Return nType
                End If
            Next
            MsgBox("undefined subtype" & szName)
        End If
        Return Nothing
    End Function

    ''' <summary>
    ''' Curve for the current lens with 16 points, since CalcMagFWDCurveData returns nPoints + 1;
    ''' the orientation is the retro setting, applied only to reversible lenses.
    ''' </summary>
    Function SLS_MagFWDCurveDataCurrLens() As PlotMagFWDStandard.PlotStandardCurves
        Dim tLens As Lenses.LensData
        Dim tCurveData As PlotMagFWDStandard.PlotStandardCurves = Nothing
        Dim bReverse As Boolean
        tLens = StandardLensCurrGet()
        bReverse = IsLensReversible(tLens) And SLS_RetroGet()
        tCurveData.tPoints = CalcMagFWDCurveData(tLens, bReverse, 15)
        Return tCurveData
    End Function

    ''' <summary>
    ''' Builds one entry per selected lens in selection order. Each entry always holds the forward
    ''' curve; reversible lenses also get a reversed curve, and the rest reuse the forward array as
    ''' tPointsRev. Returns Nothing when the selection is empty, because the array is only created
    ''' inside the loop.
    ''' </summary>
    Function SLS_MagFWDCurveDataLensesSEL() As PlotMagFWDStandard.PlotStandardCurves()
        Dim tLens As Lenses.LensData
        Dim tCurveData() As PlotMagFWDStandard.PlotStandardCurves = Nothing
        Dim nSels As Integer = mcolStandardLensesSel.Count
        Dim bIsReversed As Boolean
        Dim nLensesSel As Integer
        Dim nSels0 As Integer = 0
        For nLensesSel = 1 To nSels
            'collection is built with tLensData.szPartCodes as the key
            tLens = Lenses.LensGet(mcolStandardLensesSel.Item(nLensesSel))
            bIsReversed = IsLensReversible(tLens) And SLS_RetroGet()
            ' Grows the array by one element per lens and keeps the entries already filled.
            ReDim Preserve tCurveData(nSels0)
            With tCurveData(nSels0)
                .szName = tLens.szName
                .szPartNos = tLens.szPartNos
                .nType = tLens.n_LensFamily
                .nSubType = xStandardLensSubTypeFromName(.szName, .nType)
                ' The forward curve is always computed unreversed; bReversed tells the consumer
                ' which of the two curves applies.
                .tPoints = CalcMagFWDCurveData(tLens, False, 15)

                .bReversed = bIsReversed

                If IsLensReversible(tLens) Then
                    .tPointsRev = CalcMagFWDCurveData(tLens, True, 15)
                Else
                    .tPointsRev = .tPoints
                End If
            End With
            nSels0 = nSels0 + 1
        Next
        Return tCurveData
    End Function

    ''' <summary>
    ''' Returns nPoints + 1 points spaced evenly in log10 of the magnification, running from the
    ''' most-negative shown magnification to the least-negative one, with X the FWD and Y the
    ''' negative magnification. Example: a shown range of -0.01 to -1 with nPoints 2 gives logs 0,
    ''' -1 and -2, so magnifications -1, -0.1 and -0.01.
    ''' </summary>
    Private Function CalcMagFWDCurveData(ByVal tLens As Lenses.LensData, ByVal bIsLensReversed As Boolean, ByVal nPoints As Integer) As System.Drawing.PointF()
        Const sMAG_SCALE_FACTOR As Single = 1.0#
        Dim sMagNeg As Single
        Dim sMagNegMost As Single
        Dim sMagNegMagValShown As Single
        Dim sMagNegLeast As Single
        Dim sMagNegLeastShown As Single
        Dim nPts As Integer
        Dim tPoints() As System.Drawing.PointF
        ' ReDim takes an upper bound, so nPoints 15 gives 16 elements.
        ReDim tPoints(nPoints)

        Dim sTemp As Single
        Dim sValFWD As Single
        Dim sLogHigh As Single
        Dim sLogHighArm As Single
        Dim sMagSFs As Single
        Dim sLogPtArm As Single

        sMagNegLeast = tLens.sMagMin
        sMagNegMost = tLens.sMagMax

        ' Converts the lens's stored magnification range into the shown range for the chosen
        ' orientation; the last two arguments receive the least-negative and most-negative shown
        ' values.
        Call MagMaxMinModifiedStandard(sMAG_SCALE_FACTOR, sMagNegLeast, sMagNegMost,
                                        bIsLensReversed, sMagNegLeastShown, sMagNegMagValShown)

        'safety

        If sMagNegLeastShown = 0.0# Then
            ' A zero value would make Log10 below return negative infinity, so it is raised to
            ' 0.002.
            sMagNegLeastShown = 0.002
        End If

        sTemp = (Math.Abs(sMagNegMagValShown) - Math.Abs(sMagNegLeastShown)) / nPoints 'distance between the points
        ' this must allow for constant centre intercept magnifications
        If tLens.n_LensFamily = CyneTiaLensType.enLT_CCDMacroFixed Then
            sMagNeg = (sMagNegMost + sMagNegLeast) / 2
        End If
        'put last value in for safety
        sMagSFs = sMagNegMagValShown

        sLogHigh = CSng(Math.Log10(Math.Abs(sMagNegLeastShown)))
        sLogHighArm = CSng(Math.Log10(Math.Abs(sMagNegMagValShown)))

        ' Step in log space between adjacent points; the loop subtracts it, walking from the
        ' most-negative end toward the least-negative end.
        sTemp = (sLogHighArm - sLogHigh) / nPoints
        sLogPtArm = sLogHighArm
        For nPts = 0 To nPoints
            ' The sign is restored because magnifications are negative internally.
            sMagSFs = -CSng(10 ^ (sLogPtArm))
            sValFWD = CalcFWDFromMag(tLens, sMagSFs, bIsLensReversed)
            tPoints(nPts).X = sValFWD
            tPoints(nPts).Y = sMagSFs
            sLogPtArm = sLogPtArm - sTemp
        Next
        Return tPoints
    End Function

    ''' <summary>
    ''' Reconciles the stored magnification with the current lens, stores the result and
    ''' recalculates FWD on every path. bInvertMag first replaces the value with its reciprocal.
    ''' Returns True when the value was accepted as given (range checking off, a fixed macro lens,
    ''' or inside the shown range) and False when it was clamped to an end of the range.
    ''' </summary>
    Function SLS_CheckMagWasInRange(ByVal bInvertMag As Boolean, ByVal bCenterMagForMacroLens As Boolean) As Boolean
        Dim tLens As Lenses.LensData
        Dim sValMag As Single
        tLens = StandardLensCurrGet()
        sValMag = SLS_MagGet()

        ' formatting and neg/pos adjustments are done upon retrieval of value in Data pull paths. Internally in program all neg mags
        Dim sMagNegLeast As Single
        Dim sMagNegMost As Single
        Dim sMagNegLeastShown As Single
        Dim sMagNegMagValShown As Single

        sMagNegLeast = tLens.sMagMin
        sMagNegMost = tLens.sMagMax
        Dim bIsReversed As Boolean
        bIsReversed = IsLensReversible(tLens) And SLS_RetroGet()

        ' With range checking off, the value is only inverted if asked and the range lookup is
        ' skipped.
        If SLS_KeepMagInRangeGet() = False Then
            If bInvertMag = True And sValMag <> 0.0# Then sValMag = 1 / sValMag
            GoTo SLSCheckMagWasInRange_InRangeNeg
        End If

        Call MagMaxMinModifiedStandard(MAG_SCALE_FACTOR, sMagNegLeast, sMagNegMost, bIsReversed, sMagNegLeastShown, sMagNegMagValShown)

        ' Fixed macro lenses take the midpoint of the shown range whatever value was stored: -0.5
        ' and -1.5 give -1.
        If tLens.n_LensFamily = CyneTiaLensType.enLT_CCDMacroFixed Then
            sValMag = (sMagNegLeastShown + sMagNegMagValShown) / 2
        End If

        ' Inversion happens before the range test, so the reciprocal is what gets checked: -0.5
        ' inverted becomes -2.
        If bInvertMag = True Then
            If sValMag <> 0.0# Then
                sValMag = 1 / sValMag
            End If
        End If

        'NEGs are passed along 
        If tLens.n_LensFamily = CyneTiaLensType.enLT_CCDMacroFixed Then
            ' Fixed macro lenses skip the range test and count as accepted.
            SLS_MagSet(sValMag)
            SLS_CalcFWDFromMag()
            Return True
        End If

        ' Compared by magnitude. Above the most-negative end's magnitude the value is clamped to
        ' that end; at or below the least-negative end's magnitude it is clamped to that end;
        ' strictly between them it is accepted. With a shown range of -0.1 to -2: -3 becomes -2,
        ' -0.05 becomes -0.1, and -1 is kept.
        If Math.Abs(sValMag) > Math.Abs(sMagNegLeastShown) Then
            If Math.Abs(sValMag) > Math.Abs(sMagNegMagValShown) Then
                sValMag = sMagNegMagValShown
            Else
                GoTo SLSCheckMagWasInRange_InRangeNeg
            End If
        Else
            sValMag = sMagNegLeastShown
        End If

        If sValMag = 0.0# Then
            sValMag = -0.002     'safety = no division by 0 elsewhere.
        End If

        SLS_MagSet(sValMag)
        SLS_CalcFWDFromMag()
        Return False

' Accepted values end here. The store is needed only when inversion changed the value, since
' otherwise the stored magnification already holds it.
SLSCheckMagWasInRange_InRangeNeg:

        If bInvertMag = True Then
            Call SLS_MagSet(sValMag)
        End If

        SLS_CalcFWDFromMag()
        Return True
    End Function

#End Region

#Region "Requirements - Spec Confirmation:  Camera Adapter"

    ' Camera Adapter
    Function ReqsGetLINOCameraAdapterSLS() As Short
        ' Reports the camera-data adapter only when camera data is both present and activated;
        ' otherwise this screen's own adapter.
        If ReqsGetCD_UseCameraDataSLS() = False Then
            Return SLS_CAGet()
        Else
            Return ReqsGetCD_CameraAdapterSLS()
        End If
    End Function

    Function ReqsGetCD_CameraAdapterSLS() As Short
        ' With the use-current-sensor flag set, the main form's camera adapter; otherwise the one
        ' in the local camera record.
        If SLS_UseCurrSensorMainFormGet() = True Then
            Return Requirements.ReqsGetCD_CameraAdapter()
        Else
            Return mtReqs.DCamera.CameraAdaptor
        End If
    End Function

    ''' <summary>
    ''' Takes a list box index, not an adapter number.
    ''' </summary>
    Sub ReqsSetLINOCameraAdapterSLS(ByRef nReqVal As Short)
        SLS_CASet(nReqVal)
    End Sub

    ''' <summary>
    ''' Stored unconditionally, unlike the image-size setters, which do nothing while the
    ''' use-current-sensor flag is set.
    ''' </summary>
    Sub SetCameraBodyCustLenSLS(ByRef sVal As Single)
        mtReqs.sLINOCamBodyCustLen = sVal
    End Sub

    ''' <summary>
    ''' Returns the stored custom length unless camera data is in use, in which case the camera's
    ''' body depth is returned instead.
    ''' </summary>
    Function GetCameraBodyCustLenSLS() As Single
        If ReqsGetCD_UseCameraDataSLS() = False Then
            Return mtReqs.sLINOCamBodyCustLen
        Else
            Return GetCD_CameraBodyCustLenSLS()
        End If
    End Function

    Private Function GetCD_CameraBodyCustLenSLS() As Single
        Return mtReqs.DCamera.CameraBodyDepth
    End Function

    ''' <summary>
    ''' Part numbers of the camera in use: the main form's while the use-current-sensor flag is set,
    ''' else the local camera record's.
    ''' </summary>
    Function GetCD_PartNosSLS() As String
        If SLS_UseCurrSensorMainFormGet() = True Then
            Return Requirements.GetCD_PartNos()
        Else
            Return mtReqs.DCamera.PartNos
        End If
    End Function

    ''' <summary>
    ''' With the flag off, the camera-data flag and mtReqs are passed to the Requirements overload
    ''' instead of relying on the main form's state.
    ''' </summary>
    Function GetSpecImgSizeCustForDisplaySLS(ByRef nDim As Short) As Single
        If SLS_UseCurrSensorMainFormGet() = True Then
            Return Requirements.GetSpecImgSizeCustForDisplay(nDim)
        Else
            Return Requirements.GetSpecImgSizeCustForDisplay(nDim,
                                    ReqsGetCD_UseCameraDataSLS, mtReqs)
        End If
    End Function

    Sub ReqsSetSpecImgSizeCustHeightSLS(ByRef sVal As Single)
        SetSpecImagSizeCustSLS(sVal, 0)
    End Sub
    Sub ReqsSetSpecImgSizeCustWidthSLS(ByRef sVal As Single)
        SetSpecImagSizeCustSLS(sVal, 1)
    End Sub

    ''' <summary>
    ''' Does nothing while the use-current-sensor flag is set. Stores the magnitude, dDim 0 for
    ''' height and any other value for width, then recomputes the diagonal from both: height 3 and
    ''' width 4 give 5.
    ''' </summary>
    Sub SetSpecImagSizeCustSLS(ByRef sVal As Single, ByRef dDim As Short)
        If SLS_UseCurrSensorMainFormGet() = True Then
            Exit Sub
        End If
        If dDim = 0 Then
            mtReqs.sImgDimHeightCust = Math.Abs(sVal)
        Else
            mtReqs.sImgDimWidthCust = Math.Abs(sVal)
        End If

        mtReqs.sImgDimDiaCust = CSng(Math.Sqrt((mtReqs.sImgDimHeightCust ^ 2) + (mtReqs.sImgDimWidthCust ^ 2)))
    End Sub
    ''' <summary>
    ''' The main form's type while the flag is set; with local camera data in use always the custom
    ''' type; otherwise the locally stored type.
    ''' </summary>
    Function ReqsGetSpecImgSizeTypeSLS() As Short
        If SLS_UseCurrSensorMainFormGet() = True Then
            Return Requirements.ReqsGetSpecImgSizeType()
        End If

        If ReqsGetCD_UseCameraDataSLS() = False Then
            Return mtReqs.nSpecImgSizeType
        Else
            Return ReqsGetCD_ImgSizeTypeSLS()
        End If
    End Function

    Private Function ReqsGetCD_ImgSizeTypeSLS() As Short
        Return SpecImgSize.enSIS_a_Cust
    End Function

    ''' <summary>
    ''' With the flag off the value is computed from the local type, the camera-data and line-scan
    ''' flags, and the main form's object-size dimension.
    ''' </summary>
    Function ReqsGetSpecSizeImgValSLS() As Single
        If SLS_UseCurrSensorMainFormGet() = True Then
            Return Requirements.ReqsGetSpecSizeImgVal()
        Else
            Dim nObjSpecSizeDim As Short = Requirements.ReqsGetSpecObjSizeDim()
            Dim bUseCameraData As Boolean = ReqsGetCD_UseCameraDataSLS()
            Dim bIsLineScan As Boolean = ReqsGetSpecImgSizeLineSensorSLS()
            Dim tReqs As Requirements.Reqs = mtReqs
            Return Requirements.GetSpecImgSize(tReqs.nSpecImgSizeType, bUseCameraData, bIsLineScan, nObjSpecSizeDim, tReqs)
        End If
    End Function

    ''' <summary>
    ''' Stores the new type and then recomputes the size value for it from the same inputs
    ''' ReqsGetSpecSizeImgValSLS uses; the flags are read before the With block, so they reflect
    ''' mtReqs as it was before the type changed.
    ''' </summary>
    Sub ReqsSetSpecImgSizeTypeValSLS(ByRef nReqVal As Short)
        ' if this module is not being used as the master value holder
        If SLS_UseCurrSensorMainFormGet() = True Then
            Exit Sub
        End If
        Dim bUseCameraData As Boolean = ReqsGetCD_UseCameraDataSLS()
        Dim bIsLineScan As Boolean = ReqsGetSpecImgSizeLineSensorSLS()
        Dim nObjSpecSizeDim As Short = Requirements.ReqsGetSpecObjSizeDim()

        With mtReqs
            .nSpecImgSizeType = nReqVal
            .sSpecImgSizeVal = Requirements.GetSpecImgSize(.nSpecImgSizeType, bUseCameraData, bIsLineScan, nObjSpecSizeDim, mtReqs)
        End With
    End Sub

    Private Function ReqsGetCD_ImgSizeLineSensorSLS() As Boolean
        Return mtReqs.DCamera.IsLineScan
    End Function

    ''' <summary>
    ''' Does nothing while the flag is set, so the main form's line-scan setting cannot be changed
    ''' from here.
    ''' </summary>
    Sub ReqsSetSpecImgSizeLineSensorSLS(ByRef bLine As Boolean)
        If SLS_UseCurrSensorMainFormGet() = True Then
            Exit Sub
        End If
        mtReqs.bSpecImgIsLineScan = bLine
    End Sub

    ''' <summary>
    ''' When camera data is in use, the camera record decides line scan instead of the stored flag.
    ''' </summary>
    Function ReqsGetSpecImgSizeLineSensorSLS() As Boolean
        If SLS_UseCurrSensorMainFormGet() = True Then
            Return Requirements.ReqsGetSpecImgIsLineScan()
        End If

        If ReqsGetCD_UseCameraDataSLS() = False Then
            Return mtReqs.bSpecImgIsLineScan
        Else
            Return ReqsGetCD_ImgSizeLineSensorSLS()
        End If
    End Function

    Function ReqsGetCD_ActivateCameraDataOptionsSLS() As Boolean
        If SLS_UseCurrSensorMainFormGet() = True Then
            Return Requirements.ReqsGetCD_ActivateCameraDataOptions()
        End If
        Return mtReqs.bCD_ActivatedCameraData
    End Function

    ''' <summary>
    ''' Like the other setters, does nothing while the use-current-sensor flag is set.
    ''' </summary>
    Sub ReqsSetCD_ActivateCameraDataOptionsSLS(ByVal bUse As Boolean)
        If SLS_UseCurrSensorMainFormGet() = True Then
            Exit Sub
        End If
        mtReqs.bCD_ActivatedCameraData = bUse
    End Sub

    Private Function ReqsGetCD_UsingSpecificCameraDataSLS() As Boolean
        If SLS_UseCurrSensorMainFormGet() = True Then
            Return Requirements.ReqsGetCD_UsingSpecificCameraData()
        End If
        Return mtReqs.bCD_UsingSpecificCameraData
    End Function

    ''' <summary>
    ''' Locally, camera data counts as in use only when it has been entered and also activated;
    ''' entered but not activated gives False.
    ''' </summary>
    Private Function ReqsGetCD_UseCameraDataSLS() As Boolean
        If SLS_UseCurrSensorMainFormGet() = True Then
            Return Requirements.ReqsGetCD_UseCameraData()
        End If
        Return ReqsGetCD_UsingSpecificCameraDataSLS() And ReqsGetCD_ActivateCameraDataOptionsSLS()
    End Function

    ' only applies if SLS_UseCurrSensorMainFormGet =False
    Sub SetCameraDataFromListSLS(ByVal nCamera As Integer)
        ' Stores a Clone of the list entry and marks camera data as present; the
        ' use-current-sensor flag is not checked and the activation flag is not set.
        mtReqs.DCamera = CameraData.GetCamera(nCamera).Clone
        mtReqs.bCD_UsingSpecificCameraData = True
    End Sub

    ''' <summary>
    ''' Fills mtReqs with defaults only the first time; a positive custom height or width marks that
    ''' as already done.
    ''' </summary>
    Sub ReqsDefaultSLS()
        'do not default if the values are already set ie it has been run before
        If mtReqs.sImgDimHeightCust > 0.0# Or mtReqs.sImgDimWidthCust > 0.0# Then
            Exit Sub
        End If
        ' These flags are gathered before mtReqs.Initialize, so they reflect mtReqs as it was
        ' before the reset.
        Dim bUseCameraData As Boolean = ReqsGetCD_UseCameraDataSLS()
        Dim bIsLineScan As Boolean = ReqsGetSpecImgSizeLineSensorSLS()
        Dim nObjSpecSizeDim As Short = Requirements.ReqsGetSpecObjSizeDim()
        mtReqs.Initialize()
        With mtReqs
            ' set default values. This is overridden by the ini check percentage

            .nSpecImgSizeType = SpecImgSize.enSIS_f_1_0
            .sSpecImgSizeVal = Requirements.GetSpecImgSize(.nSpecImgSizeType, bUseCameraData, bIsLineScan, nObjSpecSizeDim, mtReqs)

            .bSpecImgIsLineScan = False

            .sImgDimHeightCust = 10.0#
            .sImgDimWidthCust = 10.0#
            ' 10 by 10 gives a diagonal of about 14.14.
            .sImgDimDiaCust = CSng(Math.Sqrt((mtReqs.sImgDimHeightCust ^ 2) + (mtReqs.sImgDimWidthCust ^ 2)))
            mtReqs.sLINOCamBodyCustLen = 10.0#

        End With
    End Sub

    Private Sub zSLS_CalcMagFromFWD()
        Dim tLens As Lenses.LensData
        tLens = Lenses.LensGet(mnCurrLens)
    End Sub

    ''' <summary>
    ''' Recomputes the FWD, the H-front value and their sum from the stored magnification for the
    ''' current lens, so it must follow every magnification change. The H-front choice depends on
    ''' the retro flag alone, while the FWD applies retro only to reversible lenses.
    ''' </summary>
    Private Sub SLS_CalcFWDFromMag()
        Dim tLens As Lenses.LensData
        Dim bIsReversible As Boolean
        Dim sValMag As Single = SLS_MagGet()
        Dim sObjSizeH As Single
        Dim sValHFront As Single
        Dim sValFWDOnPlot As Single
        Dim sValFWD As Single
        tLens = Lenses.LensGet(mnCurrLens)

        sObjSizeH = tLens.s_FocalLen
        sValHFront = 0.0#
        If SLS_RetroGet() = False Then
            sValHFront = LensOM.getOMLensHFront(tLens, sValMag)
        Else
            sValHFront = LensOM.getOMLensHd(tLens, sValMag)
        End If
        sValFWDOnPlot = sObjSizeH * (1 - 1 / sValMag)

        bIsReversible = ValteLixConsts.IsLensReversible(tLens) And SLS_RetroGet()
        sValFWD = CalcFWDFromMag(tLens, sValMag, bIsReversible)

        SLS_FWDSet(sValFWD)
        SLS_HFrontSet(sValHFront)
        ' msValFWDMod is the value SLS_SetSpecsForStandardLenses hands on as the SpecCong value.
        SLS_FWDModSet(sValFWD + sValHFront)
    End Sub

    ''' <summary>
    ''' The on-plot distance is f(1 - 1/m), or the focal length alone when m is 0; it goes to
    ''' Systems.CalcFWD with a zero H-front and the orientation. Example: f 50 and m -0.5 give 50 x
    ''' (1 + 2) = 150 on the plot.
    ''' </summary>
    Private Function CalcFWDFromMag(ByVal tLens As Lenses.LensData, ByVal sMag As Single, ByVal bIsLensReversed As Boolean) As Single
        Dim sObjSizeH As Single = tLens.s_FocalLen
        Dim sValFWD As Single
        Dim sValFWDOnPlot As Single
        Dim sValHFront As Single = 0.0#

        If sMag = 0.0# Then
            sValFWDOnPlot = sObjSizeH
        Else
            sValFWDOnPlot = sObjSizeH * (1 - 1 / sMag)
        End If

        sValFWD = Systems.CalcFWD(tLens, sValFWDOnPlot, sMag, sValHFront, bIsLensReversed)
        Return sValFWD
    End Function

    ''' <summary>
    ''' Packs what the SystemStandardVignet drawing needs: the object-size type, the magnification,
    ''' the current lens's design image size as maximum FOV, and the two sensor dimensions from
    ''' getSensorDimsSLS.
    ''' </summary>
    Function getVigFOVDrgInfo() As SystemStandardVignet.VignetFOVData_Standard
        Dim tFOVData As SystemStandardVignet.VignetFOVData_Standard = Nothing
        tFOVData.nSpecObjSizeDimType = ObjSizeDimTypeGet()
        tFOVData.sMag = SLS_MagGet()
        tFOVData.sFOVMax = StandardLensCurrGet().sImgSizeDesign
        getSensorDimsSLS(tFOVData.sDim, tFOVData.sDim2)
        Return tFOVData
    End Function

    ''' <summary>
    ''' Unpacks FOV data into sensor height, width and diagonal. A zero second dimension marks a
    ''' line sensor: width and diagonal take the first dimension and height is 0. Otherwise height
    ''' and width are the two dimensions and the diagonal is their hypotenuse, e.g. 3 and 4 give 5.
    ''' </summary>
    Sub getFOVData(ByVal tLensFOVData As SystemStandardVignet.VignetFOVData_Standard, ByRef sSensorHeight As Single, ByRef sSensorWidth As Single, ByRef sSensorDia As Single, ByRef sFOVMax As Single)
        sFOVMax = tLensFOVData.sFOVMax
        Dim sDim As Single = tLensFOVData.sDim
        Dim sDim2 As Single = tLensFOVData.sDim2
        If sDim2 = 0.0# Then
            ' line sensor - only one dimension
            sSensorHeight = sDim2
            sSensorWidth = sDim
            sSensorDia = sSensorWidth
        Else
            sSensorHeight = sDim
            sSensorWidth = sDim2
            sSensorDia = CSng(Math.Sqrt((sSensorHeight ^ 2) + (sSensorWidth ^ 2)))
        End If
    End Sub

    ''' <summary>
    ''' Standard image-size types use the table values for dimensions 0 and 1; the custom type uses
    ''' the main form's or the local custom sizes. Line sensors supply only the width, and the
    ''' second dimension is set to 0, the line-sensor marker getFOVData tests. Both results pass
    ''' through Calcs.CnvHalfHeightToDispSize last.
    ''' </summary>
    Private Sub getSensorDimsSLS(ByRef sDim As Single, ByRef sDim2 As Single)
        Dim nImgSizeType As Short = ReqsGetSpecImgSizeTypeSLS()
        Dim bIsLineScan As Boolean = ReqsGetSpecImgSizeLineSensorSLS()
        Dim bUseCameraData As Boolean = ReqsGetCD_UseCameraDataSLS()

        If nImgSizeType <> SpecImgSize.enSIS_a_Cust Then
            sDim = Requirements.GetSpecImgSizeStandardForDisplay(nImgSizeType, 0)
            sDim2 = Requirements.GetSpecImgSizeStandardForDisplay(nImgSizeType, 1)
        Else
            If SLS_UseCurrSensorMainFormGet() = True Then
                If bIsLineScan = False Then
                    sDim = Requirements.GetSpecImgSizeCustForDisplay(SpecObjSizeDim.enSOS_height)
                    sDim2 = Requirements.GetSpecImgSizeCustForDisplay(SpecObjSizeDim.enSOS_width)
                Else
                    sDim = Requirements.GetSpecImgSizeCustForDisplay(SpecObjSizeDim.enSOS_width)
                    sDim2 = 0.0#
                End If
            Else
                If bIsLineScan = False Then
                    sDim = Requirements.GetSpecImgSizeCustForDisplay(SpecObjSizeDim.enSOS_height, bUseCameraData, mtReqs)
                    sDim2 = Requirements.GetSpecImgSizeCustForDisplay(SpecObjSizeDim.enSOS_width, bUseCameraData, mtReqs)
                Else
                    sDim = Requirements.GetSpecImgSizeCustForDisplay(SpecObjSizeDim.enSOS_width, bUseCameraData, mtReqs)
                    sDim2 = 0.0#
                End If
            End If
        End If

        sDim = Calcs.CnvHalfHeightToDispSize(sDim)
        sDim2 = Calcs.CnvHalfHeightToDispSize(sDim2)
    End Sub
#End Region

    ''' <summary>
    ''' Builds the master collections from lenses 1 to LensNos, keeping only families 0 to 3, then
    ''' defaults the current lens if none is set. The collections are never cleared here, so it is
    ''' meant to run once; a repeated part number makes Collection.Add raise an error, because keys
    ''' must be unique.
    ''' </summary>
    Sub SLS_FindStandardLensesALL()
        Const LIST_START_ALLLENS As Integer = 1
        ' Only the standard lens families are added to the ALL standard list (used as master for selected lists)
        Dim nLens As Integer = 0
        Dim nSelected As Integer = 0
        Dim tLens As Lenses.LensData
        Dim szPartNos As String
        For nLens = LIST_START_ALLLENS To Lenses.LensNos()
            tLens = Lenses.LensGet(CShort(nLens))
            If tLens.n_LensFamily = 0 Or tLens.n_LensFamily = 1 Or tLens.n_LensFamily = 3 Or tLens.n_LensFamily = 2 Then
                szPartNos = tLens.szPartNos
                mcolStandardLensesALL.Add(nLens, szPartNos)
                ' nSelected counts from 0, so this stores the lens's list box index under its part
                ' number.
                mcolStandardLensesALLSeq.Add(nSelected, szPartNos)
                nSelected = nSelected + 1
            End If
        Next

        ' First-time default: the first standard lens, with its magnification set to the middle of
        ' its range.
        If mnCurrLens < 0 Then
            mnCurrLens = mcolStandardLensesALL.Item(1)
            SetInitialMagFwd(mnCurrLens)
        End If
    End Sub

    ''' <summary>
    ''' Same first-time default as the end of SLS_FindStandardLensesALL.
    ''' </summary>
    Private Sub zCurrLensDefaultChk()
        If mnCurrLens < 0 Then
            mnCurrLens = mcolStandardLensesALL.Item(1)
            SetInitialMagFwd(mnCurrLens)
        End If
    End Sub


    ''' <summary>
    ''' Rebuilds the selected collections in master order using the stored criteria, giving each
    ''' kept lens its 0-based position in the selection.
    ''' </summary>
    Sub SLS_FindStandardLensesSel()
        Dim nLens As Integer = 0
        Dim nLensesALL As Integer = mcolStandardLensesALL.Count
        Dim nLensAll As Integer = 0
        Dim nSelected As Integer = 0
        Dim szPartCode As String = ""
        mcolStandardLensesSel.Clear()
        mcolStandardLensesSelSeq.Clear()
        Dim tLens As Lenses.LensData
        For nLensAll = 1 To nLensesALL
            nLens = mcolStandardLensesALL.Item(nLensAll)
            tLens = Lenses.LensGet(nLens)
            If SearchCriteriaApply(tLens, mtStandardLensSearch) Then
                szPartCode = tLens.szPartNos
                mcolStandardLensesSel.Add(nLens, szPartCode)
                mcolStandardLensesSelSeq.Add(nSelected, szPartCode)
                nSelected = nSelected + 1
            End If
        Next
    End Sub

    ''' <summary>
    ''' Previews a search: fills the list box with matching names and writes a count message,
    ''' without changing the stored criteria or the selected collections. Cases are tested in order,
    ''' so with a one-lens master list a single match reads "One lens" rather than "All"; 5 matches
    ''' out of 12 read "5 of 12".
    ''' </summary>
    Sub SLS_FindStandardLensesSel(ByVal lstLensesSel As System.Windows.Forms.ListBox, ByVal lblLensSelNos As Label, ByVal tStandardLensSearch As StandardLensSearch)
        Dim nLens As Integer = 0
        Dim nLensesALL As Integer = mcolStandardLensesALL.Count
        Dim nLensAll As Integer = 0
        Dim nSelected As Integer = 0
        lstLensesSel.Items.Clear()

        Dim tLens As Lenses.LensData
        For nLensAll = 1 To nLensesALL
            nLens = mcolStandardLensesALL.Item(nLensAll)
            tLens = Lenses.LensGet(nLens)
            If SearchCriteriaApply(tLens, tStandardLensSearch) = True Then
                lstLensesSel.Items.Add(tLens.szName)
                nSelected = nSelected + 1
            End If
        Next
        Dim szMsg As String = ""
        Select Case nSelected
            Case 0
                szMsg = "No lenses match this search"
            Case 1
                szMsg = "One lens matches this search"
            Case nLensesALL
                szMsg = "All " & nLensesALL & " lenses match this search"
            Case Else
                szMsg = nSelected & " of " & nLensesALL & " lenses match this search"
        End Select
        lblLensSelNos.Text = szMsg
    End Sub

    ''' <summary>
    ''' Lists every master lens in collection order, so list index i matches collection item i + 1
    ''' as COL_LIST_OFFSET assumes, then selects the current lens.
    ''' </summary>
    Public Sub SLS_FillListStandardLensesALL(ByVal lstLenses As ListBox)
        Dim nLens As Integer
        Dim nLensesALL As Integer = mcolStandardLensesALL.Count()
        Dim nLensAll As Integer = 0
        lstLenses.Items.Clear()

        Dim tLens As Lenses.LensData
        For nLensAll = 1 To nLensesALL
            nLens = mcolStandardLensesALL.Item(nLensAll)
            tLens = Lenses.LensGet(CShort(nLens))
            lstLenses.Items.Add(tLens.szName)
        Next

        SLS_SyncListStandardLensesALL(lstLenses)

    End Sub


    ''' <summary>
    ''' The Seq collection maps the current part number to its 0-based list index; a current lens
    ''' missing from the master list leaves the selection unchanged.
    ''' </summary>
    Public Sub SLS_SyncListStandardLensesALL(ByVal lstLenses As ListBox)
        Dim nLensAll As Integer
        Dim szCurrLens As String
        ' The list box selects one lens, depending on which previous activity was
        szCurrLens = StandardLensCurrGet.szPartNos

        If mcolStandardLensesALLSeq.Contains(szCurrLens) = True Then
            nLensAll = mcolStandardLensesALLSeq.Item(szCurrLens)
            lstLenses.SelectedIndex = nLensAll
        End If
    End Sub

    ''' <summary>
    ''' Lists the selected lenses, numbered from 1 in CURVES_NUM mode, and titles the list with the
    ''' selected count against the master count.
    ''' </summary>
    Public Sub SLS_FillListStandardLensesSEL(ByVal lstLensesSel As System.Windows.Forms.ListBox, ByVal lblTitleLensesSel As System.Windows.Forms.Label)
        Dim nLens As Integer
        Dim nLensesSEL As Integer = mcolStandardLensesSel.Count()
        Dim nLensSel As Integer = 0
        Dim szText As String
        Dim nLensesALL As Integer = mcolStandardLensesALL.Count
        lstLensesSel.Items.Clear()

        Dim tLens As Lenses.LensData
        For nLensSel = 1 To nLensesSEL
            nLens = mcolStandardLensesSel.Item(nLensSel)
            tLens = Lenses.LensGet(CShort(nLens))
            If SLS_ShowCurvesOptionsGet() <> ShowCurvesOptions.CURVES_NUM Then
                lstLensesSel.Items.Add(tLens.szName)
            Else
                'same lens may be in different categories (rogonar/apo/...) so number as well to avoid confusion
                lstLensesSel.Items.Add(nLensSel & " " & tLens.szName)
            End If
        Next

        szText = "Lenses shown in FWD/Mag plot"
        szText = szText & " [" & CStr(nLensesSEL) & " of " & CStr(nLensesALL) & "]"
        lblTitleLensesSel.Text = szText
    End Sub

    ''' <summary>
    ''' First rebuilds the allowed adapters for the current lens, which may also reset the current
    ''' adapter, then lists their names in the same order so list indices match SLS_CASet.
    ''' </summary>
    Sub SLS_FillListCameraAdapterForLens(ByRef lstCamAdapters As ListBox)
        Dim nLensAll As Integer
        Dim szCA As String = ""
        GetCameraAdaptersForLens(mnCurrLens)
        Dim nCAForLensAll As Integer = mcolCameraAdapterForLens.Count()
        With lstCamAdapters.Items
            .Clear()
            For nLensAll = 1 To nCAForLensAll
                szCA = ValteLixConsts.GetCameraAdapterName(mcolCameraAdapterForLens.Item(nLensAll))
                .Add(szCA)
            Next
        End With
    End Sub

    ''' <summary>
    ''' Selects the adapter ReqsGetLINOCameraAdapterSLS reports, which is the camera-data adapter
    ''' while camera data is in use; an adapter not allowed for the lens leaves the selection
    ''' unchanged. The list is disabled while camera data options are active.
    ''' </summary>
    Sub SLS_SyncListCameraAdapterForLens(ByRef lstCamAdapters As ListBox)
        Dim nCAForLensAll As Integer

        Dim szCurrCA As String = CStr(ReqsGetLINOCameraAdapterSLS)
        If mcolCameraAdapterSeq.Contains(szCurrCA) = True Then
            nCAForLensAll = mcolCameraAdapterSeq.Item(szCurrCA)
            lstCamAdapters.SelectedIndex = nCAForLensAll
        End If

        lstCamAdapters.Enabled = Not ReqsGetCD_ActivateCameraDataOptionsSLS()
    End Sub

#Region "Labels"
    ''' <summary>
    ''' Writes the current lens's name and part number, its shown magnification range with the
    ''' matching FWD range and, for reversible lenses, its orientation.
    ''' </summary>
    Sub SLS_SyncLensInfo(ByVal lblLensCurr As Label)
        Dim tLens As Lenses.LensData
        Dim sFwdMagMin As Single
        Dim sFwdMagMax As Single
        Dim sValMag As Single
        Dim sValMagMin As Single
        Dim sValMagMax As Single
        Dim sValFWD As Single
        Dim sValFWD_MaxMINMag As Single
        Dim szMagA As String
        Dim szMagB As String
        Dim szText As String = ""
        Dim bIsLensReversible As Boolean
        Dim bIsRetro As Boolean

        tLens = StandardLensCurrGet()
        ' formatting and neg/pos adjustments are done upon retrieval of value in Data pull paths. Internally in program all neg mags
        sValMag = SLS_MagGet()

        sFwdMagMin = tLens.sMagMin
        sFwdMagMax = tLens.sMagMax
        bIsRetro = IsLensReversible(tLens) And SLS_RetroGet()

        ' The fifth output, which CalcMagFWDCurveData calls the least-negative shown value, lands
        ' in sValMagMax and the sixth, the most-negative, in sValMagMin; a FWD is then computed at
        ' each end.
        MagMaxMinModifiedStandard(MAG_SCALE_FACTOR, sFwdMagMin, sFwdMagMax, bIsRetro, sValMagMax, sValMagMin)
        sValFWD = CalcFWDFromMag(tLens, sValMagMin, bIsRetro)
        sValFWD_MaxMINMag = CalcFWDFromMag(tLens, sValMagMax, bIsRetro)

        szMagA = ""
        szMagB = ""

        '''''''''line 1''''''''''''''' 
        'format lens name
        ' always add the [partnos]
        szText = tLens.szName & "  [" & tLens.szPartNos & "]" & vbCrLf

        'FWD(curve range is displayed in mag or MINUS mag
        ' Depending on whether reversible, Minus(min & mag) are switched, according to retro
        If sValMagMin <> 0 Or sValMagMax <> 0 Then
            ' A lens whose stored minimum magnification is 0 is shown as reaching 0x, with the FWD
            ' running to infinity.
            If tLens.sMagMin = 0 Then
                szMagA = "Mag:" & VB6.Format(sValMagMin, "0.0##x") & " to 0x"
                szMagB = "FWD:" & VB6.Format(sValFWD, "0mm") & " to infinity"
            Else
                szMagA = "Mag:" & VB6.Format(sValMagMin, "0.0##x") & " to " & VB6.Format(sValMagMax, "0.0##x")
                szMagB = "FWD:" & VB6.Format(sValFWD, "0mm") & " to " & VB6.Format(sValFWD_MaxMINMag, "0mm")
            End If
        End If

        szText = szText & szMagA & "    " & szMagB
        bIsLensReversible = IsLensReversible(tLens)
        ' The orientation line is added only when the lens can be reversed.
        If bIsLensReversible Then
            If bIsRetro Then
                szText = szText & vbCrLf & "Reversed"
            Else
                szText = szText & vbCrLf & "Standard orientation"
            End If
        End If


        lblLensCurr.Text = szText
    End Sub

    ''' <summary>
    ''' Short magnification range text for any lens, prefixed "retro: " when a reversible lens is
    ''' reversed and "mag: " otherwise; only the prefix is returned when both shown ends are 0.
    ''' </summary>
    Function SLS_LensInfoMagRange(ByVal tLens As Lenses.LensData) As String
        Dim szInfo As String = "mag: "
        Dim sMagFwdMin As Single = tLens.sMagMin
        Dim sMagFwdMax As Single = tLens.sMagMax
        Dim bIsLensReversible As Boolean
        Dim bIsRetro As Boolean

        Dim sMagMin As Single
        Dim sMagMax As Single
        bIsRetro = IsLensReversible(tLens) And SLS_RetroGet()

        ' Same argument order as in SLS_SyncLensInfo, so sMagMax receives the fifth output and
        ' sMagMin the sixth.
        MagMaxMinModifiedStandard(MAG_SCALE_FACTOR, sMagFwdMin, sMagFwdMax, bIsRetro, sMagMax, sMagMin)

        bIsLensReversible = IsLensReversible(tLens)
        If bIsLensReversible Then
            If bIsRetro Then
                szInfo = "retro: "
            End If
        End If

        If sMagMin <> 0.0# Or sMagMax <> 0.0# Then
            If sMagMax = 0.0# Then
                szInfo = szInfo & PlotMagFWDStandard.FormatMag(sMagMin, "x") & " to 0x"
            Else
                szInfo = szInfo & PlotMagFWDStandard.FormatMag(sMagMin, "x") & " to " & PlotMagFWDStandard.FormatMag(sMagMax, "x")
            End If
        End If

        Return szInfo
    End Function

    Sub SLS_SyncFWD(ByVal txt As System.Windows.Forms.TextBox)
        txt.Text = VB6.Format(SLS_FWDGet(), "0.0#mm")
    End Sub

    ''' <summary>
    ''' Shows the on-plot FWD and the H-front value separately, and their sum on the second label.
    ''' </summary>
    Sub SLS_SyncFWD(ByVal lblFWDVal As Label, ByVal lblFWDValFinal As Label)
        lblFWDVal.Text = "FWD(on plot): " & VB6.Format(SLS_FWDGet(), "0.0#mm") & vbNewLine & "H[Front]: " & VB6.Format(SLS_HFrontGet, "0.0#mm")
        lblFWDValFinal.Text = "FWD = H[Front]+FWD(on plot): " & VB6.Format(SLS_FWDModGet, "0.0#mm")
    End Sub

    Sub SLS_SyncMag(ByVal txt As System.Windows.Forms.TextBox)
        ' formatting and neg/pos adjustments are done upon retrieval of value in Data pull paths. Internally in program all neg mags
        txt.Text = VB6.Format(SLS_MagGet(), "0.0###x")
    End Sub

    ''' <summary>
    ''' The check box is enabled only for reversible lenses but always shows the stored retro flag,
    ''' which can be set for a lens that cannot use it.
    ''' </summary>
    Sub SLS_SyncRetro(ByVal chkBox As CheckBox, ByVal lbl As Label)
        Dim tLens As Lenses.LensData
        Dim bIsLensReversed As Boolean
        Dim bIsLensReversible As Boolean
        tLens = StandardLensCurrGet()
        bIsLensReversible = IsLensReversible(tLens)
        bIsLensReversed = SLS_RetroGet()
        With chkBox
            .Enabled = bIsLensReversible
            If bIsLensReversed = True Then
                .CheckState = CheckState.Checked
            Else
                .CheckState = CheckState.Unchecked
            End If

        End With

    End Sub

    Sub SLS_SyncKeepMagInRange(ByVal chkBox As CheckBox)
        If SLS_KeepMagInRangeGet() = True Then
            chkBox.CheckState = CheckState.Checked
        Else
            chkBox.CheckState = CheckState.Unchecked
        End If
    End Sub

    Sub SLS_SyncUseCurrSensor(ByVal chkBox As CheckBox)
        If SLS_UseCurrSensorMainFormGet() = True Then
            chkBox.CheckState = CheckState.Checked
        Else
            chkBox.CheckState = CheckState.Unchecked
        End If
    End Sub

    Sub SLS_SyncUseCurrSensorPnl(ByVal pnl As Panel)
        pnl.Enabled = Not SLS_UseCurrSensorMainFormGet()
    End Sub

    ''' <summary>
    ''' Always returns True and leaves the failure text arguments unchanged.
    ''' </summary>
    Function SLS_CheckChangeSensorDims(ByVal nLens As Integer, ByVal nCameraAdapter As Integer,
                            ByRef szFail As String, ByRef szFailTitle As String) As Boolean
        Return True
    End Function

#End Region

    ''' <summary>
    ''' Pushes this screen's results into the Requirements module: SpecCong type 0 with the
    ''' FWD-plus-H-front value, object type 1, the object-size dimension and the magnification.
    ''' While the use-current-sensor flag is off, the local camera and image-size settings are
    ''' copied too. The adapter and body length are always copied.
    ''' </summary>
    Sub SLS_SetSpecsForStandardLenses()
        With mtReqs
            Requirements.ReqsSetSpecCongType(0)
            Requirements.ReqsSetSpecCongVal(SLS_FWDModGet)

            Requirements.ReqsSetSpecObjType(1)
            ' The object-size dimension is copied only when the main form is not set to line scan.
            If Requirements.ReqsGetSpecImgIsLineScan() = False Then
                Requirements.ReqsSetSpecObjSizeDim(ObjSizeDimTypeGet)
            End If

            Requirements.ReqsSetSpecObjSize_Mag(SLS_MagGet())
            If SLS_UseCurrSensorMainFormGet() = False Then
                Requirements.ReqsSetCD_ActivateCameraDataOptions(ReqsGetCD_ActivateCameraDataOptionsSLS)
                If Requirements.ReqsGetCD_ActivateCameraDataOptions() = True Then
                    ' Finds the list camera matching these part numbers and this adapter and makes
                    ' it the main form's camera data.
                    Dim nCamera As Integer = CameraData.CameraForPartNos(GetCD_PartNosSLS, CStr(ReqsGetCD_CameraAdapterSLS))
                    Requirements.SetCameraDataFromList(nCamera)
                End If

                Requirements.ReqsSetSpecImgSizeLineSensor(ReqsGetSpecImgSizeLineSensorSLS())
                Requirements.ReqsSetSpecImgSizeTypeVal(ReqsGetSpecImgSizeTypeSLS)
                ' Custom sizes are copied only when camera data is not in use and the custom type
                ' is selected.
                If ReqsGetCD_UseCameraDataSLS() = False Then
                    ' if not using camera data then use the user entered values = and check it was the custom entry option selected
                    If ReqsGetSpecImgSizeTypeSLS() = SpecImgSize.enSIS_a_Cust Then
                        Requirements.ReqsSetSpecImgSizeCustHeight(GetSpecImgSizeCustForDisplaySLS(SpecObjSizeDim.enSOS_height))
                        Requirements.ReqsSetSpecImgSizeCustWidth(GetSpecImgSizeCustForDisplaySLS(SpecObjSizeDim.enSOS_width))
                    End If
                End If
            End If

            'even if using the camera data then safety set if required - but set it anyway
            Requirements.ReqsSetLINOCameraAdapter(ReqsGetLINOCameraAdapterSLS())
            Dim sCameraBodypDepthCust As Single = GetCameraBodyCustLenSLS()
            ' A non-positive body length is replaced by 1.
            If sCameraBodypDepthCust <= 0 Then
                Requirements.SetCameraBodyCustLenVal(1)
            Else
                Requirements.SetCameraBodyCustLenVal(sCameraBodypDepthCust)
            End If

        End With

    End Sub

#Region "see which values this can be used for"

    ''' <summary>
    ''' Puts the current lens number and names and the adapter number and name in the form title.
    ''' </summary>
    Sub SLS_DebugValues(ByVal frm As Form)

        frm.Text = mnCurrLens & " " & Lenses.LensGet(mnCurrLens).szName & "  " _
        & StandardLensCurrGet.szName & "     " & mnLinoCameraAdapter & "  " & ValteLixConsts.GetCameraAdapterName(mnLinoCameraAdapter)

    End Sub

#End Region

    'When a lens is selected, go to first MagFWD and set mag to the centre of the lens range
    Private Sub SetInitialMagFwd(ByVal nLens As Integer)
        ' Sets the magnification to the midpoint of the lens's range only while both magnification
        ' and FWD are still 0. Example: sMagMax -1 and sMagMin -0.1 give -0.55.
        Dim sValMag As Single
        Dim sValFWD As Single
        Dim tLens As Lenses.LensData
        sValMag = SLS_MagGet()
        sValFWD = SLS_FWDGet()
        ' Do not set the values if this has been done before
        If sValMag = 0.0# And sValFWD = 0.0# Then
            tLens = Lenses.LensGet(nLens)
            sValMag = (tLens.sMagMax + tLens.sMagMin) / 2
            SLS_MagSet(sValMag)
            SLS_CalcFWDFromMag()
        End If
    End Sub

    'always returns a value as the current lens is always defaulted.
    Private Function StandardLensCurrGet() As Lenses.LensData
        ' mnCurrLens must already be set; SLS_FindStandardLensesALL defaults it.
        Return Lenses.LensGet(mnCurrLens)
    End Function

    ''' <summary>
    ''' Adapters allowed for the current lens, keyed by adapter number as text: this collection
    ''' holds the adapter number in list order, and the Seq collection its 0-based list index.
    ''' </summary>
    Private mcolCameraAdapterForLens As New Collection
    Private mcolCameraAdapterSeq As New Collection
    ' goes through the camera adapters and when one is legally associated with a particular lens, then includes it as a possible camera adapter for display
    Private Sub GetCameraAdaptersForLens(ByVal nLens As Integer)
        ' Highest adapter number tested; adapters 0 to 7 are checked in order.
        Dim nCAsingle As Integer = 7
        Dim nCurrCAIndex As Integer = mnLinoCameraAdapter
        Dim bCurrCAHasLens As Boolean = False

        ' Both collections are rebuilt from empty, so their indices always describe the list for
        ' this lens.
        mcolCameraAdapterForLens.Clear()
        mcolCameraAdapterSeq.Clear()

        'retrieve all the camera adapters for a single lens
        Dim tLens As Lenses.LensData
        Dim sPartNos As String
        'this is the standard lens
        tLens = Lenses.LensGet(nLens)
        ' new indexing where collection is created in the sequence for the listbox
        ' when there is a change of lens, a new collection is initialised with new collection indexing, reflecting the change in lens
        ' therefore each lens has a new indexing for the listbox.
        ' when an item is selected in the listbox, the current collection is ONLY referenced. Therefore the index will always reference the correct item
        Dim nCADisplayedNo As Integer
        Dim nCASelectedToShow As CyneTiaCameraAdapt
        Dim nLensType As CyneTiaLensType

        nLensType = tLens.n_LensFamily
        nCADisplayedNo = 0
        For nCASelectedToShow = 0 To nCAsingle
            'returns whether camera adapter can be used with the Lens
            If ValteLixConsts.IsLensOKForCameraAdapter(nCASelectedToShow, tLens) = True Then
                sPartNos = CStr(nCASelectedToShow)
                mcolCameraAdapterForLens.Add(nCASelectedToShow, sPartNos)
                mcolCameraAdapterSeq.Add(nCADisplayedNo, sPartNos)
                nCADisplayedNo = nCADisplayedNo + 1

                ' if the current standard lens has the same camera adaptor no, then mnLinoCameraAdapter is OK
                If nCASelectedToShow = mnLinoCameraAdapter Then
                    bCurrCAHasLens = True
                End If

            End If
        Next
        'The camera adapter used is no longer correct to use for the lens, therefore reset it.
        If bCurrCAHasLens = False Then
            ' The current adapter is replaced by the first allowed one when it is not allowed;
            ' with none allowed a message box is shown and the adapter stays as it was.
            If mcolCameraAdapterForLens.Count > 0 Then
                mnLinoCameraAdapter = mcolCameraAdapterForLens.Item(1)
            Else
                MsgBox(nLens & vbTab & tLens.szName & vbTab & "no CA's")
            End If
        End If

    End Sub
End Module
'end 6 Jan 06
