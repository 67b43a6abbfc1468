' Runs a side-by-side comparison of two circuit-board data sets, either two board files or two
' sets of Gerber files, and highlights them in contrasting colours that can blink. The form picks
' the data (a selection panel, then for Gerber a pairing panel), unpacks or converts each set into
' a board file held in ComBrd, writes a DUMMY copy of data 1, reopens that dummy and attaches both
' boards as layers through CLD_ADD. SetDisEnv snapshots the main window's display settings at load
' and restores them on close. SetCLDColor saves each board's colours into CL1/CF1 or CL2/CF2
' before overwriting them, so a save must always come before a restore. Closing runs
' PCB_COMPARISON_END unless canflg is set, and that routine reloads or clears the workspace and
' deletes the dummy and temporary files.
Option Strict Off
Option Explicit On

Imports Common
Imports DataSetLibrary.FilePackage

Friend Class frmCmp
	Inherits System.Windows.Forms.Form

	Private dspflg As Integer ' 0:通常表示 1:照合表示(黒) 2:照合表示(黄)
	''' <summary>
	''' Mode applied by the previous DispChange call; -1 makes DispChange run fully and reselect the
	''' data tabs. DispChange itself never updates it; only frmCmp_Initialize and the mode buttons
	''' do.
	''' </summary>
	Private oldflg As Integer ' 一つ前に表示していたデータ
	''' <summary>
	''' Set by UnCompress: 1 when the chosen file had a comp or view extension and was unpacked, 0
	''' otherwise.
	''' </summary>
	Private FileType As Integer ' 基板データ
	'          1:基板データ
	'          0:ガーバデータ

	'+++++++++++++++++++++++++++++++++++++++++++++++
	Private ComBrd(1) As String ' 照合先データファイル名称
	''' <summary>
	''' Unset until PCB_COMPARISON gives it the path of DUMMY.PCB inside a DUMMY folder; DelDmy
	''' deletes that whole folder and does nothing while it is unset.
	''' </summary>
	Private DmyBrd As String ' 実行後データファイル名称

	''' <summary>
	''' PCB_COMPARISON copies each entry's EP here for indices 1 to 299 before writing the dummy and
	''' writes them back afterwards; index 0 is never used.
	''' </summary>
	Private EP(299) As Integer ' 端子設定用保存域

	''' <summary>
	''' CL1/CF1 hold data 1's L_COL and F_COL values saved by SetCLDColor case 0 and put back by
	''' case 1; CL2/CF2 do the same for data 2. Only indices 1 to 299 are used.
	''' </summary>
	Private CL1(299) As Integer
	Private CF1(299) As Integer
	Private CL2(299) As Integer
	Private CF2(299) As Integer

	''' <summary>
	''' When True, FormClosed skips PCB_COMPARISON_END. cmdEnd and cmdCan set it, and the load and
	''' run paths set it when they close the form while filset is still 0.
	''' </summary>
	Private canflg As Boolean = False ' 中止フラグ

	''' <summary>
	''' Blink phase flipped by each timer tick; DispChange receives Not blkflg, so True means the
	''' two boards' colours are swapped.
	''' </summary>
	Private blkflg As Boolean = False
	''' <summary>
	''' True while chkBlink is on. It makes DispChange restore the saved colours first and select
	''' tabs by file name instead of by index.
	''' </summary>
	Private cldflg As Boolean = False
	''' <summary>
	''' Set when frmCmp_SetPcb had to write the open data to B_FILE_NAME because no file existed
	''' there; PCB_COMPARISON_END then deletes those files and clears it.
	''' </summary>
	Private gbrflg As Boolean = False

	''' <summary>
	''' Bit value 1 is set when this form loaded data 1 itself instead of taking the board already
	''' open; bit value 2 is set once data 2 exists. PCB_COMPARISON_END reloads ComBrd(0) only when
	''' bit value 1 is clear, and otherwise empties the workspace.
	''' </summary>
	Private filset As Integer
	''' <summary>
	''' 0 selects Gerber sets and 1 selects board files (selGbr and selPcb set it); cmdExe branches
	''' on it, and frmCmp_Initialize starts it at 0.
	''' </summary>
	Private datflg As Integer

	''' <summary>
	''' Row 0 holds data 1's Gerber files and row 1 holds data 2's. Element 0 of each row carries
	''' only the count in its NO field, and the files sit at 1 onward. ZOK is the index of the
	''' paired file in the other row, or 0 when unpaired.
	''' </summary>
	Private GbrFil(1, 100) As GBER_PRC.SouData
	''' <summary>
	''' Last lstGbr1 row clicked, so that a second click on the same row clears the selection.
	''' </summary>
	Private gb1inx As Integer = -1 ' ガーバー照合用配列インデックス

	''' <summary>
	''' In the normal blink phase data 1 is drawn in laycol1 and data 2 in laycol2; DispChange swaps
	''' them in the other phase.
	''' </summary>
	Private laycol1 As Integer = 65280
	Private laycol2 As Integer = 255
	''' <summary>
	''' Width of the dashed separator row in both Gerber lists, and the character limit passed to
	''' TrimPath for the path labels.
	''' </summary>
	Const cmax As Integer = 40


	''' <summary>
	''' Shortens a path longer than lmax. It keeps the part up to the first backslash and drops
	''' leading folders, putting "...\" in their place, until the rest fits; the 4 added to T is the
	''' length of "...\". Example with lmax 15: "C:\data\board\gbr\top" (21 chars) keeps "C:\" (T =
	''' 7). Dropping "data\" leaves 13 + 7 = 20, which is too long. Dropping "board\" leaves 7 + 7 =
	''' 14, which fits, giving "C:\...\gbr\top". If no backslash remains before the rest fits, the
	''' original string is returned unchanged.
	''' </summary>
	Private Function TrimPath(ByRef Cs As String, ByRef lmax As Short) As String

    Dim D As Object
    Dim T As Short
		Dim wrk As String
		' *** アプリケーション名の前にパスが入る時 ***
		wrk = Cs
		If Len(Cs) > lmax Then
			' *** パスが lmax 文字以上の時 ***
			D = InStr(Cs, "\")
			If D = 0 Then Return wrk
			Dim S1 As String, S2 As String
			S1 = Strings.Left(Cs, D)
			S2 = Strings.Right(Cs, Len(Cs) - D)
			T = CShort(Len(S1) + 4)
			Do 
				D = InStr(S2, "\")
				If D = 0 Then Return wrk
				S2 = Strings.Right(S2, Len(S2) - D)
				If Len(S2) + T > lmax Then
				Else
					wrk = S1 & "...\" & S2
					Exit Do
				End If
			Loop 
		End If
		Return wrk
	End Function

	''' <summary>
	''' Returns 1 only when COM_VCMPGetCrypt returns exactly 1; any other result gives 0.
	''' </summary>
	Private Function GetBrdTyp(ByVal fn As String) As Integer
      Select Case COM_VCMPGetCrypt(fn)
        Case 1
          Return 1
        Case Else : Return 0
      End Select

	End Function

	''' <summary>
	''' Unpacks a comp or view package and redirects fn, which is ByRef, to the extracted board file
	''' in POST_DIR. Any other extension returns True and leaves fn untouched. The only False result
	''' comes when POST_DIR holds nothing but .nnn files after extraction. Under On Error with
	''' Resume Next, a failing copy or extraction statement is skipped rather than raised, so the
	''' result rests on what POST_DIR contains afterwards.
	''' </summary>
	Private Function UnCompress(ByRef fn As String) As Boolean
		On Error GoTo L_UnCompress_ERROR
		Dim WNAM As String
		Dim BNAM As String

		UnCompress = True
		WNAM = LCase(GetFileExtention(fn))
		If WNAM <> "comp" And WNAM <> "view" Then
			FileType = 0
			Exit Function
		End If
		FileType = 1

		' The package is copied under a fixed name and POST_DIR is emptied first, so each call
		' replaces the previous extraction.
		BNAM = Common.PUT_DIR & "SSS.ZIP"
		FileCopy(fn, BNAM)
		SetAttr(BNAM, FileAttribute.Normal)
		DirectoryAllClear(Common.POST_DIR)
		System.Windows.Forms.Application.DoEvents()
		ZipReComp()
		' When extraction produced a POST subfolder, its contents are moved up so that the search
		' below finds them directly in POST_DIR.
		If GetDirectoryExists(POST_DIR & "POST") Then
			DirectoryMove(POST_DIR & "POST", POST_DIR)
		End If
		BNAM = Dir(POST_DIR & "*.*", FileAttribute.Normal)

		' Stops at the first file whose extension is not nnn; .nnn files are passed over.
		Do While Len(BNAM)
			If LCase(GetFileExtention(BNAM)) <> "nnn" Then Exit Do
			BNAM = Dir()
		Loop
		If Len(BNAM) = 0 Then
			UnCompress = False
			Exit Function
		End If
		' The extension becomes PCB whatever the extracted file's own extension was.
		fn = POST_DIR & ChangeExtention(BNAM, "PCB")
		Exit Function

L_UnCompress_ERROR:
		Resume Next
	End Function

	''' <summary>
	''' Deletes the folder containing DmyBrd together with everything in it.
	''' </summary>
	Private Sub DelDmy()
		Dim dmp As String

		If DmyBrd = vbNullString Then
		Else
			dmp = GetFilePath(DmyBrd)
			DirectoryAllClear(dmp)
			System.Windows.Forms.Application.DoEvents()
			DeleteDirectory(dmp)
		End If

	End Sub
	''' <summary>
	''' Deletes every file in ComBrd(no)'s folder that shares its base name, whatever the extension,
	''' plus NAME.NNN there; the folder itself stays.
	''' </summary>
	Private Sub DelTmp(ByVal no As Integer)
		Dim fpa As String ' ファイル名（拡張子除く）

		Dim Drct As String

		fpa = GetFileNameNoExt(ComBrd(no))
		Drct = GetFilePath(ComBrd(no))

		DirectoryClear(Drct, fpa & ".*")
		FileDelete(Drct & "NAME.NNN")

	End Sub

	''' <summary>
	''' Returns True when the names match, ignoring case. With Flg nonzero the whole strings are
	''' compared, paths included. With Flg 0 only the base names without extension are compared, so
	''' C:\a\X.pcb and D:\b\x.PCB would match.
	''' </summary>
	Private Function ChkBoardName(ByRef n1 As String, ByRef n2 As String, Optional ByVal Flg As Byte = 0) As Boolean

		Dim nm1 As String
		' 名称重複チェック

		Dim nm2 As String

		If Flg Then ' Viewerの時,パスなし
			nm1 = n1 ' 名称1
			nm2 = n2 ' 名称2
		Else ' Ｗinｄowsの時,パスあり
			nm1 = GetFileNameNoExt(n1) ' 名称1
			nm2 = GetFileNameNoExt(n2) ' 名称2
		End If

		If UCase(nm1) = UCase(nm2) Then
			ChkBoardName = True ' OK
		Else
			ChkBoardName = False ' NG
		End If

	End Function
	''' <summary>
	''' The Static locals keep the snapshot between calls on this form. Case 0 (run by
	''' frmCmp_Initialize) must therefore come before case 2, or case 2 restores zeros and False.
	''' </summary>
	Private Sub SetDisEnv(ByVal dr As Integer)
		' 環境設定 ?dr=0 環境退避
		' = 1 比較時共通環境設定
		' = 2 退避データ復元

		Static Uw_Scl As Integer
		Static Lw_Scl As Integer
		Static LAYIX As Integer
		Static PINIX As Integer
		Static Kawase As Integer
		Static Kyusyu As Integer
		Static Suction As Boolean
		Static KEISEN As Integer

		Select Case dr

			Case 0
				Lw_Scl = CInt(SYS_PARA(2))
				Uw_Scl = CInt(SYS_PARA(10))
				LAYIX = DHolDis
				PINIX = DPinFlg
				Kawase = CInt(REF_TYPE)
				Kyusyu = CInt(KYUSYU_SW)
				Suction = Suction_XY.Flg
				KEISEN = DataSetLibrary.FilePackage.SubFileLyoutModule.Config().SysVal().DispMiniWindow
				' 親画面状態退避

			Case 1
				' Forces fixed comparison settings and unchecks BH_T and BH_B; case 2 rechecks
				' them from the saved REF_TYPE bits.
				SYS_PARA(2) = 1
				SYS_PARA(10) = 2
				DHolDis = 1
				DPinFlg = 0
				REF_TYPE = 0

				My.Forms.MIRACLE_1.BH_T.Checked = False
				My.Forms.MIRACLE_1.BH_B.Checked = False
				KYUSYU_SW = 0
				Suction_XY.Flg = False
				DataSetLibrary.FilePackage.SubFileLyoutModule.Config().SysVal().DispMiniWindow = 0

				' Packs display flags into one Short by bit position: DLndCol at bit 8, DLinEdg at
				' 9, DHolDis (just set to 1) at 10, DThrDis at 12, with bit 13 always set and
				' DSigCol in the low bits only in viewer mode. Example: DLndCol 1 with the others
				' 0, not in viewer mode, gives 256 + 1024 + 8192 = 9472.
				Dim CMD As Short = CShort(IIf(FileLyoutModule.License.IsViewer(), DSigCol, 0) Or (DLndCol * 256) Or (DLinEdg * 512) Or (DHolDis * 1024) Or (DThrDis * 4096) Or 8192)
				Disp_Color_Call(CMD) ' 色再ｾｯﾄ

				' The source drawing is flagged for rebuilding before the refresh so that the new
				' settings are shown.
				My.Forms.work_dw.RP_SourceReDraw = True
				My.Forms.work_dw.RefreshPicture(0, True)

				' 比較時共通環境設定

			Case 2
				SYS_PARA(2) = Lw_Scl
				SYS_PARA(10) = Uw_Scl
				DHolDis = CShort(LAYIX)
				DPinFlg = CShort(PINIX)
				REF_TYPE = CShort(Kawase)
				' Bit value 1 rechecks BH_T and bit value 2 rechecks BH_B. Case 1 unchecked both,
				' so a cleared bit leaves its button off.
				If CInt(REF_TYPE) And &H1 Then
					My.Forms.MIRACLE_1.BH_T.Checked = True
				End If
				If CInt(REF_TYPE) And &H2 Then
					My.Forms.MIRACLE_1.BH_B.Checked = True
				End If

				KYUSYU_SW = CShort(Kyusyu)
				Suction_XY.Flg = Suction
        DataSetLibrary.FilePackage.SubFileLyoutModule.Config().SysVal().DispMiniWindow = KEISEN

        ' Case 2 passes -1 where case 1 passed the packed flags.
        Dim i_CMD As Short = -1
        Disp_Color_Call(i_CMD) ' 色再ｾｯﾄ

        ' 退避データ復元

    End Select

  End Sub

	' flg: 0: 指定色設定 1: 元色再設定
	' fnm: データファイル名称
	' cll: データ用色設定域
	' clf: データ用色設定域
	' col: 設定色
	Private Sub SetCLDColor(ByVal flg As Integer, ByVal fnm As String, ByVal cll() As Integer, ByVal clf() As Integer, ByVal col As Integer)
		' flg 0 saves the current line and fill colours of entries 1 to 299 into cll/clf and
		' overwrites both with col. flg 1 ignores col and writes back whatever flg 0 last saved.
		Dim idx As Integer


		Dim pDat As TFIndex

		Dim BDt As DataSetLibrary.FilePackage.BaseFile

		' The board is looked up by file name and made active, because the Tfix calls below act on
		' the active board. An unknown name leaves the colours and arrays unchanged. The active
		' file stays switched after the call.
		BDt = DataSetLibrary.DataSet.Instance.FileManager.Find(fnm)
		If BDt Is Nothing Then
			' ERROR
			Exit Sub
		Else
			DataSetLibrary.DataSet.Instance.FileManager.Active = BDt
		End If

		Select Case flg

			Case 0
				' 初期設定

				For idx = 1 To 299
					' cll and clf are passed ByVal, but arrays are references, so these writes
					' fill the caller's CL1/CF1 or CL2/CF2 fields. Running this case twice without
					' case 1 in between would store the highlight colour as the original.
					pDat = DataSetLibrary.DataSet.ActiveBoardFile.Tfix.GetAt(idx)
					cll(idx) = pDat.L_COL
					clf(idx) = pDat.F_COL
					DataSetLibrary.DataSet.ActiveBoardFile.Tfix.SetL_COL(idx, col)
					DataSetLibrary.DataSet.ActiveBoardFile.Tfix.SetF_COL(idx, col)
				Next  idx

			Case 1
				' 元色再設定

				For idx = 1 To 299
					DataSetLibrary.DataSet.ActiveBoardFile.Tfix.SetL_COL(idx, cll(idx))
					DataSetLibrary.DataSet.ActiveBoardFile.Tfix.SetF_COL(idx, clf(idx))
				Next  idx

		End Select
	End Sub

	''' <summary>
	''' Asks for data no+1, so index 0 is titled 1, and stores the choice in ComBrd(no). Because
	''' UnCompress takes that element ByRef, a comp or view package leaves ComBrd(no) pointing at
	''' the extracted file in POST_DIR. Cancelling, or an extraction with no usable file, returns
	''' False; only the extraction case shows a message.
	''' </summary>
	Private Function PCB_SET(ByVal no As Integer) As Boolean ' PCB/DATA SETTING

		Dim OpenFileDlg As New Common.DialogUtility.OpenFileDialogEX

		OpenFileDlg.Title = ResourcesGetString(11411) & "(" & no + 1 & ")"
		' The file filter depends on BOARD_TYPE.
		If BOARD_TYPE <> 1 Then
			OpenFileDlg.Filter = ResourcesGetFilter(11412)
		Else
			OpenFileDlg.Filter = ResourcesGetFilter(11417)
		End If

		If OpenFileDlg.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
			ComBrd(no) = OpenFileDlg.FileName
			If UnCompress(ComBrd(no)) = False Then
				MsgBox(ResourcesGetString(5838), MsgBoxStyle.OkOnly, ResourcesGetString(11413))
				Return False
			End If
		Else
			Return False
		End If

		Return True

	End Function

	''' <summary>
	''' Stores the chosen folder path in ComBrd(no); cancelling returns False.
	''' </summary>
	Private Function GBR_SET(ByVal no As Integer) As Boolean

		' ガーバーデータフォルダー指定

		Dim FoldBrowse As New System.Windows.Forms.FolderBrowserDialog
		FoldBrowse.Description = ResourcesGetString(11420) & "(" & no + 1 & ")"

		If FoldBrowse.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
			ComBrd(no) = FoldBrowse.SelectedPath
		Else
			Return False
		End If

		Return True
	End Function

	''' <summary>
	''' Lets the user pick several Gerber files for set no and writes them straight into
	''' GBER_PRC.S_DT from index 1. Each NO is numbered 1, 2, 3 in selection order and DISP_MAX is
	''' set to the count. ComBrd(no) gets the dialog's FileName, which is the first selected file.
	''' </summary>
	Private Function GBF_SET(ByVal no As Integer) As Boolean

		' ガーバーデータファイル指定(複数）
		Dim fname As String
		Dim k As Integer

		Dim OpenFileDlg As New Common.DialogUtility.OpenFileDialogEX

		OpenFileDlg.Title = ResourcesGetString(1808) & "(" & no + 1 & ")"
		OpenFileDlg.Multiselect = True
		OpenFileDlg.Filter = ResourcesGetFilter(3270)

		If OpenFileDlg.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
			ComBrd(no) = OpenFileDlg.FileName
			k = 1
			With GBER_PRC
				.DISP_MAX = OpenFileDlg.FileNames.Length
				For Each fname In OpenFileDlg.FileNames
					.S_DT(k).FIL = fname
					.S_DT(k).NO = CShort(k)
					k = k + 1
				Next 
			End With
		Else
			Return False
		End If

		Return True
	End Function
	''' <summary>
	''' Prepares board Gerber&lt;no&gt; in PCB_DIR. It deletes any old Gerber&lt;no&gt;.* files and
	''' copies every Gerber.* file from SYS_DIR\GBR under that name, then loads Gerber&lt;no&gt;.pcb
	''' as the current board. The number keeps the two sets apart: set 0 uses Gerber0.pcb and set 1
	''' uses Gerber1.pcb.
	''' </summary>
	Private Sub SetGbrFile(ByVal no As Integer)

		' フォルダーを切り替える

		Dim imp As String ' インポートフォルダー
		Dim fna As String ' ファイル名
		Dim sfo As String

		Dim file As IO.FileInfo

		sfo = Common.SYS_DIR & "GBR"
		imp = Common.PCB_DIR
		fna = "Gerber" & no & "."

		' 指定フォルダーを検索
		DirectoryClear(imp, fna & "*")
		For Each file In Common.InnerFiles(sfo, "Gerber.*")
			CopyFile(file.FullName, imp & fna & GetFileExtention(file.Name), False)
		Next 

		B_FILE_NAME = imp & fna & "pcb"
		PCB_LOAD(B_FILE_NAME, False, 0, 0)
		PCB_LOAD_OKOK()

	End Sub

	''' <summary>
	''' Expects data 1 to be the current board. It writes a copy of that board as the DUMMY board,
	''' closes the current board and reopens the dummy. It then attaches data 2 and data 1 as layers
	''' and draws the first highlighted view. It returns False, after deleting the dummy folder,
	''' only when closing the current board fails.
	''' </summary>
	Private Function PCB_COMPARISON() As Boolean

		Dim VIEWER_IX1 As Integer
		Dim VIEWER_IX2 As Integer

		Dim New_Layer_Name1() As String

		' One set of three layer names is passed to both CLD_ADD calls.
		Dim pCm1(2) As String
		pCm1(0) = "1"
		pCm1(1) = "2"
		pCm1(2) = "3"

		New_Layer_Name1 = pCm1

		Dim fn1 As String
    Dim pp1 As String
    Dim pp2 As String

		Dim pp3 As Integer
		Dim pp4 As Integer

		Dim pp7 As Integer

		fn1 = GetFileNameNoExt(ComBrd(0))
		pp1 = GetFilePathNY(ComBrd(0))
		pp2 = GetFileName(pp1)

		' If the board sits in a folder with its own name, e.g. C:\work\A\A.pcb, the dummy folder
		' goes beside that folder rather than inside it; otherwise it goes inside the board's own
		' folder.
		If UCase(fn1) = UCase(pp2) Then
			pp1 = GetFilePath(pp1)
		Else
			pp1 = pp1 + IO.Path.DirectorySeparatorChar
		End If


		DmyBrd = "DUMMY"
		CreateDirectory(pp1 & DmyBrd)
		DmyBrd = pp1 & DmyBrd & IO.Path.DirectorySeparatorChar & DmyBrd & ".PCB"


		' Each of entries 1 to 299 has its EP replaced by its SP only while the dummy is written;
		' the saved values go back right after, so the open data keeps its own EP.
		For pp3 = 1 To 299
			EP(pp3) = CInt(TF_IX(pp3).EP)
			DataSetLibrary.DataSet.ActiveBoardFile.Tfix.SetEP(pp3, DataSetLibrary.DataSet.ActiveBoardFile.Tfix.GetAt(pp3).SP)
		Next pp3

		' The surface's update switch is saved around PCB_PUT so that writing the dummy leaves it
		' as it was.
		pp4 = CInt(TFDT_UPDATE_SW(BoadFileModule.Surface))
		PCB_PUT(1, DmyBrd, 0)
		TFDT_UPDATE_SW(BoadFileModule.Surface) = CShort(pp4)

		For pp7 = 1 To 299
			DataSetLibrary.DataSet.ActiveBoardFile.Tfix.SetEP(pp7, CSng(EP(pp7)))
		Next pp7

		' 非表示状態にする
		If PCB_CLOSE(0) = False Then
			DelDmy()
			Return False
		End If

		PCB_LOAD_NONO()

		PCB_LOAD(DmyBrd, False, 0, 0)

		PCB_LOAD_OKOK()


		' Data 2 is attached before data 1, and each returned index is passed to TFDT_CBOARD_set.
		VIEWER_IX1 = CLD_ADD(GetFileNameNoExt(ComBrd(1)), New_Layer_Name1, GetFilePath(ComBrd(1)))
		VIEWER_IX2 = CLD_ADD(GetFileNameNoExt(ComBrd(0)), New_Layer_Name1, GetFilePath(ComBrd(0)))
		TFDT_CBOARD_set(0, 0, 0, 0, VIEWER_IX1)
		TFDT_CBOARD_set(0, 0, 0, 0, VIEWER_IX2)
		CLD_CHECK()

		' SafeDraw stays on while the settings and colours change, and the window is redrawn once
		' afterwards. frmCmp_Initialize left oldflg at -1 and dspflg at 2, so this first
		' DispChange saves both boards' colours, applies the mode 2 highlight and steps through
		' the tabs.
		My.Forms.work_dw.Disp.SafeDraw = True
		SetDisEnv(1)
		DispChange()
		My.Forms.work_dw.Disp.SafeDraw = False
		REDRAW_WIN()
		Return True
	End Function

	''' <summary>
	''' Undoes the comparison in reverse order. It stops blinking, which puts back the normal phase,
	''' closes the dummy, and restores the saved display settings and menus. It then reopens data 1
	''' or clears the workspace, and finally removes the dummy folder and temporary files.
	''' </summary>
	Private Sub PCB_COMPARISON_END()

		DifBlink_End()
		Back_Color = 0 ' スクリーン表示
		TFDT_UPDATE_SW(BoadFileModule.Surface) = CShort(0)
		PCB_CLOSE(0)
		PCB_LOAD_NONO()

		SetDisEnv(2)

		' ツールバー復元

		If BOARD_TYPE <> 1 Then
			MENU_LOCK_OFF()
			My.Forms.MIRACLE_1.cmd_kyusyu.Enabled = True
		Else
			MENU_LOCK_OFF2()
		End If

		' Bit value 1 clear means data 1 was the B_FILE_NAME already open before the form, so that
		' board is reloaded.
		If (filset And 1) = 0 Then
			PCB_LOAD(ComBrd(0), True, 0, 0)

			PCB_LOAD_OKOK()
		Else
			NEW_DATA_INIT()
			PCKMAP_INI()
			PCB_LOAD_NONO()
			CType(My.Forms.work_dw, HasPanelGraphics).P1Graphics.Cls()
			B_FILE_NAME = ""
			SetTitle(B_FILE_NAME)
			My.Forms.MIRACLE_1.lstViewLay.Items.Clear()
			My.Forms.MIRACLE_1.OpenFileTab.Visible = False
		End If

		MENU_code = 999

		MENU_NAME_DISP()

		DelDmy()
		' Removes files this form created: the open data written out by frmCmp_SetPcb, data 1 when
		' it lies in TEMP_DIR, and data 2 when it was extracted into POST_DIR.
		If gbrflg Then
			DelTmp(0)
			gbrflg = False
		End If
		If UCase(GetFilePath(ComBrd(0))) = UCase(TEMP_DIR) Then
			DelTmp(0)
		End If
		If UCase(GetFilePath(ComBrd(1))) = UCase(POST_DIR) Then
			DelTmp(1)
		End If

		' 一時ディレクトリーの削除
	End Sub

	''' <summary>
	''' Applies dspflg's colour mode to both boards and returns at once when dspflg equals oldflg.
	''' cl True gives data 1 laycol1 and data 2 laycol2; False swaps them, and this is how blinking
	''' alternates. Highlight colours are applied only when the previous mode was 0 or -1, since
	''' applying them over an already highlighted board would save the highlight as the originals.
	''' Example: switching from mode 2 to mode 1 gives CLDCLR_FLG 2, so only Back_Color changes
	''' before REDRAW_WIN.
	''' </summary>
	Private Sub DispChange(Optional ByVal cl As Boolean = True)
		Dim CLD_COL() As Integer
		Dim CLDCLR_FLG As Integer

		ReDim CLD_COL(1)
		If dspflg = oldflg Then Exit Sub

		If cl Then
			CLD_COL(0) = laycol1
			CLD_COL(1) = laycol2
		Else
			CLD_COL(0) = laycol2
			CLD_COL(1) = laycol1
		End If

		' Raised while colours change and tabs are selected; both exit paths at the end lower it.
		My.Forms.MIRACLE_1.IsCLDInitializing = True

		' CLDCLR_FLG is the previous mode, or -1 while blinking. -1 also steps through the data
		' tabs and ends on the dummy tab. While blinking the saved colours are put back first, so
		' the save below keeps the originals and not the highlight colours.
		CLDCLR_FLG = oldflg

		If cldflg Then
			CLDCLR_FLG = -1
			SetCLDColor(1, ComBrd(0), CL1, CF1, -1)
			SetCLDColor(1, ComBrd(1), CL2, CF2, -1)
		End If

		Select Case dspflg

			' Mode 0 restores the saved colours and, when stepping, shows data 1 and then data 2.
			Case 0  ' 色設定無し
				Back_Color = 0
				SetCLDColor(1, ComBrd(0), CL1, CF1, -1)
				If (CLDCLR_FLG = -1) Then
					If (cldflg) Then
				  My.Forms.MIRACLE_1.OpenFileTab_Selected(ComBrd(0))
					Else
				  My.Forms.MIRACLE_1.OpenFileTab.SelectTab(0)
					End If
				End If
				SetCLDColor(1, ComBrd(1), CL2, CF2, -1)
				If (CLDCLR_FLG = -1) Then
					If (cldflg) Then
				  My.Forms.MIRACLE_1.OpenFileTab_Selected(ComBrd(1))
					Else
				  My.Forms.MIRACLE_1.OpenFileTab.SelectTab(1)
					End If
				End If

			Case 1  ' 黒色を全面に適用
				Back_Color = 0
				If CLDCLR_FLG <= 0 Then
					SetCLDColor(0, ComBrd(0), CL1, CF1, CLD_COL(0))
				End If
				If CLDCLR_FLG = -1 Then
					If (cldflg) Then
				  My.Forms.MIRACLE_1.OpenFileTab_Selected(ComBrd(0))
					Else
				  My.Forms.MIRACLE_1.OpenFileTab.SelectTab(0)
					End If
				End If
				If CLDCLR_FLG <= 0 Then
					SetCLDColor(0, ComBrd(1), CL2, CF2, CLD_COL(1))
				End If
				If CLDCLR_FLG = -1 Then
					If (cldflg) Then
				  My.Forms.MIRACLE_1.OpenFileTab_Selected(ComBrd(1))
					Else
				  My.Forms.MIRACLE_1.OpenFileTab.SelectTab(1)
					End If
				End If

			Case 2  ' 黄色を全面に適用
				' Mode 2 differs from mode 1 only in Back_Color, so switching between the two
				' needs just a redraw.
				Back_Color = 1
				If CLDCLR_FLG <= 0 Then
					SetCLDColor(0, ComBrd(0), CL1, CF1, CLD_COL(0))
				End If
				If CLDCLR_FLG = -1 Then
					If (cldflg) Then
				  My.Forms.MIRACLE_1.OpenFileTab_Selected(ComBrd(0))
					Else
				  My.Forms.MIRACLE_1.OpenFileTab.SelectTab(0)
					End If
				End If

				If CLDCLR_FLG <= 0 Then
					SetCLDColor(0, ComBrd(1), CL2, CF2, CLD_COL(1))
				End If
				If CLDCLR_FLG = -1 Then
					If (cldflg) Then
				  My.Forms.MIRACLE_1.OpenFileTab_Selected(ComBrd(1))
					Else
				  My.Forms.MIRACLE_1.OpenFileTab.SelectTab(1)
					End If
				End If
		End Select

		' When stepping, the dummy tab is selected last, by file name while blinking or as tab 2
		' otherwise, and no extra redraw follows; the other cases redraw once.
		If CLDCLR_FLG = -1 Then
			If (cldflg) Then
				My.Forms.MIRACLE_1.OpenFileTab_Selected(DmyBrd)
			Else
		  My.Forms.MIRACLE_1.OpenFileTab.SelectTab(2)
			End If
			My.Forms.MIRACLE_1.IsCLDInitializing = False
		Else
			My.Forms.MIRACLE_1.IsCLDInitializing = False
			REDRAW_WIN()
		End If

	End Sub

	''' <summary>
	''' Pairs data 1 and data 2 Gerber files by file name, ignoring case, with each data 2 file used
	''' at most once. It builds the two lists so that row r of both lists belongs to data 1 file
	''' r+1, and unmatched data 2 files go below a dashed separator in lstGbr2. Example: data 1
	''' top.gbr and bot.gbr with data 2 BOT.GBR and drl.txt give lstGbr1 = top.gbr, bot.gbr,
	''' separator, and lstGbr2 = blank, BOT.GBR, separator, drl.txt.
	''' </summary>
	Private Sub AssociateGbr()

		Dim i As Integer


		Dim j As Integer


		' frmCmp_InitAsoForm labels each set from its first file, so GbrFil must already be filled
		' when this runs.
		frmCmp_InitAsoForm()

		For i = 1 To GbrFil(0, 0).NO
			GbrFil(0, i).ZOK = CShort(0)
		Next i

		For i = 1 To GbrFil(1, 0).NO
			GbrFil(1, i).ZOK = CShort(0)
		Next i

		For i = 1 To GbrFil(0, 0).NO
			For j = 1 To GbrFil(1, 0).NO
				If GbrFil(1, j).ZOK <> 1 Then
					If UCase(GetFileName(GbrFil(1, j).FIL)) = UCase(GetFileName(GbrFil(0, i).FIL)) Then
						' A matched data 2 file takes the data 1 file's NO, and each side's ZOK
						' records the index of the other.
						GbrFil(1, j).NO = GbrFil(0, i).NO
						GbrFil(0, i).ZOK = CShort(j)
						GbrFil(1, j).ZOK = CShort(i)
						Exit For
					End If
				End If
			Next j
		Next i

		For i = 1 To GbrFil(0, 0).NO
			lstGbr1.Items.Add(GetFileName(GbrFil(0, i).FIL))
			If GbrFil(0, i).ZOK <> CShort(0) Then
				lstGbr2.Items.Add(GetFileName(GbrFil(1, GbrFil(0, i).ZOK).FIL))
			Else
				lstGbr2.Items.Add("")
			End If
		Next i

		lstGbr1.Items.Add(New String("-"c, cmax))
		lstGbr2.Items.Add(New String("-"c, cmax))

		For i = 1 To GbrFil(1, 0).NO
			If GbrFil(1, i).ZOK = CShort(0) Then
				lstGbr2.Items.Add(GetFileName(GbrFil(1, i).FIL))
			End If
		Next i

	End Sub

	''' <summary>
	''' Opens each layer file listed in the active board's CLD entries in its own tab. Each Source
	''' is resolved relative to B_FILE_NAME, and files whose tab already exists are skipped. Returns
	''' at once when there are no entries; CppSetOwner runs first with the layout file already open.
	''' </summary>
	Private Sub InsTab()
		Dim SLDACS As Common.CLD_MODULE.CLD
		Dim LFO As String
		Dim SLD As String
		Dim LAYOWN As Integer
		Dim LAYUSE As Integer
		Dim I As Integer

		If DataSetLibrary.DataSet.ActiveBoardFile.CLD.DataCount() < 1 Then Exit Sub

		' *** 履歴処理操作前の状態へ ***
		My.Forms.MIRACLE_1.IsCLDInitializing = True
		LAYOWN = 1

		'**************************************************
    ' *** 輪郭用レイアウトファイル "B_FILE_NAME" は開かれているものとする ***
		DataSetLibrary.DataSet.Instance.CppFacade.CppSetOwner(B_FILE_NAME, LAYOWN) ' ★C++

		'**************************************************
    ' *** B_FILE_NAME 相対 <- レイヤファイル ***
		For I = 0 To DataSetLibrary.DataSet.ActiveBoardFile.CLD.DataCount() - 1
			SLDACS = CLD_DT(I) ' パス -> 代理変数
			LAYUSE = SLDACS.Value ' 用途 -> 代理変数
			LFO = SLDACS.Source '            -> 代理変数
			LFO = GetAbsoluteUri(B_FILE_NAME, LFO) ' 絶対パスに変換
			SLD = SLDACS.Lay ' レイヤ名 -> 代理変数

			' Tabs are looked up by the resolved absolute path.
			If My.Forms.MIRACLE_1.OpenFileTab.TabPages(LFO) IsNot Nothing Then ' 追加済みなら読み込まない
        Continue For
      End If
      PCB_LOAD(LFO, True, LAYOWN, LAYUSE)
      My.Forms.MIRACLE_1.OpenFileTab.SelectTab(My.Forms.MIRACLE_1.OpenFileTab.TabCount - 1)
		Next I

		' *** 枚数ベースに ***
		My.Forms.MIRACLE_1.OpenFileTab_Selected()

		My.Forms.MIRACLE_1.IsCLDInitializing = False
	End Sub

	' -----------------------------------------------------------
	' ***********************************************************
	Private Sub DifBlink_Do()
		' One blink step: it reapplies the comparison environment and redraws, with the colours
		' swapped when blkflg is True.
		My.Forms.work_dw.Disp.SafeDraw = True
		SetDisEnv(1)
		DispChange(Not blkflg)
		My.Forms.work_dw.Disp.SafeDraw = False
		REDRAW_WIN()

	End Sub
	Private Sub DifBlink_Start()
		Timer1.Interval = (1000)
		Timer1.Enabled = True
	End Sub

	''' <summary>
	''' Stops the timer. If it stopped on the swapped phase, one more step with blkflg False puts
	''' the normal colours back.
	''' </summary>
	Private Sub DifBlink_End()
		Timer1.Enabled = False
		If blkflg Then
			blkflg = False
			DifBlink_Do()
		End If
	End Sub


  ''' <summary>
  ''' Closing also ends a comparison. Cleanup runs unless canflg was set by a cancel button or by a
  ''' start that failed before this form loaded any data.
  ''' </summary>
  Private Sub frmCmp_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
    If canflg = False Then
      Call PCB_COMPARISON_END()
    End If

  End Sub

  ''' <summary>
  ''' With no board open, the user first picks Gerber or board input. With a board open, that board
  ''' becomes data 1 and data 2 is requested at once; a successful comparison leaves the form open
  ''' as the control panel, and any failure closes it.
  ''' </summary>
  Private Sub frmCmp_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
    frmCmp_InitString()
    frmCmp_Initialize()
    ' 初期設定ｵｰﾌﾟﾝ表示

    If B_FILE_NAME = "" Then
      frmCmp_InitSelForm()
      ' データ設定ｵｰﾌﾟﾝ表示
    Else
      frmCmp_InitExeForm() ' データ設定ｵｰﾌﾟﾝ表示
      If Me.frmCmp_SetPcb = False Then
        ' / データ(1)
      Else
        If Me.frmCmp_Execute = True Then
          Exit Sub ' 照合実行
        End If
      End If
      ' filset 0 means this form loaded nothing, so closing skips PCB_COMPARISON_END.
      If filset = CInt(0) Then
        canflg = True
      End If
      Me.Close()
    End If
  End Sub

  ''' <summary>
  ''' Converts each Gerber set into a board and writes it into TEMP_DIR under the file name
  ''' SetGbrFile gave B_FILE_NAME. For each set it loads the starting board, hands the set to
  ''' GBER_PRC and runs its import. Data 1 is reopened at the end because PCB_COMPARISON writes the
  ''' dummy from the current board. Any import error or failed close returns False.
  ''' </summary>
  Private Function frmCmp_ExeGbr() As Boolean

    Dim i As Integer ' ガーバーデータ設定用

    SetGbrFile(0)

    For i = 1 To GbrFil(0, 0).NO
      GBER_PRC.S_DT(i) = GbrFil(0, i)
    Next i

    GBER_PRC.DISP_MAX = GbrFil(0, 0).NO
    ' PROCESS_CMP is True only around the first import; the second import runs with it False.
    GBER_PRC.PROCESS_CMP = True

    GBER_PRC.CMD_IN_Control(0, 1, Nothing)

    GBER_PRC.PROCESS_CMP = False
    If GBER_PRC.PROCESS_ERR Then
      Return False
    End If

    ' Set as soon as data 1 exists, so a later failure still makes closing run PCB_COMPARISON_END.
    filset = 1
    ComBrd(0) = TEMP_DIR & GetFileName(B_FILE_NAME)
    ' B_FILE_NAME の名称でTEMPへ書き込み

    PCB_PUT(1, ComBrd(0), 0)
    If PCB_CLOSE(0) = False Then
      Return False
    End If

    SetGbrFile(1)

    For i = 1 To GbrFil(1, 0).NO
      GBER_PRC.S_DT(i) = GbrFil(1, i)
    Next i

    GBER_PRC.DISP_MAX = GbrFil(1, 0).NO

    GBER_PRC.CMD_IN_Control(0, 1, Nothing)
    If GBER_PRC.PROCESS_ERR Then
      Return False
    End If

    filset = filset Or 2

    ComBrd(1) = TEMP_DIR & GetFileName(B_FILE_NAME)

    ' B_FILE_NAME の名称でTEMPへ書き込み

    PCB_PUT(1, ComBrd(1), 0)
    If PCB_CLOSE(0) = False Then
      Return False
    End If
    PCB_LOAD(ComBrd(0), False, 0, 0)
    PCB_LOAD_OKOK()
    GBER_PRC.Close()
    Return True

  End Function

  ' 操作用ファイルの取得
  Private Function frmCmp_SelGbr() As Boolean

    ' Shows GBER_PRC once per set and copies its file list into GbrFil. If the dialog returns no
    ' files, GBF_SET's plain file picker is offered only when PayViewer is nonzero; otherwise the
    ' run stops.
    Dim i As Integer

    ' ((((( データ(1)
    GBRFIL_TYPE = 0
    WindowShow(GBER_PRC, Me)
    GBRFIL_TYPE = 0
    If GBER_PRC.DISP_MAX = 0 Then
      If PayViewer = CShort(0) Then
        Return False
      End If
      If GBF_SET(0) = False Then
        Return False
      End If
    End If
    ' The count goes into element 0's NO, and the files fill index 1 onward.
    GbrFil(0, 0).NO = CShort(GBER_PRC.DISP_MAX)
    For i = 1 To GbrFil(0, 0).NO
      GbrFil(0, i) = GBER_PRC.S_DT(i)
    Next i

    GBER_PRC.Close()

    ' ))))) データ(1)
    ' ((((( データ(2)

    GBRFIL_TYPE = 0
    WindowShow(GBER_PRC, Me)
    GBRFIL_TYPE = 0
    If GBER_PRC.DISP_MAX = 0 Then
      If PayViewer = CShort(0) Then
        Return False
      End If

      If GBF_SET(1) = False Then
        Return False
      End If

    End If
    GbrFil(1, 0).NO = CShort(GBER_PRC.DISP_MAX)
    For i = 1 To GbrFil(1, 0).NO
      GbrFil(1, i) = GBER_PRC.S_DT(i)
    Next i
    GBER_PRC.Visible = False

    ' ))))) データ(2)
    ' ガーバーデータの関連付け

    AssociateGbr()

    Return True
  End Function

  ''' <summary>
  ''' True means both sets were chosen and the pairing panel is showing, so cmdExe leaves the form
  ''' open.
  ''' </summary>
  Private Function frmCmp_SetGbr() As Boolean
    If Me.frmCmp_SelGbr = False Then
      Return False
    End If

    Return True
  End Function


  ''' <summary>
  ''' Fills ComBrd(0) and ComBrd(1) for a board comparison. The name check passes Flg 1, which
  ''' compares full paths ignoring case, so choosing the identical file twice is refused.
  ''' </summary>
  Private Function frmCmp_SetPcb() As Boolean
    ' / データ(1)

    If B_FILE_NAME = "" Then
      If PCB_SET(0) = False Then
        Return False
      End If

      ' B_FILE_NAMEが空なら、一度ViewerでComp/Viewファイル指定がある

      If UCase(GetFilePath(ComBrd(0))) = UCase(POST_DIR) Then
        ' Data 2's extraction clears POST_DIR, so an extracted data 1 is first moved to TEMP_DIR
        ' and POST_DIR is recreated empty.
        DirectoryMove(POST_DIR, TEMP_DIR)
        CreateDirectory(POST_DIR)
        ComBrd(0) = TEMP_DIR & GetFileName(ComBrd(0))
      End If

      DATACV_VER(ComBrd(0))

      PCB_LOAD(ComBrd(0), False, 0, 0)
      PCB_LOAD_OKOK()

      filset = 1
    Else

      ' B_FILE_NAMEがある場合、照合用データはB_FILE_NAME

      ComBrd(0) = B_FILE_NAME
      ' gbrflg marks the file written here for deletion when the comparison ends.
      If GetFileExists(ComBrd(0)) = False Then

        ' B_FILE_NAME の指す物がない場合、現在のデータを書き込む
        PCB_PUT(1, ComBrd(0), 0)
        gbrflg = True
      End If

      filset = 0
    End If



    ' ))))) データ(1)
    ' / データ(2)
    If PCB_SET(1) = False Then
      Return False
    End If
    filset = filset Or 2

    ' ))))) データ(2)
    If ChkBoardName(ComBrd(0), ComBrd(1), 1) = True Then
      ' 名称重複チェック
      MsgBox(ResourcesGetString(11416), MsgBoxStyle.OkOnly, ResourcesGetString(11413))
      Return False
    End If

    Return True

  End Function

  ''' <summary>
  ''' After the comparison is drawn, it locks the main menus and checks chkBlink, whose handler
  ''' starts the blinking. Nothing is locked when PCB_COMPARISON fails.
  ''' </summary>
  Private Function frmCmp_Execute() As Boolean

    If PCB_COMPARISON() = False Then
      Return False
    End If

    ' 照合実行中 を作動する
    If BOARD_TYPE <> 1 Then
      MENU_LOCK_ON()
      My.Forms.MIRACLE_1.cmd_kyusyu.Enabled = False
    Else
      MENU_LOCK_ON2()
    End If

    ' 火線を解除しておく・・COMMAND_CREATEにもこの処理がある
    CF_Datas.MUSER_MASK_SW = 0

    chkBlink.Checked = True
    Return True

  End Function

  ''' <summary>
  ''' Shows only the selection panel, sizes the form to it and centres it on Owner, which must be
  ''' set.
  ''' </summary>
  Private Sub frmCmp_InitSelForm()

    pnlExe.Visible = False
    pnlAso.Visible = False

    pnlSel.Location = New Point(0, 0)
    pnlSel.Visible = True

    Me.ClientSize = New Size(GroupBox2.Width, cmdClose.Bottom + 6)
    Me.Location = New Point((Owner.Width - Me.Width) / 2, (Owner.Height - Me.Height) / 2)
  End Sub

  ''' <summary>
  ''' Docks the narrower run panel at the owner's top-right corner and hides selOrd.
  ''' </summary>
  Private Sub frmCmp_InitExeForm()
    pnlSel.Visible = False
    pnlAso.Visible = False

    pnlExe.Location = New Point(0, 0)
    pnlExe.Visible = True

    Me.ClientSize = New Size(chkBlink.Location.X + chkBlink.Width + 6, cmdClose.Bottom + 6)
    cmdClose.Left = (ClientSize.Width - cmdClose.Width) / 2

    Me.Location = New Point(Owner.Right - Me.Width, Owner.Location.Y)
    selOrd.Visible = False

  End Sub

  ''' <summary>
  ''' Lays out the pairing panel below the two lists and labels each set with its folder, shortened
  ''' by TrimPath to cmax characters.
  ''' </summary>
  Private Sub frmCmp_InitAsoForm()

    pnlExe.Visible = False
    pnlSel.Visible = False

    pnlAso.Location = New Point(0, 0)
    pnlAso.Visible = True

    lblMsg.Top = lstGbr1.Top + lstGbr1.Height + 6

    cmdSet.Top = lblMsg.Top + lblMsg.Height + 6
    cmdCan.Top = cmdSet.Top

    Me.ClientSize = New Size(lstGbr1.Width + lstGbr2.Width, cmdSet.Bottom + 6)
    cmdSet.Left = lstGbr1.Width - cmdSet.Width - 12
    cmdCan.Left = lstGbr1.Width + 12
    Me.Location = New Point((Owner.Width - Me.Width) / 2, (Owner.Height - Me.Height) / 2)

    lblPath1.Text = TrimPath(GetFilePathNY(GbrFil(0, 1).FIL), cmax)
    lblPath2.Text = TrimPath(GetFilePathNY(GbrFil(1, 1).FIL), cmax)
    lblMsg.Text = ResourcesGetString(11424)


  End Sub
  ' -----------------------------------------------------------
  ' ****************************************************************
  Private Sub frmCmp_Initialize()
    ' SetDisEnv(0) captures the main window's state before anything changes it. oldflg -1 with
    ' dspflg 2 makes the first DispChange a full mode 2 setup.
    datflg = 0
    SetDisEnv(0)
    oldflg = -1
    dspflg = 2
  End Sub

  Private Sub frmCmp_InitString()
    Text = ResourcesGetString(11413)
    cmdClose.Text = ResourcesGetString(6511)
    selOrd.Text = ResourcesGetString(7559)
    selCmpB.Text = ResourcesGetString(11414) & "(" & ResourcesGetString(11415) & ")"
    selCmpY.Text = ResourcesGetString(11414) & "(" & ResourcesGetString(6595) & ")"
    chkBlink.Text = ResourcesGetString(9509)
    GroupBox2.Text = ResourcesGetString(11421)
    selGbr.Text = ResourcesGetString(11422)
    selPcb.Text = ResourcesGetString(11423)
    cmdExe.Text = ResourcesGetString(4364)
    cmdEnd.Text = ResourcesGetString(6511)
    cmdSet.Text = ResourcesGetString(4364)
    cmdCan.Text = ResourcesGetString(6511)

  End Sub


    Private Sub cmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClose.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Recording the current mode in oldflg lets DispChange skip reapplying colours when only the
    ''' background changes.
    ''' </summary>
    Private Sub selCmpB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles selCmpB.Click
        oldflg = dspflg
        dspflg = 1
        DispChange()
    End Sub

    Private Sub selOrd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles selOrd.Click
        ' -1, rather than the current mode, makes DispChange always run and reselect the tabs.
        oldflg = CShort(-1)
        dspflg = 0
        DispChange()
    End Sub
    Private Sub selCmpY_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles selCmpY.Click
        oldflg = dspflg
        dspflg = 2
        DispChange()
    End Sub

    ''' <summary>
    ''' Ticks every second while chkBlink is on; each tick flips the phase and redraws.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        blkflg = Not blkflg
        DifBlink_Do()
    End Sub

    Private Sub chkBlink_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkBlink.CheckedChanged
        If (chkBlink.Checked) Then
            ' The dummy tab, index 2, is shown when a lower tab is selected, and the tabs stay
            ' disabled while blinking.
            If My.Forms.MIRACLE_1.OpenFileTab.SelectedIndex < 2 Then
                My.Forms.MIRACLE_1.OpenFileTab.SelectTab(2)
            End If
            My.Forms.MIRACLE_1.OpenFileTab.Enabled = False
            cldflg = True
            DifBlink_Start()
        Else
            DifBlink_End()
            cldflg = False
            My.Forms.MIRACLE_1.OpenFileTab.Enabled = True

        End If
    End Sub

  ''' <summary>
  ''' Success on the Gerber path keeps the form open on the pairing panel, and success on the board
  ''' path switches it to the run panel. Any failure falls through to close, marking a cancel when
  ''' nothing was loaded.
  ''' </summary>
  Private Sub cmdExe_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExe.Click
    Select Case datflg

      Case 0 ' ガーバーデータ設定
        If frmCmp_SetGbr() Then
          Exit Sub
        End If

      Case 1
        If Me.frmCmp_SetPcb = False Then
          ' 基板データ設定
        Else
          If Me.frmCmp_Execute = True Then
            frmCmp_InitExeForm()
            Exit Sub
          End If
        End If
    End Select

    If filset = CInt(0) Then
      canflg = True
    End If
    Me.Close()

  End Sub

  Private Sub cmdEnd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEnd.Click
    canflg = True
    Me.Close()
  End Sub

  Private Sub selGbr_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles selGbr.Click
    datflg = 0
  End Sub

  Private Sub selPcb_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles selPcb.Click
    datflg = 1
  End Sub

  ''' <summary>
  ''' Runs conversion and comparison with the pairs as currently set, with the same closing rules as
  ''' cmdExe.
  ''' </summary>
  Private Sub cmdSet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSet.Click
    ' ガーバーデータファイル設定

    If Me.frmCmp_ExeGbr = False Then
    Else
      If Me.frmCmp_Execute = True Then
        frmCmp_InitExeForm()
        Exit Sub
      End If
    End If

    If filset = CInt(0) Then
      canflg = True
    End If
    Me.Close()

  End Sub

  Private Sub cmdCan_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCan.Click
    canflg = True
    Me.Close()
  End Sub

  ''' <summary>
  ''' Clicking the selected row again clears the selection, and the separator row cannot stay
  ''' selected.
  ''' </summary>
  Private Sub lstGbr1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstGbr1.Click

    If gb1inx = lstGbr1.SelectedIndex Then
      gb1inx = -1
      lstGbr1.SelectedIndex = -1
      Exit Sub
    End If

    gb1inx = lstGbr1.SelectedIndex
    If gb1inx = -1 Then
      lstGbr1.SelectedIndex = -1
      Exit Sub
    End If
    If lstGbr1.Items(gb1inx).ToString = New String("-"c, cmax) Then
      lstGbr1.SelectedIndex = -1
      Exit Sub
    End If
  End Sub

  ''' <summary>
  ''' Pairs the selected lstGbr1 row (g2pa) with the clicked lstGbr2 file by swapping that file into
  ''' row g2pa. Both lists need a selection, and blank rows (an empty string compares equal to
  ''' Nothing) and the separator are refused. Example with AssociateGbr's lists: top.gbr (row 0)
  ''' then drl.txt (row 3) gives kx 2 and jx 0. Data 1 entry 1 is paired with data 2 entry 2 and
  ''' drl.txt gets top's NO. The rows then become drl.txt at 0 and blank at 3.
  ''' </summary>
  Private Sub lstGbr2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstGbr2.Click

    Dim ix As Integer ' データ１(g1）接続済み順
    Dim jx As Integer ' データ１(g2)内のg2選択削除i位置
    Dim kx As Integer ' データ1,2未接続域内のER不明の場所
    Dim g2pa As Integer ' リストＢｏｘ2にg2選択位置
    Dim kno As Short ' kx's NO before it is paired
    Dim it As String

    g2pa = lstGbr1.SelectedIndex
    ' *** ｇ1エレメント位置
    ix = lstGbr2.SelectedIndex
    ' *** ｇ2エレメント位置
    If g2pa = -1 Or ix = -1 Then
      lstGbr2.SelectedIndex = -1
      Exit Sub
    End If

    ' 両点選択状態でない

    If lstGbr2.Items(ix) = Nothing Then
      lstGbr2.SelectedIndex = -1
      Exit Sub
    End If

    If lstGbr2.Items(ix).ToString = New String("-"c, cmax) Then
      lstGbr2.SelectedIndex = -1
      Exit Sub
    End If

    it = lstGbr2.Items(ix).ToString
    ' Exact, case-sensitive name match; with no match the loop leaves kx one past the count.
    For kx = 1 To GbrFil(1, 0).NO

      If GetFileName(GbrFil(1, kx).FIL) = it Then
        Exit For
      End If
    Next kx


    ' jx is the data 2 file now shown in row g2pa, the one being displaced, or 0 when that row is
    ' blank.
    If lstGbr2.Items(g2pa) <> Nothing Then
      it = lstGbr2.Items(g2pa).ToString
      For jx = 1 To GbrFil(1, 0).NO
        If GetFileName(GbrFil(1, jx).FIL) = it Then Exit For
      Next jx
    Else
      jx = 0
    End If

    GbrFil(0, g2pa + 1).ZOK = CShort(kx)
    GbrFil(1, kx).ZOK = CShort(g2pa + 1)

    kno = GbrFil(1, kx).NO
    GbrFil(1, kx).NO = GbrFil(0, g2pa + 1).NO

    ' The displaced file jx takes row ix and kx's old NO. Below the separator there is no data-1
    ' entry, so there it is left unpaired.
    If ix < GbrFil(0, 0).NO Then GbrFil(0, ix + 1).ZOK = CShort(jx)
    If jx > 0 Then
      GbrFil(1, jx).ZOK = CShort(IIf(ix < GbrFil(0, 0).NO, ix + 1, 0))
      GbrFil(1, jx).NO = kno
    End If

    ' The two rows swap text so that row order stays aligned with the new pairing.
    it = lstGbr2.Items(g2pa).ToString
    lstGbr2.Items.RemoveAt(g2pa)
    lstGbr2.Items.Insert(g2pa, GetFileName(GbrFil(1, kx).FIL))
    lstGbr2.Items.RemoveAt(ix)
    lstGbr2.Items.Insert(ix, it)

    lstGbr1.SelectedIndex = -1
    lstGbr2.SelectedIndex = -1

  End Sub

  ''' <summary>
  ''' Hands focus back to the main window whenever this form loses it.
  ''' </summary>
  Private Sub frmCmp_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.LostFocus
    My.Forms.MIRACLE_1.Focus()
  End Sub

End Class
