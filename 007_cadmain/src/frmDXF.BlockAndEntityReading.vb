' Reads a DXF file one group-code/value pair at a time (code in Buff(0), value in Buff(1)) and
' collects block and entity geometry into shared form-level arrays. BlockRead handles the BLOCKS
' section and EntityRead the ENTITIES section; both use DataId to remember which entity type is
' open and send each following pair to the matching Dxf* handler. SkipId marks the current entity
' or block as ignored, and SunName holds the name of the block being read. When its length is
' zero, handlers treat the data as top-level entity data rather than block content. Errors are
' reported through ErrId and ModId instead of exceptions, so callers must check ErrId after each
' pair.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility

Partial Friend Class frmDXF
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Handles one pair inside the BLOCKS section. A "0" record opens a new entity or block and
    ''' sets DataId. A "2" record after BLOCK names the block and resets the per-block buffers. Any
    ''' other code goes to the handler chosen by DataId, unless SkipId is set.
    ''' </summary>
    Private Sub BlockRead()
        On Error GoTo ERR_BlockRead
        Dim i, ia, j, ja As Integer

        ' ENDSEC ends the section, so the section, entity and skip state are cleared before the
        ' next section starts.
        If Buff(0) = "0" And Buff(1) = "ENDSEC" Then
            SecId = 0
            DataId = 0
            SkipId = 0
            If YSunCnt > 0 Then
                '日影用ブロック使用図形のSUNタイプのポインタをセット
                For ia = 0 To YSunCnt - 1
                    ' Takes the first SunList entry whose Name matches. A shape whose block name
                    ' has no match keeps whatever SunData(1, …) already held.
                    For ja = 0 To SunCnt - 1
                        If YSunName(ia) = SunList(ja).Name Then
                            SunData(1, YSunIdx(ia)) = ja
                            Exit For
                        End If
                    Next ja
                Next
            End If
            Exit Sub
        End If
        ' SkipId 10 makes the rest of the section be ignored until ENDSEC.
        If SkipId = 10 Then Exit Sub

        If Buff(0) = "0" Then
            If Buff(1) = "BLOCK" Then
                ' A new BLOCK starts from empty text and polyline buffers. BlkTxtCnt = -1 makes
                ' the first TEXT or MTEXT in the block land at index 0.
                DataId = 1
                '文字列の初期化
                BlkTxtCnt = -1
                ReDim BlkTxt(0)
                ReDim BlkTxtPos(5, 0)
                '２次元ポリラインの初期化
                ReDim LWCnt(0)
                PolyLineCnt = -1
                ReDim PolyLineFlg(0)
                PolyLineMax = 0
                ReDim PolyLineSet(2, PolyLineMax)
                Exit Sub
            ElseIf Buff(1) = "ENDBLK" Then
                '日影用図形のSUNタイプ定義
                If SkipId = 0 Then
                    BlockReg()
                End If
                ' BlockReg runs only for blocks that were not skipped. Afterwards a block-level
                ' skip (1) is cleared, but SkipId 10 stays in force.
                DataId = 0
                If SkipId = 1 Then SkipId = 0
                ' Clearing SunName is what tells the handlers that later data is no longer block
                ' content.
                If Len(SunName) > 0 Then
                    SunName = ""
                    BlkId = -1
                    BlkX = 0
                    BlkY = 0
                End If
                Exit Sub
            ElseIf SkipId > 0 Then
                Exit Sub
            ElseIf PID = 0 And BlkId = 1 Then
                Exit Sub
            ElseIf Buff(1) = "LINE" Then
                ' Entity types are collected only inside a named block. When SunName is empty,
                ' DataId is left unchanged.
                If Len(SunName) > 0 Then
                    DataId = 10 'LINE
                End If
            ElseIf Buff(1) = "SOLID" Then
                If Len(SunName) > 0 Then
                    DataId = 20 'SOLID
                End If
            ElseIf Buff(1) = "MTEXT" Then
                If Len(SunName) > 0 Then
                    DataId = 30 'MTEXT
                    'ブロック文字のインデックス加算
                    BlkTxtCnt = BlkTxtCnt + 1
                    ReDim Preserve BlkTxt(BlkTxtCnt)
                    ReDim Preserve BlkTxtPos(5, BlkTxtCnt)
                End If
            ElseIf Buff(1) = "TEXT" Then
                If Len(SunName) > 0 Then
                    DataId = 40 'TEXT
                    'ブロック文字のインデックス加算
                    BlkTxtCnt = BlkTxtCnt + 1
                    ReDim Preserve BlkTxt(BlkTxtCnt)
                    ReDim Preserve BlkTxtPos(5, BlkTxtCnt)
                End If
            ElseIf Buff(1) = "POINT" Then
                If Len(SunName) > 0 Then
                    DataId = 50 'POINT
                    SunPtCnt = SunPtCnt + 1
                End If
            ElseIf Buff(1) = "ARC" Then
                If Len(SunName) > 0 Then
                    DataId = 60 'ARC
                End If
            ElseIf Buff(1) = "CIRCLE" Then
                If Len(SunName) > 0 Then
                    DataId = 70 'CIRCLE
                End If
            ElseIf Buff(1) = "INSERT" Then
                If Len(SunName) > 0 Then
                    DataId = 80 'INSERT
                    'Scpの定形INSERT用
                    IstCnt = IstCnt + 1
                    ReDim Preserve IstSet(9, IstCnt)
                    IstSet(0, IstCnt) = -1
                    For i = 1 To 8
                        IstSet(i, IstCnt) = 0
                    Next
                    For i = 4 To 7
                        IstSet(i, IstCnt) = 1
                    Next i
                End If
            ElseIf Buff(1) = "POLYLINE" Then
                If Len(SunName) > 0 Then
                    DataId = 81 'PLINE
                End If
            ElseIf Buff(1) = "LWPOLYLINE" Then
                If Len(SunName) > 0 Then
                    DataId = 82 'LWPOLYLINE
                End If
            ElseIf Buff(1) = "VERTEX" Then
                If Len(SunName) > 0 Then
                    DataId = 83 'VERTEX
                End If
            Else
                ' An unrecognised entity type clears DataId, so its pairs fall through the
                ' dispatch below without being handled.
                DataId = 0
            End If
            Exit Sub
        ElseIf Buff(0) = "2" Then
            ' A code 2 while a BLOCK header or another non-INSERT entity is open is taken as the
            ' block name. Inside an INSERT (DataId 80), code 2 goes to DxfInsert instead.
            If DataId <> 80 And DataId > 0 Then
                ' Block names starting with "*D" set BlkId 1. The code-70 flag check and the PID 0
                ' rule then apply to them.
                If VB.Left(Buff(1), 2) = "*D" Then
                    BlkId = 1
                Else
                    BlkId = 0
                End If
                DataId = 3 'BLOCK
                If PID = 0 And BlkId = 1 Then Exit Sub
                SunName = Buff(1)
                'X解析用データの初期化
                LCNT = 0
                ' LineSet starts with room for 21 lines (indexes 0–20). DxfLine grows it by 20 as
                ' needed.
                If lmax <= 0 Then lmax = 20
                ReDim LineSet(3, lmax)
                '面データ情報の初期化
                SDcnt = 0
                SunPtCnt = -1
                TextSet = ""
                '円弧始点・終点角
                ArcCnt = -1
                ReDim ArcDt(4, 0)
                SkipId = 0
                IstCnt = -1
                Exit Sub
            Else
                ' With DataId 0, the pair reaches the dispatch and matches no case, so it is
                ' dropped.
                GoTo SKIP_BlockRead
            End If
        ElseIf Buff(0) = "70" Then
            ' For "*D" blocks, a flag value other than 1 or 65 marks the whole block as skipped.
            If DataId = 3 And BlkId = 1 Then
                If Buff(1) <> "1" And Buff(1) <> "65" Then
                    SkipId = 1
                End If
            ElseIf DataId <> 3 Then
                GoTo SKIP_BlockRead
            End If
        Else
SKIP_BlockRead:
            ' A skipped entity or block drops all its data pairs here.
            If SkipId > 0 Then Exit Sub
            Select Case DataId
                Case 100
                    If Buff(0) = "100" And Buff(1) = "ACDBBLOCKEND" Then
                        DataId = 0
                        Exit Sub
                    End If
                Case 3 'BLOCK
                    DxfBlk()
                    If ErrId < 0 Then Exit Sub
                Case 10 'LINE
                    DxfLine()
                    If ErrId < 0 Then Exit Sub
                Case 20 'SOLID
                    DxfSolid()
                    If ErrId < 0 Then Exit Sub
                Case 30 'MTEXT
                    DxfMtext()
                    If ErrId < 0 Then Exit Sub
                Case 40 'TEXT
                    DxfText()
                    If ErrId < 0 Then Exit Sub
                Case 50 'POINT
                    DxfPoint()
                    If ErrId < 0 Then Exit Sub
                Case 60, 70 'ARC or CIRCLE 
                    DxfArc()
                    If ErrId < 0 Then Exit Sub
                Case 80 'INSERT
                    DxfInsert()
                    If ErrId < 0 Then Exit Sub
                Case 81 'PLINE
                    DxfPolyLine()
                    If ErrId < 0 Then Exit Sub
                Case 82 'LWPOLYLINE
                    DxfLwPolyLine()
                    If ErrId < 0 Then Exit Sub
                Case 83 'VERTEX
                    DxfVertex()
                    If ErrId < 0 Then Exit Sub
            End Select
        End If

        Exit Sub

ERR_BlockRead:
        ' Any runtime error in this routine reports ErrId -1 with ModId 103.
        ErrId = -1
        ModId = 103
    End Sub

    ''' <summary>
    ''' Handles one pair inside the ENTITIES section. An entity is complete only when the next "0"
    ''' record or ENDSEC arrives, so that record first hands the previous entity to DXF_TFDT_Put and
    ''' then sets up the new one.
    ''' </summary>
    Private Sub EntityRead()
        On Error GoTo ERR_EntityRead
        Dim i, WK As Integer

        If Buff(0) = "0" And Buff(1) = "ENDSEC" Then
            ' A POLYLINE header (DataId 20) is not flushed here, because its points arrive as
            ' VERTEX records and are flushed at SEQEND.
            If DataId > 0 And DataId <> 20 Then
                '図形データ取得処理
                If SkipId = 0 Then
                    WK = DXF_TFDT_Put(DataId)
                    ' DXF_TFDT_Put returns a negative value for failure (ErrId -20, ModId 104, and
                    ' the section state is left as it was) and a positive value to set DxfMCheck.
                    If WK < 0 Then
                        ErrId = -20
                        ModId = 104
                        Exit Sub
                    ElseIf WK > 0 Then
                        DxfMCheck = 1
                    End If
                End If
            End If
            SecId = 0
            DataId = 0
            SkipId = 0
            Exit Sub
        End If
        If SkipId = 10 Then Exit Sub

        If Buff(0) = "0" Then
            ' The previous entity is flushed only if it was not skipped. A skipped one just has
            ' SkipId cleared, so the new entity starts unskipped.
            If DataId > 0 And DataId <> 20 And DataId <> 100 Then
                If SkipId = 0 Then
                    '前の図形を処理する
                    '図形データ取得処理
                    WK = DXF_TFDT_Put(DataId)
                    If WK < 0 Then
                        ErrId = -20
                        ModId = 104
                        Exit Sub
                    ElseIf WK > 0 Then
                        DxfMCheck = 1
                    End If
                Else
                    SkipId = 0
                End If
                If DataId = 40 Then
                    Lid = ""
                End If
                DataId = 0
            ElseIf DataId = 100 Then
                ' Between VERTEX records DataId stays 100. Only SEQEND ends the polyline and
                ' flushes it.
                If Buff(1) = "SEQEND" Then
                    If SkipId = 0 Then
                        ' PolyLineCnt is reset to -1 at each POLYLINE. A polyline is stored only
                        ' when the count has risen above zero.
                        If PolyLineCnt > 0 Then
                            '図形データ取得処理
                            WK = DXF_TFDT_Put(DataId)
                            If WK < 0 Then
                                ErrId = -20
                                ModId = 104
                                Exit Sub
                            ElseIf WK > 0 Then
                                DxfMCheck = 1
                            End If
                        End If
                    Else
                        SkipId = 0
                    End If
                    DataId = 0
                End If
            End If

            '図形属性の識別と初期化
            If Buff(1) = "LINE" Then
                DataId = 10 'LINE
                'X解析用データの初期化
                LCNT = 0
                ' In this section LineSet may start with a single slot (lmax 0). DxfLine raises
                ' lmax to 20 after the first line.
                If lmax <= 0 Then lmax = 0
                ReDim LineSet(3, lmax)
            ElseIf Buff(1) = "POLYLINE" Then
                ' A POLYLINE only resets the vertex buffers. Its points come from the VERTEX
                ' records that follow.
                DataId = 20
                '開始点の描画（Ramp用）
                PolyLineCnt = -1
                ReDim PolyLineFlg(0)
                ReDim LWCnt(0)
                PolyLineFlg(0) = 0
                LWCnt(0) = 0
                PolyLineMax = 0
                ReDim PolyLineSet(2, PolyLineMax)
            ElseIf Buff(1) = "LWPOLYLINE" Then
                ' LWPOLYLINE uses two-element flag and count arrays, where POLYLINE uses
                ' one-element arrays.
                DataId = 30
                ReDim PolyLineFlg(1)
                ReDim LWCnt(1)
                PolyLineFlg(1) = 0
                LWCnt(0) = 0
            ElseIf Buff(1) = "MTEXT" Then
                DataId = 40
                ' If a skip is still pending at this point, the MTEXT is not collected.
                If SkipId <> 0 Then
                    DataId = 0
                End If
            ElseIf Buff(1) = "TEXT" Then
                DataId = 50
            ElseIf Buff(1) = "ARC" Then
                DataId = 60
            ElseIf Buff(1) = "CIRCLE" Then
                DataId = 70
            ElseIf Buff(1) = "LEADER" Then
                ' With PID 0, LEADER entities are skipped, but their polyline buffers are still
                ' reset. LWCnt(0) = 1 is used here, while LWPOLYLINE uses 0.
                DataId = 80
                If PID = 0 Then
                    SkipId = 1
                End If
                '２次元ポリライン初期化
                ReDim PolyLineFlg(1)
                ReDim LWCnt(1)
                PolyLineFlg(1) = 0
                LWCnt(0) = 1
                PolyLineCnt = -1
                PolyLineMax = 0
                ReDim PolyLineSet(2, PolyLineMax)
                Lid = ""
            ElseIf Buff(1) = "DIMENSION" Then
                ' Clearing SunName ensures that the DIMENSION's pairs are not treated as block
                ' content.
                DataId = 90
                'ポリラインデータの初期化
                PolyLineCnt = -1
                PolyLineMax = 0
                ReDim PolyLineSet(2, PolyLineMax)
                SunName = ""
                SunAgl = 0
                TextSet = ""
            ElseIf Buff(1) = "VERTEX" Then
                DataId = 100 'VERTEX
            ElseIf Buff(1) = "INSERT" Then
                DataId = 110 'INSERT
                'Scpの定形INSERT用
                IstCnt = 0
                ' A top-level INSERT keeps a single IstSet column, with the same defaults as an
                ' INSERT inside a block.
                ReDim IstSet(9, 0)
                IstSet(0, IstCnt) = -1
                For i = 1 To 8
                    IstSet(i, 0) = 0
                Next
                For i = 4 To 7
                    IstSet(i, 0) = 1
                Next i

            ElseIf Buff(1) = "SOLID" Then
                'Scp用Charの塗りつぶし処理
                DataId = 120
            Else
                'LINE,POLYLINE以外はスキップする
                DataId = 0
            End If
        End If

SKIP_EntityRead:
        ' Dispatch runs for every pair, including the "0" record that opened the entity. The
        ' handlers shown have no case for code "0", so they ignore that record.
        Select Case DataId
            Case 10 'LINE
                DxfLine()
                If ErrId < 0 Then Exit Sub
            Case 20 'POLYLINE
                DxfPolyLine()
                If ErrId < 0 Then Exit Sub
            Case 30 'LWPOLYLINE
                DxfLwPolyLine()
                If ErrId < 0 Then Exit Sub
            Case 40 'MTEXT
                DxfMtext()
                If ErrId < 0 Then Exit Sub
            Case 50 'TEXT
                DxfText()
                If ErrId < 0 Then Exit Sub
            Case 60, 70 'ARC 
                DxfArc()
                If ErrId < 0 Then Exit Sub
            Case 80 'LEADER
                DxfLeader()
                If ErrId < 0 Then Exit Sub
            Case 90 'DIMENSION
                DxfDimension()
                If ErrId < 0 Then Exit Sub
            Case 100 'VERTEX
                DxfVertex()
                If ErrId < 0 Then Exit Sub
            Case 110 'INSERT
                DxfInsert()
                If ErrId < 0 Then Exit Sub
            Case 120 'SOLID
                DxfSolid()
                If ErrId < 0 Then Exit Sub
        End Select

        Exit Sub

ERR_EntityRead:
        ' Conversion errors on coordinate codes 10–26 and angle codes 50 and 53 are ignored, and
        ' execution resumes at the statement after the failing one. Any other error reports ErrId
        ' -1 with ModId 104.
        i = CInt(Buff(0))
        ' And binds tighter than Or, so this reads as (10 ≤ i ≤ 26) Or i = 50 Or i = 53.
        If i >= 10 And i <= 26 Or i = 50 Or i = 53 Then
            Resume Next
        End If
        ErrId = -1
        ModId = 104
    End Sub

    ''' <summary>
    ''' Collects LINE start and end points into row LCNT of LineSet. Rows 0–1 hold the start X and
    ''' Y, and rows 2–3 hold the end X and Y.
    ''' </summary>
    Private Sub DxfLine()
        On Error GoTo ERR_DxfLine
        If SkipId > 0 Then Exit Sub
        Select Case Buff(0)
            Case "8" '組図
                ' In the entity section (SecId 4), when the trimmed GasoGai equals resource string
                ' 8299, every layer is accepted. Otherwise only the layer named in GasoGai is
                ' accepted. In the block path, lines outside a named block are skipped.
                If SecId = 4 Then
                    If Trim(GasoGai) = Common.UpgradeUtility.ResourcesGetString(8299) Then
                    ElseIf Trim(GasoGai) = Buff(1) Then
                    Else
                        SkipId = 1
                    End If
                Else
                    If Len(SunName) = 0 Then
                        'ﾌﾞﾛｯｸ内の要素以外は処理対象外
                        SkipId = 1
                    End If
                End If
            Case "10" '始点座標
                LineSet(0, LCNT) = CSng(Buff(1))
            Case "20"
                LineSet(1, LCNT) = CSng(Buff(1))
            Case "11" '終点座標
                LineSet(2, LCNT) = CSng(Buff(1))
            ' Code 21 closes the line record, so the end Y must arrive last. The Z codes that
            ' follow fall into Case Else.
            Case "21" 'END
                LineSet(3, LCNT) = CSng(Buff(1))
                LCNT = LCNT + 1
                ' Example: with lmax 20, the 20th line makes LCNT 20, so lmax becomes 40 and
                ' LineSet is resized to hold indexes 0–40 with its data kept.
                If lmax <= LCNT Then
                    lmax = lmax + 20
                    ReDim Preserve LineSet(3, lmax)
                End If
                Exit Sub
            Case Else

        End Select
        Exit Sub
ERR_DxfLine:
        ErrId = -1
        ModId = 201
        ' Unlike the other handlers, this one records the error and then continues with the next
        ' statement.
        Resume Next
    End Sub

    ''' <summary>
    ''' Collects SOLID corners as X/Y pairs in SdPos. Each X (codes 10–12) adds a column, and the
    ''' matching Y fills it and advances SDcnt. Code 13/23 is not collected, so at most three
    ''' corners are read per SOLID.
    ''' </summary>
    Private Sub DxfSolid()
        'Scp用SOLID描画処理
        On Error GoTo ERR_DxfSolid
        If SkipId > 0 Then Exit Sub
        Select Case Buff(0)
            Case "8"
                If SecId = 3 Then '内容ブロック中
                    If Len(SunName) = 0 Then
                        SkipId = 1
                    End If
                Else 'ENTITY SECTION内
                    ' In the entity section each SOLID's layer record restarts the corner count.
                    ' Inside a block, SDcnt is reset only at the block name, so corners from
                    ' several SOLIDs build up.
                    SDcnt = 0
                End If
                Exit Sub
            Case "10", "11", "12" 'X座標
                ' The column must exist before the Y code writes to it, so the X code always comes
                ' first.
                ReDim Preserve SdPos(1, SDcnt)
                SdPos(0, SDcnt) = CSng(Buff(1))
                Exit Sub
            Case "20", "21", "22" 'Y座標
                SdPos(1, SDcnt) = CSng(Buff(1))
                SDcnt = SDcnt + 1
            Case Else
                Exit Sub
        End Select
        Exit Sub
ERR_DxfSolid:
        ErrId = -1
        ModId = 202
    End Sub

    ''' <summary>
    ''' Reads MTEXT position, height, direction and text, into TxPos/TextSet for top-level entities
    ''' or into column BlkTxtCnt of BlkTxtPos/BlkTxt inside a block. BlkTxtPos rows are 0–1
    ''' position, 2 angle, 3 height, 4 width and 5 gap.
    ''' </summary>
    Private Sub DxfMtext()
        On Error GoTo ERR_DxfMtext
        Dim DummyString As String
        If SkipId > 0 Then Exit Sub
        Select Case Buff(0)
            Case "8" '組図
                If SecId = 4 Then
                    If Trim(GasoGai) = Common.UpgradeUtility.ResourcesGetString(8299) Then
                    ElseIf Trim(GasoGai) = Buff(1) Then
                    Else
                        SkipId = 1
                    End If
                    ' The angle defaults to 0 when no direction vector follows.
                    TxAgl = 0
                Else
                    If Len(SunName) = 0 Then
                        'ﾌﾞﾛｯｸ内の要素以外は処理対象外
                        SkipId = 1
                    Else
                        TxAgl = 0
                    End If
                End If
            Case "10" 'X座標
                If Len(SunName) = 0 Then
                    TxPos(0) = CSng(Buff(1))
                Else
                    BlkTxtPos(0, BlkTxtCnt) = CSng(Buff(1))
                End If
                Exit Sub
            Case "20" 'Y座標
                If Len(SunName) = 0 Then
                    TxPos(1) = CSng(Buff(1))
                Else
                    BlkTxtPos(1, BlkTxtCnt) = CSng(Buff(1))
                End If
                Exit Sub
            Case "40"
                If Len(SunName) = 0 Then
                    '文字の高さ
                    MHeight = CSng(Buff(1))
                    ' Example: a height of 2.5 gives a character width of 1.75 and a line gap of
                    ' 0.5.
                    MWidth = MHeight * 0.7
                    MGap = MHeight * 0.2
                Else
                    '文字の高さ
                    BlkTxtPos(3, BlkTxtCnt) = CSng(Buff(1))
                    BlkTxtPos(4, BlkTxtCnt) = BlkTxtPos(3, BlkTxtCnt) * 0.7 '文字間隔
                    BlkTxtPos(5, BlkTxtCnt) = BlkTxtPos(3, BlkTxtCnt) * 0.2 '行間隔
                End If
                Exit Sub
            Case "11" '文字方向（加算値）１
                ' TxAgl briefly holds the direction vector's X value until code 21 supplies Y and
                ' turns it into an angle.
                TxAgl = CSng(Buff(1))
            Case "21" '文字方向（加算値）２
                If Len(SunName) = 0 Then
                    If System.Math.Abs(TxAgl) > 0 Then
                        ' Atan2(y, x) gives the angle; for x = 1, y = 1 that is PI/4. When x is 0,
                        ' y > 0 gives PI/2, and any other y, including 0, gives 3*PI/2.
                        TxAgl = System.Math.Atan2(CDbl(Buff(1)), TxAgl)
                    ElseIf CSng(Buff(1)) > 0 Then
                        TxAgl = System.Math.PI / 2
                    Else
                        TxAgl = System.Math.PI * 3 / 2
                    End If
                Else
                    ' Same conversion as above, but the block text angle is stored in BlkTxtPos
                    ' row 2 and TxAgl keeps the X value.
                    If System.Math.Abs(TxAgl) > 0 Then
                        BlkTxtPos(2, BlkTxtCnt) = System.Math.Atan2(CDbl(Buff(1)), TxAgl)
                    ElseIf CSng(Buff(1)) > 0 Then
                        BlkTxtPos(2, BlkTxtCnt) = System.Math.PI / 2
                    Else
                        BlkTxtPos(2, BlkTxtCnt) = System.Math.PI * 3 / 2
                    End If
                End If
                Exit Sub
            Case "1", "3"
                ' The text is taken from SBuff, not Buff(1). Each code 1 or 3 record replaces the
                ' stored text rather than appending to it.
                DummyString = DxfMTextSet(SBuff)
                If Len(DummyString) > 0 Then
                    ' Stored text is capped at 256 characters.
                    If Len(DummyString) > 256 Then DummyString = VB.Left(DummyString, 256)
                    If Len(SunName) = 0 Then
                        TextSet = DummyString
                    Else
                        BlkTxt(BlkTxtCnt) = DummyString
                    End If
                Else
                    ' In the entity section, an MTEXT whose text converts to empty is skipped and
                    ' sets ModId 21.
                    If SecId = 4 Then '組図
                        SkipId = 1
                        ModId = 21
                    End If
                End If
            Case Else

        End Select
        Exit Sub
ERR_DxfMtext:
        ErrId = -1
        ModId = 203
    End Sub

    ''' <summary>
    ''' Reads single-line TEXT the same way as DxfMtext, except that the angle comes directly from
    ''' code 50 in degrees and code 41 scales the character width.
    ''' </summary>
    Private Sub DxfText()
        On Error GoTo ERR_DxfText
        Dim DummyString As String
        If SkipId > 0 Then Exit Sub
        Select Case Buff(0)
            Case "8" '組図
                If SecId = 4 Then
                    If Trim(GasoGai) = Common.UpgradeUtility.ResourcesGetString(8299) Then
                    ElseIf Trim(GasoGai) = Buff(1) Then
                    Else
                        SkipId = 1
                    End If
                    TxAgl = 0
                Else
                    If Len(SunName) = 0 Then
                        'ﾌﾞﾛｯｸ内の要素以外は処理対象外
                        SkipId = 1
                    Else
                        TxAgl = 0
                    End If
                End If
            Case "10" 'X座標
                If Len(SunName) = 0 Then
                    TxPos(0) = CSng(Buff(1))
                Else
                    BlkTxtPos(0, BlkTxtCnt) = CSng(Buff(1))
                End If
                Exit Sub
            Case "20" 'Y座標
                If Len(SunName) = 0 Then
                    TxPos(1) = CSng(Buff(1))
                Else
                    BlkTxtPos(1, BlkTxtCnt) = CSng(Buff(1))
                End If
                Exit Sub
            Case "50" '水平方向角
                If Len(SunName) = 0 Then
                    ' Degrees are converted to radians. For example, 90 gives PI/2, about 1.5708.
                    TxAgl = CSng(Buff(1)) * System.Math.PI / 180.0#
                Else
                    BlkTxtPos(2, BlkTxtCnt) = CSng(Buff(1)) * System.Math.PI / 180.0#
                End If
                Exit Sub
            Case "40"
                If Len(SunName) = 0 Then
                    '文字の高さ
                    MHeight = CSng(Buff(1))
                    MWidth = MHeight * 0.7
                    MGap = MHeight * 0.2
                Else
                    '文字の高さ
                    BlkTxtPos(3, BlkTxtCnt) = CSng(Buff(1))
                    BlkTxtPos(4, BlkTxtCnt) = BlkTxtPos(3, BlkTxtCnt) * 0.7 '文字間隔
                    BlkTxtPos(5, BlkTxtCnt) = BlkTxtPos(3, BlkTxtCnt) * 0.2 '行間隔
                End If
                Exit Sub
            Case "41" '長さ係数
                ' The width factor uses the height already read, so code 40 must come before 41.
                ' For example, height 2.5 and factor 0.8 give a width of 2.0. Zero or negative
                ' factors are ignored.
                If CSng(Buff(1)) > 0 Then
                    If Len(SunName) = 0 Then
                        MWidth = MHeight * CSng(Buff(1))
                    Else
                        BlkTxtPos(4, BlkTxtCnt) = BlkTxtPos(3, BlkTxtCnt) * CSng(Buff(1))
                    End If
                End If
                Exit Sub
            Case "1"
                DummyString = DxfTextSet(SBuff)
                If Len(DummyString) > 0 Then
                    If Len(DummyString) > 256 Then DummyString = VB.Left(DummyString, 256)
                    If Len(SunName) = 0 Then
                        TextSet = DummyString
                    Else
                        BlkTxt(BlkTxtCnt) = DummyString
                    End If
                Else
                    ' In the entity section, an empty converted TEXT is skipped and sets ModId 22.
                    If SecId = 4 Then 'タイトル
                        SkipId = 1
                        ModId = 22
                    End If
                End If
            Case Else

        End Select
        Exit Sub
ERR_DxfText:
        ErrId = -1
        ModId = 204
    End Sub

    ''' <summary>
    ''' Collects POINT coordinates inside blocks into SunPtPos. The index is SunPtCnt, which is
    ''' reset to -1 at the block name and raised by BlockRead at each POINT, so the first point
    ''' lands in column 0.
    ''' </summary>
    Private Sub DxfPoint()
        On Error GoTo ERR_DxfPoint
        If SkipId > 0 Then Exit Sub
        Dim BufId As String

        BufId = Buff(0)
        Select Case BufId
            Case "8"
                If SecId = 3 Then
                    If Len(SunName) = 0 Then
                        SkipId = 1
                    End If
                End If
            Case "10"
                ' The array is resized on the X code. The Y code assumes that column already
                ' exists.
                ReDim Preserve SunPtPos(1, SunPtCnt)
                SunPtPos(0, SunPtCnt) = CSng(Buff(1))
                Exit Sub
            Case "20"
                SunPtPos(1, SunPtCnt) = CSng(Buff(1))
                Exit Sub
            Case Else

        End Select
        Exit Sub
ERR_DxfPoint:
        ErrId = -1
        ModId = 205
    End Sub

End Class
