' Converts between the STELLER netlist text and the common "signal reference pin" line form.
' Convert reads records from Inputs and keeps the last line ending in /M, or having no space, as
' the current signal. Each following component line is written to ConvertOut as signal, reference
' and pin, and rejects are logged to ConvertEOut. PutDatas writes PINLIST entries back as /M
' headers followed by indented component lines. Sample gives the three-field layout for display.
Imports Common.UpgradeUtility

Public Class Steller
    Inherits net._Format
    Public Overrides Sub Initialize()
        FormatName = ResourcesGetString(2015)
        FormatIndex = 8
    End Sub

    Public Overrides Function Convert() As Boolean
        On Error GoTo Err_Renamed
        Dim Pin1 As String
        ' flg turns nonzero at end of input; ok stays 0 until a non-empty record is seen, which
        ' decides whether the no-data message is shown.
        Dim flg, ok As Short
        Dim tmp As Short
        Dim reff As String
        Dim cnt As Integer
        ConvertData = 0
        ConvertErr = 0
        cnt = 0
        ok = 0
        ' sig persists between loop passes, tying every component line to the latest header;
        ' component lines ahead of any header get an empty signal.
        Dim cadname, cad, pin, sig As String
        sig = ""
        cad = ""
        pin = ""

        Dim sOrg As String

        Pin1 = "CADNES,STELLER netlist"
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
        ' Only non-empty records advance cnt, the number quoted in each error line.
        ok = 1 : cnt = cnt + 1

        Pin1 = NetDef.Tabsp(Pin1)
        If Pin1 = "" Then GoTo NextRec
        ' A trailing /M marks a spaced line as a header, and a line with no space is handled as a
        ' header too.
        If InStr(Pin1, " ") >= 1 Then
            If Right(Pin1, 2) = "/M" Then GoTo MNET
        Else
MNET:
            If Right(Pin1, 2) = "/M" Then
                sig = Trim(Left(Pin1, Len(Pin1) - 2))
            Else
                sig = Trim(Pin1)
            End If
            If sig = "" Then Pin1 = ResourcesGetString(3099) & " " & Str(cnt) : GoTo Err2
            ' For example "%105%1 /M" sets sig to "%105%1"; a name that still holds a space after
            ' /M is removed is reported, and sig keeps its old value.
            If InStr(sig, " ") <= 0 Then GoTo NextRec Else Pin1 = ResourcesGetString(8474) & " " & Str(cnt)
            GoTo Err2
        End If
        cad = "" : reff = "" : pin = ""
        ' Fields are reference, part name and pin, and the part name is discarded: "R104 DI16 1"
        ' yields cad "R104" and pin "1". With only two fields, the second is used as the pin.
        tmp = InStr(Pin1, " ")
        If tmp >= 1 Then
            If tmp > 1 Then
                cad = Trim(Left(Pin1, tmp - 1))
            Else
                GoTo Err1
            End If
            ' No text after the first space means there is no pin.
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
        ' Leftover spaces in the pin, from four or more fields, produce a warning, but the line
        ' has already been written and counted.
        If InStr(cad, " ") > 0 Then
            Pin1 = ResourcesGetString(8475) & " " & Str(cnt) & "<-->" & sOrg & vbCr & " REF= " & cad
            GoTo Err3
        ElseIf InStr(pin, " ") > 0 Then
            Pin1 = ResourcesGetString(8476) & " " & Str(cnt) & "<-->" & sOrg & vbCr & " REF = " & cad & " PIN = (" & pin & ")"
            GoTo Err3
        End If
        GoTo NextRec

Err2:
        ' Err2 adds the original record to the message; Err3 is reached directly when the message
        ' already includes it.
        Pin1 = Pin1 & "<-->" & sOrg
Err3:
        ' The header with input name, date and format name is written once, just before the first
        ' error line.
        If ConvertErr = 0 Then
            ConvertEOut.WriteLine(ResourcesGetString(1571) & INFNAME & "]  " & NetDef.SetDate)
            ConvertEOut.WriteLine(ResourcesGetString(2395) & "STELLER")
            ConvertEOut.WriteLine(" ")
        End If
        ConvertEOut.WriteLine(Pin1)
        ConvertErr = ConvertErr + 1
        GoTo NextRec

Err_Renamed:
        System.Windows.Forms.Cursor.Current = Cursors.Default
        Pin1 = "Net input of STELLER format " & ErrorToString()
        MsgBox(Pin1, MsgBoxStyle.OkOnly, ResourcesGetString(1562))
        ' Resume Next continues with the statement after the one that failed, so conversion
        ' carries on after the message instead of stopping.
        Resume Next

    End Function
    ''' <summary>
    ''' A /M header is written each time the signal differs from the previous entry's, so input
    ''' grouped by signal gives one header per signal.
    ''' </summary>
    Public Overrides Function PutDatas(ByVal data As System.Collections.Generic.List(Of Common.PINLIST)) As Boolean
        On Error GoTo Err_Renamed
        Dim c, n, m, mref As String
        Dim i As Integer
        c = ""
        For i = 0 To data.Count - 1 Step 1
            m = Trim(data(i).Sig) & " /M"
            n = Trim(data(i).Ref)
            ' Short references are left-padded to six columns, e.g. "C5" becomes four spaces plus
            ' "C5".
            If Len(n) < 6 Then
                n = New String(" "c, 6 - Len(n)) & n
            End If
            mref = Trim(data(i).Tan)
            If m <> c Then
                ConvertOut.WriteLine(m)
                c = m
            End If
            ' The padded reference fills both the reference and part-name columns; Convert skips
            ' the middle field, so reading this back yields reference and pin.
            ConvertOut.WriteLine(New String(" "c, 10) & n & " " & n & " " & mref)
        Next
        Exit Function
Err_Renamed:
        MsgBox(ErrorToString(), MsgBoxStyle.OkOnly, "STELLER エラ－")
        Exit Function
    End Function

    ''' <summary>
    ''' Returns display lines: title, two rulers, the three-field template with △ for a space, and
    ''' an example netlist.
    ''' </summary>
    Public Overrides Function Sample() As System.Collections.Generic.List(Of String)
        Dim o As New List(Of String)
        o.Add(Title())
        o.Add("1234567890ABCDEFGHIK1234567890ABCDEFGHIK")
        o.Add("1234567890ABCDEFGHIK1234567890ABCDEFGHIK")
        o.Add(Space(10) & "信号名")
        o.Add(Space(10) & "△△△△△△参照名△部品名△端子番号")
        o.Add(Space(10) & "△△△△△△参照名△部品名△端子番号")
        o.Add(" ")
        o.Add(Space(10) & "各項目の間は一つ以上の空白が必要です。")
        o.Add(" ")
        o.Add(Space(10) & "%104%1 /M")
        o.Add(Space(10) & "      C104    DI14    1")
        o.Add(Space(10) & "      R104    DI16    1")
        o.Add(Space(10) & "      VR101 RR    1")
        o.Add(Space(10) & "      VR101 RR    2")
        o.Add(Space(10) & "%105%1 /M")
        o.Add(Space(10) & "      C105    C   1")
        o.Add(Space(10) & "      R104    R   2")
        o.Add(Space(10) & "      R105    R   1")
        o.Add(" ")
        o.Add(Space(10) & "注意：信号名の最後の△／Ｍは捨てられます。")

        Return o
    End Function

End Class
