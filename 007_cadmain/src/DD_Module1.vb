' Resets the drawing window's state and shows numbered status messages in the two text labels of
' MIRACLE_1, msg on top and msg1 below. DISP_INIT clears the command switches, including
' mouse_move_lock_sw. MSG_DISP reads mouse_move_lock_sw to choose how each label's text is
' prefixed. MSG_DISP maps a message number to up to two resource strings and a colour code, then
' writes the labels. It stores the number in the shared BMSG_NO, so repeating the same number does
' nothing until a different one is shown. Option Strict Off is required here because MSG_DISP
' compares the string COLOR_STR with a number.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Module DD_Module1
	
	'****************************************************************
	'*	機能	：　ディスプレイ初期化	　
	'*	目的	：													*
	'****************************************************************
	Public Sub DISP_INIT()
		
		' The cross cursor routine is called with -1 and two zeros before KOKO is hidden and the
		' display is redrawn at 0,0. The switches below are cleared only after these three calls.
		Call CROSS_CUR_MOVE(-1, 0, 0)
		work_dw.KOKO.Visible = False
		work_dw.Disp.Display(0, 0)
		
		' Each command switch goes back to zero. BMSG_NO is not reset here, so a later MSG_DISP
		' call with the number already on screen still returns at once without touching the
		' labels.
		SELECT_MODE = 0
		ten_sw = 0
		en3_sw = 0
        MLINE_SW = 0
		enko_sw = 0
		L_CON_SW = 0
		
		' With this switch at zero, MSG_DISP puts resource prefixes 1209 and 1193 in front of the
		' two message texts instead of a full-width space.
		mouse_move_lock_sw = 0
	End Sub
	
	'*****************************************************************
	'*	機能	：　メッセージ表示
	'*	目的	：
	'*****************************************************************
	Public Sub MSG_DISP(ByRef M_NO As Short)


        ' If the number equals the one recorded by the last completed call, the routine exits
        ' before anything runs. The labels are not rewritten and no Beep sounds again. For the
        ' numbers whose text depends on other state (7, 15, 142, 144, 163), a change in that state
        ' is not shown while the same number keeps being passed.
        If BMSG_NO = M_NO Then Exit Sub

        ' As New Integer starts color at 0. Because every case leaves COLOR_STR at "0" or sets it
        ' to "2", the colour Select below always overwrites this value.
        Dim color As New Integer
		' "0" selects blue and is the default. Cases that set "2" show the upper line in red, and
		' almost all of them also Beep; cases 17 and 11 set "2" without a Beep.
		Dim COLOR_STR As String = "0" ''色指定メッセージ用
		' Both texts start empty. Any case that leaves one of them empty clears that label, which
		' is how single-line messages remove leftover second lines.
		Dim msg, msg1 As String
		msg = ""
		msg1 = ""
		
		' There is no Case Else. An unlisted number leaves both texts empty, so both labels are
		' cleared and the number is still recorded in BMSG_NO.
		Select Case M_NO
			
			Case 1
				msg = Common.UpgradeUtility.ResourcesGetString(3529)
			Case 2
				msg = Common.UpgradeUtility.ResourcesGetString(3530)
				msg1 = Common.UpgradeUtility.ResourcesGetString(5301)
			Case 3
				msg = Common.UpgradeUtility.ResourcesGetString(3532)
				msg1 = Common.UpgradeUtility.ResourcesGetString(5301)
			Case 4
				msg = Common.UpgradeUtility.ResourcesGetString(6014)
			Case 5
				msg = Common.UpgradeUtility.ResourcesGetString(6013)
			Case 6
				msg = Common.UpgradeUtility.ResourcesGetString(6013)
				msg1 = Common.UpgradeUtility.ResourcesGetString(3864)
			Case 7
				msg = Common.UpgradeUtility.ResourcesGetString(3947)
                ' The second line is added only when SEL_SP(0) is positive. Otherwise msg1 stays
                ' empty and the lower label is cleared. Case 15 repeats this rule with the same
                ' resources.
                If SEL_SP(0) > 0 Then
                    msg1 = Common.UpgradeUtility.ResourcesGetString(6134)
                End If
			Case 8
				msg = Common.UpgradeUtility.ResourcesGetString(3948)
			Case 9
				msg = Common.UpgradeUtility.ResourcesGetString(3948)
				msg1 = Common.UpgradeUtility.ResourcesGetString(6146)
            Case 10
                msg = Common.UpgradeUtility.ResourcesGetString(3948)
                msg1 = Common.UpgradeUtility.ResourcesGetString(6134)
            Case 11
                msg = Common.UpgradeUtility.ResourcesGetString(6140)
                COLOR_STR = "2"
            Case 12
                msg = Common.UpgradeUtility.ResourcesGetString(6138)
                msg1 = Common.UpgradeUtility.ResourcesGetString(6134)
            Case 13
                msg = Common.UpgradeUtility.ResourcesGetString(6132)
                msg1 = Common.UpgradeUtility.ResourcesGetString(5379)
            Case 14
                msg = Common.UpgradeUtility.ResourcesGetString(6127)
                msg1 = Common.UpgradeUtility.ResourcesGetString(6128)
            Case 15
                msg = Common.UpgradeUtility.ResourcesGetString(3947)
                If SEL_SP(0) > 0 Then
                    msg1 = Common.UpgradeUtility.ResourcesGetString(6134)
                End If
            Case 16
                msg = Common.UpgradeUtility.ResourcesGetString(4695)
                msg1 = ""
            Case 17
                msg = Common.UpgradeUtility.ResourcesGetString(3851)
                COLOR_STR = "2"
            Case 18
                msg = Common.UpgradeUtility.ResourcesGetString(4724)
            Case 19
                msg = Common.UpgradeUtility.ResourcesGetString(2543)
                COLOR_STR = "2"
                ' Beep sounds while the case is being chosen, before any label changes. Because of
                ' the guard at the top, it sounds once per change of message number, not on every
                ' call.
                Beep()

			Case 20
				msg = Common.UpgradeUtility.ResourcesGetString(3521)
			Case 21
				msg = Common.UpgradeUtility.ResourcesGetString(3529)
			Case 22
				msg = Common.UpgradeUtility.ResourcesGetString(6014)
            Case 23
                msg = Common.UpgradeUtility.ResourcesGetString(2480)
            Case 24
                ' Only the lower text is set, so the upper label is cleared while the second line
                ' is shown.
                msg1 = Common.UpgradeUtility.ResourcesGetString(4851)
            Case 25
                msg = Common.UpgradeUtility.ResourcesGetString(1029)
                msg1 = Common.UpgradeUtility.ResourcesGetString(6675)
            Case 26
                msg = Common.UpgradeUtility.ResourcesGetString(1030)
                msg1 = Common.UpgradeUtility.ResourcesGetString(5064)
			Case 27
				msg = Common.UpgradeUtility.ResourcesGetString(3531)
                COLOR_STR = "2"
                Beep()
			Case 28
				msg = Common.UpgradeUtility.ResourcesGetString(5320)
			Case 29
				msg = Common.UpgradeUtility.ResourcesGetString(5322)

			Case 30
                msg = Common.UpgradeUtility.ResourcesGetString(5321)
                msg1 = Common.UpgradeUtility.ResourcesGetString(3864)
            Case 31
                msg = Common.UpgradeUtility.ResourcesGetString(3533)
                msg1 = Common.UpgradeUtility.ResourcesGetString(3862)
            Case 32
                msg = Common.UpgradeUtility.ResourcesGetString(3539)
            Case 33
                msg = Common.UpgradeUtility.ResourcesGetString(3541)
                msg1 = Common.UpgradeUtility.ResourcesGetString(5301)
            Case 34
                msg = Common.UpgradeUtility.ResourcesGetString(3538)
                msg1 = Common.UpgradeUtility.ResourcesGetString(5301)
            Case 35
                msg = Common.UpgradeUtility.ResourcesGetString(4610)
                msg1 = Common.UpgradeUtility.ResourcesGetString(5346)
            Case 36
                 ' As in case 24, msg stays empty, so only the lower label keeps text.
                 msg1 = Common.UpgradeUtility.ResourcesGetString(1387)
            Case 37
                msg = Common.UpgradeUtility.ResourcesGetString(3540)
                msg1 = Common.UpgradeUtility.ResourcesGetString(5301)
            Case 38
                msg = Common.UpgradeUtility.ResourcesGetString(6125)
                msg1 = Common.UpgradeUtility.ResourcesGetString(6130)
            Case 39
                msg = Common.UpgradeUtility.ResourcesGetString(6124)
                msg1 = Common.UpgradeUtility.ResourcesGetString(6129)


            Case 40
                msg = Common.UpgradeUtility.ResourcesGetString(1831)
                COLOR_STR = "2"
                Beep()
            Case 41
                msg = Common.UpgradeUtility.ResourcesGetString(6025)
                msg1 = Common.UpgradeUtility.ResourcesGetString(6136)
            Case 42
                msg = Common.UpgradeUtility.ResourcesGetString(3695)
                msg1 = Common.UpgradeUtility.ResourcesGetString(6136)
            Case 43
                msg = Common.UpgradeUtility.ResourcesGetString(5375)
                msg1 = Common.UpgradeUtility.ResourcesGetString(6136)
            Case 44
                msg = Common.UpgradeUtility.ResourcesGetString(6025)
                msg1 = Common.UpgradeUtility.ResourcesGetString(5339)
            Case 45
                msg = Common.UpgradeUtility.ResourcesGetString(3695)
                msg1 = Common.UpgradeUtility.ResourcesGetString(5339)
            Case 46
                msg = Common.UpgradeUtility.ResourcesGetString(5375)
                msg1 = Common.UpgradeUtility.ResourcesGetString(5339)
            Case 47
                msg = Common.UpgradeUtility.ResourcesGetString(1404)
                COLOR_STR = "2"
                Beep()
                ' The first line is red, but the second line is still drawn in black, because the
                ' msg1 label's colour is fixed below.
                msg1 = Common.UpgradeUtility.ResourcesGetString(5339)
            Case 48
                msg = Common.UpgradeUtility.ResourcesGetString(6557)
                COLOR_STR = "2"
                Beep()
            Case 49
                msg = Common.UpgradeUtility.ResourcesGetString(6558)
                COLOR_STR = "2"
                Beep()
			Case 50
                msg = Common.UpgradeUtility.ResourcesGetString(5406)
                COLOR_STR = "2"
                Beep()
			Case 51
                msg = Common.UpgradeUtility.ResourcesGetString(5407)
                COLOR_STR = "2"
                Beep()
			Case 52
				msg = Common.UpgradeUtility.ResourcesGetString(6555)
                COLOR_STR = "2"
                Beep()
			Case 53
				msg = Common.UpgradeUtility.ResourcesGetString(6556)
			Case 54
				msg = Common.UpgradeUtility.ResourcesGetString(2955)
			Case 55
				msg = Common.UpgradeUtility.ResourcesGetString(6510)
                COLOR_STR = "2"
                Beep()
			Case 56
                msg1 = Common.UpgradeUtility.ResourcesGetString(2036)
                ' The number is recorded and the routine returns before the label code. Both
                ' labels keep whatever text they already had, and the msg1 value assigned just
                ' above is not displayed. Case 93 does the same.
                BMSG_NO = M_NO
				Exit Sub
			Case 57
                msg = Common.UpgradeUtility.ResourcesGetString(4951)
                COLOR_STR = "2"
                Beep()
			Case 58
				msg = Common.UpgradeUtility.ResourcesGetString(5219)
			Case 59
                msg = Common.UpgradeUtility.ResourcesGetString(1382)
                msg1 = Common.UpgradeUtility.ResourcesGetString(1383)
			Case 60
                msg = Common.UpgradeUtility.ResourcesGetString(1393)
            Case 61
                msg = Common.UpgradeUtility.ResourcesGetString(1399)
            Case 62
                msg = Common.UpgradeUtility.ResourcesGetString(6015)
            Case 63
                msg = Common.UpgradeUtility.ResourcesGetString(4661)
                msg1 = Common.UpgradeUtility.ResourcesGetString(6136)
            Case 64
                msg = Common.UpgradeUtility.ResourcesGetString(2269)
            Case 65
                msg = Common.UpgradeUtility.ResourcesGetString(2166)
                COLOR_STR = "2"
                Beep()
            Case 66
                msg = Common.UpgradeUtility.ResourcesGetString(5089)
            Case 67
                msg = Common.UpgradeUtility.ResourcesGetString(5090)
            Case 68
                msg = Common.UpgradeUtility.ResourcesGetString(1391)
            Case 69
                msg = Common.UpgradeUtility.ResourcesGetString(1367)

			Case 70
                msg = Common.UpgradeUtility.ResourcesGetString(6758)
            Case 71
                msg = Common.UpgradeUtility.ResourcesGetString(1512)
            Case 72
                msg = Common.UpgradeUtility.ResourcesGetString(1506)
            Case 73
                msg = Common.UpgradeUtility.ResourcesGetString(5189)
            Case 74
                msg = Common.UpgradeUtility.ResourcesGetString(6759)
            Case 75
                msg = Common.UpgradeUtility.ResourcesGetString(2084)
            Case 76
                msg = Common.UpgradeUtility.ResourcesGetString(2085)
            Case 77
                msg = Common.UpgradeUtility.ResourcesGetString(1368)
            Case 78
                msg = Common.UpgradeUtility.ResourcesGetString(6114)
            Case 79
                msg = Common.UpgradeUtility.ResourcesGetString(6115)

			Case 80
                msg = Common.UpgradeUtility.ResourcesGetString(6028)
            Case 81
                msg = Common.UpgradeUtility.ResourcesGetString(1520)
            Case 82
                msg = Common.UpgradeUtility.ResourcesGetString(4764)
                msg1 = Common.UpgradeUtility.ResourcesGetString(1243)
            Case 83
                msg = Common.UpgradeUtility.ResourcesGetString(6104)
            Case 84
                msg = Common.UpgradeUtility.ResourcesGetString(6105)
            Case 85
                msg = Common.UpgradeUtility.ResourcesGetString(6111)
            Case 86
                msg = Common.UpgradeUtility.ResourcesGetString(6112)
            Case 87
                msg = Common.UpgradeUtility.ResourcesGetString(6551)
            Case 88
                msg = Common.UpgradeUtility.ResourcesGetString(5222)
            Case 89
                msg = Common.UpgradeUtility.ResourcesGetString(6761)
			
			Case 90
				msg = Common.UpgradeUtility.ResourcesGetString(1392)
			Case 91
                msg = Common.UpgradeUtility.ResourcesGetString(1382)
                msg1 = Common.UpgradeUtility.ResourcesGetString(1384)
            Case 92
                msg = Common.UpgradeUtility.ResourcesGetString(4763)
                msg1 = Common.UpgradeUtility.ResourcesGetString(1243)
            Case 93
                msg1 = Common.UpgradeUtility.ResourcesGetString(1378)
                BMSG_NO = M_NO
                Exit Sub
            Case 94
                msg = Common.UpgradeUtility.ResourcesGetString(1379)
            Case 95
                msg = Common.UpgradeUtility.ResourcesGetString(1371)
            Case 96
                msg = Common.UpgradeUtility.ResourcesGetString(3057)
            Case 97
                msg = Common.UpgradeUtility.ResourcesGetString(1868)
            Case 98
                msg = Common.UpgradeUtility.ResourcesGetString(6523)
            Case 99
                msg = Common.UpgradeUtility.ResourcesGetString(4062)

			
			Case 100
                msg = Common.UpgradeUtility.ResourcesGetString(6000)
            Case 101
                msg = Common.UpgradeUtility.ResourcesGetString(1871)
            Case 102
                msg = Common.UpgradeUtility.ResourcesGetString(5253)
            Case 103
                msg = Common.UpgradeUtility.ResourcesGetString(3249)
            Case 104
                msg = Common.UpgradeUtility.ResourcesGetString(1770)
            Case 105
                msg = Common.UpgradeUtility.ResourcesGetString(1816)
            Case 106
                msg = Common.UpgradeUtility.ResourcesGetString(1370)
            Case 107
                msg = Common.UpgradeUtility.ResourcesGetString(1369)
            Case 108
                msg = Common.UpgradeUtility.ResourcesGetString(1373)
            Case 109
                msg = Common.UpgradeUtility.ResourcesGetString(1361)
			
			
            Case 110
                msg = Common.UpgradeUtility.ResourcesGetString(3056)
            Case 111
                msg = Common.UpgradeUtility.ResourcesGetString(1791)
            Case 112
                msg = Common.UpgradeUtility.ResourcesGetString(1372)
            Case 113
                msg = Common.UpgradeUtility.ResourcesGetString(1801)
            Case 114
                msg = Common.UpgradeUtility.ResourcesGetString(2957)
            Case 115
                msg = Common.UpgradeUtility.ResourcesGetString(1374)
            Case 116
                msg = Common.UpgradeUtility.ResourcesGetString(1377)
            Case 117
                msg = Common.UpgradeUtility.ResourcesGetString(1376)
            Case 118
                msg = Common.UpgradeUtility.ResourcesGetString(1375)
            Case 119
                msg = Common.UpgradeUtility.ResourcesGetString(3058)

			Case 120
                msg = Common.UpgradeUtility.ResourcesGetString(3794)
            Case 121
                msg = Common.UpgradeUtility.ResourcesGetString(1359)
            Case 122
                msg = Common.UpgradeUtility.ResourcesGetString(1380)
            Case 123
                msg = Common.UpgradeUtility.ResourcesGetString(6150)
            Case 124
                msg = Common.UpgradeUtility.ResourcesGetString(1381)
            Case 125
                msg = Common.UpgradeUtility.ResourcesGetString(1365)
            Case 126
                msg = Common.UpgradeUtility.ResourcesGetString(1362)
            Case 127
                msg = Common.UpgradeUtility.ResourcesGetString(6565)
            Case 128
                msg = Common.UpgradeUtility.ResourcesGetString(2043)
            Case 129
                msg = Common.UpgradeUtility.ResourcesGetString(4958)

			Case 130
                msg = Common.UpgradeUtility.ResourcesGetString(3947)
                msg1 = Common.UpgradeUtility.ResourcesGetString(6134)
            Case 131
                msg = Common.UpgradeUtility.ResourcesGetString(4660)
            Case 132
                msg = Common.UpgradeUtility.ResourcesGetString(4660)
                msg1 = Common.UpgradeUtility.ResourcesGetString(3864)
            Case 133
                msg = Common.UpgradeUtility.ResourcesGetString(3209)
            Case 134
                msg = Common.UpgradeUtility.ResourcesGetString(1363)
            Case 135
                msg = Common.UpgradeUtility.ResourcesGetString(1364)
            Case 136
                msg = Common.UpgradeUtility.ResourcesGetString(1577)
            Case 137
                msg = Common.UpgradeUtility.ResourcesGetString(4431)
            Case 138
                msg1 = Common.UpgradeUtility.ResourcesGetString(4516)
                ' The routine returns without recording BMSG_NO. The labels keep their old text,
                ' BMSG_NO still holds the previous number, and a second call with 138 runs the
                ' case again instead of being stopped by the guard.
                Exit Sub
            Case 139
                msg = Common.UpgradeUtility.ResourcesGetString(3543)
                msg1 = Common.UpgradeUtility.ResourcesGetString(5339)

			Case 140
                msg = Common.UpgradeUtility.ResourcesGetString(6503)
            Case 141
                msg = Common.UpgradeUtility.ResourcesGetString(2850)
            Case 142
                ' The menu code held in DataSetLibrary chooses between two texts: 37 gives one
                ' resource, and any other value gives the other. Case 144 follows the same rule
                ' with its own pair.
                If DataSetLibrary.FilePackage.FileLyoutModule.MENU_code = 37 Then
                    msg = Common.UpgradeUtility.ResourcesGetString(5327)
                Else
                    msg = Common.UpgradeUtility.ResourcesGetString(2800)
                End If
            Case 143
                msg = Common.UpgradeUtility.ResourcesGetString(2408)
            Case 144
                If DataSetLibrary.FilePackage.FileLyoutModule.MENU_code = 37 Then
                    msg = Common.UpgradeUtility.ResourcesGetString(5409)
                Else
                    msg = Common.UpgradeUtility.ResourcesGetString(5410)
                End If
            Case 145
                msg = Common.UpgradeUtility.ResourcesGetString(6001)
            Case 146
                msg = Common.UpgradeUtility.ResourcesGetString(5325)
            Case 147
                msg = Common.UpgradeUtility.ResourcesGetString(4382)
            Case 148
                msg = Common.UpgradeUtility.ResourcesGetString(4383)
            Case 149
                msg = Common.UpgradeUtility.ResourcesGetString(2801)

			Case 150
                msg = Common.UpgradeUtility.ResourcesGetString(4324)
            Case 151
                msg = Common.UpgradeUtility.ResourcesGetString(4613)
            Case 152
                msg = Common.UpgradeUtility.ResourcesGetString(4287)
            Case 153
                msg = Common.UpgradeUtility.ResourcesGetString(3917)
                msg1 = Common.UpgradeUtility.ResourcesGetString(3868)
            Case 154
                msg = Common.UpgradeUtility.ResourcesGetString(6194)
                msg1 = Common.UpgradeUtility.ResourcesGetString(3872)
            Case 155
                msg = Common.UpgradeUtility.ResourcesGetString(6187)
            Case 156
                msg = Common.UpgradeUtility.ResourcesGetString(6188)
                msg1 = Common.UpgradeUtility.ResourcesGetString(3865)
            Case 157
                msg = Common.UpgradeUtility.ResourcesGetString(5649)
            Case 158
                msg = Common.UpgradeUtility.ResourcesGetString(2764)
            Case 159
                msg = Common.UpgradeUtility.ResourcesGetString(6142)
                msg1 = Common.UpgradeUtility.ResourcesGetString(2454)


			Case 160
                msg = Common.UpgradeUtility.ResourcesGetString(6131)
            Case 161
                msg = Common.UpgradeUtility.ResourcesGetString(6126)
            Case 162
                msg = Common.UpgradeUtility.ResourcesGetString(6096)
            Case 163
                msg = Common.UpgradeUtility.ResourcesGetString(4323)
                ' A sub-command value of 2 picks one second line; any other value, including 0,
                ' picks the other. The first line is the same either way.
                If PTN_SubCmd = 2 Then
                    msg1 = Common.UpgradeUtility.ResourcesGetString(3863)

                Else
                    msg1 = Common.UpgradeUtility.ResourcesGetString(3870)

                End If
            Case 164
                msg = Common.UpgradeUtility.ResourcesGetString(3956)
                msg1 = Common.UpgradeUtility.ResourcesGetString(3869)
            Case 165
                msg = Common.UpgradeUtility.ResourcesGetString(3715)
                msg1 = Common.UpgradeUtility.ResourcesGetString(3871)
            Case 166
                msg = Common.UpgradeUtility.ResourcesGetString(6144)
                msg1 = Common.UpgradeUtility.ResourcesGetString(2455)
            Case 167
                msg = Common.UpgradeUtility.ResourcesGetString(2982)
            Case 168
                msg = Common.UpgradeUtility.ResourcesGetString(4403)
            Case 169
                msg = Common.UpgradeUtility.ResourcesGetString(4404)

			Case 170
                msg = Common.UpgradeUtility.ResourcesGetString(4405)
            Case 171
                msg = Common.UpgradeUtility.ResourcesGetString(4402)
            Case 172
                msg = Common.UpgradeUtility.ResourcesGetString(6230)
                msg1 = Common.UpgradeUtility.ResourcesGetString(3859)
            Case 173
                msg = Common.UpgradeUtility.ResourcesGetString(3915)
            Case 174
                msg = Common.UpgradeUtility.ResourcesGetString(7447)
            ' Case 179 is listed before 175 to 178. VB matches by value, not by position, so the
            ' order has no effect.
            Case 179
                msg = Common.UpgradeUtility.ResourcesGetString(5818)
            ' These numbers have an empty case, so both texts stay empty. Both labels are cleared
            ' and the number is recorded, the same result as 999 or any unlisted number.
            Case 175, 176, 177, 178

            Case 227
                msg = Common.UpgradeUtility.ResourcesGetString(8436)
                msg1 = Common.UpgradeUtility.ResourcesGetString(8440)

            ' 999 clears both labels explicitly. Because it is recorded in BMSG_NO like any other
            ' number, a second 999 in a row returns at the guard.
            Case 999


                msg = ""
                msg1 = ""
				


        End Select

        ' FromOle reads these values in BGR order, so &HFF0000 is pure blue and &HFF is pure red.
        ' With no case setting "1", only the blue and red branches are reached from this routine.
        Select Case COLOR_STR

            Case "0"
                color = &HFF0000 '青
            Case "1"
                color = 0    '黒
            Case "2"
                color = &HFF  '赤
        End Select

		
		' An empty first line clears the label but leaves its ForeColor unchanged. The next
		' non-empty message always sets the colour before setting the text, so a stale colour is
		' never shown with new text.
		If Len(msg) = 0 Then
			MIRACLE_1.msg.Text = ""
			
		Else
			' The colour is applied before the text, so the label never shows new text in the
			' previous colour.
			MIRACLE_1.msg.ForeColor = System.Drawing.ColorTranslator.FromOle(color)
			
			' Option Strict Off turns COLOR_STR into a number for this comparison: "0" < 2 is true
			' and "2" < 2 is false. Red messages therefore always get the full-width space, even
			' when mouse_move_lock_sw is zero. Blue messages get the 1209 prefix only while the
			' lock switch is zero.
			If mouse_move_lock_sw = 0 And COLOR_STR < 2 Then
                MIRACLE_1.msg.Text = Common.UpgradeUtility.ResourcesGetString(1209) & msg & "  "

			Else
                ' A full-width space takes the place of the prefix. Both branches add two trailing
                ' half-width spaces after the text.
                MIRACLE_1.msg.Text = "　" & msg & "  "
			End If
		End If
		
		' The lower line has its own prefix resource, 1193, and is chosen by the lock switch
		' alone, not by colour. For example, case 47 with the lock switch at zero shows a red
		' first line after a full-width space and a black second line after the 1193 prefix.
		If Len(msg1) = 0 Then
			MIRACLE_1.msg1.Text = ""
			
		Else
			
			If mouse_move_lock_sw = 0 Then
                MIRACLE_1.msg1.Text = Common.UpgradeUtility.ResourcesGetString(1193) & msg1 & "  "

			Else
				MIRACLE_1.msg1.Text = "　" & msg1 & "  "
			End If
			' The lower label is always black, whatever COLOR_STR the case chose. Its colour is
			' set after the text, unlike the upper label.
			MIRACLE_1.msg1.ForeColor = System.Drawing.Color.Black
		End If
		
		
		
		' The number is recorded only after both labels are written, and only on paths that reach
		' this line. For example, MSG_DISP(19) fetches resource 2543, sets "2", beeps, and picks
		' &HFF red. It shows a full-width space plus the text, clears the lower label, and stores
		' 19. A second MSG_DISP(19) then returns at the first check without a Beep.
		BMSG_NO = M_NO
	End Sub
End Module
