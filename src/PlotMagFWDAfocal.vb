' Plots afocal lens systems on a chart of free working distance (FWD) against the log of
' magnification, and picks out the systems that fall inside tolerance windows around a target FWD
' and magnification. PlotAfocalDataSetup copies the afocal lenses from Lenses into mtPlotAfocals,
' and that array must be filled before any search or plot. CalcSysInLimits builds the windows from
' an AfocalConstraints value, keeps the passing systems in mtPlotAfocalsInLim and sorts them by a
' merit value from Calcs. AfocalSolutionsDisplay then lists those systems under a count cap.
' PlotAfocalMagFWD draws the chart and records the scale factors, the marker rectangles and the
' button rectangles that PlotHitCheckSystems and PlotHitCheckButtons later test clicks against.
' The limits are stored as indexes into fixed value tables, can be staged through a temporary
' copy, and feed both the combo boxes and the window arithmetic.
Partial Module PlotMagFWDAfocal

    ''' <summary>
    ''' Holds the search limits. nLimFWDType decides which pair of FWD indexes applies, millimetres
    ''' or fractions, and bInitialised lets LimitsSetup load defaults just once.
    ''' </summary>
    Public Structure AfocalConstraints
        Public bInitialised As Boolean
        Public nLimFWDType As AfocalLimFWDType
        Public nLimFWDMinMM As Integer
        Public nLimFWDMaxMM As Integer
        Public nLimFWDMinPC As Integer
        Public nLimFWDMaxPC As Integer
        Public nLimMAG As Integer
        ''' <summary>
        ''' Serves both as the list cap and as the selected index of the combo filled by
        ''' FillComboAfocalMaxNos, where index 0 is "All solutions".
        ''' </summary>
        Public nAfocalMaxNos As Integer
        Public bAfocalMaxNosMivanexOnly As Boolean

        ''' <summary>
        ''' The limit fields hold indexes into the value arrays below, not the values themselves.
        ''' These defaults give -15mm/+40mm, -10%/+15%, magnification +/-15%, and up to three Mivanex
        ''' systems counted.
        ''' </summary>
        Sub Initialize()
            ' LimitsSetup calls this only while bInitialised is False, so limits loaded or edited
            ' later are not overwritten by these defaults.
            nLimFWDType = AfocalLimFWDType.ALFWD_DEFAULT
            nLimFWDMinPC = 2
            nLimFWDMaxPC = 3
            nLimFWDMinMM = 2
            nLimFWDMaxMM = 5
            nLimMAG = 3
            nAfocalMaxNos = 3
            bAfocalMaxNosMivanexOnly = True
            bInitialised = True
        End Sub
    End Structure          ' AfocalConstraints
    ' For Limit combo values of FWD & MAG

#Region "Par tinit"
    ''' <summary>
    ''' The live limits, read by the SystemsAfocal accessors and by the public window routines
    ''' FWDMaxMinModifedAfocal and MagMaxMinModifiedAfocal.
    ''' </summary>
    Private mtAfocalLims As AfocalConstraints             '  Afocal limits setup values
    ''' <summary>
    ''' Staged copy of the limits. LimValuesTempStore fills it and LimValuesTempApply copies it over
    ''' the live limits, so edits can be held back until applied.
    ''' </summary>
    Private mtAfocalLimsTemp As AfocalConstraints         '  Afocal limits setup values

    ''' <summary>
    ''' Millimetre offsets chosen by index. For example, index 2 of the minimum table is 15 mm,
    ''' which is taken off the target FWD.
    ''' </summary>
    Private msFWDValMinMM() As Single = {5.0F, 10.0F, 15.0F, 20.0F, 25.0F, 30.0F}
    Private msFWDValMaxMM() As Single = {5.0F, 10.0F, 15.0F, 20.0F, 30.0F, 40.0F, 50.0F, 60.0F, 80.0F, 100.0F, 120.0F}
    ''' <summary>
    ''' Cached upper bound of the matching table, worked out on the first lookup. A value of 0 means
    ''' it is not yet known.
    ''' </summary>
    Private mnFWDValsMinMM As Integer = 0
    Private mnFWDValsMaxMM As Integer = 0
    ''' <summary>
    ''' Fractions, not percentages: 0.1 means 10%. The "0%" format in FillComboFWDLim multiplies by
    ''' 100 for display.
    ''' </summary>
    Private msFWDValMinPC() As Single = {0.01F, 0.05F, 0.1F, 0.15F, 0.2F, 0.25F, 0.3F, 0.4F, 0.5F}
    Private msFWDValMaxPC() As Single = {0.01F, 0.05F, 0.1F, 0.15F, 0.2F, 0.25F, 0.3F, 0.4F, 0.5F, 0.6F, 0.75F, 1.0F}
    Private mnFWDValsMinPC As Integer = 0
    Private mnFWDValsMaxPC As Integer = 0
    ''' <summary>
    ''' Fractional magnification tolerances, each applied both above and below the target.
    ''' </summary>
    Private msMagVals() As Single = {0.01F, 0.05F, 0.1F, 0.15F, 0.2F, 0.25F, 0.3F, 0.35F, 0.4, _
                        0.45F, 0.5F}
    Private mnMagVals As Integer = 0

    ''' <summary>
    ''' In DEFAULT mode the target FWD is checked against each lens's own FWD range from its file.
    ''' In MM and PERCENT modes a window is built around the target and the lens FWD is checked
    ''' against that window.
    ''' </summary>
    Public Enum AfocalLimFWDType As Integer
        ALFWD_DEFAULT = 0
        ALFWD_MM = 1
        ALFWD_PERCENT = 2
    End Enum

#End Region    ' Private init

#Region "Par tData"

    ''' <summary>
    ''' Gets and sets the whole structure by value, so editing the returned copy changes nothing
    ''' until it is assigned back.
    ''' </summary>
    Public Property LimValues() As AfocalConstraints
        Get
            Return mtAfocalLims
        End Get
        Set(ByVal inLimVals As AfocalConstraints)
            mtAfocalLims = inLimVals
        End Set
    End Property

    ''' <summary>
    ''' Has no effect once the live limits are initialised, so it can be called before every use.
    ''' </summary>
    Public Sub LimitsSetup()
        If mtAfocalLims.bInitialised = False Then
            mtAfocalLims.Initialize()
        End If

    End Sub

#End Region    ' Par tData

#Region "ItemsInLimits"

    ''' <summary>
    ''' Holds an edited set of limits without touching the live ones that the accessors read.
    ''' </summary>
    Public Sub LimValuesTempStore(ByVal tLimValues As AfocalConstraints)
        mtAfocalLimsTemp = tLimValues
    End Sub
    ''' <summary>
    ''' Goes through the LimValues setter, so the whole staged structure, bInitialised included,
    ''' replaces the live limits.
    ''' </summary>
    Public Sub LimValuesTempApply()
        LimValues = mtAfocalLimsTemp
    End Sub

#End Region     '  Par ItemsInLimits

#Region "ItemsInLimitsEdit"

    ''' <summary>
    ''' When True, only systems of family enLT_Mivanex count toward the cap in
    ''' AfocalSysOverMaxNosLims.
    ''' </summary>
    Public Function SystemsAfocalMaxOptemsOnly() As Boolean
        Return mtAfocalLims.bAfocalMaxNosMivanexOnly
    End Function

    ''' <summary>
    ''' Returns the stored cap. AfocalSolutionsDisplay treats a value of 0 or less as a cap of 500.
    ''' </summary>
    Public Function SystemsAfocalMax() As Integer
        Return mtAfocalLims.nAfocalMaxNos
    End Function

    ''' <summary>
    ''' Returns the tolerance fraction rather than its index, for example 0.15 for the default index
    ''' 3.
    ''' </summary>
    Public Function SystemsAfocalMagRange() As Single
        Return MagLimVal(mtAfocalLims.nLimMAG)
    End Function

    ''' <summary>
    ''' Example in MM mode with the default 15/40 mm: a target of 100 gives a window of 85 to 140,
    ''' so a lens at 120 mm passes and one at 150 mm fails.
    ''' </summary>
    Public Function IsSuitableLensFWDAfocal(ByVal sFWDTheory As Single, ByVal sFWDLens As Single, _
            ByVal sFWDLensMin As Single, ByVal sFWDLensMax As Single, _
            ByVal nAfocalFWDLimType As AfocalLimFWDType) As Boolean
        Dim sFWDMaxMod As Single
        Dim sFWDMinMod As Single

        ' In DEFAULT mode the window stays at 0, and the private overload does not read it in that
        ' mode.
        Select Case nAfocalFWDLimType
            Case AfocalLimFWDType.ALFWD_DEFAULT
            Case AfocalLimFWDType.ALFWD_MM
                ' The window comes from the stored live limits through the public
                ' FWDMaxMinModifedAfocal, whatever mode is passed in.
                FWDMaxMinModifedAfocal(sFWDTheory, sFWDMinMod, sFWDMaxMod)
            Case AfocalLimFWDType.ALFWD_PERCENT
                FWDMaxMinModifedAfocal(sFWDTheory, sFWDMinMod, sFWDMaxMod)
       End Select

        Return IsSuitableLensFWDAfocal(sFWDTheory, sFWDLens, sFWDMinMod, sFWDMaxMod, _
            sFWDLensMin, sFWDLensMax, nAfocalFWDLimType)
    End Function
    Private Function IsSuitableLensFWDAfocal(ByVal sFWDTheory As Single, ByVal sFWDLens As Single, _
            ByVal sFWDMinMod As Single, ByVal sFWDMaxMod As Single, _
            ByVal sFWDLensMin As Single, ByVal sFWDLensMax As Single, _
            ByVal nAfocalFWDLimType As AfocalLimFWDType) As Boolean

        ' A mode outside the three enum values falls out of the Select, and the function returns
        ' False, the default result of a Boolean function.
        Select Case nAfocalFWDLimType
            Case AfocalLimFWDType.ALFWD_DEFAULT
                ' The roles are swapped here: the target must lie in the lens's file range. For
                ' example, a file range of 80 to 120 accepts a target of 100.
                If sFWDTheory >= sFWDLensMin And sFWDTheory <= sFWDLensMax Then
                    Return True
                End If
                Return False
            Case AfocalLimFWDType.ALFWD_MM
                ' Bounds are inclusive, so a lens FWD exactly at the minimum or the maximum of the
                ' window passes.
                If sFWDLens >= sFWDMinMod And sFWDLens <= sFWDMaxMod Then
                    Return True
                End If
                Return False
            Case AfocalLimFWDType.ALFWD_PERCENT
                ' Same inclusive test as MM mode. Only the way the window was built differs.
                If sFWDLens >= sFWDMinMod And sFWDLens <= sFWDMaxMod Then
                    Return True
                End If
                Return False
        End Select

    End Function

    ''' <summary>
    ''' Reads both the mode and the offsets from the stored live limits. In DEFAULT mode neither
    ''' output is written, so callers keep what they held, which is 0 for fresh locals.
    ''' </summary>
    Public Sub FWDMaxMinModifedAfocal(ByVal sFWDIn As Single, ByRef sFWDMinOut As Single, ByRef sFWDMaxOut As Single)
        Select Case SystemsAfocalFWDType()
            Case AfocalLimFWDType.ALFWD_MM
                sFWDMinOut = sFWDIn - SystemsAfocalFWDMinMM()
                sFWDMaxOut = sFWDIn + SystemsAfocalFWDMaxMM()
            Case AfocalLimFWDType.ALFWD_PERCENT
                ' Example with the defaults of 10% and 15%: a target of 100 gives 100 × 0.9 = 90
                ' and 100 × 1.15 = 115.
                sFWDMinOut = sFWDIn * (1.0F - SystemsAfocalFWDMinPC())
                sFWDMaxOut = sFWDIn * (1.0F + SystemsAfocalFWDMaxPC())
        End Select
    End Sub
    ''' <summary>
    ''' Does the same arithmetic with the limits passed in. GetCurrLimits and Plot02aFWDMagLimits
    ''' use it, so the search and the drawing follow the limits being worked with rather than the
    ''' stored ones.
    ''' </summary>
    Private Sub FWDMaxMinModifedAfocal(ByVal sFWDIn As Single, ByRef sFWDMinOut As Single, ByRef sFWDMaxOut As Single, _
            ByVal tAfocalLims As AfocalConstraints)
        Select Case tAfocalLims.nLimFWDType
            Case AfocalLimFWDType.ALFWD_MM
                sFWDMinOut = sFWDIn - FWDLimMinValMM(tAfocalLims.nLimFWDMinMM)
                sFWDMaxOut = sFWDIn + FWDLimMaxValMM(tAfocalLims.nLimFWDMaxMM)
            Case AfocalLimFWDType.ALFWD_PERCENT
                sFWDMinOut = sFWDIn * (1.0F - FWDLimMinValPC(tAfocalLims.nLimFWDMinPC))
                sFWDMaxOut = sFWDIn * (1.0F + FWDLimMaxValPC(tAfocalLims.nLimFWDMaxPC))
        End Select
    End Sub

    ''' <summary>
    ''' Example: a target of 20 with a tolerance of 0.15 gives bounds of 17 and 23, so a lens at −18
    ''' passes because its absolute value is compared.
    ''' </summary>
    Public Function IsLensInGoodMagRangeAfocal(ByVal sMagTheory As Single, ByVal sMagLens As Single) As Boolean
        Dim sMagMinToUse As Single
        Dim sMagMaxToUse As Single
        MagMaxMinModifiedAfocal(sMagTheory, sMagMinToUse, sMagMaxToUse)
        Return IsLensInGoodMagRangeAfocal(sMagLens, sMagMinToUse, sMagMaxToUse)
    End Function
    Private Function IsLensInGoodMagRangeAfocal(ByVal sMagLens As Single, _
                            ByVal sMagMinToUse As Single, ByVal sMagMaxToUse As Single) As Boolean
        ' A bound of 0 switches its test off. A target of 0 makes both bounds 0, and then every
        ' lens passes.
        If sMagMaxToUse <> 0.0F And Math.Abs(sMagLens) > Math.Abs(sMagMaxToUse) Then
            Return False
        End If
        If sMagMinToUse <> 0.0F And Math.Abs(sMagLens) < Math.Abs(sMagMinToUse) Then
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Uses the stored live tolerance. A negative target gives negative bounds with the maximum
    ''' below the minimum, which the absolute-value test still handles correctly.
    ''' </summary>
    Public Sub MagMaxMinModifiedAfocal(ByVal sMagTheoryIn As Single, ByRef sMagMinOut As Single, ByRef sMagMaxOut As Single)
        Dim sMagVal As Single

        sMagVal = SystemsAfocalMagRange()

        ' Example: target 20 and tolerance 0.15 give a maximum of 20 × 1.15 = 23 and a minimum of
        ' 20 × 0.85 = 17.
        sMagMaxOut = sMagTheoryIn * (1.0F + sMagVal)
        sMagMinOut = sMagTheoryIn * (1.0F - sMagVal)
    End Sub
    ''' <summary>
    ''' Same arithmetic as the public version, but the tolerance comes from the limits passed in.
    ''' </summary>
    Private Sub MagMaxMinModifiedAfocal(ByVal sMagTargIn As Single, ByRef sMagMinOut As Single, ByRef sMagMaxOut As Single, _
            ByVal tAfocalLims As AfocalConstraints)
        Dim sMagVal As Single

        sMagVal = MagLimVal(tAfocalLims.nLimMAG)

        sMagMaxOut = sMagTargIn * (1.0F + sMagVal)
        sMagMinOut = sMagTargIn * (1.0F - sMagVal)
    End Sub

    Public Function SystemsAfocalFWDType() As AfocalLimFWDType
        Return mtAfocalLims.nLimFWDType
    End Function

    Public Function SystemsAfocalFWDMinMM() As Single
        Return FWDLimMinValMM(mtAfocalLims.nLimFWDMinMM)
    End Function

    Public Function SystemsAfocalFWDMaxMM() As Single
        Return FWDLimMaxValMM(mtAfocalLims.nLimFWDMaxMM)
    End Function

    Public Function SystemsAfocalFWDMinPC() As Single
        Return FWDLimMinValPC(mtAfocalLims.nLimFWDMinPC)
    End Function

    Public Function SystemsAfocalFWDMaxPC() As Single
        Return FWDLimMaxValPC(mtAfocalLims.nLimFWDMaxPC)
    End Function

    ''' <summary>
    ''' Items are added so that the list index equals nAfocalMaxNos: 0 is all, 1 is one, and 2 to 10
    ''' are counts. A stored value above 10 leaves nothing selected.
    ''' </summary>
    Public Sub FillComboAfocalMaxNos(ByRef cmb As ComboBox, ByVal tAfocalLims As AfocalConstraints)
        Dim nlp As Integer = 0
        Dim nSelVal As Integer
        Dim nUpper As Integer = 10

        cmb.Items.Clear()

        nSelVal = tAfocalLims.nAfocalMaxNos
        FillComboOneItem(cmb, "All solutions", nSelVal)
        FillComboOneItem(cmb, "1 afocal only", nSelVal)
        For nlp = 2 To nUpper
            FillComboOneItem(cmb, nlp & "  solutions", nSelVal)
        Next nlp

    End Sub

    ''' <summary>
    ''' Gives labels from "+/-1%" to "+/-50%", with the item at index nLimMAG selected.
    ''' </summary>
    Public Sub FillComboMag(ByRef cmb As ComboBox, ByVal tAfocalLims As AfocalConstraints)
        FillComboFWDLim(cmb, "+/-", "0%", msMagVals, tAfocalLims.nLimMAG)
    End Sub

    ''' <summary>
    ''' In DEFAULT mode both combos are left empty, because the lens file ranges are used instead of
    ''' offsets.
    ''' </summary>
    Public Sub FillCombosFWD(ByRef cmbMin As ComboBox, ByRef cmbMax As ComboBox, ByVal tAfocalLims As AfocalConstraints)
        If tAfocalLims.nLimFWDType = AfocalLimFWDType.ALFWD_MM Then
            FillComboFWDLim(cmbMin, "-", "0mm", msFWDValMinMM, tAfocalLims.nLimFWDMinMM)
            FillComboFWDLim(cmbMax, "+", "0mm", msFWDValMaxMM, tAfocalLims.nLimFWDMaxMM)
        ElseIf tAfocalLims.nLimFWDType = AfocalLimFWDType.ALFWD_PERCENT Then
            FillComboFWDLim(cmbMin, "-", "0%", msFWDValMinPC, tAfocalLims.nLimFWDMinPC)
            FillComboFWDLim(cmbMax, "+", "0%", msFWDValMaxPC, tAfocalLims.nLimFWDMaxPC)
        Else
            cmbMin.Items.Clear()
            cmbMax.Items.Clear()
        End If
    End Sub
    ''' <summary>
    ''' Adds one item per table entry, in table order. For example, the heading "-" with format
    ''' "0mm" on 15 gives "-15mm", and "+" with "0%" on 0.15 gives "+15%".
    ''' </summary>
    Private Sub FillComboFWDLim(ByRef cmb As ComboBox, ByVal szHead As String, ByVal szFMT As String, _
            ByVal sVal() As Single, ByVal nItemSel As Integer)

        Dim nlp As Integer = 0
        Dim nUpper As Integer

        cmb.Items.Clear()

        ' Because items follow the table order, each item index equals its table index, and
        ' FillComboOneItem can select the stored index directly.
        nUpper = sVal.GetUpperBound(0)
        For nlp = 0 To nUpper
            FillComboOneItem(cmb, szHead & Format(sVal(nlp), szFMT), nItemSel)
        Next nlp
    End Sub

    ''' <summary>
    ''' Looks up the table with a clamp: an index past the end uses the last entry, so index 9 in
    ''' the six-entry minimum table gives 30. Every entry is a whole number, so the Integer result
    ''' loses nothing.
    ''' </summary>
    Private Function FWDLimMinValMM(ByVal nUnit As Integer) As Integer
        Dim ns As Integer

        If mnFWDValsMinMM = 0 Then
            mnFWDValsMinMM = msFWDValMinMM.GetUpperBound(0)
        End If

        If nUnit <= mnFWDValsMinMM Then
            ns = nUnit
        Else
            ns = mnFWDValsMinMM
        End If
        Return msFWDValMinMM(ns)
    End Function

    ''' <summary>
    ''' Same clamped lookup on the maximum millimetre table. The default index 5 gives 40.
    ''' </summary>
    Private Function FWDLimMaxValMM(ByVal nUnit As Integer) As Integer
        Dim ns As Integer

        If mnFWDValsMaxMM = 0 Then
            mnFWDValsMaxMM = msFWDValMaxMM.GetUpperBound(0)
        End If

        If nUnit <= mnFWDValsMaxMM Then
            ns = nUnit
        Else
            ns = mnFWDValsMaxMM
        End If
        Return msFWDValMaxMM(ns)
    End Function

    ''' <summary>
    ''' Same clamped lookup returning a fraction. For example, index 20 into the nine-entry table
    ''' gives 0.5.
    ''' </summary>
    Private Function FWDLimMinValPC(ByVal nUnit As Integer) As Single
        Dim ns As Integer

        If mnFWDValsMinPC = 0 Then
            mnFWDValsMinPC = msFWDValMinPC.GetUpperBound(0)
        End If

        If nUnit <= mnFWDValsMinPC Then
            ns = nUnit
        Else
            ns = mnFWDValsMinPC
        End If
        Return msFWDValMinPC(ns)
    End Function

    ''' <summary>
    ''' Same clamped lookup on the maximum fraction table, which goes up to 1.0, doubling the target
    ''' at the top.
    ''' </summary>
    Private Function FWDLimMaxValPC(ByVal nUnit As Integer) As Single
        Dim ns As Integer

        If mnFWDValsMaxPC = 0 Then
            mnFWDValsMaxPC = msFWDValMaxPC.GetUpperBound(0)
        End If

        If nUnit <= mnFWDValsMaxPC Then
            ns = nUnit
        Else
            ns = mnFWDValsMaxPC
        End If
        Return msFWDValMaxPC(ns)
    End Function

    ''' <summary>
    ''' Same clamped lookup on the magnification tolerances. Index 3 gives 0.15.
    ''' </summary>
    Private Function MagLimVal(ByVal nUnit As Integer) As Single
        Dim ns As Integer

        If mnMagVals = 0 Then
            mnMagVals = msMagVals.GetUpperBound(0)
        End If

        If nUnit <= mnMagVals Then
            ns = nUnit
        Else
            ns = mnMagVals
        End If
        Return msMagVals(ns)
    End Function

    ''' <summary>
    ''' Selects each item as it is added, by comparing its index with Count − 1. This matches the
    ''' stored index only because every caller clears the combo first.
    ''' </summary>
    Private Sub FillComboOneItem(ByRef cmb As ComboBox, ByVal szItem As String, ByVal nSelected As Integer)
        cmb.Items.Add(szItem)
        If cmb.Items.Count - 1 = nSelected Then
            cmb.SelectedIndex = nSelected
        End If
    End Sub

#End Region      '  Par ItemsInLimitsEdit

#Region "Par tPlot"

    ''' <summary>
    ''' All afocal systems, in lens order. The plotting and search code write marker rectangles and
    ''' merit values back into this array.
    ''' </summary>
    Private mtPlotAfocals() As PlotAfocals            '  Afocal values  for plotting
    ''' <summary>
    ''' Systems that passed the last CalcSysInLimits, sorted by ascending merit value.
    ''' </summary>
    Private mtPlotAfocalsInLim() As PlotAfocals
    ''' <summary>
    ''' Systems under the last click found by PlotHitCheckSystems. The ResItem functions index into
    ''' this array.
    ''' </summary>
    Private mtPlotAfocalsHit() As PlotAfocals
    ''' <summary>
    ''' Merit values kept parallel to mtPlotAfocalsInLim, used as the sort keys.
    ''' </summary>
    Private msPlotAfocalsMFIndex() As Single

    ''' <summary>
    ''' Holds one plotted system. sMagLog is log10 of |sMag| and is the y value of the plot.
    ''' rectPlotPosn is the marker box tested for clicks. bTempInLims and sTempMF hold the result of
    ''' the last search.
    ''' </summary>
    Private Structure PlotAfocals
        Public szTitle As String
        Public szPartNos As String
        Public nLensFamily As ValteLixConsts.CyneTiaLensType
        Public sFWD As Single
        Public sFWDMinFile As Single
        Public sFWDMaxFile As Single
        Public sMag As Single
        Public sMagLog As Single
        Public rectPlotPosn As Rectangle
        Public bLensPlotted As Boolean
        Public bTempInLims As Boolean
        Public sTempMF As Single
    End Structure

    ''' <summary>
    ''' The first four values index msScaleLims, and all five index mrectScaleLimButtons.
    ''' </summary>
    Private Enum PlotOptions As Integer
        PO_X_MIN = 0
        PO_X_MAX = 1
        PO_Y_MIN = 2
        PO_Y_MAX = 3
        PO_RESET = 4
    End Enum

    ''' <summary>
    ''' X range in millimetres. Each button press shifts a bound by 100.
    ''' </summary>
    Private Const PLOT_FULL_X_MIN As Single = 0
    Private Const PLOT_FULL_X_MAX As Single = 600
    Private Const PLOT_X_STEP As Single = 100

    ''' <summary>
    ''' Y range in decades of log10 magnification: −1 to 3 covers 0.1x to 1000x.
    ''' </summary>
    Private Const PLOT_FULL_Y_MIN As Single = -1
    Private Const PLOT_FULL_Y_MAX As Single = 3
    Private Const PLOT_Y_STEP As Single = 1

    ''' <summary>
    ''' The current view. It starts at the full range, and the scale buttons narrow or shift it.
    ''' </summary>
    Private msScaleLims() As Single = {PLOT_FULL_X_MIN, PLOT_FULL_X_MAX, PLOT_FULL_Y_MIN, PLOT_FULL_Y_MAX}
    Private mrectScaleLimButtons(PlotOptions.PO_RESET) As Rectangle

    ''' <summary>
    ''' Passed in place of a lens index when drawing legend markers, so no marker rectangle is
    ''' recorded.
    ''' </summary>
    Private Const PLOT_NO_LENS As Integer = -1
    Private Const PLOT_CIRC_RAD As Integer = 2
    Private Const PLOT_CIRC_DIA As Integer = 2 * PLOT_CIRC_RAD

    ''' <summary>
    ''' The sub-window from the last draw. Hit checks use it to tell system clicks from button
    ''' clicks.
    ''' </summary>
    Private mRectSubWinHitChk As Rectangle
    ''' <summary>
    ''' Scale factors from the last draw. cnvX, cnvY and their inverses read them.
    ''' </summary>
    Private mtDrawScales As DrawScales

#End Region    ' Private plot

#Region "Par tSetups"

    Public Sub PlotAfocalDataSetup()
        Dim nNosLenses As Integer
        Dim nAfocalNo As Integer
        Dim nlp As Integer
        Dim tLensData As Lenses.LensData
        Dim nl As Integer

        ' Lenses are numbered from 1, while the plot array starts at 0.
        nNosLenses = Lenses.LensNos()
        nAfocalNo = -1

        For nlp = 1 To nNosLenses
            tLensData = Lenses.LensGet(nlp)
            If tLensData.bAfocal Then
                nAfocalNo = nAfocalNo + 1
                ' Grows by one for each afocal lens, so the array length ends up equal to the
                ' number of afocal lenses.
                ReDim Preserve mtPlotAfocals(nAfocalNo)
                nl = nAfocalNo
                '  File data stored for CALC lenses
                mtPlotAfocals(nl).szTitle = tLensData.szName
                mtPlotAfocals(nl).nLensFamily = tLensData.n_LensFamily
                mtPlotAfocals(nl).szPartNos = tLensData.szPartNos
                mtPlotAfocals(nl).sFWD = tLensData.tAfocal.sFWD

                mtPlotAfocals(nl).sFWDMinFile = tLensData.tAfocal.sFWDMin
                mtPlotAfocals(nl).sFWDMaxFile = tLensData.tAfocal.sFWDMax

                mtPlotAfocals(nl).sMag = Lenses.CalcMagAfocal(tLensData)
                ' A zero magnification gives negative infinity here, which lies below any y
                ' minimum, so such a system is never drawn.
                mtPlotAfocals(nl).sMagLog = Math.Log10(Math.Abs(mtPlotAfocals(nl).sMag))
                '  Default values
                mtPlotAfocals(nl).bTempInLims = False
                mtPlotAfocals(nl).sTempMF = 0.0F
            End If
        Next nlp

    End Sub

#End Region    ' Par tSetups

#Region "Sys Inlimits"

#Region "Calculations"

    Public Sub CalcSysInLimits(ByVal sMagTarg As Single, ByVal sFWDTarg As Single, _
                    ByVal tAfocalLims As AfocalConstraints)

        Dim nlp As Integer
        Dim nLpLast As Integer
        Dim sFWD As Single
        Dim sFWDMinMod As Single, sFWDMaxMod As Single
        Dim sMagMinMod As Single, sMagMaxMod As Single
        Dim szTxt As String
        Dim sMag As Single
        Dim sFWDMinLens As Single, sFWDMaxLens As Single
        Dim nItemsInLimit As Integer
        Dim nNosInLimit As Integer

        '  Get the lens details and find any systems within limits
        sMagTarg = Math.Abs(sMagTarg)
        ' The target was made positive on the line above, so the magnification window lies around
        ' a positive value, which matches the absolute lens magnification compared below.
        GetCurrLimits(sMagTarg, sFWDTarg, tAfocalLims, sFWDMinMod, sFWDMaxMod, sMagMinMod, sMagMaxMod)
        ' Requires mtPlotAfocals to have been filled by PlotAfocalDataSetup.
        nLpLast = mtPlotAfocals.Length - 1
        nItemsInLimit = -1      '  Index into system array in limits
        ' Cleared so that a search with no hits leaves Nothing, which AfocalSolutionsDisplay
        ' reports as no solutions.
        mtPlotAfocalsInLim = Nothing
        msPlotAfocalsMFIndex = Nothing

        For nlp = 0 To nLpLast
            '  All systems
            sFWD = mtPlotAfocals(nlp).sFWD
            sFWDMinLens = mtPlotAfocals(nlp).sFWDMinFile
            sFWDMaxLens = mtPlotAfocals(nlp).sFWDMaxFile
            sMag = Math.Abs(mtPlotAfocals(nlp).sMag)

            '  Systems in limits only
            ' reset
            mtPlotAfocals(nlp).bTempInLims = False
            ' Every system is reset, so flags and merit values from an earlier search do not
            ' remain on systems that now fail.
            mtPlotAfocals(nlp).sTempMF = 0.0F

            ' The FWD test uses the window from the limits passed in. In DEFAULT mode it uses the
            ' lens's own file range instead.
            If IsSuitableLensFWDAfocal(sFWDTarg, sFWD, sFWDMinMod, sFWDMaxMod, _
                sFWDMinLens, sFWDMaxLens, tAfocalLims.nLimFWDType) And _
                    IsLensInGoodMagRangeAfocal(sMag, sMagMinMod, sMagMaxMod) Then
                nItemsInLimit = nItemsInLimit + 1
                ReDim Preserve mtPlotAfocalsInLim(nItemsInLimit)
                ReDim Preserve msPlotAfocalsMFIndex(nItemsInLimit)

                '  Calc Res MF values
                mtPlotAfocals(nlp).bTempInLims = True
                ' The merit value is stored on the system before the copy below, so both the copy
                ' and the sort key carry it.
                mtPlotAfocals(nlp).sTempMF = Calcs.ResMFGetAfocal(sMagTarg, sFWDTarg, sMag, sFWD)

                '  Store system details
                mtPlotAfocalsInLim(nItemsInLimit) = mtPlotAfocals(nlp)
                ' Kept at the same index as the copied system, so sorting the keys reorders the
                ' systems with them.
                msPlotAfocalsMFIndex(nItemsInLimit) = mtPlotAfocals(nlp).sTempMF
            End If
        Next nlp

        ' DEBUG
        szTxt = "  Target  FWD & Mag   " & sFWDTarg & vbTab & sMagTarg & vbCrLf
        szTxt = szTxt & "  max & min values     " & sFWDMinMod & "/" & sFWDMaxMod & "     " & _
                    sMagMinMod & "/" & sMagMaxMod & vbCrLf

        ' With only one system, at index 0, there is nothing to sort, so the sort is skipped.
        If nItemsInLimit > 0 Then
            '  Sort in order of mf
            Array.Sort(msPlotAfocalsMFIndex, mtPlotAfocalsInLim)

            For nlp = 0 To nItemsInLimit
                With mtPlotAfocalsInLim(nlp)
                    szTxt = szTxt & (nlp + 1) & " " & .szTitle & vbTab & .sFWD & vbTab & .sMag & _
                         vbTab & "mf=" & .sTempMF & vbCrLf
                End With
            Next nlp
        End If

    End Sub

#End Region        '  Calculations

#Region "Display Limit Items"

#Region "Sys Solutions"

    Public Sub AfocalSolutionsDisplay(ByVal lstResCurrSys As ListBox, ByVal tAfocalLimits As AfocalConstraints)
        Dim nCount As Integer
        Dim nLastItem As Integer
        Dim szText As String
        Dim bMaxMivanexOnly As Boolean
        Dim nAfocalsMaxNos As Integer
        Dim nAfocalsOverLim As Integer
        Dim nAfocalsInMaxNosLim As Integer
        Dim nAfocalsListed As Integer
        Dim bInLimit As Boolean

        lstResCurrSys.Items.Clear()

        ' Any runtime error jumps to the handler, which appends "no solutions" after whatever
        ' items were already added.
        On Error GoTo NoAfocalSystemsEscape

        If Not mtPlotAfocalsInLim Is Nothing Then
            ' This is the number of systems, not the last index. It is compared later with the
            ' number of systems listed.
            nLastItem = mtPlotAfocalsInLim.Length
            nAfocalsOverLim = nLastItem - 1
            ' 500 stands in as the cap when the limit is 0, meaning all solutions, or when it is
            ' negative.
            nAfocalsMaxNos = 500

            If tAfocalLimits.nAfocalMaxNos > 0 Then
                nAfocalsMaxNos = tAfocalLimits.nAfocalMaxNos
            End If

            bMaxMivanexOnly = tAfocalLimits.bAfocalMaxNosMivanexOnly

            If nAfocalsOverLim >= 0 Then
                For nCount = 0 To nAfocalsOverLim
                    ' The counter starts at 0 and is passed by reference, so each counted system
                    ' moves it toward the cap across the loop. Systems are visited in merit order,
                    ' so the best ones are listed first.
                    bInLimit = AfocalSysOverMaxNosLims(nCount, nAfocalsMaxNos, bMaxMivanexOnly, _
                        mtPlotAfocalsInLim(nCount).nLensFamily, nAfocalsInMaxNosLim)
                    If Not bInLimit Then
                        nAfocalsListed = nAfocalsListed + 1
                        ' Listed systems are numbered from 1 in list order, so the numbering skips
                        ' no positions when systems over the cap are left out.
                        lstResCurrSys.Items.Add(nAfocalsListed & " " & mtPlotAfocalsInLim(nCount).szTitle)
                    End If
                Next nCount

                ' The "other" count is the total in limits minus the systems listed. Example: 7
                ' in limits with 3 listed gives "NB 4 other systems". A
                ' difference of 0 adds no line.
                Select Case nLastItem - nAfocalsListed
                    Case Is > 1
                        lstResCurrSys.Items.Add("NB " & nLastItem - nAfocalsListed & " other systems inside limits")
                    Case 1
                        lstResCurrSys.Items.Add("NB " & nLastItem - nAfocalsListed & " other system inside limits")
                    Case 0
                End Select
            Else
                lstResCurrSys.Items.Add("no solutions in this region")
            End If
        Else
            lstResCurrSys.Items.Add("no solutions in this region")
        End If

        Exit Sub

NoAfocalSystemsEscape:
        lstResCurrSys.Items.Add("no solutions in this region")

    End Sub

    ''' <summary>
    ''' Returns True when a counted system would exceed the cap. Example with a cap of 2: the first
    ''' two counted systems return False and raise the counter to 1 and then 2; each later counted
    ''' system returns True and leaves the counter unchanged.
    ''' </summary>
    Public Function AfocalSysOverMaxNosLims(ByVal nAfocalToChk As Integer, ByVal nAfocalsMax As Integer, _
        ByVal bAfocalMaxNosMivanexOnly As Boolean, ByVal nLensType As ValteLixConsts.CyneTiaLensType, _
        ByRef nAfocalsInMaxNosLim As Integer) As Boolean


        ' When the cap applies only to Mivanex systems, other families never count toward it and are
        ' always listed. Otherwise every system counts.
        If Not bAfocalMaxNosMivanexOnly Or (bAfocalMaxNosMivanexOnly And nLensType = ValteLixConsts.CyneTiaLensType.enLT_Mivanex) Then
            If nAfocalsInMaxNosLim >= nAfocalsMax Then
                Return True
            Else
                nAfocalsInMaxNosLim = nAfocalsInMaxNosLim + 1
                Return False
            End If
        Else
            Return False
        End If
    End Function

#End Region     '  Sys Solutions

#Region "Sys Limvals"

    ''' <summary>
    ''' Example in MM mode with the defaults: target 100 mm and 20x give "FWD: 85 [100] 140mm" and
    ''' "Mag: 17 [20] 23x".
    ''' </summary>
    Public Sub AfocalMagFWDLimsDisplay(ByVal lblLimits As Label, ByVal sMagTarg As Single, _
            ByVal sFWDTarg As Single, ByVal tAfocalLims As AfocalConstraints)
        Dim sFWDMaxMod As Single, sFWDMinMod As Single, sMagMaxMod As Single, sMagMinMod As Single
        Dim szLims As String

        ' The target magnification is not made positive here. FormatMag shows absolute values, so
        ' a negative target still displays as positive.
        GetCurrLimits(sMagTarg, sFWDTarg, tAfocalLims, sFWDMinMod, sFWDMaxMod, sMagMinMod, sMagMaxMod)

        szLims = "Current Limits" & vbCrLf & vbCrLf
        ' In DEFAULT mode there is no window to show, because each lens uses its own file range.
        If tAfocalLims.nLimFWDType = AfocalLimFWDType.ALFWD_DEFAULT Then
            szLims = szLims & "FWD: file values" & vbCrLf & vbCrLf
        Else
            szLims = szLims & "FWD: " & Format(sFWDMinMod, "0") & " [" & Format(sFWDTarg, "0") & "] " & _
                Format(sFWDMaxMod, "0mm") & vbCrLf & vbCrLf
        End If
        szLims = szLims & "Mag: " & FormatMag(sMagMinMod, "") & " [" & FormatMag(sMagTarg, "") & "] " & _
            FormatMag(sMagMaxMod, "x")
        lblLimits.Text = szLims
    End Sub

    ''' <summary>
    ''' Picks decimals by size: above 10 none, above 1 one, otherwise two. For example, 25 gives
    ''' "25", 2.3 gives "2.3" and 0.5 gives "0.50"; 10 itself gives "10.0".
    ''' </summary>
    Private Function FormatMag(ByVal sMag As Single, ByVal szExt As String) As String
        Dim sMagTemp As Single
        Dim szMag As String

        sMagTemp = Math.Abs(sMag)
        Select Case sMagTemp
            Case Is > 10.0F
                szMag = Format(sMagTemp, "0")
            Case Is > 1.0F
                szMag = Format(sMagTemp, "0.0")
            Case Else
                szMag = Format(sMagTemp, "0.00")

        End Select
        Return szMag & szExt
    End Function

    ''' <summary>
    ''' Builds both windows from the limits passed in rather than the stored ones, so the search and
    ''' the label follow the same values.
    ''' </summary>
    Private Sub GetCurrLimits(ByVal sMagTarg As Single, ByVal sFWDTarg As Single, ByVal tAfocalLims As AfocalConstraints, _
            ByRef sFWDMin As Single, ByRef sFWDMax As Single, ByRef sMagMin As Single, ByRef sMagMax As Single)
        FWDMaxMinModifedAfocal(sFWDTarg, sFWDMin, sFWDMax, tAfocalLims)
        MagMaxMinModifiedAfocal(sMagTarg, sMagMin, sMagMax, tAfocalLims)
    End Sub

#End Region  ' Par Limvals

#End Region    '  Par Limits  Display Lim values

#End Region


#Region "Plotting"

#Region "Par Crt"

    Public Sub PlotAfocalMagFWD(ByVal picDrawing As PictureBox, ByRef bitmapPartsDrg As Bitmap, _
            ByVal sMagTarg As Single, ByVal sFWDTarg As Single, ByVal tAfocalLims As AfocalConstraints)

        Dim brushText As Brush
        Dim fontForText As Font
        Dim fontForTextSmall As Font

        Dim graphicsAfocalLims As Graphics
        Dim penAfocalLims As Pen
        Dim rectTot As Rectangle
        Dim rectSubWin As Rectangle
        Dim rCliprectangle As Rectangle

        ' A zero-sized client area would make a zero-sized bitmap and zero scale factors, so the
        ' routine returns before any drawing.
        rCliprectangle = picDrawing.ClientRectangle
        If rCliprectangle.Width <= 0 Or rCliprectangle.Height <= 0 Then
            Return      ' avoids error - gets called before form set up
        End If

        brushText = Brushes.Black
        fontForText = New Font("Arial", 8, FontStyle.Regular)
        fontForText.Dispose()
        fontForText = New Font(FontMV.FontForDrg(), 8, FontStyle.Regular)
        fontForTextSmall = New Font(FontMV.FontForDrg(), 7, FontStyle.Regular)

        penAfocalLims = New Pen(Color.CadetBlue, 2)
        penAfocalLims.DashStyle = Drawing2D.DashStyle.Solid
        penAfocalLims.LineJoin = Drawing2D.LineJoin.Round

        ' A new bitmap is made on every call. It is returned through the by-reference parameter
        ' and handed to PictureImageReplace, so it is not disposed here.
        bitmapPartsDrg = New Bitmap(picDrawing.ClientRectangle.Width, picDrawing.ClientRectangle.Height)
        graphicsAfocalLims = Graphics.FromImage(bitmapPartsDrg)
        graphicsAfocalLims.Clear(Color.White)

        ' mtDrawScales is a module field passed by reference, so Plot01Draw writes the live scales
        ' that cnvX and cnvY read while it is still drawing.
        Plot01Draw(picDrawing, graphicsAfocalLims, fontForText, fontForTextSmall, penAfocalLims, brushText, _
                        rectTot, rectSubWin, mtDrawScales, sMagTarg, sFWDTarg, tAfocalLims)

        ' draw outer perimeter box for graphic
        graphicsAfocalLims.DrawRectangle(penAfocalLims, rectSubWin)
        ' By the time the frame above is drawn, the steps have left the pen at width 1.
        SystemConfigDrgs.PictureImageReplace(picDrawing, bitmapPartsDrg)
        fontForText.Dispose()
        fontForTextSmall.Dispose()
        penAfocalLims.Dispose()
        graphicsAfocalLims.Dispose()

    End Sub

    ''' <summary>
    ''' Order matters: the sub-window and the scales are set before any cnvX/cnvY call, the limits
    ''' fill the sub-window first so the cursor, the grid and the systems are drawn over it, and the
    ''' scale buttons are laid out last, outside the sub-window, where PlotHitCheckButtons looks
    ''' for them.
    ''' </summary>
    Private Sub Plot01Draw(ByVal picDrawing As PictureBox, ByVal objGraphicsAfocalLims As Graphics, _
            ByVal objFont As Font, ByVal objFontSmall As Font, ByVal objPen As Pen, ByVal objBrush As Brush, _
            ByRef rectPict As Rectangle, ByRef rectSubWin As Rectangle, ByRef tDrawScales As DrawScales, _
            ByVal sMagTarg As Single, ByVal sFWDTarg As Single, ByVal tAfocalLims As AfocalConstraints)

        ' Measured text sizes set the margins, so the layout scales with the chosen font.
        Dim sizeOfString As SizeF
        Dim sizeOfLabel As SizeF
        Dim nGapLeft As Integer
        Dim nGapRight As Integer
        Dim nGapTop As Integer
        Dim nGapBottom As Integer
        Dim sPlotXMin As Single, sPlotXMax As Single, sPlotYMin As Single, sPlotYMax As Single

        objGraphicsAfocalLims.SmoothingMode = Drawing2D.SmoothingMode.HighQuality
        ' "1000x" is a sample caption whose height sets the text bands round the grid. The widest
        ' magnification label, the one at the full y maximum, sets the room left of the grid.
        sizeOfString = objGraphicsAfocalLims.MeasureString("1000x", objFont)
        sizeOfLabel = objGraphicsAfocalLims.MeasureString(Math.Pow(10, PLOT_FULL_Y_MAX) & "x", objFontSmall)
        rectPict = New Rectangle(0, 0, picDrawing.ClientRectangle.Width, picDrawing.ClientRectangle.Height)
        ' Left: the vertical Mag caption and the labels. Bottom: the FWD labels, then the FWD
        ' caption with the scale buttons at its ends, a little over two lines. Top: half a line
        ' for the top label, centred on the top grid line.
        nGapLeft = CInt(1.5 * sizeOfString.Height + sizeOfLabel.Width)
        nGapRight = CInt(0.5 * sizeOfString.Height)
        nGapTop = CInt(0.5 * sizeOfString.Height)
        nGapBottom = CInt(2.2 * sizeOfString.Height)
        ' Example: a picture 600 × 400 with a 90 px left margin, 6 px right, 6 px top and 26 px
        ' bottom gives a sub-window 504 × 368 starting at (90, 6).
        rectSubWin = New Rectangle(rectPict.Left + nGapLeft, rectPict.Top + nGapTop, _
                        rectPict.Width - nGapLeft - nGapRight, rectPict.Height - nGapTop - nGapBottom)
        ' Clicks on systems are looked for only inside this rectangle, and clicks on the buttons
        ' only outside it.
        mRectSubWinHitChk = rectSubWin

        ' Scales: x is the free working distance, y the log10 of the magnification. The offsets
        ' are the pixels of the current minimums, the bottom left corner of the sub-window.
        sPlotXMin = PlotScaleLim(PlotOptions.PO_X_MIN)
        sPlotXMax = PlotScaleLim(PlotOptions.PO_X_MAX)
        sPlotYMin = PlotScaleLim(PlotOptions.PO_Y_MIN)
        sPlotYMax = PlotScaleLim(PlotOptions.PO_Y_MAX)
        tDrawScales.nOffsetXX = rectSubWin.Left
        tDrawScales.nOffsetYY = rectSubWin.Bottom
        ' Example: 504 px over 0–600 mm gives 0.84 px per mm, and 368 px over −1 to 3 gives 92 px
        ' per decade.
        tDrawScales.sSFXX = CSng(rectSubWin.Width / (sPlotXMax - sPlotXMin))
        tDrawScales.sSFYY = CSng(rectSubWin.Height / (sPlotYMax - sPlotYMin))

        Plot02aFWDMagLimits(objGraphicsAfocalLims, objFontSmall, objPen, objBrush, rectSubWin, _
                        sMagTarg, sFWDTarg, tAfocalLims, sPlotXMin, sPlotXMax, sPlotYMin, sPlotYMax)
        Plot02bCursor(objGraphicsAfocalLims, objFontSmall, objPen, objBrush, sMagTarg, sFWDTarg, _
                        sPlotXMin, sPlotXMax, sPlotYMin, sPlotYMax)
        Plot03GridMag(objGraphicsAfocalLims, objFont, objFontSmall, objPen, objBrush, rectPict, rectSubWin, _
                        sizeOfString, sPlotXMin, sPlotXMax, sPlotYMin, sPlotYMax, sMagTarg)
        Plot03GridFWD(objGraphicsAfocalLims, objFont, objFontSmall, objPen, objBrush, rectPict, rectSubWin, _
                        sizeOfString, sPlotXMin, sPlotXMax, sPlotYMin, sPlotYMax, sFWDTarg)
        Plot04aLenses(objGraphicsAfocalLims, objPen, objBrush, sPlotXMin, sPlotXMax, sPlotYMin, sPlotYMax)
        Plot04bSymbols(objGraphicsAfocalLims, objFont, objPen, objBrush, rectSubWin)

        Plot05ScaleLimButtons(objGraphicsAfocalLims, objFontSmall, objPen, objBrush, rectPict, rectSubWin, sizeOfString)

    End Sub

    Private Sub Plot02aFWDMagLimits(ByVal objGraphicsAfocalLims As Graphics, ByVal objFontSmall As Font, _
            ByVal objPen As Pen, ByVal objBrush As Brush, ByVal tRectSubWin As Rectangle, _
            ByVal sMagTarg As Single, ByVal sFWDTarg As Single, ByVal tAfocalLims As AfocalConstraints, _
            ByVal sPlotXMin As Single, ByVal sPlotXMax As Single, ByVal sPlotYMin As Single, ByVal sPlotYMax As Single)

        Dim nX1 As Integer, nX2 As Integer, nY1 As Integer, nY2 As Integer
        Dim sFWDMin As Single, sFWDMax As Single
        Dim sSize As SizeF
        Dim sPlotMagLimMin As Single, sPlotMagLimMax As Single
        Dim sLimMin As Single, sLimMax As Single
        Dim stringFormat As New StringFormat
        Dim szText As String
        Dim nSpare As Integer
        Dim rectSpare As Rectangle
        Dim nX3 As Integer, nY3 As Integer

        sSize = objGraphicsAfocalLims.MeasureString(Format(sMagTarg, "0.0x"), objFontSmall)
        ' The window area is filled first, so every later line and marker lies on the pale
        ' background.
        objGraphicsAfocalLims.FillRectangle(Brushes.LightYellow, tRectSubWin)

        '  Plot Mag limits -done on log axis - as bottom axis
        objPen.DashStyle = Drawing2D.DashStyle.Dot
        objPen.Width = 1.0F
        ' Limit lines are drawn on the log axis, so each bound is turned into log10 of its
        ' absolute value. For example, 17 to 23 becomes about 1.23 to 1.36.
        MagMaxMinModifiedAfocal(sMagTarg, sLimMin, sLimMax, tAfocalLims)
        sPlotMagLimMin = Math.Log10(Math.Abs(sLimMin))
        sPlotMagLimMax = Math.Log10(Math.Abs(sLimMax))
        nY1 = cnvY(sPlotMagLimMin)
        nY2 = cnvY(sPlotMagLimMax)
        nSpare = System.Math.Abs(nY2 - nY1)
        ' Magnification labels are right-aligned at the right edge of the grid.
        stringFormat.Alignment = StringAlignment.Far
        nX3 = cnvX(sPlotXMax)

        '  Mag min
        If sPlotMagLimMin > sPlotYMin And sPlotMagLimMin < sPlotYMax Then
            objGraphicsAfocalLims.DrawLine(objPen, cnvX(sPlotXMin), nY1, cnvX(sPlotXMax), nY1)
            szText = Format(Math.Abs(sLimMin), "0.0x")
            nY3 = nY1
            ' The minimum label hangs below its line, and the maximum label sits above its line
            ' through Far alignment, so the two labels spread apart.
            stringFormat.LineAlignment = StringAlignment.Near
            objGraphicsAfocalLims.DrawString(szText, objFontSmall, _
                            objBrush, nX3, nY3, stringFormat)
        End If

        '  Mag max
        If sPlotMagLimMax > sPlotYMin And sPlotMagLimMax < sPlotYMax Then
            objGraphicsAfocalLims.DrawLine(objPen, cnvX(sPlotXMin), nY2, cnvX(sPlotXMax), nY2)
            szText = Format(Math.Abs(sLimMax), "0.0x")
            nY3 = nY2
            stringFormat.LineAlignment = StringAlignment.Far
            objGraphicsAfocalLims.DrawString(szText, objFontSmall, _
                            objBrush, nX3, nY3, stringFormat)
        End If

        '  Plot FWD Limits
        FWDMaxMinModifedAfocal(sFWDTarg, sFWDMin, sFWDMax, tAfocalLims)
        ' In DEFAULT mode the FWD outputs keep their initial 0, so a line appears only if 0 lies
        ' strictly inside the x range.
        nX1 = cnvX(sFWDMin)
        nX2 = cnvX(sFWDMax)
        nSpare = nX2 - nX1

        ' FWD labels hang from the top grid line, centred on each limit line.
        nY3 = cnvY(sPlotYMax)
        sSize = objGraphicsAfocalLims.MeasureString(Format(sFWDTarg, "0"), objFontSmall)
        stringFormat.Alignment = StringAlignment.Center

        '  fwd Min
        If sFWDMin > sPlotXMin And sFWDMin < sPlotXMax Then
            objGraphicsAfocalLims.DrawLine(objPen, nX1, cnvY(sPlotYMin), nX1, cnvY(sPlotYMax))
            szText = Format(sFWDMin, "0")
            nX3 = cnvX(sFWDMin)
            stringFormat.LineAlignment = StringAlignment.Near
            objGraphicsAfocalLims.DrawString(szText, objFontSmall, _
                            objBrush, nX3, nY3, stringFormat)
        End If

        '  FWD  Max
        If sFWDMax > sPlotXMin And sFWDMax < sPlotXMax Then
            objGraphicsAfocalLims.DrawLine(objPen, nX2, cnvY(sPlotYMin), nX2, cnvY(sPlotYMax))
            szText = Format(sFWDMax, "0")
            nX3 = cnvX(sFWDMax)
            stringFormat.LineAlignment = StringAlignment.Near
            objGraphicsAfocalLims.DrawString(szText, objFontSmall, _
                            objBrush, nX3, nY3, stringFormat)
        End If

        objPen.DashStyle = Drawing2D.DashStyle.Solid
        objPen.Color = Color.PaleGreen
        ' The filled box is drawn only in MM or PERCENT mode and only when all four bounds lie
        ' inside the view. Its top edge is at the maximum magnification because y pixels grow
        ' downward.
        If tAfocalLims.nLimFWDType <> AfocalLimFWDType.ALFWD_DEFAULT Then
            '  Draw filled rectangle if we are using mm or % limits on fwd
            If sFWDMin > sPlotXMin And sFWDMax < sPlotXMax And _
                    sPlotMagLimMin > sPlotYMin And sPlotMagLimMax < sPlotYMax Then
                '  all limits inside the plot window
                rectSpare = New Rectangle(cnvX(sFWDMin), cnvY(sPlotMagLimMax), _
                                cnvX(sFWDMax) - cnvX(sFWDMin), _
                                cnvY(sPlotMagLimMin) - cnvY(sPlotMagLimMax))
                objPen.Width = 1.0F
                objGraphicsAfocalLims.FillRectangle(Brushes.PaleGreen, rectSpare)
                objGraphicsAfocalLims.DrawRectangle(objPen, rectSpare)
                objPen.Width = 1.0F
            End If
        End If
        ' The pen is left solid and black for the cursor step that follows.
        objPen.DashStyle = Drawing2D.DashStyle.Solid
        objPen.Color = Color.Black
        stringFormat.Dispose()
    End Sub

    Private Sub Plot02bCursor(ByVal objGraphicsAfocalLims As Graphics, ByVal objFontSmall As Font, _
            ByVal objPen As Pen, ByVal objBrush As Brush, _
            ByVal sMagTarg As Single, ByVal sFWDTarg As Single, _
            ByVal sPlotXMin As Single, ByVal sPlotXMax As Single, ByVal sPlotYMin As Single, ByVal sPlotYMax As Single)

        Dim sMagLog As Single
        Dim nyp As Integer

        ' Uses the absolute target, matching how sMagLog is built for the systems.
        sMagLog = Math.Log10(Math.Abs(sMagTarg))

        Dim szText As String = ""
        Dim nX As Integer = cnvX(sPlotXMax)
        Dim stringFormat As New StringFormat

        objPen.Color = Color.Green
        objPen.DashStyle = Drawing2D.DashStyle.Dash
        objPen.Width = 2.0F
        ' Fixed ref mag - x factor
        If sMagLog > sPlotYMin And sMagLog < sPlotYMax Then
            ' Dashed green lines cross at the target, drawn over the limits but under the grid and
            ' the systems.
            objGraphicsAfocalLims.DrawLine(objPen, cnvX(sPlotXMin), cnvY(sMagLog), cnvX(sPlotXMax), cnvY(sMagLog))
        End If
        ' FWD cursor
        If sFWDTarg > sPlotXMin And sFWDTarg < sPlotXMax Then
            objGraphicsAfocalLims.DrawLine(objPen, cnvX(sFWDTarg), cnvY(sPlotYMin), cnvX(sFWDTarg), cnvY(sPlotYMax))
        End If
        ' reset to others
        objPen.DashStyle = Drawing2D.DashStyle.Solid
        ' The pen stays green, but solid and width 1. The grid steps set their own colours next.
        objPen.Width = 1.0F
        stringFormat.Dispose()

    End Sub

    Private Sub Plot03GridMag(ByVal objGraphicsAfocalLims As Graphics, ByVal objFont As Font, _
            ByVal objFontSmall As Font, ByVal objPen As Pen, ByVal objBrush As Brush, _
            ByVal tRectPict As Rectangle, ByVal tRectSubWin As Rectangle, ByVal sizeOfString As SizeF, _
            ByVal sPlotXMin As Single, ByVal sPlotXMax As Single, _
            ByVal sPlotYMin As Single, ByVal sPlotYMax As Single, ByVal sMagTarg As Single)

        Dim ny As Single, nyp As Single
        Dim nx As Integer
        Dim sx As Single
        Dim ny1 As Single, ny2 As Integer
        Dim nSpare As Integer
        Dim nySpare As Single
        Dim szText As String
        Dim ny3 As Single
        Dim nx1 As Integer

        objPen.Width = 1.0F
        ' Semi-transparent light grey, replaced by black inside the loop before any line is drawn.
        objPen.Color = Color.FromArgb(175, 220, 220, 220)

        Dim stringFormat As New StringFormat
        stringFormat.Alignment = StringAlignment.Far
        stringFormat.LineAlignment = StringAlignment.Center

        ' Only the first label is raised by 2 px; later labels use no offset.
        ny3 = -2.0F
        '  Log x axis (left-most y axis) - draw in majors first followed by minor ticks
        For ny = sPlotYMin To sPlotYMax
            objPen.Color = Color.Black
            objGraphicsAfocalLims.DrawLine(objPen, cnvX(sPlotXMin), cnvY(ny), cnvX(sPlotXMax), cnvY(ny))
            ' Labels are powers of ten right-aligned at the left edge, for example "0.1x", "1x"
            ' and "10x".
            objGraphicsAfocalLims.DrawString(Math.Pow(10, ny) & "x", objFontSmall, _
                            objBrush, cnvX(sPlotXMin), cnvY(ny) + ny3, stringFormat)
            ny3 = 0.0F
            ' Draw minor ticks solid black
            objPen.Color = Color.Black
            ' The top decade line has no decade above it to subdivide.
            If ny < sPlotYMax Then
                ' Ticks sit at log10 of 1 to 9 within each decade. For example, 2 lies 0.301 of a
                ' decade up, at 20x from 10x, and 1 falls on the major line itself. Each tick runs
                ' 2 px inward.
                For nyp = 1 To 9
                    nySpare = Math.Log10(nyp)
                    objGraphicsAfocalLims.DrawLine(objPen, cnvX(sPlotXMin), cnvY(ny + nySpare), _
                        cnvX(sPlotXMin) + 2, cnvY(ny + nySpare))
                Next nyp
            End If
        Next ny

        '  x axis title - mag
        stringFormat.Alignment = StringAlignment.Center
        stringFormat.LineAlignment = StringAlignment.Center
        ' The vertical text flags turn the caption to run up the left margin.
        stringFormat.FormatFlags = StringFormatFlags.DirectionVertical Or _
                StringFormatFlags.DirectionRightToLeft
        szText = "Mag [" & FormatMag(sMagTarg, "x]")
        ny2 = (tRectSubWin.Bottom - (tRectSubWin.Height / 2.0))
        ' Placed three quarters of a text line in from the left edge, inside the 1.5-line band
        ' reserved by Plot01Draw.
        nx1 = tRectPict.Left + (0.75 * sizeOfString.Height)
        objGraphicsAfocalLims.DrawString(szText, objFont, _
                        objBrush, nx1, ny2, stringFormat)
        stringFormat.Dispose()

    End Sub

    Private Sub Plot03GridFWD(ByVal objGraphicsAfocalLims As Graphics, ByVal objFont As Font, _
            ByVal objFontSmall As Font, ByVal objPen As Pen, ByVal objBrush As Brush, _
            ByVal tRectPict As Rectangle, ByVal tRectSubWin As Rectangle, ByVal sizeOfString As SizeF, _
            ByVal sPlotXMin As Single, ByVal sPlotXMax As Single, _
            ByVal sPlotYMin As Single, ByVal sPlotYMax As Single, ByVal sFWDTarg As Single)

        Dim ny As Integer
        Dim nx As Single
        Dim ny1 As Single, ny2 As Single
        Dim nx1 As Integer, nx2 As Integer
        Dim nx3 As Single
        Dim ny3 As Single
        Dim szText As String

        objPen.Width = 1.0F
        objPen.Color = Color.FromArgb(175, 220, 220, 220)

        Dim stringFormat As New StringFormat
        stringFormat.Alignment = StringAlignment.Far
        stringFormat.LineAlignment = StringAlignment.Center

        ny3 = -2.0F
        ' fwd grid lines
        objPen.Color = Color.LightGray
        stringFormat.FormatFlags = 0
        stringFormat.LineAlignment = StringAlignment.Near
        ' Labels start a tenth of a line below the bottom grid line.
        ny3 = (sizeOfString.Height * 0.1)
        ' Always steps by 100. The scale buttons move both bounds in steps of 100 from 0, so the
        ' last step lands on the maximum.
        For nx = sPlotXMin To sPlotXMax Step PLOT_X_STEP
            objGraphicsAfocalLims.DrawLine(objPen, cnvX(nx), cnvY(sPlotYMin), cnvX(nx), cnvY(sPlotYMax))
            ' End labels are aligned inward so that they stay within the width of the sub-window.
            Select Case nx
                Case sPlotXMin : stringFormat.Alignment = StringAlignment.Near
                Case sPlotXMax : stringFormat.Alignment = StringAlignment.Far
                Case Else : stringFormat.Alignment = StringAlignment.Center
            End Select
            objGraphicsAfocalLims.DrawString(nx, objFontSmall, _
                            objBrush, cnvX(nx), cnvY(sPlotYMin) + ny3, stringFormat)

            If nx < sPlotXMax Then
                objPen.Color = Color.Black
                ' Minor ticks every 10 mm, 2 px up from the bottom edge, left out after the last
                ' grid line.
                For nx3 = 10.0F To 90.0F Step 10.0F
                    objGraphicsAfocalLims.DrawLine(objPen, cnvX(nx + nx3), cnvY(sPlotYMin), cnvX(nx + nx3), _
                            cnvY(sPlotYMin) - 2)
                Next nx3
            End If
        Next nx

        '  x axis title - fwd
        ny3 = (sizeOfString.Height * 0.95)
        stringFormat.Alignment = StringAlignment.Center
        ' The caption uses the FWD caption band, 0.95 line below the grid, which
        ' Plot05ScaleLimButtons also uses for its button row.
        szText = "Free Working Distance   [" & Format(sFWDTarg, "0mm]")
        objGraphicsAfocalLims.DrawString(szText, objFont, _
                        objBrush, tRectSubWin.Left + (tRectSubWin.Width / 2.0), _
                        cnvY(sPlotYMin) + ny3, stringFormat)
        stringFormat.Dispose()
    End Sub

    Private Sub Plot04aLenses(ByVal objGraphicsAfocalLims As Graphics, ByVal objPen As Pen, _
            ByVal objBrush As Brush, ByVal sPlotXMin As Single, ByVal sPlotXMax As Single, _
            ByVal sPlotYMin As Single, ByVal sPlotYMax As Single)

        Dim nNosSystems As Integer
        Dim nCount As Integer
        Dim sFWD As Single, sMagLog As Single, sX As Single, sY As Single
        Dim nLinlensType As ValteLixConsts.CyneTiaLensType
        Dim rectSpare As Rectangle

        ' Uses the full system list, not only those in limits, so every afocal system in view is
        ' drawn.
        nNosSystems = mtPlotAfocals.Count - 1
        rectSpare = New Rectangle(0, 0, 0, 0)

        objPen.Color = Color.Black
        ' Drawn in reverse, so systems earlier in the array are drawn last and sit on top where
        ' markers overlap.
        For nCount = nNosSystems To 0 Step -1
            sFWD = mtPlotAfocals(nCount).sFWD
            sMagLog = mtPlotAfocals(nCount).sMagLog
            ' Strict inequalities keep markers exactly on the frame out of the plot and out of the
            ' hit tests.
            If sFWD > sPlotXMin And sFWD < sPlotXMax And sMagLog > sPlotYMin And sMagLog < sPlotYMax Then
                sX = cnvX(mtPlotAfocals(nCount).sFWD)
                sY = cnvY(mtPlotAfocals(nCount).sMagLog)
                nLinlensType = mtPlotAfocals(nCount).nLensFamily
                ' Only enLT_MagX gets the red marker.
                If nLinlensType = ValteLixConsts.CyneTiaLensType.enLT_MagX Then
                    Plot04dLensMagX(objGraphicsAfocalLims, objPen, objBrush, nCount, sX, sY)
                Else
                    ' Every family other than mag.X is drawn with the Mivanex marker.
                    Plot04dLensMivanex(objGraphicsAfocalLims, objPen, objBrush, nCount, sX, sY)
                End If
                mtPlotAfocals(nCount).bLensPlotted = True
            Else
                mtPlotAfocals(nCount).bLensPlotted = False
                ' An empty rectangle contains no point, so a system outside the view can never be
                ' clicked.
                mtPlotAfocals(nCount).rectPlotPosn = rectSpare
            End If
        Next nCount

    End Sub

    Private Sub Plot04bSymbols(ByVal objGraphicsAfocalLims As Graphics, ByVal objFont As Font, _
            ByVal objPen As Pen, ByVal objBrush As Brush, ByVal tRectSubWin As Rectangle)

        Dim sx As Single, sy As Single

        Dim sizeOfString As SizeF
        Dim stringFormat As New StringFormat
        stringFormat.Alignment = StringAlignment.Near
        stringFormat.LineAlignment = StringAlignment.Center

        '  Size for label boxes
        sizeOfString = objGraphicsAfocalLims.MeasureString("Mivanex", objFont)

        '  x position of symbol
        sx = (tRectSubWin.Right - (1.1 * sizeOfString.Width)) - 5
        '  y1 position  of symbol
        sy = tRectSubWin.Top + (0.75 * sizeOfString.Height)

        ' The legend width is taken from "Mivanex" so that both labels fit at the top right.
        Plot04dLensMagX(objGraphicsAfocalLims, objPen, objBrush, PLOT_NO_LENS, sx, sy)
        ' Labels start 5 px right of the marker centre and are centred vertically on it.
        objGraphicsAfocalLims.DrawString("mag.X", objFont, _
                        objBrush, sx + 5, sy, stringFormat)

        '  Increment down for 2nd symbol
        sy = sy + sizeOfString.Height
        ' Moved down one text line so the second entry sits below the first.
        Plot04dLensMivanex(objGraphicsAfocalLims, objPen, objBrush, PLOT_NO_LENS, sx, sy)
        objGraphicsAfocalLims.DrawString("Mivanex", objFont, _
                        objBrush, sx + 5, sy, stringFormat)
        stringFormat.Dispose()

    End Sub

    Private Sub Plot04dLensMagX(ByVal objGraphicsAfocalLims As Graphics, ByVal objPen As Pen, _
            ByVal objBrush As Brush, _
            ByVal nLens As Integer, ByVal sX As Single, ByVal sY As Single)

        Dim rectSpare As Rectangle
        Dim penColor As Color

        penColor = Color.Red
        ' A 4 × 4 box centred on the point. The same box is stored for hit testing, so a click
        ' must land within about 2 px of the centre.
        rectSpare = New Rectangle(sX - 2, sY - 2, _
                        PLOT_CIRC_DIA, PLOT_CIRC_DIA)
        objPen.Color = penColor
        objGraphicsAfocalLims.FillEllipse(Brushes.Red, rectSpare)
        objGraphicsAfocalLims.DrawEllipse(objPen, rectSpare)

        ' Legend markers pass PLOT_NO_LENS and leave the system array alone.
        If nLens <> PLOT_NO_LENS Then
            mtPlotAfocals(nLens).rectPlotPosn = rectSpare
        End If

    End Sub

    Private Sub Plot04dLensMivanex(ByVal objGraphicsAfocalLims As Graphics, ByVal objPen As Pen, _
           ByVal objBrush As Brush, _
           ByVal nLens As Integer, ByVal sX As Single, ByVal sY As Single)

        Dim rectSpare As Rectangle

        ' Same box and hit rule as the red marker, only in blue.
        rectSpare = New Rectangle(sX - 2, sY - 2, _
                        PLOT_CIRC_DIA, PLOT_CIRC_DIA)

        objPen.Color = Color.Blue
        objGraphicsAfocalLims.FillEllipse(Brushes.Blue, rectSpare)
        objGraphicsAfocalLims.DrawEllipse(objPen, rectSpare)

        If nLens <> PLOT_NO_LENS Then
            mtPlotAfocals(nLens).rectPlotPosn = rectSpare
        End If

    End Sub

    ''' <summary>
    ''' Lays out and draws the scale buttons outside the sub-window: the x buttons under the two
    ''' ends of the FWD axis, the y buttons left of the two ends of the magnification axis, and
    ''' reset in the bottom left corner. The pen is left black, so the caller's frame is black.
    ''' </summary>
    Private Sub Plot05ScaleLimButtons(ByVal objGraphicsAfocalLims As Graphics, ByVal objFontSmall As Font, _
            ByVal objPen As Pen, ByVal objBrush As Brush, ByVal tRectPict As Rectangle, _
            ByVal tRectSubWin As Rectangle, ByVal sizeOfString As SizeF)

        Dim nButton As PlotOptions
        Dim sizeOfButton As SizeF
        Dim nButtonWidth As Integer
        Dim nXCol As Integer
        Dim nYRow As Integer
        Dim stringFormat As New StringFormat

        sizeOfButton = objGraphicsAfocalLims.MeasureString("+", objFontSmall)
        ' Square buttons 1.2 times the larger side of a "+", so the arrow glyphs fit.
        nButtonWidth = CInt(Math.Max(sizeOfButton.Width, sizeOfButton.Height) * 1.2F)
        ' The row is the FWD caption line, below the FWD labels. The column is the left edge,
        ' beside the vertical Mag caption.
        nYRow = CInt(tRectSubWin.Bottom + 0.95 * sizeOfString.Height)
        nXCol = tRectPict.Left + 2
        ' The x buttons sit on the caption row at each end of the FWD axis.
        mrectScaleLimButtons(PlotOptions.PO_X_MIN) = New Rectangle(tRectSubWin.Left, nYRow, nButtonWidth, nButtonWidth)
        mrectScaleLimButtons(PlotOptions.PO_X_MAX) = New Rectangle(tRectSubWin.Right - nButtonWidth, nYRow, nButtonWidth, nButtonWidth)
        ' The y buttons sit at the far left, at the bottom and the top of the grid. Reset shares
        ' the caption row in the bottom-left corner.
        mrectScaleLimButtons(PlotOptions.PO_Y_MIN) = New Rectangle(nXCol, tRectSubWin.Bottom - nButtonWidth, nButtonWidth, nButtonWidth)
        mrectScaleLimButtons(PlotOptions.PO_Y_MAX) = New Rectangle(nXCol, tRectSubWin.Top, nButtonWidth, nButtonWidth)
        mrectScaleLimButtons(PlotOptions.PO_RESET) = New Rectangle(nXCol, nYRow, nButtonWidth, nButtonWidth)

        stringFormat.Alignment = StringAlignment.Center
        stringFormat.LineAlignment = StringAlignment.Center
        objPen.Color = Color.Black
        For nButton = PlotOptions.PO_X_MIN To PlotOptions.PO_RESET
            objGraphicsAfocalLims.FillRectangle(Brushes.White, PlotScaleLimButtonRect(nButton))
            objGraphicsAfocalLims.DrawRectangle(objPen, PlotScaleLimButtonRect(nButton))
            objGraphicsAfocalLims.DrawString(PlotScaleLimButtonText(nButton), objFontSmall, _
                            objBrush, PlotScaleLimButtonRect(nButton), stringFormat)
        Next nButton
        stringFormat.Dispose()

    End Sub

#End Region    ' Par Crt

#Region "Par PlotControl"

    ''' <summary>
    ''' nHitItem must be below the nLensesHit returned by the last PlotHitCheckSystems.
    ''' </summary>
    Public Function PlotHitCheckResItemNameFWD(ByVal nHitItem As Integer) As String
        Return mtPlotAfocalsHit(nHitItem).szTitle & "   FWD=" & mtPlotAfocalsHit(nHitItem).sFWD & "mm"
    End Function

    Public Sub PlotHitCheckResItemParts(ByVal nHitItem As Integer, ByRef szTitle As String, _
            ByRef nCompRowCamTube As Integer, ByRef nCompTypeCamTube As SystemMivanex.MIVANEX_SETUP_TYPE_ROW_CAM_TUBE, _
            ByRef nCompRowLowerLens As Integer, ByRef nCompTypeLowerLens As SystemMivanex.MIVANEX_SETUP_TYPE_COL_LENS_LOWER)
        Dim szPartCamTube As String
        Dim szPartLowerLens As String = ""
        szPartCamTube = ""
        Dim nl As Integer = nHitItem

        szTitle = mtPlotAfocalsHit(nl).szTitle
        ' The combined part code is split into a lower lens part and a camera tube part, and each
        ' part is then mapped to its component row and type.
        SystemMivanex.LensComboPartNosSplit(mtPlotAfocalsHit(nl).szPartNos, szPartLowerLens, szPartCamTube)
        SystemMivanex.MivanexCamTubeCompRowFromPartCode(szPartCamTube, nCompRowCamTube, nCompTypeCamTube)
        SystemMivanex.MivanexLensLowerCompRowFromPartCode(szPartLowerLens, nCompRowLowerLens, nCompTypeLowerLens)
    End Sub

    Public Function PlotHitCheckSystems(ByVal nX As Integer, ByVal nY As Integer, _
            ByVal nLensType As ValteLixConsts.CyneTiaLensType, ByRef sMagCl As Single, ByRef sFWDCl As Single, _
            ByRef nLensesHit As Integer) As Boolean
        Dim nl As Integer
        Dim nlp As Integer
        Dim nLpLast As Integer = mtPlotAfocals.Count - 1
        Dim szTxt As String = ""

        ' Outside the grid the routine returns at once and leaves the by-reference outputs
        ' unchanged.
        If Not mRectSubWinHitChk.Contains(nX, nY) Then
            Return False
        Else
            ' Returns the click as an FWD and a linear magnification, not a log value, so the
            ' caller can show or reuse the clicked point.
            sFWDCl = invCnvX(nX)
            sMagCl = invCnvY(nY)
            ' Cleared on every grid click, so a miss leaves Nothing and the ResItem functions
            ' should not be called.
            mtPlotAfocalsHit = Nothing
            nLensesHit = 0
            For nlp = 0 To nLpLast
                If mtPlotAfocals(nlp).rectPlotPosn.Contains(nX, nY) Then
                    ' Only systems of the requested family count, so overlapping markers of other
                    ' families are ignored.
                    If mtPlotAfocals(nlp).nLensFamily = nLensType Then
                        nLensesHit = nLensesHit + 1
                        nl = nLensesHit - 1
                        ReDim Preserve mtPlotAfocalsHit(nl)
                        mtPlotAfocalsHit(nl) = mtPlotAfocals(nlp)
                        szTxt = szTxt & nLensesHit & vbTab & mtPlotAfocalsHit(nl).szTitle & _
                            "  FWD:" & mtPlotAfocalsHit(nl).sFWD & "mm" & vbCrLf
                    End If
                End If
            Next nlp
            ' True when at least one system of the requested family lies under the click.
            If nLensesHit > 0 Then
                Return True
            Else
                Return False
            End If
        End If
    End Function

    Public Function PlotHitCheckButtons(ByVal nX As Integer, ByVal nY As Integer) As Boolean
        Dim bHit As Boolean = False
        Dim nButton As PlotOptions
        Dim nButtonHit As PlotOptions

        ' Buttons lie outside the grid, so a click inside it is left to PlotHitCheckSystems.
        If mRectSubWinHitChk.Contains(nX, nY) Then
            Return False
        Else
            For nButton = PlotOptions.PO_X_MIN To PlotOptions.PO_RESET
                ' The rectangles come from the last draw. Before any draw they are empty and match
                ' no click.
                If mrectScaleLimButtons(nButton).Contains(nX, nY) Then
                    nButtonHit = nButton
                    bHit = True
                    Exit For
                End If
            Next nButton

            If bHit Then
                Select Case nButtonHit
                    Case PlotOptions.PO_X_MIN
                        ' The → button raises the x minimum and the ← button lowers the x maximum,
                        ' narrowing the view from either side.
                        PlotScaleLimIncr(PlotOptions.PO_X_MIN, PlotScaleLim(PlotOptions.PO_X_MIN), PLOT_FULL_X_MIN, _
                            PlotOptions.PO_X_MAX, PlotScaleLim(PlotOptions.PO_X_MAX), PLOT_FULL_X_MAX, PLOT_X_STEP)
                    Case PlotOptions.PO_X_MAX
                        PlotScaleLimDecr(PlotOptions.PO_X_MIN, PlotScaleLim(PlotOptions.PO_X_MIN), PLOT_FULL_X_MIN, _
                            PlotOptions.PO_X_MAX, PlotScaleLim(PlotOptions.PO_X_MAX), PLOT_FULL_X_MAX, PLOT_X_STEP)
                    Case PlotOptions.PO_Y_MIN
                        PlotScaleLimIncr(PlotOptions.PO_Y_MIN, PlotScaleLim(PlotOptions.PO_Y_MIN), PLOT_FULL_Y_MIN, _
                            PlotOptions.PO_Y_MAX, PlotScaleLim(PlotOptions.PO_Y_MAX), PLOT_FULL_Y_MAX, PLOT_Y_STEP)
                    Case PlotOptions.PO_Y_MAX
                        PlotScaleLimDecr(PlotOptions.PO_Y_MIN, PlotScaleLim(PlotOptions.PO_Y_MIN), PLOT_FULL_Y_MIN, _
                            PlotOptions.PO_Y_MAX, PlotScaleLim(PlotOptions.PO_Y_MAX), PLOT_FULL_Y_MAX, PLOT_Y_STEP)
                    Case PlotOptions.PO_RESET
                        PlotScaleLimSetAll(PLOT_FULL_X_MIN, PLOT_FULL_X_MAX, PLOT_FULL_Y_MIN, PLOT_FULL_Y_MAX)
                    Case Else
                        Return False
                End Select
                ' True tells the caller that the view changed, so the chart needs redrawing to
                ' show it.
                Return True
            Else
                Return False
            End If
        End If
    End Function

    ''' <summary>
    ''' Example on x: with the maximum at 600, the minimum steps 0, 100, … 500 and then wraps back
    ''' to 0. With the maximum at 400 and the minimum at 300, both move up to 400 and 500, so the
    ''' view slides right.
    ''' </summary>
    Private Sub PlotScaleLimIncr(ByVal nScaleLimMin As PlotOptions, ByVal nMin As Integer, ByVal nMinFull As Integer, _
            ByVal nScaleLimMax As PlotOptions, ByVal nMax As Integer, ByVal nMaxFull As Integer, ByVal nIncr As Integer)

        ' When the maximum is already full, the view cannot slide, so the minimum wraps back to
        ' full instead.
        If nMax = nMaxFull Then
            ' max at limit  - decrement min
            If nMin < nMax - nIncr Then
                PlotScaleLimSet(nScaleLimMin, nMin + nIncr)
            Else
                ' min also at limit
                PlotScaleLimSet(nScaleLimMin, nMinFull)
            End If
        Else
            ' The minimum may rise only while it stays at least one step below the maximum, so the
            ' range never shrinks to zero, which would break the scale factor.
            If nMin < nMax - nIncr Then
                PlotScaleLimSet(nScaleLimMin, nMin + nIncr)
            Else
                ' only incrementing min will equal max - inc both
                PlotScaleLimSet(nScaleLimMin, nMin + nIncr)
                PlotScaleLimSet(nScaleLimMax, nMax + nIncr)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Mirror of PlotScaleLimIncr. Example: with the minimum at 0, the maximum steps down from 600
    ''' to 100 and then wraps to 600. With the minimum at 200 and the maximum at 300, both move down
    ''' to 100 and 200.
    ''' </summary>
    Private Sub PlotScaleLimDecr(ByVal nScaleLimMin As PlotOptions, ByVal nMin As Integer, ByVal nMinFull As Integer, _
            ByVal nScaleLimMax As PlotOptions, ByVal nMax As Integer, ByVal nMaxFull As Integer, ByVal nIncr As Integer)

        ' With the minimum at full, the view cannot slide further down, so the maximum wraps back
        ' to full instead.
        If nMin = nMinFull Then
            ' min at limit  - decrement max
            If nMax > nMin + nIncr Then
                PlotScaleLimSet(nScaleLimMax, nMax - nIncr)
            Else
                ' max also at limit
                PlotScaleLimSet(nScaleLimMax, nMaxFull)
            End If
        Else
            If nMax > nMin + nIncr Then
                PlotScaleLimSet(nScaleLimMax, nMax - nIncr)
            Else
                ' only incrementing max will equal min - inc both
                PlotScaleLimSet(nScaleLimMax, nMax - nIncr)
                PlotScaleLimSet(nScaleLimMin, nMin - nIncr)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Indexes the four-entry array, so only the four scale options are valid here; PO_RESET is
    ''' not.
    ''' </summary>
    Private Function PlotScaleLim(ByVal nScaleLim As PlotOptions) As Single
        Return msScaleLims(nScaleLim)
    End Function
    Private Sub PlotScaleLimSet(ByVal nScaleLim As PlotOptions, ByVal sVal As Single)
        msScaleLims(nScaleLim) = sVal
    End Sub
    Private Sub PlotScaleLimSetAll(ByVal sValXMin As Single, ByVal sValXMax As Single, _
                        ByVal sValYMin As Single, ByVal sValYMax As Single)
        msScaleLims(PlotOptions.PO_X_MIN) = sValXMin
        msScaleLims(PlotOptions.PO_X_MAX) = sValXMax
        msScaleLims(PlotOptions.PO_Y_MIN) = sValYMin
        msScaleLims(PlotOptions.PO_Y_MAX) = sValYMax
    End Sub

    Private Function PlotScaleLimButtonRect(ByVal nScaleLim As PlotOptions) As Rectangle
        Return mrectScaleLimButtons(nScaleLim)
    End Function
    ''' <summary>
    ''' The arrows point the way the matching bound moves, for example → for the rising x minimum.
    ''' </summary>
    Private Function PlotScaleLimButtonText(ByVal nScaleLim As PlotOptions) As String
        Select Case nScaleLim
            Case PlotOptions.PO_X_MIN
                Return "→"
            Case PlotOptions.PO_X_MAX
                Return "←"
            Case PlotOptions.PO_Y_MIN
                Return "↑"
            Case PlotOptions.PO_Y_MAX
                Return "↓"
            Case PlotOptions.PO_RESET
                Return "r"
            Case Else
                Return ""
        End Select
    End Function

#End Region   '  Par PlotControl

#Region "Par DrawScale"

    ''' <summary>
    ''' Maps plot values to pixels for the sub-window of the last draw.
    ''' </summary>
    Private Structure DrawScales
        Public sSFXX As Single                ' scale factor = pixels per unit value of x nX
        Public sSFYY As Single                ' scale factor = pixels per unit value of x nY
        Public nOffsetXX As Integer             ' offset = pixels for x nX= 0
        Public nOffsetYY As Integer             ' offset = pixels for x nY = 0
    End Structure

    ''' <summary>
    ''' Example: with the left edge at 90 px, 0.84 px per mm and an x minimum of 100, a value of 250
    ''' mm gives 90 + 150 × 0.84 = 216.
    ''' </summary>
    Private Function cnvX(ByVal sX As Single) As Integer
        Return CInt(mtDrawScales.nOffsetXX + (sX - PlotScaleLim(PlotOptions.PO_X_MIN)) * mtDrawScales.sSFXX)
    End Function

    ''' <summary>
    ''' The input is a log10 value. It is subtracted from the bottom because pixel y grows downward.
    ''' Example: with the bottom at 374, 92 px per decade and a minimum of −1, a value of 1 (10x)
    ''' gives 374 − 2 × 92 = 190.
    ''' </summary>
    Private Function cnvY(ByVal sLog10Y As Single) As Integer
        Return CInt(mtDrawScales.nOffsetYY - (sLog10Y - PlotScaleLim(PlotOptions.PO_Y_MIN)) * mtDrawScales.sSFYY)
    End Function

    ''' <summary>
    ''' Inverse of cnvX, so with the example scales a click at 216 px returns 250 mm.
    ''' </summary>
    Private Function invCnvX(ByVal nX As Integer) As Single
        Return (nX - mtDrawScales.nOffsetXX) / mtDrawScales.sSFXX + PlotScaleLim(PlotOptions.PO_X_MIN)
    End Function

    ''' <summary>
    ''' Inverts cnvY and raises 10 to the result, so with the example scales a click at 190 returns
    ''' a magnification of 10.
    ''' </summary>
    Private Function invCnvY(ByVal nY As Integer) As Single
        Dim sLog10Y As Single = (mtDrawScales.nOffsetYY - nY) / mtDrawScales.sSFYY + PlotScaleLim(PlotOptions.PO_Y_MIN)
        Return CSng(Math.Pow(10, sLog10Y))
    End Function

#End Region       ' Par DrawScale

#End Region    ' Par Plot

End Module
