' Lets the user pick files for the layer table and, when automatic layering is on, sorts them by
' content and gives Gerber files layer attributes taken from their names. SetGinFile opens the
' file dialog, then calls SET_GBR_AUTO to record each file's kind in a shared array (0
' Gerber-like, 1 NC tool file, 2 delimited list, 3 photo-data list, 99 undecided). It then calls
' SET_ZOKU_AUTO to turn the names of kind-0 files into attribute codes stored in S_DT, so the two
' calls must run in that order. Files of kind 0 or below become S_DT rows and appear in the ten
' visible grid rows. Files of kind 1, 2 and 3 are written to LOOP_NC.TXT in the temp folder
' instead.
Option Strict Off
Option Explicit On

Imports DataSetLibrary.DataSet
Imports DataSetLibrary.FilePackage

Imports Common
Imports Common.FileUtility
Imports Common.PathUtility
Imports Common.UpgradeUtility

Partial Friend Class GBER_PRC
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Shows the full path of each visible row's file when the pointer rests on its name box.
    ''' </summary>
    Public ToolTip1 As System.Windows.Forms.ToolTip
    ''' <summary>
    ''' Highest S_DT index that holds a file; multiselected files are appended at DISP_MAX + 1, and
    ''' the value sets the scroll range.
    ''' </summary>
    Public DISP_MAX As Integer
    ''' <summary>
    ''' Screen row r shows S_DT(DISP_TOP + r + 1).
    ''' </summary>
    Private DISP_TOP As Integer '一番上の行に対応するフォーマットのソース番号(Index)

    ''' <summary>
    ''' Splits each Gerber file name (GLAY(i) &lt;= 0) on "-" and "_" and reads layer numbers and
    ''' keywords from the tokens to get an attribute code. It looks that code up in Pcnv and fills
    ''' S_DT, starting from row 1.
    ''' </summary>
    Private Sub SET_ZOKU_AUTO(ByVal k As Integer, ByRef Fnm() As String, ByVal GLAY() As Short)
        Dim nsu, mng, i, j, pnum, Ipnum, Kyou, URA, GBR_NM As Short
        ' Maps an inner layer number to an attribute code; only filled when the board has more
        ' than four layers, otherwise every entry stays 0.
        Dim Kyou2(63) As Short
        Dim dum(10) As String
        Dim Moji1, Moji2, si, gbr, Botm As String
        Dim GOTIS As Short

        nsu = 0
        With BoadFileModule.PL_TBL(0)
            Ipnum = CShort(.PNo - 1)

        End With
        If Ipnum > 3 Then
            For i = 1 To FileLyoutModule.Pcnv(0).PNo
                If FileLyoutModule.Pcnv(i).PNo <> 1 And (FileLyoutModule.Pcnv(i).PNo < Ipnum) And FileLyoutModule.Pcnv(i).L_ZOK < 121 Then Kyou2(FileLyoutModule.Pcnv(i).PNo) = FileLyoutModule.Pcnv(i).L_ZOK
            Next i
            ' Layer numbers with no Pcnv code get consecutive codes from 31; e.g. if only layer 2
            ' is known, layers 3, 4 and 5 get 31, 32 and 33. Filling stops once code 60 has been
            ' given.
            mng = 31
            For i = 2 To 63
                If (Kyou2(i) = 0) Then
                    Kyou2(i) = mng
                    mng += 1
                End If
                If (mng > 60) Then Exit For
            Next i
        End If

        Moji1 = ""
        Moji2 = ""
        Kyou = 0
        Array.Clear(dum, 0, 10)
        ' First pass: Kyou becomes the highest layer number named in any Gerber file (L1, L2 and
        ' L4 give 4), and that layer is treated as the bottom copper below.
        For i = 1 To k
            If (0 >= GLAY(i)) Then
                si = Fnm(i)
                dum = si.Split(CChar("-"), CChar("_"))
                pnum = CShort(dum.Count - 1)
                For j = 0 To pnum
                    GOTIS = CShort(InStr(dum(j), "."))
                    ' Cuts an extension, so "L2.GBR" becomes "L2", but only when the dot is past
                    ' the second character and is not the last character.
                    If (GOTIS > 2) And (GOTIS < Len(dum(j))) Then
                        dum(j) = Microsoft.VisualBasic.Left(dum(j), GOTIS - 1)
                    End If
                    If (Len(dum(j)) > 1) And (Len(dum(j)) < 4) Then
                        If (Microsoft.VisualBasic.Left(dum(j), 1) = "L") Then
                            Call MojiSep(dum(j), Moji1, Moji2)
                            If (Moji1 = "L") And (Moji2 <> "") Then
                                If Val(Moji2) > Kyou Then Kyou = Val(Moji2)
                            End If
                        End If
                    End If
                    GOTIS = CShort(InStr(dum(j), "PATTERN"))
                    ' A token such as "L3PATTERN" also counts: Val of "3PATTERN" reads the leading
                    ' 3.
                    If (GOTIS > 2) _
                        And (Microsoft.VisualBasic.Left(dum(j), 1) = "L") _
                        AndAlso ((Mid(dum(j), 2, 1) >= "0") And (Mid(dum(j), 2, 1) <= "9")) Then

                        si = Microsoft.VisualBasic.Right(dum(j), Len(dum(j)) - 1)
                        mng = Val(si)
                        If mng > Kyou Then Kyou = mng
                    End If

                Next j
            End If

        Next i

        ' Second pass: works out an attribute code per Gerber file; nsu counts only these files,
        ' so their results fill S_DT rows 1, 2, ... in order.
        For i = 1 To k
            If 0 >= GLAY(i) Then
                nsu += 1

                si = Fnm(i)
                dum = si.Split(CChar("-"), CChar("_"))
                pnum = CShort(dum.Count - 1)
                ' URA marks the back side, GBR_NM the attribute code and mng the layer number; all
                ' three are reset for each file.
                URA = 0
                GBR_NM = 0
                mng = 0
                For j = 0 To pnum
                    GOTIS = CShort(InStr(dum(j), "."))
                    If (GOTIS > 1) And (GOTIS < Len(dum(j))) Then
                        dum(j) = Microsoft.VisualBasic.Left(dum(j), GOTIS - 1)
                    End If
                    If (dum(j) = "BOTTOM" _
                        Or dum(j) = "B" _
                        Or InStr(dum(j), "半田") > 0) Then
                        URA = 1
                    End If

                    ' A name made of a single token, TOP or BOTTOM, decides the code at once.
                    If ((pnum = 0) And (dum(j) = "TOP")) Then
                        GBR_NM = 2
                        Exit For
                    End If
                    If ((pnum = 0) And (dum(j) = "BOTTOM")) Then
                        GBR_NM = 12
                        Exit For
                    End If
                    If (Len(dum(j)) > 1) And (Len(dum(j)) < 4) Then
                        If (Microsoft.VisualBasic.Left(dum(j), 1) = "L") Then
                            Call MojiSep(dum(j), Moji1, Moji2)
                            If (Moji1 = "L") And (Moji2 <> "") Then
                                mng = Val(Moji2)
                                ' The layer equal to Kyou is the bottom, except when Kyou is 1,
                                ' where the only layer stays top.
                                If (Kyou <> 1) And (mng = Kyou) Then URA = 1
                                GBR_NM = 2
                                Continue For
                            ElseIf (Moji2 = "") And (Len(Moji1) > 2) Then
                                Moji1 = Microsoft.VisualBasic.Right(Moji1, Len(Moji1) - 1)

                                gbr = ""
                                For GOTIS = 1 To Len(Moji1)
                                    If (Mid(Moji1, GOTIS, 1) < "0") Or (Mid(Moji1, GOTIS, 1) > "9") Then Exit For
                                    gbr = gbr & Mid(Moji1, GOTIS, 1)
                                Next GOTIS
                                If gbr <> "" Then
                                    mng = Val(gbr)
                                    If mng = Kyou Then URA = 1
                                    GBR_NM = 2
                                    Continue For
                                End If
                            End If
                        End If
                    End If
                    If dum(j) = "CORNERMARK" Then
                        GBR_NM = 1
                        Exit For
                    End If
                    If dum(j) = "GAIKEI" Or dum(j) = "OUTLINE" Then
                        GBR_NM = 23
                        Exit For
                    End If


                    ' Any L-plus-digit token records its layer number, so "L12X" gives mng 12 even
                    ' when later tokens set the kind.
                    If Microsoft.VisualBasic.Left(dum(j), 1) = "L" _
                           AndAlso ((Mid(dum(j), 2, 1) >= "0") And (Mid(dum(j), 2, 1) <= "9")) Then

                        si = Microsoft.VisualBasic.Right(dum(j), Len(dum(j)) - 1)
                        gbr = ""
                        For GOTIS = 1 To Len(si)
                            If (Mid(si, GOTIS, 1) < "0") Or (Mid(si, GOTIS, 1) > "9") Then Exit For
                            gbr = gbr & Mid(si, GOTIS, 1)
                        Next GOTIS
                        mng = Val(gbr)
                    End If

                    ' These checks run in sequence, so a token matching several keywords keeps the
                    ' last one, e.g. "SRPATTERN" ends as 4.
                    If InStr(dum(j), "PATTERN") > 0 Or InStr(dum(j), "PATT") > 0 Or InStr(dum(j), "パターン") > 0 Then GBR_NM = 2
                    If InStr(dum(j), "SILK") > 0 Or InStr(dum(j), "SILKSCREEN") > 0 Or InStr(dum(j), "シルク") > 0 Then GBR_NM = 3
                    If InStr(dum(j), "RESIST") > 0 Or InStr(dum(j), "SOLDERMASK") > 0 Or InStr(dum(j), "SR") > 0 Or InStr(dum(j), "レジスト") > 0 Then GBR_NM = 4
                    If InStr(dum(j), "METAL") > 0 Or InStr(dum(j), "METALMASK") > 0 Or InStr(dum(j), "メタルマスク") > 0 Then GBR_NM = 5

                    ' For these two-letter codes, the first letter picks silk, resist or metal
                    ' mask and B marks the back side.
                    If dum(j) = "SA" Or dum(j) = "RA" Or dum(j) = "MA" _
                      Or dum(j) = "SB" Or dum(j) = "RB" Or dum(j) = "MB" Then
                        Botm = dum(j)
                        If Botm = "SA" Then GBR_NM = 3 : Exit For
                        If Botm = "SB" Then GBR_NM = 3 : URA = 1 : Exit For
                        If Botm = "RA" Then GBR_NM = 4 : Exit For
                        If Botm = "RB" Then GBR_NM = 4 : URA = 1 : Exit For
                        If Botm = "MA" Then GBR_NM = 5 : Exit For
                        If Botm = "MB" Then GBR_NM = 5 : URA = 1 : Exit For
                    End If

                Next j
                ' Copper resolution with Kyou = 4: L1 stays 2 (top), L4 becomes 12 (bottom), and
                ' L2 takes Kyou2(2).
                If GBR_NM = 2 Then
                    If URA <> 0 Then
                        GBR_NM = 12
                    ElseIf (mng <> 0) And (mng <> 1) Then
                        If mng = Kyou Then
                            GBR_NM = 12
                        Else
                            GBR_NM = Kyou2(mng)
                        End If
                    End If
                End If
                ' Silk, resist and metal mask move to their back-side codes (3 becomes 13) when a
                ' back marker or any layer number above 1 was found.
                If (GBR_NM = 3) Or (GBR_NM = 4) Or (GBR_NM = 5) Then
                    If URA <> 0 Then
                        GBR_NM = GBR_NM + 10
                    ElseIf mng > 1 Then
                        GBR_NM = GBR_NM + 10
                    End If
                End If


                GOTIS = 0
                ' The first Pcnv entry with the same attribute supplies the layer number and the
                ' attribute name.
                For j = 1 To FileLyoutModule.Pcnv(0).PNo
                    If FileLyoutModule.Pcnv(j).L_ZOK = GBR_NM Then
                        S_DT(nsu).NO = FileLyoutModule.Pcnv(j).LNO
                        S_DT(nsu).ZOK = FileLyoutModule.Pcnv(j).L_ZOK
                        S_DT(nsu).ZOKNM = DataSetLibrary.DataSet.Instance.Atr.GetLayerNameFromZNo(FileLyoutModule.Pcnv(j).L_ZOK)
                        GOTIS = 1
                        Exit For
                    End If
                Next j

                ' When no layer has the code, board type 1 with Gerber.pcb gets a new source
                ' number GBR_NM + 51 registered in Tfix; e.g. back resist 14 gets 65.
                If (GOTIS = 0) And (GBR_NM <> 0) And (Global_Data_MODULE.BOARD_TYPE = 1) And (FileLyoutModule.B_FILE_NAME = PCB_DIR & "Gerber.pcb") Then

                    S_DT(nsu).NO = GBR_NM + 51
                    S_DT(nsu).ZOK = GBR_NM
                    S_DT(nsu).ZOKNM = DataSetLibrary.DataSet.Instance.Atr.GetLayerNameFromZNo(GBR_NM)

                    ActiveBoardFile.TFDT_SOU_set(CShort(GBR_NM + 51))
                    ActiveBoardFile.Tfix.SetLNO(GBR_NM + 51, CShort(GBR_NM + 51))
                    ActiveBoardFile.Tfix.SetL_ZOK(GBR_NM + 51, GBR_NM)
                    ActiveBoardFile.Tfix.SetPNo(GBR_NM + 51, CByte(mng))
                End If

            End If

        Next i
        ' Each attribute is kept only by the earliest row that holds it; later rows with the same
        ' ZOK are cleared.
        For i = 1 To k - 1
            If S_DT(i).NO <> 0 Then
                For j = i + 1 To k
                    If S_DT(i).ZOK = S_DT(j).ZOK Then
                        S_DT(j).NO = 0
                        S_DT(j).ZOK = 0
                        S_DT(j).ZOKNM = ""
                    End If
                Next j
            End If
        Next i
    End Sub

    ''' <summary>
    ''' Opens each file and reads up to about 100 lines to set Glay(SA) to its kind. It stops at the
    ''' first line that decides the kind.
    ''' </summary>
    Private Sub SET_GBR_AUTO(ByVal k As Integer, ByRef Fnm2() As String, ByRef Glay() As Short)
        Dim dum(20) As String

        Dim SA, NC, pnum1 As Integer
        Dim wg, n As Short
        Dim COM As String
        Dim kai, sen, sj As String
        Dim rs As System.IO.StreamReader
        ' Error 13 sets wg to 0 and execution carries on at the next statement; any other error
        ' shows a message box and then carries on.
        On Error GoTo L1

        ' The block-end character typed by the user, used to recognise NC lines.
        COM = TX_IN(0).Text

        Array.Clear(dum, 0, 20)
        For SA = 1 To k
            NC = 1
            kai = Fnm2(SA)
            ' 99 stays for skipped or undecided files, so SetGinFile neither adds them as rows nor
            ' lists them.
            Glay(SA) = 99

            If Microsoft.VisualBasic.Right(kai, 4) = ".pdf" Or Microsoft.VisualBasic.Right(kai, 4) = ".PDF" Then Continue For
            rs = Nothing
            rs = New System.IO.StreamReader(kai, Encode) '読み込むファイルのパス
            If rs Is Nothing Then Continue For
            Do
                sen = Trim(rs.ReadLine())
                If Len(sen) > 1 Then
                    ' Lines wrapped in "%" (parameter blocks) and G04 comment lines mark a Gerber
                    ' file.
                    If Len(sen) > 3 And Microsoft.VisualBasic.Left(sen, 1) = "%" And Microsoft.VisualBasic.Right(sen, 1) = "%" Then

                        Glay(SA) = 0
                        GoTo en

                    End If
                    If Microsoft.VisualBasic.Left(sen, 3) = "G04" Then

                        Glay(SA) = 0
                        GoTo en

                    End If
                    ' Lines that start with T, G, X, Y or D, or that end with the block-end
                    ' character, go to the NC checks.
                    If Microsoft.VisualBasic.Left(sen, 1) = "T" Then GoTo NC_Text
                    If Microsoft.VisualBasic.Left(sen, 1) = "G" Then GoTo NC_Text
                    If Microsoft.VisualBasic.Left(sen, 1) = "X" Then GoTo NC_Text
                    If Microsoft.VisualBasic.Left(sen, 1) = "Y" Then GoTo NC_Text
                    If Microsoft.VisualBasic.Left(sen, 1) = "D" Then GoTo NC_Text
                    If Microsoft.VisualBasic.Right(sen, 1) = COM Then GoTo NC_Text
                    dum = sen.Split(CChar(","), CChar(":"))
                    ' Counts fields holding a nonzero number. With two or more, reading continues;
                    ' otherwise the file becomes kind 2 only when bit &H1000 of PayViewer is set,
                    ' and reading stops either way.
                    If dum.Count > 4 Then ' レジスト座標のみのファイルを参照してしまっている L01.lst→Drill
                        wg = 0
                        For n = 0 To dum.Count - 1
                            sj = Microsoft.VisualBasic.Trim(dum(n))
                            If (sj <> "") Then
                                If (Val(sj) <> 0) Then
                                    wg += 1
                                End If
                            End If
                        Next n
                        If wg > 1 Then GoTo hh
                        If (DD_Data_MODULE.PayViewer And &H1000&) <> 0& Then
                            Glay(SA) = 2
                        End If
                        GoTo en
                    End If
                    GoTo hh
NC_Text:
                    pnum1 = 0
                    ' A line ending in a single block-end character, with X or Y followed by a
                    ' digit (e.g. "X100Y200" and that character), is taken as Gerber.
                    If (Len(sen) > 3) _
                        AndAlso (Microsoft.VisualBasic.Right(sen, 1) = COM) _
                        AndAlso (Microsoft.VisualBasic.Right(sen, 2) <> COM & COM) Then

                        If (InStr(sen, "X") > 0) AndAlso (InStr(sen, "Y") > 0) Then
                            pnum1 = InStr(sen, "X")
                            If (pnum1 > 0) Then
                                sj = Mid(sen, pnum1 + 1, 1)
                                If ((sj >= "0") AndAlso (sj <= "9")) Then
                                    Glay(SA) = 0 : GoTo en
                                End If
                            End If
                            pnum1 = InStr(sen, "Y")
                            If (pnum1 > 0) Then
                                sj = Mid(sen, pnum1 + 1, 1)
                                If ((sj >= "0") AndAlso (sj <= "9")) Then
                                    Glay(SA) = 0 : GoTo en
                                End If
                            End If

                        End If
                    End If
                    ' A tool line such as "T3" gives kind 1. If parsing raises error 13, wg
                    ' becomes 0, so the check fails and reading continues.
                    If Microsoft.VisualBasic.Left(sen, 1) = "T" Then
                        sen = Microsoft.VisualBasic.Right(sen, Len(sen) - 1)
                        wg = Integer.Parse(sen)
                        If wg > 0 Then Glay(SA) = 1 : GoTo en
                    End If
                    ' A line containing the photo-data-list heading gives kind 3.
                    If InStr(sen, "フォト データ リスト") > 0 Then
                        Glay(SA) = 3 : GoTo en
                    End If
                End If
hh:
                ' NC counts every line that did not decide the kind; after 100 such lines the file
                ' is left as 99.
                If NC = 100 Then
                    Glay(SA) = 99 : GoTo en
                End If
                NC += 1
            Loop While Not rs.EndOfStream
' The reader is closed on every path that reaches here, including early exits.
en:
            rs.Close()
            rs.Dispose()
        Next SA
        Exit Sub
L1:
        If Err.Number = 13 Then
            wg = 0
            Resume Next
        End If
        MsgBox("ERROR= " & Err.Number & " " & ErrorToString(), , "ERROR")
        Resume Next

    End Sub


    ''' <summary>
    ''' Fills the row at screen position index. An empty row accepts several files appended after
    ''' DISP_MAX; a filled row has its file replaced by a single choice.
    ''' </summary>
    Private Sub SetGinFile(ByRef index As Short)
        Dim index1 As Short
        Dim MaiGet_MODE As Short
        Dim OFD As DialogUtility.OpenFileDialogEX
        SOUNM.Visible = False
        index1 = DISP_TOP + index + 1
        ' A row that already has a file or a layer number goes into replace mode and is
        ' highlighted.
        If (Microsoft.VisualBasic.Len(S_DT(index1).FIL) > 0) Or (S_DT(index1).NO > 0) Then
            MaiGet_MODE = 1
            FIL_NM(index).BackColor = System.Drawing.Color.LemonChiffon
        Else
            MaiGet_MODE = 0
        End If


        OFD = New DialogUtility.OpenFileDialogEX
        OFD.FileName = ""
        If MaiGet_MODE = 0 Then
            OFD.Multiselect = True
        Else
            OFD.Multiselect = False
        End If
        If Auto_LAY.Checked Then
            OFD.Filter = ResourcesGetFilter(9522)
        Else
            OFD.Filter = ResourcesGetFilter(3270)
        End If

        OFD.Title = ResourcesGetString(1808)
        ' [OK]ボタンがクリックされたとき、存在しない
        'ファイル名が入力された場合に警告メッセージを表示する
        '(デフォルトでTrue)
        OFD.CheckFileExists = True

        If MaiGet_MODE = 0 Then
            OFD.InitialDirectory = ""
            OFD.FileName = ""
        Else
            OFD.FileName = S_DT(DISP_TOP + index + 1).FIL
        End If
        ' The dialog result is not read; a cancel is recognised by the empty file names checked
        ' next.
        OFD.ShowDialog()

        If IsNothing(OFD.FileNames) Then
            Exit Sub
        End If

        If OFD.FileName = "" Then Exit Sub


        Dim G_De As Short
        Dim k, wg As Short
        Dim PNO As Integer
        Dim WFA() As String
        Dim WFA2() As String
        Dim DDd() As Short
        Dim Zokusei_sen As String
        Dim IP As System.Collections.ArrayList
        FIL_PAS(0) = GetFilePath(OFD.FileName)
        ' Zero-filled, so without automatic layering every chosen file is treated as kind 0 and
        ' becomes a row.
        ReDim DDd(OFD.FileNames.Length)
        If Auto_LAY.Checked Then
            G_De = 1
            ' Automatic layering runs only when none of S_DT rows 1 to 10 has a layer number yet.
            For wg = 1 To 10
                If (S_DT(wg).NO <> 0) Then G_De = 0
            Next wg

            If G_De <> 0 Then
                k = OFD.FileNames.Length
                ' Arrays are 1-based to match the loops in SET_GBR_AUTO and SET_ZOKU_AUTO; index 0
                ' is unused.
                ReDim WFA(k)
                ReDim DDd(k)
                ReDim WFA2(k)
                G_De = 1
                For Each fname As String In OFD.FileNames
                    WFA(G_De) = UCase(GetFileName(fname))
                    WFA2(G_De) = fname
                    DDd(G_De) = 0
                    G_De += 1
                Next


                ' SET_ZOKU_AUTO relies on the kinds that SET_GBR_AUTO has just written into DDd.
                SET_GBR_AUTO(k, WFA2, DDd)
                SET_ZOKU_AUTO(k, WFA, DDd)
                ReDim WFA(0)

            End If
        End If
        k = 0
        For Each fname As String In OFD.FileNames
            k += 1
            ' Only kind 0 (or unclassified) files become rows; k keeps the position that matches
            ' DDd.
            If DDd(k) <= 0 Then

                If MaiGet_MODE = 1 Then
                    index1 = DISP_TOP + index + 1
                Else
                    DISP_MAX += 1
                    index1 = DISP_MAX
                End If
                S_DT(index1).FIL = fname
                ' SET_ZOKU assigns an attribute only to rows that automatic layering left without
                ' a number.
                If S_DT(index1).NO = 0 Then
                    Call SET_ZOKU(index1)
                End If

                ' Only rows inside the visible ten are redrawn; e.g. with DISP_TOP = 5, index1 =
                ' 12 is screen row 6.
                If index1 - DISP_TOP - 1 < 10 Then
                    Call FIL_LEN_SET(index1)

                    FIL_NM.Item(index1 - DISP_TOP - 1).Text = ING_FIL.Text
                    ToolTip1.SetToolTip(FIL_NM.Item(index1 - DISP_TOP - 1), S_DT(index1).FIL)
                    FIL_NM.Item(index1 - DISP_TOP - 1).BackColor = System.Drawing.Color.White

                    SNO.Item(index1 - DISP_TOP - 1).Text = CStr(S_DT(index1).NO)

                    ' The row's number box takes its palette colour from the layer's L_COL; 0
                    ' leaves it white.
                    PNO = BoadFileModule.TF_IX(S_DT(index1).NO).L_COL
                    If PNO = 0 Then
                        SNO.Item(index1 - DISP_TOP - 1).BackColor = System.Drawing.Color.White
                    Else
                        SNO.Item(index1 - DISP_TOP - 1).BackColor = System.Drawing.ColorTranslator.FromOle(PaletteRGB(PNO))
                    End If

                    S_NM.Item(index1 - DISP_TOP - 1).Text = S_DT(index1).ZOKNM
                End If
            End If

        Next
        ' With DISP_MAX = 14, the scroll maximum is 5.
        If DISP_MAX >= 10 Then
            V1.Enabled = True
            V1.Maximum = DISP_MAX - 9
        End If

        ' The list is rebuilt each time, so an old LOOP_NC.TXT is deleted first.
        Zokusei_sen = TEMP_DIR + "LOOP_NC" & ".TXT"
        FileDelete(Zokusei_sen)
        IP = New System.Collections.ArrayList
        IP.Clear()

        If Auto_LAY.Checked Then
            G_De = 0
            For wg = 1 To k
                If DDd(wg) = 1 Or DDd(wg) = 2 Or DDd(wg) = 3 Then G_De += 1
            Next wg
            If G_De <> 0 Then
                ' The first line holds the count of kind 1 to 3 files; Str gives it a leading
                ' space, e.g. " 3".
                IP.Add(Microsoft.VisualBasic.Str(G_De))

                ' Files are written grouped by kind, in the order 3, 1, 2, each as "kind,full
                ' path".
                For wg = 1 To k
                    If (DDd(wg) = 3) Then
                        IP.Add("3," & WFA2(wg))
                    End If
                Next wg
                For wg = 1 To k
                    If (DDd(wg) = 1) Then
                        IP.Add("1," & WFA2(wg))
                    End If
                Next wg
                For wg = 1 To k
                    If (DDd(wg) = 2) Then
                        IP.Add("2," & WFA2(wg))
                    End If
                Next wg
                ReportWriter(Zokusei_sen, IP)

            End If
        End If
        ' Both arrays are reset once the list is written.
        ReDim WFA2(0)
        ReDim DDd(0)

    End Sub

End Class
