' Runs the layer-assignment part of the P_LAY form, which edits the Pcnv table of plane/layer
' entries and prints a report of it. SNAME1_SET fills the attribute combo SNAME(1) with the layer
' names allowed for the current plane W_PNO and picks a default W_ZOK. DATA_CHCK checks that W_ZOK
' fits the plane's attribute. CMD_OK then inserts, deletes or overwrites a Pcnv entry according to
' L_PRC_SW. CMD_CAN and CMD_OK both shrink the form back to the CMD_PL area, and UP_PCNV_SW
' records whether the table changed so that Cancel redraws it with P_LAY_DISP.
Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility
Imports cad_main有償版.CF_Datas
Imports DataSetLibrary
Imports Common
Imports Common.P_ID_MODULE
Imports Common.TFIndex
Imports Common.P_TBL_MODULE
Imports DataSetLibrary.FilePackage
Imports DataSetLibrary.FilePackage.FileLyoutModule
Imports DataSetLibrary.FilePackage.BoadFileModule

Partial Friend Class P_LAY
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fills the list from the LayerName index ranges that suit the plane attribute
    ''' PL_TBL(W_PNO).P_ZOK and sets W_ZOK to the index shown as the default; DATA_CHCK later
    ''' accepts the same ranges.
    ''' </summary>
    Public Sub SNAME1_SET()
        Dim i As Short, j As Short
        Dim SNAME_STR As String = ""

        SNAME(1).Items.Clear()
        ' Index 121–320 names are appended in every case; an attribute other than 0–3 leaves the
        ' list empty and the text blank.
        Select Case PL_TBL(W_PNO).P_ZOK
            Case 0
                ' Index 1 is the first choice; when LayerName(1) is empty, the first non-empty
                ' name among 22–30 becomes the default and W_ZOK instead.
                W_ZOK = 1
                SNAME(1).Items.Add(DataSet.Instance().Atr.LayerName(W_ZOK))
                '材質レイヤマップへ
                SNAME_STR = DataSet.Instance().Atr.LayerName(W_ZOK)
                For i = 22 To 30
                    If DataSet.Instance().Atr.LayerName(i) <> "" Then
                        SNAME(1).Items.Add(DataSet.Instance().Atr.LayerName(i))
                        If SNAME_STR = "" Then
                            SNAME_STR = DataSet.Instance().Atr.LayerName(i)
                            W_ZOK = i
                        End If
                    End If
                Next

                '部品面へ
                For i = 121 To 320
                    ' Names 121–140 get the suffix from resource 678 and names 141–320 the one
                    ' from resource 688, so the two groups can be told apart in the list.
                    If i > 140 Then
                        'セパレータ（半文字）＊
                        SNAME(1).Items.Add(DataSet.Instance().Atr.LayerName(i) & ResourcesGetString(688))
                    Else
                        'セパレータ１　**
                        SNAME(1).Items.Add(DataSet.Instance().Atr.LayerName(i) & ResourcesGetString(678))
                    End If
                Next i
            Case 1, 3
                'ＤＨ
                '回路図面へ
                If W_PNO = 1 Then
                    ' Plane 1 uses names 2–11 and every other plane of attribute 1 or 3 uses
                    ' 12–21; empty names are skipped, and the first non-empty one becomes the
                    ' default.
                    For i = 2 To 11
                        If DataSet.Instance().Atr.LayerName(i) <> "" Then
                            SNAME(1).Items.Add(DataSet.Instance().Atr.LayerName(i))
                            If SNAME_STR = "" Then
                                SNAME_STR = DataSet.Instance().Atr.LayerName(i)
                                W_ZOK = i
                            End If
                        End If
                    Next i
                Else
                    For i = 12 To 21
                        If DataSet.Instance().Atr.LayerName(i) <> "" Then
                            SNAME(1).Items.Add(DataSet.Instance().Atr.LayerName(i))
                            If SNAME_STR = "" Then
                                SNAME_STR = DataSet.Instance().Atr.LayerName(i)
                                W_ZOK = i
                            End If
                        End If
                    Next i
                End If

                '部品面へ
                For i = 121 To 320
                    If i > 140 Then
                        'セパレータ（半文字）＊
                        SNAME(1).Items.Add(DataSet.Instance().Atr.LayerName(i) & ResourcesGetString(688))
                    Else
                        'セパレータ１　**
                        SNAME(1).Items.Add(DataSet.Instance().Atr.LayerName(i) & ResourcesGetString(678))
                    End If
                Next i

            Case 2
                '部品面
                For i = 121 To 320
                    If i > 140 Then
                        'セパレータ（半文字）＊
                        SNAME(1).Items.Add(DataSet.Instance().Atr.LayerName(i) & ResourcesGetString(688))
                    Else
                        'セパレータ１　**
                        SNAME(1).Items.Add(DataSet.Instance().Atr.LayerName(i) & ResourcesGetString(678))
                    End If
                Next i
                ' The default starts at entry EXT0(3) of the 121–320 group, for example EXT0(3)=5
                ' gives W_ZOK=125.
                W_ZOK = 120 + EXT0(3)
                SNAME_STR = DataSet.Instance().Atr.LayerName(W_ZOK)

                '回路図
                '①導体１
                For i = 1 To EXT0(0)
                    ' Each conductor group holds up to 30 slots (31–60, 61–90, 91–120), and
                    ' EXT0(0..2) gives how many of each are listed.
                    SNAME(1).Items.Add(DataSet.Instance().Atr.LayerName(30 + i))
                Next i
                '②導体２
                For i = 1 To EXT0(1)
                    SNAME(1).Items.Add(DataSet.Instance().Atr.LayerName(60 + i))
                Next i
                '③導体３
                For i = 1 To EXT0(2)
                    SNAME(1).Items.Add(DataSet.Instance().Atr.LayerName(90 + i))
                Next i

                'P_NO確認
                For i = 1 To Pcnv(0).PNo
                    ' If this plane already has an entry whose attribute is in a conductor group,
                    ' the default moves to the last listed slot of that group. For example,
                    ' L_ZOK=45 with EXT0(0)=4 gives W_ZOK=34.
                    If Pcnv(i).PNo = W_PNO Then
                        If Pcnv(i).L_ZOK > 30 And Pcnv(i).L_ZOK < 61 Then
                            W_ZOK = 30 + EXT0(0)
                            SNAME_STR = DataSet.Instance().Atr.LayerName(W_ZOK)
                            Exit For
                        ElseIf Pcnv(i).L_ZOK > 60 And Pcnv(i).L_ZOK < 91 Then
                            W_ZOK = 60 + EXT0(1)
                            SNAME_STR = DataSet.Instance().Atr.LayerName(W_ZOK)
                            Exit For
                        ElseIf Pcnv(i).L_ZOK > 90 And Pcnv(i).L_ZOK < 121 Then
                            W_ZOK = 90 + EXT0(2)
                            SNAME_STR = DataSet.Instance().Atr.LayerName(W_ZOK)
                            Exit For
                        End If
                    End If
                Next i

        End Select
        SNAME(1).Text = SNAME_STR

    End Sub
    ''' <summary>
    ''' Closes the assignment panel P_TO_L and shows the CMD_PL area again, redrawing the layer list
    ''' only if CMD_OK changed the table since it was last shown.
    ''' </summary>
    Private Sub CMD_CAN_ClickEvent(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CMD_CAN.Click

        P_TO_L.Enabled = False
        P_TO_L.Visible = False
        CMD_PL.Visible = True

        If UP_PCNV_SW = 1 Then
            P_LAY_DISP(1)
        End If
        UP_PCNV_SW = 0
        ' Outer height minus client height leaves the border and caption, and adding CMD_PL's
        ' bottom edge makes the client area end there. For example, a 600 px form with a 570 px
        ' client area and CMD_PL at 200 with height 40 gets 30+240=270 px.
        Me.Height = VB6.TwipsToPixelsY(VB6.PixelsToTwipsY(Me.Height) - VB6.PixelsToTwipsY(Me.ClientRectangle.Height) + VB6.PixelsToTwipsY(CMD_PL.Top) + VB6.PixelsToTwipsY(CMD_PL.Height))
        DispPalette(1)
    End Sub
    ''' <summary>
    ''' Returns 0 when W_ZOK is allowed for the plane attribute of W_PNO and -1 otherwise. Only
    ''' attribute 0 shows its own message, so the caller shows the general one.
    ''' </summary>
    Private Function DATA_CHCK() As Short
        DATA_CHCK = 0
        Select Case PL_TBL(W_PNO).P_ZOK
            Case 0  '実装面
                ' The allowed values here match SNAME1_SET: index 1, 22–30, or any index above
                ' 120.
                If W_ZOK = 1 Or (W_ZOK >= 22 And W_ZOK <= 30) Or W_ZOK > 120 Then
                Else
                    MsgBox(ResourcesGetString(7363), MsgBoxStyle.OkOnly, ResourcesGetString(5360))
                    DATA_CHCK = -1
                    Exit Function
                End If
            Case 1, 3   'DH
                If W_PNO = 1 Then
                    If W_ZOK >= 2 And W_ZOK <= 11 Then
                    ElseIf W_ZOK > 120 Then
                    Else
                        DATA_CHCK = -1
                        Exit Function
                    End If
                Else
                    If W_ZOK >= 12 And W_ZOK <= 21 Then
                    ElseIf W_ZOK > 120 Then
                    Else
                        DATA_CHCK = -1
                        Exit Function
                    End If
                End If
            ' Attribute 2 accepts any index above 30, which covers the conductor groups and the
            ' 121–320 names.
            Case 2  '全層
                If W_ZOK > 30 Then
                Else
                    DATA_CHCK = -1
                    Exit Function
                End If
            ' An unknown attribute is always rejected, so no entry can be stored for it.
            Case Else
                DATA_CHCK = -1
        End Select
    End Function

    ''' <summary>
    ''' Applies the pending edit to Pcnv. Slot 0's PNo holds the entry count, and entries 1..count
    ''' are kept in ascending order of the key PNo*1000+LNO. L_PRC_SW selects the action: 1 deletes,
    ''' 0 inserts, 2 overwrites.
    ''' </summary>
    Private Sub CMD_OK_ClickEvent(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CMD_OK.Click
        Dim i As Short, j As Short, YES_NO As Short
        Dim AA As Single, BB As Single
        Dim CHK_SW As Short
        Dim SP As TFIndex
        Dim Msg As String

        ' With an empty table, a delete has nothing to remove and goes straight to the redraw, and
        ' any other action becomes the first entry.
        If Pcnv(0).PNo = 0 Then
            If L_PRC_SW = 1 Then GoTo PCNV_SET_END
            YES_NO = DATA_CHCK()
            If YES_NO = -1 Then
                MsgboxS(ResourcesGetString(5143), 0, ResourcesGetString(6026))
                Exit Sub
            End If
            Pcnv(0).PNo = 1
            Pcnv(1).PNo = W_PNO
            Pcnv(1).LNO = W_LNO
            Pcnv(1).L_ZOK = W_ZOK
            Pcnv(1).L_COL = W_COLL
            Pcnv(1).F_COL = W_COLF
        Else
            If L_PRC_SW = 1 Then
                CHK_SW = 0
                ' Counts how many entries use layer number W_LNO. The data check below is skipped
                ' only when another entry still uses it and M_USER_SW is 0.
                For i = 1 To Pcnv(0).PNo
                    If W_LNO = Pcnv(i).LNO Then
                        CHK_SW = CHK_SW + 1
                    End If
                Next i
                If (CHK_SW > 1) And (M_USER_SW = 0) Then
                Else
                    SP = TF_IX(W_LNO)
                    If SP.flg = 1 Then
                        ' A set flag and SP below EP mean the layer has stored records in TF_DT,
                        ' so deleting needs checks first.
                        If TF_IX(W_LNO).SP < TF_IX(W_LNO).EP Then

                            If M_USER_SW = 1 Then
                                MsgboxS(ResourcesGetString(2297), 0, ResourcesGetString(4519))
                                Exit Sub
                            Else
                                AA = TF_IX(W_LNO).SP
                                ' Walks the records from SP to EP. A record with IID 9 jumps to
                                ' the index in its R(0), and any other record with a non-zero flg
                                ' stops the delete with a message.
                                Do While AA < TF_IX(W_LNO).EP
                                    TFDT = TF_DT(AA)
                                    If TFDT.IID = 9 Then
                                        AA = TFDT.R(0)
                                    ElseIf TFDT.flg <> 0 Then
                                        MsgboxS(ResourcesGetString(3721), 0, ResourcesGetString(4519))
                                        Exit Sub
                                    Else
                                        AA = AA + 1
                                    End If
                                Loop
                                ' Reply 6 means Yes to a Yes/No box (style 4), and UNDO_SW is set
                                ' to 1 before the entry is removed.
                                YES_NO = MSGBOXF(ResourcesGetString(5950), 4, ResourcesGetString(4520))
                                If YES_NO = 6 Then
                                    UNDO_SW = 1
                                Else
                                    Exit Sub
                                End If
                            End If
                        End If
                    End If
                End If
            End If
            If L_PRC_SW <> 1 Then
                YES_NO = DATA_CHCK()
                If YES_NO = -1 Then
                    MsgboxS(ResourcesGetString(5143), 0, ResourcesGetString(6026))
                    Exit Sub
                End If
            End If
            ' Combines plane and layer into one sort key, for example plane 2 layer 15 gives 2015,
            ' so the order works while layer numbers stay below 1000.
            BB = W_PNO * 1000 + W_LNO
            For i = 1 To Pcnv(0).PNo
                AA = Pcnv(i).PNo * 1000 + Pcnv(i).LNO

                If L_PRC_SW = 1 Then     'FileDeleteの場合
                    If BB = AA Then
                        ' Shifts the following entries down one place over the removed one. A key
                        ' that is not found leaves the table as it was.
                        For j = i + 1 To Pcnv(0).PNo
                            Pcnv(j - 1) = Pcnv(j)
                        Next j
                        Pcnv(0).PNo = Pcnv(0).PNo - 1
                        Exit For
                    End If
                ElseIf L_PRC_SW = 0 Then    'FileInsertの場合
                    ' The new entry goes before the first larger key, so an equal key lands after
                    ' the existing ones. Storage grows by one first because the shift writes to
                    ' index count+1.
                    If BB < AA Then
                        DataSet.ActiveBoardFile().Pcnv.ReDimDatas(True, Pcnv(0).PNo + 1)
                        For j = Pcnv(0).PNo To i Step -1
                            Pcnv(j + 1) = Pcnv(j)
                        Next j
                        Pcnv(i).PNo = W_PNO
                        Pcnv(i).LNO = W_LNO
                        Pcnv(i).L_ZOK = W_ZOK
                        Pcnv(i).L_COL = W_COLL
                        Pcnv(i).F_COL = W_COLF
                        Pcnv(0).PNo = Pcnv(0).PNo + 1
                        GoTo PCNV_SET_END
                    End If
                ElseIf L_PRC_SW = 2 Then
                    ' An overwrite changes only an entry with the same key; if there is none,
                    ' nothing is stored.
                    If BB = AA Then 'FileNOの場合
                        Pcnv(i).PNo = W_PNO
                        Pcnv(i).LNO = W_LNO
                        Pcnv(i).L_ZOK = W_ZOK
                        Pcnv(i).L_COL = W_COLL
                        Pcnv(i).F_COL = W_COLF
                        Exit For
                    End If
                End If
            Next i
            ' Reached only when no larger key was found, so the entry is appended at count+1.
            If L_PRC_SW = 0 Then    'FileInsertの場合
                i = Pcnv(0).PNo + 1
                DataSet.ActiveBoardFile().Pcnv.ReDimDatas(True, i)
                Pcnv(i).PNo = W_PNO
                Pcnv(i).LNO = W_LNO
                Pcnv(i).L_ZOK = W_ZOK
                Pcnv(i).L_COL = W_COLL
                Pcnv(i).F_COL = W_COLF
                Pcnv(0).PNo = Pcnv(0).PNo + 1
            End If
        End If
PCNV_SET_END:
        ' Every path, including the early exit for an empty table, joins here to rebuild the
        ' attribute map and reset the panel for the next layer number.
        ZOKU_MAP_SET()

        P_TO_L.Left = VB6.TwipsToPixelsX(120)
        ' Puts the panel 120 twips below CMD_PL's top and the buttons at 360 twips, then sizes the
        ' panel to end 120 twips below CMD_OK.
        P_TO_L.Top = VB6.TwipsToPixelsY(VB6.PixelsToTwipsY(CMD_PL.Top) + 120)
        CMD_OK.Top = VB6.TwipsToPixelsY(360)
        CMD_CAN.Top = VB6.TwipsToPixelsY(360)
        P_TO_L.Height = VB6.TwipsToPixelsY(VB6.PixelsToTwipsY(CMD_OK.Top) + VB6.PixelsToTwipsY(CMD_OK.Height) + 120)
        Me.Height = VB6.TwipsToPixelsY(VB6.PixelsToTwipsY(Me.Height) - VB6.PixelsToTwipsY(Me.ClientRectangle.Height) + VB6.PixelsToTwipsY(CMD_PL.Top) + VB6.PixelsToTwipsY(CMD_PL.Height))
        DispPalette(1)
        CMD_OK.Visible = False
        NO(1).Text = " "
        NO(1).Focus()
        ' Marks the table as changed so that Cancel redraws it, and restores the action mode saved
        ' in BL_PRC_SW.
        UP_PCNV_SW = 1
        L_PRC_SW = BL_PRC_SW
        P_LAY_DISP(1)

        Henkou_Flg = 1

    End Sub
    ''' <summary>
    ''' Writes the sorted Pcnv table as a text report to Work.txt in TEMP_DIR and opens it through
    ''' Wpad, with one heading per plane followed by one line per layer.
    ''' </summary>
    Private Sub Cmd_Rpt_ClickEvent(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Cmd_Rpt.Click
        Dim BUF As String = ""
        Dim i, j, l, k As Short
        Dim JHENK As Single
        Dim FLNM As String
        Dim shell_str As String
        Dim PNAM As String = ""
        Dim SPCNT As Short
        Dim PCB_STR As String

        On Error GoTo err_

        PCB_STR = Trim(PCB_ID.m(1))

        ' The plane grouping and gap filling below depend on entries being in plane order.
        Call PCNV_Sort()

        FLNM = Trim(TEMP_DIR & "Work.txt")
        ' The path is wrapped in quotes so the Wpad call still works when TEMP_DIR contains
        ' spaces.
        shell_str = """" & FLNM & """"
        ' When Work.txt does not exist yet, error 53 is resumed by the handler, so the report
        ' still gets written.
        Call FileDelete(FLNM)
        FileOpen(1, FLNM, OpenMode.Output)
        ' The header shows the board ID, PL_TBL(0).PNo minus one as the plane count, and the
        ' current date.
        PrintLine(1, ResourcesGetString(522) & Trim(PCB_STR) & ResourcesGetString(286) & Str(PL_TBL(0).PNo - 1) & ResourcesGetString(529) & "  " & GetDate())

        ' l holds the previous plane number, starting at 99 so that the first entry opens a
        ' heading; k holds the next plane number still expected.
        l = 99
        k = 1
        For i = 1 To Pcnv(0).PNo
            If Pcnv(i).PNo <> 0 Then
                If Pcnv(i).PNo <> l Then
                    ' Prints a heading with resource 548 for each plane number that has no
                    ' entries. For example, entries on planes 1 and 3 print plane 2 this way
                    ' before plane 3's heading.
                    Do While Pcnv(i).PNo <> k
                        '空行１
                        PrintLine(1, "")
                        PrintLine(1, "【P" & Trim(Str(k)) & ResourcesGetString(548))
                        k = k + 1
                    Loop
                    k = k + 1
                    l = Pcnv(i).PNo
                    '空行１
                    PCB_STR = "【P" & Trim(Str(Pcnv(i).PNo)) & " "
                    PNAM = ""

                    ' Takes the plane name from the PL_TBL row with the same plane number.
                    ' Attribute 1 uses a different name for plane 1 than for other planes.
                    For j = 1 To PL_TBL(0).PNo
                        If Pcnv(i).PNo = PL_TBL(j).PNo Then
                            Select Case PL_TBL(j).P_ZOK
                                Case 0  '実装面
                                    PNAM = ResourcesGetString(1856)
                                    Exit For
                                Case 1  'ＤＨ
                                    If Pcnv(i).PNo = 1 Then
                                        PNAM = ResourcesGetString(6399)
                                    Else
                                        PNAM = ResourcesGetString(3745)
                                    End If
                                    Exit For
                                Case 2  'ＩＢ
                                    PNAM = ResourcesGetString(3468)
                                    Exit For
                                Case 3  'ＩＦ
                                    PNAM = ResourcesGetString(3183)
                                    Exit For
                                Case Else
                                    PNAM = ResourcesGetString(2870)
                                    Exit For
                            End Select
                        End If
                    Next j

                    PrintLine(1, "")

                    PrintLine(1, PCB_STR & PNAM & "】")

                End If
                j = Pcnv(i).LNO
                PCB_STR = ""
                PCB_STR = Trim(Str(Pcnv(i).LNO))

                ' Right-aligns the layer number in four columns, for example 7 becomes "   7".
                SPCNT = 4 - Len(PCB_STR)
                If SPCNT > 0 Then
                    PCB_STR = Space(SPCNT) & PCB_STR
                End If

                PCB_STR = PCB_STR & " "

                j = Pcnv(i).L_ZOK
                BUF = ""
                Dim SP_STR As String = ""
                BUF = DataSet.Instance().Atr.LayerName(j)
                BUF = BUF & SP_STR

                ' Pads by Shift-JIS byte count so that full-width characters count two columns.
                ' For example, a 10-byte name gets 12 spaces to reach 22.
                SPCNT = GetSJisCodeBytes(BUF)
                If SPCNT < 22 Then
                    BUF = BUF & New String(" "c, 22 - SPCNT)
                End If

                ' SP_STR is empty here, so this adds no padding.
                SPCNT = Len(SP_STR)
                If SPCNT > 0 Then
                    BUF = BUF & New String(" "c, SPCNT)
                End If

                ' The 121–140 and 141–320 names get different suffixes, matching the two groups in
                ' SNAME1_SET.
                If ((j > 120) And (j < 141)) Then
                    BUF = BUF & ResourcesGetString(6603)
                End If

                If ((j > 140) And (j < 321)) Then
                    BUF = BUF & ResourcesGetString(6615)
                End If

                PCB_STR = PCB_STR & BUF
                PrintLine(1, PCB_STR)
            End If
        Next i
        FileClose(1)

        Call Wpad(shell_str)
        Exit Sub
err_:
        ' Error 53 (file not found) continues at the next line; any other error closes the file
        ' and shows its number and text.
        If Err.Number = 53 Then
            Resume Next
        End If
        FileClose(1)
        i = MsgBox(ResourcesGetString(5133) & Err.Number & ": " & ErrorToString(), MsgBoxStyle.OkOnly, ResourcesGetString(1562))
    End Sub
    ''' <summary>
    ''' Shows the WK frame around the clicked color swatch and makes CMD_OK visible so the choice
    ''' can be applied.
    ''' </summary>
    Private Sub col_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles col.Click
        Dim Index As Short = col.GetIndex(eventSender)
        Dim COL_SW As Integer
        WK.Visible = True
        COL_SW = QBColor(Index)
        ' Inverts the QBColor value and keeps the low 24 bits so the frame contrasts with the
        ' swatch. For example, black 0 becomes &HFFFFFF (white).
        COL_SW = Not COL_SW
        COL_SW = &HFFFFFF And COL_SW
        WK.BorderColor = System.Drawing.ColorTranslator.FromOle(COL_SW)

        ' Places the frame 15 twips (one pixel at 96 DPI) above and to the left of the swatch.
        WK.Top = VB6.TwipsToPixelsY(VB6.PixelsToTwipsY(col(Index).Top) - 15)
        WK.Left = VB6.TwipsToPixelsX(VB6.PixelsToTwipsX(col(Index).Left) - 15)
        CMD_OK.Visible = True
    End Sub
End Class
