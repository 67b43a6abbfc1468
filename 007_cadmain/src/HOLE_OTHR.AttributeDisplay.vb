' Fills the attribute form for the single element held in PData(0), working only from shared
' tables and fields outside this method. It disables every text box, shows the element's hole code
' and a size or name from the stack table or DC_TBL, and picks a source label from wx(9). It then
' finds the element's position among the selected items in bid and MLINE to set the counter and
' spinner. Next it fills label and value rows by element type, hides unused rows and resizes the
' form around what is shown. Text boxes are re-enabled at the end only when PrtTyp is not
' negative. Several fields written here (ZOK_NO, NUKI_NO, MAX_ZH, S_P, E_P, KESEN_SW, RR1, TFDT,
' WW1, PLR0) stay set after the call.
Imports Microsoft.VisualBasic.Compatibility
Imports System.Math
Imports DataSetLibrary.FilePackage
Imports Common.BFIndex_MODULE
Imports Common.Declare_Nclstd
Imports Common.StringUtility
Imports Common


Partial Friend Class HOLE_OTHR
    Inherits System.Windows.Forms.Form

	''''''''''''属性表示''''''''''''''''
    Sub DISP_ZOKU()
        Dim i, j, k1 As Short
        Dim K As Integer
        Dim ZK1 As Short
        Dim name As String
        Dim w1, w2 As Double
        ' Scratch array passed to CppComPatLen together with VR and VL; only VR is displayed
        ' afterwards.
        Dim P(4) As Double
        Dim wdx, wdy As Single
        Dim wy As Double
        Dim ANG As Single
        Dim WUS As Single
        Dim RA1 As Single
        Dim VR As Single
        Dim VL As Single
        Dim RAD As Double

        Dim ko As Short
        Dim KW2 As String
        Dim RTPC As Short
        Dim KD As Integer
        ' Kept as a Single because it is also passed to TFDTSet; type 6 increments it to read the
        ' element's following record.
        Dim IDX As Single
        Dim BFI1 As BFIndex
        Dim cw As System.Windows.Forms.Control


        ' Every text box starts disabled and MR_SW starts enabled; the last block reverses both
        ' when PrtTyp >= 0, so whether the user can edit depends on that one test.
        For Each cw In Me.Controls  'Form1上のコントロール
            If TypeOf cw Is TextBox Then 'TextBoxの時
                cw.Enabled = False
            End If
        Next cw
        MR_SW(0).Enabled = True : MR_SW(1).Enabled = True
        ' The caption is a resource string followed by the element's index.
        Me.Text = Common.UpgradeUtility.ResourcesGetString(3955) & PData(0).Index
        ''''穴形状''''''
        If PData(0).DCode = 0 Or PData(0).DCode > 9999 Then
            ' A code of zero or above 9999 shows "-" in both the code box and the size box; any
            ' other code is shown as it is.
            zh(10).Text = "-" : RR.Text = "-"
        Else
            zh(10).Text = PData(0).DCode
        End If
        '''''スタックコードがある時はスタックのロケーション取りだし'''''


        If PData(0).TYP = 13 Then  'スタック CODEを取り出し
            ' For type 13 the size comes from the stack table rather than DC_TBL, so RR is reset
            ' first and stays "-" when no entry matches.
            Label6.Text = Common.UpgradeUtility.ResourcesGetString(6938)
            RR.Text = "-"
            If PData(0).StackCode > 0 Then
                ' ST_TABL(0).SCD holds the entry count, and entries 1 to that count are searched
                ' in order for the first matching stack code.
                For ZK1 = 1 To ST_TABL(0).SCD
                    If ST_TABL(ZK1).SCD = PData(0).StackCode Then
                        Exit For
                    End If
                Next ZK1
                ' A search that finds nothing leaves ZK1 at count + 1, which fails this test, so
                ' RR keeps "-".
                If ZK1 <= ST_TABL(0).SCD Then
                    i = ZK1
                    RR.Text = GetSCSize(CShort(PData(0).StackCode))
                    ' The entry's NTH flag adds " (NTH)" to the code text; otherwise " (TH)" is
                    ' added.
                    If ST_TABL(i).NTH Then
                        zh(10).Text = zh(10).Text & " (NTH)"
                    Else
                        zh(10).Text = zh(10).Text & " (TH)"
                    End If
                End If
            End If
        Else
            ' For all other types the size comes from DC_TBL. RR1 is written only on a match, and
            ' the branches for types 1, 3, 6, 9 and 10 below use it as a size offset.
            Label6.Text = Common.UpgradeUtility.ResourcesGetString(6774)
            If PData(0).DCode > 0 Then
                For ZK1 = 1 To DC_TBL_MAX()
                    If DC_TBL(ZK1).cd = PData(0).DCode Then
                        RR1 = DC_TBL(ZK1).R(0) : Exit For
                    End If
                Next ZK1
                If ZK1 <= DC_TBL_MAX() Then
                    name = FrmStr(DC_TBL(ZK1).R(0), -1)
                    ' The low four bits of the table type decide whether a second dimension is
                    ' appended. For example, typ 19 gives ko 3, so the text becomes "R(0),R(1)".
                    ko = DC_TBL(ZK1).typ Mod 16
                    If ko = 1 Or ko = 3 Or ko = 4 Or ko = 7 Or ko = 8 Then name = name & "," & FrmStr(DC_TBL(ZK1).R(1), -1)
                    ' For typ 15 the text is replaced by the CAPMSet name whose CAPMDTable entry
                    ' has NameNo equal to R(0); CAPMDTable(0).NameNo is the entry count.
                    If DC_TBL(ZK1).typ = 15 Then
                        For j = 1 To CAPMDTable(0).NameNo
                            If CAPMDTable(j).NameNo = DC_TBL(ZK1).R(0) Then name = CAPMSet(0, CAPMDTable(j).MIndex) : Exit For
                        Next j
                    End If
                    RR.Text = name
                End If
            End If
        End If


        ''''''''''''ZOK_NO及びMAX_ZHの決定''''''''''''''''''
        ZOK_NO = 0
        ' NUKI_NO counts matches only for bid(1) = 9. MAX_ZH = 10 means just the code box until a
        ' type branch raises it. RTPC = -1 skips the S_P/E_P scan unless a bid(1) = 9 match sets
        ' it.
        NUKI_NO = 0
        MAX_ZH = 10
        RTPC = -1

        ' When SEL_SP(0) is zero, no source name is shown, S_NAME is cleared and Timer2 is left
        ' off.
        If SEL_SP(0) = 0 Then
            BR_SW = 0 : Timer2.Enabled = True
            Timer2.Enabled = False : S_NAME.Text = ""
        Else
            Timer2.Enabled = True
            ' KESEN_SW is cleared here; only source 273 here, or types 1, 2, 11, 12 and 13 with
            ' TFDT.IID = 3 later, set it back to 1.
            KESEN_SW = 0
            ' Values below 256 are matched against the number before the colon in each
            ' ACT_SOU_NAME entry. For example, "12:xxx" matches wx(9) = 12. Values 270 to 273 use
            ' fixed resource labels.
            Select Case wx(9)
                Case Is < 256
                    For i = 1 To SOU_NO_MAX
                        name = ACT_SOU_NAME(i) : j = InStr(1, name, ":") : j = Val(Mid(name, 1, j - 1))
                        If j = wx(9) Then S_NAME.Text = ACT_SOU_NAME(i) : Exit For
                    Next i
                Case 270 : S_NAME.Text = Common.UpgradeUtility.ResourcesGetString(5778) '相対座標''''
                Case 271 : S_NAME.Text = Common.UpgradeUtility.ResourcesGetString(5813) ' REVERSE'
                Case 272
                    ' With a stack code, TFDT is loaded from TF_DT when PrtTyp is negative and
                    ' from BTF_DT otherwise. GetLandLayer2 then picks one of seven labels for
                    ' results 0 to 6, with a catch-all label for any other result.
                    If PData(0).StackCode > 0 Then
                        If PData(0).PrtTyp < 0 Then
                            TFDT = TF_DT(PData(0).Index)
                        Else
                            TFDT = BTF_DT(PData(0).Index)
                        End If
                        j = GetLandLayer2(PData(0).StackCode)
                        Select Case j
                            Case 0
                                S_NAME.Text = Common.UpgradeUtility.ResourcesGetString(616)
                            Case 1
                                S_NAME.Text = Common.UpgradeUtility.ResourcesGetString(505)
                            Case 2
                                S_NAME.Text = Common.UpgradeUtility.ResourcesGetString(615)
                            Case 3
                                S_NAME.Text = Common.UpgradeUtility.ResourcesGetString(504)
                            Case 4
                                S_NAME.Text = Common.UpgradeUtility.ResourcesGetString(482)
                            Case 5
                                S_NAME.Text = Common.UpgradeUtility.ResourcesGetString(481)
                            Case 6
                                S_NAME.Text = Common.UpgradeUtility.ResourcesGetString(480)
                            Case Else
                                S_NAME.Text = Common.UpgradeUtility.ResourcesGetString(2472)
                        End Select

                    Else
                        S_NAME.Text = Common.UpgradeUtility.ResourcesGetString(2757)
                    End If
                Case 273 : S_NAME.Text = Common.UpgradeUtility.ResourcesGetString(5511) : KESEN_SW = 1
            End Select
        End If
        '''''''''DBrをセット'
        ZOK_NO = 1
        ' With two or more selected items, bid(0) is the item count and bid(1) is the first item's
        ' kind. The loop finds which MLINE entry is this element, so the spinner and counter can
        ' show its position.
        If bid(0) >= 2 Then
            If bid(1) = 4 Or bid(1) = 6 Then
                ' The position spinner is hidden when the first selected kind is 4 or 6.
                updNo.Visible = False
            Else
                updNo.Visible = True
            End If
            For K = 1 To bid(0)
                ' For kind 9, NUKI_NO counts entries with the element's r value up to and
                ' including the match. A match needs the same start point, and also the same end
                ' point when RTYPE is 0, or x2 equal to SA otherwise. A mismatch jumps to EX2 to
                ' try the next K.
                If bid(1) = 9 Then
                    If MLINE(K).r = PData(0).R Then NUKI_NO = NUKI_NO + 1 '複数カウント

                    If MLINE(K).x1 = PData(0).X1 And MLINE(K).y1 = PData(0).Y1 Then
                        If PData(0).RTYPE = 0 Then
                            If MLINE(K).x2 <> PData(0).X2 Or MLINE(K).y2 <> PData(0).Y2 Then GoTo EX2
                        Else
                            If MLINE(K).x2 <> PData(0).SA Then GoTo EX2
                        End If
                        ' RTPC records the matched entry's r value, which the JAW scan below uses
                        ' to find the run of entries sharing it.
                        ZOK_NO = K : RTPC = MLINE(K).r : Exit For
                    End If
                Else
                    ' For other kinds, the item kind must equal the element type and the start
                    ' point must match. Kind 1 also requires the end point to match.
                    If bid(K) = PData(0).TYP And MLINE(K).x1 = PData(0).X1 And MLINE(K).y1 = PData(0).Y1 Then
                        If bid(K) = 1 Then If MLINE(K).x2 <> PData(0).X2 Or MLINE(K).y2 <> PData(0).Y2 Then GoTo EX2

                        ZOK_NO = K : Exit For
                    End If
                End If
EX2:
            Next K
            ' The spinner ranges up to the item count and starts at the found position, or at 1
            ' when nothing matched.
            If updNo.Visible = True Then
                updNo.Maximum = bid(0)
                updNo.Value = ZOK_NO
            End If
        Else
            updNo.Visible = False
        End If
        S_P = 0 : E_P = 0
        ''''''JAW に対する処理'''
        If RTPC >= 0 Then
            ' S_P becomes the first index whose r equals RTPC, and E_P advances once per further
            ' match. For example, matches at 3, 4 and 5 give S_P = 3 and E_P = 5.
            For K = 1 To (bid(0))
                If RTPC = MLINE(K).r Then
                    If S_P = 0 Then S_P = K : E_P = K - 1
                    E_P = E_P + 1
                End If
            Next
        End If
        '''''Number'の表示
        If ZOK_NO > 0 Then
            ' Kind 9 shows the r-match count instead of the raw list position.
            If bid(1) = 9 Then
                BNO.Text = NUKI_NO & Common.UpgradeUtility.ResourcesGetString(5269)
            Else
                BNO.Text = ZOK_NO & Common.UpgradeUtility.ResourcesGetString(5269)
            End If
        Else
            ' With no position, the counter is blanked and ZOK_NO falls back to 1.
            BNO.Text = "" : ZOK_NO = 1
        End If

        ' LBL(n) labels the value box zh(n + 10). All eight rows are reset so no text is left over
        ' from a previously shown element.
        For i = 1 To 8
            LBL(i).Text = "-" : zh(10 + i).Text = ""
        Next i

        ' Coordinates are shown relative to the origin in TF_IX(0). The format prints at least one
        ' and at most four decimals.
        zh(11).Text = " " & VB6.Format(mdlPTN_Input.Rod(PData(0).X1 - TF_IX(0).KGX, 10000), "###0.0###")
        zh(12).Text = " " & VB6.Format(mdlPTN_Input.Rod(PData(0).Y1 - TF_IX(0).KGY, 10000), "###0.0###")

        ''''''''''織り込みグループ ''''''
        GR_ZK.Visible = False
        ' A group number shows a fixed label. Otherwise, for a placed part, the name is read from
        ' BF_IX as zero-terminated character codes, using the index stored in R(7) of that part's
        ' TF_DT record.
        If PData(0).Grp > 0 Then
            GR_ZK.Text = Common.UpgradeUtility.ResourcesGetString(6888) : GR_ZK.Visible = True
        ElseIf (PData(0).PrtTyp >= 0) Then
            TFDT = TF_DT(PData(0).PrtTyp) : KD = TFDT.R(7)
            KW2 = ""
            K = 0
            Do While BF_IX(KD).B_NM(K) <> 0
                KW2 = KW2 & Chr(BF_IX(KD).B_NM(K))
                K = K + 1
            Loop
            GR_ZK.Text = KW2 : GR_ZK.Visible = True
        End If

        ''''2004.05.18''追加''
        IDX = PData(0).Index
        ' The type branch below reads TFDT fields (IID, POJ, typ, R(7)) after this call, which is
        ' made with the element's own index.
        TFDTSet(IDX)

        'ND_ZAI 改造'
        ToolTip1.SetToolTip(LBL(6), "")

        ''''''''''''''''''''''Fixtureの場合'''''''''''''''''
        Select Case PData(0).TYP
            ' Type 1 shows start and end points, a value R(6) that is shown only when L(1) = 1 (0
            ' otherwise), a direction or an IID 3 value, the length and the MR_SW pair.
            Case 1
                If TFDT.IID = 3 Then
                    TYP.Text = Common.UpgradeUtility.ResourcesGetString(5511) : KESEN_SW = 1 'ワーク相対
                Else
                    TYP.Text = Common.UpgradeUtility.ResourcesGetString(5300)
                End If
                MAX_ZH = 18
                LBL(1).Text = Common.UpgradeUtility.ResourcesGetString(4353)
                LBL(2).Text = "        Ｙ"
                LBL(3).Text = Common.UpgradeUtility.ResourcesGetString(5506)
                LBL(4).Text = "        Ｙ"
                zh(13).Text = " " & VB6.Format(mdlPTN_Input.Rod(PData(0).X2 - TF_IX(0).KGX, 10000), "###0.0###")
                zh(14).Text = " " & VB6.Format(mdlPTN_Input.Rod(PData(0).Y2 - TF_IX(0).KGY, 10000), "###0.0###")
                GETFIELD_TFDT(TFDT, WW1(0))
                If WW1(0).L(1) = 1 Then
                    LBL(5).Text = Common.UpgradeUtility.ResourcesGetString(1924)
                    zh(15).Text = "   " & VB6.Format(mdlPTN_Input.Rod(WW1(0).R(6), 10000), "###0.0###")
                Else
                    LBL(5).Text = Common.UpgradeUtility.ResourcesGetString(1924)
                    zh(15).Text = "   0"
                End If
                ' The direction uses atan of dy over |dx|, mirrored for negative dx and wrapped
                ' into 0 to 2π. For example, dx = -1 and dy = 1 give π/4, then 3π/4, shown as 135;
                ' dx = 1 and dy = -1 give 7π/4, shown as 315. A zero dx gives π/2 when dy > 0 and
                ' 3π/2 otherwise.
                wdx = (PData(0).X2 - PData(0).X1)
                wdy = (PData(0).Y2 - PData(0).Y1)
                If wdx = 0 Then
                    If wdy > 0 Then ANG = PI / 2 Else ANG = 3 * PI / 2
                Else
                    ANG = Atan(wdy / Abs(wdx)) : If wdx < 0 Then ANG = PI - ANG
                    If ANG < 0 Then ANG = PI * 2 + ANG
                End If
                ' When IID is 3, row 6 gets a different label and SetIP is called with wl = RR1
                ' instead of showing the angle.
                If TFDT.IID = 3 Then
                    LBL(6).Text = Common.UpgradeUtility.ResourcesGetString(1547)
                    wl = RR1 : SetIP()
                Else
                    LBL(6).Text = Common.UpgradeUtility.ResourcesGetString(5824)
                    zh(16).Text = " " & VB6.Format(mdlPTN_Input.Rod(ANG * 180 / PI, 1000), "##0.0##")
                End If
                ' The length is the Euclidean distance between the two points; for example, dx 3
                ' and dy 4 give 5.
                WUS = Sqrt(wdx * wdx + wdy * wdy) ''長さ
                zh(17).Top = LBL(7).Top : zh(17).Left = zh(16).Left
                LBL(7).Text = Common.UpgradeUtility.ResourcesGetString(5603)
                zh(17).Text = " " & VB6.Format(mdlPTN_Input.Rod(WUS, 10000), "###0.0###")
                ' For negative PrtTyp, the length computed by CppComPatLen (VR) is appended in
                ' parentheses after the geometric length.
                If PData(0).PrtTyp < 0 Then
                    DataSetLibrary.DataSet.Instance().CppFacade.CppComPatLen(Prp_Zrp, 1, VR, -1, -1, P, VL)
                    zh(17).Text = zh(17).Text & "(" & VB6.Format(VR, "###0.0###") & ")"
                End If
                ' The MR_SW pair is placed on the row of LBL(8). POJ = 1 highlights MR_SW(1) in
                ' yellow (OLE &HFFFF&) and greys MR_SW(0); any other value does the reverse.
                LBL(8).Text = Common.UpgradeUtility.ResourcesGetString(9106) : LBL(8).Visible = True
                MR_SW(0).Top = LBL(8).Top : MR_SW(1).Top = LBL(8).Top
                If TFDT.POJ = 1 Then
                    MR_SW(1).BackColor = System.Drawing.ColorTranslator.FromOle(&HFFFF&)
                    MR_SW(0).BackColor = System.Drawing.ColorTranslator.FromOle(&HC0C0C0)
                Else
                    MR_SW(0).BackColor = System.Drawing.ColorTranslator.FromOle(&HFFFF&)
                    MR_SW(1).BackColor = System.Drawing.ColorTranslator.FromOle(&HC0C0C0)
                End If
                MR_SW(0).Visible = True : MR_SW(1).Visible = True
            ' Types 2, 11 and 12 share this branch. A part placed with R(7) not equal to -1
            ' switches the type label, shows R(7) and calls TAN_NM_SET, and it also moves the
            ' MR_SW row from 3 to 5.
            Case 2, 11, 12
                TYP.Text = Common.UpgradeUtility.ResourcesGetString(6997) : MAX_ZH = 13
                LBL(1).Text = Common.UpgradeUtility.ResourcesGetString(2884)
                LBL(2).Text = "        Ｙ"
                If (PData(0).PrtTyp >= 0) And (TFDT.R(7) <> -1) Then '下に織り込み台か
                    TYP.Text = Common.UpgradeUtility.ResourcesGetString(2256) : MAX_ZH = 15
                    LBL(3).Text = Common.UpgradeUtility.ResourcesGetString(5442)

                    LBL(4).Text = Common.UpgradeUtility.ResourcesGetString(5427)
                    zh(13).Text = "   " & CDbl(TFDT.R(7))
                    TAN_NM_SET()
                End If
                If TFDT.IID = 3 Then KESEN_SW = 1
                ''2005/1/28追加'''''
                If (PData(0).PrtTyp >= 0) And (TFDT.R(7) <> -1) Then '下に織り込み台か
                    LBL(5).Text = Common.UpgradeUtility.ResourcesGetString(9106) : LBL(5).Visible = True
                    MR_SW(0).Top = LBL(5).Top : MR_SW(1).Top = LBL(5).Top
                Else
                    LBL(3).Text = Common.UpgradeUtility.ResourcesGetString(9106) : LBL(3).Visible = True
                    MR_SW(0).Top = LBL(3).Top : MR_SW(1).Top = LBL(3).Top
                End If
                If TFDT.POJ = 1 Then
                    MR_SW(1).BackColor = System.Drawing.ColorTranslator.FromOle(&HFFFF&)
                    MR_SW(0).BackColor = System.Drawing.ColorTranslator.FromOle(&HC0C0C0)
                Else
                    MR_SW(0).BackColor = System.Drawing.ColorTranslator.FromOle(&HFFFF&)
                    MR_SW(1).BackColor = System.Drawing.ColorTranslator.FromOle(&HC0C0C0)
                End If
                MR_SW(0).Visible = True : MR_SW(1).Visible = True

            ' Type 13 shows the layer range L(0) to L(1) on CMD_NAI and a panel of up to four
            ' layer rows, built from the per-layer states in PLR0.
            Case 13
                If TFDT.IID = 3 Then
                    TYP.Text = Common.UpgradeUtility.ResourcesGetString(5511)
                Else
                    TYP.Text = Common.UpgradeUtility.ResourcesGetString(2757)
                End If
                MAX_ZH = 12
                LBL(1).Text = Common.UpgradeUtility.ResourcesGetString(2884)
                LBL(2).Text = "        Ｙ"

                If (PData(0).PrtTyp >= 0) And (TFDT.R(7) <> -1) Then '下に織り込み台か
                    MAX_ZH = 14
                    LBL(3).Text = Common.UpgradeUtility.ResourcesGetString(5442)

                    LBL(4).Text = Common.UpgradeUtility.ResourcesGetString(5427)
                    zh(13).Text = "   " & CDbl(TFDT.R(7))
                    TAN_NM_SET()
                End If
                If TFDT.IID = 3 Then KESEN_SW = 1
                GETFIELD_TFDT(TFDT, WW1(0))
                CMD_NAI.Text = Common.UpgradeUtility.ResourcesGetString(5980) & WW1(0).L(0) & "-P" & WW1(0).L(1)
                ' PLR0(1..64) is copied from L(2..65), one state per layer.
                For i = 1 To 64
                    PLR0(i) = WW1(0).L(i + 1)
                Next

                ' Layers outside the range L(0) to L(1) are forced to state 3, or to state 2 when
                ' their Pcnv entry has L_ZOK between 61 and 120.
                For i = 1 To PL_TBL(0).PNo - 1
                    If WW1(0).L(0) > i Or WW1(0).L(1) < i Then
                        PLR0(i) = 3
                        For j = 1 To Pcnv(0).PNo
                            If Pcnv(j).PNo = i Then Exit For
                        Next j
                        If Pcnv(j).L_ZOK >= 61 And Pcnv(j).L_ZOK <= 120 Then
                            PLR0(i) = 2
                        End If
                    End If
                Next i

                ' Rows 0 and 1 always show layers i and i + 1. Rows 2 and 3 appear only when the
                ' range spans more layers; for example, L(0) = 2 and L(1) = 4 show layers 2, 3 and
                ' 4 and hide the fourth row.
                i = WW1(0).L(0)
                PLB(0).Text = i : PLB(1).Text = i + 1

                If WW1(0).L(1) - WW1(0).L(0) > 1 Then
                    PLB(2).Text = i + 2 : PLB(2).Visible = True : Label11(1).Visible = True
                    CL(2).Visible = True
                    NA(4).Visible = True : NA(5).Visible = True
                Else
                    PLB(2).Visible = False : Label11(1).Visible = False
                    CL(2).Visible = False
                    NA(4).Visible = False : NA(5).Visible = False
                End If

                If WW1(0).L(1) - WW1(0).L(0) > 2 Then
                    PLB(3).Text = i + 3 : PLB(3).Visible = True : Label11(2).Visible = True
                    CL(3).Visible = True
                    NA(6).Visible = True : NA(7).Visible = True
                Else
                    PLB(3).Visible = False : Label11(2).Visible = False
                    CL(3).Visible = False
                    NA(6).Visible = False : NA(7).Visible = False
                End If
                ' With more than four layers, the scrollbar drives the rows. Its maximum is offset
                ' by LargeChange - 1 so the highest reachable value is L(1) - 3, which shows the
                ' last four layers. For example, a range of 1 to 10 scrolls from 1 to 7.
                ' V1_Change(0) fills the rows for the first position.
                If WW1(0).L(1) - WW1(0).L(0) > 3 Then
                    V1.Visible = True

                    V1.Minimum = i
                    V1.Maximum = WW1(0).L(1) - 3 + V1.LargeChange - 1
                    V1.Value = V1.Minimum
                    V1_Change(0)
                Else
                    ' With four layers or fewer, rows are filled directly. Row j uses marker CL(j)
                    ' and the NA pair 2j and 2j + 1. State 0 hides both, 1 shows a white marker
                    ' with NA, 2 shows a white marker without NA, and 3 shows a green marker (OLE
                    ' &HC000).
                    k1 = i
                    For j = 0 To 3

                        If (k1 + j) > WW1(0).L(1) Then Exit For
                        K = j * 2

                        Select Case PLR0(k1 + j)
                            Case 0
                                NA(K).Visible = False : NA(K + 1).Visible = False
                                CL(j).Visible = False
                            Case 1
                                NA(K).Visible = True : NA(K + 1).Visible = True
                                CL(j).Visible = True : CL(j).FillColor = Color.White
                            Case 2
                                NA(K).Visible = False : NA(K + 1).Visible = False
                                CL(j).Visible = True : CL(j).FillColor = Color.White
                            Case 3
                                NA(K).Visible = False : NA(K + 1).Visible = False
                                CL(j).Visible = True
                                CL(j).FillColor = System.Drawing.ColorTranslator.FromOle(&HC000)
                        End Select
                    Next j
                    V1.Visible = False
                End If

                CMD_NAI.Visible = True
            ' Types 3 and 10 share a branch, and the first selected kind (3 or not) picks the
            ' label. Kind 3 shows the radius CR; otherwise the value is CR * 2 + RR1, so CR 5 and
            ' RR1 2 show 12.
            Case 3, 10
                MAX_ZH = 14
                If bid(1) = 3 Then
                    TYP.Text = Common.UpgradeUtility.ResourcesGetString(3514)
                Else
                    TYP.Text = Common.UpgradeUtility.ResourcesGetString(4223)
                End If

                LBL(1).Text = Common.UpgradeUtility.ResourcesGetString(2884)
                LBL(2).Text = "        Ｙ"
                If bid(1) = 3 Then
                    LBL(3).Text = Common.UpgradeUtility.ResourcesGetString(3739)  ' 半径
                    zh(13).Text = " " & VB6.Format(mdlPTN_Input.Rod(PData(0).CR, 10000), "###0.0###")
                Else
                    LBL(3).Text = Common.UpgradeUtility.ResourcesGetString(7150)  ' 長径
                    zh(13).Text = " " & VB6.Format(mdlPTN_Input.Rod(PData(0).CR * 2 + RR1, 10000), "###0.0###")
                End If

                LBL(4).Text = Common.UpgradeUtility.ResourcesGetString(9106) : LBL(4).Visible = True
                MR_SW(0).Top = LBL(4).Top : MR_SW(1).Top = LBL(4).Top
                If TFDT.POJ = 1 Then
                    MR_SW(1).BackColor = System.Drawing.ColorTranslator.FromOle(&HFFFF&)
                    MR_SW(0).BackColor = System.Drawing.ColorTranslator.FromOle(&HC0C0C0)
                Else
                    MR_SW(0).BackColor = System.Drawing.ColorTranslator.FromOle(&HFFFF&)
                    MR_SW(1).BackColor = System.Drawing.ColorTranslator.FromOle(&HC0C0C0)
                End If
                MR_SW(0).Visible = True : MR_SW(1).Visible = True
            ' Type 4 shows the radius and the start and end angles SA and EA, converted from
            ' radians; for example, π/2 is shown as 90.
            Case 4
                TYP.Text = Common.UpgradeUtility.ResourcesGetString(3518)  ' 円穴'''
                MAX_ZH = 16
                LBL(1).Text = Common.UpgradeUtility.ResourcesGetString(2884)
                LBL(2).Text = "        Ｙ" '


                LBL(3).Text = Common.UpgradeUtility.ResourcesGetString(3739) '半径
                zh(13).Text = " " & VB6.Format(mdlPTN_Input.Rod(PData(0).CR, 10000), "###0.0###") '半径

                LBL(4).Text = Common.UpgradeUtility.ResourcesGetString(4351) ' 開始角度
                zh(14).Text = " " & VB6.Format(mdlPTN_Input.Rod(PData(0).SA * 180 / PI, 1000), "###0.0##") ' 開始角度

                LBL(5).Text = Common.UpgradeUtility.ResourcesGetString(5504) ' 終了角度
                zh(15).Text = " " & VB6.Format(mdlPTN_Input.Rod(PData(0).EA * 180 / PI, 1000), "###0.0##") ' 終了角度

                LBL(6).Text = Common.UpgradeUtility.ResourcesGetString(9106) : LBL(6).Visible = True
                MR_SW(0).Top = LBL(6).Top : MR_SW(1).Top = LBL(6).Top
                If TFDT.POJ = 1 Then
                    MR_SW(1).BackColor = System.Drawing.ColorTranslator.FromOle(&HFFFF&)
                    MR_SW(0).BackColor = System.Drawing.ColorTranslator.FromOle(&HC0C0C0)
                Else
                    MR_SW(0).BackColor = System.Drawing.ColorTranslator.FromOle(&HFFFF&)
                    MR_SW(1).BackColor = System.Drawing.ColorTranslator.FromOle(&HC0C0C0)
                End If
                MR_SW(0).Visible = True : MR_SW(1).Visible = True
            ' Type 6 reads its fields through WW1, shows the rotated reference point and sizes
            ' adjusted by RR1, and takes its name from the next record.
            Case 6
                TYP.Text = Common.UpgradeUtility.ResourcesGetString(4794)
                MAX_ZH = 18
                LBL(1).Text = Common.UpgradeUtility.ResourcesGetString(4842)
                LBL(5).Text = Common.UpgradeUtility.ResourcesGetString(4591) ' PIECE No
                LBL(2).Text = "        Ｙ"
                LBL(6).Text = Common.UpgradeUtility.ResourcesGetString(6536)
                LBL(3).Text = Common.UpgradeUtility.ResourcesGetString(5827)
                LBL(7).Text = Common.UpgradeUtility.ResourcesGetString(2535)
                LBL(4).Text = Common.UpgradeUtility.ResourcesGetString(6586)
                LBL(8).Text = Common.UpgradeUtility.ResourcesGetString(4797)

                GETFIELD_TFDT(TFDT, WW1(0))
                ' The point is CX/CY plus the vector (-RR1/2, -RR1/2) rotated by R(2). For
                ' example, RR1 = 2 and R(2) = 0 give an offset of (-1, -1).
                RA1 = -RR1 / 2 : w1 = RA1 : RAD = WW1(0).R(2) '角度

                w2 = w1 * Cos(RAD) - w1 * Sin(RAD)
                w1 = RA1 : RAD = WW1(0).R(2)
                wy = w1 * Sin(RAD) + w1 * Cos(RAD)
                zh(11).Text = " " & VB6.Format(mdlPTN_Input.Rod(PData(0).CX - TF_IX(0).KGX + w2, 10000), "###0.0###")
                zh(12).Text = " " & VB6.Format(mdlPTN_Input.Rod(PData(0).CY - TF_IX(0).KGY + wy, 10000), "###0.0###")
                zh(13).Text = " " & VB6.Format(mdlPTN_Input.Rod(WW1(0).R(2) * 180 / PI, 1000), "###0.0##")
                ' R(3) and R(4) are shown widened by RR1 and R(5) narrowed by RR1.
                zh(14).Text = " " & VB6.Format(mdlPTN_Input.Rod(WW1(0).R(3) + RR1, 10000), "###0.0###")
                zh(15).Text = " " & VB6.Format(mdlPTN_Input.Rod(WW1(0).R(4) + RR1, 10000), "###0.0###")
                zh(16).Text = " " & VB6.Format(mdlPTN_Input.Rod(WW1(0).R(5) - RR1, 10000), "###0.0###")

                MR_SW(0).Visible = True : MR_SW(1).Visible = True
                ' Here the MR_SW highlight follows L(0) of the field record rather than TFDT.POJ.
                If WW1(0).L(0) = 1 Then
                    MR_SW(1).BackColor = System.Drawing.Color.Yellow
                    MR_SW(0).BackColor = System.Drawing.ColorTranslator.FromOle(&HC0C0C0)
                Else
                    MR_SW(0).BackColor = System.Drawing.Color.Yellow
                    MR_SW(1).BackColor = System.Drawing.ColorTranslator.FromOle(&HC0C0C0)
                End If
                ' The name is read from the record after this element's, as up to 64 character
                ' codes ending at the first zero.
                IDX = IDX + 1
                TFDTSet(IDX)
                GETFIELD_TFDT(TFDT, WW1(0))
                name = Space(64)
                For K = 0 To 63 : If WW1(0).c(K) = 0 Then Exit For
                    Mid(name, K + 1, 1) = Chr(WW1(0).c(K))
                Next
                zh(18).Text = " " & Trim(name)

            ' Type 9 has two layouts, chosen by L(0) of its field record. Zero gives a start/end
            ' point layout with six rows; any other value gives a centre and diameter layout with
            ' four rows.
            Case 9
                GETFIELD_TFDT(TFDT, WW1(0))
                ' RIN picks between two type labels, and R(4) is shown only when L(2) = 1.
                If WW1(0).L(0) = 0 Then
                    If PData(0).RIN = 0 Then
                        TYP.Text = Common.UpgradeUtility.ResourcesGetString(5990)   '連続凸形状'''
                    Else
                        TYP.Text = Common.UpgradeUtility.ResourcesGetString(4653)
                    End If
                    LBL(1).Text = Common.UpgradeUtility.ResourcesGetString(4353)
                    LBL(2).Text = "        Ｙ"
                    LBL(3).Text = Common.UpgradeUtility.ResourcesGetString(5506)
                    LBL(4).Text = "        Ｙ"
                    MAX_ZH = 16
                    zh(13).Text = " " & VB6.Format(mdlPTN_Input.Rod(PData(0).X2 - TF_IX(0).KGX, 10000), "###0.0###")
                    zh(14).Text = " " & VB6.Format(mdlPTN_Input.Rod(PData(0).Y2 - TF_IX(0).KGY, 10000), "###0.0###")
                    If WW1(0).L(2) = 1 Then
                        LBL(5).Text = Common.UpgradeUtility.ResourcesGetString(1924)
                        zh(15).Text = "   " & VB6.Format(mdlPTN_Input.Rod(WW1(0).R(4), 10000), "###0.0###")
                    Else
                        LBL(5).Text = Common.UpgradeUtility.ResourcesGetString(1924)
                        zh(15).Text = "   0"
                    End If

                    LBL(6).Text = Common.UpgradeUtility.ResourcesGetString(9106) : LBL(6).Visible = True
                    MR_SW(0).Top = LBL(6).Top : MR_SW(1).Top = LBL(6).Top
                    If TFDT.POJ = 1 Then
                        MR_SW(1).BackColor = System.Drawing.ColorTranslator.FromOle(&HFFFF&)
                        MR_SW(0).BackColor = System.Drawing.ColorTranslator.FromOle(&HC0C0C0)
                    Else
                        MR_SW(0).BackColor = System.Drawing.ColorTranslator.FromOle(&HFFFF&)
                        MR_SW(1).BackColor = System.Drawing.ColorTranslator.FromOle(&HC0C0C0)
                    End If
                    MR_SW(0).Visible = True : MR_SW(1).Visible = True
                Else
                    MAX_ZH = 14
                    ' The diameter is CR * 2 plus RR1 when RIN is 0 and minus RR1 otherwise, so CR
                    ' 5 and RR1 2 give 12 or 8.
                    If PData(0).RIN = 0 Then
                        TYP.Text = Common.UpgradeUtility.ResourcesGetString(5989)  '円形一連凸   '
                        RA1 = PData(0).CR * 2 + RR1
                        LBL(3).Text = Common.UpgradeUtility.ResourcesGetString(7150) ' 長径ラベル修正
                    Else
                        TYP.Text = Common.UpgradeUtility.ResourcesGetString(4652) '円形一連凹   '
                        RA1 = PData(0).CR * 2 - RR1
                        LBL(3).Text = Common.UpgradeUtility.ResourcesGetString(7151) ' 短径ラベル修正
                    End If
                    LBL(1).Text = Common.UpgradeUtility.ResourcesGetString(2884)
                    LBL(2).Text = "        Ｙ"

                    zh(13).Text = " " & VB6.Format(mdlPTN_Input.Rod(RA1, 10000), "###0.0###")
                    LBL(4).Text = Common.UpgradeUtility.ResourcesGetString(9106) : LBL(4).Visible = True
                    MR_SW(0).Top = LBL(4).Top : MR_SW(1).Top = LBL(4).Top
                    If TFDT.POJ = 1 Then
                        MR_SW(1).BackColor = System.Drawing.ColorTranslator.FromOle(&HFFFF&)
                        MR_SW(0).BackColor = System.Drawing.ColorTranslator.FromOle(&HC0C0C0)
                    Else
                        MR_SW(0).BackColor = System.Drawing.ColorTranslator.FromOle(&HFFFF&)
                        MR_SW(1).BackColor = System.Drawing.ColorTranslator.FromOle(&HC0C0C0)
                    End If
                    MR_SW(0).Visible = True : MR_SW(1).Visible = True
                End If

            ' Type 17 shows a point, its angle, a name from up to 16 character codes and a part
            ' name from up to 50 codes. It adds optional height and remark rows.
            Case 17
                TYP.Text = Common.UpgradeUtility.ResourcesGetString(6152) '輪郭点
                MAX_ZH = 15
                LBL(1).Text = Common.UpgradeUtility.ResourcesGetString(6464)
                LBL(2).Text = "        Ｙ"
                LBL(3).Text = Common.UpgradeUtility.ResourcesGetString(6469) '角度系
                ANG = PData(0).ANG
                ' For source 271 the mirrored angle 2π - ANG is added in parentheses; for example,
                ' 30 is shown as "30(330)". PData(0).ANG itself is also reduced by 2π when it is
                ' 2π or more, and this change stays in PData.
                If wx(9) = 271 Then
                    If ANG < 0 Then ANG = ANG + 2 * PI
                    ANG = PI * 2 - ANG
                    If ANG >= PI * 2 Then ANG = ANG - 2 * PI
                    If (PData(0).ANG >= 2 * PI) Then PData(0).ANG = PData(0).ANG - 2 * PI
                    zh(13).Text = " " & GDS(mdlPTN_Input.Rod(PData(0).ANG * 180 / PI, 1000)) & "(" & GDS(mdlPTN_Input.Rod(ANG * 180 / PI, 1000)) & ")"
                Else
                    zh(13).Text = " " & GDS(mdlPTN_Input.Rod(PData(0).ANG * 180 / PI, 1000))
                End If
                LBL(4).Text = Common.UpgradeUtility.ResourcesGetString(6286)
                GETFIELD_TFDT(TFDT, WW1(0))
                name = ""
                For K = 0 To 15 : If WW1(0).c(K) = 0 Then Exit For
                    name = name & Chr(WW1(0).c(K))
                Next
                zh(14).Text = " " & name
                LBL(5).Text = Common.UpgradeUtility.ResourcesGetString(6303)

                KD = CInt(TFDT.R(7))
                name = ""
                For K = 0 To 49
                    If BF_IX(KD).B_NM(K) = 0 Then Exit For
                    name = name & Chr(BF_IX(KD).B_NM(K))
                Next K
                zh(15).Text = " " & name

                ' A non-negative CdtIndex takes the index record from CppGetChildPTIx; otherwise
                ' it is read directly from BF_IX.
                If PData(0).CdtIndex >= 0 Then
                    BFI1 = DataSetLibrary.DataSet.Instance().CppFacade.CppGetChildPTIx(PData(0).CIndex, TFDT.R(7))
                Else
                    BFI1 = BF_IX(CInt(TFDT.R(7)))
                End If
                ' Each optional row raises MAX_ZH by one and is placed under its label, aligned
                ' with the previous box. Starting from 15, both rows give 17.
                If BFI1.h > 0 Then
                    MAX_ZH = MAX_ZH + 1
                    LBL(MAX_ZH - 10).Text = "高さ"
                    zh(MAX_ZH).Top = LBL(MAX_ZH - 10).Top
                    zh(MAX_ZH).Left = zh(MAX_ZH - 1).Left
                    zh(MAX_ZH).Text = GDS(BFI1.h)
                End If
                If BFI1.S_NM_String <> "" Then
                    MAX_ZH = MAX_ZH + 1
                    LBL(MAX_ZH - 10).Text = "備考"
                    zh(MAX_ZH).Top = LBL(MAX_ZH - 10).Top
                    zh(MAX_ZH).Left = zh(MAX_ZH - 1).Left
                    zh(MAX_ZH).Text = BFI1.S_NM_String
                End If
            ' Types 95 and 96 show only KGX/KGY relative to the origin in TF_IX(0).
            Case 95, 96
                If PData(0).TYP = 95 Then
                    TYP.Text = Common.UpgradeUtility.ResourcesGetString(4187)  'BC
                Else
                    TYP.Text = Common.UpgradeUtility.ResourcesGetString(6816)  'BC_RE
                End If
                LBL(1).Text = Common.UpgradeUtility.ResourcesGetString(6844)
                LBL(2).Text = Common.UpgradeUtility.ResourcesGetString(6848)
                zh(11).Text = " " & VB6.Format(mdlPTN_Input.Rod(PData(0).KGX - TF_IX(0).KGX, 10000), "###0.0###")
                zh(12).Text = " " & VB6.Format(mdlPTN_Input.Rod(PData(0).KGY - TF_IX(0).KGY, 10000), "###0.0###")
                MAX_ZH = 12
            Case Else
                TYP.Text = ""
        End Select

        ' Rows up to MAX_ZH become visible and editable, and the rest are hidden; this depends on
        ' MAX_ZH matching the last row each branch filled.
        For i = 11 To 18
            If i > MAX_ZH Then
                LBL(i - 10).Visible = False : zh(i).Visible = False
            Else
                LBL(i - 10).Visible = True : zh(i).Visible = True : zh(i).ReadOnly = False
            End If
        Next i

        ' When TFDT.typ is 1 and RID is 1 or 4, zh(15) is read-only.
        If TFDT.typ = 1 Then
            If TFDT.RID = 1 Or TFDT.RID = 4 Then
                zh(15).ReadOnly = True
            Else
                zh(15).ReadOnly = False
            End If
        End If

        ' For types 1, 2, 3, 4, 9 and 10, the box hidden here is on the row where the MR_SW pair
        ' was placed, so the buttons sit beside that row's label.
        Select Case MAX_ZH
            Case 18
                If PData(0).TYP = 6 Then zh(17).Visible = False
                If (PData(0).TYP = 1) Then zh(18).Visible = False
            Case 17
            Case Else
                If (PData(0).TYP = 13) Then
                    'OK'
                ElseIf PData(0).TYP = 9 Then
                    If MAX_ZH <> 14 Then  ''一連連凹の時用
                        zh(16).Visible = False
                    Else
                        zh(14).Visible = False
                    End If
                ElseIf (PData(0).TYP = 1) Then
                    zh(18).Visible = False
                ElseIf (PData(0).TYP = 2) Then
                    'OK'
                    If (PData(0).PrtTyp >= 0) And (TFDT.R(7) <> -1) Then '下に織り込み台か
                        zh(15).Visible = False
                    Else
                        zh(13).Visible = False
                    End If
                ElseIf PData(0).TYP = 3 Or PData(0).TYP = 10 Then
                    zh(14).Visible = False
                ElseIf PData(0).TYP = 4 Then 'OK'
                    zh(16).Visible = False
                End If

        End Select

        ' The group box ends 2 units below the last counted row. For type 13, CMD_NAI and NAI_SEL
        ' are stacked beneath it and the group grows by their heights.
        ZOKUSEI.Height = zh(MAX_ZH).Top + zh(MAX_ZH).Height + 2
        If PData(0).TYP = 13 Then
            CMD_NAI.Top = (ZOKUSEI.Height) : CMD_NAI.Left = zh(10).Left
            NAI_SEL.Top = CMD_NAI.Top + CMD_NAI.Height : NAI_SEL.Left = CMD_NAI.Left
            ZOKUSEI.Height = ZOKUSEI.Height + CMD_NAI.Height + NAI_SEL.Height
            CMD_NAI.Visible = True : NAI_SEL.Visible = True
        Else
            CMD_NAI.Visible = False : NAI_SEL.Visible = False
        End If

        ' The form height adds the non-client border (Height minus client height), the checkbox
        ' and button rows, and 8. The checkbox and buttons are then laid out under the group box.
        Me.Height = ZOKUSEI.Height + Me.Height - Me.ClientRectangle.Height + chkZType.Height + CMD_GO.Height + 8
        chkZType.Top = ZOKUSEI.Top + ZOKUSEI.Height : chkZType.Left = CMD_GO.Left
        CMD_GO.Top = chkZType.Top + chkZType.Height
        CMD_END.Top = CMD_GO.Top
        CMD_NEXT.Top = CMD_GO.Top
        CMD_NEXT.Left = CMD_GO.Left + CMD_GO.Width
        ' MAX_ZH is lowered only after sizing is done, so code that reads it after this call sees
        ' 15, or 14 for IID 3, for type 1 and 13 for type 17, while the form keeps its larger
        ' size.
        If PData(0).TYP = 1 Then
            MAX_ZH = 15
            If TFDT.IID = 3 Then
                zh(15).ReadOnly = True
                MAX_ZH = 14
            End If
            zh(16).ReadOnly = True : zh(17).ReadOnly = True
        End If
        ' Row 6 uses a 7.5-point font only for type 1 with IID 3, where it carries the alternative
        ' label; otherwise it is 9 point.
        If PData(0).TYP = 1 And TFDT.IID = 3 Then
            LBL(6).Font = VB6.FontChangeSize(LBL(6).Font, 7.5)
        Else
            LBL(6).Font = VB6.FontChangeSize(LBL(6).Font, 9.0)
        End If
        ' For type 11 the code and both coordinates are read-only.
        If PData(0).TYP = 11 Then
            zh(10).ReadOnly = True
            zh(11).ReadOnly = True
            zh(12).ReadOnly = True
        End If
        If PData(0).TYP = 17 Then
            MAX_ZH = 13
            zh(14).ReadOnly = True
            zh(15).ReadOnly = True
        End If

        ' For a placed part (PrtTyp >= 0), text boxes are enabled and the MR_SW pair is disabled;
        ' otherwise the state set at the start of the method remains.
        If PData(0).PrtTyp >= 0 Then
            For Each cw In Me.Controls  'Form1上のコントロール
                If TypeOf cw Is TextBox Then 'TextBoxの時
                    cw.Enabled = True
                End If
            Next cw
            MR_SW(0).Enabled = False : MR_SW(1).Enabled = False
        End If

    End Sub

End Class
