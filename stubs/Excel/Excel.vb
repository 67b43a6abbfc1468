' Stand-in for Excel's interop assembly: Excel is a host program and is not rebuilt here. This plain stand-in keeps
' the workbooks and cell values that the report code sets in memory; SaveAs writes each sheet's cells as
' tab-separated text (the workbook's name when no file name is given; an empty name throws, as in Excel).
Imports System.IO
Imports System.Runtime.InteropServices

Namespace Microsoft.Office.Interop.Excel

    Public Class Application
        Private ReadOnly _workbooks As New Workbooks()

        Public ReadOnly Property Workbooks() As Workbooks
            Get
                Return _workbooks
            End Get
        End Property

        Public Property Visible As Boolean

        Public Sub Quit()
            _workbooks.Clear()
        End Sub
    End Class

    <ProgId("Excel.Application")>
    Public Class ApplicationClass
        Inherits Application
    End Class

    Public Class Workbooks
        Private ReadOnly _books As New List(Of Workbook)

        ''' <summary>A new workbook with one sheet, named Book1, Book2 ...</summary>
        Public Function Add(Optional ByVal Template As Object = Nothing) As Workbook
            ' Template is ignored here; in Excel it names a file or sheet type that the new
            ' workbook is built from.
            Dim b As New Workbook("Book" & (_books.Count + 1).ToString())
            _books.Add(b)
            Return b
        End Function

        Public ReadOnly Property Count() As Integer
            Get
                Return _books.Count
            End Get
        End Property

        ''' <summary>1-based, as in Excel.</summary>
        Default Public ReadOnly Property Item(ByVal Index As Object) As Workbook
            Get
                ' Index must convert to a number here, so passing a workbook name throws, whereas
                ' Excel's Workbooks collection also accepts a name.
                Return _books(CInt(Index) - 1)
            End Get
        End Property

        Friend Sub Clear()
            _books.Clear()
        End Sub
    End Class

    Public Class Workbook
        Private ReadOnly _sheets As New Sheets()

        Friend Sub New(ByVal name As String)
            Me.Name = name
            _sheets.Add(New Worksheet("Sheet1"))
        End Sub

        Public Property Name As String

        Public ReadOnly Property Worksheets() As Sheets
            Get
                Return _sheets
            End Get
        End Property

        Public Sub SaveAs(Optional ByVal Filename As Object = Nothing)
            If Filename IsNot Nothing AndAlso CStr(Filename) = "" Then Throw New COMException("Microsoft Excel cannot access the file ''.", &H800A03EC)
            Dim path As String = If(Filename Is Nothing, Name, CStr(Filename))
            Using w As New StreamWriter(path)
                For i As Integer = 1 To _sheets.Count
                    _sheets(i).Write(w)
                Next
            End Using
        End Sub
    End Class

    Public Class Sheets
        Private ReadOnly _list As New List(Of Worksheet)

        Friend Sub Add(ByVal sheet As Worksheet)
            _list.Add(sheet)
        End Sub

        ''' <summary>A new sheet, after After or else before Before (else first), as in Excel; Count and Type are not kept.</summary>
        Public Function Add(Optional ByVal Before As Object = Nothing, Optional ByVal After As Object = Nothing, Optional ByVal Count As Object = Nothing, Optional ByVal Type As Object = Nothing) As Object
            Dim sheet As New Worksheet("Sheet" & (_list.Count + 1).ToString())
            ' With neither After nor Before given, the new sheet goes to the front, whereas Excel
            ' puts it before the active sheet.
            _list.Insert(If(After IsNot Nothing, _list.IndexOf(CType(After, Worksheet)) + 1, If(Before IsNot Nothing, _list.IndexOf(CType(Before, Worksheet)), 0)), sheet)
            Return sheet
        End Function

        Public ReadOnly Property Count() As Integer
            Get
                Return _list.Count
            End Get
        End Property

        ''' <summary>1-based, as in Excel.</summary>
        Default Public ReadOnly Property Item(ByVal Index As Object) As Worksheet
            Get
                ' As with Workbooks, passing a sheet name as Index throws here, though Excel
                ' accepts one.
                Return _list(CInt(Index) - 1)
            End Get
        End Property
    End Class

    Public Class Worksheet
        Private ReadOnly _cells As New SortedDictionary(Of Long, Object)

        Friend Sub New(ByVal name As String)
            Me.Name = name
        End Sub

        Public Property Name As String

        Public ReadOnly Property Cells(ByVal RowIndex As Integer, ByVal ColumnIndex As Integer) As Range
            Get
                Return New Range(Me, RowIndex, ColumnIndex)
            End Get
        End Property

        ''' <summary>One cell by its A1 address.</summary>
        Public ReadOnly Property Range(ByVal Cell1 As String) As Range
            Get
                Dim col As Integer = 0, i As Integer = 0
                Dim a As String = Cell1.Replace("$", "").ToUpperInvariant()
                While i < a.Length AndAlso Char.IsLetter(a.Chars(i))
                    col = col * 26 + (AscW(a.Chars(i)) - AscW("A"c) + 1)
                    i += 1
                End While
                ' Only a single-cell address works here: an address like "A1:B2" or a defined name
                ' makes Integer.Parse throw, whereas Excel returns the whole range.
                Return New Range(Me, Integer.Parse(a.Substring(i)), col)
            End Get
        End Property

        Friend Property Value(ByVal row As Integer, ByVal col As Integer) As Object
            Get
                Dim v As Object = Nothing
                _cells.TryGetValue(CLng(row) << 16 Or col, v)
                Return v
            End Get
            Set(ByVal v As Object)
                _cells(CLng(row) << 16 Or col) = v
            End Set
        End Property

        ' the sheet's name, then one line a row from row 1 with tabs between the columns
        Friend Sub Write(ByVal w As TextWriter)
            w.WriteLine("[" & Name & "]")
            Dim row As Integer = 1, col As Integer = 1
            For Each kv As KeyValuePair(Of Long, Object) In _cells
                Dim r As Integer = CInt(kv.Key >> 16), c As Integer = CInt(kv.Key And &HFFFF)
                While row < r
                    w.WriteLine() : row += 1 : col = 1
                End While
                While col < c
                    w.Write(vbTab) : col += 1
                End While
                w.Write(Convert.ToString(kv.Value))
            Next
            If _cells.Count > 0 Then w.WriteLine()
        End Sub
    End Class

    Public Class Range
        Private ReadOnly _sheet As Worksheet
        Private ReadOnly _row, _col As Integer

        Friend Sub New(ByVal sheet As Worksheet, ByVal row As Integer, ByVal col As Integer)
            _sheet = sheet : _row = row : _col = col
        End Sub

        Public Property Value() As Object
            Get
                Return _sheet.Value(_row, _col)
            End Get
            Set(ByVal v As Object)
                _sheet.Value(_row, _col) = v
            End Set
        End Property
    End Class

End Namespace
