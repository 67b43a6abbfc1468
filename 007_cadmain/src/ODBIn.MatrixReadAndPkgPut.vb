' Reads a text layer matrix for a board, fills the step selector and the shared layer and drill
' tables, and places package references on the design's reference layers. MatrixRead works as a
' small state machine over the lines. Step blocks supply step names to StepCmb. Each layer block
' is buffered until its closing brace and then sorted by context, type, polarity and name. Each
' kept layer gets an internal layer number from entries in Pcnv, and counters shared across blocks
' give repeated types successive slots. PkgPut passes a placement to PkgChg, appends one type 17
' record to layer 270 plus the side, and adds the reference to the growing C_REF list.
Imports LicenseKey.Access
Imports System.IO
Imports Microsoft.VisualBasic.Compatibility
Imports Microsoft.VisualBasic.PowerPacks
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports System.Math
Imports Common
Imports Common.MATH_MODULE
Imports Common.MATH_MODULE.VarsOf
Imports Common.CASTTYPE_MODULE
Imports Common.Structures_MODULE
Imports Common.Declare_Nclstd
Imports Common.Declare_Opnfil
Imports Common.Declare_GUI
Imports Common.Declare_GRP
Imports Common.COMMON_MODULE
Imports Common.LineUtility
Imports Common.SystemUtility
Imports Common.Math3DUtility
Imports Common.MathUtility
Imports Common.ArcUtility
Imports Common.StringUtility
Imports Common.CircleUtility
Imports Common.PointUtility
Imports Common.BreakData
Imports Common.UnitUtility
Imports DataSetLibrary.FilePackage

Partial Public Class ODBIn
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns 0 once the whole text is read, and -1 when the path does not exist or any runtime
    ''' error occurs. The real results are left in the shared fields LayerCnt, DrillCnt, PCnt,
    ''' CompFlg, LayerData and DrillData. flg works as two switches: an odd value accepts only BOARD
    ''' context layers, and any nonzero value runs FeatureChk2 and maps layers to table numbers.
    ''' With flg = 0, layers are numbered by the running copper count. The default of 1 ignores MISC
    ''' layers and turns mapping on.
    ''' </summary>
    Private Function MatrixRead(ByVal FName As String, Optional ByVal flg As Integer = 1) As Integer
        Dim i, ii, j, loc As Integer
        Dim Num As Integer
        Dim Pol As Integer
        Dim WW As String
        Dim LyName As String
        ' Str holds the lines of the current layer block, between the LAYER line and its closing
        ' brace. j counts those lines and is reset at each LAYER line.
        Dim Str(100) As String
        Dim sr As StreamReader
        Dim k1 As Integer

        ' Any runtime error jumps to ERR_, which disposes the reader if it was opened and reports
        ' -1. Counts reached before the error remain in the shared fields.
        On Error GoTo ERR_

        ' A missing path returns -1 before any shared count is reset, so tables from an earlier
        ' read stay as they were.
        If File.Exists(FName) = False Then
            Return -1
        End If

        Dim Stat As Integer = 0
        Dim TPstack As Integer
        ' These counters last for one call. SoldP, SP, DP and RP count the solder mask, paste,
        ' silk and rout layers seen so far and pick the first, second or later slot. BP steps
        ' through the inner signal codes. DocP and LP are cursors, so successive layers of one
        ' kind take different entries.
        Dim BP, SoldP, SP, DP, RP, CP, DocP, LP As Integer
        Dim TMP As String

        ' The shared counts are reset so each call rebuilds the tables from index 0. RoutCnt is
        ' not reset here and is only adjusted after the read loop.
        LayerCnt = 0
        DrillCnt = 0
        PCnt = 0
        CompFlg = 0
        BP = 0
        DocP = 0
        SoldP = 0
        SP = 0
        DP = 0
        RP = 0
        CP = 0

        ' The selector always starts with the placeholder "未設定" ahead of the step names, so it is
        ' never empty after a read.
        StepCmb.Items.Clear()
        StepCmb.Items.Add("未設定")

        'ファイルオープン
        sr = New StreamReader(FName)

        'データ読み込み
        While sr.EndOfStream = False
            TMP = Trim(sr.ReadLine)
            TMP = STrim(TMP)
            If TMP.Length <= 0 Then
                Continue While
                'ブランク読み飛ばし
            End If
            ' This test runs before the brace and LAYER checks. Any line containing STEP anywhere,
            ' in any case, switches to step state and is itself skipped.
            If InStr(UCase(TMP), "STEP") > 0 Then
                Stat = 1
                Continue While
                '先頭データであればSTEPを確認(スルー)
            End If
            ' A closing brace ends the current block. Only a layer block with at least one
            ' buffered line is classified, and afterwards Stat goes back to 0.
            If InStr(TMP, "}") > 0 Then
                'SWITCH ブロック
                If Stat = 2 And j > 0 Then
                    ' Only the first CONTEXT line decides. BOARD gives Num 1. Any other value
                    ' stops the search, leaving Num at 0 when flg is odd; otherwise MISC gives Num
                    ' 2. For example, flg = 1 with a MISC context leaves Num at 0, so the block is
                    ' dropped.
                    For loc = 0 To j - 1
                        If InStr(UCase(Str(loc)), "CONTEXT") > 0 Then
                            WW = StrSep(Str(loc), "=", 2)
                            If InStr(UCase(WW), "BOARD") > 0 Then '金型以外は読み込まない
                                Num = 1
                                Exit For
                            Else
                                If flg Mod 2 <> 0 Then Exit For
                                If InStr(UCase(WW), "MISC") > 0 Then
                                    Num = 2
                                End If
                                Exit For
                            End If
                        End If
                    Next loc

                    ' TPstack encodes the value of the first TYPE line as follows: 0 signal, 1
                    ' mixed, 2 power/ground, 3 solder mask, 4 paste, 5 silk screen, 6 document, 7
                    ' drill, 8 rout, 9 component, 10 dielectric, 11 mask, 12 conductive paste. It
                    ' stays -1 for any other value. The match is exact and case sensitive on the
                    ' value StrSep returns.
                    If Num > 0 Then
                        TPstack = -1
                        For loc = 0 To j - 1
                            If InStr(UCase(Str(loc)), "TYPE") > 0 Then
                                WW = StrSep(Str(loc), "=", 2)
                                ' For MISC blocks (Num 2), only DOCUMENT, DIELECTRIC, MASK and
                                ' CONDUCTIVE_PASTE are kept. The per-type counters are bumped
                                ' here, before FeatureChk2 runs, so PCnt counts each board copper
                                ' layer even if its block is skipped later.
                                Select Case WW
                                    Case "SIGNAL"
                                        If Num = 2 Then Exit For
                                        TPstack = 0
                                        PCnt += 1
                                        Exit For
                                    Case "MIXED"
                                        If Num = 2 Then Exit For
                                        TPstack = 1
                                        PCnt += 1
                                        Exit For
                                    Case "POWER_GROUND"
                                        If Num = 2 Then Exit For
                                        TPstack = 2
                                        PCnt += 1
                                        Exit For
                                    Case "SOLDER_MASK"
                                        If Num = 2 Then Exit For
                                        TPstack = 3
                                        SoldP += 1
                                        Exit For

                                    Case "SOLDER_PASTE"
                                        If Num = 2 Then Exit For
                                        TPstack = 4
                                        SP += 1
                                        Exit For

                                    Case "SILK_SCREEN"
                                        If Num = 2 Then Exit For
                                        TPstack = 5
                                        DP += 1
                                        Exit For

                                    Case "DOCUMENT"
                                        TPstack = 6
                                        Exit For

                                    Case "DRILL"
                                        If Num = 2 Then Exit For
                                        TPstack = 7
                                        Exit For

                                    Case "ROUT"
                                        If Num = 2 Then Exit For
                                        TPstack = 8
                                        RP += 1
                                        Exit For

                                    Case "COMPONENT"
                                        If Num = 2 Then Exit For
                                        TPstack = 9
                                        Exit For

                                    Case "DIELECTRIC"
                                        TPstack = 10
                                        Exit For

                                    Case "MASK"
                                        TPstack = 11
                                        Exit For

                                    Case "CONDUCTIVE_PASTE"
                                        TPstack = 12
                                        Exit For
                                End Select
                                Exit For
                            End If
                        Next loc
                        ' Unknown or rejected types fall through and nothing is recorded for the
                        ' block.
                        If TPstack < 0 Then
                        Else
                            For loc = 0 To j - 1
                                ' Any POLARITY value other than POSITIVE, such as NEGATIVE, yields
                                ' 2.
                                If InStr(UCase(Str(loc)), "POLARITY") > 0 Then
                                    WW = StrSep(Str(loc), "=", 2)
                                    If UCase(WW) = "POSITIVE" Then
                                        Pol = 1
                                    Else
                                        Pol = 2
                                    End If
                                    Exit For
                                End If
                            Next loc
                            For loc = 0 To j - 1
                                ' Requiring NAME at position 1 keeps START_NAME and END_NAME lines
                                ' from being taken as the layer name. This loop also leaves loc on
                                ' the NAME line, which the component case reads below.
                                If InStr(UCase(Trim(Str(loc))), "NAME") = 1 Then
                                    LyName = StrSep(Str(loc), "=", 2)
                                    Exit For
                                End If
                            Next loc

                            ' Drill layers are recorded only when flg is nonzero, and they go to
                            ' DrillData rather than LayerData.
                            If TPstack = 7 Then
                                If flg <> 0 Then
                                    ' A zero result from FeatureChk2 drops the drill layer without
                                    ' storing it.
                                    If FeatureChk2(FName, TPstack, LyName) = 0 Then
                                        Continue While
                                    End If

                                    Dim k As Integer
                                    ' START_NAME and END_NAME name the first and last layers the
                                    ' drill spans. Each name is looked up in the LayerData entries
                                    ' built from earlier blocks, and the Pcnv entry with the same
                                    ' LNO supplies its PNo. A name that cannot be matched leaves
                                    ' the value at 0.
                                    For loc = 0 To j - 1
                                        If InStr(UCase(Str(loc)), "START_NAME") > 0 Then
                                            k = 0
                                            WW = StrSep(Str(loc), "=", 2)
                                            If WW.Length > 0 Then
                                                'label()のデータを確認
                                                For i = 0 To LayerCnt - 1
                                                    If LayerData(i).Name = WW Then
                                                        For k1 = 1 To Pcnv(0).PNo
                                                            If Pcnv(k1).LNO = LayerData(i).Lno Then
                                                                k = Pcnv(k1).PNo
                                                                Exit For
                                                            End If
                                                        Next k1
                                                        Exit For
                                                    End If
                                                Next i
                                            End If
                                        ElseIf InStr(UCase(Str(loc)), "END_NAME") > 0 Then
                                            ii = 0
                                            WW = StrSep(Str(loc), "=", 2)
                                            If WW.Length > 0 Then
                                                For i = 0 To LayerCnt - 1
                                                    If LayerData(i).Name = WW Then
                                                        For k1 = 1 To Pcnv(0).PNo
                                                            If Pcnv(k1).LNO = LayerData(i).Lno Then
                                                                ii = Pcnv(k1).PNo
                                                                Exit For
                                                            End If
                                                        Next k1
                                                        Exit For
                                                    End If
                                                Next i
                                            End If
                                        End If
                                    Next loc
                                    If k < 0 Or ii < 0 Then
                                    Else
                                        ' Each accepted drill block appends one DrillData entry.
                                        ' Lno and Lno2 hold the PNo values found for the start and
                                        ' end layers.
                                        DrillData(DrillCnt).Flg = 0
                                        DrillData(DrillCnt).Attr = TPstack
                                        DrillData(DrillCnt).Poj = Pol
                                        DrillData(DrillCnt).Name = LyName
                                        DrillData(DrillCnt).Lno = k
                                        DrillData(DrillCnt).Lno2 = ii
                                        DrillCnt = DrillCnt + 1
                                    End If
                                End If
                            Else
                                ' The entry is filled at index LayerCnt, but LayerCnt only
                                ' advances at the end of this branch. So a block skipped by
                                ' FeatureChk2 leaves fields that the next layer overwrites.
                                LayerData(LayerCnt).Flg = 0
                                LayerData(LayerCnt).Attr = TPstack
                                LayerData(LayerCnt).Poj = Pol
                                LayerData(LayerCnt).Name = LyName

                                If flg <> 0 Then
                                    ' Component layers bypass the feature check.
                                    If TPstack <> 9 Then
                                        If FeatureChk2(FName, TPstack, LyName) = 0 Then
                                            Continue While
                                        End If
                                    End If
                                    Select Case TPstack
                                        ' Copper is placed by PCnt. The first counted layer takes
                                        ' the L_ZOK 2 entry, and the layer whose count equals
                                        ' PL_TBL(0).PNo - 1 takes L_ZOK 12. Others take L_ZOK 31,
                                        ' 32 and onward through BP. Example with PL_TBL(0).PNo = 5
                                        ' and four signal layers: counts 1, 2, 3, 4 map to codes
                                        ' 2, 31, 32, 12.
                                        Case 0, 1 '信号／混合層
                                            If PCnt <= 1 Then
                                                For i = 1 To Pcnv(0).PNo
                                                    If Pcnv(i).L_ZOK = 2 Then
                                                        LayerData(LayerCnt).Lno = Pcnv(i).LNO
                                                        Exit For
                                                    End If
                                                Next i
                                            Else
                                                If PCnt = PL_TBL(0).PNo - 1 Then
                                                    For i = 1 To Pcnv(0).PNo
                                                        If Pcnv(i).L_ZOK = 12 Then
                                                            LayerData(LayerCnt).Lno = Pcnv(i).LNO
                                                            Exit For
                                                        End If
                                                    Next i
                                                Else
                                                    For i = 1 To Pcnv(0).PNo
                                                        If Pcnv(i).L_ZOK = (BP + 31) Then
                                                            LayerData(LayerCnt).Lno = Pcnv(i).LNO
                                                            BP += 1
                                                            Exit For
                                                        End If
                                                    Next i
                                                End If
                                            End If

                                        ' Each plane takes the next Pcnv entry after index DocP
                                        ' whose L_ZOK lies from 61 to 120. DocP then moves to that
                                        ' index, so two planes get two different entries.
                                        Case 2 '電源/グランド
                                            For i = 1 To Pcnv(0).PNo
                                                If Pcnv(i).L_ZOK > 60 And Pcnv(i).L_ZOK < 121 And i > DocP Then
                                                    LayerData(LayerCnt).Lno = Pcnv(i).LNO
                                                    DocP = i
                                                    Exit For
                                                End If
                                            Next i

                                        ' The first mask layer maps to L_ZOK 4 and the second to
                                        ' 14. From the third on, the next entry after LP with
                                        ' L_ZOK from 141 to 320 is used, skipping layer numbers 20
                                        ' and 30. LP is shared with the paste, silk, rout and
                                        ' other cases, so all extra layers draw from one pool in
                                        ' the order they are read.
                                        Case 3 'ソルダーマスク
                                            For i = 1 To Pcnv(0).PNo
                                                If SoldP = 1 Then
                                                    If Pcnv(i).L_ZOK = 4 Then
                                                        LayerData(LayerCnt).Lno = Pcnv(i).LNO
                                                        Exit For
                                                    Else
                                                        Continue For
                                                    End If
                                                ElseIf SoldP = 2 Then
                                                    If Pcnv(i).L_ZOK = 14 Then
                                                        LayerData(LayerCnt).Lno = Pcnv(i).LNO
                                                        Exit For
                                                    End If
                                                Else
                                                    If Pcnv(i).L_ZOK > 140 And Pcnv(i).L_ZOK < 321 And i > LP Then
                                                        If Pcnv(i).LNO = 20 Or Pcnv(i).LNO = 30 Then Continue For 'てきとー
                                                        LayerData(LayerCnt).Lno = Pcnv(i).LNO
                                                        LP = i
                                                        Exit For
                                                    End If
                                                End If
                                            Next i

                                        ' Paste follows the mask pattern, with codes 5 and 15 for
                                        ' the first two layers and the shared pool after that.
                                        Case 4 'ペースト
                                            For i = 1 To Pcnv(0).PNo
                                                If SP = 1 Then
                                                    If Pcnv(i).L_ZOK = 5 Then
                                                        LayerData(LayerCnt).Lno = Pcnv(i).LNO
                                                        Exit For
                                                    Else
                                                        Continue For
                                                    End If
                                                ElseIf SP = 2 Then
                                                    If Pcnv(i).L_ZOK = 15 Then
                                                        LayerData(LayerCnt).Lno = Pcnv(i).LNO
                                                        Exit For
                                                    End If
                                                Else
                                                    If Pcnv(i).L_ZOK > 140 And Pcnv(i).L_ZOK < 321 And i > LP Then
                                                        If Pcnv(i).LNO = 20 Or Pcnv(i).LNO = 30 Then Continue For 'てきとー
                                                        LayerData(LayerCnt).Lno = Pcnv(i).LNO
                                                        LP = i
                                                        Exit For
                                                    End If

                                                End If
                                            Next i

                                        ' Only the first rout layer has a fixed code, 23. Later
                                        ' rout layers draw from the shared 141 to 320 pool.
                                        Case 8 'ROUTING
                                            For i = 1 To Pcnv(0).PNo
                                                If RP = 1 Then
                                                    If Pcnv(i).L_ZOK = 23 Then
                                                        LayerData(LayerCnt).Lno = Pcnv(i).LNO
                                                        Exit For
                                                    Else
                                                        Continue For
                                                    End If
                                                Else
                                                    If Pcnv(i).L_ZOK > 140 And Pcnv(i).L_ZOK < 321 And i > LP Then
                                                        If Pcnv(i).LNO = 20 Or Pcnv(i).LNO = 30 Then Continue For 'てきとー
                                                        LayerData(LayerCnt).Lno = Pcnv(i).LNO
                                                        LP = i
                                                        Exit For
                                                    End If
                                                End If
                                            Next i

                                        ' Str(loc) is the NAME line left by the name loop. A top
                                        ' component layer maps to L_ZOK 9 and adds 1 to CompFlg,
                                        ' and a bottom one maps to 19 and adds 2. So CompFlg 3
                                        ' means both sides were found.
                                        Case 9
                                            'layer"COMP_+_TOP","COMP_+_BOT"の確認
                                            If InStr(UCase(Str(loc)), "COMP_+_TOP") > 0 Then
                                                For i = 1 To Pcnv(0).PNo
                                                    If Pcnv(i).L_ZOK = 9 Then
                                                        LayerData(LayerCnt).Lno = Pcnv(i).LNO
                                                        Exit For
                                                    End If
                                                Next i
                                                CompFlg += 1
                                            ElseIf InStr(UCase(Str(loc)), "COMP_+_BOT") > 0 Then
                                                For i = 1 To Pcnv(0).PNo
                                                    If Pcnv(i).L_ZOK = 19 Then
                                                        LayerData(LayerCnt).Lno = Pcnv(i).LNO
                                                        Exit For
                                                    End If
                                                Next i
                                                CompFlg += 2
                                            End If

                                        ' Silk screen uses codes 3 and 13 for the first two
                                        ' layers, then the shared pool.
                                        Case 5 'ファンクション
                                            For i = 1 To Pcnv(0).PNo
                                                If DP = 1 Then
                                                    If Pcnv(i).L_ZOK = 3 Then
                                                        LayerData(LayerCnt).Lno = Pcnv(i).LNO
                                                        Exit For
                                                    Else
                                                        Continue For
                                                    End If
                                                ElseIf DP = 2 Then
                                                    If Pcnv(i).L_ZOK = 13 Then
                                                        LayerData(LayerCnt).Lno = Pcnv(i).LNO
                                                        Exit For
                                                    End If
                                                Else
                                                    If Pcnv(i).L_ZOK > 140 And Pcnv(i).L_ZOK < 321 And i > LP Then
                                                        If Pcnv(i).LNO = 20 Or Pcnv(i).LNO = 30 Then Continue For 'てきとー
                                                        LayerData(LayerCnt).Lno = Pcnv(i).LNO
                                                        LP = i
                                                        Exit For
                                                    End If
                                                End If
                                            Next i

                                        ' Document, dielectric, mask and conductive paste layers
                                        ' land here. COMP_TOP and COMP_BOTTOM are pinned to layers
                                        ' 20 and 30 with Flg 1. Every pool search skips those two
                                        ' numbers, which keeps them reserved for these layers.
                                        Case Else
                                            If LyName = "COMP_TOP" Then
                                                LayerData(LayerCnt).Lno = 20
                                                LayerData(LayerCnt).Flg = 1
                                                Exit Select
                                            ElseIf LyName = "COMP_BOTTOM" Then
                                                LayerData(LayerCnt).Lno = 30
                                                LayerData(LayerCnt).Flg = 1
                                                Exit Select
                                            End If
                                            ' Other layers take the first layer number above LP,
                                            ' up to 255, that is flagged in TF_IX and has a Pcnv
                                            ' entry with that LNO and an L_ZOK above 140. If the
                                            ' inner loop ends with k1 still in range, a match was
                                            ' taken.
                                            For i = LP + 1 To 255
                                                If TF_IX(i).flg Then
                                                    For k1 = 1 To Pcnv(0).PNo
                                                        If Pcnv(k1).LNO = i And Pcnv(k1).L_ZOK > 140 Then
                                                            If i = 20 Or i = 30 Then Continue For 'てきとー
                                                            LayerData(LayerCnt).Lno = i
                                                            LP = i
                                                            Exit For
                                                        End If
                                                    Next k1
                                                    If k1 <= Pcnv(0).PNo Then
                                                        Exit For
                                                    End If
                                                End If
                                            Next i
                                    End Select
                                Else
                                    ' With flg = 0, no table mapping happens and the layer records
                                    ' the copper count reached so far. For example, a mask layer
                                    ' read after three copper blocks gets 3.
                                    LayerData(LayerCnt).Lno = PCnt
                                End If
                                LayerCnt = LayerCnt + 1
                            End If
                        End If
                    End If
                End If
                Stat = 0
            ElseIf InStr(Trim(UCase(TMP)), "LAYER") = 1 Then
                Stat = 2
                j = 0
                Num = 0
            ElseIf Stat = 1 Then
                ' Step names are stored in upper case.
                If InStr(UCase(Trim(TMP)), "NAME") = 1 Then
                    WW = UCase(TMP)
                    TMP = StrSep(WW, "=", 2)
                    StepCmb.Items.Add(TMP)
                End If
            ElseIf Stat = 2 Then
                Str(j) = TMP
                j = j + 1
            End If
        End While
        ' The placeholder is always present, so this selects it rather than a step name.
        If StepCmb.Items.Count > 0 Then
            StepCmb.SelectedIndex = 0
        End If

        ' Drill and rout entries whose start and end are both 0 are made to span the whole copper
        ' stack. With PCnt = 4, they become 1 to 4.
        If flg <> 0 Then
            For i = 0 To DrillCnt - 1
                If DrillData(i).Lno = 0 And DrillData(i).Lno2 = 0 Then
                    DrillData(i).Lno = 1
                    DrillData(i).Lno2 = PCnt
                End If
            Next i

            For i = 0 To RoutCnt - 1
                If RoutData(i).Lno = 0 And RoutData(i).Lno2 = 0 Then
                    RoutData(i).Lno = 1
                    RoutData(i).Lno2 = PCnt
                End If
            Next i
        End If

        'ファイルクローズ
        sr.Close()
        sr.Dispose()

        Return 0
ERR_:
        If sr IsNot Nothing Then sr.Dispose()
        Return -1
    End Function

    'パッケージデータプット()
    Private Function PkgPut(ByVal id As Integer, ByVal px As Double, ByVal py As Double, ByVal ang As Single, _
                            ByVal mr As Integer, ByVal RefName As String, ByVal Lay As Integer, ByVal cd As Short) As Integer
        ' Returns 0 on success and -1 on any runtime error. The placement is first handed to
        ' PkgChg. Then a type 17 record carrying position, angle in radians and package index is
        ' appended to layer 270 + Lay, with the reference name packed into its character field.
        ' Finally the name is added to C_REF.
        Dim EP As Single
        Dim nnc As Integer
        Dim i As Integer
        Dim cc As Integer

        On Error GoTo ERR_

        Call CutReference(RefName) 'シンボル名は半角英数字として登録

        ' cc stays -1 when no component entry has this package id. For Lay = 0, the first match in
        ' CmpData is kept; for any other side, the loop keeps going and ends on the last match in
        ' CmpData2.
        cc = -1
        If Lay = 0 Then
            For i = 1 To CmpData(0).ID
                If CmpData(i).PkgID = id Then
                    cc = i
                    Exit For
                End If
            Next i
        Else
            For i = 1 To CmpData2(0).ID
                If CmpData2(i).PkgID = id Then
                    cc = i
                End If
            Next i
        End If
        ' PKG.GetIndex turns the package id into the index that PkgChg receives and that record
        ' field R(7) carries.
        Dim INX As Double = PKG.GetIndex(id)
        Call PkgChg(INX, px, py, ToRadian(ang), Lay, cc)


        ' EP and nnc are read from the reference layer's TF_IX entry before the record is written.
        ' They are then passed to TFDT_set and to SetEP_CNT for the same layer.
        EP = TF_IX(Lay + 270).EP
        nnc = TF_IX(Lay + 270).CNT

        ' The record is reset first so that fields not set here start from initialized values. IID
        ' 11 + Lay and L 270 + Lay tie the record to the side: Lay 0 gives IID 11 on layer 270,
        ' and Lay 1 gives IID 12 on layer 271.
        TFDT.Initialize()
        TFDT.flg = 1
        TFDT.IID = 11 + Lay
        TFDT.L = 270 + Lay
        TFDT.GNO = 0
        TFDT.RID = 1
        TFDT.typ = 17
        TFDT.POJ = 0
        TFDT.SGN = 99
        TFDT.DCD = 0
        TFDT.Lzok = 0
        TFDT.HZOK = 0
        TFDT.R(0) = px
        TFDT.R(1) = py
        ' The angle in degrees becomes radians, so 90 gives about 1.5708, the same value ToRadian
        ' passed to PkgChg.
        TFDT.R(2) = ang * 3.14159265358979 / 180
        TFDT.R(6) = -1
        TFDT.R(7) = INX

        ' The name is written through WW1(0). The record is copied out, the character array gets
        ' one character code per letter followed by a 0 terminator, and the record is copied back.
        ' A six-letter name fills c(0) to c(5) and puts 0 in c(6).
        WW1(0).Initialize()
        Call GETFIELD_TFDT(TFDT, WW1(0))

        For i = 1 To Len(RefName)
            WW1(0).c(i - 1) = Asc(Mid(RefName, i, 1))
        Next i
        WW1(0).c(Len(RefName)) = 0
        Call PUTFIELD_TFDT(TFDT, WW1(0))


        Call TFDT_set(EP, nnc, 0)

        ' The active board file's Tfix collection receives the same EP and count for layer Lay +
        ' 270.
        DirectCast(DirectCast(DataSetLibrary.DataSet.ActiveBoardFile(), BaseFile).Tfix, TfixCollection).SetEP_CNT(Lay + 270, EP, nnc, 0)


        ' C_REF(0).flg is the entry count, and entries start at index 1. When the count passes
        ' C_REF_MAX, the array grows by 1000 and keeps its contents. With C_REF_MAX at 1000, the
        ' 1001st reference raises it to 2000.
        C_REF(0).flg = C_REF(0).flg + 1
        If C_REF_MAX < C_REF(0).flg Then
            C_REF_MAX = C_REF_MAX + 1000
            ReDim Preserve C_REF(C_REF_MAX)
        End If

        ' Each entry keeps the reference name, the package index from R(7) and the side.
        C_REF(C_REF(0).flg).flg = 1
        C_REF(C_REF(0).flg).NM = RefName
        C_REF(C_REF(0).flg).PP = TFDT.R(7)
        C_REF(C_REF(0).flg).OU = Lay


        Return 0

ERR_:
        Return -1
    End Function
    'パッケージデータプット()

End Class
