' Dialog form for converting a network data file. On load it labels the form and starts a timer.
' The first tick disables the timer, asks for an input file, then asks for an output file in a
' loop until that file differs from the input. It stores both paths in the shared NetDef fields
' and shows the command panel. The Cmd1 buttons run TyukanExe, which checks the input, detects its
' format if still unknown, converts it through ConvertPortal and sets which buttons are enabled
' from the record and error counts; index 1 then opens the sending form when no error remains.
Option Strict Off
Option Explicit On
Imports Microsoft.VisualBasic.Compatibility
Imports Common
Partial Friend Class tyukan
	Inherits System.Windows.Forms.Form
	
	''' <summary>
	''' Error count from the last conversion; it is forced to 1 when the input file is missing or no
	''' records were converted. It decides which buttons are enabled and whether Cmd1 index 1 opens
	''' the sending form.
	''' </summary>
	Private Ecnt As Short
	Private Ext As String 'ﾌｧｲﾙ拡張子
	''' <summary>
	''' Button arrays are filled in tyukan_Load, and each index matches the click handler that
	''' passes it to Cmd1_Sub.
	''' </summary>
	Private Cmd1(2) As System.Windows.Forms.Button
	Private Cmd2(1) As System.Windows.Forms.Button
	
	Private Sub TyukanExe()
		Dim Tmpfile As String
		Dim Cnt As Integer
        Dim ERFile As String
        Dim Netpara(0) As NETPARA_MODULE.NETPARA


        Netpara(0).Initialize()

		' A work file beside the output is written and then deleted, and any previous output is
		' removed before the conversion runs.
		Tmpfile = NetDef.OUTFNAME & ".WRK"
		streams.WriteTest(Tmpfile, True)
		FileDelete(NetDef.OUTFNAME)
		ERFile = PathUtility.PUT_DIR & "E_ERROR.ER"
		FileDelete(Tmpfile)

		'入力ファイルチェック
		If Not(GetFileExists(NetDef.INFNAME)) Then
            MsgBox(ResourcesGetString(2345), MsgBoxStyle.OKOnly, ResourcesGetString(1588)) '※ｴﾗｰ
			Ecnt = 1
			Exit Sub
		End If
		
		'ファイルサイズチェック
		If NetDef.tp = 99 Then
            ' The file is read as NETPARA records only when its size is an exact multiple of one
            ' record's length.
            If GetFileSize(NetDef.INFNAME, -1) Mod Len(Netpara(0)) = 0 Then
                BinaryGet(Of NETPARA_MODULE.NETPARA)(NetDef.INFNAME, Netpara)
                If Netpara(0).X > 0 Then
                    ' When the second record has IID 6 and all three strings are filled in, the
                    ' user is asked whether to go on; answering No leaves without converting.
                    If Netpara(1).IID = 6 And Not Trim(Netpara(1).SIG_String) = "" And Not Trim(Netpara(1).ref_String) = "" And Not Trim(Netpara(1).TAN_String) = "" Then
                        If MsgBox(ResourcesGetString(7737) & Chr(13) & ResourcesGetString(7738), MsgBoxStyle.YesNo, ResourcesGetString(5357)) = MsgBoxResult.No Then
                            Exit Sub
                        End If
                    End If
                End If
            End If
        End If

        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor  '処理中のカーソルに変更

        L7.Text = "0"

        '入力ファイル解析
        Inputs.InputType = 1
        Inputs.OpenInput(NetDef.INFNAME)
        Cnt = 0
        Tmpfile = Inputs.GetRecode(0)
        ' A first record longer than 120 characters selects input type 0; otherwise type 1 is
        ' kept.
        If Tmpfile.Length > 120 Then
            Inputs.InputType = 0
        Else
            Inputs.InputType = 1
        End If

        'データフォーマットの解析
        If NetDef.tp = 99 Then
            ' Format code 99 means not yet known; if detection still returns 99, the method exits
            ' after restoring the cursor.
            NetDef.tp = ConvertPortal.FormatCheck(NetDef.INFNAME)
            L1.Text = ConvertPortal.GetFormatName(NetDef.tp)
            System.Windows.Forms.Cursor.Current = Cursors.Default  '通常のカーソルに戻す
            If NetDef.tp = 99 Then
                Exit Sub
            End If
        End If

        F3D3.Left = 0
        F3D3.Top = 100
        F3D3.Width = Me.Width


        If NetDef.tp <> 99 Then
            F3D3.Visible = True
        End If

        Call ConvertPortal.ConvertFile(NetDef.tp, NetDef.OUTFNAME)
        ' Cnt and Ecnt are shown in L7 and L8 after this call.
        Call ConvertPortal.SetParamerter(NetDef.tp, Cnt, Ecnt)

        L7.Text = Str(Cnt)
        L8.Text = Str(Ecnt)

        ' A conversion that yields no records counts as an error, so the error-view button is
        ' enabled instead of the command panel.
        If Cnt = 0 Then
            MsgBox(ResourcesGetString(2096), MsgBoxStyle.OKOnly, ResourcesGetString(5357))
            Ecnt = 1
        End If
        If Ecnt > 0 Then
            Cmd2(0).Enabled = True
            F3D1.Enabled = False
        Else
            Cmd2(0).Enabled = False
            F3D1.Enabled = True
        End If
        Cmd2(1).Enabled = True
        System.Windows.Forms.Cursor.Current = Cursors.Default  '通常のカーソルに戻す

    End Sub
	
	
	Private Sub tyukan_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Dim Fnm As String = ""
		
		
		
		
		' Any error is shown in a message box and loading resumes at the next statement.
		On Error GoTo LoadCmdHandler
		
		Cmd1(0) = _Cmd1_0
		Cmd1(1) = _Cmd1_1
		Cmd1(2) = _Cmd1_2
		
		Cmd2(0) = _Cmd2_0
		Cmd2(1) = _Cmd2_1

		Call Tyukan_InitString()
		Call SetCharset(Me)
		
		Me.Top = 0
		Me.Left = 0
		Me.Height = 339
		Me.Width = 768
        Fnm = ConvertPortal.GetFormatName(tp)
        L1.Text = ResourcesGetString(3589) & Fnm
		
		Timer1.Enabled = True
		
		Exit Sub
LoadCmdHandler: 
        Call MsgBox(Err.Description, MsgBoxStyle.OKOnly, ResourcesGetString(2889))
		Resume Next
	End Sub
	
	
	Private Sub Timer1_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Timer1.Tick
        Dim x As DialogUtility.OpenFileDialogEX
        Dim y As DialogUtility.SaveFileDialogEX
		Dim Tmp As String
		Dim p As Short
		
		
		On Error GoTo TimerHandler
		' The timer is disabled first so the file dialogs run only once per load.
		Timer1.Enabled = False
		F3D3.Visible = False

		F3D1.Enabled = True
		
		Tmp = "*." & Trim(NetDef.CSYS.Ext) & ResourcesGetFilter(770)
		x = New DialogUtility.OpenFileDialogEX
		x.Filter = ResourcesGetString(2180) & Tmp
		If Not (INFNAME = "") Then
			' Left keeps the trailing separator (\ or /). If there is none, p is 0 and the initial
			' directory is empty.
			p = Math.Max(InStrRev(INFNAME, "\"), InStrRev(INFNAME, "/"))
			x.InitialDirectory = Strings.Left(INFNAME, p)
		End If
		x.CheckFileExists = True
		x.CheckPathExists = True
		x.ShowReadOnly = False
		x.FileName = ""
		x.Title = ResourcesGetString(3236)
		x.ShowDialog()
		Fnm = Trim(x.FileName)
		
		' An empty name means the open dialog was cancelled, so the menu is unlocked and the form
		' closes.
		If Fnm = "" Then
			Call MenuUnlock()
			Me.Close()
			Exit Sub
		End If
		
		Net_Name = Fnm
		y = New DialogUtility.SaveFileDialogEX
        y.InitialDirectory = Trim(CSYS.path)
		' For example, "C:\data\abc.net" stops at the separator at position 8, leaving "abc.net";
		' the dot at 4 gives "abc.TMP". A name with no dot, or with its only dot first, gets
		' ".TMP" appended.
		p = Len(Fnm)
		Do While p >= 1
			If Mid(Fnm, p, 1) = "\" Or Mid(Fnm, p, 1) = "/" Then Exit Do
			p = p - 1
		Loop 
		Tmp = Strings.Right(Fnm, Len(Fnm) - p)
		p = Len(Tmp)
		Do While p >= 1
			If Mid(Tmp, p, 1) = "." Then Exit Do
			p = p - 1
		Loop 
		If p < 2 Then
			Tmp = Tmp & ".TMP"
		Else
			Tmp = Strings.Left(Tmp, p - 1) & ".TMP"
		End If
		y.FileName = PathUtility.NET_DIR & Tmp
		
        Do

            y.CheckPathExists = True
            y.OverwritePrompt = True

            y.Title = ResourcesGetString(2901)
            y.DefaultExt = ""
            y.Filter = ResourcesGetFilter(2894)
            y.InitialDirectory = PathUtility.NET_DIR
            y.ShowDialog()


            Outnm = y.FileName

            If Outnm = "" Then
                Call MenuUnlock()
                Me.Close()
                Exit Sub
            End If

            ' The comparison ignores case, and the save dialog is shown again until the output
            ' differs from the input file.
            If UCase(NetDef.Fnm) = UCase(NetDef.Outnm) Then
                MsgBox(ResourcesGetString(3231), MsgBoxStyle.OKOnly, ResourcesGetString(5971))
            Else
                Exit Do
            End If
        Loop

		
        L2.Text = ResourcesGetString(3243) & Fnm
        L3.Text = ResourcesGetString(3630) & Outnm
		
		INFNAME = Fnm
		OUTFNAME = Outnm
		NetDef.Tmp = Outnm
		
		F3D1.Top = 0
		F3D1.Left = 0
		F3D1.Width = Me.Width
		F3D1.Visible = True
		Exit Sub
		
TimerHandler: 
		' Error 32755 is the common dialog cancel error; both file names are cleared so the
		' empty-name checks treat it as a cancel.
		If Err.Number = 32755 Then
			x.FileName = ""
			y.FileName = ""
			Resume Next
		End If
		Call MsgBox(Err.Description, MsgBoxStyle.OKOnly, ResourcesGetString(2891)) 'エラー
		Resume Next
		Fnm = ""

    End Sub
	
	Private Sub Tyukan_InitString()
		
		On Error Resume Next
		
        Me.Text = ResourcesGetString(2898)
		
        Cmd2(0).Text = ResourcesGetString(1591)
        Cmd2(1).Text = ResourcesGetString(5480)
        L6.Text = ResourcesGetString(1590)
        L5.Text = ResourcesGetString(3627)
        Cmd1(1).Text = ResourcesGetString(6050)
        Cmd1(0).Text = ResourcesGetString(4361)
        Cmd1(2).Text = ResourcesGetString(1828)
    End Sub
	
    Private Sub _Cmd1_0_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Cmd1_0.Click
        Call Cmd1_Sub(0)
    End Sub
    Private Sub _Cmd1_1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Cmd1_1.Click
        Call Cmd1_Sub(1)
    End Sub
    Private Sub _Cmd1_2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Cmd1_2.Click
        Call Cmd1_Sub(2)
    End Sub
    Private Sub Cmd1_Sub(ByVal Index As Short)
        L8.Text = "0"

        Select Case Index
            Case 0
                Autoflg = 0
                Call TyukanExe()
            Case 1
                Autoflg = 1
                Call TyukanExe()
                ' The sending form opens only when the format is known and the last run reported
                ' no errors.
                If tp = 99 Or Ecnt > 0 Then
                    MsgBox(ResourcesGetString(6055), MsgBoxStyle.OKOnly, ResourcesGetString(1588))
                Else
                    '送信ファイル作成処理
                    Me.Close()

                    sousin.ShowDialog()
                End If
            Case 2
                Me.Close()
        End Select
    End Sub
	
    Private Sub _Cmd2_0_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Cmd2_0.Click
        Dim FNM As String
        On Error GoTo DiagErr1

        FNM = PathUtility.TEMP_DIR & "ERROR.TXT"

        ' The error list opens only when it has content; error 53 (file not found) is skipped by
        ' resuming.
        If GetFileSize(FNM, -1) >= 1 Then
            Call MenuUnlock()
            Call Wpad(FNM)
            Exit Sub
        End If



        Exit Sub
DiagErr1: 
        If Err.Number = 53 Then Resume Next
        MsgBox("Cmd2 : " & Err.Number & "  " & Err.Description, MsgBoxStyle.OKOnly, ResourcesGetString(1562))

    End Sub
	
    Private Sub _Cmd2_1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Cmd2_1.Click
        Me.Close()
    End Sub
End Class
