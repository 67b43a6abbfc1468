' Reads, fills in and saves three parameter arrays (DRCP, DRC2 and DRC3) and ties them to this
' form's lifetime. On load, the form builds its group tables and reads the DRC, DR2 and DR3 files
' that share the base file name through GetPrmFile. It then adds one GenericDRCTabpage to
' Pnl_CheckList, which GetGDRCTab and UpdCheck reach later. Files in an older record layout are
' converted through OldArray, and missing or short files are filled by InitDRC and InitDRC3. On
' closing, unsaved changes can be written with PutPrmFile, and FormClosed drops the arrays and
' releases the menu lock.
Imports System.ComponentModel
Imports Common
Imports DataSetLibrary.FilePackage

Partial Public Class formDRC2
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Load calls this before any file is read. It appends without clearing: six check-group
    ''' controls and 25 type codes, one per position, so a second call would add duplicates.
    ''' </summary>
    Public Sub Initiaize() '初期化
        CheckGroup.Add(CheckGroup_0)
        CheckGroup.Add(CheckGroup_1)
        CheckGroup.Add(CheckGroup_2)
        CheckGroup.Add(CheckGroup_3)
        CheckGroup.Add(CheckGroup_4)
        CheckGroup.Add(CheckGroup_5)
        DRC3GroupTyp.Add(0)
        DRC3GroupTyp.Add(1)
        DRC3GroupTyp.Add(1)
        DRC3GroupTyp.Add(2)
        DRC3GroupTyp.Add(2)
        DRC3GroupTyp.Add(1)
        DRC3GroupTyp.Add(4)
        DRC3GroupTyp.Add(3)
        DRC3GroupTyp.Add(3)
        DRC3GroupTyp.Add(3)
        DRC3GroupTyp.Add(3)
        DRC3GroupTyp.Add(3)
        DRC3GroupTyp.Add(3)
        DRC3GroupTyp.Add(3)
        DRC3GroupTyp.Add(4)
        DRC3GroupTyp.Add(3)
        DRC3GroupTyp.Add(3)
        DRC3GroupTyp.Add(3)
        DRC3GroupTyp.Add(3)
        DRC3GroupTyp.Add(3)
        DRC3GroupTyp.Add(3)
        DRC3GroupTyp.Add(5)
        DRC3GroupTyp.Add(2)
        DRC3GroupTyp.Add(2)
        DRC3GroupTyp.Add(1)
    End Sub
    Private Sub formDRC2_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call MENU_NAME_DISP()
        Dim i%, runNo%
        Call MSG_DISP(999)
        ' frmType 0 sends FormClosing down the save-prompt path rather than the cmdRtn_Click path.
        frmType = 0
        Initiaize()
        Call GetPrmFile()
        Call SetSelCmd()
        With Pnl_CheckList.Controls
            .Add(New GenericDRCTabpage(New DRCLayer(), Pnl_CheckList))
            i = 0
            ' Sets AutoSize on every GenericDRCTabpage found and leaves the index of the last one
            ' in i, the same search GetGDRCTab repeats.
            For runNo = 0 To Pnl_CheckList.Controls.Count - 1
                If TypeOf Pnl_CheckList.Controls(runNo) Is GenericDRCTabpage Then
                    i = runNo
                    Pnl_CheckList.Controls(i).AutoSize = True
                End If
            Next
        End With
    End Sub
    Private Sub cmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClose.Click
        Me.Close()
    End Sub
    Private Sub formDRC2_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dim rtn As MsgBoxResult
        ' With frmType 1 the close request becomes cmdRtn_Click and the window stays open.
        If frmType = 1 Then
            cmdRtn_Click()
            e.Cancel = True
        Else
            ' Other close reasons, such as Windows shutdown or the owner form closing, skip the
            ' prompt and nothing is saved.
            If Not (e.CloseReason = CloseReason.UserClosing Or e.CloseReason = CloseReason.ApplicationExitCall) Then
                Exit Sub
            End If
            If UpdCheck() = False Then Exit Sub
            rtn = MsgBox(UpgradeUtility.ResourcesGetString(2285), MsgBoxStyle.YesNo, UpgradeUtility.ResourcesGetString(2232))
            ' Yes saves only when CheckParam passes; otherwise the close is cancelled so the
            ' values can be corrected. No closes without saving.
            If rtn = vbYes Then
                If CheckParam() = False Then
                    e.Cancel = True
                Else
                    Call PutPrmFile("")
                End If
            End If
        End If
    End Sub
    Private Sub formDRC2_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Runs only once closing can no longer be cancelled, so the arrays are released at the
        ' final point.
        DRCP = Nothing
        DRC2 = Nothing
        DRC3 = Nothing
        SetInit(2)
        frmPTN_Gap.Close()
        Call Dummy_Module.JOURNAL_PUT("B-DRC", -1, -1)
        Call MENU_LOCK_OFF()
        MENU_code = 999
        Call MENU_NAME_DISP()
        Call MSG_DISP(999)
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub
    Private Function UpdCheck() As Boolean
        UpdCheck = False
        UpdCheck = UpdCheck Or GetGDRCTab.UpdateCheck()
    End Function
#Region "DRC設定ファイル入出力関連"
    Private Sub GetPrmFile(Optional ByRef fp As String = "")
        Dim FILE_NAME As String, fn As String
        ' Shrinks DRCP to one element so that Len(DRCP(0)) gives the current record length used to
        ' count records.
        ReDim_UTILITY.DoReDim(DRCP, 0, False)
        ' An empty fp means the current base file; each of the three files differs from it only by
        ' extension.
        If fp = "" Then
            FILE_NAME = B_FILE_NAME
        Else
            FILE_NAME = fp
        End If
        fn = FileUtility.ChangeExtention(FILE_NAME, "DRC")
        If FileUtility.GetFileExists(fn) Then
            ' A file shorter than one record of the older layout leads to the default checks.
            prno(1) = FileUtility.GetFileRecodes(fn, Len(DRCP(0)))
            If FileUtility.GetFileSize(fn, -1) >= Len(New OLD_DRCPARA) Then
                ' A non-zero remainder means the size is not a whole number of current records, so
                ' the file is read as the older layout and converted, and prno(1) comes from the
                ' converted array. Example: with a 100-byte record, a 250-byte file is converted,
                ' while a 300-byte file is read directly as 3 records.
                If FileUtility.GetFileSize(fn, -1) Mod Len(DRCP(0)) Then
                    Dim old_drc As New OldArray(Of DRCPARA, OLD_DRCPARA)
                    old_drc.Open(fn, DRCP)
                    prno(1) = DRCP.Count
                Else
                    ReDim_UTILITY.DoReDim(DRCP, prno(1) - 1, False)
                    FileUtility.BinaryGet(fn, DRCP)
                End If
            Else
                Call InitDRC()
            End If
        Else
            Call InitDRC()
        End If

        fn = FileUtility.ChangeExtention(FILE_NAME, "DR2")
        If FileUtility.GetFileExists(fn) Then
            ReDim_UTILITY.DoReDim(DRC2, 0, False)
            ' An existing but empty DR2 file leaves prno(2) at 0 and DRC2 as one unread element.
            prno(2) = FileUtility.GetFileRecodes(fn, Len(DRC2(0)))
            If prno(2) Then
                ReDim_UTILITY.DoReDim(DRC2, prno(2) - 1, False)
                FileUtility.BinaryGet(fn, DRC2)
            End If
        Else
            prno(2) = 0
        End If

        fn = FileUtility.ChangeExtention(FILE_NAME, "DR3")
        If FileUtility.GetFileExists(fn) Then
            ReDim_UTILITY.DoReDim(DRC3, 0, False)
            prno(3) = FileUtility.GetFileRecodes(fn, Len(DRC3(0)))
            ' Fewer than 18 records of the current size marks the older layout. The data is
            ' converted and widened by UpgradeDRC3, then flg(0) of each entry from 0 to spno is
            ' spread again to flg(1)-flg(3) by SettingFlg.
            If prno(3) < 18 Then
                Dim old_lst As New OldArray(Of DRCPARA3, DRCPARA3_OLD)
                old_lst.Open(fn, DRC3)
                UpgradeDRC3(DRC3)
                For i = 0 To ListData.spno
                    SettingFlg(i, DRC3(i).flg(0))
                Next
            Else
                FileUtility.BinaryGet(fn, DRC3)

                ' A short current-layout file keeps its loaded entries, and only the missing ones
                ' are initialised.
                If prno(3) < ListData.spno + 1 Then
                    Call InitDRC3(prno(3))
                End If
                ' Entries 18 and 19 with CHK 0 get their one-based positions 19 and 20, so
                ' SortDRC3 orders them instead of leaving them in place.
                If DRC3(18).CHK = 0 Then
                    DRC3(18).CHK = 19
                End If
                If DRC3(19).CHK = 0 Then
                    DRC3(19).CHK = 20
                End If
            End If
            ' The sort orders by CHK before it reorders, so running it again inside InitDRC3
            ' yields the same layout.
            Call SortDRC3(DRC3)
            Call CheckFlg()
            If prno(3) < ListData.spno + 1 Then
                Call InitDRC3(prno(3))
            End If
        Else
            Call InitDRC3(0)
        End If
        ' Runs on every path, so loaded and defaulted records alike have their results shifted.
        Call SetResult()
    End Sub
    ''' <summary>
    ''' For each position whose LCount is not 1, the pattern flg(0)=1 with flg(1)-flg(3) all 0 is
    ''' widened by SettingFlg. Example: LCount 3 turns 1,0,0,0 into 1,1,1,1, and LCount 2 turns it
    ''' into 1,1,1,0. Position spno is not visited.
    ''' </summary>
    Private Sub CheckFlg()
        For i = 0 To ListData.spno - 1
            If ListData.LCount(i) = 1 Then
            Else
                If DRC3(i).flg(0) = 1 And DRC3(i).flg(1) = 0 And DRC3(i).flg(2) = 0 And DRC3(i).flg(3) = 0 Then
                    SettingFlg(i, 1)
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' flg(0) always takes Flg, and LCount decides how many of flg(1)-flg(3) follow it, with unused
    ''' slots zeroed. For an LCount outside 1 to 3, only flg(0) changes.
    ''' </summary>
    Private Sub SettingFlg(ByVal Index As Integer, ByVal Flg As Byte)
        Dim LCnt As Byte = ListData.LCount(Index)
        DRC3(Index).flg(0) = Flg
        Select Case LCnt
            Case 1
                DRC3(Index).flg(1) = 0
                DRC3(Index).flg(2) = 0
                DRC3(Index).flg(3) = 0
            Case 2
                DRC3(Index).flg(1) = Flg
                DRC3(Index).flg(2) = Flg
                DRC3(Index).flg(3) = 0
            Case 3
                DRC3(Index).flg(1) = Flg
                DRC3(Index).flg(2) = Flg
                DRC3(Index).flg(3) = Flg
            Case Else
        End Select
    End Sub
    Private Sub SetSelCmd()
        If IsInitializing = True Then Exit Sub
    End Sub
    ''' <summary>
    ''' Builds default DRCP records, one per ply from 1 to PL_TBL(0).PNo-1 that has no TF_IX entry
    ''' with flg 1 and POJ 2 on it. prno(1) counts the records written, the array is cut to that
    ''' count at the end, and UpdFlg(1) marks the result as unsaved.
    ''' </summary>
    Private Sub InitDRC()
        ' Indexed by ply number, so this table covers plies up to 64.
        Dim drc_err_d(0 To 64) As Short
        ReDim_UTILITY.DoReDim(DRCP, PL_TBL(0).PNo - 2, False)
        prno(1) = 0
        For k = 1 To PL_TBL(0).PNo - 1
            drc_err_d(k) = 0
        Next

        For i = 1 To errcol
            With TF_IX(i)
                If .flg = 1 And TF_IX(i).POJ = 2 And TF_IX(i).PNo > 0 And TF_IX(i).PNo < PL_TBL(0).PNo Then
                    drc_err_d(TF_IX(i).PNo) = 1
                End If
            End With
        Next
        Dim cnt1% = 0, cnt2% = 0, k2%
        For k2 = 1 To PL_TBL(0).PNo - 1
            If drc_err_d(k2) = 0 Then
                DRCP(prno(1)).flg = 1
                DRCP(prno(1)).ply = k2
                ' Ply 1 and the last ply take resource 6408 or 3755 when P_ZOK is 1, otherwise a
                ' shared 3185 counter; inner plies use a 3472 counter. Str adds a leading space.
                ' Example with plies 1 to 4, ply 1 P_ZOK 1 and ply 4 not: 6408, 3472 " 1", 3472 "
                ' 2", 3185 " 1". With a single ply, Case 1 matches first.
                Select Case k2
                    Case 1
                        If PL_TBL(k2).P_ZOK = 1 Then
                            DRCP(prno(1)).pnm = UpgradeUtility.ResourcesGetString(6408)
                        Else
                            cnt1 = cnt1 + 1
                            DRCP(prno(1)).pnm = UpgradeUtility.ResourcesGetString(3185) & Str(cnt1)
                        End If
                    Case PL_TBL(0).PNo - 1
                        If PL_TBL(k2).P_ZOK = 1 Then
                            DRCP(prno(1)).pnm = UpgradeUtility.ResourcesGetString(3755)
                        Else
                            cnt1 = cnt1 + 1
                            DRCP(prno(1)).pnm = UpgradeUtility.ResourcesGetString(3185) & Str(cnt1)
                        End If
                    Case Else
                        cnt2 = cnt2 + 1
                        DRCP(prno(1)).pnm = UpgradeUtility.ResourcesGetString(3472) & Str(cnt2)
                End Select
                DRCP(prno(1)).stk = 5
                For k3 = 1 To errcol
                    If TF_IX(k3).flg = 1 And TF_IX(k3).PNo = k2 Then
                        ' lly(k3) is 1 only for an active TF_IX entry on this ply with L_ZOK 2,
                        ' 12, or 31 to 140.
                        If TF_IX(k3).L_ZOK = 2 Or TF_IX(k3).L_ZOK = 12 Or (TF_IX(k3).L_ZOK > 30 And TF_IX(k3).L_ZOK < 141) Then
                            DRCP(prno(1)).lly(k3) = 1
                        Else
                            DRCP(prno(1)).lly(k3) = 0
                        End If
                    Else
                        DRCP(prno(1)).lly(k3) = 0
                    End If
                Next
                ' Copies the 36 by 11 gap and DCD tables for this ply from row k2-1 of DRCG(0).
                For k1 = 0 To 35
                    For k0 = 0 To 10
                        DRCP(prno(1)).gap(k1, k0) = DRCG(0).gap(k2 - 1, k1, k0)
                        DRCP(prno(1)).DCD(k1, k0) = DRCG(0).DCD(k2 - 1, k1, k0)
                    Next
                Next
                DRCP(prno(1)).crs = 0
                DRCP(prno(1)).RIN = 0
                DRCP(prno(1)).ERR_Renamed = 0
                ' -1 in both exe slots is the empty state that SetResult tests for.
                DRCP(prno(1)).exe(0) = -1
                DRCP(prno(1)).exe(1) = -1
                prno(1) = prno(1) + 1
            End If
        Next
        ReDim_UTILITY.DoReDim(True, DRCP, prno(1) - 1)
        UpdFlg(1) = True
    End Sub
    ''' <summary>
    ''' For each record, a value in exe(0) moves to exe(1) and exe(0) is reset to -1. When exe(0) is
    ''' already -1, exe(1) is left as it was. DRC3 repeats this for each of its four columns.
    ''' </summary>
    Private Sub SetResult()
        For i As Integer = 0 To prno(1) - 1
            If DRCP(i).exe(0) <> -1 Then
                DRCP(i).exe(1) = DRCP(i).exe(0)
                DRCP(i).exe(0) = -1
            End If
        Next
        For i As Integer = 0 To prno(2) - 1
            If DRC2(i).exe(0) <> -1 Then
                DRC2(i).exe(1) = DRC2(i).exe(0)
                DRC2(i).exe(0) = -1
            End If
        Next
        For i As Integer = 0 To prno(3) - 1
            For j As Integer = 0 To 3
                If DRC3(i).exe(0, j) <> -1 Then
                    DRC3(i).exe(1, j) = DRC3(i).exe(0, j)
                    DRC3(i).exe(0, j) = -1
                End If
            Next
        Next
    End Sub
    ''' <summary>
    ''' Works in two stages. Entries with non-zero CHK are sorted ascending among themselves by
    ''' pairwise swaps while zero-CHK entries keep their slots; then the array is rebuilt in the
    ''' fixed order held in cmp. With CHK 1 to n in order, the result reads 1, 2, 13, 14, 3 to 12,
    ''' then 15 onward. cmp needs at least 14 entries to be filled.
    ''' </summary>
    Private Sub SortDRC3(ByRef _data() As DRCPARA3)
        Dim cmp() As Integer = New Integer(_data.Length - 1) {}
        cmp(0) = 1 : cmp(1) = 2 : cmp(2) = 13 : cmp(3) = 14
        For i As Integer = 4 To 13
            cmp(i) = i - 1
        Next
        For i As Integer = 14 To cmp.Length - 1
            cmp(i) = i + 1
        Next
        Dim wkdata As New DRCPARA3()
        For i As Integer = 0 To _data.Length - 1
            If _data(i).CHK <> 0 Then
                For j As Integer = i + 1 To _data.Length - 1
                    If _data(j).CHK <> 0 Then
                        If _data(i).CHK > _data(j).CHK Then
                            wkdata = _data(i)
                            _data(i) = _data(j)
                            _data(j) = wkdata
                        End If
                    End If
                Next
            End If
        Next
        Dim tmpdata() As DRCPARA3 = New DRCPARA3(_data.Length - 1) {}
        For i As Integer = 0 To _data.Length - 1
            tmpdata(i) = _data(cmp(i) - 1)
        Next
        ' Replaces the caller's array through ByRef.
        _data = tmpdata
    End Sub
    ''' <summary>
    ''' Widens a converted older array to spno+1 entries. It creates entries 12 and 13 (CHK 13 and
    ''' 14) as copies of entry 1's flags, error layers, lly rows and value, with empty results.
    ''' InitDRC3(14) then defaults every entry from 14 upward, sets prno(3) and sorts.
    ''' </summary>
    Private Sub UpgradeDRC3(ByRef _data() As DRCPARA3)
        ReDim_UTILITY.DoReDim(_data, ListData.spno, True)
        For i As Integer = 12 To 13
            _data(i).CHK = i + 1
            For j As Integer = 0 To 3
                _data(i).flg(j) = _data(1).flg(j)
                _data(i).ErrLay(j) = _data(1).ErrLay(j)
                _data(i).exe(0, j) = -1
                _data(i).exe(1, j) = -1
            Next
            For j As Integer = 0 To errcol
                _data(i).lly(0, j) = _data(1).lly(0, j)
                _data(i).lly(1, j) = _data(1).lly(1, j)
            Next
            For j As Integer = 0 To 10
                _data(i).value = _data(1).value
            Next
        Next
        InitDRC3(14)
    End Sub
    ''' <summary>
    ''' Writes the base file's DR3 data in the older layout to fn with a dr3 extension, but only
    ''' when the base DR3 file is exactly one current record long; otherwise nothing is written. The
    ''' read overwrites DRC3.
    ''' </summary>
    Sub DownGradeDRC3(ByRef fn As String)
        Dim FILE_NAME As String, drc3Rec As DRCPARA3
        Dim old As New OldArray(Of DRCPARA3, DRCPARA3_OLD)
        FILE_NAME = FileUtility.ChangeExtention(B_FILE_NAME, "DR3")
        If FileUtility.GetFileExists(FILE_NAME) Then
            If FileUtility.GetFileSize(FILE_NAME, -1) = Len(drc3Rec) Then
                Call FileUtility.BinaryGet(FILE_NAME, DRC3)
                old.Save(FileUtility.ChangeExtention(fn, "dr3"), DRC3)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Sizes DRC3 to spno+1 entries and defaults each entry from start upward, with CHK set to its
    ''' one-based position; entries below start keep their contents. Example: start 20 with spno 24
    ''' resets entries 20 to 24 to CHK 21 to 25. Sorting and UpdFlg(3) follow.
    ''' </summary>
    Private Sub InitDRC3(ByVal start As Integer)
        prno(3) = ListData.spno + 1
        ReDim_UTILITY.DoReDim(True, DRC3, prno(3) - 1)
        For runNo As Integer = start To prno(3) - 1
            DRC3(runNo).Initialize()
            DRC3(runNo).CHK = runNo + 1
        Next
        SortDRC3(DRC3)
        UpdFlg(3) = True
    End Sub
#End Region

    ''' <summary>
    ''' index is not used; this reads and writes SelNo on the tab page returned by GetGDRCTab.
    ''' </summary>
    Private Property GetSelNo(ByVal index As Integer) As Label
        Get
            Return GetGDRCTab.SelNo
        End Get
        Set(ByVal value As Label)
            GetGDRCTab.SelNo = value
        End Set
    End Property
    ''' <summary>
    ''' Returns the last GenericDRCTabpage in Pnl_CheckList. With none present, i stays 0, and
    ''' DirectCast of the first control throws InvalidCastException if that control is another type.
    ''' </summary>
    Private ReadOnly Property GetGDRCTab() As GenericDRCTabpage
        Get
            Dim i As Integer = 0
            For j As Integer = 0 To Pnl_CheckList.Controls.Count - 1
                If TypeOf Pnl_CheckList.Controls(j) Is GenericDRCTabpage Then
                    i = j
                End If
            Next
            Return DirectCast(Pnl_CheckList.Controls(i), GenericDRCTabpage)
        End Get
    End Property
End Class
