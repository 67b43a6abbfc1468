' A stack table editing form. DISP_STACK draws one stack's eight code slots into the DIN cells as
' text and icons. It looks each code up in the board's DC_TBL and, when mini window 10 is shown,
' in FILE_LYOUT.TBL_EX. A click on a cell passes through DIN_MouseClick to SIZE_IN_START, which
' loads the slot's parameters into the KYIN inputs via DATA_SET and locks the rest of the form.
' DC_ADD_to_11000 later turns the KYIN values back into a code, reusing an equal entry or
' appending one numbered from 11000 up. LB_SET sets IN_MAX, the input count that the load and save
' paths share, and the flags N_TYP_SW, GF_SW, STC_UPDATE_SW and mini_win_ON(10) decide which path
' runs.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports Common
Imports DataSetLibrary

Partial Friend Class STC_TBL
	Inherits System.Windows.Forms.Form
    'NxtMenu----
    'STC_TBL.frm(入力)-----------------------------------

    Private DATA_SET_REFUSED As Boolean

    ''' <summary>
    ''' Copies the parameters of the code in stack NOW_STCD, slot tp(Index), into KYIN(1..IN_MAX)
    ''' after clicking the matching type button. It sets DATA_SET_REFUSED when that type cannot be
    ''' edited while N_TYP_SW is 1, and SIZE_IN_START checks that flag right after the call.
    ''' </summary>
    Private Sub DATA_SET(ByRef Index As Short)
        Dim AP_K_TYP, PTR As Short
        Dim K, I As Short
        ' Cleared first so that a refusal left over from an earlier call cannot block
        ' SIZE_IN_START.
        DATA_SET_REFUSED = False

        '-----追加(97/10/14)-----------------------------------------------------------------------------------------------------
        If DIN(Index).Text = "未定義" Then
            ' A cell holding the literal text compared above has no code to look up, so the form
            ' falls back to type button 0 and zeroed inputs.
            typ_Click(typ.Item(0), New System.EventArgs())
            For I = 1 To IN_MAX
                KYIN(I).Text = 0
                ' The last two inputs end up as disabled zeros, which matches LB_SET locking the
                ' final two fields.
                If I = IN_MAX Or I = IN_MAX - 1 Then
                    KYIN(I).Text = 0
                    KYIN(I).Enabled = False
                End If
            Next
            Exit Sub
        End If
        '--------------------------------------------------------------------------------------------------------------------------

        K_TYP = FilePackage.BoadFileModule.ST_TABL(NOW_STCD).DC(tp(Index))

        ' With mini window 10 hidden, only the board's DC_TBL is searched; otherwise only
        ' FILE_LYOUT.TBL_EX is searched, and its entry count is held in TBL_EX(0).cd.
        ' SIZE_IN_START forces the hidden state for cells without "/".
        If mini_win_ON(10) = ShowStatus.Hide Then

            For PTR = 1 To FilePackage.BoadFileModule.DC_TBL_MAX
                If FilePackage.BoadFileModule.DC_TBL(PTR).cd = K_TYP Then
                    ' The low four bits of typ pick the shape kind and its type button; higher
                    ' bits only change the size text in DISP_STACK. Example: typ 35 gives kind 3.
                    K = FilePackage.BoadFileModule.DC_TBL(PTR).typ Mod 16
                    typ_Click(typ.Item(K), New System.EventArgs())

                    ' Kind 2 and kinds above 4 are refused while N_TYP_SW is 1, so the one-to-one
                    ' copy below for kinds 2, 5 and 6 runs only when N_TYP_SW has some other
                    ' value.
                    If (K > 4 Or K = 2) And N_TYP_SW = 1 Then
                        MsgBox(ResourcesGetString(19300), , ResourcesGetString(1562))
                        DATA_SET_REFUSED = True
                        Exit Sub
                    ElseIf K = 2 Or K = 5 Or K = 6 Then
                        For AP_K_TYP = 1 To IN_MAX
                            KYIN(AP_K_TYP).Text = FilePackage.BoadFileModule.DC_TBL(PTR).R(AP_K_TYP - 1)
                        Next
                    Else
                        ' Other kinds keep their last two inputs in R(3) and R(4) whatever IN_MAX
                        ' is. With IN_MAX 4, KYIN(1) and KYIN(2) take R(0) and R(1), KYIN(3) takes
                        ' R(3) and KYIN(4) takes R(4). The last two are then overwritten with 0
                        ' and disabled.
                        For AP_K_TYP = 1 To IN_MAX
                            If AP_K_TYP < IN_MAX - 1 Then
                                KYIN(AP_K_TYP).Text = FilePackage.BoadFileModule.DC_TBL(PTR).R(AP_K_TYP - 1)
                            ElseIf AP_K_TYP = IN_MAX - 1 Then
                                KYIN(AP_K_TYP).Text = FilePackage.BoadFileModule.DC_TBL(PTR).R(3)
                            Else
                                KYIN(AP_K_TYP).Text = FilePackage.BoadFileModule.DC_TBL(PTR).R(4)
                            End If
                            If AP_K_TYP = IN_MAX Or AP_K_TYP = IN_MAX - 1 Then
                                KYIN(AP_K_TYP).Text = 0
                                KYIN(AP_K_TYP).Enabled = False
                            End If
                        Next
                    End If
                    ' The first entry with the code wins. When nothing matches, KYIN stays as it
                    ' was and no refusal is raised.
                    Exit For
                End If
            Next

        Else

            ' The same mapping and refusal rule as in the board branch, applied to TBL_EX entries.
            For PTR = 1 To FILE_LYOUT.TBL_EX(0).cd
                If FILE_LYOUT.TBL_EX(PTR).cd = K_TYP Then
                    K = FILE_LYOUT.TBL_EX(PTR).typ Mod 16
                    typ_Click(typ.Item(K), New System.EventArgs())

                    If (K > 4 Or K = 2) And N_TYP_SW = 1 Then
                        MsgBox(ResourcesGetString(19300), , ResourcesGetString(1562))
                        DATA_SET_REFUSED = True
                        Exit Sub
                    ElseIf K = 2 Or K = 5 Or K = 6 Then
                        For AP_K_TYP = 1 To IN_MAX
                            KYIN(AP_K_TYP).Text = FILE_LYOUT.TBL_EX(PTR).R(AP_K_TYP - 1)
                        Next
                    Else
                        For AP_K_TYP = 1 To IN_MAX
                            If AP_K_TYP < IN_MAX - 1 Then
                                KYIN(AP_K_TYP).Text = FILE_LYOUT.TBL_EX(PTR).R(AP_K_TYP - 1)
                            ElseIf AP_K_TYP = IN_MAX - 1 Then
                                KYIN(AP_K_TYP).Text = FILE_LYOUT.TBL_EX(PTR).R(3)
                            Else
                                KYIN(AP_K_TYP).Text = FILE_LYOUT.TBL_EX(PTR).R(4)
                            End If
                            If AP_K_TYP = IN_MAX Or AP_K_TYP = IN_MAX - 1 Then
                                KYIN(AP_K_TYP).Text = 0
                                KYIN(AP_K_TYP).Enabled = False
                            End If
                        Next
                    End If
                    Exit For
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Enters edit mode for cell Index. It returns at once when GF_SW is 1 or N_TYP_SW is 0, and it
    ''' refuses cell 3 while N_TYP_SW is 1. Otherwise it loads the cell via DATA_SET, disables the
    ''' other controls and widens the form to show the input panel.
    ''' </summary>
    Public Sub SIZE_IN_START(ByRef Index As Short)
        Dim K As Short
        ' A runtime error here, including one raised inside DATA_SET, resumes at the statement
        ' after the one that failed, so the setup carries on.
        On Error GoTo ERR_SIZE_IN_START
        If GF_SW = 1 Or N_TYP_SW = 0 Then Exit Sub
        If N_TYP_SW = 1 And Index = 3 Then
            MsgBox(ResourcesGetString(7766), , ResourcesGetString(1562))
            Exit Sub  'R31 argment ga introduce made
        End If
        ' Only KYIN(1..3) are blanked before the load; DATA_SET writes up to IN_MAX inputs.
        For K = 1 To 3
            KYIN(K).Text = ""

        Next K
        ' DISP_STACK writes "/" only between two or more size values. A kind 0 cell, shown with
        ' one value, therefore takes the Else branch and is looked up in the board table only.
        K = InStr(1, DIN(Index).Text, "/")
        If K > 0 Then
            ' GF_SW is raised before DATA_SET and dropped again below if DATA_SET refuses the
            ' type.
            GF_SW = 1
            N_TYP.Item(1).BackColor = System.Drawing.Color.Yellow
            N_TYP.Item(0).BackColor = System.Drawing.ColorTranslator.FromOle(&HC0C0C0)
            DATA_SET(Index)
            N_TYP_SW = 1

        Else
            ' The flag is set to Hide only around the DATA_SET call, which restricts the lookup to
            ' DC_TBL, and is restored so that later lookups see the real state.
            Dim tmp_mini_win_flag As Short = mini_win_ON(10)
            mini_win_ON(10) = ShowStatus.Hide
            DATA_SET(Index)
            mini_win_ON(10) = tmp_mini_win_flag
        End If
        ' A refused type leaves the form unlocked: GF_SW goes back to 0 and no control is
        ' disabled.
        If DATA_SET_REFUSED Then
            GF_SW = 0
            Exit Sub
        End If

        ' In edit mode M_IND remembers the cell, and every control that could change the stack or
        ' move to another one is disabled.
        If N_TYP_SW = 1 Then
            GF_SW = 1
            M_IND = Index
            DIN(Index).BackColor = System.Drawing.Color.Yellow
            'typ(4)---View
            If M_IND = 7 Then
                ' Type button 4 is unavailable only while cell 7 is being edited.
                typ.Item(4).Enabled = False
            Else
                typ.Item(4).Enabled = True
            End If
            '---------------------------------------------
            For K = 0 To 1
                N_TYP.Item(K).Enabled = False
            Next K
            For K = 0 To 7
                DIN(K).Enabled = False
            Next K
            DIN(13).Enabled = False '--追加 (99/11/11)
            HS1.Enabled = False
            CMD_OK.Enabled = False
            REPORT_CMD.Enabled = False
            For K = 0 To 4
                PCMD(K).Enabled = False
            Next K

            ' The frame grows by the TOROKU panel's width plus 8 units, and the form is sized to
            ' the frame's right edge so that the panel comes into view.
            Frame1.Width = Frame1.Width + TOROKU.Width + 8
            Me.Width = Frame1.Right
            KYIN(1).Focus()
        End If
        Exit Sub
ERR_SIZE_IN_START:
        Resume Next
    End Sub

    ''' <summary>
    ''' Returns in DC a code for the current KYIN values and type K_TYP. An entry with an equal typ
    ''' and equal parameters is reused. Otherwise a new code numbered from C_NO is appended to the
    ''' board's Apt collection, or to FILE_LYOUT.TBL_EX when mini window 10 is shown.
    ''' </summary>
    Public Sub DC_ADD_to_11000(ByRef DC As Short)
        Dim AP_K_TYP, PTR As Short
        Dim C_NO, TYPE As Short
        Dim K As Integer
        ' IN_TEXT is read at indexes 1..IN_MAX, and LB_SET never sets IN_MAX above 5. Val turns
        ' blank or non-numeric text into 0.
        Dim IN_TEXT(5) As Single
        Dim RR() As Single

        For PTR = 1 To IN_MAX
            IN_TEXT(PTR) = Val(KYIN(PTR).Text)
        Next

        ' New codes start at 11000, above the 10000 limit under which DISP_STACK puts "code: " in
        ' front of a cell. Generated codes therefore show their sizes without the code.
        C_NO = 11000

        For PTR = 1 To FilePackage.BoadFileModule.DC_TBL_MAX
            With FilePackage.BoadFileModule.DC_TBL(PTR)

                ' typ is compared to K_TYP as a whole, not Mod 16, so entries of one kind with
                ' different high bits never match each other.
                If .typ = K_TYP Then
                    TYPE = K_TYP Mod 16

                    ' Parameters are compared with the same field mapping that DATA_SET uses to
                    ' load them; the first mismatch jumps to NEXT_DC1.
                    If TYPE = 2 Or TYPE = 5 Or TYPE = 6 Then
                        For AP_K_TYP = 1 To IN_MAX
                            With FilePackage.BoadFileModule.DC_TBL(PTR)
                                If .R(AP_K_TYP - 1) <> IN_TEXT(AP_K_TYP) Then GoTo NEXT_DC1
                            End With
                        Next
                    Else
                        For AP_K_TYP = 1 To IN_MAX
                            If AP_K_TYP < IN_MAX - 1 Then
                                With FilePackage.BoadFileModule.DC_TBL(PTR)
                                    If .R(AP_K_TYP - 1) <> IN_TEXT(AP_K_TYP) Then GoTo NEXT_DC1
                                End With
                            ElseIf AP_K_TYP = IN_MAX - 1 Then
                                With FilePackage.BoadFileModule.DC_TBL(PTR)
                                    If .R(3) <> IN_TEXT(AP_K_TYP) Then GoTo NEXT_DC1
                                End With
                            Else
                                With FilePackage.BoadFileModule.DC_TBL(PTR)
                                    If .R(4) <> IN_TEXT(AP_K_TYP) Then GoTo NEXT_DC1
                                End With
                            End If
                        Next
                    End If

                    ''同一パターン ディテクション [ DC と 既存 の DC が同じ ] ''標準タイプと同じ？

                    DC = FilePackage.BoadFileModule.DC_TBL(PTR).cd
                    ' For a reused code, DC takes the existing code and STC_UPDATE_SW ends at 1 if
                    ' it was 0, which is the value CMD_CAN_ClickEvent checks before restoring the
                    ' stack backup.
                    If STC_UPDATE_SW <> 0 Then
                        Exit Sub
                    Else
                        STC_UPDATE_SW = 1
                        Exit Sub
                    End If
                End If

            End With
' Every entry not reused, whatever its typ, pushes C_NO past its code, so C_NO ends as the larger
' of 11000 and the highest code plus 1. Example: codes 10500, 11003, 11000 leave C_NO at 11000,
' then 11004, then 11004.
NEXT_DC1:
            With FilePackage.BoadFileModule.DC_TBL(PTR)
                If .cd >= C_NO Then C_NO = FilePackage.BoadFileModule.DC_TBL(PTR).cd + 1
            End With

        Next

        ' When mini window 10 is not shown, the new entry goes into the board file and TBL_EX is
        ' not searched at all.
        If mini_win_ON(10) <> ShowStatus.Show Then
            DC = C_NO
            'UPGRADE_WARNING: Preserve has a new behavior. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="9B7D5ADD-D8FE-4819-A36C-6DDEF2AE4A5F"'
            ReDim Preserve RR(5)
            ' RR is a fresh array 0..5, so slots that are not written stay 0. For a four-input
            ' kind other than 2, 5 or 6, RR(2) stays 0 because inputs 3 and 4 go to RR(3) and
            ' RR(4).
            TYPE = K_TYP Mod 16
            If TYPE = 2 Or TYPE = 5 Or TYPE = 6 Then
                For AP_K_TYP = 1 To IN_MAX
                    RR(AP_K_TYP - 1) = IN_TEXT(AP_K_TYP)
                Next
            Else
                For AP_K_TYP = 1 To IN_MAX
                    If AP_K_TYP < IN_MAX - 1 Then RR(AP_K_TYP - 1) = IN_TEXT(AP_K_TYP)
                    If AP_K_TYP = IN_MAX - 1 Then RR(3) = IN_TEXT(AP_K_TYP)
                    If AP_K_TYP = IN_MAX Then RR(4) = IN_TEXT(AP_K_TYP)
                Next
            End If

            ' The board entry gets the new code, the full K_TYP and all six parameters.
            CType(DataSet.ActiveBoardFile().Apt, FilePackage.AptCollection).Add(DC, K_TYP, RR)
            CType(DataSet.ActiveBoardFile().Apt, FilePackage.AptCollection).Setcd(0, FilePackage.BoadFileModule.DC_TBL_MAX) '-----追加(97/10/22)

            If STC_UPDATE_SW = 0 Then STC_UPDATE_SW = 1

            ' D_CODE_ADD_SW is set only on the two paths that append a code; the reuse paths
            ' return before reaching it.
            D_CODE_ADD_SW = 1
            Exit Sub
        Else
            ' TYPE holds the TBL_EX entry count here, and after the search it becomes the index of
            ' the new last entry.
            TYPE = FILE_LYOUT.TBL_EX(0).cd

            ' Codes in TBL_EX continue from C_NO, past the highest board table code and 11000 at
            ' least.

            For PTR = 1 To TYPE
                With FILE_LYOUT.TBL_EX(PTR)

                    If .typ = K_TYP Then
                        K = K_TYP Mod 16
                        If K = 2 Or K = 5 Or K = 6 Then
                            For AP_K_TYP = 1 To IN_MAX
                                With FILE_LYOUT.TBL_EX(PTR)
                                    If .R(AP_K_TYP - 1) <> IN_TEXT(AP_K_TYP) Then GoTo NEXT_DC2
                                End With
                            Next
                        Else
                            For AP_K_TYP = 1 To IN_MAX
                                If AP_K_TYP < IN_MAX - 1 Then
                                    With FILE_LYOUT.TBL_EX(PTR)
                                        If .R(AP_K_TYP - 1) <> IN_TEXT(AP_K_TYP) Then GoTo NEXT_DC2
                                    End With
                                ElseIf AP_K_TYP = IN_MAX - 1 Then
                                    With FILE_LYOUT.TBL_EX(PTR)
                                        If .R(3) <> IN_TEXT(AP_K_TYP) Then GoTo NEXT_DC2
                                    End With
                                Else
                                    With FILE_LYOUT.TBL_EX(PTR)
                                        If .R(4) <> IN_TEXT(AP_K_TYP) Then GoTo NEXT_DC2
                                    End With
                                End If
                            Next
                        End If

                        ''同一パターン ディテクション [ DC と 既存 の DC が同じ ] ''標準タイプと同じ？

                        DC = FILE_LYOUT.TBL_EX(PTR).cd
                        ' A match in TBL_EX returns its code without touching STC_UPDATE_SW,
                        ' unlike a match in the board table.
                        Exit Sub
                    End If

                End With
NEXT_DC2:
                With FILE_LYOUT.TBL_EX(PTR)
                    If .cd >= C_NO Then C_NO = FILE_LYOUT.TBL_EX(PTR).cd + 1
                End With

            Next

            DC = C_NO

            TYPE += 1
            ' The table grows by one slot. The new entry takes C_NO, K_TYP and the inputs with the
            ' usual mapping, and TBL_EX(0).cd is then set to the new count.
            DoReDim(True, FILE_LYOUT.TBL_EX, TYPE)
            FILE_LYOUT.TBL_EX(TYPE).cd = C_NO
            FILE_LYOUT.TBL_EX(TYPE).typ = K_TYP
            K = K_TYP Mod 16
            If K = 2 Or K = 5 Or K = 6 Then
                For AP_K_TYP = 1 To IN_MAX
                    FILE_LYOUT.TBL_EX(TYPE).R(AP_K_TYP - 1) = IN_TEXT(AP_K_TYP)
                Next
            Else
                For AP_K_TYP = 1 To IN_MAX
                    If AP_K_TYP < IN_MAX - 1 Then
                        FILE_LYOUT.TBL_EX(TYPE).R(AP_K_TYP - 1) = IN_TEXT(AP_K_TYP)
                    ElseIf AP_K_TYP = IN_MAX - 1 Then
                        FILE_LYOUT.TBL_EX(TYPE).R(3) = IN_TEXT(AP_K_TYP)
                    Else
                        FILE_LYOUT.TBL_EX(TYPE).R(4) = IN_TEXT(AP_K_TYP)
                    End If
                Next
            End If

            FILE_LYOUT.TBL_EX(0).cd = TYPE ' Adapt File Size = TYPE
            If STC_UPDATE_SW = 0 Then STC_UPDATE_SW = 1
            D_CODE_ADD_SW = 1
        End If

    End Sub

    ''' <summary>
    ''' Sets the input captions from K_TYP Mod 16 and sets IN_MAX, the number of inputs that
    ''' DATA_SET and DC_ADD_to_11000 read and write. Kinds without a Case (7 and 9 to 15) keep the
    ''' previous IN_MAX, and all their captions stay blank.
    ''' </summary>
    Public Sub LB_SET()
        Dim K As Short

        For K = 1 To 5
            LB(K).Text = ""
        Next K
        Select Case K_TYP Mod 16 'Formのケース名
            Case 0 '  STANDART---comment(98/04/27)

                LB(1).Text = ResourcesGetString(5299)
                LB(2).Text = ResourcesGetString(8875)
                LB(3).Text = ResourcesGetString(8876)
                IN_MAX = 3
            Case 1 ' EXPANSION

                LB(1).Text = ResourcesGetString(5034)
                LB(2).Text = ResourcesGetString(5651)
                LB(3).Text = ResourcesGetString(8875)
                LB(4).Text = ResourcesGetString(8876)
                IN_MAX = 4
            ' Kinds 2, 5 and 6 take three inputs, and these are the kinds stored one to one in
            ' R(0..2).
            Case 2 ' CIRCLE/CROSS
                LB(1).Text = ResourcesGetString(6020)
                LB(2).Text = ResourcesGetString(4665)
                LB(3).Text = ResourcesGetString(1854)
                IN_MAX = 3
            Case 3 'SQUARE_Sample "R"は、中心ピットをs,tの本数の1/2の位置に表示する。
                LB(1).Text = ResourcesGetString(5034)
                LB(2).Text = ResourcesGetString(5651)
                LB(3).Text = ResourcesGetString(8875)
                LB(4).Text = ResourcesGetString(8876)
                IN_MAX = 4

            Case 4 'RECTLUGLE

                LB(1).Text = ResourcesGetString(5033)
                LB(2).Text = ResourcesGetString(5650)
                LB(3).Text = ResourcesGetString(8875)
                LB(4).Text = ResourcesGetString(8876)
                IN_MAX = 4
            Case 5 ' R(radial) st= ng= on= s= t= old
                LB(1).Text = ResourcesGetString(4338)
                LB(2).Text = ResourcesGetString(4665)
                LB(3).Text = ResourcesGetString(1854)
                IN_MAX = 3
            Case 6 ' T(tangential)

                LB(1).Text = ResourcesGetString(4338)
                LB(2).Text = ResourcesGetString(4665)
                LB(3).Text = ResourcesGetString(1854)
                IN_MAX = 3

            Case 8 ' Compound angularg do lo st on s t Rotate Beak

                LB(1).Text = ResourcesGetString(4338)
                LB(2).Text = ResourcesGetString(8877)
                LB(3).Text = ResourcesGetString(8827)
                LB(4).Text = ResourcesGetString(8875)
                LB(5).Text = ResourcesGetString(8876)
                IN_MAX = 5
        End Select

        ' Inputs up to IN_MAX are cleared, shown and made writable, and then the last two of them
        ' are disabled. With IN_MAX 4, inputs 1 and 2 can be edited, 3 and 4 are visible but
        ' disabled, and 5 is disabled. Inputs past IN_MAX keep their visibility.
        For K = 1 To 5
            If K <= IN_MAX Then
                KYIN(K).Enabled = True
                KYIN(K).Text = ""
                KYIN(K).Visible = True
                LB(K).Visible = True

                If K <= IN_MAX Then
                    KYIN(K).ReadOnly = False
                Else
                    KYIN(K).ReadOnly = True

                    LB(K).Text = " " '--追加(99/11/16)
                    KYIN(K).Visible = False
                    LB(K).Visible = False
                End If

                If K = IN_MAX - 1 Or K = IN_MAX Then
                    KYIN(K).Enabled = False
                End If
            Else
                KYIN(K).Enabled = False
            End If

        Next K
    End Sub

    ''' <summary>
    ''' Shows stack p. It makes p the current stack NOW_STCD and sets the NTH selector and label.
    ''' Each of the eight slots goes into the DIN cell chosen by PS, as its code and sizes, with its
    ''' shape icon in keijo.
    ''' </summary>
    Public Sub DISP_STACK(ByRef p As Short)
        Dim PR As Short
        Dim PR_DC As Object
        Dim PRE_DC As Short
        Dim Q As Short
        Dim str1, UNIT As String
        Dim K, K_TYP As Short
        Dim V(4) As Single
        Dim DINMAX() As Short
        Dim M As Short
        Dim R As Short

        ReDim DINMAX(8)

        ' A value of p above the stack count in ST_TABL(0).SCD leaves everything unchanged,
        ' including NOW_STCD.
        If p > FilePackage.BoadFileModule.ST_TABL(0).SCD Then Exit Sub
        NOW_STCD = p
        R = FilePackage.BoadFileModule.ST_TABL(NOW_STCD).NTH
        ' NTH values other than 0 and 1 show as 1 in the drop-down, while the label at the end
        ' only tests NTH for nonzero.
        If R < 0 Or R > 1 Then R = 1

        ddl_HTYP.SelectedIndex = CInt(R)
        Frame1.Text = ResourcesGetString(2001) '----追加したスタックキーを表示(98/04/27)
        DIN(13).Text = " " & CStr(FilePackage.BoadFileModule.ST_TABL(p).SCD) '/98/04/28
        PRE_DC = 0
        K_TYP = 0
        ' DINMAX holds how many size values each kind shows, joined by "/": kind 0 shows V(0)
        ' only, kind 1 shows V(0)/V(1), kind 2 shows three values. Kind 7 keeps the default 0, so
        ' it also shows V(0) only.
        DINMAX(0) = 1 ''standade
        DINMAX(1) = 2
        DINMAX(2) = 3
        DINMAX(3) = 2
        DINMAX(4) = 2
        DINMAX(5) = 3
        DINMAX(6) = 3
        '---Viwe-----------------------------
        DINMAX(8) = 3

        For Q = 0 To 7
            ' PR_DC is a late-bound Object; the comparisons and the test against 10000 below rely
            ' on Option Strict Off.
            PR_DC = FilePackage.BoadFileModule.ST_TABL(p).DC(Q)

            ' A slot whose code equals the previous slot's reuses the K_TYP, R and V of that
            ' lookup. A code found in neither table also leaves those values from the slot before.
            If PR_DC <> PRE_DC Then

                For PR = 1 To FilePackage.BoadFileModule.DC_TBL_MAX

                    If FilePackage.BoadFileModule.DC_TBL(PR).cd = PR_DC Then
                        ' This K_TYP is the local variable, so drawing never changes the
                        ' form-level type that the editing routines use.
                        K_TYP = FilePackage.BoadFileModule.DC_TBL(PR).typ Mod 16
                        'typ(4)--Viwe-----------------------------------
                        R = FilePackage.BoadFileModule.DC_TBL(PR).typ

                        PRE_DC = PR_DC
                        V(0) = FilePackage.BoadFileModule.DC_TBL(PR).R(0)
                        V(1) = FilePackage.BoadFileModule.DC_TBL(PR).R(1)
                        V(2) = FilePackage.BoadFileModule.DC_TBL(PR).R(2)
                        V(3) = FilePackage.BoadFileModule.DC_TBL(PR).R(3) '/085/01/14
                        V(4) = FilePackage.BoadFileModule.DC_TBL(PR).R(4)
                        GoTo CONTINUE1
                    End If

                Next PR

                ' TBL_EX is searched only when mini window 10 is shown, and only after the board
                ' table has no match.
                If mini_win_ON(10) = ShowStatus.Show Then
                    'UPGRADE_WARNING: additional 'if else' was added to 'for' loop Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="796650B1-BE00-47FC-92E1-C50BF155A6DC"'
                    'UPGRADE_WARNING: Couldn't resolve default property of object FILE_LYOUT.TBL_EX. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                    For PR = 1 To FILE_LYOUT.TBL_EX(0).cd

                        If FILE_LYOUT.TBL_EX(PR).cd = PR_DC Then
                            K_TYP = FILE_LYOUT.TBL_EX(PR).typ Mod 16
                            'UPGRADE_WARNING: Couldn't resolve default property of object FILE_LYOUT.TBL_EX().typ. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                            R = FILE_LYOUT.TBL_EX(PR).typ

                            PRE_DC = PR_DC
                            'UPGRADE_WARNING: Couldn't resolve default property of object FILE_LYOUT.TBL_EX.R. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                            V(0) = FILE_LYOUT.TBL_EX(PR).R(0)
                            'UPGRADE_WARNING: Couldn't resolve default property of object FILE_LYOUT.TBL_EX.R. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                            V(1) = FILE_LYOUT.TBL_EX(PR).R(1)
                            'UPGRADE_WARNING: Couldn't resolve default property of object FILE_LYOUT.TBL_EX.R. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                            V(2) = FILE_LYOUT.TBL_EX(PR).R(2)
                            'UPGRADE_WARNING: Couldn't resolve default property of object FILE_LYOUT.TBL_EX.R. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                            V(3) = FILE_LYOUT.TBL_EX(PR).R(3) '/1
                            'UPGRADE_WARNING: Couldn't resolve default property of object FILE_LYOUT.TBL_EX.R. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                            V(4) = FILE_LYOUT.TBL_EX(PR).R(4)
                            GoTo CONTINUE1
                        End If


                    Next PR
                End If
            End If

CONTINUE1:
            ' Code 0 marks an empty slot, which gets a fixed resource text.
            If PR_DC = 0 Then

                DIN(PS(Q)).Text = ResourcesGetString(4970)
            Else

                'Standard---8 sen

                'SeiDO kyu kei Seigen
                str1 = ""
                ' Codes below 10000 get the "code: " prefix, which DIN_MouseClick parses back into
                ' a code.
                If PR_DC < 10000 Then
                    str1 = CStr(FilePackage.BoadFileModule.ST_TABL(p).DC(Q)) & ": "
                End If

                'Viwer

                If K_TYP <> 15 Then ' Keisei
                    UNIT = GDS(CDbl(V(0)))
                    For K = 2 To DINMAX(K_TYP)

                        UNIT = UNIT & "/" & GDS(CDbl(V(K - 1)))
                    Next K
                    ' Bits above the low four add V(3) in parentheses for typ 16 to 31, or V(3) X
                    ' V(4) for 32 and up. Example: typ 19 is kind 3, so V(0)/V(1) is followed by
                    ' V(3) in parentheses.
                    If R > 15 Then
                        If R < 32 Then
                            UNIT = UNIT & "(" & GDS(CDbl(V(3))) & ")"
                        Else
                            UNIT = UNIT & "(" & GDS(CDbl(V(3))) & "X" & GDS(CDbl(V(4))) & ")"
                        End If
                    End If
                Else
                    UNIT = "" '/98/04/28
                    ' Kind 15 shows no sizes. V(0) is matched against NameNo in CAPMDTable, whose
                    ' count is in entry 0. A match gives "AM=" plus the CAPMSet name at MIndex, or
                    ' only "AM=" when MIndex is negative; no match leaves the cell with just the
                    ' code prefix.
                    For K = 1 To CAPMDTable(0).NameNo
                        If CAPMDTable(K).NameNo = V(0) Then
                            Exit For
                        End If
                    Next K
                    If K <= CAPMDTable(0).NameNo Then
                        If CAPMDTable(K).MIndex >= 0 Then UNIT = CAPMSet(0, CAPMDTable(K).MIndex) ' / 093/01/22
                        UNIT = "AM=" + UNIT
                    End If
                End If
                DIN(PS(Q)).Text = str1 & UNIT

                'Stack typ set
            End If

            ' Kinds 3 and 4 whose first value is larger than the second use the icon of button 13
            ' or 14 instead of 3 or 4, and kind 15 uses button 7. The icon is also set for empty
            ' slots, from the kind of the last lookup.
            M = K_TYP
            Select Case (M)
                Case 3, 4
                    If V(0) > V(1) Then '
                        M = M + 10
                    End If
            End Select
            If K_TYP <> 15 Then
                keijo(PS(Q)).Image = typ.Item(M).Image
            Else
                keijo(PS(Q)).Image = typ.Item(7).Image
            End If
        Next Q

        If FilePackage.BoadFileModule.ST_TABL(p).NTH <> 0 Then
            NTH1.Text = "NTH"
        Else
            NTH1.Text = "TH"
        End If
    End Sub

    ''' <summary>
    ''' Moves to the stack whose SCD equals the number typed in DIN(13): it finds that stack's
    ''' index, moves HS1 there and redraws with DISP_STACK. An out-of-range or unknown number blanks
    ''' DIN(13) and leaves the display as it was.
    ''' </summary>
    Public Sub DISP_STC_KY()
        Dim K As Short
        Dim S As Short
        Dim KN As Short

        Dim V As Double = Val(DIN(13).Text)
        ' The range is checked on the Double so that the conversion to Short cannot overflow. The
        ' conversion then rounds half to even, so 12.5 becomes 12 and 13.5 becomes 14.
        If V < Short.MinValue Or V > Short.MaxValue Then
            DIN(13).Text = " "
            Exit Sub
        End If
        KN = V '----追加(97/10/27)

        S = 0

        ' Stacks are searched from index 1 to the count in ST_TABL(0).SCD, and the first one with
        ' that SCD is used.
        For K = 1 To FilePackage.BoadFileModule.ST_TABL(0).SCD
            If FilePackage.BoadFileModule.ST_TABL(K).SCD = KN Then '----追加(97/10/27)
                S = K
                Exit For
            End If
        Next K
        If S = 0 Then
            DIN(13).Text = " " '-----追加(98/04/13)
            Exit Sub
        End If
        ' HS_SKIPSW is 1 only while HS1 moves and the stack is drawn. HS1 counts from zero while
        ' stacks count from 1, hence K - 1.
        HS_SKIPSW = 1 '----追加(97/10/15)
        HS1.Value = K - 1
        DISP_STACK(K)
        HS_SKIPSW = 0 '----追加(97/10/15)
    End Sub


    '  CAN_Click・CAN_Codeに分離


    Private Sub CAN_ClickEvent(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles _CAN_1.Click, _CAN_0.Click
        ' Both cancel buttons do the same thing: they hide the ADD_DEL and COPY panels and enable
        ' Frame1 again.
        Dim Index As Short = CollectionUtility.GetSelectedIndex(eventSender, CAN)
        ADD_DEL.Visible = False
        COPY.Visible = False 'R15
        Frame1.Enabled = True
    End Sub

    Private Sub CMD_CAN_ClickEvent(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles CMD_CAN.Click
        Dim K As Short
        ' Only when STC_UPDATE_SW is exactly 1 is the board's stack collection resized to the
        ' backup count. Each entry 0..BST_TABL(0).SCD, header entry 0 included, is then copied
        ' back from BST_TABL before the form closes.
        If STC_UPDATE_SW = 1 Then
            CType(DataSet.ActiveBoardFile().Stack, FilePackage.PrimitiveDataCollection(Of S_TBL_MODULE.S_TBL)).ReDimDatas(False, BST_TABL(0).SCD)
            For K = 0 To BST_TABL(0).SCD
                DataSet.ActiveBoardFile().Stack.SetAt(K, BST_TABL(K))
            Next K
        End If
        Me.Close() '---Hozon_ok_GO
    End Sub

    Private Sub DIN_MouseClick(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles DIN.MouseClick
        Dim K, QL As Short
        Dim P As Short
        Dim Index As Short = DIN.GetIndex(eventSender)

        ' With Tag 1 a click only selects the whole text and the tag stays 1; any other tag goes
        ' down the edit path and is reset to 0 afterwards.
        If DIN(Index).Tag = 1 Then
            DIN(Index).SelectionStart = 0
            DIN(Index).SelectionLength = Len(DIN(Index).Text)
        Else
            '-----追加(97/07/10)-----------------------------------------------------------------------------
            'UPGRADE_WARNING: Couldn't resolve default property of object FilePackage.BoadFileModule.DC_TBL(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            'UPGRADE_WARNING: Couldn't resolve default property of object FilePackage.BoadFileModule.DC_TBL().R. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            'UPGRADE_WARNING: Couldn't resolve default property of object FilePackage.BoadFileModule.DC_TBL().Sugi. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            If N_TYP_SW = 1 And Index < 8 Then
                If N_TYP_SW = 1 Then
                    ' Only cells 0..7, the stack slots, can start editing. The code before ":" is
                    ' checked against the board table so that a kind DATA_SET would refuse is
                    ' rejected before SIZE_IN_START runs. Cells without ":" skip this check and
                    ' rely on the refusal in DATA_SET.
                    K = InStr(DIN(Index).Text, ":")

                    If K > 0 Then
                        ' The trimmed text before the colon becomes the code, so "12: 3/4" gives
                        ' 12.
                        QL = CInt(Trim(VB.Left(DIN(Index).Text, K - 1)))
                        For P = 1 To FilePackage.BoadFileModule.DC_TBL(0).cd
                            'UPGRADE_WARNING: Couldn't resolve default property of object FilePackage.BoadFileModule.DC_TBL(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                            'UPGRADE_WARNING: Couldn't resolve default property of object FilePackage.BoadFileModule.DC_TBL().R. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                            'UPGRADE_WARNING: Couldn't resolve default property of object FilePackage.BoadFileModule.DC_TBL().Sugi. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                            If FilePackage.BoadFileModule.DC_TBL(P).cd = QL Then
                                'UPGRADE_WARNING: Couldn't resolve default property of object FilePackage.BoadFileModule.DC_TBL().typ. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                                'UPGRADE_WARNING: Couldn't resolve default property of object FilePackage.BoadFileModule.DC_TBL().R. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                                'UPGRADE_WARNING: Couldn't resolve default property of object FilePackage.BoadFileModule.DC_TBL().Sugi. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                                If (FilePackage.BoadFileModule.DC_TBL(P).typ Mod 16 > 4 Or FilePackage.BoadFileModule.DC_TBL(P).typ Mod 16 = 2) Then
                                    ' The refusal returns before the tag reset, so DIN(Index).Tag
                                    ' keeps its value.
                                    MsgBox(ResourcesGetString(19300), , ResourcesGetString(1562))
                                    Exit Sub
                                Else
                                    Exit For
                                End If
                            End If
                        Next
                    End If
                    ' SIZE_IN_START makes its own GF_SW and N_TYP_SW checks, so a click while
                    ' editing is already on changes nothing there.
                    SIZE_IN_START(Index)
                End If
            End If
            '-----------------------------------------------------------------------------------------------

            DIN(Index).Tag = 0
        End If
    End Sub

End Class
