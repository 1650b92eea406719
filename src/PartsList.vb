' Loads parts catalogue rows from two comma-separated text files in the application folder into
' one module-level array and indexes them by part code. It then shows them in a DataGridView with
' links to PDF datasheets and 3D model files. PartsListDataRead fills the array first, and
' PartsListDataReadMivanex appends after it. Both readers add each part code to mcolParts, which
' maps the code to an array index for the lookup functions. PartsListDisplay rebuilds the grid
' rows and records in mcolUnsortedRowToPart which array index each visible row came from, so
' CnvUnsortedRowToPartNos can turn a grid row back into a part for the PDF and model helpers.
Imports System.IO
Imports System.Runtime.InteropServices
Imports Microsoft.VisualBasic.Compatibility

Module PartsList
    ''' <summary>
    ''' Each reader sets this True only after its file has been read to the end with no exception.
    ''' PartsListDataRead clears it before it starts reading.
    ''' </summary>
    Private mbHasPartData As Boolean

    ''' <summary>
    ''' PartNosForPartName returns this when a code is not in mcolParts. It is also the starting
    ''' counter, so the first kept row becomes index 0.
    ''' </summary>
    Private Const NO_PART As Integer = -1

    ''' <summary>
    ''' One row of a parts file. The three Mivanex fields stay 0 for other product lines; the
    ''' subfolder fields end in '/' or are empty.
    ''' </summary>
    Public Structure PartListData
        ''' <summary>
        ''' Read from the first field of a row with CInt, so 1, 2 or 3 in the file become Standard,
        ''' MagX or Mivanex.
        ''' </summary>
        Dim nPartListTypeU As PartListTypes
        Dim szSubType As String
        Dim szDesc As String
        Dim szPartCode As String
        Dim szPDF As String
        ''' <summary>
        ''' Holds the file name only, after processPart3DName has split off any folder part; it is
        ''' empty when the file field was blank.
        ''' </summary>
        Dim sz3DModelStep As String
        Dim sz3DModelPara As String
        Dim sMivanexWeight As Single
        Dim sMivanexLen As Single
        Dim sMivanexLenCT As Single
        ''' <summary>
        ''' Holds the folder prefix up to and including the last '/'. It is cleared when it is only
        ''' the folder named after the part's own product line.
        ''' </summary>
        Dim sz3DModelStepSubFolder As String
        Dim sz3DModelParaSubFolder As String
    End Structure

    ''' <summary>
    ''' Values 0 to 7 double as the column numbers passed to PartsGridContent, PartsGridHeader and
    ''' PartsGridColWidth. The grid is built from numbers 1 to 7 only, so a grid column index is the
    ''' value minus one.
    ''' </summary>
    Public Enum PartListCols
        enPLC_Row
        enPLC_SubType
        enPLC_PartName
        enPLC_PartCode
        enPLC_PartCodeRalvefen
        enPLC_PDF
        enPLC_3DStep
        enPLC_3DParaSolid
    End Enum

    ''' <summary>
    ''' Values 1 to 3 match the type number in the first field of each file row. Value 0 is used by
    ''' PartsListDisplay as a filter meaning every type.
    ''' </summary>
    Public Enum PartListTypes
        enPLT_ALL_TYPES     ' Dummy: to save typing
        enPLT_STANDARD
        enPLT_MAGX
        enPLT_MIVANEX
    End Enum


    ''' <summary>
    ''' Keyed by part code, with the array index as the item. Adding the same code a second time
    ''' throws, and the readers report that as a duplicate.
    ''' </summary>
    Private mcolParts As Collection = New Collection()
    ''' <summary>
    ''' Rebuilt on each PartsListDisplay call. Item n+1 holds the array index of grid row n, in the
    ''' order the rows were added.
    ''' </summary>
    Private mcolUnsortedRowToPart As Collection = New Collection()
    ''' <summary>
    ''' In the code shown this is only stored and returned through DisplayType; PartsListDisplay
    ''' takes its filter as an argument instead.
    ''' </summary>
    Private mnPartsDisplayType As PartListTypes = PartListTypes.enPLT_STANDARD
    ''' <summary>
    ''' Indices run from 0 upward, with standard parts first and Mivanex parts appended after them.
    ''' It stays Nothing until one of the readers finds its file.
    ''' </summary>
    Private mtPartList() As PartListData

    Public Property DisplayType() As PartListTypes
        Get
            Return mnPartsDisplayType
        End Get
        Set(nPartType As PartListTypes)
            mnPartsDisplayType = nPartType
        End Set
    End Property

    Public Function HasPartsList() As Boolean
        Return mbHasPartData
    End Function

    ''' <summary>
    ''' Returns the highest valid index, not the count: three parts give 2. GetUpperBound throws on
    ''' an array that was never allocated, so the catch returns 0, the same value a one-part list
    ''' gives.
    ''' </summary>
    Public Function PartsListNos() As Integer
        Try
            Return mtPartList.GetUpperBound(0)
        Catch
            Return 0
        End Try
    End Function

    ' Used to get PartsNo from lookup in unsorted list (from scale etc)
    Public Function CnvUnsortedRowToPartNos(ByVal nUnsortedRow As Integer) As Integer
        ' Collection items are numbered from 1 and were added for rows 0, 1, 2 in that order, so
        ' grid row 0 is item 1. A row past the last one shown throws.
        Return mcolUnsortedRowToPart(nUnsortedRow + 1)
    End Function

    Public Function PartListModel3D(szPartCode As String) As String
        Dim nPartNos As Integer
        ' Whether the STEP or the Parasolid file name is returned depends on the current setting
        ' in Models3DSingle.ModelType3D. An unknown code or any other model type gives an empty
        ' string.
        nPartNos = PartNosForPartName(szPartCode)
        If nPartNos = NO_PART Then
            PartListModel3D = ""
            Exit Function
        End If
        Try
            With mtPartList(nPartNos)
                Select Case Models3DSingle.ModelType3D
                    Case Models3DSingle.Model3DType.enM3D_Step
                        Return .sz3DModelStep
                    Case Models3DSingle.Model3DType.enM3D_Parasolid
                        Return .sz3DModelPara
                    Case Else
                        Return ""
                End Select
            End With
        Catch
            Return ""
        End Try
    End Function

    Public Function PartListModel3DMagX(szPartCode As String) As String
        Dim nPartNos As Integer
        ' Uses the same lookup as PartListModel3D, but the choice follows the MagX model-type
        ' setting.
        nPartNos = PartNosForPartName(szPartCode)
        If nPartNos = NO_PART Then
            PartListModel3DMagX = ""
            Exit Function
        End If
        Try
            With mtPartList(nPartNos)
                Select Case Models3DSingle.ModelType3DMagX
                    Case Models3DSingle.Model3DType.enM3D_Step
                        Return .sz3DModelStep
                    Case Models3DSingle.Model3DType.enM3D_Parasolid
                        Return .sz3DModelPara
                    Case Else
                        Return ""
                End Select
            End With
        Catch
            Return ""
        End Try
    End Function

    Public Function PartListContains(szPartNos As String) As Boolean
        ' Looks up the code as a key in mcolParts; Visual Basic Collection keys are matched
        ' without regard to case.
        Return mcolParts.Contains(szPartNos)
    End Function

    Public Function PartListGet(ByRef nPartNos As Short) As PartListData
        ' There is no range check, so an index outside 0 to PartsListNos throws.
        Return mtPartList(nPartNos)
    End Function

    Public Function PartListGetName(ByRef szPartNos As String) As PartListData
        Dim nPartNos As Integer
        nPartNos = PartNosForPartName(szPartNos)
        ' An unknown code returns a default structure: type 0 (enPLT_ALL_TYPES), Nothing strings
        ' and zero Mivanex fields.
        If nPartNos = NO_PART Then
            Return Nothing
        Else
            Return mtPartList(nPartNos)
        End If
    End Function

    ' ***********************************************************************************
    ' SUB:      PartsListDisplay
    ' INPUTS:   bDuringLoad     - set up columns etc
    '           grPartsNET      - the .NET DataGridView to act on
    '           nTypeToShow     - 0 = All; 1 = Standard; 2 = MagX; 3 = Mivanex
    ' RETURNS:  N/A
    ' PURPOSE:  Show Parts List in Grid
    ' ***********************************************************************************
    Public Sub PartsListDisplay(ByVal bDuringLoad As Boolean, grdPartsNET As DataGridView, ByVal nTypeToShow As PartListTypes)
        Dim szGridHeader, szCustTypes As String
        Dim bUsesCurrentTypeRALVEFEN As Boolean
        Dim bUsesCurrentTypeCUSTOMER As Boolean
        Dim bEnabled As Boolean
        Dim bFloatPoint As Boolean
        Dim nGridType, nWidth, nAlignment, nRowsHolder As Integer
        Dim szGridFormat As String
        Dim nFontStyle As System.Drawing.FontStyle
        Dim szGridFontname As String
        Dim nFontsize As Integer
        Dim nCol, nNewCol, nItem As Short
        Dim nPartTypeU As PartListTypes
        Dim nItemsMax As Short
        Dim nRowNew, nRowPrev, nRowNos, nPartNos, nRowNosObj, nRowNos2 As Short
        Dim tPartListDataRow As PartListData
        Dim szGridContent(7) As Object
        Dim rowCollActive As DataGridViewRowCollection
        Dim szPartNos1, szPartNos2 As String
        Dim colCollactive As DataGridViewColumnCollection
        Dim bDisableColumnVisibility As Boolean

        szPartNos1 = ""
        szGridFormat = ""
        szGridFontname = ""
        nFontsize = 8               ' Font size for the dummy sub column
        nFontStyle = FontStyle.Regular
        szCustTypes = ""
        szPartNos2 = ""
        nRowNosObj = 7              ' Hard coded for 8 columns for now
        ' PartsListNos gives the last index, so the row loop below runs from 0 through nItemsMax
        ' inclusive.
        nItemsMax = CShort(PartsListNos())
        nRowPrev = 0

        With grdPartsNET

            ' Columns are created only when bDuringLoad is True. Later calls keep the existing
            ' columns and only refresh the rows.
            If bDuringLoad Then
                .AllowUserToAddRows = False
                .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                .SelectionMode = DataGridViewSelectionMode.FullRowSelect        ' Whole row pick

                colCollactive = .Columns
                colCollactive.Clear()

                ' Numbers 1 to 7 are PartListCols SubType through 3DParaSolid. No row-number
                ' column is created; the row header shows the number instead.
                For nCol = 1 To 7
                    ' The defaults reset the font style to Regular and the flag to True on every
                    ' pass, so each override below affects one column only.
                    PartsDisplayColDefaults(nCol, szGridFormat, nWidth, nAlignment, bFloatPoint, bEnabled, szGridFontname, nFontsize, nFontStyle)
                    Select Case nCol
                        Case 2
                            ' Column 2 is the description column.
                            nFontStyle = System.Drawing.FontStyle.Bold
                        Case 4
                            ' For the Ralvefen part number column (4) the flag follows
                            ' Customisation.IsCustomised. For the PDF column (5) it is always
                            ' False.
                            bEnabled = Customisation.IsCustomised()
                        Case 5
                            bEnabled = False
                    End Select

                    Select Case nCol
                        ' The STEP and Parasolid columns are link columns, and their cells show
                        ' the "Download" text that PartsGridContent returns.
                        Case 6, 7
                            colCollactive.Add(DGV_CreateColLink(PartsGridHeader(nCol), nWidth, nAlignment, bEnabled, szGridFontname, nFontsize, nFontStyle))
                        Case Else
                            colCollactive.Add(DGV_CreateCol(PartsGridHeader(nCol), szGridFormat, nWidth, nAlignment, bFloatPoint, bEnabled, szGridFontname, nFontsize, nFontStyle))
                    End Select

                Next nCol
                colCollactive = Nothing

                .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter        ' Centre the header
                .RowHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.BottomRight            ' Right align row headers
                .RowHeadersWidth = 60

            End If

            ' NOW WRITE THE TEXT CONTENT

            mcolUnsortedRowToPart.Clear()
            ' Clearing mcolUnsortedRowToPart together with the rows keeps its item positions in
            ' line with grid rows. Starting at -1 makes the first added row 0.
            nRowNew = -1

            rowCollActive = .Rows
            rowCollActive.Clear()       ' Write content from 1st row

            For nPartNos = 0 To nItemsMax
                tPartListDataRow = PartListGet(nPartNos)
                nPartTypeU = tPartListDataRow.nPartListTypeU

                ' Keeps a part when all types are shown or when its type equals the filter.
                If nTypeToShow = PartListTypes.enPLT_ALL_TYPES Or (nTypeToShow <> PartListTypes.enPLT_ALL_TYPES And nTypeToShow = nPartTypeU) Then

                    ' Column 3 returns the part code as stored in the file; the row argument does
                    ' not matter for this column.
                    szCustTypes = PartsGridContent(0, nPartNos, PartListCols.enPLC_PartCode)
                    ' Customisation decides for each code whether the part is listed, so grid rows
                    ' can skip array indices. For example, if part 1 is not listed, grid row 1
                    ' maps to part 2.
                    If Customisation.CustCanShowPartsWithNoEquivPartNos(szCustTypes) Then

                        rowCollActive.Add()
                        nRowNew = nRowNew + 1

                        ' Recorded before the cells are filled; CnvUnsortedRowToPartNos reads it
                        ' back by position.
                        mcolUnsortedRowToPart.Add(nPartNos, CStr(nRowNew), Nothing, Nothing)
                        ' The header shows numbers starting at 1, while nRowNew counts from 0.
                        rowCollActive(nRowNew).HeaderCell.Value = CStr(nRowNew + 1)

                        For nCol = 1 To 7
                            ' szGridContent is zero-based, so column 1 fills slot 0; slot 7 is
                            ' never written here.
                            nNewCol = nCol - 1
                            Select Case nCol
                                ' The part code column shows the customised number; the Ralvefen
                                ' column beside it always starts from the code in the file.
                                Case PartListCols.enPLC_PartCode
                                    szPartNos2 = Customisation.CustomPartNos_UIOnly(szCustTypes)
                                    szGridContent(nNewCol) = Lenses.LensCodeDotted(szPartNos2)
                                Case PartListCols.enPLC_PartCodeRalvefen
                                    szGridContent(nNewCol) = Lenses.LensCodeDotted(PartsGridContent(nRowNew, nPartNos, nCol))
                                Case PartListCols.enPLC_Row
                                    szGridContent(nNewCol) = PartsGridContent(nRowNew, nPartNos, nCol)
                                Case Else
                                    szGridContent(nNewCol) = PartsGridContent(0, nPartNos, nCol)
                            End Select
                        Next nCol

                        With rowCollActive(nRowNew)
                            .SetValues(szGridContent)
                            ' Each row is made read-only after its values are set.
                            .ReadOnly = True
                        End With
                    End If
                End If
            Next nPartNos

            rowCollActive = Nothing
        End With
    End Sub

    ' ***********************************************************************************
    ' SUB:      PartsDisplayColDefaults
    ' INPUTS:   nCol
    ' RETURNS:  ByRef szFormat
    '           ByRef nWidth
    '           ByRef nAlignment
    '           ByRef bFloatPoint
    '           ByRef bVisible
    ' PURPOSE:  set the default col attribute for Parts List Display (in a virtual table)
    '           found in one place = easy to maintain
    ' ***********************************************************************************
    Private Sub PartsDisplayColDefaults(ByVal nCol As Integer, ByRef szFormat As String, ByRef nWidth As Integer, ByRef nAlignment As Integer, ByRef bFloatPoint As Boolean,
        ByRef bVisible As Boolean, ByRef szFontName As String, ByRef nFontsize As Integer, ByRef nFontStyle As FontStyle)
        ' Every column starts visible, left-aligned, Arial 8 regular with no format. Only the
        ' width, taken from PartsGridColWidth, differs between columns.
        bVisible = True
        nAlignment = DataGridViewContentAlignment.MiddleLeft
        bFloatPoint = False
        szFormat = ""
        nWidth = PartsGridColWidth(nCol)
        szFontName = "Arial"
        nFontsize = 8
        nFontStyle = System.Drawing.FontStyle.Regular
    End Sub

    Private Function PartsGridHeader(ByRef nItem As Short) As String
        Select Case nItem
            Case PartListCols.enPLC_Row
                Return "     "  ' 5 spaces so width is not 0
            Case PartListCols.enPLC_SubType
                Return " Type "
            Case PartListCols.enPLC_PartName
                Return "Description"
            Case PartListCols.enPLC_PartCode
                ' The header text includes the company name from Customisation.
                Return Customisation.CustCompanyName & " Part Number"
            Case PartListCols.enPLC_PartCodeRalvefen
                Return "Ralvefen Part Number"
            Case PartListCols.enPLC_PDF
                Return "PDF"
            Case PartListCols.enPLC_3DStep
                Return "3DModel: STEP"
            Case PartListCols.enPLC_3DParaSolid
                Return "3DModel: PARASOLID"
            Case Else
                Return ""
        End Select
    End Function

    Private Function PartsGridColWidth(ByRef nItem As Short) As Short

        ' Widths are in DataGridView pixels. The Else branch also covers the row number value 0.
        Select Case nItem
            Case PartListCols.enPLC_SubType
                Return 140
            Case PartListCols.enPLC_PartName
                Return 200
            Case PartListCols.enPLC_PartCode, PartListCols.enPLC_PartCodeRalvefen
                Return 110
            Case PartListCols.enPLC_PDF
                Return 140
            Case PartListCols.enPLC_3DStep, PartListCols.enPLC_3DParaSolid
                Return 70
            Case Else          ' Last dummy column for room
                Return 100
        End Select
    End Function

    Public Function PartsGridContent(ByRef nRow As Short, ByRef nPart As Short, ByRef nItem As Short) As String
        ' The bounds check makes an out-of-range part return an empty string instead of throwing.
        If nPart < 0 Or nPart > PartsListNos() Then
            Return ""
        End If

        With mtPartList(nPart)

            Select Case nItem
                Case PartListCols.enPLC_Row
                    ' Only this column uses nRow.
                    Return VB6.Format(nRow, "0")
                Case PartListCols.enPLC_SubType
                    Return .szSubType
                Case PartListCols.enPLC_PartName
                    Return .szDesc
                Case PartListCols.enPLC_PartCode, PartListCols.enPLC_PartCodeRalvefen
                    ' Both settings of SysResShowUSAPart return the code as stored.
                    If Not Systems.SysResShowUSAPart Then
                        Return .szPartCode
                    Else
                        Return .szPartCode
                    End If
                Case PartListCols.enPLC_PDF
                    Return .szPDF
                Case PartListCols.enPLC_3DStep
                    ' The grid shows the word "Download" as link text rather than the file name,
                    ' and an empty cell when the part has no model file.
                    If Trim(.sz3DModelStep) <> "" Then
                        Return ("Download")
                    Else
                        Return ""
                    End If
                Case PartListCols.enPLC_3DParaSolid
                    If Trim(.sz3DModelPara) <> "" Then
                        Return ("Download")
                    Else
                        Return ""
                    End If
                Case Else
                    Return ""
            End Select
        End With
    End Function

    ''' <summary>
    ''' Folder under the CSApplication path where PDF datasheets are looked up.
    ''' </summary>
    Private Const DIR_DATASHEETS As String = "datasheets\"

    Public Function PartPDFPreview(nPart As Integer, browserToUse As WebBrowser, ByRef szFile As String) As Boolean

        Dim ca As New CSApplication
        Dim path As String
        Dim pathAndFile As String

        Dim nPartTypeU As PartListTypes
        Dim tPartData As PartListData

        ' For an index out of range nothing happens: the browser is untouched, szFile keeps its
        ' value and the function returns False.
        If nPart <= PartsListNos() And nPart >= 0 Then

            tPartData = PartsList.PartListGet(nPart)
            nPartTypeU = tPartData.nPartListTypeU

            With mtPartList(nPart)
                path = ca.Path & DIR_DATASHEETS
                ' szFile is ByRef, so the caller receives the trimmed file name even when the file
                ' does not exist.
                szFile = Trim(.szPDF)
                pathAndFile = path & szFile

                If Trim(szFile) = "" Then
                    browserToUse.Visible = False
                    Return False
                End If

                ' Dir returns an empty string when nothing matches, so the browser only navigates
                ' to a datasheet that exists.
                If Dir(pathAndFile) <> "" Then
                    browserToUse.Navigate(pathAndFile)
                    browserToUse.Visible = True
                    Return True
                Else
                    browserToUse.Visible = False
                    Return False
                End If

            End With
        End If
    End Function

    Public Sub PartsListPDFLoad(nPart As Integer)

        Dim nRes As Integer
        Dim ca As New CSApplication
        Dim szFile As String
        Dim path As String
        Dim pathAndFile As String

        Dim nPartTypeU As PartListTypes
        Dim tPartData As PartListData

        ' An index out of range does nothing and shows no message.
        If nPart <= PartsListNos() And nPart >= 0 Then

            tPartData = PartsList.PartListGet(nPart)
            nPartTypeU = tPartData.nPartListTypeU

            With mtPartList(nPart)
                path = ca.Path & DIR_DATASHEETS
                szFile = Trim(.szPDF)
                pathAndFile = path & szFile

                ' A blank PDF field and a missing file both lead to the same "not in folder"
                ' message below.
                If Trim(szFile) <> "" AndAlso Dir(pathAndFile) <> "" Then
                    ' Opens the file with the shell's default handler for its type; return values of
                    ' 32 or less are error codes. nShowCmd 1 shows the window normally.
                    nRes = ShellExecute(0, "open", pathAndFile, "", "", 1)
                    If nRes <= 32 Then
                        MsgBox("unable to load " & .szPDF & " from " & path, MsgBoxStyle.Information)
                    End If
                Else
                    MsgBox("PDF for Part " & .szPartCode & " is not in " & path & " folder", MsgBoxStyle.Information)
                End If
            End With
        End If
    End Sub

    ''' <summary>
    ''' Returns the remote path of the chosen column's model file by passing the trimmed name to the
    ''' helper for the part's product line. A blank name, any other column or enPLT_ALL_TYPES gives
    ''' an empty string.
    ''' </summary>
    Public Function Parts3DModelFileOld(ByVal nPart As Short, nCol As Integer, ByVal partListType As PartListTypes) As String

        Dim sz3DModel As String = ""
        Dim szRemoteFolder As String = ""

        Parts3DModelFileOld = ""

        Select Case partListType
            Case PartListTypes.enPLT_STANDARD
                szRemoteFolder = Models3DSingle.Model3DRemotePathFileFromNameStandard(sz3DModel)
            Case PartListTypes.enPLT_MAGX
                szRemoteFolder = Models3DSingle.Model3DRemotePathFileFromNameMagX(sz3DModel)
            Case PartListTypes.enPLT_MIVANEX
                szRemoteFolder = Models3DSingle.Model3DRemotePathFileFromNameMivanex(sz3DModel)
        End Select

        Select Case nCol
            Case PartListCols.enPLC_3DStep
                sz3DModel = Trim(mtPartList(nPart).sz3DModelStep)
                If sz3DModel <> "" Then
                    Select Case partListType
                        Case PartListTypes.enPLT_STANDARD
                            Parts3DModelFileOld = Models3DSingle.Model3DRemotePathFileFromNameStandard(sz3DModel)
                        Case PartListTypes.enPLT_MAGX
                            Parts3DModelFileOld = Models3DSingle.Model3DRemotePathFileFromNameMagX(sz3DModel)
                        Case PartListTypes.enPLT_MIVANEX
                            Parts3DModelFileOld = Models3DSingle.Model3DRemotePathFileFromNameMivanex(sz3DModel)
                    End Select
                End If
            Case PartListCols.enPLC_3DParaSolid
                sz3DModel = Trim(mtPartList(nPart).sz3DModelPara)
                If sz3DModel <> "" Then
                    Select Case partListType
                        Case PartListTypes.enPLT_STANDARD
                            Parts3DModelFileOld = Models3DSingle.Model3DRemotePathFileFromNameStandard(sz3DModel)
                        Case PartListTypes.enPLT_MAGX
                            Parts3DModelFileOld = Models3DSingle.Model3DRemotePathFileFromNameMagX(sz3DModel)
                        Case PartListTypes.enPLT_MIVANEX
                            Parts3DModelFileOld = Models3DSingle.Model3DRemotePathFileFromNameMivanex(sz3DModel)
                    End Select
                End If
            Case Else
                Parts3DModelFileOld = ""
        End Select
    End Function

    ''' <summary>
    ''' Fills both ByRef outputs: the remote folder for the product line and the file name from
    ''' Models3DSingle.Model3DFileName. szRemotePath is empty for enPLT_ALL_TYPES, and for any
    ''' column other than the two model columns szModel keeps whatever the caller passed in.
    ''' </summary>
    Public Sub Parts3DModelFile(ByVal nPart As Short, ByVal nCol As PartListCols, partListType As PartListTypes, ByRef szModel As String, ByRef szRemotePath As String)
        Dim nPrevCol As PartListCols

        szRemotePath = ""

        Select Case partListType
            Case PartListTypes.enPLT_STANDARD
                szRemotePath = Models3DMultiple.Model3DFilePathRemoteStandard
            Case PartListTypes.enPLT_MAGX
                szRemotePath = Models3DMultiple.Model3DFilePathRemoteMagX
            Case PartListTypes.enPLT_MIVANEX
                szRemotePath = Models3DMultiple.Model3DFilePathRemoteMivanex
        End Select

        Select Case nCol
            Case PartListCols.enPLC_3DStep
                szModel = Models3DSingle.Model3DFileName(Trim(mtPartList(nPart).sz3DModelStep))
            Case PartListCols.enPLC_3DParaSolid
                szModel = Models3DSingle.Model3DFileName(mtPartList(nPart).sz3DModelPara)
        End Select
    End Sub

    ''' <summary>
    ''' Finds a datasheet by part code rather than by the PDF field. Spaces become underscores and
    ''' Dir returns the first file that starts with that text and ends in .pdf; for example, code
    ''' "AB 12" searches for "AB_12*.pdf".
    ''' </summary>
    Public Sub PartsListPDFLoad_old(ByRef szPartNos As String)
        Dim nRes As Integer
        Dim ca As New CSApplication
        Dim path As String
        Dim szPartNosFile As String
        Dim pathAndFile As String

        szPartNosFile = Replace(szPartNos, " ", "_")

        path = ca.Path & DIR_DATASHEETS

        pathAndFile = path & szPartNosFile & "*.pdf"

        Dim sz As String
        sz = Dir(pathAndFile)
        If Trim(sz) <> "" Then
            pathAndFile = path & sz
            ' As in PartsListPDFLoad, a ShellExecute result of 32 or less means the file could not
            ' be opened.
            nRes = ShellExecute(0, "open", path & sz, "", "", 1)
            If nRes <= 32 Then
                MsgBox("unable to load " & sz & " from " & path, MsgBoxStyle.Information)
            End If
        Else
            MsgBox("PDF for Part " & szPartNos & " is not in " & path & " folder", MsgBoxStyle.Information)
        End If
    End Sub

    ''' <summary>
    ''' Reads partslist5.txt from the folder that holds the executable. If the file is missing, the
    ''' array and collection are left unchanged and mbHasPartData stays False.
    ''' </summary>
    Public Sub PartsListDataRead() '  As Integer
        Dim nPartsList, nPrevRecNum, nFileNumber As Short
        Dim sz As String
        Dim file As String
        Dim nPartNos As Integer
        Dim szInfo, ssSplitTemp() As String
        Dim szFile, szPartCode, szNam, szDesc, szPDF, sz3DModels As String
        Dim sz3DModelStep, sz3DModelPara, szSubType, szTemp2 As String
        Dim szPDSdrive, szPCdrive As String

        mbHasPartData = False        ' Set to true below when sucessful
        sz3DModels = ""
        szPCdrive = ""
        szPDSdrive = ""
        szFile = ""
        nFileNumber = FreeFile()

        file = My.Application.Info.DirectoryPath
        ' Adds a trailing backslash only when the directory path does not already end with one.
        If Right(file, 1) <> "\" Then file = file & "\"
        file = file & "partslist5.txt"

        If Dir(file) <> "" Then

            nPartNos = NO_PART

            Try
                FileOpen(nFileNumber, file, OpenMode.Input)
                ' The first line is read and discarded as a header.
                sz = LineInput(nFileNumber)
                Do While Not EOF(nFileNumber)
                    szInfo = LineInput(nFileNumber)
                    ' Lines without a comma, such as blank lines, are skipped.
                    If InStr(szInfo, ",") > 0 Then
                        szInfo = Replace(szInfo, vbTab, " ")    ' Remove tabs etc
                        ssSplitTemp = szInfo.Split(",")         ' Split the sz Info

                        ' Only rows that split into exactly seven fields are kept. For example,
                        ' "1,Tube,Extension
                        ' tube,2408-009-113-00,tube.pdf,Standard/tube.step,tube.x_t" gives fields
                        ' 0 to 6. A comma inside a description gives eight fields, and that row is
                        ' skipped.
                        If ssSplitTemp.GetUpperBound(0) = 6 Then
                            nPartNos = nPartNos + 1                         ' Increment counter
                            ' ReDim Preserve grows the array by one element for each kept row and
                            ' keeps the rows already stored.
                            ReDim Preserve mtPartList(nPartNos)
                            With mtPartList(nPartNos)
                                ' Field 0 must be a number matching PartListTypes (1 Standard, 2
                                ' MagX, 3 Mivanex). CInt on text throws into the catch below.
                                .nPartListTypeU = CInt(ssSplitTemp(0))
                                .szSubType = ssSplitTemp(1)
                                .szDesc = ssSplitTemp(2)
                                .szPartCode = Trim(ssSplitTemp(3))
                                .szPDF = ssSplitTemp(4)

                                processPart3DName(.nPartListTypeU, ssSplitTemp(5), .sz3DModelStep, .sz3DModelStepSubFolder)
                                processPart3DName(.nPartListTypeU, ssSplitTemp(6), .sz3DModelPara, .sz3DModelParaSubFolder)

                                ' Collection.Add throws when the code is already present, which
                                ' ends the read in the catch below. Rows stored before that remain
                                ' in both the array and the collection. mcolParts is not cleared
                                ' here, so a second call adds codes that are already present.
                                mcolParts.Add(nPartNos, mtPartList(nPartNos).szPartCode, Nothing, Nothing)
                            End With
                        End If
                    End If
                Loop
                FileClose(nFileNumber)   ' File for loading

                ' Reached only after the whole file has been read without an exception.
                mbHasPartData = True
            Catch
                FileClose(nFileNumber)
                ' nPartNos is still NO_PART when the failure happens before the first row is kept,
                ' for example when the file cannot be opened.
                If nPartNos = NO_PART Then
                    MsgBox("unable to read file partslist5.txt")
                Else
                    MsgBox(mtPartList(nPartNos).szPartCode & ": duplicate item in file partslist5.txt")
                End If
            End Try
        End If

    End Sub

    '**********************************************************************************
    ' FUNCTION: szNameSubFolder(i.e. name plus subfolder) <OUT> sz3DModelStep (name), <OUT> sz3DModelSubFolder

    Private Sub processPart3DName(nType As PartListTypes, szNameSubFolder As String, ByRef sz3DModelName As String, ByRef sz3DModelSubFolder As String)
        ' Splits a file field into a file name and a folder prefix. "MagX/Sub/lens.step" gives the
        ' name "lens.step" and the folder "MagX/Sub/". A name with no '/' gives an empty folder,
        ' and a blank field gives both empty.
        Dim ssSplitTemp() As String
        Dim szNameCorrectCase As String
        szNameCorrectCase = szNameSubFolder.Trim

        If szNameCorrectCase = "" Then
            sz3DModelName = szNameCorrectCase
            sz3DModelSubFolder = ""
        ElseIf szNameCorrectCase.Contains("/") Then
            ssSplitTemp = szNameCorrectCase.Split("/")
            sz3DModelName = ssSplitTemp(ssSplitTemp.Length - 1)
            ' Left keeps everything in front of the name, so the folder part keeps its trailing
            ' '/'.
            sz3DModelSubFolder = Left(szNameCorrectCase, szNameCorrectCase.Length - sz3DModelName.Length)
        Else
            sz3DModelName = szNameCorrectCase
            sz3DModelSubFolder = ""
        End If

        ' A folder that equals, ignoring case, the product line's own folder is cleared.
        ' "Standard/lens.step" on a Standard part leaves an empty folder, while "Standard/Sub/" is
        ' kept. Parts of type 0 keep any folder.
        If sz3DModelSubFolder <> "" Then
            Select Case nType
                Case PartListTypes.enPLT_STANDARD
                    If sz3DModelSubFolder.ToLower.Equals("standard/") Then sz3DModelSubFolder = ""
                Case PartListTypes.enPLT_MIVANEX
                    If sz3DModelSubFolder.ToLower.Equals("mivanex/") Then sz3DModelSubFolder = ""
                Case PartListTypes.enPLT_MAGX
                    If sz3DModelSubFolder.ToLower.Equals("magx/") Then sz3DModelSubFolder = ""
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Appends the parts in partslistMivanex51.txt after those already loaded. Rows need exactly
    ''' ten fields: type, sub type, description, part code, weight, length, length CT, PDF, STEP,
    ''' Parasolid.
    ''' </summary>
    Public Sub PartsListDataReadMivanex() '  As Integer
        Dim nPartNos As Integer
        Dim nPartsList, nPrevRecNum, nFileNumber As Short
        Dim szOrthoMagnfnCBTubeMount As String
        Dim szInfo, ssSplitTemp() As String
        Dim szFile, szPartCode, sz3DModels As String
        Dim sz3DModelStep, sz3DModelPara, szSubType, szDesc, s, sPDFOutline, s3ModelsOutline As String
        Dim szPDSdrive, szPCdrive As String

        Dim sz As String
        Dim file As String

        sz3DModels = ""
        szPCdrive = ""
        szPDSdrive = ""
        szFile = ""
        nFileNumber = FreeFile()

        file = My.Application.Info.DirectoryPath
        If Right(file, 1) <> "\" Then file = file & "\"
        ' The file is found the same way as in PartsListDataRead, in the executable's folder. If
        ' it is missing, nothing changes, including mbHasPartData.
        file = file & "partslistMivanex51.txt"

        If Dir(file) <> "" Then

            ' Must run after PartsListDataRead has filled mtPartList, because new indices continue
            ' from the current array length; with three standard parts the first Mivanex part gets
            ' index 3.
            nPartNos = If(mtPartList Is Nothing, NO_PART, mtPartList.Count() - 1)   ' Last standard data

            Try
                FileOpen(nFileNumber, file, OpenMode.Input)
                ' The first line is read and discarded as a header.
                sz = LineInput(nFileNumber)
                Do While Not EOF(nFileNumber)
                    szInfo = LineInput(nFileNumber)
                    If InStr(szInfo, ",") > 0 Then
                        szInfo = Replace(szInfo, vbTab, " ")    ' Remove tabs etc
                        ssSplitTemp = szInfo.Split(",")         ' Split the sz Info

                        ' Only rows with exactly ten fields are kept; rows with fewer or more are
                        ' skipped.
                        If ssSplitTemp.GetUpperBound(0) = 9 Then
                            nPartNos = nPartNos + 1                         ' Increment counter
                            ReDim Preserve mtPartList(nPartNos)
                            With mtPartList(nPartNos)
                                .nPartListTypeU = CInt(ssSplitTemp(0))
                                .szSubType = ssSplitTemp(1)
                                .szDesc = Trim(ssSplitTemp(2))
                                ' Corrects that misspelling in each description as it is loaded.
                                .szDesc = .szDesc.Replace("Fluoresent", "Fluorescent")  ' Extra check
                                .szPartCode = Trim(ssSplitTemp(3))

                                ' Val reads the leading number of the text and gives 0 for blank
                                ' or non-numeric text, so "12.5" gives 12.5 and "" gives 0.
                                .sMivanexWeight = Val(Trim(ssSplitTemp(4)))
                                .sMivanexLen = Val(Trim(ssSplitTemp(5)))
                                .sMivanexLenCT = Val(Trim(ssSplitTemp(6)))

                                .szPDF = Trim(ssSplitTemp(7))


                                processPart3DName(.nPartListTypeU, ssSplitTemp(8), .sz3DModelStep, .sz3DModelStepSubFolder)

                                processPart3DName(.nPartListTypeU, ssSplitTemp(9), .sz3DModelPara, .sz3DModelParaSubFolder)


                                sPDFOutline = .szPDF.Replace(" OUTLINE.PDF", "")
                                s3ModelsOutline = .sz3DModelStep.Replace(" OUTLINE.STEP", "")

                                ' A code already loaded from partslist5.txt also throws here, so a
                                ' Mivanex row cannot reuse a standard part code.
                                mcolParts.Add(nPartNos, mtPartList(nPartNos).szPartCode, Nothing, Nothing)
                            End With
                        End If
                    End If
                Loop
                FileClose(nFileNumber)   ' File for loading

                ' Sets the flag True even when PartsListDataRead did not succeed. A failure here
                ' leaves the flag as the earlier reader set it.
                mbHasPartData = True
            Catch
                FileClose(nFileNumber)
                If nPartNos = NO_PART Then
                    MsgBox("unable to read file partslistMivanex51.txt")
                Else
                    MsgBox(mtPartList(nPartNos).szPartCode & ": duplicate item in file partslistMivanex51.txt")
                End If
            End Try
        End If

    End Sub

    Private Function PartNosForPartName(szPartCode As String) As Integer
        ' Resolves a code to its array index through mcolParts, returning NO_PART when the code is
        ' absent.
        If PartListContains(szPartCode) Then
            Return mcolParts(szPartCode)
        Else
            Return NO_PART
        End If
    End Function

    ''============== PART LIST SECTION ==================

    Public Const PCP_Focuser_ModFocus As String = "2408-009-000-42"
    ''' <summary>
    ''' Fixed part codes for individual components, in the same form as the part code field of the
    ''' files. They can therefore be passed to PartListContains, PartListGetName or PartListModel3D.
    ''' </summary>
    Public Const PCP_Focuser_SmartFocus As String = "2408-021-000-43"
    Public Const PCP_Focuser_FocusUnit_80 = "2408-012-000-23"
    Public Const PCP_Focuser_FocusUnit_105 = "2408-012-000-28"
    Public Const PCP_Focuser_FocusUnit_135 = "2408-012-000-29"
    Public Const PCP_Focuser_FocusUnit_80_Spec = "2408-012-000-35"
    Public Const PCP_Focuser_FocusUnit_105_Spec = "2408-012-000-36"
    Public Const PCP_Focuser_FocusUnit_135_Spec = "2408-012-000-37"
    Public Const PCP_Focuser_FocusTube_M72_InspecL_for_mgt_0p6 = "2408-012-000-30"
    Public Const PCP_Focuser_FocusTube_M72_InspecL_for_mlt_0p65 = "2408-012-000-31"
    Public Const PCP_Focuser_FocusTube_M72_InspecL_3p5_5x = "2408-012-000-33"
    Public Const PCP_Focuser_FocusTube_M72_InspecL_4_3p0x = "2408-012-000-47"
    Public Const PCP_Focuser_FocusTube_M72_InspecL_5p6_mag0p6_0p9_retro = "2408-012-000-38"
    Public Const PCP_Focuser_FocusTube_M72_InspecL_5p6_mag0p4_0p65_retro_DUMMY = "2408-012-000-39"
    Public Const PCP_Focuser_FocusTube_M72_InspecL_5p6_mag0p25_0p45_retro_DUMMY = "2408-012-000-40"
    Public Const PCP_Focuser_FocusTube_M95_InspecL_for_mgt_0p6 = "2408-012-000-43"
    Public Const PCP_Focuser_FocusTube_M95_InspecL_for_mlt_0p65 = "2408-012-000-41"
    Public Const PCP_Focuser_FocusTube_M95_InspecL_3p5_5x = "2408-012-000-45"
    Public Const PCP_Focuser_FocusTube_M95_InspecL_4_3p0x = "2408-012-000-46"
    Public Const PCP_Focuser_FocusTube_M95_InspecL_5p6_mag0p6_0p9_retro = "2408-012-000-48"
    Public Const PCP_Focuser_FocusTube_M95_InspecL_5p6_mag0p4_0p65_retro_DUMMY = "2408-012-000-49"
    Public Const PCP_Focuser_FocusTube_M95_InspecL_5p6_mag0p25_0p45_retro_DUMMY = "2408-012-000-50"

    Public Const PCP_CamaraAdaptor_CMount As String = "2408-009-106-00"
    Public Const PCP_CamaraAdaptor_FMount As String = "2408-009-142-00"
    Public Const PCP_CamaraAdaptor_SLR_M42 As String = "2408-009-119-00"
    Public Const PCP_CamaraAdaptor_M72 As String = "2408-009-134-00"
    Public Const PCP_CamaraAdaptor_M58 As String = "2408-009-132-00"
    Public Const PCP_CamaraAdaptor_M95 As String = "2408-009-155-00"
    Public Const PCP_CamaraAdaptor_M90 As String = "2408-009-166-00"
    Public Const PCP_LensAdaptor_M39 As String = "2408-009-118-00"
    Public Const PCP_LensAdaptor_M39_Specials As String = "2408-009-112-00"
    Public Const PCP_LensAdaptor_M32 As String = "2408-009-111-00"
    Public Const PCP_LensAdaptor_VGroove As String = "2408-009-147-00"
    Public Const PCP_LensAdaptor_M50 As String = "2408-009-157-00"

    Public Const PCP_ExtnTube_ModFocus_M72 As String = "2408-009-135-00"
    Public Const PCP_ExtnTube_ModFocus_M90 As String = "2408-009-167-00"
    Public Const PCP_ExtnTube_ModFocus_M95 As String = "2408-009-156-00"
    Public Const PCP_ExtnTube_ModFocus_25 As String = "2408-009-113-00"
    Public Const PCP_ExtnTube_ModFocus_60 As String = "2408-009-123-00"
    Public Const PCP_ExtnTube_ModFocus_87 As String = "2408-009-122-00"
    Public Const PCP_ExtnTube_SmartFocus_12 As String = "2408-021-108-00"
    Public Const PCP_ExtnTube_SmartFocus_24 As String = "2408-021-109-00"
    Public Const PCP_ExtnTube_SmartFocus_48 As String = "2408-021-110-00"
    Public Const PCP_ExtnTube_SmartFocus_120 As String = "2408-021-111-00"


    Public Const PCP_RetroRing As String = "2408-009-158-00"
    Public Const PCP_RetroRing_APO_ROD_HR As String = "2408-009-152-00"

    Public Const PCP_LensAdaptor_FocusAdapt As String = "2408-005-101-00"
    Public Const PCP_ExtnTube_FocusAdapt As String = "2408-005-106-00"
    Public Const PCP_CamaraAdaptor_CMount_FocusAdapt As String = "2408-005-105-00"
    Public Const PCP_CamaraAdaptorAdaptor As String = "2408-005-104-00"
    Public Const PCP_CounterRing_FocusAdapt As String = "2408-005-102-00"

    Public Const PCP_PrismModule As String = "0703-107-824-00"

    Public Const PCP_ExtnTube_Pentax_05 As String = "2408-017-113-00"
    Public Const PCP_ExtnTube_Pentax_1 As String = "2408-017-112-00" 'clash only
    Public Const PCP_ExtnTube_Pentax_5 As String = "2408-017-111-00"
    Public Const PCP_ExtnTube_Pentax_10 As String = "2408-017-110-00"
    Public Const PCP_ExtnTube_Pentax_20 As String = "2408-017-109-00"
    Public Const PCP_ExtnTube_Pentax_40 As String = "2408-017-108-00"

    ''' <summary>
    ''' Both constants hold the same text, so their values cannot tell the two apart.
    ''' </summary>
    Public Const PCP_CamaraAdaptorAdaptorCustFix As String = "user made"       ' Special PartsialList
    Public Const PCP_CamaraAdaptorAdaptorCustVar As String = "user made"       ' Special PartsialList

    ''' <summary>
    ''' Ignores its argument and always returns an empty string.
    ''' </summary>
    Private Function temp(szLensPartNos As String) As String
        Return ""
    End Function

End Module
