' Loads and saves the DRC parameter file, builds a text report of every rule, finds the controls
' on each tab page, and runs checks on a background worker. Loading a file replaces the rule
' tables and then clears the results, execution lists and grids of every tab. Saving copies the
' three rule tables into cnf_p, cnf_p2 and cnf_p3, resets their run state, writes the file, and
' then copies the saved rules back. The report is built by SetAllPrm, SetAllPrm2 and SetAllPrm3,
' in that order, each appending lines to ReportText through SetText. bgStart starts bgWorker and
' keeps the UI pumping until the worker's completion handler has stored its result in WorKRt.
Option Explicit On
Imports System.Threading
Imports System.Security.Permissions
Imports System.ComponentModel
Imports DataSetLibrary
Imports DRCBase
Imports Common
Imports Common.CommonConst
Imports Common.ChkCnf.XY00
Imports Common.CGRID00
Imports Common.DefDRC.TWorkChkALL
Imports Common.DefDRC.RecTbl
Imports Common.DefDRC
Imports Common.CONVERT
Imports Common.PathUtility
Imports Common.TextUtility
Imports Common.Tables_MODULE
Imports Common.Structures_MODULE
Imports Common.VecTbl_MODULE
Imports Common.KeyboardUtility
Imports Common.FileUtility
Imports Common.PanelUtility
Imports Common.ShellUtility
Imports Common.DialogUtility
Imports Common.MessageBoxUtility
Imports Common.StringUtility
Imports Common.ArrayUtility
Imports Common.UpgradeUtility

Imports WORK00.chkPara

Partial Public Class formDRC
    Inherits System.Windows.Forms.Form

    Private Sub cmdGet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGet.Click
        Dim cdlg As New Common.DialogUtility.OpenFileDialogEX
        With cdlg
            .DefaultExt = "DRC"
            .InitialDirectory = SYS_DIR
            .CheckFileExists = True
            .CheckPathExists = True
            .ReadOnlyChecked = True
            .Title = ResourcesGetString(2231)
            .Filter = ResourcesGetFilter(2229)
            .FileName = ""
            ' Cancel leaves the current parameters and every tab's results untouched.
            If .ShowDialog = DialogResult.Cancel Then
                Exit Sub
            End If
            Call GetPrmFile(.FileName)
        End With
        Dim i As Integer
        ' The new parameters make old results stale, so each tab's result code, result list and
        ' execution list are cleared before its list and grid are rebuilt.
        For i = 0 To TabControl1.TabPages.Count - 1
            rsltyp(i) = 0
            Me(i)._Result.Clear()
            Me(i)._ExeCute.Clear()
            Me(i).ListRefresh()
            Me(i).UpdateSet() 'パラメータが更新された場合、グリッドを更新する
        Next
        Call DispMsg(0, 0)
    End Sub

    Private Sub SetSelCmd()
        ' Designer setup in InitializeComponent can raise events that land here before the tab
        ' pages are ready, so nothing is changed until New clears this flag.
        If IsInitializing = True Then
            Return
        End If
        ' A selected row on the current tab is held as a Label in that page's SelNo, and Nothing
        ' means no row is selected. The row buttons use the enabled images 0 and 1 or the disabled
        ' images 2 and 3 from iltSave.
        If GetSelNo(-1) IsNot Nothing Then
            cmdUp.Image = iltSave.Images(0)
            cmdDown.Image = iltSave.Images(1)
            cmdUp.Enabled = True
            cmdDown.Enabled = True
            cmdDel.Enabled = True
        Else
            cmdUp.Image = iltSave.Images(2)
            cmdDown.Image = iltSave.Images(3)
            cmdUp.Enabled = False
            cmdDown.Enabled = False
            cmdDel.Enabled = False
            ' With no row selected, Add stays available on every tab except the third (index 2).
            If TabControl1.SelectedIndex = 2 Then cmdAdd.Enabled = False Else cmdAdd.Enabled = True
        End If
    End Sub

    Private Sub cmdPut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPut.Click
        ' The file dialog is only shown after CheckParam accepts the current parameters.
        If CheckParam() = False Then Exit Sub

        Dim cdlg As New DialogUtility.SaveFileDialogEX
        With cdlg
            .DefaultExt = "DRC"
            .InitialDirectory = SYS_DIR
            .OverwritePrompt = True
            .Title = ResourcesGetString(2230)
            .Filter = ResourcesGetFilter(2229)
            .FileName = ""
            If .ShowDialog = DialogResult.Cancel Then Exit Sub
            ' The live rules are saved with their run state reset by SetInit(0) and restored by
            ' SetInit(1) after writing. Both calls must pair around PutPrmFile, or the on-screen
            ' rules would keep the reset flags and -1 exe values.
            Call SetInit(0S)
            Call PutPrmFile(.FileName)
            Call SetInit(1S)
        End With
    End Sub

    Private Sub SetInit(ByRef F As Short)
        ' Every error in the copy and restore steps is skipped silently, so a failed clone or an
        ' index past an array's end leaves that entry as it was.
        On Error Resume Next
        Dim i As Short
        Dim j As Integer
        Select Case F

            Case 0
                ' Case 0 saves each live rule of groups 1 to 3 into its cnf array. The exe array
                ' (and flg for DRC3) is cloned so the saved copy keeps its own values after the
                ' live rule's flg is set to FirstPass and its exe entries to -1. The arrays are
                ' sized to prno(g) - 1, which gives prno(g) entries.
                ReDim_UTILITY.DoReDim(Of DRCPARA)(cnf_p, prno(1) - 1, False)
                For i = 0 To prno(1) - 1
                    cnf_p(i) = DRCP(i)
                    cnf_p(i).exe = DRCP(i).exe.Clone()
                    DRCP(i).flg = CONTROL_PARA_EXE.FirstPass
                    DRCP(i).exe(0) = -1
                    DRCP(i).exe(1) = -1
                Next i
                ReDim_UTILITY.DoReDim(Of DRCPARA2)(cnf_p2, prno(2) - 1, False)
                For i = 0 To prno(2) - 1
                    cnf_p2(i) = DRC2(i)
                    cnf_p2(i).exe = DRC2(i).exe.Clone()
                    DRC2(i).flg = CONTROL_PARA_EXE.FirstPass
                    DRC2(i).exe(0) = -1
                    DRC2(i).exe(1) = -1
                Next i
                ReDim_UTILITY.DoReDim(Of DRCPARA3)(cnf_p3, prno(3) - 1, False)
                For i = 0 To prno(3) - 1
                    cnf_p3(i) = DRC3(i)
                    cnf_p3(i).exe = DRC3(i).exe.Clone()
                    cnf_p3(i).flg = DRC3(i).flg.Clone()
                    SettingFlg(i, CONTROL_PARA_EXE.FirstPass)
                    ' DRC3 keeps two rows of four exe entries, and all eight are set to -1.
                    For j = 0 To 3
                        DRC3(i).exe(0, j) = -1
                        DRC3(i).exe(1, j) = -1
                    Next
                Next i

            Case 1
                ' Case 1 copies each saved rule back over the live one by assignment, using the
                ' same prno counts as case 0.
                For i = 0 To prno(1) - 1
                    DRCP(i) = cnf_p(i)
                Next i
                For i = 0 To prno(2) - 1
                    DRC2(i) = cnf_p2(i)
                Next i
                For i = 0 To prno(3) - 1
                    DRC3(i) = cnf_p3(i)
                Next i

            Case 2
                ' Case 2 only drops the saved arrays.
                cnf_p = Nothing
                cnf_p2 = Nothing
                cnf_p3 = Nothing

        End Select
    End Sub

    Private Sub cmdSync_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSync.Click
        Dim i As Integer
        Dim k As Integer
        Dim j As Integer
        Dim l As Integer
        If MsgBox(ResourcesGetString(1838), MsgBoxStyle.YesNo, ResourcesGetString(2232)) = MsgBoxResult.Yes Then
            ' DRCP(i).ply is 1-based, so the rule takes row j of DRCG(0) when j + 1 equals ply.
            ' For example, ply 3 copies the 36 x 11 gap and DCD block at index 2. A ply outside
            ' 1..64 matches no row, and that rule is left unchanged.
            For i = 0 To prno(1) - 1
                For j = 0 To 63
                    If j + 1 = DRCP(i).ply Then
                        For k = 0 To 35
                            For l = 0 To 10
                                DRCP(i).gap(k, l) = DRCG(0).gap(j, k, l)
                                DRCP(i).DCD(k, l) = DRCG(0).DCD(j, k, l)
                            Next
                        Next
                    End If
                Next
            Next
            UpdFlg(1) = True
        End If
        ' The steps below run whether or not the user confirmed. They clear any highlighted row on
        ' the first tab, refresh that list, reset the group 1 result code and update the buttons.
        If GetSelNo(0) IsNot Nothing Then
            GetSelNo(0).BackColor = Color.White
            GetSelNo(0).ForeColor = Color.Black
            GetSelNo(0) = Nothing
        End If
        Me(0).ListRefresh()
        rsltyp(1) = 0
        Call DispMsg(0, 0)
        Call SetSelCmd()
    End Sub

    ''' <summary>
    ''' As the default property, Me(i) returns the GenericDRCTabpage of tab i, and -1 means the
    ''' selected tab. When several match, the last one wins. When none matches, the first control is
    ''' cast and an InvalidCastException is thrown.
    ''' </summary>
    ''' <summary>
    ''' Item() is the selected tab's page, as the command buttons read it.
    ''' </summary>
    Friend ReadOnly Property Item(Optional ByVal index As Integer = -1) As GenericDRCTabpage
        Get
            Return Me(index)
        End Get
    End Property

    Default Friend ReadOnly Property GetGDRCTab(ByVal index As Integer) As GenericDRCTabpage
        Get
            ' The index -1 is replaced by the selected tab. Any other index is used as given.
            If index = -1 Then
                index = Me.TabControl1.SelectedIndex
            End If
            Dim n As Integer = 0
            Dim i As Integer
            For i = 0 To Me.TabControl1.TabPages(index).Controls.Count - 1
                If TypeOf Me.TabControl1.TabPages(index).Controls(i) Is GenericDRCTabpage Then
                    n = i
                End If
            Next
            ' A tab page with no controls at all fails on Controls(0) before any cast is tried.
            Return DirectCast(Me.TabControl1.TabPages(index).Controls(n), GenericDRCTabpage)
        End Get
    End Property

    Private ReadOnly Property GetGDTPanel(ByVal index As Integer) As Panel
        Get
            ' The first child of the tab's GenericDRCTabpage is taken as its Panel.
            Return DirectCast(Me.GetGDRCTab(index).Controls(0), Panel)
        End Get
    End Property

    Private Property GetSelNo(ByVal index As Integer) As Label
        Get
            ' The selection label is stored on the tab's page, so each tab keeps its own selected
            ' row.
            Return Me.GetGDRCTab(index).SelNo
        End Get
        Set(ByVal value As Label)
            Me.GetGDRCTab(index).SelNo = value
        End Set
    End Property

    Private ReadOnly Property GetGDRCVScroll(Optional ByVal index As Integer = -1) As VScrollBar
        Get
            If index = -1 Then
                index = Me.TabControl1.SelectedIndex
            End If
            Dim n As Integer = 0
            Dim i As Integer
            ' Like GetGDRCTab, the last VScrollBar among the page's controls wins. If the page has
            ' none, control 0 is cast.
            For i = 0 To Me.TabControl1.TabPages(index).Controls.Count - 1
                If TypeOf Me.TabControl1.TabPages(index).Controls(i) Is VScrollBar Then
                    n = i
                End If
            Next
            Return DirectCast(Me.TabControl1.TabPages(index).Controls(n), VScrollBar)
        End Get
    End Property

    Private _scrollsize As Integer = 1
    ''' <summary>
    ''' Holds the rule count of each group. Indices 1, 2 and 3 count DRCP, DRC2 and DRC3, and these
    ''' counts bound every loop over those tables.
    ''' </summary>
    Private prno(3) As Short
    ''' <summary>
    ''' The rules kept by SetInit(0) while the file is written, put back by SetInit(1).
    ''' </summary>
    Private cnf_p() As DRCPARA, cnf_p2() As DRCPARA2, cnf_p3() As DRCPARA3
    ''' <summary>
    ''' The flag (flg) of a rule that is run, as the rules are saved.
    ''' </summary>
    Private Enum CONTROL_PARA_EXE As Byte
        FirstPass = 1
    End Enum

    ''' <summary>
    ''' Set for group 1 when cmdSync copies the gap table into the rules.
    ''' </summary>
    Private UpdFlg(3) As Boolean
    Private elayBgn(255) As Integer
    Private elayEnd(255) As Integer
    Private rsltyp(3) As Short
    ''' <summary>
    ''' Holds the report lines in order. SetAllPrm clears it, SetText appends to it, and
    ''' ReportWriter writes it out.
    ''' </summary>
    Private ReportText As New ArrayList
    Private ListData As New ListData(Nothing)
    Private ErrPos As New Dictionary(Of String, Common.Structures_MODULE.XY00)
    ''' <summary>
    ''' One-element area and signal arrays passed to the check run for worker argument 2.
    ''' </summary>
    Private _area2(0) As Common.VecTbl_MODULE.VecTbl
    Private _SIG2(0) As Common.RecTbl
    ''' <summary>
    ''' Stays True until New has finished InitializeComponent.
    ''' </summary>
    Private IsInitializing As Boolean = True

    Private Sub cmdReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdReport.Click
        Call PrintAllPrm()
    End Sub

    Private Sub PrintAllPrm()
        Dim fnam As String

        ' SetAllPrm must run first because it clears ReportText. The later sections only append,
        ' with two blank lines between sections.
        Call SetAllPrm()
        Call SetText("")
        Call SetText("")
        Call SetAllPrm2()
        Call SetText("")
        Call SetText("")
        Call SetAllPrm3()

        fnam = PUT_DIR & ResourcesGetString(1100)
        ' The report is written to a fixed file name, taken from a resource, under PUT_DIR, and
        ' that path is then passed to Wpad.
        Call ReportWriter(fnam, ReportText)
        Call Wpad(fnam)
    End Sub

    Private Sub SetAllPrm()
        Dim tmp As String
        Dim i As Integer
        Dim cnt As Short
        Dim j As Integer
        Dim k As Integer
        Dim m As Integer
        Dim validgapcnt As Short '使用する間隔のみをテキストボックスに表示する場合に使用する
        Dim dcdname As String
        Dim vgapname(35) As String
        Dim vgapvalue(35) As Single
        Dim vgaplist(35) As Single
        Dim vgapcnt(35, 10) As Single
        Dim vdcdcnt(35, 10) As Short
        Dim tcnt(5) As Short
        Dim dcnt(5) As Short
        Dim sp As String = Space(6)
        Dim du1 As String = vbTab
        Dim du2 As String = vbTab & vbTab & vbTab
        Dim dot As String = New String("*"c, 64)
        'This macro prints a DRC Params to file
        '----------->CONTROL PARAMETERS ************************************************
        ReportText.Clear()
        'TITLE MESSAGE
        Call SetText(ResourcesGetString(6728) & Space(6) & Today)
        Call SetText("")
        Call SetText(ResourcesGetString(2366) & B_FILE_NAME)
        For i = 0 To prno(1) - 1
            Call SetText("")
            Call SetText(dot)

            ' Format(i + 1, "##.") gives the rule number with a trailing dot, so rule index 0
            ' shows as "1.". The name is cut with LeftB(…, 24) and trailing spaces are trimmed.
            Call SetText("<  " & Format(CType(i + 1, Integer), "##.") & RTrim(LeftB(DRCP(i).pnm, 24)) & " >")
            Call SetText(dot)
            Call SetText("")
            '用箔
            Call SetText(sp & ResourcesGetString(5139) & du1 & Me.ListData.plynm(DRCP(i).ply - 1))

            'Layer_from
            tmp = sp & ResourcesGetString(5938) & du1
            ' The line count is recorded here so the code can tell afterwards whether any source
            ' layer line was added.
            cnt = CType(ReportText.Count(), Short)
            j = 1
            ' Each layer from 1 to errcol whose lly flag is 1 gets its own line. The first line
            ' carries the caption, and later lines are indented with sp & du2. A layer with llyid
            ' 0 prints its number, and any other prints ACT_SOU_NAME of its id. The Do…Loop While
            ' tests j = 1 even when errcol is below 1.
            Do
                If DRCP(i).lly(j) = 1 Then
                    If Me.ListData.llyid(j) = 0 Then
                        tmp = tmp & CStr(j)
                    Else
                        tmp = tmp & (ACT_SOU_NAME(CInt(Me.ListData.llyid(j))))
                    End If
                    Call SetText(tmp)
                    tmp = sp & du2
                End If
                j += 1
            Loop While j <= errcol

            ' No layer was flagged, so the caption is written with the resource 5106 text instead.
            If cnt = ReportText.Count Then
                Call SetText(tmp & ResourcesGetString(5106))
            End If

            'STACK X,Y,Z
            Call SetText(sp & ResourcesGetString(1986) & du1 & GetStackNm(DRCP(i).stk))
            '矩形
            Call SetText(sp & ResourcesGetString(1852) & du1 & Me.ListData.OnOff(DRCP(i).crs))
            'ｵｰﾊﾞｰﾗｯﾌﾟ（異NET同士）
            Call SetText(sp & ResourcesGetString(5997) & du1 & Me.ListData.OnOff(DRCP(i).RIN))

            'error layer
            tmp = sp & ResourcesGetString(1579) & du1
            j = DRCP(i).ERR_Renamed
            ' An error layer of 0 prints the resource 4981 text instead of a layer.
            If j = 0 Then
                tmp = tmp & ResourcesGetString(4981)
            Else
                If Me.ListData.llyid(j) = 0 Then
                    tmp = tmp & CStr(j)
                Else
                    tmp = tmp & (ACT_SOU_NAME(CInt(Me.ListData.llyid(j))))
                End If
            End If
            Call SetText(tmp)

            'gap value
            tmp = sp & ResourcesGetString(1834) & du1

            ' Only column 0 of each of the 36 gap rows is passed to GetValidGap, which returns how
            ' many gaps to list along with their names and values.
            For j = 0 To 35
                'テキストボックス表示用に、CSVパラメータから取得
                vgaplist(j) = DRCP(i).gap(j, 0)
            Next j
            '間隔の値は単位が（mm）なのでgap値の小数第3位で四捨五入してGDSに変換
            validgapcnt = frmPTN_Gap.GetValidGap(DRCP(i).ply, vgaplist, vgapname, vgapvalue)
            ' A single gap is printed without its name. When validgapcnt is 0, nothing is printed,
            ' and the caption in tmp is overwritten below.
            If validgapcnt = 1 Then
                Call SetText(tmp & StringUtility.GDS(vgapvalue(0)))
            Else
                For j = 0 To validgapcnt - 1
                    tmp = tmp & vgapname(j) & du1 & StringUtility.GDS(vgapvalue(j))
                    Call SetText(tmp)
                    tmp = sp & du2
                Next j
            End If

            'DCD値の取得 'DCD値表示　
            tmp = sp & ResourcesGetString(4627) & du1

            For j = 0 To 35
                For k = 0 To 10
                    vgapcnt(j, k) = DRCP(i).gap(j, k)
                    vdcdcnt(j, k) = DRCP(i).DCD(j, k)
                Next k
            Next j
            '差分が有る場合は連続データを表示。配列を超えた場合は距離の行も含めて一行潰れるが、
            '0固定なので切り上げてクリアとする.
            For j = 0 To 5
                ' For each of the six gap groups, CheckTGap returns either a row index or -1.
                ' CheckGap then returns a single row that stands for every group, or -1.
                tcnt(j) = frmPTN_Gap.CheckTGap(DRCP(i).ply, j, vgapcnt, vdcdcnt)
            Next

            cnt = frmPTN_Gap.CheckGap(tcnt, vgapcnt, vdcdcnt)
            ' When one row covers all groups, DCD(cnt, 0) holds how many entries that row has, and
            ' entries 1 through that count are listed. Each DCD name is padded to 19 characters
            ' before its gap value.
            If cnt <> -1 Then
                For m = 1 To DRCP(i).DCD(cnt, 0)
                    dcdname = CStr(frmPTN_Gap.GetDcdFmt(DRCP(i).DCD(cnt, m)))
                    tmp = tmp & dcdname & Space(19 - Len(dcdname)) & StringUtility.GDS(DRCP(i).gap(cnt, m))
                    Call SetText(tmp)
                    tmp = sp & du2
                Next m
            Else
                ' Otherwise the 36 rows are read as a 6 x 6 grid with row = j * 6 + k, so j = 2
                ' and k = 3 reads row 15. Only rows with a DCD count above 0 are printed, and the
                ' group name line appears once, before the first such row of group j.
                For j = 0 To 5
                    m = 0
                    For k = 0 To 5
                        cnt = j * 6 + k
                        If DRCP(i).DCD(cnt, 0) > 0 Then
                            If m = 0 Then
                                m = 1
                                tmp = tmp & frmPTN_Gap.GetGapNameOne(j)
                                Call SetText(tmp)
                                tmp = sp & du2
                            End If
                            tmp = tmp & ResourcesGetString(1207)
                            ' When group j has a shared row (tcnt(j) is not -1), that row is
                            ' printed once under the resource 3326 caption, and the rest of the
                            ' group is skipped by the Exit For below.
                            If tcnt(j) = -1 Then
                                tmp = tmp & frmPTN_Gap.GetGapNameOne(k) & du1
                            Else
                                tmp = tmp & ResourcesGetString(3326) & du1
                                cnt = tcnt(j)
                            End If

                            For m = 1 To DRCP(i).DCD(cnt, 0)
                                dcdname = CStr(frmPTN_Gap.GetDcdFmt(DRCP(i).DCD(cnt, m)))
                                ' This branch formats values with GDS0, while the single-row
                                ' branch above uses GDS.
                                tmp = tmp & dcdname & Space(19 - Len(dcdname)) & StringUtility.GDS0(DRCP(i).gap(cnt, m))
                                Call SetText(tmp)
                                tmp = sp & du2 & du1 & du1
                            Next m
                            tmp = sp & du2
                            If tcnt(j) <> -1 Then
                                Exit For
                            End If
                        End If
                    Next k
                Next j
            End If
        Next i
    End Sub

    Private Sub SetAllPrm2()
        Dim dot As String = New String("*"c, 64)
        Dim i, j, k As Short
        Dim tmp As String
        Dim sp As String = Space(6)
        Dim du1 As String = vbTab
        Dim du2 As String = vbTab & vbTab & vbTab
        'This macro prints a DRC Params to file

        '----------->CONTROL PARAMETERS 2 ************************************************

        Call SetText(ResourcesGetString(8325) & Space(6) & Today)
        Call SetText("")
        Call SetText(ResourcesGetString(2366) & B_FILE_NAME)
        ' Group 2 rules relate two layers, so each has two plies, two source layer lists (lly(0,
        ' k) and lly(1, k)), two stacks and one gap. This section appends to ReportText and does
        ' not clear it.
        For i = 0 To prno(2) - 1
            Call SetText("")
            Call SetText(dot)
            Call SetText("<  " & Format(CType(i + 1, Integer), "##.") & RTrim(LeftB(DRC2(i).pnm, 24)) & " >")
            Call SetText(dot)
            Call SetText("")
            Call SetText(sp & ResourcesGetString(8326) & du1 & Me.ListData.plynm(DRC2(i).ply(0) - 1))
            Call SetText(sp & ResourcesGetString(8327) & du1 & Me.ListData.plynm(DRC2(i).ply(1) - 1))

            'Layer_from
            tmp = sp & ResourcesGetString(8328) & du1
            j = CType(ReportText.Count(), Short)
            k = 1
            Do
                If DRC2(i).lly(0, k) = 1 Then
                    If Me.ListData.llyid(k) = 0 Then
                        tmp = tmp & CStr(k)
                    Else
                        tmp = tmp & (ACT_SOU_NAME(CInt(Me.ListData.llyid(k))))
                    End If
                    Call SetText(tmp)
                    tmp = sp & du2
                End If
                k += 1S
            Loop While k <= errcol
            ' The source list was empty, so the resource 5106 text is written after the caption.
            If j = ReportText.Count Then
                Call SetText(tmp & ResourcesGetString(5106))
            End If

            'Layer_to
            tmp = sp & ResourcesGetString(8329) & du1
            j = CType(ReportText.Count(), Short)
            k = 1
            Do
                If DRC2(i).lly(1, k) = 1 Then
                    If Me.ListData.llyid(k) = 0 Then
                        tmp = tmp & CStr(k)
                    Else
                        tmp = tmp & (ACT_SOU_NAME(CInt(Me.ListData.llyid(k))))
                    End If
                    Call SetText(tmp)
                    tmp = sp & du2
                End If
                k += 1S
            Loop While k <= errcol
            ' The same empty-list check, applied to the second layer list.
            If j = ReportText.Count Then
                Call SetText(tmp & ResourcesGetString(5106))
            End If

            Call SetText(sp & ResourcesGetString(8330) & du1 & GetStackNm(DRC2(i).stk(0)))
            Call SetText(sp & ResourcesGetString(8331) & du1 & GetStackNm(DRC2(i).stk(1)))

            'error layer
            tmp = sp & ResourcesGetString(1579) & du1
            j = DRC2(i).ERR_Renamed
            If j = 0 Then
                tmp = tmp & ResourcesGetString(4981)
            Else
                If Me.ListData.llyid(j) = 0 Then
                    tmp = tmp & CStr(j)
                Else
                    tmp = tmp & (ACT_SOU_NAME(CInt(Me.ListData.llyid(j))))
                End If
            End If
            Call SetText(tmp)
            ' A group 2 rule has one gap value, printed with GDS0.
            Call SetText(sp & ResourcesGetString(1834) & du1 & StringUtility.GDS0(DRC2(i).gap))
        Next i
    End Sub

    Private Sub SetAllPrm3()
        'DRC3
        Dim dot As String = New String("*"c, 72)
        Dim lcap(3) As String
        Dim i As Short
        Dim j As Integer 'j = Lay
        Dim tmp As String
        Dim sp As String = Space(6)
        Dim du1 As String = vbTab
        Dim du2 As String = vbTab & vbTab
        'This macro prints a 2 Layer Check Params to file
        '----------->CONTROL PARAMETERS 3 ************************************************
        lcap(0) = ResourcesGetString(7191)
        lcap(1) = ResourcesGetString(6399)
        lcap(2) = ResourcesGetString(3745)
        lcap(3) = ResourcesGetString(3468)
        Call SetText(ResourcesGetString(8351) & Space(6) & Today)
        Call SetText("")
        Call SetText(ResourcesGetString(2366) & B_FILE_NAME)
        For i = 0 To prno(3) - 1
            Call SetText("")
            Call SetText(dot)

            ' The rule name for group 3 comes from ListData.spnm, not from the DRC3 entry.
            Call SetText("<  " & Format(CType(i + 1, Integer), "##.") & Me.ListData.spnm(i) & " >")
            Call SetText(dot)
            Call SetText("")
            'DRC3.Width SPACE/WIDTH/Layer
            Call SetText(sp & ResourcesGetString(8352) & du2 _
            & Format(DRC3(i).value(0), ""))

            'DRC3.Width MIN/MAX/Layer
            Call SetText(sp & ResourcesGetString(8353) & du2 _
            & Format(DRC3(i).value(1), ""))

            ' When LCount(i) is 1, only j = 0 is printed, with lcap(0), and the loop then ends
            ' through the Exit For below. For any other count, j jumps straight to 1. So LCount 3
            ' prints lcap(1) to lcap(3), and LCount 0 still prints a single lcap(1) line before
            ' the loop ends.
            For j = 0 To Me.ListData.LCount(i)
                'もしLayer.Count = 1 の場合*最下層
                If (j = 0) And (Me.ListData.LCount(i) <> 1) Then
                    j = 1
                End If
                tmp = ""
                tmp = sp & lcap(j) & ResourcesGetString(1579)
                ' The j = 0 caption gets two tabs and the others get one.
                If j = 0 Then
                    tmp = tmp & du2
                Else
                    tmp = tmp & du1
                End If
                If DRC3(i).ErrLay(j) = 0 Then
                    tmp = tmp & ResourcesGetString(4981)
                Else
                    If Me.ListData.llyid(DRC3(i).ErrLay(j)) = 0 Then
                        tmp = tmp & CStr(DRC3(i).ErrLay(j))
                    Else
                        tmp = tmp & (ACT_SOU_NAME(CInt(Me.ListData.llyid(DRC3(i).ErrLay(j)))))
                    End If
                End If
                Call SetText(tmp)
                If j = 0 Then
                    Exit For
                End If
            Next j
        Next i

    End Sub

    Private Function GetStackNm(ByVal msk As Short) As String
        Dim i%
        ' Only the first five stack entries are searched. When none matches, the loop ends with i
        ' = 5 and entry 5 is read.
        For i = 0 To 4
            If Me.ListData.stkmsk(i).stkmsk = msk Then Exit For
        Next i
        Return Me.ListData.stkmsk(i).stknm
    End Function

    'レポート出力用のstringリストを作成(カーソル制御版)
    Private Sub SetText(ByRef s As String)
        ' Appends one line to the report buffer. Callers pass "" for a blank line.
        Call ReportText.Add(s)
    End Sub

    Public Sub New()
        ' この呼び出しは Windows フォーム デザイナで必要です。
        InitializeComponent()
        ' From here on, SetSelCmd reacts to control events.
        IsInitializing = False
    End Sub

    Private Function bgStart(ByVal arg As Integer) As Integer
        ' SafeDraw stays True while the worker runs. The completed and disposed handlers clear it.
        work_dw.Disp.SafeDraw = True
        bgWorker.RunWorkerAsync(arg)
        ' WorKRt is set to 99999 before any result arrives. The completion handler overwrites it
        ' only on success, so an error or a cancellation returns 99999. It can be set after
        ' RunWorkerAsync because completion is raised on this UI thread, which can only happen
        ' inside DoEvents.
        WorKRt = 99999
        ' The UI thread polls every 10 ms and calls DoEvents. This keeps the progress bar and the
        ' worker's events running while the caller blocks until the check ends.
        While (bgWorker.IsBusy)
            ViewProgressBar()
            My.Application.DoEvents()
            Call System.Threading.Thread.Sleep(10)
        End While
        Return WorKRt
    End Function

    Private Sub bgWorker_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles bgWorker.Disposed
        work_dw.Disp.SafeDraw = False
    End Sub

    Private Sub bgWorker_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bgWorker.DoWork
        ' The argument picks the check. Argument 0 uses _gap1 and _dcd1 with zero clip and counts.
        ' Argument 1 uses rule _id1's own gap and DCD tables with the clip and area counts.
        ' Argument 2 uses _gap2, _dcd2, _area2 and _SIG2. Argument 3 runs the CppDrcChkBachkSp
        ' check on DPPSP and Lay3. Any other value leaves e.Result as Nothing, which CType turns
        ' into 0 when the run completes.
        Select Case CType(e.Argument, Integer)
            Case 0
                e.Result = DataSetLibrary.DataSet.Instance().CppFacade.CppDrcChkBatch(DPP(0), _gap1, _dcd1, 0, 0, _area1, 0, _sig1, _svia1)
            Case 1
                e.Result = DataSetLibrary.DataSet.Instance().CppFacade.CppDrcChkBatch(DPP(0), DRCP(_id1).gap, DRCP(_id1).DCD, _Clip1, _narea1, _area1, _nsig1, _sig1, _svia1)
            Case 2
                e.Result = DataSetLibrary.DataSet.Instance().CppFacade.CppDrcChkBatch(DPP(0), _gap2, _dcd2, 0, 0, _area2, 0, _SIG2, _svia1)
            Case 3
                e.Result = DataSetLibrary.DataSet.Instance().CppFacade.CppDrcChkBachkSp(DPPSP, Lay3)
        End Select
    End Sub

    Private Sub bgWorker_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles bgWorker.ProgressChanged
        lbl_item.Text = ""
        pgs_item.Value = e.ProgressPercentage
    End Sub

    Private Sub bgWorker_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgWorker.RunWorkerCompleted
        lbl_item.Text = ""
        ' An error or a cancellation leaves the 99999 value that bgStart set.
        If e.Error Is Nothing AndAlso Not e.Cancelled Then
            WorKRt = CType(e.Result, Integer)
        End If
        ViewProgressBar()
        ' SafeDraw is cleared here as well as on Disposed, so drawing goes back to normal after
        ' each run.
        work_dw.Disp.SafeDraw = False
    End Sub

End Class
