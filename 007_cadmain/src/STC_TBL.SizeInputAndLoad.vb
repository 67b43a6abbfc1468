' Validates and stores the D-codes and sizes typed into the DIN text-box array of the STC_TBL
' form, and prepares the form when it loads. STC_TBL_Load copies the stack table, builds the PS
' and tp maps between fields and slots, and sets the mode switches that the DIN handlers read.
' Each field goes through one cycle. Enter selects the text and saves it in back_text; KeyPress
' and KeyDown filter keys, move focus and let Escape restore back_text; Leave checks the value
' against DC_TBL or ST_TABL, writes accepted codes through Stack.SetDC and raises STC_UPDATE_SW.
' In N_TYP_SW = 1 mode a size typed in field 7 becomes a round D-code, either reusing an existing
' match or creating a new code from 10000 up.
Option Strict Off
Option Explicit On

Imports DataSetLibrary
Imports DataSetLibrary.FilePackage
Imports Common.DCAPT_MODULE
Imports Common.ReDim_UTILITY
Imports Common.S_TBL_MODULE
Imports Common.UpgradeUtility
Imports Common.StringUtility
Imports Common.Declare_Nclstd

Partial Friend Class STC_TBL
    Inherits System.Windows.Forms.Form
#Disable Warning CA2214
#Disable Warning CA1051
#Disable Warning CA2101

#Enable Warning CA2214
#Enable Warning CA1051
#Enable Warning CA2101

#Region "Windows フォーム デザイナで生成されたコード"

#End Region

    '''//****************************************************************
    '''//　　　　SIZE(角度)の入力
    '''//****************************************************************
    Private Sub DIN_Enter(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles DIN.Enter
        Dim i, PCR, input_data As Short

        PCR = DIN.GetIndex(eventSender)


        ' When N_TYP_SW is 1, field 3 cannot be entered. The message shows, and the selection and
        ' back_text setup below are skipped.
        If N_TYP_SW = 1 And PCR = 3 Then
            MsgBox(ResourcesGetString(7766), , ResourcesGetString(1562))
            Exit Sub
        End If
        '//Ｄｺｰﾄﾞ計算

        If PCR < 8 Then
            If N_TYP_SW = 1 Then
                ' In this mode a field shows "code: value". The part before the colon is converted
                ' to a Short code and looked up in DC_TBL, whose element 0 holds the entry count
                ' in cd.
                If InStr(DIN(PCR).Text, ":") > 0 Then
                    input_data = Trim(Strings.Left(DIN(PCR).Text, InStr(DIN(PCR).Text, ":") - 1))

                    For i = 1 To DataSetLibrary.FilePackage.BoadFileModule.DC_TBL(0).cd
                        If DataSetLibrary.FilePackage.BoadFileModule.DC_TBL(i).cd = input_data Then
                            ' Entries whose type (typ Mod 16) is 2 or above 4 are refused here,
                            ' and the first matching code ends the search either way. Example: typ
                            ' 21 gives 5, so it is refused.
                            If (DataSetLibrary.FilePackage.BoadFileModule.DC_TBL(i).typ Mod 16) > 4 Or (DataSetLibrary.FilePackage.BoadFileModule.DC_TBL(i).typ Mod 16) = 2 Then
                                MsgBox(ResourcesGetString(19300), , ResourcesGetString(1562))
                                Exit Sub
                            Else
                                Exit For
                            End If
                        End If
                    Next i
                End If
            End If

            Call SIZE_IN_START(PCR)
        End If

        ' Selecting all the text lets typing replace the value. back_text keeps the text as it was
        ' on entry, so Escape and DIN_Leave can restore it, and first_sw = 0 lets the first
        ' keystroke capture it again.
        DIN(PCR).SelectionStart = 0 '文字列全選択
        DIN(PCR).SelectionLength = Len(DIN(PCR).Text)   '文字列全選択
        Me.first_sw = 0
        Me.back_text = DIN(PCR).Text
        ' MouseButtons is read late-bound through the sender and gives the buttons held at the
        ' moment of entry. Tag records 1 when the left button is down, else 0.
        If eventSender.MouseButtons = System.Windows.Forms.MouseButtons.Left Then
            DIN(PCR).Tag = 1
        Else
            DIN(PCR).Tag = 0
        End If

    End Sub

    Private Sub DIN_KeyDown(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles DIN.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        Dim Index As Short = DIN.GetIndex(eventSender)
        Dim i As Short
        Dim nowtext As String
        nowtext = DIN(Index).Text

        ' Escape restores the text saved in back_text, but only when something was saved. An empty
        ' back_text leaves the field as typed.
        If KeyCode = System.Windows.Forms.Keys.Escape Then
            If Len(Me.back_text) > 0 Then
                DIN(Index).Text = Me.back_text
                DIN(Index).SelectionStart = 0
                DIN(Index).SelectionLength = Len(DIN(Index).Text)
                Me.first_sw = 0
            End If
            Exit Sub
        ElseIf KeyCode = System.Windows.Forms.Keys.Down Then
            ' Down moves within three wrapping groups of fields: 0–7, 8–9 and 10–12 (7 goes to 0,
            ' 9 to 8, 12 to 10). Field 13 and PRC_SW = 1 block the move. Resetting first_sw and
            ' back_text makes the next accepted keystroke save the new field's text afresh.
            i = Index
            i = i + 1
            If PRC_SW = 1 Or i = 14 Then Exit Sub
            If i = 8 Then
                i = 0
            End If
            If i = 10 Then
                i = 8
            End If
            If i = 13 Then
                i = 10
            End If
            DIN(i).Focus()
            Me.first_sw = 0
            Me.back_text = ""
            Exit Sub
        ElseIf KeyCode = System.Windows.Forms.Keys.Up Then
            ' Up walks the same groups backwards: 0 wraps to 7, 8 to 9, 10 to 12. The i = 9 test
            ' comes before i = 7, so field 8 lands on 9 and is not pushed on to 12. From field 13
            ' the move is blocked.
            i = Index
            i = i - 1
            If PRC_SW = 1 Or i = 12 Then Exit Sub
            If i = 9 Then
                i = 12
            End If
            If i = 7 Then
                i = 9
            End If
            If i < 0 Then
                i = 7
            End If
            DIN(i).Focus()
            Me.first_sw = 0
            Me.back_text = ""
            Exit Sub
        End If

    End Sub

    Private Sub DIN_KeyPress(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles DIN.KeyPress
        Dim KeyAscii As Integer = AscW(eventArgs.KeyChar)
        Dim Index As Short = DIN.GetIndex(eventSender)
        Dim CTL_BIT, NEXT_PCR As Short

        Select Case KeyAscii
            ' Enter on field 13 calls DISP_STC_KY. Elsewhere it advances with the same wrapping as
            ' the Down key, but makes no move if PRC_SW is 1 or the target field is disabled.
            Case 13 'CR
                eventArgs.Handled = True
                Me.first_sw = 0
                NEXT_PCR = Index
                If Index = 13 Then
                    Call DISP_STC_KY()
                ElseIf Not (PRC_SW = 1) Then
                    NEXT_PCR = NEXT_PCR + 1
                    If NEXT_PCR = 8 Then
                        NEXT_PCR = 0
                    End If
                    If NEXT_PCR = 10 Then
                        NEXT_PCR = 8
                    End If
                    If NEXT_PCR = 13 Then
                        NEXT_PCR = 10
                    End If
                    If DIN(NEXT_PCR).Enabled = True Then DIN(NEXT_PCR).Focus()
                End If
                Exit Sub
        End Select

        CTL_BIT = 0
        ' MOJI_CHECK returns a negative CTL_BIT for characters it rejects, and those are swallowed
        ' before they reach the box.
        Call MOJI_CHECK(KeyAscii, CTL_BIT)
        If CTL_BIT < 0 Then
            eventArgs.Handled = True
            Exit Sub
        End If
        ' The first accepted keystroke of an edit stores the text before the change, which Escape
        ' later restores. first_sw = 1 stops later keystrokes from overwriting it.
        If Me.first_sw = 0 Then
            Me.back_text = DIN(Index).Text
            Me.first_sw = 1
        End If
    End Sub

    Private Sub DIN_Leave(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles DIN.Leave
        ' DIN_BIT gives, for shape types 0–6, how many R values go into the size text built below.
        ' Indexes 7 and 8 stay 0.
        Dim DIN_BIT(8) As Short
        Dim C_BUF As Single, CSIZ, HPY As Double
        Dim i, k, l As Short
        Dim num_buf As Single
        Dim fr As Single
        Dim LNo As Short
        Dim STR_BUF, HSTR As String
        Dim CARR_B As Short
        Dim KeyAscii, CTL_BIT As Short
        Dim R_BUF() As Single

        CARR_B = DIN.GetIndex(eventSender)

        ' With On Error Resume Next, a failing statement is skipped and the handler carries on
        ' with the next one.
        On Error Resume Next
        DIN_BIT(0) = 1
        DIN_BIT(1) = 2
        DIN_BIT(2) = 3
        DIN_BIT(3) = 2
        DIN_BIT(4) = 2
        DIN_BIT(5) = 3
        DIN_BIT(6) = 3

        ' Nothing is checked while GF_SW is 1, or when wx(19) is 84, the mode in which
        ' STC_TBL_Load makes fields 0–7 read-only.
        If GF_SW = 1 Or wx(19) = 84 Then Exit Sub

        '//Ｄｺｰﾄﾞ計算
        If CARR_B = 7 And N_TYP_SW = 1 Then
            ' Field 7 in this mode holds a size, taken from after the colon when one is present.
            ' Each code above 9 in fields 0–6 is looked up, and a warning shows when the size plus
            ' 0.1 reaches that shape's limiting dimension. The value is kept either way.
            k = InStr(DIN(CARR_B).Text, ":")
            If k > 0 Then
                num_buf = Trim(Strings.Right(DIN(CARR_B).Text, Len(DIN(CARR_B).Text) - k))
            Else
                num_buf = Val(DIN(CARR_B).Text)
            End If

            fr = 0
            Do
                C_BUF = Val(DIN(fr).Text)   'data check
                If C_BUF > 9 Then
                    For i = 1 To DataSetLibrary.FilePackage.BoadFileModule.DC_TBL_MAX()
                        If C_BUF = DataSetLibrary.FilePackage.BoadFileModule.DC_TBL(i).cd Then
                            Select Case DataSetLibrary.FilePackage.BoadFileModule.DC_TBL(i).typ Mod 16
                                Case 0, 8 'round, radious
                                    If num_buf + 0.1 >= DataSetLibrary.FilePackage.BoadFileModule.DC_TBL(i).R(0) Then
                                        MsgBox(ResourcesGetString(3228) & C_BUF & ResourcesGetString(407), , ResourcesGetString(2489))
                                    End If
                                Case 2, 5 '2,3point,2突っ張りΦ,Φ/Φ 2point,Φ3point
                                    If num_buf + 0.1 >= DataSetLibrary.FilePackage.BoadFileModule.DC_TBL(i).R(1) Then
                                        MsgBox(ResourcesGetString(3228) & C_BUF & ResourcesGetString(407), , ResourcesGetString(2489))
                                    End If
                                Case 1, 3, 4
                                    ' For types 1, 3 and 4 the smaller of R(0) and R(1) is the
                                    ' limit. Example: R(0)=1.2, R(1)=0.8 and a size of 0.75 give
                                    ' 0.85 >= 0.8, so the warning appears.
                                    If DataSetLibrary.FilePackage.BoadFileModule.DC_TBL(i).R(0) > DataSetLibrary.FilePackage.BoadFileModule.DC_TBL(i).R(1) Then
                                        If num_buf + 0.1 >= DataSetLibrary.FilePackage.BoadFileModule.DC_TBL(i).R(1) Then
                                            MsgBox(ResourcesGetString(3228) & C_BUF & ResourcesGetString(407), , ResourcesGetString(2489))
                                        End If
                                    Else
                                        If num_buf + 0.1 >= DataSetLibrary.FilePackage.BoadFileModule.DC_TBL(i).R(0) Then
                                            MsgBox(ResourcesGetString(3228) & C_BUF & ResourcesGetString(407), , ResourcesGetString(2489))
                                        End If
                                    End If
                                Case 6
                                    If DataSetLibrary.FilePackage.BoadFileModule.DC_TBL(i).R(0) > 0 Then
                                        If num_buf + 0.1 >= DataSetLibrary.FilePackage.BoadFileModule.DC_TBL(i).R(1) Then
                                            MsgBox(ResourcesGetString(3228) & C_BUF & ResourcesGetString(407), , ResourcesGetString(2489))
                                        End If
                                    End If
                                Case Else
                                    ' Other types take their two sizes from COM_GETCASIZE, and the
                                    ' smaller of them is the limit.
                                    Call COM_GETCASIZE(DataSetLibrary.FilePackage.BoadFileModule.DC_TBL(i).R(0), CSIZ, HPY)
                                    If CSIZ > HPY Then
                                        If num_buf + 0.1 >= HPY Then
                                            MsgBox(ResourcesGetString(3228) & C_BUF & ResourcesGetString(407), , ResourcesGetString(2489))
                                        End If
                                    Else
                                        If num_buf + 0.1 >= CSIZ Then
                                            MsgBox(ResourcesGetString(3228) & C_BUF & ResourcesGetString(407), , ResourcesGetString(2489))
                                        End If
                                    End If
                            End Select
                            Exit For
                        End If
                    Next i
                End If
                fr = fr + 1
            Loop While fr <= 6
            ' KeyAscii is a local that is never set here, so it is 0 and the size goes on to the
            ' circle lookup after this If block.
            If KeyAscii = 99 Then Exit Sub
        ElseIf N_TYP_SW = 1 Then
            Exit Sub
        ElseIf (N_TYP_SW = 0 And InStr(1, DIN(CARR_B).Text, "/") > 0) Or Trim(DIN(CARR_B).Text) = "0" Then
            Exit Sub
        ElseIf CARR_B < 8 Or CARR_B = 9 Then
            '//Ｄコードチェック
            If DIN(CARR_B).Text = ResourcesGetString(4970) Then Exit Sub
            ' Unchanged text and the resource placeholder for an empty slot need no check.
            If DIN(CARR_B).Text = Me.back_text Then Exit Sub

            C_BUF = Val(DIN(CARR_B).Text)
            ' A code above 9999 skips the lookup and falls through to the not-found message.
            If C_BUF > 9999 Then
            ElseIf DIN(CARR_B).Text = "" Then
                ' Blanking the field clears the slot: the placeholder text is shown and code 0 is
                ' stored. tp, set up in STC_TBL_Load, maps the field index to the position passed
                ' to SetDC.
                DIN(CARR_B).Text = ResourcesGetString(4970)
                DataSetLibrary.DataSet.ActiveBoardFile().Stack.SetDC(NOW_STCD, tp(CARR_B), 0)
                Exit Sub
            Else
                For fr = 1 To DataSetLibrary.FilePackage.BoadFileModule.DC_TBL_MAX()
                    If DataSetLibrary.FilePackage.BoadFileModule.DC_TBL(fr).cd = C_BUF Then
                        ' The shape type must suit the field. Types 2, 5 and 6 are allowed only in
                        ' field 3, type 4 is refused in field 7, and field 3 accepts no other
                        ' type. A refusal restores back_text and keeps focus in the field.
                        Select Case (DataSetLibrary.FilePackage.BoadFileModule.DC_TBL(fr).typ Mod 16)
                            Case 2, 5, 6
                                If CARR_B <> 3 Then
                                    MsgBox(ResourcesGetString(8678), , ResourcesGetString(1562))
                                    DIN(CARR_B).Text = Me.back_text
                                    DIN(CARR_B).Focus()
                                    Exit Sub
                                End If
                            Case Else
                                If (DataSetLibrary.FilePackage.BoadFileModule.DC_TBL(fr).typ Mod 16) = 4 And CARR_B = 7 Then
                                    MsgBox(ResourcesGetString(8229), , ResourcesGetString(1562))
                                    DIN(CARR_B).Text = Me.back_text
                                    DIN(CARR_B).Focus()
                                    Exit Sub
                                Else
                                    If CARR_B = 3 Then
                                        MsgBox(ResourcesGetString(8677), , ResourcesGetString(1562))
                                        DIN(CARR_B).Text = Me.back_text
                                        DIN(CARR_B).Focus()
                                        Exit Sub
                                    End If
                                End If
                        End Select

                        num_buf = DataSetLibrary.FilePackage.BoadFileModule.DC_TBL(fr).R(0)
                        DIN(CARR_B).Text = " " & C_BUF
                        ' Only fields 0–7 get an icon, a stored code and the size text. Field 9
                        ' keeps just the " code" text and stores nothing.
                        If CARR_B < 8 Then
                            ' Types 3 and 4 whose R(0) exceeds R(1) use icon k + 10 (13 or 14),
                            ' and type 15 uses icon 7.
                            k = (DataSetLibrary.FilePackage.BoadFileModule.DC_TBL(fr).typ Mod 16)
                            If k = 3 Or k = 4 Then
                                If DataSetLibrary.FilePackage.BoadFileModule.DC_TBL(fr).R(0) > DataSetLibrary.FilePackage.BoadFileModule.DC_TBL(fr).R(1) Then
                                    k = k + 10
                                End If
                            End If

                            If (DataSetLibrary.FilePackage.BoadFileModule.DC_TBL(fr).typ Mod 16) <> 15 Then
                                keijo(CARR_B).Image = typ(k).Image
                            Else
                                keijo(CARR_B).Image = typ(7).Image
                            End If

                            ' STC_UPDATE_SW records that the table has changed since the form
                            ' loaded.
                            DataSetLibrary.DataSet.ActiveBoardFile().Stack.SetDC(NOW_STCD, tp(CARR_B), C_BUF) '08/18 内部値(=Ｄコード)を入れなければ！！
                            If STC_UPDATE_SW = 0 Then STC_UPDATE_SW = 1
                            HSTR = C_BUF & ": "

                            ' The size text joins R(0) to R(n-1) with slashes, n being DIN_BIT of
                            ' the type. typ \ 16 says how many extra values (R(3), then R(4))
                            ' follow in parentheses. Example: typ 18 is type 2 with one extra,
                            ' giving "12: R0/R1/R2(R3)" for code 12.
                            If (DataSetLibrary.FilePackage.BoadFileModule.DC_TBL(fr).typ Mod 16) <> 15 Then
                                STR_BUF = GDS(DataSetLibrary.FilePackage.BoadFileModule.DC_TBL(fr).R(0))
                                For i = 2 To DIN_BIT((DataSetLibrary.FilePackage.BoadFileModule.DC_TBL(fr).typ Mod 16))
                                    If (DataSetLibrary.FilePackage.BoadFileModule.DC_TBL(fr).typ Mod 16) <> 8 Or i <> 2 Then
                                        STR_BUF = STR_BUF & "/" & GDS(DataSetLibrary.FilePackage.BoadFileModule.DC_TBL(fr).R(i - 1))
                                    Else
                                        STR_BUF = STR_BUF & "/" & Format(DataSetLibrary.FilePackage.BoadFileModule.DC_TBL(fr).R(i - 1), "0")
                                    End If
                                Next i

                                k = (DataSetLibrary.FilePackage.BoadFileModule.DC_TBL(fr).typ \ 16)
                                If k > 0 Then
                                    STR_BUF = STR_BUF & "(" & GDS(DataSetLibrary.FilePackage.BoadFileModule.DC_TBL(fr).R(3))
                                    If k > 1 Then
                                        STR_BUF = STR_BUF & "/" & GDS(DataSetLibrary.FilePackage.BoadFileModule.DC_TBL(fr).R(4))
                                    End If
                                    STR_BUF = STR_BUF & ")"
                                End If
                            Else
                                ' Type 15 shows the two sizes from COM_GETCASIZE, followed by the
                                ' first CAPMSet name whose CAPMDTable entry matches R(0). That
                                ' name is cut to 5 characters when it has 6 or more.
                                COM_GETCASIZE(DataSetLibrary.FilePackage.BoadFileModule.DC_TBL(fr).R(0), CSIZ, HPY)
                                STR_BUF = GDS(CSIZ) & "/" & GDS(HPY) & " "

                                For l = 1 To CAPMDTable(0).NameNo
                                    If DataSetLibrary.FilePackage.BoadFileModule.DC_TBL(fr).R(0) = CAPMDTable(l).NameNo Then
                                        If Len(CAPMSet(0, CAPMDTable(l).MIndex)) < 6 Then
                                            STR_BUF = STR_BUF & CAPMSet(0, CAPMDTable(l).MIndex)
                                        Else
                                            STR_BUF = STR_BUF & Strings.Left(CAPMSet(0, CAPMDTable(l).MIndex), 5)
                                        End If
                                        Exit For
                                    End If
                                Next
                            End If

                            DIN(CARR_B).Text = HSTR & STR_BUF
                        End If

                        Exit Sub
                    End If
                Next fr
            End If

            ' Reached when the code is above 9999 or not found in DC_TBL: the code is reported and
            ' the old text restored.
            MsgBox("Ｄ" & C_BUF & ResourcesGetString(1350), , ResourcesGetString(6766))
            DIN(CARR_B).Text = Me.back_text
            Exit Sub
        Else
            ' Fields 8 and 10–13 hold stack codes. CTL_BIT ends as the last ST_TABL position whose
            ' SCD equals the value, or 0 when none does.
            C_BUF = Val(DIN(CARR_B).Text)

            CTL_BIT = 0
            If C_BUF > 9999 Then
            Else
                For i = 1 To DataSetLibrary.FilePackage.BoadFileModule.ST_TABL(0).SCD
                    If DataSetLibrary.FilePackage.BoadFileModule.ST_TABL(i).SCD = C_BUF Then CTL_BIT = i
                Next i

                ' Whether a code is accepted depends on PRC_SW. With 0 it must be new, with 1 it
                ' must exist, and with 2 field 10 needs an existing code while fields 11–12 need a
                ' new one. Field 13 with an existing code calls DISP_STC_KY. Field 8 passes when
                ' no earlier rule has exited. Anything else, including a value above 9999,
                ' restores the old text and beeps.
                If CARR_B = 13 And CTL_BIT > 0 Then
                    Call DISP_STC_KY()
                    Exit Sub
                ElseIf PRC_SW = 0 And CTL_BIT = 0 Then
                    Exit Sub
                ElseIf PRC_SW = 1 And CTL_BIT > 0 Then
                    Exit Sub
                ElseIf PRC_SW = 2 And CARR_B = 10 And CTL_BIT > 0 Then
                    Exit Sub
                ElseIf PRC_SW = 2 And CARR_B > 10 And CTL_BIT = 0 Then
                    Exit Sub
                ElseIf CARR_B = 8 Then
                    Exit Sub
                End If

            End If

            DIN(CARR_B).Text = Me.back_text
            Beep()
            Exit Sub
        End If

        ' Only field 7 in N_TYP_SW = 1 mode reaches this point. A round entry (typ 0) whose R(0)
        ' equals the size is reused. Meanwhile fr starts at 10000 and moves to cd + 1 for each
        ' code in 10000–10999 that is at or below it. Example: with codes listed as 10000, 10001,
        ' 10003, fr ends at 10002.
        fr = 10000
        For i = 1 To DataSetLibrary.FilePackage.BoadFileModule.DC_TBL_MAX()
            If num_buf = DataSetLibrary.FilePackage.BoadFileModule.DC_TBL(i).R(0) And DataSetLibrary.FilePackage.BoadFileModule.DC_TBL(i).typ = 0 Then
                C_BUF = DataSetLibrary.FilePackage.BoadFileModule.DC_TBL(i).cd
                DataSetLibrary.DataSet.ActiveBoardFile().Stack.SetDC(NOW_STCD, tp(CARR_B), C_BUF)
                If STC_UPDATE_SW = 0 Then STC_UPDATE_SW = 1
                Exit Sub
            End If
            If DataSetLibrary.FilePackage.BoadFileModule.DC_TBL(i).cd > 9999 And DataSetLibrary.FilePackage.BoadFileModule.DC_TBL(i).cd < 11000 Then
                If fr >= DataSetLibrary.FilePackage.BoadFileModule.DC_TBL(i).cd Then
                    fr = DataSetLibrary.FilePackage.BoadFileModule.DC_TBL(i).cd + 1
                End If
            End If
        Next i

        ' When mini window 10 is not shown, the new code is added at once as a circle whose only
        ' size value is the entered number. Setcd refreshes the count entry, and D_CODE_ADD_SW
        ' marks that a code was added.
        If mini_win_ON(10) <> DD_Data_MODULE.ShowStatus.Show Then
            C_BUF = fr
            Array.Resize(R_BUF, 1)
            R_BUF(0) = num_buf
            DataSetLibrary.DataSet.ActiveBoardFile().Apt.Add(fr, DataSetLibrary.FilePackage.ShapeType.Circle, R_BUF)
            DataSetLibrary.DataSet.ActiveBoardFile().Apt.Setcd(0, DataSetLibrary.FilePackage.BoadFileModule.DC_TBL_MAX())
            DataSetLibrary.DataSet.ActiveBoardFile().Stack.SetDC(NOW_STCD, tp(CARR_B), C_BUF)
            If STC_UPDATE_SW = 0 Then STC_UPDATE_SW = 1
            D_CODE_ADD_SW = 1
            Exit Sub
        End If

        ' Otherwise the code is appended to FILE_LYOUT.TBL_EX, whose element 0 holds the count in
        ' cd. The array grows by one with its contents kept, the new entry gets shape K_TYP, and
        ' the count is written back.
        LNo = FILE_LYOUT.TBL_EX(0).cd
        C_BUF = fr
        LNo = LNo + 1
        Call DoReDim(True, FILE_LYOUT.TBL_EX, LNo)
        FILE_LYOUT.TBL_EX(LNo).cd = fr
        FILE_LYOUT.TBL_EX(LNo).typ = K_TYP
        FILE_LYOUT.TBL_EX(LNo).R(0) = num_buf
        FILE_LYOUT.TBL_EX(0).cd = LNo
        DataSetLibrary.DataSet.ActiveBoardFile().Stack.SetDC(NOW_STCD, tp(CARR_B), C_BUF)
        If STC_UPDATE_SW = 0 Then STC_UPDATE_SW = 1
        D_CODE_ADD_SW = 1
    End Sub

    Private Sub STC_TBL_Load(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Dim i, j As Integer

        Call InitializeControl()
        Call ST_TBL_InitString()
        Call Common_Module.SetCharset(Me)
        ' The form sits 7 pixels right of MIRACLE_1's left edge. It is sized so that its client
        ' width equals Frame1's, and Frame1 ends at TOROKU's left edge.
        Me.Left = My.Forms.MIRACLE_1.Left + 7
        Frame1.Width = TOROKU.Left
        Me.Width = Frame1.Width + Me.Width - Me.ClientRectangle.Width
        DataSetLibrary.DataSet.ActiveBoardFile().Stack.Sort()
        If mini_win_ON(10) = DD_Data_MODULE.ShowStatus.Hide Then
            ' TBL_EX is emptied only when mini window 10 is hidden. DIN_Leave appends to it only
            ' while that window is shown.
            Call DoReDim(FILE_LYOUT.TBL_EX, 0, False)
        End If
        ' BST_TABL receives a copy of ST_TABL elements 0 through the count held in ST_TABL(0).SCD.
        i = DataSetLibrary.FilePackage.BoadFileModule.ST_TABL(0).SCD
        Call DoReDim(BST_TABL, i, False)
        For j = 0 To i
            BST_TABL(j) = DataSetLibrary.FilePackage.BoadFileModule.ST_TABL(j)
        Next j
        ' STC_UPDATE_SW starts at 0, and DIN_Leave raises it whenever it stores a code.
        STC_UPDATE_SW = 0
        Frame1.Text = ResourcesGetString(2001)
        If DataSetLibrary.FilePackage.BoadFileModule.ST_TABL(0).SCD <> 0 Then
            DIN(13).Text = " " & CStr(DataSetLibrary.FilePackage.BoadFileModule.ST_TABL(1).SCD)
            FR_TO(0).Text = CStr(DataSetLibrary.FilePackage.BoadFileModule.ST_TABL(1).SCD)
            FR_TO(1).Text = CStr(DataSetLibrary.FilePackage.BoadFileModule.ST_TABL(DataSetLibrary.FilePackage.BoadFileModule.ST_TABL(0).SCD).SCD)
            ' A WinForms scroll bar reaches at most Maximum - LargeChange + 1, so HS1.Value can
            ' run from 0 to count - 1, one step per stack entry. Example: 5 entries and
            ' LargeChange 3 give Maximum 6 and a top value of 4.
            HS1.Maximum = DataSetLibrary.FilePackage.BoadFileModule.ST_TABL(0).SCD - 1 + HS1.LargeChange - 1
        Else
            DIN(13).Text = " "
            FR_TO(0).Text = ""
            FR_TO(1).Text = ""
        End If
        ' tp is the inverse of PS. PS maps a slot to a field, and tp maps a field to the slot
        ' passed to SetDC; for example PS(0) = 1 and tp(1) = 0.
        PS(0) = 1
        PS(1) = 6
        PS(2) = 0
        PS(3) = 5
        PS(4) = 2
        PS(5) = 3
        PS(6) = 4
        PS(7) = 7
        tp(1) = 0
        tp(6) = 1
        tp(0) = 2
        tp(5) = 3
        tp(2) = 4
        tp(3) = 5
        tp(4) = 6
        tp(7) = 7
        ' wx(19) = 84 gives a view-only layout. The command and type controls are hidden, fields
        ' 0–7 become read-only, the buttons move up under HS1, and the form shrinks to fit.
        If wx(19) = 84 Then
            For i = 0 To 4
                PCMD(i).Visible = False
            Next i
            For i = 0 To 1
                N_TYP(i).Visible = False
            Next i
            ddl_HTYP.Visible = False
            For i = 0 To 7
                DIN(i).ReadOnly = True
            Next i
            Me.Text = ResourcesGetString(6936)
            CMD_OK.Top = HS1.Bottom + 8
            CMD_CAN.Top = CMD_OK.Top
            REPORT_CMD.Top = CMD_OK.Top
            Frame1.Height = CMD_OK.Bottom + 8
            Me.Height = Frame1.Height + Me.Height - Me.ClientRectangle.Height
            ToolTip1.SetToolTip(NTH1, "")
        Else
            ToolTip1.SetToolTip(NTH1, ResourcesGetString(4296))
        End If
        Me.ClientSize = New System.Drawing.Size(Me.ClientSize.Width, Frame1.Bottom)
        N_TYP_SW = 0
        GF_SW = 0
        K_TYP = 0
        IN_MAX = 1
        typ(0).Visible = False
        Htyp(0).Visible = True
        ' HS_SKIPSW stays 1 while HS1 is reset to 0 and DISP_STACK(1) runs, and is cleared
        ' afterwards.
        HS_SKIPSW = 1
        HS1.Value = 0
        Call DISP_STACK(1)
        HS_SKIPSW = 0
        D_CODE_ADD_SW = 0
        mini_win_ON(8) = DD_Data_MODULE.ShowStatus.Show
        ' When hosted inside another form rather than shown at top level, the form sits at the
        ' host's top-left corner and its OK and Cancel buttons are hidden.
        If Not TopLevel Then
            Me.Location = New System.Drawing.Point(0, 0)
            CMD_OK.Visible = False
            CMD_CAN.Visible = False
        End If
    End Sub
End Class
