' Converts one package definition from the input file into board-file records. Outline shapes are
' parsed from text records, a pad record is built for each pin, and an index entry is written that
' points at the new records. Records are appended to ActiveBoardFile.Bfdt from the end position
' held in slot 0 of the index, and the store grows by 1000 slots when full. The whole block is
' then copied onto a second component layer. Finally the package name is added to PKG with its
' index slot, and slot 0 is updated with the next free slot and the largest B_NO.
Option Strict Off
Option Explicit On
Imports System.Math
Imports DataSetLibrary.DataSet
Imports DataSetLibrary.FilePackage.BoadFileModule
Imports DataSetLibrary.FilePackage.FileLyoutModule
Imports Common.Declare_Nclstd
Imports Common.S_TBL_MODULE
Imports Common.BFIndex_MODULE
Partial Public Class ODBIn
    Inherits System.Windows.Forms.Form
#Region "Package アウトライン登録ルーチン"
    '********************************************************
    'Name   : PkgReg()
    'Note   : Package アウトライン登録ルーチン
    'Argment: PkgRec(r)   : Package名
    '         Ptbl(r)     : Pinコードテーブル
    '         pincnt(r)   : Pin数
    '         outrec(r)   : Outline Record
    '         outcnt(r)   : Outline Record 数
    '         outrec2(r)  : Outline Record 1
    '         outcnt2(r)  : Outline Record 1 数
    '********************************************************
    Private Function PkgReg(ByVal PkgRec As String, ByRef ptbl() As PinSet, ByVal pincnt As Integer, _
                               ByRef outrec() As String, ByVal outcnt As Integer, ByRef outrec2() As String, ByVal outcnt2 As Integer) As Integer
        Dim Pname As String
        Dim SN As Short
        Dim j As Integer
        Dim Psp As Short
        Dim x1, y1, x2, y2, h1 As Double
        Dim bno As Short, mm As Integer
        Dim pm As Integer
        Dim SF As Integer, L As Integer
        Dim m As Integer
        Dim i As Integer, j0 As Integer, j1 As Integer
        Dim DcdO As Integer, Dcd As Integer
        Dim R(4) As Single
        Dim sx1 As String
        Dim sno As Short
        Dim ip As Integer
        Dim j2 As Integer
        Dim Code As String
        Dim SUF As Integer
        Dim vtb(1) As Integer
        Dim X(4, 1) As Double
        Dim k, pi, pnn, k5 As Integer
        Dim pst As Short
        Dim Bix As BFIndex

        ' On any error control jumps to Exit_Renamed, where a type mismatch resumes at the next
        ' statement and any other error returns -1.
        On Error GoTo Exit_Renamed

        'Pkg名を獲得
        Pname = StrSep(PkgRec, " ", 1)

        ' j1 holds PKG's count before this package is added; PKG.Add receives it at the end.
        j1 = PKG.Count()

        '旧型ファイル用コード
        If PkgDcd < 0 Then

            'パッケージの疑似コード獲得
            y1 = 9999
            ' Picks the typ 0 D-code with the smallest R0 among codes below 10000. y1 starts at
            ' 9999 as a ceiling, so an R0 of 9999 or more is never picked, and PkgDcd stays
            ' negative if no code qualifies.
            For j = 1 To DC_TBL(0).cd
                If DC_TBL(j).typ = 0 Then
                    If DC_TBL(j).R0 < y1 And DC_TBL(j).cd < 10000 Then
                        y1 = DC_TBL(j).R0
                        PkgDcd = DC_TBL(j).cd
                    End If
                End If
            Next j
        End If
        ' m is the next free index slot, read from SP(0) of slot 0. The index is grown to m+1
        ' entries so that slot m can be written at the end.
        m = CInt(BF_IX(0).SP(0))
        ActiveBoardFile.Bfix.ReDimDatas(True, m + 1)
        bno = 0
        ' Finds the largest B_NO among slots 1 to m-1, and the new package gets one more. With
        ' B_NO values 3 and 7, bno ends at 8.
        For j = 1 To m - 1
            If BF_IX(j).B_NO > bno Then bno = CShort(BF_IX(j).B_NO)
        Next j
        bno = bno + 1
        ' i is the next free record position in Bfdt, read from EP(0) of slot 0. vtb(0) remembers
        ' where this package's records start.
        i = CInt(BF_IX(0).EP(0))
        vtb(0) = i
        ActiveBoardFile.Bfix.SetSP(m, 0, i)

        ' j2 tracks the current capacity of Bfdt. Before each SetAt, if i exceeds it, the store
        ' grows by 1000 and keeps its data.
        j2 = ActiveBoardFile.Bfdt.Count
        For j = 0 To outcnt - 1
            ' InStr finds the tag anywhere in the record, so the order of these ElseIf tests
            ' decides the branch when a record contains more than one tag.
            If InStr(outrec(j), "RC") > 0 Then
                ' An RC record gives corner x, y, width and height in fields 2 to 5. X receives
                ' the five points of a closed rectangle, with point 4 repeating point 0. For 0 0
                ' 10 5 in mm the points are (0,0),(10,0),(10,5),(0,5),(0,0).
                ReDim X(4, 1)
                x1 = StrSep(outrec(j), " ", 2)
                ' Unit 0 means inch input, so values are multiplied by 25.4 and records are stored
                ' in millimetres.
                If Unit = 0 Then     'inch
                    X(0, 0) = x1 * 25.4
                Else
                    X(0, 0) = x1
                End If
                X(3, 0) = X(0, 0)
                X(4, 0) = X(0, 0)
                y1 = StrSep(outrec(j), " ", 3)
                If Unit = 0 Then
                    X(0, 1) = y1 * 25.4
                Else
                    X(0, 1) = y1
                End If
                X(1, 1) = X(0, 1)
                X(4, 1) = X(0, 1)

                x2 = StrSep(outrec(j), " ", 4)
                If Unit = 0 Then
                    x2 = x2 * 25.4
                End If
                X(1, 0) = X(0, 0) + x2
                X(2, 0) = X(1, 0)

                x2 = StrSep(outrec(j), " ", 5)
                If Unit = 0 Then
                    x2 = x2 * 25.4
                End If
                X(2, 1) = X(0, 1) + x2
                X(3, 1) = X(2, 1)

                ' Writes one line record per edge, from point k to point k+1. RID 2 marks the
                ' first edge, RID 4 the last and RID 3 those between.
                For k = 0 To 3
                    TFDT.Initialize()
                    TFDT.flg = 1
                    TFDT.IID = 2
                    TFDT.L = CmpLayer(0)
                    TFDT.GNO = 0
                    If k = 0 Then
                        TFDT.RID = 2
                    ElseIf k = 3 Then
                        TFDT.RID = 4
                    Else
                        TFDT.RID = 3
                    End If
                    TFDT.typ = 1
                    TFDT.POJ = 1
                    TFDT.SGN = 99
                    TFDT.DCD = PkgDcd
                    TFDT.Lzok = 0
                    TFDT.R(0) = X(k, 0)
                    TFDT.R(1) = X(k, 1)
                    TFDT.R(2) = X(k + 1, 0)
                    TFDT.R(3) = X(k + 1, 1)
                    If i > j2 Then
                        j2 = j2 + 1000
                        ActiveBoardFile.Bfdt.ReDimDatas(True, j2)
                    End If
                    ActiveBoardFile.Bfdt.SetAt(i, TFDT)
                    i = i + 1
                Next k

            ElseIf InStr(outrec(j), "CR") > 0 Then
                x1 = CSng(StrSep(outrec(j), " ", 2))
                If Unit = 0 Then
                    x1 = x1 * 25.4
                End If
                y1 = CSng(StrSep(outrec(j), " ", 3))
                If Unit = 0 Then
                    y1 = y1 * 25.4
                End If
                x2 = CSng(StrSep(outrec(j), " ", 4))
                If Unit = 0 Then
                    x2 = x2 * 25.4
                End If
                TFDT.Initialize()
                TFDT.flg = 1
                TFDT.IID = 2
                TFDT.L = CmpLayer(0)
                TFDT.GNO = 0
                TFDT.RID = 1
                TFDT.typ = 3
                TFDT.POJ = 1
                TFDT.SGN = 99
                TFDT.DCD = PkgDcd
                TFDT.Lzok = 0
                TFDT.R(0) = x1
                TFDT.R(1) = y1
                TFDT.R(2) = x2
                If i > j2 Then
                    j2 = j2 + 1000
                    ActiveBoardFile.Bfdt.ReDimDatas(True, j2)
                End If
                ActiveBoardFile.Bfdt.SetAt(i, TFDT)
                i = i + 1

            ElseIf InStr(outrec(j), "SQ") > 0 Then
                ' In an SQ record, field 4 is used as a half-side, so the square spans x1±x2 and
                ' y1±x2. A centre of (5,5) with 2 gives corners (3,3),(7,3),(7,7),(3,7).
                ReDim X(4, 1)
                x1 = CSng(StrSep(outrec(j), " ", 2))
                If Unit = 0 Then
                    x1 = x1 * 25.4
                End If
                y1 = CSng(StrSep(outrec(j), " ", 3))
                If Unit = 0 Then
                    y1 = y1 * 25.4
                End If
                x2 = CSng(StrSep(outrec(j), " ", 4))
                If Unit = 0 Then
                    x2 = x2 * 25.4
                End If

                X(0, 0) = x1 - x2
                X(3, 0) = X(0, 0)
                X(4, 0) = X(0, 0)

                X(1, 0) = x1 + x2
                X(2, 0) = X(1, 0)

                X(0, 1) = y1 - x2
                X(1, 1) = X(0, 1)
                X(4, 1) = X(0, 1)

                X(2, 1) = y1 + x2
                X(3, 1) = X(2, 1)

                For k = 0 To 3
                    TFDT.Initialize()
                    TFDT.flg = 1
                    TFDT.IID = 2
                    TFDT.L = CmpLayer(0)
                    TFDT.GNO = 0
                    If k = 0 Then
                        TFDT.RID = 2
                    ElseIf k = 3 Then
                        TFDT.RID = 4
                    Else
                        TFDT.RID = 3
                    End If
                    TFDT.typ = 1
                    TFDT.POJ = 1
                    TFDT.SGN = 99
                    TFDT.DCD = PkgDcd
                    TFDT.Lzok = 0
                    TFDT.R(0) = X(k, 0)
                    TFDT.R(1) = X(k, 1)
                    TFDT.R(2) = X(k + 1, 0)
                    TFDT.R(3) = X(k + 1, 1)
                    If i > j2 Then
                        j2 = j2 + 1000
                        ActiveBoardFile.Bfdt.ReDimDatas(True, j2)
                    End If
                    ActiveBoardFile.Bfdt.SetAt(i, TFDT)
                    i = i + 1
                Next k

            ElseIf InStr(outrec(j), "CT") > 0 Then
                ' CT opens a custom outline block. PkgOutlineCnv starts with command 6, and SUF is
                ' set so that the following lines are read as outline steps until CE.
                Code = UCase(StrSep(outrec(j), " ", 2))
                PkgOutlineCnv(6, 0, 0.0, 0.0, CmpLayer(0), i, j2)
                SUF = 1
            ElseIf InStr(outrec(j), "CE") > 0 Then
                ' CE closes the block with command 5 only if a CT came before it. SUF is reset, so
                ' lines are ignored until the next CT.
                If SUF > 0 Then
                    PkgOutlineCnv(5, 0, 0.0, 0.0, CmpLayer(0), i, j2)
                End If
                SUF = 0
            ElseIf SUF > 0 Then
                Code = StrSep(outrec(j), " ", 1)
                ' Inside a block, the first field selects the step. OB passes a point with SN 0
                ' when field 4 is "I" and SN 1 otherwise; NumCnv converts the coordinate text
                ' according to Unit.
                If Code = "OB" Then
                    Code = StrSep(outrec(j), " ", 2)
                    NumCnv(Unit, x1, Code)
                    Code = StrSep(outrec(j), " ", 3)
                    NumCnv(Unit, y1, Code)
                    Code = UCase(StrSep(outrec(j), " ", 4))
                    If Code = "I" Then
                        SN = 0
                    Else
                        SN = 1
                    End If
                    PkgOutlineCnv(1, SN, x1, y1, CmpLayer(0), i, j2)
                ElseIf Code = "OS" Then
                    Code = StrSep(outrec(j), " ", 2)
                    NumCnv(Unit, x1, Code)
                    Code = StrSep(outrec(j), " ", 3)
                    NumCnv(Unit, y1, Code)
                    PkgOutlineCnv(2, 0, x1, y1, 0, 0, 0)
                ElseIf Code = "OC" Then
                    Code = StrSep(outrec(j), " ", 2)
                    NumCnv(Unit, x1, Code)
                    Code = StrSep(outrec(j), " ", 3)
                    NumCnv(Unit, y1, Code)
                    Code = StrSep(outrec(j), " ", 4)
                    NumCnv(Unit, y2, Code)
                    Code = StrSep(outrec(j), " ", 5)
                    NumCnv(Unit, x2, Code)
                    Code = StrSep(outrec(j), " ", 6)
                    If Code = "N" Then
                        SN = 0
                    Else
                        SN = 1
                    End If
                    PkgOutlineCnv(3, SN, y2, x2, 0, 0, 0)
                    PkgOutlineCnv(2, 0, x1, y1, 0, 0, 0)
                ElseIf Code = "OE" Then
                    PkgOutlineCnv(4, 0, 0.0, 0.0, CmpLayer(0), 0, 0)
                End If
            End If
        Next j
        '部品用コード
        Psp = 0
        ' mm is the next pin number, given to pins whose numeric name is negative.
        mm = 1
        For j = 0 To pincnt - 1
            ' With ftype below 4 the pad size comes from w and h; otherwise the pad shape is read
            ' from outrec2.
            If ptbl(j).ftype < 4 Then
                x2 = ptbl(j).w
                ' A pin whose width is under 0.001 is skipped and gets no record.
                If x2 < 0.001 Then
                    GoTo NextPin
                End If
                ' An h near zero marks a round pad: the width is doubled, and SN 0 restricts
                ' matching to typ 0 D-codes. When w and h are equal within 0.001, both are
                ' doubled; otherwise they are used as given.
                If ptbl(j).h <= 0.0001 Then          'dia
                    SN = 0
                    h1 = 0
                    x2 = x2 * 2
                Else
                    SN = 1
                    h1 = ptbl(j).h
                    If h1 < 0.001 Then
                        GoTo NextPin
                    End If
                    If Abs(x2 - h1) < 0.001 Then
                        x2 = x2 * 2
                        h1 = h1 * 2
                    End If
                End If
                DcdO = -1
                ' Pins whose type is not 2 become SF 13 records that refer to a stack entry. Type
                ' 2 pins become SF 2 records that refer to a D-code directly.
                If ptbl(j).type <> 2 Then ' RECT:CPAD 
                    SF = 13             'PAD
                    SUF = -1
                    ' For each stack entry, looks up the D-code whose size matches within 0.0001,
                    ' and keeps the first match in SUF. The entry is accepted only if its DC(2)
                    ' and DC(3) both equal that D-code, and DcdO then becomes the entry's SCD.
                    For sno = 1 To ST_TABL(0).SCD
                        For Dcd = 1 To DC_TBL(0).cd
                            If DC_TBL(Dcd).typ = 0 And SN = 0 Then
                                If Abs(DC_TBL(Dcd).R0 - x2) < 0.0001 And DC_TBL(Dcd).cd < 10000 Then
                                    DcdO = DC_TBL(Dcd).cd
                                    Exit For
                                End If
                            ElseIf DC_TBL(Dcd).typ = 1 And SN > 0 Then
                                If Abs(DC_TBL(Dcd).R0 - x2) < 0.0001 And Abs(DC_TBL(Dcd).R1 - h1) < 0.0001 And DC_TBL(Dcd).cd < 10000 Then
                                    DcdO = DC_TBL(Dcd).cd
                                    Exit For
                                End If
                            End If
                        Next Dcd
                        If DcdO > 0 Then
                            If SUF < 0 Then SUF = DcdO
                            If ST_TABL(sno).DC(2) = DcdO And ST_TABL(sno).DC(3) = DcdO Then
                                DcdO = ST_TABL(sno).SCD
                                Exit For
                            Else
                                DcdO = -1
                            End If
                        End If
                    Next sno
                    ' When no stack entry fits, a new D-code is created only if no matching D-code
                    ' was found (SUF is still -1). A new stack entry is then added with DC(2) and
                    ' DC(3) set to that code.
                    If DcdO < 0 Then
                        If SUF < 0 Then
                            ' R holds the aperture size: R(0) is the width or diameter and R(1)
                            ' the height of a rectangle. pst 1 selects the rectangle shape.
                            For ip = 0 To 4
                                R(ip) = 0
                            Next ip
                            pst = 0
                            If SN <> 0 Then
                                pst = 1
                                R(0) = x2
                                R(1) = h1
                            Else
                                pst = 0
                                R(0) = x2
                            End If
                            SUF = ActiveBoardFile.Apt.AddNewDCode(0, pst, R)
                        End If
                        Dim st As New S_TBL
                        For L = 0 To 7
                            st.DC(L) = 0
                        Next
                        st.DC(2) = CShort(SUF)
                        st.DC(3) = CShort(SUF)
                        st.NTH = 0
                        ' The new SCD is one more than the SCD of the last entry in ST_TABL.
                        st.SCD = CShort(ST_TABL(ST_TABL(0).SCD).SCD + 1)      '04.08.20 変更
                        ActiveBoardFile.Stack.Add(st)
                        DcdO = st.SCD
                    End If
                Else ' PAD:CPAD
                    SF = 2              'CPAD
                    ' Uses the same size match as above, but the matching D-code itself becomes
                    ' DcdO, and a new D-code is created when none matches.
                    For Dcd = 1 To DC_TBL(0).cd
                        If DC_TBL(Dcd).typ = 0 And SN = 0 Then
                            If Abs(DC_TBL(Dcd).R0 - x2) < 0.0001 And DC_TBL(Dcd).cd < 10000 Then
                                DcdO = DC_TBL(Dcd).cd
                                Exit For
                            End If
                        ElseIf DC_TBL(Dcd).typ = 1 And SN > 0 Then
                            If Abs(DC_TBL(Dcd).R0 - x2) < 0.0001 And Abs(DC_TBL(Dcd).R1 - h1) < 0.0001 And DC_TBL(Dcd).cd < 10000 Then
                                DcdO = DC_TBL(Dcd).cd
                                Exit For
                            End If
                        End If
                    Next Dcd
                    If DcdO < 0 Then
                        For ip = 0 To 4
                            R(ip) = 0
                        Next ip
                        pst = 0
                        If SN <> 0 Then
                            pst = 1
                            R(0) = x2
                            R(1) = h1
                        Else
                            pst = 0
                            R(0) = x2
                        End If
                        DcdO = ActiveBoardFile.Apt.AddNewDCode(0, pst, R)
                    End If
                End If
            Else
                ' Reads outrec2 from Psp onward, so each such pin uses the next C...CE block. Psp
                ' moves past the CE line, so the next pin starts after it.
                For j0 = Psp To CInt(outcnt2 - 1)
                    sx1 = outrec2(j0)
                    Code = Strings.Left(UCase(sx1), 1)
                    If Code = "C" Then
                        Code = UCase(StrSep(sx1, " ", 1))
                        If Code = "CE" Then
                            ' At CE, SurfaceCnv command 17 returns the resulting code through SN,
                            ' which becomes DcdO when positive.
                            SurfaceCnv(17, SN, 0.0, 0.0, 0, 0, 0)
                            If SN > 0 Then DcdO = CInt(SN)
                            Psp = CShort(j0 + 1)
                            Exit For
                        Else
                            Code = UCase(StrSep(sx1, " ", 2))
                            SurfaceCnv(6, SN, 0.0, 0.0, 0, 0, 0)
                        End If
                    ElseIf Code = "O" Then
                        Code = Strings.Left(UCase(sx1), 2)
                        If Code = "OB" Then
                            Code = StrSep(sx1, " ", 2)
                            NumCnv(Unit, x1, Code)
                            Code = StrSep(sx1, " ", 3)
                            NumCnv(Unit, y1, Code)
                            Code = UCase(StrSep(sx1, " ", 4))
                            If Code = "I" Then
                                SN = 0
                            Else
                                SN = 1
                            End If
                            SurfaceCnv(7, SN, x1, y1, 0, 0, 0)
                        ElseIf Code = "OS" Then
                            Code = StrSep(sx1, " ", 2)
                            NumCnv(Unit, x1, Code)
                            Code = StrSep(sx1, " ", 3)
                            NumCnv(Unit, y1, Code)
                            SurfaceCnv(8, 0, x1, y1, 0, 0, 0)
                        ElseIf Code = "OC" Then
                            Code = StrSep(sx1, " ", 2)
                            NumCnv(Unit, x1, Code)
                            Code = StrSep(sx1, " ", 3)
                            NumCnv(Unit, y1, Code)
                            Code = StrSep(sx1, " ", 4)
                            NumCnv(Unit, y2, Code)
                            Code = StrSep(sx1, " ", 5)
                            NumCnv(Unit, x2, Code)
                            Code = StrSep(sx1, " ", 6)
                            If Code = "N" Then
                                SN = 0
                            Else
                                SN = 1
                            End If
                            SurfaceCnv(9, SN, y2, x2, 0, 0, 0)
                            SurfaceCnv(8, 0, x1, y1, 0, 0, 0)
                        ElseIf Code = "OE" Then
                            SurfaceCnv(10, 0, 0.0, 0.0, 0, 0, 0)
                        End If
                    End If
                Next j0
                ' If the surface block yields no code, the whole call returns -1 and the records
                ' already written stay in place.
                If DcdO > 0 Then
                    If ptbl(j).type <> 2 Then   'RECT:CPAD 
                        SF = 13
                        SUF = DcdO
                        DcdO = -1
                        ' Looks for a stack entry whose DC(2) and DC(3) equal SUF and whose other
                        ' six DC slots are all 0. The loop does not stop on a match, so the last
                        ' such entry wins.
                        For sno = 1 To ST_TABL(0).SCD
                            SN = 1
                            For ip = 0 To 7
                                If ip = 2 Or ip = 3 Then
                                    If ST_TABL(sno).DC(ip) <> SUF Then
                                        SN = 0
                                        Exit For
                                    Else
                                        Continue For
                                    End If
                                End If
                                If ST_TABL(sno).DC(ip) <> 0 Then
                                    SN = 0
                                    Exit For
                                End If
                            Next ip
                            If SN <> 0 Then DcdO = ST_TABL(sno).SCD
                        Next sno
                        If DcdO < 0 Then
                            Dim st As New S_TBL
                            For L = 0 To 7
                                st.DC(L) = 0
                            Next
                            st.DC(2) = CShort(SUF)
                            st.DC(3) = CShort(SUF)
                            st.NTH = 0
                            st.SCD = CShort(ST_TABL(ST_TABL(0).SCD).SCD + 1)      '04.08.20 変更
                            ActiveBoardFile.Stack.Add(st)
                            DcdO = st.SCD
                        End If
                    Else ' PAD:CPAD 
                        SF = 2
                    End If
                Else
                    Return -1
                End If
            End If
            ' Builds the pin record at the pin position. SF 13 records go on layer 272 with IID 8,
            ' and SF 2 records go on the first component layer with IID 2.
            TFDT.Initialize()
            TFDT.flg = 1
            TFDT.DCD = CShort(DcdO)
            TFDT.GNO = 0
            TFDT.HZOK = 0
            If SF = 13 Then
                TFDT.IID = 8
                TFDT.L = 272
            Else
                TFDT.IID = 2
                TFDT.L = CmpLayer(0)
            End If
            TFDT.Lzok = 0
            TFDT.psg = 0
            TFDT.SGN = 99
            TFDT.RID = 1
            TFDT.typ = CByte(SF)  '0:dcode,1:dline,2:cpad,3:cline,4:cicle
            TFDT.POJ = 1
            TFDT.R(0) = ptbl(j).X
            TFDT.R(1) = ptbl(j).Y
            TFDT.R(7) = -1
            ' R(7) stays -1 when the name is empty or not an integer. A numeric name sets R(7), a
            ' negative one is replaced by mm, and mm moves past the number given. Names 5 and -1
            ' give 5 and then 6.
            If ptbl(j).Name.Length > 0 Then
                If Integer.TryParse(ptbl(j).Name, pi) Then
                    TFDT.R(7) = pi       'ﾋﾟﾝnoの設定
                    If TFDT.R(7) < 0 Then
                        '04.08.21 変更　同じﾋﾟﾝNo対策
                        TFDT.R(7) = mm
                        mm = mm + 1
                    Else
                        mm = CShort(TFDT.R(7) + 1)
                    End If
                End If
                WW1(0).Initialize()
                GETFIELD_TFDT(TFDT, WW1(0))
                '04.08.20 　ｻｰｷｯﾄ対策 
                ' PKGのwkにﾋﾟﾝ名を付加していたがCD3000に合わせて
                ' ﾋﾟﾝに付ける事に変更した。
                For k = 0 To 7
                    ' Clears the first eight character slots, then stores the name's character
                    ' codes one per slot using Asc.
                    WW1(0).c(k) = 0
                Next k
                For k = 0 To ptbl(j).Name.Length - 1
                    WW1(0).c(k) = Asc(ptbl(j).Name.Substring(k, 1))
                Next
                PUTFIELD_TFDT(TFDT, WW1(0))
            End If
            ' For stack pads, sets L(0) and L(67) to 1 and L(1) to the layer count minus one. Each
            ' layer then gets 3 by default, or 2 when its first Pcnv entry has an L_ZOK from 61 to
            ' 120.
            If SF = 13 Then
                WW1(0).Initialize()
                GETFIELD_TFDT(TFDT, WW1(0))
                WW1(0).L(67) = 1
                WW1(0).L(0) = 1
                WW1(0).L(1) = PL_TBL(0).PNo - 1     '1..3..
                For pnn = 1 To PL_TBL(0).PNo - 1   '04.07.29変更
                    WW1(0).L(pnn + 1) = 3        '04.08.20変更
                    For k5 = 1 To Pcnv(0).PNo
                        If Pcnv(k5).PNo = pnn Then
                            ' Both branches exit, so only the first Pcnv entry with that PNo is
                            ' checked.
                            If (Pcnv(k5).L_ZOK > 60 And Pcnv(k5).L_ZOK < 121) Then
                                WW1(0).L(pnn + 1) = 2
                                Exit For
                            Else
                                Exit For
                            End If
                        End If
                    Next
                Next
                PUTFIELD_TFDT(TFDT, WW1(0))
            End If
            If i > j2 Then
                j2 = j2 + 1000
                ActiveBoardFile.Bfdt.ReDimDatas(True, j2)
            End If
            ActiveBoardFile.Bfdt.SetAt(i, TFDT)
            i = i + 1
NextPin:
        Next j

        'パッケージインデックスデータ作成
        Bix = BF_IX(m)
        Bix.flg = 1
        Bix.IID = 102
        Bix.BTYP = 0
        Bix.HFLG = 0
        Bix.YMD1_String = Today()
        Bix.YMD2_String = Today()
        Bix.B_NM_String = Pname
        Bix.SP(0) = CSng(vtb(0))
        Bix.EP(0) = CSng(i)
        ' EP(0) of slot 0 is moved to i, past this package's records, before the mirrored copy is
        ' appended.
        ActiveBoardFile.Bfix.SetEP(0, 0, i)
        Bix.h = 0
        Bix.BZ = 0
        Bix.TNO = CShort(pincnt)
        Bix.B_NO = bno
        Bix.mx(0) = 0
        Bix.mx(1) = 0
        Bix.my_Renamed(0) = 0
        Bix.my_Renamed(1) = 0
        Bix.GT(0) = 0
        Bix.VT(0) = 0
        vtb(1) = i
        mm = 0
        ' Copies each record from vtb(0) to i-1 into the block that starts at vtb(1), after
        ' Mrr_TFDT acts on the loaded TFDT, and assigns the second component layer. Ten records at
        ' 100 to 109 yield copies at 110 to 119.
        For pm = vtb(0) To CInt(i - 1)
            TFDT = ActiveBoardFile.Bfdt.GetAt(pm)

            Mrr_TFDT(1, 0, 0, False, 1)
            TFDT.L = CmpLayer(1)
            If vtb(1) + pm > j2 Then
                j2 = j2 + 1000
                ActiveBoardFile.Bfdt.ReDimDatas(True, j2)
            End If
            ActiveBoardFile.Bfdt.SetAt(vtb(1) + mm, TFDT)
            mm = mm + 1
        Next pm
        ' The copy's range goes into SP(1) and EP(1), and the end position in slot 0 is moved past
        ' it.
        Bix.SP(1) = CSng(vtb(1))
        Bix.EP(1) = CSng(vtb(1) + mm)
        ActiveBoardFile.Bfix.SetEP(0, 0, CInt(vtb(1) + mm))

        ' Get_Part_MAX is called before the entry is stored in slot m.
        Get_Part_MAX(m, Bix)
        ActiveBoardFile.Bfix.SetAt(m, Bix)
        ' Registers the name with its index slot. Slot 0's SP(0) then becomes the next free slot
        ' and its B_NO the largest package number.
        PKG.Add(j1, Pname, m)
        m = m + 1
        ActiveBoardFile.Bfix.SetSP(0, 0, m)
        Bix = ActiveBoardFile.Bfix.GetAt(0)
        Bix.B_NO = bno
        ActiveBoardFile.Bfix.SetAt(0, Bix)
        Return PkgReg

Exit_Renamed:
        ' Error 13 is a type mismatch, such as a non-numeric field met by a conversion. Resume
        ' Next skips the failing statement, so its target keeps its previous value and the import
        ' goes on. Any other error ends the function with -1.
        If Err.Number = 13 Then Resume Next
        Return -1
    End Function
#End Region

End Class
