' Reads a pad symbol's features file from the symbols folder under the path in InFld and turns it
' into either plain sizes or a registered custom aperture. SymbolRead first returns the stored
' number for a name already in CAPMSet. Otherwise it makes a trial pass that accepts only one
' positive R value on a $ line plus one L line, and fills SzTbl from those. Any other content
' causes a second pass that collects point values, hands drawing lines to SymbolCnv, and appends
' the result to CAPTable, CAPMDTable, CAPMacro and CAPMSet, whose counters the error path rolls
' back.
Imports System.IO

Partial Public Class ODBIn
    Inherits System.Windows.Forms.Form

#Region " Windows フォーム デザイナで生成されたコード "

#End Region
#Region "PAD Symbols Read"

    ''' <summary>
    ''' Returns -1 on failure, a stored table number for a known name, 0 or 3 with sizes in SzTbl
    ''' for a single-line symbol, or 15 with the new CAPTable number in SzTbl(0) for a macro symbol.
    ''' </summary>
    Private Function SymbolRead(ByVal SName As String, ByRef SzTbl() As Single) As Integer
        Dim fname As String
        Dim rbuf, ans As String
        Dim Reg As Boolean = False

        On Error GoTo ErrJmp
        If SName.Length = 0 Then GoTo ErrJmp
        fname = InFld.Text + "\symbols\" + SName + "\features"
        If File.Exists(fname) = False Then GoTo ErrJmp

        Dim rds As StreamReader
        Dim cnt, i, j As Integer
        Dim chr As Double
        Dim st(1), sr(1) As Double
        Dim SUnit As Integer

        ' A name registered earlier has a CAPMDTable entry whose MIndex is its CAPMSet row, so its
        ' number is returned without reading the file.
        For i = 0 To CAPMSetCnt - 1
            If CAPMSet(0, i) = SName Then
                For j = 1 To CAPMDTable(0).NameNo
                    If CAPMDTable(j).MIndex = i Then
                        Return CAPMDTable(j).NameNo
                    End If
                Next
            End If
        Next

        ' Unit is saved here and put back after a macro is registered.
        SUnit = Unit
        ' cnt acts as a flag in the trial pass: 0 means the symbol is simple, 1 means it needs the
        ' macro path.
        cnt = 0
        chr = 0
        j = 0
        rds = New StreamReader(fname)
        While rds.EndOfStream = False
            rbuf = Trim(rds.ReadLine)
            If rbuf.Length > 0 Then
                If InStr(rbuf, "#") <> 1 Then
                    If InStr(UCase(rbuf), "U") = 1 Then
                        SetUnit(rbuf)
                    ElseIf InStr(rbuf, "$") = 1 Then
                        ' A $ line after a value has been read, a value of zero or less, an L
                        ' before any value, a second L, or any other line kind all send the symbol
                        ' to the macro path.
                        If chr > 0 Then
                            cnt = 1
                            Exit While
                        End If
                        If InStr(UCase(rbuf), "R") > 0 Then
                            ans = StrSep(UCase(rbuf), "R", 2)
                            NumCnvS(Unit, chr, ans)
                            If chr <= 0 Then
                                cnt = 1
                                Exit While
                            End If
                        End If
                    ElseIf InStr(rbuf, "@") = 1 Then
                    ElseIf InStr(rbuf, "L") = 1 Then
                        If chr <= 0 Then
                            cnt = 1
                            Exit While
                        End If
                        If j > 0 Then
                            cnt = 1
                            Exit While
                        End If
                        ans = rbuf
                        j += 1
                    Else
                        cnt = 1
                        Exit While
                    End If
                End If
            End If
        End While
        rds.Close()
        rds.Dispose()

        If cnt = 0 Then
            If ans.Length = 0 Then Return -1
            NumCnv(Unit, st(0), StrSep(ans, " ", 2))
            NumCnv(Unit, sr(0), StrSep(ans, " ", 3))
            NumCnv(Unit, st(1), StrSep(ans, " ", 4))
            NumCnv(Unit, sr(1), StrSep(ans, " ", 5))
            ' Example: chr 0.5 with st values 0 and 0 and sr values 0 and 2 gives SzTbl(0)=0.5,
            ' SzTbl(1)=2.5 and result 3. Equal st and sr values give only SzTbl(0)=0.5 and result
            ' 0.
            If Math.Abs(st(0) - st(1)) < 0.001 Then
                If Math.Abs(sr(0) - sr(1)) > 0.001 Then
                    SzTbl(0) = chr
                    SzTbl(1) = Math.Abs(sr(0) - sr(1)) + chr
                    j = 3
                Else
                    SzTbl(0) = chr
                    j = 0
                End If
            ElseIf Math.Abs(sr(0) - sr(1)) < 0.001 Then
                SzTbl(1) = chr
                SzTbl(0) = Math.Abs(st(0) - st(1)) + chr
                j = 3
            Else
                ' A line where both st and sr differ keeps only chr and is reported as 0, like
                ' equal end points.
                SzTbl(0) = chr
                j = 0
            End If
            Return j
        End If

        ' The capture state copied into CAPMacro and CAPMSet below is cleared first.
        capcnt = 0
        capmax = 0
        macrostr = ""
        ReDim captbl(capmax)
        cnt = 0
        Dim ptrmax As Integer = 0
        Dim pntptr(,) As Single
        Dim Dir As Integer

        ' The new CAPTable entry starts its macros at the current CAPMacroCnt. The CAPMDTable
        ' entry's MIndex points at the CAPMSet row added at the end, which is what the lookup at
        ' the top later matches on.
        CAPTable(0).NameNo += 1
        ReDim Preserve CAPTable(CAPTable(0).NameNo)
        CAPTable(CAPTable(0).NameNo).NameNo = CAPTable(0).NameNo
        CAPTable(CAPTable(0).NameNo).MIndex = CAPMacroCnt

        CAPMDTable(0).NameNo += 1
        ReDim Preserve CAPMDTable(CAPMDTable(0).NameNo)
        CAPMDTable(CAPMDTable(0).NameNo).NameNo = CAPTable(0).NameNo
        CAPMDTable(CAPMDTable(0).NameNo).DIndex = -1
        CAPMDTable(CAPMDTable(0).NameNo).MIndex = CAPMSetCnt
        CAPMDTable(CAPMDTable(0).NameNo).Unit = 0
        ' From here an error must undo the counter increments.
        Reg = True

        rds = New StreamReader(fname)
        While rds.EndOfStream = False
            rbuf = Trim(rds.ReadLine)
            If rbuf.Length > 0 Then
                If InStr(rbuf, "#") <> 1 Then
                    If InStr(UCase(rbuf), "U") = 1 Then
                        SetUnit(rbuf)
                    ElseIf InStr(rbuf, "$") = 1 Then
                        If cnt >= ptrmax Then
                            ptrmax += 50
                            ReDim Preserve pntptr(1, ptrmax)
                        End If
                        ans = StrSep(rbuf, " ", 1)
                        ' Row 0 takes the number after the first character of field 1, and row 1
                        ' takes the value after the first character of field 2. The row 1 value is
                        ' multiplied by 25.4 when field 3 is I, or when field 3 is empty and Unit
                        ' is 0.
                        pntptr(0, cnt) = CInt(Microsoft.VisualBasic.Right(ans, ans.Length - 1))
                        Dir = Unit
                        ans = StrSep(rbuf, " ", 3)
                        If ans.Length > 0 Then
                            If ans = "I" Then
                                Dir = 0
                            Else
                                Dir = 1
                            End If
                        End If
                        ans = StrSep(rbuf, " ", 2)
                        pntptr(1, cnt) = Microsoft.VisualBasic.Right(ans, ans.Length - 1)
                        If Dir = 0 Then
                            pntptr(1, cnt) = pntptr(1, cnt) * 25.4
                        End If
                        cnt += 1
                    ElseIf InStr(rbuf, "@") = 1 Then
                    Else
                        ' A negative result from SymbolCnv stops reading, but what was collected
                        ' is still registered.
                        If SymbolCnv(rbuf, pntptr, cnt) < 0 Then Exit While
                    End If
                End If
            End If
        End While
        rds.Close()
        rds.Dispose()

        CapReg(-1, -1)

        ' CAPMacro grows just enough to hold the new entries.
        If (CAPMacroCnt + capcnt + 1) > CAPMacroMax Then
            CAPMacroMax = CAPMacroMax + capcnt + 1
            ReDim Preserve CAPMacro(CAPMacroMax)
        End If
        For i = 0 To capcnt - 1
            CAPMacro(CAPMacroCnt) = captbl(i)
            CAPMacroCnt += 1
        Next
        If CAPMSetCnt + 1 > CAPMSetMax Then
            CAPMSetMax += 50
            ReDim Preserve CAPMSet(1, CAPMSetMax)
        End If
        CAPMSet(0, CAPMSetCnt) = SName
        CAPMSet(1, CAPMSetCnt) = macrostr
        CAPMSetCnt += 1
        Reg = False
        SzTbl(0) = CAPTable(0).NameNo

        Unit = SUnit
        UpdateCustomApt()
        Return 15

ErrJmp:
        If Err.Number = 0 Then Resume Next
        If rds IsNot Nothing Then rds.Close()
        If Reg Then
            ' Counters go back to where this symbol's entries started. The arrays keep their size
            ' and are overwritten by the next registration.
            CAPMacroCnt = CAPTable(CAPTable(0).NameNo).MIndex
            CAPTable(0).NameNo -= 1
            CAPMDTable(0).NameNo -= 1
        End If
        Return -1
    End Function

#End Region

End Class
