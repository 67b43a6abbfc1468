' Handles the four Cmd3 buttons of the NCIN form, which place holes from a parsed NC drill file
' onto the active board. Index 2 cancels by trimming the NW hole and TL tool arrays. Index 3 loads
' a chosen text file into List1. Index 0 or 1 resolves each tool to an aperture code and a stack
' code, writes one TFDT record per hole under index 272, and registers the undo range and layers.
' It then shows a per-tool report and either moves to the next file queued in LOOP_NC.TXT or
' closes the form.
Imports VB = Microsoft.VisualBasic
Imports Common
Imports DataSetLibrary.FilePackage

Partial Friend Class NCIN
    Inherits System.Windows.Forms.Form

    Private Sub Cmd3_ClickEvent(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Cmd3_0.Click, _Cmd3_2.Click, _Cmd3_1.Click, _Cmd3_3.Click
        Dim Index As Short = CollectionUtility.GetSelectedIndex(Of Button)(eventSender, Cmd3)
        On Error GoTo ERR_

        ' Cancel: Lb1 is re-enabled, F2 is hidden and NW and TL are cut back to a single element
        ' while keeping element 0.
        If Index = 2 Then Me.Lb1.Enabled = True : F2.Visible = False : ReDim Preserve NW(0) : ReDim Preserve TL(0) : Exit Sub
        If Index = 3 Then

            Dim op As New DialogUtility.OpenFileDialogEX
            op.DefaultExt = "NC"
            op.FileName = ""
            op.CheckFileExists = True
            op.CheckPathExists = True
            op.Filter = "全てのファイル|*.*| *.TXT|*.TXT"
            If fname <> "" Then
                op.InitialDirectory = fname
            Else
                op.InitialDirectory = PathUtility.GBR_DIR
            End If

            op.Title = UpgradeUtility.ResourcesGetString(9002)
            If op.ShowDialog = System.Windows.Forms.DialogResult.Cancel Then
                op.FileName = ""
            End If
            ' A cancelled dialog has its FileName blanked, so this one test covers both cancel and
            ' an empty choice.
            If Len(op.FileName) = 0 Then Exit Sub

            Bufend = FileLen(op.FileName)
            If Bufend = 0 Then
                MsgBox(UpgradeUtility.ResourcesGetString(7700), , UpgradeUtility.ResourcesGetString(1562))
                Exit Sub
            End If

            TOOLname = op.FileName

            Dim i As Integer

            ' All four buttons stay disabled while F20 shows the loaded lines.
            For i = 0 To 3
                Cmd3(i).Enabled = 0
            Next i
            F20.Top = 14 : F20.Left = 241 : F20.Visible = True
            List1.Items.Clear()

            FileOpen(1, TOOLname, OpenMode.Input)

            Dim B As String
            ' Each line is trimmed, and blank lines are skipped so List1 holds only lines with
            ' text.
            Do While Not EOF(1)
                B = LineInput(1)
                B = Trim(B)
                If B = "" Then GoTo LOOP0
                List1.Items.Add(B)
LOOP0:
            Loop
            FileClose(1)

            Exit Sub

        End If

        If FromTo_Check() Then
            Exit Sub
        End If

        If MsgBox(UpgradeUtility.ResourcesGetString(4368), _
                  vbYesNo, _
                  UpgradeUtility.ResourcesGetString(5360)) = vbNo Then
            Exit Sub
        End If

        ' Each tool needs a round aperture (typ 0) whose R(0) is within 0.0001 of the tool size,
        ' and DC_TBL(0).cd holds the entry count.
        DataSetLibrary.DataSet.ActiveBoardFile().Apt.Sort()

        Dim D As DCAPT
        Dim cd_cnt As Integer = 0
        D = DC_TBL(0)
        cd_cnt = D.cd

        Dim I1, I2 As Integer
        For I1 = 0 To Tmax
            For I2 = 1 To cd_cnt
                If DC_TBL(I2).typ = 0 And _
                   Math.Abs(TL(I1).SZ - DC_TBL(I2).R(0)) < 0.0001 Then
                    TL(I1).DC = DC_TBL(I2).cd
                    GoTo LOOP8
                End If
            Next I2
            ' No aperture matched, so one entry is appended. Its code is one above the largest
            ' code over 9999, and never below 10000. For example, codes 5, 10003 and 10007 give
            ' 10008.
            cd_cnt = cd_cnt + 1

            DataSetLibrary.DataSet.ActiveBoardFile().Apt.ReDimDatas(True, cd_cnt)

            Dim acmax_buf As Integer = 9999

            ' The scan covers entries 1 to cd_cnt-1, including ones appended for earlier tools, so
            ' each new code in one run is higher than the last.
            For I2 = 1 To cd_cnt - 1
                If DC_TBL(I2).cd > 9999 Then
                    If DC_TBL(I2).cd > acmax_buf Then
                        acmax_buf = DC_TBL(I2).cd
                    End If
                End If
            Next I2

            acmax_buf = acmax_buf + 1

            TL(I1).DC = acmax_buf

            Dim DT As New DCAPT
            DT.Initialize()

            DT.cd = acmax_buf : DT.typ = 0 : DT.R(0) = TL(I1).SZ

            DataSetLibrary.DataSet.ActiveBoardFile().Apt.SetAt(cd_cnt, DT)
LOOP8:
        Next I1
        ' Entry 0 stores the new aperture count.
        DataSetLibrary.DataSet.ActiveBoardFile().Apt.Setcd(0, cd_cnt)

        Dim Idx As Integer
        Dim sc_cnt As Integer
        Dim sc_sp_cnt As Integer

        Dim S As S_TBL
        S = ST_TABL(0)
        sc_cnt = S.SCD

        S = ST_TABL(sc_cnt)
        sc_sp_cnt = S.SCD

        ' Each tool gets its own new stack entry. It has slots 0 to 6 cleared and the aperture
        ' code in slot 7. The tool's DC is then replaced by the stack code, which later lines
        ' store in each hole's DCD.
        For Idx = 0 To Tmax
            sc_cnt = sc_cnt + 1 : sc_sp_cnt = sc_sp_cnt + 1
            DataSetLibrary.DataSet.ActiveBoardFile().Stack.ReDimDatas(True, sc_cnt)

            Dim sTmp As New S_TBL

            For I2 = 0 To 6
                sTmp.DC(I2) = 0
            Next I2

            sTmp.DC(7) = TL(Idx).DC : sTmp.SCD = sc_sp_cnt
            DataSetLibrary.DataSet.ActiveBoardFile().Stack.SetAt(sc_cnt, sTmp)

            TL(Idx).DC = sc_sp_cnt
        Next Idx
        DataSetLibrary.DataSet.ActiveBoardFile().Stack.SetSCD(0, sc_cnt)

        Dim Pblk As PUB1
        Dim PA2 As Single

        ' TFDT is a template that every hole record shares. Only DCD and the Pblk coordinates
        ' change for each hole.
        TFDT.flg = 1 : TFDT.IID = 8 : TFDT.L = 272 : TFDT.RID = 1
        TFDT.typ = &HD : TFDT.SGN = 0 : TFDT.HZOK = 0 : TFDT.Lzok = 0 : TFDT.GNO = 0
        TFDT.POJ = 1 : TFDT.psg = 0
        For I2 = 0 To 6
            TFDT.R(I2) = 0
        Next I2
        TFDT.R(7) = -1

        GETFIELD_TFDT(TFDT, Pblk)

        Dim SH_flg As Short = 0
        Dim PWL As Integer

        ' Layer flags go into Pblk.L shifted by one. A layer with P_ZOK 2 and a Pcnv entry whose
        ' L_ZOK lies between 30 and 120 gets 2 when L_ZOK is over 60 and PNo is under 121, and 3
        ' otherwise. Layers with any other P_ZOK get 3.
        For PWL = FR_TO(0) To FR_TO(1)
            With PL_TBL(PWL)
                If .P_ZOK = 2 Then
                    For I2 = 1 To Pcnv(0).PNo
                        If PWL = Pcnv(I2).PNo And Pcnv(I2).L_ZOK > 30 And Pcnv(I2).L_ZOK < 120 Then
                            If Pcnv(I2).L_ZOK > 60 And Pcnv(I2).PNo < 121 Then
                                Pblk.L(PWL + 1) = 2
                                If PWL = FR_TO(0) Or PWL = FR_TO(1) Then SH_flg = 1
                            Else
                                Pblk.L(PWL + 1) = 3
                            End If
                            Exit For
                        End If
                    Next I2
                Else
                    Pblk.L(PWL + 1) = 3
                End If
            End With
        Next PWL

        ' If the first or last layer of the range was flagged 2, the user must confirm before
        ' anything is written.
        If SH_flg Then
            If MsgBox(UpgradeUtility.ResourcesGetString(7708), vbYesNo, UpgradeUtility.ResourcesGetString(5360)) = vbNo Then Exit Sub
        End If

        ' After the loop PWL holds FR_TO(1)+1 when it is passed. A value of 2 after the call stops
        ' the import.
        CF_TFDT_SET(1, PWL)
        If PWL = 2 Then Exit Sub

        TFDT_UPDATE_SW(0) = 1

        DataSetLibrary.DataSet.ActiveBoardFile().TFDT_SOU_set(272)

        ' Index 1 moves the end pointer of index 272 back to its start pointer, so records are
        ' written from SP. Index 0 writes after the existing end.
        If Index = 1 Then
            DataSetLibrary.DataSet.ActiveBoardFile().Tfix.SetEP(272, TF_IX(272).SP)
        End If
        PA2 = TF_IX(272).EP

        Dim KK As Integer = TF_IX(272).CNT

        ReDim DO_ST(2)
        ReDim DO_EN(2)
        Dim NNi As Single = 1
        Dim RT As Integer

        ' PA2 is the next write position, and TFDT_set receives it with KK for each record. The
        ' value before the loop and PA2-1 after it mark the undo range registered later.
        DO_ST(NNi) = PA2

        For I1 = 0 To Max - 1
            RT = NW(I1).t
            For I2 = 0 To Tmax
                ' The hole's tool number is matched to TL to get the stack code. If no tool
                ' matches, DCD keeps the previous hole's value.
                If RT = TL(I2).t Then
                    TFDT.DCD = TL(I2).DC
                    Exit For
                End If
            Next I2

            ' When NP.T is set, coordinates are multiplied by 25.4, which converts inches to
            ' millimetres.
            If NP.T Then
                Pblk.R(0) = NW(I1).NX * 25.4
                Pblk.R(1) = NW(I1).NY * 25.4
            Else
                Pblk.R(0) = NW(I1).NX
                Pblk.R(1) = NW(I1).NY
            End If

            Pblk.L(0) = FR_TO(0)
            Pblk.L(1) = FR_TO(1)

            PUTFIELD_TFDT(TFDT, Pblk)

            TFDT_set(PA2, KK, 0)
        Next I1

        DataSetLibrary.DataSet.ActiveBoardFile().Tfix.SetEP_CNT(272, PA2, KK, 0)

        ' The shared "PinName/Size" layer is added only once. A new layer named after the NC file,
        ' covering FR_TO, is added on every import.
        If Not LDL_Check("PinName/Size") Then
            LayerDatas.Add(New HoleData("PinName/Size", 0, 0))
            MIRACLE_1.LayerList.Items.Add(New System.Windows.Forms.ListViewItem(New String() {LayerDatas.Count - 1, 0, "Color"}))
        End If

        LayerDatas.Add(New HoleData(FileUtility.GetFileNameNoExt(fname), FR_TO(0), FR_TO(1)))
        MIRACLE_1.LayerList.Items.Add(New System.Windows.Forms.ListViewItem(New String() {LayerDatas.Count - 1, 0, "Color"}))

        If MIRACLE_1._lay_lay.Checked = True Then MIRACLE_1.LL_to_LayerMode()

        DO_EN(NNi) = PA2 - 1
        UNDO_REG_ADD(NNi)

        MIN_MAX_SET(0)
        SET_MIN_MAX()

        Dim RET As Integer = PickAll()
        MapAll()

        DISP_TF_DT_CALL(1, 0)

        MsgBox(Str(Max) & UpgradeUtility.ResourcesGetString(7833), vbOKOnly, UpgradeUtility.ResourcesGetString(5360))

        Dim REPORT_OUT As FileUtility.ReportOut
        Dim LINEBuffer, FILE_NAME As String

        FILE_NAME = PathUtility.TEMP_DIR & "Work.txt"
        REPORT_OUT = New FileUtility.ReportOut(FILE_NAME, False)

        LINEBuffer = " " & UpgradeUtility.ResourcesGetString(9061) & "    " & fname & "   " & GetDate()
        REPORT_OUT.WriteLine(LINEBuffer)
        REPORT_OUT.WriteLine("")
        REPORT_OUT.WriteLine("   ST  " & UpgradeUtility.ResourcesGetString(5394) & "   " & UpgradeUtility.ResourcesGetString(3205))

        Dim TTH As String
        Dim TMM As String
        ' Report columns: stack code right-aligned to width 4, size in "0.0##" padded to 6, then
        ' hole count. For example, DC 12 and SZ 0.8 give "  12  0.8   " followed by the count.
        For I1 = 0 To Tmax
            TTH = Trim(Str(TL(I1).DC))
            If Len(TTH) < 4 Then TTH = Space(4 - Len(TTH)) & TTH
            TMM = Format(TL(I1).SZ, "0.0##")
            If Len(TMM) < 6 Then TMM = TMM & Space(6 - Len(TMM))
            LINEBuffer = " " & TTH & "  " & TMM & Str(TL(I1).CNT)

            REPORT_OUT.WriteLine(LINEBuffer)
        Next I1
        REPORT_OUT.Close()

        ShellUtility.Wpad(FILE_NAME)

        Dim rFILE_NAME As String = PathUtility.TEMP_DIR & "LOOP_NC.TXT"

        NC_count = NC_count - 1
        If NC_count > 0 Then
            Dim aFILE_NAME As String = PathUtility.TEMP_DIR & "LOOP_NC.TXT2"

            FileUtility.FileDelete(aFILE_NAME)

            Dim T() As String = FileUtility.ReportALReader(rFILE_NAME)
            Dim TDtendB As New ArrayList

            TDtendB.Clear()

            TDtendB.Add(Str(NC_count))

            Dim Ix As Integer

            For Ix = 2 To NC_count + 1
                Dim rBuf As String = T(Ix)
                If Ix = 2 Then LINEBuffer = rBuf
                TDtendB.Add(rBuf)
            Next Ix

            FileUtility.ReportWriter(aFILE_NAME, TDtendB)

            FileUtility.FileDelete(rFILE_NAME)

            FileUtility.RenameFile(aFILE_NAME, rFILE_NAME)

            ' The next queued line is read after a one-character flag and a separator. For "1
            ' A.NC", fname becomes "A.NC" and the form resets for that file. Any other flag closes
            ' the form.
            If VB.Left(LINEBuffer, 1) = "1" Then
                Dim A As String = VB.Right(LINEBuffer, Len(LINEBuffer) - 2)
                fname = Trim(A)
                ToolTip1.SetToolTip(Lb1, A)
                Lb1.Text = A
                Cmd0.Enabled = True

                MsgBox(UpgradeUtility.ResourcesGetString(9485), vbOKOnly, UpgradeUtility.ResourcesGetString(5358))
                Me.Lb1.Enabled = True : F2.Visible = False : ReDim Preserve NW(0) : ReDim Preserve TL(0)
            Else
                Me.Close()
            End If
        Else
            ' The last file has been handled, so the queue file is deleted.
            FileUtility.FileDelete(rFILE_NAME)
            Me.Close()
        End If

        Exit Sub
ERR_:
        ' After the message, Resume Next continues at the statement after the one that failed.
        MsgBox(ErrorToString(), , "Cmd3 NC to Land Error")
        Resume Next
    End Sub


End Class
