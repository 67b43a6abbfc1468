' Runs a small monitor window that makes a highlighted drawing blink on the main work view. The
' check box starts or stops Timer1. Each tick flips the shared flag DRAG_FF_SW between drawing the
' highlight with CDISP_BLOCK and removing the "BLINK" after-draw item, then repaints work_dw.
' Loading restores the saved window position and ticks the check box, which starts the blinking.
' Closing removes the highlight, resets RP_TBL_CNT and BranchInx, and stores the position; key
' presses are passed on to key_in_proc.
Option Strict Off
Option Explicit On

Imports System.Math
Imports VB = Microsoft.VisualBasic
Imports DataSetLibrary
Imports DataSetLibrary.FilePackage

Friend Class NET_VWIE

    Private Sub Check1_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Check1.CheckStateChanged

        If Check1.CheckState = System.Windows.Forms.CheckState.Checked Then
            Timer1.Enabled = True
        Else
            Timer1.Enabled = False
            ' If blinking stops while the highlight is hidden (flag 0), draw it once so it stays
            ' visible; flag 1 records that it is shown.
            If DRAG_FF_SW = 0 Then
                GLOBAL_Renamed.CDISP_BLOCK(1, RP_TBL_CNT + 1, 0.0#, 0.0#, 0)
                DRAG_FF_SW = 1
            End If
        End If
        'キーイベントを受け取れるようにフォーカスを移動
        work_dw.P1.Focus()
    End Sub

    Private Sub Check1_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Check1.KeyDown
        ' KeyData \ &H10000 shifts the modifier bits down so Shift gives 1, Ctrl 2 and Alt 4; for
        ' example Ctrl+A (&H20041) passes 2.
        DD_Module1.key_in_proc(eventArgs.KeyCode, eventArgs.KeyData \ &H10000)
    End Sub

    Private Sub NET_VWIE_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        DD_Module1.key_in_proc(eventArgs.KeyCode, eventArgs.KeyData \ &H10000)
    End Sub

    Private Sub NET_VWIE_Load(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles MyBase.Load

        Dim ani, ali As Single
        Dim wid As Single
        Dim sysp As Single

        NET_VWIE_InitString()

        SetCharset(Me)
        UNLOAD_MINI_FORM(1)

        ' The size is read before the form is moved and written back afterwards, so repositioning
        ' leaves its height and width as they were.
        ani = Me.Height
        wid = Me.Width
        ali = Me.Left
        sysp = Screen.PrimaryScreen.Bounds.Height * 3

        ' "999999" in the saved left position means no position was stored, so the window is
        ' placed just below MIRACLE_1.ue.
        If Config.Custom.NVWINL = "999999" Then
            Me.Top = MIRACLE_1.ue.Bottom
            Me.Left = MIRACLE_1.Left
        Else
            Me.Top = Config.Custom.NVWINT
            Me.Left = Config.Custom.NVWINL
        End If

        Me.Height = CInt(ani)
        Me.Width = CInt(wid)

        mini_win_ON(28) = DD_Data_MODULE.ShowStatus.Show '//HIDE / show
        MENU_code = 55

        ' Setting the box fires CheckStateChanged, which enables Timer1, so the window opens
        ' already blinking.
        Check1.Checked = True

    End Sub

    Private Sub NET_VWIE_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        mini_win_ON(28) = DD_Data_MODULE.ShowStatus.Hide '//HIDE / show
        ' Remove the highlight if it may still be drawn; RP_TBL_CNT = -1 then marks the table as
        ' empty for the next use.
        If DRAG_FF_SW = 1 Or RP_TBL_CNT >= 0 Then
            work_dw.Disp.AfterDraw.DelItem("BLINK")
            DRAG_FF_SW = 0
        End If

        RP_TBL_CNT = -1
        BranchInx.Clear()

        Config.Custom.NVWINT = Me.Top
        Config.Custom.NVWINL = Me.Left

    End Sub

    Private Sub Timer1_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Timer1.Tick

        ' Catches a tick that arrives after the box was cleared; unlike the check handler, this
        ' path redraws through DisConduction.
        If Check1.CheckState = System.Windows.Forms.CheckState.Unchecked Then  ' 点滅処理
            Timer1.Enabled = False
            If DRAG_FF_SW = 0 Then
                DRAG_FF_SW = 1
                DisConduction(1, -1)
            End If
        Else
            ' Flag 1 means the highlight is shown, so this tick hides it; flag 0 shows it again,
            ' giving one toggle per tick.
            If DRAG_FF_SW = 1 Then
                DRAG_FF_SW = 0
                work_dw.Disp.AfterDraw.DelItem("BLINK")
            Else
                DRAG_FF_SW = 1
                GLOBAL_Renamed.CDISP_BLOCK(1, RP_TBL_CNT + 1, 0.0#, 0.0#, 0)
            End If
            work_dw.RefreshPicture(0, True)
        End If

    End Sub

    Private Sub NET_VWIE_InitString()
        ' A resource string that fails to load is skipped, and that caption is left unchanged.
        On Error Resume Next

        '// form text//3918 "同電位表示＆端子情報 モニタ"
        [Text] = Common.UpgradeUtility.ResourcesGetString(3918) '"同電位表示＆端子情報 モニタ"

        Check1.Text = Common.UpgradeUtility.ResourcesGetString(5105) '"点滅"  

        ' SetIndex binds each label into the Label4 array before its text is set by index.
        Label4.SetIndex(_Label4_3, CShort(3))
        Label4(3).Text = Common.UpgradeUtility.ResourcesGetString(4603) '"座標  Y"
        Label4.SetIndex(_Label4_1, CShort(1))
        Label4(1).Text = Common.UpgradeUtility.ResourcesGetString(4604) '"座標 X"
        Label4.SetIndex(_Label4_4, CShort(4))
        Label4(4).Text = Common.UpgradeUtility.ResourcesGetString(5442) '"端子番号"
        Label4.SetIndex(_Label4_0, CShort(0))
        Label4(0).Text = Common.UpgradeUtility.ResourcesGetString(6286) '"部品参照名"
        Label4.SetIndex(_Label4_2, CShort(2))
        Label4(2).Text = Common.UpgradeUtility.ResourcesGetString(3076) '"信 号 名"
        Label4.SetIndex(_Label4_5, CShort(5))
        Label4(5).Text = Common.UpgradeUtility.ResourcesGetString(5751) '"表示方法"

        Label1.Text = Common.UpgradeUtility.ResourcesGetString(6449) '  "配線長 (mm)"

    End Sub

End Class
