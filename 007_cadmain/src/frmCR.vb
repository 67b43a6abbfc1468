Imports cad_main有償版.GLOBAL_Renamed
Imports Common
Imports Common.UpgradeUtility
Imports Common.FileUtility
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Friend Class frmCR
    Inherits System.Windows.Forms.Form

		''' <summary>
		''' Directory of the CR job, without a trailing backslash. CR_NAME is the job name without
		''' directory or extension, so job files are built as CR_DATA &amp; "\" &amp; CR_NAME &amp;
		''' extension.
		''' </summary>
		Private CR_DATA As String '  ＣＲアスキーデータディレクトリー
		Private CR_NAME As String '  ＣＲアスキーデータネーム

		''' <summary>
		''' Same directory/name split for the board data, produced by CutCRKPath. In CR-IN mode
		''' CR_KNAME follows CR_NAME once a source is chosen.
		''' </summary>
		Private CR_KDATA As String '  変換元基板データディレクトリー
		Private CR_KNAME As String '  変換元基板データネーム
		''' <summary>
		''' Name only of the last parameter file picked in the load, save, edit or delete dialogs.
		''' Those dialogs use it as their default file name.
		''' </summary>
		Private CR_PRM As String '  パラメータファイルパス

		''' <summary>
		''' Directory last used by cmdLoad or cmdSave. Both dialogs start there and fall back to
		''' PathUtility.SYS_DIR when it is empty.
		''' </summary>
		Private CR_SYS As String '  システムパラメータファイルパス
		''' <summary>
		''' Directory of the chosen art-layer table. CheckPath(0) rejects an empty value only while
		''' CR_DFLAG is True.
		''' </summary>
		Private CR_DDATA As String '  デフォルトパス

		Private CR_DFLAG As Boolean '  デフォルトパスフラグ

		''' <summary>
		''' Read from the shared form in SaveCR and never changed here. Load, cmdExec, cmdTblGen,
		''' RestoreCR and the Enter-key focus logic all branch on it.
		''' </summary>
		Private CR_INOUT As Short '  入力フラグ(0=CR-IN 1=CR-OUT)
		''' <summary>
		''' Set to 0 in Load and to 1 only by cmdCancel. FormClosing refuses an application-exit
		''' close while it is still 0.
		''' </summary>
		Private CR_FIN As Short '  終了フラグ(0=OK 1=CANCEL)

		''' <summary>
		''' Used only by the merge panel (boxes 5 to 7). Each pair keeps a directory and a full file
		''' name with extension, unlike CR_NAME.
		''' </summary>
		Private CR_ORG As String '  マージ元データディレクトリー
		Private CR_ORG_NAME As String '  マージ元データネーム
		Private CR_NEW As String '  マージ後データディレクトリー
		Private CR_NEW_NAME As String '  マージ後データネーム
		Private CR_PUT As String '  変換先(ＣＲ)データディレクトリー
		Private CR_PUT_NAME As String '  変換先(ＣＲ)データネーム
		''' <summary>
		''' True when this form found no usable table of that kind in CR_DATA and built one. cmdExec
		''' then writes the file and FormClosed deletes it, so a table file that already existed is
		''' neither overwritten nor removed.
		''' </summary>
		Private CR_ARTDEL As Boolean '  アートレイヤ作成フラグ
		Private CR_HOLDEL As Boolean '  ホールテーブル作成フラグ
		Private CR_PRMDEL As Boolean '  パラメータ作成フラグ
		''' <summary>
		''' Remembers whether cmdLog was visible when WaitOn hid it, so that WaitOff shows it again
		''' only in that case.
		''' </summary>
		Private ErrFlg As Boolean '  エラーログフラグ
		''' <summary>
		''' Longest path shown in a text box; TrimPath shortens anything longer.
		''' </summary>
		Const PathMax As Short = 40
		
		''' <summary>
		''' Only the flag and the check-box caption change here. The flag reaches the shared stores
		''' on the next RestoreCR.
		''' </summary>
		Private Sub chkDefault_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkDefault.CheckStateChanged
			If chkDefault.CheckState = System.Windows.Forms.CheckState.Checked Then
				CR_DFLAG = True
			Else
				CR_DFLAG = False
			End If
            SetDefault()
		End Sub
		
		Private Sub cmdArtlayr_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdArtlayr.Click
            ' Shown modally (style 1), with this form as owner.
            VB6.ShowForm(frmArtLay, 1, Me)
		End Sub
		
		Private Sub cmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
			' In the merge view, Cancel only returns to the CR-OUT view. Otherwise it marks the
			' dialog as cancelled (CR_FIN = 1) and then closes it.
			If fraMarge.Visible = True Then
				fraMarge.Visible = False
				fraCROUT.Visible = True
				fraTBL.Visible = True
			Else
				CR_FIN = 1
                Me.Close()
			End If
		End Sub

		''' <summary>
		''' Browse handler for the button array; the index picks the path being edited. 0 is the CR
		''' source job, 2 the source board, 3 the CR target, 4 the art-layer table directory, and 5
		''' to 7 the merge source, merged result and merge target; 1 does nothing. Each case starts
		''' the dialog in the stored directory or a PathUtility default, splits the chosen file into
		''' the matching fields and refreshes the box through SetPathText.
		''' </summary>
		Private Sub cmdCR_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCR.Click
			Dim Index As Short = cmdCR.GetIndex(eventSender)
			Dim fn As String

			' Error number 2 leaves the handler. Any other error resumes at the next statement, so
			' a failing step is skipped rather than aborting the handler.
			On Error GoTo Err_Renamed

            Dim op As DialogUtility.OpenFileDialogEX
            Dim sp As DialogUtility.SaveFileDialogEX

            Select Case Index
				Case 0
                    op = New DialogUtility.OpenFileDialogEX
                    With op
                        .DefaultExt = "bsf"
                        If CR_DATA = "" Then
                            .InitialDirectory = PathUtility.PWS_DIR
                        Else
                            .InitialDirectory = CR_DATA
                        End If
                        .CheckFileExists = True
                        .CheckPathExists = True
                        .ReadOnlyChecked = True
                        .Title = ResourcesGetString(7464) + ResourcesGetString(6091)
                        .Filter = ResourcesGetFilter(6746) '"基板設計ファイル　 (*.bsf)|*.bsf|CRデータファイル(*.cr)|*.cr|全てのファイル(*.*)|*.*"
                        .FileName = CR_NAME

                        If .ShowDialog = Windows.Forms.DialogResult.Cancel Then
                            Exit Sub
                        Else
                            fn = .FileName
                        End If
                    End With
                    ' Splits the chosen file into CR_DATA and an extension-less CR_NAME; for
                    ' example, C:\pcb\job1.bsf gives C:\pcb and job1. The split also refreshes the
                    ' log buttons.
                    CutCRPath(fn)
					If CR_NAME = "" Then Exit Sub
                    SetPathText(0)
                    ' The target board name follows the source job name. Box 1 shows only this
                    ' name, with no directory.
                    CR_KNAME = CR_NAME
                    SetPathText(1)
					' Lets the boxes repaint before the table builders below, which read files.
					System.Windows.Forms.Application.DoEvents()
					' Both builders skip their work when artlayr.cr or crparam.cr already exists,
					' non-empty, in the new CR_DATA.
					SetArtTbl()
					SetParam()
				Case 1
					Exit Sub
				Case 2
                    op = New DialogUtility.OpenFileDialogEX
                    With op
                        .DefaultExt = "pcb"
                        If CR_KDATA = "" Then
                            .InitialDirectory = PathUtility.PCB_DIR
                        Else
                            .InitialDirectory = CR_KDATA
                        End If
                        .CheckFileExists = True
                        .CheckPathExists = True
                        .ReadOnlyChecked = True
                        .Title = ResourcesGetString(4257)
                        .Filter = ResourcesGetFilter(4124) '"ＣＲアスキー変換用基板データ (*.pcb)|*.pcb|基板設計ファイル (*.bsf)|*.bsf|全てのファイル(*.*)|*.*"
                        .FileName = CR_KNAME

                        If .ShowDialog = Windows.Forms.DialogResult.Cancel Then
                            Exit Sub
                        Else
                            fn = .FileName
                        End If
                    End With
                    ' Splits the chosen file into CR_KDATA and a CR_KNAME without extension.
                    CutCRKPath(fn)
					If CR_KNAME = "" Then Exit Sub
                    SetPathText(2)
                Case 3
                    sp = New DialogUtility.SaveFileDialogEX
                    With sp
                        .DefaultExt = "bsf"
                        If CR_DATA = "" Then
                            .InitialDirectory = PathUtility.PCB_DIR
                        Else
                            .InitialDirectory = CR_DATA
                        End If
                        .OverwritePrompt = True
                        .Title = ResourcesGetString(4264)
                        .Filter = ResourcesGetFilter(6746) '"基板設計ファイル　 (*.bsf)|*.bsf|CRデータファイル(*.cr)|*.cr|全てのファイル(*.*)|*.*"
                        .FileName = CR_NAME

                        If .ShowDialog = Windows.Forms.DialogResult.Cancel Then
                            Exit Sub
                        Else
                            fn = .FileName
                        End If
                    End With
                    CutCRPath(fn)

                    If CR_NAME = "" Then Exit Sub
                    SetPathText(3)
				Case 4
                    op = New DialogUtility.OpenFileDialogEX
                    With op
                        .DefaultExt = "cr"
                        If CR_DDATA = "" Then
                            .InitialDirectory = PathUtility.SYS_DIR
                        Else
                            .InitialDirectory = CR_DDATA
                        End If
                        .Reset()
                        .Title = ResourcesGetString(4271)
                        .Filter = ResourcesGetFilter(4278) '"アートレイヤテーブルファイル (artlayr.cr)|artlayr.cr|パラメータファイル (*.cr)|*.cr|全てのファイル(*.*)|*.*"
                        .FileName = "artlayr.cr"

                        If .ShowDialog = Windows.Forms.DialogResult.Cancel Then
                            Exit Sub
                        Else
                            fn = .FileName
                        End If
                    End With

					' Only the directory of the chosen table is kept; the file name is dropped.
					CR_DDATA = GetDirName(fn)
					SetPathText(4)
				Case 5
                    op = New DialogUtility.OpenFileDialogEX
                    With op
                        .DefaultExt = "bsf"
                        If CR_ORG = "" Then
                            .InitialDirectory = PathUtility.PCB_DIR
                        Else
                            .InitialDirectory = CR_ORG
                        End If
                        .CheckFileExists = True
                        .CheckPathExists = True
                        .ReadOnlyChecked = True
                        .Title = ResourcesGetString(4261)
                        .Filter = ResourcesGetFilter(6746) '"基板設計ファイル　 (*.bsf)|*.bsf|CRデータファイル(*.cr)|*.cr|全てのファイル(*.*)|*.*"
                        .FileName = CR_ORG_NAME

                        If .ShowDialog = Windows.Forms.DialogResult.Cancel Then
                            Exit Sub
                        Else
                            fn = .FileName
                        End If
                    End With

					' Merge paths keep the full file name with its extension. SetPathText joins
					' them back together with a backslash.
					CR_ORG = GetFilePath(fn)
					CR_ORG_NAME = GetFileName(fn)
                    If CR_ORG_NAME = "" Then Exit Sub
                    SetPathText(Index)
                Case 6
                    op = New DialogUtility.OpenFileDialogEX
                    With op
                        .DefaultExt = "bsf"
                        If CR_NEW = "" Then
                            .InitialDirectory = PathUtility.PCB_DIR
                        Else
                            .InitialDirectory = CR_NEW
                        End If
                        .CheckFileExists = True
                        .CheckPathExists = True
                        .ReadOnlyChecked = True
                        .Title = ResourcesGetString(4876)
                        .Filter = ResourcesGetFilter(6746) '"基板設計ファイル　 (*.bsf)|*.bsf|CRデータファイル(*.cr)|*.cr|全てのファイル(*.*)|*.*"
                        .FileName = CR_NEW_NAME

                        If .ShowDialog = Windows.Forms.DialogResult.Cancel Then
                            Exit Sub
                        Else
                            fn = .FileName
                        End If
                    End With
                    CR_NEW = GetFilePath(fn)
                    CR_NEW_NAME = GetFileName(fn)
                    If CR_NEW_NAME = "" Then Exit Sub
                    SetPathText(Index)
                Case 7
                    sp = New DialogUtility.SaveFileDialogEX
                    With sp
                        .DefaultExt = "bsf"
                        If CR_PUT = "" Then
                            .InitialDirectory = PathUtility.PCB_DIR
                        Else
                            .InitialDirectory = CR_PUT
                        End If
                        .CheckFileExists = True
                        .CreatePrompt = True
                        .Title = ResourcesGetString(2528)
                        .Filter = ResourcesGetFilter(6746) '"基板設計ファイル (*.bsf)|*.bsf|CRデータファイル(*.cr)|*.cr|全てのファイル(*.*)|*.*"
                        .FileName = CR_PUT_NAME

                        If .ShowDialog = Windows.Forms.DialogResult.Cancel Then
                            Exit Sub
                        Else
                            fn = .FileName
                        End If
                    End With
                    CR_PUT = GetFilePath(fn)
                    CR_PUT_NAME = GetFileName(fn)
					If CR_PUT_NAME = "" Then Exit Sub
                    SetPathText(Index)
            End Select
            Exit Sub

Err_Renamed: 
            If Err.Number = 2 Then Exit Sub
            Resume Next
		End Sub
		
		''' <summary>
		''' Deletes the parameter files chosen from CR_DATA after one confirmation that lists them
		''' all. CR_PRM is cleared afterwards because the remembered file may be gone.
		''' </summary>
		Private Sub cmdDel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdDel.Click
			Dim x As DialogUtility.OpenFileDialogEX
			Dim Str1 As String
			Dim Fnum As Short
			Dim I, LPos As Short
            Dim restitle() As String
			Dim STR3 As String
			
			On Error GoTo Err_Renamed
			
			' Requires a CR job name. Without one the user gets a message and no dialog opens.
			If Me.CheckPath(2) = False Then Exit Sub
			
            x = New DialogUtility.OpenFileDialogEX
            With x
                .DefaultExt = "cr"
                If Me.CR_DATA = "" Then
                    .InitialDirectory = PathUtility.PCB_DIR
                Else
                    .InitialDirectory = Me.CR_DATA
                End If
                .Multiselect = True
                .Title = ResourcesGetString(4274)
                .Filter = ResourcesGetFilter(4278) '"パラメータファイル (*.cr)|*.cr|全てのファイル(*.*)|*.*"
                .FileName = CR_PRM

                If .ShowDialog = Windows.Forms.DialogResult.Cancel Then
                    Exit Sub
                Else
                    Str1 = .FileName
                End If
            End With

			' The split expects the multiselect name as NUL-separated parts: the directory first,
			' then each file name; a single selection contains no NUL. For example, "C:\d" NUL
			' "a.cr" NUL "b.cr" gives restitle = C:\d, a.cr, b.cr and Fnum 3.
			Fnum = 0
			LPos = 1
			For I = 1 To Len(Str1)
				If Asc(Mid(Str1, I, 1)) = 0 Then
					ReDim Preserve restitle(Fnum)
					restitle(Fnum) = Mid(Str1, LPos, I - LPos)
					Fnum = Fnum + 1
					LPos = I + 1
				End If
			Next I
			ReDim Preserve restitle(Fnum)
			restitle(Fnum) = Mid(Str1, LPos, I - LPos)
			Fnum = Fnum + 1
			' Several parts mean a directory plus names. Each name gets the directory prefixed and
			' moves down one slot, leaving C:\d\a.cr and C:\d\b.cr with Fnum 2. A single selection
			' keeps its full path and Fnum 1.
			If Fnum > 1 Then
				Str1 = restitle(0)
				Fnum = Fnum - 1
				For I = 1 To Fnum
					restitle(I - 1) = Str1 & "\" & restitle(I)
				Next 
			End If
			' For several files, the prompt starts with the directory still held in Str1, giving
			' "C:\d\a.cr,b.cr". For one file, Str1 is already its full path.
			If Fnum > 1 Then
				For I = 0 To Fnum - 1
					STR3 = GetFileName(restitle(I))
					If I = 0 Then
						STR3 = "\" & STR3
					End If
					Str1 = Str1 & STR3
					If I < Fnum - 1 Then Str1 = Str1 & ","
				Next 
			End If
			Str1 = Str1 & ResourcesGetString(1493) '"を削除します。\nよろしいですか？"
			If MSGBOXF(Str1, vbYesNo + vbExclamation, ResourcesGetString(3723)) = vbNo Then '"Ｑ．確認"
				Exit Sub
			Else
				' Files are deleted only after Yes. An error on one deletion resumes with the next
				' file.
				For I = 0 To Fnum - 1
					FileDelete(restitle(I))
				Next 
				CR_PRM = ""
			End If
			Exit Sub
			
Err_Renamed: 
			If Err.Number = 2 Then Exit Sub
			Resume Next
		End Sub
		
		Private Sub cmdErr_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdErr.Click
			Dim STR1 As String

			' Opens an .err file named after CR_NAME in TEMP_DIR with ShellUtility.Wpad. CheckLog
			' enables this button from the size of such a file.
			STR1 = PathUtility.TEMP_DIR & CR_NAME & ".err"
			ShellUtility.Wpad(STR1)
			
		End Sub
		
		Private Sub cmdExec_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdExec.Click
			' RestoreCR runs first so that the paths typed into the boxes are parsed and stored
			' before CheckPath validates them. Only CR-IN mode does any work after that.
			Call RestoreCR()
			If Me.CheckPath(0) = False Then Exit Sub

            If CR_INOUT = 0 Then
                ' WaitOn(1) hides the inputs behind the wait panel during table work, and
                ' WaitOn(2) switches the panel text for the conversion. The controls come back
                ' through WaitOff in FormClosed, or through the same steps in FormClosing.
                WaitOn(1)
                ' The hole table is built only here, not when the source is chosen, and only when
                ' holtabl.cr is missing or empty.
                Call SetHolTbl()
                ' Each table file is written into CR_DATA only when this form generated that
                ' table, i.e. when no non-empty file was already there.
                If CR_ARTDEL = True Then Call ConvertTBtoArtlayr(CR_DATA, "artlayr.cr")
                If CR_HOLDEL = True Then Call ConvertTBtoHoltabl(CR_DATA, "holtabl.cr")
                If CR_PRMDEL = True Then Call ConvertTBtoCrparam(CR_DATA, "crparam.cr")
                WaitOn(2)
                Call My.Forms.MIRACLE_1.CR_IN(0)
            End If
		End Sub
		
		Private Sub cmdExp_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdExp.Click
			Dim ret As Integer

			' ShellExecute returns a value above 32 on success, so 32 or less is reported together
			' with the raw code.
			ret = Declare_System.ShellExecute((Me.Handle.ToInt32), "explore", CR_DATA, vbNullString, vbNullString, 1)
			If ret <= 32 Then
				MsgBox("ShellExecute Error (" & CStr(ret) & ")")
			End If
			
		End Sub
		
		''' <summary>
		''' Copies the chosen parameter files from the system directory (CR_SYS, else SYS_DIR) into
		''' CR_DATA under the same names. It then remembers the last file's directory and name for
		''' the next dialog.
		''' </summary>
		Private Sub cmdLoad_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdLoad.Click
			Dim x As DialogUtility.OpenFileDialogEX
			Dim Str1, STR2 As String
			Dim I, LPos, Fnum As Short
            Dim restitle() As String
			
			On Error GoTo Err_Renamed
			
			If Me.CheckPath(2) = False Then Exit Sub
			
            x = New DialogUtility.OpenFileDialogEX
            With x
                .DefaultExt = "cr"
                If CR_SYS = "" Then
                    .InitialDirectory = PathUtility.SYS_DIR
                Else
                    .InitialDirectory = Me.CR_SYS
                End If
                .Multiselect = True
                .Title = ResourcesGetString(4274)
                .Filter = ResourcesGetFilter(4278) '"パラメータファイル (*.cr)|*.cr|全てのファイル(*.*)|*.*"
                .FileName = Me.CR_PRM

                If .ShowDialog = Windows.Forms.DialogResult.Cancel Then
                    Exit Sub
                Else
                    Str1 = .FileName
                End If
            End With

			' Same NUL split as in cmdDel; afterwards restitle(0 to Fnum - 1) hold full paths.
			Fnum = 0
			LPos = 1
			For I = 1 To Len(Str1)
				If Asc(Mid(Str1, I, 1)) = 0 Then
					ReDim Preserve restitle(Fnum)
					restitle(Fnum) = Mid(Str1, LPos, I - LPos)
					Fnum = Fnum + 1
					LPos = I + 1
				End If
			Next I
			ReDim Preserve restitle(Fnum)
			restitle(Fnum) = Mid(Str1, LPos, I - LPos)
			Fnum = Fnum + 1
			If Fnum > 1 Then
				Str1 = restitle(0)
				Fnum = Fnum - 1
				For I = 1 To Fnum
					restitle(I - 1) = Str1 & "\" & restitle(I)
				Next 
			End If
			For I = 0 To Fnum - 1
				STR2 = GetFileName(restitle(I))
				FileCopy(restitle(I), Me.CR_DATA & "\" & STR2)
			Next 
			' Fnum - 1 is the last selected file, which for a single selection is the only one.
			Me.CR_SYS = GetDirName(restitle(Fnum - 1))
			Me.CR_PRM = GetFileName(restitle(Fnum - 1))
			Exit Sub
			
Err_Renamed: 
			If Err.Number = 2 Then Exit Sub
			Resume Next
		End Sub
		
		Private Sub cmdLog_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdLog.Click
			Dim STR1 As String

			STR1 = PathUtility.TEMP_DIR & CR_NAME & ".log"
			ShellUtility.Wpad(STR1)
		End Sub
		
		''' <summary>
		''' Moves the merge panel 7 pixels in from the CR-IN frame position and hides the CR-OUT and
		''' table frames. cmdCancel reverses this, and while the panel is visible CheckPath(1)
		''' applies the merge checks.
		''' </summary>
		Private Sub cmdMarge_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdMarge.Click
			Dim Index As Short

			If fraMarge.Visible = True Then Exit Sub
			fraCROUT.Visible = False
			fraTBL.Visible = False
			fraMarge.Top = fraCRIN.Top + 7
			fraMarge.Left = fraCRIN.Left + 7
			' Refreshes boxes 5 to 7 from the stored merge paths before showing them.
			For Index = 5 To 7
                SetPathText(Index)
			Next Index
			fraMarge.Visible = True
		End Sub
		
		''' <summary>
		''' Reverse of cmdLoad: copies parameter files chosen in CR_DATA to a directory picked in a
		''' save dialog. Only the directory of the save name is used, and each file keeps its own
		''' name.
		''' </summary>
		Private Sub cmdSave_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdSave.Click
			Dim x As DialogUtility.OpenFileDialogEX
			Dim y As DialogUtility.SaveFileDialogEX
			Dim Str1, STR2, PRMNAME As String
			Dim I, LPos, Fnum As Short
            Dim restitle() As String
			
			On Error GoTo Err_Renamed
			
			If Me.CheckPath(2) = False Then Exit Sub
			
            x = New DialogUtility.OpenFileDialogEX
            With x
                .DefaultExt = "cr"
                If CR_DATA = "" Then
                    .InitialDirectory = PathUtility.PCB_DIR
                Else
                    .InitialDirectory = CR_DATA
                End If
                .Multiselect = True
                .Title = ResourcesGetString(4274)
                .Filter = ResourcesGetFilter(4278) '"パラメータファイル (*.cr)|*.cr|全てのファイル(*.*)|*.*"
                .FileName = CR_PRM

                If .ShowDialog = Windows.Forms.DialogResult.Cancel Then
                    Exit Sub
                Else
                    Str1 = .FileName
                End If
            End With

			Fnum = 0
			LPos = 1
			For I = 1 To Len(Str1)
				If Asc(Mid(Str1, I, 1)) = 0 Then
					ReDim Preserve restitle(Fnum)
					restitle(Fnum) = Mid(Str1, LPos, I - LPos)
					Fnum = Fnum + 1
					LPos = I + 1
				End If
			Next I
			ReDim Preserve restitle(Fnum)
			restitle(Fnum) = Mid(Str1, LPos, I - LPos)
			Fnum = Fnum + 1
			If Fnum > 1 Then
				Str1 = restitle(0)
				Fnum = Fnum - 1
				For I = 1 To Fnum
					restitle(I - 1) = Str1 & "\" & restitle(I)
				Next 
			End If
			' The default save name lists all chosen names, each preceded by a space, e.g. " a.cr
			' b.cr".
			PRMNAME = ""
			For I = 0 To Fnum - 1
				PRMNAME = PRMNAME & " " & GetFileName(restitle(I))
			Next 
			CR_PRM = GetFileName(restitle(Fnum - 1))
            y = New DialogUtility.SaveFileDialogEX
            With y
                .DefaultExt = "cr"
                If CR_SYS = "" Then
                    .InitialDirectory = PathUtility.SYS_DIR
                Else
                    .InitialDirectory = CR_SYS
                End If
                .Reset()
                .Title = ResourcesGetString(3062)
                .Filter = ResourcesGetFilter(4278) '"パラメータファイル (*.cr)|*.cr|全てのファイル(*.*)|*.*"
                .FileName = PRMNAME

                If .ShowDialog = Windows.Forms.DialogResult.Cancel Then
                    Exit Sub
                Else
                    Str1 = .FileName
                End If
            End With

			' CR_SYS becomes the chosen directory, so a later cmdLoad starts there.
			Me.CR_SYS = GetDirName(Str1)
			For I = 0 To Fnum - 1
				STR2 = GetFileName(restitle(I))
				FileCopy(restitle(I), Me.CR_SYS & "\" & STR2)
			Next 
			Exit Sub
			
Err_Renamed: 
			If Err.Number = 2 Then Exit Sub
			Resume Next
		End Sub
		
		''' <summary>
		''' Opens each chosen .pcb or .cr file in ShellUtility.Wpad. A name that does not exist yet
		''' first gets an empty file, so the editor has something to open.
		''' </summary>
		Private Sub cmdTblEdit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdTblEdit.Click
			Dim x As DialogUtility.OpenFileDialogEX
			Dim Str1 As String
			Dim I, LPos, Fnum As Short
            Dim restitle() As String
			Dim File1 As Short
			Dim len1 As Integer
			
			On Error GoTo Err_Renamed
			
			If Me.CheckPath(2) = False Then Exit Sub
			
            x = New DialogUtility.OpenFileDialogEX
            With x
                .DefaultExt = "cr"
                If CR_DATA = "" Then
                    .InitialDirectory = PathUtility.PCB_DIR
                Else
                    .InitialDirectory = CR_DATA
                End If
                .Multiselect = True
                .Title = ResourcesGetString(4274)
                .Filter = ResourcesGetFilter(4279) '"変換対応ファイル (*.pcb;*.cr)|*.pcb;*.cr|全てのファイル(*.*)|*.*"
                .FileName = CR_PRM

                If .ShowDialog = Windows.Forms.DialogResult.Cancel Then
                    Exit Sub
                Else
                    Str1 = .FileName
                End If
            End With

			Fnum = 0
			LPos = 1
			For I = 1 To Len(Str1)
				If Asc(Mid(Str1, I, 1)) = 0 Then
					ReDim Preserve restitle(Fnum)
					restitle(Fnum) = Mid(Str1, LPos, I - LPos)
					Fnum = Fnum + 1
					LPos = I + 1
				End If
			Next I
			ReDim Preserve restitle(Fnum)
			restitle(Fnum) = Mid(Str1, LPos, I - LPos)
			Fnum = Fnum + 1
			If Fnum > 1 Then
				Str1 = restitle(0)
				Fnum = Fnum - 1
				For I = 1 To Fnum
					restitle(I - 1) = Str1 & "\" & restitle(I)
				Next 
			End If
			For I = 0 To Fnum - 1
				If GetFileExists(restitle(I)) = False Then
					' Opening for output and closing at once leaves a zero-length file.
					File1 = FreeFile
					FileOpen(File1, restitle(I), OpenMode.Output)
					FileClose(File1)
				End If
100: 
				len1 = FileLen(restitle(I))
				ShellUtility.Wpad(restitle(I))
			Next 
			
			' Only a .cr selection updates CR_PRM, and LCase makes the comparison
			' case-insensitive.
			If LCase(GetExtName(restitle(Fnum - 1))) = "cr" Then
				CR_PRM = GetFileName(restitle(Fnum - 1))
			End If
			Exit Sub
			
Err_Renamed: 
			If Err.Number = 2 Then Exit Sub
			Resume Next
		End Sub
		
		''' <summary>
		''' After the box paths are stored, CheckPath(1) applies the mode's rules, using the merge
		''' checks when the merge panel is visible. CR-IN then calls CR_CRTBL and CR-OUT calls
		''' CR_FRTBL(0) on the shared form.
		''' </summary>
		Private Sub cmdTblGen_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdTblGen.Click
			Call RestoreCR()
			If Me.CheckPath(1) = False Then Exit Sub
			If CR_INOUT = 0 Then
				Call My.Forms.MIRACLE_1.CR_CRTBL()
			Else
				Call My.Forms.MIRACLE_1.CR_FRTBL(0)
			End If
		End Sub

		''' <summary>
		''' The order matters: captions are set first, SaveCR then loads every path, and the
		''' mode-specific captions and layout below override the defaults. The three generation
		''' flags are cleared before SetArtTbl and SetParam decide them again.
		''' </summary>
		Private Sub frmCR_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
            ' Errors are skipped one statement at a time, so a failing call never stops the form
            ' from opening.
            On Error Resume Next
			Call frmCR_InitString()
            SetCharset(Me)

            Call SaveCR()
			CR_ARTDEL = False
			CR_HOLDEL = False
			CR_PRMDEL = False
			
			If CR_INOUT = 0 Then
				Me.Text = ResourcesGetString(7450) '"ＣＲ－ＩＮ変換"
				cmdExec.Text = ResourcesGetString(4364) '"ＣＲ-ＩＮ変換実行"
				Label1.Text = ResourcesGetString(7464) '"変換元ＣＲアスキーデータ"
				cmdArtlayr.Text = ResourcesGetString(4539) '"パラメータ設定"
				fraCRIN.Visible = True
				fraCROUT.Visible = False
				cmdMarge.Visible = False
				Label2.Visible = False
                txtCR(1).Visible = False
				fraTBL.Visible = False
				cmdLog.Visible = False
				cmdErr.Visible = False
				cmdExp.Visible = False
				
				SetPathText(0)
				SetPathText(1)
				
				' The form is sized to the CR-IN frame plus an 8-pixel margin, and the frame ends
				' 16 pixels below box 0.
				Me.Width = fraCRIN.Width + 8
				
				fraCRIN.Height = txtCR(0).Top + txtCR(0).Height + 16
				cmdExec.Top = fraCRIN.Top + fraCRIN.Height + 8
				cmdCancel.Top = cmdExec.Top
				cmdArtlayr.Top = cmdExec.Top
                cmdLog.Top = cmdExec.Top

				cmdArtlayr.Left = CInt(Me.Width / 2 - (cmdArtlayr.Width * 2 - 16) / 2)
				cmdLog.Left = (cmdArtlayr.Left + cmdArtlayr.Width + 16)
				' Exec and cancel are centred as a pair, 16 pixels apart, in the right half of the
				' form. With Width 400 and a button width of 80, exec goes to 200 + (200 - 176) /
				' 2 = 212 and cancel to 308.
				cmdExec.Left = CInt(Me.Width / 2 + (Me.Width / 2 - cmdExec.Width * 2 - 16) / 2)
				cmdCancel.Left = cmdExec.Left + cmdExec.Width + 16

				' Adding the non-client height (Height minus client height) makes the client area
				' end 16 pixels below the buttons.
				Me.Height = cmdExec.Top + cmdExec.Height + 16 + Me.Height - Me.ClientRectangle.Height

                Call SetArtTbl()
				Call SetParam()
			Else
				Me.Text = "ＣＲ－ＯＵＴ"

				fraCRIN.Visible = False
				fraCROUT.Visible = True
				fraCROUT.Top = fraCRIN.Top
				fraCROUT.Left = fraCRIN.Left
				
                ' CR-OUT starts from the currently loaded board file when there is one; otherwise
                ' only the directory is set, to PCB_DIR.
                If DataSetLibrary.FilePackage.FileLyoutModule.B_FILE_NAME <> "" Then CutCRKPath(DataSetLibrary.FilePackage.FileLyoutModule.B_FILE_NAME)
                If CR_KDATA = "" Then CR_KDATA = PathUtility.PCB_DIR
				SetPathText(2)
				SetPathText(3)
				ToolTip1.SetToolTip(cmdTblGen, ResourcesGetString(4256)) '"変換元基板データを生成します"
				cmdMarge.Visible = True
			End If
            Me.SetPathText(4)

            ' Syncs the check box to the loaded flag. The CheckStateChanged handler may fire and
            ' set the same value again.
            If CR_DFLAG = True Then
				chkDefault.CheckState = System.Windows.Forms.CheckState.Checked
			Else
				chkDefault.CheckState = System.Windows.Forms.CheckState.Unchecked
			End If

            Me.SetDefault()

            CR_FIN = 0

			Call CheckLog()
			
			' A command-line job is run from Timer1, so it starts only after Load has finished.
			If CmdLine <> "" Then
				Timer1.Enabled = True
			End If
		End Sub

		Private Sub frmCR_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
			Dim Cancel As Boolean = eventArgs.Cancel
			Dim UnloadMode As System.Windows.Forms.CloseReason = eventArgs.CloseReason
			
			' Only a close raised by an application exit call while CR_FIN is 0 is examined here.
			' Unless PayViewEX is set, that close is refused and the controls hidden by WaitOn are
			' shown again. Any other close passes through unchanged.
			If UnloadMode = System.Windows.Forms.CloseReason.ApplicationExitCall And CR_FIN = 0 Then
                Call CheckLog()
                If Not PayViewEX Then
                    Me.fraCRIN.Visible = True
                    Me.cmdExec.Visible = True
                    Me.cmdCancel.Visible = True
                    Me.cmdArtlayr.Visible = True
                    Me.cmdLog.Visible = True
                    Me.pnlWait.Visible = False
                    System.Windows.Forms.Application.DoEvents()
                    Cancel = True
                End If
            End If
			
			eventArgs.Cancel = Cancel
		End Sub

		Private Sub frmCR_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
            On Error Resume Next

            ' Stores the paths back, then deletes only the table files this form generated; the
            ' flags stay False when a file already existed. MENU_code is set to 999 and the same
            ' code is passed to MSG_DISP.
            Call RestoreCR()
			If CR_ARTDEL = True Then FileDelete(CR_DATA & "\artlayr.cr")
			If CR_HOLDEL = True Then FileDelete(CR_DATA & "\holtabl.cr")
			If CR_PRMDEL = True Then FileDelete(CR_DATA & "\crparam.cr")
			DataSetLibrary.FilePackage.FileLyoutModule.MENU_code = 999
			Call MSG_DISP(999)
			Call MENU_NAME_DISP()
			Call WaitOff()
		End Sub
		
		Private Sub GetBSF()
			Dim Code, Data As String
			Dim KNo As Short
			Dim FNo As Short
			Dim pointer As Integer
			Dim I, J As Short
			Dim flg As Short
			Dim LNO, CLNO As Short
			Dim fn As String
			Dim STR2, tstr As String
			
			On Error GoTo Err_Renamed
			
			If CR_NAME = "" Then Exit Sub
			
			' Element 0 is bookkeeping in both arrays. Wire_Lay_Spec(0).ArtLay holds the highest
			' wire layer seen, and Art_Lay_Spec(0).Color becomes 1 once any colour line is read. A
			' colour of -1 marks a layer without a colour, which SetArtTbl tests.
			Contour_Lay_No = 0
			Wire_Lay_Spec(0).ArtLay = 0
			Art_Lay_Spec(0).Color = 0 ' JobFile.fil->bsf
			For I = 1 To 128
				Art_Lay_Spec(I).Color = - 1
			Next 
			
			fn = CR_DATA & "\" & CR_NAME & ".bsf"
			' CheckTerminator may return a temporary copy with CRLF line ends, so that LineInput
			' sees whole lines.
			fn = CheckTerminator(fn)
			FNo = FreeFile
100: 
			' If the file cannot be opened, the reader exits and leaves only the initial values
			' set above.
			FileOpen(FNo, fn, OpenMode.Input)
			
			flg = - 1
			Do
110: 
				Data = LineInput(FNo)
				
				STR2 = ""
				For pointer = 1 To Len(Data)
					tstr = Mid(Data, pointer, 1)
					I = Asc(tstr)
					If I <> 32 And I <> 9 Then
						STR2 = STR2 & tstr
					End If
				Next 
				Data = STR2
				Data = LCase(Data)
				
				STR2 = Microsoft.VisualBasic.Left(Data, 2)
				If STR2 = "" Or STR2 = "/*" Then
				Else
					' The header line falls through to label 120 and sets flg to 0. Lines before
					' the header hit Case Else and are skipped.
					If Microsoft.VisualBasic.Left(Data, 4) = "$bsf" Then '  JobFile.FIL -> bsf変更190724
					Else
						Select Case flg
							' Section names may end in "{". BSFCon(0) holds the number of names as
							' text, and an unknown name leaves flg at 0.
							Case 0
								STR2 = Data
								If Microsoft.VisualBasic.Right(STR2, 1) = "{" Then
									STR2 = Microsoft.VisualBasic.Left(STR2, Len(STR2) - 1)
								End If
								For I = 1 To Val(BSFCon(0))
									If STR2 = BSFCon(I) Then
										flg = I
										GoTo ENDX
									End If
								Next I
								GoTo ENDX
							' Section 1 is a single value line. For "3;", the last character is
							' cut off and the layer becomes 3; control then falls to label 120 to
							' wait for the next section name.
							Case 1
								I = Val(Microsoft.VisualBasic.Left(Data, Len(Data) - 1))
								If I < 1 Or I > 128 Then GoTo 120
								Contour_Lay_No = I
							' Wire-layer lines read wire:art:polarity: followed by more fields.
							' For example, "2:5:nega:..." sets Wire_Lay_Spec(2).ArtLay to 5 and pn
							' to 1 and stays in the section. The closing brace, a missing colon or
							' an out-of-range number drops back to state 0.
							Case 2 '  JobFile.FIL -> bsf変更190724
								If Data = "}" Then GoTo 120
								I = InStr(1, Data, ":")
								If I <> 0 Then
									LNO = Val(Microsoft.VisualBasic.Left(Data, I - 1))
								Else
									GoTo 120
								End If
								If LNO < 1 Or LNO > 64 Then GoTo 120
								If LNO > Wire_Lay_Spec(0).ArtLay Then Wire_Lay_Spec(0).ArtLay = LNO
								 ' Max. wlay
								Data = Microsoft.VisualBasic.Right(Data, Len(Data) - I)
								I = InStr(1, Data, ":")
								If I <> 0 Then
									CLNO = Val(Microsoft.VisualBasic.Left(Data, I - 1))
								Else
									GoTo 120
								End If
								If CLNO < 1 Or CLNO > 128 Then GoTo 120
								Wire_Lay_Spec(LNO).ArtLay = CLNO
								Data = Microsoft.VisualBasic.Right(Data, Len(Data) - I)
								I = InStr(1, Data, ":")
								If I <> 0 Then
									Code = Microsoft.VisualBasic.Left(Data, I - 1)
								Else
									GoTo 120
								End If
								Select Case Code
									Case "posi"
										Wire_Lay_Spec(LNO).pn = 0
										GoTo ENDX
									Case "nega"
										Wire_Lay_Spec(LNO).pn = 1
										GoTo ENDX
	                                Case "nega_fullsurf"
	                                    Wire_Lay_Spec(LNO).pn = 1
										GoTo ENDX
								End Select
							' Colour lines read art:field:colour: followed by more fields. For
							' example, "4:x:7:..." sets Art_Lay_Spec(4).Color to 7. Art numbers
							' outside 1 to 128 or colours outside 0 to 99 end the section.
							Case 3
								If Data = "}" Then GoTo 120
								I = InStr(1, Data, ":")
								If I <> 0 Then
									KNo = Val(Microsoft.VisualBasic.Left(Data, I - 1))
								Else
									GoTo 120
								End If
								If KNo < 1 Or KNo > 128 Then GoTo 120
								Art_Lay_Spec(0).Color = 1
								Data = Microsoft.VisualBasic.Right(Data, Len(Data) - I)
								I = InStr(1, Data, ":")
								If I <> 0 Then
									Data = Microsoft.VisualBasic.Right(Data, Len(Data) - I)
									I = InStr(1, Data, ":")
									If I <> 0 Then
										J = Val(Microsoft.VisualBasic.Left(Data, I - 1))
									Else
										GoTo 120
									End If
									If J < 0 Or J > 99 Then GoTo 120
									Art_Lay_Spec(KNo).Color = J
									GoTo ENDX
								End If
							Case Else
								GoTo ENDX
						End Select
					End If
120: 
					flg = 0 '  JobFile.FIL -> bsf変更190724
				End If
ENDX: 
130: 
			Loop 
140: 
			FileClose(FNo)

			
			Exit Sub
			
Err_Renamed: 
			' Erl() gives the last numbered label reached before the error. An open failure (100)
			' exits, reading past the end (110) jumps to 140 to close the file, and any other
			' error resumes at the next statement.
			If Erl() = 100 Then Exit Sub
			If Erl() = 110 Then Resume 140
			Resume Next
		End Sub
		
		''' <summary>
		''' Same reader pattern as GetBSF, applied to the .wsf file. After the $wsf header, section
		''' 1 holds lines that begin with one of the WSFSCon keywords. Lines with the first keyword
		''' append an entry to Plane_Layer, whose count is kept in Plane_Layer(0).WireNo.
		''' </summary>
		Private Sub GetWSF()
			Dim Data As String
			Dim SNO As Short
			Dim pointer As Integer
			Dim I, J As Short
			Dim flg As Short
			Dim fn As String
			Dim FNo As Short
			Dim STR2, tstr As String
			
			On Error GoTo Err_Renamed
			
			If CR_NAME = "" Then Exit Sub
			
			Plane_Layer(0).WireNo = 0
			
			fn = CR_DATA & "\" & CR_NAME & ".wsf"
			fn = CheckTerminator(fn)
			FNo = FreeFile
100: 
			FileOpen(FNo, fn, OpenMode.Input)
			
			flg = - 1
			Do
110: 
				Data = LineInput(FNo)
				
				STR2 = ""
				For pointer = 1 To Len(Data)
					tstr = Mid(Data, pointer, 1)
					I = Asc(tstr)
					If I <> 32 And I <> 9 Then
						STR2 = STR2 & tstr
					End If
				Next 
				Data = STR2
				Data = LCase(Data)
				
				STR2 = Microsoft.VisualBasic.Left(Data, 2)
				If STR2 = "" Or STR2 = "/*" Then
				Else
					If Microsoft.VisualBasic.Left(Data, 4) = "$wsf" Then '  JobFile.FIL -> bsf変更190724
					Else
						Select Case flg
							Case 0
								STR2 = Data
								If Microsoft.VisualBasic.Right(STR2, 1) = "{" Then
									STR2 = Microsoft.VisualBasic.Left(STR2, Len(STR2) - 1)
								End If
								For I = 1 To Val(WSFCon(0))
									If STR2 = WSFCon(I) Then
										flg = I
										GoTo ENDX
									End If
								Next I
								GoTo ENDX
							Case 1
								If Data = "}" Then GoTo 120
								For I = 1 To Val(WSFSCon(0))
									If Microsoft.VisualBasic.Left(Data, Len(WSFSCon(I))) = WSFSCon(I) Then Exit For
								Next I
								If I > WSFSCon(0) Then GoTo ENDX
								Data = Microsoft.VisualBasic.Right(Data, Len(Data) - I)
								Select Case I
									Case 1
										J = InStr(1, Data, ":")
										If J = 0 Then GoTo 120
										' The first field is a wire number with one character on
										' each side, e.g. "(3)" gives 3. Numbers outside 1 to 32
										' end the section.
										STR2 = Microsoft.VisualBasic.Left(Data, J - 1)
										SNO = Val(Mid(STR2, 2, Len(STR2) - 2))
										If SNO < 1 Or SNO > 32 Then GoTo 120
										Plane_Layer(0).WireNo = Plane_Layer(0).WireNo + 1
										Plane_Layer(Plane_Layer(0).WireNo).WireNo = SNO
										Data = Microsoft.VisualBasic.Right(Data, Len(Data) - J)
										' The signal name runs up to the next colon, or up to a
										' semicolon when it is the last field.
										J = InStr(1, Data, ":")
										If J = 0 Then
											J = InStr(1, Data, ";")
										End If
										If J <> 0 Then
											Plane_Layer(Plane_Layer(0).WireNo).SIG = Microsoft.VisualBasic.Left(Data, J - 1)
										Else
											GoTo 120
										End If
								End Select
								GoTo ENDX
							Case Else
								GoTo ENDX
						End Select
					End If
120: 
					flg = 0 '  JobFile.FIL -> bsf変更190724
				End If
ENDX: 
130: 
			Loop 
140: 
			FileClose(FNo)
			
			Exit Sub
			
Err_Renamed: 
			If Erl() = 100 Then Exit Sub
			If Erl() = 110 Then Resume 140
			Resume Next
		End Sub
		
		''' <summary>
		''' Reads the .ccf file the same way and collects net names: section 1 lines go to Power and
		''' section 2 lines to Ground. Both lists are 1-based, with counts in nPower and nGround.
		''' The name is the text before the first colon, lines without a colon are skipped and "}"
		''' ends the section.
		''' </summary>
		Private Sub GetCCF()
			Dim Data As String
			Dim pointer As Integer
			Dim I As Short
			Dim flg As Short
			Dim fn As String
			Dim FNo As Short
			Dim STR2, tstr As String
			
			On Error GoTo Err_Renamed
			
			If CR_NAME = "" Then Exit Sub
			
			nPower = 0
			nGround = 0
			
			fn = CR_DATA & "\" & CR_NAME & ".ccf"
			fn = CheckTerminator(fn)
			FNo = FreeFile
100: 
			FileOpen(FNo, fn, OpenMode.Input)
			flg = - 1
			Do
110: 
				Data = LineInput(FNo)
				
				STR2 = ""
				For pointer = 1 To Len(Data)
					tstr = Mid(Data, pointer, 1)
					I = Asc(tstr)
					If I <> 32 And I <> 9 Then
						STR2 = STR2 & tstr
					End If
				Next 
				Data = STR2
				Data = LCase(Data)
				
				STR2 = Microsoft.VisualBasic.Left(Data, 2)
				If STR2 = "" Or STR2 = "/*" Then
				Else
					If Microsoft.VisualBasic.Left(Data, 4) = "$ccf" Then '  JobFile.FIL -> bsf変更190724
					Else
						Select Case flg
							Case 0
								STR2 = Data
								If Microsoft.VisualBasic.Right(STR2, 1) = "{" Then
									STR2 = Microsoft.VisualBasic.Left(STR2, Len(STR2) - 1)
								End If
								For I = 1 To Val(CCFCon(0))
									If STR2 = CCFCon(I) Then
										flg = I
										GoTo ENDX
									End If
								Next I
								GoTo ENDX
							Case 1
								If Data = "}" Then GoTo 120
								I = InStr(1, Data, ":")
								If I = 0 Then GoTo ENDX
								nPower = nPower + 1
								ReDim Preserve Power(nPower)
								Power(nPower) = Microsoft.VisualBasic.Left(Data, I - 1)
								GoTo ENDX
							Case 2
								If Data = "}" Then GoTo 120
								I = InStr(1, Data, ":")
								If I = 0 Then GoTo ENDX
								nGround = nGround + 1
								ReDim Preserve Ground(nGround)
								Ground(nGround) = Microsoft.VisualBasic.Left(Data, I - 1)
								GoTo ENDX
							Case Else
								GoTo ENDX
						End Select
					End If
120: 
					flg = 0 '  JobFile.FIL -> bsf変更190724
				End If
ENDX: 
130: 
			Loop 
140: 
			FileClose(FNo)

            Exit Sub

Err_Renamed: 
            If Erl() = 100 Then Exit Sub
            If Erl() = 110 Then Resume 140
            Resume Next
		End Sub
		
		Private Sub GetHOL(ByRef ex As String)
			Dim Data As String
			Dim pointer As Integer
			Dim I, J As Short
			Dim A As Single
			Dim flg As Boolean
			Dim LNO As Short
			Dim fn As String
			Dim FNo As Short
			Dim str0, STR2, tstr As String
			
			On Error GoTo Err_Renamed

            If CR_NAME = "" Then Exit Sub
            
			fn = CR_DATA & "\" & CR_NAME & "." & ex
			fn = CheckTerminator(fn)
			FNo = FreeFile
100: 
			FileOpen(FNo, fn, OpenMode.Input)
			
			flg = False
			str0 = ""
			Do
110: 
				Data = LineInput(FNo)
				
				STR2 = ""
				For pointer = 1 To Len(Data)
					tstr = Mid(Data, pointer, 1)
					I = Asc(tstr)
					If I <> 32 And I <> 9 Then
						STR2 = STR2 & tstr
					End If
				Next 
				Data = STR2
				Data = LCase(Data)
				
				If flg = True Then
					If Microsoft.VisualBasic.Right(Data, 2) = "*/" Then
						flg = False
					End If
				ElseIf Microsoft.VisualBasic.Left(Data, 2) = "/*" Then 
					If Microsoft.VisualBasic.Right(Data, 2) <> "*/" Then
						flg = True
					End If
				Else
					' Text accumulates until a semicolon appears, so a statement may span several
					' lines. str0 is cleared after each complete statement, whether or not it
					' matched.
					str0 = str0 & Data
					If InStr(1, str0, ";") <> 0 Then
						If Microsoft.VisualBasic.Left(str0, 3) <> "lay" Then GoTo ENDX
						'FILE_LYOUTからフォーマット変更
						If InStr(4, str0, "hol") = 0 Then GoTo ENDX
						'ワイヤーとも
						J = InStr(4, str0, ":")
						If J <> 0 Then
							STR2 = Mid(str0, 4, J - 4)
						Else
							GoTo ENDX
						End If
						
						If Microsoft.VisualBasic.Left(STR2, 1) <> "(" Or Microsoft.VisualBasic.Right(STR2, 1) <> ")" Then
							GoTo ENDX
						End If
						
						' Trace for "lay(3):hol:x:y:0.8:z;": STR2 is "(3)", so LNO is 3. The rest
						' is cut to "hol:x:y:0.8:z;", the hol tag is checked, two fields are
						' dropped, and Val("0.8") gives the size.
						LNO = Val(Mid(STR2, 2, Len(STR2) - 2))
						If LNO < 1 Or LNO > 128 Then GoTo ENDX
						' hly goes into the spare slot before the remaining checks; the slot only
						' counts once HolTno is advanced below.
						HolTbl(HolTno).hly = LNO
						str0 = Microsoft.VisualBasic.Right(str0, Len(str0) - J)
						J = InStr(1, str0, ":")
						If J <> 0 Then
							If Microsoft.VisualBasic.Left(str0, J - 1) <> "hol" Then
								GoTo ENDX
							End If
							str0 = Microsoft.VisualBasic.Right(str0, Len(str0) - J)
							J = InStr(1, str0, ":")
							If J <> 0 Then
								str0 = Microsoft.VisualBasic.Right(str0, Len(str0) - J)
								J = InStr(1, str0, ":")
								If J <> 0 Then
									str0 = Microsoft.VisualBasic.Right(str0, Len(str0) - J)
									J = InStr(1, str0, ":")
									If J <> 0 Then
										A = Val(Microsoft.VisualBasic.Left(str0, J - 1))
										HolTbl(HolTno).hsz = A
										HolTbl(HolTno).SCD = 0
										' Each accepted entry grows the array by one, so HolTbl
										' always keeps one unused slot at index HolTno.
										HolTno = HolTno + 1
										ReDim Preserve HolTbl(HolTno)
									End If
								End If
							End If
						End If
ENDX: 
120: 
						str0 = ""
					End If
				End If
130: 
			Loop 
140: 
			FileClose(FNo)
			Exit Sub
			
Err_Renamed: 
			If Erl() = 100 Then Exit Sub
			If Erl() = 110 Then Resume 140
			Resume Next

		End Sub
		
		''' <summary>
		''' Sorts HolTbl(0 to HolTno - 1) by layer, then by size, drops exact duplicates and numbers
		''' the remaining entries from 200. For example, (2, 0.5), (1, 0.3), (1, 0.3), (1, 0.8)
		''' sorts to (1, 0.3), (1, 0.3), (1, 0.8), (2, 0.5). The second entry is then removed,
		''' leaving three entries with SCD 200, 201 and 202.
		''' </summary>
		Private Sub SetHol()
			Dim I, J As Short
			Dim LPos As Short
			Dim wk As Holtabl
			
			If HolTno = 0 Then Exit Sub

            ' Each pass bubbles the largest remaining entry up to index J. Equal layers are
            ' ordered by size, and equal pairs stay in place.
            For J = HolTno - 1 To 0 Step -1
				For I = 1 To J
					If HolTbl(I - 1).hly < HolTbl(I).hly Then
					ElseIf HolTbl(I - 1).hly > HolTbl(I).hly Then 
						wk = HolTbl(I)
						HolTbl(I) = HolTbl(I - 1)
						HolTbl(I - 1) = wk
					Else
						If HolTbl(I - 1).hsz <= HolTbl(I).hsz Then
						Else
							wk = HolTbl(I)
							HolTbl(I) = HolTbl(I - 1)
							HolTbl(I - 1) = wk
						End If
					End If
				Next I
			Next J
            ' GetHOL leaves SCD at 0 for every entry, so a 1 here marks an entry equal to its
            ' sorted predecessor.
            For I = 1 To HolTno - 1
				If HolTbl(I).hly = HolTbl(I - 1).hly And HolTbl(I).hsz = HolTbl(I - 1).hsz Then
					HolTbl(I).SCD = 1
				End If
			Next I
			' Compaction starts at 1 because entry 0 can never be a duplicate; LPos ends up as the
			' new count.
			LPos = 1
            For I = 1 To HolTno - 1
				If HolTbl(I).SCD = 0 Then
					HolTbl(LPos) = HolTbl(I)
					LPos = LPos + 1
				End If
			Next I

			HolTno = LPos
			For I = 0 To HolTno - 1
				HolTbl(I).SCD = 200 + I
			Next I
			
		End Sub
		
		''' <summary>
		''' Appends one ArtTbl entry for the lowest layer number from 1 to 255 whose attribute
		''' equals ZOK, with colour 22 and contour modes. The attribute comes from LAY_Zno when
		''' BoardType is 0 and from LayerZoku otherwise. When no layer has that attribute, nothing
		''' is appended.
		''' </summary>
		Private Sub AddArtTbl(ByRef ZOK As Short, ByRef ano As Short)
			Dim I As Short
            Dim L_ZOK As Short

			For I = 1 To 255
                L_ZOK = If(BoardType = 0, LAY_Zno(I), LayerZoku(I))
				If L_ZOK = ZOK Then
					ReDim Preserve ArtTbl(ArtTno)
                    ArtTbl(ArtTno).LNO = I
                    ArtTbl(ArtTno).ano = ano
                    ArtTbl(ArtTno).col = "22"
                    ArtTbl(ArtTno).mod_Renamed = ""
                    ArtTbl(ArtTno).wmd = "CONTOUR"
                    ArtTbl(ArtTno).smd = "CONTOUR"
					ArtTno = ArtTno + 1
					Exit For
				End If
			Next 
		End Sub

        ''' <summary>
        ''' Gives art layer LNO to the first table entry whose layer attribute equals ano, adding an
        ''' entry for that attribute when none exists. With AutoSet at 0 it does nothing.
        ''' </summary>
        Private Sub SetAno(ByRef ano As Short, ByRef LNO As Short)
            Dim I As Short
            Dim L_ZOK As Short

            If AutoSet = 0 Then Exit Sub

            For I = 0 To ArtTno - 1
                L_ZOK = If(BoardType = 0, LAY_Zno(ArtTbl(I).LNO), LayerZoku(ArtTbl(I).LNO))
                If L_ZOK = ano Then
                    ModAno(I, ano, LNO)
                    Exit For
                End If
            Next
            If I = ArtTno Then
                AddArtTbl(ano, 0)
                ModAno(I, ano, LNO)
            End If
		End Sub
		
		''' <summary>
		''' Gives entry i the art number LNO and hands i's old number to whichever entry held LNO,
		''' so the two swap and art numbers stay unique. Example: with A holding 5 and B holding 7,
		''' ModAno(A, x, 7) leaves A with 7, B with 5 and x with 5, because ano is ByRef.
		''' </summary>
		Private Sub ModAno(ByRef i As Short, ByRef ano As Short, ByRef LNO As Short)
			Dim I2 As Short
			
			ano = ArtTbl(i).ano
            For I2 = 0 To ArtTno - 1
				If ArtTbl(I2).ano = LNO Then
					Exit For
				End If
			Next I2
			If I2 < ArtTno Then
				ArtTbl(I2).ano = ano
			End If
			ArtTbl(i).ano = LNO
		End Sub
		
		''' <summary>
		''' Builds the art-layer table for the CR job unless CR_DATA already holds a non-empty
		''' artlayr.cr. In that case the art-layer button is disabled and CR_ARTDEL stays False.
		''' Otherwise it loads the template table from SYS_DIR and reads the .bsf file. It then maps
		''' wire layers to attributes, completes the paired entries, drops entries without an art
		''' number and applies colours.
		''' </summary>
		Private Sub SetArtTbl()
			Dim I As Short
			Dim ly, ano_P, ano_N, i1, i3 As Short
			Dim ano_X, ano_Z, ano_H, ano_T, PN(1) As Short
			Dim NegaA As Short
            Dim LNO As Short
            Dim L_Zoku As Short
            Dim notok As Integer
            Dim tblName As String
			
			On Error GoTo Err_Renamed
			
            cmdArtlayr.Enabled = True
			If CR_NAME = "" Then
				cmdArtlayr.Enabled = False
				Exit Sub
			End If
100: 
			' A missing file raises under label 100, and the handler sets notok to 0 and resumes
			' at the size test. Missing and empty files are therefore treated alike.
			notok = FileLen(CR_DATA & "\artlayr.cr")
			If notok > 0 Then
				CR_ARTDEL = False
				cmdArtlayr.Enabled = False
				Exit Sub
			End If
			CR_ARTDEL = True
            tblName = ResourcesGetString(4539) + ".cr"
            ' The template name is a resource string with ".cr" appended.
            Call ConvertArtlayrtoTB(PathUtility.SYS_DIR, tblName)
            Call GetBSF()
            For I = 0 To ArtTno - 1    'ArtTbl情報を初期値に戻す
                ArtTbl(I).col = "22"
                If ArtTbl(I).mod_Renamed <> "CLEAR" Then    '"CLEAR"を選択時はアートレイヤ設定を残す
                ArtTbl(I).mod_Renamed = ""
                End If
                ArtTbl(I).wmd = "CONTOUR"
                ArtTbl(I).smd = "CONTOUR"
            Next
            Contour_Lay_No = 0
            If Contour_Lay_No <> 0 Then
                For LNO = 0 To ArtTno - 1
                    L_Zoku = If(BoardType = 0, LAY_Zno(ArtTbl(LNO).LNO), LayerZoku(ArtTbl(LNO).LNO))
                    If L_Zoku = 1 Then
                        ModAno(LNO, ano_P, Contour_Lay_No)
                        Exit For
                    End If
                Next
                If LNO = ArtTno Then
                    Call AddArtTbl(1, 0)
                    ModAno(LNO, ano_P, Contour_Lay_No)
                End If
            End If
			' Wire layers are mapped in order: the first to attribute 2 and the last to 12. Inner
			' layers with pn 0 get 31, 32 and so on. Other inner layers alternate 91, 61, 92, 62,
			' because i3 starts at 1 and flips after each one. A single wire layer matches only
			' Case 1.
			NegaA = 0
			PN(0) = 0
			PN(1) = 0
			i3 = 1
			If Wire_Lay_Spec(0).ArtLay <> 0 Then
				For I = 1 To Wire_Lay_Spec(0).ArtLay
					ly = Wire_Lay_Spec(I).ArtLay
					Select Case I
						Case 1
							' ano_N and ano_P keep the first and last wire layers' art numbers for
							' the paired entries below. With no wire layers, both stay 0.
							ano_N = ly
							Call SetAno(2, ly)
						Case Wire_Lay_Spec(0).ArtLay
							ano_P = ly
							Call SetAno(12, ly)
						Case Else
							If Wire_Lay_Spec(I).pn = 0 Then
								NegaA = NegaA + 1
								Call SetAno(30 + NegaA, ly)
							Else
								PN(i3) = PN(i3) + 1
								Call SetAno(60 + (30 * i3) + PN(i3), ly)
								i3 = i3 Xor 1
							End If
					End Select
                Next
            End If
			ano_X = 0
			ano_Z = 0
			ano_H = 0
			ano_T = 0
            ' Attributes 9 and 10 take the first wire layer's art number and 19 and 20 the last
            ' one's, with modes COC and HAR. Attributes 4 and 14 only get the modes RT and RB.
            For I = 0 To ArtTno - 1
                L_Zoku = If(BoardType = 0, LAY_Zno(ArtTbl(I).LNO), LayerZoku(ArtTbl(I).LNO))
                Select Case L_Zoku
					Case 9
                        ArtTbl(I).ano = ano_N
						ArtTbl(I).mod_Renamed = "COC"
						ano_X = 1
					Case 10
                        ArtTbl(I).ano = ano_N
						ArtTbl(I).mod_Renamed = "HAR"
						ano_Z = 1
					Case 19
                        ArtTbl(I).ano = ano_P
						ArtTbl(I).mod_Renamed = "COC"
						ano_H = 1
					Case 20
                        ArtTbl(I).ano = ano_P
						ArtTbl(I).mod_Renamed = "HAR"
						ano_T = 1
					Case 4
						ArtTbl(I).mod_Renamed = "RT"
					Case 14
						ArtTbl(I).mod_Renamed = "RB"
				End Select
			Next I
            ' Each of the four paired attributes gets an entry even when the template lacked one.
            ' The new entry comes from the lowest layer with that attribute.
            If ano_X = 0 Then
                Call AddArtTbl(9, ano_N)
                ArtTbl(ArtTno - 1).mod_Renamed = "COC"
            End If
            If ano_Z = 0 Then
                Call AddArtTbl(10, ano_N)
                ArtTbl(ArtTno - 1).mod_Renamed = "HAR"
            End If
            If ano_H = 0 Then
                Call AddArtTbl(19, ano_P)
                ArtTbl(ArtTno - 1).mod_Renamed = "COC"
            End If
            If ano_T = 0 Then
                Call AddArtTbl(20, ano_P)
                ArtTbl(ArtTno - 1).mod_Renamed = "HAR"
            End If
			' Entries whose art number is still 0 are removed in place; for example, the paired
			' entries when no wire layers were read.
			ly = 0
            For I = 0 To ArtTno - 1
                If ArtTbl(I).ano <> 0 Then
                    ArtTbl(ly) = ArtTbl(I)
                    ly = ly + 1
                End If
            Next
			ArtTno = ly
            ' Colours apply only after some colour line was read, and only when that entry's art
            ' layer received a colour; otherwise the default 22 stays. Format "00" keeps two
            ' digits, so 7 becomes 07.
            For i1 = 0 To ArtTno - 1
                If (Art_Lay_Spec(0).Color And (Art_Lay_Spec(ArtTbl(i1).ano).Color <> -1)) <> 0 Then
                    ArtTbl(i1).col = VB6.Format(Art_Lay_Spec(ArtTbl(i1).ano).Color, "00")
                End If
            Next

            Exit Sub
			
Err_Renamed: 
			If Erl() = 100 Then
				notok = 0
				Resume Next
			End If
			Resume Next
		End Sub
		
		''' <summary>
		''' Rebuilds HolTbl from the job's MDF and UDF files unless a non-empty holtabl.cr exists in
		''' CR_DATA. CR_HOLDEL records that the table was built here, so cmdExec writes it and
		''' FormClosed deletes it.
		''' </summary>
		Private Sub SetHolTbl()
			Dim nextdata As Integer
			
			On Error GoTo Err_Renamed
			
			If CR_NAME = "" Then Exit Sub
100: 
			nextdata = FileLen(CR_DATA & "\holtabl.cr")
			If nextdata > 0 Then
				CR_HOLDEL = False
				Exit Sub
			End If
			CR_HOLDEL = True
			' Starts with an empty table holding only the spare slot. Both files add to it, so
			' SetHol merges duplicates across the two files.
			HolTno = 0
			ReDim HolTbl(0)
            Call GetHOL("MDF")
            Call GetHOL("UDF")
			Call SetHol()
			
			Exit Sub
			
Err_Renamed: 
			If Erl() = 100 Then
				nextdata = 0
				Resume Next
			End If
			Resume Next
		End Sub
		
		''' <summary>
		''' Unless CR_DATA holds a non-empty crparam.cr, checks which of the five companion files
		''' exist with content. Each file is named CR_NAME plus a CRPPrmPF extension, and CRPPrm.pf
		''' gets 1 or 0 for it.
		''' </summary>
		Private Sub SetParam()
			Dim I As Short
			Dim nextdata As Integer
			
			On Error GoTo Err_Renamed
			
			If CR_NAME = "" Then Exit Sub
100: 
			nextdata = FileLen(CR_DATA & "\crparam.cr")
			If nextdata > 0 Then
				CR_PRMDEL = False
				Exit Sub
			End If
			CR_PRMDEL = True
			For I = 0 To 4
110: 
				' A missing file raises under label 110; the handler sets nextdata to 0 and
				' resumes at the test, so the flag becomes 0.
				nextdata = FileLen(CR_DATA & "\" & CR_NAME & "." & CRPPrmPF(I))
				If nextdata > 0 Then
					CRPPrm.pf(I) = 1
				Else
					CRPPrm.pf(I) = 0
				End If
			Next I
			
			Exit Sub
			
Err_Renamed: 
			If Erl() = 100 Then
				nextdata = 0
				Resume Next
			End If
			If Erl() = 110 Then
				nextdata = 0
				Resume Next
			End If
			Resume Next
		End Sub
		
		''' <summary>
		''' Returns a path whose file has CRLF line ends, for LineInput. When the first 256
		''' characters already contain CRLF, or the file cannot be opened, fn comes back unchanged.
		''' Otherwise the file is copied to TEMP_DIR &amp; "w" with each LF turned into CRLF, and
		''' that path is returned. Every call reuses the same temporary file.
		''' </summary>
		Function CheckTerminator(ByRef fn As String) As String
			Dim x As String
			Dim FNo, FNo2 As Short
			Dim str1, str2 As String
			Dim J As Short
			
			On Error GoTo Err_Renamed
			
			CheckTerminator = fn
            FNo = FreeFile
100: 
            FileOpen(FNo, fn, OpenMode.Input)
            ' str1 starts as Nothing, which Len treats as 0, and at most 256 characters are
            ' sampled.
            Do Until EOF(FNo) Or Len(str1) = 256
                str1 = str1 & InputString(FNo, 1)
            Loop
            FileClose(FNo)
			
			J = InStr(1, str1, vbCrLf)
			If J <> 0 Then Exit Function
			
			str2 = PathUtility.TEMP_DIR & "w"
110: 
			' The old copy is deleted first, because binary mode writes from the start of an
			' existing file without shortening it.
			FileDelete(str2)
			FNo = FreeFile
			FileOpen(FNo, fn, OpenMode.Input)
			FNo2 = FreeFile
			FileOpen(FNo2, str2, OpenMode.Binary)
			
			str1 = ""
			Do
200: 
				' Reading past the end raises an error under label 200 and resumes at 300, which
				' ends the loop; one character is read at a time, so none is lost.
				x = InputString(FNo, 1)
				
				str1 = str1 & x
				' Each complete line in the buffer is written with CRLF. The remainder is a
				' partial line: it waits for more characters and is written at label 300 when
				' input ends.
				Do While True
					J = InStr(1, str1, vbLf)
					If J = 0 Then
						Exit Do
					End If
					x = Microsoft.VisualBasic.Left(str1, J - 1) & vbCrLf
					FilePut(FNo2, x)
					str1 = Microsoft.VisualBasic.Right(str1, Len(str1) - J)
				Loop
			Loop
			
300: 
			FilePut(FNo2, str1)
			FileClose(FNo)
			FileClose(FNo2)
			CheckTerminator = str2
			
			Exit Function
			
Err_Renamed: 
			If Erl() = 100 Then Exit Function
			If Erl() = 200 Then Resume 300
			Resume Next
		End Function
		
		''' <summary>
		''' Loads the path state, first from the shared form's CR_* members. Every value except
		''' CR_INOUT is then read again from Config.View(), so the configuration wins and the mode
		''' comes only from the form. DFLAG is stored there as text and converted with CBool.
		''' </summary>
		Private Sub SaveCR()
			' Errors are skipped one statement at a time, so a value that cannot be read leaves
			' its field as it was.
			On Error Resume Next
            With My.Forms.MIRACLE_1
                CR_DATA = .CR_DATA
                CR_NAME = .CR_NAME

                CR_KDATA = .CR_KDATA
                CR_KNAME = .CR_KNAME
                CR_PRM = .CR_PRM

                CR_SYS = .CR_SYS
                CR_DDATA = .CR_DDATA
                CR_DFLAG = .CR_DFLAG

                CR_INOUT = .CR_INOUT

                CR_ORG = .CR_ORG
                CR_ORG_NAME = .CR_ORG_NAME

                CR_NEW = .CR_NEW
                CR_NEW_NAME = .CR_NEW_NAME

                CR_PUT = .CR_PUT
                CR_PUT_NAME = .CR_PUT_NAME
            End With

            CR_DATA = DataSetLibrary.FilePackage.SubFileLyoutModule.Config.View().DATA
            CR_NAME = DataSetLibrary.FilePackage.SubFileLyoutModule.Config.View().NAME

            CR_KDATA = DataSetLibrary.FilePackage.SubFileLyoutModule.Config.View().KDATA
            CR_KNAME = DataSetLibrary.FilePackage.SubFileLyoutModule.Config.View().KNAME
            CR_PRM = DataSetLibrary.FilePackage.SubFileLyoutModule.Config.View().PRM

            CR_SYS = DataSetLibrary.FilePackage.SubFileLyoutModule.Config.View().SYS
            CR_DDATA = DataSetLibrary.FilePackage.SubFileLyoutModule.Config.View().DDATA
            CR_DFLAG = CBool(DataSetLibrary.FilePackage.SubFileLyoutModule.Config.View().DFLAG)

            CR_ORG = DataSetLibrary.FilePackage.SubFileLyoutModule.Config.View().ORG
            CR_ORG_NAME = DataSetLibrary.FilePackage.SubFileLyoutModule.Config.View().ORG_NAME

            CR_NEW = DataSetLibrary.FilePackage.SubFileLyoutModule.Config.View()._NEW
            CR_NEW_NAME = DataSetLibrary.FilePackage.SubFileLyoutModule.Config.View().NEW_NAME

            CR_PUT = DataSetLibrary.FilePackage.SubFileLyoutModule.Config.View().PUT
            CR_PUT_NAME = DataSetLibrary.FilePackage.SubFileLyoutModule.Config.View().PUT_NAME
		End Sub
		
		''' <summary>
		''' Pushes the current paths into both stores that SaveCR reads. It first re-derives the
		''' fields from the full paths in the text-box Tags, so what the boxes hold is what gets
		''' stored. In CR-IN mode, box 1 holds only the target name.
		''' </summary>
		Private Sub RestoreCR()
			On Error Resume Next
            If CR_INOUT = 0 Then
                Me.CutCRPath(Me.txtCR(0).Tag) '変換元CRアスキーデータのディレクトリーとネームを分離する
                CR_KNAME = Me.txtCR(1).Tag '変換先基板データのネーム
            Else
                Me.CutCRKPath(Me.txtCR(2).Tag) '変換元基板データのディレクトリーとネームを分離する
                Me.CutCRPath(Me.txtCR(3).Tag) '変換先CRアスキーデータのディレクトリーとネームを分離する
			End If

            With My.Forms.MIRACLE_1
                .CR_DATA = CR_DATA
                .CR_NAME = CR_NAME

                .CR_KDATA = CR_KDATA
                .CR_KNAME = CR_KNAME
                .CR_PRM = CR_PRM
                
                .CR_SYS = CR_SYS
                .CR_DDATA = CR_DDATA
                .CR_DFLAG = CR_DFLAG

                .CR_ORG = CR_ORG
                .CR_ORG_NAME = CR_ORG_NAME

                .CR_NEW = CR_NEW
                .CR_NEW_NAME = CR_NEW_NAME

                .CR_PUT = CR_PUT
                .CR_PUT_NAME = CR_PUT_NAME
            End With

            DataSetLibrary.FilePackage.SubFileLyoutModule.Config.View().DATA = CR_DATA
            DataSetLibrary.FilePackage.SubFileLyoutModule.Config.View().NAME = CR_NAME

            DataSetLibrary.FilePackage.SubFileLyoutModule.Config.View().KDATA = CR_KDATA
            DataSetLibrary.FilePackage.SubFileLyoutModule.Config.View().KNAME = CR_KNAME
            DataSetLibrary.FilePackage.SubFileLyoutModule.Config.View().PRM = CR_PRM

            DataSetLibrary.FilePackage.SubFileLyoutModule.Config.View().SYS = CR_SYS
            DataSetLibrary.FilePackage.SubFileLyoutModule.Config.View().DDATA = CR_DDATA
            ' Stored as text; SaveCR reads it back with CBool.
            DataSetLibrary.FilePackage.SubFileLyoutModule.Config.View().DFLAG = CStr(CR_DFLAG)

            DataSetLibrary.FilePackage.SubFileLyoutModule.Config.View().ORG = CR_ORG
            DataSetLibrary.FilePackage.SubFileLyoutModule.Config.View().ORG_NAME = CR_ORG_NAME

            DataSetLibrary.FilePackage.SubFileLyoutModule.Config.View()._NEW = CR_NEW
            DataSetLibrary.FilePackage.SubFileLyoutModule.Config.View().NEW_NAME = CR_NEW_NAME

            DataSetLibrary.FilePackage.SubFileLyoutModule.Config.View().PUT = CR_PUT
            DataSetLibrary.FilePackage.SubFileLyoutModule.Config.View().PUT_NAME = CR_PUT_NAME
		End Sub
		
		''' <summary>
		''' Load calls this after frmCR_InitString, so this caption replaces the one set there.
		''' </summary>
		Private Sub SetDefault()
            If CR_DFLAG = True Then
                chkDefault.Text = ResourcesGetString(4272)
            Else
                chkDefault.Text = ResourcesGetString(4273)
            End If
		End Sub

		''' <summary>
		''' Splits a path at the last backslash into CR_DATA, without the trailing backslash, and
		''' CR_NAME, without its last extension. "C:\pcb\job1.bsf" gives "C:\pcb" and "job1", while
		''' "job1.bsf" alone gives an empty CR_DATA and ".bsf" gives an empty name. CheckLog runs
		''' last because the log buttons depend on CR_NAME.
		''' </summary>
		Private Sub CutCRPath(ByRef s As String)
			Dim I As Short

			CR_DATA = Microsoft.VisualBasic.Left(s, StrRev(s, "\"))
			If CR_DATA <> "" Then CR_DATA = Microsoft.VisualBasic.Left(CR_DATA, Len(CR_DATA) - 1)
			CR_NAME = Microsoft.VisualBasic.Right(s, Len(s) - StrRev(s, "\"))
			I = StrRev(CR_NAME, ".")
			If I > 0 Then
				CR_NAME = Microsoft.VisualBasic.Left(CR_NAME, I)
				If CR_NAME <> "" Then CR_NAME = Microsoft.VisualBasic.Left(CR_NAME, Len(CR_NAME) - 1)
			End If
			Call CheckLog()
		End Sub
		
		''' <summary>
		''' Same split as CutCRPath, for CR_KDATA and CR_KNAME, without the log refresh.
		''' </summary>
		Private Sub CutCRKPath(ByRef s As String)
			Dim I As Short

			CR_KDATA = Microsoft.VisualBasic.Left(s, StrRev(s, "\"))
			If CR_KDATA <> "" Then
				CR_KDATA = Microsoft.VisualBasic.Left(CR_KDATA, Len(CR_KDATA) - 1)
			End If
			CR_KNAME = Microsoft.VisualBasic.Right(s, Len(s) - StrRev(s, "\"))
			I = StrRev(CR_KNAME, ".")
			If I > 0 Then
				CR_KNAME = Microsoft.VisualBasic.Left(CR_KNAME, I)
				If CR_KNAME <> "" Then
					CR_KNAME = Microsoft.VisualBasic.Left(CR_KNAME, Len(CR_KNAME) - 1)
				End If
			End If
		End Sub
		
		''' <summary>
		''' Text before the last backslash; "C:\a\b.cr" gives "C:\a", and a path with no backslash
		''' gives an empty string.
		''' </summary>
		Private Function GetDirName(ByRef s As String) As String
			GetDirName = Microsoft.VisualBasic.Left(s, StrRev(s, "\"))
			If GetDirName <> "" Then GetDirName = Microsoft.VisualBasic.Left(GetDirName, Len(GetDirName) - 1)
		End Function
		
		''' <summary>
		''' Text after the last backslash, with the extension kept; with no backslash, the whole
		''' string.
		''' </summary>
		Private Function GetFileName(ByRef s As String) As String
			GetFileName = Microsoft.VisualBasic.Right(s, Len(s) - StrRev(s, "\"))
		End Function
		
		''' <summary>
		''' Text after the last dot; with no dot, the whole string is returned.
		''' </summary>
		Private Function GetExtName(ByRef s As String) As String
			GetExtName = Microsoft.VisualBasic.Right(s, Len(s) - StrRev(s, "."))
		End Function
		
		''' <summary>
		''' Validates the stored paths for an action and shows an exclamation message (style 48) for
		''' the first missing one. F is 0 for conversion, 1 for table generation and 2 for any
		''' action that needs a CR job. Returns True when every check passes or F has any other
		''' value.
		''' </summary>
		Private Function CheckPath(ByRef F As Short) As Boolean
			
			Select Case F
				Case 0
                    If CR_NAME = "" Or CR_KNAME = "" Then
                        MsgboxS(ResourcesGetString(6745), 48, ResourcesGetString(1562)) '"変換対象のデータが設定されていません"
                        CheckPath = False
                        Exit Function
                    End If
                    If CR_DDATA = "" And CR_DFLAG = True Then
                        MsgboxS(ResourcesGetString(2090), 48, ResourcesGetString(1562)) '"アートレイヤテーブルが設定されていません"
                        CheckPath = False
                        Exit Function
                    End If

                Case 1
                    Select Case CR_INOUT
                        Case 0
                            If CR_NAME = "" Then
                                MsgboxS(ResourcesGetString(6744), 48, ResourcesGetString(1562)) '"ＣＲアスキーデータが設定されていません"
                                CheckPath = False
                                Exit Function
                            End If
                        Case 1
                            ' CR-OUT checks the board source and the CR name, or, while the merge
                            ' panel is visible, all three merge paths.
                            If Me.fraMarge.Visible = False Then
                                If CR_KNAME = "" Or CR_NAME = "" Then
                                    MsgboxS(ResourcesGetString(4071), 48, ResourcesGetString(1562)) '"変換元ＣＲアスキーデータ及び変換先基板データが\n設定されていません。"
                                    CheckPath = False
                                    Exit Function
                                End If
                            Else
                                If CR_ORG = "" Or CR_ORG_NAME = "" Then
                                    MsgboxS(ResourcesGetString(4260), 48, ResourcesGetString(1562)) '"マージ元データが設定されていません"
                                    CheckPath = False
                                    Exit Function
                                End If
                                If CR_NEW = "" Or CR_NEW_NAME = "" Then
                                    MsgboxS(ResourcesGetString(4875), 48, ResourcesGetString(1562)) '"マージ後データが設定されていません"
                                    CheckPath = False
                                    Exit Function
                                End If
                                If CR_PUT = "" Or CR_PUT_NAME = "" Then
                                    MsgboxS(ResourcesGetString(2527), 48, ResourcesGetString(1562)) '"変換先(ＣＲ)データが設定されていません"
                                    CheckPath = False
                                    Exit Function
                                End If
                            End If
                    End Select
				Case 2
					If CR_NAME = "" Then
                        MsgboxS(ResourcesGetString(6744), 48, ResourcesGetString(1562)) '"ＣＲアスキーデータが設定されていません"
						CheckPath = False
						Exit Function
					End If
			End Select
			
			CheckPath = True
		End Function
		
		''' <summary>
		''' Enables cmdLog and cmdErr only when TEMP_DIR holds a non-empty .log or .err file named
		''' after CR_NAME. A missing file raises under label 10 or 30, and the handler skips to 20
		''' or 40, leaving that button disabled.
		''' </summary>
		Private Sub CheckLog()
			Dim flg As Boolean
			Dim fn As String
			Dim TMP As String
			
            On Error GoTo Err_Renamed
			TMP = PathUtility.TEMP_DIR
			
			flg = False
			fn = TMP & "\" & CR_NAME & ".log"
10: 
			If FileLen(fn) > 0 Then
				flg = True
			End If
20: 
			cmdLog.Enabled = flg
			
			flg = False
			fn = TMP & "\" & CR_NAME & ".err"
30: 
			If FileLen(fn) > 0 Then
				flg = True
			End If
40: 
			cmdErr.Enabled = flg
			
            Exit Sub
			
Err_Renamed: 
			If Erl() = 10 Then Resume 20
			If Erl() = 30 Then Resume 40
			Resume Next
		End Sub
		
		''' <summary>
		''' Stores the full path for box id in its Tag and a shortened copy in its Text. Boxes 0 and
		''' 3 show the CR job as directory\name without extension, and only when its .bsf exists;
		''' otherwise CR_NAME is cleared as well. Box 1 shows only CR_KNAME, box 4 the table
		''' directory, and the others directory\name.
		''' </summary>
		Private Sub SetPathText(ByRef id As Short)
            Select Case id
                Case 0, 3
                    If CR_NAME = "" Then
                        txtCR(id).Tag = ""
                    Else
                        If Not GetFileExists(CR_DATA & "\" & CR_NAME & ".bsf") Then
                            txtCR(id).Tag = ""
                            CR_NAME = ""
                        Else
                            txtCR(id).Tag = CR_DATA & "\" & CR_NAME
                        End If
                    End If
                Case 1
                    txtCR(id).Tag = CR_KNAME
                Case 2
                    If CR_KNAME = "" Then
                        txtCR(id).Tag = ""
                    Else
                        txtCR(id).Tag = CR_KDATA & "\" & CR_KNAME
                    End If
                Case 4
                    txtCR(id).Tag = CR_DDATA
                Case 5
                    If CR_ORG_NAME = "" Then
                        txtCR(id).Tag = ""
                    Else
                        txtCR(id).Tag = CR_ORG & "\" & CR_ORG_NAME
                    End If
                Case 6
                    If CR_NEW_NAME = "" Then
                        txtCR(id).Tag = ""
                    Else
                        txtCR(id).Tag = CR_NEW & "\" & CR_NEW_NAME
                    End If
                Case 7
                    If CR_PUT_NAME = "" Then
                        txtCR(id).Tag = ""
                    Else
                        txtCR(id).Tag = CR_PUT & "\" & CR_PUT_NAME
                    End If
            End Select
            ' Text gets the display copy; txtCR_Enter puts the Tag back while the box has focus.
            txtCR(id).Text = TrimPath(txtCR(id).Tag, PathMax)
		End Sub
		
		''' <summary>
		''' Returns the 1-based position of the last occurrence of the one-character F in s, or 0
		''' when it is absent. The callers rely on 0 to produce an empty directory part.
		''' </summary>
		Private Function StrRev(ByRef s As String, ByRef F As String) As Short
			Dim I, Pos As Short
			
			For I = Len(s) To 1 Step - 1
				If Mid(s, I, 1) = F Then
					Pos = I
					Exit For
				End If
			Next I
			StrRev = Pos
		End Function
		
		''' <summary>
		''' Shortens a path longer than lmax: it keeps the part up to the first backslash and as
		''' many trailing segments as fit after "...\". With lmax 40,
		''' "C:\aaaaaaaaaa\bbbbbbbbbb\cccccccccc\d.bsf" (41 characters) loses its first directory
		''' segment, giving "C:\...\bbbbbbbbbb\cccccccccc\d.bsf". If no cut fits, Cs is returned
		''' unchanged.
		''' </summary>
		Private Function TrimPath(ByRef Cs As String, ByRef lmax As Short) As String
			Dim KS As Object
			Dim S1 As String
			Dim S2 As String
			Dim len1 As Short
			
			TrimPath = Cs
			If Len(Cs) <= lmax Then Exit Function
			KS = InStr(Cs, "\")
			If KS = 0 Then Exit Function
			S1 = Microsoft.VisualBasic.Left(Cs, KS)
			S2 = Microsoft.VisualBasic.Right(Cs, Len(Cs) - KS)
			' The 4 reserves room for the "...\" inserted between the two parts.
			len1 = Len(S1) + 4
L1: 
			KS = InStr(S2, "\")
			If KS = 0 Then Exit Function
			S2 = Microsoft.VisualBasic.Right(S2, Len(S2) - KS)
			If Len(S2) + len1 > lmax Then GoTo L1
			TrimPath = S1 & "...\" & S2
		End Function
		
		''' <summary>
		''' Selects the box content so that typing replaces it; text made only of blanks is cleared
		''' instead.
		''' </summary>
		Private Sub SelValue(ByRef obj As System.Windows.Forms.TextBox)
			Dim ln As Short
			
			With obj
				ln = Len(Trim(.Text))
				If ln = 0 Then
					.Text = ""
				Else
					.SelectionStart = 0
					.SelectionLength = ln
				End If
			End With
		End Sub

        ''' <summary>
        ''' Hides the CR-IN inputs and buttons behind pnlWait, with a text chosen by tp: 1 for table
        ''' work, 2 for conversion. DoEvents repaints before the caller starts long work on the UI
        ''' thread, and the panel is centred once it is visible.
        ''' </summary>
        Private Sub WaitOn(ByRef tp As Short)
            On Error Resume Next
            Select Case tp
                Case 1
                    pnlWait.Text = ResourcesGetString(7499) 'パラメータ設定中です。しばらくお待ちください
                Case 2
                    pnlWait.Text = ResourcesGetString(7449) 'ＣＲ－ＩＮ変換中です。しばらくお待ちください
            End Select
            fraCRIN.Visible = False
            cmdExec.Visible = False
            cmdCancel.Visible = False
            cmdArtlayr.Visible = False
            ' ErrFlg records whether the log button was showing, so WaitOff restores exactly that
            ' state.
            If cmdLog.Visible = True Then
                cmdLog.Visible = False
                ErrFlg = True
            Else
                ErrFlg = False
            End If
            pnlWait.Visible = True
            System.Windows.Forms.Application.DoEvents()
            pnlWait.Left = (Me.Width - pnlWait.Width) / 2
            pnlWait.Top = (Me.Height - pnlWait.Height) / 2
            pnlWait.BringToFront()
            System.Windows.Forms.Application.DoEvents()
        End Sub

        ''' <summary>
        ''' Undoes WaitOn. FormClosed calls it, while FormClosing repeats the same steps itself.
        ''' </summary>
        Private Sub WaitOff()
            On Error Resume Next
            Me.fraCRIN.Visible = True
            Me.cmdExec.Visible = True
            Me.cmdCancel.Visible = True
            Me.cmdArtlayr.Visible = True
            If Me.ErrFlg = True Then Me.cmdLog.Visible = True
            Me.pnlWait.Visible = False
            System.Windows.Forms.Application.DoEvents()
        End Sub

        ''' <summary>
        ''' Runs a command-line conversion once. The timer and CmdLine are cleared first so that a
        ''' later tick cannot repeat it. It then runs the same steps as picking a source with button
        ''' 0 and invokes cmdExec directly. An empty job name stops it before the conversion.
        ''' </summary>
        Private Sub Timer1_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Timer1.Tick
            Dim fn As String

            Me.Timer1.Enabled = False
            fn = CmdLine
            CmdLine = ""
            Call CutCRPath(fn)
            If CR_NAME = "" Then
                Exit Sub
            End If
            Call SetPathText(0)
            Me.CR_KNAME = Me.CR_NAME
            Call SetPathText(1)
            System.Windows.Forms.Application.DoEvents()
            Call SetArtTbl()
            Call SetParam()
            Call cmdExec_Click(Me.cmdExec, New System.EventArgs())
        End Sub

		''' <summary>
		''' While the box has focus it shows the full path from Tag, selected for replacement.
		''' </summary>
		Private Sub txtCR_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtCR.Enter
			Dim Index As Short = txtCR.GetIndex(eventSender)
			
			Me.txtCR(Index).Text = Me.txtCR(Index).Tag
			Call SelValue(Me.txtCR(Index))
		End Sub

		''' <summary>
		''' Enter moves focus within the mode's pair of path boxes (0 and 1 for CR-IN, 2 and 3 for
		''' CR-OUT), or from box 4 onward to cmdExec, and the key is then swallowed.
		''' </summary>
		Private Sub txtCR_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtCR.KeyPress
			Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
			Dim Index As Short = txtCR.GetIndex(eventSender)
			Dim nxt As Short
			
			If KeyAscii = 13 Then
				If Index < 4 Then
					If CR_INOUT = 0 Then
						' In CR-OUT, box 3 gives (3 - 2 + 1) Mod 2 + 2 = 2, and box 2 gives 3.
						nxt = (Index + 1) Mod 2
					Else
						nxt = (Index - 2 + 1) Mod 2 + 2
					End If
					Me.txtCR(nxt).Focus()
				Else
					Me.cmdExec.Focus()
				End If
				KeyAscii = 0
			End If
			eventArgs.KeyChar = Chr(KeyAscii)
			If KeyAscii = 0 Then
				eventArgs.Handled = True
			End If
		End Sub

		''' <summary>
		''' Parses the typed text back into the fields for that box; SetPathText then validates and
		''' reformats it. Boxes 0 and 3 lose the name when no matching .bsf file exists.
		''' </summary>
		Private Sub txtCR_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtCR.Leave
			Dim Index As Short = txtCR.GetIndex(eventSender)
			
			If Index < 4 Then
                If Index = 0 Or Index = 3 Then
                    Call Me.CutCRPath(Me.txtCR(Index).Text) 'CRアスキーデータのディレクトリーとネームを分離する
                Else
                    Call Me.CutCRKPath(Me.txtCR(Index).Text) '基板データのディレクトリーとネームを分離する
                End If
            Else
                Select Case Index
                    Case 4
                        Me.CR_DDATA = Me.txtCR(Index).Text
                    Case 5
                        Me.CR_ORG = GetFilePath(Me.txtCR(Index).Text)
                        Me.CR_ORG_NAME = Me.GetFileName(Me.txtCR(Index).Text)
                    Case 6
                        Me.CR_NEW = GetFilePath(Me.txtCR(Index).Text)
                        Me.CR_NEW_NAME = Me.GetFileName(Me.txtCR(Index).Text)
                    Case 7
                        Me.CR_PUT = GetFilePath(Me.txtCR(Index).Text)
                        Me.CR_PUT_NAME = Me.GetFileName(Me.txtCR(Index).Text)
                End Select
            End If
            Call Me.SetPathText(Index)
 		End Sub
		
		''' <summary>
		''' Sets the default captions; Load later overrides several of them in CR-IN mode.
		''' </summary>
		Private Sub frmCR_InitString()
			Me.Text = ResourcesGetString(6748) 'ＣＲ変換
			Me.fraMarge.Text = ResourcesGetString(886) 'マージ処理
			Me.cmdCR(7).Text = ResourcesGetString(3803) '参照
            Me.cmdCR(6).Text = ResourcesGetString(3803) '参照
            Me.cmdCR(5).Text = ResourcesGetString(3803) '参照
            Me.Label7.Text = ResourcesGetString(4263) '変換先（ＣＲ）データ
			Me.Label6.Text = ResourcesGetString(4874) '新規ＣＲアスキーデータ
            Me.Label5.Text = ResourcesGetString(4254) '変換元CRアスキーデータ
            Me.fraTBL.Text = ResourcesGetString(4270) '変換対応ファイル
            Me.chkDefault.Text = ResourcesGetString(2091) 'デフォルトパス
            Me.cmdCR(4).Text = ResourcesGetString(3803) '参照
            Me.cmdTblGen.Text = ResourcesGetString(2990) '生成
            Me.cmdLoad.Text = ResourcesGetString(5920) '読み込み
            Me.cmdSave.Text = ResourcesGetString(3051) '書き込み
            Me.cmdTblEdit.Text = ResourcesGetString(5635) '編集
            Me.cmdDel.Text = ResourcesGetString(3677) '削除
            Me.lblNote.Text = ResourcesGetString(4275) '変換対応ファイルは、ＣＲアスキーデータのフォルダに置かれます。
			Me.cmdCR(3).Text = ResourcesGetString(3803) '参照
            Me.cmdCR(2).Text = ResourcesGetString(3803) '参照
            Me.Label4.Text = ResourcesGetString(4255) '変換元（基板）データ
            Me.Label3.Text = ResourcesGetString(4263) '変換先（ＣＲ）データ
            Me.cmdCR(1).Text = ResourcesGetString(3803) '参照
            Me.cmdCR(0).Text = ResourcesGetString(3803) '参照
            Me.Label2.Text = ResourcesGetString(4262) '変換先基板データ
            Me.Label1.Text = ResourcesGetString(4258) '変換元ＣＲアスキーデータ
			Me.cmdCancel.Text = ResourcesGetString(1828) 'キャンセル
			Me.cmdExec.Text = ResourcesGetString(4267) '実行
			Me.cmdLog.Text = ResourcesGetString(4385) 'ログ
			Me.cmdErr.Text = ResourcesGetString(1572) 'エラー
			Me.ToolTip1.SetToolTip(Me.cmdExp, ResourcesGetString(1560)) 'エクスプローラー

            Me.cmdMarge.Text = ResourcesGetString(2526) 'マージ
            Me.pnlWait.Text = ResourcesGetString(7499) 'パラメータ設定中です。

        End Sub
End Class
