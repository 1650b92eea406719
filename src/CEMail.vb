' Opens a new message to the given address in the default mail handler by passing a mailto: link
' to ShellExecute with no verb.
Option Strict Off
Option Explicit On
Friend Class CEMail
	
	
	Public Sub OpenEmail(ByRef sEmail As Object)
		
		Dim hWnd As Integer
        hWnd = 0
        Dim lpOperation As String = Nothing
        Dim lpFile As String = "mailto:" & sEmail
        Dim lpParameters As String = Nothing
        Dim lpDirectory As String = Nothing
        Const SW_SHOWNORMAL As Short = 1
        Call ShellExecute(hWnd, lpOperation, lpFile, lpParameters, lpDirectory, SW_SHOWNORMAL)
		
	End Sub
	
End Class
