' Holds several of the network form's button handlers together with a simplified net-data import.
' The handlers follow one pattern: a panel (F15, F16, F21, F24, Fcopy, FtestP and others) is shown
' while the main frames F1, F2, F11 and F14 are disabled, and closing the panel re-enables those
' frames. Cmd144_Sub writes a text listing of the old/new name pairs held in Otxt and Ntxt, or
' checks those pairs and saves them to an .NTP file. Cmd17_Sub adds net rows to ONet by copying
' every row of one reference under a new reference. EasyNetIn loads a net file either directly or
' through ConvertPortal, then gives each new ONet row a signal type, first from the rows loaded
' before and then from the CSYS power and ground prefixes.
Option Strict Off
Option Explicit On

Imports Common
Imports Microsoft.VisualBasic.compatibility
Imports System.Runtime.InteropServices
Imports Microsoft.VisualBasic.Compatibility.VB6
Imports System.IO ' 2018/06/25

Partial Friend Class Netmain
    Inherits System.Windows.Forms.Form

#Region "過去の処理"

#Region "旧Cmd144 ネットデータ入出力"
    ''' <summary>
    ''' Index selects the action. 1 writes a listing to TEMP_DIR Work.txt and opens it. 2 checks the
    ''' 1000 Otxt/Ntxt slots and saves them to PCname2 with the .NTP extension. 3 hides the F21
    ''' panel. 4 reads parameters through ParaFileIn(1). Any other value saves to a file picked in a
    ''' dialog.
    ''' </summary>
    Private Sub Cmd144_Sub(ByVal Index As Integer) ' 2015/09/05

        Dim CD1 As Common.DialogUtility.SaveFileDialogEX
        Dim Ghs As String
        Dim I1, SS As Short
        Dim Fh As Common.FileUtility.ReportOut
        Dim Spec As String
        Dim Fnam, Ww As String

        ' Every runtime error goes to ERR_RTN. That handler resumes at the next statement, so the
        ' action continues after an error instead of stopping.
        On Error GoTo ERR_RTN
        Select Case Index

            Case 1
                Fnam = Trim(TEMP_DIR & "Work.txt")
                Fh = New Common.FileUtility.ReportOut(Fnam, False)
                ' Header line: ten spaces, a resource title, the value of pnm in brackets, then
                ' SetDate().
                Fh.WriteLine(Space(10) & Common.UpgradeUtility.ResourcesGetString(8403) & "        [" & pnm & "]    " & SetDate())
                Fh.WriteLine("")
                Fh.WriteLine("")
                Ww = Trim(Txt2(0).Text)
                Fh.WriteLine(Common.UpgradeUtility.ResourcesGetString(1905) & "1: " & Ww)
                Ww = Trim(Txt2(1).Text)
                ' The first Txt2 line is always written. The second is written only when it is not
                ' blank.
                If Ww <> "" Then
                    Fh.WriteLine(Common.UpgradeUtility.ResourcesGetString(1905) & "2: " & Ww)
                End If
                Fh.WriteLine("")
                ' When Opt9(0) is checked, two sections are written, each with its Opt10 or Opt11
                ' choice and the matching Txt3 text. Otherwise a single resource line takes their
                ' place.
                If Opt9(0).Checked Then
                    Fh.WriteLine(Common.UpgradeUtility.ResourcesGetString(8404))
                    Fh.WriteLine(" ")
                    Ww = Common.UpgradeUtility.ResourcesGetString(8406) & Common.UpgradeUtility.ResourcesGetString(6567) & ": "
                    ' The three option buttons are tested independently. Normally only one is
                    ' checked, so one choice text is appended.
                    If Opt10(0).Checked Then
                        Ww &= Common.UpgradeUtility.ResourcesGetString(3086)
                    End If
                    If Opt10(1).Checked Then
                        Ww &= Common.UpgradeUtility.ResourcesGetString(3806)
                    End If
                    If Opt10(2).Checked Then
                        Ww &= Common.UpgradeUtility.ResourcesGetString(5419)
                    End If
                    Fh.WriteLine(Ww)
                    Ww = Txt3(0).Text
                    Fh.WriteLine(Common.UpgradeUtility.ResourcesGetString(8408) & " :<<" & Ww & ">>")
                    Fh.WriteLine(" ")
                    Ww = Common.UpgradeUtility.ResourcesGetString(8407) & Common.UpgradeUtility.ResourcesGetString(6567) & ": "
                    If Opt11(0).Checked Then
                        Ww &= Common.UpgradeUtility.ResourcesGetString(3086)
                    End If
                    If Opt11(1).Checked Then
                        Ww &= Common.UpgradeUtility.ResourcesGetString(3806)
                    End If
                    If Opt11(2).Checked Then
                        Ww &= Common.UpgradeUtility.ResourcesGetString(5419)
                    End If
                    Fh.WriteLine(Ww)
                    Ww = Txt3(1).Text
                    ' A blank Txt3(1) is printed as the resource text 5107 instead of empty
                    ' brackets.
                    If Trim(Ww) = "" Then
                        Ww = Common.UpgradeUtility.ResourcesGetString(5107)
                    End If
                    Fh.WriteLine(Common.UpgradeUtility.ResourcesGetString(8408) & " :<<" & Ww & ">>")
                Else
                    Fh.WriteLine(Common.UpgradeUtility.ResourcesGetString(8405))
                End If
                Fh.WriteLine("")
                Fh.WriteLine("")
                Ww = Common.UpgradeUtility.ResourcesGetString(7891) & ": "
                If Opt8(0).Checked Then
                    Ww &= Common.UpgradeUtility.ResourcesGetString(3086)
                End If
                If Opt8(1).Checked Then
                    Ww &= Common.UpgradeUtility.ResourcesGetString(3806)
                End If
                If Opt8(2).Checked Then
                    Ww &= Common.UpgradeUtility.ResourcesGetString(5419)
                End If
                Fh.WriteLine(Ww)
                ' All 1000 slots are scanned, but only pairs with at least one non-empty side are
                ' listed. The two sides appear in full-width brackets separated by a tab.
                For I1 = 0 To 999
                    If Otxt(I1) <> "" Or Ntxt(I1) <> "" Then
                        Ww = "［" & Otxt(I1) & "］" & vbTab & "［" & Ntxt(I1) & "］"
                        Fh.WriteLine(Ww)
                    End If
                Next I1
                Fh.Close()
                Fh.Dispose()
                Wpad(Fnam)
                Exit Sub

            Case 2
                If MsgBox(Common.UpgradeUtility.ResourcesGetString(4368), MsgBoxStyle.YesNo, Common.UpgradeUtility.ResourcesGetString(5359)) = MsgBoxResult.No Then Exit Sub
                SS = 0
                For I1 = 0 To 999
                    ' And binds tighter than Or, so this is true when exactly one side of a pair
                    ' is filled. Such a half-filled pair stops the save. Str(I1 + 1) reports the
                    ' slot 1-based: slot 0 appears as " 1", with the leading space Str gives a
                    ' positive number.
                    If Trim(Otxt(I1)) <> "" And Trim(Ntxt(I1)) = "" Or Trim(Otxt(I1)) = "" And Trim(Ntxt(I1)) <> "" Then
                        MsgBox(Str(I1 + 1) & Common.UpgradeUtility.ResourcesGetString(7899), MsgBoxStyle.OkOnly, Common.UpgradeUtility.ResourcesGetString(1588))
                        Exit Sub
                    End If
                    ' Counts the filled pairs. Each pair that reaches this line has either both
                    ' sides or neither filled.
                    If Trim(Otxt(I1)) <> "" Then
                        SS = SS + 1
                    End If
                Next I1
                ' A save with no pairs at all is refused, and focus goes to Txt7(0).
                If SS = 0 Then
                    MsgBox(Common.UpgradeUtility.ResourcesGetString(8400), MsgBoxStyle.OkOnly, Common.UpgradeUtility.ResourcesGetString(1588))
                    Txt7(0).Focus()
                    Exit Sub
                End If
                Fnam = PCname2 & ".NTP"
                ParaPut(Fnam)
                ' When Change() returns True, the sub stops after the file has already been
                ' written, so the panel stays open.
                If Change() Then Exit Sub
                F1.Enabled = True
                F2.Enabled = True
                ' Hflg is set and AllDisp redraws before jumping into the Case 3 code, so a
                ' successful save also closes the panel.
                Hflg = 1
                AllDisp()
                GoTo L_200

            Case 3
                ''--- ＹＪ接続番号表示画面 隠 す
L_200:
                F21.Visible = False
                F1.Enabled = True
                F2.Enabled = True

                ' Runs the Lb2 click handler for item 0 again, as if the user had clicked it, so
                ' the list view follows the closed panel.
                Call Lb2_Click(Lb2.Item(0), New System.EventArgs())
                Exit Sub

            Case 4 ' 2014/04/18
                Call ParaFileIn(1)
                Exit Sub

            Case Else 'プログラムデータ保存

                Spec = Common.UpgradeUtility.ResourcesGetFilter(8401) 'プログラムデータ(*.NTP)|*.NTP|

                CD1 = New Common.DialogUtility.SaveFileDialogEX
                CD1.Filter = Spec
                ' The dialog opens in PARA_DIR. The NTP default extension is added when the typed
                ' name has none, and overwriting an existing file asks first.
                Spec = Common.PathUtility.PARA_DIR
                CD1.InitialDirectory = Spec

                CD1.Title = Common.UpgradeUtility.ResourcesGetString(8402) 'プログラムデータ保存

                CD1.DefaultExt = "NTP" ' 2013/10/17 引数、追加
                ' 2013/10/17 Start 上書きチェック
                CD1.CheckPathExists = True
                CD1.OverwritePrompt = True
                ' 2013/10/17 End

                CD1.ShowDialog()
                ' An empty file name means the dialog was cancelled. It is also empty when ERR_RTN
                ' cleared it for error 32755 and resumed here.
                If CD1.FileName = "" Then
                    Exit Sub
                End If
                Ghs = CD1.FileName

                ParaPut(Ghs)
                Exit Sub

        End Select
        Exit Sub

ERR_RTN:
        ' For error 32755 the file name is cleared. Resume Next then lands on the empty-name test,
        ' which leaves quietly. All other errors are shown with the cmd144 prefix, and execution
        ' continues after the failing statement.
        If Err.Number = 32755 Then '//ｷｬﾝｾﾙを意味する
            CD1.FileName = ""
            Resume Next
        End If
        MsgBox("cmd144 " & ErrorToString(), MsgBoxStyle.OkOnly, Common.UpgradeUtility.ResourcesGetString(1588))
        Resume Next
    End Sub

#End Region

#Region "PSwapファイル入力処理"
    '入力処理対象ファイル選択
    Private Sub SSCommand8_SUB(ByVal Index As Integer) '2015/01/21
        ' Index 1 closes the F24 panel. Index 2 picks a file into PswpFnm(0). Index 0 runs
        ' PSWAP_IN on that file, and index 3 opens it in Wpad. Both 0 and 3 first check the file.
        Dim fn As String

        ' With Resume Next, any runtime error here is skipped and the next statement runs. Dialog
        ' or file failures therefore show no message.
        On Error Resume Next

        Select Case Index

            ''''終 了
            Case 1

                F24.Visible = False
                F1.Enabled = True
                F11.Enabled = True
                F14.Enabled = True
                F2.Enabled = True

                ''''ファイル選択
            Case 2

                ' A fresh dialog with an empty FileName is created each time. That makes the
                ' cancel test below depend only on this call.
                Dim Op As Common.DialogUtility.OpenFileDialogEX = New Common.DialogUtility.OpenFileDialogEX ' 2015/01/22
                Op.FileName = "" ' 2015/01/21
                fn = Common.UpgradeUtility.ResourcesGetFilter(8510) 'データファイル(*.txt)|*.txt|すべてのファイル(*.*)|*.*|
                Op.Filter = fn
                Op.CheckFileExists() = True
                Op.CheckPathExists() = True
                ' 2009/06/23 ｵﾌﾟｼｮﾝ 変更
                Op.ShowReadOnly() = False
                Op.Title = Common.UpgradeUtility.ResourcesGetString(8506) 'プログラムファイルの選択 ' 2015/09/08

                Op.ShowDialog() ' 2015/01/21
                ''-- キャンセル判定 2008/06/13
                If Op.FileName = "" Then Exit Sub   ' キャンセル時 何もせず終了

                PswpFnm(0).Text = Op.FileName
                ToolTip1.SetToolTip(PswpFnm(0), Op.FileName) ' 2015/01/22

            ' Three checks run in order: the path must not be blank, the file must exist, and its
            ' size must be at least 1 byte. Each failure shows its own message and stops before
            ' the file is used.
            Case 0, 3
                fn = Trim(PswpFnm.Item(0).Text)
                If fn = "" Then
                    MsgBox(ResourcesGetString(3571), MsgBoxStyle.OkOnly, ResourcesGetString(1562))
                    Exit Sub
                End If
                If GetFileExists(fn) = False Then ' 2015/02/09
                    MsgBox(ResourcesGetString(4723), MsgBoxStyle.OkOnly, ResourcesGetString(1562))
                    Exit Sub
                End If
                If GetFileSize(fn, -1) < 1 Then ' 2015/02/10
                    MsgBox(ResourcesGetString(2347), MsgBoxStyle.OkOnly, ResourcesGetString(1562))
                    Exit Sub
                End If
                If Index = 0 Then
                    PSWAP_IN()
                Else
                    Wpad(fn) ' 2015/02/10
                End If

        End Select

    End Sub

    '終   了
    Private Sub SSCommand3_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles SSCommand3.Click
        F15.Visible = False
        F1.Enabled = True
        F2.Enabled = True
        F11.Enabled = True
        F14.Enabled = True

        ' The command buttons below are re-enabled, and Cmd14 gets its caption back, only when
        ' LR_Button is 2. Other values only close the panel.
        If LR_Button <> 2 Then Exit Sub '//2019/01/30
        Cmd14.Text = Common.UpgradeUtility.ResourcesGetString(3783) '----２．選択
        ToolTip1.SetToolTip((Cmd14), Common.UpgradeUtility.ResourcesGetString(3231)) ' 2014/04/09
        SyuF = 0

        Cmd1.Enabled = True
        Cmd2(4).Enabled = True
        Cmd3.Enabled = True
        Cmd4.Enabled = True
        Cmd5(4).Enabled = True
        Cmd5(2).Enabled = True
        Cmd6(3).Enabled = True
        Cmd7(0).Enabled = True
        Cmd7(1).Enabled = True
        Cmd8.Enabled = True
        Cmd9.Enabled = True
        Cmd10.Enabled = True
        Cmd13.Enabled = True

        Cmd15.Enabled = True
        Cmd16.Enabled = True

        Cmd19.Enabled = True

        PinSwapList(0).Enabled = True
        PinSwapList(1).Enabled = True
        PinSwapList(2).Enabled = True

        ' Cmd2(4) is enabled above along with the others and then disabled again here unless
        ' CadnesF is "1". This test must stay after that block.
        If CadnesF <> "1" Then Cmd2(4).Enabled = False

    End Sub

    Private Sub _SSCommand8_0_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _SSCommand8_0.Click
        SSCommand8_SUB(0)        ' 2015/01/20
    End Sub

    Private Sub _SSCommand8_1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _SSCommand8_1.Click
        SSCommand8_SUB(1)        ' 2015/01/20
    End Sub

    Private Sub _SSCommand8_2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _SSCommand8_2.Click
        SSCommand8_SUB(2)        ' 2015/01/20
    End Sub

    Private Sub _SSCommand8_3_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _SSCommand8_3.Click
        SSCommand8_SUB(3)        ' 2015/01/20
    End Sub

#End Region

#Region "２１．暫定変更"

#Region "２１．暫定変更入力"
    ''/////////////////////////////////////////////////////////////
    '
    '   機能      : 暫定変更
    '
    '   返り値    : なし
    '
    '   機能説明   : 暫定変更するコマンドボタンの処理
    '
    '   備考      : 
    '―――――――――――――――――――――――<HISTORY>―――――
    '   NO   DATE    BY       VERSION      COMments
    ''/////////////////////////////////////////////////////////////
    Private Sub _Cmd17_0_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Cmd17_0.Click
        Call Cmd17_Sub(0)
    End Sub

    Private Sub _Cmd17_1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Cmd17_1.Click
        Call Cmd17_Sub(1)
    End Sub

    ''' <summary>
    ''' Index 0 copies every ONet row whose Ref equals the Txt8(0) text into a new row with the
    ''' Txt8(1) text as Ref. Any other index closes the Fcopy panel and redraws if a copy was made.
    ''' </summary>
    Private Sub Cmd17_Sub(ByVal Index As Integer)

        Select Case Index

            Case 0 '////////// return
                Dim T As String
                Dim i As Integer
                T = Trim(Txt8.Item(0).Text)
                ' The source reference must match the trimmed Ref of one of the Parts entries in
                ' Play. A match jumps to T_100; otherwise the user is told and focus goes back to
                ' Txt8(0).
                For i = 0 To Parts - 1
                    If T = Trim(Play(i).Ref) Then GoTo T_100

                Next

                MsgBox(ResourcesGetString(6288) & T & ResourcesGetString(690), MsgBoxStyle.OkOnly, ResourcesGetString(1562))
                Txt8.Item(0).Focus()
                Exit Sub

T_100:
                Dim CHI As String
                CHI = Trim(Txt8.Item(1).Text)

                ' Copying a reference onto itself is refused.
                If T = CHI Then ' 2014/07/16
                    MsgBox(ResourcesGetString(3896), MsgBoxStyle.OkOnly, ResourcesGetString(1562))
                    Txt8.Item(1).Focus()
                    Exit Sub
                End If
                ' 2014/04/18
                For i = 0 To Parts - 1
                    ' A target that is not among the parts is still allowed after the user
                    ' confirms with Yes.
                    If CHI = Trim(Play(i).Ref) Then GoTo KAKU_JUMP
                Next

                If MsgBox(ResourcesGetString(6288) & CHI & ResourcesGetString(691), MsgBoxStyle.YesNo, ResourcesGetString(5360)) = MsgBoxResult.No Then Exit Sub
KAKU_JUMP:

                Dim EndP As Integer
                EndP = Dcnt
                ' The target must not already appear in ONet. If any row already has it, nothing
                ' is copied.
                For i = 1 To EndP
                    If Trim(ONet(i).Ref) = CHI Then
                        MsgBox(CHI & ResourcesGetString(401), MsgBoxStyle.OkOnly, ResourcesGetString(1562))
                        Txt8.Item(1).Focus()
                        Exit Sub
                    End If
                Next i
                ' EndP holds the count from before any copy. Rows appended inside this loop are
                ' therefore not scanned again, and each original row is copied only once. For
                ' example, with Dcnt 10 and two rows for the source, the copies land at 11 and 12.
                For i = 1 To EndP
                    If Trim(ONet(i).Ref) = T Then ' 2014/11/13
                        Dcnt = Dcnt + 1
                        Psave = Dcnt
                        ' Dcount is called with the new index before the row is written.
                        Dcount(Psave)
                        ONet(Psave) = ONet(i)
                        ' The copy takes every field of the source row, then changes only Ref and
                        ' clears SFLG.
                        ONet(Psave).Ref = CHI   ' 2014/07/03
                        ONet(Psave).SFLG = 0
                        Hflg = 1 ' 2014/11/11
                        ' CP_Flag makes the close branch call AllDisp. Hflg is set with it.
                        CP_Flag = 1 ' 2014/12/02
                    End If
                Next i

                L0.Text = Str(Dcnt)
                MsgBox(T & ResourcesGetString(1453) & CHI & ResourcesGetString(1480), MsgBoxStyle.OkOnly, ResourcesGetString(5360))

            Case Else '////////// 終了
                Fcopy.Visible = False
                F1.Enabled = True
                F2.Enabled = True
                F11.Enabled = True
                F14.Enabled = True
                ' The redraw happens only when at least one copy was made while the panel was
                ' open.
                If CP_Flag <> 0 Then
                    Call AllDisp()
                End If


        End Select

    End Sub

#End Region

#Region "２１．暫定変更・戻る"
    Private Sub SSCommand5_Click(ByVal eventSender As System.Object,
                                 ByVal eventArgs As System.EventArgs) Handles SSCommand5.Click

        F16.Visible = False

    End Sub
#End Region

#End Region

#Region  "Msg Click"
    Private Sub Msg_Click(ByVal eventSender As System.Object,
                          ByVal eventArgs As System.EventArgs) Handles Msg.Click

    End Sub

#End Region

#Region "検索"

#Region "検索・戻る"
    Private Sub SSCommand2_Click(ByVal eventSender As System.Object,
                                 ByVal eventArgs As System.EventArgs) Handles SSCommand2.Click

        ' Closes the F3 and F10 panels, re-enables the main frames, and resets wx(13) to -1 and
        ' cflg to 0.
        F3.Visible = False
        F10.Visible = False
        F1.Enabled = True
        F2.Enabled = True
        F11.Enabled = True
        F14.Enabled = True
        wx(13) = -1
        cflg = 0

    End Sub

#End Region

#End Region

#Region "CADNES転送"

    ''' <summary>
    ''' Checking Opt9(0) shows F215 and F216; Opt9(1) hides them. The same Opt9(0) choice decides
    ''' whether Cmd144_Sub writes its two extra sections.
    ''' </summary>
    Private Sub _Opt9_0_CheckedChanged(ByVal eventSender As System.Object,
                           ByVal eventArgs As System.EventArgs) Handles _Opt9_0.CheckedChanged
        F215.Visible = True
        F216.Visible = True
    End Sub

    Private Sub _Opt9_1_CheckedChanged(ByVal eventSender As System.Object,
                         ByVal eventArgs As System.EventArgs) Handles _Opt9_1.CheckedChanged
        F215.Visible = False
        F216.Visible = False
    End Sub

#End Region

#Region "CSV出力時の入出力指定"

    ''' <summary>
    ''' Each of the three Opt3 buttons moves focus to Txt5(0) when its checked state changes.
    ''' </summary>
    Private Sub _Opt3_0_CheckedChanged(ByVal eventSender As System.Object,
                                       ByVal eventArgs As System.EventArgs) Handles _Opt3_0.CheckedChanged
        Txt5.Item(0).Focus()   ' 2014/07/28 FocusをTxt5(0)へ設定
    End Sub

    Private Sub _Opt3_1_CheckedChanged(ByVal eventSender As System.Object,
                                       ByVal eventArgs As System.EventArgs) Handles _Opt3_1.CheckedChanged
        Txt5.Item(0).Focus()   ' 2014/07/28 FocusをTxt5(0)へ設定
    End Sub

    Private Sub _Opt3_2_CheckedChanged(ByVal eventSender As System.Object,
                                       ByVal eventArgs As System.EventArgs) Handles _Opt3_2.CheckedChanged
        Txt5.Item(0).Focus()   ' 2014/07/28 FocusをTxt5(0)へ設定
    End Sub

#End Region

#Region "EasyNetIn簡易読込 追加"
    ''/////////////////////////////////////////////////////////////
    '
    '   機能      : 簡単ネットデータインプット
    '
    '   返り値    : なし
    '
    '   機能説明   : 簡単ネットデータインプット
    '
    '   備考      : 
    '
    ''/////////////////////////////////////////////////////////////
    Private Sub EasyNetIn()
        Dim CD1 As Common.DialogUtility.OpenFileDialogEX = New Common.DialogUtility.OpenFileDialogEX
        Dim utnam As String
        Dim DC, Namelen As Integer
        Dim Ret As Integer
        Dim SIG_List() As NetDef.SIG_Zoku
        Dim SIG_Slcnt As Integer
        Dim i As Integer
        Dim CC, KK As Integer

        Dim Spec As String ' 2015/08/12
        Dim SigNo, RefNo, TanNo As String
        Dim TypeCnt() As Object
        Dim TypeMax As Integer
        Dim Tokey As String
        Dim Wk_Char As String
        Dim STYP_Vcc, STYP_Gnd, SigPrev_STYP As Short

        'ファイルオープンダイアログ 表示
        Spec = "*." & Trim(CSYS.Ext) & Common.UpgradeUtility.ResourcesGetFilter(770) ' 2015/08/12

        CD1.Filter() = Common.UpgradeUtility.ResourcesGetString(2182) & Spec
        CD1.CheckPathExists() = True

        If CD1.ShowDialog() <> DialogResult.OK Then Exit Sub

        utnam = CD1.FileName

        Easy_F = False

        ' FormatCheck result 99 takes the direct-load branch. Any other result is passed on to
        ' ConvertPortal as the format to convert from.
        Ret = ConvertPortal.FormatCheck(utnam) '2011/08/03

        If Ret = 99 Then '//2011/08/03
            Easy_F = True ' 2013/02/04

            ' In the direct branch the file must be a whole number of records, each Len(NetT(0))
            ' long. For example, with 100-byte records a 3000-byte file has remainder 0 and is
            ' loaded after confirmation. A 3050-byte file leaves 50 and goes through the version
            ' check. A file no larger than one record is ignored.
            Bufend = GetFileSize(utnam, -1)

            Namelen = Len(NetT(0))
            If Bufend > Namelen Then
                DC = Bufend Mod Namelen
                If DC = 0 Then
                    If MsgBox(ResourcesGetString(9353), MsgBoxStyle.YesNo, ResourcesGetString(5359)) = MsgBoxResult.No Then Exit Sub
                    ' 2012/05/01 パラメータ追加
                    Call Cmd2_Sub(0, utnam)       ' 2013/10/25 MNET_1(0)から統合
                Else
                    ' A negative result stops the import. A non-zero result means the file needs
                    ' version conversion: TEMP_DIR is cleared, the file is copied there and
                    ' converted, and the copy replaces utnam.
                    Ret = DATACV_CHKVER(utnam, 2)
                    If Ret < 0 Then Exit Sub
                    If Ret <> 0 Then
                        'ネットデータ導入（旧バージョン変換）
                        Spec = TEMP_DIR

                        Call DirectoryClear(Spec, "*.*")
                        Tokey = Spec & GetFileName(utnam)
                        FileCopy(utnam, Tokey)
                        DATACV_VER(Spec)
                        utnam = Tokey
                    End If
                    Bufend = GetFileSize(utnam, -1)
                    ' The size test is repeated on the converted copy. If it still leaves a
                    ' remainder, the branch ends without loading.
                    DC = Bufend Mod Namelen
                    If DC = 0 Then
                        If MsgBox(ResourcesGetString(9353), MsgBoxStyle.YesNo, ResourcesGetString(5359)) = MsgBoxResult.No Then Exit Sub
                        Call Cmd2_Sub(0, utnam)
                    End If
                End If
                Exit Sub
            End If

        Else

            Dim Fine As String
            Dim LVSet, ErrNo As Integer

            ' Conversion output is written to NET_DIR as an underscore, the source file name and
            ' .CNV.
            Fine = NET_DIR & "_" & GetFileName(utnam) & ".CNV"  '2010/11/01

            INFNAME = utnam  '//FRQLエラー情報出力用


            ConvertPortal.ConvertFile(Ret, Fine)

            ConvertPortal.SetParamerter(Ret, LVSet, ErrNo)

            ' Each of the two conversion checks works the same way on error: the .CNV file is
            ' deleted, TEMP_DIR Error.txt is opened and Easy_F is set before leaving.
            If ErrNo > 0 Then
                MsgBox("変換時エラー", MsgBoxStyle.OkOnly, "変換時エラー")
                FileDelete(Fine)
                Wpad(TEMP_DIR & "Error.txt")
                Easy_F = True
                Exit Sub
            End If

            'ネットデータをリード
            If Sigcheck(Fine) > 0 Then
                MsgBox(ResourcesGetString(3103), MsgBoxStyle.OkOnly, ResourcesGetString(5359))
                Wpad(PUT_DIR & "Work.txt")
            End If
            ConvertPortal.ConvertCheck(Fine, ErrNo)

            If ErrNo > 0 Then
                MsgBox("変換時エラー", MsgBoxStyle.OkOnly, "変換時エラー")
                FileDelete(Fine)
                Wpad(TEMP_DIR & "Error.txt")
                Easy_F = True
                Exit Sub
            End If

            Net_Name = utnam

            '''''''''''''''''''''''''''''''''''''''''''''''''
            ReDim TypeCnt(69)
            SIG_Slcnt = 0
            Dim SigPrev As String

            SigNo = ""
            SigPrev = ""
            ' Power rows get type 11 when V(0) is positive, else 1; ground rows 41 when G(0) is
            ' positive, else 2.
            STYP_Vcc = If(V(0) > 0, 11, 1)
            STYP_Gnd = If(G(0) > 0, 41, 2)

            ' Snapshots the nets loaded before, with trimmed fields, into SIG_List starting at
            ' index 1. ONet is then replaced, and this snapshot is the only place the earlier
            ' types survive.
            Dcnt_SV = Dcnt
            '''''''''''''''''''''''''''''''''''''''''''''''''
            If (Dcnt_SV > 0) Then
                'reading of previously defined net
                ReDim SIG_List(Dcnt_SV)
                For i = 1 To Dcnt_SV
                    SIG_Slcnt = SIG_Slcnt + 1
                    SIG_List(SIG_Slcnt).Sig = Trim(ONet(i).Sig)
                    SIG_List(SIG_Slcnt).Ref = Trim(ONet(i).Ref)
                    SIG_List(SIG_Slcnt).Tan = Trim(ONet(i).Tan)
                    SIG_List(SIG_Slcnt).STYP = Trim(ONet(i).STYP)
                    SIG_List(SIG_Slcnt).PSWAPG = ONet(i).PSWAPG ' 2015/03/05
                    SIG_List(SIG_Slcnt).One_Point = ONet(i).SGRP2 ' 2015/04/02 ONEﾎﾟｲﾝﾄ対応
                Next i
            End If
            '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''

            ' 2015/03/05
            Fine &= "2"
            ' The net rows are read from the .CNV name with "2" appended, and that file is
            ' deleted. ONet index 0 is left out of the count, so rows run from 1 to Dcnt.
            ONet = ConvertPortal.GetNetData(Fine)
            FileDelete(Fine)
            Dcnt = ONet.Count - 1

            ' The array keeps room for the larger of the new row count and the current Bufend,
            ' plus Msize spare entries. It is never smaller than Hcnt + Msize. Example: 500 rows
            ' and Bufend 300 give Bufend 500 + Msize.
            If Dcnt >= Bufend Then
                Bufend = Dcnt
            Else
                ReDim Preserve ONet(Bufend)
            End If
            '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''

            CC = Dcnt

            Bufend = Bufend + Msize
            If Bufend < Hcnt + Msize Then Bufend = Hcnt + Msize
            ReDim Preserve ONet(Bufend) ' 2014/09/16

            For Dcnt = 1 To CC
                ' Each new row starts with type 0. The first rule below that yields a type wins.
                ONet(Dcnt).STYP = 0
                SigNo = ONet(Dcnt).Sig
                ' 2015/02/28
                If SIG_Slcnt <> 0 Then

                    For KK = 1 To SIG_Slcnt
                        SigNo = ONet(Dcnt).Sig
                        RefNo = ONet(Dcnt).Ref
                        TanNo = ONet(Dcnt).Tan

                        ' Rule 1: an earlier row with the same Sig, Ref and Tan gives its type,
                        ' PSWAPG and SGRP2 unchanged.
                        If SigNo = SIG_List(KK).Sig And
                            RefNo = SIG_List(KK).Ref And
                            TanNo = SIG_List(KK).Tan Then  ' 2014/10/20 TAN追加
                            ONet(Dcnt).STYP = SIG_List(KK).STYP
                            ONet(Dcnt).PSWAPG = SIG_List(KK).PSWAPG ' 2015/03/05
                            ONet(Dcnt).SGRP2 = SIG_List(KK).One_Point ' 2015/04/02 ﾜﾝﾎﾟｲﾝﾄ対応
                            GoTo NetD_Set2
                        End If

                    Next KK

                    For KK = 1 To 69
                        TypeCnt(KK) = 0

                    Next KK

                    TypeMax = 0
                    ' Rule 2: earlier rows of the same signal vote for their types. TypeMax ends
                    ' as the type of the last such row, and the vote is used only when that type
                    ' is not 0.
                    For KK = 1 To SIG_Slcnt
                        If SigNo = SIG_List(KK).Sig Then
                            TypeMax = SIG_List(KK).STYP
                            TypeCnt(TypeMax) = TypeCnt(TypeMax) + 1

                        End If
                    Next KK
                    If TypeMax <> 0 Then
                        TypeMax = 0
                        i = 0
                        ' The most frequent type wins, and a tie goes to the lowest type number
                        ' because of the strict >. For example, earlier types 11, 11 and 2 give
                        ' type 11.
                        For KK = 1 To 69
                            If TypeCnt(KK) > TypeMax Then
                                TypeMax = TypeCnt(KK)
                                i = KK
                            End If

                        Next KK
                        ONet(Dcnt).STYP = i
                        GoTo NetD_Set2
                    End If
                End If
                ' Rule 3: a row with the same signal as the previous row here reuses its type, so
                ' only the first row of each run of rows is matched against prefixes. SigPrev and
                ' SigPrev_STYP change only on this path.
                If SigPrev = SigNo Then
                    ONet(Dcnt).STYP = SigPrev_STYP
                Else

                    SigPrev = SigNo
                    ' A signal beginning with one of the up to ten non-blank CSYS.Vcc prefixes
                    ' gets the power type and skips the ground test. Otherwise the CSYS.Gnd
                    ' prefixes are tried. With no match the type stays 0.
                    For KK = 0 To 9

                        Wk_Char = Trim(CSYS.Vcc(KK))
                        If Wk_Char = "" Then
                            GoTo Vcc_Zip
                        End If

                        If InStr(SigNo, Wk_Char) = 1 Then

                            ONet(Dcnt).STYP = STYP_Vcc
                            GoTo LOOP_NON

                        End If
Vcc_Zip:
                    Next KK
                    For KK = 0 To 9

                        Wk_Char = Trim(CSYS.Gnd(KK))
                        If Wk_Char = "" Then
                            GoTo Gnd_Zip
                        End If

                        If InStr(SigNo, Wk_Char) = 1 Then

                            ONet(Dcnt).STYP = STYP_Gnd
                            Exit For
                        End If
Gnd_Zip:
                    Next KK

LOOP_NON:
                    SigPrev_STYP = ONet(Dcnt).STYP

                End If

NetD_Set2:

            Next Dcnt
            ' The For loop leaves Dcnt one past CC, so one is taken off to make Dcnt the row count
            ' again. With no rows it ends at 0.
            Dcnt = Dcnt - 1

        End If

    End Sub

    Private Sub Netmain_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        ' On every resize the form height is set back to the height of the primary screen.
        Me.Height = System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height
    End Sub

#End Region

#Region " CHECK ファイル存在 "

#Region "ファイル存在"
    Private Sub Cmd19_Click(ByVal eventSender As System.Object,
                            ByVal eventArgs As System.EventArgs) Handles Cmd19.Click ' 2015/01/14
        Dim ff As String
        Dim ppc, MJ As String
        Dim Ln(5) As String
        Dim Fnam As String

        ' The panel needs net rows loaded; with Dcnt 0 nothing happens. Txt10 is left editable
        ' unless PCname2.TNT gives it a value.
        Fnam = PCname2 & ".TNT"

        ' 2015/01/14
        If Dcnt = 0 Then Exit Sub
        F1.Enabled = False
        F11.Enabled = False
        F14.Enabled = False
        F2.Enabled = False

        FtestP.Left = 140
        FtestP.Top = 250
        FtestP.Visible = True

        Txt10.Enabled = True

        If GetFileExists(Fnam) Then
            Dim sp As StreamReader
            sp = New StreamReader(Fnam, encode)
            Array.Clear(Ln, 0, 5)
            ' The loop runs at most once and reads only the first line. That line must have
            ' exactly three comma-separated fields. The part MojiSep returns first from the second
            ' field fills Txt10, and Txt10 is then locked. For example, "x,AB12,y" passes "AB12"
            ' to MojiSep.
            Do
                ff = sp.ReadLine()
                If ff = "" Then Exit Do
                Ln = ff.Split(",")
                If Ln.Count <> 3 Then Exit Do
                MojiSep(Ln(1), ppc, MJ)
                Txt10.Text = ppc
                Txt10.Enabled = False
                Exit Do
            Loop
            sp.Close()
            sp.Dispose()
        End If

    End Sub
#End Region

#Region "次　へ"

    Private Sub Cmd192_Click(ByVal eventSender As System.Object,
                             ByVal eventArgs As System.EventArgs) Handles Cmd192.Click ' FtestPを閉じる 2015/01/14
        ' Re-enables the main frames and hides FtestP. This reverses what Cmd19_Click set up.
        F1.Enabled = True
        F11.Enabled = True
        F14.Enabled = True
        F2.Enabled = True
        FtestP.Visible = False
    End Sub

#End Region

#End Region

#End Region

End Class
