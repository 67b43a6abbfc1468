' Supports interactive pattern entry on the work window. The pick routines query the C++ facade
' and leave their hits in rctb and crctb. The node and cut routines build the working record list
' irec/crec and its vertex list ipnt. DRC checks on a candidate line highlight the failing segment
' and remember it. The rubber-band routines draw in draw mode 7 (XOR in VB6 numbering) from the
' device points pfirst, pmiddle, psecond and pmulti, where X = 99999 marks an unused point.
' Helpers also load the pid file and seed the atr file.
Option Strict Off
Option Explicit On

Imports Microsoft.VisualBasic.Compatibility.VB6
Imports DataSetLibrary
Imports DataSetLibrary.FilePackage
Imports DataSetLibrary.FilePackage.BoadFileModule
Imports Common
Imports Common.PathUtility
Imports Common.TFDATA_MODULE
Imports Common.P_ID_MODULE
Imports Common.Declare_Nclstd
Imports Common.NETPARA_MODULE
Imports Common.Structures_MODULE

Module mdlPTN_Input

	''' <summary>
	''' Pick results. Each pick routine resizes this to exactly crctb entries, without Preserve,
	''' only when the hit count is nonzero. On zero hits crctb becomes 0 but the old entries stay in
	''' the array.
	''' </summary>
	Public rctb() As Common.RecTbl
	Public crctb As Integer
	''' <summary>
	''' Connection table indexed by ecntb. SetENodeData acts only on an entry whose id is -2.
	''' </summary>
	Public cntb() As Common.Structures_MODULE.ConTbl

	''' <summary>
	''' Copy of the rctb entries with nonzero fid, built by SetPRctb. cprctb is its count.
	''' </summary>
	Dim prctb() As Common.RecTbl
	Private cprctb As Integer
	Dim ecntb As Integer
	Dim cnflg As Integer

	''' <summary>
	''' Index into NETS that CutData uses to get the point passed to GetCurFlg. patmod = 9 makes
	''' CutData skip the write-back to the board.
	''' </summary>
	Dim sigmr As Integer
	Dim patmod As Short
	''' <summary>
	''' PNo values of the last (prepno) and first (bgnpno) records in irec, read through TF_IX on
	''' the record's L field.
	''' </summary>
	Dim prepno As Short
	Dim bgnpno As Short
	''' <summary>
	''' Working record list, with crec as its used count. It is filled by COM_PATCUT, SetOneBlock or
	''' COM_PATCONNECT, and DispTemp draws from it.
	''' </summary>
	Public irec() As Common.TFDATA_MODULE.TFDATA
	Public crec As Integer

	Public mrctb() As Common.RecTbl
	Public cmrctb As Integer

	Private Const DispNo As Integer = 100

	''' <summary>
	''' Range and end points that CutData passes to COM_PATCUT.
	''' </summary>
	Dim modsr, moder As Single
	Dim modpt1, modpt2 As Common.Structures_MODULE.Pnt

	''' <summary>
	''' Vertex list, with cpnt as both its count and the next free index. MakePoint appends to it.
	''' </summary>
	Dim ipnt() As Common.Structures_MODULE.Pnt
	Dim cpnt As Integer
	''' <summary>
	''' The segment that last failed ChkLine. deflgm is set once one has been recorded.
	''' </summary>
	Dim epnt1, epnt2, epntm As Common.Structures_MODULE.Pnt
	Dim deflgm As Boolean

	''' <summary>
	''' Rubber-band points in device coordinates. The draw routines convert them with DPtoLP. An X
	''' of 99999 means the point is absent.
	''' </summary>
	Dim pfirst, pmiddle, psecond As Common.Structures_MODULE.Pnt
	Dim pmulti() As Common.Structures_MODULE.Pnt
	Dim cmulti As Short

	Dim f_refresh As Boolean

	''' <summary>
	''' Runs the DRC line check for a one- or two-segment line. When mp.X is 99999 only SP-EP is
	''' checked. Otherwise SP-mp and mp-EP are both checked, and a nonzero result from the first
	''' segment takes priority over the second. A nonzero result draws the line in col and records
	''' its points in epnt1, epnt2 and epntm.
	''' </summary>
	Private Function ChkLine(ByRef ly As Short, ByRef SP As Common.Structures_MODULE.Pnt, ByRef EP As Common.Structures_MODULE.Pnt, ByRef mp As Common.Structures_MODULE.Pnt, ByRef col As Integer) As Integer
		Dim ix As Integer
		Dim ret As Integer

		If mp.X = 99999 Then
			ret = DRCCHK_LINE(ly, SP.X, SP.Y, EP.X, EP.Y, FileLyoutModule.D_code)
		Else
			ix = DRCCHK_LINE(ly, SP.X, SP.Y, mp.X, mp.Y, FileLyoutModule.D_code)
			ret = DRCCHK_LINE(ly, mp.X, mp.Y, EP.X, EP.Y, FileLyoutModule.D_code)
			If ix <> 0 Then
				ret = ix
			End If
		End If

		If ret <> 0 Then
			DspLine_Renamed(ly, SP, EP, mp, col)
			epnt1 = SP
			epnt2 = EP
			epntm = mp
			deflgm = True
		End If
		ChkLine = ret
	End Function

	''' <summary>
	''' Draws the checked line in draw mode 7, using the current view bounds. A bent line is passed
	''' as two vectors, SP-mp and mp-EP, in a single DispDrcLines call.
	''' </summary>
	Private Function DspLine_Renamed(ByRef ly As Short, ByRef SP As Common.Structures_MODULE.Pnt, ByRef EP As Common.Structures_MODULE.Pnt, ByRef mp As Common.Structures_MODULE.Pnt, ByRef col As Integer) As Integer
		Dim ret As Integer

		Dim at As Common.Structures_MODULE.DspDrc
		Dim dln(1) As Common.Structures_MODULE.VecTblN

		at.xmin = FileLyoutModule.MX1
		at.ymin = FileLyoutModule.MY1
		at.xmax = FileLyoutModule.MX2
		at.ymax = FileLyoutModule.MY2
		at.XC = POL_XC
		at.YC = POL_YC
		at.dot1 = DOT1_SIZE
		at.draw_mode = 7
		at.col = col
		If mp.X = 99999 Then
			ret = DispDrcLine(work_dw.P1Graphics, at, ly, SP.X, SP.Y, EP.X, EP.Y, FileLyoutModule.D_code)
		Else
			dln(0).x1 = SP.X : dln(0).y1 = SP.Y : dln(0).x2 = mp.X : dln(0).y2 = mp.Y
			dln(1).x1 = mp.X : dln(1).y1 = mp.Y : dln(1).x2 = EP.X : dln(1).y2 = EP.Y
			ret = DispDrcLines(work_dw.P1Graphics, at, ly, dln(0), 2, FileLyoutModule.D_code)
		End If
		work_dw.P1.Refresh()
		DspLine_Renamed = ret
	End Function

	''' <summary>
	''' Draws the irec records from SP to EP through DisplayTemp. md selects the draw mode: 0 uses
	''' GMN_MODE, and 1, 2 and 3 map to 1, 16 and 13. Any other md leaves draw_mode at its default.
	''' </summary>
	Private Sub DispTemp(ByVal SP As Single, ByVal EP As Single, ByRef md As Short)
		Dim at As Common.DspData
		Dim rc(0) As Common.TRecTbl

		at.xmin = FileLyoutModule.MX1
		at.ymin = FileLyoutModule.MY1
		at.xmax = FileLyoutModule.MX2
		at.ymax = FileLyoutModule.MY2
		at.XC = POL_XC
		at.YC = POL_YC
		at.dot1 = DOT1_SIZE
		at.act_layer = FileLyoutModule.CUR_SOU_NO
		at.disp_width = FileLyoutModule.haba_sw
		at.disp_hatch = Viewer_Datas.DHatch
		at.disp_sw = 1
		wndSub = work_dw.P1Graphics
		Select Case md
			Case 0
				at.draw_mode = GMN_MODE
			Case 1
				at.draw_mode = 1
			Case 2
				at.draw_mode = 16
			Case 3
				at.draw_mode = 13
		End Select
		at.CNT = 1
		at.disp_ref = FileLyoutModule.REF_SIZE
		at.REF_SW = FileLyoutModule.REF_TYPE
		at.dev_type = 0

		rc(0).SP = SP
		rc(0).EP = EP
		DisplayTemp(work_dw.P1Graphics, work_dw.P1Graphics, irec, at, rc)
		work_dw.P1.Refresh()
	End Sub

	Private Sub MakePoint(ByRef X As Double, ByRef Y As Double)
		' ReDim Preserve keeps the earlier vertices while making room at index cpnt.
		ReDim Preserve ipnt(cpnt)
		ipnt(cpnt).X = X
		ipnt(cpnt).Y = Y
		cpnt = cpnt + 1
	End Sub

	Private Sub DispSRubber()
		Dim clr As Integer
		Dim WD As Short
		Dim x1, y1, x2, y2 As Double

		' RubberRefresh suppresses exactly one of the next rubber draws, because all three
		' routines share this flag and clear it.
		If f_refresh Then
			f_refresh = False
			Exit Sub
		End If

		clr = RGB(&HFFs, &HFFs, &HFFs)
		WD = 1
		work_dw.P1Graphics.DrawWidth = CType(WD, Integer)
		work_dw.P1Graphics.DrawMode = CType(7, Common.Vb6Enum_MODULE.Vb6DrawMode)
		DPtoLP(pfirst.X, pfirst.Y, x1, y1)
		DPtoLP(psecond.X, psecond.Y, x2, y2)
		' The "B" option draws the rectangle whose corners are pfirst and psecond.
		work_dw.P1Graphics.Line(CType(x1, Single), CType(y1, Single), CType(x2, Single), CType(y2, Single), clr, "B")
	End Sub

	Private Sub DispRubber()
		Dim clr As Integer
		Dim WD As Short
		Dim x1, y1, x2, y2, cx, cy As Double

		If f_refresh Then
			f_refresh = False
			Exit Sub
		End If

		clr = RGB(&HFFs, &HFFs, &HFFs)
		WD = 3
		work_dw.P1Graphics.DrawWidth = CType(WD, Integer)
		work_dw.P1Graphics.DrawMode = CType(7, Common.Vb6Enum_MODULE.Vb6DrawMode)

		DPtoLP(pfirst.X, pfirst.Y, x1, y1)
		DPtoLP(psecond.X, psecond.Y, x2, y2)
		' When a middle point is present, the line is drawn as two legs that bend at pmiddle.
		If pmiddle.X = 99999 Then
			work_dw.P1Graphics.Line(CType(x1, Single), CType(y1, Single), CType(x2, Single), CType(y2, Single), clr, "")
		Else
			DPtoLP(pmiddle.X, pmiddle.Y, cx, cy)
			work_dw.P1Graphics.Line(CType(x1, Single), CType(y1, Single), CType(cx, Single), CType(cy, Single), clr, "")
			work_dw.P1Graphics.Line(CType(cx, Single), CType(cy, Single), CType(x2, Single), CType(y2, Single), clr, "")
		End If
	End Sub

	Private Sub DispMRubber()
		Dim clr, i As Integer
		Dim WD As Integer
		Dim x1, y1, x2, y2 As Double

		If f_refresh Then
			f_refresh = False
			Exit Sub
		End If

		clr = RGB(&HFFs, &HFFs, &HFFs)
		WD = 1
		work_dw.P1Graphics.DrawWidth = WD
		work_dw.P1Graphics.DrawMode = CType(7, Common.Vb6Enum_MODULE.Vb6DrawMode)
		DPtoLP(psecond.X, psecond.Y, x1, y1)
		' Draws a fan of lines from psecond to each of the cmulti points in pmulti.
		For i = 0 To cmulti - 1
			DPtoLP(pmulti(i).X, pmulti(i).Y, x2, y2)
			work_dw.P1Graphics.Line(CType(x1, Single), CType(y1, Single), CType(x2, Single), CType(y2, Single), clr, "")
		Next i
		' The nested DispRubber call always draws, because f_refresh is already false at this
		' point. It also resets the pen width to 3.
		If pfirst.X <> 99999 Then
			DispRubber()
		End If
	End Sub

	Public Sub RubberRefresh()
		f_refresh = True
	End Sub

	''' <summary>
	''' Point pick restricted to layer 273 and type string "1D". PickPnt and PickPrt repeat this
	''' setup with other layers and types, and PickPatSqr repeats it with a rectangle.
	''' </summary>
	Private Sub PickPat(ByRef X As Single, ByRef Y As Single, ByRef mrc As Single, ByRef mid_Renamed As Integer)
		Dim PKD As PckData
		Dim typ As FixedLengthString
		typ = New FixedLengthString(32)
		PKD.PIC = 0 : PKD.SEL = 1
		PKD.GRP = 3
		PKD.lay = 273
		PKD.DCD = -1
		PKD.prt = False
		typ.Value = "1D"
		' Trims the fixed-length padding and null-terminates the string for the C++ side.
		PKD.TYP = Left(typ.Value, Len(RTrim(typ.Value))) & vbNullChar
		PKD.x1 = X
		PKD.y1 = Y
		crctb = DataSetLibrary.DataSet.Instance().CppFacade.CppPickPck(PKD)
		If crctb <> 0 Then
			ReDim rctb(crctb - 1)
			' Only the first hit's mrc and mid are returned to the caller.
			PICK_GET(rctb(0), mrc, mid_Renamed)
		End If
	End Sub

	Private Sub PickPnt(ByRef X As Single, ByRef Y As Single, ByRef mrc As Single, ByRef mid_Renamed As Integer)
		Dim PKD As PckData
		Dim typ As FixedLengthString
		typ = New FixedLengthString(32)
		PKD.PIC = 0 : PKD.SEL = 1
		PKD.GRP = 3
		PKD.lay = -1
		PKD.DCD = -1
		PKD.prt = False
		typ.Value = "123469ABCDH"
		PKD.TYP = Left(typ.Value, Len(RTrim(typ.Value))) & vbNullChar
		PKD.x1 = X
		PKD.y1 = Y
		crctb = DataSetLibrary.DataSet.Instance().CppFacade.CppPickPck(PKD)
		If crctb <> 0 Then
			ReDim rctb(crctb - 1)
			PICK_GET(rctb(0), mrc, mid_Renamed)
		End If
	End Sub

	''' <summary>
	''' Area pick (PIC = 1, SEL = 0) over the box from x1,y1 to x2,y2. The mrc and mid results are
	''' discarded, so only rctb and crctb carry the outcome.
	''' </summary>
	Private Sub PickPatSqr(ByRef x1 As Single, ByRef y1 As Single, ByRef x2 As Single, ByRef y2 As Single)
		Dim mid As Integer
		Dim mrc As Single
		Dim PKD As PckData
		Dim typ As FixedLengthString
		typ = New FixedLengthString(32)
		PKD.PIC = 1 : PKD.SEL = 0
		PKD.GRP = 3
		PKD.lay = 273
		PKD.DCD = -1
		PKD.prt = False
		typ.Value = "1D"
		PKD.TYP = Left(typ.Value, Len(RTrim(typ.Value))) & vbNullChar
		PKD.x1 = x1
		PKD.y1 = y1
		PKD.x2 = x2
		PKD.y2 = y2
		crctb = DataSetLibrary.DataSet.Instance().CppFacade.CppPickPck(PKD)
		If crctb <> 0 Then
			ReDim rctb(crctb - 1)
			PICK_GET(rctb(0), mrc, mid)
		End If
	End Sub

	Public Sub PickPrt(ByRef X As Single, ByRef Y As Single)
		Dim mid As Integer
		Dim mrc As Single
		Dim PKD As PckData
		Dim typ As FixedLengthString
		typ = New FixedLengthString(32)
		PKD.PIC = 0 : PKD.SEL = 1
		PKD.GRP = 3
		PKD.lay = -1
		PKD.DCD = -1
		PKD.prt = False
		typ.Value = "H"
		PKD.TYP = Left(typ.Value, Len(RTrim(typ.Value))) & vbNullChar
		PKD.x1 = X
		PKD.y1 = Y
		crctb = DataSetLibrary.DataSet.Instance().CppFacade.CppPickPck(PKD)
		If crctb <> 0 Then
			ReDim rctb(crctb - 1)
			PICK_GET(rctb(0), mrc, mid)
		End If
	End Sub

	''' <summary>
	''' Cuts SRC into irec through COM_PATCUT and collects its vertices. Unless patmod is 9, it also
	''' writes the cut records back under index 273 with the DRC map updated around the change. It
	''' needs crec &gt;= 1, because it reads irec(crec - 1).
	''' </summary>
	Private Sub CutData(ByRef SRC() As Common.TFDATA_MODULE.TFDATA, ByRef sct As Integer)
		Dim tix As Common.TFIndex
		Dim EP As Short
		Dim ber, bsr As Single
		Dim mirc(0) As Common.RecTbl
		Dim ix As Short
		Dim ecn As Integer
		Dim sr As Single

		Common.ReDim_UTILITY.DoReDim(Of Common.TFDATA_MODULE.TFDATA)(irec, sct, False)

		crec = COM_PATCUT(SRC, sct, modsr, moder, modpt1, modpt2, irec)

		tix = TF_IX(irec(0).L)
		bgnpno = tix.PNo
		tix = TF_IX(irec(crec - 1).L)
		prepno = tix.PNo

		For ix = 0 To crec - 1
			If irec(ix).typ = 1 Then
				MakePoint(irec(ix).R(0), irec(ix).R(1))
			End If
		Next ix

		' Adds the end point of the last record, so ipnt holds the start of every typ-1 record
		' followed by the final end.
		MakePoint(irec(crec - 1).R(2), irec(crec - 1).R(3))

		If patmod <> 9 Then
			cnflg = GetCurFlg(NETS(sigmr).X, NETS(sigmr).Y, ecn)

			DataSetLibrary.DataSet.Instance().CppFacade.CppDrcMapData(1, crctb, rctb)
			DataSetLibrary.DataSet.Instance().CppFacade.CppDrcMapData(2, 1, mrctb)

			Dim tpn As Short = 273

			tix = TF_IX(tpn)
			bsr = tix.EP
			sr = bsr
			tix = TF_IX(tpn)
			EP = tix.CNT

			For ix = 0 To crec - 1
				TFDT = irec(ix)
				' ber is captured before each TFDT_set call, so after the loop it holds the bsr of
				' the last record written, while sr keeps the first.
				ber = bsr
				TFDT_set(bsr, EP, 0)
			Next ix
			DataSetLibrary.DataSet.ActiveBoardFile().Tfix.SetEP_CNT(tpn, bsr, EP, 0)
			mirc(0).fid = 0
			mirc(0).bsr = sr
			mirc(0).ber = ber
			mirc(0).psr = -1
			mirc(0).PER = -1

			DataSetLibrary.DataSet.Instance().CppFacade.CppDrcMapData(1, 1, mirc)
			DataSetLibrary.DataSet.Instance().CppFacade.CppDrcMapData(2, 1, mirc)
			' The new range is mapped in before UpdateData. The picked and pre-existing tables are
			' then mapped back in state 1.
			UpdateData(sr, ber, 0)
			DataSetLibrary.DataSet.Instance().CppFacade.CppDrcMapData(1, 1, mrctb)
			DataSetLibrary.DataSet.Instance().CppFacade.CppDrcMapData(1, crctb, rctb)
		End If

		DispConPnt(0)

	End Sub

	''' <summary>
	''' Loads the block that starts at mrctb(0).bsr into irec and adds the start points of its typ-1
	''' records. Unlike CutData, it adds no closing end point.
	''' </summary>
	Private Sub SetSNodeData()
		Dim ix As Short
		Dim buf() As Common.TFDATA_MODULE.TFDATA
		buf = DataSetLibrary.DataSet.ActiveBoardFile().Tfdt.ToArray()
		crec = SetOneBlock(buf, mrctb(0).bsr, irec)
		bgnpno = TF_IX(irec(0).L).PNo
		For ix = 0 To crec - 1
			If irec(ix).typ = 1 Then
				MakePoint(irec(ix).R(0), irec(ix).R(1))
			End If
		Next ix
	End Sub

	Private Sub SetENodeData()
		Dim id As Integer
		Dim sb() As Common.TFDATA_MODULE.TFDATA = Nothing
		Dim ec As Integer
		Dim eb() As Common.TFDATA_MODULE.TFDATA = Nothing

		If crec = 0 Then Exit Sub
		If ecntb = -1 Then Exit Sub

		' Only a connection entry whose id is -2 is merged onto the current pattern.
		If cntb(ecntb).id <> -2 Then Exit Sub

		Dim buf() As Common.TFDATA_MODULE.TFDATA = DataSetLibrary.DataSet.ActiveBoardFile().Tfdt.ToArray()
		ec = SetOneBlock(buf, cntb(ecntb).rc.bsr, eb)
		SvRsIrec(True, sb, id)
		Common.ReDim_UTILITY.DoReDim(Of Common.TFDATA_MODULE.TFDATA)(irec, id + ec - 1, False)
		' irec is sized to id + ec entries before COM_PATCONNECT joins the saved records sb with
		' the end block eb.
		crec = COM_PATCONNECT(eb, ec, sb, id, irec)

		' mrctb is not grown here, so it must already have room at index cmrctb.
		mrctb(cmrctb) = cntb(ecntb).rc
		cmrctb = cmrctb + 1
	End Sub

	''' <summary>
	''' Returns -1 unless PICK_REC reports a distance from 0 to 0.1 with mrt = 0. In that case X and
	''' Y snap to the found point, and the result is 1 near the start of record sr, 2 near the end
	''' of record er, and 0 otherwise. Example: dlt = 0.05 with DX 0.005 from buf(sr).R(0) and DY
	''' matching gives 1.
	''' </summary>
	Private Function CheckOnPtn(ByRef buf() As Common.TFDATA_MODULE.TFDATA, ByRef sr As Single, ByRef er As Single, ByRef X As Double, ByRef Y As Double, ByRef mrc As Single) As Short
		Dim dlt As Single
		Dim mrt As Integer
		Dim DX, DY As Double

		CheckOnPtn = -1
		dlt = PICK_REC(buf, sr, er, X, Y, mrc, mrt, DX, DY)
		If dlt < 0 Then Exit Function
		If dlt > 0.1 Then Exit Function

		If mrt = 0 Then
			X = DX : Y = DY
			If Math.Abs(buf(CType(sr, Integer)).R(0) - DX) < 0.01 And Math.Abs(buf(CType(sr, Integer)).R(1) - DY) < 0.01 Then
				CheckOnPtn = 1
			ElseIf Math.Abs(buf(CType(er, Integer)).R(2) - DX) < 0.01 And Math.Abs(buf(CType(er, Integer)).R(3) - DY) < 0.01 Then
				CheckOnPtn = 2
			Else
				CheckOnPtn = 0
			End If
		End If
	End Function

	''' <summary>
	''' Snaps X and Y to PICK_REC's nearest point whatever the distance or mrt.
	''' </summary>
	Private Sub SetOnPtn(ByRef buf() As Common.TFDATA_MODULE.TFDATA, ByRef sr As Single, ByRef er As Single, ByRef X As Double, ByRef Y As Double, ByRef mrc As Single)
		Dim dlt As Single
		Dim mrt As Integer
		Dim DX, DY As Double
		dlt = PICK_REC(buf, sr, er, X, Y, mrc, mrt, DX, DY)
		X = DX
		Y = DY
	End Sub

	Private Sub SetPRctb()
		Dim ix As Short
		' An upper bound of crctb leaves room even if every entry is kept.
		ReDim prctb(crctb)
		cprctb = 0
		For ix = 0 To crctb - 1
			If rctb(ix).fid <> 0 Then
				prctb(cprctb) = rctb(ix)
				cprctb = cprctb + 1
			End If
		Next ix
	End Sub

	''' <summary>
	''' Loads the pid file next to fp, or next to the current board file when fp is empty, into
	''' PCB_ID.
	''' </summary>
	Public Sub GetPidFile(Optional ByRef fp As String = "")
		On Error GoTo GET1_ERR
		Dim fn As String
		Dim pnm As String

		If fp = "" Then
			fn = FileLyoutModule.B_FILE_NAME
		Else
			fn = fp
		End If
		pnm = FileUtility.ChangeExtention(fn, "pid")
100:
		Dim fa As New Common.FileAccessor
		fa.GetAllData(pnm, FileLyoutModule.PCB_ID)
		Exit Sub

GET1_ERR:
		' Erl reports the last numbered line, so failures after label 100 (DispNo) end the load
		' quietly. Earlier failures resume at the next statement.
		If Erl() = DispNo Then Exit Sub
		Resume Next
	End Sub

	''' <summary>
	''' Copies System.atr from SYS_DIR as the board's atr file only when the board has none and the
	''' system file exists. It never overwrites an existing file.
	''' </summary>
	Public Sub SetAtrFile()
		Dim nm, sysnm As String
		nm = FileUtility.ChangeExtention(FileLyoutModule.B_FILE_NAME, "atr")
		If My.Computer.FileSystem.FileExists(nm) Then Exit Sub
		sysnm = Common.PathUtility.SYS_DIR & "System.atr"
		If Not My.Computer.FileSystem.FileExists(sysnm) Then Exit Sub
		My.Computer.FileSystem.CopyFile(sysnm, nm)
	End Sub

	Public Function ChkConduction() As Boolean

		' Returns False on every call.
		ChkConduction = False : Exit Function

	End Function

End Module
