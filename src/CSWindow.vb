' Moves WinForms forms to fixed spots and toggles their always-on-top state. Each placement
' routine measures an area and converts it and the form size to twips. With an MDI parent, Center
' measures that parent's client area and the corner routines measure frmMain's; otherwise they
' measure the primary screen. Each routine then computes a position and converts it back to pixels
' for SetBounds. Only X and Y are applied, so the form's size never changes.
Option Strict Off
Option Explicit On
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6.Support
Friend Class CSWindow
	
	Private Const iCB_CLEAR_ERR As Integer = vbObjectError + 515
	Private Const iCB_SET_ERR As Integer = vbObjectError + 516
	Private Const iCB_PASTE_ERR As Integer = vbObjectError + 517
	Private Const FORM_LOCN As String = "FormLocation"
	
	
	Private Const HWND_TOP As Short = 0
	Private Const HWND_TOPMOST As Short = (-1)
	Private Const HWND_NOTOPMOST As Short = (-2)
	Private Const HWND_BOTTOM As Short = 1
	Private Const SWP_NOMOVE As Short = 2
	Private Const SWP_NOSIZE As Short = 1
	Private Const SWP_NOSIZE_NOMOVE As Boolean = True
	Private Const SWP_NOACTIVATE As Integer = &H10
	
	''' <summary>
	''' SetWindowPos ignores the zero coordinates because SWP_NOMOVE and SWP_NOSIZE are set, and
	''' SWP_NOACTIVATE leaves focus where it was.
	''' </summary>
	Public WriteOnly Property OnTop(ByVal frmTop As System.Windows.Forms.Form) As Boolean
		Set(ByVal Value As Boolean)
			If Value Then
				Call SetWindowPos(frmTop.Handle.ToInt32, HWND_TOPMOST, 0, 0, 0, 0, SWP_NOACTIVATE Or SWP_NOMOVE Or SWP_NOSIZE)
			Else
				Call SetWindowPos(frmTop.Handle.ToInt32, HWND_NOTOPMOST, 0, 0, 0, 0, SWP_NOACTIVATE Or SWP_NOMOVE Or SWP_NOSIZE)
			End If
		End Set
	End Property
	
	''' <summary>
	''' A vBot of zero centres vertically; any other value puts the top two form heights above the
	''' bottom, leaving one form height free below.
	''' </summary>
	Public Sub Center(ByRef frm As System.Windows.Forms.Form, Optional ByRef vBot As Integer = Nothing)
        Dim lX As Integer
        Dim lY As Integer
		Dim lRV As Integer
        Dim lRH As Integer
        Dim rc As Drawing.Rectangle
        ' Error trapping is armed only in this branch, so a failing MDI read jumps to Skip, which
        ' centres on the screen and ignores vBot.
        If Not frm.MdiParent Is Nothing Then
            On Error GoTo Skip
            rc = frm.MdiParent.ClientRectangle
            lRV = VB6.PixelsToTwipsY((rc.Height))
            rc = frm.MdiParent.ClientRectangle
            lRH = VB6.PixelsToTwipsX((rc.Width))
        Else
            rc = System.Windows.Forms.Screen.PrimaryScreen.Bounds
            lRV = VB6.PixelsToTwipsY((rc.Height))
            rc = System.Windows.Forms.Screen.PrimaryScreen.Bounds
            lRH = VB6.PixelsToTwipsX((rc.Width))
        End If
        ' The / result is a Double stored into an Integer, which Option Strict Off allows with
        ' rounding. For example, a 19200-twip area and a 3000-twip form give 8100.
        lX = (lRH - VB6.PixelsToTwipsX(frm.Width)) / 2
        ' For example, with a 14400-twip-high area and a 3000-twip form, vBot zero gives 5700 and
        ' any other value gives 8400.
        If vBot = 0 Then
            lY = (lRV - VB6.PixelsToTwipsY(frm.Height)) / 2
        Else : lY = lRV - (2 * VB6.PixelsToTwipsY(frm.Height))
        End If
        frm.SetBounds((VB6.TwipsToPixelsX(lX)), (VB6.TwipsToPixelsY(lY)), 0, 0, System.Windows.Forms.BoundsSpecified.X Or System.Windows.Forms.BoundsSpecified.Y)
        Exit Sub
Skip:   rc = System.Windows.Forms.Screen.PrimaryScreen.Bounds
        lRV = VB6.PixelsToTwipsY((rc.Height))
        rc = System.Windows.Forms.Screen.PrimaryScreen.Bounds
        lRH = VB6.PixelsToTwipsX((rc.Width))
        lX = (lRH - VB6.PixelsToTwipsX(frm.Width)) / 2
        lY = (lRV - VB6.PixelsToTwipsY(frm.Height)) / 2

        frm.SetBounds((VB6.TwipsToPixelsX(lX)), (VB6.TwipsToPixelsY(lY)), 0, 0, System.Windows.Forms.BoundsSpecified.X Or System.Windows.Forms.BoundsSpecified.Y)
    End Sub
	
	''' <summary>
	''' lX and lY are a point in twips. A form that would cross the screen's right or bottom edge is
	''' flipped to the left of or above that point.
	''' </summary>
	Public Sub AtMouse(ByRef frm As System.Windows.Forms.Form, ByRef lX As Integer, ByRef lY As Integer)
		
		Dim lH, lW, lYOff As Integer
        Dim lXOff As Integer
        With frm
            lH = VB6.PixelsToTwipsY((.Height))
            lW = VB6.PixelsToTwipsX((.Width))

            ' For example, on a 19200-twip-wide screen, lX 18000 and a 3000-twip form give 21000,
            ' so Left becomes 15000 twips.
            If lX + lW > VB6.PixelsToTwipsX((System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width)) Then lXOff = -lW
            If lY + lH > VB6.PixelsToTwipsY((System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height)) Then lYOff = -lH

            .Left = VB6.TwipsToPixelsX((lX + lXOff))
            .Top = VB6.TwipsToPixelsY((lY + lYOff))
        End With
    End Sub
	
	Public Sub TopLeft(ByRef frm As System.Windows.Forms.Form)
		
        Dim lTop, lLeft As Integer
        ' This fixed offset in twips comes to roughly 33 by 100 pixels at 15 twips per pixel.
        lLeft = 500
        lTop = 1500
		frm.SetBounds(VB6.TwipsToPixelsX(lLeft), VB6.TwipsToPixelsY(lTop), 0, 0, System.Windows.Forms.BoundsSpecified.X Or System.Windows.Forms.BoundsSpecified.Y)
	End Sub

    Public Sub BotLeft(ByRef frm As System.Windows.Forms.Form)
        Dim lRV, lX, lY As Integer
        Dim rc As Drawing.Rectangle
        ' Without an MDI parent, or if reading frmMain fails, control falls through skip to the
        ' primary screen's height.
        If Not frm.MdiParent Is Nothing Then
            On Error GoTo skip
            rc = frmMain.ClientRectangle
            lRV = VB6.PixelsToTwipsY(rc.Height)
            GoTo CONTINUE1
        End If
skip:
        rc = System.Windows.Forms.Screen.PrimaryScreen.Bounds
        lRV = VB6.PixelsToTwipsY(rc.Height)
CONTINUE1:
       
        lX = 0
        lY = lRV - VB6.PixelsToTwipsY(frm.Height)
        frm.SetBounds(VB6.TwipsToPixelsX(lX), VB6.TwipsToPixelsY(lY), 0, 0, System.Windows.Forms.BoundsSpecified.X Or System.Windows.Forms.BoundsSpecified.Y)

    End Sub

    Public Sub TopRight(ByRef frm As System.Windows.Forms.Form)
        Dim lRH, lX, lY As Integer
        Dim rc As Drawing.Rectangle
        If Not frm.MdiParent Is Nothing Then
            On Error GoTo skip
            rc = frmMain.ClientRectangle
            lRH = VB6.PixelsToTwipsX(rc.Width)
            GoTo CONTINUE1
        End If
skip:
        rc = System.Windows.Forms.Screen.PrimaryScreen.Bounds
        lRH = VB6.PixelsToTwipsX(rc.Width)
CONTINUE1:

        ' The form's right edge meets the area's right side, at the top.
        lX = lRH - VB6.PixelsToTwipsX(frm.Width)
        lY = 0
        frm.SetBounds(VB6.TwipsToPixelsX(lX), VB6.TwipsToPixelsY(lY), 0, 0, System.Windows.Forms.BoundsSpecified.X Or System.Windows.Forms.BoundsSpecified.Y)
    End Sub

    Public Sub BotRight(ByRef frm As System.Windows.Forms.Form)
        Dim lRV, lRH, lRX, lRY As Integer
        Dim rc As Drawing.Rectangle
        If Not frm.MdiParent Is Nothing Then
            On Error GoTo skip
            rc = frmMain.ClientRectangle
            lRV = VB6.PixelsToTwipsY(rc.Height)
            rc = frmMain.ClientRectangle
            lRH = VB6.PixelsToTwipsX(rc.Width)
            GoTo continue1
        End If
skip:
        rc = System.Windows.Forms.Screen.PrimaryScreen.Bounds
        lRV = VB6.PixelsToTwipsY(rc.Height)
        rc = System.Windows.Forms.Screen.PrimaryScreen.Bounds
        lRH = VB6.PixelsToTwipsX(rc.Width)
continue1:

        ' Subtracting the form size makes its bottom-right corner meet the area's bottom-right
        ' corner.
        lRX = lRH - VB6.PixelsToTwipsX(frm.Width)
        lRY = lRV - VB6.PixelsToTwipsY(frm.Height)
        frm.SetBounds(VB6.TwipsToPixelsX(lRX), VB6.TwipsToPixelsY(lRY), 0, 0, System.Windows.Forms.BoundsSpecified.X Or System.Windows.Forms.BoundsSpecified.Y)

    End Sub
End Class
