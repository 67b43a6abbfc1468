' Turns a processing-symbol code into the ODB++ symbol name text used for output, and writes a
' circle as a closed contour of text records. SymbolNameCnv looks the code up in DC_TBL, whose
' element 0 carries the entry count in its cd field, picks a name prefix by the entry's typ, and
' appends the entry's R() sizes joined by "x", formatted with mode 2 when Unit is 0 and mode 3
' otherwise. An entry of typ 15 builds its name from CAPMDTable, CAPMSet and CAPDSet instead.
' These tables and Unit are only read here, so they must be filled before the call. SymCirclePut
' appends three contour records to an ArrayList the caller owns.
Option Strict Off
Option Explicit On
Imports DataSetLibrary.FilePackage.BoadFileModule

Partial Public Class ODBOut
    Inherits Form

    '機能      : コード結合加工記号コード→文字列変換
    '引数      : CD         :(I)加工記号コード
    '          : SymStr     :(O)加工記号文字列
    '返り値    :   1=OK,   0=NG
    Private Function SymbolNameCnv(ByVal CD As Short, ByRef SymStr As String) As Integer
        ' pn is first the lower bound of the table search and is later reused by the typ 15 branch
        ' to hold a name number, so its value after the search is not the found index; i is the
        ' found index.
        Dim pn As Integer
        Dim i, j As Integer
        Dim sz As Double
        Dim Sz2 As String

        ' The search starts at 1 because element 0 of DC_TBL is not a symbol entry: its cd field
        ' holds how many entries follow.
        pn = 1

        j = DC_TBL(0).cd
        ' A linear scan that stops at the first entry whose cd equals CD, so if two entries share
        ' a code the lower index wins.
        For i = pn To j
            If (DC_TBL(i).cd = CD) Then
                Exit For
            End If
        Next i
        ' When nothing matches, the For loop leaves i one past the count. For example, with
        ' DC_TBL(0).cd = 3 and no match, i ends at 4 and the call returns 0. With a count of 0 the
        ' loop body never runs, i stays at 1, and the call also returns 0.
        If (i > DC_TBL(0).cd) Then
            SymbolNameCnv = 0
            Exit Function
        End If

        'ODB++文字列置き換え
        Select Case DC_TBL(i).typ

                'AP_CIRCLE
            Case 0
                ' A typ with no Case below falls through the Select, so the function keeps its
                ' default return of 0 and SymStr is left as the caller passed it. On a size
                ' failure inside a case, SymStr may already hold part of the name, so callers must
                ' go by the return value, not by SymStr.
                SymStr = "r"
                sz = DC_TBL(i).R(0)
                ' Sizes under 0.001 are treated as missing. For example, R(0) = 0.0005 returns 0
                ' before anything is formatted, while R(0) = 0.001 passes.
                If (sz < 0.001) Then
                    SymbolNameCnv = 0
                    Exit Function
                End If
                ' Unit picks the number format: mode 2 for Unit = 0, mode 3 for any other value.
                ' The same choice is repeated for each size in every case.
                If (Unit = 0) Then
                    NumCnvS(2, sz, Sz2)
                Else
                    NumCnvS(3, sz, Sz2)
                End If
                ' The formatted size is appended directly after the prefix, with no separator, so
                ' the result is "r" followed by the text NumCnvS returns.
                SymStr = SymStr + Sz2
                SymbolNameCnv = 1

                'AP_SQUARE 
                '<u.4線径加工記号変換>真円の穴/線の加工記号がsになるように選択、及び変換を追加
            Case 1
                ' A square or a rectangle is chosen by comparing the two sides within 0.001. For
                ' example, R(0) = 1.0 and R(1) = 1.0005 differ by 0.0005, so only R(0) is written
                ' after "s". With R(1) = 1.002 the rect branch writes both sides.
                If (System.Math.Abs(DC_TBL(i).R(0) - DC_TBL(i).R(1)) < 0.001) Then
                    SymStr = "s"
                    sz = DC_TBL(i).R(0)
                    If (sz < 0.001) Then
                        SymbolNameCnv = 0
                        Exit Function
                    End If
                    If (Unit = 0) Then
                        NumCnvS(2, sz, Sz2)
                    Else
                        NumCnvS(3, sz, Sz2)
                    End If
                    SymStr = SymStr + Sz2
                    SymbolNameCnv = 1
                Else
                    ' In the rect form both sides must be at least 0.001; either one failing
                    ' returns 0, and the output is width "x" height in the order R(0), R(1).
                    SymStr = "rect"
                    sz = DC_TBL(i).R(0)
                    If (sz < 0.001) Then
                        SymbolNameCnv = 0
                        Exit Function
                    End If
                    If (Unit = 0) Then
                        NumCnvS(2, sz, Sz2)
                    Else
                        NumCnvS(3, sz, Sz2)
                    End If
                    SymStr = SymStr + Sz2
                    SymStr = SymStr + "x"
                    sz = DC_TBL(i).R(1)
                    If (sz < 0.001) Then
                        SymbolNameCnv = 0
                        Exit Function
                    End If
                    If (Unit = 0) Then
                        NumCnvS(2, sz, Sz2)
                    Else
                        NumCnvS(3, sz, Sz2)
                    End If
                    SymStr = SymStr + Sz2
                    SymbolNameCnv = 1
                End If

                'AP_OBROUND  
            Case 2

                ' Only R(0) is checked against the 0.001 floor here. R(1) and R(2) are formatted
                ' and written whatever their value, including zero.
                SymStr = "sr_ths"
                sz = DC_TBL(i).R(0)
                If (sz < 0.001) Then
                    SymbolNameCnv = 0
                    Exit Function
                End If
                If (Unit = 0) Then
                    NumCnvS(2, sz, Sz2)
                Else
                    NumCnvS(3, sz, Sz2)
                End If
                SymStr = SymStr + Sz2
                SymStr = SymStr + "x"
                sz = DC_TBL(i).R(1)
                If (Unit = 0) Then
                    NumCnvS(2, sz, Sz2)
                Else
                    NumCnvS(3, sz, Sz2)
                End If
                SymStr = SymStr + Sz2
                ' A fixed literal fragment sits between the R(1) and R(2) values, so the result
                ' has the form sr_ths<R0>x<R1>x0x4x<R2>.
                SymStr = SymStr + "x0x4x"
                sz = DC_TBL(i).R(2)
                If (Unit = 0) Then
                    NumCnvS(2, sz, Sz2)
                Else
                    NumCnvS(3, sz, Sz2)
                End If
                SymStr = SymStr + Sz2
                SymbolNameCnv = 1

            Case 3
                ' The oval name takes two checked sizes, R(0) then R(1), and fails if either is
                ' under 0.001.
                SymStr = "oval"
                sz = DC_TBL(i).R(0)
                If (sz < 0.001) Then
                    SymbolNameCnv = 0
                    Exit Function
                End If
                If (Unit = 0) Then
                    NumCnvS(2, sz, Sz2)
                Else
                    NumCnvS(3, sz, Sz2)
                End If
                SymStr = SymStr + Sz2
                SymStr = SymStr + "x"
                sz = DC_TBL(i).R(1)
                If (sz < 0.001) Then
                    SymbolNameCnv = 0
                    Exit Function
                End If
                If (Unit = 0) Then
                    NumCnvS(2, sz, Sz2)
                Else
                    NumCnvS(3, sz, Sz2)
                End If
                SymStr = SymStr + Sz2
                SymbolNameCnv = 1

            Case 4
                ' Same two-size pattern as the oval, with both R(0) and R(1) required to be at
                ' least 0.001, under a different prefix.
                SymStr = "c_cut"
                sz = DC_TBL(i).R(0)
                If (sz < 0.001) Then
                    SymbolNameCnv = 0
                    Exit Function
                End If
                If (Unit = 0) Then
                    NumCnvS(2, sz, Sz2)
                Else
                    NumCnvS(3, sz, Sz2)
                End If
                SymStr = SymStr + Sz2
                SymStr = SymStr + "x"
                sz = DC_TBL(i).R(1)
                If (sz < 0.001) Then
                    SymbolNameCnv = 0
                    Exit Function
                End If
                If (Unit = 0) Then
                    NumCnvS(2, sz, Sz2)
                Else
                    NumCnvS(3, sz, Sz2)
                End If
                SymStr = SymStr + Sz2
                SymbolNameCnv = 1

            Case 5
                ' Builds the same three-size layout as typ 2 under the ths prefix. As there, only
                ' the first size is checked against the floor.
                SymStr = "ths"
                sz = DC_TBL(i).R(0)
                If (sz < 0.001) Then
                    SymbolNameCnv = 0
                    Exit Function
                End If
                If (Unit = 0) Then
                    NumCnvS(2, sz, Sz2)
                Else
                    NumCnvS(3, sz, Sz2)
                End If
                SymStr = SymStr + Sz2
                SymStr = SymStr + "x"
                sz = DC_TBL(i).R(1)
                If (Unit = 0) Then
                    NumCnvS(2, sz, Sz2)
                Else
                    NumCnvS(3, sz, Sz2)
                End If
                SymStr = SymStr + Sz2
                SymStr = SymStr + "x0x4x"
                sz = DC_TBL(i).R(2)
                If (Unit = 0) Then
                    NumCnvS(2, sz, Sz2)
                Else
                    NumCnvS(3, sz, Sz2)
                End If
                SymStr = SymStr + Sz2
                SymbolNameCnv = 1

            Case 6
                ' Typ 6 differs from typ 5 only in the fixed fragment placed between R(1) and
                ' R(2), so the two produce names that differ in that middle part only.
                SymStr = "ths"
                sz = DC_TBL(i).R(0)
                If (sz < 0.001) Then
                    SymbolNameCnv = 0
                    Exit Function
                End If
                If (Unit = 0) Then
                    NumCnvS(2, sz, Sz2)
                Else
                    NumCnvS(3, sz, Sz2)
                End If
                SymStr = SymStr + Sz2
                SymStr = SymStr + "x"
                sz = DC_TBL(i).R(1)
                If (Unit = 0) Then
                    NumCnvS(2, sz, Sz2)
                Else
                    NumCnvS(3, sz, Sz2)
                End If
                SymStr = SymStr + Sz2
                SymStr = SymStr + "x45x4x"
                sz = DC_TBL(i).R(2)
                If (Unit = 0) Then
                    NumCnvS(2, sz, Sz2)
                Else
                    NumCnvS(3, sz, Sz2)
                End If
                SymStr = SymStr + Sz2
                SymbolNameCnv = 1

            Case 8
                ' The regular polygon name carries a size, a corner count and a third value, in
                ' the order R(0), R(1), R(2).
                SymStr = "c_rpolygon"
                sz = DC_TBL(i).R(0)
                If (sz < 0.001) Then
                    SymbolNameCnv = 0
                    Exit Function
                End If
                If (Unit = 0) Then
                    NumCnvS(2, sz, Sz2)
                Else
                    NumCnvS(3, sz, Sz2)
                End If
                ' The corner count is R(1) rounded by CInt, which rounds halves to even. For
                ' example, 0.4 becomes 0 and is rejected, 6.0 becomes 6, and 2.5 becomes 2. The
                ' size is formatted before this check, but nothing is appended until it passes.
                If (CInt(DC_TBL(i).R(1)) < 1) Then   '角数
                    SymbolNameCnv = 0
                    Exit Function
                End If
                SymStr = SymStr + Sz2
                SymStr = SymStr + "x"
                SymStr = SymStr + CStr(CInt(DC_TBL(i).R(1)))
                SymStr = SymStr + "x"
                ' R(2) is written with plain CStr, not through NumCnvS, so it is not affected by
                ' Unit and keeps the default string form of the Double, such as 30 or 22.5.
                SymStr = SymStr + CStr(DC_TBL(i).R(2))
                SymbolNameCnv = 1

                'AP_DONUT_R  
            Case 16
                ' Only R(0) and R(3) are used; R(1) and R(2) of this entry are not read. Only the
                ' first size is checked against the floor.
                SymStr = "donut_r"
                sz = DC_TBL(i).R(0)
                If (sz < 0.001) Then
                    SymbolNameCnv = 0
                    Exit Function
                End If
                If (Unit = 0) Then
                    NumCnvS(2, sz, Sz2)
                Else
                    NumCnvS(3, sz, Sz2)
                End If
                SymStr = SymStr + Sz2
                SymStr = SymStr + "x"
                sz = DC_TBL(i).R(3)
                If (Unit = 0) Then
                    NumCnvS(2, sz, Sz2)
                Else
                    NumCnvS(3, sz, Sz2)
                End If
                SymStr = SymStr + Sz2
                SymbolNameCnv = 1

                'AP_RECTANGLE 
                '<u.5 穴加工記号変換>真円の穴/線の加工記号がc_rect_r系ならば、donut_sr系に変換
            Case 17
                ' A rectangle whose sides match within 0.001 is written as donut_sr with R(0) and
                ' R(3). Otherwise it becomes c_rect_r with three values.
                If (System.Math.Abs(DC_TBL(i).R(0) - DC_TBL(i).R(1)) < 0.001) Then
                    SymStr = "donut_sr"
                    sz = DC_TBL(i).R(0)
                    If (sz < 0.001) Then
                        SymbolNameCnv = 0
                        Exit Function
                    End If
                    If (Unit = 0) Then
                        NumCnvS(2, sz, Sz2)
                    Else
                        NumCnv(3, sz, Sz2)
                    End If
                    SymStr = SymStr + Sz2
                    SymStr = SymStr + "x"
                    sz = DC_TBL(i).R(3)
                    If (Unit = 0) Then
                        NumCnvS(2, sz, Sz2)
                    Else
                        NumCnvS(3, sz, Sz2)
                    End If
                    SymStr = SymStr + Sz2
                    SymbolNameCnv = 1
                Else
                    ' The unequal-side form writes R(0) x R(1) x R(3); the first two must each be
                    ' at least 0.001, and R(3) is written unchecked.
                    SymStr = "c_rect_r"
                    sz = DC_TBL(i).R(0)
                    If (sz < 0.001) Then
                        SymbolNameCnv = 0
                        Exit Function
                    End If
                    If (Unit = 0) Then
                        NumCnvS(2, sz, Sz2)
                    Else
                        NumCnvS(3, sz, Sz2)
                    End If
                    SymStr = SymStr + Sz2
                    SymStr = SymStr + "x"
                    sz = DC_TBL(i).R(1)
                    If (sz < 0.001) Then
                        SymbolNameCnv = 0
                        Exit Function
                    End If
                    If (Unit = 0) Then
                        NumCnvS(2, sz, Sz2)
                    Else
                        NumCnvS(3, sz, Sz2)
                    End If
                    SymStr = SymStr + Sz2
                    SymStr = SymStr + "x"
                    sz = DC_TBL(i).R(3)
                    If (Unit = 0) Then
                        NumCnvS(2, sz, Sz2)
                    Else
                        NumCnvS(3, sz, Sz2)
                    End If
                    SymStr = SymStr + Sz2
                    SymbolNameCnv = 1
                End If

                'AP_OVAL_R 
            Case 19
                ' Same R(0) x R(1) x R(3) layout and checks as c_rect_r, under the c_oval_r
                ' prefix.
                SymStr = "c_oval_r"
                sz = DC_TBL(i).R(0)
                If (sz < 0.001) Then
                    SymbolNameCnv = 0
                    Exit Function
                End If
                If (Unit = 0) Then
                    NumCnvS(2, sz, Sz2)
                Else
                    NumCnvS(3, sz, Sz2)
                End If
                SymStr = SymStr + Sz2
                SymStr = SymStr + "x"
                sz = DC_TBL(i).R(1)
                If (sz < 0.001) Then
                    SymbolNameCnv = 0
                    Exit Function
                End If
                If (Unit = 0) Then
                    NumCnvS(2, sz, Sz2)
                Else
                    NumCnvS(3, sz, Sz2)
                End If
                SymStr = SymStr + Sz2
                SymStr = SymStr + "x"
                sz = DC_TBL(i).R(3)
                If (Unit = 0) Then
                    NumCnvS(2, sz, Sz2)
                Else
                    NumCnvS(3, sz, Sz2)
                End If
                SymStr = SymStr + Sz2
                SymbolNameCnv = 1

                'AP_CUTCIR_R 
            Case 20
                ' Follows the same three-value layout as c_oval_r: R(0) and R(1) are checked, and
                ' R(3) is written as is.
                SymStr = "c_cut_r"
                sz = DC_TBL(i).R(0)
                If (sz < 0.001) Then
                    SymbolNameCnv = 0
                    Exit Function
                End If
                If (Unit = 0) Then
                    NumCnvS(2, sz, Sz2)
                Else
                    NumCnvS(3, sz, Sz2)
                End If
                SymStr = SymStr + Sz2
                SymStr = SymStr + "x"
                sz = DC_TBL(i).R(1)
                If (sz < 0.001) Then
                    SymbolNameCnv = 0
                    Exit Function
                End If
                If (Unit = 0) Then
                    NumCnvS(2, sz, Sz2)
                Else
                    NumCnvS(3, sz, Sz2)
                End If
                SymStr = SymStr + Sz2
                SymStr = SymStr + "x"
                sz = DC_TBL(i).R(3)
                If (Unit = 0) Then
                    NumCnvS(2, sz, Sz2)
                Else
                    NumCnvS(3, sz, Sz2)
                End If
                SymStr = SymStr + Sz2
                SymbolNameCnv = 1

                'AP_RPOLY_R 
            Case 24
                ' Extends the typ 8 polygon name with a fourth field, giving R(0) x corner count x
                ' R(2) x R(3). Only R(3) of the added part is formatted by unit mode.
                SymStr = "c_rpolygon_r"
                sz = DC_TBL(i).R(0)
                If (sz < 0.001) Then
                    SymbolNameCnv = 0
                    Exit Function
                End If
                If (Unit = 0) Then
                    NumCnvS(2, sz, Sz2)
                Else
                    NumCnvS(3, sz, Sz2)
                End If
                ' Same corner-count rule as typ 8: CInt(R(1)) below 1 returns 0, with SymStr still
                ' holding only the prefix.
                If (CInt(DC_TBL(i).R(1)) < 1) Then   '角数
                    SymbolNameCnv = 0
                    Exit Function
                End If
                SymStr = SymStr + Sz2
                SymStr = SymStr + "x"
                SymStr = SymStr + CStr(CInt(DC_TBL(i).R(1)))
                SymStr = SymStr + "x"
                SymStr = SymStr + CStr(DC_TBL(i).R(2))
                SymStr = SymStr + "x"
                sz = DC_TBL(i).R(3)
                If (Unit = 0) Then
                    NumCnvS(2, sz, Sz2)
                Else
                    NumCnvS(3, sz, Sz2)
                End If
                SymStr = SymStr + Sz2
                SymbolNameCnv = 1

                'AP_DONUT_S  
            Case 32
                ' Writes R(0), R(3) and R(4), skipping R(1) and R(2). Only R(0) is checked against
                ' the floor.
                SymStr = "c_donut_s"
                sz = DC_TBL(i).R(0)
                If (sz < 0.001) Then
                    SymbolNameCnv = 0
                    Exit Function
                End If
                If (Unit = 0) Then
                    NumCnvS(2, sz, Sz2)
                Else
                    NumCnvS(3, sz, Sz2)
                End If
                SymStr = SymStr + Sz2
                SymStr = SymStr + "x"
                sz = DC_TBL(i).R(3)
                If (Unit = 0) Then
                    NumCnvS(2, sz, Sz2)
                Else
                    NumCnvS(3, sz, Sz2)
                End If
                SymStr = SymStr + Sz2
                SymStr = SymStr + "x"
                sz = DC_TBL(i).R(4)
                If (Unit = 0) Then
                    NumCnvS(2, sz, Sz2)
                Else
                    NumCnvS(3, sz, Sz2)
                End If
                SymStr = SymStr + Sz2
                SymbolNameCnv = 1

                '<u.4 穴加工記号変換>真円の穴/線の加工記号がdonut_s系かc_rect_s系ならば、donut_s系に変換
            Case 33
                ' Both pairs must match within 0.001 to take the short form: R(0) with R(1), and
                ' R(3) with R(4). For example, R = 2.0, 2.0, _, 1.0, 1.0 gives donut_s with R(0) x
                ' R(3). If R(4) were 1.5, the four-value c_rect_r form would be used instead. And
                ' evaluates both comparisons either way.
                If (System.Math.Abs(DC_TBL(i).R(0) - DC_TBL(i).R(1)) < 0.001 And _
                  System.Math.Abs(DC_TBL(i).R(3) - DC_TBL(i).R(4)) < 0.001) Then
                    'R0=R1＆R3=R4（真円の場合）→c_donut_*(R0(=R1)) x R3(=R4)
                    SymStr = "donut_s"
                    sz = DC_TBL(i).R(0)
                    If (sz < 0.001) Then
                        SymbolNameCnv = 0
                        Exit Function
                    End If
                    If (Unit = 0) Then
                        NumCnvS(2, sz, Sz2)
                    Else
                        NumCnvS(3, sz, Sz2)
                    End If
                    SymStr = SymStr + Sz2
                    SymStr = SymStr + "x"
                    sz = DC_TBL(i).R(3)
                    If (Unit = 0) Then
                        NumCnvS(2, sz, Sz2)
                    Else
                        NumCnvS(3, sz, Sz2)
                    End If
                    SymStr = SymStr + Sz2
                    SymbolNameCnv = 1
                Else
                    '楕円の場合→c_rect_r(R0 x R1 x R3 x R4)
                    SymStr = "c_rect_r"
                    ' The fallback writes all four values R(0), R(1), R(3), R(4). Only the first
                    ' two are held to the 0.001 floor.
                    sz = DC_TBL(i).R(0)
                    If (sz < 0.001) Then
                        SymbolNameCnv = 0
                        Exit Function
                    End If
                    If (Unit = 0) Then
                        NumCnvS(2, sz, Sz2)
                    Else
                        NumCnvS(3, sz, Sz2)
                    End If
                    SymStr = SymStr + Sz2
                    SymStr = SymStr + "x"
                    sz = DC_TBL(i).R(1)
                    If (sz < 0.001) Then
                        SymbolNameCnv = 0
                        Exit Function
                    End If
                    If (Unit = 0) Then
                        NumCnvS(2, sz, Sz2)
                    Else
                        NumCnvS(3, sz, Sz2)
                    End If
                    SymStr = SymStr + Sz2
                    SymStr = SymStr + "x"
                    sz = DC_TBL(i).R(3)
                    If (Unit = 0) Then
                        NumCnvS(2, sz, Sz2)
                    Else
                        NumCnvS(3, sz, Sz2)
                    End If
                    SymStr = SymStr + Sz2
                    SymStr = SymStr + "x"
                    sz = DC_TBL(i).R(4)
                    If (Unit = 0) Then
                        NumCnvS(2, sz, Sz2)
                    Else
                        NumCnvS(3, sz, Sz2)
                    End If
                    SymStr = SymStr + Sz2
                    SymbolNameCnv = 1
                End If

                'AP_OVAL_S  
            Case 35
                ' Four-value layout matching the typ 33 fallback: R(0) and R(1) are checked, and
                ' R(3) and R(4) are written unchecked.
                SymStr = "c_oval_s"
                sz = DC_TBL(i).R(0)
                If (sz < 0.001) Then
                    SymbolNameCnv = 0
                    Exit Function
                End If
                If (Unit = 0) Then
                    NumCnvS(2, sz, Sz2)
                Else
                    NumCnvS(3, sz, Sz2)
                End If
                SymStr = SymStr + Sz2
                SymStr = SymStr + "x"
                sz = DC_TBL(i).R(1)
                If (sz < 0.001) Then
                    SymbolNameCnv = 0
                    Exit Function
                End If
                If (Unit = 0) Then
                    NumCnvS(2, sz, Sz2)
                Else
                    NumCnvS(3, sz, Sz2)
                End If
                SymStr = SymStr + Sz2
                SymStr = SymStr + "x"
                sz = DC_TBL(i).R(3)
                If (Unit = 0) Then
                    NumCnvS(2, sz, Sz2)
                Else
                    NumCnvS(3, sz, Sz2)
                End If
                SymStr = SymStr + Sz2
                SymStr = SymStr + "x"
                sz = DC_TBL(i).R(4)
                If (Unit = 0) Then
                    NumCnvS(2, sz, Sz2)
                Else
                    NumCnvS(3, sz, Sz2)
                End If
                SymStr = SymStr + Sz2
                SymbolNameCnv = 1

                'AP_CUTCIR_S 
            Case 36
                ' The same four-value order and checks as c_oval_s, under the c_cut_s prefix.
                SymStr = "c_cut_s"
                sz = DC_TBL(i).R(0)
                If (sz < 0.001) Then
                    SymbolNameCnv = 0
                    Exit Function
                End If
                If (Unit = 0) Then
                    NumCnvS(2, sz, Sz2)
                Else
                    NumCnvS(3, sz, Sz2)
                End If
                SymStr = SymStr + Sz2
                SymStr = SymStr + "x"
                sz = DC_TBL(i).R(1)
                If (sz < 0.001) Then
                    SymbolNameCnv = 0
                    Exit Function
                End If
                If (Unit = 0) Then
                    NumCnvS(2, sz, Sz2)
                Else
                    NumCnvS(3, sz, Sz2)
                End If
                SymStr = SymStr + Sz2
                SymStr = SymStr + "x"
                sz = DC_TBL(i).R(3)
                If (Unit = 0) Then
                    NumCnvS(2, sz, Sz2)
                Else
                    NumCnvS(3, sz, Sz2)
                End If
                SymStr = SymStr + Sz2
                SymStr = SymStr + "x"
                sz = DC_TBL(i).R(4)
                If (Unit = 0) Then
                    NumCnvS(2, sz, Sz2)
                Else
                    NumCnvS(3, sz, Sz2)
                End If
                SymStr = SymStr + Sz2
                SymbolNameCnv = 1

                'AP_RPOLY_S 
            Case 40
                SymStr = "c_rpolygon_s"
                sz = DC_TBL(i).R(0)
                If (sz < 0.001) Then
                    SymbolNameCnv = 0
                    Exit Function
                End If
                ' Here the corner count is validated before the size is formatted. The order does
                ' not change the result, because nothing is appended until both checks pass.
                If (CInt(DC_TBL(i).R(1)) < 1) Then   '角数
                    SymbolNameCnv = 0
                    Exit Function
                End If
                If (Unit = 0) Then
                    NumCnvS(2, sz, Sz2)
                Else
                    NumCnvS(3, sz, Sz2)
                End If
                ' The full name has six fields: R(0), rounded R(1), raw CStr of R(2), then R(3)
                ' and R(4) in unit format.
                SymStr = SymStr + Sz2
                SymStr = SymStr + "x"
                SymStr = SymStr + CStr(CInt(DC_TBL(i).R(1)))
                SymStr = SymStr + "x"
                SymStr = SymStr + CStr(DC_TBL(i).R(2))
                SymStr = SymStr + "x"
                sz = DC_TBL(i).R(3)
                If (Unit = 0) Then
                    NumCnvS(2, sz, Sz2)
                Else
                    NumCnvS(3, sz, Sz2)
                End If
                SymStr = SymStr + Sz2
                SymStr = SymStr + "x"
                sz = DC_TBL(i).R(4)
                If (Unit = 0) Then
                    NumCnvS(2, sz, Sz2)
                Else
                    NumCnvS(3, sz, Sz2)
                End If
                SymStr = SymStr + Sz2
                SymbolNameCnv = 1

            Case 15
                ' Typ 15 does not use sizes. R(0) holds a name number that is looked up in
                ' CAPMDTable, and the pieces found are appended to the "c_" prefix.
                SymStr = "c_"
                ' CInt rounds R(0) to the nearest whole number, halves to even, before it is
                ' compared with the NameNo fields.
                pn = CInt(DC_TBL(i).R(0))
                ' CAPMDTable follows the same layout as DC_TBL: element 0 holds the entry count in
                ' NameNo, and entries run from 1. j is reused here after its earlier role as the
                ' DC_TBL count.
                For j = 1 To CAPMDTable(0).NameNo
                    If (pn = CAPMDTable(j).NameNo) Then
                        ' A negative MIndex or DIndex means that part is absent. Each present part
                        ' is appended in a fixed order: the CAPMSet row 0 text first, then the
                        ' CAPDSet text.
                        If (CAPMDTable(j).MIndex >= 0) Then
                            SymStr = SymStr + CAPMSet(0, CAPMDTable(j).MIndex)
                        End If
                        If (CAPMDTable(j).DIndex >= 0) Then
                            SymStr = SymStr + CAPDSet(CAPMDTable(j).DIndex)
                        End If
                        ' Stops at the first matching NameNo, so later entries with the same
                        ' number are ignored.
                        Exit For
                    End If
                Next j
                ' This branch returns 1 even when no NameNo matches, in which case SymStr is just
                ' "c_". No 0.001 check applies here.
                SymbolNameCnv = 1

        End Select

    End Function

    'ODB++ pth変換時の円を作成するメソッド(穴1000以下) ODB++出力CAP用暫定
    Private Sub SymCirclePut(ByVal flg As Integer, ByVal cx As Double, ByVal cy As Double, ByVal cr As Double, ByRef PutData As ArrayList)
        ' Appends three text records to PutData that describe one circle as a contour: an OB start
        ' record, an OC record, and an OE end record. PutData must already be a created ArrayList;
        ' the records are added after whatever it already holds.
        Dim PutStr As String
        Dim str As String

        ' The contour starts at the leftmost point of the circle, (cx - cr, cy). For example,
        ' center (5, 2) with radius 1 starts at (4, 2). XY_CnvS turns that point into the text in
        ' str.
        XY_CnvS(cx - cr, cy, str)
        If flg = 0 Then '始点
            PutStr = "OB " + str + " I"
        Else    '=1 終点
            PutStr = "OB " + str + " I"
        End If
        ' The record is stored as an Object in the untyped ArrayList, so readers of PutData get
        ' the strings back as Object.
        PutData.Add(CObj(PutStr))

        ' The OC record reuses the start point in str as its end point before str is overwritten
        ' with the center below. This makes the arc return to where OB began, which closes the
        ' circle. Swapping these two steps would put the center in both places.
        PutStr = "OC " + str + " "
        XY_CnvS(cx, cy, str)
        PutStr = PutStr + str + " N"
        PutData.Add(CObj(PutStr))

        ' OE ends the contour opened by the OB record, so the three records must stay together and
        ' in this order in PutData.
        PutData.Add(CObj("OE"))
    End Sub
End Class
