' Handles the five command buttons of the stack table form. The first three open input panels: two
' variants of the layer-add panel, and the copy panel. The fourth loads an STK stack file together
' with its APT code file, and the fifth saves both. Both file paths work on the module tables
' DC_TBL and ST_TABL, whose element 0 holds the entry count, and on DataSet.ActiveBoardFile's
' Stack and Apt objects. When the chosen file differs from the name derived from
' FileLyoutModule.B_FILE_NAME, loading merges the file's codes of 10000 and above with the current
' ones and remaps stack rows, while saving writes only the codes the stack still uses.
Option Strict Off
Option Explicit On

Imports Common
Imports Common.DCAPT_MODULE
Imports Common.FileUtility
Imports Common.Declare_Nclstd
Imports DataSetLibrary
Imports DataSetLibrary.FilePackage
Imports DataSetLibrary.FilePackage.BoadFileModule

Partial Friend Class STC_TBL
	Inherits System.Windows.Forms.Form
	
#Region "コントロール配列化"
	
#End Region 
	
	''' <summary>
	''' Each button's index selects one action; PRC_SW keeps that index after the handler returns.
	''' </summary>
	Private Sub PCMD_ClickEvent(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _PCMD_0.Click, _PCMD_1.Click, _PCMD_2.Click, _PCMD_3.Click, _PCMD_4.Click
		Dim Index As Short = CollectionUtility.GetSelectedIndex(eventSender, PCMD)

		Dim I As Short
		' DC_TBL_NEW is indexed by code minus 10000, so it covers codes 10000 to 31999. The
		' loading path first uses it as a code-to-position lookup, and later both paths use it as
		' a used/free flag per code.
		Dim DC_TBL_NEW(21999) As Short
		Dim DC_CD_ARRAY_NEW(22000) As DCAPT
		Dim DC_CD_ARRAY_RAM(22000) As DCAPT
		Dim APT_WRK As DCAPT
		Dim DCCD_N, DCCD_R, SCCD As Short
		Dim FILE_NAME_DBF As String
		Dim in_dat As String = ""
		Dim rtn As Integer
		Dim CONV_F_NAME As String = ""
		Dim Msg_F_Name As String
		Dim J, k, Dc_tbl_pointer As Short
		Dim S, Sp, Add_Sw As Short
		Dim F_REPLACE As Boolean
		' DiAx starts empty and grows one column per remapped code: row 0 holds the code found in
		' the file and row 1 holds the code that replaces it. ReDim Preserve can only widen the
		' last dimension, which is why the pairs are stored as columns.
		Dim DiAx(-1, -1) As Short
		Dim Init_N, Init_R As Integer
		
		For Init_N = 0 To DC_CD_ARRAY_NEW.GetLength(0) - 1
			DC_CD_ARRAY_NEW(Init_N).Initialize()
		Next 
		APT_WRK.Initialize()
		For Init_R = 0 To DC_CD_ARRAY_RAM.GetLength(0) - 1
			DC_CD_ARRAY_RAM(Init_R).Initialize()
		Next 
		
		' The error handler is armed only after the initialisation loops, so errors raised there
		' are not caught by it.
		On Error GoTo ERR_PCMD_Click
		
		PRC_SW = Index
		
		' Index 0 shows the taller layer-add panel, which includes Label12(0) and DIN(9). Index 1
		' hides those two controls and moves OK/CAN up to fit the shorter panel. Frame1 stays
		' disabled while the panel is shown.
		If Index = 0 Then
			ADD_DEL.Left = 33
			ADD_DEL.Text = UpgradeUtility.ResourcesGetString(1991) ''X-Y-Zﾎｲﾝﾄ ﾚｲﾔｰ追加
			ADD_DEL.Height = 121
			Label12(0).Visible = True
			DIN(9).Visible = True
			OK(0).Top = 88
			CAN(0).Top = 88
			ADD_DEL.Visible = True
			Frame1.Enabled = False
			DIN(8).Text = "  "
			DIN(8).Focus()
			
		ElseIf Index = 1 Then 
			
			ADD_DEL.Left = 33
			ADD_DEL.Text = UpgradeUtility.ResourcesGetString(1990) ''０ﾚｲﾔｰ追加
			ADD_DEL.Height = 89
			Label12(0).Visible = False
			DIN(9).Visible = False
			OK(0).Top = 56
			CAN(0).Top = 56
			ADD_DEL.Visible = True
			Frame1.Enabled = False
			DIN(8).Text = "  "
			DIN(8).Focus()
			
		ElseIf Index = 2 Then 
			
			' The copy panel takes its first input in DIN(10).
			COPY.Left = 33
			COPY.Visible = True
			Frame1.Enabled = False
			DIN(10).Focus()
			
		ElseIf Index = 3 Then 
			
			'パターン作成せず  ※仕掛SPECIAL版用   Add  Spe...........
			If Len(FileLyoutModule.B_FILE_NAME) > 0 Then
                ' The default name is the board file with an STK extension. If the user picks that
                ' same name (compared case-insensitively), F_REPLACE is set and the APT file is
                ' loaded as is, without merging.
                FILE_NAME_DBF = ChangeExtention(FileLyoutModule.B_FILE_NAME, "STK")
            Else
                FILE_NAME_DBF = ""
            End If

            Dim dialog As New DialogUtility.OpenFileDialogEX()
            dialog.DefaultExt = "STK"
            dialog.Title = UpgradeUtility.ResourcesGetString(2005)
            dialog.Filter = UpgradeUtility.ResourcesGetFilter(1985)
            dialog.InitialDirectory = PathUtility.PCB_DIR
            dialog.FileName = FILE_NAME_DBF

            If dialog.ShowDialog() = Windows.Forms.DialogResult.Cancel Then Exit Sub
			If LCase(FILE_NAME_DBF) = LCase(dialog.FileName) Then
				F_REPLACE = True
			Else
				F_REPLACE = False
			End If
			FILE_NAME_DBF = dialog.FileName
			Msg_F_Name = ChangeExtention(FILE_NAME_DBF, "APT") ''変換後のファイル名（ＡＰＴ）?NO
110: 
			' The APT file next to the chosen STK must exist; otherwise the user is told and
			' nothing is loaded.
			If GetFileExists(Msg_F_Name) = False Then
				Msg_F_Name = GetFileName(Msg_F_Name)
				Msg_F_Name = UpgradeUtility.ResourcesGetString(1508) & Msg_F_Name & UpgradeUtility.ResourcesGetString(693) & vbCrLf & UpgradeUtility.ResourcesGetString(681) ''は存在しません　???　１．見に行く
				MsgBox(Msg_F_Name, MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, UpgradeUtility.ResourcesGetString(1509))
				Exit Sub
			End If
			in_dat = FILE_NAME_DBF
			' ConvertFmt returns -1 to abort. A positive result means it wrote a converted copy to
			' CONV_F_NAME, which is loaded instead and then deleted.
			rtn = ConvertFmt(in_dat, 3, CONV_F_NAME)
			If rtn = -1 Then
				Exit Sub
			ElseIf rtn > 0 Then 
				in_dat = CONV_F_NAME
			End If
			DataSet.ActiveBoardFile.Stack.Load(in_dat)
			If CONV_F_NAME <> "" Then
				FileDelete(CONV_F_NAME)
			End If
			If F_REPLACE = True Then
				DataSet.ActiveBoardFile.Apt.Load(FILE_NAME_DBF)
			Else
				For I = 0 To 21999
					DC_TBL_NEW(I) = 0
				Next 
				
				'ﾃﾞｰﾀｺｰﾄﾞﾃｰﾌﾞﾙ作成（ファイル）
				'loop 1....DATA CODE TABLE MAKE
				DC_CD_ARRAY_NEW(0).cd = 0
				' Collects every current code of 10000 or above into DC_CD_ARRAY_NEW, in order.
				' DC_TBL_NEW maps each code to its position, so for example code 10250 stored
				' third gives DC_TBL_NEW(250) = 3.
				For I = 1 To DC_TBL(0).cd
					If DC_TBL(I).cd >= 10000 Then
						DC_CD_ARRAY_NEW(0).cd = DC_CD_ARRAY_NEW(0).cd + 1
						DC_CD_ARRAY_NEW(DC_CD_ARRAY_NEW(0).cd) = DC_TBL(I)
						DC_TBL_NEW(DC_TBL(I).cd - 10000) = DC_CD_ARRAY_NEW(0).cd
					End If
				Next 
				
				FILE_NAME_DBF = ChangeExtention(FILE_NAME_DBF, "APT")
				' Record 1 of the APT file is the header and goes to slot 0. The code records
				' follow from record 2 on.
				DataSet.ActiveBoardFile.Apt.Clear()

                Dim file_d As New FileAccessor()
                file_d.Open(FILE_NAME_DBF)
				
                file_d.GetData(APT_WRK, 1)
                DataSet.ActiveBoardFile.Apt.SetAt(0, APT_WRK)
                DC_CD_ARRAY_RAM(0).cd = 0
                Dc_tbl_pointer = 0
                Add_Sw = 0
                ' Each record is first written at the next slot; decrementing Dc_tbl_pointer
                ' afterwards discards it. The loop count comes from DC_TBL(0).cd, not from the
                ' file header.
                For I = 1 To DC_TBL(0).cd
                    file_d.GetData(APT_WRK, I + 1)
                    Dc_tbl_pointer = Dc_tbl_pointer + 1
                    DataSet.ActiveBoardFile.Apt.SetAt(Dc_tbl_pointer, APT_WRK)
                    If APT_WRK.cd >= 10000 Then
                        J = DC_TBL_NEW(APT_WRK.cd - 10000)
                        If J <> 0 Then
                            ' If the file's record equals the current entry with the same code, it
                            ' is dropped, because the current entry is appended later anyway.
                            If GLOBAL_Renamed.CheckApt(APT_WRK, DC_CD_ARRAY_NEW(J)) = True Then
                                Dc_tbl_pointer = Dc_tbl_pointer - 1
                            Else
                                ' Same code but different content: look for any current entry with
                                ' equal content. If there is none, the record is kept aside in
                                ' DC_CD_ARRAY_RAM for renumbering; if there is one, its code is
                                ' recorded as the replacement.
                                For k = 1 To DC_CD_ARRAY_NEW(0).cd
                                    If GLOBAL_Renamed.CheckApt(APT_WRK, DC_CD_ARRAY_NEW(k)) = True Then
                                        Exit For
                                    End If
                                Next k
                                If k > DC_CD_ARRAY_NEW(0).cd Then
                                    DC_CD_ARRAY_RAM(0).cd = DC_CD_ARRAY_RAM(0).cd + 1
                                    DC_CD_ARRAY_RAM(DC_CD_ARRAY_RAM(0).cd) = APT_WRK
                                Else
                                    SCCD = DC_TBL(Dc_tbl_pointer).cd
                                    DCCD_N = DC_CD_ARRAY_NEW(k).cd
                                    ReDim Preserve DiAx(1, Add_Sw)
                                    DiAx(0, Add_Sw) = SCCD
                                    DiAx(1, Add_Sw) = DCCD_N
                                    Add_Sw = Add_Sw + 1
                                End If
                                ' In both sub-cases the record is dropped from its slot, since it
                                ' is either re-added with a new code or replaced by the matching
                                ' entry.
                                Dc_tbl_pointer = Dc_tbl_pointer - 1
                            End If
                        End If
                    End If
                Next I
                ' All current entries with codes of 10000 and above are appended after the
                ' surviving file records.
                For I = 1 To DC_CD_ARRAY_NEW(0).cd
                    Dc_tbl_pointer = Dc_tbl_pointer + 1
                    DataSet.ActiveBoardFile.Apt.SetAt(Dc_tbl_pointer, DC_CD_ARRAY_NEW(I))
                Next 
                For I = 0 To 21999
                    DC_TBL_NEW(I) = 0
                Next 
                ' Rebuilds DC_TBL_NEW as a flag set marking every code of 10000 and above now
                ' present.
                For I = 1 To Dc_tbl_pointer
                    If DC_TBL(I).cd >= 10000 Then
                        DC_TBL_NEW(DC_TBL(I).cd - 10000) = 1
                    End If
                Next 
                ' Each set-aside record gets the first free code. A code below 11000 searches from
                ' 10000; anything else searches from 11000. For example, 11005 becomes 11000 if
                ' that code is free, otherwise 11001. Searching stops at 31999.
                For I = 1 To DC_CD_ARRAY_RAM(0).cd
                    If DC_CD_ARRAY_RAM(I).cd < 11000 Then
                        Sp = 0
                        S = 21999
                    Else
                        Sp = 1000
                        S = 21999
                    End If
                    For J = Sp To S
                        If DC_TBL_NEW(J) = 0 Then
                            DC_TBL_NEW(J) = 1
                            Dc_tbl_pointer = Dc_tbl_pointer + 1
                            DataSet.ActiveBoardFile.Apt.SetAt(Dc_tbl_pointer, DC_CD_ARRAY_RAM(I))
                            SCCD = DC_CD_ARRAY_RAM(I).cd
                            DCCD_R = J + 10000
                            DataSet.ActiveBoardFile.Apt.Setcd(Dc_tbl_pointer, DCCD_R)
                            ReDim Preserve DiAx(1, Add_Sw)
                            DiAx(0, Add_Sw) = SCCD
                            DiAx(1, Add_Sw) = DCCD_R
                            Add_Sw = Add_Sw + 1
                            Exit For
                        End If
                    Next 
                Next 
                ' Slot 0 receives the final count, the table is sized to it, and then it is
                ' sorted.
                DataSet.ActiveBoardFile.Apt.Setcd(0, Dc_tbl_pointer)
                DataSet.ActiveBoardFile.Apt.ReDimDatas(True, Dc_tbl_pointer)
                DataSet.ActiveBoardFile.Apt.Sort()
                file_d.Close()
				' Each stack row has eight code slots, DC(0) to DC(7). A slot holding 10000 or
				' more is replaced by the first matching DiAx pair.
				For S = 1 To ST_TABL(0).SCD
					J = 0
					Do 
						If ST_TABL(S).DC(J) >= 10000 Then
							For Sp = 0 To Add_Sw - 1
								If ST_TABL(S).DC(J) = DiAx(0, Sp) Then
									
									DataSet.ActiveBoardFile.Stack.SetDC(S, J, DiAx(1, Sp))
									
									Exit For
								End If
							Next 
						End If
						J = J + 1
					Loop Until J > 7
				Next 
			End If
			' The range boxes are set to the first and last row's SCD after loading.
			DIN(13).Text = " " & CInt(ST_TABL(1).SCD)
			FR_TO(0).Text = CInt(ST_TABL(1).SCD)
			FR_TO(1).Text = CInt(ST_TABL(ST_TABL(0).SCD).SCD)
			' A WinForms scrollbar only reaches Maximum minus LargeChange plus 1, so this setting
			' lets the value reach count minus 1. For example, with 10 rows and LargeChange 5,
			' Maximum is 13 and the top value is 9.
			HS1.Maximum = ST_TABL(0).SCD - 1 + HS1.LargeChange - 1

            STC_UPDATE_SW = 1
            D_CODE_ADD_SW = 1
			DISP_STACK(1)
			
		ElseIf Index = 4 Then 
			If Len(FileLyoutModule.B_FILE_NAME) > 0 Then
                FILE_NAME_DBF = ChangeExtention(FileLyoutModule.B_FILE_NAME, "STK")
            Else
                FILE_NAME_DBF = ""
            End If

            Dim dialog As New DialogUtility.SaveFileDialogEX()
            dialog.DefaultExt = "STK"
            dialog.Title = UpgradeUtility.ResourcesGetString(2004)
            dialog.Filter = UpgradeUtility.ResourcesGetFilter(1985)
            dialog.InitialDirectory = PathUtility.PCB_DIR
            dialog.FileName = FILE_NAME_DBF

            If dialog.ShowDialog() = Windows.Forms.DialogResult.Cancel Then Exit Sub
			If LCase(FILE_NAME_DBF) = LCase(dialog.FileName) Then
				F_REPLACE = True
			Else
				F_REPLACE = False
			End If
			FILE_NAME_DBF = dialog.FileName
			Msg_F_Name = ChangeExtention(FILE_NAME_DBF, "APT") ''変換後のファイル名（ＡＰＴ）?NO
210: 
			' When the APT file already exists, the user must confirm; Cancel aborts before
			' anything is written.
			If GetFileExists(Msg_F_Name) = True Then
				Msg_F_Name = GetFileName(Msg_F_Name)
				Msg_F_Name = UpgradeUtility.ResourcesGetString(1508) & Msg_F_Name & UpgradeUtility.ResourcesGetString(694) & vbCrLf & UpgradeUtility.ResourcesGetString(680) ''は存在します　???　OK=>NO1=>STACK 　CANCEL=>MAIN MENU??
				
				I = MsgBox(Msg_F_Name, MsgBoxStyle.OkCancel + MsgBoxStyle.Critical + MsgBoxStyle.Question, UpgradeUtility.ResourcesGetString(1510))
				If I = MsgBoxResult.Cancel Then
					Exit Sub
				End If
			End If
			DataSet.ActiveBoardFile.Stack.Sort()
			DataSet.ActiveBoardFile.Stack.Save(FILE_NAME_DBF)
			If F_REPLACE = True Then
				DataSet.ActiveBoardFile.Apt.Save(FILE_NAME_DBF)
			Else
				' Marks every code of 10000 or above that any stack row uses in one of its eight
				' slots.
				For J = 0 To 21999
					DC_TBL_NEW(J) = 0
				Next 
				For S = 1 To ST_TABL(0).SCD
					J = 0
					Do 
						If ST_TABL(S).DC(J) >= 10000 Then
							DC_TBL_NEW(ST_TABL(S).DC(J) - 10000) = 1
						End If
						J = J + 1
					Loop Until J > 7
				Next 
				FILE_NAME_DBF = ChangeExtention(FILE_NAME_DBF, "APT")
                Dim file_d As New FileAccessor()
                file_d.Open(FILE_NAME_DBF)
                ' Records are written from record 2 on. Codes below 10000 are always written,
                ' while higher codes are written only if marked as used.
                Dc_tbl_pointer = 1
                For S = 1 To DC_TBL(0).cd
                    If DC_TBL(S).cd >= 10000 Then
                        Select Case DC_TBL_NEW(DC_TBL(S).cd - 10000)
                            Case 0

                            Case Else
                                file_d.PutData(DC_TBL(S), Dc_tbl_pointer + 1)
                                Dc_tbl_pointer = Dc_tbl_pointer + 1
                        End Select
                    Else
                        file_d.PutData(DC_TBL(S), Dc_tbl_pointer + 1)
                        Dc_tbl_pointer = Dc_tbl_pointer + 1
                    End If
                Next S
                ' The count in slot 0 is set to the number of records written just before
                ' DC_TBL(0) is written as record 1, then restored from S.
                S = DC_TBL(0).cd
                DataSet.ActiveBoardFile.Apt.Setcd(0, Dc_tbl_pointer - 1)
                file_d.PutData(DC_TBL(0), 1)
                DataSet.ActiveBoardFile.Apt.Setcd(0, S)

                file_d.Close()

			End If
			DATACV_SETVER(FILE_NAME_DBF)
		End If
		Exit Sub
ERR_PCMD_Click: 
		
		' Error 70 is VB's permission-denied error, reported here as the file being open. Errors
		' not matched in this handler resume at the statement after the one that failed.
		If Err.Number = 70 Then
			MsgBox(UpgradeUtility.ResourcesGetString(2351), MsgBoxStyle.OkOnly, UpgradeUtility.ResourcesGetString(3060)) 'ファイルがオープン中なので処理できません
			Exit Sub
		ElseIf Err.Number = 32755 Then  '　（キャンセルボタンがクリックされました）
			Exit Sub
		ElseIf Erl = 100 Then 
			rtn = 0
			Resume Next
		ElseIf Erl = 200 Then 
			rtn = 0
			Resume Next
		End If
		Resume Next
	End Sub
	
End Class
