' Holds the layout module's shared state and moves parts of it between memory and files: the
' active board's net collections, the surface (beta) table BETAP with its count nBETAP, the NPTPIN
' pin table with nNPTPIN, and the LayColor layer colours. Companion files are found by replacing
' the last three characters of the board file name, so BOARD.BRD becomes BOARD.NPT or BOARD.SRF.
' GetSrfFile reads BETAP in the current or the older record layout. When there is no usable file
' it falls back to InitBeta, which calls AddBeta once for each plane that has no POJ=2 layer.
' AddBeta and CopyBeta write at index nBETAP before incrementing it, and DelBeta shifts entries
' down and shrinks the array, so nBETAP tracks the entries in use.
Option Strict Off
Option Explicit On
Module FILE_LYOUT
	
	'グローバル
	Public Pair As Common.PairLay() 'ペア解析
	Public BF_NO As Single
	Public NOW_BF_NO As Single
	Public NOW_BF_NM As String
	Public BFIX As Common.BFIndex_MODULE.BFIndex
	Public BC_TFDT As Common.TFDATA_MODULE.TFDATA()
	Public BC_PP As Single
	Public WBF_IX As Common.BFIndex_MODULE.BFIndex()
	Public WBTF_DT As Common.TFDATA_MODULE.TFDATA()
	Public BP_TF_DT As Common.TFDATA_MODULE.TFDATA(,)
	Public BP_TF_IX(299, 1) As Common.TFIndex
	Public BP_TFDT_CNT(1) As Integer
	Public TBL_EX As Common.DCAPT_MODULE.DCAPT()
	Public NET0 As Common.NETPARA_MODULE.NETPARA
	Public S_NETS As Common.NETPARA_MODULE.NETPARA()

	Public DRCP() As Common.DRCPARA
	Public DRC2() As Common.DRCPARA2
	Public DRC3() As Common.DRCPARA3
	''' <summary>
	''' Count of BETAP entries in use; the append, copy and delete routines below grow or shrink
	''' BETAP around this value.
	''' </summary>
	Public nBETAP As Short
	Public BETAP As Common.BETAPARA_MODULE.BETAPARA()

    '念のため残しておく
	Public BETAP_OLD_COUNT As Integer
	''' <summary>
	''' Receives records in the older SRF layout inside GetSrfFile; each one is converted into
	''' BETAP.
	''' </summary>
	Public BETAP_OLD As Common.BETAPARA_MODULE.BETAPARA_OLD()

	Public LAY_Zno(255) As Short
	Public LayerZoku(255) As Short
	Public ZokuLayer(320) As Short
	Public EXTNET() As Common.ExttblMODULE.Exttbl
	Public NextNet As Integer
	Public nNPTPIN As Integer
	Public NPTPIN() As Common.Npttbl_MODULE.Npttbl
	Public nSILKP As Short
	Public SILKP() As Common.SILKPARA_MODULE.SILKPARA
	Public CCHKP As Common.CCHKMAX_MODULE.CCHKPARA
	Public nPLTF As Short
	Public PLTF() As Common.PALETTE
	Public LayColor As Common.LayColorT
	Public ArtTbl() As Common.Artlayr
	Public ArtTno As Integer
	Public HolTbl() As Common.Holtabl
	Public HolTno As Short
	Public MojiP(9) As Common.Moji_Para
	Public Cross_Lay(200) As Common.Cross_TYP '交点移動可否テーブル(コモン用)
	Public CRPPrm As Common.CRParam

	Public CRPPrmPF(4) As String '0:配線用PS Set DCB;‥1:切削用PS  REM PS COND (LATER)2,3,予備
	Public NP As Common.NCpara_MODULE.NCpara

	Public BF_NAME() As String '版名称(GERBER LAYER -> BOAD 変換用)
	Public BK_ID As Common.B_ID_MODULE.B_ID
	Public BK_ID2 As Common.B_ID_MODULE.B_ID2
	Public KAN_R() As Common.KAN_0_MODULE.KAN_0
	Public KAN_MAX0 As Single
	Public KAN_R_MAX As Single



	' ----- 07/02/13 -----
	Public Sub GetNetFile()
		' Nets, Netz and Netc load first, then net colours are set; Netp and Bnk load only outside
		' viewer mode. An exception shows its message and skips every load after it.
		Try
			Call DataSetLibrary.DataSet.ActiveBoardFile.Nets.Load(Common.PathUtility.TEMP_DIR & "DUMMY" & ".")
			Call DataSetLibrary.DataSet.ActiveBoardFile.Netz.Load(Common.PathUtility.TEMP_DIR & "DUMMY" & ".")
			Call DataSetLibrary.DataSet.ActiveBoardFile.Netc.Load(Common.PathUtility.TEMP_DIR & "DUMMY" & ".")
			Call DataSetLibrary.FilePackage.FileLyoutModule.SetNetColor()

			If DataSetLibrary.FilePackage.FileLyoutModule.License.IsViewer = False Then
				Call DataSetLibrary.DataSet.ActiveBoardFile.Netp.Load(Common.PathUtility.TEMP_DIR & "DUMMY" & ".")
				Call DataSetLibrary.DataSet.ActiveBoardFile.Bnk.Load(Common.PathUtility.TEMP_DIR & "DUMMY" & ".")
			End If
		Catch ex As Exception
			MsgBox(ex.Message)
		End Try
	End Sub

	''' <summary>
	''' Only Nets, Netz and Netp (outside viewer mode) are written to B_FILE_NAME; Netc and Bnk are
	''' loaded by GetNetFile but not saved here.
	''' </summary>
	Public Sub PutNetFile()
		Try
			Call CType(DataSetLibrary.DataSet.ActiveBoardFile.Nets, DataSetLibrary.FilePackage.NetsCollection).Save(DataSetLibrary.FilePackage.FileLyoutModule.B_FILE_NAME)
			Call DataSetLibrary.DataSet.ActiveBoardFile.Netz.Save(DataSetLibrary.FilePackage.FileLyoutModule.B_FILE_NAME)
			If DataSetLibrary.FilePackage.FileLyoutModule.License.IsViewer = False Then
				Call DataSetLibrary.DataSet.ActiveBoardFile.Netp.Save(DataSetLibrary.FilePackage.FileLyoutModule.B_FILE_NAME)
			End If
		Catch ex As Exception
			MsgBox(ex.Message)
		End Try
	End Sub

	''' <summary>
	''' PTN marks each plane 1..PL_TBL(0).PNo-1 that has a used (flg=1) layer with POJ=2, and
	''' AddBeta runs for every unmarked plane. With PNo=4 and a POJ=2 layer only on plane 2, entries
	''' are added for planes 1 and 3.
	''' </summary>
	Private Sub InitBeta()
		Dim PTN(64) As Short
		Dim i As Short
		Dim SETC As Short
		Dim IGAC As Short

		''ベータ領域の初期化
		''初期データは基板面,内層０面,反転品外枠ベータで初期化する.
		SETC = 0
		' The counters start at 0, so the first surface-side and inner names get the number 1.
		IGAC = 0
		nBETAP = 0
		For i = 1 To DataSetLibrary.FilePackage.BoadFileModule.PL_TBL(0).PNo - 1
			PTN(i) = 0
		Next i
		For i = 1 To 255
			If (DataSetLibrary.FilePackage.BoadFileModule.TF_IX(i).flg = 1 And DataSetLibrary.FilePackage.BoadFileModule.TF_IX(i).POJ = 2 And DataSetLibrary.FilePackage.BoadFileModule.TF_IX(i).PNo > 0) And DataSetLibrary.FilePackage.BoadFileModule.TF_IX(i).PNo < DataSetLibrary.FilePackage.BoadFileModule.PL_TBL(0).PNo Then
				PTN(DataSetLibrary.FilePackage.BoadFileModule.TF_IX(i).PNo) = 1
			End If
		Next i

		'' 2005.06.14 シルク対応 シルクのベータは作成しない
		For i = 1 To DataSetLibrary.FilePackage.BoadFileModule.PL_TBL(0).PNo - 1
			If PTN(i) = 0 Then Call AddBeta(i, SETC, IGAC)
		Next i

	End Sub


	''' <summary>
	''' Appends one entry at index nBETAP for plane ply. sct and ict are counters passed by
	''' reference, so numbering continues across calls from the same caller.
	''' </summary>
	Public Sub AddBeta(ByRef ply As Short, ByRef sct As Short, ByRef ict As Short)
		Dim i As Short

		Call Common.ReDim_UTILITY.DoReDim(Of Common.BETAPARA_MODULE.BETAPARA)(True, BETAP, nBETAP)
		Dim the_ply As Short
		' Plane 0 is mapped to 1 for the PL_TBL lookups and the gap index the_ply-1, so that index
		' is never negative.
		If ply > 0 Then the_ply = ply Else the_ply = 1
		BETAP(nBETAP).flg = 1
		BETAP(nBETAP).ply = CByte(the_ply) '選択平面
		' Cases are tested in order, so with two planes (PNo-1 = 1) plane 1 takes the first-plane
		' case. For example, with PNo=4, planes 1 and 3 get surface names and plane 2 gets an
		' inner name numbered by ict.
		Select Case ply
			Case 0
				BETAP(nBETAP).pnm = Common.UpgradeUtility.ResourcesGetString(2262) & Str(nBETAP + 1) '名称
			Case 1
				If DataSetLibrary.FilePackage.BoadFileModule.PL_TBL(the_ply).P_ZOK = 1 Then
					BETAP(nBETAP).pnm = Common.UpgradeUtility.ResourcesGetString(6408) '名称
				Else
					sct = sct + 1
					BETAP(nBETAP).pnm = Common.UpgradeUtility.ResourcesGetString(3185) & Str(sct) '名称
				End If
			Case DataSetLibrary.FilePackage.BoadFileModule.PL_TBL(0).PNo - 1
				If DataSetLibrary.FilePackage.BoadFileModule.PL_TBL(the_ply).P_ZOK = 1 Then
					BETAP(nBETAP).pnm = Common.UpgradeUtility.ResourcesGetString(3755) '名称
				Else
					sct = sct + 1
					BETAP(nBETAP).pnm = Common.UpgradeUtility.ResourcesGetString(3185) & Str(sct) '名称
				End If
			Case Else
				ict = ict + 1
				BETAP(nBETAP).pnm = Common.UpgradeUtility.ResourcesGetString(3472) & Str(ict) '名称
		End Select
		BETAP(nBETAP).sfg = 0 '検索フラグ
		BETAP(nBETAP).cfg = 0 'チェックフラグ
		BETAP(nBETAP).dfg = 0 'データフラグ
		BETAP(nBETAP).cpn = 0 'チェックパターン番号
		BETAP(nBETAP).oct_Renamed = 0 'オクタント数
		BETAP(nBETAP).afg = 3 'オーバーラップフラグ

		'外形ライン指定
		BETAP(nBETAP).oly = 0 '外形レイヤ指定
		BETAP(nBETAP).ely = 0 'ベータを作成したＡＤ線幅(サイズ)
		'引き出し指定
		For i = 1 To 255
			BETAP(nBETAP).inh(i) = 0
			BETAP(nBETAP).igp(i) = 0
		Next i
		BETAP(nBETAP).bcd = 0
		BETAP(nBETAP).SCD = 0
		'LAYの初期値で初期化
		BETAP(nBETAP).lly(0) = 1 '自己版
		For i = 1 To 255
			' Matching uses ply, not the_ply, so for ply 0 only layers on plane 0 are enabled.
			' Allowed L_ZOK values are 2, 12 and 31 to 140, and each enabled layer takes the
			' plane's minimum gap.
			If (DataSetLibrary.FilePackage.BoadFileModule.TF_IX(i).flg = 1 And DataSetLibrary.FilePackage.BoadFileModule.TF_IX(i).PNo = ply) And (DataSetLibrary.FilePackage.BoadFileModule.TF_IX(i).L_ZOK = 2 Or DataSetLibrary.FilePackage.BoadFileModule.TF_IX(i).L_ZOK = 12 Or (DataSetLibrary.FilePackage.BoadFileModule.TF_IX(i).L_ZOK > 30 And DataSetLibrary.FilePackage.BoadFileModule.TF_IX(i).L_ZOK < 141)) Then
				BETAP(nBETAP).lly(i) = 1
				BETAP(nBETAP).lgp(i) = DataSetLibrary.FilePackage.FileLyoutModule.DRCG(0).gap(the_ply - 1, 0, 0) '最小間隔をセット
			Else
				BETAP(nBETAP).lly(i) = 0
				BETAP(nBETAP).lgp(i) = 0 '最小間隔をセット
			End If
		Next i
		'ＷＩＮＤＯＷ CLEARANCE項目
		BETAP(nBETAP).win(0) = 0
		' The window clearance uses gap slot 0 and the stack clearance uses slot 12 of the same
		' plane row.
		BETAP(nBETAP).win(1) = DataSetLibrary.FilePackage.FileLyoutModule.DRCG(0).gap(the_ply - 1, 0, 0) '最小間隔をセット
		BETAP(nBETAP).stk(0) = DataSetLibrary.FilePackage.FileLyoutModule.DRCG(0).gap(the_ply - 1, 12, 0) '最小間隔をセット
		BETAP(nBETAP).stk(1) = -1

		'スタック項目
		For i = 0 To 10
			BETAP(nBETAP).Stack(i) = -1
		Next i
		BETAP(nBETAP).del = 0
		BETAP(nBETAP).SIG(0) = ""
		' The count is raised only after the entry is filled, so nBETAP-1 is the index of the new
		' last entry.
		nBETAP = nBETAP + 1
	End Sub
	''' <summary>
	''' Later entries are shifted down over PNo and the array is resized to the new count. For
	''' example, with nBETAP=3 and PNo=0, entries 1 and 2 move to 0 and 1, and nBETAP becomes 2. The
	''' array is released when it becomes empty.
	''' </summary>
	Public Sub DelBeta(ByRef PNo As Short)
		Dim i As Short

		For i = PNo + 1 To nBETAP - 1
			BETAP(i - 1) = BETAP(i)
		Next i
		nBETAP = nBETAP - 1
		If nBETAP = 0 Then
			BETAP = Nothing
		Else
			Call Common.ReDim_UTILITY.DoReDim(Of Common.BETAPARA_MODULE.BETAPARA)(True, BETAP, nBETAP - 1)
		End If
	End Sub
	''' <summary>
	''' The selected entry is appended as a new last entry with the same field values.
	''' </summary>
	Public Sub CopyBeta(ByRef PNo As Short)
		Call Common.ReDim_UTILITY.DoReDim(Of Common.BETAPARA_MODULE.BETAPARA)(True, BETAP, nBETAP)
		BETAP(nBETAP) = BETAP(PNo)
		nBETAP = nBETAP + 1
	End Sub
	Public Sub GetNptFile( _
		 Optional ByRef fp As String = "")
		Dim fnam As String
		Dim IxIO1 As Integer

		' The count is cleared first, so a missing or empty file leaves nNPTPIN at 0 with NPTPIN
		' holding one element.
		nNPTPIN = 0
		If fp = "" Then
			fnam = DataSetLibrary.FilePackage.FileLyoutModule.B_FILE_NAME
		Else
			fnam = fp
		End If
		If fnam = "" Then Exit Sub
		' For example, C:\x\BOARD.BRD becomes C:\x\BOARD.NPT; the name must have at least three
		' characters.
		Dim nptfnam As String = Left(fnam, Len(fnam) - 3) & "NPT"
		Call Common.ReDim_UTILITY.DoReDim(Of Common.Npttbl_MODULE.Npttbl)(NPTPIN, 0, False)
		If Common.FileUtility.GetFileExists(nptfnam) = False Then Exit Sub
		' The record count is the file size divided by one record's length; for example, 1200
		' bytes with 40-byte records gives 30 records.
		IxIO1 = CInt(Common.FileUtility.GetFileSize(nptfnam, -1) / Len(NPTPIN(0)))
		If IxIO1 = 0 Then Exit Sub
		Call Common.ReDim_UTILITY.DoReDim(Of Common.Npttbl_MODULE.Npttbl)(NPTPIN, IxIO1 - 1, False)
		nNPTPIN = IxIO1
		Call Common.FileUtility.BinaryGet(Of Common.Npttbl_MODULE.Npttbl)(nptfnam, NPTPIN)
	End Sub
	Public Sub PutNptFile( _
		 Optional ByRef fp As String = "")
		Dim fnam As String

		On Error GoTo ErrorHand
		If fp = "" Then
			fnam = DataSetLibrary.FilePackage.FileLyoutModule.B_FILE_NAME
		Else
			fnam = fp
		End If
		If fnam = "" Then Exit Sub
		Dim nptfnam As String = Left(fnam, Len(fnam) - 3) & "NPT"
100:
		' Label 100 covers the delete; an error from it resumes at the next
		' statement, so a missing old file does not stop the write.
		Call Common.FileUtility.FileDelete(nptfnam)
		' Because the old file is already deleted, a zero count leaves no NPT file on disk.
		If nNPTPIN = 0 Then Exit Sub
110:
		' Writes NPTPIN as it stands; nothing is written when nNPTPIN is 0.
		Call Common.FileUtility.BinaryPut(Of Common.Npttbl_MODULE.Npttbl)(nptfnam, NPTPIN)
		Exit Sub
ErrorHand:
		If Erl() = 100 Then Resume Next
		' Errors other than the delete are passed on to the caller with their original number,
		' source and description.
		Err.Raise(Err.Number, Err.Source, Err.Description)
	End Sub
	Public Sub GetLayerColor()
        On Error GoTo ErrorHand_Renamed

        Dim fnam As String = Common.PathUtility.SYS_DIR & "SYSTEM.col"
100:
		' A SYSTEM.col file of at least one byte is taken as is. Any error in the size check or
		' the read resumes at 200 and rebuilds the colours.
		If Common.FileUtility.GetFileSize(fnam, -1) >= 1 Then
			Common.FileUtility.BinaryGet(Of Common.LayColorT)(fnam, LayColor)
			Exit Sub
		End If
200:
		Dim i As Short
		' The rebuild copies LayerZoku into zno and takes each used layer's colours from TF_IX;
		' unused layers get blue. The result is saved so the next call reads the file.
		For i = 1 To 255
			LayColor.zno(i) = LayerZoku(i)
			If DataSetLibrary.FilePackage.BoadFileModule.TF_IX(i).flg = 0 Then
				LayColor.lcl(i) = RGB(0, 0, 255)
				LayColor.fcl(i) = RGB(0, 0, 255)
			Else
				LayColor.lcl(i) = DataSetLibrary.FilePackage.BoadFileModule.TF_IX(i).L_COL
				LayColor.fcl(i) = DataSetLibrary.FilePackage.BoadFileModule.TF_IX(i).F_COL
			End If
		Next i
		Call PutLayerColor()
		Exit Sub
ErrorHand_Renamed:
		' Errors after label 200 resume at the next statement, so one failed step does not stop
		' the rebuild.
		If Erl() = 100 Then Resume 200
		Resume Next
	End Sub
	''' <summary>
	''' Overwrites SYSTEM.col with the current LayColor; GetLayerColor reads the same path.
	''' </summary>
	Public Sub PutLayerColor()
		Dim fnam As String = Common.PathUtility.SYS_DIR & "SYSTEM.col"
		Call Common.FileUtility.BinaryPut(Of Common.LayColorT)(fnam, LayColor)
	End Sub
	''' <summary>
	''' Calls Initialize on the structure globals of this module and the board's TFDT and BTFDT.
	''' </summary>
	Public Sub File_Lyout_Initialize()
		Call BFIX.Initialize()
		Call DataSetLibrary.FilePackage.BoadFileModule.TFDT.Initialize()
		Call DataSetLibrary.FilePackage.BoadFileModule.BTFDT.Initialize()
		Call NET0.Initialize()
		Call CCHKP.Initialize()
		Call LayColor.Initialize()
		'CHECK DATAファイル用のインスタンス定義
		Call NP.Initialize()
		Call CRPPrm.Initialize()
	End Sub

	Public Sub GetSrfFile(Optional ByRef fp As String = "")
		Dim fl As String = ""
		Dim ap As Integer
		Dim fnam As String
		Dim new_fnam As String
		Dim r As Integer
		Dim i As Integer
		Dim j As Integer

		On Error GoTo ErrorHand_Renamed

		Call Common.ReDim_UTILITY.DoReDim(Of Common.BETAPARA_MODULE.BETAPARA)(BETAP, 0, False)
		If fp = "" Then
			fnam = DataSetLibrary.FilePackage.FileLyoutModule.B_FILE_NAME
		Else
			fnam = fp
		End If
		' Same naming rule as the NPT file: the last three characters are replaced with SRF.
		new_fnam = Left(fnam, Len(fnam) - 3) & "SRF"
		' A result of -1 skips straight to the defaults. A positive result means conversion wrote
		' a file named in fl, which is read instead and deleted after a successful load.
		r = Common.Declare_Nclstd.ConvertFmt(new_fnam, 4, fl) 'NEW SRF
		If r <> -1 Then
			If r > 0 Then new_fnam = fl
100:
			ap = Common.FileUtility.GetFileSize(new_fnam, -1)
			' The layout is chosen from the file size: a multiple of the current record length is
			' read directly. The new layout is tested first, so a size that both lengths divide is
			' always read as new.
			If ap Mod Len(CType(Nothing, Common.BETAPARA_MODULE.BETAPARA_IO)) = 0 Then
				Common.FileUtility.BinaryGetIO(Of Common.BETAPARA_MODULE.BETAPARA, Common.BETAPARA_MODULE.BETAPARA_IO)(new_fnam, BETAP)
			ElseIf ap Mod Len(CType(Nothing, Common.BETAPARA_MODULE.BETAPARA_OLD_IO)) = 0 Then
				Common.FileUtility.BinaryGetIO(Of Common.BETAPARA_MODULE.BETAPARA_OLD, Common.BETAPARA_MODULE.BETAPARA_OLD_IO)(new_fnam, BETAP_OLD)
				ReDim BETAP(BETAP_OLD.Length - 1)
				For i = 0 To BETAP_OLD.Length - 1
					BETAP(i) = BETAP_OLD(i).VerUpData
				Next
			Else
				GoTo 200
			End If
110:
			' Errors from here on resume at the next statement instead of falling back to
			' defaults.
			nBETAP = CShort(BETAP.Length)
			For j = 0 To nBETAP - 1
				' A zero overlap flag is derived from the octant count; for example, oct 2 gives
				' afg 3.
				If BETAP(j).afg = 0 Then BETAP(j).afg = CDbl(BETAP(j).oct_Renamed) + 1
			Next j
			If fl <> "" Then Call Common.FileUtility.FileDelete(fl)
			Exit Sub
		End If
200:
		' Reached when conversion reports -1, the size fits neither layout, or the read fails.
		Call InitBeta()
		Exit Sub
ErrorHand_Renamed:
		If Erl() = 100 Then Resume 200
		' Other errors resume at the next statement, so one failed step does not stop the
		' rest.
		Resume Next
	End Sub


	''' <summary>
	''' The old SRF file is always deleted first. With no entries, nothing is written, and only the
	''' current record layout is ever written.
	''' </summary>
	Public Sub PutSrfFile(Optional ByRef fp As String = "")
		Dim fnam As String
		If fp = "" Then
			fnam = DataSetLibrary.FilePackage.FileLyoutModule.B_FILE_NAME
		Else
			fnam = fp
		End If
		Dim new_fnam As String = Left(fnam, Len(fnam) - 3) & "SRF"
		Call Common.FileUtility.FileDelete(new_fnam)
		If nBETAP = 0 Then Exit Sub
		Call Common.FileUtility.BinaryPutIO(Of Common.BETAPARA_MODULE.BETAPARA, Common.BETAPARA_MODULE.BETAPARA_IO)(new_fnam, BETAP)
	End Sub
End Module
