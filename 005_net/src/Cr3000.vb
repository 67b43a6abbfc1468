' Reads and writes the CR3000 CCF netlist text format through members shared with _Format: Inputs,
' ConvertOut, ConvertEOut, ConvertData and ConvertErr. Convert looks for the $CCF header and its
' opening brace, then walks the NET, POWER and GROUND blocks. Each "signal : ref(pin),ref(pin);"
' entry, including its continuation records, becomes one "signal ref pin" line per pin. Bad
' entries and names containing spaces go to the error stream, whose header is written only before
' the first error, and conversion then continues. PutDatas does the reverse, packing a pin list
' into one NET block with wrapped lines, and Sample returns help text describing the format.
Imports Common
Imports Common.UpgradeUtility

Public Class Cr3000
	Inherits _Format

	''' <summary>
	''' The main loop has no exit of its own. The outer loop stops silently when GetRecode leaves a
	''' nonzero status in i, while the same status inside a block is reported with a message box.
	''' </summary>
	Public Overrides Function Convert() As Boolean
		On Error GoTo ConvErr

		Dim i As Short
		Dim lin As String
		' stp is 0 when the next entry record must start with "signal :". It is 1 when the
		' previous record ended after a pin or a trailing comma, so the next record continues the
		' current signal's references.
		Dim stp As Short
		Dim namP As Short
		Dim used As String
		Dim fstp As String
		Dim cmt As Short
		Dim ref, pin, prn, outline As String
		Dim errorMessage As String
		Dim line As Integer

		line = 0
		used = ""
		' ConvertData counts pin lines written; ConvertErr counts error lines and gates the
		' one-time error header.
		ConvertData = 0
		ConvertErr = 0
		stp = 0
		cmt = 0

		'Struct Out
		outline = "CADNES,CCF netlist"
		ConvertOut.WriteLine(outline)

		' Records are skipped until one contains $CCF; line counts every record read so that error
		' messages can cite the source line.
		Do
			outline = Inputs.GetRecode(i)
			If i <> 0 Then
				MsgBox("Invalid CCF Format", MsgBoxStyle.OkOnly, "エラー")
				Exit Function
			End If
			line += 1
			If outline = "" Then Continue Do
			outline = NetDef.Tabsp(outline)
			namP = InStr(outline, "$CCF")
		Loop Until namP >= 1
		' Dropping the first four characters lets "$CCF{" be checked as the brace "{" without
		' reading another record.
		If (Len(outline) > 4) Then
			outline = Right(outline, Len(outline) - 4)
			GoTo CheckHead
		End If
ReadHead:
		Do
			outline = Inputs.GetRecode(i)
			If i <> 0 Then
				MsgBox(ResourcesGetString(2149), MsgBoxStyle.OkOnly, "エラー")
				Exit Function
			End If
			line += 1
		Loop While outline = ""
' The opening brace must stand alone on its record after Tabsp; any other record is skipped until
' one equals "{".
CheckHead:
		outline = NetDef.Tabsp(outline)
		If outline = "" Then GoTo ReadHead
		If outline <> "{" Then GoTo ReadHead

		While True
			outline = Inputs.GetRecode(i)
			If i <> 0 Then Exit Function
			line += 1
			If outline = "" Then Continue While
			lin = outline
			outline = NetDef.Tabsp(outline)
			If outline = "" Then Continue While
			If cmt Then
				namP = InStr(outline, "*/")
				If (namP > 0) Then
					cmt = 0
					Continue While
				Else
					Continue While
				End If
			End If
			namP = InStr(outline, "/*")
			If (namP = 1) Then
				namP = InStr(3, outline, "*/")
				If namP > 0 Then Continue While
				cmt = 1
				Continue While
			End If
			' Only NET, POWER and GROUND headers are parsed. Other sections such as DEFINITION
			' fall back here, and their records, which lack "{", are skipped one by one.
			namP = InStr(outline, "{")
			If namP <= 1 Then Continue While
			fstp = Trim(Left(outline, (namP - 1)))
			If Not (fstp = "NET") And Not (fstp = "POWER") And Not (fstp = "GROUND") Then
				Continue While
			End If
			While True
				outline = Inputs.GetRecode(i)
				If i <> 0 Then
					MsgBox(ResourcesGetString(2151), MsgBoxStyle.OkOnly, ResourcesGetString(1562))
					Exit Function
				End If
				line += 1
				If outline = "" Then Continue While
				lin = outline
				outline = NetDef.Tabsp(outline)
				If outline = "" Then Continue While
				' A lone ";" ends the current signal, so the next record must begin with a new
				' name.
				If outline = ";" Then
					stp = 0
					Continue While
				End If
				If cmt Then
					namP = InStr(outline, "*/")
					If (namP > 0) Then
						cmt = 0
						Continue While
					Else
						Continue While
					End If
				End If
				namP = InStr(outline, "/*")
				If (namP = 1) Then
					namP = InStr(3, outline, "*/")
					If namP > 0 Then Continue While
					cmt = 1
					Continue While
				End If
				If outline = "}" Then Exit While
				''ＳＩＧＮＡＭＥ処理
				If (stp = 0) Then
					''内部変数初期化
					used = ""
					ref = ""
					pin = ""
					''信号名取り出し
					namP = InStr(outline, ":")
					If namP < 1 Then GoTo BadFormat_CCF
					If namP <= 1 Then GoTo BadFormat_CCF
					''１．ファイル元信号名セット
					used = Trim(Left(outline, (namP - 1)))
					' An empty name, or a colon as the last character as in "VCC :", is reported
					' as a format error.
					If (used = "") Or (Len(outline) = namP) Then
						GoTo BadFormat_CCF
					End If
					' A name containing a space is logged but still converted with the space kept.
					If InStr(used, " ") > 0 Then
						errorMessage = ResourcesGetString(8474) & " " & Str(line) & _
						 "<-->" & lin
						If ConvertErr = 0 Then
							ConvertEOut.WriteLine(ResourcesGetString(1571) & INFNAME & _
								"]  " & NetDef.SetDate())
							ConvertEOut.WriteLine(ResourcesGetString(2395) & "CCF")
							ConvertEOut.WriteLine("")
						End If
						ConvertEOut.WriteLine(errorMessage)
						ConvertErr = ConvertErr + 1
					End If
					''２．先のコロンと以後取り除く
					outline = Right(outline, Len(outline) - namP)
					outline = Trim(outline)
				End If

				''参照名、端子名取り出し
				Do
					' Each pass consumes one ref(pin); a leading comma on a continuation record,
					' e.g. ", IC1(14), IC2(14);", is dropped first.
					If InStr(outline, ",") = 1 Then
						outline = Right(outline, Len(outline) - 1)
						outline = Trim(outline)
					End If
					namP = InStr(outline, "(")
					If namP < 1 Then GoTo RefError_CCF
					If namP <= 1 Then GoTo RefError_CCF
					ref = Trim(Left(outline, (namP - 1)))
					If Len(outline) = namP Then GoTo RefError_CCF

					''ＣＯＮＶＥＲＴ処理
					outline = Right(outline, Len(outline) - namP)
					namP = InStr(outline, ")")
					' With no ")" the Do is left and control falls into BadFormat_CCF, reporting
					' the record as a format error.
					If namP < 1 Then Exit Do
					' An empty or blank pin, as in "R1()" or "R1( )", is reported with the
					' reference name through outputError.
					If namP > 1 Then
						pin = Trim(Left(outline, (namP - 1)))
						If pin = "" Then
							outline = ResourcesGetString(5444) & " REF= " & ref & Chr(13) & Str(line)
							GoTo outputError
						End If
					Else
						outline = ResourcesGetString(5444) & " REF= " & ref & Chr(13) & Str(line)
						GoTo outputError
					End If
					' For "16OP : R2 ( 2 ),SW1(7) , IC10(10);" the passes write "16OP R2 2", "16OP
					' SW1 7" and "16OP IC10 10". Spaces around each name and pin are trimmed.
					prn = used & " " & ref & " " & pin
					ConvertOut.WriteLine(prn)
					ConvertData = ConvertData + 1
					'Struct Error
					If InStr(ref, " ") > 0 Then
						errorMessage = ResourcesGetString(8475) & " " & Str(line) & _
							"<-->" & lin & Chr(13) & " REF= " & ref
						If ConvertErr = 0 Then
							ConvertEOut.WriteLine(ResourcesGetString(1571) & INFNAME & _
								"]  " & NetDef.SetDate())
							ConvertEOut.WriteLine(ResourcesGetString(2395) & "CCF")
							ConvertEOut.WriteLine("")
						End If
						ConvertEOut.WriteLine(errorMessage)
						ConvertErr = ConvertErr + 1
					End If
					If InStr(pin, " ") > 0 Then
						errorMessage = ResourcesGetString(8476) & " " & Str(line) & _
							"<-->" & lin & Chr(13) & " REF = " & ref & " PIN = (" & pin & ")"
						If ConvertErr = 0 Then
							ConvertEOut.WriteLine(ResourcesGetString(1571) & INFNAME & _
								"]  " & NetDef.SetDate())
							ConvertEOut.WriteLine(ResourcesGetString(2395) & "CCF")
							ConvertEOut.WriteLine("")
						End If
						ConvertEOut.WriteLine(errorMessage)
						ConvertErr = ConvertErr + 1
					End If
					''ＳＫＩＰ
					If Len(outline) = namP Then
						stp = 1
						Continue While
					End If
					outline = Right(outline, Len(outline) - namP)
					outline = Trim(outline)
					If Left(outline, 1) = ";" Then
						stp = 0
						Continue While
					End If
					' Without a comma the remaining text is parsed again as the next ref(pin), so
					' "R1(1) R2(1)" also yields two pins.
					If Left(outline, 1) <> "," Then Continue Do
					' A comma left alone at the end means the references continue on the next
					' record.
					If Len(outline) < 2 Then
						stp = 1
						Continue While
					End If
					outline = Right(outline, Len(outline) - 1)
				Loop

' This is reached by GoTo for a bad name or colon, and by falling out of the Do when ")" is
' missing. The inner loop then resumes with stp unchanged.
BadFormat_CCF:
				outline = ResourcesGetString(11117) & " " & Str(line)
outputError:
				outline = outline & "<-->" & lin
				' The header with the input file name and date is written only while ConvertErr is
				' still 0, so it appears once before the first error.
				If ConvertErr = 0 Then
					ConvertEOut.WriteLine(ResourcesGetString(1571) & INFNAME & _
						"]  " & NetDef.SetDate())
					ConvertEOut.WriteLine(ResourcesGetString(2395) & "CCF")
					ConvertEOut.WriteLine("")
				End If
				ConvertEOut.WriteLine(outline)
				ConvertErr = ConvertErr + 1
				Continue While
RefError_CCF:
				outline = ResourcesGetString(11118) & " " & Str(line)
				GoTo outputError
			End While
		End While

		Exit Function

ConvErr:
		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
		outline = "Net input of CCF format: " & ErrorToString()
		MsgBox(outline, MsgBoxStyle.OkOnly, ResourcesGetString(1562))
		Exit Function
	End Function

	Public Overrides Sub Initialize()
		FormatName = "CR3000 (CCF)"
		FormatIndex = 19
	End Sub

	''' <summary>
	''' Records of one signal are expected to be adjacent. Each change of Sig closes the previous
	''' entry with ";", so a signal that reappears later gets a second entry.
	''' </summary>
	Public Overrides Function PutDatas(ByVal data As List(Of PINLIST)) As Boolean
		Dim preName As String = ""	'信号名前方参照用変数
		Dim ccflast As String = ""  'Ｃｃｆ処理用文字列参照変数

		On Error GoTo outErr		'命令解釈エラー時処理

		ConvertOut.WriteLine("$CCF")					'ＣＣＦヘッダ－出力
		ConvertOut.WriteLine("{")						'（同上）
		ConvertOut.WriteLine("   NET {")				'（同上）

		Dim s As String
		Dim r As String
		Dim sigName As String
		Dim temp As String
		Dim i As Integer
		For i = 0 To data.Count - 1
			sigName = Trim(data(i).Sig)
			r = Trim(data(i).Ref)
			s = Trim(data(i).Tan)
			'信号名が異なる場時新しく処理する
			If sigName <> preName Then
				preName = sigName
				'最初でない場合残っているＣＣＦ文字列の出力
				If ccflast <> "" Then ConvertOut.WriteLine(ccflast & ";")
				' Short names are padded so the colon lines up: "VCC" gives 7 spaces + "VCC" + 7
				' spaces + ": ", 19 characters, which matches the continuation indent below.
				If Len(sigName) < 10 Then
					ccflast = StrDup(7, " ") & sigName & _
							  StrDup(10 - Len(sigName), " ") & ": "
				Else
					ccflast = StrDup(7, " ") & sigName & " : "
				End If
			End If
			'参照部分出力
			temp = r & "(" & s & ")"
			' Lines wrap before passing 70 characters, but never before a line's first reference,
			' since the buffer then still ends in a space. The trailing comma is what Convert
			' reads as a continuation.
			If (Len(ccflast) + Len(temp)) > 70 AndAlso Right(ccflast, 1) <> " " Then
				ConvertOut.WriteLine(ccflast & ",")
				ccflast = StrDup(19, " ")
			End If
			''最初の参照を出力
			If Right(ccflast, 1) = " " Then
				ccflast = ccflast & temp
			Else
				ccflast = ccflast & "," & temp
			End If
		Next
		' This writes out the last entry; with an empty list the buffer is still empty, so only
		' ";" is written.
		ConvertOut.WriteLine(ccflast & ";")
		ConvertOut.WriteLine("   }")
		ConvertOut.WriteLine("}")

		Exit Function
outErr:
		MsgBox(ErrorToString(), MsgBoxStyle.OkOnly, "CR3000 エラ－")
	End Function

	''' <summary>
	''' Returns display lines: the title, then a full-width template with a note that spaces around
	''' delimiters are allowed, then an ASCII example whose DEFINITION section Convert skips.
	''' </summary>
	Public Overrides Function Sample() As List(Of String)
		Dim s As New List(Of String)
		s.Add(Me.Title())
		s.Add("")
		s.Add("")
		s.Add(Space(10) & "＄ＣＣＦ")
		s.Add(Space(10) & "｛")
		s.Add(Space(10) & "／＊  コメント ＊／")
		s.Add(Space(10) & "  ＮＥＴ｛")
		s.Add(Space(10) & "       信号名 ： 参照名（端子番号），参照名（端子番号）")
		s.Add(Space(10) & "               ，参照名（端子番号）")
		s.Add(Space(10) & "  ｝")
		s.Add(Space(10) & "  ＰＯＷＥＲ｛")
		s.Add(Space(10) & "       信号名 ： 参照名（端子番号），参照名（端子番号）")
		s.Add(Space(10) & "               ，参照名（端子番号）")
		s.Add(Space(10) & "  ｝")
		s.Add(Space(10) & "  ＧＲＯＵＮＤ｛")
		s.Add(Space(10) & "       信号名 ： 参照名（端子番号），参照名（端子番号），")
		s.Add(Space(10) & "               参照名（端子番号）")
		s.Add(Space(10) & "  ｝")
		s.Add(Space(10) & " ｝")
		s.Add(" ")
		s.Add(Space(10) & _
			  "各区切り記号の前後に空白が有ってもかまいません。")
		s.Add(" ")
		s.Add(Space(10) & "$CCF")
		s.Add(Space(10) & "{")
		s.Add(Space(10) & "  /*")
		s.Add(Space(10) & "      CR3000 netlist")
		s.Add(Space(10) & "  */")
		s.Add(Space(10) & " DEFINITION {")
		s.Add(Space(10) & "  DI14 : IC1,IC2,IC3,IC4,IC5")
		s.Add(Space(10) & "  QFP64 : U1,U2")
		s.Add(Space(10) & " }")
		s.Add(Space(10) & " NET{")
		s.Add(Space(10) & "  /*  Making by Cadnes */")
		s.Add(Space(10) & _
			  "    16OP : R2 ( 2 ),SW1(7) , IC10(10);")
		s.Add(Space(10) & _
			  "    5_~7 : SW1(8),R1(2),IC10(9) ;")
		s.Add(Space(10) & _
			  "    ~MWTC : CN1_B(14),IC12(1),IC20(1),IC11(12),IC25(38),C12(9)")
		s.Add(Space(10) & "           ,CN1_B(7),IC6(3) ;")
		s.Add(Space(10) & _
			  "    ~PREN : CN1_B(8),IC6(11),IC13(11),IC13(4),IC14(5) ;")
		s.Add(Space(10) & _
			  "    ~PROTECT : IC2(6),IC25(50) ;")
		s.Add(Space(10) & _
			  "    ~RAMINH : IC6(6),R3(2),IC25(29) ;")
		s.Add(Space(10) & " }")
		s.Add(Space(10) & " POWER    {")
		s.Add(Space(10) & "    VCC : R1(1) , R2(1)")
		s.Add(Space(10) & "        , IC1(14), IC2(14);")
		s.Add(Space(10) & "    +5V : U1(1), U2(1) ;  /* Comment */")
		s.Add(Space(10) & " }")
		s.Add(Space(10) & " GROUND{")
		s.Add(Space(10) & "    GND:R1(2), R2(2),")
		s.Add(Space(10) & _
			  "          IC1(7) ,IC2(7);")
		s.Add(Space(10) & " }")
		s.Add(Space(10) & "}")
		Return s
	End Function
End Class
