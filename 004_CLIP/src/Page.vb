' Lets the user reorder, remove and restore pages shown as thumbnails, then writes the result back
' to the page files and ALL_CUT_DATA. Each picture box stays tied to one original page for the
' life of the form. BOX maps a display slot 1..GAMEN_NO_MAX to a box index, and FLG marks each
' slot kept (1) or removed (0). A click stores the selected box in IND and its slot in i1; in
' exchange mode a second click fills IND2 and i2. The command buttons change FLG or BOX, Timer2
' animates an exchange while CNT counts ticks, and UNLOAD_PROC renumbers the kept pages in slot
' order before the form closes.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports Common
Imports Common.PathUtility
Imports Common.FileUtility
Imports Common.UpgradeUtility
Partial Public Class Page
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Boxes indexed by original page number minus one; a box moves on screen but keeps its page.
    ''' </summary>
    Dim PP() As PictureBox
    Dim first_sw As Short
    Dim back_text As String
    ''' <summary>
    ''' Slots 1..8 hold 1 for kept and 0 for removed; FLG(0) holds the page count that CMD_FLG_SET
    ''' loops over.
    ''' </summary>
    Dim FLG(8) As Short
    ''' <summary>
    ''' Slot-to-box map: BOX(slot) is the index of the box shown in that slot, so original page
    ''' number = BOX(slot) + 1.
    ''' </summary>
    Dim BOX(8) As Short
    Dim DEL_CNT As Short
    ''' <summary>
    ''' Counts of kept (OK) and removed (NO) slots, refilled by each CMD_FLG_SET call.
    ''' </summary>
    Dim OK As Short
    Dim NO As Short
    ''' <summary>
    ''' Last command pressed, 0 to 5; 2 means the next click picks the second box of an exchange,
    ''' and Timer1 uses it to choose which button to recolour.
    ''' </summary>
    Dim MODE As Short
    Dim PW, PH As Single
    ''' <summary>
    ''' IND/IND2 are selected box indexes (-1 for none), i1/i2 their slots, WW the per-tick move of
    ''' an exchange, and CNT its tick count (-1 when idle).
    ''' </summary>
    Dim IND, IND2, WW, CNT, i1, i2 As Short
    Dim W, H As Short

    Private Sub ControlsInitialize()
        ReDim PP(7)
        PP(0) = _PP_0 'A PictureBox array from the control.
        PP(1) = _PP_1 'A PictureBox array from the control.
        PP(2) = _PP_2 'A PictureBox array from the control.
        PP(3) = _PP_3 'A PictureBox array from the control.
        PP(4) = _PP_4 'A PictureBox array from the control.
        PP(5) = _PP_5 'A PictureBox array from the control.
        PP(6) = _PP_6 'A PictureBox array from the control.
        PP(7) = _PP_7 'A PictureBox array from the control.

        Dim i As Integer
        ' Every designer box gets the same handler; PP_Click works out which one was clicked from
        ' the sender and PP.
        For i = 0 To 7
            If Not PP(i) Is Nothing Then
                AddHandler PP(i).Click, AddressOf PP_Click
            End If
        Next i
    End Sub

    Private Sub PP_Click(ByVal sender As System.Object, ByVal eventArgs As System.EventArgs)
        Dim Index As Integer = CollectionUtility.GetSelectedIndex(sender, PP)
        Dim j, k As Short
        Dim wpos, p_pos As Integer

        ' Clicks are ignored while an exchange animation runs.
        If CNT >= 0 Then Exit Sub
        ' Boxes past the page count hold no page.
        If Index >= GAMEN_NO_MAX Then Exit Sub
        If MODE = 2 And IND >= 0 And IND2 = -1 Then
            MK2.Left = PP(Index).Left - 1
            MK2.Visible = True
            IND2 = Index
            For j = 1 To GAMEN_NO_MAX
                If IND2 = BOX(j) Then
                    i2 = j
                    Exit For
                End If
            Next j
        Else
            ' First selection, outside exchange mode or before any box is chosen: move MK over the
            ' box and find the slot now showing it.
            MK.Left = PP(Index).Left - 1
            MK.Visible = True
            IND = Index
            For j = 1 To GAMEN_NO_MAX
                If IND = BOX(j) Then
                    i1 = j
                    Exit For
                End If
            Next j
            Exit Sub
        End If

        ' An exchange involving a removed slot is dropped, and exchange mode ends without moving
        ' anything.
        If FLG(i1) = 0 Or FLG(i2) = 0 Then
            IND2 = -1
            MK2.Visible = False
            MODE = 0
            CMD_2.ForeColor = System.Drawing.ColorTranslator.FromOle(&HFF0000)
            Exit Sub
        End If
        ' Swapping the BOX entries is what reorders the pages; UNLOAD_PROC later reads slots in
        ' this new order.
        k = BOX(i1)
        BOX(i1) = BOX(i2)
        BOX(i2) = k
        FLG(i1) = 1
        FLG(i2) = 1
        UPDATE_sw = 1
        wpos = PP(IND).Left
        p_pos = PP(IND2).Left
        ' Each of the 8 animation ticks moves both boxes by WW; for example, lefts of 10 and 170
        ' give WW = 20, so each box travels 160. The Double quotient is rounded into the Short.
        WW = (p_pos - wpos) / 8
        ' CNT = 0 blocks further input until Timer2 sets it back to -1.
        CNT = 0

        Timer2.Enabled = True
    End Sub

    Private Sub ClearPP(ByVal Index As Integer)
        If PP(Index).Image Is Nothing = False Then
            PP(Index).Image.Dispose()
            PP(Index).Image = Nothing
        End If
    End Sub
    ''' <summary>
    ''' Commits the edits in two passes so that renumbered files never overwrite each other. Pass 1
    ''' moves each kept page's files from the 1091 name with its old number to the 1090 name with
    ''' its new number, and its TEMP image to Q&lt;new&gt;; removed pages' files are deleted. Pass 2
    ''' renames the 1090 and Q files back. Example: slots showing pages 2,1 with page 3 removed: 2→1
    ''' and 1→2 go through the 1090 and Q names, page 3 is deleted, and GAMEN_NO_MAX becomes 2.
    ''' </summary>
    Sub UNLOAD_PROC()
        Dim pp_no(8) As Short
        Dim mg(8, 9) As CutPanel
        ' These locals hide the fields of the same names, so the selection slots are not read
        ' here.
        Dim i1, i2, i3 As Short
        Dim PP1, PP2 As String
        Dim old_no As Short

        Me.Visible = False
        System.Windows.Forms.Application.DoEvents()
        ' Nothing was changed, so files and cut data are left as they are.
        If UPDATE_sw = 0 Then
            Me.Close()
            Exit Sub
        End If
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        i2 = 0
        For i1 = 1 To GAMEN_NO_MAX
            If FLG(i1) = 1 Then
                ' Cut data rows are buffered in mg by new number, because ALL_CUT_DATA is read by
                ' old number within this same loop.
                old_no = BOX(i1) + 1
                i2 += 1
                For i3 = 0 To 9
                    wCUT_MG = ALL_CUT_DATA(old_no, i3)
                    mg(i2, i3) = wCUT_MG
                Next
                PP1 = POST_DIR & ResourcesGetString(1091) & old_no & ".bmp"
                PP2 = POST_DIR & ResourcesGetString(1090) & i2 & ".bmp"
                Rename(PP1, PP2)
                PP1 = POST_DIR & ResourcesGetString(1091) & old_no & ".LAY"
                PP2 = POST_DIR & ResourcesGetString(1090) & i2 & ".LAY"
                Rename(PP1, PP2)
                PP1 = TEMP_DIR & "P1-" & old_no & ".bmp"
                PP2 = TEMP_DIR & "Q" & i2 & ".bmp"
                pp_no(i2) = 0
                ' With no TEMP image, the Q file is made from the page's POST bitmap, so pass 2
                ' always has a Q file to move back.
                If GetFileExists(PP1) = True Then
                    Rename(PP1, PP2)
                Else
                    PP1 = POST_DIR & ResourcesGetString(1090) & i2 & ".bmp"
                    FileCopy(PP1, PP2)
                End If
            Else
                old_no = BOX(i1) + 1
                PP1 = POST_DIR & ResourcesGetString(1091) & old_no & ".bmp"
                FileDelete(PP1)
                PP1 = POST_DIR & ResourcesGetString(1091) & old_no & ".LAY"
                FileDelete(PP1)
                PP1 = TEMP_DIR & "P1-" & old_no & ".bmp"
                If GetFileExists(PP1) = True Then
                    FileDelete(PP1)
                End If
            End If
        Next i1
        GAMEN_NO_MAX = i2
        ' Every page was removed, so there is nothing to renumber or select.
        If i2 = 0 Then
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
            Me.Close()
            Exit Sub
        End If
        CUT_MG_INIT()
        For i1 = 1 To GAMEN_NO_MAX
            For i3 = 0 To 9
                wCUT_MG = mg(i1, i3)
                ALL_CUT_DATA(i1, i3) = wCUT_MG
            Next
            PP1 = POST_DIR & ResourcesGetString(1090) & i1 & ".bmp"
            PP2 = POST_DIR & ResourcesGetString(1091) & i1 & ".bmp"
            Rename(PP1, PP2)
            If pp_no(i1) = 0 Then
                PP1 = TEMP_DIR & "Q" & i1 & ".bmp"
                PP2 = TEMP_DIR & "P1-" & i1 & ".bmp"
                If GetFileExists(PP1) = True Then
                    Rename(PP1, PP2)
                End If
            End If
            PP1 = POST_DIR & ResourcesGetString(1090) & i1 & ".LAY"
            PP2 = POST_DIR & ResourcesGetString(1091) & i1 & ".LAY"
            Rename(PP1, PP2)
        Next i1

        ' Only select-page keeps the page number computed in CMD_3_ClickEvent; every other path
        ' shows page 1, clamped to the new count.
        If MODE <> 3 Then GAMEN_NO = 1
        If GAMEN_NO > GAMEN_NO_MAX Then
            GAMEN_NO = GAMEN_NO_MAX
        End If
        ' Menu entries past the new page count are hidden, and only the current page is checked.
        For i1 = 1 To 8
            CLIP.mn_LoadList(i1).Checked = False
            CLIP.mn_MoniterList(i1).Checked = False
            If i1 > GAMEN_NO_MAX Then
                CLIP.mn_LoadList(i1).Visible = False
                CLIP.mn_MoniterList(i1).Visible = False
            End If
        Next i1
        CLIP.mn_LoadList(GAMEN_NO).Checked = True
        CLIP.mn_MoniterList(GAMEN_NO).Checked = True

        ' Input mode is offered only while fewer than 8 pages exist, the number of boxes here.
        If GAMEN_NO_MAX >= 8 Then
            CLIP._Menu_InputMode.Enabled = False
        Else
            CLIP._Menu_InputMode.Enabled = True
        End If
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        Me.Close()
    End Sub

    Private Sub CMD_0_ClickEvent(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CMD_0.Click
        If CNT >= 0 Or IND = -1 Then Exit Sub
        ' While an exchange has a second box chosen, any command only cancels that choice.
        If MODE = 2 And IND2 > 0 Then
            IND2 = -1
            MK2.Visible = False
            Exit Sub
        End If
        MODE = 0
        CMD_0.ForeColor = System.Drawing.ColorTranslator.FromOle(&HFF&)
        ' Marks the slot removed and blanks its box; Timer1 then restores the button colour and
        ' refreshes which buttons are enabled.
        If FLG(i1) = 1 Then
            FLG(i1) = 0
            PP_IMGSet(IND)
            UPDATE_sw = 1
            Timer1.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Shows a removed page: the image is released, the box is painted white through a temporary
    ''' Graphics, and it gets a sunken border.
    ''' </summary>
    Private Sub PP_IMGSet(ByVal index As Short)
        PP(index).Image.Dispose()
        PP(index).Image = Nothing
        Dim g As Graphics = PP(index).CreateGraphics()
        g.Clear(Color.White)
        g.Dispose()
        PP(index).BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
    End Sub

    Private Sub CMD_1_ClickEvent(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CMD_1.Click
        If CNT >= 0 Or IND = -1 Then Exit Sub
        If MODE = 2 And IND2 > 0 Then
            IND2 = -1
            MK2.Visible = False
            Exit Sub
        End If
        MODE = 1
        CMD_1.ForeColor = System.Drawing.ColorTranslator.FromOle(&HFF&)
        ' Restoring reloads the page's bitmap into its box and puts back the flat border.
        If FLG(i1) = 0 Then
            FLG(i1) = 1
            PP(IND).BorderStyle = System.Windows.Forms.BorderStyle.None
            PP_BVSet(IND, 0)
            Load_Bmp(IND)
            UPDATE_sw = 1
            Timer1.Enabled = True
        End If
    End Sub

    Private Sub CMD_2_ClickEvent(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CMD_2.Click
        If CNT >= 0 Then Exit Sub
        If MODE = 2 And IND2 > 0 Then
            IND2 = -1
            MK2.Visible = False
            Exit Sub
        End If
        MODE = 2
        CMD_2.ForeColor = System.Drawing.ColorTranslator.FromOle(&HFF&)
    End Sub


    ''' <summary>
    ''' Selecting a kept page commits at once; GAMEN_NO becomes its position among the kept slots.
    ''' For example, FLG 1,0,1 with i1 = 3 gives GAMEN_NO = 2.
    ''' </summary>
    Private Sub CMD_3_ClickEvent(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CMD_3.Click
        Dim j As Short
        If CNT >= 0 Or IND = -1 Then Exit Sub
        If MODE = 2 And IND2 > 0 Then
            IND2 = -1
            MK2.Visible = False
            Exit Sub
        End If
        MODE = 3
        CMD_3.ForeColor = System.Drawing.ColorTranslator.FromOle(&HFF&)
        If FLG(i1) = 1 Then
            UPDATE_sw = 1
            GAMEN_NO = 0
            For j = 1 To i1
                If FLG(j) = 1 Then GAMEN_NO += 1
            Next j
            UNLOAD_PROC()
        Else
            ' A removed page cannot be selected; the button only flashes and is restored by
            ' Timer1.
            Timer1.Enabled = True
        End If
    End Sub

    Private Sub CMD_4_ClickEvent(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CMD_4.Click
        If CNT >= 0 Then Exit Sub
        If MODE = 2 And IND2 > 0 Then
            IND2 = -1
            MK2.Visible = False
            Exit Sub
        End If
        MODE = 4
        CMD_4.ForeColor = System.Drawing.ColorTranslator.FromOle(&HFF&)
        ' Closes without UNLOAD_PROC, so no files are renamed and ALL_CUT_DATA is not rewritten.
        Me.Close()
    End Sub

    Private Sub CMD_5_ClickEvent(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CMD_5.Click
        ' While a swap still moves (CNT >= 0), OK closes at once and keeps the swap.
        If MODE = 2 And IND2 > 0 And CNT < 0 Then
            IND2 = -1
            MK2.Visible = False
            Exit Sub
        End If
        MODE = 5
        CMD_5.ForeColor = System.Drawing.ColorTranslator.FromOle(&HFF&)
        UNLOAD_PROC()
    End Sub

    Private Sub Load_Bmp(ByVal Index As Integer)
        Dim i As Integer
        Dim tmp As String
        Dim GR1 As System.Drawing.Graphics
        Dim a_flg As Short
        Dim GAZO As Bitmap
        Dim GAZO2 As Bitmap
        ' Box index 0 is page 1. A non-empty TEMP image is preferred; otherwise the POST bitmap is
        ' used.
        i = Index + 1
        tmp = TEMP_DIR & "P1-" & i & ".bmp"
        a_flg = 1
        If GetFileExists(tmp) = False Then
            a_flg = 0
        Else
            If FileLen(tmp) = 0 Then a_flg = 0
        End If
        If a_flg = 0 Then
            tmp = POST_DIR & ResourcesGetString(1091) & i & ".bmp"
        End If

        ' The box is cleared first, so it stays blank when neither file exists.
        ClearPP(Index)
        If GetFileExists(tmp) = False Then
            Exit Sub
        End If
        GAZO = New Bitmap(tmp)

        ' The bitmap is scaled to the box size and then copied, so the file bitmaps can be
        ' disposed right away.
        GAZO2 = New Bitmap(PP(Index).Width, PP(Index).Height)
        GR1 = System.Drawing.Graphics.FromImage(GAZO2)
        GR1.DrawImage(GAZO, 0, 0, PP(Index).Width, PP(Index).Height)
        If PP(Index).Image Is Nothing = False Then
            PP(Index).Image.Dispose()
            PP(Index).Image = Nothing
        End If
        PP(Index).Image = CopyBitmap(GAZO2, New Rectangle(0, 0, GAZO2.Width, GAZO2.Height))
        GAZO2.Dispose()
        GAZO.Dispose()
        GR1.Dispose()
    End Sub

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' With no pages there is nothing to edit.
        If GAMEN_NO_MAX = 0 Then
            Me.Close()
            Exit Sub
        End If
        ControlsInitialize()

        Page_InitString()
        DEL_CNT = 0
        ' The count is stored in FLG(0) because CMD_FLG_SET loops over FLG(1..FLG(0)).
        FLG(0) = GAMEN_NO_MAX
        ' IND = -1 keeps delete, restore and select disabled until a box is clicked; CNT = -1
        ' means no animation.
        IND = -1
        IND2 = -1
        CNT = -1
        PW = PP(0).Width
        PH = PP(0).Height
        MK.Top = PP(0).Top - 1
        MK2.Top = PP(0).Top - 1
        If GAMEN_NO > 0 Then
            MK.Left = PP(GAMEN_NO - 1).Top - 1
        Else
            MK.Left = PP(GAMEN_NO - 1).Top - 1
        End If
        MK.Visible = False
        MK.Width = PW + 2
        MK.Height = PH + 2
        MK2.Width = PW + 2
        MK2.Height = PH + 2
        ' The starting slot is the page currently shown, which matches the initial identity
        ' mapping in BOX.
        i1 = GAMEN_NO
        UPDATE_sw = 0


        Me.Top = (Screen.PrimaryScreen.Bounds.Height - Me.Height) / 2
        Me.Left = (Screen.PrimaryScreen.Bounds.Width - Me.Width) / 2
        System.Windows.Forms.Application.DoEvents()
        Dim i As Integer
        For i = 0 To 7
            PP(i).Image = Nothing
        Next i
        Me.Visible = True
        ' Every slot starts kept and mapped to the box of the same page; DoEvents lets each
        ' thumbnail paint as it loads.
        For i = 0 To GAMEN_NO_MAX - 1
            FLG(i + 1) = 1
            BOX(i + 1) = i
            PP_BVSet(i, 1)
            Load_Bmp(i)
            System.Windows.Forms.Application.DoEvents()
        Next i
        CMD_FLG_SET()
        ' Flag entry 10 is set while this form is open and cleared when it closes.
        mini_win_ON(10) = 1
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub

    Private Sub PAGE_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        OPE_LOCK(True)
        mini_win_ON(10) = 0
        CLIP._ssl_Name.Text = "      "
        CLIP._ssl_Help.Text = "   "
        M_MODE = MENU_MODE.None
        CMD_IND = -1
        CURS_SW = 0
        ' The chosen page (select-page) or else the first page is shown, only if any pages remain.
        If GAMEN_NO_MAX > 0 Then
            Load_Image(1, IIf(MODE = 3, GAMEN_NO, 1))
        End If
        CLIP.ToolItem_Select(-1)
    End Sub

    ''' <summary>
    ''' A flag of 1 also shows the box; any other flag only resets the border.
    ''' </summary>
    Private Sub PP_BVSet(ByVal i As Short, ByVal flag As Short)
        PP(i).BorderStyle = System.Windows.Forms.BorderStyle.None
        If flag = 1 Then
            PP(i).Visible = True
        End If
    End Sub

    Private Sub Page_InitString()
        Me.Text = ResourcesGetString(2466)
        CMD_0.Text = ResourcesGetString(2465)
        CMD_1.Text = ResourcesGetString(3710)
        CMD_2.Text = ResourcesGetString(2464)
        CMD_3.Text = ResourcesGetString(2468)
        CMD_4.Text = ResourcesGetString(1828)
        CMD_5.Text = ResourcesGetString(6511)
    End Sub

    ''' <summary>
    ''' Enabled rules: restore needs at least one removed page, delete and select need at least one
    ''' kept page, and exchange needs at least two. A kubun value of -1 converts to True and 0 to
    ''' False.
    ''' </summary>
    Sub CMD_FLG_SET()
        Dim kubun(3) As Short
        Dim i As Short
        OK = 0
        NO = 0
        For i = 1 To FLG(0)
            If FLG(i) = 1 Then
                OK += 1
            Else
                NO += 1
            End If
        Next i
        If NO > 0 Then
            kubun(1) = -1
        End If
        If OK = 0 Then
            kubun(0) = 0
            kubun(2) = 0
            kubun(3) = 0
        End If
        If OK = 1 Then
            kubun(0) = -1
            kubun(3) = -1
        End If
        If OK > 1 Then
            kubun(0) = -1
            kubun(2) = -1
            kubun(3) = -1
        End If

        ' Each Enabled property is set only when its value would change.
        If CMD_0.Enabled <> kubun(0) Then CMD_0.Enabled = kubun(0)
        If CMD_1.Enabled <> kubun(1) Then CMD_1.Enabled = kubun(1)
        If CMD_2.Enabled <> kubun(2) Then CMD_2.Enabled = kubun(2)
        If CMD_3.Enabled <> kubun(3) Then CMD_3.Enabled = kubun(3)
    End Sub

    ''' <summary>
    ''' Runs once per enable. It turns the pressed button from red (OLE &amp;HFF) back to blue (OLE
    ''' &amp;HFF0000) and then refreshes the enabled states.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Timer1.Tick
        Timer1.Enabled = False
        Select Case MODE
            Case 0
                CMD_0.ForeColor = System.Drawing.ColorTranslator.FromOle(&HFF0000)
            Case 1
                CMD_1.ForeColor = System.Drawing.ColorTranslator.FromOle(&HFF0000)
            Case 2
                CMD_2.ForeColor = System.Drawing.ColorTranslator.FromOle(&HFF0000)
            Case 3
                CMD_3.ForeColor = System.Drawing.ColorTranslator.FromOle(&HFF0000)
            Case 4
                CMD_4.ForeColor = System.Drawing.ColorTranslator.FromOle(&HFF0000)
            Case Else
                CMD_5.ForeColor = System.Drawing.ColorTranslator.FromOle(&HFF0000)
        End Select
        CMD_FLG_SET()
    End Sub


    ''' <summary>
    ''' Ticks 1 to 8 move the boxes; the 9th tick stops the timer and sets CNT to -1.
    ''' </summary>
    Private Sub Timer2_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Timer2.Tick
        CNT = CNT + 1
        If CNT > 8 Then
            Timer2.Enabled = False
            CNT = -1
            Exit Sub
        End If
        ' One box is raised and the other lowered on the first tick so they pass each other, and
        ' both return to 20 on the last tick.
        If CNT = 1 Then
            PP(IND).Top = 10
            PP(IND2).Top = 30
        End If
        If CNT = 8 Then
            PP(IND).Top = 20
            PP(IND2).Top = 20
        End If
        PP(IND).Left = PP(IND).Left + WW
        PP(IND2).Left = PP(IND2).Left - WW
        If CNT = 8 Then
            ' The box moved in under MK becomes the selection, which keeps IND matching slot i1
            ' after the swap.
            IND = IND2
            IND2 = -1
            MK2.Visible = False
            MODE = 0
            CMD_2.ForeColor = System.Drawing.ColorTranslator.FromOle(&HFF0000)
            UPDATE_sw = 1
        End If
    End Sub

End Class
