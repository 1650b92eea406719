Partial Class frmMain
    Inherits System.Windows.Forms.Form

    Public WithEvents pctLINOS_CBDMsg As System.Windows.Forms.PictureBox
End Class
