' Fills the DRC result controls with colour-coded values, copies per-layer gap and DCD tables into
' the parameter file, and switches the form into a compact list of error coordinates. The layer
' helpers share elayBgn and elayEnd: elayInit marks all 256 slots empty, elaySet fills one slot
' from TF_IX, and elaySel then scans that slot's TF_DT range. elaySel and elayClrSel keep the run
' count in SEL_SP(0), with each run's start in SEL_SP(k) and its end in SEL_EP(k).
Imports Common
Imports Common.Structures_MODULE
Imports DataSetLibrary.FilePackage
Imports DataSetLibrary.FilePackage.BoadFileModule

Partial Public Class formDRC
    Inherits System.Windows.Forms.Form


    '----- フォームスケール用
    ' ａｄｄ　０４／０４／０５

    '
    ' 当面の　ＤＲＣ　ギャップを書き込む
    ' 予告

    Private Sub DispDRC_Item3()
        Dim nc00 As Integer
        Dim kp As Integer
        Dim pdc As String

        ' nc00 numbers the result controls one after another across every DRC3 entry, so entry i's
        ' values follow directly after those of entry i-1.
        nc00 = 0
        kp = 0
        inhibit = True
        pdc = ""

        ' When an entry has more than one value, kp shifts reading to start at column 1, so column
        ' 0 is never displayed for it; a single-valued entry reads column 0.
        For i = 0 To FILE_LYOUT.DRC3.Length - 1
            If ListData.LCount(i) > 1 Then
                kp = 1
            Else
                kp = 0
            End If
            For j = 0 To ListData.LCount(i) - 1
                With Me(2)._Result(nc00)
                    Select Case FILE_LYOUT.DRC3(i).exe(rsltyp(3), j + kp)
                        Case -1
                            .ForeColor = ColorTranslator.FromOle(&H0)
                            pdc = UpgradeUtility.ResourcesGetString(4974)
                        Case 0
                            .ForeColor = ColorTranslator.FromOle(nercol)
                            pdc = UpgradeUtility.ResourcesGetString(6868)
                        ' Any value other than -1 or 0 lands here, including negatives below -1.
                        ' For example, -3 shows Str(3), which is " 3" with VB's leading space,
                        ' followed by the suffix string 5985.
                        Case Else
                            .ForeColor = ColorTranslator.FromOle(errcol)
                            pdc = Str(Math.Abs(FILE_LYOUT.DRC3(i).exe(rsltyp(3), j + kp)))
                            If FILE_LYOUT.DRC3(i).exe(rsltyp(3), j + kp) < 0 Then
                                pdc = pdc & UpgradeUtility.ResourcesGetString(5985)
                            End If
                    End Select
                    .Text = pdc
                    .Enabled = True
                    nc00 = nc00 + 1
                End With
            Next
        Next
        ' inhibit is cleared only after DoEvents, so it is still True while the events queued by
        ' these text and colour changes are processed.
        Application.DoEvents()
        inhibit = False
    End Sub

    Public Sub NotifyGapEnd(ByRef RT As Boolean)
        ' Refresh happens only when RT is True; otherwise nothing is done.
        If RT Then
            Me(0).ListRefresh()
        End If
    End Sub

    Public Sub ReflectGap()
        Dim i As Integer, k As Integer, m As Integer, p As Integer

        ' The parameter file is loaded first, so entries whose layer is not matched keep their
        ' loaded values when PutPrmFile writes them back.
        GetPrmFile("")

        For i = 0 To prno(1) - 1
            For k = 0 To 63
                ' ply is 1-based while DRCG uses a 0-based layer index: ply 3 matches k = 2. A ply
                ' outside 1 to 64 matches nothing and leaves that entry unchanged.
                If k + 1 = FILE_LYOUT.DRCP(i).ply Then '該当層発見
                    For m = 0 To 35
                        For p = 0 To 10
                            FILE_LYOUT.DRCP(i).gap(m, p) = FileLyoutModule.DRCG(0).gap(k, m, p)
                            FILE_LYOUT.DRCP(i).DCD(m, p) = FileLyoutModule.DRCG(0).DCD(k, m, p)
                        Next p
                    Next m
                End If
            Next k
        Next i

        PutPrmFile("")
    End Sub

    Public Function GetGapPrmID() As Integer
        Return Me(0)._ClrNo
    End Function

    Public Sub RErrList(ByVal tp As Integer, ByVal id As Integer, ByVal sd As Integer, ByVal el As Integer, ByVal en As Integer)
        Dim i As Integer, k As Integer, m As Integer, ErrCnt As Integer
        Dim ErrPoint As XY00
        Dim Title0 As String
        Dim Title1 As String
        Dim S1 As String, s2 As String
        Dim SdStr As String
        Dim ckey As String

        ' Nothing is shown unless the form is in its normal state, some error positions exist, and
        ' rsltyp(BDRCType) is 0.
        If WindowState <> FormWindowState.Normal Then Exit Sub '最小化の際は、起動しない。
        If ErrPos Is Nothing Then
            Exit Sub
        ElseIf ErrPos.Count = 0 Then
            Exit Sub
        End If
        If rsltyp(BDRCType) <> 0 Then Exit Sub
        TableLayoutPanel1.Visible = False
        lblTitle.Visible = True
        lblTitle.Top = 6
        lblTitle.Left = 6

        Title0 = ""
        SdStr = ""
        s2 = ""
        Title1 = ""

        ' A tp other than 1, 2 or 3 leaves Title0 empty. The side text SdStr is used only when tp
        ' is 3.
        Select Case tp
            Case 1
                Title0 = UpgradeUtility.ResourcesGetString(8322)
            Case 2
                Title0 = UpgradeUtility.ResourcesGetString(8323)
            Case 3
                Title0 = UpgradeUtility.ResourcesGetString(8332)
        End Select
        Select Case sd
            Case 0
                SdStr = UpgradeUtility.ResourcesGetString(7191)
            Case 1
                SdStr = UpgradeUtility.ResourcesGetString(9858)
            Case 2
                SdStr = UpgradeUtility.ResourcesGetString(9859)
            Case 3
                SdStr = UpgradeUtility.ResourcesGetString(3468)
        End Select
        s2 = UpgradeUtility.ResourcesGetString(11427)
        Title1 = UpgradeUtility.ResourcesGetString(11428)

        If tp = 3 Then
            S1 = Title0 + " : No." + CStr(id + 1) + " : " + SdStr + " : " + s2 + " " + CStr(el)
        Else
            S1 = Title0 + " : No." + CStr(id + 1) + " : " + s2 + " " + CStr(el)
        End If
        lblTitle.Text = S1 + ControlChars.NewLine + Title1 + " " + CStr(en)
        ListRErr.Visible = True
        ListRErr.Size = New Size(200, 150)
        ListRErr.Top = lblTitle.Top + lblTitle.Height + 6
        ListRErr.Left = lblTitle.Left
        '
        cmdRtn.Visible = True
        cmdRtn.Top = ListRErr.Top + ListRErr.Height + 6
        ' Centres the button in the new client width, ListRErr.Width + 12. For example, a 75-wide
        ' button gives (212 - 75) / 2, about 68.
        cmdRtn.Left = CInt((ListRErr.Width + 12 - cmdRtn.Width) / 2)
        '
        frmwidth = Me.ClientSize.Width                  ' Form Width
        frmheight = Me.ClientSize.Height                ' Form Height
        Me.ClientSize = New System.Drawing.Size(ListRErr.Width + 12, cmdRtn.Bottom + 6)
        MinimizeBox = False
        MaximizeBox = False
        frmlocx = Me.Location.X                         ' Form Location X
        frmlocy = Me.Location.Y                         ' Form Location Y
        frmTitle = Me.Text                              ' Form Title
        ' Places the form at the far bottom-right of MIRACLE_1's size.
        Me.Location = New System.Drawing.Point(MIRACLE_1.Width - Me.Width, MIRACLE_1.Height - Me.Height)
        Me.Text = UpgradeUtility.ResourcesGetString(8158)
        '----------------------
        frmType = 1

        ListRErr.Items.Clear()
        ' ErrPosList gets en slots. Row n of ListRErr pairs with ErrPosList(n), since both are
        ' filled in the same order.
        ReDim ErrPosList(en - 1)
        ErrCnt = 0
        For Each ckey In ErrPos.Keys
            ' Each key holds the type in character 1, a two-digit id in characters 2 and 3, and
            ' the side in character 4. A key starting "1052" gives tp 1, id 5, sd 2.
            i = Integer.Parse(Mid(ckey, 1, 1))
            k = Integer.Parse(Mid(ckey, 2, 2))
            m = Integer.Parse(Mid(ckey, 4, 1))
            If i = tp AndAlso k = id AndAlso m = sd Then
                ErrPoint = ErrPos(ckey)
                S1 = "(" + ErrPoint.x1.ToString + "," + ErrPoint.y1.ToString + ")"
                ' An x2 of 20000 or more means there is no second point, so only (x1,y1) is
                ' listed.
                If ErrPoint.x2 < 20000 Then
                    S1 = S1 + "-(" + ErrPoint.x2.ToString + "," + ErrPoint.y2.ToString + ")"
                End If
                ListRErr.Items.Add(S1)
                ErrPosList(ErrCnt) = ErrPoint
                ErrCnt = ErrCnt + 1
            End If
        Next
    End Sub

    Private Sub elayInit()
        Dim k As Integer

        For k = 0 To 255
            elayBgn(k) = -1
        Next
    End Sub

    Private Sub elaySet(ByRef j As Short)
        Dim k As Integer

        ' An empty range (SP >= EP) leaves the slot as elayInit set it, -1.
        If TF_IX(j).SP >= TF_IX(j).EP Then
            Exit Sub
        End If
        elayBgn(j) = TF_IX(j).SP
        k = TF_IX(j).EP - 1
        ' When the last record has IID 10, its R(0) becomes the end index. For example, SP 100 and
        ' EP 120 give an end of 119, or R(0) of record 119 if that record is IID 10.
        If TF_DT(k).IID = 10 Then k = CInt(TF_DT(k).R(0))
        elayEnd(j) = k
    End Sub

    Private Sub elaySel(ByRef j As Short)
        Dim k As Short
        Dim i As Integer

        ReDim SEL_SP(1)
        ReDim SEL_EP(1)

        SEL_SP(0) = 0
        ' An unset slot returns with zero runs.
        If elayBgn(j) = -1 Then Exit Sub
        k = -1
        For i = elayBgn(j) To elayEnd(j)
            If TF_DT(i).IID = 9 Then
                ' An IID 9 record jumps the scan: i becomes R(0) - 1, and Next then continues at
                ' R(0). Skipped records do not change k.
                i = TF_DT(i).R(0) - 1
            Else
                If k <> TF_DT(i).flg Then
                    ' Only a change to flag 1 opens a run, and only a change from 1 to 0 closes
                    ' it. For flags 0,1,1,0,1 at indexes 10 to 14, SEL_SP becomes 2,11,14 and the
                    ' runs end at 12 and 14.
                    Select Case TF_DT(i).flg
                        Case 1
                            SEL_SP(0) = SEL_SP(0) + 1
                            ReDim Preserve SEL_SP(SEL_SP(0))
                            ReDim Preserve SEL_EP(SEL_SP(0))
                            SEL_SP(SEL_SP(0)) = i
                        Case 0
                            If k = 1 Then
                                SEL_EP(SEL_SP(0)) = i - 1
                            End If
                    End Select
                    k = TF_DT(i).flg
                End If
            End If
        Next

        ' After the loop, i is one past the last index visited, so a run still open ends on that
        ' last record.
        If k = 1 Then SEL_EP(SEL_SP(0)) = i - 1

    End Sub

    Private Sub elayClrSel()
        ReDim SEL_SP(1)
        ReDim SEL_EP(1)
        SEL_SP(0) = 0
    End Sub
End Class
