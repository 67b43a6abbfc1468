' Loads a saved settings file into this form and lets the user pick an input folder. ParaRead
' reads fixed records in order: record 1 holds the counts, GaikeiLayerNo and a digit string of
' check settings, and the layer, drill and rout records follow in consecutive blocks. K tracks the
' next record number, so each block starts right after the one before it. Every record is stored
' in LayerData, DrillData or RoutData, but only the first six of each are shown in controls.
' FldRefBtn_Click sets InFld and then runs ChkBtn_Click.
Option Strict Off
Option Explicit On
'------------------------------------------------------------------------------
' プロジェクト：有償版DXFCreator
' システム名　：外形作成クラス定義
' ファイル名　：CadDataStruct.vb
' 作成日時　　：1999/06/15
' 変更履歴　　：
'------------------------------------------------------------------------------
Imports VB = Microsoft.VisualBasic
Imports Common

Partial Public Class ODBIn
    Inherits System.Windows.Forms.Form

#Region " Private Shared Variables "
    'Private Declaration

    'Name　　層名、Flg　　層ﾌﾗｸﾞ
    'Attr  :属性
    'Poj   :投影

    'ｲﾝﾌｧｲﾙの読み込み
    Private Function ParaRead(ByVal FName As String) As Integer
        Dim I, J, K As Short
        Dim FileAcc As New FileAccessor
        Dim StrBuf As String
        ' オープンエラー
        On Error GoTo ParaRead_Err

        'ファイルのオープン
        FileAcc.Open(FName)

        'レコード1 読み込み
        K = 1
        ' Record 1 is the header; HSET(2) to HSET(5) give the three block sizes and GaikeiLayerNo.
        FileAcc.GetData(ODBRec, K)

        '層数、ドリル数、作画数取得
        LayerCnt = ODBRec.HSET(2)
        DrillCnt = ODBRec.HSET(3)
        RoutCnt = ODBRec.HSET(4)
        ' 外形層No
        GaikeiLayerNo = ODBRec.HSET(5)
        ' 外形層名
        If GaikeiLayerNo > 0 Then
            For I = 0 To GaikeiSouNameCmb.Items.Count - 1
                StrBuf = GaikeiSouNameCmb.Items(I).ToString
                ' Combo items look like "n:name", and the number before the first colon is
                ' compared. An item with no colon gives Left a length of -1, which raises an error
                ' and ends in ParaRead_Err.
                J = VB.Val(Trim(VB.Left(StrBuf, (InStr(StrBuf, ":") - 1))))
                If J = GaikeiLayerNo Then
                    GaikeiSouNameCmb.SelectedIndex = I
                    Exit For
                End If
            Next I
        End If

        '共通
        StrBuf = ODBRec.Name
        ' Each of the first seven characters of Name is one setting. Val turns a non-digit into 0,
        ' which means unchecked. For example, "1010001" checks CompCB and DrillCb only and selects
        ' index 1 in CompPlnCmb.
        For I = 1 To 7 '6->7 部品面情報追加 98/05/08
            J = VB.Val(Mid(StrBuf, I, 1))
            Select Case I
                ' 部品面ﾁｪｯｸ
                Case 1
                    If J Then CompCB.Checked = True Else CompCB.Checked = False
                    ' 層図面ﾁｪｯｸ
                Case 2
                    If J Then LayerCB.Checked = True Else LayerCB.Checked = False
                    ' ドリル図面ﾁｪｯｸ
                Case 3
                    If J Then DrillCb.Checked = True Else DrillCb.Checked = False
                    ' ｼｮｯﾄ図面ﾁｪｯｸ
                Case 4
                    If J Then RoutCB.Checked = True Else RoutCB.Checked = False
                    ' 回路記号付加ﾁｪｯｸ
                Case 5
                    If J Then NetCb.Checked = True Else NetCb.Checked = False
                    ' 基板種類ﾁｪｯｸ
                Case 6
                    If J Then BoardCB.Checked = True Else BoardCB.Checked = False
                    ' 部品面ｺﾝﾎﾞﾎﾞｯｸｽ
                Case 7
                    ' The digit is used directly as the combo index.
                    CompPlnCmb.SelectedIndex = J
            End Select
        Next I

        ' 内層情報の読み込み
        K = K + 1

        '-- 層情報 --
        For I = 0 To LayerCnt - 1
            FileAcc.GetData(ODBRec, I + K)
            LayerData(I).Flg = ODBRec.HSET(0)
            LayerData(I).Attr = ODBRec.HSET(1)
            LayerData(I).Lno = ODBRec.HSET(2)
            LayerData(I).Poj = ODBRec.HSET(3)
            LayerData(I).Name = ODBRec.Name

            ' All layers are kept in LayerData, but only indexes 0 to 5 have controls.
            If I < 6 Then
                ' 設定
                If LayerData(I).Flg Then Call Set_Layer_CB(I, True) Else Call Set_Layer_CB(I, False)
                Call Set_Layer_Attr(I, LayerData(I).Attr)

                Call Set_Layer_Poj(I, LayerData(I).Poj)

                ' 対応する内層の層名
                J = LayerData(I).Lno

                ' クロスCMBに項目を追加
                If J > 0 Then
                    ' The text uses the same "n:name" form that the combo search above parses.
                    Call Set_SouName(I, CStr(J) & ":" & DataSetLibrary.DataSet.Instance().Atr.GetLayerNameFromZNo(DataSetLibrary.FilePackage.BoadFileModule.TF_IX(J).L_ZOK))
                End If
            End If
        Next I

        ' Worked example: with LayerCnt = 4, layers fill records 2 to 5 and the drill block starts
        ' at record 6.
        K = K + LayerCnt

        '-- ドリルデータ --
        For I = 0 To DrillCnt - 1
            FileAcc.GetData(ODBRec, I + K)
            DrillData(I).Flg = ODBRec.HSET(0)
            DrillData(I).Lno = ODBRec.HSET(2)
            DrillData(I).Lno2 = ODBRec.HSET(3)
            DrillData(I).Name = ODBRec.Name

            ' 設定
            If DrillCb.Checked Then
                ' This depends on DrillCb, which was set from character 3 of the header, so the
                ' header has to be read before this block.
                If I < 6 Then ' 2->6 に変更 1999/2/5
                    Call Set_DLayer_CB(I, DrillData(I).Flg)
                    Call Set_DLayerName(I, DrillData(I).Name)
                    StrBuf = CStr(DrillData(I).Lno) & " - " & CStr(DrillData(I).Lno2)
                    Call Set_Thr(I, StrBuf)
                End If
            End If
        Next I

        ' Worked example: with DrillCnt = 3 and K = 6, the rout block starts at record 9.
        K = K + DrillCnt

        '-- ショットデータ --
        For I = 0 To RoutCnt - 1
            FileAcc.GetData(ODBRec, I + K)
            RoutData(I).Flg = ODBRec.HSET(0)
            RoutData(I).Lno = ODBRec.HSET(2)
            RoutData(I).Lno2 = ODBRec.HSET(3)
            RoutData(I).Name = ODBRec.Name

            ' 設定
            If RoutCB.Checked Then
                ' Like the drill block, controls are filled only when RoutCB was checked by
                ' character 4 of the header.
                If I < 6 Then ' 2->6 に変更 1999/2/5
                    Call Set_RLayer_CB(I, RoutData(I).Flg)
                    Call Set_RLayerName(I, RoutData(I).Name)
                    StrBuf = CStr(RoutData(I).Lno) & " - " & CStr(RoutData(I).Lno2)
                    Call Set_Rout(I, StrBuf)
                End If
            End If
        Next I

        'ファイルのクローズ
        FileAcc.Close()

        ' 0 means every block was read; the caller sees -1 for any runtime error, including a
        ' failed open.
        ParaRead = 0 ' OK
        Exit Function

ParaRead_Err:

        ParaRead = -1 'Error
    End Function
#End Region

    '/***********************************************/
    '/* フォルダーの参照                            */
    '/***********************************************/
    Private Sub FldRefBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FldRefBtn.Click
        FolderDialog.Description = UpgradeUtility.ResourcesGetString(9738)
        ' The dialog starts at the current InFld path only when that folder exists.
        If InFld.Text.Length > 0 And System.IO.Directory.Exists(InFld.Text) = True Then
            FolderDialog.SelectedPath = InFld.Text
        End If
        If FolderDialog.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            InFld.Text = FolderDialog.SelectedPath
            ' The check handler reruns against the newly chosen folder.
            Call ChkBtn_Click(Nothing, New System.EventArgs)
        End If
    End Sub

#Region " Windows フォーム デザイナによって生成されたコード "

#End Region
End Class
