' Runs two kinds of design-rule check (DRC2 and DRC3) over the extent of the first flagged layer,
' and turns the errors they find into figure records on an error layer. Each Exec function follows
' the same order. It sets the check parameters, calls bgStart, sizes the shared DREED/DREPD
' buffers, runs DRCCHK_FREE and trims DREPD to the count it returns. It then hands DREED to
' TFDT_BDRCERR_set, which writes the records and registers the journal and undo entries. Finally
' it stores each error rectangle from DREPD in ErrPos. Check and SetEN fold status codes from
' several calls into one flag or running count.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System.IO
Imports Microsoft.Win32
Imports Microsoft.VisualBasic.Compatibility
Imports Common
Imports DataSetLibrary
Imports Common.DCODELIB
Imports Common.GLOBAL
Imports VBUTL
Imports Common.DRC_MODULE
Imports Common.DRC_ERRDT_MODULE
Imports Common.DDMOD_MODULE
Imports Common.DRC_UTIL_MODULE
Imports Common.LOG_UTILITY
Imports DataSetLibrary.FilePackage
Imports Common.cadlog.CLogManager
Imports Common.cadlog.CLogFileAccess
Imports Common.UpgradeUtility
Partial Public Class formDRC2
    Inherits System.Windows.Forms.Form

#Region "定数定義"
    ''' <summary>
    ''' Both Exec functions size DREED with this first, then size it again from the capacity they
    ''' place in DPP(0).R(10) or DPPSP.R(6), which is the same 1000000.
    ''' </summary>
    Private Const ErrBuf As Integer = 1000000   'ﾊﾞｯﾌｧを固定長にしてしまうとREDIM PRESERVE出来ないバグとかが発生することがある為
#End Region

#Region "変数定義"
#End Region

#Region "ローカル変数定義"
#End Region

#Region "ユーザー定義関数"
    ''============================================================================
    ''       機      能: DRC２エラーデータのＴＦＤＴへの書込み
    ''============================================================================
    '引数ELayを追加
    Private Sub TFDT_BDRCERR_set(ByRef DREED() As DRC_ERRDT, ByRef ecnt As Single, ByRef ELay As Short)              'cor0026

        ' Writes ecnt entries of DREED onto layer ELay, all drawn with a single circle aperture,
        ' then registers journal and undo and redraws the written range. A selection recorded in
        ' SEL_SP is cleared at the same time.
        Dim TF_ST As Single
        Dim TF_CNT As Short
        Dim bw As Short
        Dim ap As Short
        Dim i As Integer
        Dim wn As Single
        Dim w_DCC As Short
        Dim w_apt As Single
        Dim RP_No As Short

        BTFDT = TFDT              '現在のデータをBTFDTにうつす'06/01/11

        RP_No = 1
        Call CF_TFDT_SET(RP_No, bw)  '会話レベルはスルー
        ' bw = 2 leaves before anything is written, so no records, journal or undo entry are
        ' produced.
        If bw = 2 Then
            Call COMMAND_CANCEL(bw)  'UNDO登録もせず抜ける
            Exit Sub
        End If

        TFDT = BTFDT
        With TFDT   '初期座標セット
            .flg = 1
            .IID = 2     'PARA:
            .L = ELay    'PARA:
            .POJ = 1     'PARA:Projection
            .GNO = 0     'PARA:Golup No
            .SGN = 99    'PARA:Sing
            .Lzok = 0    'PARA:Lzok
            .HZOK = 0    'PARA:PR?
            .psg = 0     'PARA:
        End With

        'レイヤー*図形色*定寸法を持たないAptを更新
        wn = 9999.0#    '値を統一
        ap = 0
        w_apt = 0
        With DC_TBL(0)

            ' One pass finds two things. w_apt is the highest aperture code in the table. ap is
            ' the circle entry below code 10000 with the smallest nonzero radius under 9999.
            ' Example: circles cd 10 (R 0.2) and cd 20 (R 0.1) plus an entry cd 12000 give w_apt =
            ' 12000 and ap pointing at cd 20. Because the test is strict "<", a tie keeps the
            ' earlier entry.
            For i = 1 To DC_TBL(0).cd
                ''現在の最大AptIDを求める
                If DC_TBL(i).cd > w_apt Then
                    w_apt = DC_TBL(i).cd
                End If

                If DC_TBL(i).cd < 10000 Then    '10000未満が半径の定寸法のみ持つAPTなのでそれ以上は対象外
                    If DC_TBL(i).typ = 0 Then   'Circleのみだから定寸アイテムをもつのは半径
                        If DC_TBL(i).R(0) = 0.0# Then
                            Continue For
                        ElseIf DC_TBL(i).R(0) < wn Then
                            wn = DC_TBL(i).R(0)
                            ap = i
                        End If
                    End If
                End If
            Next i

        End With

        If ap > 0 Then   'APTあり
            w_DCC = DC_TBL(ap).cd
        Else  'APT無し
            ' A new code is at least 11000, otherwise one past the highest code. A highest code of
            ' 10500 gives 11000; 12000 gives 12001.
            If w_apt < 11000 Then
                w_apt = 11000
            Else
                w_apt = w_apt + 1
            End If
            'UPGRADE_WARNING: 配列 DO_DATA_D() の下限の既定値が 1 から 0 に変更されました。 詳細については、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="0F1C9BE6-92EF-475D-ABF3-66AFA421FF96"' をクリックしてください。
            ReDim DO_DATA_D(0)
            ' The first value is set before growing the array to six elements with Preserve, so
            ' 0.1 survives as element 0 of the circle data.
            DO_DATA_D(0) = 0.1
            ReDim Preserve DO_DATA_D(5)
            dataSet.ActiveBoardFile.Apt.Add(w_apt, ShapeType.Circle, DO_DATA_D)
            w_DCC = w_apt
        End If
        With TFDT   '定寸法作成
            .DCD = w_DCC    'Circle用
        End With


        ' TFDT_SOU_set runs before TF_IX(ELay) is read, so the start pointer and count come from
        ' the layer's freshly built last-record information.
        dataSet.ActiveBoardFile.TFDT_SOU_set(ELay)   '最終レコード情報の作成

        With TF_IX(ELay)
            TF_ST = .EP
            TF_CNT = .CNT
        End With

        DO_ST(1) = TF_ST
        ' Each DREED entry is classified. A Line gives one line record from (R(0),R(1)) to
        ' (R(2),R(3)). Equal angles in R(3) and R(4), or a span of exactly 2*Pai, give one
        ' full-circle record. Anything else gives two arc records. The tests use exact equality,
        ' so a span a hair short of 2*Pai takes the two-record branch.
        For i = 0 To CInt(ecnt - 1)

            If DREED(i).TYP = CurvType.Line Then
                Dim LineTFDT As TFDTREC = CreateLineTFDTREC(0, DREED(i).R(0), DREED(i).R(1), 0, DREED(i).R(2), DREED(i).R(3), 0, 1, w_DCC, 0, 99, 0, 0, RPSGSET.Single_Set, EDGETYPE.NonEdge)
                Dim tfdtIndex As TFDTIDX = TFDT_set(LineTFDT, TF_ST, TF_CNT)
            ElseIf DREED(i).R(3) = DREED(i).R(4) Or System.Math.Abs(DREED(i).R(3) - DREED(i).R(4)) = 2 * Pai Then    '円
                Dim ArcTFDT As TFDTREC = CreateArcTFDTREC(0, DREED(i).R(0), DREED(i).R(1), "", DREED(i).R(2), 1, -1, 0, DREED(i).R(3), 0, 0, w_DCC, 0, 99, 0, 0, RPSGSET.Single_Set, EDGETYPE.NonEdge)
                Dim tfdtIndex As TFDTIDX = TFDT_set(ArcTFDT, TF_ST, TF_CNT)
            Else    '円弧
                Dim ArcTFDT As TFDTREC = CreateArcTFDTREC(0, DREED(i).R(0), DREED(i).R(1), "", DREED(i).R(2), 1, -1, 0, DREED(i).R(3), 0, 0, w_DCC, 0, 99, 0, 0, RPSGSET.Single_Set, EDGETYPE.NonEdge)
                Dim tfdtIndex As TFDTIDX = TFDT_set(ArcTFDT, TF_ST, TF_CNT)

                'Line作成まで
                Dim ArcTFDT2 As TFDTREC = CreateArcTFDTREC(0, DREED(i).R(0), DREED(i).R(1), tfdtIndex.Index, DREED(i).R(2), -1, 1, tfdtIndex.Index, DREED(i).R(4), 0, 0, w_DCC, 0, 99, 0, 0, RPSGSET.Single_Set, EDGETYPE.NonEdge)
                Dim tfdtIndex2 As TFDTIDX = TFDT_set(ArcTFDT2, TF_ST, TF_CNT)
            End If

        Next i
        ' The new end pointer and count are stored back for the layer. DO_EN(1) is taken as one
        ' before TF_ST, so DO_ST(1)..DO_EN(1) spans the records just written.
        dataSet.ActiveBoardFile.Tfix.SetEP_CNT(ELay, TF_ST, TF_CNT)
        DO_EN(1) = TF_ST - 1
        'UPGRADE_WARNING: オブジェクト SEL_SP() の既定プロパティを解決できません。詳細については、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"' をクリックしてください。
        If SEL_SP(0) = 0.0# Then
            Dim jcntrl As New CNTRLDT
            'UPGRADE_WARNING: オブジェクト jcntrl.PNAME に開発者が既定のメンバーを割り当てました。 詳細については、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6BA9B8D2-2A32-4B6E-8D36-44949974A5B4"' をクリックしてください。
            jcntrl.PNAME = "DRC"
            jcntrl.Data = -1
            Call JOURNAL_PUT(jcntrl)
            Call UNDO_REG_ADD(1)
        Else
            Dim s_index As Integer
            Dim e_index As Integer
            Dim jcntrl As New CNTRLDT
            'UPGRADE_WARNING: オブジェクト SEL_SP() の既定プロパティを解決できません。詳細については、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"' をクリックしてください。
            For ap = 1 To SEL_SP(0)
                'UPGRADE_WARNING: オブジェクト SEL_SP() の既定プロパティを解決できません。詳細については、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"' をクリックしてください。
                s_index = SEL_SP(ap)
                'UPGRADE_WARNING: オブジェクト SEL_EP() の既定プロパティを解決できません。詳細については、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"' をクリックしてください。
                e_index = SEL_EP(ap)

                ' Every record in each selected range has its flag cleared. For an IID 9 record,
                ' bw is set to R(0) - 1, so Next resumes at R(0) and the records before that keep
                ' their flag.
                For bw = s_index To e_index
                    Dim tfdt As TFDTREC = GetTfdtData(bw)
                    If tfdt.IID = 9 Then
                        Dim tfdt2 As TFDTREC = GetTfdtData(bw)     'TFDT作成時にRにDREEDのindexを格納しているので、ERRdt数分スキップするようにする
                        bw = tfdt2.R(0) - 1
                    Else
                        dataSet.ActiveBoardFile.Tfdt.Setflg(bw, 0)
                    End If
                Next bw
            Next ap
            ' When errors were written, undo registers both the deleted selection and the
            ' additions; otherwise it registers only the deletion. In both cases the journal Data
            ' is the range count.
            If ecnt > 0 Then
                'UPGRADE_WARNING: オブジェクト jcntrl.PNAME に開発者が既定のメンバーを割り当てました。 詳細については、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6BA9B8D2-2A32-4B6E-8D36-44949974A5B4"' をクリックしてください。
                jcntrl.PNAME = "DRC"
                'UPGRADE_WARNING: オブジェクト jcntrl.Data に開発者が既定のメンバーを割り当てました。 詳細については、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6BA9B8D2-2A32-4B6E-8D36-44949974A5B4"' をクリックしてください。
                jcntrl.Data = SEL_SP(0)
                Call JOURNAL_PUT(jcntrl)
                Call UNDO_REG_DELADD(SEL_SP(0), SEL_SP(0))

            Else
                'UPGRADE_WARNING: オブジェクト jcntrl.PNAME に開発者が既定のメンバーを割り当てました。 詳細については、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6BA9B8D2-2A32-4B6E-8D36-44949974A5B4"' をクリックしてください。
                jcntrl.PNAME = "DRC"
                'UPGRADE_WARNING: オブジェクト jcntrl.Data に開発者が既定のメンバーを割り当てました。 詳細については、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6BA9B8D2-2A32-4B6E-8D36-44949974A5B4"' をクリックしてください。
                jcntrl.Data = SEL_SP(0)
                Call JOURNAL_PUT(jcntrl)
                Call UNDO_REG_DEL(SEL_SP(0))

            End If
        End If

        ''範囲設定へ移行
        RP_TBL(0).p(0) = 0.0#
        ' The written range is handed to CDISP_BLOCK through RP_TBL(0) for redraw. The surface
        ' update switch is then raised.
        RP_TBL(0).p(1) = DO_ST(1)
        RP_TBL(0).p(2) = DO_EN(1)
        Call CDISP_BLOCK(0, 1.0#, 0.0#, 0.0#, 0)

        TFDT_UPDATE_SW(Surface) = 1

    End Sub

    ''============================================================================
    ''       機能: OK へのエントリーチェック
    ''         関数名: Check
    ''============================================================================
    Private Function Check(ByRef RT As Integer, ByRef F As Boolean, ByRef er As Integer, ByRef hd As String) As Boolean
        'PARA:RT =0 成功
        '       =1 失敗
        'PARA:ER =0 正常
        '       そのほか エラー 
        Dim ErrMsg As String = ""
        ' Returns False only when er is nonzero; RT affects only F.
        Dim Ret As Boolean = True

        ' F is only ever set and never cleared, so across several calls it records whether any of
        ' them returned a nonzero RT.
        If RT <> 0 Then F = True  '各関数はノーマル終了のコードをかえす
        If er <> 0 Then             'エラー発生
            ' Codes other than -1, -2 and -3 leave ErrMsg empty, so an empty box is shown, and the
            ' function still returns False.
            Select Case er
                Case -1
                    ErrMsg = ResourcesGetString(2097)
                Case -2
                    'ErrMsg = "テンポラリーファイルオーバーフロー"
                    ErrMsg = ResourcesGetString(2546)
                Case -3
                    ErrMsg = ResourcesGetString(1829)
            End Select
            MsgBox(ErrMsg, MsgBoxStyle.OkOnly Or MsgBoxStyle.Exclamation, hd)     'OP#88108
            Ret = False
        End If

        Check = Ret

    End Function

    ''============================================================================
    ''       機      能: データセットへのエントリーチェック兼データセット
    ''============================================================================
    Private Sub SetEN(ByVal RT As Integer, ByRef EN As Integer)
        'PARA:RT =-1 file placement
        '       =0  成功かつ データセットの変更なし
        '       >0  成功しかつデータセットの処理あり
        'PARA:EN  0 継続スルー
        '         -1 フィルデータなし
        '         -2 データオーバー
        '         -3 フィルファイルオープンミス
        If RT < 0 Then
            ' A negative RT replaces EN outright. A negative EN is left as it is, so the first
            ' error sticks. A total reaching 32767 becomes -2. Examples: EN 10 with RT 5 gives 15;
            ' EN 32000 with RT 800 gives -2; EN -3 with RT 5 stays -3.
            EN = CShort(RT)     'エラー発生
        ElseIf EN < 0 Then
            'Skip
        ElseIf EN + RT >= 32767 Then
            EN = -2
        Else
            EN = EN + CShort(RT) 'ノーマル終了
        End If
    End Sub
#End Region

#Region "ユーザー定義関数"
    ''============================================================================
    ''       機      能: DRC2 Main
    ''         関数名: ExecDRC2
    ''         出  力: 0 - 正常終了、エラーなし
    ''============================================================================
    Private Function ExecDRC2(ByRef id As Short, ByRef F As Integer) As Integer
        ' Runs one DRC2 check described by DRC2(id). It returns the bgStart result, negated when
        ' the capacity value in DPP(0).R(10) is still 1000000, and F receives that result only
        ' when it is negative.
        Dim VecTbl(0) As VecTbl_MODULE.VecTbl
        Dim flg() As Boolean
        Dim Lay As Short
        Dim wf As Integer
        Dim i As Integer
        Dim N As Single
        Dim cont As Single
        Dim wk3 As XY00
        Dim w_rec As Integer
        Dim RecTbl(0) As Common.RecTbl
        Dim gap2(35, 10) As Single
        Dim dcd2(35, 10) As Short
        ReDim_UTILITY.DoReDim(DREED, ErrBuf, False)

        ''詳細化以外の以下の条件を満たす中で最初の1回目に通過した層をチェック層とする----本来の仕様を踏襲
        'DigitizeStateが" ":     処理前図形である。
        'Layerがユーザ指定の処理対象層である。
        'Layer Group番号が同一で、 Grouping INHIBITコマンドが無効化されている
        For i = 1 To errcol
            ' The loop stops at the first layer whose flg is 1. i is then used below as that
            ' layer's index for the check extent.
            If TF_IX(i).flg = 1 Then Exit For
        Next i

        ' R(0)-R(3) take the chosen layer's extent. R(4)-R(7) take the ply and stk pairs of this
        ' check.
        DPP(0).R(0) = TF_IX(i).x1
        DPP(0).R(1) = TF_IX(i).y1
        DPP(0).R(2) = TF_IX(i).x2
        DPP(0).R(3) = TF_IX(i).y2
        DPP(0).R(4) = DRC2(id).ply(0)
        DPP(0).R(5) = DRC2(id).ply(1)
        DPP(0).R(6) = DRC2(id).stk(0)
        DPP(0).R(7) = DRC2(id).stk(1)
        DPP(0).R(8) = 2.0#
        DPP(0).R(9) = 1.0#         'Type?
        ' R(10) is the error capacity. It is used to size DREED and DREPD, passed to
        ' TFDT_BDRCERR_set as the entry count, and compared at the end to choose the sign of the
        ' result.
        DPP(0).R(10) = 1000000.0#
        DPP(0).R(11) = 0.0#
        DPP(0).R(12) = 0.0#         'Del table
        DPP(0).R(13) = 0.0#
        ' Layer lists are copied for indices 1..errcol only; ExecDRC3 also copies index 0.
        For i = 1 To errcol
            DPP(0).L1(i) = DRC2(id).lly(0, i)
            DPP(0).L2(i) = DRC2(id).lly(1, i)
        Next i

        ''データパラメータ設定----コマンドライン情報の替わり
        For i = 0 To 35
            gap2(i, 0) = DRC2(id).gap
            dcd2(i, 0) = 0
        Next i
        _gap2 = gap2
        _dcd2 = dcd2

        wf = bgStart(2)            'entry
        'DRCチェック
        ReDim_UTILITY.DoReDim(DREED, DPP(0).R(10), False)       'エラーデータ格納場所
        ReDim_UTILITY.DoReDim(DREPD, DPP(0).R(10), False)       'エラーデータ格納場所の管理テーブルを設定   '20180911 削除　var: 0 -> DPP(0).r(10)
        DRCPD = DRCCHK_FREE(DREED, DREPD)           'Drc Base Function
        ' DREPD is trimmed to the DRCPD entries DRCCHK_FREE reported. A count of zero leaves an
        ' empty array, and the loop below then does nothing.
        ReDim Preserve DREPD(DRCPD - 1)           '結果にあわせて再Redim
        If wf < 0 Then
            F = wf      'エラー発生
        Else
            F = 0
        End If

        '-将来追加?-----------------------------------------------------------------

        ' DRC結果処理(TFDT、JOURNAL、UNDO、FILE登録処理）
        If wf > 0 Or SEL_SP(0) > 0.0# Then
            Call TFDT_BDRCERR_set(DREED, DPP(0).R(10), DRC2(id).ERR_Renamed)              'DRCエラーデータのTFDTへの書込み 'cor0026
        End If

        ' DREED is released once written, while DREPD is still read below for the error positions.
        Erase DREED
        For i = 0 To DRCPD - 1    'cor26
            ''エラー座標値の抽出
            wk3.x1 = DREPD(i).cx(0) / 100000.0#                           'チェック開始点Ｘ座標
            wk3.y1 = DREPD(i).cy(0) / 100000.0#                           'チェック開始点Ｙ座標
            wk3.x2 = DREPD(i).cx(1) / 100000.0#                           'チェック終了点Ｘ座標
            wk3.y2 = DREPD(i).cy(1) / 100000.0#                           'チェック終了点Ｙ座標
            ' The key is "2", the two-digit id, "0" and a five-digit serial. id 3 with i 0 gives
            ' "203000001".
            ErrPos("2" & Format(id, "00") & "0" & Format(i + 1, "00000")) = wk3 '【２０１８．１２．１９】★報告書種類の増加に向けた対応
        Next i
        Erase DREPD

        ' A capacity still at 1000000 makes the result the negative of wf.
        If DPP(0).R(10) = 1000000 Then
            ExecDRC2 = -wf
        Else
            ExecDRC2 = wf
        End If
    End Function

    ''============================================================================
    ''       機      能: DRC3 Main
    ''         関数名: ExecDRC3
    ''         出  力: 0 - 正常終了、エラーなし
    ''============================================================================
    Private Function ExecDRC3(ByRef id As Short, ByRef F As Integer) As Integer

        ' Runs one DRC3 check described by DRC3(id) on its error layer Lay3. Result, F and the
        ' final negation follow the same rules as ExecDRC2, using DPPSP.R(6) as the capacity.
        ReDim_UTILITY.DoReDim(DREED, ErrBuf, False)
        Dim i As Integer
        Dim wk3 As XY00
        Dim cresult As Integer

        ''詳細化以外の以下の条件を満たす中で最初の1回目に通過した層をチェック層とする----本来の仕様を踏襲
        'DigitizeStateが" ":     処理前図形である。
        'Layerがユーザ指定の処理対象層である。
        'Layer Group番号が同一で、 Grouping INHIBITコマンドが無効化されている
        For i = 1 To errcol
            If TF_IX(i).flg = 1 Then Exit For
        Next i

        ' Only ids 18 and 19 get extra preparation. For 19, DRCM takes the checking layer's extent
        ' and five colour settings, and the DRC map is reset through DRCCHK_SGMAP with the gap and
        ' aperture of DRCG(0).
        If id = 18 Then DataSet.Instance.CppFacade.CppDrcTprSet()
        If id = 19 Then
            'DRCコマンド実行中の図形チェック
            DRCM.R(0) = TF_IX(i).x1
            DRCM.R(1) = TF_IX(i).y1
            DRCM.R(2) = TF_IX(i).x2
            DRCM.R(3) = TF_IX(i).y2
            DRCM.m = 5

            ' c(0)..c(4) take clrChkINH entries 4, 0, 2, 6 and 9 in that order, and m is set to 5.
            DRCM.c(0) = clrChkINH(4) '移動図形
            DRCM.c(1) = clrChkINH(0) '非表示図形
            DRCM.c(2) = clrChkINH(2) 'Pin印 
            DRCM.c(3) = clrChkINH(6) '部品外形         
            DRCM.c(4) = clrChkINH(9) '半径実寸
            DRCCHK_SGMAP(DRCM, DRCG(0).gap, DRCG(0).DCD)        'DRCマップのリセット&飛ばすLayerの登録
        End If

        DPPSP.Initialize()

        DPPSP.R(0) = TF_IX(i).x1
        DPPSP.R(1) = TF_IX(i).y1
        DPPSP.R(2) = TF_IX(i).x2
        DPPSP.R(3) = TF_IX(i).y2
        DPPSP.R(4) = DRC3(id).value(0)
        DPPSP.R(5) = DRC3(id).value(1)                              'Type?
        DPPSP.R(6) = 1000000.0#
        ' msk carries this check's CHK setting into the parameters read by the check.
        DPPSP.msk = DRC3(id).CHK
        ' This loop reuses i and overwrites the layer index, which is safe only because the extent
        ' was copied into DPPSP.R(0)-R(3) just above.
        For i = 0 To errcol
            DPPSP.L1(i) = DRC3(id).lly(0, i)
            DPPSP.L2(i) = DRC3(id).lly(1, i)
        Next i

        '実体ｄｒｃ処理---ｃａｄ移行版
        DataSet.Instance.CppFacade.CppDrcPgs_Reset(0)

        cresult = bgStart(3)            'entry

        ''DRCチェック
        ReDim_UTILITY.DoReDim(DREED, DPPSP.R(6), False)             'エラーデータ格納場所
        ReDim_UTILITY.DoReDim(DREPD, DPPSP.R(6), False)             'エラーデータ格納場所の管理テーブルを設定 '20180911 削除　var: 0 -> DPPSP.r(6)
        DRCPD = DRCCHK_FREE(DREED, DREPD)           'Drc Base Function
        ReDim Preserve DREPD(DRCPD - 1)           '結果にあわせて再Redim
        If cresult < 0 Then
            F = cresult
        Else
            F = 0
        End If

        ''-将来追加?-----------------------------------------------------------------

        ' DRC結果を書込む（TFDT,JOURNAL,UNDO,FILE登録)
        If cresult > 0 Or SEL_SP(0) > 0.0# Then
            ' The records go to the layer given by ErrLay(Lay3) for this check.
            Call TFDT_BDRCERR_set(DREED, DPPSP.R(6), DRC3(id).ErrLay(Lay3)) 'DRCエラーデータのTFDTへの書込み   'cor26 'cor0026

        End If
        Erase DREED
        For i = 0 To DRCPD - 1 'cor26
            ''エラー座標値の抽出
            wk3.x1 = DREPD(i).cx(0) / 100000.0#                           'チェック開始点Ｘ座標
            wk3.y1 = DREPD(i).cy(0) / 100000.0#                           'チェック開始点Ｙ座標
            wk3.x2 = DREPD(i).cx(1) / 100000.0#                           'チェック終了点Ｘ座標
            wk3.y2 = DREPD(i).cy(1) / 100000.0#                           'チェック終了点Ｙ座標
            ' The key is "3", the two-digit id, Lay3 unpadded and a five-digit serial. id 5, Lay3
            ' 2 and i 0 give "305200001".
            ErrPos("3" & Format(id, "00") & Lay3 & Format(i + 1, "00000")) = wk3 '【２０１８．１２．１９】★報告書種類の増加に向けた対応
        Next
        Erase DREPD
        'エラーレイヤー
        'UPDATE  : 1996/02/07
        'MODIFY  : 負の値を返した場合、関数の方にフレームセットが行われないため
        '削除する
        If DPPSP.R(6) = 1000000 Then
            ' As in ExecDRC2, a capacity still at 1000000 returns the negated count.
            ExecDRC3 = -cresult
        Else
            ExecDRC3 = cresult
        End If

    End Function

#End Region

End Class
