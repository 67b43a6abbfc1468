' Builds the visible net list of the Netmain form and checks its rows. ONet holds all Dcnt rows.
' AllDisp, ALLset and Colset copy a chosen subset into TNet, record each copied row's ONet index
' in Ptbl, reset the paging state (Bufp and the VS1 scroll bar) and call Adisp to paint it. ALLset
' and Colset apply the same kflg filter over flg and SFLG, and Colset also keeps only rows whose
' signal has color W in NetCol. Daburi and DTchck examine rows whose flg is not 2, gather their
' findings in Ertxt and write them to a text file opened for the user. An unexpected error in
' ALLset or Colset offers DiskSave when Hflg is set, deletes netinter.txt and ends the program.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System.IO
Imports Common
Imports Common.PathUtility
Partial Friend Class Netmain
	Inherits System.Windows.Forms.Form

#Region "Windows フォーム デザイナ生成コード "
#End Region

	''' <summary>
	''' Shows every row unfiltered: TNet receives ONet(1..Bufend) and Ptbl the identity map, so
	''' Ptbl(i) = i. The filter is reset to kflg 0, and the first Cmd11 button is drawn flat as the
	''' selected one.
	''' </summary>
	Private Sub AllDisp()
		
		Dim i As Integer
		Dim cnt As Short
		
        ' With no rows, the same display state is reset, the buffer is cleared by Tclear and
        ' repainted, and the next statement then leaves the method.
        If Dcnt = 0 Then
            kflg = 0
            Cmd11(0).FlatStyle = System.Windows.Forms.FlatStyle.Flat
            Cmd11(1).FlatStyle = System.Windows.Forms.FlatStyle.Standard
            Cmd11(2).FlatStyle = System.Windows.Forms.FlatStyle.Standard
            Cmd11(3).FlatStyle = System.Windows.Forms.FlatStyle.Standard
            Cmd11(4).FlatStyle = System.Windows.Forms.FlatStyle.Standard
            Tend = Dcnt
            Bufp = 1
            Kexe = 0
            Disp = 0
            VS1.Value = 1
            VS1.Visible = True
            Tclear(0, Bufend)
            Adisp()
        End If
        If Dcnt = 0 Or Kexe <> 0 Then Exit Sub
        ' Both arrays are sized to Bufend here, and ALLset and Colset write up to that index
        ' without resizing, so this must run before either of them.
        ReDim TNet(Bufend)
        ReDim Ptbl(Bufend)
        For i = 1 To Bufend
            TNet(i) = ONet(i)
            Ptbl(i) = i
        Next 
        kflg = 0
        Cmd11(0).FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Cmd11(1).FlatStyle = System.Windows.Forms.FlatStyle.Standard
        Cmd11(2).FlatStyle = System.Windows.Forms.FlatStyle.Standard
        Cmd11(3).FlatStyle = System.Windows.Forms.FlatStyle.Standard
        Cmd11(4).FlatStyle = System.Windows.Forms.FlatStyle.Standard
        Tend = Dcnt
        Bufp = 1
        Kexe = 0
        Disp = 0
        VS1.Value = 1
        VS1.Visible = True
        VS1.SmallChange = 1
        cnt = VS1.SmallChange * 5
        ' The scroll range covers the whole Bufend buffer, not only the Dcnt filled rows.
        VS1.Maximum = Bufend
        Adisp()
        L2.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0C0C0)
        L3.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0C0C0)
        L4.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0C0C0)
        L5.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0C0C0)
        L6.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0C0C0)
        L7.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0C0C0)
        L8.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0C0C0)
        ' When cflg is 0, the first Lb2 entry's click handler runs against the freshly built list.
        If cflg = 0 Then Lb2_Click(Lb2.Item(0), New System.EventArgs())
		
	End Sub
	''' <summary>
	''' Rebuilds TNet and Ptbl from ONet through the kflg filter. Returns False on success. Returns
	''' True when no row matches, and then TNet, Ptbl and the display keep their previous contents.
	''' </summary>
	Private Function ALLset() As Boolean
        On Error GoTo L10
        Dim i As Integer, j As Integer
        Dim j2 As Integer
        Dim Cnt As Integer

        Cnt = 0
        For i = 1 To Dcnt
            ' kflg 0 keeps every row. Value 1 keeps rows whose flg is neither 0 nor 2 and whose
            ' SFLG is not 0. Value 2 is the same test but requires SFLG not equal to 1. Values 3,
            ' 4 and 5 keep only rows with flg 1, 0 and 2.
            If kflg <> 0 Then
                Select Case kflg
                    Case 1
                        If ONet(i).SFLG = 0 Or ONet(i).flg = 0 Or ONet(i).flg = 2 Then GoTo L11
                    Case 2
                        If ONet(i).SFLG = 1 Or ONet(i).flg = 0 Or ONet(i).flg = 2 Then GoTo L11
                    Case 3
                        If ONet(i).flg <> 1 Then GoTo L11
                    Case 4
                        If ONet(i).flg <> 0 Then GoTo L11
                    Case 5
                        If ONet(i).flg <> 2 Then GoTo L11
                End Select
            End If
L9:
            Cnt = Cnt + 1
            TNet(Cnt) = ONet(i)
            Ptbl(Cnt) = i
L11:
        Next 
        If Cnt = 0 Then
            ALLset = True
            Exit Function
        End If
        L2.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0C0C0)
        L3.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0C0C0)
        L4.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0C0C0)
        L5.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0C0C0)
        L6.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0C0C0)
        L7.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0C0C0)
        L8.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0C0C0)
        ' Tend reaches Msize entries past the last match. The tail of TNet gets InitNet, and its
        ' Ptbl entries keep counting past Dcnt: with Dcnt 10 and 3 matches, Ptbl(4) = 11 and
        ' Ptbl(5) = 12.
        Tend = Cnt + Msize
        j2 = Dcnt + 1
        For j = Cnt + 1 To Bufend
            TNet(j) = InitNet
            Ptbl(j) = j2
            j2 = j2 + 1
        Next 
        Bufp = 1
        ' Scrol stays 0 while VS1.Value is set and Adisp repaints, and is restored to 1
        ' afterwards.
        Scrol = 0
        VS1.Value = 1
        Adisp()
        Scrol = 1
        ' The scroll bar is hidden when all matches fit within Hcnt rows.
        If Cnt <= Hcnt Then
            VS1.Visible = False
        Else
            VS1.Visible = True
        End If
        ALLset = False
        Exit Function
' Any runtime error here is fatal. After the message and an optional DiskSave when Hflg is set,
' netinter.txt is deleted and End stops the whole application.
L10:
        MsgBox("ALLset : " & Err.Number & ": " & ErrorToString(), MsgBoxStyle.OKOnly, UpgradeUtility.ResourcesGetString(1562))
        If Hflg <> 0 Then
            If MsgBox(UpgradeUtility.ResourcesGetString(2116), MsgBoxStyle.YesNo, UpgradeUtility.ResourcesGetString(5359)) = MsgBoxResult.Yes Then
                DiskSave()
            End If
        End If
        FileUtility.FileDelete(PUT_DIR & "netinter.txt")
        End
    End Function
	''' <summary>
	''' Checks the group name typed in T6. Returns False when it is acceptable, including when it is
	''' blank. Returns True after a message when it is longer than 11 characters or contains a
	''' space.
	''' </summary>
	Private Function CheckGRP() As Object
		Dim b As String

		On Error GoTo L10
		
		b = Trim(T6.Text)
		If (b = "") Then GoTo L8
        If VB.Len(b) > 11 Then
            MsgBox(UpgradeUtility.ResourcesGetString(1874), MsgBoxStyle.OKOnly, UpgradeUtility.ResourcesGetString(1562))
            GoTo L9
        End If
        ' Because b is trimmed, a space can never sit at position 1. Any space found is an inner
        ' one, so InStr returns more than 1.
        If InStr(1, b, " ") > 1 Then
            MsgBox(UpgradeUtility.ResourcesGetString(1872), MsgBoxStyle.OKOnly, UpgradeUtility.ResourcesGetString(1562))
            GoTo L9
        End If
L8:
        CheckGRP = False
        Exit Function
L9:
        CheckGRP = True
        Exit Function
' Unlike the handlers in ALLset and Colset, this one does not end the program after offering the
' save.
L10:
        MsgBox(UpgradeUtility.ResourcesGetString(1875) & Err.Number & ": " & ErrorToString(), MsgBoxStyle.OKOnly, UpgradeUtility.ResourcesGetString(1562))
        If Hflg <> 0 Then
            If MsgBox(UpgradeUtility.ResourcesGetString(2116), MsgBoxStyle.YesNo, UpgradeUtility.ResourcesGetString(5359)) = MsgBoxResult.Yes Then
                DiskSave()
            End If
        End If
    End Function
	''' <summary>
	''' Shows only the rows whose signal has color W in NetCol, combined with the kflg filter.
	''' Returns True when W is not among the colors or when no row qualifies, and False once the
	''' list is shown.
	''' </summary>
	Private Function Colset(ByRef W As Integer) As Boolean
        On Error GoTo L13

        Dim lp1 As Short
        Dim i As Integer
        Dim j As Integer
        Dim S As String
        Dim Cnt As Integer

        ' Only NetCol entries 1 to Coln - 1 are searched. If W is not found there, the method
        ' stops with a message.
        For lp1 = 1 To Coln - 1
            If NetCol(lp1).col = W Then GoTo L9
        Next
        MsgBox(UpgradeUtility.ResourcesGetString(4704), 0, UpgradeUtility.ResourcesGetString(5971))
        Colset = True
        Exit Function

L9:
        Cnt = 0

        For i = 1 To Dcnt
            S = Trim(ONet(i).Sig)
            ' The first NetCol entry whose SIG equals the row's trimmed signal decides. A
            ' different color there skips the row even if a later entry carries W, and a signal
            ' absent from NetCol is skipped too.
            For lp1 = 1 To Coln - 1
                If S = Trim(NetCol(lp1).SIG) Then
                    If NetCol(lp1).col <> W Then GoTo L12
                    GoTo L10
                End If
            Next
            GoTo L12
L10:
            If kflg <> 0 Then
                Select Case kflg
                    Case 1
                        If ONet(i).SFLG = 0 Or ONet(i).flg = 0 Or ONet(i).flg = 2 Then GoTo L12
                    Case 2
                        If ONet(i).SFLG = 1 Or ONet(i).flg = 0 Or ONet(i).flg = 2 Then GoTo L12
                    Case 3
                        If ONet(i).flg <> 1 Then GoTo L12
                    Case 4
                        If ONet(i).flg <> 0 Then GoTo L12
                    Case 5
                        If ONet(i).flg <> 2 Then GoTo L12
                End Select
            End If
L11:
            Cnt = Cnt + 1
            TNet(Cnt) = ONet(i)
            Ptbl(Cnt) = i
L12:
        Next 
        If Cnt = 0 Then
            Colset = True
            Exit Function
        End If
        L2.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0C0C0)
        L3.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0C0C0)
        L4.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0C0C0)
        L5.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0C0C0)
        L6.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0C0C0)
        ' L7 turns red (OLE &HFF) while the other labels go gray. Disp 6 and Hcol record that the
        ' list is a color view, which Daburi treats as a non-default view.
        L7.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF)
        L8.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0C0C0)
        ' Tend is Cnt itself, without the Msize margin that ALLset adds.
        Tend = Cnt
        Disp = 6
        Bufp = 1
        Hcol = W
        Scrol = 0
        VS1.Value = 1
        Adisp()
        Scrol = 1
        If Cnt <= Hcnt Then
            VS1.Visible = False
        Else
            VS1.Visible = True
        End If
        Colset = False
        ' With cflg 1, F10 and the menu states are left untouched. Otherwise F10 is hidden and F1,
        ' F2, F11 and F14 are enabled.
        If cflg = 1 Then Exit Function
        F10.Visible = False
        F1.Enabled = True
        F2.Enabled = True
        F11.Enabled = True
        F14.Enabled = True
        F1.Enabled = True
        F2.Enabled = True
        F11.Enabled = True
        F14.Enabled = True
        Exit Function
L13:
        MsgBox("Colset : " & Err.Number & ": " & ErrorToString(), MsgBoxStyle.OKOnly, UpgradeUtility.ResourcesGetString(1562))
        If Hflg <> 0 Then
            If MsgBox(UpgradeUtility.ResourcesGetString(2116), MsgBoxStyle.YesNo, UpgradeUtility.ResourcesGetString(5359)) = MsgBoxResult.Yes Then
                DiskSave()
            End If
        End If
        FileUtility.FileDelete(PUT_DIR & "netinter.txt")
        End
    End Function
	''' <summary>
	''' First reports rows with a blank Ref or Tan, or one containing a space. It then reports
	''' duplicate Ref/Tan pairs and signals used on only one row. Returns 1 when anything was
	''' reported and the report opened, and 0 otherwise, including when the check is skipped or
	''' declined.
	''' </summary>
	Private Function Daburi(ByRef MsgF As Byte) As Byte
        On Error GoTo L9
        Dim j As Integer
        Dim Cnt As Integer
        Dim k As Integer, i As Integer
        Dim gg As Integer, zz As Integer
        Dim ERR1 As String
        Dim ERR2 As String

        ' With fewer than two rows, or while Kexe is set, nothing is checked.
        If Dcnt < 2 Or Kexe <> 0 Then
            Daburi = 0
            Exit Function
        End If
        ' AllDisp at the end replaces any filtered or color view, so the user is asked first.
        ' Answering No returns 0 with nothing changed.
        If Disp <> 0 Or kflg <> 0 Then
            If MsgBox(UpgradeUtility.ResourcesGetString(5196), MsgBoxStyle.YesNo, UpgradeUtility.ResourcesGetString(5971)) = MsgBoxResult.No Then
                Daburi = 0
                Exit Function
            End If
        End If
        F1.Enabled = False
        F2.Enabled = False
        F11.Enabled = False
        F14.Enabled = False
        ' This local TNet hides the shared TNet used by the display methods, so the sorting below
        ' leaves the shown list alone. It is sized Dcnt + 1 because Cnt runs one past the last
        ' stored row.
        Dim TNet(Dcnt + 1) As TNETPARA
        Dim ww As TNETPARA
        Cnt = 1
        Dim ErOut As FileUtility.ReportOut
        Ertxt.Text = UpgradeUtility.ResourcesGetString(79) & PCname & "】   " & SetDate() & vbCrLf & vbCrLf
        Dim Eflg As Byte
        Eflg = 0
        For i = 1 To Dcnt
            If ONet(i).flg <> 2 Then
                ' Rows with flg 2 and fully blank rows are skipped. Every other row gets one
                ' report line per problem, so a row with both Ref and Tan blank appears twice.
                If ONet(i).Sig = "" And Trim(ONet(i).Ref) = "" And Trim(ONet(i).Tan) = "" Then
                Else
                    If Trim(ONet(i).Ref) = "" Then
                        Ertxt.Text = Ertxt.Text & UpgradeUtility.ResourcesGetString(11408) & "  " & ONet(i).Sig & vbTab & ONet(i).Ref & vbTab & ONet(i).Tan & vbCrLf
                        Eflg = 1
                    End If
                    If InStr(ONet(i).Ref, " ") > 0 Then
                        Ertxt.Text = Ertxt.Text & UpgradeUtility.ResourcesGetString(11407) & "  " & ONet(i).Sig & vbTab & ONet(i).Ref & vbTab & ONet(i).Tan & vbCrLf
                        Eflg = 1
                    End If
                    If Trim(ONet(i).Tan) = "" Then
                        Ertxt.Text = Ertxt.Text & UpgradeUtility.ResourcesGetString(11409) & "  " & ONet(i).Sig & vbTab & ONet(i).Ref & vbTab & ONet(i).Tan & vbCrLf
                        Eflg = 1
                    End If
                    If InStr(ONet(i).Tan, " ") > 0 Then
                        Ertxt.Text = Ertxt.Text & UpgradeUtility.ResourcesGetString(5424) & "  " & ONet(i).Sig & vbTab & ONet(i).Ref & vbTab & ONet(i).Tan & vbCrLf
                        Eflg = 1
                    End If
                End If
            End If
        Next 
        ' Only rows with Sig, Ref and Tan all present take part in the duplicate checks. Cnt
        ' starts at 1 and ends one past the last stored row, hence the decrement that follows.
        For i = 1 To Dcnt
            If ONet(i).flg <> 2 And ONet(i).Sig <> "" And Trim(ONet(i).Ref) <> "" And Trim(ONet(i).Tan) <> "" Then
                TNet(Cnt) = ONet(i)
                Cnt = Cnt + 1
            End If
        Next 
        Cnt = Cnt - 1
        ' Fewer than two complete rows leave nothing to compare, so 0 is returned unless the first
        ' loop found errors, which are then reported.
        If Cnt < 2 Then
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
            If Eflg <> 0 Then GoTo L8
            F1.Enabled = True
            F2.Enabled = True
            F11.Enabled = True
            F14.Enabled = True
            Daburi = False
            Exit Function
        End If
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        ' Comb sort by trimmed Ref, then Tan. The gap shrinks by Int(j / 1.3) down to 1, so with
        ' Cnt 10 the gaps run 7, 5, 3, 2, 1. Passes at gap 1 repeat until one makes no swap.
        j = Cnt
while201:
        j = Int(j / 1.3)
        If j < 1 Then j = 1
        zz = 0
        gg = Cnt - j
        For k = 1 To gg
            i = k + j
            If Trim(TNet(k).Ref) > Trim(TNet(i).Ref) Then
                ww = TNet(k)
                TNet(k) = TNet(i)
                TNet(i) = ww
                zz = zz + 1
            ElseIf Trim(TNet(k).Ref) = Trim(TNet(i).Ref) Then
                If Trim(TNet(k).Tan) > Trim(TNet(i).Tan) Then
                    ww = TNet(k)
                    TNet(k) = TNet(i)
                    TNet(i) = ww
                    zz = zz + 1
                End If
            End If
        Next 
        If zz <> 0 Or j <> 1 Then GoTo while201
        ' After sorting, equal Ref/Tan pairs are adjacent. Each adjacent equal pair is reported,
        ' so three identical rows yield two pairs.
        For i = 1 To Cnt - 1
            If TNet(i).Ref = TNet(i + 1).Ref And TNet(i).Tan = TNet(i + 1).Tan Then
                Ertxt.Text = Ertxt.Text & TNet(i).Sig & vbTab & TNet(i).Ref & vbTab & TNet(i).Tan & vbCrLf & TNet(i + 1).Sig & vbTab & TNet(i + 1).Ref & vbTab & TNet(i + 1).Tan & vbCrLf & vbCrLf
                Eflg = 1
            End If
        Next 
        ' The same comb sort is applied again, now keyed on Sig alone, so rows sharing a signal
        ' become adjacent.
        j = Cnt
while226:
        j = Int(j / 1.3)
        If j < 1 Then j = 1
        zz = 0
        gg = Cnt - j
        For k = 1 To gg
            i = k + j
            If TNet(k).Sig > TNet(i).Sig Then
                ww = TNet(k)
                TNet(k) = TNet(i)
                TNet(i) = ww
                zz = zz + 1
            End If
        Next 
        If zz <> 0 Or j <> 1 Then GoTo while226
        ' j counts how many following rows repeat the current Sig. When the signal changes with j
        ' still 0, row i's signal occurred once and is reported.
        j = 0
        ERR1 = ""
        For i = 1 To Cnt - 1
            If TNet(i).Sig = TNet(i + 1).Sig Then
                j = j + 1
            Else
                If j = 0 Then
                    Ertxt.Text = Ertxt.Text & UpgradeUtility.ResourcesGetString(3778) & TNet(i).Sig & vbTab & TNet(i).Ref & vbTab & TNet(i).Tan & vbCrLf
                    Eflg = 1
                End If
                j = 0
            End If
        Next 
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        ' After the loop i equals Cnt, so this checks the last row, whose run is never closed
        ' inside the loop. With signals A, A, B, j is reset at the A/B change and B is reported
        ' here.
        If j = 0 Then
            Ertxt.Text = Ertxt.Text & UpgradeUtility.ResourcesGetString(3778) & TNet(i).Sig & vbTab & TNet(i).Ref & vbTab & TNet(i).Tan & vbCrLf
            Eflg = 1
        End If
L8:
        F1.Enabled = True
        F2.Enabled = True
        F11.Enabled = True
        F14.Enabled = True
        ' Every path reaching L8 runs YUUKOU_Set and AllDisp, so the full unfiltered list is shown
        ' again whether or not errors were found.
        YUUKOU_Set()
        AllDisp()
        If Eflg <> 0 Then
            MsgBox(UpgradeUtility.ResourcesGetString(6362), MsgBoxStyle.OKOnly, UpgradeUtility.ResourcesGetString(1562))
            ReDim TNet(0)
            ERR1 = Trim(TEMP_DIR & "Error.txt")
            ERR2 = """" & ERR1 & """"
            ErOut = New FileUtility.ReportOut(ERR1, False)
            ErOut.WriteLine(Ertxt.Text)
            ErOut.Close()
            ErOut.Dispose()
            Wpad(ERR1)
            Daburi = 1
            Exit Function
        End If
        Daburi = 0
        If MsgF <> 0 Then MsgBox(UpgradeUtility.ResourcesGetString(6363), MsgBoxStyle.OKOnly, UpgradeUtility.ResourcesGetString(1562))
        ReDim TNet(0)
        Exit Function
' Error 53 and every other error resume at the next statement, the latter after a message, so the
' check carries on rather than stopping.
L9:
        If Err.Number = 53 Then 'File Not Found
            Resume Next
        End If
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        MsgBox(UpgradeUtility.ResourcesGetString(6495) & Err.Number & ": " & ErrorToString(), MsgBoxStyle.OKOnly, UpgradeUtility.ResourcesGetString(1562))
        Resume Next
    End Function
	''' <summary>
	''' Finds rows, other than those with flg 2, that are partly filled. Writes them to ERlist.txt
	''' and opens it with REPORT.exe. Returns True when any were found or an unexpected error
	''' occurred.
	''' </summary>
	Private Function DTchck() As Boolean
        On Error GoTo L9
        Dim i As Integer
        Dim ERR1 As String
        Dim ERR2 As String

        Ertxt.Text = ""
        Dim Eflg As Byte
        Eflg = 0
        For i = 1 To Dcnt
            If ONet(i).flg <> 2 Then
                ' Fully blank rows pass. For a partly filled row, the message names the first
                ' blank field in the order Sig, Ref, Tan. Str(i) gives its ONet index with a
                ' leading space.
                If Trim(ONet(i).Sig) = "" And Trim(ONet(i).Ref) = "" And Trim(ONet(i).Tan) = "" Then
                ElseIf Trim(ONet(i).Sig) = "" Or Trim(ONet(i).Ref) = "" Or Trim(ONet(i).Tan) = "" Then
                    Eflg = 1
                    Ertxt.Text = Ertxt.Text & Str(i) & vbTab & ONet(i).Sig & vbTab & ONet(i).Ref & vbTab & ONet(i).Tan
                    Dim Emsg As String
                    If Trim(ONet(i).Sig) = "" Then
                        Emsg = UpgradeUtility.ResourcesGetString(3152)
                    ElseIf Trim(ONet(i).Ref) = "" Then
                        Emsg = UpgradeUtility.ResourcesGetString(6301)
                    Else
                        Emsg = UpgradeUtility.ResourcesGetString(5426)
                    End If
                    Ertxt.Text = Ertxt.Text & "  " & Emsg & vbCrLf
                End If
            End If
        Next 
        If Eflg <> 0 Then
            Dim ErOut As FileUtility.ReportOut
            ERR1 = Trim(TEMP_DIR & "ERlist.txt")
            ERR2 = """" & ERR1 & """"
            FileUtility.FileDelete(ERR2)
            ErOut = New FileUtility.ReportOut(ERR1, False)
            ErOut.WriteLine(UpgradeUtility.ResourcesGetString(413) & PCname & "】    " & SetDate())
            ErOut.WriteLine("")
            ErOut.WriteLine(Ertxt.Text)
            ErOut.Close()
            ErOut.Dispose()
            ' REPORT.exe in EXE_DIR is started on the quoted file path. A Shell result of 0 brings
            ' up a message naming the file.
            If Shell(EXE_DIR & "REPORT.exe " & ERR2, AppWinStyle.NormalFocus) = 0 Then
                MsgBox(UpgradeUtility.ResourcesGetString(2827) & ERR2 & UpgradeUtility.ResourcesGetString(411), 0, UpgradeUtility.ResourcesGetString(5971))
            End If

            DTchck = True
            Exit Function
        End If
        DTchck = False
        Exit Function
L9:
        ' Error 53 resumes at the next statement. Any other error shows a message and returns
        ' True, as if errors had been found.
        If Err.Number = 53 Then 'File Not Found
            Resume Next
        End If
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        MsgBox("DTchck " & Err.Number & ": " & ErrorToString(), MsgBoxStyle.OKOnly, UpgradeUtility.ResourcesGetString(1562))
        DTchck = True
    End Function
End Class
