''' <summary>
''' Builds the parts-and-cost table for a selected optical system and works out its total price.
''' CostDataRead loads prices once from a text file beside the executable: lens prices go to Lenses,
''' and all other prices go into a collection keyed by part number, where GetCost finds them and
''' gives 0 for any part it cannot find. Each GetCost* function checks whether the system needs its
''' component, appends one tab-separated line to a shared description string and reports the part's
''' 3D model. The grid builders turn each line into a row through SplitCost, while
''' CostSystemStandard and CostSystemM72 only add up the costs, in the order that
''' Systems.IsStandardOrder selects. Filling the grid also rebuilds the list of 3D models that the
''' download functions return.
''' </summary>
Module RelCost
    ''' <summary>
    ''' Column indexes of the cost grid, numbered 0 to 4. They also index the row arrays passed to
    ''' SetValues, so the grid's columns must be created in this same order.
    ''' </summary>
    Public Enum CostCols
        enCC0_COMPONENT
        enCC1_PARTCODE
        enCC2_QUANTITY
        enCC3_COST
        enCC4_SOLIDMODEL
    End Enum

    ''' <summary>
    ''' Name of the price file, looked up in the application's own directory. Dir's result is
    ''' compared with this name to find out whether the file exists.
    ''' </summary>
    Private Const PRICES_FILE As String = "prices.txt"
    ''' <summary>
    ''' Part number to cost (Single), filled by AddCostForItem and read by GetCost. Keys of a VB
    ''' Collection match without regard to case.
    ''' </summary>
    Private mcolCost As New Collection()
    ''' <summary>
    ''' Set True only once the price file has been read through; this hides or shows the cost column
    ''' and changes the label on the total row.
    ''' </summary>
    Private mbHasCostData As Boolean
    ''' <summary>
    ''' Holds one character, the last character of the price file's header line when that line
    ''' mentions "Currency". It is prefixed to every cost text.
    ''' </summary>
    Private mszCurrSymb As String
    Private Const ITEMNAME_GAP As String = " "
    ''' <summary>
    ''' Together with mt3DModels, this is the list of 3D models that Models3DSingle.Model3DInfoAdd
    ''' builds while grid rows are added. Both are cleared at the start of each CostGridFill.
    ''' </summary>
    Private mcol3DModels As New Collection


    Public Const CAPT_CAMERA_ADAPTER As String = "Camera Adapter"
    ''' <summary>
    ''' The model entries that Model3DGetStandardAll and Model3DGetStandardSingle hand out. After a
    ''' fill they describe only the rows of the last grid built.
    ''' </summary>
    Private mt3DModels() As Models3DMultiple.Model3DInfo

    ''' <summary>
    ''' Fixed pixel width of each column. The cost column drops to 0 when no prices were loaded.
    ''' </summary>
    Private Function CostGridColWidth(ByRef nItem As Short) As Integer
        Select Case nItem
            Case CostCols.enCC0_COMPONENT
                CostGridColWidth = 120
            Case CostCols.enCC1_PARTCODE
                CostGridColWidth = 120
            Case CostCols.enCC2_QUANTITY
                CostGridColWidth = 30
            Case CostCols.enCC3_COST
                CostGridColWidth = 50
                If Not HasCosts() Then
                    CostGridColWidth = 0
                End If
            Case CostCols.enCC4_SOLIDMODEL
                CostGridColWidth = 70
        End Select
    End Function

    ''' <summary>
    ''' Sums the widths of all five columns and adds 1. For example 120+120+30+50+70+1 = 391 with
    ''' prices loaded, or 341 without them.
    ''' </summary>
    Function GridCostWidthTotal() As Integer
        Dim nItem As Short

        ' Passes each column index in turn to CostGridColWidth, from the first enum value to the
        ' last.
        For nItem = CostCols.enCC0_COMPONENT To CostCols.enCC4_SOLIDMODEL
            GridCostWidthTotal = GridCostWidthTotal + CostGridColWidth(nItem)
        Next
        GridCostWidthTotal = GridCostWidthTotal + 1
    End Function

    ''' <summary>
    ''' Header text by column index. The 3D model header names the model type that is currently
    ''' selected, in upper case.
    ''' </summary>
    Private Function CostGridHeader(ByRef nItem As Short) As String
        Select Case nItem
            Case CostCols.enCC0_COMPONENT
                CostGridHeader = "Component"
            Case CostCols.enCC1_PARTCODE
                CostGridHeader = "Part number"
            Case CostCols.enCC2_QUANTITY
                CostGridHeader = "#"
            Case CostCols.enCC3_COST
                CostGridHeader = "Cost"
            Case CostCols.enCC4_SOLIDMODEL
                CostGridHeader = "3DModel " & UCase(Models3DSingle.Model3DTypeNameCurr())
            Case Else
                CostGridHeader = ""
        End Select
    End Function

    ''' <summary>
    ''' Sets alignment, sorting and selection styles on a grid that must already have five columns
    ''' at the CostCols indexes, because the columns are looked up by index. It adds no columns and
    ''' sets no header text.
    ''' </summary>
    Public Sub CostGridSetup(ByRef grdCostsNet As DataGridView)
        Dim nItem As Short

        With grdCostsNet
            .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.AutoSize
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            With .Columns(CostCols.enCC0_COMPONENT)
                .SortMode = DataGridViewColumnSortMode.NotSortable
            End With
            With .Columns(CostCols.enCC1_PARTCODE)
                .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                .SortMode = DataGridViewColumnSortMode.NotSortable
            End With
            With .Columns(CostCols.enCC3_COST)
                .SortMode = DataGridViewColumnSortMode.NotSortable
            End With
            With .Columns(CostCols.enCC2_QUANTITY)
                .SortMode = DataGridViewColumnSortMode.NotSortable
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            End With
            With .Columns(CostCols.enCC4_SOLIDMODEL)
                .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                .DefaultCellStyle.SelectionBackColor = Color.Azure
                .SortMode = DataGridViewColumnSortMode.NotSortable
            End With
        End With
    End Sub

    ''' <summary>
    ''' Rebuilds the grid rows for system lSystem. A value of 0 or less means no system, so the rows
    ''' are cleared. The model list is reset first because every row added below writes its model
    ''' back into it.
    ''' </summary>
    Public Sub CostGridFill(ByRef grdCostsNet As DataGridView, ByRef lSystem As Integer)
        Dim bEnable3DModels As Boolean = True
        Dim nItem As Short
        Dim lensType As ValteLixConsts.CyneTiaLensType
        Dim fm As Short
        Dim szModel As String = ""

        mcol3DModels.Clear()
        ' Leaves a single empty slot for Model3DInfoAdd to grow from.
        ReDim mt3DModels(0)
        With grdCostsNet
            If lSystem > 0 Then
                lensType = Systems.GetSysDataLensFamily(lSystem)
                fm = Systems.GetSysDataFocusType(lSystem)
                ' Standard-order systems put the counter ring and the extension tubes before the
                ' focuser. The other order leaves out the counter ring and lists the tubes last.
                If Systems.IsStandardOrder(lensType, fm) Then
                    GridCostSystemStandard(lSystem, grdCostsNet)
                Else
                    GridCostSystemM72(lSystem, grdCostsNet)
                End If
                With .Columns
                    ' Widths are set again on each fill because the cost column's width depends on
                    ' whether prices were loaded.
                    For nItem = CostCols.enCC0_COMPONENT To CostCols.enCC4_SOLIDMODEL
                        .Item(nItem).Width = CostGridColWidth(nItem)
                        If nItem = CostCols.enCC3_COST Then
                            .Item(nItem).Visible = HasCosts()
                        End If
                    Next nItem
                End With

                ' Liq and Phase lens families turn off the 3D model download rows. Mini and every
                ' other family keep them on.
                Select Case lensType
                    Case ValteLixConsts.CyneTiaLensType.Liq, ValteLixConsts.CyneTiaLensType.Phase
                        bEnable3DModels = False
                    Case ValteLixConsts.CyneTiaLensType.Mini
                        bEnable3DModels = True
                    Case Else
                        bEnable3DModels = True
                End Select


                With .Columns(CostCols.enCC4_SOLIDMODEL)
                    .HeaderText = CostGridHeader(CostCols.enCC4_SOLIDMODEL)
                End With

                ' The last two rows are always the spacer row and the total row added by
                ' GridCostTotal, so RowCount is at least 2 here. Only these two rows are hidden
                ' when downloads are off.
                .Rows(.RowCount - 2).Visible = bEnable3DModels
                .Rows(.RowCount - 1).Visible = bEnable3DModels
            Else
                .Rows.Clear()
            End If

        End With

    End Sub

    Function HasCosts() As Boolean
        HasCosts = mbHasCostData
    End Function

    ''' <summary>
    ''' Reads the price file. Its first line is always consumed as a header. Each later record is
    ''' four comma-separated fields: row type, an unused name, item key and cost. Rows whose type is
    ''' exactly "lens" are priced through Lenses and all others through AddCostForItem. If the file
    ''' is missing, the flag is left unchanged. Any runtime error closes the file number and clears
    ''' the flag.
    ''' </summary>
    Public Sub CostDataRead()
        Dim nFNumber As Short
        Dim szPath As String = ""
        Dim szFile As String = ""
        Dim szDummy As String = ""
        Dim szRowType As String = ""
        Dim szRawName As String = ""
        Dim szItemName As String = ""
        Dim sCost As Single

        nFNumber = FreeFile()
        szPath = My.Application.Info.DirectoryPath
        ' Adds a backslash only when the directory path lacks one, so the file name is joined
        ' correctly in both cases.
        If Right(szPath, 1) <> "\" Then
            szPath = szPath & "\"
        End If
        szPath = szPath & PRICES_FILE

        On Error GoTo NoFile
        szFile = Dir(szPath)
        If szFile = PRICES_FILE Then
            FileOpen(nFNumber, szPath, OpenMode.Input)
            szDummy = LineInput(nFNumber)
            ' For example a header ending in "€" stores "€". A header without "Currency" leaves
            ' the symbol as it was.
            If InStr(szDummy, "Currency") > 0 Then
                StoreCurrSymb(Right(szDummy, 1))
            End If
            Do While Not EOF(nFNumber)
                Input(nFNumber, szRowType)
                Input(nFNumber, szRawName)
                Input(nFNumber, szItemName)
                ' Leading and trailing spaces are removed so the key matches the part numbers that
                ' GetCost is later asked for.
                szItemName = szItemName.Trim()
                Input(nFNumber, sCost)
                If szRowType = "lens" Then
                    Lenses.LensCostSave(szItemName, sCost)
                Else
                    AddCostForItem(szItemName, sCost)
                End If
            Loop
            FileClose(nFNumber)
            mbHasCostData = True
        End If
        Exit Sub

NoFile:
        FileClose(nFNumber)
        mbHasCostData = False
    End Sub

    ''' <summary>
    ''' Replaces the symbol that is prefixed to every cost string built after this call.
    ''' </summary>
    Public Sub StoreCurrSymb(ByRef szSymb As String)
        mszCurrSymb = szSymb
    End Sub

    Public Function GetCurrSymb() As String
        GetCurrSymb = mszCurrSymb
    End Function

    ''' <summary>
    ''' Total price as text: the currency symbol followed by the summed Single, or "---" when there
    ''' is no system. The description built on the way is thrown away.
    ''' </summary>
    Public Function GetSystemCost(ByRef lSystem As Integer) As String
        Dim fm As Short
        Dim lensType As ValteLixConsts.CyneTiaLensType
        Dim szRetVal As String = ""
        Dim szDesc As String = ""

        If lSystem > 0 Then
            lensType = Systems.GetSysDataLensFamily(lSystem)
            fm = Systems.GetSysDataFocusType(lSystem)
            If Systems.IsStandardOrder(lensType, fm) Then
                szRetVal = GetCurrSymb() & CostSystemStandard(lSystem, szDesc)
            Else
                szRetVal = GetCurrSymb() & CostSystemM72(lSystem, szDesc)
            End If
            GetSystemCost = szRetVal
        Else
            GetSystemCost = "---"
        End If
    End Function

    ''' <summary>
    ''' Returns the tab-separated description lines for every component, one line per part, each
    ''' ending in CR LF. The numeric total is not used, and "---" is returned when there is no
    ''' system.
    ''' </summary>
    Public Function GetSystemCostBreakDown(ByRef lSystem As Integer) As String
        Dim fm As Short
        Dim lensType As ValteLixConsts.CyneTiaLensType
        Dim szRetVal As String = ""
        Dim szDesc As String = ""

        If lSystem > 0 Then
            lensType = Systems.GetSysDataLensFamily(lSystem)
            fm = Systems.GetSysDataFocusType(lSystem)
            If Systems.IsStandardOrder(lensType, fm) Then
                szRetVal = CostSystemStandard(lSystem, szDesc)
            Else
                szRetVal = CostSystemM72(lSystem, szDesc)
            End If
            GetSystemCostBreakDown = szDesc
        Else
            GetSystemCostBreakDown = "---"
        End If
    End Function

    ''' <summary>
    ''' Adds one row for each required component in the standard order, then the extension tubes,
    ''' then the spacer and total rows. nRow is passed by reference so each helper writes the next
    ''' row and moves it on.
    ''' </summary>
    Private Sub GridCostSystemStandard(ByRef lSystem As Integer, ByRef grdCostsNet As DataGridView)
        Dim nRow As Short
        Dim szLensPartNos As String = ""
        Dim szDesc As String = ""
        Dim sz3DMOdel As String = ""

        szLensPartNos = Systems.GetSysDataLensPartNos(lSystem)
        With grdCostsNet
            .Rows.Clear()
            nRow = 0
            ' Each GetCost* call writes its line into szDesc only when the part is needed.
            ' SplitCost turns that line into a row and clears szDesc. A part that is not needed
            ' therefore leaves szDesc empty, and no row is added even though sz3DMOdel may still
            ' hold the previous part's model.
            GetCostPrismModule(lSystem, szDesc, sz3DMOdel)
            SplitCost(nRow, grdCostsNet, szDesc, sz3DMOdel)
            GetCostLens(lSystem, szDesc, sz3DMOdel)
            SplitCost(nRow, grdCostsNet, szDesc, sz3DMOdel)
            GetCostRetroRing(lSystem, szLensPartNos, szDesc, sz3DMOdel)
            SplitCost(nRow, grdCostsNet, szDesc, sz3DMOdel)
            GetCostLensAdapter(lSystem, szDesc, sz3DMOdel)
            SplitCost(nRow, grdCostsNet, szDesc, sz3DMOdel)
            GetCostCounterRing(lSystem, szDesc, sz3DMOdel)
            SplitCost(nRow, grdCostsNet, szDesc, sz3DMOdel)
            sz3DMOdel = ""
            ' Tubes are added straight to the grid, one row per tube type, because they can make
            ' several lines.
            GridGetCostExtTubes(lSystem, nRow, grdCostsNet)
            GetCostFocuser(lSystem, szDesc, sz3DMOdel)
            SplitCost(nRow, grdCostsNet, szDesc, sz3DMOdel)
            GetCostCameraAdapterAdapter(lSystem, szDesc, sz3DMOdel)
            SplitCost(nRow, grdCostsNet, szDesc, sz3DMOdel)
            GetCostCameraAdapter(lSystem, szDesc, sz3DMOdel)
            SplitCost(nRow, grdCostsNet, szDesc, sz3DMOdel)
            GridCostTotal(lSystem, nRow, grdCostsNet)
        End With
    End Sub

    ''' <summary>
    ''' Same as GridCostSystemStandard, except there is no counter ring and the tubes come after the
    ''' camera adapter.
    ''' </summary>
    Private Sub GridCostSystemM72(ByRef lSystem As Integer, ByRef grdCostsNet As DataGridView)
        Dim nRow As Short
        Dim szLensPartNos As String = ""
        Dim szDesc As String = ""
        Dim sz3DMOdel As String = ""

        szLensPartNos = Systems.GetSysDataLensPartNos(lSystem)
        With grdCostsNet
            .Rows.Clear()
            nRow = 0
            GetCostPrismModule(lSystem, szDesc, sz3DMOdel)
            SplitCost(nRow, grdCostsNet, szDesc, sz3DMOdel)
            GetCostLens(lSystem, szDesc, sz3DMOdel)
            SplitCost(nRow, grdCostsNet, szDesc, sz3DMOdel)
            GetCostRetroRing(lSystem, szLensPartNos, szDesc, sz3DMOdel)
            SplitCost(nRow, grdCostsNet, szDesc, sz3DMOdel)
            GetCostLensAdapter(lSystem, szDesc, sz3DMOdel)
            SplitCost(nRow, grdCostsNet, szDesc, sz3DMOdel)
            GetCostFocuser(lSystem, szDesc, sz3DMOdel)
            SplitCost(nRow, grdCostsNet, szDesc, sz3DMOdel)
            GetCostCameraAdapterAdapter(lSystem, szDesc, sz3DMOdel)
            SplitCost(nRow, grdCostsNet, szDesc, sz3DMOdel)
            GetCostCameraAdapter(lSystem, szDesc, sz3DMOdel)
            SplitCost(nRow, grdCostsNet, szDesc, sz3DMOdel)
            sz3DMOdel = ""
            GridGetCostExtTubes(lSystem, nRow, grdCostsNet)
            GridCostTotal(lSystem, nRow, grdCostsNet)
        End With
    End Sub

    ''' <summary>
    ''' Adds two rows: a blank spacer made 20% as tall as the total row, then the total row itself.
    ''' For example a 22-pixel total row gives the spacer CInt(4.4) = 4 pixels. On return nRow is 2
    ''' higher.
    ''' </summary>
    Private Sub GridCostTotal(ByRef lSystem As Integer, ByRef nRow As Short, ByRef grdCostsNet As DataGridView)
        Dim cost(5) As String

        grdCostsNet.Rows.Add()
        ' The array is still empty here, so this row is blank.
        grdCostsNet.Rows.Item(nRow).SetValues(cost)
        nRow = nRow + 1
        If HasCosts() Then
            cost(CostCols.enCC0_COMPONENT) = "All files / Total"
        Else
            cost(CostCols.enCC0_COMPONENT) = "All files"
        End If
        cost(CostCols.enCC1_PARTCODE) = ""
        cost(CostCols.enCC2_QUANTITY) = ""
        ' The total is worked out again from the price data, not summed from the grid's cells.
        cost(CostCols.enCC3_COST) = GetSystemCost(lSystem)
        cost(CostCols.enCC4_SOLIDMODEL) = "All Files"
        grdCostsNet.Rows.Add()
        With grdCostsNet.Rows.Item(nRow)
            .SetValues(cost)
            grdCostsNet.Rows(nRow - 1).Height = CInt(0.2 * .Height)
            With .Cells(CostCols.enCC4_SOLIDMODEL)
                .ToolTipText = "Download all available 3DModel files for this solution"
            End With
        End With

        nRow = nRow + 1
    End Sub

    ''' <summary>
    ''' Adds one grid row for each tube type that Systems.SysCaptionExtTubesSorted returns. The
    ''' array is filled from index 1 up to nTubes.
    ''' </summary>
    Private Sub GridGetCostExtTubes(ByRef lSystem As Integer, ByRef nRow As Short, ByRef grdCostsNet As DataGridView)
        Dim nTubes As Short
        Dim sTubes As Single
        Dim nTubeCount As Short
        Dim linoLensFamily As Short
        Dim fm As Short
        Dim camAdaptType As Short
        Dim extTubes(1) As PrintData.ExtTubeDesc
        Dim szModel As String
        Dim szPartNos As String = ""
        Dim cost(4) As String
        Dim szUiPartNos As String = ""

        linoLensFamily = Systems.GetSysDataLensFamily(lSystem)
        fm = Systems.GetSysDataFocusType(lSystem)
        camAdaptType = Systems.GetSysDataCameraAdaptType(lSystem)
        Systems.SysCaptionExtTubesSorted(lSystem, nTubes, extTubes)
        For nTubeCount = 1 To nTubes
            szPartNos = extTubes(nTubeCount).szPartNos
            szUiPartNos = Customisation.CustomPartNos_UIOnly(szPartNos)
            szModel = Trim(PartsList.PartListModel3D(szPartNos))
            ' sTubes keeps a running total, so each row shows the cost of all tube types so far.
            ' For example tubes at 10 ×2 and then 15 ×1 show 20 and then 35.
            sTubes = sTubes + GetCost(szPartNos) * extTubes(nTubeCount).nUnits
            cost(CostCols.enCC0_COMPONENT) = "Extension Tube"
            cost(CostCols.enCC1_PARTCODE) = szUiPartNos
            cost(CostCols.enCC2_QUANTITY) = CStr(extTubes(nTubeCount).nUnits) & "x"
            cost(CostCols.enCC3_COST) = GetCurrSymb() & CStr(sTubes)
            If szModel = "" Then
                cost(CostCols.enCC4_SOLIDMODEL) = ""
            Else
                cost(CostCols.enCC4_SOLIDMODEL) = "Download"
            End If

            With grdCostsNet
                .Rows.Add()
                With .Rows(nRow)
                    .SetValues(cost)

                    With .Cells(CostCols.enCC4_SOLIDMODEL)
                        ' A cell with no model keeps an empty Tag. A cell with a model stores the
                        ' model file name in its Tag, which the download code later passes to
                        ' Model3DGetStandardSingle.
                        If szModel = "" Then
                            .Tag = ""
                            .ToolTipText = "no model file yet"
                        Else
                            .Tag = szModel
                            .ToolTipText = szModel
                        End If

                    End With
                End With

                ' Records the user-facing part number, the label "Extension Tube" and the model,
                ' as SplitCost does for the other parts.
                Model3DInfoToDict(cost(CostCols.enCC1_PARTCODE), cost(CostCols.enCC0_COMPONENT), szModel)
            End With ' grdCostsNet
            nRow = nRow + 1

        Next nTubeCount
    End Sub

    ''' <summary>
    ''' Turns one description line into a grid row. The line's fields, separated by tabs, are part
    ''' number, component, quantity and cost, and they are placed into the columns by enum index.
    ''' The line must hold at least four fields, which every GetCost* line has. A blank description
    ''' adds nothing.
    ''' </summary>
    Private Sub SplitCost(ByRef nRow As Short, ByRef grdCostsNet As DataGridView, ByRef szDesc As String, ByVal sz3DModel As String)
        Dim szArr() As String
        Dim objRow(CInt(CostCols.enCC4_SOLIDMODEL)) As String

        If Trim(szDesc) <> "" Then
            szArr = Split(szDesc, vbTab)
            ' sz3DModel is passed ByVal, so trimming it here changes only the local copy.
            sz3DModel = Trim(sz3DModel)
            objRow(CostCols.enCC1_PARTCODE) = szArr(0)
            objRow(CostCols.enCC0_COMPONENT) = szArr(1)
            objRow(CostCols.enCC2_QUANTITY) = szArr(2)
            ' The cost is the last field and still carries the line's trailing CR LF.
            ' SplitCostCleanup removes it.
            objRow(CostCols.enCC3_COST) = SplitCostCleanup(szArr(3))
            If sz3DModel = "" Then
                objRow(CostCols.enCC4_SOLIDMODEL) = ""
            Else
                objRow(CostCols.enCC4_SOLIDMODEL) = "Download"
            End If

            With grdCostsNet
                .Rows.Add()
                With .Rows(nRow)
                    .SetValues(objRow)
                    With .Cells(CostCols.enCC4_SOLIDMODEL)
                        If sz3DModel = "" Then
                            .Tag = ""
                            .ToolTipText = "no model file yet"
                        Else
                            .Tag = sz3DModel
                            .ToolTipText = sz3DModel
                        End If
                    End With
                End With

                Model3DInfoToDict(objRow(CostCols.enCC1_PARTCODE), objRow(CostCols.enCC0_COMPONENT), sz3DModel)
            End With

            nRow = nRow + 1
        End If

        ' szDesc is passed by reference, so the caller's buffer is emptied for the next GetCost*
        ' call even when no row was added.
        szDesc = ""
    End Sub

    ''' <summary>
    ''' Lists a grid row's model once in mt3DModels for the download dialog. szFile is the name kept
    ''' in the row's Tag, so Model3DGetStandardSingle finds it from the clicked cell.
    ''' </summary>
    Private Sub Model3DInfoToDict(ByVal szPartNos As String, ByVal szDesc As String, ByVal sz3DModel As String)
        Models3DSingle.Model3DInfoAdd(mt3DModels, mcol3DModels, szPartNos, szDesc, sz3DModel, Model3DRemotePathOfPart(Trim(sz3DModel)))
    End Sub

    ''' <summary>
    ''' The server folder of a parts-list model follows the part's type, as in the parts catalogue
    ''' (PartsList.Parts3DModelFile). Lens models, which the parts list does not hold, give "", so
    ''' the dialog's standard folder is used.
    ''' </summary>
    Private Function Model3DRemotePathOfPart(ByVal sz3DModel As String) As String
        Dim nPart As Short
        Dim szModel As String = ""
        Dim szRemotePath As String = ""

        ' Scans the parts list from 0 to PartsListNos inclusive. The first part whose STEP or
        ' alternate model name matches after trimming gives the path, always asked for as the STEP
        ' column.
        For nPart = 0 To PartsList.PartsListNos()
            With PartsList.PartListGet(nPart)
                If sz3DModel = Trim(.sz3DModelStep) Or sz3DModel = Trim(.sz3DModelPara) Then
                    PartsList.Parts3DModelFile(nPart, PartsList.PartListCols.enPLC_3DStep, .nPartListTypeU, szModel, szRemotePath)
                    Return szRemotePath
                End If
            End With
        Next nPart
        Return ""
    End Function

    ''' <summary>
    ''' Returns the model entries gathered during the last CostGridFill, which the "All Files" cell
    ''' can use.
    ''' </summary>
    Public Function Model3DGetStandardAll() As Models3DMultiple.Model3DInfo()
        Model3DGetStandardAll = mt3DModels
    End Function

    ''' <summary>
    ''' Finds the entry for one file name, normally the Tag of the clicked model cell.
    ''' </summary>
    Public Function Model3DGetStandardSingle(ByVal szFile As String) As Models3DMultiple.Model3DInfo()

        Model3DGetStandardSingle = Models3DSingle.Model3DGetSingle(mt3DModels, szFile)

    End Function

    ''' <summary>
    ''' Strips trailing characters with codes below 15, such as CR (13) and LF (10), which Trim
    ''' leaves in place. For example "$12.5" followed by CR LF becomes "$12.5", and an empty string
    ''' is returned unchanged.
    ''' </summary>
    Private Function SplitCostCleanup(ByRef szIn As String) As String
        Dim nChar As Short
        Dim nLen As Short
        Dim szTemp As String

        szTemp = Trim(szIn)
        nLen = Len(szTemp)

        Do While nLen > 0
            nChar = Asc(Right(szTemp, 1))
            If nChar < 15 Then
                szTemp = Left(szTemp, nLen - 1)
            Else
                Exit Do
            End If
            nLen = Len(szTemp)
        Loop
        SplitCostCleanup = szTemp
    End Function

    ''' <summary>
    ''' Adds up the cost of every component of a standard-order system and appends each part's line
    ''' to szDesc without clearing it. The GetCost* functions return text, which is converted to a
    ''' number as it is added. Parts that are not needed add 0.
    ''' </summary>
    Private Function CostSystemStandard(ByRef lSystem As Integer, ByRef szDesc As String) As Single
        Dim szLensPartNos As String = ""
        Dim sz3DMOdel As String = ""

        szLensPartNos = Systems.GetSysDataLensPartNos(lSystem)
        CostSystemStandard = GetCostLens(lSystem, szDesc)
        CostSystemStandard = CostSystemStandard + GetCostPrismModule(lSystem, szDesc)
        CostSystemStandard = CostSystemStandard + GetCostRetroRing(lSystem, szLensPartNos, szDesc)
        CostSystemStandard = CostSystemStandard + GetCostLensAdapter(lSystem, szDesc)
        CostSystemStandard = CostSystemStandard + GetCostCounterRing(lSystem, szDesc)
        CostSystemStandard = CostSystemStandard + GetCostExtTubes(lSystem, szDesc)
        CostSystemStandard = CostSystemStandard + GetCostFocuser(lSystem, szDesc)
        CostSystemStandard = CostSystemStandard + GetCostCameraAdapterAdapter(lSystem, szDesc)
        CostSystemStandard = CostSystemStandard + GetCostCameraAdapter(lSystem, szDesc)
    End Function

    ''' <summary>
    ''' Same sum for the other order, with no counter ring. The lines come out in a different order
    ''' from CostSystemStandard, but the total is the same for the same parts.
    ''' </summary>
    Private Function CostSystemM72(ByRef lSystem As Integer, ByRef szDesc As String) As Single
        Dim szLensPartNos As String = ""
        Dim sz3DMOdel As String = ""

        szLensPartNos = Systems.GetSysDataLensPartNos(lSystem)
        CostSystemM72 = GetCostLens(lSystem, szDesc)
        CostSystemM72 = CostSystemM72 + GetCostPrismModule(lSystem, szDesc)
        CostSystemM72 = CostSystemM72 + GetCostRetroRing(lSystem, szLensPartNos, szDesc)
        CostSystemM72 = CostSystemM72 + GetCostLensAdapter(lSystem, szDesc)
        CostSystemM72 = CostSystemM72 + GetCostFocuser(lSystem, szDesc)
        CostSystemM72 = CostSystemM72 + GetCostCameraAdapterAdapter(lSystem, szDesc)
        CostSystemM72 = CostSystemM72 + GetCostCameraAdapter(lSystem, szDesc)
        CostSystemM72 = CostSystemM72 + GetCostExtTubes(lSystem, szDesc)
    End Function

    ''' <summary>
    ''' Lens price, description line and model all come from Systems.GetSysDataLensCost, which draws
    ''' on the lens prices that CostDataRead stored through Lenses.
    ''' </summary>
    Public Function GetCostLens(ByRef lSystem As Integer, ByRef szDesc As String, Optional ByRef sz3DMOdel As String = "") As Single
        GetCostLens = Systems.GetSysDataLensCost(lSystem, szDesc, sz3DMOdel)
    End Function

    ''' <summary>
    ''' Adds a camera adapter line only when Requirements says the system uses one. In every other
    ''' case it returns "0" and leaves szDesc and sz3DMOdel unchanged. The same pattern is followed
    ''' by the other GetCost* functions below.
    ''' </summary>
    Public Function GetCostCameraAdapter(ByRef lSystem As Integer, ByRef szDesc As String, Optional ByRef sz3DMOdel As String = "") As String
        Dim nLens As Short
        Dim nFocusAxis As Short
        Dim camAdaptType As Short
        Dim sCost As Single
        Dim szPartNos As String
        Dim szUiPartNos As String = ""

        nLens = Systems.GetSysDataLensFamily(lSystem)
        nFocusAxis = Systems.GetSysDataFocusType(lSystem)
        camAdaptType = Systems.GetSysDataCameraAdaptType(lSystem)
        If Requirements.ReqsUseLINOCameraAdapt(nLens, nFocusAxis, camAdaptType) Then
            szPartNos = ValteLixConsts.GetCameraAdapterPartNos(nLens, camAdaptType, nFocusAxis)
            szUiPartNos = Customisation.CustomPartNos_UIOnly(szPartNos)
            sCost = GetCost(szPartNos)
            szDesc = szDesc & szUiPartNos & vbTab & "Camera Adapter" & vbTab & "1x" & vbTab & GetCurrSymb() & CStr(sCost) & vbCrLf
            sz3DMOdel = PartsList.PartListModel3D(szPartNos)
            GetCostCameraAdapter = CStr(sCost)
        Else
            GetCostCameraAdapter = CStr(0)
        End If
    End Function

    Public Function GetCostCameraAdapterAdapter(ByRef lSystem As Integer, ByRef szDesc As String, Optional ByRef sz3DMOdel As String = "") As String
        Dim hasCustomCameraAdaptorAdaptor As Boolean
        Dim nLens As Short
        Dim fm As Short
        Dim camAdaptType As Short
        Dim sCost As Single
        Dim sLenToMax As Single
        Dim szName As String = ""
        Dim szLen As String = ""
        Dim szTotalCost As String = "---"
        Dim szPartNos As String
        Dim szUiPartNos As String = ""

        nLens = Systems.GetSysDataLensFamily(lSystem)
        fm = Systems.GetSysDataFocusType(lSystem)
        camAdaptType = Systems.GetSysDataCameraAdaptType(lSystem)
        hasCustomCameraAdaptorAdaptor = Systems.GetSysDataHasCustomCameraAdaptorAdaptor(lSystem)
        ' A custom adapter adapter is shown with "user" and its length in the part column, and
        ' "---" as its cost. It still returns the looked-up cost, which is 0 when its part number
        ' is not priced. The standard kind shows its priced part number and cost.
        If Requirements.ReqsUseLINOCameraAdaptAdapter(nLens, hasCustomCameraAdaptorAdaptor, camAdaptType, fm) Then
            If hasCustomCameraAdaptorAdaptor = False Then
                szName = "Camera Adapter Adapter"
            Else
                szName = "Custom Adapter "
                sLenToMax = Systems.GetSysDataCustomCameraAdaptorAdaptorLen(lSystem)
                ' For example a length of 12 gives " 12.0mm", and 12.345 gives " 12.35mm".
                szLen = Format(sLenToMax, " 0.0#mm")
            End If

            szPartNos = ValteLixConsts.GetCameraAdapterAdapterPartNos(nLens, hasCustomCameraAdaptorAdaptor, camAdaptType, fm)
            szUiPartNos = Customisation.CustomPartNos_UIOnly(szPartNos)
            Dim partNosCol As String = szUiPartNos

            sCost = GetCost(szPartNos)
            If hasCustomCameraAdaptorAdaptor = False Then
                szTotalCost = GetCurrSymb() & CStr(sCost)
            Else
                partNosCol = "user"
            End If
            szDesc = szDesc & partNosCol & szLen & vbTab & szName & vbTab & "1x" & vbTab & szTotalCost & vbCrLf
            sz3DMOdel = PartsList.PartListModel3D(szPartNos)
            GetCostCameraAdapterAdapter = CStr(sCost)
        Else
            GetCostCameraAdapterAdapter = CStr(0)
        End If
    End Function

    Public Function GetCostCounterRing(ByRef lSystem As Integer, ByRef szDesc As String, Optional ByRef sz3DMOdel As String = "") As String
        Dim nLens As Short
        Dim nFocusAxis As Short
        Dim sCost As Single
        Dim szPartNos As String
        Dim szUiPartNos As String = ""

        nLens = Systems.GetSysDataLensFamily(lSystem)
        nFocusAxis = Systems.GetSysDataFocusType(lSystem)
        ' Counter rings are required by lens family and focus type alone.
        If Requirements.ReqsUseLINOCounterRing(nLens, nFocusAxis) Then
            szPartNos = ValteLixConsts.GetCounterRingPartNos(nLens, nFocusAxis)
            szUiPartNos = Customisation.CustomPartNos_UIOnly(szPartNos)
            sCost = GetCost(szPartNos)
            szDesc = szDesc & szUiPartNos & vbTab & "Counter Ring" & vbTab & "1x" & vbTab & GetCurrSymb() & CStr(sCost) & vbCrLf
            sz3DMOdel = PartsList.PartListModel3D(szPartNos)
            GetCostCounterRing = CStr(sCost)
        Else
            GetCostCounterRing = CStr(0)
        End If
    End Function

    ''' <summary>
    ''' Appends one line for each tube type. Each line carries the running total, as in
    ''' GridGetCostExtTubes, and the return value is the sum of cost times units for all tubes. No
    ''' model is reported.
    ''' </summary>
    Public Function GetCostExtTubes(ByRef lSystem As Integer, ByRef szDesc As String) As String
        Dim nTubes As Short
        Dim sTubes As Single
        Dim nTubeCount As Short
        Dim nLens As Short
        Dim nFocusAxis As Short
        Dim camAdaptType As Short
        Dim extTubes(1) As PrintData.ExtTubeDesc
        Dim szPartNos As String
        Dim szUiPartNos As String = ""

        nLens = Systems.GetSysDataLensFamily(lSystem)
        nFocusAxis = Systems.GetSysDataFocusType(lSystem)
        camAdaptType = Systems.GetSysDataCameraAdaptType(lSystem)
        Systems.SysCaptionExtTubesSorted(lSystem, nTubes, extTubes)
        For nTubeCount = 1 To nTubes

            szPartNos = extTubes(nTubeCount).szPartNos
            szUiPartNos = Customisation.CustomPartNos_UIOnly(szPartNos)

            sTubes = sTubes + GetCost(szPartNos) * extTubes(nTubeCount).nUnits
            szDesc = szDesc & szUiPartNos & vbTab & "Extension Tube" & vbTab & CStr(extTubes(nTubeCount).nUnits) & "x" & vbTab & GetCurrSymb() & CStr(sTubes) & vbCrLf

        Next nTubeCount
        GetCostExtTubes = CStr(sTubes)
    End Function

    Public Function GetCostFocuser(ByRef lSystem As Integer, ByRef szDesc As String, Optional ByRef sz3DMOdel As String = "") As String
        Dim nLens As Short
        Dim nFocusAxis As Short
        Dim sCost As Single
        Dim szFocusType As String = ""
        Dim szPartNos As String = ""
        Dim szUiPartNos As String = ""

        nLens = Systems.GetSysDataLensFamily(lSystem)
        nFocusAxis = Systems.GetSysDataFocusType(lSystem)
        ' The focuser's part number comes from Systems.SysCaptionFocuserPartNos, which fills
        ' szFocusType and szPartNos.
        If Requirements.ReqsUseLINOFocuser(nLens, nFocusAxis) Then
            Systems.SysCaptionFocuserPartNos(lSystem, nLens, nFocusAxis, szFocusType, szPartNos)
            szUiPartNos = Customisation.CustomPartNos_UIOnly(szPartNos)
            sCost = GetCost(szPartNos)
            szDesc = szDesc & szUiPartNos & vbTab & "Focuser" & vbTab & "1x" & vbTab & GetCurrSymb() & CStr(sCost) & vbCrLf
            sz3DMOdel = PartsList.PartListModel3D(szPartNos)
            GetCostFocuser = CStr(sCost)
        Else
            GetCostFocuser = CStr(0)
        End If
    End Function

    Public Function GetCostLensAdapter(ByRef lSystem As Integer, ByRef szDesc As String, Optional ByRef sz3DMOdel As String = "") As String
        Dim nLens As Short
        Dim nFocusAxis As Short
        Dim bReversed As Boolean
        Dim sCost As Single
        Dim nCaptionCaptionLensType As String = ""
        Dim nCaptionLensFocil As String = ""
        Dim szPartNos As String = ""

        bReversed = False
        Dim szUiPartNos As String = ""
        ' Two caption values read from the system data by index go to the requirement check,
        ' together with the family, the focus type and whether the system is reversed.
        nCaptionCaptionLensType = Systems.GetDataActual(lSystem, 2)
        nCaptionLensFocil = Systems.GetDataActual(lSystem, 28)
        nLens = Systems.GetSysDataLensFamily(lSystem)
        nFocusAxis = Systems.GetSysDataFocusType(lSystem)
        bReversed = Systems.IsSystemReversed(lSystem)
        If Requirements.ReqsUseLINOLensAdapt(nLens, nFocusAxis, nCaptionCaptionLensType, nCaptionLensFocil, bReversed) Then

            szPartNos = Systems.SysCaptionLensAdapterPartNos(lSystem)
            szUiPartNos = Customisation.CustomPartNos_UIOnly(szPartNos)
            sCost = GetCost(szPartNos)
            szDesc = szDesc & szUiPartNos & vbTab & "Lens Adapter" & vbTab & "1x" & vbTab & GetCurrSymb() & CStr(sCost) & vbCrLf
            sz3DMOdel = PartsList.PartListModel3D(szPartNos)
            GetCostLensAdapter = CStr(sCost)
        Else
            GetCostLensAdapter = CStr(0)
        End If
    End Function

    Public Function GetCostPrismModule(ByRef lSystem As Integer, ByRef szDesc As String, Optional ByRef sz3DMOdel As String = "") As String
        Dim szPartNos As String
        Dim sCost As Single
        Dim szUiPartNos As String = ""

        ' The prism module is priced only when the system has one.
        If Systems.GetSysHasPrismModule(lSystem) Then

            szPartNos = ValteLixConsts.GetPrismModulePartNos(True)
            szUiPartNos = Customisation.CustomPartNos_UIOnly(szPartNos)
            sCost = GetCost(szPartNos)
            szDesc = szDesc & szUiPartNos & vbTab & "Prism Module" & vbTab & "1x" & vbTab & GetCurrSymb() & CStr(sCost) & vbCrLf
            sz3DMOdel = PartsList.PartListModel3D(szPartNos)
            GetCostPrismModule = CStr(sCost)
        Else
            GetCostPrismModule = CStr(0)
        End If
    End Function

    Public Function GetCostRetroRing(ByRef lSystem As Integer, ByRef szLensPartNos As String, ByRef szDesc As String, Optional ByRef sz3DMOdel As String = "") As String
        Dim szPartNos As String
        Dim sCost As Single
        Dim szUiPartNos As String = ""

        ' A retro ring is priced only for a reversed system whose lens has one. Its part number is
        ' derived from the lens part numbers.
        If Systems.IsSystemReversed(lSystem) Then
            If ValteLixConsts.LensHasRetroRing(szLensPartNos) Then

                szPartNos = ValteLixConsts.GetRetroRingPartNos(szLensPartNos)
                szUiPartNos = Customisation.CustomPartNos_UIOnly(szPartNos)
                sCost = GetCost(szPartNos)
                szDesc = szDesc & szUiPartNos & vbTab & "RetroRing" & vbTab & "1x" & vbTab & GetCurrSymb() & CStr(sCost) & vbCrLf
                sz3DMOdel = PartsList.PartListModel3D(szPartNos)
                GetCostRetroRing = CStr(sCost)
            Else
                GetCostRetroRing = CStr(0)
            End If
        Else
            GetCostRetroRing = CStr(0)
        End If
    End Function

    ''' <summary>
    ''' Looks up a loaded price. A part number that is missing, or prices that were never loaded,
    ''' give 0, so such parts add nothing to totals.
    ''' </summary>
    Public Function GetCost(ByRef szKeyPartNos As String) As Single

        If mcolCost.Contains(szKeyPartNos) Then
            GetCost = CSng(mcolCost.Item(szKeyPartNos))
        Else
            GetCost = 0
        End If
    End Function

    ''' <summary>
    ''' Stores the first price for each key. A duplicate key, or an error raised while adding, falls
    ''' through to the message box, which shows the key and the cost that was rejected. The price
    ''' stored first is kept.
    ''' </summary>
    Private Sub AddCostForItem(ByRef szKeyPartNos As String, ByRef sCost As Single)

        If Not mcolCost.Contains(szKeyPartNos) Then
            On Error GoTo NotUniq
            mcolCost.Add(sCost, szKeyPartNos)
            Exit Sub
NotUniq:
        End If

        MsgBox(szKeyPartNos & vbTab & CStr(sCost))

    End Sub

End Module
