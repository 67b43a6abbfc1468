' Builds and opens the print setup form. InitializeStrings fills captions, tooltips, combo entries
' and list columns from numbered resource strings. The Load handler hides the form, runs the
' initializers, computes extents and picks paper settings, then configures the controls for the
' mode held in wx(10). It fills the shared count-prefixed arrays PrtCol/PrtColLayer and
' pen/PenLayer from the layer tables. It can also rewrite board data when TEST_PAD_FLG is set, and
' finally centres the form over MIRACLE_1 and shows it. IsInitialize stays True for the whole
' setup and is cleared just before DispLayout.
Imports DataSetLibrary.FilePackage
Imports System.IO
Imports Common.PathUtility
Imports Common.FileUtility
Imports Common.TextUtility
Imports Common.ControlUtility
Imports Common.LayerModule
Imports DataSetLibrary.GeneralModule
Imports DataSetLibrary.DataSetModule
Imports DataSetLibrary.COMModule
Imports Common.Declare_Nclstd
Imports Common.TFDATA_MODULE

Imports Common.CmnFunc
Imports Common.CmnText

Imports Common.UpgradeUtility

Partial Public Class Print_Proc
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Assigns display text by resource number. Load calls it after InitializeControl,
    ''' InitializeString, DLInitialize and SenhbInitialize, so the text set here replaces any
    ''' caption those set earlier. Every list it fills is cleared first, so calling it again does
    ''' not duplicate entries.
    ''' </summary>
    Private Sub InitializeStrings()
        Me.Text = ResourcesGetString(3797)
        Me.Pen_Frm.Text = ResourcesGetString(2463)
        Me.CMD_PenCan.Text = ResourcesGetString(1828)
        Me.CMD_PenSet.Text = ResourcesGetString(5865)
        Me.Color_Frm.Text = ResourcesGetString(1766)
        Me.CMD_DispCol.Text = ResourcesGetString(5765)
        Me.CMD_ColSet.Text = ResourcesGetString(5865)
        Me.CMD_ColCan.Text = ResourcesGetString(1828)
        Me.SetColor.Text = ResourcesGetString(1764)
        Me.chkSuppress.Text = ResourcesGetString(3386)
        Me.chkHPGL.Text = ResourcesGetString(963)
        Me.chkComment.Text = ResourcesGetString(1908)
        Me.ZumenSet_FRM.Text = ResourcesGetString(3998)
        Me.MirrorCombo.Text = ResourcesGetString(1442)
        Me.LayerCombo.Text = ResourcesGetString(531)
        Me.CMD_Cancel.Text = ResourcesGetString(1828)
        Me.CMD_Set.Text = ResourcesGetString(5865)
        Me.RatsuCombo.Text = ResourcesGetString(1442)
        Me.BuhinCombo.Text = ResourcesGetString(1442)
        Me.SenCombo.Text = ResourcesGetString(1442)
        Me.BaiCombo.Text = ResourcesGetString(6635)
        Me.CMD_LayDel.Text = ResourcesGetString(3677)
        Me.CMD_LayAdd.Text = ResourcesGetString(6024)
        Me.Label21.Text = ResourcesGetString(2531)
        Me.Label18.Text = ResourcesGetString(1596)
        Me.Label17.Text = ResourcesGetString(1595)
        Me.Label16.Text = ResourcesGetString(4589)
        Me.ToolTip1.SetToolTip(Me.Label16, ResourcesGetString(4589))
        Me.Label15.Text = ResourcesGetString(6286)
        Me.Label14.Text = ResourcesGetString(5609)
        Me.Label13.Text = ResourcesGetString(3206)
        Me.Label12.Text = ResourcesGetString(3995)
        Me.ZumenList_FRM.Text = ResourcesGetString(3991)
        Me.LBAICombo.Text = ResourcesGetString(6635)
        Me.Cmd_ListAllSet.Text = ResourcesGetString(2842)
        Me.ToolTip1.SetToolTip(Me.Cmd_ListAllSet, ResourcesGetString(3314))
        Me.CMD_ListSet.Text = ResourcesGetString(3203)
        Me.ToolTip1.SetToolTip(Me.CMD_ListSet, ResourcesGetString(6139))
        Me.Label23.Text = ResourcesGetString(1595)
        Me.Label24.Text = ResourcesGetString(1596)
        Me.Label27.Text = ResourcesGetString(3206)
        Me.CMD_Del.Text = ResourcesGetString(3676)
        Me.CMD_Edit.Text = ResourcesGetString(5634)
        Me.CMD_New.Text = ResourcesGetString(4872)
        Me.ToolTip1.SetToolTip(Me.ListONCnt, ResourcesGetString(3618))
        Me.Label28.Text = ResourcesGetString(3639)
        Me.chkLayout.Text = ResourcesGetString(6637)
        Me.lblZumen(0).Text = ResourcesGetString(3995)
        Me.MK01.Text = ResourcesGetString(6388)
        _Label10_2.Text = ResourcesGetString(2525)
        Me.MK0.Text = ResourcesGetString(6248)
        _Label10_1.Text = ResourcesGetString(2525)
        _Label9_1.Text = ResourcesGetString(3188)
        _Label8_1.Text = ResourcesGetString(5386)
        Me.SRC.Text = ResourcesGetString(5003)
        Me.M_SYU(1).Text = ResourcesGetString(4798)
        Me.M_SYU(0).Text = ResourcesGetString(6167)
        Me.Label11.Text = ResourcesGetString(3796)
        _LBL_18.Text = ResourcesGetString(5176)
        Me.MK1.Text = ResourcesGetString(5389)
        _Label10_0.Text = ResourcesGetString(2525)
        _Label8_0.Text = ResourcesGetString(3205)
        Me.lb.Text = ResourcesGetString(5394)
        Me.MK2.Text = ResourcesGetString(6089)
        Me.CMD_PRE.Text = ResourcesGetString(2421)
        ' box(0) ends with exactly two entries, and its Text is set to the first entry's string.
        ' box(2) below follows the same pattern, and Load later selects box(2)'s second entry by
        ' index.
        Me.box(0).Items.Clear()
        Me.box(0).Items.Add(ResourcesGetString(1765))
        Me.box(0).Items.Add(ResourcesGetString(5295))
        Me.box(0).Text = ResourcesGetString(1765)
        Me.box(2).Items.Clear()
        Me.box(2).Items.Add(ResourcesGetString(5655))
        Me.box(2).Items.Add(ResourcesGetString(5037))
        Me.box(2).Text = ResourcesGetString(5655)
        Me.Z_NAME.Text = ResourcesGetString(518)
        Me.SENHB.Text = ResourcesGetString(1442)
        Me.SENHB.Text = ResourcesGetString(5609)
        Me.BAIRT.Text = ResourcesGetString(298)
        Me.SOUNM.Text = ResourcesGetString(531)
        Me.Label1.Text = ResourcesGetString(3944)
        Me.Label4.Text = ResourcesGetString(1603)
        Me.Label3.Text = ResourcesGetString(1602)
        Me.Label31.Text = ResourcesGetString(473)
        Me.AnaDisp.Text = ResourcesGetString(8589)
        Me.Label33.Text = ResourcesGetString(5609)
        Me.cmbHTbl.Items.Clear()
        Me.cmbHTbl.Items.Add(ResourcesGetString(8968))
        Me.cmbHTbl.Items.Add(ResourcesGetString(8969))
        Me.cmbHTbl.Items.Add(ResourcesGetString(8970))
        Me.cmbHTbl.Items.Add(ResourcesGetString(8971))
        Me.cmbHTbl.Items.Add(ResourcesGetString(8972))
        Me.cmbHTbl.Items.Add(ResourcesGetString(8973))
        Me.CMD_END.Text = ResourcesGetString(1828)
        Me.CMD_PRI.Text = ResourcesGetString(3789)
        Me.CMD_L_S(0).Text = ResourcesGetString(2283)
        Me.CMD_L_S(1).Text = ResourcesGetString(2273)
        Me.CMD_COLOR.Text = ResourcesGetString(1766)
        Me.lblHTbl.Text = ResourcesGetString(2487)
        Me.lblSize.Text = ResourcesGetString(4593)
        Me.HOLE_Pname.Text = ResourcesGetString(7298)
        Me.ToolTip1.SetToolTip(Me.PMark_Fname, ResourcesGetString(7299))
        Me.cmdOne.Text = ResourcesGetString(7623)
        Me.ToolTip1.SetToolTip(Me.ParaIO(0), ResourcesGetString(8421))
        Me.ToolTip1.SetToolTip(Me.ParaIO(1), ResourcesGetString(8422))
        Me.ParaIO(0).Text = ResourcesGetString(2304)
        Me.ParaIO(1).Text = ResourcesGetString(2303)
        Me.AnaDisp.Text = ResourcesGetString(8589)
        Me.Label33.Text = ResourcesGetString(8589)
        Me.ToolTip1.SetToolTip(Me.AnaDisp, ResourcesGetString(8590))
        Me.ToolTip1.SetToolTip(Me.HoleCombo, ResourcesGetString(8590))
        Me.ThrueFrm.Text = ResourcesGetString(2472) + ResourcesGetString(8196)
        Me.ToolTip1.SetToolTip(Me.ThrList, ResourcesGetString(8240))
        Me.ToolTip1.SetToolTip(Me.M_SYU(0), ResourcesGetString(8241))
        Me.ToolTip1.SetToolTip(Me.M_SYU(1), ResourcesGetString(8242))
        Me.ToolTip1.SetToolTip(Me.Label11, ResourcesGetString(8243))
        Me.ToolTip1.SetToolTip(Me.ZH(2), ResourcesGetString(8243))
        Me.ToolTip1.SetToolTip(Me.CMD_New, ResourcesGetString(8268))
        Me.ToolTip1.SetToolTip(Me.Layer_TXT, ResourcesGetString(8801))
        Me.ToolTip1.SetToolTip(Me.PutTarget, ResourcesGetString(7862) + ResourcesGetString(6091))
        Me.PutTarget.Items.Clear()
        Me.PutTarget.Items.Add(ResourcesGetString(8809))
        Me.PutTarget.Items.Add(ResourcesGetString(8964))
        Me.PutTarget.Items.Add(ResourcesGetString(8810))
        Me.Label34.Text = ResourcesGetString(8800)
        ' ListView.Clear removes columns as well as items, so the headers are re-added each time.
        ' Widths are in pixels: 51 and 120 here, and 51/111/76 for the colour and pen lists.
        Me.SLayerList.Clear()
        Me.SLayerList.Columns.Add(ResourcesGetString(4547), 51)
        Me.SLayerList.Columns.Add(ResourcesGetString(4522), 120)
        Me.LayerList.Clear()
        Me.LayerList.Columns.Add(ResourcesGetString(4547), 51)
        Me.LayerList.Columns.Add(ResourcesGetString(4522), 120)
        Me.ColorList.Clear()
        Me.ColorList.Columns.Add(ResourcesGetString(4547), 51)
        Me.ColorList.Columns.Add(ResourcesGetString(4522), 111)
        Me.ColorList.Columns.Add(ResourcesGetString(9704), 76)
        Me.PenList.Clear()
        Me.PenList.Columns.Add(ResourcesGetString(4547), 51)
        Me.PenList.Columns.Add(ResourcesGetString(4522), 111)
        Me.PenList.Columns.Add(ResourcesGetString(9705), 76)
        Me.RND_F.Text = ResourcesGetString(2765)
        Me.Check1.Text = ResourcesGetString(9095)
        Me.CheckPart_LND.Text = ResourcesGetString(9357)
        Me.ToolTip1.SetToolTip(Me.CheckPart_LND, ResourcesGetString(9358))
        ' HoleCombo gets three fixed entries, the first reusing string 1442, which several combo
        ' captions above also use.
        Me.HoleCombo.Items.Clear()
        Me.HoleCombo.Items.Add(ResourcesGetString(1442))
        Me.HoleCombo.Items.Add(ResourcesGetString(3265))
        Me.HoleCombo.Items.Add(ResourcesGetString(8204))
        Me.SouAsLayer.Text = ResourcesGetString(9703)
        Me.CheckNTH.Text = ResourcesGetString(9348)
        Me.CMD_Chenge.Text = ResourcesGetString(7914)
        Me.ToolTip1.SetToolTip(Me.CMD_Chenge, ResourcesGetString(9495))
        Me.Waku_Only.Text = ResourcesGetString(9360)
        Me.OutSW.Text = ResourcesGetString(9361)
        Me.CheckNTH2.Text = ResourcesGetString(9362)
        Me.Label30.Text = ResourcesGetString(473)
        Me.Label333.Text = ResourcesGetString(9033)
    End Sub

    ''' <summary>
    ''' Hides the form with Opacity 0 and suspends layout while controls are moved and filled; both
    ''' are undone only at the end of the method. IsInitialize is True throughout this method.
    ''' </summary>
    Private Sub Print_Proc_Test_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        IsInitialize = True
        Me.SuspendLayout()
        Me.Opacity = 0
        PPACflg = False


        ' The order matters: InitializeStrings runs last so that its resource captions win over
        ' text set by the earlier initializers.
        InitializeControl()
        InitializeString()
        DLInitialize() '640 add 20070411
        SenhbInitialize()
        InitializeStrings()



        ' Starts with A4 paper and selects the second box(2) entry, which InitializeStrings added.
        UsePaper_DrawBox(True, "A4*", False)
        Me.box(2).SelectedIndex = 1
        Printer.Orientation = 2

        ' A failure in CalcMinMax is reported in a message box and loading continues with whatever
        ' extents were already set.
        Try
            CalcMinMax()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try



        '----GMAX-GMIN Cal 追加 Haiti---
        If ((wx(10) = 2) Or _
                                (wx(10) = 8) Or _
                                (wx(10) = 9)) And (PayViewer And 64) Then
            ' Runs only when wx(10) is 2, 8 or 9 and PayViewer has bit 64 set. The Boolean side
            ' converts to -1 or 0 and is And-ed with PayViewer And 64, so any nonzero result
            ' counts as True. For example, PayViewer = 65 passes and 63 does not.
            Call CalcMinMax_HAITI()
        End If

        OutPrinter = True

        LayerInitialize()

        ' HoleSetTbl is reset to a single element before FormDesigner lays out the controls for
        ' the current mode.
        ReDim HoleSetTbl(0)
        FormDesigner(wx(10))

        ' Modes 0, 1 and 3 need no extra setup here; only 2 and 8/9 fill tables and adjust
        ' controls.
        Select Case wx(10)
            Case 0
                ' 枚数選択画面
            Case 1
            Case 2     ' 図面選択プリント
                CMD_END.Text = ResourcesGetString(5480)

                PutTarget.SelectedIndex = 0

                ' PrtCol and PrtColLayer use element 0 as a count and 1..n as parallel entries
                ' taken from TF_IX slots 1..255 whose flg is 1. If only slots 3 and 7 are flagged,
                ' PrtCol(0) = 2, PrtCol(1) = TF_IX(3).L_COL and PrtColLayer(2) = TF_IX(7).L_ZOK.
                PrtCol(0) = 0
                PrtColLayer(0) = 0

                For ii = 1 To 255
                    With TF_IX(ii)
                        If .flg = 1 Then
                            PrtCol(0) = PrtCol(0) + 1
                            PrtColLayer(0) += 1
                            PrtCol(PrtColLayer(0)) = TF_IX(ii).L_COL
                            PrtColLayer(PrtColLayer(0)) = TF_IX(ii).L_ZOK
                        End If
                    End With
                Next ii

                ' Builds the pen table with pen(0) as the count. Layers 1..255 are included only
                ' when they have a non-empty name, and numbers 256..259 are always appended before
                ' the loop exits at 260. If only layers 1 and 5 are named, pen(0) = 6 and
                ' PenLayer(1..6) = 1, 5, 256, 257, 258, 259, each with pen value 1.
                pen(0) = 0
                For iiz = 1 To 260
                    If iiz < 256 Then
                        Dim kko = DataSetLibrary.DataSet.Instance().Atr.GetLayerNameFromNo(iiz, FILE_LYOUT.LAY_Zno)
                        If Len(kko) > 0 Then
                            pen(0) = pen(0) + 1
                            pen(pen(0)) = 1
                            PenLayer(pen(0)) = iiz
                        End If
                    Else
                        If iiz = 260 Then
                            Exit For
                        Else
                            pen(0) = pen(0) + 1
                            pen(pen(0)) = 1
                            PenLayer(pen(0)) = iiz
                        End If
                    End If
                Next
                ' The settings in hpgl.PRM are read only after the pen/PenLayer table is filled.
                PenRead(SYS_DIR & "hpgl.PRM")


                ' Offsets, the scale placeholder and LandSuppress are set before ParaRead loads
                ' the .PPR file named after the board file, so anything ParaRead assigns takes
                ' precedence over these defaults.
                Z_ListDisp()
                LOFX.Text = "0"
                LOFY.Text = 0
                LBAICombo.Text = " --- "
                LandSuppress = False
                ParaRead(ChangeExtention(FileLyoutModule.B_FILE_NAME, "PPR"), 0)                                                                     '041226

                'レイヤー共通チェック追加
                SouAsLayer.Top = box(2).Top
                ' SouAsLayer shares box(2)'s top edge and sits 10 pixels to its right.
                SouAsLayer.Left = box(2).Left + box(2).Width + 10
                ' PRIKIND 1 forces the third PutTarget entry and shows SouAsLayer.
                If PRIKIND = 1 Then
                    If PutTarget.SelectedIndex <> 2 Then
                        PutTarget.SelectedIndex = 2
                    End If
                    SouAsLayer.Visible = True
                End If

                ' With the third target selected, LayerNameAdd sits 5 pixels below SouAsLayer and
                ' is enabled only while SouAsLayer is checked. Waku_Only then goes below
                ' SouAsLayer; otherwise it goes below CheckPart_LND.
                If PutTarget.SelectedIndex = 2 Then
                    LayerNameAdd.Left = SouAsLayer.Left
                    LayerNameAdd.Top = SouAsLayer.Top + SouAsLayer.Height + 5
                    LayerNameAdd.Visible = True
                    LayerNameAdd.Enabled = SouAsLayer.Checked

                    Waku_Only.Location = AddMargin(SouAsLayer, MarginOption.Bottom, False)
                Else

                    Waku_Only.Location = AddMargin(CheckPart_LND, MarginOption.Bottom, False)
                End If
                ' When PayViewer bit 64 is set, the mark frame is shown and the layout and target
                ' controls are hidden. HTblX2/HTblY2 then copy PcolTbl(0), with zeros replaced by
                ' 3 and 2. For example, X = {0, 5} gives HTblX2 = {3, 5}. Set_Men runs after these
                ' values are in place.
                If (PayViewer And 64) = 64 Then
                    Pmark_Frm.Visible = True
                    PCK.Checked = True
                    chkLayout.Visible = False
                    chkCDis.Checked = False
                    chkCDis.Visible = False
                    PutTarget.Visible = False
                    Label16.Visible = False
                    RatsuCombo.Visible = False
                    Label34.Visible = False
                    Layer_TXT.Visible = False
                    For i = 0 To 1
                        HTblX2(i) = PcolTbl(0).X(i)
                        HTblY2(i) = PcolTbl(0).Y(i)
                        If HTblX2(i) = 0 Then HTblX2(i) = 3
                        If HTblY2(i) = 0 Then HTblY2(i) = 2
                    Next i
                    Call Set_Men()
                Else
                    Pmark_Frm.Visible = False
                    PCK.Checked = False
                End If

                ' Shown with one decimal; REF_SIZE 12.345 displays as "12.3".
                Ref_S.Text = Format(FileLyoutModule.REF_SIZE, "0.0")


            Case 3     ' パターンプリント
            Case 8, 9     ' 穴明図面配置

                ' In modes 8 and 9, cmbHTbl is refilled with the same six strings
                ' InitializeStrings added and its first entry is selected.
                _box_0.SelectedIndex = 1                                                                           '  刻印用穴テーブル
                cmbHTbl.Items.Clear()
                cmbHTbl.Items.Add(ResourcesGetString(8968))
                cmbHTbl.Items.Add(ResourcesGetString(8969))
                cmbHTbl.Items.Add(ResourcesGetString(8970))
                cmbHTbl.Items.Add(ResourcesGetString(8971))
                cmbHTbl.Items.Add(ResourcesGetString(8972))
                cmbHTbl.Items.Add(ResourcesGetString(8973))
                cmbHTbl.SelectedIndex = 0
                Printer.Color = 1

                ' MARK_SW becomes 1 when MODELNO < 1, or when MODELNO is 8 and MODELDL is not 1,
                ' or when MODELNO is 29. And binds tighter than Or, and = tighter than Not.
                ' Otherwise MARK_SW keeps its previous value.
                If FileLyoutModule.License.MODELNO < 1 Then
                    MARK_SW = 1
                End If

                If FileLyoutModule.License.MODELNO = 8 And Not FileLyoutModule.License.MODELDL = 1 Or FileLyoutModule.License.MODELNO = 29 Then
                    MARK_SW = 1
                End If

                If wx(10) = 8 Then

                    ' HoleThr(0, 0) holds the count after HoleThrGet. Entry i is listed as
                    ' HoleThr(0, i) & "-" & HoleThr(1, i); for example 1 and 4 gives "1-4". Only
                    ' the first entry is checked, and only if any exist.
                    Call HoleThrGet()

                    ThrList.Items.Clear()
                    For ii = 1 To HoleThr(0, 0)
                        ThrList.Items.Add(CStr(HoleThr(0, ii)) & "-" & CStr(HoleThr(1, ii)))
                        ThrList.SelectedIndex = 0
                    Next ii
                    If ThrList.Items.Count > 0 Then
                        ThrList.SetItemChecked(0, True)
                    End If
                    FR_TO(0) = -1 : FR_TO(1) = -1
                Else

                    ' Mode 9 always sets MARK_SW and places MK1 and MK2 to the right of picLayout.
                    MARK_SW = 1
                    MK1.Visible = True
                    MK1.Top = picLayout.Top - 8 : MK1.Left = picLayout.Right + 8
                    MK2.Top = MK1.Top : MK2.Left = MK1.Right + 8

                    ' Resizes the form so the client area ends 8 pixels past picLayout and MK1,
                    ' adding back the border size taken from Height - ClientRectangle.Height. For
                    ' example, Height 600, client height 570 and picLayout.Bottom 400 give 438.
                    ' Width never drops below chkHPGL.Right + 67.
                    Height = Height - ClientRectangle.Height + picLayout.Bottom + 8
                    Width = MK1.Right + 8 + Width - ClientRectangle.Width

                    If Width < chkHPGL.Right + 67 Then Width = chkHPGL.Right + 67


                End If

                ' 図面選択
                PrtCol(0) = 0

                ' Same count-prefixed PrtCol/PrtColLayer build as in mode 2.
                PrtColLayer(0) = 0
                For ii = 1 To 255

                    With TF_IX(ii)
                        If .flg = 1 Then
                            PrtCol(0) = PrtCol(0) + 1
                            PrtColLayer(0) += 1
                            PrtCol(PrtColLayer(0)) = TF_IX(ii).L_COL
                            PrtColLayer(PrtColLayer(0)) = TF_IX(ii).L_ZOK

                        End If
                    End With
                Next ii


                ' Chooses Hole_Parts_NM. If HOLEPARTS.PRM is missing, MASTER_F_PASS is used as it
                ' is. If its first line is blank, or the file is empty (Trim of Nothing gives ""),
                ' or the line names a file that does not exist, MASTER_F_PASS with extension CIX
                ' is used. Otherwise the line itself is used.
                Dim ff As String
                ff = SYS_DIR & "HOLEPARTS.PRM"
                If GetFileExists((ff)) = False Then

                    Hole_Parts_NM = MASTER_F_PASS
                Else

                    Dim fh As New IO.StreamReader(ff)
                    Dim Hparam As String
                    Hparam = fh.ReadLine
                    fh.Close()
                    fh.Dispose()
                    If Trim(Hparam) = "" Then
                        Hole_Parts_NM = ChangeExtention(MASTER_F_PASS, "CIX")
                    Else
                        If GetFileExists((Hparam)) = False Then
                            Hole_Parts_NM = ChangeExtention(MASTER_F_PASS, "CIX")

                        Else
                            Hole_Parts_NM = Hparam
                        End If
                    End If

                End If
                PMark_Fname.Text = Hole_Parts_NM
                ' Unlike mode 2, this loop has no exit at 260, so numbers 256..260 are all
                ' appended. Named layers 1 and 5 would give pen(0) = 7.
                pen(0) = 0
                For iiz = 1 To 260
                    If iiz < 256 Then
                        Dim kko = DataSetLibrary.DataSet.Instance().Atr.GetLayerNameFromNo(iiz, FILE_LYOUT.LAY_Zno)
                        If Len(kko) > 0 Then
                            pen(0) = pen(0) + 1
                            pen(pen(0)) = 1
                            PenLayer(pen(0)) = iiz
                        End If
                    Else
                        pen(0) = pen(0) + 1
                        pen(pen(0)) = 1
                        PenLayer(pen(0)) = iiz

                    End If
                Next
                PenRead(SYS_DIR & "hpgl.PRM")
                ' TNO is set to 1 before DTableSet runs.
                TNO = 1
                Call DTableSet()

        End Select

        ' Saves TF_DT entries 0 to TF_IX(0).EP - 1 into SV_TF_DT, then scans slots 270 and 271.
        ' For each entry with nonzero flg, if its first field code is not 35 and the board entry
        ' BF_IX(R(7)) name does not start with code 36, the code is set to 35 and the entry is
        ' written back to the active board file at the same index.
        If TEST_PAD_FLG <> 0 Then
            Dim j As Integer
            ReDim SV_TF_DT(CInt(TF_IX(0).EP - 1))
            For j = 0 To CInt(TF_IX(0).EP - 1)
                SV_TF_DT(j) = TF_DT(j)
            Next j

            For kk = 270 To 271
                j = CInt(TF_IX(kk).SP)
                Do While j < TF_IX(kk).EP
                    If TF_DT(j).flg <> 0 Then
                        If Not TF_DT(j).IID = 9 Then
                            Call GETFIELD_TFDT(TF_DT(j), WW1(0))
                            If WW1(0).c(0) <> 35 Then
                                Dim L As Integer = CInt(TF_DT(j).R(7))
                                If BF_IX(L).B_NM(0) <> 36 Then
                                    WW1(0).c(0) = 35
                                    Call PUTFIELD_TFDT(DataSetLibrary.FilePackage.BoadFileModule.TFDT, WW1(0))
                                    DataSetLibrary.DataSet.ActiveBoardFile.Tfdt.SetAt(j, DataSetLibrary.FilePackage.BoadFileModule.TFDT)
                                End If
                            End If

                        Else
                            ' For IID 9 entries, j jumps to R(0), and Continue Do skips the
                            ' increment, so R(0) is the next index examined; R(0) = 120 means
                            ' entry 120 is checked next.
                            j = CInt(TF_DT(j).R(0))
                            Continue Do
                        End If
                    End If
                    j += 1
                Loop
            Next

            ' Mode 2 additionally checks SouAsLayer when TEST_PAD_FLG is set.
            If wx(10) = 2 Then
                SouAsLayer.Checked = True
            End If
        End If

        ' If the form is not visible here, the method returns with IsInitialize still True, layout
        ' suspended and opacity 0.
        If Not Me.Visible Then Exit Sub
        ' IsInitialize is cleared before DispLayout and IMPanel_Refresh run.
        IsInitialize = False
        DispLayout()
        IMPanel_Refresh()
        ' Centres on MIRACLE_1; Top 100, Height 800 and form Height 500 give Top 250. A half-pixel
        ' result is rounded when assigned to the integer property.
        Me.Top = MIRACLE_1.Top + (MIRACLE_1.Height - Me.Height) / 2
        Me.Left = MIRACLE_1.Left + (MIRACLE_1.Width - Me.Width) / 2
        Me.ResumeLayout()
        Me.BringToFront()
        ' Opacity returns to 1 last, so the form appears only after layout has resumed and it has
        ' been brought to the front.
        Me.Opacity = 1

    End Sub

End Class
