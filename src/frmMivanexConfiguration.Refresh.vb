' Refreshes the configuration form from the state held by SystemMivanexConfiguration and related
' modules, and builds the rows of the parts results grid. The grid routines append one row per
' part or total and fill its ten cells from a string array. Cell 9 gets a model tooltip and cell 3
' may get a picture, while running cost and weight totals pass through ByRef arguments.
' UpdateAfterChgMajor is the full refresh: it rebuilds list contents before setting their
' selections, refreshes the standard lighting parts before writing their labels, updates
' visibility and the tabs, and finishes with UpdateResults. The other routines map configuration
' values straight onto list indices, check states, label text and layout spans.
Option Strict Off
Option Explicit On
Imports System.Collections.Generic


Partial Public Class frmMivanexConfiguration
	Inherits System.Windows.Forms.Form
	
	'===========================================
	'The remainder of the form's code.
	'===========================================
	Private Function UpdateResGridSysMisc(ByVal grdPartsList As System.Windows.Forms.DataGridView, ByVal nRow As Integer, ByVal lColour As System.Drawing.Color, ByRef sCostCuml As Single, ByRef sWeightCuml As Single) As Integer
		Dim tListParts As List(Of String)
		
		tListParts = SystemMivanexConfiguration.SysMiscPartsAllGet
		
		' An empty parts list adds no rows. Otherwise every part is listed under the caption
		' "Miscellaneous" with quantity 1, and the running totals reach the caller through the
		' ByRef arguments.
		If tListParts.Count = 0 Then
		Else
			UpdateResGridListNonOpticals(grdPartsList, tListParts, "Miscellaneous", nRow, lColour, 1, sCostCuml, sWeightCuml)
		End If
		
	End Function
	
	Private Function UpdateResGridCostTotal(ByVal grdPartsList As System.Windows.Forms.DataGridView, ByVal nRow As Integer, ByVal lColour As System.Drawing.Color, ByRef sCostCuml As Single, ByRef sWeightCuml As Single) As Integer
		' Ten slots, indices 0 to 9, one per grid column, handed to SetValues in column order;
		' slots left unset stay Nothing and give empty cells.
		Dim szInst(9) As String
		Dim sz3DModel As String
		Dim bHasCosts As Boolean
		
		sz3DModel = ""
		szInst(0) = ""
		bHasCosts = RelCostMivanex.HasCostsMivanex
		' Column 0 reads "Totals" when costs are known, otherwise "Total weight"; the cost cell in
		' column 6 is filled either way.
		If bHasCosts Then
			szInst(0) = "Totals"
		Else
			szInst(0) = "Total weight"
		End If
		
		' The Single is appended with VB's default string conversion, so no fixed number of
		' decimal places is applied.
		szInst(6) = RelCostMivanex.GetCurrSymbMivanex & sCostCuml
		' Column 7 holds two lines: the weight rounded to whole grams, then the same weight in
		' pounds and ounces from cnvGramsToLbOz.
		szInst(7) = Format(sWeightCuml, "#g") & vbCrLf & cnvGramsToLbOz(sWeightCuml)
		
		' The "All Files" text in column 9 and the model value are set only when mcol3DModels
		' holds entries; otherwise the link cell stays empty.
		If mcol3DModels.Count > 0 Then
			szInst(9) = "All Files"
			sz3DModel = "All Files"
		End If
		
		' The total row is bold with white text; its returned 1-based row number is used by the
		' graphic call and returned as this function's result.
		nRow = UpdateResGridItemTotal(grdPartsList, nRow, lColour, Color.White, szInst, sz3DModel)
		UpdateResGridItemGraphic(grdPartsList, nRow, "")
		
		UpdateResGridCostTotal = nRow
		
	End Function
	''' <summary>
	''' Converts a gram weight to a pound and ounce string. Grams become ounces, whole pounds are
	''' taken with Math.Floor, and the ounces left after removing those pounds are kept. Ounces are
	''' printed with no decimals through the "0oz" pattern, in which o and z are copied literally.
	''' </summary>
	Private Function cnvGramsToLbOz(ByVal sWeightGr As Single) As String
		Dim sWeightOz As Single
		Dim sWeightLb As Single
		
		sWeightOz = sWeightGr * GRAM_TO_OZ
		sWeightLb = Math.Floor(sWeightOz * OZ_TO_LB)
		sWeightOz = sWeightOz - (sWeightLb * LB_TO_OZ)
		
		' Below one pound the floored pound count is 0, so only ounces are shown, e.g. "5oz";
		' otherwise both parts are joined with no space, as in "2lb3oz".
		If sWeightLb > 0 Then
			cnvGramsToLbOz = Format(sWeightLb, "0") & "lb" & Format(sWeightOz, "0oz")
		Else
			cnvGramsToLbOz = Format(sWeightOz, "0oz")
		End If
		
	End Function
	
	''' <summary>
	''' Appends one grid row per part number in tListParts, in list order. Each row shows the
	''' description in column 2 and the customised display number in column 4, while the raw part
	''' number is still used for the cost, weight and graphic lookups. The running cost and weight
	''' totals are passed ByRef to UpdateResGridFindCostWeightLengthLink, so whatever it adds
	''' reaches the caller.
	''' </summary>
	Private Function UpdateResGridListNonOpticals(ByVal grdPartsList As System.Windows.Forms.DataGridView, ByVal tListParts As List(Of String), ByVal szCaption As String, ByVal nRow As Integer, ByVal lColour As Color, ByVal nQuantity As Integer, ByRef sCostCuml As Single, ByRef sWeightCuml As Single) As Integer
		'UPGRADE_NOTE: i was upgraded to i_Renamed. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="A9E4979A-37FA-4718-9994-97DD76ED70A7"'
		Dim i_Renamed As Integer
		Dim nLast As Integer
		Dim sz3DModel, sPartNo, szPartNoPrint As String
		Dim szInst(9) As String
		
		' An empty list gives nLast = -1, so the loop body never runs.
		nLast = tListParts.Count - 1
		sz3DModel = ""
		sPartNo = ""
		szInst(0) = szCaption
		
		For i_Renamed = 0 To nLast
			sPartNo = tListParts.Item(i_Renamed)
			' The printed number is for display only; sPartNo stays the key for the lookups below.
			szPartNoPrint = Customisation.CustomPartNos_UIOnly((sPartNo))
			
			szInst(2) = SystemMivanexConfiguration.Mivanex_PartDesc((sPartNo))
			szInst(4) = (szPartNoPrint)
			
			' szInst is reused across iterations; this loop rewrites only slots 0, 2 and 4 itself,
			' and the other slots are left to this call.
			UpdateResGridFindCostWeightLengthLink((sPartNo), szInst, sz3DModel, nQuantity, sCostCuml, sWeightCuml)
			
			nRow = UpdateResGridItem(grdPartsList, nRow, lColour, szInst, sz3DModel)
			UpdateResGridItemGraphic(grdPartsList, nRow, sPartNo)
			
			' Column 0 carries the caption on the first row only: with three parts and caption
			' "Miscellaneous", row one shows it and rows two and three leave that cell blank.
			szInst(0) = ""
		Next i_Renamed
		
	End Function
	''' <summary>
	''' Appends a row coloured lColour, fills it from szTextForCell in column order, and returns the
	''' new RowCount as a 1-based number. The row itself is at index nRow - 1, which is how
	''' UpdateResGridItemGraphic addresses it. The incoming nRow is ByVal and is overwritten, so it
	''' only serves as a local.
	''' </summary>
	Private Function UpdateResGridItem(ByVal grdPartsList As System.Windows.Forms.DataGridView, ByVal nRow As Integer, ByVal lColour As Color, ByVal szTextForCell() As String, ByVal sz3DModel As String) As Integer
		
		With grdPartsList
			
			.Rows.Add()
			nRow = .RowCount
			
			With .Rows.Item(nRow - 1)
				.DefaultCellStyle.BackColor = lColour
				.SetValues((szTextForCell))
				
				With .Cells(9)
					
					' In VB an empty string compares equal to vbNullString, so both "" and Nothing
					' take this branch and leave the Tag empty.
					If sz3DModel = vbNullString Then
						.Tag = ("")
						.ToolTipText = "no model file yet"
					Else
						' The model name is kept in the cell's Tag and also shown as its tooltip.
						.Tag = (sz3DModel)
						.ToolTipText = (sz3DModel)
						
					End If
					
				End With
				
			End With
			
		End With
		
		UpdateResGridItem = nRow
		
	End Function
	
	''' <summary>
	''' Puts a part picture into cell 3 of the row numbered nRow (1-based), unless the drawing mode
	''' is NO_PICS. A part with no graphic leaves the cell untouched.
	''' </summary>
	Private Sub UpdateResGridItemGraphic(ByVal grdPartsList As System.Windows.Forms.DataGridView, ByVal nRow As Integer, ByVal szPartCode As String)
		Dim imgPart As System.Drawing.Image
		Dim bHasPicture As Boolean
		Dim c As DataGridViewCell = Nothing
		
		Select Case SystemMivanexConfiguration.CompDrgShowInSpreadGet()
			
			Case SystemMivanexConfiguration.DrgShowCompsInSpread.NO_PICS
			Case Else
				imgPart = Nothing
				' imgPart is filled through the ByRef argument, and it is used only when the
				' lookup returns True.
				bHasPicture = SystemConfigDrgs.MX_DrawEleGraphicFind((szPartCode), imgPart)
				
				If bHasPicture Then
					Dim imgOrig As Image = imgPart
					' The original image is disposed right after scaling; from here on imgPart
					' refers only to the result of ScaleImage.
					imgPart = SystemConfigDrgs.ScaleImage(imgOrig, 90)
					imgOrig.Dispose()
					' In PICS_MIN_HEIGHT mode a portrait image is turned a quarter turn so its
					' longer side lies along the row. For example, 40 wide by 90 high becomes 90
					' wide by 40 high, which keeps rows low.
					If SystemMivanexConfiguration.CompDrgShowInSpreadGet() = SystemMivanexConfiguration.DrgShowCompsInSpread.PICS_MIN_HEIGHT Then
						If imgPart.Height > imgPart.Width Then
							imgPart.RotateFlip(RotateFlipType.Rotate90FlipNone)
						End If
					End If
					c = grdPartsList.Rows.Item(nRow - 1).Cells(3)
					
					c.Value = (imgPart)
				Else
					
				End If
				
		End Select
		
	End Sub
	
    ''' <summary>
    ''' Appends the bold total row with the given background and foreground, using a new 10-point
    ''' bold font in the grid's font family. Column 9 must hold a DataGridViewLinkCell, because the
    ''' cell is assigned to a variable of that type. Like UpdateResGridItem, it returns the new
    ''' RowCount as a 1-based row number.
    ''' </summary>
    Private Function UpdateResGridItemTotal(ByVal grdPartsList As System.Windows.Forms.DataGridView, ByVal nRow As Integer, ByVal lColour As Color, ByVal lColourFore As Color, ByVal szTextForCell() As String, ByVal sz3DModel As String) As Integer
		Dim fntBold As System.Drawing.Font
		Dim lnkCell As System.Windows.Forms.DataGridViewLinkCell
		
		'Set up the font for bold text.
		With grdPartsList
			fntBold = New System.Drawing.Font(.Font.Name, 10, FontStyle.Bold)
		End With
		
		With grdPartsList
			
			.Rows.Add()
			nRow = .RowCount
			
			With .Rows.Item(nRow - 1)
				With .DefaultCellStyle
					.BackColor = lColour
					.ForeColor = lColourFore
					.Font = fntBold
				End With
				
				.SetValues((szTextForCell))
				lnkCell = .Cells(9)
				With lnkCell
					.LinkColor = Color.White
					' With TrackVisitedState off the link keeps LinkColor after a click, so it
					' stays white on the total row.
					.TrackVisitedState = False
				End With
				
				With .Cells(9)
					.ToolTipText = "Download all available 3DModel files for this solution"
				End With
				
			End With
			
		End With
		
		
		UpdateResGridItemTotal = nRow
		
	End Function
	
	''' <summary>
	''' Returns the mt3DModels array itself; arrays are reference types, so callers share the same
	''' instance.
	''' </summary>
	Private Function Model3DGetAllMivanex() As Models3DMultiple.Model3DInfo()
		
		Model3DGetAllMivanex = mt3DModels
		
	End Function
	
	Private Function Model3DGetSingleMivanex(ByVal szFile As String) As Models3DMultiple.Model3DInfo()
		
		' Finding one file's entry within mt3DModels is done entirely by
		' Models3DSingle.Model3DGetSingle.
		Model3DGetSingleMivanex = Models3DSingle.Model3DGetSingle(mt3DModels, szFile)
		
	End Function
	
	''' <summary>
	''' Runs the control, coaxial light and ring light tab refreshes in that order, each as a pair
	''' of calls.
	''' </summary>
	Private Sub refreshAuxTabs()
		
		refreshTabControl()
		refreshTabLightCoax()
		refreshTabLightRing()
		
	End Sub
	
	Private Sub refreshTabControl()
		
		UpdateCtrlVisCtrl()
		UpdateSysCtrl()
		
	End Sub
	
	Private Sub refreshTabLightCoax()
		
		UpdateCtrlVisSysLightCoax()
		UpdateSysLightCoax()
		
	End Sub
	
	Private Sub refreshTabLightRing()
		
		UpdateCtrlVisSysLightRing()
		UpdateSysLightRing()
		
	End Sub
	
	Private Sub refreshTabMisc()
		
		' Mirrors the X95 stand setting onto its checkbox through CnvBooleanToChkState.
		chkSysMisc_X95Stand.CheckState = CnvBooleanToChkState(SystemMivanexConfiguration.SysMiscX95Stand)
		
	End Sub
	
	''' <summary>
	''' Full refresh after a major configuration change, and the call order matters. List contents
	''' are rebuilt before their selections are set. The standard coaxial and ring light parts are
	''' refreshed in the configuration before their labels are written. UpdateResults runs last,
	''' with bGraphicsOnly passed through, so it sees every other update. UpdateSysLightCoax,
	''' UpdateSysLightRing and UpdateSysCtrl run again inside refreshAuxTabs.
	''' </summary>
	Private Sub UpdateAfterChgMajor(Optional ByVal bGraphicsOnly As Boolean = False)
		' Repopulating the list items must come before UpdateListsPartsSelectionAll, because the
		' selections are indices into these items.
		UpdateListsPartsAll()
		UpdateCtrlVis()
		
		SystemMivanexConfiguration.SysLightPartsStandardRefresh(SystemMivanexConfiguration.MIVANEX_SYS_LIGHT.COAXIAL)
		
		UpdateSysLightCoax()
		
		SystemMivanexConfiguration.SysLightPartsStandardRefresh(SystemMivanexConfiguration.MIVANEX_SYS_LIGHT.RING)
		UpdateSysLightRing()
		
		UpdateSysCtrl()
		UpdateListsConfigTypesAllSelection()
		UpdateListsPartsSelectionAll()
		UpdateAcessoriesAll()
		UpdateCurrSysData()
		refreshAuxTabs()
		refreshTabMisc()
		
		UpdateResults(bGraphicsOnly)
		
	End Sub
	
	Private Sub UpdateAcessoriesAll()
		
		' Branch 1 accessory labels for all four levels are filled on every call, whatever the
		' layout.
		UpdateAccessories(0, SystemMivanexConfiguration.MIVANEX_ACCESS_LIST.LVL2CT_SPL_ABOVE, lblLvl2CT_AccessBr1)
		UpdateAccessories(0, SystemMivanexConfiguration.MIVANEX_ACCESS_LIST.LVL3ZM_SPL_ABOVE, lblLvl3ZM_AccessBr1)
		UpdateAccessories(0, SystemMivanexConfiguration.MIVANEX_ACCESS_LIST.LVL4LW, lblLvl4LF_Access)
		UpdateAccessories(0, SystemMivanexConfiguration.MIVANEX_ACCESS_LIST.LVL5LL, lblLvl5LL_Access)
		
		' Branch 2 and joint labels are filled only for the two-branch layouts. Under any other
		' layout, OCT0_SINGLE included, they keep their previous text.
		Select Case SystemMivanexConfiguration.ConfigTypeLayout
			
			' Split at level 2: branch 2 gets its level 2 label, and the level 2 joint label is
			' filled from the LVL2CT_SPL_BELOW list.
			Case SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_LAYOUT.OCT1_DUAL_IN_LVL2CT
				UpdateAccessories(1, SystemMivanexConfiguration.MIVANEX_ACCESS_LIST.LVL2CT_SPL_ABOVE, lblLvl2CT_AccessBr2)
				UpdateAccessories(0, SystemMivanexConfiguration.MIVANEX_ACCESS_LIST.LVL2CT_SPL_BELOW, lblLvl2CT_AccessBrJoint)
				
			' Split at level 3: branch 2 gets labels at levels 2 and 3, and the level 3 joint
			' label is filled from the LVL3ZM_SPL_BELOW list.
			Case SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_LAYOUT.OCT2_DUAL_IN_LVL3ZM
				UpdateAccessories(1, SystemMivanexConfiguration.MIVANEX_ACCESS_LIST.LVL2CT_SPL_ABOVE, lblLvl2CT_AccessBr2)
				UpdateAccessories(0, SystemMivanexConfiguration.MIVANEX_ACCESS_LIST.LVL3ZM_SPL_BELOW, lblLvl3ZM_AccessBrJoint)
				UpdateAccessories(1, SystemMivanexConfiguration.MIVANEX_ACCESS_LIST.LVL3ZM_SPL_ABOVE, lblLvl3ZM_AccessBr2)
				
		End Select
		
	End Sub
	
	Private Sub UpdateAccessories(ByVal nBranch As Integer, ByVal nLevelAccess As SystemMivanexConfiguration.MIVANEX_ACCESS_LIST, ByRef lblAccess As System.Windows.Forms.Label)
		
		' Thin wrapper; AccessoryFillLabel writes the label for the given branch and accessory
		' list.
		SystemMivanexConfiguration.AccessoryFillLabel(lblAccess, nBranch, nLevelAccess)
		
	End Sub
	
	Private Sub UpdateCurrSysData()
		Dim szInst() As String
		
		'UPGRADE_WARNING: Lower bound of array szInst was changed from 1 to 0. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="0F1C9BE1-BF40-4B42-BECC-59E737E7DEBE"'
		ReDim szInst(4)
'        UPGRADE_WARNING: Couldn't resolve default property of object szInst. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
		szInst = SystemMivanex.SelSysDataConfig
		
		'Now update the config for the current system.
		lblSelSystemOverallBr1.Text = szInst(0)
		' szInst now holds the array returned by SelSysDataConfig, not the one from ReDim. Indices
		' 0 and 1 feed branch 1 and indices 2 and 3 feed branch 2, so the array needs at least
		' four entries.
		lblSelSystemBr1.Text = szInst(1)
		UpdateCurrSysDataImgHandedness(0, lblSelSystemImageRevBr1)
		
		lblSelSystemOverallBr2.Text = szInst(2)
		lblSelSystemBr2.Text = szInst(3)
		' Branch 2 labels are written even for a single-branch layout; UpdateCtrlVis decides
		' whether they are visible.
		UpdateCurrSysDataImgHandedness(1, lblSelSystemImageRevBr2)
		
	End Sub
	
	''' <summary>
	''' Each mirror surface flips the image, so the parity of the branch's surface count decides the
	''' caption.
	''' </summary>
	Private Sub UpdateCurrSysDataImgHandedness(ByVal nBranch As Integer, ByRef lblImg As System.Windows.Forms.Label)
		Dim sz_Renamed As String
		Dim lColour As Color
		Dim nSurfaces As Integer
		
		'----------------------------------------------
		'Check mirror count for reversed image.
		nSurfaces = SystemMivanexConfiguration.MirrorSurfacesCount(nBranch)
		
		' Even counts cancel out: 0 or 2 surfaces give a green "Image not reversed", while 1 or 3
		' give a red "Image reversed".
		If (nSurfaces Mod 2) = 0 Then
			sz_Renamed = "Image not reversed"
			lColour = Color.Green
			
		Else
			sz_Renamed = "Image reversed"
			lColour = Color.Red
		End If
		
		'Update the image caption.
		With lblImg
			.ForeColor = lColour
			.Text = sz_Renamed
		End With
		
	End Sub
	
	Private Sub SetupCtrlsLightStepper()
		
		' The light and stepper controls are handed to SystemMivanexConfiguration, which sets them
		' up.
		SystemMivanexConfiguration.SetupCtrlsLightCoax(chkSysLight_LEDPrismCoax, chkSysLight_FiberPolariserCoax, lstSysLight_FiberSourceCoax)
		SystemMivanexConfiguration.SetupCtrlsLightRing(lstSysLight_FiberSourceRing)
		SystemMivanexConfiguration.SetupCtrlsSteppers(lstSysCtrlUnit, lstSysCtrlPowerCord, lstSysCtrlUnit_Zoom, lstSysCtrlPowerCord_Zoom)
		
	End Sub
	
	Private Sub SetupListsConfigTypesAll()
		
		SystemMivanexConfiguration.SetupListConfigTypeLayout(lstConfigTypeLayout)
		SystemMivanexConfiguration.SetupListConfigTypeZoom(lstConfigTypeZM_Br1)
		SystemMivanexConfiguration.SetupListConfigTypeZoom(lstConfigTypeZM_Br2)
		SystemMivanexConfiguration.SetupListConfigTypeAnalysis(lstConfigTypeAnalysis)
		SystemMivanexConfiguration.SetupListConfigTypeLight(lstConfigTypeLighting)
		
		' The picture mode enum value is used directly as the combo index, so the combo items must
		' be in enum order.
		cmbDrgShowInSpread.SelectedIndex = SystemMivanexConfiguration.CompDrgShowInSpreadGet()
		
	End Sub
	
	''' <summary>
	''' Each configuration value is used directly as a SelectedIndex, so the lists must already be
	''' filled by SetupListsConfigTypesAll in enum order. A value at or beyond the item count makes
	''' the setter throw ArgumentOutOfRangeException.
	''' </summary>
	Private Sub UpdateListsConfigTypesAllSelection()
		
		lstConfigTypeLayout.SelectedIndex = SystemMivanexConfiguration.ConfigTypeLayout
		lstConfigTypeAnalysis.SelectedIndex = SystemMivanexConfiguration.ConfigTypeAnalysis
		lstConfigTypeZM_Br1.SelectedIndex = SystemMivanexConfiguration.ConfigTypeZoom(0)
		lstConfigTypeZM_Br2.SelectedIndex = SystemMivanexConfiguration.ConfigTypeZoom(1)
		lstConfigTypeLighting.SelectedIndex = SystemMivanexConfiguration.ConfigTypeLighting
		
	End Sub
	
	''' <summary>
	''' Refills the part list boxes: levels 1 to 3 once per branch, levels 4 and 5 once each.
	''' </summary>
	Private Sub UpdateListsPartsAll()
		
		SystemMivanexConfiguration.SetupListBoxLvl1CA(lstLvl1CA_TypesBr1)
		SystemMivanexConfiguration.SetupListBoxLvl1CA(lstLvl1CA_TypesBr2)
		
		SystemMivanexConfiguration.SetupListBoxLvl2CT(lstLvl2CT_TypesBr1)
		SystemMivanexConfiguration.SetupListBoxLvl2CT(lstLvl2CT_TypesBr2)
		
		UpdateListsPartsLvl3ZM()
		
		SystemMivanexConfiguration.SetupListBoxLvl4LF(lstLvl4LF_Types)
		
		SystemMivanexConfiguration.SetupListBoxLvl5LL(lstLvl5LL_Types)
		
	End Sub
	
	Private Sub UpdateListsPartsLvl3ZM()
		
		' Level 3 lists take the branch index, 0 or 1, so each branch's zoom list is built
		' separately.
		SystemMivanexConfiguration.SetupListBoxLvl3ZM(lstLvl3ZM_TypesBr1, 0)
		SystemMivanexConfiguration.SetupListBoxLvl3ZM(lstLvl3ZM_TypesBr2, 1)
		
	End Sub
	
	Private Sub UpdateListsPartsSelectionAll()
		
		UpdateListsPartsSelectionLvl1CA()
		UpdateListsPartsSelectionLvl2CT()
		UpdateListsPartsSelectionLvl3ZM()
		' The order follows the levels, with the mirror cube checkboxes set after level 3.
		UpdateChkBoxMirrorCubeBr2LR() 'Dependent upon Zoom module selection.
		UpdateListsPartsSelectionLvl4LFM()
		UpdateListsPartsSelectionLvl5LL()
		
	End Sub
	
	Private Sub UpdateListsPartsSelectionLvl1CA()
		
		' LvlPartNosListItem gives the list position of the part selected for a branch and level.
		lstLvl1CA_TypesBr1.SelectedIndex = SystemMivanexConfiguration.LvlPartNosListItem(0, SystemMivanexConfiguration.MIVANEX_LEVEL.LVL1_CAMERA_ADAPTER)
		lstLvl1CA_TypesBr2.SelectedIndex = SystemMivanexConfiguration.LvlPartNosListItem(1, SystemMivanexConfiguration.MIVANEX_LEVEL.LVL1_CAMERA_ADAPTER)
		
	End Sub
	
	Private Sub UpdateListsPartsSelectionLvl2CT()
		
		lstLvl2CT_TypesBr1.SelectedIndex = SystemMivanexConfiguration.LvlPartNosListItem(0, SystemMivanexConfiguration.MIVANEX_LEVEL.LVL2_CAMERA_TUBE)
		lstLvl2CT_TypesBr2.SelectedIndex = SystemMivanexConfiguration.LvlPartNosListItem(1, SystemMivanexConfiguration.MIVANEX_LEVEL.LVL2_CAMERA_TUBE)
		
		' The clamp checkboxes follow each branch's camera tube clamp flag.
		chkLvl2CT_ClampBr1.CheckState = CnvBooleanToChkState(SystemMivanexConfiguration.CameraTubeClamp(0))
		chkLvl2CT_ClampBr2.CheckState = CnvBooleanToChkState(SystemMivanexConfiguration.CameraTubeClamp(1))
		
	End Sub
	
	Private Sub UpdateListsPartsSelectionLvl3ZM()
		
		lstLvl3ZM_TypesBr1.SelectedIndex = SystemMivanexConfiguration.LvlPartNosListItem(0, SystemMivanexConfiguration.MIVANEX_LEVEL.LVL3_ZOOM_MODULE)
		lstLvl3ZM_TypesBr2.SelectedIndex = SystemMivanexConfiguration.LvlPartNosListItem(1, SystemMivanexConfiguration.MIVANEX_LEVEL.LVL3_ZOOM_MODULE)
		
	End Sub
	Private Sub UpdateListsPartsSelectionLvl4LFM()
		
		' Level 4 has one list, read from branch 0; the tunable lens checkbox is refreshed right
		' after it.
		lstLvl4LF_Types.SelectedIndex = SystemMivanexConfiguration.LvlPartNosListItem(0, SystemMivanexConfiguration.MIVANEX_LEVEL.LVL4_LOWER_MODULE)
		UpdateCtrlStateTunableLensFocusModule()
		
	End Sub
	
	Private Sub UpdateListsPartsSelectionLvl5LL()
		
		lstLvl5LL_Types.SelectedIndex = SystemMivanexConfiguration.LvlPartNosListItem(0, SystemMivanexConfiguration.MIVANEX_LEVEL.LVL5_LOWER_LENS)
		chkLvl5LL_MirrorCube.CheckState = CnvBooleanToChkState(SystemMivanexConfiguration.MirrorCubeLvl5Tip)
		
	End Sub
	
	''' <summary>
	''' Sets both the level 2 and level 3 mirror cube checkboxes to the same state; UpdateCtrlVis
	''' decides which of them is visible for the layout.
	''' </summary>
	Private Sub UpdateChkBoxMirrorCubeBr2LR()
		Dim lColourState As System.Windows.Forms.CheckState = System.Windows.Forms.CheckState.Checked
		
		If Not SystemMivanexConfiguration.MirrorCubeBr2LRCorrection Then
			lColourState = System.Windows.Forms.CheckState.Unchecked
		End If
		
		chkLvl2CT_AccessMirrorCubeLR.CheckState = lColourState
		chkLvl3ZM_AccessMirrorCubeLR.CheckState = lColourState
		
	End Sub
	
	''' <summary>
	''' Describes the stepper controllers in lblSysCtrlStandard, then selects the unit and power
	''' cord lists.
	''' </summary>
	Private Sub UpdateSysCtrl()
		
		'----------------------------------------------
		'Specify the system control units.
		
        'UPGRADE_NOTE: bHasSysGotCtrlFocus was upgraded to bHasSysGotCtrlFocus_Renamed. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="A9E4979A-37FA-4718-9994-97DD76ED70A7"'
		Dim nNoOfSysUnits, nNoOfSysZooms As Integer
        Dim bHasSysGotCtrlFocus_Renamed As Boolean
		Dim sz_Renamed As String
		
		'UPGRADE_WARNING: Couldn't resolve default property of object nNoOfSysUnits. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
		nNoOfSysUnits = SystemMivanexConfiguration.SysCtrlUnitsNos
		'UPGRADE_WARNING: Couldn't resolve default property of object nNoOfSysZooms. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
		nNoOfSysZooms = SystemMivanexConfiguration.SysCtrlStepperZoomNos
		bHasSysGotCtrlFocus_Renamed = SystemMivanexConfiguration.HasSysGotCtrlFocus
		
        ' With no units the caption says none are needed and the description is cleared.
        If nNoOfSysUnits > 0 Then
			sz_Renamed = vbNullString
			
            ' When the focus is controlled, the adapter line comes first and the unit description
            ' follows on the next line.
            If bHasSysGotCtrlFocus_Renamed Then
                sz_Renamed = "Controller adapter for focus modules " & Customisation.CustomPartNos_UIOnly(("35-05-99-000")) & vbCrLf
            End If
			
			If nNoOfSysUnits = 1 Then
				lblSysCtrlCaption.Text = "Stepper controller:"
				
				' Example: one unit, one zoom stepper and focus control give the adapter line and
				' then "Unit controls a zoom and a focus stepper". A zoom count outside 0 to 2
				' adds nothing beyond the adapter line.
				Select Case nNoOfSysZooms
					Case 0
						sz_Renamed = sz_Renamed & "Unit controls focus stepper only"
					Case 1
                        If bHasSysGotCtrlFocus_Renamed Then
                            sz_Renamed = sz_Renamed & "Unit controls a zoom and a focus stepper"
                        Else
                            sz_Renamed = sz_Renamed & "Unit controls one zoom stepper only"
                        End If
						
					Case 2
						sz_Renamed = sz_Renamed & "Unit controls two zoom steppers"
				End Select
				
			Else
				' Any unit count above one uses the fixed two-unit text.
				lblSysCtrlCaption.Text = "Stepper controllers:"
				sz_Renamed = sz_Renamed & "Unit 1 controls two zoom steppers" & vbCrLf & "Unit 2 controls focus stepper only"
			End If
			
			lblSysCtrlStandard.Text = sz_Renamed
		Else
			lblSysCtrlCaption.Text = "No stepper controllers required"
			lblSysCtrlStandard.Text = vbNullString
		End If
		
		
		' Both lists are selected whatever the unit count, using the configuration values as
		' indices.
		lstSysCtrlUnit.SelectedIndex() = SystemMivanexConfiguration.SysCtrlUnit
		lstSysCtrlPowerCord.SelectedIndex() = SystemMivanexConfiguration.SysCtrlPowerCoord
		
	End Sub
	
	''' <summary>
	''' Lists the standard coaxial light parts, one "description  part number" line each. It then
	''' mirrors the coaxial settings onto the format list, the checkboxes and the fiber source list.
	''' </summary>
	Private Sub UpdateSysLightCoax()
		Dim nLastRef, i_Renamed As Integer
		Dim sPartNo, sz_Renamed, szPartNoPrint As String
		Dim tListPartsNos As List(Of String)
		
		tListPartsNos = SystemMivanexConfiguration.SysLightPartsStandardGet(SystemMivanexConfiguration.MIVANEX_SYS_LIGHT.COAXIAL)
		
		' An empty parts list gives nLastRef = -1, so the label ends up empty.
		nLastRef = tListPartsNos.Count - 1
		sz_Renamed = vbNullString
		sPartNo = vbNullString
		szPartNoPrint = vbNullString
		
		For i_Renamed = 0 To nLastRef
			sPartNo = tListPartsNos.Item(i_Renamed)
			szPartNoPrint = Customisation.CustomPartNos_UIOnly((sPartNo))
			
			sz_Renamed = sz_Renamed & SystemMivanexConfiguration.Mivanex_PartDesc((sPartNo)) & "  " & szPartNoPrint & vbCrLf
		Next i_Renamed
		
		lblSysLight_StandardPartsCoax.Text = sz_Renamed
		
		' The list order is fixed here: index 0 is LED and index 1 is HALOGEN_FIBER, as in the
		' designer's list and its click handler. Any other format clears the selection with -1.
		Select Case SystemMivanexConfiguration.SysLightFormat(SystemMivanexConfiguration.MIVANEX_SYS_LIGHT.COAXIAL)
			
			Case SystemMivanexConfiguration.MIVANEX_SYS_LIGHT_SOURCE_FORMAT.HALOGEN_FIBER
				lstSysLight_FormatCoax.SelectedIndex = 1
				
			Case SystemMivanexConfiguration.MIVANEX_SYS_LIGHT_SOURCE_FORMAT.LED
				lstSysLight_FormatCoax.SelectedIndex = 0
				
			Case Else
				lstSysLight_FormatCoax.SelectedIndex = -1
				
		End Select
		
		chkSysLight_LEDPrismCoax.CheckState = CnvBooleanToChkState(SystemMivanexConfiguration.SysLightCoaxLEDPrism90)
		chkSysLight_FiberPolariserCoax.CheckState = CnvBooleanToChkState(SystemMivanexConfiguration.SysLightCoaxFiberPolariser)
		' The fiber source value is used directly as the list index.
		lstSysLight_FiberSourceCoax.SelectedIndex = SystemMivanexConfiguration.SysLightFiberSource(SystemMivanexConfiguration.MIVANEX_SYS_LIGHT.COAXIAL)
		chkSysLight_UserSuppliedKitCoax.CheckState = CnvBooleanToChkState(SystemMivanexConfiguration.SysLightUserSuppliedKit(SystemMivanexConfiguration.MIVANEX_SYS_LIGHT.COAXIAL))
		
	End Sub
	
	''' <summary>
	''' Same steps as UpdateSysLightCoax, for the ring light, which has no prism or polariser
	''' checkbox. Format index 0 is LED and 1 is HALOGEN_FIBER here too.
	''' </summary>
	Private Sub UpdateSysLightRing()
		Dim nLastRef, i_Renamed As Integer
		Dim sPartNo, sz_Renamed, szPartNoPrint As String
		Dim tListPartsNos As List(Of String)
		
		tListPartsNos = SystemMivanexConfiguration.SysLightPartsStandardGet(SystemMivanexConfiguration.MIVANEX_SYS_LIGHT.RING)
		
		nLastRef = tListPartsNos.Count - 1
		sz_Renamed = vbNullString
		sPartNo = vbNullString
		szPartNoPrint = vbNullString
		
		For i_Renamed = 0 To nLastRef
			sPartNo = tListPartsNos.Item(i_Renamed)
			szPartNoPrint = Customisation.CustomPartNos_UIOnly((sPartNo))
			
			sz_Renamed = sz_Renamed & SystemMivanexConfiguration.Mivanex_PartDesc((sPartNo)) & "  " & szPartNoPrint & vbCrLf
		Next i_Renamed
		
		lblSysLight_StandardPartsRing.Text = sz_Renamed
		
		Select Case SystemMivanexConfiguration.SysLightFormat(SystemMivanexConfiguration.MIVANEX_SYS_LIGHT.RING)
			
			Case SystemMivanexConfiguration.MIVANEX_SYS_LIGHT_SOURCE_FORMAT.HALOGEN_FIBER
				lstSysLight_FormatRing.SelectedIndex = 1
				
			Case SystemMivanexConfiguration.MIVANEX_SYS_LIGHT_SOURCE_FORMAT.LED
				lstSysLight_FormatRing.SelectedIndex = 0
				
			Case Else
				lstSysLight_FormatRing.SelectedIndex = -1
				
		End Select
		
		lstSysLight_FiberSourceRing.SelectedIndex = SystemMivanexConfiguration.SysLightFiberSource(SystemMivanexConfiguration.MIVANEX_SYS_LIGHT.RING)
		chkSysLight_UserSuppliedKitRing.CheckState = CnvBooleanToChkState(SystemMivanexConfiguration.SysLightUserSuppliedKit(SystemMivanexConfiguration.MIVANEX_SYS_LIGHT.RING))
		
	End Sub
	
	
	''' <summary>
	''' Sets visibility, enabled state, layout and fonts that depend on the configuration. The
	''' branch 2 flags start True and the layout Select may turn them off; a layout value matched by
	''' no Case keeps all of them True.
	''' </summary>
	Private Sub UpdateCtrlVis()
		
        'UPGRADE_NOTE: bDisplayZoomBr2 was upgraded to bDisplayZoomBr2_Renamed. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="A9E4979A-37FA-4718-9994-97DD76ED70A7"'
		'UPGRADE_NOTE: bDisplayCamTubeBr2 was upgraded to bDisplayCamTubeBr2_Renamed. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="A9E4979A-37FA-4718-9994-97DD76ED70A7"'
        Dim bDisplayCamTubeBr2_Renamed, bDisplayZoomBr2_Renamed As Boolean
		Dim bDisplayBr2 As Boolean = True
		Dim fntNrml As System.Drawing.Font
		Dim lblCaption As System.Windows.Forms.Label
		
		'-------------------------------
		'Set up some defaults.
		bDisplayCamTubeBr2_Renamed = True
		bDisplayZoomBr2_Renamed = True
		
		
		'---------------------------------------------------------
		'Always select Branch 1 level 2 options if a selection is activated.
		lstLvl2CT_TypesBr1.Enabled = False
		' Both lists are disabled on every call; nothing in this routine enables them.
		lstLvl5LL_Types.Enabled = False
		
		'---------------------------------------------------------
		'Set up the visibility/Enable of auto or fixed focus modules.
		UpdateCtrlVisAutoFocus()
		
		' For microscope objectives the mirror cube checkbox is hidden; otherwise it shows only
		' when HasLowerLensWDForMirrorCube accepts the branch 0 lower lens part.
		If SystemMivanexConfiguration.CurrLowerLensType = SystemMivanex.MIVANEX_SETUP_TYPE_COL_LENS_LOWER.ObjectivesMicroscope Then
			chkLvl5LL_MirrorCube.Visible = False
		Else
			Dim sLLPart As String = SystemMivanexConfiguration.LvlPartNosZ(0, SystemMivanexConfiguration.MIVANEX_LEVEL.LVL5_LOWER_LENS)
			chkLvl5LL_MirrorCube.Visible = SystemMivanexConfiguration.HasLowerLensWDForMirrorCube(sLLPart)
		End If
		
		'---------------------------------------------------------
		'Set up the visibility of the system configuration level 5 window.
		
		Select Case SystemMivanexConfiguration.ConfigTypeLayout()
			
			' Single layout: the panels for levels 1 to 3 get False and every branch 2 flag is
			' cleared.
			Case SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_LAYOUT.OCT0_SINGLE
				UpdateCtrlVisTabPnlLay(tabLayPnlLvl3ZM, False)
				UpdateCtrlVisTabPnlLay(tabLayPnlLvl2CT, False)
				UpdateCtrlVisTabPnlLay(tabLayPnlLvl1CA, False)
				bDisplayBr2 = False
				bDisplayCamTubeBr2_Renamed = False
				bDisplayZoomBr2_Renamed = False
				
			' Dual at level 2: the branch 2 controls at level 2 show and the level 3 ones hide,
			' while bDisplayBr2 stays True.
			Case SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_LAYOUT.OCT1_DUAL_IN_LVL2CT
				UpdateCtrlVisTabPnlLay(tabLayPnlLvl1CA, True)
				UpdateCtrlVisTabPnlLay(tabLayPnlLvl2CT, True)
				UpdateCtrlVisTabPnlLay(tabLayPnlLvl3ZM, False)
				
				bDisplayCamTubeBr2_Renamed = True
				bDisplayZoomBr2_Renamed = False
				
				
			' Dual at level 3: all three panels get True and only the level 3 branch 2 controls
			' show.
			Case SystemMivanexConfiguration.MIVANEX_CONFIG_TYPE_LAYOUT.OCT2_DUAL_IN_LVL3ZM
				UpdateCtrlVisTabPnlLay(tabLayPnlLvl1CA, True)
				UpdateCtrlVisTabPnlLay(tabLayPnlLvl2CT, True)
				UpdateCtrlVisTabPnlLay(tabLayPnlLvl3ZM, True)
				
				bDisplayCamTubeBr2_Renamed = False
				bDisplayZoomBr2_Renamed = True
				
		End Select
		
		'---------------------------------------------------------
		'Level 2 accessories.
		'   if by chance this combo is seleted
		lblLvl2CT_AccessSplitter.Visible = False
		
		'---------------------------------------------------------
		'Branch 2 level 2 accessories and controls.
		lblLvl2CT_AccessBrJoint.Visible = bDisplayCamTubeBr2_Renamed
		chkLvl2CT_AccessMirrorCubeLR.Visible = bDisplayCamTubeBr2_Renamed
		
		
		'---------------------------------------------------------
		'Level 3 accessories.
		lblLvl3ZM_AccessSplitter.Visible = bDisplayZoomBr2_Renamed
		lblLvl3ZM_AccessBrJoint.Visible = bDisplayZoomBr2_Renamed
		chkLvl3ZM_AccessMirrorCubeLR.Visible = bDisplayZoomBr2_Renamed
		
		'---------------------------------------------------------
		'Apply the same to the Current system configuration labels...
		
		With lblSelSystemOverallBr2
			.Visible = bDisplayBr2
		End With
		With lblSelSystemBr2
			.Visible = bDisplayBr2
		End With
		
		' With two branches, each summary label spans one column and text is 7 point. With one
		' branch, the branch 1 labels span two columns, the handedness caption spans four, and
		' text is 8 point.
		If bDisplayBr2 Then
			
			With tabLayPnlSelSystem
				.SetColumn(lblSelSystemOverallBr1, 0)
				.SetColumnSpan(lblSelSystemOverallBr1, 1)
				.SetColumn(lblSelSystemBr1, 1)
				.SetColumnSpan(lblSelSystemBr1, 1)
				.SetColumnSpan(lblSelSystemImageRevBr1, 2)
				
				lblSelSystemImageRevBr2.Visible = True
				
			End With
			
			lblCaption = lblSelSystemOverallBr1
			
			With lblCaption
				' A new font is created on each call, keeping the label's family and style.
				fntNrml = New System.Drawing.Font(.Font.Name, 7, .Font.Style)
			End With
			'UPGRADE_NOTE: Object lblCaption may not be destroyed until it is garbage collected. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6E35BFF6-CD74-4B09-9689-3E1A43DF8969"'
			
		Else
			
			With tabLayPnlSelSystem
				.SetColumn(lblSelSystemOverallBr1, 0)
				.SetColumnSpan(lblSelSystemOverallBr1, 2)
				.SetColumn(lblSelSystemBr1, 2)
				.SetColumnSpan(lblSelSystemBr1, 2)
				.SetColumnSpan(lblSelSystemImageRevBr1, 4)
				
				lblSelSystemImageRevBr2.Visible = False
				
			End With
			
			lblCaption = lblSelSystemOverallBr1
			
			With lblCaption
				fntNrml = New System.Drawing.Font(.Font.Name, 8, .Font.Style)
			End With
			'UPGRADE_NOTE: Object lblCaption may not be destroyed until it is garbage collected. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6E35BFF6-CD74-4B09-9689-3E1A43DF8969"'
			
		End If
		
		' The chosen font goes to all four summary labels, visible or not.
		lblSelSystemOverallBr1.Font = fntNrml
		lblSelSystemBr1.Font = fntNrml
		lblSelSystemOverallBr2.Font = fntNrml
		lblSelSystemBr2.Font = fntNrml
		
		'Set tab backgroiund.
		tabLayPnlLvl1CA.BackColor = SystemMivanexConfiguration.MIVANEX_GREEN
		' Every panel background is reset to MIVANEX_GREEN on each call.
		tabLayPnlLvl2CT.BackColor = SystemMivanexConfiguration.MIVANEX_GREEN
		tabLayPnlLvl3ZM.BackColor = SystemMivanexConfiguration.MIVANEX_GREEN
		tabLayPnlLvl4LF.BackColor = SystemMivanexConfiguration.MIVANEX_GREEN
		tabLayPnlLvl5LL.BackColor = SystemMivanexConfiguration.MIVANEX_GREEN
		
		tabLayPnlSysLightCoax.BackColor = SystemMivanexConfiguration.MIVANEX_GREEN
		tabLayPnlSysLightRing.BackColor = SystemMivanexConfiguration.MIVANEX_GREEN
		
		tabLayPnlSysCtrl.BackColor = SystemMivanexConfiguration.MIVANEX_GREEN
		
        tabLayPnlSysMisc.BackColor = SystemMivanexConfiguration.MIVANEX_GREEN
		
	End Sub
	
	''' <summary>
	''' Enables the tunable lens checkbox and mirrors its flag only when the system supports that
	''' module; otherwise the checkbox is disabled and shown as Indeterminate. nIndex holds a
	''' CheckState, not an index.
	''' </summary>
	Private Sub UpdateCtrlStateTunableLensFocusModule()
		Dim nIndex As System.Windows.Forms.CheckState = System.Windows.Forms.CheckState.Checked
        Dim bTuneFocEn As Boolean = True
		
		If SystemMivanexConfiguration.DoesSysSupportTunableLensFocusModule() Then
			If SystemMivanexConfiguration.TunableLensFocusModule Then
				nIndex = System.Windows.Forms.CheckState.Checked
			Else
				nIndex = System.Windows.Forms.CheckState.Unchecked
			End If
		Else
			bTuneFocEn = False
			nIndex = System.Windows.Forms.CheckState.Indeterminate
		End If
		
		With chkLvl4LF_TunableLensFocusModule
			.Enabled = bTuneFocEn
			'UPGRADE_WARNING: Couldn't resolve default property of object nIndex. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
			.CheckState = nIndex
		End With
		
	End Sub
	
	
	Private Sub UpdateCtrlVisAutoFocus()
		
		' The only work done here is refreshing the tunable lens checkbox state.
		UpdateCtrlStateTunableLensFocusModule()
		
	End Sub
	
	
End Class
