' Writes the pattern (.PTN) file from the width, stack, via, pad and area-DRC tables, and keeps
' the per-layer width table WD_TBL consistent with its combined row. Row 0 of WD_TBL holds a
' merged or common list, rows 1 to PL_TBL(0).PNo-1 hold each layer's list, and in every row
' element 0's DCD is that row's entry count. ChkWDBound grows the table to the current layer count
' and is called first by most routines here. SumWD_TBL and ComWD_TBL rebuild row 0 from the layer
' rows, and ExpWD_TBL pushes an edited row 0 back into them. GetValFile reads the matching .VAL
' settings file and applies the negative-display and reference-size values through SetNega and the
' main form.
Option Strict Off
Option Explicit On

Imports System.IO
Imports Common
Imports Common.DCAPT_MODULE
Imports Common.Declare_Nclstd
Imports Common.P_TBL_MODULE
Imports Common.Structures_MODULE
Imports Common.TFDATA_MODULE
Imports DataSetLibrary.FilePackage
Imports DataSetLibrary.FilePackage.FileLyoutModule

Partial Module mdlPTN_Input

#Region "パターンファイルの読み取りサブルーチン"

#End Region

#Region "パターンファイル入力"

#End Region

#Region "パターン出力処理"
    '---------------------------------------------------------------------
    '	機能:パターンファイル出力処理
    '	引数:pr         =0:通常表示,=1:PJモード印刷時   (I/O)
    '		 fp         =FILE PACKAGE (I)
    '	戻値:なし
    '---------------------------------------------------------------------
    Public Sub PutPtnFile(ByVal pr As Integer, Optional ByVal fp As String = "", Optional ByVal cn As String = "")

        Dim str As String
        Dim fn As String
        Dim bn As String
        Dim ro As Common.FileUtility.ReportOut = Nothing

        On Error GoTo ERR_

        ' The file name comes from fp when given, else from B_FILE_NAME; with neither, nothing is
        ' written.
        If fp = "" Then
            fn = B_FILE_NAME
        Else
            fn = fp
        End If
        If fn = "" Then Exit Sub

        fn = Common.FileUtility.ChangeExtention(fn, "PTN")
        ' bn is the text after the position StrRev returns for "\" and is used only in the header
        ' line.
        bn = Right(fn, Len(fn) - StrRev(fn, "\"))
        ro = New Common.FileUtility.ReportOut(fn, False)
        With ro

            '直接書込
            If cn <> "" Then
                ' When cn is given it becomes the whole file content, and none of the tables are
                ' written.
                .WriteLine(cn)
                .Close()
                Exit Sub
            End If
            .WriteLine(";")
            .WriteLine(UpgradeUtility.ResourcesGetString(765) + bn + "）")
            .WriteLine(";")
            Dim fg As Integer

            ' fg is -1 when no layer has widths, 0 when layers differ, 1 when all match. The
            ' section is written only if widths exist and either pr is 0 or fWD_TBL is set.
            ' Example: two layers both holding codes {10,11} give fg=1 and just "DCode = 10" and
            ' "DCode = 11", while differing lists write "DCode1 = ..." and "DCode2 = ..." lines
            ' per layer.
            fg = ChkWD_TBL()
            If fg >= 0 AndAlso (pr = 0 Or fWD_TBL) Then
                .WriteLine(ptnkwd(0))
                If fg = 0 Then '各層が異なる場合
                    For i As Integer = 1 To BoadFileModule.PL_TBL(0).PNo - 1
                        For j As Integer = 1 To WD_TBL(i, 0).DCD
                            .WriteLine("DCode" & i & " = " & WD_TBL(i, j).DCD)
                        Next j
                    Next i
                Else
                    For i As Integer = 1 To WD_TBL(1, 0).DCD
                        .WriteLine("DCode = " & WD_TBL(1, i).DCD)
                    Next i
                End If
                .WriteLine("")
            End If

            ' fg is reused to record whether the ptnkwd(1) header has been written, so vias share
            ' one header with stacked pads instead of repeating it.
            fg = 0
            'スタックドパットの処理
            If nST_TBL > 0 AndAlso (pr = 0 Or fST_TBL) Then    '通常表示の場合
                .WriteLine(ptnkwd(1))
                fg = 1
                For i As Integer = 0 To nST_TBL - 1
                    .WriteLine("StackCode = " & st_tbl(i).SCD)
                Next i
                .WriteLine("")
            End If

            If nVI_TBL > 0 Then    'スルーホール
                If fg = 0 Then .WriteLine(ptnkwd(1))

                .WriteLine(UpgradeUtility.ResourcesGetString(768))
                Dim f As Integer = 0
                Dim fo1 As Integer = 0
                For i As Integer = 0 To nVI_TBL - 1
                    Dim str2 As String

                    str2 = "Via = " & VI_TBL(i).rf(0) & "," & VI_TBL(i).RT(0) & "," & VI_TBL(i).cd & "," & VI_TBL(i).rf(1) & "," & VI_TBL(i).RT(1) & "," & VI_TBL(i).rf(2) & "," & VI_TBL(i).RT(2)
                    ' Only the first via with cd 0 and the first with cd -1 get a trailing note:
                    ' the line is padded with spaces to 32 characters, with Math.Max keeping the
                    ' count from going negative on longer lines, then a tab and the resource text.
                    If VI_TBL(i).cd = 0 And f = 0 Then
                        str2 = str2 & Space(Math.Max(0, 32 - Len(str2))) & ControlChars.Tab & UpgradeUtility.ResourcesGetString(769)
                        f = 1
                    End If
                    If VI_TBL(i).cd = -1 And fo1 = 0 Then
                        str2 = str2 & Space(Math.Max(0, 32 - Len(str2))) & ControlChars.Tab & UpgradeUtility.ResourcesGetString(766)
                        fo1 = 1
                    End If
                    .WriteLine(str2)
                Next i
                .WriteLine("")
            End If


            ' The land/pad section is always written, even when every other table is empty.
            .WriteLine(ptnkwd(2))
            .WriteLine("LandEnabled = " & TP_TBL.flg(0))
            .WriteLine("PadEnabled = " & TP_TBL.flg(1))
            .WriteLine("LandLength = " & TP_TBL.tplen(0))
            .WriteLine("PadLength = " & TP_TBL.tplen(1))

            .WriteLine("LandWidth = " & TP_TBL.tpwdt(0))
            .WriteLine("PadWidth = " & TP_TBL.tpwdt(1))

            .WriteLine("LandMinimumWidth = " & TP_TBL.tpmin(0))
            .WriteLine("PadMinimumWidth = " & TP_TBL.tpmin(1))
            .WriteLine("")

            If nArDRC > 0 Then
                .WriteLine(ptnkwd(3))
                .WriteLine(UpgradeUtility.ResourcesGetString(7181))
                For i As Integer = 0 To nArDRC - 1
                    Dim str3 As String
                    str3 = "Area = " & ArDRC(i).NO & "," & ArDRC(i).pt(0).X & "," & ArDRC(i).pt(0).Y & "," & ArDRC(i).pt(1).X & "," & ArDRC(i).pt(1).Y & "," & ArDRC(i).PNo & "," & ArDRC(i).CL & "," & ArDRC(i).wdt & "," & ArDRC(i).via & "," & ArDRC(i).fg & "," & ArDRC(i).Ang
                    .WriteLine(str3)
                Next i
                .WriteLine("")
            End If
            .Close()
        End With

        Exit Sub
ERR_:
        ' On any error the file is closed if it was opened and the error text is shown; the caller
        ' gets no indication.
        If ro IsNot Nothing Then ro.Close()
        MsgBox("mdlPTN_Input!PutPtnFile Error (" & ErrorToString() & ")")

    End Sub
#End Region

#Region "パターン編集共通関数"

    '共通関数(パターン編集以外から呼ばれます)
    Public Sub SumWD_TBL()
        'Ｗ線太さの集約
        Dim i As Integer, j As Integer, k As Integer, l As Integer
        ChkWDBound()
        ' Row 0 is rebuilt from scratch: each layer entry is inserted so the row stays sorted by
        ' width, then by DCD for widths within 0.001, and an entry equal in both to an existing
        ' one is skipped. Example: layer 1 {0.1/D10, 0.2/D11}, layer 2 {0.1/D10, 0.15/D12} gives
        ' row 0 = 0.1/D10, 0.15/D12, 0.2/D11.
        WD_TBL(0, 0).DCD = 0
        For i = 1 To BoadFileModule.PL_TBL(0).PNo - 1
            For j = 1 To WD_TBL(i, 0).DCD
                For k = 1 To WD_TBL(0, 0).DCD
                    If Math.Abs(WD_TBL(i, j).wdt - WD_TBL(0, k).wdt) < 0.001 Then
                        If WD_TBL(i, j).DCD = WD_TBL(0, k).DCD Then Exit For
                        If WD_TBL(i, j).DCD < WD_TBL(0, k).DCD Then
                            ' Shifts entries k..count one place right, working from the end so
                            ' nothing is overwritten, to open slot k.
                            For l = WD_TBL(0, 0).DCD To k Step -1
                                WD_TBL(0, l + 1) = WD_TBL(0, l)
                            Next l
                            WD_TBL(0, k) = WD_TBL(i, j)
                            WD_TBL(0, 0).DCD = WD_TBL(0, 0).DCD + 1
                            Exit For
                        End If
                    ElseIf WD_TBL(i, j).wdt < WD_TBL(0, k).wdt Then
                        For l = WD_TBL(0, 0).DCD To k Step -1
                            WD_TBL(0, l + 1) = WD_TBL(0, l)
                        Next l
                        WD_TBL(0, k) = WD_TBL(i, j)
                        WD_TBL(0, 0).DCD = WD_TBL(0, 0).DCD + 1
                        Exit For
                    End If
                Next k
                ' k passes the count only when the scan finished without Exit For, i.e. the entry
                ' sorts after everything in row 0, so it is appended and the count becomes k.
                If k > WD_TBL(0, 0).DCD Then
                    WD_TBL(0, k) = WD_TBL(i, j)
                    WD_TBL(0, 0).DCD = k
                End If
            Next j
        Next i
    End Sub

    '	機能:各層共通なＷ線太さ情報を作成する
    '	引数:なし
    '	戻値:なし
    Public Sub ComWD_TBL()  '各板层共通なW线信息
        Dim i As Integer, j As Integer, k As Integer
        Dim st As P_TBL
        '最大層数分の領域確保
        ChkWDBound()
        SumWD_TBL() '同じ線幅を１つに整理（小さいＤコードを残す）

        ' A row 0 entry survives only if its DCD appears in every layer row; j stops below PNo as
        ' soon as one layer lacks it, and its DCD is then set to 0 as a deletion mark. Matching is
        ' by DCD alone, not width.
        For i = 1 To WD_TBL(0, 0).DCD
            For j = 1 To BoadFileModule.PL_TBL(0).PNo - 1
                For k = 1 To WD_TBL(j, 0).DCD
                    If WD_TBL(j, k).DCD = WD_TBL(0, i).DCD Then Exit For
                Next k
                If k > WD_TBL(j, 0).DCD Then Exit For
            Next j
            If j < BoadFileModule.PL_TBL(0).PNo Then WD_TBL(0, i).DCD = 0
        Next i
        ' Moves surviving entries forward in their existing order and sets the new count.
        k = 0
        For i = 1 To WD_TBL(0, 0).DCD
            If WD_TBL(0, i).DCD <> 0 Then
                k = k + 1
                WD_TBL(0, k) = WD_TBL(0, i)
            End If
        Next i

        WD_TBL(0, 0).DCD = k

    End Sub
    '	機能:各層共通Ｗ線太さ情報を各層個別のＷ線太さ情報に展開する
    '	引数:なし
    '	戻値:なし
    Public Sub ExpWD_TBL()
        Dim i As Integer, j As Integer, k As Integer, l As Integer

        Dim t_dt() As Wdttbl, i_dt() As Wdttbl
        Dim st As DCAPT
        ChkWDBound()
        st = BoadFileModule.DC_TBL(0)
        ReDim t_dt(st.cd)
        ReDim i_dt(BoadFileModule.DC_TBL(0).cd)
        ' On entry row 0 holds the edited common list; it must be saved before ComWD_TBL, which
        ' overwrites row 0 with the codes currently shared by every layer. i_dt and t_dt are sized
        ' from DC_TBL(0).cd, so row 0 counts are expected to fit within it.
        For i = 0 To WD_TBL(0, 0).DCD
            i_dt(i) = WD_TBL(0, i)                      '各層個別をバックアップ(集約するため)
        Next i
        ComWD_TBL()
        For i = 0 To WD_TBL(0, 0).DCD
            t_dt(i) = WD_TBL(0, i)                      '各層共通線幅をバックアップ
        Next i
        ' Restores the edited list, including its count at index 0.
        For i = 0 To i_dt(0).DCD
            '各層共通Ｗ線太さ情報をオリジナルにする
            WD_TBL(0, i) = i_dt(i)
        Next i
        '各層個別Ｗ線太さ情報から，不要なものを削除する
        For i = 1 To WD_TBL(0, 0).DCD
            ' A code in both the edited list and the old common set is already in every layer;
            ' zeroing its t_dt entry keeps it from removal below. A code only in the edited list
            ' is appended, unsorted, to each layer lacking it.
            For j = 1 To t_dt(0).DCD
                If t_dt(j).DCD = WD_TBL(0, i).DCD Then Exit For
            Next j
            If j <= t_dt(0).DCD Then
                t_dt(j).DCD = 0
            Else
                For k = 1 To BoadFileModule.PL_TBL(0).PNo - 1
                    For l = 1 To WD_TBL(k, 0).DCD
                        If WD_TBL(k, l).DCD = WD_TBL(0, i).DCD Then Exit For
                    Next l
                    If l > WD_TBL(k, 0).DCD Then
                        WD_TBL(k, 0).DCD = l
                        WD_TBL(k, l) = WD_TBL(0, i)
                    End If
                Next k
            End If
        Next i
        ' Codes still nonzero in t_dt were common before but are absent from the edited list, so
        ' each is removed from every layer by shifting left. Example: layers {10,11,12} and
        ' {10,11}, edited list {10,13}: 13 is appended and 11 removed, giving {10,12,13} and
        ' {10,13}.
        For i = 1 To t_dt(0).DCD
            If t_dt(i).DCD <> 0 Then
                For j = 1 To BoadFileModule.PL_TBL(0).PNo - 1
                    For k = 1 To WD_TBL(j, 0).DCD
                        If WD_TBL(j, k).DCD = t_dt(i).DCD Then Exit For
                    Next k
                    If k <= WD_TBL(j, 0).DCD Then
                        For l = k + 1 To WD_TBL(j, 0).DCD
                            WD_TBL(j, l - 1) = WD_TBL(j, l)
                        Next l
                        WD_TBL(j, 0).DCD = WD_TBL(j, 0).DCD - 1
                    End If
                Next j
            End If
        Next i
    End Sub
#End Region

    '	機能:各層のＷ線太さが同じかどうかを調べ，異なれば０を返す
    '	引数:なし
    '	戻値:=1:全て同じ
    '		0:異なる
    '		-1:Ｗ線太さ未定義
    Public Function ChkWD_TBL() As Integer
        Dim i As Integer, j As Integer, k As Integer
        ChkWDBound()
        ' Finds any layer with at least one entry; if none, i ends at PNo and -1 is returned.
        For i = 1 To BoadFileModule.PL_TBL(0).PNo - 1
            If WD_TBL(i, 0).DCD <> 0 Then Exit For
        Next i
        If i >= BoadFileModule.PL_TBL(0).PNo Then
            ChkWD_TBL = -1
        Else
            ChkWD_TBL = 0
            ' Each layer from 2 is compared with layer 1 over indexes 0 to layer 1's count; index
            ' 0 compares counts, so a different count or the same codes in another order returns
            ' 0. With a single layer the loop does not run and 1 is returned.
            For i = 2 To BoadFileModule.PL_TBL(0).PNo - 1
                For j = 0 To WD_TBL(1, 0).DCD
                    If WD_TBL(i, j).DCD <> WD_TBL(1, j).DCD Then GoTo ChkWDEnd
                Next j
            Next i
            ChkWD_TBL = 1
        End If
ChkWDEnd:
    End Function

    ''' <summary>
    ''' Same test as ChkWD_TBL, but bounded by the array's own upper bound instead of the layer
    ''' count and without calling ChkWDBound, so it reflects whatever rows are allocated.
    ''' </summary>
    Public Function ChkWD_TBL2() As Integer
        Dim i As Integer, j As Integer, k As Integer
        For i = 1 To UBound(WD_TBL, 1)
            If WD_TBL(i, 0).DCD <> 0 Then Exit For
        Next i
        If i > UBound(WD_TBL, 1) Then
            ChkWD_TBL2 = -1
        Else
            ChkWD_TBL2 = 0
            For i = 2 To UBound(WD_TBL, 1)
                For j = 0 To WD_TBL(1, 0).DCD
                    If WD_TBL(i, j).DCD <> WD_TBL(1, j).DCD Then GoTo ChkWDEnd
                Next j
            Next i
            ChkWD_TBL2 = 1
        End If
ChkWDEnd:
    End Function

    '	機能:パットがＷ線幅にあっているかどうか
    '2012/07/22 (STEP5-3)
    '   フォーマットが古いパターンの実装実績は全部消して良い理由
    '     古いフォーマットの場合チェックエラーになり、その場合改めて MapAll などの処理を行うので
    '     フォーマットが古いチェックは常に 0 番目のパッドで悪さをするおそれが排除できるため
    '
    '	引数:dt         =TFDATA (I)
    '	戻値:1:該当W線幅あり
    '		0:該当W線幅なし     
    Public Function ChkPatWdt(ByVal dt As TFDATA) As Boolean
        On Error GoTo ERR_
        ChkWDBound()
        ChkPatWdt = True
        ' Only items with IID 3 and typ 1 on a layer index 1..PNo-1 are checked; everything else,
        ' and any runtime error, counts as a match. False results only when dt.DCD is absent from
        ' the list of layer TF_IX(dt.L).PNo.
        If dt.IID <> 3 Then Exit Function
        If dt.typ <> 1 Then Exit Function
        If BoadFileModule.TF_IX(dt.L).PNo >= BoadFileModule.PL_TBL(0).PNo Or BoadFileModule.TF_IX(dt.L).PNo < 1 Then Exit Function
        For i As Integer = 1 To WD_TBL(BoadFileModule.TF_IX(dt.L).PNo, 0).DCD
            If WD_TBL(BoadFileModule.TF_IX(dt.L).PNo, i).DCD = dt.DCD Then Exit Function
        Next
        Return False
ERR_:
        Return True
    End Function
    ''' <summary>
    ''' Works like ChkPatWdt but looks for cd instead of dt.DCD, and when fg is True shows a message
    ''' box before returning False.
    ''' </summary>
    Public Function ChkPatWdt2(ByVal dt As TFDATA, ByVal cd As Integer, ByVal fg As Boolean) As Boolean
        On Error GoTo ERR_
        ChkWDBound()
        ChkPatWdt2 = True
        If dt.IID <> 3 Then Exit Function
        If dt.typ <> 1 Then Exit Function
        If BoadFileModule.TF_IX(dt.L).PNo >= BoadFileModule.PL_TBL(0).PNo Or BoadFileModule.TF_IX(dt.L).PNo < 1 Then Exit Function
        For i As Integer = 1 To WD_TBL(BoadFileModule.TF_IX(dt.L).PNo, 0).DCD
            If WD_TBL(BoadFileModule.TF_IX(dt.L).PNo, i).DCD = cd Then Exit Function
        Next
        ChkPatWdt2 = False
        If fg Then
            MsgBox(UpgradeUtility.ResourcesGetString(7998), MsgBoxStyle.OkOnly, UpgradeUtility.ResourcesGetString(7997))
        End If
        Exit Function
ERR_:
        Return True
    End Function

    '	機能:パットがＷ線幅にあっているかどうか
    '2012/07/22 (STEP5-3)
    '   フォーマットが古いパターンの実装実績は全部消して良い理由
    '     古いフォーマットの場合チェックエラーになり、その場合改めて MapAll などの処理を行うので
    '     フォーマットが古いチェックは常に 0 番目のパッドで悪さをするおそれが排除できるため
    '
    '	引数:pno        =層（１～）      (I)
    '		 DCD        =DCD           (I)
    '	戻値:1:該当W線幅あり
    '		0:該当W線幅なし     
    Public Function ChkPatDcd(ByVal PNo As Integer, ByVal DCD As Integer) As Boolean
        On Error GoTo ERR_
        ChkWDBound()
        ChkPatDcd = True
        ' An out-of-range PNo raises an error, which the handler turns into True.
        For i As Integer = 1 To WD_TBL(PNo, 0).DCD
            If WD_TBL(PNo, i).DCD = DCD Then Exit Function
        Next
        Return False
ERR_:
        Return True
    End Function
    '	機能:Ｗ線太さ情報領域チェック処理
    '	引数:なし
    Public Function ChkWDBound() As Boolean
        Dim tp_buf(,) As Wdttbl
        Dim i As Integer
        Dim j As Integer       'WD_TBLの第１インデックスの上限
        On Error GoTo ERR_

        ChkWDBound = False

10:     If UBound(WD_TBL, 1) >= BoadFileModule.PL_TBL(0).PNo - 1 Then
            Exit Function
        End If
20:     ReDim tp_buf(UBound(WD_TBL, 1), UBound(WD_TBL, 2))
        For i = 0 To UBound(WD_TBL, 1)
            For j = 0 To UBound(WD_TBL, 2)
                tp_buf(i, j) = WD_TBL(i, j)
            Next j
        Next i
        ReDim WD_TBL(BoadFileModule.PL_TBL(0).PNo - 1, UBound(WD_TBL, 2))
        For i = 0 To UBound(tp_buf, 1)
            For j = 0 To UBound(tp_buf, 2)
                WD_TBL(i, j) = tp_buf(i, j)
            Next j
        Next i
        ChkWDBound = True
        Exit Function
ERR_:
        If Erl() = 10 Then Exit Function
        Resume Next
    End Function
    Public Sub SetWDBound()
        Dim i As Integer, j As Integer, k As Integer
        ' The old bound is taken before growing so that only the added rows are filled with copies
        ' of layer 1's row; nothing is copied when no growth happened.
        k = UBound(WD_TBL, 1)
        If ChkWDBound() = False Then Exit Sub
        For i = k + 1 To UBound(WD_TBL, 1)
            For j = 0 To UBound(WD_TBL, 2)
                WD_TBL(i, j) = WD_TBL(1, j)
            Next j
        Next i
    End Sub

    '
    '	機能:DRC_NEGAの値をチェックする
    '       0:正表示（default),2:負表示
    '	
    Function GetNega() As Integer
        ' SetNega stores 2 for negative display; this reports it as 1 so callers can compare
        ' against md-style 0/1 values.
        If DRC_NEGA = 0 Then
            GetNega = 0   '正表示
        Else
            GetNega = 1   '負表示
        End If
    End Function

    '
    '	機能:DRC_NEGAの値よりチェックボックスを，マップ表示（製造時の表示）より
    '		 ＤCデータ情報のチェックボックスを制御する
    '	引数:md         =0:正表示,=1:負表示 (I)
    '		 mp         =0:マップ表示に従う,=1:DC情報表示に従う
    '	戻値:なし
    Sub SetNega(ByVal md As Integer, Optional ByVal mp As Integer = 0)
        Dim crs As Windows.Forms.Cursor

        If md = 0 Then
            DRC_NEGA = 0  '正表示
        Else
            DRC_NEGA = 2  '負表示
        End If
        ' The map setting is always applied; a nonzero mp skips the full MapAll redraw, as
        ' GetValFile does while reading settings.
        DRCMAP_NEGA(DRC_NEGA)
        If mp Then Exit Sub

        crs = System.Windows.Forms.Cursor.Current
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        MapAll()

        System.Windows.Forms.Cursor.Current = crs

    End Sub
    '
    '	機能:VAL変数読み出し＆セット処理
    '	引数:VT         =VALの種類(I)
    '	戻値:なし
    '
    Public Sub GetValFile(ByVal VT As Integer, Optional ByVal fp As String = "")
        Dim flg As String, Idx As Integer, bf1 As String, bf As String
        Dim ps As Integer, ps1 As String
        Dim vl As Object
        Dim fn As String
        Dim f As StreamReader
        On Error GoTo ERR_

        If fp = "" Then
            fn = B_FILE_NAME
        Else
            fn = fp
        End If
        If fn = "" Then Exit Sub

        fn = Common.FileUtility.ChangeExtention(fn, "VAL")
        If Common.FileUtility.GetFileExists(fn) = False Then Exit Sub

        f = New StreamReader(fn, Common.FileUtility.Encode)
        ' Idx stays -1 until a known section header is read, so parameter lines before any header
        ' match no Case and are ignored.
        Idx = -1
        Do
            bf1 = f.ReadLine()
            If bf1 Is Nothing Then Exit Do

            '文字列中の半角スペースをカット
            bf = ""
            ' Removing spaces and tabs, then lowercasing, makes matching independent of spacing
            ' and case: "NegaMen = 1" becomes "negamen=1", whose value text is "1".
            For i As Long = 1 To Len(bf1)
                ps1 = Mid(bf1, i, 1)
                ps = Asc(ps1)
                If (ps <> 32) And (ps <> 9) Then    'SPACE,TAB
                    bf = bf & ps1
                End If
            Next i

            '文字列を全部小文字にする
            bf1 = bf
            bf1 = LCase(bf1)

            flg = Left(bf1, 1)
            '最初の一文字からコメントもしくは空行がどうかを判断する
            Select Case flg
                Case "", ";"    'コメント
                    '最初の一文字が"["の場合は一行をキーワード、それ以外の場合はパラメータ
                Case "["
                    ' The section name is the text up to and including the first "]"; an unknown
                    ' header leaves Idx unchanged, so the lines that follow still go to the
                    ' previous section.
                    flg = Left(bf1, InStr(bf1, "]"))
                    For ps = 0 To 1
                        If LCase(ValKwd(ps)) = flg Then
                            Idx = ps  '該当するキーワードを探す
                            Exit For
                        End If
                    Next ps
                Case Else
                    'キーワードの種類に応じてパラメータを読む
                    If VT <> -1 And VT <> Idx Then GoTo Loop1
                    ' Parameter lines are applied only when VT is -1, meaning every section, or
                    ' equals the current section index.
                    Select Case Idx
                        Case 0 'キーワード[IOSTR.VAL]
                            If Left(bf1, 8) = "negamen=" Then    '負表示か否か
                                flg = Right(bf1, Len(bf1) - 8)
                                GetVal(flg)
                                vl = Val(flg)
                                ' Applied only when it differs from the current state; any nonzero
                                ' value selects negative display, SetNega is told to skip the
                                ' redraw, and the menu check then mirrors the new state.
                                If vl <> GetNega() Then
                                    SetNega(CInt(vl), 1)

                                    If GetNega() Then MIRACLE_1.a5(23).Checked = True Else MIRACLE_1.a5(23).Checked = False
                                End If
                            ElseIf Left(bf1, 14) = "referencesize=" Then    '表示比（１～５）
                                flg = Right(bf1, Len(bf1) - 14)
                                GetVal(flg)
                                vl = Val(flg)
                                ' RefSZNo indexes RefSize to give REF_SIZE and also drives the
                                ' slider; the value is not range-checked here.
                                RefSZNo = CShort(vl)
                                REF_SIZE = RefSize(RefSZNo)
                                MIRACLE_1.sldRef.Value = RefSZNo
                            End If
                        Case 1 'キーワード[PTNAREA.VAL]
                    End Select
            End Select
Loop1:
120:    Loop
130:    f.Close()

        Exit Sub

ERR_:
        ' The handler compares Erl with DispNo: equal exits, DispNo+10 resumes at label 130 to
        ' close the file, and any other error is shown before resuming at the next statement.
        If Erl() = DispNo Then Exit Sub
        If Erl() = DispNo + 10 Then Resume 130
        MsgBox("mdlPTN_Input!GetValFile Error (" & ErrorToString() & ")") : Resume Next
    End Sub

End Module
