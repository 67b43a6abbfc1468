' Records delete and delete-plus-add operations as undo entries, and includes two helpers that
' check or look up drawing records. Each undo routine has the same steps. It updates the display
' flags on typ 17 records, sends the affected point ranges to CppPickData and CppDrcMapData,
' appends entries to the parallel DO_REC/DO_F/DO_T/DO_ACT arrays from DO_POIT, and redraws through
' RP_TBL and CDISP_BLOCK. The routines share module state: SEL_SP/SEL_EP, DO_ST/DO_EN, the DO_*
' arrays with DO_POIT/DO_MAX_POIT, and RP_TBL/RP_TBL_CNT. Line_SECheck accepts only a
' non-degenerate typ 1 record. PicDtGet uses the module-level TFDT as scratch and restores it
' before returning.
Option Strict Off
Option Explicit On

Imports Common
Imports DataSetLibrary
Imports DataSetLibrary.FilePackage

Partial Module DD_Module1

    ' The queued redraw that shows the picked targets before they are registered for undo.
    Private Const UNDO_COMMAND_KES_START As DataSetLibrary.Command.CommandKey = DataSetLibrary.Command.CommandKey.ReDraw

    '-----------------------------------------------------------------------
    '	コマンド名	： ＵＮＤＯ＝＞登録データ削除
    '
    '	機能		： 登録データを削除する
    '   修正日      : 2002/02/01
    '-----------------------------------------------------------------------
    Public Sub UNDO_REG_DEL(ByRef NO As Single)
        Dim i As Long
        Dim RET As Long
        Dim W_TBL() As Long = New Long() {}

        ' On any runtime error the failing statement is skipped without a message, so a failed
        ' resize or call can leave the tables partly updated.
        On Error GoTo err_router

        'ＮＯの処理
        If NO = 0 Then
            ' With NO = 0 nothing is resized, flagged, picked, recorded or redrawn.
            Exit Sub
        End If

        '元に戻すテーブルの調整
        MAXdo = DO_MAX_POIT + NO
        ' All four undo arrays get the same bound and keep their old contents, so one index
        ' addresses one undo entry across all of them.
        ReDim Preserve DO_REC(MAXdo) '登録区分
        ReDim Preserve DO_F(MAXdo)   '先頭ポイントＮＯ
        ReDim Preserve DO_T(MAXdo)   '最終ポイントＮＯ
        ReDim Preserve DO_ACT(MAXdo) 'アクティブＦＬＧ

        Dim WCID As Single '接続先図形ID

        Dim DEL_CNT As Long '削除リピート・カウント
        Dim TWNO As Single
        Dim WKTNO As Long
        Dim IRG As Integer


        DEL_CNT = 0
        ' Only selected records of typ 17 are collected, and W_TBL grows one slot per hit. DEL_CNT
        ' stays 0 when there are none, and the flag passes are then skipped.
        For WKTNO = 1 To NO
            With BoadFileModule.TF_DT(CInt(SEL_SP(WKTNO)))
                If .typ = 17 Then
                    'IRTNST:(１)から(DEL)まで
                    ReDim Preserve W_TBL(DEL_CNT)
                    W_TBL(DEL_CNT) = SEL_SP(WKTNO)
                    DEL_CNT = DEL_CNT + 1
                End If
            End With
        Next

        ' Every collected record gets Setflg 1 in one full pass before any gets Setflg 0 in a
        ' second pass.
        If DEL_CNT > 0 Then
            '選択中ﾃﾞｰﾀの再表示フラグのセット
            For WKTNO = 0 To DEL_CNT - 1
                Dim fm As BaseFile
                fm = DataSetLibrary.DataSet.ActiveBoardFile
                CType(fm.Tfdt, TfdtCollection).Setflg(CInt(W_TBL(WKTNO)), CType(1, Byte))
            Next

            '選択中ﾃﾞｰﾀの消去判定フラグのリセット
            For WKTNO = 0 To DEL_CNT - 1
                Dim fm As BaseFile
                fm = DataSetLibrary.DataSet.ActiveBoardFile
                CType(fm.Tfdt, TfdtCollection).Setflg(CInt(W_TBL(WKTNO)), CType(0, Byte))
            Next
        End If
        'Ｒ／Ｐテーブルの調整
        ReDim_UTILITY.DoReDim(RP_TBL1, CInt(NO), False)

        '処理ポイントＮＯのピックアップ
        i = NO 'ﾋﾟｯｸﾃﾞｰﾀ数
        ' The selection arrays are one-based and RP_TBL1 is zero-based, so slot TWNO holds
        ' selection TWNO+1.
        For TWNO = 0 To NO - 1
            RP_TBL1(TWNO).p(0) = 0
            RP_TBL1(TWNO).p(1) = SEL_SP(TWNO + 1)
            RP_TBL1(TWNO).p(2) = SEL_EP(TWNO + 1)
            RP_TBL1(TWNO).p(3) = -1
            RP_TBL1(TWNO).p(4) = -1
        Next
        ' The count i and the first element RP_TBL1(0) are passed, and the callee reads i
        ' consecutive entries. Mode 2 is used for the selection here, while DO_ST ranges are sent
        ' with mode 1 in UNDO_REG_DELADD.
        RET = DataSetLibrary.DataSet.Instance.CppFacade.CppPickData(2, i, RP_TBL1(0))

        Call DataSetLibrary.DataSet.Instance.CppFacade.CppDrcMapData(2, i, RP_TBL1(0))


        ' Appending restarts at DO_POIT, so any entries between DO_POIT and DO_MAX_POIT are
        ' overwritten or dropped.
        DO_MAX_POIT = DO_POIT

        ' For NO = 1 the single entry gets code 1. For NO = 3 with all selections valid, the loop
        ' writes codes 2, 3, 4. For NO = 2 it writes 2, 4.
        If NO = 1 Then
            IRG = 1       '登録区分の初期設定
        Else
            IRG = 2       '登録区分の初期設定
        End If

        For TWNO = 1 To NO  'KON_ONE:作業中図形数
            WCID = SEL_SP(TWNO)    '端点データのセット(終了)
            ' A negative SEL_SP produces no entry and does not advance IRG.
            If WCID >= 0 Then
                DO_MAX_POIT = DO_MAX_POIT + 1
                DO_REC(DO_MAX_POIT) = IRG     '登録区分の初期設定
                DO_F(DO_MAX_POIT) = SEL_SP(TWNO) '先頭ポイントＮＯ
                DO_T(DO_MAX_POIT) = SEL_EP(TWNO) '最終ポイントＮＯ
                DO_ACT(DO_MAX_POIT) = 0
                If TWNO + 1 >= NO Then
                    IRG = 4     '最終データであることを示すフラグ
                Else
                    IRG = 3      '登録区分の初期設定
                End If
            End If
        Next

        '若干手抜き(-...)
        If DO_REC(DO_MAX_POIT) = 3 Then DO_REC(DO_MAX_POIT) = 4
        ' The line above turns a trailing 3 into 4. That happens when the last selections were
        ' skipped, e.g. NO = 3 with SEL_SP(3) negative gives 2, 3, which becomes 2, 4. Both
        ' pointers then mark the new top.
        DO_POIT = DO_MAX_POIT

        '再描画用テーブル作成
        If RP_TBL_CNT = -1 Then
            ' RP_TBL is rebuilt only when empty (RP_TBL_CNT = -1), otherwise its existing entries
            ' are redrawn. This routine leaves RP_TBL_CNT at its built value afterwards.
            ReDim_UTILITY.DoReDim(RP_TBL, CInt(NO), False)
            For TWNO = 1 To NO
                RP_TBL_CNT = RP_TBL_CNT + 1
                RP_TBL(RP_TBL_CNT).p(0) = 0
                RP_TBL(RP_TBL_CNT).p(1) = SEL_SP(TWNO)
                RP_TBL(RP_TBL_CNT).p(2) = SEL_EP(TWNO)
                RP_TBL(RP_TBL_CNT).p(3) = -1
                RP_TBL(RP_TBL_CNT).p(4) = -1
            Next
        End If

        '再描画（指定データ以降）
        CDISP_BLOCK(2, RP_TBL_CNT + 1, 0.0#, 0.0#, 0)

        Exit Sub

err_router:
        ' Execution continues with the statement after the one that failed.
        Resume Next
    End Sub

    '-----------------------------------------------------------------------
    '	コマンド名	： ＵＮＤＯ＝＞登録データ削除
    '
    '	機能		： 登録データを削除する
    '   修正日      : 2002/02/01
    '-----------------------------------------------------------------------
    Public Sub UNDO_REG_DELADD(ByRef MO As Single, ByRef NO As Single)
        Dim MOD_CNT As Long
        Dim DEL_CNT As Long
        Dim WKTNO As Long
        Dim TWNO As Single
        Dim i As Long
        Dim RET As Long
        Dim W_TBL() As Long = New Long() {}
        Dim W_TBL1() As Long = New Long() {}

        On Error GoTo err_router

        '処理フラグ
        My.Forms.work_dw.RP_SourceReDraw = True

        '対象要素をピック表示(再表示)
        DataSetLibrary.DataSet.Instance.CommandManager.Execute(UNDO_COMMAND_KES_START)

        'バッファ容量を拡張
        MAXdo = DO_MAX_POIT + NO + MO + 1
        ' Capacity covers both batches (MO selected plus NO from DO_ST) with one spare slot.
        ReDim Preserve DO_REC(MAXdo)  '登録区分
        ReDim Preserve DO_F(MAXdo)    '先頭ポイントＮＯ
        ReDim Preserve DO_T(MAXdo)    '最終ポイントＮＯ
        ReDim Preserve DO_ACT(MAXdo)  'アクティブＦＬＧ

        Dim WCID As Single '接続先図形ID

        DEL_CNT = 0
        MOD_CNT = 0
        ' Selections at -1 or below are skipped before TF_DT is indexed.
        For WKTNO = 1 To MO
            'フォント印字レコードの処理---ここから---
            If SEL_SP(WKTNO) > -1 Then
                With BoadFileModule.TF_DT(CInt(SEL_SP(WKTNO)))
                    If .typ = 17 Then
                        'IRTNST:(１)から(DEL)まで
                        ReDim Preserve W_TBL(DEL_CNT)
                        W_TBL(DEL_CNT) = SEL_SP(WKTNO)
                        DEL_CNT = DEL_CNT + 1
                    End If
                End With
            End If
        Next
        'フォント印字レコードの処理---ここまで---
        For WKTNO = 1 To NO
            'フォント印字レコードの処理---ここから---
            '２．登録データのセット
            With BoadFileModule.TF_DT(CInt(DO_ST(WKTNO)))
                If .typ = 17 Then
                    'IRTNST:(１)から(DEL)まで  '２．登録データのセット
                    ReDim Preserve W_TBL1(MOD_CNT)
                    W_TBL1(MOD_CNT) = DO_ST(WKTNO)
                    MOD_CNT = MOD_CNT + 1
                End If
            End With
            'フォント印字レコードの処理---ここまで---
        Next


        ' The four passes run only when a selected typ 17 record exists. Afterwards the selected
        ' ones (W_TBL) end at 0 and the DO_ST ones (W_TBL1) end at 1. With DEL_CNT = 0, DO_ST
        ' records keep their flags even if MOD_CNT > 0.
        If DEL_CNT > 0 Then
            '選択中ﾃﾞｰﾀの再表示フラグのセット
            For WKTNO = 0 To DEL_CNT - 1
                Dim fm As BaseFile
                fm = DataSetLibrary.DataSet.ActiveBoardFile
                CType(fm.Tfdt, TfdtCollection).Setflg(CInt(W_TBL(WKTNO)), CType(1, Byte))
            Next

            '選択中ﾃﾞｰﾀの消去判定フラグのリセット
            For WKTNO = 0 To MOD_CNT - 1
                Dim fm As BaseFile
                fm = DataSetLibrary.DataSet.ActiveBoardFile
                CType(fm.Tfdt, TfdtCollection).Setflg(CInt(W_TBL1(WKTNO)), CType(0, Byte))
            Next

            '選択中ﾃﾞｰﾀの消去判定フラグのリセット
            For WKTNO = 0 To DEL_CNT - 1
                Dim fm As BaseFile
                fm = DataSetLibrary.DataSet.ActiveBoardFile
                CType(fm.Tfdt, TfdtCollection).Setflg(CInt(W_TBL(WKTNO)), CType(0, Byte))
            Next

            '選択中ﾃﾞｰﾀの再表示フラグのセット
            For WKTNO = 0 To MOD_CNT - 1
                Dim fm As BaseFile
                fm = DataSetLibrary.DataSet.ActiveBoardFile
                CType(fm.Tfdt, TfdtCollection).Setflg(CInt(W_TBL1(WKTNO)), CType(1, Byte))
            Next
        End If

        'Ｒ／Ｐテーブルの調整
        ReDim_UTILITY.DoReDim(RP_TBL1, CInt(MO), False)

        '処理ポイントＮＯのピックアップ
        i = MO
        ' i counts only valid selections, which are packed contiguously. For example SEL_SP(1..3)
        ' = (5, -1, 8) gives i = 2 with 5 and 8 in slots 0 and 1.
        i = 0 'ﾋﾟｯｸﾃﾞｰﾀ数

        For TWNO = 0 To MO - 1
            If SEL_SP(TWNO + 1) >= 0 Then
                RP_TBL1(i).p(0) = 0
                RP_TBL1(i).p(1) = SEL_SP(TWNO + 1)   '修正始点ポイント
                RP_TBL1(i).p(2) = SEL_EP(TWNO + 1)   '修正終点ポイント
                RP_TBL1(i).p(3) = -1
                RP_TBL1(i).p(4) = -1
                i = i + 1
            End If
        Next
        RET = DataSetLibrary.DataSet.Instance.CppFacade.CppPickData(2, i, RP_TBL1(0))

        RET = DataSetLibrary.DataSet.Instance.CppFacade.CppDrcMapData(2, i, RP_TBL1(0))

        DO_MAX_POIT = DO_POIT

        Dim IRG As Integer
        ' The first recorded selection gets code 2 and later ones code 3, all with DO_ACT 0. The
        ' DO_ST entries below get DO_ACT 1.
        IRG = 2
        For TWNO = 1 To MO
            WCID = SEL_SP(TWNO)    '端点データのセット(終了)
            If WCID >= 0 Then
                DO_MAX_POIT = DO_MAX_POIT + 1
                DO_REC(DO_MAX_POIT) = IRG     '登録区分の初期設定
                DO_F(DO_MAX_POIT) = SEL_SP(TWNO) '先頭ポイントＮＯ
                DO_T(DO_MAX_POIT) = SEL_EP(TWNO) '最終ポイントＮＯ
                DO_ACT(DO_MAX_POIT) = 0
                IRG = 3
            End If
        Next

        '*******************************************************
        '図形の削除---------------------------------------------
        '*******************************************************


        'Ｒ／Ｐテーブルの調整
        ReDim_UTILITY.DoReDim(RP_TBL1, CInt(NO), False)
        '処理ポイントＮＯのピックアップ

        i = NO 'ﾋﾟｯｸﾃﾞｰﾀ数

        ' The second batch comes from DO_ST/DO_EN, which are assumed valid here with no sign
        ' check, and is sent with mode 1.
        For TWNO = 0 To NO - 1
            RP_TBL1(TWNO).p(0) = 0
            RP_TBL1(TWNO).p(1) = DO_ST(TWNO + 1)
            RP_TBL1(TWNO).p(2) = DO_EN(TWNO + 1)
            RP_TBL1(TWNO).p(3) = -1
            RP_TBL1(TWNO).p(4) = -1
        Next
        RET = DataSetLibrary.DataSet.Instance.CppFacade.CppPickData(1, i, RP_TBL1(0))

        RET = DataSetLibrary.DataSet.Instance.CppFacade.CppDrcMapData(1, i, RP_TBL1(0))

        ' IRG carries over from the selection loop. With MO = 1 and NO = 3 the codes run 2 | 3, 3,
        ' 4. With MO = 1 and NO = 1 they run 2 | 4. With no valid selection and NO = 1 the single
        ' entry gets 4.
        If NO = 1 Then
            IRG = 4       '登録区分の初期設定
        End If

        For TWNO = 1 To NO  'KON_ONE:作業中図形数
            WCID = DO_ST(TWNO)   '端点データのセット(終了)
            If WCID >= 0 Then
                DO_MAX_POIT = DO_MAX_POIT + 1
                DO_REC(DO_MAX_POIT) = IRG     '登録区分の初期設定
                DO_F(DO_MAX_POIT) = DO_ST(TWNO)       '先頭ポイントＮＯ
                DO_T(DO_MAX_POIT) = DO_EN(TWNO)       '最終ポイントＮＯ
                DO_ACT(DO_MAX_POIT) = 1

                If TWNO + 1 >= NO Then
                    IRG = 4   '最終データであることを示すフラグ
                Else
                    IRG = 3   '登録区分の初期設定
                End If
            End If
        Next

        ' As in UNDO_REG_DEL, a trailing 3 left by skipped DO_ST entries becomes 4, and DO_POIT
        ' moves to the new top.
        If DO_REC(DO_MAX_POIT) = 3 Then DO_REC(DO_MAX_POIT) = 4
        DO_POIT = DO_MAX_POIT

        '再描画用テーブル作成
        If RP_TBL_CNT = -1 Then
            ' The selected side is redrawn with mode 2 first. RP_TBL is then refilled from
            ' DO_ST/DO_EN for a mode 0 redraw.
            ReDim_UTILITY.DoReDim(RP_TBL, CInt(MO), False)
            For TWNO = 1 To MO
                If SEL_SP(TWNO) > -1 Then
                    RP_TBL_CNT = RP_TBL_CNT + 1
                    RP_TBL(RP_TBL_CNT).p(0) = 0
                    RP_TBL(RP_TBL_CNT).p(1) = SEL_SP(TWNO)
                    RP_TBL(RP_TBL_CNT).p(2) = SEL_EP(TWNO)
                    RP_TBL(RP_TBL_CNT).p(3) = -1
                    RP_TBL(RP_TBL_CNT).p(4) = -1
                End If
            Next
        End If

        '再描画（指定データ以降）
        CDISP_BLOCK(2, RP_TBL_CNT + 1, 0.0#, 0.0#, 0)

        ' RP_TBL is discarded and rebuilt, so the second redraw covers exactly the NO DO_ST
        ' ranges.
        RP_TBL_CNT = -1
        ReDim_UTILITY.DoReDim(RP_TBL, CInt(NO), False)
        For TWNO = 1 To NO
            RP_TBL_CNT = RP_TBL_CNT + 1
            RP_TBL(RP_TBL_CNT).p(0) = 0
            RP_TBL(RP_TBL_CNT).p(1) = DO_ST(TWNO)
            RP_TBL(RP_TBL_CNT).p(2) = DO_EN(TWNO)
            RP_TBL(RP_TBL_CNT).p(3) = -1
            RP_TBL(RP_TBL_CNT).p(4) = -1
        Next

        '再描画（指定データ以降）
        CDISP_BLOCK(0, RP_TBL_CNT + 1, 0.0#, 0.0#, 0)

        ' Leaving RP_TBL_CNT at -1 makes the next caller rebuild RP_TBL.
        RP_TBL_CNT = -1

        Exit Sub
err_router:
        ' Unlike UNDO_REG_DEL, an error shows its text in a message box captioned by resource
        ' 1044, and execution then continues.
        MsgBox(ErrorToString(), , UpgradeUtility.ResourcesGetString(1044))
        Resume Next
    End Sub

    '-----------------------------------------------------------------------
    '
    '	サブルーチン名	： 作図中データチェック処理
    '
    '	ＩＮＰＵＴ	： WTFDT     = 構造体変数 --- サーチした構造体変数
    '
    '   RET VAL     : Line_SECheck = 戻り値  -1  ： エラー
    '                                        -1以外 ・・・・ OK
    '	機能    	： 作図中データチェック処理
    '
    '-----------------------------------------------------------------------
    Function Line_SECheck(ByVal WTFDT As TFDATA) As Integer
        ' 0 is the success value and stays unless a check below fails.
        Line_SECheck = 0                        'リターンコード設定内容 ----

        ' Only typ 1 records with flg 1 pass, and anything else returns -1 without the length
        ' test.
        If (WTFDT.typ <> 1) Or (WTFDT.flg <> 1) Then
            Line_SECheck = -1
            GoTo LSE
        End If

        ' A segment whose two end points match within 0.00001 on both axes fails. For example R =
        ' (5, 5, 5.000001, 5) differs by 0.000001 and returns -1.
        If Math.Abs(WTFDT.R(0) - WTFDT.R(2)) < 0.00001 And Math.Abs(WTFDT.R(1) - WTFDT.R(3)) < 0.00001 Then
            Line_SECheck = -1
        End If

LSE:
    End Function
    ''' <summary>
    ''' tp is written only when a neighbour is chosen, so the caller must preset it to 0 for "no
    ''' substitute". Every exit passes through PicDtGet_END, which restores the module-level TFDT
    ''' from BTFDT.
    ''' </summary>
    Private Sub PicDtGet(ByVal p As Single, ByRef tp As Single)
        '     p          --- 対象構造体インデックス
        '     tp         --- 代用構造体インデックス
        '          ０ = 代用データ無し

        Dim NC_FR As Integer
        Dim NC_TO As Single
        Dim EMD_BT As Single
        Dim CMD_BT As Single

        Dim RE_R As Double
        Dim RE_R2 As Double

        Dim IL As Integer
        Dim PIL As Single
        BTFDT = TFDT
        TFDT = TF_DT(CInt(p))

        'INDEXテーブルを用いない図形の除外
        If TFDT.RID = 1 Then GoTo PicDtGet_END

        '-----------------------------------------------------------
        '       終了点の代用決定
        '-----------------------------------------------------------
        If TF_DT(CInt(p)).typ = 1 Then
            ' D_CD_SET is called with 1 for typ 1 records and 13 otherwise. Only NC_TO is used
            ' afterwards, and its half becomes RE_R, e.g. NC_TO = 0.8 gives RE_R = 0.4.
            D_CD_SET((TF_DT(CInt(p)).DCD), 1, NC_FR, NC_TO, CMD_BT, EMD_BT)
        Else
            D_CD_SET((TF_DT(CInt(p)).DCD), 13, NC_FR, NC_TO, CMD_BT, EMD_BT)
        End If

        RE_R = NC_TO / 2

        ' The end-point substitute is looked for in record p-1, unless RID is 2. An IID 10 record
        ' stores in R(0) the index to use instead.
        If TF_DT(CInt(p)).RID <> 2 Then

            PIL = p - 1
            If TF_DT(CInt(PIL)).IID = 10 Then PIL = TF_DT(CInt(PIL)).R(0)

            If TF_DT(CInt(PIL)).typ = 1 Then
                TFDT = TF_DT(CInt(PIL))

                If TF_IX(CInt(TFDT.L)).KASI = 0 Then

                    ' DC_TBL(0).cd holds the entry count, so entries 1 to that count are searched
                    ' and the first matching code sets RE_R2.
                    For IL = 1 To DC_TBL(0).cd
                        If TF_DT(CInt(PIL)).DCD = DC_TBL(IL).cd Then
                            RE_R2 = DC_TBL(IL).R(0) / 2
                            Exit For
                        End If
                    Next IL

                    If TFDT.typ = 13 And RE_R2 > RE_R Then
                        tp = PIL
                        GoTo PicDtGet_END
                    End If

                    ' When p itself is typ 13, tp is set without jumping to the end, so the
                    ' start-point section below may replace it.
                    If TF_DT(CInt(p)).typ = 13 Then
                        tp = PIL
                    Else

                        ' Otherwise the neighbour's fields are unpacked into WW1(0), and it is
                        ' chosen when L(1) is 2 and half of R(6) exceeds RE_R. For example R(6) =
                        ' 1.0 gives 0.5 > 0.4.
                        Declare_Nclstd.GETFIELD_TFDT(TFDT, WW1(0))

                        If WW1(0).L(1) = 2 Then
                            If WW1(0).R(6) / 2 > RE_R Then
                                tp = PIL
                                GoTo PicDtGet_END
                            End If
                        End If
                    End If
                End If
            End If
        End If

        '-----------------------------------------------------------
        '       開始点の代用決定
        '-----------------------------------------------------------
        If TF_DT(CInt(p)).RID <> 4 Then

            ' The start-point substitute is looked for in record p+1, unless RID is 4. An IID 9
            ' record redirects through R(0).
            PIL = p + 1
            If TF_DT(CInt(PIL)).IID = 9 Then PIL = TF_DT(CInt(PIL)).R(0)

            If TF_DT(CInt(PIL)).typ = 1 Then
                TFDT = TF_DT(CInt(PIL))

                If TF_IX(CInt(TFDT.L)).KASI = 0 Then

                    For IL = 1 To DC_TBL(0).cd
                        If TF_DT(CInt(PIL)).DCD = DC_TBL(IL).cd Then
                            Dim Tbl_AtOfset As DCAPT = DC_TBL(IL)
                            RE_R2 = Tbl_AtOfset.R(0) / 2
                            Exit For
                        End If
                    Next IL

                    If RE_R2 > RE_R And TFDT.typ = 13 Then
                        tp = PIL
                    ElseIf TF_DT(CInt(p)).typ = 13 Then
                        tp = PIL

                    Else

                        ' The same test as the end-point case, but using L(0) and R(4) instead of
                        ' L(1) and R(6).
                        Declare_Nclstd.GETFIELD_TFDT(TFDT, WW1(0))

                        If WW1(0).L(0) = 2 Then
                            If WW1(0).R(4) / 2 > RE_R Then
                                tp = PIL
                            End If
                        End If
                    End If
                End If
            End If
        End If

        '-----------------------------------------------------------
PicDtGet_END:
        '-----------------------------------------------------------
        TFDT = BTFDT

    End Sub
End Module
