' Reads a netlist made of a FILE_TYPE=NETLIST; header line, then lines of the form "NODE signal
' ref terminal", up to END. It writes each connection to ConvertOut as "signal ref terminal", and
' PutDatas writes PINLIST records back out in that same layout. Malformed lines are logged to
' ConvertEOut and skipped, while ConvertData and ConvertErr count the good and the bad lines.
Option Strict Off
Option Explicit On

Imports Microsoft.VisualBasic
Imports VB = Microsoft.VisualBasic
Imports System.Environment
Imports Common
Public Class Valid
	Inherits _Format
	
	Public Sub New()
		MyBase.New()
	End Sub
	
	Public Overrides Sub Initialize()
		FormatName = "VALID"
        FormatIndex = 16
	End Sub
	
	
	Public Overrides Function Convert() As Boolean
		On Error GoTo abend
		
		Dim buf As String
		Dim comp As String
		Dim signal, term As String
		Dim dc1 As Integer
		Dim total As Integer
		Dim pindataline, baktext As String
		
		Dim L As Short
		Dim ret As Short
		
		' L stays 0 until a non-empty record is read, which tells an empty input apart from one
		' that ends before the header.
		L = 0
		
		total = 0
		ConvertData = 0
		ConvertErr = 0
		
        signal = ""
		
        baktext = "CADNES,VALID netlist"
        ConvertOut.WriteLine(baktext)
		
L1: 
		' Any nonzero ret before the header is found ends the conversion with an invalid-format
		' message, preceded by a second message when not one non-empty line was read.
		baktext = Inputs.GetRecode(ret)
		If ret <> 0 Then
			If L = 0 Then MsgBox(UpgradeUtility.ResourcesGetString(2336), MsgBoxStyle.OkOnly, UpgradeUtility.ResourcesGetString(1562))
			MsgBox("Invalid VALID Format", MsgBoxStyle.OkOnly, "ERROR")
			Exit Function
		End If
		pindataline = baktext
		If baktext = "" Then GoTo L1
		L = 1
		' total counts every non-empty raw line, including skipped and comment lines, and is the
		' line number shown in error messages.
		total = total + 1
		baktext = net.NetDef.Tabsp(baktext)
		If baktext = "" Then GoTo L1
		If VB.Left(baktext, 18) <> "FILE_TYPE=NETLIST;" Then GoTo L1
L2: 
		baktext = Inputs.GetRecode(ret)
		' Reaching end of input without END. also just returns, keeping the counts gathered so
		' far.
		If ret <> 0 Then Exit Function
		
		pindataline = baktext
		
		If baktext = "" Then GoTo L2
		total = total + 1
		' Comment lines are detected on the raw text before Tabsp, so the star must be the very
		' first character.
		If VB.Left(baktext, 1) = "*" Then GoTo L2
		
		baktext = net.NetDef.Tabsp(baktext)
		If baktext = "" Then GoTo L2
		If baktext = "END." Then Exit Function
		
		' Every data line must start with NODE and a space; anything else is logged as a format
		' error and skipped.
		If VB.Left(baktext, 5) <> "NODE " Then GoTo err_2
		
		' Example: "NODE A\$1N174  U9  26" leaves "A\$1N174  U9  26". The space at position 8
		' gives signal "A\$1N174", and the rest trims to "U9  26". The space at position 3 then
		' gives ref "U9", and "26", with no further space, becomes the terminal.
		baktext = VB.Right(baktext, Len(baktext) - 5)
		baktext = Trim(baktext)
		dc1 = InStr(baktext, " ")
		If dc1 < 1 Then GoTo err_1
		signal = Trim(VB.Left(baktext, dc1 - 1))
		If signal = "" Or Len(baktext) = dc1 Then GoTo err_1
		
		baktext = VB.Right(baktext, Len(baktext) - dc1)
		baktext = Trim(baktext)
		dc1 = InStr(baktext, " ")
		' A line with only a signal and a ref is reported through err_3 with the ref text, not
		' with a generic message.
		If dc1 < 1 Then
			baktext = UpgradeUtility.ResourcesGetString(5444) & " REF= " & baktext & Chr(13) & Str(total)
			GoTo err_3
		End If
		If dc1 <= 1 Then GoTo err_2
		comp = Trim(VB.Left(baktext, dc1 - 1))
		If Len(baktext) = dc1 Then GoTo err_2
		
		baktext = VB.Right(baktext, Len(baktext) - dc1)
		baktext = Trim(baktext)
		dc1 = InStr(baktext, " ")
		' A space left in the terminal part means more than three fields, which is rejected.
		If dc1 >= 1 Then GoTo err_2
		term = Trim(baktext)
		If term = "" Then
			baktext = UpgradeUtility.ResourcesGetString(5444) & " REF= " & comp & Chr(13) & Str(total)
			GoTo err_3
		End If
		
		buf = signal & " " & comp & " " & term
        ConvertOut.WriteLine(buf)
		ConvertData = ConvertData + 1
		GoTo L2
		
		
' err_1 and err_2 build a generic message with the line count and fall into err_3, which appends
' the raw line after "<-->" and logs it; parsing then resumes with the next line.
err_1: 
		baktext = UpgradeUtility.ResourcesGetString(11117) & " " & Str(total)
err_3: 
		baktext = baktext & "<-->" & pindataline
		' The log header naming the input file and the format is written only before the first
		' error of a run.
		If ConvertErr = 0 Then
            ConvertEOut.WriteLine(UpgradeUtility.ResourcesGetString(1571) & INFNAME & "]  " & NetDef.SetDate)
            ConvertEOut.WriteLine(UpgradeUtility.ResourcesGetString(2395) & "VALID")
            ConvertEOut.WriteLine(" ")
		End If
        ConvertEOut.WriteLine(baktext)
		ConvertErr = ConvertErr + 1
		GoTo L2
err_2: 
		baktext = UpgradeUtility.ResourcesGetString(11118) & " " & Str(total)
		GoTo err_3
		
		
abend: 
		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
		baktext = "Net input of VALID format: " & ErrorToString
        MsgBox(baktext, MsgBoxStyle.OkOnly, UpgradeUtility.ResourcesGetString(1562))
		Exit Function
		
	End Function
	
	Public Overrides Function Sample() As List(Of String)
		Dim buf As New List(Of String)
		buf.Add(Title)
		buf.Add("")
		buf.Add("")
		buf.Add(Space(10) & "ＦＩＬＥ＿ＴＹＰＥ＝ＮＥＴＬＩＳＴ；")
		buf.Add(Space(10) & "ＮＯＤＥ△信号名△参照名△端子番号")
		buf.Add(Space(10) & "  ・")
		buf.Add(Space(10) & "  ・")
		buf.Add(Space(10) & "ＥＮＤ．")
		buf.Add(Space(10) & "各項目の区切りは１つ以上の空白です。")
		buf.Add(" ")
		buf.Add(Space(10) & "FILE_TYPE=NETLIST;")
		buf.Add(Space(10) & "NODE A\$1N174  U9  26")
		buf.Add(Space(10) & "NODE A\$1N174  U4  4")
		buf.Add(Space(10) & "NODE A\$1N192  U7  19")
		buf.Add(Space(10) & "NODE A\$1N192  U7  1")
		buf.Add(Space(10) & "NODE A\$1N192 U6 25")
		buf.Add(Space(10) & "NODE A\$1N68  U6  26")
		buf.Add(Space(10) & "NODE A\$1N68  U3  26")
		buf.Add(Space(10) & "END.")
		Return buf
	End Function
	
    ''' <summary>
    ''' Writes the header, then one NODE line per record in list order, then END.; no grouping or
    ''' sorting is done here.
    ''' </summary>
    Public Overrides Function PutDatas(ByVal data As List(Of PINLIST)) As Boolean
        On Error GoTo abend
        Dim dc As Integer
        Dim s As String
        Dim r As String
        Dim b As String
        Dim sig As String
        Dim c As String
        Dim l As String = ""

        s = "FILE_TYPE=NETLIST;"
        ConvertOut.WriteLine(s)

        For dc = 0 To data.Count - 1
            b = "NODE "
            sig = Trim(data(dc).Sig)
            s = b & sig
            ' NODE plus the signal is padded to 15 characters so the refs line up, while a longer
            ' value gets just one space. Example: signal N1 gives "NODE N1", 7 characters, plus 8
            ' spaces.
            If Len(s) < 15 Then
                s = s & New String(" ", 15 - Len(s))
            Else
                s = s & " "
            End If
            r = Trim(data(dc).Ref)
            ' The ref is padded to 6 characters the same way, so U9 is followed by four spaces
            ' before the terminal.
            If Len(r) < 6 Then
                r = r & New String(" ", 6 - Len(r))
            Else
                r = r & " "
            End If
            c = Trim(data(dc).Tan)
            l = s & r & c

            ConvertOut.WriteLine(l)
        Next dc
        s = "END."
        ConvertOut.WriteLine(s)
        Exit Function

abend:
        MsgBox(ErrorToString, MsgBoxStyle.OkOnly, "VALID エラ－")
    End Function
End Class
