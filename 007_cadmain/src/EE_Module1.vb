' Shared drawing, snapping, hole-counting and board-file routines for the main CAD window. They
' work on module-level state such as TF_DT, TF_IX, BTF_DT, BF_IX and DC_TBL rather than on their
' parameters. The character routines fill WW(0) from a record or an array, copy R(0)..R(18) into
' ww2, hand it to a renderer and save ww2.R1 back into WW(0).R(20). HOLE_DATA_TBL_SET walks record
' ranges and calls TBL_SET once per hole record to build the sorted, merged HoleSetTbl. PCB_LOAD,
' PCB_SAVE, PCB_PUT and PCB_CLOSE move a board between its files, the open-file tabs and the file
' manager; PCB_SAVE writes through PCB_PUT and, in mode 4, also calls PCB_CLOSE and PCB_LOAD.
Option Strict Off
Option Explicit On

Imports Common
Imports Common.FileUtility
Imports Common.UpgradeUtility
Imports Common.PathUtility
Imports Common.Declare_Nclstd
Imports DataSetLibrary.FilePackage
Imports DataSetLibrary.FilePackage.FileLyoutModule
Imports DataSetLibrary.FilePackage.BoadFileModule

Module EE_Module1

    Public peSPLT() As Structures_MODULE.PALETTEENTRY
    Public GP As G_PARA
    Public GP2 As G_PARA2
    Public PRIREC As PRI_REC_MODULE.PRI_REC
    Public PRIKIND As Integer
    ''' <summary>
    ''' Written only by TBL_SET and stored as each new row's Thr. In the wx(10) = 8 case it is 1
    ''' when the matching ST_TABL row has a non-zero NTH and 0 otherwise; in every other case it is
    ''' 0. It keeps its value between calls, so a repeated DCD reuses the previous result.
    ''' </summary>
    Private HZOK As Integer
    Public DsipP_Flg As Integer
    ''' <summary>
    ''' HoleThr(0, 0) holds the number of pairs. Columns 1..HoleThr(0, 0) hold pairs, with row 0
    ''' compared against L(0) and row 1 against L(1); TBL_SET copies the matched pair into a row's
    ''' ft(0) and ft(1).
    ''' </summary>
    Public HoleThr(,) As Short
    ''' <summary>
    ''' Row 0's DCD is the number of rows in use; rows 1..that count each hold one hole group with
    ''' its DCD, CNT, Size(0..1), Thr, ft(0..1) and Ang. HOLE_DATA_TBL_SET rebuilds the table from
    ''' scratch on every call.
    ''' </summary>
    Public HoleSetTbl() As HoleSet_REC_MODULE.HoleSet

    ''' <summary>
    ''' Cancels the running command and reports the result through mode: 0 when a menu or mouse lock
    ''' prevents the cancel, 1 when the reset below completed. A mode of 2 on entry is the case with
    ''' no running command: a notice is shown, the selection display and menu lock are reset, a
    ''' redraw is forced, and the common reset still runs. For menu codes 37 and 38 during origin
    ''' selection the sub returns with mode unchanged.
    ''' </summary>
    Public Sub COMMAND_CANCEL(ByRef mode As Short)

        Dim st As String
        Dim b As Short
        If mode = 2 Then
            st = ResourcesGetString(3899) '"コマンドが実行しようとしていません"
            b = 0
            MsgboxS(st, b, ResourcesGetString(2291)) '"未開始コマンド"
            DISP_SEL_INIT()
            MENU_LOCK_OFF()
            TFDT_UPDATE_SW(0) = 1
            REDRAW_WIN()
        Else
            ' Either lock means the command must not be interrupted, so the sub returns at once
            ' with mode 0 and changes nothing else.
            If MENU_lock_sw = 1 Or mouse_move_lock_sw = 1 Then
                mode = 0
                Exit Sub
            End If
            ' While SEL_ORG_SW is -1 or -2 under menu codes 37 and 38, the sub returns before the
            ' mini form is unloaded and before MENU_code is reset, so the command stays active and
            ' mode keeps the value it had on entry.
            If (MENU_code = 37 Or MENU_code = 38) And _
           (SEL_ORG_SW = -1 Or SEL_ORG_SW = -2) Then
                Exit Sub
            End If
            ' SEL_SP(0) holds the number of selected ranges. The selection and its highlight are
            ' cleared only when at least one range exists.
            If SEL_SP(0) > 0 Then
                b = 1
                SELECT_DATA_clear(b)
                DISP_SEL_INIT()
            End If
            If MENU_code = 100 And measure_F = 1 Then
                DISP_SEL_INIT()
            End If
        End If

        b = 1
        UNLOAD_MINI_FORM(b)

        ' Draws the drag circle at (x0, y0) with radius dx in colour &HFFFFFF (white) before the
        ' command state is reset.
        If MENU_code = 40 AndAlso DRAG_FF_SW = 1 Then 'UCじゃCAPと重なるのでバックを消す。
            work_dw.P1Graphics.Circle(x0, y0, dx, &HFFFFFF)
        End If
        ' MENU_code 999 is also the value PCB_LOAD sets when it finishes. The menu name and
        ' MSG_DISP(999) are refreshed so the status bar matches it, and both cursors are returned
        ' to their defaults.
        MENU_code = 999
        MENU_NAME_DISP()
        b = 999
        MSG_DISP(b)
        work_dw.P1.Cursor = WCursor
        Cursor.Current = Cursors.Default
        mode = 1
    End Sub
    ''' <summary>
    ''' Sets RT to 2 as soon as any record inside a selected range SEL_SP(i)..SEL_EP(i) has flg 0,
    ''' and leaves RT at 0 otherwise. Ranges with a negative start are skipped. For example, with
    ''' one range 5..7 whose record 6 has flg 0, RT is 2 when record 6 is reached and record 7 is
    ''' never read.
    ''' </summary>
    Public Sub DEL_FLG_CHECK(ByRef RT As Short)
        Dim i, TI, TK As Single

        RT = 0
        If (SEL_SP(0) = 0) Then Exit Sub

        For i = 1 To SEL_SP(0)
            If (SEL_SP(i) >= 0) Then
                TI = SEL_SP(i)
                Do
                    ' A record with IID 9 redirects to the index held in its R(0). The chain is
                    ' followed until a record of another kind is reached, and that record is
                    ' tested.
                    Do While TF_DT(TI).IID = 9
                        TI = TF_DT(TI).R(0)
                    Loop

                    If (TF_DT(TI).flg = 0) Then
                        RT = 2
                        Exit Sub
                    End If
                    ' Because the test sits at the bottom of the loop, the first record of a range
                    ' is always checked, even when the start already lies past SEL_EP(i).
                    TI = TI + 1
                Loop Until TI > SEL_EP(i)
            End If
        Next i
    End Sub

#Region "No Change"
    ''' <summary>
    ''' skip_sw is held at 1 while the scroll limits change and is cleared afterwards. PCB_LOAD sets
    ''' the same flag around SetScrollBarValues.
    ''' </summary>
    Public Sub SCR_MAX_MIN_SET()

        skip_sw = 1
        MIRACLE_1.SetScrollMinMax(X_MIN, Y_MIN, X_MAX, Y_MAX)
        skip_sw = 0

    End Sub

    ''' <summary>
    ''' Unlike SCR_MAX_MIN_SET, this passes the same limits to SetScrollBarValues without raising
    ''' skip_sw.
    ''' </summary>
    Public Sub SCR_MAX_MIN_SET2()

        MIRACLE_1.SetScrollBarValues(X_MIN, Y_MIN, X_MAX, Y_MAX)

    End Sub

#End Region

    ''' <summary>
    ''' Draws one text item taken from BTF_DT. PP must point at the header record; on return it
    ''' points at the record holding the characters. The header's offset R(0), R(1) is rotated by
    ''' THE(0) and added to (XX, YY), and TH is added to the text's own angle R(2).
    ''' </summary>
    Sub DISP_BP_CHAR(ByRef PP As Single, _
                  ByRef XX As Double, _
                  ByRef YY As Double, _
                  ByVal TH As Double)

        Dim i As Short
        Dim DABU_R, DABU_S As Double

        WW(0) = CAD_MAIN_Module.PUBcreater.CreateForDISP_CHR(1, 0, 13)

        TFDT = BTF_DT(PP)                                             'ｼﾝﾎﾞﾙ No.GET
        GETFIELD_TFDT(TFDT, WW1(0))
        ' WW(0).R(11) takes R(0) of the DC_TBL row whose cd equals the header's DCD, and wx(9)
        ' records that DCD. When no row matches, R(11) keeps whatever CreateForDISP_CHR put there.
        For i = 1 To DC_TBL_MAX()
            If DC_TBL(i).cd = TFDT.DCD Then                           'TBL(I)のCD = TFDT.DCD'ｹｲｸｼﾞｶｲﾃｨ = ｻｲｽﾞ
                WW(0).R(11) = DC_TBL(i).R(0)
                wx(9) = TFDT.DCD
                Exit For
            End If
        Next i

        DABU_R = WW1(0).R(0)                                         'ｿｳﾋﾟｺﾋﾟ (0, 1, 2, 3)
        DABU_S = WW1(0).R(1)

        ' Standard 2-D rotation of the offset (R, S) by THE(0), then a shift to (XX, YY). For
        ' example, an offset of (1, 0) with THE(0) = π/2 and XX = YY = 0 lands at (0, 1).
        WW(0).R(12) = (DABU_R * Math.Cos(THE(0))) - (DABU_S * Math.Sin(THE(0))) + XX  'x
        WW(0).R(13) = (DABU_R * Math.Sin(THE(0))) + (DABU_S * Math.Cos(THE(0))) + YY  'y
        WW(0).R(14) = WW1(0).R(2) + TH                                      'ｶｯﾄﾞﾛﾃｰｼｮﾝ
        WW(0).R(15) = WW1(0).R(4)
        WW(0).R(16) = WW1(0).R(3)                                         'COL
        WW(0).R(17) = WW1(0).R(5)                                         'TAPER
        WW(0).R(18) = WW1(0).L(0)                                         'F.C     20090317
        WW(0).R(19) = 0

        ' The characters sit in the record after the header, or at the index a redirect record in
        ' that position points to. Only one redirect is followed here.
        PP = PP + 1
        If BTF_DT(PP).IID = 9 Then
            PP = BTF_DT(PP).R(0)
        End If
        TFDT = BTF_DT(PP)                                             'ｼﾝﾎﾞﾙ No.GET
        GETFIELD_TFDT(TFDT, WW1(0))

        ' Copies up to 32 character codes and stops at the first zero, which is also copied. i
        ' ends as the number of characters before it, or 32 when there is no zero. For example,
        ' "ABC" followed by 0 leaves i = 3, which goes into WW(0).R(10).
        For i = 0 To 31
            CHR0(0).D(i) = WW1(0).c(i)
            If WW1(0).c(i) = 0 Then
                Exit For
            End If
        Next

        WW(0).R(10) = i                                          'ﾓｼﾞ ｽｳ


        ' Only slots R(0)..R(18) reach the renderer through ww2. The text is drawn in QBColor(0)
        ' with SW fixed at 1.
        For i = 0 To 18
            ww2.R(i) = WW(0).R(i)
        Next i

        ww2.L = QBColor(0)
        ww2.R1 = WW(0).R(20)

        Display.DisplayCharacter(work_dw.P1Graphics, 1, CHR0, ww2, WXY00(0))
        ' The renderer returns a value in ww2.R1. It is kept in WW(0).R(20), the slot ww2.R1 is
        ' loaded from before every draw in this module.
        WW(0).R(20) = ww2.R1                                        '20090317


    End Sub

    'シンボル，BP、説明、カスタムボタン用
    Private Sub DISP_CHRToPub2(ByRef SW As Short, ByRef wx() As Double, ByRef mode As Short, ByRef COL_NO As Short, ByRef FM0 As Short, ByRef sou As Short)
        Dim i As Short

        ' Prepares WW(0) and ww2 for the device-context overload of DISP_CHAR without drawing
        ' anything. When wx(8) is 0 the sub returns at once, so neither WW(0) nor ww2 is rebuilt
        ' and the caller draws with whatever ww2 already held. wx(8) goes into R(10), the slot the
        ' other routines fill with the character count.
        If wx(8) = 0 Then Exit Sub

        ' FM0 = 0 selects creation kind 1 and any other value selects kind 2; COL_NO and mode are
        ' passed on unchanged.
        If FM0 = 0 Then
            WW(0) = CAD_MAIN_Module.PUBcreater.CreateForDISP_CHR(1, COL_NO, mode)
        Else
            WW(0) = CAD_MAIN_Module.PUBcreater.CreateForDISP_CHR(2, COL_NO, mode)
        End If

        WW(0).R(10) = wx(8)
        For i = 1 To DC_TBL_MAX()
            If DC_TBL(i).cd = wx(9) Then
                WW(0).R(11) = DC_TBL(i).R(0)
                Exit For
            End If
        Next i


        ' wx(1)..wx(7) map one to one onto R(12)..R(18), and R(19) gets the colour number. R(11)
        ' is filled from DC_TBL only when a row's cd equals wx(9).
        WW(0).R(12) = wx(1)
        WW(0).R(13) = wx(2)
        WW(0).R(14) = wx(3)
        WW(0).R(15) = wx(4)
        WW(0).R(16) = wx(5)
        WW(0).R(17) = wx(6)
        WW(0).R(18) = wx(7)
        WW(0).R(19) = COL_NO

        For i = 0 To 18
            ww2.R(i) = WW(0).R(i)
        Next i
        ww2.L = QBColor(COL_NO)
        ww2.R1 = WW(0).R(20)
        ' ww2.L1 comes from wx(10) here, whereas DISP_PP_CHAR takes it from the value saved in
        ' WW(0).R(21).
        ww2.L1 = wx(10)
    End Sub
    ''' <summary>
    ''' Draws the whole string chr_Renamed on the given device context. DISP_CHRToPub2 builds WW(0)
    ''' and ww2 from wx, the string is placed in CHR0(0).D, and DISP_CHR does the drawing. The
    ''' renderer's ww2.R1 is then saved into WW(0).R(20).
    ''' </summary>
    Public Sub DISP_CHAR(ByRef hdc As IntPtr, ByRef SW As Short, ByRef wx() As Double, _
                   ByRef chr_Renamed As String, ByRef mode As Short, ByRef COL_NO As Short, _
                   ByRef FM0 As Short, ByRef sou As Short)

        DISP_CHRToPub2(SW, wx, mode, COL_NO, FM0, sou)

        CHR0(0).D = chr_Renamed
        Declare_Nclstd.DISP_CHR(hdc, SW, CHR0, ww2, WXY00(0))
        WW(0).R(20) = ww2.R1                                        '20090317
    End Sub

    ''' <summary>
    ''' Builds WW(0) and ww2 the same way as DISP_CHRToPub2, then copies exactly wx(8) characters of
    ''' chr_Renamed into CHR0(0).D as character codes. It draws on work_dw only when FM0 is 0; with
    ''' any other FM0 everything is prepared but nothing is drawn. A wx(8) of 0 returns before
    ''' anything is touched.
    ''' </summary>
    Public Sub DISP_CHAR(ByRef SW As Short, ByRef wx() As Double, _
                   ByRef chr_Renamed As String, ByRef mode As Short, ByRef COL_NO As Short, _
                   ByRef FM0 As Short, ByRef sou As Short)


        Dim i As Short

        If wx(8) = 0 Then Exit Sub

        If FM0 = 0 Then
            WW(0) = CAD_MAIN_Module.PUBcreater.CreateForDISP_CHR(1, COL_NO, mode)
        Else
            WW(0) = CAD_MAIN_Module.PUBcreater.CreateForDISP_CHR(2, COL_NO, mode)
        End If

        WW(0).R(10) = wx(8)
        For i = 1 To DC_TBL_MAX()
            If DC_TBL(i).cd = wx(9) Then

                WW(0).R(11) = DC_TBL(i).R(0)
                Exit For
            End If
        Next i

        WW(0).R(12) = wx(1)
        WW(0).R(13) = wx(2)
        WW(0).R(14) = wx(3)
        WW(0).R(15) = wx(4)
        WW(0).R(16) = wx(5)
        WW(0).R(17) = wx(6)
        WW(0).R(18) = wx(7)
        WW(0).R(19) = COL_NO

        ' The loop runs from 0 to wx(8) - 1. For wx(8) = 3 and "ABC", the codes 65, 66 and 67 land
        ' in D(0), D(1) and D(2). The string must hold at least wx(8) characters, because Mid past
        ' the end returns an empty string and Asc raises an error on it.
        For i = 0 To CInt(wx(8) - 1)                              '次回キャラクタリスト出力時 ｶｷｺﾐ
            CHR0(0).D(i) = Asc(Mid(chr_Renamed, i + 1, 1))
        Next i

        Dim J As Short
        J = 0
        ' Copies R(0)..R(18) into ww2, the same copy the other routines do with a For loop,
        ' written here as Do...Loop Until.
        Do
            ww2.R(J) = WW(0).R(J)
            J = J + 1
        Loop Until J > 18


        ww2.L = QBColor(COL_NO)
        ww2.R1 = WW(0).R(20)

        ' DrawMode is switched to mode before the text is drawn and is left at that value
        ' afterwards.
        If FM0 = 0 Then
            work_dw.P1Graphics.DrawMode = mode
            Display.DisplayCharacter(work_dw.P1Graphics, SW, CHR0, ww2, WXY00(0))
        End If
        WW(0).R(20) = ww2.R1                                  '20090317

    End Sub

    ''' <summary>
    ''' Draws the text item at TF_DT index PP in colour col, offset by (XX, YY). Under MENU_code 9
    ''' the header already in TFDT is used instead of TF_DT(PP). On return PP points at the string
    ''' record, unless wy(23) is 1; in that case BTFDT supplies the string and PP stays on the
    ''' header.
    ''' </summary>
    Public Sub DISP_PP_CHAR(ByRef SW As Short, _
                     ByRef PP As Single, _
                     ByRef mode As Short, _
                     ByRef XX As Single, _
                     ByRef YY As Single, _
                     ByRef col As Integer, _
                     ByRef FM0 As Short)


        Dim COL_NO As Short

        ' With SW = 0 the RGB value col is mapped back to a colour number: 16777215 gives 15, 0
        ' gives 0, and any other value gives the first number in 1..14 whose QBColor equals col.
        ' If nothing in 1..14 matches, the For loop leaves COL_NO at 15. With SW not 0, COL_NO
        ' stays 0.
        If SW = 0 Then
            If col = 16777215 Then COL_NO = 15
            If col = 0 Then COL_NO = 0
            If col <> 16777215 And col <> 0 Then
                For COL_NO = 1 To 14
                    If QBColor(COL_NO) = col Then Exit For
                Next
            End If
        End If

        If FM0 = 0 Then
            WW(0) = CAD_MAIN_Module.PUBcreater.CreateForDISP_CHR(1, COL_NO, mode)
        Else
            WW(0) = CAD_MAIN_Module.PUBcreater.CreateForDISP_CHR(2, COL_NO, mode)
        End If

        ' Under MENU_code 9 the record is not re-read, so the caller must already have placed the
        ' header in TFDT.
        If MENU_code <> 9 Then TFDT = TF_DT(PP)

        GETFIELD_TFDT(TFDT, WW1(0))

        Dim i As Integer

        For i = 1 To DC_TBL_MAX()
            If DC_TBL(i).cd = TFDT.DCD Then              'ﾌｨｰﾙﾄﾞ内容作成
                WW(0).R(11) = DC_TBL(i).R(0)
                Exit For
            End If
        Next

        ' Unlike DISP_BP_CHAR, the stored offset is added to (XX, YY) without any rotation. The
        ' angle R(2) is copied as it is.
        WW(0).R(12) = WW1(0).R(0) + XX                  'X
        WW(0).R(13) = WW1(0).R(1) + YY                  'Y
        WW(0).R(14) = WW1(0).R(2)                       'Theta
        WW(0).R(15) = WW1(0).R(4)
        WW(0).R(16) = WW1(0).R(3)
        WW(0).R(17) = WW1(0).R(5)
        WW(0).R(18) = WW1(0).L(0)                       'FC 20090317
        WW(0).R(19) = COL_NO
        WW(0).R(21) = WW1(0).L(2)        'ZOK 　最初のタブ数を記録する。20230222

        ' A wy(23) of 1 is a one-time request: the string comes from BTFDT, PP is not advanced,
        ' and the flag is cleared so the next call reads TF_DT again.
        If wy(23) = 1 Then
            TFDT = BTFDT
            wy(23) = 0
        Else
            PP = PP + 1
            If TF_DT(PP).IID = 9 Then
                PP = TF_DT(PP).R(0)
            End If
            TFDT = TF_DT(PP)
        End If

        GETFIELD_TFDT(TFDT, WW1(0))
        CHR0(0).D = WW1(0).c_String

        ' The character count is taken from the field's own string length rather than by scanning
        ' for a zero code.
        WW(0).R(10) = WW1(0).c_Length()                                    'MOJI_CNT

        Dim j As Integer
        For j = 0 To 18
            ww2.R(j) = WW(0).R(j)
        Next
        ww2.L = col
        ww2.R1 = WW(0).R(20)

        ww2.L1 = WW(0).R(21) '20230222　tabsu
        ' Drawn through work_dw with the RGB value col placed directly in ww2.L rather than
        ' QBColor(COL_NO). The tab count saved in R(21) is passed in ww2.L1.
        work_dw.DisplayCharacter(SW, CHR0, ww2, WXY00(0))

        WW(0).R(20) = ww2.R1                                        '20090317

    End Sub


    ''' <summary>
    ''' Counts the hole record held in TFDT into HoleSetTbl. A row whose key matches gets CNT + 1;
    ''' otherwise a new row is appended with size, angle and ft values. SCD and K1 act as a lookup
    ''' cache shared by all calls of one HOLE_DATA_TBL_SET run: SCD remembers the last DCD searched
    ''' in ST_TABL and K1 the row found for it. In the wx(10) = 8 case TFDT.DCD is replaced by
    ''' ST_TABL(K1).DC(7) before counting.
    ''' </summary>
    Private Sub TBL_SET(ByRef flg As Short, ByRef SCD As Short, ByRef K1 As Short, Optional ByVal Ang As Single = 0)

        Dim NO As Short
        Dim i, j As Short
        Dim ALTM As Single
        Dim bANG As Single


        'ﾊﾟｯﾄﾞｶｲﾃﾝ & ﾚｲﾔｰ_ブラインド有の場合a20080903
        If wx(10) = 8 Then
            ' Only when wx(10) is 8 is the record filtered and its DCD remapped. In every other
            ' case HZOK is set to 0 and records are counted by DCD alone.
            GETFIELD_TFDT(TFDT, WW1(0))
            ' With flg = 0, a record is kept only when its L(0) and L(1) equal wx(22) and wy(22).
            ' With any other flg, the pair must appear among HoleThr columns 1..HoleThr(0, 0) and
            ' NO becomes that column; otherwise the record is dropped. NO stays 0 under flg = 0.
            If flg = 0 Then
                If Not WW1(0).L(0) = wx(22) Or Not WW1(0).L(1) = wy(22) Then
                    Exit Sub
                End If
            Else               'フラグによってﾁｪｯｸ せいていカラーワードで
                NO = 0
                For i = 1 To HoleThr(0, 0)
                    If WW1(0).L(0) = HoleThr(0, i) And WW1(0).L(1) = HoleThr(1, i) Then
                        NO = i
                        Exit For
                    End If
                Next i
                If NO = 0 Then
                    Exit Sub
                End If
            End If

            'ハンド作選択されていた場合、開店の再設定 20080918
            If SCD = TFDT.DCD Then
                ' A repeated DCD reuses row K1 and the HZOK value left by the previous lookup, and
                ' skips the ST_TABL search.
                TFDT.DCD = ST_TABL(K1).DC(7)
            Else
                ' For a new DCD, rows 1..ST_TABL(0).SCD are searched for it. HZOK is set from that
                ' row's NTH. When no row matches, K1 and HZOK keep their previous values and the
                ' remap below uses the old row.
                SCD = TFDT.DCD
                For j = 1 To ST_TABL(0).SCD
                    If SCD = ST_TABL(j).SCD Then
                        K1 = j
                        If ST_TABL(j).NTH <> 0 Then HZOK = 1 Else HZOK = 0
                        Exit For
                    End If

                Next j

                TFDT.DCD = ST_TABL(K1).DC(7)

            End If
        Else

            HZOK = 0
        End If
        '↑20080902　今まで読み込みの場合ｶｲﾃﾝｻｲｾｯﾃﾇｸﾞｿ 20080830

        If Ang <> 0 Then
            ' Ang arrives in radians and is turned into degrees. Angles within 0.57 degree of 180
            ' count as 0, and those within 0.57 degree of 270 count as 90. For example, Ang = π
            ' gives 180, which becomes 0, so a shape and its half-turn share one row.
            bANG = UnitUtility.ToDegree(Ang)
            If Math.Abs(bANG - 180) < 0.57 Then bANG = 0
            If Math.Abs(bANG - 270) < 0.57 Then bANG = 90
        Else
            bANG = 0
        End If

        If bANG <> 0 Then   '20120625 追加 xptのように12-13と13-12の形状を同じにするための処理
            '四角、長丸最小辺をX方向にする
            For j = 1 To DC_TBL_MAX()
                If DC_TBL(j).cd = TFDT.DCD Then
                    Exit For
                End If
            Next
            ' A DC_TBL shape whose typ Mod 16 is 0 drops the angle, so such holes are grouped no
            ' matter how they are rotated.
            If (DC_TBL(j).typ Mod 16) = 0 Then bANG = 0
        End If


        ' Rows 1..HoleSetTbl(0).DCD are searched. In the wx(10) = 8 case a row must also match
        ' Thr, the HoleThr pair of column NO, and the angle within 0.01 degree; otherwise the DCD
        ' alone decides.
        For i = 1 To HoleSetTbl(0).DCD
            If wx(10) = 8 Then
                If TFDT.DCD = HoleSetTbl(i).DCD And _
                HZOK = HoleSetTbl(i).Thr And _
                HoleThr(0, NO) = HoleSetTbl(i).ft(0) And _
                HoleThr(1, NO) = HoleSetTbl(i).ft(1) And _
                Math.Abs(HoleSetTbl(i).Ang - bANG) < 0.01 Then
                    HoleSetTbl(i).CNT = HoleSetTbl(i).CNT + 1
                    Exit For
                End If
            Else  'トレース ビア部品の時はカウントしない。
                '20080922 (SHL)長方形の場合，長辺と短辺逆でも登録時同じものとみなす
                If TFDT.DCD = HoleSetTbl(i).DCD Then
                    HoleSetTbl(i).CNT = HoleSetTbl(i).CNT + 1
                    Exit For
                End If
            End If
        Next i

        ' No row matched, so the record is appended at the next index. HOLE_DATA_TBL_SET sized the
        ' table to DC_TBL_MAX() + 1 entries.
        If i > HoleSetTbl(0).DCD Then
            HoleSetTbl(0).DCD = HoleSetTbl(0).DCD + 1
            i = HoleSetTbl(0).DCD
            HoleSetTbl(i).Ang = bANG
            For j = 1 To DC_TBL_MAX()
                If DC_TBL(j).cd = TFDT.DCD Then
                    ' Size(0) is R(0) of the matching DC_TBL row. Size(1) is R(1) only for typ Mod
                    ' 16 of 1 or 3; for other shapes it keeps its initial 0.
                    HoleSetTbl(i).Size(0) = DC_TBL(j).R(0)
                    Select Case (DC_TBL(j).typ Mod 16)
                        Case 1, 3
                            HoleSetTbl(i).Size(1) = DC_TBL(j).R(1)
                    End Select

                    ' At 90 degrees the two sizes are exchanged. For example, Size(0) = 1.0 and
                    ' Size(1) = 2.0 become 2.0 and 1.0.
                    If Math.Abs(bANG - 90) < 0.57 Then   '20100615
                        ALTM = HoleSetTbl(i).Size(0)
                        HoleSetTbl(i).Size(0) = HoleSetTbl(i).Size(1)
                        HoleSetTbl(i).Size(1) = ALTM
                    End If

                    ' Adding 0.0002 to Size(0) for typ 1 places such a row after an equal-sized
                    ' row in the ascending sort. The difference still stays inside the 0.0009
                    ' tolerance of the merge step.
                    If (DC_TBL(j).typ Mod 16) = 1 Then
                        HoleSetTbl(i).Size(0) = HoleSetTbl(i).Size(0) + 0.0002
                    End If
                    Exit For
                End If
            Next
            ' When the DCD has no DC_TBL row, the appended row is withdrawn by lowering the count
            ' again and the record is not counted.
            If j > DC_TBL_MAX() Then '20120215適合しなかったら戻す'20120918
                HoleSetTbl(0).DCD = HoleSetTbl(0).DCD - 1
                Exit Sub
            End If

            HoleSetTbl(i).DCD = TFDT.DCD
            HoleSetTbl(i).CNT = 1
            HoleSetTbl(i).Thr = HZOK
            ' In the wx(10) = 8 case ft stores the matched HoleThr pair. In every other case ft(0)
            ' is 1 and ft(1) is PL_TBL(0).PNo - 1.
            If wx(10) = 8 Then                         '20080829
                HoleSetTbl(i).ft(0) = HoleThr(0, NO)  'FRG_TO
                HoleSetTbl(i).ft(1) = HoleThr(1, NO)  'FRG_TO
            Else                                       '20081003 トレース部品ではNoの使用は認めないため、全て０を指定し、
                HoleSetTbl(i).ft(0) = 1                  'ピアの面数-1を指定する
                HoleSetTbl(i).ft(1) = PL_TBL(0).PNo - 1
            End If
        End If

    End Sub

    ''' <summary>
    ''' Exchanges entries j and j+1 of px, py, qx, qr and pr together, so the five parallel arrays
    ''' stay aligned. Index j+1 must exist in all five arrays.
    ''' </summary>
    Private Sub DC_CHNG(ByRef j As Short)
        Dim CHNG As Double
        CHNG = px(j)
        px(j) = px(j + 1)
        px(j + 1) = CHNG

        CHNG = py(j)
        py(j) = py(j + 1)
        py(j + 1) = CHNG

        CHNG = qx(j)
        qx(j) = qx(j + 1)
        qx(j + 1) = CHNG

        CHNG = qr(j)
        qr(j) = qr(j + 1)
        qr(j + 1) = CHNG

        CHNG = pr(j)
        pr(j) = pr(j + 1)
        pr(j + 1) = CHNG
    End Sub

    ''' <summary>
    ''' Walks the ranges of TF_IX(270) and TF_IX(271) and hands every active typ 17 record to
    ''' BUHIN02. KK, 0 or 1, selects which of the part's two BF_IX ranges is scanned. BUHIN02
    ''' overwrites TFDT, so the outer loop reloads TFDT from TF_DT on each step.
    ''' </summary>
    Private Sub BUHIN01(ByRef SCD As Short, ByRef K1 As Short, ByVal flg As Short)
        Dim PP As Single
        Dim KK As Short

        KK = 0
        Do
            If TF_IX(270 + KK).flg = 1 Then
                PP = TF_IX(270 + KK).SP
                ' Records with flg other than 1 are stepped over. A redirect record (IID 9) moves
                ' the walk to its R(0) without the +1 step.
                Do While PP < TF_IX(270 + KK).EP
                    TFDT = TF_DT(PP)
                    If TFDT.flg = 1 Then
                        If TFDT.IID = 9 Then
                            PP = TFDT.R(0)
                            Continue Do
                        End If
                        If TFDT.typ = 17 Then BUHIN02(KK, SCD, K1, flg)
                    End If
                    PP = PP + 1
                Loop
            End If
            KK = KK + 1
        Loop Until KK > 1
    End Sub

    ''' <summary>
    ''' Scans BTF_DT from BF_IX(R(7)).SP(BH_SW) to EP(BH_SW) of the part record held in TFDT, and
    ''' calls TBL_SET with angle 0 for each active typ 13 record. TFDT must hold the part on entry,
    ''' because the scan replaces it record by record.
    ''' </summary>
    Private Sub BUHIN02(ByRef BH_SW As Short, ByRef SCD As Short, ByRef K1 As Short, ByVal flg As Short)

        Dim i As Single
        Dim SP, EP As Single

        SP = BF_IX(CInt(TFDT.R(7))).SP(BH_SW)
        EP = BF_IX(CInt(TFDT.R(7))).EP(BH_SW)
        i = SP
        Do While i < EP
            TFDT = BTF_DT(i)
            If TFDT.flg = 1 Then
                If TFDT.IID = 9 Then
                    i = TFDT.R(0)
                    Continue Do
                End If
                If TFDT.typ = 13 Then
                    'IIDとTYPの解析
                    TBL_SET(flg, SCD, K1, 0)
                End If
            End If
            i = i + 1
        Loop

    End Sub

    ''' <summary>
    ''' Passes every active typ 13 record in TF_IX(272)'s range to TBL_SET with angle 0, following
    ''' redirect records as the other walks do.
    ''' </summary>
    Private Sub RAND01(ByRef SCD As Short, ByRef K1 As Short, ByVal flg As Short)
        Dim PP As Single

        If TF_IX(272).flg = 1 Then
            PP = TF_IX(272).SP
            Do While PP < TF_IX(272).EP
                TFDT = TF_DT(PP)
                If TFDT.flg = 1 Then
                    If TFDT.IID = 9 Then
                        PP = TFDT.R(0)
                        Continue Do
                    End If
                    If TFDT.typ = 13 Then
                        'IIDとTYPの解析
                        TBL_SET(flg, SCD, K1, 0)
                    End If
                End If
                PP = PP + 1
            Loop
        End If

    End Sub

    ''' <summary>
    ''' Same walk as RAND01, applied to the range of TF_IX(273).
    ''' </summary>
    Private Sub KESSEN01(ByRef SCD As Short, ByRef K1 As Short, ByVal flg As Short)

        Dim PP As Single

        If TF_IX(273).flg = 1 Then
            PP = TF_IX(273).SP
            Do While PP < TF_IX(273).EP
                TFDT = TF_DT(PP)
                If TFDT.flg = 1 Then
                    If TFDT.IID = 9 Then
                        PP = TFDT.R(0)
                        Continue Do
                    End If
                    If TFDT.typ = 13 Then
                        'IIDとTYPの解析
                        TBL_SET(flg, SCD, K1, 0)
                    End If
                End If
                PP = PP + 1
            Loop
        End If

    End Sub

    ''' <summary>
    ''' Rebuilds HoleSetTbl from the board data. When wx(10) is 8, it counts typ 13 records inside
    ''' each active part on TF_IX(270) and (271), passing the part's R(2) angle, and also the typ 13
    ''' records of TF_IX(272) and (273). Otherwise it walks the layers listed in SOU_NO_TOU. The
    ''' table is then sorted, close neighbours are merged, emptied rows are removed, and wx(12) is
    ''' set.
    ''' </summary>
    Public Sub HOLE_DATA_TBL_SET(ByRef mode As Short, Optional ByRef flg As Short = 0)
        'mode 0:DRILL 1:ROUTER 
        '     flg 0:全て  1:READからはﾊﾟｯﾄﾞｶｲﾃﾝｻｲｾｯﾃｲ
        Dim i, j, x As Short
        Dim ff As Short
        Dim a, b As Single
        Dim SP, EP As Single
        Dim k, p As Short
        Dim y As Single
        Dim Hx As Short
        Dim K1 As Short
        Dim swp As Short
        Dim wk As HoleSet_REC_MODULE.HoleSet

        On Error GoTo Internal_Error

        ' px is reset to two entries, and wx(5) and wx(7) are cleared. wx(7) becomes 1 below when
        ' a qualifying typ 11 record is met.
        ReDim px(1)
        px(0) = 0
        wx(7) = 0
        wx(5) = 0

        ' Hx and K1 are passed ByRef to every TBL_SET call as its ST_TABL lookup cache. Starting
        ' Hx at -99 forces the first search unless a DCD is itself -99.
        Hx = -99

        'ハンド作、マーク作用（無い場合は0）初期化20080829
        ReDim HoleSetTbl(DC_TBL_MAX() + 1)
        ' Row 0 keeps the count, starting at 0. Rows 1..DC_TBL_MAX() start with CNT 0, both sizes
        ' 0, both ft values -1 and flg 1.
        HoleSetTbl(0).DCD = 0
        For k = 1 To DC_TBL_MAX()    '20080918
            HoleSetTbl(k).Initialize()
            HoleSetTbl(k).CNT = 0

            For p = 0 To 1
                HoleSetTbl(k).Size(p) = 0
                HoleSetTbl(k).ft(p) = -1
            Next p
            HoleSetTbl(k).flg = 1
        Next k

        ' The wx(10) = 8 branch takes the two part ranges first and then the plain records of
        ' TF_IX(272) and (273), all through TBL_SET with the shared Hx/K1 cache.
        If wx(10) = 8 Then 'DRILL  穴座標抽出

            For ff = 0 To 1

                If TF_IX(270 + ff).flg = 1 Then
                    a = TF_IX(270 + ff).SP
                    Do While a < TF_IX(270 + ff).EP
                        TFDT = TF_DT(a)
                        If TFDT.flg = 1 Then
                            If TFDT.IID = 9 Then
                                a = TFDT.R(0)
                                Continue Do
                            End If
                            If TFDT.typ = 17 Then
                                ' The part angle is read into y now, because the inner scan
                                ' replaces TFDT with BTF_DT records.
                                y = TFDT.R(2)
                                ' ff selects the part's sub-range: 0 for parts found on
                                ' TF_IX(270), 1 for those on TF_IX(271).
                                SP = BF_IX(CInt(TFDT.R(7))).SP(ff)
                                EP = BF_IX(CInt(TFDT.R(7))).EP(ff)
                                b = SP
                                Do While b < EP
                                    TFDT = BTF_DT(b)
                                    If TFDT.flg = 1 Then
                                        If TFDT.IID = 9 Then
                                            b = TFDT.R(0)
                                            Continue Do
                                        End If
                                        If TFDT.typ = 13 Then
                                            TBL_SET(flg, Hx, K1, y)
                                        End If
                                    End If
                                    b = b + 1
                                Loop
                            End If
                        End If
                        a = a + 1
                    Loop
                End If
            Next ff

            If TF_IX(272).flg = 1 Then
                a = TF_IX(272).SP
                Do While a < TF_IX(272).EP
                    TFDT = TF_DT(a)
                    If TFDT.flg = 1 Then
                        If TFDT.IID = 9 Then
                            a = TFDT.R(0)
                            Continue Do
                        End If
                        If TFDT.typ = 13 Then
                            TBL_SET(flg, Hx, K1, 0)
                        End If
                    End If
                    a = a + 1
                Loop
            End If

            If TF_IX(273).flg = 1 Then
                a = TF_IX(273).SP
                Do While a < TF_IX(273).EP
                    TFDT = TF_DT(a)
                    If TFDT.flg = 1 Then
                        If TFDT.IID = 9 Then
                            a = TFDT.R(0)
                            Continue Do
                        End If
                        If TFDT.typ = 13 Then
                            TBL_SET(flg, Hx, K1, 0)
                        End If
                    End If
                    a = a + 1
                Loop
            End If
        Else  'ROUTER  経路座標抽出


            ' Only active layers with KASI = 0 are scanned, in SOU_NO_TOU order. TBL_SET is called
            ' with no angle, which defaults to 0.
            For x = 1 To SOU_NO_MAX       '20080604
                i = SOU_NO_TOU(x)
                If TF_IX(i).flg = 1 And TF_IX(i).KASI = 0 Then
                    a = TF_IX(i).SP
                    Do While a < TF_IX(i).EP
                        TFDT = TF_DT(a)
                        If TFDT.flg = 1 Then
                            If TFDT.IID = 9 Then
                                a = TFDT.R(0)
                                Continue Do
                            End If
                            'MCCODもサーチする　20080820
                            If mode = 0 Then
                                ' Under mode 0 only typ 2 and 12 records are counted; under any
                                ' other mode every active record reaches TBL_SET.
                                If TFDT.typ = 2 Or TFDT.typ = 12 Then TBL_SET(flg, Hx, K1)
                            Else
                                TBL_SET(flg, Hx, K1)
                            End If
                            ' A typ 11 record with RID 2 under MENU_code 6 or 9 copies its
                            ' R(0)..R(4) into wx and wy and sets wx(7) to 1. That flag later adds
                            ' one to every row's CNT.
                            If TFDT.typ = 11 Then
                                If TFDT.RID = 2 And (MENU_code = 6 Or MENU_code = 9) Then
                                    wx(4) = TFDT.R(2)
                                    wx(5) = TFDT.R(3)
                                    wx(6) = TFDT.R(4)
                                    wx(7) = 1
                                    wx(3) = TFDT.R(0)
                                    wy(3) = TFDT.R(1)
                                End If
                            End If
                        End If
                        a = a + 1
                    Loop
                End If
            Next

        End If


        ' Bubble sort by ascending Size(0), with ties ordered by ascending Thr; passes repeat
        ' until one makes no swap. For example, sizes 0.8, 0.3, 0.5 become 0.3, 0.5, 0.8 after the
        ' first pass, and a second pass confirms the order.
        Do
            swp = 0
            For k = 1 To HoleSetTbl(0).DCD - 1
                If HoleSetTbl(k).Size(0) > HoleSetTbl(k + 1).Size(0) Then
                    wk = HoleSetTbl(k)
                    HoleSetTbl(k) = HoleSetTbl(k + 1)
                    HoleSetTbl(k + 1) = wk
                    swp = 1
                ElseIf HoleSetTbl(k).Size(0) = HoleSetTbl(k + 1).Size(0) Then
                    If HoleSetTbl(k).Thr > HoleSetTbl(k + 1).Thr Then
                        wk = HoleSetTbl(k)
                        HoleSetTbl(k) = HoleSetTbl(k + 1)
                        HoleSetTbl(k + 1) = wk
                        swp = 1
                    End If
                End If
            Next k
        Loop Until swp = 0


        'ラインビアの
        For k = 2 To HoleSetTbl(0).DCD
            ' Neighbouring rows whose sizes differ by less than 0.0009 and whose Thr and ft pairs
            ' agree are merged. The earlier row's count moves into the later row, and the earlier
            ' row's DCD is set to 0 to mark it. Three matching rows with counts 2, 3 and 4 end as
            ' one row with 9. Only neighbours are compared, so a chain can span more than 0.0009
            ' in total.
            If Math.Abs(HoleSetTbl(k - 1).Size(0) - HoleSetTbl(k).Size(0)) < 0.0009 And _
               Math.Abs(HoleSetTbl(k - 1).Size(1) - HoleSetTbl(k).Size(1)) < 0.0009 And _
               HoleSetTbl(k - 1).Thr = HoleSetTbl(k).Thr And _
               HoleSetTbl(k - 1).ft(0) = HoleSetTbl(k).ft(0) And _
               HoleSetTbl(k - 1).ft(1) = HoleSetTbl(k).ft(1) Then
                HoleSetTbl(k - 1).DCD = 0
                HoleSetTbl(k).CNT = HoleSetTbl(k).CNT + HoleSetTbl(k - 1).CNT
            End If
        Next

        'Idが削除された行を詰める、adodで詰めれないため
        j = 0
        ' Compacts in place: each row with a non-zero DCD moves down to the next free slot j,
        ' keeping its order. j ends as the new count.
        For k = 1 To HoleSetTbl(0).DCD
            If HoleSetTbl(k).DCD <> 0 Then
                j = j + 1
                If j < k Then
                    HoleSetTbl(j) = HoleSetTbl(k)
                End If
            End If
        Next
        HoleSetTbl(0).DCD = j
        ' wx(12) records ACT_SOU_NO when at least one hole group exists, and 0 otherwise.
        If HoleSetTbl(0).DCD > 0 Then
            wx(12) = ACT_SOU_NO     '20080604
            If wx(7) = 1 Then       '20110915 ハンド作が無い場合に穴かず板数に差し込む為追加
                For k = 1 To HoleSetTbl(0).DCD
                    HoleSetTbl(k).CNT = HoleSetTbl(k).CNT + 1
                Next k
            End If
        Else
            wx(12) = 0     '20080604
        End If
        Exit Sub

' Any runtime error resumes at the statement after the one that failed, so the sub always runs to
' its end.
Internal_Error:
        Resume Next
    End Sub

    ''' <summary>
    ''' Checks one key code for an input box. Rejection is reported by setting mode to -1. Digits
    ''' 48..57 and Backspace 8 are accepted with mode unchanged. Modes 3, 4 and 5 accept a key from
    ''' a fixed character set and replace mode with its 1-based position in that set. Any other mode
    ''' accepts "." only when mode &gt; 0, and "+" or "-" only when mode is 2.
    ''' </summary>
    Public Sub MOJI_CHECK(ByRef KeyCode As Short, ByRef mode As Short)

        Dim KEYCHR As String
        Dim MOJI As String

        '使用可能文字コード（数字）以外なら不許可'20090217    
        '                  E 0...9
        '                CS E 0...9（-除く）
        If 47 < KeyCode And KeyCode < 58 Then Exit Sub

        '【BackSpace】以外なら不許可
        If KeyCode = 8 Then Exit Sub


        '使用可能文字なの場合（字移動ウインドウ）
        If mode = 3 Or mode = 5 Then
            ' The mode 5 set begins with "*", so every position is one higher than in mode 3. For
            ' example, key 65 ("A") returns 2 in mode 3 and 3 in mode 5, and a space returns 1 in
            ' mode 3.
            If mode = 3 Then
                MOJI = " ABCDEFGHIJKLMNOPQRSTUVWXYZ0123456789abcdefghijklmnopqrstuvwxyz-/+.@^|\#`&(),"
            Else
                MOJI = "* ABCDEFGHIJKLMNOPQRSTUVWXYZ0123456789abcdefghijklmnopqrstuvwxyz-/+.@^|\#`&(),"
            End If
            KEYCHR = Chr(KeyCode)

            mode = InStr(MOJI, KEYCHR)


            If mode = 0 Then
                mode = -1
                Exit Sub
            End If

        ElseIf mode = 3 Then

            MOJI = " ABCDEFGHIJKLMNOPQRSTUVWXYZ0123456789abcdefghijklmnopqrstuvwxyz-/+.@^|\#`&(),"

            KEYCHR = Chr(KeyCode)

            mode = InStr(MOJI, KEYCHR)

            If mode = 0 Then
                mode = -1
                Exit Sub
            End If
        ElseIf mode = 4 Then
            ' The mode 4 set adds "_" and leaves out / @ ^ | \ # ` & ( ) and the comma. A key
            ' outside it, such as "/", sets mode to -1.
            MOJI = " ABCDEFGHIJKLMNOPQRSTUVWXYZ0123456789abcdefghijklmnopqrstuvwxyz-_+."
            KEYCHR = Chr(KeyCode)

            mode = InStr(MOJI, KEYCHR)
            If mode = 0 Then
                mode = -1
                Exit Sub
            End If
        Else
            '   ． and MODE>0なら許可
            If KeyCode = 46 And mode > 0 Then Exit Sub
            '   ＋、ー and MODE=2なら許可
            If (KeyCode = 43 Or KeyCode = 45) And mode = 2 Then Exit Sub

            '   ＋、ー ． 以外なら不許可
            mode = -1
            Exit Sub
        End If


    End Sub

    ''' <summary>
    ''' Opens board fn. Unless MENU_code is 0 or 208, the board is registered with the file manager,
    ''' given a tab, its layer index loaded, and its extent taken from the first active layer. The
    ''' companion files (apertures, nets, layers, stack, parts, attributes, CAP data) are then read
    ''' from the .pdt path. Finally the view, grid, undo arrays and menus are reset. When md is True
    ''' the board is drawn, picked and mapped. Owner and lpt are passed to the file manager.
    ''' </summary>
    Public Sub PCB_LOAD(ByRef fn As String, Optional ByRef md As Boolean = True, Optional ByVal Owner As Integer = 0, Optional ByVal lpt As Integer = 0) '20141120-Freeで多面の全体表示

        ' PCB_LOAD_ERR uses the numeric labels 99, 109 and 119 below. A failure while loading
        ' Nets, Netz or Netc skips only that step. Error 53 resumes at the next statement, error
        ' 76 ends the load, and any other error also resumes at the next statement.
        On Error GoTo PCB_LOAD_ERR

        Dim st As String
        Dim dummySetSw As Short
        Dim i As Short
        Dim sc As Single
        Dim lay As Short
        Dim lp As Single
        Dim LayerCode As Short
        Dim m As Integer
        Dim tix As TFIndex

        ' All CAP tables are emptied before anything else is read; Cap_Load refills them later for
        ' this board.
        CAP_INI()

        dummySetSw = 0

        st = fn

        ' MENU_code 0 and 208 skip registration, the tab and the layer-index load. At cont01 they
        ' load only the signal and PsgPck data, and later only record the extent.
        If MENU_code = 0 Or MENU_code = 208 Then GoTo cont01

        ' The board goes to the file manager with a final argument of 0 before its tab exists and
        ' 1 after the tab is inserted.
        Instance().FileManager.Load(New BoardFile(st), Owner, lpt, 0)
        ' The tab carries the board's path before it is inserted: inserting can select it, and the
        ' selection looks the board up by that name.
        MIRACLE_1.OpenFileTab.TabPages.Insert(0, New TabPage(FileUtility.GetFileName(st)) With {.Name = st})

        Instance().FileManager.Load(New BoardFile(st), Owner, lpt, 1)

        ' NEW_DATA_INIT runs both before and after SelectTab(0), since selecting the tab can
        ' switch the active board. PCKMAP_INI follows the second call.
        NEW_DATA_INIT()
        MIRACLE_1.OpenFileTab.SelectTab(0)
        'PCBによって変更有り
        NEW_DATA_INIT()
        PCKMAP_INI()

        ' KGXY slot 0 is filled from slot 278's KGX and KGY values once the layer index is loaded.
        ActiveBoardFile.Tfix.Load(st)
        ActiveBoardFile.Tfix.SetKGXY(0, TF_IX(278).KGX, TF_IX(278).KGY)
        SetTitle(B_FILE_NAME)

        ' The extent comes from the first active layer among 1..255 only. When none is active,
        ' X_MIN through Y_MAX keep their earlier values.
        For lp = 1 To 255
            If TF_IX(lp).flg = 1 Then
                X_MIN = TF_IX(lp).x1
                Y_MIN = TF_IX(lp).y1
                X_MAX = TF_IX(lp).x2
                Y_MAX = TF_IX(lp).y2
                Exit For
            End If
        Next


cont01:

        ' Any LOOP_NC.TXT left in the temp folder is deleted on every load.
        FileUtility.FileDelete(TEMP_DIR & "LOOP_NC.TXT")  '20030123

        If MENU_code = 0 Or MENU_code = 34 Or MENU_code = 208 Then
            ActiveBoardFile.Signal.Load(B_FILE_NAME)
            ActiveBoardFile.PsgPck.Load(B_FILE_NAME)

            GetVswFile(B_FILE_NAME)
        End If

        ' SYS_PARA(1) holds the board width X_MAX - X_MIN. It is set again after the scrollbars
        ' change, the zoom is reset to 1, and skip_sw guards the scrollbar update.
        SYS_PARA(1) = CSng(X_MAX - X_MIN)
        work_dw.InitP1Scales()
        BAI = 1
        MIRACLE_1.bai_txt.Text = " 1"
        skip_sw = 1

        MIRACLE_1.SetScrollBarValues(X_MIN, Y_MIN, X_MAX, Y_MAX)
        skip_sw = 0
        SYS_PARA(1) = CSng(X_MAX - X_MIN)

        ' The view is centred on the middle of the extent. For X from 0 to 100 and Y from 0 to 50
        ' the centre is (50, 25).
        ViewPoint = New PointF(CSng((X_MAX + X_MIN) / 2), CSng((Y_MAX + Y_MIN) / 2))

        ViewPoint_Center(ViewPoint.X, ViewPoint.Y, 1)                                                                        '2011.01.16

        ' MENU_code 0 or 208 only records the extent. Every other code reads the full set of
        ' companion files below from the .pdt-extension path.
        If MENU_code = 0 Or MENU_code = 208 Then
            ActiveBoardFile.Tfix.SetMINMAX(X_MIN, Y_MIN, X_MAX, Y_MAX)

        Else
            st = FileUtility.ChangeExtention(st, "pdt")
            ActiveBoardFile.Tfdt.tp = 1
            ActiveBoardFile.Tfdt.Load(st)

            ' TF_IX(0).EP is the record capacity the layers need. When it exceeds the loaded count
            ' it is rounded up to the next multiple of 10000 beyond it: 23456 becomes 30000, and
            ' exactly 20000 also becomes 30000. Any value of 10000 or less gives 10000.
            sc = TF_IX(0).EP  '20070323

            If sc > ActiveBoardFile.Tfdt.Count Then
                If sc > 10000 Then
                    sc = (Int(sc / 10000) + 1) * 10000
                    ActiveBoardFile.Tfdt.ReDimDatas(True, sc)
                Else
                    ActiveBoardFile.Tfdt.ReDimDatas(True, 10000)
                End If
            End If

            ActiveBoardFile.Apt.Load(st)

            'NETINDEXを作る
            NET_SIG = ""
            ' NET_SIG, rats and crats are emptied, and NET_DSP is turned off through SetNetDisp
            ' before the net files are read.
            ActiveBoardFile.Gap.Load(st)
            ReDim rats(0)
            crats = 0
            If NET_DSP <> 0 Then
                NET_DSP = 0
                SetNetDisp()
            End If

99:
            ' Each of the next three loads follows its own numeric label, so Erl tells the handler
            ' which one failed and it resumes at the label after that load.
            ActiveBoardFile.Nets.Load(st)
MAE_TORIKOOT:
100:
109:
            ActiveBoardFile.Netz.Load(st)
MAE_TORIKOOT2:
110:
119:
            ActiveBoardFile.Netc.Load(st)
            SetNetColor()
MAE_TORIKOOT3:
200:
            ActiveBoardFile.PLayer.Load(st)
            ActiveBoardFile.Pcnv.Load(st)

            ' PLR_SET runs after PLayer and Pcnv are loaded and before the stack and part files
            ' are read.
            ActiveBoardFile.PLR_SET()
            ActiveBoardFile.Stack.Load(st)  '20080715
            ActiveBoardFile.Bfix.Load(st)
            ActiveBoardFile.Bfdt.Cnvflg = True
            ActiveBoardFile.Bfdt.Load(st)

            ' stack_cd takes the SCD of the first stack row.
            stack_cd = ST_TABL(1).SCD    '20080714
            ' Each Pcnv entry updates its layer's TF_IX entry. An inactive layer (flg 0) is set up
            ' through TFDT_SOU_set and takes its number, attribute and colours from Pcnv. Every
            ' listed layer gets POJ 2 when its attribute code lies in 61..120, and POJ 1
            ' otherwise; for example, 75 gives 2 and 23 gives 1.
            For i = 1 To Pcnv(0).PNo
                lay = Pcnv(i).LNO
                LayerCode = Pcnv(i).L_ZOK
                tix = ActiveBoardFile.Tfix.GetAt(lay)
                If tix.flg = 0 Then
                    ActiveBoardFile.TFDT_SOU_set(lay)
                    'トレースの場合は変換した層でﾌｨｰﾙﾄﾞ書き込みを許可
                    tix.PNo = Pcnv(i).PNo
                    tix.L_ZOK = LayerCode
                    tix.LNO = lay
                    tix.L_COL = Pcnv(i).L_COL
                    tix.F_COL = Pcnv(i).F_COL
                End If
                If (LayerCode >= 61 And LayerCode <= 120) Then
                    tix.POJ = 2    '20140526 ﾌﾗｯﾄ
                Else
                    tix.POJ = 1    '20140526 ﾌﾗｯﾄ
                End If
                ActiveBoardFile.Tfix.SetAt(lay, tix)

            Next i

            SetAtrFile()
            Instance().Atr.Load(B_FILE_NAME)
            LAY_COL_NAME_SET(0)

            ' SetVswFile is skipped only when PayViewer is 0 and MENU_code is 5. GetVswFile("") is
            ' called in every case.
            If PayViewer <> 0 Or MENU_code <> 5 Then
                SetVswFile()
            End If
            GetVswFile("")
            '↓20080728 追加
            With MIRACLE_1
                .lstViewLay.Items.Clear()
                ' The layer list box is refilled from Vlay entries 1..Vlay(0).LayOn(0). Each
                ' layer's KASI is then set from Vlay(0).LayOn(i).
                For i = 1 To Vlay(0).LayOn(0)
                    .lstViewLay.Items.Add(Vlay(i).Pname)
                Next
            End With
            '↑20080711 追加

            For i = 1 To 255
                ActiveBoardFile.Tfix.SetKASI(i, Vlay(0).LayOn(i))
            Next

            ActiveBoardFile.Signal.Load(st)
            LDL_Load(st)

            Disp_Color_Call(-1)

            ' When NETS(0).X is positive, CppNetMoveAll runs, then each row 0..NETS(0).X is
            ' fetched into S_NETS and stored back through SetNETS.
            If NETS(0).X > 0 Then
                Instance().CppFacade.CppNetMoveAll()

                ReDim FILE_LYOUT.S_NETS(0)
                For i = 0 To CShort(NETS(0).X)
                    GetNetTable(i, FILE_LYOUT.S_NETS)                       '20050408
                    SetNETS(i, FILE_LYOUT.S_NETS(0))

                Next i
            End If

            ' From here on, st is the .PCB path. It is used by Cap_Load and, at the end, for the
            ' fallback tab and the save.
            st = FileUtility.ChangeExtention(st, "PCB")

            '20060302 Pmat.I,PmatJ形式
            REF_NO_CHECK_SET(2, "")

            'カラー設定
            MAKE_PartS_COL(0)

            Cap_Load(st)
            ' When CAP data was loaded (CAPTable(0).NameNo > 0), a negative result from either CAP
            ' setup ends the load here, before the view, menus and grid are reset.
            If CAPTable(0).NameNo > 0.0# Then
                If DISP_CAPSET(CAPTable(0), CAPMacro(0), CAPMacroCnt) < 0 Then
                    Exit Sub
                End If
                If DRCMAP_CAPSET(CAPTable(0), CAPMacro(0), CAPMacroCnt) < 0 Then
                    Exit Sub
                End If
            End If


            CF_TASK_SET(1, USER_NO, 1)

        End If

        MIN_MAX_SW = 0

        GetValFile(0, "")

        ' REDRAW_LOCK_SW is 1 only while DISP_TF_DT_CALL draws the board. dummySetSw stays 0, so
        ' md alone decides whether drawing happens.
        REDRAW_LOCK_SW = 1

        If md Then
            If dummySetSw = 0 Then
                DISP_TF_DT_CALL(1, 0)
            End If
        End If


        REDRAW_LOCK_SW = 0

        If md Then
            ' PickAll and MapAll run only when md is True.
            m = PickAll()
            MapAll()
        End If

        SigColBlink()

        MIRACLE_1.Timer3.Enabled = True

        ActiveBoardFile.GridValues.LoadSGrid(ActiveFile.Name)
        MIRACLE_1.GRD_SET()
        GRID_SW = 0
        GRID_D_SW = 0
        ' NET_SIG2 is cut to one entry holding NET_SIG. NET_SIG_C is 1 exactly when NET_SIG is not
        ' empty.
        ReDimNetSig2(0, False)
        NET_SIG2(0) = NET_SIG
        '20220124追加

        If NET_SIG = "" Then
            NET_SIG_C = 0
        Else
            NET_SIG_C = 1
        End If

        D_CODE_set()

        ' DO_POIT, DO_MAX_POIT and MAXdo are reset, and DO_REC, DO_F, DO_T and DO_ACT are shrunk
        ' to two entries each, so no earlier board's entries remain.
        DO_POIT = 0
        DO_MAX_POIT = 0

        MAXdo = 1
        ReDim DO_REC(1)
        ReDim DO_F(1)
        ReDim DO_T(1)
        ReDim DO_ACT(1)

        MIRACLE_1.a2(16).Enabled = True
        MIRACLE_1.VisibleFREEMenu()

        BRD_Mrr = 0
        TFDT_UPDATE_SW(0) = 0

        MENU_code = 999

        MENU_NAME_DISP()
        MSG_DISP(999)

        ' On the MENU_code 0 or 208 path no tab was created earlier. In that case a tab is added
        ' for the .PCB path, the board is registered, ExecuteCppSend runs, and the board is
        ' written once through PCB_SAVE mode 1.
        If MIRACLE_1.OpenFileTab.TabPages.Count = 0 Then
            MIRACLE_1.OpenFileTab.TabPages.Insert(0, New TabPage(FileUtility.GetFileName(st)) With {.Name = st})
            Instance().FileManager.Load(New BoardFile(st), Owner, lpt, 0)
            Instance().CommandManager.ExecuteCppSend()

            PCB_SAVE(1, st)

        End If

        CLD_CHECK()
        Cursor.Current = Cursors.Default
        Application.DoEvents()
        work_dw.P1.Focus()

        'formのリサイズがないDWとpWkもリサイズ
        MIRACLE_1.Resizing(False)


        ' work_dw is shown and the graphics panel set up only when CLD initialisation is not in
        ' progress. The work panel and the tab strip are made visible in either case.
        If MIRACLE_1.IsCLDInitializing = False Then
            work_dw.Visible = True
            work_dw.Opacity = 1
            MIRACLE_1.SetGraphicsPanel()
        End If

        work_dw.Disp.SafeDraw = False
        MIRACLE_1.pWk_dw.Visible = True
        MIRACLE_1.OpenFileTab.Visible = True


        ' With PayViewer = 0, the largest X reached by typ 1 and typ 3 records on one layer is
        ' stored in KGXY slot 290. The layer is the first Pcnv entry with attribute 23 whose range
        ' is active and not empty, or else the first entry with attribute 1. A typ 1 record counts
        ' both R(0) and R(2); a typ 3 record counts R(0) + R(2), so one at 40 with R(2) = 5 gives
        ' 45.
        If PayViewer = 0 Then
            Dim maxX As Double = 0
            Dim brdNum As Short
            Dim ConvNum As Integer = 0
            Dim xTbl_dcd As Short
            Dim ix As Integer

            For brdNum = 1 To Pcnv(0).PNo
                If Pcnv(brdNum).L_ZOK = 23 Then
                    ConvNum = Pcnv(brdNum).LNO
                    If TF_IX(ConvNum).flg = 0 Or TF_IX(ConvNum).SP = TF_IX(ConvNum).EP Then ConvNum = 0
                    Exit For
                End If
            Next
            ' When no attribute-23 layer exists, ConvNum is 0 here and TF_IX(0) is the entry
            ' tested.
            If TF_IX(ConvNum).flg = 0 Or TF_IX(ConvNum).SP = TF_IX(ConvNum).EP Then ConvNum = 0

            If ConvNum = 0 Then
                For brdNum = 1 To Pcnv(0).PNo
                    If Pcnv(brdNum).L_ZOK = 1 Then
                        ConvNum = Pcnv(brdNum).LNO
                        Exit For
                    End If
                Next
            End If


            If ConvNum <> 0 Then
                ' An inactive or empty range jumps to Tyaku, and slot 290 receives 0.
                If TF_IX(ConvNum).flg = 0 Or TF_IX(ConvNum).SP = TF_IX(ConvNum).EP Then GoTo Tyaku

                ix = TF_IX(ConvNum).SP
                Do While ix < TF_IX(ConvNum).EP
                    TFDT = TF_DT(ix)
                    If TFDT.flg <> 0 Then
                        If TFDT.IID = 9 Then
                            ix = TFDT.R(0)
                            Continue Do
                        End If

                        If TFDT.typ = 1 Or TFDT.typ = 3 Then
                            xTbl_dcd = TFDT.DCD
                            If TFDT.typ = 1 Then
                                If TFDT.R(0) > maxX Then maxX = TFDT.R(0)
                                If TFDT.R(2) > maxX Then maxX = TFDT.R(2)
                            Else
                                If TFDT.R(0) + TFDT.R(2) > maxX Then maxX = TFDT.R(0) + TFDT.R(2)
                            End If
                        End If
                    End If
                    ix = ix + 1
                Loop
            End If
Tyaku:

            ' Slot 290 keeps only the X value; its Y is always set to 0.
            ActiveBoardFile.Tfix.SetKGXY(290, maxX, 0.0#)
        End If
        Exit Sub


PCB_LOAD_ERR:
        ' Erl gives the last numeric label passed before the failing statement, so 99, 109 and 119
        ' identify the Nets, Netz and Netc loads, and each resumes at the label after its load.
        If Erl() = 99 Then
            Resume MAE_TORIKOOT
        End If
        If Erl() = 109 Then
            Resume MAE_TORIKOOT2
        End If
        If Erl() = 119 Then
            Resume MAE_TORIKOOT3
        End If
        ' Error 53 (file not found) continues with the next statement. Error 76 (path not found)
        ' abandons the load and restores the default cursor.
        If Err.Number = 53 Then Resume Next
        If Err.Number = 76 Then
            Cursor.Current = Cursors.Default
            Exit Sub
        End If
        Resume Next
    End Sub



    ''' <summary>
    ''' 部品にカラーを設定する。
    ''' </summary>
    ''' <param name="Flg">Flgは0</param>
    ''' <remarks></remarks>

    Public Sub MAKE_PartS_COL(ByVal Flg As Short)

        ' Builds PcolTbl, one row per distinct part name BF_IX(R(7)).B_NM_String placed on
        ' TF_IX(270) or (271), with a count per side, a bounding box, a kind in PSYU and a colour.
        ' With Flg = 0, a valid .MNT file beside the board is loaded as it is and nothing is
        ' rebuilt. Otherwise rows come from Mount_SYS.MNT when it is enabled and lists the name,
        ' or are computed. Rows are sorted by name and coloured, and with Flg = 0 they are written
        ' back.
        Dim i, Hx As Integer
        Dim y As Integer
        Dim RGBcol(14) As Long
        Dim zz As Integer
        Dim xx As Long
        Dim z As Integer
        Dim LayNo(1) As Integer
        Dim ix As Long

        Dim ct1, CtR As Integer
        Dim wx1(1) As Single
        Dim wx2(1) As Single
        Dim WXTbl As PARTS_COL_MODULE.PartsCol
        Dim filMNT As FileAccessor
        Dim SP, EP As Long
        Dim PCLstr As String
        Dim PcolTblR() As PARTS_COL_MODULE.PartsCol

        filMNT = New FileAccessor

        On Error GoTo MAKE_PartS_COL_ERR

        ReDim PcolTbl(0)
        PcolTbl(0).Initialize()

        ReDim PcolTblR(0)
        PcolTblR(0).Initialize()

        ' Nothing is built unless bit 64 of PayViewer is set. PcolTbl and PcolTblR are already
        ' reset to a single header row at this point.
        y = PayViewer And 64    '20060907 追加

        If y = 0 Then   '20060907 追加
            Exit Sub
        End If


        ' When both part ranges are empty the sub returns, leaving PcolTbl with only its header.
        If TF_IX(270).SP >= TF_IX(270).EP And _
          TF_IX(271).SP >= TF_IX(271).EP Then
            Exit Sub
        End If

        DsipP_Flg = 0
        LayNo(0) = 0
        LayNo(1) = 0

        ' LayNo(0) and LayNo(1) are the layers with attributes 9 and 19, used for sides 0 and 1. A
        ' value of 0 means the layer was not found, and the box scan is then skipped for that
        ' side.
        For i = 1 To Pcnv(0).PNo
            If Pcnv(i).L_ZOK = 9 Then LayNo(0) = Pcnv(i).LNO
            If Pcnv(i).L_ZOK = 19 Then LayNo(1) = Pcnv(i).LNO
        Next

        If Flg = 0 Then
            PCLstr = ChangeExtention(B_FILE_NAME, "MNT")
            ' The board's .MNT file is used only when it is larger than one record. Record 1 is a
            ' header whose PSYU must be 1 and whose col gives the number of data records, which
            ' are read from record 2 on. A header with any other PSYU causes the file to be
            ' deleted, and the table is rebuilt.
            If FileUtility.GetFileSize(PCLstr, -1) > Len(PcolTbl(0)) Then
                filMNT.Open(PCLstr)
                filMNT.GetData(WXTbl, 1)
                If WXTbl.PSYU <> 1 Then
                    filMNT.Close()
                    FileDelete(PCLstr) '20131115
                Else
                    PcolTbl(0) = WXTbl
                    For Hx = 1 To PcolTbl(0).col
                        ReDim Preserve PcolTbl(Hx)
                        filMNT.GetData(WXTbl, Hx + 1)
                        PcolTbl(Hx) = WXTbl
                    Next
                    filMNT.Close()
                    PcolOnOff = 1   '20130906s
                    Exit Sub
                End If
            End If
        End If

        PCLstr = SYS_DIR & "Mount_SYS.MNT"
        ' The system table is read only when the check box on Mount_In is ticked and the file is
        ' larger than one record. A header whose PSYU is not 1 causes the file to be deleted, and
        ' the sub continues without it.
        If Mount_In.PartCheck1.Checked And FileUtility.GetFileSize(PCLstr, -1) > Len(PcolTblR(0)) Then
            filMNT.Open(PCLstr)
            filMNT.GetData(WXTbl, 1)
            If WXTbl.PSYU <> 1 Then
                filMNT.Close()
                FileDelete(PCLstr) 'PART@COL
            Else
                PcolTblR(0) = WXTbl
                For CtR = 1 To PcolTblR(0).col
                    ReDim Preserve PcolTblR(CtR)
                    filMNT.GetData(WXTbl, CtR + 1)
                    PcolTblR(CtR) = WXTbl

                Next
                filMNT.Close()
            End If
        End If

        Hx = 0

        For z = 270 To 271
            ct1 = z - 270
            ix = TF_IX(z).SP
            Do While ix < TF_IX(z).EP
                '20080118 s                            

                Select Case TF_DT(ix).flg
                    ' Inactive records jump to Libto, the shared step to the next index. Redirect
                    ' records jump to R(0) without stepping.
                    Case 0
                        GoTo Libto
                    Case Else
                        If TF_DT(ix).IID = 9 Then                      'ｼﾝﾎﾞﾙのとき
                            ix = TF_DT(ix).R(0)
                            Continue Do
                        End If
                End Select


                ' Records whose first 15 characters of field text begin with "#" are skipped.
                GETFIELD_TFDT(TF_DT(ix), WW1(0))
                PCLstr = StringUtility.BtoS(WW1(0).c, 15)

                If Left(PCLstr, 1) = "#" Then '20150127

                    GoTo Libto   '20070418ユーティリティーPINを有効に
                End If

                ' R(7) holds the part's BF_IX index; the name read from that entry is the key the
                ' rows are grouped by.
                xx = CLng(TF_DT(ix).R(7))   '20061212

                PCLstr = BF_IX(xx).B_NM_String

                ' Hx is the number of rows built so far. When a name already has a row, only its
                ' count for side ct1 is raised.
                For zz = 1 To Hx                                                '20080806
                    If PCLstr = Trim(PcolTbl(zz).pnm) Then
                        PcolTbl(zz).CNT(ct1) = PcolTbl(zz).CNT(ct1) + 1
                        GoTo Libto
                    End If
                Next

                Hx = Hx + 1
                ReDim Preserve PcolTbl(Hx)
                PcolTbl(Hx).Initialize()

                ' A name found in the system table takes that whole row, including its counts,
                ' box, kind and colour. The box computation below is skipped for it.
                For zz = 1 To PcolTblR(0).col
                    If PCLstr = Trim(PcolTblR(zz).pnm) Then
                        PcolTbl(Hx) = PcolTblR(zz)
                        GoTo Libto
                    End If
                Next

                y = 0
                PcolTbl(Hx).pnm = PCLstr
                PcolTbl(Hx).CNT(ct1) = 1
                PcolTbl(Hx).cmt = ""
                PcolTbl(Hx).DUMY1 = 0
                PcolTbl(Hx).DUMY2 = 0

                ' The box starts inverted, at 9999 for the minimum and -9999 for the maximum, so
                ' the first point found sets both.
                wx1(0) = 9999
                wx1(1) = 9999

                wx2(0) = -9999
                wx2(1) = -9999

                ' Only records on the side's layer shape the box. Typ 1 contributes both end
                ' points (R(0), R(1)) and (R(2), R(3)); typ 3 and 10 extend R(2) around (R(0),
                ' R(1)), so one at (5, 5) with R(2) = 1 gives (4, 4)-(6, 6). A typ 13 record on
                ' any other layer sets y = 1.
                If LayNo(ct1) <> 0 Then
                    SP = BF_IX(xx).SP(ct1)
                    Do While SP < BF_IX(xx).EP(ct1)
                        If BTF_DT(SP).flg <> 0 Then
                            If BTF_DT(SP).L = LayNo(ct1) Then
                                Select Case BTF_DT(SP).typ
                                    Case 1
                                        If BTF_DT(SP).R(0) < wx1(0) Then wx1(0) = BTF_DT(SP).R(0)
                                        If BTF_DT(SP).R(1) < wx1(1) Then wx1(1) = BTF_DT(SP).R(1)
                                        If BTF_DT(SP).R(0) > wx2(0) Then wx2(0) = BTF_DT(SP).R(0)
                                        If BTF_DT(SP).R(1) > wx2(1) Then wx2(1) = BTF_DT(SP).R(1)
                                        If BTF_DT(SP).R(2) < wx1(0) Then wx1(0) = BTF_DT(SP).R(2)
                                        If BTF_DT(SP).R(3) < wx1(1) Then wx1(1) = BTF_DT(SP).R(3)
                                        If BTF_DT(SP).R(2) > wx2(0) Then wx2(0) = BTF_DT(SP).R(2)
                                        If BTF_DT(SP).R(3) > wx2(1) Then wx2(1) = BTF_DT(SP).R(3)
                                    Case 3, 10
                                        If BTF_DT(SP).R(0) - BTF_DT(SP).R(2) < wx1(0) Then wx1(0) = BTF_DT(SP).R(0) - BTF_DT(SP).R(2)
                                        If BTF_DT(SP).R(1) - BTF_DT(SP).R(2) < wx1(1) Then wx1(1) = BTF_DT(SP).R(1) - BTF_DT(SP).R(2)
                                        If BTF_DT(SP).R(0) + BTF_DT(SP).R(2) > wx2(0) Then wx2(0) = BTF_DT(SP).R(0) + BTF_DT(SP).R(2)
                                        If BTF_DT(SP).R(1) + BTF_DT(SP).R(2) > wx2(1) Then wx2(1) = BTF_DT(SP).R(1) + BTF_DT(SP).R(2)
                                End Select
                            Else
                                If BTF_DT(SP).typ = 13 Then y = 1
                            End If
                        End If
                        SP = SP + 1
                    Loop

                End If
                ' When no point was found, the part's own BF_IX extent for this side is used
                ' instead.
                If wx1(0) = 9999 Or wx1(1) = 9999 Then
                    wx1(0) = BF_IX(xx).x1(ct1)
                    wx1(1) = BF_IX(xx).y1(ct1)
                    wx2(0) = BF_IX(xx).x2(ct1)
                    wx2(1) = BF_IX(xx).y2(ct1)
                End If

                ' When both X limits are 0, a default box from (-2, -2) to (2, 2) is stored.
                If wx1(0) = 0 And wx2(0) = 0 Then
                    wx1(0) = -2
                    wx1(1) = -2
                    wx2(0) = 2
                    wx2(1) = 2
                End If

                PcolTbl(Hx).X(0) = wx1(0)
                PcolTbl(Hx).Y(0) = wx1(1)
                PcolTbl(Hx).X(1) = wx2(0)
                PcolTbl(Hx).Y(1) = wx2(1)

                ' PSYU is 0 for parts that had a typ 13 record on another layer, and 1 otherwise.
                If y <> 0 Then                                      '20080709
                    PcolTbl(Hx).PSYU = 0
                Else
                    PcolTbl(Hx).PSYU = 1
                End If
Libto:
                ix = ix + 1
            Loop
        Next

        ' When no row was added the sub returns here. PcolTbl(0).col and PcolOnOff are not set.
        If Hx = 0 Then Exit Sub

        PcolTbl(0).col = Hx
        PcolTbl(0).PSYU = 1   '20080323

        'PcolTblの全て行をPNM辞書順に並べる
        If Hx <> 1 Then
' Sorts by trimmed name in ascending order. Every swap jumps back to SortTop and the scan restarts
' from the first row.
SortTop:
            For ct1 = 1 To Hx - 1
                If Trim(PcolTbl(ct1).pnm) > Trim(PcolTbl(ct1 + 1).pnm) Then
                    WXTbl = PcolTbl(ct1)
                    PcolTbl(ct1) = PcolTbl(ct1 + 1)
                    PcolTbl(ct1 + 1) = WXTbl
                    GoTo SortTop
                End If
            Next
        End If


        ' Fifteen fixed colours are handed out in order to rows whose col is 0. Rows that already
        ' have a colour, for example those copied from the system table, keep it and do not
        ' advance the cycle. The sixteenth uncoloured row gets RGBcol(0) again.
        RGBcol(0) = RGB(255, 0, 0)
        RGBcol(1) = RGB(0, 255, 0)
        RGBcol(2) = RGB(0, 0, 255)
        RGBcol(3) = RGB(0, 255, 255)
        RGBcol(4) = RGB(255, 255, 0)
        RGBcol(5) = RGB(255, 0, 255)

        RGBcol(6) = RGB(0, 0, 128)
        RGBcol(7) = RGB(0, 128, 0)
        RGBcol(8) = RGB(128, 0, 0)
        RGBcol(9) = RGB(0, 128, 128)
        RGBcol(10) = RGB(128, 128, 0)
        RGBcol(11) = RGB(128, 0, 128)

        RGBcol(12) = RGB(0, 128, 255)
        RGBcol(13) = RGB(128, 255, 64)
        RGBcol(14) = RGB(255, 64, 128)

        zz = 0
        For ct1 = 1 To Hx
            If zz > 14 Then zz = 0
            If PcolTbl(ct1).col = 0 Then   '20121106 p-i-n ⇒pmat.iでﾊﾟｯｹｰｼﾞカラーの場合追加
                PcolTbl(ct1).col = RGBcol(zz)
                zz = zz + 1
            End If


        Next

        ' With Flg = 0 the board's .MNT file is replaced by the whole table, header row included,
        ' so the next call with Flg = 0 loads it directly.
        If Flg = 0 Then
            PCLstr = ChangeExtention(B_FILE_NAME, "MNT")
            FileDelete(PCLstr)
            filMNT.PutAllData(PCLstr, PcolTbl)
        End If
        PcolOnOff = 1
        Exit Sub
' Error 53 resumes at the next statement. Any other error shows its text in a message box and then
' also resumes at the next statement.
MAKE_PartS_COL_ERR:  '20070417追加
        If Err.Number = 53 Then
            EP = 0
            Resume Next
        End If
        MsgBox(ErrorToString(), , "MAKE_Parts Error")

        Resume Next

    End Sub

    ''' <summary>
    ''' haba_sw is set to 2 after NEW_DATA_INIT_SUB runs.
    ''' </summary>
    Public Sub NEW_DATA_INIT()
        NEW_DATA_INIT_SUB()
        haba_sw = 2
    End Sub

    ''' <summary>
    ''' Builds a quoted edition title from DATA_BOARD_TYPE 0..5 and appends the resource text for tp
    ''' 1, 2 or 3. Any other board type returns an empty string before tp is considered, and any
    ''' other tp adds nothing.
    ''' </summary>
    Public Function MakeBTMessage(ByVal tp As Short) As String
        Dim BTMessage As String = ""
        Select Case DATA_BOARD_TYPE
            Case 0
                BTMessage = """PELRANO One"""
            Case 1
                BTMessage = """PELRANO Viewer"""
            Case 2
                BTMessage = """PELRANO School"""
            Case 3
                BTMessage = """PELRANO PCB/X/Z"""

            Case 4
                BTMessage = """PELRANO MITS"""

            Case 5
                BTMessage = """PELRANO X Cloud"""

            Case Else
                Return BTMessage
        End Select

        Select Case tp
            Case 1
                BTMessage = BTMessage & ResourcesGetString(9602) '"パターン記録処理" 
            Case 2
                BTMessage = BTMessage & ResourcesGetString(9604) '"ダミー記録処理" 
            Case 3
                BTMessage = BTMessage & ResourcesGetString(9606) '"登録されたパターンの削除・作成を行います"
        End Select

        ' Only for tp = 1 with MODELNO 8 and MODELDL 0 is one more resource line appended.
        If License.MODELNO = 8 And License.MODELDL = 0 And tp = 1 Then
            BTMessage = BTMessage & ResourcesGetString(9603)
        End If

        Return BTMessage
    End Function

    ''' <summary>
    ''' D_code takes the cd of the first DC_TBL row, and the widths are set from it. With an empty
    ''' table both are left unchanged.
    ''' </summary>
    Public Sub D_CODE_set()
        If DC_TBL_MAX() > 0 Then
            D_code = DC_TBL(1).cd
            DCODE_HABA_SET()
        End If
    End Sub

    ''' <summary>
    ''' Queues a line from (x0, y0) to (x1, y1), scaled by POL_XC and POL_YC and converted to whole
    ''' pixels, in the after-draw list under key "MM" with width 2. Only winNO 0 is handled. A
    ''' colour of 0 switches DrawMode to 13 during the call. ForeColor and DrawMode are restored
    ''' afterwards, so x0 = 10 with POL_XC = 2 queues X = 20 and leaves the graphics settings as
    ''' they were.
    ''' </summary>
    Public Sub DLINE(ByRef x0 As Single, ByRef y0 As Single, ByRef x1 As Single, ByRef y1 As Single, ByRef Lcol As Integer, ByRef winNO As Short)
        Dim wCol As Integer
        Dim pt(1) As Point
        wCol = work_dw.P1Graphics.ForeColor

        If winNO = 0 Then                  '20100728 追加
            Dim md1 As Integer = work_dw.P1Graphics.DrawMode
            If Lcol = 0 Then work_dw.P1Graphics.DrawMode = 13      '20110323追加
            pt(0).X = POL_XC * x0
            pt(0).Y = POL_YC * y0
            pt(1).X = POL_XC * x1
            pt(1).Y = POL_YC * y1
            work_dw.P1Graphics.ForeColor = Lcol
            work_dw.Disp.AfterDraw.AddLines("MM", pt(0).X, pt(0).Y, pt(1).X, pt(1).Y, Lcol, 2)
            work_dw.P1Graphics.DrawMode = md1
        End If
        work_dw.P1Graphics.ForeColor = wCol

    End Sub
    ''' <summary>
    ''' Moves (X, Y) onto a key point of the record in TFDT when it lies within kousa on both axes,
    ''' and then sets RT to 1. With no hit, X, Y and RT are left unchanged. Typ 1 and 9 try the
    ''' start and then, for RID 1 or 4, the end; typ 5 tries both ends; typ 2 pads use the
    ''' nine-point search below; typ 17 parts go to TAN_CHK.
    ''' </summary>
    Private Sub KYUSYU_POINT(ByRef X As Single, ByRef Y As Single, _
                     ByRef kousa As Single, ByRef RT As Short)

        Dim KASU, k As Short
        Dim L As Double
        Dim COSS, SINN, DX, DY As Single
        Dim DABU_R, DABU_S As Double
        Dim X0, Y0 As Double

        ' Any failing statement is skipped and the sub carries on.
        On Error Resume Next

        DABU_R = TFDT.R(0)
        DABU_S = TFDT.R(1)

        DX = Math.Abs(X - DABU_R)
        DY = Math.Abs(Y - DABU_S)

        Select Case TFDT.typ
            Case 1, 9
                If DX < kousa And DY < kousa Then
                    X = CSng(DABU_R)
                    Y = CSng(DABU_S)
                    RT = 1
                    Exit Sub
                End If

                DABU_R = TFDT.R(2)
                DABU_S = TFDT.R(3)

                ' The end point of a typ 1 or 9 record is tried only when RID is 1 or 4.
                If TFDT.RID = 1 Or TFDT.RID = 4 Then
                    DX = Math.Abs(X - DABU_R)
                    DY = Math.Abs(Y - DABU_S)
                    If DX < kousa And DY < kousa Then
                        X = CSng(DABU_R)
                        Y = CSng(DABU_S)
                        RT = 1
                    End If
                End If
            Case 5
                If DX < kousa And DY < kousa Then
                    X = CSng(DABU_R)
                    Y = CSng(DABU_S)
                    RT = 1
                    Exit Sub
                End If

                DABU_R = TFDT.R(2)
                DABU_S = TFDT.R(3)
                DX = Math.Abs(X - DABU_R)
                DY = Math.Abs(Y - DABU_S)
                If DX < kousa And DY < kousa Then
                    X = CSng(DABU_R)
                    Y = CSng(DABU_S)
                    RT = 1
                End If
            Case 3, 6, 10, 11, 12, 13
                If DX < kousa And DY < kousa Then
                    X = CSng(DABU_R)
                    Y = CSng(DABU_S)
                    RT = 1
                End If
            Case 2
                If TFDT.L <> 272 Then
                    ' Off layer 272, the pad's DC_TBL row is found by scanning 1..DC_TBL(0).cd. A
                    ' row with typ Mod 16 = 1 gets the nine-point search; any other shape tests
                    ' only the centre.
                    For KASU = 1 To DC_TBL(0).cd
                        If DC_TBL(KASU).cd = TFDT.DCD Then
                            If (DC_TBL(KASU).typ Mod 16) = 1 Then
                                X0 = DC_TBL(KASU).R(0)
                                Y0 = DC_TBL(KASU).R(1)

                                ' L holds the smallest |dx| + |dy| found so far, with 0 meaning
                                ' none yet. The nine candidates are the centre plus the corners
                                ' and edge midpoints, at half of X0 and Y0 from the centre. For a
                                ' 2 × 1 pad at (10, 10), a cursor at (11.05, 10.45) and kousa 0.1,
                                ' the top-right corner (11, 10.5) is within range with L = 0.1.
                                ' Each hit moves X and Y, so later candidates are measured from
                                ' the new position.
                                L = 0

                                For k = 0 To 8
                                    Select Case k
                                        Case 0
                                            If DX < kousa And DY < kousa Then
                                                If DX + DY < L Or L = 0 Then
                                                    L = DX + DY
                                                    X = CSng(DABU_R)
                                                    Y = CSng(DABU_S)
                                                    RT = 1
                                                End If
                                            End If

                                        Case 1
                                            If Math.Abs(X - (DABU_R - (X0 / 2))) < kousa And Math.Abs(Y - (DABU_S + (Y0 / 2))) < kousa Then
                                                If (Math.Abs(X - (DABU_R - (X0 / 2))) + Math.Abs(Y - (DABU_S + (Y0 / 2)))) < L Or L = 0 Then
                                                    L = Math.Abs(X - (DABU_R - (X0 / 2))) + Math.Abs(Y - (DABU_S + (Y0 / 2)))
                                                    X = CSng(DABU_R - (X0 / 2))
                                                    Y = CSng(DABU_S + (Y0 / 2))
                                                    RT = 1
                                                End If
                                            End If

                                        Case 2
                                            If Math.Abs(X - (DABU_R)) < kousa And Math.Abs(Y - (DABU_S + (Y0 / 2))) < kousa Then
                                                If (Math.Abs(X - (DABU_R)) + Math.Abs(Y - (DABU_S + (Y0 / 2)))) < L Or L = 0 Then
                                                    L = Math.Abs(X - (DABU_R)) + Math.Abs(Y - (DABU_S + (Y0 / 2)))
                                                    X = CSng(DABU_R)
                                                    Y = CSng(DABU_S + (Y0 / 2))
                                                    RT = 1
                                                End If
                                            End If

                                        Case 3
                                            If Math.Abs(X - (DABU_R + (X0 / 2))) < kousa And Math.Abs(Y - (DABU_S + (Y0 / 2))) < kousa Then
                                                If (Math.Abs(X - (DABU_R + (X0 / 2))) + Math.Abs(Y - (DABU_S + (Y0 / 2)))) < L Or L = 0 Then
                                                    L = Math.Abs(X - (DABU_R + (X0 / 2))) + Math.Abs(Y - (DABU_S + (Y0 / 2)))
                                                    X = CSng(DABU_R + (X0 / 2))
                                                    Y = CSng(DABU_S + (Y0 / 2))
                                                    RT = 1
                                                End If
                                            End If

                                        Case 4
                                            If Math.Abs(X - (DABU_R - (X0 / 2))) < kousa And Math.Abs(Y - (DABU_S)) < kousa Then
                                                If (Math.Abs(X - (DABU_R - (X0 / 2))) + Math.Abs(Y - (DABU_S))) < L Or L = 0 Then
                                                    L = Math.Abs(X - (DABU_R - (X0 / 2))) + Math.Abs(Y - (DABU_S))
                                                    X = CSng(DABU_R - (X0 / 2))
                                                    Y = CSng(DABU_S)
                                                    RT = 1
                                                End If
                                            End If

                                        Case 5
                                            If Math.Abs(X - (DABU_R + (X0 / 2))) < kousa And Math.Abs(Y - (DABU_S)) < kousa Then
                                                If (Math.Abs(X - (DABU_R + (X0 / 2))) + Math.Abs(Y - (DABU_S))) < L Or L = 0 Then
                                                    L = Math.Abs(X - (DABU_R + (X0 / 2))) + Math.Abs(Y - (DABU_S))
                                                    X = CSng(DABU_R + (X0 / 2))
                                                    Y = CSng(DABU_S)
                                                    RT = 1
                                                End If
                                            End If

                                        Case 6
                                            If Math.Abs(X - (DABU_R - (X0 / 2))) < kousa And Math.Abs(Y - (DABU_S - (Y0 / 2))) < kousa Then
                                                If (Math.Abs(X - (DABU_R - (X0 / 2))) + Math.Abs(Y - (DABU_S - (Y0 / 2)))) < L Or L = 0 Then
                                                    L = Math.Abs(X - (DABU_R - (X0 / 2))) + Math.Abs(Y - (DABU_S - (Y0 / 2)))
                                                    X = CSng(DABU_R - (X0 / 2))
                                                    Y = CSng(DABU_S - (Y0 / 2))
                                                    RT = 1
                                                End If
                                            End If

                                        Case 7

                                            If Math.Abs(X - (DABU_R)) < kousa And Math.Abs(Y - (DABU_S - (Y0 / 2))) < kousa Then
                                                If (Math.Abs(X - (DABU_R)) + Math.Abs(Y - (DABU_S - (Y0 / 2)))) < L Or L = 0 Then
                                                    L = Math.Abs(X - (DABU_R)) + Math.Abs(Y - (DABU_S - (Y0 / 2)))
                                                    X = CSng(DABU_R)
                                                    Y = CSng(DABU_S - (Y0 / 2))
                                                    RT = 1
                                                End If
                                            End If

                                        Case Else

                                            If Math.Abs(X - (DABU_R + (X0 / 2))) < kousa And Math.Abs(Y - (DABU_S - (Y0 / 2))) < kousa Then
                                                If (Math.Abs(X - (DABU_R + (X0 / 2))) + Math.Abs(Y - (DABU_S - (Y0 / 2)))) < L Or L = 0 Then
                                                    L = Math.Abs(X - (DABU_R + (X0 / 2))) + Math.Abs(Y - (DABU_S - (Y0 / 2)))
                                                    X = CSng(DABU_R + (X0 / 2))
                                                    Y = CSng(DABU_S - (Y0 / 2))
                                                    RT = 1
                                                End If
                                            End If
                                    End Select
                                Next
                                ' After the rectangle search the sub returns whether or not a
                                ' point was found.
                                Exit Sub
                            Else
                                If DX < kousa And DY < kousa Then
                                    X = CSng(DABU_R)
                                    Y = CSng(DABU_S)
                                    RT = 1
                                    Exit Sub
                                End If
                                Exit Sub
                            End If
                        End If
                    Next KASU
                Else
                    ' On layer 272 only the pad centre is tried.
                    If DX < kousa And DY < kousa Then
                        X = CSng(DABU_R)
                        Y = CSng(DABU_S)
                        RT = 1
                    End If
                End If

            ' A part is tested through its sub-records. The part's angle R(2) is passed as a sine
            ' and cosine, and its origin R(0), R(1) as the translation.
            Case 17
                SINN = Math.Sin(TFDT.R(2))
                COSS = Math.Cos(TFDT.R(2))
                TAN_CHK(X, Y, kousa, RT, DABU_R, DABU_S, COSS, SINN)

        End Select

    End Sub
    ''' <summary>
    ''' Tests the sub-records of the part in TFDT after rotating them by (COSS, SINN) and moving
    ''' them to (x0, y0). For example, a pin at (1, 0) on a part at (10, 10) rotated 90° lands at
    ''' (10, 11). A typ 13 hit ends the sub. Typ 2 pads use the nine-point search only when the part
    ''' sits at a right angle (sine or cosine below 0.00001) and the pad is not on layer 272. Range
    ''' 0 is used for parts on layer 270, range 1 otherwise.
    ''' </summary>
    Private Sub TAN_CHK(ByRef X As Single, ByRef Y As Single, _
               ByRef kousa As Single, ByRef RT As Short, ByRef x0 As Double, ByRef y0 As Double, _
               ByRef COSS As Single, ByRef SINN As Single)

        Dim KASU, k As Short

        Dim L As Double
        Dim DX, DY As Single
        Dim XX, YY As Double
        Dim XS, YS As Double
        Dim SP, EP As Single

        If TFDT.L = 270 Then
            SP = BF_IX(CInt(TFDT.R(7))).SP(0)
            EP = BF_IX(CInt(TFDT.R(7))).EP(0)
        Else
            SP = BF_IX(CInt(TFDT.R(7))).SP(1)
            EP = BF_IX(CInt(TFDT.R(7))).EP(1)
        End If

        ' An empty sub-range returns at once. Otherwise the GoTo loop below runs for each index up
        ' to EP - 1.
        If SP = EP Then Exit Sub
' Each pass reads the next sub-record into BTFDT and returns here while SP is below EP.
Again:
        BTFDT = BTF_DT(SP)
        If BTFDT.typ = 13 Then
            XX = (BTFDT.R(0) * COSS) - (BTFDT.R(1) * SINN) + x0
            YY = (BTFDT.R(0) * SINN) + (BTFDT.R(1) * COSS) + y0
            DX = Math.Abs(X - XX)
            DY = Math.Abs(Y - YY)
            If DX < kousa And DY < kousa Then
                X = CSng(XX)
                Y = CSng(YY)
                RT = 1
                Exit Sub
            End If
        ElseIf BTFDT.typ = 2 Then
            XX = (BTFDT.R(0) * COSS) - (BTFDT.R(1) * SINN) + x0
            YY = (BTFDT.R(0) * SINN) + (BTFDT.R(1) * COSS) + y0

            DX = Math.Abs(X - XX)
            DY = Math.Abs(Y - YY)
            If BTFDT.L <> 272 And (Math.Abs(SINN) < 0.00001 Or Math.Abs(COSS) < 0.00001) Then
                For KASU = 1 To DC_TBL(0).cd
                    If DC_TBL(KASU).cd = BTFDT.DCD Then
                        If (DC_TBL(KASU).typ Mod 16) = 1 Then
                            ' With the sine near 0 (0° or 180°) the pad keeps its X and Y sizes.
                            ' At 90° or 270° the two sizes are exchanged.
                            If Math.Abs(SINN) < 0.00001 Then
                                XS = DC_TBL(KASU).R(0)
                                YS = DC_TBL(KASU).R(1)
                            Else
                                XS = DC_TBL(KASU).R(1)
                                YS = DC_TBL(KASU).R(0)
                            End If

                            L = 0

                            For k = 0 To 8
                                Select Case k
                                    Case 0
                                        If DX < kousa And DY < kousa Then
                                            If DX + DY < L Or L = 0 Then
                                                L = DX + DY
                                                X = CSng(XX)
                                                Y = CSng(YY)
                                                RT = 1
                                            End If
                                        End If

                                    Case 1
                                        If Math.Abs(X - (XX - (XS / 2))) < kousa And Math.Abs(Y - (YY + (YS / 2))) < kousa Then
                                            If (Math.Abs(X - (XX - (XS / 2))) + Math.Abs(Y - (YY + (YS / 2)))) < L Or L = 0 Then
                                                L = Math.Abs(X - (XX - (XS / 2))) + Math.Abs(Y - (YY + (YS / 2)))
                                                X = CSng(XX - (XS / 2))
                                                Y = CSng(YY + (YS / 2))
                                                RT = 1
                                            End If
                                        End If

                                    Case 2
                                        If Math.Abs(X - (XX)) < kousa And Math.Abs(Y - (YY + (YS / 2))) < kousa Then
                                            If (Math.Abs(X - (XX)) + Math.Abs(Y - (YY + (YS / 2)))) < L Or L = 0 Then
                                                L = Math.Abs(X - (XX)) + Math.Abs(Y - (YY + (YS / 2)))
                                                X = CSng(XX)
                                                Y = CSng(YY + (YS / 2))
                                                RT = 1
                                            End If
                                        End If

                                    Case 3
                                        If Math.Abs(X - (XX + (XS / 2))) < kousa And Math.Abs(Y - (YY + (YS / 2))) < kousa Then
                                            If (Math.Abs(X - (XX + (XS / 2))) + Math.Abs(Y - (YY + (YS / 2)))) < L Or L = 0 Then
                                                L = Math.Abs(X - (XX + (XS / 2))) + Math.Abs(Y - (YY + (YS / 2)))
                                                X = CSng(XX + (XS / 2))
                                                Y = CSng(YY + (YS / 2))
                                                RT = 1
                                            End If
                                        End If

                                    Case 4
                                        If Math.Abs(X - (XX - (XS / 2))) < kousa And Math.Abs(Y - (YY)) < kousa Then
                                            If (Math.Abs(X - (XX - (XS / 2))) + Math.Abs(Y - (YY))) < L Or L = 0 Then
                                                L = Math.Abs(X - (XX - (XS / 2))) + Math.Abs(Y - (YY))
                                                X = CSng(XX - (XS / 2))
                                                Y = CSng(YY)
                                                RT = 1
                                            End If
                                        End If

                                    Case 5
                                        If Math.Abs(X - (XX + (XS / 2))) < kousa And Math.Abs(Y - (YY)) < kousa Then
                                            If (Math.Abs(X - (XX + (XS / 2))) + Math.Abs(Y - (YY))) < L Or L = 0 Then
                                                L = Math.Abs(X - (XX + (XS / 2))) + Math.Abs(Y - (YY))
                                                X = CSng(XX + (XS / 2))
                                                Y = CSng(YY)
                                                RT = 1
                                            End If
                                        End If

                                    Case 6
                                        If Math.Abs(X - (XX - (XS / 2))) < kousa And Math.Abs(Y - (YY - (YS / 2))) < kousa Then
                                            If (Math.Abs(X - (XX - (XS / 2))) + Math.Abs(Y - (YY - (YS / 2)))) < L Or L = 0 Then
                                                L = Math.Abs(X - (XX - (XS / 2))) + Math.Abs(Y - (YY - (YS / 2)))
                                                X = CSng(XX - (XS / 2))
                                                Y = CSng(YY - (YS / 2))
                                                RT = 1
                                            End If
                                        End If

                                    Case 7
                                        If Math.Abs(X - (XX)) < kousa And Math.Abs(Y - (YY - (YS / 2))) < kousa Then
                                            If (Math.Abs(X - (XX)) + Math.Abs(Y - (YY - (YS / 2)))) < L Or L = 0 Then
                                                L = Math.Abs(X - (XX)) + Math.Abs(Y - (YY - (YS / 2)))
                                                X = CSng(XX)
                                                Y = CSng(YY - (YS / 2))
                                                RT = 1
                                            End If
                                        End If

                                    Case Else
                                        If Math.Abs(X - (XX + (XS / 2))) < kousa And Math.Abs(Y - (YY - (YS / 2))) < kousa Then
                                            If (Math.Abs(X - (XX + (XS / 2))) + Math.Abs(Y - (YY - (YS / 2)))) < L Or L = 0 Then
                                                L = Math.Abs(X - (XX + (XS / 2))) + Math.Abs(Y - (YY - (YS / 2)))
                                                X = CSng(XX + (XS / 2))
                                                Y = CSng(YY - (YS / 2))
                                                RT = 1
                                            End If
                                        End If

                                End Select
                            Next
                            ' With the rectangle handled, the DC_TBL search stops and the scan
                            ' moves to the next sub-record, keeping any snap already made. Unlike
                            ' a typ 13 hit, this does not end the sub, so a later sub-record is
                            ' measured from the moved point.
                            Exit For
                        End If
                        ' A pad of another shape tries only its centre, and a hit ends the sub.
                        If DX < kousa And DY < kousa Then
                            X = CSng(XX)
                            Y = CSng(YY)
                            RT = 1
                            Exit Sub
                        End If
                        Exit For
                    End If
                Next
            Else
                If DX < kousa And DY < kousa Then
                    X = CSng(XX)
                    Y = CSng(YY)
                    RT = 1
                End If
            End If
        End If

        SP = SP + 1
        If SP < EP Then GoTo Again

    End Sub

    ''' <summary>
    ''' Snaps (X, Y) to nearby geometry and sets RT to 1 on success. RT is never cleared here, so
    ''' the caller must reset it beforehand. A pick box of ±kousa around the point is sent to
    ''' CppPickPck. The record chain of each hit is passed through KYUSYU_POINT until one snaps, and
    ''' the snapped point is remembered in the static variables.
    ''' </summary>
    Public Sub KYUSYU_PRC(ByRef X As Single, ByRef Y As Single, ByRef FM As Short, ByRef RT As Short)
        Dim p As Single
        Dim j As Short
        Dim PSEKC As Single
        Dim kousa As Single

        Dim H1_TBL() As RP0_TBL_MODULE.RP0_TBL
        Dim Koro As Single
        Dim pick_n As Integer
        Dim pick_cnt As Integer
        Static Fg As Short '20100627
        Static BeforeXorg As Single
        Static BeforeYorg As Single
        ' The tolerance scales a dot size by SYS_PARA(5): for example, DOT1_SIZE 3 with
        ' SYS_PARA(5) = 0.01 gives kousa = 0.03. A non-zero FM uses DOT1_SIZE_ZM instead.
        If FM = 0 Then
            kousa = DOT1_SIZE * SYS_PARA(5)
        Else
            kousa = DOT1_SIZE_ZM * SYS_PARA(5)
        End If

        ' While the cursor stays within kousa of the last snapped point, that point is returned at
        ' once and no pick is made.
        If Fg = 1 Then
            If Math.Abs(X - BeforeXorg) < kousa And Math.Abs(Y - BeforeYorg) < kousa Then
                RT = 1
                X = BeforeXorg
                Y = BeforeYorg
                Exit Sub
            End If
        End If


        'fmcodとBDが交わるところあった場合
        PIC_P.s(0) = 1
        ' The pick request carries fixed values in s(0)..s(5), and the box corners (X - kousa, Y -
        ' kousa) and (X + kousa, Y + kousa) in XY.
        PIC_P.s(1) = 0

        PIC_P.s(2) = 1
        PIC_P.s(3) = -1

        PIC_P.s(4) = -1
        PIC_P.s(5) = 0

        PIC_P.XY(0) = X - kousa
        PIC_P.XY(1) = Y - kousa

        PIC_P.XY(2) = X + kousa
        PIC_P.XY(3) = Y + kousa

        ' TYP(0)..TYP(11) receive the character codes of the twelve characters of TypeStr, and
        ' TYP(12) = 0 closes the list.
        Dim TypeStr As String = "123469ABCDHZ"
        For j = 0 To 11
            PIC_P.TYP(j) = Asc(Mid(TypeStr, j + 1, 1))
        Next

        PIC_P.TYP(12) = 0
        pick_n = Instance().CppFacade.CppPickPck(PIC_P)

        If pick_n > 0 Then

            'サーチが発見されたら座標を得て
            'なければEXITする
            ReDim H1_TBL(pick_n - 1)

            ' H1_TBL is sized to the hit count before PICK_GET fills it.
            PICK_GET(H1_TBL, Koro, pick_cnt)

            ' p(1) of each hit is a TF_DT index. The walk follows redirects and continues through
            ' the following records until one with RID 1 or 4 has been checked.
            For p = 0 To pick_n - 1
                PSEKC = H1_TBL(p).p(1)
                Do
                    TFDT = TF_DT(PSEKC)
                    If TFDT.flg = 1 Then
                        If TFDT.IID = 9 Then
                            PSEKC = TFDT.R(0)
                            Continue Do
                        End If
                        '頑張ってORG処理
                        KYUSYU_POINT(X, Y, kousa, RT)
                        If RT = 1 Then
                            Fg = 1
                            BeforeXorg = X
                            BeforeYorg = Y
                            Exit Sub
                        End If
                    End If
                    If TFDT.RID = 1 Or TFDT.RID = 4 Then
                        Exit Do
                    End If
                    PSEKC = PSEKC + 1
                Loop

            Next
        End If
        ' Without a snap, the stored point is forgotten, so the next call performs a full pick.
        Fg = 0

    End Sub

    ''' <summary>
    ''' Limits (X, Y) to the nearest of eight directions from the start point of MLINE(BB). When the
    ''' smaller offset is under 0.57735 (tan 30°) of the larger, the move becomes horizontal or
    ''' vertical; otherwise it becomes the 45° diagonal sized by the larger offset. From (0, 0), a
    ''' cursor at (10, 3) becomes (10, 0) and one at (10, 7) becomes (10, 10).
    ''' </summary>
    Public Sub HOUKO_8_PRC(ByRef X As Single, ByRef Y As Single)
        Dim DX, DY As Single

        ' Nothing changes unless SL_SW is at least 3 and BB is non-zero.
        If SL_SW < 3 Then Exit Sub
        If BB = 0 Then Exit Sub
        '４５度変換

        DX = X - MLINE(CInt(BB)).x1
        DY = Y - MLINE(CInt(BB)).y1

        ' DX + DY = 0 leaves the point as it is. This covers a zero offset and also exact
        ' anti-diagonals such as (5, -5), which already lie at 45°.
        If DX + DY = 0 Then Exit Sub

        If Math.Abs(DX) > Math.Abs(DY) Then
            If Math.Abs(DY / DX) < 0.57735 Then
                DY = 0
            Else
                DY = Math.Abs(DX) * Math.Sign(DY)
            End If
        Else
            If Math.Abs(DX / DY) < 0.57735 Then
                DX = 0
            Else
                DX = Math.Abs(DY) * Math.Sign(DX)
            End If
        End If

        X = MLINE(CInt(BB)).x1 + DX
        Y = MLINE(CInt(BB)).y1 + DY
    End Sub
    '20210621 修正
    Public Sub Setting_ViewBtn(ByVal No As Integer, ByVal OnOff As Byte)
        ' Parameters: No:ボタン配列No, OnOff:オン＝１ Or オフ＝0
        '---------------------------------------------------------
        ' 目的      : ボタンカラー設定
        '
        ' 変更履歴  : 2008/06/26 新規作成
        '---------------------------------------------------------
        If No < 0 Or No > yoko_sw_maxno Then Exit Sub

        ' Buttons outside 0..yoko_sw_maxno were rejected above. An OnOff value other than 0 or 1
        ' changes nothing.
        Select Case OnOff
            Case 0
                MIRACLE_1.sou(CShort(No)).ForeColor = Color.Black
                MIRACLE_1.sou(CShort(No)).Checked = False
                MIRACLE_1.sou(CShort(No)).BackColor = Color.Silver
                '
            Case 1
                MIRACLE_1.sou(CShort(No)).ForeColor = Color.Red
                MIRACLE_1.sou(CShort(No)).Checked = True
                MIRACLE_1.sou(CShort(No)).BackColor = Color.LemonChiffon
        End Select
    End Sub

    ''' <summary>
    ''' Shows the two colour swatches of button No and labels it. Black is used when
    ''' SOU_DISP_NO(Lay) is 0, and the palette colours SOU_L_COL(Lay) and SOU_F_COL(Lay) when it is
    ''' 1; any other value leaves the swatch colours as they were.
    ''' </summary>
    Public Sub Setting_ViewCol(ByVal No As Integer, ByVal Lay As Integer)
        ' Parameters: No:ボタン配列No, Lay:SOU_BACK_COL(Lay）の（Lay）
        '---------------------------------------------------------
        ' 目的      : 層色表示設定
        '
        ' 変更履歴  : 2008/06/26 新規作成
        '---------------------------------------------------------
        If No < 0 Or No > yoko_sw_maxno Then Exit Sub

        '層表示色 + コピー
        MIRACLE_1.L_COL(CShort(No)).Visible = True
        MIRACLE_1.F_COL(CShort(No)).Visible = True
        ' SOU_DISP_NO of 1 uses the palette entries converted through PaletteRGB and
        ' ColorTranslator.FromOle.
        Select Case SOU_DISP_NO(Lay)
            Case 0
                MIRACLE_1.L_COL(CShort(No)).BackColor = Color.Black
                MIRACLE_1.F_COL(CShort(No)).BackColor = Color.Black

            Case 1
                MIRACLE_1.L_COL(CShort(No)).BackColor = ColorTranslator.FromOle(UpgradeUtility.PaletteRGB(SOU_L_COL(Lay)))
                MIRACLE_1.F_COL(CShort(No)).BackColor = ColorTranslator.FromOle(UpgradeUtility.PaletteRGB(SOU_F_COL(Lay)))
        End Select

        '層名称
        MIRACLE_1.sou(CShort(No)).Text = GetLayerNameBI(CShort(No))
        MIRACLE_1.sou(CShort(No)).Visible = True

    End Sub

    ''' <summary>
    ''' With mode other than 1, rebuilds the layer buttons from TF_IX entries 1..255. Each active
    ''' layer becomes slot SZ named "index:attribute name", and only slots between TOP_SOU_NO and
    ''' TOP_SOU_NO + yoko_sw_maxno are painted. With mode 1, it only gives active layers with
    ''' attribute 0 an attribute and a colour.
    ''' </summary>
    Public Sub LAY_COL_NAME_SET(ByRef mode As Short)
        Dim i As Short
        Dim zok_col As Short
        Dim zok_col2 As Integer
        Dim SZ As Integer
        Dim no As Integer

        Dim tmpTop_sou_no As Short

        ' Layout is suspended for the whole rebuild and resumed at the end.
        MIRACLE_1.SuspendLayout()

        TOP_SOU_NO = CShort(MIRACLE_1.vs1.Value)


        '------------------------------------------------------------    
        '層表示ボタンのテキスト、背景色に設定
        '------------------------------------------------------------
        zok_col = 9
        ' Every button is first switched off and shown as unselected.
        If mode <> 1 Then
            For no = 0 To yoko_sw_maxno
                '全レイヤーボタン非表示にする
                Setting_ViewBtn(no, 0)
            Next

            ' The position of the active layer is saved, so its button can be highlighted again
            ' after the rebuild.
            For no = 1 To SOU_NO_MAX
                If SOU_NO_TOU(no) = ACT_SOU_NO Then
                    tmpTop_sou_no = CShort(no)   '元々のACT_SOU_NOを一時退避させる
                    Exit For
                End If
            Next

            'ファイルから層生成の時
            SZ = 0
            SOU_NO_MAX = 0
            zok_col2 = 9
            For i = 1 To 255
                If TF_IX(i).flg = 1 Then
                    If TF_IX(i).L_ZOK > 0 Then
                        SZ = SZ + 1

                        ACT_SOU_NAME(SZ) = CStr(i) & ":" & Instance().Atr.LayerName(TF_IX(i).L_ZOK)
                        SOU_NO_TOU(SZ) = i
                        If TF_IX(i).L_COL = 0 Then
                            ActiveBoardFile.Tfix.SetL_COL(i, QBColor(zok_col))
                            ActiveBoardFile.Tfix.SetF_COL(i, QBColor(zok_col))
                            zok_col = zok_col + 1
                            If zok_col > 14 Then zok_col = 9
                        End If
                        SOU_L_COL(SZ) = TF_IX(i).L_COL
                        SOU_F_COL(SZ) = TF_IX(i).F_COL
                        ' KASI Xor 1 inverts a 0/1 flag: KASI 0 gives a display value of 1.
                        SOU_DISP_NO(SZ) = CShort(TF_IX(i).KASI Xor 1)
                        '
                        If SZ >= TOP_SOU_NO And SZ <= CShort(TOP_SOU_NO + yoko_sw_maxno) Then
                            no = SZ - TOP_SOU_NO
                            Setting_ViewCol(no, SZ)
                        End If
                    Else
                        ' An active layer with attribute 0 receives its slot number as attribute
                        ' and the next colour of the cycle. zok_col2 starts at 9 and is raised
                        ' before use, so the first such layer gets QBColor(10).
                        SZ = SZ + 1
                        '
                        ACT_SOU_NAME(SZ) = CStr(i) & ":" & Instance().Atr.LayerName(SZ)
                        SOU_NO_TOU(SZ) = i

                        ActiveBoardFile.Tfix.SetL_ZOK(i, CShort(SZ))
                        zok_col2 = zok_col2 + 1
                        If zok_col2 > 14 Then zok_col2 = 9
                        ActiveBoardFile.Tfix.SetL_COL(i, QBColor(zok_col2))
                        ActiveBoardFile.Tfix.SetF_COL(i, QBColor(zok_col2))

                        SOU_L_COL(SZ) = QBColor(zok_col2)
                        SOU_F_COL(SZ) = QBColor(zok_col2)

                        If SZ >= TOP_SOU_NO And SZ <= CShort(TOP_SOU_NO + yoko_sw_maxno) Then
                            no = SZ - TOP_SOU_NO
                            Setting_ViewCol(no, SZ)
                        End If

                    End If


                End If
            Next
            SOU_NO_MAX = CShort(SZ)
            ' With fewer layers than buttons, buttons SOU_NO_MAX..yoko_sw_maxno are hidden and
            ' emptied, and the scrollbar is hidden.
            If SOU_NO_MAX < yoko_sw_maxno + 1 Then
                For no = yoko_sw_maxno + 1 To SOU_NO_MAX + 1 Step -1
                    '表示数より少ないときはコピーボタン、ラベル、層名称ボタンを非表示はみ出た分を
                    '同時にスクロールバーも非表示
                    MIRACLE_1.L_COL(CShort(no - 1)).Visible = False
                    MIRACLE_1.F_COL(CShort(no - 1)).Visible = False
                    MIRACLE_1.sou(CShort(no - 1)).Text = ""
                Next
                MIRACLE_1.vs1.Visible = False
            Else
                MIRACLE_1.vs1.Visible = True
                If ACT_SOU_NO = 0 Then TOP_SOU_SET()

                ' A scrollbar's highest reachable Value is Maximum - LargeChange + 1, so this
                ' setting makes the top slot range over 1..SOU_NO_MAX - yoko_sw_maxno.
                MIRACLE_1.vs1.Maximum = CShort(SOU_NO_MAX - yoko_sw_maxno) + MIRACLE_1.vs1.LargeChange - 1
                MIRACLE_1.vs1.Value = TOP_SOU_NO
            End If
            ' When no valid layer is active, the first active layer becomes active and button 0 is
            ' highlighted. Otherwise the saved position is shifted by the new top, and that button
            ' is highlighted if it is on screen.
            TOP_SOU_NO = CShort(MIRACLE_1.vs1.Value)

            '一時退避させていたACT_SOU_NOを元に戻す
            If SOU_NO_MAX > 0 And ACT_SOU_NO < 1 Then
                ACT_SOU_NO = 1
                TOP_SOU_SET()
                ACT_NO_DISP_POS_SET(ACT_SOU_NO, ACTNO_DPOS)
                Setting_ViewBtn(0, 1)
            Else
                no = CShort(tmpTop_sou_no - TOP_SOU_NO)
                If no >= 0 And no <= yoko_sw_maxno Then
                    Setting_ViewBtn(no, 1)
                End If
            End If

        Else

            'レイヤー追加時
            SZ = 0
            ' Here the colour cycle starts at 8 and is raised before use, so the first layer gets
            ' QBColor(9). Attribute numbers wrap from 13 back to 1.
            zok_col2 = 8

            For i = 1 To 255
                If TF_IX(i).flg = 1 Then
                    If TF_IX(i).L_ZOK = 0 Then
                        SZ = SZ + 1
                        If SZ > 13 Then SZ = 1
                        ActiveBoardFile.Tfix.SetL_ZOK(i, CShort(SZ))
                        zok_col2 = zok_col2 + 1
                        If zok_col2 > 14 Then zok_col2 = 9
                        ActiveBoardFile.Tfix.SetL_COL(i, QBColor(zok_col2))
                        ActiveBoardFile.Tfix.SetF_COL(i, QBColor(zok_col2))
                    End If
                End If
            Next i
        End If
        MIRACLE_1.ResumeLayout()

    End Sub

    ''' <summary>
    ''' ACT_SOU_NO becomes the lowest active TF_IX index in 1..255. When no layer is active it keeps
    ''' its value.
    ''' </summary>
    Public Sub TOP_SOU_SET()
        Dim Pp As Short
        For Pp = 1 To 255
            If TF_IX(Pp).flg = 1 Then
                ACT_SOU_NO = Pp
                Exit For
            End If
        Next Pp
    End Sub
    ''' <summary>
    ''' Removes point k from MLINE(1..BB) by moving each later x1 and y1 down one place, then lowers
    ''' BB by one. The r values are moved with a lag of one index, from j - 1 to j - 2.
    ''' </summary>
    Private Sub TUMERU(ByRef k As Single)
        Dim K0 As Single
        Dim j As Single
        K0 = k + 1
        For j = K0 To BB
            MLINE(CInt(j - 1)).x1 = MLINE(CInt(j)).x1
            MLINE(CInt(j - 1)).y1 = MLINE(CInt(j)).y1
            ' r moves from j - 1 to j - 2, a step behind the coordinates.
            MLINE(CInt(j - 2)).r = MLINE(CInt(j - 1)).r
        Next j
        BB = BB - 1
    End Sub
    ''' <summary>
    ''' Removes consecutive points closer than 0.0001 on both axes from MLINE(1..BB). For example,
    ''' (0, 0), (0, 0), (5, 0) become (0, 0), (5, 0) with BB = 2. A line left with two equal points
    ''' is cleared by setting BB to 0.
    ''' </summary>
    Public Sub LINE_SAME_POINT_DEL()
        Dim k, x As Single

        If BB = 2 Then
            If Math.Abs(MLINE(1).x1 - MLINE(2).x1) < 0.0001 And Math.Abs(MLINE(1).y1 - MLINE(2).y1) < 0.0001 Then
                BB = 0
            End If
            Exit Sub
        End If
        k = 2
        x = 2

10:
        ' After a removal k stays where it is, so the point now at k is compared with k - 1 again.
        ' Otherwise k moves on.
        If Math.Abs(MLINE(CInt(k - 1)).x1 - MLINE(CInt(k)).x1) < 0.0001 And Math.Abs(MLINE(CInt(k - 1)).y1 - MLINE(CInt(k)).y1) < 0.0001 Then
            x = k
            TUMERU(x)
        Else
            k = k + 1
        End If

        ' The scan stops once BB is down to 2; the final check below handles that last pair.
        If k <= BB And BB > 2 Then GoTo 10

        If BB = 2 And Math.Abs(MLINE(1).x1 - MLINE(2).x1) < 0.0001 And Math.Abs(MLINE(1).y1 - MLINE(2).y1) < 0.0001 Then
            BB = 0
        End If

    End Sub

    ''' <summary>
    ''' Restores the menu code and message saved by SAVE_MENU_STATE. The cursor is restored only if
    ''' one was saved.
    ''' </summary>
    Public Sub LOAD_MENU_STATE()
        MENU_code = svMenu  'MSG表示回復
        MENU_NAME_DISP()
        MSG_DISP(SVMSGno)
        If SVSCisValid Then
            work_dw.P1.Cursor = SVSCPoint
        End If
    End Sub

    ''' <summary>
    ''' A wait cursor is not saved; SVSCisValid records whether a cursor was stored.
    ''' </summary>
    Public Sub SAVE_MENU_STATE()
        svMenu = MENU_code
        SVMSGno = BMSG_NO
        '20070730
        If work_dw.P1.Cursor <> Cursors.WaitCursor Then
            SVSCPoint = work_dw.P1.Cursor
            SVSCisValid = True
        Else
            SVSCisValid = False
        End If
    End Sub

    ''' <summary>
    ''' Copies every file from the program's SYS and PARA folders that the user's PUB_PATH copies
    ''' lack, then loads the system parameters. Mode 0 loads only the grid values. Any other mode
    ''' also loads SYSTEM.PCB's layer index, clears KGXY slots 290..296, loads the aperture, layer,
    ''' conversion and stack data, and activates each converted layer as PCB_LOAD does.
    ''' </summary>
    Public Sub SYS_PARA_SET(ByRef mode As Object)

        Dim i As Short
        Dim j, lay As Short
        Dim fn As String
        Dim zokusei As Short
        Dim tix As TFIndex

        On Error GoTo SYS_PARA_ERR

        ' The SYS and PARA folders of the program folder are copied, each file the user's folders lack.
        For Each fn In {"SYS", "PARA"}
            FileUtility.CreateDirectory(PUB_PATH & fn)
            If Not FileUtility.GetDirectoryExists(EXE_DIR & fn) Then Continue For
            For Each f As String In IO.Directory.GetFiles(EXE_DIR & fn, "*", IO.SearchOption.AllDirectories)
                ' The target mirrors the path below EXE_DIR, so EXE_DIR\SYS\a\b.txt goes to
                ' PUB_PATH\SYS\a\b.txt. Files that already exist are left as they are.
                Dim dest As String = PUB_PATH & f.Substring(EXE_DIR.Length)
                IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(dest))
                If Not FileUtility.GetFileExists(dest) Then FileUtility.CopyFile(f, dest)
            Next
        Next

        ' When SYS_DIR has no entries the sub returns before any parameters are loaded.
        If FileUtility.InnerDirectory(SYS_DIR, "*") Is Nothing Then Exit Sub


        fn = SYS_DIR & "SYSTEM.PCB"     '20070405

        PCB_DIR = PUB_PATH & "PCB\"

        ' Mode 0 skips the layer-index load and the clearing of KGXY slots 290..296.
        If mode = 0 Then
            GoTo SYSPARA
        End If

        ActiveBoardFile.Tfix.Load(fn)


        For i = 290 To 296
            ActiveBoardFile.Tfix.SetKGXY(i, 0, 0)
        Next

SYSPARA:

        Instance().Par.Load()
        For i = 0 To 1
            For j = 0 To 10
                GRD(i, j) = Instance().Par.SYS.GRD(i, j)
            Next
        Next

        ' GRI_NO_MAX comes from GRD(0, 0), and the grid steps GX and GY from GRD(0, 1) and GRD(1,
        ' 1).
        GRI_NO_MAX = CShort(GRD(0, 0))
        GX = GRD(0, 1)
        GY = GRD(1, 1)

        If mode = 0 Then
            Exit Sub
        End If

        ActiveBoardFile.Apt.Load(fn)
        ActiveBoardFile.PLayer.Load(fn)
        ActiveBoardFile.Pcnv.Load(fn)
        ActiveBoardFile.PLR_SET()
        ActiveBoardFile.Stack.Load(fn)  '20080715

        For i = 1 To Pcnv(0).PNo
            lay = Pcnv(i).LNO
            zokusei = Pcnv(i).L_ZOK
            ActiveBoardFile.TFDT_SOU_set(lay)
            tix = ActiveBoardFile.Tfix.GetAt(lay)
            tix.PNo = Pcnv(i).PNo
            tix.L_ZOK = zokusei
            If (zokusei >= 61 And zokusei <= 120) Then
                tix.POJ = 2
            Else
                tix.POJ = 1
            End If

            tix.LNO = lay
            tix.L_COL = Pcnv(i).L_COL
            tix.F_COL = Pcnv(i).F_COL
            ActiveBoardFile.Tfix.SetAt(lay, tix)

        Next i

        Exit Sub

' Any error ends the sub, since both the Erl 59 check and the fall-through reach End Sub.
SYS_PARA_ERR:
        If Erl() = 59 Then
            Exit Sub
        End If

    End Sub


    ''' <summary>
    ''' Formats an aperture row as text according to tbl.typ. Sizes use "##0.0##", so 2 shows as
    ''' 2.0, 1.5 as 1.5 and 0.25 as 0.25; the N field is a whole number. Several types add R(3), and
    ''' some also R(4), in brackets. Types not listed return an empty string.
    ''' </summary>
    Public Function GetAptString(ByRef tbl As DCAPT_MODULE.DCAPT) As String

        Dim st As String
        Dim i As Integer
        Dim dcd As String
        Dim AM As String
        Dim stw() As String


        st = ""

        Select Case tbl.typ
            Case 0
                st = "R=" & Format(tbl.R(0), "##0.0##")
            Case 1
                st = "X=" & Format(tbl.R(0), "##0.0##") & " Y=" & Format(tbl.R(1), "##0.0##")
            Case 2
                stw = New String(5) {}
                stw(0) = "L="
                stw(1) = Format(tbl.R(0), "##0.0##")
                stw(2) = " R="
                stw(3) = Format(tbl.R(1), "##0.0##")
                stw(4) = " C="
                stw(5) = Format(tbl.R(2), "##0.0##")
                st = String.Concat(stw)

            Case 3
                st = "X=" & Format(tbl.R(0), "##0.0##") & " Y=" & Format(tbl.R(1), "##0.0##")
            Case 4
                st = "RX=" & Format(tbl.R(0), "##0.0##") & " RY=" & Format(tbl.R(1), "##0.0##")
            Case 5
                stw = New String(5) {}
                stw(0) = "R1="
                stw(1) = Format(tbl.R(0), "##0.0##")
                stw(2) = " R2="
                stw(3) = Format(tbl.R(1), "##0.0##")
                stw(4) = " C="
                stw(5) = Format(tbl.R(2), "##0.0##")
                st = String.Concat(stw)

            Case 6
                stw = New String(5) {}
                stw(0) = "R1="
                stw(1) = Format(tbl.R(0), "##0.0##")
                stw(2) = " R2="
                stw(3) = Format(tbl.R(1), "##0.0##")
                stw(4) = " C="
                stw(5) = Format(tbl.R(2), "##0.0##")
                st = String.Concat(stw)

            Case 7
                stw = New String(5) {}
                stw(0) = "X="
                stw(1) = Format(tbl.R(0), "##0.0##")
                stw(2) = " Y="
                stw(3) = Format(tbl.R(1), "##0.0##")
                stw(4) = " C="
                stw(5) = Format(tbl.R(2), "##0.0##")
                st = String.Concat(stw)

            Case 8
                stw = New String(5) {}
                stw(0) = "R="
                stw(1) = Format(tbl.R(0), "##0.0##")
                stw(2) = " N="
                stw(3) = Format(tbl.R(1), "##0")
                stw(4) = " A="
                stw(5) = Format(tbl.R(2), "##0.0##")
                st = String.Concat(stw)
            ' Type 15 searches CAPMDTable names 1..count for tbl.R(0) and shows "AM=" followed by
            ' the matching CAPMSet entry.
            Case 15
                dcd = ""
                AM = ""
                ' When no name matches, i ends past the count and the result stays empty.
                For i = 1 To CAPMDTable(0).NameNo
                    If CAPMDTable(i).NameNo = tbl.R(0) Then Exit For
                Next
                If i <= CAPMDTable(0).NameNo Then
                    If CAPMDTable(i).MIndex >= 0 Then
                        dcd = CAPMSet(0, CInt(CAPMDTable(i).MIndex))
                    End If
                    If CAPMDTable(i).DIndex >= 0 Then
                        AM = CAPDSet(CInt(CAPMDTable(i).DIndex))
                    End If
                    st = "AM=" & dcd
                End If

            Case 16
                stw = New String(4) {}
                stw(0) = "R="
                stw(1) = Format(tbl.R(0), "##0.0##")
                stw(2) = "("
                stw(3) = Format(tbl.R(3), "##0.0##")
                stw(4) = ")"
                st = String.Concat(stw)

            Case 17
                stw = New String(6) {}
                stw(0) = "X="
                stw(1) = Format(tbl.R(0), "##0.0##")
                stw(2) = " Y="
                stw(3) = Format(tbl.R(1), "##0.0##")
                stw(4) = "("
                stw(5) = Format(tbl.R(3), "##0.0##")
                stw(6) = ")"
                st = String.Concat(stw)

            Case 19
                stw = New String(6) {}
                stw(0) = "X="
                stw(1) = Format(tbl.R(0), "##0.0##")
                stw(2) = " Y="
                stw(3) = Format(tbl.R(1), "##0.0##")
                stw(4) = "("
                stw(5) = Format(tbl.R(3), "##0.0##")
                stw(6) = ")"
                st = String.Concat(stw)

            Case 20
                stw = New String(6) {}
                stw(0) = "RX="
                stw(1) = Format(tbl.R(0), "##0.0##")
                stw(2) = " RY="
                stw(3) = Format(tbl.R(1), "##0.0##")
                stw(4) = "("
                stw(5) = Format(tbl.R(3), "##0.0##")
                stw(6) = ")"
                st = String.Concat(stw)

            Case 23
                stw = New String(8) {}
                stw(0) = "X="
                stw(1) = Format(tbl.R(0), "##0.0##")
                stw(2) = " Y="
                stw(3) = Format(tbl.R(1), "##0.0##")
                stw(4) = " C="
                stw(5) = Format(tbl.R(2), "##0.0##")
                stw(6) = "("
                stw(7) = Format(tbl.R(3), "##0.0##")
                stw(8) = ")"
                st = String.Concat(stw)

            Case 24
                stw = New String(8) {}
                stw(0) = "R="
                stw(1) = Format(tbl.R(0), "##0.0##")
                stw(2) = " N="
                stw(3) = Format(tbl.R(1), "##0")
                stw(4) = " A="
                stw(5) = Format(tbl.R(2), "##0.0##")
                stw(6) = "("
                stw(7) = Format(tbl.R(3), "##0.0##")
                stw(8) = ")"
                st = String.Concat(stw)

            Case 32
                stw = New String(6) {}
                stw(0) = "R="
                stw(1) = Format(tbl.R(0), "##0.0##")
                stw(2) = "("
                stw(3) = Format(tbl.R(3), "##0.0##")
                stw(4) = "X"
                stw(5) = Format(tbl.R(4), "##0.0##")
                stw(6) = ")"
                st = String.Concat(stw)

            Case 33
                stw = New String(8) {}
                stw(0) = "X="
                stw(1) = Format(tbl.R(0), "##0.0##")
                stw(2) = " Y="
                stw(3) = Format(tbl.R(1), "##0.0##")
                stw(4) = "("
                stw(5) = Format(tbl.R(3), "##0.0##")
                stw(6) = "X"
                stw(7) = Format(tbl.R(4), "##0.0##")
                stw(8) = ")"
                st = String.Concat(stw)

            Case 35
                stw = New String(8) {}
                stw(0) = "X="
                stw(1) = Format(tbl.R(0), "##0.0##")
                stw(2) = " Y="
                stw(3) = Format(tbl.R(1), "##0.0##")
                stw(4) = "("
                stw(5) = Format(tbl.R(3), "##0.0##")
                stw(6) = "X"
                stw(7) = Format(tbl.R(4), "##0.0##")
                stw(8) = ")"
                st = String.Concat(stw)

            Case 36
                stw = New String(8) {}
                stw(0) = "RX="
                stw(1) = Format(tbl.R(0), "##0.0##")
                stw(2) = " RY="
                stw(3) = Format(tbl.R(1), "##0.0##")
                stw(4) = "("
                stw(5) = Format(tbl.R(3), "##0.0##")
                stw(6) = "X"
                stw(7) = Format(tbl.R(4), "##0.0##")
                stw(8) = ")"
                st = String.Concat(stw)

            Case 39
                stw = New String(10) {}
                stw(0) = "X="
                stw(1) = Format(tbl.R(0), "##0.0##")
                stw(2) = " Y="
                stw(3) = Format(tbl.R(1), "##0.0##")
                stw(4) = " C="
                stw(5) = Format(tbl.R(2), "##0.0##")
                stw(6) = "("
                stw(7) = Format(tbl.R(3), "##0.0##")
                stw(8) = "X"
                stw(9) = Format(tbl.R(4), "##0.0##")
                stw(10) = ")"
                st = String.Concat(stw)

            Case 40
                stw = New String(10) {}
                stw(0) = "R="
                stw(1) = Format(tbl.R(0), "##0.0##")
                stw(2) = " N="
                stw(3) = Format(tbl.R(1), "##0")
                stw(4) = " A="
                stw(5) = Format(tbl.R(2), "##0.0##")
                stw(6) = "("
                stw(7) = Format(tbl.R(3), "##0.0##")
                stw(8) = "X"
                stw(9) = Format(tbl.R(4), "##0.0##")
                stw(10) = ")"
                st = String.Concat(stw)

        End Select

        Return (st)

    End Function

    ''' <summary>
    ''' DrawWidth is set to 1 and then straight back to its previous value, so the width ends as it
    ''' started.
    ''' </summary>
    Public Sub RefreshPictureW()
        Dim wid As Integer

        wid = work_dw.P1Graphics.DrawWidth
        work_dw.P1Graphics.DrawWidth = 1
        work_dw.P1Graphics.DrawWidth = wid

    End Sub

    ''' <summary>
    ''' Resets GP and PRIREC to their initial state through their own Initialize methods.
    ''' </summary>
    Public Sub EE_Module_Initialize()

        GP.Initialize()
        PRIREC.Initialize()

    End Sub

    ''' <summary>
    ''' Shrinks every CAP table to one header entry (CAPMSet to 2 × 1) and sets all its counts and
    ''' maxima to 0. The CAP display data and the DRC map CAP data are then cleared.
    ''' </summary>
    Public Sub CAP_INI()
        ReDim CAPTable(0)
        CAPTable(0).NameNo = 0.0#
        ReDim CAPMacro(0)
        CAPMacroCnt = 0
        CAPMacroMax = 0
        ReDim CAPMDTable(0)
        CAPMDTable(0).NameNo = 0.0#
        ReDim CAPMSet(1, 0)
        CAPMSetCnt = 0
        CAPMSetMax = 0
        ReDim CAPDSet(0)
        CAPDSetCnt = 0
        CAPDSetMax = 0
        DISP_CAPCLR()
        DRCMAP_CAPCLR()
    End Sub

    ''' <summary>
    ''' Closes the active board and every file in its CLD list, resolving each name against the
    ''' board's own name; the board itself comes last. For each file the close is refused and False
    ''' returned under MENU_code 91 or 2, under 92 unless the caller is PCB_SAVE, or for a
    ''' restricted user. Unsaved changes prompt Yes/No/Cancel, and Yes saves first. Afterwards every
    ''' tab is removed and the file found under "" becomes active.
    ''' </summary>
    Public Function PCB_CLOSE(Optional ByVal err As Byte = 0) As Boolean

        ' A child board switches to its parent first, so the CLD list and the names come from the
        ' parent.
        If ActiveBoardFile.ParentName <> "" Then
            Instance().FileManager.Active = Instance().FileManager.Find(ActiveBoardFile.ParentName)
        End If

        Dim drFilelist As New List(Of String)

        For ii As Integer = 0 To ActiveBoardFile.CLD.DataCount - 1
            drFilelist.Add(FileUtility.GetAbsoluteUri(ActiveBoardFile.Name, CLD_DT(ii).Source))
        Next

        ' The board's own name is added last, so it is disposed after all its CLD files.
        drFilelist.Add(ActiveBoardFile.Name)

        For Each drFilename As String In drFilelist
            If drFilename = "" Then Continue For
            Dim drFile As PrimitiveFile = Instance().FileManager.Find(drFilename)

            If drFile Is Nothing Then
                MsgBox("不正なデータ？")
                Continue For
            End If

            Instance().FileManager.Active = drFile

            ' StackFrame(1) gives the name of the method that called PCB_CLOSE.
            Dim caller As String = New StackFrame(1).GetMethod.Name
            ' And binds tighter than Or, so codes 91 and 2 always refuse the close, while 92
            ' refuses only when the caller is not PCB_SAVE.
            If MENU_code = 91 Or MENU_code = 92 And caller <> "PCB_SAVE" Or MENU_code = 2 Then

                MsgBox(ResourcesGetString(11001), , ResourcesGetString(3613))
                Return False
            End If

            If CF_Datas.M_USER_SW = 1 And USER_NO < 2 Then

                MsgBox(ResourcesGetString(2295), , ResourcesGetString(2291))
                Return False
            End If

            CF_TASK_END()

            ' The save prompt appears only when the surface data changed, protection is on and
            ' USER_NO is below 2. No closes without saving, and Cancel stops the whole close.
            If TFDT_UPDATE_SW(BoadFileModule.Surface) > 0 And License.PROTECT_K_SW > 0 And USER_NO < 2 Then
                Dim st As String
                If Part_Update_BD <> 0 Then
                    st = ResourcesGetString(8679) & vbLf '変更パターンがあります 20100114
                Else
                    st = FileUtility.GetFileName(drFilename) & ResourcesGetString(9249) & vbLf 'データを保存してください
                End If
                Select Case MsgBox(st & ResourcesGetString(9250), MsgBoxStyle.YesNoCancel, ResourcesGetString(3065)) 'データを保存しないでクローズしますか 
                    Case MsgBoxResult.Cancel
                        Return False
                    Case MsgBoxResult.Yes
                        Dim sFn As Short
                        CF_TFDT_SET(0, sFn)
                        PCB_SAVE(0, " ")
                End Select
            End If
            Part_Update_BD = 0
            ActiveBoardFile.Dispose()
        Next

        ' IsInitializing is held at True while the tabs are cleared and the view refreshed.
        MIRACLE_1.IsInitializing = True

        MIRACLE_1.OpenFileTab.TabPages.Clear()
        work_dw.P1Refresh()
        MIRACLE_1.IsInitializing = False

        ' The file registered under an empty name becomes active once everything is closed, and
        ' after-draw item 1 is deleted.
        Dim fileDummy As PrimitiveFile = Instance().FileManager.Find("")

        Instance().FileManager.Active = fileDummy

        work_dw.Disp.AfterDraw.ItemDelete(1)

        Return True

    End Function

    ''' <summary>
    ''' Saves the board. Modes 0 and 4 run Check_Pcb and ask for a name in a dialog; mode 4 then
    ''' refuses network drives unless allowed, and reloads the saved board. Mode 3 runs Check_Pcb
    ''' and uses name directly. Mode 1 uses name. Mode 2 jumps straight to writing, skipping the
    ''' folder handling and mirroring. Each save lands in a folder named after the upper-cased base
    ''' name, and PCB_PUT writes the files.
    ''' </summary>
    Public Function PCB_SAVE(ByVal mode As Integer, ByVal name As String) As Boolean


        Dim fname As String
        Dim filter As Integer
        Dim mrrflg As Short
        Dim s_filenamebase As String
        Dim s_filenameext As String
        Dim s_path As String
        Dim r_swapflg As Short
        Dim x00 As Double
        Dim d_ketaw0 As Short
        Dim px As Single

        ' The board type is refreshed from the license before anything is saved.
        DATA_BOARD_TYPE = License.BOARD_TYPE


        If ZOOMSW <> 0 Then
            work_dw.ZOOM.Visible = False
        End If

        ' When Check_Pcb finds problems, the messages are shown and Error.txt opened, but the save
        ' still continues.
        Select Case mode
            Case 0, 3, 4
                If Check_Pcb(0) Then
                    MsgBox(ResourcesGetString(4061), , ResourcesGetString(4054))
                    If CF_Datas.M_USER_SW = 1 Then MsgBox(ResourcesGetString(7362), , ResourcesGetString(569))
                    ShellUtility.Wpad(PUT_DIR & "Error.txt")
                End If
                If mode = 3 Then
                    s_filenameext = name
                    GoTo SAKI_PUT
                End If
            Case Else
                GoTo KUREIJI_Y_ENTRY
        End Select

SAKI_DIALOG:
        Dim SaveFileDialogBox As DialogUtility.SaveFileDialogEX = New DialogUtility.SaveFileDialogEX

        Const nomalFileExname As String = "PCB"
        SaveFileDialogBox.DefaultExt = nomalFileExname
        'ファイルの種類に表示される選択肢の指定
        SaveFileDialogBox.Title = ResourcesGetString(6823)

        Dim filterItems As New List(Of String)
        filterItems.Add(ResourcesGetFilter(6824))
        filterItems.Add(ResourcesGetFilter(7098))
        SaveFileDialogBox.Filter = Join(filterItems.ToArray, "|")

        SaveFileDialogBox.FilterIndex = 1

        ' The dialog starts in the folder above the board's folder and offers the board's current
        ' file name.
        SaveFileDialogBox.InitialDirectory = GetFilePathNY(GetFilePathNY(B_FILE_NAME))

        SaveFileDialogBox.FileName = GetFileName(B_FILE_NAME)

        'ダイアログを表示する

        If SaveFileDialogBox.ShowDialog() = Windows.Forms.DialogResult.Cancel Then
            Return False
        End If

SAKI_NAME:
        ' When PCB_NAME rejects the name, the dialog reopens until a valid name is chosen or
        ' Cancel is pressed.
        If PCB_NAME(SaveFileDialogBox.FileName) = False Then
            If SaveFileDialogBox.ShowDialog() = Windows.Forms.DialogResult.Cancel Then
                Return False
            End If
            GoTo SAKI_NAME
        End If

        s_filenamebase = GetFileNameNoExt(SaveFileDialogBox.FileName)
        ' The base name is trimmed of ASCII and full-width spaces and upper-cased, so " my board "
        ' becomes "MY BOARD". An empty result ends the save.
        s_filenamebase = UCase(s_filenamebase.Trim(New Char() {" "c, "　"c}))
        If s_filenamebase = "" Then
            MsgBox(ResourcesGetString(5397), , ResourcesGetString(4183)) 'PCB名称が正しくありません。副操作：名称を正しく入力してください
            Return False
        End If
        SaveFileDialogBox.FileName = GetFilePath(SaveFileDialogBox.FileName) & "\" & s_filenamebase & "." & GetFileExtention(SaveFileDialogBox.FileName)
        s_filenameext = SaveFileDialogBox.FileName
        filter = SaveFileDialogBox.FilterIndex

        If mode = 4 Then
            Dim itype As Integer
            ' GetDriveType returns 4 for a remote drive. Saving there is refused unless
            ' GET_NET_PCB is non-zero.
            itype = Declare_System.GetDriveType(GetFilePath(SaveFileDialogBox.FileName) & "\")
            If itype = 4 AndAlso Config().Custom().GET_NET_PCB = 0 Then
                MsgBox(ResourcesGetString(7396), , Nothing) 'ﾈｯﾄﾜｰｸﾊﾟｽ上へは保存できません
                Return False
            End If
        End If
        GoTo SAKI_PUT
KUREIJI_Y_ENTRY:
        If mode = 1 And MENU_code = 91 Then
            If Check_Pcb(0) Then
                MsgBox(ResourcesGetString(4061), , ResourcesGetString(4054))
                If CF_Datas.M_USER_SW = 1 Then MsgBox(ResourcesGetString(7362), , ResourcesGetString(569))
                ShellUtility.Wpad(PUT_DIR & "Error.txt")
            End If

        End If
        s_filenameext = name
        If mode = 2 Then GoTo MACRO_PUT

SAKI_PUT:

        s_filenamebase = GetFileNameNoExt(s_filenameext)
        s_path = GetFilePath(s_filenameext) & s_filenamebase

        ' The target counts as existing when its folder already carries the base name or a folder
        ' with that name exists. Modes 0 and 4 ask before overwriting, and No returns to the
        ' dialog. An existing folder turns the target into folder\BASE.PCB.
        If GetFileName(GetFilePathNY(s_filenameext)) = UCase(s_filenamebase) Or GetDirectoryExists(s_path) Then
            If mode = 0 Or mode = 4 Then
                If MsgBox(ResourcesGetString(3905), MsgBoxStyle.YesNo, ResourcesGetString(2862)) = MsgBoxResult.No Then GoTo SAKI_DIALOG
            End If
            If GetDirectoryExists(s_path) Then
                s_filenameext = s_path & "\" & s_filenamebase & ".PCB"
            End If
        Else

            If GetDirectoryExists(s_path) Then
                If mode = 0 Or mode = 4 Then
                    If MsgBox(ResourcesGetString(3905), MsgBoxStyle.YesNo, ResourcesGetString(2862)) = MsgBoxResult.No Then GoTo SAKI_DIALOG
                End If
            End If

            FileUtility.CreateDirectory(s_path)
            ' When the new folder is beside the current board with the same name, the board's
            ' non-empty files, except .TSK, are moved into it, and B_FILE_NAME and the task path
            ' are switched to the new .PCB. Otherwise the non-empty files of the board's folder,
            ' except .TSK, are copied in under the new base name.
            If UCase(s_path) & ".PCB" = UCase(B_FILE_NAME) Then
                For Each inDir As System.IO.FileInfo In FileUtility.InnerFiles(GetFilePath(s_filenameext), GetFileNameNoExt(s_filenameext) & ".*")
                    If inDir.Length > 0 And inDir.Extension <> ".TSK" Then
                        inDir.MoveTo(s_path & "\" & s_filenamebase & inDir.Extension)
                    End If
                Next

                s_filenameext = s_path & "\" & s_filenamebase & ".PCB"

                B_FILE_NAME = s_filenameext
                CF_Datas.TASK_PASS = s_filenameext
                BoardKind = 1
                mrrflg = 1
            Else
                For Each outDir As System.IO.FileInfo In FileUtility.InnerFiles(GetFilePath(B_FILE_NAME), "*.*")
                    If outDir.Length > 0 And outDir.Extension <> ".TSK" Then
                        FileUtility.CopyFile(GetFilePath(B_FILE_NAME) & "\" & outDir.Name, s_path & "\" & s_filenamebase & outDir.Extension, True)

                    End If
                Next

                s_filenameext = s_path & "\" & s_filenamebase & ".PCB"
                mrrflg = 0
            End If

        End If

        fname = s_filenameext


        If ZOOMSW = -1 Then
            work_dw.ZOOM.Visible = True
        End If

        ' PCB_ID.m(1) takes the base name padded with 40 spaces.
        PCB_ID.m(1) = Trim(s_filenamebase) & Space(40)

        Cursor.Current = Cursors.WaitCursor
        My.Application.DoEvents()


        CF_WAIT()


        r_swapflg = 0
        ' With BRD_Mrr > 0, BRD_Mirror is called with flag 0 before writing. It is called again
        ' with flag 1 after PCB_PUT, but only under MENU_code 2.
        If BRD_Mrr > 0 Then
            Dim bkMrrFlag As Short = 0
            x00 = 0
            d_ketaw0 = 0
            BRD_Mirror(bkMrrFlag, x00, d_ketaw0)
            r_swapflg = 1
        End If


MACRO_PUT:

        ' With the second file filter, the save is refused when TF_IX(274)'s range holds an active
        ' typ 23 record.
        If filter = 2 Then

            If TF_IX(274).flg = 1 Then
                px = TF_IX(274).SP
                Do While px < TF_IX(274).EP
                    TFDT = TF_DT(px)
                    If TFDT.flg = 1 Then
                        If TFDT.IID = 9 Then
                            px = TFDT.R(0)
                            Continue Do
                        End If
                        If TFDT.typ = 23 Then
                            MsgBox(ResourcesGetString(7395), , ResourcesGetString(7394)) 'BPはクリアされます 20120126 追加　キャラクタパターンには含まれない
                            Return False
                        End If
                    End If
                    px = px + 1
                Loop
            End If
        End If

        PCB_PUT(mode, s_filenameext, filter)
        If r_swapflg > 0 And MENU_code = 2 Then
            Dim bkMrrFlag As Short = 1
            x00 = 0
            d_ketaw0 = 0
            BRD_Mirror(bkMrrFlag, x00, d_ketaw0)
        End If

        ' Mode 4 closes the board, ends the task and reloads it from the new path. A refused close
        ' returns False.
        If mode = 4 Then
            If Not PCB_CLOSE(0) Then
                Return False
            End If
            CF_TASK_END()

            PCB_LOAD(s_filenameext, True)
        End If


        Cursor.Current = Cursors.Default

        Return True

    End Function

    ''' <summary>
    ''' Writes every part of the active board to the files of name. The four core tables are stored
    ''' with SaveDatas, packed for ver, written, and restored with BackDatas on both exit paths.
    ''' Mode 2, except under MENU_code 181, writes only the layer index and records, encrypts them
    ''' and returns True.
    ''' </summary>
    Public Function PCB_PUT(ByVal mode As Integer, ByVal name As String, ByVal ver As Integer) As Boolean


        ActiveBoardFile.Tfdt.SaveDatas()
        ActiveBoardFile.Tfix.SaveDatas()
        ActiveBoardFile.Bfdt.SaveDatas()
        ActiveBoardFile.Bfix.SaveDatas()


        Select Case ver
            Case 1

            Case 2

        End Select


        Dim mrrbkup As Boolean
        mrrbkup = (MENU_code = 2 Or MENU_code = 91 Or MENU_code = 92) And Trim(name).ToUpper = Trim(B_FILE_NAME).ToUpper

        ' Part records are packed before board records, and both before anything is written.
        ActiveBoardFile.PackBtfdt(ver)
        ActiveBoardFile.PackTfdt(ver)

        ActiveBoardFile.Tfix.Save(name)

        ActiveBoardFile.Tfdt.Save(name)
        ' This shortened path skips the aperture, net, part and CAP files and the journal entry.
        If MENU_code <> 181 AndAlso mode = 2 Then
            EnCodeModule.SetCrypt(name, 0)
            ActiveBoardFile.Tfdt.BackDatas()
            ActiveBoardFile.Tfix.BackDatas()
            ActiveBoardFile.Bfdt.BackDatas()
            ActiveBoardFile.Bfix.BackDatas()
            Return True
        End If

        ActiveBoardFile.Apt.Save(name)
        ActiveBoardFile.PLayer.Save(name)
        ActiveBoardFile.Pcnv.Save(name)
        ActiveBoardFile.Stack.Save(name)

        ' The ID record stores PL_TBL(0).PNo - 1, the board width and the current date string.
        PCB_ID.s(1) = PL_TBL(0).PNo - 1
        PCB_ID.s(2) = CSng(X_MAX - X_MIN)
        PCB_ID.dt(0) = DateAndTime.DateString
        ActiveBoardFile.Pid.Save(name)
        ActiveBoardFile.CLD.Save(name, -1)

        ActiveBoardFile.Bfix.Save(name)
        ActiveBoardFile.Bfdt.Save(name)

        ActiveBoardFile.Nets.Save(name)
        ActiveBoardFile.Netz.Save(name)
        ActiveBoardFile.Netp.Save(name)

        ActiveBoardFile.Netc.Save(name)
        'ドットピッチ有り=>無し
        ActiveBoardFile.Gap.Save(name)
        'ピッチリスト、レイヤー変換リスト出力
        ActiveBoardFile.Hikaku.Save(name)


        'ドットピッチ無し=>有り

        'ドットピッチ有り
        ActiveBoardFile.Slay.Save(name)
        ActiveBoardFile.SwapValues.Save(name)

        ActiveBoardFile.Signal.Save(name)

        ActiveBoardFile.PsgPck.Save(name)
        'ドットピッチ有り=>無し
        'ネット有り=>無し
        PutVswFile(name)
        'ピッチ無し
        CopyPTNFile(B_FILE_NAME, name)

        Cap_Save(name)
        Pct_Save(name)

        LDL_Save(name)

        ' The .1pr file is copied only when saving under a different full path.
        If GetFullPath(B_FILE_NAME).ToUpper <> GetFullPath(name).ToUpper Then 'MACROの時はコピーさせない。
            FileUtility.CopyFile(ChangeExtention(B_FILE_NAME, "1pr"), ChangeExtention(name, "1pr"), True)
        End If

        ' The journal message depends on MENU_code: 2, 91 and 92 each have their own text, and any
        ' other code uses the general one.
        Select Case MENU_code
            Case 2
                JOURNAL_PUT(ResourcesGetString(11027), -1, -1) 'PELRANO SCHOOL用パターン保存
            Case 91
                JOURNAL_PUT(ResourcesGetString(11028), -1, -1) 'クローン完成
            Case 92
                JOURNAL_PUT(ResourcesGetString(11029), -1, -1) 'パーツボード保存
            Case Else
                JOURNAL_PUT(ResourcesGetString(4911), -1, -1) 'パターン記録処理
        End Select


        CF_TASK_SET(2, USER_NO, 1)


        If MENU_code = 2 Then
            Part_Update_BD = 0
        End If
        ' Clears the surface change flag that PCB_CLOSE checks before asking whether to save.
        TFDT_UPDATE_SW(BoadFileModule.Surface) = 0
        DATACV_SETVER(name)

        ' Encryption runs after every file is written. Only ver 2 then runs the version-down steps
        ' on the written files.
        EnCodeModule.SetCrypt(name, 0)

        Select Case ver
            Case 1

            Case 2
                My.Application.DoEvents()
                DATACV_VERDOWN(name)
                ActiveBoardFile.Signal.DownSigVno(name)

        End Select

        ' The tables are restored from the copies taken by SaveDatas at the start.
        ActiveBoardFile.Tfdt.BackDatas()
        ActiveBoardFile.Tfix.BackDatas()
        ActiveBoardFile.Bfdt.BackDatas()
        ActiveBoardFile.Bfix.BackDatas()

        System.GC.Collect()
    End Function
    ''' <summary>
    ''' Checks a file name for saving. DUMMY.PCB and a bare .PCB are refused, regardless of case or
    ''' folder. Any base name containing a character that is invalid in file names, or a dot, is
    ''' also refused; for example "A.B.PCB" gives the base "A.B" and is rejected for its ".". The
    ''' message names the first character of that list found in the name.
    ''' </summary>
    Public Function PCB_NAME(ByVal name As String) As Boolean

        Dim c_code As List(Of Char)


        name = FileUtility.GetFileName(name).ToUpper

        If name = "DUMMY.PCB" Then
            MsgBox(ResourcesGetString(4178), , ResourcesGetString(4183))
            Return False

        End If

        If name = ".PCB" Then
            MsgBox(ResourcesGetString(5397), , ResourcesGetString(4183))
            Return False
        End If

        name = FileUtility.GetFileNameNoExt(name)

        c_code = New List(Of Char)
        c_code.AddRange(System.IO.Path.GetInvalidFileNameChars)
        c_code.Add("."c)


        For Each ch As Char In c_code
            Dim pos As Integer = InStr(name, ch)
            If pos > 0 Then
                ' InStr counts from 1, so pos - 1 indexes the offending character.
                MsgBox(name(pos - 1) & " " & ResourcesGetString(7252), , ResourcesGetString(4183))

                Return False
            End If
        Next

        Return True
    End Function

End Module
