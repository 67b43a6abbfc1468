' Drives the ODB input form's layer check button and the scrollbar that pages through its six
' layer-selection rows. The check click first resets the layer buffers, counters and on-screen
' rows. It then validates the job folder named in InFld and reads its matrix\matrix file through
' MatrixRead. After that it takes one of two paths: with no board file name yet it runs the ONE_P
' dialog and allocates slot numbers for the inner layers, otherwise it checks the matrix against
' the existing PL_TBL layer table. Both paths end by refilling the slot-name combo boxes, reading
' the optional misc folder and showing the product name and layer count. The scroll handler
' redraws the rows from LayerData and LayerCnt as the check left them.
Option Strict Off
Option Explicit On

Imports Microsoft.VisualBasic.Compatibility
Imports System.IO
Imports Microsoft.VisualBasic
Imports DataSetLibrary.FilePackage
Imports DataSetLibrary.FilePackage.FileLyoutModule
Imports DataSetLibrary.FilePackage.BoadFileModule
Imports Common
Imports Common.FileUtility
Imports Common.GerberCommon
Imports Common.UpgradeUtility
Partial Public Class ODBIn
    Inherits System.Windows.Forms.Form

#Region "レイヤー属性出力定義 -->"
#End Region

#Region "レイヤー SHIFLT KEY セレクト用 -->"
#End Region

#Region "チェックボタン（ODBレイヤー読込） -->"
    ''' <summary>
    ''' Every validation failure shows a message and leaves the sub with the form already reset, so
    ''' a failed check leaves empty rows and cleared counters behind.
    ''' </summary>
    Private Sub ChkBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkBtn.Click
        Dim m As Short
        Dim n As Integer, tpr As Short, sw As Integer
        Dim B_ZNo As Short, I_ZNo As Short, S_ZNo As Short, X As Short, Y As Short, xx As Short
        ' pwr holds the board layer numbers already handled, so a board number that appears twice
        ' in LayerData is mapped once; pcd holds the slot given to each mapped layer, at the same
        ' position as its Dbuf entry.
        Dim pwr(128) As Short, pcd(64) As Short     'ＰＯＷＥＲレイヤー用バッファー
        Dim Dmax As Short, Bmax As Short
        ' Dbuf holds, for each mapped layer, the ACT_SOU_NAME index whose leading number matched
        ' the layer's old slot; it is paired with pcd in the sort further down.
        Dim Dbuf(64) As Short                       '一時作業用  
        Dim PPW As Single
        Dim Ptbl(5) As Single
        Dim A As String, S As String
        Dim I As Short
        Dim i1 As Integer
        Dim cxx As Integer, CDcode As Integer
        Dim ok As Boolean
        Dim Ycnt As Integer, Xcnt As Integer, L As Short

        ' Any runtime error jumps to the label at the end, which resumes at the statement after
        ' the failing one, so an error never stops the click but can leave a value unset for that
        ' pass.
        On Error GoTo 999

        PdctName.Text = ""
        StepCmb.Items.Clear()                       'ver1.50 追加
        ' StepCmb gets just this placeholder entry here; the first path selects it later when
        ' nothing else has been added.
        StepCmb.Items.Add("未設定")                 'ver1.50 追加
        PhlCnt.Text = ""
        Pdct_Name = ""
        PCnt = 0
        '2002/02/05 内/外層数のmax表示がおかしい変
        StepCmb.Text = ""                           'ver1.50 追加
        SelectStep = ""


        'レイヤーデータ初期化
        For i1 = 0 To 50
            LayerData(i1).Init()
            DrillData(i1).Init()
        Next i1
        For i1 = 0 To 20
            RoutData(i1).Init()
        Next i1
        LayerCnt = 0
        DrillCnt = 0
        RoutCnt = 0


        'レイヤー選択用ボタンの初期化 -->
        For sw = 0 To 5
            Set_Layer_CB(sw, False)
            Set_Layer_Name(sw, "")
            Set_Layer_Attr(sw, -1)
            Set_Layer_Poj(sw, 0)
            Set_DLayer_CB(sw, False)
            Set_DLayerName(sw, "")
            Set_RLayer_CB(sw, False)
            Set_RLayerName(sw, "")
            Set_Rout(sw, "")
            Set_RSouName(sw, "")
        Next sw

        ok = False

#Region "ODBBデータがないとき"
        '2005/01/31 STEPW追加
        If FileLyoutModule.B_FILE_NAME.Length = 0 Then
#Region "■■■ input fileの確認 ■■■"
            With InFld
                '---<< get input directory >>---
                If Directory.Exists(.Text) = False Then
                    MsgBox(ResourcesGetString(9739), MsgBoxStyle.OkOnly, ResourcesGetString(8206))
                    Exit Sub
                End If
                '---<< get Input data directory >>---
                A = .Text & "\matrix"
                If Directory.Exists(A) = False Then
                    MsgBox(ResourcesGetString(9739), MsgBoxStyle.OkOnly, ResourcesGetString(8206))
                    Exit Sub
                End If
                '---<< get matrix file >>---
                A = A & "\matrix"
                If File.Exists(A) = False Then
                    MsgBox(ResourcesGetString(9739), MsgBoxStyle.OkOnly, ResourcesGetString(8206))
                    Exit Sub
                End If
            End With
#End Region

            '---<< matrix file >>---
            If MatrixRead(A, 0) < 0 Then
                MsgBox(ResourcesGetString(9739), MsgBoxStyle.OkOnly, ResourcesGetString(8206))
                Exit Sub
            End If
            If PCnt > LimitLay Then
                MsgBox(ResourcesGetString(9795), MsgBoxStyle.OkOnly, ResourcesGetString(8206))
                Exit Sub
            End If
            ' The product name defaults to the last part of the job folder path, and the layer
            ' count to PCnt.
            NBD_Name = GetFileName(InFld.Text) '製品名
            NBD_PNo = PCnt                  '層数
            '==========================================
            'FBM Input 層数/層名称 決定
            '==========================================
            ONE_P.ShowDialog()
            '==========================================
            'Butten Lock
            '==========================================
            If FileLyoutModule.B_FILE_NAME = "" Then
                Exit Sub
            End If
            MENU_LOCK_ON()

            '640/3400,Ver1.50---------------------------------->
            Dmax = 31
            S_ZNo = 61
            B_ZNo = 91
            Bmax = 0
            tpr = 0
            '640/3400,Ver1.50----------------------------------<

            '------------------------------
            '   全レイヤー数分
            '------------------------------
            For n = 0 To LayerCnt - 1                        '640/3400,Ver1.50

                Dim i01 As Integer
                i01 = n

                ' Attributes 6 and 10 to 12 only set ok; they get no P_ZOK and no slot.
                If LayerData(i01).Attr = 6 Or (LayerData(i01).Attr > 9 And LayerData(i01).Attr < 13) Then  'ver1.50
                    ok = True
                Else
                    ' For signal (0) or mixed (1) layers, the Pcnv entry with the same board
                    ' number (Lno2) sets P_ZOK: an L_ZOK of 2 or 12 gives 1, an L_ZOK of 31 to 120
                    ' gives 2, and any other value leaves P_ZOK unchanged.
                    If LayerData(i01).Attr >= 0 And LayerData(i01).Attr <= 1 Then
                        For X = 1 To Pcnv(0).PNo - 1
                            If LayerData(i01).Lno2 = Pcnv(X).PNo Then
                                If Pcnv(X).L_ZOK = 2 Then
                                    DataSetLibrary.DataSet.ActiveBoardFile().PLayer.SetP_ZOK(LayerData(i01).Lno2, &H1S)
                                    Exit For
                                ElseIf Pcnv(X).L_ZOK = 12 Then ' 2013/02/25
                                    DataSetLibrary.DataSet.ActiveBoardFile().PLayer.SetP_ZOK(LayerData(i01).Lno2, &H1S)
                                    Exit For
                                ElseIf Pcnv(X).L_ZOK > 30 And Pcnv(X).L_ZOK < 121 Then ' 2013/02/14
                                    DataSetLibrary.DataSet.ActiveBoardFile().PLayer.SetP_ZOK(LayerData(i01).Lno2, &H2S)
                                    Exit For
                                End If
                            End If
                        Next X
                    ElseIf LayerData(i01).Attr = 9 Then
                        '2002/04/18 base layer
                        If n = 0 Then
                            DataSetLibrary.DataSet.ActiveBoardFile().PLayer.SetP_ZOK(1, &H1S)
                        Else
                            DataSetLibrary.DataSet.ActiveBoardFile().PLayer.SetP_ZOK(PCnt, &H1S)
                        End If
                    End If
                    '----->640/3400,Ver1.50

                    If LayerData(n).Lno > 1 And LayerData(n).Lno <> PCnt Then
                        For X = 1 To Pcnv(0).PNo
                            If Pcnv(X).PNo = LayerData(n).Lno Then
                                ' A board number already in pwr is skipped, so it is never
                                ' assigned a second slot.
                                If tpr > 0 Then                             ' "すでにあったら"
                                    m = 0
                                    For I = 0 To tpr - 1
                                        If pwr(I) = Pcnv(X).PNo Then        ' "ＰＯＷＥＲは対象にする"
                                            m = 1
                                            Exit For
                                        End If
                                    Next I
                                    If m > 0 Then Exit For                  ' "次のレイヤーにとんでしまう"
                                End If
                                '----<< pwr(N) へ追加する >>---
                                pwr(tpr) = Pcnv(X).PNo
                                tpr = tpr + 1
                                '----<< pcd(n) へ追加する >>---
                                If Bmax > 0 Then
                                    m = 0
                                    For I = 0 To Bmax - 1
                                        If pcd(I) = Pcnv(X).LNO Then
                                            m = 1
                                            Exit For
                                        End If
                                    Next I
                                End If
                                If m = 0 Then
                                    DataSetLibrary.DataSet.ActiveBoardFile().Tfix.Setflg(Pcnv(X).LNO, 0)
                                End If
                                ' ACT_SOU_NAME entries are read as "number:name"; Dbuf records the
                                ' index of the entry whose number equals the old slot.
                                For I = 0 To 255
                                    S = Common_Module.StrSep(ACT_SOU_NAME(I), ":", 1)
                                    If Pcnv(X).LNO = CInt(Common_Module.StrSep(ACT_SOU_NAME(I), ":", 1)) Then
                                        Dbuf(Bmax) = I
                                        Exit For
                                    End If
                                Next I
                                'zno の自動割り当て 2010.11.17
                                If LayerData(n).Attr >= 0 And LayerData(n).Attr <= 1 Then
                                    For I = 1 To 255
                                        If Lay_ZNo(I) = Dmax Then
                                            If TF_IX(I).flg <> 1 Then
                                                ''データ作成
                                                ' Modify 2020 Feb 03-a
                                                DataSetLibrary.DataSet.ActiveBoardFile().TFDT_SOU_set(I)
                                            End If
                                            Pcnv(X).LNO = I ' 2012/03/14
                                            '----<< Pcnv(x).L_ZOK = BMAX >>---
                                            Pcnv(X).L_ZOK = Dmax
                                            DataSetLibrary.DataSet.ActiveBoardFile().Tfix.SetPOJ(I, 1)
                                            DataSetLibrary.DataSet.ActiveBoardFile().Tfix.SetL_ZOK(I, Dmax)
                                            DataSetLibrary.DataSet.ActiveBoardFile().Tfix.SetPNo(I, Pcnv(X).PNo)
                                            DataSetLibrary.DataSet.ActiveBoardFile().Tfix.SetKASI(I, 0)

                                            Exit For
                                        End If
                                    Next I
                                    Dmax = Dmax + 1
                                ElseIf LayerData(n).Attr = 2 Then '----<< 内層 >>---
                                    If InStr(LCase(LayerData(n).Name), "p") > 0 Then
                                        For I = 1 To 255
                                            If Lay_ZNo(I) = S_ZNo Then
                                                If TF_IX(I).flg <> 1 Then
                                                    ''データ作成
                                                    ' Modify 2020 Feb 03-a
                                                    DataSetLibrary.DataSet.ActiveBoardFile().TFDT_SOU_set(I)
                                                End If
                                                Pcnv(X).LNO = I ' 2012/03/14
                                                '----<< Pcnv(x).L_ZOK = BMAX >>---
                                                Pcnv(X).L_ZOK = S_ZNo
                                                DataSetLibrary.DataSet.ActiveBoardFile().Tfix.SetPOJ(I, 2)
                                                DataSetLibrary.DataSet.ActiveBoardFile().Tfix.SetL_ZOK(I, S_ZNo)
                                                DataSetLibrary.DataSet.ActiveBoardFile().Tfix.SetPNo(I, Pcnv(X).PNo)
                                                DataSetLibrary.DataSet.ActiveBoardFile().Tfix.SetKASI(I, 0)
                                                Exit For
                                            End If
                                        Next I
                                        S_ZNo = S_ZNo + 1
                                    Else
                                        For I = 1 To 255
                                            If Lay_ZNo(I) = B_ZNo Then
                                                If TF_IX(I).flg <> 1 Then
                                                    ''データ作成
                                                    ' Modify 2020 Feb 03-a
                                                    DataSetLibrary.DataSet.ActiveBoardFile().TFDT_SOU_set(I)
                                                End If
                                                Pcnv(X).LNO = I ' 2012/03/14
                                                '----<< Pcnv(x).L_ZOK = BMAX >>---
                                                Pcnv(X).L_ZOK = B_ZNo
                                                DataSetLibrary.DataSet.ActiveBoardFile().Tfix.SetPOJ(I, 2)
                                                DataSetLibrary.DataSet.ActiveBoardFile().Tfix.SetL_ZOK(I, B_ZNo)
                                                DataSetLibrary.DataSet.ActiveBoardFile().Tfix.SetPNo(I, Pcnv(X).PNo)
                                                DataSetLibrary.DataSet.ActiveBoardFile().Tfix.SetKASI(I, 0)
                                                Exit For
                                            End If
                                        Next I
                                        B_ZNo = B_ZNo + 1
                                    End If
                                End If
                                '----<< pcd(n) へ追加する >>---
                                pcd(Bmax) = I
                                Bmax = Bmax + 1
                                Exit For                                    ' "Found"
                            End If
                        Next X
                    End If
                End If
            Next n

            ' Pairs the k-th smallest Dbuf index with the k-th smallest pcd slot by repeated
            ' minimum search, marking each used entry 1000; only values below 999 can be picked.
            ' For example, Dbuf {7, 4} and pcd {92, 31} give ACT_SOU_NAME(4) = "31:..." and
            ' ACT_SOU_NAME(7) = "92:...".
            If Bmax > 0 Then                        '2011/07/24
                '------------------------------------------
                '   PCB_TBLのソート　（TUBEの名前順）
                '------------------------------------------
                I_ZNo = 0
                While (I_ZNo < Bmax)
                    xx = 999
                    X = -1
                    For Y = 0 To Bmax - 1
                        If (xx > Dbuf(Y)) Then
                            xx = Dbuf(Y)
                            X = Y
                        End If
                    Next Y

                    Dbuf(X) = 1000
                    cxx = 999
                    X = -1
                    For Y = 0 To Bmax - 1
                        If (cxx > pcd(Y)) Then
                            cxx = pcd(Y)
                            X = Y
                        End If
                    Next Y

                    pcd(X) = 1000
                    ' Modify 2019 Mar 18-b
                    ACT_SOU_NAME(xx) = cxx & ":" & DataSetLibrary.DataSet.Instance().Atr.GetLayerNameFromNo(cxx, Lay_ZNo)
                    I_ZNo = I_ZNo + 1
                End While
            End If

#Region "default copper width & dcode"
            ' Picks the pad D-code (typ 0) with the smallest size no larger than 0.001; ties go to
            ' the later code because the test uses <=. The starting PPW of 100 only serves as the
            ' first minimum.
            RinCode = 0
            CDcode = 0
            PPW = 100.0!
            For I = 1 To DC_TBL(0).cd

                If DC_TBL(I).typ = 0 Then     ' "PAD only !!"
                    If DC_TBL(I).R(0) <= 0.001 And DC_TBL(I).R(0) <= PPW Then
                        PPW = DC_TBL(I).R(0)
                        CDcode = I
                    End If
                End If
            Next I

            ' With no such pad, a D-code of size 0.001 is added, RinCode is read from
            ' DC_TBL(DC_TBL_MAX) and RinW is set to half of that size, 0.0005. Otherwise RinW is
            ' half the chosen pad; for example, a pad of 0.0008 gives 0.0004.
            If CDcode = 0 Then
                For xx = 0 To 5
                    Ptbl(xx) = 0!             '2005/01/26
                Next xx
                Ptbl(0) = 0.001!
                DataSetLibrary.DataSet.ActiveBoardFile().Apt.AddNewDCode(0, 0, Ptbl)
                RinCode = DC_TBL(DC_TBL_MAX).cd
                RinW = 0.0005
            Else
                RinCode = DC_TBL(CDcode).cd
                RinW = PPW / 2
            End If
#End Region
            'Step & Layer text X  Caption setting
            If StepCmb.Items.Count = 1 Then
                StepCmb.SelectedIndex = 0
            End If

        Else
#Region "Workが既にできている時"
            ' Any used slot (flg not 0) whose SP is below its EP stops the check with message 9900
            ' before the folder is even looked at.
            For sw = 1 To 255
                If (TF_IX(sw).flg <> 0) Then
                    If (TF_IX(sw).SP < TF_IX(sw).EP) Then
                        MsgBox(ResourcesGetString(9900), MsgBoxStyle.OkOnly, ResourcesGetString(8206))
                        Exit Sub
                    End If
                End If
            Next sw
#End Region
#Region "■■■ input fileの確認 ■■■"
            With InFld
                '---<< get input directory >>---
                If Directory.Exists(.Text) = False Then
                    MsgBox(ResourcesGetString(9739), MsgBoxStyle.OkOnly, ResourcesGetString(8206))
                    Exit Sub
                End If
                '---<< get Input data directory >>---
                A = .Text & "\matrix"
                If Directory.Exists(A) = False Then
                    MsgBox(ResourcesGetString(9739), MsgBoxStyle.OkOnly, ResourcesGetString(8206))
                    Exit Sub
                End If
                '---<< get matrix file >>---
                A = A & "\matrix"
                If File.Exists(A) = False Then
                    MsgBox(ResourcesGetString(9739), MsgBoxStyle.OkOnly, ResourcesGetString(8206))
                    Exit Sub
                End If
            End With
#End Region

            '---<< matrix file >>---
            If MatrixRead(A, 0) < 0 Then
                MsgBox(ResourcesGetString(9739), MsgBoxStyle.OkOnly, ResourcesGetString(8206))
                Exit Sub
            End If
            '---
            If PCnt > PL_TBL(0).PNo - 1 Then

                MsgBox(ResourcesGetString(9795), MsgBoxStyle.OkOnly, ResourcesGetString(8206))
                A = PathUtility.TEMP_DIR & "ODB-IN_ERR.txt"
                Dim txt As ArrayList
                txt = New ArrayList
                txt.Clear()
                txt.Add("")
                txt.Add(ResourcesGetString(10008) & Space(7) & SetDate())
                txt.Add("")
                txt.Add(ResourcesGetString(9710) & " : " & InFld.Text)
                txt.Add("")
                ' Only attributes 0 to 2 are listed, and attribute 2 is labelled power/ground.
                For I = 0 To LayerCnt - 1
                    If LayerData(I).Attr < 3 Then
                        S = LayerData(I).Name
                        If LayerData(I).Attr = 0 Then
                            S = S & " : SIGNAL"
                        ElseIf LayerData(I).Attr = 1 Then
                            S = S & " : MIXED"
                        Else
                            S = S & " : POWER / GROUND"
                        End If
                        txt.Add(S)
                    End If
                Next I
                ReportWriter(A, txt)
                ShellUtility.Wpad(A)
                Exit Sub
            End If

            ' m becomes 1 on the first mismatch between a matrix layer and the board table; the
            ' Exit For statements then unwind the L, Xcnt and Ycnt loops in turn.
            m = 0

            For Ycnt = 1 To PL_TBL(0).PNo - 1

                For Xcnt = 0 To LayerCnt - 1                'ver1.50

                    If LayerData(Xcnt).Attr = 6 Or LayerData(Xcnt).Attr > 9 Then    'ver1.50
                        ok = True
                    End If

                    If LayerData(Xcnt).Lno = Ycnt And LayerData(Xcnt).Attr < 3 Then
                        ' P_ZOK 1 is accepted only at board layer 1 or at the last one (PNo - 1).
                        If PL_TBL(Ycnt).P_ZOK = 1 Then
                            If Ycnt <> 1 And Ycnt <> PL_TBL(0).PNo - 1 Then
                                m = 1
                                Exit For
                            End If
                        ElseIf PL_TBL(Ycnt).P_ZOK = 2 Then
                            For L = 1 To Pcnv(0).PNo
                                If Pcnv(L).PNo = Ycnt Then
                                    If CInt(Pcnv(L).L_ZOK) > 30 And CInt(Pcnv(L).L_ZOK) <= 60 Then
                                        If Not (LayerData(Xcnt).Attr = 0 Or LayerData(Xcnt).Attr = 1) Then
                                            m = 1
                                            Exit For
                                        End If
                                    ElseIf CInt(Pcnv(L).L_ZOK) > 60 And CInt(Pcnv(L).L_ZOK) <= 120 Then
                                        If LayerData(Xcnt).Attr <> 2 Then
                                            m = 1
                                            Exit For
                                        End If
                                    End If
                                End If
                            Next L
                        End If
                        If m > 0 Then Exit For
                    End If
                Next Xcnt
                If m > 0 Then
                    Exit For
                End If
            Next Ycnt

            If m > 0 Then
                MsgBox(ResourcesGetString(9796), MsgBoxStyle.OkOnly, ResourcesGetString(8206))
                Exit Sub
            End If

        End If
#End Region

        ' Refills the three slot combos with "slot:name" for every used slot that has a non-empty
        ' name for its Lay_ZNo value; slots without a name are left out.
        GaikeiSouNameCmb.Items.Clear()
        SouNameCmb.Items.Clear()
        SouNameCmb2.Items.Clear()
        For n = 1 To 255
            If TF_IX(n).flg <> 0 Then
                S = Trim(Str(n))
                '19/03/26
                xx = LAY_Zno(n)
                If Len(ZokuNO_Name(xx)) > 0 Then
                    S = S & ":" & ZokuNO_Name(xx)
                    GaikeiSouNameCmb.Items.Add(S)
                    'ver1.50
                    SouNameCmb.Items.Add(S)
                    SouNameCmb2.Items.Add(S)
                    'ver1.50
                End If
            End If
        Next n

        ' The misc folder is optional; a failed read writes 9739 to MessageTxt and ends the click
        ' before the product name and count are shown.
        If Directory.Exists(InFld.Text & "\misc") Then
            If MiscRead(InFld.Text & "\misc") < 0 Then
                MessageTxt.Text = ResourcesGetString(9739)
                Exit Sub
            End If
        End If

        ' Pdct_Name was cleared at the start, so if it is still empty here the folder name is
        ' used.
        If Pdct_Name.Length = 0 Then
            Pdct_Name = GetFileName(InFld.Text)    ''640,Ver1.50
        End If

        PdctName.Text = Pdct_Name
        PhlCnt.Text = CStr(PCnt)

        ' StpBtn is enabled only when the click gets this far.
        StpBtn.Enabled = True                       'ver1.50

        MessageTxt.Text = ResourcesGetString(9798)

        Exit Sub
999:
        ' Resuming after the failing statement means no error from this sub is ever reported to
        ' the user.
        Resume Next
    End Sub
#End Region

#Region "レイヤー選択用スクロールバー -->"
    '-----------------------------------------
    '   レイヤー選択用スクロールバー
    '-----------------------------------------

    Private Sub LayerVS_Scroll(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles LayerVS.Scroll
        ' Layer n goes to row n - NewValue. So NewValue 3 with LayerCnt 10 shows layers 3 to 8 in
        ' rows 0 to 5, while with LayerCnt 7 only rows 0 to 3 are refreshed and rows 4 and 5 keep
        ' their old contents.
        Dim n As Integer
        Dim i As Integer
        Dim b As Integer

        ' An open slot-name combo is closed and windex set to -1 before the rows change.
        If SouNameCmb.Visible = True Then
            SouNameCmb.Visible = False
            windex = -1
        End If

        i = e.NewValue
        '   全レイヤー数分
        For n = i To LayerCnt - 1
            If n >= e.NewValue + 6 Then Exit For
            ' Layers other than attribute 9 are shown only if FeatureChk on
            ' steps\<step>\layers\<name> returns non-zero; a zero jumps to the label and leaves
            ' that row as it was.
            If LayerData(n).Attr <> 9 Then
                If FeatureChk(InFld.Text & "\steps\" & SelectStep & "\layers\" & LayerData(n).Name, LayerData(n).Attr) = 0 Then
                    GoTo GRLayerSkip
                End If
                If LayerData(n).Flg <> 0 Then
                    '2003/05/29
                    Set_Layer_CB(n - e.NewValue, True)
                Else
                    Set_Layer_CB(n - e.NewValue, False)
                End If
                Set_Layer_Name(n - e.NewValue, LayerData(n).Name)
                Set_Layer_Attr(n - e.NewValue, LayerData(n).Attr)
                Set_Layer_Poj(n - e.NewValue, LayerData(n).Poj)

                ' Lno is the slot number; its name comes from that slot's L_ZOK and is shown as
                ' "slot:name", or left blank when Lno is 0 or less.
                b = LayerData(n).Lno
                If b > 0 Then
                    '----->2002/02/05
                    Set_SouName(n - e.NewValue, CStr(b) & ":" & DataSetLibrary.DataSet.Instance().Atr.GetLayerNameFromZNo(TF_IX(b).L_ZOK))
                Else
                    Set_SouName(n - e.NewValue, "")
                End If
            Else
                ' Attribute 9 layers skip the feature check but fill the row the same way.
                If LayerData(n).Flg <> 0 Then
                    Set_Layer_CB(n - e.NewValue, True)
                Else
                    Set_Layer_CB(n - e.NewValue, False)
                End If

                Set_Layer_Name(n - e.NewValue, LayerData(n).Name)
                Set_Layer_Attr(n - e.NewValue, LayerData(n).Attr)
                Set_Layer_Poj(n - e.NewValue, LayerData(n).Poj)

                b = LayerData(n).Lno
                If b > 0 Then
                    Set_SouName(n - e.NewValue, CStr(b) & ":" & DataSetLibrary.DataSet.Instance().Atr.GetLayerNameFromZNo(TF_IX(b).L_ZOK))
                Else
                    Set_SouName(n - e.NewValue, "")
                End If
            End If
GRLayerSkip:

        Next n
    End Sub
#End Region

End Class
