' Reads and writes VISURA netlists as a net._Format subclass. Convert pulls records through
' GetRecode and takes the signal name from each .ADD_TER line. It pairs every reference/pin token
' pair on that line, on .TER lines and on space-led continuation lines with that signal, and
' writes one "signal ref pin" line per pair to ConvertOut. Bad lines are logged to ConvertEOut.
' PutDatas writes the reverse from a PINLIST grouped by signal, and Sample supplies help text.
Option Strict Off
Option Explicit On
Imports Common
Imports Common.UpgradeUtility

Partial Public Class Visura
	Inherits net._Format
	
	Public Overrides Function Convert() As Boolean
		On Error GoTo err_

		Dim i As Short
		Dim n As Short
		Dim s As String
		Dim Line As Integer
		Dim nw, pn, ref As String
		Dim Pcode As Short
		Dim tmp As String
		
		' ConvertData counts pairs written and ConvertErr counts logged problems; the first logged
		' problem also writes the error-file header.
		ConvertData = 0
		ConvertErr = 0
		
		Line = 0
		i = 0
		nw = ""
		
		Dim rs As String
		Dim w As String
		
		'ファイルオープン
		s = "CADNES,VISURA netlist"
		ConvertOut.WriteLine(s)
		
		'読込み
		Do 
			s = GetRecode(Pcode)
			' A nonzero Pcode ends conversion with False; the message box appears only while i is
			' still 0, that is, before any non-blank record was read.
			If Pcode <> 0 Then
				'読込みエラ－ *************
				If i = 0 Then MsgBox(ResourcesGetString(2336), MsgBoxStyle.OkOnly, ResourcesGetString(1562))
				Convert = False
				Exit Function
			End If
			rs = s
			
			If s = "" Then Continue Do
			' Line counts only non-empty records, so reported line numbers skip blank records.
			Line = Line + 1
			
			'TABコントロ－ルキャラクタをスペ－スに変換
			s = Tabsp(s)
			If s = "" Then Continue Do
			i = 1
			
			'文頭はスペ－スで始まっていない
			If Left(s, 1) = "." Then
				' Other dot directives, such as .END, are skipped.
				If Left(s, 9) <> ".ADD_TER " And Left(s, 5) <> ".TER " Then Continue Do
			End If
			
			If Left(s, 9) = ".ADD_TER " Then
				' Traced for ".ADD_TER P1A1 3 VCC": s becomes "P1A1 3 VCC", the first tail is "3
				' VCC" and the second is "VCC". So nw = "VCC", and s is cut to "P1A1 3 " for the
				' pair loop below.
				If Len(s) < 15 Then GoTo FORMAT_ERROR
				s = Right(s, Len(s) - 9)
				s = Trim(s)
				tmp = s
				n = InStr(tmp, " ")
				If n < 1 Then GoTo SIG_ERROR
				If Len(tmp) = n Then GoTo FORMAT_ERROR
				tmp = Right(s, Len(tmp) - n)
				tmp = Trim(tmp)
				n = InStr(tmp, " ")
				If n < 1 OrElse Len(tmp) = n Then GoTo SIG_ERROR
				tmp = Right(s, Len(tmp) - n)
				' nw persists across records, so .TER and continuation lines use the signal of the
				' latest .ADD_TER.
				nw = Trim(tmp)
				s = Left(s, Len(s) - Len(nw))
			End If
			
			If Left(s, 5) = ".TER " Then
				If Len(s) < 9 Then GoTo FORMAT_ERROR
				s = Right(s, Len(s) - 5)
			End If
			
			Do
				ref = ""
				pn = ""
				s = Trim(s)
				n = InStr(s, " ")
				' A lone token without its pin is reported with its REF value; pairs already
				' written from this line stay in the output.
				If n < 1 Then
					s = ResourcesGetString(5444) & " REF= " & s & vbCr & Str(Line)
					GoTo ERROR_LABEL
				End If
				If n <= 1 Then GoTo FORMAT_ERROR
				ref = Trim(Left(s, n - 1))
				If Len(s) = n Then GoTo FORMAT_ERROR
				s = Right(s, Len(s) - n)
				s = Trim(s)
				n = InStr(s, " ")
				If n < 1 Then
					pn = Trim(s)
					If pn = "" Then GoTo FORMAT_ERROR
					s = ""
				Else
					pn = Trim(Left(s, n - 1))
					s = Right(s, Len(s) - n)
					s = Trim(s)
				End If
				' Pairs seen before any .ADD_TER have no signal and are logged instead of written.
				If nw = "" Then GoTo ERROR_LABEL
				
				w = nw & " " & ref & " " & pn
				ConvertOut.WriteLine(w)
				ConvertData = ConvertData + 1
				Application.DoEvents()
				
				' A signal name with an inner space is still written, but it is also logged.
				If InStr(nw, " ") > 0 Then
					tmp = ResourcesGetString(8474) & " " & Str(Line) & "<-->" & rs
					If ConvertErr = 0 Then
						Call ConvertEOut.WriteLine(ResourcesGetString(1571) & INFNAME & "]  " & SetDate())
						Call ConvertEOut.WriteLine(ResourcesGetString(2395) & "VISURA")
						Call ConvertEOut.WriteLine(" ")
					End If
					Call ConvertEOut.WriteLine(tmp)
					ConvertErr = ConvertErr + 1
				End If
			Loop While s <> ""
			' Continue Do skips the error labels below for lines that parsed cleanly.
			Continue Do
			
SIG_ERROR: 
			s = ResourcesGetString(11117) & " " & Str(Line)
ERROR_LABEL: 
			s = s & "<-->" & rs
			If ConvertErr = 0 Then
				Call ConvertEOut.WriteLine(ResourcesGetString(1571) & INFNAME & "]  " & SetDate())
				Call ConvertEOut.WriteLine(ResourcesGetString(2395) & "VISURA")
				Call ConvertEOut.WriteLine(" ")
			End If
			Call ConvertEOut.WriteLine(s)
			ConvertErr = ConvertErr + 1
			Continue Do
			
FORMAT_ERROR: 
			s = ResourcesGetString(11118) & " " & Str(Line)
			GoTo ERROR_LABEL
		Loop
		
err_: 
		Cursor.Current = Cursors.Default
		s = "Net input of VISURA format: " & ErrorToString()
		MsgBox(s, MsgBoxStyle.OkOnly, ResourcesGetString(1562))
		Convert = False
	End Function
	
	Public Overrides Sub Initialize()
		FormatName = ResourcesGetString(2823)
		FormatIndex = 6
	End Sub
	
	Public Overrides Function PutDatas(ByVal data As List(Of PINLIST)) As Boolean
		On Error GoTo err_

		Dim i As Integer
		Dim SIGNAME, REFNAME, PINNAME As String
		Dim n As Short
		Dim ssn, rfn, pnn, w As String
		
		ssn = ""
		rfn = ""
		
		Dim WK As String
		
		' Each change of Sig flushes the pending .TER line and opens a new .ADD_TER with the first
		' pin, so a signal split into separate runs gets a second .ADD_TER.
		For i = 0 To data.Count - 1
			With data.Item(i)
				SIGNAME = Trim(.Sig)
				REFNAME = Trim(.Ref)
				PINNAME = Trim(.Tan)
			End With
			
			If SIGNAME <> ssn Then
				' rfn still equal to ".TER" means no extra pins yet, so a one-pin signal writes no
				' .TER line.
				If rfn <> "" And rfn <> ".TER" Then ConvertOut.WriteLine(rfn)
				ConvertOut.WriteLine(".ADD_TER  " & REFNAME & " " & PINNAME & " " & SIGNAME)
				ssn = SIGNAME
				rfn = ".TER"
			Else
				WK = REFNAME & " " & PINNAME
				' When the line would pass 75 characters it is flushed and rfn restarts empty, so
				' the next line begins with a space and Convert reads it as a continuation.
				If Len(rfn) + Len(WK) > 75 Then
					ConvertOut.WriteLine(rfn)
					rfn = ""
				End If
				rfn = rfn & " " & WK
			End If
		Next 
		' With empty data rfn is still empty, so a blank line is written before .END.
		If rfn <> ".TER" Then ConvertOut.WriteLine(rfn)
		
		ConvertOut.WriteLine(".END")
		
		PutDatas = True
		Exit Function
		
err_: 
		MsgBox(ErrorToString(), MsgBoxStyle.OkOnly, "VISURA エラ－")
		PutDatas = False
	End Function
	
	Public Overrides Function Sample() As List(Of String)
		' Help lines: the record syntax in full-width characters, then a worked example.
		Dim N As List(Of String) = New List(Of String)
		
		N.Add(Title)
		N.Add("")
		N.Add("")
		N.Add(Space(10) & "．ＡＤＤ＿ＴＥＲ△参照名△端子番号△信号名")
		N.Add(Space(10) & "．ＴＥＲ△参照名△端子番号△参照名△端子番号")
		N.Add(Space(10) & "△参照名△端子番号△参照名△端子番号")
		N.Add(Space(10) & "  ・")
		N.Add(Space(10) & "  ・")
		N.Add(Space(10) & "．ＥＮＤ")
		N.Add(Space(10) & " ")
		N.Add(Space(10) & "各項目の間に一つ以上の空白が必要です。")
		N.Add(" ")
		N.Add(Space(10) & ".ADD_TER P1A1 3 VCC")
		N.Add(Space(10) & ".TER P1A1 5 PAB1 6 U10 14 U9 14 U8 14 R8P2 1")
		N.Add(Space(10) & " U12 20 U6 14 U7 14 U11 20 R8P1 1 R4P2 1 U1 20")
		N.Add(Space(10) & " C48 2 C49 2")
		N.Add(Space(10) & ".ADD_TER P1B1 14 S0001")
		N.Add(Space(10) & ".TER U3 8")
		N.Add(Space(10) & ".ADD_TER P1B1 22 S0002")
		N.Add(Space(10) & ".TER U3 2")
		N.Add(Space(10) & ".END")
		
		Sample = N
	End Function
End Class
