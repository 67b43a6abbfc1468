' Builds and shows a parts list for the board data, sorts the pattern tables, previews one
' selected part, and exports the list to text or CSV. BUHIN_DATA_READ collects the distinct part
' names used by TF_DT records on indices 270–271, then fills LV1 with one row per flagged BF_IX
' entry whose name was collected. BUHIN_ICHIRAN_PRINT and PartsList_CSV read those LV1 rows back.
' BUHIN_DISP fits a view box around part RT and sets B_HYOURI_SW, then calls BUHIN_DATA_SET to
' store one TFDT record and seed RP_TBL, and finally repaints p1. The p1_Paint handler draws
' through DISP_BHN into a double buffer.
Option Strict Off
Option Explicit On

Imports Microsoft.VisualBasic.PowerPacks
Imports Common
Imports Microsoft.VisualBasic.Compatibility
Imports DataSetLibrary.FilePackage.FileLyoutModule
Imports DataSetLibrary.FilePackage.BaseFileModule
Imports DataSetLibrary.FilePackage.BfixModule
Imports DataSetLibrary.FilePackage.BoadFileModule
Imports Common.CAD_MODULE
Imports Common.BFIndex_MODULE
Imports Common.RP0_TBL_MODULE
Imports Common.DGP_TBL_MODULE
Imports Common.RX_Menu_MODULE
Imports Common.INP_COND_MODULE
Imports Common.ZMN_TBL_MODULE
Imports Common.DialogUtility
Imports Common.X_BUHIN_MODULE
Imports Common.DataStructure_MODULE
Imports Common.PathUtility
Imports DataSetLibrary.FilePackage.BoadFileModule.TFDT_structure
Imports Common.FileUtility
Imports Common.ReDim_UTILITY
Imports Common.UpgradeUtility
Imports Common.Declare_Nclstd

Partial Friend Class X_BUHIN_SRC
    Inherits HasTfdataGraphics

    '100 99/10/12 INS-S
    '100 INS-E

    '--- srt/chang [1999/11/02] -------------------->>>
    Private Sub srt16()
        '16x100 Sort
        Dim WBufPtr As PData
        Dim i, j, k, m, n, p As Short
        Dim md1, md2 As String
        md1 = "" : md2 = ""
        On Error GoTo ESC_srt16
        ' PTN16(0).TBL_No holds the entry count; only entries 1..n are sorted, and fewer than two
        ' entries need no sorting.
        n = PTN16(0).TBL_No
        If n < 2 Then Exit Sub

        ' Builds the Bname2 sort key from MojiSep's two outputs. Zeros inserted before md1 bring
        ' the key to 50 characters, so md1 values of different lengths line up in a string
        ' compare, e.g. md2 "R" and md1 "12" give "R", 47 zeros, then "12".
        For i = 1 To n
            MojiSep(PTN16(i).Bname, md2, md1)
            If md1 <> "" And Len(PTN16(i).Bname) < 50 Then _
               md1 = New String("0", 50 - Len(md2) - Len(md1)) & md1
            PTN16(i).Bname2 = md2 & md1
        Next i

        m = n
SRT_LOOP:
        ' Comb sort: the gap shrinks by a factor of 1.3 on each pass and is held at 1 at the end,
        ' e.g. n = 10 gives gaps 7, 5, 3, 2, 1, 1, and so on.
        m = Int(m / 1.3)
        If m < 1 Then m = 1
        j = 0
        k = n - m
        For i = 1 To k
            p = i + m
            If PTN16(i).Bname2 > PTN16(p).Bname2 Then
                WBufPtr = PTN16(i)
                PTN16(i) = PTN16(p)
                PTN16(p) = WBufPtr
                j = j + 1
            End If
        Next i
        ' Stops only after a gap-1 pass with no swaps, which leaves entries 1..n ascending by
        ' Bname2.
        If j = 0 And m = 1 Then Exit Sub
        GoTo SRT_LOOP
ESC_srt16:
        ' Resume Next carries on with the statement after the one that failed, so the sort keeps
        ' going after the message.
        MsgBox(Err.Number & ErrorToString(), , "srt16 ERROR")
        Resume Next
    End Sub
    ''' <summary>
    ''' Same key building and comb sort as srt16, applied to PTN24.
    ''' </summary>
    Private Sub srt24()
        '24x100 Sort
        Dim WBufPtr As PData
        Dim i, j, k, m, n, p As Short
        Dim md1, md2 As String
        md1 = "" : md2 = ""
        On Error GoTo ESC_srt24
        n = PTN24(0).TBL_No
        If n < 2 Then Exit Sub

        For i = 1 To n
            MojiSep(PTN24(i).Bname, md2, md1)
            If md1 <> "" And Len(PTN24(i).Bname) < 50 Then _
               md1 = New String("0", 50 - Len(md2) - Len(md1)) & md1
            PTN24(i).Bname2 = md2 & md1
        Next i

        m = n
SRT_LOOP:
        m = Int(m / 1.3)
        If m < 1 Then m = 1
        j = 0
        k = n - m
        For i = 1 To k
            p = i + m
            If PTN24(i).Bname2 > PTN24(p).Bname2 Then
                WBufPtr = PTN24(i)
                PTN24(i) = PTN24(p)
                PTN24(p) = WBufPtr
                j = j + 1
            End If
        Next i
        If j = 0 And m = 1 Then Exit Sub
        GoTo SRT_LOOP
ESC_srt24:
        MsgBox(Err.Number & ErrorToString(), , "srt24 ERROR")
        Resume Next
    End Sub
    ''' <summary>
    ''' Same key building and comb sort as srt16, applied to PTN36.
    ''' </summary>
    Private Sub srt36()
        '36x100 Sort
        Dim WBufPtr As PData
        Dim i, j, k, m, n, p As Short
        Dim md1, md2 As String
        md1 = "" : md2 = ""
        On Error GoTo ESC_srt36
        n = PTN36(0).TBL_No
        If n < 2 Then Exit Sub

        For i = 1 To n
            MojiSep(PTN36(i).Bname, md2, md1)
            If md1 <> "" And Len(PTN36(i).Bname) < 50 Then _
               md1 = New String("0", 50 - Len(md2) - Len(md1)) & md1
            PTN36(i).Bname2 = md2 & md1
        Next i

        m = n
SRT_LOOP:
        m = Int(m / 1.3)
        If m < 1 Then m = 1
        j = 0
        k = n - m
        For i = 1 To k
            p = i + m
            If PTN36(i).Bname2 > PTN36(p).Bname2 Then
                WBufPtr = PTN36(i)
                PTN36(i) = PTN36(p)
                PTN36(p) = WBufPtr
                j = j + 1
            End If
        Next i
        If j = 0 And m = 1 Then Exit Sub
        GoTo SRT_LOOP
ESC_srt36:
        MsgBox(Err.Number & ErrorToString(), , "srt36 ERROR")
        Resume Next
    End Sub
    '  [1999/3/6]
    '------- (4.04) ----- (add)[1999/10/8] --->>>
    Public Sub BUHIN_DATA_READ()
        Dim MM As String
        Dim i, LY As Short
        Dim BU_NO As Single
        Dim k, MAX_NO, B_IDX As Integer
        Dim NMC$
        Dim DDD() As String
        Dim DC As Short

        ' A zero SP(0) on entry 0 is set to B_NO + 1 through the board file's Bfix; the part loop
        ' below takes its upper bound from SP(0).
        If BF_IX(0).SP(0) = 0 Then
            ActiveBoardFile.Bfix.SetSP(0, 0, BF_IX(0).B_NO + 1)
        End If

        LV1.Items.Clear()

        ' DDD is a 1-based list of distinct part names, with DC as its count; element 0 is unused.
        ReDim DDD(0)
        DC = 0

        ' Scans TF_IX indices 270 and 271 and skips an index whose flag is 0 or whose SP equals
        ' EP, since it holds no records.
        LY = 270
        Do
            With TF_IX(LY)
                If .flg = 0 Or TF_IX(LY).SP = TF_IX(LY).EP Then GoTo LLL
            End With
            k = TF_IX(LY).SP
            MAX_NO = TF_IX(LY).EP
            ' Walks TF_DT from SP up to EP and skips records whose flag is 0. An IID 9 record
            ' moves k straight to R(0) without the increment, and Continue Do checks that new k
            ' against MAX_NO.
            Do While k < MAX_NO
                If TF_DT(k).flg = 0 Then GoTo CON1
                If TF_DT(k).IID = 9 Then
                    k = TF_DT(k).R(0)
                    Continue Do
                End If
                ' R(7) is the BF_IX index of the part a record uses. A linear search keeps each
                ' name once, and ReDim Preserve grows DDD by one slot per new name.
                B_IDX = TF_DT(k).R(7)
                NMC$ = BF_IX(B_IDX).B_NM_String
                For i = 1 To DC
                    If NMC$ = DDD(i) Then GoTo CON1
                Next i

                DC = DC + 1
                ReDim Preserve DDD(DC)
                DDD(DC) = NMC$
CON1:
                k = k + 1
            Loop
LLL:
            LY += 1
        Loop Until LY > 271 '[2.Release][1999/10/28] 271ﾋﾞｭｰｱｲﾃﾑ追加

        ' If no record references a part, a message is shown and LV1 stays empty.
        If DC = 0 Then
            MsgBox(ResourcesGetString(3007), , ResourcesGetString(5360))
            Exit Sub
        End If

        For BU_NO = 1 To BF_IX(BU_NO).SP(0) - 1
            If BF_IX(BU_NO).flg <> 1 Then GoTo CON_BH_1
            MM = ""
            For i = 0 To 49
                If BF_IX(BU_NO).B_NM(i) = 0 Then Exit For
                MM = MM & Chr(BF_IX(BU_NO).B_NM(i))
            Next i
            ' The row name is B_NM_String, and it must match one of the collected names for the
            ' part to be listed.
            MM = BF_IX(BU_NO).B_NM_String

            For i = 1 To DC
                If MM = DDD(i) Then GoTo SKASEL
            Next i

            GoTo CON_BH_1

SKASEL:
            ' Each row gets eight subitems prefilled with the name. Column 1 holds TNO, column 2
            ' the type, column 3 the side status, column 4 the BZ text, column 5 the BF_IX index,
            ' and column 6 the name.
            ITEMX = LV1.Items.Add(MM)

            For i = 1 To 8
                ITEMX.SubItems.Add(New ListViewItem.ListViewSubItem(Nothing, MM))
            Next i
            ITEMX.SubItems(6).Text = MM

            MM = BF_IX(BU_NO).TNO
            ' Space pads TNO to six characters on the left, e.g. "12" becomes "    12".
            ITEMX.SubItems(1).Text = Space(6 - Len(MM)) & MM

            ' A BTYP outside 0..99 gets a fixed resource text. Inside that range it is looked up
            ' in SYU_TBL, and a blank entry shows as the number plus ":????", e.g. "7:????".
            If BF_IX(BU_NO).BTYP < 0 Or BF_IX(BU_NO).BTYP > 99 Then
                MM = ResourcesGetString(1423)
            Else
                MM = Trim(SYU_TBL(BF_IX(BU_NO).BTYP))
                If MM = "" Then MM = Format(BF_IX(BU_NO).BTYP, "##0") & ":????"
            End If
            ITEMX.SubItems(2).Text = MM

            ' The SP/EP pairs of sides 0 and 1 pick one of four texts: both empty, side 0 only,
            ' both used, or side 1 only. If none of these holds, MM keeps the type text set above.
            If BF_IX(BU_NO).SP(0) = BF_IX(BU_NO).EP(0) And BF_IX(BU_NO).SP(1) = BF_IX(BU_NO).EP(1) Then
                MM = ResourcesGetString(5905)
            End If
            If BF_IX(BU_NO).SP(0) < BF_IX(BU_NO).EP(0) And BF_IX(BU_NO).SP(1) = BF_IX(BU_NO).EP(1) Then
                MM = ResourcesGetString(6737)
            End If
            If BF_IX(BU_NO).SP(0) < BF_IX(BU_NO).EP(0) And BF_IX(BU_NO).SP(1) < BF_IX(BU_NO).EP(1) Then
                MM = ResourcesGetString(2879)
            End If
            If BF_IX(BU_NO).SP(0) = BF_IX(BU_NO).EP(0) And BF_IX(BU_NO).SP(1) < BF_IX(BU_NO).EP(1) Then
                MM = ResourcesGetString(6738)
            End If

            ITEMX.SubItems(3).Text = MM

            If BF_IX(BU_NO).BZ = 0 Then
                MM = ResourcesGetString(5116)
            Else
                MM = ResourcesGetString(4959)
            End If
            ITEMX.SubItems(4).Text = MM

            ' Stores the BF_IX index so the row can be mapped back to its part.
            ITEMX.SubItems(5).Text = CStr(BU_NO)
CON_BH_1:
        Next BU_NO

        Erase DDD
    End Sub
    ''' <summary>
    ''' Turns up to j bytes of B into a string, one Chr per byte, and stops at the first zero byte,
    ''' e.g. bytes 65,66,0,67 with j = 4 give "AB".
    ''' </summary>
    Private Function BtoS(ByRef B() As Byte, ByRef j As Short) As String
        On Error GoTo ESC_BtoS
        Dim k As Short, MD As String
        MD = ""
        For k = 0 To j - 1
            If B(k) = 0 Then
                GoTo EXITOK
            End If
            MD = MD & Chr(B(k))
        Next k
EXITOK:
        BtoS = MD
        Exit Function
ESC_BtoS:
        k = MsgBox("BtoS " & Err.Number & ": " & ErrorToString(), , ResourcesGetString(1562))
        Resume Next
    End Function
    Public Sub BUHIN_DATA_SET()
        Dim DNO As Single
        Dim i As Short
        Dim B_NO As Single
        Dim hi_cr As String



        DNO = RT
        ' A negative RT leaves the data untouched.
        If DNO < 0 Then Exit Sub

        TFDT.flg = 1
        ' B_HYOURI_SW, set by BUHIN_DISP, picks index 270 and IID 11 for side 0, or index 271 and
        ' IID 12 for side 1.
        TFDT.L = 270 + B_HYOURI_SW
        TFDT.GNO = 0
        TFDT.RID = 1
        TFDT.typ = 17
        TFDT.POJ = 0
        TFDT.SGN = 99
        TFDT.DCD = 0
        TFDT.IID = B_HYOURI_SW + 11

        ' L(0) carries the part's B_NO, and L(1) carries its BF_IX index.
        WW1(0).L(0) = BF_IX(DNO).B_NO
        WW1(0).L(1) = DNO

        WW1(0).R(0) = 0
        WW1(0).R(1) = 0
        WW1(0).R(2) = 0

        hi_cr = ""

        ' Copies hi_cr into C as character codes, followed by a zero terminator.
        For i = 1 To Len(hi_cr)
            WW1(0).C(i - 1) = Asc(Mid(hi_cr, i, 1))
        Next i
        WW1(0).C(Len(hi_cr)) = 0

        ' PUTFIELD_TFDT packs WW1(0) into TFDT before the record is stored in the last slot below
        ' TF_IX(0).EP.
        PUTFIELD_TFDT(TFDT, WW1(0))
        B_NO = TF_IX(0).EP - 1
        ActiveBoardFile.Tfdt.SetAt(B_NO, TFDT)


        ' Resets RP_TBL to a single entry, number 0, whose p(1) and p(2) both point at the record
        ' just stored.
        ReDim_UTILITY.DoReDim(RP_TBL, 1, False)
        RP_TBL_CNT = 0
        bid(0) = 1

        i = RP_TBL_CNT
        RP_TBL(i).p(0) = 0
        RP_TBL(i).p(1) = B_NO
        RP_TBL(i).p(2) = B_NO
        RP_TBL(i).p(3) = -1
        RP_TBL(i).p(4) = -1


    End Sub
    Public Sub BUHIN_DISP()
        Dim SK, sx, sy, cx As Single
        Dim i As Short

        ' RT is the selected BF_IX index, and values below 1 are ignored.
        If RT < 1 Then Exit Sub
        If BF_IX(RT).SP(0) = BF_IX(RT).EP(0) And BF_IX(RT).SP(1) = BF_IX(RT).EP(1) Then

            MsgBox(ResourcesGetString(5906), , ResourcesGetString(6387))
        Else
            ' Shows side 0 if it has data and side 1 otherwise. CMD_B_DISP is shown only when both
            ' sides have data.
            If BF_IX(RT).SP(0) <> BF_IX(RT).EP(0) Then
                i = 0
                B_HYOURI_SW = 0
            Else
                i = 1
                B_HYOURI_SW = 1
            End If
            If i = 0 And BF_IX(RT).SP(1) <> BF_IX(RT).EP(1) Then
                CMD_B_DISP.Text = ResourcesGetString(5809)
                CMD_B_DISP.Visible = True
                B_HYOURI_SW = 0
            Else
                CMD_B_DISP.Visible = False
            End If


            bx1 = BF_IX(RT).x1(i)
            by1 = BF_IX(RT).y1(i)

            bx2 = BF_IX(RT).x2(i)
            by2 = BF_IX(RT).y2(i)

            ' A box with no width is replaced by a fixed square from -5 to 5.
            If bx1 = bx2 Then
                bx1 = -5
                bx2 = 5
                by1 = -5
                by2 = 5
            End If


            ' Enlarges the box by 1.3 about its centre, e.g. x 0..100 and y 0..50 become x
            ' -15..115 and y -7.5..57.5.
            SK = (by2 - by1) * 1.3
            sx = (bx2 - bx1) * 1.3

            cx = (bx1 + (bx2)) / 2
            sy = (by1 + (by2)) / 2
            bx1 = cx - sx / 2
            bx2 = cx + sx / 2
            by1 = sy - SK / 2
            by2 = sy + SK / 2

            ' Widens or heightens the box to p1's width-to-height ratio. In the example, 65/130 =
            ' 0.5 is at or below the threshold, so the height is recomputed from the width.
            If SK / sx > 0.7419354838709677 Then
                sx = SK * p1.Width / p1.Height
                bx1 = cx - sx / 2
                bx2 = cx + sx / 2

            Else
                SK = sx * p1.Height / p1.Width
                by1 = sy - SK / 2
                by2 = sy + SK / 2
            End If

            ' Scale factors come from p1's size in twips divided by p_twip. They are set before
            ' the refresh that triggers p1_Paint.
            MN_DOT_SIZE = (bx2 - bx1) / (VB6.PixelsToTwipsX(p1.Width) / p_twip)
            MN_POL_ZXC = (VB6.PixelsToTwipsX(p1.Width) * 1 / p_twip - 1) / (bx2 - bx1)
            MN_POL_ZYC = (VB6.PixelsToTwipsY(p1.Height) * 1 / p_twip - 1) / (by2 - by1)

            Call BUHIN_DATA_SET()
            p1.Refresh()

            ' Control.Refresh paints immediately, so the paint sees the one RP_TBL entry before
            ' the count is reset to -1.
            RP_TBL_CNT = -1

        End If

    End Sub
    Public Sub BUHIN_ICHIRAN_PRINT()
        On Error GoTo ESC_BUHIN_ICHIRAN_PRINT
        Dim K, BGCNT As Short
        Dim MM, MP, MOJI As String
        MM = PUT_DIR & ResourcesGetString(1119)

49:
        ' The error handler resumes past errors raised after label 49, so a failed delete does not
        ' stop the report.
        FileDelete(MM)
50:
        FileOpen(10, MM, OpenMode.Output, OpenAccess.[Default], OpenShare.[Default], -1)
        If Viewer_Datas.action_no = 1 Then
            PrintLine(10, ResourcesGetString(781))
        Else
            PrintLine(10, ResourcesGetString(779))
        End If
        PrintLine(10, "     ")
        ' The header names the board file with a CIX extension, using B_FILE_NAME when it is set
        ' and MASTER_F_PASS otherwise.
        If B_FILE_NAME <> "" Then
            MM = ChangeExtention(B_FILE_NAME, "CIX")
        Else
            MM = ChangeExtention(MASTER_F_PASS, "CIX")
        End If

        PrintLine(10, ResourcesGetString(241) & MM)
        PrintLine(10, ResourcesGetString(134) & DateString)
        PrintLine(10, "     ")
        PrintLine(10, ResourcesGetString(9207))
        PrintLine(10, "-----------------------------------------------------------------")

        For K = 0 To LV1.Items.Count - 1
            ITEMX = LV1.Items(K)
            BGCNT = BGCNT + 1
            ' Fixed-width row: sequence number in six characters, name in twenty, and TNO
            ' right-aligned in five. The type uses LenB byte length, so double-byte characters
            ' count twice, and a type over 11 bytes gets four leading spaces instead of alignment.
            MP = CStr(BGCNT) & Space(6 - Len(CStr(BGCNT)))


            MP = MP & LV1.Items(K).Text & Space(Math.Max(0, 20 - Len(LV1.Items(K).Text))) '[ 7] - [20] 変更 2001.1.11 着手 
            MP = MP & Space(5 - Len(Trim(ITEMX.SubItems(1).Text))) & Trim(ITEMX.SubItems(1).Text)

            MOJI = Trim(ITEMX.SubItems(2).Text)
            If LenB(MOJI) > 11 Then
                MP = MP & Space(4) & MOJI
            Else
                MP = MP & Space(12 - LenB(MOJI)) & MOJI
            End If
            MP = MP & Space(9 - Len(ITEMX.SubItems(3).Text)) & ITEMX.SubItems(3).Text
            MP = MP & "    " & ITEMX.SubItems(4).Text
            PrintLine(10, MP)
        Next K

        PrintLine(10, "-----------------------------------------------------------------")
        PrintLine(10, " ")
        PrintLine(10, " ")
        FileClose(10)
        Call WORD_PAD_EXE()
        Exit Sub
' No Resume follows, so any other error closes the file, shows a message and ends the report.
ESC_BUHIN_ICHIRAN_PRINT:
        If Erl() = 49 Then
            Resume Next
        End If
        FileClose(10)
        MsgBox(Err.Number & ErrorToString(), , "BUHIN_ICHIRAN_PRINT ERROR")
    End Sub

    Private Sub PartsList_CSV()
        On Error GoTo ESC_PartsList_CSV
        Dim saveFileCSV As New SaveFileDialogEX()
        Dim FNM As String
        Dim InFile As ReportOut
        With saveFileCSV  'CSVﾌｧｲﾙの自動規則
            .DefaultExt = "csv"
            .InitialDirectory = GBR_DIR
            .OverwritePrompt = True
            .Title = ResourcesGetString(7488)
            .Filter = ResourcesGetFilter(7489)
            .FileName = ""

            ' Cancelling the dialog writes nothing.
            If .ShowDialog = DialogResult.Cancel Then Exit Sub
            FNM = .FileName
        End With

        InFile = New ReportOut(FNM, False)

        '基本情報
        InFile.WriteLine(ResourcesGetString(9208))

        '部品リスト内容書き込み
        For i As Short = 0 To LV1.Items.Count - 1 Step 1
            ITEMX = LV1.Items.Item(i)
            ' Each CSV row holds a 1-based sequence number, the name, and the trimmed subitems 1
            ' to 3 (TNO, type and side status).
            Dim S As String = (i + 1) & "," & Trim(LV1.Items.Item(i).Text)
            For k As Short = 1 To 3 Step 1
                S &= "," & Trim(ITEMX.SubItems(k).Text)
            Next k
            InFile.WriteLine(S)
        Next i

        InFile.Close()
        Exit Sub
ESC_PartsList_CSV:
        ' Error 2 ends the export; other errors are reported and also end it.
        If Err.Number = 2 Then
            Exit Sub
        End If
        MsgBox(Err.Number & ErrorToString(), , "PartsList_CSV ERROR")
        ' After the message, control moves to the close step, which ignores any further errors
        ' while releasing the file.
        Resume CLOSE_PartsList_CSV
CLOSE_PartsList_CSV:
        On Error Resume Next
        If InFile IsNot Nothing Then InFile.Close()
    End Sub

    Private Sub p1_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles p1.Paint
        Dim CurrentContext As BufferedGraphicsContext = BufferedGraphicsManager.Current

        ' The off-screen buffer matches the visible clip area, so each paint draws with a fresh
        ' black background and the screen does not flicker.
        Dim BufferObj As BufferedGraphics = CurrentContext.Allocate(e.Graphics, _
                                                Rectangle.Ceiling(e.Graphics.VisibleClipBounds))

        BufferObj.Graphics.Clear(Color.Black)

        DISP_BHN(BufferObj.Graphics.GetHdc())
        ' The device context has to be released before Render, because GDI+ cannot use the
        ' buffer's Graphics while its HDC is held.
        BufferObj.Graphics.ReleaseHdc()

        BufferObj.Render()
        BufferObj.Render(e.Graphics)
        BufferObj.Dispose()
    End Sub
End Class
