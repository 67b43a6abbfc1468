' Shared helpers for a board-data program: sorting the Pcnv table, localizing form fonts, drawing
' labels for board records, looking up sizes by code, and resetting the global working data for a
' new board. Most routines read and write module-level state held in FilePackage's layout and
' board modules, the active board file of DataSetLibrary and global arrays, so they return little
' and change shared tables in place. DISP_TCN_NO_ByPanelGraphics calls STAC_TO_DCODE2 to turn a
' stack code into a size code and then searches DC_TBL the same way Get_DC_Size does. SetCharset
' passes each font through SetProperFont, which replaces it by reference.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System.Runtime.InteropServices
Imports Common
Imports DataSetLibrary
Module Common_Module

	''' <summary>
	''' Charset values passed as the charset byte of System.Drawing.Font in SetProperFont.
	''' </summary>
	Private Const DEFAULT_CHARSET As Short = 1
	Private Const SYMBOL_CHARSET As Short = 2
	Private Const SHIFTJIS_CHARSET As Short = 128
	Private Const HANGEUL_CHARSET As Short = 129
	Private Const CHINESEBIG5_CHARSET As Short = 136
	Private Const CHINESESIMPLIFIED_CHARSET As Short = 134
	Private Const WC_NO_BEST_FIT_CHARS As Integer = 1024
	Private Const CP_ACP As Short = 0
	Private Const CP_OEMCP As Short = 1
	Private Const CP_MACCP As Short = 2
	Private Const CP_THREAD_ACP As Short = 3
	Private Const CP_SYMBOL As Short = 42
	Private Const CP_UTF7 As Integer = 65000
	Private Const CP_UTF8 As Integer = 65001

	Public Sub InitLicense()
	End Sub

	''' <summary>
	''' Comb-sorts Pcnv(1..n) in place, where element 0's PNo holds the count n, ordering by PNo
	''' and, for equal PNo, by LNO. Each pass compares elements a gap apart and swaps out-of-order
	''' pairs; the gap shrinks by 1.3 per pass, and sorting ends only after a pass with gap 1 makes
	''' no swap.
	''' </summary>
	Sub PCNV_Sort()

		On Error GoTo ErrorHandler

		Dim lastIdx, b_Renamed, i, k, j As Short
		Dim p_temp As PC_TBL
		Dim st As Short
		Dim sw As Short

		st = 1

		lastIdx = FilePackage.FileLyoutModule.Pcnv(0).PNo
		b_Renamed = FilePackage.FileLyoutModule.Pcnv(0).PNo




		Do 

			' Gap sequence for n = 10: Int(10/1.3) = 7, then 5, 3, 2, 1, then 1 repeatedly until a
			' pass is clean. With n of 0 or 1 the gap is forced to 1 and the pass below has no
			' iterations, so the loop ends at once.
			b_Renamed = Int(b_Renamed / 1.3) 
			If (b_Renamed < 1) Then b_Renamed = 1


			sw = 0
			' Last index whose partner j = i + gap still lies within 1..n; with n = 10 and gap 7,
			' i runs 1 to 3 and pairs (1,8), (2,9), (3,10).
			k = (st + lastIdx) - b_Renamed - 1

			For i = st To k

				j = i + b_Renamed
				If (FilePackage.FileLyoutModule.Pcnv(i).PNo > FilePackage.FileLyoutModule.Pcnv(j).PNo) Then
					p_temp = FilePackage.FileLyoutModule.Pcnv(i)
					FilePackage.FileLyoutModule.Pcnv(i) = FilePackage.FileLyoutModule.Pcnv(j)
					FilePackage.FileLyoutModule.Pcnv(j) = p_temp
					sw = sw + 1
                ElseIf (FilePackage.FileLyoutModule.Pcnv(i).PNo = FilePackage.FileLyoutModule.Pcnv(j).PNo) Then
                    If (FilePackage.FileLyoutModule.Pcnv(i).LNO > FilePackage.FileLyoutModule.Pcnv(j).LNO) Then
                        p_temp = FilePackage.FileLyoutModule.Pcnv(i)
                        FilePackage.FileLyoutModule.Pcnv(i) = FilePackage.FileLyoutModule.Pcnv(j)
                        FilePackage.FileLyoutModule.Pcnv(j) = p_temp
                        sw = sw + 1
                    End If
				End If

			Next i

		Loop Until sw = 0 And b_Renamed = 1

		Exit Sub
ErrorHandler: 
		' A runtime error ends the sort with Pcnv possibly only partly ordered, and shows the
		' error number and text in a message box titled with resource string 5132.
		i = MsgBox(CStr(VB.Err.Number) & " : " & ErrorToString, , UpgradeUtility.ResourcesGetString(5132))

	End Sub

	Public Sub BF_IX_CNV(ByRef FN1 As String)
		On Error GoTo ErrorHandler
		Return

		Dim BFI As BFIndex_MODULE.BFIndexO
		BFI.Initialize()
        Dim BFII As BFIndex_MODULE.BF_IX1
        BFII.Initialize()
		Dim FN2 As String
		Dim R1, R2 As FileAccessor
		Dim i, mx As Single

		mx = FileUtility.GetFileSize(FN1, -1) / 108


		FN2 = PathUtility.PCB_DIR & "WORK#1.CIX"

4:		FileUtility.FileDelete(FN2)

5:		R1 = New FileAccessor
		R2 = New FileAccessor

		'UPGRADE_WARNING: オープン オブジェクトの 下限 が変わりました。 ' をクリックしてください。
		R1.Open(FN1)
		'UPGRADE_WARNING: オープン オブジェクトの 下限 が変わりました。 ' をクリックしてください。
		R2.Open(FN2)

        For i = 1 To mx
            'UPGRADE_WARNING: オブジェクト R1.Get_. でカスタム プロパティが解決されました。 ' をクリックしてください。
10:         R1.GetData(BFI, i)
            BFII.IX11 = BFI
            'UPGRADE_WARNING: オブジェクト R2.Put_. でカスタム プロパティが解決されました。 ' をクリックしてください。
            R2.PutData(BFII, i)
        Next i

		R1.Close()
		R2.Close()

15:		FileUtility.FileDelete(FN1)
		FileUtility.RenameFile(FN2, FN1)

		Exit Sub
ErrorHandler: 
		If VB.Erl = 10 Then
			R1.Close()
			R2.Close()
		End If
		If VB.Erl = 4 Or VB.Erl = 15 Then Resume Next
	End Sub

	''' <summary>
	''' obj is replaced by a new Font with the locale's face and charset. Any failure ends the sub
	''' silently through the handler.
	''' </summary>
	Private Sub SetProperFont(ByRef obj As Object)
		On Error GoTo ErrorHandler
		Dim lcid As Integer
		lcid = Declare_System.GetUserDefaultLCID()

		' Only the four listed locale IDs are handled; 1041 leaves obj unchanged, and any other ID
		' falls through to the default-charset font built after the Select. Each new font keeps
		' the old size, style and unit.
		Select Case lcid
			Case 1028
				obj = New System.Drawing.Font("新細明體", obj.Size, obj.Style, obj.Unit, CByte(CHINESEBIG5_CHARSET))
				Exit Sub
			Case 1041
				Exit Sub
			Case 1042
				obj = New System.Drawing.Font("굴림", obj.Size, obj.Style, obj.Unit, CByte(HANGEUL_CHARSET))
				Exit Sub
			Case 2052
				obj = New System.Drawing.Font("宋体", obj.Size, obj.Style, obj.Unit, CByte(CHINESESIMPLIFIED_CHARSET))
				Exit Sub
		End Select

		obj = New System.Drawing.Font("", obj.Size, obj.Style, obj.Unit, CByte(DEFAULT_CHARSET))
		Exit Sub
ErrorHandler: 
		VB.Err.Number = VB.Err.Number
	End Sub


	''' <summary>
	''' Applies SetProperFont to the form's font and to each control directly in frm.Controls;
	''' controls nested inside containers are not visited. On Error Resume Next lets the loop
	''' continue past a control whose font read or write fails.
	''' </summary>
	Public Sub SetCharset(ByRef frm As System.Windows.Forms.Form)
		On Error Resume Next
		'UPGRADE_NOTE: c は更新されませんでした。 クリックしてください。 詳細:'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="A9E4979A-37FA-4718-9994-97DD76ED70A7"
		Dim c As System.Windows.Forms.Control
		' Declared as Object so it can be passed ByRef to SetProperFont, which reads Size, Style
		' and Unit late-bound and replaces the reference.
		Dim fnt As Object
		fnt = frm.Font
		SetProperFont(fnt)
		frm.Font = fnt

		For	Each c In frm.Controls
			fnt = c.Font
			SetProperFont(fnt)
			c.Font = fnt
		Next c

	End Sub

	Public Function GetDate() As String
		' The format pattern comes from resource string 9299, so the date layout follows the
		' resources rather than the code.
		GetDate = Format(Now, UpgradeUtility.ResourcesGetString(9299))
	End Function

	''' <summary>
	''' Maps a stack code to a size code in place. ST_TABL(0).SCD holds the entry count; entries
	''' 1..count are searched for the first matching SCD, and the result is that entry's DC(2), or
	''' DC(7) when DC(2) is 0. Example: if entry 3 matches with DC(2) = 0 and DC(7) = 25, SCD
	''' becomes 25.
	''' </summary>
	Private Sub STAC_TO_DCODE2(ByRef SCD As Short)

		Dim dc1 As S_TBL_MODULE.S_TBL
		Dim i As Short

		dc1 = FilePackage.BoadFileModule.ST_TABL(0)
		For i = 1 To dc1.SCD
			If FilePackage.BoadFileModule.ST_TABL(i).SCD = SCD Then Exit For
		Next i
		' After a full loop without Exit For, i is count + 1, so this detects no match; the caller
		' then gets 0 after the message.
		If i > dc1.SCD Then
			MsgBox(UpgradeUtility.ResourcesGetString(4721), , UpgradeUtility.ResourcesGetString(1994))
			SCD = 0
			Exit Sub
		End If

		SCD = FilePackage.BoadFileModule.ST_TABL(i).DC(2)
		If SCD = 0 Then SCD = FilePackage.BoadFileModule.ST_TABL(i).DC(7)


	End Sub

	''' <summary>
	''' Draws a text label for each qualifying record of the board's index ranges, onto mainGraphics
	''' when mode is 0 and onto subGraphics otherwise. Control moves by GoTo: NEXT_DSK picks an
	''' index entry, LOOP_F walks its records, DISP_ draws one, and NEXT_F and NEXT_dsk1 advance.
	''' </summary>
	Public Sub DISP_TCN_NO_ByPanelGraphics(ByRef mainGraphics As PanelGraphics, ByRef subGraphics As PanelGraphics, Optional ByRef mode As Short = 0)
		On Error GoTo ERR_

		Dim dc, d_code As Short
		Dim x, y1, d, mzz As Single
		Dim cl As Integer
		Dim p_cl As Short
		Dim dsk1 As Short
		Dim i As Short

		Dim data_no As Short

		Dim maxSize As Short
		Dim s As String
		If (mode = 0) Then
			' Font size scales with BAI, clamped to 10..60: BAI 2 gives 8, raised to 10; BAI 20
			' gives 80, cut to 60. y1 is half the text height so the label is centered vertically
			' on its point.
			maxSize = 4 * FilePackage.FileLyoutModule.BAI
			If (maxSize < 10) Then maxSize = 10
			If (maxSize > 60) Then maxSize = 60
			mainGraphics.FontSize = maxSize
			' 文字の半分の位置に表示する
			mainGraphics.TextHeight("1" * 0.5)
			y1 = mainGraphics.TextHeight("1") * 0.5
		Else
			subGraphics.FontSize = 9
			y1 = 0.2 * -1
		End If


		dsk1 = 1

		' D_CODE 保存
		d_code = FilePackage.FileLyoutModule.D_code

		' Both start at 0, so the first record with a nonzero code triggers the lookups below.
		p_cl = 0
		data_no = 0

NEXT_DSK: 
		' Only entries with flg 1 and KASI 0 are scanned, over the record range from SP up to but
		' not including EP.
		If FilePackage.BoadFileModule.TF_IX(dsk1).flg = 1 And FilePackage.BoadFileModule.TF_IX(dsk1).KASI = 0 Then
			mzz = FilePackage.BoadFileModule.TF_IX(dsk1).SP
		Else
			GoTo NEXT_dsk1
		End If

LOOP_F: 
		If mzz >= FilePackage.BoadFileModule.TF_IX(dsk1).EP Then GoTo NEXT_dsk1

		'UPGRADE_WARNING: オブジェクト TF_DT() の既定のプロパティを解決できませんでした。 ' をクリックしてください。
		FilePackage.BoadFileModule.TFDT = FilePackage.BoadFileModule.TF_DT(mzz)

		' A record with IID 9 is a link: R(0) gives the next record number to read, and mzz jumps
		' there without the usual increment.
		If FilePackage.BoadFileModule.TFDT.IID = 9 Then
			'UPGRADE_WARNING: オブジェクト TF_DT() の既定のプロパティを解決できませんでした。 ' をクリックしてください。
			mzz = FilePackage.BoadFileModule.TFDT.R(0)
			GoTo LOOP_F
		End If


		' Drawn records have nonzero flg, typ 13 or 2, and a positive R(7); all others go to
		' NEXT_F.
		If FilePackage.BoadFileModule.TFDT.flg = 0 Then
			GoTo NEXT_F
		ElseIf FilePackage.BoadFileModule.TFDT.R(7) > 0 And (FilePackage.BoadFileModule.TFDT.typ = 13 Or FilePackage.BoadFileModule.TFDT.typ = 2) Then
			GoTo DISP_
		End If


NEXT_F: 
		mzz += 1
		GoTo LOOP_F

NEXT_dsk1: 
		' Entries 1 to 255 are scanned, then 256 jumps straight to 272, the last one, so entries
		' 256..271 are never visited. D_code is restored only on this exit path.
		If dsk1 = 272 Then
			FilePackage.FileLyoutModule.D_code = d_code
			Exit Sub
		End If
		dsk1 += 1
		If dsk1 = 256 Then dsk1 = 272
		GoTo NEXT_DSK

DISP_: 


		Declare_Nclstd.GETFIELD_TFDT(FilePackage.BoadFileModule.TFDT, DD_Data_MODULE.WW1(0))
		s = ""

		' The label text is up to eight character codes from the extracted field, ending at the
		' first 0; if the first is 0, s stays empty and R(7) is printed instead.
		If DD_Data_MODULE.WW1(0).c(0) > 0 Then
			For i = 0 To 7
				If DD_Data_MODULE.WW1(0).c(i) = 0 Then Exit For

				'UPGRADE_WARNING: オブジェクト DD_Data.WW1() の既定のプロパティを解決できませんでした。 ' をクリックしてください。
				s = s & Chr(DD_Data_MODULE.WW1(0).c(i))
			Next i

		End If

		If FilePackage.BoadFileModule.TFDT.typ = 13 Then
			' The stack lookup runs only when the raw code changes. data_no keeps the last raw
			' code and dc the last converted one, which repeats reuse.
			If data_no <> FilePackage.BoadFileModule.TFDT.DCD Then
				data_no = FilePackage.BoadFileModule.TFDT.DCD
				dc = FilePackage.BoadFileModule.TFDT.DCD
				i = FilePackage.BoadFileModule.TFDT.DCD

				' ＳＴＡＣＫシンボルだったらＤコードに変換する
				STAC_TO_DCODE2(dc)
				FilePackage.BoadFileModule.TFDT.DCD = dc
			Else
				FilePackage.BoadFileModule.TFDT.DCD = dc
			End If

		End If


		' DC_TBL is searched only when the size code differs from the previous record's, so d
		' keeps its last value for runs of the same code; if no entry matches, d also keeps its
		' earlier value.
		If FilePackage.BoadFileModule.TFDT.DCD <> p_cl Then
			p_cl = FilePackage.BoadFileModule.TFDT.DCD
			For i = 1 To FilePackage.BoadFileModule.DC_TBL_MAX()
				If FilePackage.BoadFileModule.DC_TBL(i).cd = p_cl Then
                    'UPGRADE_WARNING: オブジェクト DC_TBL.DC_TBL() の既定のプロパティを解決できませんでした。 ' をクリックしてください。
                    d = FilePackage.BoadFileModule.DC_TBL(i).R(0)
					Exit For
				End If
			Next i
		End If
		' Labels whose size d is below ten times MmPerDot of the panel's third ancestor are
		' skipped; with MmPerDot 0.05 the cutoff is 0.5.
		If (d < (CType(mainGraphics.Parent.Parent.Parent, HasTfdataGraphics).MmPerDot * 10)) Then GoTo NEXT_F

		' x is half the text width, so CurrentX = R(0) - x centers the label horizontally on the
		' point R(0), R(1).
		If (mode = 0) Then
			If (s = "") Then
				'UPGRADE_WARNING: オブジェクト TFDT.R() の既定のプロパティを解決できませんでした。 ' をクリックしてください。
				x = mainGraphics.TextWidth((FilePackage.BoadFileModule.TFDT.R(7))) / 2
			Else
				x = mainGraphics.TextWidth(s) / 2
			End If
			'UPGRADE_WARNING: オブジェクト TFDT.R() の既定のプロパティを解決できませんでした。 ' をクリックしてください。
			cl = mainGraphics.Point(FilePackage.BoadFileModule.TFDT.R(0) - x / 2, FilePackage.BoadFileModule.TFDT.R(1) - y1 / 2)
			cl = cl Xor &HFFFFFF
			mainGraphics.ForeColor = UpgradeUtility.PaletteRGB(cl)
			'UPGRADE_WARNING: オブジェクト TFDT.R() の既定のプロパティを解決できませんでした。 ' をクリックしてください。
			mainGraphics.CurrentX = FilePackage.BoadFileModule.TFDT.R(0) - x
			'UPGRADE_WARNING: オブジェクト TFDT.R() の既定のプロパティを解決できませんでした。 ' をクリックしてください。
			mainGraphics.CurrentY = FilePackage.BoadFileModule.TFDT.R(1) - y1
			If (s = "") Then
				'UPGRADE_WARNING: オブジェクト TFDT.R() の既定のプロパティを解決できませんでした。 ' をクリックしてください。
				mainGraphics.Print((FilePackage.BoadFileModule.TFDT.R(7)))
			Else
				mainGraphics.Print(s)
			End If
		Else
			' Same drawing steps on subGraphics, where y1 is the fixed -0.2 set at the start, so
			' CurrentY becomes R(1) + 0.2 instead of a half-height offset.
			If (s = "") Then
				'UPGRADE_WARNING: オブジェクト TFDT.R() の既定のプロパティを解決できませんでした。 ' をクリックしてください。
				x = subGraphics.TextWidth((FilePackage.BoadFileModule.TFDT.R(7))) / 2
			Else
				x = subGraphics.TextWidth(s) / 2
			End If
			'UPGRADE_WARNING: オブジェクト TFDT.R() の既定のプロパティを解決できませんでした。 ' をクリックしてください。
			cl = subGraphics.Point(FilePackage.BoadFileModule.TFDT.R(0) - x / 2, FilePackage.BoadFileModule.TFDT.R(1) - y1 / 2)
			cl = cl Xor &HFFFFFF
			subGraphics.ForeColor = UpgradeUtility.PaletteRGB(cl)
			'UPGRADE_WARNING: オブジェクト TFDT.R() の既定のプロパティを解決できませんでした。 ' をクリックしてください。
			subGraphics.CurrentX = FilePackage.BoadFileModule.TFDT.R(0) - x
			'UPGRADE_WARNING: オブジェクト TFDT.R() の既定のプロパティを解決できませんでした。 ' をクリックしてください。
			subGraphics.CurrentY = FilePackage.BoadFileModule.TFDT.R(1) - y1
			If (s = "") Then
				'UPGRADE_WARNING: オブジェクト TFDT.R() の既定のプロパティを解決できませんでした。 ' をクリックしてください。
				subGraphics.Print((FilePackage.BoadFileModule.TFDT.R(7)))
			Else
				subGraphics.Print(s)
			End If
		End If
		GoTo NEXT_F
' Resume Next continues at the statement after any failing one, so an error on one record does not
' stop the scan.
ERR_: 
		Resume Next

	End Sub

	''' <summary>
	''' Returns the size R(0) of the first DC_TBL entry whose cd equals DC. Codes below 10 and codes
	''' not found both return 0; DC 5, for example, returns 0 without searching.
	''' </summary>
	Function Get_DC_Size(ByRef DC As Short) As Single
		Dim i As Short

		If DC < 10 Then GoTo ERR_

		'UPGRADE_WARNING: オブジェクト DC_TBL.DC() の既定のプロパティを解決できませんでした。 ' をクリックしてください。
		For i = 1 To FilePackage.BoadFileModule.DC_TBL_MAX()
			If FilePackage.BoadFileModule.DC_TBL(i).cd = DC Then
                'UPGRADE_WARNING: オブジェクト DC_TBL.DC() の既定のプロパティを解決できませんでした。 ' をクリックしてください。
                Get_DC_Size = FilePackage.BoadFileModule.DC_TBL(i).R(0)
                Exit Function
            End If
		Next i

ERR_: 
		Get_DC_Size = 0
	End Function

	''' <summary>
	''' Resets shared working data for a new board: selection and board arrays are reallocated to
	''' fixed capacities, the active board file's tables are cleared, and counters and reference
	''' tables go back to starting sizes.
	''' </summary>
	Sub NEW_DATA_INIT_SUB()

		' ReDim takes an upper bound, so each SEL_ array gets indices 0..1000, 1001 elements; the
		' MAXbb arrays below are sized the same way.
		MAXsel = 1000
		ReDim SEL_SP(MAXsel)
		ReDim SEL_EP(MAXsel)
        ReDim SEL_SBP(MAXsel)
        ReDim SEL_EBP(MAXsel)

		MAXbb = 1000
		ReDim bid(MAXbb)
		ReDim MLINE(MAXbb)
		ReDim BCOL(2)
		'UPGRADE_WARNING: 配列の下限は '0' に設定されます。 ' をクリックしてください。
		ReDim bdc(MAXbb)
		ReDim brid(MAXbb)
		ReDim bGno(MAXbb) ' BGと基盤の関連付け用（MAXbbの NO)


		' エリア内部品キャンセル等で使用
		FILE_LYOUT.BC_PP = -1
		ReDim_UTILITY.DoReDim(FILE_LYOUT.BC_TFDT, 1, False)

        DataSetLibrary.DataSet.ActiveBoardFile().Tfix.Clear()
        DataSetLibrary.DataSet.ActiveBoardFile().Tfdt.Clear()
        DataSetLibrary.DataSet.ActiveBoardFile().Tfdt.ReDimDatas(False, 10000)

        ' The update switch is reset only for the current Surface; other surfaces keep their
        ' values.
        FilePackage.BoadFileModule.TFDT_UPDATE_SW(FilePackage.BoadFileModule.Surface) = 0

        DataSetLibrary.DataSet.ActiveBoardFile().Tfix.Version = 7
        DataSetLibrary.DataSet.ActiveBoardFile().Stack.Clear()
        DataSetLibrary.DataSet.ActiveBoardFile().PLayer.Clear()
        DataSetLibrary.DataSet.ActiveBoardFile().Pcnv.Clear()
        DataSetLibrary.DataSet.ActiveBoardFile().Bfix.Clear()
        DataSetLibrary.DataSet.ActiveBoardFile().Bfdt.Clear()
        DataSetLibrary.DataSet.ActiveBoardFile().Apt.Clear()
        DataSetLibrary.DataSet.ActiveBoardFile().Nets.Clear()
        DataSetLibrary.DataSet.ActiveBoardFile().Netz.Clear()
        DataSetLibrary.DataSet.ActiveBoardFile().Netp.Clear()
        DataSetLibrary.DataSet.ActiveBoardFile().Netc.Clear()

        ' ＤＯ関連メモリー初期化
        DO_POIT = 0 ' ＤＯ個数
        DO_MAX_POIT = 0
        ReDim GR_NO(200)
        MAXdo = 1
        ReDim SEL_FLG(FilePackage.BoadFileModule.TF_IX(0).EP + 100)
        ReDim DO_REC(1) ' ＤＯ個数
        ReDim DO_F(1) ' 設定値
        ReDim DO_T(1) ' 全点数
        ReDim DO_ACT(1) ' 選択中
        ReDim DO_ST(1)
        ReDim DO_EN(1)

        DO_SCL.Clear()
        ' mx and my_Renamed shrink to a single element, index 0, set to 0.
        ReDim mx(0)
        ReDim my_Renamed(0)
        mx(0) = 0
        my_Renamed(0) = 0

        FilePackage.FileLyoutModule.haba_sw = 2
        Draw_XY.flg = False

        ' C_REF and B_REF are sized together with their _MAX counters, 1000 and 100, so a counter
        ' must change whenever its array size does; element 0's flg or s is then zeroed.
        ReDim_UTILITY.DoReDim(Global_Data_MODULE.C_REF, 1000, False)
        Global_Data_MODULE.C_REF(0).flg = 0
        Global_Data_MODULE.C_REF_MAX = 1000

        ReDim_UTILITY.DoReDim(Global_Data_MODULE.B_REF, 100, False)
        Global_Data_MODULE.B_REF(0).s = 0
        Global_Data_MODULE.B_REF_MAX = 100

        ReDim PcolTbl(0)
        RP_TBL_CNT = -1

    End Sub

End Module
