' Reads and writes a wire-list netlist laid out as a header, a "<<< Wire List >>>" marker, and
' "[node] signal" blocks followed by pin rows. Convert runs three phases in order: skip to the
' marker, skip to the first bracketed line, then parse each line. A bracket line sets the current
' signal, and each following pin row becomes a "signal ref pin" line on ConvertOut, with problems
' logged to ConvertEOut. PutDatas writes the same layout from a signal-grouped PINLIST so Convert
' can read it back, and Sample gives help text.
Option Strict Off
Option Explicit On
Imports Common
Imports Common.UpgradeUtility

Partial Public Class Wire_List
	Inherits net._Format
	
	
	Public Overrides Function Convert() As Boolean
		On Error GoTo err_

		Dim i As Short
		Dim n As Short
		Dim s As String
		Dim Line As Integer
		Dim sig, ref, pn As String
		Dim Pcode As Short
		
		' ConvertData counts written pins; ConvertErr counts logged problems and decides when the
		' error-file header is written.
		ConvertData = 0
		ConvertErr = 0
		
		Line = 0
		i = 0
		sig = ""
		ref = ""
		pn = ""
		
		Dim rs As String
		Dim w As String
		
		'ファイルオープン
		s = "CADNES,WIRE List netlist"
		
		Call ConvertOut.WriteLine(s)
		
		'読込み
		Do 
			' The marker must equal the whole tab-expanded line; everything before it, including
			' any component list, is ignored.
			s = GetRecode(Pcode)
			' Running out of input before the marker or the first node line fails the conversion
			' with a message.
			If Pcode <> 0 Then
				'読込みエラ－ *************
				MsgBox("Invalid Wire List Format", MsgBoxStyle.OkOnly, ResourcesGetString(1562))
				Convert = False
				Exit Function
			End If
			rs = s
			
			If s = "" Then Continue Do
			i = 1
			Line = Line + 1
			
			'TABコントロ－ルキャラクタをスペ－スに変換
			s = Tabsp(s)
			
		Loop Until s = "<<< Wire List >>>"
		
		Do 
			
			' Blank and column-header lines after the marker are skipped; the first line starting
			' with "[" is handed to the parse loop in s.
			s = GetRecode(Pcode)
			If Pcode <> 0 Then
				'読込みエラ－ *************
				MsgBox("Invalid Wire List Format", MsgBoxStyle.OkOnly, ResourcesGetString(1562))
				Convert = False
				Exit Function
			End If
			rs = s
			
			If s = "" Then Continue Do
			Line = Line + 1
			
			'TABコントロ－ルキャラクタをスペ－スに変換
			s = Tabsp(s)
			If s = "" Then Continue Do
			
			'文頭はスペ－スで始まっていない
			If Left(s, 1) = "[" Then Exit Do
			
		Loop
		
		' Each pass handles the line in s, then NEXT_LABEL reads the next; end of input there is
		' the normal finish and returns True.
		Do 
			If Left(s, 1) = "[" Then
				n = InStr(s, "]")
				If n >= 1 Then
					n = n + 1
					' n points just past "]". For "[00001]" (length 7) n is 8, so the text inside
					' the brackets, "00001", becomes the signal. For "[00001] N113039" n is 8 of
					' 15, so the signal is "N113039".
					If n >= Len(s) Then
						n = n - 2
						s = Left(s, n)
						s = Right(s, Len(s) - 1)
						sig = Trim(s)
					Else
						s = Right(s, Len(s) - n)
						sig = Trim(s)
					End If
					' A signal with an inner space is logged, yet sig keeps that value for the
					' rows that follow.
					If InStr(sig, " ") > 0 Then
						s = ResourcesGetString(8474) & " " & Str(Line)
						GoTo ERROR_LABEL
					End If
					GoTo NEXT_LABEL
				End If
			End If
			
			' Pin rows, and bracket lines without "]", are split on spaces: the first token is the
			' reference, the second the pin number.
			ref = ""
			pn = ""
			n = InStr(s, " ")
			' A row with no space, or whose first character is a space, is a format error.
			If n < 1 Then GoTo FORMAT_ERROR
			If n <= 1 Then GoTo FORMAT_ERROR
			ref = Trim(Left(s, n - 1))
			If Len(s) = n Then GoTo FORMAT_ERROR
			s = Right(s, Len(s) - n)
			s = Trim(s)
			n = InStr(s, " ")
			' A further field must follow the pin number; a row ending at the pin number is a
			' format error.
			If n < 1 Then GoTo FORMAT_ERROR
			s = Left(s, n - 1)
			s = Trim(s)
			If s = "" Then GoTo FORMAT_ERROR
			pn = s
			
			w = sig & " " & ref & " " & pn
			ConvertOut.WriteLine(w)
			ConvertData = ConvertData + 1
			
			If InStr(ref, " ") > 0 Then
				s = ResourcesGetString(8475) & " " & Str(Line) & "<-->" & rs & vbCr & " REF= " & ref
			ElseIf InStr(pn, " ") > 0 Then
				s = ResourcesGetString(8476) & " " & Str(Line) & "<-->" & rs & vbCr & " REF = " & ref & " PIN = (" & pn & ")"
			Else
				GoTo NEXT_LABEL
			End If
			GoTo ERROR_OUT
			
' FORMAT_ERROR falls into ERROR_LABEL, which appends the raw record, then into ERROR_OUT; paths
' that built their full message jump straight to ERROR_OUT.
FORMAT_ERROR: 
			s = ResourcesGetString(11118) & " " & Str(Line)
ERROR_LABEL: 
			s = s & "<-->" & rs
ERROR_OUT: 
			' The header naming the input file and format is written once, before the first logged
			' problem.
			If ConvertErr = 0 Then
				Call ConvertEOut.WriteLine(ResourcesGetString(1571) & INFNAME & "]  " & SetDate())
				Call ConvertEOut.WriteLine(ResourcesGetString(2395) & "WIRE List")
				Call ConvertEOut.WriteLine(" ")
			End If
			Call ConvertEOut.WriteLine(s)
			ConvertErr = ConvertErr + 1
			
NEXT_LABEL: 
			s = GetRecode(Pcode)
			If Pcode <> 0 Then
				'読込み終了 *************
				Convert = True
				Exit Function
			End If
			rs = s
			
			' Blank records are skipped without counting, so Line numbers only non-empty records.
			If s = "" Then GoTo NEXT_LABEL
			Line = Line + 1
			
			'TABコントロ－ルキャラクタをスペ－スに変換
			s = Tabsp(s)
			If s = "" Then GoTo NEXT_LABEL
		Loop
		
err_: 
		Cursor.Current = Cursors.Default
		s = "Net input of WIRE LIST format: " & ErrorToString()
		MsgBox(s, MsgBoxStyle.OkOnly, ResourcesGetString(1562))
		Convert = False
	End Function
	
	Public Overrides Sub Initialize()
		FormatName = "Wire List"
		FormatIndex = 32
	End Sub
	
	Public Overrides Function PutDatas(ByVal data As List(Of PINLIST)) As Boolean
		On Error GoTo err_

		Dim i As Integer
		Dim sig, ref, pn As String
		Dim cnt As Object = 1
		Dim nn, wstr, w As String
		nn = ""
		wstr = ""

		' The header reproduces the layout Convert expects, including the exact marker line, so
		' the output can be read back; the component list is left empty.
		ConvertOut.WriteLine("Wire List")
		ConvertOut.WriteLine("                       Revised: " & SetDate())
		ConvertOut.WriteLine(Fnm & "(NETLISRevision:")
		ConvertOut.WriteLine("<<< Component List >>>")
		ConvertOut.WriteLine("")
		ConvertOut.WriteLine("<<< Wire List >>>")
		ConvertOut.WriteLine("")
		ConvertOut.WriteLine("  NODE  REFERENCE    PIN #   PIN NAME           PIN TYPE       PART VALUE")
		
		For i = 0 To data.Count - 1
			With data.Item(i)
				sig = Trim(.Sig)
				ref = Trim(.Ref)
				pn = Trim(.Tan)
			End With
			
			' Data must be grouped by signal; each change of Sig opens a new numbered node block,
			' so a signal in two separate runs gets two nodes.
			If sig <> nn Then
				nn = sig
				' cnt is a late-bound Object; Str adds a leading space that Trim removes. For cnt
				' = 1 the tag is "[00001]"; a six-digit count makes the pad length negative, New
				' String raises, and control lands in err_.
				w = Trim(Str(cnt))
				wstr = "[" & New String("0"c, 5 - Len(w)) & w & "] " & sig
				ConvertOut.WriteLine("")
				ConvertOut.WriteLine(wstr)
				cnt += 1
			End If

			' Fields are padded to fixed widths: reference 16, pin number 8, pin name 16. For ref
			' "U3" and pin "8" that gives U3 plus 14 spaces, 8 plus 7 spaces, 8 plus 15 spaces,
			' then Passive. A field at or over its width gets no padding and runs into the next
			' one.
			wstr = Space(8) & ref

			If Len(ref) < 16 Then
				wstr += Space(16 - Len(ref))
			End If

			wstr += pn

			If Len(pn) < 8 Then
				wstr += Space(8 - Len(pn))
			End If

			' The pin number is repeated as the pin name; every pin gets the type Passive and no
			' part value.
			wstr += pn

			If Len(pn) < 16 Then
				wstr += Space(16 - Len(pn))
			End If

			wstr += "Passive"

			ConvertOut.WriteLine(wstr)
		Next

		PutDatas = True
		Exit Function
		
err_: 
		MsgBox(ErrorToString(), MsgBoxStyle.OkOnly, "エラ－")
		
		PutDatas = False
	End Function
	
	Public Overrides Function Sample() As List(Of String)
		' Help text: a template of the layout with field names, then a worked example whose
		' component list Convert skips.
		Dim ls As List(Of String) = New List(Of String)
		
		
		ls.Add(Title)
		ls.Add("")
		ls.Add("")
		ls.Add(Space(10) & "Wire List")
		
		ls.Add(Space(10) & "                       Revised: Friday, July 25, 2003")
		ls.Add(Space(10) & "D:\DATA\VGA\A6448NEW(NETLISRevision:")
		ls.Add(Space(10) & "<<< Component List >>>")
		ls.Add(Space(10) & "部品名　　　参照名　　　部品名")
		ls.Add(Space(10) & "    　　　　　・")
		ls.Add(Space(10) & "    　　　　　・")
		ls.Add(Space(10) & "    　　　　　・")
		ls.Add(Space(10) & "<<< Wire List >>>")
		ls.Add(Space(10) & "  NODE  REFERENCE    PIN #   PIN NAME           PIN TYPE       PART VALUE")
		ls.Add(Space(10) & "[ノード番号] 信号名")
		ls.Add(Space(10) & "        参照名　　　 ピン番号 ピン名称　　　　　ピンタイプ　　　値")
		ls.Add(Space(10) & "        参照名　　　 ピン番号 ピン名称　　　　　ピンタイプ　　　値")
		ls.Add(Space(10) & "[ノード番号] 信号名")
		ls.Add(Space(10) & "        参照名　　　 ピン番号 ピン名称　　　　　ピンタイプ　　　値")
		ls.Add(Space(10) & "        参照名　　　 ピン番号 ピン名称　　　　　ピンタイプ　　　値")
		ls.Add(Space(10) & "　　　　　　　    ・")
		ls.Add(Space(10) & "    　　　　　　　・")
		ls.Add(Space(10) & " ")
		ls.Add(Space(10) & " ")
		ls.Add(Space(10) & "Wire List")

		ls.Add(Space(10) & "                       Revised: Friday, July 25, 2003")
		ls.Add(Space(10) & "D:\DATA\VGA\A6448NEW(NETLISRevision:")
		ls.Add(Space(10) & "<<< Component List >>>")
		ls.Add(Space(10) & "47uF/16V                      C1        47uF/16V")
		ls.Add(Space(10) & "0.1uF                         C10       0.1uF")
		ls.Add(Space(10) & "10uF                          C11       10uF")
		ls.Add(Space(10) & "0.1uF                         C12       0.1uF")
		ls.Add(Space(10) & "330pF                         C13       330pF")
		ls.Add(Space(10) & "IL-Z-15P                      CN1       IL-Z-15P")
		ls.Add(Space(10) & "IL-Z-14P                      CN2       IL-Z-14P")
		ls.Add(Space(10) & "IL-Z-11P                      CN3       IL-Z-11P")
		ls.Add(Space(10) & "SFPJ-63                       D1        SFPJ-63")
		ls.Add(Space(10) & "SFPJ-63                       D2        SFPJ-63")
		ls.Add(Space(10) & "<<< Wire List >>>")

		ls.Add(Space(10) & " ")
		ls.Add(Space(10) & "  NODE  REFERENCE    PIN #   PIN NAME           PIN TYPE       PART VALUE")
		ls.Add(Space(10) & " ")
		
		ls.Add(Space(10) & "[00001] N113039")
		ls.Add(Space(10) & "        D1              1       CATHODE         Passive        SFPJ-63")
		ls.Add(Space(10) & "        FB1             I       I               Passive        BLM18PG121SN1")
		ls.Add(Space(10) & "        F1              2       2               Passive        2A")
		ls.Add(Space(10) & "[00002] N113310")
		ls.Add(Space(10) & "        R43             1       1               Passive        0(1/2W)")
		ls.Add(Space(10) & "        CN6             2       2               Passive        IL-S-3P")
		ls.Add(Space(10) & "        T1              1       IN1             Passive        DLW5BSN352SQ2L")
		
		Sample = ls
	End Function
End Class
