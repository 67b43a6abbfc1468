' Orders ListView items by the text of one subitem column, read as a string, integer, double or
' date, in ascending or descending order. Assigning the current column to Column again flips the
' order. An array set through ColumnModes chooses the mode per column and overrides Mode on each
' Compare.
Imports System.Collections
Imports System.Windows.Forms

Public Class ListViewItemComparer
    Implements IComparer

    Private _column As Integer

    Public Property Column() As Integer
        Get
            Return Me._column
        End Get
        Set
            ' Assigning the same column twice toggles between Ascending and Descending, and None
            ' stays unchanged.
            If Me._column = Value Then
                If Me._order = SortOrder.Ascending Then
                    Me._order = SortOrder.Descending
                ElseIf Me._order = SortOrder.Descending Then
                    Me._order = SortOrder.Ascending
                End If
            End If
            Me._column = Value
        End Set
    End Property

    Private _order As SortOrder

    Public Property Order() As SortOrder
        Get
            Return Me._order
        End Get
        Set
            Me._order = Value
        End Set
    End Property
    Public Sub OrderChange()
        If Me._order = SortOrder.Ascending Then
            Me._order = SortOrder.Descending
        ElseIf Me._order = SortOrder.Descending Then
            Me._order = SortOrder.Ascending
        End If
    End Sub

    Private _mode As ComparerMode

    Public Property Mode() As ComparerMode
        Get
            Return Me._mode
        End Get
        Set
            Me._mode = Value
        End Set
    End Property

    Public Enum ComparerMode
        [String]
        [Integer]
        DateTime
        Doudle
    End Enum

    Private _columnModes As ComparerMode() = Nothing

    Public Sub ColumnModes(ByVal ParamArray Item As ComparerMode())
        ' The array is indexed by column number and needs an entry for every column that Compare
        ' is asked to sort.
        Me._columnModes = Item
    End Sub

    Public Sub New(ByVal col As Integer, ByVal ord As SortOrder, ByVal cmod As ComparerMode)
        _column = col
        _order = ord
        _mode = cmod
    End Sub

    Public Sub New()
        _column = 0
        _order = SortOrder.Ascending
        _mode = ComparerMode.String
    End Sub

    Public Sub New(ByVal col As Integer)
        _column = col
        _order = SortOrder.Ascending
        _mode = ComparerMode.String
    End Sub

    Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements Collections.IComparer.Compare
        Dim Rtn As Integer = 0
        Dim lvi1 As ListViewItem = DirectCast(x, ListViewItem)
        Dim lvi2 As ListViewItem = DirectCast(y, ListViewItem)

        '列が指定されていない時は何もしない
        If _order = SortOrder.None Then
            ' With SortOrder.None every pair compares as equal.
            Return Rtn
        End If

        If Me._columnModes IsNot Nothing Then
            ' This overwrites _mode, so Mode then reports the mode of the last column compared.
            _mode = Me._columnModes(Me._column)
        End If

        ' Before the Descending inversion, an item without the sort column comes before one that
        ' has it, and two items that both lack it compare equal.
        If lvi1.SubItems.Count <= _column Then
            '項目数が異なるときは、項目の少ない方を小さいとする
            Rtn = If(lvi2.SubItems.Count <= _column, 0, -1)
        ElseIf lvi2.SubItems.Count <= _column Then
            '項目数が異なるときは、項目の少ない方を小さいとする
            If Rtn = -1 Then
                Rtn = 0
            Else
                Rtn = 1
            End If
        Else
            '項目数が同じときは、指定された列の内容を比較する
            Select Case _mode
                Case ComparerMode.String
                    Rtn = [String].Compare(lvi1.SubItems(_column).Text, lvi2.SubItems(_column).Text)
                Case ComparerMode.Integer
                    ' Parse throws on text that is not an integer, and the difference gives the
                    ' sign; e.g. 7 and 12 give -5.
                    Rtn = Integer.Parse(lvi1.SubItems(_column).Text) - Integer.Parse(lvi2.SubItems(_column).Text)
                Case ComparerMode.Doudle
                    ' Only the sign of the difference is kept, so 2.5 against 1.0 gives 1; an
                    ' exact tie returns 0 at once, and reversing the order would not change that.
                    Rtn = If(Double.Parse(lvi1.SubItems(_column).Text) - Double.Parse(lvi2.SubItems(_column).Text) > 0, 1, -1)
                    If (Double.Parse(lvi1.SubItems(_column).Text) - Double.Parse(lvi2.SubItems(_column).Text)) = 0 Then
                        Return 0
                    End If
                Case ComparerMode.DateTime
                    ' Date.Parse reads the text with the current culture's date formats.
                    Rtn = Date.Compare(Date.Parse(lvi1.SubItems(_column).Text), Date.Parse(lvi2.SubItems(_column).Text))
            End Select
        End If

        If _order = SortOrder.Descending Then
            '降順なら、比較結果を逆にする
            Rtn = -Rtn
        ElseIf _order = SortOrder.None Then
            Rtn = 0
        End If

        Return Rtn
    End Function
End Class
