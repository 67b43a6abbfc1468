' Builds the ribbon-style main menu, turns ribbon selections into calls on the existing classic
' menu handlers, and keeps the drawing window in step with its scroll bars. MainMenuSet registers
' tabs and buttons once; MainMenuTAB_MenuChenge then dispatches on the selected button's name, and
' buttons that need a choice open a context list through RibbonMenuShow. WSCL1 and HSCL1 values
' map to the world window MX1..MX2 and MY1..MY2 in ScrollChange, while SetScrollBarValues,
' SetScrollValue and SetScrollCenterValue push the window back into the bars. The shared
' ScrollSkip flag brackets those setters, and while it is True the next ScrollChange call only
' clears it and returns.
Option Strict Off
Option Explicit On
Partial Class MIRACLE_1
#Region "Windows フォーム デザイナによって生成されたコード "
	Inherits System.Windows.Forms.Form
#End Region 
	
	''' <summary>
	''' Registers every ribbon tab and button; PCBMainMenuViwe at the end displays the menu, so all
	''' tabs must be registered before it runs.
	''' </summary>
	Private Sub MainMenuSet()
        Dim no As Integer
        Dim MenuResources As New System.Resources.ResourceManager(GetType(MIRACLE_1))
        '--------------------------------------------------------------------------------------------------------
        'メニュータブjアイコンを設定
        no = 0
#Region "---ファイル"
        ' TabNameSet must come before the MenuNameSet calls of its tab, and the index in no must
        ' match the tab's position: the first tab is 0, the second 1, and so on.
        MainMenuTab.TabNameSet("ファイル")
        MainMenuTab.MenuNameSet(no, "Rbn_Open", "開く", MenuResources.GetObject("Open.Image"), False)
        MainMenuTab.MenuNameSet(no, "Rbn_Save", "保存", MenuResources.GetObject("Save.Image"), False)
        MainMenuTab.MenuNameSet(no, "Rbn_Input", "入力", MenuResources.GetObject("Input.Image"), True)
        MainMenuTab.MenuNameSet(no, "Rbn_Output", "出力", MenuResources.GetObject("Output.Image"), True)
        MainMenuTab.MenuNameSet(no, "Rbn_Print", "印刷", MenuResources.GetObject("Print.Image"), False)
        MainMenuTab.MenuNameSet(no, "Rbn_Setting", "設定", MenuResources.GetObject("Setting.Image"), False)
#End Region
        ' Each tab is followed by an increment so the next tab's buttons go to the next index;
        ' adding a tab means adding its TabNameSet, its buttons and one increment in the same
        ' order.
        no += 1
#Region "---表示"
        MainMenuTab.TabNameSet("表示")
        MainMenuTab.MenuNameSet(no, "Rbn_ZoomIn", "拡大", MenuResources.GetObject("ZoomIn.Image"), False)
        MainMenuTab.MenuNameSet(no, "Rbn_ZoomOut", "縮小", MenuResources.GetObject("ZoomOut.Image"), False)
        MainMenuTab.MenuNameSet(no, "Rbn_ZoomArea", "領域拡大", MenuResources.GetObject("ZoomInRyou.Image"), False)
        MainMenuTab.MenuNameSet(no, "Rbn_Redisplay", "再表示", MenuResources.GetObject("View.Image"), False)
        MainMenuTab.MenuNameSet(no, "Rbn_LayListChange", "表示層バー切替", MenuResources.GetObject(""), True)
        MainMenuTab.MenuNameSet(no, "Rbn_LineShowSwich", "線幅表示" & vbCrLf & "切替", MenuResources.GetObject("ViewMode.Image"), False)
        MainMenuTab.MenuNameSet(no, "Rbn_FullDisplay", "全画面表示", MenuResources.GetObject("FullDisplay.Image"), False)
        MainMenuTab.MenuNameSet(no, "Rbn_HoleSizDisp", "穴径表示", MenuResources.GetObject("HoleOnOff.Image"), False)
        MainMenuTab.MenuNameSet(no, "Rbn_SurfaceChange", "輪郭表示", MenuResources.GetObject("SurfaceChange.Image"), False)
        MainMenuTab.MenuNameSet(no, "Rbn_DefColChange", "色表示", MenuResources.GetObject("DefColChange.Image"), False)
#End Region
        no += 1
#Region "---チェック"
        MainMenuTab.TabNameSet("チェック")
        MainMenuTab.MenuNameSet(no, "Rbn_DesignRuleCheck", "DRCチェック", MenuResources.GetObject("DesignRuleCheck.Image"), False)
        MainMenuTab.MenuNameSet(no, "Rbn_SynSignalPin", "同電位端子表示", MenuResources.GetObject("Conduction.Image"), False)
        MainMenuTab.MenuNameSet(no, "Rbn_Measure", "距離測定", MenuResources.GetObject("Measure.Image"), False)
        MainMenuTab.MenuNameSet(no, "Rbn_Comparison", "基板データ照合", MenuResources.GetObject("Comparison.Image"), False)
#End Region
        no += 1
#Region "---検索"
        MainMenuTab.TabNameSet("検索")
        MainMenuTab.MenuNameSet(no, "Rbn_ReferenceSeach", "部品番号" & vbCrLf & "検索", MenuResources.GetObject("Find.Image"), False)
        MainMenuTab.MenuNameSet(no, "Rbn_PartNameSeach", "部品名検索", MenuResources.GetObject("FindParts.Image"), False)
        MainMenuTab.MenuNameSet(no, "Rbn_NetListSeach", "ネットリストによる検索", MenuResources.GetObject("Net.Image"), False)
        MainMenuTab.MenuNameSet(no, "Rbn_DcodeHoleSeach", "Dコード・穴径検索", MenuResources.GetObject("DcodeHoleSeach.Image"), False)
#End Region
        no += 1
#Region "---基板情報"
        MainMenuTab.TabNameSet("基板情報")
        MainMenuTab.MenuNameSet(no, "Rbn_BoardReports", "基板レポート", MenuResources.GetObject("BoardReports.Image"), False)
        MainMenuTab.MenuNameSet(no, "Rbn_NetList", "ネットリスト", MenuResources.GetObject("NetLST.Image"), False)
        MainMenuTab.MenuNameSet(no, "Rbn_UsePartList", "使用部品" & vbCrLf & "一覧", MenuResources.GetObject("Parts.Image"), False)
#End Region
        no += 1
#Region "---補助機能"
        MainMenuTab.TabNameSet("補助機能")
        MainMenuTab.MenuNameSet(no, "Rbn_LayerSetting", "層構成", MenuResources.GetObject("LayerSetting.Image"), False)
        MainMenuTab.MenuNameSet(no, "Rbn_DcodeSetting", "Dコード設定", MenuResources.GetObject("Aperture.Image"), False)
        MainMenuTab.MenuNameSet(no, "Rbn_STcodeSetting", "STコード設定", MenuResources.GetObject("STCode.Image"), False)
        MainMenuTab.MenuNameSet(no, "Rbn_FlashGenerateToRand", "フラッシュからランド生成", MenuResources.GetObject("FlashGenerateToRand.Image"), False)
#End Region
        no += 1
#Region "---マニュアル"
        MainMenuTab.TabNameSet("マニュアル")
        MainMenuTab.MenuNameSet(no, "Rbn_Manual", "目次", MenuResources.GetObject("Manual.Image"), False)
        MainMenuTab.MenuNameSet(no, "Rbn_Version", "バージョン" & vbCrLf & "情報", MenuResources.GetObject("Version.Image"), False)
        MainMenuTab.MenuNameSet(no, "Rbn_Swich", "切替", MenuResources.GetObject(""), False)
#End Region
        no += 1

        ' Runs once after all seven tabs are registered.
        MainMenuTab.PCBMainMenuViwe()
	End Sub

    ''' <summary>
    ''' The ribbon's Input, Output and Print items drop down the entries that their handlers
    ''' route by text. An entry whose classic menu item is hidden (the paid inputs in the viewer)
    ''' stays out; Nothing means the entry has no classic item.
    ''' </summary>
    Private Sub InputMenuSet()
        ' Pairs are shown in this order; an entry whose item is hidden is dropped, so the list can
        ' be shorter than the pairs given.
        RibbonMenuShow(AddressOf InputMenu_Click, "ガーバー", a1(60), "ODB++", Nothing, "マウント", a1(67), "DXF", a1(70), "NC", a1(40),
                       "ネット", Nothing, "デザインファイル", a1(50), "PWS", a1(30), "BDデータ", a1(35), "ALG", a1(54))
    End Sub

    Private Sub OutputMenuSet()
        ' Only pairs whose item is Nothing or available appear, so ODB++ is always listed here.
        RibbonMenuShow(AddressOf OutputMenu_Click, "ODB++", Nothing, "マウント", a1(68), "DXF", a1(71))
    End Sub

    Private Sub PrintMenuSet()
        ' Entries are filtered on the availability of PRI(0) and PRI(2).
        RibbonMenuShow(AddressOf PrintMenu_Click, "全体画面イメージ印刷", PRI(0), "連続印刷", PRI(2))
    End Sub

    ''' <summary>
    ''' The layer-bar modes of the classic layer menu; an entry runs the item of the same text.
    ''' </summary>
    Private Sub LayListMenuSet()
        ' Each entry's text is the classic item's current text, so LayListMenu_Click can find the
        ' item again by comparing texts.
        RibbonMenuShow(AddressOf LayListMenu_Click, _lay_list.Text, _lay_list, _lay_normal.Text, _lay_normal, _lay_lay.Text, _lay_lay)
    End Sub

    ''' <summary>
    ''' Routes a layer-bar entry back to the classic item whose text matches; sender is the item
    ''' that RibbonMenuShow created, and Text is read late-bound.
    ''' </summary>
    Private Sub LayListMenu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        For Each Item As ToolStripMenuItem In New ToolStripMenuItem() {_lay_list, _lay_normal, _lay_lay}
            ' Every item whose text matches runs _lay_Click, so two classic items with the same
            ' text would both run.
            If Item.Text = sender.Text Then _lay_Click(Item, e)
        Next
    End Sub

    ''' <summary>
    ''' Items holds pairs of entry text and classic menu item. The list opens below the selected
    ''' ribbon button.
    ''' </summary>
    Private Sub RibbonMenuShow(ByVal Handler As EventHandler, ByVal ParamArray Items() As Object)
        ' A new list is built on each call, so the entries reflect item availability at the moment
        ' the ribbon button is pressed.
        Dim CS As New ContextMenuStrip
        ' Items must hold an even count, text then item; an odd count makes Items(i + 1) read past
        ' the end on the last pair.
        For i As Integer = 0 To Items.Length - 1 Step 2
            ' OrElse stops before the cast when the item is Nothing, so entries without a classic
            ' item are always added.
            If Items(i + 1) Is Nothing OrElse CType(Items(i + 1), ToolStripItem).Available Then
                CS.Items.Add(CStr(Items(i)), Nothing, Handler)
            End If
        Next
        ' X is the selected button's position and Y is the full height of MainMenuTab, so the list
        ' opens just under the ribbon.
        CS.Show(MainMenuTab, New Point(MainMenuTab.SelectMenuPoint.X, MainMenuTab.Height))
    End Sub
    ''' <summary>
    ''' Dispatches on SelectMenuName rather than on index, so the names here must match those given
    ''' to MenuNameSet in MainMenuSet.
    ''' </summary>
    Private Sub MainMenuTAB_MenuChenge(ByVal index As Integer) Handles MainMenuTab.MenuChenge
        Select Case MainMenuTab.SelectMenuName
            Case "Rbn_Open"
                OPEN_FILE_COMP()
            Case "Rbn_Save"
                ' Each ribbon button reuses a classic handler by passing the matching
                ' control-array item as sender, so the handler behaves as if that item were
                ' clicked.
                a1_Click(a1(MENU_VIEW3_2), New System.EventArgs())
            Case "Rbn_Input"
                InputMenuSet()
            Case "Rbn_Output"
                OutputMenuSet()
            Case "Rbn_Print"
                PrintMenuSet()
            Case "Rbn_Setting"
                _a1_Setting_Click(_a1_Setting, New System.EventArgs())


            Case "Rbn_ZoomIn"
                a2_Click(a2(0), New System.EventArgs())
            Case "Rbn_ZoomOut"
                a2_Click(a2(1), New System.EventArgs())
            Case "Rbn_ZoomArea"
                a2_Click(a2(2), New System.EventArgs())
            Case "Rbn_Redisplay"
                a2_Click(a2(3), New System.EventArgs())
            Case "Rbn_LineShowSwich"
                a2_Click(a2(4), New System.EventArgs())
            Case "Rbn_FullDisplay"
            Case "Rbn_DispLayChange"
                a2_Click(a2(16), New System.EventArgs())
            Case "Rbn_LayListChange"
                LayListMenuSet()
            Case "Rbn_HoleSizDisp"
                tbrButton_ButtonClick(HoleOnOff, New System.EventArgs())
            Case "Rbn_SurfaceChange"
                ' Toggles outline display: with DefHatch at 3, DHatch goes 1 to 3, then 3 back to
                ' 1; if DefHatch is 1 the value stays 1.
                If DHatch = 1 Then
                    DHatch = DefHatch
                Else
                    DHatch = 1
                End If
                REDRAW_WIN()
            Case "Rbn_DefColChange"
                ' A zero SigCol is first raised to 1 so the toggle below starts from a set value.
                If Config().View().SigCol = 0 Then
                    Config().View().SigCol = 1
                End If
                ' Xor 2 flips only that bit: 1 becomes 3 and 3 becomes 1, so a starting 0 ends at
                ' 3 on the first press.
                Config().View().SigCol = Config().View().SigCol Xor 2
                Call Disp_Color_Call(-1)
                REDRAW_WIN()


            Case "Rbn_DesignRuleCheck"
                GLOBAL_Renamed.WindowShow(formDRC2, Me)
            Case "Rbn_SynSignalPin"
                a3_Click(a3(0), New System.EventArgs())
            Case "Rbn_Measure"
                a5_Click(a5(MENU_VIEW3_2), New System.EventArgs())
            Case "Rbn_ReferenceSeach"
                a3_Click(a3(MENU_PARTL), New System.EventArgs())
            Case "Rbn_PartNameSeach"
                a3_Click(a3(MENU_PARTF), New System.EventArgs())
            Case "Rbn_NetListSeach"
                ' The item index is an arithmetic result of two named constants, so changing
                ' either constant moves this target.
                a3_Click(a3(MENU_SIMLS - MENU_SEPA4), New System.EventArgs())
            Case "Rbn_DcodeHoleSeach"
                a3_Click(a3(MENU_SIMLS), New System.EventArgs())
            Case "Rbn_BoardReports"
                a3_Click(a3(MENU_SEPA4), New System.EventArgs())
            Case "Rbn_NetList"
                a3_Click(a3(MENU_VIEW3_2), New System.EventArgs())
            Case "Rbn_UsePartList"
                a3_Click(a3(7), New System.EventArgs())


            Case "Rbn_LayerSetting"
                a5_Click(a5(MENU_NETSR), New System.EventArgs())
            Case "Rbn_DcodeSetting"
                a5_Click(a5(MENU_NETLS), New System.EventArgs())
            Case "Rbn_STcodeSetting"
                a5_Click(a5(15 + 1), New System.EventArgs())
            Case "Rbn_FlashGenerateToRand"
                a5_Click(a5(9), New System.EventArgs())
            Case "Rbn_Comparison"
                _a5_comp_Click(_a5_comp, New System.EventArgs())


            Case "Rbn_Manual"
                a6_Click(a6(0), New System.EventArgs())
            Case "Rbn_Version"
                a6_Click(a6(1), New System.EventArgs())
            Case "Rbn_Swich"
                menu_Swich(1)


        End Select
    End Sub
    ''' <summary>
    ''' Each net menu item passes a fixed constant to SetItemNetDisp.
    ''' </summary>
    Private Sub _net_0_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles _net_0.Click
        SetItemNetDisp(MENU_VIEW3_2)
    End Sub
    Private Sub _net_1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles _net_1.Click
        SetItemNetDisp(MENU_PARTL)
    End Sub
    Private Sub _net_2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles _net_2.Click
        SetItemNetDisp(MENU_NAMEF)
    End Sub
    Private Sub _net_3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles _net_3.Click
        SetItemNetDisp(MENU_SEPA4)
    End Sub
    ' スクロールをアクティブにする
    Public Property ScrollSkip() As Boolean
        Get
            ' The flag marks programmatic scroll-bar updates so that ScrollChange can tell them
            ' from user scrolling.
            ScrollSkip = _scroll_Skip
        End Get
        Set(ByVal Value As Boolean)
            _scroll_Skip = Value
        End Set
    End Property
    ''' <summary>
    ''' Converts a scroll-bar value into the world window: horizontally the value becomes the left
    ''' edge; vertically the bar runs against Y, so the value is mirrored through Maximum + Minimum.
    ''' </summary>
    Private Sub ScrollChange(ByVal newScrollValue As Integer, ByVal direction As ScrollDirection)
        Dim bw, bh, h As Single
        Dim ModeFlg As Short

        ' Any runtime error in the redraw sequence goes to ScollChange_Err.
        On Error GoTo ScollChange_Err
12345:

        ' The skip flag is consumed by one call: it is cleared here, so only the first scroll
        ' after a programmatic update is dropped.
        If ScrollSkip = True Then                       ' 組込み中はスクロールイベント発生を無視
            ScrollSkip = False
            Exit Sub
        End If
        ' SDflg and REDRAW_LOCK_SW are raised before the window moves; the lock is released only
        ' after WIN_MODE_BACK(1) on the normal path.
        SDflg = 1
        REDRAW_LOCK_SW = 1
        ' Example: MX1 100, MX2 400 and horizontal value 250 give width 300, so MX1 becomes 250
        ' and MX2 550; vertically, with Minimum -50, Maximum 150, value 20 and height 60, h is 80,
        ' so MY2 becomes 80 and MY1 20. Scale then puts (MX1, MY2) at the top-left corner, so Y
        ' grows upward.
        ModeFlg = 0
12348:  WIN_MODE_BACK(ModeFlg)
12349:  If direction = ScrollDirection.Horizontal Then
12350:      bw = Int(MX2 - MX1)
12351:      MX1 = newScrollValue
12352:      MX2 = newScrollValue + bw

        Else
12353:      bh = Int(MY2 - MY1)
12354:      h = HSCL1.Maximum + HSCL1.Minimum - newScrollValue
12355:      MY1 = h - bh
12356:      MY2 = h

        End If

12359:  CType(CType(work_dw, Common.HasPanelGraphics).P1Graphics, Common.Vb6Graphics).Scale(CSng(MX1), CSng(MY2), CSng(MX2), CSng(MY1), Common.Vb6Enum_MODULE.Vb6ScaleMode.vbUser)
12360:  JYUJI_MOVE()
12362:  work_dw.P1DrawWidth = 1

12363:      mini.Redraw()

12364:  ModeFlg = 1
12365:  WIN_MODE_BACK(ModeFlg)

12366:  REDRAW_LOCK_SW = 0

' The normal path reaches this label and marks the picture source for redraw before leaving.
ScollChange_End:
12368:  work_dw.RP_SourceReDraw = True

        Exit Sub
' Error handling is switched off first so a failure while showing the message cannot loop back
' into this handler.
ScollChange_Err:
        On Error GoTo 0

        Dim MESS As String

        MESS = "予期せぬエラーが発生しました" & vbCrLf & "システムを終了します"
        ' After the critical message, End terminates the whole program, so the lines after it are
        ' not reached.
        MsgBox(MESS & vbCrLf & "[][MIRACLE]" & vbCrLf & vbCrLf & "MESSAGE:ＷＥＢ－ＭＩＲＡＣＬＥシステムエラー ", MsgBoxStyle.Critical)
        End

        Resume Next
    End Sub
    Private Sub HSCL1_Scroll(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.ScrollEventArgs) Handles HSCL1.Scroll
        ' EndScroll is ignored because the events before it already carried the final value.
        If eventArgs.Type = System.Windows.Forms.ScrollEventType.EndScroll Then Exit Sub
        ScrollChange(eventArgs.NewValue, ScrollDirection.Vertical)
        ' ScrollChange only recomputes the window, and this refresh redraws the picture
        ' afterwards.
        work_dw.RefreshPicture(0, True)
    End Sub
    Private Sub WSCL1_Scroll(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.ScrollEventArgs) Handles WSCL1.Scroll
        If eventArgs.Type = System.Windows.Forms.ScrollEventType.EndScroll Then Exit Sub
        ScrollChange(eventArgs.NewValue, ScrollDirection.Horizontal)
        work_dw.RefreshPicture(0, True)
    End Sub
    ''' <summary>
    ''' Moves the view one step for arrow-style input: Index 0 and 1 lower and raise WSCL1, 2 and 3
    ''' raise and lower HSCL1, and other values do nothing.
    ''' </summary>
    Public Sub KeyDownScroll(ByRef Index As Short, ByRef flg As Short)
        Dim SWF1 As Single
        Dim dwx, dwy As Single

        ' A non-zero flg gives a step of half the visible extent; zero gives a fifth.
        If flg <> 0 Then
            SWF1 = 2.0#
        Else
            SWF1 = 5.0#
        End If
        ' Example: a visible width of 300 gives dwx 150 with flg set and 60 without; a width of 3
        ' gives 0.6, which the next check raises to 1.
        dwx = (MX2 - MX1) / SWF1
        dwy = (MY2 - MY1) / SWF1

        ' Without this floor a highly zoomed view would give steps below one unit, which would not
        ' move an integer bar.
        If dwx < 1 Then
            dwx = 1
        End If
        If dwy < 1 Then
            dwy = 1
        End If

        ' Because HSCL1 is mirrored in ScrollChange, raising its value (case 2) moves the window
        ' toward smaller Y and lowering it (case 3) toward larger Y.
        Select Case Index
            Case 0
                If WSCL1.Value - dwx < WSCL1.Minimum Then
                    WSCL1.Value = WSCL1.Minimum

                Else
                    WSCL1.Value -= dwx

                End If
                ScrollChange(WSCL1.Value, ScrollDirection.Horizontal)
                Exit Sub
            Case 1
                ' The upper limit is Maximum minus LargeChange, the thumb's last position, so the
                ' window never scrolls past the end of the bar.
                If WSCL1.LargeChange + WSCL1.Value + dwx > WSCL1.Maximum Then
                    WSCL1.Value = WSCL1.Maximum - WSCL1.LargeChange

                Else
                    WSCL1.Value += dwx

                End If
                ScrollChange(WSCL1.Value, ScrollDirection.Horizontal)
                Exit Sub
            Case 2
                ' Same limit as the horizontal case, applied to the vertical bar.
                If HSCL1.LargeChange + HSCL1.Value + dwy > HSCL1.Maximum Then
                    HSCL1.Value = HSCL1.Maximum - HSCL1.LargeChange

                Else
                    HSCL1.Value += dwy

                End If
                ScrollChange(HSCL1.Value, ScrollDirection.Vertical)
                Exit Sub
            Case 3
                If HSCL1.Value - dwy < HSCL1.Minimum Then
                    HSCL1.Value = HSCL1.Minimum

                Else
                    HSCL1.Value -= dwy

                End If
                ScrollChange(HSCL1.Value, ScrollDirection.Vertical)
                Exit Sub
        End Select
    End Sub


    ' Set the scroll bar LargeChange values to reflect the visible area.  必ず実行され無いと、スクロールバーが切れます。
    Public Sub SetScrollBarValues(ByVal xmin As Double, ByVal ymin As Double, ByVal xmax As Double, ByVal ymax As Double)
        ' Raised while the bar limits change and lowered at the end, so a scroll call made in
        ' between only clears the flag.
        ScrollSkip = True

        ' Set Scroll bars based on passed values
        With WSCL1
            .Minimum = xmin
            .Maximum = xmax

            ' Example: with xmin 0, xmax 1000 and BAI 4, LargeChange is 250 and SmallChange 25;
            ' the range then widens to -500..1500.
            Dim Width As Double = .Maximum - .Minimum
            .LargeChange = CInt(Width / BAI)
            .SmallChange = CInt(Width / (BAI * 10.0!))
            If .SmallChange > Width Then .SmallChange = Width
            If .LargeChange < 1 Then .LargeChange = 1
            If .SmallChange < 1 Then .SmallChange = 1
            ' Half the extent is added on each side so the view can scroll past the board edges;
            ' LargeChange and SmallChange stay based on the unwidened extent.
            .Minimum -= Width / 2
            .Maximum += Width / 2

        End With

        With HSCL1
            .Minimum = ymin
            .Maximum = ymax
            Dim Height As Double = .Maximum - .Minimum
            .LargeChange = CInt(Height / BAI)
            .SmallChange = CInt(Height / (BAI * 10.0!))
            If .SmallChange > Height Then .SmallChange = Height
            If .LargeChange < 1 Then .LargeChange = 1
            If .SmallChange < 1 Then .SmallChange = 1
            .Minimum -= Height / 2
            .Maximum += Height / 2

        End With

        ' Cleared here, so a later user scroll is not skipped.
        ScrollSkip = False
    End Sub
    ''' <summary>
    ''' Clamps both values into each bar's range before assigning, so out-of-range window positions
    ''' cannot make the Value assignment fail.
    ''' </summary>
    Public Sub SetScrollValue(ByVal x As Integer, ByVal y As Integer)
        ScrollSkip = True

        ' Set Scroll Value based on passed value
        If x < Me.WSCL1.Minimum Then x = Me.WSCL1.Minimum
        ' Clamping runs against Maximum, not Maximum minus LargeChange, so a value can sit beyond
        ' the reachable thumb position.
        If x > Me.WSCL1.Maximum Then x = Me.WSCL1.Maximum
        If y < Me.HSCL1.Minimum Then y = Me.HSCL1.Minimum
        If y > Me.HSCL1.Maximum Then y = Me.HSCL1.Maximum

        Me.WSCL1.Value = x
        Me.HSCL1.Value = y

        ScrollSkip = False
    End Sub
    ''' <summary>
    ''' Recomputes step sizes for the current widened range and moves both thumbs to the current
    ''' window.
    ''' </summary>
    Public Sub SetScrollCenterValue()
        Dim Width As Double
        With Me.WSCL1
            Width = .Maximum - .Minimum
            ' The widened range is twice the original extent, so dividing by BAI * 2 gives the
            ' same page size as SetScrollBarValues: 2000 / 8 = 250 in the earlier example.
            .LargeChange = CInt(Width / (BAI * 2.0!))
            .SmallChange = CInt(Width / (BAI * 10.0!))
            If .LargeChange > Width Then .LargeChange = Width
            If .SmallChange > Width Then .SmallChange = Width
            If .LargeChange < 1 Then .LargeChange = 1
            If .SmallChange < 1 Then .SmallChange = 1

        End With
        Dim Height As Double
        With Me.HSCL1
            Height = .Maximum - .Minimum
            .LargeChange = CInt(Height / (BAI * 2.0!))
            .SmallChange = CInt(Height / (BAI * 10.0!))
            If .LargeChange > Height Then .LargeChange = Height
            If .SmallChange > Height Then .SmallChange = Height
            If .LargeChange < 1 Then .LargeChange = 1
            If .SmallChange < 1 Then .SmallChange = 1
        End With

        ' MY1 + (MY2 - MY1) is MY2, and Maximum + Minimum - MY2 is the inverse of the vertical
        ' mapping in ScrollChange, so a later scroll restores the same top edge.
        SetScrollValue(MX1, Me.HSCL1.Maximum + Me.HSCL1.Minimum - (MY1 + (MY2 - MY1)))
    End Sub

    ''' <summary>
    ''' Sets the limits, then centers both thumbs on the middle of the given area.
    ''' </summary>
    Public Sub SetScrollMinMax(ByVal xmin As Double, ByVal ymin As Double, ByVal xmax As Double, ByVal ymax As Double)
        SetScrollBarValues(xmin, ymin, xmax, ymax)
        ' Example: xmin 0, xmax 1000 and LargeChange 250 put the horizontal thumb at 500 - 125 =
        ' 375, so the visible page is centered.
        SetScrollValue(CInt((xmax + xmin) / 2.0# - WSCL1.LargeChange / 2.0#), CInt((ymax + ymin) / 2.0# - HSCL1.LargeChange / 2.0#))

    End Sub
    Private Sub WSCL1_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles WSCL1.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        ' Integer division by &H10000 turns the Shift, Control and Alt modifier bits of KeyData
        ' into 1, 2 and 4, the form key_in_proc takes.
        Dim Shift As Short = eventArgs.KeyData \ &H10000

        Call key_in_proc(KeyCode, Shift)

    End Sub
    Private Sub HSCL1_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles HSCL1.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000

        Call key_in_proc(KeyCode, Shift)

    End Sub
    Private Sub vs1_Scroll(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.ScrollEventArgs) Handles vs1.Scroll
        ' Values below 1 are dropped before any scroll type is checked.
        If eventArgs.NewValue < 1 Then Exit Sub

        ' Only these six types are forwarded; ThumbPosition, First and Last do nothing here.
        Select Case eventArgs.Type
            Case System.Windows.Forms.ScrollEventType.ThumbTrack 'ドラッグ中
                vs1_Change(eventArgs.NewValue)
            Case System.Windows.Forms.ScrollEventType.EndScroll 'ドラッグ完了
                vs1_Change(eventArgs.NewValue)
            Case System.Windows.Forms.ScrollEventType.SmallDecrement
                vs1_Change(eventArgs.NewValue)
            Case System.Windows.Forms.ScrollEventType.SmallIncrement '↓が押された
                vs1_Change(eventArgs.NewValue)
            Case System.Windows.Forms.ScrollEventType.LargeDecrement
                vs1_Change(eventArgs.NewValue)
            Case System.Windows.Forms.ScrollEventType.LargeIncrement
                vs1_Change(eventArgs.NewValue)


        End Select
    End Sub
    Private Sub vs1_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles vs1.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000

        Call key_in_proc(KeyCode, Shift)
    End Sub

    ''' <summary>
    ''' Public so other code can drive the same update as the scroll bar.
    ''' </summary>
    Public Sub vs1_Change(ByVal newScrollValue As Integer)

        ' While VS1_SKP_SW is 1 the new value is ignored.
        If VS1_SKP_SW = 1 Then Exit Sub

        Call YOKO_BTN_SET(newScrollValue)
    End Sub
    Private Sub MIRACLE_1_ResizeEnd(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ResizeEnd

        ' Resizing(False) runs before the refresh so the picture redraws only after the resize has
        ' ended.
        Resizing(False)
        work_dw.RefreshPicture(0, True)
    End Sub
End Class
