' Click handlers for two button arrays on the mounting form. Cmd1 either closes the form, writes a
' per-part count summary or a placement list to Mntlist.txt in TEMP_DIR and opens it with Wpad,
' shows the List1 sort-order picker, exports a fixed-width placement file, or loads circuit names
' from a SIM file into Play. Cmd2 validates the six order numbers typed into Lbnum, runs MountPut
' and saves the settings record Mnt to Mount.prm. Both read shared form state (Ptbl, Dplay, Play,
' Cxy, Zahyou, Dipf) and write through file number 1, closing it before returning. Both use one
' error pattern: error 53 (file not found) sets Bufend to 0 and error 32755 clears both dialog
' file names, each resuming at the next statement.
Option Strict Off
Option Explicit On

Imports Common.ShellUtility
Imports Common.PathUtility
Imports Common.FileUtility
Imports Common.UpgradeUtility
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Partial Friend Class Mountmain
	Inherits System.Windows.Forms.Form

	Private Sub Cmd1_ClickEvent(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Cmd1_0.Click, _Cmd1_1.Click, _Cmd1_2.Click, _Cmd1_3.Click, _Cmd1_4.Click, _Cmd1_5.Click
		' Position of the clicked button within the Cmd1 control array; it selects the action
		' below.
		Dim Index As Short = Common.CollectionUtility.GetSelectedIndex(eventSender, Cmd1)
		Dim xx As Single
		Dim i As Short
		Dim fn As String
		Dim j1, j2 As Short
		Dim PW1, PW2, PW3 As String
		Dim d0, d1 As Double

		PW2 = ""
		On Error GoTo ERR1

		Select Case Index

			Case 0
				Close()

			'確認
			Case 1

				' PW1 is the path wrapped in double quotes, so a path with spaces reaches Wpad as
				' one argument.
				fn = Trim(String.Concat(TEMP_DIR, "Mntlist.txt"))
				PW1 = """" & fn & """"
				FileDelete(fn)

				FileOpen(1, fn, OpenMode.Output) 'ファイルを開く

				PrintLine(1, ResourcesGetString(313) & Pname & "】   " & GetDate)
				PrintLine(1, "")
				PrintLine(1, ResourcesGetString(43))

				' j1 and j2 total the two pcnt columns over every Ptbl row from 0 to Parts3.
				j1 = 0
				j2 = 0
				For i = 0 To Parts3
					j1 = j1 + Ptbl(i).pcnt(0)
					j2 = j2 + Ptbl(i).pcnt(1)
					PW2 = Trim(Str(Ptbl(i).pcnt(0)))
					' Right-aligns the count in 6 columns, e.g. 42 becomes "    42".
					PW2 = Space(6 - Len(PW2)) & PW2
					fn = Trim(New String(Ptbl(i).pnm))
					If Len(fn) < 20 Then fn = fn & Space(20 - Len(fn))
					PW3 = vbTab & fn & PW2
					PW2 = Trim(Str(Ptbl(i).pcnt(1)))
					PW2 = Space(6 - Len(PW2)) & PW2
					PW3 = PW3 & PW2
					' The third column is the row's two counts added together.
					PW2 = Trim(Str(CShort(Ptbl(i).pcnt(0)) + CShort(Ptbl(i).pcnt(1))))
					PW2 = Space(6 - Len(PW2)) & PW2
					PW3 = PW3 & PW2
					PrintLine(1, PW3)
				Next

				PrintLine(1, "")
				PW2 = Trim(Str(j1))
				PW2 = Space(6 - Len(PW2)) & PW2
				PW3 = vbTab & vbTab & ResourcesGetString(75) & PW2
				PW2 = Trim(Str(j2))
				PW2 = Space(6 - Len(PW2)) & PW2
				PW3 = PW3 & PW2
				' The last total column prints Parts + 1, not j1 + j2.
				PW2 = Trim(Str(Parts + 1))
				PW2 = Space(6 - Len(PW2)) & PW2
				PW3 = PW3 & PW2

				PrintLine(1, PW3)
				FileClose(1)

				Wpad((PW1))

			'並び順
			Case 2

				' The frames are disabled while List1 is shown. List1 sits just right of the
				' Cmd1(2) button and 33 units above its top.
				F1(0).Enabled = False
				F3.Enabled = False
				F4.Enabled = False

				List1.Top = Cmd1(2).Top - 33
				List1.Left = Cmd1(2).Left + Cmd1(2).Width
				List1.Visible = True
				List1.Focus()

			'回路実装図
			Case 3

				' A True result from PartsLenck(16) ends the click with nothing written.
				If PartsLenck(16) Then Exit Sub

				PW1 = ResourcesGetString(3298)
				CD1Open.Filter = PW1
				CD1Save.Filter = PW1
				PW1 = GBR_DIR
				CD1Open.InitialDirectory = PW1
				CD1Save.InitialDirectory = PW1
				CD1Open.FileName = Pname
				CD1Save.FileName = Pname

				CD1Save.CheckPathExists = True
				CD1Save.OverwritePrompt = True
				CD1Open.Title = ResourcesGetString(3629)
				CD1Save.Title = ResourcesGetString(3629)

				' Cancel clears both file names, so the check that follows exits.
				If CD1Save.ShowDialog() = System.Windows.Forms.DialogResult.Cancel Then
					CD1Open.FileName = ""
					CD1Save.FileName = ""
				End If

				If CD1Save.FileName = "" Then Exit Sub

				'確認
				fn = CD1Save.FileName

				PW1 = """" & fn & """"
				FileDelete(fn)

				FileOpen(1, fn, OpenMode.Output) 'ファイルを開く

				For i = 0 To Parts2
					' Each record is the name cut to 16 characters, the reference cut to 12, " 1"
					' or " 0" for flg, X and Y, angle, a second X and Y, height, then a constant "
					' 0.000".
					PW3 = Strings.Left(New String(Dplay(i).pnm), 16)
					PW2 = Strings.Left(New String(Dplay(i).ref), 12)
					PW3 = PW3 & PW2
					If Dplay(i).flg <> 0 Then
						PW2 = " 1"
					Else
						PW2 = " 0"
					End If
					PW3 = PW3 & PW2
					' When Zahyou is nonzero, the first X and Y are the raw position minus the
					' origin Cxy. Otherwise the Mtxy offset, passed through XY_set with the angle,
					' is added. For example XY(0)=12.5 and Cxy(0)=2.5 give "    10.000".
					If Zahyou <> 0 Then
						PW2 = VB6.Format(Dplay(i).XY(0) - Cxy(0), "0.000")
						If Len(PW2) < 10 Then PW2 = Space(10 - Len(PW2)) & PW2
						PW3 = PW3 & PW2
						PW2 = VB6.Format(Dplay(i).XY(1) - Cxy(1), "0.000")
						If Len(PW2) < 10 Then PW2 = Space(10 - Len(PW2)) & PW2
					Else
						xx = Dplay(i).ang
						d0 = Dplay(i).Mtxy(0)
						d1 = Dplay(i).Mtxy(1)
						Call XY_set(d0, d1, xx)
						PW2 = VB6.Format(Dplay(i).XY(0) + d0 - Cxy(0), "0.000")
						If Len(PW2) < 10 Then PW2 = Space(10 - Len(PW2)) & PW2
						PW3 = PW3 & PW2
						PW2 = VB6.Format(Dplay(i).XY(1) + d1 - Cxy(1), "0.000")
						If Len(PW2) < 10 Then PW2 = Space(10 - Len(PW2)) & PW2
					End If
					PW3 = PW3 & PW2
					xx = Dplay(i).ang
					' Parts with flg set have their angle passed through Ura_Ang. The angle is
					' then converted from radians to degrees, so π/2 prints as "   90.00" in 8
					' columns.
					If Dplay(i).flg <> 0 Then
						xx = Ura_Ang(xx)
					End If
					PW2 = VB6.Format(xx * 180 / Math.PI, "0.00")
					PW2 = Space(8 - Len(PW2)) & PW2
					PW3 = PW3 & PW2
					' The second X and Y pair always uses the XY_set offset, whatever Zahyou is.
					xx = Dplay(i).ang
					d0 = Dplay(i).Mtxy(0)
					d1 = Dplay(i).Mtxy(1)
					Call XY_set(d0, d1, xx)
					PW2 = VB6.Format(Dplay(i).XY(0) + d0 - Cxy(0), "0.000")
					If Len(PW2) < 10 Then PW2 = Space(10 - Len(PW2)) & PW2
					PW3 = PW3 & PW2
					PW2 = VB6.Format(Dplay(i).XY(1) + d1 - Cxy(1), "0.000")
					If Len(PW2) < 10 Then PW2 = Space(10 - Len(PW2)) & PW2
					PW3 = PW3 & PW2
					PW2 = VB6.Format(Dplay(i).Hig, "0.0")
					PW2 = Space(6 - Len(PW2)) & PW2
					PW3 = PW3 & PW2 & "     0.000"
					PrintLine(1, PW3)
				Next
				FileClose(1)

				Wpad((PW1))

			'リスト
			Case 4
				fn = Trim(String.Concat(TEMP_DIR, "Mntlist.txt"))
				PW1 = """" & fn & """"
				FileDelete(fn)

				FileOpen(1, fn, OpenMode.Output) 'ファイルを開く

				' Dipf selects the header wording and whether Parts or Parts2 is counted. Any
				' other value leaves PW2 as the "" set at the start.
				Select Case Dipf
					Case 0
						PW2 = ResourcesGetString(1269) & Trim(Str(Parts + 1)) & ResourcesGetString(3190)
					Case 1
						PW2 = ResourcesGetString(1276) & Trim(Str(Parts2 + 1)) & ResourcesGetString(3190)
					Case 2
						PW2 = ResourcesGetString(1270) & Trim(Str(Parts2 + 1)) & ResourcesGetString(3190)
				End Select

				PrintLine(1, ResourcesGetString(318) & PW2 & ResourcesGetString(1273) & Pname & "】 " & GetDate)
				PrintLine(1, "")

				PrintLine(1, ResourcesGetString(146) & VB6.Format(Cxy(0), "0.000") & "," & VB6.Format(Cxy(1), "0.000"))
				PrintLine(1, "")

				If Zahyou <> 0 Then
					PW2 = ResourcesGetString(317)
				Else
					PW2 = ResourcesGetString(2510)
				End If

				If Dipf <> 0 Then
					PrintLine(1, ResourcesGetString(44) & PW2 & ResourcesGetString(89))
				Else
					PrintLine(1, ResourcesGetString(44) & PW2 & ResourcesGetString(90))
				End If

				' Each X value is padded to 9 columns and followed by a comma, and Y is padded to
				' 9.
				For i = 0 To Parts2
					PW2 = Trim(New String(Dplay(i).pnm))
					If Len(PW2) < 19 Then
						PW2 = PW2 & Space(19 - Len(PW2))
					End If

					PW3 = vbTab & PW2 & " " & New String(Dplay(i).ref) & " "
					If Zahyou <> 0 Then
						PW2 = VB6.Format(Dplay(i).XY(0) - Cxy(0), "0.000")
						PW2 = Space(9 - Len(PW2)) & PW2 & ","
						PW3 = PW3 & PW2
						PW2 = VB6.Format(Dplay(i).XY(1) - Cxy(1), "0.000")
						PW2 = Space(9 - Len(PW2)) & PW2
					Else
						xx = Dplay(i).ang
						d0 = Dplay(i).Mtxy(0)
						d1 = Dplay(i).Mtxy(1)
						Call XY_set(d0, d1, xx)
						PW2 = VB6.Format(Dplay(i).XY(0) + d0 - Cxy(0), "0.000")
						PW2 = Space(9 - Len(PW2)) & PW2 & ","
						PW3 = PW3 & PW2
						PW2 = VB6.Format(Dplay(i).XY(1) + d1 - Cxy(1), "0.000")
						PW2 = Space(9 - Len(PW2)) & PW2
					End If
					PW3 = PW3 & PW2
					xx = Dplay(i).ang
					If Dplay(i).flg <> 0 Then
						xx = Ura_Ang(xx)
					End If
					PW2 = VB6.Format(xx * 180 / Math.PI, "0.00")
					PW2 = Space(7 - Len(PW2)) & PW2
					PW3 = PW3 & PW2
					PW2 = VB6.Format(Dplay(i).Hig, "0.00")
					PW2 = Space(7 - Len(PW2)) & PW2
					PW3 = PW3 & PW2
					' Only Dipf 0 adds the text chosen by flg at the end of each line.
					If Dipf = 0 Then
						If Dplay(i).flg <> 0 Then
							PW2 = ResourcesGetString(3745)
						Else
							PW2 = ResourcesGetString(6399)
						End If
						PW3 = PW3 & "  " & PW2
					End If

					PrintLine(1, PW3)
				Next
				FileClose(1)

				Wpad((PW1))

			'実装部品の回路名
			Case 5

				' The SIM file shares its name with B_FILE_NAME. If it is missing, FileLen raises
				' error 53, the handler sets Bufend to 0 and execution resumes here, so the user
				' is asked to pick a file.
				fn = ChangeExtention(DataSetLibrary.FilePackage.FileLyoutModule.B_FILE_NAME, "SIM")
				'SIM
				ReDim SimPin(0)
				Bufend = FileLen(fn)
				If Bufend < 2 Then
					CD1Open.Filter = ResourcesGetFilter(8604)
					CD1Save.Filter = ResourcesGetFilter(8604)
					CD1Open.InitialDirectory = GBR_DIR
					CD1Save.InitialDirectory = GBR_DIR
					CD1Open.CheckFileExists = True
					CD1Open.CheckPathExists = True
					CD1Open.ReadOnlyChecked = True
					CD1Open.Title = ResourcesGetString(3629)
					CD1Save.Title = ResourcesGetString(3629)
					If CD1Open.ShowDialog() = System.Windows.Forms.DialogResult.Cancel Then
						CD1Open.FileName = ""
						CD1Save.FileName = ""
					End If

					CD1Save.FileName = CD1Open.FileName
					If CD1Open.FileName = "" Then Exit Sub
					ReDim SimPin(0)
					' SimPin(0) holds the chosen path, or "" when the default SIM file has
					' content.
					SimPin(0) = CD1Open.FileName
				Else
					SimPin(0) = ""
				End If

				' MENU_code is set to 65 before BuhinH_IN is shown modally over this form. Simf is
				' read after that form closes.
				DataSetLibrary.FilePackage.FileLyoutModule.MENU_code = 65
				VB6.ShowForm(My.Forms.BuhinH_IN, 1, Me)
				If Simf <> 0 Then
					' PKAIRO_T(0).prt holds the entry count, and the entries are 1 to j1. For each
					' Play part, the first entry whose ref1 matches ends the search. A nonempty
					' KAIRO replaces pnm and sets Pnm2 through Sigcnv(…, 50).
					j1 = Val(PKAIRO_T(0).prt)
					For i = 0 To Parts
						For j2 = 1 To j1
							If Trim(New String(Play(i).ref)) = PKAIRO_T(j2).ref1 Then
								If PKAIRO_T(j2).KAIRO <> "" Then
									fn = PKAIRO_T(j2).KAIRO
									Play(i).pnm = fn
									Play(i).Pnm2 = Sigcnv(fn, 50)
									Exit For
								Else
									Exit For
								End If
							End If
						Next
					Next
					' When the loop ends, i is Parts + 1, and that value goes to SetTbl. The table
					' is then redrawn from the top with scrolling reset.
					Call SetTbl(i)
					Dtop = 0
					DispTbl()
					SCRL = 0
					SetParts()
				End If
			Case Else

		End Select

		Exit Sub
ERR1:
		' Error 53 is file not found. Resume Next continues after the failing statement.
		If Err.Number = 53 Then
			Bufend = 0
			Resume Next
		End If

		If Err.Number = 32755 Then
			CD1Open.FileName = ""
			CD1Save.FileName = ""
			Resume Next
		End If

		' Any other error shows its number and text, and the click ends.
		i = MsgBox("Cmd1 " & CStr(Err.Number) & ": " & ErrorToString(), MsgBoxStyle.OkOnly, ResourcesGetString(1562))
	End Sub

	Private Sub Cmd2_ClickEvent(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Cmd2_0.Click, _Cmd2_1.Click
		' Index 0 saves the settings. Any other button skips to hiding F5 and re-enabling the
		' frames.
		Dim Index As Short = Common.CollectionUtility.GetSelectedIndex(eventSender, Cmd2)
		Dim i, j, dv, k1, k2 As Short
		Dim otmp As Mount_OUT
		Dim fn, pw As String
		Dim c1 As Short

		On Error GoTo ERR1

		Select Case Index
			Case 0

				' Seq1 keeps each row's original position and Seq2 the typed number, where Val
				' gives 0 for blank text. If every number is 0, a message is shown and nothing is
				' saved.
				c1 = 0
				For i = 0 To 5
					Otbl(i).Seq1 = i
					Otbl(i).Seq2 = Val(Lbnum(i).Text)
					c1 = c1 + Otbl(i).Seq2
				Next

				If c1 = 0 Then
					i = MsgBox(ResourcesGetString(3655), MsgBoxStyle.OkOnly, ResourcesGetString(1562))
					Exit Sub
				End If

				' A comb sort puts the six rows in ascending Seq2 order, so zeros come first. The
				' gap runs 3, 2, 1 (Int(5/1.3)=3). Passes at gap 1 repeat until one makes no swap.
				dv = 5
				Do
					dv = Int(dv / 1.3)
					If dv < 1 Then dv = 1

					k1 = 0
					k2 = 5 - dv
					For i = 0 To k2
						j = i + dv
						If Otbl(i).Seq2 > Otbl(j).Seq2 Then
							otmp = Otbl(i)
							Otbl(i) = Otbl(j)
							Otbl(j) = otmp
							k1 = k1 + 1
						End If
					Next
				Loop Until k1 = 0 And dv = 1

				c1 = 0
				pw = ""
				For i = 0 To 4
					' After sorting, equal values sit next to each other. c1 keeps each duplicated
					' nonzero value from being listed twice, e.g. 0,0,2,2,2,5 reports only " 2".
					If Otbl(i).Seq2 <> 0 And c1 <> Otbl(i).Seq2 And Otbl(i).Seq2 = Otbl(i + 1).Seq2 Then
						c1 = Otbl(i).Seq2
						pw = pw & Str(Otbl(i).Seq2) & ","
					End If
				Next

				If pw <> "" Then
					pw = Strings.Left(pw, Len(pw) - 1)
					i = MsgBox(ResourcesGetString(3656) & pw & "】", MsgBoxStyle.OkOnly, ResourcesGetString(1562))
					Exit Sub
				End If

				' Nonzero entries are renumbered 1, 2, 3… in sorted order, and the new numbers are
				' written back to the Lbnum box at each row's original index. For example 3, 7, 9
				' become 1, 2, 3. pw collects the matching names for the confirmation.
				c1 = 1
				pw = ""
				For i = 0 To 5
					If Otbl(i).Seq2 <> 0 Then
						Otbl(i).Seq2 = c1
						Lbnum(Otbl(i).Seq1).Text = Trim(Str(c1))
						c1 = c1 + 1
						Select Case Otbl(i).Seq1
							Case 0
								pw = pw & ResourcesGetString(6306)
							Case 1
								pw = pw & ResourcesGetString(3814)
							Case 2
								pw = pw & ResourcesGetString(4608)
							Case 3
								pw = pw & ResourcesGetString(5829)
							Case 4
								pw = pw & ResourcesGetString(6590)
							Case 5
								pw = pw & ResourcesGetString(6483)
						End Select
					End If
				Next
				' Drops the final character of the joined names. At least one entry is nonzero
				' here, so pw has text.
				pw = Strings.Left(pw, Len(pw) - 1)

				If MsgBox(pw & ResourcesGetString(1466), MsgBoxStyle.YesNo, ResourcesGetString(5358)) = MsgBoxResult.No Then Exit Sub

				pw = ResourcesGetString(3298)
				CD1Open.Filter = pw
				CD1Save.Filter = pw
				CD1Save.DefaultExt = "MNT"
				pw = GBR_DIR
				CD1Save.InitialDirectory = pw
				CD1Save.FileName = Pname
				CD1Save.CheckPathExists = True
				CD1Save.OverwritePrompt = True
				CD1Save.Title = ResourcesGetString(3629)

				If CD1Save.ShowDialog() = System.Windows.Forms.DialogResult.Cancel Then
					CD1Save.FileName = ""
				End If

				If CD1Save.FileName = "" Then Exit Sub

				' MountPut runs while CD1Save.FileName holds the chosen path.
				Call MountPut()

				F5.Visible = False

				' Mnt.seq stores the normalised numbers at their original positions. Mount.prm is
				' deleted and rewritten as one binary record.
				For i = 0 To 5
					Mnt.seq(Otbl(i).Seq1) = Otbl(i).Seq2
				Next
				Mnt.FilPath = CD1Save.FileName

				fn = SYS_DIR & "Mount.prm"
				pw = """" & fn & """"
				FileDelete(fn)

				FileOpen(1, fn, OpenMode.Binary)

				FilePut(1, Mnt)
				FileClose(1)

			Case Else
		End Select

		' This is the common exit after a successful save or a non-zero button: F5 is hidden and
		' all the frames are enabled again.
		F5.Visible = False
		F1(0).Enabled = True
		F2.Enabled = True
		F3.Enabled = True
		F4.Enabled = True

		Exit Sub

ERR1:

		' This handler follows the same pattern as Cmd1: file-not-found and dialog-cancel errors
		' resume, and any other error shows a message.
		If Err.Number = 53 Then
			Bufend = 0
			Resume Next
		End If

		If Err.Number = 32755 Then
			CD1Open.FileName = ""
			CD1Save.FileName = ""
			Resume Next
		End If

		i = MsgBox("Cmd2 " & CStr(Err.Number) & ": " & ErrorToString(), MsgBoxStyle.OkOnly, ResourcesGetString(1562))
	End Sub
End Class
