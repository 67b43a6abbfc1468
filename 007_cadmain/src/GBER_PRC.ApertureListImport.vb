' Imports a text list of aperture D-codes into the active board file's aperture collection and
' records what was read. The import button handler validates the column settings, parses each line
' into DCAPT records, and logs rejected lines to a temporary report. It then updates or appends
' entries in the board file, writes a summary table to a second report, and saves the chosen
' settings to APTEXT.PRM. The cancel handler leaves at least one default aperture in an empty
' table before closing. D_Search compares a shape against BoadFileModule.DC_TBL and records
' matches in the shared EX_CNT, EX_MAX and EX_DC fields.
Option Strict Off
Option Explicit On
Imports Common
Imports Common.DCAPT_MODULE
Imports DataSetLibrary.FilePackage

Partial Friend Class GBER_PRC
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Set to True only by the cancel button before the form closes.
    ''' </summary>
    Private flgCan As Boolean
    ''' <summary>
    ''' Number of matches stored in EX_DC by D_Search; it is incremented before each store, so slot
    ''' 0 is skipped when it starts at zero.
    ''' </summary>
    Private EX_CNT As Short
    ''' <summary>
    ''' Current upper bound of EX_DC's second dimension; D_Search raises it by 100 whenever EX_CNT
    ''' passes it.
    ''' </summary>
    Private EX_MAX As Short
    ''' <summary>
    ''' Match pairs from D_Search: row 0 holds the searched code and row 1 holds the matching table
    ''' code, indexed by EX_CNT.
    ''' </summary>
    Private EX_DC(,) As Short

#Region "ASCIIボタン処理"
    ''' <summary>
    ''' Import button handler: it validates column numbers and shape names, parses the file named in
    ''' Label5(0), merges the records, writes reports, and saves the settings.
    ''' </summary>
    Private Sub Cmd_ASCII_ClickEvent(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Cmd_ASCII_0.Click, _Cmd_ASCII_1.Click
        Dim Index As Short = Array.IndexOf(Cmd_ASCII, eventSender)
        'アパーチャー理論寸法入力
        Dim ff As Short
        Dim ppos(4) As Short
        Dim knm(6) As String
        ' Only button 0 runs the import; any other index just hides the F2 panel.
        ff = Index
        If ff <> 0 Then
            F2.Visible = False
            Exit Sub
        End If

        ' A True result from Set_Text stops the import before any checks are made.
        If Set_Text() = True Then Exit Sub

        '開始バイトはすべて入力されているか
        Dim i, ii As Short
        ' The five column numbers must each be at most 20 and must not repeat, and the first two
        ' must be set. On a rejected entry a message is shown and that LB4 entry is reopened
        ' through LB4_Click.
        For i = 0 To 4
            ii = Val(LB4(i).Text)
            If ii > 20 Then
                MsgBox(UpgradeUtility.ResourcesGetString(7850), MsgBoxStyle.OkOnly, UpgradeUtility.ResourcesGetString(1562))
                LB4_Click(LB4(i), New System.EventArgs())
                Exit Sub
            End If
            If Array.IndexOf(ppos, ii) <> -1 Then
                MsgBox(UpgradeUtility.ResourcesGetString(6573), MsgBoxStyle.OkOnly, UpgradeUtility.ResourcesGetString(1562))
                LB4_Click(LB4(i), New System.EventArgs())
                Exit Sub
            End If
            If i < 2 And ii = 0 Then
                MsgBox(UpgradeUtility.ResourcesGetString(7852), MsgBoxStyle.OkOnly, UpgradeUtility.ResourcesGetString(1562))
                LB4_Click(LB4(i), New System.EventArgs())
                Exit Sub
            End If
            ppos(i) = ii
        Next

        '実在データか
        For i = 0 To 6
            knm(i) = Trim(Lb2(i).Text)
            If knm(i) = "" Then
                MsgBox(UpgradeUtility.ResourcesGetString(7851), MsgBoxStyle.OkOnly, UpgradeUtility.ResourcesGetString(1562))
                Exit Sub
            End If
        Next

        Dim n As Integer

        Dim DC() As DCAPT
        ' Element 0 of DC is never filled by the parse loop, so records start at index 1 and "no
        ' data" means a length of 1.
        ReDim_UTILITY.DoReDim(DC, 0, False)

        Dim DCN As String
        DCN = Label5(0).Text

        ' Rejected source lines are written to Work.txt in TEMP_DIR, and that file is opened only
        ' if at least one error occurred.
        Dim rp As New FileUtility.ReportOut(PathUtility.TEMP_DIR & "Work.txt", False)
        rp.WriteLine(UpgradeUtility.ResourcesGetString(1571) + DCN + "]")
        rp.WriteLine("")

        Dim vDiv As String
        ' The comma delimiter is used when Opt4(0) is checked; otherwise fields are separated by
        ' spaces.
        vDiv = IIf(Opt4(0).Checked = True, ",", " ")

        Dim idx As Boolean
        ' idx starts True when Opt3(0) is unchecked, so that exactly one first line is thrown
        ' away, then it is cleared.
        idx = IIf(Opt3(0).Checked = True, False, True)

        Dim errF As Boolean
        errF = False
        Dim SR As New System.IO.StreamReader(DCN, FileUtility.Encode)
        Try
        While SR.Peek <> -1

            Dim SBUF, jis As String
            SBUF = SR.ReadLine
            If idx = True Then 'エラースキップ の場合
                idx = False
                GoTo STP
            End If

            ' The raw line is kept in jis so error reports show it as read, before trimming.
            jis = SBUF

            SBUF = SBUF.Trim
            If SBUF = "" Then GoTo STP
            ' Tabs become spaces and runs of spaces collapse to one, so space-separated columns
            ' split cleanly; for example "D10<tab>  C   0.5" becomes "D10 C 0.5".
            SBUF = SBUF.Replace(Chr(9), " ")
            While SBUF.Contains("  ") = True
                SBUF = SBUF.Replace("  ", " ")
            End While
            SBUF = SBUF.Trim

            'データの抽出
            Dim inS(), inD() As String
            ' Lines without the delimiter are skipped silently, not reported.
            If SBUF.IndexOf(vDiv) = -1 Then GoTo STP
            ReDim inS(20)
            ' The split uses both ":" and the delimiter, so "D10:C,0.5" gives three fields. Only
            ' the first 21 fields are copied, and any field that is not present stays Nothing.
            inD = SBUF.Split(New Char() {CType(":", Char), CType(vDiv, Char)})
            Array.Clear(inS, 0, 20)
            For i = 0 To Math.Min(inD.Count - 1, 20)
                inS(i) = inD(i)
            Next

            Dim knk As String
            If inS.Length = 1 Then GoTo STP
            ' Column numbers are 1-based. A missing field trims to an empty string and fails the
            ' length check below.
            knk = Trim(inS(ppos(0) - 1))
            If knk Is Nothing OrElse knk.Length < 2 Then
                errF = True
                rp.WriteLine("D CODE ERROR:: " + jis)
                GoTo STP
            End If
            ' A leading "D" is dropped, so "D12" is read as 12, which then has to pass the 10 to
            ' 9999 range check.
            If knk.First = "D" Then knk = knk.Substring(1)

            If CaseUtility.Range(Val(knk), 10, 9999) = False Then
                errF = True
                rp.WriteLine("D CODE Over:: " + jis)
                GoTo STP
            End If

            'データ追加
            ReDim_UTILITY.DoReDim(DC, DC.Length, True)
            DC(DC.Length - 1).cd = Val(knk)

            '形状:
            knk = Trim(inS(ppos(1) - 1))
            DC(DC.Length - 1).typ = 0
            ' A trailing comma is removed from each stored name, and that trimmed form is what
            ' gets saved to the parameter file. The shape field matches either a whole name or one
            ' of its comma-separated aliases: with knm(1) = "R,RECT", a field of "RECT" gives typ
            ' 1. If nothing matches, the type stays 0.
            For i = 0 To 6
                If knm(i).Last = "," Then
                    knm(i) = Trim(Strings.Left(knm(i), knm(i).Length - 1))
                End If

                If knk = knm(i) Then
                    DC(DC.Length - 1).typ = i
                    Exit For
                ElseIf Array.IndexOf(knm(i).Split(","c), knk) <> -1 Then
                    DC(DC.Length - 1).typ = i
                    Exit For
                End If
            Next i

            'サイズ①:幅
            knk = Trim(inS(ppos(2) - 1))
            ' A bare "i" is rejected. Otherwise a trailing i/I is stripped and then a leading X/Y,
            ' so "X1.5i" becomes 1.5.
            If knk = "i" Or knk = "I" Then
                errF = True
                rp.WriteLine("SIZE 1 ERROR:: " + jis)
                GoTo STP
            End If
            If Strings.Right(knk, 1) = "i" Or Strings.Right(knk, 1) = "I" Then knk = Strings.Left(knk, knk.Length - 1)

            If Strings.Left(knk, 1) = "X" Or Strings.Left(knk, 1) = "Y" Then knk = Strings.Right(knk, knk.Length - 1)

            ' The 0 to 9999 range applies to the raw value, before any unit conversion.
            If CaseUtility.Range(Val(knk), 0, 9999) = False Then
                errF = True
                rp.WriteLine("SIZE 1 ERROR:: " + jis)
                GoTo STP
            End If
            ' Opt2(1) means inches and Opt2(2) means mils; Opt2(0) leaves the value as
            ' millimetres. For example 0.05 inch becomes 1.27 mm, and 50 mil becomes 50 × 25.4 /
            ' 1000 = 1.27 mm.
            If Opt2(1).Checked = True Then knk = Val(knk) * 25.4     'mm変換 inch→mm
            If Opt2(2).Checked = True Then knk = (Val(knk) * 25.4) / 1000.0      'mm変換 mil→mm

            DC(DC.Length - 1).R(0) = Val(knk)


            ' Type 0 uses the width only; every other type also reads the length column.
            If DC(DC.Length - 1).typ <> 0 Then
                '長さ
                knk = Trim(inS(ppos(3) - 1))
                If knk = "i" Or knk = "I" Then
                    errF = True
                    rp.WriteLine("SIZE 2 ERROR:: " + jis)
                    GoTo STP
                End If
                If Strings.Right(knk, 1) = "i" Or Strings.Right(knk, 1) = "I" Then knk = Strings.Left(knk, knk.Length - 1)
                If Strings.Left(knk, 1) = "X" Or Strings.Left(knk, 1) = "Y" Then knk = Strings.Right(knk, knk.Length - 1)

                If CaseUtility.Range(Val(knk), 0, 9999) = False Then
                    errF = True
                    rp.WriteLine("SIZE 2 ERROR:: " + jis)
                    GoTo STP
                End If
                If Opt2(1).Checked = True Then knk = Val(knk) * 25.4     'mm変換 inch→mm
                If Opt2(2).Checked = True Then knk = (Val(knk) * 25.4) / 1000.0      'mm変換 mil→mm

                DC(DC.Length - 1).R(1) = Val(knk)
                ' For types 1, 3 and 4 a zero length copies the width, so 0.8 and 0 are stored as
                ' 0.8 by 0.8. All other non-zero types go on to read a third size.
                If DC(DC.Length - 1).typ = 1 Or DC(DC.Length - 1).typ = 3 Or DC(DC.Length - 1).typ = 4 Then
                    If DC(DC.Length - 1).R(1) = 0 Then DC(DC.Length - 1).R(1) = DC(DC.Length - 1).R(0)
                Else

                    'サイズ③:幅③
                    knk = Trim(inS(ppos(4) - 1))
                    If knk = "i" Or knk = "I" Then
                        errF = True
                        rp.WriteLine("SIZE 3 ERROR:: " + jis)
                        GoTo STP
                    End If
                    If Strings.Right(knk, 1) = "i" Or Strings.Right(knk, 1) = "I" Then knk = Strings.Left(knk, knk.Length - 1)

                    If CaseUtility.Range(Val(knk), 0, 9999) = False Then
                        errF = True
                        rp.WriteLine("SIZE 3 ERROR:: " + jis)
                        GoTo STP
                    End If


                    If Opt2(1).Checked = True Then knk = Val(knk) * 25.4     'mm変換 inch→mm
                    If Opt2(2).Checked = True Then knk = (Val(knk) * 25.4) / 1000.0      'mm変換 mil→mm

                    DC(DC.Length - 1).R(2) = Val(knk)
                End If
            End If

STP:
        End While
        Finally
        ' The reader and the error report are closed even if parsing throws.
        SR.Close()
        SR.Dispose()
        rp.Close()
        rp.Dispose()
        End Try
        If errF = True Then
            MsgBox(UpgradeUtility.ResourcesGetString(2109), MsgBoxStyle.OkOnly, UpgradeUtility.ResourcesGetString(1562))
            ShellUtility.Wpad(PathUtility.TEMP_DIR & "Work.txt")
        End If


        'データチェック
        If DC.Length <= 1 Then
            ' With no valid record the panel is hidden and the board's aperture table is left
            ' unchanged.
            MsgBox(UpgradeUtility.ResourcesGetString(2096), MsgBoxStyle.OkOnly, UpgradeUtility.ResourcesGetString(1562))
            F2.Visible = False
            Exit Sub
        End If

        ' The summary table goes to a separate Work.txt in PUT_DIR, reusing rp now that the error
        ' report is closed.
        rp = New FileUtility.ReportOut(PathUtility.PUT_DIR & "Work.txt", False)


        'データセット
        Dim dc3 As Integer
        ' dc3 tracks the table size as new entries are appended, and dc0 keeps the starting size
        ' so the code can tell whether anything was added.
        dc3 = BoadFileModule.DC_TBL_MAX
        Dim dc0 As Integer = dc3

        Dim k3, k4 As Short
        For i = 1 To DC.Length - 1
            k3 = DC(i).cd
            For k4 = 1 To BoadFileModule.DC_TBL_MAX
                ' If the code already exists at position k4 of DC_TBL, the entry at that same
                ' index of the board's aperture collection gets the new type and sizes. Its code
                ' is kept, and nothing is appended.
                If k3 = BoadFileModule.DC_TBL(k4).cd Then
                    '同開始コードあり　追加しない
                    Dim DT As DCAPT = CType(CType(DataSetLibrary.DataSet.ActiveBoardFile(), BaseFile).Apt, PrimitiveDataCollection(Of DCAPT)).GetAt(k4)
                    DT.typ = DC(i).typ
                    DT.R(0) = DC(i).R(0)
                    DT.R(1) = DC(i).R(1)
                    DT.R(2) = DC(i).R(2)
                    CType(DataSetLibrary.DataSet.ActiveBoardFile(), BaseFile).Apt.SetAt(k4, DT)
                    GoTo STP1
                End If
            Next k4


            Dim DD As New DCAPT()
            DD.cd = DC(i).cd
            DD.typ = DC(i).typ
            DD.R(0) = DC(i).R(0)
            DD.R(1) = DC(i).R(1)
            DD.R(2) = DC(i).R(2)
            ' An unknown code is appended: the collection is resized to dc3 entries and the record
            ' is stored at the new last index.
            dc3 += 1
            CType(CType(DataSetLibrary.DataSet.ActiveBoardFile(), BaseFile).Apt, PrimitiveDataCollection(Of DCAPT)).ReDimDatas(True, dc3)
            CType(DataSetLibrary.DataSet.ActiveBoardFile(), BaseFile).Apt.SetAt(dc3, DD)

STP1:
        Next

        If dc3 > dc0 Then
            ' Only when entries were appended, element 0's code is set to the new count, which is
            ' the count D_Search reads from DC_TBL(0).cd. The collection is then sorted.
            CType(CType(DataSetLibrary.DataSet.ActiveBoardFile(), BaseFile).Apt, AptCollection).Setcd(0, dc3)
            CType(DataSetLibrary.DataSet.ActiveBoardFile(), BaseFile).Apt.Sort()
        End If

        '良品記録
        MsgBox(Str(DC.Length - 1) + UpgradeUtility.ResourcesGetString(7853), MsgBoxStyle.OkOnly, UpgradeUtility.ResourcesGetString(5360))


        rp.WriteLine(Space(5) + UpgradeUtility.ResourcesGetString(7854) + DCN + "]")
        rp.WriteLine("")

        Dim DCN0(8) As String
        Dim DCN1(8) As Short
        '1234567890123456789012345678901234567890
        '                ----------------
        '   DNO    寸    法         形 状
        '   --- :      --- .  --- .  ----------------
        '    12 :  -1.123 .-12.123 .-12.123   COUNTER
        '1234567890123456789012345678901234567890
        '         1         2         3         4
        DCN0(0) = UpgradeUtility.ResourcesGetString(3515)
        DCN0(1) = UpgradeUtility.ResourcesGetString(3932)
        DCN0(2) = UpgradeUtility.ResourcesGetString(5834)
        DCN0(3) = UpgradeUtility.ResourcesGetString(6499)
        DCN0(4) = UpgradeUtility.ResourcesGetString(6870)
        DCN0(5) = UpgradeUtility.ResourcesGetString(3556)
        DCN0(6) = UpgradeUtility.ResourcesGetString(3558)
        DCN0(7) = "       "  '2009.12.06
        DCN1(0) = 1
        DCN1(1) = 2
        DCN1(2) = 3
        DCN1(3) = 2
        DCN1(4) = 2
        DCN1(5) = 3
        DCN1(6) = 3
        DCN1(7) = 1

        rp.WriteLine(UpgradeUtility.ResourcesGetString(205))
        rp.WriteLine("----------------------------------------")
        For i = 1 To DC.Length - 1
            Dim jis As String
            jis = DCN0(DC(i).typ) + "   "
            ' Sizes are printed with the "##0.000" format and joined by ":", so a type 1 record
            ' with sizes 0.8 and 1.2 prints "0.800:1.200".
            Select Case DCN1(DC(i).typ)
                Case 1
                    jis = jis + Format(DC(i).R(0), "##0.000") + "            "
                Case 2
                    jis = jis + Format(DC(i).R(0), "##0.000") + ":" + Format(DC(i).R(1), "##0.000") + "      "
                Case 3
                    jis = jis + Format(DC(i).R(0), "##0.000") + ":" + Format(DC(i).R(1), "##0.000") + ":" + Format(DC(i).R(2), "##0.000")
            End Select
            jis = jis + "      "
            jis = "  D" + StringUtility.RSpace(Str(DC(i).cd), 6) + jis
            rp.WriteLine(jis)
        Next i
        rp.Close()
        rp.Dispose()
        ShellUtility.Wpad(PathUtility.PUT_DIR & "Work.txt")

        'パラメータ書き込み
        Dim w_PRM As ASCII_PARA
        ' The parameter record stores the column numbers in Poji 0 to 4 and the shape names in
        ' knm. Poji(5) holds the checked unit option index, Poji(6) is 0 when Opt3(0) is checked,
        ' and Poji(7) is 1 when the comma delimiter is chosen.
        w_PRM.Initialize()
        For n = 0 To 4
            w_PRM.Poji(n) = ppos(n)
        Next
        For n = 0 To 6
            w_PRM.knm(n) = knm(n)
        Next
        For n = 0 To 2
            If Opt2(n).Checked = True Then w_PRM.Poji(5) = n : Exit For
        Next
        If Opt3(0).Checked = True Then w_PRM.Poji(6) = 0 Else w_PRM.Poji(6) = 1
        If Opt4(0).Checked = True Then w_PRM.Poji(7) = 1 Else w_PRM.Poji(7) = 0

        ' The settings are written only after a successful import, not when the import is
        ' cancelled or finds no data.
        FileUtility.BinaryPutOriginal(Of ASCII_PARA)(PathUtility.SYS_DIR & "APTEXT.PRM", w_PRM)

        F2.Visible = False

    End Sub
#End Region
    ''' <summary>
    ''' Cancel handler: if the table count in DC_TBL(0) is zero, the aperture collection is rebuilt
    ''' with one entry, code 10, type 0, size 0.1, before the form closes.
    ''' </summary>
    Private Sub CMD_END_ClickEvent(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CMD_END.Click
        'キャンセル
        If BoadFileModule.DC_TBL(0).cd = 0 Then
            CType(DataSetLibrary.DataSet.ActiveBoardFile(), BaseFile).Apt.Clear()
            CType(CType(DataSetLibrary.DataSet.ActiveBoardFile(), BaseFile).Apt, PrimitiveDataCollection(Of DCAPT)).ReDimDatas(True, 1)

            Dim dA As New DCAPT()
            dA.Initialize()
            dA.cd = 10
            dA.typ = 0
            dA.R(0) = 0.1
            CType(DataSetLibrary.DataSet.ActiveBoardFile(), BaseFile).Apt.SetAt(1, dA)
        End If

        flgCan = True
        Me.Close()
    End Sub

    ''' <summary>
    ''' Shows message 107 through MSG_DISP while the pointer is over the cancel button.
    ''' </summary>
    Private Sub CMD_END_MouseMoveEvent(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles CMD_END.MouseMove
        Dim Cnt As Short = 107
        MSG_DISP(Cnt)
    End Sub


#Region "コード→ASCIIコード変換"
    ''' <summary>
    ''' Converts DD0 in place through the code table CC. A zero byte ends the input, a byte of 64 is
    ''' dropped, and any other byte is replaced by CC(byte). The results overwrite DD0, which is
    ''' resized whenever the output count differs, and DD0_Cnt is updated to match. ERR_RTN is only
    ''' ever set to 1, so the caller has to clear it first.
    ''' </summary>
    Private Sub EBCDC_TO_ASC(ByRef DD0() As Byte, ByRef DD0_Cnt As Long, ByRef CC() As Short, ByRef ERR_RTN As Integer)
        '引数       DD0()                             :  各桁ディマンション   
        '           DD0_Cnt                         :  配列長さカウンター   
        '           CC                                      :  コード　テーブル
        '                                                   :   引数両者に　値はセットされている   
        '                                                   :       返り値     DD1    : ASC2変換された内容   
        '           ERR_RTN                        :  0 正常
        '                                                   :   1 コード　異常   

        Dim i, j, k, id1 As Single
        Dim PT_CD_TMP As String = ""
        Dim BYTECNT As Short
        Dim DD1() As Byte
        Dim PT_CD, PT_K As Single
        '********************************************************

        id1 = DD0_Cnt
        ' The output buffer is twice the input length plus one, leaving room for two-byte codes.
        ReDim DD1(id1 * 2)
        id1 = 0
        For i = 0 To DD0_Cnt - 1

            j = DD0(i)

            If j < 0 Then

                'コード
                BYTECNT = 1
                ' In the two-byte branch the high part indexes CC with an offset of 128 and the
                ' low part indexes CC directly. Once this branch runs, BYTECNT makes the routine
                ' report an error on exit.
                PT_K = 32768 + j  '16進 0からＦＦＦＦ

                PT_CD = Int(PT_K / 256)  '上位アドレス 16進0からFF
                k = CC(PT_CD + 128)
                id1 = id1 + 1
                Mid(PT_CD_TMP, id1, 1) = Chr(k)    '文字列に1バイト入れる

                PT_CD = PT_K - (PT_CD * 256)  '下位アドレス 0-FF
                k = CC(PT_CD)
                DD1(id1) = k
                id1 = id1 + 1
            ElseIf j = 0 Then
                '終了マーク
                Exit For
            ElseIf j = 64 Then
                'スペース
                'カットする

            Else
                k = CC(j)
                ' A byte that maps to zero in CC is treated as an invalid code, and conversion
                ' stops at that byte.
                If k <> 0 Then
                    DD1(id1) = k
                    id1 = id1 + 1
                Else
                    ERR_RTN = 1
                    Exit For
                End If
            End If

        Next i

        '既存データ処理
        If id1 <> DD0_Cnt Then
            ' For example, five input bytes containing one 64 and a terminating zero at index 3
            ' give id1 = 2, so DD0 is cut to two converted bytes.
            ReDim DD0(id1 - 1)
            DD0_Cnt = id1
        End If

        For i = 0 To id1 - 1
            DD0(i) = DD1(i)
        Next

        'コードデータ入力
        If BYTECNT = 1 Then
            '異常コード
            ERR_RTN = 1
            Exit Sub

        End If
        '******************************************************************

    End Sub
#End Region

    ''' <summary>
    ''' Searches DC_TBL entries 1 to DC_TBL(0).cd for an aperture of the same type whose sizes are
    ''' each within 0.001. On the first hit it stores the pair (DC, table code) in EX_DC and returns
    ''' False; it returns True when nothing matches. Entries with codes of 10000 or more are
    ''' skipped, as are entries of any other type, and type 4 or any type not listed never matches.
    ''' </summary>
    Private Function D_Search(ByVal DC As Short, ByVal tp As Byte, ByVal w As Single, ByVal h As Single, ByVal arg3 As String, ByVal arg4 As String, ByVal arg5 As String) As Boolean
        '寸法テーブルより同一形状検索 

        Dim i As Integer
        With BoadFileModule.DC_TBL(0)
            For i = 1 To .cd
                If BoadFileModule.DC_TBL(i).cd >= 10000 Or BoadFileModule.DC_TBL(i).typ <> tp Then GoTo STP '2015/01/09
                Select Case tp
                    Case 0 '円
                        If Math.Abs(BoadFileModule.DC_TBL(i).R(0) - w) < 0.001 Then
                            EX_CNT += 1
                            If EX_CNT > EX_MAX Then
                                EX_MAX += 100
                                ReDim Preserve EX_DC(1, EX_MAX)
                            End If
                            EX_DC(0, EX_CNT) = DC
                            EX_DC(1, EX_CNT) = BoadFileModule.DC_TBL(i).cd
                            Return False
                        End If
                    Case 1, 3 '正方形 長方形
                        If Math.Abs(BoadFileModule.DC_TBL(i).R(0) - w) < 0.001 And Math.Abs(BoadFileModule.DC_TBL(i).R(1) - h) < 0.001 Then
                            EX_CNT += 1
                            If EX_CNT > EX_MAX Then
                                EX_MAX += 100
                                ReDim Preserve EX_DC(1, EX_MAX)
                            End If
                            EX_DC(0, EX_CNT) = DC
                            EX_DC(1, EX_CNT) = BoadFileModule.DC_TBL(i).cd
                            Return False
                        End If
                    Case 5, 6 'OCTAGON SQ_THEM  2017-12-15 追加
                        ' Types 5 and 6 compare three sizes taken from the string arguments. When
                        ' PP(1) is 1 these are multiplied by 25.4 before comparing, so 0.04 is
                        ' compared as 1.016.
                        If PP(1) = 1 Then
                            If Math.Abs(BoadFileModule.DC_TBL(i).R(0) - (arg3 * 25.4)) < 0.001 And Math.Abs((BoadFileModule.DC_TBL(i).R(1) - (arg4 * 25.4))) < 0.001 _
                                    And Math.Abs((BoadFileModule.DC_TBL(i).R(2) - (arg5 * 25.4))) < 0.001 Then
                                EX_CNT += 1
                                If EX_CNT > EX_MAX Then
                                    EX_MAX += 100
                                    ReDim Preserve EX_DC(1, EX_MAX)
                                End If
                                EX_DC(0, EX_CNT) = DC
                                EX_DC(1, EX_CNT) = BoadFileModule.DC_TBL(i).cd
                                Return False
                            End If
                        Else
                            If Math.Abs(BoadFileModule.DC_TBL(i).R(0) - arg3) < 0.001 And Math.Abs((BoadFileModule.DC_TBL(i).R(1) - arg4)) < 0.001 _
                                    And Math.Abs((BoadFileModule.DC_TBL(i).R(2) - arg5)) < 0.001 Then
                                EX_CNT += 1
                                If EX_CNT > EX_MAX Then
                                    EX_MAX += 100
                                    ReDim Preserve EX_DC(1, EX_MAX)
                                End If
                                EX_DC(0, EX_CNT) = DC
                                EX_DC(1, EX_CNT) = BoadFileModule.DC_TBL(i).cd
                                Return False
                            End If
                        End If

                    Case 2  'Rectangle
                        ' For type 2 the second stored size must be 0.6 times the width, so w =
                        ' 1.0 with h = 0.5 matches only R = 1.0, 0.6, 0.5.
                        If Math.Abs(BoadFileModule.DC_TBL(i).R(0) - w) < 0.001 And Math.Abs((BoadFileModule.DC_TBL(i).R(1) - (w * 0.6))) < 0.001 _
                                    And Math.Abs((BoadFileModule.DC_TBL(i).R(2) - h)) < 0.001 Then
                            EX_CNT += 1
                            If EX_CNT > EX_MAX Then
                                EX_MAX += 100
                                ReDim Preserve EX_DC(1, EX_MAX)
                            End If

                            EX_DC(0, EX_CNT) = DC
                            EX_DC(1, EX_CNT) = BoadFileModule.DC_TBL(i).cd
                            Return False
                        End If
                End Select
STP:
            Next i
        End With
        Return True
    End Function
End Class
