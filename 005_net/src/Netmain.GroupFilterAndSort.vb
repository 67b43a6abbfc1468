' Filters, colors, sorts and checks the net records kept in NetDef.ONet for the Netmain form.
' GRPset copies the ONet rows whose GRP matches a wildcard pattern into TNet and stores each
' copy's ONet index in Ptbl, then redraws through NetDef.Adisp. Oterset later uses that Ptbl link
' to write edits of a TNet row back to ONet. GRPcol_Set colors each Sig matching the GRPcol
' pattern, and OnePointCK checks SGRP2 numbers across Sig names; both treat only adjacent ONet
' rows with equal Sig as one net. After an error, GRPcol_Set and GRPset end the program; Ktos,
' Netsort and Oterset report the error and resume, and OnePointCK ignores errors.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility
Partial Friend Class Netmain
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' Applies color col to the nets chosen by the GRPcol pattern. A matching Sig either updates
	''' its NetCol entry or gets a new entry through NetDef.AddNetColor.
	''' </summary>
	Private Function GRPcol_Set(ByRef col As Integer) As Boolean
		
		On Error GoTo EEEE
		
		Dim c As Byte
		Dim allflg As Byte
		Dim hh As String = ""
		Dim s As String
		Dim m As Short
		Dim i As Integer
		Dim b As String = ""
		Dim rest As String = ""
		Dim rec As String
		Dim count As Integer
		Dim tmem As String
		s = Trim(GRPcol)
		
		' These patterns leave every color unchanged and return True at once.
		If s = "%" Or s = "**" Or s = "*%" Then
			GRPcol_Set = True
			Exit Function
		End If
		
		' A bare "*" selects every Sig. Otherwise a trailing "*" or "%" is kept in hh and cut off,
		' and a leading "*" is cut off with c = 1. Example: "*CLK*" gives s = "CLK", hh = "*", c =
		' 1.
		If s = "*" Then
			allflg = 1
		Else
			allflg = 0
			hh = VB.Right(s, 1)
			If hh <> "*" And hh <> "%" Then
				hh = ""
			End If
			If hh <> "" Then
				s = VB.Left(s, Len(s) - 1)
			End If
			If VB.Left(s, 1) = "*" Then
				s = VB.Right(s, Len(s) - 1)
				c = 1
			Else
				c = 0
			End If
		End If
		
		count = 0
		tmem = ""
        ' tmem holds the previous Sig, so a run of adjacent rows with one Sig is handled once. The
        ' same Sig appearing again after another name is handled again.
        For i = 1 To NetDef.Dcnt
            rec = Trim(NetDef.ONet(i).Sig)
            If tmem <> rec Then
                tmem = rec
                If allflg = 0 Then
                    ' With a "%" suffix, only the part MojiSep returns in b is compared with s.
                    If hh = "%" Then
                        MojiSep(rec, b, rest)
                        rec = b
                    End If
                    ' With a "*" suffix, s must occur in rec: anywhere when c = 1, at the start
                    ' when c = 0. Example: s = "CLK" and rec = "SYSCLK" pass only with c = 1.
                    If hh = "*" Then
                        m = InStr(rec, s)
                        If m < 1 Then
                            GoTo SKIP_GRP
                        Else
                            If c = 0 And InStr(rec, s) <> 1 Then
                                GoTo SKIP_GRP
                            End If
                        End If
                        GoTo SKIPa
                    End If
                    ' With no suffix, or with a "%" suffix after the MojiSep cut, the match must
                    ' be exact. A leading "*" is still stripped, but it only widens the match
                    ' together with a "*" suffix.
                    If rec <> s Then
                        GoTo SKIP_GRP
                    End If
' rec is reloaded so the full trimmed Sig, not the MojiSep part, is what gets the color.
SKIPa:              rec = Trim(NetDef.ONet(i).Sig)
                End If
                ' Entries 1 through Coln - 1 are scanned. The first with the same SIG takes the
                ' new color, and the row is finished.
                For m = 1 To NetDef.Coln - 1
                    If Trim(NetDef.NetCol(m).SIG) = rec Then
                        NetDef.NetCol(m).col = col
                        GoTo SKIP_GRP
                    End If
                Next 
                
                ' No entry matched, so a new color entry is added for this Sig.
                Call NetDef.AddNetColor(col, rec)
            End If
SKIP_GRP: 
        Next 
		
		If count = 0 Then
			GRPcol_Set = True
		Else
			GRPcol_Set = False
		End If
		
		Exit Function
		
' On any error: report it, offer DiskSave when Hflg is set, delete netinter.txt in PUT_DIR, and
' then End stops the whole program.
EEEE: 
        MsgBox("GRPcol_Set " & Err.Number & ": " & ErrorToString, MsgBoxStyle.OkOnly, Common.UpgradeUtility.ResourcesGetString(1562))
        If Hflg Then
            If MsgBox(Common.UpgradeUtility.ResourcesGetString(2116), MsgBoxStyle.YesNo, Common.UpgradeUtility.ResourcesGetString(5359)) = MsgBoxResult.Yes Then Call DiskSave()
        End If
        Common.FileUtility.FileDelete(Common.PathUtility.PUT_DIR & "netinter.txt")
		End
		
	End Function
	
	''' <summary>
	''' Builds the TNet view from the ONet rows whose GRP matches s and that pass kflg, then
	''' redraws. It returns True for a match-all pattern or when nothing matched, leaving the view
	''' as it was. After a redraw the function value is never assigned, so the result is False.
	''' </summary>
	Private Function GRPset(ByRef s As String) As Boolean
		
		On Error GoTo EEEE
		
		Dim c As Byte
		Dim hh As String
		Dim m As Short
		Dim i As Integer
		Dim count As Integer
		Dim j As Integer
		Dim rec As String
		Dim wk As String
		wk = s
		
		' Match-all patterns change nothing.
		If wk = "*" Or wk = "%" Or wk = "**" Or wk = "*%" Then
            GRPset = True
            Exit Function
		End If
		
        hh = wk
		
		' A trailing "*" or "%" is removed, but only "*" stays in hh, so a "%" suffix becomes an
		' exact match on the shortened text. Example: "PWR%" matches only GRP = "PWR".
		hh = VB.Right(wk, 1)
		
		If hh <> "*" And hh <> "%" Then
			hh = ""
		End If
		If hh <> "" Then
			wk = VB.Left(wk, Len(wk) - 1)
		End If
		If hh = "%" Then
			hh = ""
		End If
		' A leading "*" sets c = 1, which matters only with a "*" suffix. "*A*" matches any GRP
		' containing A, while "A*" matches only GRP values starting with A.
		If VB.Left(wk, 1) = "*" Then
			wk = VB.Right(wk, Len(wk) - 1)
			c = 1
		Else
			c = 0
		End If
		
		count = 0
        For j = 1 To NetDef.Dcnt
            rec = Trim(NetDef.ONet(j).GRP)
            If hh = "*" Then
                m = InStr(rec, wk)
                If m < 1 Then
                    GoTo SKIP_GRP02
                Else
                    If c = 0 And InStr(rec, wk) <> 1 Then
                        GoTo SKIP_GRP02
                    End If
                    GoTo SKIPa
                End If
            End If
            If rec <> wk Then
                GoTo SKIP_GRP02
            End If
SKIPa: 
            ' kflg narrows the rows further. Value 1 keeps SFLG other than 0, and 2 keeps SFLG
            ' other than 1, both only when flg is neither 0 nor 2. Values 3, 4 and 5 keep flg = 1,
            ' 0 and 2. Zero and any other value keep all rows.
            If kflg Then
                Select Case kflg
                    Case 1
                        If NetDef.ONet(j).SFLG = 0 Or NetDef.ONet(j).flg = 0 Or NetDef.ONet(j).flg = 2 Then
                            GoTo SKIP_GRP02
                        End If
                    Case 2
                        If NetDef.ONet(j).SFLG = 1 Or NetDef.ONet(j).flg = 0 Or NetDef.ONet(j).flg = 2 Then
                            GoTo SKIP_GRP02
                        End If
                    Case 3
                        If NetDef.ONet(j).flg = 1 Then
                        Else
                            GoTo SKIP_GRP02
                        End If
                    Case 4
                        If NetDef.ONet(j).flg = 0 Then
                        Else
                            GoTo SKIP_GRP02
                        End If
                    Case 5
                        If NetDef.ONet(j).flg = 2 Then
                        Else
                            GoTo SKIP_GRP02
                        End If
                    Case Else
                End Select
            End If
SKIP_GRP: 
            ' TNet fills from index 1 in ONet order. Ptbl(count) = j lets a later edit of TNet
            ' reach the right ONet row.
            count += 1
            NetDef.TNet(count) = NetDef.ONet(j)
            NetDef.Ptbl(count) = j
SKIP_GRP02: 
        Next 
		
		' With no match, TNet, ken and the display are left untouched.
		If count = 0 Then
            GRPset = True
            Exit Function
		End If
		
		' ken keeps the pattern as given. In OLE colors &HC0C0C0 is light gray and &HFF is red, so
		' L6 becomes red and the others gray.
		ken = s
		L2.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0C0C0)
		L3.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0C0C0)
		L4.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0C0C0)
		L5.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0C0C0)
		L6.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF)
		L7.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0C0C0)
		L8.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0C0C0)
        ' Tend bounds the TNet rows used later, for example by the loop in Oterset. Scrol is 0
        ' while VS1.Value is reset to 1 and NetDef.Adisp redraws, and it is set back to 1
        ' afterwards.
        Tend = count
        Disp = 5
		Bufp = 1
		Scrol = 0
		VS1.Value = 1
        Call NetDef.Adisp()
		Scrol = 1
        ' VS1 is shown only when more rows matched than Hcnt.
        If count <= Hcnt Then
            VS1.Visible = False
        Else
            VS1.Visible = True
        End If
		Exit Function
		
EEEE: 
        MsgBox("GRPset : " & Err.Number & ": " & ErrorToString, MsgBoxStyle.OkOnly, Common.UpgradeUtility.ResourcesGetString(1562))
        If Hflg Then
            If MsgBox(Common.UpgradeUtility.ResourcesGetString(2116), MsgBoxStyle.YesNo, Common.UpgradeUtility.ResourcesGetString(5359)) = MsgBoxResult.Yes Then Call DiskSave()
        End If
        Common.FileUtility.FileDelete(Common.PathUtility.PUT_DIR & "netinter.txt")
		End
		
	End Function
	
	''' <summary>
	''' Turns the first j bytes of B into a string, two bytes at a time. A pair with a nonzero
	''' second byte is appended as both bytes through ChrB; otherwise only the first byte is
	''' appended through Chr. Example: B = {65, 0, 66, 0} with j = 4 gives "AB". B must have an
	''' element at each index d + 1 reached.
	''' </summary>
	Private Function Ktos(ByRef B() As Byte, ByRef j As Short) As String
		
		On Error GoTo EEEE
		
		Dim d As Short
		Dim a As String
		a = ""
		For d = 0 To j - 1 Step 2
			If B(d + 1) Then
				a = a & Common.UpgradeUtility.ChrB(B(d)) & Common.UpgradeUtility.ChrB(B(d + 1))
			Else
				a = a & Chr(B(d))
			End If
		Next 
		Ktos = a
		Exit Function
' The error is reported and execution continues at the next statement, so a partial string can
' come back.
EEEE: 
		MsgBox("KtoS " & Err.Number & ": " & ErrorToString, MsgBoxStyle.OkOnly, Common.UpgradeUtility.ResourcesGetString(1562))
		Resume Next
	End Function
	
	''' <summary>
	''' Sorts ONet rows 1 to n in place with a comb sort. With f = 0 it first builds STYP2, Sig2,
	''' ref2 and TAN2, then orders by STYP2, Sig2, STYP descending, ref2 and TAN2. With f nonzero it
	''' orders by the stored Sig2, then X, then Y, without recomputing Sig2.
	''' </summary>
	Private Sub Netsort(ByRef f As Short)
		
		Dim i As Integer
		Dim j As Integer
		Dim n As Integer
		Dim w As Integer
		Dim k As Integer
		Dim snm As New VB6.FixedLengthString(12)
		Dim rec As New VB6.FixedLengthString(12)
		Dim snm2(11) As Byte
		Dim rec2(11) As Byte
		Dim tmem(11) As Byte
		Dim tmem2(11) As Byte
		Dim ZOK As Byte
		Dim [nothing] As Integer
		
		On Error GoTo EEEE
		
		Sortf = 1
		
		If Dcnt < 2 Then
			Exit Sub
		End If
		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
		n = Dcnt
		' A last row whose Sig, Ref and Tan are all blank is kept out of the sort and stays at the
		' end.
		If Trim(NetDef.ONet(Dcnt).Sig) = "" And Trim(NetDef.ONet(Dcnt).Ref) = "" And Trim(NetDef.ONet(Dcnt).Tan) = "" Then
			n = n - 1
		End If
		If f Then
		Else
			Dim pcnt As Short
			Dim wtbl() As Net_TYPE
            pcnt = 0
            ReDim wtbl(18000)
            ' Each row is ranked by STYP: 0 gives 3, 2 or above 39 gives 2, and the rest give 1.
            ' wtbl keeps one entry per Sig with the smallest rank seen, so every row of that Sig
            ' shares it. Example: rows with STYP 0 and 12 both get STYP2 = 1.
            For j = 1 To n
                If ONet(j).STYP = 0 Then
                    ZOK = 3
                ElseIf ONet(j).STYP = 2 Or ONet(j).STYP > 39 Then
                    ZOK = 2
                Else
                    ZOK = 1
                End If
                For w = 1 To pcnt
                    If wtbl(w).snm = ONet(j).Sig Then
                        If ZOK < wtbl(w).ZOK Then
                            wtbl(w).ZOK = ZOK
                        End If
                        GoTo SKIP_TSET
                    End If
                Next
                pcnt += 1
                wtbl(pcnt).snm = ONet(j).Sig
                wtbl(pcnt).ZOK = ZOK
SKIP_TSET: 
            Next
            For j = 1 To n
                ' Sig2, ref2 and TAN2 are the Refcnv2 forms of Sig, Ref and Tan, and they are the
                ' values the sort compares.
                ONet(j).Sig2 = Refcnv2(ONet(j).Sig)
                For w = 1 To pcnt
                    If wtbl(w).snm = ONet(j).Sig Then
                        ONet(j).STYP2 = wtbl(w).ZOK
                        Exit For
                    End If
                Next
                ONet(j).ref2 = Refcnv2(ONet(j).Ref)
                ONet(j).TAN2 = Refcnv2(ONet(j).Tan)
            Next j
            ReDim wtbl(0)
            Dim c As NetDef.TNETPARA
            ' The gap shrinks by a factor of 1.3 down to 1, and passes repeat until a gap-1 pass
            ' makes no swap. Example: n = 10 gives gaps 7, 5, 3, 2, 1, 1, and so on.
            i = n
            Do 
                i = Int(i / 1.3)
                If i < 1 Then
                    i = 1
                End If
                w = 0
                [nothing] = n - i
                For j = 1 To [nothing]
                    k = j + i
                    If ONet(j).STYP2 > ONet(k).STYP2 Then
                        c = ONet(j)
                        ONet(j) = ONet(k)
                        ONet(k) = c
                        w = w + 1
                    Else
                        If ONet(j).STYP2 = ONet(k).STYP2 Then
                            If ONet(j).Sig2 > ONet(k).Sig2 Then
                                c = ONet(j)
                                ONet(j) = ONet(k)
                                ONet(k) = c
                                w = w + 1
                            Else
                                If ONet(j).Sig2 = ONet(k).Sig2 Then
                                    ' Within one Sig2, the row with the larger STYP comes first.
                                    If ONet(j).STYP < ONet(k).STYP Then
                                        c = ONet(j)
                                        ONet(j) = ONet(k)
                                        ONet(k) = c
                                        w = w + 1
                                    Else
                                        If ONet(j).STYP = ONet(k).STYP Then
                                            If ONet(j).ref2 > ONet(k).ref2 Then
                                                c = ONet(j)
                                                ONet(j) = ONet(k)
                                                ONet(k) = c
                                                w = w + 1
                                            Else
                                                If ONet(j).ref2 = ONet(k).ref2 Then
                                                    If ONet(j).TAN2 > ONet(k).TAN2 Then
                                                        c = ONet(j)
                                                        ONet(j) = ONet(k)
                                                        ONet(k) = c
                                                        w = w + 1
                                                    End If
                                                End If
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                Next 
            Loop Until w = 0 And i = 1
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
            Exit Sub
		End If
		
        ' With f nonzero the order is Sig2, then X, then Y, all ascending, using the same gap
        ' sequence.
        Dim cc As NetDef.TNETPARA
        i = n
        Do 
            i = Int(i / 1.3)
            If i < 1 Then
                i = 1
            End If
            w = 0
            [nothing] = n - i
            For j = 1 To [nothing]
                k = j + i
                If ONet(j).Sig2 > ONet(k).Sig2 Then
                    cc = ONet(j)
                    ONet(j) = ONet(k)
                    ONet(k) = cc
                    w = w + 1
                Else
                    If ONet(j).Sig2 = ONet(k).Sig2 Then
                        If ONet(j).X > ONet(k).X Then
                            cc = ONet(j)
                            ONet(j) = ONet(k)
                            ONet(k) = cc
                            w = w + 1
                        Else
                            If ONet(j).X = ONet(k).X Then
                                If ONet(j).Y > ONet(k).Y Then
                                    cc = ONet(j)
                                    ONet(j) = ONet(k)
                                    ONet(k) = cc
                                    w = w + 1
                                End If
                            End If
                        End If
                    End If
                End If
            Next 
        Loop Until w = 0 And i = 1
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        Exit Sub
		
' The cursor is restored and the error shown. Resume Next then continues after the failing
' statement, so the sort goes on.
EEEE: 
		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
		
        MsgBox("Netsort " & Err.Number & ": " & ErrorToString, MsgBoxStyle.OkOnly, Common.UpgradeUtility.ResourcesGetString(1562))
        Resume Next
        If Hflg Then
            If MsgBox(Common.UpgradeUtility.ResourcesGetString(2116), MsgBoxStyle.YesNo, Common.UpgradeUtility.ResourcesGetString(5359)) = MsgBoxResult.Yes Then Call DiskSave()
        End If
        Common.FileUtility.FileDelete(Common.PathUtility.PUT_DIR & "netinter.txt")
        End
	End Sub
	
	''' <summary>
	''' Each run of adjacent rows with a nonzero SGRP2 and one Sig becomes an entry holding the
	''' name, NO = SGRP2 and a class ZOK. STYP below 10 is kept as is, 10 to 39 becomes 1, and 40
	''' and above becomes 2.
	''' </summary>
	Private Function OnePointCK() As Boolean
		
		On Error Resume Next
		
		Dim i As Integer
		Dim j As Integer
		
		Dim pcnt As Integer
		
		Dim mm As String
		Dim PinCK_ONE() As PinCK_PARA
		
		' True comes back after a No answer, after the single-entry message, or when a NO belongs
		' to one entry only. False comes back when there are no entries or every NO belongs to two
		' or more entries.
		OnePointCK = False
		
		pcnt = 0
		ReDim PinCK_ONE(0)
		mm = ""
        For i = 1 To NetDef.Dcnt
            If NetDef.ONet(i).SGRP2 Then
                If Trim(NetDef.ONet(i).Sig) = mm Then
                Else
                    pcnt += 1
                    ReDim Preserve PinCK_ONE(pcnt)
                    PinCK_ONE(pcnt).SigNM = Trim(NetDef.ONet(i).Sig)
                    mm = PinCK_ONE(pcnt).SigNM
                    PinCK_ONE(pcnt).NO = NetDef.ONet(i).SGRP2
                    PinCK_ONE(pcnt).ZOK = NetDef.ONet(i).STYP
                    If PinCK_ONE(pcnt).ZOK < 10 Then
                        PinCK_ONE(pcnt).ZOK = NetDef.ONet(i).STYP
                    ElseIf PinCK_ONE(pcnt).ZOK > 9 And PinCK_ONE(pcnt).ZOK < 40 Then 
                        PinCK_ONE(pcnt).ZOK = 1
                    Else
                        PinCK_ONE(pcnt).ZOK = 2
                    End If
                End If
            End If
        Next 
		
		If pcnt = 0 Then
			OnePointCK = False
			Exit Function
		End If
		
		' Only the first pair that shares a NO but differs in ZOK is asked about. No returns True;
		' Yes skips the remaining pairs and goes on to the lone-NO check.
		If pcnt > 1 Then
            For i = 1 To pcnt - 1
                For j = i + 1 To pcnt
                    If PinCK_ONE(i).NO = PinCK_ONE(j).NO Then
                        If PinCK_ONE(i).ZOK <> PinCK_ONE(j).ZOK Then
                            Select Case MsgBox(Common.UpgradeUtility.ResourcesGetString(8524) & vbCr & PinCK_ONE(i).SigNM & " , " & PinCK_ONE(j).SigNM, MsgBoxStyle.YesNo, Common.UpgradeUtility.ResourcesGetString(5360))
                                Case MsgBoxResult.Yes
                                    GoTo SKIP_pinCK
                                Case Else
                                    OnePointCK = True
                            End Select
                            Exit Function
                        End If
                    End If
                Next 
            Next 
			
		End If
		
		' A single entry cannot share its NO with another entry.
		If pcnt = 1 Then
			MsgBox(Common.UpgradeUtility.ResourcesGetString(8526) & vbCr & PinCK_ONE(1).SigNM, MsgBoxStyle.OkOnly, Common.UpgradeUtility.ResourcesGetString(1562))
			OnePointCK = True
			Exit Function
		End If
		
SKIP_pinCK: 
        Dim i2 As Integer
        Dim j2 As Integer
        ' The first entry whose NO no other entry has is reported, and the check ends. Example: NO
        ' values 3, 3, 5 report the third name.
        For i2 = 1 To pcnt
            For j2 = 1 To pcnt
                If i2 <> j2 Then
                    If PinCK_ONE(i2).NO = PinCK_ONE(j2).NO Then
                        GoTo SKIP_pinCK02
                    End If
                End If
            Next 
            MsgBox(Common.UpgradeUtility.ResourcesGetString(8526) & vbCr & PinCK_ONE(i2).SigNM, MsgBoxStyle.OkOnly, Common.UpgradeUtility.ResourcesGetString(1562))
            OnePointCK = True
            Exit Function
SKIP_pinCK02: 
        Next 
		
	End Function
	
	''' <summary>
	''' Updates TNet row Psave and the Lb5, Lb6 and Lb7 entries at Isave from another TNet row with
	''' the same Sig. STYP and GRP are copied into TNet and into the ONet row that Ptbl gives.
	''' </summary>
	Private Sub Oterset()
		
		Dim i As Integer
		Dim j As Short
        Dim rec As String
		Dim m As Integer
		Dim h As Byte
		
		On Error GoTo EEEE
		
		rec = Trim(NetDef.TNet(Psave).Sig)
		
		If rec = "" Then
			Exit Sub
		End If
		
        ' Only the first other row with the same Sig, searched from 1 to Tend, is used.
        For i = 1 To Tend
            If i <> Psave Then
                If rec = Trim(NetDef.TNet(i).Sig) Then
                    m = NetDef.Ptbl(Psave)
                    NetDef.TNet(Psave).STYP = NetDef.TNet(i).STYP
                    NetDef.ONet(m).STYP = NetDef.TNet(i).STYP
                    ' The label text follows STYP. Values 11 to 39 and 41 to 69 append their
                    ' offset from 10 or 40. Example: STYP = 23 gives h = 13, and Str adds a
                    ' leading space, giving " 13".
                    Select Case NetDef.TNet(Psave).STYP
                        Case 0
                            Lb5(Isave).Text = Common.UpgradeUtility.ResourcesGetString(2854)
                        Case 1
                            Lb5(Isave).Text = Common.UpgradeUtility.ResourcesGetString(5702)
                        Case 2
                            Lb5(Isave).Text = Common.UpgradeUtility.ResourcesGetString(5701)
                        Case 10
                            Lb5(Isave).Text = Common.UpgradeUtility.ResourcesGetString(2979)
                        Case 11 To 39
                            h = NetDef.TNet(Psave).STYP - 10
                            Lb5(Isave).Text = Common.UpgradeUtility.ResourcesGetString(3434) & Str(h)
                        Case 40
                            Lb5(Isave).Text = Common.UpgradeUtility.ResourcesGetString(3272)
                        Case 41 To 69
                            h = NetDef.TNet(Psave).STYP - 40
                            Lb5(Isave).Text = Common.UpgradeUtility.ResourcesGetString(3350) & Str(h)
                        Case Else
                            Lb5(Isave).Text = Common.UpgradeUtility.ResourcesGetString(2870)
                    End Select
                    NetDef.TNet(Psave).GRP = NetDef.TNet(i).GRP
                    NetDef.ONet(m).GRP = NetDef.TNet(i).GRP
                    Lb6(Isave).Text = NetDef.TNet(i).GRP
                    ' The color comes from the NetCol entry with the same SIG among entries 1 to
                    ' Coln. Without one, Lb7 keeps its color.
                    For j = 1 To NetDef.Coln
                        If Trim(NetDef.NetCol(j).SIG) = rec Then
                            Lb7(Isave).BackColor = System.Drawing.ColorTranslator.FromOle(NetDef.NetCol(j).col)
                            Exit Sub
                        End If
                    Next 
                    Exit Sub
                End If
            End If
        Next 
		
		' 野良ネット色決定
		Call AddNetColor(System.Drawing.ColorTranslator.ToOle(Lb7(Isave).BackColor), rec)
		
		' This is reached only when no other row shares the Sig, after a color entry was added
		' from Lb7's current color. With Lb3 and Lb4 both blank, STYP is reset to 0 in TNet and
		' ONet, with the same label as case 0.
		If Trim(Lb3(Isave).Text) = "" And Trim(Lb4(Isave).Text) = "" Then
			Lb5(Isave).Text = Common.UpgradeUtility.ResourcesGetString(2854)
			NetDef.TNet(Psave).STYP = 0
			m = NetDef.Ptbl(Psave)
			NetDef.ONet(m).STYP = 0
		End If
		
		Exit Sub
		
' Reports the error and, when Hflg is set, may offer DiskSave before resuming after the failing
' statement.
EEEE: 
        MsgBox("Oterset " & Err.Number & ": " & ErrorToString, MsgBoxStyle.OkOnly, Common.UpgradeUtility.ResourcesGetString(1562))
        If Hflg Then
            If MsgBox(Common.UpgradeUtility.ResourcesGetString(2116), MsgBoxStyle.YesNo, Common.UpgradeUtility.ResourcesGetString(5359)) = MsgBoxResult.Yes Then Call DiskSave()
        End If
        Resume Next
        Common.FileUtility.FileDelete(Common.PathUtility.PUT_DIR & "netinter.txt")
        End
    End Sub
End Class
