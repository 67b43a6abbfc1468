' Filters the ONet table by a Tan pattern into the TNet display buffer, copies NetT records into
' ONet, and checks and recomputes ONet entries against the placed parts in Play and the
' BoadFileModule tables. All state is shared through NetDef fields and form controls; nothing is
' passed between these routines directly. YUUKOU_Set and ZahyouCH resolve an entry the same way:
' its Ref picks a Play part, that part's Pix and flg pick a start/end range in BF_IX, and
' TanSearch looks up the Tan inside that range. TANset leaves Ptbl(j) holding the ONet index shown
' at TNet row j. Errors in TANset and ZahyouCH end the program, while YUUKOU_Set resumes after
' reporting them.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility
Imports Common
Imports DataSetLibrary.FilePackage
Partial Friend Class Netmain
	Inherits System.Windows.Forms.Form
	
	''' <summary>
	''' Pattern grammar after trimming: a trailing "*" asks for a substring or prefix match and a
	''' trailing "%" compares only the first part returned by MojiSep. A leading "*" removes the
	''' start-of-string requirement in "*" mode. Returns True only on the two early exits
	''' (wildcard-only pattern or no match). A successful filter falls through with the default
	''' False after rebuilding the display.
	''' </summary>
	Private Function TANset(ByRef s As String) As Boolean
		Dim xx As Byte
		Dim yy As String
		Dim mx As Short
		Dim clr As NetDef.TNETPARA
		Dim kk As Integer
		Dim t2 As String
		Dim s2 As String
		Dim t3 As String
		Dim t4 As String
		Dim kv As Object
		Dim j As Integer
		Dim X As Short
		
		t4 = "" : t2 = "" : s2 = "" : t3 = "" : clr = Nothing
		'UPGRADE_ISSUE: オブジェクト Err の既定プロパティを解決できませんでした。 詳細については、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6BA9B8D2-2A32-4B6E-8D36-44949974A5B4"' をクリックしてください。
		On Error GoTo Er_Renamed
		
		s2 = VB.Trim(s)
		' A pattern made only of wildcards selects nothing and leaves the current display
		' untouched.
		If s2 = "*" Or s2 = "%" Or s2 = "**" Or s2 = "*%" Then
			TANset = True
			Exit Function
		End If
		
		kv = s2
		' Only the last character sets the mode in yy; any other last character leaves yy empty,
		' so the pattern is compared exactly.
		yy = VB.Right(s2, 1)
		If yy <> "*" And yy <> "%" Then
			yy = ""
		End If
		If yy <> "" Then
			s2 = VB.Left(s2, Len(s2) - 1)
		End If
		
		' xx=1 allows the text to sit anywhere in Tan. It only has an effect in "*" mode, because
		' without a trailing "*" the stripped text is still compared exactly.
		If VB.Left(s2, 1) = "*" Then
			s2 = VB.Right(s2, Len(s2) - 1)
			xx = 1
		Else
			xx = 0
		End If
		
		j = 0
		For kk = 1 To NetDef.Dcnt
			t2 = VB.Trim(NetDef.ONet(kk).Tan)
			' In "%" mode the comparison uses only t3, the first piece MojiSep produces from Tan,
			' and then falls through to the exact test below.
			If yy = "%" Then
				NetDef.MojiSep(t2, t3, t4)
				t2 = t3
			End If

			' Example: "AB*" gives s2="AB", xx=0, so "AB12" passes and "XAB" fails the position-1
			' test. "*AB*" gives xx=1, so both pass. "*AB" has no trailing wildcard and needs Tan
			' to be exactly "AB".
			If yy = "*" Then
				mx = InStr(t2, s2)
				If mx < 1 Then GoTo tm_next
				'UPGRADE_WARNING: オブジェクト xx の既定プロパティを解決できませんでした。 詳細については、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6BA9B8D2-2A32-4B6E-8D36-44949974A5B4"' をクリックしてください。
				If xx = 0 And InStr(t2, s2) <> 1 Then GoTo tm_next
				GoTo ls_Renamed
			End If

			If t2 <> s2 Then GoTo tm_next

ls_Renamed:
			' kflg narrows the matches further. 1 keeps entries with SFLG<>0 and flg=1 (or any flg
			' other than 0 and 2). 2 does the same for SFLG<>1. 3, 4 and 5 keep flg equal to 1, 0
			' and 2 respectively. Any other value keeps everything.
			If NetDef.kflg <> 0 Then
				Select Case NetDef.kflg
					Case 1
						If NetDef.ONet(kk).SFLG = 0 Or NetDef.ONet(kk).flg = 0 Or NetDef.ONet(kk).flg = 2 Then
							GoTo tm_next
						End If

					Case 2
						If NetDef.ONet(kk).SFLG = 1 Or NetDef.ONet(kk).flg = 0 Or NetDef.ONet(kk).flg = 2 Then
							GoTo tm_next
						End If

					Case 3
						If NetDef.ONet(kk).flg = 1 Then
						Else
							GoTo tm_next
						End If

					Case 4
						If NetDef.ONet(kk).flg = 0 Then
						Else
							GoTo tm_next
						End If

					Case 5
						If NetDef.ONet(kk).flg = 2 Then
						Else
							GoTo tm_next
						End If
				End Select
			End If

			' Matches are packed from TNet(1) in ONet order, and Ptbl records each row's ONet
			' index so edits on a shown row can be mapped back.
			j = j + 1
			NetDef.TNet(j) = NetDef.ONet(kk)
			NetDef.Ptbl(j) = kk
tm_next:
		Next kk

		' With no match nothing is changed, and True is returned as in the wildcard-only case.
		If j = 0 Then
			TANset = True
			Exit Function
		End If

		' Grows all three arrays by one Msize step when fewer than Msize slots remain past Dcnt.
		' Only the new ONet slots are passed to Tclear.
		If NetDef.Dcnt + NetDef.Msize >= NetDef.Bufend Then
			NetDef.Bufend = NetDef.Bufend + NetDef.Msize
			ReDim Preserve NetDef.ONet(NetDef.Bufend)
			NetDef.Tclear(NetDef.Dcnt + 1, NetDef.Bufend)
			ReDim Preserve NetDef.TNet(NetDef.Bufend)
			ReDim Preserve NetDef.Ptbl(NetDef.Bufend)
		End If
		
		' Rows after the matches are blanked and numbered on from Dcnt+1. Example: Dcnt=10, j=3,
		' Bufend=20 gives TNet(4..20) cleared and Ptbl(4)=11 through Ptbl(20)=27.
		kk = NetDef.Dcnt + 1
		For mx = j + 1 To NetDef.Bufend
			NetDef.TNet(mx) = clr
			NetDef.Ptbl(mx) = kk
			kk = kk + 1
		Next mx

		'UPGRADE_WARNING: オブジェクト ken の既定プロパティを解決できませんでした。 詳細については、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6BA9B8D2-2A32-4B6E-8D36-44949974A5B4"' をクリックしてください。
		ken = kv
		' OLE colors are BGR, so &HC0C0C0 is light gray and &HFF is pure red; L4 alone is
		' highlighted.
		L2.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0C0C0)
		L3.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0C0C0)
		L4.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF)
		L5.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0C0C0)
		L6.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0C0C0)
		L7.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0C0C0)
		L8.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0C0C0)

		' Tend marks the end of the filtered view as the match count plus Msize spare rows.
		NetDef.Tend = j + NetDef.Msize
		NetDef.Disp = 3 : NetDef.Bufp = 1
		' Scrol stays 0 while the scroll value is reset to 1 and Adisp runs, and is set to 1
		' afterward.
		Scrol = 0 : VS1.Value = 1 : NetDef.Adisp()
		Scrol = 1 : VS1.SmallChange = 1
		X = VS1.SmallChange * 5
		VS1.Maximum = NetDef.Bufend
		VS1.Visible = True
		Exit Function

' Any error ends the whole application after showing the message. A save is offered only when Hflg
' is nonzero, and netinter.txt is deleted first.
Er_Renamed: 
		MsgBox("TANset " & Err.Number & ": " & ErrorToString, MsgBoxStyle.OkOnly, UpgradeUtility.ResourcesGetString(1562))
		If NetDef.Hflg <> 0 Then
			If MsgBox(UpgradeUtility.ResourcesGetString(2116), MsgBoxStyle.YesNo, UpgradeUtility.ResourcesGetString(5359)) = MsgBoxResult.Yes Then
				NetDef.DiskSave()
			End If
		End If
		FileUtility.FileDelete(PathUtility.PUT_DIR & "netinter.txt")
		End
	End Function
	
	''' <summary>
	''' Copies every NetT record from index 0 to Dcnt into ONet, taking the string fields from their
	''' *_String members.
	''' </summary>
	Private Sub NcopyT()
		Dim i As Integer
		
		' When Dcnt is 0, even index 0 is left uncopied.
		If NetDef.Dcnt = 0 Then Exit Sub
		
		For i = 0 To NetDef.Dcnt
			With NetDef.ONet(i)
				.STYP = NetDef.NetT(i).STYP
				.SFLG = NetDef.NetT(i).SFLG
				.GRP = NetDef.NetT(i).GRP_String
				.Sig = NetDef.NetT(i).SIG_String
				.clr = NetDef.NetT(i).clr
				.Ref = NetDef.NetT(i).ref_String
				.flg = NetDef.NetT(i).flg
				.X = NetDef.NetT(i).X
				.Y = NetDef.NetT(i).Y
				.TSYU = NetDef.NetT(i).TSYU
				.MAXV = NetDef.NetT(i).MAXV
				.PR_TN = NetDef.NetT(i).PR_TN
				.Tan = NetDef.NetT(i).TAN_String
				.MINL = NetDef.NetT(i).MINL
				.MAXL = NetDef.NetT(i).MAXL
				.W_DC = NetDef.NetT(i).W_DC
				.seq = NetDef.NetT(i).seq
				.SATR = NetDef.NetT(i).SATR_String
				.PSWAPG = NetDef.NetT(i).PSWAPG
				.SGRP2 = NetDef.NetT(i).SGRP2
				.UseVia = NetDef.NetT(i).UseVia
			End With
		Next i
	End Sub
	
	''' <summary>
	''' Sets flg on every ONet entry from 0 to Dcnt: 1 when its Ref names a Play part and TanSearch
	''' finds its Tan in that part's range, 0 otherwise. Entries with flg=2 are never changed.
	''' </summary>
	Private Sub YUUKOU_Set()
		
		Dim kk, p, sp, ep, jp, cnt As Integer
		Dim D2 As Boolean
		Dim k As Integer
		
		
		'UPGRADE_ISSUE: オブジェクト Err の既定プロパティを解決できませんでした。 詳細については、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6BA9B8D2-2A32-4B6E-8D36-44949974A5B4"' をクリックしてください。
		On Error GoTo Er_Renamed
		
		If NetDef.Dcnt = 0 Then Exit Sub
		'UPGRADE_WARNING: オブジェクト Screen.MousePointer の既定プロパティを解決できませんでした。 詳細については、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6BA9B8D2-2A32-4B6E-8D36-44949974A5B4"' をクリックしてください。
		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

		For cnt = 0 To NetDef.Dcnt
			' D2 records a successful lookup. Only the first Play part with an equal trimmed Ref
			' is tried, because every branch inside the If leaves the loop.
			D2 = False
			For kk = 0 To Parts - 1
				'UPGRADE_WARNING: オブジェクト Play().Ref の既定プロパティを解決できませんでした。 詳細については、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6BA9B8D2-2A32-4B6E-8D36-44949974A5B4"' をクリックしてください。
				If String.Compare(Trim(NetDef.ONet(cnt).Ref), Trim(Play(kk).Ref)) = 0 Then
					' A Tan containing any non-digit is given jp=-9999 so Val cannot turn "12A"
					' into 12. An empty Tan does not match the Like pattern and gets Val("")=0.
					jp = Val(NetDef.ONet(cnt).Tan)
					'UPGRADE_WARNING: オブジェクト ONet().Tan の既定プロパティを解決できませんでした。 詳細については、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6BA9B8D2-2A32-4B6E-8D36-44949974A5B4"' をクリックしてください。
					If Trim(NetDef.ONet(cnt).Tan) Like "*[!0-9]*" Then jp = -9999
					'UPGRADE_WARNING: オブジェクト Play().Pix の既定プロパティを解決できませんでした。 詳細については、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6BA9B8D2-2A32-4B6E-8D36-44949974A5B4"' をクリックしてください。
					p = Play(kk).Pix
					' Play(kk).flg selects which of the two ranges stored for the part's Pix is
					' searched.
					sp = BoadFileModule.BF_IX(p).SP(Play(kk).flg)
					ep = BoadFileModule.BF_IX(p).EP(Play(kk).flg)
					' An empty range counts as not found, so the entry falls back to flg 0.
					If (sp = ep) Then Exit For

					' Here a True result from TanSearch means the Tan was not found.
					If TanSearch(k, sp, ep, jp, Trim(NetDef.ONet(cnt).Tan)) Then Exit For
					'UPGRADE_WARNING: オブジェクト ONet().flg の既定プロパティを解決できませんでした。 詳細については、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6BA9B8D2-2A32-4B6E-8D36-44949974A5B4"' をクリックしてください。
					If NetDef.ONet(cnt).flg <> 2 Then NetDef.ONet(cnt).flg = 1
					D2 = True
					Exit For
				End If
			Next kk

			'UPGRADE_WARNING: オブジェクト ONet().flg の既定プロパティを解決できませんでした。 詳細については、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6BA9B8D2-2A32-4B6E-8D36-44949974A5B4"' をクリックしてください。
			If NetDef.ONet(cnt).flg <> 2 And Not D2 Then NetDef.ONet(cnt).flg = 0
		Next cnt

		'UPGRADE_WARNING: オブジェクト Screen.MousePointer の既定プロパティを解決できませんでした。 詳細については、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6BA9B8D2-2A32-4B6E-8D36-44949974A5B4"' をクリックしてください。
		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
		Exit Sub

Er_Renamed: 
		' Resume Next continues with the statement after the failing one, so the remaining entries
		' are still processed.
		MsgBox("YUUKOU_Set ,Err= " & Err.Number & ": " & ErrorToString, MsgBoxStyle.OkOnly, UpgradeUtility.ResourcesGetString(1562))
		'UPGRADE_ISSUE: オブジェクト Err の既定プロパティを解決できませんでした。 詳細については、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6BA9B8D2-2A32-4B6E-8D36-44949974A5B4"' をクリックしてください。
		Resume Next
	End Sub
	
	''' <summary>
	''' Recomputes X, Y and TSYU for ONet entries 1 to Dcnt from the placed part and the BTF_DT
	''' record of its Tan. Entries that cannot be resolved are zeroed and listed in Ertxt, which is
	''' shown in the F16 panel.
	''' </summary>
	Private Sub ZahyouCH()
		Dim cnt, sp, ep, p, jp, st, i, n As Integer
		Dim a As Double
		Dim r As Double
		Dim a2 As String
		Dim hg, rf As String
		Dim ng As Byte

		'UPGRADE_ISSUE: オブジェクト Err の既定プロパティを解決できませんでした。 詳細については、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6BA9B8D2-2A32-4B6E-8D36-44949974A5B4"' をクリックしてください。
		On Error GoTo Er_Renamed

		Click_Renamed = 0
		Reset_Renamed()
		a2 = ""

		' Click_Renamed and Reset_Renamed always run, even when Dcnt=0 or Kexe<>0 then ends the
		' routine.
		If NetDef.Dcnt = 0 Or Kexe <> 0 Then Exit Sub
		' A filtered view or an active kflg filter requires a Yes from the user before all entries
		' are rewritten.
		If NetDef.Disp <> 0 Or NetDef.kflg <> 0 Then
			If MsgBox(UpgradeUtility.ResourcesGetString(5195), MsgBoxStyle.YesNo, UpgradeUtility.ResourcesGetString(5971)) = MsgBoxResult.No Then Exit Sub
		End If
		'UPGRADE_WARNING: オブジェクト Screen.MousePointer の既定プロパティを解決できませんでした。 詳細については、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6BA9B8D2-2A32-4B6E-8D36-44949974A5B4"' をクリックしてください。
		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
		'UPGRADE_WARNING: オブジェクト F1.Enabled の既定プロパティを解決できませんでした。 詳細については、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6BA9B8D2-2A32-4B6E-8D36-44949974A5B4"' をクリックしてください。
		F1.Enabled = False
		'UPGRADE_WARNING: オブジェクト F2.Enabled の既定プロパティを解決できませんでした。 詳細については、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6BA9B8D2-2A32-4B6E-8D36-44949974A5B4"' をクリックしてください。
		F2.Enabled = False
		'UPGRADE_WARNING: オブジェクト F11.Enabled の既定プロパティを解決できませんでした。 詳細については、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6BA9B8D2-2A32-4B6E-8D36-44949974A5B4"' をクリックしてください。
		F11.Enabled = False
		'UPGRADE_WARNING: オブジェクト F14.Enabled の既定プロパティを解決できませんでした。 詳細については、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6BA9B8D2-2A32-4B6E-8D36-44949974A5B4"' をクリックしてください。
		F14.Enabled = False
		ng = 0


		'UPGRADE_WARNING: オブジェクト Ertxt.text の既定プロパティを解決できませんでした。 詳細については、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6BA9B8D2-2A32-4B6E-8D36-44949974A5B4"' をクリックしてください。
		Ertxt.Text = UpgradeUtility.ResourcesGetString(28) & vbCrLf & vbCrLf

		For cnt = 1 To NetDef.Dcnt
			'UPGRADE_WARNING: オブジェクト ONet().Ref の既定プロパティを解決できませんでした。 詳細については、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6BA9B8D2-2A32-4B6E-8D36-44949974A5B4"' をクリックしてください。
			rf = Trim(NetDef.ONet(cnt).Ref)
			'UPGRADE_WARNING: オブジェクト ONet().Tan の既定プロパティを解決できませんでした。 詳細については、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6BA9B8D2-2A32-4B6E-8D36-44949974A5B4"' をクリックしてください。
			hg = Trim(NetDef.ONet(cnt).Tan)
			If rf = "" Or hg = "" Then GoTo Zk

			' a2 and n cache the last resolved Ref and its Play index, so consecutive entries for
			' the same part skip the linear search. a2 is only updated after a successful search.
			If rf <> a2 Then
				For sp = 0 To Parts - 1
					'UPGRADE_WARNING: オブジェクト Play().Ref の既定プロパティを解決できませんでした。 詳細については、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6BA9B8D2-2A32-4B6E-8D36-44949974A5B4"' をクリックしてください。
					If Trim(Play(sp).Ref) = rf Then GoTo zw
				Next sp
				GoTo Zk
			Else
				sp = n
			End If
zw:
			a2 = rf
			n = sp
			' Unlike YUUKOU_Set, jp here is plain Val(hg), so a Tan such as "12A" is searched with
			' 12 alongside the text.
			jp = Val(hg)
			'UPGRADE_WARNING: オブジェクト Play().Pix の既定プロパティを解決できませんでした。 詳細については、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6BA9B8D2-2A32-4B6E-8D36-44949974A5B4"' をクリックしてください。
			p = Play(sp).Pix

			'UPGRADE_WARNING: オブジェクト Play().flg の既定プロパティを解決できませんでした。 詳細については、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6BA9B8D2-2A32-4B6E-8D36-44949974A5B4"' をクリックしてください。
			If Play(sp).flg = 0 Then
				st = BoadFileModule.BF_IX(p).SP(0)
				ep = BoadFileModule.BF_IX(p).EP(0)
				' A start of -1 or an empty range sends the entry to the unresolved list.
				If st = -1 Or st = ep Then GoTo Zk
			Else
				st = BoadFileModule.BF_IX(p).SP(1)
				ep = BoadFileModule.BF_IX(p).EP(1)
				If st = -1 Or st = ep Then GoTo Zk
			End If

			If TanSearch(i, st, ep, jp, hg) Then GoTo Zk

			' The angle of the BTF_DT offset R is measured from the +X axis. A near-zero vector
			' gives 0, and a near-zero R(0) gives ±π/2 by the sign of R(1), so Atan2 only sees
			' clearly nonzero R(0).
			If Math.Abs(BoadFileModule.BTF_DT(i).R(0)) < 0.0001 And Math.Abs(BoadFileModule.BTF_DT(i).R(1)) < 0.0001 Then
				a = 0
			Else
				If Math.Abs(BoadFileModule.BTF_DT(i).R(0)) < 0.0001 Then
					If BoadFileModule.BTF_DT(i).R(1) > 0 Then
						a = Math.PI / 2
					Else
						a = -Math.PI / 2
					End If
				Else
					a = Math.Atan2(BoadFileModule.BTF_DT(i).R(1), BoadFileModule.BTF_DT(i).R(0))
				End If
			End If


			'UPGRADE_WARNING: オブジェクト Play().flg の既定プロパティを解決できませんでした。 詳細については、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6BA9B8D2-2A32-4B6E-8D36-44949974A5B4"' をクリックしてください。
			If Play(sp).flg = 0 Then
				' Ang is added to a radian value, so it is treated as radians. For parts with
				' flg<>0 the rotation is applied in the opposite direction.
				a = a + Play(sp).Ang
			Else
				a = a - Play(sp).Ang
			End If

			' Example: R=(3,4), xy=(100,50). flg=0 with Ang=0 gives a≈0.9273, r=5, X=103, Y=54.
			' flg=1 with Ang=π/2 gives a≈-0.6435, X=100+5·0.8=104, Y=50-5·0.6=47.
			r = Math.Sqrt(BoadFileModule.BTF_DT(i).R(0) * BoadFileModule.BTF_DT(i).R(0) + BoadFileModule.BTF_DT(i).R(1) * BoadFileModule.BTF_DT(i).R(1))
			'UPGRADE_WARNING: オブジェクト Play().xy の既定プロパティを解決できませんでした。 詳細については、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6BA9B8D2-2A32-4B6E-8D36-44949974A5B4"' をクリックしてください。
			'UPGRADE_WARNING: オブジェクト ONet().X の既定プロパティを解決できませんでした。 詳細については、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6BA9B8D2-2A32-4B6E-8D36-44949974A5B4"' をクリックしてください。
			NetDef.ONet(cnt).X = Play(sp).xy(0) + r * Math.Cos(a)
			'UPGRADE_WARNING: オブジェクト Play().xy の既定プロパティを解決できませんでした。 詳細については、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6BA9B8D2-2A32-4B6E-8D36-44949974A5B4"' をクリックしてください。
			'UPGRADE_WARNING: オブジェクト ONet().Y の既定プロパティを解決できませんでした。 詳細については、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6BA9B8D2-2A32-4B6E-8D36-44949974A5B4"' をクリックしてください。
			NetDef.ONet(cnt).Y = Play(sp).xy(1) + r * Math.Sin(a)

			' TSYU takes the L value only for BTF_DT records of typ 2; every other type stores 0.
			If BoadFileModule.BTF_DT(i).typ = 2 Then
				'UPGRADE_WARNING: オブジェクト ONet().TSYU の既定プロパティを解決できませんでした。 詳細については、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6BA9B8D2-2A32-4B6E-8D36-44949974A5B4"' をクリックしてください。
				NetDef.ONet(cnt).TSYU = BoadFileModule.BTF_DT(i).L
			Else
				'UPGRADE_WARNING: オブジェクト ONet().TSYU の既定プロパティを解決できませんでした。 詳細については、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6BA9B8D2-2A32-4B6E-8D36-44949974A5B4"' をクリックしてください。
				NetDef.ONet(cnt).TSYU = 0
			End If
			GoTo ze
' Unresolved entries lose their coordinates and are written to Ertxt as Sig, Ref and Tan separated
' by tabs; ng marks that at least one failed.
Zk:
			'UPGRADE_WARNING: オブジェクト ONet().X の既定プロパティを解決できませんでした。 詳細については、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6BA9B8D2-2A32-4B6E-8D36-44949974A5B4"' をクリックしてください。
			NetDef.ONet(cnt).X = 0
			'UPGRADE_WARNING: オブジェクト ONet().Y の既定プロパティを解決できませんでした。 詳細については、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6BA9B8D2-2A32-4B6E-8D36-44949974A5B4"' をクリックしてください。
			NetDef.ONet(cnt).Y = 0
			'UPGRADE_WARNING: オブジェクト ONet().TSYU の既定プロパティを解決できませんでした。 詳細については、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6BA9B8D2-2A32-4B6E-8D36-44949974A5B4"' をクリックしてください。
			NetDef.ONet(cnt).TSYU = 0
			'UPGRADE_WARNING: オブジェクト Ertxt.text の既定プロパティを解決できませんでした。 詳細については、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6BA9B8D2-2A32-4B6E-8D36-44949974A5B4"' をクリックしてください。
			Ertxt.Text = Ertxt.Text & NetDef.ONet(cnt).Sig & vbTab & NetDef.ONet(cnt).Ref & vbTab & NetDef.ONet(cnt).Tan & vbCrLf
			ng = 1
ze:
		Next cnt
		' Hflg is set after every full pass, even when some entries failed.
		NetDef.Hflg = 1

		'UPGRADE_WARNING: オブジェクト Screen.MousePointer の既定プロパティを解決できませんでした。 詳細については、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6BA9B8D2-2A32-4B6E-8D36-44949974A5B4"' をクリックしてください。
		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
		AllDisp()
		' After a failure, F1, F2, F11 and F14 stay disabled and the F16 list is shown. They are
		' re-enabled only when every entry resolved.
		If ng <> 0 Then
			'UPGRADE_WARNING: オブジェクト F16.Left の既定プロパティを解決できませんでした。 詳細については、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6BA9B8D2-2A32-4B6E-8D36-44949974A5B4"' をクリックしてください。
			F16.Left = 200
			'UPGRADE_WARNING: オブジェクト F16.Top の既定プロパティを解決できませんでした。 詳細については、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6BA9B8D2-2A32-4B6E-8D36-44949974A5B4"' をクリックしてください。
			F16.Top = VB6.TwipsToPixelsY(2400)
			'UPGRADE_WARNING: オブジェクト F16.Visible の既定プロパティを解決できませんでした。 詳細については、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6BA9B8D2-2A32-4B6E-8D36-44949974A5B4"' をクリックしてください。
			F16.Visible = True

			MsgBox(UpgradeUtility.ResourcesGetString(6364), MsgBoxStyle.OkOnly, UpgradeUtility.ResourcesGetString(1562))
		Else
			MsgBox(UpgradeUtility.ResourcesGetString(6361), MsgBoxStyle.OkOnly, UpgradeUtility.ResourcesGetString(5359))
			'UPGRADE_WARNING: オブジェクト F1.Enabled の既定プロパティを解決できませんでした。 詳細については、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6BA9B8D2-2A32-4B6E-8D36-44949974A5B4"' をクリックしてください。
			F1.Enabled = True
			'UPGRADE_WARNING: オブジェクト F2.Enabled の既定プロパティを解決できませんでした。 詳細については、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6BA9B8D2-2A32-4B6E-8D36-44949974A5B4"' をクリックしてください。
			F2.Enabled = True
			'UPGRADE_WARNING: オブジェクト F11.Enabled の既定プロパティを解決できませんでした。 詳細については、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6BA9B8D2-2A32-4B6E-8D36-44949974A5B4"' をクリックしてください。
			F11.Enabled = True
			'UPGRADE_WARNING: オブジェクト F14.Enabled の既定プロパティを解決できませんでした。 詳細については、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6BA9B8D2-2A32-4B6E-8D36-44949974A5B4"' をクリックしてください。
			F14.Enabled = True
		End If
		Exit Sub

' Unlike the normal path, this handler resets the cursor but does not re-enable F1, F2, F11 or F14
' before the program ends.
Er_Renamed:
		'UPGRADE_WARNING: オブジェクト Screen.MousePointer の既定プロパティを解決できませんでした。 詳細については、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6BA9B8D2-2A32-4B6E-8D36-44949974A5B4"' をクリックしてください。
		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
		MsgBox(UpgradeUtility.ResourcesGetString(5437) & Err.Number & ": " & ErrorToString, MsgBoxStyle.OkOnly, UpgradeUtility.ResourcesGetString(1562))
		If NetDef.Hflg <> 0 Then
			If MsgBox(UpgradeUtility.ResourcesGetString(2116), MsgBoxStyle.YesNo, UpgradeUtility.ResourcesGetString(5359)) = MsgBoxResult.Yes Then
				NetDef.DiskSave()
			End If
		End If
		FileUtility.FileDelete(PathUtility.PUT_DIR & "netinter.txt")
		End
	End Sub
	
	Private Sub DataX2_Click(ByRef Index As Short)

	End Sub
	
	''' <summary>
	''' Only hides the F16 panel that ZahyouCH shows; buttons that ZahyouCH left disabled stay
	''' disabled.
	''' </summary>
	Private Sub Ertxt_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Ertxt.DoubleClick
		'UPGRADE_WARNING: オブジェクト F16.Visible の既定プロパティを解決できませんでした。 詳細については、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6BA9B8D2-2A32-4B6E-8D36-44949974A5B4"' をクリックしてください。
		F16.Visible = False
	End Sub
End Class
