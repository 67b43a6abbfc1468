' Computes screen positions for placing WinForms controls next to one another, and adjusts
' ComboBox and ListView contents. AddMargin moves a control's location by a fixed 8-pixel gap,
' plus its size when stepping below or to the right, so callers can chain controls. The bit tests
' and IIf below rely on the implicit conversions that Option Strict Off permits.
Option Strict Off
Option Explicit On

Public Module ControlUtility
    Private Const ControlMargin As Integer = 8

    ''' <summary>
    ''' Bit flags that AddMargin tests one by one, so combined values apply several shifts at once.
    ''' </summary>
    Public Enum MarginOption
        Top = 1
        Left = 2
        UpAll = 3
        Bottom = 4
        Right = 8
        DownAll = 12
        All = 15
        '// ボタン並べ: S 下へ, M 右へ, L 右下 (先頭の位置, 全体の大きさ)
        CommandButton_MarginS = Bottom
        CommandButton_MarginM = Right
        CommandButton_MarginL = DownAll
    End Enum

    Public Function AddMargin(ByVal Obj As System.Windows.Forms.Control, ByVal Opt As MarginOption, Optional ByVal NoMargin As Boolean = False) As System.Drawing.Point

        Dim Position As System.Drawing.Point
        Dim Size As System.Drawing.Point
        Dim Margin As Integer

        If Obj Is Nothing Then
            Position = New Point(0, 0)
            Size = New Point(0, 0)
        Else
            Position = Obj.Location
            Size = Obj.Size
        End If

        Margin = IIf(NoMargin, 0, ControlMargin)
        ' Example: a control at (10,20) sized 100x30 with Bottom gives (10,58), with Right gives
        ' (118,20), and with DownAll gives (118,58).
        If (Opt And MarginOption.Top) Then Position.Y -= Margin
        If (Opt And MarginOption.Left) Then Position.X -= Margin
        If (Opt And MarginOption.Bottom) Then Position.Y += (Margin + Size.Y)
        If (Opt And MarginOption.Right) Then Position.X += (Margin + Size.X)

        Return Position

    End Function

    Public Function AddMargin(ByVal LeftObj As System.Windows.Forms.Control, ByVal TopObj As System.Windows.Forms.Control, ByVal Opt As MarginOption, Optional ByVal NoMargin As Boolean = False) As System.Drawing.Point

        ' A temporary control takes its X and width from LeftObj and its Y and height from TopObj.
        ' Neither argument may be Nothing, because both are dereferenced here.
        Dim CnTrol As New System.Windows.Forms.Control
        CnTrol.Size = New Point(LeftObj.Size.Width, TopObj.Size.Height)
        CnTrol.Location = New Point(LeftObj.Location.X, TopObj.Location.Y)
        Return AddMargin(CnTrol, Opt, NoMargin)

    End Function

    Public Function SizeCreate(ByVal Location As Integer, ByVal Potision As Integer) As Integer
        ' Example: a start of 50 and an end of 200 give 150.
        Return (Potision - Location)
    End Function

    Public Sub BetterComboBox(ByRef cmbObject As System.Windows.Forms.ComboBox)
        ' コンボボックスの描画に使うグラフィックス
        Dim g As System.Drawing.Graphics = cmbObject.CreateGraphics()

        ' Starting from the control's own width means the dropdown is never narrower than the box.
        Dim maxWidth As Double = cmbObject.Width ' コンポボックスの幅で初期化
        Dim Item As String
        For Each Item In cmbObject.Items
            maxWidth = Math.Max(maxWidth, g.MeasureString(Item, cmbObject.Font).Width)
        Next
        ' Decimal.Round rounds a midpoint to the even value, so 120.5 becomes 120.
        Dim changeWidth As Integer = CInt(Decimal.Round(New Decimal(maxWidth), 0))
        ' ドロップダウン リストの幅を変更
        cmbObject.DropDownWidth = changeWidth + SystemInformation.VerticalScrollBarWidth

        g.Dispose()
    End Sub

    Public Sub ListViewFIWT(ByRef lvwObject As System.Windows.Forms.ListView, ByVal Text As String)
        ' The bracket is escaped first, so the brackets added by the later replacements are not
        ' escaped again. Example: "a*b" becomes the Like pattern "A[*]B*".
        Text = Text.Replace("[", "[[]")
        Text = Text.Replace("?", "[?]")
        Text = Text.Replace("*", "[*]")
        Text = Text.Replace("#", "[#]")
        Dim ResultList As New System.Collections.Generic.List(Of System.Windows.Forms.ListViewItem)
        ' Keeps the items whose text starts with the given text, ignoring case. Because the scan
        ' runs from last to first, the kept items are re-added in reverse order.
        For Last As Integer = (lvwObject.Items.Count - 1) To 0 Step -1
            If lvwObject.Items.Item(Last).Text.ToUpper Like Text.ToUpper & "*" Then ResultList.Add(lvwObject.Items.Item(Last))
        Next
        lvwObject.Items.Clear()
        lvwObject.Items.AddRange(ResultList.ToArray)
    End Sub

End Module
