' Windows form code that writes a text report of the stack table, commits size entries into the
' active board's stack, swaps the shape-type buttons and sets localized captions. The report walks
' FilePackage.BoadFileModule.ST_TABL two entries at a time, printing them side by side. Entry 0
' holds the entry count in its SCD field. Size entry depends on K_TYP: typ_Click stores the chosen
' shape index in it, and the size OK button later adds a count of filled optional sizes in its
' upper hex digit. That button also needs NOW_STCD and M_IND to know which stack entry and slot
' get the new DC value.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports Common.UpgradeUtility
Imports Common.PathUtility
Imports Common.FileUtility
Imports Common.ShellUtility
Imports Common.CollectionUtility
Imports DataSetLibrary
Partial Friend Class STC_TBL
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' PS and tp each hold eight Short values, indexes 0 to 7; tp is read with M_IND to choose the
	''' stack slot written by the size OK button.
	''' </summary>
	Dim PS(7) As Short
	Dim tp(7) As Short
	''' <summary>
	''' KYIN and LB start as zero-length arrays (upper bound -1), so they must be filled with
	''' controls before KYIN(1) to KYIN(5) or LB(1) are read, or indexing throws.
	''' </summary>
	Public KYIN(-1) As System.Windows.Forms.TextBox
	Public LB(-1) As System.Windows.Forms.Label
	''' <summary>
	''' Control arrays addressed by index: SIZ_OK(0) is the OK button that commits sizes, and
	''' PCMD(0) to PCMD(4) are re-enabled together when size entry ends.
	''' </summary>
	Public SIZ_OK(1) As System.Windows.Forms.Button
	Public PCMD(4) As System.Windows.Forms.Button
	Public CAN(1) As System.Windows.Forms.Button
	Public OK(1) As System.Windows.Forms.Button

#Region "Windows フォーム デザイナで生成されたコード "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'この呼び出しは Windows フォーム デザイナで必要です。
		InitializeComponent()
	End Sub
	'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		' Owned components are released only on an explicit Dispose, not during finalization; the
		' base form is disposed in both cases.
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	Public WithEvents _DIN_11 As System.Windows.Forms.TextBox
	Public WithEvents _DIN_12 As System.Windows.Forms.TextBox
	Public WithEvents _DIN_10 As System.Windows.Forms.TextBox
	Public WithEvents _CAN_1 As System.Windows.Forms.Button
	Public WithEvents _OK_1 As System.Windows.Forms.Button
	Public WithEvents _Label10_1 As System.Windows.Forms.Label
	Public WithEvents _Label11_1 As System.Windows.Forms.Label
	Public WithEvents _Label13_1 As System.Windows.Forms.Label
	Public WithEvents _CAN_0 As System.Windows.Forms.Button
	Public WithEvents _OK_0 As System.Windows.Forms.Button
	Public WithEvents _DIN_9 As System.Windows.Forms.TextBox
	Public WithEvents _DIN_8 As System.Windows.Forms.TextBox
	Public WithEvents _Label12_0 As System.Windows.Forms.Label
	Public WithEvents _Label8_0 As System.Windows.Forms.Label
	Public WithEvents _DIN_13 As System.Windows.Forms.TextBox
	Public WithEvents _DIN_7 As System.Windows.Forms.TextBox
	Public WithEvents _DIN_6 As System.Windows.Forms.TextBox
	Public WithEvents _DIN_5 As System.Windows.Forms.TextBox
#End Region 

	''' <summary>
	''' Writes the stack table report to a file under PUT_DIR, replacing any earlier file, then
	''' passes the file to Wpad.
	''' </summary>
	Private Sub REPORT_CMD_ClickEvent(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles REPORT_CMD.Click

        Dim F As ReportOut
		Dim NTH1 As String
		Dim L_FILE As String
        Dim CP, DC, CPHL As Short
        Dim DW_HD As String
        Dim LCD As Integer
        Dim DLR_HD() As String
        Dim ULN As Short
        Dim C_SLN, T_SLN, BN, STL_FG, NTH As String

        Dim DCD As String
        C_SLN = ""
        BN = ""

        ReDim DLR_HD(8)
        ' With ERR_TRAP, a failure of the labelled FileDelete statement resumes at the next
        ' statement, so a report file that cannot be deleted does not stop the report. Any other
        ' error leaves the method without further output.
        On Error GoTo ERR_TRAP
        DLR_HD(0) = ResourcesGetString(3516)
        DLR_HD(1) = ResourcesGetString(3933)
        DLR_HD(2) = ResourcesGetString(5835)
        DLR_HD(3) = ResourcesGetString(6500)
        DLR_HD(4) = ResourcesGetString(6871)
        DLR_HD(5) = ResourcesGetString(3557)
        DLR_HD(6) = ResourcesGetString(3559)
        DLR_HD(7) = ResourcesGetString(8871)
        DLR_HD(8) = ResourcesGetString(8872)

        L_FILE = String.Concat(PUT_DIR, ResourcesGetString(1114))
99:     Call FileDelete(L_FILE)
100:    F = New ReportOut(L_FILE, False)

        F.WriteLine(ResourcesGetString(778))
        F.WriteLine("     ")
        F.WriteLine(ResourcesGetString(241) & ChangeExtention(FilePackage.FileLyoutModule.B_FILE_NAME, "STK"))
        F.WriteLine(String.Concat(ResourcesGetString(134), DateString))
        F.WriteLine("     ")
        F.WriteLine("-----------+---------------------------------+-------------------------------+")

        ULN = 12

        ' CPHL and LCD start at -1 and are passed to every DCD_SET and HOLE_SET call in the loop,
        ' so anything those helpers keep in them carries over from entry to entry for the whole
        ' report.
        CPHL = -1
        LCD = -1
        ' Each pass prints one block: entry CP on the left and CP+1 on the right. For example,
        ' with a count of 5, CP takes 1, 3 and 5, and the block for 5 has only a left column
        ' because 6 is past the count.
        For CP = 1 To FilePackage.BoadFileModule.ST_TABL(0).SCD Step 2
            If FilePackage.BoadFileModule.ST_TABL(CP).NTH <> 0 Then
                NTH = " NTH"
            Else
                NTH = "    "
            End If
            If CP + 1 <= FilePackage.BoadFileModule.ST_TABL(0).SCD Then
                If FilePackage.BoadFileModule.ST_TABL(CP + 1).NTH <> 0 Then
                    NTH1 = " NTH"
                Else
                    NTH1 = "    "
                End If
                ' Space(32 - Len(SCD)) makes the right header start at the same column whatever
                ' the digit count. SCD 7 gets 31 spaces and SCD 12 gets 30.
                DW_HD = ResourcesGetString(661) & FilePackage.BoadFileModule.ST_TABL(CP).SCD & ">" & NTH & Space(32 - Len(CStr(FilePackage.BoadFileModule.ST_TABL(CP).SCD))) & "<" & FilePackage.BoadFileModule.ST_TABL(CP + 1).SCD & ">" & NTH1
            Else
                DW_HD = ResourcesGetString(661) & FilePackage.BoadFileModule.ST_TABL(CP).SCD & ">" & NTH
            End If
            DW_HD = "  " & DW_HD
            F.WriteLine(DW_HD)

            DW_HD = ResourcesGetString(6421)
            ' The row label is padded to 16 Shift-JIS bytes rather than 16 characters, so labels
            ' with double-byte characters still line up.
            DW_HD = DW_HD & Space(16 - GetSJisCodeBytes(DW_HD))
            DC = FilePackage.BoadFileModule.ST_TABL(CP).DC(2)
            ' DCD_SET turns the DC code into the text placed in BN, using the DLR_HD captions; the
            ' row then appends BN.
            DCD_SET(DC, CPHL, DLR_HD, BN)

            DW_HD = DW_HD & BN & "  "
            ' Trim removes the label padding if BN is empty, then one space and padding to 50 LenB
            ' units fix the start column of the right entry. Rows already 50 or longer get no
            ' padding.
            DW_HD = Trim(DW_HD) & " "
            If LenB(DW_HD) < 50 Then DW_HD = DW_HD & Space(50 - LenB(DW_HD))
            If CP + 1 <= FilePackage.BoadFileModule.ST_TABL(0).SCD Then
                DC = FilePackage.BoadFileModule.ST_TABL(CP + 1).DC(2)
                DCD_SET(DC, CPHL, DLR_HD, BN)
                DW_HD = DW_HD & BN
            End If

            F.WriteLine(DW_HD)

            ' Every row repeats the same left/right pattern with a different DC element. The order
            ' is 2, 0, 4, 5, 6, 3, 1 and then 7, and each resource label must stay paired with its
            ' element.
            DW_HD = ResourcesGetString(6424)
            DW_HD = DW_HD & Space(16 - GetSJisCodeBytes(DW_HD))
            DC = FilePackage.BoadFileModule.ST_TABL(CP).DC(0)
            DCD_SET(DC, CPHL, DLR_HD, BN)

            DW_HD = DW_HD & BN & "  "
            DW_HD = Trim(DW_HD) & " "
            If LenB(DW_HD) < 50 Then DW_HD = DW_HD & Space(50 - LenB(DW_HD))
            If CP + 1 <= FilePackage.BoadFileModule.ST_TABL(0).SCD Then
                DC = FilePackage.BoadFileModule.ST_TABL(CP + 1).DC(0)
                DCD_SET(DC, CPHL, DLR_HD, BN)
                DW_HD = DW_HD & BN
            End If
            F.WriteLine(DW_HD)

            DW_HD = ResourcesGetString(3478)
            DW_HD = DW_HD & Space(16 - GetSJisCodeBytes(DW_HD))
            DC = FilePackage.BoadFileModule.ST_TABL(CP).DC(4)
            DCD_SET(DC, CPHL, DLR_HD, BN)

            DW_HD = DW_HD & BN & "  "
            DW_HD = Trim(DW_HD) & " "
            If LenB(DW_HD) < 50 Then DW_HD = DW_HD & Space(50 - LenB(DW_HD))
            If CP + 1 <= FilePackage.BoadFileModule.ST_TABL(0).SCD Then
                DC = FilePackage.BoadFileModule.ST_TABL(CP + 1).DC(4)
                DCD_SET(DC, CPHL, DLR_HD, BN)
                DW_HD = DW_HD & BN
            End If
            F.WriteLine(DW_HD)

            DW_HD = ResourcesGetString(3476)
            DW_HD = DW_HD & Space(16 - GetSJisCodeBytes(DW_HD))
            DC = FilePackage.BoadFileModule.ST_TABL(CP).DC(5)
            DCD_SET(DC, CPHL, DLR_HD, BN)

            DW_HD = DW_HD & BN & "  "
            DW_HD = Trim(DW_HD) & " "
            If LenB(DW_HD) < 50 Then DW_HD = DW_HD & Space(50 - LenB(DW_HD))
            If CP + 1 <= FilePackage.BoadFileModule.ST_TABL(0).SCD Then
                DC = FilePackage.BoadFileModule.ST_TABL(CP + 1).DC(5)
                DCD_SET(DC, CPHL, DLR_HD, BN)
                DW_HD = DW_HD & BN
            End If
            F.WriteLine(DW_HD)

            DW_HD = ResourcesGetString(3474)
            DW_HD = DW_HD & Space(16 - GetSJisCodeBytes(DW_HD))
            DC = FilePackage.BoadFileModule.ST_TABL(CP).DC(6)
            DCD_SET(DC, CPHL, DLR_HD, BN)

            DW_HD = DW_HD & BN & "  "
            DW_HD = Trim(DW_HD) & " "
            If LenB(DW_HD) < 50 Then DW_HD = DW_HD & Space(50 - LenB(DW_HD))
            If CP + 1 <= FilePackage.BoadFileModule.ST_TABL(0).SCD Then
                DC = FilePackage.BoadFileModule.ST_TABL(CP + 1).DC(6)
                DCD_SET(DC, CPHL, DLR_HD, BN)
                DW_HD = DW_HD & BN
            End If
            F.WriteLine(DW_HD)

            DW_HD = ResourcesGetString(3769)
            DW_HD = DW_HD & Space(16 - GetSJisCodeBytes(DW_HD))
            DC = FilePackage.BoadFileModule.ST_TABL(CP).DC(3)
            DCD_SET(DC, CPHL, DLR_HD, BN)

            DW_HD = DW_HD & BN & "  "
            DW_HD = Trim(DW_HD) & " "
            If LenB(DW_HD) < 50 Then DW_HD = DW_HD & Space(50 - LenB(DW_HD))
            If CP + 1 <= FilePackage.BoadFileModule.ST_TABL(0).SCD Then
                DC = FilePackage.BoadFileModule.ST_TABL(CP + 1).DC(3)
                DCD_SET(DC, CPHL, DLR_HD, BN)
                DW_HD = DW_HD & BN
            End If
            F.WriteLine(DW_HD)

            DW_HD = ResourcesGetString(3771)
            DW_HD = DW_HD & Space(16 - GetSJisCodeBytes(DW_HD))
            DC = FilePackage.BoadFileModule.ST_TABL(CP).DC(1)
            DCD_SET(DC, CPHL, DLR_HD, BN)

            DW_HD = DW_HD & BN & "  "
            DW_HD = Trim(DW_HD) & " "
            If LenB(DW_HD) < 50 Then DW_HD = DW_HD & Space(50 - LenB(DW_HD))

            If CP + 1 <= FilePackage.BoadFileModule.ST_TABL(0).SCD Then
                DC = FilePackage.BoadFileModule.ST_TABL(CP + 1).DC(1)
                DCD_SET(DC, CPHL, DLR_HD, BN)
                DW_HD = DW_HD & BN
            End If
            F.WriteLine(DW_HD)

            DW_HD = ResourcesGetString(2472)
            DW_HD = DW_HD & Space(16 - GetSJisCodeBytes(DW_HD))
            DC = FilePackage.BoadFileModule.ST_TABL(CP).DC(7)
            ' The last row reads DC(7) through HOLE_SET, which fills C_SLN instead of BN and uses
            ' LCD as its carried value.
            HOLE_SET(DC, LCD, C_SLN)

            DW_HD = DW_HD & C_SLN & "  "
            DW_HD = Trim(DW_HD) & " "
            If LenB(DW_HD) < 50 Then DW_HD = DW_HD & Space(50 - LenB(DW_HD))
            If CP + 1 <= FilePackage.BoadFileModule.ST_TABL(0).SCD Then
                DC = FilePackage.BoadFileModule.ST_TABL(CP + 1).DC(7)
                HOLE_SET(DC, LCD, C_SLN)
                DW_HD = DW_HD & C_SLN
            End If
            F.WriteLine(DW_HD)
            F.WriteLine("-----------+---------------------------------+-------------------------------+")
            ' ULN advances by 5 per block from 12 and wraps to 6 once it passes 50. For example,
            ' 12, 17, and so on up to 52, which becomes 6.
            ULN = ULN + 5
            If ULN > 50 Then ULN = 6
        Next CP

        F.Close()

        ' The file is closed before Wpad receives its path, so all buffered lines are written
        ' first.
        Call Wpad(L_FILE)
        Exit Sub
ERR_TRAP:
        If Erl() = 99 Then Resume Next

	End Sub

	''' <summary>
	''' SIZ_OK(0) sets the size count in K_TYP and stores the stack DC. Either button then restores
	''' the form's normal controls and width.
	''' </summary>
	Private Sub SIZ_OK_ClickEvent(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _SIZ_OK_0.Click, _SIZ_OK_1.Click
		Dim Index As Short = GetSelectedIndex(Of Button)(eventSender, SIZ_OK)
		Dim ASC_TYP As Short
		
		Dim DC As Short
		
		' Any button other than index 0 skips straight to the restore step, so neither K_TYP nor
		' the stack changes.
		If Index <> 0 Then GoTo DISP_END
		' The low hex digit of K_TYP is the shape type and the upper digit counts optional sizes:
		' 0x10 means one and 0x20 means two.
		ASC_TYP = K_TYP Mod &H10S
		
		' The second size counts only if the first is above zero. For example, type 3 with
		' KYIN(3)="1.5" and KYIN(4) empty gives &H13. Non-empty fields go through CSng, so they
		' must hold numbers. Types outside 0, 1, 3, 4 and 8 leave K_TYP unchanged.
		Select Case ASC_TYP
			Case &H0S
				K_TYP = &H0S
				If Len(KYIN(2).Text) > 0 Then
					If CSng(KYIN(2).Text) > 0 Then
						K_TYP = &H10S
						If Len(KYIN(3).Text) > 0 Then
							If CSng(KYIN(3).Text) > 0 Then K_TYP = &H20S
						End If
					End If
				End If
			Case &H1S, &H3S, &H4S
				K_TYP = ASC_TYP
				If Len(KYIN(3).Text) > 0 Then
					If CSng(KYIN(3).Text) > 0 Then
						K_TYP = ASC_TYP + &H10S
						If Len(KYIN(4).Text) > 0 Then
							If CSng(KYIN(4).Text) > 0 Then K_TYP = ASC_TYP + &H20S
						End If
					End If
				End If
			' Type 8 reads its optional sizes one field later, from KYIN(4) and KYIN(5).
			Case &H8S
				K_TYP = &H8S
				If Len(KYIN(4).Text) > 0 Then
					If CSng(KYIN(4).Text) > 0 Then
						K_TYP = ASC_TYP + &H10S
						If Len(KYIN(5).Text) > 0 Then
							If CSng(KYIN(5).Text) > 0 Then K_TYP = ASC_TYP + &H20S
						End If
					End If
				End If
		End Select
		
		' DC is passed to DC_ADD_to_11000. Its value afterward is stored in the active board's
		' stack at entry NOW_STCD and slot tp(M_IND), and DISP_STACK then redraws that entry.
		Call DC_ADD_to_11000(DC)
		DataSetLibrary.DataSet.ActiveBoardFile().Stack.SetDC(NOW_STCD, tp(M_IND), DC)
		Call DISP_STACK(NOW_STCD)
		
		
DISP_END: 
		' GF_SW stays 1 while the controls below are re-enabled and resized, and is set back to 0
		' only after the last change.
		GF_SW = 1
		For Index = 0 To 1
			N_TYP(Index).Enabled = True
		Next Index
		For Index = 0 To 7
			DIN(Index).Enabled = True
		Next Index
		DIN(13).Enabled = True
		HS1.Enabled = True
		CMD_OK.Enabled = True
		REPORT_CMD.Enabled = True
		For Index = 0 To 4
			PCMD(Index).Enabled = True
		Next Index
		' Setting Frame1 and the client area to TOROKU's left edge narrows the form, so everything
		' from TOROKU rightward is cut off.
		Frame1.Width = TOROKU.Left
        ClientSize = New System.Drawing.Size(Frame1.Width, ClientSize.Height)
        ' FromOle(&HFFFFFF) is white; it restores the background of the DIN box that was being
        ' edited.
        DIN(M_IND).BackColor = System.Drawing.ColorTranslator.FromOle(&HFFFFFF)
        GF_SW = 0
    End Sub

	Private Sub SLB_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles SLB.Click
        ' SIZE_IN_START receives the clicked label's index within the SLB array.
        Dim Index As Short = SLB.GetIndex(eventSender)
        Call SIZE_IN_START(Index)
    End Sub

	Private Sub typ_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles typ.Click
		Dim Index As Short = typ.GetIndex(eventSender)
		' Index 7 is ignored, so clicking that button changes neither K_TYP nor the visible
		' buttons.
		If Index = 7 Then Exit Sub 'SET NO SIZE
		
		' The previous choice is compared with its full value but restored through Mod &H10. With
		' K_TYP=&H13 and Index 3, typ(3) is shown here and hidden again just below.
		If (K_TYP >= 0) And (Not (K_TYP = Index)) Then
			typ((K_TYP) Mod &H10S).Visible = True
			Htyp((K_TYP) Mod &H10S).Visible = False
		End If
		typ(Index).Visible = False
		Htyp(Index).Visible = True
		' Assigning the bare index clears any size count stored in the upper digit of K_TYP.
		K_TYP = Index
		
		Call LB_SET()
		KYIN(1).Focus()
	End Sub
	
	Private Sub ST_TBL_InitString()
        ' Each caption is set on its own, so a missing control or resource skips only its own line
        ' and the rest are still set.
        On Error Resume Next
        Text = ResourcesGetString(6927)
        COPY.Text = ResourcesGetString(1999)
        OK(1).Text = "OK"
        CAN(1).Text = ResourcesGetString(1828)
        Label11(1).Text = ResourcesGetString(1172)
        Label13(1).Text = ResourcesGetString(1170)
        ADD_DEL.Text = ResourcesGetString(1991)
        OK(0).Text = "OK"
        CAN(0).Text = ResourcesGetString(1828)

        Label12(0).Text = ResourcesGetString(2092)
        Label8(0).Text = ResourcesGetString(2000)
        Frame1.Text = ResourcesGetString(2002)
        ToolTip1.SetToolTip(PCMD(0), ResourcesGetString(1993))
        PCMD(0).Text = ResourcesGetString(6024)
        ToolTip1.SetToolTip(PCMD(1), ResourcesGetString(1992))
        PCMD(1).Text = ResourcesGetString(3677)
        ToolTip1.SetToolTip(PCMD(2), ResourcesGetString(2834))
        PCMD(2).Text = ResourcesGetString(1880)
        ToolTip1.SetToolTip(CMD_OK, ResourcesGetString(5871))
        CMD_OK.Text = ResourcesGetString(5884)
        ToolTip1.SetToolTip(CMD_CAN, ResourcesGetString(5874))
        CMD_CAN.Text = ResourcesGetString(6511)
        ToolTip1.SetToolTip(REPORT_CMD, ResourcesGetString(4590))
        REPORT_CMD.Text = ResourcesGetString(7025)
        PCMD(3).Text = ResourcesGetString(5921)
        PCMD(4).Text = ResourcesGetString(3051)
        TOROKU.Text = ResourcesGetString(6899)
        SIZ_OK(0).Text = "OK"
        SIZ_OK(1).Text = ResourcesGetString(6876)


        LB(1).Text = ResourcesGetString(5299)
        Label16.Text = ResourcesGetString(1926)
        Label8(1).Text = ResourcesGetString(4624)
        Label1.Text = ResourcesGetString(2000)
        N_TYP(1).Text = ResourcesGetString(6900)
        N_TYP(0).Text = ResourcesGetString(6783)
        Label14.Text = ResourcesGetString(772)
        SLB(7).Text = ResourcesGetString(2483)
        SLB(6).Text = ResourcesGetString(3762)
        SLB(5).Text = ResourcesGetString(3760)
        SLB(4).Text = ResourcesGetString(3469)
        SLB(3).Text = ResourcesGetString(3470)
        SLB(2).Text = ResourcesGetString(3473)
        SLB(1).Text = ResourcesGetString(6415)
        SLB(0).Text = ResourcesGetString(6413)

    End Sub

    Private Sub HS1_Scroll(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.ScrollEventArgs) Handles HS1.Scroll
        Dim scrollEventType As System.Windows.Forms.ScrollEventType = eventArgs.Type

        ' Only EndScroll reaches HS1_Change, so dragging the thumb applies the new value once, on
        ' release, not at each position.
        Select Case scrollEventType

            Case System.Windows.Forms.ScrollEventType.EndScroll
                Call HS1_Change(eventArgs.NewValue)

        End Select
    End Sub

    Private Sub ddl_HTYP_SelectionChangeCommitted(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ddl_HTYP.SelectionChangeCommitted
        ' NTH1_Click runs only when the chosen index differs from the current entry's NTH, so
        ' choosing the value already set does nothing.
        If ddl_HTYP.SelectedIndex <> FilePackage.BoadFileModule.ST_TABL(NOW_STCD).NTH Then
            NTH1_Click(sender, New System.EventArgs())

        End If
    End Sub
End Class
