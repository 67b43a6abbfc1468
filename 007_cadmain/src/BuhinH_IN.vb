' Builds a per-reference table, PKAIRO_T, from the board's TF_DT records, and lets the user fill
' each row's KAIRO text by importing a file in one of twenty text layouts or by typing it in, then
' saves the result. On load the table is built, prefilled from the .SIM file beside B_FILE_NAME,
' and shown in LV4. Cmd8 reads a chosen file wholly into buf and picks a parser, by radio button
' or by Auto_Format; that parser pulls lines through getrec and writes KAIRO into the rows whose
' ref1 (or prt, for Buhin_MDF) matches. Cmd7 edits the selected rows, and Cmd6 either writes the
' table back to .SIM or, under MENU_code 115, rewrites the board indexes through Pname_Change.
' buf, Bufp and Bufend are shared by every reader and must be reset before each pass, and every
' Buhin_ parser returns 0 when at least one row matched and 1 otherwise.
Option Strict Off
Option Explicit On

Imports DataSetLibrary.FilePackage
Imports DataSetLibrary.FilePackage.FileLyoutModule
Imports DataSetLibrary.FilePackage.BoadFileModule
Imports Common
Imports Common.Structures_MODULE
Imports Common.Declare_Nclstd
Imports Common.UpgradeUtility
Imports Common.FileUtility
Imports Common.PathUtility
Imports Common.ShellUtility
Imports Common.StringUtility
Imports DataSetLibrary
Imports DataSetLibrary.DataSet
Imports Common.BFIndex_MODULE
Imports Common.TFDATA_MODULE

Friend Class BuhinH_IN
	Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Filled by InitializeButtons so that GetSelectedIndex can turn a clicked button into the
    ''' index that Cmd6_MAIN switches on.
    ''' </summary>
    Private Cmd6(2) As System.Windows.Forms.Button
    ''' <summary>
    ''' Only slots 0, 1 and 3 are assigned in InitializeButtons; slot 2 stays Nothing, and
    ''' Cmd8_ClickEvent has no case for it.
    ''' </summary>
    Private Cmd8(3) As System.Windows.Forms.Button
    ''' <summary>
    ''' Scratch list item shared by LV4_Disp, Cmd7_ClickEvent and LV4_Click; each of them reassigns
    ''' it before use, so it carries no state between calls.
    ''' </summary>
    Dim ITEMX2 As System.Windows.Forms.ListViewItem

    Dim Pfile_name As String
    Dim Pcont As Short
    Dim Bcont As Short
    Dim PP_T() As PrtPrt_Table

    ''' <summary>
    ''' Set to 1 after a successful import or a Cmd7 edit and cleared after a save or on load; Cmd6
    ''' index 0 asks for confirmation before closing while it is set.
    ''' </summary>
    Dim HFLG As Byte

    ''' <summary>
    ''' Bufp is the next byte getrec will read and Bufend the byte count of buf; every reader stops
    ''' when Bufp reaches Bufend, so both must be set whenever buf is replaced.
    ''' </summary>
    Dim Bufp As Integer
    Dim Bufend As Integer
    Dim buf() As Byte

    ''' <summary>
    ''' Indexes 0 to 19 are the layout choices tested in Cmd8_ClickEvent; index 99 is checked on
    ''' load and lies outside that loop, so it selects detection by Auto_Format.
    ''' </summary>
    Dim Opt3(99) As System.Windows.Forms.RadioButton
    ''' <summary>
    ''' When nonzero, Buhin_ORCAD, Buhin_MDF and Buhin_INTERG empty the table by setting Bcont to 0;
    ''' Cmd8_ClickEvent sets it to 0 before dispatching any parser.
    ''' </summary>
    Dim P_Sim_flg As Byte
    ''' <summary>
    ''' Set by Buhin_ORCAD whenever it writes a line to the error log; Cmd8_ClickEvent then opens
    ''' the log with Wpad after closing it.
    ''' </summary>
    Dim ER_FLg As Byte
    ''' <summary>
    ''' Printed in brackets at the start of every Buhin_ORCAD log line; Cmd8_ClickEvent resets it to
    ''' 0 before each import.
    ''' </summary>
    Dim LineNO As Long

    ''' <summary>
    ''' Copies the designer controls into the Cmd6, Cmd8 and Opt3 arrays; Opt3 slots 20 to 98 stay
    ''' Nothing, and the loop in Cmd8_ClickEvent reads only 0 to 19 plus nothing beyond, so those
    ''' gaps are never touched.
    ''' </summary>
    Private Sub InitializeButtons()
        Cmd6(0) = _Cmd6_0
        Cmd6(1) = _Cmd6_1
        Cmd6(2) = _Cmd6_2
        Opt3(0) = _Opt3_0
        Opt3(1) = _Opt3_1
        Opt3(2) = _Opt3_2
        Opt3(3) = _Opt3_3
        Opt3(4) = _Opt3_4
        Opt3(5) = _Opt3_5
        Opt3(6) = _Opt3_6
        Opt3(7) = _Opt3_7
        Opt3(8) = _Opt3_8
        Opt3(9) = _Opt3_9
        Opt3(10) = _Opt3_10
        Opt3(11) = _Opt3_11
        Opt3(12) = _Opt3_12
        Opt3(13) = _Opt3_13
        Opt3(14) = _Opt3_14
        Opt3(15) = _Opt3_15
        Opt3(16) = _Opt3_16
        Opt3(17) = _Opt3_17
        Opt3(18) = _Opt3_18
        Opt3(19) = _Opt3_19
        Opt3(99) = _Opt3_99
        Cmd8(0) = _Cmd8_0
        Cmd8(1) = _Cmd8_1
        Cmd8(3) = _Cmd8_3
    End Sub

    ''' <summary>
    ''' Skips lines until one starts with "Parts List" or "PARTS LIST", then reads each later line
    ''' as three space-separated parts: the first becomes the name and everything after the second
    ''' space is the reference. For example "ABC DEF R12" sets KAIRO to "ABC" on the row whose ref1
    ''' is "R12". Parsing stops at "EOS", "net List" or the end of buf.
    ''' </summary>
    Private Function Buhin_CADNE() As Short

        ' 納品CADNE 1999/10/21
        On Error GoTo Get_Buhin_ERR

        ' Starts as 1 (nothing matched) and becomes 0 only if f is set by at least one match.
        Buhin_CADNE = 1

        Dim i As Short
        Dim f As Byte
        Dim wkstr As String
        Dim mojimoji As String
        Dim pname As String
        Dim St As Short

        f = 0
        Do
            wkstr = getrec(St)
            ' getrec yields an empty string with St = 1 only at the end of buf, so this test must
            ' come before Trim; a line of blanks trims to "" and is simply skipped below.
            If wkstr = "" And St = 1 Then Exit Do
            wkstr = Trim(wkstr)
            If wkstr = "" Then GoTo Next_Line
            If Strings.Left(wkstr, 10) <> "Parts List" And Strings.Left(wkstr, 10) <> "PARTS LIST" Then GoTo Next_Line

' Once the header has been seen, control stays in this labelled loop through GoTo; the outer Do
' only searches for the header and never sees it again.
Get_Buhin_L1:
            wkstr = getrec(St)
            If wkstr = "" And St = 1 Then Exit Do
            wkstr = Trim(wkstr)
            If wkstr = "" Then GoTo Get_Buhin_L1
            If wkstr = "EOS" Or wkstr = "net List" Then Exit Do

            ' St is reused as a character position; lines without a space, or with nothing after
            ' it, carry no reference and are dropped.
            St = InStr(1, wkstr, " ")
            If St < 1 Then GoTo Get_Buhin_L1
            If St < 2 Or St = Len(wkstr) Then GoTo Get_Buhin_L1

            pname = Trim(Strings.Left(wkstr, St - 1))
            wkstr = Trim(Strings.Right(wkstr, Len(wkstr) - St))

            St = InStr(1, wkstr, " ")
            If St < 1 Then GoTo Get_Buhin_L1
            If St < 2 Or St = Len(wkstr) Then GoTo Get_Buhin_L1

            ' Everything after the second space, spaces included, is compared as one reference, so
            ' a line with more than three fields does not match unless ref1 itself contains
            ' spaces.
            mojimoji = Trim(Strings.Right(wkstr, Len(wkstr) - St))
            ' Linear search from row 1; the first row with an equal ref1 wins, so later rows
            ' sharing the same ref1 keep their old KAIRO.
            For i = 1 To Bcont
                If mojimoji = PKAIRO_T(i).ref1 Then
                    PKAIRO_T(i).KAIRO = pname
                    f = 1
                    GoTo Get_Buhin_L1
                End If
            Next i
            GoTo Get_Buhin_L1
Next_Line:
        Loop

        If f = 0 Then
            Buhin_CADNE = 1
            Exit Function
        Else
            Buhin_CADNE = 0
        End If
        Exit Function

Get_Buhin_ERR:
        MsgBox("Get CADNE ERROR:" & ErrorToString(), , ResourcesGetString(1562))
        ' Resume Next shows the error and continues with the statement after the failing one, so a
        ' bad line does not abort the whole import.
        Resume Next
    End Function

    ''' <summary>
    ''' Reads the block that starts with "comp {" or "comp{" and ends at "}" or at a line equal to
    ''' "NETS {" ignoring case. Each entry has the form reference[name]: the text before "[" is
    ''' matched against ref1, and the text between "[" and "]" is stored. For example "R12[ABC]"
    ''' gives row R12 the KAIRO "ABC".
    ''' </summary>
    Private Function Buhin_CADV_V() As Short

        ' 納品CADVV 1999/06/01
        On Error GoTo Get_Buhin_ERR

        Buhin_CADV_V = 1

        Dim i As Short
        Dim f As Byte
        Dim wkstr As String
        Dim mojimoji As String
        Dim pname As String
        Dim St As Short

        f = 0
        Do
            wkstr = getrec(St)
            If wkstr = "" And St = 1 Then Exit Do
            wkstr = Trim(wkstr)
            If wkstr = "" Then GoTo Next_Line
            If Strings.Left(wkstr, 6) <> "comp {" And Strings.Left(wkstr, 5) <> "comp{" Then GoTo Next_Line

Get_Buhin_L1:
            wkstr = getrec(St)
            If wkstr = "" And St = 1 Then Exit Do
            wkstr = Trim(wkstr)
            If wkstr = "" Then GoTo Get_Buhin_L1
            If wkstr = "}" Or UCase(wkstr) = "NETS {" Then Exit Do

            St = InStr(1, wkstr, "[")
            ' St < 2 rejects lines with no "[" or with "[" first, and St = Len rejects a "[" at
            ' the very end, so both the reference and the bracket body are non-empty.
            If St < 2 Or St = Len(wkstr) Then GoTo Get_Buhin_L1

            pname = Trim(Strings.Left(wkstr, St - 1))
            wkstr = Trim(Strings.Right(wkstr, Len(wkstr) - St))

            St = InStr(1, wkstr, "]")
            ' A line without a closing "]" is ignored rather than taking the rest of the line as
            ' the name.
            If St < 1 Then GoTo Get_Buhin_L1

            mojimoji = Trim(Strings.Left(wkstr, St - 1))
            wkstr = Trim(Strings.Right(wkstr, Len(wkstr) - St))
            For i = 1 To Bcont
                If pname = PKAIRO_T(i).ref1 Then
                    PKAIRO_T(i).KAIRO = mojimoji
                    f = 1
                    GoTo Get_Buhin_L1
                End If
            Next i
            GoTo Get_Buhin_L1
Next_Line:
        Loop

        If f = 0 Then
            Buhin_CADV_V = 1
            Exit Function
        Else
            Buhin_CADV_V = 0
        End If
        Exit Function

Get_Buhin_ERR:
        MsgBox("Get CADVANCE V ERROR:" & ErrorToString(), , ResourcesGetString(1562))
        Resume Next
    End Function


    ''' <summary>
    ''' Reads lines between ".COM" and ".EODCOM" or ".NET", with case ignored; the first token is
    ''' the reference and the second token is the name. The second token counts only if another
    ''' space follows it: "R12 ABC X" sets "ABC" on R12, while "R12 ABC" is skipped because the
    ''' InStr after the split finds no space.
    ''' </summary>
    Private Function Buhin_CSI() As Short

        ' for CSI1.2 1997/02/13
        On Error GoTo Get_Buhin_ERR

        Buhin_CSI = 1

        Dim i As Short
        Dim f As Byte
        Dim wkstr As String
        Dim mojimoji As String
        Dim pname As String
        Dim St As Short

        f = 0
        Do
            wkstr = getrec(St)
            If wkstr = "" And St = 1 Then Exit Do
            wkstr = Trim(wkstr)
            If wkstr = "" Then GoTo Next_Line
            If UCase(wkstr) <> ".COM" Then GoTo Next_Line

Get_Buhin_L1:
            wkstr = getrec(St)
            If wkstr = "" And St = 1 Then Exit Do
            wkstr = Trim(wkstr)
            If wkstr = "" Then GoTo Get_Buhin_L1
            If UCase(wkstr) = ".EODCOM" Or UCase(wkstr) = ".NET" Then Exit Do

            St = InStr(1, wkstr, " ")
            If St < 1 Then GoTo Get_Buhin_L1
            If St < 2 Or St = Len(wkstr) Then GoTo Get_Buhin_L1

            mojimoji = Trim(Strings.Left(wkstr, St - 1))
            wkstr = Trim(Strings.Right(wkstr, Len(wkstr) - St))

            St = InStr(1, wkstr, " ")
            If St < 1 Then GoTo Get_Buhin_L1

            pname = Trim(Strings.Left(wkstr, St - 1))

            For i = 1 To Bcont
                If mojimoji = PKAIRO_T(i).ref1 Then
                    PKAIRO_T(i).KAIRO = pname
                    f = 1
                    GoTo Get_Buhin_L1
                End If
            Next i
            GoTo Get_Buhin_L1
Next_Line:
        Loop

        If f = 0 Then
            Buhin_CSI = 1
        Else
            Buhin_CSI = 0
        End If
        Exit Function

Get_Buhin_ERR:
        MsgBox("Get CSI ERROR:" & ErrorToString(), , ResourcesGetString(1562))
        Resume Next
    End Function

    ''' <summary>
    ''' Reads ".PART" lines between "* Part List" and "* Net List" and takes the first two
    ''' double-quoted values: the first is the reference and the second is the name. For example,
    ''' .PART "R12" "ABC" sets KAIRO "ABC" on row R12, while any line without a second quoted value
    ''' is skipped.
    ''' </summary>
    Private Function Buhin_CSIEDA5() As Short
        'CSIEDA STD 5.0 Dec.1. 2004
        On Error GoTo Get_Buhin_ERR

        Buhin_CSIEDA5 = 1

        Dim i As Short
        Dim f As Byte
        Dim wkstr As String
        Dim mojimoji As String
        Dim pname As String
        Dim St As Short

        f = 0
        Do
            wkstr = getrec(St)
            If wkstr = "" And St = 1 Then Exit Do
            wkstr = Trim(wkstr)
            If wkstr = "" Then GoTo Next_Line
            If wkstr <> "* Part List" Then GoTo Next_Line

Get_Buhin_L1:
            wkstr = getrec(St)
            If wkstr = "" And St = 1 Then Exit Do
            wkstr = Trim(wkstr)
            If wkstr = "" Then GoTo Get_Buhin_L1
            If wkstr = "* Net List" Then Exit Do
            If Strings.Left(wkstr, 5) <> ".PART" Then GoTo Get_Buhin_L1

            St = InStr(1, wkstr, """")

            If St < 1 Then GoTo Get_Buhin_L1
            If St < 2 Or St = Len(wkstr) Then GoTo Get_Buhin_L1
            ' Drops everything up to and including the first quote, so the next quote found closes
            ' the reference.
            wkstr = Trim(Strings.Right(wkstr, Len(wkstr) - St))

            St = InStr(1, wkstr, """")
            ' St < 2 rejects an empty reference, and St = Len rejects a line that ends right after
            ' the reference.
            If St < 2 Or St = Len(wkstr) Then GoTo Get_Buhin_L1

            pname = Trim(Strings.Left(wkstr, St - 1))
            wkstr = Trim(Strings.Right(wkstr, Len(wkstr) - St))

            St = InStr(1, wkstr, """")
            ' This quote opens the second value; if it is missing or is the last character, no
            ' name follows.
            If St < 1 Or St = Len(wkstr) Then GoTo Get_Buhin_L1

            wkstr = Trim(Strings.Right(wkstr, Len(wkstr) - St))

            St = InStr(1, wkstr, """")
            ' An empty second value (two quotes in a row) gives St = 1 and is rejected; the
            ' closing quote may be the last character.
            If St < 2 Then GoTo Get_Buhin_L1
            mojimoji = Trim(Strings.Left(wkstr, St - 1))

            For i = 1 To Bcont
                If pname = PKAIRO_T(i).ref1 Then
                    PKAIRO_T(i).KAIRO = mojimoji
                    f = 1
                    GoTo Get_Buhin_L1
                End If
            Next i
            GoTo Get_Buhin_L1
Next_Line:
        Loop

        If f = 0 Then
            Buhin_CSIEDA5 = 1
        Else
            Buhin_CSIEDA5 = 0
        End If
        Exit Function

Get_Buhin_ERR:
        MsgBox("Get CSIEDA5 ERROR:" & ErrorToString(), , ResourcesGetString(1562))
        Resume Next
    End Function

    ''' <summary>
    ''' Gives pnm to the first row whose ref1 equals ref and sets flg to 1 through ByRef; when
    ''' nothing matches, flg is left as it was, so a caller's flag records whether any call matched.
    ''' </summary>
    Private Sub Set_Patrs(ByRef ref As String, ByRef pnm As String, ByRef flg As Byte)
        Dim i As Short

        For i = 1 To Bcont
            If ref = PKAIRO_T(i).ref1 Then
                PKAIRO_T(i).KAIRO = pnm
                flg = 1
                Exit For
            End If
        Next i
    End Sub

    ''' <summary>
    ''' Reads each line as a name followed by references, with commas treated as spaces. A reference
    ''' may also be a range written first/last: ends with different letter prefixes are set one by
    ''' one, while ends with the same prefix expand over every number between them. For example
    ''' "ABC,R1/R3,C5" sets "ABC" on R1, R2, R3 and C5. The file has no section markers, so every
    ''' line is parsed.
    ''' </summary>
    Private Function Buhin_CSV2() As Short

        Dim i, St, Stk(1) As Short
        Dim f As Byte
        Dim wkstr, pname, mstr(1), mhead(1), mojimoji As String
        Dim wstr, wstr2 As String

        ' for CSV2 V.4.0a format 1997/12/14
        On Error GoTo Get_Buhin_ERR

        Buhin_CSV2 = 1

        f = 0
        Do
            wkstr = getrec(St)
            If wkstr = "" And St = 1 Then Exit Do
            wkstr = Trim(wkstr)
            If wkstr = "" Then GoTo Next_Line
            mojimoji = ""

            ' Replacing each comma with a space lets one space-based splitter handle both comma
            ' and space separated lines.
            For i = 1 To Len(wkstr)
                If Mid(wkstr, i, 1) = "," Then
                    mojimoji = mojimoji & " "
                Else
                    mojimoji = mojimoji & Mid(wkstr, i, 1)
                End If
            Next i

            mojimoji = Trim(mojimoji)

            St = InStr(1, mojimoji, " ")
            ' A line with only one token has no reference after the name and is skipped.
            If St < 1 Then GoTo Next_Line
            pname = Trim(Strings.Left(mojimoji, St - 1))
            mojimoji = Strings.Right(mojimoji, Len(mojimoji) - St)
            mojimoji = Trim(mojimoji)

' Each pass takes one token off the front of mojimoji, and the GoTo at the end repeats until the
' line is used up.
continue_a0:
            St = InStr(1, mojimoji, " ")
            If St < 1 Then
                wstr = mojimoji
                mojimoji = ""
            Else
                wstr = Trim(Strings.Left(mojimoji, St - 1))
                mojimoji = Strings.Right(mojimoji, Len(mojimoji) - St)
                mojimoji = Trim(mojimoji)
                If wstr = "" Then
                    If mojimoji = "" Then GoTo Next_Line
                    GoTo continue_a0
                End If
            End If

            ' Without a "/" strictly inside the token (first or last position does not count), the
            ' whole token is one reference.
            St = InStr(1, wstr, "/")
            If St < 2 Or St = Len(wstr) Then
                Set_Patrs(wstr, pname, f)
            Else
                wkstr = Trim(Strings.Left(wstr, St - 1))
                wstr2 = Strings.Right(wstr, Len(wstr) - St)
                ' MojiSepN splits each end into a letter prefix and its trailing digits; with
                ' width 50 any end longer than 50 characters comes back whole as the prefix with
                ' no number.
                MojiSepN(wkstr, 50, mhead(0), mstr(0))
                MojiSepN(wstr2, 50, mhead(1), mstr(1))
                If mhead(0) <> mhead(1) Then
                    wstr = wkstr
                    Set_Patrs(wstr, pname, f)
                    wstr = wstr2
                    Set_Patrs(wstr, pname, f)
                Else

                    ' Equal prefixes and equal numbers (including both ends having no digits) mean
                    ' a single reference, so it is set once.
                    If mstr(0) = mstr(1) Then
                        wstr = wkstr
                        Set_Patrs(wstr, pname, f)
                    Else
                        ' Val drops leading zeros and Str rebuilds the number without them, so
                        ' "R01/R03" yields R1, R2 and R3 and does not match refs written as R01.
                        Stk(0) = Val(mstr(0))
                        Stk(1) = Val(mstr(1))
                        ' Swapping the ends accepts ranges written high to low, so "R3/R1" covers
                        ' the same three references as "R1/R3".
                        If Stk(0) > Stk(1) Then
                            St = Stk(0)
                            Stk(0) = Stk(1)
                            Stk(1) = St
                        End If

                        For i = Stk(0) To Stk(1)
                            wstr = mhead(0) & Trim(Str(i))
                            Set_Patrs(wstr, pname, f)
                        Next i

                    End If

                End If

            End If
            If mojimoji <> "" Then
                GoTo continue_a0
            End If
Next_Line:
        Loop

        If f = 0 Then
            Buhin_CSV2 = 1
            Exit Function
        Else
            Buhin_CSV2 = 0
        End If
        Exit Function

Get_Buhin_ERR:
        MsgBox("Get Csv2 ERROR:" & ErrorToString(), , ResourcesGetString(1562))
        Resume Next
    End Function

    ''' <summary>
    ''' Skips lines until one starts with "_", then reads each following line with its tabs kept. It
    ''' drops the first two tab-separated fields, takes the next non-empty field as a comma list of
    ''' references and the field after it as the name. For example,
    ''' x&lt;tab&gt;y&lt;tab&gt;R1,R2&lt;tab&gt;ABC&lt;tab&gt;more gives "ABC" to R1 and R2. A
    ''' reference list ending in "," marks the next line as a continuation that lists more
    ''' references for the same name.
    ''' </summary>
    Private Function Buhin_ORCAD() As Short

        On Error GoTo Get_Buhin_ERR
        Dim St As Short

        If P_Sim_flg <> 0 Then
            Bcont = 0
        End If

        Buhin_ORCAD = 1

        Dim wkstr As String
        Dim pnm, del_pnm As String
        Dim mojimoji As String
        Dim To_Point As Integer
        Dim flg, f As Byte
        f = 0
        flg = 0

        Do
            wkstr = getrec(St)
            If wkstr = "" And St = 1 Then GoTo Get_Buhin_END
            wkstr = Trim(wkstr)
            If wkstr = "" Then GoTo Next_Line
            If Strings.Left(wkstr, 1) <> "_" Then GoTo Next_Line
            Exit Do
Next_Line:
        Loop

Get_Buhin_L1:
        ' Passing 1 makes getrec keep tab characters, which this layout needs as field separators;
        ' Trim removes only spaces, so the tabs survive it.
        wkstr = getrec(St, 1)
        If wkstr = "" And St = 1 Then GoTo Get_Buhin_END
        wkstr = Trim(wkstr)
        If wkstr = "" Then GoTo Get_Buhin_L1
        ' Keeps the raw line for error messages; it is reused below as the current single
        ' reference once the line has been accepted.
        del_pnm = wkstr
        ' On a continuation line the leading tabs are stripped and the previous name is appended
        ' after a tab, so the line takes the same reference-tab-name shape as a normal line and
        ' reaches Get_Buhin_L2.
        If flg Then
            While Strings.Left(wkstr, 1) = vbTab
                wkstr = Strings.Right(wkstr, Len(wkstr) - 1)
            End While
            wkstr = wkstr & vbTab & mojimoji
        Else
            ' Every malformed line is written to file 1 with ER_FLg set and then skipped; parsing
            ' goes on with the next line.
            To_Point = InStr(wkstr, vbTab)
            If To_Point < 1 Then
                PrintLine(1, "  (" & Str(LineNO) & ") Tab Code Is Not Found --> " & del_pnm)
                ER_FLg = 1
                GoTo Get_Buhin_L1
            ElseIf To_Point = Len(wkstr) Then
                PrintLine(1, "  (" & Str(LineNO) & ") Format Error --> " & del_pnm)
                ER_FLg = 1
                GoTo Get_Buhin_L1
            Else
                wkstr = Strings.Right(wkstr, Len(wkstr) - To_Point)
            End If

            To_Point = InStr(wkstr, vbTab)
            If To_Point < 1 Then
                PrintLine(1, "  (" & Str(LineNO) & ") Format Error --> " & del_pnm)
                ER_FLg = 1
                GoTo Get_Buhin_L1
            ElseIf To_Point = Len(wkstr) Then
                PrintLine(1, "  (" & Str(LineNO) & ") Format Error --> " & del_pnm)
                ER_FLg = 1
                GoTo Get_Buhin_L1
            Else
                wkstr = Strings.Right(wkstr, Len(wkstr) - To_Point)
            End If
        End If

Get_Buhin_L2:
        ' Leading tabs are removed one at a time here, so empty fields before the reference list
        ' are skipped.
        To_Point = InStr(wkstr, vbTab)
        If To_Point < 1 Then
            PrintLine(1, "  (" & Str(LineNO) & ") Format Error --> " & del_pnm)
            ER_FLg = 1
            GoTo Get_Buhin_L1
        ElseIf To_Point = 1 Then
            If Len(wkstr) = 1 Then
                PrintLine(1, "  (" & Str(LineNO) & ") Format Error --> " & del_pnm)
                ER_FLg = 1
                GoTo Get_Buhin_L1
            Else
                wkstr = Trim(Strings.Right(wkstr, Len(wkstr) - 1))
            End If
            GoTo Get_Buhin_L2
        ElseIf To_Point = Len(wkstr) Then
            PrintLine(1, "  (" & Str(LineNO) & ") Parts Name Is Not Found --> " & del_pnm)
            ER_FLg = 1
            GoTo Get_Buhin_L1
        Else
            pnm = Trim(Strings.Left(wkstr, To_Point - 1))
            mojimoji = Trim(Strings.Right(wkstr, Len(wkstr) - To_Point))
        End If

Get_Buhin_L3:
        ' Cuts the name at its next tab, so any fields after the name are ignored; a tab at the
        ' front is stripped and the search is repeated.
        To_Point = InStr(mojimoji, vbTab)
        If To_Point > 0 Then
            If To_Point = 1 Then
                mojimoji = Trim(Strings.Right(mojimoji, Len(mojimoji) - 1))
            Else
                GoTo space_del
            End If
        Else
            GoTo space_end
        End If
        GoTo Get_Buhin_L3

space_del:
        mojimoji = Trim(Strings.Left(mojimoji, To_Point - 1))

space_end:
        '回路図Parts名の2行表示状態を予測
        '2行表示は ","で終っている事とし,以降の行末の","も合わせて削除する
        If Strings.Right(pnm, 1) = "," Then
            flg = 1
        Else
            flg = 0
        End If
Get_Buhin_L4:
        ' Each pass removes one reference from the front of pnm; an empty item such as ",," is
        ' skipped, and a list that is just "," is logged as an error.
        To_Point = InStr(pnm, ",")
        If To_Point = 1 Then
            If Len(pnm) = 1 Then
                PrintLine(1, "  (" & Str(LineNO) & ") Reference Nmae Error --> " & del_pnm)
                ER_FLg = 1
                GoTo Get_Buhin_L1
            Else
                pnm = Strings.Right(pnm, Len(pnm) - 1)
            End If
        Else
            If To_Point < 1 Then
                del_pnm = pnm
                pnm = ""
            Else
                del_pnm = Strings.Left(pnm, To_Point - 1)
                pnm = Strings.Right(pnm, Len(pnm) - To_Point)
            End If
            del_pnm = Trim(del_pnm)
            ' To_Point is reused as the row index here; only the first row with an equal ref1 is
            ' updated.
            For To_Point = 1 To Bcont
                If del_pnm = PKAIRO_T(To_Point).ref1 Then
                    PKAIRO_T(To_Point).KAIRO = mojimoji
                    f = 1
                    Exit For
                End If
            Next To_Point
            If pnm = "" Then GoTo Get_Buhin_L1
        End If
        GoTo Get_Buhin_L4

Get_Buhin_END:
        If f = 0 Then
            Buhin_ORCAD = 1
            Exit Function
        Else
            Buhin_ORCAD = 0
        End If
        Exit Function

Get_Buhin_ERR:
        MsgBox("Get ORCAD ERROR:" & ErrorToString(), , ResourcesGetString(1562))
        Resume Next
    End Function

    Private Function Buhin_DESIGN() As Short

        On Error GoTo Get_Buhin_ERR

        Buhin_DESIGN = 1

        Dim f As Byte
        Dim delimt As String
        Dim St, i As Short
        Dim wkstr, mojimoji, pname As String

        pname = ""

        f = 0
        Do
            wkstr = getrec(St)
            If wkstr = "" And St = 1 Then Exit Do
            wkstr = Trim(wkstr)
            If wkstr = "" Then GoTo Next_Line
            If Strings.Left(wkstr, 2) = "/*" Then GoTo Next_Line

            mojimoji = ""
            For i = 1 To Len(wkstr)
                If Mid(wkstr, i, 1) = "," Then
                    mojimoji = mojimoji & " "
                Else
                    mojimoji = mojimoji & Mid(wkstr, i, 1)
                End If
            Next i

            mojimoji = Trim(mojimoji)

            delimt = " "
            St = InStr(1, mojimoji, delimt)

            If St < 1 Then
                ' pname keeps its value from earlier lines, and that carried value is what links a
                ' continuation line to its name.
                If pname = "" Then GoTo Next_Line
                wkstr = mojimoji

            Else
                If St < 2 Then GoTo Next_Line
                If St = Len(mojimoji) Then GoTo Next_Line
                pname = Trim(Strings.Left(mojimoji, St - 1))
                wkstr = Strings.Right(mojimoji, Len(mojimoji) - St)
            End If

            pname = Trim(pname)
            wkstr = Trim(wkstr)

            If Strings.Left(pname, 1) = "," Then GoTo Next_Line

Get_Buhin_L1:
            St = InStr(1, wkstr, delimt)
            ' After Trim the first space is never at position 1, so this test only separates the
            ' case with more tokens from the last token, which is handled whole with an empty
            ' rest.
            If St > 1 Then
                mojimoji = Strings.Right(wkstr, Len(wkstr) - St)
                wkstr = Trim(Strings.Left(wkstr, St - 1))
            Else
                mojimoji = ""
            End If

            For i = 1 To Bcont
                If wkstr = PKAIRO_T(i).ref1 Then
                    PKAIRO_T(i).KAIRO = pname
                    f = 1
                    Exit For
                End If
            Next i

            wkstr = Trim(mojimoji)
            If wkstr = "" Then GoTo Next_Line

            GoTo Get_Buhin_L1

Next_Line:
        Loop

        If f = 0 Then
            Buhin_DESIGN = 1
            Exit Function
        Else
            Buhin_DESIGN = 0
        End If
        Exit Function

Get_Buhin_ERR:
        MsgBox("Get Design ERROR:" & ErrorToString(), , ResourcesGetString(1562))
        Resume Next
    End Function

    ''' <summary>
    ''' Runs a three-step search: find a line starting "(SYM,", then the next line starting
    ''' "DATA,2," (the reference follows that prefix), then the next line starting "DATA,3," (the
    ''' name follows). For example "(SYM,…", "DATA,2,R12", "DATA,3,ABC" gives "ABC" to R12. Each
    ''' step skips any lines before its match and does not stop at a new "(SYM," line.
    ''' </summary>
    Private Function Buhin_FUTURE2() As Short

        On Error GoTo Get_Buhin_ERR

        Dim St, i As Short
        Dim f As Byte
        Dim wkstr As String
        Dim mojimoji As String
        Dim pname As String

        Buhin_FUTURE2 = 1

        f = 0

Get_Buhin_L1:
        wkstr = getrec(St)
        If wkstr = "" And St = 1 Then GoTo Get_Buhin_END
        wkstr = Trim(wkstr)
        If wkstr = "" Then GoTo Get_Buhin_L1
        If Strings.Left(wkstr, 5) <> "(SYM," Then GoTo Get_Buhin_L1

Get_Buhin_L2:
        wkstr = getrec(St)
        If wkstr = "" And St = 1 Then GoTo Get_Buhin_END
        wkstr = Trim(wkstr)
        If wkstr = "" Then GoTo Get_Buhin_L2
        If Strings.Left(wkstr, 7) <> "DATA,2," Then GoTo Get_Buhin_L2
        ' A seven-character line is only the prefix with no value, so at least eight characters
        ' are needed.
        If Len(wkstr) < 8 Then GoTo Get_Buhin_L2
        pname = Trim(Strings.Right(wkstr, Len(wkstr) - 7))

Get_Buhin_L3:
        wkstr = getrec(St)
        If wkstr = "" And St = 1 Then GoTo Get_Buhin_END
        wkstr = Trim(wkstr)
        If wkstr = "" Then GoTo Get_Buhin_L3
        If Strings.Left(wkstr, 7) <> "DATA,3," Then GoTo Get_Buhin_L3
        If Len(wkstr) < 8 Then GoTo Get_Buhin_L3
        mojimoji = Trim(Strings.Right(wkstr, Len(wkstr) - 7))

        For i = 1 To Bcont
            If pname = PKAIRO_T(i).ref1 Then
                PKAIRO_T(i).KAIRO = mojimoji
                f = 1
                GoTo Get_Buhin_L1
            End If
        Next i
        GoTo Get_Buhin_L1

Get_Buhin_END:
        If f = 0 Then
            Buhin_FUTURE2 = 1
            Exit Function
        Else
            Buhin_FUTURE2 = 0
        End If
        Exit Function

Get_Buhin_ERR:
        MsgBox("Get FUTURE2 ERROR:" & ErrorToString(), , ResourcesGetString(1562))
        Resume Next
    End Function

    ''' <summary>
    ''' After a "$MDF" line, reads pairs of lines: "CMP_HEADR code:…" and then "CMP_ATTRIBUTE". The
    ''' first quoted value in the attribute line becomes the name, and with no usable quoted value
    ''' the code itself is used. Unlike the other parsers it matches the code against prt, not ref1,
    ''' and updates every matching row. For example "CMP_HEADR ABC:…" with CMP_ATTRIBUTE "XYZ" 1
    ''' gives "XYZ" to every row whose prt is "ABC".
    ''' </summary>
    Private Function Buhin_MDF() As Integer
        On Error GoTo Get_Buhin_ERR
        Dim wkstr, EqCode, pnm As String
        Dim i, St As Integer
        Dim b As Byte

        If P_Sim_flg Then
            Bcont = 0
        End If
        Buhin_MDF = 1
        b = 0
GET_buhin_L1:
        wkstr = getrec(St)
        If wkstr = "" And St = 1 Then GoTo Get_Buhin_END
        wkstr = Trim(wkstr)
        If wkstr = "" Then GoTo GET_buhin_L1
        If Strings.Left(wkstr, 4) <> "$MDF" Then GoTo GET_buhin_L1

GET_buhin_L2:
        wkstr = getrec(St)
        If wkstr = "" And St = 1 Then GoTo Get_Buhin_END
        wkstr = Trim(wkstr)
        If wkstr = "" Then GoTo GET_buhin_L2
        If Strings.Left(wkstr, 9) <> "CMP_HEADR" Then GoTo GET_buhin_L2
        wkstr = Trim(Strings.Right(wkstr, Len(wkstr) - 9))

        i = InStr(wkstr, ":")
        ' A header with no ":" after at least one character is skipped, and the search moves on to
        ' the next header.
        If i < 2 Then GoTo next1
        EqCode = Trim(Strings.Left(wkstr, i - 1))
        ' The code is the fallback name, used when the attribute line yields no quoted value.
        pnm = EqCode

        '納品b1.cmp対応 2007/06/14

GET_Parts_EQ:

        wkstr = getrec(St)
        If wkstr = "" And St = 1 Then GoTo Get_Buhin_END
        wkstr = Trim(wkstr)
        If wkstr = "" Then GoTo GET_Parts_EQ
        If Strings.Left(wkstr, 13) <> "CMP_ATTRIBUTE" Then GoTo GET_Parts_EQ
        wkstr = Trim(Strings.Right(wkstr, Len(wkstr) - 13))

        i = InStr(wkstr, """") 'ダブルコーテーション
        If i < 1 Then GoTo Set_Parts
        If i = Len(wkstr) Then GoTo Set_Parts
        wkstr = Trim(Strings.Right(wkstr, Len(wkstr) - i))

        i = InStr(wkstr, """")
        ' The closing quote must not be the last character: "XYZ" alone at the end of the line is
        ' rejected and the code is kept, so the example needs text after the quoted value.
        If i < 2 Then GoTo Set_Parts
        If i = Len(wkstr) Then GoTo Set_Parts
        pnm = Trim(Strings.Left(wkstr, i - 1))

Set_Parts:
        ' No Exit For here, so every row with this prt receives the name, not just the first.
        For i = 1 To Bcont
            If EqCode = PKAIRO_T(i).prt Then
                PKAIRO_T(i).KAIRO = pnm
                b = 1
            End If
        Next i

next1:
        ' After one header and attribute pair the search goes back to the next header; "$MDF" is
        ' looked for only once.
        GoTo GET_buhin_L2

Get_Buhin_END:
        If b = 0 Then
            Buhin_MDF = 1
            Exit Function
        Else
            Buhin_MDF = 0
        End If
        Exit Function

Get_Buhin_ERR:
        MsgBox("Get MDF ERROR:" & ErrorToString(), , ResourcesGetString(1562))
        Resume Next

    End Function

    ''' <summary>
    ''' Reads groups made of a "[" line, then one non-empty line with the reference and one with the
    ''' name; for example "[", "R12", "ABC" gives "ABC" to R12. Lines between groups are skipped,
    ''' and a "(" line met while searching for the next "[" ends the parse.
    ''' </summary>
    Private Function Buhin_PROTEL() As Short

        ' For CADVANCE2 V.4.0a format 1998/03/17
        On Error GoTo Get_Buhin_ERR
        Dim St, i As Short
        Dim f As Byte
        Dim wkstr, mojimoji, pname As String

        Buhin_PROTEL = 1
        f = 0

GetBuhinL0:
        wkstr = getrec(St)
        If wkstr = "" And St = 1 Then GoTo Get_Buhin_END
        wkstr = Trim(wkstr)
        If wkstr = "" Then GoTo GetBuhinL0
        ' A "(" line ends the parse only while looking for "["; inside a group the next two
        ' non-empty lines are taken as they are, whatever they contain.
        If wkstr = "(" Then GoTo Get_Buhin_END
        If wkstr <> "[" Then GoTo GetBuhinL0
GetBuhinL1:
        wkstr = getrec(St)
        If wkstr = "" And St = 1 Then GoTo Get_Buhin_END
        wkstr = Trim(wkstr)
        If wkstr = "" Then GoTo GetBuhinL1
        pname = wkstr
GetBuhinL2:
        wkstr = getrec(St)
        If wkstr = "" And St = 1 Then GoTo Get_Buhin_END
        wkstr = Trim(wkstr)
        If wkstr = "" Then GoTo GetBuhinL2
        mojimoji = wkstr
        For i = 1 To Bcont
            If pname = PKAIRO_T(i).ref1 Then
                PKAIRO_T(i).KAIRO = mojimoji
                f = 1
                GoTo GetBuhinL0
            End If
        Next i
        GoTo GetBuhinL0

Get_Buhin_END:
        If f = 0 Then
            Buhin_PROTEL = 1
            Exit Function
        Else
            Buhin_PROTEL = 0
        End If
        Exit Function

Get_Buhin_ERR:
        MsgBox("Get PROTEL ERROR:" & ErrorToString(), , ResourcesGetString(1562))
        Resume Next
    End Function

    ''' <summary>
    ''' Reads lines of the form name = reference; between a "PARTS" line and a "NETS" line, with
    ''' case ignored. For example "ABC = R12;" gives "ABC" to R12. A line without "=" or ";" is
    ''' skipped, and any text after ";" is ignored.
    ''' </summary>
    Private Function Buhin_PROTEL2() As Short

        ' for CADVANCE2 1999/10/25
        On Error GoTo Get_Buhin_ERR

        Buhin_PROTEL2 = 1

        Dim i As Short
        Dim f As Byte
        Dim wkstr As String
        Dim mojimoji As String
        Dim pname As String
        Dim St As Short

        f = 0
        Do
            wkstr = getrec(St)
            If wkstr = "" And St = 1 Then Exit Do
            wkstr = Trim(wkstr)
            If wkstr = "" Then GoTo Next_Line
            If UCase(wkstr) <> "PARTS" Then GoTo Next_Line

Get_Buhin_L1:
            wkstr = getrec(St)
            If wkstr = "" And St = 1 Then Exit Do
            wkstr = Trim(wkstr)
            If wkstr = "" Then GoTo Get_Buhin_L1
            If UCase(wkstr) = "NETS" Then Exit Do

            St = InStr(1, wkstr, "=")
            If St < 1 Then GoTo Get_Buhin_L1
            If St < 2 Or St = Len(wkstr) Then GoTo Get_Buhin_L1

            pname = Trim(Strings.Left(wkstr, St - 1))
            wkstr = Trim(Strings.Right(wkstr, Len(wkstr) - St))

            St = InStr(1, wkstr, ";")
            If St < 1 Then GoTo Get_Buhin_L1
            mojimoji = Trim(Strings.Left(wkstr, St - 1))
            For i = 1 To Bcont
                If mojimoji = PKAIRO_T(i).ref1 Then
                    PKAIRO_T(i).KAIRO = pname
                    f = 1
                    GoTo Get_Buhin_L1
                End If
            Next i
            GoTo Get_Buhin_L1
Next_Line:
        Loop

        If f = 0 Then
            Buhin_PROTEL2 = 1
        Else
            Buhin_PROTEL2 = 0
        End If
        Exit Function

Get_Buhin_ERR:
        MsgBox("Get PROTEL2 ERROR:" & ErrorToString(), , ResourcesGetString(1562))
        Resume Next
    End Function

    ''' <summary>
    ''' Treats every line of the file as reference, name and a third field, all separated by spaces;
    ''' a line with only two fields is skipped. Only the first line for each reference is used, so
    ''' "R12 ABC X" followed by "R12 DEF X" leaves "ABC".
    ''' </summary>
    Private Function Buhin_STELLER() As Short

        ' STELLER 2000
        On Error GoTo Get_Buhin_ERR

        Buhin_STELLER = 1

        Dim i As Short
        Dim f As Byte
        Dim wkstr As String
        Dim mojimoji As String
        Dim pname As String
        Dim St As Short
        Dim pname_cnt As Short
        Dim pname_tbl(0) As String

        f = 0
        pname_cnt = 0

        Do
            wkstr = getrec(St)
            If wkstr = "" And St = 1 Then Exit Do
            wkstr = Trim(wkstr)
            If wkstr = "" Then GoTo continue2

            St = InStr(1, wkstr, " ")
            If St < 1 Then GoTo continue2
            If St < 2 Or St = Len(wkstr) Then GoTo continue2

            mojimoji = Trim(Strings.Left(wkstr, St - 1))
            wkstr = Trim(Strings.Right(wkstr, Len(wkstr) - St))

            St = InStr(1, wkstr, " ")
            If St < 1 Or St = Len(wkstr) Then GoTo continue2

            pname = Trim(Strings.Left(wkstr, St - 1))
            '参照名重複部品出力不可
            For i = 1 To pname_cnt
                If mojimoji = pname_tbl(i) Then GoTo continue2
            Next i
            pname_cnt = pname_cnt + 1
            ' Slot 0 is never used; slots 1 to pname_cnt hold the references seen so far.
            ReDim Preserve pname_tbl(pname_cnt)
            pname_tbl(pname_cnt) = mojimoji
            For i = 1 To Bcont
                If mojimoji = PKAIRO_T(i).ref1 Then
                    PKAIRO_T(i).KAIRO = pname
                    f = 1
                    GoTo continue2
                End If

            Next i

continue2:
        Loop

        If f = 0 Then
            Buhin_STELLER = 1
        Else
            Buhin_STELLER = 0
        End If
        ' Shrinks the list back to one empty slot once the pass is done.
        ReDim pname_tbl(0)
        Exit Function

Get_Buhin_ERR:
        MsgBox("Get STELLER ERROR:" & ErrorToString(), , ResourcesGetString(1562))
        Resume Next
    End Function

    ''' <summary>
    ''' Reads lines between "$PACKAGES" and "$NETS" or "$END" (capitalised or title-case forms
    ''' only). A line holds fields separated by "!" and ";": the text between the first "!" and the
    ''' first ";" is the name, and the text after ";" is the reference. For example "P ! ABC ; R12"
    ''' gives "ABC" to R12.
    ''' </summary>
    Private Function Buhin_TELESIS() As Short

        ' TELESIS V.5.0

        On Error GoTo Get_Buhin_ERR
        Buhin_TELESIS = 1

        Dim i As Short
        Dim f As Byte
        Dim wkstr As String
        Dim mojimoji As String
        Dim pname As String
        Dim St As Short

        f = 0
        Do
            wkstr = getrec(St)
            If wkstr = "" And St = 1 Then Exit Do
            wkstr = Trim(wkstr)
            If wkstr = "" Then GoTo Next_Line
            If wkstr <> "$PACKAGES" And wkstr <> "$Packages" Then GoTo Next_Line

Get_Buhin_L1:
            wkstr = getrec(St)
            If wkstr = "" And St = 1 Then Exit Do
            wkstr = Trim(wkstr)
            If wkstr = "" Then GoTo Get_Buhin_L1
            If wkstr = "$NETS" Or wkstr = "$Nets" Or _
                wkstr = "$END" Or wkstr = "$End" Then
                Exit Do
            End If
            ' A leading "!" is dropped only on lines longer than five characters, so the "!"
            ' searched for next is the one after the first field.
            If Len(wkstr) > 5 And Strings.Left(wkstr, 1) = "!" Then
                wkstr = Strings.Right(wkstr, Len(wkstr) - 1)
            End If
            St = InStr(1, wkstr, "!")
            If St < 1 Then GoTo Get_Buhin_L1
            If St < 2 Or St = Len(wkstr) Then GoTo Get_Buhin_L1

            pname = Trim(Strings.Left(wkstr, St - 1))
            wkstr = Trim(Strings.Right(wkstr, Len(wkstr) - St))

            St = InStr(1, wkstr, ";")
            If St < 2 Then GoTo Get_Buhin_L1
            ' This overwrites the field before "!", so the name is the text between "!" and ";".
            pname = Trim(Strings.Left(wkstr, St - 1))
            If St < 2 Or St = Len(wkstr) Then GoTo Get_Buhin_L1
            mojimoji = Trim(Strings.Right(wkstr, Len(wkstr) - St))

            For i = 1 To Bcont
                If mojimoji = PKAIRO_T(i).ref1 Then
                    PKAIRO_T(i).KAIRO = pname
                    f = 1
                    GoTo Get_Buhin_L1
                End If
            Next i
            GoTo Get_Buhin_L1

Next_Line:
        Loop

        If f = 0 Then
            Buhin_TELESIS = 1
            Exit Function
        Else
            Buhin_TELESIS = 0
        End If
        Exit Function

Get_Buhin_ERR:
        MsgBox("Get TELESIS ERROR:" & ErrorToString(), , ResourcesGetString(1562))
        Resume Next
    End Function

    Private Function Buhin_CCF() As Short
        '
        ' for CCF Ver.1 1999.02.26
        On Error GoTo Get_Buhin_ERR

        Dim i, St As Short
        Dim f, block_flg, part_flg As Byte
        Dim wkstr, mojimoji, pname As String
        Dim delimt As String

        pname = ""
        Buhin_CCF = 1

        f = 0
        block_flg = 0
        part_flg = 0

        Do
            wkstr = getrec(St)
            If wkstr = "" And St = 1 Then Exit Do
            wkstr = Trim(wkstr)
            If wkstr = "" Then GoTo Next_Line

            If Strings.Left(wkstr, 10) <> "DEFINITION" Then GoTo Next_Line

Get_Buhin_L1:
            wkstr = getrec(St)
            If wkstr = "" And St = 1 Then Exit Do
            wkstr = Trim(wkstr)
            If wkstr = "" Then GoTo Get_Buhin_L1

            If wkstr = "}" Then Exit Do
            If wkstr = "NET{" Then Exit Do
            If block_flg Then
                St = InStr(wkstr, "*/")
                If St > 0 Then block_flg = 0
                GoTo Get_Buhin_L1
            End If

            St = InStr(wkstr, "/*")
            If St = 1 Then
                ' A comment closed on the same line skips just that line; an unclosed one sets
                ' block_flg so that the following lines are skipped.
                St = InStr(3, wkstr, "*/")
                If St <= 0 Then block_flg = 1
                GoTo Get_Buhin_L1
            End If

            ' A line with no terminator gets a "," so its last item ends the same way as an
            ' explicit comma, which also marks the next line as a continuation.
            If Strings.Right(wkstr, 1) <> ";" And Strings.Right(wkstr, 1) <> "," And Strings.Right(wkstr, 1) <> "}" Then wkstr = wkstr & ","
            ' On a continuation line there is no "name:" prefix, so the split at ":" is skipped
            ' and pname keeps the name from before.
            If part_flg Then GoTo Judge_Char_L1
            delimt = ":"
            St = InStr(1, wkstr, delimt)
            If St < 1 Then GoTo Get_Buhin_L1
            If St < 2 Or St = Len(wkstr) Then GoTo Get_Buhin_L1
            pname = Trim(Strings.Left(wkstr, St - 1))
            wkstr = Trim(Strings.Right(wkstr, Len(wkstr) - St))

Judge_Char_L1:

            If Strings.Left(wkstr, 1) = "," Then wkstr = Strings.Right(wkstr, Len(wkstr) - 1)
            ' "," is looked for first, then ";" and "}", so each pass takes one item off the front
            ' of the list.
            St = InStr(1, wkstr, ",")
            If St < 1 Then
                St = InStr(1, wkstr, ";")
                If St < 1 Then
                    St = InStr(1, wkstr, "}")
                    If St < 1 Then
                        GoTo Get_Buhin_L1
                    End If
                End If
            End If

            ' St < 2 means an empty item; a bare "}" ends the block, and any other empty item
            ' drops the rest of the line.
            If St < 2 Then
                If wkstr = "}" Then
                    Exit Do
                Else
                    GoTo Get_Buhin_L1
                End If
            End If


            mojimoji = Trim(Strings.Left(wkstr, St - 1))

            For i = 1 To Bcont
                If mojimoji = PKAIRO_T(i).ref1 Then
                    PKAIRO_T(i).KAIRO = pname
                    f = 1
                    Exit For
                End If
            Next i

            ' Only the last item of a line decides the state: ";" ends the entry, while a ","
            ' (explicit or added above) makes the next line continue it.
            If St = Len(wkstr) Then
                If Strings.Right(wkstr, 1) = "}" Then Exit Do
                If Strings.Right(wkstr, 1) = ";" Then
                    part_flg = 0
                Else
                    part_flg = 1
                End If
                GoTo Get_Buhin_L1
            End If

            wkstr = Trim(Strings.Right(wkstr, Len(wkstr) - St))
            GoTo Judge_Char_L1

Next_Line:
        Loop

        If f = 0 Then
            Buhin_CCF = 1
            Exit Function
        Else
            Buhin_CCF = 0
        End If
        Exit Function

Get_Buhin_ERR:
        MsgBox("Get CCF ERROR:" & ErrorToString(), , ResourcesGetString(1562))
        Resume Next
    End Function

    ''' <summary>
    ''' After a line starting "# Reference", reads every non-comment line as reference, name and a
    ''' third field separated by spaces; for example "R12 ABC X" gives "ABC" to R12. Lines starting
    ''' with "#" are skipped, and the parse ends only at the end of buf.
    ''' </summary>
    Private Function Buhin_COMPS() As Short

        ' for COMPS 1999/11/02
        On Error GoTo Get_Buhin_ERR

        Buhin_COMPS = 1
        Dim i, St As Short
        Dim f As Byte
        Dim wkstr, mojimoji, pname As String

        f = 0
        Do
            wkstr = getrec(St)
            If wkstr = "" And St = 1 Then Exit Do
            wkstr = Trim(wkstr)
            If wkstr = "" Then GoTo Next_Line
            If Strings.Left(wkstr, 11) <> "# Reference" Then GoTo Next_Line

Get_Buhin_L1:
            wkstr = getrec(St)
            If wkstr = "" And St = 1 Then Exit Do
            wkstr = Trim(wkstr)
            If wkstr = "" Then GoTo Get_Buhin_L1
            If Strings.Left(wkstr, 1) = "#" Then GoTo Get_Buhin_L1

            St = InStr(1, wkstr, " ")
            If St < 1 Then GoTo Get_Buhin_L1
            If St < 2 Or St = Len(wkstr) Then GoTo Get_Buhin_L1

            pname = Trim(Strings.Left(wkstr, St - 1))

            wkstr = Trim(Strings.Right(wkstr, Len(wkstr) - St))
            St = InStr(1, wkstr, " ")

            ' A line with just a reference and a name has no space after the name and is skipped.
            If St < 1 Then GoTo Get_Buhin_L1
            If St < 2 Then GoTo Get_Buhin_L1
            mojimoji = Trim(Strings.Left(wkstr, St - 1))

            For i = 1 To Bcont
                If pname = PKAIRO_T(i).ref1 Then
                    PKAIRO_T(i).KAIRO = mojimoji
                    f = 1
                    GoTo Get_Buhin_L1
                End If
            Next i
            GoTo Get_Buhin_L1

Next_Line:
        Loop

        If f = 0 Then
            Buhin_COMPS = 1
            Exit Function
        Else
            Buhin_COMPS = 0
        End If
        Exit Function

Get_Buhin_ERR:
        MsgBox("Get COMPS ERROR:" & ErrorToString(), , ResourcesGetString(1562))
        Resume Next
    End Function

    ''' <summary>
    ''' Parses every line as reference then name, split at the first comma or, when the line has
    ''' none, at the first space; the whole rest of the line is the name. For example "R12,ABC DEF"
    ''' gives "ABC DEF" to R12, and "R12 ABC" gives "ABC".
    ''' </summary>
    Private Function Buhin_CSV() As Short

        On Error GoTo Get_Buhin_ERR
        Buhin_CSV = 1

        Dim i As Short
        Dim f As Byte
        Dim wkstr, mojimoji As String
        Dim pname As String
        Dim St As Short
        Dim delimt As String

        f = 0
        Do
            wkstr = getrec(St)
            If wkstr = "" And St = 1 Then Exit Do
            wkstr = Trim(wkstr)
            If wkstr = "" Then GoTo Next_Line

            delimt = ","
            St = InStr(1, wkstr, delimt)
            If St < 1 Then
                delimt = " "
                St = InStr(1, wkstr, delimt)
                If St < 1 Then GoTo Next_Line
            End If
            If St < 2 Or St = Len(wkstr) Then GoTo Next_Line

            pname = Trim(Strings.Left(wkstr, St - 1))
            mojimoji = Strings.Right(wkstr, Len(wkstr) - St)

            mojimoji = Trim(mojimoji)
            ' A line such as "R12,,X" leaves a name starting with a comma and is skipped, so a
            ' blank name field never clears KAIRO.
            If Strings.Left(mojimoji, 1) = "," Then GoTo Next_Line

            For i = 1 To Bcont
                If pname = PKAIRO_T(i).ref1 Then
                    PKAIRO_T(i).KAIRO = mojimoji
                    f = 1
                    GoTo Next_Line
                End If
            Next i

Next_Line:
        Loop

        If f = 0 Then
            Buhin_CSV = 1
            Exit Function
        Else
            Buhin_CSV = 0
        End If
        Exit Function

Get_Buhin_ERR:
        MsgBox("Get CSV ERROR:" & ErrorToString(), , ResourcesGetString(1562))
        Resume Next
    End Function

    ''' <summary>
    ''' Reads lines between "%PART" (or "%Part") and "%NET", "%Net" or "$"; the first token is the
    ''' name and the whole rest of the line is one reference. For example "ABC R12" gives "ABC" to
    ''' R12.
    ''' </summary>
    Private Function Buhin_INTERG() As Short

        '
        ' for INTERGRAPH 1998/01/20
        On Error GoTo Get_Buhin_ERR

        Dim i, St As Short
        Dim f As Byte
        Dim wkstr, mojimoji, pname As String

        If P_Sim_flg Then
            Bcont = 0
        End If

        Buhin_INTERG = 1
        f = 0
        Do
            wkstr = getrec(St)
            If wkstr = "" And St = 1 Then Exit Do
            wkstr = Trim(wkstr)
            If wkstr = "" Then GoTo Next_Line
            If Strings.Left(wkstr, 5) <> "%PART" And Strings.Left(wkstr, 5) <> "%Part" Then GoTo Next_Line

Get_Buhin_L1:
            wkstr = getrec(St)
            If wkstr = "" And St = 1 Then Exit Do
            wkstr = Trim(wkstr)
            If wkstr = "" Then GoTo Get_Buhin_L1
            If wkstr = "%NET" Or wkstr = "%Net" Or _
                wkstr = "$" Then
                Exit Do
            End If
            St = InStr(1, wkstr, " ")
            If St < 1 Then GoTo Get_Buhin_L1
            If St < 2 Or St = Len(wkstr) Then GoTo Get_Buhin_L1

            pname = Trim(Strings.Left(wkstr, St - 1))
            mojimoji = Trim(Strings.Right(wkstr, Len(wkstr) - St))

            For i = 1 To Bcont
                If mojimoji = PKAIRO_T(i).ref1 Then
                    PKAIRO_T(i).KAIRO = pname
                    f = 1
                    GoTo Get_Buhin_L1
                End If
            Next i
            GoTo Get_Buhin_L1

Next_Line:
        Loop

        If f = 0 Then
            Buhin_INTERG = 1
            Exit Function
        Else
            Buhin_INTERG = 0
        End If
        Exit Function

Get_Buhin_ERR:
        MsgBox("Get INTERG ERROR:" & ErrorToString(), , ResourcesGetString(1562))
        Resume Next
    End Function

    ''' <summary>
    ''' Reads lines between "*PART*" and "*NET*", skipping other lines that start with "*"; the
    ''' first token is the reference and the rest is the name. This is the same layout Cmd6_MAIN
    ''' writes to the .SIM file, so such a file can be imported again here.
    ''' </summary>
    Private Function Buhin_PADS2000() As Short

        ' 納品PADS2000 1999/06/01
        On Error GoTo Get_Buhin_ERR
        Buhin_PADS2000 = 1
        Dim i, St As Short
        Dim f As Byte
        Dim wkstr, delimt, mojimoji, pname As String

        f = 0
        Do
            wkstr = getrec(St)
            If wkstr = "" And St = 1 Then Exit Do
            wkstr = Trim(wkstr)
            If wkstr = "" Then GoTo Next_Line
            If wkstr <> "*PART*" Then GoTo Next_Line

Get_Buhin_L1:
            wkstr = getrec(St)
            If wkstr = "" And St = 1 Then Exit Do
            wkstr = Trim(wkstr)
            If wkstr = "" Then GoTo Get_Buhin_L1
            If wkstr = "*NET*" Then Exit Do
            If Strings.Left(wkstr, 1) = "*" Then GoTo Get_Buhin_L1

            delimt = " "
            St = InStr(1, wkstr, delimt)
            If St < 1 Then GoTo Get_Buhin_L1
            If St < 2 Or St = Len(wkstr) Then GoTo Get_Buhin_L1

            pname = Trim(Strings.Left(wkstr, St - 1))
            mojimoji = Strings.Right(wkstr, Len(wkstr) - St)
            mojimoji = Trim(mojimoji)

            For i = 1 To Bcont
                If pname = PKAIRO_T(i).ref1 Then
                    PKAIRO_T(i).KAIRO = mojimoji
                    f = 1
                    GoTo Get_Buhin_L1
                End If
            Next i
            GoTo Get_Buhin_L1

Next_Line:
        Loop

        If f = 0 Then
            Buhin_PADS2000 = 1
            Exit Function
        Else
            Buhin_PADS2000 = 0
        End If
        Exit Function

Get_Buhin_ERR:
        MsgBox("Get PADS2000 ERROR:" & ErrorToString(), , ResourcesGetString(1562))
        Resume Next
    End Function

    ''' <summary>
    ''' Reads lines after one starting "$ROUTE" up to "$NETS" (case ignored). The first token is
    ''' ignored, the second is the reference and the rest is the name, so "X R12 ABC" gives "ABC" to
    ''' R12; lines with fewer than three tokens are skipped.
    ''' </summary>
    Private Function Buhin_CADV_ALF() As Short

        ' for CADVANCE α 1999/02/26
        On Error GoTo Get_Buhin_ERR

        Buhin_CADV_ALF = 1

        Dim i As Short
        Dim f As Byte
        Dim wkstr As String
        Dim mojimoji As String
        Dim pname As String
        Dim St As Short

        f = 0
        Do
            wkstr = getrec(St)
            If wkstr = "" And St = 1 Then Exit Do
            wkstr = Trim(wkstr)
            If wkstr = "" Then GoTo Next_Line
            If Strings.Left(wkstr, 6) <> "$ROUTE" Then GoTo Next_Line

Get_Buhin_L1:
            wkstr = getrec(St)
            If wkstr = "" And St = 1 Then Exit Do
            wkstr = Trim(wkstr)
            If wkstr = "" Then GoTo Get_Buhin_L1
            If UCase(wkstr) = "$NETS" Then Exit Do

            St = InStr(1, wkstr, " ")
            If St < 2 Or St = Len(wkstr) Then GoTo Get_Buhin_L1

            ' This first token is replaced a few lines below, so only the second and later tokens
            ' count.
            pname = Trim(Strings.Left(wkstr, St - 1))
            wkstr = Trim(Strings.Right(wkstr, Len(wkstr) - St))

            St = InStr(1, wkstr, " ")
            If St < 1 Or St = Len(wkstr) Then GoTo Get_Buhin_L1

            mojimoji = Trim(Strings.Left(wkstr, St - 1))
            pname = Trim(Strings.Right(wkstr, Len(wkstr) - St))

            For i = 1 To Bcont
                If mojimoji = PKAIRO_T(i).ref1 Then
                    PKAIRO_T(i).KAIRO = pname
                    f = 1
                    GoTo Get_Buhin_L1
                End If
            Next i
            GoTo Get_Buhin_L1

Next_Line:
        Loop

        If f = 0 Then
            Buhin_CADV_ALF = 1
            Exit Function
        Else
            Buhin_CADV_ALF = 0
        End If
        Exit Function

Get_Buhin_ERR:
        MsgBox("Get CADVANCE α ERROR:" & ErrorToString(), , ResourcesGetString(1562))
        Resume Next
    End Function

    ''' <summary>
    ''' Finds the first line starting ".ADD_COM", then parses it and each following line as long as
    ''' they also start with ".ADD_COM". The second token is the reference and the rest is the name,
    ''' so ".ADD_COM R12 ABC" gives "ABC" to R12. Any other line, or a ".ADD_TER" line met earlier,
    ''' ends the parse.
    ''' </summary>
    Private Function Buhin_Visura() As Short
        On Error GoTo Get_Buhin_ERR

        Buhin_Visura = 1

        Dim i As Short
        Dim f As Byte
        Dim wkstr As String
        Dim mojimoji As String
        Dim pname As String
        Dim St As Short

        f = 0
        Do
            wkstr = getrec(St)
            If wkstr = "" And St = 1 Then GoTo Get_Buhin_END
            wkstr = Trim(wkstr)
            If wkstr = "" Then Continue Do
            If Strings.Left(wkstr, 8) = ".ADD_TER" Then GoTo Get_Buhin_END
            If Strings.Left(wkstr, 8) = ".ADD_COM" Then Exit Do
        Loop

        ' The Do loop leaves the first ".ADD_COM" line in wkstr, and jumping past the read at
        ' Get_Buhin_L1 lets that line be parsed too.
        GoTo continue2

Get_Buhin_L1:
        wkstr = getrec(St)
        If wkstr = "" And St = 1 Then GoTo Get_Buhin_END
        wkstr = Trim(wkstr)
        If wkstr = "" Then GoTo Get_Buhin_L1
        If Strings.Left(wkstr, 8) = ".ADD_TER" Then GoTo Get_Buhin_END
        ' Blank lines are skipped, but any other line that does not start with ".ADD_COM" ends the
        ' section.
        If Strings.Left(wkstr, 8) <> ".ADD_COM" Then GoTo Get_Buhin_END

continue2:

        St = InStr(1, wkstr, " ")
        If St < 2 Or St = Len(wkstr) Then GoTo Get_Buhin_L1

        wkstr = Trim(Strings.Right(wkstr, Len(wkstr) - St))

        St = InStr(1, wkstr, " ")
        If St < 1 Or St = Len(wkstr) Then GoTo Get_Buhin_L1

        mojimoji = Trim(Strings.Left(wkstr, St - 1))
        pname = Trim(Strings.Right(wkstr, Len(wkstr) - St))

        For i = 1 To Bcont
            If mojimoji = PKAIRO_T(i).ref1 Then
                PKAIRO_T(i).KAIRO = pname
                f = 1
                GoTo Get_Buhin_L1
            End If
        Next i

        GoTo Get_Buhin_L1

Get_Buhin_END:
        If f = 0 Then
            Buhin_Visura = 1
            Exit Function
        Else
            Buhin_Visura = 0
        End If
        Exit Function

Get_Buhin_ERR:
        MsgBox("Get Visura ERROR:" & ErrorToString(), , ResourcesGetString(1562))
        Resume Next

    End Function
    ''' <summary>
    ''' Sets the form captions and tooltips from resource strings; Opt3 entries not named here keep
    ''' the text they were given in the designer, and On Error Resume Next lets any failed
    ''' assignment be skipped.
    ''' </summary>
    Private Sub BuhinH_IN_InitString()

        On Error Resume Next

        Me.Text = ResourcesGetString(6370)

        Lb2(0).Text = ResourcesGetString(8428)
        Lb2(1).Text = ResourcesGetString(8429)
        Lb2(2).Text = ResourcesGetString(6378)

        Cmd6(0).Text = ResourcesGetString(5480)
        Cmd6(1).Text = ResourcesGetString(6379)
        ToolTip1.SetToolTip(Cmd6(1), ResourcesGetString(8430))
        Cmd6(2).Text = ResourcesGetString(5865)

        Cmd7.Text = ResourcesGetString(5865)

        Cmd8(0).Text = ResourcesGetString(4361)
        ToolTip1.SetToolTip(Cmd8(0), ResourcesGetString(8430))
        Cmd8(1).Text = ResourcesGetString(5480)
        ToolTip1.SetToolTip(Cmd8(1), ResourcesGetString(5486))
        Cmd8(3).Text = ResourcesGetString(5700)

        F43.Text = ResourcesGetString(8432)
        F430.Text = ResourcesGetString(6721)
        ToolTip1.SetToolTip(LbFile3, ResourcesGetString(1366))

        Opt3(0).Text = ResourcesGetString(8433)
        Opt3(3).Text = "Visura"
        Opt3(4).Text = ResourcesGetString(7822) & "(COMPS)"
        Opt3(5).Text = ResourcesGetString(6873)
        Opt3(6).Text = ResourcesGetString(6863)
        Opt3(7).Text = ResourcesGetString(6956) & ", WorkView,  BSCH"
        Opt3(8).Text = ResourcesGetString(6979)
        Opt3(9).Text = ResourcesGetString(6944)
        Opt3(10).Text = "CADVANCE α"
        Opt3(11).Text = "CADVANCE V"

        Opt3(16).Text = ResourcesGetString(8442)

        Opt3(99).Text = ResourcesGetString(5686)

        Label2(0).Text = "<<" & ResourcesGetString(8468) & ">>"
        CheckPnm.Text = ResourcesGetString(8608)
        LbFile3.Text = ResourcesGetString(9019)

    End Sub
    ''' <summary>
    ''' One handler serves all three Cmd6 buttons and passes the sender on, so Load can run the same
    ''' logic by calling Cmd6_MAIN directly.
    ''' </summary>
    Private Sub Cmd6_ClickEvent(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Cmd6_1.Click, _Cmd6_0.Click, _Cmd6_2.Click
        Cmd6_MAIN(eventSender)
    End Sub
    ''' <summary>
    ''' Index 0 closes the form, asking first if HFLG shows unsaved changes; index 1 shows F43 at
    ''' the top-left; index 2 saves. Saving under MENU_code 115 hands the table to Pname_Change and
    ''' closes; otherwise it rewrites the .SIM file and keeps the form open.
    ''' </summary>
    Private Sub Cmd6_MAIN(ByVal eventSender As System.Object)
        Dim Index As Short = CollectionUtility.GetSelectedIndex(eventSender, Cmd6)
        Dim i As Short
        Dim tbb As String

        On Error GoTo ERR_Renamed
        Select Case Index

            Case 0
                ' Answering No leaves without closing; any other path through case 0 falls to the
                ' GoTo JEXIT below, which clears HFLG and closes.
                If HFLG Then
                    If MsgBox(ResourcesGetString(2100), MsgBoxStyle.YesNo, ResourcesGetString(1562)) = MsgBoxResult.No Then Exit Sub
                End If

            Case 1
                F43.Top = 0
                F43.Left = 0
                F43.Visible = True
                Exit Sub

            Case 2  '設定ボタン
                If Bcont = 0 Then
                    Exit Sub
                End If

                If FileLyoutModule.MENU_code = 115 Then
                    Pname_Change()
                    DISP_TF_DT_CALL(1, 0)
                    Close()
                    Exit Sub
                End If

                ' The .SIM file is rewritten whole, one "ref1 KAIRO" line per row, in the section
                ' layout that Load and Buhin_PADS2000 both read back. A row with an empty KAIRO is
                ' written as "ref1 " and trims to a line without a space, which Load skips.
                tbb = ChangeExtention(B_FILE_NAME, "SIM")
                If GetFileExists(tbb) Then FileDelete(tbb)
                FileOpen(1, tbb, OpenMode.Output)
                PrintLine(1, "*PADS2000*")
                PrintLine(1, "*PART*")
                For i = 1 To Bcont
                    PrintLine(1, PKAIRO_T(i).ref1 & " " & PKAIRO_T(i).KAIRO)
                Next i
                PrintLine(1, "*NET*")
                PrintLine(1, "*END*")
                FileClose(1)

                If FileLyoutModule.MENU_code = 65 Then 'ＭＫＭ SimCheck用
                    Simf = 1
                    ' Row 0 is otherwise unused, so its prt carries the row count here; Str puts a
                    ' leading space before a non-negative number.
                    PKAIRO_T(0).prt = Str(Bcont)
                End If

                HFLG = 0
                MsgBox(ResourcesGetString(6338), , ResourcesGetString(5359))

                Exit Sub

        End Select
        GoTo JEXIT
ERR_Renamed:

        ' Error 62 (input past end of file) jumps to JEXIT and closes the form; the other errors
        ' show a message and resume with the next statement.
        If Err().Number = 62 Then
            Resume JEXIT
        End If

        If Err().Number = 32755 Then   '<--- CANCEL が押された時の処理
            Resume Next
        End If

        MsgBox("ERR= " & CStr(Err().Number) & ": " & ErrorToString(), , ResourcesGetString(6333))
        Resume Next

JEXIT:

        HFLG = 0
        F4.Visible = False
        Close()

    End Sub

    ''' <summary>
    ''' Writes the Txt2 text into every selected LV4 row and into the KAIRO of the row whose ref1
    ''' equals the row's column 1. With CheckPnm ticked and an existing name, every row with that
    ''' same old name is renamed; for example, R1 and R2 both "ABC", select R1, type "XYZ", and both
    ''' become "XYZ".
    ''' </summary>
    Private Sub Cmd7_ClickEvent(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Cmd7.Click
        Dim i, j, f, k As Short
        Dim cnt As String
        Dim kairo_prtnm As String

        If Bcont = 0 Then
            Exit Sub
        End If

        cnt = Trim(Txt2.Text)
        If cnt = "" Then
            Exit Sub
        End If

        ' f starts at 1 and is cleared by any selected row, so the message below appears only when
        ' nothing was selected.
        f = 1
        For i = 0 To LV4.Items.Count - 1
            If LV4.Items.Item(i).Selected = True Then
                ' Deselecting each row as it is handled leaves the list unselected after the edit.
                LV4.Items.Item(i).Selected = False
                HFLG = 1
                f = 0
                ITEMX2 = LV4.Items.Item(i)
                If ITEMX2.SubItems.Count > 2 Then
                    ITEMX2.SubItems.Item(2).Text = cnt
                Else
                    ITEMX2.SubItems.Insert(2, New ListViewItem.ListViewSubItem(Nothing, cnt))
                End If

                kairo_prtnm = ITEMX2.SubItems.Item(1).Text
                For j = 1 To Bcont
                    If kairo_prtnm = PKAIRO_T(j).ref1 Then
                        If CheckPnm.Checked Then
                            Dim kairo_paernm As String
                            kairo_paernm = PKAIRO_T(j).KAIRO
                            ' An empty old name would match every row without a name, so in that
                            ' case only the selected row changes.
                            If kairo_paernm <> "" Then
                                For k = 1 To Bcont
                                    If PKAIRO_T(k).KAIRO = kairo_paernm Then
                                        PKAIRO_T(k).KAIRO = cnt
                                    End If
                                Next
                            Else
                                PKAIRO_T(j).KAIRO = cnt
                            End If
                        Else
                            PKAIRO_T(j).KAIRO = cnt
                        End If
                        Exit For
                    End If
                Next j
            End If
        Next i
        If f Then
            MsgBox(ResourcesGetString(8426), , ResourcesGetString(5359))
        End If
        ' Only the group rename can change rows other than the ones selected, so the list is
        ' rebuilt only then; otherwise the column 2 text set above is already current.
        If CheckPnm.Checked Then
            LV4_Disp()
        End If

    End Sub

    ''' <summary>
    ''' Index 1 hides F43, index 3 opens the chosen file with Wpad, and index 0 runs the import. The
    ''' import loads the whole file into buf, picks a parser code from the checked Opt3 or from
    ''' Auto_Format, and logs to ERROR2.Txt in TEMP_DIR. On success it sets HFLG and redraws LV4.
    ''' </summary>
    Private Sub Cmd8_ClickEvent(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Cmd8_1.Click, _Cmd8_0.Click, _Cmd8_3.Click
        Dim Index As Short = CollectionUtility.GetSelectedIndex(eventSender, Cmd8)
        Dim tbb As String
        Dim errfile As String
        Dim i, St As Short

        On Error GoTo ERR_Renamed
        Select Case Index
            Case 1

                F43.Visible = False

                Exit Sub
            Case 3
                tbb = Trim(LbFile3.Text)
                If tbb = "" Or tbb = ResourcesGetString(9019) Then
                    MsgBox(ResourcesGetString(3573), , ResourcesGetString(1562))
                    Exit Sub
                End If
                Wpad(tbb)

                Exit Sub

        End Select

        tbb = Trim(LbFile3.Text)
        If tbb = "" Or tbb = ResourcesGetString(9019) Then
            MsgBox(ResourcesGetString(3573), , ResourcesGetString(1562))
            Exit Sub
        End If

        ' For a missing file FileLen raises error 53; the handler sets Bufend to 0 and resumes, so
        ' the length test below reports the problem.
        Bufend = FileLen(tbb)
        If Bufend < 3 Then
            MsgBox(ResourcesGetString(2105), , ResourcesGetString(1562))
            Exit Sub
        End If
        ReDim buf(Bufend)
        buf = My.Computer.FileSystem.ReadAllBytes(tbb)
        Bufp = 0
        ' When no box from 0 to 19 is checked the loop ends with i = 20, which selects detection.
        For i = 0 To 19
            If Opt3(i).Checked Then Exit For
        Next i
        If i > 19 Then
            St = Auto_Format()
            If St < 0 Then
                MsgBox(ResourcesGetString(8467), , ResourcesGetString(1562))
                Exit Sub
            End If
            ' Auto_Format consumed lines from buf, so the read position goes back to the start
            ' before the parser runs.
            Bufp = 0
        Else
            ' Maps the radio index to the parser code used by the dispatch below, which uses the
            ' same numbers Auto_Format returns. For example Opt3(8) gives 12 and runs
            ' Buhin_FUTURE2. Code 20 (Buhin_MDF) comes only from Opt3(19), since Auto_Format never
            ' returns it.
            Select Case i

                Case 0
                    St = 4
                Case 1
                    St = 9
                Case 2
                    St = 6
                Case 3
                    St = 5
                Case 4
                    St = 1
                Case 5
                    St = 8
                Case 6
                    St = 7
                Case 7
                    St = 10
                Case 8
                    St = 12
                Case 9
                    St = 11
                Case 10
                    St = 13
                Case 11
                    St = 14
                Case 12
                    St = 15
                Case 13
                    St = 16
                Case 14
                    St = 17
                Case 15
                    St = 18
                Case 16
                    St = 3
                Case 17
                    St = 0
                Case 18
                    St = 19
                Case 19
                    St = 20

            End Select

        End If

        P_Sim_flg = 0
        ER_FLg = 0
        LineNO = 0
        errfile = TEMP_DIR & "ERROR2.Txt"
        ' File number 1 stays open for the whole parse; Buhin_ORCAD writes its error lines to it,
        ' and it is closed before Wpad opens the log.
        FileOpen(1, errfile, OpenMode.Output)
        PrintLine(1, ResourcesGetString(337) & GetDate())
        PrintLine(1, " ")
        PrintLine(1, Space(5) & ResourcesGetString(2373) & tbb)
        PrintLine(1, " ")

        Select Case St

            Case 4
                St = Buhin_CSV()
            Case 9
                St = Buhin_PADS2000()
            Case 6
                St = Buhin_CCF()
            Case 5
                St = Buhin_Visura()
            ' Opt3(4) gives 1, while Auto_Format returns 1 or 2 depending on a column count; both
            ' use the same parser.
            Case 1, 2
                St = Buhin_COMPS()
            Case 8
                St = Buhin_CADNE()
            Case 7
                St = Buhin_INTERG()
            Case 10
                St = Buhin_TELESIS()
            Case 12
                St = Buhin_FUTURE2()
            Case 11
                St = Buhin_STELLER()
            Case 13
                St = Buhin_CADV_ALF()
            Case 14
                St = Buhin_CADV_V()
            Case 15
                St = Buhin_PROTEL()
            Case 16
                St = Buhin_PROTEL2()
            Case 17
                St = Buhin_CSI()
            Case 18
                St = Buhin_CSIEDA5()
            Case 3
                St = Buhin_CSV2()
            Case 0
                St = Buhin_DESIGN()
            Case 19
                St = Buhin_ORCAD()
            Case 20
                St = Buhin_MDF()

        End Select


        FileClose(1)
        If ER_FLg Then
            Wpad(errfile)
        End If

        ' A nonzero result means no row matched, so HFLG is not set and the list is not redrawn.
        If St <> 0 Then
            MsgBox(ResourcesGetString(2836), , ResourcesGetString(1562))
            Exit Sub
        End If
        HFLG = 1

        MsgBox(ResourcesGetString(6332), , ResourcesGetString(5359))
        LV4_Disp()
        GoTo JEXIT
ERR_Renamed:

        ' Error 53 (file not found) leaves Bufend at 0 and carries on; error 62 jumps to JEXIT,
        ' which hides F43.
        If Err().Number = 53 Then
            Bufend = 0
            Resume Next
        End If

        If Err().Number = 62 Then
            Resume JEXIT
        End If

        If Err().Number = 32755 Then   '<--- CANCEL が押された時の処理
            Resume Next
        End If

        MsgBox(ErrorToString(), , ResourcesGetString(6333))
        Resume Next
JEXIT:
        F43.Visible = False
    End Sub
    ''' <summary>
    ''' Reads the first non-empty line of buf and returns the parser code for the layout it
    ''' recognises, reading further lines in a few cases, or -1. Fixed header lines map straight to
    ''' codes. A first line without spaces gives 11 when the next line has exactly three tokens; a
    ''' first line with spaces gives 3 when at least three tokens remain ("ABC R1 R2") or 4
    ''' otherwise ("R12 ABC").
    ''' </summary>
    Private Function Auto_Format() As Short
        On Error GoTo ERR_Renamed
        Dim wkstr As String
        Dim St As Short
        Dim f As Short
        Dim cnt As Short

Loop_1:
        wkstr = getrec(St)
        If wkstr = "" And St = 1 Then GoTo Auto_Fault
        wkstr = Trim(wkstr)
        If wkstr = "" Then GoTo Loop_1

        ' For this components header the code skips to the line that reads exactly "UNITS TN",
        ' passes the comment lines after it, and counts the fields of a data line to choose
        ' between 1 and 2.
        If Strings.Left(wkstr, 32) = "#  BOARD STATION COMPONENTS FILE" Then
Loop_2:
            wkstr = getrec(St)
            If wkstr = "" And St = 1 Then GoTo Auto_Fault
            If wkstr <> "UNITS TN" Then GoTo Loop_2
Loop_3:
            wkstr = getrec(St)
            If wkstr = "" And St = 1 Then GoTo Auto_Fault
            If Strings.Left(wkstr, 1) = "#" Then GoTo Loop_3
' Loop_3 stops at the first line not starting with "#", but the count is taken from the line read
' here, one line later.
Loop_4:
            wkstr = getrec(St)
            If wkstr = "" And St = 1 Then GoTo Auto_Fault
            If wkstr = "" Then GoTo Loop_4
            If Strings.Left(wkstr, 1) = "#" Then GoTo Loop_3
            ' パラメータカウント
            f = 0
            ' f counts the spaces between tokens, which is one less than the token count; for
            ' example "a b c d e" gives 4 and returns 1.
            Do
                St = InStr(1, wkstr, " ")
                If St < 1 Then Exit Do
                f = f + 1
                wkstr = Trim(Strings.Right(wkstr, Len(wkstr) - St))
                If wkstr = "" Then Exit Do
            Loop
            ' Fewer than five tokens sends control back to Loop_1, which reads the next line and
            ' starts detection again from it.
            If f < 4 Then GoTo Loop_1
            If f = 4 Then
                Auto_Format = 1
                Exit Function
            Else
                Auto_Format = 2
                Exit Function
            End If
        ElseIf wkstr = "/*  PELRANO Design Parts List  */" Then
            Auto_Format = 0
            Exit Function
        ElseIf Strings.Left(wkstr, 4) = ".HEA" Then
            Auto_Format = 5
            Exit Function
        ElseIf Strings.Left(wkstr, 4) = "$CCF" Then
            Auto_Format = 6
            Exit Function

        ElseIf wkstr = "%PART" Then
            Auto_Format = 7
            Exit Function

        ElseIf Strings.Left(wkstr, 10) = "Parts List" Or Strings.Left(wkstr, 10) = "PARTS LIST" Then
            Auto_Format = 8
            Exit Function

        ElseIf wkstr = "$ROUTE" Then
            Auto_Format = 13
            Exit Function

        ElseIf wkstr = "*PADS2000*" Then
            Auto_Format = 9
            Exit Function

        ElseIf wkstr = "$PACKAGES" Then
            Auto_Format = 10
            Exit Function

        ElseIf wkstr = "NETLIST,2" Or wkstr = "PINLIST,2" Then
            Auto_Format = 12
            Exit Function

        ElseIf wkstr = "[" Then
            Auto_Format = 15
            Exit Function

        ElseIf wkstr = "PARTS" Then
            Auto_Format = 16
            Exit Function

        ElseIf wkstr = "* CSI Netlist Ver 1.0" Then
            Auto_Format = 17
            Exit Function

        ElseIf Strings.Left(wkstr, 35) = "* CSIEDA Standard Netlist Format 5." Then
            Auto_Format = 18
            Exit Function

        ElseIf Strings.Left(wkstr, 7) = "Revised" Then
            Auto_Format = 19
            Exit Function

        ElseIf wkstr = "/*" Then
Loop_14:
            wkstr = getrec(St)
            If wkstr = "" And St = 1 Then GoTo Auto_Fault
            If wkstr <> "$NET_LIST [MM] {" Then GoTo Loop_14
            Auto_Format = 14
            Exit Function
        ElseIf InStr(1, wkstr, " ") < 1 Then
            wkstr = getrec(St)
            If wkstr = "" And St = 1 Then GoTo Auto_Fault
            wkstr = Trim(wkstr)
            For cnt = 1 To 2
                St = InStr(1, wkstr, " ")
                If St < 1 Then GoTo Auto_Fault
                wkstr = Trim(Strings.Right(wkstr, Len(wkstr) - St))
            Next
            ' A remaining space means more than three tokens, so the test fails and control falls
            ' through to -1.
            If InStr(1, wkstr, " ") <= 0 Then
                Auto_Format = 11
                Exit Function
            End If

        ElseIf InStr(1, wkstr, " ") > 0 Then
            St = InStr(1, wkstr, " ")
            wkstr = Trim(Strings.Right(wkstr, Len(wkstr) - St))
            St = InStr(1, wkstr, " ")
            ' After the first token is removed, a space still present means at least three tokens,
            ' which is read as a name followed by several references.
            If InStr(1, wkstr, " ") > 0 Then
                Auto_Format = 3
                Exit Function
            Else
                Auto_Format = 4
                Exit Function
            End If
        End If

Auto_Fault:
        Auto_Format = -1
        Exit Function
ERR_Renamed:
        MsgBox("Auto>Format ERROR:" & ErrorToString(), , ResourcesGetString(1562))
        Resume Next
    End Function

    ''' <summary>
    ''' Builds PKAIRO_T from the live TF_DT records in TF_IX ranges 270 and 271: ref1 is the
    ''' record's text up to the first zero byte (at most 15), prt is the BF_IX name it points to
    ''' through R(7) (at most 50 bytes), and KAIRO starts empty. The .SIM file beside B_FILE_NAME,
    ''' if present, then prefills KAIRO. After that the list is drawn and F43 is shown, except under
    ''' MENU_code 65 without a SimPin(0) value.
    ''' </summary>
    Private Sub BuhinH_IN_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Dim i, St As Short
        Dim tb8, tb1, FNOT_NAME As String
        Dim cnt, cnt1, k As Short
        Dim tbb As String
        Dim sp, ixi As Integer
        Dim tbchar As String
        Dim MOJI As String = ""
        Dim num As String = ""

        On Error GoTo ERR_Renamed

        InitializeButtons()
        BuhinH_IN_InitString()

        SetCharset(Me)
        Me.Location = New System.Drawing.Point(0, 127)
        F4.Left = 0
        F4.Top = 0
        F4.Visible = True
        LV4.Items.Clear()
        LV4.Sorting = 0

        If FileLyoutModule.MENU_code = 65 Then 'ＭＫＭ SimCheck用
            F4.Text = ResourcesGetString(83)
            ToolTip1.SetToolTip(Cmd6(2), ResourcesGetString(8609))
            Simf = 0
        Else
            F4.Text = ResourcesGetString(83)
            ToolTip1.SetToolTip(Cmd6(2), ResourcesGetString(9018))
            If PayViewSim Then
                ToolTip1.SetToolTip(Cmd6(2), ResourcesGetString(8434))
                F4.Text = ResourcesGetString(8431)
            End If
        End If

        If FileLyoutModule.MENU_code = 115 Then
            Cmd6(2).Text = ResourcesGetString(4360)
        Else
            Cmd6(2).Text = ResourcesGetString(5884)
        End If
        cnt = 0
        ' Row 0 is a placeholder; data rows are 1 to Bcont, which is the range every loop in this
        ' class uses.
        ReDim PKAIRO_T(0)
        For cnt1 = 270 To 271
            sp = TF_IX(cnt1).SP
            Do While sp < TF_IX(cnt1).EP
                Select Case TF_DT(sp).flg
                    Case Is <> 0
                        If TF_DT(sp).IID = 9 Then
                            ' An IID 9 record holds in R(0) the index to continue from, and sp is
                            ' not advanced on this path.
                            sp = TF_DT(sp).R(0)        '既に指定している行はスキップ
                            Continue Do
                        End If

                        GETFIELD_TFDT(TF_DT(sp), WW1(0))
                        tbchar = ""
                        For k = 0 To 14
                            If WW1(0).c(k) = 0 Then Exit For
                            tbchar = tbchar & Chr(WW1(0).c(k))
                        Next k
                        ' A ref1 starting with "#" is left out of the table entirely.
                        If Strings.Left(tbchar, 1) = "#" Then GoTo Next_EP '設計ツールのコメント行

                        ixi = TF_DT(sp).R(7)
                        tb1 = ""
                        For k = 0 To 49
                            Select Case BF_IX(ixi).B_NM(k)
                                Case 0
                                    Exit For
                            End Select
                            tb1 = tb1 & Chr(BF_IX(ixi).B_NM(k))
                        Next k

                        cnt = cnt + 1
                        ReDim Preserve PKAIRO_T(cnt)
                        PKAIRO_T(cnt).prt = tb1 'メイン部品名
                        PKAIRO_T(cnt).KAIRO = ""
                        PKAIRO_T(cnt).ref1 = tbchar
                        ' MojiSepN with width 15 turns "R5" into "R" plus 13 spaces plus "5", and
                        ' "R12" into "R" plus 12 spaces plus "12". Text order on these keys puts
                        ' R5 before R12 because a space sorts below "1", and LV4_Disp sorts on
                        ' this column.
                        PKAIRO_T(cnt).ref2 = MojiSepN(tbchar, 15, MOJI, num)
                End Select
Next_EP:
                sp = sp + 1
            Loop
        Next cnt1
        Bcont = cnt

        tbb = ChangeExtention(B_FILE_NAME, "SIM")
        ' A missing .SIM raises error 53, which the handler turns into Bufend = 0, so the prefill
        ' is skipped.
        Bufend = FileLen(tbb)
        If Bufend >= 2 Then
            buf = My.Computer.FileSystem.ReadAllBytes(tbb)

            Bufp = 0
Loop_6:
            tb1 = getrec(i)
            If tb1 = "" And i = 1 Then GoTo Loop_6_End
            tb1 = Trim(tb1)
            If tb1 = "" Then GoTo Loop_6
            FNOT_NAME = ""
            tb8 = ""
            ' Only the first space splits the line: the text before it must equal a ref1, and
            ' everything after it becomes KAIRO as is.
            St = InStr(1, tb1, " ")
            If St >= 2 Then
                FNOT_NAME = Strings.Left(tb1, St - 1)
                tb8 = Strings.Right(tb1, Len(tb1) - St)
                For cnt = 1 To Bcont
                    If FNOT_NAME = PKAIRO_T(cnt).ref1 Then
                        PKAIRO_T(cnt).KAIRO = tb8
                        GoTo Loop_6
                    End If
                Next cnt
            End If
            GoTo Loop_6
        End If
Loop_6_End:
        LV4_Disp()
        HFLG = 0


        Me.Size = New System.Drawing.Size(F4.Width + 8, F4.Height + 27)
        Opt3(99).Checked = True

        ' Under MENU_code 65 the file name comes from SimPin(0); when that is empty the form opens
        ' without showing F43.
        If FileLyoutModule.MENU_code = 65 Then
            If SimPin(0) <> "" Then
                LbFile3.Text = SimPin(0)
                Cmd6_MAIN(Cmd6(1))
            End If
            Exit Sub
        End If
        Cmd6_MAIN(Cmd6(1))
        Exit Sub
ERR_Renamed:
        ' Every error resumes with the next statement; only error 53 also clears Bufend so that
        ' the .SIM prefill is skipped.
        If Err().Number = 53 Then
            Bufend = 0
        End If
        Resume Next
    End Sub
    ''' <summary>
    ''' Rebuilds LV4 from rows 1 to Bcont with columns prt, ref1, KAIRO and ref2, then sorts once on
    ''' column 3 (the padded ref2 key). Sorting is reset to 0 afterwards so that later edits to the
    ''' list do not re-sort it.
    ''' </summary>
    Private Sub LV4_Disp()
        Dim tb1 As String
        Dim BCNT, i As Short
        LV4.Items.Clear()
        LV4.Sorting = 0
        BCNT = Bcont
        If BCNT = 0 Then Exit Sub


        For i = 1 To BCNT
            tb1 = PKAIRO_T(i).prt
            ITEMX2 = LV4.Items.Add(tb1)
            If ITEMX2.SubItems.Count > 1 Then
                ITEMX2.SubItems.Item(1).Text = PKAIRO_T(i).ref1
            Else
                ITEMX2.SubItems.Insert(1, New ListViewItem.ListViewSubItem(Nothing, PKAIRO_T(i).ref1))
            End If
            If ITEMX2.SubItems.Count > 2 Then
                ITEMX2.SubItems.Item(2).Text = PKAIRO_T(i).KAIRO
            Else
                ITEMX2.SubItems.Insert(2, New ListViewItem.ListViewSubItem(Nothing, PKAIRO_T(i).KAIRO))
            End If
            If ITEMX2.SubItems.Count > 3 Then
                ITEMX2.SubItems.Item(3).Text = PKAIRO_T(i).ref2
            Else
                ITEMX2.SubItems.Insert(3, New ListViewItem.ListViewSubItem(Nothing, PKAIRO_T(i).ref2))
            End If
        Next i
        LV4.ListViewItemSorter = New UpgradeUtility.ListViewItemComparer(3)
        'リストビューの並べ替えを指定
        LV4.Sorting = System.Windows.Forms.SortOrder.Ascending '昇順
        'ソートの実行
        LV4.Sort()
        LV4.Sorting = 0


    End Sub

    Private Sub SetBfix(ByVal index As Integer, ByVal fromData As BFIndex)
        ActiveBoardFile.Bfix.SetAt(index, fromData)
    End Sub


    ''' <summary>
    ''' Returns the next line from buf starting at Bufp and advances Bufp past it. CR and LF both
    ''' end a line, and any run of them before text is skipped, so blank lines are never returned; e
    ''' is 1 once the end of buf is reached. For example, the bytes A CR LF CR LF B give "A" with e
    ''' = 0, then "B" with e = 1, then "" with e = 1. Callers therefore stop only on an empty result
    ''' with e = 1, so that a last line without a newline is still parsed.
    ''' </summary>
    Function getrec(ByRef e As Short, Optional ByVal tb As Integer = 0) As String
        Dim c As Byte
        On Error GoTo ERR_Renamed
        getrec = ""
        e = 0
Read1:
        If Bufp >= Bufend Then
            e = 1
            Exit Function
        End If

        c = buf(Bufp)
        Bufp = Bufp + 1

        If c = 10 Or c = 13 Then
            If getrec = "" Then GoTo Read1
            Exit Function
        End If

        ' By default tabs become spaces so that the space-splitting parsers handle tab-separated
        ' files; a nonzero tb keeps them for Buhin_ORCAD.
        If tb = 0 And c = 9 Then c = 32

        ' Each byte becomes one character through Chr, so the line is built byte by byte with no
        ' decoding of multi-byte text.
        getrec = getrec & Chr(c)
        GoTo Read1

ERR_Renamed:
        Resume Next
    End Function

    ''' <summary>
    ''' Splits the trimmed text into MOJI, the part before the trailing run of digits, and num, that
    ''' run. It returns MOJI and num joined with spaces to a total width of Slen, which gives refs a
    ''' fixed-width sort key. For example "C10" with width 15 gives MOJI "C", num "10" and "C", then
    ''' 12 spaces, then "10". Text with no trailing digits, longer than Slen, or filling Slen
    ''' exactly is returned unchanged.
    ''' </summary>
    Public Function MojiSepN(ByRef st As String, ByRef Slen As Short, ByRef MOJI As String, ByRef num As String) As String
        Dim i, Si, cnt, F_KETU As Short
        Dim st_l As String

        On Error GoTo ERR_Renamed
        MojiSepN = st
        st_l = Trim(st)
        Si = Len(st_l)
        ' Empty text or a non-positive width returns st with both outputs empty.
        If Si = 0 Or Slen <= 0 Then
            MOJI = ""
            num = ""
            Exit Function
        End If

        ' Text longer than the width cannot be padded, so the whole text goes to MOJI and st comes
        ' back unchanged.
        If Si > Slen Then
            MOJI = st_l
            num = ""
            Exit Function
        End If
        F_KETU = 0
        ' Walks back from the last character while characters fall between "0" and "9"; cnt ends
        ' at the first digit of the trailing run.
        For i = Si To 1 Step -1
            If Mid(st_l, i, 1) > "/" And Mid(st_l, i, 1) < ":" Then
                F_KETU = 1
                cnt = i
            Else

                Exit For
            End If
        Next i


        If F_KETU = 1 Then
            ' All digits: the whole text is num, right-aligned in the width; Si <= Slen here, so
            ' the space count is never negative.
            If cnt = 1 Then
                num = st_l
                MOJI = ""
                MojiSepN = Space(Slen - Len(num)) + st_l
                Exit Function
            End If
            MOJI = Strings.Left(st_l, cnt - 1)
            num = Strings.Right(st_l, Si - cnt + 1)
            ' When prefix and number already fill the width, no padding is possible, so st is
            ' returned as is.
            If Slen <= Len(num) + Len(MOJI) Then Exit Function
            MojiSepN = MOJI & Space(Slen - Len(MOJI) - Len(num)) & num
            Exit Function

        End If

        MOJI = st_l
        num = ""
        Exit Function
ERR_Renamed:
        ' Only an overflow error (number 6) resets the outputs to the whole text and no digits;
        ' any other error returns whatever was set before it.
        If Err().Number = 6 Then
            MOJI = st_l
            num = ""
        End If
        Exit Function
    End Function

    ''' <summary>
    ''' Gives each named reference its own part index entry that carries the schematic name. It then
    ''' updates the .MNT parts table and saves through PCB_SAVE. It runs only from Cmd6 case 2
    ''' under MENU_code 115.
    ''' </summary>
    Private Sub Pname_Change()
        Dim ixp As Integer
        Dim i, cnt, cnt1, tfi As Short
        Dim ixold, sp, ep, pp As Integer
        Dim ixnew As Integer
        ' Maps each pair of old index and new name to the index created for it, so refs that
        ' shared an index and got the same name keep sharing one. For example, R1 and R2 at index
        ' 7 both named "ABC" share one new entry, while R3 at index 7 named "XYZ" gets another.
        Dim ixji() As IX_tbl '旧、新インデックス対応テーブル
        Dim ixi As Integer
        Dim kairo_prt As String
        Dim ix_cnt As Short
        Dim pcol As New FileAccessor
        Dim cBf As BFIndex
        Dim tb1 As String

        On Error GoTo JERR

        If Bcont = 0 Then Exit Sub

        ix_cnt = 0
        ReDim ixji(ix_cnt)

        ' Entry 0 of BF_IX acts as the allocator: each new entry takes index BF_IX(0).SP(0) and
        ' its data starts at BF_IX(0).EP(0). Room is reserved ahead of time, 100 index slots and
        ' 3000 data records at a time.
        ixnew = BF_IX(0).SP(0) + 100
        ActiveBoardFile.Bfix.ReDimDatas(True, ixnew)
        ep = BF_IX(0).EP(0) + 3000
        ActiveBoardFile.Bfdt.ReDimDatas(True, ep)
        For tfi = 270 To 271
            Select Case TF_IX(tfi).flg
                Case Is <> 0
                    sp = TF_IX(tfi).SP
                    Do While sp < TF_IX(tfi).EP
                        Select Case TF_DT(sp).flg
                            Case Is <> 0
                                ' Same skip rule as in Load: an IID 9 record points through R(0)
                                ' to where the walk continues.
                                If TF_DT(sp).IID = 9 Then
                                    sp = TF_DT(sp).R(0)
                                    Continue Do
                                End If

                                ixold = TF_DT(sp).R(7)
                                GETFIELD_TFDT(TF_DT(sp), WW1(0))
                                tb1 = BtoS(WW1(0).c, 15)
                                If Strings.Left(tb1, 1) = "#" Then GoTo Next_EP
                                For cnt = 1 To Bcont
                                    If tb1 = PKAIRO_T(cnt).ref1 Then
                                        ' Rows with no name keep their old index, and so do
                                        ' records whose text matches no row.
                                        If PKAIRO_T(cnt).KAIRO = "" Then
                                            GoTo Next_EP
                                        End If
                                        kairo_prt = PKAIRO_T(cnt).KAIRO
                                        For cnt1 = 1 To ix_cnt
                                            ' A pair seen before only needs the record's R(7)
                                            ' pointed at the entry already made; no new data is
                                            ' copied.
                                            If kairo_prt = ixji(cnt1).KAIRO And ixold = ixji(cnt1).IXold Then
                                                ActiveBoardFile.Tfdt.SetR(sp, 7, ixji(cnt1).IXnew)
                                                GoTo Next_EP
                                            End If
                                        Next cnt1
                                        GoTo On_1
                                    End If
                                Next cnt
                                GoTo Next_EP
On_1:
                                ix_cnt = ix_cnt + 1
                                ReDim Preserve ixji(ix_cnt)
                                ixji(ix_cnt).IXold = ixold
                                ixji(ix_cnt).KAIRO = kairo_prt
                                ixi = BF_IX(0).SP(0)
                                ' R(7) of the record now points at the new entry; the old entry
                                ' stays as it was for the records that were not renamed.
                                ActiveBoardFile.Tfdt.SetR(sp, 7, ixi)
                                ixji(ix_cnt).IXnew = ixi

                                ' The check runs before the entry is written, so SetBfix and SetAt
                                ' below always land inside the reserved range.
                                If ixi > ixnew Then
                                    ixnew = ixnew + 100
                                    ActiveBoardFile.Bfix.ReDimDatas(True, ixnew)
                                End If

                                ' The new entry starts as a copy of the old one; only its name is
                                ' then replaced with the row's KAIRO.
                                cBf = BF_IX(ixold)
                                SetBfix(ixi, cBf)

                                FILE_LYOUT.BFIX = BF_IX(ixi)
                                FILE_LYOUT.BFIX.B_NM_String = kairo_prt
                                ActiveBoardFile.Bfix.SetAt(ixi, FILE_LYOUT.BFIX)

                                ixp = BF_IX(0).EP(0)
                                ' For each of the two data lists of the old entry, copies the live
                                ' records (flg not 0) to the end of Bfdt and points the new
                                ' entry's SP and EP at the copy. Records with flg 0 are dropped,
                                ' and an empty list gets -1 for both ends.
                                For i = 0 To 1
                                    If BF_IX(ixold).SP(i) = BF_IX(ixold).EP(i) Then
                                        ActiveBoardFile.Bfix.SetSP(ixi, i, -1)
                                        ActiveBoardFile.Bfix.SetEP(ixi, i, -1)
                                    Else
                                        ActiveBoardFile.Bfix.SetSP(ixi, i, ixp)
                                        pp = BF_IX(ixold).SP(i)
                                        Do While pp < BF_IX(ixold).EP(i)
                                            Select Case BTF_DT(pp).flg
                                                Case Is <> 0
                                                    ' The store is grown before SetAt whenever the write
                                                    ' position passes the reserved end.
                                                    If ixp > ep Then
                                                        ep = ep + 3000
                                                        ActiveBoardFile.Bfdt.ReDimDatas(True, ep)
                                                    End If
                                                    BoadFileModule.TFDT = BTF_DT(pp)
                                                    ActiveBoardFile.Bfdt.SetAt(ixp, BoadFileModule.TFDT)
                                                    ixp = ixp + 1
                                            End Select
                                            pp = pp + 1
                                        Loop
                                        ActiveBoardFile.Bfix.SetEP(ixi, i, ixp)
                                    End If
                                Next i
                                ' Moves the allocator on after each new entry: one more index, and
                                ' the data end moved past the records just copied.
                                ActiveBoardFile.Bfix.SetSP(0, 0, BF_IX(0).SP(0) + 1)
                                ActiveBoardFile.Bfix.SetEP(0, 0, ixp)
                        End Select
Next_EP:
                        sp = sp + 1
                    Loop
            End Select
        Next tfi
        tb1 = ChangeExtention(B_FILE_NAME, "MNT")
        ' When the .MNT file holds more than one record, PcolTbl is renamed in place and written
        ' back whole. Each entry whose pnm equals some row's prt takes that row's KAIRO; the
        ' search stops at the first prt match even when its KAIRO is empty.
        If GetFileSize(tb1, -1) > Len(PcolTbl(0)) Then
            FileDelete(tb1)
            ix_cnt = PcolTbl(0).col
            PcolTbl(0).PSYU = 1
            For cnt1 = 1 To ix_cnt
                tb1 = Trim(PcolTbl(cnt1).pnm)

                For cnt = 1 To Bcont
                    If tb1 = PKAIRO_T(cnt).prt Then
                        If PKAIRO_T(cnt).KAIRO <> "" Then
                            PcolTbl(cnt1).pnm = PKAIRO_T(cnt).KAIRO
                            Exit For
                        Else
                            Exit For
                        End If
                    End If
                Next cnt

            Next cnt1
            tb1 = ChangeExtention(B_FILE_NAME, "MNT")
            pcol.Open(tb1)
            ' Records 0 to col go to positions 1 to col + 1, so the header record in slot 0 is
            ' written first.
            For cnt1 = 0 To ix_cnt
                pcol.PutData(PcolTbl(cnt1), cnt1 + 1)
            Next
            pcol.Close()

        Else
            Call MAKE_PartS_COL(0)   '再リファレンスの為の部品表作成
        End If
        ' Saving runs on both paths, after the .MNT table has been rewritten or rebuilt.
        Call PCB_SAVE(1, B_FILE_NAME)
        Exit Sub
JERR:
        If Erl() = 53 Then
            Bufend = 0
            Resume Next
        End If
        MsgBox(ErrorToString(), , "Pname_Change ERROR")
        Resume Next
    End Sub


    ''' <summary>
    ''' Sets LbFile3 to the chosen file and shows the full path as its tooltip; a cancelled dialog
    ''' leaves FileName empty and changes nothing.
    ''' </summary>
    Private Sub LbFile3_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles LbFile3.Click
        Dim cdl As New DialogUtility.OpenFileDialogEX
        Dim tbb As String

        cdl.Filter = ResourcesGetFilter(8427)
        cdl.InitialDirectory = NET_DIR
        cdl.FileName = ""
        cdl.CheckFileExists = True
        cdl.CheckPathExists = True
        cdl.ReadOnlyChecked = True
        cdl.Title = ResourcesGetString(6378)
        cdl.ShowDialog()
        If cdl.FileName = "" Then Exit Sub

        tbb = Trim(cdl.FileName)
        LbFile3.Text = tbb
        ToolTip1.SetToolTip(LbFile3, tbb)

    End Sub

    ''' <summary>
    ''' With exactly one row selected, copies its column 2 text into Txt2 so it can be edited and
    ''' reapplied with Cmd7. With several rows selected it returns at once, and an empty name leaves
    ''' Txt2 unchanged.
    ''' </summary>
    Private Sub LV4_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles LV4.Click
        Dim i, j As Short
        Dim tb1 As String

        j = 0
        For i = 0 To LV4.Items.Count - 1
            If LV4.Items.Item(i).Selected = True Then
                j = j + 1
                If j > 1 Then
                    Exit Sub
                End If
            End If
        Next i

        For i = 0 To LV4.Items.Count - 1
            If LV4.Items.Item(i).Selected = True Then
                ITEMX2 = LV4.Items.Item(i)
                tb1 = Trim(ITEMX2.SubItems.Item(2).Text)
                If tb1 = "" Then Exit For
                Txt2.Text = tb1
                Exit For

            End If
        Next i
    End Sub

    ''' <summary>
    ''' Replaces every typed character with code 0 and marks the key handled, so no keystroke
    ''' reaches the list.
    ''' </summary>
    Private Sub LV4_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles LV4.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        KeyAscii = 0
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If

    End Sub

    Private Sub Txt2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Txt2.Click

        Txt2.SelectionStart = 0
        Txt2.SelectionLength = Len(Txt2.Text)
    End Sub

    ''' <summary>
    ''' Codes 8 and 16 pass unchanged. Enter is swallowed and moves focus to Cmd7. Control
    ''' characters, space, comma and any code above 126 are dropped, so a typed name is a single
    ''' token of printable ASCII without commas.
    ''' </summary>
    Private Sub Txt2_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Txt2.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        If KeyAscii = 8 Or KeyAscii = 16 Then

        ElseIf KeyAscii = 13 Then '^M RET の文字コードは 13

            KeyAscii = 0

            Cmd7.Focus()
        ElseIf KeyAscii < 33 Or KeyAscii = 44 Or KeyAscii > 126 Then

            KeyAscii = 0

        End If
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' One entry of the ixji lookup in Pname_Change: IXold and KAIRO form the key and IXnew is the
    ''' entry created for it; prt is not set there.
    ''' </summary>
    Private Structure IX_tbl
        Dim prt As String
        Dim IXold As Integer
        Dim KAIRO As String
        Dim IXnew As Integer
    End Structure
    Private Structure PrtPrt_Table
        Dim prt As String
        Dim prtPC As String
    End Structure

End Class
