' Builds and drives a parts-mount screen. On load, it walks the two record ranges indexed by
' TF_IX(270) and TF_IX(271) and collects qualifying records into the Play array, adding each
' record's position, angle, reference and part data from BF_IX. It then sets up the combos, the
' grid label rows and the output list. The combo handlers change the shared modes Dipf, Zahyou and
' OutPart and rebuild the table with SetTbl and DispTbl; a nonzero Top after SetTbl rolls the mode
' back to OldDipf or OutPart2. List1 either opens the layout panel from Mount.prm or asks for a
' save file and runs one Mount* routine.
Option Strict Off
Option Explicit On
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Imports Common
Imports DataSetLibrary.FilePackage.BoadFileModule
Partial Friend Class Mountmain
	Inherits System.Windows.Forms.Form
	
	''' <summary>
	''' Changes the filter mode Dipf to 0, 1 or 2 by matching the combo text, and returns early when
	''' the mode is unchanged or the text matches no option.
	''' </summary>
	Private Sub Combo1_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Combo1.SelectedIndexChanged
		Dim Top As Short
        Select Case Combo1.Text
            Case UpgradeUtility.ResourcesGetString(2879) 'すべて
                If Dipf <> 0 Then
                    Dipf = 0
                Else
                    Exit Sub
                End If
            Case UpgradeUtility.ResourcesGetString(6399) 'ＤＩＰ
                If Dipf <> 1 Then
                    Dipf = 1
                Else
                    Exit Sub
                End If
            Case UpgradeUtility.ResourcesGetString(3745) 'ＳＭＤ
                If Dipf <> 2 Then
                    Dipf = 2
                Else
                    Exit Sub
                End If
            Case Else
                Exit Sub
        End Select
		' Top starts at 0 here, so only a nonzero value set by SetTbl makes the handler restore
		' the previous mode.
		Call SetTbl(Top)
		If Top <> 0 Then
			' Rolls Dipf back to the last accepted mode and moves focus to a button, leaving the
			' shown table as it was.
			Dipf = OldDipf
			Cmd1(0).Focus()
			Exit Sub
		End If
		' The change was accepted, so it is remembered for a later rollback, and the redraw starts
		' from the first row.
		OldDipf = Dipf
		Dtop = 0
		Call DispTbl()
		SCRL = 0
	End Sub
	
	''' <summary>
	''' Every keystroke is replaced by character 0 and marked handled, so the combo can only be
	''' changed by picking from its list.
	''' </summary>
	Private Sub Combo1_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Combo1.KeyPress
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        KeyAscii = 0
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
	End Sub
	
	''' <summary>
	''' Puts the combo text back to the label of the active Dipf, so any text left over after
	''' leaving the control matches the mode actually in use.
	''' </summary>
	Private Sub Combo1_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Combo1.Leave
        Select Case Dipf
            Case 0
                Combo1.Text = UpgradeUtility.ResourcesGetString(2879) 'すべて
            Case 1
                Combo1.Text = UpgradeUtility.ResourcesGetString(6399) 'ＤＩＰ
            Case 2
                Combo1.Text = UpgradeUtility.ResourcesGetString(3745) 'ＳＭＤ
            Case Else
                Exit Sub
        End Select
	End Sub
	
	''' <summary>
	''' Switches the coordinate mode Zahyou between 0 and 1 and mirrors the choice in Lbl1(2);
	''' unlike the other combos it only redraws the table and does not call SetTbl.
	''' </summary>
	Private Sub Combo2_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Combo2.SelectedIndexChanged
        Select Case Combo2.Text
            Case UpgradeUtility.ResourcesGetString(2510) 'NC
                If Zahyou = 0 Then
                    Exit Sub
                End If
                Zahyou = 0
                Lbl1(2).Text = UpgradeUtility.ResourcesGetString(2510)
            Case UpgradeUtility.ResourcesGetString(6463) '実寸法
                If Zahyou = 1 Then
                    Exit Sub
                End If
                Zahyou = 1
                Lbl1(2).Text = UpgradeUtility.ResourcesGetString(6463)
            Case Else
                Exit Sub
        End Select
		Dtop = 0
		Call DispTbl()
		SCRL = 0
	End Sub
	
	''' <summary>
	''' Works like the Combo1 handler but for OutPart, with OutPart2 as the rollback copy; the texts
	''' are matched rather than list positions, so the item order set at load does not matter.
	''' </summary>
	Private Sub Combo3_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Combo3.SelectedIndexChanged
		Dim Top As Short
        Select Case Combo3.Text
            Case UpgradeUtility.ResourcesGetString(3265) 'リバース時
                If OutPart <> 0 Then
                    OutPart = 0
                Else
                    Exit Sub
                End If
            Case "DIP"
                If OutPart <> 1 Then
                    OutPart = 1
                Else
                    Exit Sub
                End If
            Case "SMD"
                If OutPart <> 2 Then
                    OutPart = 2
                Else
                    Exit Sub
                End If
            Case Else
                Exit Sub
        End Select
		Call SetTbl(Top)
		If Top <> 0 Then
			OutPart = OutPart2
			Cmd1(0).Focus()
			Exit Sub
		End If
		OutPart2 = OutPart
		Dtop = 0
		Call DispTbl()
		SCRL = 0
	End Sub
	
	''' <summary>
	''' Discards every keystroke in the same way as Combo1_KeyPress.
	''' </summary>
	Private Sub Combo3_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Combo3.KeyPress
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        KeyAscii = 0
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
	End Sub
	
	''' <summary>
	''' Restores the text of the active OutPart option; an unknown value leaves the text alone.
	''' </summary>
	Private Sub Combo3_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Combo3.Leave
        Select Case OutPart
            Case 0
                Combo3.Text = UpgradeUtility.ResourcesGetString(3265) 'リバース時
            Case 1
                Combo3.Text = "DIP"
            Case 2
                Combo3.Text = "SMD"
        End Select
	End Sub
	
	''' <summary>
	''' Loads the parts list and prepares every control. Any early exit closes the form after a
	''' message, and errors the handler does not recognise are shown and then skipped with Resume
	''' Next.
	''' </summary>
	Private Sub Mountmain_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		Dim B As Byte
		Dim Bt As Byte
		Dim Top As Short
		Dim G As Short
		Dim I As Integer
		Dim J As Integer
		Dim L As Integer
		Dim Lft As Short
		Dim W As String
		Dim Hei As Short
		Dim Sta As Single

        InitializeGroup()
        InitializeButtons()
		
		On Error GoTo ERR_Renamed
		
		Call Mountmain_InitString()
		Call SetCharset(Me)
		B = 0

        ' DPath is the uppercased board file path minus its last four characters; for
        ' "C:\WORK\BOARD.DAT" it becomes "C:\WORK\BOARD".
        W = UpgradeUtility.StrConv(DataSetLibrary.FilePackage.FileLyoutModule.B_FILE_NAME, UpgradeUtility.ConvCode.UpperCase)
        DPath = Strings.Left(W, Len(W) - 4)
		Top = Len(DPath)
		' Scans back to the last backslash: in "C:\WORK\BOARD" it stops at 8, so Pname is the last
		' 13-8=5 characters, "BOARD"; with no backslash Top ends at 0 and Pname is the whole of
		' DPath.
		Do While Top >= 1
			If Mid(DPath, Top, 1) = "\" Then
				Exit Do
			End If
			Top = Top - 1
		Loop 
		Pname = Strings.Right(DPath, Len(DPath) - Top)
		Pname = UpgradeUtility.StrConv(Pname, UpgradeUtility.ConvCode.UpperCase)
		
		Parts = 0
        ' When both ranges are off, Parts stays 0 and becomes -1 at SKIP_LOADF, so the form closes
        ' with the no-parts message.
        If TF_IX(270).flg = 0 And TF_IX(271).flg = 0 Then
            GoTo SKIP_LOADF
        End If

		' J is the largest part index accepted for Pix further down.
		J = BF_IX(0).SP(0) - 1
		If BF_IX(0).SP0 = BF_IX(0).SP1 Then
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
            Top = MsgBox(UpgradeUtility.ResourcesGetString(3005), MsgBoxStyle.OkOnly, UpgradeUtility.ResourcesGetString(1562)) '1562 "ＣＡＤ"
			Me.Close()
			Exit Sub
		End If
		
		' Play starts with 3001 slots (0 to 3000) and grows 3000 at a time only once Parts passes
		' PartsMax.
		PartsMax = 3000
        ReDim Play(PartsMax)
		
		' G-270 gives the side, 0 or 1, which is stored in flg and used to pick the per-side mx,
		' my, SP and EP entries.
		For G = 270 To 271
			If TF_IX(G).flg = 0 Or TF_IX(G).SP = TF_IX(G).EP Then GoTo NEXT_G
			I = TF_IX(G).SP
			Do While I < TF_IX(G).EP
				Select Case TF_DT(I).flg
					Case 0
					Case Else
						If TF_DT(I).IID = 9 Then
							I = TF_DT(I).R(0)
							Continue Do
						End If
						' Only records with IID 11 or 12 and typ 17 become parts; all others fall
						' through to the increment.
						If (TF_DT(I).IID <> 11 And TF_DT(I).IID <> 12) Or TF_DT(I).typ <> 17 Then GoTo NEXT_J
						If Parts > PartsMax Then
							PartsMax = PartsMax + 3000
                            ReDim Preserve Play(PartsMax)
						End If
						Play(Parts).Initialize()
						Play(Parts).flg = CByte(G - 270)
						Play(Parts).XY(0) = TF_DT(I).R(0)
						Play(Parts).XY(1) = TF_DT(I).R(1)
						Sta = TF_DT(I).R(2)
						' A negative angle is moved into 0..2π and rounded to a tenth of a degree,
						' because Hei is a Short: -π/2 becomes 270 degrees, Hei 2700, then
						' 2700·π/1800 = 1.5π; positive angles are stored as read.
						If Sta < 0 Then
							Sta = Sta + PAI2
							Sta = Sta * 180 / PAI
							Hei = Sta * 10
							Sta = Hei * PAI / 1800
						End If
						Play(Parts).ang = Sta
                        Sta = Sta * 180 / PAI
						Call Declare_Nclstd.GETFIELD_TFDT(TF_DT(I), WW1(0))
						W = BtoS(WW1(0).c, 64)
						' References starting with "#" or "!TP" are skipped; Parts is not
						' advanced, so the slot just initialised is reused by the next part.
						If Strings.Left(W, 1) = "#" Or Strings.Left(W, 3) = "!TP" Then GoTo NEXT_J
						
						Play(Parts).ref = W
						Play(Parts).ref2 = Sigcnv(W, 15)
						
						Pix = WW1(0).L(1)
                        ' A part index past J drops everything loaded so far: Parts is set to 0,
                        ' becomes -1 at SKIP_LOADF, and the form closes.
                        If Pix > J Then
                            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
                            Top = MsgBox(UpgradeUtility.ResourcesGetString(4130), MsgBoxStyle.OkOnly, UpgradeUtility.ResourcesGetString(1562)) '1562 "ＣＡＤ"
							Parts = 0
							GoTo SKIP_LOADF
						End If
						Play(Parts).Hig = BF_IX(Pix).h
						W = BF_IX(Pix).B_NM_String
						Play(Parts).pnm = W
						Play(Parts).Pnm2 = Sigcnv(W, 50)
						Play(Parts).Mtxy(0) = BF_IX(Pix).mx(G - 270)
						Play(Parts).Mtxy(1) = BF_IX(Pix).my_Renamed(G - 270)
						' A part already collected with the same name on the same side supplies
						' its BTYP, so the side's BTF_DT range is scanned only once per part name.
						For Hei = 0 To Parts - 1
							If Trim(Play(Hei).pnm) = W And Play(Hei).flg = G - 270 Then
								Bt = Play(Hei).BTYP
								GoTo QUE_SKIP
							End If
						Next 
						' BTYP defaults to 1 and becomes 0 as soon as an active BTF_DT record of
						' typ 13 is found in that side's range.
						Bt = 1
						Hei = G - 270
						For L = BF_IX(Pix).SP(Hei) To BF_IX(Pix).EP(Hei) - 1
							If BTF_DT(L).flg <> 0 Then
								Select Case BTF_DT(L).typ
									Case 13
										Bt = 0
										Exit For
								End Select
							End If
						Next 
QUE_SKIP: 
						Play(Parts).BTYP = Bt
						Parts = Parts + 1
				End Select
NEXT_J: 
				I = I + 1
			Loop
NEXT_G: 
		Next 
		
SKIP_LOADF: 
		' From here Parts holds the last used index, not the count, and Play is cut down to
		' exactly Parts+1 entries.
		Parts = Parts - 1
		If Parts < 0 Then
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
            Top = MsgBox(UpgradeUtility.ResourcesGetString(3622), MsgBoxStyle.OkOnly, UpgradeUtility.ResourcesGetString(1562)) '1562 "ＣＡＤ"
			Me.Close()
			Exit Sub
		End If
		ReDim Preserve Play(Parts)
		Me.Text = UpgradeUtility.ResourcesGetString(210) & Pname
		Me.Top = 0
		Me.Left = 127
		
		F1(0).Top = 0
		F1(0).Left = 0
		F2.Left = 8
		F3.Left = 8
		F4.Top = 0
		F4.Left = F1(0).Left + F1(0).Width
		
		Txt1.Top = Lb1.Top
		Txt1.Left = Lb1.Left
		Txt1.Width = Lb1.Width
		Txt1.Height = Lb1.Height
		' The X,Y pair is taken from TF_IX(278) and shown with two to three decimals.
		Cxy(0) = TF_IX(278).KGX
		Cxy(1) = TF_IX(278).KGY
		Lb1.Text = Trim(VB6.Format(Cxy(0), "0.00#")) & " , " & Trim(VB6.Format(Cxy(1), "0.00#"))
		
		Lb2(0).Text = Trim(Str(Parts + 1))
		
		Dipf = 0
		OldDipf = Dipf
		
		Combo1.Items.Clear()
        Combo1.Text = UpgradeUtility.ResourcesGetString(2879) 'すべて
        Combo1.Items.Add(UpgradeUtility.ResourcesGetString(2879)) 'すべて
        Combo1.Items.Add(UpgradeUtility.ResourcesGetString(6399)) 'ＤＩＰ
        Combo1.Items.Add(UpgradeUtility.ResourcesGetString(3745)) 'ＳＭＤ
		
		Zahyou = 0
		Lbl1(2).Text = UpgradeUtility.ResourcesGetString(2510)
		
		Combo2.Items.Clear()
        Combo2.Text = UpgradeUtility.ResourcesGetString(2510) 'NC
        Combo2.Items.Add(UpgradeUtility.ResourcesGetString(2510)) 'NC
        Combo2.Items.Add(UpgradeUtility.ResourcesGetString(6463)) '実寸法
		
		Combo3.Items.Clear()
        Combo3.Text = UpgradeUtility.ResourcesGetString(3265) 'リバース時
        Combo3.Items.Add("DIP") 'ＤＩＰ
        Combo3.Items.Add("SMD") 'ＳＭＤ
        Combo3.Items.Add(UpgradeUtility.ResourcesGetString(3265)) 'リバース時
		OutPart = 0
		OutPart2 = OutPart
		
		' Adds rows 1 to 22 to each of the six label arrays, each row placed one L1(0) height
		' below the previous one, starting at the bottom of row 0.
		Lft = L1(0).Bottom
        For Top = 1 To 22
			L1.Load(Top)
			L1(Top).Top = Lft
			L1(Top).Visible = True
			L2.Load(Top)
			L2(Top).Top = Lft
			L2(Top).Visible = True
			L3.Load(Top)
			L3(Top).Top = Lft
			L3(Top).Visible = True
			L4.Load(Top)
			L4(Top).Top = Lft
			L4(Top).Visible = True
			L5.Load(Top)
			L5(Top).Top = Lft
			L5(Top).Visible = True
			L6.Load(Top)
			L6(Top).Top = Lft
			L6(Top).Visible = True
			Lft = Lft + L1(0).Height
		Next 
		' The first sort key, 0, is set before the first table build and redraw.
		Srtf = 0
		Call SetTbl(Top)
		Dtop = 0
		Call DispTbl()
		SCRL = 0
		
		Call SetParts()
		
		W = PathUtility.TEMP_DIR
        FileUtility.CreateDirectory(W)
		
		List1.Items.Clear()
		List1.Items.Add(UpgradeUtility.ResourcesGetString(2406))
		List1.Items.Add(UpgradeUtility.ResourcesGetString(4990))
		List1.Items.Add(UpgradeUtility.ResourcesGetString(4396))
		List1.Items.Add(UpgradeUtility.ResourcesGetString(4397))
		List1.Items.Add(UpgradeUtility.ResourcesGetString(4398))
		List1.Items.Add(UpgradeUtility.ResourcesGetString(9270) & "D")
		List1.Items.Add(UpgradeUtility.ResourcesGetString(9270) & "E")
		List1.Items.Add(UpgradeUtility.ResourcesGetString(1828))
		
		_Cmd1_3.Visible = False
		_Cmd1_5.Visible = False
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        Exit Sub
		
ERR_Renamed: 
		' For error 53 (file not found), Bufend is set to 0 and loading carries on.
		If Err.Number = 53 Then
			Bufend = 0
			Resume Next
		End If
		If B = 1 And Err.Number = 75 Then
			B = 0
			Resume Next
		End If
		' Error 32755 from a file dialog clears both dialog file names before continuing.
		If Err.Number = 32755 Then
			CD1Open.FileName = ""
			CD1Save.FileName = ""
			
			Resume Next
		End If
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
		MsgBox("Form " & Err.Number & ": " & ErrorToString(), MsgBoxStyle.OkOnly, UpgradeUtility.ResourcesGetString(2500))
		Resume Next
	End Sub
	
	''' <summary>
	''' Puts Txt1, which was placed over Lb1 at load, into edit mode with the current X,Y pair while
	''' the F1(0), F3 and F4 frames are disabled. Zero is written as "0", and other values use
	''' "0.0##", so 12.3456 shows as "12.346".
	''' </summary>
	Private Sub Lb1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Lb1.Click
        Dim S As String
        Dim S1 As String
        F1(0).Enabled = False
        F3.Enabled = False
        F4.Enabled = False
        If Cxy(0) = 0 Then
            S = "0"
        Else
            S = VB6.Format(Cxy(0), "0.0##")
        End If
        If Cxy(1) = 0 Then
            S1 = "0"
        Else
            S1 = VB6.Format(Cxy(1), "0.0##")
        End If
        Txt1.Text = S & "," & S1
        Txt1.SelectionStart = 0
        Txt1.SelectionLength = Len(Txt1.Text)
        Txt1.Visible = True
        Txt1.Focus()
    End Sub
	
	''' <summary>
	''' Maps the clicked header to a sort key: 0 to 0, 1 to 1, 4 to 2 and 5 to 3. Index 2, the
	''' coordinate label, does nothing; any other index re-sorts with the current key.
	''' </summary>
	Private Sub Lbl1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Lbl1.Click
		Dim Index As Short = Lbl1.GetIndex(eventSender)
        Select Case Index
            Case 0
                If Srtf <> 0 Then
                    Srtf = 0
                End If
            Case 1
                If Srtf <> 1 Then
                    Srtf = 1
                End If
            Case 2
                Exit Sub
            Case 4
                If Srtf <> 2 Then
                    Srtf = 2
                End If
            Case 5
                If Srtf <> 3 Then
                    Srtf = 3
                End If
        End Select
		Call Psort()
		' SCRL is held at 1 while the scrollbar may be reset and the table redrawn, then cleared.
		' The scrollbar goes back to 0 only when Parts2 is larger than Dcnt.
		SCRL = 1
		If Parts2 > Dcnt Then
			SCRL = 1
			VS1.Value = 0
		End If
		Call DispTbl()
		SCRL = 0
	End Sub
	
	''' <summary>
	''' SaveP records which of the numbered labels is being edited, and Txt2 is laid over that label
	''' with its text selected. The two Cmd2 buttons are disabled during the edit.
	''' </summary>
	Private Sub Lbnum_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Lbnum.Click
		Dim Index As Short = Lbnum.GetIndex(eventSender)
		
		SaveP = CByte(Index)
		Cmd2(0).Enabled = False
		Cmd2(1).Enabled = False
		Txt2.Top = Lbnum(Index).Top
		Txt2.Left = Lbnum(Index).Left
		Txt2.Height = Lbnum(Index).Height
		Txt2.Width = Lbnum(Index).Width
		Txt2.Text = Trim(Lbnum(Index).Text)
		Txt2.SelectionStart = 0
		Txt2.SelectionLength = Len(Txt2.Text)
		Txt2.Visible = True
		Txt2.Focus()
	End Sub
	
	''' <summary>
	''' Hides the list and acts on the picked item: the exit item only re-enables the frames at BYE,
	''' the layout item opens the layout panel, and every other item writes an output file.
	''' </summary>
	Private Sub List1_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles List1.SelectedIndexChanged
		Dim I As Short
		Dim NewFileNm As String
		Dim PrmFile As String
        On Error GoTo ERR_Renamed
		
        List1.Visible = False
        If (List1.Text = UpgradeUtility.ResourcesGetString(1828)) Then
            '終了
        ElseIf (List1.Text = UpgradeUtility.ResourcesGetString(2406)) Then 'マウントレイアウト
            GoTo LAYOUT
        Else
            Dim Exts As String = UpgradeUtility.ResourcesGetString(3298)
            CD1Save.Filter = Exts
            Exts = PathUtility.TEMP_DIR
            ' Drops the first two characters of the temp path, the drive part in a path like
            ' "C:\TEMP\", and uses the rest as the dialog's starting folder.
            Exts = Strings.Right(Exts, Len(Exts) - 2)
            CD1Save.InitialDirectory = Exts
            CD1Save.FileName = Pname
            CD1Save.CheckPathExists = True
            CD1Save.OverwritePrompt = True
            CD1Save.Title = UpgradeUtility.ResourcesGetString(3629)
            ' A cancelled dialog clears the file name, and an empty name jumps to BYE so nothing
            ' is written.
            If CD1Save.ShowDialog() = System.Windows.Forms.DialogResult.Cancel Then
                CD1Save.FileName = ""
            End If
            If CD1Save.FileName = "" Then
                GoTo BYE
            End If
            Dim NewFile As String = CD1Save.FileName
            ' The quoted form of the path is what is handed to Wpad once the output exists.
            NewFileNm = """" & NewFile & """"
            ' For the item with resource 4397, a true result from PartsLenck(20) stops before the
            ' existing file is deleted.
            If List1.Text = UpgradeUtility.ResourcesGetString(4397) AndAlso PartsLenck(20) Then GoTo BYE
            ' Any file already at the chosen path is deleted before the matching Mount* routine
            ' runs.
            Call FileUtility.FileDelete(NewFile)
            Select Case List1.Text
                Case UpgradeUtility.ResourcesGetString(4990) ' タッチホール
                    Call MountPrinoZo()
                Case UpgradeUtility.ResourcesGetString(4396) ' 当て駒
                    Call MountAlnerex()
                Case UpgradeUtility.ResourcesGetString(4397) ' ダミー１
                    Call MountDumy1()
                Case UpgradeUtility.ResourcesGetString(4398) ' ダミー２
                    Call MountDumy2()
                Case UpgradeUtility.ResourcesGetString(9270) & "D" ' ２面基板長穴抜き
                    Call MountDumyD()
                Case UpgradeUtility.ResourcesGetString(9270) & "E" ' ２面基板長穴抜き
                    Call MountDumyE()
            End Select 'output
            Call ShellUtility.Wpad(NewFileNm)
        End If

BYE:
        F1(0).Enabled = True
        F4.Enabled = True

        Exit Sub

LAYOUT:
        ' If Mount.prm is missing, FileLen raises error 53; the handler sets Bufend to 0 and
        ' resumes, so the size test fails and the defaults are written.
        PrmFile = Trim(PathUtility.SYS_DIR & "Mount.prm")
        NewFileNm = """" & PrmFile & """"
        Bufend = FileLen(PrmFile)
        ' The stored record is read only when the file size equals the size of Mnt. Otherwise Mnt
        ' is reset to the temp MOUNT path with seq 1 to 6, and the file is rewritten.
        If Bufend = Len(Mnt) Then
            FileOpen(1, PrmFile, OpenMode.Binary)
            FileGet(1, Mnt)
            FileClose(1)
        Else
            Mnt.Initialize()
            Mnt.FilPath = PathUtility.TEMP_DIR & "MOUNT"
            For I = 0 To 5
                Mnt.seq(I) = I + 1
            Next
            Call FileUtility.FileDelete(PrmFile)
            FileOpen(1, PrmFile, OpenMode.Binary)
            FilePut(1, Mnt)
            FileClose(1)
        End If
        ' Each of the six sequence numbers is shown in Lbnum. A 0 gives its name label one back
        ' colour, and any other value gives it a different one.
        For I = 0 To 5
            Lbnum(I).Text = Trim(Str(Mnt.seq(I)))
            If Mnt.seq(I) = 0 Then
                Lbname(I).BackColor = System.Drawing.ColorTranslator.FromOle(&HC000)
            Else
                Lbname(I).BackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
            End If
        Next
        ' Lbname(2) names the active coordinate mode so it matches Combo2.
        If Zahyou <> 0 Then
            Lbname(2).Text = UpgradeUtility.ResourcesGetString(6463)
        Else
            Lbname(2).Text = UpgradeUtility.ResourcesGetString(2510)
        End If
        F5.Left = 95
        F5.Top = 133
        F5.Visible = True
        Exit Sub

' Error 53 and error 32755 are handled as in the load handler. Any other error is shown and then
' the handler leaves, ending the Sub.
ERR_Renamed:
		If Err.Number = 53 Then
			Bufend = 0
			Resume Next
		End If
		If Err.Number = 32755 Then
			CD1Open.FileName = ""
			CD1Save.FileName = ""
			
			Resume Next
		End If
		I = MsgBox("Cmd1 " & Err.Number & ": " & ErrorToString, MsgBoxStyle.OkOnly, UpgradeUtility.ResourcesGetString(1562))
	End Sub
	
	''' <summary>
	''' Any key hides the list and re-enables the four frames. Leave does the same, so the frames
	''' come back however the list is dismissed.
	''' </summary>
	Private Sub List1_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles List1.KeyDown
		Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000

		List1.Visible = False
		F1(0).Enabled = True
		F2.Enabled = True
		F3.Enabled = True
		F4.Enabled = True
	End Sub
	
	Private Sub List1_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles List1.Leave
		List1.Visible = False
		F1(0).Enabled = True
		F2.Enabled = True
		F3.Enabled = True
		F4.Enabled = True
	End Sub
End Class
