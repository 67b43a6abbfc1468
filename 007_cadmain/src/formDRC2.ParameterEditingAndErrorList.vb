' Shows per-parameter DRC result counts in the DRC tab, loads and saves the three parameter sets
' in FILE_LYOUT, lists the error positions of one rule and zooms the view onto a chosen one.
' Saving runs CheckParam first; Save As then calls SetInit(0) to snapshot the arrays and reset
' their flags and result slots, writes the files through PutPrmFile, and calls SetInit(1) to put
' the snapshot back. The display routines read result values from the exe arrays, using rsltyp to
' pick the column. Loading a file clears rsltyp before the tab is rebuilt.
Option Strict Off
Option Explicit On

Imports Microsoft.VisualBasic.compatibility
Imports System.Drawing.Drawing2D
Imports Common
Imports Common.Structures_MODULE
Imports DataSetLibrary
Imports DataSetLibrary.LogicLibrary
Imports DataSetLibrary.FileSystem
Imports DataSetLibrary.FilePackage

Partial Public Class formDRC2
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Snapshot arrays for the three parameter sets; SetInit(0) fills them and SetInit(1) copies
    ''' them back into FILE_LYOUT.
    ''' </summary>
    Dim ah() As Common.DRCPARA3
    Dim ak() As Common.DRCPARA
    Dim al() As Common.DRCPARA2

    ''' <summary>
    ''' Writes one condition-1 result into child control 5 of panel row id1+1; id2 = -1 blanks and
    ''' disables it. Result -1 shows black text with a resource string, 0 uses nercol, and any other
    ''' value uses errcol with its magnitude. For example, -3 gives Str(3) = " 3" followed by the
    ''' suffix string, while 5 gives " 5" with no suffix.
    ''' </summary>
    Private Sub DispDRC_Item(ByRef id1 As Short, ByRef id2 As Short)
        inhibit = True
        Dim flg As Boolean
        Dim Atr As String = ""
        If id2 = -1 Then
            flg = False
        Else
            flg = True
        End If
        ' Row controls sit at id1 + 1 in the panel, so index 0 of the panel is not a row.
        With GetGDTPanel.Controls.Item(id1 + 1).Controls.Item(5)
            If id2 <> -1 Then
                Select Case FILE_LYOUT.DRCP(id2).exe(rsltyp(1))
                    Case Is = -1
                        .ForeColor = System.Drawing.ColorTranslator.FromOle(&H0)
                        Atr = ResourcesGetString(4974)
                    Case Is = 0
                        .ForeColor = System.Drawing.ColorTranslator.FromOle(nercol)
                        Atr = ResourcesGetString(6868)
                    Case Else
                        .ForeColor = System.Drawing.ColorTranslator.FromOle(errcol)
                        Atr = Str(System.Math.Abs(FILE_LYOUT.DRCP(id2).exe(rsltyp(1))))
                        If FILE_LYOUT.DRCP(id2).exe(rsltyp(1)) < 0 Then
                            Atr = Atr & ResourcesGetString(5985)
                        End If
                End Select
            End If
            .Text = Atr
            .Enabled = flg
            ' DoEvents runs while inhibit is still True, so the label repaints before the flag is
            ' cleared.
            System.Windows.Forms.Application.DoEvents()
        End With
        inhibit = False
    End Sub

    ''' <summary>
    ''' Same scheme as DispDRC_Item, but reads DRC2 through rsltyp(2) and writes into child control
    ''' 11 of the row.
    ''' </summary>
    Private Sub DispDRC_Item2(ByRef id1 As Short, ByRef id2 As Short)
        inhibit = True
        Dim flg As Boolean
        Dim Atr As String = ""
        If id2 = -1 Then
            flg = False
        Else
            flg = True
        End If
        With GetGDTPanel.Controls.Item(id1 + 1).Controls.Item(11)
            If id2 <> -1 Then
                Select Case FILE_LYOUT.DRC2(id2).exe(rsltyp(2))
                    Case Is = -1
                        .ForeColor = System.Drawing.ColorTranslator.FromOle(&H0)
                        Atr = ResourcesGetString(4974)
                    Case Is = 0
                        .ForeColor = System.Drawing.ColorTranslator.FromOle(nercol)
                        Atr = ResourcesGetString(6868)
                    Case Else
                        .ForeColor = System.Drawing.ColorTranslator.FromOle(errcol)
                        Atr = Str(System.Math.Abs(FILE_LYOUT.DRC2(id2).exe(rsltyp(2))))
                        If FILE_LYOUT.DRC2(id2).exe(rsltyp(2)) < 0 Then
                            Atr = Atr & ResourcesGetString(5985)
                        End If
                End Select
            End If
            .Text = Atr
            .Enabled = flg
            System.Windows.Forms.Application.DoEvents()
        End With
        inhibit = False
    End Sub


    ''' <summary>
    ''' Fills the _Result controls for every DRC3 entry in one pass; ID runs on across entries, so
    ''' entry i's controls follow all controls of the entries before it.
    ''' </summary>
    Private Sub DispDRC_Item3()
        Dim ID As Integer = 0
        Dim c As Integer = 0
        inhibit = True
        Dim Atr As String = ""
        Dim i, j As Integer
        For i = 0 To FILE_LYOUT.DRC3.Length - 1
            ' When an entry has more than one layer, columns start at 1. For example, LCount 3
            ' reads columns 1 to 3, while LCount 1 reads only column 0; CheckParam skips column 0
            ' under the same rule.
            If ListData.LCount(i) > 1 Then
                c = 1
            Else
                c = 0
            End If
            For j = 0 To ListData.LCount(i) - 1
                With GetGDRCTab._Result(ID)
                    Select Case FILE_LYOUT.DRC3(i).exe(rsltyp(3), j + c)
                        Case Is = -1
                            .ForeColor = System.Drawing.ColorTranslator.FromOle(&H0)
                            Atr = ResourcesGetString(4974)
                        Case Is = 0
                            .ForeColor = System.Drawing.ColorTranslator.FromOle(nercol)
                            Atr = ResourcesGetString(6868)
                        Case Else
                            .ForeColor = System.Drawing.ColorTranslator.FromOle(errcol)
                            Atr = Str(System.Math.Abs(FILE_LYOUT.DRC3(i).exe(rsltyp(3), j + c)))
                            If FILE_LYOUT.DRC3(i).exe(rsltyp(3), j + c) < 0 Then
                                Atr = Atr & ResourcesGetString(5985)
                            End If
                    End Select
                    .Text = Atr
                    .Enabled = True
                    ID += 1
                End With
            Next j

        Next i
        System.Windows.Forms.Application.DoEvents()
        inhibit = False

    End Sub

    ''' <summary>
    ''' A cancelled dialog returns before anything changes. After a load, every rsltyp slot is reset
    ''' to 0 so the tab rebuilds against the first result column.
    ''' </summary>
    Private Sub cmdGet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGet.Click
        With New Common.DialogUtility.OpenFileDialogEX
            .DefaultExt = "DRC"
            .InitialDirectory = SYS_DIR
            .CheckFileExists = True  'ファイルが存在しない場合警告
            .CheckPathExists = True  'パスが存在しない場合警告
            .ReadOnlyChecked = True
            .Title = ResourcesGetString(2231)
            .Filter = ResourcesGetFilter(2229)
            .FileName = ""
            If .ShowDialog() = Windows.Forms.DialogResult.Cancel Then Exit Sub
            GetPrmFile(.FileName)
        End With
        Dim i As Integer
        For i = 0 To 3
            rsltyp(i) = 0
        Next i
        GetGDRCTab.ListRefresh()
        GetGDRCTab.UpdateSet()
    End Sub

    Private Sub cmdPut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPut.Click
        ' Validation runs before the dialog, so invalid parameters never reach the save prompt.
        If CheckParam() = False Then Exit Sub
        With New Common.DialogUtility.SaveFileDialogEX
            .DefaultExt = "DRC"
            .InitialDirectory = SYS_DIR
            .OverwritePrompt = True 'ファイル名が存在する場合、上書きするか問い合わせ
            .Title = ResourcesGetString(2230)
            .Filter = ResourcesGetFilter(2229)
            .FileName = ""
            If .ShowDialog() = Windows.Forms.DialogResult.Cancel Then Exit Sub
            ' The file is written between SetInit(0) and SetInit(1), so it gets flags set to 1 and
            ' result slots 0 and 1 set to -1. The in-memory arrays then return to their earlier
            ' values.
            SetInit(0)
            PutPrmFile(.FileName)        'パラメータファイルの出力
            SetInit(1)
        End With
    End Sub

    ''' <summary>
    ''' F = 0 snapshots and resets, F = 1 restores from the snapshot, and F = 2 erases the snapshot
    ''' arrays. On Error Resume Next lets any failing step be skipped without stopping the rest.
    ''' </summary>
    Private Sub SetInit(ByRef F As Short)
        On Error Resume Next

        Select Case F
            Case 0
                ReDim_UTILITY.DoReDim(Of Common.DRCPARA)(ak, prno(1) - 1)
                Dim i As Short
                Dim ii As Integer
                For i = 0 To prno(1) - 1
                    ak(i) = FILE_LYOUT.DRCP(i)
                    ' The live entry gets a cloned exe array before slots 0 and 1 are overwritten,
                    ' so the -1 writes go into a fresh array rather than the one ak(i) was taken
                    ' with.
                    FILE_LYOUT.DRCP(i).exe = ak(i).exe.Clone()
                    FILE_LYOUT.DRCP(i).flg = 1
                    FILE_LYOUT.DRCP(i).exe(0) = -1
                    FILE_LYOUT.DRCP(i).exe(1) = -1
                Next i
                ReDim_UTILITY.DoReDim(Of Common.DRCPARA2)(al, prno(2) - 1)
                For i = 0 To prno(2) - 1
                    al(i) = FILE_LYOUT.DRC2(i)
                    FILE_LYOUT.DRC2(i).exe = al(i).exe.Clone()
                    FILE_LYOUT.DRC2(i).flg = 1
                    FILE_LYOUT.DRC2(i).exe(0) = -1
                    FILE_LYOUT.DRC2(i).exe(1) = -1
                Next i

                ReDim_UTILITY.DoReDim(Of Common.DRCPARA3)(ah, prno(3) - 1)
                For i = 0 To prno(3) - 1
                    ah(i) = FILE_LYOUT.DRC3(i)
                    ' DRC3 uses two-dimensional exe and per-column flg arrays. Both are cloned
                    ' before SettingFlg and the -1 writes alter the live entry; columns 0 to 3 of
                    ' result rows 0 and 1 are then cleared.
                    FILE_LYOUT.DRC3(i).exe = ah(i).exe.Clone()
                    FILE_LYOUT.DRC3(i).flg = ah(i).flg.Clone()
                    Call SettingFlg(i, 1)
                    For ii = 0 To 3
                        FILE_LYOUT.DRC3(i).exe(0, ii) = -1
                        FILE_LYOUT.DRC3(i).exe(1, ii) = -1
                    Next ii
                Next i
            ' Restore copies back only the first prno counts of each set, the same counts used
            ' when the snapshot was taken.
            Case 1
                Dim i As Short
                For i = 0 To prno(1) - 1
                    FILE_LYOUT.DRCP(i) = ak(i)
                Next i
                For i = 0 To prno(2) - 1
                    FILE_LYOUT.DRC2(i) = al(i)
                Next i
                For i = 0 To prno(3) - 1
                    FILE_LYOUT.DRC3(i) = ah(i)
                Next i

            Case 2
                Erase ak
                Erase al
                Erase ah
        End Select
    End Sub

    ''' <summary>
    ''' Runs several independent passes and shows a message for each failure found; a failing pass
    ''' does not stop the later ones. When DRCP is Nothing, the function returns True at once and
    ''' none of the checks run.
    ''' </summary>
    Private Function CheckParam() As Boolean
        CheckParam = True
        Dim ERRNo As Integer
        Dim TL, ly, i, j As Integer
        Dim TT As String
        TT = ResourcesGetString(2232)
        If FILE_LYOUT.DRCP Is Nothing Then Return True
        For i = 0 To FILE_LYOUT.DRCP.Length - 1
            ' Pass 1 covers enabled DRCP entries. Each needs a ply in range and a nonzero
            ' ERR_Renamed whose TF_IX entry has its flag set; a zero value gives message 20019, an
            ' unset flag gives 20020. The pass stops at the first failing entry.
            If FILE_LYOUT.DRCP(i).flg <> 0 Then
                If Common.CaseUtility.Range(FILE_LYOUT.DRCP(i).ply, 0, BoadFileModule.PL_TBL(0).PNo) Then
                    If FILE_LYOUT.DRCP(i).ERR_Renamed <> 0 And BoadFileModule.TF_IX(FILE_LYOUT.DRCP(i).ERR_Renamed).flg <> 0 Then
                    Else
                        If FILE_LYOUT.DRCP(i).ERR_Renamed = 0 Then
                            ERRNo = 20019
                            MsgBox(Common.UpgradeUtility.ResourcesGetString(ERRNo, New String() {(i + 1)}), MsgBoxStyle.OkOnly, TT)
                        Else
                            ERRNo = 20020
                            MsgBox(Common.UpgradeUtility.ResourcesGetString(ERRNo, New String() {(i + 1)}), MsgBoxStyle.OkOnly, TT)
                        End If
                        CheckParam = False
                    End If
                Else
                    ERRNo = 20018
                    MsgBox(Common.UpgradeUtility.ResourcesGetString(ERRNo, New String() {(i + 1)}), MsgBoxStyle.OkOnly, TT)
                    CheckParam = False
                End If
                If CheckParam = False Then Exit For
            End If
        Next i
        ' Pass 2 checks every entry's ply against 0 to PNo-1. For an entry with flg = 1, a
        ' matching Pcnv entry whose L_ZOK lies between 61 and 120 switches the entry off and shows
        ' a message, but the result stays True.
        For i = 0 To FILE_LYOUT.DRCP.Length - 1
            ly = FILE_LYOUT.DRCP(i).ply
            If ly < 0 Or ly > (BoadFileModule.PL_TBL(0).PNo - 1) Then
                MsgBox(Common.UpgradeUtility.ResourcesGetString(10120) & vbLf & Common.UpgradeUtility.ResourcesGetString(10121) & "=" & (i + 1), MsgBoxStyle.OkOnly, Common.UpgradeUtility.ResourcesGetString(2562))
                CheckParam = False
            ElseIf FILE_LYOUT.DRCP(i).flg = 1 Then
                For TL = 1 To FileLyoutModule.Pcnv(0).PNo
                    If FileLyoutModule.Pcnv(TL).PNo = ly AndAlso (FileLyoutModule.Pcnv(TL).L_ZOK > 60 And FileLyoutModule.Pcnv(TL).L_ZOK < 121) Then
                        FILE_LYOUT.DRCP(i).flg = 0
                        MsgBox(Common.UpgradeUtility.ResourcesGetString(10122) & vbLf & Common.UpgradeUtility.ResourcesGetString(10121) & "=" & (i + 1), MsgBoxStyle.OkOnly, Common.UpgradeUtility.ResourcesGetString(2562))
                        Exit For
                    End If
                Next TL
            End If
        Next i
        Dim c As Integer
        For i = 0 To FILE_LYOUT.DRC3.Length - 1
            ' Pass 3 covers enabled DRC3 entries. Each enabled column needs a nonzero ErrLay with
            ' its TF_IX flag set; the first bad column ends that entry's check, and the next entry
            ' is still examined.
            If FILE_LYOUT.DRC3(i).flg(0) <> 0 Then
                For c = 0 To 3
                    If c = 0 And ListData.LCount(i) <> 1 Then
                        c = 1
                    End If
                    If FILE_LYOUT.DRC3(i).flg(c) = 0 Then Continue For
                    If FILE_LYOUT.DRC3(i).ErrLay(c) <> 0 And BoadFileModule.TF_IX(FILE_LYOUT.DRC3(i).ErrLay(c)).flg <> 0 Then
                        Continue For
                    End If

                    If FILE_LYOUT.DRC3(i).ErrLay(c) = 0 Then
                        ERRNo = 20019
                        MsgBox(Common.UpgradeUtility.ResourcesGetString(ERRNo, New String() {(i + 1)}), MsgBoxStyle.OkOnly, TT)
                    Else
                        MsgBox(Common.UpgradeUtility.ResourcesGetString(1580) & "(No." & (i + 1) & ")", MsgBoxStyle.OkOnly, TT)
                    End If
                    CheckParam = False
                    If CheckParam = False Then Exit For
                Next c
            End If
        Next i
        ' Pass 4 needs the CL of every active ArDRC entry to match some DRCG NO. When the search
        ' finds none, it leaves i equal to noDRCG, and that is the failure test.
        For j = 0 To mdlPTN_Input.nArDRC - 1
            If mdlPTN_Input.ArDRC(j).fg <> 0 Then
                For i = 0 To FileLyoutModule.noDRCG() - 1
                    If FileLyoutModule.DRCG(i).NO = mdlPTN_Input.ArDRC(j).CL Then Exit For
                Next
                If i >= FileLyoutModule.noDRCG() Then
                    MsgBox(Common.UpgradeUtility.ResourcesGetString(20049, New String() {mdlPTN_Input.ArDRC(j).CL, mdlPTN_Input.ArDRC(j).NO}), MsgBoxStyle.OkOnly, TT)
                    CheckParam = False
                    Exit For
                End If
            End If
        Next j

        ' Pass 5 applies the same lookup to SigTbl entries 0 to SigTbl(0).col that have bit &H2
        ' set in SEL.
        For j = 0 To FileLyoutModule.SigTbl(0).col
            If (FileLyoutModule.SigTbl(j).SEL And &H2) = 0 Then Continue For
            For i = 0 To FileLyoutModule.noDRCG() - 1
                If FileLyoutModule.DRCG(i).NO = FileLyoutModule.SigTbl(j).clr Then Exit For
            Next i
            If i >= FileLyoutModule.noDRCG() Then
                MsgBox(Common.UpgradeUtility.ResourcesGetString(20021, New String() {FileLyoutModule.SigTbl(j).clr, FileLyoutModule.SigTbl(j).SIG}), MsgBoxStyle.OkOnly, TT)
                CheckParam = False
                Exit For
            End If
        Next j

    End Function
    ''' <summary>
    ''' With no argument the name comes from B_FILE_NAME (the Save button path). Three sibling files
    ''' with extensions DRC, DR2 and DR3 are each deleted and rewritten, and the matching UpdFlg
    ''' slots are cleared.
    ''' </summary>
    Private Sub PutPrmFile(Optional ByRef fp As String = "")
        Dim F As String
        If fp = "" Then
            F = FileLyoutModule.B_FILE_NAME
        Else
            F = fp
        End If
        Dim T As String
        T = ChangeExtention(F, "DRC")
        FileDelete(T)
        BinaryPut(Of DRCPARA)(T, FILE_LYOUT.DRCP)
        UpdFlg(1) = False
        T = ChangeExtention(F, "DR2")
        FileDelete(T)
        ' DR2 is written only when DRC2 has entries, so an empty set leaves no DR2 file after the
        ' delete.
        If FILE_LYOUT.DRC2 IsNot Nothing AndAlso FILE_LYOUT.DRC2.Length > 0 Then
            BinaryPut(Of DRCPARA2)(T, FILE_LYOUT.DRC2)
        End If
        UpdFlg(2) = False
        T = ChangeExtention(F, "DR3")
        FileDelete(T)
        BinaryPut(Of DRCPARA3)(T, FILE_LYOUT.DRC3)
        UpdFlg(3) = False

    End Sub


    '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
    '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
    '    ＤＲＣ条件設定
    Public Sub NotifyGapEnd(ByRef RT As Boolean)
        ' The tab list is rebuilt only when RT is True.
        If RT = True Then GetGDRCTab.ListRefresh()
    End Sub
    Public Function GetGapPrmID() As Integer
        ' Returns the tab's current _ClrNo.
        GetGapPrmID = GetGDRCTab._ClrNo
    End Function

    ''' <summary>
    ''' Fills the error panel with the stored positions for rule type tp, entry id and side sd. el
    ''' and en are shown in the title, and en also sizes ErrPosList. Nothing happens unless the form
    ''' is in the normal window state, ErrPos has entries and the active result column is 0.
    ''' </summary>
    Public Sub RErrList(tp As Integer, id As Integer, sd As Integer, el As Integer, en As Integer)
        If Me.WindowState <> System.Windows.Forms.FormWindowState.Normal Then Exit Sub
        If ErrPos Is Nothing Then Exit Sub
        If ErrPos.Count = 0 Then Exit Sub
        If rsltyp(mdlPTN_Input.BDRCType) <> 0 Then Exit Sub
        TextBox1.Visible = False
        Pnl_ErrList.Visible = True
        lblTitle.Top = 6
        lblTitle.Left = 6
        Dim Tmp As String = ""
        Dim key As String
        Dim tid As Integer
        Dim seqid As Integer
        Dim errid As Integer
        Dim ErrPos1 As New Structures_MODULE.XY00

        Dim Tmp1 As String = ""
        Dim Tmp2 As String = ""
        Dim Tmp3 As String = ""
        Dim Tmp4 As String = ""

        Select Case tp
            Case 1
                Tmp1 = ResourcesGetString(8322)  '条件1
            Case 2
                Tmp1 = ResourcesGetString(8323)  '条件2
            Case 3
                Tmp1 = ResourcesGetString(8332)  '多層
        End Select
        Select Case sd
            Case 0
                Tmp2 = ResourcesGetString(7191)                   '前方
            Case 1
                Tmp2 = ResourcesGetString(9858)                   '終端側
            Case 2
                Tmp2 = ResourcesGetString(9859)                   '始端側
            Case 3
                Tmp2 = ResourcesGetString(3468)                   '後方
        End Select

        Tmp3 = ResourcesGetString(11427)            '位置数
        Tmp4 = ResourcesGetString(11428)            '総数

        ' Only type 3 includes the side text in the title.
        If tp = 3 Then
            Tmp = Tmp1 & " : No." & id + 1 & " : " & Tmp2 & " : " & Tmp3 & " " & el
        Else
            Tmp = Tmp1 & " : No." & id + 1 & " : " & Tmp3 & " " & el
        End If

        lblTitle.Text = Tmp & vbCrLf & Tmp4 & " " & en

        ListRErr.Visible = True
        ListRErr.Size = New System.Drawing.Size(200, 150)
        ListRErr.Top = lblTitle.Top + lblTitle.Height + 6
        ListRErr.Left = lblTitle.Left
        Me.Text = ResourcesGetString(8158)
        frmType = 1
        Me.ListRErr.Items.Clear()
        ' ErrPosList runs parallel to the list items, so a list index selects the stored position
        ' in ListRErr_Click.
        ReDim ErrPosList(en - 1)
        Dim i As Integer = 0
        For Each key In ErrPos.Keys
            ' Keys are split by position: character 1 is the type, characters 2 and 3 are the
            ' entry index, and character 4 is the side. For example, key "1052" gives type 1,
            ' entry 5 and side 2.
            errid = Integer.Parse(Mid(key, 1, 1))
            tid = Integer.Parse(Mid(key, 2, 2))
            seqid = Integer.Parse(Mid(key, 4, 1))
            If errid = tp AndAlso tid = id AndAlso seqid = sd Then
                ErrPos1 = ErrPos(key)
                Dim tx As String = "(" & ErrPos1.x1.ToString & "," & ErrPos1.y1.ToString & ")"
                ' An x2 below 20000 is shown as a two-point pair; otherwise only the first point
                ' is listed.
                If ErrPos1.x2 < 20000 Then
                    tx = tx & "-(" & ErrPos1.x2.ToString & "," & ErrPos1.y2.ToString & ")"
                End If
                ListRErr.Items.Add(tx)
                ErrPosList(i) = ErrPos1
                i += 1
            End If
        Next key
    End Sub

    Private Sub cmdRtn_Click()
        Pnl_ErrList.Visible = False
        TextBox1.Visible = True
        frmType = 0
        System.Windows.Forms.Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Builds a box around the selected error, pads it by 5% of the larger drawing extent, centres
    ''' ViewPoint on it, sets BAI from whichever axis constrains the window, then calls
    ''' ZOOM_out_prc. For example, with extents 100 by 50 and a single point (10,20), the box is 4.9
    ''' to 15.1 by 14.9 to 25.1. With a window ratio of 0.75, height governs and BAI = 50 / 10.2 /
    ''' Zooms_Key.
    ''' </summary>
    Private Sub ListRErr_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListRErr.Click

        Dim ASPECT As Double
        Dim t1, t2 As Double
        Dim pos As Common.Structures_MODULE.XY00

        Dim p As String = CType(sender, ListBox).SelectedIndex
        If CInt(p) < 0 Then Exit Sub
        pos = ErrPosList(p)
        Dim minx, miny, maxx, maxy As Double
        ' Two-point entries use their corners in either order; single points get a box of ±0.1 so
        ' the width is never zero.
        If pos.x2 < 20000 Then
            If pos.x1 > pos.x2 Then
                minx = pos.x2
                maxx = pos.x1
            Else
                minx = pos.x1
                maxx = pos.x2
            End If
            If pos.y1 > pos.y2 Then
                miny = pos.y2
                maxy = pos.y1
            Else
                miny = pos.y1
                maxy = pos.y2
            End If
        Else
            minx = pos.x1 - 0.1
            miny = pos.y1 - 0.1
            maxx = pos.x1 + 0.1
            maxy = pos.y1 + 0.1
        End If
        t1 = X_MAX - X_MIN
        t2 = Y_MAX - Y_MIN
        If t1 > t2 Then ASPECT = t1 Else ASPECT = t2
        ASPECT = ASPECT * 0.05
        minx = minx - ASPECT
        miny = miny - ASPECT
        maxx = maxx + ASPECT
        maxy = maxy + ASPECT
        Dim pf As New PointF(CSng((minx + maxx) / 2), CSng((miny + maxy) / 2))
        ViewPoint = pf

        ' Comparing the box's height/width ratio with the window's picks the axis that must fit,
        ' so the whole box stays visible.
        If (maxy - miny) / (maxx - minx) > (w_height / w_width) Then
            BAI = CSng((Y_MAX - Y_MIN) / (maxy - miny) / Zooms_Key)
        Else
            BAI = CSng((X_MAX - X_MIN) / (maxx - minx) / Zooms_Key)
        End If
        ZOOM_out_prc()

    End Sub

    ''' <summary>
    ''' Moves GBHelp into OpenHelp, hides the page that was shown before, and shows the page picked
    ''' by the sender's name minus one. For example, a name of "3" shows av(2). The panel is placed
    ''' at the top right with a 5-pixel margin.
    ''' </summary>
    Public Sub Help(ByVal sender As Object, ByVal e As System.EventArgs)
        OpenHelp.Controls.Clear()
        GBHelp.av(OpenHelpNo).Visible = False
        OpenHelp.Controls.Add(GBHelp)
        ' Late binding reads the sender's name, so that name must parse as an integer.
        OpenHelpNo = CInt(CType(sender, Object).name) - 1
        GBHelp.Top = 18
        GBHelp.Left = OpenHelp.Width - GBHelp.Width - 5

        GBHelp.Visible = True
        GBHelp.av(OpenHelpNo).Visible = True
        GBHelp.BringToFront()
    End Sub

    ''' <summary>
    ''' Saves to the default file name without the SetInit snapshot, so flags and results are
    ''' written as they currently stand.
    ''' </summary>
    Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSave.Click
        If CheckParam() = False Then Exit Sub
        PutPrmFile()        'パラメータファイルの出力
    End Sub

    ''' <summary>
    ''' Does nothing while the tab is disabled; otherwise every execute checkbox is ticked.
    ''' </summary>
    Private Sub btnAllCheck_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAllCheck.Click
        With GetGDRCTab
            If .Enabled = False Then Exit Sub
            Dim i As Integer
            For i = 0 To ._ExeCute.Count - 1
                ._ExeCute.Item(i).Checked = True
            Next
        End With
    End Sub

    ''' <summary>
    ''' Does nothing while the tab is disabled; otherwise every execute checkbox is cleared.
    ''' </summary>
    Private Sub btnAllUnCheck_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAllUnCheck.Click
        With GetGDRCTab

            If .Enabled = False Then Exit Sub
            Dim i As Integer
            For i = 0 To ._ExeCute.Count - 1
                ._ExeCute.Item(i).Checked = False
            Next
        End With
    End Sub

End Class
