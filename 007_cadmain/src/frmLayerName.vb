' Dialog for viewing and editing the name (znm) of each entry in DataSet.Instance.Atr.Attr, shown
' 90 rows per page as three columns of 30 boxes built at load time. The page labels and the sort
' option choose which entries fill the rows: DisplayLayerName lists them by entry index, while
' DisplayLayerNameLNo lists layer numbers 1 to 255 mapped to entries through LayerZoku. An edit
' goes straight into Attr when its box loses focus. ATbl keeps the values read at load or at the
' last OK, so closing can offer to save or roll back. Shift-clicking a second row after entering a
' numbered name builds a run of numbered names, which cmdSequence writes into that range; the ATR
' data can also be loaded from or saved to a user-chosen file.
Imports System.Math
Imports DataSetLibrary
Imports System.ComponentModel
Imports Common

Partial Friend Class frmLayerName

	''' <summary>
	''' Set while Load runs so that optSeq_CheckedChanged ignores the events raised while the form
	''' is built.
	''' </summary>
	Dim IsInitializing As Boolean '--- IIf文代入問題対策

	''' <summary>
	''' Highest entry index handled. Loops run 0 to 320 inclusive, so ATbl has 321 slots, while the
	''' four pages reach row 360 and rows past 320 stay blank and disabled.
	''' </summary>
	Private Const MAXLAYERNAME As Short = 320 '---[3-data.bas]---MAX-15
	
	''' <summary>
	''' Index of the page label on show, 1 to 4. It is 0 before the first display, so lblPage_Click
	''' has no previous label to uncolor.
	''' </summary>
	Dim Page As Short
	''' <summary>
	''' Entries as read at load or at the last OK. FormClosing compares znm against it to find
	''' unsaved edits and copies it back when the user declines to save.
	''' </summary>
	Dim ATbl(MAXLAYERNAME) As Attrib
	
	''' <summary>
	''' These are OLE color values: P* for the page labels (highlight and default), B* for the gray
	''' background of rows with no layer number, and A* for the foreground of entries that
	''' CheckSpecialLay flags.
	''' </summary>
	Dim PCol As Integer
	Dim PDef As Integer
	Dim BCOL As Integer
	Dim BDef As Integer
	Dim ACol As Integer
	Dim ADef As Integer

    Dim SCOL As Integer '// Select Pattern Color & Pattern
    ''' <summary>
    ''' Background given to the rows of a pending numbered run, except its start row.
    ''' </summary>
    Dim ECol As Integer
	
	''' <summary>
	''' Sort order taken from the optSeq index: 0 lists by entry index, any other value lists by
	''' layer number.
	''' </summary>
	Dim SOdr As Short
	
	''' <summary>
	''' Text of the row as it was on entering it; Leave puts it back when the row has no entry
	''' number.
	''' </summary>
	Dim Prst As String
	
	''' <summary>
	''' fStr is the row last entered and tStr the row shift-clicked; fStrO and tStrO keep the range
	''' that cmdSequence_Click fills.
	''' </summary>
	Dim fStr As Short
	Dim fStrO As Short
	Dim tStr As Short
	Dim tStrO As Short
	''' <summary>
	''' Generated names for a run, held in slots 1 to cSelStr in order from the start row to the end
	''' row; slot 0 is not used.
	''' </summary>
	Dim SelStr() As String
	Dim cSelStr As Short

    ''' <summary>
    ''' Loads ATR data from a user-picked .atr file and redraws page 1. A failed Load raises error
    ''' 75, so the handler shows its description, while an error whose number equals
    ''' MsgBoxResult.Cancel (2) is passed over silently.
    ''' </summary>
    Private Sub cmdGet_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdGet.Click
        Dim strFName As String

        On Error GoTo FServErrH

        Dim dlg As New Common.DialogUtility.OpenFileDialogEX
        With dlg
            .DefaultExt = "ATR"
            .InitialDirectory = PathUtility.SYS_DIR
            .CheckFileExists = True
            .CheckPathExists = True
            .ReadOnlyChecked = True
            .Title = ResourcesGetString(ResID.String7588)
            .Filter = ResourcesGetFilter(ResID.String7589) & "|*.atr"
            .FileName = ""
            ' Cancelling leaves the data untouched and skips the redraw.
            If .ShowDialog() = Windows.Forms.DialogResult.Cancel Then
                Exit Sub
            End If

            'READ
            If Not DataSet.Instance.Atr.Load(.FileName) Then Err.Raise(75)
        End With

        ' ATbl is not refreshed here, so loaded names that differ from the snapshot make closing
        ' ask about saving.
        lblPage_Click(lblPage.Item(1), New System.EventArgs())
        Exit Sub
FServErrH:
        If Err.Number = MsgBoxResult.Cancel Then
            '処理しない
        Else
            MsgBox(Err.Description, MsgBoxStyle.Exclamation, ResourcesGetString(ResID.String7577))
        End If
        Exit Sub
    End Sub

    ''' <summary>
    ''' Writes the current ATR data to a user-picked .atr file. The rows need no redraw, and any
    ''' error from the dialog or Save ends the sub without a message.
    ''' </summary>
    Private Sub cmdPut_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdPut.Click
        '// 20060801 GuiBug
        On Error GoTo FServErrH

        Dim dlg As New Common.DialogUtility.SaveFileDialogEX
        With dlg
            .DefaultExt = "ATR"
            .InitialDirectory = PathUtility.SYS_DIR
            .OverwritePrompt = True
            .Title = ResourcesGetString(ResID.String7590)
            .Filter = ResourcesGetFilter(ResID.String7589) & "|*.atr"
            .FileName = ""
            If .ShowDialog() = Windows.Forms.DialogResult.Cancel Then
                Exit Sub
            End If

            'WRITE
            DataSet.Instance.Atr.Save(.FileName)

        End With

        Exit Sub
FServErrH:
        If Err.Number = MsgBoxResult.Cancel Then
            '処理しない
        Else
        End If
        Exit Sub

    End Sub
	
    ''' <summary>
    ''' The form's closing goes through FormClosing, which handles unsaved edits.
    ''' </summary>
    Private Sub cmdNG_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdNG.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Commits the edits: copies each entry's znm into LayerName for 0 to 320, saves the ATR data,
    ''' then refreshes ATbl.
    ''' </summary>
    Private Sub cmdOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOK.Click
        Dim i As Short

        For i = 0 To MAXLAYERNAME
            DataSetLibrary.DataSet.Instance().Atr.LayerName(i) = DataSetLibrary.DataSet.Instance().Atr.Attr(i).znm
        Next i

        ' ATR_SAVE
        DataSet.Instance.Atr.Save()
        'UPGRADE_WARNING: 配列 ATbl の下限が 0 から 1 に変わりました。 詳細については、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="0F1C9BE1-D1EE-4D6B-8941-A3DF3F1934AC"' をクリックしてください。
        For i = 0 To MAXLAYERNAME
            ' Re-snapshot after the save; without it, FormClosing would still see the saved names
            ' as changes and offer to roll them back.
            ATbl(i) = DataSetLibrary.DataSet.Instance().Atr.Attr(i)
        Next i

        'ATR_READ
        Call LAY_COL_NAME_SET(0) ' 0 : Headerのみ, 0以外 : 全て
    End Sub
	
	' 20061102
	Private Sub cmdSequence_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdSequence.Click

		' Writes the run built in txtLName_MouseDown into rows fStrO to tStrO, walking in the same
		' direction so that SelStr(1) lands on the start row.
		Dim i, j, k As Short
		
		' The run may go up the page as well as down. Equal ends do not reach here, because
		' MouseDown exits when the two rows match.
		If fStrO < tStrO Then
			k = 1
		Else 
			k = - 1
		End If
		
		j = 1
		For i = fStrO To tStrO Step k
			' Rows with a blank number have no entry and are skipped, but j still advances so each
			' name stays tied to its row position; rows 3 to 6 with row 5 blank take SelStr 1, 2
			' and 4.
			If Val(lblNo(i).Text) <> 0 Then
				txtLName(i).Text = SelStr(j)
				' Stored in the entry directly, as Leave would, because these boxes do not gain
				' focus here.
				DataSet.Instance.Atr.Attr(CInt(Val(lblNo(i).Text))).znm = SelStr(j)
			End If
			j = j + 1
		Next 
		
		' Clears the pending run: disables the button and resets the range labels to "-".
		Call ControlMulti(False)
		
		
	End Sub
	
	' ====================================================================
    Private Sub frmLayerName_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        ' IIf文代入問題対策
        Me.IsInitializing = True

        ' Any failing step below is skipped and Load carries on, so the form still opens.
        On Error Resume Next

        Call frmLayerName_InitString()

        Dim m, i, j, wLeft, wTop As Short

        Dim LocX, LocY As Single

        '1997.03.03 画面の言語に従って、フォームのCharacterSetを変える
        Call SetCharset(Me)

        '---[3-data.bas]---MAX
        'UPGRADE_WARNING: 配列 ATbl の下限が 0 から 1 に変わりました。 詳細については、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="0F1C9BE1-D1EE-4D6B-8941-A3DF3F1934AC"' をクリックしてください。
        For m = 0 To MAXLAYERNAME
            ' Snapshot for the unsaved-edit check in FormClosing.
            ATbl(m) = DataSetLibrary.DataSet.Instance().Atr.Attr(m)
        Next m

        ' QBColor 14 is yellow, used to mark the page on show; PDef keeps the designer's label
        ' color to restore.
        PCol = QBColor(14)

        'UPGRADE_WARNING: 配列 lblPage のインデックス 1 より前に下限がある場合、このコードは別のデータにリダイレクトされます。詳細については、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="0EED5C3A-CD74-40E2-BA54-A9C857C6E48A"' をクリックしてください。
        PDef = System.Drawing.ColorTranslator.ToOle(lblPage.Item(1).BackColor)

        ' Light gray for rows whose entry has no layer number; BDef keeps the designer's row
        ' background for InitDisArea.
        BCOL = RGB(224, 224, 224)
        'UPGRADE_WARNING: 配列 lblNo のインデックス 1 より前に下限がある場合、このコードは別のデータにリダイレクトされます。詳細については、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="0EED5C3A-CD74-40E2-BA54-A9C857C6E48A"' をクリックしてください。
        BDef = System.Drawing.ColorTranslator.ToOle(lblNo.Item(1).BackColor)

        ' QBColor 12 (light red) marks special entries; ADef keeps the designer's foreground for
        ' InitDisArea.
        ACol = QBColor(12)
        'UPGRADE_WARNING: 配列 lblNo のインデックス 1 より前に下限がある場合、このコードは別のデータにリダイレクトされます。詳細については、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="0EED5C3A-CD74-40E2-BA54-A9C857C6E48A"' をクリックしてください。
        ADef = System.Drawing.ColorTranslator.ToOle(lblNo.Item(1).ForeColor)

        ' Yellow marks a run's start row, and QBColor 11 (light cyan) marks its other rows.
        SCOL = QBColor(14)
        ECol = QBColor(11)

        '// 3つ分のラベルをロードする
        'UPGRADE_WARNING: lblHed1 の新しい下限を生成するにはコードの修正が必要です。詳細については、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="0EED5C3A-CD74-40E2-BA54-A9C857C6E48A"' をクリックしてください。
        For m = 0 To 2
            ' wTop is the row-index offset of column m (0, 30, 60); wLeft shifts the column right
            ' by one row's width plus 1.
            wTop = ((m)) * 30 '---[3-data.bas]---30～120*3
            wLeft = ((m)) * (lblNo.Item(1).Width + txtLName.Item(1).Width + lblLNo.Item(1).Width + 1)
            ' Index 0 of each header array exists from the designer, so only columns 1 and 2 are
            ' loaded.
            If m <> 0 Then
                Me.lblHed1.Load((m))
                Me.lblHed2.Load((m))
                Me.lblHed3.Load((m))
            End If
            'UPGRADE_WARNING: 配列 lblHed1 のインデックス 0 より前に下限がある場合、このコードは別のデータにリダイレクトされます。詳細については、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="0EED5C3A-CD74-40E2-BA54-A9C857C6E48A"' をクリックしてください。
            lblHed1.Item((m)).Top = lblHed1.Item(0).Top
            'UPGRADE_WARNING: 配列 lblHed1 のインデックス 0 より前に下限がある場合、このコードは別のデータにリダイレクトされます。詳細については、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="0EED5C3A-CD74-40E2-BA54-A9C857C6E48A"' をクリックしてください。
            lblHed1.Item((m)).Left = lblHed1.Item(0).Left + wLeft
            'UPGRADE_WARNING: 配列 lblHed2 のインデックス 0 より前に下限がある場合、このコードは別のデータにリダイレクトされます。詳細については、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="0EED5C3A-CD74-40E2-BA54-A9C857C6E48A"' をクリックしてください。
            lblHed2.Item((m)).Top = lblHed2.Item(0).Top
            'UPGRADE_WARNING: 配列 lblHed2 のインデックス 0 より前に下限がある場合、このコードは別のデータにリダイレクトされます。詳細については、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="0EED5C3A-CD74-40E2-BA54-A9C857C6E48A"' をクリックしてください。
            lblHed2.Item((m)).Left = lblHed2.Item(0).Left + wLeft
            'UPGRADE_WARNING: 配列 lblHed3 のインデックス 0 より前に下限がある場合、このコードは別のデータにリダイレクトされます。詳細については、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="0EED5C3A-CD74-40E2-BA54-A9C857C6E48A"' をクリックしてください。
            lblHed3.Item((m)).Top = lblHed3.Item(0).Top
            'UPGRADE_WARNING: 配列 lblHed3 のインデックス 0 より前に下限がある場合、このコードは別のデータにリダイレクトされます。詳細については、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="0EED5C3A-CD74-40E2-BA54-A9C857C6E48A"' をクリックしてください。
            lblHed3.Item((m)).Left = lblHed3.Item(0).Left + wLeft
            lblHed1.Item((m)).Visible = True
            lblHed2.Item((m)).Visible = True
            lblHed3.Item((m)).Visible = True
            '// ３０個の行を作成
            For i = 1 To 30
                ' Row index j runs 1 to 90 across the columns, e.g. m=2, i=5 gives 65. Row 1 is
                ' the designer's control and the others are loaded, each column restarting at row
                ' 1's top.
                j = wTop + i
                If j <> 1 Then
                    Me.lblNo.Load((j))
                    Me.txtLName.Load((j))
                    Me.lblLNo.Load((j))
                End If
                'UPGRADE_WARNING: 配列 lblNo のインデックス 1 より前に下限がある場合、このコードは別のデータにリダイレクトされます。詳細については、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="0EED5C3A-CD74-40E2-BA54-A9C857C6E48A"' をクリックしてください。
                lblNo.Item((j)).Top = lblNo.Item(1).Top + lblNo.Item(1).Height * (i - 1)
                'UPGRADE_WARNING: 配列 lblNo のインデックス 1 より前に下限がある場合、このコードは別のデータにリダイレクトされます。詳細については、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="0EED5C3A-CD74-40E2-BA54-A9C857C6E48A"' をクリックしてください。
                lblNo.Item((j)).Left = lblNo.Item(1).Left + wLeft
                lblNo.Item((j)).Visible = True
                txtLName.Item((j)).Top = lblNo.Item((j)).Top
                'UPGRADE_WARNING: 配列 txtLName のインデックス 1 より前に下限がある場合、このコードは別のデータにリダイレクトされます。詳細については、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="0EED5C3A-CD74-40E2-BA54-A9C857C6E48A"' をクリックしてください。
                txtLName.Item((j)).Left = txtLName.Item(1).Left + wLeft
                txtLName.Item((j)).Visible = True
                lblLNo.Item((j)).Top = lblNo.Item((j)).Top
                'UPGRADE_WARNING: 配列 lblLNo のインデックス 1 より前に下限がある場合、このコードは別のデータにリダイレクトされます。詳細については、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="0EED5C3A-CD74-40E2-BA54-A9C857C6E48A"' をクリックしてください。
                lblLNo.Item((j)).Left = lblLNo.Item(1).Left + wLeft
                lblLNo.Item((j)).Visible = True
            Next
        Next

        ' wLeft still holds the third column's offset from the last pass, so the command frame
        ' starts 30 past that column's right edge; the other panels stack below it with 15 gaps.
        fraCmd.Left = wLeft + lblNo.Item(1).Width + txtLName.Item(1).Width + lblLNo.Item(1).Width + 30
        fraLay.Left = fraCmd.Left
        fraLay.Top = fraCmd.Top + fraCmd.Height + 15
        lblMsg.Left = fraCmd.Left
        lblMsg.Top = fraLay.Top + fraLay.Height + 15
        lblMsg2.Left = fraCmd.Left
        lblMsg2.Top = lblMsg.Top + lblMsg.Height + 15
        fraMulti.Left = fraCmd.Left
        fraMulti.Top = lblMsg2.Top + lblMsg2.Height

        '1995/04/28
        SOdr = 0
        '1995/06/21---------------------------------------------------------
        Page = 0
        ' Page is 0 here, so the first display colors page 1 without clearing a previous label; it
        ' also fills the rows and focuses row 1.
        lblPage_Click(lblPage.Item(1), New System.EventArgs())

        '-------------------------------------------------------------------
        'Form Resize
        '-------------------------------------------------------------------

        fStr = 1

		' The size is the window border (outer size minus ClientRectangle) plus content: width to
		' fraLay's right edge, height to the bottom of row 30, each plus 16.
		Dim width_Renamed As Single
		Dim height As Single
        '１／２は９０だめ！ もっと重症．
		width_Renamed = ((Me.Width - Me.ClientRectangle.Width + fraLay.Left + fraLay.Width) + 16)
        height = ((Me.Height - Me.ClientRectangle.Height) + (lblNo.Item(1).Top + (lblNo.Item(1).Height * 30)) + 16)
		' Centered horizontally over MIRACLE_1; LocY uses only its Height, not its Top.
		LocX = MIRACLE_1.Left + (MIRACLE_1.Width - width_Renamed)  / 2
		LocY = (MIRACLE_1.Height - height)  / 2
		Me.SetBounds(LocX, LocY, width_Renamed, height)
		
		' IIf文代入問題対策
		Me.IsInitializing = False
		
    End Sub
	
    '---------------------------------------------------------------------------------------
    ' procedure : Form_Unload
    ' DateTime  : 07/14/1994
    ' Purpose   : フォームの終了
    '---------------------------------------------------------------------------------------
    '
    Private Sub frmLayerName_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles MyBase.FormClosing
        ' Looks for any name in entries 1 to 320 that differs from ATbl; i passes 320 only when
        ' none differs.
        Dim i, jrn_flg As Short

        For i = 1 To MAXLAYERNAME
            If DataSetLibrary.DataSet.Instance().Atr.Attr(i).znm <> ATbl(i).znm Then
                Exit For
            End If
        Next i
        If i <= MAXLAYERNAME Then
            '// font titles should be the same of other dialog boxes
            jrn_flg = MsgBox(ResourcesGetString(ResID.MSG_SaveUpdate), MsgBoxStyle.Question + MsgBoxStyle.OKCancel + MsgBoxStyle.AbortRetryIgnore, ResourcesGetString(ResID.String7577))
            ' The added button flags come to 3, the Yes/No/Cancel set, so the result is Yes, No or
            ' Cancel.
            Select Case jrn_flg
                Case MsgBoxResult.Yes
                    ' Yes saves through the OK path and then lets the form close.
                    Call cmdOK_Click(cmdOK, New System.EventArgs())
                Case MsgBoxResult.Cancel
                    ' Cancel keeps the form open.
                    eventArgs.Cancel = True
                    Exit Sub
                Case Else
                    ' No puts every entry, 0 to 320, back from ATbl, dropping the edits.
                    For i = 0 To MAXLAYERNAME
                        DataSetLibrary.DataSet.Instance().Atr.Attr(i) = ATbl(i) 'レイヤー名のクリア
                    Next i
            End Select
        End If

        ' The journal entry is written on every close unless BOARD_TYPE is 1.
        If BOARD_TYPE <> 1 Then
            Call JOURNAL_PUT(ResourcesGetString(ResID.String7597), -1, -1)
        End If

    End Sub

    '---------------------------------------------------------------------------------------
    ' proc : SelValue
    ' Date : 1994/08/05
    '---------------------------------------------------------------------------------------
    Private Sub SelValue(ByRef obj As System.Windows.Forms.TextBox)
        ' Selects the trimmed text so that typing replaces it; text that trims to nothing is
        ' cleared.
        Dim clen As Short

        With obj
            clen = LenB(Trim(.Text))

            If clen = 0 Then
                .Text = ""
            Else
                .SelectionStart = 0
                .SelectionLength = clen
            End If

        End With
    End Sub

    '// 20061103
    '---------------------------------------------------------------------------------------
    ' proc : ControlMulti
    ' Date : 2006/10/31
    '---------------------------------------------------------------------------------------
    Private Sub ControlMulti(ByRef fg As Boolean)

        ' fg = True : Enable
        ' fg = False : Disable

        cmdSequence.Enabled = fg

        ' cmdSequence's Enabled state doubles as the run-pending flag read by txtLName_Enter and
        ' MouseDown. The labels show the first and last generated names, e.g. LAYER12 and LAYER15.
        If fg = True Then

            lblFT.Item(0).Text = SelStr(1)
            lblFT.Item(1).Text = SelStr(cSelStr)

        Else

            lblFT.Item(0).Text = "-"
            lblFT.Item(1).Text = "-"

        End If

    End Sub

    '---------------------------------------------------------------------------------------
    ' proc : InitDisArea
    ' Date : 1994/08/22
    '---------------------------------------------------------------------------------------
    Private Sub InitDisArea(ByRef id As Short)
        ' Resets a row to blank text, the designer's default colors and an enabled name box before
        ' DisplayLayerName or DisplayLayerNameLNo fills it.
        lblNo.Item(id).Text = ""
        txtLName.Item(id).Text = ""
        lblLNo.Item(id).Text = ""

        lblNo.Item(id).BackColor = System.Drawing.ColorTranslator.FromOle((BDef))
        txtLName.Item(id).BackColor = System.Drawing.ColorTranslator.FromOle((BDef))
        lblLNo.Item(id).BackColor = System.Drawing.ColorTranslator.FromOle((BDef))

        lblNo.Item(id).ForeColor = System.Drawing.ColorTranslator.FromOle((ADef))
        txtLName.Item(id).ForeColor = System.Drawing.ColorTranslator.FromOle((ADef))
        lblLNo.Item(id).ForeColor = System.Drawing.ColorTranslator.FromOle((ADef))

        txtLName.Item(id).Enabled = True
    End Sub

    ''' <summary>
    ''' Fills the 90 rows of the current page by entry index: LNo = (Page-1)*90 + column*30 + row,
    ''' so page 2, column 1, row 5 is entry 90+30+5 = 125 in row 35. Entries past 320 get a blank,
    ''' disabled row. Entries with no layer number get a gray row, which is disabled only when
    ''' BOARD_TYPE is 1.
    ''' </summary>
    Private Sub DisplayLayerName()
        Dim i As Short

        Dim LNo As Short
        Dim j As Short
        Dim k As Short
        Dim id As Short

        Dim StrtPnt As Short
        '1995/06/29
        StrtPnt = (Page - 1) * 90

        j = 0
        Do
            k = (j * 30) + StrtPnt

            i = 1
            Do
                ' Attr(i).ZNMがソートの元となる
                LNo = i + k
                id = LNo - StrtPnt

                '初期化
                InitDisArea(id)

                If LNo <= MAXLAYERNAME Then
                    If CheckSpecialLay(LNo) Then
                        lblNo.Item(id).ForeColor = System.Drawing.ColorTranslator.FromOle((ACol))
                        txtLName.Item(id).ForeColor = System.Drawing.ColorTranslator.FromOle((ACol))
                        lblLNo.Item(id).ForeColor = System.Drawing.ColorTranslator.FromOle((ACol))
                    End If

                    lblNo.Item(id).Text = CStr(LNo)
                    txtLName.Item(id).Text = DataSetLibrary.DataSet.Instance().Atr.Attr(LNo).znm

                    If ZokuLayer(LNo) <> 0 Then
                        lblLNo.Item(id).Text = CStr(ZokuLayer(LNo))
                    Else
                        '1995/03/03
                        lblNo.Item(id).BackColor = System.Drawing.ColorTranslator.FromOle((BCOL))
                        txtLName.Item(id).BackColor = System.Drawing.ColorTranslator.FromOle((BCOL))
                        If BOARD_TYPE = 1 Then
                            txtLName.Item(id).Enabled = False
                        End If
                        lblLNo.Item(id).BackColor = System.Drawing.ColorTranslator.FromOle((BCOL))
                    End If

                Else
                    txtLName.Item(id).Enabled = False
                End If

                ' Tag remembers the row's background so that txtLName_Enter can undo the run
                ' colors.
                lblNo.Item(id).Tag = CStr(System.Drawing.ColorTranslator.ToOle(lblNo.Item(id).BackColor))

                i = i + 1
            Loop Until i > 30
            j = j + 1
        Loop Until j > 2

    End Sub

    ''' <summary>
    ''' Fills the rows by layer number instead: row LNo shows layer LNo (up to 255) with the entry
    ''' LayerZoku maps it to, and lblNo holds that entry so Leave writes to it. A layer with no
    ''' entry (0) gets a gray, always disabled row with a blank number. Page 3 rows past 255 stay
    ''' disabled.
    ''' </summary>
    Private Sub DisplayLayerNameLNo()
        Dim i As Short

        Dim LNo As Short
        Dim j As Short
        Dim k, LnoZ As Short
        Dim id As Short

        Dim StrtPnt As Short
        '1995/06/29
        StrtPnt = (Page - 1) * 90

        j = 0
        Do
            k = (j * 30) + StrtPnt

            i = 1
            Do
                ' Attr(i).ZNMがソートの元となる
                LNo = i + k
                id = LNo - StrtPnt

                '初期化
                InitDisArea(id)

                If LNo <= 255 Then
                    LnoZ = LayerZoku(LNo)
                    If CheckSpecialLay(LnoZ) Then
                        lblNo.Item(id).ForeColor = System.Drawing.ColorTranslator.FromOle((ACol))
                        txtLName.Item(id).ForeColor = System.Drawing.ColorTranslator.FromOle((ACol))
                        lblLNo.Item(id).ForeColor = System.Drawing.ColorTranslator.FromOle((ACol))
                    End If
                    ' When LnoZ is 0, this shows entry 0's name in the disabled row.
                    txtLName.Item(id).Text = DataSetLibrary.DataSet.Instance().Atr.Attr(LnoZ).znm
                    lblLNo.Item(id).Text = CStr(LNo)

                    If LnoZ <> 0 Then
                        lblNo.Item(id).Text = CStr(LnoZ)
                    Else

                        '1995/03/03
                        lblNo.Item(id).BackColor = System.Drawing.ColorTranslator.FromOle((BCOL))
                        txtLName.Item(id).BackColor = System.Drawing.ColorTranslator.FromOle((BCOL))
                        txtLName.Item(id).Enabled = False
                        lblLNo.Item(id).BackColor = System.Drawing.ColorTranslator.FromOle((BCOL))
                    End If
                Else
                    txtLName.Item(id).Enabled = False
                End If

                lblNo.Item(id).Tag = CStr(System.Drawing.ColorTranslator.ToOle(lblNo.Item(id).BackColor))

                i = i + 1
            Loop Until i > 30
            j = j + 1
        Loop Until j > 2

    End Sub

    ''' <summary>
    ''' Shows the page of the clicked label. It is also called directly with label 1 after a file
    ''' load, a sort change and form load.
    ''' </summary>
    Private Sub lblPage_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lblPage.Click
        Dim Index As Short = lblPage.GetIndex(eventSender)

        'Check Range
        '初期化
        On Error Resume Next

        Prst = ""

        ' Moving focus to cmdOK and pumping events lets the focused name box raise Leave and store
        ' its edit before the rows are redrawn.
        cmdOK.Focus()
        Application.DoEvents()

        '以前のページの消去
        If Page > 0 Then
            'UPGRADE_WARNING: 配列 lblPage のインデックス Page より前に下限がある場合、このコードは別のデータにリダイレクトされます。詳細については、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="0EED5C3A-CD74-40E2-BA54-A9C857C6E48A"' をクリックしてください。
            lblPage.Item(Page).BackColor = System.Drawing.ColorTranslator.FromOle((PDef))
        End If

        '指定されたページの表示
        Page = Index

        ' Page 4 starts at row 271, past the 255 layer numbers, so it is disabled in layer order.
        If SOdr = 0 Then
            Call DisplayLayerName()
            lblPage.Item(4).Enabled = True
        Else
            Call DisplayLayerNameLNo()
            lblPage.Item(4).Enabled = False
        End If

        '着色
        lblPage.Item(Page).BackColor = System.Drawing.ColorTranslator.FromOle((PCol))

        ' Focusing row 1 raises Enter, which sets Prst and fStr for the new page.
        txtLName.Item(1).Focus()

    End Sub

    Private Sub optSeq_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles optSeq.CheckedChanged
        ' IIf文代入問題対策
        If Me.IsInitializing Then
            Exit Sub
        End If

        ' Unchecking the other option also raises this event, so only the checked one switches the
        ' order and redraws page 1.
        If eventSender.Checked Then
            Dim Index As Short = optSeq.GetIndex(eventSender)
            SOdr = Index

            Call lblPage_Click(lblPage.Item(1), New System.EventArgs())
        End If
    End Sub

    ''' <summary>
    ''' Remembers the row's text for Leave and makes this row the start row of a possible run.
    ''' </summary>
    Private Sub txtLName_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtLName.Enter
        Dim Index As Short = txtLName.GetIndex(eventSender)
        Dim i As Short

        Prst = txtLName.Item(Index).Text

        Call SelValue(txtLName.Item(Index))

        fStr = Index

        ' When no run is pending, each row's background is restored from its Tag and the new start
        ' row is marked yellow; while a run is pending, the run colors stay.
        If cmdSequence.Enabled = False Then
            For i = 1 To 30 * 3
                'UPGRADE_WARNING: オブジェクト lblNo.Tag の Double へのキャストが変更されました。新しい動作の詳細については、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="93DA6747-F8D6-46B7-9A6B-1BBEEBA8178F"' をクリックしてください。
                lblNo.Item(i).BackColor = System.Drawing.ColorTranslator.FromOle(CInt(Val(lblNo.Item(i).Tag)))
            Next i
            lblNo.Item(fStr).BackColor = System.Drawing.ColorTranslator.FromOle((SCOL))
        End If

    End Sub

    ''' <summary>
    ''' Up and Down store the current row and move focus to the previous or next enabled name box,
    ''' wrapping between 1 and 90; e.g. Up from row 1 tries 90, 89 and so on until a box is enabled.
    ''' </summary>
    Private Sub txtLName_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtLName.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        Dim Index As Short = txtLName.GetIndex(eventSender)
        Dim i As Short

        'Check Range
        '初期化
        On Error Resume Next

        Select Case KeyCode

            Case System.Windows.Forms.Keys.Up, System.Windows.Forms.Keys.Down

                ' Stores the edit before focus moves.
                Call txtLName_Leave(txtLName.Item(Index), New System.EventArgs())

                i = Index

                Select Case KeyCode
                    Case System.Windows.Forms.Keys.Up
                        Do
                            If i = 1 Then
                                '--[3-data.bas]---60
                                i = 30 * 3
                            Else
                                i = i - 1
                            End If
                        Loop Until txtLName.Item(i).Enabled = True
                    Case System.Windows.Forms.Keys.Down
                        Do
                            '--[3-data.bas]---60120
                            If i = 30 * 3 Then
                                i = 1
                            Else
                                i = i + 1
                            End If
                        Loop Until txtLName.Item(i).Enabled = True
                End Select

                KeyCode = 0

                txtLName.Item(i).Focus()

        End Select
    End Sub

    ''' <summary>
    ''' The Enter key acts like Down: it stores the row, marks the key handled and moves to the next
    ''' enabled row, wrapping from 90 to 1.
    ''' </summary>
    Private Sub txtLName_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtLName.KeyPress
        Dim KeyAscii As Integer = AscW(eventArgs.KeyChar)
        Dim Index As Short = txtLName.GetIndex(eventSender)
        Dim i As Short

        Select Case KeyAscii
            Case System.Windows.Forms.Keys.Return ' Return key
                Call txtLName_Leave(txtLName.Item(Index), New System.EventArgs())
                eventArgs.Handled = True

                i = Index
                Do
                    '--[3-data.bas]---60
                    If i = 30 * 3 Then
                        i = 1
                    Else
                        i = i + 1
                    End If
                Loop Until txtLName.Item(i).Enabled = True
                txtLName.Item(i).Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Stores the box's text into the entry named by the row's number label.
    ''' </summary>
    Private Sub txtLName_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtLName.Leave
        Dim Index As Short = txtLName.GetIndex(eventSender)
        Dim LNo As Short

        '1995/03/03
        LNo = Val(lblNo.Item(Index).Text)

        ' A blank row (Val of empty text is 0) has no entry, so its text reverts to Prst.
        If LNo = 0 Then
            txtLName.Item(Index).Text = Prst
            Exit Sub
        End If

        DataSetLibrary.DataSet.Instance().Atr.Attr(LNo).znm = txtLName.Item(Index).Text

    End Sub

    ''' <summary>
    ''' Shift-click builds a numbered run from the start row fStr to the clicked row. The number is
    ''' the start row's trailing digits when all or none of its text is selected, or the selected
    ''' digits otherwise; it counts up by one per row.
    ''' </summary>
    Private Sub txtLName_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles txtLName.MouseDown
        Dim Button As Short = eventArgs.Button \ &H100000
        Dim Shift As Short = System.Windows.Forms.Control.ModifierKeys \ &H10000
        Dim Index As Short = txtLName.GetIndex(eventSender)
        Dim j, k, st As Short
        Dim lsVal As Integer
        Dim strtmp, gstr, rstr, lstr As String

        'Check Range
        '初期化
        On Error Resume Next

        ' A click while a run is pending cancels it.
        If cmdSequence.Enabled = True Then
            Call ControlMulti(False)
            Exit Sub
        End If

        Call ControlMulti(False)

        ' Shift holds the modifier bits divided by &H10000 (1 Shift, 2 Ctrl, 4 Alt), so any of
        ' them passes this test.
        If Shift = 0 Then
            Exit Sub
        End If

        tStr = Index

        If tStr = fStr Then
            Exit Sub
        End If

        gstr = txtLName.Item(fStr).Text

        ' With a whole or empty selection, the scan runs back from the end to the last non-digit;
        ' LAYER12 stops at j=5, giving lstr LAYER and rstr 12. A name ending in a non-digit has no
        ' number and exits.
        If txtLName.Item(fStr).SelectionLength = Len(gstr) Or txtLName.Item(fStr).SelectionLength = 0 Then

            For j = Len(gstr) To 1 Step -1
                If (IsNumeric(Mid(gstr, j, 1))) = False Then Exit For
            Next j

            If j = Len(gstr) Then Exit Sub

            rstr = Microsoft.VisualBasic.Right(gstr, Len(gstr) - j)
            lstr = Microsoft.VisualBasic.Left(gstr, j)
            strtmp = ""
        Else

            ' A partial selection must be numeric; text before it becomes lstr and text after it
            ' strtmp, so A05B with 05 selected gives A, 05 and B.
            If (IsNumeric(txtLName.Item(fStr).SelectedText)) = False Then Exit Sub

            rstr = txtLName.Item(fStr).SelectedText
            lstr = Microsoft.VisualBasic.Left(gstr, txtLName.Item(fStr).SelectionStart)
            strtmp = Microsoft.VisualBasic.Right(gstr, Len(gstr) - txtLName.Item(fStr).SelectionStart - txtLName.Item(fStr).SelectionLength)

        End If

        If fStr < tStr Then
            st = 1
        Else
            st = -1
        End If

        ' k is 1 when rstr already equals its wide form, i.e. full-width digits, so the generated
        ' numbers are widened to match.
        If StrComp(rstr, UpgradeUtility.StrConv(rstr, UpgradeUtility.ConvCode.Wide)) = 0 Then
            k = 1
        Else
            k = 0
        End If

        cSelStr = 0
        ' CInt drops leading zeros, so 05 yields A5B, A6B and so on.
        lsVal = CInt(rstr)

        ' One name per row from fStr to tStr inclusive, so rows 3 to 6 from LAYER12 give LAYER12
        ' to LAYER15. Every row except the start turns light cyan.
        For j = fStr To tStr Step st
            cSelStr = cSelStr + 1
            ReDim Preserve SelStr(cSelStr)

            gstr = CStr(lsVal)
            If k Then gstr = UpgradeUtility.StrConv(gstr, UpgradeUtility.ConvCode.Wide)
            SelStr(cSelStr) = lstr & gstr & strtmp

            lsVal = lsVal + 1
            If (j <> fStr) Then
                lblNo.Item(j).BackColor = System.Drawing.ColorTranslator.FromOle((ECol))
            End If
        Next j

        ' The range is kept for cmdSequence_Click, which reads these copies.
        fStrO = fStr
        tStrO = tStr

        Call ControlMulti(True)

        cmdSequence.Focus()

    End Sub

    ''' <summary>
    ''' Sets the captions from resources. With errors skipped, a missing string or arrow bitmap
    ''' (loaded by a path relative to the working directory) leaves that caption or image unchanged.
    ''' </summary>
    Private Sub frmLayerName_InitString()
        On Error Resume Next

        ' 層名称の設定
    	Me.Text = ResourcesGetString(ResID.String7577) 
        ' 設計OK
        cmdOK.Text = ResourcesGetString(ResID.String5884) 
        ' 閉じる
        cmdNG.Text = ResourcesGetString(ResID.String6511)

        ' ラベル
        Label3.Text = ResourcesGetString(ResID.String7453) 
        ' 表示順
        fraSort.Text = ResourcesGetString(ResID.String7580) 
        ' 登録番号順
        optSeq.Item(0).Text = ResourcesGetString(ResID.String7581) 
        ' 層番号順
        optSeq.Item(1).Text = ResourcesGetString(ResID.String7582) 

        ' 登録番号
        lblHed1.Item(0).Text = ResourcesGetString(ResID.String7583) 
        ' 層名称
        lblHed2.Item(0).Text = ResourcesGetString(ResID.String4522) 
        ' 層番号
        lblHed3.Item(0).Text = ResourcesGetString(ResID.String4547) 

        ' Detail:=赤字の層名称を変更するとシステム内での整合性が取れなくなります。
        lblMsg.Text = ResourcesGetString(ResID.String7585)
        ' 表示切替え
        fraLay.Text = ResourcesGetString(ResID.String5736)
        ' 一括設定
        fraMulti.Text = ResourcesGetString(ResID.String2842)
        ' 連続番号設定 
        cmdSequence.Text = ResourcesGetString(ResID.String7586)
        ' Detail:=連続番号設定の層名称を設定する場合、設定する先頭の層名称をキー入力し、最後の項目をShiftを押してクリック後[連続番号設定]ボタンを押して下さい。
        lblMsg2.Text = ResourcesGetString(ResID.String7587)
        ' 矢印
        Label1.Image = New System.Drawing.Bitmap("Resources\Bitmap\ArrowDown.bmp")

        ' 保存
        cmdPut.Text = ResourcesGetString(ResID.String3051)
        ' 読込
        cmdGet.Text = ResourcesGetString(ResID.String5919)

    End Sub

End Class
