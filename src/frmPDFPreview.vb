' Shows a lens, part or camera PDF inside an embedded web browser in a window owned by the calling
' form. A parent first calls Display, DisplayPart or DisplayCamera, which records the parent's
' form name, sets the owner and shows the window. Later selection changes go through PDFUpdate,
' PDFUpdatePart or PDFUpdateCamera, which only reload the browser and caption. Lenses, PartsList
' and CameraData load the document. The recorded parent name keys the saved window bounds, read on
' Load and written on close, and picks which parent's PreviewClosed runs when the window closes.
Option Strict Off
Option Explicit On

Imports System
Imports System.Windows.Forms
Imports Intense.Classes
Imports VB = Microsoft.VisualBasic

Public Class frmPDFPreview

    ' Entry function to display lens PDF preview.
    Public Sub Display(szPartNos As String, szPartNosOld As String, szPartName As String, _
                       nLensType As Short, frmParent As Form)
        Dim szPDFFileText As String = ""
        ' The name must be stored before Show, because Show raises Load, and FormPosnGet then
        ' reads the saved bounds under this name; otherwise it would read them under the empty
        ' key.
        mszMyParentName = frmParent.Name
        Me.Owner = frmParent
        Me.Show()

        ' Allow browser navigation for this form because otherwise PDF document
        '   links won't work.
        Me.browserPDFPreview.AllowNavigation = True

        Me.Text = FORM_CAPT & szPartName
        ' When the load returns False, the caption reports whatever szPDFFileText holds after the
        ' call. mszLensFileNav is passed in every lens call, so its value carries over from
        ' Display to later PDFUpdate calls.
        If (Lenses.LensPDFPreview(szPartNos, szPartNosOld, nLensType, _
                           Me.browserPDFPreview, szPDFFileText, mszLensFileNav) = False) Then
            Me.Text = FORM_CAPT & szPartName & ": " & szPDFFileText & " not found"
        End If

    End Sub

    ' Entry function to display part PDF preview.
    Public Sub DisplayPart(nPart As Integer, szPartName As String, frmParent As Form)
        Dim szPDFFileText As String = ""
        mszMyParentName = frmParent.Name
        Me.Owner = frmParent
        Me.Show()

        ' Allow browser navigation for this form because otherwise PDF document
        '   links won't work.
        Me.browserPDFPreview.AllowNavigation = True

        Me.Text = FORM_CAPT & szPartName
        If (PartsList.PartPDFPreview(nPart, Me.browserPDFPreview, szPDFFileText) = False) Then
            Me.Text = FORM_CAPT & szPartName & ": " & szPDFFileText & " not found"
        End If

    End Sub

    ' Entry function to display camera PDF preview.
    Public Sub DisplayCamera(nPart As Integer, szPartName As String, frmParent As Form)
        mszMyParentName = frmParent.Name
        Me.Owner = frmParent
        Me.Show()

        ' Allow browser navigation for this form because otherwise PDF document
        '   links won't work.
        Me.browserPDFPreview.AllowNavigation = True

        Me.Text = FORM_CAPT & szPartName
        ' The camera loader's result is not checked, so a camera caption never reports a missing
        ' file.
        CameraData.CameraPDFPreview(nPart, Me.browserPDFPreview)
    End Sub

    ' Entry function to update lens PDF preview.
    Public Sub PDFUpdate(szPartNos As String, szPartNosOld As String, szPartName As String, _
                         nLensType As Short)
        ' Owner, parent name and visibility are not set here, so this relies on an earlier Display
        ' call.
        Dim szPDFFileText As String = ""
        Me.Text = FORM_CAPT & szPartName
        If (Lenses.LensPDFPreview(szPartNos, szPartNosOld, nLensType, _
                           Me.browserPDFPreview, szPDFFileText, mszLensFileNav) = False) Then
            Me.Text = FORM_CAPT & szPartName & ": " & szPDFFileText & " not found"
        End If

    End Sub

    ' Entry function to update part PDF preview.
    Public Sub PDFUpdatePart(nPart As Integer, szPartName As String)
        Dim szPDFFileText As String = ""
        Me.Text = FORM_CAPT & szPartName
        If (PartsList.PartPDFPreview(nPart, Me.browserPDFPreview, szPDFFileText) = False) Then
            Dim nPartListType As Integer
            Dim nPartNew As Short
            Dim rPartListData As PartsList.PartListData
            ' PartListGet takes a Short, so the part number is narrowed implicitly under Option
            ' Strict Off, and a value outside the Short range raises an overflow error.
            nPartNew = nPart
            rPartListData = PartsList.PartListGet(nPartNew)
            nPart = nPartNew
            nPartListType = rPartListData.nPartListTypeU
            ' Part list type 2 gets a fixed brochure name in the caption instead of the file text
            ' returned by PartPDFPreview.
            If (nPartListType = 2) Then
                Me.Text = FORM_CAPT & szPartName & "[Qioptiq MagX system 125 brochure_2016] not found"
            Else
                Me.Text = FORM_CAPT & szPartName & ": " & szPDFFileText & " not found"
            End If
        End If

    End Sub

    ' Entry function to update camera PDF preview.
    Public Sub PDFUpdateCamera(nPart As Integer, szPartName As String)
        Me.Text = FORM_CAPT & szPartName
        CameraData.CameraPDFPreview(nPart, Me.browserPDFPreview)
    End Sub

    Public Sub ForceUnload()
        Me.Close()
    End Sub

    ''' <summary>
    ''' Saved bounds are stored as "left,top,width,height" under this form's settings section, keyed
    ''' by the parent's name, so each parent form gets its own preview position.
    ''' </summary>
    Private Sub FormPosnGet()
        Dim CSWindow1 As New CSWindow
        Dim darrPosn() As String
        Dim nLeft As Integer
        Dim nTop As Integer
        Dim nWidth As Integer
        Dim nHeight As Integer
        Dim szPosn As String = "0,0,600,400"
        szPosn = GetSetting(My.Application.Info.Title, REG_SECT_POSN, mszMyParentName, szPosn)
        ' Any failing conversion or index is skipped and that value stays 0. For example, a saved
        ' value of "abc" leaves all four at 0; width and height are then clamped to 600 and 400,
        ' and the window is centred.
        On Error Resume Next

        darrPosn = Split(szPosn, ",")

        nLeft = darrPosn(0)
        nTop = darrPosn(1)
        nWidth = CInt(darrPosn(2))
        nHeight = CInt(darrPosn(3))

        If (nWidth < 600) Then
            nWidth = 600
        End If

        If (nHeight < 400) Then
            nHeight = 400
        End If

        If (nLeft < 0) Then
            nLeft = 0
        End If

        If (nTop < 0) Then
            nTop = 0
        End If

        ' A top-left corner of 0,0 is treated as unset, so the bounds are applied and CSWindow's
        ' Center is then called.
        If (nLeft = 0 And nTop = 0) Then
            Me.SetBounds(nLeft, nTop, nWidth, nHeight)
            CSWindow1.Center(Me, 0)
        Else
            Me.SetBounds(nLeft, nTop, nWidth, nHeight)
        End If

    End Sub

    Private Sub FormPosnSet()
        Dim szPosn As String
        With Me

            ' With no parent name, a Display method never ran, so there is no key to save under.
            If (mszMyParentName = "") Then
                Exit Sub
            End If

            ' Minimised or maximised bounds are not saved, so the next open restores the last
            ' normal-size window.
            If (.WindowState <> FormWindowState.Normal) Then
                Exit Sub
            End If

            ' This format must match the comma split in FormPosnGet.
            szPosn = CStr(.Left) & _
                        "," & CStr(.Top) & _
                        "," & CStr(.Width) & _
                        "," & CStr(.Height)

        End With
        SaveSetting(My.Application.Info.Title, REG_SECT_POSN, mszMyParentName, szPosn)
    End Sub

    Private Sub frmPDFPreview_FormClosed(sender As Object, e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Dim CSApplication1 As New CSApplication

        ' The position is saved first, then the parent whose recorded name matches is told that
        ' the preview closed; an unlisted or empty name notifies no one.
        FormPosnSet()
        Select Case mszMyParentName
            Case "frmLenses"
                frmLenses.PreviewClosed()
            Case "frmCamera"
                frmCamera.PreviewClosed()
            Case "frmParts"
                frmParts.PreviewClosed()
            Case "frmMain"
                frmMain.PreviewClosed()
        End Select

    End Sub

    Private Sub frmPDFPreview_Load(sender As Object, e As System.EventArgs) Handles Me.Load
        FormPosnGet()
    End Sub

    ''' <summary>
    ''' This keeps the same 600 by 400 minimum that FormPosnGet applies. A minimised window is
    ''' skipped, because forcing its size there would fight the minimise.
    ''' </summary>
    Private Sub frmPDFPreview_Resize(sender As Object, e As System.EventArgs) Handles Me.Resize
        With Me
            If (Me.WindowState = FormWindowState.Minimized) Then
                Exit Sub
            End If
            If (.Width < 600) Then
                Me.Width = 600
            End If
            If (.Height < 400) Then
                Me.Height = 400
            End If
        End With
    End Sub

    Private Sub browserPDFPreview_DocumentCompleted(sender As Object, e As WebBrowserDocumentCompletedEventArgs) Handles browserPDFPreview.DocumentCompleted

    End Sub

    Dim mbDuringLoad As Boolean
    ''' <summary>
    ''' Stays empty until one of the Display methods runs.
    ''' </summary>
    Dim mszMyParentName As String = ""
    Const NAME_END As String = "PDFPrev"
    Const REG_SECT_POSN As String = "GenPDFPosn"
    Const FORM_CAPT As String = "ValteLix PDF Preview: "

    ' PDF navigation variables
    Dim mszLensFileNav As String = ""
    Dim mszLensFileNavOld As String = ""

End Class
