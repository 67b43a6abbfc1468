' Converts a CADNES netlist text file into a .CNV connection file, and can then load that file
' into the shared ONet table. On load, the form lays out its frames. In automatic mode (Autoflg
' nonzero) it derives the .CNV and .LST names from Tmp and starts the conversion at once;
' otherwise _Cmd9_0_Click gets the names from the user first. _Cmd4_0_Click opens three writers
' (converted output, error report E_ERROR.ER, signal list) and hands them to Souexe, which reads
' records through GetRecode and validates each one. Souexe fills the class-level counters, which
' _Cmd4_0_Click then uses to enable or disable buttons. Cmd3 shows the F3D2 frame, and
' _Cmd13_0_Click reads the converted file back into ONet, either replacing or appending to the
' existing entries.
Option Strict Off
Option Explicit On
Imports System.Text
Imports Common
Imports Microsoft.VisualBasic.Compatibility
Friend Class sousin
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Souexe declares its own local flg, so this field is not the line counter it updates.
    ''' </summary>
    Dim flg As Short
    ''' <summary>
    ''' The next five counters are reset and filled by Souexe and read by _Cmd4_0_Click. Dconut is
    ''' the number of output lines written, Ecnt the number of error lines, and Scnt, Vcnt and Gcnt
    ''' the number of signal, VCC-prefixed and GND-prefixed list entries.
    ''' </summary>
    Dim Dconut As Integer
    Dim Ecnt As Short
    Dim Scnt As Integer
    Dim Vcnt, Gcnt As Short
    Dim Ext As String

    ''' <summary>
    ''' Control arrays over the designer buttons and radio buttons; sousin_Load fills them before
    ''' Sousin_InitString indexes them.
    ''' </summary>
    Private Cmd4(1) As Button
    Private Cmd9(1) As Button
    Private Cmd13(1) As Button
    Private Opt3(1) As RadioButton
	Private Sub sousin_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		
		Cmd4(0) = _Cmd4_0
		Cmd4(1) = _Cmd4_1
		Cmd9(0) = _Cmd9_0
		Cmd9(1) = _Cmd9_1
		Cmd13(0) = _Cmd13_0
		Cmd13(1) = _Cmd13_1
        Opt3(0) = Opt3_0
        Opt3(1) = Opt3_1
		' Must run after the arrays above are filled, because it sets captions through Cmd13(),
		' Opt3(), Cmd9() and Cmd4().
		Sousin_InitString()
		
		Dim j As Short
		Dim DirS, Tmp1, Tmp2, extend As String
		
		Call SetCharset(Me)
        
        Me.Top = 0
        Me.Left = 0
        Me.Width = 1024
        Me.Height = 769
		Opt1.Checked = True
        ' Tmp is a shared variable holding the default input path; it is shown as the caption of
        ' the first input option.
        Tmp1 = Trim(Tmp)
        Opt1.Text = Tmp1

        F3D1.Top = 0
        F3D1.Left = 0
        F3D1.Width = 853
        F3D1.Visible = True

        F3D4.Top = 0
        F3D4.Left = 0
        F3D4.Visible = True
        F3D4.Width = F3D1.Width
		
        F3D3.Visible = False
        Label2.Text = ""
        ' In interactive mode the form stops here with the file-choice frame F3D4 visible; the
        ' remaining steps only run in automatic mode.
        If Autoflg = 0 Then
            Exit Sub
        End If
        
		F3D4.Visible = False
        Label2.Text = UpgradeUtility.ResourcesGetString(2170) & INFNAME
		INFNAME = Trim(Tmp)
        L1.Text = UpgradeUtility.ResourcesGetString(3243) & INFNAME
		Fnm = INFNAME
		
		' Scans backwards for the last "\". j ends at its position, or 0 when there is none, so
		' DirS keeps the trailing backslash. Example: "C:\work\net.txt" gives j=8, DirS "C:\work\"
		' and Tmp2 "net.txt".
		j = Len(Fnm)
		Do While j >= 1
			If Mid(Fnm, j, 1) = "\" Then
				Exit Do
			End If
			j = j - 1
		Loop 
        DirS = Strings.Left(Fnm, j)
        Tmp2 = Strings.Right(Fnm, Len(Fnm) - j)
		
        ' Finds the last "." in the bare file name. A dot at position 2 or later strips the
        ' extension ("net.txt", dot at 4, gives "net"). No dot, or only a leading dot (j<2), keeps
        ' the whole name, so ".cfg" becomes ".cfg.CNV".
        j = Len(Tmp2)
		Do While j >= 1
			If Mid(Tmp2, j, 1) = "." Then
				Exit Do
			End If
			j = j - 1
		Loop 
        If j < 2 Then
            extend = Tmp2
        Else
            extend = Strings.Left(Tmp2, j - 1)
        End If
        Tmp2 = DirS & extend & ".CNV"
        
        Outnm = Tmp2
		
		' This comparison is case-sensitive, unlike the uppercase comparison in _Cmd9_0_Click.
		If Fnm = Outnm Then
			MsgBox(UpgradeUtility.ResourcesGetString(6054), MsgBoxStyle.OkOnly, UpgradeUtility.ResourcesGetString(1562))
			Exit Sub
		End If
		
		OUTFNAME = Outnm
		Cnv = Outnm
        L2.Text = UpgradeUtility.ResourcesGetString(3630) & OUTFNAME
        Tmp1 = Trim(OUTFNAME)
		
		LISTNAME = DirS & extend & ".LST"
		Tmp1 = UpgradeUtility.ResourcesGetString(4311) & LISTNAME
        Tmp1 = UCase(Tmp1)
        Label1.Text = Tmp1
        
        L11.Text = ""
		
		' Cadorg 0 means names are renamed only when they are too long or hold control characters;
		' Sigcheck 1 makes _Cmd4_0_Click run Sigcheck after an error-free conversion.
		CSYS.Cadorg = 0
        CSYS.Sigcheck = 1
        CSYS.Smode = 0

        ' Runs the conversion directly, as if the Execute button had been clicked.
        Call _Cmd4_0_Click(_Cmd4_0, New System.EventArgs())

		
	End Sub
	
    ''' <summary>
    ''' Validates and rewrites every input record. Out2 receives the converted lines, Out3 the error
    ''' messages (each tagged with the record count and the raw line), and Out4 the list of signal
    ''' names. The header record must contain "CADNES". Each later nonblank record must have at
    ''' least three space-separated fields: signal name, second field and third field. The function
    ''' returns 0 on every exit shown, and the caller ignores the value.
    ''' </summary>
    Private Function Souexe(ByRef Out2 As System.IO.StreamWriter, ByRef Out3 As System.IO.StreamWriter, ByRef Out4 As System.IO.StreamWriter) As Short
        
		Dim i As Short
		Dim a, cn As String
		Dim Tmp1, Sigcmp As String
		Dim p, c, Smax, Svcc, Sgnd As Short
		Dim buff As String
		Dim k As Integer
		Dim Sigtmp1 As String
		Dim sn1 As Short
		Dim vcc As String
		Dim flg As Integer
		Dim Sbuf As Short
        Dim Serrmax As Integer
        Dim Serr(99) As String
		Dim sigstr1 As String 
		Dim sigstr2 As String
		Dim pstr As String = ""
		Dim Sigcmp1 As String
		Static recode As Short
		
		'----int 丸印追加
		On Error GoTo Err_Renamed
        Cmd3.Enabled = True

        Serrmax = 0
        k = 0
		
		'---------- int 全角文字変換対応
		Smax = Sig_Len(0)
		Sgnd = Sig_Len(1)
		Svcc = Sig_Len(2)
		' Allowed characters for the second field; sigstr2, used for the third field, is the same
		' set without ".".
		sigstr1 = "ABCDEFGHIJKLMNOPQRSTUVWXYZ0123456789abcdefghijklmnopqrstuvwxyz-_+.#$"
        sigstr2 = "ABCDEFGHIJKLMNOPQRSTUVWXYZ0123456789abcdefghijklmnopqrstuvwxyz-_+#$"
		
		'---------- end

		recode = 0
        ' flg counts nonblank records, header included, so the first data record is reported as 2
        ' and blank lines make it drift from the physical line number.
        flg = 1
        ' Next sequence number for generated S_ER_ names.
        Sbuf = 1
        p = 1
        c = 1
        Dconut = 0

        Vcnt = 0
        Scnt = 0
        Gcnt = 0
        Ecnt = 0

        ' The first record is the header; a nonzero recode here means there is nothing to read.
        Tmp1 = GetRecode(recode)
		
		If recode <> 0 Then
			MsgBox(UpgradeUtility.ResourcesGetString(2336), MsgBoxStyle.OkOnly, UpgradeUtility.ResourcesGetString(1562))
			Souexe = 0
			Exit Function
		End If
		Tmp1 = Trim(Tmp1)
        If InStr(Tmp1, "CADNES") < 1 Then
            MsgBox(UpgradeUtility.ResourcesGetString(4241), MsgBoxStyle.OkOnly, UpgradeUtility.ResourcesGetString(1562))
            Souexe = 0
            Exit Function
        End If
        ' The output header is fixed, whatever else the input header line held.
        Tmp1 = "CADNES,CNVNET"

        Out2.WriteLine(Tmp1)
		
		' a holds the previous raw signal name and pstr its converted form. Consecutive records
		' with the same name reuse the earlier result, so each run of equal names is renamed and
		' listed only once.
		a = ""

		Do 
next_uniread:
			'------ Uniread
			Tmp1 = GetRecode(recode)
			' A nonzero recode marks the end of input. If any name was renamed, a message is
			' shown. Only control-character renames are stored in Serr, up to 100 of them, so a
			' run whose renames were all length or Cadorg renames shows the message but writes no
			' SIGNAME_ERR.TXT.
			If recode <> 0 Then
                If Serrmax = 1 Then
                    MsgBox(UpgradeUtility.ResourcesGetString(9326), MsgBoxStyle.OkOnly, UpgradeUtility.ResourcesGetString(1562))
                    '---ファイルへ出力
                    If k > 0 Then
                        cn = PathUtility.TEMP_DIR + "SIGNAME_ERR.TXT"
                        Dim FileOut As New FileUtility.ReportOut(cn, False)
                        FileOut.WriteLine(UpgradeUtility.ResourcesGetString(1167) & "     " & SetDate())
                        FileOut.WriteLine("")
                        For sn1 = 0 To k - 1
                            FileOut.WriteLine(Serr(sn1))
                        Next
                        FileOut.Dispose()
                        Wpad(cn)
                    End If
                End If
                Souexe = 0
				Exit Function
			End If
			' cn keeps the untrimmed record for error messages.
			cn = Tmp1
			
			Tmp1 = Trim(Tmp1)
			If Tmp1 = "" Then
				GoTo next_uniread
			End If
			flg = flg + 1
			
			Sigcmp = ""
			Sigtmp1 = ""
            Sigcmp1 = ""
            
            ' Splits the trimmed record at spaces. Example: "VCC1 U1 12" gives Sigcmp "VCC1",
            ' Sigtmp1 "U1" and Sigcmp1 "12". A record with no space is malformed and goes to
            ' next_error.
            sn1 = InStr(Tmp1, " ")
			If sn1 < 2 Then
				GoTo next_error
			End If
			Sigcmp = Trim(Strings.Left(Tmp1, sn1 - 1))
			If Len(Tmp1) = sn1 Then
				GoTo next_error
			End If
			Tmp1 = Strings.Right(Tmp1, Len(Tmp1) - sn1)
			Tmp1 = Trim(Tmp1)
			sn1 = InStr(Tmp1, " ")
			If sn1 < 2 Then
				GoTo next_error
			End If
			Sigtmp1 = Trim(Strings.Left(Tmp1, sn1 - 1))
			If Len(Tmp1) = sn1 Then
				GoTo next_error
			End If
			Tmp1 = Strings.Right(Tmp1, Len(Tmp1) - sn1)
            Sigcmp1 = Trim(Tmp1)

            ' A fourth field is logged as an error, but the record is still written using only the
            ' first word of the remainder.
            sn1 = InStr(Sigcmp1, " ")
            If sn1 > 0 Then
                Sigcmp1 = Strings.Left(Sigcmp1, sn1 - 1)
                Tmp1 = UpgradeUtility.ResourcesGetString(6947) & Str(flg)
                Tmp1 = Tmp1 & ":" & cn
                Out3.WriteLine(Tmp1)
                Ecnt = Ecnt + 1
                L11.Text = Str(Ecnt)
            End If
			If Sigcmp = a Then
				Sigcmp = pstr
			Else
				a = Sigcmp
				' Only names within Smax are checked for control characters and VCC/GND prefixes;
				' longer names fall straight to the rename at S_ER_.
				If Len(Sigcmp) <= Smax Then
					For i = 1 To Len(Sigcmp)
						sn1 = Asc(Mid(Sigcmp, i, 1))
                        ' A character below code 32 renames the signal with a three-digit number;
                        ' Sbuf 7 gives "S_ER_007". This branch counts in Scnt itself and jumps
                        ' past the general count below.
                        If sn1 < 32 Then
                            Sigcmp = "S_ER_" & Trim(Format(Sbuf, "000"))
							Sbuf = Sbuf + 1
							Out4.WriteLine(a & " " & Sigcmp)
							Scnt = Scnt + 1
							L8.Text = Str(Scnt)
							Serrmax = 1
                            If k < 100 Then
                                Serr(k) = a & " --> " & Sigcmp
                                k = k + 1
                            End If
							GoTo check_vcc
						End If
					Next 

                    ' Names starting with any configured VCC prefix keep their name but are listed
                    ' and counted in Vcnt instead of Scnt. Blank slots are skipped because InStr
                    ' with an empty search string returns 1, which would match every name.
                    For i = 0 To 9
                        vcc = Trim(CSYS.Vcc(i))
                        If vcc = "" Then
                        ElseIf InStr(Sigcmp, vcc) = 1 Then
                            p = p + 1
                            Vcnt = Vcnt + 1
                            L9.Text = Str(Vcnt)
                            Out4.WriteLine(a & " " & Sigcmp)

                            GoTo check_vcc
                        End If
                    Next

					' Same prefix rule for GND names, counted in Gcnt.
					For i = 0 To 9
						vcc = Trim(CSYS.Gnd(i))
						If vcc = "" Then
						ElseIf InStr(Sigcmp, vcc) = 1 Then
							c = c + 1
							Gcnt = Gcnt + 1
							L10.Text = Str(Gcnt)
							Out4.WriteLine(a & " " & Sigcmp)

							GoTo check_vcc
						End If
					Next 
				End If
				' With Cadorg 1 every name reaching here is renamed. The zero padding comes from
				' Npara.SigZerolen, so SigZerolen 4 and Sbuf 12 give "S_ER_0012". These renames
				' are not added to Serr.
				If CSYS.Cadorg = 1 Or Len(Sigcmp) > Smax Then
                    buff = New String("0"c, Npara.SigZerolen)
                    Sigcmp = "S_ER_" & Trim(VB6.Format(Sbuf, buff))
                    Sbuf = Sbuf + 1
					Serrmax = 1
                End If
                ' Every name reaching here is listed and counted, renamed or not, so Scnt is the
                ' number of distinct signal runs, not just the number of renames.
                Out4.WriteLine(a & " " & Sigcmp)
                Scnt = Scnt + 1
                L8.Text = Str(Scnt)
            End If	
check_vcc: 
			pstr = Sigcmp

            ' An empty or overlong second field is logged and replaced by "#####".
            If Sigtmp1 = "" Or Len(Sigtmp1) > Sgnd Then
                Tmp1 = UpgradeUtility.ResourcesGetString(6902) & Str(flg)
                Tmp1 = Tmp1 & ":" & cn
                Out3.WriteLine(Tmp1)
                Ecnt = Ecnt + 1
                L11.Text = Str(Ecnt)
                Sigtmp1 = "#####"
            End If

            ' After the first bad character the field becomes "#####", whose characters all pass.
            ' So this loop logs at most one error per record.
            For i = 1 To Len(Sigtmp1) 'int 全角文字変換対応 
                vcc = Mid(Sigtmp1, i, 1) 'int 全角文字変換対応 
                If InStr(sigstr1, vcc) < 1 Then 'int 全角文字変換対応 
                    Tmp1 = UpgradeUtility.ResourcesGetString(7245) & Str(flg)
                    Tmp1 = Tmp1 & ":" & cn
                    Out3.WriteLine(Tmp1)
                    Ecnt = Ecnt + 1
                    L11.Text = Str(Ecnt)
                    Sigtmp1 = "#####"
                End If
            Next i
            ' Sigcmp1 is not changed inside this loop, so each character outside sigstr2 produces
            ' its own error line.
            For i = 1 To Len(Sigcmp1) 'int 全角文字変換対応 
                vcc = Mid(Sigcmp1, i, 1) 'int 全角文字変換対応 
                If InStr(sigstr2, vcc) < 1 Then 'int 全角文字変換対応 
                    Tmp1 = UpgradeUtility.ResourcesGetString(7246) & Str(flg)
                    Tmp1 = Tmp1 & ":" & cn
                    Out3.WriteLine(Tmp1)
                    Ecnt = Ecnt + 1
                    L11.Text = Str(Ecnt)
                    Sigtmp1 = "#####"
                End If
            Next i
            ' The third field must be non-empty and within Svcc characters. An all-digit value
            ' above 9999 is also rejected; "12345" becomes "##". Any non-digit skips the range
            ' check.
            If Sigcmp1 = "" Or Len(Sigcmp1) > Svcc Then
                Tmp1 = UpgradeUtility.ResourcesGetString(6948) & Str(flg)
                Tmp1 = Tmp1 & ":" & cn
                Out3.WriteLine(Tmp1)
                Ecnt = Ecnt + 1
                L11.Text = Str(Ecnt)
                Sigcmp1 = "##"
            Else
                For i = 1 To Len(Sigcmp1)
                    If Mid(Sigcmp1, i, 1) < "0" Or Mid(Sigcmp1, i, 1) > "9" Then GoTo next_vcc2
                Next
                buff = Sigcmp1
                If Val(buff) > 9999 Then
                    Tmp1 = UpgradeUtility.ResourcesGetString(6946) & Str(flg)
                    Tmp1 = Tmp1 & ":" & cn
                    Out3.WriteLine(Tmp1)
                    Ecnt = Ecnt + 1
                    L11.Text = Str(Ecnt)
                    Sigcmp1 = "##"
                End If
            End If
next_vcc2: 
			' The record is written even when fields were replaced by error markers. Dconut counts
			' lines written, and DoEvents keeps the form repainting during long files.
			Tmp1 = Sigcmp & " " & Sigtmp1 & " " & Sigcmp1
			Out2.WriteLine(Tmp1)
			Dconut = Dconut + 1
			L14.Text = Str(Dconut)
			System.Windows.Forms.Application.DoEvents()
			GoTo next_uniread
' Malformed records are logged and not written to the output.
next_error: 
			Tmp1 = UpgradeUtility.ResourcesGetString(6890) & Str(flg)
			Tmp1 = Tmp1 & ":" & cn
			Out3.WriteLine(Tmp1)
            Ecnt = Ecnt + 1
            L11.Text = Str(Ecnt)
        Loop 
		
		
Err_Renamed: 
        Tmp1 = UpgradeUtility.ResourcesGetString(6057) & ErrorToString()
		MsgBox(Tmp1, MsgBoxStyle.OkOnly, UpgradeUtility.ResourcesGetString(1570))
		Resume Next
End Function
	
    ''' <summary>
    ''' Sets all captions from resources. On Error Resume Next keeps one missing resource from
    ''' leaving the remaining captions unset.
    ''' </summary>
    Private Sub Sousin_InitString()

        On Error Resume Next

        'フォーム
        Me.Text = UpgradeUtility.ResourcesGetString(6051)

        'フレーム
        F3D3.Text = UpgradeUtility.ResourcesGetString(4391)    '実行結果

        'コマンドボタン
        Cmd3.Text = UpgradeUtility.ResourcesGetString(4778)   '接続情報データへ出力
        Cmd2.Text = UpgradeUtility.ResourcesGetString(4282)   '変換表
        Cmd1.Text = UpgradeUtility.ResourcesGetString(1591)
        Cmd8.Text = UpgradeUtility.ResourcesGetString(5480)   '終了

        'ラベル
        L12.Text = UpgradeUtility.ResourcesGetString(1586)    'エラー:
        L7.Text = UpgradeUtility.ResourcesGetString(1862)
        L6.Text = UpgradeUtility.ResourcesGetString(6542)
        L5.Text = UpgradeUtility.ResourcesGetString(2855)
        L13.Text = UpgradeUtility.ResourcesGetString(2130)    'データ数:


        '****************************************
        'フレーム 入力データ情報データへ出力
        '****************************************

        F3D2.Text = UpgradeUtility.ResourcesGetString(4778)      '接続情報データへ出力
        Cmd13(0).Text = UpgradeUtility.ResourcesGetString(4361)  '実行
        Opt3(0).Text = UpgradeUtility.ResourcesGetString(6035)   '追加出力
        Opt3(1).Text = UpgradeUtility.ResourcesGetString(5673)   '置替え
        Cmd13(1).Text = UpgradeUtility.ResourcesGetString(1828)  'キャンセル


        '****************************************
        'フレーム 中間ファイル指定
        '****************************************

        F3D4.Text = UpgradeUtility.ResourcesGetString(2902)      '中間ファイル指定
        Cmd9(0).Text = UpgradeUtility.ResourcesGetString(5862)   '設定
        Opt2.Text = UpgradeUtility.ResourcesGetString(3671)      '別ファイル名入力
        Cmd9(1).Text = UpgradeUtility.ResourcesGetString(1828)   'キャンセル

        '実行ボタン
        Cmd4(0).Text = UpgradeUtility.ResourcesGetString(4360)  '実行
        Cmd4(1).Text = UpgradeUtility.ResourcesGetString(1828)  'キャンセル

        SIGCheck1.Text = UpgradeUtility.ResourcesGetString(3156)
        L2.Text = UpgradeUtility.ResourcesGetString(3628)      '出力ファイル名
        L1.Text = UpgradeUtility.ResourcesGetString(3242)      '入力ファイル名

    End Sub

	''' <summary>
	''' Runs the conversion. If the list file already exists in interactive mode, answering No only
	''' lets the user pick another list name and returns, so the button must be clicked again. Msg1
	''' records the stage for the error handler: 2 during the .WRK write test and 1 during the
	''' deletes, where errors 53 and 76 are resumed. From 0 onward, errors end the run with a
	''' message.
	''' </summary>
	Private Sub _Cmd4_0_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Cmd4_0.Click
		
		'-------------int オートフレームワーク対応
		On Error GoTo Err_Renamed

        Dim Tmp, Nameok As String
        Dim Msg1 As Short = 2
        Dim Out2, Out3, Out4 As System.IO.StreamWriter
		
		Dim uss As Short
		
		If ((FileUtility.GetFileExists(LISTNAME)) And (Autoflg = 0)) Then
            Tmp = UpgradeUtility.ResourcesGetString(2791) & LISTNAME & UpgradeUtility.ResourcesGetString(1474) & Chr(13)
            Tmp = Tmp & UpgradeUtility.ResourcesGetString(2861)
            If (MsgBox(Tmp, MsgBoxStyle.YesNo, UpgradeUtility.ResourcesGetString(5359)) = MsgBoxResult.No) Then

                Dim FD As New DialogUtility.SaveFileDialogEX

                FD.Filter = UpgradeUtility.ResourcesGetFilter(2790)
                FD.InitialDirectory = Trim(NPath)
                FD.CheckPathExists = True
                FD.FileName = ""
                FD.Title = UpgradeUtility.ResourcesGetString(3147)
                Fnm = ""

                FD.FileName = ""
                FD.ShowDialog()
                Fnm = Trim(FD.FileName)
                If Fnm = "" Then Exit Sub
                LISTNAME = Fnm

                Tmp = UpgradeUtility.ResourcesGetString(4311) & LISTNAME
                Tmp = UCase(Tmp)
                Me.Label1.Text = Tmp
                Exit Sub
            End If

        End If

		' The results frame is placed just under F3D1, overlapping it by 45.
		F3D3.Top = F3D1.Top + F3D1.Height - 45
		F3D3.Left = 0
        F3D3.Width = F3D1.Width
		F3D3.Visible = True
		
		Msg1 = 2
        Tmp = OUTFNAME + ".WRK"
        WriteTest(Tmp, True)
		
		Msg1 = 1
		' Outputs left from an earlier run are removed first. A missing file is tolerated because
		' Msg1 is 1.
		Call FileUtility.FileDelete(OUTFNAME)
		Call FileUtility.FileDelete(LISTNAME)
		
		Tmp = PathUtility.PUT_DIR + "E_ERROR.ER"
		Call FileUtility.FileDelete(Tmp)
		
		Msg1 = 0
        If Not FileUtility.GetFileExists(INFNAME) Then
            MsgBox(UpgradeUtility.ResourcesGetString(2897), MsgBoxStyle.OkOnly, UpgradeUtility.ResourcesGetString(1588))
            Exit Sub
        End If

        InputType = 1

        ' OpenInput must run before Souexe, which reads the records through GetRecode.
        Call OpenInput(INFNAME)
		
		Out3 = New System.IO.StreamWriter(OUTFNAME)
		
        Nameok = Space(25) & UpgradeUtility.ResourcesGetString(6052)
        ' Tmp now names E_ERROR.ER; the report is written in code page 932, with a title indented
        ' by 25 spaces and a line holding the output name and date.
        Out2 = New System.IO.StreamWriter(Tmp, False, System.Text.Encoding.GetEncoding(932))
        Out2.WriteLine(Nameok)
        Nameok = UpgradeUtility.ResourcesGetString(15) & OUTFNAME + "]  " & SetDate()
        Out2.WriteLine(Nameok)
		Out2.WriteLine(" ")
		
		Out4 = New System.IO.StreamWriter(LISTNAME)
		Out4.WriteLine("CADNES CHECK LIST")
		
		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
		
		' The argument order is swapped on purpose: the conversion file becomes Souexe's Out2 and
		' the error report its Out3.
		uss = Souexe(Out3, Out2, Out4)
		
		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
		
		Out3.Close()
		Out3.Dispose()
		Out2.Close()
		Out2.Dispose()
		Out4.Close()
		Out4.Dispose()
		
        ' Any error enables the report viewer (Cmd1) and blocks loading into the net table (Cmd3);
        ' a clean run does the opposite.
        If Ecnt > 0 Then
            Cmd1.Enabled = True
            Cmd3.Enabled = False
        Else
            Cmd1.Enabled = False
            Cmd3.Enabled = True
        End If
		
		
		' The return value of Souexe is discarded here; Cmd2 (conversion table) is enabled only
		' when any signal was listed.
		uss = Vcnt + Gcnt + Scnt
		If uss > 0 Then
			Cmd2.Enabled = True
		Else
			Cmd2.Enabled = False
		End If
		
		' The extra Sigcheck pass runs only on an error-free output and only while SIGCheck1 is
		' on. A positive result shows a message and opens Work.txt.
		If Ecnt = 0 And CSYS.Sigcheck <> 0 Then
			If Sigcheck(OUTFNAME) > 0 Then
                MsgBox(UpgradeUtility.ResourcesGetString(3103), MsgBoxStyle.OkOnly, UpgradeUtility.ResourcesGetString(5359))
                Dim sp As String
				sp = PathUtility.PUT_DIR & "Work.txt"
				Wpad(sp)
			End If
		End If
				
		Exit Sub
		
Err_Renamed: 
		' Error 32755 is always resumed past, whatever the stage.
		If Err.Number = 32755 Then
			Resume Next
		End If
        If (Msg1 = 1 Or Msg1 = 2) And (Err.Number = 53 Or Err.Number = 76) Then
            Resume Next
        End If
		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
		F3D3.Visible = False

		Tmp = UpgradeUtility.ResourcesGetString(6060) & ErrorToString()
        MsgBox(Tmp, MsgBoxStyle.OkOnly, UpgradeUtility.ResourcesGetString(1570))
	End Sub
	
	Private Sub _Cmd4_1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Cmd4_1.Click
		Me.Close()
	End Sub
	
    ''' <summary>
    ''' Loads the converted file into ONet. Entries 1 to Dcnt_SV are first copied to Sig_z1 so their
    ''' STYP, PSWAPG and SGRP2 can be carried over to matching new records. Opt3(1) replaces the
    ''' table; otherwise new records are appended after Dcnt_SV.
    ''' </summary>
    Private Sub _Cmd13_0_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Cmd13_0.Click
        Dim Sig_z As Integer
        Dim sn1 As Short
		Dim Tmp1, i, sig_l, sig_l2 As Short
        Dim in1 As Integer
        Dim sig_c As Integer
		Dim Sig_z1() As SIG_Zoku
		Dim Nsig, thick, sig As String
		Dim Tmp As String
		
		
		Dim tmpcnt(69) As Object
		Dim oldstr As String
		Dim ssth As Short
		Dim oldtyp As Short
        Dim vcc As String

        '-------------int オートフレームワーク対応

        On Error GoTo Err_Renamed
			
			InputType = 1
			Call OpenInput(OUTFNAME)
			
			Sig_z = 0
			
			If Dcnt_SV > 0 Then
				ReDim Sig_z1(Dcnt_SV)
				For in1 = 1 To Dcnt_SV
					Sig_z = Sig_z + 1
					Sig_z1(Sig_z).Sig = Trim(ONet(in1).Sig)
					Sig_z1(Sig_z).Ref = Trim(ONet(in1).Ref)
					Sig_z1(Sig_z).Tan = Trim(ONet(in1).Tan)
					Sig_z1(Sig_z).STYP = Trim(CStr(ONet(in1).STYP))
					Sig_z1(Sig_z).PSWAPG = ONet(in1).PSWAPG
					Sig_z1(Sig_z).One_Point = ONet(in1).SGRP2
				Next in1
			End If
			
			sn1 = 0
			If Opt3(1).Checked = True Then
				Dcnt = 0
				Bufend = Msize
                ReDim ONet(Msize)
			Else
				Dcnt = Dcnt_SV
			End If

			oldstr = ""
			' The type given to VCC names is 11 when V(0) is positive, else 1; for GND names it is
			' 41 when G(0) is positive, else 2.
			If V(0) > 0 Then
				ssth = 11
			Else
				ssth = 1
			End If
			
			If G(0) > 0 Then
				sig_l2 = 41 'gnd
			Else
				sig_l2 = 2
			End If


            ' This first read discards the "CADNES,CNVNET" header line.
            Tmp = GetRecode(sn1)

next_uniread: 
            Tmp = GetRecode(sn1)
			
			' End of file: the new count is saved in Dcnt_SV and Netmain's scroll range is reset.
			' The range is capped at 32767, so very large tables scroll only over the first 32767
			' positions.
			If sn1 <> 0 Then
				Sortf = 0
                Hflg = 1
                Netmain.L0.Text = Str(Dcnt)
                Tend = Dcnt

                Dcnt_SV = Dcnt

                F3D2.Visible = False
                F3D3.Enabled = True

				Netmain.VS1.Minimum = 1
                If (Bufend - Hcnt + 1) > 32767 Then
                    Netmain.VS1.Maximum = 32767
                Else
                    Netmain.VS1.Maximum = Bufend - Hcnt + 1
                End If

                Netmain.VS1.Value = 1
                Netmain.VS1.Visible = True

                Netmain.L2.BackColor = ColorTranslator.FromOle(&HFFFF80)
                Netmain.L3.BackColor = ColorTranslator.FromOle(&HFFFF80)
                Netmain.L4.BackColor = ColorTranslator.FromOle(&HFFFF80)
                Netmain.L5.BackColor = ColorTranslator.FromOle(&HFFFF80)
                Netmain.L6.BackColor = ColorTranslator.FromOle(&HFFFF80)
                Netmain.L7.BackColor = ColorTranslator.FromOle(&HFFFF80)
				Cmd3.Enabled = False

                Call AddAllNetColor(ColorTranslator.ToOle(Color.White))

                Call Net_File_Name_Set()
                Exit Sub
            End If

            If Trim(Tmp) = "" Then GoTo next_uniread

            ' Malformed lines are skipped silently here, unlike in Souexe. Everything after the
            ' second space, including any extra fields, goes into Tan.
            sig_c = InStr(1, Tmp, " ")
            If sig_c < 2 Then GoTo next_uniread
            thick = Strings.Left(Tmp, sig_c - 1)
            sig_l = Len(Tmp)
            Tmp = Strings.Right(Tmp, sig_l - sig_c)

            sig_c = InStr(1, Tmp, " ")
            If sig_c < 2 Then GoTo next_uniread
            sig = Strings.Left(Tmp, sig_c - 1)
            sig_l = Len(Tmp)
            If sig_l = sig_c Then GoTo next_uniread
            Nsig = Strings.Right(Tmp, sig_l - sig_c)
            Dcnt = Dcnt + 1
            ' The table grows in steps of Msize once Dcnt reaches Bufend.
            If Dcnt >= Bufend Then
                Bufend = Dcnt + Msize
                ReDim Preserve ONet(Bufend)
            End If

            thick = ERASE_CTRL_CODE(thick)
            sig = ERASE_CTRL_CODE(sig)
            Nsig = ERASE_CTRL_CODE(Nsig)

            ONet(Dcnt).Sig = thick
            ONet(Dcnt).Ref = sig
            ONet(Dcnt).Tan = Nsig
            ONet(Dcnt).flg = 1
            ONet(Dcnt).clr = 255
			ONet(Dcnt).STYP = 0

            If Sig_z <> 0 Then
                For in1 = 1 To Sig_z
                    ' An exact match on all three fields copies the saved attributes unchanged.
                    If thick = Sig_z1(in1).Sig And sig = Sig_z1(in1).Ref And Nsig = Sig_z1(in1).Tan Then
                        ONet(Dcnt).STYP = Sig_z1(in1).STYP
                        ONet(Dcnt).PSWAPG = Sig_z1(in1).PSWAPG
                        ONet(Dcnt).SGRP2 = Sig_z1(in1).One_Point
                        GoTo next_uniread1
                    End If
                Next in1

                ' When tmpcnt is used, the most frequent STYP among saved entries with the same
                ' signal wins, and ties go to the lowest type number because the comparison is
                ' strict. tmpcnt covers types 0 to 69 only. This step is skipped when Tmp1, the
                ' STYP of the last matching saved entry, is 0.
                For in1 = 1 To 69
                    tmpcnt(in1) = 0
                Next
                Tmp1 = 0
                For in1 = 1 To Sig_z
                    If thick = Sig_z1(in1).Sig Then
                        Tmp1 = Sig_z1(in1).STYP
                        tmpcnt(Tmp1) = tmpcnt(Tmp1) + 1
                    End If
                Next in1
                If Tmp1 = 0 Then
                Else
                    Tmp1 = 0
                    in1 = 0
                    For i = 1 To 69
                        If tmpcnt(i) > Tmp1 Then
                            Tmp1 = tmpcnt(i)
                            in1 = i
                        End If
                    Next i
                    ONet(Dcnt).STYP = in1
                    GoTo next_uniread1
                End If

            End If

            ' Consecutive records with the same signal reuse the previous record's type instead of
            ' re-checking the prefixes.
            If oldstr = thick Then
                ONet(Dcnt).STYP = oldtyp
                GoTo next_uniread1
            Else
                oldstr = thick
            End If
            
            '************* Start チェック方法判別 
            
            For i = 0 To 9
                vcc = Trim(CSYS.Vcc(i))
                If vcc = "" Then
                ElseIf InStr(thick, vcc) = 1 Then
                    ONet(Dcnt).STYP = ssth
                    GoTo next_uniread2
                End If
            Next
            For i = 0 To 9
                vcc = Trim(CSYS.Gnd(i))
                If vcc = "" Then
                ElseIf InStr(thick, vcc) = 1 Then
                    ONet(Dcnt).STYP = sig_l2
                    GoTo next_uniread2
                End If
            Next

next_uniread2:
            oldtyp = ONet(Dcnt).STYP

            '************* End チェック方法判別 

next_uniread1:
            ONet(Dcnt).SFLG = 0
            ONet(Dcnt).X = 0
            ONet(Dcnt).Y = 0
            ONet(Dcnt).TSYU = 0
            ONet(Dcnt).SATR = ""
            ONet(Dcnt).GRP = ""
            GoTo next_uniread

Err_Renamed: 
            MsgBox("Cmd13 : " & Err.Number & "  " & ErrorToString(), MsgBoxStyle.OkOnly, UpgradeUtility.ResourcesGetString(1562))
            Resume Next
	End Sub
	
	Private Sub _Cmd13_1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Cmd13_1.Click
		F3D2.Visible = False
		F3D3.Enabled = True
	End Sub
	
    ''' <summary>
    ''' Takes the input from the file dialog (Opt2) or from Tmp, then proposes a .CNV output name in
    ''' the same folder. Cancelling either dialog unlocks the menu and closes the form. If neither
    ''' option is checked, the handler does nothing.
    ''' </summary>
    Private Sub _Cmd9_0_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Cmd9_0.Click
        Dim sn1 As Short
        Dim Tmp2, Tmp1 As String
		Dim dn1 As Short
		Dim ext As String
		
		On Error GoTo Err_Renamed
            If Opt1.Checked = False And Opt2.Checked = False Then GoTo End_Proc
            F3D4.Visible = False
            F3D1.Top = 0
            F3D1.Left = 0
            F3D1.Visible = True

            If CSYS.Sigcheck <> 0 Then
                SIGCheck1.Checked = True
            Else
                SIGCheck1.Checked = False
            End If

            Label1.Text = ""

            If Opt2.Checked = True Then

                Dim FD As New DialogUtility.OpenFileDialogEX

                FD.Filter = UpgradeUtility.ResourcesGetFilter(2894)
                FD.InitialDirectory = Trim(CSYS.path)
                FD.CheckFileExists = True
                FD.CheckPathExists = True
                FD.ShowReadOnly = False
                FD.FileName = ""
                FD.Title = UpgradeUtility.ResourcesGetString(3250)

                FD.ShowDialog()
                Tmp2 = Trim(FD.FileName)

                If Tmp2 = "" Then
                    Call MenuUnlock()
                    Me.Close()
                    Exit Sub
                End If

                INFNAME = Tmp2
            Else
                INFNAME = Trim(Tmp)
            End If

            Tmp = INFNAME
			Tmp2 = UpgradeUtility.ResourcesGetString(3243) & INFNAME
            L1.Text = Tmp2
			Fnm = INFNAME
			
            dn1 = Len(Fnm)
next_cmd9_1: 
			If Not (dn1 < 1) Then
				If Mid(Fnm, dn1, 1) = "\" Then
					GoTo next_cmd9_2
				End If
				dn1 = dn1 - 1
				GoTo next_cmd9_1
			End If
			
next_cmd9_2: 
            Dim fd1 As New DialogUtility.SaveFileDialogEX
            fd1.InitialDirectory = Strings.Left(Fnm, dn1)
            Tmp2 = Strings.Right(Fnm, Len(Fnm) - dn1)

			' Same extension rule as sousin_Load: the extension is stripped only when the last dot
			' is at position 2 or later.
			dn1 = Len(Tmp2)
			Do While dn1 >= 1
				If Mid(Tmp2, dn1, 1) = "." Then
					Exit Do
				End If
				dn1 = dn1 - 1
			Loop 
            If (dn1 < 2) Then
                Tmp2 = Tmp2 + ".CNV"
            Else
                Tmp2 = Strings.Left(Tmp2, dn1 - 1) + ".CNV"
            End If
			
			fd1.FileName = Tmp2
next_cmd9_3: 
			
            fd1.CheckPathExists = True
            fd1.OverwritePrompt = True
            fd1.Title = UpgradeUtility.ResourcesGetString(6048)     '変換ファイル名入力
            fd1.DefaultExt = ""
            fd1.Filter = UpgradeUtility.ResourcesGetFilter(6049)       'ファイル出力形式

            fd1.ShowDialog()
            Outnm = fd1.FileName

            If Outnm = "" Then
                Call MenuUnlock()
                Me.Close()
                Exit Sub
            End If

            ' The save dialog repeats until the output name differs from the input name, ignoring
            ' case.
            If UCase(Fnm) = UCase(Outnm) Then
                MsgBox(UpgradeUtility.ResourcesGetString(3231), MsgBoxStyle.OkOnly, UpgradeUtility.ResourcesGetString(1562))
            Else
                GoTo next_cmd9_4
            End If
			
            GoTo next_cmd9_3
            '*******************************************************
next_cmd9_4:
            OUTFNAME = Outnm
            Cnv = Outnm
            L2.Text = UpgradeUtility.ResourcesGetString(3630) & OUTFNAME
            Tmp1 = Trim(OUTFNAME)
            dn1 = Len(Tmp1)

            '----------int オートフレームワーク対応
            While dn1 >= 1
                sn1 = Asc(Mid(Tmp1, dn1, 1))
                If sn1 = 92 Or sn1 = 47 Then
                    Exit While
                End If
                dn1 = dn1 - 1
            End While

            Dim Nm As String

            ' With no folder in the output path, or a path ending in a separator, the list goes to
            ' NPath with the name in CSYS.Listnm.
            If dn1 < 2 Or dn1 = Len(Tmp1) Then
                LISTNAME = Trim(NPath) & "\" & Trim(CSYS.Listnm)
            Else
                Nm = Strings.Right(Tmp1, Len(Tmp1) - dn1)

                sn1 = Len(Nm)
                While sn1 >= 1
                    ext = Mid(Nm, sn1, 1)
                    If ext = "." Then
                        Exit While
                    End If
                    sn1 = sn1 - 1
                End While
                If sn1 < 2 Then
                    Nm = Nm + ".LST"
                Else
                    Nm = Strings.Left(Nm, sn1 - 1) + ".LST"
                End If
                LISTNAME = Strings.Left(Tmp1, dn1) + Nm
            End If
            '----------int オートフレームワーク対応
            Tmp1 = UpgradeUtility.ResourcesGetString(4311) & LISTNAME
            Tmp1 = UCase(Tmp1)
            Label1.Text = Tmp1

            Exit Sub

Err_Renamed:
            ' Error 32755 clears the proposed file name and resumes. Any other error leaves the
            ' handler silently through End_Proc.
            If Err.Number = 32755 Then
                fd1.FileName = ""
                Resume Next
            End If

End_Proc:
    End Sub

    Private Sub _Cmd9_1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Cmd9_1.Click
		Me.Close()
	End Sub
	
    ''' <summary>
    ''' Opens the error report written by the last conversion, if it exists; error 53 is resumed
    ''' past.
    ''' </summary>
    Private Sub Cmd1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cmd1.Click

        On Error GoTo Err_Renamed

        Dim cn As String

        cn = PathUtility.PUT_DIR + "E_ERROR.ER"
        If Not FileUtility.GetFileExists(cn) Then MsgBox(UpgradeUtility.ResourcesGetString(1569), MsgBoxStyle.OkOnly, UpgradeUtility.ResourcesGetString(1588)) : Exit Sub
        Call MenuUnlock()
        Wpad(cn)
        Exit Sub


Err_Renamed:
        If Err.Number = 53 Then
            Resume Next
        End If
        MsgBox("Cmd1 : " & Err.Number & "  " & ErrorToString(), MsgBoxStyle.OkOnly, UpgradeUtility.ResourcesGetString(1562))
    End Sub

	Private Sub Cmd2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cmd2.Click
		Cnvlst.Left = 96
		Cnvlst.Top = 72
		Cnvlst.ShowDialog()
	End Sub
	
	Private Sub Cmd3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cmd3.Click
		' Replace mode is preselected each time. The results frame stays disabled until
		' _Cmd13_0_Click finishes or _Cmd13_1_Click cancels.
		Opt3(1).Checked = True
		F3D3.Enabled = False
        F3D2.Left = 240
        F3D2.Top = F3D3.Top + F3D3.Height + 7
		F3D2.Visible = True
		
	End Sub
	
    Private Sub Cmd8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cmd8.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' The flag set here is read by _Cmd4_0_Click after each conversion to decide whether to run
    ''' Sigcheck.
    ''' </summary>
    Private Sub SIGCheck1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SIGCheck1.CheckedChanged
        If sender.checked = True Then
            CSYS.Sigcheck = 1
        Else
            CSYS.Sigcheck = 0
        End If
    End Sub
End Class
