' Two netlist format handlers that share the `_Format` base, one for a bar-separated layout and
' one for a colon-and-parenthesis layout. `Initialize` sets each format's name and index, and
' `Sample` builds preview text. `Convert` reads records through `Inputs.GetRecode`, writes one
' "signal ref pin" line per connection to `ConvertOut`, and logs problems to `ConvertEOut`,
' counting them in `ConvertData` and `ConvertErr`. `PutDatas` does the reverse, grouping
' consecutive `PINLIST` entries by signal into the format's own text layout.
Imports Microsoft.VisualBasic.Compatibility
Imports Common

Public Class Unnon6
	Inherits _Format

	'--------------------------
	' 初期化
	'--------------------------
	Public Overrides Sub Initialize()
		' The display name is a resource string with the format number appended.
		FormatName = UpgradeUtility.ResourcesGetString(2870) + "6"
		FormatIndex = 49
	End Sub

	'--------------------------
	' サンプル表示
	'--------------------------
	Public Overrides Function Sample() As List(Of String)
		' The list starts with `Title`, then a template with placeholder names, then a concrete
		' example, each indented ten spaces.
		Dim sp As New List(Of String)

		sp.Add(Title)

		sp.Add("")
		sp.Add("")
		sp.Add(Space(10) + "ネットリスト------- 作成日付:2013-08-25 09:00:00")
		sp.Add(Space(10) + "信号名                  | 参照名.ピン番号 , 参照名.ピン番号 , 参照名.ピン番号")
		sp.Add(Space(10) + "                        | 参照名.ピン番号 , 参照名.ピン番号")
		sp.Add(Space(10) + "信号名                  | 参照名.ピン番号 , 参照名.ピン番号 , 参照名.ピン番号")
		sp.Add(Space(10) + "信号名                  | 参照名.ピン番号 , 参照名.ピン番号 , 参照名.ピン番号")

		sp.Add("")
		sp.Add("")
		sp.Add(Space(10) + "ネットリスト------- 作成日付:2013-08-25 09:00:00")
		sp.Add(Space(10) + "S0001                   | U1.5 , R203.1 , C7.2 , CN1.2")
		sp.Add(Space(10) + "                        | U2.6")
		sp.Add(Space(10) + "S0002                   | U3.11 , R24.1 , C9.2 , CN1.3")
		sp.Add(Space(10) + "S0003                   | U3.9 , R100.1 , C36.2 , CN1.4")

		Return (sp)
	End Function

	'--------------------------
	' ネットリスト変換処理
	'--------------------------
	Public Overrides Function Convert() As Boolean
		' Converts the bar layout with a GoTo state machine: L500 finds the first data line, L502
		' reads later lines, L505 splits off the signal, and L600 loops over "ref.pin" items. All
		' exits return False, including Exit Function at end of input.
		Dim ReadRet As Short
		Dim x2 As Short
		Dim x4 As String
		Dim Cl As Integer

		Dim ypoint As String
		Dim rsigni As String
		Dim rparts As String
		Dim xstring As String
		Dim ostring As String

		On Error GoTo err_Renamed

		ReadRet = 0
		x2 = 0
		Cl = 0
		rsigni = ""
		rparts = ""
		ypoint = ""

		' This format writes the error-log header before parsing, even if no error occurs.
		ConvertData = 0
		ConvertErr = 0
		ConvertEOut.WriteLine(UpgradeUtility.ResourcesGetString(1571) + INFNAME + "]  " + SetDate)
		ConvertEOut.WriteLine(UpgradeUtility.ResourcesGetString(2395) + "UNKNOW 6")
		ConvertEOut.WriteLine(" ")

		Dim OutStr As String

		OutStr = "CADNES,UNKNOW 6 netlist"
		ConvertOut.WriteLine(OutStr)
L500:
		' Header scan: blank lines are skipped, and end of input here means no data line was
		' found, so a message is shown.
		OutStr = Inputs.GetRecode(ReadRet)
		If ReadRet <> 0 Then
			MsgBox(UpgradeUtility.ResourcesGetString(2336), MsgBoxStyle.OkOnly, UpgradeUtility.ResourcesGetString(1562))
			Return (False)
		End If

		x4 = OutStr
		OutStr = Tabsp(OutStr)
		If OutStr = "" Then
			GoTo L500
		End If

		Cl = Cl + 1

		' The first line holding "|" that does not start with the template heading "信号名" starts
		' the data; lines before it are ignored.
		If InStr(OutStr, "|") >= 1 Then
			If Left(OutStr, 3) <> "信号名" Then
				GoTo L505
			End If
		End If
		GoTo L500

L502:
		OutStr = Inputs.GetRecode(ReadRet)
		If ReadRet <> 0 Then
			Exit Function
		End If
		' `x4` keeps the raw record so error messages can quote it. A raw blank line is skipped
		' before `Cl` is counted, so `Cl` counts only non-blank lines.
		x4 = OutStr
		If OutStr = "" Then
			GoTo L502
		End If
		Cl = Cl + 1
		OutStr = Tabsp(OutStr)
		If OutStr = "" Then
			GoTo L502
		End If
L505:
		' Lines starting with "*", and a lone "|", are skipped.
		If Left(OutStr, 1) = "*" Then
			GoTo L502
		End If
		If OutStr = "|" Then
			GoTo L502
		End If

		' A line starting with "|" continues the previous net and keeps the old `ypoint`.
		If Left(OutStr, 1) = "|" Then
			OutStr = Microsoft.VisualBasic.Right(OutStr, Len(OutStr) - 1)
		Else
			x2 = InStr(OutStr, "|")
			If x2 < 1 Then
				GoTo L520
			ElseIf x2 <= 1 Then
				GoTo L520
			End If
			' The signal is everything before the first "|". A signal containing a space is
			' logged, but conversion still goes on with it.
			ypoint = Trim(Microsoft.VisualBasic.Left(OutStr, x2 - 1))
			If InStr(ypoint, " ") Then
				xstring = UpgradeUtility.ResourcesGetString(8474) + " " + Str(Cl)
				xstring = xstring + "<-->" + x4
				ConvertEOut.WriteLine(xstring)
				ConvertErr = ConvertErr + 1
			End If
			' A line ending right at the "|" has no connections and goes to the L530 error.
			If Len(OutStr) = x2 Then
				GoTo L530
			End If
			OutStr = Microsoft.VisualBasic.Right(OutStr, Len(OutStr) - x2)
			OutStr = Trim(OutStr)
		End If

L600:
		' Example: "U1.5 , R203.1" splits at the first dot, giving ref "U1". The rest, "5 ,
		' R203.1", splits at the comma into pin "5" and remainder "R203.1", and the next pass
		' yields R203 pin 1.
		x2 = InStr(OutStr, ".")

		If x2 < 1 Then
			OutStr = UpgradeUtility.ResourcesGetString(5444) + " REF= " + OutStr + Chr(13) + Str(Cl)
			GoTo L590
		ElseIf x2 <= 1 Then
			OutStr = UpgradeUtility.ResourcesGetString(5444) + " REF= " + OutStr + Chr(13) + Str(Cl)
			GoTo L590
		End If

		rparts = Trim(Microsoft.VisualBasic.Left(OutStr, x2 - 1))

		If Len(OutStr) = x2 Then
			OutStr = UpgradeUtility.ResourcesGetString(5444) + " REF= " + OutStr + Chr(13) + Str(Cl)
			GoTo L590
		End If

		OutStr = Microsoft.VisualBasic.Right(OutStr, Len(OutStr) - x2)
		OutStr = Trim(OutStr)
		' Without a comma the whole remainder is the pin and the line is used up. An empty pin
		' goes to the L530 error.
		x2 = InStr(OutStr, ",")

		If x2 < 1 Then
			rsigni = Trim(OutStr)
			If rsigni = "" Then
				GoTo L530
			End If

			OutStr = ""
		Else
			rsigni = Trim(Microsoft.VisualBasic.Left(OutStr, x2 - 1))
			If rsigni = "" Then
				GoTo L530
			End If
			OutStr = Microsoft.VisualBasic.Right(OutStr, Len(OutStr) - x2)
			OutStr = Trim(OutStr)
		End If

		' A continuation line with no signal seen before it is an error.
		If ypoint = "" Then
			GoTo L520
		End If

		If InStr(rparts, " ") Then
			xstring = UpgradeUtility.ResourcesGetString(8475) + " " + Str(Cl)
			xstring = xstring + "<-->" + x4
			xstring = xstring + Chr(13) + " REF= " + rparts
			ConvertEOut.WriteLine(xstring)
			ConvertErr = ConvertErr + 1
		End If

		If InStr(rsigni, " ") Then
			xstring = UpgradeUtility.ResourcesGetString(8476) + " " + Str(Cl)
			xstring = xstring + "<-->" + x4
			xstring = xstring + Chr(13) + " REF = " + rparts
			xstring = xstring + " PIN = (" + rsigni + ")"
			ConvertEOut.WriteLine(xstring)
			ConvertErr = ConvertErr + 1
		End If

		' Spaces in the ref or pin are logged, but the connection is still written.
		ostring = ypoint + " " + rparts + " " + rsigni
		ConvertOut.WriteLine(ostring)
		ConvertData = ConvertData + 1

		' An empty remainder means the line is finished; otherwise the next item is parsed.
		If OutStr = "" Then
			GoTo L502
		Else
			GoTo L600
		End If
L520:
		' L520 and L530 choose a message with the line number. L590 appends the raw record, logs
		' it, and moves on to the next line, so one bad item drops the rest of its line.
		OutStr = UpgradeUtility.ResourcesGetString(11117) + " " + Str(Cl)
L590:
		OutStr = OutStr + "<-->" + x4
		ConvertEOut.WriteLine(OutStr)
		ConvertErr = ConvertErr + 1
		GoTo L502
L530:
		OutStr = UpgradeUtility.ResourcesGetString(11118) + " " + Str(Cl)
		GoTo L590
err_Renamed:
		' Any runtime error ends conversion with a message box and False.
		OutStr = "Net input of UNKNOW 6 Format " + ErrorToString()
		MsgBox(OutStr, MsgBoxStyle.OkOnly, UpgradeUtility.ResourcesGetString(1562))
		Return (False)
	End Function

	'--------------------------
	' PIN出力
	'--------------------------
	Public Overrides Function PutDatas(ByVal data As List(Of PINLIST)) As Boolean
		' Writes the bar layout. Entries must be ordered by signal, because only changes from the
		' previous entry start a new net line.
		Dim ypoint As String
		Dim rsigni As String
		Dim rparts As String
		Dim rtan As String
		Dim ppin As String
		Dim rpin As String
		Dim i As Integer

		On Error GoTo err_Renamed

		'-------------    初期値をセットする　    ----------------
		ppin = ""
		rpin = ""

		ConvertOut.WriteLine("ネットリスト------- " + "作成日付:" + SetDate)

		For i = 0 To data.Count - 1
			rsigni = Trim(pin(i).Sig)
			rparts = Trim(pin(i).Ref)
			rtan = Trim(pin(i).Tan)
			' A new signal flushes the line built so far, so nets that are not adjacent appear as
			' repeated signal lines.
			If (rsigni <> ppin) Then
				ppin = rsigni
				If (rpin <> "") Then
					ConvertOut.WriteLine(rpin)
				End If
				' The signal is padded to 21 columns, so "S0001" gets 16 spaces and then "| ".
				' Names of 21 or more characters get one space instead.
				If (Len(rsigni) < 21) Then
					rpin = rsigni + Space(21 - Len(rsigni))
				Else
					rpin = rsigni + " "
				End If
				rpin = rpin + "| "
			End If
			ypoint = rparts + "." + rtan
			' A line wraps past 70 characters, but only once it already holds an item, since a
			' line that ends with "| " ends in a space. Continuation lines indent 21 spaces before
			' "| ".
			If ((Len(rpin) + Len(ypoint)) > 70) And Right(rpin, 1) <> " " Then
				ConvertOut.WriteLine(rpin)
				rpin = Space(21) + "| "
			End If
			' Items after the first on a line are joined with " , ".
			If Right(rpin, 2) <> "| " Then
				rpin = rpin + " , " + ypoint
			Else
				rpin = rpin + ypoint
			End If
		Next i

		If (rpin <> "") Then
			ConvertOut.WriteLine(rpin)
		End If

		' Success also returns False, the same as the error path.
		Return (False)
err_Renamed:
		MsgBox(ErrorToString, MsgBoxStyle.OkOnly + MsgBoxStyle.DefaultButton1, "エラ－")
		Return (False)
	End Function

End Class

Public Class Unnon7
	Inherits _Format

	'--------------------------
	' 初期化
	'--------------------------
	Public Overrides Sub Initialize()
		' Same naming scheme as format 6, with its own index.
		FormatName = UpgradeUtility.ResourcesGetString(2870) + "7"
		FormatIndex = 52
	End Sub

	'--------------------------
	' サンプル表示
	'--------------------------
	Public Overrides Function Sample() As List(Of String)
		' Lines starting with ";" in the sample are the header lines that `Convert` skips and
		' `PutDatas` writes.
		Dim sp As New List(Of String)

		sp.Add(Title)

		sp.Add("")
		sp.Add("")
		sp.Add(Space(10) + ";Design:        XXXXXXXXX")
		sp.Add(Space(10) + ";Revision:      A")
		sp.Add(Space(10) + ";Modified:      年月日")
		sp.Add(Space(10) + ";Net Generated: 年月日")

		sp.Add(Space(10) + "信号名 ： 参照名（端子番号），参照名（端子番号）;")
		sp.Add(Space(10) + "信号名 ： 参照名（端子番号），参照名（端子番号）,")
		sp.Add(Space(10) + "          参照名（端子番号）;")
		sp.Add(Space(10) + "信号名 ： 参照名（端子番号），参照名（端子番号）")
		sp.Add(Space(10) + "        ，参照名（端子番号）;")

		sp.Add(" ")
		sp.Add(Space(10) + "各区切り記号の前後に空白が有ってもかまいません。")
		sp.Add(" ")

		sp.Add(Space(10) + ";Design:        XXXXXXXXX")
		sp.Add(Space(10) + ";Revision:      A")
		sp.Add(Space(10) + ";Modified:      2015/03/25")
		sp.Add(Space(10) + ";Net Generated: 2015/03/25")
		sp.Add(Space(10) + "S001 : R2 (2),SW1(7) , IC10(10);")
		sp.Add(Space(10) + "S002 : SW1(8),R1(2),IC10(9) ;")
		sp.Add(Space(10) + "GND : CN1_B(14),IC12(1),IC20(1),IC11(12),IC25(38),C12(9),")
		sp.Add(Space(10) + "       CN1_B(7),IC6(3) ;")
		sp.Add(Space(10) + "S003 : CN1_B(8),IC6(11),IC13(11),IC13(4),IC14(5) ;")
		Return (sp)
	End Function

	'--------------------------
	' ネットリスト変換処理
	'--------------------------
	Public Overrides Function Convert() As Boolean
		' Converts "signal : ref(pin),ref(pin);" nets. `STflag` = 1 means the current net
		' continues onto the next line, so `ppin` is kept and the signal parse is skipped.
		Dim ReadRet As Short
		Dim x2 As Short
		Dim Cl As Integer

		Dim STflag As Short
		Dim XXX As String

		Dim ppin As String
		Dim rsigni As String
		Dim rparts As String
		Dim xstring As String

		On Error GoTo err_Renamed
		' `Cl` starts at 1, so it still equals 1 at end of input only if no non-blank line was
		' read; only then is the no-data message shown.
		Cl = 1
		ppin = ""

		ConvertData = 0
		ConvertErr = 0
		STflag = 0

		Dim out As String

		out = "CADNES,UNKNOW 7 netlist"
		ConvertOut.WriteLine(out)
L500:
		out = Inputs.GetRecode(ReadRet)           'ファイルから読み込む
		If ReadRet <> 0 Then
			If Cl = 1 Then
				MsgBox(UpgradeUtility.ResourcesGetString(2336), MsgBoxStyle.OkOnly, UpgradeUtility.ResourcesGetString(1562))
			End If
			Exit Function
		End If
		'------------------------------空行か？
		out = Tabsp(out)
		If out = "" Then
			GoTo L500
		End If
		Cl = Cl + 1

		' Lines starting with ";" are comments, such as the ";Design:" header. A lone ";" instead
		' ends the current net and clears its state.
		If Left(out, 1) = ";" And out <> ";" Then
			GoTo L500
		End If
		XXX = out

		If out = ";" Then
			STflag = 0
			ppin = ""
			rparts = ""
			rsigni = ""
			GoTo L500
		End If
		If STflag <> 0 Then
			GoTo L583
		End If

		ppin = ""
		rparts = ""
		rsigni = ""

		' Example: "S001 : R2 (2),SW1(7) , IC10(10);" finds ":" at 6, giving `ppin` "S001". The
		' first item "R2 (2)" gives ref "R2" and pin "2".
		x2 = InStr(out, ":")   '信号名の後の:を捜す
		If x2 < 1 Then
			GoTo L575
		ElseIf x2 <= 1 Then
			GoTo L575
		End If
		ppin = Trim(Left(out, x2 - 1))
		If ppin = "" Or Len(out) = x2 Then
			GoTo L575
		End If
		If InStr(ppin, " ") > 0 Then
			xstring = UpgradeUtility.ResourcesGetString(8474) + " " + Str(Cl)
			xstring = xstring + "<-->" + XXX
			' The error-log header is written only before the first error, so a clean conversion
			' leaves the log empty.
			If ConvertErr = 0 Then
				ConvertEOut.WriteLine(UpgradeUtility.ResourcesGetString(1571) + INFNAME + "]  " + SetDate)
				ConvertEOut.WriteLine(UpgradeUtility.ResourcesGetString(2395) + "UNKNOW 7")
				ConvertEOut.WriteLine(" ")
			End If

			ConvertEOut.WriteLine(xstring)
			ConvertErr = ConvertErr + 1
		End If

		out = Microsoft.VisualBasic.Right(out, Len(out) - x2)
		out = Trim(out)
L583:
		' A leading comma, as on continuation lines, is dropped.
		If InStr(out, ",") = 1 Then
			out = Microsoft.VisualBasic.Right(out, Len(out) - 1)
			out = Trim(out)
		End If

		' No "(" means a malformed item. A "(" in first position means an empty ref.
		x2 = InStr(out, "(")
		If x2 < 1 Then
			GoTo L512
		ElseIf x2 > 1 Then
			rparts = Trim(Microsoft.VisualBasic.Left(out, x2 - 1))
		Else
			out = UpgradeUtility.ResourcesGetString(5444) + " REF= " + out + Chr(13) + Str(Cl)
			GoTo L574
		End If

		If Len(out) = x2 Then
			out = UpgradeUtility.ResourcesGetString(5444) + " REF= " + rparts + Chr(13) + Str(Cl)
			GoTo L574
		End If
		' A ")" inside the ref, or a "(" inside the pin, means items ran together, and this is
		' logged via L512.
		If InStr(rparts, ")") > 0 Then
			GoTo L512
		End If

		out = Microsoft.VisualBasic.Right(out, Len(out) - x2)

		x2 = InStr(out, ")")
		If x2 < 1 Then
			out = UpgradeUtility.ResourcesGetString(5444) + " REF= " + rparts + Chr(13) + Str(Cl)
			GoTo L574
		End If
		' An empty "()" pin is reported with the generic L575 message.
		If x2 <= 1 Then
			GoTo L575
		End If
		rsigni = Trim(Microsoft.VisualBasic.Left(out, x2 - 1))
		If InStr(rsigni, "(") > 0 Then
			GoTo L512
		End If

		' The connection is written before the space checks, so the warnings below do not suppress
		' it.
		xstring = ppin + " " + rparts + " " + rsigni
		ConvertOut.WriteLine(xstring)
		ConvertData = ConvertData + 1

		If InStr(rparts, " ") > 0 Then
			xstring = UpgradeUtility.ResourcesGetString(8475) + " " + Str(Cl)
			xstring = xstring + "<-->" + XXX
			xstring = xstring + Chr(13) + " REF= " + rparts
			If ConvertErr = 0 Then
				ConvertEOut.WriteLine(UpgradeUtility.ResourcesGetString(1571) + INFNAME + "]  " + SetDate)
				ConvertEOut.WriteLine(UpgradeUtility.ResourcesGetString(2395) + "UNKNOW 7")
				ConvertEOut.WriteLine(" ")
			End If

			ConvertEOut.WriteLine(xstring)
			ConvertErr = ConvertErr + 1
		End If

		If InStr(rsigni, " ") > 0 Then
			xstring = UpgradeUtility.ResourcesGetString(8476) + " " + Str(Cl)
			xstring = xstring + "<-->" + XXX
			xstring = xstring + Chr(13) + " REF = " + rparts
			xstring = xstring + " PIN = (" + rsigni + ")"
			If ConvertErr = 0 Then
				ConvertEOut.WriteLine(UpgradeUtility.ResourcesGetString(1571) + INFNAME + "]  " + SetDate)
				ConvertEOut.WriteLine(UpgradeUtility.ResourcesGetString(2395) + "UNKNOW 7")
				ConvertEOut.WriteLine(" ")
			End If

			ConvertEOut.WriteLine(xstring)
			ConvertErr = ConvertErr + 1
		End If

		' A ")" at the very end of the line leaves the net open for the next line.
		If Len(out) = x2 Then
			STflag = 1
			GoTo L500
		End If
		out = Microsoft.VisualBasic.Right(out, Len(out) - x2)
		out = Trim(out)
		' ";" closes the net, and any text after it on the line is ignored.
		If Left(out, 1) = ";" Then
			STflag = 0
			GoTo L500
		End If
		' Items may follow without a comma; parsing resumes directly at L583.
		If Left(out, 1) <> "," Then
			GoTo L583
		End If
		' A trailing lone comma means the net continues on the next line.
		If Len(out) < 2 Then
			STflag = 1
			GoTo L500
		End If
		out = Microsoft.VisualBasic.Right(out, Len(out) - 1)
		GoTo L583
L575:
		out = UpgradeUtility.ResourcesGetString(11117) + " " + Str(Cl)
L574:
		out = out + "<-->" + XXX
		' Error paths keep `STflag`, so after an error inside an open net the next line is still
		' read as a continuation.
		If ConvertErr = 0 Then
			ConvertEOut.WriteLine(UpgradeUtility.ResourcesGetString(1571) + INFNAME + "]  " + SetDate)
			ConvertEOut.WriteLine(UpgradeUtility.ResourcesGetString(2395) + "UNKNOW 7")
			ConvertEOut.WriteLine(" ")
		End If

		ConvertEOut.WriteLine(out)
		ConvertErr = ConvertErr + 1
		GoTo L500
L512:
		out = UpgradeUtility.ResourcesGetString(11118) + " " + Str(Cl)
		GoTo L574
err_Renamed:
		' The cursor is reset before the message box on a runtime error.
		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
		out = "Net input of UNKNOW 7 format " + ErrorToString()
		MsgBox(out, MsgBoxStyle.OkOnly, UpgradeUtility.ResourcesGetString(1562))
		Return (False)
	End Function

	'--------------------------
	' PIN出力
	'--------------------------
	Public Overrides Function PutDatas(ByVal data As List(Of PINLIST)) As Boolean
		Dim ypoint As String
		Dim rsigni As String
		Dim rparts As String
		Dim rtan As String
		Dim ppin As String
		Dim rpin As String
		Dim i As Integer

		On Error GoTo err_Renamed

		'-------------    初期値をセットする　    ----------------
		ppin = ""
		rpin = ""

		' Header lines start with ";" so that this format's own `Convert` skips them.
		ConvertOut.WriteLine(";Design:        XXXXXXXXX")
		ConvertOut.WriteLine(";Revision:      A")
		ConvertOut.WriteLine(";Modified:      " & DateTime.Today)
		ConvertOut.WriteLine(";Net Generated: " & DateTime.Today)

		For i = 0 To data.Count - 1
			rsigni = Trim(data(i).Sig)
			rparts = Trim(data(i).Ref)
			rtan = Trim(data(i).Tan)
			If (rsigni <> ppin) Then
				ppin = rsigni
				If (rpin <> "") Then
					ConvertOut.WriteLine(rpin + ";")
				End If
				' The signal is indented 7 and padded to 10 before ": ", so "S001" gives a
				' 19-character prefix. This matches the 19-space continuation indent.
				If (Len(rsigni) < 10) Then
					rpin = New String(" "c, 7) & rsigni & New String(" "c, 10 - Len(rsigni)) + ": "
				Else
					rpin = New String(" "c, 7) & rsigni & " : "
				End If
			End If
			ypoint = rparts + "(" + rtan + ")"
			' Wrapping happens only after at least one item is on the line. The wrapped line ends
			' with "," so `Convert` treats the next line as a continuation.
			If ((Len(rpin) + Len(ypoint)) > 70) And Right(rpin, 1) <> " " Then
				ConvertOut.WriteLine(rpin + ",")
				rpin = New String(" "c, 19)
			End If
			' A prefix ending in a space takes the first item without a comma; later items are
			' joined by ",".
			If Right(rpin, 1) = " " Then
				rpin = rpin + ypoint
			Else
				rpin = rpin + "," + ypoint
			End If
		Next i

		' The last net is always closed with ";", so empty data yields a lone ";" after the
		' header.
		ConvertOut.WriteLine(rpin + ";")

		Return (False)
err_Renamed:
		MsgBox(ErrorToString, MsgBoxStyle.OkOnly + MsgBoxStyle.DefaultButton1, "UNNON 7 ERROR")
		Return (False)
	End Function

End Class
