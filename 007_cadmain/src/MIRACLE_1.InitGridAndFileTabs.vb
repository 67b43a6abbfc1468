Option Strict Off
Option Explicit On
Imports DataSetLibrary.FilePackage
Partial Friend Class MIRACLE_1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fills every user-visible caption from the resource string table: image-list tags, menu item
    ''' texts, labels, tooltips and toolbar drop-down entries. Menu items are addressed by index
    ''' within the control arrays a, a1, a2, a3, a5 and a6. Some indices are literals and others are
    ''' MENU_* constants, so the same slot can appear under either form.
    ''' </summary>
    Private Sub CAD_MAIN_InitString()
        ' With Resume Next, an assignment that fails, for example an index missing from an image
        ' list or a menu array, is skipped and the remaining captions are still set.
        On Error Resume Next
        ' Each image's Tag holds a caption string. Several of these resource numbers are reused
        ' below as toolbar tooltips.
        imlNormal2.Images(0).Tag = Common.UpgradeUtility.ResourcesGetString(4069)
        imlNormal2.Images(1).Tag = Common.UpgradeUtility.ResourcesGetString(3307)
        imlNormal2.Images(2).Tag = Common.UpgradeUtility.ResourcesGetString(4068)
        imlNormal2.Images(3).Tag = Common.UpgradeUtility.ResourcesGetString(6579)
        imlNormal2.Images(4).Tag = Common.UpgradeUtility.ResourcesGetString(4689)
        imlNormal2.Images(5).Tag = Common.UpgradeUtility.ResourcesGetString(5663)
        imlNormal2.Images(6).Tag = Common.UpgradeUtility.ResourcesGetString(3562)
        imlNormal2.Images(7).Tag = Common.UpgradeUtility.ResourcesGetString(5613)
        imlNormal2.Images(8).Tag = Common.UpgradeUtility.ResourcesGetString(6661)
        imlNormal2.Images(9).Tag = Common.UpgradeUtility.ResourcesGetString(3919)
        imlNormal2.Images(MENU_VIEW3_2).Tag = Common.UpgradeUtility.ResourcesGetString(3954)
        imlNormal2.Images(MENU_SEPA2).Tag = Common.UpgradeUtility.ResourcesGetString(8533)
        imlNormal2.Images(MENU_CONDC).Tag = Common.UpgradeUtility.ResourcesGetString(7131)
        imlNormal2.Images(MENU_PROP).Tag = Common.UpgradeUtility.ResourcesGetString(6838)
        imlNormal2.Images(MENU_NETSR).Tag = Common.UpgradeUtility.ResourcesGetString(3018)
        imlNormal2.Images(MENU_NETLS).Tag = Common.UpgradeUtility.ResourcesGetString(6477)
        imlNormal2.Images(16).Tag = Common.UpgradeUtility.ResourcesGetString(5988)
        imlNormal2.Images(MENU_PARTN).Tag = Common.UpgradeUtility.ResourcesGetString(1516)
        imlNormal2.Images(MENU_SIGNT).Tag = Common.UpgradeUtility.ResourcesGetString(7437)
        imlNormal2.Images(MENU_VGDSP).Tag = Common.UpgradeUtility.ResourcesGetString(7838)
        imlNormal2.Images(MENU_PARTL).Tag = Common.UpgradeUtility.ResourcesGetString(8534)

        ' Status-bar labels and the junction button tooltip come next, followed by the top-level
        ' menu a(0) and its items in a1.
        msg.Text = Common.UpgradeUtility.ResourcesGetString(121)
        ZH_LB.Text = Common.UpgradeUtility.ResourcesGetString(4609)
        bairitu.Text = Common.UpgradeUtility.ResourcesGetString(3206)
        menu_name.Text = Common.UpgradeUtility.ResourcesGetString(2544)
        ToolTip1.SetToolTip(cmdJunction, Common.UpgradeUtility.ResourcesGetString(4562))
        a(0).Text = Common.UpgradeUtility.ResourcesGetString(7434)
        a1(1).Text = Common.UpgradeUtility.ResourcesGetString(7500)
        ' The "(&P)" suffix marks P as the keyboard access key of the menu item. A trailing "..."
        ' is appended only where the code adds it.
        a1(8).Text = Common.UpgradeUtility.ResourcesGetString(3790) & "(&P)"
        PRI(0).Text = Common.UpgradeUtility.ResourcesGetString(7502)
        PRI(1).Text = Common.UpgradeUtility.ResourcesGetString(6166)
        PRI(2).Text = Common.UpgradeUtility.ResourcesGetString(7503)
        PRI(3).Text = Common.UpgradeUtility.ResourcesGetString(4457)

        a1(9).Text = Common.UpgradeUtility.ResourcesGetString(5393) & "(&H)..."
        a1(MENU_VIEW3_2).Text = Common.UpgradeUtility.ResourcesGetString(7504)
        a1(MENU_SEPA4).Text = Common.UpgradeUtility.ResourcesGetString(7505)
        a1(MENU_HOLEV).Text = Common.UpgradeUtility.ResourcesGetString(9821) & "(&B)..."
        a1(40).Text = Common.UpgradeUtility.ResourcesGetString(7591)
        a1(50).Text = Common.UpgradeUtility.ResourcesGetString(7592)
        a1(52).Text = Common.UpgradeUtility.ResourcesGetString(8398)
        a1(54).Text = Common.UpgradeUtility.ResourcesGetString(8399)
        a1(60).Text = Common.UpgradeUtility.ResourcesGetString(7506)
        a1(65).Text = Common.UpgradeUtility.ResourcesGetString(7507)
        a1(67).Text = Common.UpgradeUtility.ResourcesGetString(7820)
        ' Items 70 and 71 share the prefix string 8280 and differ only in the second part. Both
        ' use F as their access key.
        a1(70).Text = Common.UpgradeUtility.ResourcesGetString(8280) & Common.UpgradeUtility.ResourcesGetString(8281) & "(&F)..."
        a1(71).Text = Common.UpgradeUtility.ResourcesGetString(8280) & Common.UpgradeUtility.ResourcesGetString(8282) & "(&F)..."
        a1(79).Text = Common.UpgradeUtility.ResourcesGetString(7508)
        a1(90).Text = Common.UpgradeUtility.ResourcesGetString(7579)
        a1(900).Text = Common.UpgradeUtility.ResourcesGetString(7509)


        a(1).Text = Common.UpgradeUtility.ResourcesGetString(157)
        a(2).Text = Common.UpgradeUtility.ResourcesGetString(7433)
        a2(0).Text = Common.UpgradeUtility.ResourcesGetString(7510)
        a2(1).Text = Common.UpgradeUtility.ResourcesGetString(7511)
        a2(2).Text = Common.UpgradeUtility.ResourcesGetString(7512)
        a2(3).Text = Common.UpgradeUtility.ResourcesGetString(7513)
        a2(4).Text = Common.UpgradeUtility.ResourcesGetString(7514)
        a2(5).Text = Common.UpgradeUtility.ResourcesGetString(961)
        a2(6).Text = Common.UpgradeUtility.ResourcesGetString(7516)
        a2(9).Text = Common.UpgradeUtility.ResourcesGetString(5741)
        a2(MENU_VIEW3_2).Text = Common.UpgradeUtility.ResourcesGetString(5211)
        ' Two captions in a2 are literal text rather than resource lookups, so they do not follow
        ' the resource table.
        a2(MENU_SEPA2).Text = "エラーブリンク表示"
        a2(MENU_SEPA4).Text = Common.UpgradeUtility.ResourcesGetString(7517)

        a2(40).Text = Common.UpgradeUtility.ResourcesGetString(7518)
        a2(50).Text = Common.UpgradeUtility.ResourcesGetString(2006)
        a2(16).Text = "裏面視表示(&B)"
        a(3).Text = Common.UpgradeUtility.ResourcesGetString(7432)
        a3(0).Text = Common.UpgradeUtility.ResourcesGetString(7519)
        a3(1).Text = Common.UpgradeUtility.ResourcesGetString(7520)
        a3(2).Text = Common.UpgradeUtility.ResourcesGetString(8533) & "(&N)..."
        a3(3).Text = Common.UpgradeUtility.ResourcesGetString(7522)
        a3(4).Text = Common.UpgradeUtility.ResourcesGetString(6228) & "(&H)"
        a3(5).Text = Common.UpgradeUtility.ResourcesGetString(3084) & "(&G)"
        a3(6).Text = Common.UpgradeUtility.ResourcesGetString(8119)
        a3(7).Text = Common.UpgradeUtility.ResourcesGetString(7523)
        a3(MENU_VIEW3_2).Text = Common.UpgradeUtility.ResourcesGetString(8534) & "(&L)"
        a3(MENU_PARTL).Text = Common.UpgradeUtility.ResourcesGetString(7524)
        a3(MENU_PARTF).Text = Common.UpgradeUtility.ResourcesGetString(7912)
        a(4).Text = Common.UpgradeUtility.ResourcesGetString(190)
        a(5).Text = Common.UpgradeUtility.ResourcesGetString(7431)

        a5(9).Text = Common.UpgradeUtility.ResourcesGetString(8535)
        a5(MENU_VIEW3_2).Text = Common.UpgradeUtility.ResourcesGetString(7525)
        a5(MENU_NETLS).Text = Common.UpgradeUtility.ResourcesGetString(7526)
        a5(16).Text = Common.UpgradeUtility.ResourcesGetString(7645)
        a5(MENU_PARTL).Text = Common.UpgradeUtility.ResourcesGetString(7527)
        a5(MENU_NAMEF).Text = Common.UpgradeUtility.ResourcesGetString(7528)
        a5(MENU_MEAS).Text = Common.UpgradeUtility.ResourcesGetString(7563)
        a5(MENU_SEPA4).Text = Common.UpgradeUtility.ResourcesGetString(7529)
        a5(40).Text = Common.UpgradeUtility.ResourcesGetString(7530)
        a5(50).Text = Common.UpgradeUtility.ResourcesGetString(7531)
        a5(60).Text = Common.UpgradeUtility.ResourcesGetString(7532)
        a5(70).Text = Common.UpgradeUtility.ResourcesGetString(8424) & "(&I)..."
        a5(71).Text = Common.UpgradeUtility.ResourcesGetString(6379) & "(&B)..."

        a(6).Text = Common.UpgradeUtility.ResourcesGetString(7430)


        a6(0).Text = Common.UpgradeUtility.ResourcesGetString(7533)
        a6(1).Text = Common.UpgradeUtility.ResourcesGetString(7534)
        a6(2).Text = Common.UpgradeUtility.ResourcesGetString(6829)
        a6(3).Text = Common.UpgradeUtility.ResourcesGetString(975)
        a6(4).Text = Common.UpgradeUtility.ResourcesGetString(6827)

        a6(MENU_PARTL).Text = Common.UpgradeUtility.ResourcesGetString(8702) & "(&W)"
        ToolTip1.SetToolTip(sldRef, Common.UpgradeUtility.ResourcesGetString(7440))

        ' The toolbar tooltips reuse many of the image-tag strings, but the index mapping is not
        ' one to one. Item 3 is skipped here, so from item 4 on each tooltip sits one slot later
        ' than the matching image tag; for example, 6579 is tag 3 and tooltip 4.
        tbrButton.Items(0).ToolTipText = Common.UpgradeUtility.ResourcesGetString(4069)
        tbrButton.Items(1).ToolTipText = Common.UpgradeUtility.ResourcesGetString(3307)
        tbrButton.Items(2).ToolTipText = Common.UpgradeUtility.ResourcesGetString(4068)
        tbrButton.Items(4).ToolTipText = Common.UpgradeUtility.ResourcesGetString(6579)
        tbrButton.Items(5).ToolTipText = Common.UpgradeUtility.ResourcesGetString(4689)
        tbrButton.Items(6).ToolTipText = Common.UpgradeUtility.ResourcesGetString(5663)
        tbrButton.Items(7).ToolTipText = Common.UpgradeUtility.ResourcesGetString(3562)
        tbrButton.Items(8).ToolTipText = Common.UpgradeUtility.ResourcesGetString(5613)
        tbrButton.Items(9).ToolTipText = Common.UpgradeUtility.ResourcesGetString(6661)
        tbrButton.Items(MENU_VIEW3_2).ToolTipText = Common.UpgradeUtility.ResourcesGetString(9076)
        tbrButton.Items(MENU_CONDC).ToolTipText = Common.UpgradeUtility.ResourcesGetString(3919)
        tbrButton.Items(MENU_PROP).ToolTipText = Common.UpgradeUtility.ResourcesGetString(3954)
        tbrButton.Items(MENU_NETSR).ToolTipText = Common.UpgradeUtility.ResourcesGetString(8533)
        tbrButton.Items(MENU_NETLS).ToolTipText = Common.UpgradeUtility.ResourcesGetString(8534)
        tbrButton.Items(16).ToolTipText = Common.UpgradeUtility.ResourcesGetString(7131)
        tbrButton.Items(MENU_PARTN).ToolTipText = Common.UpgradeUtility.ResourcesGetString(6228)
        tbrButton.Items(MENU_SIGNT).ToolTipText = Common.UpgradeUtility.ResourcesGetString(3084)
        tbrButton.Items(MENU_VGDSP).ToolTipText = Common.UpgradeUtility.ResourcesGetString(6838)
        tbrButton.Items(MENU_PARTL).ToolTipText = Common.UpgradeUtility.ResourcesGetString(3018)
        tbrButton.Items(MENU_PARTF).ToolTipText = Common.UpgradeUtility.ResourcesGetString(6477)
        tbrButton.Items(MENU_NAMEF).ToolTipText = Common.UpgradeUtility.ResourcesGetString(7838)
        tbrButton.Items(MENU_APATR).ToolTipText = Common.UpgradeUtility.ResourcesGetString(1516)
        tbrButton.Items(MENU_MEAS).ToolTipText = Common.UpgradeUtility.ResourcesGetString(5988)
        tbrButton.Items(MENU_MEDIT).ToolTipText = Common.UpgradeUtility.ResourcesGetString(7437)
        tbrButton.Items(MENU_SIMYU).ToolTipText = Common.UpgradeUtility.ResourcesGetString(8544)
        tbrButton.Items(MENU_SIMLS).ToolTipText = Common.UpgradeUtility.ResourcesGetString(8545)
        tbrButton.Items(MENU_PARTC).ToolTipText = Common.UpgradeUtility.ResourcesGetString(9240)
        tbrButton.Items(MENU_PCSW).ToolTipText = Common.UpgradeUtility.ResourcesGetString(9241)
        tbrButton.Items(MENU_HOLEV).ToolTipText = Common.UpgradeUtility.ResourcesGetString(9242)

        ' These are the drop-down entries under the first toolbar button. Entry 11 repeats the
        ' 8280/8281 concatenation used for menu item a1(70).
        _tbrButton_Button1_ButtonMenu1.Text = Common.UpgradeUtility.ResourcesGetString(7450)
        _tbrButton_Button1_ButtonMenu12.Text = Common.UpgradeUtility.ResourcesGetString(9821)
        _tbrButton_Button1_ButtonMenu2.Text = Common.UpgradeUtility.ResourcesGetString(7593)
        _tbrButton_Button1_ButtonMenu3.Text = Common.UpgradeUtility.ResourcesGetString(7594)
        _tbrButton_Button1_ButtonMenu4.Text = Common.UpgradeUtility.ResourcesGetString(8700)
        _tbrButton_Button1_ButtonMenu5.Text = Common.UpgradeUtility.ResourcesGetString(8701)
        _tbrButton_Button1_ButtonMenu6.Text = Common.UpgradeUtility.ResourcesGetString(7451)
        _tbrButton_Button1_ButtonMenu8.Text = Common.UpgradeUtility.ResourcesGetString(7819)
        _tbrButton_Button1_ButtonMenu11.Text = Common.UpgradeUtility.ResourcesGetString(8280) & Common.UpgradeUtility.ResourcesGetString(8281)
        _tbrButton_Button1_ButtonMenu9.Text = Common.UpgradeUtility.ResourcesGetString(7441)
        _tbrButton_Button1_ButtonMenu10.Text = Common.UpgradeUtility.ResourcesGetString(7535)

        'パターン、部品混在時のバー直交チェック
        BH_T.Text = Common.UpgradeUtility.ResourcesGetString(9552)
        ' BH_T/BH_B and BH_T2/BH_B2 get the same pair of strings 9552/9553, so the two sets of
        ' controls show identical captions.
        BH_B.Text = Common.UpgradeUtility.ResourcesGetString(9553)
        FRDisp.Text = Common.UpgradeUtility.ResourcesGetString(9550)

        BH_T2.Text = Common.UpgradeUtility.ResourcesGetString(9552)
        BH_B2.Text = Common.UpgradeUtility.ResourcesGetString(9553)

        ' The a5 comparison menu item and the Comparison toolbar item share resource 11413, so
        ' menu and toolbar read the same.
        _a5_comp.Text = Common.UpgradeUtility.ResourcesGetString(11413)
        Comparison.ToolTipText = Common.UpgradeUtility.ResourcesGetString(11413)
    End Sub

    ''' <summary>
    ''' The shared modules are set up first, then the working folders are created. Missing SYS, PARA
    ''' and COMP folders are seeded from copies beside the executable, and finally the DataSet
    ''' instance is obtained.
    ''' </summary>
    Private Sub Initialize()
        ' モジュール等の初期化

        NCINT.Initialize()
        GLOBAL_Renamed.Global_Initialize()
        DD_Module1.DD_Module_Initialize()
        EE_Module1.EE_Module_Initialize()
        FILE_LYOUT.File_Lyout_Initialize()

        'メモリー表示の用意
        Memory(0) = New System.Windows.Forms.Label
        ' Both labels must exist before MemoryDraw assigns their Text, so Initialize has to run
        ' before any memory display update.
        Memory(1) = New System.Windows.Forms.Label

        'シーケンシャルフォルダーの有無
        Common.FileUtility.CreateDirectory(Common.PathUtility.FREE_DIR & "PCB\")
        ' These folders are created unconditionally on each start, so the later file operations
        ' can assume they exist.
        Common.FileUtility.CreateDirectory(Common.PathUtility.GBR_DIR)
        Common.FileUtility.CreateDirectory(Common.PathUtility.POST_DIR)
        Common.FileUtility.CreateDirectory(Common.PathUtility.TEMP_DIR)
        Common.FileUtility.CreateDirectory(Common.PathUtility.NET_DIR)
        Common.FileUtility.CreateDirectory(Common.PathUtility.PUT_DIR)

        'SYSファイルの有無
        If Common.FileUtility.GetDirectoryExists(Common.PathUtility.SYS_DIR) = False Then
            ' A folder is copied from EXE_DIR only when its target does not exist yet. An existing
            ' SYS, PARA or COMP folder is left untouched and is not refreshed.
            Common.FileUtility.CopyDirectory(Common.PathUtility.EXE_DIR & "SYS", Common.PathUtility.SYS_DIR, False)
        End If
        If Common.FileUtility.GetDirectoryExists(Common.PathUtility.PARA_DIR) = False Then
            Common.FileUtility.CopyDirectory(Common.PathUtility.EXE_DIR & "PARA", Common.PathUtility.PARA_DIR, False)
        End If
        If Common.FileUtility.GetDirectoryExists(Common.PathUtility.COMP_DIR) = False Then
            Common.FileUtility.CopyDirectory(Common.PathUtility.EXE_DIR & "COMP", Common.PathUtility.COMP_DIR, False)
        End If

        'データセットに関して
        DataSetLibrary.DataSet.Instance()
    End Sub

    ''' <summary>
    ''' FRDisp gives a second way to trigger menu item a2(16).
    ''' </summary>
    Private Sub FRDisp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles FRDisp.Click
        ' The call passes the a2(16) menu item as sender, so a2_Click behaves as if that item had
        ' been chosen.
        a2_Click(a2(16), New System.EventArgs())
    End Sub

    ''' <summary>
    ''' Loads the default grid pitches and then rebuilds the combo box. Row 0 of GRD holds X pitches
    ''' and row 1 holds Y pitches, one column per grid slot.
    ''' </summary>
    Public Sub GRID_DEF_SET()
        '初期値設定

        GRD(0, 0) = 8.0#
        ' Slots 1 to 8 are fractions of 2.54, each with X equal to Y: 2.54, /2 = 1.27, /4 = 0.635,
        ' /5 = 0.508, /8 = 0.3175, /10 = 0.254, /16 = 0.15875 and /32 = 0.079375. Slot 0 is given
        ' an X value only, and the combo never lists it.
        GRD(0, 1) = 2.54
        GRD(0, 2) = 1.27
        GRD(0, 3) = 0.635
        GRD(0, 4) = 0.508
        GRD(0, 5) = 0.3175
        GRD(1, 1) = 2.54
        GRD(1, 2) = 1.27
        GRD(1, 3) = 0.635
        GRD(1, 4) = 0.508
        GRD(1, 5) = 0.3175
        '20021227
        GRD(0, 6) = 0.254
        GRD(0, 7) = 0.15875
        GRD(0, 8) = 0.079375
        ' Slot 9 and slot MENU_VIEW3_2 start at zero in both axes. They stay zero until the user
        ' types a pitch into the combo for them.
        GRD(0, 9) = 0.0#
        GRD(0, MENU_VIEW3_2) = 0.0#
        GRD(1, 6) = 0.254
        GRD(1, 7) = 0.15875
        GRD(1, 8) = 0.079375
        GRD(1, 9) = 0.0#
        GRD(1, MENU_VIEW3_2) = 0.0#

        ' The rebuild must follow the table fill, because the combo text is generated from GRD.
        GRD_SET()
    End Sub

    ''' <summary>
    ''' Rebuilds the combo from GRD and selects the current slot GRID_ID. Combo item k always shows
    ''' slot k+1.
    ''' </summary>
    Public Sub GRD_SET()
        GRD_CMB.Items.Clear()
        'コンボボックスに書き込みと選択
        For i As Integer = 1 To MENU_VIEW3_2
            If GRD(0, i) = GRD(1, i) Then
                GRD_CMB.Items.Add(String.Format("{0:D2} ( X : {1:F5},Y : {2:F5} ) ", i, GRD(0, i), GRD(1, i)))
            Else
                GRD_CMB.Items.Add(String.Format("{0:D2} ( X : {1:F5},Y : {2:F5} ) ", i, GRD(0, i), GRD(1, i)))
            End If
        Next
        ' GRID_ID is 1-based. A value of 0 gives index -1, which clears the selection, while a
        ' value above MENU_VIEW3_2 is outside the item range. Setting the index raises
        ' SelectedIndexChanged, which applies the pitch if it differs from GX_H/GY_H.
        GRD_CMB.SelectedIndex = GRID_ID - 1
    End Sub

    ''' <summary>
    ''' Lets the user edit the current slot's pitch by typing into the combo. The text is parsed
    ''' only when the released key code equals MENU_PROP.
    ''' </summary>
    Private Sub GRD_CMB_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles GRD_CMB.KeyUp
        Dim kcd, P As Integer
        Dim a As String

        kcd = e.KeyCode
        ' Key presses are ignored while the combo is disabled.
        If Not GRD_CMB.Enabled Then
            Exit Sub
        End If
        If kcd = MENU_PROP Then
            a = GRD_CMB.Text
            P = InStr(a, ",")
            ' With no comma, a single value is taken for both axes from the text after "(". If
            ' there is no "(", InStr gives 0 and the whole text is kept, so typing "0.25" sets X
            ' and Y to 0.25.
            If P = 0 Then
                P = InStr(a, "(")
                ' Val reads leading digits after skipping spaces and stops at the first
                ' non-numeric character, so trailing text is ignored.
                a = Strings.Right(a, Len(a) - P)
                GRD(0, GRID_ID) = Val(a)
                GRD(1, GRID_ID) = Val(a)
            Else
                ' The X value is the text before the comma and after its ":". For "03 ( X : 0.5,Y
                ' : 0.6 ) ", this yields " 0.5", so X becomes 0.5.
                a = Strings.Left(a, P - 1)
                P = InStr(a, ":")
                If P = 0 Then
                    Exit Sub
                Else
                    ' If the part before the comma has no ":", the method exits with nothing
                    ' stored. If the Y part fails to parse, X has already been changed in GRD but
                    ' the combo is not rebuilt.
                    a = Strings.Right(a, Len(a) - P)
                    GRD(0, GRID_ID) = Val(a)
                End If
                a = GRD_CMB.Text
                P = InStr(a, ",")
                If P = 0 Then
                    Exit Sub
                Else
                    ' The Y value is the text after the comma and after its ":". In the example, "
                    ' 0.6 ) " gives 0.6, because Val stops at ")".
                    a = Strings.Right(a, Len(a) - P)
                    P = InStr(a, ":")
                    If P = 0 Then
                        Exit Sub
                    Else
                        a = Strings.Right(a, Len(a) - P)
                        GRD(1, GRID_ID) = Val(a)
                    End If
                End If
            End If
            ' The rebuild puts the list back into the standard format and reselects GRID_ID, so
            ' the edited slot goes through SelectedIndexChanged.
            GRD_SET()
        End If
    End Sub

    ''' <summary>
    ''' Applies the chosen slot as the held grid pitch and switches grid display on through the
    ''' GDI_CMD(0) handler.
    ''' </summary>
    Private Sub GRD_CMB_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles GRD_CMB.SelectedIndexChanged
        Dim GR_ID As Integer

        ' The conversion to a 1-based slot means an empty selection (-1) becomes 0 and is skipped
        ' below.
        GR_ID = GRD_CMB.SelectedIndex + 1
        If Not GRD_CMB.Enabled Then
            Exit Sub
        End If
        If GR_ID > 0 Then
            ' Choosing a slot whose X and Y equal the held GX_H/GY_H does nothing, which avoids a
            ' redraw when nothing changed.
            If GX_H = GRD(0, GR_ID) And GY_H = GRD(1, GR_ID) Then Exit Sub
            ' GX_H/GY_H keep the selected pitch even while the grid is hidden. GDI_CMD_Click
            ' copies them into GX/GY when the grid is switched on.
            GRID_SW = 1
            GX_H = GRD(0, GR_ID)
            GY_H = GRD(1, GR_ID)
            GRID_ID = GR_ID
            If GRD_CMB.Enabled = True Then
                ' Routing through the "on" button both sets GRID_D_SW and redraws, so picking a
                ' pitch always makes the grid visible.
                Call GDI_CMD_Click(GDI_CMD(0), New System.EventArgs())
            End If
        End If
    End Sub

    ''' <summary>
    ''' GDI_CMD(1) hides the grid, and any other index shows it using the held pitch. The chosen
    ''' button is then highlighted.
    ''' </summary>
    Private Sub GDI_CMD_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles GDI_CMD.Click
        '格子点表示のON／OFF

        Dim index As Short = GDI_CMD.GetIndex(eventSender)
        Dim i As Short
        If Not GDI_CMD(index).Enabled Then
            Exit Sub
        End If

        ' Both buttons are reset to one colour first, and only the pressed one is recoloured at
        ' the end. That way exactly one appears selected.
        For i = 0 To 1
            GDI_CMD(i).BackColor = System.Drawing.ColorTranslator.FromOle(&HC0C0C0)
        Next i
        ' Hiding the grid leaves GX/GY unchanged. Showing it reloads them from GX_H/GY_H, so a
        ' pitch picked while hidden takes effect here.
        If index = 1 Then
            GRID_D_SW = 0
        Else
            GRID_D_SW = 1
            GX = GX_H
            GY = GY_H
        End If
        ' RP_SourceReDraw is set before RefreshPicture so that work_dw treats the refresh as a
        ' full redraw.
        My.Forms.work_dw.RP_SourceReDraw = True
        My.Forms.work_dw.RefreshPicture(0, True)
        GDI_CMD(index).BackColor = System.Drawing.ColorTranslator.FromOle(&HC0FFFF)
    End Sub

    ''' <summary>
    ''' Changes the reference size from the slider. RefSZNo is the current position, and REF_SIZE is
    ''' read from the RefSize table at that position.
    ''' </summary>
    Private Sub sldRef_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles sldRef.ValueChanged
        ' Slider events raised while CreateInitialize is True, during form setup, are ignored.
        If CreateInitialize = True Then
            Exit Sub
        End If
        Call MoveMainFocus()
        ' A redraw happens only when the slider position differs from RefSZNo, so repeated events
        ' for the same value cost nothing.
        If Not (sldRef.Value = RefSZNo) Then
            RefSZNo = sldRef.Value
            REF_SIZE = RefSize(RefSZNo)
            My.Forms.work_dw.RP_SourceReDraw = True
            My.Forms.work_dw.RefreshPicture(0, True)
        End If
    End Sub

    ''' <summary>
    ''' Shows memory load and available physical memory in the two labels created by Initialize.
    ''' </summary>
    Public Sub MemoryDraw()

        ' GlobalMemoryStatus expects dwLength to be set in the structure before the call.
        lpBuffer0.dwLength = MENU_SIMLS
        Common.Declare_System.GlobalMemoryStatus(lpBuffer0)
        Memory(0).Text = CStr(lpBuffer0.dwMemoryLoad) & " %"
        ' Bytes are divided by 1000, truncated by Int, then divided by 1000 again, which gives
        ' decimal megabytes with three decimals. For example, 2,147,483,648 bytes becomes
        ' 2147483.648, then 2147483, then 2147.483 MB.
        Memory(1).Text = CStr(Int((lpBuffer0.dwAvailPhys / 1000)) / 1000) & " MB"
    End Sub

    ''' <summary>
    ''' Places the work_dw drawing form over the selected file tab and sizes the scrollbars to
    ''' match. SCRL_AllMove then updates the scroll positions.
    ''' </summary>
    Public Sub SetGraphicsPanel()

        ' Layout is suspended so that reparenting and resizing happen as one layout pass.
        Me.SuspendLayout()
        ' With no tabs open, work_dw keeps its previous parent and bounds, but the scrollbars
        ' below are still resized.
        If OpenFileTab.TabCount > 0 Then
            My.Forms.work_dw.BringToFront()
            My.Forms.work_dw.Dock = DockStyle.None
            My.Forms.work_dw.P1.Dock = DockStyle.Fill
            My.Forms.work_dw.Parent = Me.pWk_dw
            ' work_dw is undocked and given the selected tab's bounds inside pWk_dw, while its P1
            ' fills it. The drawing area therefore follows the tab page size.
            My.Forms.work_dw.Bounds = OpenFileTab.SelectedTab.Bounds

        End If

        ' The vertical bar's height follows work_dw's bottom, so this must run after the bounds
        ' are set.
        HSCL1.Top = 0
        HSCL1.Height = My.Forms.work_dw.Bottom

        WSCL1.Left = 0
        WSCL1.Width = sita.Width
        ' SCRL_AllMove runs after both bars are resized.
        My.Forms.work_dw.SCRL_AllMove()
        Me.ResumeLayout()
    End Sub

    ''' <summary>
    ''' Lets callers trigger tab-selection handling in code. It builds event args for the current
    ''' SelectedTab and passes them on.
    ''' </summary>
    Public Sub OpenFileTab_Selected(ByVal index As Integer)
        ' The event-handler overload ignores its arguments and calls the parameterless version,
        ' which reads OpenFileTab.SelectedTab directly.
        OpenFileTab_Selected(OpenFileTab, New System.Windows.Forms.TabControlEventArgs(OpenFileTab.SelectedTab, index, System.Windows.Forms.TabControlAction.Selected))
    End Sub

    ''' <summary>
    ''' Key presses on the tab strip are forwarded to the drawing view's key handling, so shortcuts
    ''' work while a tab has focus.
    ''' </summary>
    Private Sub OpenFileTab_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles OpenFileTab.KeyDown
        Dim kc, sc As Short
        kc = e.KeyCode
        ' Integer division by &H10000 moves the Shift, Control and Alt bits of KeyData down to 1,
        ' 2 and 4. For example, Ctrl+S (&H20053) gives 2.
        sc = e.KeyData \ &H10000
        ' Focus moves to work_dw before key_in_proc runs.
        Call My.Forms.work_dw.Focus()
        Call key_in_proc(kc, sc)
    End Sub

    ''' <summary>
    ''' The selection event takes the same path as the code calls, through the parameterless
    ''' overload.
    ''' </summary>
    Public Sub OpenFileTab_Selected(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TabControlEventArgs) Handles OpenFileTab.Selected
        OpenFileTab_Selected()
    End Sub

    ''' <summary>
    ''' Switches the displayed board to the file whose FileManager key matches the selected tab's
    ''' Name.
    ''' </summary>
    Public Sub OpenFileTab_Selected()
        ' Selection events during initialization are ignored.
        If IsInitializing = True Then Return

        With DataSetLibrary.DataSet.Instance.FileManager

            ' A tab whose name is not found in FileManager leaves the current board unchanged.
            Dim bf As BaseFile = .Find(OpenFileTab.SelectedTab.Name)
            If bf Is Nothing Then Exit Sub

            ' The wait cursor is shown only while ChangeBoard runs.
            Cursor.Current = Cursors.WaitCursor

            ChangeBoard(bf)

            Cursor.Current = Cursors.Default
        End With

    End Sub

    ''' <summary>
    ''' Like the parameterless version, but the file is looked up by the given name instead of the
    ''' selected tab. This version does not change the cursor.
    ''' </summary>
    Public Sub OpenFileTab_Selected(ByVal fn As String)
        If IsInitializing = True Then Return

        ' An unknown name is ignored, and the current board stays displayed.
        Dim bf As BaseFile = DataSetLibrary.DataSet.Instance.FileManager.Find(fn)
        If bf Is Nothing Then Exit Sub

        ChangeBoard(bf)
    End Sub

End Class
