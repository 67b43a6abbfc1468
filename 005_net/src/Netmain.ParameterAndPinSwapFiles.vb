' Loads and saves a text parameter file into the form's option buttons, text boxes and the shared
' Otxt/Ntxt pair arrays. The file holds header lines, %PARAM1/%PARAM2/%PARAM3 option lines, two
' free text lines, up to 1000 old/new word pairs and a closing %END, and ParaPut writes the same
' layout that ParaFileIn reads. PSWAP_IN reads comma- or space-separated records and stores a
' pin-swap group number in PSWAPG of the matching ONet entry, logging rejected records to
' Error.txt. PGRPset then copies the nets of one group, further narrowed by kflg, into TNet, with
' Ptbl mapping each row back to its ONet index for display through Adisp. PlaySort orders Play by
' Ref, and shared form state such as Men, Menflg, Hflg, Tend, Disp and Bufp is set here for the
' form's other routines.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports System.Runtime.InteropServices
Imports System.Math
Imports System.IO
Imports Common
Partial Friend Class Netmain
	Inherits System.Windows.Forms.Form
	
	'スクロールバーのイベント指定用　2002/10/30

    Private Sub ParaFileIn(ByRef flg As Short)
        ' With flg = 0 the file is PCname2 with .NTP appended, and a missing or short file (20
        ' bytes or less) only sets default options. Any other flg lets the user pick a file, and
        ' an empty selection leaves the form untouched. Both paths clear the ten Txt7/Txt88 boxes
        ' and all 1000 Otxt/Ntxt entries before reading, so nothing from an earlier file survives.
        On Error GoTo L12 ''2016/09/07
        Dim f As DialogUtility.OpenFileDialogEX
        Dim i As Short
        Dim fsize As Integer 'ParaFileDef
        If flg = 0 Then '初期設定
            For i = 0 To 9
                Txt7(i).Text = ""
                Txt88(i).Text = ""
            Next
            For i = 0 To 999
                Otxt(i) = ""
                Ntxt(i) = ""
            Next i
            Txt2(0).Text = ""
            Txt2(1).Text = ""
            pnm = PCname2 + ".NTP"
            fsize = FileUtility.GetFileSize(pnm, -1) 'ParaFileDef
            ' Error 53 (file not found) in GetFileSize is turned into fsize = 0 by the L12
            ' handler, so a missing file also lands here.
            If fsize <= 20 Then ''No File
                Opt9(1).Checked = True
                F215.Visible = False '2107/01/07
                F216.Visible = False '2107/01/07
                Opt10(1).Checked = True
                Txt3(0).Text = "" '
                Opt11(2).Checked = True
                Txt3(1).Text = ""
                Opt8(2).Checked = True ''ERROR コード:　なしとする
                GoTo L10
            End If
            GoTo L9
        End If
        Inputs.InputType = 1
        Dim St As String
        St = UpgradeUtility.ResourcesGetFilter(8401) '2107/06/30 8401 CSV|*.csv|すべてのファイル|*.*| -大小文字対応
        f = New DialogUtility.OpenFileDialogEX()
        f.Filter = St
        f.FilterIndex = 1
        f.FileName = ""
        St = PathUtility.PARA_DIR
        f.InitialDirectory = St
        f.Title = UpgradeUtility.ResourcesGetString(8418) '' 2016/05/10:Parameterファイル選択
        f.CheckFileExists = True
        f.CheckPathExists = True
        f.ShowReadOnly = False
        f.ShowDialog()
        ' The L12 handler clears FileName on error 32755, so that error ends the routine here like
        ' an empty selection.
        If f.FileName = "" Then Exit Sub
        pnm = f.FileName
        pnm = Trim(pnm)
        For i = 0 To 9
            Txt7(i).Text = ""
            Txt88(i).Text = ""
        Next
        For i = 0 To 999
            Otxt(i) = ""
            Ntxt(i) = ""
        Next i
        Txt2(0).Text = ""
        Txt2(1).Text = ""
L9:
        Dim flgg As Short
        flgg = 0
        Dim sline As String
        Dim p As Short
        Dim Fs As StreamReader
        Fs = New StreamReader(pnm)
        ' The first line always goes to Txt2(0). Each following line up to the one starting with
        ' %PARAM1 overwrites Txt2(1), so only the last of them is kept, and reaching end of file
        ' before %PARAM1 rejects the file.
        St = Fs.ReadLine
        Txt2(0).Text = St
        Do While flgg = 0
            St = Fs.ReadLine
            If St Is Nothing Then GoTo L11
            If Microsoft.VisualBasic.Left(St, 7) <> "%PARAM1" Then '' 2016/05/10
                Txt2(1).Text = St
            Else
                Exit Do
            End If
        Loop
        ' A tag line needs a value after its seven tag characters: "%PARAM1 1" keeps " 1" from
        ' Right(St, 9 - 7), which trims to "1", while a bare "%PARAM1" is rejected.
        If Len(St) < 8 Then ' 条件を式に置換
            GoTo L11 'エラー　　　　
        End If
        St = Microsoft.VisualBasic.Right(St, Len(St) - 7)
        St = Trim(St)
        If St <> "0" And St <> "1" Then ' 条件を式に置換
            GoTo L11
        End If
        ''Ver1.4.2
        If St = "0" Then '' 2016/05/10
            ' Value 0 selects Opt9(1) and 1 selects Opt9(0), the same reversed mapping that
            ' ParaPut writes back.
            Opt9(1).Checked = True
        Else
            Opt9(0).Checked = True
        End If
        St = Fs.ReadLine
        If Microsoft.VisualBasic.Left(St, 7) <> "%PARAM2" Then ' 条件を式に置換
            GoTo L11  'エラー　　　　
        End If
        If Len(St) < 8 Then ' 条件を式に置換
            GoTo L11
        End If
        St = Microsoft.VisualBasic.Right(St, Len(St) - 7)
        St = Trim(St)
        If St <> "1" And St <> "2" And St <> "3" Then ' 条件を式に置換
            GoTo L11
        End If
        If St = "1" Then Opt10(0).Checked = True
        If St = "2" Then Opt10(1).Checked = True
        If St = "3" Then Opt10(2).Checked = True
        St = Fs.ReadLine
        ' The line after the first %PARAM2 is copied unchecked into Txt3(0), whatever it holds.
        Txt3(0).Text = St ' 2016/05/10
        St = Fs.ReadLine
        ' A second %PARAM2 block is optional. When present it sets Opt11 and Txt3(1) and reads
        ' ahead one line; when absent Opt11(1) is chosen and the line already read is tested as
        ' %PARAM3 instead.
        If Microsoft.VisualBasic.Left(St, 7) = "%PARAM2" Then ' 条件を式に置換
            If Len(St) < 8 Then
                GoTo L11 'エラー　　　　
            End If
            St = Microsoft.VisualBasic.Right(St, Len(St) - 7)
            St = Trim(St)
            If St <> "1" And St <> "2" And St <> "3" Then ' 条件を式に置換
                GoTo L11
            End If

            If St = "1" Then Opt11(0).Checked = True
            If St = "2" Then Opt11(1).Checked = True
            If St = "3" Then Opt11(2).Checked = True
            St = Fs.ReadLine

            Txt3(1).Text = St ' 2016/05/10
            St = Fs.ReadLine
        Else
            Opt11(1).Checked = True
            Txt3(1).Text = ""
        End If

        If Microsoft.VisualBasic.Left(St, 7) <> "%PARAM3" Then ' 条件を式に置換
            GoTo L11 'エラー　　　　
        End If
        If Len(St) < 8 Then ' 条件を式に置換
            GoTo L11
        End If
        St = Microsoft.VisualBasic.Right(St, Len(St) - 7)
        St = Trim(St)
        If St <> "1" And St <> "2" And St <> "3" Then ' 条件を式に置換
            GoTo L11
        End If

        If St = "1" Then Opt8(0).Checked = True
        If St = "2" Then Opt8(1).Checked = True
        If St = "3" Then Opt8(2).Checked = True
        ' At most 1000 pair lines are read into Otxt/Ntxt by position, and a file with 1000 pairs
        ' and no %END is accepted without reading further.
        For i = 0 To 999
            St = Fs.ReadLine
            ' ReadLine gives Nothing at end of file, so a missing %END rejects the whole file while
            ' a blank line is skipped.
            If St Is Nothing Then GoTo L11
            ' A skipped blank line still uses up index i, so Otxt(i) stays empty and ParaPut later
            ' drops that slot.
            If St = "" Then GoTo L15
            If Trim(St) = "%END" Then Exit For ' 条件を式に置換
            ' The first space splits a pair: "AB CD EF" gives Otxt "AB" and Ntxt "CD EF". A line
            ' with no space or a leading space (p < 2) rejects the file, and a trailing space
            ' leaves Ntxt empty.
            p = InStr(1, St, " ")
            If p < 2 Then GoTo L11
            Otxt(i) = Microsoft.VisualBasic.Left(St, p - 1)
            If p <> Len(St) Then
                Ntxt(i) = Microsoft.VisualBasic.Right(St, Len(St) - p)
            End If
            ' 条件を反転
L15:
        Next i
        Fs.Close()
        Fs.Dispose()
L10:
        ' Only the first ten pairs are shown in Txt7/Txt88; the rest stay in Otxt/Ntxt.
        For i = 0 To 9
            Txt7(i).Text = Otxt(i)
            Txt88(i).Text = Ntxt(i) '''
        Next
        Men = 1
        Menflg = 0
        ' The caption is resource 7886, then GetFileName applied to GetFilePathNY(pnm), a
        ' backslash and the file name.
        F21.Text = UpgradeUtility.ResourcesGetString(7886) & "：" & FileUtility.GetFileName(FileUtility.GetFilePathNY(pnm)) & "\" & FileUtility.GetFileName(pnm)
        Exit Sub
' Reached on any format error. Options and text boxes set before the error keep their new values,
' while Txt7/Txt88 stay cleared from the start of the load.
L11:
        Fs.Close()
        Fs.Dispose()
        MsgBox(UpgradeUtility.ResourcesGetString(8419) _
                             , MsgBoxStyle.OkOnly, UpgradeUtility.ResourcesGetString(1588)) ' Parameterファイルの入力内容が異常です！  
        Men = 1
        Menflg = 0
        Exit Sub
L12: ''-- 2016/09/07 file error --'
        ' Every handled error resumes at the statement after the failing one, so a failure
        ' continues with the next line of code rather than leaving the routine.
        If Err.Number = 53 Then
            fsize = 0
            Resume Next
        End If
        If (Err.Number = 32755) Then
            f.FileName = "" ''
            Resume Next
        End If
        MsgBox(ErrorToString(), MsgBoxStyle.OkOnly, UpgradeUtility.ResourcesGetString(1588)) ''
        Resume Next
    End Sub

    ''' <summary>
    ''' Writes the title, an optional second header line, %PARAM1, %PARAM2 with Txt3(0), a second
    ''' %PARAM2 with Txt3(1), %PARAM3, the pairs and %END. Pairs come from Otxt/Ntxt, not from
    ''' Txt7/Txt88, so edits in those boxes reach the file only once they are copied into the
    ''' arrays. Entries with an empty Otxt are left out, so reloading packs the pairs together.
    ''' </summary>
    Private Sub ParaPut(ByRef Infnm As String)
		
		Dim outfnm, st As String
		Dim i As Short
		
		outfnm = Trim(Infnm)
		If outfnm = "" Then Exit Sub
		Dim Fs As StreamWriter
		Fs = New StreamWriter(outfnm)
		st = Trim(Txt2(0).Text)
		Fs.WriteLine(st)
		st = Trim(Txt2(1).Text)
		If st <> "" Then
			Fs.WriteLine(st)
		End If
		' Opt9(0) writes 1 and anything else writes 0, the inverse of the mapping in ParaFileIn.
		If Opt9(0).Checked Then
			st = "%PARAM1 1"
		Else
			st = "%PARAM1 0"
		End If
		Fs.WriteLine(st)
		If Opt10(0).Checked Then
			st = "%PARAM2 1"
		End If
        If Opt10(1).Checked Then
            st = "%PARAM2 2"
        End If
        If Opt10(2).Checked Then
            st = "%PARAM2 3"
        End If
        Fs.WriteLine(st)
        st = Txt3(0).Text '' 2016/05/10
        Fs.WriteLine(st)
        ' The second %PARAM2 line is always written, so a saved file always takes the
        ' optional-block branch when reloaded.
        If Opt11(0).Checked Then
            st = "%PARAM2 1"
        End If
        If Opt11(1).Checked Then
            st = "%PARAM2 2"
        End If
        If Opt11(2).Checked Then
            st = "%PARAM2 3"
        End If
        Fs.WriteLine(st)
        st = Txt3(1).Text
        Fs.WriteLine(st) '' 2016/05/10
        If Opt8(0).Checked Then
            st = "%PARAM3 1"
        End If
        If Opt8(1).Checked Then
            st = "%PARAM3 2"
        End If
        If Opt8(2).Checked Then
            st = "%PARAM3 3"
        End If
        Fs.WriteLine(st)
        For i = 0 To 999
            If Otxt(i) <> "" Then
                st = Otxt(i) & " " & Ntxt(i)
                Fs.WriteLine(st)
            End If
        Next i

        Fs.WriteLine("%END")
        Fs.Close()
        Fs.Dispose()

    End Sub

    ''' <summary>
    ''' Lists the nets whose PSWAPG equals group s in TNet(1..k), with Ptbl(k) holding each net's
    ''' ONet index, and returns False once they are shown. A negative s or no matching net returns
    ''' True without touching the display. s = 999 maps to 255, the value PSWAP_IN stores for input
    ''' 999.
    ''' </summary>
    Private Function PGRPset(ByRef s As Short) As Boolean
        On Error GoTo L11
        Dim i, l, k As Integer '1.4.6m
        Dim j As Short
        Dim p As Byte '1.4.6r
        Dim v As Short '1.4.6r
        j = s
        If j < 0 Then Return True '' 2016/07/16
        If j = 999 Then j = 255    '' 2016.06.02
        k = 0
        For i = 1 To Dcnt
            p = ONet(i).PSWAPG
            ' Each case skips nets whose group differs from j; group 0 lists nets with PSWAPG 0,
            ' including those cleared by PSWAP_IN.
            Select Case p
                Case 0
                    If j <> 0 Then Continue For
                Case 255
                    If j <> 255 Then Continue For
                Case Else
                    If j <> p Then Continue For
            End Select
LP: ''
            ' kflg adds a second filter: 1 keeps SFLG 0 or flg 0/2, 2 keeps SFLG 1 or flg 0/2, 3
            ' keeps only flg 1, 4 only flg 0, 5 only flg 2, and any other non-zero value keeps
            ' all.
            If kflg <> 0 Then
                Select Case kflg '' 2014/10/29
                    Case 1
                        If ONet(i).SFLG = 0 Or ONet(i).flg = 0 Or ONet(i).flg = 2 Then
                        Else
                            Continue For
                        End If
                    Case 2
                        If ONet(i).SFLG = 1 Or ONet(i).flg = 0 Or ONet(i).flg = 2 Then
                        Else
                            Continue For
                        End If
                    Case 3
                        If ONet(i).flg = 1 Then
                        Else
                            Continue For
                        End If
                    Case 4
                        If ONet(i).flg = 0 Then '
                        Else
                            Continue For
                        End If
                    Case 5 '' 2017/08/28
                        If ONet(i).flg <> 2 Then Continue For
                    Case Else
                End Select
            End If ''
            k = k + 1
            TNet(k) = ONet(i)
            Ptbl(k) = i
        Next
        If k = 0 Then Return True

        ' L6 is set to red (OLE color &HFF) and the other labels from L2 to L8 to light gray.
        L2.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0C0C0)
        L3.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0C0C0)
        L4.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0C0C0)
        L5.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0C0C0)
        L6.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF)
        L7.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0C0C0)
        L8.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0C0C0)
        Tend = k
        Disp = 5
        Bufp = 1
        ' Scrol is 0 while VS1 is reset to 1 and Adisp redraws from Bufp 1, and goes back to 1
        ' afterwards. Tend = k bounds the list, and VS1 is hidden when k is at most Hcnt.
        Scrol = 0 '20003/07/24
        VS1.Value = 1
        Adisp()
        Scrol = 1 '20003/07/24
        If k <= Hcnt Then
            VS1.Visible = False '20003/07/24
        Else
            VS1.Visible = True '20003/07/24
        End If
        Return False
' On a runtime error the message is shown and the function's unassigned value, False, is returned.
L11:
        MsgBox("PGRPset : " & Err.Number & ": " & ErrorToString(), MsgBoxStyle.OkOnly, UpgradeUtility.ResourcesGetString(1562))
        Return PGRPset
    End Function

    ''' <summary>
    ''' Comb sort of Play(0) to Play(Parts - 1) into ascending Ref order. The gap shrinks by a
    ''' factor of 1.3 each pass, and the loop ends only after a gap-1 pass swaps nothing. For Parts
    ''' = 10 the gaps are 6, 4, 3, 2, 1, then 1 until no swap. Equal Ref values may change relative
    ''' order.
    ''' </summary>
    Private Sub PlaySort()
        Dim t, ch, d, b, k As Integer
        Dim Pe As New NetDef.Part_Lay
        Pe.Initialize()
        On Error GoTo L9
        ' Parts = 0 gives t = 1 and an empty pass, so the loop ends at once.
        If Parts = 1 Then Exit Sub
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        t = Parts - 1
        Do
            t = Int(t / 1.3)
            If t < 1 Then t = 1
            ch = 0
            For d = 0 To Parts - t - 1
                b = d + t
                If Play(d).Ref > Play(b).Ref Then
                    Pe = Play(d)
                    Play(d) = Play(b)
                    Play(b) = Pe
                    ch = ch + 1
                End If
            Next d
        Loop Until ch = 0 And t = 1
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        Exit Sub
' Any failure here ends the whole program: after the message the user may save when Hflg is set,
' netinter.txt is deleted and End terminates the process.
L9:
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        MsgBox("PlaySort " & Err.Number & ": " & ErrorToString(), MsgBoxStyle.OkOnly, UpgradeUtility.ResourcesGetString(1562))
        If Hflg <> 0 Then
            If MsgBox(UpgradeUtility.ResourcesGetString(2116), MsgBoxStyle.YesNo, UpgradeUtility.ResourcesGetString(5359)) = MsgBoxResult.Yes Then
                DiskSave()
            End If
        End If
        FileUtility.FileDelete(PathUtility.PUT_DIR + "netinter.txt") ''2017/02/24
        End
    End Sub

    ''' <summary>
    ''' Reads pin-swap group records from the file named in PswpFnm(0) and writes the group number
    ''' into PSWAPG of the matching ONet entry. A record needs four fields: an unused item field,
    ''' the net's Ref, its Tan value and the group. Rejected records are logged to Error.txt in
    ''' TEMP_DIR. Returns True when any record was rejected, otherwise False.
    ''' </summary>
    Private Function PSWAP_IN() As Boolean
        On Error GoTo L11
        Dim rc As FileUtility.ReportOut
        Dim Ref, fnm, pg, inf, OP, st, Inp As String
        Dim s, i, j, cnt, flg As Short
        Dim vx(69) As Object

        st = Trim(PswpFnm(0).Text)
        Inputs.InputType = 1
        Inputs.OpenInput(st)
        Dim ofnm As String
        ofnm = Trim(PathUtility.TEMP_DIR + "Error.txt") ''

        rc = New FileUtility.ReportOut(ofnm, False) ''20190324

        rc.WriteLine("    " & UpgradeUtility.ResourcesGetString(8487) & st & "    " & SetDate())
        rc.WriteLine("")
        cnt = 0
        ' Hflg is set as soon as an import starts, whether or not any record matches, and
        ' PlaySort's error path offers DiskSave when it is non-zero.
        Hflg = 1
        ' With OptPinW(0) every group is cleared first, so the file replaces them; otherwise nets
        ' not named in the file keep their earlier group.
        If OptPinW(0).Checked = True Then '移動時間のクリア   2010/02/12
            For j = 1 To Dcnt
                ONet(j).PSWAPG = 0
            Next
        End If
        s = 0
        flg = 0
        Dim k As Short
        k = 0
        Do
LP:
            ' k counts every record read, blank ones included, so the number logged for a bad
            ' record is its position in the input. When GetRecode sets s non-zero, the log is
            ' closed, the full net list is restored to TNet/Ptbl with kflg off and redrawn, and
            ' the result is reported.
            Inp = Inputs.GetRecode(s)
            k = k + 1
            If s <> 0 Then
                rc.Close()
                rc.Dispose()
                For i = 1 To Dcnt
                    TNet(i) = ONet(i)
                    Ptbl(i) = i
                Next
                kflg = 0
                Bufp = 1
                Disp = 0
                AllDisp()
                If cnt = 0 Then
                    MsgBox(UpgradeUtility.ResourcesGetString(2836) _
                    , MsgBoxStyle.OkOnly, UpgradeUtility.ResourcesGetString(1562)) ' " データ修正がありません。　　                    ",
                Else
                    MsgBox(Str(cnt) & UpgradeUtility.ResourcesGetString(2968), MsgBoxStyle.OkOnly, UpgradeUtility.ResourcesGetString(5358)) ' "　ケーブルにPinNo.上書きしました",
                End If
                If flg <> 0 Then
                    MsgBox(UpgradeUtility.ResourcesGetString(7218) _
                    , MsgBoxStyle.OkOnly, UpgradeUtility.ResourcesGetString(1562)) ' "『印刷メッセージファイル』が異常です。    ",
                    Wpad(ofnm) 'Shift＋jis化   2013/01/17
                    Return True
                End If
                Return False
            End If
            inf = Trim(Inp)
            If inf = "" Then GoTo LP ' 条件を式に置換
            OP = inf
            '                            **** 移動時間を入力 ****

            inf = ""
            ' Commas become spaces and each split below trims the remainder, so "X,R1,3,7" and "X
            ' R1 3 7" parse alike, and empty fields between commas disappear.
            For i = 1 To Len(OP) 'カンマをスペースに
                If Mid(OP, i, 1) = "," Then
                    inf = inf & " "
                Else
                    inf = inf & Mid(OP, i, 1)
                End If
            Next i
            inf = Trim(inf)
            Const WS As String = " "

            Ref = UpgradeUtility.ResourcesGetString(7214)
            i = InStr(1, inf, WS)
            If i >= 2 Then ' データあり
                Dim LL As Short
                OP = Microsoft.VisualBasic.Left(inf, i - 1) '項目
                LL = Len(inf)
                inf = Trim(Microsoft.VisualBasic.Right(inf, LL - i))
                '                           データを読む
                i = InStr(1, inf, WS)
                If i >= 2 Then
                    fnm = Microsoft.VisualBasic.Left(inf, i - 1)
                    LL = Len(inf)
                    If LL <> i Then
                        inf = Trim(Microsoft.VisualBasic.Right(inf, LL - i))
                        i = InStr(1, inf, WS)
                        If i >= 2 Then
                            pg = Microsoft.VisualBasic.Left(inf, i - 1) '移動時間文字列
                            LL = Len(inf)
                            If LL <> i Then
                                inf = Trim(Microsoft.VisualBasic.Right(inf, LL - i))
                                i = InStr(1, inf, WS)
                                ' When the group is the last field, InStr gives 0 and Right with
                                ' the older, longer LL returns the whole remainder. Otherwise only
                                ' the fourth field is used and anything after it is ignored.
                                If i < 1 Then
                                    st = Microsoft.VisualBasic.Right(inf, LL - i)
                                Else
                                    st = Microsoft.VisualBasic.Left(inf, i - 1)
                                End If
                                '                            数字チェック
                                If Len(st) > 3 Then
                                    Ref = UpgradeUtility.ResourcesGetString(8489)
                                    GoTo L17
                                End If
                                j = Val(st)
                                st = CStr(j)
                                '                           数字判定
                                If j < 1 Or j > 250 Then '
                                    If j = 999 Then
                                        st = CStr(255)
                                    Else
                                        Ref = UpgradeUtility.ResourcesGetString(8489)
                                        GoTo L17
                                    End If
                                End If
                                ' Only the first net whose trimmed Ref and Tan both match is
                                ' updated; no match logs message 8488.
                                For i = 1 To Dcnt
                                    If Trim(ONet(i).Ref) = fnm And Trim(ONet(i).Tan) = pg Then
                                        ONet(i).PSWAPG = CByte(st) '2002/10/09
                                        cnt = cnt + 1 '0723
                                        GoTo LP
                                    End If
                                Next

                                Ref = UpgradeUtility.ResourcesGetString(8488)
                                GoTo L17
                            End If
                        End If
                    End If
                End If
            End If
' Each unparsable or rejected record is logged with the message in Ref and the raw record. It sets
' flg, and reading continues with the next record.
L17:
            rc.WriteLine(Str(k) & ": " & Ref & " >" & Inp)
            flg = 1
            GoTo LP
        Loop

' Errors resume at the next statement, so one failing statement does not stop the import.
L11:
        MsgBox("PSWAP_IN ERROR: " & ErrorToString(), MsgBoxStyle.OkOnly, UpgradeUtility.ResourcesGetString(1562))
        Resume Next

    End Function
End Class
