''' <summary>
''' Reads and writes delimited text lines in the encoding held by the module-level _LocalEncoding.
''' FileInput keeps one open StreamReader: ReadSplitLine reads the next line, splits it, and caches
''' the pieces for GetSplit. FileOutput builds a composite format string once in Open from the field
''' count and delimiter, and SetSplit then writes each record through it. Both classes close any
''' previous stream when reopened, and Close must be called to release the file.
''' </summary>
Public Module FileIOSplit
    ''' <summary>
    ''' Both classes share this encoding, so a file written by FileOutput is read back by FileInput
    ''' with the same code page.
    ''' </summary>
    Dim _LocalEncoding As System.Text.Encoding = System.Text.Encoding.Default

    Public Class FileInput
        Private _myFileStream As System.IO.StreamReader
        Private _NowLine As String
        Private _Splits() As String
        Public Sub New(ByVal FileName As String)
            Open(FileName)
        End Sub
        Public Sub Open(ByVal FileName As String)
            If _myFileStream IsNot Nothing Then _myFileStream.Close()
            _myFileStream = New System.IO.StreamReader(FileName, _LocalEncoding)
        End Sub
        Public ReadOnly Property Peek As Integer
            Get
                ' This returns -1 at end of file, so callers test it before calling ReadSplitLine.
                Return _myFileStream.Peek
            End Get
        End Property
        Public Function ReadSplitLine(Optional ByVal Delimiter As String = ",") As String()
            _NowLine = _myFileStream.ReadLine

            ' _Splits is replaced on every read, so GetSplit always indexes the latest line. An
            ' index past its field count raises.
            _Splits = Split(_NowLine, Delimiter)

            Return _Splits
        End Function

        Public Function GetSplit(ByVal index As Integer) As String
            Return _Splits(index)
        End Function

        Public Sub Close()
            _myFileStream.Close()
            _myFileStream.Dispose()
        End Sub
    End Class

    Public Class FileOutput
        Private _myFileStream As System.IO.StreamWriter
        Private _LineConst As String
        Private _Delimiter As String
        Private _SplitsCount As Integer

        Public Sub New(ByVal FileName As String, ByVal Split As Integer, Optional ByVal Delimiter As String = ",")

            Open(FileName, Split, Delimiter)

        End Sub

        Public Sub Open(ByVal FileName As String, ByVal Split As Integer, Optional ByVal Delimiter As String = ",")
            If _myFileStream IsNot Nothing Then _myFileStream.Close()
            _myFileStream = New System.IO.StreamWriter(FileName, False, _LocalEncoding)
            _Delimiter = Delimiter
            _SplitsCount = Split
            SplitSetting()
        End Sub

        Public Sub SetSplit(ByVal ParamArray Splits() As String)

            ' Preserve pads or trims the arguments to exactly _SplitsCount + 1 values, matching
            ' the placeholders. With Split = 2, SetSplit("a", "b") writes "a,b," and any extra
            ' arguments are dropped.
            ReDim Preserve Splits(_SplitsCount)
            _myFileStream.WriteLine(_LineConst, Splits)
        End Sub

        Public Sub Close()
            _myFileStream.Close()
            _myFileStream.Dispose()
        End Sub

        Private Sub SplitSetting()


            ' Split counts the placeholders after the first one: Split = 2 with "," gives
            ' "{0},{1},{2}", which is three fields.
            _LineConst = "{0}"

            For i As Integer = 1 To _SplitsCount
                _LineConst &= _Delimiter & "{" & i & "}"
            Next

        End Sub

    End Class
End Module
