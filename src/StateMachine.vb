''' <summary>
''' Holds one shared state value and ties the cursor to it: STATE_CHANGING shows the wait cursor,
''' and any other value restores the default cursor.
''' </summary>
Module StateMachine
	Public Const STATE_GROUND As Short = 0
	Public Const STATE_CHANGING As Short = 1

	Private mnState As Short

	Public Function SMGet() As Short
		SMGet = mnState
	End Function

	Public Sub SMSet(ByRef nState As Short)
		mnState = nState
		If mnState = STATE_CHANGING Then
			System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
		Else
			System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
		End If
	End Sub
End Module
