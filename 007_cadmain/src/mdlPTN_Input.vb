' Holds the shared state and helper routines used while pattern objects are entered on the board.
' Connection lines come from DataSet.Instance().CppFacade and are drawn either through
' hp_sel/hp_line or onto a Graphics. The same facade receives per-record settings and DRC range
' checks. Pointer-move routines redraw rubber-band feedback and the coordinate readout from module
' fields such as psecond, cpnt and pfirst, so each redraw depends on the state the previous one
' left. The record walkers SetSt, UpdateData, GetOneBlock and SetOneBlock treat a record whose IID
' is 9 as a jump to the index in its R(0).
Option Strict Off
Option Explicit On

Imports Common
Imports Common.Structures_MODULE
Imports Common.TFDATA_MODULE
Imports DataSetLibrary.FilePackage
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Partial Module mdlPTN_Input

	Public BranchInx As New List(Of Integer)
	Public BranchName As String = "qawedrghujikolp;@"
	Public BranchTbl() As Structures_MODULE.BranchPTN
	Public BranchCnt As Integer
	Public ConTb() As ConductionMulti
	Public ConCt As Long
	Public BundleCnt As Integer

	''' <summary>
	''' Windows character-set and code-page identifiers kept as named constants; CP_UTF8 and CP_UTF7
	''' are the standard UTF-8 and UTF-7 code pages.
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

#Region "プロパティ、関数がよく理解できないためViewer.ocxより持ってきた"
	''' <summary>
	''' Plots connection lines with plotter pen `pen`. MirrorMd 0 uses the short CppNetRatGet
	''' overload. Any other value uses the long overload, which also receives S_NETS, the active
	''' board's Tfix and Bfix arrays, and S_TF_DT/S_BTF_DT. Only entries whose fg is 1 become
	''' hp_line calls.
	''' </summary>
	Public Sub HPGLNet(ByRef md As Short, ByRef MirrorMd As Short, ByRef pen As Short)

		Dim i, cnt As Integer
		Dim rt(-1) As RatsNest_MODULE.RatsNest

		' NETS(0).X is an upper bound, so rt gets NETS(0).X + 1 slots. rt(0) is passed to the
		' facade as the start of the buffer, and the returned count then bounds the drawing loop.
		ReDim rt(NETS(0).X)
		If pen = 0 Then Exit Sub
		If MirrorMd = 0 Then
			' md 1 passes 0 as the sixth facade argument; any other md passes 1.
			If md = 1 Then
				cnt = DataSetLibrary.DataSet.Instance().CppFacade.CppNetRatGet(ncol, cncol, rt(0), 1, 0, 0, NET_PREC, sgnl)
			Else
				cnt = DataSetLibrary.DataSet.Instance().CppFacade.CppNetRatGet(ncol, cncol, rt(0), 1, 0, 1, NET_PREC, sgnl)
			End If
		Else
            With DataSetLibrary.DataSet.ActiveBoardFile().Bfix
				If md = 1 Then
                    cnt = DataSetLibrary.DataSet.Instance().CppFacade.CppNetRatGet(FILE_LYOUT.S_NETS, ncol, cncol, rt(0), 1, 0, 0, NET_PREC, sgnl, DataSetLibrary.DataSet.ActiveBoardFile().Tfix.ToArray(), S_TF_DT, .ToArray(), S_BTF_DT)
				Else
                    cnt = DataSetLibrary.DataSet.Instance().CppFacade.CppNetRatGet(FILE_LYOUT.S_NETS, ncol, cncol, rt(0), 1, 0, 1, NET_PREC, sgnl, DataSetLibrary.DataSet.ActiveBoardFile().Tfix.ToArray(), S_TF_DT, .ToArray(), S_BTF_DT)
				End If
            End With
		End If
		' With no lines returned, the pen is never selected.
		If cnt = 0 Then Exit Sub
		hp_sel(pen)
		For i = 0 To cnt - 1
			If rt(i).fg = 1 Then hp_line(rt(i).x1, rt(i).y1, rt(i).x2, rt(i).y2)
		Next i

	End Sub

	''' <summary>
	''' Clears only the bits of lck in dt.Lzok and keeps the rest. For example, Lzok &amp;H5 with
	''' lck &amp;H4 leaves &amp;H1.
	''' </summary>
	Public Sub ReleaseLock(ByVal lck As System.Byte, ByRef dt As TFDATA)

		dt.Lzok = dt.Lzok And (Not lck)

	End Sub

	''' <summary>
	''' Packs the Inner* settings into one flag byte and initialises the facade with
	''' PathUtility.PUT_DIR. It then sends the type-13 records of index tables 272 and 273 to the
	''' facade, and finishes with NETSET_TRM.
	''' </summary>
	Public Sub SetInnerSt()

		Dim EP, SP As Integer
		Dim IED As Byte

		IED = InnerExec And &H1
		' Bits 0 and 1 come from InnerExec, then InnerSA, InnerFT, InnerOut and InnerVG fill bits
		' 2 to 5. For example, InnerExec 3 with InnerSA 1 and the rest 0 gives 7. Each multiplied
		' flag must be 0 or 1 to stay in its own bit.
		IED = IED Or (InnerExec And &H2) Or (InnerSA * &H4) Or (InnerFT * &H8) Or (InnerOut * &H10) Or (InnerVG * &H20)
        Call DataSetLibrary.DataSet.Instance().CppFacade.CppNetSetIni2(PathUtility.PUT_DIR)

		' A table is walked only when its flg is set; its SP and EP bound the TF_DT range.
		If TF_IX(272).flg Then
			SP = TF_IX(272).SP
			EP = TF_IX(272).EP
			SetSt(SP, EP, IED)
		End If
		If TF_IX(273).flg Then
			SP = TF_IX(273).SP
			EP = TF_IX(273).EP
			SetSt(SP, EP, IED)
		End If

        NETSET_TRM()

	End Sub

	''' <summary>
	''' Walks TF_DT from SP up to, but not including, EP. Each type-13 record is copied to stf and
	''' registered, using CppNetSetIst2 with the flag byte when InnerFlag is set, otherwise
	''' CppNetSetIst. SP is ByRef, so the caller's variable ends at or beyond EP.
	''' </summary>
	Private Sub SetSt(ByRef SP As Integer, ByRef EP As Integer, ByRef fg As Byte)

		Dim SED As Integer
		Dim stf As TFDATA

		While SP < EP
			If TF_DT(SP).IID = 9 Then
				' The jump does not add 1, so the target record is examined next. R(0) must point
				' forward for the loop to reach EP.
				SP = TF_DT(SP).R(0)
			Else
				If TF_DT(SP).typ = 13 Then
					stf = TF_DT(SP)
					If InnerFlag Then
						SED = DataSetLibrary.DataSet.Instance().CppFacade.CppNetSetIst2(stf, SP, fg)
					Else
						SED = DataSetLibrary.DataSet.Instance().CppFacade.CppNetSetIst(stf, SP)
					End If
				End If
				SP = SP + 1
			End If
		End While

	End Sub

	''' <summary>
	''' Returns the 1-based position of the last occurrence of F in s, scanning from the end, or 0
	''' when absent. For example, "a\b\c" with "\" gives 4. Only single-character F can match,
	''' because Mid takes one character.
	''' </summary>
	Private Function StrRev(ByVal s As String, ByVal F As String) As Short

		Dim i As Short

		For i = Len(s) To 1 Step -1
			If Mid(s, i, 1) = F Then
				StrRev = i
				Exit Function
			End If
		Next i

		StrRev = 0

	End Function

	''' <summary>
	''' Fetches connection lines into the shared rats/crats fields and draws each line with fg 1
	''' onto myGraph. The view window goes in minx..maxy, the scale in XC/YC and the dot size in DS.
	''' </summary>
	Public Sub DispNet2(ByRef md As Short, ByRef minx As Single, ByRef miny As Single, ByRef maxx As Single, ByRef maxy As Single, ByRef XC As Single, ByRef YC As Single, ByRef DS As Single, ByRef colmd As Short, ByRef MirrorMd As Short, ByRef myGraph As System.Drawing.Graphics)

		Dim i As Integer
		Dim dsp As Common.DspLine
		Dim rec As VecTbl_MODULE.VecTbl

		rec.Initialize()
        ' rats is resized to NETS(0).X + 1 entries before rats(0) is handed to the facade as the
        ' buffer start.
        ReDim rats(NETS(0).X)
        If md = 1 Then
            crats = DataSetLibrary.DataSet.Instance().CppFacade.CppNetRatGet(ncol, cncol, rats(0), 1, 0, 0, NET_PREC, sgnl)
        Else
            crats = DataSetLibrary.DataSet.Instance().CppFacade.CppNetRatGet(ncol, cncol, rats(0), 1, 0, 1, NET_PREC, sgnl)
        End If
        If crats = 0 Then Exit Sub
        For i = 0 To crats - 1
            If rats(i).fg = 1 Then
                dsp.xmin = minx
                dsp.ymin = miny
                dsp.xmax = maxx
                dsp.ymax = maxy
                dsp.XC = XC
                dsp.YC = YC
                dsp.dot1 = DS
                ' The replacement is written back into rats, so later readers of rats also see 0
                ' for those lines.
                If rats(i).CL = 16777215 Then
                    rats(i).CL = 0   'white rgb(255,255,255)
                End If
                ' colmd 1 draws every line with colour 0 and ignores the stored colour.
                If colmd = 1 Then
                    dsp.col = 0
                Else
                    dsp.col = UpgradeUtility.PaletteRGB(rats(i).CL)
                End If
                ' The same md selects both the facade variant and the line width.
                dsp.disp_width = md
                dsp.draw_mode = 13
                dsp.CNT = 1
                dsp.act_layer = -1
                rec.x1 = rats(i).x1
                rec.y1 = rats(i).y1
                rec.x2 = rats(i).x2
                rec.y2 = rats(i).y2
                ' Each line takes the device context and releases it at once. The Graphics cannot
                ' be used while its hdc is held, and a second GetHdc without a release fails.
                DISP_LINE(myGraph.GetHdc, dsp, rec)
                myGraph.ReleaseHdc()
            End If
        Next i

	End Sub

#End Region

#Region "Form_MouseDown()"
	''*************************************************************************************
	'' 機能　: パターンオブジェクト入力処理中のマウスダウンの処理をする
    '' 引数　: Button As Short, Shift As Short, X As Single, Y As Single, FM0 As Short
	'' 戻値　: なし
	''
	'' 備考　: AppのForm_MouseDown()と同じになっている
    ''*************************************************************************************
    '20070613
    Public Sub PTN_MouseDown(ByRef Button As Short, ByRef Shift As Short, ByRef X As Single, ByRef Y As Single, ByRef FM0 As Short)

    End Sub
#End Region

#Region "Form_MouseMove()"
	''*************************************************************************************
	'' 機能　: パターンオブジェクト入力処理中のマウスムーブ処理をする
    '' 引数　: Button As Short, Shift As Short, X As Single, Y As Single, FM0 As Short
	'' 戻値　: なし
	''
	'' 備考　: AppのForm_MouseMove()と同じになっている
    ''*************************************************************************************
    'Dimension変更 20070613
    Public Sub PTN_MouseMove(ByRef Button As Short, ByRef Shift As Short, ByRef X As Single, ByRef Y As Single, ByRef FM0 As Short)
    End Sub
#End Region

#Region "Form_MouseUp()"
	''*************************************************************************************
	'' 機能　: パターンオブジェクト入力処理中のマウスアップ処理をする
    '' 引数　: Button As Short, Shift As Short, X As Single, Y As Single, FM0 As Short
	'' 戻値　: なし
	''
	'' 備考　: AppのForm_MouseUp()と同じになっている
    ''*************************************************************************************
    'Dimension変更 20070613
    Public Sub PTN_MouseUp(ByRef Button As Short, ByRef Shift As Short, ByRef X As Single, ByRef Y As Single, ByRef FM0 As Short)

        ' Only the equal-spacing subcommand reacts to a release, and only while a drag is active.
        ' A drag is active when equdrg is not -1. The drag square is drawn at the release point
        ' and the lines are redrawn; on failure a beep and message follow. The square is then
        ' removed, and equdrg is reset so a later release does nothing.
        Select Case PTN_SubCmd
            Case eQueryState.eObjEqu
                If equdrg <> -1 Then
                    DispDragSquare(work_dw, X, Y)
                    If DispReEquLine() = False Then
                        Beep()
                        MSGBOXF(UpgradeUtility.ResourcesGetString(5469), 0, UpgradeUtility.ResourcesGetString(5467))
                    End If
                    DeleteDragSquare(work_dw)
                    equdrg = -1
                End If
        End Select

    End Sub
#End Region

#Region "Form_KeyDown()"
	''*************************************************************************************
	'' 機能　: パターンオブジェクト入力処理中のキーダウン処理をする
    '' 引数　: KeyCode As Short, Shift As Short
	'' 戻値　: なし
	''
	'' 備考　: AppのForm_KeyDown()と同じになっている
    ''*************************************************************************************
    'Dimension変更 20070613
    Public Sub PTN_KeyDown(ByRef KeyCode As Short, ByRef Shift As Short)

    End Sub
#End Region

#Region "Rubber Band"
	''' <summary>
	''' With cpnt 0 only the start marker follows the pointer. It snaps onto a pattern in
	''' mrec(0..mcnt-1) found by CheckOnPtn. Otherwise the full rubber line from pfirst through
	''' pmiddle to psecond is rebuilt.
	''' </summary>
	Private Sub RubberMove(ByRef pt As Structures_MODULE.Pnt, ByRef FM0 As Short)

		Dim sid As Short
		Dim ang As Single
		Dim flg As Short

		' The figure is drawn once for the old position before psecond changes and again after, so
		' the old feedback is handled before the new one appears.
		If cpnt = 0 Then
			DispMRubber()
		Else
			DispRubber()
		End If
		psecond = pt
		frmPTN_PhLay.DispLayer(psecond.X, psecond.Y, sgid, False)
		If cpnt > 0 Then
			' flg bit &H2 marks that CheckMoveEnd accepted the point, in which case AdjustPoint is
			' skipped. Bit &H1 marks the first segment (cpnt 1). MakeHosei receives both bits.
			flg = 0
			If CheckMoveEnd(prepno, psecond.X, psecond.Y) = True Then
				flg = flg Or &H2
			Else
				If FM0 <> 2 Then AdjustPoint(psecond.X, psecond.Y)
			End If
			If cpnt = 1 Then
				flg = flg Or &H1
			End If
			MakeHosei(pfirst, psecond, pmiddle, flg, pt)
			' The DRC line check, drawn in QBColor(14), runs only when pusher is off and both
			' drcmod and rdrcerr are set.
			If pusher = 0 And drcmod = True And rdrcerr = True Then
				sid = GetLayer((prepno))
				ChkLine(sid, pfirst, psecond, pmiddle, QBColor(14))
			End If
			DispRubber()
		Else
			sid = CheckOnPtn(mrec, 0, mcnt - 1, psecond.X, psecond.Y, ang)
			' FM0 2 leaves the pointer position unadjusted.
			If FM0 <> 2 Then
				AdjustPoint(psecond.X, psecond.Y)
			End If
			If sid <> -1 Then
				SetOnPtn(mrec, 0, mcnt - 1, psecond.X, psecond.Y, ang)
			End If
			pmiddle.X = 99999.0#
			DispMRubber()
		End If
		DispZahyo(psecond.X, psecond.Y)

	End Sub

	''' <summary>
	''' Works like RubberMove but snaps against dt(sr..er). It uses moder once a point is fixed and
	''' modsr before, and always passes flag 0 to MakeHosei.
	''' </summary>
	Private Sub MRubberMove(ByRef pt As Structures_MODULE.Pnt, ByRef FM0 As Short, ByRef dt() As TFDATA, ByRef sr As Single, ByRef er As Single)

		Dim sid As Short
		Dim ang As Single

		DispMRubber()
		psecond = pt
		frmPTN_PhLay.DispLayer(psecond.X, psecond.Y, sgid, False)
		sid = CheckOnPtn(dt, sr, er, psecond.X, psecond.Y, ang)
		If FM0 <> 2 Then
			AdjustPoint(psecond.X, psecond.Y)
		End If
		If cpnt > 0 Then
			If sid <> -1 Then
				SetOnPtn(dt, sr, er, psecond.X, psecond.Y, moder)
			End If
			MakeHosei(pfirst, psecond, pmiddle, (0), pt)
			If pusher = 0 And drcmod = True And rdrcerr = True Then
				sid = GetLayer((prepno))
				ChkLine(sid, pfirst, psecond, pmiddle, QBColor(14))
			End If
		Else
			If sid <> -1 Then
				SetOnPtn(dt, sr, er, psecond.X, psecond.Y, modsr)
			End If
		End If
		DispMRubber()
		DispZahyo(psecond.X, psecond.Y)

	End Sub

	''' <summary>
	''' Redraws the rubber figure around the psecond update and refreshes the coordinate and layer
	''' readout with layer id 0.
	''' </summary>
	Private Sub SRubberMove(ByRef pt As Structures_MODULE.Pnt, ByRef FM0 As Short)

		DispSRubber()
		psecond = pt
		DispSRubber()
        DispMoveTime(psecond.X, psecond.Y, 0)

	End Sub

	Private Sub DispMoveTime(ByRef X As Double, ByRef Y As Double, ByRef sid As Short)

		DispZahyo(X, Y)
		frmPTN_PhLay.DispLayer(X, Y, sid, False)

	End Sub

	''' <summary>
	''' X and Y are ByVal, so the shift to the TF_IX(0).KGX/KGY origin does not reach the caller.
	''' "####.00" suppresses leading zeros: 100.25 with origin 100 shows ".25".
	''' </summary>
	Private Sub DispZahyo(ByVal X As Double, ByVal Y As Double)

		Dim szahyo As String

		X = X - TF_IX(0).KGX
		Y = Y - TF_IX(0).KGY
		szahyo = VB6.Format(X, "####.00") & " : " & VB6.Format(Y, "####.00")
		MIRACLE_1.zahyo_xy.Text = szahyo

	End Sub

	''' <summary>
	''' Copies the point unchanged, so logical and device coordinates are treated as identical;
	''' DPtoLP does the same.
	''' </summary>
	Private Sub LPtoDP(ByRef X As Double, ByRef Y As Double, ByRef px As Double, ByRef py As Double)

		px = X
		py = Y

	End Sub

	Private Sub DPtoLP(ByRef X As Double, ByRef Y As Double, ByRef px As Double, ByRef py As Double)

		px = X
		py = Y

	End Sub
#End Region

	''' <summary>
	''' Stretches the box lx..hx, ly..hy to the wd:ht aspect by extending hx or hy, never shrinking
	''' and keeping the low corner. It then derives the scales XC and YC, and dot is the reciprocal
	''' of their mean. Example: box 100 by 50 with wd 400 and ht 100 gives 20000 &gt; 10000. So tx
	''' becomes 200 and hx 200, XC = YC = 2, and dot = 0.5.
	''' </summary>
	Private Sub GetRatio(ByRef XC As Single, ByRef YC As Single, ByRef dot As Single, ByRef lx As Single, ByRef ly As Single, ByRef hx As Single, ByRef hy As Single, ByRef wd As Integer, ByRef ht As Integer)

		Dim tx, ty As Single

		On Error GoTo ErrorHandler
		'Set Logical
		tx = hx - lx
		ty = hy - ly
		If (wd * ty > ht * tx) Then
			tx = (wd * ty) / ht
			hx = lx + tx
		Else
			ty = (ht * tx) / wd
			hy = ly + ty
		End If
		'Calcu Ratio
		XC = wd / tx
		YC = ht / ty
		dot = 1 / ((XC + YC) / 2)
		Exit Sub
' Any runtime error returns here, leaving only the outputs already assigned.
ErrorHandler: 
	End Sub

	''' <summary>
	''' Sets flag fg on every TF_DT index from SP to EP inclusive. A jump record is replaced by its
	''' R(0) target, which is flagged, and the loop continues from the target plus 1.
	''' </summary>
	Private Sub UpdateData(ByVal SP As Single, ByVal EP As Single, ByRef fg As Short)

		For SP = SP To EP
			If TF_DT(SP).IID = 9 Then
				SP = TF_DT(SP).R(0)
			End If
			DataSetLibrary.DataSet.ActiveBoardFile().Tfdt.Setflg(SP, fg)
		Next SP

	End Sub

    ''' <summary>
    ''' And binds tighter than Or, so the loop stops only at a record with RID 1 or 4 whose IID is
    ''' not 9. That index is returned, and the walk relies on such a record existing ahead.
    ''' </summary>
    Private Function GetOneBlock(ByRef dt() As TFDATA, ByVal SP As Single) As Single

        While (dt(SP).RID <> 1 And dt(SP).RID <> 4 Or dt(SP).IID = 9)
            If dt(SP).IID = 9 Then
                SP = dt(SP).R(0)
            Else
                SP = SP + 1
            End If
        End While
        GetOneBlock = SP

    End Function

    ''' <summary>
    ''' Copies each record with flg 1 from SP onward into des, growing des before each store. It
    ''' stops after the first record with RID 1 or 4, which is itself copied if flagged, and returns
    ''' the number copied. A jump target is processed directly, without a second jump check.
    ''' </summary>
    Private Function SetOneBlock(ByRef SRC() As TFDATA, ByVal SP As Single, ByRef des() As TFDATA) As Single

        Dim f As Single

        f = 0
        While True
            If SRC(SP).IID = 9 Then
                SP = SRC(SP).R(0)
            End If
            If SRC(SP).flg = 1 Then
                ReDim_UTILITY.DoReDim(des, f, True)
                des(f) = SRC(SP)
                f = f + 1
            End If
            If SRC(SP).RID = 1 Or SRC(SP).RID = 4 Then
                Exit While
            End If
            SP = SP + 1
        End While
        SetOneBlock = f

    End Function

	''' <summary>
	''' rc.fid 1 reads BTF_DT, any other value TF_DT. From the record's fields, INO(0) and INO(1)
	''' become bg and ed, and INO(2..33) fill st(0..31), so st needs at least 32 slots.
	''' </summary>
	Private Sub GetLandInfo(ByRef NO As Single, ByRef rc As RecTbl, ByRef cd As Short, ByRef bg As Short, ByRef ed As Short, ByRef st() As Integer)

		Dim i As Short
		Dim dtl As Structures_MODULE.DataFld

		dtl.Initialize()

		If rc.fid = 1 Then
			cd = BTF_DT(NO).DCD
			Call GETFIELD_TFDT(BTF_DT(NO), dtl)
		Else
			cd = TF_DT(NO).DCD
			Call GETFIELD_TFDT(TF_DT(NO), dtl)
		End If
		bg = dtl.INO(0)
		ed = dtl.INO(1)
		For i = 0 To 31
			st(i) = dtl.INO(i + 2)
		Next i

	End Sub

    ''' <summary>
    ''' Runs the facade DRC check on irec over the single range SP..EP and returns its count. On 0,
    ''' or when F is False, nothing else changes. Otherwise the range is drawn in QBColor(15) and
    ''' copied to errec. For example, SP 10 and EP 14 give crrec 4 and errec(0..4) = irec(10..14).
    ''' deflgd is then set.
    ''' </summary>
    Private Function ChkTemp(ByVal SP As Single, ByVal EP As Single, Optional ByRef F As Boolean = True) As Integer

        Dim ctmp As Integer, i As Short
        Dim rt(0) As TRecTbl

        rt(0).SP = SP
        rt(0).EP = EP
        ctmp = DataSetLibrary.DataSet.Instance().CppFacade.CppDrcChkTemp(irec(0), 1, rt, 0)
        ChkTemp = ctmp
        If ctmp = 0 Then Exit Function
        If F = False Then Exit Function
        DspTemp(SP, EP, irec, QBColor(15))
        crrec = EP - SP
        ReDim_UTILITY.DoReDim(errec, crrec, False)
        For i = 0 To crrec
            errec(i) = irec(SP + i)
        Next i
        deflgd = True

    End Function

    ''' <summary>
    ''' Builds the display settings from the current view window (MX1..MY2) and scale (POL_XC,
    ''' POL_YC) and draws dt over SP..EP on work_dw's P1 panel. The panel is refreshed so the
    ''' drawing shows at once. work_dw must implement HasPanelGraphics for the cast.
    ''' </summary>
    Private Function DspTemp(ByVal SP As Single, ByVal EP As Single, ByRef dt() As TFDATA, ByRef col As Integer) As Integer

        Dim ret As Integer
        Dim drc As Structures_MODULE.DspDrc

        drc.xmin = MX1
        drc.ymin = MY1
        drc.xmax = MX2
        drc.ymax = MY2
        drc.XC = POL_XC
        drc.YC = POL_YC
        drc.dot1 = DOT1_SIZE
        drc.draw_mode = 7
        drc.col = col
        Dim rt(0) As TRecTbl
        rt(0).SP = SP
        rt(0).EP = EP
        ret = Display.DispDrcTemp(CType(work_dw, HasPanelGraphics).P1Graphics, drc, dt, 1, rt, 0)
        '2003/12/24 追加
        work_dw.P1.Refresh()

        DspTemp = ret

    End Function

#Region "変数の初期化Z"
	''' <summary>
	''' Upper bound 10 gives 11 entries, indices 0 to 10, in these arrays.
	''' </summary>
	Public Pat_Win(10) As Short
	Public Pat_WinT(10) As Single
	Public Pat_WinL(10) As Single

#Region "マッチマークの名前とそのレーヤー情報"
	Dim cmask(31) As Integer
	Public BMPDifLY(1) As Integer
	Public BMPDifDT() As VecTblN
	Public BMPDifCT As Long
	Public BMPDifTP As Integer
#End Region

	Public layErrINH(10) As Short
	Public flgChkINH(10) As Short
	Public clrChkINH(10) As Single
	Private VColor(5) As Integer
	Private gcolor(5) As Integer
	Private equsqr(5) As Pnt
	Private equslt(8) As Pnt
	Private equsrb(8) As Pnt
	Private equsdr(1) As Pnt
	Public NEWGAP As Short
	Public Pre_MENU_code As Short
	Public Pre_MESS_code As Short
	'パターンネガの表示のため 2004.10.12
	Public f_inhibit As Boolean
	Public bmres As Single
	'RESO変更のため 2004.10.04
	'ドリルマークサイズ取得のため
	Public outlay As Short
    Private prpprm(7, 4) As Single
#Region "レーヤー数拡張による"
    ''' <summary>
    ''' Starts as an empty array with ctpsqr 0.
    ''' </summary>
    Public tpsqr(-1) As Structures_MODULE.TprSqr
    Public ctpsqr As Short = 0
#End Region

#End Region

    Public ccntb As Integer

    Public SigDisp As Boolean
    Public BDRCType As Short
    Public ArDRC() As Structures_MODULE.AreaDRC
    Public nArDRC As Short
    Public fArDRC As Short
    Public wArDRC As Short
    Public vArDRC As Short
    Public dArDRC As Short
    Public ArImply() As AreaImply_MODULE.AreaImply
    Public Const PI As Double = 3.14159265358979
    Public Debug_DRC As Short
    Public Debug_DRCMode As Boolean
    Public Debug_DRCDetail As Boolean
    Public WD_TBL(,) As Structures_MODULE.Wdttbl
    Public fWD_TBL As Boolean
    Public st_tbl() As Structures_MODULE.Scdtbl
    Public nST_TBL As Short
    Public fST_TBL As Boolean
    Public VI_TBL() As Structures_MODULE.Viatbl2
    Public nVI_TBL As Short
    Public cVI_TBL As Short
    Public sVI_TBL As Short
    Public TP_TBL As Structures_MODULE.Tapertbl
    Public DRC_NEGA As Short

    Private pntb() As PinTbl_MODULE.PinTbl
    Private cpntb As Integer
    Private scntb As Integer
    '
    Private sgnl As String
    ''' <summary>
    ''' Layer id handed to frmPTN_PhLay.DispLayer during rubber moves.
    ''' </summary>
    Private sgid As Short
    Private sigsr As Integer
    Private siger As Integer
    Private sigcr As Integer
    Private sigbr As Integer
    Private sigtr As Integer
    Private sigpr As Integer
    Private sigcd As Short

    '2003.11.27　追加
    Public SigCol() As Integer

    '
    Private ptlen As Single
    Private ptolen As Single
    Private ptmax As Single
    Private ptmin As Single
    ''' <summary>
    ''' drcmod, pusher and rdrcerr together decide whether rubber moves run the DRC line check.
    ''' </summary>
    Private drcmod As Boolean
    Private pusher As Boolean
    Private HOSEI As Short
    Private rdrcerr As Boolean
    Private tplen As Single
    Private curtype As Short
    Private curcrs As Boolean
    ''' <summary>
    ''' Records that RubberMove searches, indices 0 to mcnt - 1, before a first point is fixed.
    ''' </summary>
    Private mrec() As TFDATA
    Private mcnt As Integer
    ''' <summary>
    ''' Filled by ChkTemp; crrec is the last valid index, not the count.
    ''' </summary>
    Private errec() As TFDATA
    Private crrec As Integer
    Private mpnt1 As Pnt
    Private mpnt2 As Pnt
    ''' <summary>
    ''' Set by ChkTemp once failing records have been copied to errec.
    ''' </summary>
    Private deflgd As Boolean
    Private frubber As Boolean
    Private mousep As Pnt
    '
    Private Const vgncol As Short = 6
    Private Const vgnsep As Short = 600
    Private hbitmap As Integer
    Private holdbmp As Integer
    Private pickmsk As Integer
    '
    Private flgpat As Boolean
    Private flglay As Boolean
    Private flgscr As Boolean
    Private flgequ As Boolean
    Private flgzsc As Boolean
    Private flgzeq As Boolean
    '
    Private f_canmove As Boolean
    Private stkcmd() As Short
    Private stkct As Short
    '
    Private pshtb() As PshTbl
    Private cpshtb As Integer
    Private cpshdt As Integer
    Private psflgm As Boolean
    Private stkdt() As PshTbl
    Private cstkdt As Integer
    Private bstkdt As Integer
    Private dpsh As Single
    Private apsh As Single
    '
    Private equtyp As Short
    Private equlen As Single
    Private equtol As Single
    Private equgap As Single
    Private equdt() As TFDATA
    Private cequdt As Integer
    Private equsr As Short
    Private equer As Short
    Private equcr As Short
    Private equmod As Boolean
    Private equlay As Short
    ''' <summary>
    ''' -1 means no equal-spacing drag is active; PTN_MouseUp resets it to -1.
    ''' </summary>
    Private equdrg As Short
    Private equbdr As Pnt
    ' PTN_SubCmd of the equal-spacing (平行) lines, whose drag PTN_MouseUp ends
    Private Enum eQueryState As Short
        eObjEqu = 13
    End Enum
    '
    Private prpflg As Short
    Private prpsig As Short
    '
    Public SDMax As Integer = 10000
    Public SDPnt() As PointF
    Public SDBai() As Single
    Public SDcnt As Integer
    Public SDnum As Integer
    Public SDsw As Integer
    Public SDflg As Integer

    '
    Private txtBuf() As String
    Private txtLine As Long

    Private Const MAPCOLOR As Single = 15
    Private Const CURCOLOR As Single = 14
    Private Const PERCOLOR As Single = 6
    Private fmove As Boolean
    Private xmove As Integer
    Private ymove As Integer
    Private xmvpr As Integer
    Private ymvpr As Integer

    Public PTN_SigPrp As Object

    Public ptnkwd(40) As String

    Public Default_Color(15) As System.Drawing.Color

    Public ValKwd(10) As String

End Module
