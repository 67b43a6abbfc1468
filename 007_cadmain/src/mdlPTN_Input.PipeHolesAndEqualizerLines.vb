' Places pipe holes automatically and builds equally spaced hole lines for pattern input.
' ExecPusher asks the native facade for pipes to place and records each one in psh2 through
' UpdatePshData. Each entry pairs the pipe's record (od) with the layer end pointer read before
' its block was copied (nd). A LIFO stack in stkdt (PushPshData, PopPshData, DuplicatePshData)
' holds the entries still to be traced, and SvRsRctb saves and restores the layer table around
' each trace. DispIniEquLine derives inner end points from two picked coordinates and passes them
' to DispEquLine, which writes RID-tagged line records into irec and can later replace only the
' middle part.
Option Strict Off
Option Explicit On
Imports Microsoft.VisualBasic.Compatibility
Imports Common
Imports Common.TFDATA_MODULE
Imports Common.Structures_MODULE
Imports Common.Declare_Nclstd
Imports DataSetLibrary.FilePackage
Imports DataSetLibrary.FilePackage.BoadFileModule
Imports DataSetLibrary.FilePackage.FileLyoutModule
Partial Module mdlPTN_Input

    '-------------------------------------------------
    ' パイプ穴配置処理関係
    '-------------------------------------------------

    Private cj() As RecTbl
    ''' <summary>
    ''' ck and cj hold the copy of crctb and rctb made by SvRsRctb(True); SvRsRctb(False) copies
    ''' them back, so a restore only gives meaningful data after a save.
    ''' </summary>
    Private ck As Integer

    '-------------------------------------------------
    'パイプ穴データのGET
    '-------------------------------------------------

    Private Sub UpdatePshData(ByRef psh() As PshTbl, ByRef pct As Integer, ByRef DAT() As TFDATA, ByRef dct As Integer, ByRef tpsh() As PshTbl, ByRef tpct As Integer)
        ' Any runtime error jumps to the label, whose Resume Next continues with the statement
        ' after the failing one, so errors inside the loop are skipped rather than returned.
        On Error GoTo Exit_UpdatePshData

        Dim i, j, m, n As Short
        Dim od As Single
        Dim nd As Short
        Dim Temp(0) As RecTbl

        ' Each pipe appends exactly one entry to tpsh and removes at most one, so tpsh needs room
        ' for tpct + pct entries; ExecPusher sizes psh2 that way before every call.
        For i = 0 To pct - 1
            '追加したパイプの穴データを削除して作成した新しいパイプと一致するデータがある場合、削除データは復活させる
            DuplicatePshData(psh(i))

            For j = 0 To tpct - 1
                ' A matching od means this pipe was already recorded: its earlier block is
                ' reshaped with UpdateData, then the entry is dropped by shifting later entries
                ' down, keeping their order (tpct=3, match at j=0: entries 1 and 2 move to 0 and
                ' 1, tpct becomes 2).
                If psh(i).od = tpsh(j).od Then
                    '同じ穴データがある場合

                    '穴データの追加処理
                    Call UpdateData(tpsh(j).nd, GetOneBlock(DataSetLibrary.DataSet.ActiveBoardFile.Tfdt.ToArray(), tpsh(j).nd), 0)

                    '穴データの削除
                    For n = j + 1 To tpct - 1
                        tpsh(n - 1) = tpsh(n)
                    Next
                    tpct = tpct - 1

                    Exit For
                End If
            Next

            ' The new entry always goes at the current end with fg = 0; Exit For above guarantees
            ' at most one earlier entry was removed first.
            tpsh(tpct).fg = 0
            tpsh(tpct).od = psh(i).od

            ' The target layer index m comes from the record's L field, except for IID 3 records,
            ' which use the fixed index 273.
            If DAT(CInt(psh(i).nd)).IID <> 3 Then
                'パイプ穴の場合
                m = DAT(CInt(psh(i).nd)).L
            Else
                m = 273
            End If

            ' od is reused here to hold layer m's EP, and nd holds its CNT; the entry's nd keeps
            ' the EP value read before the copy loop runs.
            od = TF_IX(m).EP : nd = TF_IX(m).CNT
            tpsh(tpct).nd = od
            ' Every record from psh(i).nd through the block end given by GetOneBlock is loaded
            ' into TFDT and written with TFDT_set; the od and nd values left after the loop are
            ' stored back for layer m by SetEP_CNT.
            For j = CShort(psh(i).nd) To CShort(GetOneBlock(DAT, psh(i).nd))
                TFDT = DAT(j)
                TFDT_set(od, nd, 0)
            Next j

            DataSetLibrary.DataSet.ActiveBoardFile.Tfix.SetEP_CNT(m, od, nd, 0)
            ' Pushing makes ExecPusher trace this entry later; the most recently added pipe is
            ' popped first.
            PushPshData(tpsh(tpct))
            tpct = tpct + 1

        Next i

        Exit Sub

Exit_UpdatePshData:
        Resume Next

    End Sub

    '-------------------------------------------------
    'パイプデータのPUSH処理
    '-------------------------------------------------
    Private Sub PushPshData(ByRef dt As PshTbl)

        ' The stack grows in steps of 10 while keeping its contents: pushing an 11th item with
        ' bstkdt = 10 resizes stkdt to 20 slots.
        If cstkdt >= bstkdt Then
            bstkdt = bstkdt + 10
            ReDim Preserve stkdt(bstkdt - 1)
        End If

        ' データの保存
        stkdt(cstkdt) = dt
        cstkdt = cstkdt + 1

    End Sub

    '-------------------------------------------------
    'パイプデータのPOP処理
    '-------------------------------------------------
    Private Function PopPshData() As PshTbl

        'スタックが空の時は常にフラッグ(nd = -1)をセットする
        If cstkdt = 0 Then

            ' An empty stack returns a default record whose nd is -1; ExecPusher treats that value
            ' as the end of work, distinct from its -9 failure marker.
            PopPshData.nd = -1

        Else

            '最後のスタックデータを取り出す(削除)
            cstkdt = cstkdt - 1
            ' Decrementing first makes cstkdt both the new count and the index of the top item.
            PopPshData = stkdt(cstkdt)

        End If

    End Function

    '-------------------------------------------------
    'パイプ配置データの複製処理
    '-------------------------------------------------
    Private Sub DuplicatePshData(ByRef psh As PshTbl)

        Dim i, j As Short

        On Error GoTo Exit_DuplicatePshData

        ' Only the first entry with the same od is removed; later entries shift down so stack
        ' order is kept.
        For i = 0 To cstkdt - 1

            If psh.od = stkdt(i).od Then

                For j = i + 1 To cstkdt - 1
                    stkdt(j - 1) = stkdt(j)
                Next j

                cstkdt = cstkdt - 1

                Exit Sub

            End If

        Next i

        Exit Sub

Exit_DuplicatePshData:
        Resume Next

    End Sub

    '-------------------------------------------------
    ' パイプ穴の自動配置処理
    '-------------------------------------------------
    Private Function ExecPusher() As Boolean

        Dim pct As Integer              ' SPモードのパイプカウント
        Dim dct As Integer              ' DPモードのパイプカウント
        Dim Temp(0) As RecTbl
        Dim flg As Boolean              ' 図面階層情報をセーブするかしないかの識位フラッグ
        Dim dt() As TFDATA              ' 図面データのセーブ/リストア領域

        Dim psh() As PshTbl             ' 自動配置パイプデータ
        Dim psh2() As PshTbl            ' 自動配置スタック管理テーブル
        Dim phct As Integer             ' 配置スタック管理テーブルカウント
        Dim spsh As PshTbl              ' スタックポップデータ

        Dim p1x, p1y As Double
        Dim sx As Short
        Dim i As Short
        Dim tdt() As TFDATA

        Dim as_GX,as_GY as single
        Dim as_kgx,as_kgy as double

        On Error GoTo Exit_ExecPusher

        ' The default True is also what is returned when the facade reports no pipes (pct = 0).
        ExecPusher = TRUE                               ' 自動配置を継続する

        ' With GRID_SW = 1 the facade receives the base coordinates from TF_IX(0) and the grid
        ' values; otherwise all four are zero.
        If GRID_SW = 1 Then '基準座標
            as_KGX=TF_IX(0).KGX
            as_KGY=TF_IX(0).KGY

            as_GX=GX
            as_GY=GY
        Else
            as_KGX=0
            as_KGY=0
            as_GX =0
            as_GY =0
        End If

        '@配置パイプ等の確認
        pct = DataSetLibrary.DataSet.Instance.CppFacade.CppDrcPshExec(irec, crec, as_KGX, as_KGY, as_GX, as_GY, dct) '点群

        ' Zero pipes ends quietly with True; a negative count is a facade failure and returns
        ' False.
        If pct = 0 Then Exit Function
        If pct < 0 Then ExecPusher = FALSE : Exit Function

        '@配置パイプデータと自動配置スルーホールデータの読み込み
        ReDim psh(pct - 1)
        ' dct is filled by CppDrcPshExec through its ByRef argument, so dt is sized only after
        ' that call; DRCPSH_GET then fills psh and dt.
        ReDim_UTILITY.DoReDim(dt, dct - 1, False)
        Call DRCPSH_GET(psh(0), dt)

        '@配置パイプデータの更新−１
        phct = 0        ' 配置スタック管理テーブルカウントの初期化
        ' The stack is reset on every run, so no entries from a previous ExecPusher call carry
        ' over.
        cstkdt = 0      ' 配置スタックカウントの初期化
        bstkdt = 10     ' 配置スタック領域の初期化 
        ReDim stkdt(bstkdt - 1)     ' 配置スタックの初期化
        ReDim psh2(pct - 1)         ' 配置スタック管理テーブルの初期化

        Call UpdatePshData(psh, pct, dt, dct, psh2, phct)

        '@自動配置のための図面階層データの初期化(SP,DP)
        DataSetLibrary.DataSet.Instance.CppFacade.CppDrcMapData(1, crctb, rctb)          'データの複写

        ' Subcommands 2 and 5 also map mrctb; the restore after the loop undoes this in reverse
        ' order with the mode numbers swapped.
        If PTN_SubCmd = 2 Or PTN_SubCmd = 5 Then          'PSH_SRC2SPファンクション
            DataSetLibrary.DataSet.Instance.CppFacade.CppDrcMapData(2, 1, mrctb)          'データの複写
        End If

        ' Runs until PopPshData returns nd = -1 or a trace fails; new pipes found while tracing
        ' are pushed by UpdatePshData, so they are processed in the same loop.
        Do
            ' パイプデータのPOP
            spsh = PopPshData()

            ' フラッグのチェック
            If spsh.nd = -1 Then Exit Do

            ' パイプデータを出力(トレース)用作業域に登録
            tdt = DataSetLibrary.DataSet.ActiveBoardFile.Tfdt.ToArray()
            ' sx, returned by SetOneBlock for the popped entry's block, becomes the record count
            ' handed to CppDrcPshExec with dt.
            sx = CShort(SetOneBlock(tdt, spsh.nd, dt))

            ' &図面階層データの逐次処理(SP) SP部分の図面階層のセーブの開始
            flg = TRUE : Call SvRsRctb(flg)

            ' The trace starts at the first two coordinates of the pipe's original record, on the
            ' layer given by TF_IX of that record's L.
            p1x = TF_DT(spsh.od).R(0) : p1y = TF_DT(spsh.od).R(1)       ' ノードのデータの取り出し
            Call pcklay(TF_IX(TF_DT(spsh.od).L).PNo, p1x, p1y, True)       ' ノードのトレースセット

            '@配置パイプデータの更新−２
            DataSetLibrary.DataSet.Instance.CppFacade.CppDrcMapData(2, crctb, rctb)          'データの複写
            ' The extraction is bracketed by map calls with modes 2 and 1, and rctb is saved
            ' before and restored after, so every popped pipe is traced against the same layer
            ' table.
            pct = DataSetLibrary.DataSet.Instance.CppFacade.CppDrcPshExec(dt, sx, as_KGX, as_KGY, as_GX, as_GY, dct) 'エレメントの抽出
            DataSetLibrary.DataSet.Instance.CppFacade.CppDrcMapData(1, crctb, rctb)          'データの複写

            ' SP部分の図面階層のりストア
            flg = FALSE : Call SvRsRctb(flg)

            ' -9 marks failure; it sends the code after the loop to the branch that undoes
            ' placement and returns False.
            If pct < 0 Then
                spsh.nd = -9 : Exit Do
            ElseIf pct > 0 Then

                ' psh2 is grown by pct before UpdatePshData to keep the capacity rule that
                ' UpdatePshData relies on.
                ReDim psh(pct - 1)      ' 配置パイプデータの初期化 
                ReDim_UTILITY.DoReDim(dt, dct - 1, False)       ' パイプデータ供給用数列の初期化

                Call DRCPSH_GET(psh(0), dt)

                ' 配置スタックの更新
                ReDim Preserve psh2(phct + pct - 1)
                Call UpdatePshData(psh, pct, dt, dct, psh2, phct)

                ' パイプデータの削除(指示点と同じパイプを削除)
                Call DeletePshMap(psh2, phct, spsh)

            End If

        Loop

        '@図面階層のリストア 
        If PTN_SubCmd = 2 Or PTN_SubCmd = 5 Then          'PSH_SRC2SPファンクション 
            DataSetLibrary.DataSet.Instance.CppFacade.CppDrcMapData(1, 1, mrctb)
        End If
        DataSetLibrary.DataSet.Instance.CppFacade.CppDrcMapData(2, crctb, rctb)

        '@パイプ穴の作成(TYPE=2)
        If (spsh.nd = -1) Then

        End If

        ' Only reached when the stack emptied normally. The first loop applies mode 2 to the
        ' original records of entries whose fg is not 1 and mode 1 to the new records. ChkTemp
        ' then checks irec, and the second loop applies the opposite mode to the same records, so
        ' the table ends as it began.
        If spsh.nd = -1 Then

            '@作成パイプ穴の削除-1
            For i = 0 To phct - 1
                If psh2(i).fg <> 1 Then
                    ' 追加穴の場合
                    
                    '@作成パイプ復活-1
                    Temp(0).fid = 0 : Temp(0).bsr = psh2(i).od
                    Temp(0).ber = -1 : Temp(0).psr = -1 : Temp(0).PER = -1
                    DataSetLibrary.DataSet.Instance.CppFacade.CppDrcMapData(2, 1, Temp)
                End If
                '@作成パイプ穴の削除-1
                Temp(0).fid = 0 : Temp(0).bsr = psh2(i).nd
                Temp(0).ber = -1 : Temp(0).psr = -1 : Temp(0).PER = -1
                DataSetLibrary.DataSet.Instance.CppFacade.CppDrcMapData(1, 1, Temp)
            Next i

            '@図面階層の逐次処理開始(final)
            flg = FALSE
            ' A nonzero ChkTemp result switches to the failure branch below instead of producing
            ' display and undo data.
            If ChkTemp(0, crec - 1, flg) <> 0 Then
                ' エラー時
                spsh.nd = -9
            End If

            '@作成パイプ復活-1
            For i = 0 To phct - 1

                Temp(0).fid = 0 : Temp(0).bsr = psh2(i).nd
                Temp(0).ber = -1 : Temp(0).psr = -1 : Temp(0).PER = -1
                DataSetLibrary.DataSet.Instance.CppFacade.CppDrcMapData(2, 1, Temp)
                If psh2(i).fg <> 1 Then
                    ' 追加穴の場合
                    '@作成パイプ削除-1
                    Temp(0).fid = 0 : Temp(0).bsr = psh2(i).od
                    Temp(0).ber = -1 : Temp(0).psr = -1 : Temp(0).PER = -1
                    DataSetLibrary.DataSet.Instance.CppFacade.CppDrcMapData(1, 1, Temp)
                End If
            Next i

        End If

        ' Success path: each pair is shown, the original record's block is reshaped, and one undo
        ' entry is recorded.
        If spsh.nd = -1 Then

            For i = 0 To phct - 1

                ' 図面情報(DISPデータ)の作成-1
                Temp(0).fid = 0 : Temp(0).bsr = psh2(i).od
                Temp(0).ber = -1 : Temp(0).psr = -1 : Temp(0).PER = -1
                DispData(1, Temp, 1, 0, 0, TRUE, TRUE, TRUE, 0, -1, -1)

                ' 追加穴の場合
                If psh2(i).fg = 1 Then
                    DataSetLibrary.DataSet.Instance.CppFacade.CppDrcMapData(1, 1, Temp)
                End If

                ' データの更新(一穴単位区間穴の整形)
                Call UpdateData(psh2(i).od, GetOneBlock(DataSetLibrary.DataSet.ActiveBoardFile.Tfdt.ToArray(), psh2(i).od), 0)

                ' 図面情報(DISPデータ)の作成-2
                Temp(0).fid = 0 : Temp(0).bsr = psh2(i).nd
                Temp(0).ber = -1 : Temp(0).psr = -1 : Temp(0).PER = -1
                DispData(1, Temp, 0, 0, 0, TRUE, TRUE, TRUE, 0, -1, -1)

                ' Undo管理用パラメータのセット
                DPSH = DPSH + 1 : APSH = APSH + 1
                ReDim Preserve SEL_SP(DPSH), SEL_EP(DPSH), DO_ST(APSH), DO_EN(APSH)
                SEL_SP(DPSH) = psh2(i).od : SEL_EP(DPSH) = GetOneBlock(DataSetLibrary.DataSet.ActiveBoardFile.Tfdt.ToArray(), psh2(i).od)
                DO_ST(APSH) = psh2(i).nd : DO_EN(APSH) = GetOneBlock(DataSetLibrary.DataSet.ActiveBoardFile.Tfdt.ToArray(), psh2(i).nd)

            Next i
        Else

            '@配置パイプの復活-2
            For i = 0 To phct - 1

                ' 追加穴の場合
                If psh2(i).fg = 1 Then
                    Temp(0).fid = 0 : Temp(0).bsr = psh2(i).od
                    Temp(0).ber = -1 : Temp(0).psr = -1 : Temp(0).PER = -1
                    DataSetLibrary.DataSet.Instance.CppFacade.CppDrcMapData(1, 1, Temp)
                End If
                ' データの更新(一穴単位区間穴の整形)
                Call UpdateData(psh2(i).nd, GetOneBlock(DataSetLibrary.DataSet.ActiveBoardFile.Tfdt.ToArray(), psh2(i).nd), 0)

            Next i

            ' Failure path: the new blocks are reshaped with UpdateData, and the caller is told to
            ' stop by the False result.
            ExecPusher = FALSE    ' 自動配置を終了する

        End If

        Exit Function

' Any error in ExecPusher resumes at the next statement, so a failure partway can still reach the
' cleanup branches.
Exit_ExecPusher:
        Resume Next

    End Function

    '-------------------------------------------------
    ' 図面階層データのセーブ.リストア 
    '-------------------------------------------------
    Private Sub SvRsRctb(ByRef dr As Boolean)

        Dim i As Short

        ' With crctb = 0 the ReDim gives an empty array and the copy loop does nothing.
        If dr = TRUE Then
            ' 図面階層のセーブ
            ck = crctb
            ReDim cj(ck - 1)
            For i = 0 To ck - 1
                cj(i) = rctb(i)
            Next i
        Else
            ' 図面階層のリストア
            crctb = ck
            ReDim rctb(crctb - 1)
            For i = 0 To crctb - 1
                rctb(i) = cj(i)
            Next i
        End If

    End Sub

    '-------------------------------------------------
    ' 図面データのセーブ.リストア 
    '-------------------------------------------------
    Private Sub SvRsIrec(ByRef dr As Boolean, ByRef dt() As TFDATA, ByRef ct As Integer)

        Dim i As Short

        ' The caller supplies the storage; a restore needs the same dt and ct that the save
        ' filled.
        If dr = TRUE Then
            ' 図面データのセーブ
            ct = crec
            ReDim_UTILITY.DoReDim(dt, ct - 1, False)
            For i = 0 To ct - 1
                dt(i) = irec(i)
            Next i
        Else
            ' 図面データのリストア 
            crec = ct
            ReDim_UTILITY.DoReDim(irec, crec - 1, False)
            For i = 0 To crec - 1
                irec(i) = dt(i)
            Next i
        End If

    End Sub

    '-------------------------------------------------
    'ポイントデータのセット処理(ノーマル)
    '-------------------------------------------------
    Private Sub SetPnt(ByRef x1 As Single, ByRef y1 As Single, ByRef X2 As Single, ByRef Y2 As Single, ByRef p1 As Pnt, ByRef P2 As Pnt)

        p1.X = x1 : p1.Y = y1 : P2.X = X2 : P2.Y = Y2

    End Sub

    '-------------------------------------------------
    '等間隔穴作成処理 
    '-------------------------------------------------
    ' 概略   : 添付書類-2参照
    '-------------------------------------------------
    ' 引数()  x1-指示エレメントの開始点X座標
    '       : y1-指示エレメントの開始点Y座標
    '       : x2-指示エレメントの終点X座標 
    '       : y2-指示エレメントの終点Y座標 
    '-------------------------------------------------
    ' 返礼   : True-正常終了, False-異常終了
    '-------------------------------------------------
    ' (注意) : 全体の処理をどこで抜けるかは、フラッグとしてDispiniequlineを通して保持する。
    '-------------------------------------------------
    Private Function DispIniEquLine(ByRef x1 As Single, ByRef y1 As Single, ByRef x2 As Single, ByRef y2 As Single) As Boolean

        Dim gw, gh, gd As Single                    ' イニシャル穴ピッチ,エレメント穴間隔
        Dim p1, P2, c1, c2 As Pnt                   ' 指示,終端座標
        Dim ln, ln1, ln2, b1 As Single              ' 全長,Initial-len,End-len,Initial-gap

        '------------------------------------------------=(1-1)
        ' DISP座標系による算出
        '------------------------------------------------=(1-1)
        gw = System.Math.Abs(x1 - x2) : gh = System.Math.Abs(y1 - y2)
        ' ln is what remains of equlen after the Manhattan distance between the picked points;
        ' picking (0,0) and (0,10) with equlen 16 gives gw 0, gh 10, ln 6.
        ln = equlen - (gw + gh)
        '------------------------------------------------=(1-2)
        ' 等間隔穴が作成不能な場合
        '------------------------------------------------=(1-2)
        If ln < 0 Then DispIniEquLine = FALSE : Exit Function
        '------------------------------------------------=(2)
        ' 開始.終端オフセットの決定
        '------------------------------------------------=(2)
        b1 = 2 * equgap : gd = ln / 2
        '------------------------------------------------=(3)
        ' トレース座標系への変換
        '------------------------------------------------=(3)
        If gw < gh Then
            '------------------------------------------------=(3-1)
            ' ノードがY軸上にある場合 
            '------------------------------------------------=(3-1)
            equmod = FALSE
            ' gw < gh selects the vertical case, and equal spans fall to the horizontal branch;
            ' the points are ordered so p1 has the smaller coordinate along the chosen axis.
            If y1 < y2 Then
                Call SetPnt(x1, y1, x2, y2, p1, P2)
            Else
                Call SetPnt(x2, y2, x1, y1, p1, P2)
            End If
            ' The inner points sit symmetrically inside the picked span: with gh 10 and gd 3, gw
            ' is 3.5, giving c1 (0,3.5) and c2 (0,6.5).
            gw = (gh - gd) / 2  '開始終端のノード間隔の決定(1/2)
            c1.X = (p1.X + P2.X) / 2 : c1.Y = p1.Y + gw  : c2.X = c1.X : c2.Y = P2.Y - gw
        Else
            '------------------------------------------------=(3-2)
            ' ノードがX軸上にある場合 
            '------------------------------------------------=(3-2)
            equmod = TRUE
            If x1 < x2 Then
                Call SetPnt(x1, y1, x2, y2, p1, P2)
            Else
                Call SetPnt(x2, y2, x1, y1, p1, P2)
            End If
            ' Horizontal counterpart: the span along X minus gd is split equally, and both inner
            ' points share the mean Y of the picked points.
            gw = (gw - gd) / 2  '開始終端のノード間隔の決定(1/2)
            c1.X = p1.X + gw : c1.Y = (p1.Y + P2.Y) / 2 : c2.X = P2.X - gw : c2.Y = c1.Y
        End If
        '------------------------------------------------=(4)
        ' 開始,終端オフセット間隔のオフセットフラッグ決定
        '------------------------------------------------=(4)
        ln1 = b1
        ' ln2 is recomputed from c1 and c2 after AdjustPoint rather than reused from ln; with the
        ' points unchanged, the example gives 16 - (3.5 + 3.5) = 9.
        Call AdjustPoint(c1.X, c1.Y) : Call AdjustPoint(c2.X, c2.Y)
        gw = Math.Abs(p1.X - c1.X) + Math.Abs(p1.Y - c1.Y)
        gh = Math.Abs(P2.X - c2.X) + Math.Abs(P2.Y - c2.Y)
        ln2 = equlen - (gw + gh)
        '------------------------------------------------=(5)
        ' 等間隔穴エレメントの作成
        '------------------------------------------------=(5)
        crec = 0 : DispIniEquLine = DispEquLine(p1, P2, c1, c2, ln2, ln1) : cpnt = 0

    End Function

    '-------------------------------------------------
    ' 等間隔穴作成処理-(手前&奥) 
    '-------------------------------------------------
    ' 概略   : 添付書類-5参照
    '-------------------------------------------------
    ' 引数()  p1-指示エレメントの開始点
    '       : p2-指示エレメントの終点
    '       : c1-終端エレメントの開始点
    '       : c2-終端エレメントの終点
    '       : ln-穴間距離の最大値
    '       : b1-開始,終端穴間隔
    '-------------------------------------------------
    ' 返礼   : True-正常終了, False-異常終了
    '-------------------------------------------------
    Private Function DispEquLine(ByRef p1 As Pnt, ByRef P2 As Pnt, ByRef C1 As Pnt, ByRef C2 As Pnt, ByRef LN As Single, ByRef B1 As Single, Optional ByRef fg As Boolean = TRUE) As Boolean
        Dim gn As Integer
        Dim rc() As TFDATA
        Dim p3 As Pnt, P4 As Pnt

        Dim Eqx As EquTbl
        Dim k, rec As Short
        Dim dp3 As Pnt, dp4 As Pnt

        ' The spacing settings come from the equ globals; DRCSPC_EQU returns how many middle
        ' elements fit, and a count of zero or less fails without touching irec.
        Eqx.TYP = equtyp : Eqx.pln = equlen : Eqx.tol = equtol : Eqx.gap = equgap
        gn = DRCSPC_EQU(C1, C2, LN, B1, Eqx)
        If gn <= 0 Then DispEquLine = FALSE : Exit Function

        '@等間隔データのブギングデータの取得
        cequdt = gn : ReDim_UTILITY.DoReDim(equdt, cequdt - 1, False)
        ' equdt is sized to gn before DRCSPC_GET fills it; cequdt keeps that count for the copy
        ' loops.
        Call DRCSPC_GET(equdt)

        '@始終端開始終点の座標の作成
        If equmod = TRUE Then
            ' p3 and P4 are used only for the outline stored in equsqr, not for the records
            ' written to irec.
            p3.X = C1.X : p3.Y = C1.Y + B1 / 2
            P4.X = C2.X : P4.Y = C2.Y - B1 / 2
        Else
            p3.X = C2.X - B1 / 2 : p3.Y = C2.Y
            P4.X = C1.X + B1 / 2 : P4.Y = C1.Y
        End If

        '@配置エレメントの作成
        If fg = TRUE Then

            ' 図面階層データの逐次セーブ(true)
            If equmod = TRUE Then
                ' dp3 and dp4 are corner points that join p1 to c1 and c2 to P2 with one segment
                ' along each axis, choosing the corner by which side c1 or c2 lies on.
                If C1.X < p1.X Then ' (中心パイプ径>最大中心パイプ径) の場合。直径のピッチで配置されるため
                    dp3.X = C1.X : dp3.Y = p1.Y
                Else
                    dp3.X = p1.X : dp3.Y = C1.Y
                End If
                If C2.X > P2.X Then ' (中心パイプ径>最大中心パイプ径) の場合。直径のピッチで配置されるため
                    dp4.X = C2.X : dp4.Y = P2.Y
                Else
                    dp4.X = P2.X : dp4.Y = C2.Y
                End If
            Else
                If C1.Y < p1.Y Then
                    dp3.X = p1.X : dp3.Y = C1.Y
                Else
                    dp3.X = C1.X : dp3.Y = p1.Y
                End If
                If C2.Y > P2.Y Then
                    dp4.X = P2.X : dp4.Y = C2.Y
                Else
                    dp4.X = C2.X : dp4.Y = P2.Y
                End If
            End If
            '@始端部の作成

            ' 一時記憶情報の抹消

            If crec > 0 Then
                ' Any earlier temporary records are cleared from the display before irec is
                ' rebuilt from index 0; DispIniEquLine sets crec to 0 first, so this only matters
                ' for other callers.
                Call DispTemp(0, crec - 1, 1)
                crec = 0
            End If

            ' Records are tagged by part: RID 2 on the first start segment, RID 3 on the second
            ' start segment and every middle and first end segment, and RID 4 on the last end
            ' segment.
            Call MakeLine(equlay, p1.X, p1.Y, dp3.X, dp3.Y, 0, 0) : irec(crec - 1).RID = 2
            Call MakeLine(equlay, dp3.X, dp3.Y, C1.X, C1.Y, 0, 0) : irec(crec - 1).RID = 3
            ' equsr keeps the index of the last start-part record, which the fg = False branch
            ' uses to copy the start part unchanged.
            equsr = crec - 1
            '@中間部の作成
            For k = 0 To cequdt - 1
                Call MakeLine(equlay, equdt(k).R(0), equdt(k).R(1), equdt(k).R(2), equdt(k).R(3), equdt(k).R(5), equdt(k).R(6))
                irec(crec - 1).RID = 3 '2019/5/15追加
            Next
            '@終端部の作成
            equer = crec
            ' equer was set just before this line to the index of the first end-part record.
            Call MakeLine(equlay, C2.X, C2.Y, dp4.X, dp4.Y, 0, 0) : irec(crec - 1).RID = 3 '2019/5/15追加
            Call MakeLine(equlay, dp4.X, dp4.Y, P2.X, P2.Y, 0, 0) : irec(crec - 1).RID = 4
        Else

            ' 図面階層データの逐次セーブ(flase)
            Call SvRsIrec(TRUE, rc, gn) : crec = 0
            ' Rebuild mode: only the middle is replaced. With the start part at 0..1 (equsr 1),
            ' the old end part at 7..8 (equer 7, gn 9) and 3 new middle elements, records 0..1 are
            ' kept, the middle fills 2..4, equer becomes 5, and the old end records land at 5..6.
            For k = 0 To equsr
                ReDim_UTILITY.DoReDim(irec, crec, True)
                irec(crec) = rc(k)
                crec = crec + 1
            Next
            For k = 0 To cequdt - 1
                '@等間隔エレメントの作成
                Call MakeLine(equlay, equdt(k).R(0), equdt(k).R(1), equdt(k).R(2), equdt(k).R(3), equdt(k).R(5), equdt(k).R(6))
                irec(crec - 1).RID = 3
            Next k
            ' The old equer is kept in rec before it is overwritten, because the end-part copy
            ' starts from the old position.
            rec = equer : equer = crec
            For k = rec To gn - 1
                ReDim_UTILITY.DoReDim(irec, crec, True)
                irec(crec) = rc(k)
                crec = crec + 1
            Next
        End If

        '@エレメントの動的設定
        equsqr(0) = p1 : equsqr(1) = C1 : equsqr(2) = p3 : equsqr(3) = P4 : equsqr(4) = C2 : equsqr(5) = P2
        ' equsqr takes six points in outline order (pick, inner, offset, offset, inner, pick) for
        ' DispEquSquare.
        Call DispEquSquare(work_dw)

        '@画面のリフレッシュ
        Call DispTemp(0, crec - 1, 3)

        DispEquLine = TRUE

        Exit Function

    End Function

End Module
