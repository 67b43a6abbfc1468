' Edits the display layer groups held in Vlay, where Vlay(0).LayOn(0) stores the group count and
' each group from slot 1 has a name and a LayOn flag for each layer 1 to 255, with 0 meaning shown
' and 1 hidden. On load a copy goes into LLay. Buttons add, delete, reorder, load and save groups,
' while the 120 layer labels, the page labels and the range text box edit the selected group Prno.
' Changes of selection or page are redrawn through DisplayPrmName and lblPage_Click, which calls
' DisplayLayerName and DisplayParameter. On closing, Vlay is compared with LLay, and the user can
' keep the edits, cancel the close or roll back to the copy.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Imports System.Drawing

Imports Microsoft.Win32


Imports Common.PathUtility
Imports Common.FileUtility
Imports Common.ConstantModule
Imports Common.CommonModule
Imports Common.UpgradeUtility
Imports DataSetLibrary.FilePackage.FileLyoutModule
Imports DataSetLibrary.FilePackage.BoadFileModule
Imports DataSetLibrary.FilePackage.PatternFileModule
Imports Common.Declare_Nclstd
Imports Common.Declare_Zukei
Imports Common.Declare_Dxf
Imports Common

Friend Class frmDisLay
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Current page of layer labels, counted from 1: page p shows layers from (p-1)*120+1, so 255
    ''' layers need three pages. It is 0 before the first lblPage_Click, so no earlier page label
    ''' gets unhighlighted.
    ''' </summary>
    Private Page As Short           '選択ページ
    ''' <summary>
    ''' Slot of the selected group in Vlay; list item n-1 is group n. A value of 0 means nothing is
    ''' selected, which makes delete, down and rename do nothing.
    ''' </summary>
    Private Prno As Short           '選択パラメータ

    ''' <summary>
    ''' Snapshot of Vlay taken on load and on OK; FormClosing compares against it and copies it back
    ''' when the user discards changes.
    ''' </summary>
    Private LLay() As Visible_Lay   'レイヤパラメータ
    ''' <summary>
    ''' Swap buffer for moving a group up or down.
    ''' </summary>
    Private WLay As Visible_Lay     'レイヤパラメータ

    ''' <summary>
    ''' Lcol colours a shown layer (LayOn = 0); LDef is the designer colour of the labels, used for
    ''' hidden layers.
    ''' </summary>
    Private Lcol As Integer         'レイヤー＝０の背景色
    Private LDef As Integer         'レイヤー＞０の背景色
    Private PCol As Integer         'パラメータのフォーカスセルの文字色
    ''' <summary>
    ''' Background of page labels that are not current, taken from the designer on load; PCol marks
    ''' the current one.
    ''' </summary>
    Private PDef As Integer

    ''' <summary>
    ''' Layer number of the last plain click, used as the anchor for a modifier-click range; 0 means
    ''' no anchor. It is cleared after each range and whenever the group list or data is reloaded.
    ''' </summary>
    Private Prev As Short           '直前のセル番号

    '表示層群の追加
    Private Sub cmdAdd_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdAdd.Click
        Dim i As Short
        Dim Dt As Short

        ' Resizes the active board file's group storage to DataCount + 2 before the new slot is
        ' filled; Dt is read from the count in Vlay(0).LayOn(0) afterwards, so this call must come
        ' first.
        CType(DataSetLibrary.DataSet.ActiveBoardFile(), DataSetLibrary.FilePackage.BaseFile).Vlay.ReDimDatas(True, CType(DataSetLibrary.DataSet.ActiveBoardFile(), DataSetLibrary.FilePackage.BaseFile).Vlay.DataCount + 2)

        Dt = Vlay(0).LayOn(0)
        ' The name gets the slot number padded to two digits, e.g. Dt = 3 gives 表示層群03.
        Vlay(Dt).Pname = "表示層群" & VB6.Format(Dt, "00")
        ' Each layer starts from TF_IX: when flg is 1 its KASI value is copied, otherwise the
        ' layer starts hidden (1).
        For i = 1 To 255
            If TF_IX(i).flg = 1 Then
                Vlay(Dt).LayOn(i) = TF_IX(i).KASI
            Else
                Vlay(Dt).LayOn(i) = 1
            End If
        Next

        ' The new group becomes the selection; the list refresh, the page 1 redraw and the anchor
        ' reset follow.
        Prno = Dt
        Call DisplayPrmName()

        'データ設定
        lblPage_Click(lblPage(1), New System.EventArgs())
        Prev = 0

    End Sub

    '標準の設定ファイルを書き込み
    Private Sub cmdDefault_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdDefault.Click
        Dim St As String
        Dim Kflg As Short
        Dim Buf As String
        Dim flnm As String


        With PL_TBL(0)
            ' Kflg is PNo - 1 from the first PL_TBL entry. Values up to 2 take a fixed name part
            ' from resource 2879. Larger values are rounded up to even (5 becomes 6, 4 stays 4)
            ' and written into the file name in full-width digits.
            Kflg = .PNo - 1
        End With

        Select Case Kflg
            Case Is <= 2
                flnm = ResourcesGetString(7452) & ResourcesGetString(2879) & ResourcesGetString(7455) & ".VSW"
            Case Else
                Kflg = Kflg + Kflg Mod 2
                flnm = ResourcesGetString(7452) & UpgradeUtility.StrConv(CStr(Kflg), UpgradeUtility.ConvCode.Wide) & ResourcesGetString(4464) & ResourcesGetString(7455) & ".VSW"
        End Select
        ' The confirmation shows Kflg as chosen above in full-width digits, followed by the quoted
        ' file name; answering No writes nothing.
        St = UpgradeUtility.StrConv(CStr(Kflg), UpgradeUtility.ConvCode.Wide) & ResourcesGetString(4464) & ResourcesGetString(7455) & ResourcesGetString(7459) & """" & flnm & """" & ResourcesGetString(7460)

        If MsgBox(St, MsgBoxStyle.Question + MsgBoxStyle.YesNo, ResourcesGetString(5741)) = MsgBoxResult.No Then Exit Sub

        'vsw ファイルを書く
        Buf = SYS_DIR & flnm
        Call PutVswFile(Buf)

    End Sub

    Private Sub cmdDel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdDel.Click
        Dim i As Short

        If Prno = 0 Then Exit Sub                       '選択パタンがない
        If Vlay(0).LayOn(0) = 0 Then Exit Sub           'パタンがない
        If MsgBox(ResourcesGetString(1390), MsgBoxStyle.Question + MsgBoxStyle.YesNo, ResourcesGetString(5741)) = MsgBoxResult.No Then Exit Sub

        ' Removes the selected group by shifting each later group one slot down; e.g. with 4
        ' groups and Prno 2, groups 3 and 4 move to slots 2 and 3 and the count drops to 3. The
        ' selection stays on the same slot unless that slot was the last, in which case it moves
        ' back one, so deleting the only group leaves Prno 0.
        For i = Prno + 1 To Vlay(0).LayOn(0)
            Vlay(i - 1) = Vlay(i)
        Next i
        Vlay(0).LayOn(0) = Vlay(0).LayOn(0) - 1
        If Prno > Vlay(0).LayOn(0) Then Prno = Prno - 1

        Call DisplayPrmName()
        lblPage_Click(lblPage(1), New System.EventArgs())
        Prev = 0

    End Sub

    Private Sub cmdDown_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdDown.Click
        ' There is nothing to swap when no group is selected or it is already last. Otherwise the
        ' group trades places with the next one through WLay, and the selection follows it.
        If Prno = 0 Or Prno = Vlay(0).LayOn(0) Then Exit Sub

        WLay = Vlay(Prno + 1)
        Vlay(Prno + 1) = Vlay(Prno)
        Vlay(Prno) = WLay

        Prno = Prno + 1
        Call DisplayPrmName()

    End Sub

    'ファイルからパラメータを取得
    Private Sub cmdGet_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdGet.Click
        Dim fn As String
        Dim iMsg As Integer
        Dim VswFile As String
        Dim Dlg As Common.DialogUtility.OpenFileDialogEX

        fn = ""
        ' Any error jumps to FileOpenERR, whose cases are both empty, so a failure simply ends the
        ' handler with no message.
        On Error GoTo FileOpenERR

        Dlg = New Common.DialogUtility.OpenFileDialogEX

        With Dlg
            .DefaultExt = "vsw"
            .InitialDirectory = SYS_DIR
            .CheckFileExists = True
            .CheckPathExists = True
            .ReadOnlyChecked = True
            .Title = ResourcesGetString(7463)
            .Filter = ResourcesGetFilter(7462)
            .FileName = ""
            .ShowDialog()

            ' A result of -1 ends the handler. A positive result means fn names a file that is
            ' copied over the chosen file and then deleted, all before the chosen file is read.
            iMsg = ConvertFmt(.FileName, 5, fn)
        End With

        If iMsg = -1 Then Exit Sub  'キャンセル
        If iMsg > 0 Then
            FileCopy(fn, Dlg.FileName)
            FileDelete(fn)
        End If

        VswFile = Dlg.FileName
        Call GetVswFile(VswFile)
        Dlg = Nothing

        ' Loading replaces the groups, so the selection goes to group 1 and page 1 is redrawn.
        Prno = 1
        Call DisplayPrmName()
        'データ設定
        lblPage_Click(lblPage(1), New System.EventArgs())
        Prev = 0
        Exit Sub

FileOpenERR:
        Select Case Err.Number
            Case 2              '指定されたファイル名が無効
            Case Else
        End Select

    End Sub

    Private Sub cmdNG_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdNG.Click
        ' Closing runs FormClosing, which offers to keep or discard unsaved edits.
        Me.Close()
    End Sub

    Private Sub cmdOFF_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOFF.Click
        Dim i As Short

        ' Marks every layer of the selected group hidden (1); cmdON does the opposite with 0.
        For i = 1 To 255
            Vlay(Prno).LayOn(i) = 1
        Next

        Call DisplayParameter()

    End Sub

    Private Sub cmdOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOK.Click
        Dim mfn As String = ""

        ' Refreshes the LLay snapshot from the current groups so the closing check sees no change.
        ' It then lists the group names on the main form and calls PutVswFile with an empty name.
        ReDim_UTILITY.DoReDim(LLay, Vlay(0).LayOn(0), False)

        For i As Short = 0 To Vlay(0).LayOn(0)
            LLay(i).SetData(Vlay(i))
        Next i

        SetViewLay()

        Call PutVswFile(mfn)
    End Sub

    Private Sub cmdON_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdON.Click
        Dim i As Short

        For i = 1 To 255
            Vlay(Prno).LayOn(i) = 0
        Next

        Call DisplayParameter()

    End Sub

    'ファイルへ書き込み
    Private Sub cmdPut_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdPut.Click
        Dim fn As String
        Dim Dlg As Common.DialogUtility.SaveFileDialogEX

        ' Error number 2 ends silently; any other error is shown in a message box.
        On Error GoTo FileOpenERR
        Dlg = New Common.DialogUtility.SaveFileDialogEX

        With Dlg
            .DefaultExt = "vsw"
            .InitialDirectory = SYS_DIR
            .OverwritePrompt = True
            .Title = ResourcesGetString(7461)
            .Filter = ResourcesGetFilter(7462)
            .FileName = ""
            .ShowDialog()
            fn = .FileName
            PutVswFile(fn)
        End With

        Dlg = Nothing
        Exit Sub

FileOpenERR:

        Select Case Err.Number
            Case 2              '指定されたファイル名が無効
            Case Else
                MsgBox(Err.Description, MsgBoxStyle.Exclamation, ResourcesGetString(5741))
        End Select
    End Sub

    Private Sub cmdUp_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdUp.Click
        ' The first group cannot move up. Otherwise the group swaps with the previous one through
        ' WLay, and the selection follows it.
        If Prno <= 1 Then Exit Sub

        WLay = Vlay(Prno - 1)
        Vlay(Prno - 1) = Vlay(Prno)
        Vlay(Prno) = WLay
        Prno = Prno - 1

        Call DisplayPrmName()

    End Sub

    Private Sub frmDisLay_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Dim i As Short, j As Short
        Dim Lw As Single
        Dim X As Short, T As Short
        Dim Tp As Single, H As Short
        Dim wWidth As Single
        Dim wHight As Single

        ' A failing statement in the load is skipped instead of stopping the form.
        On Error Resume Next

        Call Initialize()                           'WLay

        Call frmDisLay_InitString()

        ' フォントの設定
        Call SetCharset(Me)
        InitArrowBitmap()

        ' Copies Vlay into LLay, sized to the group count, so that closing can tell whether
        ' anything changed.
        ReDim_UTILITY.DoReDim(LLay, Vlay(0).LayOn(0), False)
        For i = 0 To Vlay(0).LayOn(0)
            LLay(i).SetData(Vlay(i))
        Next i

        Lcol = QBColor(14)
        PCol = QBColor(14)
        LDef = System.Drawing.ColorTranslator.ToOle(lblLay(1).BackColor)
        PDef = System.Drawing.ColorTranslator.ToOle(lblPage(1).BackColor)
        ' Builds 4 columns of 30 layer labels from the designer label lblLay(1). Label T = j*30+i
        ' sits in column j, row i; e.g. j = 2, i = 5 gives label 65, two label widths right of
        ' label 1 and four rows down. Only T above 1 is loaded, because label 1 already exists.
        For j = 0 To 3
            Lw = j * 30

            X = j * lblLay(1).Width

            For i = 1 To 30
                T = Lw + i
                If T > 1 Then
                    lblLay.Load(T)
                    lblLay(T).Top = lblLay(1).Top + lblLay(1).Height * (i - 1)
                    lblLay(T).Left = lblLay(1).Left + X
                End If
                lblLay(T).Visible = True
            Next i
        Next j

        ' X still holds the fourth column's offset from the loop, so the group caption starts 32
        ' units right of the last column; the list and frames then stack under it.
        lblPrm.Left = X + lblLay(1).Width + 32

        lvwPrm.Left = lblPrm.Left
        fraPrm.Left = lblPrm.Left
        fraPrm.Top = lvwPrm.Top + lvwPrm.Height + 8

        fraLay.Left = lblPrm.Left
        fraLay.Top = fraPrm.Top + fraPrm.Height
        fraCmd.Left = lblPrm.Left
        fraCmd.Top = fraLay.Top + fraLay.Height + 8

        txtLays.Width = lblPrm.Left - 16 - txtLays.Left

        ToolTip1.SetToolTip(cmdUp, ResourcesGetString(7456))
        ToolTip1.SetToolTip(cmdDown, ResourcesGetString(7457))

        ' Page is set to 0 before lblPage_Click so that it does not try to unhighlight an old page
        ' label.
        Prno = 1

        Call DisplayPrmName()
        Page = 0
        'データ設定
        lblPage_Click(lblPage(1), New System.EventArgs())

        Prev = 0

        ' Width and height add the window border (outer size minus client size) to the extents of
        ' the controls; the form is then centred on MIRACLE_1.
        Tp = Me.Width - ClientRectangle.Width + lblPrm.Right + 16
        H = Me.Height - ClientRectangle.Height + lblLay(1).Top + lblLay(30).Bottom + 16

        ' 位置の決定:Formを表示するたび、メイン画面の中央に表示させる。
        wWidth = (MIRACLE_1.Width - Tp) / 2
        wHight = (MIRACLE_1.Height - H) / 2
        Me.SetBounds(wWidth, wHight, Tp, H)

    End Sub

    Private Sub frmDisLay_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles MyBase.FormClosing
        Dim i As Short
        Dim Ret As Short

        With Me
            '比較
            If .CompareLay(Vlay, LLay) Then Exit Sub

            Ret = MsgBox(ResourcesGetString(7458), MsgBoxStyle.Question + MsgBoxStyle.YesNoCancel, ResourcesGetString(5741))
            If Ret = MsgBoxResult.Yes Then
                '表示層群の表示
                SetViewLay()
            ElseIf Ret = MsgBoxResult.Cancel Then
                eventArgs.Cancel = True
                Exit Sub
            Else
                CType(DataSetLibrary.DataSet.ActiveBoardFile(), DataSetLibrary.FilePackage.BaseFile).Vlay.ReDimDatas(False, LLay(0).LayOn(0))
                For i = 0 To LLay(0).LayOn(0)
                    Vlay(i) = LLay(i)
                Next i
            End If
        End With

    End Sub

    Private Sub SetViewLay()
        Dim i As Short

        With MIRACLE_1

            ' The main form's list gets one entry per group in Vlay order from slot 1; slot 0 only
            ' carries the count.
            .lstViewLay.Items.Clear()
            For i = 1 To Vlay(0).LayOn(0)
                .lstViewLay.Items.Add(Vlay(i).Pname)
            Next i
        End With
    End Sub

    '同じ表示層群がＬ１，Ｌ２の引数に設定されていなければならない
    Private Function CompareLay(ByRef L1() As Visible_Lay, ByRef L2() As Visible_Lay) As Boolean
        Dim i As Short
        Dim j As Short

        ' Returns True only when the counts match and every group from slot 1 has the same name
        ' and the same flag for each layer 1 to 255.
        CompareLay = False
        If L1(0).LayOn(0) <> L2(0).LayOn(0) Then Exit Function

        For i = 1 To L1(0).LayOn(0)
            If L1(i).Pname <> L2(i).Pname Then Exit Function
            For j = 1 To 255
                If L1(i).LayOn(j) <> L2(i).LayOn(j) Then Exit Function
            Next j
        Next i

        CompareLay = True
    End Function

    '中身選択
    Private Sub SelValue(ByRef obj As TextBox)
        Dim L As Short

        With obj
            ' Selects the whole trimmed text, using the byte length from LenB as the selection
            ' length; text made only of blanks is cleared instead.
            L = UpgradeUtility.LenB(Trim(.Text))
            If L = 0 Then
                .Text = ""
            Else
                .SelectionStart = 0
                .SelectionLength = L
            End If
        End With
    End Sub

    '表示層の配列を文字列で返す
    Private Function GetTLay() As String
        Dim st As String, t As String
        Dim Frm As Short
        Dim i As Short
        Dim Flg As Short

        st = ""
        ' Flg 1 means outside a run of shown layers, and each run of consecutive LayOn 0 becomes
        ' "start" or "start-end". E.g. shown layers 3, 4, 5 and 9 give "3-5,9": at 6 the run from
        ' 3 closes with 6 - 3 > 1, giving "3-5"; at 10 the run from 9 has length 1, giving just
        ' "9".
        Flg = 1

        For i = 1 To 255
            If Vlay(Prno).LayOn(i) = 0 Then
                If Flg = 1 Then
                    Flg = 0     '見付かった（０）
                    Frm = i     'その位置を保持
                End If
            Else
                If Flg = 0 Then     'その前にあった
                    Flg = 1     'その終りを検出
                    t = Frm
                    If i - Frm > 1 Then
                        t = t & "-" & CStr(i - 1)
                    End If
                    st = st & t & ","
                End If
            End If
        Next i

        ' A run that reaches layer 255 is still open after the loop; i is then 256, so the written
        ' end is 255.
        If Flg = 0 Then
            t = Frm
            If i - Frm > 1 Then
                t = t & "-" & CStr(i - 1)
            End If
            st = st & t & ","
        End If

        ' Drops the trailing comma; with no shown layer the result is empty.
        If Len(st) > 0 Then st = VB.Left(st, Len(st) - 1)

        GetTLay = st

    End Function

    '文字列で渡された表示層の配列を取り込む
    Private Function SetTLay(ByRef dt As String) As Boolean
        Dim i As Short, Frm As Short, TTo As Short, j As Short
        Dim Hjo(255) As Short
        Dim Num As Short
        Dim Buf As String
        Dim t As String
        Dim Wk As String

        SetTLay = False

        ' Parses text such as "1-3,7" into a fresh map where every layer starts hidden and the
        ' listed layers become shown (0). The group is overwritten only after the whole string
        ' parses, so a failure leaves it unchanged.
        For i = 1 To 255
            Hjo(i) = 1                          '初期は非表示
        Next i

        Wk = ""
        Frm = 0
        TTo = 0

        ' The appended comma terminates the last token so that it goes through the same branch as
        ' the others; empty input therefore fails on an empty token.
        Buf = dt & ","

        For i = 1 To Len(Buf)
            t = Mid(Buf, i, 1)

            '文字チェック
            If Not (t = ",") And Not (t = "-") And (t < "0" Or t > "9") Then Exit Function

            If t = "," Or t = "-" Then
                If Len(Wk) = 0 Then Exit Function
                ' Val returns a Double, so large numbers are rejected before they are stored in
                ' the Short Num; e.g. "99999" would not fit.
                If Val(Wk) > 255 Then Exit Function
                Num = Val(Wk)
                If Num < 1 Or Num > 255 Then Exit Function
                ' A comma ends either a single layer or, when Frm holds a start, a range that must
                ' not run backwards ("9-3" fails). A hyphen stores the start and fails if one is
                ' already pending, so "1-2-3" is rejected.
                If t = "," Then
                    If Frm = 0 Then
                        Hjo(Num) = 0
                    Else
                        TTo = Num
                        If Frm > TTo Then Exit Function
                        For j = Frm To TTo
                            Hjo(j) = 0
                        Next j
                        Frm = 0
                        TTo = 0
                    End If
                Else
                    If Frm > 0 Then Exit Function
                    Frm = Num
                End If
                Wk = ""

            Else
                Wk = Wk & t
            End If
        Next i

        For i = 1 To 255
            Vlay(Prno).LayOn(i) = Hjo(i)
        Next i

        SetTLay = True

    End Function

    'データ設定（バッファ--> FORM)
    Private Sub DisplayParameter()
        Dim i As Short, Cs As Short, j As Short

        ' Resets all 120 labels to the hidden colour, then colours the shown layers of the current
        ' page. On page 3, Cs = 240, so layers 241 to 255 land on labels 1 to 15.
        For i = 1 To 120
            lblLay(i).BackColor = System.Drawing.ColorTranslator.FromOle(LDef)
        Next i

        Cs = (Page - 1) * 120
        For i = Cs + 1 To 255
            j = i - Cs
            If j > 120 Then Exit For
            If Vlay(Prno).LayOn(i) = 0 Then
                lblLay(j).BackColor = System.Drawing.ColorTranslator.FromOle(Lcol)
            End If
        Next i

        ' Setting txtPnm raises txtPnm_TextChanged, which writes the same name back into the list
        ' and into Vlay.
        txtPnm.Text = Vlay(Prno).Pname

        txtLays.Text = GetTLay()

    End Sub

    Private Sub DisplayPrmName()

        ' Rebuilds the one-column group list; the selected group's item gets focus when Prno is
        ' set.
        lvwPrm.Columns.Clear()
        lvwPrm.Columns.Add("", ResourcesGetString(2276), lvwPrm.Width - 7)

        lvwPrm.Items.Clear()

        For I As Short = 1 To Vlay(0).LayOn(0)
            lvwPrm.Items.Add(Vlay(I).Pname)
        Next I

        If Prno > 0 Then
            lvwPrm.FocusedItem = lvwPrm.Items(Prno - 1)
        End If

    End Sub

    '表示（共通）
    Private Sub DisplayLayerName()
        Dim z As String, T As Integer
        Dim i As Integer, j As Integer
        Dim Lw As Integer
        Dim Dt As Integer
        Dim LayCom As String
        Dim Layer As Short
        Dim sTmp As String

        ' Dt is the page offset. Label T shows layer T + Dt as a right-aligned three-character
        ' number plus the layer name, e.g. layer 5 gives "  5. " followed by the name. Labels past
        ' 255 are blanked.
        Dt = (Page - 1) * 120 '開始

        For i = 0 To 3
            Lw = i * 30
            For j = 1 To 30
                T = Lw + j
                If T + Dt > 255 Then
                    lblLay(T).Text = ""
                Else
                    z = VB.Format(T + Dt)
                    Layer = CShort(T + Dt)

                    ' BoardType 0 looks the name up through LAY_Zno, and any other type through
                    ' LayerZoku.
                    If Viewer_Datas.BoardType = 0 Then
                        LayCom = DataSetLibrary.DataSet.Instance().Atr.LayerName(CInt(FILE_LYOUT.LAY_Zno(Layer)))
                    Else
                        LayCom = DataSetLibrary.DataSet.Instance().Atr.LayerName(CInt(FILE_LYOUT.LayerZoku(Layer)))
                    End If

                    ' The tooltip keeps the full name, while the label text is cut to 25 bytes
                    ' after the FromUnicode conversion and then converted back.
                    Call ToolTip1.SetToolTip(lblLay(T), LayCom)

                    If Not LayCom Is Nothing Then
                        sTmp = UpgradeUtility.StrConv(LayCom, UpgradeUtility.ConvCode.FromUnicode)
                    Else
                        sTmp = ""
                    End If
                    If UpgradeUtility.LenB(sTmp) > 25 Then
                        sTmp = UpgradeUtility.LeftB(sTmp, 25)
                        LayCom = UpgradeUtility.StrConv(sTmp, UpgradeUtility.ConvCode.Unicode)
                    End If
                    lblLay(T).Text = Space(3 - Len(z)) & z & ". " & LayCom
                End If

            Next j
        Next i
    End Sub

    '表示（イベント）
    Private Sub lblLay_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles lblLay.MouseDown
        Dim Button As Short = CShort(eventArgs.Button \ &H100000)
        ' ModifierKeys divided by &H10000 gives 1 for Shift alone; any nonzero result combined
        ' with an anchor in Prev makes this a range click.
        Dim shift As Short = CShort(System.Windows.Forms.Control.ModifierKeys \ &H10000)
        Dim Index As Short = lblLay.GetIndex(eventSender)
        Dim X As Short, y As Short
        Dim Cs As Short, i As Short
        Dim Sel As Short
        Dim Pg As Short

        ' Label index plus the page offset gives the layer number; labels past 255 on the last
        ' page do nothing.
        Cs = (Page - 1) * 120 + Index
        If Cs > 255 Then Exit Sub

        ' A range click gives every layer between the anchor and this one the anchor's current
        ' state, then clears the anchor. A plain click toggles the layer (Xor 1 swaps 0 and 1) and
        ' makes it the anchor. E.g. a click on hidden layer 10 shows it, and a Shift click on 15
        ' then shows 10 through 15.
        If shift And Prev > 0 Then
            '複数選択
            If Prev <= Cs Then
                X = Prev
                y = Cs
            Else
                X = Cs
                y = Prev
            End If
            Sel = Vlay(Prno).LayOn(Prev)
            Prev = 0
        Else
            X = Cs
            y = Cs
            Sel = Vlay(Prno).LayOn(Cs) Xor 1
            Prev = Cs
        End If

        For i = X To y
            If i > 255 Then Exit Sub

            Vlay(Prno).LayOn(i) = Sel

            ' A range can reach past the visible page, so only layers on the current page recolour
            ' a label; e.g. layer 130 is on page 2, label 10.
            Pg = Int((i - 1) / 120) + 1     'クリックされたページ

            If Pg = Page Then
                Pg = (i - 1) Mod 120 + 1            'クリックされたレイヤー
                If Vlay(Prno).LayOn(i) = 0 Then
                    lblLay(Pg).BackColor = System.Drawing.ColorTranslator.FromOle(Lcol)
                Else
                    lblLay(Pg).BackColor = System.Drawing.ColorTranslator.FromOle(LDef)
                End If
            End If
        Next i
        ' The range text is rebuilt from the flags so that the box matches the labels.
        txtLays.Text = GetTLay()

    End Sub

    Private Sub lblPage_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lblPage.Click
        Dim i As Short
        ' The page number is the index of the clicked label; callers pass lblPage(1) to return to
        ' page 1.
        i = lblPage.GetIndex(eventSender)

        '古いページの表示を復活
        If Page > 0 Then
            lblPage(Page).BackColor = System.Drawing.ColorTranslator.FromOle(PDef) 'フォーカスを外す
        End If
        Page = i

        ' Both redraws use the new Page: names first, then colours and the range text.
        Call DisplayLayerName()
        Call DisplayParameter()

        'フォーカス設定
        lblPage(Page).BackColor = System.Drawing.ColorTranslator.FromOle(PCol)

    End Sub

    Private Sub lvwPrm_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lvwPrm.Click
        Dim Ln As System.Windows.Forms.ListViewItem

        ' Focused item n-1 maps to group n.
        Ln = eventSender.FocusedItem
        Prno = Ln.Index + 1

        'データ設定
        lblPage_Click(lblPage(1), New System.EventArgs())
        Prev = 0

    End Sub

    ''' <summary>
    ''' Text of txtLays when it got focus, restored if an edit does not parse.
    ''' </summary>
    Dim Prst As String  '直前の文字列を保存

    Private Sub txtLays_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtLays.Enter

        Call SelValue(txtLays)
        Prst = txtLays.Text

    End Sub

    Private Sub txtLays_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtLays.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)

        ' Enter applies the range at once through the Leave handler and is marked handled so that
        ' the key does not reach the text box.
        If KeyAscii = 13 Then
            txtLays_Leave(txtLays, New System.EventArgs())
            KeyAscii = 0
        End If
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then eventArgs.Handled = True
    End Sub

    Private Sub txtLays_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtLays.Leave
        ' A failed parse beeps and restores the text from Prst, leaving the group unchanged. A
        ' successful one redraws, and DisplayParameter rewrites the text from GetTLay, so "7,1-3"
        ' becomes "1-3,7".
        If SetTLay(txtLays.Text) = False Then
            Call Beep()
            txtLays.Text = Prst
        Else
            Call DisplayParameter()       '更新された配列で再表示
        End If
    End Sub

    Private Sub txtPnm_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtPnm.TextChanged
        Dim l As System.Windows.Forms.ListViewItem

        '[暫定対応] cadTest.Executeから呼ばれるとエラーになる
        On Error Resume Next

        ' With no selection there is no list item or group to rename.
        If Prno = 0 Then Exit Sub

        'ListView 修正
        l = lvwPrm.Items(Prno - 1)
        ' On each change, the list item and the group's Pname are kept equal to the typed name.
        l.Text = txtPnm.Text
        'vsw 修正
        Vlay(Prno).Pname = l.Text

    End Sub

    Private Sub txtPnm_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtPnm.Enter
        SelValue(txtPnm)
    End Sub

    ' イメージリストからビットイメージを取得する。
    Private Sub InitArrowBitmap()
        ' ImageList1 must hold images keyed ArrowUp and ArrowDown.
        cmdUp.Image = ImageList1.Images("ArrowUp")
        cmdDown.Image = ImageList1.Images("ArrowDown")
    End Sub


    Private Sub frmDisLay_InitString()

        ' A failing lookup skips only that caption, and the rest still run.
        On Error Resume Next

        Me.Text = ResourcesGetString(5741)

        Label1.Text = ResourcesGetString(2276)
        Label2.Text = ResourcesGetString(7452)
        Label3.Text = ResourcesGetString(7453)

        lblPrm.Text = ResourcesGetString(2276)

        cmdON.Text = ResourcesGetString(3264)
        cmdOFF.Text = ResourcesGetString(3263)

        cmdOK.Text = ResourcesGetString(5884)
        cmdNG.Text = ResourcesGetString(6511)

        cmdDefault.Text = ResourcesGetString(7454)
        cmdPut.Text = ResourcesGetString(3051)
        cmdGet.Text = ResourcesGetString(5920)

        cmdAdd.Text = ResourcesGetString(6024)
        cmdDel.Text = ResourcesGetString(3677)

    End Sub

    Private Sub Initialize()
        ' WLay is the swap buffer used by cmdUp and cmdDown.
        WLay.Initialize()
    End Sub

End Class
