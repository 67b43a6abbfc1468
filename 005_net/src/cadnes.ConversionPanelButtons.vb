' Click and mouse handlers for the conversion panels of the cadnes form, which choose a netlist
' format, pick input and output files and then hand off to the next panel or dialog. The chosen
' format is the index of the first checked button in Opt1, kept in the form field tp, where 99
' means none is checked. tyucnv decides whether the output step asks for a file and fills the F3D7
' confirmation panel or opens the tyukan dialog instead. Fnm and Outnm carry the input and output
' paths between these handlers, and SFLG switches the input step between a file check and
' proposing an output name on panel F3D9. Cancel buttons hide their panel and call MenuUnlock,
' while the paths that show a further panel leave the menu locked.
Imports Common
Imports Common.UpgradeUtility

Partial Class cadnes
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Handles OK on the format panel F3D1. When tyucnv is 1, having no format checked, or having
    ''' one of the formats tested below checked, leaves the panel open with nothing changed. A
    ''' nonzero tyucnv asks for the output file and fills panel F3D7, and zero opens tyukan modally.
    ''' </summary>
    Private Sub _Cmd1_0_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Cmd1_0.Click
        On Error GoTo DiaError

        Dim i As Short

        ' 99 marks no selection, and the loop keeps the lowest checked index; if button 12 is
        ' checked, tp becomes 12. Nonzero tyucnv values other than 1 skip the checks below, and if
        ' tp is still 99 no Case matches, so Label9 keeps its earlier text.
        tp = 99
        For i = 0 To Max_Model
            If Opt1(i).Checked = True Then
                tp = i
                Exit For
            End If
        Next i
        If tyucnv = 1 And tp = 99 Then Exit Sub


        ' Each refusal returns before F3D1 is hidden and without MenuUnlock, so the user can pick
        ' another format on the same panel.
        If (tyucnv = 1) And (tp = 31) Then
            MsgBox(ResourcesGetString(950), MsgBoxStyle.OkOnly, ResourcesGetString(1562))
            Exit Sub
        End If

        If (tyucnv = 1) And (tp = 50) Then
            MsgBox(ResourcesGetString(9319), MsgBoxStyle.OkOnly, ResourcesGetString(1562))
            Exit Sub
        End If

        If (tyucnv = 1) And (tp = 51) Then
            MsgBox("PADS LOGICへの出力は出来ません", MsgBoxStyle.OkOnly, "ERROR")
            Exit Sub
        End If

        If (tyucnv = 1) And ((tp = 42) Or (tp = 43) Or (tp = 45) Or (tp = 56)) Then
            MsgBox(ResourcesGetString(8649), MsgBoxStyle.OkOnly, ResourcesGetString(1562))
            Exit Sub
        End If

        If (tyucnv = 1) And (tp = 55) Then
            MsgBox("KiCadへの出力は出来ません", MsgBoxStyle.OkOnly, "ERROR")
            Exit Sub
        End If

        If (tyucnv = 1) And (tp = 57) Then
            MsgBox("KiCad 2への出力は出来ません", MsgBoxStyle.OkOnly, "ERROR")
            Exit Sub
        End If

        F3D1.Visible = False

        If tyucnv <> 0 Then
            Dim w As String
            ' The filter is built from the configured extension: an Ext of " net " gives "*.net"
            ' followed by the resource filter text.
            w = "*." & Trim(CSYS.Ext) & ResourcesGetFilter(770)
            Dim ofd As New Common.DialogUtility.SaveFileDialogEX
            ofd.Filter = ResourcesGetString(2182) & w
            ofd.InitialDirectory = Trim(CSYS.path)
            ofd.CheckPathExists = True
            ofd.OverwritePrompt = True        '上書き確認ダイアログを表示
            ' The dialog reopens while the chosen output equals the input Fnm and the user answers
            ' No to the question; answering Yes accepts that name. FileName is cleared on each
            ' pass, so an empty name afterwards means no choice was made, which unlocks the menu
            ' and returns.
            Do
                ofd.FileName = ""
                ofd.ShowDialog()
                If ofd.FileName = "" Then
                    MenuUnlock()
                    Exit Sub
                Else
                    Outnm = ofd.FileName
                End If
            Loop While Fnm = Outnm AndAlso MsgBox(ResourcesGetString(3233), MsgBoxStyle.YesNo, ResourcesGetString(5971)) = MsgBoxResult.No
            ' The temporary work file is shown by a resource caption rather than its path, and the
            ' comparison ignores case.
            If UCase(Fnm) = UCase(PathUtility.TEMP_DIR & "WORK.DAT") Then
                Label7.Text = ResourcesGetString(2169)
            Else
                Label7.Text = UCase(Fnm)
            End If
            Label8.Text = UCase(Outnm)

            ' Label9 names the selected format; most names come from resources and some add a
            ' suffix, so tp 43 shows resource 8648 followed by " 3".
            Select Case tp

                Case 0
                    Label9.Text = ResourcesGetString(1918)
                Case 1
                    Label9.Text = ResourcesGetString(1523)
                Case 2
                    Label9.Text = ResourcesGetString(1824)
                Case 3
                    Label9.Text = ResourcesGetString(1771)
                Case 4
                    Label9.Text = ResourcesGetString(2523)
                Case 5
                    Label9.Text = ResourcesGetString(1544)
                Case 6
                    Label9.Text = ResourcesGetString(2823)
                Case 7
                    Label9.Text = ResourcesGetString(2443)
                Case 8
                    Label9.Text = ResourcesGetString(2015)
                Case 9
                    Label9.Text = ResourcesGetString(2072)
                Case 10
                    Label9.Text = ResourcesGetString(2396)
                Case 11
                    Label9.Text = ResourcesGetString(2032)
                Case 12
                    Label9.Text = ResourcesGetString(6785)
                Case 13
                    Label9.Text = ResourcesGetString(6784)
                Case 14
                    Label9.Text = "ＣＲ２０００"
                Case 15
                    Label9.Text = "ＨＰ－ＥＤＳ"
                Case 16
                    Label9.Text = ResourcesGetString(2234)
                Case 17
                    Label9.Text = ResourcesGetString(2831)
                Case 18
                    Label9.Text = ResourcesGetString(2564)
                Case 19
                    Label9.Text = "ＣＲ３０００"
                Case 20
                    Label9.Text = ResourcesGetString(1826)
                Case 21
                    Label9.Text = "ＤＫ－Σ"
                Case 22
                    Label9.Text = "ＭＭ－２"
                Case 23
                    Label9.Text = ResourcesGetString(1915)
                Case 24
                    Label9.Text = ResourcesGetString(2254)
                Case 25
                    Label9.Text = ResourcesGetString(6799)
                Case 26
                    Label9.Text = "ＣＲ５０００"
                Case 27
                    Label9.Text = ResourcesGetString(2872)
                Case 28
                    Label9.Text = ResourcesGetString(2433)
                Case 29
                    Label9.Text = ResourcesGetString(1825)
                Case 30
                    Label9.Text = ResourcesGetString(2255)
                Case 31
                    Label9.Text = "ＥＤＩＦ２００"
                Case 32
                    Label9.Text = "Wire List"
                Case 33
                    Label9.Text = "ＣＳＩ"
                Case 34
                    Label9.Text = "ＣＳＩＥＤＡ　Standard 5.0"
                Case 35
                    Label9.Text = ResourcesGetString(2254) & " POWER LOGIC"
                Case 36
                    Label9.Text = "ＣＳＩＥＤＡ５　Netlist5"
                Case 37
                    Label9.Text = ResourcesGetString(2433) & "2"
                Case 38
                    Label9.Text = ResourcesGetString(8423)
                Case 39
                    Label9.Text = ResourcesGetString(1771) & "90"
                Case 40
                    Label9.Text = "P-CAD"
                Case 41
                    Label9.Text = "OrCAD/PCB II"
                Case 42
                    Label9.Text = ResourcesGetString(8648) & "２"
                Case 43
                    Label9.Text = ResourcesGetString(8648) & " 3"
                Case 44
                    Label9.Text = "EAGLE"
                Case 45
                    Label9.Text = ResourcesGetString(8648) & " 4"
                Case 46
                    Label9.Text = ResourcesGetString(9082)
                Case 47
                    Label9.Text = "D2 CAD"
                Case 48
                    Label9.Text = ResourcesGetString(8648) & " 5"
                Case 49
                    Label9.Text = ResourcesGetString(8648) & " 6"
                Case 50
                    Label9.Text = ResourcesGetString(9082) & "2"
                Case 51
                    Label9.Text = "PADS LOGIC"
                Case 52
                    Label9.Text = ResourcesGetString(8648) & " 7"
                Case 53
                    Label9.Text = "P-CAD Ascii"
                Case 54
                    Label9.Text = ResourcesGetString(8981)
                Case 55
                    Label9.Text = "KiCad"
                Case 56
                    Label9.Text = ResourcesGetString(2872) & "9"
                Case 57
                    Label9.Text = "KiCad 2"
                Case 58
                    Label9.Text = ResourcesGetString(8648) & "10"
                Case 59
                    Label9.Text = ResourcesGetString(8648) & "11"
                Case 60
                    Label9.Text = "STELLER CAD"
            End Select

            ' F3D7 is shown at a fixed spot, and the menu stays locked until its buttons finish.
            F3D7.Left = 101
            F3D7.Top = 233
            F3D7.Visible = True
            Exit Sub
        Else
            ' With tyucnv 0 no output file is asked for here, and flg is reset before tyukan is
            ' shown modally.
            MenuUnlock()
            flg = 0
            tyukan.ShowDialog()
            Exit Sub
        End If

        Exit Sub

DiaError: '例外が発生したとき
        ' Error 32755 unlocks and returns without a message; any other error is reported with
        ' ErrorToString, and the menu is unlocked.
        If Err.Number = 32755 Then
            MenuUnlock()
            Exit Sub
        End If
        MsgBox(ErrorToString(), MsgBoxStyle.OkOnly, ResourcesGetString(895))
        MenuUnlock()
    End Sub

    ''' <summary>
    ''' Cancel on F3D1 unlocks the menu and hides the panel without touching tp or the file names.
    ''' </summary>
    Private Sub _Cmd1_1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Cmd1_1.Click
        MenuUnlock()
        F3D1.Visible = False
    End Sub


    ''' <summary>
    ''' Writes a sample of the selected format to Netlist.txt in PUT_DIR through SampleOut and opens
    ''' it with Wpad. With no format checked it returns at once without unlocking the menu.
    ''' </summary>
    Private Sub Cmd2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Cmd2.Click
        Dim i As Short
        Dim S As String
        ' flg is local, so the writes of 1 and 0 around SampleOut change only this procedure's
        ' variable.
        Dim flg As Byte

        S = ""
        On Error GoTo OpenError1

        flg = 0

        Dim CLIB As String


        tp = 99

        For i = 0 To Max_Model
            If Opt1(i).Checked = True Then
                tp = i
                Exit For
            End If
        Next i
        If tp = 99 Then Exit Sub

        CLIB = Trim(PathUtility.PUT_DIR & "Netlist.txt")
        flg = 1
        SampleOut(tp, CLIB)
        flg = 0
        MenuUnlock()

        ' Wpad is called only after MenuUnlock has run.
        Wpad(CLIB)

        Exit Sub

OpenError1: '例外が発生したとき
        ' Error 53 (file not found) resumes at the statement after the failing one, so a failure
        ' inside SampleOut still goes on to reset flg, unlock and call Wpad.
        If Err.Number = 53 Then
            Resume Next
        End If
        ' Other errors show the error number and text, then unlock the menu.
        MsgBox(ResourcesGetString(4344) & Err.Number & " " & ErrorToString(), MsgBoxStyle.OkOnly, ResourcesGetString(1588))
        MenuUnlock()
        Exit Sub
    End Sub

    ''' <summary>
    ''' Runs Otherf with F3D7 hidden, then shows F3D7 again with Cmd11(0) disabled, so it cannot be
    ''' clicked again until something re-enables it. The Cmd11(1) caption is set to resource 5482
    ''' both before and after Otherf.
    ''' </summary>
    Private Sub _Cmd11_0_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Cmd11_0.Click
        F3D7.Visible = False
        Cmd11(1).Text = ResourcesGetString(5482)
        Otherf()
        Cmd11(0).Enabled = False
        Cmd11(1).Text = ResourcesGetString(5482)
        F3D7.Visible = True
    End Sub

    ''' <summary>
    ''' Cancel on F3D7 unlocks the menu and hides the panel.
    ''' </summary>
    Private Sub _Cmd11_1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Cmd11_1.Click
        MenuUnlock()
        F3D7.Visible = False
    End Sub

    ''' <summary>
    ''' Handles OK on the input panel F3D8. Opt10(0) takes the name already held in Cnv; otherwise
    ''' an open dialog asks for an existing file, with its filter chosen by SFLG.
    ''' </summary>
    Private Sub _Cmd13_0_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Cmd13_0.Click
        On Error GoTo OpenError1

        If Opt10(0).Checked = True Then
            Fnm = Trim(Cnv)
        Else
            Dim ofd As New Common.DialogUtility.OpenFileDialogEX

            If SFLG <> 0 Then
                ofd.Filter = ResourcesGetFilter(4239)
            Else
                ofd.Filter = ResourcesGetFilter(4238)
            End If

            Dim outFnm As String = Trim(CSYS.path)
            ' Drops the first two characters of the configured path, so "C:\DATA" becomes "\DATA".
            ' A path shorter than two characters gives Strings.Right a negative length, which
            ' raises an error and goes to the handler.
            outFnm = Strings.Right(outFnm, Len(outFnm) - 2)
            ofd.InitialDirectory = outFnm

            ofd.ShowReadOnly = False
            ofd.CheckFileExists = True

            ' Cancel or an empty name returns with F3D8 still shown and the menu still locked.
            If ofd.ShowDialog() = DialogResult.Cancel Then Exit Sub
            If ofd.FileName = "" Then
                Exit Sub
            End If
            Fnm = ofd.FileName
        End If

        Fnm = Trim(Fnm)
        F3D8.Visible = False

        ' With SFLG set, the file is only checked. A Sigcheck result of 0 shows a message, and any
        ' other value replaces Fnm with Work.txt in PUT_DIR and opens it with Wpad. Either way the
        ' menu is unlocked and no output name is proposed.
        If SFLG <> 0 Then   'CSV変換

            If Sigcheck(Fnm) = 0 Then '正常なファイルのとき
                MsgBox(ResourcesGetString(1589), MsgBoxStyle.OkOnly, ResourcesGetString(5359))
            Else
                Fnm = PathUtility.PUT_DIR & "Work.txt"
                Wpad(Fnm)
            End If

            MenuUnlock()

            Exit Sub
        End If



        Dim S1 As String
        Dim i As Short
        S1 = Fnm
        ' Scans backward for the last \ or /. If there is none, i ends at 0 and the proposed
        ' output is just "CADNET.NET".
        For i = Len(S1) To 1 Step -1
            If Mid(S1, i, 1) = "\" Or Mid(S1, i, 1) = "/" Then Exit For
        Next i
        ' Keeps the folder part including its separator, so "C:\IN\A.NET" gives
        ' "C:\IN\CADNET.NET". This becomes Outnm and the default shown in Opt11(0) on panel F3D9.
        S1 = Strings.Left(S1, i) & "CADNET.NET"
        Outnm = S1
        Opt11(0).Text = S1
        F3D9.Left = 96
        F3D9.Top = 72
        F3D9.Visible = True

        Exit Sub

OpenError1: '例外が発生したとき
        ' Error 32755 returns quietly and leaves the menu locked. Other errors are shown and
        ' unlock the menu, and Resume Next continues after the failing statement, so the remaining
        ' steps still run.
        If Err.Number = 32755 Then
            Exit Sub
        End If
        MsgBox(ErrorToString(), MsgBoxStyle.OkOnly, ResourcesGetString(1588))
        MenuUnlock()
        Resume Next
    End Sub

    ''' <summary>
    ''' Cancel on F3D8 unlocks the menu and hides the panel.
    ''' </summary>
    Private Sub _Cmd13_1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Cmd13_1.Click
        MenuUnlock()
        F3D8.Visible = False
    End Sub

    ''' <summary>
    ''' A right click clears the first checked format button among indexes 0 to 60, so no format
    ''' stays chosen. The next OK or sample request then finds no selection and keeps tp at 99.
    ''' </summary>
    Private Sub Opt1_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles _Opt1_48.MouseDown, _Opt1_47.MouseDown, _Opt1_46.MouseDown, _Opt1_45.MouseDown, _Opt1_44.MouseDown, _Opt1_43.MouseDown, _Opt1_42.MouseDown, _Opt1_41.MouseDown, _Opt1_40.MouseDown, _Opt1_39.MouseDown, _Opt1_38.MouseDown, _Opt1_37.MouseDown, _Opt1_36.MouseDown, _Opt1_35.MouseDown, _Opt1_34.MouseDown, _Opt1_33.MouseDown, _Opt1_32.MouseDown, _Opt1_31.MouseDown, _Opt1_30.MouseDown, _Opt1_29.MouseDown, _Opt1_28.MouseDown, _Opt1_27.MouseDown, _Opt1_26.MouseDown, _Opt1_25.MouseDown, _Opt1_24.MouseDown, _Opt1_23.MouseDown, _Opt1_22.MouseDown, _Opt1_21.MouseDown, _Opt1_20.MouseDown, _Opt1_19.MouseDown, _Opt1_18.MouseDown, _Opt1_17.MouseDown, _Opt1_16.MouseDown, _Opt1_15.MouseDown, _Opt1_14.MouseDown, _Opt1_13.MouseDown, _Opt1_12.MouseDown, _Opt1_11.MouseDown, _Opt1_9.MouseDown, _Opt1_8.MouseDown, _Opt1_7.MouseDown, _Opt1_6.MouseDown, _Opt1_5.MouseDown, _Opt1_4.MouseDown, _Opt1_3.MouseDown, _Opt1_2.MouseDown, _Opt1_1.MouseDown, _Opt1_0.MouseDown, _Opt1_49.MouseDown, _Opt1_50.MouseDown, _Opt1_51.MouseDown, _Opt1_52.MouseDown, _Opt1_53.MouseDown, _Opt1_54.MouseDown, _Opt1_55.MouseDown, _Opt1_56.MouseDown, _Opt1_57.MouseDown, _Opt1_58.MouseDown, _Opt1_59.MouseDown, _Opt1_60.MouseDown
        If eventArgs.Button = System.Windows.Forms.MouseButtons.Right Then
            Dim i As Short
            For i = 0 To 60
                If Opt1(i).Checked = True Then
                    Opt1(i).Checked = False
                    Exit For
                End If
            Next i
        End If
    End Sub
End Class
