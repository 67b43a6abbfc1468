' Converts two comma-separated connection-table layouts into netlist text, one class per layout,
' each derived from _Format. Each Convert writes a header line to ConvertOut, then pulls records
' from Inputs.GetRecode until it flags end of input, writing one "signal part pin" line per pin
' and counting them in ConvertData. Rows that fail parsing are logged to ConvertEOut with their
' row number, counted in ConvertErr and skipped. Initialize sets the format's display name and
' index, and Sample returns help text describing the expected columns. Any runtime error jumps to
' ErrTrap, which shows a message box and returns False.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility
Imports Common
Imports Common.UpgradeUtility
''' <summary>
''' Reads a table whose data follows a "CN,Pin,CN,Pin" heading row; each data row joins column A's
''' connector, prefixed with "CN", and column B's pin with column C's part and column D's pin or pin
''' range.
''' </summary>
Public Class Unnon2
    Inherits _Format

    Public Overrides Function Convert() As Boolean
        Dim p2 As String
        Dim ar(6) As String
        ' ss numbers the S signals from 0 upward; the error path advances it too.
        Dim ss As Short
        Dim eof As Short
        Dim j, q As Short
        Dim p1 As String
        Dim p, f As String
        Dim ln As String
        Dim A1, A2, A3 As Short
        ' Counts non-empty rows read after the heading; it is the row number in error messages,
        ' and while it is 0 at end of input the no-data message is shown.
        Dim lineHead As Integer = 0
        Dim Scleft As Short
        On Error GoTo ErrTrap

        '  Clear data on both fields.
        ConvertData = 0
        ConvertErr = 0
        Scleft = 0

        ConvertEOut.WriteLine(ResourcesGetString(1571) & INFNAME & "]  " & NetDef.SetDate())
        ConvertEOut.WriteLine(ResourcesGetString(2395) & "Unknow 2")
        ConvertEOut.WriteLine(" ")

        Dim buf As String
        buf = "CADNES,UNKNOW 2 netlist"
        ConvertOut.WriteLine(buf)
        f = ""
        Do
            buf = Inputs.GetRecode(eof)
            ' Reaching the end here means no heading was found; lineHead is still 0, so the
            ' message box appears.
            If eof <> 0 Then
                If lineHead = 0 Then
                    MsgBox(ResourcesGetString(2336), MsgBoxStyle.OkOnly, ResourcesGetString(1562))

                End If
                Return (False)
            End If

            ln = buf
            buf = NetDef.Tabsp(buf)
            If buf = "" Then GoTo Line1
            ' Rows are skipped until one starts with the heading text; after that, control stays
            ' in the Line2 row loop and never returns here.
            If VB.Left(buf, 13) <> "CN,Pin,CN,Pin" Then GoTo Line1

Line2:
            buf = Inputs.GetRecode(eof)
            ' End of the data rows ends the conversion with False; the message only appears if no
            ' row followed the heading.
            If eof <> 0 Then
                If lineHead = 0 Then
                    MsgBox(ResourcesGetString(2336), MsgBoxStyle.OkOnly, ResourcesGetString(1562))

                End If
                Return (False)
            End If

            ln = buf
            ' Blank rows are skipped before lineHead advances, so they do not count toward error
            ' row numbers.
            If buf = "" Then GoTo Line2
            buf = NetDef.Tabsp(buf)
            lineHead += 1

            ' Splits the first six comma-terminated fields into ar(1)-ar(6); a field is only taken
            ' when a comma follows it, so a row with fewer than six commas goes to Line3. For
            ' "11,1,J16,46,B2,PS 08,B2" ar holds 11, 1, J16, 46, B2, PS 08 and the trailing text
            ' is ignored.
            j = 1
            Do
                A3 = VB.InStr(buf, ",")
                If A3 < 1 Then GoTo Line3
                If A3 = 1 Then
                    ar(j) = ""
                Else
                    ar(j) = Trim(VB.Left(buf, A3 - 1))
                End If
                buf = Trim(VB.Right(buf, Len(buf) - A3))
                j = j + 1
            Loop Until j > 6

            ' A row with an empty column D writes nothing and is skipped before ss advances, so it
            ' uses no signal number.
            If ar(4) = "" Then GoTo Line2
            ar(1) = "CN" & ar(1)
            If (ar(6) = "COM1") Then
                f = "COM1"
            Else
                ' Rows other than COM1 each get a new name from ss, so names start at S1. All COM1
                ' rows share the name COM1.
                ss = ss + 1
                f = "S" & Trim(Str(ss))
            End If
            p1 = Trim(ar(1))
            p2 = Trim(ar(2))
            If f = "" Then
                buf = ResourcesGetString(3099) + " " & Str(lineHead)
                buf = buf & "<-->" & ln
                ConvertEOut.WriteLine(buf)
                ConvertErr = ConvertErr + 1
            End If

            ' First pin of the net from columns A and B, e.g. "S1 CN11 1".
            p = f & " " & p1 & " " & p2
            ConvertOut.WriteLine(p)
            ConvertData = ConvertData + 1

            p1 = Trim(ar(3))
            p2 = Trim(ar(4))
            ' Column D may be a range "from-to". For "61-65", q=3, A1=61 and A2=65; this pass
            ' writes 61 and the Line4 loop writes 62 through 65 under the same signal. With no
            ' dash, or a dash first, A1 and A2 are 0 and column D is written once as is. Str drops
            ' leading zeros, so "061-063" writes 61, 62, 63.
            q = VB.InStr(p2, "-")
            If q > 1 Then
                A1 = VB.Val(VB.Left(p2, q - 1))
                A2 = VB.Val(VB.Right(p2, Len(p2) - q))
                p2 = Trim(Str(A1))

            Else
                A1 = 0
                A2 = 0
            End If
Line4:
            p = f & " " & p1 & " " & p2
            ConvertOut.WriteLine(p)
            ConvertData = ConvertData + 1

            ' Stops once A1 reaches A2; if the start exceeds the end, as in "65-61", only the
            ' start pin is written.
            If A1 >= A2 Then GoTo Line2
            A1 = A1 + 1
            p2 = Trim(Str(A1))
            GoTo Line4
' Logs the message with the raw row, counts it and continues with the next row; the ss increment
' here shifts later S numbers.
ErLine2:
            buf = buf & "<-->" & ln
            ConvertEOut.WriteLine(buf)
            ConvertErr = ConvertErr + 1
            f = "E" & Trim(Str(ss))
            ss = ss + 1
            GoTo Line2
Line3:
            buf = ResourcesGetString(11118) & " " & Str(lineHead)
            GoTo ErLine2
Line1:
        Loop

' Any runtime error during conversion lands here and ends it with False.
ErrTrap:
        buf = "Net input of UNKNOW 2 format " & ErrorToString()
        MsgBox(buf, MsgBoxStyle.OkOnly, ResourcesGetString(1562))
        Return (False)
    End Function
    Public Overrides Sub Initialize()
        FormatName = ResourcesGetString(2870) & "2"
        FormatIndex = 42
    End Sub

    ''' <summary>
    ''' Reports False without using the list.
    ''' </summary>
    Public Overrides Function PutDatas(ByVal data As List(Of PINLIST)) As Boolean
        PutDatas = False
    End Function

    ''' <summary>
    ''' Builds help text for the format: column meanings, a sample table and the netlist it yields.
    ''' </summary>
    Public Overrides Function Sample() As List(Of String)
        Dim data As New List(Of String)
        data.Add(Title)
        data.Add("")
        data.Add("")
        data.Add(Space(1) & "   Ａ列     　 Ｂ列　　　　　Ｃ列　　　　Ｄ列         Ｅ列       Ｆ列　　　　　　　　G列以降無視(不要)")
        data.Add(Space(1) & "部品参照名,Ａ列のピン番号,部品参照名,Ｃ列のピン番号,無視(不要),COM1のみ参照(同ネット),,,")
        data.Add("")
        data.Add(Space(1) & "基本的にはA列とB列､C列とD列の2つの端子がS1 -Snという自動で作成された信号名でネットデータとなります｡")
        data.Add(Space(1) & "")
        data.Add(Space(1) & "Ａ列・・コネクタ番号で10はCN10、13はCN13に変換され部品参照名となります。")
        data.Add(Space(1) & "Ｂ列・・Ａ列のピン番号")
        data.Add(Space(1) & "Ｃ列・・部品参照名(J1～J16)。空白の場合OPEN端子となり、ネットデータにはなりません。")
        data.Add(Space(1) & "Ｄ列・・Ｃ列部品のピン番号、または－で連続したピン番号。例）10-15は10番ピンから15番ピンまでの連続データ。")
        data.Add(Space(1) & "Ｅ列・・不要データで無視されます。")
        data.Add(Space(1) & "Ｆ列・・COM1のみ有効情報となり、同電位ネット扱いとなる為信号名がＣＯＭ１となります。")
        data.Add(Space(1) & "")
        data.Add(Space(1) & "【注意】")
        data.Add(Space(3) & "信号名で並べ替え（ソート）されません。")
        data.Add("")
        data.Add(Space(1) & "【例】")
        data.Add(Space(3) & ",,,,,,,,,,,2009/1/11,SELVEVIK")
        data.Add(Space(3) & ",,,,,,,,,,,,")
        data.Add(Space(3) & ",,,,,,,,,,,,")
        data.Add(Space(3) & ",,,,,,,,,,,,")
        data.Add(Space(3) & "挿抜CN,,フレキ,,リレー接続先,,,,,,,,")
        data.Add(Space(3) & "CN,Pin,CN,Pin,chip,PS,,,,,,,                 ・・ ここまでは読み飛ばされます。")
        data.Add(Space(3) & "11,1,J16,46,B2,PS 08,B2,上,B,,,,")
        data.Add(Space(3) & "11,2,J16,65,B2,PS 07,B2,上,A,,,,")
        data.Add(Space(3) & "12,11,J1,61-65,C3,COM1,C3,上,COM1")
        data.Add(Space(3) & "11,3,J1,72,B2,PS 06,B2,下,H_L,,,,")
        data.Add(Space(3) & "12,12,J2,55-59,B3,COM1,B3,左,COM1")
        data.Add("")
        data.Add(Space(3) & "ネットデータ")
        data.Add(Space(3) & "S1 CN11 - 1, J16 - 46")
        data.Add(Space(3) & "S2 CN11 - 2, J16 - 65")
        data.Add(Space(3) & "COM1 CN12 - 11, J1 - 61, J1 - 62, J1 - 63, J1 - 64, J1 - 65")
        data.Add(Space(3) & "S3 CN11 - 3, J1 - 72")
        data.Add(Space(3) & "COM1 CN12 - 12, J2 - 55, J2 - 56, J2 - 57, J2 - 58, J2 - 59")
        Return (data)

    End Function
End Class

''' <summary>
''' Reads rows of 16 three-column groups, a J pin number, a part_pin code and an ignored column, and
''' turns each group into its own two-pin signal.
''' </summary>
Public Class unnon3

    Inherits _Format

    Public Overrides Function Convert() As Boolean
        '  ===============================================================
        '  Unknow 3的変換処理
        Dim ar(16), bu(16) As String
        Dim buf As String
        Dim p1, p2 As String
        Dim p As String
        Dim i, ff As Short
        Dim snt As String
        Dim lineHead As Integer = 0
        ' s numbers signals across all rows; each good row uses 16 numbers, so after one good row
        ' the next starts at S0017.
        Dim s As Short
        Dim j As Short
        Dim eof As Short
        Dim ln As String
        Dim snx As String

        On Error GoTo ErrTrap

        '  Clear data on both fields.
        s = 1
        ConvertData = 0
        ConvertErr = 0
        j = 0

        ConvertEOut.WriteLine(ResourcesGetString(1571) & INFNAME & "]  " & NetDef.SetDate())
        ConvertEOut.WriteLine(ResourcesGetString(2395) & "UNKNOW 3")
        ConvertEOut.WriteLine(" ")

        buf = "CADNES,UNKNOW 3 netlist"
        ConvertOut.WriteLine(buf)
        snt = ""
Line1:

        buf = Inputs.GetRecode(eof)
        ' End of input ends the conversion with False; the message only appears if no non-empty
        ' row was read.
        If eof <> 0 Then
            If lineHead = 0 Then
                MsgBox(ResourcesGetString(2336), MsgBoxStyle.OkOnly, ResourcesGetString(1562))

            End If
            Return (False)
        End If
        ln = buf
        If buf = "" Then GoTo Line1

        buf = NetDef.Tabsp(buf)
        lineHead += 1

        '  解析
        i = 1
        ' Parses group i: ar(i) takes the field before the first comma, bu(i) the next field, and
        ' the third field is dropped; group 16 takes the rest of the line as bu(16). An empty or
        ' comma-less field, or a bu(i) with nothing before "_", sends the row to SErr, and since
        ' output starts only after all 16 groups parse, a bad row writes nothing.
        Do
            ff = VB.InStr(buf, ",")
            If ff < 2 Then GoTo SErr
            ar(i) = Trim(VB.Left(buf, ff - 1))
            buf = Trim(VB.Right(buf, Len(buf) - ff))
            ff = VB.InStr(buf, ",")
            If i = 16 Then
                bu(i) = Trim(buf)
            Else
                If ff < 2 Then GoTo SErr
                bu(i) = Trim(VB.Left(buf, ff - 1))
                buf = Trim(VB.Right(buf, Len(buf) - ff))
                ff = VB.InStr(buf, ",")
                ' Drops the group's third column: from "P4_01,,1,P7_01" bu takes P4_01, leaving
                ' ",1,P7_01", and this step leaves "1,P7_01".
                buf = Trim(VB.Right(buf, Len(buf) - ff))
            End If
            If VB.InStr(bu(i), "_") < 2 Then GoTo SErr
            i = i + 1
        Loop Until i > 16

        '  ネット名書き込み
        i = 1
        Do

            ' Signal names are S plus s padded to four digits, e.g. s=1 gives S0001.
            buf = Trim(VB6.Format(s, "0000"))

            snt = "S" & buf
            s = s + 1

            ' The J part number is the group's position 1-16 and its pin is the row's value, so on
            ' the first row the second group of "1,P4_01,,1,P7_01" writes "S0002 J2 1".
            p1 = "J" & Trim(Str(i))
            p2 = ar(i)

            snx = p1 & " " & p2

            p = snt & " " & snx
            ConvertOut.WriteLine(p)
            ConvertData = ConvertData + 1

            buf = bu(i)
            ff = VB.InStr(buf, "_")
            ' The underscore of every group is checked while the line is parsed, so this test
            ' does not fire here.
            If ff < 2 Then GoTo SErr

            ' Splits the code at the first underscore, so P4_01 gives part P4 and pin 01; one
            ' leading zero is then removed if the pin is longer than one character, so 01 becomes
            ' 1, 001 becomes 01 and 0 stays 0.
            p1 = Trim(VB.Left(buf, ff - 1))
            p2 = Trim(VB.Right(buf, Len(buf) - ff))
            If VB.Left(p2, 1) = "0" And Len(p2) > 1 Then
                p2 = VB.Right(p2, Len(p2) - 1)
            End If

            snx = p1 & " " & p2
            p = snt & " " & snx
            ConvertOut.WriteLine(p)

            ConvertData = ConvertData + 1
            i = i + 1
        Loop Until i > 16

        GoTo Line1
' Logs the message with the raw row, counts it, advances s by one and reads the next row.
ErrLine2:
        buf = buf & "<-->" & ln
        ConvertEOut.WriteLine(buf)
        ConvertErr = ConvertErr + 1
        snt = "E" & Trim(Str(s))
        s = s + 1
        GoTo Line1
SErr:
        buf = "区切り記号がアンダーバーではありません。 ｴﾗ- ﾗｲﾝ= " & Str(lineHead)
        GoTo ErrLine2
' Any runtime error aborts the conversion with a message and False.
ErrTrap:
        buf = "Net input of UNKNOW 3 format " & ErrorToString()
        MsgBox(buf, MsgBoxStyle.OkOnly, ResourcesGetString(1562))
        Convert = False

    End Function
    Public Overrides Sub Initialize()
        FormatName = ResourcesGetString(2870) & "3"
        FormatIndex = 43
    End Sub

    Public Overrides Function PutDatas(ByVal data As List(Of PINLIST)) As Boolean
        PutDatas = False
    End Function

    ''' <summary>
    ''' Help text describing the column groups and the first signals made from the example rows.
    ''' </summary>
    Public Overrides Function Sample() As List(Of String)
        Dim data As New List(Of String)
        data.Add(Title)
        data.Add("")
        data.Add("")
        data.Add(Space(1) & "   A,D,G,J,M・・・AQ,AT列はＪ1からＪ16コネクタのピン番号")
        data.Add(Space(1) & "   B,E,H,K,N・・・AR,AU列はP*コネクタとピン番号")
        data.Add("")
        data.Add(Space(3) & "1,P4_01,,1,P7_01,,1,P13_01,,1,P9_21,,1,P11_41,,1,P14_01,,1,P15_40,,1,P17_20,,1,P18_60,,1,P21_40,,1,P27_60,,1,P23_40,,1,P25_20,,1,P28_01,,1,P1_21,,1,P3_41")
        data.Add(Space(3) & "2,P4_02,,2,P7_02,,2,P13_02,,2,P9_22,,2,P11_42,,2,P14_02,,2,P15_39,,2,P17_19,,2,P18_59,,2,P21_39,,2,P27_59,,2,P23_39,,2,P25_19,,2,P28_02,,2,P1_22,,2,P3_42")
        data.Add(Space(3) & "3,P4_03,,3,P7_03,,3,P13_03,,3,P9_23,,3,P11_43,,3,P14_03,,3,P15_38,,3,P17_18,,3,P18_58,,3,P21_38,,3,P27_58,,3,P23_38,,3,P25_18,,3,P28_03,,3,P1_23,,3,P3_43")
        data.Add("")
        data.Add(Space(7) & "上記データは下記のネットに変換されます")
        data.Add(Space(3) & "S0001 J1-1, P4-1")
        data.Add(Space(3) & "S0002 J2-1, P7-1")
        data.Add(Space(3) & "S0003 J3-1, P13-1")
        data.Add(Space(3) & "S0004 J4-1, P9-21")

        Return (data)
    End Function
End Class
