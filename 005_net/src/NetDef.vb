' Shared state and helper routines for the net editor. Module-level arrays hold the editable net
' rows (ONet), the rows shown on screen (TNet), a save buffer (NetT) and the per-signal color
' table (NetCol). Counters such as Dcnt, Coln and ColEnd go with them, and the routines here read
' and update them in place. Adisp paints a window of TNet rows into the netmain labels. DiskSave
' checks ONet, compacts it into NetT through TcopyN, writes the net and color files, and rebuilds
' NetCol in net order. Name helpers make trailing numbers compare by value, and Sigcheck uses
' Sigcnv to report input signals that become equal after that step.
Imports System.IO
Imports Common
Imports Common.FileUtility
Imports Common.PathUtility
Imports Common.UpgradeUtility
Imports Common.ReDim_UTILITY
Imports Common.NETPARA_MODULE
Imports Common.NETCOLOR_MODULE
Imports Common.Admin_F_MODULE

Module NetDef
    Public Npara As Net_Para
    Public Hcnt As Short
    Public DPath As String
    Public NPath As String
    ''' <summary>
    ''' Scratch buffer for saving. TcopyN fills rows 1..Dcnt and a header in slot 0 (X = row count).
    ''' DiskSave writes it out and then shrinks it back to a single element.
    ''' </summary>
    Public NetT() As NETPARA
    ''' <summary>
    ''' Editable net rows, used from index 1 to Dcnt. TcopyN can overwrite a row's SIG with "%dell"
    ''' while DiskSave runs.
    ''' </summary>
    Public ONet() As TNETPARA
    ''' <summary>
    ''' Rows drawn by Adisp. Indexes Bufp through Tend are shown; indexes past Tend give blank rows.
    ''' </summary>
    Public TNet() As TNETPARA
    ''' <summary>
    ''' Signal color table. Entries run from 1 to Coln-1, and Coln is the next free slot. ColEnd is
    ''' the allocated limit that AddNetColor grows by Msize. DiskSave stores the entry count in slot
    ''' 0's col before saving.
    ''' </summary>
    Public NetCol() As NETCOLOR
    Public Ptbl() As Integer
    ''' <summary>
    ''' del(0)..del(1) is the inclusive row range that Adisp highlights in the number column while
    ''' Delf is nonzero.
    ''' </summary>
    Public del(1) As Integer, Dcnt As Integer
    Public Dcnt_SV As Integer, Bufend As Integer, Tend As Integer, Bufp As Integer
    Public Sig_Len(2) As Short, Msize As Short, Hflg As Byte
    Public kflg As Byte, Disp As Byte, Coln As Short, ColEnd As Short
    Public Delf As Byte, ExpEdt As Short
    Public Const MAX As Short = 1700
    Public tp As Short, flg As Short, Mojis As Short, Out_FLG As Byte
    Public INFNAME As String, OUTFNAME As String, LISTNAME As String
    Public Outnm As String, Tmp As String, Cnv As String, Fnm As String
    Public Autoflg As Byte
    Public CSYS As Admin_F
    Public Const PIN_MAX As Short = 32760
    Public PINW As PINLIST
    Public buf_st As String
    ''' <summary>
    ''' Scratch list for Sigcheck. It holds each distinct signal name with its Sigcnv form and is
    ''' cleared on every exit path.
    ''' </summary>
    Public pin As New List(Of PINLIST)
    Public Sortf As Byte
    Public B_Name As String
    Public Net_Name As String
    Public L_Model As Integer
    Public V(50) As Byte, G(50) As Byte

    Sub LoadNetColor(ByRef filename As String)
        ' Loads the saved color table straight into NetCol. Coln then takes the loaded length, so
        ' slot 0 as saved counts as one element.
        DirectCast(DataSetLibrary.DataSet.ActiveBoardFile().Netc, DataSetLibrary.FilePackage.NetcCollection).LoadWork(filename, NetCol)
        Coln = NetCol.GetLength(0)
        ' Reserves Msize spare slots past the loaded data, so AddNetColor does not have to resize
        ' on every append.
        ColEnd = Coln + Msize
        DoReDim(NetCol, ColEnd, True)
    End Sub

    Sub AddNetColor(ByVal col As Integer, ByRef name As String)
        ' The table grows only after Coln has passed ColEnd, and each growth step is Msize slots.
        If Coln > ColEnd Then
            ColEnd += Msize
            DoReDim(NetCol, ColEnd, True)
        End If
        NetCol(Coln).col = col
        NetCol(Coln).SIG = name
        Coln += 1
    End Sub

    Sub AddAllNetColor(ByVal col As Integer)
        Dim s As String = "", name As String
        Dim i As Integer, j As Integer, bflg As Boolean

        ' Skips a row whose trimmed name equals the previous row's name without rescanning NetCol.
        ' Only adjacent repeats are skipped this way; repeats that are further apart are caught by
        ' the scan below.
        For i = 1 To Dcnt
            name = Trim(ONet(i).SIG)
            If name <> s Then
                bflg = True : s = name
                ' The scan starts at 1 because slot 0 is the count header written by DiskSave.
                ' Names already in the table keep their existing color, and only missing names get
                ' col.
                For j = 1 To Coln - 1
                    If Trim(NetCol(j).SIG) = name Then
                        bflg = False : Exit For
                    End If
                Next j
                If bflg Then AddNetColor(col, name)
            End If
        Next i

    End Sub

    ''' <summary>
    ''' Right-aligns everything from the first digit onward into a 15-character space-padded field.
    ''' Example: "R12" puts 'R' at index 0; at '1', p becomes 15-(3-1)=13, so the result is "R",
    ''' twelve spaces, then "12".
    ''' </summary>
    Public Function Refcnv2(ByRef st As String) As String
        Dim p As Integer, a As Char, B() As Char
        Dim Bflg As Boolean

        If st.Length = 0 Then Return ""
        ' Strings of 15 or more characters, and strings with no digit at all, are returned
        ' unchanged.
        If st.Length > 14 Then Return st
        If st Like "*[0-9]*" = False Then Return st
        ' A string that starts with a digit is simply left-padded with spaces to width 15.
        If st Like "[0-9]*" Then Return New String(" ", 15 - st.Length) + st
        B = New String(" ", 15).ToArray()
        p = 0 : Bflg = False
        For Each a In st.ToArray()
            If CStr(a) Like "[0-9]" And Bflg = False Then
                ' Runs once, at the first digit. It jumps the write position so that the remaining
                ' characters end exactly at index 14. Any letters after that digit are shifted
                ' right along with it.
                p = 15 - (st.Length - p)
                Bflg = True
            End If
            B(p) = a
            p += 1
        Next

        Return New String(B)
    End Function

    ''' <summary>
    ''' Reads a net input file and lists signal pairs whose names differ but whose Sigcnv forms
    ''' match. Returns 1 (as Object) when at least one pair was written to Work.txt, otherwise 0.
    ''' </summary>
    Public Function Sigcheck(ByRef Fnm As String) As Object
        On Error GoTo L2
        Dim rf As ReportOut
        Dim rtn As Short = 0
        Dim temp, tmp2 As String
        Dim kk As Short
        Dim point As Short
        Dim sig As String

        ' An empty or missing file is refused before anything is opened.
        If GetFileSize(Fnm, -1) < 1 Then
            MsgBox(ResourcesGetString(2344), , ResourcesGetString(5970))
            GoTo FIN
        End If

        InputType = 1
        OpenInput(Fnm)

        Dim jj As Short = 0

        Cursor.Current = Cursors.WaitCursor

        kk = 0
        ' The first record is a header, and the file is accepted only when that header starts with
        ' "CADNES".
        temp = GetRecode(kk)
        If kk <> 0 Then
            Cursor.Current = Cursors.Default
            MsgBox(ResourcesGetString(2336), , ResourcesGetString(1562))
            GoTo FIN
        End If
        If Left(temp, 6) <> "CADNES" Then
            MsgBox(ResourcesGetString(4241), , ResourcesGetString(1562))
            GoTo FIN
        End If

        temp = PUT_DIR & "Work.txt"
        ' The report goes to Work.txt under PUT_DIR, with a title line, a line naming the file and
        ' date, and a blank line.
        rf = New ReportOut(temp, False)

        rf.WriteLine(Space(25) + ResourcesGetString(3155))
        rf.WriteLine(ResourcesGetString(15) & Fnm & "]  " & SetDate())
        rf.WriteLine(" ")

        pin.Clear()
        tmp2 = ""

        Do While True
            temp = GetRecode(kk)
            ' A nonzero kk from GetRecode ends the scan at L3. That path closes the report without
            ' showing the completion message.
            If kk <> 0 Then GoTo L3
            If Trim(temp) = "" Then
                Continue Do
            End If
            ' Tabs become spaces, so the first space separates the signal name from the rest of
            ' the record. A record with no space ends the loop, which then shows the completion
            ' message.
            temp = Tabsp(temp)
            If temp = "" Then
                Continue Do
            End If
            point = InStr(temp, " ")
            If point < 1 Then
                Exit Do
            End If
            sig = Left(temp, point - 1)
            ' Consecutive records for the same signal are skipped cheaply. The loop that follows
            ' catches names seen earlier in the file.
            If sig = tmp2 Then
                Continue Do
            End If
            tmp2 = sig

            ' jj always equals pin.Count, so this checks every name already stored for an exact
            ' trimmed match.
            For point = 0 To jj - 1
                If Trim(pin.Item(point).SIG) = sig Then
                    GoTo L1
                End If
            Next point
            ' A new name is stored together with its normalized form and then compared against the
            ' normalized forms of all earlier names. Example: "SIG1" and "SIG01" both become
            ' "SIG000000000001", so the report gets "SIG1 <---> SIG01".
            temp = Sigcnv(sig)
            pin.Add(New PINLIST(sig, temp, ""))
            jj += 1
            For point = 0 To jj - 2
                If Trim(pin.Item(point).REF) = temp Then
                    rf.WriteLine(Trim(pin.Item(point).SIG) + " <---> " + sig)
                    rtn = 1

                    GoTo L1
                End If
            Next point
L1:
        Loop

        MsgBox(ResourcesGetString(3158), , ResourcesGetString(1588))

L3:
        rf.Close() : rf.Dispose()

FIN:
        Cursor.Current = Cursors.Default
        Sigcheck = rtn
        pin.Clear()
        Exit Function
' On a run-time error the function returns whatever rtn holds at that moment and empties pin, just
' as the normal exit does.
L2:
        Cursor.Current = Cursors.Default
        Sigcheck = rtn
        pin.Clear()
        Exit Function

    End Function
    ''' <summary>
    ''' Splits a trimmed string into a leading text part and the run of digits at its end. Example:
    ''' "U12" gives moji "U" and num "12". An all-digit string goes wholly into num, a string with
    ''' no trailing digit goes wholly into moji, and strings longer than Mlen are not split.
    ''' </summary>
    Public Sub MojiSep(ByRef st As String, ByRef moji As String, ByRef num As String)
        ' ****************************
        '     文字列を文字部と数字部に分ける
        ' ****************************
        On Error GoTo L0
        Dim i, kk, Mlen, flg, p As Short
        Dim temp As String

        Mlen = 30    '検査長30

        temp = st.Trim()
        kk = Len(temp)

        If kk = 0 Then
            moji = ""
            num = ""
            Exit Sub
        ElseIf kk > Mlen Then
            moji = temp
            num = ""
            Exit Sub
        End If

        flg = 0
        ' Walks back from the last character and stops at the first non-digit. "/" and ":" are the
        ' ASCII neighbours of '0' and '9', so the test accepts exactly 0 to 9. p ends on the first
        ' digit of the trailing run.
        For i = kk To 1 Step -1
            If Mid(temp, i, 1) > "/" And Mid(temp, i, 1) < ":" Then   ' 0->9
                flg = 1 : p = i
            Else
                Exit For
            End If
        Next i
        If flg <> 0 Then
            If p = 1 Then
                num = temp : moji = ""
            Else
                moji = Left(temp, p - 1)
                num = Right(temp, kk - p + 1)
            End If
            Exit Sub
        End If

        moji = temp
        num = ""
        Exit Sub


L0:
        ' On error 6 the whole trimmed string is returned as moji. Other errors leave moji and num
        ' as they were.
        If Err.Number = 6 Then
            moji = temp
            num = ""
            Exit Sub
        Else
            Exit Sub
        End If
    End Sub
    ''' <summary>
    ''' Writes the character codes of the trimmed string into B, after zeroing B(0) to B(j-1). An
    ''' empty s only zeroes B(0) and leaves the rest of B untouched.
    ''' </summary>
    Sub StoB(ByRef s As String, ByRef B() As Byte, ByRef j As Short)
        ' *******************************
        '  文字列の０キャラクタ以降を０にパディング
        '   文字列の長さが１より下がバグ
        ' *******************************
        On Error GoTo L0
        Dim i, u, L As Short, st As String
        If s = "" Then
            B(0) = 0 : Exit Sub
        End If
        st = Trim(s)

        For i = 0 To j - 1
            B(i) = 0
        Next i

        u = Len(st)
        If u = 0 Then
            Exit Sub
        End If

        For i = 0 To u - 1
            B(i) = Asc(Mid$(st, i + 1, 1))
            ' A zero character code ends the copy. The positions after it keep the zeros written
            ' above.
            If B(i) = 0 Then Exit Sub
        Next i
        Exit Sub

L0:
        ' Error 9 (subscript out of range) occurs when the string is longer than B. The routine
        ' then exits quietly, leaving the characters that fit.
        If Err.Number = 9 Then
            Exit Sub
        Else
            MsgBox("StoB " & Err.Number & ": " & ErrorToString(), , ResourcesGetString(1562))
            Resume Next
        End If
    End Sub
    '
    '           KＳｔｏＢ
    Sub KStoB(ByRef s As String, ByRef B() As Byte, ByRef j As Short)
        ' *******************************
        '  文字列の０キャラクタ以降を０にパディング
        '   漢字－＞１／２コード
        ' *******************************
        On Error GoTo L0
        Dim i, u, L As Short, st As String

        st = Trim(s)

        For i = 0 To j - 1
            B(i) = 0
        Next i

        u = Len(st)
        If u = 0 Then
            Exit Sub
        End If

        For i = 0 To u - 1
            If Asc(Mid$(st, i + 1, 1)) < 0 Then
                B(i * 2) = AscB(MidB(st, i * 2 + 1, 1))
                B(i * 2 + 1) = AscB(MidB(st, i * 2 + 2, 1))
            Else
                B(i * 2) = Asc(Mid$(st, i + 1, 1))
            End If
        Next i

        Exit Sub

L0:
        ' Any error is reported and then the next statement runs, so later characters are still
        ' copied.
        MsgBox("KStoB " & Err.Number & ": " & ErrorToString(), , ResourcesGetString(1562))
        Resume Next
    End Sub
    '*********************************
    '   ネット情報より必要な情報だけコピー
    '*********************************
    Sub TcopyN(ByRef e As Short)
        On Error GoTo L0
        Dim i, j As Integer, flg As Byte

        If Dcnt = 0 Then Exit Sub
        flg = 2
        flg = 0 : e = 1 : j = 1
        For i = 1 To Dcnt
            ' Rows missing SIG, REF or Tan are not copied.
            If Trim(ONet(i).SIG) = "" Or Trim(ONet(i).REF) = "" Or Trim(ONet(i).Tan) = "" Then
                Continue For
            End If
            ' Rows with flg 2 are dropped, and their SIG in ONet is overwritten with "%dell".
            ' DiskSave's color rebuild later skips that marker.
            If ONet(i).flg = 2 Then ONet(i).SIG = "%dell" : Continue For
            If ONet(i).flg = 0 And flg = 2 Then
                If MsgBox(ResourcesGetString(5111), MsgBoxStyle.YesNo, ResourcesGetString(5359)) = MsgBoxResult.No Then
                    flg = 0
                Else
                    flg = 1
                End If
            End If
            If ONet(i).flg = 0 And flg = 1 Then
                ONet(i).SIG = "%dell" : Continue For
            End If
            If Trim(ONet(i).SIG) = "" And e = 1 Then
                e = 0
                If MsgBox(ResourcesGetString(3100) & Str(i) & ResourcesGetString(2974) + vbCrLf + ResourcesGetString(1472), MsgBoxStyle.YesNo, ResourcesGetString(5359)) = MsgBoxResult.No Then
                    Exit Sub
                End If
            End If
            If Trim(ONet(i).SIG) = "" And e = 0 Then Continue For
            ' Fields that are Nothing are turned into empty strings before they are copied into
            ' the string fields of NetT.
            If ONet(i).GRP = Nothing Then ONet(i).GRP = ""
            If ONet(i).SIG = Nothing Then ONet(i).SIG = ""
            If ONet(i).REF = Nothing Then ONet(i).REF = ""
            If ONet(i).Tan = Nothing Then ONet(i).Tan = ""
            If ONet(i).SATR = Nothing Then ONet(i).SATR = ""
            NetT(j).flg = ONet(i).flg
            NetT(j).IID = 6
            NetT(j).STYP = ONet(i).STYP
            NetT(j).SFLG = ONet(i).SFLG
            NetT(j).GRP_String = ONet(i).GRP
            NetT(j).clr = ONet(i).clr
            NetT(j).SIG_String = ONet(i).SIG
            NetT(j).ref_String = ONet(i).REF
            NetT(j).X = ONet(i).X
            NetT(j).Y = ONet(i).Y
            NetT(j).TSYU = ONet(i).TSYU
            NetT(j).MAXV = ONet(i).MAXV
            NetT(j).PR_TN = ONet(i).PR_TN
            NetT(j).TAN_String = ONet(i).Tan
            NetT(j).MINL = ONet(i).MINL
            NetT(j).MAXL = ONet(i).MAXL
            NetT(j).W_DC = ONet(i).W_DC
            NetT(j).seq = ONet(i).seq
            NetT(j).SATR_String = ONet(i).SATR
            '
            NetT(j).PSWAPG = ONet(i).PSWAPG
            NetT(j).SGRP2 = ONet(i).SGRP2
            NetT(j).UseVia = ONet(i).UseVia
            j += 1
        Next i

        ' From here on Dcnt is the compacted count, not the original ONet count. That is why
        ' DiskSave keeps the old count in n1 before calling.
        Dcnt = j - 1

        ' Slot 0 is a header record: X carries the row count, SFLG carries Sortf, and MINL/MAXL
        ' use the same -1 defaults that Tclear gives blank rows.
        NetT(0).X = j - 1
        NetT(0).Y = 0
        NetT(0).flg = 1
        NetT(0).IID = 6
        NetT(0).STYP = 0
        NetT(0).SFLG = 0
        NetT(0).TSYU = 0
        NetT(0).MAXV = 0
        NetT(0).PR_TN = 0
        NetT(0).MINL = -1
        NetT(0).MAXL = -1
        NetT(0).W_DC = 0
        NetT(0).seq = 0
        NetT(0).SFLG = Sortf
        NetT(0).PSWAPG = 0
        NetT(0).SGRP2 = 0
        NetT(0).UseVia = 0
        e = 1
        Exit Sub
        '
L0:
        ' A run-time error is fatal. It is reported, the user is offered DiskSave when Hflg is
        ' set, netinter.txt is deleted, and End stops the whole application.
        MsgBox("TcopyN " & Err.Number & ": " & ErrorToString(), , ResourcesGetString(1562))
        If Hflg <> 0 Then
            If MsgBox(ResourcesGetString(2116), MsgBoxStyle.YesNo, ResourcesGetString(5359)) = MsgBoxResult.Yes Then
                DiskSave()
            End If
        End If

        FileDelete(PUT_DIR & "netinter.txt")
        End
    End Sub

    ''' <summary>
    ''' Saves the nets and their colors. It first checks the characters of every ONet row, then
    ''' compacts the rows through TcopyN and writes NetT to NPath. It then rebuilds NetCol so that
    ''' it holds one entry per saved signal, in net order, and writes it to DPath with ".COL" added.
    ''' Finally it writes a readable color list to COLOR.TXT.
    ''' </summary>
    Public Sub DiskSave()
        ' *****************************************
        ' 回路定数をＤＩＳＫ・メモリ上に作る
        ' *****************************************
        Dim i, j, ncnt, n1, n2 As Integer, ee As Short, nn, d As Short
        Dim TT As NETCOLOR()
        Dim ST, s2, temp As String, fpp As StreamWriter

        s2 = ""
        On Error GoTo L3
        ' *****************************************

        If Dcnt = 0 Then
            ' With no rows, an empty table whose header count is 0 is still written, replacing the
            ' old file.
            DoReDim(NetT, Dcnt, True)
            NetT(0).X = 0
            FileDelete(NPath)
            DirectCast(DataSetLibrary.DataSet.ActiveBoardFile().Nets, DataSetLibrary.FilePackage.NetsCollection).SaveWork(NPath, NetT)
            Exit Sub
        End If

        ' Any SIG, REF or Tan character whose Asc falls outside 0 to 255 stops the save before any
        ' file is touched.
        For i = 1 To Dcnt
            ST = ONet(i).SIG
            For ee = 1 To Len(ST)
                nn = Asc(Mid(ST, ee, 1))
                If nn < 0 Or nn > 255 Then
                    MsgBox(ResourcesGetString(3106) & ST & ResourcesGetString(1282), , ResourcesGetString(1562))
                    Exit Sub
                End If
            Next ee
            ST = ONet(i).REF
            For ee = 1 To Len(ST)
                nn = Asc(Mid(ST, ee, 1))
                If nn < 0 Or nn > 255 Then
                    MsgBox(ResourcesGetString(3817) & ST & ResourcesGetString(1282), , ResourcesGetString(1562))
                    Exit Sub
                End If
            Next ee
            ST = ONet(i).Tan
            For ee = 1 To Len(ST)
                nn = Asc(Mid(ST, ee, 1))
                If nn < 0 Or nn > 255 Then
                    MsgBox(ResourcesGetString(5423) & ST & ResourcesGetString(1282), , ResourcesGetString(1562))
                    Exit Sub
                End If
            Next ee
        Next i

        flg = 0

        DoReDim(NetT, Dcnt, False)
        ' n1 keeps the uncompacted row count, because TcopyN lowers Dcnt while the color rebuild
        ' still has to walk every original ONet row.
        n1 = Dcnt

        TcopyN(ee)
        ' Nothing is written when TcopyN reports e = 0 or CheckExpData returns nonzero. Both paths
        ' still reset NetT at L2.
        If ee = 0 Then GoTo L2
        If CheckExpData("", Dcnt) <> 0 Then GoTo L2

        ' NetT is trimmed to the compacted count so that only copied rows and the header are
        ' saved.
        DoReDim(NetT, Dcnt, True)
        FileDelete(NPath)
        DirectCast(DataSetLibrary.DataSet.ActiveBoardFile().Nets, DataSetLibrary.FilePackage.NetsCollection).SaveWork(NPath, NetT)

        ' *** カラーファイルも保存 ***

        s2 = DPath & ".COL"
        ' Coln = 1 means the table holds only the header. The rebuild is then skipped and only the
        ' header is saved.
        If Coln <> 1 Then
            FileDelete(s2)
            nn = Coln - 1
            ' TT is a snapshot of the old table, so each surviving signal can keep its earlier
            ' color while NetCol is refilled from slot 1.
            DoReDim(TT, nn, False)
            For u As Integer = 0 To nn
                TT(u) = NetCol(u)
            Next

            Coln = 1

            temp = "********"
            For i = 1 To n1
                If Trim(ONet(i).SIG) = "%dell" Then Continue For
                If ONet(i).SIG = "" Then Continue For
                ' temp holds the previous row's name, so runs of the same signal are handled once.
                ' "********" only serves as a starting value that differs from real names.
                If ONet(i).SIG = temp Then Continue For

                temp = ONet(i).SIG
                For d = 1 To Coln - 1
                    ' A name already added in this pass jumps to L1, which skips the Coln
                    ' increment and so adds no duplicate.
                    If temp = NetCol(d).SIG Then GoTo L1
                Next d
                For d = 1 To nn
                    ' A signal found in the old table is copied over with its color. A new signal
                    ' gets the fixed default value 16777215. Colors of signals no longer in ONet
                    ' are dropped.
                    If Trim(temp) = Trim(TT(d).SIG) Then
                        If Coln > nn Then ReDim Preserve NetCol(Coln)
                        NetCol(Coln) = TT(d)
                        GoTo L0
                    End If
                Next d
                If Coln > UBound(NetCol) Then ReDim Preserve NetCol(Coln)
                NetCol(Coln).SIG = temp
                NetCol(Coln).col = 16777215
L0:             Coln += 1
L1:
            Next i
        End If
        ' The table is cut to exactly Coln entries, and slot 0's col is set to the entry count so
        ' the saved file records its own length.
        ReDim Preserve NetCol(Coln - 1)
        ColEnd = Coln - 1

        NetCol(0).SIG = ""
        NetCol(0).col = Coln - 1
        DirectCast(DataSetLibrary.DataSet.ActiveBoardFile().Netc, DataSetLibrary.FilePackage.NetcCollection).SaveWork(s2, NetCol)


        ST = TEMP_DIR & "COLOR.TXT"
        FileDelete(ST)
        fpp = New StreamWriter(ST)

        ' One line per entry, header included: index, name, and a color label when the col value
        ' is one of the listed ones. Other values get no label.
        For i = 0 To Coln - 1
            ST = Str(i) & ": " & NetCol(i).SIG
            Select Case NetCol(i).col
                Case 16777215
                    ST += ResourcesGetString(5294)
                Case 255
                    ST += ResourcesGetString(5983)
                Case 128
                    ST += ResourcesGetString(5694)
                Case 65535
                    ST += ResourcesGetString(6595)
                Case 65280
                    ST += ResourcesGetString(5601)
                Case 32768
                    ST += ResourcesGetString(5085)
                Case 16776960
                    ST += ResourcesGetString(5065)
                Case 8421376
                    ST += ResourcesGetString(5104)
                Case 16711680
                    ST += ResourcesGetString(6549)
                Case 16711935
                    ST += ResourcesGetString(2521)
                Case 8388736
                    ST += ResourcesGetString(5477)
            End Select

            fpp.WriteLine(ST)
        Next i

        fpp.Close() : fpp.Dispose()
L2:
        ' NetT is only needed during the save, so it is shrunk to one element on every path that
        ' gets this far.
        ReDim NetT(0)
        Exit Sub
L3:
        ' Error 53 (file not found) is ignored, for example when a file to be deleted does not
        ' exist. Other errors are shown and the save goes on with the next statement.
        If Err.Number = 53 Then Resume Next

        MsgBox("DiskSave : " & Err.Number & ": " & ErrorToString(), , ResourcesGetString(919))
        Resume Next

    End Sub
    ''' <summary>
    ''' Fills the Hcnt visible label rows of netmain from TNet, starting at Bufp. Each row shows the
    ''' number, signal, reference, Tan, type label, PSWAPG, group, and the signal's color swatch.
    ''' Rows past Tend are cleared.
    ''' </summary>
    Public Sub Adisp()

        On Error GoTo L1
100:
        Dim i, j, Pos As Short, s As String, t1 As String, t3 As String, ln As Integer

        ln = Bufp
        For i = 0 To Hcnt - 1
            If ln <= Tend Then
                netmain.Lb1(i).Text = Trim(Str(ln))
                If NetDisp <> 0 Then
                    ' When NetDisp is nonzero, long signal names are right-aligned to fit the
                    ' label width. The tooltip always carries the full name.
                    netmain.Lb2(i).Text = Common.StringUtility.RightAlign(Trim(TNet(ln).SIG), netmain.Lb2(i).Width - 3, netmain.Lb2(i).Font)
                Else
                    netmain.Lb2(i).Text = Trim(TNet(ln).SIG)
                End If
                netmain.ToolTip1.SetToolTip(netmain.Lb2(i), Trim(TNet(ln).SIG))
                netmain.Lb3(i).Text = Trim(TNet(ln).REF)
                netmain.Lb4(i).Text = Trim(TNet(ln).Tan)
                If TNet(ln).SGRP2 = 0 Then
                    netmain.Lb8(i).Text = ""
                Else
                    netmain.Lb8(i).Text = Trim(Str(TNet(ln).SGRP2))
                End If
                ' STYP picks the type label. Values 0 to 2 have fixed labels. Below 40, 10 has its
                ' own label, and other values show a label plus STYP-10; for example 13 shows
                ' label 3434 followed by " 3". From 40 upward, 40 has its own label, and other
                ' values show a label plus STYP-40.
                Select Case TNet(ln).STYP
                    Case 0
                        netmain.Lb5(i).Text = ResourcesGetString(2854)
                    Case 1
                        netmain.Lb5(i).Text = ResourcesGetString(5702)
                    Case 2
                        netmain.Lb5(i).Text = ResourcesGetString(5701)
                    Case Else
                        If TNet(ln).STYP < 40 Then
                            If TNet(ln).STYP = 10 Then
                                netmain.Lb5(i).Text = ResourcesGetString(2979)
                            Else
                                netmain.Lb5(i).Text = ResourcesGetString(3434) & Str(TNet(ln).STYP - 10)
                            End If
                        Else
                            If TNet(ln).STYP = 40 Then
                                netmain.Lb5(i).Text = ResourcesGetString(3272)
                            Else
                                netmain.Lb5(i).Text = ResourcesGetString(3350) & Str(TNet(ln).STYP - 40)
                            End If
                        End If
                End Select
                ' Rows missing SIG, REF or Tan show no type. STYP 71 is then overridden to the
                ' first label followed by "30".
                If Trim(TNet(ln).SIG) = "" Or Trim(TNet(ln).REF) = "" Or Trim(TNet(ln).Tan) = "" Then
                    netmain.Lb5(i).Text = ""
                End If
                If TNet(ln).STYP = 71 Then
                    netmain.Lb5(i).Text = ResourcesGetString(3434) & "30"
                End If
                If TNet(ln).PSWAPG = 0 Then
                    netmain.Lb6(i).Text = ""
                ElseIf TNet(ln).PSWAPG = 255 Then
                    netmain.Lb6(i).Text = ResourcesGetString(5365)
                Else
                    netmain.Lb6(i).Text = Str(TNet(ln).PSWAPG)
                End If
                t1 = Trim(TNet(ln).SIG)
                If t1 = "" Then
                    netmain.Lb7(i).BackColor = ColorTranslator.FromOle(16777215)
                Else
300:
                    ' The swatch takes the color of the first NetCol entry whose trimmed name
                    ' matches. With no match, or a blank SIG, it uses the default value 16777215.
                    For j = 0 To Coln - 1
                        If Trim(NetCol(j).SIG) = t1 Then
                            netmain.Lb7(i).BackColor = ColorTranslator.FromOle(NetCol(j).col) : GoTo 400
                        End If
                    Next j
                    netmain.Lb7(i).BackColor = ColorTranslator.FromOle(16777215)
400:
                End If

                ' Text color depends on flg: one color for 0 and another for 2. For 1 it depends
                ' on whether SFLG is nonzero.
                Select Case TNet(ln).flg
                    Case 0
                        netmain.Lb2(i).ForeColor = ColorTranslator.FromOle(16711935)
                        netmain.Lb3(i).ForeColor = ColorTranslator.FromOle(16711935)
                        netmain.Lb4(i).ForeColor = ColorTranslator.FromOle(16711935)
                        netmain.Lb5(i).ForeColor = ColorTranslator.FromOle(16711935)
                        netmain.Lb6(i).ForeColor = ColorTranslator.FromOle(16711935)
                    Case 1
                        If TNet(ln).SFLG <> 0 Then
                            netmain.Lb2(i).ForeColor = ColorTranslator.FromOle(16711680)
                            netmain.Lb3(i).ForeColor = ColorTranslator.FromOle(16711680)
                            netmain.Lb4(i).ForeColor = ColorTranslator.FromOle(16711680)
                            netmain.Lb5(i).ForeColor = ColorTranslator.FromOle(16711680)
                            netmain.Lb6(i).ForeColor = ColorTranslator.FromOle(16711680)
                        Else
                            netmain.Lb2(i).ForeColor = ColorTranslator.FromOle(0)
                            netmain.Lb3(i).ForeColor = ColorTranslator.FromOle(0)
                            netmain.Lb4(i).ForeColor = ColorTranslator.FromOle(0)
                            netmain.Lb5(i).ForeColor = ColorTranslator.FromOle(0)
                            netmain.Lb6(i).ForeColor = ColorTranslator.FromOle(0)
                        End If
                    Case 2
                        netmain.Lb2(i).ForeColor = ColorTranslator.FromOle(255)
                        netmain.Lb3(i).ForeColor = ColorTranslator.FromOle(255)
                        netmain.Lb4(i).ForeColor = ColorTranslator.FromOle(255)
                        netmain.Lb5(i).ForeColor = ColorTranslator.FromOle(255)
                        netmain.Lb6(i).ForeColor = ColorTranslator.FromOle(255)
                End Select

                ' The row number is highlighted only while Delf is set and the row lies inside
                ' del(0)..del(1), inclusive.
                If Delf <> 0 Then
                    If ln >= del(0) And ln <= del(1) Then
                        netmain.Lb1(i).BackColor = ColorTranslator.FromOle(16711680)
                    Else
                        netmain.Lb1(i).BackColor = ColorTranslator.FromOle(16777215)
                    End If
                Else
                    netmain.Lb1(i).BackColor = ColorTranslator.FromOle(16777215)
                End If
            Else
                netmain.Lb1(i).BackColor = ColorTranslator.FromOle(16777215)
                ' Blank rows keep their row number only when both Disp and kflg are 0.
                If Disp = 0 And kflg = 0 Then netmain.Lb1(i).Text = Trim(Str(ln)) Else netmain.Lb1(i).Text = ""
                netmain.Lb2(i).Text = ""
                netmain.ToolTip1.SetToolTip(netmain.Lb2(i), "")
                netmain.Lb3(i).Text = ""
                netmain.Lb4(i).Text = ""
                netmain.Lb5(i).Text = ""
                netmain.Lb6(i).Text = ""
                netmain.Lb2(i).ForeColor = ColorTranslator.FromOle(0)
                netmain.Lb3(i).ForeColor = ColorTranslator.FromOle(0)
                netmain.Lb4(i).ForeColor = ColorTranslator.FromOle(0)
                netmain.Lb5(i).ForeColor = ColorTranslator.FromOle(0)
                netmain.Lb6(i).ForeColor = ColorTranslator.FromOle(0)
                netmain.Lb7(i).BackColor = ColorTranslator.FromOle(16777215)
                netmain.Lb8(i).Text = ""
            End If
            ln += 1
        Next i


        Exit Sub
L1:
        ' Erl returns the last numbered label passed, so error 380 raised inside the color lookup
        ' loop (label 300) is skipped. Other errors are shown, and the user is offered a save when
        ' Hflg is set.
        If Err.Number = 380 And Erl() = 300 Then Resume Next
        MsgBox("Adisp " & Err.Number & ": " & ErrorToString(), , ResourcesGetString(1562))
        If Hflg <> 0 Then
            If MsgBox(ResourcesGetString(2116), MsgBoxStyle.YesNo, ResourcesGetString(5359)) = MsgBoxResult.Yes Then
                DiskSave()
            End If
        End If
    End Sub
    '
    '                       Ｔクリア
    '
    Sub Tclear(ByRef s As Integer, ByRef e As Integer)
        Dim i As Integer
        For i = s To e
            ONet(i).flg = 1
            ONet(i).STYP = 0
            ONet(i).SFLG = 0
            ONet(i).GRP = ""
            ONet(i).SIG = ""
            ONet(i).REF = ""
            ONet(i).X = 0
            ONet(i).Y = 0
            ONet(i).TSYU = 0
            ONet(i).MAXV = 0
            ONet(i).PR_TN = 0
            ONet(i).Tan = ""
            ONet(i).MINL = -1
            ONet(i).MAXL = -1
            ONet(i).W_DC = 0
            ONet(i).seq = 0
            ONet(i).SATR = ""
            ONet(i).clr = 255
            ONet(i).PSWAPG = 0
            ONet(i).SGRP2 = 0
            ONet(i).UseVia = 0
        Next i
    End Sub
    '
    '       メニュバーロック
    '
    Public Sub MenuLock()

        cadnes.Fl.Enabled = False
        cadnes.Mfl.Enabled = False
        cadnes.Sfl.Enabled = False
        cadnes.Pcnv.Enabled = False
        cadnes.Othercv.Enabled = False
        cadnes.Sf.Enabled = False
        cadnes.Mdify.Enabled = False

    End Sub
    '
    '                    ＦIＬＥ　ＣＨＥＣＫ
    '
    Function FCHECK(ByRef st As String) As Short
        Dim fnm, ext, s2 As String
        Dim kk, p As Short
        Dim i As Short

        If Len(Trim(st)) = 0 Then FCHECK = -1 : Exit Function

        s2 = Trim(st)
        s2 = UCase(s2)
        ' Only the first dot splits the name. Any later dot stays in the extension and fails the
        ' character check. Example: "NET1.DAT" passes, while ".DAT" and "MY-NET.TXT" are refused.
        kk = InStr(s2, ".")
        If kk = 1 Then
            MsgBox(ResourcesGetString(2370), , ResourcesGetString(1573)) : FCHECK = -1 : Exit Function
        End If

        If kk > 0 Then
            fnm = Left(s2, kk - 1)
            ext = Right(s2, Len(s2) - kk)
        Else
            fnm = s2 : ext = ""
        End If

        If Len(fnm) > 8 Then
            MsgBox(ResourcesGetString(2365), , ResourcesGetString(1573)) : FCHECK = -1 : Exit Function
        End If
        For i = 1 To Len(fnm)
            p = Asc(Mid(fnm, i, 1))
            ' Characters whose Asc is above 127 are not checked. All others must be 0-9 or A-Z.
            If p > 127 Then Continue For
            If Mid(fnm, i, 1) < "0" Or Mid(fnm, i, 1) > "9" Then
                If Mid(fnm, i, 1) < "A" Or Mid(fnm, i, 1) > "Z" Then
                    MsgBox(ResourcesGetString(2370), , ResourcesGetString(1573)) : FCHECK = -1 : Exit Function
                End If
            End If
        Next i
        If Len(ext) > 3 Then
            MsgBox(ResourcesGetString(4697), , ResourcesGetString(1573)) : FCHECK = -1 : Exit Function
        End If
        For i = 1 To Len(ext)
            p = Asc(Mid(ext, i, 1))
            If p > 127 Then Continue For
            If Mid(ext, i, 1) < "0" Or Mid(ext, i, 1) > "9" Then
                If Mid(ext, i, 1) < "A" Or Mid(ext, i, 1) > "Z" Then
                    MsgBox(ResourcesGetString(4698), , ResourcesGetString(1573)) : FCHECK = -1 : Exit Function
                End If
            End If
        Next i
        FCHECK = 0

    End Function
    '
    '                   ＭＥＮＵＵＮＬＯＣＫ
    '
    Public Sub MenuUnlock()

        cadnes.Fl.Enabled = True
        cadnes.Mfl.Enabled = True
        cadnes.Sfl.Enabled = True
        cadnes.Pcnv.Enabled = True
        cadnes.Sf.Enabled = True
        cadnes.Mdify.Enabled = True
        ' Othercv is re-enabled only while Out_FLG is nonzero. The other items are always enabled.
        If Out_FLG <> 0 Then
            cadnes.Othercv.Enabled = True
        Else
            cadnes.Othercv.Enabled = False

        End If

    End Sub
    ''' <summary>
    ''' Zero-pads the trailing number of a reference so that the whole string is 15 characters long.
    ''' Example: "R5" becomes "R" followed by thirteen zeros and "5", and "R007" becomes "R"
    ''' followed by fourteen zeros and "7", because Val drops leading zeros before the padding is
    ''' added. A reference with no trailing digit comes back trimmed and unchanged.
    ''' </summary>
    Public Function Refcnv(ByRef st As Object) As String
        ' *****************************
        '     ＲＥＦ－－＞00000？（文字数をＤＢ_REFLENで合わせる）
        ' *****************************
        On Error GoTo L0
        Dim sb, sp, ss As String
        Dim Moji As String
        Dim Mnum As String
        Dim point As Short
        Dim num As Short
        Dim MM, jj As Short
        Dim sr As String
        Dim i As Short

        sr = Trim(st)
        jj = Len(sr)
        If jj = 0 Then Refcnv = "" : Exit Function

        point = 0
        For i = jj To 1 Step -1
            If Mid(sr, i, 1) > "/" And Mid(sr, i, 1) < ":" Then   ' 0->9
                point = 1 : num = i
            Else
                sp = sr : Exit For
            End If
        Next i
        If point <> 0 Then
            ' A reference made only of digits is left-padded with zeros to width 15.
            If num - 1 = 0 Then Return New String("0", 15 - Len(sr)) + sr
            Moji = Left(sr, num - 1)
            Mnum = Right(sr, jj - num + 1)
            ' MM is a Short, so a trailing number above its range raises error 6, and the handler
            ' then returns the trimmed reference unchanged.
            MM = Val(Mnum)
            ss = Trim(Str(MM))
            If Len(Moji) + Len(ss) < 15 Then
                ss = New String("0", 15 - Len(Moji) - Len(ss)) + ss
            End If
            Return Moji + ss
        End If
        Return sr

L0:
        If Err.Number = 6 Then
            Return sr
        Else
            Return sp
        End If
    End Function
    Public Function SetDate() As String
        ' ***********************
        '        日付.時刻
        ' ***********************
        Return Today.ToLongDateString + "    " + TimeString()
    End Function

    ''' <summary>
    ''' Brings a signal name to a 15-character form in which trailing numbers compare by value.
    ''' Example: "SIG1" and "SIG01" both become "SIG000000000001". A name without a trailing digit
    ''' is right-padded with zeros, so "CLK" and "CLK0" both become "CLK000000000000".
    ''' </summary>
    Function Sigcnv(ByRef st As String) As String

        ' *****************************
        '  引数の後ろの数字部だけを15桁に変換し文字列を返す
        ' *****************************

        On Error GoTo L0

        Dim sb, sp, ss As String
        Dim Moji As String
        Dim Mnum As String
        Dim point As Integer
        Dim num As Integer
        Dim MM, jj As Integer
        Dim sc As String
        Dim i As Integer


        sc = Trim(st)

        jj = Len(sc)
        If jj = 0 Then Sigcnv = "" : Exit Function

        Const KETA As Integer = 15
        Dim sss As String
        point = 0
        ' Names of 15 or more characters, and names made only of digits, come back trimmed and
        ' otherwise unchanged.
        If jj >= KETA Then Return sc
        For i = jj To 1 Step -1
            If Mid(sc, i, 1) > "/" And Mid(sc, i, 1) < ":" Then   ' 0->9
                point = 1 : num = i
            Else
                Exit For

            End If
        Next i
        If point <> 0 Then  ' 数字あり
            If num - 1 = 0 Then Return sc
            Moji = Left(sc, num - 1)
            Mnum = Right(sc, jj - num + 1)

            ' A trailing number too large for Integer raises error 6, and the handler then returns
            ' the trimmed name unchanged.
            MM = Val(Mnum)
            If MM < 0 Then Return sc
            ss = Trim(Str(MM))
            If Len(Moji) + Len(ss) < KETA Then
                ss = New String("0", KETA - Len(Moji) - Len(ss)) + ss
            End If
            Return Moji + ss
        Else
            If Len(sc) < KETA Then sc += New String("0", KETA - Len(sc))
            Return sc
        End If
        Exit Function
L0:
        If Err.Number = 6 Then
            Return sc
        Else
            Return sss
        End If

    End Function

    ''' <summary>
    ''' Turns each tab into one space and trims before and after. Runs of spaces inside the string
    ''' are kept, so a single separator stays at the first space.
    ''' </summary>
    Public Function Tabsp(ByRef s As String) As String
        '   ＴＡＢ ------＞ ＳＰＡＣＥ
        Dim ss As String
        Dim i, j As Integer
        Dim st, s2 As String, s1 As String

        ss = Trim(s)
        If ss = "" Then
            s2 = ""
        Else
            st = ""
            j = Len(ss)
            For i = 1 To j
                s1 = Mid(ss, i, 1)
                If s1 = vbTab Then
                    st += " "
                Else
                    st += s1
                End If
            Next i
            s2 = Trim(st)
        End If

        Tabsp = s2

    End Function

    ''' <summary>
    ''' Starts REPORT.exe from EXE_DIR with the given file path in quotes. A zero process id from
    ''' Shell, or any error, is reported in a message box.
    ''' </summary>
    Sub Wpad(ByRef Lnm As String)
        On Error GoTo L0
        Dim temp_Lnm As String
        temp_Lnm = Lnm
        temp_Lnm = """" & temp_Lnm & """"

        Dim strCom As String = EXE_DIR & "REPORT.exe " & temp_Lnm
        If Shell(strCom, AppWinStyle.NormalFocus) = 0 Then
            MsgBox(ResourcesGetString(2827) + temp_Lnm + ResourcesGetString(411), , ResourcesGetString(5971))
        End If
        Exit Sub
L0:
        MsgBox(ResourcesGetString(2828) + CStr(Err.Number) + " : " + ErrorToString(), , ResourcesGetString(1562))

    End Sub

    ''' <summary>
    ''' The VBFixedArray and VBFixedString attributes give the fields fixed sizes for file records,
    ''' with xy holding two elements. Initialize must be called before xy is used, because a new
    ''' structure starts with that array set to Nothing.
    ''' </summary>
    Public Structure Part_Lay
        Implements IFixedArrayInterface
        Public flg As Byte
        <VBFixedArray(1)> Public xy As Double()
        Public Ang As Double
        <VBFixedString(15)> Public Ref As String
        Public PNo As Single
        Public Pix As Single
        Public pnm As String

        Public Sub Initialize() Implements IFixedArrayInterface.Initialize
            ReDim xy(1)
        End Sub
    End Structure
    '
    Public Structure SingleDef
        Implements IFixedArrayInterface
        ''' <summary>
        ''' VBFixedArray(2) is an upper bound, so s holds three elements once Initialize has run.
        ''' </summary>
        <VBFixedArray(2)> Public s As Single()

        Public Sub Initialize() Implements IFixedArrayInterface.Initialize
            ReDim s(2)
        End Sub
    End Structure
    '
    Public Structure ByteDef
        Implements IFixedArrayInterface
        ''' <summary>
        ''' B holds twelve bytes (upper bound 11) once Initialize has run.
        ''' </summary>
        <VBFixedArray(11)> Public B As Byte()

        Public Sub Initialize() Implements IFixedArrayInterface.Initialize
            ReDim B(11)
        End Sub
    End Structure
    '
    Public Structure Net_Para
        Implements IFixedArrayInterface
        ''' <summary>
        ''' I_Mode and Moji_Mode each hold three bytes once Initialize has run.
        ''' </summary>
        <VBFixedArray(2)> Public I_Mode As Byte()
        <VBFixedArray(2)> Public Moji_Mode As Byte()
        Public SigZeroflg As Byte
        Public SigZerolen As Byte
        Public RefZeroflg As Byte
        Public RefZerolen As Byte

        Public Sub Initialize() Implements IFixedArrayInterface.Initialize
            ReDim I_Mode(2)
            ReDim Moji_Mode(2)
        End Sub
    End Structure
    '
    Public Structure SIG_Zoku  ' ２ファイルの比較構造体
        Public Sig As String
        Public Ref As String
        Public Tan As String
        Public STYP As Byte
        Public PSWAPG As Byte
        Public One_Point As Byte
    End Structure
    '
    Public Structure TNETPARA
        Public flg As Byte
        Public STYP As Byte
        Public STYP2 As Byte
        Public SFLG As Byte
        <VBFixedString(11)> Public GRP As String
        <VBFixedString(30)> Public Sig As String
        <VBFixedString(30)> Public Sig2 As String
        <VBFixedString(15)> Public Ref As String
        <VBFixedString(15)> Public ref2 As String
        Public X As Double
        Public Y As Double
        Public TSYU As Byte
        Public MAXV As Byte
        Public PR_TN As Short
        <VBFixedString(8)> Public Tan As String
        <VBFixedString(15)> Public TAN2 As String
        Public MINL As Single
        Public MAXL As Single
        Public W_DC As Short
        Public seq As Short
        <VBFixedString(8)> Public SATR As String
        Public clr As Byte
        Public PSWAPG As Byte
        Public SGRP2 As Byte
        Public UseVia As Short
    End Structure
    '
    Public Function CheckExpData(ByRef FN As String, Optional ByRef nct As Integer = 0) As Short
        ' *****************************
        '  設計データチェック(ファイル名と設計データ数をチェック)
        '
        ' *****************************
        Dim p(299) As TFIndex
        Dim nt As New NETPARA
        nt.Initialize()
        On Error GoTo L0
        CheckExpData = 0

        Exit Function


L0:
        Resume Next
        Exit Function
    End Function

    ''' <summary>
    ''' Keeps only the characters with codes 32 to 126 from the trimmed input. Example: "A", tab,
    ''' "B" gives "AB". Empty input gives "".
    ''' </summary>
    Function ERASE_CTRL_CODE(ByVal st As String) As String
        '   コントロールコードの消去
        Dim i, j, kk As Integer, ss, s1 As String

        ss = Trim(st)
        ERASE_CTRL_CODE = ss
        If Len(ss) < 1 Then Exit Function
        s1 = ""
        For i = 1 To Len(ss)
            kk = Asc(Mid(ss, i, 1))
            If kk > 31 And kk < 127 Then s1 += Mid(ss, i, 1)
        Next
        ERASE_CTRL_CODE = s1
    End Function
    '****************************************************************
    'ネットＤＢファイルネーム確認ダイアログ
    '****************************************************************
    Public Sub Net_File_Name_Set()
        Dim temp_buf As String = ChangeExtention(B_Name, "NDT")
        Dim W_OF As ReportOut
        W_OF = New ReportOut(temp_buf, False)
        temp_buf = GetDate()
        W_OF.WriteLine(temp_buf) : W_OF.WriteLine(Net_Name) : W_OF.Close() : W_OF.Dispose()
        temp_buf = temp_buf & vbLf & Net_Name
        netmain.ToolTip1.SetToolTip(netmain.Cmd20, temp_buf)
    End Sub
End Module
