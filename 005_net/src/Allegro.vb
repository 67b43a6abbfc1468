Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Public Class Allegro
    Inherits _Format

    '*--------------------------------------------------------------------*
    '*         入力書式：TELESIS/ALLEGROネットリストレポ－トの入力処理   *
    '*--------------------------------------------------------------------*
    Public Overrides Function Convert() As Boolean
        Dim RBF, Bf1 As String
        Dim RetC As Short

        Dim PntPos As Short
        Dim RecCnt As Integer
        Dim RefName As String
        Dim TanName As String
        Dim LineBf As String

        Dim OutBf As String
        On Error GoTo Err_Handler

        ' MoreFg is 1 while the previous record ended with ",". The error path leaves it
        ' unchanged. A record rejected at its net name therefore makes the next record a net
        ' record again, while a rejected continuation record keeps the next one a continuation.
        Dim MoreFg As Short

        Dim ToRBF As String

        OutBf = ""
        ConvertData = 0 : ConvertErr = 0
        MoreFg = 0
        ToRBF = "CADNES,TELESIS/ALLEGRO netlist"
        Call ConvertOut.WriteLine(ToRBF)
NEXT_READ:
        ' Only this first read reports an empty input. Later reads end Convert quietly at end of
        ' input.
        ToRBF = Inputs.GetRecode(RetC)
        If RetC Then
            MsgBox(Common.UpgradeUtility.ResourcesGetString(2336), MsgBoxStyle.OkOnly, Common.UpgradeUtility.ResourcesGetString(1562))
            Exit Function
        End If
        Bf1 = ToRBF
        ToRBF = Tabsp(ToRBF)
        If ToRBF = "" Then GoTo NEXT_READ
        RecCnt = RecCnt + 1
        ' $NETS is simply consumed. $PACKAGES starts a block that is skipped record by record
        ' until $NETS, and end of input inside that block gives its own message.
        If ToRBF = "$NETS" Or ToRBF = "$PACKAGES" Then
            If ToRBF = "$NETS" Then
            Else
                Do
                    ToRBF = Inputs.GetRecode(RetC)
                    If RetC Then
                        MsgBox(Common.UpgradeUtility.ResourcesGetString(2149), MsgBoxStyle.OkOnly, Common.UpgradeUtility.ResourcesGetString(1562))
                        Exit Function
                    End If
                    Bf1 = ToRBF
                    ToRBF = Tabsp(ToRBF)
                    ' Blank records inside the block are not counted in RecCnt, and they do not
                    ' end the block, since "" never equals "$NETS".
                    If ToRBF = "" Then GoTo Next_1
                    RecCnt = RecCnt + 1
Next_1:
                Loop Until ToRBF = "$NETS"
            End If
        Else
            ' A first record that is neither keyword is parsed at once as a net record, so neither
            ' header is required.
            GoTo NAME_SET0
        End If
NEXT_READ1:
        ToRBF = Inputs.GetRecode(RetC)
        If RetC Then Exit Function
        Bf1 = ToRBF
        If ToRBF = "" Then GoTo NEXT_READ1
        RecCnt = RecCnt + 1
        ToRBF = Tabsp(ToRBF)
        If ToRBF = "" Then GoTo NEXT_READ1
        ' Reading stops at the first record equal to or starting with "$END" or "$End". Other
        ' casings are parsed as data.
        If ToRBF = "$END" Or ToRBF = "$End" Then
            Exit Function
        End If
        If Left(ToRBF, 4) = "$END" Or Left(ToRBF, 4) = "$End" Then
            Exit Function
        End If
        If MoreFg Then GoTo MORE_0
NAME_SET0:
        OutBf = ""
        ' The net name is the trimmed text before the first ";". A missing ";", or a ";" in first
        ' or last place, goes to RefName_Err. A name that trims to nothing gets its own message.
        PntPos = InStr(ToRBF, ";")
        If PntPos < 1 Then GoTo RefName_Err
        If PntPos > 1 Then
            OutBf = Trim(Left(ToRBF, PntPos - 1))
            If OutBf = "" Then
                ToRBF = Common.UpgradeUtility.ResourcesGetString(3099) & " " & Str(RecCnt)
                GoTo Name_Err0
            End If
            If Len(ToRBF) = PntPos Then GoTo RefName_Err
        Else
            GoTo RefName_Err
        End If
        ' A space in the net name is only logged, and the record is still converted with that
        ' name.
        If InStr(OutBf, " ") > 0 Then
            RBF = Common.UpgradeUtility.ResourcesGetString(8474) & " " & Str(RecCnt) & "<-->" & Bf1
            If ConvertErr = 0 Then
                Call ConvertEOut.WriteLine(Common.UpgradeUtility.ResourcesGetString(1571) & INFNAME & "]  " & SetDate()) 'from infileHead()
                Call ConvertEOut.WriteLine(Common.UpgradeUtility.ResourcesGetString(2395) & "TELESIS/ALLEGRO")
                Call ConvertEOut.WriteLine(" ")
            End If
            Call ConvertEOut.WriteLine(RBF)
            ConvertErr = ConvertErr + 1
        End If

        ToRBF = Right(ToRBF, Len(ToRBF) - PntPos)
        ToRBF = Trim(ToRBF)
MORE_0:
        Do
            RefName = ""
            TanName = ""
            ' Each pass takes one pair: the reference before the first "." and the pin up to the
            ' next space. Example: "VCC  ; R2.1 IC3.7," leaves "R2.1 IC3.7,". The first pass
            ' writes "VCC R2 1" and keeps "IC3.7,". The second writes "VCC IC3 7" and leaves ",",
            ' which ends the loop and sets MoreFg.
            PntPos = InStr(ToRBF, ".")
            If PntPos < 1 Then GoTo Name_Err
            If PntPos > 1 Then
                RefName = Trim(Left(ToRBF, PntPos - 1))
                If RefName = "" Then GoTo Name_Err
                ' A "." as the last character means the pin is missing.
                If Len(ToRBF) = PntPos Then
                    ToRBF = Common.UpgradeUtility.ResourcesGetString(5444) & " REF= " & RefName & "  " & Common.UpgradeUtility.ResourcesGetString(10117) & " = " & Str(RecCnt)
                    GoTo Name_Err0
                End If
            Else
                GoTo Name_Err
            End If

            ToRBF = Right(ToRBF, Len(ToRBF) - PntPos)
            ToRBF = Trim(ToRBF)

            PntPos = InStr(ToRBF, " ")
            If PntPos < 1 Then
                ' With no space left, a remaining "." means two pairs ran together, as in
                ' "IC5.1R2.2". Such a pair is rejected rather than split.
                If InStr(ToRBF, ".") > 0 Then
                    ToRBF = Common.UpgradeUtility.ResourcesGetString(5444) & " REF= " & RefName & "  " & Common.UpgradeUtility.ResourcesGetString(10117) & " = " & Str(RecCnt)
                    GoTo Name_Err0
                End If
                TanName = Trim(ToRBF)
                If TanName = "" Or TanName = "," Then GoTo Name_Err
                If Right(TanName, 1) = "," Then
                    TanName = Left(TanName, Len(TanName) - 1)
                    ToRBF = ","
                Else
                    ToRBF = ""
                End If
            Else
                ' A pin ended by a space is taken as it stands. Only the last pair of a record has
                ' a trailing "," stripped.
                TanName = Trim(Left(ToRBF, PntPos - 1))
                If TanName = "" Then GoTo Name_Err
                ToRBF = Right(ToRBF, Len(ToRBF) - PntPos)
                ToRBF = Trim(ToRBF)
            End If
            ' A failing pair jumps to the error path. Pairs after it in the same record are not
            ' converted, while those before it have already been written.
            LineBf = OutBf & " " & RefName & " " & TanName
            Call ConvertOut.WriteLine(LineBf)
            ConvertData = ConvertData + 1

            If InStr(RefName, " ") > 0 Then
                RBF = Common.UpgradeUtility.ResourcesGetString(8475) & " " & Str(RecCnt) & "<-->" & Bf1 & vbCr & " REF= " & RefName
                If ConvertErr = 0 Then
                    Call ConvertEOut.WriteLine(Common.UpgradeUtility.ResourcesGetString(1571) & INFNAME & "]  " & SetDate()) 'from infileHeader
                    Call ConvertEOut.WriteLine(Common.UpgradeUtility.ResourcesGetString(2395) & "TELESIS/ALLEGRO")
                    Call ConvertEOut.WriteLine(" ")
                End If
                Call ConvertEOut.WriteLine(RBF)
                ConvertErr = ConvertErr + 1
            End If

            If InStr(TanName, " ") > 0 Then
                RBF = Common.UpgradeUtility.ResourcesGetString(8476) & " " & Str(RecCnt) & "<-->" & Bf1 & vbCr & " REF = " & RefName & _
                      " PIN = (" & TanName & ")"
                If ConvertErr = 0 Then
                    Call ConvertEOut.WriteLine(Common.UpgradeUtility.ResourcesGetString(1571) & INFNAME & "]  " & SetDate())
                    Call ConvertEOut.WriteLine(Common.UpgradeUtility.ResourcesGetString(2395) & "TELESIS/ALLEGRO")
                    Call ConvertEOut.WriteLine(" ")
                End If
                Call ConvertEOut.WriteLine(RBF)
                ConvertErr = ConvertErr + 1
            End If

            If ToRBF = "" Then
                MoreFg = 0
                GoTo NEXT_READ1
            End If
        Loop Until ToRBF = ","

        MoreFg = 1
        GoTo NEXT_READ1
RefName_Err:
        ToRBF = Common.UpgradeUtility.ResourcesGetString(11117) & " " & Str(RecCnt)
' RefName_Err falls through into Name_Err0. Name_Err0 quotes the raw record, writes the error file
' header before the first entry, and resumes at NEXT_READ1.
Name_Err0:
        ToRBF = ToRBF & "<-->" & Bf1
        If ConvertErr = 0 Then
            Call ConvertEOut.WriteLine(Common.UpgradeUtility.ResourcesGetString(1571) & INFNAME & "]  " & SetDate())
            Call ConvertEOut.WriteLine(Common.UpgradeUtility.ResourcesGetString(2395) & "TELESIS/ALLEGRO")
            Call ConvertEOut.WriteLine(" ")
        End If
        Call ConvertEOut.WriteLine(ToRBF)
        ConvertErr = ConvertErr + 1
        GoTo NEXT_READ1
Name_Err:
        ' Reached for a missing or leading ".", an empty reference, or an empty pin.
        ToRBF = Common.UpgradeUtility.ResourcesGetString(11118) & " " & Str(RecCnt)
        GoTo Name_Err0
Err_Handler:
        ' Any runtime error restores the default cursor, shows the error text and ends Convert
        ' with False.
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        ToRBF = "Net input ofTELESIS/ALLEGRO format " & ErrorToString()
        MsgBox(ToRBF, MsgBoxStyle.OkOnly, Common.UpgradeUtility.ResourcesGetString(1562))
        Convert = False
    End Function
    Public Overrides Sub Initialize()
        FormatName = Common.UpgradeUtility.ResourcesGetString(2072)
        ' Assigned when the base class constructor calls Initialize.
        FormatIndex = 9
    End Sub
    Public Overrides Function PutDatas(ByVal data As System.Collections.Generic.List(Of Common.PINLIST)) As Boolean
        On Error GoTo Err_Handler

        Dim idx As Integer
        Dim TanName, NetName, RefName, Out_Asql As String

        Dim RefOld, NetOld As String

        NetOld = ""
        RefOld = ""

        Call ConvertOut.WriteLine("$NETS")

        For idx = 0 To data.Count - 1
            NetName = Trim(data.Item(idx).Sig)
            RefName = Trim(data.Item(idx).Ref)
            TanName = Trim(data.Item(idx).Tan)

            ' Pins are grouped by consecutive equal Sig values. Each change of net flushes the
            ' pending line and starts a header made of the name, ";" and padding to ten name
            ' columns. "VCC" gives "VCC;" and seven spaces, 11 characters in all.
            If NetName <> NetOld Then
                NetOld = NetName
                If RefOld <> "" Then Call ConvertOut.WriteLine(RefOld)
                If Len(NetName) < 10 Then
                    RefOld = NetName & ";" & Space(10 - Len(NetName))
                Else
                    RefOld = NetName & "; "
                End If
            End If

            Out_Asql = RefName & "." & TanName ' Set Result T20.1
            ' A line wraps once the pending line plus the next pair would exceed 70 characters. It
            ' is written with "," and continues after 11 spaces, the width of a padded header. A
            ' line still ending in a space has no pair yet and always takes one, so no
            ' continuation line is written empty.
            If Len(RefOld) + Len(Out_Asql) > 70 And Right(RefOld, 1) <> " " Then
                Call ConvertOut.WriteLine(RefOld & ",")
                RefOld = Space(11)
            End If
            ' Pairs after the first on a line are separated by one space.
            If Right(RefOld, 1) <> " " Then
                RefOld = RefOld & " " & Out_Asql ' Set Result T20.1
            Else
                RefOld = RefOld & Out_Asql ' Set Result T20.1
            End If
        Next

        ' An empty list gives only "$NETS" and "$END".
        If RefOld <> "" Then Call ConvertOut.WriteLine(RefOld)
        Call ConvertOut.WriteLine("$END")
        Exit Function
Err_Handler:
        MsgBox(ErrorToString(), MsgBoxStyle.OkOnly, "TELESIS エラ－")
        Exit Function
    End Function
    Public Overrides Function Sample() As System.Collections.Generic.List(Of String)
        'タイトル
        'アライドテレシス	ＴＥＬＥＳＩＳ端子入力方法	2000.8.10

        ' データ項目	標準的な書き方
        'サンプル
        '  ＮＨ	　＄ＮＥＴＳ
        '		信号名；参照名．端子番号△参照名．端子番号△参照名．端子番号，
        '		△△△△参照名．端子番号△参照名．端子番号
        '		＄ＥＮＤ
        ' ※上記の用に標準的な書き方でなくても、参照名；から書いてもいいです。
        '   また、＄ＮＥＴＳと＄ＥＮＤの制限もありません。
        '   ＮＥＴと＜−−＞ＮＥＴの両方を読みます。
        Dim list As New System.Collections.Generic.List(Of String)
        list.Add(Title())
        list.Add("")
        list.Add("")
        list.Add((Space(10) & "＄ＮＥＴＳ"))
        list.Add((Space(10) & "信号名；参照名．端子番号△参照名．端子番号△参照名．端子番号，"))
        list.Add((Space(10) & "△△△△参照名．端子番号△参照名．端子番号"))
        list.Add((Space(10) & "＄ＥＮＤ"))
        list.Add((" "))
        list.Add((Space(10) & "$NETSの行は無くてもフォ－マット指定で処理出来ます。"))
        list.Add((Space(10) & """；""と ""．""の両側に空白が有っても無くても同じです。"))
        list.Add((Space(10) & "最後に"",""が有ると次のデ－タが継続するとみなします。"))
        list.Add((" "))
        ' Convert skips this $PACKAGES block up to the $NETS line.
        list.Add((Space(10) & "$PACKAGES"))
        list.Add((Space(10) & "!100!100 ; R1"))
        list.Add((Space(10) & "!10K!10K ; R2"))
        list.Add((Space(10) & "!10UF!10UF ; C1"))
        list.Add((Space(10) & "!NPN!NPN ; Q1"))
        list.Add((Space(10) & "$NETS"))
        list.Add((Space(10) & "S0001; IC5.1 R2.2"))
        list.Add((Space(10) & "S0002; Q1.1 R1.2 C1.1"))
        list.Add((Space(10) & "VCC  ; R2.1 IC3.7 IC4.7 IC5.7 IC6.7,"))
        list.Add((Space(10) & "       IC7.7 IC8.7"))
        list.Add((Space(10) & "GND  ; IC3.14 IC4.14 IC5.14"))
        list.Add((Space(10) & "$END"))
        Return list
    End Function
End Class
