' Drives the design-rule check screen's group filter, the button states during a run, and the
' background run itself, and tracks which records of each error table are selected. bgStart
' launches bgWorker with a mode, then pumps the message loop and polls the native progress
' counters until RunWorkerCompleted stores the result in WorKRt. Drawing of work_dw is held off
' from the start until the worker completes or is disposed. The error-table helpers share elayBgn
' and elayEnd, so elayInit must run before elaySet, and elaySel reads the ranges they leave to
' fill SEL_SP and SEL_EP.
Imports Common
Imports Common.Parts.CommandBase
Imports Common.CommonDlg
Imports Common.DrcMessage
Imports Common.TblAccess
Imports DataSetLibrary.FilePackage.BoadFileModule
Imports Microsoft.VisualBasic.Compatibility
Imports System.ComponentModel

Partial Public Class formDRC2
    Inherits System.Windows.Forms.Form

    '-----------------------------------------------------------------------------
    '   要素チェック
    '-----------------------------------------------------------------------------

#Enable Warning BC42309 ' XML コメントの param タグの変数 名 と対応していません 
#Enable Warning BC42309 ' XML コメントの param タグの変数 名 と対応していません 

    ' チェックスキップ用

    Private ReadOnly Property GetGDTPanel As Panel
        Get
            ' The first child control of the check tab is taken as the panel.
            Return Me.GetGDRCTab.Controls.Item(0)
        End Get
    End Property


    ''' <summary>
    ''' チェックボックスイベント基幹
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub CheckGroup_CheckedChanged(sender As Object, e As EventArgs) Handles CheckGroup_0.CheckedChanged, CheckGroup_1.CheckedChanged, CheckGroup_2.CheckedChanged, CheckGroup_3.CheckedChanged, CheckGroup_4.CheckedChanged, CheckGroup_5.CheckedChanged


        '全てセットされた時だけクリア
        Dim index As Integer = CheckGroup.IndexOf(CType(sender, CheckBox))

        ' Index 0 is the all-groups box. Setting Checked in code raises CheckedChanged again, so
        ' unchecking box 0 here re-enters this handler for index 0, which finds this box checked
        ' and refreshes once more.
        If index <> 0 Then
            If CheckGroup(index).Checked Then
                CheckGroup(0).Checked = False
            End If
            CheckGroup_ChengeDisp()
        Else
            If CheckGroup(index).Checked Then
                For i = 1 To CheckGroup.Count - 1 'セットしたのが全てだったとき、他をオフ
                    CheckGroup(i).Checked = False
                Next
            Else
                ' Unchecking box 0 with no group box checked re-checks it, so unchecking box 0
                ' alone cannot leave every box off; that re-check re-enters the checked branch
                ' above.
                For i = 1 To CheckGroup.Count - 1 'セットしたのが全てだったとき、他をオフ
                    If CheckGroup(i).Checked Then
                        CheckGroup_ChengeDisp()
                        Return
                    End If
                Next
                CheckGroup(index).Checked = True
            End If
            CheckGroup_ChengeDisp()
        End If

    End Sub


    Private Sub CheckGroup_ChengeDisp()


        Me.Refresh()
        ' Layout is suspended so that toggling many tabs lays out the panel once, on ResumeLayout.
        Pnl_CheckList.SuspendLayout()

        'チェック内容に合わせてセット
        For TabCnt As Integer = 1 To prno(3)
            ' DRC3GroupTyp maps each check tab, 1 to prno(3), to its group box; a tab is shown
            ' when box 0 or its own group box is checked, e.g. a tab of group 2 is hidden while
            ' only box 3 is on.
            Dim index As Integer = DRC3GroupTyp(TabCnt)
            Dim flg As Boolean
            If CheckGroup(0).Checked = True Or CheckGroup(index).Checked = True Then
                flg = True
            Else
                flg = False
            End If
            GetGDRCTab.VISI(TabCnt, flg)

        Next
        Pnl_CheckList.ResumeLayout()
    End Sub

    ''' <summary>
    ''' チェック実行ボタンと閉じるボタンこのチェック以外
    ''' </summary>
    ''' <param name="enabled"></param>
    ''' <remarks></remarks>
    Private Sub Exec_ChangeEnabled(enabled As Boolean)
        ' BtAr and BtAr2 are fixed at True and False, so chk_svia is disabled under BDRCType 2,
        ' and the add, delete, up, down and chk_svia controls are disabled under BDRCType 3,
        ' whatever enabled is; any other BDRCType leaves those five as they were.
        Dim BtAr As Boolean = True           ' True
        Dim BtAr2 As Boolean = False

        '「実行」ボタン使用不可
        If enabled Then
            'チェックOFF(cmdExec)
            cmdExec.Text = ResourcesGetString(4364) '("実行") Unicode追加 2007 08/01
        Else
            '実行中(cmdExec)
            cmdExec.Text = ResourcesGetString(1828) '("中止") Unicode追加 2007 08/0
        End If

        ' cmdExec is not disabled here; while a check runs only its caption changes to the stop
        ' text.
        cmdClose.Enabled = BtAr And enabled
        cmdGet.Enabled = BtAr And enabled
        cmdPut.Enabled = BtAr And enabled
        cmdSave.Enabled = BtAr And enabled

        btnAllCheck.Enabled = BtAr And enabled
        btnAllUnCheck.Enabled = BtAr And enabled
        '-- 2012/10/01
        Select Case mdlPTN_Input.BDRCType
            Case 1
                'チェック中
                cmdAdd.Enabled = BtAr And enabled
                cmdDel.Enabled = BtAr And enabled
                cmdUp.Enabled = BtAr And enabled
                cmdDown.Enabled = BtAr And enabled
                chk_svia.Enabled = BtAr And enabled
            Case 2
                'チェック中
                cmdAdd.Enabled = BtAr And enabled
                cmdDel.Enabled = BtAr And enabled
                cmdUp.Enabled = BtAr And enabled
                cmdDown.Enabled = BtAr And enabled
                chk_svia.Enabled = BtAr2 And enabled
            Case 3
                'チェック中
                cmdAdd.Enabled = BtAr2 And enabled
                cmdDel.Enabled = BtAr2 And enabled
                cmdUp.Enabled = BtAr2 And enabled
                cmdDown.Enabled = BtAr2 And enabled
                chk_svia.Enabled = BtAr2 And enabled
        End Select
    End Sub

    ''
    ''   止めない処理
    ''       @param  [i]arg   Long 処理モード
    Private Function bgStart(ByVal arg As Integer) As Integer

        '描画しない
        work_dw.Disp.SafeDraw = True

        ' The completion handler is raised on this UI thread through the message loop, so it runs
        ' inside DoEvents below and replaces 99999 with the check's result, or -1 on error or
        ' cancellation.
        bgWorker.RunWorkerAsync(arg)
        WorKRt = 99999
        While bgWorker.IsBusy = True

            ' Keeps the form responsive and refreshes the progress display about every 10 ms until
            ' the worker finishes.
            Call ViewProgressBar()
            My.Application.DoEvents()
            System.Threading.Thread.Sleep(10)
        End While

        Return WorKRt

    End Function

    ''' <summary>
    ''' Clears SafeDraw if the worker is disposed, so drawing is not left off.
    ''' </summary>
    Private Sub bgWorker_Disposed(sender As Object, e As EventArgs) Handles bgWorker.Disposed
        '描画する
        work_dw.Disp.SafeDraw = False

    End Sub


    '      処理モード  0:レイヤ間DRCチェック
    '                  1:レイヤ内と単体DRCチェック
    Private Sub bgWorker_DoWork(sender As Object, e As DoWorkEventArgs) Handles bgWorker.DoWork


        ' Runs on the worker thread and reads the form's fields set before bgStart. Modes 0 and 2
        ' pass the _1 and _2 parameter sets with zero clip and counts, and mode 2 still passes
        ' _svia1. Mode 1 takes gap and DCD from DRCP(_id1). Mode 3 uses the separate entry with
        ' DPPSP and Lay3. Any other mode leaves e.Result as Nothing, which CInt turns into 0 on
        ' completion.
        Select Case CInt(e.Argument)
            Case 0
                'レイヤ間DRCチェック
                e.Result = DataSetLibrary.DataSet.Instance().CppFacade.CppDrcChkBatch(DPP(0), _gap1, _dcd1, 0, 0, _area1, 0, _sig1, _svia1)
            Case 1
                ''レイヤ内と単体DRCチェック
                e.Result = DataSetLibrary.DataSet.Instance().CppFacade.CppDrcChkBatch(DPP(0), DRCP(_id1).gap, DRCP(_id1).DCD, _Clip1, _narea1, _area1, _nsig1, _sig1, _svia1)

            Case 2
                'レイヤ間DRCチェック
                e.Result = DataSetLibrary.DataSet.Instance().CppFacade.CppDrcChkBatch(DPP(0), _gap2, _dcd2, 0, 0, _area2, 0, _SIG2, _svia1)
            Case 3
                ' １レイヤ間DRCチェック
                e.Result = DataSetLibrary.DataSet.Instance().CppFacade.CppDrcChkBachkSp(DPPSP, Lay3)
        End Select
    End Sub

    ''
    ''  経過表示
    ''
    Private Sub bgWorker_ProgressChanged(sender As Object, e As ProgressChangedEventArgs) Handles bgWorker.ProgressChanged
        lbl_item.Text = ""
        ' Only the item bar is updated here; ViewProgressBar also sets it from the native
        ' counters.
        pgs_item.Value = e.ProgressPercentage
    End Sub

    Private Sub bgWorker_RunWorkerCompleted(sender As Object, e As RunWorkerCompletedEventArgs) Handles bgWorker.RunWorkerCompleted

        lbl_item.Text = ""
        ' An exception thrown in DoWork, or a cancellation, gives -1, which bgStart returns to its
        ' caller.
        If e.Error Is Nothing AndAlso Not e.Cancelled Then
            WorKRt = CInt(e.Result)
        Else
            WorKRt = -1
        End If
        ' A final poll so that the bars show the end state of the check.
        Call ViewProgressBar()

        '描画する
        work_dw.Disp.SafeDraw = False

    End Sub

    Private Sub ViewProgressBar()
        Dim mx1 As Integer
        Dim mx2 As Integer
        Dim vl As Integer

        ' Channel 0 gives the item bar's maximum and value. Channel 1 gives a second maximum and
        ' value for the label, e.g. mx1=200, mx2=12, vl=5 shows 5/12. The label is written only
        ' when channel 0 reports a nonzero maximum.
        Call DataSetLibrary.DataSet.Instance().CppFacade.CppDrcPgs_Get(0, mx1, vl)

        pgs_item.Maximum = mx1
        pgs_item.Value = vl

        Call DataSetLibrary.DataSet.Instance().CppFacade.CppDrcPgs_Get(1, mx2, vl)

        If mx1 <> 0 Then
            lbl_item.Text = vl & "/" & mx2
        End If

        ' pgs_total is not set here, so this label only mirrors what the caller has put on that
        ' bar.
        lbl_total.Text = pgs_total.Value & "/" & pgs_total.Maximum

    End Sub

    ' What elaySet and elaySel read in a record: IID 9 links on to the record R(0) (the layer's
    ' records go on there), and flg 1 marks a record in use.
    Private Enum TBL_HEAD
        HEAD_U = 9
    End Enum
    Private Enum sdATTR
        ATR_SELED = 1
    End Enum

    Private Sub elayInit()

        ' -1 marks a table with no element range; elaySet keeps it for an empty table, and elaySel
        ' then returns an empty selection.
        For i As Integer = 0 To errcol
            elayBgn(i) = -1
        Next i

    End Sub
    '''
    '''   要素スタート設定
    '''       @param  [i]j    Short   ﾃｰﾌﾞﾙindex
    Private Sub elaySet(ByRef j As Short)
        Dim i As Integer

        ' The table's records are SP to EP-1.
        If TF_IX(j).SP >= TF_IX(j).EP Then
            Exit Sub    '  空のとき書かない
        End If
        elayBgn(j) = TF_IX(j).SP
        i = TF_IX(j).EP - 1
        ' When the last record is an IID 9 head, the range ends at the record it links to, e.g.
        ' SP=10, EP=20 and record 19 with R(0)=25 give elayBgn 10 and elayEnd 25.
        If TF_DT(i).IID = TBL_HEAD.HEAD_U Then
            i = TF_DT(i).R(0)   '  領域部は先頭にリンクナンバーあり
        End If
        elayEnd(j) = i

    End Sub
    '''
    '''   要素選択
    '''       @param  j   ﾃｰﾌﾞﾙindex
    Private Sub elaySel(ByRef j As Short)
        Dim i As Integer
        Dim s, p1, p2 As Short

        ' SEL_SP(0) holds the run count. Entries 1 to count hold each selected run's first index,
        ' and the same slot of SEL_EP holds its last index.
        SEL_SP = New Single(1) {}
        SEL_EP = New Single(1) {}

        SEL_SP(0) = 0
        If elayBgn(j) = -1 Then Exit Sub

        s = -1
        For i = elayBgn(j) To elayEnd(j)
            ' Setting i to R(0)-1 makes Next resume at the linked record, skipping the head and
            ' the records in between.
            If TF_DT(i).IID = TBL_HEAD.HEAD_U Then
                '  ｺﾝﾄﾛｰﾙ部
                i = TF_DT(i).R(0) - 1
                Continue For
            End If
            ' s holds the previous flag, so only changes of flag are acted on, and a stretch of
            ' flag 1 records opens one entry.
            If s = TF_DT(i).flg Then
                Continue For
            End If
            Select Case TF_DT(i).flg
                Case sdATTR.ATR_SELED
                    SEL_SP(0) = SEL_SP(0) + 1
                    ReDim Preserve SEL_SP(SEL_SP(0))
                    ReDim Preserve SEL_EP(SEL_SP(0))
                    SEL_SP(SEL_SP(0)) = i
                Case 0
                    If s = 1 Then   '  ON-->OFF
                        SEL_EP(SEL_SP(0)) = i - 1
                    End If
            End Select
            s = TF_DT(i).flg
        Next i
        ' After a normal finish i is elayEnd+1, so a run still open closes at elayEnd. Example:
        ' flags 0,1,1,0,1 on records 5 to 9 give SEL_SP {2,6,9}, with SEL_EP ending the runs at 7
        ' and 9.
        If s = 1 Then   '  ON-->OFF
            SEL_EP(SEL_SP(0)) = i - 1
        End If

    End Sub

    Private Sub elayClrSel()

        ' Gives the same empty selection that elaySel starts from, with count 0 in SEL_SP(0).
        SEL_SP = New Single(1) {}
        SEL_EP = New Single(1) {}

        SEL_SP(0) = 0

    End Sub

End Class
