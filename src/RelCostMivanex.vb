''' <summary>
''' Loads part-number costs from pricesMivanex.txt in the application folder into a keyed
''' collection, then answers cost and currency-symbol lookups from it. CostDataReadMivanex must run
''' before GetCostMivanex can return anything but 0, and HasCostsMivanex reports whether the file
''' was found and read.
''' </summary>
Module RelCostMivanex

Private Const PRICES_FILE As String = "pricesMivanex.txt"

Private mcolCost As Collection = New Collection
Private mbHasCostData As Boolean = False
Private mszCurrSymb As String = ""

Public Function HasCostsMivanex() As Boolean
	HasCostsMivanex = mbHasCostData
End Function

Public Sub CostDataReadMivanex()
	Dim n As Integer
	Dim sTotalIncrimTime As Single
	Dim szPartNos As String = ""
	Dim nHand As Short 'File handle
	Dim szPath As String
	Dim szFile As String = ""
	Dim sData As String
	Dim szItem As String = ""
	Dim szPartNosTitle As String = ""
	nHand = FreeFile()
	szPath = My.Application.Info.DirectoryPath
	If Not (Right(szPath, 1) = "\") Then
		szPath = szPath & "\"
	End If
	szPath = szPath & PRICES_FILE
	szFile = Dir(szPath, FileAttribute.Normal)
	If szFile = PRICES_FILE Then
		FileOpen(nHand, szPath, OpenMode.Input)
		Try
		' The first line is always consumed as a header; its last character becomes the currency
		' symbol only if the line contains "Currency".
		sData = LineInput(nHand)
		If InStr(sData, "Currency") > 0 Then
			StoreCurrSymbMivanex(Right(sData, 1))
		End If

		While Not EOF(nHand) 'Until eof of file
			' Each record is four delimited fields read in order; only the part number and the
			' cost are kept.
			Input(nHand, szItem)
			Input(nHand, szPartNosTitle)
			Input(nHand, szPartNos)
			Input(nHand, sTotalIncrimTime)

			szPartNos = szPartNos.Trim
			n = n + 1
			AddCostForItem(szPartNos, sTotalIncrimTime)
		End While
		Finally
			FileClose(nHand)
		End Try
		' This is set only when the file is found, so HasCostsMivanex stays False otherwise.
		mbHasCostData = True
	End If


End Sub

Public Sub StoreCurrSymbMivanex(ByRef szSymb As String)
	mszCurrSymb = szSymb
End Sub

Public Function GetCurrSymbMivanex() As String
	GetCurrSymbMivanex = mszCurrSymb
End Function

Public Function GetCostMivanex(ByRef szKeyPartNos As String) As Single
	' A missing key returns 0, which callers cannot tell apart from a listed cost of zero.
	If mcolCost.Contains(szKeyPartNos) Then
		Return CSng(mcolCost(szKeyPartNos))
	Else
		Return 0
	End If
End Function

Private Sub AddCostForItem(ByRef szKeyPartNos As String, ByRef sCost As Single)

	Dim szTrimmedKey As String = PartNosLessLastChar(szKeyPartNos)

	' A key that matches one of these four part numbers, ignoring the last character, has "-000"
	' changed to "-001". For example, "28-21-02-000" trims to "28-21-02-00", matches, and is
	' stored as "28-21-02-001". Because the key is ByRef, the caller's variable changes too.
	If szTrimmedKey = PartNosLessLastChar("28-21-02-001") OrElse szTrimmedKey = PartNosLessLastChar("28-21-05-001") OrElse szTrimmedKey = PartNosLessLastChar("28-21-11-001") _
	OrElse szTrimmedKey = PartNosLessLastChar("28-21-50-001") Then

		szKeyPartNos = szKeyPartNos.Replace("-000", "-001")

	End If

	' The first cost read for a key wins; later duplicates are dropped rather than throwing.
	If Not mcolCost.Contains(szKeyPartNos) Then
		mcolCost.Add(sCost, szKeyPartNos)
	End If

End Sub

''==========================================Comparitive String Functions===================
Private Function PartNosLessLastChar(ByVal szIn As String) As String
	' One character is always dropped from a non-empty input; an empty input stays empty.
	Dim sKeyLen As Integer = Len(szIn)
	Dim szTrimmedKey As String = ""

	szTrimmedKey = Left(szIn, Math.Max(0, sKeyLen - 1))

	Return szTrimmedKey

End Function


End Module
