' Event handlers for the HOLE_OTHR form, which edit the element in PData(0) through its text
' fields, spinner, scroll rows and buttons. Entries in the zh array are checked when Enter is
' pressed or focus leaves. Valid values go into the shared wx and wy arrays or set UPDA_SW, and
' rejected values are restored from back_text with a beep. back_text is captured in ZH_Enter and
' on the first accepted keypress, which first_sw gates. updNo steps to a neighbouring element by
' copying MLINE, bdc, bid and BCOL entries into PData(0) before DISP_ZOKU redraws. CMD_MNext pops
' the latest selection step off the SEL_SP, SEL_EP and RP_TBL stacks and repaints.
Option Strict Off
Option Explicit On
Imports Common.UpgradeUtility
Imports DataSetLibrary.FilePackage.BoadFileModule
Imports DataSetLibrary.FilePackage.FileLyoutModule
Partial Friend Class HOLE_OTHR
  Inherits System.Windows.Forms.Form

  ''' <summary>
  ''' Selecting the whole text makes the next typed character replace the old value; KeyPress also
  ''' calls this to preselect the field it moves to.
  ''' </summary>
  Private Sub Txt1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
    eventSender.SelectionStart = 0
    eventSender.SelectionLength = Len(eventSender.Text)
  End Sub
  Private Sub Txt1_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs)
    Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
    Dim Index As Short = Common.CollectionUtility.GetSelectedIndex(Txt1, eventSender)
    ' Backspace (8) and code 16 skip the filter below and reach the control unchanged.
    If KeyAscii = 8 Or KeyAscii = 16 Then GoTo EventExitSub

    ' Enter moves down the three Txt1 fields: 0 to 1, 1 to 2, and 2 hands focus to IPokno(0). The
    ' 13 then fails the digit test below, so it is zeroed and swallowed.
    If KeyAscii = 13 Then
      Index += 1
      If Index > 2 Then
        IPokno(0).Focus()
      Else
        Txt1_Click((Txt1(Index)), New System.EventArgs())
        Txt1(Index).Focus()
      End If
    End If

    ' Only '.' and '0' to '9' survive, so no minus sign can be typed here.
    If KeyAscii <> 46 And (KeyAscii < 48 Or KeyAscii > 57) Then KeyAscii = 0

EventExitSub:
    ' Chr(0) together with Handled = True discards the key entirely.
    eventArgs.KeyChar = Chr(KeyAscii)
    If KeyAscii = 0 Then eventArgs.Handled = True
  End Sub
  Private Sub updNo_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles updNo.ValueChanged
    Dim ZIDX As Short
    Dim PIDX As Integer

    ' The spinner is compared with ZOK_NO only to get a direction; an unchanged value means there
    ' is nothing to step.
    If CSng(updNo.Value) = ZOK_NO Then Exit Sub
    If bid(0) < 2 Then Exit Sub
    ' Stepping down stops at element 1, and stepping up stops once ZOK_NO reaches bid(0); bid(0)
    ' below 2 leaves nothing to step to.
    If IIf(CSng(updNo.Value) > ZOK_NO, ZOK_NO >= bid(0), ZOK_NO <= 1) Then Exit Sub

    ' PIDX moves one place in the same direction as the spinner. For ParType -1, a TF_DT entry
    ' with IID 10 is redirected through its R(0) to another index.
    PIDX = PData(0).Index + IIf(CSng(updNo.Value) > ZOK_NO, 1, -1)
    If PData(0).PrtTyp = -1 Then
      With TF_DT(PIDX)
        If .IID = 10 Then
          PIDX = TF_DT(PIDX).R(0)
        End If
      End With
    End If

    PData(0).Index = PIDX
    ' With ZOK_NO = 3 and the spinner at 4, ZIDX becomes 4 and PIDX becomes PData(0).Index + 1.
    ZIDX = ZOK_NO + IIf(CSng(updNo.Value) > ZOK_NO, 1, -1)
    ' Geometry, D code, type and colour for the new element all come from the parallel arrays at
    ' ZIDX. They must be filled before DISP_ZOKU reads PData(0).
    PData(0).X1 = MLINE(ZIDX).x1
    PData(0).Y1 = MLINE(ZIDX).y1
    PData(0).X2 = MLINE(ZIDX).x2
    PData(0).Y2 = MLINE(ZIDX).y2
    PData(0).R = MLINE(ZIDX).r
    PData(0).DCode = bdc(ZIDX)
    PData(0).TYP = bid(ZIDX)
    wx(9) = BCOL(ZIDX)

    ' RTYPE is rewritten only for type III; other types keep whatever RTYPE PData(0) already had.
    If PData(0).TYP = Common.Structures_MODULE.DataType.III Then
      If bGno(ZIDX) = -1 Then '逆回転
        PData(0).RTYPE = 1
      Else
        PData(0).RTYPE = 0
      End If
    End If
    DISP_ZOKU() '//95/3/7
  End Sub

  Private Sub V1_Change(ByVal newScrollValue As Integer)
    Dim Cnt, IDX As Short
    Dim SW As Short
    SW = newScrollValue
    ' SW is the number of the top row. A value of 0 is treated as 1, so PLR0(0) is never shown.
    If SW = 0 Then SW = 1

    For Cnt = 0 To 3
      PLB(Cnt).Text = CStr(SW + Cnt)

      ' Each row Cnt owns two NA controls, 2*Cnt and 2*Cnt+1, plus CL(Cnt). With SW = 5 and Cnt =
      ' 2, the label reads "7" and NA(4), NA(5) and CL(2) follow PLR0(7).
      IDX = 2 * Cnt
      ' States: 0 hides the row, 1 shows both NA controls and a white CL, 2 shows only a white CL,
      ' and 3 shows only a CL filled with &HC000. Other values leave the row as it was.
      Select Case PLR0(SW + Cnt)
        Case 0
          NA(IDX).Visible = False
          NA(IDX + 1).Visible = False
          CL(Cnt).Visible = False
        Case 1
          NA(IDX).Visible = True
          NA(IDX + 1).Visible = True
          CL(Cnt).Visible = True
          CL(Cnt).FillColor = System.Drawing.Color.White
        Case 2
          NA(IDX).Visible = False
          NA(IDX + 1).Visible = False
          CL(Cnt).Visible = True
          CL(Cnt).FillColor = System.Drawing.Color.White
        Case 3
          NA(IDX).Visible = False
          NA(IDX + 1).Visible = False
          CL(Cnt).Visible = True
          CL(Cnt).FillColor = System.Drawing.ColorTranslator.FromOle(&HC000)
      End Select
    Next Cnt

  End Sub
  Private Sub zahyo_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles zahyo.Click
    Dim Index As Short = zahyo.GetIndex(eventSender)
    Dim I As Short

    ' The two zahyo buttons act as a pair. The chosen one gets &HC0FFFF and the other &HC0C0C0,
    ' PULS or PLS1 is shown to match, and wx(6) records 0 or 1.
    If Index = 0 Then
      zahyo(0).BackColor = System.Drawing.ColorTranslator.FromOle(&HC0FFFF)
      zahyo(1).BackColor = System.Drawing.ColorTranslator.FromOle(&HC0C0C0)
      For I = 0 To 1
        PULS(I).Visible = True
        PLS1(I).Visible = False
      Next I
      wx(6) = 0
    Else
      zahyo(1).BackColor = System.Drawing.ColorTranslator.FromOle(&HC0FFFF)
      zahyo(0).BackColor = System.Drawing.ColorTranslator.FromOle(&HC0C0C0)
      For I = 0 To 1
        PULS(I).Visible = False
        PLS1(I).Visible = True
      Next I
      wx(6) = 1
    End If
  End Sub
  Private Sub ZH_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles zh.Click
    Dim Index As Short = zh.GetIndex(eventSender)
  End Sub
  ''' <summary>
  ''' back_text keeps the value the field had on entry, for Escape and the HOSEI restore. Setting
  ''' first_sw to 0 lets the first accepted keypress take a fresh snapshot.
  ''' </summary>
  Private Sub ZH_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles zh.Enter
    Dim Index As Short = zh.GetIndex(eventSender)
    zh(Index).SelectionStart = 0
    zh(Index).SelectionLength = Len(zh(Index).Text)
    first_sw = 0
    back_text = zh(Index).Text
  End Sub
  Private Sub ZH_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles zh.KeyDown
    '*-----------------------------------------------------------------------------
    Dim KeyCode As Short = eventArgs.KeyCode
    ' KeyData carries the modifier flags above bit 16, so the division gives 1 for Shift, 2 for
    ' Control and 4 for Alt, added together.
    Dim Shift As Short = eventArgs.KeyData \ &H10000
    '*-----------------------------------------------------------------------------
    Dim Index As Short = zh.GetIndex(eventSender)
    Dim txt As String
    Dim I As Short
    txt = zh(Index).Text

    ' Escape restores the saved text only when a snapshot exists, then reselects it.
    If KeyCode = 27 Then
      If Len(back_text) > 0 Then
        zh(Index).Text = back_text
        zh(Index).SelectionStart = 0
        zh(Index).SelectionLength = Len(zh(Index).Text)
        first_sw = 0
      End If

    ElseIf Index >= 10 Then

      ' Arrow keys navigate only among fields 10 to MAX_ZH and wrap at both ends. For type FFF,
      ' field 17 is skipped, so Down from 16 lands on 18 and Up from 18 lands on 16.
      If KeyCode = 40 Then
        'カーソルDOWN

        I = Index
        I = I + 1
        If I > MAX_ZH Then I = 10

        '//2012/07/05
        If PData(0).TYP = Common.Structures_MODULE.DataType.FFF And I = 17 Then I = 18

        zh(I).Focus()
        first_sw = 0
        back_text = ""
      ElseIf KeyCode = 38 Then
        'カーソルUP
        I = Index
        I = I - 1
        If I < 10 Then I = MAX_ZH

        '//2012/07/05
        If PData(0).TYP = Common.Structures_MODULE.DataType.FFF And I = 17 Then I = 16

        zh(I).Focus()
        first_sw = 0
        back_text = ""
      End If
    End If
  End Sub
  Private Sub ZH_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles zh.KeyPress
    Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
    Dim Index As Short = zh.GetIndex(eventSender)
    Dim Kmode As Short
    Dim wn As Single
    ' Enter commits the field. KeyAscii is zeroed so no character is inserted, and wn is parsed
    ' only for fields below 18.
    If KeyAscii = 13 Then
      '13データ代入
      KeyAscii = 0
      first_sw = 0
      If Index < 18 Then
        wn = Val(zh(Index).Text)
      End If
      Select Case Index
        ' The value must not exceed Y_MAX, and KYORI.BevelOuter chooses the sign: 5 with
        ' BevelOuter 1 stores -5 in wx(6).
        Case 2
          If wn > Y_MAX Then GoTo HOSEI
          If KYORI.BevelOuter = 2 Then
            wx(6) = wn
          Else
            wx(6) = -wn
          End If
        Case 3
          If wn > Y_MAX Then GoTo HOSEI
          wx(7) = wn
        Case 4
          ' Zero and values above 10 are rejected through HOSEI.
          If wn = 0 Or wn > 10 Then GoTo HOSEI
          wy(7) = wn
        Case 10
          zh(11).Focus()
          UPDA_SW = 1
        ' Fields 11 to 18 advance focus with the same wrap and FFF skip as the Down arrow, and
        ' mark UPDA_SW.
        Case 11, 12, 13, 14, 15, 16, 17, 18
          Index += 1
          If Index > MAX_ZH Then Index = 10
          If PData(0).TYP = Common.Structures_MODULE.DataType.FFF And Index = 17 Then Index = 18
          zh(Index).Focus()
          UPDA_SW = 1
      End Select
      If PData(0).TYP <> Common.Structures_MODULE.DataType.KKK And PData(0).PrtTyp < 0 Then
      End If
    Else
      ' Kmode tells MOJI_CHECK which characters the field accepts, and some fields vary with
      ' PData(0).TYP.
      Select Case Index
        Case 0, 1
          Kmode = 2 'マイナスあり（まだ分からない時）
        Case 2, 3, 4
          Kmode = 1 'マイナsスあり
        Case 10
          Kmode = 0 'マイナスなし（整数は後で）
        Case 11, 12
          Kmode = 2
        Case 13 '中心位置
          If PData(0).TYP = Common.Structures_MODULE.DataType.CCC Or PData(0).TYP = Common.Structures_MODULE.DataType.DDD Then
            Kmode = 1
          Else
            Kmode = 2
          End If
        Case 14
          If PData(0).TYP = Common.Structures_MODULE.DataType.FFF Then
            Kmode = 1
          Else
            Kmode = 2
          End If
        Case 15
          If PData(0).TYP = Common.Structures_MODULE.DataType.CCC Or PData(0).TYP = Common.Structures_MODULE.DataType.DDD Then
            Kmode = 2
          Else
            Kmode = 1
          End If
        Case 16, 17
          Kmode = 1
        Case 18
          Kmode = 3 'キャリアフィルムの時逆走行あり
      End Select
      MOJI_CHECK(KeyAscii, Kmode)
      ' A negative Kmode after MOJI_CHECK rejects the key. Otherwise, a snapshot already taken
      ' lets the key through unchanged.
      If Kmode < 0 Then
        KeyAscii = 0
        GoTo EventExitSub
      ElseIf first_sw Then
        GoTo EventExitSub
      End If
      ' back_text is saved before the first accepted character reaches the box, so Escape returns
      ' the value as it was before typing.
      back_text = zh(Index).Text
      first_sw = 1
      GoTo EventExitSub
    End If
    GoTo EventExitSub
' KeyAscii is already 0 when this is reached, so the key is swallowed as well as the text being
' restored.
HOSEI:
    zh(Index).Text = back_text
    Beep()

EventExitSub:
    eventArgs.KeyChar = Chr(KeyAscii)
    If KeyAscii = 0 Then eventArgs.Handled = True
  End Sub
  Private Sub ZH_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles zh.Leave
    Dim Index As Short = zh.GetIndex(eventSender)
    ' Read-only fields are neither validated nor reformatted.
    If (zh(Index).ReadOnly = True) Then Exit Sub
    Dim wn As Single
    Dim I As Short
    wn = Val(zh(Index).Text)
    '検定
    Select Case Index
      Case 2
        If wn > Y_MAX Then GoTo HOSEI
        If KYORI.BevelOuter = 2 Then
          wx(6) = wn
        Else
          wx(6) = -wn
        End If
      Case 3
        If wn > Y_MAX Then GoTo HOSEI
        wx(7) = wn
      ' This accepts the same 0 to 10 range as Enter does, but for fields 4 and 5.
      Case 4, 5
        If wn = 0 Or wn > 10 Then GoTo HOSEI
        wy(7) = wn
      Case 10
        ' Field 10 must match a known code. For MMM, ST_TABL(0).SCD holds the count of entries
        ' 1..n; otherwise DC_TBL is searched up to DC_TBL_MAX, and a match also shows its R(0) in
        ' RR.
        If PData(0).TYP = Common.Structures_MODULE.DataType.MMM Then
          For I = 1 To ST_TABL(0).SCD
            If ST_TABL(I).SCD = wn Then Exit For
          Next I
          If I > ST_TABL(0).SCD Then
            zh(Index).Text = back_text
            Exit Sub
          End If
        Else
          For I = 1 To DC_TBL_MAX()
            If DC_TBL(I).cd = wn Then
              RR1 = DC_TBL(I).R(0)
              RR.Text = " " & CStr(RR1)
              Exit For
            End If
          Next I
          If I > DC_TBL_MAX() Then
            zh(Index).Text = back_text
            Exit Sub
          End If
        End If
      Case Is > 10
        ' When bid(1) is 4, fields above 10 take an angle from 0 to 360; otherwise a value up to
        ' X_MAX.
        If bid(1) = 4 Then
          If wn < 0 Or wn > 360 Then GoTo HOSEI
          UPDA_SW = 1
        Else
          If wn > X_MAX Then GoTo HOSEI
          UPDA_SW = 1
        End If
    End Select
    ' Reformatting through Val and CStr normalises the text: "12.50" becomes " 12.5".
    If Index < 18 Then
      zh(Index).Text = " " & CStr(wn)
    End If
    If PData(0).TYP = Common.Structures_MODULE.DataType.KKK Then Exit Sub
    Exit Sub

HOSEI:
    zh(Index).Text = back_text
    Beep()
  End Sub
  Private Sub ZH_SEL_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ZH_SEL.CheckedChanged
    If eventSender.Checked Then
      Dim Index As Short = ZH_SEL.GetIndex(eventSender)
    End If
  End Sub
  Private Sub ZH_SEL_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles ZH_SEL.KeyDown
    '*-----------------------------------------------------------------------------
    Dim KeyCode As Short = eventArgs.KeyCode
    Dim Shift As Short = eventArgs.KeyData \ &H10000
    '*-----------------------------------------------------------------------------
    Dim ZOK_SEL As Short
    ZOK_SEL = ZH_SEL.GetIndex(eventSender)

    ' The selected index is read but not passed on; only the key and the modifier bits go to
    ' key_in_proc.
    key_in_proc(KeyCode, Shift)
  End Sub

  Private Sub HOLE_OTHR_InitString()
    ' A failing lookup or control is skipped, so the remaining captions are still set.
    On Error Resume Next
    ' 動作分類
    IpPara.Text = ResourcesGetString(1555)
    '固定２点
    ToolTip1.SetToolTip(_Txt1_0, ResourcesGetString(5914))
    ToolTip1.SetToolTip(_Txt1_1, ResourcesGetString(5914))
    ToolTip1.SetToolTip(_Txt1_2, ResourcesGetString(5914))
    '選択
    IPokno(0).Text = ResourcesGetString(5863)
    ToolTip1.SetToolTip(SSFrame3, ResourcesGetString(3846))
    SSFrame3.Text = ResourcesGetString(5915)
    _Label3_1.Text = ResourcesGetString(2011)
    _Label3_2.Text = ResourcesGetString(2071)
    _Label3_3.Text = ResourcesGetString(1775)
    IPokno(1).Text = ResourcesGetString(1828)
    ToolTip1.SetToolTip(Tani, ResourcesGetString(1129))
    _Label12_0.Text = ResourcesGetString(2282)
    _Label12_3.Text = ResourcesGetString(4444)
    _Label12_2.Text = ResourcesGetString(5581)
    _Label12_1.Text = ResourcesGetString(5913)
    '原点設定
    _Label12_5.Text = ResourcesGetString(7875)
    '新省略座標
    ToolTip1.SetToolTip(_Label12_5, ResourcesGetString(7876))
    ToolTip1.SetToolTip(_Txt1_3, ResourcesGetString(7876))
    CheckIP.Text = ResourcesGetString(7878)
    Label7.Text = ResourcesGetString(3431)
    CMD_NAI.Text = ResourcesGetString(5979)
    TYP.Text = ResourcesGetString(3951)
    SOU.Text = ResourcesGetString(4522)
    Label6.Text = ResourcesGetString(941)
    ToolTip1.SetToolTip(Label6, ResourcesGetString(1846))
    S_NAME.Text = ResourcesGetString(4522)
    GR_ZK.Text = ResourcesGetString(6888)
    CMD_END.Text = ResourcesGetString(5478)

    chkZType.Text = ResourcesGetString(6280)
    MEJA.Text = ResourcesGetString(5986)
    Measure.Text = ResourcesGetString(2538)
    LB(0).Text = ResourcesGetString(2886)
    LB(1).Text = ResourcesGetString(8180)
    CMD_GO.Text = ResourcesGetString(4321)
    LONG_H.Text = ResourcesGetString(6497)
    ENKO_SENT.Text = ResourcesGetString(3526)
    DCODE.Text = ResourcesGetString(654)

    KAKUDO.Text = ResourcesGetString(5277)
    ZH_SEL(1).Text = ResourcesGetString(6656)
    ZH_SEL(0).Text = ResourcesGetString(6642)
    zahyo(1).Text = ResourcesGetString(4352)
    zahyo(0).Text = ResourcesGetString(2883)
    Label2.Text = ResourcesGetString(5492)
    HABA.Text = ResourcesGetString(4591)
    _Label3_0.Text = ResourcesGetString(6509)
    CHK_H.Text = ResourcesGetString(2041)
    KYORI.Text = ResourcesGetString(2886)
    SMBG.Text = ResourcesGetString(4450)
    JIKU(0).Text = ResourcesGetString(6846)
    JIKU(1).Text = ResourcesGetString(6851)
    CMD_NEXT.Text = ResourcesGetString(5040)
  End Sub
  Private Sub V1_Scroll(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.ScrollEventArgs) Handles V1.Scroll
    ' Rows are redrawn only when the scroll ends, not on every intermediate position while
    ' dragging.
    Select Case eventArgs.Type
      Case System.Windows.Forms.ScrollEventType.EndScroll
        V1_Change(eventArgs.NewValue)
    End Select
  End Sub
  Private Sub Initialize()
    IP.Initialize()
  End Sub
  Private Sub CMD_MNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CMD_MNext.Click
    '//2016/03/02
    If NX_flg = 0 Then Exit Sub

    Dim ldx As Integer
    ' The button is disabled while the stacks change so that a second click cannot pop twice.
    CMD_MNext.Enabled = False
    CDISP_BLOCK(0, RP_TBL_CNT + 1, 0, 0, 0)

    ' SEL_SP(0) is the stack depth. With a depth of 3, SEL_SP(3) and SEL_EP(3) are cleared to -1
    ' and the depth becomes 2.
    SEL_SP(SEL_SP(0)) = -1
    SEL_EP(SEL_SP(0)) = -1
    SEL_SP(0) = SEL_SP(0) - 1
    ' The entry above the top is copied down before RP_TBL_CNT shrinks. The CDISP_BLOCK call above
    ' uses the count before it is decremented.
    RP_TBL(RP_TBL_CNT) = RP_TBL(RP_TBL_CNT + 1)
    RP_TBL_CNT = RP_TBL_CNT - 1

    SELECT_BOX_DATA_SET("ALL", -1, 0)
    ' With SEL_ORG_SW = 1, the fields of PData(0) are copied into PData(1); otherwise the BLINK
    ' overlay is removed instead.
    If SEL_ORG_SW = 1 Then
      For ldx = 0 To 4
        PData(1).RLINEs(ldx) = PData(0).RLINEs(ldx)
      Next ldx
      PData(1).CODE = PData(0).CODE
      PData(1).TYP = PData(0).TYP
      PData(1).Index = PData(0).Index
      PData(1).PrtTyp = PData(0).PrtTyp
      PData(1).RTYPE = PData(0).RTYPE
    Else
      '//2019/03/25 ｶﾞｲﾄﾞﾝ誤作動不具合修正
      Timer2.Enabled = False
      DRAG_FF_SW = 0
      work_dw.Disp.AfterDraw.DelItem("BLINK")
      Timer2.Enabled = True
    End If
    work_dw.RefreshPicture(0, True)
    CMD_MNext.Enabled = True
  End Sub
End Class
