' Event handlers for a form that imports an ODB++ job: reading the job folder and a step, filling
' six-row grids for signal, drill and rout layers, and polling the unpacking of .Z files before
' the data is loaded and drawn. Each grid shows six records of LayerData, DrillData or RoutData at
' a time, and its scroll bar value is the index of the top record, so every row handler adds that
' value to a row's Tag to reach its record. windex and windex2 hold the row whose source combo is
' open, and -1 means no combo is open. Choosing a step runs StpBtn_Click. GetZList fills ZList,
' and Timer1_Tick walks it using ZCnt and Zno before ReadMain runs.
Imports Common
Imports DataSetLibrary.FilePackage

Partial Public Class ODBIn
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reads the job folder in InFld, loads the chosen step, sizes the three scroll bars and fills
    ''' the first six signal-layer rows. A negative ODBBRead result only shows a warning and the
    ''' step is still read; a negative StepRead closes the form.
    ''' </summary>
    Private Sub StpBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StpBtn.Click
        Dim ftype As Short

        Dim stpIndx As Integer
        stpIndx = StepCmb.SelectedIndex

        ' A ticked DocCB chooses read mode 2 for ODBBRead; otherwise mode 1 is used.
        If DocCB.Checked = True Then
            ftype = 2
        Else
            ftype = 1
        End If

        If ODBBRead(InFld.Text, ftype) < 0 Then
            MsgBox(UpgradeUtility.ResourcesGetString(9739), MsgBoxStyle.OkOnly, UpgradeUtility.ResourcesGetString(8206))

        End If

        ' Puts back the step index captured before the read, so StepRead loads the step the user
        ' chose. When this method runs from StepCmb_SelectedIndexChanged, that handler's static
        ' flag stops this reassignment from starting another load.
        StepCmb.SelectedIndex = stpIndx

        If StepRead(SelectStep) < 0 Then
            Me.Close()
            Exit Sub
        End If

        ParamOnOff(True)

        'スクロールバーの表示を制御する
        If LayerCnt > 6 Then
            ' Six rows are visible, so the bar value is the top record: with 10 layers Maximum is
            ' 4, and value 4 shows records 4 to 9. The value is reset to 0 to match the loop
            ' below, which fills rows starting at record 0.
            LayerVS.Maximum = LayerCnt - 6
            LayerVS.Minimum = 0
            LayerVS.Value = 0
            LayerVS.Visible = True
        Else
            LayerVS.Visible = False
        End If

        ' Drill and rout bars follow the same six-row rule.
        If DrillCnt > 6 Then
            DLayerVS.Maximum = DrillCnt - 6
            DLayerVS.Minimum = 0
            DLayerVS.Value = 0
            DLayerVS.Visible = True
        Else
            DLayerVS.Visible = False
        End If
        If RoutCnt > 6 Then
            RLayerVS.Maximum = RoutCnt - 6
            RLayerVS.Minimum = 0
            RLayerVS.Value = 0
            RLayerVS.Visible = True
        Else
            RLayerVS.Visible = False
        End If

        ' Fills at most six rows. Row i shows record i because LayerVS was just reset to 0.
        If LayerCnt > 0 Then
            Dim i As Integer
            For i = 0 To LayerCnt - 1 Step 1
                If i >= 6 Then
                    Exit For
                End If

                Dim attr As Short
                Dim lno As Short

                attr = LayerData(i).Attr

                Select Case attr
                    ' Attributes 0 to 5 first need a features check. When FeatureChk returns 0 for
                    ' the layer's folder, the row is skipped and keeps whatever it showed before.
                    Case 0, 1, 2, 3, 4, 5
                        If FeatureChk(InFld.Text & "\steps\" & SelectStep & "\layers\" & LayerData(i).Name, LayerData(i).Attr) = 0 Then
                            Continue For

                        End If

                        If LayerData(i).Flg <> 0 Then
                            Set_Layer_CB(i, True)
                        Else
                            Set_Layer_CB(i, False)
                        End If
                        Set_Layer_Name(i, LayerData(i).Name)
                        Set_Layer_Attr(i, LayerData(i).Attr)
                        Set_Layer_Poj(i, LayerData(i).Poj)
                        lno = LayerData(i).Lno
                        If lno > 0 Then
                            ' A source number above 0 shows as the number, a colon, and the name
                            ' looked up from the Z number stored in TF_IX for that number; e.g.
                            ' Lno 3 gives "3:" followed by that name. A value of 0 or less shows a
                            ' blank.
                            Set_SouName(i, CStr(lno) & ":" & DataSetLibrary.DataSet.Instance().Atr.GetLayerNameFromZNo(BoadFileModule.TF_IX(lno).L_ZOK))
                        Else
                            Set_SouName(i, "")
                        End If
                    ' Attribute 9 rows are shown without the FeatureChk test.
                    Case 9
                        If LayerData(i).Flg <> 0 Then
                            Set_Layer_CB(i, True)
                        Else
                            Set_Layer_CB(i, False)
                        End If
                        Set_Layer_Name(i, LayerData(i).Name)
                        Set_Layer_Attr(i, LayerData(i).Attr)
                        Set_Layer_Poj(i, LayerData(i).Poj)
                        lno = LayerData(i).Lno
                        If lno > 0 Then
                            Set_SouName(i, CStr(lno) & ":" & DataSetLibrary.DataSet.Instance().Atr.GetLayerNameFromZNo(BoadFileModule.TF_IX(lno).L_ZOK))
                        Else
                            Set_SouName(i, "")
                        End If
                    ' Every other attribute goes through the same FeatureChk test, but its
                    ' checkbox is always shown clear, whatever Flg holds.
                    Case Else
                        If FeatureChk(InFld.Text & "\steps\" & SelectStep & "\layers\" & LayerData(i).Name, LayerData(i).Attr) = 0 Then
                            Continue For
                        End If

                        Set_Layer_CB(i, False)
                        Set_Layer_Name(i, LayerData(i).Name)
                        Set_Layer_Attr(i, LayerData(i).Attr)
                        Set_Layer_Poj(i, LayerData(i).Poj)
                        lno = LayerData(i).Lno
                        If lno > 0 Then
                            Set_SouName(i, CStr(lno) & ":" & DataSetLibrary.DataSet.Instance().Atr.GetLayerNameFromZNo(BoadFileModule.TF_IX(lno).L_ZOK))
                        Else
                            Set_SouName(i, "")
                        End If
                End Select
            Next
            ' Execution and the ready message are enabled only when at least one layer was read.
            ExecBtn.Enabled = True
            MessageTxt.Text = UpgradeUtility.ResourcesGetString(9799)
        End If

    End Sub

    ''' <summary>
    ''' Commits the entry chosen in SouNameCmb as the source of the layer on the row being edited,
    ''' then hides the combo.
    ''' </summary>
    Private Sub SouNameCmb_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles SouNameCmb.LostFocus

        ' source.zを求める

        Dim ssx As String = StrSep(SouNameCmb.Text, ":", 1)
        ' When field 1 from StrSep equals the whole text, there is no number part. Nothing is
        ' stored, the combo is hidden and windex keeps its value.
        If ssx = SouNameCmb.Text Then
            SouNameCmb.Visible = False
            Exit Sub
        End If

        Dim etc As String
        Dim lno As Integer

        etc = StrSep(SouNameCmb.Text, ":", 1)
        ' The trimmed field is converted implicitly to Integer, so the text must be numeric here.
        lno = Trim(etc)

        ' windex is the visible row, and adding the scroll value gives the record: row 2 with
        ' LayerVS at 3 updates LayerData(5).
        LayerData(windex + LayerVS.Value).Lno = lno

        Set_SouName(windex, SouNameCmb.Text)

        SouNameCmb.Visible = False
        windex = -1  ' ｺﾝﾎﾞﾎﾞｯｸｽ選択可能

    End Sub

    ''' <summary>
    ''' A double-click on either a source label or a layer-name label opens the source combo for
    ''' that row. Each label's Tag holds its row number, 0 to 5.
    ''' </summary>
    Private Sub SouName_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles SouName_0.DoubleClick, _
                                                                      SouName_1.DoubleClick, _
                                                                      SouName_2.DoubleClick, _
                                                                      SouName_3.DoubleClick, _
                                                                      SouName_4.DoubleClick, _
                                                                      SouName_5.DoubleClick, _
                                                                      LayerName_4.DoubleClick, _
                                                                      LayerName_5.DoubleClick, _
                                                                      LayerName_2.DoubleClick, _
                                                                      LayerName_3.DoubleClick, _
                                                                      LayerName_1.DoubleClick, _
                                                                      LayerName_0.DoubleClick


        Dim soulbl As Label
        soulbl = CType(sender, Label)

        Dsp_SouNameCmb(CInt(soulbl.Tag))

    End Sub

    ''' <summary>
    ''' Redraws the six drill rows starting at the record at the new scroll value. Row = record -
    ''' NewValue, so value 2 puts DrillData(2) on row 0. A record that fails FeatureChk leaves its
    ''' row unchanged.
    ''' </summary>
    Private Sub DLayerVS_Scroll(ByVal sender As Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles DLayerVS.Scroll

        For i As Integer = e.NewValue To DrillCnt - 1 Step 1
            If i >= (e.NewValue + 6) Then
                Exit For
            End If

            If FeatureChk(InFld.Text & "\steps\" & SelectStep & "\layers\" & DrillData(i).Name, 0) = 0 Then
                Continue For
            End If
            If DrillData(i).Flg <> 0 Then
                Set_DLayer_CB(i - e.NewValue, True)
            Else
                Set_DLayer_CB(i - e.NewValue, False)
            End If
            Set_DLayerName(i - e.NewValue, DrillData(i).Name)
            Dim thrData As String
            ' The span shows as "Lno - Lno2", e.g. "1 - 4".
            thrData = CStr(DrillData(i).Lno) & " - " & CStr(DrillData(i).Lno2)
            Set_Thr(i - e.NewValue, thrData)
        Next i

    End Sub

    ''' <summary>
    ''' Choosing a step loads it. Index 0 is the "no step" entry, which only clears SelectStep and
    ''' turns the parameter controls off.
    ''' </summary>
    Private Sub StepCmb_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StepCmb.SelectedIndexChanged
        ' Static, so it keeps its value between calls. It is set while StpBtn_Click runs, because
        ' that method reassigns StepCmb.SelectedIndex and would otherwise re-enter this handler.
        Static YobiFlg As Boolean = False

        If YobiFlg = True Then
            Exit Sub
        End If

        If StepCmb.SelectedIndex = 0 Then
            SelectStep = ""
            ParamOnOff(False)
            Exit Sub
        End If

        ' The list shows the step upper-cased; its folder under steps is lower-case, as ODB++ names are.
        SelectStep = LCase(StepCmb.Text)

        If StepCmb.SelectedIndex > 0 Then
            YobiFlg = True

            StpBtn_Click(Nothing, New System.EventArgs)

        End If
        ' Cleared afterwards so the next user selection is handled.
        YobiFlg = False
    End Sub


    ''' <summary>
    ''' An open source combo is closed first, because after scrolling its row would point at a
    ''' different record. The six rout rows are then redrawn as in DLayerVS_Scroll, with the source
    ''' column added.
    ''' </summary>
    Private Sub RLayerVS_Scroll(ByVal sender As Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles RLayerVS.Scroll

        If SouNameCmb2.Visible = True Then
            SouNameCmb2.Visible = False
            windex2 = -1  ' ｺﾝﾎﾞﾎﾞｯｸｽ選択可能
        End If

        For i As Integer = e.NewValue To RoutCnt - 1 Step 1
            If i >= (e.NewValue + 6) Then
                Exit For
            End If

            If FeatureChk(InFld.Text & "\steps\" & SelectStep & "\layers\" & RoutData(i).Name, 0) = 0 Then

                Continue For
            End If
            If RoutData(i).Flg <> 0 Then
                Set_RLayer_CB(i - e.NewValue, True)
            Else
                Set_RLayer_CB(i - e.NewValue, False)
            End If
            Set_RLayerName(i - e.NewValue, RoutData(i).Name)
            Dim thrData As String
            thrData = CStr(RoutData(i).Lno) & " - " & CStr(RoutData(i).Lno2)
            Set_Thr(i - e.NewValue, thrData)

            Dim setText As String
            ' An Rno above 0 shows as Rno, a colon and the name found by number with LAY_Zno; a
            ' value of 0 or less shows a blank.
            If RoutData(i).Rno > 0 Then
                setText = CStr(RoutData(i).Rno) & ":" & DataSetLibrary.DataSet.Instance().Atr.GetLayerNameFromNo(RoutData(i).Rno, LAY_Zno)
            Else
                setText = ""
            End If
            Set_RSouName(i - e.NewValue, setText)
        Next i
    End Sub

    ''' <summary>
    ''' Opens the rout source combo on the row given by the clicked label's Tag.
    ''' </summary>
    Private Sub RSouName_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles RSouName_0.DoubleClick, _
                                                              RSouName_1.DoubleClick, _
                                                              RSouName_2.DoubleClick, _
                                                              RSouName_3.DoubleClick, _
                                                              RSouName_4.DoubleClick, _
                                                              RSouName_5.DoubleClick

        Dim soulbl As Label
        soulbl = CType(sender, Label)

        Dsp_RSouNameCmb(CInt(soulbl.Tag))


    End Sub

    ''' <summary>
    ''' Works like SouNameCmb_LostFocus but for the rout grid, storing Rno into RoutData at windex2
    ''' plus RLayerVS.Value.
    ''' </summary>
    Private Sub SouNameCmb2_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles SouNameCmb2.LostFocus

        ' source.zを求める

        Dim ssx As String = StrSep(SouNameCmb2.Text, ":", 1)
        If ssx = SouNameCmb2.Text Then
            SouNameCmb2.Visible = False
            Exit Sub
        End If

        Dim etc As String
        Dim rno As Integer

        etc = StrSep(SouNameCmb2.Text, ":", 1)
        rno = Trim(etc)

        RoutData(windex2 + RLayerVS.Value).Rno = rno

        Set_RSouName(windex2, SouNameCmb2.Text)
        ' Reset only after Set_RSouName has copied the chosen text onto the row.
        SouNameCmb2.Text = UpgradeUtility.ResourcesGetString(9720)

        SouNameCmb2.Visible = False


        windex2 = -1  ' ｺﾝﾎﾞﾎﾞｯｸｽ選択可能

    End Sub


    ''' <summary>
    ''' Maps the clicked checkbox to its record (Tag plus scroll value) and stores 1 or 0 in Flg;
    ''' e.g. row 1 with LayerVS at 4 sets LayerData(5).
    ''' </summary>
    Private Sub LayerCb_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles LayerCb_0.Click, _
                                                                   LayerCb_1.Click, _
                                                                   LayerCb_2.Click, _
                                                                   LayerCb_3.Click, _
                                                                   LayerCb_4.Click, _
                                                                   LayerCb_5.Click


        Dim cbBox As CheckBox
        cbBox = CType(sender, CheckBox)
        Dim cnt As Integer = CInt(cbBox.Tag) + LayerVS.Value

        If cbBox.Checked = True Then
            LayerData(cnt).Flg = 1
        Else
            LayerData(cnt).Flg = 0
        End If

    End Sub

    ''' <summary>
    ''' Same Tag-plus-offset mapping, using DLayerVS, for drill records.
    ''' </summary>
    Private Sub DLayerCb_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles DLayerCb_0.Click, _
                                                               DLayerCb_1.Click, _
                                                               DLayerCb_2.Click, _
                                                               DLayerCb_3.Click, _
                                                               DLayerCb_4.Click, _
                                                               DLayerCb_5.Click


        Dim cbBox As CheckBox
        cbBox = CType(sender, CheckBox)
        Dim cnt As Integer = CInt(cbBox.Tag) + DLayerVS.Value

        If cbBox.Checked = True Then
            DrillData(cnt).Flg = 1
        Else
            DrillData(cnt).Flg = 0
        End If

    End Sub

    ''' <summary>
    ''' Same Tag-plus-offset mapping, using RLayerVS, for rout records.
    ''' </summary>
    Private Sub RLayerCb_0_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RLayerCb_0.Click, _
                                                                   RLayerCb_1.Click, _
                                                                   RLayerCb_2.Click, _
                                                                   RLayerCb_3.Click, _
                                                                   RLayerCb_4.Click, _
                                                                   RLayerCb_5.Click

        Dim cbBox As CheckBox
        cbBox = CType(sender, CheckBox)
        Dim cnt As Integer = CInt(cbBox.Tag) + RLayerVS.Value

        If cbBox.Checked = True Then
            RoutData(cnt).Flg = 1
        Else
            RoutData(cnt).Flg = 0
        End If

    End Sub

    ''' <summary>
    ''' Maps the first token from GetStrN(0, ...) to a shape code, from 0 for "r" to 37 for "hole",
    ''' following the ODB++ standard symbol names. A token "rect" gives 2. An empty string, an empty
    ''' token or any name not listed returns -1.
    ''' </summary>
    Private Function ApStrCh(ByVal ApStr As String) As Integer
        Dim ret As Integer

        ret = -1
        If ApStr.Length = 0 Then
            Return ret
        End If
        Dim str As String = GetStrN(0, ApStr)
        If str.Length = 0 Then
            Return ret
        End If
        Select Case str
            Case "r"
                ret = 0
            Case "s"
                ret = 1
            Case "rect"
                ret = 2
            Case "oval"
                ret = 3
            Case "di"
                ret = 4
            Case "oct"
                ret = 5
            Case "donut_r"
                ret = 6
            Case "donut_s"
                ret = 7
            Case "donut_sr"
                ret = 8
            Case "donut_rc"
                ret = 9
            Case "donut_o"
                ret = 10
            Case "hex_l"
                ret = 11
            Case "hex_s"
                ret = 12
            Case "bfr"
                ret = 13
            Case "bfs"
                ret = 14
            Case "tri"
                ret = 15
            Case "oval_h"
                ret = 16
            Case "thr"
                ret = 17
            Case "ths"
                ret = 18
            Case "s_ths"
                ret = 19
            Case "s_tho"
                ret = 20
            Case "s_thr"
                ret = 21
            Case "sr_ths"
                ret = 22
            Case "rc_ths"
                ret = 23
            Case "rc_tho"
                ret = 24
            Case "o_ths"
                ret = 25
            Case "oblong_ths"
                ret = 26
            Case "hplate"
                ret = 27
            Case "rhplate"
                ret = 28
            Case "fhplate"
                ret = 29
            Case "radhplate"
                ret = 30
            Case "dshape"
                ret = 31
            Case "cross"
                ret = 32
            Case "dogbone"
                ret = 33
            Case "dpack"
                ret = 34
            Case "el"
                ret = 35
            Case "moire"
                ret = 36
            Case "hole"
                ret = 37
        End Select

        Return ret
    End Function

    ''' <summary>
    ''' Clears Flg on every layer record, not only the visible ones, then clears the row checkboxes.
    ''' </summary>
    Private Sub ALOFFBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ALOFFBtn.Click


        For i As Integer = 0 To LayerCnt - 1 Step 1
            LayerData(i).Flg = 0
        Next
        For i As Integer = 0 To 6
            Set_Layer_CB(i, False)
        Next

    End Sub

    ''' <summary>
    ''' Sets Flg to 1 on every layer record, then ticks the row checkboxes.
    ''' </summary>
    Private Sub ALONBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ALONBtn.Click


        For i As Integer = 0 To LayerCnt - 1 Step 1
            LayerData(i).Flg = 1
        Next
        For i As Integer = 0 To 6
            Set_Layer_CB(i, True)
        Next

    End Sub

    ''' <summary>
    ''' The master layer checkbox passes its state to each of the six rows through Set_Layer_ECB.
    ''' </summary>
    Private Sub LayerCB_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LayerCB.CheckedChanged
        For i As Integer = 0 To 5
            Set_Layer_ECB(i, LayerCB.Checked)
        Next
    End Sub

    ''' <summary>
    ''' The master rout checkbox passes its state to each of the six rout rows.
    ''' </summary>
    Private Sub RoutCB_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RoutCB.CheckedChanged
        For i As Integer = 0 To 5
            Set_RLayer_ECB(i, RoutCB.Checked)
        Next
    End Sub


    ''' <summary>
    ''' Re-enables the panels, group boxes and buttons, runs PickAll and MapAll, then shows message
    ''' 9744.
    ''' </summary>
    Private Sub CanBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Panel1.Enabled = True
        Panel2.Enabled = True
        LayerBox.Enabled = True
        DrillBox.Enabled = True
        RoutBox.Enabled = True
        ExecBtn.Enabled = True
        CancelBtn.Enabled = True
        ParaGetBtn.Enabled = True
        ParaPutBtn.Enabled = True

        PickAll()
        MapAll()
        MsgBox(UpgradeUtility.ResourcesGetString(9744), MsgBoxStyle.OkOnly, UpgradeUtility.ResourcesGetString(8206))
    End Sub

    ''' <summary>
    ''' Polls for the plain file of the current archive ZName. Once it exists, the next ZList entry
    ''' goes to ShellUtility.ReZip and the timer is re-armed. After the last entry, ReadMain reads
    ''' the job, CAP settings are applied and the view is redrawn before the form closes.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Dim ret As Integer
        Dim Fret As Single
        ' Stopped at once so another tick cannot arrive while a dialog or a load is in progress;
        ' every path that still has to wait turns it back on.
        Timer1.Enabled = False

        If System.IO.File.Exists(FileUtility.GetPlainFileName(ZName)) Then
            ' ZCnt counts finished archives. With Zno = 3, the third finished archive makes ZCnt
            ' 3, the test below fails, and the code falls through to ReadMain.
            ZCnt = ZCnt + 1
            Fret = Declare_System.TerminateProcess(pHandle, ret)

            If Zno > ZCnt Then
                ZName = ZList(ZCnt)
                ShellUtility.ReZip(ZName)
                Timer1.Enabled = True
                Exit Sub
            End If
        Else

            Dim dName As String

            ' A folder with the plain name stands where the file is expected. If the user
            ' confirms, the folder is emptied and deleted and ReZip runs again for the same
            ' archive. Cancel shows message 9747 and leaves the timer off, so polling stops.
            If System.IO.Directory.Exists(FileUtility.GetPlainFileName(ZName)) Then
                Fret = Declare_System.TerminateProcess(pHandle, ret)

                dName = FileUtility.GetPlainFileName(ZName)

                If MsgBox(UpgradeUtility.ResourcesGetString(9745) + dName + UpgradeUtility.ResourcesGetString(9746), MsgBoxStyle.OkCancel, UpgradeUtility.ResourcesGetString(8206)) = MsgBoxResult.Ok Then

                    FileUtility.DirectoryClear(dName, "*.*")
                    System.IO.Directory.Delete(dName)

                    ShellUtility.ReZip(ZName)
                Else
                    MsgBox(UpgradeUtility.ResourcesGetString(9747), MsgBoxStyle.OkOnly, UpgradeUtility.ResourcesGetString(8206))
                    Exit Sub
                End If
            End If
            ' Neither the file nor the folder exists yet, so keep waiting.
            Timer1.Enabled = True
            Exit Sub
        End If

        ret = ReadMain(InFld.Text)
        PanelOnOff(True)
        ' A negative ReadMain stops here, after PanelOnOff(True) has already turned the panels
        ' back on.
        If ret < 0 Then
            MsgBox(UpgradeUtility.ResourcesGetString(3569), MsgBoxStyle.OkOnly, UpgradeUtility.ResourcesGetString(8206))
            Exit Sub
        End If

        ' The CAP tables go to both the display and the DRC map. A negative return from either
        ' exits without redrawing or closing the form.
        If CAPMacroCnt > 0 Then
            '---------------------------
            ' CAP設定
            '---------------------------

            If Declare_Nclstd.DISP_CAPSET(CAPTable(0), CAPMacro(0), CAPMacroCnt) < 0 Then Exit Sub
            If Declare_Nclstd.DRCMAP_CAPSET(CAPTable(0), CAPMacro(0), CAPMacroCnt) < 0 Then Exit Sub
        End If

        PickAll()
        MapAll()
        My.Application.DoEvents() '描画時間が掛かるため他の処理に制御を移す

        REDRAW_WIN()
        System.Windows.Forms.Cursor.Current = Cursors.Default

        MsgBox(UpgradeUtility.ResourcesGetString(3569), MsgBoxStyle.OkOnly, UpgradeUtility.ResourcesGetString(8206))
        Me.Close()
    End Sub

    ''' <summary>
    ''' Fills ZList with each .Z file under the step folder whose uncompressed counterpart is
    ''' missing, and returns how many there are, or -1 if the folder does not exist. The order is
    ''' profile, eda data, layer files, symbol features, then the cadnet netlist.
    ''' </summary>
    Private Function GetZList(ByVal StepName As String) As Integer

        ' データの圧縮を解く
        Dim Cnt As Integer

        If System.IO.Directory.Exists(StepName) = False Then
            Return -1
        End If

        Cnt = 0
        Dim max As Int32 = 50
        ' ReDim ZList(50) gives indexes 0 to 50, so the first two entries need no size check.
        ReDim ZList(max)

        If System.IO.File.Exists(StepName & "\profile.Z") Then
            If System.IO.File.Exists(StepName & "\profile") = False Then
                ZList(Cnt) = StepName & "\profile.Z"
                Cnt = Cnt + 1
            End If
        End If

        If System.IO.File.Exists(StepName & "\eda\data.Z") Then
            If System.IO.File.Exists(StepName & "\eda\data") = False Then
                ZList(Cnt) = StepName & "\eda\data.Z"
                Cnt = Cnt + 1
            End If
        End If

        Dim dirh As String = StepName & "\layers\"
        ' The layers folder must exist, because Directory.GetDirectories throws when it is
        ' missing; the symbols folder below is checked first.
        Dim dirs As String() = System.IO.Directory.GetDirectories(dirh)
        Dim Lname As String

        For Each dir As String In dirs
            Lname = dir
            ' The test runs on the full path returned by GetDirectories and needs "comp" after
            ' position 0. Such folders use components.Z, and features.Z only when there is no
            ' components.Z.
            If Lname.IndexOf("comp") > 0 Then
                If System.IO.File.Exists(Lname & "\components.Z") Then
                    If System.IO.File.Exists(Lname & "\components") = False Then
                        ' Grows by 50 when full: at Cnt = 50, max becomes 100 and ReDim Preserve
                        ' keeps entries 0 to 49.
                        If Cnt >= max Then
                            max += 50
                            ReDim Preserve ZList(max)
                        End If
                        ZList(Cnt) = Lname & "\components.Z"
                        Cnt = Cnt + 1
                    End If
                Else
                    If System.IO.File.Exists(Lname & "\features.Z") Then
                        If System.IO.File.Exists(Lname & "\features") = False Then
                            If Cnt >= max Then
                                max += 50
                                ReDim Preserve ZList(max)
                            End If
                            ZList(Cnt) = Lname & "\features.Z"
                            Cnt = Cnt + 1
                        End If
                    End If

                End If
            Else
                If System.IO.File.Exists(Lname & "\features.Z") Then
                    If System.IO.File.Exists(Lname & "\features") = False Then
                        If Cnt >= max Then
                            max += 50
                            ReDim Preserve ZList(max)
                        End If
                        ZList(Cnt) = Lname & "\features.Z"
                        Cnt = Cnt + 1
                    End If
                End If
            End If
        Next dir

        dirh = StepName & "\symbols\"
        If System.IO.Directory.Exists(dirh) Then

            dirs = System.IO.Directory.GetDirectories(dirh)

            For Each dir2 As String In dirs
                Lname = dir2
                If System.IO.File.Exists(Lname & "\features.Z") Then
                    If System.IO.File.Exists(Lname & "\features") = False Then
                        If Cnt >= max Then
                            max += 50
                            ReDim Preserve ZList(max)
                        End If
                        ZList(Cnt) = Lname & "\features.Z"
                        Cnt = Cnt + 1
                    End If
                End If
            Next dir2
        End If


        If System.IO.File.Exists(StepName & "\netlists\cadnet\netlist.Z") Then
            If System.IO.File.Exists(StepName & "\netlists\cadnet\netlist") = False Then
                If Cnt >= max Then
                    max += 50
                    ReDim Preserve ZList(max)
                End If
                ZList(Cnt) = StepName & "\netlists\cadnet\netlist.Z"
                Cnt = Cnt + 1
            End If
        End If
        Return Cnt

    End Function

    ''' <summary>
    ''' GaikeiLayerNo receives field 1 of the selected item, split on ":".
    ''' </summary>
    Private Sub GaikeiSouNameCmb_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GaikeiSouNameCmb.SelectedIndexChanged
        ' gaikei.z のコンボボックスの変更の処理

        GaikeiLayerNo = StrSep(GaikeiSouNameCmb.SelectedItem.ToString, ":", 1)

    End Sub


    ''' <summary>
    ''' Sets the shared IsChecked flag when the progress label is clicked.
    ''' </summary>
    Private Sub ProgressLbl_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        IsChecked = True

    End Sub

End Class
