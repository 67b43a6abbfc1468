' Drives the ODB export dialog. The execute button checks the output folder, the product and step
' names and the origin coordinate text, calls MakeDir, then runs ODBPut. ODBPut builds the layer
' name list and calls each section writer in a fixed order while advancing the progress bar. The
' rest of the code keeps a six-row window of layer and drill checkboxes and labels in step with
' the LayerData and DrillData arrays. In both arrays element 0 holds the entry count in Flg and
' the entries start at 1, and a scrollbar value gives the offset of the first visible row.
' Checkbox handlers write the user's choices into module-level flags that ODBPut reads, and
' loading a parameter file refills both the flags and the whole dialog.
Option Strict Off
Option Explicit On

Imports System.IO
Imports DataSetLibrary
Imports DataSetLibrary.FilePackage.CmdModule
Imports DataSetLibrary.FilePackage
Imports DataSetLibrary.FileStreams

Imports DataSetLibrary.NWConst
Imports DataSetLibrary.DataBaseTableModule
Imports Common.Math
Imports Common.FileUtility
Imports Common.UpgradeUtility

Partial Public Class ODBOut
    Inherits System.Windows.Forms.Form


    '--------------------------------------------------------
    '       ODBPut
    '       ODB データ出力メイン
    '       戻り値  0       正常終了
    '              -1       エラー
    '--------------------------------------------------------
    Private Function ODBPut() As Integer
        ' Writes each enabled section in sequence and returns -1 as soon as the component name
        ' check or the matrix output fails. Reaching the end without a Return gives the Integer
        ' default 0, which ExecBtn_Click treats as success.
        Dim i As Integer

        ' Component names are checked only when component placement is being written. The first
        ' name containing "=" stops the export before this method writes anything, and that name
        ' is shown in the message.
        If CompFlg <> 0 Then
            For i = 0 To CmpCnt - 1   '部品名称に"="が含まれていないかチェック
                BFIX = BF_IX(CmpPtr(i))
                If InStr(BFIX.B_NM_String, "=") > 0 Then
                    MsgBox(ResourcesGetString(9905) + " " + vbCr + ResourcesGetString(610) + BFIX.B_NM_String, MsgBoxStyle.OkOnly, ResourcesGetString(8205))
                    Return -1
                End If
            Next i
        End If

        ' Reset on every run so fiducial values left from a previous export do not carry into this
        ' one.
        FidCnt = 0 'Fiducial の数初期化
        FidId = -1


        ' LayerList is rebuilt on every run: first the selected layers in LayerData order, then
        ' the selected drill layers, so its contents follow the current checkbox flags.
        LayerList.Clear()
        ' LayerData(0).Flg holds the entry count, so entries start at 1. With a count of 3 the
        ' loop visits entries 1, 2 and 3, and a count of 0 adds no layers.
        For i = 1 To LayerData(0).Flg
            If LayerData(i).Flg > 0 Then

                ' Selected layers whose Attr is 4 or 6 are left out of this list; every other
                ' attribute value is added.
                If LayerData(i).Attr <> 4 And LayerData(i).Attr <> 6 Then
                    LayerList.Add(LayerData(i).Name)
                End If

            End If
        Next i

        ' Drill entries use the same count-in-element-0 layout and are appended after the layers
        ' with no attribute filter.
        For i = 1 To DrillData(0).Flg
            If DrillData(i).Flg > 0 Then
                LayerList.Add(DrillData(i).Name)
            End If
        Next i

        ' The matrix section is the only writer whose failure aborts the export. Apart from
        ' ProfileOut, the return values of the later writers are not examined.
        If MatrixOut() < 0 Then
            Return -1
        End If            'matrix/matrix 出力
        ' The first three steps set Value to 100 rather than adding to it. Later steps add fixed
        ' amounts (300, 1000, 300, 1000 and 100), depending on which sections are enabled.
        Progress.Value = 100
        Progress.Refresh()
        MiscOut()               'misc/comm
        Progress.Value = 100
        Progress.Refresh()
        StphdrOut()             'steps/steps
        Progress.Value = 100
        Progress.Refresh()
        Dim rtn As Integer
        ' The profile result is held until every section has been written. A positive value only
        ' picks a message at the end and never stops the export.
        rtn = ProfileOut()      'steps/profile
        Progress.Value += 300
        Progress.Refresh()

        ' Each optional section runs only when its flag is nonzero. The flags are set by the
        ' CheckedChanged handlers or by loading a parameter file.
        If LayerFlg <> 0 Then
            FeaturesOut()       'layers/feaures
        End If

        If DrillFlg <> 0 Then
            DrillOut()          'Drill データ
            Progress.Value += 1000
            Progress.Refresh()
        End If

        '部品配置の時にも必要なので常に実行
        EdaOut() 'eda/data
        If NetFlg <> 0 Then
            NetlistOut()        'net/net
            Progress.Value += 300
            Progress.Refresh()
        End If

        If CompFlg <> 0 Then
            ComponentsOut()     '部品配置
            Progress.Value += 1000
            Progress.Refresh()
        End If

        ' Layer attributes are written last and unconditionally, after the layer, drill, net and
        ' component sections.
        LayerAttrOut() 'layer_attrs  

        Progress.Value += 100

        Progress.Refresh()
        ' Codes 1 to 3 each show their own message. Any other positive code, zero or a negative
        ' value shows nothing, and the method still ends with 0.
        If rtn > 0 Then
            Select Case rtn
                Case 1
                    MsgBox(ResourcesGetString(10005), MsgBoxStyle.OkOnly, ResourcesGetString(8205))
                Case 2
                    MsgBox(ResourcesGetString(10006), MsgBoxStyle.OkOnly, ResourcesGetString(8205))
                Case 3
                    MsgBox(ResourcesGetString(10007), MsgBoxStyle.OkOnly, ResourcesGetString(8205))
            End Select
        End If
    End Function


    '--------------------------------------------------------
    '       ExecBtn_Click
    '       ODB データ出力実行ボタン Click
    '--------------------------------------------------------
    Private Sub ExecBtn_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ExecBtn.Click

        ' The cursor in effect before the export is saved so it can be put back after a successful
        ' run.
        Dim CSRSave As System.Windows.Forms.Cursor

        CSRSave = System.Windows.Forms.Cursor.Current      'マウスカーソル保存


        ' With On Error GoTo, any runtime error in this handler jumps to obtErr, which shows a
        ' message and resumes at the statement after the one that failed.
        On Error GoTo obtErr

        ' Checks run in a fixed order: folder, product name, step name, coordinate text, then a
        ' confirmation. The first failing check shows its message and leaves the handler.
        If OutFld.Text.Length = 0 Then  '出力フォルダ未入力のチェック
            MsgBox(ResourcesGetString(9759), MsgBoxStyle.OkOnly, ResourcesGetString(8205))
            Exit Sub
        End If

        ' A missing folder is created only after the user answers OK. Cancel or a failed
        ' CreateDirectory both end the handler.
        If Directory.Exists(OutFld.Text) = False Then   'フォルダの存在チェック
            If MsgBox(ResourcesGetString(9760), MsgBoxStyle.OkCancel, ResourcesGetString(8205)) = MsgBoxResult.Ok Then


                If CreateDirectory(OutFld.Text) = False Then
                    MsgBox(ResourcesGetString(9761), MsgBoxStyle.OkOnly, ResourcesGetString(8205))
                    Exit Sub
                End If

            Else
                Exit Sub
            End If
        End If


        If Pdct_Name.Length = 0 Then    'プロダクト名未入力のチェック
            MsgBox(ResourcesGetString(9762), MsgBoxStyle.OkOnly, ResourcesGetString(8205))
            Exit Sub
        End If

        Dim Rtn As Integer

        ' StrChk returns a negative value for a rejected name. -2 selects one message suffix and
        ' every other negative value selects the other, both after the product name message.
        Rtn = StrChk(Pdct_Name) 'プロダクト名の文字チェック
        If Rtn < 0 Then
            If Rtn = -2 Then
                MsgBox(ResourcesGetString(9711) + ResourcesGetString(9791), MsgBoxStyle.OkOnly, ResourcesGetString(8205))
            Else
                MsgBox(ResourcesGetString(9711) + ResourcesGetString(9792), MsgBoxStyle.OkOnly, ResourcesGetString(8205))
            End If
            Exit Sub
        End If

        If Step_Name.Length = 0 Then  'ステップ名未入力のチェック
            MsgBox(ResourcesGetString(9763), MsgBoxStyle.OkOnly, ResourcesGetString(8205))
            Exit Sub
        End If

        ' The step name gets the same two-way check as the product name, with the step name
        ' message as prefix.
        Rtn = StrChk(Step_Name) 'ステップ名の文字チェック
        If Rtn < 0 Then
            If Rtn = -2 Then
                MsgBox(ResourcesGetString(9712) + ResourcesGetString(9791), MsgBoxStyle.OkOnly, ResourcesGetString(8205))
            Else
                MsgBox(ResourcesGetString(9712) + ResourcesGetString(9792), MsgBoxStyle.OkOnly, ResourcesGetString(8205))
            End If
            Exit Sub
        End If

        ' Only the presence of a comma is checked here. BrdSpBtn, NCSpBtn and ParaGetBtn always
        ' write "x , y" into this box, so text they set passes.
        If InStr(SpCoord.Text, ",") = 0 Then
            MsgBox(ResourcesGetString(9764), MsgBoxStyle.OkOnly, ResourcesGetString(8205))
            Exit Sub
        End If

        ' Cancel here ends the handler; apart from a folder created above, nothing has been
        ' written to disk yet.
        If MsgBox(ResourcesGetString(9765), MsgBoxStyle.OKCancel, ResourcesGetString(8205)) = MsgBoxResult.Cancel Then
            Exit Sub
        End If


        ' The output directory tree must exist before ODBPut runs, so a negative result from
        ' MakeDir stops the export.
        If MakeDir() < 0 Then
            MsgBox(ResourcesGetString(9766), MsgBoxStyle.OkOnly, ResourcesGetString(8205))
            Exit Sub
        End If

        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor '待機カーソル表示
        ' PanelOnOff is called with 0 before the export and with 1 after it, on both the failure
        ' path and the success path.
        PanelOnOff(0)
        If ODBPut() < 0 Then        'ODBデータ出力

            PanelOnOff(1)
            MsgBox(ResourcesGetString(9767), MsgBoxStyle.OkOnly, ResourcesGetString(8205))
            Exit Sub
        End If
        PanelOnOff(1)

        System.Windows.Forms.Cursor.Current = CSRSave '通常カーソル表示


        MsgBox(ResourcesGetString(9768), MsgBoxStyle.OkOnly, ResourcesGetString(8205))
        ' Leaving here keeps the success path from falling into the error label below.
        Exit Sub

' Resume Next continues with the statement after the failed one, so the handler goes on running
' after this message.
obtErr:
        MsgBox(ResourcesGetString(9769), MsgBoxStyle.OkOnly, ResourcesGetString(8205))
        Resume Next

    End Sub


    '--------------------------------------------------------
    '       ODB出力フォルダBtn_Click
    '       出力フォルダ参照
    '--------------------------------------------------------
    Private Sub FldRefBtn_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles FldRefBtn.Click

        ' The dialog opens at the current output folder only if the box is non-empty and that
        ' folder exists; otherwise the dialog's own path is kept.
        FolderDialog.Description = ResourcesGetString(9770)
        If (OutFld.Text.Length > 0) And (Directory.Exists(OutFld.Text) = True) Then
            FolderDialog.SelectedPath = OutFld.Text
        End If
        FolderDialog.ShowNewFolderButton = True

        ' The box changes only on OK, so cancelling leaves the typed folder as it was.
        If FolderDialog.ShowDialog = System.Windows.Forms.DialogResult.OK Then

            OutFld.Text = FolderDialog.SelectedPath

        End If

    End Sub

    '--------------------------------------------------------
    '       BrdSpBtn_Click
    '       基板CADのスペック呼び出しBtn_Click
    '--------------------------------------------------------
    Private Sub BrdSpBtn_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BrdSpBtn.Click

        ' Entry 278 of TF_IX supplies the X and Y values, which go into PS(0) and PS(1) and into
        ' the text box. The format shows one to three decimals, so 12.5 gives "12.5" and 3 gives
        ' "3.0".
        PS(0) = TF_IX(278).KGX
        PS(1) = TF_IX(278).KGY
        SpCoord.Text = Format(PS(0), "####.0##") & " , " & Format(PS(1), "####.0##")

    End Sub

    '--------------------------------------------------------
    '       NCSpBtn_Click
    '       NC用原点のスペック呼び出しBtn_Click
    '--------------------------------------------------------
    Private Sub NCSpBtn_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles NCSpBtn.Click

        ' Works like BrdSpBtn_Click but reads entry 279, so the two buttons load different stored
        ' coordinates into the same PS pair and text box.
        PS(0) = TF_IX(279).KGX
        PS(1) = TF_IX(279).KGY
        SpCoord.Text = Format(PS(0), "####.0##") & " , " & Format(PS(1), "####.0##")

    End Sub


    '--------------------------------------------------------
    '       ProfileCmb_LostFocus
    '       外形パラメータ情報Cmb フォーカス残失
    '--------------------------------------------------------
    Private Sub ProfileCmb_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs)

        ' An emptied box sets ProfileSou to -1. Text that is still present leaves the stored value
        ' unchanged.
        If ProfileCmb.Text.Length = 0 Then
            ProfileSou = -1
        End If

    End Sub

    '--------------------------------------------------------
    '       部品配置CB_Click
    '       部品配置確認CheckBox Click
    '--------------------------------------------------------
    Private Sub CompCB_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CompCB.CheckedChanged

        ' CompFlg is 1 or 0. It decides both whether ODBPut checks component names for "=" and
        ' whether ComponentsOut runs.
        If CompCB.Checked = True Then
            CompFlg = 1
        Else
            CompFlg = 0
        End If


    End Sub


    '--------------------------------------------------------
    '       部品配置面Cmb_SelectedIndexChanged
    '       部品配置面Cmb SelectedIndexChanged
    '--------------------------------------------------------
    Private Sub CompPlnCmb_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CompPlnCmb.SelectedIndexChanged

        ' The raw SelectedIndex is stored: the zero-based list position, or -1 when nothing is
        ' selected. ParaGetBtn_Click writes CompPln back through the same index.
        CompPln = CShort(CompPlnCmb.SelectedIndex)

    End Sub
    '--------------------------------------------------------
    '       CompSPCmb_SelectedIndexChanged
    '       CompSPCmb SelectedIndexChanged
    '--------------------------------------------------------
    Private Sub CompSPCmb_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CompSPCmb.SelectedIndexChanged

        ' Stored the same way as CompPln and restored the same way when parameters are loaded.
        CompSP = CShort(CompSPCmb.SelectedIndex)

    End Sub

    '--------------------------------------------------------
    '       LayerCB_CheckedChanged
    '       Layerデータ出力のCheckBox Click
    '--------------------------------------------------------
    Private Sub LayerCB_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LayerCB.CheckedChanged

        ' LayerFlg decides whether ODBPut calls FeaturesOut.
        If LayerCB.Checked = True Then
            LayerFlg = 1
        Else
            LayerFlg = 0
        End If

    End Sub

    '--------------------------------------------------------
    '       DrillCB_CheckedChanged
    '       Drillデータ出力のCheckBox Click
    '--------------------------------------------------------
    Private Sub DrillCB_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DrillCB.CheckedChanged

        ' DrillFlg decides whether DrillOut runs. Individual drill entries are still chosen
        ' through the DrillData flags, which also feed LayerList.
        If DrillCB.Checked = True Then
            DrillFlg = 1
        Else
            DrillFlg = 0
        End If

    End Sub

    '--------------------------------------------------------
    '       NetCB_CheckedChanged
    '       結線情報出力のCheckBox Click
    '--------------------------------------------------------
    Private Sub NetCB_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NetCB.CheckedChanged

        ' NetFlg decides whether ODBPut calls NetlistOut.
        If NetCB.Checked = True Then
            NetFlg = 1
        Else
            NetFlg = 0
        End If

    End Sub

    '--------------------------------------------------------
    '       LayerCcb_CheckedChanged
    '       レイヤーCCB_CheckedChanged
    '--------------------------------------------------------
    Private Sub LayerCcb_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LayerCcb_0.CheckedChanged, LayerCcb_1.CheckedChanged, LayerCcb_2.CheckedChanged, LayerCcb_3.CheckedChanged, LayerCcb_4.CheckedChanged, LayerCcb_5.CheckedChanged

        Dim CO As CheckBox
        Dim LNo As Integer

        ' All six row checkboxes share this handler, and each Tag is used as the visible row
        ' number.
        CO = DirectCast(sender, CheckBox)
        ' Visible row plus scroll offset plus one gives the LayerData entry, since entries start
        ' at 1. For example, row 2 with the scrollbar at 3 writes LayerData(6).
        LNo = CInt(CO.Tag + LayerVS.Value + 1)

        ' This also fires when LayerCcb_Check changes a box from code. The flag written back then
        ' matches the one just read from LayerData, because the offset is the same.
        If CO.Checked Then
            LayerData(LNo).Flg = 1
        Else
            LayerData(LNo).Flg = 0
        End If

    End Sub

    '--------------------------------------------------------
    '       Layer_Name_Dsp
    '       レイヤー名表示
    '-------------------------------------------------------
    Private Sub Layer_Name_Dsp(ByVal Index As Short, ByVal flg As Integer)

        ' Index is a visible row from 0 to 5. Any other value, such as a selected entry scrolled
        ' out of view, is ignored.
        If Index < 0 Or Index > 5 Then
            Exit Sub
        End If
        ' A nonzero flg paints the row's four labels yellow to mark it selected; zero paints them
        ' white.
        Select Case Index
            Case 0
                If flg Then
                    Layer_Name_0.BackColor = Color.Yellow
                    LayerAttr_0.BackColor = Color.Yellow
                    Layer_No_0.BackColor = Color.Yellow
                    Layer_PJ_0.BackColor = Color.Yellow
                Else
                    Layer_Name_0.BackColor = Color.White
                    LayerAttr_0.BackColor = Color.White
                    Layer_No_0.BackColor = Color.White
                    Layer_PJ_0.BackColor = Color.White
                End If
            Case 1
                If flg Then
                    Layer_Name_1.BackColor = Color.Yellow
                    LayerAttr_1.BackColor = Color.Yellow
                    Layer_No_1.BackColor = Color.Yellow
                    Layer_PJ_1.BackColor = Color.Yellow
                Else
                    Layer_Name_1.BackColor = Color.White
                    LayerAttr_1.BackColor = Color.White
                    Layer_No_1.BackColor = Color.White
                    Layer_PJ_1.BackColor = Color.White
                End If
            Case 2
                If flg Then
                    Layer_Name_2.BackColor = Color.Yellow
                    LayerAttr_2.BackColor = Color.Yellow
                    Layer_No_2.BackColor = Color.Yellow
                    Layer_PJ_2.BackColor = Color.Yellow
                Else
                    Layer_Name_2.BackColor = Color.White
                    LayerAttr_2.BackColor = Color.White
                    Layer_No_2.BackColor = Color.White
                    Layer_PJ_2.BackColor = Color.White
                End If
            Case 3
                If flg Then
                    Layer_Name_3.BackColor = Color.Yellow
                    LayerAttr_3.BackColor = Color.Yellow
                    Layer_No_3.BackColor = Color.Yellow
                    Layer_PJ_3.BackColor = Color.Yellow
                Else
                    Layer_Name_3.BackColor = Color.White
                    LayerAttr_3.BackColor = Color.White
                    Layer_No_3.BackColor = Color.White
                    Layer_PJ_3.BackColor = Color.White
                End If
            Case 4
                If flg Then
                    Layer_Name_4.BackColor = Color.Yellow
                    LayerAttr_4.BackColor = Color.Yellow
                    Layer_No_4.BackColor = Color.Yellow
                    Layer_PJ_4.BackColor = Color.Yellow
                Else
                    Layer_Name_4.BackColor = Color.White
                    LayerAttr_4.BackColor = Color.White
                    Layer_No_4.BackColor = Color.White
                    Layer_PJ_4.BackColor = Color.White
                End If
            Case 5
                If flg Then
                    Layer_Name_5.BackColor = Color.Yellow
                    LayerAttr_5.BackColor = Color.Yellow
                    Layer_No_5.BackColor = Color.Yellow
                    Layer_PJ_5.BackColor = Color.Yellow
                Else
                    Layer_Name_5.BackColor = Color.White
                    LayerAttr_5.BackColor = Color.White
                    Layer_No_5.BackColor = Color.White
                    Layer_PJ_5.BackColor = Color.White
                End If
        End Select
        ' Only highlighting records the row in Edlindex; clearing a row leaves Edlindex as it was.
        If flg Then
            Edlindex = Index
        End If
    End Sub

    '-------------------------------------------------------
    '       LayerSet_Click
    '       １レイヤー選択　Click
    '-------------------------------------------------------
    Private Sub LayerSet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Layer_Name_0.Click, LayerAttr_0.Click, Layer_No_0.Click, Layer_PJ_0.Click, Layer_Name_1.Click, LayerAttr_1.Click, Layer_No_1.Click, Layer_PJ_1.Click, Layer_Name_2.Click, LayerAttr_2.Click, Layer_No_2.Click, Layer_PJ_2.Click, Layer_Name_3.Click, LayerAttr_3.Click, Layer_No_3.Click, Layer_PJ_3.Click, Layer_Name_4.Click, LayerAttr_4.Click, Layer_No_4.Click, Layer_PJ_4.Click, Layer_Name_5.Click, LayerAttr_5.Click, Layer_No_5.Click, Layer_PJ_5.Click

        Dim A As Label

        ' Any of the 24 row labels can trigger this, and the sender's Tag is used as the visible
        ' row number.
        A = DirectCast(sender, Label)

        ' EdLNo is the selected entry as a zero-based index over the whole list, or negative for
        ' none. Subtracting the scroll offset gives its visible row, and Layer_Name_Dsp ignores
        ' the result when it falls outside 0 to 5.
        If EdLNo >= 0 Then
            Layer_Name_Dsp(CShort(EdLNo - LayerVS.Value), 0)
        End If


        ' The selection is stored as row plus offset so it keeps pointing at the same entry after
        ' scrolling. Row 1 with the scrollbar at 4 stores 5.
        EdLNo = CShort(A.Tag + LayerVS.Value)

        Layer_Name_Dsp(CShort(A.Tag), 1)

    End Sub


    '--------------------------------------------------------
    '       LayerCcb_Checked
    '       Layer選択チェックボックスがONかをチェックする
    '       (true ON/false Off)
    '--------------------------------------------------------
    Private Function LayerCcb_Checked(ByVal index As Integer) As Boolean


        ' Returning Nothing from a Boolean function yields False, so an out-of-range row reads as
        ' unchecked.
        If index < 0 Or index > 5 Then
            Return Nothing
        End If
        Select Case index
            Case 0
                Return LayerCcb_0.Checked
            Case 1
                Return LayerCcb_1.Checked
            Case 2
                Return LayerCcb_2.Checked
            Case 3
                Return LayerCcb_3.Checked
            Case 4
                Return LayerCcb_4.Checked
            Case 5
                Return LayerCcb_5.Checked
        End Select

    End Function

    '--------------------------------------------------------
    '       LayerCcb_Check
    '       Layer選択チェックボックスをチェック状態にする
    '--------------------------------------------------------
    Private Sub LayerCcb_Check(ByVal index As Integer, ByVal flg As Boolean)

        ' When the value actually changes, setting Checked raises LayerCcb_CheckedChanged, which
        ' writes the flag into LayerData for the row at the current scroll offset.
        If index < 0 Or index > 5 Then
            Exit Sub
        End If
        Select Case index
            Case 0
                LayerCcb_0.Checked = flg
            Case 1
                LayerCcb_1.Checked = flg
            Case 2
                LayerCcb_2.Checked = flg
            Case 3
                LayerCcb_3.Checked = flg
            Case 4
                LayerCcb_4.Checked = flg
            Case 5
                LayerCcb_5.Checked = flg
        End Select


    End Sub

    '--------------------------------------------------------
    '   Set_Layer_Name
    '   レイヤー名称のラベルをセットする
    '--------------------------------------------------------
    Private Sub Set_Layer_Name(ByVal index As Integer, ByVal name As String)

        ' Like the other row setters, this ignores rows outside 0 to 5, so callers can pass a
        ' computed row without checking it first.
        If index < 0 Or index > 5 Then
            Exit Sub
        End If

        Select Case index
            Case 0
                Layer_Name_0.Text = name
            Case 1
                Layer_Name_1.Text = name
            Case 2
                Layer_Name_2.Text = name
            Case 3
                Layer_Name_3.Text = name
            Case 4
                Layer_Name_4.Text = name
            Case 5
                Layer_Name_5.Text = name
        End Select

    End Sub


    '--------------------------------------------------------
    '       Get_Layer_Name
    '       Layerの名称を取得する
    '--------------------------------------------------------
    Private Function Get_Layer_Name(ByVal index As Integer) As String

        ' The result starts as an empty string, which is what an out-of-range row returns.
        Get_Layer_Name = ""

        If index < 0 Or index > 5 Then
            Exit Function
        End If

        Select Case index
            Case 0
                Get_Layer_Name = Layer_Name_0.Text
            Case 1
                Get_Layer_Name = Layer_Name_1.Text
            Case 2
                Get_Layer_Name = Layer_Name_2.Text
            Case 3
                Get_Layer_Name = Layer_Name_3.Text
            Case 4
                Get_Layer_Name = Layer_Name_4.Text
            Case 5
                Get_Layer_Name = Layer_Name_5.Text
        End Select

    End Function

    '--------------------------------------------------------
    '       Set_Layer_Attr
    '       レイヤーの属性を設定する
    '--------------------------------------------------------
    Private Sub Set_Layer_Attr(ByVal index As Integer, ByVal attrstr As String)

        If index < 0 Or index > 5 Then
            Exit Sub
        End If

        Select Case index
            Case 0
                LayerAttr_0.Text = attrstr
            Case 1
                LayerAttr_1.Text = attrstr
            Case 2
                LayerAttr_2.Text = attrstr
            Case 3
                LayerAttr_3.Text = attrstr
            Case 4
                LayerAttr_4.Text = attrstr
            Case 5
                LayerAttr_5.Text = attrstr
        End Select

    End Sub


    '--------------------------------------------------------
    '       Set_Layer_No
    '       ファイル番号をセット
    '       Input   index       Index
    '               sno         ファイル番号格納エリア
    '--------------------------------------------------------
    Private Sub Set_Layer_No(ByVal index As Integer, ByVal sno() As Short)

        Dim no As String
        Dim i As Integer

        no = ""
        If index < 0 Or index > 5 Then
            Exit Sub
        End If

        ' sno(0) holds how many numbers follow from sno(1) onward, and they are joined with
        ' commas. {3, 2, 5, 7} gives "2,5,7", and a count of 0 gives an empty label.
        For i = 1 To sno(0)
            If no.Length = 0 Then
                no = CStr(sno(i))
            Else
                no = no + "," + CStr(sno(i))
            End If
        Next i
        Select Case index
            Case 0
                Layer_No_0.Text = no
            Case 1
                Layer_No_1.Text = no
            Case 2
                Layer_No_2.Text = no
            Case 3
                Layer_No_3.Text = no
            Case 4
                Layer_No_4.Text = no
            Case 5
                Layer_No_5.Text = no
        End Select


    End Sub


    '--------------------------------------------------------
    '       Set_Layer_PJ
    '       PJ数セット
    '       Input   index       Index
    '               pj          PJ数
    '--------------------------------------------------------
    Private Sub Set_Layer_PJ(ByVal index As Integer, ByVal pj As Short)

        If index < 0 Or index > 5 Then
            Exit Sub
        End If

        ' Only a value of exactly 1 selects the first string; 0 and every other value select the
        ' second.
        Select Case index
            Case 0
                If pj = 1 Then
                    Layer_PJ_0.Text = ResourcesGetString(9112) 'あり
                Else
                    Layer_PJ_0.Text = ResourcesGetString(9113) 'なし
                End If
            Case 1
                If pj = 1 Then
                    Layer_PJ_1.Text = ResourcesGetString(9112) 'あり
                Else
                    Layer_PJ_1.Text = ResourcesGetString(9113) 'なし
                End If
            Case 2
                If pj = 1 Then
                    Layer_PJ_2.Text = ResourcesGetString(9112) 'あり
                Else
                    Layer_PJ_2.Text = ResourcesGetString(9113) 'なし
                End If
            Case 3
                If pj = 1 Then
                    Layer_PJ_3.Text = ResourcesGetString(9112) 'あり
                Else
                    Layer_PJ_3.Text = ResourcesGetString(9113) 'なし
                End If
            Case 4
                If pj = 1 Then
                    Layer_PJ_4.Text = ResourcesGetString(9112) 'あり
                Else
                    Layer_PJ_4.Text = ResourcesGetString(9113) 'なし
                End If
            Case 5
                If pj = 1 Then
                    Layer_PJ_5.Text = ResourcesGetString(9112) 'あり
                Else
                    Layer_PJ_5.Text = ResourcesGetString(9113) 'なし
                End If
        End Select
    End Sub


    '--------------------------------------------------------
    '       DLayerCb_Checked
    '       Drill_Layer選択チェックボックスがONかをチェックする
    '       (true ON/false Off)
    '--------------------------------------------------------
    Private Function DLayerCb_Checked(ByVal index As Integer) As Boolean


        ' As in LayerCcb_Checked, Nothing converts to False for rows outside 0 to 5.
        If index < 0 Or index > 5 Then
            Return Nothing
        End If
        Select Case index
            Case 0
                Return DLayerCb_0.Checked
            Case 1
                Return DLayerCb_1.Checked
            Case 2
                Return DLayerCb_2.Checked
            Case 3
                Return DLayerCb_3.Checked
            Case 4
                Return DLayerCb_4.Checked
            Case 5
                Return DLayerCb_5.Checked
        End Select

    End Function

    '--------------------------------------------------------
    '       DLayerCb_Check
    '       Drill_Layer選択チェックボックスをチェック状態にする
    '--------------------------------------------------------
    Private Sub DLayerCb_Check(ByVal index As Integer, ByVal flg As Boolean)

        ' Setting Checked from code is how DrillListDsp mirrors DrillData flags and clears rows
        ' past the last drill entry.
        If index < 0 Or index > 5 Then
            Exit Sub
        End If
        Select Case index
            Case 0
                DLayerCb_0.Checked = flg
            Case 1
                DLayerCb_1.Checked = flg
            Case 2
                DLayerCb_2.Checked = flg
            Case 3
                DLayerCb_3.Checked = flg
            Case 4
                DLayerCb_4.Checked = flg
            Case 5
                DLayerCb_5.Checked = flg
        End Select

    End Sub

    '--------------------------------------------------------
    '       DLayer_Enable
    '       Drill_Layer項目の使用可/不可を設定する
    '       (true ON/false Off)
    '--------------------------------------------------------
    Private Sub DLayer_Enable(ByVal index As Integer, ByVal flg As Boolean)

        If index < 0 Or index > 5 Then
            Exit Sub
        End If

        ' Each row's checkbox, name label and through-layer label are always enabled or disabled
        ' together.
        Select Case index
            Case 0
                If flg = True Then
                    DLayerCb_0.Enabled = True
                    DLayerName_0.Enabled = True
                    Through_0.Enabled = True
                Else
                    DLayerCb_0.Enabled = False
                    DLayerName_0.Enabled = False
                    Through_0.Enabled = False
                End If
            Case 1
                If flg = True Then
                    DLayerCb_1.Enabled = True
                    DLayerName_1.Enabled = True
                    Through_1.Enabled = True
                Else
                    DLayerCb_1.Enabled = False
                    DLayerName_1.Enabled = False
                    Through_1.Enabled = False
                End If
            Case 2
                If flg = True Then
                    DLayerCb_2.Enabled = True
                    DLayerName_2.Enabled = True
                    Through_2.Enabled = True
                Else
                    DLayerCb_2.Enabled = False
                    DLayerName_2.Enabled = False
                    Through_2.Enabled = False
                End If
            Case 3
                If flg = True Then
                    DLayerCb_3.Enabled = True
                    DLayerName_3.Enabled = True
                    Through_3.Enabled = True
                Else
                    DLayerCb_3.Enabled = False
                    DLayerName_3.Enabled = False
                    Through_3.Enabled = False
                End If
            Case 4
                If flg = True Then
                    DLayerCb_4.Enabled = True
                    DLayerName_4.Enabled = True
                    Through_4.Enabled = True
                Else
                    DLayerCb_4.Enabled = False
                    DLayerName_4.Enabled = False
                    Through_4.Enabled = False
                End If
            Case 5
                If flg = True Then
                    DLayerCb_5.Enabled = True
                    DLayerName_5.Enabled = True
                    Through_5.Enabled = True
                Else
                    DLayerCb_5.Enabled = False
                    DLayerName_5.Enabled = False
                    Through_5.Enabled = False
                End If
        End Select

    End Sub

    '--------------------------------------------------------
    '       Set_DLayerName
    '       Drill_Layer名称のラベルをセットする
    '--------------------------------------------------------
    Private Sub Set_DLayerName(ByVal index As Integer, ByVal name As String)

        If index < 0 Or index > 5 Then
            Exit Sub
        End If

        Select Case index
            Case 0
                DLayerName_0.Text = name
            Case 1
                DLayerName_1.Text = name
            Case 2
                DLayerName_2.Text = name
            Case 3
                DLayerName_3.Text = name
            Case 4
                DLayerName_4.Text = name
            Case 5
                DLayerName_5.Text = name
        End Select

    End Sub

    '--------------------------------------------------------
    '       Set_Through
    '       スルー層の開始層-終了層をセットする
    '--------------------------------------------------------
    Private Sub Set_Through(ByVal index As Integer, ByVal st As Short, ByVal ed As Short)

        Dim str As String

        str = ""

        If index < 0 Or index > 5 Then
            Exit Sub
        End If

        ' When both values are zero the label stays empty; otherwise it shows start and end, so 1
        ' and 4 give "1 - 4".
        If (st <> 0) Or (ed <> 0) Then
            str = CStr(st) + " - " + CStr(ed)
        End If

        Select Case index
            Case 0
                Through_0.Text = str
            Case 1
                Through_1.Text = str
            Case 2
                Through_2.Text = str
            Case 3
                Through_3.Text = str
            Case 4
                Through_4.Text = str
            Case 5
                Through_5.Text = str
        End Select

    End Sub


    '--------------------------------------------------------
    '       Get_DLayer_Name
    '       Drill_Layerの名称を取得する
    '--------------------------------------------------------
    Private Function Get_DLayer_Name(ByVal index As Integer) As String

        ' Out-of-range rows return the empty string set here.
        Get_DLayer_Name = ""

        If index < 0 Or index > 5 Then
            Exit Function
        End If

        Select Case index
            Case 0
                Get_DLayer_Name = DLayerName_0.Text
            Case 1
                Get_DLayer_Name = DLayerName_1.Text
            Case 2
                Get_DLayer_Name = DLayerName_2.Text
            Case 3
                Get_DLayer_Name = DLayerName_3.Text
            Case 4
                Get_DLayer_Name = DLayerName_4.Text
            Case 5
                Get_DLayer_Name = DLayerName_5.Text
        End Select

    End Function

    '--------------------------------------------------------
    '       LayerListDsp
    '       ODB層選択リスト表示
    '--------------------------------------------------------
    Private Sub LayerListDsp()

        Dim i As Integer
        Dim st As Integer

        ' The scroll offset is used only while the scrollbar is enabled; otherwise the window
        ' starts at the first entry.
        If LayerVS.Enabled = True Then
            st = LayerVS.Value
        Else
            st = 0
        End If

        ' i is a zero-based entry index and i - st is the visible row. With the scrollbar at 4,
        ' rows 0 to 5 show LayerData(5) to LayerData(10).
        For i = st To st + 5
            ' Only rows backed by an entry are filled. With 4 entries, rows 0 to 3 are written and
            ' rows 4 and 5 are skipped.
            If i + 1 <= LayerData(0).Flg Then
                If LayerData(i + 1).Flg Then
                    LayerCcb_Check(i - st, True)
                Else
                    LayerCcb_Check(i - st, False)
                End If
                Set_Layer_Name(i - st, LayerData(i + 1).Name)
                Set_Layer_Attr(i - st, GetAttrStr(LayerData(i + 1).Attr))
                Set_Layer_No(i - st, LayerData(i + 1).SouSet)
                Set_Layer_PJ(i - st, LayerData(i + 1).Poj)
            End If

            ' The highlight is set or cleared on every row, so the selected entry is yellow when
            ' it is in view and every other row is white.
            If i = EdLNo Then
                Layer_Name_Dsp(CShort(i - st), 1)
            Else
                Layer_Name_Dsp(CShort(i - st), 0)
            End If

        Next i

        ' A selection outside the six visible entries is dropped, so after such a scroll the user
        ' must pick a row again.
        If EdLNo < st Or EdLNo > st + 5 Then
            EdLNo = -1
        End If

    End Sub

    '--------------------------------------------------------
    '       DrillListDsp
    '       ODB Drill層選択リスト表示
    '--------------------------------------------------------
    Private Sub DrillListDsp()

        Dim i As Integer
        Dim st As Integer

        ' The drill window takes its offset from the scrollbar only while the scrollbar is
        ' visible.
        If DLayerVS.Visible = True Then
            st = DLayerVS.Value
        Else
            st = 0
        End If

        For i = st To st + 5
            ' i < count is the zero-based form of i + 1 <= count. Rows with an entry are enabled
            ' and filled from DrillData(i + 1).
            If i < DrillData(0).Flg Then
                DLayer_Enable(i - st, True)
                If DrillData(i + 1).Flg Then
                    DLayerCb_Check(i - st, True)
                Else
                    DLayerCb_Check(i - st, False)
                End If
                Set_DLayerName(i - st, DrillData(i + 1).Name)
                Set_Through(i - st, DrillData(i + 1).thr(0), DrillData(i + 1).thr(1))
            Else
                ' Rows past the last drill entry are unchecked and disabled so they cannot be
                ' selected.
                DLayerCb_Check(i - st, False)
                DLayer_Enable(i - st, False)
            End If
        Next i
    End Sub

    '--------------------------------------------------------
    '       ParaGetBtn_Click
    '       パラメーター読み込みBtn_Click
    '--------------------------------------------------------
    Private Sub ParaGetBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ParaGetBtn.Click


        ' The dialog offers only existing files and starts in the folder of the current board
        ' file.
        With OpenFile

            .Title = ResourcesGetString(9773) 'ODBパラメーターファイル選択

            .CheckFileExists = True
            .Multiselect = False
            .DefaultExt = "ODP"
            .InitialDirectory = GetFilePath(FileLyoutModule.B_FILE_NAME)
            .AddExtension = True
            .CheckFileExists = True

            .Filter = ResourcesGetString(9774)

            If .ShowDialog() = Windows.Forms.DialogResult.Cancel Then Exit Sub

            If .FileName.Length > 0 Then
                ' A negative result from ParaRead stops before any control is touched. On success,
                ' the controls below are refilled from the module-level values.
                If ParaRead(.FileName, True) < 0 Then
                    MsgBox(ResourcesGetString(9742), MsgBoxStyle.OkOnly, ResourcesGetString(8205))    'パラメーター情報が不正です。
                    Exit Sub
                End If

                PdctName.Text = Pdct_Name
                StepName.Text = Step_Name
                ' Combo index 0 corresponds to VersNo 7, so VersNo 8 selects index 1.
                VersCmb.SelectedIndex = VersNo - 7
                ' Unit is converted to its integer value and used directly as the combo index.
                UnitCmb.SelectedIndex = CInt(Unit)
                SpCoord.Text = Format(PS(0), "####.0##") & " , " & Format(PS(1), "####.0##")
                ' Setting SelectedIndex raises the SelectedIndexChanged handlers, which store the
                ' same values back into CompPln and CompSP.
                CompPlnCmb.SelectedIndex = CompPln
                CompSPCmb.SelectedIndex = CompSP
                ' Setting Checked raises LayerCB_CheckedChanged, which recomputes LayerFlg from
                ' the box, so the flag and the checkbox stay equal.
                If LayerFlg <> 0 Then
                    LayerCB.Checked = True
                Else
                    LayerCB.Checked = False
                End If
                ' The offset is reset before the maximum changes. With more than six layers the
                ' scrollbar appears with Maximum set to count minus 7, so 10 layers give 3.
                LayerVS.Value = 0
                If LayerData(0).Flg > 6 Then
                    LayerVS.Maximum = LayerData(0).Flg - 7
                    LayerVS.Value = 0
                    LayerVS.Visible = True
                End If
                If DrillFlg <> 0 Then
                    DrillCB.Checked = True
                Else
                    DrillCB.Checked = False
                End If
                DLayerVS.Value = 0
                ' Drill entries follow the same rule: more than six shows the drill scrollbar, and
                ' six or fewer leave its visibility as it was.
                If DrillData(0).Flg > 6 Then
                    DLayerVS.Maximum = DrillData(0).Flg - 7
                    DLayerVS.Value = 0
                    DLayerVS.Visible = True
                End If

                ' Both lists are redrawn last, after the flags and scroll offsets are in place, so
                ' the six rows show the loaded data.
                LayerListDsp()
                DrillListDsp()
            End If
        End With
    End Sub

End Class
