' Reads DXF entity data one group-code/value pair at a time: each routine looks at the code in
' Buff(0) and its text value in Buff(1), and stores it in form-level arrays for arcs, polylines,
' vertices, leaders, dimensions and block base points. A layer pair (code 8) can set SkipId to 1
' when the trimmed GasoGai is neither resource string 8299 nor the layer name, and from then on
' every routine except DxfBlk ignores further pairs until SkipId is cleared elsewhere. Counters
' such as ArcCnt and PolyLineCnt point at the current column, so each X pair must come before its
' Y and other values. Any conversion or index failure sets ErrId to -1 and a per-routine ModId.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports Microsoft.Win32
Imports Microsoft.VisualBasic.Compatibility
Imports Common

Partial Friend Class frmDXF
    Inherits System.Windows.Forms.Form

#Region "DXF_サブルーチン"
    '********************************************************************************
    '     機能      :"DXFファイル(ARC)読込制御処理　"
    '
    '     返り値    :
    '
    '     機能説明  :
    '
    '     備考      :
    '
    '********************************************************************************
    Private Sub DxfArc()
        ' A non-numeric value or an out-of-range column jumps to the handler, so the arrays keep
        ' whatever was written before the failure.
        On Error GoTo dxfArc_Err

        If SkipId > 0 Then Exit Sub

        Select Case Buff(0)
            Case "8"                   'レイヤー
                ' In section 4 the layer code both filters and starts a fresh arc list; in other
                ' sections an arc is kept only while SunName is non-empty.
                If SecId = 4 Then
                    If Trim(GasoGai) <> UpgradeUtility.ResourcesGetString(8299) Then
                        If Trim(GasoGai) <> Buff(1) Then
                            SkipId = 1
                        End If
                    End If

                    ' The reset happens even when the layer was just rejected, so ArcCnt is -1 and
                    ' the next code 10 opens column 0.
                    ArcCnt = -1
                    ReDim ArcDt(4, 0)
                    Exit Select
                Else
                    If Len(SunName) = 0 Then
                        SkipId = 1
                    End If
                    Exit Select
                End If

            Case "10"                  '(I)中心のX座標
                ' Each centre X opens a new column; codes 20, 40, 50 and 51 then fill that column.
                ' If one of them arrives while ArcCnt is still -1, the index fails and ModId
                ' becomes 206.
                ArcCnt = ArcCnt + 1
                ReDim Preserve ArcDt(4, ArcCnt)
                ArcDt(0, ArcCnt) = CSng(Buff(1))

            Case "20"                  '(I)中心のY座標
                ArcDt(1, ArcCnt) = CSng(Buff(1))

            Case "40"                  '(R)半径
                ArcDt(2, ArcCnt) = CSng(Buff(1))

            Case "50"                  '開始角度
                ArcDt(3, ArcCnt) = CSng(Buff(1))

            Case "51"                  '終了角度
                ArcDt(4, ArcCnt) = CSng(Buff(1))

        End Select

        Exit Sub
dxfArc_Err:
        ErrId = -1
        ModId = 206
    End Sub

    '********************************************************************************
    '     機能      :"DXFファイル(POLYLINE)読込制御処理　"
    '
    '     返り値    :
    '
    '     機能説明  :
    '
    '     備考      :
    '
    '********************************************************************************
    Private Sub DxfPolyLine()
        On Error GoTo DxfPolyLine_Err

        If SkipId > 0 Then Exit Sub

        Select Case Buff(0)
            Case "8"
                If Trim(GasoGai) <> UpgradeUtility.ResourcesGetString(8299) Then
                    If Trim(GasoGai) <> Buff(1) Then
                        SkipId = 1
                        Exit Select
                    End If
                End If

                If SkipId = 0 Then
                    ' LWCnt(0) counts the polylines read so far, and LWCnt(n) later holds the
                    ' vertex count of polyline n; PolyLineFlg is grown in step so both share the
                    ' same index.
                    LWCnt(0) += 1
                    ReDim Preserve LWCnt(LWCnt(0))
                    ReDim Preserve PolyLineFlg(LWCnt(0))
                End If
            Case "70"
                ' Keeps only the lowest bit of the DXF polyline flags, the closed-polyline bit, so
                ' a value of 1 or 129 gives 1 and 0 or 128 gives 0.
                PolyLineFlg(LWCnt(0)) = CInt(Buff(1)) Mod 2
        End Select

        Exit Sub
DxfPolyLine_Err:
        ErrId = -1
        ModId = 207
    End Sub

    '********************************************************************************
    '     機能      :"DXFファイル(LWPOLYLINE)読込制御処理　"
    '
    '     返り値    :
    '
    '     機能説明  :
    '
    '     備考      :
    '
    '********************************************************************************
    Private Sub DxfLwPolyLine()
        On Error GoTo DxfPolyLine_Err

        If SkipId > 0 Then Exit Sub

        Select Case Buff(0)
            Case "8"
                ' レイヤグループ選択出力時の表示不具合
                If Trim(GasoGai) <> UpgradeUtility.ResourcesGetString(8299) Then
                    If Trim(GasoGai) <> Buff(1) Then
                        SkipId = 1
                        Exit Select
                    End If
                End If
                If SkipId = 0 Then
                    LWCnt(0) += 1
                    ReDim Preserve LWCnt(LWCnt(0))
                    ReDim Preserve PolyLineFlg(LWCnt(0))
                End If
            Case "70"
                PolyLineFlg(LWCnt(0)) = CInt(Buff(1)) Mod 2
            Case "90"
                Dim ii As Short
                ' Inside a named block the new vertices are appended: with PolyLineMax 4 and a
                ' count of 3, ii is 4, PolyLineMax becomes 7, and PolyLineCnt carries on from
                ' where the earlier vertices stopped.
                If Len(SunName) > 0 Then
                    ii = CShort(PolyLineMax)
                    PolyLineMax = PolyLineMax + CInt(Buff(1))
                    ReDim Preserve PolyLineSet(2, PolyLineMax)
                Else
                    ' Outside a block the buffer is rebuilt for this polyline alone; ii stays 0,
                    ' and PolyLineCnt is set to -1 so the first code 10 fills column 0.
                    PolyLineMax = CInt(Buff(1))
                    ReDim PolyLineSet(2, PolyLineMax)
                    PolyLineCnt = -1
                End If
                ' Stores the number of vertices this polyline added, which is the code 90 count in
                ' both branches.
                LWCnt(LWCnt(0)) = CShort(PolyLineMax - ii)
            Case "10"
                ' Codes 20 and 42 write into the column opened here, so they must follow their
                ' code 10.
                PolyLineCnt += 1
                PolyLineSet(0, PolyLineCnt) = CDbl(Buff(1))
            Case "20"
                PolyLineSet(1, PolyLineCnt) = CDbl(Buff(1)) '欄
            Case "42"
                PolyLineSet(2, PolyLineCnt) = CDbl(Buff(1)) 'ふくらみ
        End Select

        Exit Sub
DxfPolyLine_Err:
        ErrId = -1
        ModId = 208
    End Sub

    '********************************************************************************
    '     機能      :"DXFファイル(VERTEX)読込制御処理　"
    '
    '     返り値    :
    '
    '     機能説明  :
    '
    '     備考      :
    '
    '********************************************************************************
    Private Sub DxfVertex()
        On Error GoTo DxfVertex_Err

        If SkipId > 0 Then Exit Sub

        Select Case Buff(0)
            Case "10"
                PolyLineCnt += 1
                ' The buffer grows 20 columns at a time; with PolyLineMax 20, the vertex at index
                ' 20 triggers a resize to 40 with the earlier points kept.
                If PolyLineCnt >= PolyLineMax Then
                    PolyLineMax += 20
                    ' An index of 0 means the first vertex, so the old buffer is discarded rather
                    ' than preserved.
                    If PolyLineCnt = 0 Then
                        ReDim PolyLineSet(2, PolyLineMax)
                    Else
                        ReDim Preserve PolyLineSet(2, PolyLineMax)
                    End If
                End If
                PolyLineSet(0, PolyLineCnt) = CDbl(Buff(1)) 'キュウ
                ' Counts the vertex against the polyline most recently opened by the layer code in
                ' DxfPolyLine.
                LWCnt(LWCnt(0)) += 1
            Case "20"
                PolyLineSet(1, PolyLineCnt) = CDbl(Buff(1)) '欄
            Case "42"
                PolyLineSet(2, PolyLineCnt) = CDbl(Buff(1)) 'ふくらみ
        End Select

        Exit Sub
DxfVertex_Err:
        ErrId = -1
        ModId = 209
    End Sub
    '********************************************************************************
    '     機能      :"DXFファイル(LEADER)読込制御処理　"
    '
    '     返り値    :
    '
    '     機能説明  :
    '
    '     備考      :
    '
    '********************************************************************************
    Private Sub DxfLeader()
        On Error GoTo DxfLeader_Err

        ' Like the other readers, a skipped leader collects no points.
        If SkipId > 0 Then Exit Sub

        Select Case Buff(0)
            Case "8"
                ' Layer filtering applies only in section 4; elsewhere a code 8 is read without
                ' any effect.
                If SecId = 4 Then
                    If Trim(GasoGai) <> UpgradeUtility.ResourcesGetString(8299) Then
                        If Trim(GasoGai) <> Buff(1) Then
                            SkipId = 1
                            Exit Select
                        End If
                    End If
                    Exit Select
                End If
            Case "10"
                ' Leader points share the polyline buffer and its 20-column growth, but no vertex
                ' count is kept in LWCnt.
                PolyLineCnt += 1
                If PolyLineCnt >= PolyLineMax Then
                    PolyLineMax += 20
                    If PolyLineCnt = 0 Then
                        ReDim PolyLineSet(2, PolyLineMax)
                    Else
                        ReDim Preserve PolyLineSet(2, PolyLineMax)
                    End If
                End If
                PolyLineSet(0, PolyLineCnt) = CDbl(Buff(1)) 'キュウ
            Case "20"
                PolyLineSet(1, PolyLineCnt) = CDbl(Buff(1)) '欄
        End Select

        Exit Sub
DxfLeader_Err:
        ErrId = -1
        ModId = 210
    End Sub
    '********************************************************************************
    '     機能      :"DXFファイル(DIMENSION)読込制御処理　"
    '
    '     返り値    :
    '
    '     機能説明  :
    '
    '     備考      :
    '
    '********************************************************************************
    Private Sub DxfDimension()
        Dim ii As Integer

        On Error GoTo DxfDimension_Err

        If SkipId > 0 Then Exit Sub

        Select Case Buff(0)
            Case "2"
                ' The dimension stays skipped unless its block name is found in SunList. Because
                ' SkipId is checked first, a later layer code cannot re-enable it.
                SunID = -1
                SkipId = 1
                If SunCnt > 0 Then
                    For ii = 0 To SunCnt - 1
                        If SunList(ii).Name = Buff(1) Then
                            SunID = ii
                            SkipId = 0
                            TxAgl = 0
                            Exit Sub
                        End If
                    Next

                    ' An unmatched name is recorded with the negated IstCnt when IstSet(0, IstCnt)
                    ' is negative. When SunCnt is 0, nothing is recorded.
                    If IstSet(0, IstCnt) < 0 Then
                        ReDim Preserve YSunName(YSunCnt)
                        ReDim Preserve YSunIdx(YSunCnt)

                        YSunName(YSunCnt) = Buff(1)
                        YSunIdx(YSunCnt) = -IstCnt
                        YSunCnt = YSunCnt + 1
                    End If
                End If
            Case "8"
                If SecId = 4 Then
                    If Trim(GasoGai) <> UpgradeUtility.ResourcesGetString(8299) Then
                        If Trim(GasoGai) <> Buff(1) Then
                            SkipId = 1
                        End If
                    End If
                    Exit Select
                End If
            Case "10"
                ' DimPos row 0 holds X and row 1 holds Y. The column follows the last digit of the
                ' code pair: 10/20 go to column 0, 11/21 to column 1, and 13/23 through 16/26 to
                ' columns 2 to 5.
                DimPos(0, 0) = CSng(Buff(1))
            Case "11"
                DimPos(0, 1) = CSng(Buff(1))
            Case "13"
                DimPos(0, 2) = CSng(Buff(1))
            Case "14"
                DimPos(0, 3) = CSng(Buff(1))
            Case "15"
                DimPos(0, 4) = CSng(Buff(1))
            Case "16"
                DimPos(0, 5) = CSng(Buff(1))
            Case "20"
                DimPos(1, 0) = CSng(Buff(1))
            Case "21"
                DimPos(1, 1) = CSng(Buff(1))
            Case "23"
                DimPos(1, 2) = CSng(Buff(1))
            Case "24"
                DimPos(1, 3) = CSng(Buff(1))
            Case "25"
                DimPos(1, 4) = CSng(Buff(1))
            Case "26"
                DimPos(1, 5) = CSng(Buff(1))
            Case "42"
                ' The measurement is kept as text with one to three decimals, for example 3
                ' becomes "3.0" and 12.3456 becomes "12.346".
                TextSet = Format(CSng(Buff(1)), "####0.0##")
            Case "50"
                ' SunAgl stays in degrees, while code 53 is converted to radians, so 90 gives
                ' about 1.5708.
                SunAgl = CSng(Buff(1))
            Case "53"
                TxAgl = CSng(Buff(1)) * Math.PI / 180
            Case "70"
                ' The listed values come in pairs that differ by 128, the DXF bit for moved text,
                ' so both values of a pair give the same DimFlg; any value not listed gives 0.
                Select Case Buff(1)
                    Case "32", "160"
                        DimFlg = 1
                    Case "33", "161"
                        DimFlg = 2
                    Case "34", "162"
                        DimFlg = 3
                    Case "37", "165"
                        DimFlg = 4
                    Case "35", "163"
                        DimFlg = 5
                    Case "36", "164"
                        DimFlg = 6
                    Case "102", "230"
                        DimFlg = 7
                    Case "38", "166"
                        DimFlg = 8
                    Case Else
                        DimFlg = 0
                End Select
        End Select


        Exit Sub
DxfDimension_Err:
        ErrId = -1
        ModId = 211
    End Sub

    '********************************************************************************
    '     機能      :"DXFファイル(BLOCK)読込制御処理　"
    '
    '     返り値    :
    '
    '     機能説明  :
    '
    '     備考      :
    '
    '********************************************************************************
    Private Sub DxfBlk()
        On Error GoTo DxfBlk_Err

        ' Unlike the other readers, this one does not check SkipId, so a block base point is
        ' stored even while entities are being skipped.
        Select Case Buff(0)
            Case "10"
                BlkX = CSng(Buff(1))
            Case "20"
                BlkY = CSng(Buff(1))
        End Select

        Exit Sub
DxfBlk_Err:
        ErrId = -1
        ModId = 213
    End Sub
#End Region   'DXF_サブルーチン
End Class
