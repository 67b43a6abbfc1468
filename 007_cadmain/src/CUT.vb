' Shows the saved cut entries three to a page, lets the user pick one with a red frame, marks it
' deleted or restores it, and saves the list to CUTV.TXT. Load reads the file into CUT_VR, where
' row 0's flg holds the entry count and rows 1 to count hold flg, PASS, width and height. Closing
' the form writes those same rows back. red_no passes the picked entry number from RED_SET to the
' delete button, and V1 sets which page of three entries the slot controls show.
Option Strict Off
Option Explicit On
Imports DataSetLibrary.FilePackage.FileLyoutModule
Imports Common.Vb6Enum_MODULE
Imports Common.Structures_MODULE
Imports Common.FileUtility
Imports Common.PathUtility
Imports Common.UpgradeUtility
Imports Common.ReDim_UTILITY

Friend Class CUT
	Inherits Common.HasPanelGraphics
	
	''' <summary>
	''' Load sets this to 0 and the first Activated event sets it to 1.
	''' </summary>
	Dim ACTV_SW As Short
	''' <summary>
	''' Number of the picked entry, counted from 1; 0 means nothing is picked.
	''' </summary>
	Dim red_no As Short
    ''' <summary>
    ''' Index 0 records whether any stacker refers to the picked entry, and indexes 1 to 8 record it
    ''' for each stacker.
    ''' </summary>
    Dim REF_SW(8) As Short
    '-------------------------------------------------
    '    赤枠設定
    '-------------------------------------------------
    Sub RED_SET(ByRef Index As Short)
        Dim mno As Short
        ' The frame is hidden first, so a click on an empty slot also clears the frame.
        RWAKU.Visible = False

        ' Turns the page and slot into an entry number, e.g. page 2, slot 1 gives 2*3+1+1 = 8.
        mno = V1.Value * 3 + Index + 1

        ' Slots past the last entry in CUT_VR(0).flg are ignored.
        If mno > CUT_VR(0).flg Then Exit Sub
        ' Clicking the picked entry again unpicks it.
        If red_no = mno Then
            red_no = 0
            REDNO.Text = "-"
            CMD_DEL.Enabled = False
            '"感光デー指令更新"
            work_dw.hako.Visible = False
        Else
            RWAKU.Visible = False

            ' The frame is 2 pixels larger than the slot on each side.
            RWAKU.Top = BASE(Index).Top - 2
            RWAKU.Left = BASE(Index).Left - 2


            RWAKU.Width = BASE(Index).Width + 4
            RWAKU.Height = BASE(Index).Height + 4

            RWAKU.Visible = True
            red_no = mno
            REDNO.Text = CStr(mno)
            ' The button caption depends on whether the entry is active (flg 0) or already marked
            ' deleted.
            If CUT_VR(mno).flg = 0 Then
                CMD_DEL.Text = ResourcesGetString(3674)
            Else
                CMD_DEL.Text = ResourcesGetString(4632)
            End If
            CMD_DEL.Enabled = True
        End If
    End Sub

    Private Sub BASE_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BASE.Click
        ' The image and the base slot share RED_SET, so a click on either picks the same entry.
        Dim Index As Short = BASE.GetIndex(eventSender)
        RED_SET(Index)
    End Sub
    '------------------------------------------------------------------
    '   CUT全削除
    '------------------------------------------------------------------
    Private Sub CMD_ALL_DEL_Click()
        Dim i As Short
        Dim RIT As Object
        ' With no entries there is nothing to clear.
        If CUT_VR(0).flg = 0 Then Exit Sub
        RIT = MsgBox(ResourcesGetString(5280), MsgBoxStyle.YesNo, ResourcesGetString(3312))
        ' 7 is the No answer of MsgBox.
        If RIT = 7 Then Exit Sub
        For i = 0 To 2
            COMN(i).Visible = False
            IM(i).Visible = False
            HS(i).Visible = False
            VS(i).Visible = False
        Next i
        V1.Visible = False
        ' CUT_VR is resized and every file in the cut folder is cleared, which removes the entries
        ' shown in the slots that were just hidden.
        DoReDim(CUT_VR, 2, False)
        DirectoryClear(SYS_DIR & "cut\", "*.*")
        red_no = 0
        REDNO.Text = "-"
        CMD_DEL.Enabled = False
    End Sub

    '-------------------------------------------------
    '    閉じる
    '-------------------------------------------------
    Private Sub CMD_CANN_ClickEvent(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CMD_CANN.Click
        ' Marks this mini window hidden before the form closes.
        mini_win_ON(34) = ShowStatus.Hide
        Me.Close()
    End Sub

    Private Sub CMD_DEL_ClickEvent(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CMD_DEL.Click
        Dim i, j, RIT As Short


        ' The button only acts on a picked entry.
        If red_no = 0 Then Exit Sub
        If CUT_VR(red_no).flg = 0 Then
            For i = 0 To 8
                REF_SW(i) = 0
            Next

            ' Looks for the picked entry in each of the 12 positions of stackers 1 to 8. A match
            ' on a stacker ends that stacker's search and chooses the warning message.
            For i = 1 To 8
                For j = 0 To 11
                    If CUT_MG(i, j).rno = red_no Then
                        REF_SW(i) = 1     ' スタッカー台格納数有
                        REF_SW(0) = 1     ' 格納数有
                        Exit For
                    End If
                Next
            Next


            'カット削除
            If REF_SW(0) = 1 Then
                RIT = CShort(MsgBox(ResourcesGetString(6107) & CStr(red_no) & ResourcesGetString(1251), MsgBoxStyle.YesNo, ResourcesGetString(3723)))
            Else
                RIT = CShort(MsgBox(ResourcesGetString(6107) & CStr(red_no) & ResourcesGetString(1250), MsgBoxStyle.YesNo, ResourcesGetString(3723)))
            End If

            ' On No, the entry and the picked state stay as they are.
            If RIT = 7 Then Exit Sub


            ' Marking flg 1 keeps the row, so it can be restored and is still written out on
            ' close. The page and slot follow from the entry number, e.g. red_no 5 gives page
            ' Int(4/3)=1 and slot 5-3-1=1.
            CUT_VR(red_no).flg = 1
            'カットピクチャ表示
            j = Int((red_no - 1) / 3)
            i = red_no - j * 3 - 1
            ' The slot is only redrawn if the entry is on the page shown now.
            If j = V1.Value Then
                COMN(i).Text = " No" & CStr(red_no) & ResourcesGetString(268)
                IM(i).Visible = False
                HS(i).Visible = False
                VS(i).Visible = False
            End If
        Else
            ' An entry with a nonzero flg gets a restore prompt, goes back to 0 and is redrawn in
            ' its slot.
            RIT = CShort(MsgBox(ResourcesGetString(3681) & CStr(red_no) & ResourcesGetString(1259), MsgBoxStyle.YesNo, ResourcesGetString(4640)))
            If RIT = 7 Then Exit Sub
            CUT_VR(red_no).flg = 0
            CUT_W_DISP(red_no)
        End If
        ' Both branches end with nothing picked, because the entry's state has changed.
        red_no = 0
        RWAKU.Visible = False
        REDNO.Text = "-"
        CMD_DEL.Enabled = False
        '"感光デー指令更新"
        work_dw.hako.Visible = False
    End Sub

    Private Sub CUT_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Activated
        If ACTV_SW = 0 Then ACTV_SW = 1
    End Sub

    Private Sub CUT_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        ' Dividing KeyData by &H10000 keeps the modifier bits of the Keys enum, so Shift, Ctrl and
        ' Alt give 1, 2 and 4.
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        key_in_proc(KeyCode, Shift)
    End Sub

    Private Sub CUT_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        CUT_InitString()

        Dim Start_Rno As Short
        Dim file As String
        Dim rno As Short
        Dim rd As System.IO.StreamReader
        Dim max_vs As Short
        Dim ddd() As String
        SetCharset(Me)
        ' Lines the right edge up with MIRACLE_1. The top is set to twice the screen width, which
        ' puts the form far outside the visible area.
        Me.Left = CInt(MIRACLE_1.Left + MIRACLE_1.Width - Me.Width - 3 * p_twip)
        Me.Top = System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width * 2

        IM(0).Top = 0
        IM(0).Left = 0
        IM(0).Width = BASE(0).Width
        IM(0).Height = BASE(0).Height

        file = SYS_DIR & "CUT\CUTV.TXT"
        ' Row 0 starts with a count of 0, so an empty file leaves no entries.
        DoReDim(CUT_VR, 0, False)
        CUT_VR(0).flg = 0
        rno = 0


        red_no = 0

        ' A missing file is created empty, so the reader below can always open it.
        If GetFileExists(file) = False Then
            ' Cut が存在しない場合「CUT」フォルダを作成する
            CreateDirectory(SYS_DIR & "CUT")
            ReportWriter(file, "")
        End If
        rd = New System.IO.StreamReader(file, Encode)
        Do While (rd.Peek <> -1)
            Dim line As String
            line = rd.ReadLine
            Dim s(0) As Char : s(0) = ","c
            ddd = line.Split(s)
            ' Lines with fewer than two fields are skipped and do not use up a row number. Empty
            ' number fields become 0.
            If ddd.Count > 1 Then
                If ddd(0) = "" Then
                    CUT_VR(rno).flg = 0
                Else
                    CUT_VR(rno).flg = CShort(ddd(0))
                End If

                CUT_VR(rno).PASS = ddd(1)

                If ddd(2) = "" Then
                    CUT_VR(rno).width = 0
                Else
                    CUT_VR(rno).width = CShort(ddd(2))
                End If
                If ddd(3) = "" Then
                    CUT_VR(rno).height = 0
                Else
                    CUT_VR(rno).height = CShort(ddd(3))
                End If

                ' Once the header row is read, CUT_VR is resized from its count plus 2, before any
                ' entry rows are stored.
                If rno = 0 Then
                    DoReDim(True, CUT_VR, CUT_VR(0).flg + 2)
                End If
                rno = rno + 1
            End If
        Loop
        rd.Close()
        rd.Dispose()

        ' Counts the extra pages, e.g. 7 entries give Int(6/3)=2, 3 entries give 0, and 0 entries
        ' give Int(-1/3)=-1. Only a positive result shows V1.
        max_vs = Int((CUT_VR(0).flg - 1) / 3)
        If max_vs > 0 Then
            ' A ScrollBar value can only reach Maximum minus LargeChange plus 1, so LargeChange-1
            ' is added to let V1 reach max_vs.
            V1.Maximum = max_vs + V1.LargeChange - 1
            V1.Value = 0
            V1.Visible = True
        Else
            V1.Visible = False
        End If

        Start_Rno = 1
        ' Fills the first page, starting with entry 1.
        CUT_W_DISP(Start_Rno)

        red_no = 0
        mini_win_ON(26) = ShowStatus.Show
        RWAKU.Visible = False

        ACTV_SW = 0

        mini_win_ON(34) = ShowStatus.Show

    End Sub

    Private Sub CUT_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Dim rno As Integer
        Dim file As String
        Dim wd As ReportOut

        file = SYS_DIR & "CUT\CUTV.TXT"
        ' Rewrites the file from the start with the header row and rows 1 to count, including rows
        ' marked deleted.
        FileDelete(file)
        wd = New ReportOut(file, False)
        For rno = 0 To CUT_VR(0).flg
            wd.WriteLine(Join(New String(3) {CStr(CUT_VR(rno).flg), CUT_VR(rno).PASS, CStr(CUT_VR(rno).width), CStr(CUT_VR(rno).height)}, ","))
        Next
        wd.Close()

        mini_win_ON(26) = ShowStatus.Hide
        SetMousePointer(System.Windows.Forms.Cursors.Default)
        work_dw.hako.Visible = False
        MENU_LOCK_OFF()

        ' Restores the main drawing area's user scale, with MY2 as the top edge and MY1 as the
        ' bottom.
        work_dw.P1Graphics.Scale(MX1, MY2, MX2, MY1, Vb6ScaleMode.vbUser)

    End Sub

    Private Sub HS_Change(ByRef Index As Short, ByVal newScrollValue As Integer)
        ' Moving the image left by the scroll value pans it inside its slot.
        IM(Index).Left = -HS(Index).Value
    End Sub

    Private Sub IM_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles IM.Click
        Dim Index As Short = IM.GetIndex(eventSender)
        RED_SET(Index)
    End Sub
    Private Sub V1_Change(ByVal newScrollValue As Integer)
        ' Turns the page into its first entry, e.g. page 2 gives entry 7.
        Dim r As Short = (newScrollValue * 3) + 1
        CUT_W_DISP(r)
    End Sub
    Private Sub VS_Change(ByRef Index As Short, ByVal newScrollValue As Integer)
        ' Moving the image up by the scroll value pans it vertically.
        IM(Index).Top = -VS(Index).Value
    End Sub

    Private Sub CUT_InitString()
        ' Errors are skipped, so a failing resource lookup does not stop the form from loading.
        On Error Resume Next

        Me.Text = ResourcesGetString(1756)
        CMD_DEL.Text = ResourcesGetString(3674)
        CMD_CANN.Text = ResourcesGetString(6511)
        Label1.Item(0).Text = ResourcesGetString(6116)
    End Sub

    Private Sub HS_Scroll(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.ScrollEventArgs) Handles HS.Scroll
        Dim index As Short = HS.GetIndex(eventSender)
        With eventArgs
            ' Only EndScroll is handled, so the pan or page change is applied when the user
            ' releases the scrollbar.
            Select Case .Type
                Case System.Windows.Forms.ScrollEventType.EndScroll
                    HS_Change(index, .NewValue)
            End Select
        End With
    End Sub

    Private Sub V1_Scroll(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.ScrollEventArgs) Handles V1.Scroll
        With eventArgs
            Select Case .Type
                Case System.Windows.Forms.ScrollEventType.EndScroll
                    V1_Change(.NewValue)
            End Select
        End With
    End Sub

    Private Sub VS_Scroll(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.ScrollEventArgs) Handles VS.Scroll
        Dim index As Short = VS.GetIndex(eventSender)
        With eventArgs
            Select Case .Type
                Case System.Windows.Forms.ScrollEventType.EndScroll
                    VS_Change(index, .NewValue)
            End Select
        End With
    End Sub
End Class
