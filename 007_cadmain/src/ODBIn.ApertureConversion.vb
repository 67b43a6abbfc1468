' Converts aperture and symbol description records into board data. AparcherCnv maps an aperture
' text to a D-code. It switches the shared Unit for the record and parses the sizes with NumCnv.
' It then looks for a DC_TBL entry with the same shape type and sizes, or appends a new one
' through the active board file's AptCollection. SymbolCnv handles one symbol-definition record
' per call, driving SurfaceCnv for shape and outline records and CapReg for line records; the em
' field carries state between its calls so that outline records count only after a shape start
' record.
Imports Common.DCAPT_MODULE
Imports DataSetLibrary.FilePackage
Imports DataSetLibrary.FilePackage.BoadFileModule

Partial Public Class ODBIn
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Set to 1 by an "S" record other than "SE" and back to 0 by "SE". SymbolCnv ignores every "O"
    ''' record while it is 0, so outline records only take effect between a shape start and its end.
    ''' </summary>
    Private em As Integer
    '***************************************************************************
    '*	aperture Code Convert                                                  *
    '*    In   ; string   Rec  ; Aperture Description data                     *
    '*         ; integer  flg  ; flg=0 inch  flg=1 mm                          *
    '*    Out  ;          return ; Dcode No                                   *
    '***************************************************************************
    Private Function AparcherCnv(ByVal Rec As String, ByVal flg As Integer) As Integer
        ' Returns a D-code from DC_TBL, RinCode for a zero-size circle, a CustomChk result, 0 when
        ' no branch assigns a code, or -1 on any runtime error. Each shape branch sets sym and
        ' App_value, then scans entries 1 to DC_TBL(0).cd for an exact match of type and of the
        ' sizes that shape uses. On a miss it jumps to DefaultSet to add a new D-code.
        Dim i As Integer, j As Integer, k As Integer
        Dim Flg2 As Integer, sw As Integer
        Dim r As Double, sym As Short
        Dim OldUnit As Integer, NewUnit As Integer
        Dim sw2 As Integer, WorkSng As Single
        Dim Code As String, Nb As String, inc As Integer
        Dim App_value(5) As Single
        Dim dc As DCAPT
        On Error GoTo err_
        AparcherCnv = 0
        ' OldUnit stays -1 unless Unit is changed here, so the exits at RetSym and err_ restore
        ' Unit only when this call altered it.
        OldUnit = -1
        'flg = 0:Inch  flg = 1:mm
        '============================
        'ユニットの取得
        '============================
        Nb = " "
        inc = 3
        ' The third space-separated field, when present, overrides the caller's unit: "I" in any
        ' case selects 0 and anything else 1. With no such field, flg is used and the previous
        ' Unit is always saved for restoring.
        Code = StrSep(Rec, Nb, inc)
        If Code.Length() > 0 Then
            If UCase(Code) = "I" Then
                NewUnit = 0
            Else
                NewUnit = 1
            End If
            If Unit <> NewUnit Then
                OldUnit = Unit
                Unit = NewUnit
            End If
        Else
            OldUnit = Unit
            Unit = flg
        End If
        ' sw records whether ApStrCh recognised a shape. At DefaultSet, sw = 1 with j = 0 adds the
        ' already parsed App_value, while sw = 0 hands the record to SymbolRead instead.
        sw = 0
        For i = 0 To 5
            App_value(i) = 0
        Next i
        ' A negative result means no known shape, which skips the Select and tries CustomChk
        ' before SymbolRead.
        i = ApStrCh(Rec)
        If i >= 0 Then
            sw = 1
            Select Case i
                Case 0      '####円####
                    ' Sizes are divided by 1000 after NumCnv, and lookups compare stored R values
                    ' for exact equality, so only identical converted values reuse an entry.
                    Call NumCnv(Unit, r, GetStrN(1, Rec))
                    sym = 0
                    ' A zero diameter is neither looked up nor added; the function returns RinCode
                    ' directly.
                    If r = 0 Then
                        AparcherCnv = RinCode
                        GoTo RetSym
                    Else
                        App_value(0) = r / 1000   'R
                    End If
                    j = 0
                    For i = 1 To DC_TBL(0).cd
                        dc = DC_TBL(i)
                        If dc.typ = sym Then
                            If dc.R(0) = App_value(0) Then
                                j = i
                                Exit For
                            End If
                        End If
                    Next
                    If j > 0 Then
                        dc = DC_TBL(j)
                        AparcherCnv = dc.cd
                    Else
                        GoTo DefaultSet
                    End If
                    GoTo RetSym
                Case 1, 2
                    j = 0
                    ' Index 1 gives a square with both sides from one value. Index 2 reads two
                    ' "x"-separated values: if NumCnv yields 30 and 50, App_value(0) and
                    ' App_value(1) become 0.03 and 0.05.
                    If i = 1 Then       '####円####
                        Call NumCnv(Unit, r, GetStrN(1, Rec))
                        App_value(0) = r / 1000   'R
                        App_value(1) = r / 1000   'R
                        j = 1
                    Else
                        ' Text containing "xc" or "xr" leaves j at 0, so it skips the sym 1 search
                        ' and takes the custom path below.
                        If InStr(Rec, "xc") = 0 And InStr(Rec, "xr") = 0 Then
                            Code = GetStrN(1, Rec)     '####×####
                            Call NumCnv(Unit, r, StrSep(Code, "x", 1))
                            App_value(0) = r / 1000
                            Call NumCnv(Unit, r, StrSep(Code, "x", 2))
                            App_value(1) = r / 1000   'R
                            j = 1
                        End If
                    End If
                    If j > 0 Then
                        ' j first flagged that sizes were parsed and is now reset to hold the
                        ' matching table index.
                        j = 0
                        sym = 1
                        For i = 1 To DC_TBL(0).cd
                            dc = DC_TBL(i)
                            If dc.typ = sym Then
                                dc = DC_TBL(i)
                                If dc.R(0) = App_value(0) And dc.R(1) = App_value(1) Then
                                    j = i
                                    Exit For
                                End If
                            End If
                        Next
                        ' Reaching DefaultSet with j still 0 and sw = 1 appends a new sym 1
                        ' D-code.
                        If j <= 0 Then
                            GoTo DefaultSet
                        End If
                        dc = DC_TBL(j)
                        AparcherCnv = dc.cd
                        GoTo RetSym
                    End If
                    ' A positive CustomChk result is taken as the D-code. Otherwise CustomPut's
                    ' result becomes App_value(0) with sym 15, and DefaultSet adds an entry only
                    ' when j is exactly 0.
                    j = CustomChk(Rec)
                    If j > 0 Then
                        AparcherCnv = j : GoTo RetSym
                    End If
                    sym = 15
                    App_value(0) = CustomPut(Rec)
                    GoTo DefaultSet
                Case 3      '####楕円####
                    Code = GetStrN(1, Rec)     '####×####
                    Call NumCnv(Unit, r, StrSep(Code, "x", 1))
                    App_value(0) = r / 1000
                    Call NumCnv(Unit, r, StrSep(Code, "x", 2))
                    App_value(1) = r / 1000   'R
                    j = 0
                    sym = 3
                    For i = 1 To DC_TBL(0).cd
                        dc = DC_TBL(i)
                        If dc.typ = sym Then
                            dc = DC_TBL(i)
                            If dc.R(0) = App_value(0) And dc.R(1) = App_value(1) Then
                                j = i
                                Exit For
                            End If
                        End If
                    Next
                    If j <= 0 Then
                        GoTo DefaultSet
                    End If
                    dc = DC_TBL(j)
                    AparcherCnv = dc.cd
                    GoTo RetSym
                Case 6      '####スロット####
                    Code = GetStrN(1, Rec)
                    Call NumCnv(Unit, r, StrSep(Code, "x", 1))
                    App_value(0) = r / 1000
                    Call NumCnv(Unit, r, StrSep(Code, "x", 2))
                    ' Slots keep the second value in R(3), not R(1), and the search compares only
                    ' R(0) and R(3).
                    App_value(3) = r / 1000   'R
                    j = 0
                    sym = 16
                    For i = 1 To DC_TBL(0).cd
                        dc = DC_TBL(i)
                        If dc.typ = sym Then
                            If dc.R(0) = App_value(0) And dc.R(3) = App_value(3) Then
                                j = i
                                Exit For
                            End If
                        End If
                    Next
                    If j <= 0 Then
                        GoTo DefaultSet
                    End If
                    dc = DC_TBL(j)
                    AparcherCnv = dc.cd
                    GoTo RetSym
                Case 7      '####ロジカル####
                    Code = GetStrN(1, Rec)
                    ' A code containing "xr" skips the sym 33 lookup and is treated as a custom
                    ' aperture.
                    If InStr(Code, "xr") = 0 Then
                        Call NumCnv(Unit, r, StrSep(Code, "x", 1))
                        App_value(0) = r / 1000
                        ' The first value fills both R(0) and R(1), and the second fills both R(3)
                        ' and R(4). All four must match an existing sym 33 entry.
                        App_value(1) = r / 1000   'R
                        Call NumCnv(Unit, r, StrSep(Code, "x", 2))
                        App_value(3) = r / 1000   'R
                        App_value(4) = r / 1000   'R
                        j = 0
                        sym = 33
                        For i = 1 To DC_TBL(0).cd
                            dc = DC_TBL(i)
                            If dc.typ = sym Then
                                dc = DC_TBL(i)
                                If dc.R(0) = App_value(0) And dc.R(1) = App_value(1) And dc.R(3) = App_value(3) And dc.R(4) = App_value(4) Then
                                    j = i
                                    Exit For
                                End If
                            End If
                        Next
                        If j <= 0 Then
                            GoTo DefaultSet
                        End If
                        dc = DC_TBL(j)
                        AparcherCnv = dc.cd
                        GoTo RetSym
                    End If
                    j = CustomChk(Rec)
                    If j > 0 Then
                        AparcherCnv = j
                        GoTo RetSym
                    Else
                        sym = 15
                        App_value(0) = CustomPut(Code)
                        GoTo DefaultSet
                    End If
                Case 8      '####オクタゴン####
                    Code = GetStrN(1, Rec)
                    Call NumCnv(Unit, r, StrSep(Code, "x", 1))
                    App_value(0) = r / 1000
                    ' Octagons copy the first value into R(0) and R(1) and keep the second in
                    ' R(3). All three must match for reuse.
                    App_value(1) = r / 1000   'R
                    Call NumCnv(Unit, r, StrSep(Code, "x", 2))
                    App_value(3) = r / 1000   'R
                    j = 0
                    sym = 17
                    For i = 1 To DC_TBL(0).cd
                        dc = DC_TBL(i)
                        If dc.typ = sym Then
                            dc = DC_TBL(i)
                            If dc.R(0) = App_value(0) And dc.R(1) = App_value(1) And dc.R(3) = App_value(3) Then
                                j = i
                                Exit For
                            End If
                        End If
                    Next
                    If j <= 0 Then
                        GoTo DefaultSet
                    End If

                    dc = DC_TBL(j)
                    AparcherCnv = dc.cd
                    GoTo RetSym
                Case 9     '####ドーナツ####
                    Code = GetStrN(1, Rec)
                    If InStr(Code, "xr") = 0 Then
                        Call NumCnv(Unit, r, StrSep(Code, "x", 1))
                        App_value(0) = r / 1000
                        App_value(1) = r / 1000   'R
                        Call NumCnv(Unit, r, StrSep(Code, "x", 2))
                        ' The second value is subtracted twice from the first, so R(3) and R(4)
                        ' hold the size minus twice it. If NumCnv gives 100 and 20, R(0) is 0.1
                        ' and R(3) is 0.1 - 0.04 = 0.06. This also uses sym 33, so a case 7 entry
                        ' with the same four values is reused.
                        App_value(3) = (App_value(0) - r / 1000 * 2)    'R
                        App_value(4) = (App_value(1) - r / 1000 * 2)    'R
                        j = 0
                        sym = 33
                        For i = 1 To DC_TBL(0).cd
                            dc = DC_TBL(i)
                            If dc.typ = sym Then
                                dc = DC_TBL(i)
                                If dc.R(0) = App_value(0) And dc.R(1) = App_value(1) And dc.R(3) = App_value(3) And dc.R(4) = App_value(4) Then
                                    j = i
                                    Exit For
                                End If
                            End If
                        Next
                        If j <= 0 Then
                            GoTo DefaultSet
                        End If
                        dc = DC_TBL(j)
                        AparcherCnv = dc.cd
                        GoTo RetSym
                    End If
                    j = CustomChk(Rec)
                    If j > 0 Then
                        AparcherCnv = j
                        GoTo RetSym
                    Else
                        sym = 15
                        App_value(0) = CustomPut(Code)
                        GoTo DefaultSet
                    End If
                Case 18     'OvalThermal
                    Code = GetStrN(1, Rec)
                    sw2 = 0
                    ' Only codes whose fourth "x" field is 4 and whose third field is 0 or 45 get
                    ' sym 5 or 6, with fields 1, 2 and 5 as sizes. A non-numeric field raises an
                    ' error and the function returns -1.
                    If CInt(StrSep(Code, "x", 4)) = 4 Then
                        j = CInt(StrSep(Code, "x", 3))
                        If j = 45 Or j = 0 Then
                            sw2 = 1
                            Call NumCnv(Unit, r, StrSep(Code, "x", 1))
                            App_value(0) = r / 1000
                            Call NumCnv(Unit, r, StrSep(Code, "x", 2))
                            App_value(1) = r / 1000
                            Call NumCnv(Unit, r, StrSep(Code, "x", 5))
                            App_value(2) = r / 1000
                            If j = 0 Then
                                sym = 5
                            Else
                                sym = 6
                            End If
                            j = 0
                            For i = 1 To DC_TBL(0).cd
                                dc = DC_TBL(i)
                                If dc.typ = sym Then
                                    dc = DC_TBL(i)
                                    If dc.R(0) = App_value(0) And dc.R(1) = App_value(1) And dc.R(2) = App_value(2) Then
                                        j = i
                                        Exit For
                                    End If
                                End If
                            Next
                            ' On a miss with sw2 = 1, control falls out of the Select to the GoTo
                            ' DefaultSet after it. There j = 0 and sw = 1, so a new sym 5 or 6
                            ' entry is added.
                            If j > 0 Then
                                dc = DC_TBL(j)
                                AparcherCnv = dc.cd
                                GoTo RetSym
                            End If
                        End If
                    End If
                    If sw2 = 0 Then
                        j = CustomChk(Rec)
                        If j > 0 Then
                            AparcherCnv = j : GoTo RetSym
                        End If
                        sym = 15
                        App_value(0) = CustomPut(Code)
                        GoTo DefaultSet
                    End If
                Case Else
                    j = CustomChk(Rec)
                    If j > 0 Then
                        AparcherCnv = j : GoTo RetSym
                    End If
                    sym = 15
                    App_value(0) = CustomPut(Rec)
                    ' A negative CustomPut result clears sw, so DefaultSet re-reads the record
                    ' through SymbolRead instead of adding the sym 15 value.
                    If App_value(0) >= 0 Then   '2014/04/11
                        j = 0
                    Else
                        sw = 0
                    End If
                    GoTo DefaultSet
            End Select
            ' Only the OvalThermal branch reaches this line without its own jump.
            GoTo DefaultSet
        End If
        ' Text with no recognised shape gets the same CustomChk test before falling through to
        ' DefaultSet with sw = 0.
        j = CustomChk(Rec)
        If j > 0 Then
            AparcherCnv = j
            GoTo RetSym
        End If
DefaultSet:
        If sw = 0 Then
            ' SymbolRead fills App_value and returns the shape type. Type 15 adds a custom D-code
            ' at once, and a negative type is an error. Types 0 and 3 are matched on R(0) and
            ' R(1), and any other type leaves the result at 0.
            sym = SymbolRead(Rec, App_value)
            If sym = 15 Then  'custom
                ' The new entry is expected at DC_TBL_MAX(), so the code of that last entry is
                ' returned.
                Call CType(CType(DataSetLibrary.DataSet.ActiveBoardFile(), BaseFile).Apt, AptCollection).AddNewDCode(0, CType(15, ShapeType), App_value)
                dc = DC_TBL(DC_TBL_MAX())
                AparcherCnv = dc.cd
                GoTo RetSym
            End If
            If sym < 0 Then
                GoTo err_
            End If
            If sym = 0 Or sym = 3 Then
                For i = 1 To DC_TBL_MAX()
                    dc = DC_TBL(i)
                    If dc.typ = sym Then
                        If dc.R(0) = App_value(0) And dc.R(1) = App_value(1) Then
                            AparcherCnv = dc.cd
                            Exit For
                        End If
                    End If
                Next
                ' Exit For leaves i at the matching index, so i past DC_TBL_MAX() means the scan
                ' found nothing and a new entry is added.
                If i > DC_TBL_MAX() Then
                    Call CType(CType(DataSetLibrary.DataSet.ActiveBoardFile(), BaseFile).Apt, AptCollection).AddNewDCode(0, CType(sym, ShapeType), App_value)
                    dc = DC_TBL(DC_TBL_MAX())
                    AparcherCnv = dc.cd
                End If
            End If
        ElseIf j = 0 Then
            Call CType(CType(DataSetLibrary.DataSet.ActiveBoardFile(), BaseFile).Apt, AptCollection).AddNewDCode(0, CType(sym, ShapeType), App_value)
            dc = DC_TBL(DC_TBL_MAX())
            AparcherCnv = dc.cd
        End If
RetSym:
        ' Restoring here and at err_ leaves Unit as the caller had it, whether the conversion
        ' succeeds or fails.
        If OldUnit >= 0 Then Unit = OldUnit
        Exit Function
err_:
        If OldUnit >= 0 Then Unit = OldUnit
        AparcherCnv = -1
    End Function
    '***************************************************************************
    '*  Symbol Code Convert                                                    *
    '*    In   ; string  rec     ; Recode data                                 *
    '*         ; float  symtbl[] ; symbol table                                *
    '*         ; short  symcnt   ; symbol Count                                *
    '*    Out  : function ret    ; -1:Error   0:normal                         *
    '***************************************************************************
    Private Function SymbolCnv(ByVal Rec As String, ByRef symtbl As Single(,), ByVal symcnt As Short) As Integer
        ' Converts one symbol-definition record, chosen by its first letter with case ignored. It
        ' returns -1 for an empty record, a line symbol missing from symtbl, or any runtime error,
        ' and 0 otherwise. Fields are read by space-separated position, with the record letters in
        ' field 1.
        Dim Code As String, Nb As String, inc As Integer
        Dim x1 As Double, y1 As Double
        Dim x2 As Double, y2 As Double
        Dim cnt As Integer, i As Integer, inf As Short
        Dim sym As Integer
        Dim symX As Single, SymY As Single
        Dim sw As Short, rotate As Single
        Dim mirror As Short
        On Error GoTo err_
        SymbolCnv = 0
        If Rec.Length = 0 Then GoTo err_
        Select Case UCase(Microsoft.VisualBasic.Left(Rec, 1))
            Case "S"   'Shape
                Nb = " "
                inc = 1
                Code = UCase(StrSep(Rec, Nb, inc))
                ' "SE" calls SurfaceCnv mode 11 and closes the window for "O" records. Any other
                ' "S" record calls mode 6, passing 1 when field 2 is "P" and 2 otherwise.
                If Code = "SE" Then
                    Call SurfaceCnv(11, 0, 0, 0, Nothing, 0, 0)
                    em = 0
                Else
                    Nb = " "
                    inc = 2
                    Code = UCase(StrSep(Rec, Nb, inc))
                    If Code = "P" Then
                        sw = 1
                    Else
                        sw = 2
                    End If
                    Call SurfaceCnv(6, sw, 0, 0, Nothing, 0, 0)
                    em = 1
                End If
            Case "O"
                If em > 0 Then
                    ' The two leading letters pick the call. OB passes a point with flag 0 for "I"
                    ' and 1 otherwise to mode 7, and OS passes a point to mode 8. OC reads two
                    ' points and an "N" flag, and OE calls mode 10 alone. Other letters do
                    ' nothing.
                    Code = Microsoft.VisualBasic.Left(UCase(Rec), 2)
                    If Code = "OB" Then
                        Nb = " "
                        inc = 2
                        Code = StrSep(Rec, Nb, inc)
                        Call NumCnv(Unit, x1, Code)
                        Nb = " "
                        inc = 3
                        Code = StrSep(Rec, Nb, inc)
                        Call NumCnv(Unit, y1, Code)
                        Nb = " "
                        inc = 4
                        Code = UCase(StrSep(Rec, Nb, inc))
                        If Code = "I" Then
                            sw = 0
                        Else
                            sw = 1
                        End If
                        Call SurfaceCnv(7, sw, x1, y1, Nothing, 0, 0)
                    ElseIf Code = "OS" Then
                        Nb = " "
                        inc = 2
                        Code = StrSep(Rec, Nb, inc)
                        Call NumCnv(Unit, x1, Code)
                        Nb = " "
                        inc = 3
                        Code = StrSep(Rec, Nb, inc)
                        Call NumCnv(Unit, y1, Code)
                        Call SurfaceCnv(8, 0, x1, y1, Nothing, 0, 0)
                    ElseIf Code = "OC" Then
                        Nb = " "
                        inc = 2
                        Code = StrSep(Rec, Nb, inc)
                        Call NumCnv(Unit, x1, Code)
                        Nb = " "
                        inc = 3
                        Code = StrSep(Rec, Nb, inc)
                        Call NumCnv(Unit, y1, Code)
                        Nb = " "
                        inc = 4
                        Code = StrSep(Rec, Nb, inc)
                        Call NumCnv(Unit, x2, Code)
                        Nb = " "
                        inc = 5
                        Code = StrSep(Rec, Nb, inc)
                        Call NumCnv(Unit, y2, Code)
                        Nb = " "
                        inc = 6
                        Code = StrSep(Rec, Nb, inc)
                        If Code = "N" Then
                            sw = 0
                        Else
                            sw = 1
                        End If
                        ' SurfaceCnv receives the second point and the "N" flag in mode 9 before
                        ' the first point arrives as mode 8.
                        Call SurfaceCnv(9, sw, x2, y2, Nothing, 0, 0)
                        Call SurfaceCnv(8, 0, x1, y1, Nothing, 0, 0)
                    ElseIf Code = "OE" Then
                        Call SurfaceCnv(10, 0, 0, 0, Nothing, 0, 0)
                    End If
                End If
            Case "L"   'Line
                Nb = " "
                inc = 2
                Code = StrSep(Rec, Nb, inc)
                Call NumCnv(Unit, x1, Code)
                Nb = " "
                inc = 3
                Code = StrSep(Rec, Nb, inc)
                Call NumCnv(Unit, y1, Code)
                Nb = " "
                inc = 4
                Code = StrSep(Rec, Nb, inc)
                Call NumCnv(Unit, x2, Code)
                Nb = " "
                inc = 5
                Code = StrSep(Rec, Nb, inc)
                Call NumCnv(Unit, y2, Code)
                Nb = " "
                inc = 6
                ' The sixth field must equal a value in row 0 of symtbl within the first symcnt
                ' columns. The row 1 value in that column is what gets registered.
                sym = CInt(StrSep(Rec, Nb, inc))
                For i = 0 To symcnt - 1
                    If sym = symtbl(0, i) Then Exit For
                Next
                If i >= symcnt Then GoTo err_
                Nb = " "
                inc = 7
                Code = UCase(StrSep(Rec, Nb, inc))
                If Code = "P" Then
                    inf = 1
                Else
                    inf = 0
                End If
                ' One line is recorded by nine CapReg calls in this order: 2 with 2, the "P" flag
                ' as 1 or 0, the matched symtbl row 1 value, both endpoints, then 0 with 0 and
                ' finally 0 with 1.
                Call CapReg(2, 2)
                Call CapReg(inf, 0)
                Call CapReg(symtbl(1, i), 0)
                Call CapReg(x1, 0)
                Call CapReg(y1, 0)
                Call CapReg(x2, 0)
                Call CapReg(y2, 0)
                Call CapReg(0, 0)
                Call CapReg(0, 1)
        End Select
        Exit Function
err_:
        SymbolCnv = -1
    End Function

End Class
