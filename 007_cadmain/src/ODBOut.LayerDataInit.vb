' Builds the ODB output setup from the board data already loaded in BoadFileModule and
' FileLyoutModule. When the flag is set, it first fills the form's step fields. It then creates
' the LayerData rows by matching each board layer against the Pcnv table, reorders the rows of two
' sides into fixed sequences and shows them through LayerListDsp. On every call it then rebuilds
' the component, pin-name, net and drill tables (CmpData, PinNameList, CmpPtr, NetData, NetList,
' VThr, DrillData) from the TF_DT, BTF_DT and NETS records, and shows drills through DrillListDsp.
' LayerData rows are written in place, starting at index 1.
Option Strict Off
Option Explicit On
Imports Common
Imports DataSetLibrary.FilePackage
Partial Public Class ODBOut
    Inherits System.Windows.Forms.Form
#Region "ODB初期化処理"
    ''' <summary>
    ''' Returns 0 on every path shown. f chooses whether the form fields and layer rows are rebuilt
    ''' (True) or only the component, net and drill tables (False).
    ''' </summary>
    Private Function ODBInit(ByVal f As Boolean) As Integer
        Dim S, L, I, J, K, M As Integer
        Dim P, lCrnt1 As Double
        Dim tbl_ptr(,) As Short
        Dim hn As Short

        ' LVs has one slot per LayerData index, so a reordered group can hold every row while it
        ' waits to be written back.
        Dim LVs(UBound(LayerData)) As LayerSet
        ODBInit = 0

        ' ODBRec is cleared before any table is rebuilt, whatever the value of f.
        ODBRec.Initialize()

        If f Then
            ''STEP情報の更新
            Me.PdctName.Text = "pelrano"
            Pdct_Name = PdctName.Text
            ' The step name is FileLyoutModule.B_FILE_NAME after both FileUtility calls, in lower
            ' case.
            Me.StepName.Text = LCase(FileUtility.GetPlainFileName(FileUtility.GetFileName(FileLyoutModule.B_FILE_NAME)))
            Step_Name = StepName.Text
            Me.VersCmb.SelectedIndex = 1
            Me.UnitCmb.SelectedIndex = 1
            Me.SpCoord.Text = "0. , 0."
            Me.CompCB.Checked = True
            Me.NetCB.Checked = True
            ' NetFlg is set next to the ticked NetCB so that the flag and the check box start out
            ' in agreement.
            NetFlg = 1
            Me.CompPlnCmb.SelectedIndex = 0
            Me.CompSPCmb.SelectedIndex = 0


            ' Both scroll bars start hidden and are shown further down only when more rows exist
            ' than the list shows.
            Me.LayerVS.Visible = False

            Me.DLayerVS.Visible = False


            ' S is the next free LayerData index. Rows are filled from 1, and row 0 later receives
            ' the count.
            S = 1 '選択欄の位置　初期表示は1

            ' Each board layer in PL_TBL, from 1 to the count in PL_TBL(0).PNo, is matched against
            ' every Pcnv entry with the same PNo. L_ZOK of the match picks the row kind, Attr code
            ' and name. The order of the Pcnv entries decides which entry creates a row and which
            ' ones merge into it.
            For L = 1 To BoadFileModule.PL_TBL(0).PNo
                For I = 1 To FileLyoutModule.Pcnv(0).PNo
                    If BoadFileModule.PL_TBL(L).PNo = FileLyoutModule.Pcnv(I).PNo Then
                        Select Case FileLyoutModule.Pcnv(I).L_ZOK
                            'BD_Lyrに登録されている情報に反応して，同じ値のもの以外のレイヤを登録する
                            Case 1 '部品面プロファイル（マザープロファイル）

                                ' Only the first such entry fills ProfileSou, and only while it is
                                ' zero or less. A Case 23 entry below overwrites it
                                ' unconditionally, so a 23 wins over a 1.
                                If ProfileSou <= 0 Then ProfileSou = FileLyoutModule.Pcnv(I).LNO '基板外形

                            Case 2, 12 '部品面の場合


                                ''部品面Signal層の登録
                                J = 0
                                ' Searches for an existing Attr 0 row with the same PNo. On a hit,
                                ' Exit For leaves K on that row, and the merge branch below relies
                                ' on this. Without a hit, K ends at S and J stays 0.
                                For K = 1 To S - 1
                                    If LayerData(K).Pno = FileLyoutModule.Pcnv(I).PNo And LayerData(K).Attr = 0 Then
                                        '同じ名前があったとき
                                        J = 1
                                        Exit For
                                    End If
                                Next K
                                '同じレベルのレイヤがない場合
                                If J = 0 Then
                                    ' For a new row, SouSet(0) holds the number of source layer
                                    ' numbers and SouSet(1) onward holds the numbers themselves.
                                    LayerData(S).Flg = 1
                                    LayerData(S).Attr = 0
                                    LayerData(S).Poj = 1
                                    If FileLyoutModule.Pcnv(I).L_ZOK = 2 Then
                                        LayerData(S).Name = "pattern_top"
                                    Else
                                        LayerData(S).Name = "pattern_bottom"
                                    End If
                                    LayerData(S).Pno = FileLyoutModule.Pcnv(I).PNo
                                    LayerData(S).SouSet(0) = 1
                                    LayerData(S).SouSet(1) = FileLyoutModule.Pcnv(I).LNO
                                    S = S + 1
                                Else
                                    ' A merge renames the row to the side's name. So a pattern_ or
                                    ' custom_ row made earlier for this PNo by an L_ZOK 31–140
                                    ' entry becomes pattern_top or pattern_bottom.
                                    If FileLyoutModule.Pcnv(I).L_ZOK = 2 Then
                                        If (LayerData(K).Name <> "pattern_top") Then LayerData(K).Name = "pattern_top"
                                    Else
                                        If (LayerData(K).Name <> "pattern_bottom") Then LayerData(K).Name = "pattern_bottom"
                                    End If
                                    ' Appends the source: a row that holds one LNO gets SouSet(0)
                                    ' = 2 and the new LNO in SouSet(2).
                                    LayerData(K).SouSet(0) += 1
                                    LayerData(K).SouSet(LayerData(K).SouSet(0)) = FileLyoutModule.Pcnv(I).LNO
                                End If
                            Case 3, 13
                                'シルク
                                LayerData(S).Flg = 1
                                LayerData(S).Attr = 4
                                LayerData(S).Poj = 1
                                If FileLyoutModule.Pcnv(I).L_ZOK = 3 Then
                                    LayerData(S).Name = "silk_screen_top"
                                Else
                                    LayerData(S).Name = "silk_screen_bottom"
                                End If
                                LayerData(S).Pno = FileLyoutModule.Pcnv(I).PNo
                                LayerData(S).SouSet(0) = 1
                                LayerData(S).SouSet(1) = FileLyoutModule.Pcnv(I).LNO
                                S = S + 1
                            Case 4, 14

                                LayerData(S).Flg = 1
                                ' The reorder below ranks rows by these Attr codes: 0 pattern, 2
                                ' resist, 3 paste, 4 silk.
                                LayerData(S).Attr = 2
                                LayerData(S).Poj = 1
                                If FileLyoutModule.Pcnv(I).L_ZOK = 4 Then
                                    LayerData(S).Name = "resist_top"
                                Else
                                    LayerData(S).Name = "resist_bottom"
                                End If
                                LayerData(S).Pno = FileLyoutModule.Pcnv(I).PNo
                                LayerData(S).SouSet(0) = 1
                                LayerData(S).SouSet(1) = FileLyoutModule.Pcnv(I).LNO
                                S = S + 1
                            Case 5, 15
                                LayerData(S).Flg = 1
                                LayerData(S).Attr = 3
                                LayerData(S).Poj = 1
                                If FileLyoutModule.Pcnv(I).L_ZOK = 5 Then
                                    LayerData(S).Name = "paste_top"
                                Else
                                    LayerData(S).Name = "paste_bottom"
                                End If
                                LayerData(S).Pno = FileLyoutModule.Pcnv(I).PNo
                                LayerData(S).SouSet(0) = 1
                                LayerData(S).SouSet(1) = FileLyoutModule.Pcnv(I).LNO
                                S = S + 1
                            Case 23
                                ProfileSou = FileLyoutModule.Pcnv(I).LNO

                            Case Else
                                ' L_ZOK 31 to 60 makes a pattern row named after its PNo; for
                                ' example, PNo 3 gives pattern_3.
                                If FileLyoutModule.Pcnv(I).L_ZOK > 30 And FileLyoutModule.Pcnv(I).L_ZOK <= 60 Then
                                    J = 0
                                    For K = 1 To S - 1
                                        ' The search uses Attr 0, the same code that custom rows
                                        ' use. A pattern entry and an L_ZOK 121–140 entry on one
                                        ' PNo therefore share a row.
                                        If LayerData(K).Pno = FileLyoutModule.Pcnv(I).PNo And LayerData(K).Attr = 0 Then
                                            J = 1
                                            Exit For
                                        End If
                                    Next K
                                    If J = 0 Then
                                        LayerData(S).Flg = 1
                                        LayerData(S).Attr = 0
                                        LayerData(S).Poj = 1
                                        LayerData(S).Name = "pattern_" & FileLyoutModule.Pcnv(I).PNo
                                        LayerData(S).Pno = FileLyoutModule.Pcnv(I).PNo
                                        LayerData(S).SouSet(0) = 1
                                        LayerData(S).SouSet(1) = FileLyoutModule.Pcnv(I).LNO
                                        S = S + 1
                                    Else
                                        ' A shared row that is not already named pattern… is
                                        ' renamed, so a custom_ row becomes pattern_<PNo> once a
                                        ' pattern entry joins it.
                                        If Microsoft.VisualBasic.Left(LayerData(K).Name, 7) <> "pattern" Then _
                                            LayerData(K).Name = "pattern_" & FileLyoutModule.Pcnv(I).PNo
                                        LayerData(K).SouSet(0) += 1
                                        LayerData(K).SouSet(LayerData(K).SouSet(0)) = FileLyoutModule.Pcnv(I).LNO
                                    End If
                                ElseIf FileLyoutModule.Pcnv(I).L_ZOK > 60 And FileLyoutModule.Pcnv(I).L_ZOK <= 120 Then
                                    J = 0
                                    For K = 1 To S - 1
                                        ' Planes search on Attr 1, so they never merge with
                                        ' pattern or custom rows on the same PNo.
                                        If LayerData(K).Pno = FileLyoutModule.Pcnv(I).PNo And LayerData(K).Attr = 1 Then
                                            J = 1
                                            Exit For
                                        End If
                                    Next K
                                    If J = 0 Then
                                        LayerData(S).Flg = 1
                                        LayerData(S).Attr = 1
                                        LayerData(S).Poj = 2
                                        If FileLyoutModule.Pcnv(I).L_ZOK <= 90 Then
                                            LayerData(S).Name = "power_" & FileLyoutModule.Pcnv(I).PNo

                                        Else
                                            LayerData(S).Name = "ground_" & FileLyoutModule.Pcnv(I).PNo
                                        End If
                                        LayerData(S).Pno = FileLyoutModule.Pcnv(I).PNo
                                        LayerData(S).SouSet(0) = 1
                                        LayerData(S).SouSet(1) = FileLyoutModule.Pcnv(I).LNO
                                        S = S + 1
                                    Else
                                        ' On a merge, the newest entry decides the prefix: a
                                        ' ground entry that joins a power_ row renames it
                                        ' ground_<PNo>.
                                        If FileLyoutModule.Pcnv(I).L_ZOK <= 90 Then
                                            If Microsoft.VisualBasic.Left(LayerData(K).Name, 5) <> "power" Then
                                                LayerData(K).Name = "power_" & FileLyoutModule.Pcnv(I).PNo
                                            End If
                                        Else
                                            If Microsoft.VisualBasic.Left(LayerData(K).Name, 6) <> "ground" Then
                                                LayerData(K).Name = "ground_" & FileLyoutModule.Pcnv(I).PNo
                                            End If
                                        End If
                                        LayerData(K).SouSet(0) += 1
                                        LayerData(K).SouSet(LayerData(K).SouSet(0)) = FileLyoutModule.Pcnv(I).LNO
                                    End If
                                ElseIf FileLyoutModule.Pcnv(I).L_ZOK > 120 And FileLyoutModule.Pcnv(I).L_ZOK <= 140 Then
                                    J = 0
                                    For K = 1 To S - 1
                                        If LayerData(K).Pno = FileLyoutModule.Pcnv(I).PNo And LayerData(K).Attr = 0 Then
                                            J = 1
                                            Exit For
                                        End If
                                    Next K
                                    If J = 0 Then
                                        LayerData(S).Flg = 1
                                        LayerData(S).Attr = 0
                                        LayerData(S).Poj = 1
                                        LayerData(S).Name = "custom_" & FileLyoutModule.Pcnv(I).PNo
                                        LayerData(S).Pno = FileLyoutModule.Pcnv(I).PNo
                                        LayerData(S).SouSet(0) = 1
                                        LayerData(S).SouSet(1) = FileLyoutModule.Pcnv(I).LNO
                                        S = S + 1
                                    Else
                                        LayerData(K).SouSet(0) += 1
                                        LayerData(K).SouSet(LayerData(K).SouSet(0)) = FileLyoutModule.Pcnv(I).LNO
                                    End If
                                Else
                                    LayerData(S).SouSet(0) += 1
                                    LayerData(S).SouSet(1) = FileLyoutModule.Pcnv(I).LNO
                                End If
                        End Select
                    End If
                Next I
            Next L
            ' Row 0's Flg stores the row count, since S is one past the last row.
            LayerData(0).Flg = S - 1
            ' The scroll range is the count minus six; for example, eight rows leave S = 9 and a
            ' range of 0 to 2.
            If S > 6 Then 'レイヤが6本以上登録されていたら
                Me.LayerVS.Maximum = S - 7
                Me.LayerVS.Value = 0
                Me.LayerVS.Minimum = 0
                Me.LayerVS.Visible = True
            End If

            'レイヤの並び替え
            J = -1
            ' J stays -1 until the first Pno 1 row is seen, and is later reused as a write-back
            ' counter. S now counts the rows in the current group.
            S = 0
            ' tbl_ptr(0, n) holds the rank and tbl_ptr(1, n) the LayerData index. There is a slot
            ' for every row, as a side can hold more than one row of a kind (two silk entries).
            ReDim tbl_ptr(1, UBound(LayerData))
            ' Groups consecutive rows of one side and reorders each group in place. Pno 1 rows are
            ' ranked paste, silk, resist, pattern (0 to 3). Rows whose Pno is one less than
            ' PL_TBL(0).PNo are ranked in the reverse order. A group is written back when a row of
            ' another Pno follows or when the list ends.
            For L = 1 To LayerData(0).Flg
                If LayerData(L).Pno = 1 Then '部品面の時

                    Select Case LayerData(L).Attr
                        Case 3
                            tbl_ptr(0, S) = 0
                        Case 4
                            tbl_ptr(0, S) = 1
                        Case 2
                            tbl_ptr(0, S) = 2
                        Case 0
                            tbl_ptr(0, S) = 3
                    End Select
                    tbl_ptr(1, S) = L
                    S = S + 1
                    ' J leaves -1 here. The other side's branch treats J = 0 as its signal to
                    ' start its own group from an empty table.
                    If J < 0 Then
                        J = 0
                    End If

                Else '半田面の時
                    ' A full group of four or more top-side layers is reordered as soon as the
                    ' first layer of another side appears. LVs gathers all of them by rank before
                    ' any row is written back, so no row is overwritten before it has been read.
                    If S >= 4 Then
                        hn = 0
                        For M = 0 To 3
                            ' Takes the layers rank by rank (0 to 3); hn counts those taken, so a
                            ' group short of a kind is ranked too.
                            For I = 0 To S - 1
                                If tbl_ptr(0, I) = M Then
                                    LVs(hn) = LayerData(tbl_ptr(1, I))
                                    hn += 1
                                End If
                            Next I
                        Next M

                        ' Writes the ranked rows back into the indices the group held, smallest
                        ' index first. For example, indices 2, 3, 4, 5 holding pattern, resist,
                        ' silk, paste on Pno 1 end as paste, silk, resist, pattern. Each pass
                        ' takes the smallest index not yet used and marks it 999, so indices must
                        ' stay below 999. The loop ends when a pass finds none.
                        J = 0
                        Do While True
                            hn = 999
                            M = -1
                            For I = 0 To S - 1
                                If tbl_ptr(1, I) < hn Then
                                    hn = tbl_ptr(1, I)
                                    M = I
                                End If
                            Next I
                            If M < 0 Then Exit Do
                            LayerData(hn) = LVs(J)
                            tbl_ptr(1, M) = 999
                            J += 1
                        Loop
                        ' Empties the group so that the next side starts from a zeroed table.
                        S = 0
                        ReDim tbl_ptr(1, UBound(LayerData))
                    End If
                    ' Rows with this Pno are ranked pattern, resist, silk, paste, the reverse of
                    ' the Pno 1 order.
                    If LayerData(L).Pno = BoadFileModule.PL_TBL(0).PNo - 1 Then
                        ' Only the first such row resets the table. Setting J = 1 afterwards keeps
                        ' the following rows of this side collecting into the same group.
                        If J = 0 Then
                            S = 0
                            ReDim tbl_ptr(1, UBound(LayerData))
                            J = 1
                        End If
                        Select Case LayerData(L).Attr
                            Case 0
                                tbl_ptr(0, S) = 0
                            Case 2
                                tbl_ptr(0, S) = 1
                            Case 4
                                tbl_ptr(0, S) = 2
                            Case 3
                                tbl_ptr(0, S) = 3
                        End Select
                        tbl_ptr(1, S) = L
                        S = S + 1
                    Else
                        ' Any other Pno closes the open group: its rows are ranked and written
                        ' back as above, then the table is emptied.
                        If S > 0 Then
                            hn = 0
                            For M = 0 To 3
                                For I = 0 To S - 1
                                    If tbl_ptr(0, I) = M Then
                                        LVs(hn) = LayerData(tbl_ptr(1, I))
                                        hn += 1
                                    End If
                                Next I
                            Next M

                            J = 0
                            Do While True
                                hn = 999
                                M = -1
                                For I = 0 To S - 1
                                    If tbl_ptr(1, I) < hn Then
                                        hn = tbl_ptr(1, I)
                                        M = I
                                    End If
                                Next I
                                If M < 0 Then Exit Do
                                LayerData(hn) = LVs(J)
                                tbl_ptr(1, M) = 999
                                J += 1
                            Loop
                            S = 0
                            ReDim tbl_ptr(1, UBound(LayerData))
                        End If
                    End If
                End If
            Next L
            ' Flushes a group that is still open when the list ends, such as the rows of the last
            ' side.
            If S > 0 Then
                hn = 0
                For M = 0 To 3
                    For I = 0 To S - 1
                        If tbl_ptr(0, I) = M Then
                            LVs(hn) = LayerData(tbl_ptr(1, I))
                            hn += 1
                        End If
                    Next I
                Next M

                J = 0
                Do While True
                    hn = 999
                    M = -1
                    For I = 0 To S - 1
                        If tbl_ptr(1, I) < hn Then
                            hn = tbl_ptr(1, I)
                            M = I
                        End If
                    Next I
                    If M < 0 Then Exit Do
                    LayerData(hn) = LVs(J)
                    tbl_ptr(1, M) = 999
                    J += 1
                Loop
                S = 0
                ReDim tbl_ptr(1, UBound(LayerData))
            End If


            ' EdLNo is set to -1 before LayerListDsp redraws the list.
            EdLNo = -1
            Call LayerListDsp()

            Me.LayerCB.Checked = True
        End If

        ''**********************************************************************
        ''レイヤ情報の初期化終り(-050707-)
        ''***********************************************************************
        ''部品情報セットの初期化
        Dim mxs As Integer
        ' From here on the code runs for both values of f. Each table starts with 100 slots and
        ' grows by 100 through ReDim Preserve once its count reaches the bound, checked before
        ' each write.
        mxs = 100
        ' In VThr, rows 0 and 1 hold a hole pair's two fields and row 2 holds how often the pair
        ' occurred. VThr(0, 0) holds the number of distinct pairs, and entries start at column 1.
        ' ReDim zeroes the array, so the count starts at 0.
        ReDim VThr(2, mxs)
        CmpCnt = 0
        Dim cmxs As Integer = 100
        ReDim CmpPtr(cmxs)
        CmpMax = 100
        ReDim CmpData(CmpMax)
        PinNameMax = 100
        PinNameCnt = 0
        ReDim PinNameList(PinNameMax)
        ' Walks two TF_IX blocks. K - 270 gives 0 or 1, which is stored as TB and picks the SP/EP
        ' range of the part's pins.
        For K = 270 To 271
            If BoadFileModule.TF_IX(K).flg > 0 Then
                ' M is the CmpData count when the block starts, so .No numbers the entries from 0
                ' within each block. For example, after five entries in the first block, the
                ' second block's first entry gets No = 5 - 5 = 0.
                If K = 270 Then
                    M = 0
                Else
                    M = CmpData(0).No
                End If
                ' lCrnt1 walks from SP toward EP. A record with IID 9 moves the cursor to R(0) and
                ' restarts the loop without the +1 step, and a record with flg zero or less is
                ' skipped.
                lCrnt1 = BoadFileModule.TF_IX(K).SP
                Do While lCrnt1 < BoadFileModule.TF_IX(K).EP
                    BoadFileModule.TFDT = BoadFileModule.TF_DT(CInt(lCrnt1))
                    If BoadFileModule.TFDT.flg > 0 Then
                        If BoadFileModule.TFDT.IID = 9 Then
                            lCrnt1 = BoadFileModule.TFDT.R(0)
                            Continue Do
                        Else
                            ' Reads the ID record's fields into WW1(0). Its L(1) indexes BF_IX to
                            ' give the part record, whose TNO becomes the pin count.
                            Call Declare_Nclstd.GETFIELD_TFDT(BoadFileModule.TFDT, DD_Data_MODULE.WW1(0)) 'IDレコードの取得
                            FILE_LYOUT.BFIX = BoadFileModule.BF_IX(DD_Data_MODULE.WW1(0).L(1)) '部品レコードの取得
                            '追加分
                            If CmpData(0).No + 1 >= CmpMax Then
                                CmpMax = CmpMax + 100
                                ReDim Preserve CmpData(CmpMax)
                            End If
                            ' CmpData(0).No is raised only after all fields and pins are filled,
                            ' so every write here targets the next free index, No + 1.
                            CmpData(CmpData(0).No + 1).No = CmpData(0).No - M
                            CmpData(CmpData(0).No + 1).TB = CShort(K - 270)
                            CmpData(CmpData(0).No + 1).x = BoadFileModule.TFDT.R(0)
                            CmpData(CmpData(0).No + 1).y = BoadFileModule.TFDT.R(1)
                            CmpData(CmpData(0).No + 1).ang = BoadFileModule.TFDT.R(2)
                            CmpData(CmpData(0).No + 1).ptr = CInt(BoadFileModule.TFDT.R(7))
                            CmpData(CmpData(0).No + 1).CName = DD_Data_MODULE.WW1(0).c_String()
                            CmpData(CmpData(0).No + 1).PinCnt = FILE_LYOUT.BFIX.TNO
                            CmpData(CmpData(0).No + 1).PinIdx = PinNameCnt
                            ' RPtr keeps the TF_DT index of this record.
                            CmpData(CmpData(0).No + 1).RPtr = lCrnt1
                            If FILE_LYOUT.BFIX.TNO > 0 Then

                                ' Walks this part's BTF_DT range for the side picked by K. Only
                                ' records of types 14, 2 and 13 give pin names.
                                For L = CInt(FILE_LYOUT.BFIX.SP(K - 270)) To CInt(FILE_LYOUT.BFIX.EP(K - 270) - 1)
                                    BoadFileModule.BTFDT = BoadFileModule.BTF_DT(L)
                                    If BoadFileModule.BTFDT.typ = 14 Or BoadFileModule.BTFDT.typ = 2 Or BoadFileModule.BTFDT.typ = 13 Then
                                        Call Declare_Nclstd.GETFIELD_TFDT(BoadFileModule.BTFDT, DD_Data_MODULE.WW1(0))
                                        If PinNameCnt >= PinNameMax Then
                                            PinNameMax = PinNameMax + 100
                                            ReDim Preserve PinNameList(PinNameMax)
                                        End If
                                        ' A non-empty string becomes the pin name. Otherwise the
                                        ' number in L(0) (types 14 and 2) or L(66) (type 13) is
                                        ' used, and a value of zero or less adds no name, so the
                                        ' names added need not match PinCnt.
                                        If DD_Data_MODULE.WW1(0).c_Length() > 0 Then
                                            PinNameList(PinNameCnt) = DD_Data_MODULE.WW1(0).c_String()
                                            PinNameCnt += 1
                                        Else
                                            If BoadFileModule.BTFDT.typ = 14 Or BoadFileModule.BTFDT.typ = 2 Then
                                                hn = DD_Data_MODULE.WW1(0).L(0)
                                            Else
                                                hn = DD_Data_MODULE.WW1(0).L(66)
                                            End If
                                            If hn > 0 Then
                                                PinNameList(PinNameCnt) = CStr(hn)
                                                PinNameCnt += 1
                                            End If
                                        End If
                                        ' Type 13 records are also counted as holes. A pair of
                                        ' L(0)/L(1) already in VThr only has its count raised; a
                                        ' new pair is appended after the bound check.
                                        If BoadFileModule.BTFDT.typ = 13 Then
                                            J = 0
                                            '貫通穴の登録
                                            'VThrにワークを登録。VThr.Layerは，登録回数。VThr.Levは0になる。
                                            'VThr.bufは，ワークをコピーし，Field1にS Layer　Field0にThrを格納。
                                            'Layerは，登録回数をカウント。Thrは登録値。
                                            'VThrの先頭には，登録数が入る
                                            Call Declare_Nclstd.GETFIELD_TFDT(BoadFileModule.BTFDT, DD_Data_MODULE.WW1(0))
                                            For S = 1 To VThr(0, 0)
                                                If VThr(0, S) = DD_Data_MODULE.WW1(0).L(0) And VThr(1, S) = DD_Data_MODULE.WW1(0).L(1) Then
                                                    J = 1
                                                    VThr(2, S) += 1
                                                    Exit For
                                                End If
                                            Next S
                                            If J = 0 Then
                                                If VThr(0, 0) >= mxs Then
                                                    mxs += 100
                                                    ReDim Preserve VThr(2, mxs)
                                                End If
                                                VThr(0, 0) += 1
                                                VThr(0, VThr(0, 0)) = CShort(DD_Data_MODULE.WW1(0).L(0))
                                                VThr(1, VThr(0, 0)) = CShort(DD_Data_MODULE.WW1(0).L(1))
                                                VThr(2, VThr(0, 0)) = 1
                                            End If

                                        End If
                                    End If
                                Next L
                            End If
                            CmpData(0).No += 1
                            ' CmpPtr collects each distinct R(7) value once, in order of first
                            ' appearance, and CmpCnt holds how many it has.
                            J = 0
                            For L = 0 To CmpCnt
                                If CmpPtr(L) = BoadFileModule.TFDT.R(7) Then
                                    J = 1
                                    Exit For
                                End If
                            Next L
                            If J = 0 Then
                                If CmpCnt >= cmxs Then
                                    cmxs += 100
                                    ReDim Preserve CmpPtr(cmxs)
                                End If

                                CmpPtr(CmpCnt) = CInt(BoadFileModule.TFDT.R(7))
                                CmpCnt += 1
                            End If

                        End If
                    End If
                    lCrnt1 = lCrnt1 + 1
                Loop
            End If
        Next K
        'ネットリスト構造体の初期化
        NetMax = 100
        ' NetData starts over with 100 slots. NetData(0).No keeps the row count, and rows start at
        ' 1.
        ReDim NetData(NetMax)
        NetList.Clear()
        J = 0
        ' P is a Double counter converted with CInt for each index, and NETS(0).X is the loop's
        ' upper bound.
        For P = 1 To BoadFileModule.NETS(0).X
            If BoadFileModule.NETS(CInt(P)).flg <> 0 Then

                K = 0
                If NetList.Count > 0 Then
                    ' NetList receives each signal name once, so it lists distinct signals, while
                    ' NetData keeps one row per record.
                    If NetList.IndexOf(BoadFileModule.NETS(CInt(P)).SIG_String) >= 0 Then
                        K = 1
                    End If
                End If
                If K = 0 Then
                    NetList.Add(BoadFileModule.NETS(CInt(P)).SIG_String)
                End If
                If NetMax <= NetData(0).No + 1 Then
                    NetMax = NetMax + 100
                    ReDim Preserve NetData(NetMax)
                End If
                ' NetData.No numbers runs of equal signal names in record order. For example,
                ' signals A, A, B, A give 0, 0, 1, 2, so a signal that reappears later gets a new
                ' number.
                If NetData(0).No > 0 Then
                    If NetData(NetData(0).No).SName <> BoadFileModule.NETS(CInt(P)).SIG_String Then J += 1
                End If
                NetData(NetData(0).No + 1).No = J
                NetData(NetData(0).No + 1).SName = BoadFileModule.NETS(CInt(P)).SIG_String
                NetData(NetData(0).No + 1).CName = BoadFileModule.NETS(CInt(P)).ref_String
                NetData(NetData(0).No + 1).PName = BoadFileModule.NETS(CInt(P)).TAN_String

                NetData(0).No += 1
            End If
        Next P
        'ドリルデータの構造体の作成
        For K = 272 To 273
            ' Drill holes come from two more TF_IX blocks, walked like the component blocks with
            ' the same IID 9 jump. Only type 13 records are taken, and they merge into the same
            ' VThr counts as the pin holes.
            If BoadFileModule.TF_IX(K).flg > 0 Then
                lCrnt1 = BoadFileModule.TF_IX(K).SP
                Do While lCrnt1 < BoadFileModule.TF_IX(K).EP
                    BoadFileModule.TFDT = BoadFileModule.TF_DT(CInt(lCrnt1))
                    If BoadFileModule.TFDT.flg > 0 Then
                        If BoadFileModule.TFDT.IID = 9 Then
                            lCrnt1 = BoadFileModule.TFDT.R(0)
                            Continue Do
                        Else
                            If BoadFileModule.TFDT.typ = 13 Then
                                J = 0
                                '貫通穴の登録
                                'VThrにワークを登録。VThr.Layerは，登録回数。VThr.Levは0になる。
                                'VThr.bufは，ワークをコピーし，Field1にS Layer　Field0にThrを格納。
                                'Layerは，登録回数をカウント。Thrは登録値。
                                'VThrの先頭には，登録数が入る
                                Call Declare_Nclstd.GETFIELD_TFDT(BoadFileModule.TFDT, DD_Data_MODULE.WW1(0))
                                For S = 1 To VThr(0, 0)
                                    If VThr(0, S) = DD_Data_MODULE.WW1(0).L(0) And VThr(1, S) = DD_Data_MODULE.WW1(0).L(1) Then

                                        J = 1
                                        VThr(2, S) += 1
                                        Exit For
                                    End If
                                Next S
                                If J = 0 Then
                                    If VThr(0, 0) >= mxs Then
                                        mxs += 100
                                        ReDim Preserve VThr(2, mxs)
                                    End If
                                    VThr(0, 0) += 1
                                    VThr(0, VThr(0, 0)) = CShort(DD_Data_MODULE.WW1(0).L(0))
                                    VThr(1, VThr(0, 0)) = CShort(DD_Data_MODULE.WW1(0).L(1))
                                    VThr(2, VThr(0, 0)) = 1
                                End If


                            End If
                        End If
                    End If
                    lCrnt1 = lCrnt1 + 1
                Loop
            End If
        Next K
        If VThr(0, 0) > 0 Then

            ' An exchange sort over columns 1 to the count. Whenever an earlier entry's first
            ' field exceeds a later one's, all three rows swap together. Pairs therefore end
            ' ascending by their first field, and each count stays with its pair.
            If VThr(0, 0) > 1 Then

                For S = 1 To VThr(0, 0) - 1
                    For I = S + 1 To VThr(0, 0)
                        If VThr(0, S) > VThr(0, I) Or (VThr(0, S) > VThr(0, I) And VThr(1, S) < VThr(1, I)) Then

                            K = VThr(0, S)
                            VThr(0, S) = VThr(0, I)
                            VThr(0, I) = CShort(K)
                            K = VThr(1, S)
                            VThr(1, S) = VThr(1, I)
                            VThr(1, I) = CShort(K)
                            K = VThr(2, S)
                            VThr(2, S) = VThr(2, I)
                            VThr(2, I) = CShort(K)
                        End If
                    Next I
                Next S
            End If
            ' DrillData row 0 holds the number of drill entries. Each entry is named from its
            ' pair; for example, fields 1 and 4 give drill1-4.
            DrillData(0).Flg = VThr(0, 0)

            For S = 1 To VThr(0, 0)
                With DrillData(S)
                    .Flg = 1
                    .thr(0) = VThr(0, S)
                    .thr(1) = VThr(1, S)
                    .Name = "drill" & .thr(0) & "-" & .thr(1)
                End With
            Next S
            If f = True Then
                ' Clears the six drill slots on the form before the list is shown.
                For S = 0 To 5

                    Call DLayerCb_Check(S, False)
                    Call Set_DLayerName(S, "")
                    Call Set_Through(S, 0, 0)
                Next S
                ' The scroll range is the count minus seven; for example, nine entries give a
                ' range of 0 to 2.
                If VThr(0, 0) > 6 Then
                    Me.DLayerVS.Maximum = VThr(0, 0) - 7
                    Me.DLayerVS.Value = 0
                    Me.DLayerVS.Minimum = 0
                    Me.DLayerVS.Visible = True

                End If
                Me.DrillCB.Checked = True
            End If
            ' DrillListDsp runs for both values of f, but only when at least one hole pair was
            ' found.
            Call DrillListDsp()
        End If


        ' The form size is set to fixed values at the end of every call.
        Me.Width = 948
        Me.Height = 440
        Exit Function

    End Function
#End Region
End Class
