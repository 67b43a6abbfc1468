' Renames records of ONet in place. An optional filter of up to two conditions, read from the
' form's option buttons and Txt3 boxes, selects the records. For each selected record, the first
' old/new pair in Otxt/Ntxt that matches rewrites the Sig, Ref or Tan field chosen by Opt8. Each
' rename is logged as an old --> new line to Work.txt in TEMP_DIR, and results that are too long
' are logged to E_ERROR.ER. The per-record loop jumps to matching code placed after Exit Function
' and comes back through the tag Y.
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Imports Common
Imports Common.UpgradeUtility
Imports Common.PathUtility

Partial Friend Class Netmain
	Inherits System.Windows.Forms.Form
	
	''' <summary>
	''' Returns False only when at least one field was renamed (Hcnt &gt; 0). Input errors and runs
	''' that change nothing return True. Each rename also sets the shared Hflg to 1.
	''' </summary>
	Private Function Change() As Boolean
		Dim F10 As FileUtility.ReportOut
		Dim OutF As String
		Dim P As String
		Dim W1 As String
		Dim W1F As String
		Dim W3 As String
		Dim J As Short
		Dim J2 As String
		Dim N As Byte
		Dim O As Byte
		Dim W7 As Short
		Dim W8 As Short
		Dim Dx As Short
		Dim Flg As Byte
		Dim Lp As Integer
		Dim Y As Short
		Dim Kd As Short
		Dim Kl As Short
		Dim Lm As Short
		Dim Ln As Short
		Dim Ix As Short
		
		Dim MPref1 As String = ""
		Dim MRef As String = ""
		Dim Mpre As String = ""
		Dim Mnxt As String = ""
		Dim mw13 As String = ""
		Dim mw14 As String = ""
		Dim Mnew As String
		Dim Hcnt As Short
		Dim MoSig As String
		Dim MoRef As String

		' Index 0 holds the first filter condition and index 1 the second. Mpflg holds a leading
		' "<" or ">", W13 a trailing "*" or "%", W10 is 1 after a leading "*", and W6 is the
		' stripped pattern. W9 selects the field (1 Sig, 2 Ref, 3 Tan), and 0 turns the filter
		' off.
		Dim Mpflg(1) As String
		Dim W13(1) As String
		Dim W10(1) As Byte
		Dim W6(1) As String
		Dim W9(1) As Byte
		On Error GoTo ERR_Renamed
		Hcnt = 0
		Flg = 0
		
		If Opt9(0).Checked Then
			If Opt10(0).Checked Then
				W9(0) = 1
			End If
			If Opt10(1).Checked Then
				W9(0) = 2
			End If
			If Opt10(2).Checked Then
				W9(0) = 3
			End If
			W6(0) = Trim(Txt3(0).Text)
			If W6(0) = "" Then
				MsgBox(ResourcesGetString(8413), , ResourcesGetString(1588))
				Txt3(0).Focus()
				Change = True
				Exit Function
			End If
			' Example: "<R10%" is parsed into Mpflg "<", W13 "%" and W6 "R10".
			Mpflg(0) = Strings.Left(W6(0), 1)
			If Not Mpflg(0) = "<" And Not Mpflg(0) = ">" Then
				Mpflg(0) = ""
			Else
				If Len(W6(0)) = 1 Then
					MsgBox(ResourcesGetString(8409), , ResourcesGetString(1588))
					Change = True
					Txt3(0).Focus()
					Exit Function
				End If

				W6(0) = Strings.Right(W6(0), Len(W6(0)) - 1)
				' A range pattern starting with "<" or ">" may not contain "*" anywhere.
				If InStr(1, W6(0), "*") > 0 Then
					MsgBox(ResourcesGetString(8411), , ResourcesGetString(1588))
					Change = True
					Exit Function
				End If
			End If
			
			W13(0) = Strings.Right(W6(0), 1)
			If Not W13(0) = "*" And Not W13(0) = "%" Then
				W13(0) = ""
			End If
			If W13(0) <> "" Then
				W6(0) = Strings.Left(W6(0), Len(W6(0)) - 1)
			End If
			If Strings.Left(W6(0), 1) = "*" Then
				W10(0) = 1
				W6(0) = Strings.Right(W6(0), Len(W6(0)) - 1)
			Else
				W10(0) = 0
			End If
			If W6(0) = "" Or (W10(0) = 1 And W13(0) = "%") Then
				MsgBox(ResourcesGetString(8409), , ResourcesGetString(1588))
				Change = True
				Txt3(0).Focus()
				Exit Function
			End If
			' MPref1 is later compared by length and string order and mw13 by its Val, and W7
			' caches the length of MPref1.
			Call MojiSep(W6(0), MPref1, mw13)
			W7 = Len(MPref1)
			If Opt11(0).Checked Then
				W9(1) = 1
			End If
			If Opt11(1).Checked Then
				W9(1) = 2
			End If
			If Opt11(2).Checked Then
				W9(1) = 3
			End If
			' The second condition is optional; when it is empty, Jump1 skips it, although MojiSep
			' still runs on the empty text.
			W6(1) = Trim(Txt3(1).Text)
			If Not W6(1) = "" Then
				Mpflg(1) = Strings.Left(W6(1), 1)
				If Not Mpflg(1) = "<" And Not Mpflg(1) = ">" Then
					Mpflg(1) = ""
				Else
					If Len(W6(1)) = 1 Then
						MsgBox(ResourcesGetString(8410), , ResourcesGetString(1588))
						Change = True
						Txt3(1).Focus()
						Exit Function
					End If
					W6(1) = Strings.Right(W6(1), Len(W6(1)) - 1)
					
					If InStr(1, W6(1), "*") > 0 Then
						MsgBox(ResourcesGetString(8412), , ResourcesGetString(1588))
						Change = True
						Txt3(1).Focus()
						Exit Function
					End If
				End If
				W13(1) = Strings.Right(W6(1), 1)
				If Not W13(1) = "*" And Not W13(1) = "%" Then
					W13(1) = ""
				End If
				If W13(1) <> "" Then
					W6(1) = Strings.Left(W6(1), Len(W6(1)) - 1)
				End If
				If Strings.Left(W6(1), 1) = "*" Then
					W10(1) = 1
					W6(1) = Strings.Right(W6(1), Len(W6(1)) - 1)
				Else
					W10(1) = 0
				End If
				If W6(1) = "" Or (W10(1) = 1 And W13(1) = "%") Then
					MsgBox(ResourcesGetString(8412), , ResourcesGetString(1588))
					Change = True
					Txt3(1).Focus()
					Exit Function
				End If
			End If
			Call MojiSep(W6(1), MRef, mw14)
			W8 = Len(MRef)
		Else
			W9(0) = 0
		End If
		' N picks the field to rewrite: 0 Sig, 1 Ref, 2 Tan.
		If Opt8(0).Checked Then
			N = 0
		End If
		If Opt8(1).Checked Then
			N = 1
		End If
		If Opt8(2).Checked Then
			N = 2
		End If
		
		OutF = Trim(TEMP_DIR & "E_ERROR.ER")
		F10 = New FileUtility.ReportOut(OutF, False)
		Dim FP10 As FileUtility.ReportOut
		Dim W As String
		Dim Path1 As String
		Path1 = Trim(TEMP_DIR & "Work.txt")
		FP10 = New FileUtility.ReportOut(Path1, False)
		W1 = ""
		' Collects the characters after the last "\" of DPath, so "C:\a\b.net" gives "b.net";
		' without a backslash the whole DPath is used.
		W1F = DPath
		Dx = Len(W1F)
		Do While Dx >= 1
			If Mid(W1F, Dx, 1) = "\" Then
				Exit Do
			End If
			W1 = Mid(W1F, Dx, 1) & W1
			Dx = Dx - 1
		Loop
		FP10.WriteLine("  " & ResourcesGetString(4245) & W1 & "    " & SetDate())
		FP10.WriteLine(" ")
		
		' Do...Loop Until runs the body before testing, so record 1 is processed even when Dcnt is
		' below 1.
		Lp = 1
		Do 
			
			' Every failing test jumps to ExitProc (the next record). A pass jumps to Jump1 for
			' the second condition, or to Jump3 for the rule scan.
			If W9(0) <> 0 Then
				Select Case W9(0)
					Case 1
						W1F = Trim(ONet(Lp).Sig)
					Case 2
						W1F = Trim(ONet(Lp).Ref)
					Case 3
						W1F = Trim(ONet(Lp).Tan)
				End Select
				If W13(0) = "%" Or Mpflg(0) <> "" Then
					Call MojiSep(W1F, Mpre, Mnxt)
					W1F = Mpre
				End If
				' A trailing "*" means a substring match that must start the field unless the
				' pattern also had a leading "*": "AB*" matches "ABC" but not "XABC", while "*AB*"
				' matches both.
				If W13(0) = "*" Then
					Dx = InStr(W1F, W6(0))
					If Dx < 1 Then
						GoTo ExitProc
					End If
					If W10(0) = 0 And Not InStr(W1F, W6(0)) = 1 Then
						GoTo ExitProc
					Else
						GoTo Jump1
					End If
				End If
				If Mpflg(0) = "" Then
					If W1F <> W6(0) Then
						GoTo ExitProc
					Else
						GoTo Jump1
					End If
				End If
				' Range tests order by length first, so a shorter prefix always passes "<" and a
				' longer one always passes ">". Equal lengths are compared as strings, and a
				' prefix not beyond the bound goes on to the numeric test at Jump2.
				If MPref1 <> "" Then
					If Mpflg(0) = "<" Then
						If Len(W1F) < W7 Then
							GoTo Jump1
						End If
						If Len(W1F) > W7 Then
							GoTo ExitProc
						End If
						If W1F > MPref1 Then
							GoTo ExitProc
						Else
							GoTo Jump2
						End If
					End If
					If Len(W1F) > W7 Then
						GoTo Jump1
					End If
					If Len(W1F) < W7 Then
						GoTo ExitProc
					End If
					If W1F < MPref1 Then
						GoTo ExitProc
					End If
				End If
Jump2: 
				' The numeric parts are compared only when both the field and the pattern have
				' one; otherwise the prefix test alone decides.
				If Not Mnxt = "" And Not mw13 = "" Then
					If Mpflg(0) = "<" Then
						If Val(Mnxt) <= Val(mw13) Then
							GoTo Jump1
						End If
						GoTo ExitProc
					End If
					If Val(Mnxt) >= Val(mw13) Then
					Else
						GoTo ExitProc
					End If
				End If
Jump1: 
				If W6(1) = "" Then
					GoTo Jump3
				End If
				' The same tests run for the second condition, so a record must pass both
				' conditions.
				Select Case W9(1)
					Case 1
						W1F = Trim(ONet(Lp).Sig)
					Case 2
						W1F = Trim(ONet(Lp).Ref)
					Case 3
						W1F = Trim(ONet(Lp).Tan)
				End Select
				If W13(1) = "%" Or Mpflg(1) <> "" Then
					Call MojiSep(W1F, Mpre, Mnxt)
					W1F = Mpre
				End If
				If W13(1) = "*" Then
					Dx = InStr(W1F, W6(1))
					If Dx < 1 Then
						GoTo ExitProc
					End If
					If W10(1) = 0 And Not InStr(W1F, W6(1)) = 1 Then
						GoTo ExitProc
					Else
						GoTo Jump3
					End If
				End If
				If Mpflg(1) = "" Then
					If W1F <> W6(1) Then
						GoTo ExitProc
					Else
						GoTo Jump3
					End If
				End If
				If MRef <> "" Then
					If Mpflg(1) = "<" Then
						If Len(W1F) < W8 Then
							GoTo Jump3
						End If
						If Len(W1F) > W8 Then
							GoTo ExitProc
						End If
						If W1F > MRef Then
							GoTo ExitProc
						Else
							GoTo Jump4
						End If
					End If
					If Len(W1F) > W8 Then
						GoTo Jump3
					End If
					If Len(W1F) < W8 Then
						GoTo ExitProc
					End If
					If W1F < MRef Then
						GoTo ExitProc
					End If
				End If
Jump4: 
				If Not Mnxt = "" And Not mw14 = "" Then
					If Mpflg(1) = "<" Then
						If Val(Mnxt) <= Val(mw14) Then
							GoTo Jump3
						End If
						GoTo ExitProc
					End If
					If Val(Mnxt) >= Val(mw14) Then
					Else
						GoTo ExitProc
					End If
				End If
			End If
Jump3: 
			' The rule scan walks indices 0 to 999 of Otxt/Ntxt. Blank entries are skipped rather
			' than ending the scan, and the first rule that gives a usable Mnew ends work on the
			' record.
			J = 0
Next_he: 
			If Trim(Otxt(J)) = "" Then
				GoTo NEXT_C
			End If
			MoSig = Trim(Otxt(J))
			MoRef = Trim(Ntxt(J))
			' Old patterns use the same markers: a trailing "*" replaces a substring, a trailing
			' "%" splits off a number, and a leading "*" allows a match anywhere. A leading "*"
			' combined with "%" is skipped.
			J2 = Strings.Right(MoSig, 1)
			If Not J2 = "*" And Not J2 = "%" Then
				J2 = ""
			End If
			If J2 <> "" Then
				MoSig = Strings.Left(MoSig, Len(MoSig) - 1)
			End If
			If Strings.Left(MoSig, 1) = "*" Then
				O = 1
				MoSig = Strings.Right(MoSig, Len(MoSig) - 1)
			Else
				O = 0
			End If
			If MoSig = "" Then
				GoTo NEXT_C
			End If
			If O = 1 And J2 = "%" Then
				GoTo NEXT_C
			End If
			' A new text of "@" alone gives an empty replacement, and a trailing "@" skips the
			' rule. "text@n" sets Kd to n and MoRef to text, so "R@5" gives MoRef "R" and Kd 5,
			' and "@5" gives MoRef "" and Kd 5.
			If MoRef = "@" Then
				MoRef = ""
			End If
			If Strings.Right(MoRef, 1) = "@" Then
				GoTo NEXT_C
			End If
			Ln = InStr(1, MoRef, "@")
			If Ln > 0 Then
				MoRef = Strings.Right(MoRef, Len(MoRef) - Ln)
				If MoRef = "" Then
					GoTo NEXT_C
				End If
				Kd = Val(MoRef)
				If Ln > 1 Then
					MoRef = Trim(Ntxt(J))
					MoRef = Strings.Left(MoRef, Ln - 1)
				Else
					MoRef = ""
				End If
			Else
				Kd = 0
			End If
			' Y records the field so that Jump0 can return from the shared code at Jump7 to that
			' field's length check.
			Select Case N
				Case 0
					W1F = Trim(ONet(Lp).Sig)
					W = W1F
					Y = 10
					GoTo Jump5
				Case 1
					W1F = Trim(ONet(Lp).Ref)
					W = W1F
					Y = 20
					GoTo Jump5
				Case 2
					GoTo Jump8
				Case Else
					GoTo ExitProc
			End Select
Jump9: 
			' Sig is limited to 30 characters. A longer result logs the record number, sets Flg
			' and leaves the record unchanged without trying later rules.
			If Mnew = "" Then
				GoTo NEXT_C
			End If
			W1F = Mnew
			If Len(W1F) > 30 Then
				Flg = 1
				F10.WriteLine(Str(Lp) & vbTab & ResourcesGetString(3086) & "：" & W)
				GoTo ExitProc
			End If
			' P captures the old values, with Ptbl(Lp) as six digits, before the assignment, so
			' the log line shows old --> new.
			P = VB6.Format(Ptbl(Lp), "000000") & " " & Trim(ONet(Lp).Sig) & " " & Trim(ONet(Lp).Ref) & " " & Trim(ONet(Lp).Tan)
			ONet(Lp).Sig = W1F
			Hcnt = Hcnt + 1
			Hflg = 1
			FP10.WriteLine(P & vbTab & "-->" & vbTab & Trim(ONet(Lp).Sig) & " " & Trim(ONet(Lp).Ref) & " " & Trim(ONet(Lp).Tan))
			GoTo ExitProc
Jump6: 
			If Mnew = "" Then
				GoTo NEXT_C
			End If
			W1F = Mnew
			' Ref is limited to 15 characters, with the same handling as Sig.
			If Len(W1F) > 15 Then
				Flg = 1
				F10.WriteLine(Str(Lp) & vbTab & ResourcesGetString(3806) & "：" & W)
				GoTo ExitProc
			End If
			P = VB6.Format(Ptbl(Lp), "000000") & " " & Trim(ONet(Lp).Sig) & " " & Trim(ONet(Lp).Ref) & " " & Trim(ONet(Lp).Tan)
			ONet(Lp).Ref = W1F
			Hcnt = Hcnt + 1
			Hflg = 1
			FP10.WriteLine(P & vbTab & "-->" & vbTab & Trim(ONet(Lp).Sig) & " " & Trim(ONet(Lp).Ref) & " " & Trim(ONet(Lp).Tan))
			GoTo ExitProc
Jump8: 
			W1F = Trim(ONet(Lp).Tan)
			W = W1F
			Y = 30
Jump5: 
			GoTo Jump7
Sv: 
			' Tan is limited to 7 characters. An empty Mnew falls out of the If to NEXT_C, as in
			' the other branches.
			If Mnew = "" Then
			Else
				W1F = Mnew
				If Len(W1F) > 7 Then
					Flg = 1
					F10.WriteLine(Str(Lp) & vbTab & ResourcesGetString(5419) & ":" & W)
				Else
					P = VB6.Format(Ptbl(Lp), "000000") & " " & Trim(ONet(Lp).Sig) & " " & Trim(ONet(Lp).Ref) & " " & Trim(ONet(Lp).Tan)
					ONet(Lp).Tan = W1F
					Hcnt = Hcnt + 1
					Hflg = 1
					FP10.WriteLine(P & vbTab & "-->" & vbTab & Trim(ONet(Lp).Sig) & " " & Trim(ONet(Lp).Ref) & " " & Trim(ONet(Lp).Tan))
				End If
				GoTo ExitProc
			End If
' After index 999 without a match, the record is left as is.
NEXT_C: 
			J = J + 1
			If J < 1000 Then
				GoTo Next_he
			End If
			
ExitProc: 
			Lp = Lp + 1
		Loop Until Lp > Dcnt
		' The summary count goes to F10, and both files are closed before their paths are handed
		' to Wpad.
		Cursor.Current = System.Windows.Forms.Cursors.Default
		F10.WriteLine(Space(5) & ResourcesGetString(8414) & "： " & Str(Hcnt) & ResourcesGetString(2965))
		F10.Close()
		FP10.Close()
		F10.Dispose()
		FP10.Dispose()
		Change = True
		If Not Flg = 0 Then
			MsgBox(ResourcesGetString(8415), , ResourcesGetString(1588))
			Wpad(OutF)
		End If
		If Not Hcnt = 0 Then
			Wpad(Path1)
			MsgBox(Str(Hcnt) & ResourcesGetString(8416), , ResourcesGetString(5358))
			Change = False
		Else
			MsgBox(ResourcesGetString(8417), , ResourcesGetString(5358))
		End If
		Exit Function
' Reached only by GoTo from the loop. This code builds Mnew from W1F and the current rule, and
' Jump0 then returns through Y.
Jump7: 
		If J2 = "%" Then
			Call MojiSep(W1F, Mpre, Mnxt)
			W1F = Mpre
		End If
		If J2 <> "*" Then
			If W1F <> MoSig Then
				GoTo Muko
			End If
			' Kd renumbers: with Mnxt "3" and Kd 5, Val gives 3+5-1 = 7 and Mnew becomes MoRef &
			' "7", so an old number 1 maps to Kd. Without Kd, the old number is kept after MoRef.
			If J2 = "%" Then
				If Kd <> 0 Then
					Mnew = Trim(Str(Val(Mnxt) + Kd - 1))
					Mnew = MoRef & Mnew
					GoTo Jump0
				End If
				Mnew = MoRef & Mnxt
				GoTo Jump0
			End If
			Mnew = MoRef
			GoTo Jump0
		End If
		' Replaces only the first occurrence. Example: W1F "ABCD", MoSig "BC", O = 1 gives Ix 2,
		' Kl 4, Lm 2 and W1 "A". Since 2+2-1 = 3 is below 4, W3 is Right(W1F, 1) = "D", and Mnew
		' is "A" & MoRef & "D".
		Ix = InStr(W1F, MoSig)
		If Ix >= 1 Then
			If O = 0 And Not Ix = 1 Then
				GoTo Muko
			End If
			Kl = Len(W1F)
			Lm = Len(MoSig)
			If Ix = 1 Then
				W1 = ""
			Else
				W1 = Strings.Left(W1F, Ix - 1)
			End If
			If ((Ix + Lm) - 1) >= Kl Then
				W3 = ""
			Else
				W3 = Strings.Right(W1F, Kl - Ix - Lm + 1)
			End If
			Mnew = W1 & MoRef & W3
			GoTo Jump0
		End If
' An empty Mnew tells each field branch to try the next rule.
Muko: 
		Mnew = ""
Jump0: 
		Select Case Y
			Case 10
				GoTo Jump9
			Case 20
				GoTo Jump6
			Case 30
				GoTo Sv
		End Select
' Error 53 resumes at the next statement. Any other error closes the open files and shows the
' error number and text.
ERR_Renamed: 
		If Err.Number = 53 Then
			Resume Next
		End If
		Cursor.Current = System.Windows.Forms.Cursors.Default
		F10.Close()
		F10.Dispose()
		If FP10 IsNot Nothing Then
			FP10.Close()
			FP10.Dispose()
		End If
		MsgBox("change " & Err.Number & ": " & ErrorToString(), , "ERROR")
	End Function
End Class
