' Resolves the font names for grids and for drawings once each and caches them in module fields.
' Each getter starts from a configured name, keeps it only if a font of that name can be built,
' and otherwise uses the main form's font name.
Option Strict Off
Option Explicit On

Imports System.math
Imports VB = Microsoft.VisualBasic

Module FontMV
    Private mszFontNameForGrid As String = ""
    Private mszFontNameForDrg As String = ""

    Public Function FontForGrid() As String
    ' Resolution runs only while the cache is blank, so the fallback name is cached as well.
    If (mszFontNameForGrid.Trim() = "") Then
      mszFontNameForGrid = SystemMivanexConfiguration.MIVANEX_FONT_GRID
      If (IsFontWorking(mszFontNameForGrid) = False) Then
        mszFontNameForGrid = My.Forms.frmMain.Font.Name
      End If

    End If
    Return mszFontNameForGrid

  End Function


  Public Function FontForDrg() As String
    If (mszFontNameForDrg.Trim() = "") Then
      mszFontNameForDrg = SystemMivanexConfiguration.MIVANEX_FONT_DRG

      If (IsFontWorking(mszFontNameForDrg) = False) Then
        mszFontNameForDrg = My.Forms.frmMain.Font.Name
      End If

    End If
    Return mszFontNameForDrg
    
  End Function

  Private Function IsFontWorking(ByVal szFontName As String) As Boolean
    Dim bFontWorking As Boolean = False
    Try
      ' Exceptions from this check or from building the font are caught, so the name counts as
      ' unusable.
      If (IsFontInstalled(szFontName)) Then
        Dim clFont As New Font(szFontName, 8, FontStyle.Regular)
        clFont.Dispose()
        bFontWorking = True
      Else
        bFontWorking = False
      End If
    Catch ex As Exception
      bFontWorking = False
    End Try
    Return bFontWorking
  End Function

  ''' <summary>
  ''' For an unknown family, GDI+ builds a default family instead, so its name no longer matches the
  ''' requested one, ignoring case.
  ''' </summary>
  Private Function IsFontInstalled(ByVal szFontName As String) As Boolean
    Using clTempFont = New Font(szFontName, 10)
      Return String.Compare(szFontName, clTempFont.Name, _
        StringComparison.InvariantCultureIgnoreCase) = 0
    End Using
  End Function


End Module
