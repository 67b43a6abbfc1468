' Writes the placed parts held in Dplay, indexes 0 to Parts2, to the file chosen in CD1Save, in
' several layouts. These are fixed-width text, plain and quoted comma lists, a CSV whose columns
' follow the Otbl table, and fixed-width text with a DIP/SMD tag. Each writer opens file number 1
' and builds one line per part. The angle is converted to degrees after Ura_Ang when flg is set,
' and positions are offset by Cxy, adding Mtxy after XY_set unless Zahyou is nonzero. PartsLenck
' separately lists part names longer than a limit in an error file. All routines use file number
' 1, so none can run while another holds it open.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility
Partial Friend Class Mountmain
	Inherits System.Windows.Forms.Form
#Region "Windows フォーム デザイナーで必要です。"
#End Region
#Region "Upgrade Support "
	''' <summary>
	''' Copies the designer fields into the F1, Cmd1 and Cmd2 control arrays so code can address the
	''' controls by index; indexing an array before this runs finds no control.
	''' </summary>
	Private Sub InitializeGroup()
        Me.F1(0) = _F1_0
        Me.F1(1) = _F1_1
	End Sub
	Private Sub InitializeButtons()
        Me.Cmd1(0) = _Cmd1_0
        Me.Cmd1(1) = _Cmd1_1
        Me.Cmd1(2) = _Cmd1_2
        Me.Cmd1(3) = _Cmd1_3
        Me.Cmd1(4) = _Cmd1_4
        Me.Cmd1(5) = _Cmd1_5
        Me.Cmd2(0) = _Cmd2_0
        Me.Cmd2(1) = _Cmd2_1
	End Sub
#End Region
    ''' <summary>
    ''' The time part is Str of TimeOfDay.ToOADate, a fraction of a day, so noon appears as 0.5
    ''' after the long date and four spaces.
    ''' </summary>
    Public Function GetDate() As String
        GetDate = VB6.Format(Today(), "Long Date") & "    " & Str(TimeOfDay.ToOADate)
    End Function
    ''' <summary>
    ''' Fixed-width line per part: ref left-aligned to 7, side letter, then angle, X and Y each
    ''' right-aligned to 12, a space, name left-aligned to 20, height right-aligned to 7. Padding is
    ''' only added to short values, so a longer value is not cut and pushes the following columns
    ''' right.
    ''' </summary>
    Private Sub MountDumy1()
        On Error GoTo pend
        Dim rtn As String
        Dim nen1, buf As String
		Dim Pnt As Short
		Dim len1, Pntmm, Parts3 As Short
		Dim bufa As Single
        ' The loop includes index Parts2, so Dplay needs Parts2 + 1 entries; a Parts2 of -1 writes
        ' an empty file.
        Parts3 = Parts2
        rtn = CD1Save.FileName

        ' Output mode creates the file or empties an existing one.
        FileOpen(1, rtn, OpenMode.Output)

        For Pnt = 0 To Parts3
            buf = ""
            'PN
            nen1 = Trim(New String(Dplay(Pnt).ref))
            len1 = Len(nen1)
            If len1 < 7 Then nen1 = nen1 & Space(7 - len1)
            buf = buf & nen1
            ' The side letters differ between layouts. Here flg <> 0 writes F. MountDumy2 and
            ' MountPrinoZo write B for the same flag, and A/B instead of B/F.
            If Dplay(Pnt).flg <> 0 Then
                nen1 = "F "
            Else
                nen1 = "B "
            End If
            buf = buf & nen1
            bufa = Dplay(Pnt).ang
            '反転状態で計算
            If Dplay(Pnt).flg <> 0 Then
                ' The angle is mirrored before converting radians to degrees, e.g. an ang of pi/2
                ' on the front side gives "90.00", padded with seven spaces to 12 characters.
                bufa = Ura_Ang(bufa)
            End If

            nen1 = Trim(VB6.Format(bufa * 180 / Math.PI, "0.00"))
            len1 = Len(nen1)
            If len1 < 12 Then nen1 = Space(12 - len1) & nen1
            buf = buf & nen1

            ' Nonzero Zahyou writes the stored position minus the origin Cxy. Otherwise XY_set is
            ' called with the Mtxy pair and the unmirrored angle, and the Mtxy values read
            ' afterwards are added before subtracting Cxy.
            If Zahyou <> 0 Then
                nen1 = Trim(VB6.Format(Dplay(Pnt).XY(0) - Cxy(0), "0.00"))
                len1 = Len(nen1)
                If len1 < 12 Then nen1 = Space(12 - len1) & nen1
                buf = buf & nen1
                nen1 = Trim(VB6.Format(Dplay(Pnt).XY(1) - Cxy(1), "0.00"))
                len1 = Len(nen1)
                If len1 < 12 Then nen1 = Space(12 - len1) & nen1
                buf = buf & nen1

            Else
                bufa = Dplay(Pnt).ang
                Call XY_set(Dplay(Pnt).Mtxy(0), Dplay(Pnt).Mtxy(1), bufa)

                nen1 = Trim(VB6.Format(Dplay(Pnt).XY(0) + Dplay(Pnt).Mtxy(0) - Cxy(0), "0.00"))
                len1 = Len(nen1)
                If len1 < 12 Then nen1 = Space(12 - len1) & nen1
                buf = buf & nen1
                nen1 = Trim(VB6.Format(Dplay(Pnt).XY(1) + Dplay(Pnt).Mtxy(1) - Cxy(1), "0.00"))
                len1 = Len(nen1)
                If len1 < 12 Then nen1 = Space(12 - len1) & nen1
                buf = buf & nen1
            End If

            buf = buf & " "
            nen1 = Trim(New String(Dplay(Pnt).pnm))
            len1 = Len(nen1)
            If len1 < 20 Then nen1 = nen1 & Space(20 - len1)
            buf = buf & nen1

            nen1 = Trim(VB6.Format(Dplay(Pnt).Hig, "0.00"))
            len1 = Len(nen1)
            If len1 < 7 Then nen1 = Space(7 - len1) & nen1
            buf = buf & nen1

            PrintLine(1, buf)
        Next
        FileClose(1)
        Exit Sub
pend:
        ' Error 53 (file not found) clears Bufend and resumes at the statement after the failing
        ' one. Any other error closes file 1 and shows the error number and text.
        If Err.Number = 53 Then Bufend = 0 : Resume Next
        FileClose(1)
        Pnt = MsgBox("MountPut3 " & Err.Number & ": " & ErrorToString(), MsgBoxStyle.OKOnly, Common.UpgradeUtility.ResourcesGetString(1562))
    End Sub
    ''' <summary>
    ''' Comma line per part: ref, A or B, whole-degree angle, X and Y as integers in hundredths, an
    ''' empty field, then the name. For example, an X offset of 12.5 is written as 1250.
    ''' </summary>
    Private Sub MountDumy2()
        On Error GoTo pend
        Dim rtn As String
        Dim nen1, buf As String
		Dim Pnt As Short
		Dim bufa As Single

        rtn = CD1Save.FileName

        FileOpen(1, rtn, OpenMode.Output)

        For Pnt = 0 To Parts2
            rtn = Trim(New String(Dplay(Pnt).ref)) & ","
            buf = rtn
            '部品表での角度は反転無し
            If Dplay(Pnt).flg <> 0 Then
                rtn = "B,"
            Else
                rtn = "A,"
            End If
            buf = buf & rtn

            bufa = Dplay(Pnt).ang
            '反転状態で計算
            If Dplay(Pnt).flg <> 0 Then
                bufa = Ura_Ang(bufa)
            End If
            rtn = Trim(VB6.Format(bufa * 180 / Math.PI, "0"))
            rtn = rtn & ","

            buf = buf & rtn

            If Zahyou <> 0 Then
                ' Multiplying by 100 before formatting with "0" keeps two decimals of precision as
                ' a whole number.
                rtn = Trim(VB6.Format((Dplay(Pnt).XY(0) - Cxy(0)) * 100, "0")) & "," & _
                   Trim(VB6.Format((Dplay(Pnt).XY(1) - Cxy(1)) * 100, "0")) & ","
            Else
                bufa = Dplay(Pnt).ang
                Call XY_set(Dplay(Pnt).Mtxy(0), Dplay(Pnt).Mtxy(1), bufa)
                rtn = Trim(VB6.Format((Dplay(Pnt).XY(0) + Dplay(Pnt).Mtxy(0) - Cxy(0)) * 100, "0")) & "," &
                  Trim(VB6.Format((Dplay(Pnt).XY(1) + Dplay(Pnt).Mtxy(1) - Cxy(1)) * 100, "0")) & ","
            End If
            buf = buf & rtn

            ' Leaves the part-number field empty, so each line reads ref,side,angle,X,Y,,name with
            ' no trailing comma.
            rtn = "," ''部品番号
            buf = buf & rtn

            rtn = Trim(New String(Dplay(Pnt).pnm)) ''部品名
            buf = buf & rtn

            PrintLine(1, buf)
        Next
        FileClose(1)
        Exit Sub
pend:
        ' Same handling as in MountDumy1: error 53 resumes after clearing Bufend, other errors
        ' close the file and report.
        If Err.Number = 53 Then Bufend = 0 : Resume Next
        FileClose(1)
        Pnt = MsgBox("MountPut2 " & Err.Number & ": " & ErrorToString(), MsgBoxStyle.OKOnly, Common.UpgradeUtility.ResourcesGetString(1562))
    End Sub
    ''' <summary>
    ''' Same fields and units as MountDumy2, but every field is wrapped in double quotes and a
    ''' header line from resource 670 comes first.
    ''' </summary>
    Private Sub MountPrinoZo()
        On Error GoTo pend
        Dim rtn As String
        Dim nen1, buf As String
		Dim Pnt As Short
		Dim Bufa As Single

        rtn = CD1Save.FileName
        FileOpen(1, rtn, OpenMode.Output)

        buf = Common.UpgradeUtility.ResourcesGetString(670)
        PrintLine(1, buf)

        For Pnt = 0 To Parts2
            ' Doubled quotes inside a string literal produce one quote character, so a ref of R1
            ' becomes "R1", with its comma.
            rtn = """" & Trim(New String(Dplay(Pnt).ref)) & ""","
            buf = rtn
            '部品表での角度は反転無し
            If Dplay(Pnt).flg <> 0 Then
                rtn = """B"","
            Else
                rtn = """A"","
            End If
            buf = buf & rtn

            rtn = Trim(VB6.Format(Dplay(Pnt).ang * 180 / Math.PI, "0"))
            Bufa = Dplay(Pnt).ang
            '反転状態で計算
            If Dplay(Pnt).flg <> 0 Then
                Bufa = Ura_Ang(Bufa)
            End If
            rtn = Trim(VB6.Format(Bufa * 180 / Math.PI, "0"))
            rtn = """" & rtn & ""","
            buf = buf & rtn
            If Zahyou <> 0 Then
                rtn = """" & Trim(VB6.Format((Dplay(Pnt).XY(0) - Cxy(0)) * 100, "0")) & """,""" & _
                    Trim(VB6.Format((Dplay(Pnt).XY(1) - Cxy(1)) * 100, "0")) & ""","
            Else
                Bufa = Dplay(Pnt).ang
                Call XY_set(Dplay(Pnt).Mtxy(0), Dplay(Pnt).Mtxy(1), Bufa)
                rtn = """" & Trim(VB6.Format((Dplay(Pnt).XY(0) + Dplay(Pnt).Mtxy(0) - Cxy(0)) * 100, "0")) & """,""" & _
                  Trim(VB6.Format((Dplay(Pnt).XY(1) + Dplay(Pnt).Mtxy(1) - Cxy(1)) * 100, "0")) & ""","
            End If
            buf = buf & rtn

            ' Writes an empty quoted field followed by a comma.
            rtn = """""," '部品番号　ここには無し
            buf = buf & rtn

            rtn = """" & Trim(New String(Dplay(Pnt).pnm)) & """" ''部品名

            buf = buf & rtn

            PrintLine(1, buf)
        Next
        FileClose(1)
        Exit Sub
pend:
        If Err.Number = 53 Then Bufend = 0 : Resume Next
        FileClose(1)
        Pnt = MsgBox("MountPut2 " & Err.Number & ": " & ErrorToString(), MsgBoxStyle.OKOnly, Common.UpgradeUtility.ResourcesGetString(1562))
    End Sub
    ''' <summary>
    ''' CSV writer whose columns and their order come from the six Otbl slots. It deletes any
    ''' existing file, writes a header and one row per part, and then passes the quoted file name to
    ''' Common.ShellUtility.Wpad.
    ''' </summary>
    Private Sub MountPut()
        On Error GoTo pend
        Dim rtn As String
        Dim nen1, buf As String
		Dim dcnt, Pnt As Short
		Dim bufa, Bptn As Single
        Dim bufname As String
        rtn = CD1Save.FileName
        bufname = """" & rtn & """"
        Common.FileUtility.FileDelete(rtn)
        FileOpen(1, rtn, OpenMode.Output)
        ''''''''''''''''''''''''''''''''''''''
        '        CsvData順に出力
        '        V3.0        '1996.10.02
        ''''''''''''''''''''''''''''''''''''''
        rtn = ""
        ' A slot contributes a column only when its Seq2 is nonzero, and its Seq1 picks the column
        ' kind from 0 to 5; other Seq1 values are skipped. Header and row loops test the same
        ' conditions, so the headers and data line up.
        For dcnt = 0 To 5
            If Otbl(dcnt).Seq2 = 0 Then GoTo ContExit
            Select Case Otbl(dcnt).Seq1
                Case 0 : rtn = rtn & Common.UpgradeUtility.ResourcesGetString(6304)
                Case 1 : rtn = rtn & Common.UpgradeUtility.ResourcesGetString(3807)
                Case 2 : rtn = rtn & Common.UpgradeUtility.ResourcesGetString(1063)
                Case 3 : rtn = rtn & Common.UpgradeUtility.ResourcesGetString(5828)
                Case 4 : rtn = rtn & Common.UpgradeUtility.ResourcesGetString(6589)
                Case 5 : rtn = rtn & Common.UpgradeUtility.ResourcesGetString(6482)
                Case Else : GoTo ContExit
            End Select
ContExit:
        Next dcnt
        ' Drops the last character, which is the trailing comma added after each column. If no
        ' slot is enabled, rtn is empty and is written as it is.
        If Len(rtn) > 0 Then rtn = VB.Left(rtn, Len(rtn) - 1)
        PrintLine(1, rtn)
        For Pnt = 0 To Parts2
            rtn = ""
            For dcnt = 0 To 5
                If Otbl(dcnt).Seq2 = 0 Then GoTo Contdate
                Select Case Otbl(dcnt).Seq1
                    Case 0 : rtn = rtn & Trim(New String(Dplay(Pnt).pnm)) & ","
                    Case 1 : rtn = rtn & Trim(New String(Dplay(Pnt).ref)) & ","
                    Case 2
                        ' Kind 2 adds two fields, X and Y, with three decimals, using the same
                        ' Zahyou choice as the other writers.
                        If Zahyou <> 0 Then
                            rtn = rtn & VB6.Format(Dplay(Pnt).XY(0) - Cxy(0), "0.000") & "," & _
                            VB6.Format(Dplay(Pnt).XY(1) - Cxy(1), "0.000") & ","
                        Else
                            bufa = Dplay(Pnt).ang
                            Call XY_set(Dplay(Pnt).Mtxy(0), Dplay(Pnt).Mtxy(1), bufa)
                            rtn = rtn & VB6.Format(Dplay(Pnt).XY(0) + Dplay(Pnt).Mtxy(0) - Cxy(0), "0.000") & "," & _
                            VB6.Format(Dplay(Pnt).XY(1) + Dplay(Pnt).Mtxy(1) - Cxy(1), "0.000") & ","
                        End If
                    Case 3
                        '部品表での角度は反転無し
                        bufa = Dplay(Pnt).ang
                        '反転状態で計算
                        If Dplay(Pnt).flg <> 0 Then
                            bufa = Ura_Ang(bufa)
                        End If
                        rtn = rtn & VB6.Format(bufa * 180 / Math.PI, "0.00") & ","
                    Case 4 : rtn = rtn & VB6.Format(Dplay(Pnt).Hig, "0.00") & ","
                    ' The side text comes from resources and is added as it is; the trimming after
                    ' the loop removes its last character when it ends the row.
                    Case 5
                        If Dplay(Pnt).flg <> 0 Then
                            rtn = rtn & Common.UpgradeUtility.ResourcesGetString(3746)
                        Else
                            rtn = rtn & Common.UpgradeUtility.ResourcesGetString(6400)
                        End If
                    Case Else : GoTo Contdate
                End Select
Contdate:
            Next dcnt
            ' Example: enabled slots with Seq1 1 then 2 build "R1,1.000,2.000,", which becomes
            ' "R1,1.000,2.000".
            If Len(rtn) > 0 Then rtn = VB.Left(rtn, Len(rtn) - 1)
            PrintLine(1, rtn)
        Next
        FileClose(1)
        ' Runs only after FileClose, so the file is complete when it is handed on.
        Call Common.ShellUtility.Wpad(bufname)
        Exit Sub
pend:
        If Err.Number = 53 Then Bufend = 0 : Resume Next
        buf = "MountPut " & Err.Number & ": " & ErrorToString()
        FileClose(1)
        Pnt = MsgBox(buf, MsgBoxStyle.OKOnly, Common.UpgradeUtility.ResourcesGetString(1562))
    End Sub
    ''' <summary>
    ''' Fixed-width line per part: ref to 7, X and Y to 12, angle to 12, name to 20, side letter,
    ''' then a mount type. The column order differs from MountDumy1, and there are no separating
    ''' spaces between the name and side.
    ''' </summary>
    Private Sub MountAlnerex()
        On Error GoTo pend
        Dim rtn As String
        Dim nen1, buf As String
		Dim len1, Pnt As Short
		Dim bufa, Bptn As Single

        rtn = CD1Save.FileName
        FileOpen(1, rtn, OpenMode.Output)
        For Pnt = 0 To Parts2
            'PN
            buf = ""
            nen1 = Trim(New String(Dplay(Pnt).ref))
            len1 = Len(nen1)
            If len1 < 7 Then nen1 = nen1 & Space(7 - len1)
            buf = buf & nen1
            If Zahyou <> 0 Then
                nen1 = Trim(VB6.Format(Dplay(Pnt).XY(0) - Cxy(0), "0.00"))
                len1 = Len(nen1)
                If len1 < 12 Then nen1 = Space(12 - len1) & nen1
                buf = buf & nen1
                nen1 = Trim(VB6.Format(Dplay(Pnt).XY(1) - Cxy(1), "0.00"))
                len1 = Len(nen1)
                If len1 < 12 Then nen1 = Space(12 - len1) & nen1
                buf = buf & nen1

            Else
                bufa = Dplay(Pnt).ang
                Call XY_set(Dplay(Pnt).Mtxy(0), Dplay(Pnt).Mtxy(1), bufa)
                nen1 = Trim(VB6.Format(Dplay(Pnt).XY(0) + Dplay(Pnt).Mtxy(0) - Cxy(0), "0.00"))
                len1 = Len(nen1)
                If len1 < 12 Then nen1 = Space(12 - len1) & nen1
                buf = buf & nen1
                nen1 = Trim(VB6.Format(Dplay(Pnt).XY(1) + Dplay(Pnt).Mtxy(1) - Cxy(1), "0.00"))
                len1 = Len(nen1)
                If len1 < 12 Then nen1 = Space(12 - len1) & nen1
                buf = buf & nen1
            End If
            bufa = Dplay(Pnt).ang
            '反転状態で計算
            If Dplay(Pnt).flg <> 0 Then
                bufa = Ura_Ang(bufa)
            End If
            nen1 = Trim(VB6.Format(bufa * 180 / Math.PI, "0.00"))
            len1 = Len(nen1)
            If len1 < 12 Then nen1 = Space(12 - len1) & nen1
            buf = buf & nen1

            nen1 = Trim(New String(Dplay(Pnt).pnm))
            len1 = Len(nen1)
            If len1 < 20 Then nen1 = nen1 & Space(20 - len1)
            buf = buf & nen1

            If Dplay(Pnt).flg <> 0 Then
                nen1 = "F "
            Else
                nen1 = "B "
            End If
            buf = buf & nen1

            ' BTYP values below 4 are tagged DIP and all others SMD.
            If Dplay(Pnt).BTYP < 4 Then
                nen1 = "DIP"
            Else
                nen1 = "SMD"
            End If
            buf = buf & nen1

            PrintLine(1, buf)
        Next
        FileClose(1)
        Exit Sub
pend:
        If Err.Number = 53 Then Bufend = 0 : Resume Next
        FileClose(1)
        Pnt = MsgBox("MountAlnerex " & Err.Number & ": " & ErrorToString(), MsgBoxStyle.OKOnly, Common.UpgradeUtility.ResourcesGetString(1562))
    End Sub
    ''' <summary>
    ''' Returns True when some trimmed part name is longer than LN, after showing a message and
    ''' writing the distinct long names to Error.err in TEMP_DIR. It also returns True when an error
    ''' occurs, and returns False with no message or file only when all names fit.
    ''' </summary>
    Private Function PartsLenck(ByRef LN As Short) As Boolean
        On Error GoTo pend

        Dim bufname As String
        ' Up to 1001 distinct names fit (indexes 0 to 1000). One more raises a subscript error,
        ' which goes to pend and gives True.
        Dim LenPnm(1000) As String
		Dim nen1 As String
		Dim cnt, Pnt As Short
        Dim plsts As Short
        Dim Filename As String

        plsts = -1
        For Pnt = 0 To Parts2
            nen1 = Trim(New String(Dplay(Pnt).pnm))
            ' Example: with LN = 8, a name of eleven characters used by several parts is stored
            ' once, because the inner search finds the earlier copy.
            If VB.Len(nen1) > LN Then
                '同じ名前があれば抜ける
                For cnt = 0 To plsts
                    If nen1 = LenPnm(cnt) Then GoTo Lpc1Exit
                Next
                plsts = plsts + 1
                LenPnm(plsts) = nen1
            End If
Lpc1Exit:
        Next
        If plsts = -1 Then PartsLenck = False : Exit Function
        Pnt = MsgBox(Str(LN) & Common.UpgradeUtility.ResourcesGetString(4800), MsgBoxStyle.OKOnly, Common.UpgradeUtility.ResourcesGetString(1562))
        Filename = Trim(Common.PathUtility.TEMP_DIR & "Error.err")
        bufname = """" & Filename & """"
        Call Common.FileUtility.FileDelete(Filename)
        FileOpen(1, Filename, VB.OpenMode.Output)

        ' The first line is built from resource 311, Pname and GetDate, followed by a blank line
        ' and the LN-based description before the tab-indented names.
        PrintLine(1, Common.UpgradeUtility.ResourcesGetString(311) & Pname & "】 " & GetDate())
        PrintLine(1, "")
        PrintLine(1, Common.UpgradeUtility.ResourcesGetString(552) & Str(LN) & Common.UpgradeUtility.ResourcesGetString(4799))
        For cnt = 0 To plsts
            PrintLine(1, vbTab & LenPnm(cnt))
        Next
        FileClose(1)
        Common.ShellUtility.Wpad(Filename)
        PartsLenck = True
        Exit Function
pend:
        If Err.Number = 53 Then Bufend = 0 : Resume Next
        FileClose(1)
        ' Restores the default cursor so an error does not leave a busy cursor showing.
        System.Windows.Forms.Cursor.Current = Cursors.Default
        cnt = MsgBox("PartsLenck " & Err.Number & ": " & ErrorToString(), MsgBoxStyle.OKOnly, Common.UpgradeUtility.ResourcesGetString(1562))
        PartsLenck = True
    End Function
End Class
