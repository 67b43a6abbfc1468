' Handles the pin-swap and part commands of the net editing form: listing swap groups, loading a
' bank (台帳) file, printing a swap-group report, deleting parts by reference range, and the final
' confirmation that saves and ends the program. Most commands follow one pattern. A button handler
' forwards its index to a *_Sub routine, which disables panels F1, F11, F14 and F2 while a pop-up
' frame (F25, F26, F27 or Fpartdell) is shown, and the matching return path enables them again.
' The net table NetDef.ONet(1..NetDef.Dcnt) is the shared state, and its PSWAPG field holds the
' swap group, with 255 printed as prohibited. Edits set NetDef.Hflg so that Cmd1_Click knows to
' check, sort and save before it writes its result files and exits.
Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility
Imports Common.UpgradeUtility

Partial Friend Class Netmain
    Inherits System.Windows.Forms.Form

#Region "Windows フォーム デザイナで生成されたコード "
#End Region

#Region "Syuturyoku"

    ''' <summary>
    ''' Index 0 opens the swap-group frame F25, 1 asks for a bank file and opens F26, and 2 and 3
    ''' load the PCname2.BNK table into BK_Tbl and list its part names in F27; nothing happens while
    ''' NetDef.Tend is below 1 or Kexe is set.
    ''' </summary>
    Private Sub PinSwapList_Sub(ByVal Index As Integer)
        ' With Resume Next, a failing dialog or file read falls through to the following
        ' statements instead of stopping the routine.
        On Error Resume Next

        If NetDef.Tend < 1 Then Exit Sub
        If Kexe Then Exit Sub

        Dim j, HTGcnt, Flg As Short
        Dim i As Integer

        Dim w_str, w_fname As String
        Dim tmpFilter As String
        Dim objOFd As Common.DialogUtility.OpenFileDialogEX

        '交換分類をリストする
        If Index = 0 Then
            ' HTGcnt starts as 1 (no group found) and drops to 0 at the first net with a nonzero
            ' PSWAPG; when Dcnt is 0 the loop never runs and the message is shown.
            HTGcnt = 1
            For j = 1 To NetDef.Dcnt
                If NetDef.ONet(j).PSWAPG = 0 Then
                Else
                    HTGcnt = 0
                    Exit For
                End If
            Next j
            If HTGcnt Then
                VB.MsgBox(ResourcesGetString(8498), VB.MsgBoxStyle.OkOnly, ResourcesGetString(1562))
                Exit Sub
            End If
            Reset_Renamed()

            F1.Enabled = False
            F11.Enabled = False
            F14.Enabled = False
            F2.Enabled = False

            F25.Top = Lb5(0).Top
            ' F25's left edge is F2's left plus the label offset, added in twips and converted
            ' back to pixels.
            F25.Left = CInt(VB6.TwipsToPixelsX(CDbl(VB6.PixelsToTwipsX(F2.Left) + VB6.PixelsToTwipsX(Lb5(0).Left))))
            F25.Visible = True
            Exit Sub

        ElseIf Index = 1 Then

            BankFnm(0).Text = ""

            tmpFilter = ResourcesGetFilter(8510)

            objOFd = New Common.DialogUtility.OpenFileDialogEX
            objOFd.Filter = tmpFilter
            objOFd.FileName = ""
            objOFd.CheckFileExists = True
            objOFd.CheckPathExists = True
            objOFd.ShowReadOnly = False
            objOFd.Title = ResourcesGetString(8506)

            objOFd.ShowDialog()
            If objOFd.FileName = "" Then Exit Sub

            BankFnm(0).Text = objOFd.FileName
            ToolTip1.SetToolTip(BankFnm(0), objOFd.FileName)

            ' Kinsi_CLR is cleared each time a new bank file is picked, so clearing prohibited
            ' codes on import must be chosen again.
            Kinsi_CLR.Checked = False

            F1.Enabled = False
            F11.Enabled = False
            F14.Enabled = False
            F2.Enabled = False

            F26.Top = Lb1(2).Top
            F26.Left = F2.Left
            F26.Visible = True
            Exit Sub

            '交換分類をリストする
        ElseIf Index = 2 Then

            ' The record count comes from the file size: with 100-byte records a 600-byte file
            ' gives i = 600/100 - 1 = 5, the last index, so BK_Tbl becomes 0..5 and BKcnt holds 5.
            w_fname = PCname2 & ".BNK"
            i = 0
            i = Common.FileUtility.GetFileSize(w_fname, -1)

            ' Resizing to one element first gives Len(BK_Tbl(0)) an element to measure, and a file
            ' shorter than one record is rejected.
            Common.ReDim_UTILITY.DoReDim(BK_Tbl, 0, False)
            If i < Len(BK_Tbl(0)) Then
                VB.MsgBox(ResourcesGetString(8513), VB.MsgBoxStyle.OkOnly, ResourcesGetString(1562))
                Exit Sub
            End If
            i = CInt((i / Len(BK_Tbl(0))) - 1)
            BKcnt = CShort(i)

            Common.ReDim_UTILITY.DoReDim(BK_Tbl, i, False)

            DataSetLibrary.DataSet.ActiveBoardFile().Bnk.LoadWork(w_fname, BK_Tbl) '交換ﾃｰﾌﾞﾙ読込み
            F1.Enabled = False
            F11.Enabled = False
            F14.Enabled = False
            F2.Enabled = False

            F27.Top = Lb5(0).Top
            F27.Left = CInt(VB6.TwipsToPixelsX(CDbl(VB6.PixelsToTwipsX(F2.Left) + VB6.PixelsToTwipsX(Lb3(0).Left))))
            F27.Visible = True

            SSCommand9(2).Visible = True

            ' This list starts with a header line, so List1 index k is the k-th distinct part name
            ' here, while in Index 3 index 0 is already a part name.
            List1.Items.Clear()
            List1.Items.Add(ResourcesGetString(8514))

            ' A name is added only when it differs from the previous entry, so duplicates collapse
            ' only when adjacent: parts A, A, B, A give A, B, A.
            Flg = 0
            w_str = ""
            For j = 0 To CShort(i)
                If w_str <> Trim(BK_Tbl(j).part) Then
                    w_str = Trim(BK_Tbl(j).part)
                    Flg += 1
                    List1.Items.Add(w_str)
                End If
            Next j
            ' Clearing BK_Name and BK_Flg leaves no part selected; Index 3 sets BK_Flg to 1
            ' instead.
            BK_Name = ""
            BK_Flg = 0
            Exit Sub

        ElseIf Index = 3 Then

            '交換分類をリストする
            w_fname = PCname2 & ".BNK"
            i = 0
            ' Same loading steps as Index 2, except that BK_Flg becomes 1, SSCommand9(2) is hidden
            ' and no header line is listed.
            i = CInt(FileLen(w_fname)) 'JIS:4468 LINUX対応

            Common.ReDim_UTILITY.DoReDim(BK_Tbl, 0, False)
            If i < Len(BK_Tbl(0)) Then
                VB.MsgBox(ResourcesGetString(8513), VB.MsgBoxStyle.OkOnly, ResourcesGetString(1562))
                Exit Sub
            End If
            BK_Flg = 1
            i = CInt((i / Len(BK_Tbl(0))) - 1)
            BKcnt = CShort(i)

            Common.ReDim_UTILITY.DoReDim(BK_Tbl, i, False)

            DataSetLibrary.DataSet.ActiveBoardFile().Bnk.LoadWork(w_fname, BK_Tbl) '交換ﾃｰﾌﾞﾙ読込み
            F1.Enabled = False
            F11.Enabled = False
            F14.Enabled = False
            F2.Enabled = False

            F27.Top = Lb5(0).Top
            ' Here the offsets are added directly in pixels, without the twip conversion Index 2
            ' uses.
            F27.Left = F2.Left + Lb3(0).Left
            F27.Visible = True

            SSCommand9(2).Visible = False

            List1.Items.Clear()
            w_str = ""
            For j = 0 To CShort(i)
                If w_str <> Trim(BK_Tbl(j).part) Then
                    w_str = Trim(BK_Tbl(j).part)
                    List1.Items.Add(w_str)
                End If
            Next j
            BK_Name = ""

        End If

    End Sub
#End Region

#Region "ｷｰ入力"
    ''' <summary>
    ''' When NetDef.Hflg shows edits and the user agrees, runs the checks, sorts and saves; then
    ''' writes Henkou.txt ("1" if saved, "0" otherwise), deletes netinter.txt, stores Npara in
    ''' NetPara.prm and ends the application. Declining the duplicate prompt or OnePointCK returning
    ''' True leaves without writing anything and keeps the program running.
    ''' </summary>
    Private Sub Cmd1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Cmd1.Click
        '確定
        On Error GoTo L9
        Dim mess As String

        If Kexe Then Exit Sub

        Click_Renamed = 0
        Reset_Renamed()

        mess = "0"

        If NetDef.Hflg Then '打抜編集・保存
            '打抜の確認
            If VB.MsgBox(ResourcesGetString(2119), VB.MsgBoxStyle.YesNo, ResourcesGetString(5359)) = VB.MsgBoxResult.Yes Then
                If Daburi(0) Then
                    If VB.MsgBox(ResourcesGetString(5488), VB.MsgBoxStyle.YesNo, ResourcesGetString(5359)) = VB.MsgBoxResult.No Then Exit Sub
                End If


                Call DTchck() '座標の単位　ご確認ください

                ' A True result aborts before saving, so the user can correct the data and confirm
                ' again.
                If OnePointCK() Then
                    Exit Sub
                End If

                ' With Keyin at 0 the nets are always sorted; otherwise sorting happens only if
                ' the user agrees.
                If Keyin = 0 Then
                    Call Netsort(CShort(0))
                Else
                    If VB.MsgBox(ResourcesGetString(2115), VB.MsgBoxStyle.YesNo, ResourcesGetString(5359)) = VB.MsgBoxResult.Yes Then
                        Call Netsort(CShort(0))
                    End If
                End If

                '中間データを保存
                Call NetDef.DiskSave()

                mess = "1"

                '面付プランの台帳の変更があったか？
                If BNK_DEL Then

                End If

            End If
        End If


        Dim Ref As String
        Ref = Common.PathUtility.PUT_DIR & "Henkou.txt"

        ' The old file is deleted first so Henkou.txt holds only the current mess value.
        Common.FileUtility.FileDelete(Ref)
        Call Common.FileUtility.ReportWriter(Ref, mess)
        '外形座標による追加中間データの消去
        Call Common.FileUtility.FileDelete(Common.PathUtility.PUT_DIR & "netinter.txt")

        '情報ファイルｾｰﾌﾞ
        Ref = String.Concat(Common.PathUtility.SYS_DIR, "NetPara.prm")

        Common.FileUtility.FileDelete(Ref)
        Call Common.FileUtility.BinaryPut(Of NetDef.Net_Para)(Ref, NetDef.Npara)
        '終了
        End
' Any error in the steps above resumes at the next statement, so a failed write still reaches End.
L9:
        Resume Next

    End Sub
#End Region
#Region "ｺﾏﾝﾄﾞ 10 ｲﾍﾞﾝﾄ"

    Private Sub _SSCommand10_0_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _SSCommand10_0.Click
        SSCommand10_Sub(0)
    End Sub

    Private Sub _SSCommand10_2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _SSCommand10_2.Click
        SSCommand10_Sub(2)
    End Sub
    Private Sub _SSCommand10_1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _SSCommand10_1.Click
        SSCommand10_Sub(1)
    End Sub
    Private Sub _SSCommand10_3_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _SSCommand10_3.Click
        SSCommand10_Sub(3)
    End Sub
    ''' <summary>
    ''' On bank frame F26, 3 closes the frame, 0 browses for a file without a filter, 1 passes the
    ''' named file to NetDef.Wpad, and 2 imports it through Bank_IN.
    ''' </summary>
    Private Sub SSCommand10_Sub(ByVal Index As Integer)
        '戻る

        On Error Resume Next

        Dim objOFd As Common.DialogUtility.OpenFileDialogEX
        Dim w_BKname As String

        If (Index = 3) Then
            F26.Visible = False
            F1.Enabled = True
            F11.Enabled = True
            F14.Enabled = True
            F2.Enabled = True

        ElseIf (Index = 0) Then

            objOFd = New Common.DialogUtility.OpenFileDialogEX
            objOFd.FileName = ""
            objOFd.CheckFileExists = True
            objOFd.CheckPathExists = True
            objOFd.ShowReadOnly = False
            objOFd.Title = ResourcesGetString(8486)

            objOFd.ShowDialog()
            If objOFd.FileName = "" Then Exit Sub

            BankFnm(0).Text = objOFd.FileName
            ToolTip1.SetToolTip(BankFnm(0), objOFd.FileName)


        ElseIf (Index = 1) Or (Index = 2) Then

            ' For 1 and 2 the name must be non-empty, the file must exist and hold at least one
            ' byte; each failure only shows a message.
            w_BKname = VB.Trim(BankFnm(0).Text)
            If w_BKname = "" Then
                VB.MsgBox(ResourcesGetString(3571), VB.MsgBoxStyle.OkOnly, ResourcesGetString(1562))
            Else
                If (Common.FileUtility.GetFileExists(w_BKname) = False) Then
                    VB.MsgBox(ResourcesGetString(4723), VB.MsgBoxStyle.OkOnly, ResourcesGetString(1562))
                    Exit Sub
                End If
                If CInt(Common.FileUtility.GetFileSize(w_BKname, -1)) < 1 Then
                    VB.MsgBox(ResourcesGetString(2347), VB.MsgBoxStyle.OkOnly, ResourcesGetString(1562))
                Else
                    If Index = 2 Then
                        '台帳取込

                        ' ｷﾘｺｿ部の打ち抜き指定がある場合、クリア指示があった場合、ここで再度クリアする
                        If Kinsi_CLR.Checked = True Then
                            Dim i As Integer
                            For i = 1 To NetDef.Dcnt
                                '"255"の場合には、そのコードを戻す
                                If NetDef.ONet(i).PSWAPG = 255 Then
                                    NetDef.ONet(i).PSWAPG = 0
                                End If
                            Next i
                            Call AllDisp()
                            NetDef.Hflg = 1
                        End If

                        ' Only a False result from Bank_IN closes F26 and reloads the bank table
                        ' with PinSwapList_Sub(2), which opens F27 with the part list; a True
                        ' result leaves F26 open.
                        If (Bank_IN() = False) Then
                            F26.Visible = False
                            F1.Enabled = True
                            F11.Enabled = True
                            F14.Enabled = True
                            F2.Enabled = True

                            Call PinSwapList_Sub(2)
                            '保存時に台帳ファイルを更新するためのフラグをセットする
                            NetDef.Hflg = 1
                            ' BNK_DEL is cleared here and tested later in Cmd1_Click.
                            BNK_DEL = 0
                        End If

                    Else
                        Call NetDef.Wpad(w_BKname)
                    End If
                End If
            End If

        End If

    End Sub
#End Region
#Region "Module ﾂｰ ﾌｪｲｽﾞ"

#Region "交換解除情報を更新"
    Private Sub _SSCommand4_0_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _SSCommand4_0.Click
        SSCommand4_Sub(0)
    End Sub
    Private Sub _SSCommand4_1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _SSCommand4_1.Click
        SSCommand4_Sub(1)
    End Sub
    ''' <summary>
    ''' Index 0 builds the swap-group report Work.txt and passes it to NetDef.Wpad; both indices
    ''' then close F25 and enable the panels, except that failed input checks exit early and keep
    ''' F25 open.
    ''' </summary>
    Private Sub SSCommand4_Sub(ByVal Index As Integer)
        '交換解除情報を更新

        Dim objReport As Common.FileUtility.ReportOut

        Dim ToPswap As Byte
        Dim j, Limit, Tmp3, Last, Flg As Integer
        Dim pjs, Point As Short
        Dim pln As PSWPARA
        Dim front_str, tmpfile, tmp2, tmp4, tan_str, PRN As String


        On Error GoTo L9

        If (Index = 0) Then
            ' Kanryou処理
            If (Not _Check1_0.Checked) And (Not _Check1_1.Checked) Then
                ' CHECKBOX未設定
                VB.MsgBox(ResourcesGetString(8501), VB.MsgBoxStyle.OkOnly, ResourcesGetString(1562))
                Exit Sub
            Else
                ' Check1_1 selects one group from T66: at most three characters and a value from 0
                ' to 250, where Val("12a") gives 12; a value of 0 leaves ToPswap at 0, which turns
                ' the group filter off.
                If _Check1_1.Checked Then
                    tmp4 = VB.Trim(T66.Text)
                    If tmp4 = "" Then
                        VB.MsgBox(ResourcesGetString(8483) & "(1-250)", VB.MsgBoxStyle.OkOnly, ResourcesGetString(1562))
                        Exit Sub
                    End If
                    If 3 < Len(tmp4) Then
                        VB.MsgBox(ResourcesGetString(8483) & "(1-250)", VB.MsgBoxStyle.OkOnly, ResourcesGetString(1562))
                        Exit Sub
                    End If
                    Tmp3 = CInt(VB.Val(tmp4))
                    If (Tmp3 < 0) Or (Tmp3 > 250) Then
                        VB.MsgBox(ResourcesGetString(8483) & "(1-250)", VB.MsgBoxStyle.OkOnly, ResourcesGetString(1562))
                        Exit Sub
                    End If
                    ToPswap = CByte(Tmp3)
                End If

                ' pjs is still 0 when T67 is empty, so the unknown-reference message appears only
                ' for a non-empty reference that no net carries.
                tmp4 = VB.Trim(T67.Text)
                If tmp4 <> "" Then
                    pjs = 1
                    For j = 1 To NetDef.Dcnt
                        If VB.Trim(NetDef.ONet(j).Ref) = tmp4 Then
                            pjs = 0
                            Exit For
                        End If
                    Next j
                End If
                If pjs <> 0 Then
                    VB.MsgBox(ResourcesGetString(4751), VB.MsgBoxStyle.OkOnly, ResourcesGetString(1562))
                    Exit Sub
                End If

                ' From here pjs is the next free 1-based slot in Pnet, sized for every net.
                pjs = 1
                ReDim Pnet(NetDef.Dcnt)

                For j = 1 To NetDef.Dcnt

                    ' Nets with PSWAPG 0 are never listed.
                    If NetDef.ONet(j).PSWAPG Then

                        If tmp4 = "" Then
                            '全具象でチェックを入れている項目を洗い出す
                        Else
                            If VB.Trim(NetDef.ONet(j).Ref) <> tmp4 Then GoTo NEXT_PSWAP
                        End If

                        '未チェックの時、既に割りあてられているデータはPass
                        If (Not _Check1_0.Checked) And NetDef.ONet(j).PSWAPG = 255 Then GoTo NEXT_PSWAP
                        '未チェックでない時、まだ割りあてられていないデータPass
                        If _Check1_0.Checked And NetDef.ONet(j).PSWAPG = 255 Then

                        Else
                            ' Any other group is listed only when Check1_1 is set and, if ToPswap
                            ' is nonzero, the group equals it.
                            If (Not _Check1_1.Checked) And NetDef.ONet(j).PSWAPG < 256 Then GoTo NEXT_PSWAP

                            If ToPswap Then
                                If ToPswap <> NetDef.ONet(j).PSWAPG Then GoTo NEXT_PSWAP
                            End If
                        End If

                        Pnet(pjs).Sig = VB.Trim(NetDef.ONet(j).Sig)
                        Pnet(pjs).Ref = VB.Trim(NetDef.ONet(j).Ref)
                        ' The ref2 and TAN2 keys from NetDef.Refcnv2 are used only for sorting;
                        ' the report prints the trimmed Ref and Tan.
                        Pnet(pjs).ref2 = NetDef.Refcnv2(NetDef.ONet(j).Ref)
                        Pnet(pjs).Tan = VB.Trim(NetDef.ONet(j).Tan)
                        Pnet(pjs).TAN2 = NetDef.Refcnv2(NetDef.ONet(j).Tan)
                        Pnet(pjs).Psw = NetDef.ONet(j).PSWAPG
                        pjs = CShort(pjs + 1)
                    End If
NEXT_PSWAP:
                Next j
                ' pjs turns from the next free slot into the entry count.
                pjs = CShort(pjs - 1)
                If pjs = 0 Then
                    VB.MsgBox(ResourcesGetString(7311), VB.MsgBoxStyle.OkOnly, ResourcesGetString(1562))
                    Exit Sub
                End If

                ' Comb sort: the gap shrinks by 1.3 each pass (10 entries give 7, 5, 3, 2, 1) and
                ' passes repeat at gap 1 until none swaps; order is ref2, then Psw, then TAN2.
                If pjs <> 1 Then
                    Limit = pjs
                    Do
                        Limit = CInt(Int(Limit / 1.3))
                        If Limit < 1 Then Limit = 1
                        Flg = 0
                        Last = pjs - Limit
                        For j = 1 To Last
                            Point = CShort(j + Limit)
                            '部品名
                            If Pnet(j).ref2 > Pnet(Point).ref2 Then
                                pln = Pnet(j)
                                Pnet(j) = Pnet(Point)
                                Pnet(Point) = pln
                                Flg += 1
                            Else
                                '配置
                                If Pnet(j).ref2 = Pnet(Point).ref2 Then
                                    If Pnet(j).Psw > Pnet(Point).Psw Then
                                        pln = Pnet(j)
                                        Pnet(j) = Pnet(Point)
                                        Pnet(Point) = pln
                                        Flg += 1
                                    Else
                                        '品番
                                        If Pnet(j).Psw = Pnet(Point).Psw Then
                                            If Pnet(j).TAN2 > Pnet(Point).TAN2 Then
                                                pln = Pnet(j)
                                                Pnet(j) = Pnet(Point)
                                                Pnet(Point) = pln
                                                Flg += 1
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        Next j
                    Loop Until (Flg = 0) And (Limit = 1)
                End If

                '*******  リストを作成する  *******************
                tmpfile = Trim(Common.PathUtility.TEMP_DIR & "Work.txt") '交換品名
                objReport = New Common.FileUtility.ReportOut(tmpfile, False)

                objReport.WriteLine(Space(10) & ResourcesGetString(8499) & "      [" & PCname & "]      " & NetDef.SetDate())
                objReport.WriteLine("")
                tmp2 = ""
                front_str = ""
                ' Entries with the same Ref share ref2 and are adjacent after sorting, so a
                ' "[Ref]" heading is written each time Ref changes.
                For j = 1 To pjs
                    If Pnet(j).Ref <> tmp2 Then
                        tmp2 = Pnet(j).Ref
                        objReport.WriteLine("[" & Pnet(j).Ref & "]")
                    End If
                    ' Sig is padded to 10 columns and Tan to 5, longer values get one space: Sig
                    ' "A1" gains 8 spaces, Tan "123" gains 2.
                    If Len(Pnet(j).Sig) < 10 Then
                        front_str = Pnet(j).Sig & Space(10 - Len(Pnet(j).Sig))
                    Else
                        front_str = Pnet(j).Sig & " "
                    End If
                    If Len(Pnet(j).Tan) < 5 Then
                        tan_str = Pnet(j).Tan & Space(5 - Len(Pnet(j).Tan))
                    Else
                        tan_str = Pnet(j).Tan & " "
                    End If
                    If Pnet(j).Psw = 255 Then
                        PRN = "禁止"
                    Else
                        PRN = Trim(Str(Pnet(j).Psw))
                    End If
                    objReport.WriteLine(Space(5) & front_str & tan_str & PRN)
                Next j
                objReport.Close()
                objReport.Dispose()

                Call NetDef.Wpad(tmpfile)
                ReDim Pnet(0)
            End If
        End If
        F25.Visible = False
        F1.Enabled = True
        F11.Enabled = True
        F14.Enabled = True
        F2.Enabled = True
        Exit Sub
L9:

        ' Error 53 (file not found) resumes silently; any other error is shown with its number and
        ' execution continues at the next statement.
        If Err.Number = 53 Then Resume Next
        Call VB.MsgBox(ResourcesGetString(8496) & VB.Err.Number & ": " & ErrorToString(), VB.MsgBoxStyle.OkOnly, ResourcesGetString(1562))
        Resume Next
    End Sub
#End Region


#End Region


#Region "パーツ交換"
    Private Sub _Cmd18_0_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Cmd18_0.Click
        Cmd18_Sub(0)
    End Sub
    Private Sub _Cmd18_1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Cmd18_1.Click
        Cmd18_Sub(1)
    End Sub
    ''' <summary>
    ''' Index 0 deletes every net whose reference lies in the range typed in Txt9; both indices then
    ''' enable F1 and F2 and hide Fpartdell.
    ''' </summary>
    Private Sub Cmd18_Sub(ByVal Index As Integer)
        Dim j, tcol, EndCol As Integer
        Dim Ipart_Tbl() As Short

        Dim pcs, tmp34, Flg, hukusuu As Short
        Dim tmps As Byte
        Dim refT9(1) As String
        Dim Moj1, Moj3, hitomozi, srcSig As String
        Dim Moj2(), Moj5(), Moj6() As String
        Dim ONet_Renamed() As NetDef.TNETPARA
        Moj1 = ""
        Moj3 = ""
        hitomozi = ""
        ReDim Moj2(1)
        ReDim Moj5(1)
        ReDim Ipart_Tbl(1)

        On Error Resume Next

        If (Index = 0) Then
            '交換名称を代入
            refT9(0) = VB.Trim(Txt9(0).Text)
            If refT9(0) = "" Then
                VB.MsgBox(ResourcesGetString(3827), VB.MsgBoxStyle.OkOnly, ResourcesGetString(1562))
                Txt9(0).Focus()
                Exit Sub
            End If

            '区切り枠
            NetDef.MojiSep(refT9(0), Moj2(0), Moj5(0))
            If Moj2(0) = "" Then
                VB.MsgBox(">>" & ResourcesGetString(3820), VB.MsgBoxStyle.OkOnly, ResourcesGetString(1562))
                Txt9(0).Focus()
                Exit Sub
            End If
            If Moj2(0) = "%" Then
                VB.MsgBox(">>" & ResourcesGetString(3820), VB.MsgBoxStyle.OkOnly, ResourcesGetString(1562))
                Txt9(0).Focus()
                Exit Sub
            End If

            '変更
            If VB.MsgBox(ResourcesGetString(4368), VB.MsgBoxStyle.YesNo, ResourcesGetString(5358)) = VB.MsgBoxResult.No Then
                Exit Sub
            End If

            ' A trailing % removes every net whose prefix equals the rest, whatever its number, so
            ' "R%" removes R1, R25 and so on; the number range is not used then.
            If (VB.Right(Moj2(0), 1) = "%") Then
                tmps = 1
                '前方一致のための処理　　% は条件から削除
                Moj2(0) = VB.Left(Moj2(0), Len(Moj2(0)) - 1)
            Else
                tmps = 0
                '台帳の範囲指定があった場合
                refT9(1) = VB.Trim(Txt9(1).Text)
                If refT9(1) = "" Then
                    Moj5(1) = Moj5(0)
                Else
                    NetDef.MojiSep(refT9(1), Moj2(1), Moj5(1))
                    If (Moj2(1) <> "") Then
                        If (Moj2(0) <> Moj2(1)) Then
                            VB.MsgBox(">>" & ResourcesGetString(3822), VB.MsgBoxStyle.OkOnly, ResourcesGetString(1562))
                            Txt9(1).Focus()
                            Exit Sub
                        End If
                    End If
                End If
                Ipart_Tbl(0) = CShort(VB.Val(Moj5(0)))
                Ipart_Tbl(1) = CShort(VB.Val(Moj5(1)))
                If Ipart_Tbl(1) < Ipart_Tbl(0) Then
                    tmp34 = Ipart_Tbl(0)
                    Ipart_Tbl(0) = Ipart_Tbl(1)
                    Ipart_Tbl(1) = tmp34
                End If
            End If

            ' The table is copied to ONet_Renamed, cleared and refilled with only the kept nets,
            ' so Dcnt counts up again from 0.
            EndCol = NetDef.Bufend
            ReDim ONet_Renamed(EndCol)
            Common.ReDim_UTILITY.DoReDim(NetDef.NetT, NetDef.Bufend, False)

            For j = 0 To NetDef.Dcnt
                ONet_Renamed(j) = NetDef.ONet(j)
            Next j
            Call NetDef.Tclear(1, NetDef.Bufend)
            EndCol = NetDef.Dcnt
            NetDef.Dcnt = 0
            Flg = 0
            hukusuu = 500
            ReDim Moj6(hukusuu)

            For tcol = 1 To EndCol
                hitomozi = Trim(ONet_Renamed(tcol).Ref)
                srcSig = Trim(ONet_Renamed(tcol).Sig)

                NetDef.MojiSep(hitomozi, Moj1, Moj3)
                pcs = CShort(VB.Val(Moj3))
                If tmps Then
                    If Moj2(0) = Moj1 Then GoTo tcol_next1
                End If
                ' A net is kept when its prefix differs or its number lies outside
                ' Ipart_Tbl(0)..Ipart_Tbl(1).
                If (Moj2(0) <> Moj1) Or (pcs < Ipart_Tbl(0)) Or (pcs > Ipart_Tbl(1)) Then
                    NetDef.Dcnt = NetDef.Dcnt + 1
                    NetDef.ONet(CInt(NetDef.Dcnt)) = ONet_Renamed(tcol)
                End If
tcol_next1:
            Next tcol
            ReDim Moj6(0)

            ' An unchanged count means nothing matched; the table was rebuilt with every net in
            ' its old order, and the frame stays open.
            If NetDef.Dcnt = EndCol Then
                VB.MsgBox(ResourcesGetString(2836), VB.MsgBoxStyle.OkOnly, ResourcesGetString(1562))
                Exit Sub
            End If

            ' Element 0's X holds the new count, and slots from Dcnt+1 to the old count are
            ' cleared so no stale nets remain past the end.
            NetDef.ONet(0).X = NetDef.Dcnt
            Call NetDef.Tclear(NetDef.Dcnt + 1, EndCol)

            Call NetDef.TcopyN(tmp34)

            '直前迄の番号表示
            L0.Text = Str(NetDef.Dcnt)
            ' The remaining nets are sorted and redrawn, and Hflg is set so Cmd1_Click offers to
            ' save.
            Call Netsort(CShort(0))
            Call AllDisp()
            NetDef.Hflg = 1
        End If

        F1.Enabled = True
        F2.Enabled = True
        Fpartdell.Visible = False

    End Sub
#End Region


    ''' <summary>
    ''' Each button forwards its index to SSCommand6_Sub.
    ''' </summary>
    Private Sub _SSCommand6_0_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _SSCommand6_0.Click
        SSCommand6_Sub(0)
    End Sub
    Private Sub _SSCommand6_1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _SSCommand6_1.Click
        SSCommand6_Sub(1)
    End Sub
End Class
