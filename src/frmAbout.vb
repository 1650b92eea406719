Public Class frmAbout

    ''' <summary>
    ''' Fills both text blocks and the version line, then blocks until the user closes the dialog.
    ''' </summary>
    Public Sub Display(ByVal szText1 As String, ByVal szText2 As String)
        ' Mono leaves the Help drop-down open over this modal box: a second About click while it shows does nothing.
        If Me.Visible Then Exit Sub
        'Set the text
        lblText1.Text = szText1
        lblText2.Text = szText2
        Dim clApp As New CSApplication
        lblVersion.Text = "Version " & clApp.Version
        'Display modally
        Me.ShowDialog()

    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        'Close the dialog box
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        'Close the dialog box
        Me.Close()
    End Sub

    Private Sub frmAbout_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Dim clApp As New CSApplication
    End Sub

    ''' <summary>
    ''' Runs inside ShowDialog, after Display has already set the text.
    ''' </summary>
    Private Sub frmAbout_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim clApp As New CSApplication
        'Check if customised background
        If (LoadCustBackground(Me)) Then
            'Set colour of text to white
            If (Not CustTextColorBlackAbout()) Then
                ' Only the second block needs this; the first block and the version are white by
                ' design.
                lblText2.ForeColor = Color.White
            End If
        End If
    End Sub

    'SUB:       lblText2_Click
    'PURPOSE:   Handle Click event for Text2 label
    Private Sub lblText2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblText2.Click

    End Sub

End Class
