' Lists the boards in one folder in LV1, one row per board with its ID, data-file size, designer,
' start date, layer count, pins-between count, maximum length and four text fields, all read from
' the board's PID record. KIBAN_DATA_SET builds the rows from PID files directly in PASS and from
' subfolders that hold a PID of their own name. MOJI_Load sets PASS to PCB_DIR and fills the list
' only when MENU_code is 1 on entry. Picking a row, or choosing a file with Cmd1, sets
' B_FILE_NAME_WK, closes the form and shows ONE_P over MIRACLE_1 with MENU_code 1. Closing always
' marks mini window 20 hidden and re-enables MIRACLE_1, and it resets the menu to 999 whenever
' MENU_code is not 1.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility
Imports System.IO
Imports System.Windows.Forms
Imports Common.P_ID_MODULE
Imports DataSetLibrary.ConstantExt
Imports DataSetLibrary.ENUMetc
Imports DataSetLibrary.FilePackage
Imports DataSetLibrary.LayerPackage 
Imports DataSetLibrary.PinNoPackage
Imports DataSetLibrary.PCB_LEN_H_MODULE
Imports DataSetLibrary.PhysicalPackage
Imports DataSetLibrary.LVliteModule
Imports DataSetLibrary.clsViewBOX
Imports DataSetLibrary.RectangleExt
Imports System.Runtime.InteropServices
Imports Common.FileUtility
Imports Common.DialogUtility
Imports Common.UpgradeUtility
Imports VBEXCELNEW = Common.VBEXCELNEW
Imports Common.PathUtility
Imports Common.RegistryUtility
Imports Common.StringUtility
Imports System.Runtime.CompilerServices

Friend Class MOJI
	Inherits System.Windows.Forms.Form
	
	Dim first_sw As Short
	Dim back_text As String
	''' <summary>
	''' Row being filled by KIBAN_DATA_SET; each qualifying board replaces it with a new item.
	''' </summary>
	Dim ITEMX As ListViewItem
	''' <summary>
	''' Folder that is scanned and that prefixes the chosen board's path; only MOJI_Load assigns it.
	''' </summary>
	Dim PASS As String
	''' <summary>
	''' Comparer given to LV1; column clicks change its Column and Order fields before sorting.
	''' </summary>
	Private listViewItemSorter As Common.ListViewItemComparer
	Public prtlay As Short


    '-------[KIBAN_DATA_SET]-----------------------------------------------
    '   機能 : 基板客先改版完了(改版完了)処理時にディレクトリ(PCB属性持ち)にある
    '        : 基板を表示する為（旧策定）
    '   変更 : 95.11.30=
    '-----------------------------------------------------------------------
    Sub KIBAN_DATA_SET()
        'UPGRADE_WARNING: オブジェクト On/Error の構文 が新しいエラー処理の型をサポートしないかもしれません。Else ステートメントを除去してください。 詳細は、 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="860AAB91-B843-4B44-B93A-366EA73EC5B1"' をクリックしてください。
        On Error GoTo L0
        Dim PID_FILE, PID_PATH, PCB_TMP As String
        Dim TX2 As Short
        Dim FILE_KB As Integer

        '----- ＬＶ１クリア ----
        LV1.Items.Clear()
        '----- 物理フォルダにある基板の情報（*.PID）を読む -------
        'フルネーム(ファイル検索)
        For Each fIn As IO.FileInfo In InnerFiles(PASS, "*.*")
            ' The extension is matched in any case, as on a case-blind file system.
            If UCase(fIn.Extension) <> ".PID" Then Continue For
            PID_FILE = fIn.Name
            PID_PATH = fIn.FullName
            Dim fAcsID As New FileAccessor
            ' Fills the shared PCB_ID record from the PID file; every later field of the row is
            ' read from this record.
            fAcsID.GetAllData(PID_PATH, PCB_ID)
            '　タイプチェック<基板編集可能かどうか？
            If PCB_ID.s(1) <= LimitLay And CheckBoardType(PID_PATH) Then '探索制限数まで
                ' Drops the last four characters, the ".PID" extension, and upper-cases the rest,
                ' e.g. "abc.pid" gives "ABC".
                PCB_TMP = UCase(Mid(PID_FILE, 1, Len(PID_FILE) - 4))
                ITEMX = LV1.Items.Add(PCB_TMP)
                ' Creates eleven empty sub-items so indexes 1 to 11 exist before they are
                ' assigned; with the item text this makes twelve columns.
                For TX2 = 1 To 11
                    ITEMX.SubItems.Add("") ' 12項目
                Next 'TX2
                '---基板ＩＤ---
                ITEMX.SubItems(1).Text = Trim(PCB_ID.m(2))
                '---ファイルサイズ---
                PCB_TMP = BoardFilePath(PID_PATH, "pdt")
                ' Converts bytes to whole KB, rounding half up: 1,499 bytes gives Int(1.999) = 1
                ' and 1,500 bytes gives Int(2.0) = 2.
                FILE_KB = Int(FileLen(PCB_TMP) / 1000 + 0.5)
                PCB_TMP = VB6.Format(FILE_KB, "###,###,##0") & " KB   "
                ' Left-pads to 16 characters so sizes line up on the right, e.g. "2 KB   " (7
                ' characters) gets 9 leading spaces.
                PCB_TMP = Space(16 - Len(PCB_TMP)) & PCB_TMP
                ITEMX.SubItems(2).Text = PCB_TMP
                '---設計者名---
                ITEMX.SubItems(3).Text = Trim(PCB_ID.m(3))
                '---設計開始日---
                ITEMX.SubItems(4).Text = PCB_ID.dt(0)
                '----- 物理層数 -------
                ITEMX.SubItems(5).Text = PCB_ID.s(1)
                '----- ピン間本数 -----
                ITEMX.SubItems(6).Text = PCB_ID.s(3)
                '----- 基板最大長 -------
                PCB_TMP = Int(PCB_ID.s(2))
                ' Right-aligns the length in 8 characters and then adds two spaces of margin.
                PCB_TMP = Space(8 - Len(PCB_TMP)) & PCB_TMP & "  "
                ITEMX.SubItems(7).Text = PCB_TMP
                '----- 基板製造番号 -------
                ITEMX.SubItems(8).Text = Trim(PCB_ID.m(4))
                '----- 設計管理番号 -------
                ITEMX.SubItems(9).Text = Trim(PCB_ID.m(5))
                '----- コメント -------
                ITEMX.SubItems(10).Text = Trim(PCB_ID.m(6))
                ITEMX.SubItems(11).Text = Trim(PCB_ID.m(7))
            End If
        Next
        '----------------------- 物理フォルダ内のサブディレクトリを検索（旧策定） ---------------------
        For Each dIn As IO.DirectoryInfo In InnerDirectory(PASS, "*")
            ' Subfolder layout: the record is <folder>\<name>.PID, with the extension resolved in
            ' any case.
            PID_PATH = BoardFilePath(dIn.FullName & "\" & dIn.Name & ".PID", "PID")
            ' Files shorter than the PCB_ID record are skipped before any read.
            If GetFileSize(PID_PATH, -1) >= Len(PCB_ID) Then
                Dim fAcsID As New FileAccessor
                fAcsID.GetAllData(PID_PATH, PCB_ID)
                '　タイプチェック<基板編集可能かどうか？
                If PCB_ID.s(1) <= LimitLay And CheckBoardType(PID_PATH) Then '探索制限数まで
                    ' Unlike the first loop, the folder name is shown unchanged, not upper-cased,
                    ' and sub-items are appended in column order.
                    ITEMX = LV1.Items.Add(dIn.Name)
                    '---基板ＩＤ---
                    ITEMX.SubItems.Add(Trim(PCB_ID.m(2)))
                    '---ファイルサイズ---
                    PCB_TMP = BoardFilePath(PID_PATH, "pdt")
                    ' Same half-up KB rounding as the first loop, with the size taken from
                    ' GetFileSize.
                    FILE_KB = Int(GetFileSize(PCB_TMP, -1) / 1000 + 0.5)
                    PCB_TMP = Format(FILE_KB, "###,###,##0") & " KB   "
                    PCB_TMP = LSpace(PCB_TMP, 16)
                    ITEMX.SubItems.Add(PCB_TMP)
                    '---設計者名---
                    ITEMX.SubItems.Add(Trim(PCB_ID.m(3)))
                    '---設計開始日---
                    ITEMX.SubItems.Add(PCB_ID.dt(0))
                    '----- 物理層数 -------
                    ITEMX.SubItems.Add(PCB_ID.s(1))
                    '----- ピン間本数 -----
                    ITEMX.SubItems.Add(PCB_ID.s(3))
                    '----- 基板最大長 -------
                    PCB_TMP = VB.Int(PCB_ID.s(2))
                    PCB_TMP = LSpace(PCB_TMP, 8) & "  "
                    ITEMX.SubItems.Add(PCB_TMP)
                    '----- 基板製造番号 -------
                    ITEMX.SubItems.Add(Trim(PCB_ID.m(4)))
                    '----- 設計管理番号 -------
                    ITEMX.SubItems.Add(Trim(PCB_ID.m(5)))
                    '----- コメント -------
                    ITEMX.SubItems.Add(Trim(PCB_ID.m(6)))
                    ITEMX.SubItems.Add(Trim(PCB_ID.m(7)))
                End If
            End If
        Next

        Exit Sub
L0:
        ' VB error 53 is "file not found"; for it and for any other error, execution resumes at
        ' the statement after the failing one, so the row keeps being filled.
        If Err.Number = 53 Then '既に作業中フォルダがある時
            TX2 = 0
            Resume Next
        End If
        MsgBox(ErrorToString(), , "KIBAN_DATA_SET Error")
        Resume Next
    End Sub

    ''' <summary>
    ''' The board's file with extension ext, its extension matched in any case as on a case-blind
    ''' file system; path with ext when there is none.
    ''' </summary>
    Friend Shared Function BoardFilePath(ByVal path As String, ByVal ext As String) As String
        ' Only files whose base name matches, with any extension, are candidates; the first one
        ' whose extension matches ext case-blind is returned.
        For Each f As IO.FileInfo In InnerFiles(GetFilePathNY(path), GetFileNameNoExt(path) & ".*")
            If UCase(f.Extension) = "." & UCase(ext) Then Return f.FullName
        Next
        Return ChangeExtention(path, ext)
    End Function

    ''' <summary>
    ''' Exit button: it resets both menu codes to 999 and refreshes the menu caption before closing.
    ''' </summary>
    Private Sub CMD_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CMD.Click
        MENU_code = 999
        svMenu = 999
        MENU_NAME_DISP()
        Me.Close()
    End Sub

    Private Sub Cmd1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Cmd1.Click
        'UPGRADE_WARNING: オブジェクト On/Error の構文 が新しいエラー処理の型をサポートしないかもしれません。Else ステートメントを除去してください。 詳細は、 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="860AAB91-B843-4B44-B93A-366EA73EC5B1"' をクリックしてください。
        On Error GoTo L0

        ' Opens a board from any folder, not only from the list.
        Dim OpenFileDialogEX1 As New OpenFileDialogEX
        With OpenFileDialogEX1
            .DefaultExt = "PCB"
            .InitialDirectory = PCB_DIR
            .ShowReadOnly = True
            .Title = ResourcesGetString(4072)
            .Filter = ResourcesGetFilter(4056)
            .FileName = ""
            '---- ファイルが選択されなかったらそのまま戻る ---
            If .ShowDialog() = Windows.Forms.DialogResult.Cancel Then
                Exit Sub
            End If
            If Len(.FileName) = 0 Then
                Exit Sub
            End If
            '--- 開かれたファイルがPCBでない時->エラーによるリターン ---
            If Not CheckBoardType(.FileName) Then
                MsgBox(ResourcesGetString(1398), , ResourcesGetString(4213)) '基板コンバートエラー
                Exit Sub
            End If
            '---
            B_FILE_NAME_WK = .FileName
        End With

        ' The form closes before MENU_code becomes 1, so FormClosed still runs its menu reset and
        ' the value 1 survives for ONE_P.
        Me.Close()
        MENU_code = 1
        VB6.ShowForm(ONE_P, 0, MIRACLE_1)
        Exit Sub
' Any error leaves the handler without a message.
L0:
    End Sub

    Private Sub MOJI_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        ' Integer division moves the modifier bits of KeyData into VB6 form: Shift 1, Control 2,
        ' Alt 4, e.g. Ctrl+Shift (&H30000) gives 3.
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        key_in_proc(KeyCode, Shift)
    End Sub

    Private Sub MOJI_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        'UPGRADE_WARNING: オブジェクト On/Error の構文 が新しいエラー処理の型をサポートしないかもしれません。Else ステートメントを除去してください。 詳細は、 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="860AAB91-B843-4B44-B93A-366EA73EC5B1"' をクリックしてください。
        On Error GoTo L0
        Dim MENUP As Short

        Dim FR, FL As Single
        Dim FTA, FLA As Integer
        MOJI_InitString() '文字列表示

        '文字サイズのキャラクタセット設定
        SetCharset(Me)

        ' MENU_code is saved across UNLOAD_MINI_FORM(0), so the value seen on entry is the one
        ' tested below.
        MENUP = MENU_code
        UNLOAD_MINI_FORM(0)
        MENU_code = MENUP

        AddHandler LV1.ColumnClick, AddressOf LV1_ColumnClick

        listViewItemSorter = New Common.ListViewItemComparer
        With listViewItemSorter
            ' One mode per column, 0 to 11, in the order KIBAN_DATA_SET fills them. The start date
            ' sorts as a date; layer count, pins-between count and length sort as integers; the
            ' size column sorts as a string.
            .ColumnModes(New Common.ListViewItemComparer.ComparerMode() _
                      {Common.ListViewItemComparer.ComparerMode.String,
                      Common.ListViewItemComparer.ComparerMode.String,
                      Common.ListViewItemComparer.ComparerMode.String,
                      Common.ListViewItemComparer.ComparerMode.String,
                      Common.ListViewItemComparer.ComparerMode.DateTime,
                      Common.ListViewItemComparer.ComparerMode.Integer,
                      Common.ListViewItemComparer.ComparerMode.Integer,
                      Common.ListViewItemComparer.ComparerMode.Integer,
                      Common.ListViewItemComparer.ComparerMode.String,
                      Common.ListViewItemComparer.ComparerMode.String,
                      Common.ListViewItemComparer.ComparerMode.String,
                      Common.ListViewItemComparer.ComparerMode.String})
        End With
        LV1.ListViewItemSorter = listViewItemSorter

        '表示位置
        Me.Width = Me.Width - Me.ClientRectangle.Width + 249
        ' Three screen heights down puts the form below the visible screen.
        Me.Top = Screen.PrimaryScreen.Bounds.Height * 3
        Me.Left = MIRACLE_1.Left + MIRACLE_1.Width - Me.Width - 3
        FR = Me.Height
        FL = Me.Width
        FLA = Me.Left
        FTA = Me.Top
        Me.Top = FTA
        Me.Left = FLA
        Me.Height = FR
        Me.Width = FL

        first_sw = 0
        back_text = ""
        ' Marks mini window 20 as shown; FormClosed sets it back to Hide.
        mini_win_ON(20) = ShowStatus.Show
        MENU_code = MENUP
        '----- 割り込みで呼ばれた時 -----
        If MENU_code = 1 Then
            MIRACLE_1.Enabled = False
            Me.Width = Me.Width - Me.ClientRectangle.Width + (FRM1.Width - 4)
            Me.Height = Me.Height - Me.ClientRectangle.Height + (FRM1.Height - 7)
            Me.Left = MIRACLE_1.Left + (MIRACLE_1.Width - Me.Width) / 2
            FRM1.Left = -4
            FRM1.Top = 0
            LV1.Left = 0
            LV1.Top = 0
            Me.Text = ResourcesGetString(4037)
            PASS = PCB_DIR
            Call KIBAN_DATA_SET()
            ' Clears any selection so that no board looks chosen after loading.
            If Not LV1.FocusedItem Is Nothing Then LV1.FocusedItem.Selected = False
            ' A later close therefore resets the menu, unless a pick sets MENU_code back to 1.
            MENU_code = 999
            Exit Sub
        End If

        Exit Sub
L0:
        ' Load errors are skipped and the next statement runs.
        Resume Next
    End Sub

    Private Sub MOJI_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        mini_win_ON(20) = ShowStatus.Hide
        Me.Visible = False
        ' Lets pending window messages run after hiding, before the menu and message displays
        ' change.
        Application.DoEvents()
        Application.DoEvents()
        ' After a board pick MENU_code is 1, and it is kept for ONE_P.
        If MENU_code <> 1 Then
            MENU_code = 999
            svMenu = 999
            MENU_NAME_DISP()
        End If
        MSG_DISP(999)
        MIRACLE_1.Enabled = True
    End Sub

    Private Sub LV1_ColumnClick(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.ColumnClickEventArgs) Handles LV1.ColumnClick
        Dim clickedCol As ColumnHeader = LV1.Columns(eventArgs.Column)

        ' LV1_ColumnClick is wired both by Handles and by the AddHandler in MOJI_Load, so each
        ' click runs it twice; only the odd-numbered call sorts, and the even one resets the
        ' counter to 0.
        LV1_Cnt = LV1_Cnt + 1
        If LV1_Cnt Mod 2 = 1 Then
            ' A second click on the same column flips the order; a new column keeps the current
            ' order.
            If listViewItemSorter.Column = clickedCol.Index Then
                ' 以前にクリックされた行と同じならば
                ' 並べ替え順序を反転させる
                If listViewItemSorter.Order = SortOrder.Ascending Then
                    listViewItemSorter.Order = SortOrder.Descending
                Else
                    listViewItemSorter.Order = SortOrder.Ascending
                End If
            Else
                ' クリックされた行を保持する
                listViewItemSorter.Column = clickedCol.Index
            End If

            LV1.Sort()
        Else
            LV1_Cnt = 0
        End If

    End Sub

    '-------[LV1_ItemClick]------------------------------------------------
    '   機能 : リストボックス内の項目をクリック時に選択する
    '        : 実際は再選択する
    '   変更 : 95.12.18 新規追加
    '-----------------------------------------------------------------------
    Dim LV1_Cnt As Short
    Private Sub LV1_ItemClick(ByVal Item As ListViewItem)
        Dim KK As Short
        Static eh As String

        If eh = Item.Text Then
            eh = ""
            Exit Sub
        End If
        Item.Selected = True
        LV1.Enabled = False
        eh = Item.Text
        KK = (MSGBOXF("「" & Item.Text & ResourcesGetString(718), 4, ResourcesGetString(4214))) 'TITLE[基板オープン]
        If KK = 7 Then
            LV1.Enabled = True
            LV1.FocusedItem.Selected = False
            Exit Sub
        End If
        B_FILE_NAME_WK = PASS & "\" & Item.Text & ".PCB"
        Me.Visible = False
        MENU_code = 1
        VB6.ShowForm(ONE_P, 0, MIRACLE_1)
        Timer1.Enabled = True '読み込み保留で戻る
    End Sub

    Private Sub LV1_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles LV1.MouseDown
        Dim Button As Short = eventArgs.Button \ &H100000
        Dim Shift As Short = System.Windows.Forms.Control.ModifierKeys \ &H10000
        'UPGRADE_WARNING: オブジェクト On/Error の構文 が新しいエラー処理の型をサポートしないかもしれません。Else ステートメントを除去してください。 詳細は、 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="860AAB91-B843-4B44-B93A-366EA73EC5B1"' をクリックしてください。
        On Error Resume Next
        Dim Item As ListViewItem
        Dim TMP As String


        ' Row under the pointer; a press on empty space does nothing.
        Item = LV1.GetItemAt(eventArgs.X, eventArgs.Y)

        If Item Is Nothing Then Exit Sub

        Item.Selected = True

        ' The list stays disabled while the question is shown and is re-enabled only on No.
        LV1.Enabled = False
        TMP = Item.Text

        If MessageBox.Show("「" & Item.Text & ResourcesGetString(718), ResourcesGetString(4214), MessageBoxButtons.YesNo) = DialogResult.No Then
            LV1.Enabled = True
            LV1.FocusedItem.Selected = False
            Exit Sub
        End If
        ' The flat layout, PASS\name.PCB, is tried first with BoardKind 0. When it is missing, the
        ' subfolder layout PASS\name\name.PCB is used with BoardKind 1, matching the two scan
        ' loops.
        B_FILE_NAME_WK = PASS & "\" & Item.Text & ".PCB"
        Global_Data_MODULE.BoardKind = 0
        If Not GetFileExists(B_FILE_NAME_WK) Then
            B_FILE_NAME_WK = PASS & "\" & Item.Text & "\" & Item.Text & ".PCB"
            Global_Data_MODULE.BoardKind = 1
        End If
        ' The list finishes its mouse-down before the form closes and disposes its items.
        Me.BeginInvoke(New MethodInvoker(AddressOf OpenChosenBoard))
    End Sub

    ''' <summary>
    ''' Same order as Cmd1_Click: the close runs FormClosed first, then MENU_code 1 is set for
    ''' ONE_P.
    ''' </summary>
    Private Sub OpenChosenBoard()
        Me.Close()

        MENU_code = 1
        WindowShow(ONE_P, MIRACLE_1)

    End Sub

    Private Sub Timer1_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Timer1.Tick
        ' Disabled at once, so the form is closed by a single tick.
        Timer1.Enabled = False
        Me.Close()
    End Sub

    '-------[MOJI_InitString]----------------------------------------------
    '   機能 : 画面に表示する文字列を初期化する
    '   変更 : 96.02.22 新規追加
    '-----------------------------------------------------------------------
    Private Sub MOJI_InitString()
        'UPGRADE_WARNING: オブジェクト On/Error の構文 が新しいエラー処理の型をサポートしないかもしれません。Else ステートメントを除去してください。 詳細は、 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="860AAB91-B843-4B44-B93A-366EA73EC5B1"' をクリックしてください。
        On Error Resume Next

        ' Under Resume Next a failing caption assignment is skipped and the rest still run.
        Me.Text = ResourcesGetString(4821)

        ' Column order must match the sub-item order in KIBAN_DATA_SET and the comparer modes set
        ' in MOJI_Load.
        LV1.Columns(0).Text = ResourcesGetString(4027) '基 板 名 称
        LV1.Columns(1).Text = ResourcesGetString(2736)
        LV1.Columns(2).Text = ResourcesGetString(2356) 'ﾌｧｲﾙｻｲｽﾞ
        LV1.Columns(3).Text = ResourcesGetString(5889) '設計者名
        LV1.Columns(4).Text = ResourcesGetString(5864)
        LV1.Columns(5).Text = ResourcesGetString(5165) '物理層数
        LV1.Columns(6).Text = ResourcesGetString(2331) 'ﾋﾟﾝ間本数
        LV1.Columns(7).Text = ResourcesGetString(4192) '基 板 最 大 長
        LV1.Columns(8).Text = ResourcesGetString(4211) 'No
        LV1.Columns(9).Text = ResourcesGetString(5886) '設計管理番号
        LV1.Columns(10).Text = ResourcesGetString(1906) 'コメントA
        LV1.Columns(11).Text = ResourcesGetString(1907) 'コメントB


        CMD.Text = ResourcesGetString(1828) '終 了

        Cmd1.Text = ResourcesGetString(8666) 'その他の基板
        ToolTip1.SetToolTip(Cmd1, ResourcesGetString(8667)) 'その他の基板

    End Sub
End Class
