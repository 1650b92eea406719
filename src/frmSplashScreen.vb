' Fills the version label from CSApplication's short version when the splash screen loads, then
' asks Customisation to load a custom background into MainLayoutPanel; the splash text-colour
' check runs only when that load returns True.
Option Strict Off
Option Explicit On

Imports System
Imports System.Windows.Forms
Imports Intense.Classes
Imports VB = Microsoft.VisualBasic
Partial Public NotInheritable Class frmSplashScreen

    Private Sub frmSplashScreen_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Dim CSApplication1 As New CSApplication

        Dim szVersion As String = ""

        ' Set up the dialog text at runtime according to the application's assembly information.  

        szVersion = "Version " & CSApplication1.VersionShort

        lblVersion.Text = szVersion

        If (Customisation.LoadCustBackground(MainLayoutPanel)) Then
            If (Customisation.CustTextColorBlackSplash() = False) Then
            End If
        End If
    End Sub

End Class
