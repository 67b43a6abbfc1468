' Writes the net section of a text export into PutData, one line per ArrayList entry, and rebuilds
' the CSNTData table alongside it. A first pass puts a "record/pad" key in RList for every named
' pad on both sides. Then each distinct net name in NetData gets a NET header. Each flagged NETS
' point of that net is passed to CppDrcPckAll, and its hits are written as SNT TOP pin lines, SNT
' TRC, SNT VIA or SNT PLN headers, and FID lines. Every pad hit removes its key from RList, so the
' keys left at the end are written under a NET $NONE$ block.
Imports Common
Imports DataSetLibrary.FilePackage
Imports DataSetLibrary

Partial Public Class ODBOut
    Inherits Form

    ''' <summary>
    ''' Appends every output line to PutData with Add and never clears it, so lines already in the
    ''' list stay ahead of the net section. It also resets CSNTCnt, CSNTMax and CSNTData, and leaves
    ''' RList holding only the pad keys that no net reached. If PutData is Nothing, the first Add
    ''' raises an error that ERR_EXIT swallows.
    ''' </summary>
    Private Sub EdaNetPut(ByRef PutData As ArrayList)
        Dim StrData As String

        ' TF_Limit1 carries one SP/EP range of TF_DT records, while TF_Limit2 carries a BF_IX pad
        ' group whose SP and EP are indexed by side.
        Dim TF_Limit1 As TFINDEX
        Dim TF_Limit2 As BFIndex

        ' ttmp has several jobs: it is the TF_DT cursor of the first pass, the via id being
        ' written in the via grouping loop, and a For variable over pad indexes. Each use sets it
        ' before reading it.
        Dim ttmp As Single
        Dim tmp1 As Single
        Dim tmp2 As Single
        Dim tmp3 As Integer
        ' bNotVia is 1 only while the current non-via entry opened with a plane header. It makes a
        ' SNT TRC line separate that entry's first FID from its remaining points.
        Dim bNotVia As Byte
        Dim bViaFlg As Byte

        Dim f1 As Integer
        Dim fc As Integer
        Dim Str As String

        Dim i As Integer
        Dim j As Integer
        Dim NetIdx As Integer

        Dim PinName As String
        Dim PinNo As Integer
        Dim FootPrint As String

        Dim pntbuf As Integer
        Dim bunridx As String


        Dim rootbtf As Double
        Dim rooty As Double
        ' rootbunridx lists the via ids already written for the current record in the via grouping
        ' loop. It grows by one slot per via, its last slot stays unused, and fc counts the filled
        ' ones.
        Dim rootbunridx() As Single
        Dim rootidx As Single
        Dim mylayer As Integer

        ' StrArray holds the SNT TOP pin lines already written for the current net, so the same
        ' component pin line is written once per net.
        Dim StrArray As New ArrayList
        ' MaterialList holds "coordinate code" keys of pads already taken in the current net, so a
        ' later NETS point at the same place with the same code does not start a second DRC pick.
        Dim MaterialList As New ArrayList

        ' bunridxList holds the hit keys handled in the current net: "record/pad" for pad hits and
        ' a bare record index for other hits, so the two kinds never collide.
        Dim bunridxList As New ArrayList

        ' Any runtime error jumps to ERR_EXIT, which simply ends the method. PutData keeps the
        ' lines added so far, CSNTData keeps the records made so far, and the caller gets no sign
        ' of the failure.
        On Error GoTo ERR_EXIT

        ' RList is cleared here so pad keys from an earlier call cannot reach the $NONE$ block of
        ' this one.
        RList.Clear()

        ' i is the side. 0 reads the records indexed by TF_IX(270) and 1 those of TF_IX(271), and
        ' the same i picks SP(i)/EP(i) of each pad group.
        For i = 0 To 1
            TF_Limit1 = TF_IX(270 + i)
            ttmp = TF_Limit1.SP
            ' The record range is half-open: records from SP up to, but not including, EP are
            ' read, and only those with a nonzero flg are looked at.
            Do While ttmp < TF_Limit1.EP
                TFDT = TF_DT(ttmp)
                If TFDT.flg <> 0 Then
                    ' An IID 9 record holds in R(0) the next record index to read. The GoTo skips
                    ' the +1 step, so scanning resumes exactly at R(0).
                    If TFDT.IID = 9 Then
                        ttmp = TFDT.R(0)
                        GoTo NEXT_TF
                    ElseIf TFDT.IID = 11 Or TFDT.IID = 12 Then
                        ' For IID 11 and 12 records, R(7) indexes BF_IX, the pad group of this
                        ' record, and only the pads of the current side i are read.
                        tmp1 = TFDT.R(7)  'ｸﾞﾙｰﾌﾟﾃﾞｰﾀの位置
                        TF_Limit2 = BF_IX(tmp1)
                        tmp2 = TF_Limit2.SP(i)
                        ' Pads are read from SP(i) up to, but not including, EP(i).
                        Do While tmp2 < TF_Limit2.EP(i)
                            BTFDT = BTF_DT(tmp2)
                            ' Only pads of typ 14, 2 or 13 can carry a pin name; pads of any other
                            ' type never enter RList.
                            If BTFDT.typ = 14 Or BTFDT.typ = 2 Or BTFDT.typ = 13 Then
                                FootPrint = ""

                                '文字列へ展開後、文字列入力/またはバイナリ入力がある場合は
                                '入力されたデータをRListへ格納する
                                GETFIELD_TFDT(BTFDT, WW1(0))
                                '内部コード
                                If WW1(0).c_Length > 0 Then
                                    ' The name is the field text when GETFIELD_TFDT returns any
                                    ' characters. Otherwise a number is taken from L(0) for typ 14
                                    ' and 2, or from L(66) for typ 13, and only a positive number
                                    ' becomes the name. For example, a typ 13 pad with no text and
                                    ' L(66) = 12 is named "12", while 0 gives no entry.
                                    FootPrint = WW1(0).c_String
                                Else
                                    If BTFDT.typ = 14 Or BTFDT.typ = 2 Then
                                        PinNo = WW1(0).L(0)
                                    Else
                                        PinNo = WW1(0).L(66)
                                    End If
                                    If PinNo > 0 Then
                                        FootPrint = CStr(PinNo)
                                    End If
                                End If

                                If FootPrint.Length > 0 Then
                                    ' Keys are "record/pad" text, for example record 1200 with pad
                                    ' 35 gives "1200/35". The same format is rebuilt from DRC hits
                                    ' below so that RList.Remove finds it.
                                    RList.Add(CStr(ttmp) & "/" & CStr(tmp2))
                                End If

                            End If

                            tmp2 = tmp2 + 1
                        Loop
                    End If
                End If
                ttmp = ttmp + 1
NEXT_TF:
            Loop
        Next

        ' CSNTData starts with 101 slots (0 to 100). Whenever CSNTCnt reaches CSNTMax, 100 more
        ' slots are added with ReDim Preserve, so the write index fc always stays in bounds. For
        ' example, at CSNTCnt 100, CSNTMax becomes 200 before slot 100 is written.
        CSNTCnt = 0
        CSNTMax = 100

        ReDim CSNTData(CSNTMax)

        Str = ""

        ' NetData(0).No holds the entry count, and entries run from 1. Only a change of SName
        ' against the previous entry opens a new net, so the entries of one net must be adjacent;
        ' a name that reappears after a different one gets a second NET header.
        For i = 1 To NetData(0).No

            If Str <> NetData(i).SName Then
                '新しいネット
                bunridxList.Clear()
                StrArray.Clear()

                ' Each net opens with three lines, for example "#", "# NET 5" and "NET GND" for
                ' number 5 named GND. The per-net lists and the mylayer counter are reset at the
                ' same time.
                PutData.Add("#")
                PutData.Add("# NET " & CStr(NetData(i).No))
                PutData.Add("NET " & NetData(i).SName)
                Str = NetData(i).SName

                '端子ああり
                MaterialList.Clear()
                mylayer = 0

                ' NETS(0).X holds the point count. Every flagged point whose SIG_String equals the
                ' current net name becomes a starting point for a DRC pick.
                For j = 1 To NETS(0).X

                    If NETS(j).flg Then
                        If NETS(j).SIG_String = Str Then
                            XY_Cnv(NETS(j).X, NETS(j).Y, StrData)     '座標データ(7桁）
                            StrData = StrData & " " & CStr(NETS(j).TSYU)
                            ' The key is the converted coordinate text plus TSYU. If a pad already
                            ' taken in this net produced the same key in MaterialList, this point
                            ' is skipped.
                            If MaterialList.IndexOf(StrData) < 0 Then
                                '
                                'NETの先頭点からdrcデータを抽出する
                                '端子の場合はコネクト面のパッドに対してdrc抽出を行う
                                'SIG_StringはPA1なので、端子に接続はないが、、
                                '参照点からのDRC抽出を行う。SIG_Stringの端子がPAのとき
                                '
                                ttmp = -1
                                Dim tsyu As Short
                                ' A positive TSYU is passed on to the pick, and zero or less
                                ' becomes -1. CppDrcPckAll receives it together with 1 and the
                                ' point's X and Y, and returns crctb, the number of hits; zero or
                                ' less means nothing is written for this point.
                                If NETS(j).TSYU > 0 Then
                                    tsyu = NETS(j).TSYU   'Pin Unit tsyu
                                Else
                                    tsyu = -1
                                End If

                                crctb = DataSetLibrary.DataSet.Instance().CppFacade.CppDrcPckAll(tsyu, 1, NETS(j).X, NETS(j).Y)

                                If crctb > 0 Then

                                    ' rctb is sized to exactly crctb entries (0 to crctb-1) before
                                    ' DRCPCK_GET is handed its first element, and the loop below
                                    ' reads that many.
                                    ReDim_UTILITY.DoReDim(rctb, crctb - 1, False)
                                    DRCPCK_GET(rctb(0))

                                    For pntbuf = 0 To crctb - 1

                                        ' A fid of 1 is treated as a pad hit and keyed "bsr/psr",
                                        ' like the first pass; any other fid is keyed by bsr
                                        ' alone.
                                        If rctb(pntbuf).fid = 1 Then
                                            bunridx = rctb(pntbuf).bsr & "/" & rctb(pntbuf).psr

                                            If bunridxList.IndexOf(bunridx) < 0 Then
                                                ' Removing the key marks the pad as reached by a
                                                ' net. This happens before the component lookup, so
                                                ' a pad whose component is not found is also left
                                                ' out of the $NONE$ block.
                                                RList.Remove(bunridx)

                                                ' The record supplies the component origin R(0),
                                                ' R(1) and rotation R(2). The pad supplies its
                                                ' offset R(0), R(1), which is kept in bRoot and
                                                ' mybrot for the stacked-pad search.
                                                TFDT = TF_DT(rctb(pntbuf).bsr)
                                                rootbtf = TFDT.R(0)
                                                rooty = TFDT.R(1)
                                                Dim myrot As Double
                                                myrot = TFDT.R(2)

                                                BTFDT = BTF_DT(rctb(pntbuf).psr)
                                                Dim bRoot As Double
                                                Dim mybrot As Double
                                                bRoot = BTFDT.R(0)
                                                mybrot = BTFDT.R(1)

                                                Dim ttmp2 As Double
                                                Dim ttmp3 As Double
                                                ' The pad's absolute point is origin plus offset,
                                                ' handed to RotateAbsPoint with the origin and the
                                                ' cosine and sine of R(2); Math.Cos and Math.Sin
                                                ' take R(2) as radians. For example, origin (10, 20)
                                                ' and offset (5, 0) give (15, 20) before rotation.
                                                ttmp2 = BTFDT.R(0) + rootbtf
                                                ttmp3 = BTFDT.R(1) + rooty
                                                Dim Rcos As Double
                                                Dim Rsin As Double
                                                Rcos = Math.Cos(myrot)
                                                Rsin = Math.Sin(myrot)
                                                RotateAbsPoint(rootbtf, rooty, ttmp2, ttmp3, Rcos, Rsin)
                                                XY_Cnv(ttmp2, ttmp3, StrData)
                                                StrData = StrData & " "

                                                ' The MaterialList key is the converted point plus
                                                ' "0" for typ 13 pads, or plus the pad's L value
                                                ' otherwise. This is the key compared with the
                                                ' coordinate-plus-TSYU text of later NETS points.
                                                If BTFDT.typ = 13 Then
                                                    StrData = StrData & "0"
                                                Else
                                                    StrData = StrData & CStr(BTFDT.L)
                                                End If

                                                MaterialList.Add(StrData)
                                                ' From here StrData builds the pin line "SNT TOP
                                                ' <T|B> <component No> <pin index>".
                                                StrData = "SNT TOP "

                                                GETFIELD_TFDT(TFDT, WW1(0))
                                                PinName = ""

                                                ' The component name is read from the record's field
                                                ' characters c(0) to c(49), stopping at the first
                                                ' element equal to Nothing, so at most 50 characters
                                                ' are used.
                                                For f1 = 0 To 49
                                                    If WW1(0).c(f1) = Nothing Then
                                                        Exit For
                                                    Else
                                                        PinName = PinName & Chr(WW1(0).c(f1))
                                                    End If
                                                Next
                                                '該当の部品名称を検索する
                                                For f1 = 1 To CmpData(0).No
                                                    If CmpData(f1).CName = PinName Then
                                                        Exit For
                                                    End If
                                                Next

                                                ' When no CName matches, the For loop leaves f1 at
                                                ' CmpData(0).No + 1, so this test is the "found"
                                                ' check; with 3 components and no match, f1 ends at
                                                ' 4. A hit whose component is not found writes
                                                ' nothing and is not added to bunridxList.
                                                If f1 <= CmpData(0).No Then

                                                    ' A CSNTData record is made as soon as the component
                                                    ' is found, before any pin matches. NID is the net
                                                    ' number, Pindex and Cindex are the record and pad
                                                    ' indexes, and sid is the running mylayer count,
                                                    ' which numbers the records 0, 1, 2 and so on within
                                                    ' each net.
                                                    If CSNTCnt >= CSNTMax Then
                                                        CSNTMax = CSNTMax + 100
                                                        ReDim Preserve CSNTData(CSNTMax)
                                                    End If
                                                    fc = CSNTCnt
                                                    CSNTData(fc).NID = NetData(i).No
                                                    CSNTData(fc).Pindex = rctb(pntbuf).bsr
                                                    CSNTData(fc).Cindex = rctb(pntbuf).psr
                                                    CSNTData(fc).sid = mylayer
                                                    mylayer = mylayer + 1
                                                    CSNTCnt = CSNTCnt + 1

                                                    ' TB 0 gives "T", and any other value gives "B".
                                                    If CmpData(f1).TB = 0 Then
                                                        StrData = StrData & "T "
                                                    Else
                                                        StrData = StrData & "B "
                                                    End If

                                                    StrData = StrData & CStr(CmpData(f1).No) & " "

                                                    ' Only pin-capable pad types get a pin line; other
                                                    ' pads take the Else branch further down, which
                                                    ' writes a header and FID lines only.
                                                    If BTFDT.typ = 13 Or BTFDT.typ = 14 Or BTFDT.typ = 2 Then
                                                        FootPrint = ""

                                                        GETFIELD_TFDT(BTFDT, WW1(0))
                                                        '内部コード
                                                        If WW1(0).c_Length > 0 Then
                                                            FootPrint = WW1(0).c_String
                                                        Else
                                                            If BTFDT.typ = 14 Or BTFDT.typ = 2 Then
                                                                PinNo = WW1(0).L(0)
                                                            Else
                                                                PinNo = WW1(0).L(66)
                                                            End If
                                                            If PinNo > 0 Then
                                                                FootPrint = CStr(PinNo)
                                                            End If
                                                        End If

                                                        If FootPrint.Length > 0 Then

                                                            ' The pin line is written only if some NetData entry
                                                            ' pairs this net name with this component name. The
                                                            ' pin index is the position fc of FootPrint within
                                                            ' the component's slice of PinNameList starting at
                                                            ' PinIdx; for PinIdx 40 and a match at
                                                            ' PinNameList(42), the line ends in "2".
                                                            For NetIdx = 1 To NetData(0).No
                                                                If NetData(NetIdx).SName = Str And NetData(NetIdx).CName = PinName Then

                                                                    For fc = 0 To CmpData(f1).PinCnt - 1
                                                                        If FootPrint = PinNameList(CmpData(f1).PinIdx + fc) Then
                                                                            StrData = StrData & CStr(fc)
                                                                            ' StrArray stops the same pin line from being
                                                                            ' written twice in one net, but the FID lines below
                                                                            ' are still written for each hit not yet in
                                                                            ' bunridxList.
                                                                            If StrArray.IndexOf(StrData) < 0 Then

                                                                                PutData.Add(StrData)
                                                                                StrArray.Add(StrData)
                                                                                bunridxList.Add(bunridx)
                                                                            End If

                                                                            ' Typ 13 pads end with the pin line and their own
                                                                            ' FID lines; emptying StrData keeps the length test
                                                                            ' below from writing a SNT TRC line.
                                                                            If BTFDT.typ = 13 Then
                                                                                StrData = ""
                                                                            Else
                                                                                Dim bunidnt As Integer
                                                                                Dim layerid As Short

                                                                                ' A record whose L is 270 is side 0, and any other
                                                                                ' is side 1, matching TF_IX(270) and TF_IX(271) in
                                                                                ' the first pass. The side picks which half of the
                                                                                ' pad group is searched.
                                                                                If TFDT.L = 270 Then
                                                                                    bunidnt = 0
                                                                                Else
                                                                                    bunidnt = 1
                                                                                End If

                                                                                ' R(7) of the record again selects its BF_IX pad
                                                                                ' group, whose per-side SP and EP bound the search.
                                                                                TF_Limit2 = BF_IX(TFDT.R(7))
                                                                                tmp1 = TF_Limit2.SP(bunidnt)

                                                                                TF_Limit2 = BF_IX(TFDT.R(7))
                                                                                tmp2 = TF_Limit2.EP(bunidnt)

                                                                                ' This search runs through EP(bunidnt) inclusive
                                                                                ' and skips the pad itself.
                                                                                For ttmp = tmp1 To tmp2
                                                                                    ' A stacked pad is another pad of the group with the
                                                                                    ' same typ whose offset equals this pad's bRoot and
                                                                                    ' mybrot within 0.001 on both axes.
                                                                                    If ttmp <> rctb(pntbuf).psr Then
                                                                                        If BTF_DT(ttmp).typ = BTFDT.typ Then
                                                                                            If Math.Abs(BTF_DT(ttmp).R(0) - (bRoot)) < 0.001 And _
                                                                                               Math.Abs(BTF_DT(ttmp).R(1) - (mybrot)) < 0.001 Then

                                                                                                layerid = 0
                                                                                                ' The pad's layer L is looked up in Pcnv(1 to PNo),
                                                                                                ' and the first entry with a matching LNO gives
                                                                                                ' L_ZOK. layerid stays 0 when none matches, and 0
                                                                                                ' passes neither side test.
                                                                                                For tmp3 = 1 To Pcnv(0).PNo
                                                                                                    If Pcnv(tmp3).LNO = BTF_DT(ttmp).L Then
                                                                                                        layerid = Pcnv(tmp3).L_ZOK
                                                                                                        Exit For
                                                                                                    End If
                                                                                                Next

                                                                                                ' Only L_ZOK values 4 or 5 on side 0, or 14 or 15 on
                                                                                                ' side 1, let a stacked pad add a FID line.
                                                                                                If (bunidnt = 0 And (layerid = 4 Or layerid = 5)) Or _
                                                                                                        (bunidnt = 1 And (layerid = 14 Or layerid = 15)) Then
                                                                                                    '指定された座標点のレイヤーを確認後、
                                                                                                    'レイヤー情報が一致する場合
                                                                                                    'FIDテーブルと比較して一致したものが
                                                                                                    'ランドデータのピン情報として出力する
                                                                                                    For tmp3 = 0 To FidCnt - 1
                                                                                                        ' Only the first FidData entry for this record and
                                                                                                        ' stacked pad is considered. If CheckDRCData rejects
                                                                                                        ' it, the search stops; otherwise one line "FID
                                                                                                        ' <kind> LId Bid" is written, with kind C for 0, L
                                                                                                        ' for 1 and H for any other value.
                                                                                                        If FidData(tmp3).BP = rctb(pntbuf).bsr And FidData(tmp3).PP = ttmp Then
                                                                                                            If CheckDRCData(FidData(tmp3)) = False Then
                                                                                                                Exit For
                                                                                                            End If
                                                                                                            StrData = "FID "
                                                                                                            Select Case FidData(tmp3).Kind
                                                                                                                Case 0
                                                                                                                    StrData = StrData & "C "
                                                                                                                Case 1
                                                                                                                    StrData = StrData & "L "
                                                                                                                Case Else
                                                                                                                    StrData = StrData & "H "
                                                                                                            End Select

                                                                                                            StrData = StrData & CStr(FidData(tmp3).LId) & " "
                                                                                                            StrData = StrData & CStr(FidData(tmp3).Bid)
                                                                                                            PutData.Add(StrData)
                                                                                                            Exit For
                                                                                                        End If
                                                                                                    Next
                                                                                                End If

                                                                                            End If
                                                                                        End If
                                                                                    End If
                                                                                Next
                                                                                ' After the stacked pads, a SNT TRC line opens the
                                                                                ' FID lines of the hit pad itself.
                                                                                StrData = "SNT TRC"
                                                                            End If

                                                                            If StrData.Length > 0 Then
                                                                                PutData.Add(StrData)
                                                                            End If

                                                                            ' Unlike the stacked search, every FidData entry for
                                                                            ' this record and pad is written here. An entry
                                                                            ' rejected by CheckDRCData is skipped, and the rest
                                                                            ' still follow.
                                                                            For tmp3 = 0 To FidCnt - 1
                                                                                If FidData(tmp3).BP = rctb(pntbuf).bsr And FidData(tmp3).PP = rctb(pntbuf).psr Then
                                                                                    If CheckDRCData(FidData(tmp3)) = False Then
                                                                                        Continue For
                                                                                    End If
                                                                                    StrData = "FID "
                                                                                    Select Case FidData(tmp3).Kind
                                                                                        Case 0
                                                                                            StrData = StrData & "C "
                                                                                        Case 1
                                                                                            StrData = StrData & "L "
                                                                                        Case Else
                                                                                            StrData = StrData & "H "
                                                                                    End Select

                                                                                    StrData = StrData & CStr(FidData(tmp3).LId) & " "
                                                                                    StrData = StrData & CStr(FidData(tmp3).Bid)
                                                                                    PutData.Add(StrData)
                                                                                End If
                                                                            Next

                                                                            ' The GoTo leaves both the NetData loop and the pin
                                                                            ' loop after the first matching pin, so each hit
                                                                            ' writes its pin line at most once.
                                                                            GoTo PIN_SET
                                                                        End If
                                                                    Next
                                                                End If
                                                            Next
                                                        End If
                                                    Else
                                                        ' Pads of other types write no pin line. Only the
                                                        ' first FidData entry for this record and pad is
                                                        ' used, under a "SNT PLN S C 0" header for pad typ 9
                                                        ' or 10 and under "SNT TRC" otherwise.
                                                        ttmp = -1

                                                        For fc = 0 To FidCnt - 1
                                                            If FidData(fc).BP = rctb(pntbuf).bsr And FidData(fc).PP = rctb(pntbuf).psr Then
                                                                BTFDT = BTF_DT(rctb(pntbuf).psr)
                                                                If BTFDT.typ = 9 Or BTFDT.typ = 10 Then
                                                                    PutData.Add("SNT PLN S C 0")
                                                                Else
                                                                    PutData.Add("SNT TRC")
                                                                End If
                                                                ' The header is already in PutData when CheckDRCData
                                                                ' is asked, so a rejected entry leaves the header
                                                                ' without FID lines and ends the search.
                                                                If CheckDRCData(FidData(fc)) = False Then
                                                                    Exit For
                                                                End If
                                                                StrData = "FID "
                                                                Select Case FidData(fc).Kind
                                                                    Case 0
                                                                        StrData = StrData & "C "
                                                                    Case 1
                                                                        StrData = StrData & "L "
                                                                    Case Else
                                                                        StrData = StrData & "H "
                                                                End Select

                                                                StrData = StrData & CStr(FidData(fc).LId) & " "
                                                                StrData = StrData & CStr(FidData(fc).Bid)
                                                                PutData.Add(StrData)

                                                                ' Kind 0 and 1 entries with Eid above Bid cover a
                                                                ' run of points: after the first FID a SNT TRC line
                                                                ' is added, then one FID line per further point. For
                                                                ' example, Kind 1, LId 7, Bid 3, Eid 5 writes "FID L
                                                                ' 7 3", "SNT TRC", "FID L 7 4" and "FID L 7 5".
                                                                If FidData(fc).Kind < 2 And FidData(fc).Eid > FidData(fc).Bid Then

                                                                    StrData = "SNT TRC"
                                                                    PutData.Add(StrData)
                                                                    For tmp3 = FidData(fc).Bid + 1 To FidData(fc).Eid
                                                                        StrData = "FID "
                                                                        If FidData(fc).Kind = 0 Then
                                                                            StrData = StrData & "C "
                                                                        Else
                                                                            StrData = StrData & "L "
                                                                        End If
                                                                        StrData = StrData & CStr(FidData(fc).LId) & " "
                                                                        StrData = StrData & CStr(tmp3)
                                                                        PutData.Add(StrData)
                                                                    Next
                                                                End If
                                                                Exit For
                                                            End If
                                                        Next

                                                    End If
' Every hit whose component was found is marked here, whether or not a pin matched, so later picks
' in the same net skip it.
PIN_SET:
                                                    bunridxList.Add(bunridx)
                                                End If
                                            End If
                                        Else
                                            ' Non-pad hits use the bare record index as their key,
                                            ' which never matches a "record/pad" key in
                                            ' bunridxList or RList.
                                            bunridx = CStr(rctb(pntbuf).bsr)

                                            If bunridxList.IndexOf(bunridx) < 0 Then

                                                ' For records with RID 1, the header depends on the
                                                ' record's typ: 10 gives a plane header, 13 a via
                                                ' header and anything else a trace header. All
                                                ' FidData entries of the record then follow under
                                                ' that one header.
                                                If TF_DT(rctb(pntbuf).bsr).RID = 1 Then

                                                    Select Case TF_DT(rctb(pntbuf).bsr).typ
                                                        Case 10
                                                            StrData = "SNT PLN S C 0"
                                                            ttmp = -1
                                                        Case 13
                                                            StrData = "SNT VIA"
                                                            ttmp = CSng(bunridx)
                                                        Case Else
                                                            StrData = "SNT TRC"
                                                            ttmp = -1
                                                    End Select

                                                    PutData.Add(StrData)

                                                    ' Every FidData entry whose BP is this record is
                                                    ' written, whatever its PP. Rejected entries are
                                                    ' skipped without ending the loop.
                                                    For fc = 0 To FidCnt - 1
                                                        If FidData(fc).BP = rctb(pntbuf).bsr Then
                                                            If CheckDRCData(FidData(fc)) = False Then
                                                                Continue For
                                                            End If
                                                            StrData = "FID "
                                                            Select Case FidData(fc).Kind
                                                                Case 0
                                                                    StrData = StrData & "C "
                                                                Case 1
                                                                    StrData = StrData & "L "
                                                                Case Else
                                                                    StrData = StrData & "H "
                                                            End Select

                                                            StrData = StrData & CStr(FidData(fc).LId) & " "
                                                            StrData = StrData & CStr(FidData(fc).Bid)
                                                            PutData.Add(StrData)

                                                            ' Here runs of points are written straight after the
                                                            ' first FID, with no extra SNT TRC line between
                                                            ' them.
                                                            If FidData(fc).Kind < 2 And FidData(fc).Eid > FidData(fc).Bid Then
                                                                For tmp3 = FidData(fc).Bid + 1 To FidData(fc).Eid
                                                                    StrData = "FID "
                                                                    If FidData(fc).Kind = 0 Then
                                                                        StrData = StrData & "C "
                                                                    Else
                                                                        StrData = StrData & "L "
                                                                    End If
                                                                    StrData = StrData & CStr(FidData(fc).LId) & " "
                                                                    StrData = StrData & CStr(tmp3)
                                                                    PutData.Add(StrData)
                                                                Next
                                                            End If
                                                        End If
                                                    Next
                                                Else
                                                    ' Records with any other RID are written via by via.
                                                    ' Each pass through FidData writes the entries of
                                                    ' one via under a single "SNT VIA" line, plus any
                                                    ' non-via entries met while no via is open, each
                                                    ' under its own header. tmp2 holds the record index,
                                                    ' fc the count of vias done, and rootidx the
                                                    ' position where the last via started.
                                                    tmp2 = rctb(pntbuf).bsr
                                                    bViaFlg = 0
                                                    ttmp = -1
                                                    fc = 0
                                                    rootidx = -1
                                                    Dim rootflg As Boolean = False
                                                    Do While True

                                                        For tmp1 = rootidx + 1 To FidCnt - 1

                                                            If FidData(tmp1).BP = tmp2 Then

                                                                ' While no via is open, entries that belong to a via
                                                                ' already written are skipped.
                                                                If ttmp < 0 Then
                                                                    For tmp3 = 0 To fc - 1
                                                                        If FidData(tmp1).Via = rootbunridx(tmp3) Then
                                                                            rootflg = True
                                                                            Exit For
                                                                        End If
                                                                    Next
                                                                    If rootflg Then
                                                                        rootflg = False
                                                                        Continue For
                                                                    End If
                                                                End If

                                                                ' The first entry with a Via id of 0 or more opens
                                                                ' that via. Its header is written, ttmp takes the
                                                                ' id, and rootidx remembers the position so the next
                                                                ' pass starts just after it.
                                                                If ttmp < 0 And FidData(tmp1).Via >= 0 Then

                                                                    StrData = "SNT VIA"
                                                                    ttmp = FidData(tmp1).Via
                                                                    PutData.Add(StrData)
                                                                    rootidx = tmp1
                                                                ElseIf ttmp >= 0 And FidData(tmp1).Via <> ttmp Then
                                                                    Continue For
                                                                ElseIf ttmp < 0 Then
                                                                    bNotVia = 0

                                                                    If TF_DT(tmp2).typ = 9 Then
                                                                        StrData = "SNT PLN S C 0"
                                                                        bNotVia = 1
                                                                    Else
                                                                        StrData = "SNT TRC"
                                                                    End If
                                                                    PutData.Add(StrData)
                                                                End If

                                                                ' A rejected entry is skipped, but any header
                                                                ' already written for it above stays in PutData.
                                                                If CheckDRCData(FidData(tmp1)) = False Then
                                                                    Continue For
                                                                End If

                                                                StrData = "FID "
                                                                Select Case FidData(tmp1).Kind
                                                                    Case 0
                                                                        StrData = StrData & "C "
                                                                    Case 1
                                                                        StrData = StrData & "L "
                                                                    Case Else
                                                                        StrData = StrData & "H "
                                                                End Select

                                                                StrData = StrData & CStr(FidData(tmp1).LId) & " "
                                                                StrData = StrData & CStr(FidData(tmp1).Bid)
                                                                PutData.Add(StrData)

                                                                ' For a run of points, a plane entry (bNotVia 1)
                                                                ' gets a SNT TRC line between its first FID and the
                                                                ' rest, and bNotVia is cleared. Entries inside an
                                                                ' open via and plain trace entries continue without
                                                                ' a new header.
                                                                If FidData(tmp1).Kind < 2 And FidData(tmp1).Eid > FidData(tmp1).Bid Then

                                                                    If ttmp < 0 And FidData(tmp1).Via >= 0 Then
                                                                        StrData = "SNT VIA"
                                                                        ttmp = FidData(tmp1).Via
                                                                        PutData.Add(StrData)
                                                                    ElseIf (ttmp >= 0 And FidData(tmp1).Via < 0) Or (ttmp < 0 And bNotVia = 1) Then
                                                                        StrData = "SNT TRC"
                                                                        ttmp = -1
                                                                        bNotVia = 0
                                                                        PutData.Add(StrData)
                                                                    End If

                                                                    For tmp3 = FidData(tmp1).Bid + 1 To FidData(tmp1).Eid
                                                                        StrData = "FID "
                                                                        If FidData(tmp1).Kind = 0 Then
                                                                            StrData = StrData & "C "
                                                                        Else
                                                                            StrData = StrData & "L "
                                                                        End If
                                                                        StrData = StrData & CStr(FidData(tmp1).LId) & " "
                                                                        StrData = StrData & CStr(tmp3)
                                                                        PutData.Add(StrData)
                                                                    Next
                                                                End If

                                                            End If
                                                        Next

                                                        ' Take one record with entries A(Via -1), B(Via 5),
                                                        ' C(Via 5), D(Via -1), E(Via 8). Pass 1 writes A,
                                                        ' opens via 5 at B, writes B and C, and passes over
                                                        ' D and E; then 5 is recorded. Pass 2 starts after
                                                        ' B, skips C, writes D under a trace header, and
                                                        ' opens via 8 at E. Pass 3 finds nothing new, so
                                                        ' ttmp stays -1 and the loop ends. A first pass that
                                                        ' opens no via also ends it.
                                                        If rootidx >= 0 Then
                                                            If ttmp < 0 Then
                                                                '先頭点がビア
                                                                rootidx = -1
                                                                Exit Do
                                                            End If
                                                            ' The finished via id is stored in rootbunridx(fc -
                                                            ' 1) after the array grows to fc + 1 slots. ttmp is
                                                            ' then reset so the next pass starts with no via
                                                            ' open.
                                                            fc = fc + 1
                                                            ReDim Preserve rootbunridx(fc)
                                                            rootbunridx(fc - 1) = ttmp
                                                            '処理後のビアIDを記録する
                                                            ttmp = -1
                                                        Else
                                                            Exit Do
                                                        End If
                                                    Loop
                                                End If

                                                ' The record is marked as handled in this net,
                                                ' whichever RID branch ran.
                                                bunridxList.Add(bunridx)
                                            End If
                                        End If
                                    Next
                                End If
                            End If
                        End If
                    End If
                Next
            End If
        Next

        ' Pads left in RList were never hit by any net's DRC pick. They are written under a NET
        ' $NONE$ block numbered one above the last NetData entry, for example "# NET 43" when that
        ' entry's No is 42.
        If RList.Count > 0 Then
            PutData.Add("#")
            PutData.Add("# NET " & CStr(NetData(NetData(0).No).No + 1))
            PutData.Add("NET $NONE$")
            mylayer = 0

            For i = 0 To RList.Count - 1
                ' Fields 1 and 2 of StrSep on "/" give back the record index and the pad index,
                ' reversing the "record/pad" text built in the first pass.
                bunridx = StrSep(RList(i), "/", 1)
                ttmp = CSng(bunridx)

                TFDT = TF_DT(ttmp)

                Dim TFBase As Single
                Dim TFPad As Single
                Dim rootx As Single
                ' TFBase keeps the record index because ttmp is reused as the For variable of the
                ' stacked-pad search below. rootx keeps R(7), the record's BF_IX pad group.
                TFBase = ttmp
                rootbtf = TFDT.R(0)
                rooty = TFDT.R(1)
                Dim myrot As Double
                myrot = TFDT.R(2)
                rootx = TFDT.R(7)

                bunridx = StrSep(RList(i), "/", 2)
                TFPad = CSng(bunridx)

                BTFDT = BTF_DT(TFPad)

                StrData = "SNT TOP "

                GETFIELD_TFDT(TFDT, WW1(0))
                PinName = ""

                For f1 = 0 To 49
                    If WW1(0).c(f1) = Nothing Then
                        Exit For
                    Else
                        PinName = PinName & Chr(WW1(0).c(f1))
                    End If
                Next
                '該当の部品名称を検索する
                For f1 = 1 To CmpData(0).No
                    If CmpData(f1).CName = PinName Then
                        Exit For
                    End If
                Next

                ' The same component lookup and CSNTData record as in the net loop are used here,
                ' with NID set to the $NONE$ net number and sid counting from 0 within this block.
                If f1 <= CmpData(0).No Then

                    If CSNTCnt >= CSNTMax Then
                        CSNTMax = CSNTMax + 100
                        ReDim Preserve CSNTData(CSNTMax)
                    End If
                    fc = CSNTCnt
                    CSNTData(fc).NID = NetData(NetData(0).No).No + 1
                    CSNTData(fc).Pindex = ttmp
                    CSNTData(fc).Cindex = TFPad
                    CSNTData(fc).sid = mylayer
                    mylayer = mylayer + 1
                    CSNTCnt = CSNTCnt + 1

                    If CmpData(f1).TB = 0 Then
                        StrData = StrData & "T "
                    Else
                        StrData = StrData & "B "
                    End If

                    StrData = StrData & CStr(CmpData(f1).No) & " "

                    ' Here the pin line is written for the first matching pin without consulting
                    ' NetData or StrArray, since these pads reached no net.
                    If BTFDT.typ = 13 Or BTFDT.typ = 14 Or BTFDT.typ = 2 Then
                        FootPrint = ""

                        GETFIELD_TFDT(BTFDT, WW1(0))
                        '内部コード
                        If WW1(0).c_Length > 0 Then
                            FootPrint = WW1(0).c_String
                        Else
                            If BTFDT.typ = 14 Or BTFDT.typ = 2 Then
                                PinNo = WW1(0).L(0)
                            Else
                                PinNo = WW1(0).L(66)
                            End If
                            If PinNo > 0 Then
                                FootPrint = CStr(PinNo)
                            End If
                        End If

                        If FootPrint.Length > 0 Then

                            For fc = 0 To CmpData(f1).PinCnt - 1
                                If FootPrint = PinNameList(CmpData(f1).PinIdx + fc) Then
                                    StrData = StrData & CStr(fc)
                                    PutData.Add(StrData)

                                    If BTFDT.typ = 13 Then
                                        StrData = ""
                                    Else
                                        Dim root2bn As Double
                                        Dim root2bl As Double
                                        Dim ttmp2 As Double
                                        Dim ttmp3 As Double

                                        root2bn = BTFDT.R(0)
                                        root2bl = BTFDT.R(1)
                                        ttmp2 = BTFDT.R(0) + rootbtf
                                        ttmp3 = BTFDT.R(1) + rooty
                                        Dim Rcos As Double
                                        Dim Rsin As Double
                                        Rcos = Math.Cos(myrot)
                                        Rsin = Math.Sin(myrot)

                                        RotateAbsPoint(rootbtf, rooty, ttmp2, ttmp3, Rcos, Rsin)

                                        Dim bunidnt As Integer
                                        Dim layerid As Short

                                        ' The side rule matches the net loop: side 0 for a record
                                        ' L of 270, side 1 otherwise, and BF_IX(rootx) supplies
                                        ' the SP and EP of that side.
                                        If TFDT.L = 270 Then
                                            bunidnt = 0
                                        Else
                                            bunidnt = 1
                                        End If
                                        TF_Limit2 = BF_IX(rootx)
                                        tmp1 = TF_Limit2.SP(bunidnt)

                                        TF_Limit2 = BF_IX(rootx)
                                        tmp2 = TF_Limit2.EP(bunidnt)

                                        For ttmp = tmp1 To tmp2
                                            If ttmp <> TFPad Then
                                                If BTF_DT(ttmp).typ = BTFDT.typ Then
                                                    ' Candidates are compared with this pad's offset
                                                    ' root2bn/root2bl, within 0.001 on both axes.
                                                    If Math.Abs(BTF_DT(ttmp).R(0) - (root2bn)) < 0.001 And _
                                                       Math.Abs(BTF_DT(ttmp).R(1) - (root2bl)) < 0.001 Then

                                                        layerid = 0
                                                        For tmp3 = 1 To Pcnv(0).PNo
                                                            If Pcnv(tmp3).LNO = BTF_DT(ttmp).L Then
                                                                layerid = Pcnv(tmp3).L_ZOK
                                                                Exit For
                                                            End If
                                                        Next

                                                        ' The same L_ZOK side test and first-entry rule as
                                                        ' in the net loop apply, matched on TFBase and the
                                                        ' stacked pad.
                                                        If (bunidnt = 0 And (layerid = 4 Or layerid = 5)) Or _
                                                                (bunidnt = 1 And (layerid = 14 Or layerid = 15)) Then
                                                            For tmp3 = 0 To FidCnt - 1
                                                                If FidData(tmp3).BP = TFBase And FidData(tmp3).PP = ttmp Then
                                                                    If CheckDRCData(FidData(tmp3)) = False Then
                                                                        Exit For
                                                                    End If
                                                                    StrData = "FID "
                                                                    Select Case FidData(tmp3).Kind
                                                                        Case 0
                                                                            StrData = StrData & "C "
                                                                        Case 1
                                                                            StrData = StrData & "L "
                                                                        Case Else
                                                                            StrData = StrData & "H "
                                                                    End Select

                                                                    StrData = StrData & CStr(FidData(tmp3).LId) & " "
                                                                    StrData = StrData & CStr(FidData(tmp3).Bid)
                                                                    PutData.Add(StrData)
                                                                    Exit For
                                                                End If
                                                            Next
                                                        End If

                                                    End If
                                                End If
                                            End If
                                        Next
                                        ' A SNT TRC line and all accepted FidData entries of this
                                        ' record and pad follow. Typ 13 pads get only their FID
                                        ' lines, since StrData was emptied.
                                        StrData = "SNT TRC"
                                    End If

                                    If StrData.Length > 0 Then
                                        PutData.Add(StrData)
                                    End If

                                    For tmp3 = 0 To FidCnt - 1
                                        If FidData(tmp3).BP = TFBase And FidData(tmp3).PP = TFPad Then
                                            If CheckDRCData(FidData(tmp3)) = False Then
                                                Continue For
                                            End If
                                            StrData = "FID "
                                            Select Case FidData(tmp3).Kind
                                                Case 0
                                                    StrData = StrData & "C "
                                                Case 1
                                                    StrData = StrData & "L "
                                                Case Else
                                                    StrData = StrData & "H "
                                            End Select

                                            StrData = StrData & CStr(FidData(tmp3).LId) & " "
                                            StrData = StrData & CStr(FidData(tmp3).Bid)
                                            PutData.Add(StrData)
                                        End If
                                    Next
                                    ' Only the first matching pin is used for each key.
                                    Exit For
                                End If
                            Next

                        End If
                    End If

                End If
            Next
        End If

        ' Exit Sub keeps normal completion from running into the error label.
        Exit Sub

ERR_EXIT:

    End Sub

End Class
