Option Strict On
Option Explicit On

Imports System.Math
Imports System
Imports System.Windows.Forms
Imports System.Drawing
Imports System.IO.File
Imports System.IO.Directory
Imports System.ComponentModel

Partial Public Class frmMivanexConfiguration
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

#End Region

End Class
