' Event handlers for a form that edits a stack table: it handles the numeric input boxes in KYIN,
' the scroll bar and the toggle buttons, and its OK buttons add, insert, delete or copy entries
' through ActiveBoardFile.Stack. The table is read back through ST_TABL, where ST_TABL(0).SCD
' holds the entry count and entries 1 to that count hold the codes. New codes go in before the
' first larger code, so a table that is in ascending order stays that way. KeyPress, KeyDown and
' Leave share back_text and first_sw, which hold the text a box had before its first edit. Each
' table change ends with a call to POST with the code involved and sets STC_UPDATE_SW to 1.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports Common
Imports Common.UpgradeUtility
Imports DataSetLibrary.FilePackage
Partial Friend Class STC_TBL
	Inherits System.Windows.Forms.Form
	
    Private Sub STC_TBL_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Marks mini window slot 8 as hidden, and resets menu code 164 to 999 when this form
        ' closes.
        mini_win_ON(8) = ShowStatus.Hide
        If MENU_code = 164 Then
            MENU_code = 999
        End If
    End Sub

    Private Sub HS1_Change(ByVal newScrollValue As Integer)
        '********************************************************************************
        ' 機能      :スクロール　バーに対する処理
        '--------------------------------------------------------------------------------
        ' 返り値    :なし
        '********************************************************************************

        '交互の繰り返し動作の防止
        If HS_SKIPSW = 1 Then Exit Sub

        ' Pending window messages are processed eight times before the redraw below.
        Application.DoEvents()
        Application.DoEvents()
        Application.DoEvents()
        Application.DoEvents()
        Application.DoEvents()
        Application.DoEvents()
        Application.DoEvents()
        Application.DoEvents()
        ' The scroll value is zero-based and DISP_STACK is one-based, so a scroll value of 0 shows
        ' the stack from entry 1.
        Dim DPBAS As Short = newScrollValue + 1

        DISP_STACK((DPBAS))

    End Sub

    Private Sub keijo_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles keijo.Click
        Dim Index As Short = keijo.GetIndex(eventSender)

        SIZE_IN_START(Index)
    End Sub
    Private Sub KYIN_MouseClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        Dim Index As Short = CollectionUtility.GetSelectedIndex(eventSender, KYIN)

        ' Tag is 1 only when KYIN_Enter saw the left button down, so a click that gave the box
        ' focus keeps the whole text selected. Clearing Tag afterwards lets later clicks place the
        ' caret normally.
        If KYIN(Index).Tag = 1 Then
            KYIN(Index).SelectionStart = 0
            KYIN(Index).SelectionLength = Len(KYIN(Index).Text)
        End If

        KYIN(Index).Tag = 0

    End Sub

    Private Sub KYIN_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        Dim Index As Short = CollectionUtility.GetSelectedIndex(eventSender, KYIN)

        KYIN(Index).SelectionStart = 0
        KYIN(Index).SelectionLength = Len(KYIN(Index).Text)

        ' Selects all text on entry, and records whether the focus arrived by a left click so that
        ' KYIN_MouseClick can select it again.
        If eventSender.MouseButtons = System.Windows.Forms.MouseButtons.Left Then
            KYIN(Index).Tag = 1
        Else
            KYIN(Index).Tag = 0
        End If

    End Sub

    Private Sub KYIN_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs)
        Dim Index As Short = CollectionUtility.GetSelectedIndex(eventSender, KYIN)

        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000

        Dim INP_IDM As Short
        Dim inp_text As String = KYIN(Index).Text

        If KeyCode = System.Windows.Forms.Keys.Escape Then

            ' Escape restores the text saved before the first keystroke in this box. It does
            ' nothing when no text was saved.
            If Len(back_text) > 0 Then '''''''escape

                KYIN(Index).Text = back_text
                KYIN(Index).SelectionStart = 0
                KYIN(Index).SelectionLength = Len(KYIN(Index).Text)
                first_sw = 0
            End If
        ElseIf KeyCode = 40 Then '''↓
            ' Down arrow (key code 40) moves to the next box and wraps from IN_MAX back to 1.
            ' Clearing back_text stops Escape in the new box from restoring this box's text.
            INP_IDM = Index + 1

            If INP_IDM > IN_MAX Then
                INP_IDM = 1
            End If
            KYIN(INP_IDM).Focus()

            first_sw = 0
            back_text = ""

        ElseIf KeyCode = 38 Then '''↑

            ' Up arrow (key code 38) moves to the previous box and wraps from 1 to IN_MAX.
            INP_IDM = Index - 1

            If INP_IDM < 1 Then
                INP_IDM = IN_MAX
            End If
            KYIN(INP_IDM).Focus()

            first_sw = 0
            back_text = ""

        End If
    End Sub

    Private Sub KYIN_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs)
        Dim Index As Short = CollectionUtility.GetSelectedIndex(eventSender, KYIN)

        Dim KeyAscii As Integer = AscW(eventArgs.KeyChar)

        Dim dumx As Short
        Dim INP_IDM As Short

        Select Case KeyAscii
            Case 13

                ' Enter is swallowed and moves focus to the next box. If that box is past IN_MAX
                ' or disabled, focus goes to box 1.
                eventArgs.Handled = True '' KeyAscii = 13 ''RETURN KEY

                INP_IDM = Index + 1

                If INP_IDM > IN_MAX Then
                    INP_IDM = 1
                End If

                If KYIN(INP_IDM).Enabled = False Then
                    INP_IDM = 1
                End If
                KYIN(INP_IDM).Focus()

                first_sw = 0
            Case Else
                dumx = 1
                ' MOJI_CHECK sets dumx below zero to reject the character, and a rejected key is
                ' discarded.
                MOJI_CHECK(KeyAscii, dumx)
                If dumx < 0 Then
                    eventArgs.Handled = True '''KeyAscii = 0
                    Exit Sub
                End If

                ' Only the first accepted keystroke after a reset saves the box's text, so Escape
                ' and the range check in Leave restore the text from before the edit.
                If first_sw = 0 Then
                    back_text = KYIN(Index).Text

                    first_sw = 1

                End If
        End Select

    End Sub

    Private Sub KYIN_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)

        Dim Index As Short = CollectionUtility.GetSelectedIndex(eventSender, KYIN)
        ' Val reads the leading number, so text such as "150" fails the check and the box gets
        ' back its saved text, while non-numeric text reads as 0 and passes.
        Dim dval As Single = Val(KYIN(Index).Text)


        If dval > 100 Then
            Beep()
            KYIN(Index).Text = back_text
            KYIN(Index).SelectionStart = 0
            KYIN(Index).SelectionLength = Len(KYIN(Index).Text)
            first_sw = 0
            Exit Sub
        End If

    End Sub

    Private Sub N_TYP_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles N_TYP.Click
        Dim Index As Short = N_TYP.GetIndex(eventSender)
        ' Records the chosen type and highlights its button while the other goes back to gray.
        N_TYP_SW = Index

        If Index = 0 Then
            N_TYP(0).BackColor = System.Drawing.ColorTranslator.FromOle(&HFFFF)
            N_TYP(1).BackColor = System.Drawing.ColorTranslator.FromOle(&HC0C0C0)
        Else
            N_TYP(1).BackColor = System.Drawing.ColorTranslator.FromOle(&HFFFF)
            N_TYP(0).BackColor = System.Drawing.ColorTranslator.FromOle(&HC0C0C0)
        End If
    End Sub

    Private Sub NTH1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles NTH1.Click
        ' No toggle is made while wx(19) is 84.
        If wx(19) = 84 Then Exit Sub

        STC_UPDATE_SW = 1


        ' Toggles the NTH flag of the current entry between 0 and 1 and sets the caption to match.
        ' The drop-down index is then read from the entry after the change.
        If ST_TABL(NOW_STCD).NTH <> 0 Then
            ActiveBoardFile.Stack.SetNTH(NOW_STCD, 0)
            NTH1.Text = "TH"
            ddl_HTYP.SelectedIndex = ST_TABL(NOW_STCD).NTH

        Else
            ActiveBoardFile.Stack.SetNTH(NOW_STCD, 1)
            NTH1.Text = "NTH"

            ddl_HTYP.SelectedIndex = ST_TABL(NOW_STCD).NTH
        End If
    End Sub

    Private Sub OK_ClickEvent(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _OK_1.Click, _OK_0.Click
        Dim Index As Short = CollectionUtility.GetSelectedIndex(eventSender, OK)

        Dim i As Short, epoint As Short, ipoint As Short
        Dim NEW_SCD As Short
        Dim NEW_SCD_DT() As Short
        Select Case Index

            Case 0
                ' PRC_SW 0 adds or inserts the code from DIN(8). Every one of its eight data
                ' values is set to DIN(9), except index 5, which is set to 0.
                If PRC_SW = 0 Then ''''追加・挿入
                    ''''同じＳＴＣ
                    NEW_SCD = Val(DIN(8).Text)
                    epoint = Val(DIN(9).Text)
                    ' A code that already exists is rejected with a message. The existing code is
                    ' still posted.
                    For i = 1 To ST_TABL(0).SCD
                        If ST_TABL(i).SCD = NEW_SCD Then
                            MsgBox(ResourcesGetString(1988), , ResourcesGetString(6026))
                            POST(NEW_SCD)
                            Exit Sub
                        End If
                    Next i

                    ''''' 64ビットコンパイルエラー回避
                    If NEW_SCD = 0 Then Exit Sub


                    ''''''データが無いはじめの場合
                    If ST_TABL(0).SCD = 0 Then

                        ' ReDim 8 gives nine elements. Index 8 stays 0, and 0 to 7 take the value.
                        ReDim NEW_SCD_DT(8)
                        For i = 0 To 7
                            NEW_SCD_DT(i) = epoint
                        Next i

                        NEW_SCD_DT(5) = 0
                        ActiveBoardFile.Stack.Add(NEW_SCD, NEW_SCD_DT, 0)
                        ' Add makes entry 1 and counts it; the count and code are set after it.
                        ActiveBoardFile.Stack.SetSCD(0, 1)
                        ActiveBoardFile.Stack.SetSCD(1, NEW_SCD)
                    Else
                        ''''''''''''''''''''入れる所を求める

                        For ipoint = 1 To ST_TABL(0).SCD

                            ' Finds the first entry whose code is larger. When no entry is larger,
                            ' the loop leaves ipoint at the old count plus one, which is the slot
                            ' that Add appends.
                            If NEW_SCD < ST_TABL(ipoint).SCD Then Exit For
                        Next ipoint
                        ActiveBoardFile.Stack.Add(0, Nothing, 0)

                        ' After Add the count has grown by one, so the shift moves entries ipoint
                        ' up to the old last entry up by one slot, starting from the end. For
                        ' example, with codes 10, 20, 30 and a new code 25, ipoint is 3, entry 3
                        ' is copied to 4, and 25 goes into slot 3.
                        For epoint = CShort(ST_TABL(0).SCD - 1) To ipoint Step -1
                            ActiveBoardFile.Stack.SetAt(epoint + 1, ST_TABL(epoint))
                        Next epoint

                        epoint = CShort(Val(DIN(9).Text))
                        ReDim NEW_SCD_DT(8)
                        For i = 0 To 7
                            NEW_SCD_DT(i) = epoint
                        Next i
                        NEW_SCD_DT(5) = 0

                        ActiveBoardFile.Stack.SetAt(ipoint, NEW_SCD, NEW_SCD_DT)
                    End If


                    POST(NEW_SCD)
                    If STC_UPDATE_SW = 0 Then STC_UPDATE_SW = 1 : Exit Sub

                ElseIf PRC_SW = 1 Then ''' ''削除ボタンの処理
                    ' PRC_SW 1 deletes the code in DIN(8). A code that is not found gives a
                    ' message and posts it.
                    NEW_SCD = Val(DIN(8).Text)

                    For i = 1 To ST_TABL(0).SCD
                        If ST_TABL(i).SCD = NEW_SCD Then
                            GoTo qq
                        End If
                    Next i
                    MsgBox(ResourcesGetString(1989), , ResourcesGetString(3698))
                    POST(NEW_SCD)
                    Exit Sub
qq:
                    ''''' 64ビットコンパイルエラー回避
                    If NEW_SCD = 0 Then Exit Sub

                    ''''''''データが無いはずの場合のチェック。

                    If ST_TABL(0).SCD = 1 Then

                    Else
                        ' Finds the index of the code, then shifts every later entry down one slot
                        ' and lowers the count. Deleting 20 from 10, 20, 30 copies entry 3 into
                        ' slot 2 and sets the count to 2.
                        For epoint = ST_TABL(0).SCD To 1 Step -1
                            If NEW_SCD = ST_TABL(epoint).SCD Then Exit For

                        Next epoint
                        For i = CShort(epoint + 1) To ST_TABL(0).SCD

                            ActiveBoardFile.Stack.SetAt(i - 1, ST_TABL(i))
                        Next i
                        ActiveBoardFile.Stack.SetSCD(0, CShort(ST_TABL(0).SCD - 1))

                    End If
                    POST(NEW_SCD)

                    If STC_UPDATE_SW = 0 Then STC_UPDATE_SW = 1 : Exit Sub
                End If

            Case 1
                Dim epoint1 As Short, epoint2 As Short
                ' Button 1 copies the entry with code DIN(10) to every code from DIN(11) to
                ' DIN(12). If the start is above the end, the start box is cleared and nothing
                ' happens.
                epoint = Val(DIN(10).Text)

                epoint1 = Val(DIN(11).Text)
                epoint2 = Val(DIN(12).Text)
                ''''' 64ビットコンパイルエラー回避
                If epoint = 0 Or epoint1 = 0 Or epoint2 = 0 Then Exit Sub

                If epoint1 > epoint2 Then

                    DIN(11).Text = " "
                    Exit Sub
                End If
                Dim point_sw As Short, point_count As Short
                For i = 1 To ST_TABL(0).SCD
                    If ST_TABL(i).SCD = epoint Then Exit For
                Next i
                ' The copy is made only when the source code exists.
                If i > ST_TABL(0).SCD Then Exit Sub
                For ipoint = epoint1 To epoint2

                    For i = 1 To ST_TABL(0).SCD
                        ' A code in the range that already exists is skipped.
                        If ST_TABL(i).SCD = ipoint Then GoTo tt
                    Next i
                    point_sw = 0 ''''新規に付け加え
                    point_count = 0
                    For i = 1 To ST_TABL(0).SCD
                        If point_sw = 0 And ipoint < ST_TABL(i).SCD Then

                            point_sw = i : Exit For
                        End If
                    Next i
                    If point_sw = 0 Then ''''データの最後に追加

                        point_sw = ST_TABL(0).SCD + 1

                        ActiveBoardFile.Stack.Add(0, Nothing, 0)

                    Else '''''''途中に挿入

                        ActiveBoardFile.Stack.Add(0, Nothing, 0)
                        For i = CShort(ST_TABL(0).SCD - 1) To point_sw Step -1

                            ActiveBoardFile.Stack.SetAt(i + 1, ST_TABL(i))
                        Next i
                    End If

                    ' The source index is looked up again after the shift, because the shift may
                    ' have moved the source entry.
                    For i = 1 To ST_TABL(0).SCD
                        If epoint = ST_TABL(i).SCD Then point_count = i
                    Next i
                    '''   ←上部分で一旦、新規データ領域を開け,代入準備
                    ActiveBoardFile.Stack.SetAt(point_sw, ST_TABL(point_count))

                    ' The copy takes the source's data and then gets its own code. With codes 10
                    ' and 20, copying 10 to 11 through 12 gives 10, 11, 12, 20.
                    ActiveBoardFile.Stack.SetSCD(point_sw, ipoint)
                    NEW_SCD = ipoint

tt:
                Next ipoint
                ' Posts the last code that was created.
                POST(NEW_SCD)

                If STC_UPDATE_SW = 0 Then STC_UPDATE_SW = 1
        End Select

    End Sub
End Class
