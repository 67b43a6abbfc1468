' Partial code of the ODBOut form that declares the record structures it fills and the handlers
' that copy its input controls into form fields. Each structure's init sets fields to start
' values, mostly -1 or 0 and empty names, and sizes its arrays. The handlers write ProfileSou, PS,
' VersNo, Unit, Step_Name and Pdct_Name as the user edits. SpCoord_LostFocus and
' SpCoord_TextChanged share the SpCoordLeaving flag, so coordinate warnings wait until focus
' leaves the box. PanelOnOff(0) locks the group boxes behind a progress panel, and any other value
' restores them.
Option Strict Off
Option Explicit On
Imports System.Math
Imports System.Runtime.InteropServices
Imports Common.Declare_System
Imports Common.UpgradeUtility
Imports VB = Microsoft.VisualBasic


Partial Public Class ODBOut
    Inherits System.Windows.Forms.Form
    Public Structure LayerSet
        Dim Flg As Short            'レイヤー存在フラグ(0:なし 1~:LAYER番号)
        Dim Attr As Short           '-1:other 1:p/g 2:noet 0:signal
        Dim Poj As Short            'マスター以降の順番
        Dim Pno As Short            '印刷レイヤー番号 and プロファイル内にある印刷レイヤーのオーダー
        Dim Name As String          'レイヤー名(Macro)
        Dim SouSet() As Short       '(0:なし 1:文字列 2:ルーチン 3:シンボル 4:パターン 5:スミベタ)
        Dim RTSE() As Short         'シートエンド(0)=余白 def=500/scale (1)=ラインウエイト最小
        ''' <summary>
        ''' The arrays stay Nothing until Init runs, so call it before indexing SouSet or RTSE.
        ''' </summary>
        Sub Init()
            ' ReDim SouSet(256) gives 257 slots, 0 through 256, the same range the loop below
            ' clears.
            ReDim SouSet(256)
            ReDim RTSE(1)
            Dim cnt As Short
            Flg = 0
            Attr = -1
            Poj = 0
            Pno = 0
            Name = ""
            For cnt = 0 To 256
                SouSet(cnt) = 0
            Next
            RTSE(0) = 0
            RTSE(1) = 0
        End Sub

    End Structure
    Public Structure DrillSet
        Dim Flg As Short    '0:なし 1~:存在
        Dim Name As String  '名称
        Dim thr() As Short   '最大/最小径
        ''' <summary>
        ''' thr gets two slots, 0 and 1, both cleared to 0.
        ''' </summary>
        Sub init()
            ReDim thr(1)
            Flg = 0
            Name = ""
            thr(0) = 0
            thr(1) = 0
        End Sub
    End Structure
    Public Structure NetSet
        Dim No As Integer       'Net 番号
        Dim SName As String     'Signal
        Dim PName As String     'Power/Ground
        Dim CName As String     '共通
        Sub init()
            No = -1
            SName = ""          '大文字小文字
            PName = ""          'Ｖでスタート
            CName = ""
        End Sub
    End Structure
    Public Structure CmpSet                             '-----Component information-----
        Dim No As Short             'Comp Template No
        Dim TB As Short             '0:top/1:bottom
        Dim CName As String         'Comp Name
        Dim ptr As Integer          'Comp Template ポインター
        Dim x As Double             'X Point
        Dim y As Double             'Y Point
        Dim ang As Double           'Comp 角度(Deg)
        Dim PinCnt As Integer       'Pin 数
        Dim PinIdx As Integer       'Pinindex
        Dim RPtr As Double          'Ref Info pointer
        ''' <summary>
        ''' No, ptr, PinIdx and RPtr start at -1 as their unset value, while PinCnt and the
        ''' coordinates start at 0.
        ''' </summary>
        Sub init()
            No = -1
            CName = ""
            x = 0
            y = 0
            R = 0
            ptr = -1
            PinCnt = 0
            PinIdx = -1
            RPtr = -1
        End Sub
    End Structure
    Public Structure FidSet
        Dim LId As Short            'Layer id
        Dim Kind As Short           '0:Pad/1:Via/2:Line/3:Arc/4:Surface/5:Via/6:Cline/7:CArc
        Dim Bid As Long             'Begine element id
        Dim Eid As Long             'End element id
        Dim BP As Long              'Begine Point
        Dim PP As Long              'Paint pointer
        Dim Via As Long             'Via pointer
        ''' <summary>
        ''' Every id and pointer starts at -1 except Via, which starts at 0.
        ''' </summary>
        Sub init()
            LId = -1
            Kind = -1
            Bid = -1
            Eid = -1
            BP = -1
            PP = -1
            Via = 0
        End Sub
    End Structure
    Public Structure PkgSet
        Dim PID As Integer          '-----Package Info-----
        Dim Hight As Single
        Sub init()
            PID = 0
            Hight = 0
        End Sub
    End Structure
    Public Structure CSNTSet
        Dim NID As Integer
        Dim Pindex As Single
        Dim Cindex As Single
        Dim sid As Integer
        ''' <summary>
        ''' Pindex and Cindex are Single yet start at -1 like the integer ids.
        ''' </summary>
        Sub init()
            NID = -1
            Pindex = -1
            Cindex = -1
            sid = -1
        End Sub
    End Structure


    ''' <summary>
    ''' Only flg = 0 shows the progress panel, and every other value, not just 1, takes the restore
    ''' branch.
    ''' </summary>
    Private Sub PanelOnOff(ByVal flg As Short)
        If flg = 0 Then
            GeneralPanel.Enabled = False
            CompGB.Enabled = False
            NetGB.Enabled = False
            LayerGB.Enabled = False
            DrillGB.Enabled = False
            ' The panel is placed at GeneralPanel's left edge and NetGB's top edge, so it covers
            ' the locked area.
            ProgressPnl.Left = GeneralPanel.Left
            ProgressPnl.Top = NetGB.Top
            Progress.Value = 0
            ProgressPnl.Visible = True
            ' Refresh repaints the panel now rather than waiting for the next paint message.
            ProgressPnl.Refresh()
        Else
            Progress.Value = 10000
            ' Progress stays at 10000 for one second before the panel is hidden.
            Sleep(1000)
            ProgressPnl.Visible = False
            GeneralPanel.Enabled = True
            CompGB.Enabled = True
            NetGB.Enabled = True
            LayerGB.Enabled = True
            DrillGB.Enabled = True
        End If
    End Sub



    Private Sub ProfileCmb_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ProfileCmb.SelectedIndexChanged
        Dim buf As String
        buf = ProfileCmb.Text
        ' Only the text before the first colon is read, so "3:Default" gives 3, and text with no
        ' colon gives -1.
        If InStr(buf, ":") > 0 Then
            ProfileSou = CShort(VB.Left(buf, InStr(buf, ":") - 1))
        Else
            ProfileSou = -1
        End If
    End Sub
    ' True while SpCoord_LostFocus runs the full check on the text left in the box.
    Private SpCoordLeaving As Boolean

    ''' <summary>
    ''' The flag makes TextChanged act as if focus had gone, so an empty or bad entry gets its
    ''' message now.
    ''' </summary>
    Private Sub SpCoord_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles SpCoord.LostFocus
        SpCoordLeaving = True
        SpCoord_TextChanged(sender, e)
        SpCoordLeaving = False
    End Sub

    Private Sub SpCoord_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SpCoord.TextChanged
        ' A failed CDbl jumps to NOT_NUMERIC, and so does non-empty text with no comma, which
        ' falls through to the label.
        On Error GoTo NOT_NUMERIC
        Dim index As Integer
        Dim buf As String
        If SpCoord.Text.Length = 0 Then
            ' While the user is still typing, the question waits until focus leaves.
            If SpCoord.Focused AndAlso Not SpCoordLeaving Then Exit Sub
            ' On OK both coordinates become 0, and setting the text runs this handler again, which
            ' parses the new "x , y" text back into PS.
            If MsgBox(ResourcesGetString(9771), MsgBoxStyle.OkCancel, ResourcesGetString(8205)) = vbOK Then
                PS(0) = 0.0#
                PS(1) = 0.0#
                SpCoord.Text = Format(PS(0), "####.0##") & " , " & Format(PS(1), "####.0##")
            End If
            Exit Sub
        End If
        ' Only the first comma splits the text, so "12.5 , 30" gives PS(0)=12.5 and PS(1)=30, and
        ' "12.5," gives PS(1)=0.
        index = InStr(SpCoord.Text, ",")
        If index <> 0 Then
            buf = Trim(VB.Left(SpCoord.Text, InStr(SpCoord.Text, ",") - 1))
            If buf.Length > 0 Then
                ' PS(0) is stored before PS(1) is parsed, so if the second part fails, PS(0) keeps
                ' the new value.
                PS(0) = CDbl(buf)
            Else
                PS(0) = 0
            End If
            buf = Trim(VB.Right(SpCoord.Text, SpCoord.Text.Length - InStr(SpCoord.Text, ",")))
            If buf.Length > 0 Then
                PS(1) = CDbl(buf)
            Else
                PS(1) = 0
            End If
            Exit Sub
        End If
NOT_NUMERIC:
        ' Partial text typed so far keeps PS as it was; the message waits until focus leaves.
        If SpCoord.Focused AndAlso Not SpCoordLeaving Then Exit Sub
        MsgBox(ResourcesGetString(9772), , ResourcesGetString(8205))
        ' Rewriting the box from PS restores the last good pair, and the text change re-enters
        ' this handler with parsable text.
        SpCoord.Text = Format(PS(0), "####.0##") & " , " & Format(PS(1), "####.0##")
        Exit Sub
    End Sub
    Private Sub VersCmb_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles VersCmb.SelectedIndexChanged
        ' The list index is offset by 7, so index 0 gives 7 and index 2 gives 9, and no selection
        ' (-1) gives 6.
        VersNo = CShort(VersCmb.SelectedIndex + 7)
    End Sub

    Private Sub UnitCmb_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UnitCmb.SelectedIndexChanged
        ' Unit takes the raw index, which is -1 when nothing is selected.
        Unit = UnitCmb.SelectedIndex
    End Sub

    Private Sub StepName_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles StepName.LostFocus
        Dim buf As String
        ' Lowercasing happens only on leaving, and assigning Text fires StepName_TextChanged,
        ' which stores the lowercase name.
        buf = LCase(StepName.Text)
        If StepName.Text <> buf Then StepName.Text = buf
    End Sub
    Private Sub StepName_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StepName.TextChanged
        ' Step_Name follows every keystroke, so it can hold mixed case until focus leaves.
        If Step_Name <> StepName.Text Then Step_Name = StepName.Text
    End Sub
    Private Sub PdctName_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles PdctName.LostFocus
        Dim buf As String
        ' As with StepName, only a changed text is written back, and that write updates Pdct_Name
        ' through PdctName_TextChanged.
        buf = LCase(PdctName.Text)
        If PdctName.Text <> buf Then PdctName.Text = buf
    End Sub
    Private Sub PdctName_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PdctName.TextChanged
        If Pdct_Name <> PdctName.Text Then Pdct_Name = PdctName.Text
    End Sub


End Class
