' Turns the loaded board data into three kinds of output: net connection lines written as DXF, a
' text report of pattern areas, and the DRC area rectangles, either drawn on screen or converted
' to edge lists. The report lines are collected in the shared txtBuf/txtLine buffer by SetText,
' then written out and opened by PrintList. DispDRCSqr and SetAreaImply turn each rectangle into
' four corners the same way, using two stored corners, an angle and RotatePoint.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Module mdlPTN_Input

    ''' <summary>
    ''' Set to NR*4 after DispDRCSqr draws and to 0 when it only clears, so it counts every entry
    ''' passed in, including those with fg not equal to 1.
    ''' </summary>
    Private cq As Integer

    Public Sub DXFNet(ByVal md As Integer) ' False=全てのネットを表示  True=個別のネットを表示

        Dim i As Long
        Dim j As Long
        ' The upper bound is NETS(0).X, so the buffer has NETS(0).X+1 entries, which the native
        ' call fills starting at buf(0).
        Dim buf(DataSetLibrary.FilePackage.BoadFileModule.NETS(0).X) As Common.RatsNest_MODULE.RatsNest

        ' Only md=1 passes 0 as the sixth argument; any other value passes 1.
        If md = 1 Then
            j = DataSetLibrary.DataSet.Instance().CppFacade.CppNetRatGet(DataSetLibrary.FilePackage.FileLyoutModule.ncol, DataSetLibrary.FilePackage.FileLyoutModule.cncol, buf(0), 1, 0, 0, DataSetLibrary.FilePackage.FileLyoutModule.NET_PREC, sgnl)
        Else
            j = DataSetLibrary.DataSet.Instance().CppFacade.CppNetRatGet(DataSetLibrary.FilePackage.FileLyoutModule.ncol, DataSetLibrary.FilePackage.FileLyoutModule.cncol, buf(0), 1, 0, 1, DataSetLibrary.FilePackage.FileLyoutModule.NET_PREC, sgnl)
        End If
        ' A returned count of zero means there are no entries to write.
        If j = 0 Then
            Exit Sub
        End If
        For i = 0 To j - 1
            ' Of the j entries returned, only those flagged fg=1 are written as DXF lines.
            If buf(i).fg = 1 Then
                Common.Declare_Nclstd.DXF_line(buf(i).X1, buf(i).Y1, buf(i).X2, buf(i).Y2)
            End If
        Next i
    End Sub

    ''' <summary>
    ''' Writes every line collected so far in txtBuf to a file named s under PUT_DIR, then opens
    ''' that file.
    ''' </summary>
    Private Sub PrintList(ByVal s As String)
        Dim fnam As String

        fnam = Common.PathUtility.PUT_DIR & s
        Common.FileUtility.ReportWriter(fnam, txtBuf)
        Common.ShellUtility.Wpad(fnam)
    End Sub
    ''' <summary>
    ''' txtLine is the next free slot, so after it is reset to 0 the next call shrinks txtBuf to one
    ''' element and discards the previous report.
    ''' </summary>
    Private Sub SetText(ByVal s As String)

        ReDim Preserve txtBuf(txtLine)
        txtBuf(txtLine) = s
        txtLine = txtLine + 1
    End Sub
    Public Function SetDate() As String
        Dim s As String

        ' Used as the timestamp in the report header.
        s = VB.Format(VB.DateAndTime.Today, "Long Date") & "    " & VB.DateAndTime.TimeString
        SetDate = s
    End Function

    Public Sub CalcPatArea(ByVal res As Single, ByVal PNo As Integer, ByVal ono As Integer)

        Dim rtn As Long
        Dim Ar(64) As Double
        Dim Sig As String
        Dim Ntc As String
        Dim s As String
        Dim m As Double
        Dim i As Double, j As Integer
        Dim arc As Common.DspArc

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        ' Cpp関数使用

        rtn = DataSetLibrary.DataSet.Instance().CppFacade.CppDrcCalPat(Ar, res, PNo, ono, m)
        ' The wait cursor covers only the native area calculation.
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Arrow


        ' Starts a new report, so lines from any earlier report are dropped by the next SetText.
        txtLine = 0
        Call SetText("<<< " & Common.UpgradeUtility.ResourcesGetString(8769) & " >>>" & Space(3) & SetDate())
        Call SetText("")
        Call SetText(Common.UpgradeUtility.ResourcesGetString(2366) & DataSetLibrary.FilePackage.FileLyoutModule.B_FILE_NAME)
        Call SetText("")

        ' m is the reference area returned with Ar and is the divisor for the percentages; a zero
        ' m is shown as "?" here and in every row.
        If m <> 0 Then
            Sig = VB.Format(m, "######0.0###")
        Else
            Sig = "?"
        End If

        Call SetText(Common.UpgradeUtility.ResourcesGetString(8783) & "(" & Common.UpgradeUtility.ResourcesGetString(8771) & "mm)" & Space(2) & Sig)
        Call SetText("")
        Call SetText(Common.UpgradeUtility.ResourcesGetString(5134) & Space(7) & Common.UpgradeUtility.ResourcesGetString(8769) & "(" & Common.UpgradeUtility.ResourcesGetString(8771) & "mm)" & Space(7) & Common.UpgradeUtility.ResourcesGetString(8784))
        Call SetText(StrDup(44, "-"))

        ' i is the running total; it adds the value of each formatted string, so the total matches
        ' the printed rows. For example, 1.23456 prints as "1.2346" and adds 1.2346.
        i = 0
        With DataSetLibrary.FilePackage.BoadFileModule.PL_TBL(0)
            For j = 1 To .PNo - 1
                ' Row j reads Ar(j-1) and is labelled Pj; a negative area skips the row without
                ' leaving a gap.
                If Ar(j - 1) >= 0 Then
                    Sig = VB.Format(Ar(j - 1), "######0.0000")
                    i = i + VB.Val(Sig)
                    If m <> 0 Then
                        Ntc = VB.Format(Ar(j - 1) / m * 100, "##0.0")
                    Else
                        Ntc = "?"
                    End If
                    s = CStr(j)
                    ' The label and area fill 24 columns and the percentage is right-aligned in
                    ' 18. For example, j=3 with area 12.5 gives "12.5000", 23-1-7=15 spaces, and
                    ' with m=50 the percentage is "25.0".
                    Call SetText("P" & s & Space(23 - VB.Len(s) - VB.Len(Sig)) & Sig _
                                & Space(18 - VB.Len(Ntc)) & Ntc & "%")
                End If
            Next j
        End With

        Call SetText(StrDup(44, "-"))
        Sig = VB.Format(i, "######0.0000")
        Call SetText(Common.UpgradeUtility.ResourcesGetString(8772) & Space(20 - VB.Len(Sig)) & Sig)

        Call PrintList(Common.UpgradeUtility.ResourcesGetString(8769))

        ' After the report is written, the same calculation is drawn in green, clipped to the
        ' current view extents.
        arc.xmin = DataSetLibrary.FilePackage.FileLyoutModule.MX1
        arc.ymin = DataSetLibrary.FilePackage.FileLyoutModule.MY1
        arc.xmax = DataSetLibrary.FilePackage.FileLyoutModule.MX2
        arc.ymax = DataSetLibrary.FilePackage.FileLyoutModule.MY2
        arc.XC = work_Module.POL_XC
        arc.YC = work_Module.POL_YC
        arc.dot1 = work_Module.DOT1_SIZE
        arc.disp_width = 2
        arc.draw_mode = MAPCOLOR
        arc.wdt = -1
        arc.act_layer = 0
        arc.col = RGB(0, 255, 0)
        rtn = DataSetLibrary.DataSet.Instance().CppFacade.CppDrcCalDsp(0, arc)
        RefreshPictureW()
    End Sub


    ''' <summary>
    ''' Rotates (Fx,Fy) in place about (cx,cy) by the angle whose cosine is ca and sine is SA. For
    ''' example, centre (0,0), point (1,0), ca=0, SA=1 gives (0,1).
    ''' </summary>
    Public Sub RotatePoint(ByVal cx As Double, ByVal cy As Double, ByRef Fx As Double, ByRef Fy As Double, ByVal ca As Double, ByVal SA As Double)
        Dim W1, W2 As Double
        W1 = Fx - cx
        W2 = Fy - cy
        Fx = cx + W1 * ca - W2 * SA
        Fy = cy + W1 * SA + W2 * ca
    End Sub


    Public Sub DispDRCSqr(ByVal ar() As Common.Structures_MODULE.AreaDRC, ByVal NR As Integer, ByVal vis As Boolean)

        Dim Ra As Double
        Dim ca As Double
        Dim SA As Double
        Dim X(1) As Double
        Dim Y(1) As Double
        Dim i As Integer
        Dim j As Integer
        Dim X2(3) As Double
        Dim Y2(3) As Double

        ' Any error moves on to the next statement, so a bad entry does not stop the remaining
        ' drawing.
        On Error GoTo ERR_DRC_DISP
        '既に表示されているものを消す
        work_dw.Disp.AfterDraw.DelItem("DRCSqr")

        ' The old "DRCSqr" lines are always removed first; vis=False stops here, leaving the
        ' display cleared.
        If Not vis Then
            cq = 0
            Exit Sub '既に表示片付け終了!
        End If

        '以下から新規表示

        For i = 0 To NR - 1

            If ar(i).fg = 1 Then
                X2(0) = ar(i).pt(0).X
                Y2(0) = ar(i).pt(0).Y
                X2(2) = ar(i).pt(1).X
                Y2(2) = ar(i).pt(1).Y

                ' pt(0) and pt(1) are opposite corners of a rectangle turned by Ang degrees.
                ' Rotating pt(1) back by -Ang about pt(0) aligns it with the axes. For example,
                ' Ang=90, pt(0)=(0,0) and pt(1)=(-2,3) gives (3,2).
                Ra = -ar(i).Ang * PI / 180
                ca = Math.Cos(Ra)
                SA = Math.Sin(Ra)
                Call RotatePoint(X2(0), Y2(0), X2(2), Y2(2), ca, SA)

                ' The two missing corners complete the rectangle going round its outline, and the
                ' +Ang rotation below turns them back. In the example, (3,2) returns to (-2,3).
                X2(1) = X2(0)
                Y2(1) = Y2(2)
                X2(3) = X2(2)
                Y2(3) = Y2(0)

                'ここで回転させる Ra=+
                Ra = ar(i).Ang * PI / 180
                ca = Math.Cos(Ra)
                SA = Math.Sin(Ra)
                For j = 1 To 3
                    Call RotatePoint(X2(0), Y2(0), X2(j), Y2(j), ca, SA)
                Next j

                With work_dw
                    For j = 0 To 3
                        Dim LinePoint(0 To 1) As PointF
                        LinePoint(0) = New PointF(CSng(X2(j)), CSng(Y2(j)))
                        ' Mod 4 joins corner 3 back to corner 0, closing the outline.
                        LinePoint(1) = New PointF(CSng(X2(((j + 1) Mod 4))), CSng(Y2(((j + 1) Mod 4))))
                        .Disp.AfterDraw.AddLine("DRCSqr", LinePoint(0).X, LinePoint(0).Y, LinePoint(1).X, LinePoint(1).Y, System.Drawing.ColorTranslator.ToOle(System.Drawing.Color.DarkGoldenrod), 1)
                    Next
                End With
            End If
        Next i
        cq = NR * 4
        Exit Sub
ERR_DRC_DISP:
        Resume Next
    End Sub

    ''' <summary>
    ''' Cuts the string at its first semicolon: "12.5;abc" becomes "12.5". A string with no
    ''' semicolon is left unchanged.
    ''' </summary>
    Private Sub GetVal(ByRef ch As String)

        Dim lp As Long
        On Error Resume Next
        lp = InStr(ch, ";")
        If lp Then
            ch = Left(ch, lp - 1)
        End If
    End Sub
    ''' <summary>
    ''' Moves the first comma-separated field into co and leaves the rest in ch: "a,b,c" gives
    ''' co="a" and ch="b,c". With no comma, all of it goes to co and ch becomes empty.
    ''' </summary>
    Private Sub GetComma(ByRef ch As String, ByRef co As String)
        Dim lp As Long
        On Error Resume Next
        lp = InStr(ch, ",")
        If lp Then
            co = Left(ch, lp - 1)
            ch = Right(ch, Len(ch) - lp)
        Else
            co = ch
            ch = ""
        End If
    End Sub


    ''' <summary>
    ''' Builds the same rotated rectangles as DispDRCSqr, but as four edges each, packed into
    ''' ArImply2 for the fg=1 entries only. These go to COM_CheckImply, and the results are then
    ''' spread back into ArImply at the same indices as ArDRC.
    ''' </summary>
    Public Sub SetAreaImply()

        Dim Ra As Double
        Dim ca As Double
        Dim SA As Double
        Dim X(3) As Double
        Dim Y(3) As Double
        Dim j As Integer
        Dim i As Integer
        Dim NAI As Integer ' Valid AreaDRC number
        Dim ArImply2() As Common.AreaImply_MODULE.AreaImply

        ' With no areas, ArImply is left as it was.
        If nArDRC = 0 Then
            Exit Sub
        End If

        ReDim ArImply(nArDRC)
        ReDim_UTILITY.DoReDim(ArImply2, nArDRC, False)

        NAI = 0
        For i = 0 To nArDRC - 1
            If ArDRC(i).fg = 1 Then
                X(0) = ArDRC(i).pt(0).X
                Y(0) = ArDRC(i).pt(0).Y
                X(2) = ArDRC(i).pt(1).X
                Y(2) = ArDRC(i).pt(1).Y

                Ra = -ArDRC(i).Ang * PI / 180
                ca = Math.Cos(Ra)
                SA = Math.Sin(Ra)
                Call RotatePoint(X(0), Y(0), X(2), Y(2), ca, SA)

                X(1) = X(0)
                Y(1) = Y(2)
                X(3) = X(2)
                Y(3) = Y(0)

                'ここで回転させる Ra=+
                Ra = ArDRC(i).Ang * PI / 180
                ca = Math.Cos(Ra)
                SA = Math.Sin(Ra)
                For j = 1 To 3
                    Call RotatePoint(X(0), Y(0), X(j), Y(j), ca, SA)
                Next j

                For j = 0 To 3
                    ' Edge j runs from corner j to corner (j+1) Mod 4, with both A values cleared.
                    ArImply2(NAI).pv_Renamed(j).X1 = X(j)
                    ArImply2(NAI).pv_Renamed(j).X2 = X((j + 1) Mod 4)
                    ArImply2(NAI).pv_Renamed(j).Y1 = Y(j)
                    ArImply2(NAI).pv_Renamed(j).Y2 = Y((j + 1) Mod 4)
                    ArImply2(NAI).pv_Renamed(j).A(0) = 0
                    ArImply2(NAI).pv_Renamed(j).A(1) = 0
                Next j
                ArImply2(NAI).ct = 4
                NAI = NAI + 1
            End If
        Next i

        Call Common.Declare_Nclstd.COM_CheckImply(NAI, ArImply2)

        ' j is reused as the read position in the packed array; both loops go through i in the
        ' same order with the same fg test, so each packed entry returns to its own index.
        j = 0
        For i = 0 To nArDRC - 1
            If ArDRC(i).fg = 1 Then
                ArImply(i) = ArImply2(j)
                j = j + 1
            Else
                ' Inactive areas get pt=-1 and rl=0 in place of edge data.
                ArImply(i).pt = -1
                ArImply(i).rl = 0
            End If
        Next i


    End Sub

End Module
