' Holds one input file in module-level state and hands it out one record at a time, so only one
' file can be open at once. The caller sets InputType first. OpenInput then loads the whole file,
' either as raw bytes into _Bufs for the text and binary modes or as decoded lines into _Datas for
' csv, and resets the matching cursor. GetRecode moves that cursor forward on each call, and
' GetIndex and GetLength report the cursor and the last index for the same mode. Three comb sorts
' reorder pin lists in place, swapping through the shared PINW variable.
Option Strict Off
Option Explicit On
Imports Common
Public Module Inputs
    ''' <summary>
    ''' InputType の値: FT_csv は Shift-JIS の行, FT_text はバイト列の行, FT_BIN は 1 文字ずつ.
    ''' </summary>
    Public Enum eFILETYPE_NUM As Byte
        FT_csv = 0
        FT_text = 1
        FT_BIN = 2
    End Enum
    Public Enum INPUTFORMAT As Byte
        ORGDAT = eFILETYPE_NUM.FT_csv
    End Enum
    Public Const INPUT_NETLIST As Byte = eFILETYPE_NUM.FT_csv
    Public Const INPUT_CIRCIT As Byte = eFILETYPE_NUM.FT_text
    Public Const INPUT_CADNES As Byte = eFILETYPE_NUM.FT_BIN
    ''' <summary>
    ''' Chooses which buffer and cursor every other member uses. It must be set before OpenInput and
    ''' left unchanged while reading, because OpenInput fills only the buffer of the mode chosen at
    ''' that call.
    ''' </summary>
    Public InputType As Byte
    Private _Datas As System.Collections.ArrayList
    Private _DatasRecode As Integer
    Private _Bufs() As Byte 'コードは0から
    Private _BufsPoint As Integer

    Public Function OpenInput(ByVal filename As String) As Boolean
        Try

            ' The warning does not stop loading, and an empty file loads as zero records. Any
            ' exception while reading, for example from a missing file, makes the function return
            ' False.
            If FileUtility.GetFileSize(filename, -1) < 1 Then
                MsgBox("ファイルにデータが有りません", MsgBoxStyle.OkOnly, "警  告")
            End If

            Select Case InputType
                Case eFILETYPE_NUM.FT_text, eFILETYPE_NUM.FT_BIN
                    _BufsPoint = 0
                    _Bufs = My.Computer.FileSystem.ReadAllBytes(filename)
                Case eFILETYPE_NUM.FT_csv
                    _Datas = New ArrayList
                    _Datas.Clear()
                    Dim fs As New System.IO.StreamReader(filename, FileUtility.Encode)
                    ' Lines are read until Peek finds no more characters. A last line without a
                    ' newline is still stored, and a closing newline adds no empty record.
                    While fs.Peek >= 0
                        _Datas.Add(fs.ReadLine())
                    End While
                    fs.Close()
                    fs.Dispose()
                    _DatasRecode = 0
            End Select
        Catch ex As Exception
            Return False
        End Try

        Return True
    End Function

    Public Function GetIndex() As Integer
        Select Case InputType
            Case eFILETYPE_NUM.FT_text, eFILETYPE_NUM.FT_BIN
                Return _BufsPoint
            Case eFILETYPE_NUM.FT_csv
                Return _DatasRecode
        End Select
    End Function
    ''' <summary>
    ''' Returns the last valid index, not a count, in the same units as GetIndex: a 5-byte buffer
    ''' gives 4 and an empty line list gives -1. So GetIndex above GetLength means all data has been
    ''' read. In text mode the units are bytes, not lines.
    ''' </summary>
    Public Function GetLength() As Integer
        Select Case InputType
            Case eFILETYPE_NUM.FT_text, eFILETYPE_NUM.FT_BIN
                Return _Bufs.Length - 1
            Case eFILETYPE_NUM.FT_csv
                Return _Datas.Count - 1
        End Select
    End Function

    ''' <summary>
    ''' e is 1 at the end of data and 0 for each record handed out.
    ''' </summary>
    Public Function GetRecode(ByRef e As Short) As String
        e = 0
        Select Case InputType
            Case eFILETYPE_NUM.FT_text
                Dim i As Byte
                Dim str As String
                Dim code As Byte
                str = ""
                i = 0
                ' Characters are gathered until a line break or the end of the buffer. A last line
                ' without a break comes back with e=0 like any other, and e=1 is set only by a
                ' call that finds no bytes left before gathering anything. An empty line in the
                ' middle returns "" with e=0, so callers must test e rather than the text.
                Do
                    If _Bufs.Length <= _BufsPoint Then
                        'ファイルStreamの終わり
                        If str = "" Then
                            e = 1
                        End If
                        Return str
                    Else
                        code = _Bufs(_BufsPoint)
                        _BufsPoint = _BufsPoint + 1
                    End If
                    Select Case code
                        ' CR, LF and CRLF each end a record. A pending lead byte is dropped here.
                        Case 10, 13
                            '改行
                            If code = 13 AndAlso _BufsPoint < _Bufs.Length AndAlso _Bufs(_BufsPoint) = 10 Then _BufsPoint += 1
                            Return str
                        ' A byte over 128, other than a single byte from 161 to 223, is held in i and
                        ' joined with the next one; both are decoded as Shift-JIS (Encode), so 130
                        ' then 160 gives "あ".
                        Case Is > 128
                            '漢字
                            If i = &H0 And code >= &HA1 And code <= &HDF Then
                                str = str & FileUtility.Encode.GetString(New Byte() {code})
                            ElseIf i = &H0 Then
                                i = code
                            Else
                                str = str & FileUtility.Encode.GetString(New Byte() {i, code})
                                i = &H0
                            End If

                        Case Else
                            If i = &H0 Then
                                str = str & Chr(code)
                            Else
                                ' A lead byte followed by a byte of 128 or less is decoded the same
                                ' way.
                                str = str & FileUtility.Encode.GetString(New Byte() {i, code})
                            End If
                            i = &H0

                    End Select
                Loop
            Case eFILETYPE_NUM.FT_csv
                ' Once _DatasRecode passes the last index, every further call returns "" with e=1
                ' and leaves the cursor where it is.
                If _Datas.Count - 1 < _DatasRecode Then
                    e = 1
                    Return ""
                End If
                Dim tmp As String
                tmp = _Datas(_DatasRecode)
                _DatasRecode = _DatasRecode + 1
                Return tmp
            Case eFILETYPE_NUM.FT_BIN
                ' Each call hands out exactly one byte as a one-character string, with no line
                ' handling, so CR and LF come back as ordinary characters.
                If _Bufs.Length <= _BufsPoint Then
                    e = 1
                    Return ""
                End If
                Dim code As Byte
                code = _Bufs(_BufsPoint)
                _BufsPoint = _BufsPoint + 1
                Return Chr(code)
        End Select

        Return ""
    End Function

    ''' <summary>
    ''' Comb sort in place: entries are ordered by Ref and, for equal Ref, by the Refcnv form of
    ''' Tan, both compared as strings. The gap starts at the count and becomes Int(gap/1.3) each
    ''' pass, never below 1, so 10 entries use gaps 7, 5, 3, 2, 1. Runtime errors are caught and
    ''' shown in a message box.
    ''' </summary>
    Public Sub Srtref(ByRef data As System.Collections.Generic.List(Of PINLIST))
        ' Srtref          参照名と端子番号のソ－ト処理

        Dim step1, Pnt1, Pnt2, tmp1, refcnt As Integer
        Dim tmp2, tmp3 As String
        On Error GoTo err_Renamed

        If data.Count < 2 Then
            Exit Sub
        End If

        step1 = data.Count
label10:
        step1 = Int(step1 / 1.3)
        If step1 < 1 Then
            step1 = 1
        End If

        refcnt = 0
        ' Pnt2 is the last index whose partner Pnt1 + step1 still lies inside the list; with 10
        ' entries and gap 7 the pairs are (0,7), (1,8) and (2,9).
        Pnt2 = data.Count - step1 - 1

        For Pnt1 = 0 To Pnt2
            tmp1 = Pnt1 + step1

            If data.Item(Pnt1).Ref > data.Item(tmp1).Ref Then
                PINW = data.Item(Pnt1)

                data(Pnt1) = data.Item(tmp1)
                data(tmp1) = PINW
                refcnt = refcnt + 1

            ElseIf data.Item(Pnt1).Ref = data.Item(tmp1).Ref Then
                tmp2 = Refcnv(data.Item(Pnt1).Tan)
                tmp3 = Refcnv(data.Item(tmp1).Tan)

                If tmp2 > tmp3 Then
                    PINW = data.Item(Pnt1)

                    data(Pnt1) = data.Item(tmp1)
                    data(tmp1) = PINW
                    refcnt = refcnt + 1
                End If
            End If
        Next
        ' The sort ends only when the gap is 1 and a whole pass made no swap; any swap at gap 1
        ' repeats the gap-1 pass.
        If refcnt <> 0 Or step1 <> 1 Then GoTo label10
        Exit Sub
err_Renamed:
        MsgBox(ErrorToString(), MsgBoxStyle.OkOnly, "Srtref エラ－")
    End Sub
    ''' <summary>
    ''' Uses the same ordering and gap sequence as Srtref, but has no error handler, so exceptions
    ''' reach the caller. Its counters are Short, so the list must stay within 32767 entries. An
    ''' empty or one-entry list ends after one pass that compares nothing.
    ''' </summary>
    Public Sub Refsort(ByRef data As System.Collections.Generic.List(Of PINLIST))
        Dim step1, Pnt1, Pnt2, tmp1, refcnt As Short
        Step1 = data.Count
label10:
        Step1 = Int(Step1 / 1.3)
        If Step1 < 1 Then Step1 = 1

        refcnt = 0
        Pnt2 = data.Count - Step1 - 1

        For Pnt1 = 0 To Pnt2
            tmp1 = Pnt1 + Step1

            If data.Item(Pnt1).Ref > data.Item(tmp1).Ref Then
                PINW = data.Item(Pnt1)
                data(Pnt1) = data.Item(tmp1)
                data(tmp1) = PINW
                refcnt = refcnt + 1

            ElseIf data.Item(Pnt1).Ref = data.Item(tmp1).Ref Then
                If Refcnv(data.Item(Pnt1).Tan) > Refcnv(data.Item(tmp1).Tan) Then
                    PINW = data.Item(Pnt1)
                    data(Pnt1) = data.Item(tmp1)
                    data(tmp1) = PINW
                    refcnt = refcnt + 1
                End If
            End If
        Next

        If refcnt <> 0 Or Step1 <> 1 Then GoTo label10
    End Sub


    ''' <summary>
    ''' Comb sort on Sig, then on the Refcnv form of Ref for equal Sig. Tan is not compared, so pins
    ''' with the same signal and reference end in no defined order. Sorting by Sig puts all pins of
    ''' a signal next to each other, which is the order Workv.PutDatas needs to write each signal as
    ''' one net.
    ''' </summary>
    Public Sub Pinsort(ByRef data As System.Collections.Generic.List(Of PINLIST))
        Dim Step1, Pnt1, Pnt2, tmp1, refcnt As Long

        Step1 = data.Count

label10:
        Step1 = Int(Step1 / 1.3)
        If Step1 < 1 Then Step1 = 1

        refcnt = 0
        Pnt2 = (data.Count - Step1) - 1

        For Pnt1 = 0 To Pnt2
            tmp1 = Pnt1 + Step1

            If data.Item(Pnt1).Sig > data.Item(tmp1).Sig Then
                PINW = data.Item(Pnt1)

                data(Pnt1) = data.Item(tmp1)
                data(tmp1) = PINW

                refcnt = refcnt + 1

            ElseIf data.Item(Pnt1).Sig = data.Item(tmp1).Sig Then
                If Refcnv(data.Item(Pnt1).Ref) > Refcnv(data.Item(tmp1).Ref) Then
                    PINW = data.Item(Pnt1)
                    data(Pnt1) = data.Item(tmp1)
                    data(tmp1) = PINW
                    refcnt = refcnt + 1
                End If
            End If
        Next

        If refcnt <> 0 Or Step1 <> 1 Then GoTo label10
    End Sub
End Module
