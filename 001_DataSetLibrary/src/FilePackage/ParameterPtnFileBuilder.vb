' Reads and writes a PTN parameter file: Load rebuilds the tables from the parent's layers,
' apertures and stacks and then reads the file, while Save writes the tables back as keyword
' sections. WD_TBL keeps one row per layer, with the entry count in column 0 and the entries from
' index 1. ChkWDBound, ChkWD_TBL and SumWD_TBL all depend on that layout. ChkWD_TBL decides
' whether PutPtnFile writes one shared DCode list or one list per layer.
Imports Common

Namespace FilePackage
Partial Friend Class ParameterPtnFileBuilder
    Inherits ParameterFileBuilder

    'PTN input
    Public Overrides Function Load(ByRef myFile As PrimitiveFile) As Boolean
        Try
            Dim myPtnFile As ParameterPtnFile = myFile
            InitializePtn(myPtnFile)

            If GetPtnFile(myPtnFile) Then
                ' When the first read succeeds and the licence model number is below 1, Name
                ' becomes System.PTN in the system directory and that second read decides the
                ' result; Name keeps the new value afterwards.
                If DataSet.Instance().License.MODELNO < 1 Then
                    myPtnFile.Name = PathUtility.SYS_DIR & "System.PTN"
                    Return GetPtnFile(myPtnFile)
                Else
                    Return True
                End If
            Else
                Return False
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
            Return False
        End Try

    End Function

    'PTN output
    Public Overrides Function Save(ByRef myFile As PrimitiveFile) As Boolean
        Try
            Dim myptnfile As ParameterPtnFile = myFile

            ' Menu code 173 passes pr = 1, which writes the DCode and stack sections only when
            ' they hold data and fWD_TBL or fST_TBL is set. Every other code passes 0, which
            ' writes them whenever they hold data.
            If DataSet.Instance().MENU_code <> 173 Then
                Return PutPtnFile(myptnfile, 0) 'Boad than MENU_code->PTN.pr=0
            Else
                Return PutPtnFile(myptnfile, 1) 'SPR than MENU_code->SPR.pr=1
            End If
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Every layer row gets the same aperture list from CppAptSort and the stack table comes from
    ''' CppStackSort. Vias, the TP_TBL values and the areas are cleared.
    ''' </summary>
    Private Sub InitializePtn(ByRef myFile As ParameterPtnFile)

        myFile.ReDimWD_TBL(False, myFile.Parent.PLayer.Count - 1, myFile.Parent.Apt.Count())
        Dim wtbl() As Structures_MODULE.Wdttbl = New Structures_MODULE.Wdttbl() {}
        ' wtbl has upper bound Apt.Count so that entries can start at index 1; CppAptSort receives
        ' wtbl(1) and returns how many entries it sorted.
        ReDim wtbl(myFile.Parent.Apt.Count())
        myFile.WD_TBL(0, 0).DCD = DataSet.Instance().CppFacade.CppAptSort(myFile.Parent.Apt, wtbl(1))
        ' E.g. 3 layers and a count of 5 give rows 0 to 2, each with DCD 5 in column 0 and the
        ' same entries in columns 1 to 5.
        For j As Integer = 0 To myFile.Parent.PLayer.Count - 1
            myFile.WD_TBL(j, 0).DCD = myFile.WD_TBL(0, 0).DCD
            For i As Integer = 1 To myFile.WD_TBL(0, 0).DCD
                myFile.WD_TBL(j, i) = wtbl(i)
            Next i
        Next j

        myFile.ReDimSt_tbl(False, myFile.Parent.Stack.Count())
        myFile.nST_TBL = DataSet.Instance().CppFacade.CppStackSort(myFile.Parent.Apt, myFile.Parent.Stack, myFile.st_tbl(0))
        ' A positive count resizes the table to upper bound nST_TBL - 1; with 0 it keeps its first
        ' size and PutPtnFile skips the stack section.
        If myFile.nST_TBL > 0 Then myFile.ReDimSt_tbl(True, myFile.nST_TBL - 1)

        myFile.VI_TBL.Clear()

        ' tptyp is not reset, so the three types keep their earlier values.
        For i As Integer = 0 To 2
            myFile.TP_TBL.flg(i) = 0
            myFile.TP_TBL.tplen(i) = 0.0F
            myFile.TP_TBL.tpwdt(i) = 0.0F
            myFile.TP_TBL.tpmin(i) = 0.0F
        Next i

        myFile.nArDRC = 0
        ReDim_UTILITY.DoReDim(myFile.ArDRC, 0, False)

    End Sub

    'Sort
    Private Sub SumWD_TBL(ByRef myFile As ParameterPtnFile)
        Dim m As Int16

        ' Row 0 is rebuilt by merging rows 1 onward, sorted by width and then by DCode. An entry
        ' is dropped when row 0 already holds one of equal width (within 0.001) and the same
        ' DCode.
        Call ChkWDBound(myFile)

        myFile.WD_TBL(0, 0).DCD = 0
        For j As Int16 = 1 To myFile.Parent.PLayer.Count - 1
            For i As Int16 = 1 To myFile.WD_TBL(j, 0).DCD
                For m = 1 To myFile.WD_TBL(0, 0).DCD
                    ' E.g. a row 0 holding (0.2, 10) and (0.3, 11) takes (0.2, 5) at position 1,
                    ' then (0.25, 7) at position 3.
                    If Math.Abs(myFile.WD_TBL(j, i).wdt - myFile.WD_TBL(0, m).wdt) < 0.001 Then
                        If myFile.WD_TBL(j, i).DCD = myFile.WD_TBL(0, m).DCD Then
                            Exit For
                        ElseIf myFile.WD_TBL(j, i).DCD < myFile.WD_TBL(0, m).DCD Then
                            For k As Int16 = myFile.WD_TBL(0, 0).DCD To m Step -1
                                myFile.WD_TBL(0, k + 1) = myFile.WD_TBL(0, k)
                            Next k
                            myFile.WD_TBL(0, m) = myFile.WD_TBL(j, i)
                            myFile.WD_TBL(0, 0).DCD += 1
                            Exit For
                        Else
                            Continue For
                        End If
                    ElseIf myFile.WD_TBL(j, i).wdt < myFile.WD_TBL(0, m).wdt Then
                        For k As Int16 = myFile.WD_TBL(0, 0).DCD To m Step -1
                            myFile.WD_TBL(0, k + 1) = myFile.WD_TBL(0, k)
                        Next k
                        myFile.WD_TBL(0, m) = myFile.WD_TBL(j, i)
                        myFile.WD_TBL(0, 0).DCD += 1
                        Exit For
                    End If
                Next m
                ' m passes the count only when the scan ended without an insert or a duplicate, so
                ' the entry is appended at count + 1.
                If m > myFile.WD_TBL(0, 0).DCD Then
                    myFile.WD_TBL(0, m) = myFile.WD_TBL(j, i)
                    myFile.WD_TBL(0, 0).DCD = m
                End If
            Next i
        Next j

    End Sub

    ''' <summary>
    ''' Adds rows so that WD_TBL has one per layer, keeping the existing rows and the column bound,
    ''' and returns True only when it grew. E.g. row bound 1 with 4 layers becomes row bound 3, with
    ''' rows 0 and 1 copied back.
    ''' </summary>
    Private Function ChkWDBound(ByRef myFile As ParameterPtnFile) As Boolean
        On Error GoTo err_ChkWDBound

        ChkWDBound = False

10:
        ' An error in this check goes through label 10 and exits with False; errors after it
        ' resume at the next statement.
        If UBound(myFile.WD_TBL, 1) >= (myFile.Parent.PLayer.Count - 1) Then Exit Function

20:
        Dim wtmp(UBound(myFile.WD_TBL, 1), UBound(myFile.WD_TBL, 2)) As Structures_MODULE.Wdttbl
        For j As Int16 = 0 To UBound(myFile.WD_TBL, 1)
            For i As Int16 = 0 To UBound(myFile.WD_TBL, 2)
                wtmp(j, i) = myFile.WD_TBL(j, i)
            Next i
        Next j

        myFile.ReDimWD_TBL(False, myFile.Parent.PLayer.Count - 1, UBound(myFile.WD_TBL, 2))
        For j As Int16 = 0 To UBound(wtmp, 1)
            For i As Int16 = 0 To UBound(wtmp, 2)
                myFile.WD_TBL(j, i) = wtmp(j, i)
            Next i
        Next j
        ChkWDBound = True
        Exit Function

err_ChkWDBound:
        If Erl() = 10 Then Exit Function
        Resume Next
    End Function

    ''' <summary>
    ''' Each ArDRC entry with fg 1 becomes a four-edge outline of the rectangle with corners pt(0)
    ''' and pt(1) at angle Ang. All the outlines go to COM_CheckImply together and come back into
    ''' ArImply at each entry's own index.
    ''' </summary>
    Private Sub SetAreaImply(ByRef myFile As ParameterPtnFile)
        Dim ptX(3) As Double
        Dim ptY(3) As Double
        Dim ImAr() As Common.AreaImply_MODULE.AreaImply = New Common.AreaImply_MODULE.AreaImply() {}
        Dim cs, sn, th As Double
        Dim js, ia As Int16

        If myFile.nArDRC = 0 Then Exit Sub
        myFile.ReDimArImply(myFile.nArDRC, False)
        ReDim_UTILITY.DoReDim(ImAr, myFile.nArDRC, False)

        js = 0

        For area As Int16 = 0 To myFile.nArDRC - 1
            If myFile.ArDRC(area).fg = 1 Then
                ptX(0) = myFile.ArDRC(area).pt(0).X
                ptY(0) = myFile.ArDRC(area).pt(0).Y
                ptX(2) = myFile.ArDRC(area).pt(1).X
                ptY(2) = myFile.ArDRC(area).pt(1).Y
                ' pt(1) goes through RotatePoint with pt(0) and the cosine and sine of -Ang. The
                ' other corners are then set to (x0, y2) and (x2, y0), and corners 1 to 3 go
                ' through RotatePoint with +Ang.
                th = -UnitUtility.ToRadian(myFile.ArDRC(area).Ang)
                cs = Math.Cos(th)
                sn = Math.Sin(th)
                UpgradeUtility.RotatePoint(ptX(0), ptY(0), ptX(2), ptY(2), cs, sn)
                ptX(1) = ptX(0)
                ptY(1) = ptY(2)
                ptX(3) = ptX(2)
                ptY(3) = ptY(0)
                th = UnitUtility.ToRadian(myFile.ArDRC(area).Ang)
                cs = Math.Cos(th)
                sn = Math.Sin(th)
                For ia = 1 To 3
                    UpgradeUtility.RotatePoint(ptX(0), ptY(0), ptX(ia), ptY(ia), cs, sn)
                Next ia
                For ia = 0 To 3
                    ImAr(js).pv_Renamed(ia).x1 = ptX(ia)
                    ImAr(js).pv_Renamed(ia).x2 = ptX((ia + 1) Mod 4)
                    ImAr(js).pv_Renamed(ia).y1 = ptY(ia)
                    ImAr(js).pv_Renamed(ia).y2 = ptY((ia + 1) Mod 4)
                    ImAr(js).pv_Renamed(ia).a(0) = 0!
                    ImAr(js).pv_Renamed(ia).a(1) = 0!
                Next ia
                ImAr(js).ct = 4
                ' ImAr is packed: flags 1, 0, 1 fill ImAr(0) and ImAr(1). The later loop returns
                ' them to areas 0 and 2, while area 1 gets pt -1 and rl 0.
                js += 1
            End If
        Next area
        Declare_Nclstd.COM_CheckImply(js, ImAr)

        ia = 0
        For area As Int16 = 0 To myFile.nArDRC - 1
            If myFile.ArDRC(area).fg = 1 Then
                myFile.ArImply(area) = ImAr(ia).Clone
                ia = ia + 1
            Else
                myFile.ArImply(area).pt = -1
                myFile.ArImply(area).rl = 0
            End If
        Next area

    End Sub

    ''' <summary>
    ''' Writes the header, then the DCode, stack, via, TP and area sections, each ended by a blank
    ''' line; any error closes the report and returns False.
    ''' </summary>
    Private Function PutPtnFile(ByRef myFile As ParameterPtnFile, ByRef pr As Int16, Optional ByRef cn As String = "") As Boolean
        Dim itr_j As Integer
        Dim itr_v As Integer
        Dim si As String
        Dim prm As Int16
        Dim fnm As String
        Dim flg(10) As Int16

        On Error GoTo err_PutPtnFile

        Dim myreport As FileUtility.ReportOut

        With myFile
            fnm = FileUtility.ChangeExtention(myFile.Name, "PTN")
            Dim dataFile As String = Right(fnm, Len(fnm) - StringUtility.StrRev(fnm, "\"))
            myreport = New FileUtility.ReportOut(fnm, False)

            ' A non-empty cn becomes the whole file, and the result stays False.
            If cn <> "" Then
                myreport.WriteLine(cn)
                myreport.Close()
                Exit Function
            End If

            myreport.WriteLine(";")
            myreport.WriteLine(UpgradeUtility.ResourcesGetString(765, dataFile))
            myreport.WriteLine(";")

            'WD_TBL  Write
            prm = ChkWD_TBL(myFile)
            ' ChkWD_TBL gives -1 when no layer has DCodes, so the section is skipped. A result of
            ' 0 writes a DCodeN list for each layer, and 1 writes layer 1's list once.
            If prm >= 0 AndAlso (pr = 0 Or .fWD_TBL) Then
                myreport.WriteLine(.ptnkwd(0))
                If prm = 0 Then
                    For j As Int32 = 1 To PL_TBL(0).PNo - 1
                        For i As Int32 = 1 To .WD_TBL(j, 0).DCD
                            myreport.WriteLine("DCode" & CStr(j) & " = " & .WD_TBL(j, i).DCD)
                        Next i
                    Next j
                Else
                    For i As Int32 = 1 To .WD_TBL(1, 0).DCD
                        myreport.WriteLine("DCode = " & .WD_TBL(1, i).DCD)
                    Next i
                End If
                myreport.WriteLine("")
            End If

            'st_tbl  Write
            prm = 0
            ' prm now records whether ptnkwd(1) was written, since the via section shares that
            ' keyword and writes it only if this section did not.
            If .nST_TBL > 0 AndAlso (pr = 0 Or .fST_TBL) Then
                myreport.WriteLine(.ptnkwd(1))
                prm = 1
                For i As Int32 = 0 To .nST_TBL - 1
                    myreport.WriteLine("StackCode = " & .st_tbl(i).SCD)
                Next i
                myreport.WriteLine("")
            End If

            'vi_tbl  Write
            If nVI_TBL > 0 Then
                If prm = 0 Then
                    myreport.WriteLine(.ptnkwd(1))
                End If
                myreport.WriteLine(UpgradeUtility.ResourcesGetString(768))

                flg(0) = 0
                flg(1) = 0

                For itr_v = 0 To nVI_TBL - 1
                    si = "Via = " & VI_TBL(itr_v).rf(0) & "," & VI_TBL(itr_v).RT(0) & "," & _
                    VI_TBL(itr_v).cd & "," & VI_TBL(itr_v).rf(1) & "," & VI_TBL(itr_v).RT(1) & "," & _
                    VI_TBL(itr_v).rf(2) & "," & VI_TBL(itr_v).RT(2)

                    ' Only the first via with cd 0 and the first with cd -1 get a note at column
                    ' 32; a via text over 32 characters gets the note with no padding.
                    If VI_TBL(itr_v).cd = 0 And flg(0) = 0 Then
                        si = si + Space(Math.Max(0, 32 - Len(si))) & vbTab & UpgradeUtility.ResourcesGetString(769)
                        flg(0) = 1
                    ElseIf VI_TBL(itr_v).cd = -1 And flg(1) = 0 Then
                        si = si + Space(Math.Max(0, 32 - Len(si))) & vbTab & UpgradeUtility.ResourcesGetString(766)
                        flg(1) = 1
                    End If
                    myreport.WriteLine(si)
                Next itr_v
                myreport.WriteLine("")
            End If

            'tp_tbl  Write
            myreport.WriteLine(.ptnkwd(2))
            ' The TP section is written every time, whatever the tables hold.
            myreport.WriteLine("LandEnabled = " & .TP_TBL.flg(0))
            myreport.WriteLine("PadEnabled = " & .TP_TBL.flg(1))
            myreport.WriteLine("PtnEnabled = " & .TP_TBL.flg(2))
            myreport.WriteLine("LandLength = " & .TP_TBL.tplen(0))
            myreport.WriteLine("PadLength = " & .TP_TBL.tplen(1))
            myreport.WriteLine("PtnLength = " & .TP_TBL.tplen(2))
            myreport.WriteLine("LandWidth = " & .TP_TBL.tpwdt(0))
            myreport.WriteLine("PadWidth = " & .TP_TBL.tpwdt(1))
            myreport.WriteLine("PtnWidth = " & .TP_TBL.tpwdt(2))
            myreport.WriteLine("LandMinimumWidth = " & .TP_TBL.tpmin(0))
            myreport.WriteLine("PadMinimumWidth = " & .TP_TBL.tpmin(1))
            myreport.WriteLine("PtnMinimumWidth = " & .TP_TBL.tpmin(2))
            myreport.WriteLine("LandType = " & .TP_TBL.tptyp(0))
            myreport.WriteLine("PadType = " & .TP_TBL.tptyp(1))
            myreport.WriteLine("PtnType = " & .TP_TBL.tptyp(2))
            myreport.WriteLine("")

            'ArDRC  Write
            If .nArDRC > 0 Then
                myreport.WriteLine(.ptnkwd(3))
                myreport.WriteLine(UpgradeUtility.ResourcesGetString(7181))

                For itr_j = 0 To .nArDRC - 1
                    si = "Area = " & .ArDRC(itr_j).NO & "," & .ArDRC(itr_j).pt(0).X & "," & .ArDRC(itr_j).pt(0).Y & "," & _
                                .ArDRC(itr_j).pt(1).X & "," & .ArDRC(itr_j).pt(1).Y & "," & _
                                .ArDRC(itr_j).PNo & "," & .ArDRC(itr_j).CL & "," & .ArDRC(itr_j).wdt & "," & .ArDRC(itr_j).via & "," & _
                                .ArDRC(itr_j).fg & "," & .ArDRC(itr_j).Ang
                    myreport.WriteLine(si)
                Next itr_j
                myreport.WriteLine("")
            End If

            myreport.Close()

        End With
        PutPtnFile = True
        Exit Function

err_PutPtnFile:
        If myreport IsNot Nothing Then myreport.Close()
        PutPtnFile = False

    End Function

    ''' <summary>
    ''' Returns -1 when layers 1 to PL_TBL(0).PNo - 1 all have count 0, 1 when each equals layer 1
    ''' in count and entries, and 0 otherwise. E.g. D10, D11 in both layers gives 1, while D10, D12
    ''' in layer 2 gives 0.
    ''' </summary>
    Private Function ChkWD_TBL(ByRef myFile As ParameterPtnFile) As Int16
        Dim i As Int32
        Dim j As Int32

        With myFile
            Call ChkWDBound(myFile)

            For i = 1 To PL_TBL(0).PNo - 1
                If .WD_TBL(i, 0).DCD <> 0 Then Exit For
            Next i

            ' i reaches PNo only when no count was found; with PNo of 1 or less the loop is
            ' skipped and the result is also -1.
            If i >= PL_TBL(0).PNo Then
                ChkWD_TBL = -1
            Else
                ChkWD_TBL = 0

                For i = 2 To PL_TBL(0).PNo - 1
                    ' Starting at j = 0 compares the counts first; any mismatch leaves the result
                    ' at 0.
                    For j = 0 To .WD_TBL(1, 0).DCD
                        If .WD_TBL(i, j).DCD <> .WD_TBL(1, j).DCD Then GoTo ChkWD_TBL_Rtn
                    Next j
                Next i

                ChkWD_TBL = 1
            End If

ChkWD_TBL_Rtn:
        End With
    End Function

End Class
End Namespace
