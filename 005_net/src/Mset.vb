' Lets the user edit the shared settings record NetDef.CSYS: the data directory, a list file name,
' two on/off flags, and ten VCC and ten GND signal names. Loading copies CSYS into the controls.
' Each field is checked when Enter is pressed, and the VCC and GND boxes are also checked when
' they lose focus. The save button checks the directory and file name again, writes every value
' back into CSYS, and can also store CSYS to the SYSADM file before the form closes. The browse
' button swaps the main panel F3D for the folder-picker panel F1D, and that panel's two buttons
' swap them back.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports System.IO
Imports Common
Imports Common.UpgradeUtility

Friend Class Mset
	Inherits System.Windows.Forms.Form
    '********************************************************************************
    '*  Module Name     : ﾓｰﾄﾞ設定(MSET)                                          *
    '********************************************************************************
    '
    '--- ｶｰｿﾙｷｰにてデータ入力終了の環境問題の為、エンターキーを使用する。(XP)

    Private Function DIRchk() As Short
        ' Returns 0 when Txt3 is empty or names an existing directory, and 1 after showing a
        ' message otherwise. Any runtime error jumps to DirErr.
        On Error GoTo DirErr

        Dim wk_str As String
        Dim C_cnt As Short
        Dim J As Object

        wk_str = VB.Trim(Txt3.Text)
        C_cnt = Len(wk_str)
        DIRchk = 0

        ' An empty path counts as valid. A path longer than 88 characters is rejected before the
        ' file system is touched.
        If C_cnt = 0 Then
            Exit Function
        ElseIf C_cnt > 88 Then
            J = MsgBox(ResourcesGetString(6676), MsgBoxStyle.OkOnly, ResourcesGetString(1570)) 'パス名が長すぎます
            DIRchk = 1
            Exit Function
        End If

        ' GetAttr raises an error for a path that does not exist, which is handled at DirErr. An
        ' existing file passes GetAttr but lacks the Directory bit, so it is rejected here.
        If (GetAttr(wk_str) And FileAttribute.Directory) <> FileAttribute.Directory Then
            J = MsgBox(ResourcesGetString(4731), MsgBoxStyle.OkOnly, ResourcesGetString(1562)) 'ﾃﾞｨﾚｸﾄﾘではありません
            DIRchk = 1
            Exit Function
        End If
        Exit Function

DirErr:
        ' Error 53 is the VB file-not-found error and gets its own message. Any other error shows
        ' its number and text. Both cases return 1 and put focus back on Txt3.
        If Err.Number = 53 Then
            J = MsgBox(ResourcesGetString(4726), MsgBoxStyle.OkOnly, ResourcesGetString(1562)) 'そのディレクトリは存在しません
            DIRchk = 1
            Txt3.Focus()
            Exit Function
        End If

        J = MsgBox(ResourcesGetString(2570) & CStr(Err.Number) & " " & ErrorToString(), MsgBoxStyle.OkOnly, ResourcesGetString(1562)) 'エラー番号
        DIRchk = 1
        Txt3.Focus()

    End Function

    Private Sub Dir1_Change(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        ' Keeps the label showing the folder currently chosen in the picker.
        Lb1.Text = Dir1.Path
    End Sub


    Private Sub Dir1_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        Lb1.Text = Dir1.Path
    End Sub

    Private Sub Drive_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        On Error GoTo Drive_Err
        ' Setting the path can fail, for example on a drive that is not ready. Resume Next ignores
        ' the failure and leaves Dir1 where it was.
        Dir1.Path = Drive.Drive
        Exit Sub
Drive_Err:
        Resume Next
    End Sub

    Private Sub Mset_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Dim mode_no As Short

        Call Mset_InitString()
        Call Common_Module.SetCharset(Me)
        ' Controls are filled from CSYS with trimmed values.
        Txt3.Text = VB.Trim(NetDef.CSYS.path) 'ﾃﾞｨﾚｼｮﾘ名
        Txt3.Focus()
        Txt3.ScrollToCaret()
        ToolTip1.SetToolTip(Txt3, VB.Trim(NetDef.CSYS.path))
        Txt4.Text = VB.Trim(NetDef.CSYS.Listnm)

        ' Any nonzero flag in CSYS shows as checked. Saving writes the flag back as exactly 1 or
        ' 0.
        If NetDef.CSYS.Cadorg <> 0 Then '信号名をリナンバー
            Check1.Checked = True
        Else
            Check1.Checked = False
        End If

        If NetDef.CSYS.Sigcheck <> 0 Then '信号名の重複チェック
            SIGCheck1.Checked = True
        Else
            SIGCheck1.Checked = False
        End If


        ' Slots 0 to 9 of CSYS.Vcc and CSYS.Gnd map one to one onto the Txt1 and Txt2 control
        ' arrays.
        For mode_no = 0 To 9
            Txt1(mode_no).Text = VB.Trim(NetDef.CSYS.Vcc(mode_no))
            Txt2(mode_no).Text = VB.Trim(NetDef.CSYS.Gnd(mode_no))
        Next

        ' Sizes the form to the F3D panel plus fixed margins. F3D sits at the origin because F1D
        ' is later shown in the same place.
        Me.Width = F3D.Width + 12
        Me.Height = F3D.Height + 60
        F3D.Left = 0
        F3D.Top = 0
    End Sub

    Private Sub Opt2_Click()

    End Sub

    Private Sub Txt1_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Txt1.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        Dim index As Short = Txt1.GetIndex(eventSender)
        Dim ch As Short
        Dim rval As Short

        ' Esc clears the box. Enter runs VGchk, and if the name passes, focus moves to the next
        ' VCC box, wrapping from 9 back to 0. On failure VGchk has already put focus back on this
        ' box.
        If KeyAscii = 27 Then
            Txt1(index).Text = ""

        ElseIf KeyAscii = 13 Then
            rval = VGchk(0, index)
            If rval <> 0 Then GoTo KeyEnd
            ch = index + 1
            If ch > 9 Then ch = 0
            Txt1(ch).Focus()
        End If

KeyEnd:
        ' KeyAscii is never set to 0 in this handler, so every key still reaches the box.
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    Private Sub Txt1_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Txt1.Leave
        Dim index As Short = Txt1.GetIndex(eventSender)
        Dim rval As Short

        ' The result is ignored, so leaving is not blocked. A bad value still shows a message and
        ' VGchk asks for focus back.
        rval = VGchk(0, index)
    End Sub

    Private Sub Txt2_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Txt2.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        Dim index As Short = Txt2.GetIndex(eventSender)
        Dim ch As Short
        Dim rval As Short

        If KeyAscii = 27 Then
            Txt2(index).Text = ""

        ElseIf KeyAscii = 13 Then
            ' Same flow as Txt1, but VG = 1 makes VGchk check the GND box.
            rval = VGchk(1, index)
            If rval <> 0 Then GoTo KeyEnd
            ch = index + 1
            If ch > 9 Then ch = 0
            Txt2(ch).Focus()
        End If

KeyEnd:
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    Private Sub Txt2_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Txt2.Leave
        Dim index As Short = Txt2.GetIndex(eventSender)
        Dim rval As Short

        rval = VGchk(1, index)
    End Sub

    Private Sub Txt3_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Txt3.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        Dim rval As Short

        If KeyAscii = 27 Then
            Txt3.Text = ""

        ElseIf KeyAscii = 13 Then
            ' Enter only runs the directory check here; focus does not move.
            rval = DIRchk()
        End If

        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    Private Sub Txt3_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Txt3.Leave
    End Sub

    Private Sub Txt4_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Txt4.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        Dim wk_Flnm As String
        Dim rval As Short

        If KeyAscii = 27 Then
            Txt4.Text = ""

        ElseIf KeyAscii = 13 Then
            wk_Flnm = VB.Trim(Txt4.Text)
            ' The result is not acted on here. CCmd1_0_Click calls FCHECK again and stops when it
            ' returns nonzero.
            rval = NetDef.FCHECK(wk_Flnm)

        End If

        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' VG = 0 checks Txt1(ind); any other value checks Txt2(ind). Returns 0 for an empty or valid
    ''' name. Returns 1 for a name over 10 characters or one with any character that compares below
    ''' "!" or above "z". For example, "+5V" passes, while "VCC 5" fails on the space.
    ''' </summary>
    Private Function VGchk(ByRef VG As Short, ByRef ind As Short) As Short
        Dim wk_Vcc As String
        Dim wk_Ln, i As Short

        If VG = 0 Then
            wk_Vcc = VB.Trim(Txt1(ind).Text) 'VCC
        Else
            wk_Vcc = VB.Trim(Txt2(ind).Text) 'GND
        End If

        wk_Ln = Len(wk_Vcc)
        VGchk = 0
        If wk_Ln = 0 Then Exit Function

        If wk_Ln > 10 Then
            MsgBox(ResourcesGetString(6650), MsgBoxStyle.OkOnly, ResourcesGetString(1570)) '電源/GND信号が長すぎます
            If VG = 0 Then
                Txt1(ind).Focus()
            Else
                Txt2(ind).Focus()
            End If
            VGchk = 1
        Else
            For i = 1 To wk_Ln
                If (Mid(wk_Vcc, i, 1) < "!") Or (Mid(wk_Vcc, i, 1) > "z") Then
                    MsgBox(ResourcesGetString(2873), MsgBoxStyle.OkOnly, ResourcesGetString(1570)) '半角英文字を入れて下さい
                    If VG = 0 Then
                        Txt1(ind).Focus()
                    Else
                        Txt2(ind).Focus()
                    End If
                    VGchk = 1
                    Exit Function
                End If
            Next i
            VGchk = 0
        End If
    End Function
    Private Sub Mset_InitString()
        ' An error while setting one caption is skipped, so the remaining captions are still set.
        On Error Resume Next

        Me.Text = ResourcesGetString(2569) 'モード設定
        F1D.Text = ResourcesGetString(2912)             'ﾃﾞｨﾚｸﾄﾘの変更

        ToolTip1.SetToolTip(Dir1, ResourcesGetString(5297)) '目的のファオルダをダブルクリックで指定してください

        CCmd3_0.Text = ResourcesGetString(5863) '設定
        CCmd3_1.Text = ResourcesGetString(1828) 'キャンセル
        Check1.Text = ResourcesGetString(3121)  '信号名をリナンバーする $$45 -> S00001

        CCmd1_0.Text = ResourcesGetString(5863)
        F3D3.Text = ResourcesGetString(7278)
        F3D2.Text = ResourcesGetString(7279)
        Frame3D3.Text = ResourcesGetString(3135) '信号名変更リスト ファイル名
        Frame3D1.Text = ResourcesGetString(2911) '主なデータファイルの保存場所
        Cmd2.Text = ResourcesGetString(3803) '参照

        CCmd1_1.Text = ResourcesGetString(1828)

        SIGCheck1.Text = ResourcesGetString(3156) '信号名重複チェック


    End Sub

    Private Sub CCmd3_0_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CCmd3_0.Click
        ' Copies the picked folder into Txt3 without checking it. DIRchk runs later, on Enter or
        ' on save.
        Txt3.Text = Dir1.Path
        F1D.Visible = False
        F3D.Visible = True
        F3D.Enabled = True

    End Sub

    Private Sub CCmd3_1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CCmd3_1.Click
        ' Returns to the main panel and leaves Txt3 unchanged.
        F1D.Visible = False
        F3D.Visible = True
        F3D.Enabled = True
    End Sub

    Private Sub CCmd1_0_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CCmd1_0.Click
        Dim ii As Short
        Dim wk_p As String
        Dim wk_f As String
        Dim rval As Short

        ' Steps run in order: the directory is checked and stored, then the file name. If the file
        ' name fails, the new path is already in CSYS even though the form stays open.
        rval = DIRchk()
        If rval <> 0 Then
            Txt3.Focus()
            Exit Sub
        End If

        wk_p = VB.Trim(Txt3.Text)
        NetDef.CSYS.path = wk_p

        ToolTip1.SetToolTip(Txt3, VB.Trim(NetDef.CSYS.path))

        wk_f = VB.Trim(Txt4.Text)
        rval = NetDef.FCHECK(wk_f)
        If rval <> 0 Then
            Txt4.Focus()
            Exit Sub
        End If
        NetDef.CSYS.Listnm = wk_f

        ' Frsp is reset to 0 on every save.
        NetDef.CSYS.Frsp = 0 'ﾄｯﾌﾟ／ボトム指定の解除

        If Check1.Checked Then 'リナンバーの有無
            NetDef.CSYS.Cadorg = 1 'リナンバーする
        Else
            NetDef.CSYS.Cadorg = 0 'リナンバーしない
        End If

        If SIGCheck1.Checked Then '信号名重複確認
            NetDef.CSYS.Sigcheck = 1
        Else
            NetDef.CSYS.Sigcheck = 0
        End If

        ' The names are copied trimmed, as typed; VGchk is not rerun here.
        For ii = 0 To 9
            NetDef.CSYS.Vcc(ii) = VB.Trim(Txt1(ii).Text)
            NetDef.CSYS.Gnd(ii) = VB.Trim(Txt2(ii).Text)
        Next

        ' Yes writes the whole CSYS as record 1 of SYSADM under PutDir, and No keeps the changes
        ' in memory only. The form closes either way.
        If MsgBox(ResourcesGetString(2346), MsgBoxStyle.YesNo, ResourcesGetString(5359)) = MsgBoxResult.Yes Then
            wk_f = PathUtility.PUT_DIR & "SYSADM" 'システム定数ファイル

            Dim fa As New FileAccessor()
            fa.Open(wk_f)
            fa.PutData(Of Admin_F_MODULE.Admin_F)(NetDef.CSYS, 1)
            fa.Close()
        End If

        Me.Close()

    End Sub

    Private Sub CCmd1_1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CCmd1_1.Click
        ' Closes without touching CSYS, since values are copied into it only by the save button.
        Me.Close()
    End Sub

    Private Sub Cmd2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cmd2.Click
        Dim CurDir As String

        ' The picker starts at NET_DIR, with the drive taken from its first two characters:
        ' "C:\NET" gives "C:". F1D is then shown at the origin in place of F3D.
        CurDir = PathUtility.NET_DIR
        Drive.Drive = VB.Left(CurDir, 2)
        Dir1.Path = CurDir
        F1D.Left = 0
        F1D.Top = 0
        F1D.Visible = True
        F3D.Visible = False

    End Sub

End Class
