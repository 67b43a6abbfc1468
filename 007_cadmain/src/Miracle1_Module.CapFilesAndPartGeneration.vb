' Saves and restores a group of tables as sibling files that share the path's base name, with the
' extensions CAR, CAP, CAL, CAM and CAD, and runs a batch pass that generates part data for board
' records through CppFacade. Cap_Save writes three tables in binary and two string sets as text
' lines. Cap_Load clears the same module state, reads the files back and grows each array to a
' multiple of 50 slots. BUHIN_HASEI_BACH walks the TF_DT ranges of index entries 270 and 271 and
' calls BUHIN_HASEI_GEN for each qualifying record, picking and mapping before and after.
' BUHIN_HASEI_REGEN merges index entries and can rerun the batch.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility
Imports Common
Imports Common.Declare_Nclstd
Imports Common.RP0_TBL_MODULE
Imports Common.TFDATA_MODULE
Imports Common.BFIndex_MODULE
Imports Common.Structures_MODULE
Imports Common.CSDT_MODULE
Imports DataSetLibrary.FilePackage
Partial Module Miracle1_Module

	Private ds As Boolean

	''' <summary>
	''' When CAPTable(0).NameNo is 0, only the CAR file is removed and the other four files are left
	''' as they are. Otherwise each file is deleted before it is rewritten, so a set that is now
	''' empty leaves no old file behind.
	''' </summary>
	Public Sub Cap_Save(ByVal [PASS] As String)
		Dim FLName, wrk As String
		Dim cnt As Integer
		
		If CAPTable(0).NameNo = 0 Then
			Call FileUtility.FileDelete(FileUtility.ChangeExtention([PASS], "CAR"))
		End If
		If CAPTable(0).NameNo > 0 Then
			FLName = FileUtility.ChangeExtention([PASS], "CAR")
			Call FileUtility.FileDelete(FLName)
			Call FileUtility.BinaryPut(FLName, CAPTable)
			FLName = FileUtility.ChangeExtention([PASS], "CAP")
			Call FileUtility.FileDelete(FLName)
			If CAPMacroCnt > 0 Then
				If CAPMacroCnt - 1 <> UBound(CAPMacro) Then
					' Trim to CAPMacroCnt before the binary write. The upper bound is inclusive,
					' so CAPMacroCnt slots are written.
					ReDim Preserve CAPMacro(CAPMacroCnt - 1)
				End If
				Call FileUtility.BinaryPut(FLName, CAPMacro)
				' After the write, the array is grown back to CAPMacroMax so later appends have
				' room again.
				ReDim Preserve CAPMacro(CAPMacroMax)
			End If
			FLName = FileUtility.ChangeExtention([PASS], "CAL")
			Call FileUtility.FileDelete(FLName)
			If CAPMDTable(0).NameNo > 0 Then
				Call FileUtility.BinaryPut(FLName, CAPMDTable)
			End If
			FLName = FileUtility.ChangeExtention([PASS], "CAM")
			Call FileUtility.FileDelete(FLName)
			If CAPMSetCnt > 0 Then
				If CAPMSetCnt <> CAPMSetMax Then
					ReDim Preserve CAPMSet(1, CAPMSetCnt)
					CAPMSetMax = CAPMSetCnt
				End If
				Dim Writer As FileUtility.ReportOut = New FileUtility.ReportOut(FLName, False)
				For cnt = 0 To CAPMSetCnt - 1
					' Each line holds both columns trimmed and joined by "*", for example "A1 "
					' and " B" give "A1*B". Cap_Load splits the line again at the first "*".
					wrk = Trim(CAPMSet(0, cnt)) + "*" + Trim(CAPMSet(1, cnt))
					Call Writer.WriteLine(wrk)
				Next 
				Call Writer.Close()
			End If
			FLName = FileUtility.ChangeExtention([PASS], "CAD")
			Call FileUtility.FileDelete(FLName)
			If CAPDSetCnt > 0 Then
				If CAPDSetCnt <> CAPDSetMax Then
					ReDim Preserve CAPDSet(CAPDSetCnt)
				End If
				Dim Writer As FileUtility.ReportOut = New FileUtility.ReportOut(FLName, False)
				For cnt = 0 To CAPDSetCnt - 1
					Call Writer.WriteLine(CAPDSet(cnt))
				Next 
				Call Writer.Close()
			End If
		End If
	End Sub

	''' <summary>
	''' Counts and table heads are reset first, so a missing CAR file, or one whose first NameNo is
	''' 0, leaves every table empty. The handler resumes at the next statement after any error, so a
	''' failing file is skipped and loading carries on.
	''' </summary>
	Public Sub Cap_Load(ByVal [PASS] As String)
		Dim FLName As String
		Dim cnt As Integer
		Dim k As Integer
		Dim wrk As String

		wrk = ""
		On Error GoTo ers_

		FLName = FileUtility.ChangeExtention([PASS], "CAR")
		ReDim CAPTable(0)
		CAPTable(0).NameNo = 0
		CAPMacroCnt = 0
		CAPMSetCnt = 0
		CAPDSetCnt = 0
		ReDim CAPMDTable(0)
		CAPMDTable(0).NameNo = 0
		If FileUtility.GetFileExists(FLName) Then
			Call FileUtility.BinaryGet(FLName, CAPTable)
			If CAPTable(0).NameNo = 0 Then Exit Sub
			FLName = FileUtility.ChangeExtention([PASS], "CAP")
			If FileUtility.GetFileExists(FLName) Then
				If FileUtility.GetFileSize(FLName) > 0 Then
					' The record count is the file size integer-divided by the length of one
					' CAPMacro element.
					CAPMacroCnt = FileUtility.GetFileSize(FLName) \ Len(CAPMacro(0))
					' This rounds up to the next multiple of 50. For 73 records, 73 Mod 50 = 23,
					' so Max = 73 + 50 - 23 = 100. For 100 records with Max 100, the second test
					' holds, so Max = 150.
					If (CAPMacroCnt Mod 50 > 0) Or (CAPMacroCnt >= CAPMacroMax) Then
						CAPMacroMax = CAPMacroCnt + 50 - (CAPMacroCnt Mod 50)
					End If
					Call FileUtility.BinaryGet(FLName, CAPMacro)
					ReDim Preserve CAPMacro(CAPMacroMax)
				End If
			End If
			FLName = FileUtility.ChangeExtention([PASS], "CAL")
			If FileUtility.GetFileExists(FLName) Then
				' ReDim CAPMDTable(k) gives k + 1 slots, which is one more than the records in the
				' file.
				k = FileUtility.GetFileSize(FLName) \ Len(CAPMDTable(0))
				ReDim CAPMDTable(k)
				Call FileUtility.BinaryGet(FLName, CAPMDTable)
			End If
			FLName = FileUtility.ChangeExtention([PASS], "CAM")
			If FileUtility.GetFileExists(FLName) Then
				If FileUtility.GetFileSize(FLName) > 0 Then
					cnt = 0
					Dim reader As IO.StreamReader = New IO.StreamReader(FLName, FileUtility.Encode)
					Do While reader.Peek <> -1
						wrk = reader.ReadLine
						' The array grows by 50 columns whenever the count reaches CAPMSetMax.
						If cnt >= CAPMSetMax Then
							CAPMSetMax = CAPMSetMax + 50
							ReDim Preserve CAPMSet(1, CAPMSetMax)
						End If
						CAPMSet(0, cnt) = Microsoft.VisualBasic.Left(wrk, InStr(wrk, "*") - 1)
						CAPMSet(1, cnt) = Microsoft.VisualBasic.Right(wrk, Len(wrk) - InStr(wrk, "*"))
						cnt = cnt + 1
					Loop 
					CAPMSetCnt = cnt
					reader.Close()
					reader.Dispose()
				End If
			End If
			FLName = FileUtility.ChangeExtention([PASS], "CAD")
			If FileUtility.GetFileExists(FLName) Then
				cnt = 0
				Dim reader As IO.StreamReader = New IO.StreamReader(FLName, FileUtility.Encode)
				Do While reader.Peek <> -1
					' The array grows by one slot per line while reading and is rounded up to a
					' multiple of 50 afterwards.
					ReDim Preserve CAPDSet(cnt)
					wrk = reader.ReadLine
					CAPDSet(cnt) = wrk
					cnt = cnt + 1
				Loop 
				CAPDSetCnt = cnt
				If (cnt Mod 50 > 0) Or (cnt >= CAPDSetMax) Then
					' For 7 lines: 7 + 50 - 7 = 50.
					CAPDSetMax = CAPDSetCnt + 50 - (cnt Mod 50)
					ReDim Preserve CAPDSet(CAPDSetMax)
				End If
				reader.Close()
				reader.Dispose()
			End If
		End If
		Exit Sub
		
ers_: 
		Resume Next
	End Sub

	''' <summary>
	''' If M_USER_SW is 1, nothing runs, and the message shows only when mode is 1 or more. A record
	''' qualifies when its flg is 1 and its SGN is 1. Mode 2 also accepts SGN 2, and modes 3 and 4
	''' accept any SGN. Ruiseki counts the records for which BUHIN_HASEI_GEN returned 2. The final
	''' message shows for every mode of 1 or more except 4.
	''' </summary>
	Public Sub BUHIN_HASEI_BACH(ByRef mode As Short)
		Dim pp As Single
		Dim sxf As Integer
		Dim kf As Short
		Dim Ruiseki As Short
		Dim k As Integer
		Dim PNO As Short
		Dim FRNo As Short
		Dim RETP As Integer
		Dim Alias_Renamed As Integer
		Dim RCD As Short

		On Error GoTo ERR_STOP
		If M_USER_SW = 1 Then
			If mode >= 1 Then
				MsgBox(UpgradeUtility.ResourcesGetString(2294), , UpgradeUtility.ResourcesGetString(7011))
			End If
			Exit Sub
		End If

		Call DataSetLibrary.DataSet.Instance.CppFacade.CppNetSetIni2(PathUtility.PUT_DIR)
		If mode >= 1 Then
			work_dw.P1Cursor = Cursors.WaitCursor
		End If
		Ruiseki = 0
		' PNO takes only the values 270 and 271, because the loop stops at 272.
		PNO = 270
GET_LOOP: 
		If BoadFileModule.TF_IX(PNO).flg = 1 Then
			pp = BoadFileModule.TF_IX(PNO).SP
		Else
			GoTo NEXT_PNO
		End If
PP_LOOP: 
		If pp >= BoadFileModule.TF_IX(PNO).EP Then GoTo NEXT_PNO
		BoadFileModule.TFDT = BoadFileModule.TF_DT(pp)
		' A record with IID 9 holds the next position in R(0), so the walk jumps there instead of
		' stepping by one.
		If BoadFileModule.TFDT.IID = 9 Then
			pp = BoadFileModule.TFDT.R(0)
			GoTo PP_LOOP
		End If
		If BoadFileModule.TFDT.flg = 1 And (BoadFileModule.TFDT.SGN = 1 Or (mode = 2 And BoadFileModule.TFDT.SGN = 2) Or mode = 3 Or mode = 4) Then
			Call ReDim_UTILITY.DoReDim(RP_TBL1, 1, False)
			RETP = 1
			RP_TBL1(0).p(0) = 1
			' With p(1) and p(2) both set to pp, the pick covers the single record pp.
			RP_TBL1(0).p(1) = pp
			RP_TBL1(0).p(2) = pp
			RP_TBL1(0).p(3) = -1
			RP_TBL1(0).p(4) = -1
			sxf = DataSetLibrary.DataSet.Instance.CppFacade.CppPickData(2, RETP, RP_TBL1)
			kf = 2
			FRNo = 1
			GoTo MAP_DATA
		Else
			GoTo NEXT_PP
		End If
KA_LOOP: 
		kf = 0
		Call BUHIN_HASEI_GEN(pp, kf)
		' The record's SGN is overwritten with GEN's result of 0, 1 or 2. A record left at 2 is
		' picked up again by mode 2.
		DataSetLibrary.DataSet.ActiveBoardFile.Tfdt.SetSGN(CInt(pp), CByte(kf))

		If kf = 2 Then
			Ruiseki = Ruiseki + 1
		End If

		' p(3) is reset to -1 because MAP_DATA left it at the last k it mapped.
		RP_TBL1(0).p(0) = 1
		RP_TBL1(0).p(1) = pp
		RP_TBL1(0).p(2) = pp
		RP_TBL1(0).p(3) = -1
		RP_TBL1(0).p(4) = -1
		sxf = DataSetLibrary.DataSet.Instance.CppFacade.CppPickData(1, RETP, RP_TBL1)
		kf = 1
		FRNo = 2
		GoTo MAP_DATA

NEXT_PP: 
		pp = pp + 1
		GoTo PP_LOOP
NEXT_PNO: 
		PNO = PNO + 1
		If PNO < 272 Then GoTo GET_LOOP

		Call NETSET_TRM()
		Call SetMousePointer(Cursors.Default)
		If mode >= 1 And mode <> 4 Then
			Call SetMousePointer(Cursors.Default)
			If Ruiseki = 0 Then
				MsgBox(UpgradeUtility.ResourcesGetString(2763), , UpgradeUtility.ResourcesGetString(7012))
			Else
				MsgBox(CStr(Ruiseki) + UpgradeUtility.ResourcesGetString(3197), , UpgradeUtility.ResourcesGetString(7012))
			End If
		End If
		Exit Sub

MAP_DATA: 
		' MAP_DATA is shared by both passes. FRNo 1 returns to KA_LOOP after the first map, and
		' FRNo 2 moves on to the next record.
		Alias_Renamed = BoadFileModule.TF_DT(pp).R(7)
		' L = 270 selects side 0 of the index ranges and any other L selects side 1, the same rule
		' BUHIN_HASEI_GEN uses.
		If BoadFileModule.TF_DT(pp).L = 270 Then
			RCD = 0
		Else
			RCD = 1
		End If
		RP_TBL1(0).p(0) = 1
		RP_TBL1(0).p(1) = pp
		RP_TBL1(0).p(2) = pp
		RP_TBL1(0).p(4) = -1
		' Each BTF_DT record in the range with flg 1 and typ 13 is mapped, with its position
		' passed in p(3).
		For k = BoadFileModule.BF_IX(Alias_Renamed).SP(RCD) To BoadFileModule.BF_IX(Alias_Renamed).EP(RCD) - 1
			If BoadFileModule.BTF_DT(k).flg = 1 And BoadFileModule.BTF_DT(k).typ = 13 Then
				RP_TBL1(0).p(3) = k
				Call DataSetLibrary.DataSet.Instance.CppFacade.CppDrcMapData(kf, 1, RP_TBL1)
			End If
		Next k
		If FRNo = 1 Then GoTo KA_LOOP
		GoTo NEXT_PP

ERR_STOP: 
		' The batch shows the error and continues with the next statement.
		MsgBox(ErrorToString())
		Resume Next
	End Sub

	''' <summary>
	''' st comes back as 0 when BRD_PRT is set, when PL_TBL(0).PNo is below 5, or when the record's
	''' index range holds no record with flg 1 and typ 13. It comes back as 1 when M_USER_SW is 1,
	''' and as 2 otherwise. With 2 and a positive count from the net call, new records and a new
	''' index entry are appended, and the record's R(7) is pointed at that entry.
	''' </summary>
	Public Sub BUHIN_HASEI_GEN(ByRef PP As Single, ByRef st As Short)
		Dim pp_ As Integer
		Dim Alias_Renamed As Single
        Dim Top As Integer
		Dim PBuf() As TFDATA
		Dim kf As Short
		Dim RCD As Short
		Dim IXX As New BFIndex
		IXX.Initialize()
		ReDim PBuf(-1)
		' //20040721
		If FileLyoutModule.BRD_PRT Then
			st = 0
			Exit Sub
		End If
		
		Alias_Renamed = BoadFileModule.TF_DT(PP).R(7)

        If BoadFileModule.TF_DT(PP).L = 270 Then
            RCD = 0
        Else
            RCD = 1
        End If

        If BoadFileModule.PL_TBL(0).PNo < 5 Then
            st = 0
            Exit Sub
        Else
            If M_USER_SW = 1 Then
                st = 1
                Exit Sub
            End If
            Top = BoadFileModule.BF_IX(Alias_Renamed).SP(RCD)
            kf = 0
            With BoadFileModule.BF_IX(Alias_Renamed)
                For pp_ = Top To .EP(RCD) - 1
                    BoadFileModule.TFDT = BoadFileModule.BTF_DT(pp_)
                    If BoadFileModule.TFDT.flg = 1 Then
                        If BoadFileModule.TFDT.IID = 9 Then
                            ' The value is R(0) - 1 because the For loop adds 1 before the next
                            ' pass.
                            pp_ = CInt(BoadFileModule.TFDT.R(0) - 1)
                        ElseIf BoadFileModule.TFDT.typ = 13 Then
                            kf = 1
                        End If
                    End If
                Next pp_
            End With
            If kf = 0 Then
                st = 0
                Exit Sub
            End If

            st = 2
            BoadFileModule.TFDT = BoadFileModule.TF_DT(PP)

            Dim ret As Integer
            If InnerFlag Then
                ' When InnerFlag is set, the Inner settings are packed into one flag byte and the
                ' second call variant is used.
                Dim flag As Byte = CaseUtility.SetFlag(InnerExec And 1, InnerExec And 2, InnerSA, InnerFT, InnerOut, InnerVG)
                ret = DataSetLibrary.DataSet.Instance.CppFacade.CppNetSetIst2(BoadFileModule.TFDT, PP, flag)
            Else
                ret = DataSetLibrary.DataSet.Instance.CppFacade.CppNetSetIst(BoadFileModule.TFDT, PP)
            End If
            ' TFDT, after being passed to the call, is written back to the active board file at
            ' PP.
            DataSetLibrary.DataSet.ActiveBoardFile.Tfdt.SetAt(PP, BoadFileModule.TFDT)

            If ret > 0 Then

                Call ReDim_UTILITY.DoReDim(PBuf, ret, False)

                Call NETGET_IST(IXX, PBuf)

                Dim sXf As Single

                With BoadFileModule.BF_IX(0)
                    sXf = .SP(0)
                End With

                ' BF_IX(0).SP(0) gives the slot for the new index entry and BF_IX(0).EP(0) gives
                ' the end of the record data. For example, with SP(0) = 12, EP(0) = 500 and ret =
                ' 30, the entry goes to 12, the records fill 500 to 529, and afterwards SP(0) = 13
                ' and EP(0) = 530.
                DataSetLibrary.DataSet.ActiveBoardFile.Bfix.ReDimDatas(True, sXf + 2)
                DataSetLibrary.DataSet.ActiveBoardFile.Bfix.SetAt(sXf, IXX)
                DataSetLibrary.DataSet.ActiveBoardFile.Tfdt.SetR(PP, 7, sXf)
                Dim Top2 As Integer
                With BoadFileModule.BF_IX(0)
                    Top2 = .EP(0)
                End With
                DataSetLibrary.DataSet.ActiveBoardFile.Bfdt.ReDimDatas(True, Top2 + ret + 2)
                For k As Integer = 0 To ret - 1
                    DataSetLibrary.DataSet.ActiveBoardFile.Bfdt.SetAt(Top2 + k, PBuf(k))
                Next

                For j As Integer = 0 To 1
                    ' The ranges from NETGET_IST count from the start of PBuf, so they are shifted
                    ' by Top2. A side whose SP is -1 keeps its values.
                    If Not IXX.SP(j) = -1.0# Then
                        DataSetLibrary.DataSet.ActiveBoardFile.Bfix.SetSP(sXf, j, IXX.SP(j) + Top2)
                        DataSetLibrary.DataSet.ActiveBoardFile.Bfix.SetEP(sXf, j, IXX.EP(j) + Top2)
                    End If
                Next
                DataSetLibrary.DataSet.ActiveBoardFile.Bfix.SetSP(0, 0, sXf + 1)
                DataSetLibrary.DataSet.ActiveBoardFile.Bfix.SetEP(0, 0, CSng(Top2 + ret))
                If ParaFlg Then
                    ' PrtMn(0) holds the count, and the new index is stored just after the last
                    ' used slot.
                    PrtMn(PrtMn(0) + 1) = sXf
                    PrtMn(0) = PrtMn(0) + 1
                End If
            End If

        End If
    End Sub

    ''' <summary>
    ''' id -1 merges every entry from 1 to BF_IX(0).SP(0) - 1 whose flg is 0. Any other id that is
    ''' not -2 or -3 merges only the entries with flg 0 that share the B_NO of entry id. For -1 and
    ''' -3, the code then picks, maps, reruns the batch and redraws.
    ''' </summary>
    Public Sub BUHIN_HASEI_REGEN(ByVal id As Integer)
        Dim apr As Single
        Dim pNo As Integer
        HUpFlg = -1

        Select Case id
            Case -1
                ds = False
                With BoadFileModule.BF_IX(0)
                    For pNo = 1 To .SP(0) - 1
                        If BoadFileModule.BF_IX(pNo).flg = 0 Then
                            Call MergeHasei(pNo)
                        End If
                    Next pNo
                End With
            Case -2
                ds = False
            Case -3
            Case Else
                apr = BoadFileModule.BF_IX(id).B_NO
                If BoadFileModule.BF_IX(0).SP(0) - 1 > 0 Then
                    For pNo = 1 To BoadFileModule.BF_IX(0).SP(0) - 1
                        If BoadFileModule.BF_IX(pNo).flg = 0 And BoadFileModule.BF_IX(pNo).B_NO = apr Then
                            Call MergeHasei(pNo)
                        End If
                    Next pNo
                End If
        End Select

        ds = True

        If id = -1 Or id = -3 Then
            Call PickAll()
            Call MapAll()
            If ds Then
                Dim cst As Short
                cst = 0
                ' Mode 0 runs the batch without the wait cursor or any message. The variable is
                ' needed because mode is passed ByRef.
                Call BUHIN_HASEI_BACH(cst)
            End If
            Call REDRAW_WIN()
        End If

    End Sub

End Module
