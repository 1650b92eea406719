Option Strict Off
Option Explicit On
Friend Class CEMail
	
	Private Declare Function ShellExecute Lib "shell32.dll"  Alias "ShellExecuteA"(ByVal hWnd As Integer, ByVal lpOperation As String, ByVal lpFile As String, ByVal lpParameters As String, ByVal lpDirectory As String, ByVal nShowCmd As Integer) As Integer
	
	Public Sub OpenEmail(ByRef sEmail As Object)
		
		Dim hWnd As Integer
        hWnd = 0
        Dim lpOperation As String = Nothing
        Dim lpFile As String = "mailto:" & sEmail
        Dim lpParameters As String = Nothing
        Dim lpDirectory As String = Nothing
        Const SW_SHOWNORMAL As Short = 1
        ' A null operation uses the default verb, so the shell hands the mailto: link to the
        ' registered mail program; the return value is ignored.
        Call ShellExecute(hWnd, lpOperation, lpFile, lpParameters, lpDirectory, SW_SHOWNORMAL)
		
	End Sub
	
End Class
