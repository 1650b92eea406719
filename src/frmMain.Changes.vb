' Handles the main form's edit and command actions. Each Change routine follows the same sequence:
' it checks the text box, claims the busy state through SMGet/SMSet, checks the range, backs up
' the requirement with BackupReqs, stores the new value only if it differs, calls UpdateResults,
' redisplays the box and returns to STATE_GROUND. The drawing routines render into new bitmaps
' held in form fields and assign them to picture boxes. The Do routines for undo, recall, new and
' open set state 1, replace the requirements, resync lists, controls and warnings, refresh the
' slider backup, recompute results and reset state to 0.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility
Imports System.IO
Imports System.Drawing.Printing
Partial Friend Class frmMain
	Inherits System.Windows.Forms.Form
	
	'************************************************************************
	
	
	Private Sub ChangeCameraBodyCustVal()
		Dim sngLensBackFlangeL As Single
		Dim sngCameraBodyCustLen As Single
		
		' Check that we have been called with valid data in the text box
		If (Not TestTxtAsValidFloat(txtLINOCameraBodyCustVal, False, False)) Then
			' Invalid text is overwritten with the stored length. Returning here, before the state
			' guard, leaves the state untouched.
			Call ShowLINOCameraBodyLen()
			Exit Sub
		End If
		
		' A nested call does not exit quietly here. CleanUp still redisplays the box and sets
		' STATE_GROUND.
		If (SMGet() = STATE_CHANGING) Then
			GoTo CleanUp
		Else
			Call SMSet(STATE_CHANGING)
		End If
		
		' Abs means a typed -50 is taken as 50. Values from 1 to 250 are accepted, so 0.5 or 300
		' goes to ErrorHandler.
		sngLensBackFlangeL = System.Math.Abs(CSng(txtLINOCameraBodyCustVal.Text))
		If (sngLensBackFlangeL < 1) Or (sngLensBackFlangeL > 250) Then
			GoTo ErrorHandler
		End If
		sngCameraBodyCustLen = GetCameraBodyCustLen
		
		' Only a real change is backed up and recalculated, so typing the same value again adds
		' nothing to the undo history.
		If (sngCameraBodyCustLen <> sngLensBackFlangeL) Then
			' The backup must come before the set so it captures the previous value.
			Call BackupReqs(enReqType.RQ_LINOCameraBodyCustVal)
			Call SetCameraBodyCustLenVal(sngLensBackFlangeL)
			Call UpdateResults()
		End If
		
		Call ShowLINOCameraBodyLen()
		
		Call SyncCtrlsForCustCameraBody()
		
		Call SMSet(STATE_GROUND)
		Exit Sub
		
		'****************
		
ErrorHandler: 
		' The cursor is reset before the message box. Execution then falls through into CleanUp,
		' so the box is reverted after the user is warned.
		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
		MsgBox("Value must be more than " & VB6.Format(1, "0mm") & " and less than " & VB6.Format(250, "0mm"))
CleanUp: 
		Call ShowLINOCameraBodyLen()
		
		Call SyncCtrlsForCustCameraBody()
		
		Call SMSet(STATE_GROUND)
		
	End Sub
	
	
	' Given system, draw
	Private Function SystemSelSysDraw2008(ByVal lSystem As Integer, ByVal picDrawing As PictureBox, ByVal lXScrollOffset As Integer, ByVal lYScrollHeight As Integer) As Integer
		' Returns SystemSelSysDraw's result unchanged. Do01Print treats it as the drawing's width
		' in pixels.
		Dim nRetVal As Integer
		Dim fnt As Font
		Dim brsh As Brush
		Dim gr As Graphics
		
		brsh = Brushes.Black
		fnt = New Font("Arial", 8, FontStyle.Regular)
		'********************************************************************************
		With picDrawing.ClientRectangle
			' A new bitmap is made on every call at the box's current client size. Resizing
			' picDrawing first, as Do01Print does, changes the drawing area.
			m_BitmapPartsDrg = New Bitmap(.Width, .Height)
		End With
		gr = Graphics.FromImage(m_BitmapPartsDrg)
		
		gr.Clear(Color.White)
		
		nRetVal = SystemSelSysDraw(lSystem, gr, brsh, fnt, picDrawing, lXScrollOffset, lYScrollHeight)
		
		' The bitmap stays owned by the picture box, so only the font and the Graphics are
		' disposed below.
		picDrawing.Image = m_BitmapPartsDrg
		
		fnt.Dispose()
		gr.Dispose()
		'********************************************************************************
		SystemSelSysDraw2008 = nRetVal
		
	End Function
	
	Private Sub SystemsDisplay2008()
		
		' mbDuringGridFill is True only while the grid is being refilled.
		mbDuringGridFill = True
		
		Call SystemsDisplayCaseNone()
		' Passing mbShowColType applies the column choices stored by CheckResColsChanged.
		Call SystemsDisplay(grdResNET, False, mbShowColType)
		
		mbDuringGridFill = False
		
	End Sub
	
	Private Sub UpdateGraphicsVignet(ByVal lSystem As Long)
		Dim lRow As Short
		
	End Sub
	
	''' <summary>
	''' Redraws picSchematic from picSchematicOrig every time, so overlays from an earlier system
	''' never build up.
	''' </summary>
	Private Sub SchematicSelDraw2008(ByVal lSystem As Integer)
		Dim fntTitle As Font
		Dim fntStd As Font
		Dim brsh As Brush
		Dim gr As Graphics
		
		brsh = Brushes.Black
		
		fntStd = New Font("Arial", 8, FontStyle.Regular)
		fntTitle = New Font("Arial", 9, FontStyle.Regular)
		'********************************************************************************
		With picSchematic.ClientRectangle
			m_BitmapSch = New Bitmap(.Width, .Height)
		End With
		gr = Graphics.FromImage(m_BitmapSch)
		
		' The white clear covers any part of the bitmap larger than the original image drawn at
		' 0,0.
		gr.Clear(Color.White)
		gr.DrawImage(picSchematicOrig.Image, 0, 0)
		
		Call Systems.SchematicSelDraw(lSystem, gr, fntStd, fntTitle, brsh)
		
		picSchematic.Image = m_BitmapSch
		
		fntStd.Dispose()
		fntTitle.Dispose()
		gr.Dispose()
		'********************************************************************************
	End Sub
	
	
	''' <summary>
	''' Draws three white centred bold lines (12 pt title, 10 pt body) over the box's current
	''' picture.
	''' </summary>
	Private Sub SetupNoCBDTextDraw()
		Dim lWidth As Integer
		Dim selectedBrush As Brush
		Dim fntArial37Bold As Font
		Dim fntArial32Bold As Font
		Dim gr As Graphics
		Dim sMainTitle As String
		Dim sSubText1 As String
		Dim sSubText2 As String
		
		sMainTitle = "Camera Adapter Warning!"
		sSubText1 = "There is no standard camera body depth [CBD] for cameras using this Camera Adapter."
		sSubText2 = "You MUST enter a positive value for the CBD, otherwise you will see no results!"
		selectedBrush = Brushes.White
		
		fntArial37Bold = New Font("Arial", 12, FontStyle.Bold)
		fntArial32Bold = New Font("Arial", 10, FontStyle.Bold)
		'********************************************************************************
		With pctMIDABEX_CBDMsg.ClientRectangle
			m_BitmapCBD = New Bitmap(.Width, .Height)
			
			gr = Graphics.FromImage(m_BitmapCBD)
			' The source is the box's current image, which is then replaced by m_BitmapCBD. A
			' second call therefore draws the text over the already texted bitmap.
			gr.DrawImage(pctMIDABEX_CBDMsg.Image, 0, 0)
			
			lWidth = pctMIDABEX_CBDMsg.ClientSize.Width / 2
			Call SuperimposeText(pctMIDABEX_CBDMsg, gr, fntArial37Bold, selectedBrush, sMainTitle, lWidth, 60, StringAlignment.Center)
			Call SuperimposeText(pctMIDABEX_CBDMsg, gr, fntArial32Bold, selectedBrush, sSubText1, lWidth, 100, StringAlignment.Center)
			Call SuperimposeText(pctMIDABEX_CBDMsg, gr, fntArial32Bold, selectedBrush, sSubText2, lWidth, 140, StringAlignment.Center)
			
			pctMIDABEX_CBDMsg.Image = m_BitmapCBD
		End With
		
		fntArial37Bold.Dispose()
		fntArial32Bold.Dispose()
		gr.Dispose()
		'********************************************************************************
		
	End Sub
	
	''' <summary>
	''' Rebuilds the schematic from the original image, then writes "Object" at a random point.
	''' CInt(Rnd() * 100) gives x from 0 to 100 and y from 0 to 200.
	''' </summary>
	Private Sub PersistBitmapSchematic()
		Dim selectedBrush As Brush
		Dim gr As Graphics
		
		selectedBrush = Brushes.Black
		'********************************************************************************
		With picSchematic.ClientRectangle
			m_BitmapSch = New Bitmap(.Width, .Height)
		End With
		gr = Graphics.FromImage(m_BitmapSch)
		
		gr.Clear(Color.White)
		gr.DrawImage(picSchematicOrig.Image, 0, 0)
		gr.DrawString("Object", Me.Font, selectedBrush, CInt(Rnd() * 100), CInt(Rnd() * 200))
		
		picSchematic.Image = m_BitmapSch
		'********************************************************************************
		gr.Dispose()
		gr.Dispose()
	End Sub
	
	''' <summary>
	''' Unlike ChangeProjNotes, no BackupReqs or UpdateResults call is made here, so a designer
	''' change takes no undo backup and recomputes nothing.
	''' </summary>
	Private Sub ChangeProjDesigner()
		Dim sNewProjDesigner As String
		Dim sOldProjDesigner As String
		
		' A nested call exits without touching state, so the outer handler keeps ownership and
		' resets it.
		If (SMGet() = STATE_CHANGING) Then
			Exit Sub
		Else
			Call SMSet(STATE_CHANGING)
		End If
		sNewProjDesigner = txtProjDesigner.Text
		sOldProjDesigner = GetProjectDesigner
		If (sOldProjDesigner <> sNewProjDesigner) Then
			Call SetProjectDesigner(sNewProjDesigner)
		End If
		Call ShowProjectDesigner()
		Call SMSet(STATE_GROUND)
		
	End Sub
	
	Private Sub ChangeProjNotes()
		Dim sNewProjNotes As String
		Dim sOldProjNotes As String
		
		If (SMGet() = STATE_CHANGING) Then
			Exit Sub
		Else
			Call SMSet(STATE_CHANGING)
		End If
		sNewProjNotes = txtProjNotes.Text
		sOldProjNotes = GetProjectNotes
		If (sOldProjNotes <> sNewProjNotes) Then
			' Notes are backed up before they are set, the same as the numeric requirements.
			Call BackupReqs(enReqType.RQ_Notes)
			Call SetProjectNotes(sNewProjNotes)
			Call UpdateResults()
		End If
		Call ShowProjectNotes()
		Call SMSet(STATE_GROUND)
	End Sub
	
	
	Private Sub ChangeSpecCongVal()
		Dim sngCongVal As Single
		Dim sngOldCongVal As Single
		
		' Check that we have been called with valid data in the text box
		If (Not TestTxtAsValidFloat(txtSpecCongVal, False, False)) Then
			Call ShowSpecCongVal()
			Exit Sub
		End If
		
		' Unlike ChangeCameraBodyCustVal, a busy state exits at once without redisplaying the box.
		If (SMGet() = STATE_CHANGING) Then
			Exit Sub
		Else
			Call SMSet(STATE_CHANGING)
		End If
		
		sngCongVal = System.Math.Abs(CSng(txtSpecCongVal.Text))
		' After Abs, values from 4 to 1e11 are accepted. A typed 3 or -3 fails.
		If (sngCongVal < 4) Or (sngCongVal > 100000000000.0) Then
			GoTo ErrorHandler
		End If
		sngOldCongVal = ReqsGetSpecCongVal
		If (sngCongVal <> sngOldCongVal) Then
			Call BackupReqs(enReqType.RQ_SpecCongVal)
			Call ReqsSetSpecCongVal(sngCongVal)
			
			' SliderBkup runs after the new value is stored and under the same type, so the slider
			' state matches the new value.
			Call SliderBkup(enReqType.RQ_SpecCongVal)
			
			Call UpdateResults()
		End If
		Call ShowSpecCongVal()
		Call SMSet(STATE_GROUND)
		Exit Sub
		
		'****************
		
ErrorHandler: 
		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
		' There is no CleanUp label, so this path does the redisplay and state reset itself.
		MsgBox("Value must be more than " & VB6.Format(4, "0mm") & " and less than " & VB6.Format(100000000000.0, "0mm"))
		Call ShowSpecCongVal()
		
		Call SMSet(STATE_GROUND)
		
	End Sub
	
	
	Private Sub ChangeSpecImgSizeCustHeight()
		Dim lSensIndex As Short
		Dim sngNewSensSize As Single
		Dim sngOldSensSize As Single
		Dim sngHalfNewSensSize As Single
		
		If Not TestTxtAsValidFloat(txtSpecImgSizeCustHeight, False, False) Then
			Call ShowSpecImgSizeCustHeight()
			Exit Sub
		End If
		
		'-------Do not respond if in the midst of processing another event-------
		If (SMGet() = STATE_CHANGING) Then
			GoTo CleanUp
		Else
			Call SMSet(STATE_CHANGING)
		End If
		
		sngNewSensSize = System.Math.Abs(CSng(txtSpecImgSizeCustHeight.Text))
		
		' we use 'true size' here as 'height'
		sngHalfNewSensSize = CnvDispSizeToHalfHeight(sngNewSensSize)
		If sngHalfNewSensSize < 0.1 Or sngHalfNewSensSize > 100 Then
			GoTo ErrorHandler
		End If
		
		' we use 'half height' here as 'height'
		lSensIndex = 0
		' Index 0 reads the stored height and index 1, in the width routine, reads the width. Both
		' values are compared in the same half-size form that is stored.
		sngOldSensSize = GetSpecImgSizeCustForDisplay(lSensIndex)
		If sngOldSensSize <> sngHalfNewSensSize Then
			Call BackupReqs(enReqType.RQ_SpecImgSizeCust)
			Call ReqsSetSpecImgSizeCustHeight(sngHalfNewSensSize)
			
			Call UpdateResults()
		End If
		Call ShowSpecImgSizeCustHeight()
		Call SMSet(STATE_GROUND)
		Exit Sub
		
		'****************
		
ErrorHandler: 
		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
		MsgBox("Value must be more than " & VB6.Format(0.1, "0mm") & " and less than " & VB6.Format(100, "0mm"))
CleanUp: 
		Call ShowSpecImgSizeCustHeight()
		Call SMSet(STATE_GROUND)
		
	End Sub
	
	Private Sub ChangeSpecImgSizeCustWidth()
		Dim lSensIndex As Short
		Dim sngNewSensSize As Single
		Dim sngOldSensSize As Single
		Dim sngHalfNewSensSize As Single
		
		If Not TestTxtAsValidFloat(txtSpecImgSizeCustWidth, False, False) Then
			Call ShowSpecImgSizeCustWidth()
			Exit Sub
		End If
		
		'-------Do not respond if in the midst of processing another event-------
		If (SMGet() = STATE_CHANGING) Then
			GoTo CleanUp
		Else
			Call SMSet(STATE_CHANGING)
		End If
		
		sngNewSensSize = System.Math.Abs(CSng(txtSpecImgSizeCustWidth.Text))
		
		sngHalfNewSensSize = CnvDispSizeToHalfHeight(sngNewSensSize)
		' Width allows 0 up to 1000 after conversion, which is looser than the height range of 0.1
		' to 100.
		If sngHalfNewSensSize < 0 Or sngHalfNewSensSize > 1000 Then
			GoTo ErrorHandler
		End If
		
		lSensIndex = 1
		sngOldSensSize = GetSpecImgSizeCustForDisplay(lSensIndex)
		If sngOldSensSize <> sngHalfNewSensSize Then
			' Height and width both back up under RQ_SpecImgSizeCust.
			Call BackupReqs(enReqType.RQ_SpecImgSizeCust)
			Call ReqsSetSpecImgSizeCustWidth(sngHalfNewSensSize)
			
			Call UpdateResults()
		End If
		Call ShowSpecImgSizeCustWidth()
		Call SMSet(STATE_GROUND)
		Exit Sub
		
		'****************
		
ErrorHandler: 
		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
		MsgBox("Value must be more than " & VB6.Format(0, "0mm") & " and less than " & VB6.Format(1000, "0mm"))
CleanUp: 
		Call ShowSpecImgSizeCustWidth()
		Call SMSet(STATE_GROUND)
		
	End Sub
	
	
	Private Sub ChangeSpecObjSizeVal()
		Dim sngNewObjSize As Single
		Dim sngHalfNewObjSize As Single
		Dim sngOldObjSize As Single
		Dim sList As String
		
		' Check that we have been called with valid data in the text
		' box.  Simple thing for now is that it must be a number.
		If Not TestTxtAsValidFloat(txtSpecObjSizeVal, False, False) Then
			Call ShowSpecObjSizeVal()
			Exit Sub
		End If
		
		sList = Trim(txtSpecObjSizeVal.Text)
		
		' The guard tests and sets the literal 1, but the routine ends by setting STATE_GROUND.
		If SMGet() = 1 Then
			Exit Sub
		Else
			Call SMSet(1)
		End If
		
		' Getting value that we want to set
		If ReqsGetSpecObjType() = 0 Then
			sngNewObjSize = System.Math.Abs(CSng(txtSpecObjSizeVal.Text))
			sngHalfNewObjSize = CnvDispSizeToHalfHeight(sngNewObjSize)
			If sngHalfNewObjSize < 0 Then
				sngHalfNewObjSize = -sngHalfNewObjSize
			End If
			' The accepted half-size runs from 0 to 1e9.
			If sngHalfNewObjSize < 0 Or sngHalfNewObjSize > 1000000000.0 Then
				GoTo ErrorHandler
			End If
			
			sngOldObjSize = ReqsGetSpecObjSizeVal
			If sngOldObjSize <> sngHalfNewObjSize Then
				Call BackupReqs(enReqType.RQ_SpecObjSizeVal)
				Call ReqsSetSpecObjSizeVal(sngHalfNewObjSize)
				
				Call SliderBkup(enReqType.RQ_SpecObjSizeVal)
				
				Call UpdateResults()
			End If
		Else
			' No Abs is applied here. A positive entry is negated, so typing 2 stores -2, while a
			' typed -2 stays -2.
			sngNewObjSize = CSng(txtSpecObjSizeVal.Text)
			If sngNewObjSize > 0 Then
				sngNewObjSize = -sngNewObjSize
			End If
			' The accepted magnification runs from -1000 to -0.001. A typed 0.0005 becomes
			' -0.0005, which is above -0.001, so it is rejected.
			If sngNewObjSize < -1000 Or sngNewObjSize > -0.001 Then
				GoTo ErrorHandler
			End If
			
			sngOldObjSize = ReqsGetSpecObjSize_Mag
			If sngOldObjSize <> sngNewObjSize Then
				Call BackupReqs(enReqType.RQ_SpecObjSize_Mag)
				Call ReqsSetSpecObjSize_Mag(sngNewObjSize)
				
				Call SliderBkup(enReqType.RQ_SpecObjSize_Mag)
				Call UpdateResults()
			End If
		End If
		Call ShowSpecObjSizeVal()
		
		Call SMSet(STATE_GROUND)
		Exit Sub
		
		'----------------
		
ErrorHandler: 
		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
		' Get user to fix duff value in box
		If ReqsGetSpecObjType() = 0 Then
			MsgBox("Object size must be more than " & VB6.Format(0, "0mm") & " and less than " & VB6.Format(1000000000.0, "0mm"), MsgBoxStyle.Information, "Object size warning!")
		Else
			MsgBox("For a real image, magnification is always NEGATIVE!" & vbNewLine & vbNewLine & "So [in ValteLix] your magnification must " & vbNewLine & "be between " & VB6.Format(CShort(-1000), "0.0#x") & " and " & VB6.Format(-0.001, "0.0###x"), MsgBoxStyle.Information, "Object size warning!")
		End If
		Call ShowSpecObjSizeVal()
		
		Call SMSet(STATE_GROUND)
		
	End Sub
	
	
	Private Sub ChangeSpecCofCCustomVal()
		Dim sngPixelSizeUM As Single
		Dim sngOldPixelSizeUM As Single
		Dim sList As String
		
		If Not TestTxtAsValidFloat(txtSpecCofCCustom, False, False) Then
			Call ShowSpecCofCCustom(True)
			Exit Sub
		End If
		sList = Trim(txtSpecCofCCustom.Text)
		
		If SMGet() = 1 Then
			Exit Sub
		Else
			Call SMSet(1)
		End If
		
		' The entry is scaled by 0.001 before it is checked and stored. A typed 5 stores 0.005, so
		' entries from 0.1 to 50 pass, matching the limits in the message.
		sngPixelSizeUM = 0.001 * System.Math.Abs(CSng(sList))
		If sngPixelSizeUM < 0.0001 Or sngPixelSizeUM > 0.05 Then
			GoTo ErrorHandler
		End If
		
		' The comparison and store both use the scaled value, so a redisplay after the change is
		' based on the scaled figure.
		sngOldPixelSizeUM = ReqsGetSpecCircOfConf
		If sngOldPixelSizeUM <> sngPixelSizeUM Then
			Call BackupReqs(enReqType.RQ_SpecCofC)
			Call ReqsSetSpecCircOfConf(sngPixelSizeUM)
			
			Call UpdateResults()
		End If
		Call ShowSpecCofCCustom(True)
		Call SMSet(STATE_GROUND)
		Exit Sub
		
		
		'****************
		
ErrorHandler: 
		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
		MsgBox("Pixel szie must be more than " & VB6.Format(0.1, "0.0um") & " and less than " & VB6.Format(50, "0um"), MsgBoxStyle.Information, "Object size warning!")
		Call ShowSpecCofCCustom(True)
		Call SMSet(STATE_GROUND)
		
	End Sub
	
	''' <summary>
	''' This method is not guarded by state. It only rebuilds the display after a column is shown or
	''' hidden.
	''' </summary>
	Private Sub CheckResColsChanged(ByVal nIndex As Integer, ByVal nCheckState As Integer)
		
		' Extra protection - shouldn't get this far.
		If (mbDuringLoad = True) Then
			Exit Sub
		End If
		
		' A check state of 1 (Checked) shows the column. Any other value, including Indeterminate,
		' hides it.
		If (nCheckState = 1) Then
			mbShowColType(nIndex) = True
		Else
			mbShowColType(nIndex) = False
		End If
		Call SystemsDisplay2008()
		' SystemDisplay(True) redraws even if nothing else changed.
		Call SystemDisplay(True) 'Force a refresh
		
	End Sub
	
	Private Sub CheckLensFlagChanged(ByVal nIndex As LensFlags, ByVal nCheckState As Integer)
		
		' Ensures we only have one check box extra fine
		If (SMGet() = 1) Then
			Exit Sub
		Else
			SMSet(1)
		End If
		
		' Do a quick validation check
		If (chkResLensFlag_Standard.CheckState <> System.Windows.Forms.CheckState.Checked And chkResLensFlag_NIR.CheckState <> System.Windows.Forms.CheckState.Checked And chkResLensFlag_Prism.CheckState <> System.Windows.Forms.CheckState.Checked And chkResLensFlag_Redundant.CheckState <> System.Windows.Forms.CheckState.Checked And chkResLensFlag_Metal.CheckState <> System.Windows.Forms.CheckState.Checked And chkResLensFlag_Azimuth.CheckState <> System.Windows.Forms.CheckState.Checked And chkResLensFlag_XXX.CheckState <> System.Windows.Forms.CheckState.Checked And chkResLensFlag_YYY.CheckState <> System.Windows.Forms.CheckState.Checked) Then
			SyncCtrlsLensFlags()
			Call SMSet(0)
			Exit Sub
		End If
		
		' The flag is stored without a BackupReqs call before UpdateResults.
		If (nCheckState = 1) Then
			Call ReqsSetLensFlag(nIndex, True)
		Else
			Call ReqsSetLensFlag(nIndex, False)
		End If
		Call UpdateResults()
		
		Call SMSet(0)
		
	End Sub
	
	Private Sub CheckFocusTypeFlagChanged(ByVal nFocusType As CyneTiaFocusType, ByVal nCheckState As Integer)
		
		' Ensures we only have one check box extra fine
		If (SMGet() = 1) Then
			Exit Sub
		Else
			SMSet(1)
		End If
		
		' Unlike the lens flags, nothing stops every focus type from being cleared.
		If (nCheckState = 1) Then
			Call ReqsSetUseFocusType(nFocusType, True)
		Else
			Call ReqsSetUseFocusType(nFocusType, False)
		End If
		Call UpdateResults()
		
		Call SMSet(0)
		
	End Sub
	
	Public Sub Do01Print(ByVal bFromMainForm As Boolean)
		Dim nSys As Integer
		Dim lImageWidth As Integer
		Dim sngImageRatio As Single
		Dim lWidthResult As Integer
		Dim enLensFamily As CyneTiaLensType
		Dim sMessage As String
		
		' Printing needs at least one good system. The selected item is mapped to its system
		' number before its lens family is checked.
		If TotalSystemsGood() > 0 Then
			nSys = FindSystemForItem(mnSelectedSys)
			enLensFamily = GetSysDataLensFamily(nSys)
			' A Mivanex system printed from the main form is sent to the configurator instead.
			' From elsewhere, the configurator is first set up for this system so the printout can
			' use it.
			If (enLensFamily = CyneTiaLensType.enLT_Mivanex And bFromMainForm = True) Then
				sMessage = "Mivanex printouts must come from inside the Mivanex configurator"
				sMessage = sMessage & vbCrLf & vbCrLf & "Do you want to load the configurator now?"
				If (MsgBox(sMessage, vbYesNo, "Printout for an Mivanex system") = MsgBoxResult.Yes) Then
					Call Mivanex_Configure()
				End If
				Exit Sub
			ElseIf (enLensFamily = CyneTiaLensType.enLT_Mivanex) Then
				Call SystemMivanexConfiguration.InitialiseForSys(nSys)
			End If
		Else
			MsgBox("No real system to print!  You will need to change the specifications and get real solutions first.", vbOKOnly + vbInformation, "Printout warning")
			Exit Sub
		End If
		
		' The print box starts at 825 pixels wide. If the drawn width is more than three times the
		' box height, the box is widened and the system drawn again; with a height of 200 and a
		' drawing 900 wide, the ratio is 4.5, so the width becomes 950.
		picPartsDrgPrint.Width = 825
		lImageWidth = SystemSelSysDraw2008(nSys, Me.picPartsDrgPrint, 0, 0)
		
		sngImageRatio = lImageWidth / picPartsDrgPrint.Height
		If (sngImageRatio > 3) Then
			picPartsDrgPrint.Width = lImageWidth + 50
			lWidthResult = SystemSelSysDraw2008(nSys, Me.picPartsDrgPrint, 0, 0)
		End If
		
		' mnPageToPrint is set back to 1 before every print run.
		mnPageToPrint = 1
		Me.dlgPrintDialog.Document = Me.prnPrintDocument
		If (Me.dlgPrintDialog.ShowDialog() = DialogResult.OK) Then
			Me.dlgPrintDialog.Document.Print()
		End If
	End Sub
	
	Private Sub Do02Undo()
		Dim nTypeMainUndo As enReqType
		Dim nTypeSubUndo As enReqType
		
		If (ReadyForUndo() = False) Then
			Exit Sub
		End If
		' The backup types are read before UndoReqs runs. The main type is then passed to
		' SliderUndo.
		Call BackupTypeGet(nTypeMainUndo, nTypeSubUndo)
		Call SMSet(1)
		Call UndoReqs()
		Call SliderUndo(nTypeMainUndo)
		' Lists are synced before controls and warnings, the same order used by every whole-spec
		' load below.
		Call SyncLists()
		Call SyncCtrls()
		Call SyncWarnings()
		
		Call UpdateResults()
		Call ShowFileTitle(ReqsGet.szFileTitle)
		Call SMSet(0)
		
	End Sub
	
	Private Sub Do03Recall()
		Call SMSet(1)
		' Recall backs up under RQ_ActRecall and uses the same type for the slider backup. The
		' title is then cleared because the values do not come from a named file.
		Call BackupReqs(enReqType.RQ_ActRecall)
		Call INIReqsRead()
		
		Call SyncLists()
		Call SyncCtrls()
		Call SyncWarnings()
		
		Call SliderBkup(enReqType.RQ_ActRecall)
		
		Call UpdateResults()
		
		Call ShowFileTitle("")
		Call SMSet(0)
	End Sub
	
	Private Sub Do04New()
		Call SMSet(1)
		' The backup type is RQ_ActFileNew, but the slider backup uses RQ_ActFileRead, like the
		' other routines that replace every requirement.
		Call BackupReqs(enReqType.RQ_ActFileNew)
		Call ReqsDefault()
		
		Call SyncLists()
		Call SyncCtrls()
		Call SyncWarnings()
		
		Call SliderBkup(enReqType.RQ_ActFileRead)
		
		Call UpdateResults()
		
		Call ShowFileTitle("")
		Call SMSet(0)
		
	End Sub
	
	Private Sub Standard_SetupBasic()
		Dim bSuccess As Boolean
		Dim frmTmp As frmBasicSetup
		
		' Nothing happens unless INICode.HiddenSystemBasicShow is True.
		If (INICode.HiddenSystemBasicShow = False) Then
			Exit Sub
		End If
		
		frmTmp = New frmBasicSetup
		' Display returning False leaves the requirements untouched.
		bSuccess = frmTmp.Display
		
		If (bSuccess = False) Then
			Exit Sub
		End If
		
		frmTmp = Nothing
		
		' The state guard is checked only after the dialog closes.
		If (SMGet() = STATE_CHANGING) Then
			Exit Sub
		End If
		Call SMSet(STATE_CHANGING)
		
		Call BackupReqs(enReqType.RQ_SpecUseSysBasic)
		Call BLS_SetSpecsForStandardLenses()
		
		Call SyncLists()
		Call SyncCtrls()
		Call SyncWarnings()
		
		'Need to re-evaluate slider list.
		Call SliderBkup(enReqType.RQ_ActFileRead)
		
		Call UpdateResults()
		
		Call SMSet(STATE_GROUND)
	End Sub
	
	Private Sub Standard_SetupSingleLens()
		Dim bSuccess As Boolean
		Dim frmTmp As frmStandardSetup
		Dim nRetval As Integer
		Dim nSensorFormatFI As Integer
		Dim nSensorFormatSE As Integer
		Dim sSensorFormatErr As String
		Dim sTmpString As String
		
		frmTmp = New frmStandardSetup
		bSuccess = frmTmp.Display
		
		If (bSuccess = False) Then
			Exit Sub
		End If
		
		frmTmp = Nothing
		
		sSensorFormatErr = ""
		sTmpString = ""
		
		' Under Option Strict Off, False compares as 0, so any nonzero result from
		' SLS_CheckChangeSensorDims lets the routine continue.
		nRetval = SLS_CheckChangeSensorDims(nSensorFormatSE, nSensorFormatFI, sSensorFormatErr, sTmpString)
		If (nRetval = False) Then
			Exit Sub
		End If
		
		If (SMGet() = STATE_CHANGING) Then
			Exit Sub
		End If
		Call SMSet(STATE_CHANGING)
		
		Call BackupReqs(enReqType.RQ_SpecUseSysStandard)
		Call SLS_SetSpecsForStandardLenses()
		
		Call SyncLists()
		Call SyncCtrls()
		Call SyncWarnings()
		
		'Need to re-evaluate slider list.
		Call SliderBkup(enReqType.RQ_ActFileRead)
		
		Call UpdateResults()
		
		Call SMSet(STATE_GROUND)
	End Sub
	
	Private Sub Do04Open()
		Dim nChannel As Short
		Dim lFileType As Short
		Dim sPath As String
		Dim sFileTitle As String
		Dim sFileName As String
		Dim sFilter As String
		Dim sTitle As String
		Dim Dp As CSApplication
		Dim arraychFileHandle() As Integer
		Dp = New CSApplication
		
		sFileTitle = ""
		sFilter = "Test file (*.SPEC)|*.SPEC"
		lFileType = 1
		sFileName = "SPEC"
		sTitle = "Open specifications/options file from disk"
		' The folder name is appended straight to Dp.Path, and the file title is appended the same
		' way below.
		sPath = Dp.Path & "UserData"
		If Dir(sPath) = "" Then
		End If
		
		' When FileRead returns False, nothing is backed up or changed.
		If mcCMD.FileRead(sFilter, lFileType, sFileName, sTitle, sPath, sFileTitle) = False Then
			Exit Sub
		End If
		
		Call SMSet(1)
		' The backup is taken before the file is read, so a read that succeeds can be undone.
		Call BackupReqs(enReqType.RQ_ActFileRead)
		
		'Add full path to file
		sFileTitle = Trim(sFileTitle)
		' FreeFile gives the next file number not in use.
		nChannel = FreeFile()
		Try
			FileOpen(nChannel, sPath & sFileTitle, OpenMode.Input)
			Call FileReadData(nChannel, sFileTitle)
		Catch
			Call FileClose(nChannel)
			Call SMSet(0)
			Throw
		End Try
		ReDim arraychFileHandle(0)
		arraychFileHandle(0) = nChannel
		Call FileClose(arraychFileHandle)
		
		' The full path is recorded with mcFileMenu only after a read that succeeds.
		mcFileMenu.AddFile(sPath & sFileTitle)
		
		Call SyncLists()
		Call SyncCtrls()
		' Open is the only routine here that also calls SyncMenus.
		Call SyncMenus()
		Call SyncWarnings()
		
		Call SliderBkup(enReqType.RQ_ActFileRead)
		
		Call UpdateResults()
		
		Call ShowFileTitle(sFileTitle)
		Call SMSet(0)
	End Sub
	
End Class
