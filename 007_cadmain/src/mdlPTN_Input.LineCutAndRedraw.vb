' Finishes each stage of the line-cut pattern command, then redraws the board and its overlays.
' Shared module state ties the routines together: cpnt and crec count control points and temporary
' records, PTN_SubCmd selects the stage, and the equ* variables hold the equal-length square and
' its section. Each committing stage runs the pusher or the DRC check first, then TFDT_PATTERN_set
' with a prepsw code, and then unlocks the menus. The equal-length routines measure the parts
' outside the section and pass the remaining length to DispEquLine. MapAll, DispAll and RedispNet
' redraw the board, apply DRC mapping and show the nets.
Option Strict Off
Option Explicit On

Imports Microsoft.VisualBasic.Compatibility
Imports System.Math
Imports Microsoft.Office.Interop


Imports DataSetLibrary.FilePackage
Imports Common


Imports DrawMain_Renamed.DrawMain

Partial Module mdlPTN_Input


    '===== 1995.11.29 追加/////////////////////////
    Private Const GETA As Single = 0.1!
    ' TF_IX の最終インデックス (TfixCollection.DataCount)
    Private Const MAXTFI As Integer = 299
    '===== End ==================================

#Region "ラインのカット"

    '***********************************************************************
    '       ｻﾌﾞｺﾏﾝﾄﾞ入力定義ﾙｰﾁﾝ
    '          <<<<  ﾗｲﾝのｶｯﾄ  >>>>
    '***********************************************************************
    Public Sub LineCut(ByRef nd As Boolean)
        ' LineCut runs when the current sub-command stage ends; PTN_SubCmd picks the stage and nd
        ' is passed through to TFDT_PATTERN_set.
        Dim ly As Short
        Dim col As Integer
        Dim prepsw As Short

        ' A pending highlight is drawn once more, then its flag is cleared so it is not drawn
        ' again: deflgm for the line epnt1–epnt2–epntm on the layer of prepno, and deflgd for
        ' temporary records crrec..errec.
        If deflgm = True Then
            ly = GetLayer(prepno)
            DspLine_Renamed(ly, epnt1, epnt2, epntm, QBColor(14))
            deflgm = False
        End If

        If deflgd = True Then
            DspTemp(0, crrec, errec, QBColor(15))
            deflgd = False
        End If

        Select Case PTN_SubCmd
            Case 1
                '<<< 2nd ｺﾝﾄﾛｰﾙ点収集 後ｺﾏﾝﾄﾞ実行
                If (cpnt > 0) Then
                    DispRubber()
                    DispMinLine(mpnt1.X, mpnt1.Y, mpnt2.X, mpnt2.Y, 1) '15/07/09 ｽﾉｰ合理化
                End If
                ' Two or more control points are needed to commit a cut; with fewer, RestoreData
                ' runs and nothing reaches TFDT_PATTERN_set.
                If cpnt > 1 Then
                    DispTemp(0, crec - 1, 1) '15/07/09 ｽﾉｰ合理化
                    dpsh = 0
                    apsh = 0
                    '------ 2000/8/7 --------------------------------------------------------
                    If pusher = True Then
                        If ExecPusher() = False Then
                            Beep()
                            crec = 0
                            RestoreData()
                        End If
                        ' prepsw tells TFDT_PATTERN_set both the stage and whether the pusher ran:
                        ' stage 1 passes 1 with the pusher and 0 without it, and stage 5 below
                        ' passes 3 and 2.
                        prepsw = 1
                    Else
                        If drcmod = True Then
                            If ChkTemp(0, crec - 1, True) <> 0 Then
                                Beep()
                                crec = 0
                                RestoreData()
                            End If
                        End If
                        prepsw = 0
                    End If
                    '------------------------------------------------------------------------
                    SetENodeData()
                    Call TFDT_PATTERN_set(nd, prepsw)
                Else
                    RestoreData() '2006/08/21
                End If
                ' The stage is closed in a fixed order: reset cpnt, show the message, unlock the
                ' menus, and then run SigPostProcess.
                cpnt = 0
                MSG_DISP(166)
                Call MENU_LOCK_OFF()

                Call SigPostProcess()

            ' This stage only beeps. SubCmd2LineCut has the group-select work, but this Select
            ' does not call it.
            Case 2
                '<<< 3rd ｸﾞﾙｰﾌﾟ選択  後ｺﾏﾝﾄﾞ実行
                Beep()

            Case 5
                '<<< 6th 位置ﾀﾞｲｱﾛｸﾞ 後ｺﾏﾝﾄﾞ実行
                If (cpnt > 0) Then
                    DispRubber()
                    DispMinLine(mpnt1.X, mpnt1.Y, mpnt2.X, mpnt2.Y, 1) '15/07/09 ｽﾉｰ合理化
                End If
                If cpnt > 1 Then
                    DispTemp(0, crec - 1, 1) '15/07/09 ｽﾉｰ合理化
                    dpsh = 0
                    apsh = 0
                    '------ 2000/8/7 --------------------------------------------------------
                    If pusher = True Then
                        If ExecPusher() = False Then
                            Beep()
                            crec = 0
                            RestoreData()
                        End If
                        prepsw = 3
                    Else
                        If drcmod = True Then
                            If ChkTemp(0, crec - 1, True) <> 0 Then
                                Beep()
                                crec = 0
                                RestoreData()
                            End If
                        End If
                        prepsw = 2
                    End If
                    '------------------------------------------------------------------------
                    SetENodeData()
                    Call TFDT_PATTERN_set(nd, prepsw)
                Else
                    RestoreData() '2006/08/21
                End If
                cpnt = 0
                SetMousePointer(WCursor)
                MSG_DISP(163)
                Call MENU_LOCK_OFF()

                Call SigPostProcess()

            ' When crctb is 0 there is nothing to delete, so the routine exits before the menus
            ' are unlocked and the stage stays as it is.
            Case 6
                '<<< 7th 素子削除  後ｺﾏﾝﾄﾞ実行
                If crctb = 0 Then
                    Exit Sub
                End If
                DeleteLen()
                dpsh = 0
                ' Only this stage sets apsh to -1; every other stage clears it to 0. It then
                ' passes the fixed code 4 to TFDT_PATTERN_set.
                apsh = -1
                Call TFDT_PATTERN_set(False, 4)
                SetMousePointer(WCursor)
                MSG_DISP(165)
                Call MENU_LOCK_OFF()

                Call SigPostProcess()

            Case 7
                '<<< 8th 素子移動

                '  ラインの始点、終点の検査を行なう
                If CheckLBgnEnd() = False Then
                    Beep()
                    Exit Sub
                End If

                dpsh = 0
                apsh = 0
                'プッシャの実行
                If pusher = True Then
                    If ExecPusher() = False Then
                        Beep()
                        Exit Sub
                    End If
                    prepsw = 1
                Else
                    If drcmod = True Then
                        If ChkTemp(0, crec - 1, True) <> 0 Then
                            Beep()
                            Exit Sub
                        End If
                    End If
                    prepsw = 0
                End If
                ' After the commit, the equal-length square is removed and its mode is reset. The
                ' stage goes back to 1 with a cross cursor so the next cut can start.
                DispTemp(0, crec - 1, 1) '15/07/09 ｽﾉｰ合理化
                Call TFDT_PATTERN_set(False, prepsw)
                Call DeleteEquSquare(work_dw, False)

                ResetEquMode()
                cpnt = 0
                SetMousePointer(Cursors.Cross)
                PTN_SubCmd = 1

                MSG_DISP(166)
                Call MENU_LOCK_OFF()

                Call SigPostProcess()

            Case 8

                '<<< 9th ラインカット自動連結  後ｺﾏﾝﾄﾞ実行
                Beep()

                '<<< 10th ラインカット半自動連結  後ｺﾏﾝﾄﾞ実行
            Case 9, 10
                If crctb = 0 Then Exit Sub

                ' The code passed is the stage minus 4, so stage 9 passes 5 and stage 10 passes 6.
                Call TFDT_PATTERN_set(False, CShort(PTN_SubCmd - 4))
                SetMousePointer(WCursor)
                MSG_DISP(9)
                Call MENU_LOCK_OFF()
        End Select
    End Sub

#Region "ラインカット半自動連結"

    '***********************************************************************
    '       ｻﾌﾞｺﾏﾝﾄﾞ入力定義ﾙｰﾁﾝ
    '  <<< 3rd グループ選択  後ｺﾏﾝﾄﾞ実行
    ' 2006/05/20
    '***********************************************************************
    Private Sub SubCmd2LineCut()
        ' This finishes a semi-automatic link. It clears the moving rubber band, redraws the
        ' temporary records and calls SvRsIrec with mode 1 on a buffer sized to crec records. It
        ' then runs the same pusher/DRC check as stage 5 before the lengths are rebuilt.
        Call DispMRubber()
        DispTemp(0, crec - 1, 1)    '15/07/09 ｽﾉｰ合理化

        Dim rirec As Integer
        Dim tfdt As TFDATA_MODULE.TFDATA() = Nothing
        ' The upper bound is crec - 1, so the buffer holds crec elements.
        ReDim_UTILITY.DoReDim(tfdt, crec - 1, False)
        Call SvRsIrec(1, tfdt, rirec)

        dpsh = 0
        apsh = 0

        Dim prepsw As Short
        'プッシャの実行
        If pusher = True Then
            If ExecPusher() = False Then
                Beep()
                crec = 0
                RestoreData()
            End If
            prepsw = 3
        Else
            If drcmod = True Then
                If ChkTemp(0, crec - 1, True) <> 0 Then
                    Beep()
                    crec = 0
                    RestoreData()
                End If
            End If
            prepsw = 2
        End If

        ' DeleteLen and AddLen(True) run after the check, so they act on whatever records remain.
        ' That is none when a failure has set crec to 0.
        DeleteLen()
        AddLen(True)
        Call TFDT_PATTERN_set(False, prepsw)
        cpnt = 0

        SetMousePointer(WCursor)
        MSG_DISP(163)
        Call MENU_LOCK_OFF()

        Call SigPostProcess()
    End Sub

    '***********************************************************************
    '       ｻﾌﾞｺﾏﾝﾄﾞ入力定義ﾙｰﾁﾝ
    '<<< 9th  自動連結
    ' 2006/05/20
    '***********************************************************************
    Private Sub SubCmd8LineCut()
        ' This finishes an automatic link. It measures the pattern before and after the
        ' equal-length section, asks DispEquLine for a line of the remaining length, and then
        ' moves to stage 7.
        Dim rirec As Integer
        Call DispMRubber()
        DispTemp(0, crec - 1, 1)    '15/07/09 ｽﾉｰ合理化
        Dim tfdt() As TFDATA_MODULE.TFDATA = Nothing
        Call SvRsIrec(1, tfdt, rirec)

        ' SvRsIrec is called with mode 0 on equdt and cequdt, and the same call is repeated below
        ' if DispEquLine fails.
        Call SvRsIrec(0, equdt, cequdt)
        '15/07/09 ｽﾉｰ合理化
        DispTemp(0, crec - 1, 1)
        ' The section bounds are saved so a failure can restore them.
        Dim ober1 As Short = equsr
        Dim ober2 As Short = equer
        ' When equcr is 0, both bounds are shifted by the number of records added since cequdt was
        ' taken. For example, crec 12 and cequdt 8 move equsr and equer 4 records forward.
        If (equcr = 0) Then
            Dim iPlus As Short = crec - cequdt
            equsr += iPlus
            equer += iPlus
        End If

        Dim wkl As Single
        Dim wkr As Single
        Dim pxy(4) As Double
        Dim clen As Single
        ' A single range is measured twice: first records 0..equsr into wkl, then equer..crec-1
        ' into wkr. Setting psr and PER to -1 keeps the first and last points.
        Dim rt(0) As RecTbl
        rt(0).fid = 0          '旋削情報 = 0
        rt(0).bsr = 0
        rt(0).ber = equsr
        rt(0).psr = (-1)
        rt(0).PER = (-1)       '先頭/最後の1点を(去点)にしない指定
        DataSetLibrary.DataSet.Instance().CppFacade.CppComPatLen(rt, 1, wkl, -1, -1, pxy, clen)
        rt(0).bsr = equer
        rt(0).ber = crec - 1
        DataSetLibrary.DataSet.Instance().CppFacade.CppComPatLen(rt, 1, wkr, -1, -1, pxy, clen)

        ' The length across the square is taken along Y in horizontal mode (equmod True) and along
        ' X otherwise, using corners 2 and 3 of equsqr.
        Dim llen As Single
        If equmod Then
            llen = Abs(equsqr(2).Y - equsqr(3).Y)
        Else
            llen = Abs(equsqr(2).X - equsqr(3).X)
        End If
        ' The requested length is equlen minus both outer parts. For example, equlen 100, wkl 20
        ' and wkr 15 leave 65. On failure, the bounds and data are put back and the records are
        ' redrawn.
        If (DispEquLine(equsqr(0), equsqr(5), equsqr(1), equsqr(4), equlen - (wkl + wkr), llen, False) = False) Then
            Beep()
            equsr = ober1
            equer = ober2
            Call SvRsIrec(0, equdt, cequdt)
            DispTemp(0, crec - 1, 0)
        End If

        cpnt = 0
        Call DeleteEquSquare(work_dw, True)

        ' Setting stage 7 sends the next LineCut call to the move branch. This also makes
        ' PreDispAll draw the equal-length square.
        PTN_SubCmd = 7
        MSG_DISP(167)

        Call AddLen(False)
    End Sub

#End Region

#End Region


    '   ｺﾝﾄﾛｰﾙ点の獲得次の段へ移行する時に実行される処理。
    ' ﾚｺｰﾄﾞの処理
    '   す片ケーブルの半自動編集用にを挿入(2007/04/06)
    Public Function PTN_Close() As Boolean
        ' PTN_Close returns True only when COMMAND_CANCEL sets selx to 1. If CheckInterrupt fails,
        ' it beeps and returns False before any highlight is cleared.
        Dim selx As Short
        Dim ly As Short

        PTN_Close = False

        If CheckInterrupt() = False Then
            Beep()
            Exit Function
        End If

        CROSS_CUR_MOVE(-1, 0, 0)
        If (deflgm = True) Then
            ly = GetLayer(prepno)
            DspLine_Renamed(ly, epnt1, epnt2, epntm, QBColor(14))
            deflgm = False
        End If
        If (deflgd = True) Then
            DspTemp(0, crrec, errec, QBColor(15))
            deflgd = False
        End If
        selx = 0
        COMMAND_CANCEL(selx)
        If selx = 1 Then
            PTN_Close = True
            Exit Function
        End If
        Beep()

    End Function

    Public Sub ConvEquHor()
        ' ConvEquHor acts only in vertical mode. It changes to horizontal mode, takes the square
        ' corners from equslt(1) and equsrb(1), and orders the ends so equsqr(0) has the smaller
        ' X. If the redraw fails, it shows a message, goes back to vertical mode and orders the
        ' ends by Y again.
        Dim wk As Structures_MODULE.Pnt

        If equmod = False Then
            equmod = True
            equsdr(0) = equslt(1)
            equsdr(1) = equsrb(1)
            If equsqr(0).X > equsqr(5).X Then
                wk = equsqr(0)
                equsqr(0) = equsqr(5)
                equsqr(5) = wk
            End If
            If DispReEquLine() = False Then
                Beep()
                MSGBOXF(ResourcesGetString(5469), 0, ResourcesGetString(5467))
                equmod = False
                If equsqr(0).Y > equsqr(5).Y Then
                    wk = equsqr(0)
                    equsqr(0) = equsqr(5)
                    equsqr(5) = wk
                End If
            End If
        End If
    End Sub

    Public Sub ConvEquVer()
        ' ConvEquVer mirrors ConvEquHor: it acts only in horizontal mode, orders the ends by Y,
        ' and on failure goes back to horizontal mode and orders them by X.
        Dim wk As Structures_MODULE.Pnt

        If equmod = True Then
            equmod = False
            equsdr(0) = equslt(1)
            equsdr(1) = equsrb(1)
            If equsqr(0).Y > equsqr(5).Y Then
                wk = equsqr(0)
                equsqr(0) = equsqr(5)
                equsqr(5) = wk
            End If
            If DispReEquLine() = False Then
                Beep()
                MSGBOXF(ResourcesGetString(5469), 0, ResourcesGetString(5467))
                equmod = True
                If equsqr(0).X > equsqr(5).X Then
                    wk = equsqr(0)
                    equsqr(0) = equsqr(5)
                    equsqr(5) = wk
                End If
            End If
        End If
    End Sub

    Public Function DispReEquLine() As Boolean
        ' DispReEquLine converts the two square corners in equsdr from logical to device points.
        ' It then builds a line through the middle of the square: horizontal when equmod is True,
        ' vertical otherwise.
        Dim spnt As Structures_MODULE.Pnt
        Dim epnt As Structures_MODULE.Pnt
        Dim llen As Single
        Dim rlen As Single
        Dim wkl As Single
        Dim wkr As Single

        Dim dp1 As Structures_MODULE.Pnt
        LPtoDP(equsdr(0).X, equsdr(0).Y, dp1.X, dp1.Y)
        Dim dp2 As Structures_MODULE.Pnt
        LPtoDP(equsdr(1).X, equsdr(1).Y, dp2.X, dp2.Y)

        ' For example, with dp1 (10,40) and dp2 (50,20) in horizontal mode, the line runs from
        ' (10,30) to (50,30) and llen is 20.
        If equmod = True Then
            spnt.X = dp1.X
            spnt.Y = (dp1.Y + dp2.Y) / 2
            epnt.X = dp2.X
            epnt.Y = spnt.Y
            llen = CSng(dp1.Y - dp2.Y)
        Else
            spnt.X = (dp1.X + dp2.X) / 2
            spnt.Y = dp2.Y
            epnt.X = spnt.X
            epnt.Y = dp1.Y
            llen = CSng(dp2.X - dp1.X)
        End If
        AdjustPoint(spnt.X, spnt.Y)
        AdjustPoint(epnt.X, epnt.Y)

        ' Each outer part is the Manhattan distance from a section end to the snapped line end,
        ' and rlen is what remains of equlen for the line. AddLen(False) runs whatever DispEquLine
        ' returns.
        wkl = CSng(Abs(equsqr(0).X - spnt.X) + Abs(equsqr(0).Y - spnt.Y))
        wkr = CSng(Abs(equsqr(5).X - epnt.X) + Abs(equsqr(5).Y - epnt.Y))
        rlen = equlen - (wkl + wkr)

        DispReEquLine = DispEquLine(equsqr(0), equsqr(5), spnt, epnt, rlen, llen, True)
        AddLen(False)
    End Function

    '***********************************************************************
    '       関数名      : MapAll
    '***********************************************************************


    Private Sub ModInnerLine()
        ' ModInnerLine collects, as a 1-based list with its count in element 0, the DC_TBL entries
        ' whose typ is 0 and whose R(0) is 0.
        Dim i As Short
        Dim jj As Integer
        Dim dtno(0) As Short, sdlst(0) As Short

        dtno(0) = 0
        For i = 1 To DC_TBL(0).cd
            If DC_TBL(i).typ = 0 And DC_TBL(i).R(0) = 0 Then
                dtno(0) = dtno(0) + 1
                ReDim Preserve dtno(dtno(0))
                dtno(dtno(0)) = i
            End If
        Next i

        sdlst(0) = 0
        ' Only TF_IX entries whose L_ZOK lies in 61..120 are walked, over their records SP..EP-1.
        For i = 1 To MAXTFI
            If TF_IX(i).L_ZOK < 61 Or TF_IX(i).L_ZOK > 120 Then GoTo TF_ADD_NEXT
            For jj = TF_IX(i).SP To TF_IX(i).EP - 1
                If TF_DT(jj).flg <> 0 Then
                    ' For an IID 9 record, jj is set to R(0) - 1 so that Next resumes at record
                    ' R(0) and the records in between are skipped.
                    If TF_DT(jj).IID = 9 Then
                        jj = TF_DT(jj).R(0) - 1
                    ElseIf TF_DT(jj).typ = 13 Or TF_DT(jj).typ = 17 Then
                        GoTo DT_ADD_NEXT
                    Else
                        ' sdlst records which entries already had R(0) set, so each one is changed
                        ' at most once. A matching record sets R(0) of the entry to GETA through
                        ' the board's Apt collection.
                        Dim idx As Short
                        For idx = 1 To sdlst(0)
                            If DC_TBL(sdlst(idx)).cd = TF_DT(jj).DCD Then
                                GoTo DT_ADD_NEXT
                            End If
                        Next

                        For idx = 1 To dtno(0)
                            If DC_TBL(dtno(idx)).cd = TF_DT(jj).DCD Then
                                CType(CType(DataSetLibrary.DataSet.ActiveBoardFile(), BaseFile).Apt, AptCollection).SetR(dtno(idx), 0, GETA)
                                sdlst(0) = sdlst(0) + 1
                                ReDim Preserve sdlst(sdlst(0))
                                sdlst(sdlst(0)) = dtno(idx)
                            End If
                        Next idx
                    End If
                End If

DT_ADD_NEXT:
            Next jj
TF_ADD_NEXT:
        Next i
        Erase dtno
        Erase sdlst
    End Sub

    Public Sub MapAll()
        ' MapAll uses the first TF_IX entry whose flg is nonzero as the DRC mapping box.
        Dim tfx As Short
        Dim WDCTBL() As DCAPT_MODULE.DCAPT = Nothing   'dc_tbl 2007/07/10
        Dim i As Integer

        ' スタックオーバーフロー対策 2007/07/05
        On Error GoTo BypassError
        '--------------------------------------
        For tfx = 1 To MAXTFI
            If TF_IX(tfx).flg <> 0 Then Exit For
        Next tfx

        DRCM.R(0) = TF_IX(tfx).x1
        DRCM.R(1) = TF_IX(tfx).y1
        DRCM.R(2) = TF_IX(tfx).x2
        DRCM.R(3) = TF_IX(tfx).y2

        ' The mode is set to 5 and every c slot is cleared before the call.
        DRCM.m = 5
        DRCM.c(0) = 0
        DRCM.c(1) = 0
        DRCM.c(2) = 0
        DRCM.c(3) = 0
        DRCM.c(4) = 0

        'dc_tbl 2007/07/10
        ReDim_UTILITY.DoReDim(WDCTBL, DC_TBL(0).cd, False)
        For tfx = 0 To DC_TBL(0).cd
            WDCTBL(tfx) = DC_TBL(tfx)
        Next tfx

        ModInnerLine()

        i = DataSetLibrary.DataSet.Instance().CppFacade.CppDrcMapAll(DRCM, DRCG(0).gap, DRCG(0).DCD)

        'dc_tbl 2007/07/10
        'スタックオーバーフロー対策　2007/07/05
        For tfx = 0 To WDCTBL(0).cd
            CType(DataSetLibrary.DataSet.ActiveBoardFile(), BaseFile).Apt.SetAt(tfx, WDCTBL(tfx))
        Next tfx
        WDCTBL = Nothing

        Exit Sub

' On any error, Resume Next continues with the statement after the one that failed.
BypassError: '2007/06/19 スタックオーバーフロー
        Resume Next
    End Sub
    '***************************************
    '       関数名      : PickAll
    '   機能        : 盤の干渉チェックをする
    '   入力        : なし
    '   作成日      : 1990.06.11
    '   変更        : 1996.01.01
    '                   2008.11.19(WEDNESDAY)
    '***************************************
    Public Function PickAll() As Integer
        ' PickAll clears the pick tables through CppPickInitialize. Codes -1 and -2 each have
        ' their own message text; any other negative code shows an empty message under the same
        ' title.
        Dim rcx As Integer
        Dim emsg As String = ""
        Dim msg As String

        '内部テーブルのクリア
        rcx = DataSetLibrary.DataSet.Instance().CppFacade.CppPickInitialize()
        ' Only negative codes show a message; the code is returned to the caller either way.
        If (rcx < 0) Then
            Select Case rcx

                Case -1
                    emsg = ResourcesGetString(4190)
                Case -2
                    emsg = ResourcesGetString(2551)
            End Select
            msg = ResourcesGetString(3953)
            MsgBox(emsg, MsgBoxStyle.OkOnly, msg)
        End If

        PickAll = rcx
    End Function
    '**********************************************************************
    '       関数名      : DispAll
    '   機能        : すベて描画する
    '**********************************************************************
    Public Sub DispAll(Optional ByRef vis As Short = 0)


        ' PreDispAll draws the equal-length square first, in stage 7. DisplayAll then draws the
        ' area MX1..MY2 with the current centre, layer and display options. PostDispAll adds the
        ' overlays afterwards.
        PreDispAll()

        Dim dsp As DspAll
        dsp.xmin = MX1
        dsp.ymin = MY1
        dsp.xmax = MX2
        dsp.ymax = MY2
        dsp.XC = work_Module.POL_XC
        dsp.YC = work_Module.POL_YC
        dsp.dot1 = DOT1_SIZE
        dsp.act_layer = CUR_SOU_NO          'Active layer
        dsp.disp_width = FileLyoutModule.haba_sw '2006/10/14 スーパーインポーズシングルに追加
        dsp.disp_sw = 1                     'display up
        ' wndSub and both graphics arguments of DisplayAll use the same P1 panel graphics.
        wndSub = CType(work_dw, HasPanelGraphics).P1Graphics
        dsp.disp_hatch = Viewer_Datas.DHatch '========上下ハッチの有無を現在の状況で検出する
        dsp.draw_mode = GMN_MODE
        dsp.disp_ref = REF_SIZE
        dsp.REF_SW = REF_TYPE
        dsp.dev_type = 0

        Call DisplayAll(CType(work_dw, HasPanelGraphics).P1Graphics, CType(work_dw, HasPanelGraphics).P1Graphics, dsp)
        work_dw.P1.Refresh()

        PostDispAll()

    End Sub

    Public Sub PreDispAll()
        If PTN_SubCmd = 7 Then
            Call DispEquSquare(work_dw)
        End If
    End Sub

    ''' <summary>
    ''' PostDispAll draws the temporary records, control points and pending minimum line over the
    ''' fresh image, then clears deflgd and deflgm because the full redraw has already replaced
    ''' those highlights.
    ''' </summary>
    Public Sub PostDispAll()
        Dim xx As Short
        If crec > 0 Then
            DispTemp(0, crec - 1, 0) '15/07/09 ｽﾉｰ合理化
        End If
        DispConPnt(0)

        If cpnt > 0 Then
            DispMinLine(mpnt1.X, mpnt1.Y, mpnt2.X, mpnt2.Y, 0) '15/07/09 ｽﾉｰ合理化
        End If

        deflgd = False
        deflgm = False

        DispNet(2)

        ' DispBMPDif runs only under a viewer license.
        If FileLyoutModule.License.IsViewer = True Then
            DispBMPDif()
        End If
    End Sub

    Private Sub DrawNet(ByRef FR As Common.PanelGraphics, ByRef md As Short, ByRef dt As Common.RatsNest_MODULE.RatsNest(),
                        ByRef sx As Integer, ByRef ex As Integer)
        Dim pen As System.Drawing.Pen

        ' DrawNet passes its arguments straight to DrawRatsNest.
        Common.RatsNest_MODULE.DrawRatsNest(FR, md, dt, sx, ex)
    End Sub

    '------------------------------------------------
    ' 関数名    : Function RedispNet(OP As integer)
    ' 機能      : 各コントロールポイントの切り替えポイント
    '             からネットの再表示を指示する
    ' 戻り値    : True    再表示を実施
    '             False   再表示発生なし
    '------------------------------------------------
    Public Function RedispNet(ByRef OP As Short) As Boolean
        Dim ctx As Short
        Dim NetDsp As Boolean

        ' OP 0 only arms NET_RDSP and returns False. OP 1 acts only when NET_RDSP is armed: it
        ' redraws each enabled layer by calling it with context 1 and then 0, clears the flag and
        ' returns True. Any other OP returns False.
        NetDsp = False
        Select Case OP
            Case 0
                NET_RDSP = 1
            Case 1 'マウス・カーソル機能の場合のみ有効
                '--------------------------------------------------------------------
                ' 切り替え処理がマウス・カーソルだったときには
                ' ネット再表示を行う
                '--------------------------------------------------------------------
                If NET_RDSP = 1 Then
                    ' Nets are redrawn when NET_DSP is above 0, while the VG, NC and PS pins each
                    ' need their flag to equal exactly 1.
                    If (FileLyoutModule.NET_DSP > 0) Then
                        ctx = 1
                        DispNet(ctx)
                        ctx = 0
                        DispNet(ctx)
                    End If

                    NET_RDSP = 0
                    If (FileLyoutModule.NET_VGDSP = 1) Then
                        ctx = 1
                        DispVGPin(ctx)
                        ctx = 0
                        DispVGPin(ctx)
                    End If

                    If (FileLyoutModule.NET_NCDSP = 1) Then
                        ctx = 1
                        DispNCPin(ctx)
                        ctx = 0
                        DispNCPin(ctx)
                    End If

                    If (FileLyoutModule.NET_PSDSP = 1) Then
                        ctx = 1
                        DispPSPin(ctx)
                        ctx = 0
                        DispPSPin(ctx)
                    End If

                    NetDsp = True
                End If
        End Select
        RedispNet = NetDsp
    End Function

End Module
