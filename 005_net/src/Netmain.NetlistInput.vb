' Loads a space-separated netlist into the shared ONet buffer, lists cross-reference gaps between
' the netlist and the parts list Play, and applies pattern-based text replacement to netlist
' fields. CADNES_IN appends or replaces records in ONet, carries STYP values over from the
' previous contents, then copies everything into TNet with Ptbl as an identity index and resets
' the display. Allchange relies on that state: it edits TNet rows 1..Tend through Moji_conv and
' writes each change back to ONet(Ptbl(i)), so CADNES_IN must have run first. Disp_Parts and
' Disp_Parts_2 only read ONet, Dcnt, Play and Parts, and write their reports to Work.txt in
' TEMP_DIR.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports Common.PathUtility
Imports Common.UpgradeUtility
Imports Common.FileUtility
Imports Common
Imports Microsoft.VisualBasic.Compatibility
Imports Microsoft.VisualBasic.Compatibility.VB6
Partial Friend Class Netmain
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' Returns False only when input ends and every record was accepted; True when any record was
	''' rejected. flg = 6 discards the current netlist, and any other value appends after the
	''' existing Dcnt records.
	''' </summary>
	Private Function CADNES_IN(ByRef Fname As String, ByRef flg As Short) As Boolean

		Dim MSG_COM As String
		Dim s As String
		Dim aa As String
		Dim Errcnt As Short
		Dim dogstc_cnt As Short
		Dim i, j As Short
		Dim k As Integer
		Dim Pln As Short
		Dim Slen As Short
		Dim sig_nm As String
		Dim reff As String
		Dim tanni As String
		Dim cp As Short
		Dim R_cnt As Short
		' Snapshot of existing records that have a nonzero STYP, used to give new records the same
		' type.
		Dim sig_ref_Znt As SIG_Zoku()
		' Vote counters indexed by STYP value 1..69, used when only the signal name matches a
		' snapshot entry.
		Dim ayy(69) As Object
		Dim Ochk As ReportOut
		Dim Errout As String

		MSG_COM = ""
		'UPGRADE_NOTE: オブジェクト sig_ref_Znt の明示的な初期化を使用することで初期化は不要になりました。 詳細は、次を参照してください。 'ms-help://MS.VSCC.v100/dv_commoner/local/redirect.htm?keyword="08D1BE4C-630C-4C9C-AC46-47AD42CC85FF"'
		sig_ref_Znt = Nothing

		' The handler resumes at the next statement, so a runtime error is shown but parsing
		' carries on.
		On Error GoTo CADNES_Error


		' Preset to failure; only the clean end-of-input branch sets False.
		CADNES_IN = True

		InputType = 1
		Call OpenInput(Fname)

		' Rejected records are logged to Error.txt under a header with the PC name and date.
		Errout = Trim(TEMP_DIR & "Error.txt")
		'UPGRADE_TODO: ReportOut が New 演算子を使用して作成されます。(99EC5184-5743-4F5A-898A-2EBB4C832E9F)
		Ochk = New ReportOut(Errout, False)
		With Ochk
			'UPGRADE_WARNING: オブジェクト ResourcesGetString() のデフォルト プロパティをより具体的なプロパティに解決できませんでした。 ヘルプについては、次のリンクをクリックしてください: 'ms-help://MS.VSCC.v100/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
			'UPGRADE_WARNING: オブジェクト SetDate() のデフォルト プロパティをより具体的なプロパティに解決できませんでした。 ヘルプについては、次のリンクをクリックしてください: 'ms-help://MS.VSCC.v100/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
			.WriteLine("    " & ResourcesGetString(7213) & PCname & "    " & SetDate())
			.WriteLine("")
		End With

		cp = 0
		' The snapshot is taken before the flg = 6 reset so that a reload can still inherit types
		' from the netlist it replaces. cp ends as the number of entries collected; index 0 is
		' unused.
		If Dcnt > 0 Then
			'UPGRADE_WARNING: 配列の境界値が元の値から変更されました。 詳細は、次を参照してください: 'ms-help://MS.VSCC.v100/dv_commoner/local/redirect.htm?keyword="0F1C9BE1-AAC8-476E-A8FD-F1254C12D923"'
			ReDim sig_ref_Znt(Dcnt)
			For i = 1 To Dcnt
				If ONet(i).STYP <> 0 Then
					cp = cp + 1
					'UPGRADE_WARNING: オブジェクト sig_ref_Znt(cp).Sig の既定のプロパティを解決できませんでした。 詳細は、次を参照してください: 'ms-help://MS.VSCC.v100/dv_commoner/local/redirect.htm?keyword="6BA9B8D2-2A32-4B6E-8D36-44949974A5B4"'
					sig_ref_Znt(cp).Sig = Trim(ONet(i).Sig)
					'UPGRADE_WARNING: オブジェクト sig_ref_Znt(cp).Ref の既定のプロパティを解決できませんでした。 詳細は、次を参照してください: 'ms-help://MS.VSCC.v100/dv_commoner/local/redirect.htm?keyword="6BA9B8D2-2A32-4B6E-8D36-44949974A5B4"'
					sig_ref_Znt(cp).Ref = Trim(ONet(i).Ref)
					sig_ref_Znt(cp).Tan = Trim(ONet(i).Tan)
					'UPGRADE_WARNING: オブジェクト sig_ref_Znt(cp).STYP の既定のプロパティを解決できませんでした。 詳細は、次を参照してください: 'ms-help://MS.VSCC.v100/dv_commoner/local/redirect.htm?keyword="6BA9B8D2-2A32-4B6E-8D36-44949974A5B4"'
					sig_ref_Znt(cp).STYP = Trim(ONet(i).STYP)
				End If
			Next i
		End If

		dogstc_cnt = 0
		Errcnt = 0
		Pln = 0

		' ReDim without Preserve clears ONet and sizes it to Msize entries.
		If flg = 6 Then
			Dcnt = 0
			Bufend = Msize

			ReDim ONet(Msize)
		End If

		' If the first record starts with "CADNES," it is skipped as a header by falling into
		' CADNES_NEXT. Otherwise control jumps straight to parsing, so the first record is treated
		' as data.
		s = GetRecode(dogstc_cnt)
		aa = s
		Pln = Pln + 1

		If VB.Left(s, 7) <> "CADNES," Then GoTo CADNES_HEADER
' Pln counts every record read, accepted or not, so error lines point to the record's position in
' the input.
CADNES_NEXT:
		s = GetRecode(dogstc_cnt)
		aa = s
		Pln = Pln + 1
CADNES_HEADER:
		' The loop stops once GetRecode leaves dogstc_cnt nonzero; the record returned with it is
		' not parsed.
		If dogstc_cnt <> 0 Then
			' The report is closed here, before Wpad may open it below, so the viewer sees the
			' complete file.
			Ochk.Close()
			Ochk.Dispose()

			Sortf = 0
			Hflg = 1
			L0.Text = Str(Dcnt)
			Tend = Dcnt
			' Tend and Dcnt_SV both hold the final record count; Allchange iterates up to Tend.
			Dcnt_SV = Dcnt
			'UPGRADE_WARNING: Preserve を解除すると Preserve されている要素内のデータが失われることがあります。 詳細は、次を参照してください: 'ms-help://MS.VSCC.v100/dv_commoner/local/redirect.htm?keyword="3EE9C8A3-A51C-475B-83D6-464ACBAF9135"'
			ReDim Preserve TNet(Bufend)
			ReDim Ptbl(Bufend)
			Tclear((Dcnt + 1), Bufend)
			' TNet is a full copy of ONet, and Ptbl(k) = k maps each display row to its ONet slot,
			' which Allchange uses to write edits back.
			For k = 1 To Bufend
				TNet(k) = ONet(k)
				Ptbl(k) = k
			Next k
			kflg = 0
			Bufp = 1
			Disp = 0
			' The scroll range covers the whole buffer, not just the Dcnt filled entries.
			VS1.Minimum = 1
			VS1.Maximum = Bufend
			VS1.Value = 1
			VS1.Visible = True
			' L2 gets a different color from L3 through L8, which all get the same gray.
			L2.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0)
			L3.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0C0C0)
			L4.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0C0C0)
			L5.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0C0C0)
			L6.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0C0C0)
			L7.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0C0C0)
			L8.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0C0C0)
			Call AddAllNetColor(&HFFFFFF)
			YUUKOU_Set()
			AllDisp()
			' The display is refreshed even when errors occurred; the function then returns True
			' and opens the error report.
			If Errcnt <> 0 Then
				CADNES_IN = True
				'UPGRADE_WARNING: オブジェクト ResourcesGetString() のデフォルト プロパティをより具体的なプロパティに解決できませんでした。 ヘルプについては、次のリンクをクリックしてください: 'ms-help://MS.VSCC.v100/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
				Call MsgBox(ResourcesGetString(7218), MsgBoxStyle.OkOnly, ResourcesGetString(1562))
				Call Wpad(Errout)
				Exit Function
			End If
			CADNES_IN = False


			Exit Function
		End If

		' Fields are separated by spaces, and a record needs at least signal, reference and unit.
		' For example, "CLK U12 5" yields CLK, U12 and 5, and "A B C D" yields A, B and C,
		' ignoring the extra field.
		s = Trim(s)
		If s = "" Then GoTo FLG_ER

		MSG_COM = ResourcesGetString(7214)

		i = InStr(1, s, " ")
		' After Trim the first space cannot be at position 1, so this rejects records with no
		' space, that is, a single field.
		If i < 2 Then GoTo FLG_ER

		sig_nm = VB.Left(s, i - 1)
		Slen = Len(s)
		s = Trim(VB.Right(s, Slen - i))
		i = InStr(1, s, " ")
		' A record with only two fields has no second space and is rejected here.
		If i < 2 Then GoTo FLG_ER


		reff = VB.Left(s, i - 1)
		Slen = Len(s)
		If Slen = i Then GoTo FLG_ER

		s = Trim(VB.Right(s, Slen - i))
		i = InStr(1, s, " ")
		' With no further space the whole remaining text becomes the unit.
		If i < 1 Then
			tanni = VB.Right(s, Slen - i)
		Else
			tanni = VB.Left(s, i - 1)
		End If

		' The field limits are 30 for signal, 15 for reference and 7 for unit, each with its own
		' message. A rejected record is not stored because Dcnt has not yet been incremented.
		If Len(sig_nm) > 30 Then
			MSG_COM = ResourcesGetString(7215)
			GoTo FLG_ER
		End If

		If Len(reff) > 15 Then
			MSG_COM = ResourcesGetString(7216)
			GoTo FLG_ER
		End If

		If Len(tanni) > 7 Then
			MSG_COM = ResourcesGetString(7217)
			GoTo FLG_ER
		End If


		' ONet grows by Msize whenever the count reaches Bufend. For example, with Bufend 500 and
		' Msize 500, the 500th record raises Bufend to 1000.
		Dcnt = Dcnt + 1
		If Dcnt >= Bufend Then
			Bufend = Dcnt + Msize
			'UPGRADE_WARNING: Preserve を解除すると Preserve されている要素内のデータが失われることがあります。 詳細は、次を参照してください: 'ms-help://MS.VSCC.v100/dv_commoner/local/redirect.htm?keyword="3EE9C3D2-24D5-476E-9160-72627CC4F3DD"'
			ReDim Preserve ONet(Bufend)
		End If

		'UPGRADE_WARNING: オブジェクト ONet().Sig の既定のプロパティを解決できませんでした。 詳細は、次を参照してください: 'ms-help://MS.VSCC.v100/dv_commoner/local/redirect.htm?keyword="6BA9B8D2-2A32-4B6E-8D36-44949974A5B4"'
		ONet(Dcnt).Sig = sig_nm
		'UPGRADE_WARNING: オブジェクト ONet().Ref の既定のプロパティを解決できませんでした。 詳細は、次を参照してください: 'ms-help://MS.VSCC.v100/dv_commoner/local/redirect.htm?keyword="6BA9B8D2-2A32-4B6E-8D36-44949974A5B4"'
		ONet(Dcnt).Ref = reff
		ONet(Dcnt).Tan = tanni
		'UPGRADE_WARNING: オブジェクト ONet().flg の既定のプロパティを解決できませんでした。 詳細は、次を参照してください: 'ms-help://MS.VSCC.v100/dv_commoner/local/redirect.htm?keyword="6BA9B8D2-2A32-4B6E-8D36-44949974A5B4"'
		ONet(Dcnt).flg = 1
		' STYP is resolved first; every path through that code returns to GOTO_CADNES_TYPE, which
		' finishes the record and reads the next one.
		GoTo GOTO_CADNES_TYPE2
' Each stored record starts with zero SFLG, X, Y and TSYU and empty SATR and GRP.
GOTO_CADNES_TYPE:
		ONet(Dcnt).SFLG = 0
		ONet(Dcnt).X = 0
		ONet(Dcnt).Y = 0
		ONet(Dcnt).TSYU = 0
		ONet(Dcnt).SATR = ""
		ONet(Dcnt).GRP = ""
		GoTo CADNES_NEXT

' Logs the record number, the message and the raw record text. Errcnt makes the final result True,
' and parsing continues with the next record.
FLG_ER:
		With Ochk
			.WriteLine(Str(Pln) & ": " & MSG_COM & " >" & aa)
		End With
		Errcnt = 1
		GoTo CADNES_NEXT

' An exact match on signal, reference and unit in the snapshot copies that STYP directly.
GOTO_CADNES_TYPE2:


		'UPGRADE_WARNING: オブジェクト ONet(Dcnt).STYP = 0 の既定のプロパティを解決できませんでした。 詳細は、次を参照してください: 'ms-help://MS.VSCC.v100/dv_commoner/local/redirect.htm?keyword="6BA9B8D2-2A32-4B6E-8D36-44949974A5B4"'
		ONet(Dcnt).STYP = 0
		For i = 1 To cp
			If sig_nm = sig_ref_Znt(i).Sig And reff = sig_ref_Znt(i).Ref And tanni = sig_ref_Znt(i).Tan Then
				ONet(Dcnt).STYP = sig_ref_Znt(i).STYP
				GoTo GOTO_CADNES_TYPE
			End If
		Next i

		' Counters are reset for each record so votes from earlier records do not carry over.
		For i = 1 To 69
			ayy(i) = 0
		Next i
		R_cnt = 0
		' Counts the STYP values of every snapshot entry with the same signal name, ignoring
		' reference and unit.
		For i = 1 To cp
			If sig_nm = sig_ref_Znt(i).Sig Then
				R_cnt = sig_ref_Znt(i).STYP
				ayy(R_cnt) = ayy(R_cnt) + 1
			End If
		Next i

		' Snapshot entries all have nonzero STYP, so R_cnt is still 0 only when no entry shares
		' the signal name; the record then keeps STYP 0.
		If R_cnt = 0 Then GoTo GOTO_CADNES_TYPE


		' Picks the most frequent STYP, and the strict > keeps the lowest value on a tie. For
		' example, CLK entries with types 3, 5, 5 give 5, while types 3 and 5 give 3.
		R_cnt = 0
		j = 0
		For i = 1 To 69
			If ayy(i) > R_cnt Then
				R_cnt = ayy(i)
				j = i
			End If
		Next i

		'UPGRADE_WARNING: オブジェクト ONet(Dcnt).STYP の既定のプロパティを解決できませんでした。 詳細は、次を参照してください: 'ms-help://MS.VSCC.v100/dv_commoner/local/redirect.htm?keyword="6BA9B8D2-2A32-4B6E-8D36-44949974A5B4"'
		ONet(Dcnt).STYP = j
		GoTo GOTO_CADNES_TYPE


CADNES_Error:
		'UPGRADE_WARNING: オブジェクト ResourcesGetString() のデフォルト プロパティをより具体的なプロパティに解決できませんでした。 ヘルプについては、次のリンクをクリックしてください: 'ms-help://MS.VSCC.v100/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
		Call MsgBox("CADNES_IN ERROR: " & ErrorToString(), MsgBoxStyle.OkOnly, ResourcesGetString(1562))
		' Resume Next continues parsing after the message, so one bad statement does not abort the
		' load.
		Resume Next

	End Function
	''' <summary>
	''' Reads the Opt12 option buttons in order: option 0 and option 1 return fixed codes, and only
	''' option 2 reads a number from T6.
	''' </summary>
	Private Function CheckPin() As Short
		'メインピンの値をチェックする
		'戻り値
		'   0-250 : 正常終了
		'   255   : メインピンは変更せず
		'   -1    : データエラー
		On Error GoTo ERR_CheckPin
		Dim retcd As Integer
		Dim Gyo_Kosuu As Integer
		Dim Index As Integer
		Dim Sbr As String

		If Opt12(0).Checked = True Then
			'立下り検出テ—ブルより
			CheckPin = 0
			Exit Function
		End If

		If Opt12(1).Checked = True Then
			'ON/OFF
			CheckPin = 255
			Exit Function
		End If

		' Preset to -1 so every exit below, including when option 2 is not checked, reports a data
		' error.
		CheckPin = -1
		If Opt12(2).Checked = False Then
			Exit Function
		End If

		Sbr = Trim(T6.Text)
		If Sbr = "" Then
			'UPGRADE_WARNING: オブジェクト ResourcesGetString() のデフォルト プロパティをより具体的なプロパティに解決できませんでした。 ヘルプについては、次のリンクをクリックしてください: 'ms-help://MS.VSCC.v100/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
			Call MsgBox(ResourcesGetString(8483) & "(1-250)", VB.MsgBoxStyle.OkOnly, ResourcesGetString(1562))
			Exit Function
		End If

		' Text longer than three characters is rejected before conversion. Val reads leading
		' digits only, so "12a" gives 12 and "abc" gives 0, which the range check rejects.
		If Len(Sbr) > 3 Then
			'UPGRADE_WARNING: オブジェクト ResourcesGetString() のデフォルト プロパティをより具体的なプロパティに解決できませんでした。 ヘルプについては、次のリンクをクリックしてください: 'ms-help://MS.VSCC.v100/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
			Call MsgBox(ResourcesGetString(8483) & "(1-250)", VB.MsgBoxStyle.OkOnly, ResourcesGetString(1562))
			Exit Function
		End If

		retcd = Val(Sbr)
		If retcd < 1 Or retcd > 250 Then
			'UPGRADE_WARNING: オブジェクト ResourcesGetString() のデフォルト プロパティをより具体的なプロパティに解決できませんでした。 ヘルプについては、次のリンクをクリックしてください: 'ms-help://MS.VSCC.v100/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
			Call MsgBox(ResourcesGetString(8483) & "(1-250)", VB.MsgBoxStyle.OkOnly, ResourcesGetString(1562))
			Exit Function
		End If

		CheckPin = retcd
		Exit Function
ERR_CheckPin:
		'UPGRADE_WARNING: オブジェクト ResourcesGetString() のデフォルト プロパティをより具体的なプロパティに解決できませんでした。 ヘルプについては、次のリンクをクリックしてください: 'ms-help://MS.VSCC.v100/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
		Call MsgBox("CheckPin : " & Err().Number & "  " & ErrorToString(), VB.MsgBoxStyle.OkOnly, ResourcesGetString(1562))
		CheckPin = -1

	End Function


	''' <summary>
	''' Lists parts in Play (indices 0..Parts-1) that no netlist record references, skipping
	''' references that start with "#". The list goes to Work.txt and is opened with Wpad, or a
	''' message is shown when every part is used.
	''' </summary>
	Sub Disp_Parts()
		On Error GoTo Disp_Parts_ER

		Dim new_align() As Part_Lay
		Dim i, j, k As Short
		Dim Old_ref, Ref_tmp, Sgfile As String
		Dim Ochk As ReportOut
		Dim Sgcnt As Byte
		Dim Sbr As String

		ReDim new_align(Parts)

		For i = 0 To Parts - 1
			'UPGRADE_WARNING: オブジェクト new_align(i) の既定のプロパティを解決できませんでした。 詳細は、次を参照してください: 'ms-help://MS.VSCC.v100/dv_commoner/local/redirect.htm?keyword="6BA9B8D2-2A32-4B6E-8D36-44949974A5B4"'
			new_align(i) = Play(i)
			'UPGRADE_WARNING: オブジェクト new_align().flg の既定のプロパティを解決できませんでした。 詳細は、次を参照してください: 'ms-help://MS.VSCC.v100/dv_commoner/local/redirect.htm?keyword="6BA9B8D2-2A32-4B6E-8D36-44949974A5B4"'
			new_align(i).flg = 0
		Next i
		Old_ref = ""
		' Old_ref skips only consecutive repeats of a reference; a repeat that is not adjacent is
		' simply looked up again and sets the same flag.
		For i = 1 To Dcnt

			Ref_tmp = Trim(ONet(i).Ref)
			If Ref_tmp <> Old_ref Then
				Old_ref = Ref_tmp


				For j = 0 To Parts - 1
					If Ref_tmp = Trim(new_align(j).Ref) Then
						'UPGRADE_WARNING: オブジェクト new_align().flg の既定のプロパティを解決できませんでした。 詳細は、次を参照してください: 'ms-help://MS.VSCC.v100/dv_commoner/local/redirect.htm?keyword="6BA9B8D2-2A32-4B6E-8D36-44949974A5B4"'
						new_align(j).flg = 1
						Exit For
					End If
				Next j
			End If
		Next i

		Sgfile = Trim(TEMP_DIR & "Work.txt")
		'UPGRADE_TODO: ReportOut が New 演算子を使用して作成されます。(99EC5184-5743-4F5A-898A-2EBB4C832E9F)
		Ochk = New ReportOut(Sgfile, False)
		With Ochk
			'UPGRADE_WARNING: オブジェクト ResourcesGetString() のデフォルト プロパティをより具体的なプロパティに解決できませんでした。 ヘルプについては、次のリンクをクリックしてください: 'ms-help://MS.VSCC.v100/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
			'UPGRADE_WARNING: オブジェクト SetDate() のデフォルト プロパティをより具体的なプロパティに解決できませんでした。 ヘルプについては、次のリンクをクリックしてください: 'ms-help://MS.VSCC.v100/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
			.WriteLine("      " & ResourcesGetString(7273) & PCname & "】    " & SetDate())
			.WriteLine("")
		End With

		Sbr = "     "
		Sgcnt = 0

		' Each line starts with five spaces, and each reference is padded to 13 characters, or
		' followed by one space if it is longer. A line is flushed when it already exceeds 60
		' characters, so short references fit five per line: 5+13*4 = 57 allows a fifth, giving
		' 70, which forces a flush before the sixth.
		For j = 0 To Parts - 1
			'UPGRADE_WARNING: オブジェクト new_align().flg の既定のプロパティを解決できませんでした。 詳細は、次を参照してください: 'ms-help://MS.VSCC.v100/dv_commoner/local/redirect.htm?keyword="6BA9B8D2-2A32-4B6E-8D36-44949974A5B4"'
			'UPGRADE_WARNING: オブジェクト new_align().Ref の既定のプロパティを解決できませんでした。 詳細は、次を参照してください: 'ms-help://MS.VSCC.v100/dv_commoner/local/redirect.htm?keyword="6BA9B8D2-2A32-4B6E-8D36-44949974A5B4"'
			If VB.Left(new_align(j).Ref, 1) <> "#" And new_align(j).flg = 0 Then
				Sgcnt = 1
				If Len(Sbr) > 60 Then
					Ochk.WriteLine(RTrim(Sbr))
					Sbr = "     "
				End If
				'UPGRADE_WARNING: オブジェクト new_align().Ref の既定のプロパティを解決できませんでした。 詳細は、次を参照してください: 'ms-help://MS.VSCC.v100/dv_commoner/local/redirect.htm?keyword="6BA9B8D2-2A32-4B6E-8D36-44949974A5B4"'
				Old_ref = new_align(j).Ref
				If Len(Old_ref) < 13 Then
					Old_ref = Old_ref & Space(13 - Len(Old_ref))
				Else
					Old_ref = Old_ref & " "
				End If
				Sbr = Sbr & Old_ref
			End If
		Next j
		' Writes the last partial line; when nothing qualified it is only the indent, which RTrim
		' empties.
		Ochk.WriteLine(RTrim(Sbr))
		Ochk.Close()
		Ochk.Dispose()
		ReDim new_align(0)

		' Sgcnt is set by the first qualifying part, so it decides between opening the report and
		' showing the all-used message.
		If Sgcnt <> 0 Then
			Call Wpad(Sgfile)
		Else
			'UPGRADE_WARNING: オブジェクト ResourcesGetString() のデフォルト プロパティをより具体的なプロパティに解決できませんでした。 ヘルプについては、次のリンクをクリックしてください: 'ms-help://MS.VSCC.v100/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
			Call MsgBox(ResourcesGetString(7274), MsgBoxStyle.OkOnly, ResourcesGetString(1562))
		End If
		Exit Sub

Disp_Parts_ER:
		'UPGRADE_WARNING: オブジェクト ResourcesGetString() のデフォルト プロパティをより具体的なプロパティに解決できませんでした。 ヘルプについては、次のリンクをクリックしてください: 'ms-help://MS.VSCC.v100/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
		Call MsgBox("Disp_Parts_ER ERR= " & ErrorToString(), VB.MsgBoxStyle.OkOnly, ResourcesGetString(1562))
		Resume Next

	End Sub
	''' <summary>
	''' The reverse check: lists netlist references that match no part in Play, each only once and
	''' in the order first seen, with the same layout and file as Disp_Parts.
	''' </summary>
	Sub Disp_Parts_2()
		On Error GoTo Disp_Parts_2_ER

		Dim sgfile As String
		Dim myrec As String
		Dim nword As String
		Dim i, j As Short
		Dim k As Integer

		Dim datcnt As Integer
		Dim datwk As Integer
		Dim Old_ref, Ref_tmp As String
		Dim Ochk As ReportOut
		Dim nets() As String

		datwk = 50
		datcnt = 0
		ReDim nets(datwk)

		Old_ref = ""
		For i = 1 To Dcnt
			Ref_tmp = Trim(ONet(i).Ref)
			If Ref_tmp <> Old_ref Then
				Old_ref = Ref_tmp

				For j = 0 To Parts - 1
					'UPGRADE_WARNING: オブジェクト Play().Ref の既定のプロパティを解決できませんでした。 詳細は、次を参照してください: 'ms-help://MS.VSCC.v100/dv_commoner/local/redirect.htm?keyword="6BA9B8D2-2A32-4B6E-8D36-44949974A5B4"'
					If Ref_tmp = Trim(Play(j).Ref) Then
						GoTo NEXTNET
					End If
				Next j
				' A linear search of the names collected so far keeps the output free of
				' duplicates.
				For j = 0 To datcnt - 1
					If Ref_tmp = Trim(nets(j)) Then
						GoTo NEXTNET
					End If
				Next j

				' nets has indices 0..datwk, so it grows by 50 only after the slot datwk has been
				' used.
				If datcnt > datwk Then
					datwk = datwk + 50
					'UPGRADE_WARNING: Preserve を解除すると Preserve されている要素内のデータが失われることがあります。 詳細は、次を参照してください: 'ms-help://MS.VSCC.v100/dv_commoner/local/redirect.htm?keyword="3EE9C8A3-A51C-475B-83D6-464ACBAF9135"'
					ReDim Preserve nets(datwk)
				End If
				nets(datcnt) = Ref_tmp
				datcnt = datcnt + 1
			End If
NEXTNET:
		Next i
		If datcnt = 0 Then
			'UPGRADE_WARNING: オブジェクト ResourcesGetString() のデフォルト プロパティをより具体的なプロパティに解決できませんでした。 ヘルプについては、次のリンクをクリックしてください: 'ms-help://MS.VSCC.v100/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
			Call MsgBox(ResourcesGetString(10147), VB.MsgBoxStyle.OkOnly, ResourcesGetString(1562))
		Else

			sgfile = Trim(TEMP_DIR & "Work.txt")

			'UPGRADE_TODO: ReportOut が New 演算子を使用して作成されます。(99EC5184-5743-4F5A-898A-2EBB4C832E9F)
			Ochk = New ReportOut(sgfile, False)

			With Ochk

				'UPGRADE_WARNING: オブジェクト ResourcesGetString() のデフォルト プロパティをより具体的なプロパティに解決できませんでした。 ヘルプについては、次のリンクをクリックしてください: 'ms-help://MS.VSCC.v100/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
				'UPGRADE_WARNING: オブジェクト SetDate() のデフォルト プロパティをより具体的なプロパティに解決できませんでした。 ヘルプについては、次のリンクをクリックしてください: 'ms-help://MS.VSCC.v100/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
				.WriteLine("      " & ResourcesGetString(10148) & "    【" & PCname & "】    " & SetDate())
				.WriteLine("")
			End With

			myrec = Space(5)
			For j = 0 To datcnt - 1
				If Len(myrec) > 60 Then
					Ochk.WriteLine(RTrim(myrec))
					myrec = Space(5)
				End If
				nword = nets(j)
				If Len(nword) < 13 Then
					nword = nword & Space(13 - Len(nword))
				Else
					nword = nword & " "
				End If
				myrec = myrec & nword
			Next j

			Ochk.WriteLine(RTrim(myrec))
			Ochk.Close()
			Ochk.Dispose()

			Call Wpad(sgfile)
		End If
		ReDim nets(0)
		Exit Sub

Disp_Parts_2_ER:
		'UPGRADE_WARNING: オブジェクト ResourcesGetString() のデフォルト プロパティをより具体的なプロパティに解決できませんでした。 ヘルプについては、次のリンクをクリックしてください: 'ms-help://MS.VSCC.v100/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
		Call MsgBox("Disp_Parts_2_ER ERR= " & ErrorToString(), VB.MsgBoxStyle.OkOnly, ResourcesGetString(1562))
		Resume Next

	End Sub
	''' <summary>
	''' Finds the first occurrence of s1 in the string and returns the replacement in ans, or ""
	''' when the rules below are not met. first = 0 anchors s1 at the start. An empty flg requires
	''' s1 to end the string, "%" requires one or more digits to follow it, and any other flag lets
	''' anything follow.
	''' </summary>
	Private Sub Moji_conv(ByRef str_Renamed As String, ByRef s1 As String, ByRef s2 As String, ByRef flg As String, ByRef first As Byte, ByRef ans As String)
		'文字変換
		On Error GoTo Moji_ER
		Dim ii As Short
		Dim flg9 As Byte
		Dim i, j, m As Short
		Dim P1, P2 As String
		Dim str1 As String
		str1 = str_Renamed

		ii = InStr(str1, s1)

		'検索文字がない
		If ii < 1 Then GoTo Moji_err

		'始めの変換のみで始めでない
		If first = 0 And ii <> 1 Then GoTo Moji_err

		' P1 is the text before the match and P2 the text after it.
		m = Len(str1) 'もとの文字数
		j = Len(s1) '検索文字数

		If ii = 1 Then
			P1 = ""
		Else
			P1 = VB.Left(str1, ii - 1)
		End If

		If ii + j - 1 >= m Then
			P2 = ""
		Else
			P2 = VB.Right(str1, m - ii - j + 1)
		End If

		'フラッグの指示位置ではない
		If flg = "" And P2 <> "" Then GoTo Moji_err
		' For the % flag, control falls through to the digit scan and reaches OKIKAE from there;
		' other flags go straight to the replacement with flg9 still 0.
		If flg = "%" Then '％指定
			'フラグの位置は文中
			If P2 = "" Then GoTo Moji_err
		Else
OKIKAE:
			If flg9 Then GoTo Moji_err
			' Opt13(0) replaces only the matched part; otherwise the whole string becomes s2. For
			' example, "R10" with s1 "R", s2 "C" and flag "%" gives "C10" or "C", while "RA1"
			' gives "".
			If Opt13(0).Checked = True Then
				ans = P1 & s2 & P2
			Else
				ans = s2
			End If
			Exit Sub
		End If

		For i = 1 To Len(P2)
			If (Mid(P2, i, 1) < "0") Or (Mid(P2, i, 1) > "9") Then
				flg9 = 1
				GoTo OKIKAE
			End If
		Next i
		flg9 = 0
		GoTo OKIKAE

Moji_err:
		ans = ""
		Exit Sub

' Errors are skipped, so ans may keep whatever it held before the failing statement.
Moji_ER:
		Resume Next

	End Sub

	''' <summary>
	''' The pattern in Txt5(0) is decoded as follows. A trailing "*" or "%" becomes the flag, and a
	''' leading "*" lets the match start anywhere instead of at the beginning. For example, "R%"
	''' matches R followed by digits, "*VCC" matches any value ending in VCC, and "R*" matches
	''' anything starting with R. Returns the number of rows changed.
	''' </summary>
	Private Function Allchange(ByRef f As Byte) As Short
		Dim Ayy As String
		Ayy = ""

		'NET一枚ずつ、文字変換を行う
		'   f=0 : 信号名
		'       1 : 部品記号
		'       2 : 単位
		On Error GoTo Num_err
		Dim i As Integer
		Dim j, ii As Short
		Dim al As Byte
		Dim Errcnt As Byte
		Dim s1, s2, s0 As String
		Dim P1, P2 As String
		Dim k As Integer

		j = 0
		Errcnt = 0
		Ertxt.Text = ""
		s1 = Trim(Txt5(0).Text)
		s2 = Trim(Txt5(1).Text)
		s0 = VB.Right(s1, 1)
		If s0 <> "*" And s0 <> "%" Then
			s0 = ""
		End If
		If s0 <> "" Then
			s1 = VB.Left(s1, Len(s1) - 1)
		End If

		If VB.Left(s1, 1) = "*" Then
			al = 1
			s1 = VB.Right(s1, Len(s1) - 1)
		Else
			al = 0
		End If

		j = 0

		' An empty search text changes nothing and returns 0.
		If s1 = "" Then Exit Function

		' Each edit is applied to the display row TNet(i) and mirrored to ONet through Ptbl,
		' keeping both copies in step.
		For i = 1 To Tend
			Select Case f
				Case 0
					'UPGRADE_WARNING: オブジェクト TNet().Sig の既定のプロパティを解決できませんでした。 詳細は、次を参照してください: 'ms-help://MS.VSCC.v100/dv_commoner/local/redirect.htm?keyword="6BA9B8D2-2A32-4B6E-8D36-44949974A5B4"'
					P1 = Trim(TNet(i).Sig)
					P2 = P1
					Moji_conv(P1, s1, s2, s0, al, Ayy)
					If Ayy <> "" Then
						P1 = Ayy
						' A result longer than the field limit (30 signal, 15 reference, 8 unit)
						' leaves the row unchanged and lists its row number and original value in
						' Ertxt.
						If Len(P1) > 30 Then
							Errcnt = 1
							Ertxt.Text = Ertxt.Text & Str(i) & vbTab & ResourcesGetString(3161) & P2 & vbCrLf
							GoTo Akiraame
						End If
						'UPGRADE_WARNING: オブジェクト TNet().Sig の既定のプロパティを解決できませんでした。 詳細は、次を参照してください: 'ms-help://MS.VSCC.v100/dv_commoner/local/redirect.htm?keyword="6BA9B8D2-2A32-4B6E-8D36-44949974A5B4"'
						TNet(i).Sig = P1
						'UPGRADE_WARNING: オブジェクト ONet(). の既定のプロパティを解決できませんでした。 詳細は、次を参照してください: 'ms-help://MS.VSCC.v100/dv_commoner/local/redirect.htm?keyword="6BA9B8D2-2A32-4B6E-8D36-44949974A5B4"'
						ONet(Ptbl(i)).Sig = P1
						j = j + 1
					End If

				Case 1
					'UPGRADE_WARNING: オブジェクト TNet().Ref の既定のプロパティを解決できませんでした。 詳細は、次を参照してください: 'ms-help://MS.VSCC.v100/dv_commoner/local/redirect.htm?keyword="6BA9B8D2-2A32-4B6E-8D36-44949974A5B4"'
					P1 = Trim(TNet(i).Ref)
					P2 = P1
					Moji_conv(P1, s1, s2, s0, al, Ayy)
					If Ayy <> "" Then
						P1 = Ayy
						If Len(P1) > 15 Then
							Errcnt = 1
							Ertxt.Text = Ertxt.Text & Str(i) & vbTab & ResourcesGetString(6302) & P2 & vbCrLf
							GoTo Akiraame
						End If
						'UPGRADE_WARNING: オブジェクト TNet().Ref の既定のプロパティを解決できませんでした。 詳細は、次を参照してください: 'ms-help://MS.VSCC.v100/dv_commoner/local/redirect.htm?keyword="6BA9B8D2-2A32-4B6E-8D36-44949974A5B4"'
						TNet(i).Ref = P1
						'UPGRADE_WARNING: オブジェクト ONet(). の既定のプロパティを解決できませんでした。 詳細は、次を参照してください: 'ms-help://MS.VSCC.v100/dv_commoner/local/redirect.htm?keyword="6BA9B8D2-2A32-4B6E-8D36-44949974A5B4"'
						ONet(Ptbl(i)).Ref = P1
						j = j + 1
					End If

				Case 2
					'UPGRADE_WARNING: オブジェクト TNet().Tan の既定のプロパティを解決できませんでした。 詳細は、次を参照してください: 'ms-help://MS.VSCC.v100/dv_commoner/local/redirect.htm?keyword="6BA9B8D2-2A32-4B6E-8D36-44949974A5B4"'
					P1 = Trim(TNet(i).Tan)
					P2 = P1
					Moji_conv(P1, s1, s2, s0, al, Ayy)
					If Ayy <> "" Then
						P1 = Ayy
						If Len(P1) > 8 Then
							Errcnt = 1
							Ertxt.Text = Ertxt.Text & Str(i) & vbTab & ResourcesGetString(5435) & P2 & vbCrLf
							GoTo Akiraame
						End If
						'UPGRADE_WARNING: オブジェクト TNet().Tan の既定のプロパティを解決できませんでした。 詳細は、次を参照してください: 'ms-help://MS.VSCC.v100/dv_commoner/local/redirect.htm?keyword="6BA9B8D2-2A32-4B6E-8D36-44949974A5B4"'
						TNet(i).Tan = P1
						'UPGRADE_WARNING: オブジェクト ONet(). の既定のプロパティを解決できませんでした。 詳細は、次を参照してください: 'ms-help://MS.VSCC.v100/dv_commoner/local/redirect.htm?keyword="6BA9B8D2-2A32-4B6E-8D36-44949974A5B4"'
						ONet(Ptbl(i)).Tan = P1
						j = j + 1
					End If
			End Select
Akiraame:
		Next i
		' When any row was skipped, the F16 panel holding Ertxt is shown at a fixed position next
		' to a message.
		If Errcnt <> 0 Then

			F16.Left = 200
			F16.Top = VB6.TwipsToPixelsY(2400)
			F16.Visible = True
			'UPGRADE_WARNING: オブジェクト ResourcesGetString() のデフォルト プロパティをより具体的なプロパティに解決できませんでした。 ヘルプについては、次のリンクをクリックしてください: 'ms-help://MS.VSCC.v100/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
			Call MsgBox(ResourcesGetString(4824), MsgBoxStyle.OkOnly, ResourcesGetString(1562))
		End If


		Allchange = j
		Exit Function


' Any runtime error here is fatal. If Hflg is set the user may save first, netinter.txt is
' deleted, and End terminates the application.
Num_err:
		'UPGRADE_WARNING: オブジェクト ResourcesGetString() のデフォルト プロパティをより具体的なプロパティに解決できませんでした。 ヘルプについては、次のリンクをクリックしてください: 'ms-help://MS.VSCC.v100/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
		Call MsgBox("Allchange " & Err().Number & ": " & ErrorToString(), MsgBoxStyle.OkOnly, ResourcesGetString(1562))

		If Hflg Then
			'UPGRADE_WARNING: オブジェクト ResourcesGetString() のデフォルト プロパティをより具体的なプロパティに解決できませんでした。 ヘルプについては、次のリンクをクリックしてください: 'ms-help://MS.VSCC.v100/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
			If MsgBox(ResourcesGetString(2116), MsgBoxStyle.YesNo, ResourcesGetString(5359)) = MsgBoxResult.Yes Then
				Call DiskSave()
			End If
		End If
		Call FileDelete(PUT_DIR & "netinter.txt")

		End
	End Function

End Class
