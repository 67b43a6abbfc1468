Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System.IO
Imports DataSetLibrary
Imports Common
Partial Friend Class Netmain
	Inherits System.Windows.Forms.Form
	''' <summary>
	''' VBFixedString pads or cuts each string to the given width, so these records have a fixed
	''' size when written with VB file I/O.
	''' </summary>
	Private Structure WNETPARA 'Netlist common parameter
		Dim STYP As Byte '0=signal  ,=part
		<VBFixedString(30)> Dim Sig As String
		<VBFixedString(31)> Dim Sig2 As String
		<VBFixedString(15)> Dim Ref As String 'for display
		<VBFixedString(15)> Dim ref2 As String
		<VBFixedString(8)> Dim Tan As String
		<VBFixedString(15)> Dim TAN2 As String
	End Structure
   
	Private Structure BNKPARA2
		<VBFixedString(50)> Dim part As String
		<VBFixedString(13)> Dim BK As String
		<VBFixedString(15)> Dim BK2 As String
		<VBFixedString(7)> Dim Tan As String
		<VBFixedString(15)> Dim TAN2 As String
	End Structure

    Private Structure Net_TYPE
        Dim snm As String
        Dim ZOK As Byte
    End Structure

    Private Structure PinCK_PARA
        Dim SigNM As String
        Dim NO As Short
        Dim ZOK As Short '0=ok,0<>Nothing
    End Structure

    Private Structure PSWPARA 'PodSW
        Dim Sig As String
        Dim Ref As String
        <VBFixedString(15)> Dim ref2 As String
        Dim Tan As String
        <VBFixedString(15)> Dim TAN2 As String
        Dim Psw As Byte
    End Structure

#Region "Netmain"
    ''' <summary>
    ''' Pad numbers continue from the highest number already used with the prefix in the net list or
    ''' the saved file. For example, with prefix TP and TP3 and TP7 present, new pads get TP8, TP9,
    ''' and so on.
    ''' </summary>
    Private Sub Cmd191_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Cmd191.Click
        Dim FNnm As String
        Dim pnm As String
        Dim rnm As String
        Dim snm As String
        Dim ZY, ZY0, ZY1 As Integer
        Dim i, j, k, n As Integer
        Dim fnd As Integer
        FNnm = PCname2 & ".TNT"
        On Error GoTo ET1
        Dim Txt As String = VB.Trim(Txt10.Text)
        If Txt = "" Then GoTo M30


        ' k records whether the saved .TNT assignments are loaded (1) or ignored (0).
        Dim S As String
        If GetFileExists(FNnm) = True Then
            S = ResourcesGetString(9524)
            If MsgBox(S, MsgBoxStyle.YesNo, ResourcesGetString(5358)) = MsgBoxResult.No Then
                k = 0
            Else
                k = 1
            End If
            S = ""
        Else
            S = ResourcesGetString(9523)
            k = 0
        End If
        S = S & vbCr & ResourcesGetString(4368)
        Dim R As MsgBoxResult = MsgBox(S, MsgBoxStyle.YesNo, ResourcesGetString(5358))
        If R = MsgBoxResult.No Then GoTo M30
        Dim jj As Integer = 0
        Dim MaxSIG As Integer = 500
        ' These arrays are 1-based and run in parallel: signal name, pad reference and the third
        ' field of each .TNT line. They grow in steps of 500.
        Dim ZNet(MaxSIG), ExistPin(MaxSIG), ExistTan(MaxSIG) As String
        Dim ii As Integer
        Dim SR As StreamReader
        Dim DTON As String
        Dim wk As String()

        If k > 0 Then
            '
            SR = New StreamReader(FNnm, Encode)
            ReDim wk(5)
            Array.Clear(wk, 0, 5)
            Do Until SR.EndOfStream
                DTON = SR.ReadLine()
                DTON = Trim(DTON)

                If DTON = "" Then Continue Do
                wk = DTON.Split(","c)
                ' Only lines with exactly three comma-separated fields are kept. Other lines are
                ' skipped silently.
                If wk.Count <> 3 Then Continue Do
                jj = jj + 1
                If jj >= MaxSIG Then
                    MaxSIG = MaxSIG + 500
                    ReDim Preserve ZNet(MaxSIG)
                    ReDim Preserve ExistPin(MaxSIG)
                    ReDim Preserve ExistTan(MaxSIG)
                End If
                ZNet(jj) = wk(0)
                ExistPin(jj) = wk(1)
                ExistTan(jj) = wk(2)

            Loop
            SR.Close()
            SR.Dispose()
        End If

        ' The sort groups entries of the same signal together, which the group walk below relies
        ' on.
        Netsort(0)
        pnm = ONet(1).Sig
        j = 0
        ZY0 = 1
        ZY = 0
        n = Dcnt
        For i = 1 To n
            S = ONet(i).Ref
            ' MojiSep splits the reference into rnm, compared against the prefix, and DTON, read
            ' as a number with Val.
            MojiSep(S, rnm, DTON)
            If rnm = Txt Then
                If ZY < Val(DTON) Then ZY = Val(DTON)
            End If
        Next i
        If jj > 0 Then
            For i = 1 To jj
                S = ExistPin(i)
                MojiSep(S, rnm, DTON)
                If rnm = Txt Then
                    If ZY < Val(DTON) Then ZY = Val(DTON)
                End If
            Next
        End If
        ZY = ZY + 1
        ' The loop runs one slot past the original count so the last signal group is closed when
        ' that slot's signal differs. n stays fixed while Dcnt grows.
        For i = 1 To n + 1
            If VB.Trim(ONet(i).Sig) <> pnm Then
                snm = pnm
                pnm = ONet(i).Sig
                ZY1 = i - 1
                ' A group that already holds a pad with the prefix is skipped, so running the
                ' command again adds no duplicates.
                For ii = ZY0 To ZY1
                    S = ONet(ii).Ref
                    MojiSep(S, rnm, DTON)
                    If rnm = Txt Then
                        ZY0 = i
                        GoTo M20
                    End If
                Next ii

                Dim lp As Integer
                fnd = 0
                If jj > 0 Then
                    For lp = 1 To jj
                        If ZNet(lp) = snm Then
                            fnd = 1
                            Exit For
                        End If
                    Next
                End If
                ' A saved pad is reused only if the saved reference still carries the current
                ' prefix. Otherwise a new number is taken.
                If fnd = 1 Then
                    S = ExistPin(lp)
                    MojiSep(S, rnm, DTON)
                    If rnm <> Txt Then fnd = 0
                End If
                Dcnt = Dcnt + 1
                ' ONet grows by Msize whenever Dcnt reaches Bufend, before the new entry is
                ' stored.
                If Dcnt >= Bufend Then
                    Bufend = Bufend + Msize
                    ReDim Preserve ONet(Bufend)
                End If
                ' The new entry copies the group's first entry, then overrides signal, reference,
                ' Tan and SFLG.
                ONet(Dcnt) = ONet(ZY0)
                ONet(Dcnt).Sig = snm
                If fnd = 1 Then
                    ONet(Dcnt).Ref = ExistPin(lp)
                Else
                    ONet(Dcnt).Ref = Txt & Trim(Str(ZY))
                    ZY = ZY + 1
                End If
                ONet(Dcnt).Tan = 1
                ONet(Dcnt).SFLG = 0
                j = j + 1
                ZY0 = i
            End If
M20:    Next i
        If j <> 0 Then
            Call Dcount(Dcnt)
            L0.Text = Str(Dcnt)
            Netsort(0)
            AllDisp()
            Hflg = 1
            MsgBox(Str(j) & ResourcesGetString(9531), MsgBoxStyle.OkOnly, ResourcesGetString(5360))
        Else
            MsgBox(ResourcesGetString(9532), MsgBoxStyle.OkOnly, ResourcesGetString(5360))
        End If
        ' The .TNT file gets one "signal,ref,1" line for each entry that has the prefix, including
        ' older ones.
        Dim ReportOut As New ReportOut(FNnm, False)

        FNnm = TEMP_DIR & "Work.TXT"
        Dim ReportOut2 As New ReportOut(FNnm, False)


        ReportOut2.WriteLine(ControlChars.Tab & ControlChars.Tab & "<< NET LIST FOR TEST PAD >>" & ControlChars.Tab & ControlChars.Tab & PCname & ControlChars.Tab & ControlChars.Tab & SetDate())
        ReportOut2.WriteLine("")
        ' j is reused here as a flag: it stays 1 only if no prefixed entry was written, and then
        ' the empty report is deleted instead of opened with Wpad.
        j = 1
        For i = 1 To Dcnt
            S = ONet(i).Ref
            MojiSep(S, rnm, DTON)
            If rnm = Txt Then
                ReportOut.WriteLine(ONet(i).Sig & "," & Trim(ONet(i).Ref) & ",1")
                ReportOut2.WriteLine(ControlChars.Tab & ONet(i).Sig & " " & ControlChars.Tab & ControlChars.Tab & Trim(ONet(i).Ref) & "-" & Trim(ONet(i).Tan))
                j = 0
            End If
        Next i
        ReportOut.Dispose()
        ReportOut2.Dispose()
        If j <> 0 Then FileDelete(FNnm) Else Wpad(FNnm)
        '
        If k > 0 Then
            ReDim ZNet(0)
            ReDim ExistPin(0)
            ReDim ExistTan(0)
        End If
        '
M30:
        ' Both the normal path and cancellation end here to re-enable the frames and hide the
        ' test-pad panel.
        F1.Enabled = True
        F11.Enabled = True
        F14.Enabled = True
        F2.Enabled = True
        FtestP.Visible = False

        Exit Sub
ET1:
        ' Resume Next continues after the failing statement, so the rest of the routine still
        ' runs.
        MsgBox("Cmd191 ERROR : " & ErrorToString(), vbOKOnly, ResourcesGetString(1562))
        Resume Next
    End Sub

    Private Sub Txt10_KeyPress(ByVal eventsender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Txt10.KeyPress
        Dim S As Short = Asc(e.KeyChar)
        Dim x As String = ""
        Dim y As String
        Dim S0 As String = ""
        y = ""

        ' Backspace, Enter and code 16 are always let through, so editing still works at full
        ' length.
        If S = 8 Or S = 13 Or S = 16 Then Exit Sub
        ' Blocks further letters once the box already holds 5 characters.
        If Len(Txt10.Text) > 4 Then
            e.KeyChar = ChrW(0)
            Exit Sub
        End If
        ' Only ASCII letters are accepted: codes 65 to 90 and 97 to 122. The gap 91 to 96 is
        ' rejected below.
        If S < 65 Or S > 122 Then
            e.KeyChar = ChrW(0)
            Exit Sub
        End If
        If S > 90 And S < 97 Then
            e.KeyChar = ChrW(0)
            Exit Sub
        End If
    End Sub
    '=== Sig color set
    Private Sub Button1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Button1.Click
        F3.Enabled = False
        ' W_COL is cleared before the dialog, so a value still 0 afterwards means no colour was
        ' picked.
        W_COL = 0
        frmPalette.ShowDialog()
        mini_win_ON(37) = 0
        If W_COL = 0 Then
            F3.Enabled = True
            Exit Sub
        End If
        ' wx(13) = 2 is the group mode set by Button2_Click. Here the option and line for group
        ' colour are only made visible, and no colour is applied yet.
        If wx(13) = 2 Then
            F3.Enabled = True
            _Opt1_12.Checked = True
            _Opt1_12.Visible = True
            _Line12_0.Visible = True
            Exit Sub
        End If
        ' When cflg is 1, the colour goes through Colset. A False result closes the colour panel
        ' and re-enables the other frames.
        If cflg = 1 Then
            If Colset(W_COL) = True Then
                F3.Enabled = True
                F10.Visible = True
                L7.Focus()
            Else
                L7.Focus()
                F10.Visible = False
                F1.Enabled = True
                F2.Enabled = True
                F11.Enabled = True
                F14.Enabled = True
                F3.Enabled = True
                F3.Visible = False
                wx(13) = -1
            End If
            Exit Sub
        End If
        Dim tnm As String

        Dim i As Integer

        ' wx(13) = 0 colours the single net TNet(Psave). An existing NetCol entry for that signal
        ' is updated, otherwise a new one is added.
        If wx(13) = 0 Then
            tnm = VB.Trim(TNet(Psave).Sig)
            For i = 1 To Coln - 1
                If Trim(NetCol(i).SIG) = tnm Then
                    NetCol(i).col = W_COL
                    GoTo N40
                End If
            Next i
            AddNetColor(W_COL, tnm)
N40:
            Adisp()
            ' Resets the mode, so the next palette use has to set wx(13) again.
            wx(13) = -1 'NETCOLOR
        Else
            If GRPcol_Set(W_COL) = True Then Adisp()
            wx(13) = -1 'NETCOLOR
        End If
        F3.Enabled = True
        F3.Visible = False
        Hflg = 1
    End Sub

    Private Sub Button2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Button2.Click
        ' Clears the group name and the pending colour, so Button1_Click starts group colouring
        ' fresh.
        wx(13) = 2 'NETCOLOR
        F19.Visible = False
        GRPcol = ""
        F3.Visible = True
        ' Places the colour panel to the right of Lb7(0) and level with Lb5(7).
        F3.Left = Lb7(0).Right
        F3.Top = Lb5(7).Top
        F1.Enabled = True
        F2.Enabled = True
        F11.Enabled = True
        F14.Enabled = True
        W_COL = 0
    End Sub
#End Region

#Region "Cmd20"
    Private Sub Cmd20_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Cmd20.Click
        On Error GoTo Cmd20Error
        ' A nonzero Kexe makes the button do nothing.
        If Kexe <> 0 Then Exit Sub 'FOR DEBUG
        F1.Enabled = True
        F2.Enabled = True
        FINOUT.Visible = False
        ' The .NDT file shares its path with the layout file and differs only in extension.
        Dim FNnm As String = ChangeExtention(FilePackage.FileLyoutModule.B_FILE_NAME, "NDT")
        Dim S As String
        Dim i As Short
        If GetFileExists(FNnm) = True Then 'file Exist? (token = .NDT)
            i = FreeFile()
            FileOpen(i, FNnm, OpenMode.Input)
            ' Only the first two lines are read and joined with a line feed. They become both the
            ' tooltip and the message.
            S = LineInput(i)
            S = S & vbLf & LineInput(i)
            FileClose(i)
        Else
            S = ResourcesGetString(10175)
        End If
        ToolTip1.SetToolTip(Me.Cmd20, S)
        MsgBox(S, MsgBoxStyle.OkOnly, ResourcesGetString(5359))
        Exit Sub
Cmd20Error:
        ' Error 53 (file not found) resumes at the next statement. Error 32755 leaves quietly.
        If Err.Number = 53 Then Resume Next
        If Err.Number = 32755 Then Exit Sub
        ' A handle from FreeFile is closed before the error is reported, so it is not left open.
        If i <> 0 Then FileClose(i)
        MsgBox("cmd20 " & Err.Number & ": " & ErrorToString(), vbOKOnly, ResourcesGetString(1562))

    End Sub
#End Region
End Class
