' Stand-in for Microsoft.VisualBasic.Compatibility (VB6 compatibility library), which is not on this machine:
' the Support members that the parts call (VB6 Format, twips and pixels by the screen's DPI, ItemData ...).
Imports System.ComponentModel

Namespace Microsoft.VisualBasic.Compatibility.VB6

    Public Enum ScaleMode
        User = 0
        Twips = 1
        Points = 2
        Pixels = 3
        Characters = 4
        Inches = 5
        Millimeters = 6
        Centimeters = 7
    End Enum

    Public Enum MouseButtonConstants
        LeftButton = 1
        RightButton = 2
        MiddleButton = 4
    End Enum

    <EditorBrowsable(EditorBrowsableState.Never), HideModuleName()>
    Public Module Support

        Private _twipsPerPixelX As Double
        Private _twipsPerPixelY As Double

        ' 1440 twips to the inch, the screen's DPI pixels to the inch (96 where no display answers)
        Private Sub ReadDpi()
            If _twipsPerPixelX > 0 Then Exit Sub
            Dim dx As Single = 96, dy As Single = 96
            Try
                Using g As Graphics = Graphics.FromHwnd(IntPtr.Zero)
                    If g.DpiX > 0 Then dx = g.DpiX
                    If g.DpiY > 0 Then dy = g.DpiY
                End Using
            Catch
            End Try
            _twipsPerPixelX = 1440 / dx
            _twipsPerPixelY = 1440 / dy
        End Sub

        Public Function TwipsPerPixelX() As Single
            ReadDpi()
            Return CSng(_twipsPerPixelX)
        End Function

        Public Function TwipsPerPixelY() As Single
            ReadDpi()
            Return CSng(_twipsPerPixelY)
        End Function

        Public Function TwipsToPixelsX(ByVal X As Double) As Double
            Return X / TwipsPerPixelX()
        End Function

        Public Function TwipsToPixelsY(ByVal Y As Double) As Double
            Return Y / TwipsPerPixelY()
        End Function

        Public Function PixelsToTwipsX(ByVal X As Double) As Double
            Return X * TwipsPerPixelX()
        End Function

        Public Function PixelsToTwipsY(ByVal Y As Double) As Double
            Return Y * TwipsPerPixelY()
        End Function

        ' twips in one unit of the mode; a character is 120 twips wide and 240 high
        Private Function TwipsPerUnit(ByVal mode As ScaleMode, ByVal horizontal As Boolean) As Double
            Select Case mode
                Case ScaleMode.Twips : Return 1
                Case ScaleMode.Points : Return 20
                Case ScaleMode.Characters : Return If(horizontal, 120, 240)
                Case ScaleMode.Inches : Return 1440
                Case ScaleMode.Millimeters : Return 1440 / 25.4
                Case ScaleMode.Centimeters : Return 1440 / 2.54
            End Select
            Throw New ArgumentException("Invalid ScaleMode: " & CInt(mode).ToString(), "ScaleMode")
        End Function

        Public Function ToPixelsX(ByVal X As Double, ByVal ScaleMode As ScaleMode) As Double
            If ScaleMode = VB6.ScaleMode.Pixels Then Return X
            Return TwipsToPixelsX(X * TwipsPerUnit(ScaleMode, True))
        End Function

        Public Function ToPixelsY(ByVal Y As Double, ByVal ScaleMode As ScaleMode) As Double
            If ScaleMode = VB6.ScaleMode.Pixels Then Return Y
            Return TwipsToPixelsY(Y * TwipsPerUnit(ScaleMode, False))
        End Function

        ''' <summary>VB6's Format: numbers and dates as Strings.Format, strings by the @ &amp; ! &lt; &gt; placeholders.</summary>
        Public Function Format(ByVal Expression As Object, Optional ByVal Style As String = "") As String
            ' Unlike the library's Format, this one takes no first-day-of-week or
            ' first-week-of-year argument. Week-based date styles always get Strings.Format's
            ' defaults.
            If Expression Is Nothing OrElse IsDBNull(Expression) Then Return ""
            If Style Is Nothing Then Style = ""
            If Style.IndexOf("@"c) >= 0 OrElse Style.IndexOf("&"c) >= 0 Then Return FormatString(CStr(Expression), Style)
            If Style.Length > 0 AndAlso (Style = ">" OrElse Style = "<") Then Return If(Style = ">", CStr(Expression).ToUpper(), CStr(Expression).ToLower())
            If TypeOf Expression Is String AndAlso IsNumeric(Expression) AndAlso Style.Length > 0 Then Expression = CDbl(Expression)
            Dim s As String = Strings.Format(Expression, Style)
            ' VB6 keeps a decimal point that ends a number format ("0." gives "5.")
            If Style.EndsWith(".") AndAlso IsNumeric(Expression) AndAlso Not s.EndsWith(".") Then s &= "."
            Return s
        End Function

        Private Function FormatString(ByVal s As String, ByVal style As String) As String
            Dim leftToRight As Boolean = False
            Dim fmt As New System.Text.StringBuilder
            For Each ch As Char In style
                Select Case ch
                    Case "!"c : leftToRight = True
                    Case "<"c : s = s.ToLower()
                    Case ">"c : s = s.ToUpper()
                    Case Else : fmt.Append(ch)
                End Select
            Next
            Dim f As String = fmt.ToString()
            Dim holders As Integer = 0
            For Each ch As Char In f
                If ch = "@"c OrElse ch = "&"c Then holders += 1
            Next
            ' each @ shows a character or a space, each & a character or nothing; extra characters are kept
            Dim chars(holders - 1) As String
            Dim extra As String = ""
            If leftToRight Then
                For i As Integer = 0 To holders - 1
                    If i < s.Length Then chars(i) = s.Chars(i)
                Next
                If s.Length > holders Then extra = s.Substring(holders)
            Else
                Dim skip As Integer = Math.Max(0, holders - s.Length)
                For i As Integer = skip To holders - 1
                    chars(i) = s.Chars(i - holders + s.Length)
                Next
                If s.Length > holders Then extra = s.Substring(0, s.Length - holders)
            End If
            Dim sb As New System.Text.StringBuilder
            If Not leftToRight Then sb.Append(extra)
            Dim k As Integer = 0
            For Each ch As Char In f
                If ch = "@"c OrElse ch = "&"c Then
                    If chars(k) IsNot Nothing Then
                        sb.Append(chars(k))
                    ElseIf ch = "@"c Then
                        sb.Append(" "c)
                    End If
                    k += 1
                Else
                    sb.Append(ch)
                End If
            Next
            If leftToRight Then sb.Append(extra)
            Return sb.ToString()
        End Function

        Private Function ItemsOf(ByVal ctl As Control) As IList
            If TypeOf ctl Is ListBox Then Return CType(ctl, ListBox).Items
            If TypeOf ctl Is ComboBox Then Return CType(ctl, ComboBox).Items
            Throw New ArgumentException("ListBox or ComboBox expected", "ctl")
        End Function

        Public Function GetItemData(ByVal ctl As Control, ByVal Index As Integer) As Integer
            Dim item As Object = ItemsOf(ctl)(Index)
            If TypeOf item Is ListBoxItem Then Return CType(item, ListBoxItem).ItemData
            Return 0
        End Function

        ' the item is kept as a ListBoxItem that shows the same text and holds the data
        Public Sub SetItemData(ByVal ctl As Control, ByVal Index As Integer, ByVal ItemData As Integer)
            Dim items As IList = ItemsOf(ctl)
            If TypeOf items(Index) Is ListBoxItem Then
                CType(items(Index), ListBoxItem).ItemData = ItemData
            Else
                items(Index) = New ListBoxItem(CStr(items(Index)), ItemData)
            End If
        End Sub

        Public Function GetItemString(ByVal ctl As Control, ByVal Index As Integer) As String
            Dim item As Object = ItemsOf(ctl)(Index)
            If item Is Nothing Then Return ""
            Return item.ToString()
        End Function

        Public Sub SetItemString(ByVal ctl As Control, ByVal Index As Integer, ByVal Value As String)
            Dim items As IList = ItemsOf(ctl)
            If TypeOf items(Index) Is ListBoxItem Then
                items(Index) = New ListBoxItem(Value, CType(items(Index), ListBoxItem).ItemData)
            Else
                items(Index) = Value
            End If
        End Sub

        ''' <summary>VB6's Form.Show: Modal 1 shows it as a dialog of OwnerForm.</summary>
        Public Sub ShowForm(ByVal Form As Form, Optional ByVal Modal As Integer = 0, Optional ByVal OwnerForm As Form = Nothing)
            If Modal = 1 Then
                If OwnerForm Is Nothing Then Form.ShowDialog() Else Form.ShowDialog(OwnerForm)
            ElseIf Form.Visible Then
                Form.Activate()
            ElseIf OwnerForm Is Nothing OrElse OwnerForm Is Form Then
                Form.Show()
            Else
                Form.Show(OwnerForm)
            End If
        End Sub

        Public Function FontChangeSize(ByVal CurrentFont As Font, ByVal Size As Decimal) As Font
            Return New Font(CurrentFont.FontFamily, CSng(Size), CurrentFont.Style, GraphicsUnit.Point, CurrentFont.GdiCharSet, CurrentFont.GdiVerticalFont)
        End Function

        ''' <summary>The control that has the focus on the active form (its active MDI child where it has one).</summary>
        Public Function GetActiveControl() As Control
            Dim f As Form = Form.ActiveForm
            If f Is Nothing Then Return Nothing
            If f.ActiveMdiChild IsNot Nothing Then f = f.ActiveMdiChild
            Return f.ActiveControl
        End Function

    End Module

    ''' <summary>A list item that shows its text and carries VB6's ItemData.</summary>
    Public Class ListBoxItem
        Public ItemString As String
        Public ItemData As Integer

        Public Sub New(ByVal ItemString As String, ByVal ItemData As Integer)
            Me.ItemString = ItemString
            Me.ItemData = ItemData
        End Sub

        Public Overrides Function ToString() As String
            Return ItemString
        End Function
    End Class

    ''' <summary>VB6's String * n: the value is always padded with spaces or cut to the length.</summary>
    Public Class FixedLengthString
        Private ReadOnly _length As Integer
        Private _value As String

        Public Sub New(ByVal MaxChars As Integer)
            _length = MaxChars
            _value = New String(" "c, MaxChars)
        End Sub

        Public Sub New(ByVal MaxChars As Integer, ByVal InitialValue As String)
            Me.New(MaxChars)
            Value = InitialValue
        End Sub

        Public Property Value() As String
            Get
                Return _value
            End Get
            Set(ByVal value As String)
                If value Is Nothing Then value = ""
                _value = If(value.Length >= _length, value.Substring(0, _length), value.PadRight(_length))
            End Set
        End Property

        Public Overrides Function ToString() As String
            Return _value
        End Function
    End Class

End Namespace
