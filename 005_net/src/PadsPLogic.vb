' Reads the net status report of a PADS Power Logic file into the CADNES intermediate form, writes
' such a report from a pin list, and supplies help text. Convert skips records until one starting
' "NET STATUS REPORT", then treats the next non-empty line as a net header whose first word names
' the net. It splits each following line into ref.pin[...] entries, each written to ConvertOut as
' one "net ref pin" line, until a line starting "---" ends the net. Errors go to ConvertEOut under
' a heading written once, and they rename the rest of the current net to E1, E2 and so on.
' PutDatas rebuilds headers, at most four entries per line and a closing line for every net,
' expecting pins grouped by signal.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Public Class PadsPLogic
	Inherits _Format

	Public Overrides Sub Initialize() '初期化
		FormatName = "PADS POWER LOGIC" '変換出力時に表示される
		FormatIndex = 35
	End Sub

	Public Overrides Function Convert() As Boolean
		'==================================
		' 変換処理
		'==================================
		'○引数
		'
		'○返値 True=正常終了 False=異常終了
		'
		'○機能
		' ・format変換処理
		'
		'☆処理後統計情報を出力しませんので、実装する場合はSystem.Windows.Forms.Formを出力します。
		'==================================

		Dim t As String
		Dim recode As String
		Dim reccount As Integer
		Dim pinno As String
		Dim senderr As String
		Dim perrno As Short

		On Error GoTo MyErr

		Dim lpos, c As Short
		Dim ern As Short

		reccount = 0 '読み込みレコード番号クリア
		ConvertData = 0 '変換データ数クリア
		ConvertErr = 0 'エラー数クリア

		' lpos is never set to 1 in this method, so any failed read before the report line shows
		' the invalid-format message.
		lpos = 0 '開始位置クリア
		' perrno numbers the substitute net names given after errors, starting from E1.
		perrno = 1 'エラーシーケンス初期化

		'------- 標準出力等----------
		t = "CADNES,PADS POWER LOGIC netlist"
		ConvertOut.WriteLine(t)
		'----------------------------
		'**** ヘッダーを探す ***
		pinno = ""
		While (True)

			recode = Inputs.GetRecode(ern)
			If (ern <> 0) Then
				If (lpos = 0) Then
					MsgBox("Invalid PADS POWER LOGIC Format", MsgBoxStyle.OkOnly, Common.UpgradeUtility.ResourcesGetString(1562))
				End If
				Convert = False
				Exit Function
			End If

			If (recode = "") Then
				GoTo ContinueWhile
			End If

			senderr = recode
			reccount = reccount + 1 '読み込みレコード番号セット
			recode = NetDef.Tabsp(recode) 'tabをscaceに

			If (recode = "") Then
				GoTo ContinueWhile
			End If
			' The per-part listing before the report line is passed over; no Trim is applied
			' before this prefix test.
			If (VB.Left(recode, 17) <> "NET STATUS REPORT") Then
				GoTo ContinueWhile
			End If
			Exit While
ContinueWhile:
		End While
		'----------------------------
L1000:

		recode = Inputs.GetRecode(ern)

		' From here a failed read ends the method with False and no message.
		If (ern <> 0) Then
			Convert = False
			Exit Function
		End If

		If (recode = "") Then
			GoTo L1000
		End If

		senderr = recode
		reccount = reccount + 1 '読み込みレコード番号セット



		recode = NetDef.Tabsp(recode) 'tabをscaceに

		If (recode = "") Then
			GoTo L1000
		End If


L2000:
		' The header's first word becomes the net name for every entry until the next ---: for
		' $$$10414     SOURCES = 1 ... pinno is $$$10414, and a line with no space is taken whole.
		c = InStr(recode, " ")
		If (c < 1) Then
			pinno = recode
		Else
			pinno = VB.Left(recode, c - 1)
		End If

L3000:

		recode = Inputs.GetRecode(ern)
		If (ern <> 0) Then
			Convert = False
			Exit Function
		End If
		If (recode = "") Then
			GoTo L3000
		End If

		senderr = recode
		reccount = reccount + 1 '読み込みレコード番号セット


		recode = NetDef.Tabsp(recode) 'tabをscaceに

		If (recode = "") Then
			GoTo L3000
		End If

		' A --- line closes the net; the next non-empty line is read as a new header at L1000, so
		' blank lines between nets are harmless.
		If (VB.Left(recode, 3) = "---") Then
			GoTo L1000
		End If

L4000_0:
		Dim refname, recodet As String
		refname = ""
		recodet = ""

		c = InStr(recode, ".")
		' Each entry needs a dot after at least one character; a line with no dot, or one starting
		' with it, is reported at L11000.
		If (c <= 1) Then
			GoTo L11000
		Else

			refname = Trim(VB.Left(recode, c - 1))
			If (Len(recode) = c) Then
				GoTo L11000
			End If

			recode = VB.Right(recode, Len(recode) - c)
			recode = Trim(recode)
			If (recode = "") Then
				GoTo L11000
			End If

			' For CN1.1[S-1]         R9.1[U-1], refname is CN1 and recodet becomes 1, and the text
			' after ] trims to R9.1[U-1] for the next pass; without a [ the whole rest is the pin
			' and nothing remains.
			c = InStr(recode, "[")
			If (c < 1) Then
				recodet = recode
				recode = ""

			Else

				recodet = Trim(VB.Left(recode, c - 1))
				' A [ at the very end, or one with no ] after it, counts as a malformed entry.
				If (Len(recode) = c) Then
					GoTo L11000
				End If
				c = InStr(recode, "]")
				If (c < 1) Then
					GoTo L11000
				End If
				recode = VB.Right(recode, Len(recode) - c)
				recode = Trim(recode)
			End If

			' A net name containing a space is reported with message 11117 rather than 11118.
			If (InStr(pinno, " ") > 0) Then
				GoTo L30000
			End If

			If (((InStr(refname, " ")) > 0) Or (InStr(recodet, " ") > 0)) Then
				GoTo L11000 '参照名・端子名にスペース入っていたらエラー
			Else
				Dim recoder As String
				' Written as net, reference and pin joined by single spaces, here $$$10414 CN1 1;
				' entries left on the line loop back to L4000_0, so one line can yield several
				' outputs.
				recoder = pinno & " " & refname & " " & recodet
				ConvertOut.WriteLine(recoder)

				ConvertData = ConvertData + 1

				If (recode <> "") Then
					GoTo L4000_0
				End If
				GoTo L3000
			End If
		End If

L30000: 'Sch Error Message 

		recode = Common.UpgradeUtility.ResourcesGetString(11117) & " " & VB.Str(reccount) 'Message

L40000: 'Error Report Save by File Shori

		' Both error paths meet here; the raw line is appended, and the rest of that line is
		' dropped by going on to L3000.
		recode = recode & "<-->" & senderr
		If (ConvertErr = 0) Then
			ConvertEOut.WriteLine(Common.UpgradeUtility.ResourcesGetString(1571) & INFNAME & "]  " & NetDef.SetDate)
			ConvertEOut.WriteLine(Common.UpgradeUtility.ResourcesGetString(2395) & "PADS POWER Logic")
			ConvertEOut.WriteLine(" ")
		End If
		ConvertEOut.WriteLine(recode)
		ConvertErr = ConvertErr + 1 'エラーカウントを増やす

		' The current net is renamed for its remaining entries: the first error gives E1 and the
		' next E2, since Str(1) yields " 1" and Trim removes the sign space. A following --- line
		' and header restore a real name.
		pinno = "E" & Trim(Str(perrno))
		perrno = perrno + 1

		GoTo L3000 'Next Line
		'-- Standard Message
L11000:

		recode = Common.UpgradeUtility.ResourcesGetString(11118) & " " & VB.Str(reccount) 'Message
		GoTo L40000

MyErr:   'エラーが生じた時の処理  14
		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
		recode = "Net input of PADS POWER Logic-MILS format " & ErrorToString()
		MsgBox(recode, MsgBoxStyle.OkOnly, Common.UpgradeUtility.ResourcesGetString(1562))
		Convert = False
	End Function

	''' <summary>
	''' Writes the NET STATUS REPORT line, then for each net a header, entry lines and a --- footer,
	''' in the layout Convert parses; a change of trimmed Sig always starts a new net.
	''' </summary>
	Public Overrides Function PutDatas(ByVal data As System.Collections.Generic.List(Of Common.PINLIST)) As Boolean

		Dim prec, OldSig, sig As String
		Dim pinx, pine As Integer
		Dim pin As Short
		Dim parno As Short
		Dim midasi, refn, tano, pinrec As String

		On Error GoTo label1

		parno = 0
		pin = 0
		midasi = ""
		OldSig = ""
		'-- Standard Message
		pinrec = "NET STATUS REPORT --  -- " & NetDef.SetDate()
		ConvertOut.WriteLine(pinrec)
		ConvertOut.WriteLine("")

		For pinx = 0 To data.Count - 1

			sig = Trim(data(pinx).Sig)

			If (sig <> OldSig) Then 'Net Signal Change

				' The previous net's pending entry line is flushed before its footer and a blank
				' line.
				If (midasi <> "") Then
					prec = Trim(midasi)
					ConvertOut.WriteLine(prec)
				End If

				If (OldSig <> "") Then
					ConvertOut.WriteLine("--- Net has no defined loads.")
					ConvertOut.WriteLine("")
				End If

				OldSig = sig
				pin = 1 'Pin Count

				' The UNDEFINED count comes from scanning forward while the trimmed Sig matches;
				' the scan is bounded by ConvertData - 1 rather than data.Count - 1.
				For pine = pinx + 1 To ConvertData - 1

					If (sig <> Trim(data(pine).Sig)) Then

						Exit For

					End If
					pin = pin + 1 'Pin Count

				Next pine

				midasi = sig 'Signal Name
				' Names shorter than 12 characters are padded so the SOURCES column lines up;
				' longer names are written whole.
				If (Len(midasi) < 12) Then
					midasi = midasi & Space(12 - Len(midasi))
				End If
				ConvertOut.WriteLine(midasi & " SOURCES = 0    LOADS = 0    UNDEFINED = " & Trim(Str(pin)))

				midasi = ""
				parno = 0
			End If

			refn = Trim(data(pinx).Ref) 'RefName
			tano = Trim(data(pinx).Tan) 'Ter,No
			' Each entry is ref.pin[U-1] padded to 18 characters plus a space, so R9.1[U-1] (9
			' characters) becomes 19.
			pinrec = refn & "." & tano & "[U-1]"
			If (Len(pinrec) < 18) Then
				pinrec = pinrec & Space(18 - Len(pinrec))
			End If
			pinrec = pinrec & " "
			parno = parno + 1 'Data Number
			' When a fifth entry arrives, the four held are written and the fifth starts a new
			' line with parno 1, so a line holds at most four entries.
			If (parno = 5) Then
				prec = Trim(midasi)
				ConvertOut.WriteLine(prec)
				midasi = ""
				parno = 1
			End If
			midasi = midasi & pinrec
		Next pinx

		' midasi is non-empty whenever the list had any entry, so the last net always gets its
		' entries and footer; an empty list yields only the heading and a blank line.
		If (midasi <> "") Then

			prec = Trim(midasi)
			ConvertOut.WriteLine(prec)
			ConvertOut.WriteLine("--- Net has no defined loads.")
		End If

		PutDatas = True

		Exit Function

label1: 'エラーが生じた時の処理 
		MsgBox("パッズ POWER LOGICフォーマット： " & ErrorToString, MsgBoxStyle.OkOnly, "エラ－")
		PutDatas = False

	End Function

	''' <summary>
	''' Returns help text: a per-part listing that Convert skips, the NET STATUS REPORT line it
	''' requires, two net layouts, and a note that the format is not recognised automatically and
	''' must be chosen by hand.
	''' </summary>
	Public Overrides Function Sample() As System.Collections.Generic.List(Of String)
		Dim result As New System.Collections.Generic.List(Of String)
		result.Add(Title)
		result.Add("")
		result.Add("")
		result.Add(Space(10) & "R10 RES0603, 0")
		result.Add(Space(10) & "R10.1[U-2] +3.3V          R10.2[U-2] $$$17353")
		result.Add(Space(10) & "")
		result.Add(Space(10) & "R11 RES0603, 0")
		result.Add(Space(10) & "R11.1[U-2] +3.3V          R11.2[U-2] $$$17331              ここまでの部品単位のネット情報は読み飛ばされます。")
		result.Add(Space(10) & "NET STATUS REPORT -- NET.sch -- Mon Nov 29 18:32:09 2004 　この行は必要です。")
		result.Add(Space(10) & "")
		result.Add(Space(10) & "信号名       SOURCES = 2    LOADS = 0    UNDEFINED = 1")
		result.Add(Space(10) & "参照名.端子番号[S-1]    参照名.端子番号[S-1]    参照名.端子番号[U-1]")
		result.Add(Space(10) & "--- Net has multiple sources -- Be sure they are or-tieable.--- Net has no defined loads.")
		result.Add(Space(10) & "")
		result.Add(Space(10) & "$$$10414     SOURCES = 1    LOADS = 0    UNDEFINED = 1")
		result.Add(Space(10) & "CN1.1[S-1]         R9.1[U-1]")
		result.Add(Space(10) & "--- Net has no defined loads.")
		result.Add(Space(10) & "")
		result.Add(Space(10) & "読み込み時にフォーマットの自動認識はされませんので、ネットの中間ファイル処理で[パッズ POWER LOGIC]を指定して下さい。")
		Return result
	End Function

End Class
