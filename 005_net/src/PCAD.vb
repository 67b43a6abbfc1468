' Reads a P-CAD ACCEL ASCII netlist into the CADNES intermediate form, writes such a netlist back
' out from a pin list, and supplies help text for the format. Convert pulls records through
' Inputs.GetRecode and skips everything until a line beginning "(net ". It takes the quoted net
' name from that line, then turns each following (node "ref" "pin") line into one "net ref pin"
' line on ConvertOut until a non-node line ends the net. Problems go to ConvertEOut, which gets a
' three-line heading only before the first counted error. PutDatas goes the other way, opening a
' new net block each time the trimmed signal changes, so it expects pins already grouped by
' signal.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Public Class PCAD
	Inherits _Format

	Public Overrides Sub Initialize() '初期化
		FormatName = "P-CAD" '変換出力時に表示される
		FormatIndex = 40
	End Sub


	''' <summary>
	''' Parsing runs on GoTo labels: L1000 finds the first net, L1200 and L2000 look for later nets,
	''' L2100 and L2200 take the net name, L3000 and L4000 read node lines, and L11000 and L40000
	''' log a missing pin. Each exit leaves the result False, whether input runs out or MyErr traps
	''' an error; ConvertData and ConvertErr carry the counts out.
	''' </summary>
	Public Overrides Function Convert() As Boolean

		Dim c As Short
		Dim reccount As Integer
		Dim recerr As String
		Dim recode, reccoder, refn, refname, pinno As String
		On Error GoTo MyErr
		Dim lpos As Short
		Dim ern As Short

		' ConvertData and ConvertErr are not declared in this method, so they keep values from an
		' earlier run unless cleared here.
		reccount = 0 '読み込みレコード番号クリア
		ConvertData = 0 '変換データ数クリア
		ConvertErr = 0 'エラー数クリア

		' lpos stays 0 until the first non-empty record is read; it decides whether a failed read
		' shows a message box.
		lpos = 0 '開始位置クリア
		refname = "" '参照名
		pinno = "" 'PIN名
		refn = ""

		'------- 標準出力等----------
		recode = "CADNES,P-CAD netlist"
		ConvertOut.WriteLine(recode)
		'----------------------------
		'**** ヘッダーを探す ***
L1000:

		recode = Inputs.GetRecode(ern)

		' A nonzero ern means GetRecode gave no record; a message box appears only if lpos is
		' still 0, meaning no non-empty record was seen.
		If (ern <> 0) Then
			If (lpos = 0) Then
				MsgBox(Common.UpgradeUtility.ResourcesGetString(2336), MsgBoxStyle.OkOnly, Common.UpgradeUtility.ResourcesGetString(1562))
			End If
			Convert = False
			Exit Function
		End If

		recerr = recode 'エラーに取っておく

		If (recode = "") Then
			GoTo L1000
		End If

		lpos = 1
		' reccount advances only in this search loop, so it counts the non-empty records read up
		' to the first net line, and later error lines print that number.
		reccount = reccount + 1 '読み込みレコード番号セット


		recode = NetDef.Tabsp(recode) 'tabをscaceに

		' This first search trims the line, like the later reads at L1200 and L3000.
		If (VB.Left(recode, 5) <> "(net ") Then
			GoTo L1000
		End If
		GoTo L2100

L1100:

L1200:

		recode = Inputs.GetRecode(ern)
		' Once the first net has been found, a failed read returns False without a message.
		If (ern <> 0) Then
			Convert = False
			Exit Function
		End If

		recerr = recode 'エラーに取っておく

		' Trim lets an indented "  (net " line match the five-character test.
		recode = Trim(recode)
		If (recode = "") Then
			GoTo L1200
		End If
L2000:

		If (VB.Left(recode, 5) <> "(net ") Then
			GoTo L1200
		End If

L2100:

		' The name must follow an opening quote; with no quote, or a quote as the last character,
		' the line is dropped and the search goes on.
		c = InStr(1, recode, Chr(34))
		If (c < 1 Or c = Len(recode)) Then
			GoTo L1200
		End If

		' Keeps only the text after the opening quote; for (net "SD0" this leaves SD0".
		recode = VB.Right(recode, Len(recode) - c)

		' A quote right after the opening one means an empty net name; it is logged, and parsing
		' carries on with refname set to "".
		If (VB.Left(recode, 1) = Chr(34)) Then
			' The file heading goes to ConvertEOut only while ConvertErr is still 0, so it appears
			' once, ahead of the first error line.
			If (ConvertErr = 0) Then
				ConvertEOut.WriteLine(Common.UpgradeUtility.ResourcesGetString(1571) & INFNAME & "]  " & NetDef.SetDate)
				ConvertEOut.WriteLine(Common.UpgradeUtility.ResourcesGetString(2395) & "P-CAD")
				ConvertEOut.WriteLine(" ")
			End If

			ConvertEOut.WriteLine(Common.UpgradeUtility.ResourcesGetString(3099) & " " & VB.Str(reccount) & "<-->" & recerr)
			ConvertErr = ConvertErr + 1 'エラーカウントを増やす
		End If

L2200:

		' The closing quote ends the name: SD0" gives c = 4 and refname SD0. With no closing quote
		' the net line is dropped.
		c = InStr(1, recode, Chr(34))
		If (c < 1) Then
			GoTo L1200
		End If

		refname = Trim(VB.Left(recode, c - 1))

		' A net name with a space is reported, yet it is still used for the nodes that follow,
		' because control falls through to L3000.
		If (InStr(refname, " ") > 0) Then

			recode = Common.UpgradeUtility.ResourcesGetString(8474) & " " & VB.Str(reccount)
			recode = recode & "<-->" & recerr
			If (ConvertErr = 0) Then
				ConvertEOut.WriteLine(Common.UpgradeUtility.ResourcesGetString(1571) & INFNAME & "]  " & NetDef.SetDate)
				ConvertEOut.WriteLine(Common.UpgradeUtility.ResourcesGetString(2395) & "P-CAD")
				ConvertEOut.WriteLine(" ")
			End If
			ConvertEOut.WriteLine(recode)
			ConvertErr = ConvertErr + 1 'エラーカウントを増やす
		End If

L3000:

		recode = Inputs.GetRecode(ern)
		If (ern <> 0) Then
			Convert = False
			Exit Function
		End If

L3100:
		recerr = recode 'エラーに取っておく
		recode = Trim(recode)
		If (recode = "") Then
			GoTo L3000
		End If


L4000:

		' Any line that is not a node, such as the "  )" closing a net, leaves the node loop;
		' L2000 then tests that same line as the start of the next net before more input is read.
		If (VB.Left(recode, 6) <> "(node ") Then
			GoTo L2000
		End If
		' Cleared for every node line so the previous node's values cannot carry over.
		refn = ""
		pinno = ""

L4200:
		c = InStr(recode, Chr(34))
		If (c < 1 Or c = Len(recode)) Then
			GoTo L3000
		End If
		' Steps past the quote that opens the reference; for (node "IC7" "18") this leaves IC7"
		' "18").
		recode = Trim(VB.Right(recode, Len(recode) - c))

L4300:

		c = InStr(1, recode, Chr(34))
		' c < 2 rejects an empty reference (a quote right away) as well as a missing closing
		' quote; such nodes are skipped without a report.
		If (c < 2) Then
			GoTo L3000
		End If

		refn = Trim(VB.Left(recode, c - 1))
		' With the example, refn is IC7 and the rest trims to "18").
		recode = Trim(VB.Right(recode, Len(recode) - c))

		c = InStr(recode, Chr(34))
		' The pin field must also open with a quote that is not the last character; after it, 18")
		' remains.
		If (c < 1 Or c = Len(recode)) Then
			GoTo L3000
		End If
		recode = VB.Right(recode, Len(recode) - c)
		recode = Trim(recode)
		If (recode = "") Then
			GoTo L3000
		End If

L44000_1:                                                                      '両側に""が来ているケース

		c = InStr(1, recode, Chr(34))
		' A pin needs a closing quote after at least one character: 18") gives c = 3 and pinno 18;
		' anything else goes to the missing-pin report at L11000.
		If (c < 2) Then
			GoTo L11000
		Else
			pinno = Trim(VB.Left(recode, c - 1))

			' Written as net, reference and pin joined by single spaces, here SD0 IC7 18, and
			' counted even when a space check below then logs an error for it.
			reccoder = refname & " " & refn & " " & pinno
			ConvertOut.WriteLine(reccoder)

			ConvertData = ConvertData + 1

			' A space in the reference is reported first; only a clean reference leads to the pin
			' check, and a clean pair goes straight to the next line.
			If (InStr(refn, " ") > 0) Then
				recode = Common.UpgradeUtility.ResourcesGetString(8475) & " " & VB.Str(reccount)
				recode = recode & "<-->" & recerr & Chr(13) & " REF= " & refn
			ElseIf (InStr(pinno, " ") <= 0) Then
				GoTo L3000

			Else
				recode = Common.UpgradeUtility.ResourcesGetString(8476) & " " & VB.Str(reccount)
				recode = recode & "<-->" & recerr & Chr(13) & " REF = " & refn & " PIN = (" & pinno & ")"
			End If
			If (ConvertErr = 0) Then
				ConvertEOut.WriteLine(Common.UpgradeUtility.ResourcesGetString(1571) & INFNAME & "]  " & NetDef.SetDate)
				ConvertEOut.WriteLine(Common.UpgradeUtility.ResourcesGetString(2395) & "P-CAD")
				ConvertEOut.WriteLine(" ")
			End If
			ConvertEOut.WriteLine(recode)
			ConvertErr = ConvertErr + 1 'エラーカウントを増やす

			GoTo L3000

		End If
		'-- Standard Message
L11000:
		' Reached when a node has a reference but no quoted pin; the report holds the message
		' text, reccount and the raw line.
		recode = Common.UpgradeUtility.ResourcesGetString(11118) & " " & VB.Str(reccount) 'Message

		recode = recode & "<-->" & recerr

L40000: 'Error Report Save by File Shori

		If (ConvertErr = 0) Then
			ConvertEOut.WriteLine(Common.UpgradeUtility.ResourcesGetString(1571) & INFNAME & "]  " & NetDef.SetDate)
			ConvertEOut.WriteLine(Common.UpgradeUtility.ResourcesGetString(2395) & "P-CAD")
			ConvertEOut.WriteLine(" ")
		End If
		ConvertEOut.WriteLine(recode)
		ConvertErr = ConvertErr + 1 'エラーカウントを増やす

		' After logging, reading continues with the next node line of the same net.
		GoTo L3000

MyErr:   'エラーが生じた時の処理  14
		' Restores the default cursor before showing the runtime error text; the method then ends
		' with False.
		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
		recode = "Net input of P-CAD format " & ErrorToString()
		MsgBox(recode, MsgBoxStyle.OkOnly, Common.UpgradeUtility.ResourcesGetString(1562))
		Convert = False

	End Function

	''' <summary>
	''' Writes a fixed header, one (net block per run of equal trimmed Sig values, a (node line per
	''' pin, and closing parentheses; returns True unless a runtime error reaches Label1. An empty
	''' list gives just the header lines and the closing ).
	''' </summary>
	Public Overrides Function PutDatas(ByVal data As System.Collections.Generic.List(Of Common.PINLIST)) As Boolean
		Dim refn, sig, OldSig As String
		Dim pinx As Integer
		Dim midasi, tano As String

		On Error GoTo Label1

		' The path and the netlist name are fixed text written into every file, not taken from the
		' data.
		midasi = "ACCEL_ASCII " & Chr(34) & "C:\Work\PCAD.net" & Chr(34) '-- Standard Message
		ConvertOut.WriteLine(midasi)
		ConvertOut.WriteLine("")
		midasi = "(netlist " & Chr(34) & "Netlist_1" & Chr(34)
		ConvertOut.WriteLine(midasi)

		midasi = ""
		OldSig = ""
		For pinx = 0 To data.Count - 1

			sig = Trim(data.Item(pinx).Sig)

			' Signals are compared after Trim, so entries differing only by surrounding spaces
			' share one net; a signal that shows up again after a different one opens a second
			' block.
			If (sig <> OldSig) Then 'Net Signal Change
				' A block is closed only when one is open; leading pins with an empty Sig match
				' the initial empty OldSig and get no (net line.
				If (OldSig <> "") Then
					ConvertOut.WriteLine("  )")
				End If
				OldSig = sig
				ConvertOut.WriteLine("  " & "(net " & Chr(34) & Trim(data.Item(pinx).Sig) & Chr(34))
			End If

			refn = Trim(data.Item(pinx).Ref) 'RefName
			tano = Trim(data.Item(pinx).Tan) 'Ter,No


			' Produces lines such as (node "IC7" "18"), indented four spaces.
			midasi = "    (node " & Chr(34) & refn & Chr(34) & " " & Chr(34) & tano & Chr(34) & ")"

			ConvertOut.WriteLine(midasi)

		Next pinx

		' After the loop the last open net is closed, then the netlist itself.
		If (OldSig <> "") Then
			ConvertOut.WriteLine("  )")
		End If
		ConvertOut.WriteLine(")")

		PutDatas = True

		Exit Function

Label1: 'エラーが生じた時の処理 

		MsgBox(ErrorToString, , "PCAD ERROR")

		PutDatas = False


	End Function

	''' <summary>
	''' Builds the help text: the title, a note that the header and library are skipped and only
	''' (net blocks inside (netlist are read, a layout in which △ stands for a space, and then a
	''' full example file.
	''' </summary>
	Public Overrides Function Sample() As System.Collections.Generic.List(Of String)
		Dim result As New System.Collections.Generic.List(Of String)
		result.Add(Title)
		result.Add("")
		result.Add("")
		result.Add(Space(10) & "ヘッダーとライブラリーを読み飛ばし(netlistの中の(netを読み込みます。")
		result.Add(Space(10) & "ACCEL_ASCII△" & Chr(34) & "C:\Work\PCAD.net" & Chr(34))
		result.Add(Space(10) & "(netlist△" & Chr(34) & "Netlist_1" & Chr(34))
		result.Add(Space(10) & "  (net△" & Chr(34) & "信号名" & Chr(34))
		result.Add(Space(10) & "    (node△" & Chr(34) & "参照名" & Chr(34) & "△" & Chr(34) & "端子番号" & Chr(34) & ")")
		result.Add(Space(10) & "          ・")
		result.Add(Space(10) & "          ・")
		result.Add(Space(10) & "    (node△" & Chr(34) & "参照名" & Chr(34) & "△" & Chr(34) & "端子番号" & Chr(34) & ")")
		result.Add(Space(10) & "  )")
		result.Add(Space(10) & "  (net△" & Chr(34) & "信号名" & Chr(34))
		result.Add(Space(10) & "    (node△" & Chr(34) & "参照名" & Chr(34) & "△" & Chr(34) & "端子番号" & Chr(34) & ")")
		result.Add(Space(10) & "          ・")
		result.Add(Space(10) & "          ・")
		result.Add(Space(10) & "    (node△" & Chr(34) & "参照名" & Chr(34) & "△" & Chr(34) & "端子番号" & Chr(34) & ")")
		result.Add(Space(10) & "  )")
		result.Add(Space(10) & ")")
		result.Add(Space(10) & "")
		result.Add(Space(10) & "")
		result.Add(Space(10) & "ACCEL_ASCII " & Chr(34) & "C:\Work\PCAD.net" & Chr(34))
		result.Add(Space(10) & "(asciiHeader")
		result.Add(Space(10) & "  (asciiVersion 3 0)")
		result.Add(Space(10) & "  (timeStamp 2007 10 19 14 43 17)")
		result.Add(Space(10) & "  (program " & Chr(34) & "P-CAD 2000 Schematic" & Chr(34) & " " & Chr(34) & "15.10.21" & Chr(34) & ")")
		result.Add(Space(10) & "  (copyright " & Chr(34) & "Copyright (c) 1992-2000 ACCEL Technologies, Inc." & Chr(34) & ")")
		result.Add(Space(10) & "  (fileAuthor " & Chr(34) & Chr(34) & ")")
		result.Add(Space(10) & "  (headerString " & Chr(34) & Chr(34) & ")")
		result.Add(Space(10) & "  (fileUnits Mil)")
		result.Add(Space(10) & "  (guidString " & Chr(34) & "{35BB3960-14A6-4C55-9431-127E0D278B8D}" & Chr(34) & ")")
		result.Add(Space(10) & ")")
		result.Add(Space(10) & "(library " & Chr(34) & "Library_1" & Chr(34))
		result.Add(Space(10) & ")")
		result.Add(Space(10) & "(netlist " & Chr(34) & "Netlist_1" & Chr(34))
		result.Add(Space(10) & "  (compInst " & Chr(34) & "IC6" & Chr(34))
		result.Add(Space(10) & "    (compRef " & Chr(34) & "ACT541_1" & Chr(34) & ")")
		result.Add(Space(10) & "    (originalName " & Chr(34) & "ACT541" & Chr(34) & ")")
		result.Add(Space(10) & "  )")
		result.Add(Space(10) & "  (compInst " & Chr(34) & "IC4" & Chr(34))
		result.Add(Space(10) & "    (compRef " & Chr(34) & "ACT541_1" & Chr(34) & ")")
		result.Add(Space(10) & "    (originalName " & Chr(34) & "ACT541" & Chr(34) & ")")
		result.Add(Space(10) & "  )")
		result.Add(Space(10) & "  (net " & Chr(34) & "SD0" & Chr(34))
		result.Add(Space(10) & "    (node " & Chr(34) & "IC7" & Chr(34) & " " & Chr(34) & "18" & Chr(34) & ")")
		result.Add(Space(10) & "    (node " & Chr(34) & "J1" & Chr(34) & " " & Chr(34) & "9" & Chr(34) & ")")
		result.Add(Space(10) & "  )")
		result.Add(Space(10) & "  (net " & Chr(34) & "SD1" & Chr(34))
		result.Add(Space(10) & "    (node " & Chr(34) & "IC7" & Chr(34) & " " & Chr(34) & "17" & Chr(34) & ")")
		result.Add(Space(10) & "    (node " & Chr(34) & "J1" & Chr(34) & " " & Chr(34) & "8" & Chr(34) & ")")
		result.Add(Space(10) & "  )")
		result.Add(Space(10) & ")")
		Return result
	End Function

End Class
