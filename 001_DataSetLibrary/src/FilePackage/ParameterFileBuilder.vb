' Base class for parameter-file builders that keeps the target name in _filename and supplies
' string helpers for keyword and comma-separated text. Its two-argument Load/Save resolve the name
' (falling back to B_FILE_NAME) and give the PrimitiveFile a VAL extension. They then call the
' one-argument Load/Save that subclasses override. The base one-argument versions only show a
' message and return False, so a subclass must override them for anything to be read or written.
Imports Microsoft.VisualBasic.FileIO
Imports Common

Namespace FilePackage
    Friend MustInherit Class ParameterFileBuilder
        Inherits FileBuilder

        ''' <summary>
        ''' Set by the two-argument Load/Save here and by subclass entry points before they call the
        ''' one-argument versions.
        ''' </summary>
        Protected _filename As String = ""
        Public ReadOnly Property FileName() As String
            Get
                Return _filename
            End Get
        End Property
#Region "内部処理"
        ''' <summary>
        ''' Cuts ch at the first semicolon, so "12;note" becomes "12"; a string without a semicolon
        ''' is unchanged.
        ''' </summary>
        Protected Sub GetVal(ByRef ch As String)
            Dim i As Integer

            On Error Resume Next
            i = InStr(ch, ";")
            If (i) Then
                ch = Left(ch, i - 1)
            End If
        End Sub

        ''' <summary>
        ''' buf "a,b,c" gives ch "a", buf "b,c", ef 0. A last field "c" gives ch "c" and ef 1 and
        ''' leaves buf as "c", so callers must stop on ef rather than on an empty buf.
        ''' </summary>
        Protected Sub GetVal2(ByRef buf As String, ByRef ch As String, ByRef ef As Short)
            Dim i As Integer

            i = InStr(buf, ",")
            If (i) Then
                ch = Left(buf, i - 1)
                buf = Right(buf, Len(buf) - i)
                ef = 0
            Else
                ch = buf
                ef = 1
            End If
        End Sub

        ''' <summary>
        ''' Returns Nothing at end of stream. With DelSpace False the raw line is returned and
        ''' LowCase is ignored; otherwise every space and tab is removed and the line is lowercased
        ''' unless LowCase is False.
        ''' </summary>
        Protected Function GetOneLine(ByRef myReader As IO.StreamReader, Optional DelSpace As Boolean = True, Optional LowCase As Boolean = True) As String
            Dim i As Integer
            Dim lon As Integer
            Dim ch As String
            Dim cd As Short
            Dim buf As String
            buf = myReader.ReadLine
            If buf Is Nothing Then
                Return buf
            End If
            If DelSpace = False Then
                Return buf
            End If
            ch = ""
            For i = 1 To Len(buf)
                cd = Asc(Mid(buf, i, 1))
                If (cd <> &H20) And (cd <> &H9) Then
                    ch = ch & Mid(buf, i, 1)
                End If
            Next i
            buf = ch
            If (LowCase) Then
                buf = LCase(buf)
            End If
            Return buf
        End Function

        ''' <summary>
        ''' Only lines starting with "[" are looked up. The text up to and including the first "]"
        ''' is compared case-insensitively with each entry, so "[grid]x" matches "[GRID]"; empty
        ''' lines, ";" lines and everything else give -1.
        ''' </summary>
        Protected Function GetKeywordIndex(ByRef keyword() As String, ByRef buf As String) As Short
            Dim ch, kwd As String
            Dim ts As Short
            Dim i As Integer
            Dim nKeyword As Short

            GetKeywordIndex = -1
            nKeyword = CShort(keyword.Length)
            ch = Left(buf, 1)
            If (ch = "") Or (ch = ";") Then
            ElseIf ch = "[" Then
                kwd = Left(buf, InStr(buf, "]"))
                ts = 0
                For i = ts To nKeyword - 1
                    If LCase(keyword(i)) = LCase(kwd) Then
                        GetKeywordIndex = CShort(i)
                        Exit For
                    End If
                Next i
            End If
        End Function

        'カンマで区切られた値を切り出す
        Protected Sub GetComma(ByRef ch As String, ByRef co As String)
            ' Unlike GetVal2, an input with no comma is moved entirely into co and ch is emptied,
            ' so callers can loop until ch is empty.
            Dim i As Integer
            On Error Resume Next
            i = InStr(ch, ",")
            If (i) Then
                co = Left(ch, i - 1)
                ch = Right(ch, Len(ch) - i)
            Else
                co = ch
                ch = ""
            End If
        End Sub

        Protected Function ToBoolean(ByRef vl As Double) As Boolean
            If vl = 0 Then
                Return False
            Else
                Return True
            End If
        End Function
#End Region
#Region "読み込み、保存関数"
        ''' <summary>
        ''' An empty name falls back to B_FILE_NAME, and when both are empty the call returns False
        ''' without loading. Otherwise the file's Name gets a VAL extension before the overridden
        ''' one-argument Load runs.
        ''' </summary>
        Public Overloads Function Load(ByRef myFile As PrimitiveFile, ByRef myFilename As String) As Boolean
            If myFilename = "" Then
                _filename = B_FILE_NAME
            Else
                _filename = myFilename
            End If
            If _filename = "" Then
                Return False
            End If
            myFile.Name = ChangeExtention(_filename, "VAL")
            Load = Load(myFile)
            Return Load
        End Function

        ''' <summary>
        ''' Same name resolution as the two-argument Load, followed by the overridden one-argument
        ''' Save.
        ''' </summary>
        Public Overloads Function Save(ByRef myFile As PrimitiveFile, ByRef myFilename As String) As Boolean
            If myFilename = "" Then
                _filename = B_FILE_NAME
            Else
                _filename = myFilename
            End If
            If _filename = "" Then
                Return False
            End If
            myFile.Name = ChangeExtention(_filename, "VAL")
            Save = Save(myFile)
            Return Save
        End Function

        ''' <summary>
        ''' Reached only when a subclass does not override it; it always fails after showing a
        ''' message.
        ''' </summary>
        Public Overrides Function Load(ByRef myFile As PrimitiveFile) As Boolean
            MsgBox("パラメータファイルについては、当面既存のアクセス関数を利用してください")
            Return False
        End Function

        Public Overrides Function Save(ByRef myFile As PrimitiveFile) As Boolean
            MsgBox("パラメータファイルについては、当面既存のアクセス関数を利用してください")
            Return False
        End Function
#End Region
    End Class
End Namespace
