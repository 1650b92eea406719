' Adds to the main form a status-bar message helper that also sets the cursor, plus a print
' document whose events the form can handle.
Imports System.Drawing.Printing

Partial Class frmMain
    Inherits System.Windows.Forms.Form

    Private WithEvents m_PrintDoc As PrintDocument

#Region " Status "
    Public Sub ShowStatus(ByVal szMsg As String, ByVal curCurcer As System.Windows.Forms.Cursor)
        tslabelSystems.Text = szMsg
        ' Processing pending window messages lets the label repaint with the new text before the
        ' caller continues.
        Application.DoEvents()
        System.Windows.Forms.Cursor.Current = curCurcer
    End Sub
#End Region

#Region " Folder  "

    Public Function GetFileSaveFolder(ByRef szFolderOrig As String) As Boolean
        Return False
    End Function

#End Region

End Class
