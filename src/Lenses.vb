' Loads the lens catalogue from comma-delimited text files in the application folder into a
' module-level array, indexes it by part number, and presents it as a DataGridView, a PDF
' datasheet viewer and 3D model file lookups. LensDataRead drives loading. Each of the three
' readers parses records into a LensData structure and passes it to LensDataReadOneCleanUp, which
' sets family flags, computes the Hd range, filters the record through IsValidLens and appends it
' to mtLensData and mColLensCrossRef. The rest of the program reaches stored lenses by their
' 1-based number through LensGet or by part number, so loading must finish before those calls.
' LensesDisplay reads DisplayType and fills one grid row per shown lens, taking text cells from
' LensGridContent and numeric cells from LensGridContentNum.
Option Explicit On

Imports System
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Text.RegularExpressions
Imports Microsoft.VisualBasic.Strings
Imports Microsoft.VisualBasic.Compatibility
Imports VB = Microsoft.VisualBasic

''' <summary>
''' All state is module-level and shared by every caller. Nothing here clears the lens array, the
''' count or the cross-reference collection, so the loaded catalogue lasts for the life of the
''' process.
''' </summary>
Module Lenses

    ''' <summary>
    ''' Holds afocal optics read from the MagX and Mivanex files. Every field stays zero for
    ''' standard lenses.
    ''' </summary>
    Public Structure LensDataAfocal
        ''' <summary>
        ''' Shown in the Lens FWD column. sFWDMin and sFWDMax give the FWD range text, e.g. 100 and
        ''' 130 display as "100 - 130mm".
        ''' </summary>
        Dim sFWD As Single
        Dim sFWDMin As Single
        Dim sFWDMax As Single

        ''' <summary>
        ''' CalcMagAfocal divides sEFL_tube by this value, so a zero here gives an infinite or NaN
        ''' magnification rather than an error.
        ''' </summary>
        Dim sEFL_obj As Single      ' lens focal length
        Dim sNA_obj As Single       ' lens NA [at eff MOD?]
        Dim sEFL_tube As Single     ' tube lens focal length
        Dim sFFD As Single          ' camera lens front focal distance
        ''' <summary>
        ''' LensGridContent passes this to CalcFnEffAfocal to get the F-number shown for afocal
        ''' lenses.
        ''' </summary>
        Dim sNA_tube As Single      ' camera lens NA  [for eff tube length]

        ''' <summary>
        ''' LensDataReadAfocalMagX stores twice the value read from its file.
        ''' LensDataReadAfocalMivanex never reads this field, so it stays zero for those lenses.
        ''' </summary>
        Dim sDOF_magX As Single  ' MagX lens DOF, provide a crude measure of image quality variation
    End Structure

    ''' <summary>
    ''' Filled only for enLT_Mivanex lenses. Initialize must run before the per-group arrays are
    ''' written.
    ''' </summary>
    Public Structure LensDataAfocalMivanex
        ''' <summary>
        ''' These five values are read once per Mivanex record, in the order sObjSz, sDOF, sRes,
        ''' sImgSz, sObjSzCoax, straight after the redundant flag.
        ''' </summary>
        Dim sObjSz As Single
        Dim sDOF As Single
        Dim sRes As Single
        Dim sImgSz As Single
        Dim sObjSzCoax As Single
        Dim bObjSzCoax As Boolean

        ''' <summary>
        ''' Initialize sizes each array to indices 0 to 2. The reader fills index 0 for the first
        ''' group and index 1 for the second, and leaves index 2 at its default.
        ''' </summary>
        Dim sNALo() As Single
        Dim sNAHi() As Single
        Dim sResLo() As Single
        Dim sResHi() As Single
        Dim sMagLo() As Single
        Dim sMagHi() As Single
        Dim sDOFLo() As Single
        Dim sDOFHi() As Single

        Dim sObjSzZ() As Single
        Dim szObjSzCoaxZ() As String

        ''' <summary>
        ''' Allocates new arrays on every call and drops any the structure held before, which is
        ''' what gives each stored lens its own copies.
        ''' </summary>
        Public Sub Initialize()
            ReDim sNALo(2) : ReDim sNAHi(2) : ReDim sResLo(2) : ReDim sResHi(2) : ReDim sMagLo(2) : ReDim sMagHi(2) : ReDim sDOFLo(2) : ReDim sDOFHi(2)
            ReDim sObjSzZ(2) : ReDim szObjSzCoaxZ(2)
        End Sub

    End Structure


    ''' <summary>
    ''' The arrays stay Nothing until InitialiseSpecials, which runs only for enLT_Specials
    ''' lenses.
    ''' </summary>
    Public Structure LensDataSpecial
        ''' <summary>
        ''' LensDataReadOneCleanUp sets this True for enLT_MAGX and enLT_Mivanex lenses and False
        ''' for every other family.
        ''' </summary>
        Dim bCustomCAA As Boolean

        ''' <summary>
        ''' Set True only by InitialiseSpecials.
        ''' </summary>
        Dim bHasOMCustomVars As Boolean

        ''' <summary>
        ''' InitialiseSpecials sizes bOMVarTypeUsed, nOMVarTypePoly and sOMChkValOut to indices 0 to
        ''' 4. It sizes dOMVarTypeCoeffs to 0 to 4 by 0 to 3, i.e. five rows of four coefficients.
        ''' </summary>
        Dim bOMVarTypeUsed() As Boolean
        Dim nOMVarTypePoly() As Short
        Dim dOMVarTypeCoeffs(,) As Double

        Dim sOMChkValIn As Single
        Dim sOMChkValOut() As Single

        ''' <summary>
        ''' Resets only the two flags. The arrays keep whatever they referenced before the call.
        ''' </summary>
        Public Sub Initialize()
            bHasOMCustomVars = False
            bCustomCAA = False
        End Sub

    End Structure

    ''' <summary>
    ''' One catalogue entry, held by value in mtLensData. Copying it copies the scalar fields, but
    ''' the arrays inside tAfocalMivanex and tSpecial remain shared references between copies.
    ''' </summary>
    Public Structure LensData
        ''' <summary>
        ''' Holds a ValteLixConsts.CyneTiaLensType value as a Short. It decides the afocal flags,
        ''' the Hd range rule, the validity rule and the grid row filter.
        ''' </summary>
        Dim n_LensFamily As Short

        ' Std Lens
        Dim szPartNos As String
        ''' <summary>
        ''' Every reader cuts this at the first tab character, so any text after a tab in the file
        ''' is dropped.
        ''' </summary>
        Dim szName As String
        Dim s_FocalLen As Single
        Dim s_HHd As Single ' Def Hd
        ''' <summary>
        ''' The standard reader fills this from HdFlangeInfin, which returns s_HdMagOptimal, so for
        ''' standard lenses both fields hold the same number.
        ''' </summary>
        Dim s_HdMagInfin As Single ' Def Hd
        Dim s_HdMagOptimal As Single ' Def Hd
        Dim s_HFront As Single
        Dim sFNosInfin As Single
        ''' <summary>
        ''' Zero means no MOD. The grid then shows a blank cell and CalcHdRange sets sHdRange to 0.
        ''' </summary>
        Dim sMOD As Single ' @ Mag=0
        Dim sLensLength As Single
        ''' <summary>
        ''' Computed by CalcHdRange after each record is read. It is zero for the zoom, azimuth,
        ''' enLT_MAGX and enLT_Mivanex families and for any lens whose sMOD is 0.
        ''' </summary>
        Dim sHdRange As Single
        ''' <summary>
        ''' CalcHdRange sets this to 0 on both its zero-MOD path and its calculation path.
        ''' </summary>
        Dim sHdFrig0809 As Single
        Dim s_Back As Single
        Dim sAL As Single
        Dim sImgSizeDesign As Single
        ''' <summary>
        ''' For afocal lenses, sMagMax and sMagMin both hold the rounded CalcMagAfocal value. For
        ''' standard lenses they come from the file, and the grid shows their midpoint.
        ''' </summary>
        Dim sMagMax As Single
        Dim sMagMin As Single
        Dim szDataSheet As String

        ' cost data
        Dim sCost As Single
        Dim sz3DModelStep As String
        Dim sz3DModelParaSolid As String

        ''' <summary>
        ''' Prism, NIR and redundant come from integer fields in the standard file, where any
        ''' non-zero value counts as True. The afocal files carry only the redundant flag.
        ''' </summary>
        Dim bLensFlag_Prism As Boolean
        Dim zbLensFlag_NIR As Boolean
        Dim bLensFlag_Redundant As Boolean
        ''' <summary>
        ''' Metal and azimuth are not file columns. The standard reader sets them when the
        ''' upper-cased name contains "METAL" or "AZIMUTH".
        ''' </summary>
        Dim bLensFlag_Metal As Boolean
        Dim bLensFlag_Azimuth As Boolean
        Dim bLensFlag_spare1 As Boolean
        Dim bLensFlag_spare2 As Boolean

        ' special 
        Dim bAfocal As Boolean
        Dim tAfocal As LensDataAfocal
        Dim tAfocalMivanex As LensDataAfocalMivanex
        Dim tSpecial As LensDataSpecial

        ' special Azimuth
        Dim sEFLOffsetH As Single


        ''' <summary>
        ''' Must run before each record is parsed. It clears the three strings and bAfocal, resets
        ''' the two special flags and gives tAfocalMivanex fresh arrays. Numeric fields are not
        ''' cleared.
        ''' </summary>
        Public Sub Initialize()
            szDataSheet = ""
            szName = ""
            szPartNos = ""
            bAfocal = False
            tSpecial.Initialize()
            tAfocalMivanex.Initialize()
        End Sub

    End Structure


    ''' <summary>
    ''' Member order sets the grid column order. LensesDisplay adds one column for every member from
    ''' enLDC_SysNos to enLDC_3DParaSolid and writes member n into szData(n - 1), so enLDC_Row gets
    ''' no column. Inserting a member shifts every later column.
    ''' </summary>
    Public Enum LensDataCols
        '-- Data Grid Display Cols
        enLDC_Row = 0
        enLDC_SysNos
        enLDC_LensName
        enLDC_PartCode
        enLDC_PartCodeRalvefen
        enLDC_Notes
        enLDC_EFL
        enLDC_FWD
        enLDC_FWDRange
        enLDC_FNos
        enLDC_ImageCirc
        enLDC_H
        enLDC_HEFLOffset
        enLDC_HdashMagOptimal
        enLDC_HdashMagInfin
        enLDC_MOD
        enLDC_Mag
        enLDC_MagRange
        enLDC_Price
        enLDC_3DStep
        enLDC_3DParaSolid
    End Enum

    ''' <summary>
    ''' 1-based. ReDim Preserve in LensDataReadOneCleanUp grows the array to mnLenses and leaves
    ''' element 0 unused, so valid lens numbers run from 1 to mnLenses.
    ''' </summary>
    Dim mtLensData() As LensData
    ''' <summary>
    ''' Count of accepted lenses. It is only ever incremented, so a second LensDataRead call would
    ''' append to the existing list.
    ''' </summary>
    Dim mnLenses As Short


    Public Enum LensDisplayType
        ALL
        STANDARD_ONLY
        MAG_X_ONLY
        MIVANEX_ONLY
    End Enum
    ''' <summary>
    ''' LensesDisplay reads this for both column visibility and the per-lens row filter, so set it
    ''' before calling LensesDisplay.
    ''' </summary>
    Dim mnLensDisplayType As LensDisplayType = LensDisplayType.STANDARD_ONLY
    Public Property DisplayType() As LensDisplayType
        Get
            Return Lenses.mnLensDisplayType
        End Get
        Set(ByVal value As LensDisplayType)
            Lenses.mnLensDisplayType = value
        End Set
    End Property
    '------------------------------------------------------------------------------------
    '   lens input file name from APP.PATH
    '------------------------------------------------------------------------------------
    Const LENS_DATA_FILE As String = "CCD5.txt"
    Public Const LENS_DATA_FILE_SPECIALS As String = "CCD5sp.txt"
    ''' <summary>
    ''' LensDataReadSetup resolves these names against My.Application.Info.DirectoryPath. If a file
    ''' is missing, its reader returns without loading anything from it.
    ''' </summary>
    Const LENS_DATA_FILE_AFOCAL_MAGX As String = "CCD51afocal.txt"
    Const LENS_DATA_FILE_AFOCAL_MIVANEX As String = "CCD51AfocalMivanex.txt"

    ''' <summary>
    ''' IsValidLens matches these with InStr against the trimmed, upper-cased lens name, so they
    ''' only match when written in upper case.
    ''' </summary>
    Public Const NAME_INSPEC As String = "INSPEC"
    Public Const NAME_INSPEC_M As String = "INSPEC.X M"
    Public Const NAME_INSPEC_L As String = "INSPEC.X L"
    Public Const NAME_INSPEC_L_3_5 As String = "INSPEC.X L 3.5"
    Public Const NAME_INSPEC_L_4 As String = "INSPEC.X L 4"
    Public Const NAME_INSPEC_L_5_6 As String = "INSPEC.X L 5.6"
    ''' <summary>
    ''' IsValidLens tests this before NAME_INSPEC_L, which it contains, so names with this prefix
    ''' get the 33-character limit rather than 24 or 29.
    ''' </summary>
    Public Const NAME_INSPEC_L_5_6_105 As String = "INSPEC.X L 5.6/105 MAG="
    ''' <summary>
    ''' NAME_MEVisC is contained in NAME_MEVisCF and in both TRAFFIC names, so the IsValidLens
    ''' branch keyed on it covers all four.
    ''' </summary>
    Public Const NAME_MEVisC As String = "MEVIS-C"
    Public Const NAME_MEVisCF As String = "MEVIS-CF"
    Public Const NAME_MEVisTRAFIC As String = "MEVIS-C TRAFFIC"
    Public Const NAME_MEVisTRAFIC_CF As String = "MEVIS-CF TRAFFIC"
    Public Const NAME_ROGONAR As String = "ROGONAR-S"
    Public Const NAME_RODOGON As String = "RODAGON"
    ''' <summary>
    ''' IsValidLens uses this only with a following space or hyphen appended.
    ''' </summary>
    Public Const NAME_RODOGON_APO As String = "APO"
    Public Const NAME_RODOGON_F As String = "RODAGON F"
    Public Const NAME_RODOGON_M42 As String = "RODAGON M42"
    Public Const NAME_MACRO_CCD As String = "MACRO-CCD-LENS"
    Public Const NAME_FLOX As String = "FLO.X"
    ''' <summary>
    ''' Part number strings compared verbatim with szPartNos. LensStatus compares against
    ''' PC_Rodagon_150.
    ''' </summary>
    Public Const PC_Rogonar_S_25 As String = "0801-272-000-20"
    Public Const PC_Rogonar_S_35 As String = "0801-273-000-20"
    Public Const PC_Rodagon_28 As String = "0701-389-000-20"
    Public Const PC_Rodagon_135 As String = "0701-398-000-40"    'RO-E 135mm f/4
    Public Const PC_Rodagon_150 As String = "0701-404-000-20"
    Public Const PC_Apo_Rodagon_N_105 As String = "0703-096-000-40"
    Public Const PC_Apo_Rodagon_N_105_METAL As String = "0703-096-000-41"
    Public Const PC_Rodagon_WA_80 As String = "0701-277-000-40"
    Public Const PC_Apo_Rodagon_D_2x As String = "0703-028-000-21"
    Public Const PC_Apo_Rodagon_D_2xNIR As String = "0703-028-000-24"
    Public Const PC_Apo_Rodagon_D_120 As String = "0703-043-000-22"
    Public Const PC_Apo_Rodagon_D_120_METAL As String = "0703-043-000-20"
    Public Const PC_Apo_Rodagon_D_1x As String = "0703-005-000-40"
    Public Const PC_Apo_Rodagon_HR_0p5x As String = "0703-109-000-20"
    Public Const PC_INSPECL_4_100 As String = "0019-003-000-49"     ' Azimuth
    Public Const PC_INSPECL_4_60 As String = "0019-002-000-50"     ' Azimuth
    Public Const PC_INSPECL_56_105m0_85_1_2 As String = "0703-082-000-20"
    Public Const PC_INSPECL_56_105m06_09 As String = "0703-083-000-20"
    Public Const PC_INSPECL_56_105m04_065 As String = "0703-084-000-20"
    Public Const PC_INSPECL_56_105m025_045 As String = "0703-085-000-20"
    Public Const PC_INSPECL_4_105_3x As String = "0703-104-000-20"
    Public Const PC_INSPECL_4_105_3xPRISM As String = "0703-105-000-20"
    Public Const PC_INSPECL_4_105_3p5x As String = "0703-095-000-21"
    Public Const PC_INSPECL_4_105_3p5xPRISM As String = "0703-107-000-20"
    Public Const PC_INSPECL_3p5_105_5x As String = "0703-102-000-20"
    Public Const PC_INSPECL_3p5_105_5xPRISM As String = "0703-108-000-20"
    Public Const PC_SPECIAL_INSPECL_FLOAT As String = "0703-114-000-20"
    Public Const PC_SPECIAL_FLO_X As String = "G612-149-000"

    ''' <summary>
    ''' These codes join two numbers with "/", so they would fail the 15-character format test in
    ''' IsValidLens. enLT_MAGX lenses are accepted before that test runs.
    ''' </summary>
    Public Const PC_MAGX_2x As String = "G192-011-000/G192-031-000"
    Public Const PC_MAGX_4_5x As String = "G192-011-000/G192-032-000"
    Public Const PC_MAGX_5x As String = "G192-012-000/G192-031-000"
    Public Const PC_MAGX_11x As String = "G192-012-000/G192-032-000"
    Public Const PC_MAGX_8x As String = "4401-552-830-00/G192-031-000"
    Public Const PC_MAGX_18x As String = "4401-552-830-00/G192-032-000"
    Public Const PC_MAGX_3_5x As String = "G192-011-000/G192-034-000"
    Public Const PC_MAGX_8_7x As String = "G192-012-000/G192-034-000"
    Public Const PC_MAGX_13_8x As String = "4401-552-830-00/G192-034-000"

    ''' <summary>
    ''' The PDF routines append this to CSApplication.Path(). The trailing backslash lets a file
    ''' name be concatenated directly.
    ''' </summary>
    Const DIR_DATASHEETS As String = "datasheets\"

    '------------------------------------------------------------------------
    '   Lens Dims etc
    Public Function LensCodeDotted(ByVal szLensPartNos As String) As String
        ' Trims, then turns each remaining space into a dot, e.g. " 0801 272 " becomes "0801.272".
        ' A run of inner spaces gives one dot per space.
        LensCodeDotted = Replace(Trim(szLensPartNos), " ", ".")
    End Function

    ''' <summary>
    ''' When bDuringLoad is True, rebuilds every column first. Otherwise it relies on the columns
    ''' from such an earlier call, because it sets their Visible flags by index. In both cases it
    ''' clears and refills every row, numbering row headers from 1 in display order while the hidden
    ''' SysNos cell keeps the lens number.
    ''' </summary>
    Public Sub LensesDisplay(ByVal bDuringLoad As Boolean, ByVal grdLensesNET As DataGridView)
        Dim szHeader As String = ""
        Dim nWidth As Integer
        Dim nAlignment As Integer
        Dim bFloatPoint As Boolean
        Dim bVisible As Boolean

        ' One slot per grid column, indexed by the column's enum value minus 1. The array is
        ' reused for every row, and each filled slot is overwritten before SetValues.
        Dim szData(0 To 21) As Object

        Dim nErrP As Short
        Dim szFormat As String = ""
        Dim szFontName As String = ""

        Dim nFontSize As Integer = 8 ' using vb integer to convert to and from using external .NET DataGridView defn
        Dim nFontStyle As FontStyle = FontStyle.Regular

        ' The lens count is taken once, before the row loop.
        Dim nNos As Short = LensNos()
        Dim nLens As Short
        Dim nLensDispCount As Short
        Dim nCol As Short

        Dim gridrow As DataGridViewRow

        Dim bShowLens As Boolean
        Dim zbShowCustom As Boolean
        Dim bShowStd As Boolean
        Dim bShowMagX As Boolean
        Dim bShowMivanex As Boolean

        ' setup layout of grid and headers etc
        Dim gridcols As DataGridViewColumnCollection


        With grdLensesNET
            ' our stuff
            If bDuringLoad Then
                .AllowUserToAddRows = False
                .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                .SelectionMode = DataGridViewSelectionMode.FullRowSelect
                gridcols = .Columns

                ' Clearing first stops repeated load calls from adding a second set of columns.
                gridcols.Clear()

                ' general defaults settings
                For nCol = LensDataCols.enLDC_SysNos To LensDataCols.enLDC_3DParaSolid

                    ' Resets every formatting output to its default for this column, so an
                    ' override set for one column in the Select below never carries into the next.
                    LensesDisplayColDefaults(nCol, szFormat, nWidth, nAlignment, bFloatPoint, bVisible, szFontName, nFontSize, nFontStyle)

                    ' change defaults
                    Select Case nCol
                        Case LensDataCols.enLDC_SysNos
                            bVisible = False
                        Case LensDataCols.enLDC_LensName
                            nAlignment = 16
                            szFontName = "Arial"
                            nFontStyle = FontStyle.Bold
                        Case LensDataCols.enLDC_PartCode, LensDataCols.enLDC_PartCodeRalvefen
                            nAlignment = 16
                        Case LensDataCols.enLDC_Notes
                            nAlignment = 32
                        Case LensDataCols.enLDC_Price
                            ' The price format starts with the currency symbol from RelCost. This
                            ' column and the EFL offset column are hidden when RelCost reports no
                            ' costs.
                            szFormat = RelCost.GetCurrSymb() + "0.0"
                            bFloatPoint = True
                            bVisible = RelCost.HasCosts()
                        Case LensDataCols.enLDC_FWD, LensDataCols.enLDC_ImageCirc, LensDataCols.enLDC_EFL, LensDataCols.enLDC_H, LensDataCols.enLDC_HdashMagInfin, LensDataCols.enLDC_HdashMagOptimal, LensDataCols.enLDC_Mag
                            szFormat = "0.00"
                            bFloatPoint = True
                        Case LensDataCols.enLDC_HEFLOffset
                            szFormat = "0.00#"
                            bFloatPoint = True
                            bVisible = RelCost.HasCosts()
                        Case LensDataCols.enLDC_3DStep, LensDataCols.enLDC_3DParaSolid
                            szFontName = "Georgia"
                            nAlignment = 32
                    End Select

                    ' The two 3D model columns are created as link columns. Every other column is
                    ' a plain formatted column.
                    Select Case nCol
                        Case LensDataCols.enLDC_3DStep, LensDataCols.enLDC_3DParaSolid
                            gridcols.Add(DGV_CreateColLink(LensGridHeader(nCol), nWidth, nAlignment, bVisible, szFontName, nFontSize, nFontStyle))
                        Case Else
                            gridcols.Add(DGV_CreateCol(LensGridHeader(nCol), szFormat, nWidth, nAlignment, bFloatPoint, bVisible, szFontName, nFontSize, nFontStyle))
                    End Select
                Next
                gridcols = Nothing

                '-- reset col headers
                .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                .RowHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.BottomRight
                .RowHeadersWidth = 60

            End If

            ' get data
            zbShowCustom = IsCustomised()

            ' These three flags control column visibility only; which rows appear is decided again
            ' for each lens below. MAG_X_ONLY and MIVANEX_ONLY set the same flags, so both views
            ' show the same columns.
            bShowStd = False
            bShowMagX = False
            bShowMivanex = False
            Select Case DisplayType
                Case LensDisplayType.ALL
                    bShowStd = True
                    bShowMagX = True
                Case LensDisplayType.STANDARD_ONLY
                    bShowStd = True
                Case LensDisplayType.MAG_X_ONLY, LensDisplayType.MIVANEX_ONLY
                    bShowMagX = True
                    bShowMivanex = True
            End Select

            ' Visibility is reapplied on every call, so a new DisplayType or customisation state
            ' takes effect without rebuilding the columns.
            .Columns(LensDataCols.enLDC_PartCode).Visible = zbShowCustom
            .Columns(LensDataCols.enLDC_Notes).Visible = bShowStd
            .Columns(LensDataCols.enLDC_EFL).Visible = bShowMagX
            .Columns(LensDataCols.enLDC_FWD).Visible = bShowMivanex
            nLensDispCount = 0
            With .Rows
                ' Rows are cleared and rebuilt from scratch each time, so no row state survives a
                ' refresh.
                .Clear()

                ' Lens numbers start at 1 to match the 1-based mtLensData.
                For nLens = 1 To nNos

                    ' ALL shows every lens. The Case Else (STANDARD_ONLY) hides the enLT_MAGX
                    ' and enLT_Mivanex families.
                    Select Case DisplayType
                        Case LensDisplayType.ALL
                            bShowLens = True
                        Case LensDisplayType.MAG_X_ONLY
                            bShowLens = (mtLensData(nLens).n_LensFamily = ValteLixConsts.CyneTiaLensType.enLT_MAGX)
                        Case LensDisplayType.MIVANEX_ONLY
                            bShowLens = (mtLensData(nLens).n_LensFamily = ValteLixConsts.CyneTiaLensType.enLT_Mivanex)
                        Case Else
                            bShowLens = Not ((mtLensData(nLens).n_LensFamily = ValteLixConsts.CyneTiaLensType.enLT_Mivanex) Or (mtLensData(nLens).n_LensFamily = ValteLixConsts.CyneTiaLensType.enLT_MAGX))
                    End Select
                    ' Whatever the display type, a lens is shown only if
                    ' CustCanShowLensesWithNoEquivPartNos also returns True for it.
                    bShowLens = bShowLens And CustCanShowLensesWithNoEquivPartNos(mtLensData(nLens))

                    If bShowLens Then

                        ' The rows were just cleared, so the index of the appended row equals
                        ' nLensDispCount.
                        .Add()
                        .Item(nLensDispCount).HeaderCell.Value = CStr(nLensDispCount + 1)

                        For nCol = LensDataCols.enLDC_SysNos To LensDataCols.enLDC_3DParaSolid

                            ' Maps the column enum to its 0-based slot, e.g. enLDC_SysNos (1) goes
                            ' to szData(0) and enLDC_3DParaSolid (20) goes to szData(19).
                            nErrP = CShort(nCol - 1)
                            Select Case nCol
                                Case LensDataCols.enLDC_PartCode
                                    '  no standard part nos
                                    szHeader = CustomPartNos_UIOnly(LensGridContent(nLensDispCount, nLens, nCol))
                                    ' The stored part number goes through CustomPartNos_UIOnly
                                    ' before its spaces become dots.
                                    szData(nErrP) = LensCodeDotted(szHeader)
                                Case LensDataCols.enLDC_PartCodeRalvefen
                                    '  no standard part nos
                                    szData(nErrP) = LensCodeDotted(LensGridContent(nLensDispCount, nLens, nCol))
                                ' These columns receive Single values rather than text, so the
                                ' column's format string, such as "0.00", does the formatting.
                                Case LensDataCols.enLDC_EFL, LensDataCols.enLDC_FWD, LensDataCols.enLDC_ImageCirc, LensDataCols.enLDC_H, LensDataCols.enLDC_HEFLOffset, LensDataCols.enLDC_HdashMagOptimal, LensDataCols.enLDC_HdashMagInfin, LensDataCols.enLDC_Mag, LensDataCols.enLDC_Price
                                    szData(nErrP) = LensGridContentNum(nLens, nCol) 'value 
                                Case Else
                                    szData(nErrP) = LensGridContent(nLensDispCount, nLens, nCol)
                            End Select
                        Next

                        ' The row is made read-only once filled, so cells cannot be edited in
                        ' place.
                        gridrow = .Item(nLensDispCount)
                        gridrow.SetValues(szData)
                        gridrow.ReadOnly = True
                        gridrow = Nothing

                        ' Counts only the rows actually shown, so it is also the index of the next
                        ' row to add.
                        nLensDispCount += 1S
                    End If

                Next
            End With
        End With

    End Sub

    ''' <summary>
    ''' Called once per column before the per-column overrides. The width comes from
    ''' LensGridColWidth and every other output from fixed defaults.
    ''' </summary>
    Private Sub LensesDisplayColDefaults(ByVal nCol As Integer, ByRef szFormat As String, ByRef nWidth As Integer, ByRef nAlignment As Integer, _
                                         ByRef bFloatPoint As Boolean, ByRef bVisible As Boolean, ByRef szFontName As String, ByRef nFontsize As Integer, ByRef nFontStyle As FontStyle)

        bVisible = True
        nAlignment = 64
        bFloatPoint = False
        szFormat = ""
        nWidth = LensGridColWidth(nCol)

        szFontName = "Arial"
        nFontsize = 8
        nFontStyle = FontStyle.Regular

    End Sub
    ''' <summary>
    ''' Returns the header text for a column, or an empty header for an unlisted value. The two
    ''' part-number headers are built from CustCompanyName and CompanyName each time they are
    ''' requested.
    ''' </summary>
    Private Function LensGridHeader(ByRef nItem As Short) As String

        Select Case nItem
            Case LensDataCols.enLDC_Row : Return "     "
            Case LensDataCols.enLDC_SysNos : Return " # "
            Case LensDataCols.enLDC_LensName : Return " Lens Name"
            Case LensDataCols.enLDC_PartCode : Return CustCompanyName() & " Part Number"
            Case LensDataCols.enLDC_PartCodeRalvefen : Return CompanyName() & " Part Number"
            Case LensDataCols.enLDC_Notes : Return "Remark"
            Case LensDataCols.enLDC_EFL : Return "Lens EFL [mm]"
            Case LensDataCols.enLDC_FWD : Return "Lens FWD [mm]"
            Case LensDataCols.enLDC_FWDRange : Return "FWD range"
            Case LensDataCols.enLDC_FNos : Return "Lens F/Nos"
            Case LensDataCols.enLDC_H : Return "H [mm]"
            Case LensDataCols.enLDC_HEFLOffset : Return "EFL Offset [mm]"
            Case LensDataCols.enLDC_HdashMagOptimal : Return "H' [mm] Mag mid"
            Case LensDataCols.enLDC_HdashMagInfin : Return "H' [mm] Mag=0"
            Case LensDataCols.enLDC_ImageCirc : Return "Image Size [mm]"
            Case LensDataCols.enLDC_MOD : Return "M.O.D."
            Case LensDataCols.enLDC_Mag : Return "Mag mid"
            Case LensDataCols.enLDC_MagRange : Return "Mag Range"
            Case LensDataCols.enLDC_Price : Return "Price"
            Case LensDataCols.enLDC_3DStep : Return "3DModel: STEP"
            Case LensDataCols.enLDC_3DParaSolid : Return "3DModel: PARASOLID"
            Case Else : Return ""
        End Select

    End Function

    ''' <summary>
    ''' Pixel widths for each column. Any value not listed, including enLDC_Row, falls back to 100.
    ''' </summary>
    Private Function LensGridColWidth(ByRef nItem As Short) As Short

        Select Case nItem
            Case LensDataCols.enLDC_SysNos : Return 30
            Case LensDataCols.enLDC_LensName : Return 200
            Case LensDataCols.enLDC_PartCode, LensDataCols.enLDC_PartCodeRalvefen : Return 110
            Case LensDataCols.enLDC_Notes : Return 60
            Case LensDataCols.enLDC_EFL : Return 50
            Case LensDataCols.enLDC_FWD : Return 50
            Case LensDataCols.enLDC_FWDRange : Return 75
            Case LensDataCols.enLDC_FNos : Return 50
            Case LensDataCols.enLDC_H : Return 50
            Case LensDataCols.enLDC_HEFLOffset : Return 50
            Case LensDataCols.enLDC_HdashMagOptimal, LensDataCols.enLDC_HdashMagInfin : Return 50
            Case LensDataCols.enLDC_ImageCirc : Return 50
            Case LensDataCols.enLDC_MOD : Return 50
            Case LensDataCols.enLDC_Mag : Return 50
            Case LensDataCols.enLDC_MagRange : Return 75
            Case LensDataCols.enLDC_Price : Return 50
            Case LensDataCols.enLDC_3DStep : Return 70
            Case LensDataCols.enLDC_3DParaSolid : Return 70
            Case Else : Return 100
        End Select

    End Function

    ''' <summary>
    ''' Returns "" for a blank model name or for any column other than the two 3D columns, so
    ''' callers can treat "" as no download. Otherwise it passes the trimmed name to
    ''' Model3DFileName. nLens indexes mtLensData directly.
    ''' </summary>
    Public Function Lens3DModelFile(ByVal nLens As Short,
                                    ByVal nCol As Integer) As String
        Dim sz3DFileName As String = ""
        Dim sz3DFile As String = ""

        Select Case nCol
            Case LensDataCols.enLDC_3DStep
                sz3DFileName = Trim(mtLensData(nLens).sz3DModelStep)
                If sz3DFileName <> "" Then sz3DFile = Model3DFileName(sz3DFileName)

            Case LensDataCols.enLDC_3DParaSolid
                sz3DFileName = Trim(mtLensData(nLens).sz3DModelParaSolid)
                If sz3DFileName <> "" Then sz3DFile = Model3DFileName(sz3DFileName)
            Case Else
                sz3DFile = ""
        End Select
        Return (sz3DFile)

    End Function

    ''' <summary>
    ''' Chooses the file the same way as Lens3DModelFile, but resolves the trimmed name through
    ''' Model3DRemotePathFileFromNameStandard.
    ''' </summary>
    Public Function Lens3DModelFilePath(ByVal nLens As Short,
                                        ByVal nCol As Integer) As String
        Dim sz3DFileName As String = ""
        Dim sz3DFilePath As String = ""

        Select Case nCol
            Case LensDataCols.enLDC_3DStep
                sz3DFileName = Trim(mtLensData(nLens).sz3DModelStep)
                If sz3DFileName <> "" Then sz3DFilePath = Model3DRemotePathFileFromNameStandard(sz3DFileName)

            Case LensDataCols.enLDC_3DParaSolid
                sz3DFileName = Trim(mtLensData(nLens).sz3DModelParaSolid)
                If sz3DFileName <> "" Then sz3DFilePath = Model3DRemotePathFileFromNameStandard(sz3DFileName)
            Case Else
                sz3DFilePath = ""
        End Select
        Return (sz3DFilePath)

    End Function
    ''' <summary>
    ''' Builds the Remark text by joining flags with ", " in the order OLD, Prism, NIR, e.g. a
    ''' redundant prism lens gives "OLD, Prism". A PC_Rodagon_150 part number replaces all of that
    ''' with "M50". For afocal lenses "Afocal" is appended with no separator.
    ''' </summary>
    Public Function LensStatus(ByVal tLens As LensData) As String
        LensStatus = ""
        If tLens.bLensFlag_Redundant Then LensStatus = "OLD"

        If tLens.bLensFlag_Prism Then
            If LensStatus = "" Then
                LensStatus = "Prism"
            Else
                LensStatus += ", Prism"
            End If
        End If
        If tLens.zbLensFlag_NIR Then
            If LensStatus = "" Then
                LensStatus = "NIR"
            Else
                LensStatus += ", NIR"

            End If
        End If

        ' This is an assignment, not an append, so any earlier flags are dropped for this part
        ' number.
        If tLens.szPartNos = PC_Rodagon_150 Then LensStatus = "M50"
        If tLens.bAfocal Then LensStatus += "Afocal"
    End Function

    ''' <summary>
    ''' Returns the text for one cell, or "" for a lens number outside 1 to LensNos(). EFL and FWD
    ''' return "" here because LensesDisplay fills those columns from LensGridContentNum.
    ''' </summary>
    Private Function LensGridContent(ByRef nRow As Short, ByRef nLens As Short, ByRef nItem As Short) As String

        Dim bAfocal As Boolean

        If nLens < 1 Or nLens > LensNos() Then
            Return ""
        End If
        With mtLensData(nLens)
            bAfocal = .bAfocal
            Select Case nItem
                Case LensDataCols.enLDC_Row
                    Return VB6.Format(nRow, "0")

                Case LensDataCols.enLDC_SysNos
                    Return VB6.Format(nLens, "0")
                Case LensDataCols.enLDC_LensName
                    Return .szName
                Case LensDataCols.enLDC_PartCode, LensDataCols.enLDC_PartCodeRalvefen
                    If Systems.SysResShowUSAPart() = False Then Return .szPartNos Else Return .szPartNos
                Case LensDataCols.enLDC_Notes
                    Return LensStatus(mtLensData(nLens))
                Case LensDataCols.enLDC_EFL
                    Return ""
                Case LensDataCols.enLDC_FWD
                    Return ""
                Case LensDataCols.enLDC_FWDRange
                    If Not bAfocal Then Return ""
                    ' Standard lenses show nothing here. Afocal lenses show the range, e.g.
                    ' sFWDMin 100 and sFWDMax 130 give "100 - 130mm".
                    Return (Format$(.tAfocal.sFWDMin, "0") + " - " + Format$(.tAfocal.sFWDMax, "0mm"))
                Case LensDataCols.enLDC_FNos
                    ' Standard lenses show the F-number from the file, e.g. 5.6 as "F/5.6". Afocal
                    ' lenses derive it from sNA_tube through CalcFnEffAfocal and show one decimal.
                    If Not bAfocal Then Return ("F/" & VB6.Format(.sFNosInfin, "0.0#"))
                    Return ("F/" & Format$(CalcFnEffAfocal(.tAfocal.sNA_tube), "0.0"))
                Case LensDataCols.enLDC_H
                    Return Format$(getOMLensHdDef(mtLensData(nLens)), "0.0#")
                Case LensDataCols.enLDC_HEFLOffset
                    Return Format$(getOMLensHEFLOffset(mtLensData(nLens)), "0.0#")
                Case LensDataCols.enLDC_HdashMagOptimal
                    Return VB6.Format(getOMLensHdOptimalMag(mtLensData(nLens)), "0.0#")
                Case LensDataCols.enLDC_HdashMagInfin
                    Return VB6.Format(getOMLensHdDef(mtLensData(nLens)), "0.0#")
                Case LensDataCols.enLDC_ImageCirc
                    Return VB6.Format(.sImgSizeDesign, "0.0mm")
                Case LensDataCols.enLDC_MOD
                    ' A zero MOD is shown as a blank instead of "0.0mm".
                    If .sMOD = 0 Then Return "" Else Return VB6.Format(.sMOD, "0.0#mm")
                Case LensDataCols.enLDC_Mag
                    ' Standard lenses show the midpoint, e.g. sMagMin 0.1 and sMagMax 0.3 give
                    ' "0.2". Afocal lenses recompute CalcMagAfocal and drop the decimals when
                    ' sMagMin is 10 or more.
                    If Not bAfocal Then Return Format$((.sMagMin + .sMagMax) / 2, "0.0#")
                    If .sMagMin >= 10 Then Return Format$(CalcMagAfocal(mtLensData(nLens)), "0") Else Return Format$(CalcMagAfocal(mtLensData(nLens)), "0.0#")
                Case LensDataCols.enLDC_MagRange
                    ' Both zero gives a blank cell. The maximum is printed first, and a zero
                    ' minimum prints as "0", e.g. sMagMax 0.3 gives "0.3 to 0".
                    If .sMagMax = 0 And .sMagMin = 0 Then Return ""
                    If .sMagMin = 0 Then
                        Return (VB6.Format(.sMagMax, "0.0#") + " to 0")
                    Else
                        Return (VB6.Format(.sMagMax, "0.0#") + " to " + VB6.Format(.sMagMin, "0.0#"))
                    End If
                Case LensDataCols.enLDC_Price
                    ' price does NOT account for afocal availability? tech does
                    If .n_LensFamily = ValteLixConsts.CyneTiaLensType.enLT_MAGX Or .n_LensFamily = ValteLixConsts.CyneTiaLensType.enLT_Mivanex Then
                        Return "---"
                    Else
                        ' Other families show the currency symbol followed by the cost rounded to
                        ' a whole number.
                        Return (RelCost.GetCurrSymb() + VB6.Format(.sCost, "0"))
                    End If

                Case LensDataCols.enLDC_3DStep
                    ' "Download" is the text shown in the link column. A blank model name leaves
                    ' the cell empty.
                    If Trim(mtLensData(nLens).sz3DModelStep) <> "" Then
                        Return "Download"
                    Else
                        Return ""
                    End If

                Case LensDataCols.enLDC_3DParaSolid
                    If Trim(mtLensData(nLens).sz3DModelParaSolid) <> "" Then
                        Return "Download"
                    Else
                        Return ""
                    End If
                Case Else
                    Return ""
            End Select
        End With

    End Function
    ''' <summary>
    ''' Numeric counterpart of LensGridContent for the grid's number columns. It has no range check,
    ''' so nLens must be 1 to LensNos(). Items it does not list give 0.
    ''' </summary>
    Private Function LensGridContentNum(ByRef nLens As Short, ByRef nItem As Short) As Single

        With mtLensData(nLens)

            Select Case nItem
                Case LensDataCols.enLDC_EFL
                    Return (getOMLensEFLDef(mtLensData(nLens)))
                Case LensDataCols.enLDC_FWD
                    Return (mtLensData(nLens).tAfocal.sFWD)
                Case LensDataCols.enLDC_H
                    Return (getOMLensHFrontDef(mtLensData(nLens)))
                Case LensDataCols.enLDC_HEFLOffset
                    Return (getOMLensHEFLOffset(mtLensData(nLens)))
                Case LensDataCols.enLDC_HdashMagOptimal
                    Return (getOMLensHdOptimalMag(mtLensData(nLens)))
                Case LensDataCols.enLDC_HdashMagInfin
                    Return (getOMLensHdDef(mtLensData(nLens)))
                Case LensDataCols.enLDC_ImageCirc
                    Return (mtLensData(nLens).sImgSizeDesign)
                Case LensDataCols.enLDC_Price
                    Return (mtLensData(nLens).sCost)
                Case LensDataCols.enLDC_Mag
                    ' Afocal lenses return sMagMin alone, which equals sMagMax after reading.
                    If Not mtLensData(nLens).bAfocal Then
                        Return ((mtLensData(nLens).sMagMin + mtLensData(nLens).sMagMax) / 2)
                    Else
                        Return (mtLensData(nLens).sMagMin)
                    End If
                Case Else
                    Return (0)
            End Select
        End With

    End Function

    ''' <summary>
    ''' Number of accepted lenses, which is also the highest valid lens number.
    ''' </summary>
    Public Function LensNos() As Short
        LensNos = mnLenses

    End Function

    ''' <summary>
    ''' Returns a copy of the structure, so changing scalar fields of the result leaves mtLensData
    ''' untouched, but its arrays are the stored ones. Before any lens is loaded the array is
    ''' Nothing and this throws. Index 0 returns the unused default element.
    ''' </summary>
    Public Function LensGet(ByRef nLensNos As Short) As LensData
        LensGet = mtLensData(nLensNos)

    End Function
    ''' <summary>
    ''' Uses With on the array element itself, so the new offset persists in the stored lens.
    ''' </summary>
    Public Sub LensSetHELFOffset(ByVal nLensNos As Short, ByVal sEFLOffsetH As Single, ByVal sEFLOffsetHFrac As Single)
        With mtLensData(nLensNos)
            .sEFLOffsetH = sEFLOffsetH
        End With

    End Sub
    ''' <summary>
    ''' Returns a copy of the stored tSpecial. Its arrays still refer to the stored lens's arrays.
    ''' </summary>
    Public Function LensGetSpecial(ByRef nLensNos As Short) As LensDataSpecial
        LensGetSpecial = mtLensData(nLensNos).tSpecial

    End Function

    ''' <summary>
    ''' Replaces the whole tSpecial of the stored lens. To change one field, get the structure,
    ''' change the field and set it back.
    ''' </summary>
    Public Sub LensSetSpecial(ByRef nLensNos As Short, _
                              ByVal tLensSpecial As LensDataSpecial)
        mtLensData(nLensNos).tSpecial = tLensSpecial

    End Sub

    '------------------------------------------------------------------------------
    '   new coll for lens cross reference, part no to seqnos
    Dim mColLensCrossRef As New Collection

    ''' <summary>
    ''' mColLensCrossRef maps each trimmed part number to its lens number. Collection keys compare
    ''' without regard to case. Item throws when the key is absent, so test with IsLensWithPartCode
    ''' first.
    ''' </summary>
    Public Function LensGetSeqNos(ByRef szPartCode As String) As Integer
        LensGetSeqNos = mColLensCrossRef.Item(szPartCode)

    End Function

    ''' <summary>
    ''' A two-step lookup: the collection turns the part number into a lens number, then LensGet
    ''' returns a copy of that lens.
    ''' </summary>
    Public Function LensGetByCode(ByRef szPartCode As String) As LensData
        Dim nLensNos As Short

        nLensNos = mColLensCrossRef.Item(szPartCode)
        Return LensGet(nLensNos)

    End Function

    ''' <summary>
    ''' Contains tests the key without throwing. The key must match the trimmed form stored at load,
    ''' so surrounding spaces give False.
    ''' </summary>
    Public Function IsLensWithPartCode(ByRef szPartCode As String) As Boolean
        IsLensWithPartCode = mColLensCrossRef.Contains(szPartCode)

    End Function

    ''' <summary>
    ''' Call this once. Nothing clears mtLensData or mColLensCrossRef, so a second call appends
    ''' every lens again, and their part numbers, already in the collection, make Collection.Add
    ''' throw.
    ''' </summary>
    Public Sub LensDataRead()
        ' Load order fixes the lens numbers: standard lenses first, then MagX, then Mivanex.
        ' SetupMivanexLensComps runs last, once all three files are in.
        LensDataReadStandard()
        ' A missing file only skips its own step; the later readers still run.
        LensDataReadAfocalMagX()
        LensDataReadAfocalMivanex()

        '-- remove from collection for silver bullet as treat these as one lens specifically UI limitation to front from on these lenses
        '        At Setup need to add both comps, then remove secondary comp
        SystemMivanex.SetupMivanexLensComps()

    End Sub

    ''' <summary>
    ''' Prepares one reader: resets the record, reserves a free file number and builds the full path
    ''' of szFileName in the application folder. Returns False when Dir finds no such file. The file
    ''' is not opened here, so FileOpen must follow before anything else calls FreeFile and gets the
    ''' same number.
    ''' </summary>
    Private Function LensDataReadSetup(ByRef tLensData As LensData, ByRef nFreeFile As Short, ByRef szAppPath As String, ByRef szAppPathFull As String, ByVal szFileName As String) As Boolean

        tLensData.Initialize()
        nFreeFile = CShort(FreeFile())

        szAppPath = My.Application.Info.DirectoryPath
        ' A folder path without a final backslash gets one, so the file name can be appended
        ' directly.
        If Right$(szAppPath, 1) <> "\" Then
            szAppPath = (szAppPath & "\")
        End If

        szAppPathFull = (szAppPath & szFileName)
        If Dir(szAppPathFull) = "" Then
            GoTo set_fail

        End If

        Return True

set_fail:
        Return False

    End Function

    ''' <summary>
    ''' Parses the standard lens file: one header line, then comma-delimited fields read with Input
    ''' in a fixed order, each record handed to LensDataReadOneCleanUp. After the file is closed it
    ''' reads the special lens data from the same folder. When the main file is missing, neither
    ''' file is read.
    ''' </summary>
    Private Sub LensDataReadStandard()
        Dim nTmpInt As Integer ' temp integer to read flags from text file
        Dim nFilenumber As Short
        Dim szAppPath As String = "" 'user data path
        Dim szAppPathFull As String = "" 'user data path
        Dim szHeader As String = ""

        Dim szHd As String
        Dim tLensData As LensData
        szHd = ""
        Dim nN As Integer
        Dim tmpInt() As Integer


        '-- REALLY IMPORTANT - NOTE THAT BECAUSE THE INPUT FILE IS COMMA DELIMITED IT TREATS EACH STRING AS IF DOUBLE QUOTES ARE THERE - STOPS ONE STRING PER LINE IDENTIFIER IN STRINGS - TMP FIX IS REMOVE DOUBLE QUOTES
        If (LensDataReadSetup(tLensData, nFilenumber, szAppPath, szAppPathFull, LENS_DATA_FILE) = False) Then
            Exit Sub ' no need to die as is handled higher up anyway
        End If

        '-------------------------------------------------------------
        '   for each lens in list
        FileOpen(nFilenumber, szAppPathFull, OpenMode.Input)
        ' Finally closes the file whether parsing ends at EOF or with an exception. With no Catch,
        ' the exception still reaches the caller after the file is closed.
        Try
        ' The header line is skipped and its text is not checked.
        szHeader = LineInput(nFilenumber)

        Do While Not EOF(nFilenumber)

            tLensData.Initialize()
            '------------------------------------------------
            '   flags
            Do
                Input(nFilenumber, szHd)
                szHd = szHd.Trim
            Loop While szHd = ""
            tLensData.n_LensFamily = CShort(CInt(szHd))
            Input(nFilenumber, tLensData.szPartNos)
            Input(nFilenumber, tLensData.szName)

            ' These two flags are taken from the name text in any letter case, e.g. a name
            ' containing "metal" sets bLensFlag_Metal.
            If tLensData.szName.ToUpper.Contains("AZIMUTH") Then
                tLensData.bLensFlag_Azimuth = True
            Else
                tLensData.bLensFlag_Azimuth = False
            End If
            If tLensData.szName.ToUpper.Contains("METAL") Then
                tLensData.bLensFlag_Metal = True
            Else
                tLensData.bLensFlag_Metal = False
            End If

            ' Everything from the first tab onward is dropped from the name.
            nN = (InStr(tLensData.szName, CStr(vbTab)))
            If nN > 0 Then
                tLensData.szName = Left$(tLensData.szName, (nN - 1))
            End If

            '------------------------------------------------
            '  standard lens input
            ' Add the additional items needed for main lens output

            Input(nFilenumber, tLensData.s_FocalLen)
            ' The field order here must match the file's column order exactly. A missing or extra
            ' column shifts every later value into the wrong member.
            Input(nFilenumber, tLensData.sFNosInfin)
            Input(nFilenumber, tLensData.sMOD)
            Input(nFilenumber, tLensData.sLensLength)
            Input(nFilenumber, tLensData.s_HdMagOptimal)
            Input(nFilenumber, tLensData.sImgSizeDesign)
            Input(nFilenumber, tLensData.s_Back)
            Input(nFilenumber, tLensData.s_HHd)
            Input(nFilenumber, tLensData.sAL)
            Input(nFilenumber, tLensData.sMagMax)
            Input(nFilenumber, tLensData.sMagMin)
            Input(nFilenumber, tLensData.szDataSheet)
            ' Runs after sMagMin and sMagMax are read, because they are passed in. HdFlangeInfin
            ' returns s_HdMagOptimal for every family.
            tLensData.s_HdMagInfin = HdFlangeInfin(CType(tLensData.n_LensFamily, ValteLixConsts.CyneTiaLensType), tLensData.s_HdMagOptimal, tLensData.s_FocalLen, tLensData.sMagMin, tLensData.sMagMax)

            '------------------------------------------------
            '   3Dmodel
            Input(nFilenumber, tLensData.sz3DModelStep)
            ' Names are normalised as soon as they are read, before IsValidLens compares their
            ' first four characters with the part number.
            validateName3DFileStep(tLensData.sz3DModelStep)
            Input(nFilenumber, tLensData.sz3DModelParaSolid)
            validateName3DFileParaSolid(tLensData.sz3DModelParaSolid)
            '------------------------------------------------
            '   flags
            Input(nFilenumber, nTmpInt)
            ' CBool maps 0 to False and any other integer to True.
            tLensData.bLensFlag_Prism = CBool(nTmpInt)
            Input(nFilenumber, nTmpInt)
            tLensData.zbLensFlag_NIR = CBool(nTmpInt)
            Input(nFilenumber, nTmpInt)
            tLensData.bLensFlag_Redundant = CBool(nTmpInt)

            ' Derived fields, validation and storage all happen in LensDataReadOneCleanUp. A
            ' record it rejects is dropped without a message.
            LensDataReadOneCleanUp(tLensData)

        Loop
        Finally
        ' FileClose takes an array of file numbers, so the single number is wrapped in a
        ' one-element array.
        ReDim tmpInt(0)
        tmpInt(0) = nFilenumber
        FileClose(tmpInt)
        End Try

        '------------------------------------------------------------------------
        '   read special lens data
        LensOM.LensDataSpecialRead(szAppPath)


    End Sub

    ''' <summary>
    ''' Normalises a STEP model name to hyphens in the stem and one "_step" marker at the end, e.g.
    ''' "a_b-step" becomes "a_b_step" and then "a-b_step". If no underscore remains once "_step" is
    ''' removed, only the first step applies, e.g. "ab-step" becomes "ab_step".
    ''' </summary>
    Private Sub validateName3DFileStep(ByRef szFile As String)
        Dim sz As String
        If InStr(szFile, "-step") > 0 Then
            szFile = szFile.Replace("-step", "_step")
        End If

        sz = szFile.Replace("_step", "")
        If InStr(sz, "_") > 0 Then
            sz = sz.Replace("_", "-") + "_step"
            szFile = sz
        End If

    End Sub
    ''' <summary>
    ''' Same normalisation with the "_para" marker, e.g. "x_y-para" becomes "x_y_para" and then
    ''' "x-y_para".
    ''' </summary>
    Private Sub validateName3DFileParaSolid(ByRef szFile As String)

        Dim sz As String
        If InStr(szFile, "-para") > 0 Then
            szFile = szFile.Replace("-para", "_para")
        End If

        sz = szFile.Replace("_para", "")
        If InStr(sz, "_") > 0 Then
            sz = sz.Replace("_", "-") + "_para"
            szFile = sz
        End If

    End Sub
    ''' <summary>
    ''' Both branches return sHdMagOptimal, so the result is the optimal-magnification Hd for every
    ''' family and the other parameters do not change it.
    ''' </summary>
    Private Function HdFlangeInfin(ByVal n_LensFamily As ValteLixConsts.CyneTiaLensType,
                                   ByVal sHdMagOptimal As Single,
                                   ByVal sEFL As Single,
                                   ByVal sMagMin As Single,
                                   ByVal sMagMax As Single) As Single

        Dim sLensTubeEFL As Single = 0
        Dim sHdAct As Single = 0
        Dim sMagInfin As Single = 0

        Select Case n_LensFamily
            Case ValteLixConsts.CyneTiaLensType.enLT_CCDFocusing
                Return (sHdMagOptimal)
            Case Else
                Return (sHdMagOptimal)
        End Select

    End Function

    ''' <summary>
    ''' Reads the enLT_MAGX file the same way as the standard reader, header line then records, but
    ''' with the afocal field layout. It does not skip blank fields before the family code.
    ''' Magnification is not in the file; it is derived from the two focal lengths once they are
    ''' read.
    ''' </summary>
    Private Sub LensDataReadAfocalMagX()
        Dim nTmpInt As Integer ' temp integer to read flags from text file
        Dim nFilenumber As Short
        Dim szAppPath As String = "" 'user data path
        Dim szAppPathFull As String = "" 'user data path
        Dim szHeader As String = ""
        Dim tLensData As LensData
        Dim nN As Integer
        Dim tmpInt() As Integer


        '-- REALLY IMPORTANT - NOTE THAT BECAUSE THE INPUT FILE IS COMMA DELIMITED IT TREATS EACH STRING AS IF DOUBLE QUOTES ARE THERE - STOPS ONE STRING PER LINE IDENTIFIER IN STRINGS - TMP FIX IS REMOVE DOUBLE QUOTES
        If (LensDataReadSetup(tLensData, nFilenumber, szAppPath, szAppPathFull, LENS_DATA_FILE_AFOCAL_MAGX) = False) Then
            Exit Sub ' no need to die as is handled higher up anyway
        End If


        '-------------------------------------------------------------
        '   for each lens in list
        FileOpen(nFilenumber, szAppPathFull, OpenMode.Input)
        Try
        szHeader = LineInput(nFilenumber)

        Do While Not EOF(nFilenumber)
            tLensData.Initialize()
            '-----------------------------------------------------------------------
            '   Afocal lens file input
            Input(nFilenumber, tLensData.n_LensFamily)
            Input(nFilenumber, tLensData.szPartNos)
            Input(nFilenumber, tLensData.szName)
            nN = (InStr(tLensData.szName, CStr(vbTab)))
            If nN > 0 Then
                tLensData.szName = Left$(tLensData.szName, (nN - 1))
            End If

            Input(nFilenumber, tLensData.tAfocal.sFWD)
            Input(nFilenumber, tLensData.tAfocal.sFWDMin)
            Input(nFilenumber, tLensData.tAfocal.sFWDMax)
            Input(nFilenumber, tLensData.tAfocal.sEFL_obj)
            Input(nFilenumber, tLensData.tAfocal.sNA_obj)
            Input(nFilenumber, tLensData.tAfocal.sDOF_magX)
            ' Stored doubled, e.g. 0.5 in the file becomes 1.0.
            tLensData.tAfocal.sDOF_magX = 2 * tLensData.tAfocal.sDOF_magX
            Input(nFilenumber, tLensData.tAfocal.sEFL_tube)
            Input(nFilenumber, tLensData.tAfocal.sFFD)
            Input(nFilenumber, tLensData.tAfocal.sNA_tube)

            Input(nFilenumber, tLensData.sLensLength)  ' used as FWDInfin eff 0
            Input(nFilenumber, tLensData.sImgSizeDesign)
            ' Must come after sEFL_tube and sEFL_obj are read, because CalcMagAfocal uses them,
            ' e.g. 200 and 50 give -4. sMagMax is set to the same value.
            tLensData.sMagMin = CalcMagAfocal(tLensData)
            tLensData.sMagMax = tLensData.sMagMin

            Input(nFilenumber, tLensData.szDataSheet)

            Input(nFilenumber, tLensData.sz3DModelStep)
            Input(nFilenumber, tLensData.sz3DModelParaSolid)

            ' This layout carries only the redundant flag, so prism and NIR stay False for these
            ' lenses.
            Input(nFilenumber, nTmpInt)
            tLensData.bLensFlag_Redundant = CBool(nTmpInt)
            LensDataReadOneCleanUp(tLensData)

        Loop
        Finally
        ReDim tmpInt(0)
        tmpInt(0) = nFilenumber
        FileClose(tmpInt)
        End Try


    End Sub

    ''' <summary>
    ''' Uses the MagX layout without its DOF field, followed by the enLT_Mivanex extras: five single
    ''' values, then two groups of ten per-group values.
    ''' </summary>
    Private Sub LensDataReadAfocalMivanex()
        Dim nTmpInt As Integer ' temp integer to read flags from text file
        Dim nFilenumber As Short
        Dim nMivanexAFocGrp As Integer
        Dim nMivanexAFocGrpInc As Integer
        Dim szAppPath As String = "" 'user data path
        Dim szAppPathFull As String = "" 'user data path
        Dim szHeader As String = ""
        Dim tLensData As LensData
        Dim nN As Integer
        Dim tmpInt() As Integer


        '-- REALLY IMPORTANT - NOTE THAT BECAUSE THE INPUT FILE IS COMMA DELIMITED IT TREATS EACH STRING AS IF DOUBLE QUOTES ARE THERE - STOPS ONE STRING PER LINE IDENTIFIER IN STRINGS - TMP FIX IS REMOVE DOUBLE QUOTES
        If (LensDataReadSetup(tLensData, nFilenumber, szAppPath, szAppPathFull, LENS_DATA_FILE_AFOCAL_MIVANEX) = False) Then
            Exit Sub ' no need to die as is handled higher up anyway
        End If


        '-------------------------------------------------------------
        '   for each lens in list
        FileOpen(nFilenumber, szAppPathFull, OpenMode.Input)
        Try
        szHeader = LineInput(nFilenumber)

        Do While Not EOF(nFilenumber)
            ' Initialize runs ReDim on the Mivanex arrays for every record. Arrays inside a
            ' structure are references, so without a fresh allocation each stored lens would
            ' share one set of arrays, and every Mivanex lens would hold the last record's
            ' values.
            tLensData.Initialize()
            '-----------------------------------------------------------------------
            '   Afocal lens file input
            Input(nFilenumber, tLensData.n_LensFamily)
            Input(nFilenumber, tLensData.szPartNos)
            Input(nFilenumber, tLensData.szName)
            nN = (InStr(tLensData.szName, CStr(vbTab)))
            If nN > 0 Then
                tLensData.szName = Left$(tLensData.szName, (nN - 1))
            End If

            Input(nFilenumber, tLensData.tAfocal.sFWD)
            Input(nFilenumber, tLensData.tAfocal.sFWDMin)
            Input(nFilenumber, tLensData.tAfocal.sFWDMax)
            Input(nFilenumber, tLensData.tAfocal.sEFL_obj)
            Input(nFilenumber, tLensData.tAfocal.sNA_obj)
            Input(nFilenumber, tLensData.tAfocal.sEFL_tube)
            Input(nFilenumber, tLensData.tAfocal.sFFD)
            Input(nFilenumber, tLensData.tAfocal.sNA_tube)

            Input(nFilenumber, tLensData.sLensLength)  ' used as FWDInfin eff 0
            Input(nFilenumber, tLensData.sImgSizeDesign)
            tLensData.sMagMin = CalcMagAfocal(tLensData)
            tLensData.sMagMax = tLensData.sMagMin

            Input(nFilenumber, tLensData.szDataSheet)


            Input(nFilenumber, tLensData.sz3DModelStep)
            Input(nFilenumber, tLensData.sz3DModelParaSolid)

            Input(nFilenumber, nTmpInt)
            tLensData.bLensFlag_Redundant = CBool(nTmpInt)

            ' These fields follow the redundant flag, so all the shared afocal columns must come
            ' first in each record.
            Input(nFilenumber, tLensData.tAfocalMivanex.sObjSz)
            Input(nFilenumber, tLensData.tAfocalMivanex.sDOF)
            Input(nFilenumber, tLensData.tAfocalMivanex.sRes)
            Input(nFilenumber, tLensData.tAfocalMivanex.sImgSz)

            Input(nFilenumber, tLensData.tAfocalMivanex.sObjSzCoax)
            ' Group 1 fills array index 0 and group 2 index 1. The arrays must already exist,
            ' which the Initialize call at the top of the loop ensures.
            For nMivanexAFocGrp = 1 To 2
                nMivanexAFocGrpInc = nMivanexAFocGrp - 1
                Input(nFilenumber, tLensData.tAfocalMivanex.sNALo(nMivanexAFocGrpInc))
                Input(nFilenumber, tLensData.tAfocalMivanex.sNAHi(nMivanexAFocGrpInc))
                Input(nFilenumber, tLensData.tAfocalMivanex.sResLo(nMivanexAFocGrpInc))
                Input(nFilenumber, tLensData.tAfocalMivanex.sResHi(nMivanexAFocGrpInc))
                Input(nFilenumber, tLensData.tAfocalMivanex.sMagLo(nMivanexAFocGrpInc))
                Input(nFilenumber, tLensData.tAfocalMivanex.sMagHi(nMivanexAFocGrpInc))
                Input(nFilenumber, tLensData.tAfocalMivanex.sDOFLo(nMivanexAFocGrpInc))
                Input(nFilenumber, tLensData.tAfocalMivanex.sDOFHi(nMivanexAFocGrpInc))
                Input(nFilenumber, tLensData.tAfocalMivanex.sObjSzZ(nMivanexAFocGrpInc))
                Input(nFilenumber, tLensData.tAfocalMivanex.szObjSzCoaxZ(nMivanexAFocGrpInc))
            Next
            LensDataReadOneCleanUp(tLensData)
        Loop
        Finally
        ReDim tmpInt(0)
        tmpInt(0) = nFilenumber
        FileClose(tmpInt)
        End Try

    End Sub


    ''' <summary>
    ''' Final step for every record from all three readers. The family flags are set before
    ''' CalcHdRange, and the lens is stored only after IsValidLens accepts it, so a rejected lens
    ''' gets no number and no cross-reference entry.
    ''' </summary>
    Private Sub LensDataReadOneCleanUp(ByRef tLensData As LensData)
        ' Runs on every record, before the family checks and whether or not the lens is later
        ' accepted.
        CalcOMLensFrontDef(tLensData)
        ' bAfocal and bCustomCAA are reset first, so only the two afocal families end up with them
        ' True.
        tLensData.bAfocal = False
        tLensData.tSpecial.bCustomCAA = False
        Select Case tLensData.n_LensFamily
            Case ValteLixConsts.CyneTiaLensType.enLT_Specials
                ' Only enLT_Specials lenses get the tSpecial arrays. For every other family
                ' they stay Nothing.
                InitialiseSpecials(tLensData)

            Case ValteLixConsts.CyneTiaLensType.enLT_MAGX 'AFocal
                tLensData.bAfocal = True
                tLensData.tSpecial.bCustomCAA = True

            Case ValteLixConsts.CyneTiaLensType.enLT_Mivanex 'AFocal
                tLensData.bAfocal = True
                tLensData.tSpecial.bCustomCAA = True

        End Select

        CalcHdRange(tLensData)

        '------------------------------------------------
        '   add to list
        '   ---- Implicit Use of ValidLens in UI
        '   Static lenses read at xml display data validation - exclude whatever is not being used in UI lens start up lists for integrity in lens lists
        '   if added for xml display at start up then invalid lenses than can't be selected will have no list box content until loaded from XML file or only cloned afterwards
        If IsValidLens(tLensData.n_LensFamily, tLensData.szName, tLensData.szPartNos, tLensData.sz3DModelStep) Then
            ' Each accepted lens grows the array by one and becomes lens number mnLenses, which
            ' the collection stores under the trimmed part number. A part number already in the
            ' collection makes Add throw after the lens has been counted and stored.
            mnLenses += 1S
            ReDim Preserve mtLensData(mnLenses)
            mtLensData(mnLenses) = tLensData
            mColLensCrossRef.Add(mnLenses, tLensData.szPartNos.Trim)
        End If

    End Sub

    ''' <summary>
    ''' Magnification is minus the ratio of tube to objective focal length, rounded to two decimals,
    ''' e.g. sEFL_tube 200 and sEFL_obj 50 give -4. A zero sEFL_obj gives infinity or NaN from
    ''' Single division rather than an exception.
    ''' </summary>
    Public Function CalcMagAfocal(ByVal tLens As LensData) As Single

        Dim sMagLens As Single
        sMagLens = -(tLens.tAfocal.sEFL_tube / tLens.tAfocal.sEFL_obj)
        sMagLens = Math.Round(sMagLens, 2)  ' caters for rounding of 1.999999999 eg for 8.7mag
        CalcMagAfocal = sMagLens

    End Function

    ''' <summary>
    ''' Linear search over lens numbers that compares szPartNos exactly with each trimmed stored
    ''' part number. Only the first match is updated, and nothing changes when none matches.
    ''' </summary>
    Public Sub LensCostSave(ByRef szPartNos As String, ByRef sCost As Single)
        Dim Lens As Short
        Dim nNos As Short
        nNos = mnLenses

        For Lens = 1 To nNos
            If (szPartNos = Trim(mtLensData(Lens).szPartNos)) Then
                mtLensData(Lens).sCost = sCost
                Exit For
            End If
        Next

    End Sub

    '   counts the pages of type page in a PDF file
    Public Function GetNoOfPagesPDF(ByVal FileName As String) As Integer
        Dim Ret As Integer = 0
        Dim sAll As String
        ' The whole file is read into one string; a missing file makes the FileStream constructor
        ' throw.
        Using s As New System.IO.FileStream(FileName, System.IO.FileMode.Open, System.IO.FileAccess.Read)
            Using objreader As New System.IO.StreamReader(s)
                sAll = objreader.ReadToEnd()
            End Using
        End Using
        ' The pattern needs one character after "/Page" that is not "s", so page-tree nodes typed
        ' /Pages are excluded, e.g. "/Type /Page/" counts and "/Type /Pages" does not. A /Page at
        ' the very end of the text is not counted.
        Dim re As New Regex("/Type\s*/Page[^s]")
        Dim MatchMany As MatchCollection = re.Matches(sAll)
        Ret = MatchMany.Count
        Return Ret
    End Function
    ''' <summary>
    ''' Shows a datasheet in the given browser. It first tries the file named after the current part
    ''' number, or the shared family document for enLT_MAGX and enLT_Mivanex, then one named after
    ''' szPartNosOld. On the first file found it navigates, shows the browser and returns True;
    ''' otherwise it hides the browser and returns False. szFile is left holding the last name
    ''' tried.
    ''' </summary>
    Public Function LensPDFPreview(ByVal szPartNos As String,
                                   ByVal szPartNosOld As String,
                                   ByVal nLensType As Short,
                                   ByVal browserToUse As System.Windows.Forms.WebBrowser,
                                   ByRef szFile As String,
                                   ByRef szLensFileNav As String) As Boolean
        Dim sysApp As New CSApplication
        Dim szPartNosU As String = ""
        Dim szDirDatasheet As String = ""
        Dim szPF As String = ""
        Dim szF As String = ""

        szLensFileNav = ""

        ' Spaces become underscores in file names, e.g. "0801 272" gives "0801_272.pdf".
        szPartNosU = Replace(Trim(szPartNos), " ", "_")
        szDirDatasheet = sysApp.Path() & DIR_DATASHEETS

        If Trim(szPartNosU) <> "" Then

            szFile = szPartNosU + ".pdf"
            ' enLT_MAGX and enLT_Mivanex always preview one shared brochure instead of a
            ' per-part file.
            If nLensType = ValteLixConsts.CyneTiaLensType.enLT_MAGX Then
                szFile = "Ralvefen MagX system 125 brochure_2016.pdf"
            ElseIf nLensType = ValteLixConsts.CyneTiaLensType.enLT_Mivanex Then
                szFile = "2016_07_Mivanex FUSION SpecGde_w Mini Tubes_Update_FINAL_ED2_REV4.pdf"
            End If
            szF = szDirDatasheet & szFile

            If Dir$(szF) <> "" Then
                szPF = szDirDatasheet & szFile
                '   load the file from disk into the browser
                browserToUse.Navigate(szF)
                browserToUse.Visible = True
                Return True

            End If
        End If

        ' The fallback to the old part number ignores the family override, so it always looks for
        ' a per-part file.
        szPartNosU = Replace(Trim(szPartNosOld), " ", "_")
        ' A blank old part number skips the fallback.
        If Trim(szPartNosU) = "" Then
        Else
            szFile = szPartNosU + ".pdf"
            szF = szDirDatasheet & szFile

            If Dir$(szF) <> "" Then
                szPF = szDirDatasheet & szFile
                '   load the file from disk into the browser
                browserToUse.Navigate(szF)
                browserToUse.Visible = True
                Return True

            End If
        End If

        browserToUse.Visible = False
        Return False

    End Function
    ''' <summary>
    ''' Opens a datasheet in the default application. Spaces in the part number become underscores,
    ''' and enLT_MAGX and enLT_Mivanex use their shared document name as the search prefix.
    ''' </summary>
    Public Sub LensPDFLoad(ByRef szPartNos As String, _
                           ByVal nLensType As Short, ByVal szPDFNotIn As String)
        Dim sysApp As New CSApplication
        Dim szPartNosU As String

        szPartNosU = Replace(Trim(szPartNos), " ", "_")
        If nLensType = ValteLixConsts.CyneTiaLensType.enLT_MAGX Then
            szPartNosU = "Ralvefen MagX system 125 brochure_2016"
        ElseIf nLensType = ValteLixConsts.CyneTiaLensType.enLT_Mivanex Then
            szPartNosU = "2016_07_Mivanex FUSION SpecGde_w Mini Tubes_Update_FINAL_ED2_REV4"
        End If

        PDFLoad(szPartNos, szPartNosU, szPDFNotIn)

    End Sub

    ''' <summary>
    ''' Overload with no family: the part number is used as the search prefix unchanged, with no
    ''' underscore substitution.
    ''' </summary>
    Public Sub LensPDFLoad(ByRef szPartNos As String, _
                           ByVal szPDFNotIn As String)
        Dim sysApp As New CSApplication
        Dim szPartNosU As String
        szPartNosU = szPartNos
        PDFLoad(szPartNos, szPartNosU, szPDFNotIn)
    End Sub

    ''' <summary>
    ''' Opens the first file in the datasheet folder whose name starts with szPartNosU and ends in
    ''' .pdf. szPartNos appears only in the not-found message, which is labelled with szPDFNotIn.
    ''' </summary>
    Private Sub PDFLoad(ByVal szPartNos As String, _
                        ByVal szPartNosU As String, ByVal szPDFNotIn As String)
        Dim sysApp As New CSApplication
        Dim nVal As Integer
        Dim szPF As String
        Dim szDirDatasheet As String = sysApp.Path() & DIR_DATASHEETS
        Dim szF As String

        ' The wildcard allows a suffix after the prefix, e.g. "0801_272" matches
        ' "0801_272_rev.pdf". When several files match, Dir$ returns whichever it lists first.
        szF = szDirDatasheet & szPartNosU & "*.pdf"
        szPF = Dir$(szF)
        If Trim(szPF) <> "" Then
            szF = szDirDatasheet & szPF
            ' Uses the "open" verb with show command 1 and no parameters or working folder.
            nVal = ShellExecute(0, "open", szDirDatasheet & szPF, "", "", 1)
            ' Return values of 32 or less are ShellExecute error codes.
            If nVal <= 32 Then ' error condition
                Call MsgBox("Unable to load " & szPF & " from " & szDirDatasheet, MsgBoxStyle.Information)
            End If
        Else
            Call MsgBox(szPDFNotIn.Trim + " " + szPartNos + " is not in folder " & szDirDatasheet, MsgBoxStyle.Information)
        End If
    End Sub


    '------------------------------------------------------------------------
    '   checks that invalid and old Mvis lens names and part numbers are not used - must be updated here for new lenses
    Private Function IsValidLens(ByRef nLensFamily As Short _
                                 , ByRef szLensName As String _
                                 , ByRef szPartNos As String _
                                 , ByVal szStepFileName As String _
                                ) As Boolean

        ' Accepts or rejects a lens by its upper-cased name, its 3D model name and its part
        ' number. The three non-standard families pass at once. Other names must belong to one of
        ' the named lines and stay within that line's length limit, measured after removing a "
        ' FULL METAL" (11 characters) or " AZIMUTH" (8) suffix. INSPEC names return True at that
        ' point; the other lines go on to the sector and part number checks.
        Dim nLen As Short
        Dim nLen1 As Short = 0
        Dim szLens1 As String
        Dim szL2 As String
        Dim szPart2 As String
        Dim szSector As String

        ' enLT_Specials, enLT_MAGX and enLT_Mivanex return True before any name or part number
        ' test.
        Select Case nLensFamily
            Case ValteLixConsts.CyneTiaLensType.enLT_Specials, ValteLixConsts.CyneTiaLensType.enLT_MAGX
                Return True ' OK
            Case ValteLixConsts.CyneTiaLensType.enLT_Mivanex
                Return True ' OK
            Case Else
                szLens1 = UCase(Trim(szLensName))
                nLen = CShort(Len(szLens1))
                nLen1 = CShort(0)
                If InStr(szLens1, " FULL METAL") > 0 Then
                    nLen1 = CShort(Len(" FULL METAL"))
                ElseIf InStr(szLens1, " AZIMUTH") > 0 Then
                    nLen1 = CShort(Len(" AZIMUTH"))
                End If
                ' e.g. NAME_RODOGON plus " 50 FULL METAL" is 21 characters and counts as 10.
                nLen -= nLen1

                ' all : INSPEC, INSPEC.X , INSPEC.X L, INSPEC.X L 3.5, INSPEC.X L 4, INSPEC.X L 5.6
                If InStr(szLens1, NAME_INSPEC_L_5_6_105) > 0 Then
                    If nLen > 33 Then GoTo invalid_lens Else Return True
                ElseIf (InStr(szLens1, NAME_INSPEC_L) > 0) Or (InStr(szLens1, NAME_INSPEC_M) > 0) Then
                    ' Prism variants are allowed 29 characters instead of 24.
                    If Right(szLens1, 5) = "PRISM" Then
                        If nLen > 29 Then GoTo invalid_lens
                    ElseIf nLen > 24 Then
                        GoTo invalid_lens
                    End If
                    Return True

                ElseIf InStr(szLens1, NAME_MEVisC) > 0 Then
                    ' The TRAFFIC names are tested before the general limit, so a name without
                    ' TRAFFIC gets the 18-character limit.
                    If InStr(szLens1, NAME_MEVisTRAFIC) > 0 Then
                        If nLen > 23 Then GoTo invalid_lens
                    ElseIf InStr(szLens1, NAME_MEVisTRAFIC_CF) > 0 Then
                        If nLen > 24 Then
                            GoTo invalid_lens
                        End If
                    ElseIf nLen > 18 Then
                        GoTo invalid_lens
                    End If

                ElseIf InStr(szLens1, NAME_ROGONAR) > 0 Then
                    If nLen > 13 Then
                        GoTo invalid_lens

                    End If

                ElseIf InStr(szLens1, NAME_MACRO_CCD) > 0 Then
                    If nLen > 26 Then
                        GoTo invalid_lens
                    End If

                ElseIf InStr(szLens1, NAME_RODOGON) > 0 Then
                    If InStr(szLens1, NAME_RODOGON_APO + " ") > 0 Then
                        If nLen > 22 Then GoTo invalid_lens
                        ' Positions count in the upper-cased name. NAME_RODOGON_APO, a space and
                        ' NAME_RODOGON take 11 characters, so position 12 is the next space and
                        ' position 13 is the letter tested. Only "D" or "HR" there is accepted,
                        ' and "D" names are limited to 20 characters.
                        If (Mid(szLens1, 13, 1) = "D") And (nLen > 20) Then GoTo invalid_lens
                        If Not ((Mid(szLens1, 13, 1) = "D") Or (Mid(szLens1, 13, 2) = "HR")) Then GoTo invalid_lens

                    ElseIf InStr(szLens1, "WA ") > 0 Then
                        ' NAME_RODOGON is 7 characters, so a name like NAME_RODOGON + " WA 80" is
                        ' 13 characters with its second space at position 11.
                        If nLen > 13 Then GoTo invalid_lens
                        If Not (Mid(szLens1, 11, 1) = " ") Then GoTo invalid_lens

                    ElseIf InStr(szLens1, NAME_RODOGON_APO + "-") > 0 Then
                        If nLen > 17 Then GoTo invalid_lens
                        If Not ((Mid(szLens1, 13, 1) = "D") Or (Mid(szLens1, 13, 1) = "N")) Then GoTo invalid_lens
                    ElseIf InStr(szLens1, NAME_RODOGON_F) > 0 Then
                        ' NAME_RODOGON_F is 9 characters, so position 10 must be the space that
                        ' follows it.
                        If nLen > 13 Then GoTo invalid_lens
                        If Not (Mid(szLens1, 10, 1) = " ") Then GoTo invalid_lens

                    ElseIf InStr(szLens1, NAME_RODOGON_M42) > 0 Then
                        ' NAME_RODOGON_M42 is 11 characters, so position 12 must be the space that
                        ' follows it.
                        If nLen > 15 Then GoTo invalid_lens
                        If Not (Mid(szLens1, 12, 1) = " ") Then GoTo invalid_lens
                    Else
                        ' A plain NAME_RODOGON name needs a space at position 8, e.g. NAME_RODOGON
                        ' + " 50" is 10 characters.
                        If nLen > 11 Then GoTo invalid_lens  ' RODAGON
                        If Not (Mid(szLens1, 8, 1) = " ") Then GoTo invalid_lens
                    End If

                Else
                    ' Names that match none of the lens lines are rejected.
                    GoTo invalid_lens

                End If
        End Select

        ' invalid if the 3D model sector differs from the part no sector
        szPart2 = Trim(szPartNos)
        ' Only the first four characters are compared, and a blank model name skips the check,
        ' e.g. a model name starting "0801" needs a part number starting "0801".
        szSector = Left(Trim(szStepFileName), 4)
        If szSector <> "" And szSector <> Left(szPart2, 4) Then
            GoTo invalid_lens
        End If


        ' tests specific to prevention of incorrect lens part nos
        ' Current Mvis structure is 15 chars with 3 of the char "-"
        '- xxxx-xxx-xxx-xx
        nLen = CShort(Len(szPartNos))
        ' Part numbers must be 15 characters with hyphens at positions 5, 9 and 13, e.g.
        ' "0701-567-000-20" passes the prefix, "000" and suffix tests below.
        If nLen <> 15 Then GoTo invalid_lens
        If Mid(szPart2, 5, 1) <> "-" Then GoTo invalid_lens
        If Mid(szPart2, 9, 1) <> "-" Then GoTo invalid_lens
        If Mid(szPart2, 13, 1) <> "-" Then GoTo invalid_lens
        szL2 = Mid(szPart2, 1, 4)
        ' The first group must begin with one of five three-character prefixes.
        If Left(szL2, 3) <> "080" And Left(szL2, 3) <> "070" And Left(szL2, 3) <> "002" And Left(szL2, 3) <> "000" And Left(szL2, 3) <> "001" Then GoTo invalid_lens

        szL2 = Mid(szPart2, 6, 3)
        szL2 = Mid(szPart2, 10, 3)
        ' The third group, characters 10 to 12, must be "000".
        If szL2 <> "000" Then GoTo invalid_lens
        ' The last two characters must be one of the suffixes listed on the next line.
        szL2 = Mid(szPart2, 14, 2)
        '--  model selection suffix
        If szL2 <> "00" And szL2 <> "20" And szL2 <> "21" And szL2 <> "22" And szL2 <> "23" And szL2 <> "23" And szL2 <> "24" And szL2 <> "25" And szL2 <> "26" And szL2 <> "30" And szL2 <> "40" And szL2 <> "41" And szL2 <> "42" And szL2 <> "43" And szL2 <> "44" And szL2 <> "45" And szL2 <> "49" Then GoTo invalid_lens

        Return True

invalid_lens:
        Return False

    End Function


    ''' <summary>
    ''' Gives the lens newly allocated special arrays, all zero or False, and marks it as having
    ''' custom variables.
    ''' </summary>
    Private Sub InitialiseSpecials(ByRef tLens As LensData)
        tLens.tSpecial.bHasOMCustomVars = True
        ReDim tLens.tSpecial.bOMVarTypeUsed(4)
        ReDim tLens.tSpecial.nOMVarTypePoly(4)
        ReDim tLens.tSpecial.dOMVarTypeCoeffs(4, 3)
        ReDim tLens.tSpecial.sOMChkValOut(4)

    End Sub

    ''' <summary>
    ''' Derives sHdRange from the minimum object distance with the thin-lens relation. With u = sMOD
    ''' + the front Hd and f = the lens EFL, the image distance is f·u/(u - f) and the range is that
    ''' distance minus f, e.g. sMOD 200, front 20 and f 50 give u = 220, 50·220/170 ≈ 64.71, so
    ''' sHdRange ≈ 14.71.
    ''' </summary>
    Private Sub CalcHdRange(ByRef tLensData As LensData)
        Dim sOMHdRangeActual As Single 'lens var in system
        Dim sOMLenFrontRelSystem As Single
        Dim sOMHdReTube As Single
        Dim sHdFrig0809 As Single
        Dim sOMHdRangeDef As Single 'def lens

        With tLensData
            Select Case .n_LensFamily
                ' These families get no range whatever their MOD. enLT_Specials gets one only
                ' when sMOD is non-zero, and then falls through to the calculation below.
                Case ValteLixConsts.CyneTiaLensType.enLT_POA_MODULE_3D_InspecL_1_5xZoom,
                     ValteLixConsts.CyneTiaLensType.enLT_Azimuth,
                     ValteLixConsts.CyneTiaLensType.enLT_MAGX
                    .sHdRange = 0
                    Return
                Case ValteLixConsts.CyneTiaLensType.enLT_Specials
                    If .sMOD = 0 Then
                        .sHdRange = 0
                        Return
                    End If
                Case ValteLixConsts.CyneTiaLensType.enLT_Mivanex
                    .sHdRange = 0
                    Return
            End Select

            If .sMOD = 0 Then ' particularly for CCD lenses, Hd can be determined from the min MOD
                .sHdRange = 0
                .sHdFrig0809 = 0
                Return
            End If

            sOMLenFrontRelSystem = (.sMOD + getOMLensHFrontDef(tLensData))
            sOMHdReTube = getOMLensEFL(tLensData, 0)
            ' When u equals f the Single division is by zero and the range becomes infinite.
            sOMHdRangeActual = sOMHdReTube * sOMLenFrontRelSystem / (sOMLenFrontRelSystem - sOMHdReTube)
            sOMHdRangeDef = sOMHdRangeActual - sOMHdReTube

            If InStr(tLensData.szName, "MeVis") > 0 Then
                sHdFrig0809 = 17.5
            Else
                sHdFrig0809 = 46.5
            End If

            .sHdFrig0809 = 0
            .sHdRange = sOMHdRangeDef


        End With

    End Sub
End Module
