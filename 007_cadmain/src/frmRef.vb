' Lets the user find and highlight items on the board drawing by typing or picking a name:
' reference texts, component names or pins, depending on the mode read into MenuID at load.
' RefDataSet fills the drop-down list view from the shared TF_IX/TF_DT tables, ProcKey narrows it
' as the user types in txtRef, and a click, a selection or an Enter/Space key runs one of the
' Search routines. Each search zooms or scrolls the shared view and appends outline rectangles to
' Refdt, counted by Refct. Timer1 then blinks those rectangles through the "BLINK_R" after-draw
' group, while the one-shot Timer2 collapses the list and reloads it. A trailing "%" or "*" in the
' text sends the search to Wild_Set or Wild_SetR for prefix matches.
Option Strict Off
Option Explicit On 
Imports Microsoft.VisualBasic.Compatibility
Imports System.Collections.Generic
Imports Common
Imports Common.Declare_Nclstd
Imports DataSetLibrary.FilePackage.BoadFileModule
Imports DataSetLibrary.FilePackage.FileLyoutModule

Friend Class frmRef
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' One highlighted target: dt is the name used to detect repeats, df is set True on each add,
    ''' and X/Y hold five points, corners 0 to 3 in drawing order around the rectangle and the
    ''' centre in slot 4, which Ref_Brink and SearchCompName rely on.
    ''' </summary>
    Private Structure RefSearch
        Implements IFixedArrayInterface
        Dim dt As String
        Dim df As Boolean
        <VBFixedArray(4)> Dim X() As Double
        <VBFixedArray(4)> Dim Y() As Double
        ''' <summary>
        ''' Sizes both arrays to indices 0..4, matching the VBFixedArray(4) attribute.
        ''' </summary>
        Public Sub Initialize() Implements IFixedArrayInterface.Initialize
            ReDim X(4)
            ReDim Y(4)
        End Sub
    End Structure 'RefSearch
    ''' <summary>
    ''' One pin entry built by SetPinList: dt is the shown name, X/Y the record origin and R a size
    ''' that SearchPinName turns into the zoom box.
    ''' </summary>
    Private Structure PinSearch
        Dim dt As String
        Dim X As Double
        Dim Y As Double
        Dim R As Single
    End Structure 'PinSearch
    ''' <summary>
    ''' Highlight list; only indices below Refct are live, so slots past it may hold stale data and
    ''' are overwritten by the next search.
    ''' </summary>
    Private Refdt(-1) As RefSearch

    ''' <summary>
    ''' Blink phase for Timer1_Tick: True means the next tick erases the rectangles, False means it
    ''' draws them.
    ''' </summary>
    Private B_sw As Boolean = True
    ''' <summary>
    ''' Count of live Refdt entries; reset by cmdErase, by form close and, in mode 3, before each
    ''' new single or wildcard search.
    ''' </summary>
    Private Refct As Short

    ''' <summary>
    ''' VFlg becomes 1 once VHgt has captured the list view's designed height, which SetRefHeight
    ''' then uses as the maximum height.
    ''' </summary>
    Private VFlg As Short
    Private VHgt As Short

    ''' <summary>
    ''' Text of txtRef after the last key other than Enter/Space; a shorter current text means
    ''' characters were deleted and the full list must be rebuilt before filtering again.
    ''' </summary>
    Private Reftxt As String
    ''' <summary>
    ''' Number of names collected by the last SetComponentNameList or SetPinList; pindt and names
    ''' are used from index 1, so pcnt is also the last valid index.
    ''' </summary>
    Private pcnt As Short
    ''' <summary>
    ''' Mode copied from wx(10) at load: 1 lists component names, 2 lists pins, any other value
    ''' lists reference texts, and 3 also shows the connected net.
    ''' </summary>
    Private MenuID As Short

    ''' <summary>
    ''' Set by ProcKey when typing has narrowed the list to one entry in mode 0 or 1; the selection
    ''' it makes runs the search, so txtRef_KeyUp skips its own search until Timer2_Tick clears the
    ''' flag.
    ''' </summary>
    Private InhKey As Boolean

    Private pindt(-1) As PinSearch
    ''' <summary>
    ''' Raised around programmatic selection changes so lvwRef_ItemClick and lvwRef_Click ignore
    ''' them and no search runs.
    ''' </summary>
    Private InitSelect As Boolean = False

    ''' <summary>
    ''' Lists every reference text of records with typ 17 in TF_IX entries 270 ("T") and 271 ("B").
    ''' Each item's image key is the side letter plus the TF_DT index, e.g. record 123 on the "T"
    ''' side gives "T123", which SearchCompName later splits back into "T" and 123.
    ''' </summary>
    Private Sub SetRefNameList()
        Dim refItems As New List(Of ListViewItem)
        lvwRef.Items.Clear()
        Dim i, j, k As Integer
        Dim BT, buf As String
        For i = 270 To 271
            If TF_IX(i).flg <> 0 Then
                If i = 270 Then BT = "T" Else BT = "B"
                ' Scans the record range SP..EP-1; an IID 9 record sets j to its R(0) minus one,
                ' so the loop's increment continues at record R(0).
                For j = TF_IX(i).SP To TF_IX(i).EP - 1
                    TFDT = TF_DT(j)
                    If TFDT.IID = 9 Then
                        j = TFDT.R(0) - 1
                    ElseIf TFDT.flg <> 0 And TFDT.typ = 17 Then
                        GETFIELD_TFDT(TFDT, WW1(0))
                        buf = ""
                        ' The text is read from WW1(0).c as up to 32 character codes, ending at
                        ' the first zero.
                        For k = 0 To 31
                            If WW1(0).c(k) = 0 Then Exit For
                            buf = buf & Chr(WW1(0).c(k))
                        Next k
                        refItems.Add(New ListViewItem(buf, BT & j))
                    End If
                Next j
            End If
        Next i
        lvwRef.Items.AddRange(refItems.ToArray)
    End Sub

    ''' <summary>
    ''' Lists each distinct component name from the same typ 17 records, reading up to 52 codes from
    ''' BF_IX(R(7)).B_NM. Names are kept in names(1..pcnt) with a linear duplicate check, so the
    ''' work grows with the square of the count; for names R1, R1, C2 the list gets R1 and C2 and
    ''' pcnt ends at 2. Image keys are "T" plus the position in names, not a record index, so this
    ''' mode searches by item text.
    ''' </summary>
    Private Sub SetComponentNameList()
        lvwRef.Items.Clear()
        pcnt = 0
        Dim names(-1) As String
        ' names(0) exists only so the duplicate scan starting at 0 has a slot; it is never shown.
        ReDim names(0)
        Dim i, j, k, m, n As Integer
        Dim buf As String
        For i = 270 To 271
            If TF_IX(i).flg <> 0 Then
                For j = TF_IX(i).SP To TF_IX(i).EP - 1
                    TFDT = TF_DT(j)
                    If TFDT.IID = 9 Then
                        j = TFDT.R(0) - 1
                    ElseIf TFDT.flg <> 0 And TFDT.typ = 17 Then
                        k = TFDT.R(7)
                        buf = ""
                        For m = 0 To 51
                            If BF_IX(k).B_NM(m) = 0 Then Exit For
                            buf = buf & Chr(BF_IX(k).B_NM(m))
                        Next m
                        ' Records with an empty name are skipped and never reach the list.
                        If buf = "" Then Continue For
                        For n = 0 To pcnt
                            ' A repeat jumps to the label just before Next j, skipping the append.
                            If buf = names(n) Then GoTo nextItem
                        Next n
                        pcnt = pcnt + 1
                        ReDim Preserve names(pcnt)
                        names(pcnt) = buf
                    End If
nextItem:
                Next j
            End If
        Next i
        For n = 1 To pcnt
            lvwRef.Items.Add(names(n), "T" & n)
        Next n
    End Sub

    ''' <summary>
    ''' Lists pins from records of typ 2 or 13 and fills pindt in parallel at indices 1..pcnt. First
    ''' it finds the two layer numbers whose Pcnv L_ZOK is 2 and 12; typ 2 records are kept only on
    ''' those layers, typ 13 records on any scanned layer.
    ''' </summary>
    Private Sub SetPinList()
        lvwRef.Items.Clear()
        pcnt = 0
        Dim lno(1) As Short
        Dim i, j, k, m As Integer
        Dim dcd As Short
        Dim buf As String
        For i = 1 To Pcnv(0).PNo
            If Pcnv(i).L_ZOK = 2 Then lno(0) = Pcnv(i).LNO
            If Pcnv(i).L_ZOK = 12 Then lno(1) = Pcnv(i).LNO
        Next i
        ' Covers TF_IX entries 1 to 255 and 272; entries 256 to 271 fall into the empty Then
        ' branch.
        For i = 1 To 272
            If i > 255 And i < 272 Then
            Else
                If TF_IX(i).flg <> 0 Then
                    For j = TF_IX(i).SP To TF_IX(i).EP - 1
                        TFDT = TF_DT(j)
                        If TFDT.IID = 9 Then
                            j = TFDT.R(0) - 1
                        ElseIf TFDT.flg <> 0 Then
                            GETFIELD_TFDT(TFDT, WW1(0))
                            If TFDT.typ <> 2 And TFDT.typ <> 13 Then Continue For
                            If TFDT.typ = 2 AndAlso (TFDT.L <> lno(0) And TFDT.L <> lno(1)) Then Continue For
                            ' Records with a negative R(7) are left out.
                            If TFDT.R(7) < 0 Then Continue For
                            buf = ""
                            ' The name is the record's text cut to 7 codes or, when the text is
                            ' empty, R(7) as a number; Str adds a leading space for non-negative
                            ' values, so Trim gives e.g. "15".
                            If WW1(0).c(0) <> 0 Then
                                buf = ""
                                For k = 0 To 6
                                    If WW1(0).c(k) = 0 Then Exit For
                                    buf = buf & Chr(WW1(0).c(k))
                                Next k
                            Else
                                buf = Trim(Str(TFDT.R(7)))
                            End If
                            pcnt = pcnt + 1
                            ReDim Preserve pindt(pcnt)
                            pindt(pcnt).dt = buf
                            pindt(pcnt).X = TFDT.R(0)
                            pindt(pcnt).Y = TFDT.R(1)
                            dcd = TFDT.DCD
                            ' For typ 13 the DCD is looked up in ST_TABL(1..SCD) by its SCD and
                            ' replaced by that entry's DC(2) before sizing.
                            If TFDT.typ = 13 Then
                                For m = 1 To ST_TABL(0).SCD
                                    If dcd = ST_TABL(m).SCD Then Exit For
                                Next m
                                dcd = ST_TABL(m).DC(2)
                            End If
                            pindt(pcnt).R = Get_DC_Size(dcd)
                            ' A size of zero becomes 0.5 so the zoom box in SearchPinName still
                            ' has some width.
                            If pindt(pcnt).R = 0 Then
                                pindt(pcnt).R = 0.5
                            End If
                            ' Str(j) keeps its leading space, so keys look like "T 45"; pin
                            ' searches use the item text, not this key.
                            lvwRef.Items.Add(buf, "T" & Str(j))
                        End If
                    Next j
                End If
            End If
        Next i
    End Sub

    ''' <summary>
    ''' Rebuilds lvwRef for the current mode and, when anything was listed, sorts ascending and fits
    ''' the first column to its content.
    ''' </summary>
    Private Sub RefDataSet()
        Select Case MenuID
            Case 1
                SetComponentNameList()
            Case 2
                SetPinList()
            Case Else
                SetRefNameList()
        End Select
        If lvwRef.Items.Count > 0 Then
            lvwRef.Sorting = System.Windows.Forms.SortOrder.Ascending
            lvwRef.AutoResizeColumn(0, ColumnHeaderAutoResizeStyle.ColumnContent)
        End If
    End Sub

    ''' <summary>
    ''' Zooms the view to a box given by two corners in any order. After the swaps CX1 is the left
    ''' edge and CY1 the top (larger Y). Boxes narrower or shorter than twice DOT1_SIZE are ignored,
    ''' though Draw_XY.flg is cleared either way. The scale BAI fits whichever side is tighter for
    ''' the window's w_height/w_width ratio.
    ''' </summary>
    Private Sub ZOOMXY(ByRef CX1 As Double, ByRef CY1 As Double, ByRef CX2 As Double, ByRef CY2 As Double)
        Dim CXW As Double
        Dim CYW As Double

        ' Callers pass expressions such as x1 - 7 for these ByRef parameters, so the swaps only
        ' change temporary copies.
        If CX1 > CX2 Then
            CXW = CX1
            CX1 = CX2
            CX2 = CXW
        End If

        If CY1 < CY2 Then
            CYW = CY1
            CY1 = CY2
            CY2 = CYW
        End If

        Draw_XY.flg = False

        If CX2 - CX1 < DOT1_SIZE * 2 Or CY1 - CY2 < DOT1_SIZE * 2 Then
            Exit Sub
        End If

        ' The view centre is the box midpoint.
        ViewPoint = New PointF((CX1 + CX2) / 2, (CY1 + CY2) / 2)

        ' Example: with a 200-unit Y range, a 20 by 20 box and a window wider than tall, the ratio
        ' test picks height, giving BAI = 200 / 20 * 0.5 = 5.
        If (CY1 - CY2) / (CX2 - CX1) > w_height / w_width Then
            BAI = ((Y_MAX - Y_MIN) / (CY1 - CY2)) * 0.5
        Else
            BAI = ((X_MAX - X_MIN) / (CX2 - CX1)) * 0.5
        End If
        Call ZOOM_out_prc()
    End Sub

    Private Sub cmdClose_ClickEvent(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdClose.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Stops the blink and forgets all highlights; Refdt keeps its slots, but with Refct at 0
    ''' Ref_Brink draws nothing and the next search writes from slot 0.
    ''' </summary>
    Private Sub cmdErase_ClickEvent(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdErase.Click
        Call StopBlinkSquare()
        Refct = 0
    End Sub

    Private Sub frmRef_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Dim keyCode As Short = eventArgs.KeyCode
        ' KeyData \ &H10000 moves the Shift, Control and Alt bits down to 1, 2 and 4.
        Dim Shift As Short = eventArgs.KeyData \ &H10000

        Dim activeCtl As Windows.Forms.Control = Compatibility.VB6.Support.GetActiveControl
        ' Keys typed into txtRef are left to its own handlers and not passed to key_in_proc.
        If Not activeCtl Is Nothing AndAlso activeCtl.Name = txtRef.Name Then Exit Sub
        Call key_in_proc(keyCode, Shift)

    End Sub

    ''' <summary>
    ''' Escape collapses the list to zero height, shrinks the form to fit, reloads the full list and
    ''' moves focus to the close button.
    ''' </summary>
    Private Sub frmRef_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Dim KeyAscii As Integer = AscW(eventArgs.KeyChar)

        Select Case KeyAscii
            Case System.Windows.Forms.Keys.Escape
                lvwRef.Visible = False
                lvwRef.Height = 0
                SetHeight()
                Call RefDataSet()
                cmdClose.Focus()
                eventArgs.Handled = True
        End Select
    End Sub

    Private Sub frmRef_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        frmRef_InitString()

        Call SetCharset(Me)

        ' txtRef.Left + txtRef.Right leaves the same margin right of the text box as left of it;
        ' the height ends 8 below the close button, and the form is placed at the owner's top
        ' right.
        Me.ClientSize = New System.Drawing.Size(txtRef.Left + txtRef.Right, cmdClose.Bottom + 8)
        Me.Location = New System.Drawing.Point(Owner.Right - Me.Width, (Owner.Location.Y))

        ' The label and caption are chosen from resources by wx(10); mode 2 clears the label and
        ' mode 3 also sets Concn to 1.
        If wx(10) = 1 Then
            Me.Label1.Text = UpgradeUtility.ResourcesGetString(7838)
        Else
            Me.Label1.Text = UpgradeUtility.ResourcesGetString(6286)
        End If

        If wx(10) = 2 Then
            Me.Text = UpgradeUtility.ResourcesGetString(8616)
            Me.Label1.Text = ""
        End If

        If wx(10) = 3 Then
            Me.Text = UpgradeUtility.ResourcesGetString(8210)
            Concn = 1
        End If

        ' MenuID must be set before RefDataSet, which picks the list by it.
        MenuID = wx(10)

        Refct = 0
        VFlg = 0

        Reftxt = ""

        Call RefDataSet()

        ' The list stays hidden until txtRef is clicked or a key is pressed in it.
        Me.lvwRef.Visible = False

        Me.Timer1.Enabled = False
    End Sub
    Private Sub frmRef_FormClosed(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Closing removes the blink lines, then erases Refdt and its count.
        Call StopBlinkSquare()
        Erase Refdt
        Refct = 0
    End Sub

    ''' <summary>
    ''' Finds the pin named exactly name in pindt(1..pcnt); with no match only txtRef changes. The
    ''' box is the pin centre plus or minus 0.6 R, and the zoom adds 7 more on each side: R 0.5 at
    ''' (100, 50) gives 99.7..100.3 by 49.7..50.3, zoomed as 92.7..107.3 by 42.7..57.3. A new name
    ''' is stored in Refdt with corners in the order SetSquare uses; a repeat only zooms. Either way
    ''' the list collapses and Timer2 reloads it.
    ''' </summary>
    Private Sub SearchPinName(ByRef name As String)
        Dim i As Short
        Dim buf As String
        Dim x1, y1, x2, y2 As Double
        Dim lcode As Short

        txtRef.Text = name

        buf = name

        For i = 1 To pcnt
            If buf = pindt(i).dt Then Exit For
        Next i
        If i > pcnt Then Exit Sub

        x1 = pindt(i).X - pindt(i).R * 0.6
        y1 = pindt(i).Y - pindt(i).R * 0.6
        x2 = pindt(i).X + pindt(i).R * 0.6
        y2 = pindt(i).Y + pindt(i).R * 0.6
        Me.ZOOMXY(x1 - 7, y1 - 7, x2 + 7, y2 + 7)
        For lcode = 0 To Refct - 1
            If buf = Refdt(lcode).dt Then GoTo xyzzy1
        Next lcode

        ReDim_UTILITY.DoReDim(True, Refdt, Refct)

        Refdt(Refct).dt = buf
        Refdt(Refct).df = True

        Refdt(Refct).X(0) = x1
        Refdt(Refct).Y(0) = y1
        Refdt(Refct).X(2) = x2
        Refdt(Refct).Y(2) = y2
        Refdt(Refct).X(1) = Refdt(Refct).X(0)
        Refdt(Refct).Y(1) = Refdt(Refct).Y(2)
        Refdt(Refct).X(3) = Refdt(Refct).X(2)
        Refdt(Refct).Y(3) = Refdt(Refct).Y(0)
        Refdt(Refct).X(4) = (x1 + x2) / 2
        Refdt(Refct).Y(4) = (y1 + y2) / 2
        Refct = Refct + 1
xyzzy1:
        lvwRef.Visible = False
        lvwRef.Height = 0
        SetHeight()
        Timer2.Enabled = True
    End Sub

    ''' <summary>
    ''' Highlights every placement whose component name equals name, case-insensitively, on both
    ''' sides. Each match stores its reference text and rotated box from SetSquare, and the zoom box
    ''' grows to cover all boxes. Xmax and Ymax start at 9999 and keep the smallest corner values,
    ''' Xmin and Ymin start at -9999 and keep the largest, so ZOOMXY receives (minX - 5, minY - 5,
    ''' maxX + 5, maxY + 5).
    ''' </summary>
    Private Sub SearchCompRefName(ByRef name As String)

        Dim i, The As Short
        Dim j, k, m As Integer
        Dim name1, buf, BT, br As String
        Dim Xmax As Double = 9999.0#
        Dim Ymax As Double = 9999.0#
        Dim Xmin As Double = -9999.0#
        Dim Ymin As Double = -9999.0#

        txtRef.Text = name
        name1 = txtRef.Text : The = 0
        For i = 270 To 271
            If TF_IX(i).flg <> 0 Then
                If i = 270 Then BT = "T" Else BT = "B"
                j = TF_IX(i).SP
                ' This loop follows an IID 9 link only on typ 17 records with flg set, jumping
                ' straight to record R(0) without the minus one because the label sits before the
                ' read.
                Do
minato3:
                    TFDT = TF_DT(j)
                    If TFDT.flg = 0 Or TFDT.typ <> 17 Then
                    ElseIf TFDT.IID = 9 Then
                        j = TFDT.R(0)
                        GoTo minato3
                    Else
                        k = TFDT.R(7)
                        buf = ""
                        For m = 0 To 51
                            If BF_IX(k).B_NM(m) = 0 Then Exit For
                            buf = buf & Chr(BF_IX(k).B_NM(m))
                        Next m

                        If StrComp(buf, name1, CompareMethod.Text) <> 0 Then
                        Else
                            GETFIELD_TFDT(TFDT, WW1(0))
                            br = ""
                            For m = 0 To 31
                                If WW1(0).c(m) = 0 Then Exit For
                                br = br & Chr(WW1(0).c(m))
                            Next m
                            ReDim_UTILITY.DoReDim(True, Refdt, Refct)
                            Refdt(Refct).dt = br
                            Refdt(Refct).df = True
                            k = j
                            Call SetSquare(k, BT, Refdt(Refct).X, Refdt(Refct).Y)

                            ' Corners are added to the bounds before the duplicate check, so a
                            ' repeated name still widens the zoom, but its slot is not counted and
                            ' is overwritten by the next match.
                            For m = 0 To 3
                                If Xmax > Refdt(Refct).X(m) Then Xmax = Refdt(Refct).X(m)
                                If Ymax > Refdt(Refct).Y(m) Then Ymax = Refdt(Refct).Y(m)
                                If Xmin < Refdt(Refct).X(m) Then Xmin = Refdt(Refct).X(m)
                                If Ymin < Refdt(Refct).Y(m) Then Ymin = Refdt(Refct).Y(m)
                            Next m

                            For k = 0 To Refct - 1
                                If br = Refdt(k).dt Then
                                    The = 1
                                    GoTo minato4
                                End If
                            Next k
                            Refct = Refct + 1
                            The = 1
                        End If
                    End If
minato4:
                    j = j + 1
                Loop While j < TF_IX(i).EP
            End If

        Next i

        ' Nothing is zoomed and Timer2 is not started when no record matched.
        If The = 0 Then
        Else
            Me.ZOOMXY(Xmax - 5, Ymax - 5, Xmin + 5, Ymin + 5)
            Timer2.Enabled = True
        End If


    End Sub

    ''' <summary>
    ''' name is a list image key, a side letter plus record index, e.g. "B57" gives side "B" and
    ''' record 57 (Val reads the digits). If that key is already highlighted the view just scrolls
    ''' to its centre; otherwise mode 3 first drops earlier highlights, the box is built with
    ''' SetSquare, the view scrolls to its centre, and mode 3 also shows the connected net with
    ''' set_NET_VWIE.
    ''' </summary>
    Private Sub SearchCompName(ByRef name As String)
        Dim i As Integer
        Dim j As Short
        Dim buff As String

        i = Val(Mid(name, 2))
        buff = Strings.Left(name, 1)

        For j = 0 To Refct - 1
            If name = Refdt(j).dt Then
                ScrollRef(Refdt(j).X(4), Refdt(j).Y(4))
                GoTo xyzzy2
            End If
        Next j
        If MenuID = 3 Then Refct = 0

        ReDim_UTILITY.DoReDim(True, Refdt, Refct)
        Refdt(Refct).dt = name
        Refdt(Refct).df = True
        Call SetSquare(i, buff, Refdt(Refct).X, Refdt(Refct).Y)
        ScrollRef(Refdt(Refct).X(4), Refdt(Refct).Y(4))
        Refct = Refct + 1
        If MenuID = 3 Then Call set_NET_VWIE(i)

xyzzy2:

        Timer2.Enabled = True
    End Sub

    ''' <summary>
    ''' Setting B_sw first makes the first tick erase, so the outline appears on the second tick.
    ''' </summary>
    Private Sub StartBlinkSquare(ByVal mystart As Integer)
        B_sw = True
        Timer1.Enabled = True
    End Sub
    ''' <summary>
    ''' Removes the blink lines and redraws so no outline is left on screen once the timer stops.
    ''' </summary>
    Private Sub StopBlinkSquare()
        work_dw.Disp.AfterDraw.DelItem("BLINK_R")
        work_dw.Disp.AfterDraw.ReDraw()

        Timer1.Enabled = False
    End Sub

    ''' <summary>
    ''' ItemSelectionChanged also fires when an item loses selection, so the handler acts only while
    ''' something is selected. Modes 1 and 2 search by the item's text; other modes pass its image
    ''' key to SearchCompName. mystart records Refct before the search.
    ''' </summary>
    Private Sub lvwRef_ItemClick(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.ListViewItemSelectionChangedEventArgs) Handles lvwRef.ItemSelectionChanged
        If InitSelect Then Exit Sub
        Dim nam As String
        Dim mystart As Integer
        If CType(eventSender, ListView).SelectedItems Is Nothing Then Exit Sub
        If CType(eventSender, ListView).SelectedItems.Count = 0 Then Exit Sub

        nam = eventArgs.Item.ImageKey
        mystart = Me.Refct

        Select Case MenuID
            Case 1
                nam = eventArgs.Item.Text
                Call SearchCompRefName(nam)
            Case 2
                nam = eventArgs.Item.Text
                Call SearchPinName(nam)
            Case Else
                Call SearchCompName(nam)
        End Select
        Call StartBlinkSquare(mystart)
        Me.txtRef.Text = eventArgs.Item.Text
    End Sub


    ''' <summary>
    ''' Acts only when the focused item is the first one (index 0); clicks on any other item return
    ''' at once. The late-bound calls on sender rely on Option Strict Off.
    ''' </summary>
    Private Sub lvwRef_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvwRef.Click
        If InitSelect Then Exit Sub
        If CType(sender, ListView).SelectedItems Is Nothing Then Exit Sub
        If CType(sender, ListView).SelectedItems.Count = 0 Then Exit Sub
        If sender.FocusedItem.index > 0 Then Exit Sub
        Dim nam As String
        Dim mystart As Integer
        nam = sender.FocusedItem.Imagekey
        mystart = Me.Refct

        Select Case MenuID
            Case 1
                nam = sender.FocusedItem.Text
                Call SearchCompRefName(nam)
            Case 2
                nam = sender.FocusedItem.Text
                Call SearchPinName(nam)
            Case Else
                Call SearchCompName(nam)
        End Select
        Call StartBlinkSquare(mystart)
        txtRef.Text = sender.FocusedItem.Text
    End Sub

    ''' <summary>
    ''' One-shot: turns itself off, collapses and reloads the full list, undoing any filtering by
    ''' ProcKey, returns focus to the close button and clears InhKey.
    ''' </summary>
    Private Sub Timer2_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Timer2.Tick
        Timer2.Enabled = False

        lvwRef.Visible = False
        lvwRef.Height = 0
        SetHeight()
        Call RefDataSet()
        cmdClose.Select()
        Me.InhKey = False
    End Sub

    ''' <summary>
    ''' In pin mode with no pins nothing opens. The first opening records the designed list height
    ''' in VHgt. The list is shown just below txtRef, all text is selected, and when an item starts
    ''' with the trimmed text the list scrolls to its last item and then back to the match, which
    ''' leaves the match near the top of the view.
    ''' </summary>
    Private Sub txtRef_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtRef.Click
        Dim fitem As ListViewItem
        If MenuID = 2 And pcnt = 0 Then Exit Sub
        RefDataSet()
        If VFlg = 0 Then
            VHgt = lvwRef.Height
            VFlg = 1
        End If

        lvwRef.Left = txtRef.Left
        lvwRef.Top = txtRef.Top + txtRef.Height
        SetRefHeight()
        SetHeight()
        lvwRef.Visible = True
        txtRef.SelectionStart = 0
        txtRef.SelectionLength = Len(txtRef.Text)

        Dim myStr As String
        myStr = Trim(txtRef.Text)

        If lvwRef.Items.Count = 0 Then
            fitem = Nothing
        Else
            fitem = lvwRef.FindItemWithText(myStr, False, 0, True)
        End If

        If Not fitem Is Nothing Then
            lvwRef.Items.Item(lvwRef.Items.Count - 1).EnsureVisible()
            fitem.EnsureVisible()
        End If


    End Sub

    ''' <summary>
    ''' Any key first opens the list if it is hidden. Down (40) and Up (38) move the selection one
    ''' step from CheckSelItem's index, stopping at either end; InitSelect is held during the change
    ''' so it does not start a search.
    ''' </summary>
    Private Sub txtRef_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtRef.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        Dim iStart As Integer

        If lvwRef.Visible = False Then
            Dim e As New System.EventArgs
            txtRef_Click(eventSender, e)
        End If

        Select Case KeyCode
            Case 40
                iStart = CheckSelItem()
                If iStart = -1 Or iStart = (lvwRef.Items.Count - 1) Then Exit Sub
                InitSelect = True
                lvwRef.Items(iStart + 1).Selected = True
                InitSelect = False
                lvwRef.Items(iStart + 1).EnsureVisible()
            Case 38
                iStart = CheckSelItem()
                If iStart = -1 Or iStart = 0 Then Exit Sub
                InitSelect = True
                lvwRef.Items(iStart - 1).Selected = True
                InitSelect = False
                lvwRef.Items(iStart - 1).EnsureVisible()
        End Select
    End Sub

    ''' <summary>
    ''' Wildcard search over component names for mode 1. A name passes when it equals st, or starts
    ''' with st (case-insensitive) and either KeyAscii is 186 or 106, which allow any ending, or all
    ''' remaining characters are digits. With st "R", a trailing "%" accepts R12 but not R1A, while
    ''' "*" also accepts R1A. Matches are added as in SearchCompRefName and zoomed together; a
    ''' non-empty stsv is put back in txtRef so the wildcard text stays visible.
    ''' </summary>
    Private Sub Wild_Set(ByVal KeyAscii As Short, ByRef st As String, ByRef stsv As String)
        Dim the As Short
        Dim i As Integer

        Dim name1 As String
        Dim Xmax As Double = 9999.0#
        Dim Ymax As Double = 9999.0#
        Dim Xmin As Double = -9999.0#
        Dim Ymin As Double = -9999.0#

        the = 0

        For i = 270 To 271
            If TF_IX(i).flg <> 0 Then
                Dim BT As String
                If i = 270 Then BT = "T" Else BT = "B"
                Dim j, k As Integer
                Dim b_nm As Integer
                Dim buf As String
                Dim br As Integer
                For j = TF_IX(i).SP To TF_IX(i).EP - 1
xyzzy3:
                    TFDT = TF_DT(j)
                    If TFDT.flg = 0 Or TFDT.typ <> 17 Then
                    ElseIf TFDT.IID = 9 Then
                        j = TFDT.R(0)
                        GoTo xyzzy3
                    Else
                        k = TFDT.R(7)
                        name1 = ""
                        For b_nm = 0 To 51
                            If BF_IX(k).B_NM(b_nm) = 0 Then
                                Exit For
                            End If
                            name1 = name1 & Chr((BF_IX(k).B_NM(b_nm)))
                        Next b_nm

                        If name1 = st Then
                        ElseIf InStr(name1, st, CompareMethod.Text) <> 1 Then
                            GoTo xyzzy4
                        ElseIf KeyAscii = 186 Or KeyAscii = 106 Then
                        Else
                            For b_nm = Len(st) + 1 To Len(name1)
                                If Mid(name1, b_nm, 1) < "0" Or Mid(name1, b_nm, 1) > "9" Then
                                    GoTo xyzzy4
                                End If
                            Next b_nm
                        End If
                        ' The stored name is the record's reference text, not the component name
                        ' that was matched.
                        GETFIELD_TFDT(TFDT, WW1(0))
                        buf = ""
                        For br = 0 To 31
                            If WW1(0).c(br) = 0 Then Exit For
                            buf = buf & Chr((WW1(0).c(br)))
                        Next br
                        ReDim_UTILITY.DoReDim(True, Refdt, Refct)
                        Refdt(Refct).dt = buf
                        Refdt(Refct).df = True
                        k = j
                        Call SetSquare(k, BT, Refdt(Refct).X, Refdt(Refct).Y)

                        For b_nm = 0 To 3
                            If Xmax > Refdt(Refct).X(b_nm) Then Xmax = Refdt(Refct).X(b_nm)
                            If Ymax > Refdt(Refct).Y(b_nm) Then Ymax = Refdt(Refct).Y(b_nm)
                            If Xmin < Refdt(Refct).X(b_nm) Then Xmin = Refdt(Refct).X(b_nm)
                            If Ymin < Refdt(Refct).Y(b_nm) Then Ymin = Refdt(Refct).Y(b_nm)
                        Next b_nm
                        the = 1
                        For br = 0 To Refct - 1
                            If buf = Refdt(br).dt Then
                                GoTo xyzzy4
                            End If
                        Next br
                        Refct = Refct + 1

                    End If
xyzzy4:
                Next j
            End If

        Next i

        ' Only when something matched is the view zoomed and the list collapsed and reloaded.
        If the Then
            Me.ZOOMXY(Xmax - 5, Ymax - 5, Xmin + 5, Ymin + 5)
            Call RefDataSet()
            lvwRef.Visible = False
            lvwRef.Height = 0
            SetHeight()
            cmdClose.Focus()
        End If

        If stsv <> "" Then
            txtRef.Text = stsv
            KeyAscii = 0
        End If

    End Sub

    ''' <summary>
    ''' Key handling for mode 1; KeyAscii receives a KeyUp key code. Backspace and 16 do nothing,
    ''' and other codes below 35 except Enter are ignored. On Enter, a text longer than one
    ''' character that ends in "%" or "*" runs Wild_Set on the text without it, passing 106 for "*"
    ''' or the character's code otherwise, and the saved full text is restored afterwards. Unless
    ''' the remaining text is empty, the selected or exactly matching item is then searched with
    ''' SearchCompRefName.
    ''' </summary>
    Private Sub SearchTextCompName(ByVal KeyAscii As Short)
        Dim sav As String
        Dim index As Integer
        Dim sltItem As ListViewItem
        Dim buff As String
        Dim bufftxt As String

        If KeyAscii = System.Windows.Forms.Keys.Back Or KeyAscii = 16 Then
        ElseIf KeyAscii <> 13 And KeyAscii < 35 Then
            KeyAscii = 0
        ElseIf KeyAscii = 13 Then
            KeyAscii = 0
            bufftxt = txtRef.Text
            If bufftxt = "" Then
                Exit Sub
            End If
            If Len(bufftxt) <> 1 And (Strings.Right(bufftxt, 1) = "%" Or Strings.Right(bufftxt, 1) = "*") Then
                sav = txtRef.Text
                If Strings.Right(bufftxt, 1) = "*" Then KeyAscii = 106 Else KeyAscii = Asc(Strings.Right(bufftxt, 1))
                bufftxt = Strings.Left(bufftxt, Len(bufftxt) - 1)
                Call Wild_Set(KeyAscii, bufftxt, sav)
            End If
            If bufftxt = "" Or bufftxt = "%" Or bufftxt = "*" Then
                Exit Sub
            End If

            index = CheckSelItem()
            If index = -1 Then Exit Sub
            sltItem = lvwRef.Items(index)

            SearchCompRefName(sltItem.Text)
        ElseIf KeyAscii = 53 Or KeyAscii = 186 Or KeyAscii = 106 Then
            buff = txtRef.Text
            If Strings.Right(buff, 1) = "%" Or Strings.Right(buff, 1) = "*" Then
                buff = Strings.Left(buff, Len(buff) - 1)
                If buff = "" Then
                    Exit Sub
                End If
                sav = ""
                Call Wild_Set(KeyAscii, buff, sav)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Like Wild_Set, but matches on the reference text itself and serves modes 0 and 3. In mode 3
    ''' it first clears any shown conduction, sets RP_TBL_CNT to -1 and drops earlier highlights.
    ''' Afterwards txtRef shows st plus "*" for codes 186 and 106 or plus "%" otherwise, and a
    ''' resource message box reports when nothing matched.
    ''' </summary>
    Private Sub Wild_SetR(ByVal KeyAscii As Short, ByRef st As String)
        Dim lenst As Integer
        Dim i As Integer
        Dim the As Short
        Dim name1 As String
        Dim Xmax As Double = 9999.0#
        Dim Ymax As Double = 9999.0#
        Dim Xmin As Double = -9999.0#
        Dim Ymin As Double = -9999.0#

        lenst = Len(st)
        the = 0
        If MenuID = 3 Then
            If ConCt > 0 Then DisConduction(0, -1)
            RP_TBL_CNT = -1
            Refct = 0
        End If

        For i = 270 To 271
            If TF_IX(i).flg <> 0 Then
                Dim BT As String
                If i = 270 Then BT = "T" Else BT = "B"
                Dim j, k As Integer
                Dim b_nm As Integer
                Dim br As Integer
                For j = TF_IX(i).SP To TF_IX(i).EP - 1
xyzzy6:
                    TFDT = TF_DT(j)
                    If TFDT.flg = 0 Or TFDT.typ <> 17 Then
                    ElseIf TFDT.IID = 9 Then
                        j = TFDT.R(0)
                        GoTo xyzzy6
                    Else
                        GETFIELD_TFDT(TFDT, WW1(0))
                        name1 = ""
                        For b_nm = 0 To 31
                            If WW1(0).c(b_nm) = 0 Then
                                Exit For
                            End If
                            name1 = name1 & Chr((WW1(0).c(b_nm)))
                        Next b_nm

                        ' InStr returning 1 means st occurs at the very start of the name; names
                        ' where it occurs later are skipped.
                        If InStr(name1, st, CompareMethod.Text) = 1 Then
                            If name1 = st Then
                            ElseIf KeyAscii = 186 Or KeyAscii = 106 Then
                            Else
                                For b_nm = lenst + 1 To Len(name1)
                                    If Mid(name1, b_nm, 1) < "0" Or Mid(name1, b_nm, 1) > "9" Then
                                        GoTo xyzzy7
                                    End If
                                Next b_nm
                            End If
                            ReDim_UTILITY.DoReDim(True, Refdt, Refct)
                            Refdt(Refct).dt = name1
                            Refdt(Refct).df = True
                            k = j
                            Call SetSquare(k, BT, Refdt(Refct).X, Refdt(Refct).Y)

                            For b_nm = 0 To 3
                                If Xmax > Refdt(Refct).X(b_nm) Then Xmax = Refdt(Refct).X(b_nm)
                                If Ymax > Refdt(Refct).Y(b_nm) Then Ymax = Refdt(Refct).Y(b_nm)
                                If Xmin < Refdt(Refct).X(b_nm) Then Xmin = Refdt(Refct).X(b_nm)
                                If Ymin < Refdt(Refct).Y(b_nm) Then Ymin = Refdt(Refct).Y(b_nm)
                            Next b_nm
                            the = 1
                            For br = 0 To Refct - 1
                                If name1 = Refdt(br).dt Then the = 1 : GoTo xyzzy7
                            Next br
                            Refct = Refct + 1

                        End If
                    End If
xyzzy7:
                Next j
            End If

        Next i

        If KeyAscii = 186 Or KeyAscii = 106 Then
            txtRef.Text = st & "*"
        Else
            txtRef.Text = st & "%"
        End If
        KeyAscii = 0

        If the = 0 Then
            MsgBox(UpgradeUtility.ResourcesGetString(4751), MsgBoxStyle.OkOnly, UpgradeUtility.ResourcesGetString(1562))
        Else
            Me.ZOOMXY(Xmax - 5, Ymax - 5, Xmin + 5, Ymin + 5)
            Call RefDataSet()
            lvwRef.Visible = False
            lvwRef.Height = 0
            SetHeight()
            cmdClose.Focus()
        End If

    End Sub

    ''' <summary>
    ''' Key handling for modes 0 and 3. Enter or Space with a trailing wildcard writes the stripped
    ''' text to txtRef and runs Wild_SetR; then, if text remains, the selected or exactly matching
    ''' item's image key goes to SearchCompName and txtRef shows that item's text. Codes 53, 106 and
    ''' 186 run Wild_SetR immediately when the text ends in a wildcard.
    ''' </summary>
    Private Sub SearchTextCompRefName(ByVal KeyAscii As Short)
        Dim index As Integer
        Dim sltItem As ListViewItem
        Dim buff As String
        Dim bufftxt As String

        Select Case KeyAscii
            Case 13, 32
                bufftxt = txtRef.Text
                If Len(bufftxt) <> 1 And (Strings.Right(bufftxt, 1) = "%" Or Strings.Right(bufftxt, 1) = "*") Then
                    If Strings.Right(bufftxt, 1) = "*" Then KeyAscii = 106 Else KeyAscii = Asc(Strings.Right(bufftxt, 1))
                    bufftxt = Strings.Left(bufftxt, Len(bufftxt) - 1)
                    txtRef.Text = bufftxt
                    Call Wild_SetR(KeyAscii, bufftxt)
                End If
                If bufftxt = "" Or bufftxt = "%" Or bufftxt = "*" Then
                    Exit Sub
                End If

                index = CheckSelItem()
                If index = -1 Then Exit Sub
                sltItem = lvwRef.Items(index)

                SearchCompName(sltItem.ImageKey)

                txtRef.Text = sltItem.Text
                KeyAscii = 0
            Case 53, 106, 186
                buff = txtRef.Text
                If Strings.Right(buff, 1) = "%" Or Strings.Right(buff, 1) = "*" Then
                    buff = Strings.Left(buff, Len(buff) - 1)
                    If buff = "" Then
                        Exit Sub
                    End If
                    Call Wild_SetR(KeyAscii, buff)
                End If
        End Select

    End Sub

    ''' <summary>
    ''' Main typing handler. Arrow keys (37 to 40) are left to txtRef_KeyDown. For other keys except
    ''' Enter and Space it reloads the full list when text was deleted, lets pending events run,
    ''' filters with ProcKey and remembers the text. Unless ProcKey already caused a search through
    ''' InhKey, it opens the list if needed and passes the key to the mode's search, with Enter on
    ''' empty text just closing the list. KeyCode 0 marks the event handled.
    ''' </summary>
    Private Sub txtRef_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtRef.KeyUp
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000

        Select Case KeyCode
            Case 37, 38, 39, 40
                Exit Sub
            Case Else
                Dim lenf As Short
                If KeyCode <> 13 And KeyCode <> 32 Then
                    lenf = Len(txtRef.Text)
                    If lenf < Len(Reftxt) Then
                        Call RefDataSet()
                    End If
                    Application.DoEvents()
                    Call ProcKey()
                    Reftxt = txtRef.Text
                End If

                If Me.InhKey = True Then
                    KeyCode = 0
                Else
                    If VFlg = 0 Then txtRef_Click(txtRef, New System.EventArgs())

                    If KeyCode = 13 And txtRef.Text = "" Then
                        KeyCode = 0
                        lvwRef.Visible = False
                        lvwRef.Height = 0
                        SetHeight()
                        cmdClose.Focus()
                    Else
                        Dim mystart As Integer
                        mystart = Me.Refct
                        Select Case MenuID
                            Case 3, 0
                                Call SearchTextCompRefName(KeyCode)
                            Case 1
                                SearchTextCompName(KeyCode)
                            Case Else
                                Select Case KeyCode
                                    Case 13, 32
                                        ' Pin mode searches with Reftxt, the text saved after the
                                        ' last key that was not Enter or Space.
                                        Call SearchPinName(Reftxt)
                                        KeyCode = 0
                                End Select
                        End Select
                        'blink start
                        Call StartBlinkSquare(mystart)
                    End If
                End If
        End Select
        If KeyCode = 0 Then eventArgs.Handled = True
    End Sub

    ''' <summary>
    ''' Builds the outline for record id: the BF_IX(R(7)) box for side "T" (index 0) or else index
    ''' 1, padded by 0.5, with corners ordered 0 to 3 and the centre in slot 4, then rotated by R(2)
    ''' radians and moved to the record origin (R(0), R(1)). Example: box (-1,-1)-(1,1), angle 0,
    ''' origin (100, 50) gives corners from (98.5, 48.5) to (101.5, 51.5) and centre (100, 50).
    ''' </summary>
    Private Sub SetSquare(ByVal id As Integer, ByRef tb As String, ByRef X() As Double, ByRef Y() As Double)
        Dim cs, sn As Double
        Dim i As Integer
        Dim buf As Short

        If tb = "T" Then
            buf = 0
        Else
            buf = 1
        End If

        TFDT = TF_DT(id)
        i = TFDT.R(7)
        X(0) = BF_IX(i).x1(buf) - 0.5 : Y(0) = BF_IX(i).y1(buf) - 0.5
        X(2) = BF_IX(i).x2(buf) + 0.5 : Y(2) = BF_IX(i).y2(buf) + 0.5
        X(1) = X(0) : Y(1) = Y(2)
        X(3) = X(2) : Y(3) = Y(0)
        X(4) = (X(0) + X(2)) / 2 : Y(4) = (Y(0) + Y(2)) / 2
        ' Each point (x, y) becomes origin + (x cos - y sin, x sin + y cos); i is reused here as
        ' the point counter after serving as the BF_IX index.
        cs = Math.Cos(TFDT.R(2)) : sn = Math.Sin(TFDT.R(2))
        For i = 0 To 4
            Dim X1, Y1 As Double
            X1 = TFDT.R(0) + X(i) * cs - Y(i) * sn
            Y1 = TFDT.R(1) + X(i) * sn + Y(i) * cs
            X(i) = X1
            Y(i) = Y1
        Next i
    End Sub
    ''' <summary>
    ''' Halves BAI and recentres ViewPoint on (X, Y), converted to Single, holding f_inhibit True
    ''' only while ZOOM_out_prc runs.
    ''' </summary>
    Private Sub ScrollRef(ByRef X As Double, ByRef Y As Double)
        BAI = BAI * 0.5
        ViewPoint = New System.Drawing.PointF(CSng(X), CSng(Y))

        f_inhibit = True
        Call ZOOM_out_prc()
        f_inhibit = False

    End Sub
    ''' <summary>
    ''' Shows the net at record id's origin. The layer number comes from the first TF_IX entry
    ''' 1..255 whose L_ZOK is 2 for records on layer 270 or 12 otherwise, falling back to
    ''' ACT_SOU_NO. CppDrcPckAll returns a result count; DRCPCK_GET fills rctb, which is then copied
    ''' into RP_TBL, and RP_TBL_CNT is the count minus one, so -1 means none. work_dw.P1Update stays
    ''' off for the whole update.
    ''' </summary>
    Private Sub set_NET_VWIE(ByVal id As Integer)
        Dim BX As Double
        Dim BY As Double
        Dim sno As Short
        Dim lcode As Short
        Dim i As Integer

        BX = TF_DT(id).R(0)
        BY = TF_DT(id).R(1)

        work_dw.P1Update = False

        If ConCt > 0 Then DisConduction(0, -1)
        Application.DoEvents()

        sno = ACT_SOU_NO
        If TF_DT(id).L = 270 Then
            lcode = 2
        Else
            lcode = 12
        End If
        For i = 1 To 255
            If TF_IX(i).L_ZOK = lcode Then
                sno = TF_IX(i).LNO
                Exit For
            End If
        Next i

        ReDim_UTILITY.DoReDim(rctb, 0, False)
        crctb = DataSetLibrary.DataSet.Instance().CppFacade.CppDrcPckAll(sno, 1, BX, BY)
        If crctb <> 0 Then
            ReDim_UTILITY.DoReDim(rctb, crctb - 1, False)
            DRCPCK_GET(rctb(0))
        End If
        RP_TBL_CNT = crctb - 1
        If RP_TBL_CNT >= 0 Then
            ReDim_UTILITY.DoReDim(RP_TBL, CInt(RP_TBL_CNT), False)
            For i = 0 To RP_TBL_CNT
                RP_TBL(i).FromRecTbl(rctb(i))
            Next i
            ' Display and StrConduction run only when ChkConduction returns False; lcode is reused
            ' to pass 1 to DispBranch.
            If ChkConduction() = False Then
                DRAG_FF_SW = 1
                Call CDISP_BLOCK(1, RP_TBL_CNT + 1, 0, 0, 0)
                Call NET_VWIE_SET(BX, BY, RP_TBL_CNT)
                lcode = 1
                Call DispBranch(lcode)
                ConCt = 0
                Call StrConduction()
            End If
        End If

        work_dw.P1Update = True

    End Sub
    ''' <summary>
    ''' Fits the form height to the lower bottom edge of the list or the close button, plus 8,
    ''' keeping the non-client height: with Height 300, client height 270 and a bottom edge at 200
    ''' the form becomes 30 + 200 + 8 = 238.
    ''' </summary>
    Private Sub SetHeight()
        Dim ypos As Short
        Dim bpos As Short

        ypos = lvwRef.Top + lvwRef.Height
        bpos = cmdClose.Top + cmdClose.Height
        If ypos < bpos Then ypos = bpos
        Me.Height = Me.Height - Me.ClientRectangle.Height + ypos + 8
    End Sub

    ''' <summary>
    ''' Sizes the list at 17 per item, at least 3 items, capped at VHgt: 2 items give 51, 10 items
    ''' give 170, or VHgt if that is smaller.
    ''' </summary>
    Private Sub SetRefHeight()
        Dim ct As Integer
        ct = lvwRef.Items.Count
        If ct < 3 Then ct = 3
        ct = ct * 17
        If ct < VHgt Then
            lvwRef.Height = ct
        Else
            lvwRef.Height = VHgt
        End If


    End Sub

    ''' <summary>
    ''' Returns the first selected item's index, otherwise the first item whose text equals txtRef
    ''' exactly, otherwise -1.
    ''' </summary>
    Private Function CheckSelItem() As Integer

        Dim i As Integer

        For i = 0 To lvwRef.Items.Count - 1
            If lvwRef.Items(i).Selected = True Then
                CheckSelItem = i
                Exit Function
            End If
        Next i

        For i = 0 To lvwRef.Items.Count - 1
            If lvwRef.Items(i).Text = txtRef.Text Then
                CheckSelItem = i
                Exit Function
            End If
        Next i

        CheckSelItem = -1
    End Function


    ''' <summary>
    ''' Filters the list as the user types, with errors ignored. Text ending in "%" or "*" is left
    ''' to the wildcard handlers. When no item starts with the text, the last typed character is
    ''' removed and the caret moved to the end, so only prefixes of listed names can be typed.
    ''' Otherwise the current items are saved, ListViewFIWT is applied with the sort order toggled
    ''' around it so it ends as it began, and an empty result restores the saved items and also
    ''' drops the last character.
    ''' </summary>
    Private Sub ProcKey()
        Dim i As Short
        Dim fitem As ListViewItem
        Dim buff As New ListView
        Dim things As List(Of ListViewItem)

        On Error Resume Next
        Dim myTxt As String
        myTxt = Trim(txtRef.Text)
        If Strings.Right(myTxt, 1) = "%" Or Strings.Right(myTxt, 1) = "*" Then
            Exit Sub
        End If

        InitSelect = True
        fitem = lvwRef.FindItemWithText(myTxt, False, 0, True)
        If fitem Is Nothing Then
            InitSelect = False
            If Len(myTxt) > 0 Then
                txtRef.Text = Strings.Left(myTxt, Len(myTxt) - 1)
            End If
            txtRef.SelectionStart = Len(txtRef.Text)
            Exit Sub
        End If
        things = New List(Of ListViewItem)
        For i = 0 To lvwRef.Items.Count - 1
            things.Add(lvwRef.Items(i))
        Next i

        If lvwRef.Sorting = System.Windows.Forms.SortOrder.Ascending Then
            lvwRef.Sorting = System.Windows.Forms.SortOrder.Descending
        Else
            lvwRef.Sorting = System.Windows.Forms.SortOrder.Ascending
        End If

        fitem = lvwRef.FindItemWithText(myTxt, False, 0, True)
        If fitem Is Nothing Then
            If Len(myTxt) > 0 Then
                txtRef.Text = Strings.Left(myTxt, Len(myTxt) - 1)
            End If
            txtRef.SelectionStart = Len(txtRef.Text)
        Else
            ControlUtility.ListViewFIWT(lvwRef, myTxt)
            If lvwRef.Items.Count = 0 Then
                fitem = Nothing
                lvwRef.Items.AddRange(things.ToArray)
                If Len(myTxt) > 0 Then
                    txtRef.Text = Strings.Left(myTxt, Len(myTxt) - 1)
                End If
                txtRef.SelectionStart = Len(txtRef.Text)
            End If
        End If
        If lvwRef.Sorting = System.Windows.Forms.SortOrder.Ascending Then
            lvwRef.Sorting = System.Windows.Forms.SortOrder.Descending
        Else
            lvwRef.Sorting = System.Windows.Forms.SortOrder.Ascending
        End If
        If fitem Is Nothing Then
            InitSelect = False
            Exit Sub
        End If
        lvwRef.Items(0).EnsureVisible()
        ' In modes 0 and 1 a single remaining item is selected outside InitSelect, so the
        ' selection handler runs the search; InhKey stops txtRef_KeyUp from searching again.
        If lvwRef.Items.Count = 1 And (MenuID = 0 Or MenuID = 1) Then
            InhKey = True
            InitSelect = False
            lvwRef.Items(0).Selected = True
            Exit Sub
        End If


        ' Otherwise the first item is selected if nothing is, without starting a search, and the
        ' list and form are resized.
        If lvwRef.SelectedItems.Count = 0 Then
            lvwRef.Items(0).Selected = True
        End If
        InitSelect = False
        SetRefHeight()
        SetHeight()

    End Sub
    ''' <summary>
    ''' Loads captions from resources with errors ignored; txtRef's tooltip shows a resource text
    ''' followed by the sample patterns "R%" and "VC*" only when BRD_PRT is 0.
    ''' </summary>
    Private Sub frmRef_InitString()
        On Error Resume Next

        Me.Text = UpgradeUtility.ResourcesGetString(6477)
        Me.lvwRef.Columns(0).Text = UpgradeUtility.ResourcesGetString(6567)
        Me.cmdClose.Text = UpgradeUtility.ResourcesGetString(6511)
        Me.cmdErase.Text = UpgradeUtility.ResourcesGetString(5761)
        Me.ToolTip1.SetToolTip(cmdErase, (UpgradeUtility.ResourcesGetString(5761)))

        If BRD_PRT <> 0 Then
            ToolTip1.SetToolTip(txtRef, "")
        Else
            ToolTip1.SetToolTip(txtRef, (UpgradeUtility.ResourcesGetString(7837)) & " R%  VC*")
        End If

    End Sub

    ''' <summary>
    ''' Alternates each tick between removing the "BLINK_R" lines and drawing them with Ref_Brink,
    ''' called a second time with work_dw.ZOOM when ZOOMSW is not zero, then refreshes and flips
    ''' B_sw.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick

        If B_sw = True Then
            work_dw.Disp.AfterDraw.DelItem("BLINK_R")
        Else
            Ref_Brink(work_dw)
            If ZOOMSW <> 0 Then Ref_Brink(work_dw.ZOOM)
        End If
        work_dw.RefreshPicture(0, True)
        B_sw = Not B_sw

    End Sub

    ''' <summary>
    ''' Adds four lines per live Refdt entry to the "BLINK_R" group of work_dw, joining corners
    ''' 0-1-2-3-0; it stops early if Refct exceeds the array's length.
    ''' </summary>
    Private Sub Ref_Brink(ByRef myForm As Common.HasTfdataGraphics)
        Dim pxsx(3) As Single

        Dim sf, i As Integer
        sf = (Refct - 1)
        For i = 0 To sf
            If i > Refdt.Count - 1 Then
                Exit Sub
            End If
            work_dw.Disp.AfterDraw.AddLine("BLINK_R", Refdt(i).X(0), Refdt(i).Y(0), Refdt(i).X(1), Refdt(i).Y(1), 65535, 6)
            work_dw.Disp.AfterDraw.AddLine("BLINK_R", Refdt(i).X(1), Refdt(i).Y(1), Refdt(i).X(2), Refdt(i).Y(2), 65535, 6)
            work_dw.Disp.AfterDraw.AddLine("BLINK_R", Refdt(i).X(2), Refdt(i).Y(2), Refdt(i).X(3), Refdt(i).Y(3), 65535, 6)
            work_dw.Disp.AfterDraw.AddLine("BLINK_R", Refdt(i).X(3), Refdt(i).Y(3), Refdt(i).X(0), Refdt(i).Y(0), 65535, 6)
        Next i


    End Sub
End Class
