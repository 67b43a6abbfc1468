' Dialog for placing a point on the active layout: CMD_GO turns the offsets typed into the zh text
' boxes into board coordinates. Depending on MENU_code, it then moves the reference point of index
' entry 0, draws a point, or runs D_CODE_CHANG to swap selected data from one D code to another.
' The form also clears ranges of TF_DT entries and drives the TORI parts-import panel, which
' disables P_ID while it is shown. SetInitialFile copies master files into temporary working files
' and builds the CIX and CDT files. ACT_SOU_NO, D_code and ZEN_X/ZEN_Y are shared module state, so
' D_CODE_CHANG saves the first two and puts them back when it finishes.
Option Strict Off
Option Explicit On
Imports DataSetLibrary
Imports DataSetLibrary.FilePackage
Imports Common
Partial Friend Class ONE_P
	Inherits System.Windows.Forms.Form
	Friend WithEvents Part_IN As System.Windows.Forms.GroupBox
	Friend WithEvents Opt2_2 As System.Windows.Forms.RadioButton
	Friend WithEvents Opt2_1 As System.Windows.Forms.RadioButton
	Friend WithEvents Opt2_0 As System.Windows.Forms.RadioButton
	''' <summary>
	''' Below 2, CMD_GO reads zh(0)/zh(1) as offsets from the TF_IX(0) reference point. Otherwise it
	''' reads zh(2)/zh(3) as offsets from the last position held in ZEN_X/ZEN_Y.
	''' </summary>
	Dim Focus_Ind As Short
	''' <summary>
	''' D_CODE_CHANG selects with SEL_DCD set to FROMDCD, while D_code holds SELDCD during the move.
	''' </summary>
	Dim FROMDCD As Short
	Dim SELDCD As Short
	Dim F_PASS As Object
	''' <summary>
	''' Set to 1 when CMD_GET completes an import through either branch of index 0.
	''' </summary>
	Dim BUHIN_GET_SW As Short
	Public WithEvents Check1 As System.Windows.Forms.CheckBox
	Public WithEvents RAND As System.Windows.Forms.GroupBox
	Public WithEvents _CMD_GET_0 As System.Windows.Forms.Button
	Public WithEvents _CMD_GET_1 As System.Windows.Forms.Button
	Public WithEvents TORI As System.Windows.Forms.GroupBox
	Public WithEvents _CMD_OK_0 As System.Windows.Forms.Button
	Public WithEvents _CMD_OK_1 As System.Windows.Forms.Button
	Public WithEvents P_ID As System.Windows.Forms.GroupBox

	''' <summary>
	''' Handlers map a sender to its index by looking it up in these arrays through
	''' GetSelectedIndex, so the arrays must be filled before those events fire.
	''' </summary>
	Private Sub InitializeButtons()
		'UPGRADE_INFO (#0319) : 次の行は設計時にインスタンス化されたコントロールを参照します
		Me.CMD_GET(0) = _CMD_GET_0
		'UPGRADE_INFO (#0319) : 次の行は設計時にインスタンス化されたコントロールを参照します
		Me.CMD_GET(1) = _CMD_GET_1
		'UPGRADE_INFO (#0319) : 次の行は設計時にインスタンス化されたコントロールを参照します
		Me.CMD_OK(0) = _CMD_OK_0
		'UPGRADE_INFO (#0319) : 次の行は設計時にインスタンス化されたコントロールを参照します
		Me.CMD_OK(1) = _CMD_OK_1
		Me.Opt2(0) = Opt2_0
		Me.Opt2(1) = Opt2_1
		Me.Opt2(2) = Opt2_2
	End Sub

    ''' <summary>
    ''' Walks the file types in a fixed order, with FT as the state. Each label sets the master and
    ''' temp paths and jumps to 100 to copy; the Select at 300 then jumps to the next type: APT,
    ''' STK, PLY, PLC, then CIX. PLAY_N is set in PLY_ and reused by PLC_, so that order must hold.
    ''' </summary>
    Sub SetInitialFile(ByVal PNo As Short)
        Dim TP_F As String
        Dim TP_P As String
        Dim LEN_F As Long
        Dim BFI As BFIndex_MODULE.BFIndex
        Dim PLAY_N As String = ""
        Dim MA_DATS As New FileAccessor
        Dim FT As Integer
        Dim MA_F As String
        Dim MA_P As String

        On Error GoTo ER1

        MA_P = DD_Data_MODULE.MASTER_D_PASS & "Master."
        TP_P = PathUtility.TEMP_DIR & "TEMP."

        MA_F = MA_P & "APT"
        TP_F = TP_P & "APT"
        FT = 1
        GoTo 100

STK_:
        MA_F = MA_P & "STK"
        TP_F = TP_P & "STK"
        FT = 2
        GoTo 100

PLY_:
        PLAY_N = GetLayStr(PNo)
        MA_F = DD_Data_MODULE.MASTER_D_PASS & PLAY_N & ".PLY"
        TP_F = TP_P & "PLY"
        FT = 3
        GoTo 100

PLC_:
        MA_F = DD_Data_MODULE.MASTER_D_PASS & PLAY_N & ".PLC"
        TP_F = TP_P & "PLC"
        FT = 4
        GoTo 100

' CIX and CDT are not copied but built fresh. A one-entry index (IID 7, SP(0)=1) is saved first,
' then an emptied data file, and the CIX temp file is passed to SetCrypt.
CIX_:
        TP_F = TP_P & "CIX"
10:     FileUtility.FileDelete(TP_F)
        '******** コントロール　ポイントデーターセット ****************
        DataSet.ActiveBaseFile.Bfix.ReDimDatas(False, 1)
        BFI = BoadFileModule.BF_IX(0)
        BFI.IID = 7
        BFI.SP(0) = 1
        BFI.B_NO = 0
        BFI.EP(0) = 0
        DataSet.ActiveBaseFile.Bfix.SetAt(0, BFI)
        DataSet.ActiveBaseFile.Bfix.Save(TP_F)

        TP_F = TP_P & "CDT"
20:     FileUtility.FileDelete(TP_F)
        DataSet.ActiveBaseFile.Bfdt.ReDimDatas(False, 1)
        FileLyoutModule.DATA_BOARD_TYPE = BOARD_TYPE
        DataSet.ActiveBoardFile.Bfdt.Save(TP_F)
        EnCodeModule.SetCrypt(TP_P & "CIX", 0)
        Exit Sub

100:    LEN_F = FileLen(MA_F)
        ' If the master file is missing, FileLen raises an error. The handler sets LEN_F to 0 and
        ' resumes here, so the copy is skipped and any existing temp file stays in place.
        If LEN_F <> 0 Then
200:        FileUtility.FileDelete(TP_F)
            FileCopy(MA_F, TP_F)
        End If
300:    Select Case FT
            Case 1
                GoTo STK_
            Case 2
                GoTo PLY_
            Case 3
                GoTo PLC_
            Case 4
                GoTo CIX_
        End Select
' Errors on labels 10, 20 and 200 come from deleting temp files that may not exist, and are
' skipped. An error anywhere else ends the sub without handling the remaining files.
ER1:
        If Erl() = 10 Then
            Resume Next
        End If
        If Erl() = 20 Then
            Resume Next
        End If
        If Erl() = 100 Then
            LEN_F = 0
            Resume Next
        End If
        If Erl() = 200 Then
            Resume Next
        End If
    End Sub
    ''' <summary>
    ''' PNo 4 or more gives the number followed by string 4464; for example, 5 gives "5" plus that
    ''' string. PNo 1 gives string 5126. Any other value, including 0, 2, 3 and negatives, gives
    ''' string 2879.
    ''' </summary>
    Function GetLayStr(ByVal PNo As Integer) As String
        If PNo >= 4 Then
            GetLayStr = PNo & ResourcesGetString(4464)
        ElseIf PNo = 1 Then
            GetLayStr = ResourcesGetString(5126)
        Else
            GetLayStr = ResourcesGetString(2879)
        End If

    End Function
	Sub CUT_POINT()
		
	End Sub
	Sub D_CODE_CHANG()
		Dim tmpd As Short
		Dim tmps As Short
		
		Dim Wtfd As Short
		
		Dim KG1 As TFIndex
		Dim CMOVE_SOU As Short
		Dim CMOVE_SOU_NO As Short
		Dim CMOVE_SOU_X As Single
		Dim CMOVE_SOU_Y As Single
		
		' Both values are changed below and restored at the end on every path. SEL_MODE_SW is not
		' restored and stays 1.
		tmps = FileLyoutModule.ACT_SOU_NO
		tmpd = FileLyoutModule.D_code
		
		SEL_MODE_SW = 1
		
		System.Windows.Forms.Application.DoEvents()
		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
		
		Wtfd = FileLyoutModule.ACT_SOU_NO
		KG1 = BoadFileModule.TF_IX(Wtfd)
		' The swap runs on the active layer, only if its flg is 1 and its KASI is 0. Otherwise the
		' sub just restores the saved values.
		If ((KG1.flg = 1) And (BoadFileModule.TF_IX(Wtfd).KASI = 0)) Then
			Call DISP_SEL_INIT()
			FileLyoutModule.ACT_SOU_NO = Wtfd
			FileLyoutModule.D_code = SELDCD
			
			SEL_DCD = FROMDCD
			' The selection box spans the full layout extents.
			Call SET_SELECT_AREA(FileLyoutModule.X_MIN, FileLyoutModule.Y_MIN, FileLyoutModule.X_MAX, FileLyoutModule.Y_MAX)
			
			SEL_SP(0) = 0
			bid(0) = 0
			BB = 0
			Call SELECT_BOX_DATA_SET(SEL_ZUKEI_TYP, 0, 0)
			' SEL_SP(0) was cleared just above, so a positive value means the selection found
			' data.
			If (SEL_SP(0) > 0) Then
				
				SOU_SEL_CHK_SW = 1
				
				' Zero X and Y offsets are passed. CMOVE_SOU_NO starts as the active layer, and
				' whatever comes back is copied to ACT_SOU_NO until the restore below.
				CMOVE_SOU = 0
				CMOVE_SOU_NO = FileLyoutModule.ACT_SOU_NO
				CMOVE_SOU_X = 0
				CMOVE_SOU_Y = 0
				Call SELECT_DATA_MOVE_OR_COPY(CMOVE_SOU, CMOVE_SOU_NO, CMOVE_SOU_X, CMOVE_SOU_Y)
				FileLyoutModule.ACT_SOU_NO = CMOVE_SOU_NO
				SOU_SEL_CHK_SW = 0
				
			End If
		End If
		
		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
		
		FileLyoutModule.ACT_SOU_NO = tmps
		FileLyoutModule.D_code = tmpd
	End Sub
	''' <summary>
	''' Clears flg on each active TF_DT entry from SEL_SP(1) to SEL_EP(1). An IID 9 entry is not
	''' cleared; its R(0) becomes the next index, and the walk continues upward from there. Example:
	''' start 3, where entry 3 is IID 9 with R(0)=7, and entry 7 is a plain active entry; this
	''' clears 7, 8 and so on up to SEL_EP(1).
	''' </summary>
	Sub TFDT_DEL()
		Dim I As Single
		
		I = SEL_SP(1)
		
		' A negative start index means there is no selection.
		If I < 0 Then Exit Sub
		
ST_:    BoadFileModule.TFDT = BoadFileModule.TF_DT(I)
		If BoadFileModule.TFDT.flg = 1 Then
			If BoadFileModule.TFDT.IID = 9 Then
				I = BoadFileModule.TFDT.R(0)
				GoTo ST_
			Else
				DataSet.ActiveBoardFile.Tfdt.Setflg(I, 0)
			End If
		End If
		If I < SEL_EP(1) Then
			I = I + 1
			GoTo ST_
		End If
	End Sub
	''' <summary>
	''' Shows the import panel and enables GET0(0) only when the master file has content. If the
	''' file is missing, FileLen raises an error and the handler also leaves the option disabled.
	''' </summary>
	Private Sub BUHIN_GET_ClickEvent(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BUHIN_GET.Click
		Dim FA As String
		
		On Error GoTo ER1
		TORI.Left = 8
		TORI.Top = 45
		P_ID.Enabled = False
		TORI.Visible = True
		FA = DD_Data_MODULE.MASTER_F_PASS
10: 	If FileLen((FA)) = 0 Then
			GET0(0).Enabled = False
			Exit Sub
		End If
		GET0(0).Enabled = True
		Exit Sub
ER1:
		If Erl() = 10 Then
			GET0(0).Enabled = False
		End If
	End Sub
	
    Private Sub BUHIN_GET_KeyDownEvent(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles BUHIN_GET.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        ' Keys modifier flags sit above bit 16, so dividing by &H10000 gives 1 for Shift, 2 for
        ' Ctrl and 4 for Alt. For example, Ctrl+A (&H20041) gives 2.
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        key_in_proc(KeyCode, Shift)
    End Sub
	Private Sub CAN_CMD_ClickEvent(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CAN_CMD.Click
		Me.Close()
	End Sub
	
    Private Sub CAN_CMD_KeyDownEvent(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles CAN_CMD.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        key_in_proc(KeyCode, Shift)
    End Sub
	''' <summary>
	''' Checking is refused while both zh(8) and zh(9) are zero. Setting Unchecked re-raises this
	''' event, which runs the collapse branch. The expanded layout is 64 pixels taller (form height
	''' 231 versus 167).
	''' </summary>
	Private Sub Check1_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Check1.CheckStateChanged
		If Check1.CheckState = System.Windows.Forms.CheckState.Checked Then
			If Val(zh(8).Text) = 0 And Val(zh(9).Text) = 0 Then
				MSGBOXF(ResourcesGetString(2326), 0, ResourcesGetString(2325))
				Check1.CheckState = System.Windows.Forms.CheckState.Unchecked
			Else
				RAND.Height = 189
				CMD_GO.Top = 185
				CAN_CMD.Top = 185
				Me.Height = 231
			End If
		Else
			RAND.Height = 125
			CMD_GO.Top = 121
			CAN_CMD.Top = 121
			Me.Height = 167
		End If
		Exit Sub
		
	End Sub
    Private Sub Check1_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Check1.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        key_in_proc(KeyCode, Shift)
    End Sub
	''' <summary>
	''' Index 0 applies the import. With GET0(0) checked, it sets BH_READ_TYP to 0 and builds names
	''' from the master path. Otherwise it sets BH_READ_TYP from MENU_code, stores zh(11)+1 as the
	''' PNo of layer entry 0 and calls CMAIN_TO_PART. Index 1 only closes the panel.
	''' </summary>
	Private Sub CMD_GET_ClickEvent(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _CMD_GET_0.Click, _CMD_GET_1.Click
		Dim MS$
		Dim Index As Short = GetSelectedIndex(eventSender, CMD_GET)
        Dim Path$

		On Error GoTo ER1
		
		If Index = 0 Then
			If GET0(0).Checked = True Then
				BH_READ_TYP = 0
				Path = Mid(DD_Data_MODULE.MASTER_F_PASS, 1, Len(DD_Data_MODULE.MASTER_F_PASS) - 3)
				MS = F_PASS + Trim((zh(10).Text)) + "."
				TORI.Visible = False
                P_ID.Enabled = True
                BUHIN_GET_SW = 1
			Else
                If FileLyoutModule.MENU_code = 0 Then   'オリジナルラインの部品取りこみ
                    BH_READ_TYP = 1
                Else                                    'オリジナルポイントの部品取り込み
                    BH_READ_TYP = 2
                End If

                DataSet.ActiveBoardFile.PLayer.SetPNo(0, Val((zh(11).Text)) + 1)
                Call CMAIN_TO_PART(2)
                TORI.Visible = False
				P_ID.Enabled = True
				BUHIN_GET_SW = 1
			End If
		Else
			TORI.Visible = False
			P_ID.Enabled = True
		End If
        Exit Sub
ER1:
        ' Error 53 (file not found) is skipped. Any other error closes the panel, re-enables P_ID
        ' and shows the message.
        If Err.Number = 53 Then
            Resume Next
        End If
        TORI.Visible = False
        P_ID.Enabled = True
        MsgBox(Err.Description)
	End Sub
	
    Private Sub CMD_GET_KeyDownEvent(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles _CMD_GET_0.KeyDown, _CMD_GET_1.KeyDown
        Dim Index As Short = GetSelectedIndex(eventSender, CMD_GET)
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        key_in_proc(KeyCode, Shift)
    End Sub
	Private Sub CMD_GO_ClickEvent(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CMD_GO.Click
		Dim l_bx, l_by As Double
		Dim _title As String
		
		' Under MENU_code 33, this button runs the D code swap instead of placing a point.
		If FileLyoutModule.MENU_code = 33 Then
			Call D_CODE_CHANG()
			Exit Sub
		End If
		
		If mouse_move_lock_sw = 0 Then Exit Sub
		
        ' Example: zh(0)=10 with KGX=100 gives l_bx=110. In relative mode with ZEN_X=110, zh(2)=5
        ' gives 115.
        If Focus_Ind < 2 Then
            l_bx = Val((zh(0).Text)) + BoadFileModule.TF_IX(0).KGX
            l_by = Val((zh(1).Text)) + BoadFileModule.TF_IX(0).KGY
        Else
            l_bx = ZEN_X + Val((zh(2).Text))
            l_by = ZEN_Y + Val((zh(3).Text))
        End If
		
		' Points more than 1500 from the origin on either axis are ignored.
		If Math.Abs(l_bx) > 1500 Or Math.Abs(l_by) > 1500 Then
			Exit Sub
		End If
		
		work_dw.KOKO.Visible = True
		work_dw.KOKO.Left = CInt(l_bx + 8 * DOT1_SIZE)
		work_dw.KOKO.Top = CInt(l_by + 11 * DOT1_SIZE)
		x0 = l_bx
		y0 = l_by
		
		If FileLyoutModule.MENU_code = 40 Then
			' When a drag is pending, its circle at x0, y0 is drawn once more before both drag
			' flags are cleared.
			If DRAG_FF_SW = 1 Then
				CType(work_dw.P1Graphics, Vb6Graphics).Circle(x0, y0, dx, 16777215)
			End If
			DRAG_FF_SW = 0
			DRAG_FF_ZSW = 0
			CType(work_dw.P1Graphics, Vb6Graphics).DrawMode = GMN_MODE
			Call DISP_RAND(2, FileLyoutModule.D_code, l_bx, l_by, FileLyoutModule.ACT_SOU_NO)
			work_dw.P1Graphics.PSet(0, 0, 0)
			Call TFDT_TEN_set(l_bx, l_by)
		Else
			' The temporary graphics and grid are drawn with argument 0 before SetKGXY and with 1
			' after it, so they are redrawn around the moved reference point.
			Call DISP_KARI_G(0)
			waku = work_dw
			Call DISP_GRID0(0)
			DataSet.ActiveBoardFile.Tfix.SetKGXY(0, l_bx, l_by)
			Call DISP_KARI_G(1)
			waku = work_dw
			Call DISP_GRID0(1)
		End If
		' Stored so that the next relative entry (Focus_Ind 2 or more) starts from this point.
		ZEN_X = l_bx
		ZEN_Y = l_by
		
		_title = Text
		AppActivate((_title))
		If Focus_Ind < 2 Then
            zh(0).Focus()
        Else
            zh(2).Focus()
        End If
    End Sub
	
    Private Sub CMD_GO_KeyDownEvent(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles CMD_GO.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        key_in_proc(KeyCode, Shift)
    End Sub
	
    ''' <summary>
    ''' Shows a hint only for MENU_code 111 or 110; other codes leave MSG111 unchanged.
    ''' </summary>
    Private Sub CMD_GO_MouseMoveEvent(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles CMD_GO.MouseMove
        If FileLyoutModule.MENU_code = 111 Then
            MSG111.Text = ResourcesGetString(4382)
        End If
        If FileLyoutModule.MENU_code = 110 Then
            MSG111.Text = ResourcesGetString(4383)
        End If
    End Sub

End Class
