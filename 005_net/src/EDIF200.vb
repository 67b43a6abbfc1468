' Reads an EDIF 2 0 0 netlist record by record and rewrites each connection as one plain line of
' net name, reference and pin, under a fixed header line. Everything before the first net line is
' skipped. After that, each net line sets the current net name, and each portRef line under it
' yields one output line. Unreadable lines and names that contain spaces are logged to the error
' writer with a running count of non-empty lines and the raw text, and a heading goes out before
' the first such entry. The class also sets its format name and index and supplies a sample of the
' accepted input.
Imports DataSetLibrary
Imports Common
Imports Common.GLOBALS

Public Class EDIF200
    Inherits _Format

    '入力用
    Public Overrides Function Convert() As Boolean
        ' Any runtime error in the string slicing below jumps to Err_Renamed, which reports it and
        ' leaves the function.
        On Error GoTo Err_Renamed
        Dim Buf As String = String.Empty
        Dim j, pp As Short
        Dim ret As Short
        Dim Inbuf As String
        ' Counts only non-empty lines; this count is the position quoted in every error entry.
        Dim total As Integer = 0
        Dim INBUFW As String
        ConvertData = 0
        ConvertErr = 0
        Dim ref_Renamed, v_ref, pin_Renamed As String
        Dim net_Renamed As String = ""
        ' Set when a net line cannot be read, so that the portRefs under it are ignored until the
        ' next net line.
        Dim net_Skip As Boolean = False
        'フォーマットは半角英数
        Buf = "CADNES,EDIF200 netlist"
        ConvertOut.WriteLine(Buf)
        ' Skips all header and part data up to the first line starting with "(net" in any case. A
        ' nonzero ret here shows a message box, while later in the function it ends the conversion
        ' without one.
        Do
            Inbuf = Inputs.GetRecode(ret)
            If ret <> 0 Then
                MsgBox(UpgradeUtility.ResourcesGetString(2336), MsgBoxStyle.OkOnly, UpgradeUtility.ResourcesGetString(1562))
                Exit Function
            End If
            INBUFW = Inbuf
            Inbuf = NetDef.Tabsp(Inbuf)
            If Inbuf <> "" Then
                total = total + 1
                If Inbuf.ToLower Like "(net*" Then Exit Do
            End If
        Loop

Net_Chk:
        net_Skip = False
        ' A line shorter than 6 characters cannot hold "(net" plus a name.
        If Len(Inbuf) < 6 Then GoTo Net_Err
        ' Drops the leading "(net", leaving the name or a (name ...) or (rename ...) form.
        Inbuf = Microsoft.VisualBasic.Right(Inbuf, Len(Inbuf) - 4)
        net_Renamed = Trim(Inbuf)
        ' For example, "(net (name VCC)" becomes "(name VCC)". Dropping 5 characters and trimming
        ' gives "VCC)", and dropping the last character gives "VCC".
        If net_Renamed.ToLower Like "(name*" Then
            net_Renamed = Trim(Microsoft.VisualBasic.Right(net_Renamed, Len(net_Renamed) - 5))
            net_Renamed = Trim(Microsoft.VisualBasic.Left(net_Renamed, Len(net_Renamed) - 1))
        ElseIf net_Renamed.ToLower Like "(rename*" Then
            ' For a quoted rename the name after the first quote is kept. For example, (rename N_1
            ' "N-1") yields N-1) after the quote, and dropping 2 characters gives N-1.
            j = InStr(net_Renamed, """")
            If j > 0 Then
                net_Renamed = Trim(Microsoft.VisualBasic.Right(net_Renamed, Len(net_Renamed) - j))
                net_Renamed = Microsoft.VisualBasic.Left(net_Renamed, Len(net_Renamed) - 2)
            Else
                ' Without a quote, "(rename" and the final character are cut off instead.
                net_Renamed = Trim(Microsoft.VisualBasic.Right(net_Renamed, Len(net_Renamed) - 7))
                net_Renamed = Microsoft.VisualBasic.Left(net_Renamed, Len(net_Renamed) - 1)
            End If
        End If
        ' A net name with a space is still used for output but is logged as a warning.
        If InStr(net_Renamed, " ") > 0 Then
            Buf = UpgradeUtility.ResourcesGetString(8474) & " " & Str(total) & "<-->" & INBUFW
            ' The heading with the input file name and date is written only before the first error
            ' entry.
            If ConvertErr = 0 Then
                ConvertEOut.WriteLine(UpgradeUtility.ResourcesGetString(1571) & INFNAME & "]  " & NetDef.SetDate())
                ConvertEOut.WriteLine(UpgradeUtility.ResourcesGetString(2395) & "EDIF2000")
                ConvertEOut.WriteLine(" ")
            End If
            ConvertEOut.WriteLine(Buf)
            ConvertErr = ConvertErr + 1
        End If

Next_Line:
        Inbuf = Inputs.GetRecode(ret)
        If ret <> 0 Then Exit Function
        INBUFW = Inbuf
        Inbuf = NetDef.Tabsp(Inbuf)
        ' Blank lines are neither counted nor parsed.
        If Inbuf = "" Then GoTo Next_Line
        total = total + 1
        If Inbuf.ToLower Like "(net*" Then GoTo Net_Chk
        ' Lines under a net line that could not be read are skipped until the next net.
        If net_Skip Then GoTo Next_Line
        ' A bare "(joined" line carries no pin. When a portRef follows on the same line, "(joined"
        ' is stripped so the rest is tested.
        If Inbuf.ToLower = "(joined" Then GoTo Next_Line
        If Len(Inbuf) > 8 And Inbuf.ToLower Like "(joined*" Then Inbuf = Trim(Microsoft.VisualBasic.Right(Inbuf, Len(Inbuf) - 7))
        ' Every other line under a net is ignored.
        If Not Inbuf.ToLower Like "(portref*" Then GoTo Next_Line
        If Len(Inbuf) < 10 Then GoTo ERR_
        ' For example, "(portRef 3 (instanceRef SW1))" becomes "3 (instanceRef SW1))" and pp is 3,
        ' giving pin "3".
        Inbuf = Microsoft.VisualBasic.Right(Inbuf, Len(Inbuf) - 9)
        pp = InStr(Inbuf, "(")
        ' With no "(" on the line, the line is skipped silently, while a "(" in first place means
        ' an empty pin and is an error.
        If pp < 1 Then GoTo Next_Line
        If pp <= 1 Then GoTo ERR_
        pin_Renamed = Trim(Microsoft.VisualBasic.Left(Inbuf, pp - 1))
        If Len(Inbuf) = pp Then GoTo ERR_
        ' Strips a leading "&" from the pin, so "&12" becomes "12", but a lone "&" is kept.
        If Microsoft.VisualBasic.Left(pin_Renamed, 1) = "&" And Len(pin_Renamed) > 1 Then pin_Renamed = Microsoft.VisualBasic.Right(pin_Renamed, Len(pin_Renamed) - 1)
        Inbuf = Microsoft.VisualBasic.Right(Inbuf, Len(Inbuf) - pp)
        Inbuf = Trim(Inbuf)
        ' In the viewRef/cellRef form, the reference is taken from the cellRef name.
        If Inbuf.ToLower Like "viewref*" Then
            Inbuf = Microsoft.VisualBasic.Right(Inbuf, Len(Inbuf) - 7)
            pp = InStr(Inbuf, "(")
            If pp > 0 Then
                Inbuf = Microsoft.VisualBasic.Right(Inbuf, Len(Inbuf) - pp)
                If Inbuf.ToLower Like "cellref*" Then
                    Inbuf = Trim(Microsoft.VisualBasic.Right(Inbuf, Len(Inbuf) - 7))
                    GoTo Cell_Chk
                End If
            End If
        End If
        ' Continuing the example, dropping "instanceRef" from "instanceRef SW1))" leaves " SW1))",
        ' and the text before the first ")" trims to "SW1".
        If Not Inbuf.ToLower Like "instanceref*" Then GoTo ERR_
        If Len(Inbuf) < 13 Then GoTo ERR_
        Inbuf = Microsoft.VisualBasic.Right(Inbuf, Len(Inbuf) - 11)
Cell_Chk:
        pp = InStr(Inbuf, ")")
        If pp < 1 Then GoTo ERR_
        ref_Renamed = Trim(Microsoft.VisualBasic.Left(Inbuf, pp - 1))
        If ref_Renamed = "" Then GoTo ERR_
        ' The example line is written as "N1108317 SW1 3" under net N1108317.
        v_ref = net_Renamed & " " & ref_Renamed & " " & pin_Renamed
        ConvertOut.WriteLine(v_ref)
        ConvertData = ConvertData + 1
        ' A reference or pin that contains a space has already been written out, and is reported
        ' as a warning as well.
        If InStr(ref_Renamed, " ") > 0 Then
            Buf = UpgradeUtility.ResourcesGetString(8475) & " " & Str(total) & "<-->" & INBUFW & vbCr & " REF= " & ref_Renamed
            GoTo OutF
        End If
        If InStr(pin_Renamed, " ") <= 0 Then GoTo Next_Line
        Buf = UpgradeUtility.ResourcesGetString(8476) & " " & Str(total) & "<-->" & INBUFW & vbCr & " REF = " & ref_Renamed & " PIN = (" & pin_Renamed & ")"
        GoTo OutF

Net_Err:
        ' Net_Err, Add_Line and OutF share the error output. Each entry is the message and count,
        ' then "<-->" and the raw line, and control then returns to reading.
        net_Skip = True
        Buf = UpgradeUtility.ResourcesGetString(11117) & " " & Str(total)
Add_Line:
        Buf = Buf & "<-->" & INBUFW
OutF:
        If ConvertErr = 0 Then
            ConvertEOut.WriteLine(UpgradeUtility.ResourcesGetString(1571) & INFNAME & "]  " & NetDef.SetDate())
            ConvertEOut.WriteLine(UpgradeUtility.ResourcesGetString(2395) & "EDIF2000")
            ConvertEOut.WriteLine(" ")
        End If
        ConvertEOut.WriteLine(Buf)
        ConvertErr = ConvertErr + 1
        GoTo Next_Line

' A malformed portRef is logged, but the current net stays active.
ERR_:
        Buf = UpgradeUtility.ResourcesGetString(11118) & " " & Str(total)
        GoTo Add_Line

' The cursor is reset before the message box so that any wait cursor does not remain.
Err_Renamed:
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        Buf = "Net Input of EDIF200 format " & ErrorToString()
        MsgBox(Buf, , UpgradeUtility.ResourcesGetString(1562))
        Exit Function

    End Function

    Public Overrides Sub Initialize()
        ' Gives this converter its display name and its index among the formats.
        FormatName = "EDIF200"
        FormatIndex = 31
    End Sub


    Public Overrides Function PutDatas(data As List(Of PINLIST)) As Boolean
        ' Returning Nothing from a Boolean function yields False.
        Return Nothing
    End Function

    Public Overrides Function Sample() As List(Of String)
        ' Builds the help text: the title, an annotated template with placeholder names, and then
        ' a concrete netlist.
        Dim dat As New List(Of String)
        dat.Add(Title)
        dat.Add("")
        dat.Add("")
        dat.Add(Space(10) & "(edif SCHEMATIC1")
        dat.Add(Space(10) & " (edifVersion 2 0 0)")
        dat.Add(Space(10) & " (edifLevel 0)")
        dat.Add(Space(10) & " (keywordMap (keywordLevel 0))")
        dat.Add(Space(10) & " (status")
        dat.Add(Space(10) & "  (written")
        dat.Add(Space(10) & "   (timeStamp 2002 02 13 05 22 11)")
        dat.Add(Space(10) & "     (instance U12")
        dat.Add(Space(10) & "      (viewRef NetlistView")
        dat.Add(Space(10) & "       (cellRef RTCMINUS4573SB_1")
        dat.Add(Space(10) & "        (libraryRef OrCAD_LIB))))")
        ' The two Japanese notes in the template state that data before the first net and after
        ' the last net is skipped, which matches how Convert reads.
        dat.Add(Space(10) & "ここまでの管理情報、部品情報は読み飛ばしします。")
        dat.Add(Space(10) & "     (net 信号名")
        dat.Add(Space(10) & "      (joined")
        dat.Add(Space(10) & "       (portRef 端子番号 (instanceRef 参照名))")
        dat.Add(Space(10) & "       (portRef 端子番号 (instanceRef 参照名))")
        dat.Add(Space(10) & "       (portRef 端子番号 (instanceRef 参照名))")
        dat.Add(Space(10) & "               ・")
        dat.Add(Space(10) & "               ・")
        dat.Add(Space(10) & "               ・")
        dat.Add(Space(10) & "     (net 信号名")
        dat.Add(Space(10) & "      (joined")
        dat.Add(Space(10) & "       (portRef 端子番号 (instanceRef 参照名))")
        dat.Add(Space(10) & "       (portRef 端子番号 (instanceRef 参照名))")
        dat.Add(Space(10) & "       (portRef 端子番号 (instanceRef 参照名))))))))")
        dat.Add(Space(10) & "以降のデータは読み飛ばしします。")
        dat.Add(Space(10) & " (design SCHEMATIC1")
        dat.Add(Space(10) & "  (cellRef SCHEMATIC1")
        dat.Add(Space(10) & "   (libraryRef MAIN_LIB))))")
        dat.Add(Space(10) & " ")
        dat.Add(Space(10) & " ")
        dat.Add(Space(10) & " ")
        ' Read by Convert, this block would give "N1108317 SW1 3", "N1108317 D4 ANODE", "IORDY U1
        ' 62", "IORDY RA101 8" and "IORDY U101 17".
        dat.Add(Space(10) & "(edif SCHEMATIC1")
        dat.Add(Space(10) & " (edifVersion 2 0 0)")
        dat.Add(Space(10) & " (edifLevel 0)")
        dat.Add(Space(10) & " (keywordMap (keywordLevel 0))")
        dat.Add(Space(10) & " (status")
        dat.Add(Space(10) & "  (written")
        dat.Add(Space(10) & "   (timeStamp 2002 02 13 05 22 11)")
        dat.Add(Space(10) & "     (instance U12")
        dat.Add(Space(10) & "      (viewRef NetlistView")
        dat.Add(Space(10) & "       (cellRef RTCMINUS4573SB_1")
        dat.Add(Space(10) & "        (libraryRef OrCAD_LIB))))")
        dat.Add(Space(10) & "     (net N1108317")
        dat.Add(Space(10) & "      (joined")
        dat.Add(Space(10) & "       (portRef 3 (instanceRef SW1))")
        dat.Add(Space(10) & "       (portRef ANODE (instanceRef D4))))")
        dat.Add(Space(10) & "     (net IORDY")
        dat.Add(Space(10) & "      (joined")
        dat.Add(Space(10) & "       (portRef 62 (instanceRef U1))")
        dat.Add(Space(10) & "       (portRef 8 (instanceRef RA101))")
        dat.Add(Space(10) & "       (portRef 17 (instanceRef U101))))))))")
        dat.Add(Space(10) & " (design SCHEMATIC1")
        dat.Add(Space(10) & "  (cellRef SCHEMATIC1")
        dat.Add(Space(10) & "   (libraryRef MAIN_LIB))))")
        Return dat
    End Function
End Class
