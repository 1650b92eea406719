' Stand-in for Microsoft.VisualBasic.Compatibility.VB6 (the VB6 compatibility library), which Mono
' lacks: only the members ValteLix calls, in the same namespace so no caller changes.
Option Strict Off
Imports System.ComponentModel
Imports System.Windows.Forms

Namespace Global.Microsoft.VisualBasic.Compatibility.VB6

    Public Module Support

        ''' <summary>
        ''' VB6 Format: as Strings.Format, with VB6's date words (mmmm, AM/PM); a string that is not a
        ''' number comes back unchanged.
        ''' </summary>
        Public Function Format(ByVal Expression As Object, Optional ByVal Style As String = "") As String
            If TypeOf Expression Is Date Then
                Style = Style.Replace("mmmm", "MMMM").Replace("AM/PM", "tt")
                If Style.Contains("tt") Then Style = Style.Replace("hh", "h")
                Return CDate(Expression).ToString(Style)
            End If
            If TypeOf Expression Is String AndAlso Not IsNumeric(Expression) Then Return CStr(Expression)
            Return Strings.Format(Expression, Style)
        End Function

        Public ReadOnly Property TwipsPerPixelX() As Single
            Get
                Using g As Drawing.Graphics = Drawing.Graphics.FromHwnd(IntPtr.Zero)
                    Return 1440.0! / g.DpiX
                End Using
            End Get
        End Property

        Public ReadOnly Property TwipsPerPixelY() As Single
            Get
                Using g As Drawing.Graphics = Drawing.Graphics.FromHwnd(IntPtr.Zero)
                    Return 1440.0! / g.DpiY
                End Using
            End Get
        End Property

        Public Function PixelsToTwipsX(ByVal X As Double) As Double
            Return X * TwipsPerPixelX
        End Function

        Public Function PixelsToTwipsY(ByVal Y As Double) As Double
            Return Y * TwipsPerPixelY
        End Function

        Public Function TwipsToPixelsX(ByVal X As Double) As Double
            Return X / TwipsPerPixelX
        End Function

        Public Function TwipsToPixelsY(ByVal Y As Double) As Double
            Return Y / TwipsPerPixelY
        End Function

        ''' <summary>The data value of a list or combo item added as a ListBoxItem.</summary>
        Public Function GetItemData(ByVal ListControl As ListControl, ByVal Index As Integer) As Integer
            Dim oItem As Object = ItemsOf(ListControl)(Index)
            If TypeOf oItem Is ListBoxItem Then Return CType(oItem, ListBoxItem).ItemData
            Return 0
        End Function

        Public Sub SetItemData(ByVal ListControl As ListControl, ByVal Index As Integer, ByVal ItemData As Integer)
            Dim tItems As IList = ItemsOf(ListControl)
            Dim oItem As Object = tItems(Index)
            If TypeOf oItem Is ListBoxItem Then
                CType(oItem, ListBoxItem).ItemData = ItemData
            Else
                tItems(Index) = New ListBoxItem(CStr(oItem), ItemData)
            End If
        End Sub

        Private Function ItemsOf(ByVal ListControl As ListControl) As IList
            If TypeOf ListControl Is ComboBox Then Return CType(ListControl, ComboBox).Items
            Return CType(ListControl, ListBox).Items
        End Function

        Public Function CopyArray(ByVal Source As Array) As Array
            If Source Is Nothing Then Return Nothing
            Return CType(Source.Clone(), Array)
        End Function

    End Module

    ''' <summary>A list item with a text and an integer, as VB6's ItemData.</summary>
    Public Class ListBoxItem
        Public ItemString As String
        Public ItemData As Integer

        Public Sub New(ByVal ItemString As String, Optional ByVal ItemData As Integer = 0)
            Me.ItemString = ItemString
            Me.ItemData = ItemData
        End Sub

        Public Overrides Function ToString() As String
            Return ItemString
        End Function
    End Class

    ''' <summary>A string that always holds exactly its length, padded with blanks or cut.</summary>
    Public Class FixedLengthString
        Private ReadOnly mnLength As Integer
        Private mszValue As String

        Public Sub New(ByVal MaxLength As Integer)
            mnLength = MaxLength
            mszValue = New String(ChrW(0), MaxLength)
        End Sub

        Public Property Value() As String
            Get
                Return mszValue
            End Get
            Set(ByVal value As String)
                If value Is Nothing Then value = ""
                mszValue = If(value.Length >= mnLength, value.Substring(0, mnLength), value.PadRight(mnLength))
            End Set
        End Property
    End Class

    ''' <summary>A VB6 control array: members by index, their events raised with the member as sender.</summary>
    Public MustInherit Class BaseControlArray(Of T As Control)
        Inherits Component
        Implements ISupportInitialize

        Protected ReadOnly mtControls As New Dictionary(Of T, Short)

        Public Sub New(ByVal Container As IContainer)
            If Container IsNot Nothing Then Container.Add(Me)
        End Sub

        Public Sub SetIndex(ByVal o As T, ByVal Index As Short)
            mtControls(o) = Index
            HookEvents(o)
        End Sub

        Public Function GetIndex(ByVal o As Object) As Short
            Return mtControls(CType(o, T))
        End Function

        Default Public ReadOnly Property Item(ByVal Index As Short) As T
            Get
                For Each tPair As KeyValuePair(Of T, Short) In mtControls
                    If tPair.Value = Index Then Return tPair.Key
                Next
                Return Nothing
            End Get
        End Property

        Protected Overridable Sub HookEvents(ByVal o As T)
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    Public Class CheckBoxArray
        Inherits BaseControlArray(Of CheckBox)

        Public Event CheckStateChanged As EventHandler

        Public Sub New(ByVal Container As IContainer)
            MyBase.New(Container)
        End Sub

        ''' <summary>
        ''' Only CheckStateChanged is forwarded from the members here, while the library's
        ''' CheckBoxArray also relays Click and the other CheckBox events.
        ''' </summary>
        Protected Overrides Sub HookEvents(ByVal o As CheckBox)
            AddHandler o.CheckStateChanged, Sub(sender, e) RaiseEvent CheckStateChanged(sender, e)
        End Sub
    End Class

    Public Class LabelArray
        Inherits BaseControlArray(Of Label)

        ''' <summary>
        ''' HookEvents is not overridden, so this array raises no member events, unlike the
        ''' library's LabelArray, which relays Click and the other Label events.
        ''' </summary>
        Public Sub New(ByVal Container As IContainer)
            MyBase.New(Container)
        End Sub
    End Class

    Public Class GroupBoxArray
        Inherits BaseControlArray(Of GroupBox)

        Public Sub New(ByVal Container As IContainer)
            MyBase.New(Container)
        End Sub
    End Class

End Namespace
