' Edits, on a paged grid of 90 rows, the table in FILE_LYOUT.ArtTbl/ArtTno that pairs layer
' numbers 1 to 255 with a number from 1 to 128, and can write the table to a .cr file or read it
' back. Each text-box edit goes straight into FILE_LYOUT through ModifyAno, after which
' lblPage_Click redraws the page with DisplayLayerName (layer order) or DisplayLayerNamePWS
' (ordered by assigned number). Load copies the table into ATbl/ATno before anything can change
' it. FormClosing compares against that copy and, on No, writes it back. The clearance box tags
' the entry holding a given number with mod_Renamed "CLEAR".
Imports System.Drawing.ColorTranslator
Imports Common

Friend Class frmArtLay
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' 1-based page shown; page p covers layers (p-1)*90+1 to p*90, so page 3 shows 181–255 and
    ''' leaves its last 15 rows blank. It stays 0 until the first display, which lblPage_Click uses
    ''' to skip restoring an old highlight.
    ''' </summary>
    Private Page As Short
    ''' <summary>
    ''' Snapshot of FILE_LYOUT.ArtTbl/ArtTno taken at load or by cmdOK; FormClosing compares against
    ''' it and restores it on No.
    ''' </summary>
    Private ATbl() As Artlayr
    Private ATno As Short
    ''' <summary>
    ''' Page-label colours: PCol marks the current page, PDef is the label's original back colour to
    ''' put back.
    ''' </summary>
    Private PCol As Integer
    Private PDef As Integer
    ''' <summary>
    ''' Row fore colours: ACol when CheckAutoLay is true for the layer's attribute, ADef otherwise.
    ''' </summary>
    Private ACol As Integer
    Private ADef As Integer
    ''' <summary>
    ''' Display order set by optSeq: 0 is by layer number, 1 by assigned number.
    ''' </summary>
    Private SOdr As Short
    ''' <summary>
    ''' Box text on entry, put back when a leave handler rejects the input.
    ''' </summary>
    Private Prst As String

    Private Sub cmdDefault_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdDefault.Click
        Dim cr_file, path_name, title As String
        ' Calls the same routine cmdPut uses for a chosen file, but with the system directory and
        ' a name from resource 4539 plus ".cr". A False result shows the text of error 75.
        cr_file = UpgradeUtility.ResourcesGetString(4539) & ".cr"
        path_name = UpgradeUtility.ResourcesGetString(7474) & """" & cr_file & """" _
                   & UpgradeUtility.ResourcesGetString(7460)
        title = UpgradeUtility.ResourcesGetString(7466)
        If MsgBox(path_name, vbQuestion + vbYesNo, title) = vbNo Then Exit Sub
        If Not ConvertTBtoArtlayr(PathUtility.SYS_DIR, cr_file) Then MsgBox(ErrorToString(75), MsgBoxStyle.Exclamation, title)
    End Sub

    Private Sub cmdGet_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdGet.Click
        Dim dlg As Common.DialogUtility.OpenFileDialogEX
        Dim pat_nam, fil_nam As String
        pat_nam = ""
        fil_nam = ""
        On Error GoTo GETCANCEL
        dlg = New Common.DialogUtility.OpenFileDialogEX
        With dlg
            .DefaultExt = "cr"
            .InitialDirectory = PathUtility.SYS_DIR
            .CheckFileExists = True
            .CheckPathExists = True
            .ReadOnlyChecked = True
            .Title = UpgradeUtility.ResourcesGetString(7477)
            .Filter = UpgradeUtility.ResourcesGetFilter(7476)
            .FileName = ""

            ' Cancel leaves the table and the display as they were.
            If .ShowDialog() = DialogResult.Cancel Then Exit Sub

            ' CutPath gives the folder without its trailing backslash and the bare file name.
            CutPath(.FileName, pat_nam, fil_nam)
            If Not ConvertArtlayrtoTB(pat_nam, fil_nam) Then MsgBox(ErrorToString(75), MsgBoxStyle.Exclamation, UpgradeUtility.ResourcesGetString(7466))
        End With
        ' The loaded table may differ entirely, so the grid is redrawn from page 1.
        lblPage_Click(lblPage.Item(1), New System.EventArgs())
        Exit Sub
' Any error raised here, such as from the dialog, ends here and is reported; a failed load
' is reported above.
GETCANCEL:
        ' Error number 2 ends the handler with no message.
        If Err.Number = 2 Then
        Else
            MsgBox(Err.Description, MsgBoxStyle.Exclamation, UpgradeUtility.ResourcesGetString(7466))
        End If
    End Sub
    Private Sub cmdNG_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdNG.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Does not close the form. It makes the current table the new baseline, so a later close sees
    ''' no change and skips the prompt unless more edits follow.
    ''' </summary>
    Private Sub cmdOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOK.Click
        Dim i As Short
        ATno = FILE_LYOUT.ArtTno
        ReDim ATbl(FILE_LYOUT.ArtTno - 1)
        For i = 0 To FILE_LYOUT.ArtTno - 1
            ATbl(i) = FILE_LYOUT.ArtTbl(i)
        Next i
    End Sub

    Private Sub cmdPut_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdPut.Click
        Dim dlg As Common.DialogUtility.SaveFileDialogEX
        Dim pat_nam, fil_nam As String
        pat_nam = ""
        fil_nam = ""
        On Error GoTo PUTCANCEL
        dlg = New Common.DialogUtility.SaveFileDialogEX
        With dlg
            .DefaultExt = "cr"
            .InitialDirectory = PathUtility.SYS_DIR
            .OverwritePrompt = True
            .Title = UpgradeUtility.ResourcesGetString(7475)
            .Filter = UpgradeUtility.ResourcesGetFilter(7476)
            .FileName = ""

            If .ShowDialog() = DialogResult.Cancel Then Exit Sub

            CutPath(.FileName, pat_nam, fil_nam)
            If Not ConvertTBtoArtlayr(pat_nam, fil_nam) Then MsgBox(ErrorToString(75), MsgBoxStyle.Exclamation, UpgradeUtility.ResourcesGetString(7466))
        End With
        Exit Sub
' Same error handling as cmdGet.
PUTCANCEL:
        If Err.Number = 2 Then
        Else
            MsgBox(Err.Description, MsgBoxStyle.Exclamation, UpgradeUtility.ResourcesGetString(7466))
        End If
    End Sub

    Private Sub frmArtLay_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Dim f_hgt, frm_wit, Pos_h, Pos_v As Single
        Dim LineNo As Short
        Dim LayXP, lyo As Short
        Dim WCnt, LCnt, i As Short

        ' Under Resume Next a failing step is skipped and loading carries on, so part of the grid
        ' can be left unbuilt with no message.
        On Error Resume Next
        frmArtLay_InitString()
        SetCharset(Me)
        ' 論理層内容の退避
        ATno = FILE_LYOUT.ArtTno
        ReDim ATbl(FILE_LYOUT.ArtTno - 1)
        For i = 0 To FILE_LYOUT.ArtTno - 1
            ATbl(i) = FILE_LYOUT.ArtTbl(i)
        Next i
        PCol = QBColor(14)
        PDef = ToOle(lblPage.Item(1).BackColor)
        ACol = QBColor(12)
        ADef = ToOle(lblLay.Item(1).ForeColor)
        ' Builds 3 columns of 30 rows by cloning the design-time controls at index 1 (rows) and 0
        ' (headers). A row control's index is column*30+row, from 1 to 90, matching what the
        ' display routines write. For example, the third column (WCnt 2), row 5 is index 65.
        For WCnt = 0 To 2
            Pos_h = WCnt * 30
            ' Each column moves right by one label-plus-box width. After the loop LayXP holds the
            ' third column's offset, which the placement of fraCmd below depends on.
            LayXP = WCnt * (lblLay.Item(1).Width + txtPWS.Item(1).Width)
            lblHed1.Load(WCnt)
            lblHed2.Load(WCnt)
            lblHed1.Item(WCnt).Top = lblHed1.Item(0).Top
            lblHed1.Item(WCnt).Left = lblHed1.Item(0).Left + LayXP
            lblHed2.Item(WCnt).Top = lblHed2.Item(0).Top
            lblHed2.Item(WCnt).Left = lblHed2.Item(0).Left + LayXP
            lblHed1.Item(WCnt).Visible = True
            lblHed2.Item(WCnt).Visible = True
            For LineNo = 1 To 30
                lyo = Pos_h + LineNo
                lblLay.Load(lyo)
                txtPWS.Load(lyo)
                lblLay.Item(lyo).Top = lblLay.Item(1).Top + lblLay.Item(1).Height * (LineNo - 1)
                lblLay.Item(lyo).Left = lblLay.Item(1).Left + LayXP
                lblLay.Item(lyo).Visible = True
                txtPWS.Item(lyo).Top = txtPWS.Item(1).Top + txtPWS.Item(1).Height * (LineNo - 1)
                txtPWS.Item(lyo).Left = txtPWS.Item(1).Left + LayXP
                txtPWS.Item(lyo).Visible = True
            Next LineNo
        Next WCnt
        ' Side panels stack below fraCmd, to the right of the third column, with gaps of 32 and
        ' 16.
        fraCmd.Left = LayXP + lblLay.Item(1).Width + txtPWS.Item(1).Width + 32
        fraLay.Left = fraCmd.Left
        fraLay.Top = fraCmd.Top + fraCmd.Height + 16
        fraClear.Left = fraCmd.Left
        fraClear.Top = fraLay.Top + fraLay.Height + 16
        lblMsg.Left = fraCmd.Left
        lblMsg.Top = fraClear.Top + fraClear.Height + 16
        chkAuto.Left = fraCmd.Left
        chkAuto.Top = lblMsg.Top + lblMsg.Height
        chkAuto.Visible = True
        chkAllLay.Left = fraCmd.Left
        chkAllLay.Top = chkAuto.Top + chkAuto.Height
        chkAllLay.Visible = True
        SOdr = 0
        ' Setting Checked can raise optSeq_CheckedChanged, which draws page 1; the explicit call
        ' below draws it in any case.
        optSeq.Item(SOdr).Checked = True
        Page = 0
        lblPage_Click(lblPage.Item(1), New System.EventArgs())
        '２−５−２ クリアランス層をチェック ( 96.04.18 )
        LCnt = 0
        ' This For declares its own ATno, hiding the field, so the snapshot count is untouched.
        ' The box shows the number of the first CLEAR entry, or 0 when there is none.
        For ATno As Integer = 0 To FILE_LYOUT.ArtTno - 1
            If FILE_LYOUT.ArtTbl(ATno).mod_Renamed = "CLEAR" Then
                LCnt = FILE_LYOUT.ArtTbl(ATno).ano
                Exit For
            End If
        Next
        txtClear.Text = CStr(LCnt)
        '全層定義＆自動設定／キー入力チェック
        chkAuto.CheckState = Viewer_Datas.AutoSet
        chkAllLay.CheckState = Viewer_Datas.AllLay

        ' Sizes the window to fit the side panels and the bottom grid row (index 30) plus a margin
        ' of 16. It is then placed at half the difference between MIRACLE_1's width and height and
        ' its own.
        frm_wit = Width - ClientRectangle.Width + fraLay.Right + 16
        f_hgt = Height - ClientRectangle.Height + lblLay.Item(30).Bottom + 16
        Pos_h = (My.Forms.MIRACLE_1.Width - frm_wit) / 2
        Pos_v = (My.Forms.MIRACLE_1.Height - f_hgt) / 2
        SetBounds(Pos_h, Pos_v, frm_wit, f_hgt)
    End Sub

    Private Sub frmArtLay_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles MyBase.FormClosing

        '３−１４−２後 ( 96.01.30 )
        '全層定義＆自動設定／キー入力チェック
        '（終了ボタン時に記録を追加）
        Viewer_Datas.AutoSet = chkAuto.CheckState
        ' Checkbox states are stored on every close attempt, before the change check, so they are
        ' kept even when the close is cancelled below.
        DataSetLibrary.FilePackage.SubFileLyoutModule.Config().View().AUTO = Viewer_Datas.AutoSet
        Viewer_Datas.AllLay = chkAllLay.CheckState
        DataSetLibrary.FilePackage.SubFileLyoutModule.Config().View().ALLLAY = Viewer_Datas.AllLay

        ' Unchanged since the snapshot, so the form closes without asking. The comparison is by
        ' position, so the same entries in a different order count as a change.
        If CompareLay(FILE_LYOUT.ArtTbl, FILE_LYOUT.ArtTno, ATbl, ATno) = True Then Exit Sub
        Select Case MsgBox(UpgradeUtility.ResourcesGetString(7473), _
                MsgBoxStyle.Question + MsgBoxStyle.YesNoCancel, UpgradeUtility.ResourcesGetString(7466))
            ' Yes keeps the edited table as it now stands in FILE_LYOUT.
            Case MsgBoxResult.Yes
                Exit Sub
            Case MsgBoxResult.Cancel
                eventArgs.Cancel = True
                Exit Sub
            ' The remaining answer, No, copies the snapshot back into FILE_LYOUT.
            Case Else
                FILE_LYOUT.ArtTno = ATno
                ReDim FILE_LYOUT.ArtTbl(ATno - 1)
                For i As Integer = 0 To ATno - 1
                    FILE_LYOUT.ArtTbl(i) = ATbl(i)
                Next
        End Select
    End Sub

    ''' <summary>
    ''' Selects the trimmed text on entry so that typing replaces it, and empties text that is only
    ''' blanks. The length comes from LenB, in bytes.
    ''' </summary>
    Private Sub SelValue(ByRef obj As System.Windows.Forms.TextBox)
        Dim k As Short
        With obj
            k = UpgradeUtility.LenB(Trim(.Text))
            If k = 0 Then
                .Text = ""
            Else
                .SelectionStart = 0
                .SelectionLength = CInt(k)
            End If
        End With
    End Sub

    ''' <summary>
    ''' Returns the 1-based position of the last F in s, or 0 when F is absent; "C:\a\b.cr" with "\"
    ''' gives 5.
    ''' </summary>
    Private Function StrRev(ByRef s As String, ByRef F As String) As Short
        Dim i As Short
        For i = Len(s) To 1 Step -1
            If Mid(s, i, 1) = F Then StrRev = i : Exit Function
        Next
        StrRev = 0
    End Function

    ''' <summary>
    ''' Splits at the last backslash: "C:\a\b.cr" gives outp "C:\a" and OUTN "b.cr". With no
    ''' backslash, outp is "" and OUTN is the whole input.
    ''' </summary>
    Private Sub CutPath(ByRef inp As String, ByRef outp As String, ByRef OUTN As String)
        outp = Strings.Left(inp, StrRev(inp, "\"))
        If outp <> "" Then outp = Strings.Left(outp, Len(outp) - 1)
        OUTN = Strings.Right(inp, Len(inp) - StrRev(inp, "\"))
    End Sub

    ''' <summary>
    ''' Sets layer LNO's number to ano in FILE_LYOUT so that no two entries share a number. If LNO
    ''' has an entry, a new number swaps with the layer that held it: layer 5 has 3 and layer 7 has
    ''' 4, so setting 5 to 4 gives 7 the 3. A 0 deletes the entry. If LNO has no entry, a number
    ''' already in use moves from its layer to LNO, otherwise a new entry is appended; a 0 does
    ''' nothing.
    ''' </summary>
    Private Sub ModifyAno(ByRef LNO As Short, ByRef ano As Short)
        Dim i, tno, t1 As Short

        For i = 0 To FILE_LYOUT.ArtTno - 1
            If FILE_LYOUT.ArtTbl(i).LNO = LNO Then Exit For
        Next i
        If i < FILE_LYOUT.ArtTno Then
            If ano <> 0 Then
                tno = FILE_LYOUT.ArtTbl(i).ano
                For t1 = 0 To FILE_LYOUT.ArtTno - 1
                    If FILE_LYOUT.ArtTbl(t1).ano = CShort(ano) Then Exit For
                Next t1
                If t1 < FILE_LYOUT.ArtTno Then
                    FILE_LYOUT.ArtTbl(t1).ano = tno
                End If
                FILE_LYOUT.ArtTbl(i).ano = ano
            Else
                ' Deletion shifts later entries down by one. The array keeps its length and only
                ' ArtTno shrinks, so readers must stop at ArtTno, not at the array bound.
                For t1 = i + 1 To FILE_LYOUT.ArtTno - 1
                    FILE_LYOUT.ArtTbl(t1 - 1) = FILE_LYOUT.ArtTbl(t1)
                Next t1
                FILE_LYOUT.ArtTno = FILE_LYOUT.ArtTno - 1
            End If
        Else
            If ano <> 0 Then
                For t1 = 0 To FILE_LYOUT.ArtTno - 1
                    If FILE_LYOUT.ArtTbl(t1).ano = CShort(ano) Then Exit For
                Next t1
                If t1 < FILE_LYOUT.ArtTno Then
                    FILE_LYOUT.ArtTbl(t1).LNO = CShort(LNO)
                Else
                    ' Grows the array by one slot, at index ArtTno, before filling it.
                    ReDim Preserve FILE_LYOUT.ArtTbl(FILE_LYOUT.ArtTno)
                    FILE_LYOUT.ArtTbl(FILE_LYOUT.ArtTno).LNO = CShort(LNO)
                    FILE_LYOUT.ArtTbl(FILE_LYOUT.ArtTno).ano = CShort(ano)
                    FILE_LYOUT.ArtTno = FILE_LYOUT.ArtTno + 1
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' True only when the counts match and every field of each pair at the same index is equal; any
    ''' difference leaves the default False.
    ''' </summary>
    Private Function CompareLay(ByRef L1() As Artlayr, ByVal C1 As Short, ByRef L2() As Artlayr, ByVal C2 As Short) As Boolean
        Dim i As Short

        If C1 <> C2 Then Exit Function
        For i = 0 To C1 - 1
            If L1(i).LNO <> L2(i).LNO Then Exit Function
            If L1(i).ano <> L2(i).ano Then Exit Function
            If L1(i).col <> L2(i).col Then Exit Function
            If L1(i).mod_Renamed <> L2(i).mod_Renamed Then Exit Function
            If L1(i).wmd <> L2(i).wmd Then Exit Function
            If L1(i).smd <> L2(i).smd Then Exit Function
        Next i
        CompareLay = True
    End Function

    ''' <summary>
    ''' Reads the layer number back from the row label, so "  5. name" gives 5. A blank label, or
    ''' one with nothing before the dot, gives 0. Edits use this instead of the row index because in
    ''' number order the rows do not follow layer numbers.
    ''' </summary>
    Private Function GetLno(ByRef id As Short) As Short
        Dim wstr As String
        Dim pos As Short

        wstr = lblLay.Item(id).Text
        pos = InStr(1, wstr, ".")
        If pos <= 1 Then
            GetLno = 0
        Else
            GetLno = CShort(Val(Strings.Left(wstr, pos - 1)))
        End If
    End Function

    Private Sub DisplayLayerName()
        Dim LayerNumber As String
        Dim Lno, LineNo, BPos, id, j, Zoku As Short
        Dim snam As String
        Dim LnamB As String

        ' The control index for a row is Lno - BPos, which is column*30+id, from 1 to 90.
        BPos = (Page - 1) * 90
        For i As Integer = 0 To 2
            LineNo = i * 30 + BPos
            For id = 1 To 30
                Lno = LineNo + id

                lblLay.Item(Lno - BPos).Text = ""
                txtPWS.Item(Lno - BPos).Text = ""
                ' Layers above 255 appear only on page 3 and are left blank.
                If Lno <= 255 Then
                    LayerNumber = CStr(Lno)
                    If Viewer_Datas.BoardType = 0 Then
                        Zoku = FILE_LYOUT.LAY_Zno(Lno)
                    Else
                        Zoku = FILE_LYOUT.LayerZoku(Lno)
                    End If
                    ' The tooltip keeps the full name, while the label text is cut to 25 bytes of
                    ' its vbFromUnicode form and converted back.
                    snam = DataSetLibrary.DataSet.Instance().Atr.LayerName(Zoku)
                    ToolTip1.SetToolTip(lblLay.Item(Lno - BPos), snam)
                    LnamB = UpgradeUtility.StrConv(snam, UpgradeUtility.ConvCode.vbFromUnicode)
                    If UpgradeUtility.LenB(LnamB) > 25 Then
                        LnamB = UpgradeUtility.LeftB(LnamB, 25)
                        snam = UpgradeUtility.StrConv(LnamB, UpgradeUtility.ConvCode.vbUnicode)
                    End If
                    ' The number is right-aligned in three characters, as in "  7. " followed by
                    ' the name.
                    lblLay.Item(Lno - BPos).Text = Space(3 - Len(LayerNumber)) & LayerNumber & ". " & snam
                    If CheckAutoLay(Zoku) Then
                        lblLay.Item(Lno - BPos).ForeColor = FromOle(ACol)
                        txtPWS.Item(Lno - BPos).ForeColor = FromOle(ACol)
                    Else
                        lblLay.Item(Lno - BPos).ForeColor = FromOle(ADef)
                        txtPWS.Item(Lno - BPos).ForeColor = FromOle(ADef)
                    End If
                    ' The box shows a number only when the table has an entry for this layer.
                    For j = 0 To FILE_LYOUT.ArtTno - 1
                        If FILE_LYOUT.ArtTbl(j).LNO = CShort(Lno) Then Exit For
                    Next j
                    If j < FILE_LYOUT.ArtTno Then
                        txtPWS.Item(Lno - BPos).Text = CStr(FILE_LYOUT.ArtTbl(j).ano)
                    End If
                End If
            Next id
        Next i
    End Sub

    ''' <summary>
    ''' Same grid as DisplayLayerName, but rows follow a 255-slot list: table entries sorted by
    ''' number, then the layers without an entry in layer order. With entries layer 10→2 and layer
    ''' 3→1, the rows read 3, 10, 1, 2, 4 and so on.
    ''' </summary>
    Private Sub DisplayLayerNamePWS()
        Dim UVA_TBL() As Artlayr
        Dim LayerNumber As String
        Dim i, UVAcnt, BPos, LineNo, id, LayNo, LayIdx, Zoku As Short
        Dim snam As String
        Dim LnamB As String
        Dim Ltbl(255) As Short
        Dim LayTmp As Artlayr
        ' Ltbl(n) = 1 marks layers that already have a table entry.
        For LineNo = 1 To 255
            Ltbl(LineNo) = 0
        Next LineNo

        For id = 0 To FILE_LYOUT.ArtTno - 1
            Ltbl(FILE_LYOUT.ArtTbl(id).LNO) = 1
        Next id

        ReDim UVA_TBL(FILE_LYOUT.ArtTno - 1)
        For i = 0 To FILE_LYOUT.ArtTno - 1
            UVA_TBL(i) = FILE_LYOUT.ArtTbl(i)
        Next i
        ' Bubble sort of the copy by ano, ascending; FILE_LYOUT.ArtTbl itself is not reordered.
        For i = FILE_LYOUT.ArtTno - 1 To 0 Step -1
            For UVAcnt = 1 To i
                If UVA_TBL(UVAcnt - 1).ano > UVA_TBL(UVAcnt).ano Then
                    LayTmp = UVA_TBL(UVAcnt)
                    UVA_TBL(UVAcnt) = UVA_TBL(UVAcnt - 1)
                    UVA_TBL(UVAcnt - 1) = LayTmp
                End If
            Next UVAcnt
        Next i
        ' Extends the list to 255 slots. The loop below fills the slots from ArtTno on with
        ' unmarked layers, and id carries the next layer to test so each layer is used once.
        ReDim Preserve UVA_TBL(254)
        id = 1
        For UVAcnt = FILE_LYOUT.ArtTno To 254
            For LineNo = id To 255
                If Ltbl(LineNo) = 0 Then
                    UVA_TBL(UVAcnt).LNO = CShort(LineNo)
                    UVA_TBL(UVAcnt).ano = 0
                    UVA_TBL(UVAcnt).col = "00"
                    id = LineNo + 1
                    Exit For
                End If
            Next
        Next
        BPos = (Page - 1) * 90
        For i = 0 To 2
            LineNo = i * 30 + BPos
            For id = 1 To 30
                LayNo = LineNo + id
                LayIdx = LayNo - BPos

                lblLay.Item(LayIdx).Text = ""
                txtPWS.Item(LayIdx).Text = ""
                If LayNo <= 255 Then
                    ' Slot LayNo-1 holds this row's entry; its number is shown only when it is
                    ' non-zero.
                    If UVA_TBL(LayNo - 1).ano <> 0 Then
                        txtPWS.Item(LayIdx).Text = CStr(UVA_TBL(LayNo - 1).ano)
                    End If
                    ' From here on LayNo is the slot's real layer number, used for the attribute
                    ' lookup and written into the label that GetLno reads back.
                    LayNo = UVA_TBL(LayNo - 1).LNO
                    LayerNumber = CStr(LayNo)
                    If Viewer_Datas.BoardType = 0 Then
                        Zoku = FILE_LYOUT.LAY_Zno(LayNo)
                    Else
                        Zoku = FILE_LYOUT.LayerZoku(LayNo)
                    End If
                    snam = DataSetLibrary.DataSet.Instance().Atr.LayerName(Zoku)
                    ToolTip1.SetToolTip(lblLay.Item(LayIdx), snam)
                    LnamB = UpgradeUtility.StrConv(snam, UpgradeUtility.ConvCode.vbFromUnicode)
                    If UpgradeUtility.LenB(LnamB) > 25 Then
                        LnamB = UpgradeUtility.LeftB(LnamB, 25)
                        snam = UpgradeUtility.StrConv(LnamB, UpgradeUtility.ConvCode.vbUnicode)
                    End If
                    lblLay.Item(LayIdx).Text = Space(3 - Len(LayerNumber)) & LayerNumber & ". " & snam
                    If CheckAutoLay(Zoku) Then
                        lblLay.Item(LayIdx).ForeColor = FromOle(ACol)
                        txtPWS.Item(LayIdx).ForeColor = FromOle(ACol)
                    Else
                        lblLay.Item(LayIdx).ForeColor = FromOle(ADef)
                        txtPWS.Item(LayIdx).ForeColor = FromOle(ADef)
                    End If
                End If
            Next
        Next
    End Sub

    ''' <summary>
    ''' Page clicks and every redraw come through here. It clears the old page's highlight (skipped
    ''' while Page is 0), draws the chosen page in the current order and highlights it.
    ''' </summary>
    Private Sub lblPage_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lblPage.Click
        Dim Index As Short = lblPage.GetIndex(eventSender)

        If Page > 0 Then lblPage.Item(Page).BackColor = FromOle(PDef)
        Page = Index
        If SOdr = 0 Then
            DisplayLayerName()
        Else
            DisplayLayerNamePWS()
        End If

        lblPage.Item(Page).BackColor = FromOle(PCol)
    End Sub

    Private Sub optSeq_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles optSeq.CheckedChanged
        ' CheckedChanged fires for the option losing its check as well. Only the option gaining it
        ' changes the order, and the display goes back to page 1.
        If eventSender.Checked Then
            Dim Index As Short = optSeq.GetIndex(eventSender)
            SOdr = Index
            lblPage_Click(lblPage.Item(1), New System.EventArgs())
        End If
    End Sub

    Private Sub txtClear_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtClear.Enter
        Prst = txtClear.Text
        SelValue(txtClear)
    End Sub

    ''' <summary>
    ''' Enter commits through txtClear_Leave and is swallowed: KeyAscii 0 sets Handled, so no
    ''' character reaches the box.
    ''' </summary>
    Private Sub txtClear_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtClear.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        If KeyAscii = 13 Then
            txtClear_Leave(txtClear, New System.EventArgs())
            KeyAscii = 0
        End If
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then eventArgs.Handled = True
    End Sub

    ''' <summary>
    ''' Accepts 0 to 128. A 0, or text Val reads as 0, removes the CLEAR tag, while any other value
    ''' must already be a number in the table. Rejected input beeps and restores Prst.
    ''' </summary>
    Private Sub txtClear_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtClear.Leave
        Dim VNO, ArtNo, i As Short
        VNO = CShort(Val(txtClear.Text))
        If VNO < 0 Or 128 < VNO Then
            Beep()
            txtClear.Text = Prst
            Exit Sub
        End If
        If VNO <> 0 Then
            For ArtNo = 0 To FILE_LYOUT.ArtTno - 1
                If FILE_LYOUT.ArtTbl(ArtNo).ano = VNO Then Exit For
            Next ArtNo
            If ArtNo >= FILE_LYOUT.ArtTno Then
                Beep()
                txtClear.Text = Prst
                Exit Sub
            End If
        End If
        ' Removes the first existing CLEAR tag before the new one is set.
        For i = 0 To FILE_LYOUT.ArtTno - 1
            If FILE_LYOUT.ArtTbl(i).mod_Renamed = "CLEAR" Then
                FILE_LYOUT.ArtTbl(i).mod_Renamed = ""
                Exit For
            End If
        Next i
        ' ArtNo is still the index found by the search loop above, and a non-zero VNO converts to
        ' True.
        If VNO Then FILE_LYOUT.ArtTbl(ArtNo).mod_Renamed = "CLEAR"
    End Sub

    Private Sub txtPWS_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtPWS.Enter
        Dim Index As Short = txtPWS.GetIndex(eventSender)
        Prst = txtPWS.Item(Index).Text
        SelValue(txtPWS.Item(Index))
    End Sub

    ''' <summary>
    ''' Enter commits the box, swallows the key and moves focus to the next box, wrapping from 90
    ''' back to 1.
    ''' </summary>
    Private Sub txtPWS_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtPWS.KeyPress
        Dim NextIndex, Index As Short
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        Index = txtPWS.GetIndex(eventSender)
        If KeyAscii = 13 Then
            txtPWS_Leave(txtPWS.Item(Index), New System.EventArgs())
            KeyAscii = 0
            If Index = 90 Then NextIndex = 1 Else NextIndex = Index + 1
            txtPWS.Item(NextIndex).Focus()
        End If
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then eventArgs.Handled = True
    End Sub

    ''' <summary>
    ''' Accepts 0 to 128 on a row that shows a layer, where 0 deletes that layer's entry. The change
    ''' goes through ModifyAno and the same page is redrawn, which also shows any swap made on
    ''' another layer.
    ''' </summary>
    Private Sub txtPWS_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtPWS.Leave
        Dim index, vno, lno As Short
        index = txtPWS.GetIndex(eventSender)
        vno = CShort(Val(txtPWS.Item(index).Text))
        lno = GetLno(index)
        If vno < 0 Or 128 < vno Or lno = 0 Then
            Beep()
            txtPWS.Item(index).Text = Prst
            Exit Sub
        End If
        ModifyAno(lno, vno)
        lblPage_Click(lblPage.Item(Page), New System.EventArgs())
    End Sub
    ''' <summary>
    ''' Fills the captions from string resources.
    ''' </summary>
    Private Sub frmArtLay_InitString()
        Me.Text = UpgradeUtility.ResourcesGetString(7466)

        lblHed1.Item(0).Text = UpgradeUtility.ResourcesGetString(7467)
        lblHed2.Item(0).Text = UpgradeUtility.ResourcesGetString(7468)
        lblHed3.Item(0).Text = UpgradeUtility.ResourcesGetString(7469)
        Label3.Text = UpgradeUtility.ResourcesGetString(7453)

        cmdOK.Text = UpgradeUtility.ResourcesGetString(5884)
        cmdNG.Text = UpgradeUtility.ResourcesGetString(6511)
        cmdDefault.Text = UpgradeUtility.ResourcesGetString(7454)
        cmdPut.Text = UpgradeUtility.ResourcesGetString(3051)
        cmdGet.Text = UpgradeUtility.ResourcesGetString(5920)

        fraSort.Text = UpgradeUtility.ResourcesGetString(7470)
        optSeq.Item(0).Text = UpgradeUtility.ResourcesGetString(7471)
        optSeq.Item(1).Text = UpgradeUtility.ResourcesGetString(7472)

        lblClear.Text = UpgradeUtility.ResourcesGetString(7491)
        chkAuto.Text = UpgradeUtility.ResourcesGetString(7492)
        chkAllLay.Text = UpgradeUtility.ResourcesGetString(7444)

        lblMsg.Text = UpgradeUtility.ResourcesGetString(7448)

    End Sub
End Class
