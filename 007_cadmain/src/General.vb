' A Windows Forms options page that copies the shared OptionModule.OptionData values into its
' controls on Load, lets the user pick folders through browse dialogs, and writes the control
' values back into OptionData when the form's window handle is destroyed. Load must run first,
' since it sets the captions, fills the controls and decides which license-dependent controls are
' shown.
Option Strict Off
Option Explicit On
Imports Common
Imports Common.Structures_MODULE

Public Class General

    ''' <summary>
    ''' Lets the user pick the folder shown in _txt_sys_in_7, which OnHandleDestroyed later stores
    ''' as PcbDir.
    ''' </summary>
    Private Sub _btn_bfile_path_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _btn_bfile_path.Click

        Dim fn As New FolderBrowserDialog
        If fn.ShowDialog = Windows.Forms.DialogResult.OK Then

            ' A trailing "\" is added when missing, so the stored folder ends in one separator. The
            ' caret then moves to the end so the folder name stays in view.
            Dim sel As String = fn.SelectedPath
            If Not sel.EndsWith("\") Then sel &= "\"
            _txt_sys_in_7.Text = sel
            _txt_sys_in_7.SelectionStart = _txt_sys_in_7.TextLength
            _txt_sys_in_7.SelectionLength = 0
            _txt_sys_in_7.ScrollToCaret()
        End If
    End Sub

    Private Sub _btn_part_path_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _btn_part_path.Click

        Dim fn As New FolderBrowserDialog
        If fn.ShowDialog = Windows.Forms.DialogResult.OK Then

            ' The separator is appended without checking, unlike the handler above, so the stored
            ' text is the selected path plus one "\".
            _txt_part_path.Text = fn.SelectedPath & "\"
            _txt_part_path.SelectionStart = _txt_part_path.TextLength
            _txt_part_path.SelectionLength = 0
            _txt_part_path.ScrollToCaret()
        End If
    End Sub

    Private Sub _btn_backup_path_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _btn_backup_path.Click

        Dim fn As New FolderBrowserDialog
        If fn.ShowDialog = Windows.Forms.DialogResult.OK Then

            ' The backup folder box is filled this way, but its button is visible only when the
            ' license grants TwoBackup (see General_Load).
            _txt_backup_path.Text = fn.SelectedPath & "\"
            _txt_backup_path.SelectionStart = _txt_backup_path.TextLength
            _txt_backup_path.SelectionLength = 0
            _txt_backup_path.ScrollToCaret()
        End If
    End Sub

    ''' <summary>
    ''' Empties the combo and hides GroupBox3, so OnHandleDestroyed skips writing Factory while the
    ''' group stays hidden.
    ''' </summary>
    Private Sub HpgList_Setting()
        _cmb_hpg.Items.Clear()
        GroupBox3.Visible = False

    End Sub

    ''' <summary>
    ''' Values are committed here, not on a button, so they reach OptionData whenever the form's
    ''' handle goes away, however the form is closed.
    ''' </summary>
    Protected Overrides Sub OnHandleDestroyed(ByVal e As System.EventArgs)
        'Option STRUCTURE にデータを設定

        OptionModule.OptionData.Owner = _txt_sys_in_0.Text

        ' A blank folder falls back to PathUtility.PCB_DIR.
        Dim fname As String = Trim(_txt_sys_in_7.Text)
        If fname = "" Then
            fname = PathUtility.PCB_DIR
        End If
        ' Any "\\" in the path, such as a UNC share path "\\srv\pcb\", forces the network checkbox
        ' on before its value is stored as NetworkOpen below.
        If InStr(1, fname, "\\") > 0 And _chk_network.Checked = False Then
            _chk_network.Checked = True
        End If
        ' When InnerFiles returns Nothing for the folder, PCB_DIR is used instead of the typed
        ' path.
        If FileUtility.InnerFiles(fname, "*.*") Is Nothing Then
            fname = PathUtility.PCB_DIR
        End If

        ' FullName turns the path into an absolute one, resolving a relative entry against the
        ' current directory.
        Dim fInfo As New IO.FileInfo(fname)
        fname = fInfo.FullName

        OptionModule.OptionData.PcbDir = fname
        OptionModule.OptionData.NetworkOpen = _chk_network.Checked
        OptionModule.OptionData.DispSplash = _chk_splash.Checked
        OptionModule.OptionData.CLaySort = _chk_custom_sort.Checked
        OptionModule.OptionData.ReSelect = _chk_re_select.Checked
        OptionModule.OptionData.TimeOut = _txt_sys_in_6.Text
        OptionModule.OptionData.BackupSpan = _txt_sys_in_4.Text
        OptionModule.OptionData.PartPath = _txt_part_path.Text
        ' If neither option button is checked, PTNMode keeps its previous value.
        If _opt_PTNSel_0.Checked Then OptionModule.OptionData.PTNMode = 0
        If _opt_PTNSel_1.Checked Then OptionModule.OptionData.PTNMode = 1
        If GroupBox3.Visible Then
            ' The selected combo index picks an entry of Mitsum, and the absolute value of its NO
            ' becomes Factory.
            OptionModule.OptionData.Factory = Math.Abs(DataSetLibrary.FilePackage.FileLyoutModule.Mitsum(_cmb_hpg.SelectedIndex).NO)
        End If
        OptionModule.OptionData.OAsist = _chk_OpenAsist.Checked
        OptionModule.OptionData.BackUpPath = _txt_backup_path.Text

        ' The base handler is called only after all values have been copied.
        MyBase.OnHandleDestroyed(e)
    End Sub

    Private Sub General_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Option STRUCTURE からデータを取得

        Call General_InitializeString()
        _txt_sys_in_0.Text = OptionModule.OptionData.Owner
        _txt_sys_in_7.Text = OptionModule.OptionData.PcbDir
        _chk_network.Checked = OptionModule.OptionData.NetworkOpen
        _chk_splash.Checked = OptionModule.OptionData.DispSplash
        _chk_custom_sort.Checked = OptionModule.OptionData.CLaySort
        _chk_re_select.Checked = OptionModule.OptionData.ReSelect
        _txt_sys_in_6.Text = OptionModule.OptionData.TimeOut
        _txt_sys_in_4.Text = OptionModule.OptionData.BackupSpan
        _txt_part_path.Text = OptionModule.OptionData.PartPath
        ' Any PTNMode other than 0 selects the second option button.
        If OptionModule.OptionData.PTNMode = 0 Then
            _opt_PTNSel_0.Checked = True
        Else
            _opt_PTNSel_1.Checked = True
        End If
        ' Runs after the other controls are filled and leaves GroupBox3 hidden.
        Call HpgList_Setting()

        _chk_OpenAsist.Checked = OptionModule.OptionData.OAsist
        ' The checkbox is made visible only for a free license; otherwise it keeps its designer
        ' visibility.
        If DataSetLibrary.FilePackage.FileLyoutModule.License.IsFree Then
            _chk_OpenAsist.Visible = True
        End If

        ' The backup path label, box and button are shown, and the box filled from BackUpPath,
        ' only when the license grants the TwoBackup option.
        If DataSetLibrary.FilePackage.FileLyoutModule.License.CheckOption(KeyOption.TwoBackup) Then
            Label10.Visible = True
            _txt_backup_path.Visible = True
            _txt_backup_path.Text = OptionModule.OptionData.BackUpPath
            _btn_backup_path.Visible = True
        End If


    End Sub

    ''' <summary>
    ''' Sets every caption from resource strings by numeric id; the two tooltips reuse their
    ''' checkbox caption ids, so each tooltip matches its caption.
    ''' </summary>
    Private Sub General_InitializeString()
        'ラベルの文字列設定
        GroupBox1.Text = Common.UpgradeUtility.ResourcesGetString(9802)
        Label1.Text = Common.UpgradeUtility.ResourcesGetString(539)
        Label2.Text = Common.UpgradeUtility.ResourcesGetString(8645)
        _chk_network.Text = Common.UpgradeUtility.ResourcesGetString(9199)
        _chk_splash.Text = Common.UpgradeUtility.ResourcesGetString(9803)
        _chk_custom_sort.Text = Common.UpgradeUtility.ResourcesGetString(8668)
        ToolTip1.SetToolTip(_chk_custom_sort, Common.UpgradeUtility.ResourcesGetString(8668))
        _chk_re_select.Text = Common.UpgradeUtility.ResourcesGetString(9374)
        ToolTip1.SetToolTip(_chk_re_select, Common.UpgradeUtility.ResourcesGetString(9374))
        Label4.Text = Common.UpgradeUtility.ResourcesGetString(2027)
        Label5.Text = Common.UpgradeUtility.ResourcesGetString(5371)
        Label3.Text = Common.UpgradeUtility.ResourcesGetString(9375)
        GroupBox2.Text = Common.UpgradeUtility.ResourcesGetString(9804)
        Label7.Text = Common.UpgradeUtility.ResourcesGetString(582)
        Label6.Text = Common.UpgradeUtility.ResourcesGetString(3661)
        GroupBox3.Text = Common.UpgradeUtility.ResourcesGetString(9805)
        Label8.Text = Common.UpgradeUtility.ResourcesGetString(9806)
        Label9.Text = Common.UpgradeUtility.ResourcesGetString(9496)
        _opt_PTNSel_0.Text = Common.UpgradeUtility.ResourcesGetString(9497)
        _opt_PTNSel_1.Text = Common.UpgradeUtility.ResourcesGetString(9498)
        _chk_OpenAsist.Text = Common.UpgradeUtility.ResourcesGetString(9960)
    End Sub
End Class
