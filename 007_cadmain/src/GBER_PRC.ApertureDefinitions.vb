' Parses one aperture-definition record of the form ADD, a numeric D-code, a shape letter, a comma
' and X-separated sizes, or a name resolved through the macro tables. ADReg either stores the
' parsed aperture in the active board file's Apt collection (flg 0 or 1) or only searches the
' existing DC_TBL entries for an equal aperture (flg 2 or more). Fixed shapes keep their sizes in
' a five-slot parameter array. Type 15 entries get their R(0) from AMReg, or from a CAPMDTable
' NameNo when matching. MacroRep and EX_MAXDC are class state kept across calls, so with flg 1
' successive records receive consecutive new codes.
Option Strict Off
Option Explicit On

Imports System.Collections.Generic

Imports DataSetLibrary.FilePackage

Imports Common.CTypeUtility
Imports Common.PadDataUtility
Imports Common.Structures_MODULE
Imports Common.DCODE_MODULE


Partial Friend Class GBER_PRC
	Inherits System.Windows.Forms.Form
	
	''' <summary>
	''' Three-row rename table read as MacroRep(row, idx): row 0 is a required ING_FIL.Text value
	''' (empty means any), row 1 the name found in the record, row 2 the name used in its place;
	''' only the first MacroRepCnt columns are searched.
	''' </summary>
	Dim MacroRep(,) As String, MacroRepCnt As Integer
	
	''' <summary>
	''' Next D-code handed out when ADReg runs with flg 1; it is incremented per record and
	''' decremented again when AMReg rejects the record under EXT_GBR_SW.
	''' </summary>
	Dim EX_MAXDC As Short
	
	''' <summary>
	''' Returns -1 on a parse error or a record without ADD, -3 when rec is exactly AD, -2 when
	''' AMReg fails, and 0 when nothing is registered or matched. Otherwise it returns a positive
	''' D-code: the matched existing code (flg 2 or more) or the renumbered code (flg 1).
	''' </summary>
	Private Function ADReg(ByRef rec As String, ByVal flg As Integer) As Integer
		Dim dCode, newCode, hit As Integer
		Dim savedApt As Common.DCAPT_MODULE.DCAPT
		Dim aptTyp As Integer
		Dim buf As String
		Dim ch As String = ""
		Dim idx, pos, aux As Integer
		Dim amRet As Single
		Dim prm(4) As Single
		Dim oldIdx As Integer
		Dim newMax As Short
		
		' Any conversion error, such as a missing X where one is required, jumps to L1 and yields
		' -1 or -3.
		On Error GoTo L1
		If InStr(rec, "ADD") <> 0 Then
			' The first three characters are dropped whatever position InStr found ADD at, so the
			' record is expected to begin with it.
			buf = Microsoft.VisualBasic.Right(rec, Len(rec) - 3)
			For idx = 1 To Len(buf)
				ch = Mid(buf, idx, 1)
				' The D-code ends at the first non-digit, and buf then starts with that character;
				' for ADD12C,0.5 this gives dCode 12, ch C and buf C,0.5. When buf is all digits,
				' dCode stays 0.
				If ch <> "0" And ch <> "1" And ch <> "2" And ch <> "3" And ch <> "4" And ch <> "5" And ch <> "6" And ch <> "7" And ch <> "8" And ch <> "9" Then
					dCode = CInt(Microsoft.VisualBasic.Left(buf, idx - 1))
					buf = Microsoft.VisualBasic.Right(buf, Len(buf) - idx + 1)
					Exit For
				End If
			Next
			' Type codes: base 0 for C, 1 for R, 3 for O, 8 for P, plus 16 when only prm(3) is
			' positive or 32 when prm(3) and prm(4) both are; C,0.5X0.2 therefore gives 16.
			aptTyp = -1
			For idx = 0 To 4
				prm(idx) = 0
			Next
			' A shape letter not followed by a comma leaves aptTyp at -1, so the record is handled
			' as a macro name below.
			If (ch = "C" Or ch = "R" Or ch = "O" Or ch = "P") AndAlso Mid(buf, 2, 1) = "," Then
				buf = Microsoft.VisualBasic.Right(buf, Len(buf) - 2)
				Select Case ch
					Case "C"
						aptTyp = 0
						pos = InStr(buf, "X")
						If pos > 0 Then
							prm(0) = CSng(Microsoft.VisualBasic.Left(buf, pos - 1))
							' When PP(1) is 1, every size is multiplied by 25.4; in the P case
							' prm(1) and prm(2) are stored as read, without scaling.
							If PP(1) = 1 Then
								prm(0) = prm(0) * 25.4
							End If
							buf = Microsoft.VisualBasic.Right(buf, Len(buf) - pos)
							pos = InStr(buf, "X")
							If pos > 0 Then
								prm(3) = CSng(Microsoft.VisualBasic.Left(buf, pos - 1))
								If PP(1) = 1 Then
									prm(3) = prm(3) * 25.4
								End If
								buf = Microsoft.VisualBasic.Right(buf, Len(buf) - pos)
								prm(4) = CSng(buf)
								If PP(1) = 1 Then
									prm(4) = prm(4) * 25.4
								End If
								If prm(3) > 0 And prm(4) > 0 Then
									aptTyp += 32
								ElseIf prm(3) > 0 Then
									aptTyp += 16
								End If
							Else
								prm(3) = CSng(buf)
								If PP(1) = 1 Then
									prm(3) = prm(3) * 25.4
								End If
								If prm(3) > 0 Then
									aptTyp += 16
								End If
							End If
						Else
							prm(0) = CSng(buf)
							If PP(1) = 1 Then
								prm(0) = prm(0) * 25.4
							End If
						End If
					Case "R", "O"
						If ch = "R" Then
							aptTyp = 1
						Else
							aptTyp = 3
						End If
						pos = InStr(buf, "X")
						prm(0) = CSng(Microsoft.VisualBasic.Left(buf, pos - 1))
						If PP(1) = 1 Then
							prm(0) = prm(0) * 25.4
						End If
						buf = Microsoft.VisualBasic.Right(buf, Len(buf) - pos)
						pos = InStr(buf, "X")
						If pos > 0 Then
							prm(1) = CSng(Microsoft.VisualBasic.Left(buf, pos - 1))
							If PP(1) = 1 Then
								prm(1) = prm(1) * 25.4
							End If
							buf = Microsoft.VisualBasic.Right(buf, Len(buf) - pos)
							pos = InStr(buf, "X")
							If pos > 0 Then
								prm(3) = CSng(Microsoft.VisualBasic.Left(buf, pos - 1))
								If PP(1) = 1 Then
									prm(3) = prm(3) * 25.4
								End If
								buf = Microsoft.VisualBasic.Right(buf, Len(buf) - pos)
								prm(4) = CSng(buf)
								If PP(1) = 1 Then
									prm(4) = prm(4) * 25.4
								End If
								If prm(3) > 0 And prm(4) > 0 Then
									aptTyp += 32
								ElseIf prm(3) > 0 Then
									aptTyp += 16
								End If
							Else
								prm(3) = CSng(buf)
								If PP(1) = 1 Then
									prm(3) = prm(3) * 25.4
								End If
								If prm(3) > 0 Then
									aptTyp += 16
								End If
							End If
						Else
							prm(1) = CSng(buf)
							If PP(1) = 1 Then
								prm(1) = prm(1) * 25.4
							End If
						End If
					' P takes its size first, then up to two unscaled values, and only after those
					' the two optional X values in prm(3) and prm(4).
					Case "P"
						aptTyp = 8
						pos = InStr(buf, "X")
						prm(0) = CSng(Microsoft.VisualBasic.Left(buf, pos - 1))
						If PP(1) = 1 Then
							prm(0) = prm(0) * 25.4
						End If
						buf = Microsoft.VisualBasic.Right(buf, Len(buf) - pos)
						pos = InStr(buf, "X")
						If pos > 0 Then
							prm(1) = CSng(Microsoft.VisualBasic.Left(buf, pos - 1))
							buf = Microsoft.VisualBasic.Right(buf, Len(buf) - pos)
							pos = InStr(buf, "X")
							If pos > 0 Then
								prm(2) = CSng(Microsoft.VisualBasic.Left(buf, pos - 1))
								buf = Microsoft.VisualBasic.Right(buf, Len(buf) - pos)
								pos = InStr(buf, "X")
								If pos > 0 Then
									prm(3) = CSng(Microsoft.VisualBasic.Left(buf, pos - 1))
									If PP(1) = 1 Then
										prm(3) = prm(3) * 25.4
									End If
									buf = Microsoft.VisualBasic.Right(buf, Len(buf) - pos)
									prm(4) = CSng(buf)
									If PP(1) = 1 Then
										prm(4) = prm(4) * 25.4
									End If
									If prm(3) > 0 And prm(4) > 0 Then
										aptTyp += 32
									ElseIf prm(3) > 0 Then
										aptTyp += 16
									End If
								Else
									prm(3) = CSng(buf)
									If PP(1) = 1 Then
										prm(3) = prm(3) * 25.4
									End If
									If prm(3) > 0 Then
										aptTyp += 16
									End If
								End If
							Else
								prm(2) = CSng(buf)
							End If
						Else
							prm(1) = CSng(buf)
						End If
				End Select
			End If
			If aptTyp < 0 Then
				' THMC or THMN, or CUT, followed only by digits returns 0 on every branch,
				' including the two table searches, so such records are never registered.
				If Microsoft.VisualBasic.Left(buf, 4) = "THMC" Or Microsoft.VisualBasic.Left(buf, 4) = "THMN" Or Microsoft.VisualBasic.Left(buf, 3) = "CUT" Then
					If Microsoft.VisualBasic.Left(buf, 4) = "THMC" Or Microsoft.VisualBasic.Left(buf, 4) = "THMN" Then
						pos = 5
					Else
						pos = 4
					End If
					For idx = pos To buf.Length
						ch = Mid(buf, idx, 1)
						If ch <> "0" And ch <> "1" And ch <> "2" And ch <> "3" And ch <> "4" And ch <> "5" And ch <> "6" And ch <> "7" And ch <> "8" And ch <> "9" Then
							Exit For
						End If
					Next
					If idx > buf.Length Then
						If EXT_GBR_SW.Checked Then
							For idx = 1 To EX_CNT
								If EX_DC(0, idx) = dCode Then
									Return 0
								End If
							Next
						Else
							For idx = 1 To BoadFileModule.DC_TBL(0).cd
								If dCode = BoadFileModule.DC_TBL(idx).cd Then
									Return 0
								End If
							Next
						End If
						Return 0
					End If
				End If
				' Any other text becomes type 15, and buf keeps the whole name and any
				' comma-separated suffix.
				aptTyp = 15
			End If
			If flg < 2 Then
				oldIdx = 0
				' With flg 0, an existing entry with the same D-code is overwritten in place and
				' its old contents are kept so a failed macro can restore them.
				If flg = 0 Then
					oldIdx = 0
					hit = 0
					If BoadFileModule.DC_TBL(0).cd > 0 Then
						For idx = 1 To BoadFileModule.DC_TBL(0).cd
							If dCode = BoadFileModule.DC_TBL(idx).cd Then
								hit = idx
								Exit For
							End If
						Next
					End If
					If hit = 0 Then
						DataSetLibrary.DataSet.ActiveBoardFile().Apt.Add(New Common.DCAPT_MODULE.DCAPT)
						hit = BoadFileModule.DC_TBL_MAX()
					Else
						oldIdx = hit
						savedApt = DataSetLibrary.DataSet.ActiveBoardFile().Apt.GetAt(hit)
					End If
					newCode = dCode
				Else
					' With flg 1, every record gets a fresh entry at the end of the table and the
					' code EX_MAXDC rather than its own D-code.
					DataSetLibrary.DataSet.ActiveBoardFile().Apt.Add(New Common.DCAPT_MODULE.DCAPT)
					hit = BoadFileModule.DC_TBL(0).cd
					DataSetLibrary.DataSet.ActiveBoardFile().Apt.ReDimDatas(True, BoadFileModule.DC_TBL_MAX())
					newCode = EX_MAXDC
					EX_MAXDC += 1
				End If
				DataSetLibrary.DataSet.ActiveBoardFile().Apt.Setcd(hit, CShort(newCode))
				DataSetLibrary.DataSet.ActiveBoardFile().Apt.Settyp(hit, CShort(aptTyp))
				If aptTyp <> 15 Then
					DataSetLibrary.DataSet.ActiveBoardFile().Apt.SetR(hit, prm)
				Else
					' For macros, AMReg's result is stored as R(0); a negative result aborts the
					' registration.
					amRet = AMReg(buf, 1)
					If amRet < 0 Then
						' Under EXT_GBR_SW the just-added entry is dropped and the counters are
						' rolled back. The original D-code and TmpCode are then appended to EX_DC,
						' which later makes a redefinition of that code return 0.
						If EXT_GBR_SW.Checked Then
							newMax = CShort(BoadFileModule.DC_TBL_MAX() - 1)
							DataSetLibrary.DataSet.ActiveBoardFile().Apt.ReDimDatas(True, newMax)
							hit = BoadFileModule.DC_TBL(0).cd - 1
							DataSetLibrary.DataSet.ActiveBoardFile().Apt.SetAt(0, CShort(hit), CShort(-1), Nothing)
							EX_MAXDC -= 1
							DD_Data_MODULE.CAPMDTable(0).NameNo = DD_Data_MODULE.CAPMDTable(0).NameNo - 1
							EX_CNT += 1
							EX_DC(0, EX_CNT) = CShort(dCode)
							EX_DC(1, EX_CNT) = TmpCode
						Else
							' Otherwise the code is recorded in AD_Err; a new entry added with flg
							' 0 is left in the table.
							AD_Err.Add(CShort(dCode))
							If flg = 0 And oldIdx > 0 Then
								DataSetLibrary.DataSet.ActiveBoardFile().Apt.SetAt(oldIdx, savedApt)
							End If
						End If
						Return -2
					End If
					DataSetLibrary.DataSet.ActiveBoardFile().Apt.SetR(hit, 0, amRet)
				End If
				If flg = 1 Then
					rec = CStr(dCode)
				End If
				' With flg 0 newCode equals dCode, so 0 is returned; with flg 1 the new code is
				' returned unless it happens to equal the original one.
				If dCode <> newCode Then
					hit = newCode
				Else
					hit = 0
				End If
			Else
				' Lookup mode changes nothing in the table and returns the first existing entry of
				' the same type whose sizes agree within 0.00001.
				If aptTyp <> 15 Then
					hit = 0
					' aux is how many of the optional values R(3) onward are compared; for type 17
					' (R with one value) it is 1.
					aux = CInt(aptTyp / 16)
					For idx = 1 To BoadFileModule.DC_TBL(0).cd
						If BoadFileModule.DC_TBL(idx).cd < 10000 And BoadFileModule.DC_TBL(idx).typ = aptTyp Then
							pos = 3
							' pos stays 3 only when all base sizes agree; the P branch's loop
							' leaves pos at 3 exactly when R(0) to R(2) all match.
							If aptTyp Mod 16 = 0 Then
								If Math.Abs(BoadFileModule.DC_TBL(idx).R(0) - prm(0)) > 0.00001 Then
									pos = 0
								End If
							ElseIf aptTyp Mod 16 = 1 Or aptTyp Mod 16 = 3 Or aptTyp Mod 16 = 4 Then
								If Math.Abs(BoadFileModule.DC_TBL(idx).R(0) - prm(0)) > 0.00001 Or Math.Abs(BoadFileModule.DC_TBL(idx).R(1) - prm(1)) > 0.00001 Then
									pos = 0
								End If
							Else
								For pos = 0 To 2
									If Math.Abs(BoadFileModule.DC_TBL(idx).R(pos) - prm(pos)) > 0.00001 Then
										Exit For
									End If
								Next
							End If
							If pos = 3 Then
								If aux > 0 Then
									For pos = 3 To 2 + aux
										If Math.Abs(BoadFileModule.DC_TBL(idx).R(pos) - prm(pos)) > 0.00001 Then
											Exit For
										End If
									Next
									If pos > 2 + aux Then
										hit = BoadFileModule.DC_TBL(idx).cd
										Exit For
									End If
								Else
									hit = BoadFileModule.DC_TBL(idx).cd
									Exit For
								End If
							End If
						End If
					Next
				Else
					' A macro record is matched by name and optional comma suffix: the name is
					' first renamed through MacroRep, then found in CAPMSet, and the suffix in
					' CAPDSet.
					aux = InStr(buf, ",")
					If aux > 0 Then
						ch = Microsoft.VisualBasic.Left(buf, aux - 1)
					Else
						ch = buf
					End If
					For idx = 0 To MacroRepCnt - 1
						If ch = MacroRep(1, idx) And (ING_FIL.Text = MacroRep(0, idx) Or MacroRep(0, idx) = "") Then
							ch = MacroRep(2, idx)
							Exit For
						End If
					Next
					pos = -1
					For idx = 0 To DD_Data_MODULE.CAPMSetCnt - 1
						If DD_Data_MODULE.CAPMSet(0, idx) = ch Then
							pos = idx
							Exit For
						End If
					Next
					' An unknown macro name, or an unknown suffix, gives 0 rather than an error.
					If pos < 0 Then
						Return 0
					End If
					If aux > 0 Then
						ch = Microsoft.VisualBasic.Right(buf, Len(buf) - aux)
						aux = -1
						For idx = 0 To DD_Data_MODULE.CAPDSetCnt - 1
							If DD_Data_MODULE.CAPDSet(idx) = ch Then
								aux = idx
								Exit For
							End If
						Next
						If aux < 0 Then
							Return 0
						End If
					Else
						aux = -1
					End If
					' When no CAPMDTable row has both indexes, idx ends one past NameNo, which the
					' following test treats as no match.
					For idx = 1 To CInt(DD_Data_MODULE.CAPMDTable(0).NameNo)
						If DD_Data_MODULE.CAPMDTable(idx).MIndex = pos And DD_Data_MODULE.CAPMDTable(idx).DIndex = aux Then
							Exit For
						End If
					Next
					If idx <= DD_Data_MODULE.CAPMDTable(0).NameNo Then
						pos = CInt(DD_Data_MODULE.CAPMDTable(idx).NameNo)
						hit = 0
						' Type 15 entries are compared by the row's NameNo against their stored
						' R(0).
						For idx = 1 To BoadFileModule.DC_TBL(0).cd
							If BoadFileModule.DC_TBL(idx).typ = aptTyp Then
								If BoadFileModule.DC_TBL(idx).R(0) = pos Then
									hit = BoadFileModule.DC_TBL(idx).cd
									Exit For
								End If
							End If
						Next
					Else
						Return 0
					End If
				End If
			End If
			' On a match, rec is overwritten with the record's own D-code as text, while the
			' return value is the code that was found.
			If hit > 0 Then
				rec = CStr(dCode)
			End If
			Return hit
		End If
' Reached both from the error handler and by falling through when rec lacks ADD.
L1:
		If UCase(rec) = "AD" Then
			Return -3
		End If
		Return -1
	End Function
End Class
