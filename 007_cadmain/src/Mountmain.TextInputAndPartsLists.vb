' Handles the Mountmain form's text entry, table scrolling, caption setup and two parts-list file
' writers. Txt1 takes an origin as "X,Y" or "X Y", stores it in Cxy, shows it in Lb1 and redraws
' the table via DispTbl. Txt2 takes a single digit 0 to 6 for the row picked by SaveP. The
' scrollbar moves Dtop and redraws unless SCRL is set. MountDumyD and MountDumyE write Dplay
' entries 0 through Parts2 to CD1Save.FileName, with positions offset by that same Cxy origin.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.DateAndTime
Imports Microsoft.VisualBasic.Compatibility
Imports System.Math
Imports System.Drawing
Imports Common.UpgradeUtility

Partial Friend Class Mountmain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fixed-size record. The VBFixedArray attribute does not allocate anything in .NET, so
    ''' Initialize must run before XY or Mtxy is indexed; it gives each array the two elements 0 and
    ''' 1.
    ''' </summary>
    Private Structure Part_Lay
        Dim flg As Byte
        <VBFixedArray(1)> Dim XY() As Double
        <VBFixedArray(1)> Dim Mtxy() As Double
        Dim ang As Single
        Dim Hig As Single
        ''' <summary>
        ''' Fixed-length character fields of 15 or 50 characters; the writers below turn them into
        ''' strings with New String and Trim to strip the padding.
        ''' </summary>
        <VBFixedString(15), System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=15)> Dim ref() As Char
        <VBFixedString(15), System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=15)> Dim ref2() As Char
        <VBFixedString(50), System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=50)> Dim pnm() As Char
        <VBFixedString(50), System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=50)> Dim Pnm2() As Char
        Dim BTYP As Byte

        Public Sub Initialize()
            ReDim XY(1)
            ReDim Mtxy(1)
        End Sub
    End Structure

    ''' <summary>
    ''' Initialize gives pcnt its two elements, 0 and 1; without it pcnt is Nothing.
    ''' </summary>
    Private Structure Part_H
        <VBFixedArray(1)> Dim pcnt() As Short
        <VBFixedString(50), System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=50)> Dim pnm() As Char
        <VBFixedString(50), System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=50)> Dim Pnms() As Char

        Public Sub Initialize()
            ReDim pcnt(1)
        End Sub
    End Structure

    ''' <summary>
    ''' After Initialize, seq holds six bytes indexed 0 to 5; FilPath is a 128-character fixed
    ''' field.
    ''' </summary>
    Private Structure Mount_LAY
        <VBFixedArray(5)> Dim seq() As Byte
        <VBFixedString(128), System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=128)> Dim FilPath() As Char

        Public Sub Initialize()
            ReDim seq(5)
        End Sub
    End Structure
    Private Structure Mount_OUT
        Dim Seq1 As Byte
        Dim Seq2 As Byte
    End Structure

    ''' <summary>
    ''' Lets through only digits, sign, comma, period, space, backspace and Enter; Enter parses the
    ''' text as an origin pair.
    ''' </summary>
    Private Sub Txt1_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Txt1.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        Dim Max As Short

        Dim stt, stt1 As String

        Dim Cp(1) As Double
        On Error GoTo Err_Renamed
        ' 43 to 46 covers '+', ',', '-' and '.'. Any key outside the list is set to 0 and marked
        ' Handled at ex_, so it never reaches the box.
        If KeyAscii = 8 Or KeyAscii = 13 Or KeyAscii = 16 Or KeyAscii = 32 Or 43 <= KeyAscii And KeyAscii <= 46 Or (48 <= KeyAscii And KeyAscii <= 57) Then
            If KeyAscii = 13 Then
                stt = Trim(Txt1.Text)
                If stt = "" Then GoTo s2
                '入力データのコントロール

                Max = InStr(1, stt, ",")
                ' A comma is preferred as the separator. A space is tried only when there is no
                ' comma at all, so "1 2,3" splits at the comma.
                If Max < 1 Then
                    Max = InStr(1, stt, " ")
                    ' The text was trimmed, so a space cannot sit at position 1; Max < 2 therefore
                    ' means no separator was found, and the box stays open after the message.
                    If Max < 2 Then
                        Max = MsgBox(ResourcesGetString(2008), MsgBoxStyle.OkOnly, ResourcesGetString(1562))
                        GoTo ex_
                    End If
                End If
                ' An empty side reads as 0. ",5" gives X=0 and Y=5, and "5," gives X=5 and Y=0.
                ' Val also turns non-numeric text into 0.
                If Max = 1 Then
                    Cp(0) = 0
                Else
                    stt1 = VB.Left(stt, Max - 1)
                    Cp(0) = Val(stt1)
                End If

                If Max = VB.Len(stt) Then
                    Cp(1) = 0
                Else
                    stt = VB.Right(stt, VB.Len(stt) - Max)
                    Cp(1) = Val(stt)
                End If
                Cxy(0) = Cp(0)
                Cxy(1) = Cp(1)

                ' Zero prints as "0"; other values get at least one decimal, so 3 shows as "3.0"
                ' and 12.3456 as "12.346".
                If Cxy(0) = 0 Then
                    stt = "0"
                Else
                    stt = VB6.Format(Cxy(0), "0.0##")
                End If
                If Cxy(1) = 0 Then
                    stt1 = "0"
                Else
                    stt1 = VB6.Format(Cxy(1), "0.0##")
                End If

                Lb1.Text = stt & " , " & stt1


                DispTbl()
' Reached on empty input as well, which closes the box without changing Cxy.
s2:
                Txt1.Visible = False
                F1(0).Enabled = True
                F3.Enabled = True
                F4.Enabled = True
            End If
        Else
            KeyAscii = 0
        End If
        GoTo ex_
Err_Renamed:
        Max = MsgBox("Txt1 " & CStr(Err.Number) & ": " & ErrorToString(), MsgBoxStyle.OkOnly, ResourcesGetString(1562))
ex_:
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Accepts only digits, backspace and Enter; on Enter the value must be one character from 0 to
    ''' 6, or the box stays open after the message.
    ''' </summary>
    Private Sub Txt2_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Txt2.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        Dim Max As Short
        Dim stt As String


        If KeyAscii = 8 Or KeyAscii = 13 Or KeyAscii = 16 Or (48 <= KeyAscii And KeyAscii <= 57) Then
            If KeyAscii = 13 Then
                stt = Trim(Txt2.Text)
                If stt = "" Then GoTo s2
                If Len(stt) > 1 Then
                    Max = MsgBox(ResourcesGetString(723), MsgBoxStyle.OkOnly, ResourcesGetString(1562))
                    GoTo ex_
                End If
                Max = Val(stt)
                If Max > 6 Then
                    Max = MsgBox(ResourcesGetString(723), MsgBoxStyle.OkOnly, ResourcesGetString(1562))
                    GoTo ex_
                End If
                ' The digit goes into the Lbnum label for the row in SaveP.
                Lbnum(SaveP).Text = stt
                ' OLE colours are BGR: &HFF00 is full green and &HC000 is a darker green. A
                ' nonzero count therefore shows brighter than 0.
                If Max <> 0 Then
                    Lbname(SaveP).BackColor = ColorTranslator.FromOle(&HFF00)
                Else
                    Lbname(SaveP).BackColor = ColorTranslator.FromOle(&HC000)
                End If
s2:
                Cmd2(0).Enabled = True
                Cmd2(1).Enabled = True
                Txt2.Visible = False
            End If
        Else
            KeyAscii = 0
        End If
ex_:
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Keeps focus in Txt2 while it is visible, so the user must finish or clear the entry with
    ''' Enter before leaving it.
    ''' </summary>
    Private Sub Txt2_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Txt2.Leave
        If Txt2.Visible = True Then Txt2.Focus()
    End Sub

    ''' <summary>
    ''' Does nothing while SCRL is nonzero. Otherwise the new scrollbar value becomes the table's
    ''' top row Dtop and the table is redrawn.
    ''' </summary>
    Private Sub vs1_Change(ByVal newScrollValue As Integer)
        Dim i As Short
        i = newScrollValue

        If SCRL <> 0 Then Exit Sub
        Dtop = i
        DispTbl()
    End Sub

    ''' <summary>
    ''' Same logic as vs1_Change; it is called during thumb dragging rather than at the end of a
    ''' scroll.
    ''' </summary>
    Private Sub VS1_Scroll_Renamed(ByVal newScrollValue As Integer)
        Dim i As Short
        i = newScrollValue

        If SCRL <> 0 Then Exit Sub
        Dtop = i
        DispTbl()
    End Sub

    Private Sub Mountmain_InitString()

        Me.Text = ResourcesGetString(2499)
        Me.ToolTip1.SetToolTip(Me.List1, ResourcesGetString(3633))
        F5.Text = ResourcesGetString(2512)
        Me.ToolTip1.SetToolTip(Cmd2(0), ResourcesGetString(2362))
        Cmd2(0).Text = ResourcesGetString(4361)
        Me.ToolTip1.SetToolTip(Cmd2(1), ResourcesGetString(5489))
        Cmd2(1).Text = ResourcesGetString(1828)
        Me.ToolTip1.SetToolTip(Lbnum.Item(5), ResourcesGetString(3623))
        Me.ToolTip1.SetToolTip(Lbnum.Item(4), ResourcesGetString(3623))
        Me.ToolTip1.SetToolTip(Lbnum.Item(3), ResourcesGetString(3623))
        Me.ToolTip1.SetToolTip(Lbnum.Item(2), ResourcesGetString(3623))
        Me.ToolTip1.SetToolTip(Lbnum.Item(1), ResourcesGetString(3623))
        Me.ToolTip1.SetToolTip(Lbnum.Item(0), ResourcesGetString(3623))
        Label2.Text = ResourcesGetString(3658)
        Label1.Text = ResourcesGetString(3659)
        Lbname.Item(5).Text = ResourcesGetString(4399)
        Lbname.Item(4).Text = ResourcesGetString(6585)
        Lbname.Item(3).Text = ResourcesGetString(5823)
        Lbname.Item(2).Text = ResourcesGetString(4600)
        Lbname.Item(1).Text = ResourcesGetString(3806)
        Lbname.Item(0).Text = ResourcesGetString(6303)
        F3.Text = ResourcesGetString(3653)
        Me.ToolTip1.SetToolTip(Combo1, ResourcesGetString(5709))
        Lbl1.Item(5).Text = ResourcesGetString(4399)
        Lbl1.Item(4).Text = ResourcesGetString(6584)
        Me.ToolTip1.SetToolTip(Lbl1.Item(4), ResourcesGetString(6195))
        Lbl1.Item(3).Text = ResourcesGetString(5823)
        Lbl1.Item(2).Text = ResourcesGetString(4599)
        Lbl1.Item(1).Text = ResourcesGetString(3806)
        Me.ToolTip1.SetToolTip(Lbl1.Item(1), ResourcesGetString(3840))
        Lbl1.Item(0).Text = ResourcesGetString(6303)
        Me.ToolTip1.SetToolTip(Lbl1.Item(0), ResourcesGetString(6327))
        F2.Text = ResourcesGetString(4215)
        Me.ToolTip1.SetToolTip(Lb1, ResourcesGetString(3646))
        F7.Text = ResourcesGetString(3652)
        F6.Text = ResourcesGetString(3645)
        Combo2.Text = ResourcesGetString(2510)
        Me.ToolTip1.SetToolTip(Cmd1(0), ResourcesGetString(5486))
        Cmd1(0).Text = ResourcesGetString(5478)
        F1(1).Text = ResourcesGetString(2129)
        Me.ToolTip1.SetToolTip(Cmd1(1), ResourcesGetString(3654))
        Cmd1(1).Text = ResourcesGetString(6268)
        Me.ToolTip1.SetToolTip(Cmd1(2), ResourcesGetString(5731))
        Cmd1(2).Text = ResourcesGetString(2504)
        Me.ToolTip1.SetToolTip(Cmd1(3), ResourcesGetString(5732))
        Cmd1(3).Text = ResourcesGetString(6822)
        Me.ToolTip1.SetToolTip(Cmd1(4), ResourcesGetString(5727))
        Cmd1(4).Text = ResourcesGetString(3787)
        Cmd1(5).Text = ResourcesGetString(6379)
        Me.ToolTip1.SetToolTip(Cmd1(5), ResourcesGetString(8603))

    End Sub

    ''' <summary>
    ''' Only ThumbTrack and EndScroll are acted on. Other event types such as SmallIncrement do
    ''' nothing here, so the table follows the drag live and settles on EndScroll.
    ''' </summary>
    Private Sub VS1_Scroll(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.ScrollEventArgs) Handles VS1.Scroll
        Select Case eventArgs.Type
            Case System.Windows.Forms.ScrollEventType.ThumbTrack
                VS1_Scroll_Renamed(eventArgs.NewValue)
            Case System.Windows.Forms.ScrollEventType.EndScroll
                vs1_Change(eventArgs.NewValue)
        End Select
    End Sub

    ''' <summary>
    ''' Writes a fixed-width text table with one row per Dplay entry. Positions are taken relative
    ''' to the origin Cxy, and angles are written in degrees.
    ''' </summary>
    Private Sub MountDumyD()
        Dim Fnam As String
        Dim RP As Common.FileUtility.ReportOut
        Dim J1 As Integer
        Dim NW1 As Single
        Dim j2 As Integer

        On Error GoTo Err_Renamed
        Fnam = CD1Save.FileName
        RP = New Common.FileUtility.ReportOut(Fnam, False)
        RP.WriteLine("**************************************")
        RP.WriteLine("*             Parts List             *")
        RP.WriteLine("**************************************")
        RP.WriteLine(":Cno. :   Part id (new)    :  Pnt-X  :  Pnt-Y  : Angle  :Form :")
        ' Parts2 is the last index, not a count, so Parts2 + 1 rows are written.
        For J1 = 0 To Parts2
            Dim stt1 As String
            Fnam = Trim(New String(Dplay(J1).ref))
            j2 = Len(Fnam)
            ' The reference is padded to 20 columns. It is at most 15 characters after trimming,
            ' so Space never gets a negative length.
            Fnam = Fnam & Space(20 - j2)
            Fnam = ": 2013:" & Fnam & ":"
            stt1 = Fnam
            ' When Zahyou is nonzero, XY is used directly. Otherwise the Mtxy offsets are first
            ' passed through XY_set with the part angle and then added to XY. Example: XY(0)=100
            ' with Cxy(0)=25 prints "   75.000", right-aligned to 9 columns.
            If Zahyou <> 0 Then
                Fnam = Trim(Format(Dplay(J1).XY(0) - Cxy(0), "####0.000"))
                j2 = Len(Fnam)
                If j2 < 9 Then Fnam = Space(9 - j2) & Fnam
                stt1 = stt1 & Fnam & ":"
                Fnam = Trim(Format(Dplay(J1).XY(1) - Cxy(1), "####0.000"))
                j2 = Len(Fnam)
                If j2 < 9 Then Fnam = Space(9 - j2) & Fnam
                stt1 = stt1 & Fnam & ":"
                Fnam = stt1 & Fnam
            Else
                Dim NW2, NW3 As Double
                NW1 = Dplay(J1).ang
                NW2 = Dplay(J1).Mtxy(0)
                NW3 = Dplay(J1).Mtxy(1)
                XY_set(NW2, NW3, NW1)
                Fnam = Trim(Format(Dplay(J1).XY(0) + NW2 - Cxy(0), "####0.000"))
                j2 = Len(Fnam)
                If j2 < 9 Then Fnam = Space(9 - j2) & Fnam
                stt1 = stt1 & Fnam & ":"
                Fnam = Trim(Format(Dplay(J1).XY(1) + NW3 - Cxy(1), "####0.000"))
                j2 = Len(Fnam)
                If j2 < 9 Then Fnam = Space(9 - j2) & Fnam
                stt1 = stt1 & Fnam & ":"
            End If

            NW1 = Dplay(J1).ang

            ' When flg is nonzero the angle goes through Ura_Ang and the row is tagged SMD_S;
            ' otherwise the raw angle is kept and the tag is SMD_C.
            If Dplay(J1).flg <> 0 Then
                NW1 = Ura_Ang(NW1)
            End If
            ' Radians become degrees. An angle of 1.5707963 prints as "  90.000", padded to 8
            ' columns.
            Fnam = Trim(Format(NW1 * 180 / 3.141592653589793, "###0.000"))
            j2 = Len(Fnam)
            If j2 < 8 Then Fnam = Space(8 - j2) & Fnam
            Fnam = Fnam & ":"
            stt1 = stt1 & Fnam
            If Dplay(J1).flg <> 0 Then
                stt1 = stt1 & "SMD_S" & ":"
            Else
                stt1 = stt1 & "SMD_C" & ":"
            End If
            RP.WriteLine(stt1)
        Next J1
        RP.Close()

        Exit Sub
Err_Renamed:
        ' Error 53 clears Bufend. Any error stops the output and closes the file.
        If Err.Number = 53 Then
            Bufend = 0
        Else
            j2 = MsgBox("MountPutD " & CStr(Err.Number) & ": " & ErrorToString(), MsgBoxStyle.OkOnly, ResourcesGetString(1562))
        End If
        ' RP is still Nothing if the ReportOut constructor itself failed, hence the check before
        ' Close.
        If Not RP Is Nothing Then RP.Close()
    End Sub

    ''' <summary>
    ''' Writes one comma-separated line per Dplay entry between DATA_START and DATA_END. Field order
    ''' is X, Y, height, angle in degrees, part name, then reference. X and Y are chosen by the same
    ''' Zahyou rule as MountDumyD.
    ''' </summary>
    Private Sub MountDumyE()
        Dim Fnam As String
        Dim RP As Common.FileUtility.ReportOut
        Dim J1 As Integer
        Dim NW1 As Single
        Dim j2 As Integer
        Dim stt As String

        On Error GoTo Err_Renamed
        Fnam = CD1Save.FileName
        RP = New Common.FileUtility.ReportOut(Fnam, False)
        RP.WriteLine("DATA_START")
        For J1 = 0 To Parts2
            If Zahyou <> 0 Then
                Fnam = Trim(Format(Dplay(J1).XY(0) - Cxy(0), "####0.000"))
                stt = Fnam & ","
                Fnam = Trim(Format(Dplay(J1).XY(1) - Cxy(1), "####0.000"))
                stt = stt & Fnam & ","
            Else
                Dim NW2, NW3 As Double
                NW1 = Dplay(J1).ang
                NW2 = Dplay(J1).Mtxy(0)
                NW3 = Dplay(J1).Mtxy(1)
                XY_set(NW2, NW3, NW1)
                Fnam = Trim(Format(Dplay(J1).XY(0) + NW2 - Cxy(0), "####0.000"))
                stt = Fnam & ","
                Fnam = Trim(Format(Dplay(J1).XY(1) + NW3 - Cxy(1), "####0.000"))
                stt = stt & Fnam & ","
            End If
            ' Height keeps one or two decimals: 2 prints as "2.0" and 1.234 as "1.23".
            NW1 = Dplay(J1).Hig
            Fnam = Trim(Format(NW1, "##0.0#"))
            stt = stt & Fnam & ","
            NW1 = Dplay(J1).ang

            If Dplay(J1).flg <> 0 Then
                NW1 = Ura_Ang(NW1)
            End If

            ' The angle has two or three decimals here, unlike the fixed three in MountDumyD: 90
            ' prints as "90.00".
            Fnam = Trim(Format(NW1 * 180 / 3.141592653589793, "###0.00#"))
            stt = stt & Fnam & ","

            ' Name and reference are written unquoted after trimming their fixed-width padding.
            Fnam = Trim(New String(Dplay(J1).pnm))
            stt = stt & Fnam & ","
            Fnam = Trim(New String(Dplay(J1).ref))
            stt = stt & Fnam
            RP.WriteLine(stt)
        Next J1

        ' DATA_END is written only when every row succeeded. After an error the file is closed
        ' without it.
        RP.WriteLine("DATA_END")
        RP.Close()

        Exit Sub
Err_Renamed:
        ' This handler behaves the same as the one in MountDumyD: Bufend is cleared on error 53,
        ' and any error stops the output and closes the file.
        If Err.Number = 53 Then
            Bufend = 0
        Else
            j2 = MsgBox("MountPutE " & CStr(Err.Number) & ": " & ErrorToString(), MsgBoxStyle.OkOnly, ResourcesGetString(1562))
        End If
        If Not RP Is Nothing Then RP.Close()
    End Sub


End Class
