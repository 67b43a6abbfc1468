' Imports a text file of bank assignments for one part name into the PC's .BNK table, and sorts
' that table. Bank_IN takes the part name from the first non-blank record and keeps the existing
' .BNK entries of other parts. It appends one entry per following "BK,TAN" record, rejects the
' import if TAN values repeat, and then rewrites the .BNK file. Entries whose BK is "999" then set
' PSWAPG to 255 on matching ONet rows, after marks for the same part are cleared. BK_Tbl_Sort
' orders BK_Tbl in place through the scratch table BK_Tbl2, using the field BKcnt as the last
' index.
#Region " Imports "
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.PowerPacks
Imports DataSetLibrary
Imports Common
Imports Common.FileUtility
Imports Common.PathUtility

#End Region
Partial Friend Class Netmain
    Inherits System.Windows.Forms.Form

#Region "Windows Form Designer generated code "
    Public WithEvents _Cmd2_5 As System.Windows.Forms.Button
#End Region

#Region " Method "

    ''' <summary>
    ''' Returns True when the import is abandoned and False once the .BNK file has been rewritten.
    ''' Every exit after the header happens inside the inner loop, so the outer Do repeats only
    ''' while leading records are blank.
    ''' </summary>
    Private Function Bank_IN() As Boolean
        On Error GoTo DoErr
        Dim X As String
        Dim fnam, CHR1 As String
        Dim I, J As Short
        Dim RecordNo As Short
        Dim BKcntt As Integer
        Dim Ferr As ReportOut

        Dim BankParts(0) As String
        Dim BKrefs(0) As String
        Dim BKcnt2 As Integer
        Dim ErrorNo As Short
        Dim ErrCnt, ErrCnt2, BKcnt As Short
        Dim PNAME, REF_BK, BKREF, pwk, msg2, refs As String
        Dim BKcntS As Integer

        Dim Btmp() As BNKPARA = Nothing


        fnam = Trim(BankFnm(0).Text)
        InputType = 1
        OpenInput(fnam)

        Dim ERRFILE As String = Trim(TEMP_DIR & "Error.txt")
        ' Each rejected data record is appended here with its record number, and Wpad shows the
        ' file only when such rejections exist.
        Ferr = New ReportOut(ERRFILE, False)
        Ferr.WriteLine("    " & ResourcesGetString(8512) & fnam & "    " & SetDate())
        Ferr.WriteLine("")

        RecordNo = 0 : BKcnt = 0 : BKcnt2 = 0 : ErrCnt2 = 0
        ReDim_UTILITY.DoReDim(BK_Tbl, 0, False)

        Do
            ' A nonzero ErrorNo before any header is found ends the import with True.
            pwk = GetRecode(ErrorNo)
            If ErrorNo Then
                MsgBox(ResourcesGetString(2347), MsgBoxStyle.OkOnly, ResourcesGetString(1562))
                Ferr.Close()
                Ferr.Dispose()
                Return True
            End If
            CHR1 = pwk
            RecordNo += 1
            pwk = Trim(pwk)
            If pwk = "" Then Continue Do
            X = pwk
            pwk = ""
            For I = 1 To Len(X)
                If Mid(X, I, 1) = "," Then
                    pwk = pwk & " "
                Else
                    pwk = pwk & Mid(X, I, 1)
                End If
            Next I
            pwk = Trim(pwk)
            I = InStr(1, pwk, " ")
            If I < 2 Then
                PNAME = pwk
            Else
                PNAME = Microsoft.VisualBasic.Left(pwk, (I - 1))
            End If
                fnam = PCname2 + ".BNK"

                '★書換時に1recが短くなっている場合
                BKcntt = 0
                BKcntt = GetFileSize(fnam, -1)
                If BKcntt >= Len(BK_Tbl(0)) Then
                    ' Turns the file size into the last record index: 5 records of 40 bytes give
                    ' 200 / 40 - 1 = 4. A file smaller than one record loads nothing, so ErrCnt2
                    ' stays 0.
                    BKcntt = (BKcntt / Len(BK_Tbl(0))) - 1
                    ReDim_UTILITY.DoReDim(BK_Tbl, BKcntt, False)
                    ReDim_UTILITY.DoReDim(Btmp, BKcntt, False)
                    DataSetLibrary.DataSet.ActiveBoardFile().Bnk.LoadWork(fnam, Btmp)

                    ' Entries of other parts are compacted to the front of BK_Tbl, so re-importing
                    ' a part replaces its old entries. ErrCnt2 then holds the entry count and is
                    ' the slot where new records are appended.
                    J = 0
                    For I = 0 To BKcntt
                        If Trim(Btmp(I).part) <> PNAME Then
                            BK_Tbl(J) = Btmp(I)
                            J += 1
                        End If
                    Next I
                    ErrCnt2 = J
                End If
            Do
                pwk = GetRecode(ErrorNo)
                CHR1 = pwk
                RecordNo += 1

                ' A nonzero ErrorNo ends the data records, and from here the table is validated
                ' and then either saved or discarded.
                If ErrorNo Then

                    Ferr.Close()
                    Ferr.Dispose()
                    ' BKcnt counts accepted data records, so a header with no valid records
                    ' aborts. When errors were logged, the user sees Error.txt and may continue,
                    ' which resets ErrCnt to 0, or stop with True.
                    If BKcnt = 0 Then
                        MsgBox(ResourcesGetString(2836), MsgBoxStyle.OkOnly, ResourcesGetString(1562))
                        Bank_IN = True 'エラー終了
                        Exit Function
                    ElseIf ErrCnt <> 0 Then
                        MsgBox(ResourcesGetString(7218), MsgBoxStyle.OkOnly, ResourcesGetString(1562))
                        Wpad(ERRFILE)
                        Bank_IN = True 'エラー終了
                        If MsgBox(ResourcesGetString(8532), MsgBoxStyle.YesNo, ResourcesGetString(5360)) = MsgBoxResult.Yes Then
                            ErrCnt = 0
                        Else
                            Exit Function
                        End If
                    End If
                    ' Counts pairs of entries sharing a TAN and stops after 51. On the first pass,
                    ' more than 10 pairs swap BK and TAN in every entry and the check runs again;
                    ' ErrCnt is then 2, so a second failure leaves the loop. Example: 12 pairs,
                    ' then a swap, then 0 pairs leads to NExt1.
                    Do
                        ErrorNo = 0 : msg2 = ""
                        For I = 0 To ErrCnt2 - 2
                            pwk = BK_Tbl(I).TAN
                            For J = I + 1 To ErrCnt2 - 1
                                If pwk = BK_Tbl(J).TAN Then
                                    ErrorNo += 1
                                    msg2 = msg2 & pwk & " "
                                    If ErrorNo > 50 Then GoTo ErrOut
                                End If
                            Next J
                        Next I
ErrOut:
                        If ErrorNo Then
                            ErrCnt += 1
                            If ErrCnt = 1 And ErrorNo > 10 Then
                                For I = 0 To ErrCnt2 - 1
                                    X = BK_Tbl(I).TAN
                                    BK_Tbl(I).TAN = BK_Tbl(I).BK
                                    BK_Tbl(I).BK = X
                                Next I
                            Else
                                Exit Do
                            End If
                        Else
                            GoTo NExt1
                        End If
                    Loop
                    ' The extra hint appears only when the first pass found 5 to 10 pairs, so the
                    ' swap was never tried. The message lists each duplicated TAN once per
                    ' matching pair.
                    If ErrCnt = 1 And ErrorNo > 4 Then
                        MsgBox(ResourcesGetString(9483) & " [" & msg2 & "]" & vbLf & ResourcesGetString(9484), MsgBoxStyle.OkOnly, ResourcesGetString(1562))
                    Else
                        MsgBox(ResourcesGetString(9483) & " [" & msg2 & "]", MsgBoxStyle.OkOnly, ResourcesGetString(1562))
                    End If
                    Bank_IN = True 'エラー終了
                    Exit Function


NExt1:
                    ' Collects the TAN of every "999" entry in the whole table, including the kept
                    ' entries of other parts. BKcnt2 ends as their count, and BKrefs always keeps
                    ' one spare slot.
                    For I = 0 To ErrCnt2 - 1
                        If BK_Tbl(I).BK = "999" Then
                            BKrefs(BKcnt2) = BK_Tbl(I).TAN
                            BKcnt2 += 1
                            ReDim Preserve BKrefs(BKcnt2)
                        End If
                    Next
                    Bank_IN = False

                    'ＰＣ名.BNKへwrite
                    fnam = PCname2 & ".BNK"
                    ' The old file is removed before SaveWork writes the merged table under the
                    ' same name.
                    FileDelete(fnam)

                    DataSetLibrary.DataSet.ActiveBoardFile().Bnk.SaveWork(fnam, BK_Tbl)
                    ReDim_UTILITY.DoReDim(BK_Tbl, 0, False)

                    MsgBox(Str(BKcnt) & ResourcesGetString(2968), MsgBoxStyle.OkOnly, ResourcesGetString(5358))

                    ' BKcnt2 becomes the last used index of BKrefs.
                    If BKcnt2 > 0 Then
                        BKcnt2 -= 1
                        '交換が禁止の物については交換可
                        For I = 0 To Parts - 1
                            If Play(I).pnm = PNAME Then
                                BankParts(BKcntS) = Trim(Play(I).Ref)
                                BKcntS += 1
                                ReDim Preserve BankParts(BKcntS)
                            End If
                        Next I
                        If BKcntS = 0 Then
                            MsgBox(ResourcesGetString(11125) & "  " & ResourcesGetString(6303) & " =" & PNAME, MsgBoxStyle.OkOnly, ResourcesGetString(5358))
                            Exit Function
                        End If
                        BKcntS -= 1

                        ' The first pass clears the 255 mark on ONet rows whose Ref belongs to
                        ' this part. The second pass sets it again only where the row's Tan equals
                        ' a "999" TAN, and rows of other parts are left alone.
                        For J = 1 To Dcnt
                            For I = 0 To BKcntS
                                If Trim(ONet(J).Ref) = BankParts(I) _
                                And ONet(J).PSWAPG = 255 Then
                                    ONet(J).PSWAPG = 0
                                    Exit For
                                End If
                            Next
                        Next J

                        For J = 1 To Dcnt
                            For I = 0 To BKcntS
                                If Trim(ONet(J).Ref) = BankParts(I) Then
                                    ' ErrorNo serves here only as the index into BKrefs.
                                    For ErrorNo = 0 To BKcnt2
                                        If Trim(ONet(J).Tan) = BKrefs(ErrorNo) Then
                                            ONet(J).PSWAPG = 255
                                            Exit For
                                        End If
                                    Next ErrorNo
                                End If
                            Next I
                        Next J

                        AllDisp()
                        Hflg = 1
                    End If
                    Exit Function
                End If 'If ErrorNo Then


                ' Each data record is "BK,TAN" with optional further fields. A record with no
                ' comma, or one that starts with a comma, is logged as an error, and one whose TAN
                ' field is empty is skipped without a log entry. Example: "C5,12,x" gives BKREF
                ' "C5" and REF_BK "12".
                pwk = Trim(pwk)
                If pwk = "" Then Continue Do
                X = pwk
                pwk = Trim(pwk)
                refs = ResourcesGetString(7214)
                If pwk = "" Then GoTo ERR_OUT
                I = InStr(1, pwk, ",") '機番
                If I < 2 Then GoTo ERR_OUT
                BKREF = Microsoft.VisualBasic.Left(pwk, (I - 1))

                J = Len(pwk)
                If I = J Then GoTo BANK_IN1
                pwk = Trim(VB.Right(pwk, (J - I)))
                If Microsoft.VisualBasic.Left(pwk, 1) = "," Then GoTo BANK_IN1
                I = InStr(1, pwk, ",")
                If I < 1 Then
                    REF_BK = pwk
                Else
                    REF_BK = Microsoft.VisualBasic.Left(pwk, (I - 1))
                End If
                ' BK_Tbl grows by one slot per accepted record, and ErrCnt2 always points at the
                ' next free slot.
                ReDim Preserve BK_Tbl(ErrCnt2)
                BK_Tbl(ErrCnt2).part = PNAME
                BK_Tbl(ErrCnt2).BK = BKREF
                BK_Tbl(ErrCnt2).TAN = REF_BK
                BKcnt += 1
                ErrCnt2 += 1
                GoTo BANK_IN1

' CHR1 holds the untrimmed record, which is what the log shows. Setting ErrCnt makes the
' end-of-input step show Error.txt and ask whether to go on.
ERR_OUT:
                Ferr.WriteLine(Str(RecordNo) & ": " & refs & " >" & CHR1)
                ErrCnt = 1

BANK_IN1:

            Loop
        Loop

' VB error 53 (file not found) resumes silently. Any other error is reported and then also resumes
' at the next statement.
DoErr:
        If Err.Number = 53 Then
            Resume Next
        End If

        MsgBox("Bank_IN ERROR: " & ErrorToString(), MsgBoxStyle.OkOnly, ResourcesGetString(1562))
        Resume Next

    End Function

    ''' <summary>
    ''' Sorts entries 0 to BKcnt by part, then by Refcnv2 of BK, then by Refcnv2 of TAN, with a comb
    ''' sort. The converted keys live only in BK_Tbl2 and are dropped afterwards, and BK_Tbl must
    ''' have at least BKcnt + 1 entries.
    ''' </summary>
    Private Sub BK_Tbl_Sort()
        On Error GoTo err_
        Dim I, J, N, K, Ier As Integer
        Dim wk As BNKPARA2

        ReDim BK_Tbl2(BKcnt)

        For I = 0 To BKcnt
            BK_Tbl2(I).part = BK_Tbl(I).part
            BK_Tbl2(I).BK = BK_Tbl(I).BK
            BK_Tbl2(I).Tan = BK_Tbl(I).TAN
            BK_Tbl2(I).BK2 = NetDef.Refcnv2(BK_Tbl(I).BK)
            BK_Tbl2(I).TAN2 = NetDef.Refcnv2(BK_Tbl(I).TAN)
        Next I


        ' The gap shrinks by a factor of 1.3 down to 1 and stays at 1 until a pass makes no swap.
        ' For BKcnt = 10 the gaps are 7, 5, 3, 2, 1, 1 and so on.
        J = BKcnt
        Do
            J = Int(J / 1.3)
            If J < 1 Then J = 1
            Ier = 0
            N = BKcnt - J
            For I = 0 To N
                K = I + J
                If BK_Tbl2(I).part > BK_Tbl2(K).part Then
                    wk = BK_Tbl2(I)
                    BK_Tbl2(I) = BK_Tbl2(K)
                    BK_Tbl2(K) = wk
                    Ier += 1
                ElseIf BK_Tbl2(I).part = BK_Tbl2(K).part Then
                    If BK_Tbl2(I).BK2 > BK_Tbl2(K).BK2 Then
                        wk = BK_Tbl2(I)
                        BK_Tbl2(I) = BK_Tbl2(K)
                        BK_Tbl2(K) = wk
                        Ier += 1
                    ElseIf BK_Tbl2(I).BK2 = BK_Tbl2(K).BK2 Then
                        If BK_Tbl2(I).TAN2 > BK_Tbl2(K).TAN2 Then
                            wk = BK_Tbl2(I)
                            BK_Tbl2(I) = BK_Tbl2(K)
                            BK_Tbl2(K) = wk
                            Ier += 1
                        End If
                    End If
                End If
            Next I
        Loop Until (Ier = 0 And J = 1)

        ' Only part, BK and TAN are written back into each slot, so any other BNKPARA fields stay
        ' with their slot.
        For I = 0 To BKcnt
            BK_Tbl(I).part = BK_Tbl2(I).part
            BK_Tbl(I).BK = BK_Tbl2(I).BK
            BK_Tbl(I).TAN = BK_Tbl2(I).Tan
        Next I

        ReDim BK_Tbl2(0)

        Exit Sub
err_:
        I = MsgBox(Err.Number & ErrorToString, MsgBoxStyle.OkOnly, ResourcesGetString(1056))
    End Sub

#End Region

End Class
