' Stand-in for the Windows DLL calls (kernel32 INI functions, shell32 ShellExecute, user32
' SetWindowPos and SendMessage) that Mono cannot load: same names, doing the same work in .NET.
Option Strict Off
Imports System.IO
Imports System.Text
Imports System.Windows.Forms

Public Module Win32Api

    ' ---- kernel32: INI files ---------------------------------------------------------------

    ''' <summary>All lines of an INI file, or none when it does not exist.</summary>
    Private Function IniLines(ByVal lpFileName As String) As List(Of String)
        If File.Exists(lpFileName) Then Return New List(Of String)(File.ReadAllLines(lpFileName, Encoding.Default))
        Return New List(Of String)
    End Function

    ''' <summary>Index of the [section] line, or -1.</summary>
    Private Function IniSectionLine(ByVal tLines As List(Of String), ByVal szSection As String) As Integer
        For i As Integer = 0 To tLines.Count - 1
            Dim szLine As String = tLines(i).Trim()
            If szLine.StartsWith("[") AndAlso szLine.EndsWith("]") AndAlso _
               String.Compare(szLine.Substring(1, szLine.Length - 2).Trim(), szSection, True) = 0 Then Return i
        Next
        Return -1
    End Function

    ''' <summary>Index of the key=value line inside the section that starts at nSection, or -1.</summary>
    Private Function IniKeyLine(ByVal tLines As List(Of String), ByVal nSection As Integer, ByVal szKey As String) As Integer
        For i As Integer = nSection + 1 To tLines.Count - 1
            Dim szLine As String = tLines(i).Trim()
            If szLine.StartsWith("[") Then Exit For
            Dim nEq As Integer = szLine.IndexOf("="c)
            If nEq > 0 AndAlso String.Compare(szLine.Substring(0, nEq).Trim(), szKey, True) = 0 Then Return i
        Next
        Return -1
    End Function

    ''' <summary>The value stored for the key, or Nothing when the section or key is missing.</summary>
    Private Function IniRead(ByVal szSection As String, ByVal szKey As String, ByVal lpFileName As String) As String
        Dim tLines As List(Of String) = IniLines(lpFileName)
        Dim nSection As Integer = IniSectionLine(tLines, szSection)
        If nSection < 0 Then Return Nothing
        Dim nKey As Integer = IniKeyLine(tLines, nSection, szKey)
        If nKey < 0 Then Return Nothing
        Dim szValue As String = tLines(nKey).Substring(tLines(nKey).IndexOf("="c) + 1).Trim()
        If szValue.Length >= 2 AndAlso szValue.StartsWith("""") AndAlso szValue.EndsWith("""") Then szValue = szValue.Substring(1, szValue.Length - 2)
        Return szValue
    End Function

    Public Function GetPrivateProfileInt(ByVal lpApplicationName As String, ByVal lpKeyName As String, ByVal nDefault As Integer, ByVal lpFileName As String) As Integer
        Dim szValue As String = IniRead(lpApplicationName, lpKeyName, lpFileName)
        If szValue Is Nothing Then Return nDefault
        ' As Windows: the leading digits count, anything else reads as 0.
        Dim nLen As Integer = 0
        If szValue.StartsWith("-") Then nLen = 1
        Do While nLen < szValue.Length AndAlso Char.IsDigit(szValue(nLen))
            nLen += 1
        Loop
        Dim nValue As Integer
        If Integer.TryParse(szValue.Substring(0, nLen), nValue) Then Return nValue
        Return 0
    End Function

    ''' <summary>
    ''' Copies the value (or the default less its trailing blanks) into the start of the buffer,
    ''' ends it with a null character and returns its length, at most nSize - 1 characters.
    ''' </summary>
    Public Function GetPrivateProfileString(ByVal lpApplicationName As String, ByVal lpKeyName As String, ByVal lpDefault As String, ByRef lpReturnedString As String, ByVal nSize As Integer, ByVal lpFileName As String) As Integer
        Dim szValue As String = IniRead(lpApplicationName, lpKeyName, lpFileName)
        If szValue Is Nothing Then szValue = If(lpDefault, "").TrimEnd(" "c)
        If szValue.Length > nSize - 1 Then szValue = szValue.Substring(0, nSize - 1)
        Dim szBuffer As String = If(lpReturnedString, "")
        If szBuffer.Length > szValue.Length Then
            lpReturnedString = szValue & ChrW(0) & szBuffer.Substring(szValue.Length + 1)
        Else
            lpReturnedString = szValue
        End If
        Return szValue.Length
    End Function

    ''' <summary>Writes key=value into the section, creating the file and section as needed.</summary>
    Public Function WritePrivateProfileString(ByVal lpApplicationName As String, ByVal lpKeyName As String, ByVal lpString As String, ByVal lpFileName As String) As Integer
        Try
            Dim tLines As List(Of String) = IniLines(lpFileName)
            Dim nSection As Integer = IniSectionLine(tLines, lpApplicationName)
            If nSection < 0 Then
                tLines.Add("[" & lpApplicationName & "]")
                nSection = tLines.Count - 1
            End If
            Dim nKey As Integer = IniKeyLine(tLines, nSection, lpKeyName)
            Dim szLine As String = lpKeyName & "=" & lpString
            If nKey >= 0 Then
                tLines(nKey) = szLine
            Else
                Dim nEnd As Integer = nSection + 1
                Do While nEnd < tLines.Count AndAlso Not tLines(nEnd).Trim().StartsWith("[")
                    nEnd += 1
                Loop
                Do While nEnd > nSection + 1 AndAlso tLines(nEnd - 1).Trim() = ""
                    nEnd -= 1
                Loop
                tLines.Insert(nEnd, szLine)
            End If
            File.WriteAllLines(lpFileName, tLines.ToArray(), Encoding.Default)
            Return 1
        Catch ex As Exception
            Return 0
        End Try
    End Function

    ' ---- shell32 ---------------------------------------------------------------------------

    ''' <summary>
    ''' Hands a file, web address or mailto: link to the desktop's handler (xdg-open here).
    ''' Returns 42 on success and 2 (file not found) on failure, as Windows does above and below 32.
    ''' </summary>
    Public Function ShellExecute(ByVal hwnd As Integer, ByVal lpOperation As String, ByVal lpFile As String, ByVal lpParameters As String, ByVal lpDirectory As String, ByVal nShowCmd As Integer) As Integer
        Try
            Dim szTarget As String = lpFile
            If szTarget.StartsWith("www.", StringComparison.OrdinalIgnoreCase) Then szTarget = "http://" & szTarget
            If Not szTarget.Contains(":/") AndAlso Not szTarget.StartsWith("mailto:", StringComparison.OrdinalIgnoreCase) Then
                szTarget = szTarget.Replace("\"c, "/"c)
                If Not File.Exists(szTarget) AndAlso Not Directory.Exists(szTarget) Then Return 2
            End If
            Dim tInfo As New ProcessStartInfo("xdg-open", """" & szTarget.Replace("""", "\""") & """")
            tInfo.UseShellExecute = False
            If Not String.IsNullOrEmpty(lpDirectory) Then tInfo.WorkingDirectory = lpDirectory
            Process.Start(tInfo)
            Return 42
        Catch ex As Exception
            Return 2
        End Try
    End Function

    ' ---- user32 ----------------------------------------------------------------------------

    Private Const HWND_TOPMOST As Integer = -1
    Private Const HWND_NOTOPMOST As Integer = -2
    Private Const EM_UNDO As Integer = &HC7

    ''' <summary>Z-order (topmost or not) of the form with that handle; the program never moves or sizes it.</summary>
    Public Function SetWindowPos(ByVal hwnd As Integer, ByVal hWndInsertAfter As Integer, ByVal X As Integer, ByVal Y As Integer, ByVal Cx As Integer, ByVal Cy As Integer, ByVal wFlags As Integer) As Integer
        Dim frm As Form = TryCast(Control.FromHandle(New IntPtr(hwnd)), Form)
        If frm Is Nothing Then Return 0
        If hWndInsertAfter = HWND_TOPMOST Then frm.TopMost = True
        If hWndInsertAfter = HWND_NOTOPMOST Then frm.TopMost = False
        Return 1
    End Function

    ''' <summary>The one message the program sends: EM_UNDO to a text box.</summary>
    Public Function SendMessage(ByVal hwnd As Integer, ByVal Wmsg As Integer, ByVal wParam As Integer, ByRef lParam As Integer) As Integer
        Dim txt As TextBoxBase = TryCast(Control.FromHandle(New IntPtr(hwnd)), TextBoxBase)
        If txt Is Nothing OrElse Wmsg <> EM_UNDO OrElse Not txt.CanUndo Then Return 0
        txt.Undo()
        Return 1
    End Function

End Module
