Option Strict Off
Option Explicit On
Imports Microsoft.VisualBasic.Compatibility
Imports Common
Public Class D2CAD
	Inherits net._Format
    Public Overrides Sub Initialize()
        'フォーマット名の設定（１行目）
        FormatName = "D2CAD"
        'フォーマットデータの設定
        FormatIndex = FormatList.D2CAD
    End Sub

    Public Overrides Function Convert() As Boolean
        '         <<Net input of D2CAD format>
        Dim errflg As Short
        Dim pinnum As Integer
        Dim line_number As Integer
        Dim sig, tan, outbuf As String
        Dim i, e As Integer

        ' Pins are buffered rather than written directly so the whole list can be sorted before
        ' output.
        Dim Pinbuf As New List(Of PINLIST)

        On Error GoTo convert_exit

        errflg = 0
        line_number = 1
        Dim refname As String = ""
        Pinbuf.Clear()

        pinnum = 0
        ConvertData = 0
        ConvertErr = 0
        Dim STRING_inf As String

        Dim WRKINF As String

        STRING_inf = "CADNES" + "," + "D2CAD netlst"
        ConvertOut.WriteLine(STRING_inf)

CONVERTSTART:
        STRING_inf = Inputs.GetRecode(errflg)
        If errflg <> 0 Then
            MsgBox(UpgradeUtility.ResourcesGetString(2336), , UpgradeUtility.ResourcesGetString(1562))
            Convert = False
            Exit Function
        End If
        If (STRING_inf = "") Then GoTo CONVERTSTART
        STRING_inf = NetDef.Tabsp(STRING_inf)
        If (STRING_inf <> "/*") Then GoTo CONVERTSTART1
STARTnext:
        STRING_inf = Inputs.GetRecode(errflg)
        If errflg <> 0 Then
            MsgBox("Invalid D2CAD Format", , UpgradeUtility.ResourcesGetString(1562))
            Convert = False
            Exit Function
        End If
        If (STRING_inf = "") Then GoTo STARTnext
        STRING_inf = NetDef.Tabsp(STRING_inf)
        line_number = line_number + 1
        If (STRING_inf <> "*/") Then GoTo STARTnext

CONVERTSTART1:
        STRING_inf = Inputs.GetRecode(errflg)
        ' Running out of input before any reference line ends with the default False and no
        ' message.
        If errflg <> 0 Then Exit Function
        STRING_inf = NetDef.Tabsp(STRING_inf)
        If (STRING_inf = "") Then GoTo CONVERTSTART1
        line_number = line_number + 1
        WRKINF = STRING_inf
        If (Left(STRING_inf, 2) <> "/*") Then GoTo CONVERTSTART1
CONVERTSTART2:
        If (Len(STRING_inf) < 5) Then GoTo d2cad_cursor
        STRING_inf = Trim(Right(STRING_inf, Len(STRING_inf) - 2))
        If (Right(STRING_inf, 2) <> "*/") Then GoTo d2cad_cursor
        If (Len(STRING_inf) < 3) Then GoTo d2cad_cursor
        refname = Trim(Left(STRING_inf, Len(STRING_inf) - 2))
        ' After this or any other error, control returns to CONVERTSTART3 with refname unchanged,
        ' so the #define lines that follow go to the previous reference.
        If (InStr(refname, " ") > 0) Then
            STRING_inf = UpgradeUtility.ResourcesGetString(8475) & " " & Str(line_number) &
                         "<-->" & WRKINF &
                         vbCr & " REF= " & refname

            GoTo d2cad_error
        End If

CONVERTSTART3:

        STRING_inf = Inputs.GetRecode(errflg)
        If errflg <> 0 Then
            ' End of input is the normal finish: the buffer is sorted only when it holds more than
            ' two pins, and then every pin is written.
            If pinnum > 2 Then Inputs.Pinsort(Pinbuf)
            For e = 0 To pinnum - 1
                outbuf = Trim(Pinbuf.Item(e).Sig) & " " & Trim(Pinbuf.Item(e).Ref) & " " & Trim(Pinbuf.Item(e).Tan)
                ConvertOut.WriteLine(outbuf)
            Next
            Pinbuf.Clear()
            Convert = True
            Exit Function
        End If

        If (STRING_inf = "") Then GoTo CONVERTSTART3
        line_number = line_number + 1
        STRING_inf = NetDef.Tabsp(STRING_inf)
        If (STRING_inf = "") Then GoTo CONVERTSTART3
        WRKINF = STRING_inf

        If (Left(STRING_inf, 2) = "/*") Then GoTo CONVERTSTART2
        If (Left(STRING_inf, 1) <> "#") Then GoTo d2cad_cursor
        If (Left(STRING_inf, 7) <> "#define") Then GoTo CONVERTSTART3

        ' "#define 1 A" has 11 characters, the shortest accepted.
        If (Len(STRING_inf) < 11) Then GoTo d2cad_cursor
        ' "#define 1 S0001" leaves "1 S0001"; the space at position 2 splits it into sig "1" and
        ' tan "S0001", which go into PINLIST together with refname.
        STRING_inf = Trim(Right(STRING_inf, Len(STRING_inf) - 7))
        i = InStr(STRING_inf, " ")
        ' A #define with only one token is reported with message 11117.
        If (i < 1) Then GoTo errf1
        If (i = Len(STRING_inf)) Then GoTo d2cad_cursor
        sig = Trim(Left(STRING_inf, i - 1))
        tan = Trim(Right(STRING_inf, Len(STRING_inf) - i))

        Pinbuf.Add(New PINLIST(tan, refname, sig))
        pinnum = pinnum + 1


        ' The pin is buffered and counted before the space checks, so a logged warning does not
        ' drop it.
        ConvertData = ConvertData + 1
        If (InStr(tan, " ") > 0) Then
            STRING_inf = UpgradeUtility.ResourcesGetString(8474) & " " & Str(line_number)
            GoTo d2cad_warning
        End If
        If (InStr(sig, " ") > 0) Then
            STRING_inf = UpgradeUtility.ResourcesGetString(8476) & " " & Str(line_number) &
                   "<-->" & WRKINF &
                   vbCr & " REF = " & refname & " PIN = (" & sig & ")"
            GoTo d2cad_error
        End If
        GoTo CONVERTSTART3
' d2cad_cursor builds the generic format message, d2cad_warning appends the raw record, and
' d2cad_error writes and counts it; each label falls through to the next.
d2cad_cursor:
        STRING_inf = UpgradeUtility.ResourcesGetString(11118) + " " + Str(line_number)
d2cad_warning:
        STRING_inf = STRING_inf + "<-->" + WRKINF
d2cad_error:
        If (ConvertErr = 0) Then ConvertEOut.WriteLine(UpgradeUtility.ResourcesGetString(1571) & INFNAME & "]  " & NetDef.SetDate())
        If (ConvertErr = 0) Then ConvertEOut.WriteLine(UpgradeUtility.ResourcesGetString(2395) & "D2CAD")
        If (ConvertErr = 0) Then ConvertEOut.WriteLine("")
        ConvertEOut.WriteLine(STRING_inf)
        ConvertErr = ConvertErr + 1
        GoTo CONVERTSTART3
errf1:
        STRING_inf = UpgradeUtility.ResourcesGetString(11117) & " " & Str(line_number)
        GoTo d2cad_warning
convert_exit:

        MsgBox("Net input of D2CAD format: ", , UpgradeUtility.ResourcesGetString(1562))
        Convert = False
    End Function

    Public Overrides Function PutDatas(ByVal data As List(Of PINLIST)) As Boolean

        On Error GoTo Putdata_exit_function

        If data.Count > 1 Then Inputs.Srtref(data)

        ConvertOut.WriteLine("/*")
        ConvertOut.WriteLine(" *  D2 CAD Net List File")
        ConvertOut.WriteLine("*/")

        Dim i As Integer
        Dim out1, pin, cmp, sig As String

        Dim tmp As String = ""

        For i = 0 To data.Count - 1

            cmp = Trim(data.Item(i).Ref)

            If cmp <> tmp Then
                ConvertOut.WriteLine("/* " & cmp & " */")
                tmp = cmp
            End If


            sig = Trim(data.Item(i).Sig)
            pin = Trim(data.Item(i).Tan)


            out1 =
                "#define  " & pin & " " & sig
            ConvertOut.WriteLine(out1)

        Next

        PutDatas = True
        Exit Function

Putdata_exit_function:
        MsgBox(ErrorToString(), , "D2CAD ERROR")
        PutDatas = False


    End Function
    ''' <summary>
    ''' Help text: a title, a template whose Japanese placeholders stand for reference, pin number
    ''' and signal name, and then an example with two components.
    ''' </summary>
    Public Overrides Function Sample() As System.Collections.Generic.List(Of System.String)

        Dim Data As New List(Of String)

        Data.Add(Title)
        Data.Add("")
        Data.Add("")

        Data.Add(Space(10) & "/*")
        Data.Add(Space(10) & " * D2 CAD Net List File")
        Data.Add(Space(10) & "*/")

        Data.Add(Space(10) & "/* 参照名 */")
        Data.Add(Space(10) & "#define 端子番号 信号名")
        Data.Add(Space(10) & "#define 端子番号 信号名")
        Data.Add(Space(10) & "#define 端子番号 信号名")
        Data.Add(Space(10) & "/* 参照名 */")
        Data.Add(Space(10) & "#define 端子番号 信号名")
        Data.Add(Space(10) & "#define 端子番号 信号名")
        Data.Add(Space(10) & "#define 端子番号 信号名")
        Data.Add(Space(15) & "・")
        Data.Add(Space(15) & "・")

        Data.Add("")
        Data.Add("")

        Data.Add(Space(10) & "/*")
        Data.Add(Space(10) & " * D2 CAD Net List File")
        Data.Add(Space(10) & "*/")

        Data.Add(Space(10) & "/* R1 */")
        Data.Add(Space(10) & "#define 1 S0001")
        Data.Add(Space(10) & "#define 2 S0097")
        Data.Add(Space(10) & "/* U2 */")
        Data.Add(Space(10) & "#define 1 S0256")
        Data.Add(Space(10) & "#define 7 VDD")

        Return Data

    End Function

End Class
