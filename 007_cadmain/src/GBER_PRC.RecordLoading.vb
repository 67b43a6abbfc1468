' Reads one text record of a Gerber-style plot file and applies it to form-level state: number
' format and unit scale, aperture and macro registration, offsets, scale factors, units, polarity,
' mirroring and repeat settings. GBEdit classifies the record into a command number and a status,
' and a Select Case dispatches on that number; while the status stays positive it calls GBEdit
' again on an emptied record. Scale factors and units feed the KETA divisors only when a format
' record is processed, so those records must come before it. A dark-polarity record can also move
' pending fill data between sources through PD_Proc, PD_Tbl and PD_Tbl2.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports Common.UpgradeUtility
Imports DataSetLibrary.FilePackage
Partial Friend Class GBER_PRC
    Inherits System.Windows.Forms.Form
#Region "フィールド"
    ''' <summary>
    ''' Source number that ACT_SOU_NO is restored to after PD_Proc runs on PUT_SOU_NO. Its EP
    ''' counter is reset to its SP just before that.
    ''' </summary>
    Dim WK_SOU_NO As Short
    ''' <summary>
    ''' Source made active while PD_Proc runs. After the PD_Tbl2 move, its EP counter is reset to
    ''' its own SP.
    ''' </summary>
    Dim PUT_SOU_NO As Short 'ﾌｧｲﾙ追加設定ﾃﾞｰﾀの仮受け ﾕｰｻﾞｰ用ｸﾚｰﾑ 20040227
    ''' <summary>
    ''' Receives TF_IX(ACT_SOU_NO).EP each time a repeat record (command 9) is read.
    ''' </summary>
    Dim mp As Single
#End Region

    ''' <summary>
    ''' X, Y, SVOX and SVOY receive the accumulated offsets from command 4. Men, MenXY and SVMenX
    ''' receive the repeat counts and spacing from command 9, so Men and MenXY need at least indexes
    ''' 0 and 1. rec may be cleared by the loop at LP1.
    ''' </summary>
    Private Function LoadGerberRecode(ByRef rec As String, ByRef X As Single, ByRef Y As Single, ByRef SVOX As Single, ByRef SVOY As Single, ByRef Men() As Short, ByRef MenXY() As Single, ByRef SVMenX As Short) As Integer
        '----------------------------------------------------------------------
        '○機能：１レコードの読み込み
        '        GOTO,D,M,AP系以外の処理を行う。
        '○戻値：0 = 正常、 1 = __END__、G00-G03、D01-D03
        '○機能詳細：
        '○備考：
        '----------------------------------------------------------------------

        Dim i As Integer
        Dim Command As Short
        Dim ANS As Integer
        Dim S1 As String
        Dim S2() As String
        Dim S3 As String
        Dim S4 As Single
        Dim s0X As String
        Dim s0Y As String

        Dim BAI As String
        Dim BAI2() As String
        Dim SVS As String
        'MAXMIN用 20040224
        Dim dd_fm As Integer
        ' Destination EP and CNT of the active source, used while pending PD_Tbl2 records are
        ' moved into it.
        Dim dd_ENP As Single, dd_SP As Integer
        Dim dd_rr As Single

LP1:
        'TF-CODES  = ＲＥＣ
        'TFDT-DCS(0) = Ｇ／Ｘ／Ｙ
        'TFDT-DCS(1) = Ｄ
        'TFDT-DCS(2) = Ｍ／Ｘ／Ｙ
        'TFDT-DCS(3) = Ａ／Ｘ／Ｙ

        ANS = GBEdit(rec, Command)

        ' A negative status or command ends the call with 1. Only command -1 writes an error, so
        ' other negative results pass silently.
        If ANS < 0 Or Command < 0 Then
            If Command = -1 Then
                SVS = ResourcesGetString(7389)
                ErrorIO.PutError(rec, SVS)
            End If
            Return 1
        End If

        ' exflg is set for every positive command, including ones that later fail and return -1.
        If Command > 0 Then exflg = 1
        ' Command 0 goes to LOAD_NEXT and returns 0. Negative commands have already returned
        ' above.
        If Command <= 0 Then GoTo LOAD_NEXT

        Select Case Command
            Case 1
                ' Format record. Trace "FSLAX24Y24": drop 2 chars to "LAX24Y24", drop L to
                ' "AX24Y24". A sets absolute mode (PP(2)=0, ABS_SW=0), giving "X24Y24" and then
                ' "24Y24". Splitting on Y gives Form99 = 2 and 4.
                S1 = VB.Right(rec, rec.Length - 2) 'G-CODE切り取り
                If S1.Chars(0) = "T" Then
                    SVS = ResourcesGetString(7387)
                    ErrorIO.PutError(rec, SVS)
                    Return -1
                End If
                If S1.Chars(0) = "L" Or S1.Chars(0) = "D" Then
                    S1 = VB.Right(S1, S1.Length - 1) 'L、Dの時は、G-CODE切り取り
                End If
                If S1.Chars(0) = "A" Then
                    PP(2) = 0
                    ABS_SW = 0
                End If
                If S1.Chars(0) = "I" Then
                    PP(2) = 1
                    ABS_SW = 1
                End If
                If S1.Chars(0) = "A" Or S1.Chars(0) = "I" Then
                    S1 = VB.Right(S1, S1.Length - 1) 'A、I時は、G-CODE切り取り
                End If
                ' With an N or G prefix, everything up to the first X is discarded. At least 3
                ' chars must follow that X.
                If S1.Chars(0) = "N" Or S1.Chars(0) = "G" Then
                    S2 = S1.Split(New Char() {"X"c}) 'VBUPGRADE
                    If S2.Length < 2 Then
                        SVS = ResourcesGetString(7214)
                        ErrorIO.PutError(rec, SVS)
                        Return -1
                    End If
                    If S2(1).Length < 3 Then
                        SVS = ResourcesGetString(7214)
                        ErrorIO.PutError(rec, SVS)
                        Return -1
                    End If
                    S1 = "X" & S2(1)
                End If
                S1 = VB.Right(S1, S1.Length - 1) 'Xを削除
                S2 = S1.Split(New Char() {"Y"c}) 'VBUPGRADE
                ' Exactly two digits must precede Y: Form99(0) takes the first and Form99(1) the
                ' second, through Val of each character.
                If S2(0).Length <> 2 Then
                    SVS = ResourcesGetString(7385)
                    ErrorIO.PutError(rec, SVS)
                    Return -1
                End If
                S3 = S2(0)
                Form99(0) = Val(S3.Chars(0))
                Form99(1) = Val(S3.Chars(1))
                S1 = S2(1)
                ' The Y digits end at D or, failing that, at M. They must equal the X digits
                ' exactly, or the record is rejected.
                S2 = S1.Split(New Char() {"D"c}) 'VBUPGRADE
                If S2.Length > 1 Then
                    S1 = S2(0)
                Else
                    S2 = S1.Split(New Char() {"M"c}) 'VBUPGRADE
                    If S2.Length > 1 Then
                        S1 = S2(0)
                    End If
                End If

                If S1 <> S3 Then
                    SVS = ResourcesGetString(7386)
                    ErrorIO.PutError(rec, SVS)
                    Return -1
                End If
                ' Each divisor is one unit of the last format digit. For example, with
                ' Form99(1)=4, KETA is 0.0001, or 0.00254 when PP(1)=1 (inch). KETA1 and KETA2
                ' also multiply in BaiXY, so they use whatever scale was set before this record.
                KETA1 = 1 / 10 ^ Form99(1) * IIf(PP(1) = 1, BaiXY(0) * 25.4, BaiXY(0))
                KETA2 = 1 / 10 ^ Form99(1) * IIf(PP(1) = 1, BaiXY(1) * 25.4, BaiXY(1))
                KETA = 1 / 10 ^ Form99(1) * IIf(PP(1) = 1, 25.4, 1)
            Case 2
                Dim DCRET As Integer
                DCRET = 0
                ' With the extension switch on, ADReg is first called with mode 2. A positive
                ' result is logged in EX_DC and ends the call with 1. Results -1 and -2 report
                ' different errors and return -1, and other negatives return 1 silently. Zero
                ' falls through to a mode 1 registration.
                If EXT_GBR_SW.Checked Then
                    DCRET = ADReg(rec, 2)
                    If DCRET > 0 Then
                        ' EX_DC grows 100 columns at a time once EX_CNT passes EX_MAX. ReDim
                        ' Preserve is allowed here because only the last dimension changes.
                        EX_CNT = EX_CNT + 1
                        If EX_CNT > EX_MAX Then
                            EX_MAX = EX_MAX + 100
                            ReDim Preserve EX_DC(1, EX_MAX)
                        End If
                        EX_DC(0, EX_CNT) = CInt(rec)
                        EX_DC(1, EX_CNT) = DCRET
                        Return 1
                    ElseIf DCRET < 0 Then
                        If DCRET = -1 Then
                            SVS = ResourcesGetString(924) & " " & rec
                        ElseIf DCRET = -2 Then
                            SVS = ResourcesGetString(7382) & " " & rec
                        Else
                            Return 1
                        End If
                        ErrorIO.PutError(rec, SVS)
                        Return -1
                    End If
                    DCRET = 1
                End If

                ' Mode 0 without the switch, mode 1 after a zero extension result. Here -3 returns
                ' 1 quietly; other negatives only log an error and processing continues.
                DCRET = ADReg(rec, DCRET)
                If DCRET < 0 Then
                    If DCRET = -3 Then Return 1
                    SVS = ResourcesGetString(924) & " " & rec
                    ErrorIO.PutError(rec, SVS)
                ElseIf DCRET > 0 Then
                    If EXT_GBR_SW.Checked Then
                        EX_CNT = EX_CNT + 1
                        If EX_CNT > EX_MAX Then
                            EX_MAX = EX_MAX + 100
                            ReDim Preserve EX_DC(1, EX_MAX)
                        End If
                        EX_DC(0, EX_CNT) = CInt(rec)
                        EX_DC(1, EX_CNT) = DCRET
                    End If
                End If
            Case 3
                ' A macro registration failure is logged but does not change the return value.
                If AMReg(rec, 0) < 0 Then
                    SVS = ResourcesGetString(7382) & " " & rec
                    ErrorIO.PutError(rec, SVS)
                End If
            Case 4
                ' Offsets accumulate rather than replace. For example, A0.5 in inch mode adds 12.7
                ' to OfX; with KETA 0.00254 that makes LX and LBX 5000 if OfX started at 0. Only
                ' leading sign, dot and digit characters after the first A or B are read.
                S1 = VB.Right(rec, rec.Length - 2)

                S2 = S1.Split(New Char() {"A"c}) 'VBUPGRADE
                If S2.Length > 1 Then
                    s0X = ""
                    For i = 0 To S2(1).Length - 1
                        If S2(1).Chars(i) <> "." And _
                           S2(1).Chars(i) <> "-" And _
                           S2(1).Chars(i) <> "+" And _
                           (S2(1).Chars(i) < "0" Or _
                           S2(1).Chars(i) > "9") Then Exit For
                        s0X = s0X & (S2(1).Chars(i))
                    Next i
                    S4 = Val(s0X)
                    If PP(1) <> 0 Then S4 = S4 * 25.4 'フィルムのプロットをしていたら
                    OfX = OfX + S4
                    BX = OfX
                    X = OfX
                    SVOX = OfX
                    LBX = CLng(OfX / KETA)
                    LX = CLng(OfX / KETA)
                End If
                S2 = S1.Split(New Char() {"B"c}) 'VBUPGRADE
                If S2.Length > 1 Then
                    s0Y = ""
                    For i = 1 To Len(S2(1))
                        If Mid(S2(1), i, 1) <> "." And Mid(S2(1), i, 1) <> "-" _
                        And Mid(S2(1), i, 1) <> "+" And (Mid(S2(1), i, 1) < "0" Or Mid(S2(1), i, 1) > "9") Then Exit For
                        s0Y = s0Y & Mid(S2(1), i, 1)
                    Next i
                    S4 = Val(s0Y)
                    If PP(1) <> 0 Then S4 = S4 * 25.4
                    OfY = OfY + S4
                    BY = OfY
                    Y = OfY
                    SVOY = OfY
                    LBY = CLng(OfY / KETA)
                    LY = CLng(OfY / KETA)
                End If
            Case 5
                ' The first 3 chars are dropped and the rest is split at B. For example,
                ' "SFA1.5B2" gives BaiXY = 1.5 and 2. Without a B part, BaiXY(1) keeps its prior
                ' value.
                BAI = VB.Right(rec, rec.Length - 3)
                BAI2 = BAI.Split(New Char() {"B"c}) 'VBUPGRADE
                BaiXY(0) = Val(BAI2(0))
                If BAI2.Length > 1 Then BaiXY(1) = Val(BAI2(1))
            Case 6
                Dim BF As String
                BF = VB.Right(rec, rec.Length - 2)
                ' Only a record whose text after 2 chars starts with IN sets inch mode (PP(1)=1);
                ' any other text sets 0.
                If VB.Left(BF, 2) = "IN" Then
                    PP(1) = 1
                Else
                    PP(1) = 0
                End If
            Case 7
                '（暫定）
                If BB > 0 Then
                    MAXMIN(3, BX1, BY1, BX2, BY2)

                    '移動後ＥＰ□記録時の範囲
                    TFDT_MLINE_set((0), (1))
                    BB = 0
                    PdW = TpGet(EP_Save)
                    dd_fm = 0
                    If PD_Tbl(0, 0) = 0 Then
                        dd_fm = 1
                    Else
                        If PdW <> PD_Tbl(1, PD_Tbl(0, 0)) Then
                            dd_fm = 1
                        End If
                    End If
                    If dd_fm = 1 Then
                        If LPDC = 1 Then
                            If PdKind Mod 2 = 0 Then PdKind = PdKind + 1                       '∠D時
                        Else
                            If (PdKind \ 2) = 0 Then PdKind = PdKind + 2
                        End If
                        PD_Tbl.Add(LPDC, PdW, MenFlg)
                    End If
                End If

                ' DSW becomes 2 for both LPD and LPC.
                If VB.Left(rec, 3) = "LPD" Or VB.Left(rec, 3) = "LPC" Then
                    DSW = 2
                End If
                If VB.Left(rec, 3) = "LPD" Then
                    ' The move runs only when PD_Tbl has entries and PdKind exceeds 2, for example
                    ' 3 when both bits above are set. ACT_SOU_NO is switched to PUT_SOU_NO for
                    ' PD_Proc and then restored to WK_SOU_NO.
                    If (PD_Tbl(0, 0) > 0) AndAlso (PdKind > 2) Then
                        ACT_SOU_NO = (PUT_SOU_NO)
                        DataSetLibrary.DataSet.ActiveBoardFile.TFDT_SOU_set(ACT_SOU_NO)

                        PD_Proc()
                        DataSetLibrary.DataSet.ActiveBoardFile.Tfix.SetEP_CNT(WK_SOU_NO, TF_IX(WK_SOU_NO).SP, 0, 0)
                        ACT_SOU_NO = WK_SOU_NO '1999.7.12
                        PdF = True
                        If PD_Tbl2(0, 0) > 0 Then
                            dd_ENP = TF_IX(ACT_SOU_NO).EP
                            dd_SP = TF_IX(ACT_SOU_NO).CNT
                            For IJ As Integer = 1 To PD_Tbl2(0, 0)
                                ' Each PD_Tbl2 entry is a start index into TF_DT. The walk steps
                                ' forward past records whose flg is not positive, and it jumps to
                                ' R(0) on IID 9 records. Each active record it reaches is written
                                ' to the active source, and its flag is cleared so later walks
                                ' skip it.
                                dd_rr = PD_Tbl2(1, IJ) '2004/01/23

Loopdd:
                                TFDT = TF_DT(CInt(dd_rr))
                                If TFDT.flg > 0 Then
                                    If TFDT.IID = 9 Then
                                        dd_rr = TFDT.R(0)
                                        GoTo Loopdd
                                    Else
                                        TFDT.L = ACT_SOU_NO
                                        TFDT_set(dd_ENP, dd_SP, 0)
                                        If TFDT.RID = 1 Or TFDT.RID = 2 Then
                                            ' RID 1 and 2 records also add EP_Save to PD_Tbl.
                                            PD_Tbl.Add(1, EP_Save, MenFlg)
                                        End If
                                        DataSetLibrary.DataSet.ActiveBoardFile.Tfdt.Setflg(dd_rr, 0)
                                        ' The walk for this entry ends only at an active,
                                        ' non-IID-9 record with RID 1 or 4.
                                        If TFDT.RID = 1 Or TFDT.RID = 4 Then GoTo NextT '2004/01/23
                                    End If
                                End If
                                dd_rr = dd_rr + 1
                                GoTo Loopdd
NextT:
                            Next
                            ' After all entries are moved, the active source's EP and CNT are
                            ' stored, PUT_SOU_NO's EP is reset to its SP, and PD_Tbl2 is emptied.
                            ' PdKind restarts at 1.
                            DataSetLibrary.DataSet.ActiveBoardFile.Tfix.SetEP_CNT(ACT_SOU_NO, dd_ENP, dd_SP, 0)
                            DataSetLibrary.DataSet.ActiveBoardFile.Tfix.SetEP_CNT(PUT_SOU_NO, TF_IX(PUT_SOU_NO).SP, 0, 0)
                            PD_Tbl2.Clear()
                            PdKind = 1
                        End If
                    End If
                    ' LPDC is 1 after every LPD record, whether or not the move ran.
                    LPDC = 1
                End If
                If VB.Left(rec, 3) = "LPC" Then
                    LPDC = 2
                    ' RinN is cleared on LPC only when it is positive; zero and negative values
                    ' stay.
                    If RinN > 0 Then
                        RinN = 0
                    End If
                End If
                ' PJ_sw mirrors the current LPDC after every polarity record.
                PJ_sw = LPDC
            Case 8
                '2004/01/20new
                If VB.Left(rec, 6) = "MIA0B0" Then
                    MRsw = 0
                ElseIf VB.Left(rec, 4) = "MIA0" Then
                    MRsw = 2
                    MXY = 0
                Else
                    MRsw = 1
                    MXY = 0
                End If
            Case 9

                '   M51
                S2 = rec.Split(New Char() {"X"c}) 'VBUPGRADE
                If S2.Length > 1 Then
                    s0X = ""
                    For i = 0 To S2(1).Length - 1
                        If S2(1).Chars(i) < "0" Or _
                           S2(1).Chars(i) > "9" Then Exit For
                        s0X = s0X & S2(1).Chars(i)
                    Next i
                    Men(0) = Val(s0X)
                    If Men(0) < 1 Then Men(0) = 1
                    SVMenX = Men(0)
                End If

                S2 = rec.Split(New Char() {"Y"c}) 'VBUPGRADE
                If S2.Length > 1 Then
                    s0Y = ""
                    For i = 0 To S2(1).Length - 1
                        If S2(1).Chars(i) < "0" Or _
                           S2(1).Chars(i) > "9" Then Exit For
                        s0Y = s0Y & S2(1).Chars(i)
                    Next i
                    Men(1) = Val(s0Y)
                    If Men(1) < 1 Then Men(1) = 1
                End If

                S2 = rec.Split(New Char() {"I"c}) 'VBUPGRADE
                If S2.Length > 1 Then
                    s0X = ""
                    For i = 0 To S2(1).Length - 1
                        If S2(1).Chars(i) <> "." And _
                           S2(1).Chars(i) <> "-" And _
                           S2(1).Chars(i) <> "+" And _
                           (S2(1).Chars(i) < "0" Or _
                           S2(1).Chars(i) > "9") Then Exit For
                        s0X = s0X & CStr(S2(1).Chars(i))
                    Next i
                    MenXY(0) = Val(s0X)
                    If PP(1) <> 0 Then MenXY(0) = MenXY(0) * 25.4
                End If

                S2 = rec.Split(New Char() {"J"c}) 'VBUPGRADE
                If S2.Length > 1 Then
                    s0Y = ""
                    For i = 0 To S2(1).Length - 1
                        If S2(1).Chars(i) <> "." And _
                           S2(1).Chars(i) <> "-" And _
                           S2(1).Chars(i) <> "+" And _
                           (S2(1).Chars(i) < "0" Or _
                           S2(1).Chars(i) > "9") Then Exit For
                        s0Y = s0Y & CStr(S2(1).Chars(i))
                    Next i
                    MenXY(1) = Val(s0Y)
                    If PP(1) <> 0 Then MenXY(1) = MenXY(1) * 25.4
                End If

                mp = TF_IX(ACT_SOU_NO).EP
                '2004/01/29new

                For IJ As Short = 0 To 1
                    ' Men2 and MenXY2 keep copies for use after this call.
                    Men2(IJ) = Men(IJ)
                    MenXY2(IJ) = MenXY(IJ)
                Next
                ' MenFlg is 1 when either spacing exceeds 1. For example, I5.0J0 gives 1 and
                ' I0.5J0.5 gives 0.
                If (MenXY(0) > 1 Or MenXY(1) > 1) And (MenXY(0) <> 0 Or MenXY(1) <> 0) Then
                    MenFlg = 1
                Else
                    MenFlg = 0
                End If
                '2004/01/29new↑
            Case 10
                ' Both values are cleared; nothing else is read from this record.
                StRinW = 0
                StRinDC = 0

        End Select

        ' A positive status means more is pending: rec is emptied and GBEdit runs again before the
        ' call returns.
        If ANS > 0 Then rec = "" : GoTo LP1


        ' Returns 1 after a positive command finishes without an early return.
        LoadGerberRecode = 1
        Exit Function

LOAD_NEXT:
        LoadGerberRecode = 0


    End Function
#Region "クラス外変数"
    ''' <summary>
    ''' Cleared by an LPC polarity record when positive.
    ''' </summary>
    Private RinN As Long 'MOVE RINYA
#End Region

End Class
