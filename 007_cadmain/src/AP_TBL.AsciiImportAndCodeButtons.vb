' Imports a delimited text table of D codes, shape names and sizes into the active board's Apt
' table, and handles the buttons that pick a single table row for editing. The import checks the
' column positions and shape names set on the form, then reads the file line by line into the
' temporary array dt1, writing each rejected line to an error report. It then merges the accepted
' rows into the table by code, redraws the grid, writes a summary report and saves the chosen
' settings to APTEXT.PRM. Clicking a D-code button loads that row's code, type and sizes into the
' KYIN fields through shared form state (H_DC, D_POS, K_TYP, IN_MAX, PRC_SW, para_ok), converted
' to the display unit. The unused-code button scrolls the grid and then runs the same click
' handler on the first row whose first size is zero.
Option Strict Off
Option Explicit On

Imports DataSetLibrary.DataSet

Imports DataSetLibrary.FilePackage
Imports DataSetLibrary
Imports Common
Partial Friend Class AP_TBL
    Inherits System.Windows.Forms.Form

    '-------- grid 変数 --------


    Private Sub Cmd_ASCII_ClickEvent(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Cmd_ASCII_1.Click, _Cmd_ASCII_0.Click
        Dim jx As Short
        Dim lx As Short
        Dim mx As Short
        Dim nx As Short
        ' Pos(0) to Pos(4) are the 1-based columns for the D code, the shape name, size 1, size 2
        ' and size 3, read from LB4(0) to LB4(4).
        Dim Pos(4) As Short
        ' The index of an entry in Knm is the type number stored for a matching row, and each
        ' entry may list several names separated by commas.
        Dim Knm(6) As String
        Dim sx As Short
        Dim sr As System.IO.StreamReader
        Dim wfil As String
        Dim wrpt As FileUtility.ReportOut
        Dim brow As String
        Dim s1 As String
        Dim s2 As String
        Dim s3 As String


        Dim ff As Short
        Dim strAsciiFile As String    'B2008

        ' For each type, the number of sizes printed in the summary: 1 for type 0 and 7, 2 for
        ' types 1, 3 and 4, 3 for types 2, 5 and 6, which matches the sizes the import reads.
        Dim d_Typ(8) As Short
        Dim d_col(20) As String
        Dim d_ptn(8) As String
        Dim cDeli As String

        Dim a As New Common.ASCII_PARA
        'udt_ASCII_PARA
        Dim err_flg As Short
        ' Accepted rows go in from index 1 up, and err_flg counts them despite its name.
        Dim dt1(0) As Common.DCAPT_MODULE.DCAPT
        'udt_kata

        On Error GoTo ERR_M

        Dim d As Double

        a.Initialize()

        ' Button 0 runs the import; button 1 only drops through to the resize after the Select.
        Select Case Array.IndexOf(Me.Cmd_ASCII, eventSender)
            Case 0

                '--- BOARD データ書き込み中 ---

                If (Set_Text()) Then Exit Sub  'データがなければ、戻る

                err_flg = 0
                ff = 0
                Common.ReDim_UTILITY.DoReDim(dt1, 0, False)

                strAsciiFile = Label5(0).Text

                ' A position above 20 is rejected because each row is split into d_col(1) to
                ' d_col(20) at most.
                For sx = 0 To 4
                    Pos(sx) = CShort(Val(LB4(sx).Text))
                    If Pos(sx) > 20 Then
                        MsgBox(ResourcesGetString(7850), MsgBoxStyle.OkOnly, ResourcesGetString(1562))
                        LB4_Click(LB4.Item(sx), New System.EventArgs())
                        Exit Sub
                    End If
                Next sx

                ' Any two equal positions are rejected, so Pos(3) and Pos(4) cannot both be 0.
                For lx = 0 To 3
                    For mx = lx + 1 To 4
                        If Pos(lx) = Pos(mx) Then
                            MsgBox(ResourcesGetString(6573), MsgBoxStyle.OkOnly, ResourcesGetString(1562))
                            LB4_Click(LB4.Item(mx), New System.EventArgs())
                            Exit Sub
                        End If
                    Next mx
                Next lx

                ' Only the first three columns are required. A zero in Pos(3) or Pos(4) reads
                ' d_col(0), which is never filled, so that size comes out as 0.
                For lx = 0 To 2
                    If Pos(lx) = 0 Then
                        MsgBox(ResourcesGetString(7852), MsgBoxStyle.OkOnly, ResourcesGetString(1562))
                        LB4_Click(LB4.Item(lx), New System.EventArgs())
                        Exit Sub
                    End If
                Next lx

                jx = 0
                For lx = 0 To 6
                    Knm(lx) = Trim(Lb2(lx).Text)
                    If Knm(lx) <> "" Then jx = jx + 1
                Next lx

                If jx = 0 Then
                    MsgBox(ResourcesGetString(7851), MsgBoxStyle.OkOnly, ResourcesGetString(1562))   '未入力
                    Exit Sub
                End If

                wfil = PathUtility.TEMP_DIR & "Work.txt"
                wrpt = New FileUtility.ReportOut(wfil, False)
                brow = ResourcesGetString(1571) + strAsciiFile + "]"

                wrpt.WriteLine(brow)
                wrpt.WriteLine("")

                If (Opt4(0).Checked) Then    'データ区分
                    cDeli = ","
                Else
                    cDeli = " "
                End If

                sr = New System.IO.StreamReader(strAsciiFile, FileUtility.Encode)

                ' When Opt3(0) is checked, the first line of the file is skipped as a header.
                Dim once As Boolean = True

                Do Until sr.Peek() = -1

                    brow = sr.ReadLine
                    If once Then
                        once = False
                        If Opt3(0).Checked Then
                            Continue Do
                        End If
                    End If

                    ' s3 keeps the untrimmed line so that the error report can show it as read.
                    s3 = brow
                    brow = brow.Trim()
                    If brow = "" Then Continue Do
                    s2 = brow.Trim()
                    brow = ""
                    If s2.Length > 0 Then

                        'タブをスペースに置換し連続スペースを単一に
                        s2 = s2.Replace(vbTab, " ")
                        While (s2.Contains("  "))
                            s2 = s2.Replace("  ", " ")
                        End While
                        s2 = s2.Trim()

                        ' Clears d_col(1) to d_col(20), so fields from an earlier, longer line
                        ' cannot carry over into a shorter one.
                        Array.Clear(d_col, 1, 20)

                        ' A colon always separates fields, as well as the chosen delimiter. With a
                        ' comma delimiter the spaces stay inside the fields, which are trimmed
                        ' when read.
                        Dim arg() = s2.Split(New Char() {":", cDeli})
                        If arg.Count > 0 Then
                            lx = 1
                            ' At most 20 fields per row are kept, in d_col(1) to d_col(20); later
                            ' fields are ignored.
                            While lx < 21 AndAlso arg.Count >= lx
                                d_col(lx) = arg(lx - 1)
                                lx = lx + 1
                            End While
                        End If

                    End If

                    ' Split always returns at least one element, so lx is at least 2 at this
                    ' point.
                    If lx <> 1 Then        'd-code
                        mx = Pos(0)
                        s2 = Trim(d_col(mx))

                        ' The code needs two or more characters, then loses a leading "D". "D12"
                        ' gives 12, "12" also gives 12, and "D5" gives 5, which fails the 10 to
                        ' 9999 range.
                        If Len(s2) < 2 Then
                            brow = "D CODE ERROR"
                            GoTo b30
                        End If

                        If Strings.Left(s2, 1) = "D" Then s2 = Strings.Right(s2, Len(s2) - 1)
                        d = Val(s2)
                        If d < 10 Or d > 9999 Then
                            brow = "D CODE Over"
                            GoTo b30
                        End If

                        ' The row is counted and stored before its sizes are parsed, so a later
                        ' size error still leaves it in dt1, holding the sizes read so far.
                        err_flg = err_flg + 1
                        Common.ReDim_UTILITY.DoReDim(True, dt1, err_flg)

                        dt1(err_flg).cd = CShort(d)

                        mx = Pos(1)
                        s2 = Trim(d_col(mx))
                        ' A shape name that matches no Knm entry leaves type 0.
                        dt1(err_flg).typ = 0

                        ' Example: with Knm(1) = "R, ROUND" and the field "ROUND", the first pass
                        ' splits off "R", which does not match. The rest "ROUND" then matches the
                        ' whole remainder on the next pass, so typ = 1.
                        For lx = 0 To 6
                            ' The trailing comma is removed from Knm itself, and that trimmed text
                            ' is what gets saved to the parameter file.
                            If Strings.Right(Knm(lx), 1) = "," Then Knm(lx) = Trim(Strings.Left(Knm(lx), Len(Knm(lx)) - 1))
                            brow = Knm(lx)
                            Do
                                If s2 = brow Then
                                    dt1(err_flg).typ = CShort(lx)
                                    Exit For
                                End If
                                ' A comma in the first position (mx = 1) ends the search for this
                                ' entry.
                                mx = InStr(1, brow, ",")
                                If mx > 1 Then
                                    s1 = Trim(Strings.Left(brow, mx - 1))
                                    brow = Trim(Strings.Right(brow, Len(brow) - mx))
                                    If s2 = s1 Then
                                        dt1(err_flg).typ = CShort(lx)
                                        Exit For
                                    End If
                                    ' GoTo b12 lands on the Loop statement, which repeats the Do
                                    ' with the remaining names.
                                    If brow <> "" Then GoTo b12
                                End If
                                Exit Do
b12:                        Loop
                        Next lx

                        mx = Pos(2)
                        s2 = Trim(d_col(mx))

                        ' A lone "i" is rejected. Otherwise a trailing i/I and a leading X/Y are
                        ' dropped, so "X0.5i" is read as 0.5.
                        If s2 = "i" Or s2 = "I" Then
                            brow = "SIZE 1 ERROR"
                            GoTo b30
                        End If

                        If Strings.Right(s2, 1) = "i" Or Strings.Right(s2, 1) = "I" Then s2 = Strings.Left(s2, Len(s2) - 1)
                        If Strings.Left(s2, 1) = "X" Or Strings.Left(s2, 1) = "Y" Then s2 = Strings.Right(s2, Len(s2) - 1)
                        ' Val reads the leading number, and an empty field gives 0, which passes
                        ' the range check.
                        d = Val(s2)
                        If d < 0 Or d > 9999 Then
                            brow = "SIZE 1 ERROR"
                            GoTo b30
                        End If

                        ' Opt2(1) scales by 25.4 (inch to millimetre), Opt2(2) by 25.4/1000,
                        ' Opt2(3) by 1/1000, and Opt2(0) leaves the value as is. Examples: 0.5
                        ' becomes 12.7, 100 becomes 2.54, 1500 becomes 1.5.
                        If Opt2(1).Checked Then d = d * 25.4
                        If Opt2(2).Checked Then d = d * 25.4 / 1000
                        If Opt2(3).Checked Then d = d / 1000
                        dt1(err_flg).r(0) = CSng(d)

                        ' Type 0 keeps only size 1.
                        If dt1(err_flg).typ <> 0 Then
                            mx = Pos(3)
                            s2 = Trim(d_col(mx))
                            If s2 = "i" Or s2 = "I" Then
                                brow = "SIZE 2 ERROR"
                                GoTo b30
                            End If
                            If Strings.Right(s2, 1) = "i" Or Strings.Right(s2, 1) = "I" Then s2 = Strings.Left(s2, Len(s2) - 1)
                            If Strings.Left(s2, 1) = "X" Or Strings.Left(s2, 1) = "Y" Then s2 = Strings.Right(s2, Len(s2) - 1)
                            d = Val(s2)
                            If d < 0 Or d > 9999 Then
                                brow = "SIZE 2 ERROR"
                                GoTo b30
                            End If

                            If Opt2(1).Checked Then d = d * 25.4
                            If Opt2(2).Checked Then d = d * 25.4 / 1000
                            If Opt2(3).Checked Then d = d / 1000
                            dt1(err_flg).r(1) = CSng(d)

                            ' Types 1, 3 and 4 stop at two sizes; the other nonzero types also
                            ' read size 3.
                            If dt1(err_flg).typ = 1 Or dt1(err_flg).typ = 3 Or dt1(err_flg).typ = 4 Then GoTo b3

                            mx = Pos(4)
                            s2 = Trim(d_col(mx))
                            If s2 = "i" Or s2 = "I" Then
                                brow = "SIZE 3 ERROR"
                                GoTo b30
                            End If
                            If Strings.Right(s2, 1) = "i" Or Strings.Right(s2, 1) = "I" Then s2 = Strings.Left(s2, Len(s2) - 1)
                            ' Unlike sizes 1 and 2, size 3 drops only the trailing i, not an X/Y
                            ' prefix.
                            d = Val(s2)
                            If d < 0 Or d > 9999 Then
                                brow = "SIZE 3 ERROR"
                                GoTo b30
                            End If

                            If Opt2(1).Checked Then d = d * 25.4
                            If Opt2(2).Checked Then d = d * 25.4 / 1000
                            If Opt2(3).Checked Then d = d / 1000
                            dt1(err_flg).r(2) = CSng(d)
                        End If

b3:
                        ' For two-size types, a size 2 of 0 copies size 1, so "R 0.5" with no
                        ' second size becomes 0.5 by 0.5.
                        If dt1(err_flg).typ = 1 Or dt1(err_flg).typ = 3 Or dt1(err_flg).typ = 4 Then
                            If dt1(err_flg).r(1) = 0 Then dt1(err_flg).r(1) = dt1(err_flg).r(0)
                        End If
                        Continue Do

' Report lines read like "SIZE 1 ERROR::<original line>".
b30:
                        ff = 1      'データエラーあり
                        brow = brow & "::" & s3
                        wrpt.WriteLine(brow)

                    End If

                Loop

b40:
                wrpt.Close()
                sr.Close()
                sr.Dispose()

                ' The error report is opened only when at least one line was rejected.
                If ff <> 0 Then
                    MsgBox(ResourcesGetString(2109), MsgBoxStyle.OkOnly, ResourcesGetString(1562))
                    Wpad(wfil)
                End If

                ' When no row was accepted, the sub exits here and the form keeps its size.
                If err_flg = 0 Then
                    MsgBox(ResourcesGetString(2096), MsgBoxStyle.OkOnly, ResourcesGetString(1562))
                    Exit Sub
                End If

                '-------- 新しいDCコードを追加する --------
                For lx = 1 To err_flg

                    ' A code already in DC_TBL has its entry replaced through SetAt; any other
                    ' code is appended with Add.
                    mx = dt1(lx).cd
                    For nx = 1 To DC_TBL_MAX()
                        If mx = DC_TBL(nx).cd Then      '          v1.61
                            ActiveBoardFile.Apt.SetAt(nx, -1, dt1(lx).typ, dt1(lx).Rarray)
                            GoTo NEXT_B
                        End If
                    Next nx
                    ActiveBoardFile.Apt.Add(dt1(lx).cd, dt1(lx).typ, dt1(lx).Rarray)
NEXT_B:
                Next lx

                '-------- 再表示 --------
                If DC_TBL_MAX() > DC_TBL(0).cd Then
                    ActiveBoardFile.Apt.Setcd(0, DC_TBL_MAX())
                    ActiveBoardFile.Apt.Sort()
                End If

                ' DISP_MAX = -1 before TBL_SET redraws the grid, and the scroll bar returns to the
                ' top.
                DISP_MAX = -1
                TBL_SET()
                VS1.Value = 0


                MsgBox(Str(err_flg) & ResourcesGetString(7853), MsgBoxStyle.OkOnly, ResourcesGetString(5360))

                ' The summary of the imported rows is written to a separate Work.txt in PUT_DIR.
                wfil = PathUtility.PUT_DIR & "Work.txt"
                wrpt = New FileUtility.ReportOut(wfil, False)
                brow = ResourcesGetString(7854) + strAsciiFile + "]"
                wrpt.WriteLine(Space(5) & brow)
                wrpt.WriteLine("")

                ' d_ptn holds the label for each type, with type 7 shown as blanks.
                d_ptn(0) = ResourcesGetString(3515)
                d_ptn(1) = ResourcesGetString(3932)
                d_ptn(2) = ResourcesGetString(5834)
                d_ptn(3) = ResourcesGetString(6499)
                d_ptn(4) = ResourcesGetString(6870)
                d_ptn(5) = ResourcesGetString(3556)
                d_ptn(6) = ResourcesGetString(3558)
                d_ptn(7) = "       "

                d_Typ(0) = 1
                d_Typ(1) = 2
                d_Typ(2) = 3
                d_Typ(3) = 2
                d_Typ(4) = 2
                d_Typ(5) = 3
                d_Typ(6) = 3
                d_Typ(7) = 1

                wrpt.WriteLine(ResourcesGetString(205))
                wrpt.WriteLine("----------------------------------------")

                For nx = 1 To err_flg
                    brow = d_ptn(dt1(nx).typ) & "   "

                    If d_Typ(dt1(nx).typ) = 1 Then brow = brow & GDS(dt1(nx).r(0)) & "            "
                    If d_Typ(dt1(nx).typ) = 2 Then brow = brow & GDS(dt1(nx).r(0)) & ":" & GDS(dt1(nx).r(1)) & "      "           '          v1.59
                    If d_Typ(dt1(nx).typ) = 3 Then brow = brow & GDS(dt1(nx).r(0)) & ":" & GDS(dt1(nx).r(1)) & ":" & GDS(dt1(nx).r(2))
                    brow = brow & "      "
                    ' Str adds a leading space for positive numbers. Code 12 gives " 12" plus 3
                    ' spaces of padding, so the line starts "  D 12   ".
                    s2 = Str(dt1(nx).cd)
                    brow = "  D" & s2 & Space(6 - Len(s2)) & brow    '          v1.59
                    wrpt.WriteLine(brow)
                Next

                wrpt.Close()

                Wpad(wfil)

                ' Saves the settings: Poji(0 to 4) hold the columns, Poji(5) the checked Opt2
                ' index, Poji(6) is 0 when the header line is skipped, and Poji(7) is 1 for a
                ' comma delimiter.
                For lx = 0 To 4
                    a.Poji(lx) = Pos(lx)
                Next lx
                For lx = 0 To 6
                    a.knm(lx) = Knm(lx)
                Next lx
                For lx = 0 To 3
                    If Opt2(lx).Checked Then
                        a.Poji(5) = lx
                        Exit For
                    End If
                Next lx
                If Opt3(0).Checked Then
                    a.Poji(6) = 0
                Else
                    a.Poji(6) = 1
                End If

                If Opt4(0).Checked Then
                    a.Poji(7) = 1
                Else
                    a.Poji(7) = 0
                End If

                wfil = PathUtility.SYS_DIR & "APTEXT.PRM"            '    v1.94
                Common.FileUtility.BinaryPutOriginal(wfil, a)                '    v1.94

                Common.ReDim_UTILITY.DoReDim(dt1, 0, False)

            Case 1

                '---------------------
                '   EXIT
                '---------------------

        End Select

        ' Both buttons end here. F2 is hidden and the form shrinks to the right and bottom edges
        ' of FM_cmd(1) plus 8. Outer size minus client size keeps the border width.
        F2.Visible = False
        Me.Width = Me.Width - Me.ClientRectangle.Width + FM_cmd(1).Left + FM_cmd(1).Width + 8

        Me.Height = Me.Height - Me.ClientRectangle.Height + FM_cmd(1).Top + FM_cmd(1).Height + 8
        Exit Sub

ERR_M:

        ' Error 62 means input past end of file. Jump to b40 so both files are still closed and
        ' the results are applied; any other error is shown and the import stops.
        If Err.Number = 62 Then
            Resume b40
        End If
        MsgBox(ErrorToString(), , "Cmd_ASCII ERROR")
        ' For any other error, the report and the input file are closed when they were opened.
        If wrpt IsNot Nothing Then wrpt.Close()
        If sr IsNot Nothing Then sr.Close()

        Exit Sub

    End Sub


    Private Sub CMD_UN_DCD_ClickEvent(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CMD_UN_DCD.Click
        Dim num As Short
        Dim sx As Short
        Dim nx As Integer
        ' Finds the first table row whose first size is 0. When no row has size 0, nothing
        ' happens.
        For nx = 1 To TBL_MAX
            If tbl(nx).r(0) = 0 Then
                If VS1.Visible = False Then
                    sx = nx - 1
                Else
                    ' When the grid scrolls, the row is put in the last of rows 0 to 8. Example:
                    ' nx = 15 sets VS1 to 6 and sx to 8, while nx = 4 clamps to 0 and uses row 3.
                    num = nx - 9
                    If num < 0 Then num = 0
                    VS1.Value = num
                    If num = 0 Then
                        sx = nx - 1
                    Else
                        sx = 8
                    End If
                End If
                ' The grid is refreshed for the new scroll value before the row's button click is
                ' simulated.
                vs1_Change(VS1.Value)
                D_COD_ClickEvent(D_COD(sx), New System.EventArgs())
                Exit Sub
            End If
        Next nx

    End Sub


    Private Sub CMD_UN_DCD_MouseMoveEvent(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CMD_UN_DCD.MouseMove
        ' Shows message 133 while the pointer is over the button.
        MSG_DISP(133)
    End Sub


    Private Sub CmdHYO_ClickEvent(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CmdHYO.Click
        Dim s As String

        ' Opens the file named in Label5(0) in Wpad; a blank name does nothing.
        s = Trim(Label5(0).Text)     'Window表示用 v2.2
        If s = "" Then Exit Sub
        Wpad(s)

    End Sub


    Private Sub D_COD_ClickEvent(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _D_COD_0.Click, _D_COD_1.Click, _D_COD_2.Click, _D_COD_3.Click, _D_COD_4.Click, _D_COD_5.Click, _D_COD_6.Click, _D_COD_7.Click, _D_COD_8.Click, _D_COD_9.Click
        Dim Index As Short = Array.IndexOf(Me.D_COD, eventSender)
        Dim num3 As Short
        Dim num4 As Short
        Dim si As Short
        Dim x As Single
        Dim cx As String
        ' Rows react only when wx(12) is 28 or 30. In mode 30 a click only marks the selected row
        ' and shows the type pictures.
        If DD_Data_MODULE.wx(12) = 28 Or DD_Data_MODULE.wx(12) = 30 Then
            ' BK_CD_IND is the previously selected button, and -1 or lower means none.
            If BK_CD_IND >= 0 Then D_COD(BK_CD_IND).Checked = False
            For si = 0 To 8
                Htyp(CShort(si)).Visible = False
                If si <> 7 Then typ.Item(CShort(si)).Visible = True
            Next si
            D_COD(Index).Checked = True
            If DD_Data_MODULE.wx(12) = 30 Then
                BK_CD_IND = Index
                Exit Sub
            End If
            For si = 0 To 5
                Me.FM_cmd(si).Visible = False
            Next si
            ' Hides FM_cmd(0) to FM_cmd(5) and widens the form to the right edge of the TOROKU
            ' panel.
            Me.Width = Me.Width - Me.ClientRectangle.Width + Me.TOROKU.Left + Me.TOROKU.Width + 8
            Me.TOROKU.Visible = True
            BK_CD_IND = Index
            For si = 0 To 8
                typ.Item(CShort(si)).BorderStyle = BorderStyle.None
            Next si
            ' A button text ending in "*" marks an empty row. The input fields are cleared, and
            ' PRC_SW = 1, para_ok = 0, D_POS = 9 are set for entering a new code.
            If Strings.Right(D_COD(Index).Text, 1) = "*" Then
                KYIN(0).Text = " "
                K_TYP = 0
                For num3 = 1 To 5
                    LB(num3).Text = ""
                    KYIN(num3).Text = "     "
                Next num3
                IN_MAX = 1
                PRC_SW = 1
                para_ok = 0
                D_POS = 9
                K_CODE = 0
                Timer1.Enabled = True
            Else
                PRC_SW = 2
                para_ok = 1
                ' H_DC is the table index of the clicked row: TOP_DISP plus the button index plus
                ' 1.
                H_DC = CShort(TOP_DISP + Index + 1)
                D_POS = Index
                KYIN(0).Text = CStr(tbl(H_DC).cd)
                K_CODE = tbl(H_DC).cd
                K_TYP = tbl(H_DC).typ
                Dim EXT_COD As Short
                ' Types above 31 give EXT_COD 2, types 16 to 31 give 1, and lower types give 0.
                If K_TYP > 31 Then
                    EXT_COD = 2
                ElseIf K_TYP > 15 Then
                    EXT_COD = 1
                Else
                    EXT_COD = 0
                End If
                K_TYP_Cnv(K_TYP, 0)
                LB_SET()
                ' With EXT_COD > 0, the last field shows r(4), the one before it r(3), and the
                ' rest r(0) on. With IN_MAX = 4, the fields show r(0), r(1), r(3), r(4).
                For num4 = 1 To IN_MAX
                    If EXT_COD > 0 Then
                        If num4 = IN_MAX Then
                            x = tbl(H_DC).r(4)
                        ElseIf num4 = IN_MAX - 1 Then
                            x = tbl(H_DC).r(3)
                        Else
                            x = tbl(H_DC).r(num4 - 1)
                        End If
                    Else
                        x = tbl(H_DC).r(num4 - 1)
                        ' And binds tighter than Or, so type 0 shows only field 1 and type 1 only
                        ' fields 1 and 2; the other fields are set to 0.
                        If K_TYP = 0 And num4 > 1 Or K_TYP = 1 And num4 > 2 Then x = 0
                    End If

                    '2008/05/20 角度の場合
                    If K_TYP = 8 AndAlso num4 = 2 Then
                        ' For type 8, field 2 is shown as a whole number with no unit conversion.
                        cx = CInt(x)
                    Else
                        ' Reverses the import scaling. Opt1(1) divides by 25.4, so 12.7 shows as
                        ' "0.5". Opt1(2) multiplies by 1000/25.4, so 0.0254 shows as 1.
                        If Me.Opt1(1).Checked Then x = x / 25.4
                        If Me.Opt1(2).Checked Then x = x * 1000 / 25.4
                        If Me.Opt1(1).Checked Then
                            cx = Trim(Format(x, "0.0######"))
                        Else
                            cx = Trim(GDS(CDbl(x)))
                        End If
                    End If
                    KYIN(num4).Text = cx
                Next num4
                ' The P1 preview is shown and drawn only for types 1 to 6.
                If K_TYP > 0 And K_TYP < 7 Then
                    P1.Visible = True
                    P1_DRAW(Nothing)
                Else
                    P1.Visible = False
                End If
                Timer1.Enabled = True
            End If
            ' F1 stays disabled while a row is being edited.
            Me.F1.Enabled = False
        End If
    End Sub


    Private Sub _D_COD_0_GotFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _D_COD_0.GotFocus, _D_COD_1.GotFocus, _D_COD_2.GotFocus, _D_COD_3.GotFocus, _D_COD_4.GotFocus, _D_COD_5.GotFocus, _D_COD_6.GotFocus, _D_COD_7.GotFocus, _D_COD_8.GotFocus, _D_COD_9.GotFocus
        ' Focus is moved at once to Text1, so no D-code button keeps the focus.
        Text1.Focus()
    End Sub

    Private Sub D_COD_MouseMoveEvent(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles _D_COD_0.MouseMove, _D_COD_1.MouseMove, _D_COD_2.MouseMove, _D_COD_3.MouseMove, _D_COD_4.MouseMove, _D_COD_5.MouseMove, _D_COD_6.MouseMove, _D_COD_7.MouseMove, _D_COD_8.MouseMove, _D_COD_9.MouseMove
        Dim Index As Short = Array.IndexOf(Me.D_COD, eventSender)
        Dim num3 As Short
        If DD_Data_MODULE.wx(12) = 28 And eventArgs.Button = System.Windows.Forms.MouseButtons.None Then
            ' In mode 28 the message changes only when the pointer reaches a different button than
            ' MV_CD_IND: 68 over "D***", otherwise 60.
            If MV_CD_IND <> Index Then
                If D_COD(Index).Text = "D***" Then
                    num3 = 68
                    MSG_DISP(num3)
                Else
                    num3 = 60
                    MSG_DISP(num3)
                End If
                MV_CD_IND = Index
            End If
        ElseIf DD_Data_MODULE.wx(12) = 30 And eventArgs.Button = System.Windows.Forms.MouseButtons.None Then
            ' In mode 30, message 77 is shown on every move with no button held.
            num3 = 77
            MSG_DISP(num3)
        End If
    End Sub

End Class
