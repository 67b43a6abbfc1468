' Sets up the hole table and drawing lists of the print form. DTableSet builds the hole data and
' chooses between part panels (MK0, scrolled by V01) and lettered mark rows (MK1/MK2) through
' MARK_SW. In part mode, MARK_BH_PARA_GET links hole types to parts in DCD_to_BP before
' HOLE_TBL_LABEL_SET fills the rows, which is why DTableSet calls it first. BP_TBL_SET reads the
' part list into BP_TBL, sorted by name, and HoleThrGet gathers the distinct from/to layer pairs
' into HoleThr. The layer and drawing lists mirror one-based arrays, and IsInitialize mutes check
' events while the drawing list is refilled.
Imports Common
Imports Common.UpgradeUtility
Imports Common.FileUtility
Imports Common.StringUtility
Imports Common.Declare_Nclstd
Imports Common.BFIndex_MODULE
Imports DataSetLibrary
Imports DataSetLibrary.FilePackage.BoadFileModule
Imports cad_main有償版.DD_Data_MODULE

Partial Public Class Print_Proc
    Inherits System.Windows.Forms.Form

#Region "初期時パネルテーブルセット"
    Private Sub DTableSet()
        FilePackage.FileLyoutModule.MENU_code = 9 '軒図フラグ
        ' With wx(10) = 8 the first HoleThr pair supplies the from/to range and the table is built
        ' with mode 1; otherwise the range comes from FR_TO.
        If wx(10) = 8 Then
            wx(22) = HoleThr(0, 1)
            wy(22) = HoleThr(1, 1)
            Call HOLE_DATA_TBL_SET(0, 1)
        Else
            wx(22) = FR_TO(0)
            wy(22) = FR_TO(1)
            Call HOLE_DATA_TBL_SET(0, 0)
        End If
        'パネル設定
        ReDim MTYP(HoleSetTbl(0).DCD + 7)    'Thr 7 to cnt
        ReDim MCOL(HoleSetTbl(0).DCD + 7)    'Thr 7 to cnt
        ' With no hole types there is nothing to print, so the form shows a message and closes,
        ' and Return stops the rest of the setup.
        If HoleSetTbl(0).DCD = 0 Then
            MsgBox(ResourcesGetString(7311))
            Close()
            Return
        End If
        ' Parameters come from a file with the board file's name and an HPR extension.
        Call ParaRead(ChangeExtention(FilePackage.FileLyoutModule.B_FILE_NAME, "HPR"), 1)
        If FilePackage.FileLyoutModule.License.MODELNO = 0 Then MARK_SW = 0
        Call Me.BP_TBL_SET() '部品テーブル

        ' Part mode needs at least one part and MARK_SW = 0; otherwise the form falls back to mark
        ' mode and forces MARK_SW to 1, so later calls take the mark path. FromOle(&HFFFF) is
        ' yellow and marks the active mode button.
        If BP_TBL(0) > 0 And MARK_SW = 0 Then
            Call MARK_BH_VISIBLE()
            M_SYU(0).BackColor = ColorTranslator.FromOle(&HFFFF)
        Else
            RND_F.Width = 219
            Call MARK_VISIBLE()
            MARK_SW = 1
            M_SYU(1).BackColor = ColorTranslator.FromOle(&HFFFF)
        End If
        ' Centres the form vertically over MIRACLE_1.
        Me.Top = MIRACLE_1.Top + (MIRACLE_1.Height - Me.Height) / 2
        If BP_TBL(0) = 0 Then M_SYU(0).Enabled = False

        If MARK_SW = 0 Then Call MARK_BH_PARA_GET()
        Call HOLE_TBL_LABEL_SET()
        Call DispLayout() 'レイアウト表示
    End Sub
#End Region

    ''' <summary>
    ''' Shows only the MK0 part panel to the right of the layout picture and fits the form around
    ''' it.
    ''' </summary>
    Private Sub MARK_BH_VISIBLE()
        Call DISP_BH_to_IM9(0, 0.0, Nothing)
        MK1.Visible = False
        MK2.Visible = False
        MK0.Top = picLayout.Top
        MK0.Left = picLayout.Right + 8
        MK01.Top = MK0.Top
        MK01.Left = MK0.Right + 8
        MK01.Visible = False
        MK0.Visible = True
        ' Five part panels are visible at once, so the scrollbar appears only beyond five. A
        ' WinForms scrollbar reaches at most Maximum - LargeChange + 1, so its top value is
        ' BP_TBL(0) - 4; with 8 parts, values 1 to 4 show parts 1-5 through 4-8. V01_SKIP_SW stops
        ' V01_Change from reacting while these values are set.
        If BP_TBL(0) > 5 Then
            V01_SKIP_SW = 1
            V01.Minimum = 1
            V01.Maximum = BP_TBL(0) - 4 + V01.LargeChange - 1
            V01.Value = 1
            V01_SKIP_SW = 0
            V01.Visible = True
        Else
            V01.Visible = False
        End If
        ' Adds the window border (outer size minus client size) to the client extent wanted, so
        ' MK0 ends 8 pixels inside the edge.
        Me.Height = Me.Height - Me.ClientRectangle.Height + MK0.Bottom + 8
        Me.Width = MK0.Right + 8 + Me.Width - Me.ClientRectangle.Width
    End Sub

    ''' <summary>
    ''' Shows MK1 beside the layout, with MK2 bottom-aligned to its right, and fits the form around
    ''' them.
    ''' </summary>
    Private Sub MARK_VISIBLE()
        MK01.Visible = False
        MK0.Visible = False
        MK1.Top = picLayout.Top - 8
        MK1.Left = picLayout.Right + 8
        MK2.Top = MK1.Bottom - MK2.Height
        MK2.Left = MK1.Right + 8
        MK1.Visible = True
        Me.Height = Me.Height - Me.ClientRectangle.Height + picLayout.Bottom + 8
        Me.Width = MK1.Right + 8 + Me.Width - Me.ClientRectangle.Width
    End Sub

    Private Sub CurrentIM0Panel_Clear()
        For i As Integer = 0 To 4
            CurrentIM0Panel(i) = New CurrentItem
        Next
    End Sub

    Private Sub CurrentIMPanel_Clear()
        For i As Integer = 0 To 4
            CurrentIMPanel(i) = New CurrentItem
        Next
    End Sub

    Private Sub IMPanel_Refresh()
        For i As Integer = 0 To 4
            IM(i).Refresh()
        Next
    End Sub


    ''' <summary>
    ''' Panel i shows part number Spt + i. Slots whose BP_TBL entry is 0 stay cleared, and N01 shows
    ''' each part's list position.
    ''' </summary>
    Private Sub V01_Change(ByVal newScrollValue As Integer)
        Dim k As Integer, Spt As Integer
        If V01_SKIP_SW = 1 Then Exit Sub 'change呼び出し中
        ' Clears selection borders, since the panels now show different parts.
        For i As Integer = 0 To 4
            IM0(i).BorderStyle = BorderStyle.None
        Next
        Spt = newScrollValue
        Call CurrentIM0Panel_Clear()
        For i As Integer = 0 To 4
            k = Spt + i
            If BP_TBL(k) > 0 Then
                CurrentIM0Panel(i) = New CurrentItem(i, BP_TBL(k))
                IM0(i).Refresh()
                N01(i).Text = k
            End If
        Next
    End Sub

    ''' <summary>
    ''' Fills the hole rows: up to five rows in part mode, or up to seven lettered rows in mark
    ''' mode. Hidx maps display order to HoleSetTbl index.
    ''' </summary>
    Private Sub HOLE_TBL_LABEL_SET()
        Dim bx As Single
        Dim i As Short
        Dim c As Integer
        Dim j As Short, k As Integer, m As Short = 1, n As Short = 1
        'Set HOLE_Parameter
        bx = 151
        ' Preserve keeps the part links that MARK_BH_PARA_GET has just built while the array is
        ' resized to the hole count. Element 0 holds that count.
        ReDim Preserve DCD_to_BP(HoleSetTbl(0).DCD)
        DCD_to_BP(0) = HoleSetTbl(0).DCD
        If MARK_SW = 0 Then

            For i = 0 To 4
                KEI0(i).Text = ""
                SUU0(i).Text = ""
                NTH(i).Visible = False
            Next
        Else

            For i = 0 To 6
                KEI(i).Text = ""
                SUU(i).Text = ""
                NTHM(i).Visible = False
                MARKAB(i).Text = ""
                MARKAB(i).Visible = False
            Next
            ' In mark mode each hole type's mark type starts equal to its own index.
            For i = 1 To HoleSetTbl(0).DCD
                MTYP(i) = i
            Next
        End If
        ReDim Hidx(HoleSetTbl(0).DCD)
        c = 0
        For i = 0 To 6
            HoleList(i) = 0
            If MARK_SW = 0 Then
                If i < 5 Then
                    KEI0(i).BackColor = ColorTranslator.FromOle(&HFFFFFF)
                End If
            Else
                KEI(i).BackColor = ColorTranslator.FromOle(&HFFFFFF)
            End If
        Next
        Call CurrentIMPanel_Clear()

        i = 0

        For j = 1 To HoleSetTbl(0).DCD
            ' With wx(10) = 8, only entries whose from/to pair matches the pair chosen in ThrList
            ' are listed. The +1 is needed because HoleThr column 0 holds the count.
            If wx(10) = 8 Then
                If Not (HoleThr(0, ThrList.SelectedIndex + 1) = HoleSetTbl(j).ft(0)) _
                    Or Not (HoleThr(1, ThrList.SelectedIndex + 1) = HoleSetTbl(j).ft(1)) Then
                    Continue For
                End If
            End If
            c = c + 1
            If MARK_SW = 0 Then
                ' Only the first five kept entries get labels, but Hidx below records every kept
                ' entry.
                If c < 6 Then
                    HoleList(c - 1) = j
                    KEI0(c - 1).Text = GDS(HoleSetTbl(j).Size(0))
                    If HoleSetTbl(j).Size(1) <> 0 Then
                        KEI0(c - 1).Text = KEI0(c - 1).Text & "X" & _
                                         GDS(HoleSetTbl(j).Size(1))
                    End If
                    ' Counts earlier entries with the same sizes, range and through flag, and
                    ' appends the count. For example, the third of three identical entries shows
                    ' "(2)". Entries skipped by the ThrList filter are counted too.
                    If j > 1 Then
                        i = 0
                        For k = 1 To j - 1
                            If (HoleSetTbl(j).Size(0) = HoleSetTbl(k).Size(0)) _
                            And (HoleSetTbl(j).Size(1) = HoleSetTbl(k).Size(1)) _
                            And (HoleSetTbl(j).ft(0) = HoleSetTbl(k).ft(0)) _
                            And (HoleSetTbl(j).ft(1) = HoleSetTbl(k).ft(1)) _
                            And (HoleSetTbl(j).Thr = HoleSetTbl(k).Thr) Then
                                i = i + 1
                            End If
                        Next
                        If i > 0 Then KEI0(c - 1).Text = KEI0(c - 1).Text & "(" & i & ")"
                    End If
                    SUU0(c - 1).Text = HoleSetTbl(j).CNT
                    ' A picture panel is set only for a hole type that MARK_BH_PARA_GET linked to
                    ' a part.
                    If DCD_to_BP(j) > 0 Then CurrentIMPanel(c - 1) = _
                      New CurrentItem(c - 1, DCD_to_BP(j))
                    N0(c - 1).Text = c
                    If HoleSetTbl(j).Thr = 1 Then
                        NTH(c - 1).Visible = True
                    Else
                        NTH(c - 1).Visible = False
                    End If
                    ' flg = 1 shows a white size cell; any other value shows it grey (&HE0E0E0).
                    If HoleSetTbl(j).flg = 1 Then
                        KEI0(c - 1).BackColor = ColorTranslator.FromOle(&HFFFFFF)
                    Else
                        KEI0(c - 1).BackColor = ColorTranslator.FromOle(&HE0E0E0)
                    End If
                End If
                Hidx(c) = j
            Else
                ' Mark mode lists at most seven entries, lettered from c: 1 gives "A" and 7 gives
                ' "G".
                If c < 8 Then '7 to c < 8 (thorの７を超える対応)
                    HoleList(c - 1) = j
                    KEI(c - 1).Text = GDS(HoleSetTbl(j).Size(0))
                    If HoleSetTbl(j).Size(1) <> 0 Then
                        KEI(c - 1).Text = KEI(c - 1).Text & "X" & GDS(HoleSetTbl(j).Size(1))
                    End If
                    If j > 1 Then
                        i = 0
                        For k = 1 To j - 1
                            If (HoleSetTbl(j).Size(0) = HoleSetTbl(k).Size(0)) _
                            And (HoleSetTbl(j).Size(1) = HoleSetTbl(k).Size(1)) _
                            And (HoleSetTbl(j).ft(0) = HoleSetTbl(k).ft(0)) _
                            And (HoleSetTbl(j).ft(1) = HoleSetTbl(k).ft(1)) _
                            And (HoleSetTbl(j).Thr = HoleSetTbl(k).Thr) Then
                                i = i + 1
                            End If
                        Next
                        If i > 0 Then KEI(c - 1).Text = KEI(c - 1).Text & "(" & i & ")"
                    End If
                    SUU(c - 1).Text = HoleSetTbl(j).CNT
                    m = c 'マーク数
                    n = 0
                    MARKAB(c - 1).Visible = True
                    MARKAB(c - 1).Text = Chr(c + 64)
                    If HoleSetTbl(j).Thr = 1 Then
                        NTHM(c - 1).Visible = True
                    Else
                        NTHM(c - 1).Visible = False
                    End If
                    If HoleSetTbl(j).flg = 1 Then
                        KEI(c - 1).BackColor = ColorTranslator.FromOle(&HFFFFFF)
                    Else
                        KEI(c - 1).BackColor = ColorTranslator.FromOle(&HE0E0E0)
                    End If
                    bx = bx + 302
                End If
            End If
        Next
        If MARK_SW = 0 Then
            ' As with V01, the top reachable value is c - 4. With 9 entries, values 1 to 5 show
            ' rows 1-5 through 5-9. V01_SKIP_SW is set while the values change.
            If c > 5 Then
                V01_SKIP_SW = 1
                V0.Maximum = c - 4 + V0.LargeChange - 1
                V0.Value = 1
                V0.Enabled = True
                V0.Visible = True
                V01_SKIP_SW = 0
            Else
                ' With five or fewer entries the bar stays visible but disabled.
                V0.Maximum = 0 + V0.LargeChange - 1
                V0.Enabled = False
                V0.Visible = True
            End If
            V0.Minimum = 1
            For i = 0 To 4
                IM0(i).BorderStyle = BorderStyle.None
            Next
            For i = 0 To 4
                IM(i).BorderStyle = BorderStyle.None
            Next
        Else
            ' The range of v2 grows by one for each entry beyond seven.
            If c > 7 Then
                v2.Maximum = c - 7 + v2.LargeChange - 1
                v2.Enabled = True
                v2.Visible = True
            Else
                v2.Maximum = 0 + v2.LargeChange - 1
                v2.Enabled = False
                v2.Visible = True
            End If
        End If
        Call IMPanel_Refresh()
    End Sub


    ''' <summary>
    ''' Builds DCD_to_BP, which gives for each hole type the part whose holes match it. Nothing is
    ''' done when wx(10) = 9.
    ''' </summary>
    Private Sub MARK_BH_PARA_GET()
        Dim st As Short
        Dim i As Short, k As Short
        If wx(10) = 9 Then
            Exit Sub
        End If
        With DataSet.ActiveBoardFile.GridValues
            .LoadAnazu(DataSet.ActiveFile.Name)
        End With

        ' ReDim without Preserve clears earlier links before the grid's hole records are matched.
        ReDim DCD_to_BP(HoleSetTbl(0).DCD)
        With DataSet.ActiveBoardFile.GridValues

            For st = 1 To .AnaR(0)

                ' If the loop runs out, k is BP_TBL(0) + 1, which means the record's part is not
                ' in the part list and the record is skipped.
                For k = 1 To BP_TBL(0)
                    If .PartPoint(st) = BP_TBL(k) Then Exit For
                Next
                If k > BP_TBL(0) Then Continue For
                ' The first matching hole type takes the part. Sizes match within 0.0001; flags,
                ' range and Size(2) must match exactly. A later record matching the same hole type
                ' overwrites the earlier link.
                For i = 1 To HoleSetTbl(0).DCD
                    If (Math.Abs(.AnaR(st) - HoleSetTbl(i).Size(0)) < 0.0001) _
                    And (.TH_Flag(st) = HoleSetTbl(i).Thr) _
                    And (.TH_From(st) = HoleSetTbl(i).ft(0)) _
                    And (.TH_To(st) = HoleSetTbl(i).ft(1)) Then
                        If (Math.Abs(.AnaR2(st) - HoleSetTbl(i).Size(1)) < 0.0001) _
                                            And .AnaT(st) = HoleSetTbl(i).Size(2) Then
                            DCD_to_BP(i) = .PartPoint(st)
                            Exit For
                        End If
                    End If
                Next
            Next
        End With
    End Sub

#Region "部品リスト"
    ''' <summary>
    ''' Reads the part file named by Hole_Parts_NM into BP_TBL (record numbers), BP_B_NO and
    ''' BP_B_NM, sorted by name. Element 0 holds the part count.
    ''' </summary>
    Private Sub BP_TBL_SET()     '部品テーブル 画面作成
        Dim Bcnt As Single
        Dim hBdat(-1) As BFIndex
        Dim bn As String, nml As String, F_SIZE As Single, size As Single, i As Single
        Dim fn As Short, fs As Short, j As Short

        ReDim BP_TBL(10)
        ReDim BP_B_NO(10)
        ReDim BP_B_NM(10)

        'HOLEPARAのBPを移動

        F_SIZE = CommentFSize '15
        Bcnt = 0.0
        nml = Hole_Parts_NM
        size = FileUtility.GetFileSize(nml, -1) / Len(BFIX)
        ' Element 0 of hBdat is the header record, and its SP(0) at or below 1 means the file
        ' holds no parts.
        FileUtility.BinaryGet(nml, hBdat)
        BFIX = hBdat(0)
        If BFIX.SP(0) <= 1 Then
            BP_TBL(0) = 0
            Exit Sub
        End If


        For i = 1 To hBdat.Count - 1
            BFIX = hBdat(i)
            ' Only live records (flg = 1) whose name starts with byte 64 ("@") count as parts.
            If BFIX.flg <> 1 Then Continue For
            If BFIX.B_NM(0) <> 64 Then Continue For    '"@"から始まってない
            Bcnt = Bcnt + 1
            ' When the count passes the current capacity, the three arrays grow together by
            ' CommentFSize.
            If Bcnt > F_SIZE Then 'F_SIZEから++NO++
                F_SIZE = F_SIZE + CommentFSize '15
                ReDim Preserve BP_TBL(F_SIZE)
                ReDim Preserve BP_B_NO(F_SIZE)
                ReDim Preserve BP_B_NM(F_SIZE)
            End If
            j = 0
            bn = ""
            ' The name is read byte by byte up to the first zero byte.
            Do While BFIX.B_NM(j) <> 0
                bn = bn & Chr(BFIX.B_NM(j))
                j = j + 1
            Loop
            ' Insertion sort: find the first stored name greater than bn and shift it and later
            ' entries up one. If there is none, fn ends at Bcnt, the new last slot. For example,
            ' with "@B","@D" stored, "@C" lands at 2 and "@D" moves to 3.
            For fn = 1 To Bcnt - 1
                If bn < BP_B_NM(fn) Then
                    For fs = (Bcnt - 1) To fn Step -1
                        BP_TBL(fs + 1) = BP_TBL(fs)
                        BP_B_NO(fs + 1) = BP_B_NO(fs)
                        BP_B_NM(fs + 1) = BP_B_NM(fs)
                    Next
                    Exit For
                End If
            Next
            ' hBdat is zero-based, so i + 1 is the file's one-based record number, the same
            ' numbering FileAccessor.GetData uses in BP_TBL_Check.
            BP_TBL(fn) = i + 1
            BP_B_NO(fn) = BFIX.B_NO
            BP_B_NM(fn) = bn

        Next
        BP_TBL(0) = Bcnt
    End Sub

    ''' <summary>
    ''' Returns -1 for an empty file and 0 when the file is too short for a header plus one record
    ''' or its header lists none. Otherwise it returns the count of live "@" records among records 2
    ''' to SP(0).
    ''' </summary>
    Private Function BP_TBL_Check(ByVal fnm As String) As Integer
        ' Any runtime error jumps to ret, where Resume Next carries on with the statement after
        ' the failing one.
        On Error GoTo ret
        Dim ret2 As Integer = 0
        Dim fac As Common.FileAccessor
        If FileUtility.GetFileSize(fnm, -1) = 0 Then
            BP_TBL_Check = -1
            Exit Function
        End If
        If FileUtility.GetFileSize(fnm, -1) < Len(BFIX) * 2 Then
            BP_TBL_Check = 0
            Exit Function
        End If
        fac = New Common.FileAccessor
        fac.Open(fnm)
        fac.GetData(BFIX, 1)
        If BFIX.SP(0) <= 1 Then
            fac.Close()
            BP_TBL_Check = 0
            Exit Function
        End If
        For i As Integer = 2 To BFIX.SP(0)
            fac.GetData(BFIX, i)
            If BFIX.flg <> 1 Then Continue For
            If BFIX.B_NM(0) = 64 Then ret2 = ret2 + 1
        Next
        fac.Close()
        BP_TBL_Check = ret2
        Exit Function
ret:
        Resume Next
    End Function

#End Region

#Region "集計画面要素ｾｯﾄ"
    ''' <summary>
    ''' Appends the pair in WW1(0).L(0)/L(1) to HoleThr unless it is already among the first setcnt
    ''' pairs. flg returns 1 when the pair was already present. When the array is full, it grows by
    ''' SetCon.
    ''' </summary>
    Private Sub ThrueChk(ByRef flg As Short, ByRef setcnt As Short, ByRef SetMax As Short, ByRef SetCon As Short)
        'Tfdt.R1=先端工具径　thr.l(0)=工具径
        Dim i As Short
        flg = 0
        If setcnt > 0 Then
            For i = 1 To setcnt
                If (HoleThr(0, i) = WW1(0).L(0)) And (HoleThr(1, i) = WW1(0).L(1)) Then
                    flg = 1
                    Exit For
                End If
            Next
        End If
        If flg = 0 Then
            If setcnt = SetMax Then
                SetMax = (SetMax + SetCon)
                ReDim Preserve HoleThr(2, SetMax)
            End If
            setcnt = setcnt + 1
            HoleThr(0, setcnt) = WW1(0).L(0)
            HoleThr(1, setcnt) = WW1(0).L(1)
        End If
    End Sub

    ''' <summary>
    ''' Walks the sub-cycle data of every used entry in TF_IX, skipping 256 to 269, and passes each
    ''' from/to pair it finds to ThrueChk. It recurses into referenced drawings.
    ''' </summary>
    Private Sub ALL_HOLE_THR_SET(ByRef flg As Short, ByRef setcnt As Short, ByRef SetMax As Short, _
                                                ByRef SetCon As Short)
        Dim i As Integer
        Dim st As Integer 'ｻﾌﾞｻｲｸﾙｽﾀｰﾄ終点ｱﾄﾞﾚｽ等
        Dim NM1 As String

        For i = 1 To 274 'MAX_ZYOUNUM
            ''レイアウト格納部品は除く
            If (i > 255 And i < 270) Or TF_IX(i).flg = 0 Then Continue For

            st = TF_IX(i).SP 'ｻﾌﾞｻｲｸﾙの開始点ｾｯﾄ
            Do While st < TF_IX(i).EP
                TFDT = TF_DT(st)
                If TFDT.flg = 1 Then
                    ' IID 9 jumps straight to the address in R(0) instead of stepping on.
                    If TFDT.IID = 9 Then
                        st = TFDT.R(0)
                        Continue Do
                    End If

                    Select Case TFDT.typ
                        Case 11, 12 '点(COMMON)
                            ' Point entries always give the full range, from 1 to one below
                            ' PL_TBL(0).PNo.
                            WW1(0).L(0) = 1
                            WW1(0).L(1) = PL_TBL(0).PNo - 1
                            Call ThrueChk(flg, setcnt, SetMax, SetCon)
                        Case 13 'ｻﾌﾞﾙｰﾁﾝｺｰﾙ
                            Call GETFIELD_TFDT(TFDT, WW1(0))
                            Call ThrueChk(flg, setcnt, SetMax, SetCon)
                        Case 17 '格納
                            ' Only stored parts with IID 11 or 12 are scanned; IID 11 uses section
                            ' 0 of the BF_IX entry, and IID 12 uses section 1.
                            If (TFDT.IID <> 11) And (TFDT.IID <> 12) Then Exit Select
                            BFIX = BF_IX(TFDT.R(7))
                            Dim cs As Integer
                            cs = IIf(TFDT.IID = 11, 0, 1)
                            For j As Integer = BFIX.SP(cs) To (BFIX.EP(cs) - 1)
                                BTFDT = BTF_DT(j)
                                If BTFDT.flg > 0 And BTFDT.typ = 13 Then   'ｻﾌﾞｻｲｸﾙ情報?（GET STRING)
                                    Call GETFIELD_TFDT(BTFDT, WW1(0))
                                    Call ThrueChk(flg, setcnt, SetMax, SetCon)
                                End If
                            Next

                        Case 23
                            NM1 = DataSet.ActiveBoardFile.Name
                            If TFDT.flg Then
                                If TFDT.IID = 13 Then
                                    Dim zukan As String
                                    ' The referenced drawing's source is resolved against the
                                    ' board file name and made active for the recursive scan. The
                                    ' original file is then reactivated, so the outer loop keeps
                                    ' reading its own data.
                                    zukan = DataSet.ActiveBoardFile.CLD.GetAt(CInt(TFDT.R7)).Source
                                    zukan = FileUtility.GetAbsoluteUri(NM1, zukan)
                                    DataSet.Instance.FileManager.Active = DataSet.Instance.FileManager.Find(zukan)
                                    Call ALL_HOLE_THR_SET(flg, setcnt, SetMax, SetCon)

                                    'NMファイルのセット)
                                    DataSet.Instance.FileManager.Active = DataSet.Instance.FileManager.Find(NM1)
                                End If
                            End If
                    End Select
                End If
                st = st + 1

            Loop

        Next
    End Sub

    Private Sub HoleThrGet()
        Dim i As Short, j As Short
        Dim maxct As Short, setcnt As Short
        Dim sbuf As Short
        Dim flg As Short

        ' Starts with room for 100 pairs and grows by 100. Column 0 of row 0 stores the final
        ' count.
        maxct = 100
        ReDim HoleThr(2, maxct)
        setcnt = 0
        Call ALL_HOLE_THR_SET(flg, setcnt, maxct, 100)
        HoleThr(0, 0) = setcnt
        ' For more than two pairs, exchange sorting orders the pairs by their first value, and
        ' each pair's two values are swapped together.
        If setcnt > 2 Then
            For i = 1 To HoleThr(0, 0) - 1
                For j = (i + 1) To HoleThr(0, 0)
                    If (HoleThr(0, i) > HoleThr(0, j)) _
                    Or (HoleThr(0, i) > HoleThr(0, j) And HoleThr(1, i) < HoleThr(1, j)) Then
                        sbuf = HoleThr(0, i)
                        HoleThr(0, i) = HoleThr(0, j)
                        HoleThr(0, j) = sbuf
                        sbuf = HoleThr(1, i)
                        HoleThr(1, i) = HoleThr(1, j)
                        HoleThr(1, j) = sbuf
                    End If
                Next
            Next
        End If
    End Sub
#End Region
#Region " レイヤ・図面リスト"

    ''' <summary>
    ''' Rebuilds the layer list from T_SNO and T_SNM, whose entries run from 1 to LayCnt.
    ''' </summary>
    Public Sub L_ListDisp()
        LayerList.Items.Clear()
        Dim lst1 As ListViewItem
        For i As Integer = 1 To LayCnt
            lst1 = LayerList.Items.Add(" " & T_SNO(i))
            lst1.SubItems.Add(T_SNM(i))
        Next
    End Sub

    ''' <summary>
    ''' Removes drawing TNO by shifting every later entry and its 40 sub-entries down one place,
    ''' then blanks the last slot. Resetting TNO to 0 makes a repeat call do nothing, and UpFlg
    ''' records the change.
    ''' </summary>
    Public Sub Z_ListDel()

        If TNO > 0 Then
            For i As Integer = TNO To ZumenCnt - 1
                WNAME(i) = WNAME(i + 1)
                WBAI(i) = WBAI(i + 1)
                WFLAG(i) = WFLAG(i + 1)
                WOS(i) = WOS(i + 1)
                WOFXY(0, i) = WOFXY(0, i + 1)
                WOFXY(1, i) = WOFXY(1, i + 1)
                For j As Integer = 1 To 40
                    WS_ZOK(j, i) = WS_ZOK(j, i + 1)
                    WS_NM(j, i) = WS_NM(j, i + 1)
                    WS_NO(j, i) = WS_NO(j, i + 1)
                Next
                WSCnt(i) = WSCnt(i + 1)
            Next
            WNAME(ZumenCnt) = ""
            WBAI(ZumenCnt) = 0
            WFLAG(ZumenCnt) = "000"
            WOFXY(0, ZumenCnt) = 0
            WOFXY(1, ZumenCnt) = 0
            WOS(ZumenCnt) = 0
            WOFXY(0, ZumenCnt) = 0
            WOFXY(1, ZumenCnt) = 0
            For j As Integer = 1 To 40
                WS_ZOK(j, ZumenCnt) = 0
                WS_NM(j, ZumenCnt) = ""
                WS_NO(j, ZumenCnt) = 0
            Next
            WSCnt(ZumenCnt) = 0
            TNO = 0
            UpFlg = True
        End If
    End Sub

    Private Sub ZumenList_DoubleClick(sender As Object, e As EventArgs) Handles ZumenList.DoubleClick
        If IsInitialize Then Return 'カスタムイベントの発生を抑止
        If CType(sender, ListView).SelectedItems.Count = 0 Then Return
        ' A double-click on a selected drawing acts as a click on the Edit button.
        CMD_Edit_Click(CMD_Edit, New System.EventArgs())
    End Sub

    ''' <summary>
    ''' Refills the drawing list from WNAME, ticking drawings whose WOS is 1. IsInitialize is raised
    ''' because setting Checked fires ItemChecked.
    ''' </summary>
    Public Sub Z_ListDisp()
        IsInitialize = True
        Dim lst1 As ListViewItem
        ZumenList.Items.Clear()
        For i As Integer = 1 To ZumenCnt
            lst1 = ZumenList.Items.Add(WNAME(i))
            lst1.Checked = IIf(WOS(i) = 1, True, False)
        Next
        IsInitialize = False
    End Sub

    Private Sub ZumenList_ItemChecked(sender As Object, e As ItemCheckedEventArgs) Handles ZumenList.ItemChecked
        If IsInitialize Then Return 'カスタムイベントの発生を抑止
        Dim idx As Integer
        ' List items are zero-based while the drawing arrays start at 1.
        idx = e.Item.Index + 1
        WOS(idx) = IIf(e.Item.Checked, 1, 0)
        '選択された図面の矩形を描画
        Call DispLayout()
        ListONCnt.Text = CType(sender, ListView).CheckedItems.Count
        UpFlg = True
    End Sub
#End Region

End Class
