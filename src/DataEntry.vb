Option Strict Off
Option Explicit On
Imports Microsoft.VisualBasic.Compatibility
Module DataEntry

    Private Const WM_USER As Integer = &H400
    ''' <summary>
    ''' Edit control undo message (&HC7); the value is converted to Integer when it is passed to SendMessage.
    ''' </summary>
    Private Const EM_UNDO As Decimal = &HC7

    Public Sub TextSelectAll(ByRef txtBox As System.Windows.Forms.TextBox)
        With txtBox
            .SelectionStart = 0
            .SelectionLength = Len(.Text)
            .SelectAll()
        End With
    End Sub

    Public Function TestTxtAsValidFloat(ByRef txtBox As System.Windows.Forms.TextBox, Optional ByRef bShow As Boolean = False, Optional ByRef bDebug As Boolean = False) As Boolean
        Dim szVal As String
        Dim x As Double
        szVal = txtBox.Text
        'test if entire string is a valid float: if yes we're done
        On Error GoTo BadNumber
        ' On success the text is left as typed; any conversion error falls through to the
        ' character filter below.
        x = CDbl(szVal) : TestTxtAsValidFloat = True : Exit Function
BadNumber:
        'if not, try building up a valid double from the characters of the string
        Return TestTxtAsValidFloat2(txtBox, bShow, bDebug)
    End Function

    Private Function TestTxtAsValidFloat2(ByRef txtBox As System.Windows.Forms.TextBox, Optional ByRef bShow As Boolean = False, Optional ByRef bDebug As Boolean = False) As Boolean
        Dim nRet As Integer
        Dim i As Short
        Dim cName As New VB6.FixedLengthString(1)
        Dim szIn As String = ""
        Dim szVal As String
        Dim x As Double
        szVal = txtBox.Text
        ' Keeps digits, signs, period and comma in their order, so "12a.5" becomes "12.5".
        For i = 1 To Len(szVal)
            cName.Value = Mid(szVal, i, 1)
            If IsValidNumChr(cName.Value) Then
                szIn = szIn & cName.Value
            End If
        Next i
        On Error GoTo BadNumber
        x = CDbl(szIn)
        ' The box is rewritten only when the filtered text converts; an empty result fails CDbl
        ' and lands at BadNumber.
        txtBox.Text = szIn
        Return True
BadNumber:
        If bShow Then MsgBox("    '" & txtBox.Text & "'" & vbCrLf & vbCrLf & "This is not a valid number: try again.", MsgBoxStyle.Information, "Invalid Number")
        'undo the last edit, which was putting us in error here
        nRet = SendMessage(txtBox.Handle.ToInt32, EM_UNDO, 0, 0)
        Return False
    End Function

    Public Function IsValidNumChr(ByRef szIn As String) As Boolean
        'ASCII Codes
        'minus = 45: plus = 43: comma = 44: period = 46: colon = 58
        'numZero = 48: numNine = 57
        'space = 32: backspace = 8
        Dim cName As New VB6.FixedLengthString(1)
        Dim szVal As String
        ' Only the first character of the argument is tested.
        cName.Value = szIn
        szVal = cName.Value
        Select Case szVal
            Case "0" To "9"
                Return True
            Case ".", ","
                Return True
            Case "+", "-"
                Return True
            Case Else
                Return False
        End Select
    End Function

    Public Function TestStrAsValidFloat(ByRef szVal As String, Optional ByRef bShow As Boolean = False) As Boolean
        Dim x As Double
        'test if entire string is a valid float: if yes we're done
        On Error GoTo BadNumber
        ' Unlike the text box check, no filtering is tried here.
        x = CDbl(szVal) : Return True
BadNumber:
        If bShow Then MsgBox("    '" & szVal & "'" & vbCrLf & vbCrLf & "This is not a valid number: try again.", MsgBoxStyle.Information, "Invalid Number")
        Return False
    End Function

End Module
