' Shared helpers for the CAD board-drawing code, working mostly on tables held in
' FilePackage.FileLyoutModule and FilePackage.BoadFileModule and on module-level work arrays.
' DISP_TCN_NO_ByPanelGraphics scans the board index and record tables and prints code labels on a
' panel. It calls STAC_TO_DCODE2 to map type-13 codes and reads label sizes from DC_TBL, the same
' table Get_DC_Size uses. NEW_DATA_INIT_SUB resets the selection, block, undo and reference arrays
' for a new drawing. The remaining routines sort the Pcnv table, set locale-dependent fonts on a
' form, and convert between inch and mm strings and scaled numbers or pick one field out of a
' delimited string.
Imports Common
Imports DataSetLibrary
Imports Microsoft.VisualBasic.PowerPacks
Imports System.Runtime.InteropServices
Imports System.Threading

Module Common_Module

    ''' <summary>
    ''' Windows GDI character-set numbers. SetProperFont passes the same values as literal bytes.
    ''' </summary>
    Private Const DEFAULT_CHARSET As Short = 1
    Private Const SYMBOL_CHARSET As Short = 2
    Private Const SHIFTJIS_CHARSET As Short = 128
    Private Const HANGEUL_CHARSET As Short = 129
    Private Const CHINESEBIG5_CHARSET As Short = 136
    Private Const CHINESESIMPLIFIED_CHARSET As Short = 134

    Private Const WC_NO_BEST_FIT_CHARS As Integer = &H400

    '// CodePage Symbols
    Private Const CP_ACP As Short = 0 '// default to ANSI code page
    Private Const CP_OEMCP As Short = 1 '/ default to OEM code page
    Private Const CP_MACCP As Short = 2 '// default to MAC code page
    Private Const CP_THREAD_ACP As Short = 3 '// current thread's ANSI code page
    Private Const CP_SYMBOL As Short = 42 '// SYMBOL translations

    Private Const CP_UTF7 As Integer = 65000 ' // UTF-7 translation
    Private Const CP_UTF8 As Integer = 65001 '// UTF-8 translation

    Public Sub InitLicense()
    End Sub

    ''' <summary>
    ''' レコードのソートー
    '''    Pcnv -> Pcnv
    ''' </summary>
    ''' <remarks></remarks>
    Sub PCNV_Sort()
        ' Comb sort of Pcnv(1..MaxPc) in place, ascending by PNo and then by LNO for equal PNo.
        ' Element 0 is not sorted; its PNo is used as the starting gap.
        On Error GoTo ERR_Renamed

        Dim SPNO As Short
        Dim I, J, K, L As Short
        Dim WORK As PC_TBL

        SPNO = 1
        K = FilePackage.FileLyoutModule.MaxPc ' - 1
        ' If Pcnv(0).PNo is 0 or negative, the first pass is clamped to gap 1 and the routine
        ' behaves like a bubble sort.
        J = FilePackage.FileLyoutModule.Pcnv(0).PNo
        Do
            ' The gap shrinks by 1.3 before each pass; for example, a starting value of 10 gives
            ' gaps 7, 5, 3, 2, 1, 1.
            J = Int(J / 1.3)
            If J < 1 Then J = 1
            L = 0
            ' When the gap exceeds K - SPNO, the loop body does not run and L stays 0 for that
            ' pass.
            For I = SPNO To K - J
                If FilePackage.FileLyoutModule.Pcnv(I).PNo > FilePackage.FileLyoutModule.Pcnv(I + J).PNo Then
                    WORK = FilePackage.FileLyoutModule.Pcnv(I)
                    FilePackage.FileLyoutModule.Pcnv(I) = FilePackage.FileLyoutModule.Pcnv(I + J)
                    FilePackage.FileLyoutModule.Pcnv(I + J) = WORK
                    L += 1
                ElseIf FilePackage.FileLyoutModule.Pcnv(I).PNo = FilePackage.FileLyoutModule.Pcnv(I + J).PNo Then
                    If FilePackage.FileLyoutModule.Pcnv(I).LNO > FilePackage.FileLyoutModule.Pcnv(I + J).LNO Then
                        WORK = FilePackage.FileLyoutModule.Pcnv(I)
                        FilePackage.FileLyoutModule.Pcnv(I) = FilePackage.FileLyoutModule.Pcnv(I + J)
                        FilePackage.FileLyoutModule.Pcnv(I + J) = WORK
                        L += 1
                    End If
                End If
            Next
        Loop Until L = 0 And J = 1

        Exit Sub
ERR_Renamed:
        ' Any runtime error stops the sort where it is and shows the error number and text; J is
        ' reused only to take the MsgBox result.
        J = MsgBox(Err.Number & " : " & ErrorToString(), , UpgradeUtility.ResourcesGetString(5132))
    End Sub


    Sub BF_IX_CNV(ByRef FN1 As String)

        On Error GoTo ERR_Renamed

        Exit Sub


        Dim IX As New BFIndex_MODULE.BFIndexO
        Dim IX1 As New BFIndex_MODULE.BF_IX1

        Dim I, MAX As Single
        Dim FN2 As String
        Dim BOFL As New FileAccessor    '.BOADファイルアクセサ
        Dim BOFL2 As New FileAccessor   '.CIXファイルアクセサ
        MAX = FileUtility.GetFileSize(FN1, -1) / 108.0#

        FN2 = PathUtility.PCB_DIR & "WORK#1.CIX"
4:      FileUtility.FileDelete(FN2)

5:      BOFL.Open(FN1)
        BOFL2.Open(FN2)
        For I = 1 To MAX
10:         BOFL.GetData(IX, CInt(I))
            IX1.IX11 = IX
            BOFL2.PutData(IX1, CInt(I))
        Next I
        BOFL.Close()
        BOFL2.Close()

15:     FileUtility.FileDelete(FN1)
        FileUtility.RenameFile(FN2, FN1)

        Exit Sub
ERR_Renamed:
        If Erl() = 10 Then
            BOFL.Close()
            BOFL2.Close()
        End If
        If Erl() = 4 Or Erl() = 15 Then Resume Next
    End Sub

    'カレント言語のCharsetに合わせて書体名、CharSetを設定する
    Private Sub SetProperFont(ByRef obj As Object)
        ' Replaces obj with a new Font of the same size, style and unit, choosing face and charset
        ' from the user's default locale ID. Japanese (&H411) leaves obj unchanged. On an error
        ' the font is left as it was.
        On Error GoTo ERROR_Renamed

        Dim cLCID As Integer

        'ユーザ設定の地域の設定から取得
        cLCID = GetUserDefaultLCID()

        ' &H404 is Traditional Chinese (Taiwan), &H412 Korean and &H804 Simplified Chinese; the
        ' charset byte matches the constants above (136, 129, 134, 1).
        If cLCID = &H404 Then

            'MingLiu
            obj = New System.Drawing.Font("新細明體", obj.Size, obj.Style, obj.Unit, CByte(136)) 'CHINESEBIG5_CHARSET

        ElseIf cLCID = &H411 Then
            'MS Gothic

        ElseIf cLCID = &H412 Then
            'Gulim
            obj = New System.Drawing.Font("굴림", obj.Size, obj.Style, obj.Unit, CByte(129)) 'HANGEUL_CHARSET

        ElseIf cLCID = &H804 Then

            obj = New System.Drawing.Font("宋体", obj.Size, obj.Style, obj.Unit, CByte(134)) 'CHINESESIMPLIFIED_CHARSET

        Else
            'デフォルト
            obj = New System.Drawing.Font("", obj.Size, obj.Style, obj.Unit, CByte(1)) 'DEFAULT_CHARSET

        End If

        Exit Sub
ERROR_Renamed:
        cLCID = 0

    End Sub


    ''' <summary>
    ''' Applies SetProperFont to the form and its controls; errors on any single control are
    ''' skipped.
    ''' </summary>
    Public Sub SetCharset(ByRef frm As System.Windows.Forms.Form)
        On Error Resume Next

        Dim ctlName As System.Windows.Forms.Control

        ' Passing a property ByRef makes VB copy the new Font back into frm.Font when
        ' SetProperFont returns; that write-back is how the font actually changes.
        Call SetProperFont(frm.Font)

        ' frm.Controls holds only direct children, so controls nested inside containers keep their
        ' font.
        For Each ctlName In frm.Controls
            Call SetProperFont(ctlName.Font)
        Next

    End Sub

    Function GetDate() As String
        ' The format pattern comes from resource 9299, so the date layout follows the resources.
        GetDate = Format(Now, UpgradeUtility.ResourcesGetString(9299))
    End Function


    ''' <summary>
    ''' Looks up SCD among ST_TABL(1..n), where n is ST_TABL(0).SCD. On a match, SCD is replaced
    ''' with DC(2) of that entry, or DC(7) when DC(2) is 0. With no match, a message is shown and
    ''' SCD becomes 0.
    ''' </summary>
    Private Sub STAC_TO_DCODE2(ByRef SCD As Short)
        Dim I As Short
        For I = 1 To FilePackage.BoadFileModule.ST_TABL(0).SCD
            If FilePackage.BoadFileModule.ST_TABL(I).SCD = SCD Then GoTo 1000
        Next I
        MsgBox(UpgradeUtility.ResourcesGetString(4721), , UpgradeUtility.ResourcesGetString(1994))
        SCD = 0 : Exit Sub
1000:
        SCD = FilePackage.BoadFileModule.ST_TABL(I).DC(2)
        If SCD = 0 Then
            SCD = FilePackage.BoadFileModule.ST_TABL(I).DC(7)
        End If
    End Sub

    '******* DISP TCN NO BY PanelGraphics *******

    Sub DISP_TCN_NO_ByPanelGraphics(ByRef mainGraphics As Common.PanelGraphics, ByRef subGraphics As Common.PanelGraphics, Optional ByRef mode As Short = 0)
        ' Prints a code label at each qualifying record's point (R(0), R(1)). In mode 0 it goes to
        ' mainGraphics; otherwise it goes to subGraphics. On Error Resume Next means a failing
        ' step is skipped rather than ending the scan.
        On Error Resume Next

        Dim I, J, COL As Integer
        Dim K, P, D, DC, SDC, SDC0, DEF_DC As Short
        Dim r, MS As Single
        Dim S As Short
        Dim CH_W, CH_H As Single
        Dim WW, WWD As String

        If mode = 0 Then
            ' The font scales with BAI and is clamped to 10..60. For FORMNO 45, BAI is divided by
            ' 2, or by 3 when BAI = 1 and by 4 when BAI = 1.5. For example, BAI 3 on form 45 gives
            ' 6, which is raised to 10.
            mainGraphics.FontSize = 4 * FilePackage.FileLyoutModule.BAI
            If FilePackage.FileLyoutModule.FORMNO = 45 Then
                mainGraphics.FontSize = 4 * (FilePackage.FileLyoutModule.BAI / 2)
                If FilePackage.FileLyoutModule.BAI = 1 Then mainGraphics.FontSize = 4 * (FilePackage.FileLyoutModule.BAI / 3)
                If FilePackage.FileLyoutModule.BAI = 1.5 Then mainGraphics.FontSize = 4 * (FilePackage.FileLyoutModule.BAI / 4)
            End If
            If mainGraphics.FontSize < 10 Then mainGraphics.FontSize = 10
            If mainGraphics.FontSize > 60 Then mainGraphics.FontSize = 60
            CH_H = mainGraphics.TextHeight("1" * 0.5)
            ' Half the height of "1" is later subtracted from Y so that the text is centred
            ' vertically on the point.
            CH_H = mainGraphics.TextHeight("1") * 0.5
        Else
            subGraphics.FontSize = 9
            ' In sub mode a fixed negative offset is used, so the text starts 0.2 below the point
            ' instead of being centred.
            CH_H = -0.2
        End If
        I = 1
        ' D_code is saved in S and written back at label 1500 before the routine exits.
        S = FilePackage.FileLyoutModule.D_code
        DEF_DC = 0
        SDC0 = 0

190:    If FilePackage.BoadFileModule.TF_IX(I).flg = 1 And FilePackage.BoadFileModule.TF_IX(I).KASI = 0 Then
            ' Only index entries with flg = 1 and KASI = 0 are walked, over the record range SP up
            ' to but not including EP.
            r = FilePackage.BoadFileModule.TF_IX(I).SP
        Else
            GoTo 500
        End If
1:      If r >= FilePackage.BoadFileModule.TF_IX(I).EP Then GoTo 500
        FilePackage.BoadFileModule.TFDT = FilePackage.BoadFileModule.TF_DT(CInt(r))
        ' A record with IID 9 is not drawn; its R(0) gives the record number where the walk
        ' continues.
        If FilePackage.BoadFileModule.TFDT.IID = 9 Then r = FilePackage.BoadFileModule.TFDT.R(0) : GoTo 1
        'ﾌﾗｸﾞ番号（0以外で有効データ）
        If FilePackage.BoadFileModule.TFDT.flg Then
            '図面コード（共通項目）
            If FilePackage.BoadFileModule.TFDT.R(7) > 0 And (FilePackage.BoadFileModule.TFDT.typ = 13 Or FilePackage.BoadFileModule.TFDT.typ = 2) Then
                ' Only valid type-13 or type-2 records with R(7) > 0 get a label. Their field text
                ' is taken from WW1(0).c, up to 8 characters and stopped at the first zero.
                GETFIELD_TFDT(FilePackage.BoadFileModule.TFDT, WW1(0))
                WW = ""
                ' When the first character is 0, WW stays empty and the number R(7) is printed
                ' instead.
                If WW1(0).c(0) > 0 Then
                    For D = 0 To 7
                        If WW1(0).c(D) = 0 Then Exit For
                        WW = WW & Chr(WW1(0).c(D))
                    Next D
                End If
                GoTo 400
            End If
        End If
2:      r += 1
        GoTo 1

500:    If I = 272 Then GoTo 1500
        ' Index entries 1 to 255 are visited, then 272, and the scan stops after 272.
        I += 1
        If I = 256 Then I = 272
        GoTo 190

400:    If FilePackage.BoadFileModule.TFDT.typ = 13 Then
            ' A type-13 code goes through STAC_TO_DCODE2 only when it differs from the last raw
            ' code seen. A repeat reuses the mapped code held in SDC.
            If SDC0 <> FilePackage.BoadFileModule.TFDT.DCD Then
                SDC0 = FilePackage.BoadFileModule.TFDT.DCD
                SDC = FilePackage.BoadFileModule.TFDT.DCD
                D = FilePackage.BoadFileModule.TFDT.DCD
                STAC_TO_DCODE2(SDC)
                FilePackage.BoadFileModule.TFDT.DCD = SDC
            Else
                FilePackage.BoadFileModule.TFDT.DCD = SDC
            End If
        End If

        ' The DC_TBL lookup runs only when the code changes. If no entry matches, MS keeps the
        ' size of the previous code.
        If FilePackage.BoadFileModule.TFDT.DCD <> DEF_DC Then
            DEF_DC = FilePackage.BoadFileModule.TFDT.DCD
            For D = 1 To FilePackage.BoadFileModule.DC_TBL_MAX
                If FilePackage.BoadFileModule.DC_TBL(D).cd = DEF_DC Then
                    MS = FilePackage.BoadFileModule.DC_TBL(D).R(0)
                    GoTo 1305
                End If
            Next D
        End If

1305:   If MS < CType(mainGraphics.Parent.Parent.Parent, HasTfdataGraphics).MmPerDot * 10 Then GoTo 2
        If mode = 0 Then
            If WW = "" Then
                CH_W = mainGraphics.TextWidth(CStr(FilePackage.BoadFileModule.TFDT.R(7))) / 2
            Else
                CH_W = mainGraphics.TextWidth(WW) / 2
            End If
            ' The colour is sampled inside the label area and inverted with XOR &HFFFFFF, so a
            ' white background (&HFFFFFF) gives black (0) text.
            COL = mainGraphics.Point(FilePackage.BoadFileModule.TFDT.R(0) - CH_W / 2, FilePackage.BoadFileModule.TFDT.R(1) - CH_H / 2)
            COL = COL Xor &HFFFFFF
            mainGraphics.ForeColor = UpgradeUtility.PaletteRGB(COL)
            ' Subtracting half the text width and height centres the printed text on the record's
            ' point.
            mainGraphics.CurrentX = FilePackage.BoadFileModule.TFDT.R(0) - CH_W
            mainGraphics.CurrentY = FilePackage.BoadFileModule.TFDT.R(1) - CH_H
            If WW = "" Then
                mainGraphics.Print(CStr(FilePackage.BoadFileModule.TFDT.R(7)))
            Else
                mainGraphics.Print(WW)
            End If
            GoTo 2
        End If
        If WW = "" Then
            CH_W = subGraphics.TextWidth(CStr(FilePackage.BoadFileModule.TFDT.R(7))) / 2
        Else
            CH_W = subGraphics.TextWidth(WW) / 2
        End If

        COL = subGraphics.Point(FilePackage.BoadFileModule.TFDT.R(0) - CH_W / 2, FilePackage.BoadFileModule.TFDT.R(1) - CH_H / 2)
        COL = COL Xor &HFFFFFF
        subGraphics.ForeColor = UpgradeUtility.PaletteRGB(COL)
        subGraphics.CurrentX = FilePackage.BoadFileModule.TFDT.R(0) - CH_W
        subGraphics.CurrentY = FilePackage.BoadFileModule.TFDT.R(1) - CH_H
        If WW = "" Then
            subGraphics.Print(CStr(FilePackage.BoadFileModule.TFDT.R(7)))
        Else
            subGraphics.Print(WW)
        End If
        GoTo 2

1500:   FilePackage.FileLyoutModule.D_code = S
        Exit Sub
    End Sub

    '   単項目表示用共用
    '   **** Get_DC ****

    Public Function Get_DC_Size(ByRef DC As Short) As Single
        ' Codes below 10 always return 0. Otherwise the result is R(0) of the first DC_TBL entry
        ' whose cd matches, or 0 when none matches.
        If DC >= 10 Then
            '       *** DC =10 以上は表示対象
            Dim I As Short
            Dim DCT As DCAPT_MODULE.DCAPT
            For I = 1 To FilePackage.BoadFileModule.DC_TBL_MAX
                DCT = FilePackage.BoadFileModule.DC_TBL(I)
                If DCT.cd = DC Then
                    Return FilePackage.BoadFileModule.DC_TBL(I).R(0)
                End If
            Next I
        End If
        Return 0
    End Function
    '![Function]
    '
    '   [機能]  新規図面データの初期設定
    '
    '   [引数]  なし
    '
    '   [戻値]  なし
    '
    '!***********************************************************************************************
    Public Sub NEW_DATA_INIT_SUB()

        'WORK AREA (SEL_SP-BCOL) READ AREA

        MAXsel = 1000 'MAX OF SELECT DATA
        ' New T(n) has n + 1 elements, so each array holds indexes 0 to 1000.
        SEL_SP = New Single(MAXsel) {}     'START POINTER
        SEL_EP = New Single(MAXsel) {}     'END POINTER
        SEL_SBP = New Single(MAXsel) {}    'START BROCK POINTER
        SEL_EBP = New Single(MAXsel) {}    'END BROCK POINTER

        MAXbb = 1000  'MAX OF BROCK LINE
        bid = New Single(MAXbb) {}     'BLOCK ID INDEX
        MLINE = New Structures_MODULE.LineData(MAXbb) {}    'MAKE LINE DATA ENTRY (BACKUP FOR READ)
        BCOL = New Integer(2) {}   'BLOCK COLOR

        bdc = New Short(MAXbb) {}      'BROCK TYPE DATA
        brid = New Short(MAXbb) {}     'RANGE ID
        bGno = New Single(MAXbb) {}    'BLOCK GROUP ID No.

        '  星印・矢印管理テーブル削除
        BC_PP = -1
        DoReDim(BC_TFDT, 1, False)

        Dim KKF_FLG As Boolean = True
        ' Menu code 13 passes False to ClearBoard; every other menu code passes True.
        If FilePackage.FileLyoutModule.MENU_code = 13 Then KKF_FLG = False

        DataSetLibrary.DataSet.ActiveBoardFile().ClearBoard(KKF_FLG)

        DO_POIT = 0
        DO_MAX_POIT = 0
        GR_NO = New Short(200) {}

        '' ZOOM UNDO VARIABLE DIM
        MAXdo = 1 'ZOOM UNDO MAX OF DATA
        ' Sized from TF_IX(0).EP as it stands after ClearBoard, with 100 spare entries.
        SEL_FLG = New Byte(FilePackage.BoadFileModule.TF_IX(0).EP + 100) {}

        ' The undo arrays restart with two elements, and DO_POIT and DO_MAX_POIT were zeroed
        ' above.
        ReDim DO_REC(1), DO_F(1), DO_T(1), DO_ACT(1), DO_ST(1), DO_EN(1)
        DO_SCL.Clear()

        '    画面参照点
        ReDim mx(0), my_Renamed(0)

        mx(0) = 0
        my_Renamed(0) = 0
        Draw_XY.flg = False

        ' C_REF_MAX and B_REF_MAX are set to the new array sizes.
        DoReDim(C_REF, 1000, False)
        C_REF(0).flg = 0
        C_REF_MAX = 1000

        DoReDim(B_REF, 100, False)     'フラグのみ使用

        B_REF(0).s = 0
        B_REF_MAX = 100

        ReDim PcolTbl(0)
        RP_TBL_CNT = -1

    End Sub

    ''' <summary>
    ''' Converts between an inch or mm string and a number in mm. For example, Flg 0 with "1" gives
    ''' 25.4, and Flg 2 with 25.4 gives "1.0". An empty string returns -1 and leaves Num as it was.
    ''' Any Flg outside 0..3 changes nothing and returns 0.
    ''' </summary>
    Function NumCnv(ByVal Flg As Short, ByRef Num As Double, ByRef Str As String) As Integer

        '   assembleing ichi(mm)

        '           Flg = 0 : Str(inch) -> Num(mm)
        '           Flg = 1 : Str(mm)   -> Num(mm)
        '           Flg = 2 : Num(mm)   -> Str(inch)
        '           Flg = 3 : Num(mm)   -> Str(mm)

        '   戻り値  0   : Normal End
        '           -1  : 文字列レングス０

        Select Case Flg
            Case 0   'Str(inch) -> Num(mm)
                If Str.Length <= 0 Then Return -1
                ' CDbl throws on non-numeric text; the error is not caught here.
                Num = CDbl(Str) * 25.4

            Case 1   'Str(mm)   -> Num(mm)
                If Str.Length <= 0 Then Return -1
                Num = CDbl(Str)

            Case 2   'Num(mm)   -> Str(inch)
                ' The format keeps at least one decimal and at most seven.
                Str = Format(Num / 25.4, "#####0.0######")
            Case 3   'Num(mm)   -> Str(mm)
                Str = Format(Num, "#####0.0####")
        End Select
        Return 0
    End Function

    ''' <summary>
    ''' Like NumCnv, but Num is mm divided by 1000. For example, "2540" in mm gives 2.54, and "1" in
    ''' inches gives 0.0254. Flg 2 and 3 multiply by 1000 before formatting, with up to three
    ''' decimals.
    ''' </summary>
    Function NumCnvS(ByVal Flg As Short, ByRef Num As Double, ByRef Str As String) As Integer

        '   sasie nakaze (100mm thre decimal places)

        '   Flg = 0 : Str(inch) -> Num(100mm)
        '   Flg = 1 : Str(mm)   -> Num(100mm)
        '   Flg = 2 : Num(mm)   -> Str(inch)
        '   Flg = 3 : Num(mm)   -> Str(mm)

        '   戻り値  0   : Normal End
        '           -1  : 文字列レングス０

        Select Case Flg
            Case 0   'Str(inch) -> Num(mm)
                If Str.Length <= 0 Then Return -1
                Num = CDbl(Str) * 25.4 / 1000

            Case 1   'Str(mm)   -> Num(mm)
                If Str.Length <= 0 Then Return -1
                Num = CDbl(Str) / 1000

            Case 2   'Num(mm)   -> Str(inch)
                Str = Format(Num * 1000 / 25.4, "#####0.0##")
            Case 3   'Num(mm)   -> Str(mm)

                Str = Format(Num * 1000, "#####0.0##")
        End Select

        Return 0
    End Function

    '         sasie nakaze (10mm で warifuru)

    '         Flg = 0 : Str(inch) -> Num(10mm)
    '         Flg = 1 : Str(mm)   -> Num(10mm)
    '         Flg = 2 : Num(mm)   -> Str(inch)
    '         Flg = 3 : Num(mm)   -> Str(mm)

    '         戻り値  0   : Normal End
    '                 -1  : 文字列レングス０

    Function NumCnvS2(ByVal Flg As Short, ByRef Num As Double, ByRef Str As String) As Integer


        ' Same scheme with a factor of 10. For example, "25.4" in mm gives 2.54, and Flg 3 with
        ' 2.54 gives "25.4".
        Select Case Flg
            Case 0   'Str(inch) -> Num(mm)
                If Str.Length <= 0 Then Return -1
                Num = CDbl(Str) * 25.4 / 10

            Case 1   'Str(mm)   -> Num(mm)
                If Str.Length <= 0 Then Return -1
                Num = CDbl(Str) / 10

            Case 2   'Num(mm)   -> Str(inch)
                Str = Format(Num * 10 / 25.4, "#####0.0##")
            Case 3   'Num(mm)   -> Str(mm)
                Str = Format(Num * 10, "#####0.0##")
        End Select

        Return 0
    End Function

    '   - Kugiri Buraketta car StrSep('            Vue.Stra, Sep, 3)

    Function StrSep(ByRef OrgStr As String, ByRef Sep As String, ByRef num As Integer) As String
        ' Returns field num (1-based) of OrgStr split on Sep, or "" when there are too few fields.
        ' For example, StrSep("a, b, c", ",", 2) returns "b" and num = 4 returns "".
        Dim Str As String '-- wa ----
        Dim C_Str As String '-- wa ----
        Dim Flg As Short

        StrSep = "" : Str = ""
        C_Str = ""

        ' Empty input, a separator longer than the text, or num = 0 gives "" at once.
        If OrgStr.Length = 0 Or Sep.Length = 0 Or OrgStr.Length < Sep.Length Or num = 0 Then
            Exit Function
        End If

        Flg = 0
        Do
            ' Takes effect only on the first pass, because the loop exits whenever the remainder
            ' becomes empty.
            If C_Str.Length = 0 Then C_Str = OrgStr
            If InStr(C_Str, Sep) > 0 Then
                If Flg = num - 1 Then
                    Str = Left(C_Str, InStr(C_Str, Sep) - 1)
                    Exit Do
                End If
                ' Drops the text up to and including the first separator and trims the rest.
                ' Fields after the first therefore lose surrounding spaces, while the first field
                ' is returned untrimmed.
                C_Str = Trim(Mid(C_Str, InStr(C_Str, Sep) + Sep.Length, C_Str.Length - InStr(C_Str, Sep) - Sep.Length + 1))
                ' A trailing separator leaves nothing after it, so asking for the field past it
                ' returns "".
                If C_Str.Length = 0 Then Str = "" : Exit Do
                Flg += 1
            ElseIf Flg = num - 1 Then
                Str = C_Str : Exit Do
            Else
                Exit Do
            End If
        Loop

        StrSep = Str
    End Function

End Module
