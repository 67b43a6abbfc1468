Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility
Imports Common.UpgradeUtility

Partial Friend Class frmDRC
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Set for the whole of frmDRC_Load so the check-box handlers return at once while stored
    ''' values are pushed into the controls.
    ''' </summary>
    Dim IsInitializing As Boolean
    ''' <summary>
    ''' One row of the stack table: a display name, a mask value and an id. GetStackID, GetStackMask
    ''' and GetStackNm scan it linearly, and SetStackList lists names from it.
    ''' </summary>
    Private Structure StackMask
        Dim stknm As String
        Dim stkmsk As Short
        Dim stkid As Short
    End Structure
    ''' <summary>
    ''' With stkno 4, the arrays declared as (stkno - 1) have indices 0 to 3, of which the code uses
    ''' 1 to 3 for the DRCP, DRC2 and DRC3 tables, while stkmsk(stkno) has five entries, 0 to 4, all
    ''' scanned by the stack searches.
    ''' </summary>
    Const stkno As Short = 4

    ''' <summary>
    ''' prno(1) counts the DRCP entries built by InitDRC, prno(2) bounds the DRC2 loop in SetResult,
    ''' and prno(3) is set to 12 by InitDRC3.
    ''' </summary>
    Dim prno(stkno - 1) As Short                  '登録数
    Dim tpno(stkno - 1) As Short                  '登録数(結果数）
    Dim cuno(stkno - 1) As Short
    Dim mxno As Short
    '*****************************************************************************
    Const selbcol As Integer = &H800000                       '選択COLOR
    Const selfcol As Integer = &HFFFFFF                   '選択文字COLOR
    Dim prebcol As Integer
    Dim prefcol As Integer
    Dim prmsel(stkno - 1) As Short
    Dim nobcol As Integer
    Dim nofcol As Integer
    Dim plstsel, plstse2 As Short
    Dim slstsel, slstse2 As Short
    Dim llstsel, llstse2 As Short
    Dim elstsel As Short
    '*****************************************************************************
    Const selgcol As Integer = &HFFFF&                    '選択COLOR
    Dim pregcol As Integer
    '*****************************************************************************
    Const errcol As Integer = &HFF
    Const nercol As Integer = &H8000&
    Const nexcol As Integer = &H0&                      ' BLACK
    '*****************************************************************************
    Dim stkmsk(stkno) As StackMask
    Dim plynm(63) As String
    ''' <summary>
    ''' Maps a layer number (0 to 255) to its 1-based position in the cmbInhibit lists; 0 means the
    ''' layer is not listed. frmDRC_Load fills it, and every lookup subtracts 1 to get a
    ''' SelectedIndex.
    ''' </summary>
    Dim llyid(255) As Short

    Dim OnOff(1) As String
    ''' <summary>
    ''' Growing message buffer: SetText stores at index txtLine and then advances it, so txtLine is
    ''' always the number of stored lines.
    ''' </summary>
    Dim txtPrm() As String
    Dim txtLine As Short
    ''' <summary>
    ''' Set to True by InitDRC and InitDRC3 after they rebuild their table.
    ''' </summary>
    Dim UpdFlg(stkno - 1) As Boolean
    Dim rsltyp(stkno - 1) As Short
    ''' <summary>
    ''' Reentrancy guard for the check-box handlers: while one handler changes other boxes it is
    ''' True, so the events those changes raise return without acting.
    ''' </summary>
    Dim inhibit As Boolean
    ''' <summary>
    ''' Clearances as they were when the form loaded; on close, any difference from clrChkINH
    ''' triggers MapAll.
    ''' </summary>
    Dim clrSave(11) As Single
    ''' <summary>
    ''' Per error layer, the first and last TF_DT index of its records, filled by elaySet; elayBgn =
    ''' -1 means the layer has nothing to select or delete.
    ''' </summary>
    Dim elayBgn(255) As Integer
    Dim elayEnd(255) As Integer
    Dim ixExample As Short
    Const spno As Short = 12
    Dim spnm(spno) As String

    ''' <summary>
    ''' Capacity of the error record buffer. Before each engine call R(10) gets ErrBuf minus the
    ''' records already collected, and after the call it holds how many came back; a running total
    ''' equal to ErrBuf means the buffer filled, which ends the passes and makes the returned count
    ''' negative.
    ''' </summary>
    Const ErrBuf As Integer = 1000000


    Dim workPara As DataSetLibrary.FilePackage.ParameterValFile
    ''' <summary>
    ''' Last cmbInhibit text that held a full list entry (a ':' after the first character); it is
    ''' restored when Enter-key input is rejected.
    ''' </summary>
    Dim au As String

    ''' <summary>
    ''' Returns the second entry of cuno, the slot the existing comment ties to the gap parameter.
    ''' </summary>
    Public Function GetGapPrmID() As Short
        GetGapPrmID = cuno(1)     'ギャップ用で初期する
    End Function
    '**********************************************************************************************
    '          DRCデフォルト初期化
    '**********************************************************************************************
    Private Sub InitDRC()
        ' Builds the default DRCP table: one entry per plane 1 to PL_TBL(0).PNo - 1 that no TF_IX
        ' layer with flg 1 and POJ 2 refers to. flg has 65 slots (0 to 64), so PNo may be at most
        ' 65.
        Dim i, j, k, l, flg(64) As Short
        Dim c1, c2 As Integer

        ' Sized first for the largest possible count, PNo - 1 entries (indices 0 to PNo - 2), and
        ' trimmed to the prno(1) entries actually written at the end.
        Common.ReDim_UTILITY.DoReDim(FILE_LYOUT.DRCP, PL_TBL(0).PNo - 2, False)
        c1 = 0
        c2 = 0
        prno(1) = 0

        For i = 1 To PL_TBL(0).PNo - 1
            flg(i) = 0
        Next i

        ' Layers whose PNo lies outside 1 to PNo - 1 are ignored, so flg is only indexed inside
        ' the plane range.
        For i = 1 To 255
            If TF_IX(i).flg = 1 And TF_IX(i).POJ = 2 And TF_IX(i).PNo > 0 And TF_IX(i).PNo < PL_TBL(0).PNo Then flg(TF_IX(i).PNo) = 1
        Next i

        ' Naming: the first and last planes get a fixed name when P_ZOK is 1, otherwise they share
        ' counter c1 with one resource text; inner planes count with c2. For PNo = 5 with no plane
        ' excluded and planes 1 and 4 not P_ZOK 1, the names are text 3185 + " 1", 3472 + " 1",
        ' 3472 + " 2", 3185 + " 2"; Str puts a leading space before positive numbers.
        For i = 1 To PL_TBL(0).PNo - 1
            If flg(i) = 0 Then         '定義されている層

                FILE_LYOUT.DRCP(prno(1)).flg = 1                      '登録済み
                FILE_LYOUT.DRCP(prno(1)).ply = i                      '座標系名
                Select Case i
                    Case 1
                        If PL_TBL(i).P_ZOK = 1 Then
                            FILE_LYOUT.DRCP(prno(1)).pnm = ResourcesGetString(6408)
                        Else
                            c1 = c1 + 1
                            FILE_LYOUT.DRCP(prno(1)).pnm = ResourcesGetString(3185) + Str(c1)
                        End If
                    ' Select Case takes the first match, so with only one plane (PNo = 2) plane 1
                    ' is handled by Case 1 and never reaches this case.
                    Case PL_TBL(0).PNo - 1
                        If PL_TBL(i).P_ZOK = 1 Then
                            FILE_LYOUT.DRCP(prno(1)).pnm = ResourcesGetString(3755)
                        Else
                            c1 = c1 + 1
                            FILE_LYOUT.DRCP(prno(1)).pnm = ResourcesGetString(3185) + Str(c1)
                        End If
                    Case Else
                        c2 = c2 + 1
                        FILE_LYOUT.DRCP(prno(1)).pnm = ResourcesGetString(3472) + Str(c2)
                End Select

                ' Every default entry uses stack value 5.
                FILE_LYOUT.DRCP(prno(1)).stk = 5                'スタック
                ' lly(j) = 1 suppresses layer j for this entry: only layers on this plane whose
                ' L_ZOK is 2, 12 or 31 to 140. Every other layer is set to 0, so the whole range 1
                ' to 255 is always written.
                For j = 1 To 255
                    If TF_IX(j).flg = 1 And TF_IX(j).PNo = i And (TF_IX(j).L_ZOK = 2 Or TF_IX(j).L_ZOK = 12 Or (TF_IX(j).L_ZOK > 30 And TF_IX(j).L_ZOK < 141)) Then
                        FILE_LYOUT.DRCP(prno(1)).lly(j) = 1       '抑止する抑止面
                    Else
                        FILE_LYOUT.DRCP(prno(1)).lly(j) = 0
                    End If
                Next j

                ' Copies this plane's slice of the first DRCG colour group: DRCG(0).gap and DCD
                ' are indexed by plane - 1 and give 36 by 11 values each.
                For l = 0 To 35
                    For k = 0 To 10

                        FILE_LYOUT.DRCP(prno(1)).gap(l, k) = DRCG(0).gap(i - 1, l, k)
                        FILE_LYOUT.DRCP(prno(1)).DCD(l, k) = DRCG(0).DCD(i - 1, l, k)

                    Next k
                Next l

                ' Options off and both exe slots -1 (no result yet); SetResult later shifts exe(0)
                ' into exe(1).
                FILE_LYOUT.DRCP(prno(1)).crs = 0
                FILE_LYOUT.DRCP(prno(1)).RIN = 0
                FILE_LYOUT.DRCP(prno(1)).ERR_Renamed = 0
                FILE_LYOUT.DRCP(prno(1)).exe(0) = -1
                FILE_LYOUT.DRCP(prno(1)).exe(1) = -1

                prno(1) = prno(1) + 1                        '登録数
            End If
        Next i

        ' Trims DRCP to the entries actually written.
        Common.ReDim_UTILITY.DoReDim(True, FILE_LYOUT.DRCP, prno(1) - 1)
        UpdFlg(1) = True

    End Sub
    '**********************************************************************************************
    '          DRC3クリア
    '**********************************************************************************************
    Private Sub InitDRC3(ByVal start As Integer)
        Dim i As Short

        ' Fixes the DRC3 table at twelve entries and reinitialises those from start upward,
        ' numbering CHK 1 to 12 by position; entries below start are not reinitialised. For start
        ' = 10 only entries 10 and 11 are reset, with CHK 11 and 12.
        prno(3) = 12
        Common.ReDim_UTILITY.DoReDim(True, FILE_LYOUT.DRC3, prno(3) - 1)
        For i = start To prno(3) - 1
            FILE_LYOUT.DRC3(i).Initialize()
            FILE_LYOUT.DRC3(i).CHK = i + 1
        Next i

        UpdFlg(3) = True
    End Sub
    '**********************************************************************************************
    '          スタックリストの作成
    '**********************************************************************************************
    Private Sub SetStackList(ByRef id As Short, Optional ByVal ix As Short = 0)
        ' Refills lstStack for entry id: the plane comes from DRCP(id) when BDRCType is 1,
        ' otherwise from DRC2(id).ply(ix). On a plane whose P_ZOK is 2 only stack rows with stkid
        ' 0 are listed; on any other plane all five rows are. The list order is what FindStkNm's
        ' indices refer to.
        Dim i, L As Short

        lstStack.Items.Clear()

        If BDRCType = 1 Then
            L = FILE_LYOUT.DRCP(id).ply
        Else
            L = FILE_LYOUT.DRC2(id).ply(ix)
        End If

        For i = 0 To stkno
            If stkmsk(i).stkid = 0 Or (Not (PL_TBL(L).P_ZOK = 2)) Then lstStack.Items.Add(stkmsk(i).stknm)
        Next i

    End Sub
    '**********************************************************************************************
    '          スタックマスクのサーチ
    '**********************************************************************************************
    Private Function GetStackID(ByVal msk As Short) As Short
        ' Finds the first stack row with mask msk and returns that name's position in lstStack, or
        ' -1 when the current list does not show it. The loop has no fallback, so msk is expected
        ' to be one of the five masks.
        Dim i As Short

        For i = 0 To stkno
            If stkmsk(i).stkmsk = msk Then Exit For
        Next i

        GetStackID = FindStkNm(stkmsk(i).stknm)
    End Function
    '**********************************************************************************************
    '          スタック名称からマスクのサーチ
    '**********************************************************************************************
    Private Function GetStackMask(ByRef s As String) As Short
        ' Inverse lookup: the first row whose name equals s gives the mask; as in GetStackID, s is
        ' expected to be present.
        Dim i As Short

        For i = 0 To stkno
            If stkmsk(i).stknm = s Then Exit For
        Next i

        GetStackMask = stkmsk(i).stkmsk
    End Function
    '**********************************************************************************************
    '          スタックマスクからスタック名称のサーチ
    '**********************************************************************************************
    Private Function GetStackNm(ByVal msk As Short) As String
        ' Name of the first row with mask msk; when masks repeat, the lowest row wins.
        Dim i As Short

        For i = 0 To stkno
            If stkmsk(i).stkmsk = msk Then Exit For
        Next i

        GetStackNm = stkmsk(i).stknm
    End Function
    '**********************************************************************************************
    '          スタック名称からインデックスのサーチ
    '**********************************************************************************************
    Private Function FindStkNm(ByRef NM As String) As Short
        Dim i As Short

        ' Linear search of the visible list: -1 when absent, the first match when names repeat.
        FindStkNm = -1

        For i = 0 To lstStack.Items.Count - 1
            If VB6.GetItemString(lstStack, i) = NM Then
                FindStkNm = i

                Exit For
            End If
        Next i

    End Function
    '**********************************************************************************************
    '          テキストの値を選択する
    '**********************************************************************************************
    Private Sub SelValue(ByRef obj As System.Windows.Forms.TextBox)
        Dim l As Short

        With obj
            ' The selection starts at 0 and its length is LenB of the trimmed text, so on entry
            ' the value is highlighted and typing replaces it. A box holding only spaces gives
            ' length 0 and is emptied instead.
            l = LenB(VB.Trim(.Text))

            If l = 0 Then
                .Text = ""
            Else
                .SelectionStart = 0
                .SelectionLength = l
            End If

        End With

    End Sub

    Private Sub msg(ByRef s As String, ByRef hd As String)
        ' OK-only box with hd as its title.
        MsgBox(s, MsgBoxStyle.OkOnly, hd)
    End Sub
    '**********************************************************************************************
    '          入力パラメータのチェック
    '**********************************************************************************************
    Private Function CheckParam(Optional ByRef tp As Short = 0) As Boolean
        Dim ss As String
        Dim Work As Short
        Dim i As Short

        ' Validates before a run. tp 0 accepts everything; tp 1 walks the twelve rows and rejects
        ' the first one that is checked but has no error layer chosen in cmbInhibit(i), showing
        ' message 1576 under title 5370.
        CheckParam = True

        Select Case tp
            Case 0
            Case 1
                ss = ResourcesGetString(5370)
                For i = 0 To 11
                    ' Row-to-control mapping shared with SetParam, frmDRC_Load and CmdPGet: rows
                    ' 0/1 are top/bottom of group 0, 2/3 of group 1, 4/5 of group 2, 6 to 9 are
                    ' top, bottom, inner and inner-negative of group 3, and 10/11 are top/bottom
                    ' of group 4.
                    Select Case i
                        Case 0, 1
                            If i = 0 Then
                                Work = chkTop(0).CheckState
                            Else
                                Work = chkBottom(0).CheckState
                            End If
                        Case 2, 3
                            If i = 2 Then
                                Work = chkTop(1).CheckState
                            Else
                                Work = chkBottom(1).CheckState
                            End If
                        Case 4, 5
                            If i = 4 Then
                                Work = chkTop(2).CheckState
                            Else
                                Work = chkBottom(2).CheckState
                            End If
                        Case 6, 7, 8, 9
                            Select Case i
                                Case 6
                                    Work = chkTop(3).CheckState
                                Case 7
                                    Work = chkBottom(3).CheckState
                                Case 8
                                    Work = chkInner(3).CheckState
                                Case 9
                                    Work = chkInnerNega(3).CheckState
                            End Select

                        Case 10, 11
                            If i = 10 Then
                                Work = chkTop(4).CheckState
                            Else
                                Work = chkBottom(4).CheckState
                            End If
                    End Select

                    ' CheckState 1 is Checked; Indeterminate (2) is not validated.
                    If Work = 1 Then
                        If cmbInhibit(i).SelectedIndex = -1 Then
                            msg(ResourcesGetString(1576), ss)
                            CheckParam = False
                        End If
                    End If

                    If Not CheckParam Then
                        Exit For
                    End If

                Next i
        End Select

    End Function

    Private Sub SetParam()
        Dim i, j As Short

        ' Copies the dialog into the shared arrays read by ExecINH and cmdExec_ClickEvent:
        ' layErrINH (error layer), flgChkINH (on/off) and clrChkINH (clearance).
        For i = 0 To 11
            If cmbInhibit(i).SelectedIndex <> -1 Then
                ' Reverse lookup through llyid: the layer whose 1-based list position is
                ' SelectedIndex + 1. All 255 layers are scanned, so if two map to the same
                ' position the higher one wins; with nothing selected, layErrINH(i) keeps its
                ' previous value.
                For j = 1 To 255
                    If llyid(j) - 1 = cmbInhibit(i).SelectedIndex Then

                        layErrINH(i) = j
                    End If
                Next j
            End If
            Select Case i
                Case 0, 1
                    If i = 0 Then
                        flgChkINH(i) = chkTop(0).CheckState
                    Else
                        flgChkINH(i) = chkBottom(0).CheckState
                    End If
                    ' The rows of one group share one clearance box, so both rows get the same
                    ' value; Val turns non-numeric text into 0.
                    clrChkINH(i) = Val(txtGap(0).Text)
                Case 2, 3
                    If i = 2 Then
                        flgChkINH(i) = chkTop(1).CheckState
                    Else
                        flgChkINH(i) = chkBottom(1).CheckState
                    End If
                    clrChkINH(i) = Val(txtGap(1).Text)
                Case 4, 5
                    If i = 4 Then
                        flgChkINH(i) = chkTop(2).CheckState
                    Else
                        flgChkINH(i) = chkBottom(2).CheckState
                    End If
                    clrChkINH(i) = Val(txtGap(2).Text)
                Case 6, 7, 8, 9
                    Select Case i
                        Case 6
                            flgChkINH(i) = chkTop(3).CheckState
                        Case 7
                            flgChkINH(i) = chkBottom(3).CheckState
                        Case 8
                            flgChkINH(i) = chkInner(3).CheckState
                        Case 9
                            flgChkINH(i) = chkInnerNega(3).CheckState
                    End Select
                    ' Example: "0.2" in txtGap(3) sets rows 6, 7, 8 and 9 all to 0.2.
                    clrChkINH(i) = Val(txtGap(3).Text)
                Case 10, 11
                    If i = 10 Then
                        flgChkINH(i) = chkTop(4).CheckState
                    Else
                        flgChkINH(i) = chkBottom(4).CheckState
                    End If
                    clrChkINH(i) = Val(txtGap(4).Text)
            End Select
        Next i
    End Sub

    Private Sub DispMsg(ByRef NO As Short, Optional ByRef vl As Object = 0)
        Dim ch As String = ""
        Dim Idnx As Short

        ' Prompt label 0 belongs to menu mode 101 and label 1 to every other mode. Its colours are
        ' reset each time to the system button face (&H8000000F) and black, and only message 3
        ' changes them.
        If FileLyoutModule.MENU_code = 101 Then
            Idnx = 0
        Else
            Idnx = 1
        End If

        lblPrompt(Idnx).BackColor = System.Drawing.ColorTranslator.FromOle(&H8000000F)
        lblPrompt(Idnx).ForeColor = System.Drawing.Color.Black

        ' NO selects the text: 0 depends on BDRCType and prmsel, 2 fills vl into resource 20022, 3
        ' is a red-on-white warning, 4 picks 1567 when vl is 0 and 4389 otherwise, and 5 is a
        ' fixed text.
        Select Case NO
            Case 0
                If BDRCType = 3 Then
                    ch = ""
                ElseIf prmsel(BDRCType) = -1 Then
                    ch = ResourcesGetString(2271)
                Else
                    ch = ResourcesGetString(2267)
                End If
            Case 1
                ch = ResourcesGetString(1037)
            Case 2
                ch = ResourcesGetString(20022, CStr(vl))
            Case 3
                lblPrompt(Idnx).BackColor = System.Drawing.Color.White
                lblPrompt(Idnx).ForeColor = System.Drawing.Color.Red
                ch = ResourcesGetString(1566)
            Case 4
                If vl = 0 Then
                    ch = ResourcesGetString(1567)
                Else
                    ch = ResourcesGetString(4389)
                End If

            Case 5
                ch = ResourcesGetString(8703)


        End Select

        lblPrompt(Idnx).Text = ch
    End Sub

    ''' <summary>
    ''' Runs the gap check for DRCP(id) and returns the number of error records, negated when the
    ''' buffer filled; F receives a negative engine code on failure. With sc(0).clr = 0 there is one
    ''' plain pass; otherwise sc lists region groups and each colour sc(1..clr) gets an expand pass
    ''' and a shrink pass. Inhibit areas on this plane (or plane 0) follow: rl 0 areas against their
    ''' colour and group, rl 1 areas against the rl 0 area sharing their pt. Every pass appends its
    ''' records to DREED at offset sp.
    ''' </summary>
    Private Function ExecDRC(ByRef id As Short, ByRef F As Integer, ByRef sc() As PRecTbl, Optional ByRef dbg As Short = 0) As Integer 'ギャップ指定ＤＲＣ領域構築処理
        Dim GCD As Short                         '取得した色コード
        Dim cnt As Integer
        Dim tpa As Integer
        Dim flg As Integer
        Dim inhcrs As Integer
        Dim ln As Integer
        Dim pcrs As Integer
        Dim sp As Integer
        Dim Fl(35, 10) As Single                            'DLLへのパラメータ（ギャップ）
        Dim Lc(35, 10) As Short                             'DLLへのパラメータ（禁止領域用）
        Dim hFl(35, 10) As Single
        Dim hLc(35, 10) As Short
        Dim dFL(35, 10) As Single
        Dim dLC(35, 10) As Short
        Dim i, j, k, l, m, ij, Vc As Short
        Dim n, flgEx, pn, ix As Integer

        Dim ByTbl(-1) As VecTbl                '禁止面との重なり確認（配置禁止用）
        Dim ArCL(-1) As Short
        Dim ArTPNo(-1) As Short
        Dim dmm(-1) As VecTbl
        Dim DPP3 As DCR_PP
        DPP3.Initialize()
        Dim pRList(-1) As RecTbl
        Dim DPP2 As DCR_PP
        DPP2.Initialize()

        ' DREED is allocated to the full ErrBuf before the first engine call; wREED is the
        ' per-pass scratch buffer that later passes copy from.
        Common.ReDim_UTILITY.DoReDim(DREED, ErrBuf, False)
        Dim wREED(-1) As DRC_ERRDT

        ' Any runtime error resumes at the next statement, so a failing step is skipped rather
        ' than ending the check.
        On Error GoTo ExecDRC_Error

        For ix = 0 To wREED.GetLength(0) - 1
            wREED(ix).Initialize()
        Next ix

        ' The check window R(0..3) is the extent of the first TF_IX layer with flg 1; if there is
        ' none, R(0..3) keep what DPP(0) held before.
        For i = 1 To 255
            If TF_IX(i).flg = 1 Then
                DPP(0).R(0) = TF_IX(i).x1
                DPP(0).R(1) = TF_IX(i).y1
                DPP(0).R(2) = TF_IX(i).x2
                DPP(0).R(3) = TF_IX(i).y2
                Exit For
            End If
        Next i

        ' R(4) and R(6) give the input plane and stack; R(8) = 1 + dbg * 16 puts the debug value
        ' above the low four bits; R(10) is the buffer capacity; R(11) is 2 when crs is set and
        ' R(12) is 1 when RIN is set, both 0 otherwise.
        DPP(0).R(4) = FILE_LYOUT.DRCP(id).ply       '入力データの座標名称
        DPP(0).R(5) = 0
        DPP(0).R(6) = FILE_LYOUT.DRCP(id).stk       '入力データのスタック
        DPP(0).R(7) = 0
        DPP(0).R(8) = 1 + dbg * 16
        DPP(0).R(9) = 1
        DPP(0).R(10) = 1000000
        DPP(0).R(11) = IIf(FILE_LYOUT.DRCP(id).crs = 0, 0, 2)
        DPP(0).R(12) = IIf(FILE_LYOUT.DRCP(id).RIN = 0, 0, 1)
        DPP(0).R(13) = 0
        For i = 1 To 255
            DPP(0).L1(i) = FILE_LYOUT.DRCP(id).lly(i)   '選択抑止面
        Next i

        flg = 0
        ' ByTbl always has at least one element, so the engine receives a valid array even when no
        ' area is collected.
        Common.ReDim_UTILITY.DoReDim(ByTbl, 0, False)
        F = 0
        If nArDRC <> 0 Then
            Common.ReDim_UTILITY.DoReDim(ByTbl, nArDRC - 1, False)
            ReDim ArCL(nArDRC - 1)
            ReDim ArTPNo(nArDRC - 1)

            tpa = 0
            ' Collects the inhibit areas for this entry: ArDRC with fg 1 on plane 0 or on this
            ' plane and ArImply.rl 0. ByTbl gets the two corner points and angle, ArCL the colour
            ' number and ArTPNo the ArDRC index, all at position tpa; flg becomes 1 only when at
            ' least one area was found.
            For Vc = 0 To nArDRC - 1
                If ArDRC(Vc).fg = 1 And (ArDRC(Vc).PNo = 0 Or _
                   ArDRC(Vc).PNo = FILE_LYOUT.DRCP(id).ply) And (ArImply(Vc).rl = 0) Then
                    ByTbl(tpa).x1 = ArDRC(Vc).pt(0).X
                    ByTbl(tpa).y1 = ArDRC(Vc).pt(0).Y
                    ByTbl(tpa).x2 = ArDRC(Vc).pt(1).X
                    ByTbl(tpa).y2 = ArDRC(Vc).pt(1).Y
                    ByTbl(tpa).a(0) = ArDRC(Vc).Ang
                    ArCL(tpa) = ArDRC(Vc).CL
                    ArTPNo(tpa) = Vc

                    tpa = tpa + 1
                End If
            Next Vc
            If tpa > 0 Then flg = 1
        End If

        flgEx = 0
        Common.ReDim_UTILITY.DoReDim(pRList, 0, False)


        ' sc(0).clr = 0 means no region list: one pass over the whole window with the entry's own
        ' gap and colour tables.
        If sc(0).clr = 0 Then
            '***************** ｷﾞｬｯﾌﾟDRC領域構築メイン
            cnt = DataSetLibrary.DataSet.Instance().CppFacade.CppDrcChkBatch(DPP(0), FILE_LYOUT.DRCP(id).gap, _
                                                         FILE_LYOUT.DRCP(id).DCD, _
                                                         flg, tpa, ByTbl, flgEx, pRList, 0)
            ' After the call R(10) is the record count; DREED is cut to it and DRCCHK_FREE fills
            ' it.
            Common.ReDim_UTILITY.DoReDim(DREED, DPP(0).R(10), False)
            DRCCHK_FREE(DREED)

            '******ｷﾞｬｯﾌﾟチェック部の完了後アボート指示による終了対応
            If CShort(DPP(0).R(8) And &HFFF0&) / 16 = 1 Then
                Exit Function
            End If

            ' sp counts the records in DREED; sp = ErrBuf means the buffer is full and later
            ' passes are skipped.
            sp = DPP(0).R(10)
            If cnt < 0 Then
                F = cnt
                GoTo promcheck
            ElseIf sp = ErrBuf Then
                GoTo promcheck
            End If

        Else

            ' Region mode: sc(0).CNT and sc(0).rpt supply the region list for the expand pass,
            ' which runs with option bit &H4 added to flg.
            flgEx = sc(0).CNT
            Common.ReDim_UTILITY.DoReDim(pRList, flgEx, False)
            For ix = 0 To flgEx - 1
                pRList(ix) = sc(0).rpt(ix)
            Next ix

            ln = flg Or &H4
            '***************** ｷﾞｬｯﾌﾟDRC領域拡大
            cnt = DataSetLibrary.DataSet.Instance().CppFacade.CppDrcChkBatch(DPP(0), FILE_LYOUT.DRCP(id).gap, FILE_LYOUT.DRCP(id).DCD, _
                          ln, tpa, ByTbl, flgEx, pRList, 0)
            Common.ReDim_UTILITY.DoReDim(DREED, DPP(0).R(10), False)
            DRCCHK_FREE(DREED)

            sp = DPP(0).R(10)
            If cnt < 0 Then
                F = cnt
                GoTo promcheck
            ElseIf sp = ErrBuf Then
                GoTo promcheck
            End If
            ' The per-colour passes use bit &H8 with the entry's tables. DPP2 is a copy of DPP(0)
            ' with the second plane, stack and layer set equal to the first and judgement type
            ' R(8) = 2, used with option flg Or &H84 for the shrink pass.
            ln = flg Or &H8
            '***************** 領域縮小線情報
            DPP2 = DPP(0)
            DPP2.R(5) = DPP2.R(4)
            DPP2.R(7) = DPP2.R(6)
            DPP2.R(8) = 2
            For i = 1 To 255
                DPP2.L2(i) = DPP2.L1(i)
            Next i
            pcrs = flg Or &H84
            ' For each colour group sc(i): find its DRCG index, take that group's 36 by 11 gap and
            ' colour slice for this plane into dFL and dLC, and load sc(i)'s regions.
            For i = 1 To sc(0).clr

                ' If no DRCG entry has the number, GCD keeps its previous value (0 on the first
                ' search).
                For ij = 0 To noDRCG() - 1
                    If DRCG(ij).NO = sc(i).clr Then
                        GCD = ij
                        Exit For
                    End If
                Next ij
                For l = 0 To 35
                    For m = 0 To 10
                        'REC(STACK) GAP
                        dFL(l, m) = DRCG(GCD).gap(FILE_LYOUT.DRCP(id).ply - 1, l, m)
                        'REC(STACK)COLORCODE テーブル
                        dLC(l, m) = DRCG(GCD).DCD(FILE_LYOUT.DRCP(id).ply - 1, l, m)
                    Next m
                Next l

                flgEx = sc(i).CNT
                Common.ReDim_UTILITY.DoReDim(pRList, flgEx, False)
                For ix = 0 To flgEx - 1
                    pRList(ix) = sc(i).rpt(ix)
                Next ix
                ' Each pass gets only the capacity left. Example: sp = 999,000 gives R(10) =
                ' 1,000; if the pass returns 1,000 records, sp reaches ErrBuf and the passes stop.
                DPP(0).R(10) = ErrBuf - sp
                pn = DataSetLibrary.DataSet.Instance().CppFacade.CppDrcChkBatch(DPP(0), FILE_LYOUT.DRCP(id).gap, _
                                                        FILE_LYOUT.DRCP(id).DCD, ln, tpa, ByTbl, flgEx, pRList, 0)

                Common.ReDim_UTILITY.DoReDim(wREED, DPP(0).R(10), False)
                DRCCHK_FREE(wREED)

                ' DREED grows to sp plus the new count and the new records are copied in after the
                ' existing ones; only then does sp advance.
                Common.ReDim_UTILITY.DoReDim(True, DREED, sp + DPP(0).R(10))
                For ix = 0 To DPP(0).R(10) - 1
                    DREED(sp + ix) = wREED(ix)
                Next ix
                sp = sp + DPP(0).R(10)
                ' A negative return ends all passes; the records already appended are still
                ' written out at promcheck.
                If pn < 0 Then
                    cnt = pn
                    F = cnt
                    GoTo promcheck
                End If
                cnt = cnt + pn

                If sp = ErrBuf Then GoTo promcheck
                DPP2.R(10) = ErrBuf - sp
                '***************** ｷﾞｬｯﾌﾟDRC領域縮小
                pn = DataSetLibrary.DataSet.Instance().CppFacade.CppDrcChkBatch(DPP2, dFL, dLC, pcrs, tpa, ByTbl, flgEx, pRList, 0)
                Common.ReDim_UTILITY.DoReDim(wREED, DPP2.R(10), False)
                DRCCHK_FREE(wREED)

                Common.ReDim_UTILITY.DoReDim(True, DREED, sp + DPP2.R(10))
                For ix = 0 To DPP2.R(10) - 1
                    DREED(sp + ix) = wREED(ix)
                Next ix
                sp = sp + DPP2.R(10)
                If pn < 0 Then
                    cnt = pn
                    F = cnt
                    GoTo promcheck
                End If
                cnt = cnt + pn

                '******ｷﾞｬｯﾌﾟチェック部の完了後アボート指示による終了対応
                If sp = ErrBuf Then GoTo promcheck

            Next i
        End If


        '----INHIBIT_CHECK
        If nArDRC <> 0 Then

            ' Inhibit-area passes: DPP3 is DPP(0) with the second plane, stack and layers mirrored
            ' and judgement type 2. inhcrs 33 is the option for the final per-area call, and flg 3
            ' the option for the area-against-colour calls.
            DPP3 = DPP(0)
            DPP3.R(5) = DPP3.R(4)
            DPP3.R(7) = DPP3.R(6)
            DPP3.R(8) = 2
            For i = 1 To 255
                DPP3.L2(i) = DPP3.L1(i)
            Next i
            inhcrs = 33
            flg = 3
            ' For each collected rl 0 area, the call list dmm starts with that area and adds every
            ' other qualifying ArDRC on this plane with the same ArImply.pt; n ends as the number
            ' of areas in dmm, and dmm is sized nArDRC, which bounds it.
            For j = 0 To tpa - 1
                For i = 0 To noDRCG() - 1
                    If DRCG(i).NO = ArCL(j) Then
                        GCD = i
                        Exit For
                    End If
                Next i
                For l = 0 To 35
                    For m = 0 To 10
                        Fl(l, m) = DRCG(GCD).gap(FILE_LYOUT.DRCP(id).ply - 1, l, m)
                        Lc(l, m) = DRCG(GCD).DCD(FILE_LYOUT.DRCP(id).ply - 1, l, m)
                    Next m
                Next l


                DPP(0).R(10) = ErrBuf - sp
                ReDim dmm(nArDRC - 1)
                dmm(0) = ByTbl(j)

                n = 1
                For Vc = 0 To nArDRC - 1
                    If ArDRC(Vc).fg = 1 And (ArDRC(Vc).PNo = 0 Or _
                       ArDRC(Vc).PNo = FILE_LYOUT.DRCP(id).ply) And Not (Vc = ArTPNo(j)) _
                       And (ArImply(Vc).pt = ArImply(ArTPNo(j)).pt) Then

                        dmm(n).x1 = ArDRC(Vc).pt(0).X
                        dmm(n).y1 = ArDRC(Vc).pt(0).Y
                        dmm(n).x2 = ArDRC(Vc).pt(1).X
                        dmm(n).y2 = ArDRC(Vc).pt(1).Y
                        dmm(n).a(0) = ArDRC(Vc).Ang
                        n = n + 1
                    End If
                Next Vc

                ' Without regions: one call with the area's colour tables. Its abort test compares
                ' (R(8) And &HFFF0) / 256 with the area's NO, and on a match the function leaves
                ' without writing errors.
                If sc(0).clr = 0 Then
                    pn = DataSetLibrary.DataSet.Instance().CppFacade.CppDrcChkBatch(DPP(0), Fl, Lc, flg, n, dmm, flgEx, pRList, 0)
                    Common.ReDim_UTILITY.DoReDim(wREED, DPP(0).R(10), False)
                    DRCCHK_FREE(wREED)
                    If CShort(DPP(0).R(8) And &HFFF0&) / 256 = ArDRC(ArTPNo(j)).NO Then
                        Exit Function
                    End If

                    Common.ReDim_UTILITY.DoReDim(True, DREED, sp + DPP(0).R(10))
                    For ix = 0 To DPP(0).R(10) - 1
                        DREED(sp + ix) = wREED(ix)
                    Next ix
                    sp = sp + DPP(0).R(10)
                    If pn < 0 Then
                        cnt = pn
                        F = cnt
                        GoTo promcheck
                    End If
                    cnt = cnt + pn

                    '******ｷﾞｬｯﾌﾟチェック部の完了後アボート指示による終了対応
                    If sp = ErrBuf Then GoTo promcheck
                    ' Skips the region passes and goes straight to the per-area call.
                    GoTo ERG_CHECK
                End If

                ' With regions, the same expand and shrink sequence as for the entry runs, now
                ' with the area's tables Fl and Lc and the area list dmm.
                flgEx = sc(0).CNT
                Common.ReDim_UTILITY.DoReDim(pRList, flgEx, False)
                For ix = 0 To flgEx - 1
                    pRList(ix) = sc(0).rpt(ix)
                Next ix

                ln = flg Or &H4

                pn = DataSetLibrary.DataSet.Instance().CppFacade.CppDrcChkBatch(DPP(0), Fl, Lc, ln, n, dmm, flgEx, pRList, 0)
                Common.ReDim_UTILITY.DoReDim(wREED, DPP(0).R(10), False)
                DRCCHK_FREE(wREED)

                Common.ReDim_UTILITY.DoReDim(True, DREED, sp + DPP(0).R(10))
                For ix = 0 To DPP(0).R(10) - 1
                    DREED(sp + ix) = wREED(ix)
                Next ix
                sp = sp + DPP(0).R(10)
                If pn < 0 Then
                    cnt = pn
                    F = cnt
                    GoTo promcheck
                End If
                cnt = cnt + pn

                '******ｷﾞｬｯﾌﾟチェック部の完了後アボート指示による終了対応
                If sp = ErrBuf Then GoTo promcheck

                ln = flg Or &H8
                '***************** 領域縮小線情報
                DPP2 = DPP(0)
                DPP2.R(5) = DPP2.R(4)
                DPP2.R(7) = DPP2.R(6)
                DPP2.R(8) = 2
                For i = 1 To 255
                    DPP2.L2(i) = DPP2.L1(i)
                Next i
                pcrs = flg Or &H84
                For i = 1 To sc(0).clr

                    For ij = 0 To noDRCG() - 1
                        If DRCG(ij).NO = sc(i).clr Then
                            GCD = ij
                            Exit For
                        End If
                    Next ij

                    For l = 0 To 35
                        For m = 0 To 10
                            dFL(l, m) = DRCG(GCD).gap(FILE_LYOUT.DRCP(id).ply - 1, l, m)
                            dLC(l, m) = DRCG(GCD).DCD(FILE_LYOUT.DRCP(id).ply - 1, l, m)
                        Next m
                    Next l
                    flgEx = sc(i).CNT
                    Common.ReDim_UTILITY.DoReDim(pRList, flgEx, False)
                    For ix = 0 To flgEx - 1
                        pRList(ix) = sc(i).rpt(ix)
                    Next ix
                    DPP(0).R(10) = ErrBuf - sp
                    pn = DataSetLibrary.DataSet.Instance().CppFacade.CppDrcChkBatch(DPP(0), Fl, Lc, ln, n, dmm, flgEx, pRList, 0)

                    Common.ReDim_UTILITY.DoReDim(wREED, DPP(0).R(10), False)
                    DRCCHK_FREE(wREED)

                    Common.ReDim_UTILITY.DoReDim(True, DREED, sp + DPP(0).R(10))
                    For ix = 0 To DPP(0).R(10) - 1
                        DREED(sp + ix) = wREED(ix)
                    Next ix
                    sp = sp + DPP(0).R(10)
                    If pn < 0 Then
                        cnt = pn
                        F = cnt
                        GoTo promcheck
                    End If
                    cnt = cnt + pn
                    '******ｷﾞｬｯﾌﾟチェック部の完了後アボート指示による終了対応
                    If sp = ErrBuf Then GoTo promcheck
                    DPP2.R(10) = ErrBuf - sp
                    '***************** ｷﾞｬｯﾌﾟDRC領域縮小
                    pn = DataSetLibrary.DataSet.Instance().CppFacade.CppDrcChkBatch(DPP2, dFL, dLC, pcrs, n, dmm, flgEx, pRList, 0)
                    Common.ReDim_UTILITY.DoReDim(wREED, DPP2.R(10), False)
                    DRCCHK_FREE(wREED)

                    Common.ReDim_UTILITY.DoReDim(True, DREED, sp + DPP2.R(10))
                    For ix = 0 To DPP2.R(10) - 1
                        DREED(sp + ix) = wREED(ix)
                    Next ix
                    sp = sp + DPP2.R(10)
                    If pn < 0 Then
                        cnt = pn
                        F = cnt
                        GoTo promcheck
                    End If
                    cnt = cnt + pn
                    '******ｷﾞｬｯﾌﾟチェック部の完了後アボート指示による終了対応
                    If sp = ErrBuf Then GoTo promcheck

                Next i
' Final per-area call: the entry's own gap tables with option 33 and only the first dmm element,
' the area itself.
ERG_CHECK:

                DPP3.R(10) = ErrBuf - sp
                pn = DataSetLibrary.DataSet.Instance().CppFacade.CppDrcChkBatch(DPP3, FILE_LYOUT.DRCP(id).gap, FILE_LYOUT.DRCP(id).DCD, inhcrs, 1, dmm, flgEx, pRList, 0)

                Common.ReDim_UTILITY.DoReDim(wREED, DPP3.R(10), False)
                DRCCHK_FREE(wREED)

                Common.ReDim_UTILITY.DoReDim(True, DREED, sp + DPP3.R(10))
                For ix = 0 To DPP3.R(10) - 1
                    DREED(sp + ix) = wREED(ix)
                Next ix
                sp = sp + DPP3.R(10)
                If pn < 0 Then
                    cnt = pn
                    F = cnt
                    GoTo promcheck
                End If
                cnt = cnt + pn
                '******ｷﾞｬｯﾌﾟチェック部の完了後アボート指示による終了対応
                If sp = ErrBuf Then GoTo promcheck
            Next j


            '----CP_INHIBIT_CHECK
            flg = 2
            ' Areas with ArImply.rl 1 are checked one at a time (dmm holds one element) with
            ' option flg 2, using the tables of their own colour CL.
            ReDim dmm(0)
            For i = 0 To nArDRC - 1

                If ArDRC(i).fg = 1 And (ArDRC(i).PNo = 0 Or _
                   ArDRC(i).PNo = FILE_LYOUT.DRCP(id).ply) And (ArImply(i).rl = 1) Then
                    For j = 0 To noDRCG() - 1
                        If DRCG(j).NO = ArDRC(i).CL Then
                            GCD = j
                            Exit For
                        End If
                    Next j
                    For l = 0 To 35
                        For m = 0 To 10
                            Fl(l, m) = DRCG(GCD).gap(FILE_LYOUT.DRCP(id).ply - 1, l, m)
                            Lc(l, m) = DRCG(GCD).DCD(FILE_LYOUT.DRCP(id).ply - 1, l, m)
                        Next m
                    Next l


                    DPP(0).R(10) = ErrBuf - sp
                    dmm(0).x1 = ArDRC(i).pt(0).X
                    dmm(0).y1 = ArDRC(i).pt(0).Y
                    dmm(0).x2 = ArDRC(i).pt(1).X
                    dmm(0).y2 = ArDRC(i).pt(1).Y
                    dmm(0).a(0) = ArDRC(i).Ang

                    If sc(0).clr = 0 Then
                        pn = DataSetLibrary.DataSet.Instance().CppFacade.CppDrcChkBatch(DPP(0), Fl, Lc, flg, 1, dmm, flgEx, pRList, 0)
                        Common.ReDim_UTILITY.DoReDim(wREED, DPP(0).R(10), False)
                        DRCCHK_FREE(wREED)
                        If CShort(DPP(0).R(8) And &HFFF0&) / 256 = ArDRC(i).NO Then
                            Exit Function
                        End If

                        Common.ReDim_UTILITY.DoReDim(True, DREED, sp + DPP(0).R(10))
                        For ix = 0 To DPP(0).R(10) - 1
                            DREED(sp + ix) = wREED(ix)
                        Next ix
                        sp = sp + DPP(0).R(10)
                        If pn < 0 Then
                            cnt = pn
                            F = cnt
                            ' Exit For leaves the area loop, which is the last step, so control
                            ' reaches promcheck just as with GoTo.
                            Exit For
                        End If
                        cnt = cnt + pn

                        '******ｷﾞｬｯﾌﾟチェック部の完了後アボート指示による終了対応
                        If sp = ErrBuf Then Exit For
                        GoTo INH_CHECK
                    End If

                    flgEx = sc(0).CNT
                    Common.ReDim_UTILITY.DoReDim(pRList, flgEx, False)
                    For ix = 0 To flgEx - 1
                        pRList(ix) = sc(0).rpt(ix)
                    Next ix

                    ln = flg Or &H4
                    '***************** ｷﾞｬｯﾌﾟDRC領域拡大
                    pn = DataSetLibrary.DataSet.Instance().CppFacade.CppDrcChkBatch(DPP(0), Fl, Lc, ln, 1, dmm, flgEx, pRList, 0)
                    Common.ReDim_UTILITY.DoReDim(wREED, DPP(0).R(10), False)
                    DRCCHK_FREE(wREED)

                    Common.ReDim_UTILITY.DoReDim(True, DREED, sp + DPP(0).R(10))
                    For ix = 0 To DPP(0).R(10) - 1
                        DREED(sp + ix) = wREED(ix)
                    Next ix
                    sp = sp + DPP(0).R(10)
                    If pn < 0 Then
                        cnt = pn
                        F = cnt
                        Exit For
                    End If
                    cnt = cnt + pn

                    '******ｷﾞｬｯﾌﾟチェック部の完了後アボート指示による終了対応
                    If sp = ErrBuf Then Exit For

                    ln = flg Or &H8
                    '***************** 領域縮小線情報
                    DPP2 = DPP(0)
                    DPP2.R(5) = DPP2.R(4)
                    DPP2.R(7) = DPP2.R(6)
                    DPP2.R(8) = 2
                    For k = 1 To 255
                        DPP2.L2(k) = DPP2.L1(k)
                    Next k
                    pcrs = flg Or &H84
                    For k = 1 To sc(0).clr

                        For ij = 0 To noDRCG() - 1
                            If DRCG(ij).NO = sc(k).clr Then
                                GCD = ij
                                Exit For
                            End If
                        Next ij

                        For l = 0 To 35
                            For m = 0 To 10
                                dFL(l, m) = DRCG(GCD).gap(FILE_LYOUT.DRCP(id).ply - 1, l, m)
                                dLC(l, m) = DRCG(GCD).DCD(FILE_LYOUT.DRCP(id).ply - 1, l, m)
                            Next m
                        Next l

                        flgEx = sc(k).CNT
                        Common.ReDim_UTILITY.DoReDim(pRList, flgEx, False)
                        For ix = 0 To flgEx - 1
                            pRList(ix) = sc(k).rpt(ix)
                        Next ix
                        DPP(0).R(10) = ErrBuf - sp
                        pn = DataSetLibrary.DataSet.Instance().CppFacade.CppDrcChkBatch(DPP(0), Fl, Lc, ln, 1, dmm, flgEx, pRList, 0)

                        Common.ReDim_UTILITY.DoReDim(wREED, DPP(0).R(10), False)
                        DRCCHK_FREE(wREED)

                        Common.ReDim_UTILITY.DoReDim(True, DREED, sp + DPP(0).R(10))

                        For ix = 0 To DPP(0).R(10) - 1
                            DREED(sp + ix) = wREED(ix)
                        Next ix
                        sp = sp + DPP(0).R(10)
                        If pn < 0 Then
                            cnt = pn
                            F = cnt
                            GoTo promcheck
                        End If
                        cnt = cnt + pn

                        '******ｷﾞｬｯﾌﾟチェック部の完了後アボート指示による終了対応
                        If sp = ErrBuf Then GoTo promcheck

                        DPP2.R(10) = ErrBuf - sp
                        '***************** ｷﾞｬｯﾌﾟDRC領域縮小
                        pn = DataSetLibrary.DataSet.Instance().CppFacade.CppDrcChkBatch(DPP2, dFL, dLC, pcrs, 1, dmm, flgEx, pRList, 0)
                        Common.ReDim_UTILITY.DoReDim(wREED, DPP2.R(10), False)
                        DRCCHK_FREE(wREED)

                        Common.ReDim_UTILITY.DoReDim(True, DREED, sp + DPP2.R(10))
                        For ix = 0 To DPP2.R(10) - 1
                            DREED(sp + ix) = wREED(ix)
                        Next ix
                        sp = sp + DPP2.R(10)
                        If pn < 0 Then
                            cnt = pn
                            F = cnt
                            GoTo promcheck
                        End If
                        cnt = cnt + pn

                        '******ｷﾞｬｯﾌﾟチェック部の完了後アボート指示による終了対応
                        If sp = ErrBuf Then GoTo promcheck

                    Next k
' Finds the first rl 0 area sharing this area's pt and uses that area's colour tables hFl and hLc
' for a DPP3 call with option 33; the search expects such an area to exist.
INH_CHECK:
                    '--- INHIBIT CHECK

                    '***************** 面選択領域作成
                    For j = 0 To nArDRC - 1
                        If ArImply(j).pt = ArImply(i).pt And ArImply(j).rl = 0 Then
                            Exit For
                        End If
                    Next j

                    For ij = 0 To noDRCG() - 1
                        If DRCG(ij).NO = ArDRC(j).CL Then
                            GCD = ij
                            Exit For
                        End If
                    Next ij
                    For l = 0 To 35
                        For m = 0 To 10
                            hFl(l, m) = DRCG(GCD).gap(FILE_LYOUT.DRCP(id).ply - 1, l, m)
                            hLc(l, m) = DRCG(GCD).DCD(FILE_LYOUT.DRCP(id).ply - 1, l, m)
                        Next m
                    Next l

                    DPP3.R(10) = ErrBuf - sp
                    pn = DataSetLibrary.DataSet.Instance().CppFacade.CppDrcChkBatch(DPP3, hFl, hLc, inhcrs, 1, dmm, flgEx, pRList, 0)

                    Common.ReDim_UTILITY.DoReDim(wREED, DPP3.R(10), False)
                    DRCCHK_FREE(wREED)

                    Common.ReDim_UTILITY.DoReDim(True, DREED, sp + DPP3.R(10))
                    For ix = 0 To DPP3.R(10) - 1
                        DREED(sp + ix) = wREED(ix)
                    Next ix
                    sp = sp + DPP3.R(10)
                    If pn < 0 Then
                        cnt = pn
                        F = cnt
                        Exit For
                    End If
                    cnt = cnt + pn

                    '******ｷﾞｬｯﾌﾟチェック部の完了後アボート指示による終了対応
                    If sp = ErrBuf Then Exit For
                End If
            Next i
        End If

' Common exit: R(10) is set to the total collected. Errors are written to the entry's error layer
' when any were found, or when a selection (SEL_SP(0) > 0) must be cleared even with no new
' errors; DREED is then released.
promcheck: '### 20090520 メモリリークに対する処理
        DPP(0).R(10) = sp
        If cnt > 0 Or SEL_SP(0) > 0 Then
            TFDT_BDRCERR_set(DREED, DPP(0).R(10), FILE_LYOUT.DRCP(id).ERR_Renamed)
        End If
        DREED = Nothing
        Array.Clear(wREED, 0, wREED.Length)
        ' A total of exactly 1,000,000 (ErrBuf) marks a full buffer: the count is returned
        ' negated, for example -1,000,000 instead of 1,000,000.
        If DPP(0).R(10) = 1000000 Then
            ExecDRC = -cnt
            Exit Function
        End If
        ExecDRC = cnt
        Exit Function

ExecDRC_Error:
        Resume Next
    End Function
    '**********************************************************************************************
    '　　　　　　　禁止面の検索
    '**********************************************************************************************
    Private Function ExecINH(ByVal NO As Short, ByRef stk() As Short, _
                                                ByRef tp As Short, _
                                                ByRef F As Integer, _
                                                ByVal ly As Short, _
                                                ByVal pn As Integer) As Integer
        ' Runs one inhibit check on plane NO and returns its error count, negated if the buffer
        ' filled; F gets the engine's negative code or 0. stk gives the two stack values, tp the
        ' attribute type from cmdExec_ClickEvent (0 to 4), ly the error layer, and pn the
        ' direction on inner planes. DPP(0).L1 marks the inhibit layers and L2 the layers checked
        ' against them, both chosen from L_ZOK codes.
        Dim ByTbl(0) As VecTbl
        Dim Gat(35, 10) As Single
        Dim Dcd(35, 10) As Short
        Dim i, st(4) As Short
        Dim Work As Single
        Dim cnt As Integer
        Dim sc(0) As RecTbl
        Dim SPswitch As Short

        Common.ReDim_UTILITY.DoReDim(DREED, ErrBuf, False)

        On Error GoTo ExefuncDRC_Error           'エラー処理設定
        ' st maps tp to the row whose clearance is used: tp 0 to row 0, 1 to 6, 2 to 10, 3 to 2
        ' and 4 to 4, the first row of each group in cmdExec_ClickEvent. Example: rows 6 to 9 pass
        ' tp 1, so the clearance is clrChkINH(6), the value of txtGap(3).
        st(0) = 0
        st(1) = 6
        st(2) = 10
        st(3) = 2
        st(4) = 4

        ' The window is the extent of the first TF_IX layer with flg 1; the loop stops right after
        ' copying it.
        For i = 1 To 255
            Select Case TF_IX(i).flg              '解析未実行領域
                Case 1
                    DPP(0).R(0) = TF_IX(i).x1
                    DPP(0).R(1) = TF_IX(i).y1
                    DPP(0).R(2) = TF_IX(i).x2
                    DPP(0).R(3) = TF_IX(i).y2
            End Select
            If TF_IX(i).flg = 1 Then Exit For
        Next i

        DPP(0).R(4) = NO
        DPP(0).R(5) = NO
        DPP(0).R(6) = stk(0)
        DPP(0).R(7) = stk(1)

        If tp = 4 Then
            DPP(0).R(8) = 1 '判定タイプ（交点判定)
        Else
            DPP(0).R(8) = 2 '判定タイプ（禁止領域判定)
        End If
        DPP(0).R(9) = 1

        DPP(0).R(10) = ErrBuf
        If tp = 4 Then
            DPP(0).R(11) = 3                   '禁止面/交点チェック
        Else
            DPP(0).R(11) = 1                   '禁止面/交点チェック
        End If
        DPP(0).R(12) = 0                        '内外層指定, 0:片面  1:内外層
        ' R(13) passes NO itself for tp 3 and tp + 100 otherwise, for example 101 for tp 1.
        If tp = 3 Then
            DPP(0).R(13) = NO               'INHIBITTYPE(0:COC-COC,1:Inh,2:COCと禁止領域)
        Else
            DPP(0).R(13) = tp + 100           'INHIBITTYPE(0:COC-COC,1:Inh,2:COCと禁止領域)
        End If

        ' Both masks are cleared for every layer first, so only the codes matched below are set.
        ' SPswitch holds the layer's plane: the tp 1 and 2 check layers and the inner-plane rules
        ' take only layers on plane NO.
        For i = 1 To 255
            Work = TF_IX(i).L_ZOK
            SPswitch = TF_IX(i).PNo
            DPP(0).L1(i) = 0
            DPP(0).L2(i) = 0
            ' Select Case takes the first match, so when the first and last planes coincide (PNo =
            ' 2) the first-plane rules apply.
            Select Case NO
                Case 1
                    Select Case tp
                        Case 0
                            If Work = 7 Or Work = 30 Then
                                DPP(0).L1(i) = 1            '禁止面
                            End If
                            If Work = 9 Then
                                DPP(0).L2(i) = 1            'チェックを行う面
                            End If
                        Case 1
                            If Work = 6 Or Work = 27 Or Work = 29 Then
                                DPP(0).L1(i) = 1
                            End If
                            If SPswitch = NO And (Work = 2 Or (Work >= 121 And Work <= 140)) Then
                                DPP(0).L2(i) = 1
                            End If
                        Case 2
                            If Work = 8 Or Work = 26 Then
                                DPP(0).L1(i) = 1
                            End If
                            If SPswitch = NO And (Work = 2 Or (Work >= 121 And Work <= 140)) Then
                                DPP(0).L2(i) = 1
                            End If
                        Case 3
                            If Work = 10 Or Work = 20 Then
                                DPP(0).L1(i) = 1
                            End If
                            If Work = 9 Or Work = 19 Then
                                DPP(0).L2(i) = 1
                            End If
                        Case 4
                            If Work = 9 Then
                                DPP(0).L1(i) = 1
                                DPP(0).L2(i) = 1
                            End If
                    End Select
                ' Last plane: the same scheme as the first plane with its own codes (17 and 19,
                ' 16, 18, 12), except tp 3, which uses the same codes on both planes.
                Case PL_TBL(0).PNo - 1
                    Select Case tp
                        Case 0
                            If Work = 17 Or Work = 30 Then
                                DPP(0).L1(i) = 1            '禁止面
                            End If
                            If Work = 19 Then
                                DPP(0).L2(i) = 1            'チェックを行う面
                            End If
                        Case 1
                            If Work = 16 Or Work = 27 Or Work = 29 Then
                                DPP(0).L1(i) = 1
                            End If
                            If SPswitch = NO And (Work = 12 Or (Work >= 121 And Work <= 140)) Then
                                DPP(0).L2(i) = 1
                            End If
                        Case 2
                            If Work = 18 Or Work = 26 Then
                                DPP(0).L1(i) = 1
                            End If
                            If SPswitch = NO And (Work = 12 Or (Work >= 121 And Work <= 140)) Then
                                DPP(0).L2(i) = 1
                            End If
                        Case 3
                            If Work = 10 Or Work = 20 Then
                                DPP(0).L1(i) = 1
                            End If
                            If Work = 9 Or Work = 19 Then
                                DPP(0).L2(i) = 1
                            End If
                        Case 4
                            If Work = 19 Then
                                DPP(0).L1(i) = 1
                                DPP(0).L2(i) = 1
                            End If
                    End Select
                ' Inner planes take part only for tp 1. pn 0 checks this plane's codes 31 to 60
                ' and 121 to 140 against inhibit codes 28 and 29; pn 1 swaps the roles, checking
                ' 28 and 29 against this plane's codes 61 to 120. Any other tp leaves both masks
                ' empty.
                Case Else
                    Select Case tp
                        Case 1
                            If pn = 0 Then
                                If Work = 28 Or Work = 29 Then DPP(0).L1(i) = 1
                                If SPswitch = NO And ((Work >= 31 And Work <= 60) Or (Work >= 121 And Work <= 140)) Then DPP(0).L2(i) = 1
                            Else
                                If Work = 28 Or Work = 29 Then DPP(0).L2(i) = 1
                                If SPswitch = NO And (Work >= 61 And Work <= 120) Then DPP(0).L1(i) = 1
                            End If
                    End Select
            End Select
        Next i

        ' tp 9 would fall outside st, so it is handled before indexing and uses clearance 0.
        If tp = 9 Then
            Work = 0
        Else
            Work = clrChkINH(st(tp))
        End If

        ' Only column 0 of the 36 by 11 tables is set: each of the 36 rows gets the clearance with
        ' colour code 0.
        For i = 0 To 35
            Gat(i, 0) = Work            '定義ギャップ(最大５面)
            Dcd(i, 0) = 0             '定義色コード(最大５面)
        Next
        ' No areas (count 0 with a one-element ByTbl) and no region list are passed.
        cnt = DataSetLibrary.DataSet.Instance().CppFacade.CppDrcChkBatch(DPP(0), Gat, Dcd, 0, 0, ByTbl, 0, sc, 0)
        Common.ReDim_UTILITY.DoReDim(DREED, DPP(0).R(10), False)
        Common.ReDim_UTILITY.DoReDim(DREPD, DPP(0).R(10), False)

        ' DRCCHK_FREE fills both buffers and returns a count that DREPD is then trimmed to; with a
        ' count of 0 DREPD becomes an empty array.
        DRCPD = DRCCHK_FREE(DREED, DREPD)
        ReDim Preserve DREPD(DRCPD - 1)

        If cnt < 0 Then
            F = cnt
        Else
            F = 0
        End If

        ' As in ExecDRC, writing also runs with no new errors when a selection has to be cleared.
        If cnt > 0 Or SEL_SP(0) > 0 Then
            TFDT_BDRCERR_set(DREED, DPP(0).R(10), ly)
        End If
        DREED = Nothing
        If DPP(0).R(10) = 1000000 Then
            ExecINH = -cnt
        Else
            ExecINH = cnt
        End If

        Exit Function

        '***  Function起動によるエラー処理
ExefuncDRC_Error:
        Resume Next
    End Function

    ''' <summary>
    ''' Writes ecnt error shapes from DREED as records on layer ELay and clears the records selected
    ''' in SEL_SP and SEL_EP, then registers journal and undo and redraws the new range. With ecnt 0
    ''' it only clears the selection, which is how cmdErrDel deletes errors.
    ''' </summary>
    Private Sub TFDT_BDRCERR_set(ByRef DREED() As DRC_ERRDT, ByRef ecnt As Single, ByRef ELay As Short)
        Dim d1, d2, i As Integer
        Dim lt As Single
        Dim Ml, AptCode As Short
        Dim j As Short
        Dim fl As Short
        Dim aptBuf() As Single
        Dim AptChk As Single
        Dim AptChk1 As Short
        Dim W01, W02, W05, W06 As Double

        On Error GoTo TFDT_BDRCERR_set_Error       'エラー処理指定

        ' TFDT is saved before CF_TFDT_SET and restored afterwards; when fl comes back 2 the
        ' command is cancelled and nothing is written.
        BTFDT = TFDT                        'TFDT退避
        CF_TFDT_SET(1, fl)

        If fl = 2 Then
            COMMAND_CANCEL(fl)
            Exit Sub
        End If

        TFDT = BTFDT                        '領域設定
        ' Every error record gets these attributes and layer ELay; only RID, typ, R and DCD vary
        ' per record.
        TFDT.flg = 1
        TFDT.IID = 2
        TFDT.L = ELay
        TFDT.POJ = 1
        TFDT.GNO = 0
        TFDT.SGN = 99
        TFDT.Lzok = 0
        TFDT.HZOK = 0
        TFDT.psg = 0


        ' Picks the aperture for the records: the smallest non-zero R(0) among type 0 entries with
        ' a code below 10000, ties keeping the first found. AptCode meanwhile tracks the highest
        ' code of all entries.
        AptChk = 9999.0#
        AptChk1 = 0
        AptCode = 0
        For i = 1 To DC_TBL(0).cd
            If DC_TBL(i).cd > AptCode Then
                AptCode = DC_TBL(i).cd
            End If
            If DC_TBL(i).cd < 10000 Then
                If DC_TBL(i).typ = 0 Then
                    If DC_TBL(i).R(0) = 0 Then    '線の幅が０であればチェックしない
                    ElseIf DC_TBL(i).R(0) < AptChk Then  '2001/12/20 最少の線の幅をチェック
                        AptChk = DC_TBL(i).R(0)
                        AptChk1 = i
                    End If
                End If
            End If
        Next i

        If AptChk1 > 0 Then
            W06 = DC_TBL(AptChk1).cd
            TFDT.DCD = W06
        Else
            ' No usable entry: a new circle aperture of size 0.1 is added with code 11000, or
            ' highest code + 1 when that is 11000 or more. Example: highest 10500 gives 11000;
            ' highest 11200 gives 11201.
            If AptCode < 11000 Then
                AptCode = 11000
            Else
                AptCode = AptCode + 1
            End If
            aptBuf = New Single() {0.1}
            ' The parameter array is widened to six values, the first 0.1 and the rest 0.
            ReDim Preserve aptBuf(5)
            DataSetLibrary.DataSet.ActiveBoardFile().Apt.Add(AptCode, DataSetLibrary.FilePackage.ShapeType.Circle, aptBuf)
            TFDT.DCD = AptCode                                   '2001/12/20 追加
        End If
        DataSetLibrary.DataSet.ActiveBoardFile().TFDT_SOU_set(ELay)

        ' lt and Ml start at the layer's end pointer and count, are handed to TFDT_set for each
        ' record and are stored back with SetEP_CNT. DO_ST(1) keeps the first new index for undo
        ' and redraw.
        lt = TF_IX(ELay).EP
        Ml = TF_IX(ELay).CNT
        DO_ST(1) = lt
        For i = 0 To ecnt - 1
            ' TYP 0 is a segment with R(0..3) as two points. Any other type is an arc with centre,
            ' radius and angles in R(0..4): equal angles, or a difference of exactly 2π, make it a
            ' full circle.
            If DREED(i).TYP = 0 Then
                TFDT.RID = 1
                TFDT.typ = 1
                TFDT.R(4) = 0
                For j = 0 To 3
                    TFDT.R(j) = DREED(i).R(j)
                Next j
                TFDT_set(lt, Ml, 0)
            ElseIf DREED(i).R(3) = DREED(i).R(4) Or _
                   Math.Abs(DREED(i).R(3) - DREED(i).R(4)) = 2 * Math.PI Then
                '円の場合
                TFDT.RID = 1
                TFDT.typ = 3
                For j = 0 To 4
                    TFDT.R(j) = DREED(i).R(j)
                Next j
                TFDT_set(lt, Ml, 0)
            Else
                '円弧の場合
                TFDT.RID = 2
                TFDT.typ = 4
                For j = 0 To 4
                    TFDT.R(j) = DREED(i).R(j)
                Next j
                TFDT_set(lt, Ml, 0)
                ' A partial arc is then written again as typ 5 with RID 4, its two end points
                ' replacing centre and radius.
                TFDT.RID = 4
                TFDT.typ = 5

                ' End points are the centre plus the radius times the cosine and sine of each
                ' angle. Example: centre (0,0), radius 1, angles 0 and π/2 give (1,0) and about
                ' (0,1).
                W01 = TFDT.R(0) + TFDT.R(2) * Math.Cos(TFDT.R(3))
                W05 = TFDT.R(1) + TFDT.R(2) * Math.Sin(TFDT.R(3))
                W02 = TFDT.R(0) + TFDT.R(2) * Math.Cos(TFDT.R(4))
                W06 = TFDT.R(1) + TFDT.R(2) * Math.Sin(TFDT.R(4))
                TFDT.R(0) = W01
                TFDT.R(1) = W05
                TFDT.R(2) = W02
                TFDT.R(3) = W06
                TFDT_set(lt, Ml, 0)
            End If
        Next i

        DataSetLibrary.DataSet.ActiveBoardFile().Tfix.SetEP_CNT(ELay, lt, Ml, 0)

        DO_EN(1) = lt - 1
        ' With no selection the new records are registered as an add. Otherwise each selected
        ' record's flg is cleared first and the operation is registered as delete plus add, or as
        ' delete only when ecnt is 0.
        If SEL_SP(0) = 0 Then
            JOURNAL_PUT("DRC", -1, 1)      '###080 追加
            Call UNDO_REG_ADD(1)             'UNDO登録
        Else
            For d1 = 1 To SEL_SP(0)
                For d2 = SEL_SP(d1) To SEL_EP(d1)
                    ' IID 9 records jump: d2 is set one before R(0), so the loop continues at
                    ' R(0).
                    If TF_DT(d2).IID = 9 Then '+++ 0608 +++
                        d2 = TF_DT(d2).R(0) - 1
                    Else
                        DataSetLibrary.DataSet.ActiveBoardFile().Tfdt.Setflg(d2, 0)
                    End If
                Next d2
            Next d1
            If ecnt > 0 Then
                JOURNAL_PUT("DRC", SEL_SP(0), 1)      '###080 追加
                Call UNDO_REG_DELADD(SEL_SP(0), 1)
            Else
                JOURNAL_PUT("DRC", SEL_SP(0), -1)      '###080 追加
                Call UNDO_REG_DEL(SEL_SP(0))
            End If
        End If
        ' RP_TBL(0) passes the written range to CDISP_BLOCK for redraw, and
        ' TFDT_UPDATE_SW(Surface) is set to 1.
        RP_TBL(0).P(0) = 0
        RP_TBL(0).P(1) = DO_ST(1)
        RP_TBL(0).P(2) = DO_EN(1)
        Call CDISP_BLOCK(0, 1, 0, 0, 0)
        TFDT_UPDATE_SW(Surface) = 1
        Exit Sub                    'LY抜け

        'エラー処理
TFDT_BDRCERR_set_Error:                     '***
        Resume Next
    End Sub


    ''' <summary>
    ''' Appends s; the array grows by one element per call.
    ''' </summary>
    Private Sub SetText(ByRef s As String)      'メッセージバッファの追加
        ReDim Preserve txtPrm(txtLine)
        txtPrm(txtLine) = s
        txtLine = txtLine + 1
    End Sub


    ''' <summary>
    ''' Moves each pending result in exe(0) to exe(1) and marks exe(0) empty (-1) again, for the
    ''' DRCP and DRC2 tables; entries whose exe(0) is already -1 keep their exe(1).
    ''' </summary>
    Private Sub SetResult()                  '結果表示行の設定
        Dim i As Short

        'ポイントDRC
        For i = 0 To prno(1) - 1
            If FILE_LYOUT.DRCP(i).exe(0) <> -1 Then
                FILE_LYOUT.DRCP(i).exe(1) = FILE_LYOUT.DRCP(i).exe(0)
                FILE_LYOUT.DRCP(i).exe(0) = -1
            End If
        Next
        'スタックDRC
        For i = 0 To prno(2) - 1
            If FILE_LYOUT.DRC2(i).exe(0) <> -1 Then
                FILE_LYOUT.DRC2(i).exe(1) = FILE_LYOUT.DRC2(i).exe(0)
                FILE_LYOUT.DRC2(i).exe(0) = -1
            End If
        Next
        '領域にDRC
        For i = 0 To prno(3) - 1

        Next
    End Sub
    ''' <summary>
    ''' Keeps the group header chkInhibit(Index) consistent: checking a bottom box checks the
    ''' header; unchecking it clears the header only when the top box, and for group 3 also the
    ''' inner and inner-negative boxes, are unchecked. inhibit stops the header's own handler from
    ''' copying its state back onto the row boxes.
    ''' </summary>
    Private Sub chkBottom_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkBottom.CheckStateChanged
        If IsInitializing Then Exit Sub
        Dim Index As Short = chkBottom.GetIndex(eventSender)
        On Error Resume Next
        If inhibit Then Exit Sub

        inhibit = True
        If chkBottom(Index).CheckState Then
            chkInhibit(Index).CheckState = System.Windows.Forms.CheckState.Checked
        Else
            If chkTop(Index).CheckState = System.Windows.Forms.CheckState.Unchecked Then
                If Index = 3 Then
                    If chkInner(Index).CheckState = System.Windows.Forms.CheckState.Unchecked And chkInnerNega(Index).CheckState = System.Windows.Forms.CheckState.Unchecked Then
                        chkInhibit(Index).CheckState = System.Windows.Forms.CheckState.Unchecked
                    End If
                Else
                    chkInhibit(Index).CheckState = System.Windows.Forms.CheckState.Unchecked
                End If
            End If
        End If
        inhibit = False
        cmdExec.Focus()

    End Sub
    ''' <summary>
    ''' A header change is copied to every box of its group, including inner and inner-negative for
    ''' group 3, the only group that has them. The copies raise events that return early because
    ''' inhibit is set.
    ''' </summary>
    Private Sub chkInhibit_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkInhibit.CheckStateChanged
        If IsInitializing Then Exit Sub
        Dim Index As Short = chkInhibit.GetIndex(eventSender)
        On Error Resume Next
        If inhibit Then Exit Sub

        inhibit = True
        chkTop(Index).CheckState = chkInhibit(Index).CheckState
        chkBottom(Index).CheckState = chkInhibit(Index).CheckState

        If Index = 3 Then
            chkInner(Index).CheckState = chkInhibit(Index).CheckState
            chkInnerNega(Index).CheckState = chkInhibit(Index).CheckState
        End If
        inhibit = False
        cmdExec.Focus()

    End Sub
    ''' <summary>
    ''' Same rule for the inner box of group 3: the header is cleared only when top, bottom and
    ''' inner-negative are all unchecked.
    ''' </summary>
    Private Sub chkInner_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkInner.CheckStateChanged
        If IsInitializing Then Exit Sub
        Dim Index As Short = chkInner.GetIndex(eventSender)
        On Error Resume Next
        If inhibit Then Exit Sub

        inhibit = True
        If chkInner(Index).CheckState Then
            chkInhibit(Index).CheckState = System.Windows.Forms.CheckState.Checked
        Else
            If chkTop(Index).CheckState = System.Windows.Forms.CheckState.Unchecked And
                    chkBottom(Index).CheckState = System.Windows.Forms.CheckState.Unchecked And chkInnerNega(Index).CheckState = System.Windows.Forms.CheckState.Unchecked Then
                chkInhibit(Index).CheckState = System.Windows.Forms.CheckState.Unchecked
            End If
        End If
        inhibit = False
        cmdExec.Focus()

    End Sub
    ''' <summary>
    ''' Same rule for the inner-negative box: the header is cleared only when top, bottom and inner
    ''' are all unchecked.
    ''' </summary>
    Private Sub chkInnerNega_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkInnerNega.CheckStateChanged
        If IsInitializing Then Exit Sub
        Dim Index As Short = chkInnerNega.GetIndex(eventSender)
        On Error Resume Next
        If inhibit Then Exit Sub

        inhibit = True
        If chkInnerNega(Index).CheckState Then
            chkInhibit(Index).CheckState = System.Windows.Forms.CheckState.Checked
        Else
            If chkTop(Index).CheckState = System.Windows.Forms.CheckState.Unchecked And
                chkBottom(Index).CheckState = System.Windows.Forms.CheckState.Unchecked And chkInner(Index).CheckState = System.Windows.Forms.CheckState.Unchecked Then

                chkInhibit(Index).CheckState = System.Windows.Forms.CheckState.Unchecked
            End If
        End If
        inhibit = False
        cmdExec.Focus()

    End Sub
    ''' <summary>
    ''' Mirror of the bottom handler for the top box.
    ''' </summary>
    Private Sub chkTop_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkTop.CheckStateChanged
        If IsInitializing Then Exit Sub
        Dim Index As Short = chkTop.GetIndex(eventSender)
        On Error Resume Next
        If inhibit Then Exit Sub

        inhibit = True
        If chkTop(Index).CheckState Then
            chkInhibit(Index).CheckState = System.Windows.Forms.CheckState.Checked
        Else
            If chkBottom(Index).CheckState = System.Windows.Forms.CheckState.Unchecked Then
                If Index = 3 Then
                    If chkInner(Index).CheckState = System.Windows.Forms.CheckState.Unchecked And chkInnerNega(Index).CheckState = System.Windows.Forms.CheckState.Unchecked Then
                        chkInhibit(Index).CheckState = System.Windows.Forms.CheckState.Unchecked
                    End If
                Else
                    chkInhibit(Index).CheckState = System.Windows.Forms.CheckState.Unchecked
                End If
            End If
        End If
        inhibit = False
        cmdExec.Focus()

    End Sub
    ''' <summary>
    ''' Closing runs frmDRC_FormClosed, which stores the rows.
    ''' </summary>
    Private Sub cmdClose_ClickEvent(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdClose.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Marks each error layer 1 to 255 as having no range; elaySet then fills the layers in use.
    ''' Index 0 is not touched.
    ''' </summary>
    Private Sub elayInit()
        Dim i As Short
        For i = 1 To 255
            elayBgn(i) = -1
        Next
    End Sub

    ''' <summary>
    ''' Records the TF_DT range of layer j, SP to EP - 1; an empty layer (SP &gt;= EP) stays at -1.
    ''' When the last record is IID 10, the range end is taken from that record's R(0) instead.
    ''' </summary>
    Private Sub elaySet(ByRef j As Short)
        If TF_IX(j).SP >= TF_IX(j).EP Then Exit Sub

        elayBgn(j) = TF_IX(j).SP
        elayEnd(j) = TF_IX(j).EP - 1
        If TF_DT(elayEnd(j)).IID = 10 Then
            elayEnd(j) = TF_DT(elayEnd(j)).R(0)
        End If
    End Sub

    ''' <summary>
    ''' Builds SEL_SP and SEL_EP from the runs of records with flg 1 inside layer j's range;
    ''' SEL_SP(0) holds the number of runs and entries 1 to n their start and end. Example: flags 1,
    ''' 1, 0, 1 at indices 100 to 103 give two runs, 100 to 101 and 103 to 103.
    ''' </summary>
    Private Sub elaySel(ByRef j As Short)
        Dim i As Integer
        Dim flgpre As Short

        ReDim SEL_SP(1)
        ReDim SEL_EP(1)

        SEL_SP(0) = 0
        ' A layer without a range leaves the selection empty.
        If elayBgn(j) = -1 Then Exit Sub

        flgpre = -1
        For i = elayBgn(j) To elayEnd(j)
            ' IID 9 jumps: the loop resumes at R(0), skipping the records in between.
            If TF_DT(i).IID = 9 Then
                i = TF_DT(i).R(0) - 1
            ElseIf flgpre <> TF_DT(i).flg Then
                Select Case TF_DT(i).flg
                    Case 1
                        SEL_SP(0) = SEL_SP(0) + 1
                        ReDim Preserve SEL_SP(SEL_SP(0))
                        ReDim Preserve SEL_EP(SEL_SP(0))
                        SEL_SP(SEL_SP(0)) = i
                    Case 0
                        If flgpre = 1 Then
                            SEL_EP(SEL_SP(0)) = i - 1
                        End If
                End Select
                flgpre = TF_DT(i).flg
            End If
        Next
        ' After a normal end of the loop i is one past elayEnd, so an open run closes at the last
        ' index.
        If flgpre = 1 Then
            SEL_EP(SEL_SP(0)) = i - 1
        End If
    End Sub

    ''' <summary>
    ''' Empties the selection so later writes clear no records.
    ''' </summary>
    Private Sub elayClrSel()
        ReDim SEL_SP(1)
        ReDim SEL_EP(1)
        SEL_SP(0) = 0
    End Sub

    ''' <summary>
    ''' Adds RT to the running total EN unless either is negative: a negative RT replaces EN, and
    ''' once EN is negative it stays. Example: EN 0 with RT 5 gives 5; RT -3 then gives -3; RT 7
    ''' after that leaves -3.
    ''' </summary>
    Private Sub SetEN(ByRef RT As Integer, ByRef EN As Integer)
        If RT < 0 Then
            EN = RT
        ElseIf EN >= 0 Then
            EN = EN + RT
        End If
    End Sub

    ''' <summary>
    ''' Sets F when RT is non-zero (errors found or the buffer filled); F is never cleared here, so
    ''' it accumulates over a run. er -1 and -2 show their messages and make the result False, which
    ''' stops the run.
    ''' </summary>
    Private Function Check(ByRef RT As Integer, ByRef F As Boolean, ByRef er As Integer, ByRef hd As String) As Boolean
        Dim ch As String = ""
        Check = True

        If RT <> 0 Then
            F = True
        End If

        If er <> 0 Then
            Select Case er
                Case -1
                    ch = ResourcesGetString(2097)
                Case -2
                    ch = ResourcesGetString(2546)
            End Select

            MsgBox(ch, MsgBoxStyle.Exclamation, hd)
            Check = False
        End If
    End Function

    ''' <summary>
    ''' Runs the inhibit check. Only menu mode 107 does work: the rows are validated and stored,
    ''' each enabled row runs ExecINH on the planes its side allows, and its label shows the total
    ''' or a no-error text. flg turns True when any run found something, which selects the final
    ''' prompt.
    ''' </summary>
    Private Sub cmdExec_ClickEvent(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdExec.Click
        Dim F As Integer
        Dim frccnt As Integer
        Dim flg As Boolean
        Dim hd As String
        Dim i, p1 As Short
        Dim sl() As Short
        Dim j As Short
        Dim ip As Integer
        Dim chk As Boolean
        Dim cnt As Integer
        Dim ss As String
        Dim SigClrs() As SigClr
        Dim stk(1) As Short

        ' sl marks the planes carrying a layer with flg 1 and POJ 2; only indices 1 to 64 are
        ' cleared before filling.
        ReDim sl(64)
        ReDim SigClrs(-1)

        Dim sc(-1) As PRecTbl
        ReDim sc(0)
        sc(0).clr = 0

        Select Case FileLyoutModule.MENU_code
            Case 101
                Exit Sub
            Case 107
                If Not CheckParam(1) Then Exit Sub
                SetParam()
                hd = ResourcesGetString(5369)
                flg = False
                frccnt = -1
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
                Array.Clear(sl, 1, 64)
                For i = 1 To 255       'ポイントDRC中の実行済み面を取得
                    If TF_IX(i).flg = 1 And TF_IX(i).POJ = 2 Then sl(TF_IX(i).PNo) = 1
                Next i

                ' Error layer ranges are taken once, before any row runs, so the records existing
                ' at that moment are the ones selected for deletion.
                Call elayInit()
                For i = 0 To 11
                    If flgChkINH(i) Then
                        p1 = layErrINH(i)
                        Call elaySet(p1)
                    End If
                Next

                chk = True
                For i = 0 To 11             '禁止面指定の存在する層数分ＤＲＣをループする

                    lblInhibit(i).Text = ""
                    If flgChkINH(i) Then

                        ' frccnt becomes 0 for each enabled row, so it stays -1 only when no row
                        ' is enabled.
                        frccnt = 0                   '山単位ＤＲＣ
                        If i <> 9 Then
                            stk(0) = 0 : ip = 0    '配置禁止用のマスクに"ﾗﾝﾄﾞ&ﾎｰﾙ"を使用する
                        Else
                            stk(0) = 1 : ip = 1    '内層面ネガのとき、配置禁止用のマスクに"ﾗﾝﾄﾞ"を使用する
                        End If

                        ' Plane filter: rows 0, 2, 4, 6 and 10 run only on the first plane, rows
                        ' 1, 3, 5, 7 and 11 only on the last; row 8 runs on inner planes not
                        ' marked in sl, row 9 only on inner planes marked in sl.
                        For j = 1 To PL_TBL(0).PNo - 1          '該当する座標系数分ＤＲＣをループする
                            If i = 0 Or i = 2 Or i = 4 Or i = 6 Or i = 10 Then
                                If j <> 1 Then
                                    Continue For
                                End If
                            ElseIf i = 1 Or i = 3 Or i = 5 Or i = 7 Or i = 11 Then
                                If j <> PL_TBL(0).PNo - 1 Then
                                    Continue For
                                End If
                            ElseIf i = 8 Or i = 9 Then
                                If j = 1 Or j = PL_TBL(0).PNo - 1 Then
                                    Continue For
                                End If
                                If i = 8 Then
                                    If sl(j) = 1 Then   '実行済み面はスキップ
                                        Continue For
                                    End If
                                Else
                                    If sl(j) = 0 Then   'ネガ面で可能なＤＲＣのため、未実行面のチェック
                                        Continue For
                                    End If
                                End If
                            End If

                            ' Selects the records on the row's error layer so the write inside
                            ' ExecINH clears them.
                            p1 = layErrINH(i)
                            Call elaySel(p1)

                            ' stk(1) is 5 for rows 6, 7, 8, 10 and 11 and 0 for the rest.
                            If i > 5 And i <> 9 Then
                                stk(1) = 5                      '配置禁止チェックで内層面ネガマスクはＤＲＣを禁止する
                            Else
                                stk(1) = 0
                            End If

                            Select Case i
                                Case 0, 1
                                    p1 = 0                      '属性０部品面
                                Case 2, 3
                                    p1 = 3                      '属性３半田面
                                Case 4, 5
                                    p1 = 4                      '属性４内層一面
                                Case 6, 7, 8, 9
                                    p1 = 1                      '属性１内層多面
                                Case 10, 11
                                    p1 = 2                      '属性２内層全面
                            End Select

                            ' ExecINH writes its errors and clears the selection; the selection is
                            ' then emptied so it cannot be applied twice.
                            cnt = ExecINH(j, stk, p1, F, layErrINH(i), ip)
                            Call elayClrSel()
                            chk = Check(cnt, flg, F, hd)

                            If Not chk Then GoTo errp

                            ' Once a run on this layer wrote errors, its range is dropped, so
                            ' further runs on the same layer only add records.
                            If cnt <> 0 Then
                                elayBgn(layErrINH(i)) = -1
                            End If
                            Call SetEN(cnt, frccnt)
                        Next j

' A failing Check ends both loops.
errp:

                        If Not chk Then Exit For

                        ' Example: two planes returning 3 and 4 show " 7" in red; a negative total
                        ' shows its absolute value followed by text 5985.
                        If frccnt <> 0 Then
                            lblInhibit(i).ForeColor = System.Drawing.Color.Red
                            ss = Str(Math.Abs(frccnt))
                            If frccnt < 0 Then ss &= ResourcesGetString(5985)
                            lblInhibit(i).Text = ss
                        Else
                            lblInhibit(i).ForeColor = System.Drawing.Color.Black
                            lblInhibit(i).Text = ResourcesGetString(6868)
                        End If
                    End If
                Next i
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
                ' frccnt is -1 only if no row was enabled; anything else becomes 0. The prompt
                ' then shows message 3 when errors were found, otherwise message 4, which gives
                ' text 1567 after a run and 4389 when nothing ran.
                If frccnt <> -1 Then
                    frccnt = 0
                End If
                If flg Then
                    DispMsg(3, 0)
                Else
                    DispMsg(4, frccnt)
                End If
            Case 102
            Case 103
            Case 104
            Case 105
            Case 106
        End Select
    End Sub

    ''' <summary>
    ''' Imports the twelve rows from a chosen .VAL file. The board's current ValValues are saved
    ''' under their own name, the chosen file is loaded, the row arrays are copied, the saved
    ''' scenario is loaded back, and the copies are written to the arrays and shown in the controls.
    ''' </summary>
    Private Sub CmdPGet_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdPGet.Click
        On Error GoTo CmdPGet_Err      '確認
        Dim work As Common.DialogUtility.OpenFileDialogEX
        Dim i As Short
        Dim X As Integer
        Dim layErrVAD(11) As Short
        Dim layErrSW(11) As Short
        Dim GapChkINHk(11) As Single

        Dim Scenario As String

        Scenario = DataSetLibrary.DataSet.ActiveBoardFile().ValValues.Name
        DataSetLibrary.DataSet.ActiveBoardFile().ValValues.Save(Scenario)

        work = New Common.DialogUtility.OpenFileDialogEX
        With work
            .FileName = ""
            .InitialDirectory = Common.PathUtility.SYS_DIR
            .CheckFileExists = True
            .CheckPathExists = True
            .ShowReadOnly = False
            .DefaultExt = "VAL"
            .Title = ResourcesGetString(5367) + ResourcesGetString(2262) + ResourcesGetString(7404)
            .Filter = ResourcesGetFilter(5367) + ResourcesGetFilter(2262) + "|*.val"
            .ShowDialog()
            DataSetLibrary.DataSet.ActiveBoardFile().ValValues.Load(.FileName)
        End With

        ' From here on any error skips to the next statement.
        On Error Resume Next
        For i = 0 To 11
            layErrVAD(i) = layErrINH(i)                   '現在変数のセーブ
            layErrSW(i) = flgChkINH(i)
            GapChkINHk(i) = clrChkINH(i)
        Next i

        ' Reloading the scenario comes after the copy, so the form keeps the values present right
        ' after the chosen file was loaded.
        DataSetLibrary.DataSet.ActiveBoardFile().ValValues.Load(Scenario)
        For i = 0 To 11
            layErrINH(i) = layErrVAD(i)
            flgChkINH(i) = layErrSW(i)
            clrChkINH(i) = GapChkINHk(i)

            ' Rows whose layer is not in the list get no selection.
            If llyid(layErrINH(i)) <> 0 Then
                cmbInhibit(i).SelectedIndex = llyid(layErrINH(i)) - 1
            Else
                cmbInhibit(i).SelectedIndex = -1
            End If
            Select Case i
                Case 0, 1
                    If i = 0 Then
                        chkTop(0).CheckState = flgChkINH(i)
                        SetValue(txtGap(0), clrChkINH(i))
                    Else
                        chkBottom(0).CheckState = flgChkINH(i)
                    End If
                    ' The Or keeps the header checked when any row of the group is on.
                    chkInhibit(0).CheckState = chkInhibit(0).CheckState Or flgChkINH(i)
                Case 2, 3
                    If i = 2 Then
                        chkTop(1).CheckState = flgChkINH(i)
                        SetValue(txtGap(1), clrChkINH(i))
                    Else
                        chkBottom(1).CheckState = flgChkINH(i)
                    End If
                    chkInhibit(1).CheckState = chkInhibit(1).CheckState Or flgChkINH(i)
                Case 4, 5
                    If i = 4 Then
                        chkTop(2).CheckState = flgChkINH(i)
                        SetValue(txtGap(2), clrChkINH(i))
                    Else
                        chkBottom(2).CheckState = flgChkINH(i)
                    End If
                    chkInhibit(2).CheckState = chkInhibit(2).CheckState Or flgChkINH(i)
                Case 6, 7, 8, 9
                    Select Case i
                        Case 6
                            chkTop(3).CheckState = flgChkINH(i)
                            SetValue(txtGap(3), clrChkINH(i))
                        Case 7
                            chkBottom(3).CheckState = flgChkINH(i)
                        Case 8
                            chkInner(3).CheckState = flgChkINH(i)
                        Case 9
                            chkInnerNega(3).CheckState = flgChkINH(i)
                    End Select
                    chkInhibit(3).CheckState = chkInhibit(3).CheckState Or flgChkINH(i)
                Case 10, 11
                    If i = 10 Then
                        chkTop(4).CheckState = flgChkINH(i)
                        SetValue(txtGap(4), clrChkINH(i))
                    Else
                        chkBottom(4).CheckState = flgChkINH(i)
                    End If
                    chkInhibit(4).CheckState = chkInhibit(4).CheckState Or flgChkINH(i)
            End Select
        Next i
        Exit Sub

CmdPGet_Err:
        ' Error 2 leaves at once; every other error resumes with the next statement.
        If Err.Number = 2 Then Exit Sub
        If Erl() = 100 Then
            X = 0
            Resume Next
        End If
        Resume Next
    End Sub
    ''' <summary>
    ''' Builds the menu 107 layout at run time: control-array elements are loaded and stacked so
    ''' that row i of lblBase, cmbInhibit and lblInhibit lines up with the check box of row i, then
    ''' the stored rows are shown and the form is sized and centred on its owner.
    ''' </summary>
    Private Sub frmDRC_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Dim i, j As Short
        Dim ch As String
        ' Handlers ignore events until loading ends.
        IsInitializing = True
        On Error GoTo display_err
        frmDRC_InitString()
        Call SetCharset(Me)
        Call MENU_NAME_DISP()
        Call MSG_DISP(999)
        inhibit = False
        mxno = 10
        Me.Height = 1000

        Select Case FileLyoutModule.MENU_code
            Case 101
            Case 107

                ' Header labels 1 to 3 are placed in one line to the right of label 0.
                For i = 1 To 3                            '# # # INHBASE # # #
                    lblInh(i).Top = lblInh(i - 1).Top
                    lblInh(i).Left = lblInh(i - 1).Left + lblInh(i - 1).Width
                Next
                '抑止面ベースラベル
                lblBase(0).Top = lblInh(0).Top + lblInh(0).Height
                lblBase(0).Left = lblInh(0).Left + 168
                '禁止領域抑止面名称及びクリアランス表示用ベース
                lblInhBase(0).Top = lblBase(0).Top
                lblInhBase(0).Left = lblInh(0).Left
                '禁止領域抑止面ギャップ用ベース
                lblGapBase(0).Top = lblInh(1).Top + lblInh(1).Height
                lblGapBase(0).Left = lblInh(1).Left
                '禁止領域エラー出力層
                cmbInhibit(0).Top = lblInh(2).Top + lblInh(2).Height
                cmbInhibit(0).Left = lblInh(2).Left
                '禁止領域エラー出力チェック
                lblInhibit(0).Top = lblInh(3).Top + lblInh(3).Height
                lblInhibit(0).Left = lblInh(3).Left
                ' Rows 1 to 11 are stacked under row 0, each at the previous row's top plus its
                ' height.
                For i = 1 To 11
                    'ラベル
                    lblBase.Load(i)
                    lblBase(i).Top = lblBase(i - 1).Top + lblBase(i - 1).Height
                    lblBase(i).Left = lblBase(i - 1).Left
                    lblBase(i).Visible = True

                    'コンボボックス
                    cmbInhibit.Load(i)
                    cmbInhibit(i).Top = cmbInhibit(i - 1).Top + cmbInhibit(i - 1).Height
                    cmbInhibit(i).Left = cmbInhibit(i - 1).Left
                    cmbInhibit(i).Visible = True

                    'エラー出力チェック
                    lblInhibit.Load(i)
                    lblInhibit(i).Top = lblInhibit(i - 1).Top + lblInhibit(i - 1).Height
                    lblInhibit(i).Left = lblInhibit(i - 1).Left
                    lblInhibit(i).Visible = True
                Next

                '部品面
                chkTop.Load(0)
                ' Top boxes sit on rows 0, 2, 4, 6 and 10, bottom boxes on 1, 3, 5, 7 and 11,
                ' inner on 8 and inner-negative on 9, matching the row mapping of CheckParam and
                ' SetParam.
                chkTop(0).Top = lblBase(0).Top + 2
                chkTop(0).Left = lblBase(0).Left + 2
                chkTop(0).Visible = True
                chkTop(0).BringToFront()
                '半田面
                chkTop.Load(1)
                chkTop(1).Top = lblBase(2).Top + 2                                  '### 2009.01.28
                chkTop(1).Left = lblBase(2).Left + 2
                chkTop(1).Visible = True
                chkTop(1).BringToFront()
                ''内層面
                chkTop.Load(2)
                chkTop(2).Top = lblBase(4).Top + 2
                chkTop(2).Left = lblBase(4).Left + 2
                chkTop(2).Visible = True
                chkTop(2).BringToFront()

                '内層多面
                chkTop.Load(3)
                chkTop(3).Top = lblBase(6).Top + 2
                chkTop(3).Left = lblBase(6).Left + 2
                chkTop(3).Visible = True
                chkTop(3).BringToFront()

                'レーザー穴用
                chkTop.Load(4)
                chkTop(4).Top = lblBase(10).Top + 2
                chkTop(4).Left = lblBase(10).Left + 2                           '## 2017.09.11 END
                chkTop(4).Visible = True
                chkTop(4).BringToFront()


                chkBottom.Load(0)
                chkBottom(0).Top = lblBase(1).Top + 2
                chkBottom(0).Left = lblBase(1).Left + 2
                chkBottom(0).Visible = True
                chkBottom(0).BringToFront()

                chkBottom.Load(1)
                chkBottom(1).Top = lblBase(3).Top + 2
                chkBottom(1).Left = lblBase(3).Left + 2
                chkBottom(1).Visible = True
                chkBottom(1).BringToFront()

                chkBottom.Load(2)
                chkBottom(2).Top = lblBase(5).Top + 2
                chkBottom(2).Left = lblBase(5).Left + 2
                chkBottom(2).Visible = True
                chkBottom(2).BringToFront()

                chkBottom.Load(3)
                chkBottom(3).Top = lblBase(7).Top + 2
                chkBottom(3).Left = lblBase(7).Left + 2
                chkBottom(3).Visible = True
                chkBottom(3).BringToFront()
                chkBottom.Load(4)
                chkBottom(4).Top = lblBase(11).Top + 2                  '## 2017.09.11 追加
                chkBottom(4).Left = lblBase(11).Left + 2
                chkBottom(4).Visible = True
                chkBottom(4).BringToFront()
                '＋／4/20
                chkInner.Load(3)
                chkInner(3).Top = lblBase(8).Top + 2
                chkInner(3).Left = lblBase(8).Left + 2
                chkInner(3).Visible = True
                chkInner(3).BringToFront()
                chkInnerNega.Load(3)
                chkInnerNega(3).Top = lblBase(9).Top + 2
                chkInnerNega(3).Left = lblBase(9).Left + 2
                chkInnerNega(3).Visible = True
                chkInnerNega(3).BringToFront()


                ' Five group cells; group 3 covers four rows (6 to 9) while the others cover two,
                ' so its header and gap cells are doubled in height.
                For i = 1 To 4
                    lblInhBase.Load(i)
                    lblInhBase(i).Top = lblInhBase(i - 1).Top + lblInhBase(i - 1).Height
                    lblInhBase(i).Left = lblInhBase(i - 1).Left
                    lblInhBase(i).Visible = True
                    If i = 3 Then lblInhBase(i).Height = lblInhBase(i).Height * 2

                    lblGapBase.Load(i)
                    lblGapBase(i).Top = lblGapBase(i - 1).Top + lblGapBase(i - 1).Height
                    lblGapBase(i).Left = lblGapBase(i - 1).Left
                    lblGapBase(i).Visible = True
                    If i = 3 Then lblGapBase(i).Height = lblGapBase(i).Height * 2
                Next

                For i = 0 To 4                            '# # # INHSEL # # # 
                    chkInhibit(i).Top = lblInhBase(i).Top + 4
                    chkInhibit(i).Left = lblInhBase(i).Left + 4
                    txtGap.Load(i)
                    txtGap(i).Visible = True
                    txtGap(i).BringToFront()
                    ' Centres the gap box vertically in its cell, plus a 4-pixel margin.
                    txtGap(i).Top = lblGapBase(i).Top + (lblGapBase(i).Height - txtGap(i).Height) / 2 + 4
                    txtGap(i).Left = lblGapBase(i).Left + 4
                Next

                lblPrompt(1).Width = lblInh(0).Width + lblInh(1).Width + lblInh(2).Width + lblInh(3).Width
                lblPrompt(1).Top = lblInhBase(4).Top + lblInhBase(4).Height + 8
                lblPrompt(1).Left = lblInhBase(4).Left

                fraInhibit.Top = 16
                fraInhibit.Left = 16
                fraInhibit.Width = lblPrompt(1).Left + lblPrompt(1).Width
                fraInhibit.Height = lblPrompt(1).Top + lblPrompt(1).Height          '# # # PROMPT # # #

                For i = 0 To 11
                    cmbInhibit(i).Items.Clear()
                Next

                ' llyid is rebuilt from the layer names: each name's number (SplitGet's result
                ' read with Val) maps to its 1-based list position, and every name goes into all
                ' twelve lists, so index i - 1 means the same layer in every combo.
                For i = 0 To 255
                    llyid(i) = 0
                Next

                For i = 1 To SOU_NO_MAX
                    ch = ACT_SOU_NAME(i)
                    ch = Common.StringUtility.SplitGet(ch, ":")
                    llyid(Val(ch)) = i
                    For j = 0 To 11
                        cmbInhibit(j).Items.Add(ACT_SOU_NAME(i))
                    Next
                Next

                For i = 0 To 11
                    ' Shows the stored rows, each layer selected through llyid.
                    If llyid(layErrINH(i)) <> 0 Then
                        cmbInhibit(i).SelectedIndex = llyid(layErrINH(i)) - 1
                    Else
                        cmbInhibit(i).SelectedIndex = -1
                    End If
                    Select Case i
                        Case 0, 1
                            If i = 0 Then
                                chkTop(0).CheckState = flgChkINH(i)
                                SetValue(txtGap(0), clrChkINH(i))
                            Else
                                chkBottom(0).CheckState = flgChkINH(i)
                            End If
                            chkInhibit(0).CheckState = chkInhibit(0).CheckState Or flgChkINH(i)
                        Case 2, 3
                            If i = 2 Then
                                chkTop(1).CheckState = flgChkINH(i)
                                SetValue(txtGap(1), clrChkINH(i))
                            Else
                                chkBottom(1).CheckState = flgChkINH(i)
                            End If
                            chkInhibit(1).CheckState = chkInhibit(1).CheckState Or flgChkINH(i)
                        Case 4, 5
                            If i = 4 Then
                                chkTop(2).CheckState = flgChkINH(i)
                                SetValue(txtGap(2), clrChkINH(i))
                            Else
                                chkBottom(2).CheckState = flgChkINH(i)
                            End If
                            chkInhibit(2).CheckState = chkInhibit(2).CheckState Or flgChkINH(i)
                        Case 6, 7, 8, 9
                            Select Case i
                                Case 6
                                    chkTop(3).CheckState = flgChkINH(i)
                                    SetValue(txtGap(3), clrChkINH(i))
                                Case 7
                                    chkBottom(3).CheckState = flgChkINH(i)
                                Case 8
                                    chkInner(3).CheckState = flgChkINH(i)
                                Case 9
                                    chkInnerNega(3).CheckState = flgChkINH(i)
                            End Select
                            chkInhibit(3).CheckState = chkInhibit(3).CheckState Or flgChkINH(i)
                        Case 10, 11
                            If i = 10 Then
                                chkTop(4).CheckState = flgChkINH(i)
                                SetValue(txtGap(4), clrChkINH(i))
                            Else
                                chkBottom(4).CheckState = flgChkINH(i)
                            End If
                            chkInhibit(4).CheckState = chkInhibit(4).CheckState Or flgChkINH(i)
                    End Select
                    ' Kept so frmDRC_FormClosed can tell whether any clearance changed.
                    clrSave(i) = clrChkINH(i)
                Next i

                Me.Text = ResourcesGetString(5370)
                fraInhibit.Visible = True

                '実行・閉じるボタン
                cmdExec.Top = fraInhibit.Top
                cmdExec.Left = fraInhibit.Left + fraInhibit.Width + 8

                cmdClose.Top = cmdExec.Top + cmdExec.Height + 8
                cmdClose.Left = cmdExec.Left

                cmdPGet.Top = cmdClose.Top + cmdClose.Height * 2
                cmdPGet.Left = cmdExec.Left
                cmdErrDel.Top = cmdPGet.Top + cmdPGet.Height + 8
                cmdErrDel.Left = cmdExec.Left

                Me.ClientSize = New System.Drawing.Size(cmdExec.Right + 16, fraInhibit.Bottom + 16)

                Me.Location = New System.Drawing.Point(Owner.Location.X + (Owner.Width - Me.Width) / 2, Owner.Location.Y + (Owner.Height - Me.Height) / 2)

        End Select
        ' Pairs with MENU_LOCK_OFF in frmDRC_FormClosed.
        Call MENU_LOCK_ON()
        IsInitializing = False

        Exit Sub

display_err:
        ' Layout errors are skipped and loading continues.
        Resume Next
    End Sub
    ''' <summary>
    ''' On close in mode 107 the dialog values are stored with SetParam and journaled; MapAll runs
    ''' only when some clearance differs from its value at load. The menu code is then reset to 999.
    ''' </summary>
    Private Sub frmDRC_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Dim i As Short

        Select Case FileLyoutModule.MENU_code
            Case 101
            Case 107
                Call SetParam()
                Call JOURNAL_PUT(ResourcesGetString(5367), -1, -1)      '###080 追加

                For i = 0 To 11
                    ' Exit For leaves i at the first changed row; without a change the loop ends
                    ' with i = 12.
                    If clrSave(i) <> clrChkINH(i) Then Exit For
                Next
                If i <= 11 Then
                    Call MapAll()
                End If

        End Select

        MENU_LOCK_OFF()
        FileLyoutModule.MENU_code = 999               'メニューコードの初期化

        Call MENU_NAME_DISP()
        Call MSG_DISP(999)
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

    End Sub
    Private Sub txtGap_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtGap.Enter
        Dim Index As Short = txtGap.GetIndex(eventSender)
        SelValue(txtGap(Index))
    End Sub
    ''' <summary>
    ''' Enter moves focus to the next enabled gap box, wrapping from 4 to 0, and is consumed so it
    ''' is not typed.
    ''' </summary>
    Private Sub txtGap_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtGap.KeyPress
        Dim ni As Short
        Dim Index As Short = txtGap.GetIndex(eventSender)

        If eventArgs.KeyChar = ControlChars.Cr Then
            ni = Index
            Do
                ni = (ni + 1) Mod 5
            Loop While txtGap(ni).Enabled = False
            txtGap(ni).Focus()
            eventArgs.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' A negative value is replaced by the group's stored clearance. Otherwise the value is stored
    ''' for every row of the group; text Val cannot read becomes 0 and is accepted.
    ''' </summary>
    Private Sub txtGap_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtGap.Leave
        Dim Index As Short = txtGap.GetIndex(eventSender)
        If Not ChkValue(txtGap(Index)) Then
            Select Case Index
                Case 0
                    SetValue(txtGap(Index), clrChkINH(0))
                Case 1
                    SetValue(txtGap(Index), clrChkINH(2))
                Case 2
                    SetValue(txtGap(Index), clrChkINH(4))
                Case 3
                    SetValue(txtGap(Index), clrChkINH(6))
                Case 4
                    SetValue(txtGap(Index), clrChkINH(10))
            End Select
            Exit Sub
        End If

        Select Case Index
            Case 0
                clrChkINH(0) = Val(txtGap(Index).Text)
                clrChkINH(1) = clrChkINH(0)
            Case 1
                clrChkINH(2) = Val(txtGap(Index).Text)
                clrChkINH(3) = clrChkINH(2)
            Case 2
                clrChkINH(4) = Val(txtGap(Index).Text)
                clrChkINH(5) = clrChkINH(4)
            Case 3
                clrChkINH(6) = Val(txtGap(Index).Text)
                clrChkINH(7) = clrChkINH(6)
                clrChkINH(8) = clrChkINH(6)
                clrChkINH(9) = clrChkINH(6)
            Case 4
                clrChkINH(10) = Val(txtGap(Index).Text)
                clrChkINH(11) = clrChkINH(10)
        End Select
    End Sub


    ''' <summary>
    ''' Only negatives fail; empty or non-numeric text counts as 0 and passes.
    ''' </summary>
    Private Function ChkValue(ByRef obj As System.Windows.Forms.TextBox) As Boolean
        If Val(obj.Text) < 0 Then
            ChkValue = False
        Else
            ChkValue = True
        End If
    End Function
    '**********************************************************************************************
    Private Sub SetValue(ByRef obj As System.Windows.Forms.TextBox, ByRef V As Single)
        ' Every clearance box shows its value in the GDS0 format.
        obj.Text = Common.StringUtility.GDS0(V)
    End Sub

    Private Sub frmDRC_InitString()
        ' Captions come from resources; a failing assignment is skipped.
        On Error Resume Next

        Me.Text = ResourcesGetString(2232)
        cmdClose.Text = ResourcesGetString(6511)
        cmdExec.Text = ResourcesGetString(4360)
        cmdPGet.Text = ResourcesGetString(2283)

        ToolTip1.SetToolTip(Me.cmdPGet, ResourcesGetString(2283))


        '# # # INHSEL # # #
        chkInhibit(2).Text = ResourcesGetString(7153)
        chkInhibit(1).Text = ResourcesGetString(6593)
        chkInhibit(4).Text = ResourcesGetString(2315)
        chkInhibit(3).Text = ResourcesGetString(2244)      '# # # INHBASE # # #
        chkInhibit(0).Text = ResourcesGetString(6468)
        lblInh(1).Text = ResourcesGetString(1832)
        lblInh(0).Text = ResourcesGetString(5366)
        lblInh(3).Text = ResourcesGetString(5515)
        lblInh(2).Text = ResourcesGetString(1574)

        chkTop(0).Text = ResourcesGetString(6399)
        chkBottom(0).Text = ResourcesGetString(3745)
        chkInner(0).Text = ResourcesGetString(3468)
        chkInnerNega(0).Text = ResourcesGetString(11000)

        cmdErrDel.Text = ResourcesGetString(9414)
        ToolTip1.SetToolTip(Me.cmdErrDel, ResourcesGetString(9414))
    End Sub

    ''' <summary>
    ''' Lets the user type a layer number into a combo: digits, backspace and code 16 pass, other
    ''' keys are discarded. Enter looks the number up among the items and shows the matching item;
    ''' bad or unknown input shows a message and restores au.
    ''' </summary>
    Private Sub cmbInhibit_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cmbInhibit.KeyPress
        Dim j As Short
        Dim i As Integer = cmbInhibit.GetIndex(sender)
        Dim st, v1, v2 As Short
        Dim ch As String
        Dim Work As Integer
        Work = AscW(e.KeyChar)
        On Error GoTo cmbInhibit_KeyPress_Err

        ' Remembers a full entry so rejected input can be undone.
        If InStr(1, cmbInhibit(i).Text, ":") > 1 Then  '選択された文字列処理 # # #
            au = cmbInhibit(i).Text
        End If

        Select Case Work
            Case 8          'BackSpace
            Case 16         'Ctrl
            Case 48 To 57   '0 - 9
            Case 13         '決定ボタン

                ' The number part may have at most three characters: a ':' after position 4, or a
                ' text longer than 3 without ':', is rejected. A full entry is cut back to its
                ' number first.
                j = VB.InStr(1, cmbInhibit(i).Text, ":")
                If j > 4 Then GoTo INPUTERR
                If j > 1 Then cmbInhibit(i).Text = VB.Left(cmbInhibit(i).Text, j - 1)         '編集して決定されたとき # # #
                If cmbInhibit(i).Text.Length > 3 And InStr(1, cmbInhibit(i).Text, ":") < 2 Then GoTo INPUTERR
                v1 = Val(cmbInhibit(i).Text)


                ' Range 0 to 255, the layer numbers llyid covers.
                If Not Common.CaseUtility.Range(v1, 0, 255) Then GoTo INPUTERR    '範囲チェック # # #
                ' Example: v1 = 7 matches the first item whose part before ':' (or whole text,
                ' when it has no ':') reads 7.
                For st = 0 To cmbInhibit(i).Items.Count - 1                                  '判定のとき # # #
                    ch = VB6.GetItemString(cmbInhibit(i), st)
                    j = VB.InStr(1, ch, ":")
                    If j < 2 Then
                        v2 = Val(ch)
                    Else
                        v2 = Val(VB.Left(ch, j - 1))
                    End If

                    If v1 = v2 Then
                        cmbInhibit(i).Text = ch
                        Exit Sub
                    End If

                Next

                ch = ResourcesGetString(4741)           '該当データなし
                MsgBox(ch, MsgBoxStyle.OkOnly, ResourcesGetString(1562))
                cmbInhibit(i).Text = au '' 2012.09.05追加
                Application.DoEvents()
                cmbInhibit(i).Focus()

            Case Else
                e.Handled = True
        End Select
        Exit Sub

INPUTERR:
        ch = ResourcesGetString(4557)           '入力エラー
        MsgBox(ch, MsgBoxStyle.OkOnly, ResourcesGetString(1562))
        cmbInhibit(i).Text = au '' 2012.09.05追加
        Application.DoEvents()
        cmbInhibit(i).Focus()
        Exit Sub

cmbInhibit_KeyPress_Err:                    '***
        ' Any runtime error shows its text.
        MsgBox(ErrorToString(), MsgBoxStyle.OkOnly, ResourcesGetString(6143))
    End Sub

#Region "###### 以下　delete error ######"
    ''' <summary>
    ''' Deletes the error records on the error layers of the enabled rows after confirmation. Each
    ''' layer is listed once in the prompt, and Str gives each number a leading space, so layers 3
    ''' and 12 give " 3 12".
    ''' </summary>
    Private Sub cmdErrDel_Click(sender As Object, e As EventArgs) Handles cmdErrDel.Click
        Dim dp, j As Integer
        Dim ch, ms As String
        Dim p1 As Short

        Call elayInit()
        For j = 0 To 11
            If flgChkINH(j) Then
                dp = layErrINH(j)
                ' Layer 0 is skipped; a layer is set up once, when it has records.
                If dp <> 0 Then
                    If elayBgn(dp) = -1 Then
                        p1 = dp
                        Call elaySet(p1)
                        dp = p1
                    End If
                End If
            End If
        Next
        ch = ""
        ms = ResourcesGetString(11002)   'タイトル
        For j = 1 To 255
            If elayBgn(j) <> -1 Then ch &= Str(j)
        Next
        If ch = "" Then
            ch = ResourcesGetString(11003)
            MsgBox(ch, MsgBoxStyle.Exclamation, ms) '削除するエラー層がない
            Exit Sub
        End If

        ch = ResourcesGetString(11004) & vbCrLf & "(" & ch & " )" & vbCrLf & ResourcesGetString(11005)
        If MsgBox(ch, MsgBoxStyle.Question Or MsgBoxStyle.YesNo, ms) = MsgBoxResult.No Then Exit Sub

        ' No new errors: each layer's flagged records are selected and TFDT_BDRCERR_set is called
        ' with a count of 0, so it only clears them and registers the deletion; DREED needs one
        ' element since it is not read.
        ReDim DREED(0)
        For j = 1 To 255
            If elayBgn(j) <> -1 Then
                p1 = j
                Call elaySel(p1)
                ' The ByRef round trip leaves j unchanged because elaySel does not assign its
                ' argument.
                j = p1

                p1 = j
                Call TFDT_BDRCERR_set(DREED, 0, p1)
                j = p1
            End If
        Next
        DREED = Nothing
        Call elayClrSel()
    End Sub

#End Region

End Class
