' Reads a STELLER 2 netlist into the common "signal reference pin" line form, and writes such data
' back out. Convert pulls records from Inputs one at a time. A line ending in /M, or one with no
' space, sets the current signal name, and each later reference/pin line is written to ConvertOut
' under that name. Rejected or doubtful lines go to ConvertEOut with their record count. PutDatas
' goes the other way, and Sample supplies the layout help text.
Imports Common.UpgradeUtility

Public Class STELLER2
    Inherits _Format
    Public Overrides Function Convert() As Boolean
        On Error GoTo Err_Renamed
        Dim Pin1 As String
        ' GetRecode sets flg nonzero at end of input; ok stays 0 until a non-empty record arrives,
        ' so the no-data message appears only when nothing was read.
        Dim flg, ok As Short
        Dim tmp As Short
        Dim reff As String
        Dim cnt As Integer
        ConvertData = 0
        ConvertErr = 0
        cnt = 0
        flg = 0
        ok = 0
        ' sig keeps its value across records, so each reference line takes the most recent header;
        ' lines before any header are written with an empty signal name.
        Dim cadname, cad, pin, sig As String
        sig = ""
        cad = ""
        pin = ""

        Dim sOrg As String

        Pin1 = "CADNES,STELLER 2 netlist"
        ConvertOut.WriteLine(Pin1)
NextRec:
        Pin1 = Inputs.GetRecode(flg)
        If flg <> 0 Then
            If ok = 0 Then
                MsgBox(ResourcesGetString(2336), MsgBoxStyle.OkOnly, ResourcesGetString(1562))
            End If
            Exit Function
        End If
        sOrg = Pin1
        If Pin1 = "" Then GoTo NextRec
        ' cnt counts only non-empty records, and that count is the number quoted in every error
        ' line.
        ok = 1 : cnt = cnt + 1


        Pin1 = NetDef.Tabsp(Pin1)
        If Pin1 = "" Then GoTo NextRec
        ' A spaced line is a header only if it ends in /M, while a line with no space at all is
        ' also taken as a signal name even without /M; both paths enter MNET.
        If InStr(Pin1, " ") >= 1 Then
            If Right(Pin1, 2) = "/M" Then GoTo MNET
        Else
MNET:
            If Right(Pin1, 2) = "/M" Then
                sig = Trim(Left(Pin1, Len(Pin1) - 2))
            Else
                sig = Trim(Pin1)
            End If
            ' A record that is just "/M" leaves an empty name and is reported.
            If sig = "" Then Pin1 = ResourcesGetString(3099) & " " & Str(cnt) : GoTo Err2
            ' A name without an inner space becomes sig and the loop moves on, e.g. "%104%1 /M"
            ' gives sig "%104%1"; "A B /M" is reported instead and sig keeps its previous value.
            If InStr(sig, " ") <= 0 Then GoTo NextRec Else Pin1 = ResourcesGetString(8474) & " " & Str(cnt)
            GoTo Err2
        End If


        cad = "" : reff = "" : pin = ""
        ' The first token is the reference; if a further space follows, the middle token is
        ' skipped, so "C104 DI14 1" and "C104 1" both give cad "C104" and pin "1".
        tmp = InStr(Pin1, " ")
        If tmp >= 1 Then
            ' tmp = 1 means the line starts with a space and has no reference, which counts as a
            ' format error.
            If tmp > 1 Then
                cad = Trim(Left(Pin1, tmp - 1))
            Else
                GoTo Err1
            End If
            ' A line ending at its first space has no pin and goes to Err1.
            If Len(Pin1) <> tmp Then
                Pin1 = Right(Pin1, Len(Pin1) - tmp)
                Pin1 = Trim(Pin1)
                tmp = InStr(Pin1, " ")
                If tmp >= 1 Then
                    Pin1 = Right(Pin1, Len(Pin1) - tmp)
                    Pin1 = Trim(Pin1)
                    If Pin1 = "" Then
                        GoTo Err1
                    End If
                    pin = Pin1
                Else
                    If Pin1 = "" Then
                        GoTo Err1
                    End If
                    pin = Pin1
                End If
            Else
Err1:
                Pin1 = ResourcesGetString(11118) & " " & Str(cnt)
                GoTo Err2
            End If
        Else
            GoTo Err1
        End If
        cadname = sig & " " & cad & " " & pin 'スペースが２つになっている物がある
        ConvertOut.WriteLine(cadname)
        ConvertData = ConvertData + 1
        ' The line is already written and counted; a pin still holding a space, e.g. "1 2" from
        ' "C104 DI14 1 2", only adds a warning to the error file.
        If InStr(cad, " ") > 0 Then
            Pin1 = ResourcesGetString(8475) & " " & Str(cnt) & "<-->" & sOrg & vbCr & " REF= " & cad
        ElseIf InStr(pin, " ") > 0 Then
            Pin1 = ResourcesGetString(8476) & " " & Str(cnt) & "<-->" & sOrg & vbCr & " REF = " & cad & " PIN = (" & pin & ")"
        Else
            GoTo NextRec
        End If
        GoTo Err3


' Err2 appends the original record to the message; Err3 is entered directly when the message
' already contains it.
Err2:
        Pin1 = Pin1 & "<-->" & sOrg
Err3:
        ' The error file gets its header of input name, date and format name once, before the
        ' first message.
        If ConvertErr = 0 Then
            ConvertEOut.WriteLine(ResourcesGetString(1571) & INFNAME & "]  " & NetDef.SetDate)
            ConvertEOut.WriteLine(ResourcesGetString(2395) & "STELLER 2")
            ConvertEOut.WriteLine(" ")
        End If
        ConvertEOut.WriteLine(Pin1)
        ConvertErr = ConvertErr + 1
        GoTo NextRec

' A runtime error shows a message and ends the conversion; lines already written stay in
' ConvertOut.
Err_Renamed:
        System.Windows.Forms.Cursor.Current = Cursors.Default
        Pin1 = "Net input of STELLER 2 format " & ErrorToString()
        MsgBox(Pin1, MsgBoxStyle.OkOnly, ResourcesGetString(1562))
        Exit Function

    End Function


    Public Overrides Sub Initialize()

        FormatName = ResourcesGetString(8423)
        FormatIndex = 38

    End Sub

    ''' <summary>
    ''' Entries are written in list order, and a /M header appears only when the signal differs from
    ''' the previous entry's, so a signal split across the list gets its header again.
    ''' </summary>
    Public Overrides Function PutDatas(ByVal data As System.Collections.Generic.List(Of Common.PINLIST)) As Boolean
        On Error GoTo Err_Renamed
        Dim c, n, m, mref As String
        Dim i As Integer
        c = ""
        For i = 0 To data.Count - 1 Step 1
            m = Trim(data(i).Sig) & " /M"
            n = Trim(data(i).Ref)
            ' References shorter than six characters are right-aligned in six columns, e.g. "R5"
            ' becomes four spaces then "R5"; longer ones are written unpadded.
            If Len(n) < 6 Then
                n = New String(" "c, 6 - Len(n)) & n
            End If
            mref = Trim(data(i).Tan)
            If m <> c Then
                ConvertOut.WriteLine(m)
                c = m
            End If
            ' Each line is ten spaces, the padded reference, a space and the pin, which is the
            ' two-field layout Convert reads back.
            ConvertOut.WriteLine(New String(" "c, 10) & n & " " & mref)
        Next
        Exit Function
Err_Renamed:
        ' Any error shows its text and stops writing, leaving the partial output in place.
        MsgBox(ErrorToString(), MsgBoxStyle.OkOnly, "エラ－")
        Exit Function
    End Function

    ''' <summary>
    ''' Builds the help text: a title, two 40-column rulers, the field layout with △ marking a
    ''' space, and an example with two signals.
    ''' </summary>
    Public Overrides Function Sample() As System.Collections.Generic.List(Of String)
        Dim o As New List(Of String)
        o.Add(Title())
        o.Add("1234567890ABCDEFGHIK1234567890ABCDEFGHIK")
        o.Add("1234567890ABCDEFGHIK1234567890ABCDEFGHIK")
        o.Add("信号名△／Ｍ")
        o.Add(Space(10) & "△△△△△△参照名△端子番号")
        o.Add(Space(10) & "△△△△△△参照名△端子番号")
        o.Add(" ")
        o.Add(Space(10) & "各項目の間は一つ以上の空白が必要です。")
        o.Add(" ")
        o.Add(Space(10) & "%104%1 /M")
        o.Add(Space(10) & "      C104    1")
        o.Add(Space(10) & "      R104    1")
        o.Add(Space(10) & "      VR101   1")
        o.Add(Space(10) & "      VR102   2")
        o.Add(Space(10) & "%105%1 /M")
        o.Add(Space(10) & "      C105    1")
        o.Add(Space(10) & "      R104    2")
        o.Add(Space(10) & "      R105    1")
        o.Add(" ")
        o.Add(Space(10) & "注意：信号名の最後の△／Ｍは捨てられます。")
        Return o

    End Function

End Class
