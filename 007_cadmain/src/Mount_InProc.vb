' Reads the MIN parameter file into the form and writes it back. Parses the chosen data file line
' by line into Mntin, checks the rows, creates board part entries for unknown part names, and
' places one reference per row on layer 270 or 271. Cmd2_Click drives a run: it saves the
' settings, validates the column table, parses rows through GET_Item, and comb-sorts them twice,
' by reference to find duplicates and by part name to group them. It then fills Pix from BF_IX and
' calls Play_Set for each row before SET_MIN_MAX rescales the view. Afterwards it advances the
' LOOP_NC.TXT queue and either loads the next queued file into the same form or closes it.
Imports Common.FileUtility
Imports Common.Declare_Nclstd
Imports Common.ReDim_UTILITY
Imports Common.PathUtility
Imports Common.CollectionUtility
Imports Common.ShellUtility
Imports DataSetLibrary
Imports DataSetLibrary.FilePackage
Imports DataSetLibrary.FilePackage.FileLyoutModule
Imports cad_main有償版.FILE_LYOUT

Partial Public Class Mount_In

    ''' <summary>
    ''' Reads ParaRec from fname, or from B_FILE_NAME with its extension changed to MIN when fname
    ''' is empty. Returns 0 on success, -1 when the file does not exist, and -2 when reading raised
    ''' an error.
    ''' </summary>
    Private Function ParaIn(Optional ByVal fname As String = "") As Integer
        Dim fn As String
        Dim ACS As Common.FileAccessor

        On Error GoTo ERR_STP

        ParaIn = 0
        If Len(fname) > 0 Then fn = fname Else fn = ChangeExtention(DataSetLibrary.FilePackage.FileLyoutModule.B_FILE_NAME, EXTStr)
        If GetFileExists(fn) = False Then
            ParaIn = -1
            Exit Function
        End If
        ACS = New Common.FileAccessor
        Call ACS.GetAllData(fn, ParaRec)
        Exit Function
ERR_STP:
        ParaIn = -2
        Exit Function
    End Function
    ''' <summary>
    ''' Copies ParaRec into Ktbl, the number labels and the options. Order(0) selects the Opt2
    ''' option and Order(4) the Opt4 option, both treating any nonzero value as the second option.
    ''' Order(3), Order(6) and Order(7) select Opt1(1), Opt5(1) and tick PartCheck1 only on an exact
    ''' 1.
    ''' </summary>
    Private Sub ParaDsp()
        Dim i As Integer
        For i = 0 To 5
            Ktbl(i) = ParaRec.ITEMNO(i)
            Lbnum(i).Text = CStr(ParaRec.ITEMNO(i))
        Next
        If ParaRec.Order(0) = 0 Then
            Opt2(0).Checked = True
        Else
            Opt2(1).Checked = True
        End If
        F3.Visible = False
        F3.Visible = True
        '
        F4.Visible = False
        F4.Visible = True
        '
        If ParaRec.Order(4) = 0 Then
            Opt4(0).Checked = True
        Else
            Opt4(1).Checked = True
        End If

        F7.Visible = False
        F7.Visible = True

        If ParaRec.Order(3) = 1 Then
            Opt1(1).Checked = True
        Else
            Opt1(0).Checked = True
        End If

        F4.Visible = False
        F4.Visible = True


        If ParaRec.Order(6) = 1 Then
            Opt5(1).Checked = True
        Else
            Opt5(0).Checked = True
        End If

        Txt1.Text = ""
        ' HK and Rsv1 are trimmed before display so that stored padding does not show in the
        ' boxes.
        If Len(ParaRec.HK) > 0 Then Txt1.Text = Trim(ParaRec.HK)

        If ParaRec.Order(7) = 1 Then
            PartCheck1.Checked = True
        Else
            PartCheck1.Checked = False
        End If

        Txt3.Text = ""
        If Len(ParaRec.Rsv1) > 0 Then Txt3.Text = Trim(ParaRec.Rsv1)
    End Sub

    ''' <summary>
    ''' Picks the target file the same way as ParaIn. With Ovf 0, an existing file needs
    ''' confirmation, and Cancel returns -2 without writing; FormClosed passes 1 to skip that
    ''' prompt. Returns 0 after writing and -2 on any error.
    ''' </summary>
    Private Function ParaOut(Optional ByVal fname As String = "", Optional ByVal Ovf As Byte = 0) As Integer
        Dim i As Integer
        Dim mcon As MsgBoxResult
        Dim ACS As Common.FileAccessor
        Dim fn As String

        On Error GoTo ERR_STP

        ParaOut = 0
        If Len(fname) > 0 Then fn = fname Else fn = ChangeExtention(DataSetLibrary.FilePackage.FileLyoutModule.B_FILE_NAME, EXTStr)

        If GetFileExists(fn) = True AndAlso Ovf = 0 Then
            mcon = MsgBox(Common.UpgradeUtility.ResourcesGetString(4885), MsgBoxStyle.OkCancel, Common.UpgradeUtility.ResourcesGetString(2862))
            If mcon = MsgBoxResult.Cancel Then
                ParaOut = -2
                Exit Function
            End If
        End If
        For i = 0 To 5
            ParaRec.ITEMNO(i) = Ktbl(i)
        Next
        ' Order(3) and Order(5) both take Opt1(0); ParaDsp restores Opt1 from Order(3).
        If Opt1(0).Checked = True Then ParaRec.Order(3) = 0 Else ParaRec.Order(3) = 1

        If Opt2(0).Checked = True Then ParaRec.Order(0) = 0 Else ParaRec.Order(0) = 1

        If Opt4(0).Checked = True Then ParaRec.Order(4) = 0 Else ParaRec.Order(4) = 1
        If Opt1(0).Checked = True Then ParaRec.Order(5) = 0 Else ParaRec.Order(5) = 1
        If Opt5(0).Checked = True Then ParaRec.Order(6) = 0 Else ParaRec.Order(6) = 1

        If PartCheck1.Checked = True Then ParaRec.Order(7) = 1 Else ParaRec.Order(7) = 0

        ParaRec.HK = Trim(Txt1.Text)
        ParaRec.Rsv1 = Trim(Txt3.Text)

        ' The old file is deleted before PutAllData writes the record in its place.
        FileDelete(fn)
        ACS = New Common.FileAccessor
        Call ACS.PutAllData(fn, ParaRec)

        Exit Function
ERR_STP:
        ParaOut = -2
        Exit Function
    End Function

    ''' <summary>
    ''' Mirrors an angle in degrees for the second side. Negative angles are first raised by 360,
    ''' then the result is 360 minus the angle, with 360 folded back to 0. For example, 90 returns
    ''' 270, -90 returns 90 and 360 returns 0. Values whose magnitude is below 0.001 are returned
    ''' unchanged.
    ''' </summary>
    Private Function Ura_Ang(ByVal ang As Single) As Single
        Dim ur As Single
        ur = ang
        If Math.Abs(ang) < 0.001 Then
        Else
            If ang < 0 Then
                ang = ang + 360
            End If
            ang = 360 - ang
            If ang >= 360 Then
                ang = ang - 360
            End If
            ur = ang
        End If
        Ura_Ang = ur
    End Function
    ''' <summary>
    ''' Starts from MIN_MAX_SET(0), then widens each side to 20 units past Sel_XY wherever the
    ''' selection lies outside the first flagged TF_IX entry among 1 to 255. For example, a
    ''' selection x1 of -5 against an entry x1 of 0 gives an X_MIN of -25. The new extents go to
    ''' Tfix, and SYS_PARA(1) takes their width.
    ''' </summary>
    Private Sub SET_MIN_MAX()
        Dim i As Short

        MIN_MAX_SET(0)

        For i = 1 To 255
            If TF_IX(i).flg <> 0 Then Exit For
        Next
        If Sel_XY.x1 < TF_IX(i).x1 Then X_MIN = Sel_XY.x1 - 20.0#
        If Sel_XY.y1 < TF_IX(i).y1 Then Y_MIN = Sel_XY.y1 - 20.0#
        If Sel_XY.x2 > TF_IX(i).x2 Then X_MAX = Sel_XY.x2 + 20.0#
        If Sel_XY.y2 > TF_IX(i).y2 Then Y_MAX = Sel_XY.y2 + 20.0#
        '
        ActiveBoardFile.Tfix.SetMINMAX(X_MIN, Y_MIN, X_MAX, Y_MAX)
        '
        SYS_PARA(1) = X_MAX - X_MIN
        '
        With work_dw
            .InitP1Scales()
        End With

        Call PickAll()
        Call MapAll()

        ' Centres the view on the extents; X running from -25 to 175 gives a centre X of 75. It
        ' then sets bai to 0.5, zooms out and scrolls MIRACLE_1 to that centre.
        ViewPoint = New PointF((X_MAX + X_MIN) / 2.0#, (Y_MAX + Y_MIN) / 2.0#)
        bai = 0.5
        Call ZOOM_out_prc()
        With MIRACLE_1
            .SetScrollValue(CInt(ViewPoint.X), CInt(ViewPoint.Y))
        End With

    End Sub

    ''' <summary>
    ''' Adds one placed reference to layer 270 plus B_HYOURI_SW, so side 1 lands on 270 and side 2
    ''' on 271. The caller sets NOW_BF_NO and B_HYOURI_SW beforehand. X and Y are stored as given,
    ''' and the angle is converted from degrees to radians, so 90 becomes about 1.5708.
    ''' </summary>
    Private Sub Play_Set(ByVal X As Double, ByVal Y As Double, ByVal RefName As String, ByVal Pang As Single)
        Dim ak As Integer
        Dim Tfno As Integer
        Dim p_Max As Integer
        Dim pt As Integer
        Dim b_Ref As String
        Dim kr As Integer
        Dim pno As Integer

        On Error GoTo ERR_STP

        BTFDT = TFDT
        Call CF_TFDT_SET(1, p_Max)
        TFDT = BTFDT

        ' Takes the layer's EP and CNT, which TFDT_set and SetEP_CNT then use to store the record
        ' and update the layer index.
        With TF_IX(270 + B_HYOURI_SW)
            Tfno = .EP
            With TF_IX(270 + B_HYOURI_SW)
                pno = .CNT

            End With
        End With
        DO_ST(1) = Tfno

        With TFDT
            .flg = 1
            .L = CShort(270 + B_HYOURI_SW)
            .GNO = 0
            .RID = 1
            .typ = 17
            .POJ = 0
            .SGN = 99
            .DCD = 0
            .Lzok = 0
            pt = 0
            .IID = B_HYOURI_SW + 11
            kr = 0
            ' Gives WW1(0).L(0) the B_NO of the part that NOW_BF_NO points at, which ties the
            ' placed reference to its part entry.
            WW1(0).L(0) = BF_IX(NOW_BF_NO).B_NO
            WW1(0).R(0) = X
            WW1(0).R(1) = Y
            WW1(0).R(2) = Pang * Math.PI / 180.0#
            Dim Renban_Sw As Integer
            Dim Bsm_No As Integer
            Dim Renban_String As String
            Dim Num_Work As String

            Renban_Sw = 0

            Num_Work = ""
            Renban_String = ""

            b_Ref = Trim(RefName)

            If Renban_Sw = 0 Then
                For kr = Len(b_Ref) To 1 Step -1
                    ak = Asc(Mid$(b_Ref, kr, 1))
                    If ak > 57 Or ak < 48 Then
                        Exit For
                    End If
                Next

                Select Case kr
                    Case Len(b_Ref)
                        Renban_String = b_Ref
                        Bsm_No = 0
                    Case 0
                        Renban_String = ""
                        Bsm_No = CInt(Val(b_Ref))
                    Case Else
                        Renban_String = Mid$(b_Ref, 1, kr)
                        Bsm_No = CInt(Val(Mid$(b_Ref, kr + 1, Len(b_Ref) + 1 - (kr + 1))))
                        If Len(b_Ref) - kr > Len(CStr(Bsm_No)) Then
                            Num_Work = New String("0"c, Len(b_Ref) + 1 - (kr + 1))
                        Else
                            Num_Work = ""
                        End If
                End Select

            ElseIf Num_Work = "" Then
                b_Ref = Renban_String & CStr(Bsm_No)
            Else
                b_Ref = Renban_String & Format(Bsm_No, Num_Work)
            End If

            ' Stores each character of the trimmed reference as its Asc byte, with a 0 byte after
            ' the last one. Cmd2_Click stops at that same terminator when it reads references back
            ' from PUB1.c.
            For kr = 1 To Len(b_Ref)
                WW1(0).c(kr - 1) = CByte(Asc(Mid$(b_Ref, kr, 1)))
            Next

            WW1(0).c(Len(b_Ref)) = 0

            If pt = 1 Then
                Exit Sub
            End If

            Renban_Sw = 1
            ' PUTFIELD_TFDT packs WW1(0) into TFDT; R(7) then records the part index and R(6) is
            ' set to -1 before TFDT_set stores the record.
            Call PUTFIELD_TFDT(TFDT, WW1(0))

            TFDT.R(7) = NOW_BF_NO
            TFDT.R(6) = -1.0#

            Call TFDT_set(Tfno, pno, 0)
            ActiveBoardFile.Tfix.SetEP_CNT(270 + B_HYOURI_SW, Tfno, CShort(pno), 0)
            WW1(0).R(0) = TFDT.R(0)
            WW1(0).R(1) = TFDT.R(1)
            If pt = 1 Or pt = 2 Then Exit Sub
            Exit Sub
        End With

        Exit Sub
ERR_STP:
        ' Error 53 continues at the next statement; any other error is reported and ends the
        ' routine for this row.
        If Err.Number = 53 Then Resume Next
        MsgBox("Play_Set " & Str(Err.Number) & ": " & ErrorToString(), MsgBoxStyle.OkOnly, Common.UpgradeUtility.ResourcesGetString(1562))
        Exit Sub

    End Sub
    ''' <summary>
    ''' Cancelling the dialog keeps the previous fnm. A new choice replaces it and drops the
    ''' LOOP_NC.TXT queue with NC_count set to 0, so picking a file by hand ends any queued
    ''' sequence. Lb1 shows the path, or a resource text when there is none.
    ''' </summary>
    Private Sub Fname_In()

        On Error GoTo ERR_STP

        Dim FileDialog As Common.DialogUtility.OpenFileDialogEX
        Dim i As Integer
        Dim Filter As String
        FileDialog = New Common.DialogUtility.OpenFileDialogEX
        Filter = Common.UpgradeUtility.ResourcesGetString(7841)


        FileDialog.Filter = Filter
        FileDialog.FileName = ""
        FileDialog.Title = Common.UpgradeUtility.ResourcesGetString(3246)
        If FileDialog.ShowDialog() = Windows.Forms.DialogResult.Cancel Then
            FileDialog.FileName = ""
        End If
        If FileDialog.FileName <> "" Then
            fnm = FileDialog.FileName
            FileDelete(TEMP_DIR & "LOOP_NC.TXT")
            NC_count = 0
        End If

        If fnm = "" Then
            Lb1.Text = Common.UpgradeUtility.ResourcesGetString(4975)
            Exit Sub
        End If
        Lb1.Text = fnm
        Exit Sub

ERR_STP:
        If Err.Number = 53 Then Resume Next
        ' Error 32755 is treated as a cancel and clears the dialog's file name.
        If Err.Number = 32755 Then
            FileDialog.FileName = ""
            Resume Next
        End If
        i = MsgBox("Fname_In " & Err.Number & ": " & ErrorToString(), MsgBoxStyle.OkOnly, Common.UpgradeUtility.ResourcesGetString(1562))
        Resume Next
    End Sub
    ''' <summary>
    ''' Ldc takes the cd of the DC_TBL entry with the smallest R(0) below 1000, and the first entry
    ''' wins ties; R(0) values of 5, 3, 3 pick the second entry. lay(0) and lay(1) start at 1 and 2.
    ''' They become the last flagged TF_IX index with L_ZOK 2 or 12 respectively, and both are
    ''' passed to SetKASI with 0.
    ''' </summary>
    Private Sub InitEXE()
        Dim i As Short
        Dim j, k As Short

        k = 1000
        For j = 1 To DC_TBL(0).cd
            If k > DC_TBL(j).R(0) Then
                k = CShort(DC_TBL(j).R(0))
                Ldc = DC_TBL(j).cd
            End If
        Next

        lay(0) = 1
        lay(1) = 2
        For i = 1 To 255
            If TF_IX(i).flg = 1 Then
                If TF_IX(i).L_ZOK = 2 Then lay(0) = i
                If TF_IX(i).L_ZOK = 12 Then lay(1) = i
            End If
        Next
        ActiveBaseFile.Tfix.SetKASI(CInt(lay(0)), 0)
        Call ActiveBaseFile.Tfix.SetKASI(CInt(lay(1)), 0)

    End Sub
    ''' <summary>
    ''' Replaces each tab with a space and trims both ends, so leading tabs also disappear. For
    ''' example, a tab, "A", a tab, "B" and a space become "A B". Empty or all-space input returns
    ''' "".
    ''' </summary>
    Public Function Tabsp(ByVal s As String) As String
        Dim i As Integer
        Dim Moji As String
        Dim Fp As String
        Dim Gp As String

        Fp = Trim(s)
        If Fp = "" Then
            Tabsp = ""
            Exit Function
        End If
        Gp = ""
        For i = 1 To Len(Fp)
            Moji = Mid(Fp, i, 1)
            If Moji = vbTab Then
                Gp = Gp & " "
            Else
                Gp = Gp & Moji
            End If
        Next
        Tabsp = Trim(Gp)
    End Function
    ''' <summary>
    ''' Reads only the first line of fnm through file number 1, and the Finally block closes it even
    ''' when LineInput fails. With an empty fnm, Head stays unchanged. Head is that line with tabs
    ''' turned into spaces, and it is the text _SSCommand1_Click splits to get KOSU.
    ''' </summary>
    Private Sub Get_Head()
        Dim chr As String
        Dim buf As String


        If fnm = "" Then Exit Sub
        FileOpen(1, fnm, OpenMode.Input, OpenAccess.Default)
        Try
            chr = LineInput(1)
        Finally
            FileClose(1)
        End Try
        buf = Tabsp(chr)
        Head = buf

        LbHRecode.Text = Head
        ToolTip1.SetToolTip(LbHRecode, Head)
    End Sub

    ''' <summary>
    ''' Button 0 runs the import and button 1 cancels it. A run ends in one of three ways: closing
    ''' the form, loading the next queued file into it, or reaching Esc_STP2 with the panels
    ''' restored.
    ''' </summary>
    Private Sub Cmd2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Cmd2_0.Click, _Cmd2_1.Click
        Dim Fn As Integer
        Dim Fp As String
        Dim fsy As String
        Dim Rtim As Single
        Dim SaveBid As Single

        Dim i, j As Integer
        Dim kr As Integer
        Dim PUB1 As Common.Structures_MODULE.PUB1
        Dim BF As Common.BFIndex_MODULE.BFIndex
        Dim Daburi As Byte
        Dim B_No As Integer
        Dim buf As String
        Dim PID As Integer
        Dim Pp As Integer
        Dim st As Short
        Dim m As Integer
        Dim tno As Integer
        Dim Mh_min As Integer
        Dim mm As Integer
        Dim Msearch As Integer
        Dim bff As Integer
        Dim Moji As String
        Dim Old_Pnm As String
        Dim Old_Rref As String
        Dim bgn As Long
        Dim W2 As String
        Dim W1 As String
        Dim M_Ref As String
        Dim seltxt As String
        Dim yen As Integer
        Dim NC As String
        Dim all_txt() As String
        Dim ss As String
        Dim updata As ArrayList
        Dim mtyp As Byte
        Dim userFilter As String
        Dim No As Short
        Dim VVV As Short
        Dim MntWork As Mount_IN

        Fn = GetSelectedIndex(sender, Cmd2)
        PUB1 = New Common.Structures_MODULE.PUB1
        Call PUB1.Initialize()
        On Error GoTo ERR_STP

        Select Case Fn

            Case 0 '実行
            Case 1
                GoTo Esc_STP
            Case Else
                Exit Sub
        End Select
        ' Asks for confirmation when layers 270 or 271 already hold records (EP past SP), because
        ' the run empties them before placing.
        If TF_IX(270).EP > TF_IX(270).SP Or TF_IX(271).EP > TF_IX(271).SP Then
            If MsgBox(Common.UpgradeUtility.ResourcesGetString(10109) & Chr(13) & Common.UpgradeUtility.ResourcesGetString(10110), MsgBoxStyle.YesNo, Common.UpgradeUtility.ResourcesGetString(5358)) = MsgBoxResult.No Then Exit Sub
        End If

        ' The settings are written to Mount_IN.SYS before validation, so even a run refused below
        ' leaves them for the next Load, in the line order Load reads.
        fsy = SYS_DIR & "Mount_IN.SYS"

        Dim Report1 As New Common.FileUtility.ReportOut(fsy, False)

        If Opt0_1.Checked = True Then buf = "1" Else buf = "0"
        Report1.WriteLine(buf)
        '
        If _Opt4_1.Checked = True Then buf = "1" Else buf = "0"
        Report1.WriteLine(buf)
        '
        If _Opt2_1.Checked = True Then buf = "1" Else buf = "0"
        Report1.WriteLine(buf)
        '
        buf = Trim(Txt1.Text)
        If buf = "" Then buf = "#####"
        Report1.WriteLine(buf)

        For i = 0 To 5
            buf = Trim(Str(Ktbl(i)))
            Report1.WriteLine(buf)
        Next
        If _Opt5_1.Checked = True Then buf = "1" Else buf = "0"
        Report1.WriteLine(buf)

        Report1.Close()

        yen = 0

        ' The reference column is the only one that must be assigned; the other slots may stay 0
        ' and fall back to defaults during parsing.
        If Ktbl(1) = 0 Then
            MsgBox(Common.UpgradeUtility.ResourcesGetString(9017), MsgBoxStyle.OkOnly, Common.UpgradeUtility.ResourcesGetString(1562))
            Exit Sub
        End If

        ' Stops the run when any nonzero column is used by two slots; with Ktbl set to 1, 2, 3, 3,
        ' 6, 0, slots 2 and 3 clash. Zero slots are skipped as the first element, and a later 0
        ' cannot equal a nonzero value.
        Daburi = 0
        For i = 0 To 4
            If Ktbl(i) <> 0 Then
                For j = i + 1 To 5
                    If Ktbl(i) = Ktbl(j) Then Daburi = 1
                Next
            End If
        Next

        If Daburi <> 0 Then
            MsgBox(Common.UpgradeUtility.ResourcesGetString(6573), MsgBoxStyle.OkOnly, Common.UpgradeUtility.ResourcesGetString(1562))
            Exit Sub
        End If
        ' Y is read from the column after X, so no slot may use that column; with X at 3 and the
        ' angle at 4, the run is refused.
        If Ktbl(2) <> 0 Then
            For i = 0 To 5
                If Ktbl(i) = Ktbl(2) + 1 Then Daburi = 1
            Next
        End If
        If Daburi <> 0 Then
            MsgBox(Common.UpgradeUtility.ResourcesGetString(1077), MsgBoxStyle.OkOnly, Common.UpgradeUtility.ResourcesGetString(1562))
            Exit Sub
        End If
        XY_OFF(0) = Val(OFF_X.Text)
        XY_OFF(1) = Val(OFF_Y.Text)
        ' Mount.prm is rewritten from Lb1.Text so that the next Load reopens the same file.
        fsy = Trim(SYS_DIR & "Mount.prm")

        FileDelete(fsy)
        Mnt.FilePath = Lb1.Text


        FileOpen(1, fsy, OpenMode.Binary, OpenAccess.Default)
        FilePut(1, Mnt)
        FileClose(1)

        Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        InitEXE()

        ' A pcnt of -1 means no rows yet. Mntin starts at 1000 entries and grows by another 1000
        ' whenever pcnt passes lengst.
        pcnt = -1
        st = 1000

        Dim lengst As Integer
        lengst = st
        Call DoReDim(Mntin, lengst, False)

        ' fsy is reused from here on to hold the Txt1 text matched against the side column, and
        ' Moji holds the Txt3 text matched against the sixth column.
        fsy = Trim(Txt1.Text)
        Moji = Trim(Txt3.Text)
        If Opt4(0).Checked = True Then
            buf = ","
        Else
            buf = " "
        End If
        ' When neither Opt2 option is set, Opt2(0) is chosen, and that choice treats the first
        ' line as data.
        If Opt2(0).Checked = True Or Opt2(1).Checked = True Then
        Else
            Opt2(0).Checked = True
        End If

        ' mtyp sets the side for every row when no side column is assigned: Opt5(0) gives side 1,
        ' otherwise side 2.
        If Opt5(0).Checked = True Then
            mtyp = 0
        Else
            mtyp = 1
        End If
        ' Clears both placement layers' flags and calls TFDT_SOU_set for each before the file is
        ' read.
        For i = 270 To 271
            ActiveBoardFile.Tfix.Setflg(i, 0)
            ActiveBoardFile.TFDT_SOU_set(i)
        Next i

        seltxt = ""
        ' The first line is read up front; with Opt2(0) it is parsed as data, otherwise it is
        ' skipped as a header.
        FileOpen(1, fnm, OpenMode.Input, OpenAccess.Default)
        W2 = LineInput(1)
        If Opt2(0).Checked = True Then GoTo LineOff2
        GoTo LineOff

LineOn2:
        W2 = LineInput(1)
        ' Blank lines are skipped, and so is any line without the delimiter.
        If W2 = "" Then GoTo LineOff
LineOff2:
        W2 = Tabsp(W2)
        If InStr(W2, buf) < 1 Then GoTo LineOff

        ' pcnt is advanced before the row is filled. An error 5 while parsing is handled at
        ' ERR_STP, which steps pcnt back and moves on to the next line.
        pcnt = pcnt + 1

        If pcnt > lengst Then
            lengst = lengst + st
            Call DoReDim(Mntin, lengst, True)
        End If
        If InStr(W2, buf) >= 1 Then
                    j = Ktbl(0)
                    ' Without a part-name column, every row gets the part name "NONE".
                    If j = 0 Then
                        Old_Pnm = "NONE"
                    Else
                        Old_Pnm = GET_Item(j, W2, buf)

                        ' Removes one double quote from each end when the value is longer than one
                        ' character, so a quoted "C1" becomes C1 while a lone quote mark stays.
                        If Len(Old_Pnm) > 1 And Strings.Left(Old_Pnm, 1) = Chr(34) Then
                            Old_Pnm = Strings.Right(Old_Pnm, Len(Old_Pnm) - 1)
                        End If
                        If Len(Old_Pnm) > 1 And Strings.Right(Old_Pnm, 1) = Chr(34) Then
                            Old_Pnm = Strings.Left(Old_Pnm, Len(Old_Pnm) - 1)
                        End If
                    End If
                    Mntin(pcnt).Pname = Old_Pnm
                    j = Ktbl(1)
                    Old_Pnm = GET_Item(j, W2, buf)
                    If Len(Old_Pnm) > 1 And Strings.Left(Old_Pnm, 1) = Chr(34) Then
                        Old_Pnm = Strings.Right(Old_Pnm, Len(Old_Pnm) - 1)
                    End If
                    If Len(Old_Pnm) > 1 And Strings.Right(Old_Pnm, 1) = Chr(34) Then
                        Old_Pnm = Strings.Left(Old_Pnm, Len(Old_Pnm) - 1)
                    End If
                    ' Empty references get the generated names "#1", "#2" and so on, numbered by
                    ' yen across the whole file.
                    If Old_Pnm = "" Then
                        yen = yen + 1
                        Old_Pnm = "#" & Trim(Str(yen))
                    End If
                    ' References longer than 15 characters, the width of Rref, are collected in
                    ' seltxt; after parsing they stop the run with a report.
                    If Len(Old_Pnm) > 15 Then
                        seltxt = seltxt & Old_Pnm & " "
                    End If
                    Mntin(pcnt).Rref = Old_Pnm
                    ' Without an X column, every row sits at 0,0 before the TF_IX(278) shift
                    ' below.
                    If Ktbl(2) = 0 Then
                        Mntin(pcnt).Pxy(0) = 0.0
                        Mntin(pcnt).Pxy(1) = 0.0
                    Else
                        j = Ktbl(2)
                        Old_Pnm = GET_Item(j, W2, buf)
                        If Len(Old_Pnm) > 1 And Strings.Left(Old_Pnm, 1) = Chr(34) Then
                            Old_Pnm = Strings.Right(Old_Pnm, Len(Old_Pnm) - 1)
                        End If
                        If Len(Old_Pnm) > 1 And Strings.Right(Old_Pnm, 1) = Chr(34) Then
                            Old_Pnm = Strings.Left(Old_Pnm, Len(Old_Pnm) - 1)
                        End If
                        ' The XY_OFF offsets from OFF_X and OFF_Y are added, then TF_IX(278).KGX
                        ' and KGY; a file X of 10 with an offset of 5 and a KGX of 2 gives 17.
                        Mntin(pcnt).Pxy(0) = Val(Old_Pnm) + XY_OFF(0)
                        j = Ktbl(2) + 1
                        Old_Pnm = GET_Item(j, W2, buf)
                        If Len(Old_Pnm) > 1 And Strings.Left(Old_Pnm, 1) = Chr(34) Then
                            Old_Pnm = Strings.Right(Old_Pnm, Len(Old_Pnm) - 1)
                        End If
                        If Len(Old_Pnm) > 1 And Strings.Right(Old_Pnm, 1) = Chr(34) Then
                            Old_Pnm = Strings.Left(Old_Pnm, Len(Old_Pnm) - 1)
                        End If
                        Mntin(pcnt).Pxy(1) = Val(Old_Pnm) + XY_OFF(1)
                    End If

                    Mntin(pcnt).Pxy(0) += TF_IX(278).KGX
                    Mntin(pcnt).Pxy(1) += TF_IX(278).KGY

                    If Ktbl(3) = 0 Then
                        Mntin(pcnt).Pang = 0.0
                    Else
                        j = Ktbl(3)
                        Old_Pnm = GET_Item(j, W2, buf)
                        If Len(Old_Pnm) > 1 And Strings.Left(Old_Pnm, 1) = Chr(34) Then
                            Old_Pnm = Strings.Right(Old_Pnm, Len(Old_Pnm) - 1)
                        End If
                        If Len(Old_Pnm) > 1 And Strings.Right(Old_Pnm, 1) = Chr(34) Then
                            Old_Pnm = Strings.Left(Old_Pnm, Len(Old_Pnm) - 1)
                        End If
                        Mntin(pcnt).Pang = Val(Old_Pnm)

                    End If

                    ' The side becomes 1 or 2, and with no side column mtyp decides. With Txt1
                    ' empty, side 2 is chosen when the field's first character is "B", "b", "1",
                    ' "S", "s" or resource text 3738. With Txt1 set, only a field exactly equal to
                    ' it gives side 2, so Txt1 "BOT" makes "BOT" side 2 and "BOTTOM" side 1.
                    If Ktbl(4) = 0 Then
                        If mtyp <> 0 Then
                            Mntin(pcnt).Pmen = CShort("2")
                        Else
                            Mntin(pcnt).Pmen = CShort("1")
                        End If
                    Else
                        j = Ktbl(4)
                        Old_Pnm = GET_Item(j, W2, buf)
                        M_Ref = Old_Pnm
                        Old_Pnm = Strings.Left(Old_Pnm, 1)
                        If fsy = "" Then
                            If Old_Pnm = Common.UpgradeUtility.ResourcesGetString(3738) Or Old_Pnm = "B" Or Old_Pnm = "b" Or Old_Pnm = "1" Or Old_Pnm = "S" Or Old_Pnm = "s" Then
                                Old_Pnm = "2"
                            Else
                                Old_Pnm = "1"
                            End If
                        Else
                            If M_Ref = fsy Then
                                Old_Pnm = "2"
                            Else
                                Old_Pnm = "1"
                            End If
                        End If
                        Mntin(pcnt).Pmen = CShort(Old_Pnm)
                    End If
                    ' smd is 1 when the sixth column is unused; otherwise it is 1 only when the
                    ' field equals the Txt3 text.
                    If Ktbl(5) = 0 Then
                        Mntin(pcnt).smd = 1
                    Else
                        Mntin(pcnt).smd = 0
                        j = Ktbl(5)
                        Old_Pnm = GET_Item(j, W2, buf)
                        If Old_Pnm = Moji Then
                            Mntin(pcnt).smd = 1
                        End If
                    End If
        End If
LineOff:
        ' EOF decides whether another line follows; at the end of the file, control drops through
        ' to LineOn, which closes it.
        If EOF(1) <> True Then GoTo LineOn2

LineOn:
        FileClose(1)
        ' When no row was parsed, the run ends at Esc_STP2 and any LOOP_NC.TXT queue is left in
        ' place.
        If pcnt = -1 Then
            MsgBox(Common.UpgradeUtility.ResourcesGetString(2106), MsgBoxStyle.OkOnly, Common.UpgradeUtility.ResourcesGetString(1562))
            GoTo Esc_STP2
        End If
        ' Overlong references are written to error.txt one per line, under a heading with the file
        ' name, and shown with REPORT.exe. The run stops either way, and a Shell result of 0 adds
        ' another message.
        If seltxt <> "" Then
            Cursor.Current = System.Windows.Forms.Cursors.Default
            MsgBox(Common.UpgradeUtility.ResourcesGetString(3826), MsgBoxStyle.OkOnly, Common.UpgradeUtility.ResourcesGetString(1562))
            '
            M_Ref = TEMP_DIR & "error.txt"
            FileDelete(M_Ref)
            FileOpen(1, M_Ref, OpenMode.Output, OpenAccess.Default)
            PrintLine(1, Common.UpgradeUtility.ResourcesGetString(144) & fnm)
            PrintLine(1, " ")
            seltxt = Trim(seltxt)
subsp3:
            i = InStr(1, seltxt, " ")
            If i > 0 Then
                W2 = Strings.Left(seltxt, i - 1)
                seltxt = Strings.Right(seltxt, Len(seltxt) - i)
                PrintLine(1, " " & W2)
                GoTo subsp3
            End If
            PrintLine(1, " " & seltxt)
            '
            FileClose(1)
            W2 = Chr(34) & M_Ref & Chr(34)
            i = Shell(EXE_DIR & "\REPORT.exe " & W2, AppWinStyle.NormalFocus)
            If i = 0 Then
                MsgBox(Common.UpgradeUtility.ResourcesGetString(2827) & W2 & Common.UpgradeUtility.ResourcesGetString(411), , Common.UpgradeUtility.ResourcesGetString(5971))
                GoTo Esc_STP2
            End If
            GoTo Esc_STP2
        End If

        ' Shrinks Mntin to exactly pcnt + 1 rows so that the sorts and loops below can run up to
        ' pcnt.
        ReDim Preserve Mntin(pcnt)
        W2 = ""
        M_Ref = ""
        If pcnt > 0 Then
            m = pcnt
SORT_REF:
            ' Comb sort by Rref: the gap starts at pcnt and is divided by 1.3 and truncated on
            ' each pass, never going below 1, and passes repeat until one at gap 1 makes no swap.
            ' For a pcnt of 9, the gaps run 6, 4, 3, 2, 1, then stay at 1 until sorted.
            m = CInt(Int(m / 1.3))
            If m < 1 Then m = 1
            bff = 0
            Mh_min = pcnt - m
            For i = 0 To Mh_min
                j = i + m
                If Mntin(i).Rref > Mntin(j).Rref Then
                    MntWork = Mntin(i)
                    Mntin(i) = Mntin(j)
                    Mntin(j) = MntWork
                    bff = bff + 1
                End If
            Next i
            If bff <> 0 Or m <> 1 Then GoTo SORT_REF

            ' With equal references now adjacent, each duplicated reference is listed once; M_Ref
            ' remembers the previous one, so C1, C1, C1 adds C1 only once.
            For i = 0 To pcnt - 1
                If Mntin(i).Rref = Mntin(i + 1).Rref And Not (M_Ref = Mntin(i).Rref) Then
                    W2 = W2 & Trim(Mntin(i).Rref) & " "
                End If
                M_Ref = Mntin(i).Rref
            Next i
        End If
        If W2 <> "" Then
            Cursor.Current = System.Windows.Forms.Cursors.Default
            ' Any answer other than Yes writes the duplicate list to error.txt, opens it with Wpad
            ' and leaves the form open; Yes keeps the duplicates and continues.
            If MsgBox(Common.UpgradeUtility.ResourcesGetString(3586) & Chr(13) & Common.UpgradeUtility.ResourcesGetString(4368), MsgBoxStyle.YesNo, Common.UpgradeUtility.ResourcesGetString(5360)) <> MsgBoxResult.Yes Then
                M_Ref = TEMP_DIR & "error.txt"
                FileDelete(M_Ref)
                FileOpen(1, M_Ref, OpenMode.Output, OpenAccess.Default)
                PrintLine(1, Common.UpgradeUtility.ResourcesGetString(143) & fnm)
                PrintLine(1, " ")
                PrintLine(1, " " & W2)
                FileClose(1)
                Wpad(M_Ref)
                Exit Sub
            End If
        End If

        ' Opt1(0) skips the check against references already on layers 270 and 271.
        If Opt1(0).Checked = True Then GoTo subsp
        seltxt = ""
        W2 = ""
        For i = 270 To 271

            bgn = TF_IX(i).SP
MinX:
            If bgn >= TF_IX(i).EP Then GoTo MinX9

            ' Walks each layer's records from SP up to EP. Records with flg 0 are passed over, and
            ' for IID 9 the walk continues at the index in R(0) instead of the next record.
            Select Case TF_DT(bgn).flg

                Case 0

                Case Else

                    Select Case TF_DT(bgn).IID

                        Case 9 'subパターン


                            bgn = TF_DT(bgn).R(0)

                            GoTo MinX
                        Case Else

                            ' The stored reference is read from PUB1.c up to the first 0 byte, at
                            ' most 64 characters, and any row with the same trimmed Rref is noted.
                            Call GETFIELD_TFDT(TF_DT(bgn), PUB1)
                            M_Ref = ""
                            For j = 0 To 63
                                If PUB1.c(j) = 0 Then Exit For
                                M_Ref = M_Ref & Chr(PUB1.c(j))

                            Next

                            For j = 0 To pcnt

                                If Trim(Mntin(j).Rref) = M_Ref Then
                                    seltxt = seltxt & M_Ref & " "

                                End If
                            Next

                    End Select
            End Select

            bgn += 1
            GoTo MinX
MinX9:
        Next
        ' Matches are only reported in error.txt through Wpad; the run carries on to placement.
        If seltxt <> "" Then
            Cursor.Current = System.Windows.Forms.Cursors.Default
            MsgBox(Common.UpgradeUtility.ResourcesGetString(3585), MsgBoxStyle.OkOnly, Common.UpgradeUtility.ResourcesGetString(1562))
            '
            M_Ref = TEMP_DIR & "error.txt"
            FileDelete(M_Ref)
            FileOpen(1, M_Ref, OpenMode.Output, OpenAccess.Default)
            PrintLine(1, Common.UpgradeUtility.ResourcesGetString(143) & fnm)
            PrintLine(1, " ")
            PrintLine(1, " " & seltxt)
            '
            FileClose(1)
            Call Wpad(M_Ref)

        End If
subsp:

SORT_PRT_NUM:
        '
        If pcnt > 0 Then
            m = pcnt
SORT_KAI:

            m = CInt(Int(m / 1.3))
            If m < 1 Then m = 1
            bff = 0
            Mh_min = pcnt - m

            For i = 0 To Mh_min
                j = i + m
                If Mntin(i).Pname > Mntin(j).Pname Then
                    MntWork = Mntin(i)
                    Mntin(i) = Mntin(j)
                    Mntin(j) = MntWork
                    bff = bff + 1
                End If

            Next i
            If bff <> 0 Or m <> 1 Then GoTo SORT_KAI
        End If

        B_No = 0

        ' New part numbers continue after the highest B_NO among the flagged entries below
        ' BF_IX(0).SP(0); with existing numbers 3 and 7, the first new part gets 8.
        For i = 1 To BF_IX(0).SP(0) - 1
            If BF_IX(i).flg <> 0 Then
                If BF_IX(i).B_NO > B_No Then B_No = BF_IX(i).B_NO
            End If
        Next i
        B_No = B_No + 1

        W2 = ""
        M_Ref = ""
        PIXcnt = 0
        For i = 0 To pcnt
            ' Consecutive rows with the same part name reuse the Pix entry made for the first of
            ' them.
            If W2 = Trim(Mntin(i).Pname) Then
            Else
                W2 = Trim(Mntin(i).Pname)
                For Msearch = 1 To BF_IX(0).SP(0) - 1

                    If BF_IX(Msearch).flg = 0 Then
                    Else
                        W1 = ""
                        ' Part names in BF_IX are byte arrays of at most 50 characters ending in a
                        ' 0 byte; a match records the existing index and skips creating a new
                        ' entry.
                        For mm = 0 To 49
                            If BF_IX(Msearch).B_NM(mm) = 0 Then Exit For
                            W1 = W1 & Chr(BF_IX(Msearch).B_NM(mm))
                        Next mm
                        If W2 = W1 Then
                            Pix(PIXcnt).Pname = W1
                            Pix(PIXcnt).PRTix = Msearch
                            PIXcnt = PIXcnt + 1
                            GoTo apoo8
                        End If
                    End If

                Next Msearch
                W1 = W2

                M_Ref = M_Ref & W2 & " "
                '
                With BF_IX(0)
                    ' An unknown name gets a new entry at the next free index, BF_IX(0).SP(0). The
                    ' table is enlarged to that index plus 4, and the entry is filled with
                    ' defaults and the name bytes and stored with SetAt. SetSP then moves the next
                    ' free index on by one.
                    Msearch = .SP(0)

                End With

                Call ActiveBoardFile.Bfix.ReDimDatas(True, Msearch + 4)

                BF = BF_IX(Msearch)
                With BF
                    .B_NO = B_No
                    .flg = 1
                    .IID = 102
                    .BTYP = 1
                    .HFLG = 1
                    .x1(0) = -1.0
                    .y1(0) = -1.0
                    .x2(0) = 1.0
                    .y2(0) = 1.0
                    .x1(1) = -1.0
                    .y1(1) = -1.0
                    .x2(1) = 1.0
                    .y2(1) = 1.0
                    .YMD1(0) = 48
                    .YMD1(1) = 0
                    .YMD2(0) = 48
                    .YMD2(1) = 0
                    .h = 0.0#
                    .BZ = 0
                    .TNO = 0

                    .B_NO = B_No
                    ' B_No is incremented so the next new part in this run gets the following
                    ' number.
                    B_No = B_No + 1

                    .mx(0) = 0.0
                    .my_Renamed(0) = 0.0
                    .mx(1) = 0.0
                    .my_Renamed(1) = 0.0
                    .GT(0) = 0
                    .VT(0) = 0
                    For tno = 0 To Len(W1) - 1
                        .B_NM(tno) = Asc(Mid(W1, tno + 1, 1))
                    Next
                    '
                    .B_NM(tno) = 0

                    bgn = BF_IX(0).EP(0)
                    .SP(0) = bgn
                    .EP(0) = bgn + 1
                    .SP(0) = -1
                    .EP(0) = -1
                    .SP(1) = -1
                    .EP(1) = -1
                    ActiveBaseFile.Bfix.SetAt(Msearch, BF)

                End With

                Call ActiveBoardFile.Bfix.SetSP(0, 0, Msearch + 1)
                Pix(PIXcnt).Pname = W1
                Pix(PIXcnt).PRTix = Msearch
                PIXcnt = PIXcnt + 1
            End If

apoo8:
        Next i

        ' bid(0) and MENU_code are saved and overridden while placing, and both are restored after
        ' the loop.
        SaveBid = DD_Data_MODULE.bid(0)
        DD_Data_MODULE.bid(0) = 0

        PID = MENU_code
        MENU_code = 49
        ' Setting EP to SP empties layers 270 and 271, so the records from Play_Set replace
        ' whatever they held.
        For i = 270 To 271
            With TF_IX(i)
                ActiveBoardFile.Tfix.SetEP(i, .SP)
            End With
        Next
        '
        For Pp = 0 To pcnt
            M_Ref = Trim(Mntin(Pp).Pname)
            ' Finds the Pix entry for the row's part name and makes its BF_IX index current for
            ' Play_Set.
            For j = 0 To PIXcnt - 1
                If M_Ref = Trim(Pix(j).Pname) Then Exit For
            Next
            NOW_BF_NO = Pix(j).PRTix

            Old_Rref = Trim(Mntin(Pp).Rref)
            Rtim = Mntin(Pp).Pang
            ' Pmen 1 or 2 becomes B_HYOURI_SW 0 or 1. Negative angles are raised by 360, and side
            ' 2 angles are mirrored, so -90 on side 2 becomes 270 and then 90.
            B_HYOURI_SW = CShort(Mntin(Pp).Pmen - 1)
            If Rtim < 0.0 Then Rtim = Rtim + 360.0
            If B_HYOURI_SW <> 0 Then
                Rtim = Ura_Ang(Rtim)
            End If
            Dim Tx_X As Double
            Dim Tx_Y As Double
            Tx_X = Mntin(Pp).Pxy(0)
            Tx_Y = Mntin(Pp).Pxy(1)
            DRAG_FF_SW = 0
            DRAG_FF_ZSW = 0
            SEL_ORG_SW = 0
            Call Play_Set(Tx_X, Tx_Y, Old_Rref, Rtim) '' 通常の部品配置      

        Next Pp
        '
        MENU_code = PID

        DD_Data_MODULE.bid(0) = SaveBid
        NC = ChangeExtention(DataSetLibrary.FilePackage.FileLyoutModule.B_FILE_NAME, "MNT")
        ' When an MNT file bigger than one PcolTbl record exists and PcolTbl has entries,
        ' MAKE_PartS_COL(1) is called. Otherwise the file is deleted and MAKE_PartS_COL(0) is
        ' called.
        If GetFileSize(NC) > Len(PcolTbl(0)) And PcolTbl(0).col > 0 Then
            MAKE_PartS_COL(1)
        Else
            FileDelete(NC)
            MAKE_PartS_COL(0)
        End If
        ' Each PcolTbl entry takes smd from the first row with the same part name; entries without
        ' a matching row keep their value.
        For i = 1 To PcolTbl(0).col
            W2 = Trim(PcolTbl(i).pnm)
            For j = 0 To pcnt
                If W2 = Trim(Mntin(j).Pname) Then
                    PcolTbl(i).PSYU = Mntin(j).smd
                    Exit For
                End If
            Next
        Next

        Cursor.Current = System.Windows.Forms.Cursors.Default

        ' Reports pcnt + 1, the number of rows placed.
        MsgBox(Trim(Str(pcnt + 1)) & Common.UpgradeUtility.ResourcesGetString(3198), MsgBoxStyle.OkOnly, Common.UpgradeUtility.ResourcesGetString(5357))
        '
        MENU_code = 999
        MSG_DISP(MENU_code)
        MENU_NAME_DISP()
        SET_MIN_MAX()

        If LDL_Check(DataSetLibrary.FilePackage.LDL_Type.LDL_MOUNTER) = 0 Then
            MIRACLE_1.VLP_SubPanel.Height = 58
        End If

        MIRACLE_1._lay_list.Checked = True
        MIRACLE_1._lay_normal.Checked = False
        MIRACLE_1._lay_lay.Checked = False
        Junction = 1

        MIRACLE_1.yoko.Visible = True
        MIRACLE_1.ViewLayerPanel.Visible = False

        ' Every SOU layer listed in SOU_NO_TOU gets SetKASI 0 and SOU_DISP_NO 1 before the redraw.
        For i = 1 To DataSetLibrary.FilePackage.FileLyoutModule.SOU_NO_MAX
            Dim p As Short
            p = DataSetLibrary.FilePackage.FileLyoutModule.SOU_NO_TOU(i)
            ActiveBoardFile.Tfix.SetKASI(p, 0)
            SOU_DISP_NO(i) = 1
        Next

        DataSetLibrary.FilePackage.BoadFileModule.TFDT_UPDATE_SW(0) = 1

        REDRAW_WIN()

        NC = CType(TEMP_DIR & "LOOP_NC.TXT", String)

        ' One queued file has now been used. While more remain, LOOP_NC.TXT is rebuilt in
        ' LOOP_NC.TXT2 with the new count and the remaining entries, then renamed over the old
        ' file. For example, a file with "3", "2,a", "2,b", "2,c" becomes " 2", "2,b", "2,c".
        NC_count = CShort(NC_count - 1)
        If NC_count > 0 Then
            Fp = CType(TEMP_DIR & "LOOP_NC.TXT2", String)
            FileDelete(Fp)

            all_txt = ReportALReader(NC)
            updata = New ArrayList
            updata.Clear()
            updata.Add(Str(NC_count))

            For i = 2 To NC_count + 1
                ss = all_txt(i)
                If i = 2 Then buf = ss
                updata.Add(ss)
            Next

            ReportWriter(Fp, updata)

            FileDelete(NC)
            RenameFile(Fp, NC)

            ' A next entry starting with "2" is loaded as the new data file once its first two
            ' characters are cut. The form then stays open with the option panels showing for the
            ' next run; any other entry ends the queue.
            If Strings.Left(buf, 1) = "2" Then
                ss = Strings.Right(buf, Len(buf) - 2)
                fnm = Trim(ss)
                Get_Head()
                ToolTip1.SetToolTip(Lb1, ss)
                Lb1.Text = ss
                MsgBox(Common.UpgradeUtility.ResourcesGetString(9486), , Common.UpgradeUtility.ResourcesGetString(5358))

                F0.Visible = True
                F1.Visible = True
                F4.Visible = True
                F2.Visible = False
                Exit Sub
            Else
                NC_count = 0
                FileDelete(NC)
            End If

        Else
            FileDelete(NC)
        End If

        ' With bit 64 of PayViewer set, four view-layer presets are added once, unless one already
        ' carries the name from resource 253. The first preset hides every layer, the second shows
        ' all but 40 and 60, the third all but 40 and the fourth all but 60. Each also gets a row
        ' in both MIRACLE_1 lists, and PutVswFile saves them.
        If (PayViewer And 64) <> 0 Then

            VVV = 1
            For i = 1 To DataSetLibrary.FilePackage.FileLyoutModule.Vlay(0).LayOn(0)
                W2 = Trim(Common.UpgradeUtility.ResourcesGetString(253))
                If DataSetLibrary.FilePackage.FileLyoutModule.Vlay(i).Pname = W2 Then
                    VVV = 0
                    Exit For
                End If
            Next

            If VVV <> 0 Then
                For kr = 0 To 3
                    No = DataSetLibrary.FilePackage.FileLyoutModule.Vlay(0).LayOn(0) + 1
                    ActiveBoardFile.Vlay.ReDimDatas(True, No)
                    DataSetLibrary.FilePackage.FileLyoutModule.Vlay(0).LayOn(0) = CByte(No)
                    If kr = 0 Then
                        For j = 1 To 255
                            DataSetLibrary.FilePackage.FileLyoutModule.Vlay(No).LayOn(j) = 0
                        Next
                    Else
                        For j = 1 To 255
                            DataSetLibrary.FilePackage.FileLyoutModule.Vlay(No).LayOn(j) = 1
                        Next
                    End If
                    If kr = 1 Or kr = 2 Then DataSetLibrary.FilePackage.FileLyoutModule.Vlay(No).LayOn(40) = 0
                    If kr = 1 Or kr = 3 Then DataSetLibrary.FilePackage.FileLyoutModule.Vlay(No).LayOn(60) = 0
                    If kr = 0 Then userFilter = Common.UpgradeUtility.ResourcesGetString(3321)
                    If kr = 1 Then userFilter = Common.UpgradeUtility.ResourcesGetString(253)
                    If kr = 2 Then userFilter = Common.UpgradeUtility.ResourcesGetString(6159)
                    If kr = 3 Then userFilter = Common.UpgradeUtility.ResourcesGetString(501)
                    DataSetLibrary.FilePackage.FileLyoutModule.Vlay(No).Pname = userFilter
                    ' 表示画面に反映
                    MIRACLE_1.LayerList.Items.Add(New System.Windows.Forms.ListViewItem(New String() {CStr(MIRACLE_1.LayerList.Items.Count), CStr(0), "Color"}))
                    MIRACLE_1.lstViewLay.Items.Add(DataSetLibrary.FilePackage.FileLyoutModule.Vlay(No).Pname)
                Next
                Call PutVswFile()
            End If

        End If

        Me.Close()
        REDRAW_WIN()

        Exit Sub

' Esc_STP is the cancel path and also clears the queue; Esc_STP2 only restores the panels and the
' cursor.
Esc_STP:
        NC_count = 0
        FileDelete(TEMP_DIR & "LOOP_NC.TXT")
Esc_STP2:
        Cursor.Current = System.Windows.Forms.Cursors.Default
        F0.Visible = True
        F1.Visible = True
        F4.Visible = False
        F2.Visible = False

        Exit Sub
ERR_STP:
        ' Error 5 while parsing drops the current row and resumes at LineOff with the next line,
        ' without letting pcnt go below 0. Error 62 (input past end of file) resumes at LineOn to
        ' close the file, and error 53 resumes at the next statement. Any other error is reported
        ' and execution continues.
        If Err.Number = 5 Then
            pcnt = pcnt - 1
            If pcnt < 0 Then pcnt = 0
            Resume LineOff
        End If
        If Err.Number = 53 Then Resume Next
        If Err.Number = 62 Then Resume LineOn
        Cursor.Current = System.Windows.Forms.Cursors.Default
        MsgBox("Cmd2 " & Str(Err.Number) & ": " & ErrorToString(), MsgBoxStyle.OkOnly, Common.UpgradeUtility.ResourcesGetString(1562))
        Resume Next

    End Sub

    ''' <summary>
    ''' Returns the trimmed Nth field of st, counting from 1, or "" when N exceeds KOSU or the line
    ''' has fewer than N fields. Leading spaces of each remainder are trimmed, which matches the
    ''' header count. For example, "A,B,C" with N 2 gives "B" and with N 3 gives "C", while "A,,C"
    ''' with N 2 gives "".
    ''' </summary>
    Private Function GET_Item(ByVal N As Integer, ByVal st As String, ByVal Trm As String) As String
        Dim OP, i As Integer
        Dim fp As String
        Dim ss As String
        fp = ""
        If N > KOSU Then
            GET_Item = ""
            Exit Function
        End If
        ss = st
        For i = 0 To KOSU - 1
            OP = InStr(ss, Trm)

            If OP > 0 Then
                If OP = 1 Then
                    fp = ""
                Else
                    fp = Strings.Left(ss, OP - 1)
                End If
                '
                If Len(ss) = OP Then
                    ss = ""
                Else
                    ss = Strings.Right(ss, Len(ss) - OP)
                End If
            Else
                fp = ss
                If i < N - 1 Then
                    fp = ""
                    Exit For
                End If
            End If
            If i = N - 1 Then Exit For
            ss = Trim(ss)
        Next i

        GET_Item = Trim(fp)
    End Function

End Class
