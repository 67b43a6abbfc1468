Imports Common

Namespace FilePackage
Partial Friend Class ParameterPtnFileBuilder

    ''' <summary>
    ''' PTN ファイル読込み。PutPtnFile の書く [PatternLine] [PatternVia] [PatternTaper] [PatternAreaDRC]
    ''' を読む。ファイルが無い時は InitializePtn の値のまま True を返す。
    ''' </summary>
    Private Function GetPtnFile(ByRef myFile As ParameterPtnFile) As Boolean
        Dim fnm As String = FileUtility.ChangeExtention(myFile.Name, "PTN")
        ' Both flags are cleared before the existence check. A missing file therefore leaves them
        ' False, and they become True only if a table is actually filled below.
        myFile.fWD_TBL = False
        myFile.fST_TBL = False
        If Not FileUtility.GetFileExists(fnm) Then Return True

        ' In apt and stk, element 0 holds the entry count (apt(0).cd, stk(0).SCD), and the real
        ' entries start at index 1.
        Dim apt() As DCAPT_MODULE.DCAPT = myFile.Parent.Apt.ToArray()
        Dim stk() As S_TBL_MODULE.S_TBL = myFile.Parent.Stack.ToArray()
        ' Valid layer numbers run from 1 to pno-1. nRow sizes codes and fp1, and index 0 of both
        ' is unused.
        Dim pno As Integer = myFile.Parent.PLayer.DataCount
        Dim nRow As Integer = myFile.Parent.PLayer.Count - 1
        Dim codes(nRow) As List(Of DCAPT_MODULE.DCAPT)
        Dim stc As New List(Of S_TBL_MODULE.S_TBL)
        Dim fp1(nRow) As Integer
        Dim p(6) As Integer
        Dim fld As String = ""
        Dim sect As Integer = 0
        Dim k As Integer

        ' fp1: 1 なら通常層, 2 なら TF_IX の POJ = 2 の層
        For k = 1 To nRow
            codes(k) = New List(Of DCAPT_MODULE.DCAPT)
            fp1(k) = 1
        Next k
        ' Tfix entries 1 to 255 are scanned. An entry with flg = 1 and POJ = 2 marks its PNo layer
        ' as 2, which ViaValid uses to pick land type 2.
        For k = 1 To 255
            If myFile.Parent.Tfix._datas(k).flg = 1 And myFile.Parent.Tfix._datas(k).POJ = 2 Then fp1(myFile.Parent.Tfix._datas(k).PNo) = 2
        Next k

        Try
            Using reader As New IO.StreamReader(fnm, FileUtility.Encode)
                Do
                    Dim ln As String = GetOneLine(reader, True, True)
                    If ln Is Nothing Then Exit Do
                    If ln = "" OrElse ln.StartsWith(";") Then Continue Do
                    If ln.StartsWith("[") Then
                        ' 知らない見出しの後の行は、前の見出しの続きとして読む
                        k = GetKeywordIndex(myFile.ptnkwd, ln)
                        ' sect stays 0 until the first known heading, and the Select below has no
                        ' case 0, so lines before any known heading are ignored.
                        If k >= 0 Then sect = k + 1
                        Continue Do
                    End If
                    ' Lines without "=" are skipped. key is the text before the first "=", and wrd
                    ' is everything after it.
                    Dim eq As Integer = InStr(ln, "=")
                    If eq = 0 Then Continue Do
                    Dim key As String = Left(ln, eq - 1)
                    Dim wrd As String = Mid(ln, eq + 1)
                    GetVal(wrd)

                    Select Case sect
                        Case 1
                            ' dcode= は全層, dcodeN= は層 N だけに足す
                            If Not key.StartsWith("dcode") Then Continue Do
                            ' For "dcode3", Mid gives "3", so lay = 3. For plain "dcode", lay is
                            ' 0, and the range check below is skipped for it.
                            Dim lay As Integer = CInt(Val(Mid(key, 6)))
                            If key <> "dcode" AndAlso (lay < 1 Or lay >= pno) Then Continue Do
                            ' This is a linear search by D code. If no aperture matches, the loop
                            ' ends with k = apt(0).cd + 1; for example, with 5 apertures k becomes
                            ' 6, and the line is dropped.
                            For k = 1 To apt(0).cd
                                If apt(k).cd = Val(wrd) Then Exit For
                            Next k
                            If k > apt(0).cd Then Continue Do
                            For n As Integer = 1 To pno - 1
                                If key = "dcode" OrElse n = lay Then codes(n).Add(apt(k))
                            Next n
                        Case 2
                            If key = "stackcode" Then
                                ' Only the first stack entry whose SCD matches is added. An
                                ' unmatched code is dropped.
                                For k = 1 To stk(0).SCD
                                    If stk(k).SCD = Val(wrd) Then stc.Add(stk(k)) : Exit For
                                Next k
                            ElseIf key = "via" Then
                                'GenNo1,GenNo2,stack No,Base1,Base2,Land1,Land2
                                For k = 0 To 6
                                    GetComma(wrd, fld)
                                    p(k) = CInt(Val(fld))
                                Next k
                                ' ViaValid may overwrite p(3) to p(6) with defaults, so the stored
                                ' Via uses those filled-in values.
                                If Not ViaValid(p, pno, fp1, stk) Then Continue Do
                                Dim via As New Viatbl2
                                via.Initialize()
                                ' rf and RT pairs hold layer ranges: index 0 is the general range,
                                ' 1 the base range and 2 the land pair. cd holds the stack code.
                                via.rf(0) = CShort(p(0)) : via.RT(0) = CShort(p(1))
                                via.rf(1) = CShort(p(3)) : via.RT(1) = CShort(p(4))
                                via.rf(2) = CShort(p(5)) : via.RT(2) = CShort(p(6))
                                via.cd = CShort(p(2))
                                myFile.VI_TBL.Add(via)
                            End If
                        Case 3
                            SetTaper(myFile.TP_TBL, key, Val(wrd))
                        Case 4
                            If key <> "area" Then Continue Do
                            Dim ar As New AreaDRC
                            ar.Initialize()
                            GetComma(wrd, fld) : ar.NO = CShort(Val(fld))
                            GetComma(wrd, fld) : ar.pt(0).X = Val(fld)
                            GetComma(wrd, fld) : ar.pt(0).Y = Val(fld)
                            GetComma(wrd, fld) : ar.pt(1).X = Val(fld)
                            GetComma(wrd, fld) : ar.pt(1).Y = Val(fld)
                            GetComma(wrd, fld) : ar.PNo = CShort(Val(fld))
                            ' Unlike the Via and dcode checks, layer 0 is accepted here. PNo must
                            ' lie between 0 and pno-1, and NO must be at least 1.
                            If ar.NO < 1 Or ar.PNo < 0 Or ar.PNo >= pno Then Continue Do
                            GetComma(wrd, fld) : ar.CL = CShort(Val(fld))
                            If ar.CL < 0 Then Continue Do
                            GetComma(wrd, fld) : ar.wdt = CShort(Val(fld))
                            GetComma(wrd, fld) : ar.via = CShort(Val(fld))
                            ' フラグ省略時は有効
                            GetComma(wrd, fld) : ar.fg = CShort(IIf(fld = "" Or Val(fld) = 1, 1, 0))
                            GetComma(wrd, fld) : ar.Ang = CSng(Val(fld))
                            ' The array grows, with its contents preserved, to hold index nArDRC.
                            ' nArDRC serves as both the next free index and the count.
                            myFile.ReDimArDRC(myFile.nArDRC, True)
                            myFile.ArDRC(myFile.nArDRC) = ar
                            myFile.nArDRC = CShort(myFile.nArDRC + 1)
                    End Select
                Loop
            End Using

            ' 層ごとに集めた D コードを並べ替えて WD_TBL に入れる
            For k = 1 To pno - 1
                If codes(k).Count = 0 Then Continue For
                ' WD_TBL is allocated only once, on the first layer that has codes, and is sized
                ' nRow by apt(0).cd.
                If Not myFile.fWD_TBL Then myFile.ReDimWD_TBL(False, nRow, apt(0).cd)
                ' A blank element is placed at index 0 so that the real codes start at 1, the same
                ' layout as apt.
                codes(k).Insert(0, New DCAPT_MODULE.DCAPT)
                Dim wdtbl(codes(k).Count - 1) As Structures_MODULE.Wdttbl
                ' CppAptSort returns the sorted entry count, which is stored in slot 0 of the row.
                ' The loop that follows copies the sorted entries from wdtbl(1) onward into
                ' WD_TBL.
                myFile.WD_TBL(k, 0).DCD = DataSet.Instance().CppFacade.CppAptSort(codes(k).ToArray(), wdtbl(1))
                For j As Integer = 1 To myFile.WD_TBL(k, 0).DCD
                    myFile.WD_TBL(k, j) = wdtbl(j)
                Next j
                If myFile.WD_TBL(k, 0).DCD > 0 Then myFile.fWD_TBL = True
            Next k
            ' SumWD_TBL runs only when at least one layer received codes.
            If myFile.fWD_TBL Then SumWD_TBL(myFile)

            If stc.Count > 0 Then
                ' The header's SCD is the count taken before the insert. For example, 3 collected
                ' stack codes give SCD = 3, a list length of 4 and ReDimSt_tbl(False, 3).
                stc.Insert(0, New S_TBL_MODULE.S_TBL With {.SCD = CShort(stc.Count)})
                myFile.ReDimSt_tbl(False, stc.Count - 1)
                ' The table is then shrunk, with its contents preserved, to the nST_TBL entries
                ' that CppStackSort returned.
                myFile.nST_TBL = DataSet.Instance().CppFacade.CppStackSort(myFile.Parent.Apt, stc.ToArray(), myFile.st_tbl(0))
                If myFile.nST_TBL > 0 Then
                    myFile.ReDimSt_tbl(True, myFile.nST_TBL - 1)
                    myFile.fST_TBL = True
                End If
            End If
            ' SetAreaImply runs only after every section has been read and the tables have been
            ' built.
            SetAreaImply(myFile)
            Return True
        Catch ex As Exception
            MsgBox("mdlPTN_Input!GetPtnFile Error (" & ex.Message & ")")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Via 行の検査。基準層 0 は端の層とし、その時のランド種別を決める
    ''' </summary>
    Private Function ViaValid(ByRef p() As Integer, ByVal pno As Integer, ByVal fp1() As Integer, ByVal stk() As S_TBL_MODULE.S_TBL) As Boolean
        ' The general range must satisfy 1 <= p(0) <= p(1) < pno; for example, with pno = 5 the
        ' layers allowed are 1 to 4.
        If p(0) < 1 Or p(1) >= pno Or p(0) > p(1) Then Return False
        Dim scd As Integer = p(2)
        ' Stack codes 0 and -1 skip the lookup. Any other code must equal the SCD of one of stk(1)
        ' to stk(stk(0).SCD).
        If scd <> 0 And scd <> -1 Then
            If Not stk.Skip(1).Take(stk(0).SCD).Any(Function(s) s.SCD = scd) Then Return False
        End If
        ' p(2) = -1 (DefinedPattern) の時、基準層とランドは使わない
        If p(2) = -1 Then Return True
        ' A base layer of 0 takes the matching general layer (p(3) from p(0), p(4) from p(1)). Its
        ' land type becomes 2 for an fp1-marked layer, or 3 for outer layer 1 or pno-1; otherwise
        ' the given land type is kept.
        For k As Integer = 3 To 4
            If p(k) = 0 Then
                p(k) = p(k - 3)
                If fp1(p(k)) <> 1 Then
                    p(k + 2) = 2
                ElseIf p(k) = 1 Or p(k) = pno - 1 Then
                    p(k + 2) = 3
                End If
            End If
        Next k
        ' The base range must be strict. For example, p = (2,2,0,...) defaults to p(3) = p(4) = 2
        ' and is rejected.
        If p(3) < 1 Or p(4) >= pno Or p(3) >= p(4) Then Return False
        ' Both land types must lie between 0 and 3.
        Return p(5) >= 0 And p(5) <= 3 And p(6) >= 0 And p(6) <= 3
    End Function

    ''' <summary>
    ''' [PatternTaper] の 1 行。接頭辞 land/pad/ptn が無い時は land と pad の両方に入れる
    ''' </summary>
    Private Sub SetTaper(ByVal tp As Structures_MODULE.Tapertbl, ByVal key As String, ByVal value As Double)
        ' Without a prefix, the key applies to both slot 0 (land) and slot 1 (pad).
        Dim idx() As Integer = {0, 1}
        For Each pre As String In {"land", "pad", "ptn"}
            If key.StartsWith(pre) Then
                ' The slot is the prefix's position: land 0, pad 1, ptn 2. The prefix is stripped,
                ' so "padwidth" sets tpwdt(1).
                idx = {Array.IndexOf({"land", "pad", "ptn"}, pre)}
                key = key.Substring(pre.Length)
                Exit For
            End If
        Next
        For Each i As Integer In idx
            Select Case key
                ' A value outside the allowed range leaves the previous setting unchanged, and
                ' unknown keys are ignored. type is stored without any check.
                Case "enabled" : If value = 0 Or value = 1 Then tp.flg(i) = CShort(value)
                Case "length" : If value > 0 Then tp.tplen(i) = CSng(value)
                Case "width" : If value >= 0 Then tp.tpwdt(i) = CSng(value)
                Case "minimumwidth" : If value >= 0 Then tp.tpmin(i) = CSng(value)
                Case "type" : tp.tptyp(i) = CShort(value)
            End Select
        Next i
    End Sub

End Class
End Namespace
