' Lets the user link hole-set rows to board-part entries, draw a part preview and switch between
' two marking modes. IM_Click picks a hole-set row, found from scroll bar V0 plus the clicked
' slot, and stores it in M0_POS. On first use it also opens the MK01 panel. IM0_Click then writes
' the chosen BP_TBL entry into DCD_to_BP for that row, so it does nothing while M0_POS(0) is -1.
' DISP_BH_to_IM9 either resets the shared PF_IX/PB_IX tables or loads a part's records and draws
' them. M_SYU_Click swaps the visible panels and refreshes labels and layout.
Option Strict Off
Option Explicit On

Imports DataSetLibrary.FilePackage
Imports System.Drawing.Printing
Imports Common
Imports Common.BFIndex_MODULE
Imports Common.TFDATA_MODULE
Imports Microsoft.VisualBasic.Compatibility.VB6
Imports Microsoft.VisualBasic.PowerPacks
Imports cad_main有償版.EE_Module1
Imports Microsoft.Office.Interop

Partial Public Class Print_Proc
    Inherits System.Windows.Forms.Form

    Private Sub IM_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _IM_4.Click, _IM_3.Click, _IM_2.Click, _IM_1.Click, _IM_0.Click

        Dim Index As Integer = CollectionUtility.GetSelectedIndex(eventSender, IM)
        Dim I As Short
        Dim J As Short

        I = Index

        ' A zero scroll value is treated as 1, so the first slot maps to position 1. For example,
        ' V0=3 and slot 2 give position 5, which exits if it is above HoleSetTbl(0).DCD.
        If V0.Value = 0 Then
            V0.Value = 1
        End If

        ' The part-slot highlight is cleared because any earlier choice belonged to the previously
        ' selected row.
        For J = 0 To 4
            IM0(J).BorderStyle = 0
        Next

        If V0.Value + I > HoleSetTbl(0).DCD Then
            Exit Sub
        End If

        J = Hidx(V0.Value + I)
        ' Hidx gives the HoleSetTbl index for the position, and 0 means there is no row to select.
        If J = 0 Then
            Exit Sub
        End If

        If HoleSetTbl(J).CNT > 0 Then
            If MK01.Visible = False Then
                MK01.Location = ControlUtility.AddMargin(MK0, ControlUtility.MarginOption.Right, False)
                MK01.Visible = True
                ' Sets the form width so its client area ends 8 pixels past MK01, adding the
                ' border and frame width back in.
                Me.Width = MK01.Right + 8 + Me.Width - Me.ClientRectangle.Width
                V01.Value = 1
                V01_Change(V01.Value)
            End If
            ' Slot 0-4 and table index are saved here because J is reused as the loop counter
            ' below.
            M0_POS(0) = I
            M0_POS(1) = J
            For J = 0 To 4
                IM(J).BorderStyle = 0
            Next
            IM(I).BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        End If
    End Sub

    Private Sub IM0_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _IM0_4.Click, _IM0_3.Click, _IM0_2.Click, _IM0_1.Click, _IM0_0.Click
        Dim Index As Integer = CollectionUtility.GetSelectedIndex(eventSender, IM0)
        Dim J As Short
        Dim J2 As Short
        Dim J3 As Short
        Dim I As Short

        J = Index
        For J2 = 0 To 4
            IM0(J2).BorderStyle = 0
        Next

        If M0_POS(0) = -1 Then Exit Sub

        ' For example, V01=1 and slot 2 select BP_TBL(3).
        J3 = V01.Value + J

        ' The choice is rejected if another row already maps to the same BP while the current
        ' FR_TO pair equals that row's ft pair. In that case nothing is changed.
        For I = 1 To DCD_to_BP(0)
            If DCD_to_BP(I) = BP_TBL(J3) And I <> M0_POS(1) And FR_TO(0) = HoleSetTbl(I).ft(0) And FR_TO(1) = HoleSetTbl(I).ft(1) Then
                Beep()
                MsgBox(UpgradeUtility.ResourcesGetString(6493))
                Exit Sub
            End If
        Next

        IM0(J).BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D

        ' The row's panel item is replaced and its IM slot repainted before the mapping is stored.
        CurrentIMPanel(M0_POS(0)) = New CurrentItem(M0_POS(0), BP_TBL(J3))
        IM(M0_POS(0)).Refresh()
        DCD_to_BP(M0_POS(1)) = BP_TBL(J3)
    End Sub

    Private Sub DISP_BH_to_IM9(ByRef mode As Short, ByRef BP As Single, ByRef myPanel As Graphics)

        Dim hdc As IntPtr
        Dim sPOS(3) As Double
        Dim i, CHR_MAX, CHR_CNT, Xleng, Yleng, ZC, XYR As Single
        Dim cad_dot As Single
        ' Any error skips the failing statement and carries on with the next one.
        On Error GoTo GoExit

        ' Mode 0 only resets the index tables: 300 TF_IX entries are copied with EP collapsed to
        ' SP, and PB_IX 0 and 1 get fixed values. Nothing is drawn.
        If mode = 0 Then
            For i = 0 To 299
                PF_IX(CInt(i)) = TF_IX(CInt(i))
                PF_IX(CInt(i)).EP = PF_IX(CInt(i)).SP
                PF_IX(CInt(i)).KASI = 0
            Next
            PB_IX(0).flg = 1
            PB_IX(0).SP(0) = 2
            PB_IX(0).EP(0) = 0
            PB_IX(1).flg = 1
            PB_IX(1).SP(0) = 1
            PB_IX(1).EP(0) = 1
            Exit Sub
        End If
        myPanel.Clear(System.Drawing.Color.White)
        CHR_CNT = 0



        ReDim_UTILITY.DoReDim(PB_DT, 100, False)
        CHR_MAX = 100

        Dim filename As String = Hole_Parts_NM
        Dim accessor As New FileAccessor
        accessor.Open(filename)
        ' The part's header is read from Hole_Parts_NM, and its records come from the file with
        ' the same name and a CDT extension.
        accessor.GetData(BFIX, BP)
        accessor.Close()
        Dim FILE_NM As String = FileUtility.ChangeExtention(Hole_Parts_NM, "CDT")
        CheckBoardType(FILE_NM)
        Dim file As New FileAccessor
        file.Open(FILE_NM)
        If BFIX.flg = 1 Then
            For i = BFIX.SP(0) + 1 To BFIX.EP(0) Step 1
                file.GetData(bfdt, CInt(i))
                ' Each record is decrypted in place before its flags are checked.
                DeCryptBuf2(Len(bfdt), bfdt, 0)
                If bfdt.flg = 1 Then
                    If bfdt.IID = 9 Then
                        ' An IID 9 record moves the loop counter to R(0), so reading resumes
                        ' after that position.
                        i = bfdt.R(0)

                    Else
                        CHR_CNT = CHR_CNT + 1
                        ' PB_DT grows in steps of 100, so the 101st record raises capacity to 200.
                        If CHR_CNT > CHR_MAX Then
                            CHR_MAX = CHR_MAX + 100
                            ReDim_UTILITY.DoReDim(True, PB_DT, CHR_MAX)
                        End If
                        PB_DT(CHR_CNT) = bfdt
                    End If
                End If
            Next
        Else
            ' Without a valid header the panel stays cleared to white.
            file.Close()
            Exit Sub
        End If
        ' Index entries 0 and 1 both span the loaded records 1..CHR_CNT.
        PF_IX(0).SP = 1
        PF_IX(0).EP = CHR_CNT
        PF_IX(1).SP = 1
        PF_IX(1).EP = CHR_CNT
        file.Close()

        sPOS(0) = BFIX.x1(0) / 0.7
        sPOS(1) = BFIX.y1(0) / 0.7
        sPOS(2) = BFIX.x2(0) / 0.7
        sPOS(3) = BFIX.y2(0) / 0.7

        Dim X As Double = sPOS(2) - sPOS(0)
        Dim Y As Double = sPOS(3) - sPOS(1)

        Dim subXY As Double

        ' Pads the shorter side equally on both ends to make the box square. For example, X=10 and
        ' Y=6 give subXY=2, which widens Y to 10.
        subXY = Math.Abs(X - Y) / 2
        If X > Y Then
            sPOS(1) = sPOS(1) - subXY
            sPOS(3) = sPOS(3) + subXY
        Else
            sPOS(0) = sPOS(0) - subXY
            sPOS(2) = sPOS(2) + subXY
        End If

        Dim stX As Double = sPOS(2) - sPOS(0)
        Dim Pb As RectangleF = myPanel.ClipBounds
        ' cad_dot is drawing units per pixel, and Xleng is its inverse based on width-1, so the
        ' far edge lands on the last pixel. Both axes share the same scale.
        cad_dot = CSng(stX / Pb.Width)

        Pb = myPanel.ClipBounds
        Xleng = CSng((Pb.Width - 1) / (sPOS(2) - sPOS(0)))
        Yleng = Xleng

        Dim w As DspAll
        w.XC = Xleng
        w.YC = Yleng
        w.act_layer = ACT_SOU_NO
        w.gerber_in = 0
        w.xmin = CSng(sPOS(0))
        w.ymin = CSng(sPOS(1))
        w.xmax = CSng(sPOS(2))
        w.ymax = CSng(sPOS(3))
        w.disp_sw = 1
        w.dot1 = cad_dot
        w.disp_hatch = SYS_PARA(2)
        w.draw_mode = 13
        w.draw_color = 0
        w.cnt = 1
        w.disp_ref = 0
        w.REF_SW = 0
        w.dev_type = 0
        WW(0).fromDspAll(w)

        ReDim_UTILITY.DoReDim(RP_TBL, 0, False)
        RP_TBL(0).p(1) = 1
        RP_TBL(0).p(2) = CHR_CNT

        RP_TBL(0).p(0) = 0

        ' The device context taken here must be released before the Graphics object is used again.
        DataSetLibrary.DataSet.Instance().CppFacade.CppDispBlock(myPanel.GetHdc, hdc, PF_IX, PB_DT, PB_IX, PB_DT, WW, RP_TBL, 0, 0)

        myPanel.ReleaseHdc()
        Exit Sub
GoExit:
        Resume Next
    End Sub
    Private Sub M_SYU_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _M_SYU_1.Click, _M_SYU_0.Click

        Dim Index As Integer = CollectionUtility.GetSelectedIndex(eventSender, M_SYU)
        Dim i As Short
        Dim num As Short
        num = Index
        ' Mode 1 is refused when there are more than 52 rows, and mode 0 is used instead.
        If num = 1 And HoleSetTbl(0).DCD > 52 Then num = 0
        ' Nothing happens if the mode is unchanged or wx(10) is 9.
        If MARK_SW = num Or DD_Data_MODULE.wx(10) = 9 Then Exit Sub
        For i = 0 To 1
            M_SYU(i).BackColor = ColorTranslator.FromOle(&HC0C0C0)
        Next
        BP_TBL_SET()
        If num = 0 Then
            ZH(2).Enabled = True
            MARK_BH_VISIBLE()
            ' The checkbox state is carried over to the panel that becomes visible.
            Me.CheckNTH2.Checked = Me.CheckNTH.Checked
        Else
            ZH(2).Enabled = False
            MARK_VISIBLE()
            Me.CheckNTH.Checked = Me.CheckNTH2.Checked
        End If
        M_SYU(num).BackColor = Color.Yellow
        MARK_SW = num
        If MARK_SW = 0 Then MARK_BH_PARA_GET()
        HOLE_TBL_LABEL_SET()

        If num = 0 Then
            ' Mode 0 labels up to five rows and mode 1 whitens up to seven, in both cases capped
            ' by the row count.
            For i = 1 To 5
                If i <= HoleSetTbl(0).DCD Then
                    N0(i - 1).Text = i
                    KEI0(i - 1).BackColor = Color.White
                End If
            Next
        Else
            For i = 1 To 7
                If i <= HoleSetTbl(0).DCD Then
                    KEI(i - 1).BackColor = ColorTranslator.FromOle(&HFFFFFF)

                End If
            Next
        End If


        ' The matching scroll handler is called to fill the newly shown panel.
        If num = 0 Then
            V0_Change(1)
        Else
            v2_Change(0)
        End If
        DispLayout()
        UpFlg = True
    End Sub
End Class
