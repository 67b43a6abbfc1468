' Lets the user search a folder of HTML documents for a text string and jump to each match in an
' embedded browser. On load the form finds the HTML folder, reads every matching file into memory
' and sorts the files into groups with numbered order. FIND scans those in-memory texts, records
' one hit per named anchor section in parallel arrays, and fills List1 with group headings and hit
' labels. A double-click on a label maps it back through its item data to a file and anchor and
' navigates WEB there. The search-box history and the list's visibility are kept in step by FIND
' and the toggle button.
Option Strict Off
Option Explicit On

Imports Microsoft.VisualBasic.Compatibility

Friend Class FINDER
	Inherits System.Windows.Forms.Form

	Dim IsInitializing As Boolean 'フォームのコントロール配置を初期化中か否か


	''' <summary>
	''' Current search text, set by each caller just before FIND runs.
	''' </summary>
	Dim F_STR As String
	''' <summary>
	''' Per-hit file name and anchor name, indexed 1..hit count; the hit number is stored as List1
	''' item data.
	''' </summary>
	Dim R_FILE(), R_HDR() As String
	''' <summary>
	''' Allocated hit capacity, grown in steps of dRET; it is nonzero exactly when at least one hit
	''' was recorded.
	''' </summary>
	Dim R_NO As Short
	''' <summary>
	''' File names and whole file texts of the loaded documents, indexed 1..F_NO and kept aligned by
	''' the load sort.
	''' </summary>
	Dim fn(), dt() As String
	Dim F_NO As Short
	Dim SW_LIST As Boolean
	Private HTML_FOLDER As String
	Const dRET As Integer = 100


	'------------'
	' Text 初期値 '
	'------------'
	Dim CBO_INITXT, NOT_FIND As String


	Const SEQUENCEFILE As String = "FINDHTML.ini"
	Const MATCHING_HTMLFILE As String = "?_epal?*.htm*"
	Private INSERT_CD As String

	''' <summary>
	''' Returns 1 without searching when the search text is blank, otherwise 0. The search is
	''' case-sensitive and records at most one hit per anchor section of each file.
	''' </summary>
	Private Function FIND() As Integer

		Dim F_P, F_C As Integer
		Dim S_P, S_C, N_P, N_C As Integer
		Dim T_N, T_C As Short
		Dim NMK As Short
		Dim S_S, S_S2 As String

		FIND = 0
		If Len(Trim(F_STR)) = 0 Then
			Call MsgBox(CBO_INITXT, MsgBoxStyle.Exclamation, Me.Text)
			CBO.Text = ""
			CBO.Focus()
			FIND = 1
			GoTo FIND_END
		End If


		SW_LIST = False
		CMD_SW.Text = Common.UpgradeUtility.ResourcesGetString(5700)
		List1.Visible = SW_LIST

		CBO.Enabled = False
		CBO.BackColor = System.Drawing.ColorTranslator.FromOle(12632256)
		CMD.Enabled = False
		List1.Visible = False
		CMD_SW.Enabled = False
		List1.Items.Clear()
		System.Windows.Forms.Application.DoEvents()
		Erase R_FILE
		Erase R_HDR
		R_NO = 0
		F_C = 0
		F_P = 0
		T_N = 0
		S_P = 0
		S_C = 0
		N_P = 0
		N_C = 0
		' S_C holds the anchor position of the previous hit in this file (-1 at file start), so
		' later matches under the same anchor are skipped at NEXT1.
		For T_N = 1 To F_NO
			S_P = 0
			S_C = -1
			N_P = 0
			N_C = 0
			S_S = ""
			S_S2 = ""
			F_P = InStr(1, dt(T_N), F_STR, CompareMethod.Binary)
			Do Until F_P = 0
				S_P = InStrRev(dt(T_N), "<a name=", F_P, CompareMethod.Binary)
				If S_C > -1 And S_P = S_C Then GoTo NEXT1
				' R_FILE grows by 100 slots whenever the hit count reaches a multiple of 100, e.g.
				' the first hit makes R_NO 100; R_HDR is resized to the same bound each time.
				If F_C Mod dRET = 0 Then
					R_NO = R_NO + dRET
					ReDim Preserve R_FILE(R_NO)
				End If
				ReDim Preserve R_HDR(R_NO)
				F_C = F_C + 1
				R_FILE(F_C) = fn(T_N)
				Select Case S_P
					' No anchor precedes the match, so the label comes from the page title and the
					' header stays empty, giving a URL that ends in "#".
					Case 0
						R_HDR(F_C) = ""
						N_P = InStr(dt(T_N), "<title>", CompareMethod.Binary)
						N_C = InStr(N_P + 7, dt(T_N), "</title>", CompareMethod.Binary)
						' If the title is empty, the loop moves on to the next text between ">"
						' and "<" until it finds one that is long enough.
						Do Until N_C > N_P + 7
							N_P = InStr(N_C + 1, dt(T_N), ">", CompareMethod.Binary)
							N_C = InStr(N_P + 1, dt(T_N), "<", CompareMethod.Binary)
						Loop
						S_S = Mid(dt(T_N), N_P + 7, N_C - N_P - 7)
						N_P = InStr(S_S, vbCrLf, CompareMethod.Binary)
						' Only the first CRLF inside the label is removed.
						If N_P Then S_S = Microsoft.VisualBasic.Left(S_S, N_P - 1) & Mid(S_S, N_P + 2)
					Case Else
						' S_P+9 skips `<a name="`; for `<a name="x1">Intro</a>` the header is "x1"
						' and the loop below yields the label "Intro".
						R_HDR(F_C) = Mid(dt(T_N), S_P + 9, InStr(S_P + 9, dt(T_N), Chr(34), CompareMethod.Binary) - S_P - 9)
						N_P = InStr(S_P + 9, dt(T_N), ">", CompareMethod.Binary)
						N_C = InStr(N_P + 1, dt(T_N), "<", CompareMethod.Binary)
						Do Until N_C > N_P + 1
							N_P = InStr(N_C + 1, dt(T_N), ">", CompareMethod.Binary)
							N_C = InStr(N_P + 1, dt(T_N), "<", CompareMethod.Binary)
						Loop
						S_S = Mid(dt(T_N), N_P + 1, N_C - N_P - 1)
						N_P = InStr(S_S, vbCrLf, CompareMethod.Binary)
						If N_P Then S_S = Microsoft.VisualBasic.Left(S_S, N_P - 1) & Mid(S_S, N_P + 2)
				End Select
				' A group heading is added before the first hit and whenever the first letter of
				' the file name differs from the previous hit's file. This relies on the load sort
				' keeping each letter group together.
				If F_C = 1 Or LCase(Microsoft.VisualBasic.Left(fn(T_N), 1)) <> LCase(Microsoft.VisualBasic.Left(R_FILE(F_C - 1), 1)) Then
					Select Case LCase(Microsoft.VisualBasic.Left(fn(T_N), 1)) '------------ ファイル先頭文字による処理 -----------'
						Case "i"
							List1.Items.Add((Common.UpgradeUtility.ResourcesGetString(5091)))
						Case "b"
							List1.Items.Add((Common.UpgradeUtility.ResourcesGetString(6367)))
						Case "k"
							List1.Items.Add((Common.UpgradeUtility.ResourcesGetString(4210)))
						Case "o"
							List1.Items.Add((Common.UpgradeUtility.ResourcesGetString(1605)))
						Case "f"
							List1.Items.Add(("PELRANO Review："))
						Case "m"
							List1.Items.Add((Common.UpgradeUtility.ResourcesGetString(1531)))
					End Select
				End If
				List1.Items.Add(("　　　　　" & S_S))
				' Links the list row to hit number F_C; heading rows get no item data and are
				' recognised by their text instead.
				VB6.SetItemData(List1, List1.Items.Count - 1, F_C)
				N_P = 0
				N_C = 0
				S_S = ""
				S_S2 = ""
NEXT1:
				S_C = S_P
				F_P = F_P + 1
				F_P = InStr(F_P, dt(T_N), F_STR, CompareMethod.Binary)
			Loop
		Next T_N

		' Keeps at most four recent searches, with the latest at the top. A repeated entry is
		' moved to the top; a new one pushes out the oldest once four are stored.
		With CBO
			'----- 新しい値が過去に入力されているか -----'
			For T_N = 0 To .Items.Count - 1
				If VB6.GetItemString(CBO, T_N) = .Text Then
					If .SelectedIndex <> -1 Then Exit For
					.SelectedIndex = T_N
					Exit For
				End If
			Next T_N
			'---------- 新しい値は既に存在しているか ----------'
			If .SelectedIndex <> -1 Then
				S_S = VB6.GetItemString(CBO, .SelectedIndex)
				.Items.RemoveAt(.SelectedIndex)
				.Items.Insert(0, S_S)
				.SelectedIndex = 0
			Else
				If .Items.Count >= 4 Then
					.Items.RemoveAt(.Items.Count - 1)
				End If
				.Items.Insert(0, .Text)
			End If
			.BackColor = System.Drawing.ColorTranslator.FromOle(&H80000005)
			.Enabled = True
		End With

FIND_END:
		CMD_SW.Enabled = True
		CMD.Enabled = True
		' The not-found message appears only after a real search in which no hit was recorded.
		If FIND = 0 And R_NO = 0 Then
			MsgBox(NOT_FIND, MsgBoxStyle.Information + MsgBoxStyle.SystemModal, Me.Text)
		End If
		' A nonzero R_NO converts to True, which shows the list and switches the toggle caption.
		SW_LIST = R_NO
		List1.Visible = SW_LIST
		If SW_LIST Then
			CMD_SW.Text = Common.UpgradeUtility.ResourcesGetString(6511)
		End If

	End Function

	Private Sub CBO_MouseClick(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles CBO.MouseClick
		' Tag 1 is set by CBO_Enter when the box was entered with the left mouse button.
		' Reselecting here stops the click from collapsing the select-all done on entry.
		If CBO.Tag = 1 Then
			CBO.SelectionStart = 0
			CBO.SelectionLength = Len(CBO.Text)
		End If
		CBO.Tag = 0
	End Sub

	Private Sub CBO_Enter(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles CBO.Enter
		CBO.SelectionStart = 0
		CBO.SelectionLength = Len(CBO.Text)
		If eventSender.MouseButtons = System.Windows.Forms.MouseButtons.Left Then
			CBO.Tag = 1
		Else
			CBO.Tag = 0
		End If
	End Sub

	Private Sub CBO_KeyPress(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles CBO.KeyPress
		Dim KeyAscii As Integer = AscW(eventArgs.KeyChar)
		Select Case KeyAscii
			' Enter runs the search; marking it handled suppresses the key's default handling.
			Case 13
				eventArgs.Handled = True
				'----- 初期表示文字ならクリアー -----'
				If CBO.Text = CBO_INITXT Then CBO.Text = ""
				F_STR = CBO.Text
				Call FIND()
		End Select
	End Sub

	Private Sub CMD_Click(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles CMD.Click
		If CBO.Text = CBO_INITXT Then CBO.Text = "" '----- 初期表示文字ならクリアー -----'
		F_STR = CBO.Text
		Call FIND()
		CBO.Focus()
	End Sub


	Private Sub CMD_SW_Click(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles CMD_SW.Click


		' The caption acts as the toggle state: the search caption runs a search, and any other
		' caption hides the list.
		If CMD_SW.Text = Common.UpgradeUtility.ResourcesGetString(5700) Then
			If CBO.Text = CBO_INITXT Then CBO.Text = "" ''----- 初期表示文字ならクリアー -----''
			F_STR = CBO.Text
			Dim ret As Short
			ret = CShort(FIND()) ''----- 検索実行 -----''
			CBO.Focus()

			' The caption switches only when the search ran and produced rows.
			If ret = 0 And List1.Items.Count > 0 Then
				CMD_SW.Text = Common.UpgradeUtility.ResourcesGetString(6511)
			End If
		Else
			CMD_SW.Text = Common.UpgradeUtility.ResourcesGetString(5700)
			List1.Visible = False
			CBO.Focus()
		End If

	End Sub


	Private Sub FINDER_Load(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

		' Suppresses the Resize layout until loading has finished.
		IsInitializing = True

		Dim SEQ() As Short
		ReDim SEQ(-1)

		Call FINDER_InitString()

		Dim d0, d1, d2 As String
		Dim i1, i2, t1, tmp_seq As Short
		Dim t_N, N_N, S_P, S_C, S_E As Short

		SetCharset(Me)
		ALL_INIT()

		Me.Width = System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width * 3 / 4
		Me.Height = System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height * 3 / 4
		Me.Left = (System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width - Me.Width) / 2
		Me.Top = (System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height - Me.Height) / 2

		CBO_INITXT = Common.UpgradeUtility.ResourcesGetString(5016)
		NOT_FIND = Common.UpgradeUtility.ResourcesGetString(5901)

		'----- HTMLデータベースフォルダの検索 -----'
		INSERT_CD = Common.UpgradeUtility.ResourcesGetString(677) & vbCrLf & Common.UpgradeUtility.ResourcesGetString(2985)

		If Common.FileUtility.GetDirectoryExists(Common.PathUtility.HTML_DIR) Then
			HTML_FOLDER = Common.PathUtility.HTML_DIR
		Else
			' Looks for the first drive A–Z whose type code is 5 (the Win32 CD-ROM code). If none
			' is found, the user is asked to insert the disc; OK scans again and Cancel closes the
			' form.
			Do
				d2 = ""

				Dim I As Short = 65 'Asc("A")
				Do Until I > 90 'Asc("Z")
					d2 = Chr(I)

					Select Case Common.Declare_System.GetDriveType(d2 & ":\")
						Case 5
							Exit Do
					End Select

					I = I + 1
				Loop

				If I > 90 Then
					On Error GoTo With_CANCEL
					If MsgBox(INSERT_CD, MsgBoxStyle.Critical + MsgBoxStyle.OkCancel, Me.Text) = MsgBoxResult.Cancel Then GoTo With_CANCEL
					On Error GoTo 0
				Else
					Exit Do
				End If
			Loop

			HTML_FOLDER = d2 & ":\HTML"
		End If

		On Error GoTo FER_Error
		Dim the_file As System.IO.FileInfo

		For Each the_file In Common.FileUtility.InnerFiles(HTML_FOLDER, "*.HTM*")
			'----- Ｃ＋Ｅとマッチング（上４文字を刈る）（後１字マッチ－０除く） -----'
			d2 = the_file.Name.ToLower()
			' Lower-cased names must have "_epal" at characters 2–6. Names whose 7th character is
			' "0" are skipped.
			If d2 Like MATCHING_HTMLFILE Then
				If Mid(d2, 7, 1) Like "0" Then GoTo NextItem
				F_NO = F_NO + 1
				ReDim Preserve fn(F_NO)
				ReDim Preserve dt(F_NO)
				ReDim Preserve SEQ(F_NO)
				fn(F_NO) = the_file.Name

				d1 = Common.FileUtility.ReportOneReader(HTML_FOLDER & "\" & the_file.Name)
				dt(F_NO) = Common.UpgradeUtility.StrConv(CStr(d1(0)), Common.UpgradeUtility.ConvCode.vbUnicode)

				' SEQ ranks the groups i, b, k, o, f, m as 1–6; any other first letter stays 0 and
				' sorts first.
				Select Case Microsoft.VisualBasic.Left(d2, 1)
					Case "i"
						SEQ(F_NO) = 1
					Case "b"
						SEQ(F_NO) = 2
					Case "k"
						SEQ(F_NO) = 3
					Case "o"
						SEQ(F_NO) = 4
					Case "f"
						SEQ(F_NO) = 5
					Case "m"
						SEQ(F_NO) = 6
				End Select
			End If
NextItem:
		Next the_file


		'----------------------------------------------'
		'   その他の前準備,ファイル名をソートして入れ替え   '
		'----------------------------------------------'
		t_N = 1
		' An exchange sort swaps whenever the earlier file has the higher group. Within one group
		' it compares the first digit run from character 7 up to the dot numerically. For example,
		' "i_epal12.htm" is placed after "i_epal3.htm" because 12 > 3. fn, dt and SEQ are swapped
		' together so they stay aligned.
		Do Until t_N > F_NO - 1
			N_N = t_N + 1
			Do Until N_N > F_NO
				If SEQ(t_N) <= SEQ(N_N) Then
					tmp_seq = InStr(fn(t_N), ".", CompareMethod.Binary)
					S_P = 0
					For S_C = 7 To tmp_seq
						If Mid(fn(t_N), S_C, 1) Like "[0-9]" Then
							S_P = S_C
							Exit For
						End If
					Next S_C
					S_E = 0
					For S_C = S_P To tmp_seq
						If Mid(fn(t_N), S_C, 1) Like "![0-9]" Then
							S_E = S_C
							Exit For
						End If
					Next S_C
					If S_E = 0 Then S_E = tmp_seq
					i1 = Mid(fn(t_N), S_P, S_E - S_P)
					tmp_seq = InStr(fn(N_N), ".", CompareMethod.Binary)
					S_P = 0
					For S_C = 7 To tmp_seq
						If Mid(fn(N_N), S_C, 1) Like "[0-9]" Then
							S_P = S_C
							Exit For
						End If
					Next S_C
					S_E = 0
					For S_C = S_P To tmp_seq
						If Mid(fn(N_N), S_C, 1) Like "![0-9]" Then
							S_E = S_C
							Exit For
						End If
					Next S_C
					If S_E = 0 Then S_E = tmp_seq
					i2 = Mid(fn(N_N), S_P, S_E - S_P)
					If SEQ(t_N) = SEQ(N_N) And i1 > i2 Then
					Else
						GoTo NEXT2
					End If
				End If
				d0 = fn(t_N) : d1 = dt(t_N) : t1 = SEQ(t_N)
				fn(t_N) = fn(N_N) : dt(t_N) = dt(N_N) : SEQ(t_N) = SEQ(N_N)
				fn(N_N) = d0 : dt(N_N) = d1 : SEQ(N_N) = t1
NEXT2:
				N_N = N_N + 1
			Loop
			t_N = t_N + 1
		Loop

		Me.Text = Common.UpgradeUtility.ResourcesGetString(4781)
		d0 = HTML_FOLDER & "\Index.Htm"
		If Not Common.FileUtility.GetFileExists(d0) Then d0 = d0 & "l"
		On Error GoTo FER_Error
		If Common.FileUtility.GetFileExists(d0) Then
			d0 = "file://" & d0
		End If
		On Error GoTo 0

		WEB.Navigate(New System.Uri(d0))
		SEQ = Nothing
		Me.Show()
		CBO.Focus()
		IsInitializing = False
		Exit Sub

' OK retries the failing statement through Resume; Cancel falls through and closes the form.
FER_Error:
		If MsgBox(INSERT_CD, MsgBoxStyle.Critical + MsgBoxStyle.OkCancel, Me.Text) <> MsgBoxResult.Cancel Then
			Resume
		End If

With_CANCEL:
		IsInitializing = False
		Me.Close() '----- インサートCD無の終了 -----'
	End Sub


	Private Sub FINDER_Resize(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles Me.Resize

		' Setting Width or Height below raises Resize again; ez makes that nested call return at
		' once.
		Static ez As Short
		' 初期化中はすべてのコントロールの再配置を行いません。
		If IsInitializing = True Then Exit Sub

		' イベントの再帰を防止します。
		If ez Then Exit Sub

		' **** 最小サイズのチェック ****
		If Me.WindowState = System.Windows.Forms.FormWindowState.Normal Then
			' OLE埋込みなし最小ウィンドウサイズのチェック
			If Me.Width < 383 Then
				ez = 1
				Me.Width = 383
			End If
			' OLE埋込みなし最小ウィンドウサイズのチェック
			If Me.Height < 334 Then
				ez = 1
				Me.Height = 334
			End If
		End If

		ez = 0


		With WEB
			.Left = CMD_SW.Left
			' WEB fills the client area below CMD_SW, with margins equal to CMD_SW's left and top
			' offsets.
			.Top = CMD_SW.Top * 2 + CMD_SW.Height
			.Width = Me.ClientRectangle.Width - CMD_SW.Left * 2
			.Height = Me.ClientRectangle.Height - .Top - CMD_SW.Top
		End With

		With List1
			' List1 overlays WEB at one third of its width and two thirds of its height.
			.Width = WEB.Width / 3
			.Height = WEB.Height * 2 / 3
		End With

	End Sub
	''' <summary>
	''' Clears all search and file state; it runs on load and again when the form closes.
	''' </summary>
	Private Sub ALL_INIT()
		Erase R_FILE
		Erase R_HDR
		Erase fn
		Erase dt
		F_STR = ""
		R_NO = 0
		F_NO = 0
		SW_LIST = False
	End Sub
	Private Sub FINDER_FormClosed(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
		Call ALL_INIT()
	End Sub

	Private Sub List1_DoubleClick(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles List1.DoubleClick
		Dim d0 As String
		Dim n0 As Integer

		d0 = VB6.GetItemString(List1, List1.SelectedIndex)
		' Heading rows are filtered by their text, since they carry no hit number.
		If d0 = Common.UpgradeUtility.ResourcesGetString(5091) Or d0 = Common.UpgradeUtility.ResourcesGetString(6367) Or d0 = Common.UpgradeUtility.ResourcesGetString(4210) Or d0 = Common.UpgradeUtility.ResourcesGetString(1605) _
			Or d0 = ("PELRANO Review：") Or d0 = Common.UpgradeUtility.ResourcesGetString(1531) Then Exit Sub
		SW_LIST = False
		CMD_SW.Text = Common.UpgradeUtility.ResourcesGetString(5700)
		List1.Visible = SW_LIST
		n0 = VB6.GetItemData(List1, List1.SelectedIndex)

		On Error GoTo FER_Error
		' Builds the file URL from the clicked row's hit number, with the anchor name as the
		' fragment, and opens it in the "data" frame target.
		d0 = "file://" & HTML_FOLDER & "\" & R_FILE(n0) & "#" & R_HDR(n0)
		On Error GoTo 0
		WEB.Navigate(New System.Uri(d0), "data")
		CBO.Focus()
		Exit Sub

FER_Error:
		If MsgBox(INSERT_CD, MsgBoxStyle.Critical + MsgBoxStyle.OkCancel, Me.Text) <> MsgBoxResult.Cancel Then
			Resume
		End If
		Me.Close()
	End Sub

	Private Sub FINDER_InitString()
		Me.Text = Common.UpgradeUtility.ResourcesGetString(1607)
		CMD.Text = Common.UpgradeUtility.ResourcesGetString(5000)
		ToolTip1.SetToolTip(CMD, Common.UpgradeUtility.ResourcesGetString(2158))
		CMD_SW.Text = Common.UpgradeUtility.ResourcesGetString(5700)
		' This matches CBO_INITXT, so the placeholder checks before each search clear this text.
		CBO.Text = Common.UpgradeUtility.ResourcesGetString(5016)
	End Sub

End Class
