' Handles the form's input and view navigation. The two ZH boxes take edits with Escape undo and
' focus cycling. The ZoomCD buttons rescale or pan the world window bx1..bx2 / by1..by2, recompute
' the draw scale factors and repaint p1. LV1 clicks sort the list or load the chosen row. KeyPress
' and KeyDown share back_text and first_sw: KeyPress saves the box text before the first accepted
' key, and KeyDown puts it back on Escape. The file also sets the localized captions and builds
' the type-name table from built-in entries plus an optional text file.
Option Strict Off
Option Explicit On
Imports Microsoft.VisualBasic.Compatibility
Imports System.IO
Imports Common.UpgradeUtility
Imports DataSetLibrary.FilePackage.FileLyoutModule
Imports DataSetLibrary.FilePackage.FileOperationModule
Partial Friend Class X_BUHIN_SRC
    Inherits Common.HasTfdataGraphics


    Private Const cViewRate As Single = 1.2  '画面倍率

    Private Sub ZH_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles ZH.KeyDown

        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        Dim Val1 As String
        Dim Index As Short = ZH.GetIndex(eventSender)
        Val1 = ZH(Index).Text
        ' Escape restores only if KeyPress saved a snapshot; an empty back_text means nothing was
        ' typed since focus last moved, so the box is left alone.
        If KeyCode = System.Windows.Forms.Keys.Escape Then
            If Len(back_text) > 0 Then
                ' Cancelされたときは、ESCキーを押された時点に逆戻り
                ZH(Index).Text = back_text
                ZH(Index).SelectionStart = 0
                ZH(Index).SelectionLength = Len(ZH(Index).Text)
                first_sw = 0
            End If
        ElseIf KeyCode = System.Windows.Forms.Keys.Right Then
            Dim p As Short
            p = Index
            p = p + 1
            ' ZH has two boxes (0 and 1), so Right wraps from 1 back to 0 and Left wraps from 0 to
            ' 1. Clearing back_text drops the undo snapshot of the box being left.
            If p > 1 Then p = 0
            ZH(p).Focus()
            first_sw = 0
            back_text = ""
        ElseIf KeyCode = System.Windows.Forms.Keys.Left Then
            Dim p As Short
            p = Index
            p = p - 1
            If p < 0 Then p = 1
            ZH(p).Focus()
            first_sw = 0
            back_text = ""
        End If

    End Sub


    Private Sub ZH_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles ZH.KeyPress

        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        Dim max As Short
        Dim Index As Short = ZH.GetIndex(eventSender)
        ' Code 42 is '*'. In box 0 the first '*' is accepted and each further one is swallowed
        ' until Enter resets H_CNT.
        If KeyAscii = 42 And Index = 0 Then
            H_CNT = H_CNT + 1
            If H_CNT > 1 Then
                KeyAscii = 0
                GoTo L_5430
            End If
        End If

        ' Enter is swallowed rather than inserted, resets the counters and moves focus to the
        ' other box, wrapping 1 to 0.
        If KeyAscii = 13 Then
            KeyAscii = 0
            H_CNT = 0
            M_CNT = 0
            ' エンターキー押下
            Dim p As Short
            p = Index
            p = p + 1
            If p = 2 Then p = 0
            ZH(p).Focus()
            first_sw = 0
        Else

            Select Case Index
                Case 0
                    max = 5
                Case 1
                    max = 0
            End Select
            ' MOJI_CHECK receives the per-box limit (5 for box 0, 0 for box 1) and can change it.
            ' A negative value on return means the key is rejected.
            EE_Module1.MOJI_CHECK(KeyAscii, max)
            If max < 0 Then
                KeyAscii = 0
            Else
                ' Only the first accepted key after a focus change saves the text, so Escape
                ' returns to what the box held before editing began.
                If first_sw = 0 Then
                    back_text = ZH(Index).Text
                    first_sw = 1
                End If
            End If
        End If
L_5430:
        ' A KeyAscii of 0 becomes a null char and Handled, so the key is not inserted.
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If

    End Sub
    Private Sub ZH_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ZH.Leave

        On Error GoTo ERR_SUB
        Dim Val1 As String, Index As Short = ZH.GetIndex(eventSender)

        Val1 = Trim(ZH(Index).Text)
        ' A blank or space-only box is left untouched, with no highlight and the search button
        ' unchanged.
        If Len(Val1) = 0 Then Exit Sub
        If Index = 0 Then
            ZH(Index).Text = Val1
        End If
        ' Short values get four leading spaces. For example, "12" becomes "    12". Box 1 keeps
        ' its untrimmed text when the trimmed value has 5 or more characters.
        If Len(Val1) < 5 Then
            ZH(Index).Text = "    " & Val1
        End If

        ZH(Index).BackColor = System.Drawing.Color.Yellow
        If Index > 0 Then
            ' Box 1 reveals FR4(0). Box 0 has no FR4 frame to show.
            FR4(Index - 1).Visible = True
        End If
        CMD_SRC(0).Enabled = True
        Exit Sub
ERR_SUB:
    End Sub
    Private Sub X_BUHIN_SRC_InitString()
        ' A failed lookup skips only that caption, so the remaining controls still get their text.
        On Error Resume Next
        Me.Text = ResourcesGetString(6350)  '"部品データ作成"
        FRM1.Text = ResourcesGetString(3017)  '"ソートキー"
        OP(2).Text = ResourcesGetString(4449)  '"品 名/パールコード"
        OP(1).Text = ResourcesGetString(5466)  '"品名のみ"
        OP(0).Text = ResourcesGetString(4347)  '"パールコードのみ"
        _CMD_SRC_0.Text = ResourcesGetString(5011)  '"品名,DIP のものを検索"
        _CMD_SRC_1.Text = ResourcesGetString(1828)  '"検索ルーチン画面へ"
        Label6.Text = ResourcesGetString(5008)  '"検索ルーチンは部品種類を選択し,品名を入力します"
        Label5.Text = ResourcesGetString(790)  '"部品マスターから部品を取込みます"
        Label4(5).Text = ResourcesGetString(4399)  '"生成"
        Label4(2).Text = ResourcesGetString(6357)  '"代表点"
        Label4(1).Text = ResourcesGetString(5438)  '"Reference座標"
        Label4(0).Text = ResourcesGetString(6155)  '"ピン番号"
        Command1.Text = ResourcesGetString(6511)  '"終了"
        CMD_B_DISP.Text = ResourcesGetString(5809)  '"ビット図に表示"
        _CMD_1.Text = ResourcesGetString(2819)  '"移動"
        _CMD_2.Text = ResourcesGetString(6511)  '"終了"
        _CMD_3.Text = ResourcesGetString(7203)  '"編集"
        _CMD_4.Text = ResourcesGetString(7859)  '"以前"
        _CMD_0.Text = ResourcesGetString(5006)  '"検索"
        Label8.Text = ResourcesGetString(6312)  '"枠線の種類"
        Label1(0).Text = ResourcesGetString(5788)  '"パールコード"

        Fr1.Text = ResourcesGetString(7859)  '"以前"
        FR11.Text = ResourcesGetString(3653)  '"検索方法"
        FR12.Text = ResourcesGetString(7866)  '"検索対象"
        FR13.Text = ResourcesGetString(7865)  '"用紙"

        Label13.Text = ResourcesGetString(7861)  '"表示倍率"
        Label14.Text = ResourcesGetString(7862)  '"移動（上下左右）"

        _CMD_PRE_0.Text = ResourcesGetString(7860)  '"前部品"
        _CMD_PRE_1.Text = ResourcesGetString(3799)  '"次部品"
        _CMD_PRE_2.Text = ResourcesGetString(8028)  '"戻る"

        _Opt6_0.Text = ResourcesGetString(6399) '"部分一致"
        _Opt6_1.Text = ResourcesGetString(503) '"完全一致"
        _OptA4A3_0.Text = "A4"
        _OptA4A3_1.Text = "A3"
        _OptWaku_0.Text = ResourcesGetString(7734) '"白 紙"
        _OptWaku_1.Text = ResourcesGetString(4346) '"標準マスク"
        _OptWaku_2.Text = ResourcesGetString(4448) '"全面マスク"

        _ZoomCD_0.Text = ResourcesGetString(8843) '全体('1
        _ZoomCD_1.Text = ResourcesGetString(8844) '拡大('2
        _ZoomCD_2.Text = ResourcesGetString(8845) '左へ('3
        _ZoomCD_3.Text = ResourcesGetString(8846) '上へ('4
        _ZoomCD_4.Text = ResourcesGetString(8847) '右へ('5
        _ZoomCD_5.Text = ResourcesGetString(8848) '下へ('6

        ToolTip1.SetToolTip(_CMD_4, ResourcesGetString(8583)) '"回転'4"
    End Sub


    Private Sub ZoomCD_MouseUpEvent(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles _ZoomCD_3.MouseUp, _ZoomCD_5.MouseUp, _ZoomCD_0.MouseUp, _ZoomCD_1.MouseUp, _ZoomCD_4.MouseUp, _ZoomCD_2.MouseUp


        Dim Index As Short
        If _ZoomCD_0.Equals(eventSender) Then
            Index = 0
        ElseIf _ZoomCD_1.Equals(eventSender) Then
            Index = 1
        ElseIf _ZoomCD_2.Equals(eventSender) Then
            Index = 2
        ElseIf _ZoomCD_3.Equals(eventSender) Then
            Index = 3
        ElseIf _ZoomCD_4.Equals(eventSender) Then
            Index = 4
        ElseIf _ZoomCD_5.Equals(eventSender) Then
            Index = 5
        End If

        Dim i_zoom As Single, zx As Single '##0710
        Dim zy As Single '##0710
        Dim ix As Single, iy As Single, mx As Single, my As Single
        Dim zax As Single

        ' Buttons 0 and 1 rescale about the window's centre. The right mouse button uses factor
        ' 1.5, any other button uses cViewRate (1.2).
        If Index = 0 Or Index = 1 Then '拡大

            If eventArgs.Button = System.Windows.Forms.MouseButtons.Right Then '拡大率を1.5倍にする
                i_zoom = 1.5
            Else '通常は20%拡大
                i_zoom = cViewRate
            End If

            If Index = 0 Then '全体表示
                ' Dividing the span narrows the window, so each unit draws larger. For example,
                ' bx1=0 and bx2=120 with factor 1.2 gives a width of 100 centred on 60, so bx1=10
                ' and bx2=110. The step is refused below 0.1 units.
                zy = (by2 - by1) / i_zoom
                zx = (bx2 - bx1) / i_zoom
                If zx < 0.1 Or zy < 0.1 Then Exit Sub
                ix = (bx1 + bx2) / 2
                iy = (by1 + by2) / 2
                bx1 = ix - zx / 2
                bx2 = ix + zx / 2
                by1 = iy - zy / 2
                by2 = iy + zy / 2
            Else '拡大表示
                ' Multiplying widens the window, so each unit draws smaller. The step is refused
                ' if either span would exceed 1000.
                zy = (by2 - by1) * i_zoom
                zx = (bx2 - bx1) * i_zoom
                If zx > 1000 Or zy > 1000 Then Exit Sub
                ix = (bx1 + bx2) / 2
                iy = (by1 + by2) / 2
                bx1 = ix - zx / 2
                bx2 = ix + zx / 2
                by1 = iy - zy / 2
                by2 = iy + zy / 2
            End If
        End If
        ' The pan step is a fraction of the current span: a quarter for the right button, an
        ' eighth otherwise. For example, a width of 100 with a left click moves 12.5 units.
        ' Buttons 0 and 1 skip the Select, so they never pan.
        If eventArgs.Button = System.Windows.Forms.MouseButtons.Right Then '拡大率を1.5倍にする
            zax = 4
        Else
            zax = 8
        End If
        mx = (bx2 - bx1) / zax
        my = (by2 - by1) / zax
        Select Case Index
            Case 2 : bx1 = bx1 - mx : bx2 = bx2 - mx
            Case 3 : by1 = by1 + my : by2 = by2 + my
            Case 4 : bx1 = bx1 + mx : bx2 = bx2 + mx
            Case 5 : by1 = by1 - my : by2 = by2 - my
        End Select

        ' Rebuilds the scale from the new window. MN_DOT_SIZE is world units per screen unit
        ' across p1. MN_POL_ZXC and MN_POL_ZYC are screen units per world unit, using the span
        ' minus one so the far edge stays inside p1.
        MN_DOT_SIZE = (bx2 - bx1) / (VB6.PixelsToTwipsX(p1.Width) / DataSetLibrary.FilePackage.FileLyoutModule.p_twip)
        MN_POL_ZXC = ((VB6.PixelsToTwipsX(p1.Width) * 1 / DataSetLibrary.FilePackage.FileLyoutModule.p_twip) - 1) / (bx2 - bx1)
        MN_POL_ZYC = ((VB6.PixelsToTwipsY(p1.Height) * 1 / DataSetLibrary.FilePackage.FileLyoutModule.p_twip) - 1) / (by2 - by1)
        Call BUHIN_DATA_SET()
        p1.Refresh()
        RP_TBL_CNT = -1
    End Sub
    Private Sub GET_SYUBETU(ByVal fnm As String, ByVal SYU_TBL() As String, Optional ByVal fg As Integer = 0)
        On Error GoTo ERR_SUB
        Dim p As Short, m As Short, t As String
        ' Codes 0–23 and 99 are fixed. Slots 24–98 start blank and can be filled only from the
        ' file. The array must have at least 100 slots.
        SYU_TBL(0) = "  0:DIP"
        SYU_TBL(1) = "  1:SIP"
        SYU_TBL(2) = "  2:ZIP"
        SYU_TBL(3) = "  3:PGA"
        SYU_TBL(4) = "  4:BGA"
        SYU_TBL(5) = "  5:CSP"
        SYU_TBL(6) = "  6:SOP"
        SYU_TBL(7) = "  7:QFP"
        SYU_TBL(8) = "  8:SOJ"
        SYU_TBL(9) = "  9:PLCC"
        SYU_TBL(10) = " 10:HIC"
        SYU_TBL(11) = ResourcesGetString(374)  ' " 11:SQL"
        SYU_TBL(12) = ResourcesGetString(375)  ' " 12:PCB"
        SYU_TBL(13) = ResourcesGetString(376)  ' " 13:AOI"
        SYU_TBL(14) = ResourcesGetString(377)  ' " 14:IF (MT-6080)"
        SYU_TBL(15) = ResourcesGetString(378)  ' " 15:BOX"
        SYU_TBL(16) = ResourcesGetString(379)  ' " 16:S FIX"
        SYU_TBL(17) = ResourcesGetString(380)  ' " 17:P FIX"
        SYU_TBL(18) = ResourcesGetString(381)  ' " 18:PIEZZO"
        SYU_TBL(19) = ResourcesGetString(382)  ' " 19:TUBE"
        SYU_TBL(20) = ResourcesGetString(384)   ' " 20:QFP KEISYO"
        SYU_TBL(21) = ResourcesGetString(385)   ' " 21:BGA KEISYO"
        SYU_TBL(22) = ResourcesGetString(386)   ' " 22:CSP KEISYO"
        SYU_TBL(23) = " 23:QFN"
        SYU_TBL(99) = ResourcesGetString(387) ' " 99:IYTC"
        For p = 24 To 98
            SYU_TBL(p) = ""
        Next
        Select Case fnm
            ' With no file name, SYUBETU.SYS is read from the folder of MASTER_F_PASS. The Left
            ' call keeps everything up to and including the last backslash.
            Case ""
                fnm = MASTER_F_PASS
                m = InStrRev(fnm, "\")
                fnm = Microsoft.VisualBasic.Left(fnm, m) & "SYUBETU.SYS"
            Case Else
                fnm = Common.FileUtility.ChangeExtention(fnm, "SYU")
        End Select
        If Common.FileUtility.GetFileExists(fnm) Then
            Dim sr As StreamReader
            sr = New StreamReader(fnm, Common.FileUtility.Encode)
            ' Line n of the file maps to slot n. The first 24 lines are read only to keep that
            ' alignment and are not stored. Reads past the end give Nothing, which Trim turns into
            ' an empty entry.
            For p = 0 To 98
120:
                t = sr.ReadLine()
                t = Trim(t)
                If p < 24 Then GoTo 140
                If p > 98 Then GoTo 140
                SYU_TBL(p) = t
140:
            Next
            sr.Close()
            sr.Dispose()
        End If
        ' A nonzero fg strips the "code:" prefix from each entry. For example, " 7:QFP" trims to
        ' "7:QFP", the colon is at position 2, and the entry becomes "QFP". Entries with no colon,
        ' a leading colon or a trailing colon keep their original text.
        If fg <> 0 Then
            For p = 0 To 99
                t = Trim(SYU_TBL(p))
                If t <> "" Then
                    m = InStr(t, ":")
                    If m > 1 Then
                        If m < Len(t) Then SYU_TBL(p) = Microsoft.VisualBasic.Right(t, Len(t) - m)
                    End If
                End If
            Next
        End If
        Exit Sub
ERR_SUB:
        If Erl() = 100 Then Exit Sub
        ' After the message, Resume Next continues with the statement after the failing one, so a
        ' bad read does not stop the table from being built.
        MsgBox("GET_SYUBETU Error " & ErrorToString())
        Resume Next
    End Sub

    Private Sub Initialize()
        FILE_LYOUT.BFIX.Initialize()
    End Sub
    Private Structure PData
        Dim Bname As String
        Dim Bname2 As String
        Dim TBL_No As Short
        Dim SYUBT As Short ''## 0710
    End Structure

    ''' <summary>
    ''' The numbering matches the VB6 ScaleMode constants.
    ''' </summary>
    Private Enum ScaleModeConstants As Integer
        VbUser = 0
        VbTwips = 1
        VbPoints = 2
        VbPixels = 3
        VbCharacters = 4
        VbInches = 5
        VbMillimeters = 6
        VbCentimeters = 7
        VbHimetric = 8
        VbContainerPosition = 9
        VbContainerSize = 10
    End Enum

    Private Sub LV1_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles LV1.ColumnClick
        ' Only odd-numbered clicks sort. Each even click just resets the counter to 0, so clicks
        ' 1, 3, 5 sort and 2, 4 are ignored.
        LV1_Cnt = LV1_Cnt + 1
        If LV1_Cnt Mod 2 = 1 Then
            ' Clicking the current sort column flips the direction. A new column keeps the current
            ' direction.
            If listViewItemSorter.Column = e.Column Then
                If listViewItemSorter.Order = System.Windows.Forms.SortOrder.Ascending Then
                    listViewItemSorter.Order = System.Windows.Forms.SortOrder.Descending
                Else
                    listViewItemSorter.Order = System.Windows.Forms.SortOrder.Ascending
                End If
            Else
                listViewItemSorter.Column = e.Column
            End If
            LV1.Sort()
        Else
            LV1_Cnt = 0
        End If
    End Sub

    Private Sub LV1_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles LV1.MouseUp
        ' One item is selected.
        If Frame1.Visible = False And LV1.SelectedItems.Count > 1 Then Exit Sub '##N4-1 追加
        If LV1.SelectedItems.Count < 1 Then Exit Sub
        Frame1.Visible = True '##2610 追加
        B_NM.Text = LV1.SelectedItems.Item(0).Text

        ' Column 5 supplies the record number. Val turns non-numeric text into 0. The value is
        ' stored in both RT and DISP_B_RT before BUHIN_DISP runs.
        RT = Val(LV1.SelectedItems.Item(0).SubItems(5).Text)
        DISP_B_RT = RT
        BUHIN_DISP()
    End Sub
End Class
