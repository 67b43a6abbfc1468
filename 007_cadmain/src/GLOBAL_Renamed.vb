' Shared routines for a board editor's main window. They map layer numbers to zone attributes and
' names, read and write parameter files, and compute the display extent of board and part data.
' They also exchange parts, fill the net information window, load and save the board's table
' files, hand the board to a separate NET program and take its result back, and import aperture
' reports. The routines work mainly on module-level tables declared elsewhere (Pcnv, TF_IX, TF_DT,
' BF_IX, BTF_DT, NETS, LAY_Zno) and on ActiveBoardFile, not on parameters. Layer lookups come in
' pairs: the B variants scan Pcnv directly, while the others read the LAY_Zno cache, which
' ZOKUSEI_INT must rebuild after Pcnv changes. Extents flow from MIN_MAX_SET through DT_DISP and
' MINMAX into Sel_XY, which Bord_After then fits to the window's aspect.
Option Strict Off
Option Explicit On

Imports System.IO
Imports Microsoft.VisualBasic.Compatibility
Imports Common
Imports Common.UpgradeUtility
Imports Common.PathUtility
Imports Common.Declare_System
Imports Common.Declare_Nclstd
Imports Common.ReDim_UTILITY
Imports Common.CaseUtility
Imports Common.ShellUtility
Imports Common.StringUtility
Imports Common.DCAPT_MODULE
Imports Common.TFDATA_MODULE
Imports Common.BFIndex_MODULE
Imports Common.S_TBL_MODULE
Imports Common.Structures_MODULE
Imports Common.NETPARA_MODULE
Imports Common.SigInf_MODULE
Imports Common.Vb6Enum_MODULE
Imports DataSetLibrary
Imports DataSetLibrary.FilePackage
Imports DataSetLibrary.FilePackage.FileLyoutModule
Imports DataSetLibrary.FilePackage.BoadFileModule

Module GLOBAL_Renamed
    ''' <summary>
    ''' Rebuilds the LAY_Zno cache. For each layer number 1 to 255 it stores the L_ZOK of the Pcnv
    ''' row whose LNO matches, or 0 when no row matches. The inner loop has no Exit For, so when two
    ''' rows share a layer number the later row wins. The non-B lookups read only this cache, so it
    ''' must be rerun after Pcnv changes.
    ''' </summary>
    Sub ZOKUSEI_INT()
        '===============================
        'Layerのｿﾞｰﾝ属性設定サブルーチン
        '===============================
        Dim i, j As Short

        On Error GoTo ERR_ZOKUSEI_INT

        For j = 1 To 255
            ' Cleared first so that a layer absent from Pcnv ends as 0, which GetLayerNameFromNo
            ' and GetLayerZnoFromNo treat as having no zone.
            LAY_Zno(j) = 0

            For i = 1 To Pcnv(0).PNo
                If j = Pcnv(i).LNO Then
                    LAY_Zno(j) = Pcnv(i).L_ZOK
                End If
            Next i
        Next j
        Exit Sub

ERR_ZOKUSEI_INT:

        ' Error 53 (file not found) is passed over: i is reset and execution resumes at the next
        ' statement. Any other error shows a message and leaves, and layers not yet processed keep
        ' their previous cache values.
        If Err.Number = 53 Then
            i = 0
            Resume Next
        End If

        j = MsgBox(ResourcesGetString(1586) & ErrorToString(), 0 + 0, ResourcesGetString(5945))
        Exit Sub
    End Sub

    ''' <summary>
    ''' Reads LAYER.SYS into LayerZoku, which is indexed by layer number and holds a zone number,
    ''' then builds the inverse table ZokuLayer from zone number to layer number. For example,
    ''' LayerZoku(5) = 12 gives ZokuLayer(12) = 5. Zones that no layer maps to stay 0. If two layers
    ''' share a zone, the higher layer number wins because it is written last.
    ''' </summary>
    Public Sub SetLayerZoku()
        '=======================
        ' グローバル-- レイヤーのゾーン属性を取り込む
        '=======================

        Dim file As String
        Dim za As Short
        Dim fa As New FileAccessor
        Dim ZLAY As Short


        file = SYS_DIR & "LAYER.SYS"
        fa.GetAllData(file, LayerZoku)
        ' Zones 0 to 320 are cleared before filling, so a mapping from an earlier read does not
        ' carry over.
        For za = 0 To 320
            ZokuLayer(za) = 0
        Next za
        For ZLAY = 1 To 255
            ' A zero entry means the layer has no zone and is skipped.
            If LayerZoku(ZLAY) <> 0 Then
                ZokuLayer(LayerZoku(ZLAY)) = ZLAY
            End If
        Next ZLAY

    End Sub

    ''' <summary>
    ''' Looks the layer number up directly in Pcnv instead of the LAY_Zno cache, then turns the
    ''' first matching row's zone attribute into a name through the attribute table. It returns an
    ''' empty string when no Pcnv row has that number, and it gives a current answer even before
    ''' ZOKUSEI_INT has run.
    ''' </summary>
    Public Function GetLayerNameFromNoB(ByRef NO As Short) As String
        Dim LayerName As String

        'メモリごと対応第二
        'FileLyoutModuleに移行(Global_Moduleからのコピー)こちらこのまま残す

        Dim i As Short

        LayerName = ""
        For i = 1 To Pcnv(0).PNo
            If (NO = Pcnv(i).LNO) Then
                LayerName = DataSet.Instance.Atr.GetLayerNameFromZNo(Pcnv(i).L_ZOK)
                Exit For
            End If
        Next i

        GetLayerNameFromNoB = LayerName
    End Function

    Public Function GetLayerNameFromNo(ByRef NO As Short) As String
        '--------------------------------------------------------------------------------
        '   機能：レイヤ番号をレイヤ名形式で取得(表示中画面のレイヤ)
        ' 　返値：レイヤ名
        '     引数：  ARG1-NO       レイヤ番号
        '--------------------------------------------------------------------------------

        GetLayerNameFromNo = ""
        ' Reads the LAY_Zno cache, so the name reflects Pcnv only as of the last ZOKUSEI_INT call.
        ' Numbers outside 1 to 255, and layers whose cached zone is 0, give an empty string.
        If NO > 0 And NO <= 255 Then
            If LAY_Zno(NO) > 0 Then
                GetLayerNameFromNo = DataSet.Instance.Atr.LayerName(LAY_Zno(NO))
            End If
        End If
    End Function

    ''' <summary>
    ''' Two-step lookup. GetLayerZnoFromName first turns the name into a zone index, then Pcnv is
    ''' scanned for the first row with that zone and its layer number is returned. An empty or
    ''' unknown name gives zone 0, so the result is then the layer of the first Pcnv row whose L_ZOK
    ''' is 0, or 0 if there is no such row.
    ''' </summary>
    Public Function GetLayerNoFromNameB(ByRef LayerString As String) As Short

        'メモリごと対応第二
        'FileLyoutModuleに移行(Global_Moduleからのコピー)こちらこのまま残す

        Dim i As Short
        Dim LayerNo, LayerZno As Short

        GetLayerNoFromNameB = 0
        LayerZno = GetLayerZnoFromName(LayerString)
        For i = 1 To Pcnv(0).PNo
            If Pcnv(i).L_ZOK = LayerZno Then
                GetLayerNoFromNameB = Pcnv(i).LNO
                Exit For
            End If
        Next i
    End Function

    Public Function GetLayerNoFromName(ByRef LayerString As String) As Short
        '----------------------------------------------------------------------
        '   機能：使用レイヤ名称からレイヤ番号へ変換(レイヤー名称は表示中のカラー)
        ' 　返値：レイヤ番号
        '     引数：  ARG1-keycode    レイヤ名称
        '----------------------------------------------------------------------
        Dim LayerNo As Short
        Dim i As Short

        GetLayerNoFromName = 0
        If Len(LayerString) <= 0 Then
            Return 0
        End If

        LayerNo = 0
        ' The zone index is the position of the first attribute name equal to the text, scanning 1
        ' to LayerNameMax.
        For i = 1 To DataSet.Instance.Atr.LayerNameMax
            If LayerString = DataSet.Instance.Atr.LayerName(i) Then
                '----- 対応するレイヤー名称が見つかった -----
                LayerNo = i
                Exit For
            End If
        Next i
        If LayerNo <> 0 Then
            '----- ノーマル位置の定義されているレイヤだけを調べる -----
            For i = 1 To 255
                If LAY_Zno(i) = LayerNo Then
                    GetLayerNoFromName = i
                    Exit For
                End If
            Next i
        End If

    End Function

    ''' <summary>
    ''' Returns the layer number of the first Pcnv row whose zone attribute equals zno, or 0 if none
    ''' does. It ignores the LAY_Zno cache, so until ZOKUSEI_INT reruns it can disagree with
    ''' GetLayerNoFromZNo.
    ''' </summary>
    Public Function GetLayerNoFromZNoB(ByRef zno As Short) As Short


        Dim i As Short

        GetLayerNoFromZNoB = 0
        For i = 1 To Pcnv(0).PNo
            If Pcnv(i).L_ZOK = zno Then
                GetLayerNoFromZNoB = Pcnv(i).LNO
                Exit For
            End If
        Next i
    End Function

    ''' <summary>
    ''' Scans the LAY_Zno cache from layer 1 upward and returns the lowest layer whose zone equals
    ''' zno, or 0. Passing zno = 0 does not return 0: it returns the first layer that has no zone,
    ''' if any.
    ''' </summary>
    Public Function GetLayerNoFromZNo(ByRef zno As Short) As Short
        Dim i As Short

        GetLayerNoFromZNo = 0

        For i = 1 To 255
            If LAY_Zno(i) = zno Then
                GetLayerNoFromZNo = i
                Exit For
            End If
        Next i
    End Function

    Public Function GetLayerZnoFromName(ByRef LayerString As String) As Short
        '----------------------------------------------------------------------
        '   機能：使用レイヤ名称からゾーン番号へ変換(レイヤー名称は表示中のカラー)
        ' 　返値：ゾーン番号
        '     引数：  ARG1-keycode    レイヤ名称
        '----------------------------------------------------------------------

        Dim i As Short

        GetLayerZnoFromName = 0
        ' The zone number is just the position of the name in the attribute name list, 1 to
        ' LayerNameMax. An empty or unknown name gives 0.
        If Len(LayerString) > 0 Then
            For i = 1 To DataSet.Instance.Atr.LayerNameMax
                If LayerString = DataSet.Instance.Atr.LayerName(i) Then
                    '----- 対応するレイヤー名称が見つかった -----
                    GetLayerZnoFromName = i
                    Exit For
                End If
            Next i
        End If

    End Function

    Public Function GetLayerZnoFromNo(ByRef NO As Short) As Short

        GetLayerZnoFromNo = 0
        ' Bounds-checked read of the LAY_Zno cache; any number outside 1 to 255 gives 0.
        If NO > 0 And NO < 256 Then
            GetLayerZnoFromNo = LAY_Zno(NO)
        End If
    End Function

    Public Function GetLayerZNoFromNoB(ByRef NO As Short) As Short
        'メモリごと対応第二
        'FileLyoutModuleに移行(Global_Moduleからのコピー)こちらこのまま残す

        GetLayerZNoFromNoB = 0
        ' Unlike the other B lookups, NO is used here as a row index into Pcnv, not matched
        ' against LNO. NO = 3 therefore returns the zone of the third Pcnv row, whatever its layer
        ' number.
        If NO <= Pcnv(0).PNo Then
            GetLayerZNoFromNoB = Pcnv(NO).L_ZOK
        End If
    End Function

    Public Sub A_PARA_GET(ByRef ky As String)
        '----------------------------------------------------------------------
        ' 機能 :画面制御用のその他のパラメーターを読みます
        ' 返値 :なし
        '----------------------------------------------------------------------
        Dim WORK(11) As String
        Dim KEY, SNO As Short
        Dim V As Single
        Dim PATH1, PATH2 As String

        On Error GoTo ERR_A_PARA_GET

        ' The file is chosen by key and board. ANAZU records, and the case with no board file
        ' open, use SYSTEM.1PR in SYS_DIR. Otherwise the board's own file with extension 1PR is
        ' used, seeded by copying SYSTEM.1PR when it does not exist yet. A_PARA_PUT makes the same
        ' choice, so reads and writes meet the same file.
        If ky = "ANAZU" Or B_FILE_NAME = "" Then
            MLINE(0).x1 = 0
            PATH1 = SYS_DIR & "SYSTEM.1PR"
        Else
            PATH1 = FileUtility.ChangeExtention(B_FILE_NAME, "1PR")
            If Not FileUtility.GetFileExists(PATH1) Then
                PATH2 = SYS_DIR & "SYSTEM.1PR"
                If FileUtility.GetFileExists(PATH2) Then
                    FileCopy(PATH2, PATH1)
                End If
            End If
        End If

        ' If neither the board file nor the system file exists, nothing is read and the grid and
        ' ANAZU tables keep their current values.
        If FileUtility.GetFileExists(PATH1) = False Then Exit Sub
300:
        ' The label 300 just above this open lets the error handler recognise a failure here
        ' through Erl and re-enter at the open after writing defaults.
        FileOpen(2, PATH1, OpenMode.Input)
        ' Each record is read as twelve comma-separated fields, so every line must carry twelve
        ' fields (trailing ones may be empty), or the fields of later records shift. Only records
        ' whose first field equals ky are applied; the rest are read and dropped.
        While (Not EOF(2))
            Input(2, WORK(0))
            Input(2, WORK(1))
            Input(2, WORK(2))
            Input(2, WORK(3))
            Input(2, WORK(4))
            Input(2, WORK(5))
            Input(2, WORK(6))
            Input(2, WORK(7))
            Input(2, WORK(8))
            Input(2, WORK(9))
            Input(2, WORK(10))
            Input(2, WORK(11))
            If ky = WORK(0) Then
                Select Case WORK(0)
                    ' SGRID stores two values per key, in GRD(0,key) and GRD(1,key). It keeps the
                    ' largest key seen in both GRI_NO_MAX and GRD(0,0), which A_PARA_PUT uses as
                    ' the row count when writing SGRID back.
                    Case "SGRID"
                        KEY = Val(WORK(1))
                        V = Val(WORK(2))
                        GRD(0, KEY) = V
                        V = Val(WORK(3))
                        GRD(1, KEY) = V
                        If KEY > GRI_NO_MAX Then
                            GRI_NO_MAX = KEY
                            GRD(0, 0) = KEY
                        End If
                    ' iGRID copies fields 1 to 10 into iGRD(key,0..9). Field 1 is also the key, so
                    ' iGRD(key,0) equals key, and A_PARA_PUT relies on this by writing iGRD(row,0)
                    ' as the key field.
                    Case "iGRID"
                        KEY = Val(WORK(1))
                        For SNO = 0 To 9
                            V = Val(WORK(SNO + 1))
                            iGRD(KEY, SNO) = V
                        Next SNO
                    ' HGRID works the same way over eleven fields, so HGRD(key,0..10) come from
                    ' fields 1 to 11 and HGRD(key,0) is the key.
                    Case "HGRID"
                        KEY = Val(WORK(1))
                        For SNO = 0 To 10
                            V = Val(WORK(SNO + 1))
                            HGRD(KEY, SNO) = V
                        Next SNO
                    ' ANAZU first grows the related arrays up to the key, then stores field 4 in
                    ' TH_Flag, field 2 in AnaR and field 3 in PartPoint. AnaR(0) holds the row
                    ' count: key 1 resets it to 1 and each larger key raises it, so rows 1, 2 and
                    ' 3 in file order leave AnaR(0) = 3.
                    Case "ANAZU"
                        KEY = Val(WORK(1))
                        AnazuRedim(KEY, True)
                        TH_Flag(KEY) = Val(WORK(4))
                        AnaR(KEY) = Val(WORK(2))
                        PartPoint(KEY) = Val(WORK(3))
                        If KEY > AnaR(0) Then
                            AnaR(0) = KEY
                        End If
                        If KEY = 1 Then
                            AnaR(0) = 1
                        End If
                End Select
            End If
        End While
        FileClose(2)
        Exit Sub

ERR_A_PARA_GET:
        ' Only a file-not-found error raised after label 300 is recovered. The handler writes
        ' eight default SGRID rows to PATH1 and resumes at the open, so the defaults are then read
        ' like a normal file. Any other error ends the Sub here.
        If Err.Number = 53 And Erl() = 300 Then
            FileOpen(3, PATH1, OpenMode.Output)
            PrintLine(3, "SGRID,1,2.54,2.54,,,,,,,,")
            PrintLine(3, "SGRID,2,1.27,1.27,,,,,,,,")
            PrintLine(3, "SGRID,3,0.635,0.635,,,,,,,,")
            PrintLine(3, "SGRID,4,0.508,0.508,,,,,,,,")
            PrintLine(3, "SGRID,5,0.3175,0.3175,,,,,,,,")
            PrintLine(3, "SGRID,6,0.254,0.254,,,,,,,,")
            PrintLine(3, "SGRID,7,0.15875,0.15875,,,,,,,,")
            PrintLine(3, "SGRID,8,0.127,0.127,,,,,,,,")
            FileClose(3)
            Resume 300
        End If
    End Sub

    Public Sub A_PARA_PUT(ByRef ky As String)
        '--------------------------------------------------------------------------------
        '   機能：画面制御用のその他のパラメータ書込み
        ' 　返値：なし
        '     引数：なし
        '--------------------------------------------------------------------------------
        Dim WORK(11) As String
        Dim sno, jno As Short
        Dim KEY As Short
        Dim i, j As Single
        Dim a1, a2 As String

        On Error GoTo LWEND
        '------------------------------------------------------
        '           既存ファイル読込み
        '------------------------------------------------------
        If ky = "ANAZU" Or B_FILE_NAME = "" Then
            a1 = SYS_DIR & "SYSTEM.1PR"
        Else
            a1 = FileUtility.ChangeExtention(B_FILE_NAME, "1PR")
            If Not FileUtility.GetFileExists(a1) Then
                a2 = SYS_DIR & "SYSTEM.1PR"
                If FileUtility.GetFileExists(a2) Then
                    FileCopy(a2, a1)
                End If
            End If
        End If

        If Not FileUtility.GetFileExists(a1) Then Exit Sub

        ' The file is rewritten through WORK.1PR in SYS_DIR. The current records for ky are
        ' written first, then every record of other keys is copied over from the old file. The old
        ' file is then deleted and the work file copied in its place. Rows for ky therefore move
        ' to the top of the file, and their old copies are dropped.
        a2 = SYS_DIR & "WORK.1PR"
300:
        FileOpen(2, a1, OpenMode.Input)

        '------------------------------------------------------
        '           ワークファイルオープン
        '------------------------------------------------------
        FileOpen(3, a2, OpenMode.Output)

        '------------------------------------------------------
        '           キーチェイサー等
        '------------------------------------------------------

        WORK(0) = ky

        Select Case WORK(0)
            Case "SGRID"
                ' SGRID writes one row per key from 1 to GRD(0,0), the count that A_PARA_GET
                ' maintains; fields 4 to 11 stay empty.
                For sno = 1 To GRD(0, 0)
                    WORK(1) = sno
                    WORK(2) = GRD(0, sno)
                    WORK(3) = GRD(1, sno)
                    PrintLine(3, WORK(0) & "," & WORK(1) & "," & WORK(2) & "," & WORK(3) & "," & WORK(4) & "," & WORK(5) & "," & WORK(6) & "," & WORK(7) & "," & WORK(8) & "," & WORK(9) & "," & WORK(10) & "," & WORK(11))
                Next sno

            ' iGRID and HGRID always write eight rows, each carrying iGRD(row,0..10) or
            ' HGRD(row,0..10) in fields 1 to 11. Field 1 is the stored key, matching how
            ' A_PARA_GET reads it back.
            Case "iGRID"
                sno = 1
                Do
                    j = 0
                    Do
                        WORK(j + 1) = iGRD(sno, j)
                        j = j + 1
                    Loop While j <= 10
                    PrintLine(3, WORK(0) & "," & WORK(1) & "," & WORK(2) & "," & WORK(3) & "," & WORK(4) & "," & WORK(5) & "," & WORK(6) & "," & WORK(7) & "," & WORK(8) & "," & WORK(9) & "," & WORK(10) & "," & WORK(11))
                    sno = sno + 1
                Loop While sno <= 8
            Case "HGRID"
                sno = 1
                Do
                    j = 0
                    Do
                        WORK(j + 1) = HGRD(sno, j)
                        j = j + 1
                    Loop While j <= 10
                    PrintLine(3, WORK(0) & "," & WORK(1) & "," & WORK(2) & "," & WORK(3) & "," & WORK(4) & "," & WORK(5) & "," & WORK(6) & "," & WORK(7) & "," & WORK(8) & "," & WORK(9) & "," & WORK(10) & "," & WORK(11))
                    sno = sno + 1
                Loop While sno <= 8
            Case "ANAZU"
                ' ANAZU writes px(0) rows. Each row holds its number, py formatted with one to
                ' three decimals, the value DCD_to_BP returns, and qr in field 4, which A_PARA_GET
                ' reads back as TH_Flag.
                For sno = 1 To CInt(px(0))
                    WORK(1) = sno
                    WORK(2) = Trim(VB6.Format(py(sno), "0.0##"))
                    WORK(3) = DCD_to_BP(sno)
                    PrintLine(3, WORK(0) & "," & WORK(1) & "," & WORK(2) & "," & WORK(3) & "," & Trim(Str(qr(sno))) & ",,,,,,,")
                Next sno
        End Select
        While (Not EOF(2))
            Input(2, WORK(0))
            Input(2, WORK(1))
            Input(2, WORK(2))
            Input(2, WORK(3))
            Input(2, WORK(4))
            Input(2, WORK(5))
            Input(2, WORK(6))
            Input(2, WORK(7))
            Input(2, WORK(8))
            Input(2, WORK(9))
            Input(2, WORK(10))
            Input(2, WORK(11))

            ' Old rows for the key being written are skipped, so the new rows replace them instead
            ' of duplicating them.
            If WORK(0) <> ky Then
                PrintLine(3, WORK(0) & "," & WORK(1) & "," & WORK(2) & "," & WORK(3) & "," & WORK(4) & "," & WORK(5) & "," & WORK(6) & "," & WORK(7) & "," & WORK(8) & "," & WORK(9) & "," & WORK(10) & "," & WORK(11))
            End If
        End While
        ' Both files are closed before the delete and the copy, because the copy reads the work
        ' file that was just written.
        FileClose(2, 3)
        '------------------------------------------------------
        '           読込みファイル削除
        '------------------------------------------------------

        FileUtility.FileDelete(a1)

        '------------------------------------------------------
        '           ワークファイルコピー
        '------------------------------------------------------
        FileCopy(a2, a1)

        Exit Sub

' Any error resumes at the next statement, so a failed step is skipped and the rest of the rewrite
' still runs.
LWEND:
        Resume Next
    End Sub


    Public Function GetDcode_Size(ByRef DC As Short) As Single
        '-------------------------------------------------------------------------------
        '   機能：Ｄコードテーブル@サイズ(径)を取り出す
        ' 　返値：DCODG@相当(-1):Ｕ登録
        '     引数：   DC :Ｄコード
        '-------------------------------------------------------------------------------
        Dim apt As DCAPT

        ' -1 marks a D code that is not in the active board's aperture table. Otherwise the first
        ' size value R(0) is returned as stored.
        GetDcode_Size = -1
        If ActiveBoardFile().Apt.TryGetValue(DC, apt) Then
            GetDcode_Size = apt.R(0)
        End If
    End Function

    ''' <summary>
    ''' Widens the shared Sel_XY rectangle to include one primitive; the rectangle only ever grows.
    ''' Types 1, 5, 9 and 17 pass two points and types 2, 6, 11, 12 and 13 pass one point. Types 3
    ''' and 10 pass a centre with its radius in x1: centre (10, 5) with radius 2 adds x 8 to 12 and
    ''' y 3 to 7. Any other type leaves Sel_XY unchanged.
    ''' </summary>
    Private Sub MINMAX(ByRef tp As Short, ByRef x0 As Single, ByRef y0 As Single, ByRef x1 As Single, ByRef y1 As Single)
        '-------------------------
        '表示範囲を求める
        '-------------------------
        Select Case tp
            Case 1, 5, 9, 17
                If Sel_XY.x1 > x0 Then Sel_XY.x1 = x0
                If Sel_XY.x2 < x0 Then Sel_XY.x2 = x0
                If Sel_XY.x1 > x1 Then Sel_XY.x1 = x1
                If Sel_XY.x2 < x1 Then Sel_XY.x2 = x1

                If Sel_XY.y1 > y0 Then Sel_XY.y1 = y0
                If Sel_XY.y2 < y0 Then Sel_XY.y2 = y0
                If Sel_XY.y1 > y1 Then Sel_XY.y1 = y1
                If Sel_XY.y2 < y1 Then Sel_XY.y2 = y1
            Case 2, 6, 11, 12, 13
                If Sel_XY.x1 > x0 Then Sel_XY.x1 = x0
                If Sel_XY.x2 < x0 Then Sel_XY.x2 = x0

                If Sel_XY.y1 > y0 Then Sel_XY.y1 = y0
                If Sel_XY.y2 < y0 Then Sel_XY.y2 = y0
            Case 3, 10
                If Sel_XY.x1 > x0 - x1 Then Sel_XY.x1 = x0 - x1
                If Sel_XY.x2 < x0 + x1 Then Sel_XY.x2 = x0 + x1
                If Sel_XY.y1 > y0 - x1 Then Sel_XY.y1 = y0 - x1
                If Sel_XY.y2 < y0 + x1 Then Sel_XY.y2 = y0 + x1
        End Select

    End Sub

    Private Sub DT_DISP()
        '-------------------------
        '表示範囲計算（実表示）
        '-------------------------
        Dim i, ps0 As Short
        Dim x0, y0, x1, y1 As Single
        Dim xb0, xb1, yb0, yb1 As Single
        Dim s, s0, s1 As Single

        With TFDT
            ps0 = .typ
            ' A type 9 record whose extended field L(0) is 1 is handled as type 10, a circle, so
            ' MINMAX takes R(2) as its radius.
            If ps0 = 9 Then
                Call GETFIELD_TFDT(TFDT, WW1(0))
                If WW1(0).L(0) = 1 Then
                    ps0 = 10
                End If
            End If

            Select Case ps0
                Case 1, 5, 9
                    x0 = .R(0)
                    y0 = .R(1)
                    x1 = .R(2)
                    y1 = .R(3)
                    Call MINMAX(ps0, x0, y0, x1, y1)
                Case 2, 6, 11, 12, 13
                    x0 = .R(0)
                    y0 = .R(1)
                    Call MINMAX(ps0, x0, y0, x1, y1)
                Case 3, 4, 10
                    x0 = .R(0)
                    y0 = .R(1)
                    x1 = .R(2)
                    Call MINMAX(ps0, x0, y0, x1, y1)
                ' Type 17 places a part: R(0) and R(1) are its origin, R(2) its rotation angle and
                ' R(7) its BF_IX index. The part's stored box corners for side .L - 270 (0 on
                ' layer 270, otherwise 1) are rotated and offset into board coordinates. Corner
                ' (1, 0) at angle π/2 with origin (10, 10) becomes (10, 11). A part with no
                ' records on that side (SP equal to EP) adds nothing.
                Case 17
                    xb0 = .R(0)
                    yb0 = .R(1)
                    s = .R(7)
                    s0 = .R(2)
                    If BF_IX(CInt(s)).SP(.L - 270) = BF_IX(CInt(s)).EP(.L - 270) Then Exit Sub
                    If .L = 270 Then
                        x0 = BF_IX(CInt(s)).x1(0) * Math.Cos(s0) - BF_IX(CInt(s)).y1(0) * Math.Sin(s0) + xb0
                        y0 = BF_IX(CInt(s)).x1(0) * Math.Sin(s0) + BF_IX(CInt(s)).y1(0) * Math.Cos(s0) + yb0
                        x1 = BF_IX(CInt(s)).x2(0) * Math.Cos(s0) - BF_IX(CInt(s)).y2(0) * Math.Sin(s0) + xb0
                        y1 = BF_IX(CInt(s)).x2(0) * Math.Sin(s0) + BF_IX(CInt(s)).y2(0) * Math.Cos(s0) + yb0
                    Else
                        x0 = BF_IX(CInt(s)).x1(1) * Math.Cos(s0) - BF_IX(CInt(s)).y1(1) * Math.Sin(s0) + xb0
                        y0 = BF_IX(CInt(s)).x1(1) * Math.Sin(s0) + BF_IX(CInt(s)).y1(1) * Math.Cos(s0) + yb0
                        x1 = BF_IX(CInt(s)).x2(1) * Math.Cos(s0) - BF_IX(CInt(s)).y2(1) * Math.Sin(s0) + xb0
                        y1 = BF_IX(CInt(s)).x2(1) * Math.Sin(s0) + BF_IX(CInt(s)).y2(1) * Math.Cos(s0) + yb0
                    End If
                    Call MINMAX(ps0, x0, y0, x1, y1)
            End Select
        End With
    End Sub

    ''' <summary>
    ''' Converts a zone number straight to its attribute name. Anything outside 1 to 320 gives an
    ''' empty string, and the name table is not indexed.
    ''' </summary>
    Public Function ZokuNO_Name(ByRef SNO As Short) As String
        '--------------------------------------------------------------------------------
        '   機能：レイヤーのゾーン属性からレイヤー名
        ' 　返値：レイヤー名
        '     引数：  番号
        '--------------------------------------------------------------------------------

        If SNO < 1 Or SNO > 320 Then
            ZokuNO_Name = ""
            Exit Function
        End If

        ZokuNO_Name = DataSet.Instance.Atr.LayerName(SNO)
    End Function

    ''' <summary>
    ''' Accumulates the extent of every live drawing record into Sel_XY by loading each record into
    ''' TFDT and calling DT_DISP. With Lay = 0 it walks every layer in SOU_NO_TOU display order,
    ''' then layers 270 to 273 when they are flagged and not hidden. With a layer number it scans
    ''' only that layer and returns before the 270 to 273 pass. Sel_XY is only widened here, so its
    ''' value on entry is part of the result.
    ''' </summary>
    Public Sub MIN_MAX_SET(Optional ByVal Lay As Integer = 0)
        '--------------------------------------------------------------------------------
        '   機能：比ファイル範囲検索
        ' 　返値：なし(表示シェイプ情報更新)
        '--------------------------------------------------------------------------------
        Dim i, jo As Short
        Dim j As Single
        Dim w, w2 As Double

        For i = 1 To SOU_NO_MAX
            If Lay = 0 Then
                jo = SOU_NO_TOU(i)
            Else
                jo = CShort(Lay)
            End If

            If TF_IX(jo).flg = 1 Then
                j = TF_IX(jo).SP
                ' Records from SP up to EP are visited in order. An IID 9 record is a link whose
                ' R(0) gives the index to continue from, so chained blocks are followed without
                ' measuring the link itself.
                Do While j < TF_IX(jo).EP
                    TFDT = TF_DT(CInt(j))
                    If TFDT.flg = 1 Then
                        If TFDT.IID = 9 Then
                            j = TFDT.R(0)
                            Continue Do
                        End If
                        Call DT_DISP()
                    End If
                    j = j + 1
                Loop
            End If
            If Lay <> 0 Then Exit Sub
        Next i

        For jo = 270 To 273
            If TF_IX(jo).flg = 1 And TF_IX(jo).KASI = 0 Then
                j = TF_IX(jo).SP
                Do While j < TF_IX(jo).EP
                    TFDT = TF_DT(CInt(j))
                    If TFDT.flg = 1 Then
                        If TFDT.IID = 9 Then
                            j = TFDT.R(0)
                            Continue Do
                        End If
                        Call DT_DISP()
                    End If
                    j = j + 1
                Loop
            End If
        Next jo

        w = Sel_XY.Width
        w2 = Sel_XY.Height
        ' When nothing has widened the range (zero width and height), a box from -1 to 1 is added,
        ' so Bord_After never divides by a zero width.
        If (w = 0@ And w2 = 0@) Then
            Sel_XY.AddRect(-1 * 1, -1 * 1, 1 * 1, 1 * 1)
        End If

    End Sub


    ''' <summary>
    ''' Builds a display-block record from RT - 1 and mode c and draws it at once on the work
    ''' window's graphics at X, Y using RP_TBL. RT below 1 draws nothing. With FM = 0 a PSet at the
    ''' origin follows the draw.
    ''' </summary>
    Public Sub CDISP_BLOCK_FM(ByRef FM As Short, ByRef c As Short, ByRef RT As Single, ByRef X As Double, ByRef Y As Double)
        '---------------------------------------------------------------------------
        '   機能：バックファイルからの表示(直接指定版)
        ' 　返値：なし(表示)
        '     引数：ARG1-FM       0:表示後にPSet
        '           ARG2-c        表示モード
        '           ARG3-RT       配列数1/1
        '           ARG4-X        X
        '           ARG5-Y        Y
        '---------------------------------------------------------------------------
        Dim xx As Single
        Dim bno As Short

        If RT < 1 Then Exit Sub
        xx = RT - 1
        WW(0) = PUBcreater.CreateForDisplayBlock(bno, xx, c, GMN_MODE)
        work_dw.Disp.DisplayBlock(work_dw.P1Graphics, Nothing, WW, RP_TBL, X, Y)

        If FM = 0 Then work_dw.P1Graphics.PSet(0, 0, 0)
    End Sub
    Public Sub STAC_TO_DCODE2(ByRef SCD As Short)
        '--------------------------------------------------------------------------------
        '   機能：ストックツールコードよりDCODEへ 2:2ND
        ' 　返値：なし
        '     引数：C ARG1-SCD      変換元
        '--------------------------------------------------------------------------------
        Dim i As Short

        For i = 1 To ST_TABL(0).SCD
            If ST_TABL(i).SCD = SCD Then Exit For
        Next i
        ' When no row matched, the loop leaves i one past the row count, which is how a miss is
        ' detected.
        If i > ST_TABL(0).SCD Then
            MsgBox(ResourcesGetString(4721), , ResourcesGetString(1994))
            SCD = 0
            Exit Sub
        End If
        ' DC(2) is preferred and DC(7) is the fallback when DC(2) is 0, so the result is 0 only if
        ' both are 0.
        SCD = ST_TABL(i).DC(2)
        If SCD = 0 Then
            SCD = ST_TABL(i).DC(7)
        End If
    End Sub

    Public Sub HYOUJI_GUN_CHANGE(ByRef Index As Short)
        '------------------------------------------------------------------------
        '   機能:ボード軍変換サブルーチン
        '   返値:なし
        '   引数:Index   0:全軍表示
        '           1:ﾒﾓﾘｰ
        '           2:FHT
        '           3:FLT
        '           4:MHT
        '           5:MLT
        '
        '   Index:
        '   1(1)  100000000000000000     1
        '   2(2)  010000000000000000     2
        '   3(4)  001000000000000000     4
        '   4(8)  000100000000000000     8
        '   5     000010000000000000    16
        '   6     000001000000000000    32
        '   7     000000100000000000    64
        '   8     000000010000000000   128
        '   9     000000001000000000   256
        '  10     000000000100000000   512
        '  11     000000000010000000  1024
        '  12     000000000001000000  2048
        '  13     000000000000100000  4096
        '  14     000000000000010000  8192
        '  15     000000000000001000 16384
        '  16     000000000000000100 32768

        Dim i, jj, j, k, im, ln, lll As Short

        For i = 1 To SOU_NO_MAX
            ln = i - TOP_SOU_NO
            lll = SOU_NO_TOU(i)
            ' Each layer's GSOU holds group bits. Index selects bit Index - 1: a layer whose bit
            ' is clear is shown and a set bit hides it, so Index 3 tests mask 4. Index 0 gives
            ' 2^-1 = 0.5, which CInt rounds to 0, so the mask is 0 and every layer is shown.
            j = TF_IX(lll).GSOU And CInt(2 ^ (Index - 1))
            '-- ON HYOUJI --
            If j = 0 Then
                Call ActiveBoardFile().Tfix.SetKASI(lll, 0)
                SOU_DISP_NO(i) = 1
            Else
                '-- OFF HYOUJI --
                Call ActiveBoardFile().Tfix.SetKASI(lll, 1)
                SOU_DISP_NO(i) = 0
            End If
            ' Only layers whose row, counted from TOP_SOU_NO, falls in the visible strip of
            ' buttons 0 to yoko_sw_maxno are recoloured. Hidden layers get black colour swatches,
            ' which the next loop uses to tell hidden buttons from shown ones.
            If ln >= 0 And ln <= yoko_sw_maxno Then
                If j = 0 Then
                    MIRACLE_1.L_COL(ln).BackColor = System.Drawing.ColorTranslator.FromOle(SOU_L_COL(i))
                    MIRACLE_1.F_COL(ln).BackColor = System.Drawing.ColorTranslator.FromOle(SOU_F_COL(i))
                Else
                    MIRACLE_1.sou(ln).ForeColor = System.Drawing.Color.Black
                    MIRACLE_1.sou(ln).Checked = False
                    MIRACLE_1.L_COL(ln).BackColor = System.Drawing.Color.Black
                    MIRACLE_1.F_COL(ln).BackColor = System.Drawing.Color.Black
                    MIRACLE_1.sou(ln).BackColor = System.Drawing.ColorTranslator.FromOle(&HC0C0C0)
                End If

            End If
        Next i

        im = -1
        ' Chooses the button to activate. Among buttons with a non-black line colour, the first
        ' whose layer zone is 2 or 12 is taken at once; otherwise the last such button found is
        ' used. im stays -1 only when every button in the strip is black.
        For jj = 0 To yoko_sw_maxno
            If System.Drawing.ColorTranslator.ToOle(MIRACLE_1.L_COL(jj).BackColor) <> 0 Then
                k = GetLayerNoBT(MIRACLE_1.sou(jj).Text)
                im = k
                lll = TF_IX(im).L_ZOK
                Select Case lll
                    Case 2, 12
                        im = jj
                        Exit For
                    Case 4, 14
                        im = jj
                    Case Else
                        im = jj
                End Select
            End If
        Next jj

        If im >= 0 Then
            Call CSOU_Click(CShort(im))
        Else
            ' With no shown button in the strip, the first flagged and not hidden layer from 1 to
            ' 255 becomes active directly, without the button highlighting that CSOU_Click
            ' performs.
            For jj = 1 To 255
                If TF_IX(jj).flg = 1 And TF_IX(jj).KASI = 0 Then
                    ACT_SOU_NO = jj
                    Exit For
                End If
            Next jj
        End If
        Call REDRAW_WIN()
        work_dw.P1.Focus()
    End Sub

    ''' <summary>
    ''' Runs the map-data routine once for each live type 13 record of the part referenced by
    ''' TF_DT(PP). RP_TBL1(0) is set up as a one-entry table with PP as both its start and end
    ''' record, and p(3) points at the part record being processed. The side (0 for layer 270,
    ''' otherwise 1) selects which BF_IX range is scanned, and st is passed through as a byte.
    ''' </summary>
    Private Sub MapLand(ByRef PP As Single, ByRef st As Short)
        '-----------------------
        '円形MAP LAND設定
        '-----------------------
        Dim bff, b As Integer
        Dim w As Short

        With TF_DT(CInt(PP))
            bff = .R(7)
        End With
        With TF_DT(CInt(PP))
            If .L = 270 Then
                w = 0
            Else
                w = 1
            End If
        End With
        RP_TBL1(0).p(0) = 1
        RP_TBL1(0).p(1) = PP
        RP_TBL1(0).p(2) = PP
        RP_TBL1(0).p(4) = -1
        With BF_IX(bff)
            For b = BF_IX(bff).SP(w) To BF_IX(bff).EP(w) - 1
                With BTF_DT(b)
                    If .flg = 1 And BTF_DT(b).typ = 13 Then
                        RP_TBL1(0).p(3) = b
                        Call DataSet.Instance.CppFacade.CppDrcMapData(CByte(st), 1, RP_TBL1)
                    End If
                End With
            Next b
        End With
    End Sub

    Private Function TANMEI_to_NO(ByRef j As Short, ByRef WT As Short(), ByRef WTN As Short(,)) As Single
        '---------------------------------------------------------------------------
        '   機能：短冊名->反射角
        ' 　返値：反射角
        '     引数：  J-NTS  {Jj}-NTS(J).TAN(J)
        '           WT,WTN   1235 = TAN1 = "1235" & SPACE(4)
        '           -----   4 0 0 2 0 0 0 0 = GSCL1(1) = ("1235", 4, 0...)
        '---------------------------------------------------------------------------
        Dim i, k As Short
        Dim ANG As Single
        Dim TC As Single

        ' If every character of NETS(j).TAN up to its first zero is a digit (character codes 48 to
        ' 57), the text is read as a number, so a pad name of 1235 gives 1235. Any other character
        ' switches to the table lookup.
        For i = 0 To 7
            TC = NETS(j).TAN(i)
            If TC = 0 Then
                Exit For
            End If
            If TC < 48 Or TC > 57 Then
                GoTo line50
            End If
        Next i

        Dim wstr As String = Space(8)

        For i = 0 To 7
            If NETS(j).TAN(i) = 0 Then Exit For
            ' The zero-terminated byte array is copied into an eight-character space-filled string
            ' so that Val can parse it; Val ignores the padding spaces.
            Mid(wstr, i + 1, 1) = Chr(NETS(j).TAN(i))
        Next i

        ANG = Val(wstr)

        GoTo line60

        '-----------------------------------------------------
        '           合体抵抗の場合はテーブル参照
        '-----------------------------------------------------
line50:
        ' Table lookup: each row i of WTN is compared with TAN character by character up to TAN's
        ' first zero, and the first matching row returns WT(i), with WT(0) as the row count. When
        ' no row matches, ANG keeps its initial 0.
        For i = 1 To WT(0)
            For k = 0 To 7
                If NETS(j).TAN(k) = 0 Then
                    Exit For
                End If
                If NETS(j).TAN(k) <> WTN(i, k) Then
                    GoTo line55
                End If
            Next k
            ANG = WT(i)
            Exit For
line55:
        Next i

line60:

        Return ANG

    End Function

    ''' <summary>
    ''' Empties POST_DIR, copies the numbered bitmap and LAY files 1 to GMANEN_NO from CLP_DIR into
    ''' it, changing the name prefix from one resource text to another, and then empties CLP_DIR.
    ''' Every error resumes at the next statement, so a missing source file is skipped and the
    ''' remaining files are still copied.
    ''' </summary>
    Public Sub COPY_CLP_to_POST()
        '---------------------
        '３点計測用BMPＣＯＰＹ
        '---------------------
        Dim a1, a2 As String
        Dim i As Short

        On Error GoTo EXE_END
        If GMANEN_NO = 0 Then Exit Sub

        FileUtility.DirectoryClear(POST_DIR, "*.*")

        For i = 1 To GMANEN_NO
            a1 = CLP_DIR & ResourcesGetString(1088) & CStr(i) & ".bmp"
            a2 = POST_DIR & ResourcesGetString(1091) & CStr(i) & ".bmp"
            FileUtility.CopyFile(a1, a2, False)
            a1 = CLP_DIR & ResourcesGetString(1088) & CStr(i) & ".LAY"
            a2 = POST_DIR & ResourcesGetString(1091) & CStr(i) & ".LAY"
            Call FileUtility.CopyFile(a1, a2, False)
        Next i
        FileUtility.DirectoryClear(CLP_DIR, "*.*")
        Exit Sub

EXE_END:
        Resume Next
    End Sub
    Public Sub CSOU_Click(ByRef Index As Short)
        '------------------------------------------------------------------------
        '   機能：軍選択サブルーチン
        '   返値：なし
        '   引数：Index 軍番号
        '------------------------------------------------------------------------

        Dim jj As Short, ex0, im As Short

        On Error GoTo ERR_SOUPROC
        ' The click is ignored in several states: while the menu is locked outside a drag, during
        ' multi-line input once points exist (MLINE_SW 1 with BB above 0), or while a selection
        ' exists (SEL_SP(0) above 0). An Index beyond the layer count is ignored as well.
        If MENU_lock_sw = 1 And DRAG_FF_SW = 0 Then
            work_dw.P1.Focus()
            Exit Sub
        End If

        ex0 = CShort(ACT_SOU_NO - TOP_SOU_NO)
        im = CShort(Index + TOP_SOU_NO)
        If MLINE_SW = 1 And BB > 0 Then
            work_dw.P1.Focus()
            Exit Sub
        End If
        If SEL_SP(0) > 0 Then
            work_dw.P1.Focus()
            Exit Sub
        End If
        If SOU_NO_MAX < im Then
            Exit Sub
        End If

        ' Finds the display row of the currently active layer, so its button can be unhighlighted
        ' if it lies in the visible strip.
        For jj = 1 To SOU_NO_MAX
            If SOU_NO_TOU(jj) = ACT_SOU_NO Then
                Exit For
            End If
        Next jj

        ex0 = CShort(jj - TOP_SOU_NO)
        If ex0 >= 0 And ex0 <= yoko_sw_maxno Then
            With MIRACLE_1.sou(ex0)
                .ForeColor = System.Drawing.Color.Black
                .Checked = False
                .BackColor = System.Drawing.ColorTranslator.FromOle(&HC0C0C0)
            End With
        End If

        With MIRACLE_1.sou(Index)
            .ForeColor = System.Drawing.ColorTranslator.FromOle(&HFF)
            .Checked = True
            .BackColor = System.Drawing.ColorTranslator.FromOle(&HC0FFFF)
        End With

        ' Index is relative to the visible strip. Adding TOP_SOU_NO gives the display row, and
        ' SOU_NO_TOU maps that row to the layer number that becomes active.
        ACT_SOU_NO = SOU_NO_TOU(im)

        Call ACT_NO_DISP_POS_SET(ACT_SOU_NO, ACTNO_DPOS)

        With TF_IX(ACT_SOU_NO)
            ' Selecting a hidden layer also unhides it and restores its colour swatches.
            If .KASI = 1 Then
                Call ActiveBoardFile().Tfix.SetKASI(ACT_SOU_NO, 0)
                SOU_DISP_NO(im) = 1
                MIRACLE_1.L_COL(Index).BackColor = System.Drawing.ColorTranslator.FromOle(SOU_L_COL(im))
                MIRACLE_1.F_COL(Index).BackColor = System.Drawing.ColorTranslator.FromOle(SOU_F_COL(im))
            End If

            Call ActiveBoardFile.TFDT_SOU_set(ACT_SOU_NO)

        End With

        ' Pending window messages are pumped before the redraw, so the button changes are
        ' processed first.
        Application.DoEvents()
        Application.DoEvents()
        Application.DoEvents()
        REDRAW_WIN()
        work_dw.P1.Focus()
        Exit Sub
ERR_SOUPROC:
        Resume Next
    End Sub

    Public Sub CUT_W_DISP(ByRef i0 As Short)
        '----------------------------------------------------------------------------
        '   機能：カット寸法表示
        ' 　返値：なし
        '     引数：    I-0       0...全画面クリア、その他...１ぺージ表示(1/3)
        '----------------------------------------------------------------------------
        Dim bmp_name As String
        Dim i, i3, ii As Short

        ' Works page by page with three entries per page: i0 selects page Int((i0 - 1) / 3), whose
        ' slots hold entries page*3 + 1 to page*3 + 3. For i0 = 5 the page is 1 and entries 4, 5
        ' and 6 are shown. Slots beyond the count in CUT_VR(0).flg are hidden.
        i = CShort(Int((i0 - 1) / 3))

        '-------- laeds ------------
        CUT.RWAKU.Visible = False

        For ii = 0 To 2
            i3 = CShort(i * 3 + ii + 1)
            '------------------------
            If i3 > CUT_VR(0).flg Then
                CUT.COMN(ii).Visible = False
                CUT.IM(ii).Visible = False
                CUT.HS(ii).Visible = False
                CUT.VS(ii).Visible = False
            Else
                bmp_name = CUT_VR(i3).PASS
                ' Each entry's bitmap is loaded into the SARA picture first, so its real size can
                ' be checked against the stored width and height.
                CUT.SARA.Image = System.Drawing.Image.FromFile(bmp_name)

                ' A size difference of more than one pixel in either direction, or a flag already
                ' at 1, marks the entry as invalid. Such an entry shows only a message text and
                ' stays flagged for later pages.
                If Math.Abs(CShort(CUT_VR(i3).width) - CUT.SARA.Width) > 1 Or Math.Abs(CShort(CUT_VR(i3).height) - CUT.SARA.Height) > 1 Or CUT_VR(i3).flg = 1 Then
                    CUT_VR(i3).flg = 1
                    CUT.COMN(ii).Visible = True
                    CUT.COMN(ii).Text = " No" & CStr(i3) & ResourcesGetString(268)
                    CUT.IM(ii).Visible = False
                    CUT.HS(ii).Visible = False
                    CUT.VS(ii).Visible = False
                Else
                    CUT.IM(ii).Visible = False
                    CUT.IM(ii).Top = 0
                    CUT.IM(ii).Left = 0
                    CUT.IM(ii).Image = CUT.SARA.Image
                    Dim v As Single
                    If CUT.SARA.Width > (CUT.BASE(ii).Width) Then
                        CUT.HS(ii).Visible = True
                        ' The scroll bar can reach only Maximum - LargeChange + 1, so adding
                        ' LargeChange - 1 makes the full overflow reachable. An image 500 wide in
                        ' a base 300 wide with LargeChange 10 gives Maximum 209, a reachable range
                        ' of 0 to 200, and SmallChange 20. The step is never below 1.
                        CUT.HS(ii).Maximum = CUT.SARA.Width - CUT.BASE(ii).Width + CUT.HS(ii).LargeChange - 1
                        v = (CUT.HS(ii).Maximum - CUT.HS(ii).LargeChange + 1) / 10
                        If v < 1 Then v = 1
                        CUT.HS(ii).SmallChange = CInt(v)
                        CUT.HS(ii).Value = 0
                    Else
                        CUT.HS(ii).Visible = False
                    End If
                    If CUT.SARA.Height > (CUT.BASE(ii).Height) Then
                        CUT.VS(ii).Visible = True
                        CUT.VS(ii).Maximum = CUT.SARA.Height - CUT.BASE(ii).Height + CUT.VS(ii).LargeChange - 1
                        v = (CUT.VS(ii).Maximum - CUT.VS(ii).LargeChange + 1) / 10
                        If v < 1 Then v = 1
                        CUT.VS(ii).SmallChange = CInt(v)
                        CUT.VS(ii).Value = 0
                    Else
                        CUT.VS(ii).Visible = False
                    End If
                    ' When the image fits in both directions it is centred in its base panel
                    ' instead of being scrolled.
                    If Not (CUT.HS(ii).Visible) And Not (CUT.VS(ii).Visible) Then
                        CUT.IM(ii).Left = CInt((CUT.BASE(ii).Width - CUT.IM(ii).Width) / 2)
                        CUT.IM(ii).Top = CInt((CUT.BASE(ii).Height - CUT.IM(ii).Height) / 2)
                    End If

                    '-------- print ----------
                    CUT.COMN(ii).Visible = True
                    CUT.COMN(ii).Text = " No" & CStr(i3) & ResourcesGetString(349) & CStr(Int(CUT.SARA.Width)) & ResourcesGetString(624) & CStr(Int(CUT.SARA.Height)) & " "
                    CUT.IM(ii).Visible = True

                    '-------- red wakuti ---------
                    If red_no = i3 Then
                        CUT.RWAKU.Visible = False
                        CUT.RWAKU.Top = CInt(CUT.BASE(ii).Top - 1)
                        CUT.RWAKU.Left = CInt(CUT.BASE(ii).Left - 1)
                        CUT.RWAKU.Width = CInt(CUT.BASE(ii).Width + 2)
                        CUT.RWAKU.Height = CInt(CUT.BASE(ii).Height + 2)
                        CUT.RWAKU.Visible = True
                    End If
                End If
            End If
        Next ii
    End Sub

    Public Sub CUTV_REGST()
        '--------------------------------------------------------------------------------
        '   機能："開き"から呼ばれた画面をカット寸法表データに登録
        ' 　返値：無し
        '     引数：    CUT.SARA.Image   登録対象
        '--------------------------------------------------------------------------------
        Dim BPATH As String
        Dim i, lcv, ii As Short


        '------ error check ------------
        If red_no > 0 Then
            i = red_no
            If CUT_VR(i).flg = 0 Then
                ii = MSGBOXF(ResourcesGetString(6107) & CStr(red_no) & ResourcesGetString(1248), 4, ResourcesGetString(2864))
                If ii = 7 Then Exit Sub
            End If
        Else
            lcv = CUT_VR(0).flg
            lcv = lcv + 1
            CUT_VR(0).flg = lcv
            ReDim Preserve CUT_VR(lcv + 2)
            i = lcv
        End If

        '------ master image filr -----------
        BPATH = CUT_DIR & "A" & CStr(i) & ".BMP"
        ' The image is saved as A plus the entry number plus .BMP in CUT_DIR, so replacing an
        ' entry overwrites its file.
        CUT.SARA.Image.Save(BPATH)

        '------ code update ---------
        CUT_VR(i).flg = 0
        CUT_VR(i).PASS = BPATH
        CUT_VR(i).width = CShort(CUT.SARA.Width)
        CUT_VR(i).height = CShort(CUT.SARA.Height)

        '------ print ---------
        Call CUT_W_DISP(i)

        '------ back ground ---------
        lcv = CShort(Int((i - 1) / 3))

        ' After a replacement the selection and its frame are cleared. After an append, the page
        ' scroll bar V1 is extended to the new entry's page and moved there, and it is hidden
        ' while every entry fits on page 0.
        If red_no > 0 Then
            '---- red ----
            red_no = 0
            CUT.RWAKU.Visible = False
            CUT.REDNO.Text = "-"
            CUT.CMD_DEL.Enabled = False
        Else
            '----- max -----
            If lcv > 0 Then
                CUT.V1.Maximum = CInt(lcv + CUT.V1.LargeChange - 1)
                CUT.V1.Value = CInt(lcv)
                CUT.V1.Visible = True
            Else
                CUT.V1.Visible = False
            End If
        End If

    End Sub

    ''' <summary>
    ''' Queues a blinking block to be drawn after the next paint rather than drawing it now. tp
    ''' picks RP_TBL or SigRPTbl as the record table, and any other tp queues nothing. Display modes
    ''' 1 and 2 are swapped first; because c is passed ByRef, the caller's variable is swapped as
    ''' well.
    ''' </summary>
    Public Sub CDISP_BLOCK(ByRef c As Short, ByVal RT As Single, ByRef X As Double, ByRef Y As Double, Optional ByRef tp As Short = 0)
        '---------------------------------------------------------------------------
        '   機能：バックファイルからの表示 判定有版
        '   返値：なし(表示)
        '   引数：ARG1     表示モード
        '       ARG2-RT       番号
        '       ARG3-X        X
        '       ARG4-Y        Y
        '       ARG5-tp       0:RP_TBLを使用，1:SigRPTblを使用
        '---------------------------------------------------------------------------

        If c = 1 Then
            c = 2
        ElseIf c = 2 Then
            c = 1
        End If

        Select Case tp
            Case 0
                work_dw.Disp.AfterDraw.AddBlock("BLINK", CInt(RT), c, 0, -1, RP_TBL, X, Y, 0, 0)
            Case 1
                work_dw.Disp.AfterDraw.AddBlock("BLINK", CInt(RT), c, 0, -1, SigRPTbl, X, Y, 0, 0)
        End Select

    End Sub


    ''' <summary>
    ''' Exchanges two parts, wx(1) and wx(2). Each is rewritten as a new record at the end of its
    ''' target layer, 270 + wy(11) or 270 + wy(12), and takes over the other part's placement; the
    ''' originals are flagged off. M_JIKU_SW 2 swaps R(0) to R(2), M_JIKU_SW 0 swaps R(3) to R(5),
    ''' and other values move the parts unchanged. Afterwards wx holds the new record positions, and
    ''' one undo entry covers the two removals and the two additions.
    ''' </summary>
    Public Sub BUHIN_CHANGE()
        Dim i, w As Short, p1, ki As Single, ww2(2) As Single, ty As Short

        On Error GoTo ERR_BUHIN_CHANGE
        ' Both entries at -1 mean that no parts are selected, so there is nothing to exchange.
        If wx(1) = -1 And wx(2) = -1 Then Exit Sub
        ' CF_TFDT_SET works on TFDT, so the current record is kept in BTFDT and restored
        ' afterwards, unless the check returns 2, in which case the command is cancelled instead.
        BTFDT = TFDT
        Call CF_TFDT_SET(1, ty)
        If ty = 2 Then
            Call COMMAND_CANCEL(ty)
            Exit Sub
        Else
            TFDT = BTFDT
        End If

        ReDim DO_ST(2), DO_EN(2)

        SEL_SP(1) = wx(1)
        SEL_EP(1) = wx(1)
        SEL_SP(2) = wx(2)
        SEL_EP(2) = wx(2)
        SEL_SP(0) = 2
        TFDT = TF_DT(CInt(wx(1)))
        If M_JIKU_SW = 2 Then
            TFDT.R(0) = TF_DT(CInt(wx(2))).R(0)
            TFDT.R(1) = TF_DT(CInt(wx(2))).R(1)
            TFDT.R(2) = TF_DT(CInt(wx(2))).R(2)
        End If
        If M_JIKU_SW = 0 Then
            For i = 3 To 5
                TFDT.R(i) = TF_DT(CInt(wx(2))).R(i)
            Next i
        End If

        ' The copy is written at the target layer's current end point EP, and that position is
        ' kept in DO_ST and DO_EN for the undo entry.
        p1 = TF_IX(CInt(270 + wy(11))).EP
        w = TF_IX(CInt(270 + wy(11))).CNT
        DO_ST(1) = p1
        DO_EN(1) = p1

        TFDT.L = CShort(270 + wy(11))
        ' The copy on layer 270 + 0 gets IID 11; a copy on any other target layer gets IID 12.
        If wy(11) = 0 Then
            TFDT.IID = 11
        Else
            TFDT.IID = 12
        End If
        Call TFDT_set(p1, w, 0)
        Call ActiveBoardFile.Tfix.SetEP_CNT(270 + wy(11), p1, w, 0)

        TFDT = TF_DT(CInt(wx(2)))
        If M_JIKU_SW = 2 Then
            TFDT.R(0) = TF_DT(CInt(wx(1))).R(0)
            TFDT.R(1) = TF_DT(CInt(wx(1))).R(1)
            TFDT.R(2) = TF_DT(CInt(wx(1))).R(2)
        End If
        If M_JIKU_SW = 0 Then
            For i = 3 To 5
                TFDT.R(i) = TF_DT(CInt(wx(1))).R(i)
            Next i
        End If

        p1 = TF_IX(CInt(270 + wy(12))).EP
        w = TF_IX(CInt(270 + wy(12))).CNT

        DO_ST(2) = p1
        DO_EN(2) = p1

        TFDT.L = CShort(270 + wy(12))
        If wy(12) = 0 Then
            TFDT.IID = 11
        Else
            TFDT.IID = 12
        End If
        Call TFDT_set(p1, w, 0)
        Call ActiveBoardFile.Tfix.SetEP_CNT(270 + wy(12), p1, w, 0)

        ' The original records are only flagged off, not removed from TF_DT.
        Call ActiveBoardFile.Tfdt.Setflg(CInt(wx(1)), 0)
        Call ActiveBoardFile.Tfdt.Setflg(CInt(wx(2)), 0)

        wx(1) = DO_ST(1)
        wx(2) = DO_ST(2)

        Dim p1x, p2x As Single

        p1x = 2
        p2x = 2
        Call UNDO_REG_DELADD(p1x, p2x)
        Exit Sub

ERR_BUHIN_CHANGE:
        Resume Next
    End Sub

    ''' <summary>
    ''' For menu codes 41 and 47, steps back one point of a multi-point input. The rubber-band item
    ''' MC is removed and, with more than one point, EDIT as well. BB drops by one but not below 0,
    ''' and the previous point MLINE(BB) becomes the current start ZEN_X, ZEN_Y. Drag state is
    ''' cleared, and when no points remain and mini window 12 is hidden, the menu lock is released.
    ''' Other menu codes are ignored.
    ''' </summary>
    Public Sub ENTRY_CLR_PROC()
        Select Case MENU_code
            Case 41, 47 'ZMM1
                If BB >= 0 Then
                    If DRAG_FF_SW <> 0 Then
                        work_dw.P1DrawMode = Vb6DrawMode.vbXorPen
                        Call work_dw.Disp.AfterDraw.DelItem("MC")
                        If (MENU_code = 47) And (BB > 1) Then
                            work_dw.P1Graphics.DrawWidth = 1
                        End If
                        work_dw.P1Graphics.DrawWidth = DRAW_HABA
                    End If
                    work_dw.P1Graphics.DrawMode = GMN_MODE
                    If BB > 1 Then Call work_dw.Disp.AfterDraw.DelItem("EDIT")
                    work_dw.P1Graphics.DrawMode = Vb6DrawMode.vbXorPen
                End If
                BB = BB - 1
                If BB <= 0 Then BB = 0
                If BB > 0 Then
                    ZEN_X = MLINE(BB).x1
                    ZEN_Y = MLINE(BB).y1
                End If
                DRAG_FF_SW = 0
                DRAG_FF_ZSW = 0
                If BB = 0 And mini_win_ON(12) = ShowStatus.Hide Then
                    MENU_LOCK_OFF()
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Double-coordinate overload: it narrows X and Y to Single and passes -1 as the signal number,
    ''' so no signal-table name is used as a fallback.
    ''' </summary>
    Public Sub NET_VWIE_SET(ByRef X As Double, ByRef Y As Double, ByRef RP_CNT As Single)
        '---------------------------------------------------------------------------
        '   機能:情報ウインドウのセット処理
        '   返値:なし(表示)
        '   引数:  ARG1-X   X
        '       ARG2-Y   Y
        '       ARG3-RP_CNT(1/1) =nn(COMPAT_LEN()関数より)
        '---------------------------------------------------------------------------

        Call NET_VWIE_SET(CSng(X), CSng(Y), RP_CNT, -1)
    End Sub

    ''' <summary>
    ''' Fills the net information window for the route table RP_TBL(0..RP_CNT) near point X, Y. It
    ''' totals the drawn length of the entries and finds the part terminal nearest the point. It
    ''' then matches that terminal against NETS to show signal, reference and pad name, and asks
    ''' GetBranch for the branch. PX = -1.234 marks that no terminal was found.
    ''' </summary>
    Public Sub NET_VWIE_SET(ByVal X As Single, ByVal Y As Single, ByRef RP_CNT As Single, ByVal SC_NO As Integer)
        '---------------------------------------------------------------------------
        '   機能:情報ウインドウのセット処理
        '   返値:なし(表示)
        '   引数:  ARG1-X   X
        '       ARG2-Y   Y
        '       ARG3-RP_CNT(1/1) =nn(COMPAT_LEN()関数より)
        '       ARG4-SC_NO   信号番号(-1:なし)
        '---------------------------------------------------------------------------
        Dim PX As Single = -1.234
        Dim PY As Single
        Dim ll, l2, kk As Single
        Dim itm As Byte
        Dim w1 As RecTbl
        Dim WORK(4) As Double
        Dim i As String
        Dim d, mw As Single
        Dim p As Short
        Dim PX2, PY2 As Single
        Dim ja0 As Single = -1.234
        Dim ja1 As Single
        Dim ween, vz, mr, ww As Single
        Dim SL As Single
        Dim bb1 As Single
        Dim sg3 As String

        ween = 9999.0#
        p = 0
        mw = 0.0#
        ' Each table entry starts at record p(1). IID 9 link records redirect to R(0), and the
        ' walk continues record by record until a live record with RID 1 or 4 ends that entry.
        ' Records whose flg is not 1 are stepped over.
        For d = 0 To RP_CNT Step 1
            bb1 = RP_TBL(d).p(1)
NXT:
            TFDT = TF_DT(CInt(bb1))
            If TFDT.IID = 9 Then
                bb1 = TFDT.R(0)
                GoTo NXT
            End If
            If TFDT.flg = 1 Then
                Select Case TFDT.typ
                    ' Lines are measured by CppComPatLen over the entry's whole p(0) to p(4) span
                    ' in one call, so the walk jumps straight to the next entry.
                    Case 1
                        w1.fid = RP_TBL(d).p(0)
                        w1.bsr = RP_TBL(d).p(1)
                        w1.ber = RP_TBL(d).p(2)
                        w1.psr = RP_TBL(d).p(3)
                        w1.PER = RP_TBL(d).p(4)
                        Call DataSet.Instance.CppFacade.CppComPatLen(w1, 1, ww, -1.0#, -1, WORK, SL)
                        mw = mw + ww
                        GoTo NXT_I
                    ' Circles add 2πr and arcs add r times the absolute span between R(3) and
                    ' R(4): radius 2 over 1.5 radians adds 3.
                    Case 3
                        mw = mw + 6.283185307179586 * TFDT.R(2)
                    Case 4
                        mw = mw + TFDT.R(2) * System.Math.Abs(TFDT.R(3) - TFDT.R(4))
                    ' For a placed part, the referenced part record must be type 2 or 13 and its
                    ' R(7) must not be -1. Its point is rotated by the placement angle R(2) and
                    ' offset by R(0), R(1), and the point closest to X, Y is kept. itm is 0 for
                    ' type 13 and the record's L otherwise, and is later matched against TSYU.
                    Case 17
                        If BTF_DT(CInt(RP_TBL(d).p(3))).typ <> 2 And BTF_DT(CInt(RP_TBL(d).p(3))).typ <> 13 Then GoTo NXT1
                        If BTF_DT(CInt(RP_TBL(d).p(3))).R(7) = -1 Then GoTo NXT1

                        PX2 = BTF_DT(CInt(RP_TBL(d).p(3))).R(0)
                        PY2 = BTF_DT(CInt(RP_TBL(d).p(3))).R(1)
                        vz = TFDT.R(2)
                        ja0 = PX2 * Math.Cos(vz) - PY2 * Math.Sin(vz) + TFDT.R(0)
                        ja1 = PX2 * Math.Sin(vz) + PY2 * Math.Cos(vz) + TFDT.R(1)
                        ll = ja0 - X
                        l2 = ja1 - Y
                        kk = Math.Sqrt(ll * ll + l2 * l2)
                        If kk < ween Then
                            ween = kk
                            PX = ja0
                            PY = ja1
                            If BTF_DT(CInt(RP_TBL(d).p(3))).typ = 13 Then
                                itm = CByte(0)
                            Else
                                itm = CByte(BTF_DT(CInt(RP_TBL(d).p(3))).L)
                            End If
                        End If
NXT1:
                End Select
                If TFDT.RID = 1 Or TFDT.RID = 4 Then GoTo NXT_I
            End If
            bb1 = bb1 + 1
            GoTo NXT
NXT_I:
        Next d

        If p > 0 Then mw = mw - 2 * mr * p + 3.141592653589793 * mr * p / 2

        ' The length is shown with one to four decimals, the coordinates with two.
        NET_VWIE.LB.Item(1).Text = VB6.Format(mw, "###0.0###")
        NET_VWIE.LB.Item(4).Text = VB6.Format(X, "###0.00")
        NET_VWIE.LB.Item(5).Text = VB6.Format(Y, "###0.00")

        sg3 = ""
        d = 0.0#
        With NETS(0)
            ' A net entry matches when it lies within 0.1 of the nearest terminal on both axes and
            ' has the same TSYU. Its zero-terminated SIG (up to 32 bytes), Ref (16) and TAN (8)
            ' arrays are turned into label text. With no terminal found, the caller's signal
            ' number supplies the signal name for GetBranch instead.
            If .X > 0 And Not (PX = -1.234F) Then
                For d = 1 To .X
                    If Math.Abs(NETS(CInt(d)).X - PX) < 0.1 And Math.Abs(NETS(CInt(d)).Y - PY) < 0.1 And NETS(CInt(d)).TSYU = itm Then
                        i = ""
                        For l2 = 0 To 31
                            If NETS(CInt(d)).SIG(l2) = 0 Then Exit For
                            i = i & Chr(NETS(CInt(d)).SIG(l2))
                        Next l2
                        sg3 = Trim$(i)
                        NET_VWIE.LB.Item(0).Text = Trim$(i)
                        NET_VWIE.ToolTip1.SetToolTip(NET_VWIE.LB.Item(0), NET_VWIE.LB.Item(0).Text)
                        i = ""
                        For l2 = 0 To 15
                            If NETS(CInt(d)).Ref(l2) = 0 Then Exit For
                            i = i & Chr(NETS(CInt(d)).Ref(l2))
                        Next l2
                        NET_VWIE.LB.Item(2).Text = Trim$(i)
                        NET_VWIE.ToolTip1.SetToolTip(NET_VWIE.LB.Item(2), NET_VWIE.LB.Item(2).Text)
                        i = ""
                        For l2 = 0 To 7
                            If NETS(CInt(d)).TAN(l2) = 0 Then Exit For
                            i = i & Chr(NETS(CInt(d)).TAN(l2))
                        Next l2
                        NET_VWIE.LB.Item(3).Text = Trim$(i)
                        NET_VWIE.ToolTip1.SetToolTip(NET_VWIE.LB.Item(3), NET_VWIE.LB.Item(3).Text)

                        Exit For
                    End If
                Next d
            ElseIf SC_NO > -1 Then
                sg3 = SigTbl(SC_NO).SIG
            End If

            'エレクトロタイプ（ブロックの一点目の）に対応するブランチを表示

            ww = GetBranch(X, Y, RP_TBL, RP_CNT + 1, sg3)

            ' d shows whether a match was found. It stays 0 when the search did not run and ends
            ' past NETS(0).X when the loop finished without a match; in both cases the three
            ' labels show a dash.
            If d < 1 Or d > NETS(0).X Then
                NET_VWIE.LB.Item(0).Text = "-"
                NET_VWIE.LB.Item(2).Text = "-"
                NET_VWIE.LB.Item(3).Text = "-"
                NET_VWIE.ToolTip1.SetToolTip(NET_VWIE.LB.Item(0), "")
                NET_VWIE.ToolTip1.SetToolTip(NET_VWIE.LB.Item(2), "")
                NET_VWIE.ToolTip1.SetToolTip(NET_VWIE.LB.Item(3), "")
                Exit Sub
            End If
        End With

    End Sub

    Public Sub READ_BUHIN(ByRef READ_TYP As Short)
        '---------------------------------------------------------------------------
        '   機能:ＩＸファイル読込み
        '   返値:なし(表示)
        '   引数:ARG1 0: MASTER (CF1-CF5に使用)
        '           1: ALL MODE (MASTER->TEMPへのコピー)
        '           2: CROSS CHECK   (指定画面の部品を使用)
        '---------------------------------------------------------------------------
        Dim a1 As String
        Dim tix As TFIndex

        On Error GoTo ERR_REED_BUHIN

        a1 = ""

        Select Case (READ_TYP)
            Case 0
                '---- CF1-CF5に使用 (master) ----
                a1 = MASTER_F_PASS
            Case 1
                '---- ALL MODE (TEMP dir) ----
                a1 = TEMP_DIR & "\TEMP.cix"
            Case 2
                '---- CROSS CHECK ----
                a1 = FileUtility.ChangeExtention(B_FILE_NAME, "cix")
        End Select
5:
        ' The file length must be a whole number of BF_IX records; any remainder sends the file
        ' through BF_IX_CNV before loading. With a record length of 100, a 1050-byte file gives
        ' 10.5 - 10 = 0.5 and triggers the conversion.
        If FileLen(a1) / Len(BF_IX(0)) - Int(FileLen(a1) / Len(BF_IX(0))) <> 0 Then Call BF_IX_CNV(a1)
7:
        ' Label 5 before the length check lets the error handler skip straight to this load when
        ' the check itself fails, for example when FileLen cannot find the file; other errors
        ' resume at the next statement. After loading, a header with parts (B_NO above 0) but a
        ' first start point of 0 gets SP set to B_NO + 1.
        ActiveBoardFile.Bfix.Load(a1)

        'obj addition 96/02/22
        If BF_IX(0).B_NO > 0 And BF_IX(0).SP(0) = 0 Then ActiveBoardFile.Bfix.SetSP(0, 0, BF_IX(0).B_NO + 1)

        ActiveBoardFile.Bfdt.Cnvflg = False
        ActiveBoardFile.Bfdt.tp = 1
        ActiveBoardFile.Bfdt.Load(a1)
        ' Master reads (0), the temp file read (1) and menu code 12 also load the aperture, layer,
        ' conversion and stack tables and rebuild the layer index. A cross-check read (2)
        ' otherwise loads only the part index and part data.
        If READ_TYP <= 1 Or MENU_code = 12 Then

            ActiveBoardFile.Apt.Load(a1)
            ActiveBoardFile.PLayer.Load(a1)
            ActiveBoardFile.Pcnv.Load(a1)
            ActiveBoardFile.Stack.Load(a1)
            Dim li, lt, ln As Short

            If MENU_code = 0 Then
                Call ActiveBoardFile.Tfix.Setflg(1, 0)
            End If

            ' Each Pcnv row is copied into the layer index entry for its layer number; zones 61 to
            ' 120 get POJ 2 and all other zones POJ 1.
            For li = 1 To Pcnv(0).PNo
                ln = Pcnv(li).LNO
                lt = Pcnv(li).L_ZOK
                Call ActiveBoardFile.TFDT_SOU_set(ln)
                tix = ActiveBoardFile.Tfix.GetAt(ln)
                tix.PNo = Pcnv(li).PNo
                tix.L_ZOK = lt
                If lt >= 61 And lt <= 120 Then
                    tix.POJ = 2
                Else
                    tix.POJ = 1
                End If
                tix.LNO = ln
                tix.L_COL = Pcnv(li).L_COL
                tix.F_COL = Pcnv(li).F_COL
                ActiveBoardFile.Tfix.SetAt(ln, tix)
            Next li
            ' Within this branch the temp copies of the index, data, aperture, stack and layer
            ' files are deleted after every load, whichever file was read.
            a1 = TEMP_DIR & "TEMP.cix"
            FileUtility.FileDelete(a1)

            a1 = TEMP_DIR & "TEMP.cdt"
            FileUtility.FileDelete(a1)

            a1 = TEMP_DIR & "TEMP.apt"
            FileUtility.FileDelete(a1)

            a1 = TEMP_DIR & "TEMP.stk"
            FileUtility.FileDelete(a1)

            a1 = TEMP_DIR & "TEMP.ply"
            FileUtility.FileDelete(a1)

            a1 = TEMP_DIR & "TEMP.plc"
            FileUtility.FileDelete(a1)

            Call LAY_COL_NAME_SET(0)
        End If

        Exit Sub
ERR_REED_BUHIN:
        If Erl() = 5 Then Resume 7
        Resume Next
    End Sub

    'ＥＸＥ無しのウィンドウオープン
    Public Sub WindowShow _
    (ByRef Open As System.Windows.Forms.Form, _
    Optional ByRef owner As IWin32Window = Nothing)

        Try
            ' The form is made invisible before Show, and Show(owner) is used when an owner is
            ' given; a failure only reports the error text. If the form has been disposed by the
            ' time Show returns, pending messages are pumped once.
            Open.Visible = False

            If owner IsNot Nothing Then
                Open.Show(owner)
            Else
                Open.Show()
            End If
        Catch ex As Exception
            MsgBox("OpenWindow Error (" & ErrorToString() & ")")

        End Try

        If Open.IsDisposed Then My.Application.DoEvents()

    End Sub


    ''' <summary>
    ''' Disables the editing menus, toolbar and layer controls for the state with no board loaded,
    ''' and clears BRD_Mrr; PCB_LOAD_OKOK re-enables the same items. Neither routine changes the
    ''' Open and Comparison toolbar buttons.
    ''' </summary>
    Public Sub PCB_LOAD_NONO()
        '-----------------------------------------------------------------------------
        '   機能：無負荷時のUI制御  9/25 A2(7),A3(8) =NOP
        ' 　返値：なし
        '     引数：なし
        '-----------------------------------------------------------------------------
        Dim Tool As System.Windows.Forms.ToolStripItem
        Dim j As Short

        MIRACLE_1.a1.Item(8).Enabled = False                 ' Miracle Mode(CPIROARC)
        MIRACLE_1.a1.Item(9).Enabled = False
        MIRACLE_1.a1.Item(10).Enabled = False
        MIRACLE_1.a1.Item(65).Enabled = False                ' コピーＯＮオフ
        MIRACLE_1.a1.Item(68).Enabled = False                ' ﾃﾞｰﾀ　退避
        MIRACLE_1.a1.Item(151).Enabled = False
        MIRACLE_1.a1.Item(152).Enabled = False

        MIRACLE_1.a5.Item(9).Enabled = False                 ' Net+ 08/20
        MIRACLE_1.a5.Item(10).Enabled = False                ' Net=
        MIRACLE_1.a5.Item(11).Enabled = False                ' Net-
        MIRACLE_1.a5.Item(12).Enabled = False                ' Net*
        MIRACLE_1.a5.Item(14).Enabled = False                ' Net
        MIRACLE_1.a5.Item(15).Enabled = False                ' コピーＯＮオフ
        MIRACLE_1.a5.Item(16).Enabled = False                ' ﾃﾞｰﾀ　退避
        MIRACLE_1.a5.Item(20).Enabled = False
        MIRACLE_1.a5.Item(22).Enabled = False
        MIRACLE_1.a5.Item(23).Enabled = False                ' プロットパラメータ(+ﾘｾｯﾄ)
        MIRACLE_1.a5.Item(24).Enabled = False                '            ｵﾌｾｯﾄ
        MIRACLE_1.a5.Item(25).Enabled = False                ' Fiducial auto
        MIRACLE_1.a5.Item(27).Enabled = False                ' 部品表示 ON/OFF
        MIRACLE_1.a5.Item(28).Enabled = False                ' Screenセット
        MIRACLE_1.a5.Item(30).Enabled = False
        MIRACLE_1.a5.Item(40).Enabled = False                ' RSN
        MIRACLE_1.a5.Item(50).Enabled = False                ' Ratsnest
        MIRACLE_1.a5.Item(60).Enabled = False                ' GHODS
        MIRACLE_1.a5.Item(70).Enabled = False                ' Set Ratsnest
        MIRACLE_1.a5.Item(71).Enabled = False                ' Reset Ratsnest

        MIRACLE_1._a5_mask.Enabled = False
        For j = 1 To 4
            MIRACLE_1.a.Item(j).Enabled = False
        Next j
        MIRACLE_1.a1.Item(71).Enabled = False
        MIRACLE_1.yoko.Enabled = False

        For Each Tool In MIRACLE_1.tbrButton.Items

            If Tool.Name <> "Open" And Tool.Name <> "Comparison" Then
                Tool.Enabled = False              ' Miracle Mode(CPIROARC)
            End If
        Next

        With MIRACLE_1
            ._tbrButton_Button1_ButtonMenu7.Enabled = False
        End With


        MIRACLE_1.ViewLayerPanel.Enabled = False

        BRD_Mrr = 0

        MIRACLE_1.MainMenuTab.MenuEnabled(1) = False
        MIRACLE_1.MainMenuTab.MenuEnabled(3) = False
        MIRACLE_1.MainMenuTab.MenuEnabled(4) = False

        MIRACLE_1.MainMenuTab(1) = False               ' MTI
        MIRACLE_1.MainMenuTab(2) = False               ' MEN
        MIRACLE_1.MainMenuTab(3) = False               ' MOD
        MIRACLE_1.MainMenuTab(4) = False               ' MPR
        MIRACLE_1.MainMenuTab(5) = False

    End Sub


    '-----------------------------------------------------------------------------
    '   機能：有負荷時のUI制御
    ' 　返値：なし
    '     引数：なし
    '-----------------------------------------------------------------------------
    '   Miracle Mode (MENU_click 00更新)
    '   SOLDER 暗短冊
    '   Net=
    '   MENULOCK_OFF , data_pack_off
    '-----------------------------------------------------------------------------
    Public Sub PCB_LOAD_OKOK()

        Dim j As Short
        Dim cnt As Integer

        MIRACLE_1.a1.Item(8).Enabled = True                  ' Miracle Mode(CPIROARC) 7/22 XMF,PHTはメニューで管理9/16
        MIRACLE_1.a1.Item(9).Enabled = True
        MIRACLE_1.a1.Item(10).Enabled = True
        MIRACLE_1.a1.Item(65).Enabled = True                 ' コピーＯＮオフ
        MIRACLE_1.a1.Item(68).Enabled = True                 ' ﾃﾞｰﾀ　退避
        MIRACLE_1.a1.Item(151).Enabled = True
        MIRACLE_1.a1.Item(152).Enabled = True

        MIRACLE_1.a5.Item(9).Enabled = True                 ' Net+ 08/20
        MIRACLE_1.a5.Item(10).Enabled = True                ' Net=
        MIRACLE_1.a5.Item(11).Enabled = True                ' Net-
        MIRACLE_1.a5.Item(12).Enabled = True                ' Net*
        MIRACLE_1.a5.Item(14).Enabled = True                ' Net
        MIRACLE_1.a5.Item(15).Enabled = True                ' コピーＯＮオフ
        MIRACLE_1.a5.Item(16).Enabled = True                ' ﾃﾞｰﾀ　退避
        MIRACLE_1.a5.Item(20).Enabled = True
        MIRACLE_1.a5.Item(22).Enabled = True
        MIRACLE_1.a5.Item(23).Enabled = True                ' プロットパラメータ(+ﾘｾｯﾄ)
        MIRACLE_1.a5.Item(24).Enabled = True                '            ｵﾌｾｯﾄ
        MIRACLE_1.a5.Item(25).Enabled = True                ' Fiducial auto
        MIRACLE_1.a5.Item(27).Enabled = True                ' 部品表示 ON/OFF
        MIRACLE_1.a5.Item(28).Enabled = True                ' Screenセット
        MIRACLE_1.a5.Item(30).Enabled = True
        MIRACLE_1.a5.Item(40).Enabled = True                ' RSN
        MIRACLE_1.a5.Item(50).Enabled = True                ' Ratsnest
        MIRACLE_1.a5.Item(60).Enabled = True                ' GHODS
        MIRACLE_1.a5.Item(70).Enabled = True                ' Set Ratsnest
        MIRACLE_1.a5.Item(71).Enabled = True                ' Reset Ratsnest

        MIRACLE_1._a5_mask.Enabled = True
        For j = 1 To 4
            MIRACLE_1.a.Item(j).Enabled = True
        Next j

        MIRACLE_1.a1.Item(71).Enabled = True
        MIRACLE_1.yoko.Enabled = True

        Dim lp1 As Short
        lp1 = 0
        ' If the active layer is not one of the board's Pcnv layers, the first Pcnv row's layer
        ' becomes active, so later layer operations have a target on this board.
        For j = 1 To Pcnv(0).PNo
            If Pcnv(j).LNO = ACT_SOU_NO Then
                lp1 = 1
                Exit For
            End If
        Next j

        If lp1 = 0 Then
            If Pcnv.Count() > 0 Then ACT_SOU_NO = Pcnv(1).LNO
        End If

        For cnt = 0 To MIRACLE_1.tbrButton.Items.Count - 1
            If MIRACLE_1.tbrButton.Items(cnt).Name <> "Open" And _
               MIRACLE_1.tbrButton.Items(cnt).Name <> "Comparison" Then
                MIRACLE_1.tbrButton.Items(cnt).Enabled = True
            End If
        Next

        ' Unlike PCB_LOAD_NONO, this routine also hides menu item a2(7) and finishes by resizing
        ' the main window.
        With MIRACLE_1
            ._tbrButton_Button1_ButtonMenu7.Enabled = True
            .a2.Item(7).Visible = False
        End With


        MIRACLE_1.ViewLayerPanel.Enabled = True


        MIRACLE_1.MainMenuTab.MenuEnabled(1) = True
        MIRACLE_1.MainMenuTab.MenuEnabled(3) = True
        MIRACLE_1.MainMenuTab.MenuEnabled(4) = True

        MIRACLE_1.MainMenuTab(1) = True               ' MTI
        MIRACLE_1.MainMenuTab(2) = True               ' MEN
        MIRACLE_1.MainMenuTab(3) = True               ' MOD
        MIRACLE_1.MainMenuTab(4) = True               ' MPR
        MIRACLE_1.MainMenuTab(5) = True

        MIRACLE_1.Resizing(True)

    End Sub
    Public Sub SCRL_V_VALUE_SET()
        'スクロールバー のセットサブルーチン
        MIRACLE_1.SetScrollCenterValue()

    End Sub

    '------------------------------------------------------------------------
    '   機能：ストックツールコードよりDCODEへ
    '   返値：なし
    '   引数：STC   ARG1-SCD      変換元
    '
    '------------------------------------------------------------------------
    Public Sub STAC_TO_DCODE(ByRef md As Short, ByRef SCD As Short)
        Dim i As Short

        ' md selects the mode. With 0, the stock tool's DC(2) is returned in SCD and the routine
        ' stops. With 1, the global D_code is set from DC(2) and its width applied. With 2, the
        ' stock lookup is skipped and D_code is used as it is, and PData(0).CX and CY are also set
        ' to half of the aperture's R(0) and R(1), so an aperture of 1 by 0.5 gives 0.5 and 0.25.
        If md <> 2 Then
            For i = 1 To ST_TABL(0).SCD
                If ST_TABL(i).SCD = SCD Then
                    Exit For
                End If
            Next i
            If md = 0 Then
                SCD = ST_TABL(i).DC(2)
                Exit Sub
            End If
            D_code = ST_TABL(i).DC(2)
        End If

        ' D_code is looked up in DC_TBL; when it is not found, DCODE_HABA_SET is not called.
        For i = 1 To DC_TBL(0).cd
            If D_code = DC_TBL(i).cd Then
                If md = 2 Then
                    PData(0).CX = DC_TBL(i).R(0) / 2
                    PData(0).CY = DC_TBL(i).R(1) / 2
                End If
                Call DCODE_HABA_SET()
                Exit Sub
            End If
        Next i
    End Sub

    ''' <summary>
    ''' Shows the shared MSGBX form, passing title, button code and message through MSGB_TL, MSGB_NO
    ''' and MSGB_MSG. It then waits without blocking the message loop, pumping events and sleeping
    ''' 300 ms for as long as MSGB_NO is -1, and returns the value MSGB_NO holds afterwards. The
    ''' form and this loop communicate only through those globals.
    ''' </summary>
    Public Function MSGBOXF(ByRef MG As String, ByRef NO As Short, ByRef TL As String) As Short
        '条件
        '   タイトルが異なる
        '   オペレータからの変更が見込まれる

        On Error Resume Next
        MSGB_TL = TL
        MSGB_NO = NO
        MSGB_MSG = MG

        MSGBX.Show()

RE_ENTRY:  '-- WAIT (ANS) --
        System.Windows.Forms.Application.DoEvents()
        System.Windows.Forms.Application.DoEvents()

        System.Windows.Forms.Application.DoEvents()
        System.Windows.Forms.Application.DoEvents()

        System.Windows.Forms.Application.DoEvents()
        If MSGB_NO = -1 Then
            Sleep(300)
            GoTo RE_ENTRY
        End If

        Return MSGB_NO
    End Function

    ''' <summary>
    ''' Uses the same wait loop as MSGBOXF, but discards the answer and sets MSGB_NO back to 1
    ''' afterwards.
    ''' </summary>
    Public Sub MsgboxS(ByRef MG As String, ByRef NO As Short, ByRef TL As String)

        On Error Resume Next
        MSGB_TL = TL
        MSGB_NO = NO
        MSGB_MSG = MG

        MSGBX.Show()

RE_ENTRY:  '-- WAIT (ANS) --
        System.Windows.Forms.Application.DoEvents()
        System.Windows.Forms.Application.DoEvents()

        System.Windows.Forms.Application.DoEvents()
        System.Windows.Forms.Application.DoEvents()

        System.Windows.Forms.Application.DoEvents()
        If MSGB_NO = -1 Then
            Sleep(300)
            GoTo RE_ENTRY
        End If

        MSGB_NO = 1
    End Sub


    Public Sub RIREKI_MEMO()

    End Sub

    ''' <summary>
    ''' Replaces NO with 1 when option NO is licensed and with 0 when it is not; option 6 always
    ''' gives 1. Options 1 to 16 test bit NO - 1 of License.OP_SFT_SW, 17 to 32 test bit NO - 17 of
    ''' OP_SFT_SW2, and higher numbers test bit NO - 33 of OP_SFT_SW3. Option 20, for example, tests
    ''' mask 8 in OP_SFT_SW2. An error shows a message and resumes.
    ''' </summary>
    Public Sub KEY_INQ_OP_SOFT(ByRef NO As Short)
        Dim pow, j As Short

        On Error GoTo EERR
        If NO = 6 Then
            NO = 1
            Exit Sub
        End If

        If NO < 17 Then
            pow = 2 ^ (NO - 1)
            If (License.OP_SFT_SW And pow) = pow Then
                NO = 1
                Exit Sub
            End If
            NO = 0
        ElseIf (NO < 33) Then
            NO = NO - 16
            pow = 2 ^ (NO - 1)
            If (License.OP_SFT_SW2 And pow) = pow Then
                NO = 1
                Exit Sub
            End If
            NO = 0
        Else
            NO = NO - 32
            pow = 2 ^ (NO - 1)
            If (License.OP_SFT_SW3 And pow) = pow Then
                NO = 1
            Else
                NO = 0
            End If
        End If
        Exit Sub
EERR:
        MsgBox("Global!KEY_INQ_OP_SOFT Error (" & ErrorToString() & ")")
        Resume Next
    End Sub
    ''' <summary>
    ''' Finds the width kt for which jk1 * ln(5.98 * IPH / (0.8 * kt + w)) equals the target IP,
    ''' with jk1 = 87 / sqrt(IPer + 1.41) and w = IPt / 1000. The value falls as kt grows, so a
    ''' coarse scan steps kt from 0.01 by 0.002 while it stays above IP. The first kt at or below IP
    ''' starts a fine scan. An empty string means no kt up to 20 brought the value down to IP.
    ''' </summary>
    Public Function IpToWidth(ByRef IP As Double, ByRef wl As Double) As String
        Dim WL1, GG As Double
        Dim ER1 As Integer
        Dim i, k1, k3, ky, jk1 As Double
        Dim kt As Double = 0.01
        Dim w, mn As Double

        On Error GoTo ERR_IP3
        w = IPt / 1000  'w=TH/1000 + TF/1000

        jk1 = 87 / Math.Sqrt(IPer + 1.41)

        Do
            k1 = Math.Log(5.98 * IPH / (0.8 * kt + w))
            ky = jk1 * k1
            k3 = ky - IP
            If k3 > 0 Then
                mn = kt
            Else
                GoTo LINE1030
            End If
            kt = kt + 0.002
        Loop While kt <= 20

        IpToWidth = ""
        Exit Function

LINE1030:
        k3 = 999
        ' Fine scan from kt - 0.01 to kt + 0.01 in steps of 0.001, keeping the kt whose value is
        ' closest to IP. IPFACT is then added, a negative sum is clamped to 0, and the width is
        ' returned both in wl and as text with one to three decimals.
        For kt = kt - 0.01 To kt + 0.01 Step 0.001
            k1 = Math.Log(5.98 * IPH / (0.8 * kt + w))
            ky = jk1 * k1
            If Math.Abs(ky - IP) < k3 Then
                k3 = Math.Abs(ky - IP)
                WL1 = kt
                wl = WL1
            End If
        Next kt

        WL1 = WL1 + IPFACT
        If WL1 < 0 Then WL1 = 0
        wl = WL1
        IpToWidth = Trim(VB6.Format(WL1, "0.0##"))
        Exit Function

ERR_IP3:
        MsgBox(ResourcesGetString(1587) & CStr(Err.Number) & ": " & ErrorToString(), 0 + 0, ResourcesGetString(6068))
        Resume Next
    End Function

    ''' <summary>
    ''' Computes both sides' bounding box for part Ixp and stores it in myBF_IX. The end points from
    ''' myBF_IX are written to the board index first, because the scanning overload reads SP and EP
    ''' from BF_IX, not from myBF_IX.
    ''' </summary>
    Public Sub Get_Part_MAX(ByRef Ixp As Integer, ByRef myBF_IX As BFIndex)
        '------------------------------------------------------------------------
        '   機能：ＢＦファイルの配列要素を受け取る
        '   返値：なし(BFIXの内容を書き換える)
        '   引数: ARG1,2,3,4(0:100μ　 1:   1μ)
        '         myBF_IX(BF_IX(Ixp)の要素をコピー）
        '------------------------------------------------------------------------

        Dim x1(1), y1(1), x2(1), y2(1) As Single

        ActiveBoardFile.Bfix.SetEP(Ixp, 0, myBF_IX.EP(0))
        ActiveBoardFile.Bfix.SetEP(Ixp, 1, myBF_IX.EP(1))
        Call Get_Part_MAX(Ixp, x1, y1, x2, y2)

        myBF_IX.x1(0) = x1(0)
        myBF_IX.x1(1) = x1(1)
        myBF_IX.y1(0) = y1(0)
        myBF_IX.y1(1) = y1(1)

        myBF_IX.x2(0) = x2(0)
        myBF_IX.x2(1) = x2(1)
        myBF_IX.y2(0) = y2(0)
        myBF_IX.y2(1) = y2(1)
    End Sub

    ''' <summary>
    ''' Computes the bounding box of part Ixp for side 0 and side 1 by scanning its BTF_DT records
    ''' from SP to EP. Each record type yields a chain of points through the ki steps. Each point is
    ''' widened by ball, which is half the aperture size for lines, circles, arcs and type 9 records
    ''' and 0 otherwise. Boxes start at 999 and -999.
    ''' </summary>
    Public Sub Get_Part_MAX(ByRef Ixp As Integer, ByRef x1() As Single, ByRef y1() As Single, ByRef x2() As Single, ByRef y2() As Single)
        '------------------------------------------------------------------------
        '   機能：ＢＦファイルの最大を見つける
        '   返値：なし(BFIXの内容を書き換える)
        '   引数: ARG1,2,3,4(0:100μ　 1:   1μ)
        '------------------------------------------------------------------------

        Dim wrec, wrec1 As TFDATA
        Dim wtheta(1) As Single
        Dim ncnv As Integer
        Dim wbfi As Single
        Dim wang As Single
        Dim wfl As Short
        Dim ball As Single
        Dim ki As Short
        Dim STX, STY As Single
        Dim P4B1 As PUB1
        Dim j As Short
        Dim k As Short
        Dim dcd As Short
        Dim DCODE_HAN0, DCODE_HAN1 As Single
        Dim i As Short

        With wrec
            .Initialize()
        End With

        With wrec1
            .Initialize()
        End With

        With P4B1
            .Initialize()
        End With

        On Error GoTo ERR_GET_POINT

        For i = 0 To 1
            x1(i) = 999
            y1(i) = 999
            x2(i) = -999
            y2(i) = -999
        Next
        j = 0

        Do
            wfl = 0
            ncnv = BF_IX(Ixp).SP(j)
            Do While ncnv < BF_IX(Ixp).EP(j)
                wrec = BTF_DT(ncnv)
                If wrec.flg = 0 Then GoTo NXT_Data
                If wrec.typ = 1 Or wrec.typ = 3 Or wrec.typ = 4 Or wrec.typ = 9 Then
                    ball = GetDcode_Size(wrec.DCD) / 2
                Else
                    ball = 0
                End If
                Select Case (wrec.typ)
                    ' Squares, rectangles, white fills and map lands use a fixed square of ±1.5
                    ' around R(0), R(1); circles use centre ± radius R(2); lines use their two
                    ' ends.
                    Case 2, 11, 12                      '-- Square,Rectangle,White Fill --
                        STX = wrec.R(0) - 1.5#
                        STY = wrec.R(1) - 1.5#
                        ki = 1
                    Case 3, 10                          '-- Circle,Round Square --
                        STX = wrec.R(0) - wrec.R(2)
                        STY = wrec.R(1) - wrec.R(2)
                        ki = 3
                    Case 13                             '-- MAP LAND --
                        STX = wrec.R(0) - 1.5#
                        STY = wrec.R(1) - 1.5#
                        ki = 5
                    Case 1                              '-- Line --
                        STX = wrec.R(0)
                        STY = wrec.R(1)
                        ki = 7
                    Case 4                              '-- Arc --
                        wtheta(0) = wrec.R(3)
                        wtheta(1) = wrec.R(4)
                        STX = wrec.R(0) + Math.Cos(wtheta(0)) * wrec.R(2)
                        STY = wrec.R(1) + Math.Sin(wtheta(0)) * wrec.R(2)
                        ki = 9
                    Case 6                              '-- Circular --
                        STX = wrec.R(0)
                        STY = wrec.R(1)
                        ki = 12
                    Case 9                              '-- Chosei Data --
                        Call GETFIELD_TFDT(wrec, P4B1)
                        If P4B1.L(0) = 0 Then
                            STX = wrec.R(0)
                            STY = wrec.R(1)
                            ki = 14
                        Else
                            STX = wrec.R(0) - wrec.R(2)
                            STY = wrec.R(1) - wrec.R(2)
                            ki = 16
                        End If
                    Case Else
                        GoTo NXT_Data
                End Select
' Each pass here widens the box by one point. ki values 1, 3, 5, 7, 9, 10, 12, 14 and 16 compute a
' further point and jump back; the other values end the chain for that record.
NXT_POINT:
                If STX - ball < x1(j) Then x1(j) = STX - ball
                If STY - ball < y1(j) Then y1(j) = STY - ball
                If STX + ball > x2(j) Then x2(j) = STX + ball
                If STY + ball > y2(j) Then y2(j) = STY + ball
                wfl = 1
                Select Case (ki)
                    Case 1
                        STX = wrec.R(0) + 1.5
                        STY = wrec.R(1) + 1.5
                        ki = 2
                        GoTo NXT_POINT
                    Case 3
                        STX = wrec.R(0) + wrec.R(2)
                        STY = wrec.R(1) + wrec.R(2)
                        ki = 4
                        GoTo NXT_POINT
                    Case 5
                        STX = wrec.R(0) + 1.5
                        STY = wrec.R(1) + 1.5
                        ki = 6
                        GoTo NXT_POINT
                    Case 7
                        STX = wrec.R(2)
                        STY = wrec.R(3)
                        ki = 8
                        GoTo NXT_POINT
                    Case 9
                        STX = wrec.R(0) + Math.Cos(wtheta(1)) * wrec.R(2)
                        STY = wrec.R(1) + Math.Sin(wtheta(1)) * wrec.R(2)
                        ki = 10
                        GoTo NXT_POINT
                    ' An arc adds its start, end and middle points. The middle angle averages R(3)
                    ' and R(4) after the start is moved back by 2π when it exceeds the end: a
                    ' start of 5.5 and an end of 0.5 give a start of about -0.78 and a middle of
                    ' about -0.14.
                    Case 10
                        If wtheta(0) > wtheta(1) Then wtheta(0) = wtheta(0) - 2 * Math.PI
                        wtheta(0) = (wtheta(0) + wtheta(1)) / 2.0#
                        STX = wrec.R(0) + Math.Cos(wtheta(0)) * wrec.R(2)
                        STY = wrec.R(1) + Math.Sin(wtheta(0)) * wrec.R(2)
                        ki = 11
                        GoTo NXT_POINT
                    ' Far corner of a type 6 record. Its width wbfi counts i characters from the
                    ' following record's c array, each R(4) plus the aperture size, with i - 1
                    ' gaps of R(5). Its height is R(3) plus the aperture size, and the corner is
                    ' rotated by R(2). The aperture defaults to 0.2 for codes up to 9 or codes not
                    ' in DC_TBL. For i = 3, R(4) = 1, aperture 0.2 and R(5) = 0.5, the width is
                    ' 1.2 * 3 + 0.5 * 2 = 4.6.
                    Case 12
                        DCODE_HAN0 = 0.2
                        dcd = wrec.DCD
                        If dcd > 9 Then
                            For k = 1 To DC_TBL(0).cd
                                If dcd = DC_TBL(k).cd Then
                                    DCODE_HAN0 = DC_TBL(k).R(0)
                                    Exit For
                                End If
                            Next k
                        End If
                        wrec1 = BTF_DT(ncnv + 1)
                        Call GETFIELD_TFDT(wrec1, P4B1)
                        For i = 0 To 63
                            If P4B1.c(i) = 0 Then Exit For
                        Next i
                        Call GETFIELD_TFDT(wrec, P4B1)
                        wbfi = (P4B1.R(4) + DCODE_HAN0) * i + P4B1.R(5) * (i - 1)
                        DCODE_HAN1 = P4B1.R(3) + DCODE_HAN0
                        wang = P4B1.R(2)
                        STX = wrec.R(0) + wbfi * Math.Cos(wang) - DCODE_HAN1 * Math.Sin(wang)
                        STY = wrec.R(1) + wbfi * Math.Sin(wang) + DCODE_HAN1 * Math.Cos(wang)
                        ki = 13
                        GoTo NXT_POINT
                    Case 14
                        STX = wrec.R(2)
                        STY = wrec.R(3)
                        ki = 15
                        GoTo NXT_POINT
                    Case 16
                        STX = wrec.R(0) + wrec.R(2)
                        STY = wrec.R(1) + wrec.R(2)
                        ki = 17
                        GoTo NXT_POINT
                End Select
NXT_Data:
                ncnv = ncnv + 1
            Loop
            ' An extent narrower than 2 is widened by 1 on each side, so the box is never narrower
            ' than 2; a side with no usable record ends as -1 to 1.
            If wfl = 1 Then
                If Math.Abs(x1(j) - x2(j)) < 2 Then
                    x1(j) = x1(j) - 1
                    x2(j) = x2(j) + 1
                End If

                If Math.Abs(y1(j) - y2(j)) < 2 Then
                    y1(j) = y1(j) - 1
                    y2(j) = y2(j) + 1
                End If

            Else
                x1(j) = -1
                y1(j) = -1
                x2(j) = 1
                y2(j) = 1
            End If
            j = j + 1
        Loop While j < 2
        Exit Sub

ERR_GET_POINT:
        MsgBox(ErrorToString())
        Resume Next
    End Sub

    ''' <summary>
    ''' Writes every table of the active board beside PASS, each save choosing its own extension
    ''' from the same base path, and creates the parent directory first when it is missing. The
    ''' result is then passed to EnCodeModule.SetCrypt and its value returned; -1 reports a failure.
    ''' </summary>
    Public Function SAVE_BACK_FILE(ByRef PASS As String, Optional ByRef cmptp As Short = 0) As Integer
        '-------------------------------------------------------------------------------
        '   機能：バックファイルの出力と全ファイルの圧縮
        ' 　返値：-1:エラー,ファイル名（正常終了時）
        '     引数：    ARG1-PASS   出力パス$（フルパス）
        '-------------------------------------------------------------------------------
        Dim a1, a2 As String
        Dim i As Short
        Dim ail As Single
        Dim fac As FileAccessor

        On Error GoTo LSNFI
        Application.DoEvents()

        a1 = FileUtility.GetFilePath(PASS)
        If FileUtility.GetDirectoryExists(a1) = False Then
            FileUtility.CreateDirectory(a1)
        End If

        a2 = PASS

        ' When any layer from 1 to 255 is in use, the current extent X_MIN to Y_MAX is stored into
        ' the index before the index is saved.
        For ail = 1 To 255
            If TF_IX(CInt(ail)).flg = 1 Then
                Call ActiveBoardFile.Tfix.SetMINMAX(X_MIN, Y_MIN, X_MAX, Y_MAX)
                Exit For
            End If
        Next ail

        Call ActiveBoardFile.Tfix.Save(a2)
        Call ActiveBoardFile.Tfdt.Save(a2)
        Call ActiveBoardFile.Apt.Save(a2)
        Call ActiveBoardFile.PLayer.Save(a2)
        Call ActiveBoardFile.Pcnv.Save(a2)
        Call ActiveBoardFile.Stack.Save(a2)

        '-- SAVE BACK FILE --
53:
        ' The numeric labels around these saves let the error handler skip past a step that fails.
        Call ActiveBoardFile.Netc.Save(a2)

        '-- UNDO FILE --
55:
        a1 = FileUtility.ChangeExtention(a2, "pid")
        fac = New FileAccessor
        Call fac.PutAllData(a1, PCB_ID)

        Call ActiveBoardFile.Bfix.Save(a2)
        Call ActiveBoardFile.Bfdt.Save(a2)

        '-- ネット情報ファイルの作成 --
        a1 = FileUtility.ChangeExtention(a2, "net")
99:
        Call ActiveBoardFile.Nets.Save(a2)

        '-- ボードLAYER LAYONFILEの出力 --
100:
        ' The hidden state KASI of each layer is copied into the layer-on table, so the saved view
        ' matches the screen.
        For i = 1 To 255
            Vlay(0).LayOn(i) = CByte(TF_IX(i).KASI)
        Next i
        Call ActiveBoardFile.Vlay.Save(a2)
        Call ActiveBoardFile.Signal.Save(a2)
        Call Cap_Save(a2)
        Call LDL_Save(a2)
        Call CopyPTNFile(B_FILE_NAME, a2)
        SAVE_BACK_FILE = EnCodeModule.SetCrypt(a2, cmptp)

        Exit Function

LSNFI:
        ' File-not-found (53) simply resumes at the next statement, so the Erl tests below act
        ' only on other errors raised after labels 53 and 99, skipping to labels 55 and 100. Out
        ' of memory (7) gets its own message, and anything else is reported with its text.
        If Err.Number = 53 Then Resume Next         'FILE NOT THERE
        If Erl() = 53 Then Resume 55                'FILE NOT THERE (C&Bのﾊﾞｯｸﾌｧイﾙがない）
        If Erl() = 99 Then Resume 100               'FILE NOT THERE (NETファイルがない）
        If Err.Number = 7 Then 'Out Of Memory
            MsgBox(ResourcesGetString(7661))
        Else
            MsgBox("GLOBAL!SAVE_BACK_FILE Error (" & ErrorToString() & ")")
        End If
        SAVE_BACK_FILE = -1
    End Function


    'キーの読込み Key_Read (DPコントロール問い合わせ)
    Public Function Key_Read() As Short
        '--------------------------------------------------------------------------------
        '   機能：キー読込み
        ' 　返値：1:正常,0:エラー
        '--------------------------------------------------------------------------------
        Dim i, NOD, KRT, RC As Short

        '-------------------------
        '    DPコントロール読込み
        '-------------------------
        KRT = 21
        NOD = 1
        RC = 0
        ' Returns 1 only when RNBOsproRead returns 0; any other return value gives 0.
        i = RNBOsproRead(ApiPack, KRT, RC)

        If i <> 0 Then
            Key_Read = 0
            Exit Function
        End If
        Application.DoEvents()
        Key_Read = 1
    End Function

    Public Sub KEY_FIND(ByRef RT As Short)

        RT = 0
    End Sub

    ''' <summary>
    ''' Releases up to two licences: sl with the arguments 20 and 1, and ML with 0 and 0. A nonzero
    ''' return from RNBOsproReleaseLicense counts as failure: it leaves the flag set, shows a
    ''' message when fg is True, and makes the result False. A success clears the flag. With both
    ''' flags False it returns True without making any call.
    ''' </summary>
    Public Function ReleaseLicense(ByRef sl As Boolean, ByRef ML As Boolean, ByRef AP As APIPACKET, Optional ByRef fg As Boolean = True) As Boolean
        Dim RC, NOD As Integer

        ReleaseLicense = True
        If sl = True Then
            RC = 20
            NOD = 1
            If RNBOsproReleaseLicense(AP, CShort(RC), NOD) Then
                If fg = True Then
                    MsgBox(ResourcesGetString(7598), 0 + 0, ResourcesGetString(7600))
                End If
                ReleaseLicense = False
            Else
                sl = False
            End If
        End If
        If ML = True Then
            RC = 0
            NOD = 0
            If RNBOsproReleaseLicense(AP, CShort(RC), NOD) Then
                If fg = True Then
                    MsgBox(ResourcesGetString(7599), 0 + 0, ResourcesGetString(7600))
                End If
                ReleaseLicense = False
            Else
                ML = False
            End If
        End If
    End Function

    ''' <summary>
    ''' Subtracts PID from dt and turns dt / 256 and dt Mod 256 into two characters by subtracting
    ''' fixed offsets. It returns the index, 0 to 23, of the first KEYMODEL entry whose last two
    ''' characters equal those two; 24 means no entry matched.
    ''' </summary>
    Private Function GetModel(ByVal dt As Short, ByRef PID As Short) As Short
        Dim k As Short
        Dim w As String
        dt = dt - PID
        w = Chr(dt / 256 - 10)
        w = Chr((dt Mod 256) - 20) & w
        For k = 0 To 23
            If Right(LicenseKey.KEYMODEL(k), 2) = w Then Exit For
        Next k
        GetModel = k

    End Function

    ''' <summary>
    ''' Reverses TIME_CNT_SET by putting the five digits back in their original order and
    ''' subtracting the offset for TYP. With TYP 1, 18840 is read as digits 1, 0, 8, 8, 4, that is
    ''' 10884, and 10884 - 10784 gives 100. The stored value must have five digits for the Mid$
    ''' picks to line up.
    ''' </summary>
    Public Sub TIME_CNT_GET(ByRef TYP As Short, ByRef s As Short)
        Dim ws As String
        Dim WORK As String

        If TYP = 1 Then
            WORK = CStr(s)
            ws = Mid$(WORK, 1, 1) & Mid$(WORK, 5, 1) & Mid$(WORK, 3, 1) & Mid$(WORK, 2, 1) & Mid$(WORK, 4, 1)
            s = CShort(Val(ws) - 10784)
        Else
            WORK = CStr(s)
            ws = Mid$(WORK, 1, 1) & Mid$(WORK, 4, 1) & Mid$(WORK, 2, 1) & Mid$(WORK, 5, 1) & Mid$(WORK, 3, 1)
            s = CShort(Val(ws) - 10193)

        End If
    End Sub

    ''' <summary>
    ''' Adds an offset chosen by TYP and shuffles the five digits of the sum; TIME_CNT_GET applies
    ''' the inverse order. With TYP 1, 100 becomes 10884, and taking digits 1, 4, 3, 5, 2 gives
    ''' 18840. With any other TYP, 100 becomes 10293, and digits 1, 3, 5, 2, 4 give 12309. A
    ''' shuffled result above 32767 does not fit the Short and raises an error.
    ''' </summary>
    Public Sub TIME_CNT_SET(ByRef TYP As Short, ByRef s As Short)
        Dim ws As String
        Dim WORK As String

        If TYP = 1 Then
            WORK = CStr(s + 10784)
            ws = Mid$(WORK, 1, 1) & Mid$(WORK, 4, 1) & Mid$(WORK, 3, 1) & Mid$(WORK, 5, 1) & Mid$(WORK, 2, 1)
            s = CShort(Val(ws))
        Else
            WORK = CStr(s + 10193)
            ws = Mid$(WORK, 1, 1) & Mid$(WORK, 3, 1) & Mid$(WORK, 5, 1) & Mid$(WORK, 2, 1) & Mid$(WORK, 4, 1)
            s = CShort(Val(ws))

        End If
    End Sub

    ''' <summary>
    ''' Toggles the net display: state 0 turns it on and state 1 turns it off. States 2 and 3 first
    ''' clear the current display and reset crats and NET_SIG, then switch to plain display state 1.
    ''' The menu check marks are refreshed afterwards.
    ''' </summary>
    Public Sub SetANetCmd()
        '         ^ A NET CMD

        Select Case NET_DSP
            Case 0
                NET_DSP = 1
                Application.DoEvents()
                Call DispNet(0)
            Case 1
                NET_DSP = 0
                Call DispNet(1)
            Case 2, 3
                Call DispNet(1)
                crats = 0
                NET_DSP = 1
                NET_SIG = ""
                Application.DoEvents()
                Call DispNet(0)
        End Select
        Call SetNetDisp()

    End Sub

    Public Sub SetNetDisp()
        Dim s As Short

        ' States 2 and 3 leave the plain net menu item unchecked.
        If NET_DSP >= 2 Then
            s = 0
        Else
            s = NET_DSP
        End If

        With MIRACLE_1
            .a3.Item(3).Checked = CBool(s)
            .a3.Item(4).Checked = CBool(NET_PBTN)
            .a3.Item(5).Checked = CBool(NET_SBTN)
        End With
    End Sub

    ''' <summary>
    ''' Builds the main window caption from the model name, the file name and a resource text
    ''' followed by PD_NAME, separated by six spaces. An empty name is replaced by a resource text,
    ''' and a name whose file is missing gets a resource prefix.
    ''' </summary>
    Public Sub SetTitle(ByVal fnm As String)
        Dim cam As String

        If fnm = "" Then
            fnm = ResourcesGetString(6853)
        ElseIf FileUtility.GetFileExists(fnm) = False Then
            fnm = ResourcesGetString(6854) & fnm
        End If
        cam = Space(6)
        With MIRACLE_1
            .Text = ModelName & cam & fnm & cam & ResourcesGetString(5895) & PD_NAME
        End With
    End Sub

    Public Sub MojiSep(ByRef st As String, ByRef MOJI As String, ByRef num As String)
        'MsgBoxで使用
        'st            [IN]
        'Moji,num    [OUT]

        Dim SP, L, WST, j As Short
        Dim WORK As String
        Dim MJLMAX As Short

        On Error GoTo LNUMERR

        MJLMAX = 15
        WORK = Trim(st)                                    '空白削除
        L = CShort(Len(WORK))                              '文字数の検出
        If L = 0 Then
            MOJI = ""
            num = ""
            Exit Sub
        End If
        If L > MJLMAX Then
            MOJI = WORK
            num = ""
            Exit Sub
        End If

        ' Scans backwards while the characters are digits (between / and : in character order) and
        ' splits there. AB12 gives MOJI AB and num 12, 123 gives only num, and AB gives only MOJI.
        ' Text longer than 15 characters is never split, and error 6 falls back to returning the
        ' whole text as MOJI.
        SP = 0
        For j = L To 1 Step -1
            If Mid$(WORK, j, 1) > "/" And Mid$(WORK, j, 1) < ":" Then
                SP = 1
                WST = j
            Else
                Exit For
            End If
        Next j

        If SP Then
            If WST = 1 Then
                '   全て数字
                num = WORK
                MOJI = ""
            Else
                MOJI = Left$(WORK, WST - 1)
                num = Right$(WORK, CShort((L - WST)) + 1)
            End If
        Else
            MOJI = WORK
            num = ""
        End If
        Exit Sub
LNUMERR:
        If Err.Number = 6 Then
            MOJI = WORK
            num = ""
        Else
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Sets the board index's display range to the data extent stretched to the window's aspect. If
    ''' the data are taller than the window's proportions, the width becomes height * window width /
    ''' window height; otherwise the height becomes width * window height / window width. Data 100
    ''' wide and 200 tall in a window 400 wide and 300 tall give a range 266.7 wide and 200 tall,
    ''' anchored at x1, y1.
    ''' </summary>
    Public Sub Bord_After()
        Dim R1, R2 As Double
        Dim px1, py1, PX2, PY2 As Single

        Call MIN_MAX_SET()

        R1 = Sel_XY.Height
        R2 = Sel_XY.Width
        Dim aspect_1, aspect_2 As Double
        aspect_1 = work_Module.w_height
        aspect_2 = work_Module.w_width

        If R1 / R2 > aspect_1 / aspect_2 Then
            R1 = (aspect_2 / aspect_1) * R1
            px1 = Sel_XY.x1
            py1 = Sel_XY.y1
            PX2 = Sel_XY.x1 + R1
            PY2 = Sel_XY.y2
        Else
            R2 = (aspect_1 / aspect_2) * R2
            px1 = Sel_XY.x1
            py1 = Sel_XY.y1
            PX2 = Sel_XY.x2
            PY2 = Sel_XY.y1 + R2
        End If
        Call ActiveBoardFile.Tfix.SetMINMAX(px1, py1, PX2, PY2)

    End Sub

    '-----------------------------------------------------------------------------
    '   機能：NET起動
    '-----------------------------------------------------------------------------
    Public Sub CMAIN_TO_NET(Optional ByVal DirectIn As Integer = 0)
        Dim G_UID As String
        Dim pn As String

        ' Saves the board to DUMMY.PCB in TEMP_DIR after clearing older DUMMY files, then starts
        ' the NET program with the model number and line-up parameter. If it starts, the menu
        ' stays locked and Timer1 is armed at 1500 ms with timer1_sw 12. CNET_TO_MAIN takes the
        ' result back and clears the DUMMY files again.
        Call FileUtility.DirectoryClear(TEMP_DIR, "DUMMY.*")

        G_UID = TEMP_DIR & "DUMMY.PCB"
        Call SAVE_BACK_FILE(G_UID)
        pn = PUT_DIR & "netinter.txt"
        FileUtility.FileDelete(pn)

        Const Encode932 As Integer = 932
        ' netinter.txt is written in code page 932 with six lines in a fixed order: the saved
        ' path, 1 or 0 for option 10 from License.KEY_INQ_OP_SOFT, the board file name, the
        ' product type, the board type and DirectIn.
        Using sw As New StreamWriter(pn, False, System.Text.Encoding.GetEncoding(Encode932))
            Dim b As Short
            b = 10
            Call License.KEY_INQ_OP_SOFT(b)
            sw.WriteLine(G_UID)
            If b = 1 Then
                sw.WriteLine("1")
            Else
                sw.WriteLine("0")
            End If
            sw.WriteLine(B_FILE_NAME)
            sw.WriteLine(CInt(ProductType))
            sw.WriteLine(CInt(License.BOARD_TYPE))
            sw.WriteLine(DirectIn)
            sw.Close()
        End Using

        MENU_LOCK_ON()

        Cursor.Current = Cursors.WaitCursor

        Dim lUNITNO As String = License.LineUpParam
        Dim CExec As New Common.Execute("NET", Common.Execute.NameType.paramEX, Trim(Str(License.MODELNO)) & lUNITNO)
        Dim started As Boolean = CExec.BeginStart
        CExec.Dispose()
        If started = False Then Exit Sub

        ' When mini window 15 is open, ONE_P is moved to a top of -667; CNET_TO_MAIN centres it
        ' vertically again.
        If mini_win_ON(15) = ShowStatus.Show Then
            ONE_P.Top = -667
        End If
        timer1_sw = 12
        MIRACLE_1.Timer1.Interval = 1500

        MIRACLE_1.Timer1.Enabled = True

    End Sub

    ''' <summary>
    ''' Takes the NET program's result back. It reads a single value from Henkou.txt and deletes the
    ''' file, and applies the changes only when the value is 1. The part after Err10 runs in every
    ''' case: DUMMY files are removed, models 8, 21 and 22 get item 420 set, map data is rebuilt and
    ''' the window is redrawn. Errors resume at the next statement.
    ''' </summary>
    Public Sub CNET_TO_MAIN()
        Dim NTS() As NETPARA : ReDim NTS(-1)
        Dim rcnt As Integer = 0
        Dim j As Integer = 0
        Dim jj As Integer = 0
        Dim tstp As Integer = 0
        Dim GData() As SigNam : ReDim GData(-1)
        Dim SPDATA() As SigPair : ReDim SPDATA(-1)
        Dim A_SIGTBL() As SigInf : ReDim A_SIGTBL(-1)
        Dim f As String

        If mini_win_ON(15) = ShowStatus.Show Then
            ONE_P.Top = (MIRACLE_1.Height - ONE_P.Height) / 2
        End If
        Dim pn As String = ""

        On Error GoTo ERR_CNET_TO_MAIN

        Call JOURNAL_PUT(ResourcesGetString(2189), -1, -1)

        Call MENU_LOCK_OFF()
        MENU_code = 999
        Call MENU_NAME_DISP()
        Call MSG_DISP(999)

        pn = PUT_DIR & "Henkou.txt"

        f = FileUtility.ReportOneReader(pn)
        FileUtility.FileDelete(pn)

        If f <> "1" Then GoTo Err10

        TFDT_UPDATE_SW(Surface) = 1

        ' On layers 270 and 271, every live record with a nonzero SGN is set to 1 before the nets
        ' are reloaded, following IID 9 links as the other scans do.
        For j = 270 To 271
            If TF_IX(j).flg <> 0 And TF_IX(j).SP <> TF_IX(j).EP Then
                jj = TF_IX(j).SP
                Do While jj < TF_IX(j).EP
                    If TF_DT(jj).flg <> 0 Then
                        If TF_DT(jj).IID = 9 Then
                            jj = TF_DT(jj).R(0)
                            Continue Do
                        End If
                        If TF_DT(jj).SGN <> 0 Then
                            Call ActiveBoardFile.Tfdt.SetSGN(jj, 1)
                        End If
                    End If
                    jj = jj + 1
                Loop
            End If
        Next j

        ' The current NETS are copied into NTS before GetNetFile replaces them, so SetSigProperty
        ' receives the previous nets together with the extracted signals.
        DoReDim(NTS, NETS(0).X, False)

        For j = 0 To NETS(0).X
            NTS(j) = NETS(j)
        Next j

        Call GetNetFile()
        ReDim GData(NETS(0).X)
        '----------------------------------------------
        DoReDim(SPDATA, NETS(0).X, False)
        ' CppNetExtSig fills GData and SPDATA and returns rcnt, so there are rcnt + 1 nets and
        ' GData is trimmed to indices 0 to rcnt. The signal table is then rebuilt by MakeSignal
        ' from a copy of SigTbl.
        rcnt = DataSet.Instance.CppFacade.CppNetExtSig(GData, NETZ, SPDATA, tstp)     'rcnt+1がネットの数
        ReDim Preserve GData(rcnt)
        DoReDim(True, SPDATA, tstp)
        Call SetSigProperty(NTS, GData, rcnt, 1)
        '----------------------------------------------

        DoReDim(A_SIGTBL, SigTbl(0).col, False)

        For j = 0 To SigTbl(0).col
            A_SIGTBL(j) = SigTbl(j)
        Next j

        Call ActiveBoardFile.Signal.MakeSignal(A_SIGTBL, GData, rcnt)

        '--Ｃ＋＋互換--
        DataSet.Instance.CppFacade.CppNetMoveAll()
        Call BUHIN_HASEI_BACH(0)
        Call NetUpdateAll()          '部品削除されているかもしれない
        Call RedispNet(0)
        Call RedispNet(1)

Err10:
        FileUtility.DirectoryClear(TEMP_DIR, "DUMMY.*")

        If License.MODELNO = 8 Or License.MODELNO = 21 Or License.MODELNO = 22 Then
            Call SetItemKessen(420)
        End If

        Call MapAll()

        REDRAW_WIN()
        Exit Sub

ERR_CNET_TO_MAIN:
        Resume Next
    End Sub

    ''' <summary>
    ''' Looks a D code up in DC_TBL and returns its two sizes in w(0) and w(1) and its type in TYP.
    ''' Codes below 10 and unknown codes give w(0) = 0 and type 0, and leave w(1) as it was.
    ''' </summary>
    Private Sub DCsize(ByRef DC As Short, ByRef w() As Single, ByRef TYP As Short)
        '-----------------------------------------
        'Dコードよりサイズを求める
        'TYP=0->円　　=1->長方形
        '-----------------------------------------
        Dim j As Short

        w(0) = 0
        TYP = 0
        If DC < 10 Then Exit Sub
        For j = 1 To DC_TBL(0).cd
            If DC_TBL(j).cd = DC Then
                w(0) = DC_TBL(j).R(0)
                w(1) = DC_TBL(j).R(1)
                TYP = DC_TBL(j).typ
                Exit Sub
            End If
        Next j

    End Sub

    Public Function TH_OR_NTH(ByRef STCD As Short, ByRef TNO As Short) As Boolean
        '------------------
        'TH_OR_NTH
        'NTH=False  TH=True
        '------------------
        Dim CP(1), SP(1), SRC(1), D As Single
        Dim i, C, j, TYP, S As Short

        ' Compares three apertures of one stock tool: DC(2) and DC(3) against DC(7). The result is
        ' True when both first sizes are at most DC(7)'s first size and, for types 1, 3 and 4,
        ' their second sizes are too. Circles of 1.0 and 1.2 against 1.5 give True. A nonzero TNO
        ' is used directly as the ST_TABL row; otherwise the row is found by code STCD.
        TH_OR_NTH = False
        If TNO <> 0 Then
            j = TNO
        Else
            For j = 1 To ST_TABL(0).SCD
                If ST_TABL(j).SCD = STCD Then Exit For
            Next j
        End If
        C = ST_TABL(j).DC(2)
        Call DCsize(C, SRC, TYP)
        CP(0) = SRC(0) : CP(1) = SRC(1) : S = TYP
        C = ST_TABL(j).DC(3)
        Call DCsize(C, SRC, TYP)
        SP(0) = SRC(0) : SP(1) = SRC(1) : i = TYP
        C = ST_TABL(j).DC(7)
        Call DCsize(C, SRC, TYP)
        D = SRC(0)
        If CP(0) <= D And SP(0) <= D Then
            If ((S = 1 Or S = 3 Or S = 4) And CP(1) > D) Then GoTo LTH_OR_NTH
            If ((i = 1 Or i = 3 Or i = 4) And SP(1) > D) Then GoTo LTH_OR_NTH
            TH_OR_NTH = True
        End If
LTH_OR_NTH:
    End Function

    ''' <summary>
    ''' Two apertures match when their types are equal and the sizes that type uses are exactly
    ''' equal. That means R(0) only for type 0, R(0) and R(1) for types 1, 3 and 4, and R(0) to R(2)
    ''' for types 2, 5, 6 and 7. Other types compare R(0) only, because kiso keeps its initial 0.
    ''' </summary>
    Public Function CheckApt(ByRef apt1 As DCAPT, ByRef apt2 As DCAPT) As Boolean
        Dim i, kiso As Short

        CheckApt = False
        If apt1.typ = apt2.typ Then
            Select Case apt1.typ
                Case 0
                    kiso = 0
                Case 1, 3, 4
                    kiso = 1
                Case 2, 5, 6, 7
                    kiso = 2
            End Select
            For i = 0 To kiso
                If apt1.R(i) <> apt2.R(i) Then Exit Function
            Next i
            CheckApt = True
        End If

    End Function

    ''' <summary>
    ''' Rotates point F about centre C by the angle whose cosine and sine are given, writing the
    ''' result back into Fx and Fy; the offset from C is held in Single. With C at (1, 1), F at (2,
    ''' 1), cosa 0 and sina 1, F becomes (1, 2).
    ''' </summary>
    Public Sub RotateAbsPoint(ByRef CX As Double, ByRef CY As Double, _
                                ByRef Fx As Double, ByRef Fy As Double, _
                                ByRef cosa As Double, ByRef sina As Double)
        Dim px1, py1 As Single

        px1 = CSng(Fx - CX)
        py1 = CSng(Fy - CY)
        Fx = CX + px1 * cosa - py1 * sina
        Fy = CY + px1 * sina + py1 * cosa
    End Sub

    ''' <summary>
    ''' Runs Initialize on every DPP element and on the other shared structures named below.
    ''' </summary>
    Public Sub Global_Initialize()

        '-- Global_Module 宣言.

        Dim n As Integer
        For n = 0 To DPP.GetLength(0) - 1
            DPP(n).Initialize()
        Next

        USERS.Initialize()
        USERS_OLD.Initialize()

        DRCM.Initialize()

        ApiPack.Initialize()

        Datain.Initialize()
        Dataout.Initialize()

    End Sub

    ''' <summary>
    ''' Imports aperture definitions from a text report. It finds the table heading within the first
    ''' 60 lines and the table's top border within the next 40, then reads rows until a line
    ''' starting with ==========. Valid codes update the matching entry in the active board's
    ''' aperture table or are added to it. Invalid rows are listed in ERROR.txt, which is opened
    ''' with Wpad. It returns True after any error-free parse, even one with no rows.
    ''' </summary>
    Public Function Get_PWS_Dcode(ByRef Fnm As String) As Boolean
        'Fnm.開いているＡＰＴファイル
        Dim X(20) As String, LL As String, XAP() As DCAPT
        Dim DC, n, CODE, dc2 As Short
        Dim ans, PP1 As Short
        Dim b_ As FileUtility.ReportOut
        Dim aptw As DCAPT
        Dim wk As String

        On Error GoTo LERR_GETAPT
        'ＣＳＶＥＸＣＥＬファイルの読み込み
        Dim tk As System.IO.StreamReader
        tk = New System.IO.StreamReader(Fnm, FileUtility.Encode)

        For PP1 = 1 To 60
            If tk.Peek = -1 Then Exit For
            LL = Trim(tk.ReadLine())
            If InStr(LL, "フォト データ テーブル") > 0 Or InStr(LL, "PHOTO DATA LIST") > 0 Then
                GoTo LNXT1
            End If
        Next PP1
        Get_PWS_Dcode = False
        GoTo LEND
LNXT1:
        'Next readline. loop max 40
        For PP1 = 1 To 40
            If tk.Peek = -1 Then Exit For
            LL = Trim(tk.ReadLine())
            If Left(LL, 10) = "+--------+" Then
                GoTo LNXT2
            End If
        Next PP1
        Get_PWS_Dcode = False
        GoTo LEND
LNXT2:
        'start second loop.

        DC = 0 : ans = 0 : CODE = 0
        DoReDim(XAP, 0, False)
        b_ = New FileUtility.ReportOut(TEMP_DIR & "ERROR.txt", False)
        Call b_.WriteLine(ResourcesGetString(1571) & Fnm & "]")
        Call b_.WriteLine("")
        While tk.Peek <> -1
            LL = Trim(tk.ReadLine())
            If LL = "" Then
                Continue While
            End If
            If Left(LL, 10) = "==========" Then
                Exit While
            End If
            Dim lTmp As String
            lTmp = LL
            ' "|" * 0 1 2 3 4 End
            LL = Right(LL, Len(LL) - 1)
            If Right(LL, Len(LL)) = "|" Then
                LL = Left(LL, Len(LL) - 1)
            End If
            X = LL.Split("|"c)
            If X.Count < 5 Then
                ans = -1
                Call b_.WriteLine("Format ERROR:: " & lTmp)
                GoTo LNXT3
            End If

            '   １桁目は必ず D
            '   ２桁目からが数字 最後はSPACE
            LL = X(1).Trim
            ' The code field must be at least three characters, start with D, and give a number
            ' that passes the Range check against 10 and 9999, so D10 passes and D5 fails.
            If LL.Length < 3 Then
                ans = -1
                Call b_.WriteLine("D CODE ERROR:: " & lTmp)
                GoTo LNXT3
            End If

            If Not (LL.First = "D") Then
                ans = -1
                Call b_.WriteLine("D CODE ERROR:: " & lTmp)
                GoTo LNXT3
            End If

            LL = LL.Substring(1)

            If Not (Range(Val(LL), 10.0#, 9999.0#)) Then
                ans = -1
                Call b_.WriteLine("D CODE Over:: " & lTmp)
                GoTo LNXT3
            End If

            DC = DC + 1
            DoReDim(XAP, DC, True)
            XAP(DC).cd = CShort(Val(LL))

            '-- 種類 --
            LL = X(2).Trim

            ' Shapes named circle or square in either language give types 0 and 1; anything else
            ' starts as type 6. R0 and R1 both take the size field, and field 4 overrides R1 for
            ' type 6 or when it is positive.
            If LL = "円形" Or LL = "circle" Then
                XAP(DC).typ = 0
            ElseIf LL = "角形" Or LL = "square" Then
                XAP(DC).typ = 1
            Else
                XAP(DC).typ = 6
            End If

            '-- サイズ --
            LL = X(3).Trim

            XAP(DC).R0 = Val(LL)
            XAP(DC).R1 = Val(LL)
            XAP(DC).R2 = 0

            LL = X(4).Trim

            If XAP(DC).typ = 6 Or Val(LL) > 0 Then
                LL = X(4).Trim
                XAP(DC).R1 = Val(LL)
            End If

            ' For type 6, R2 starts at 0.2. It is then read from the first word of field 5 after
            ' dropping that word's first three characters, and the type becomes 5 unless the rest
            ' of the field starts with 45.
            If XAP(DC).typ = 6 Then
                XAP(DC).R2 = 0.2
                If X.Count > 4 Then
                    LL = X(5).Trim
                    Dim ir As Integer
                    ir = InStr(LL, " ")
                    If ir > 0 Then
                        wk = Left(LL, ir - 1)
                        LL = Trim(Right(LL, Len(LL) - ir))
                    Else
                        wk = LL
                        LL = ""
                    End If
                    wk = Right(wk, Len(wk) - 3)
                    XAP(DC).R2 = CSng(Val(wk))
                    If Left(LL, 2) <> "45" Then XAP(DC).typ = 5
                End If
            End If
LNXT3:
        End While
        Call b_.Close()
        Call b_.Dispose()
        ' Any bad row makes ans nonzero, so the whole import is abandoned and the error list
        ' shown; none of the rows are applied.
        If ans Then
            MsgBox(ResourcesGetString(2109), 0, ResourcesGetString(1562))
            Call Wpad(TEMP_DIR & "ERROR.txt")
            Get_PWS_Dcode = False
        Else
            If DC < 1 Then
                MsgBox(ResourcesGetString(2096), 0, ResourcesGetString(1562))
            Else
                b_ = New FileUtility.ReportOut(PUT_DIR & "Work.txt", False)
                For n = 1 To DC
                    CODE = XAP(n).cd
                    ' A code already in DC_TBL has its type and three sizes replaced in place. A
                    ' new code goes through ReDimDatas and is stored at index DC_TBL_MAX, and the
                    ' table is sorted afterwards when it then holds more entries than
                    ' DC_TBL(0).cd.
                    For dc2 = 1 To BoadFileModule.DC_TBL_MAX
                        If CODE = DC_TBL(dc2).cd Then        '-- ｺｰﾄﾞ発見 --
                            aptw = ActiveBoardFile.Apt.GetAt(dc2)
                            aptw.typ = XAP(n).typ
                            aptw.R(0) = XAP(n).R(0)
                            aptw.R(1) = XAP(n).R(1)
                            aptw.R(2) = XAP(n).R(2)
                            ActiveBoardFile.Apt.SetAt(dc2, aptw)
                            GoTo NEXT1000
                        End If
                    Next dc2
                    ' if DC code is Not in Data. error
                    Call ActiveBoardFile.Apt.ReDimDatas(True, BoadFileModule.DC_TBL_MAX)
                    'AptをXMLのように追加していく方式に切り替えます

                    Dim xaptemp As New DCAPT
                    xaptemp.cd = XAP(n).cd
                    xaptemp.typ = XAP(n).typ
                    xaptemp.R(0) = XAP(n).R(0)
                    xaptemp.R(1) = XAP(n).R(1)
                    xaptemp.R(2) = XAP(n).R(2)
                    ActiveBoardFile.Apt.SetAt(BoadFileModule.DC_TBL_MAX, xaptemp)
NEXT1000:
                Next n
                If BoadFileModule.DC_TBL_MAX > DC_TBL(0).cd Then ActiveBoardFile.Apt.Sort()
                MsgBox(Str(XAP.Length - 1) & ResourcesGetString(7853), 0, ResourcesGetString(5360))

                Call b_.WriteLine(Space(5) & ResourcesGetString(7854) & Fnm & "]")
                Call b_.WriteLine("")
                Call b_.WriteLine(ResourcesGetString(205))
                Call b_.WriteLine("----------------------------------------")
                ' The report lists each imported code with a type name from hk and one, two or
                ' three sizes, as MP selects for that type.
                Dim hk(8) As String, MP(8) As Short

                hk(0) = ResourcesGetString(3515) : MP(0) = 1
                hk(1) = ResourcesGetString(3932) : MP(1) = 2
                hk(2) = ResourcesGetString(5834) : MP(2) = 3
                hk(3) = ResourcesGetString(6499) : MP(3) = 2
                hk(4) = ResourcesGetString(6870) : MP(4) = 2
                hk(5) = ResourcesGetString(3556) : MP(5) = 3
                hk(6) = ResourcesGetString(3558) : MP(6) = 3
                hk(7) = "       " : MP(7) = 1

                For n = 1 To DC
                    LL = hk(XAP(n).typ) & "   "
                    Select Case MP(XAP(n).typ)                             'METHOD 0F DISPLAY
                        Case 1    '--- 1 ---
                            LL = LL & VB6.Format(XAP(n).R(0), "##0.000") & "            "
                        Case 2    '--- 2 ---
                            LL = LL & VB6.Format(XAP(n).R(0), "##0.000") & ":" & VB6.Format(XAP(n).R(1), "##0.000") & "      "
                        Case 3    '--- 3 ---
                            LL = LL & VB6.Format(XAP(n).R(0), "##0.000") & ":" & VB6.Format(XAP(n).R(1), "##0.000") & ":" & VB6.Format(XAP(n).R(2), "##0.000")

                    End Select
                    LL = "  D" & RSpace(Str(XAP(n).cd), 6) & LL & "      "
                    Call b_.WriteLine(LL)
                Next n
                Call b_.Close()
                Call b_.Dispose()
                Call Wpad(PUT_DIR & "Work.txt")
            End If
            Get_PWS_Dcode = True
        End If
LEND:
        DoReDim(XAP, 0, False)
        tk.Close()
        tk.Dispose()
        Exit Function
LERR_GETAPT:
        ' A missing file or path (errors 53 and 76) just returns False; other errors are shown and
        ' resumed.
        If Err.Number = 53 Or Err.Number = 76 Then
            Return False
            Exit Function
        End If
        MsgBox("Get_PWS_Dcode : " & ErrorToString(), 0, ResourcesGetString(1562))
        Resume Next
    End Function

End Module
