' Loads a pattern file with the PTN extension, found from the board file name or from a given
' path, into module-level tables: per-layer aperture lists in WD_TBL, a stack table in st_tbl, via
' rules in VI_TBL, land and pad settings in TP_TBL, and area records in ArDRC. When fg is set, the
' tables are first reset to defaults from the CppFacade sort calls, so a missing or partial file
' still leaves them filled. Each line is stripped of blanks, lowercased and routed by the latest
' bracketed section header to one of four parsers, and a rejected value drops only that line.
' After reading, the gathered aperture and stack codes are sorted through CppFacade and replace
' the defaults, and then SumWD_TBL and SetAreaImply run.
Imports System.IO
Imports Common
Imports DataSetLibrary

Partial Module mdlPTN_Input
	''' <summary>
	''' fp overrides the board file name and only its extension is replaced. fg = False skips the
	''' reset, so tables the file does not touch keep their earlier contents.
	''' </summary>
	Public Sub GetPtnFile(Optional ByVal fp As String = "", Optional ByVal fg As Boolean = True)
		Dim ln As String
		Dim kwd As String
		Dim wrd As String
		Dim i As Integer, j As Integer
		Dim k As Integer, lp As Integer
		Dim DCAPT() As DCAPT_MODULE.DCAPT
		Dim DCAPT2(,) As DCAPT_MODULE.DCAPT
		Dim wdtbl() As Structures_MODULE.Wdttbl
		Dim fn As String
		Dim n As Integer
		' p holds the comma fields of one via line. Indexes 0 to 6 are overwritten on each via
		' line, so values from an earlier line do not carry over.
		Dim p(10) As Integer
		Dim fp1() As Integer
		Dim stc() As S_TBL_MODULE.S_TBL
		Dim kwd2 As String
		' fp1 is indexed by layer number, so layers above 64 do not fit. A value of 1 marks a
		' plain layer and 2 marks a layer that TF_IX flags below. The via parser reads it when it
		' chooses default land types.
		ReDim fp1(64)
		wrd = ""
		On Error GoTo ErrorHandle
		
		' The default reset. Every layer row of WD_TBL gets the same sorted list, st_tbl comes
		' from the active base file's stack, and the via, land/pad and area tables are emptied.
		If fg = True Then
			Dim pltbl As P_TBL_MODULE.P_TBL = FilePackage.BoadFileModule.PL_TBL(0)
			Dim dctbl As DCAPT_MODULE.DCAPT = FilePackage.BoadFileModule.DC_TBL(0)
			' The first dimension is the layer (0 to PNo-1). The second holds the count in slot 0
			' and the entries in slots 1 to DC_TBL(0).cd.
			ReDim WD_TBL(pltbl.PNo - 1, dctbl.cd)
			Dim dctbl2 As DCAPT_MODULE.DCAPT = FilePackage.BoadFileModule.DC_TBL(0)
			ReDim wdtbl(dctbl2.cd)
			' CppAptSort fills wdtbl from index 1 and returns the number of entries. That number
			' is kept as the row count in column 0.
			WD_TBL(0, 0).DCD = DataSet.Instance().CppFacade.CppAptSort(wdtbl(1))
			' Row 0 gets its count above. The loop then copies the same count and entries into
			' every layer row, row 0 included.
			For k = 0 To FilePackage.BoadFileModule.PL_TBL(0).PNo - 1
				WD_TBL(k, 0).DCD = WD_TBL(0, 0).DCD
				For j = 1 To WD_TBL(0, 0).DCD
					WD_TBL(k, j) = wdtbl(j)
				Next 
			Next 
			Dim stbl As S_TBL_MODULE.S_TBL = FilePackage.BoadFileModule.ST_TABL(0)
			ReDim st_tbl(stbl.SCD)
			' CppStackSort writes into st_tbl from index 0 and returns how many entries it wrote.
			' The array is then cut to exactly that many.
			nST_TBL = DataSet.Instance().CppFacade.CppStackSort(DataSet.ActiveBaseFile().Apt, DataSet.ActiveBaseFile().Stack.ToArray(), st_tbl(0))
			If nST_TBL > 0 Then
				ReDim Preserve st_tbl(nST_TBL - 1)
			End If
			nVI_TBL = 0
			ReDim VI_TBL(0)
			Call TP_TBL.Initialize()
			For k = 0 To 1
				TP_TBL.flg(k) = 0
				TP_TBL.tplen(k) = 0
				TP_TBL.tpwdt(k) = 0
				TP_TBL.tpmin(k) = 0
			Next 
			nArDRC = 0
			ReDim ArDRC(0)
		End If
		' These flags turn True only when the file itself supplies sorted aperture or stack data.
		fWD_TBL = False
		fST_TBL = False
		If fp = "" Then
			fn = FilePackage.FileLyoutModule.B_FILE_NAME
		Else
			fn = fp
		End If
		' With no board name and no path given there is nothing to open. The tables keep the reset
		' state or their earlier contents.
		If fn = "" Then
			Exit Sub
		End If
		
		Dim InputFile_Renamed As String = FileUtility.ChangeExtention(fn, "PTN")
		
110:
		Dim objReader As New StreamReader(InputFile_Renamed, FileUtility.Encode)
		i = 0
		Dim pltbl2 As P_TBL_MODULE.P_TBL = FilePackage.BoadFileModule.PL_TBL(0)
		Dim dctno As DCAPT_MODULE.DCAPT = FilePackage.BoadFileModule.DC_TBL(0)
		' DCAPT2 collects the dcode entries read for each layer. Slot (layer, 0).cd is the count,
		' and the second bound caps each layer at DC_TBL(0).cd entries.
		ReDim DCAPT2(pltbl2.PNo - 1, dctno.cd)
		' Layer 0 is never filled here. Only layers 1 to PNo-1 take dcode and via settings.
		For k = 1 To FilePackage.BoadFileModule.PL_TBL(0).PNo - 1 'layer=0
			DCAPT2(k, 0).cd = 0
		Next 
		' stc(0).SCD counts the stack codes that were read. Entries start at index 1.
		ReDim stc(0)
		stc(0).SCD = 0
		For k = 1 To FilePackage.BoadFileModule.PL_TBL(0).PNo - 1 'layer=0
			fp1(k) = 1
		Next 
		
		' Any active TF_IX entry with POJ = 2 marks its layer as 2 in fp1. This changes the
		' default land type given to vias on that layer.
		For k = 1 To 255
			If FilePackage.BoadFileModule.TF_IX(k).flg = 1 And FilePackage.BoadFileModule.TF_IX(k).POJ = 2 Then
				fp1(FilePackage.BoadFileModule.TF_IX(k).PNo) = 2
			End If
		Next 
		' The loop ends when ReadLine returns Nothing at end of file. GoTo 120 in the parsers
		' jumps to the end of the loop body and moves on to the next line.
		Do While True
			ln = objReader.ReadLine()
			If ln Is Nothing Then
				Exit Do
			End If
			kwd2 = ""
			' Every space (32) and tab (9) is removed, not only leading ones, so "Land Length =
			' 1.5" becomes "landlength=1.5". Keys are then matched by plain prefix comparison.
			For lp = 1 To Len(ln)
				wrd = Mid(ln, lp, 1)
				k = Asc(wrd)
				If (k <> 32) And (k <> 9) Then
					kwd2 = kwd2 + wrd
				End If
			Next 
			ln = kwd2
			ln = LCase(ln)
			kwd = Left(ln, 1)
            'continueについて >>>2012/09/06
            If kwd = "" Or kwd = ";" Then
                Continue Do
            ElseIf kwd = "[" Then
                ' This takes text up to and including the first "]" and ignores anything after it.
                ' If there is no "]", InStr gives 0 and kwd becomes "", which matches no entry.
                kwd = Left(ln, InStr(ln, "]"))
                ' The section index i is k+1, so ptnkwd(0) to ptnkwd(3) select parsers 1 to 4. A
                ' header that matches none of them leaves i unchanged.
                For k = 0 To 3
                    If LCase(ptnkwd(k)) = kwd Then
                        i = k + 1
                        Exit For
                    End If
                Next
            Else
                ' i stays 0 until the first known header, so lines before it fall to Case Else and
                ' are ignored.
                Select Case i
                    Case 1
                        ' "dcode=" must be tested before the "dcode" prefix below, because it also
                        ' starts with "dcode". This form adds the aperture to every layer from 1
                        ' to PNo-1.
                        If Left(ln, 6) = "dcode=" Then
                            wrd = Right(ln, Len(ln) - 6)
                            Call GetVal(wrd)
                            Dim val1 = Val(wrd)
                            ' This is a linear search of DC_TBL entries 1 to cd. If nothing
                            ' matches, the loop ends with k = cd+1, Case Is <= cd fails and the
                            ' line is dropped.
                            For k = 1 To FilePackage.BoadFileModule.DC_TBL(0).cd
                                If FilePackage.BoadFileModule.DC_TBL(k).cd = val1 Then
                                    Exit For
                                End If
                            Next
                            'k=絞りこんだNoの位置
                            Select Case k
                                Case Is <= FilePackage.BoadFileModule.DC_TBL(0).cd
                                    For n = 1 To FilePackage.BoadFileModule.PL_TBL(0).PNo - 1 'layer=0
                                        ' A layer that is already full silently skips the entry.
                                        ' The same code listed twice is added twice.
                                        If DCAPT2(n, 0).cd < UBound(DCAPT2, 2) Then
                                            DCAPT2(n, 0).cd = DCAPT2(n, 0).cd + 1
                                            DCAPT2(n, DCAPT2(n, 0).cd) = FilePackage.BoadFileModule.DC_TBL(k)
                                        End If
                                    Next 
                            End Select
                        ElseIf Left(ln, 5) = "dcode" Then
                            ' The layer number sits between "dcode" and "=". For "dcode3=12", n =
                            ' 7 and Mid(ln, 6, 1) = "3", so the code goes to layer 3 only.
                            n = InStr(6, ln, "=")
                            If n = 0 Then
                                GoTo 120
                            End If
                            lp = Val(Mid(ln, 6, n - 6))
                            ' Only layers 1 to PNo-1 are accepted here. Layer 0 and layers out of
                            ' range drop the line.
                            If lp < 1 Or lp >= FilePackage.BoadFileModule.PL_TBL(0).PNo Then
                                GoTo 120
                            End If
                            wrd = Right(ln, Len(ln) - n)
                            Call GetVal(wrd)
                            Dim val2 = Val(wrd)
                            'val2=抽出したNo
                            For k = 1 To FilePackage.BoadFileModule.DC_TBL(0).cd
                                If FilePackage.BoadFileModule.DC_TBL(k).cd = val2 Then
                                    Exit For
                                End If
                            Next
                            'k=絞りこんだNoの位置
                            Select Case k
                                Case Is <= FilePackage.BoadFileModule.DC_TBL(0).cd
                                    If DCAPT2(lp, 0).cd < UBound(DCAPT2, 2) Then
                                        DCAPT2(lp, 0).cd = DCAPT2(lp, 0).cd + 1
                                        DCAPT2(lp, DCAPT2(lp, 0).cd) = FilePackage.BoadFileModule.DC_TBL(k)
                                    End If
                            End Select
                        Else
                            GoTo 120
                        End If
                    Case 2
                        ' A stack code is kept only if ST_TABL lists it. stc grows by one for each
                        ' accepted line, and duplicates are not merged.
                        If Left(ln, 10) = "stackcode=" Then
                            wrd = Right(ln, Len(ln) - 10)
                            Call GetVal(wrd)
                            Dim val2 = Val(wrd)
                            'val2=ラインNo
                            For k = 1 To FilePackage.BoadFileModule.ST_TABL(0).SCD
                                If FilePackage.BoadFileModule.ST_TABL(k).SCD = val2 Then
                                    Exit For
                                End If
                            Next
                            'k=絞りこんだNoの位置
                            Select Case k
                                Case Is <= FilePackage.BoadFileModule.ST_TABL(0).SCD
                                    stc(0).SCD = stc(0).SCD + 1
                                    ReDim Preserve stc(stc(0).SCD)
                                    stc(stc(0).SCD) = FilePackage.BoadFileModule.ST_TABL(k)
                            End Select
                        ElseIf Left(ln, 4) = "via=" Then
                            wrd = Right(ln, Len(ln) - 4)
                            Call GetVal(wrd)
                            'ViaNo,Att : GenNo1,Base,Land : GenNo2,Base,Land : new,stack No
                            For k = 0 To 6
                                Call GetComma(wrd, fn)
                                p(k) = Val(fn)
                            Next 
                            'p(0)=GenNo1,(1)=GenNo2
                            For k = 0 To 1
                                ' If either of the first two fields is outside 1 to PNo-1, the
                                ' loop exits early with k < 2 and the line is dropped.
                                If p(k) < 1 Or p(k) >= FilePackage.BoadFileModule.PL_TBL(0).PNo Then
                                    Exit For
                                End If
                            Next 
                            If k < 2 Then
                                GoTo 120
                            End If
                            'p(0)<=p(1)
                            If p(0) > p(1) Then
                                GoTo 120
                            End If
                            'p(2)=NewStackCode : 0,laine,base,land or stackcode
                            If p(2) <> 0 And p(2) <> -1 Then
                                For k = 1 To FilePackage.BoadFileModule.ST_TABL(0).SCD
                                    Select Case FilePackage.BoadFileModule.ST_TABL(k).SCD
                                        Case p(2)
                                            Exit For
                                    End Select
                                Next 
                                Select Case k
                                    Case Is > FilePackage.BoadFileModule.ST_TABL(0).SCD
                                        GoTo 120
                                End Select
                            End If
                            'p(2)にVia配置層のレイヤーパターンNoが入っている。
                            'Via>=2(SixLayer)の場合、p(2)=-1(DefinedPattern)の時はpattern
                            '情報はPTNファイルから得られ、p(3),p(4)も不要である為のNo省略。
                            If p(2) <> -1 Then
                                ' A zero layer field defaults to the via's start layer. Its type
                                ' p(5) then becomes 3 on the first or last layer when fp1 is 1, 2
                                ' when fp1 marks the layer as 2, and otherwise stays as read.
                                If p(3) = 0 Then
                                    p(3) = p(0)
                                    If fp1(p(3)) = 1 Then
                                        If p(3) = 1 Or p(3) = FilePackage.BoadFileModule.PL_TBL(0).PNo - 1 Then
                                            p(5) = 3
                                        End If
                                    Else
                                        p(5) = 2
                                    End If
                                End If
                                ' Worked case with PNo = 5 and "via=1,4,0,0,0,0,0": p(3) becomes 1
                                ' and p(4) becomes 4. Both are end layers with fp1 = 1, so p(5)
                                ' and p(6) become 3.
                                If p(4) = 0 Then
                                    p(4) = p(1)
                                    If fp1(p(4)) = 1 Then
                                        If p(4) = 1 Or p(4) = FilePackage.BoadFileModule.PL_TBL(0).PNo - 1 Then
                                            p(6) = 3
                                        End If
                                    Else
                                        p(6) = 2
                                    End If
                                End If
                                ' The two land layers must both lie in 1 to PNo-1. An early exit
                                ' leaves k < 5.
                                For k = 3 To 4
                                    If p(k) < 1 Or p(k) >= FilePackage.BoadFileModule.PL_TBL(0).PNo Then
                                        Exit For
                                    End If
                                Next 
                                If k < 5 Then
                                    GoTo 120
                                End If
                                'p(3)<p(4)
                                If p(3) >= p(4) Then
                                    GoTo 120
                                End If
                                ' The land types p(5) and p(6) must each be 0 to 3.
                                For k = 5 To 6
                                    If p(k) < 0 Or p(k) > 3 Then
                                        Exit For
                                    End If
                                Next 
                                If k < 7 Then
                                    GoTo 120
                                End If
                            End If
                            ' VI_TBL grows by one slot for each accepted via line. Slot 0 from the
                            ' reset is the first one reused.
                            ReDim Preserve VI_TBL(nVI_TBL)
                            Call VI_TBL(nVI_TBL).Initialize()
                            VI_TBL(nVI_TBL).rf(0) = p(0)
                            VI_TBL(nVI_TBL).RT(0) = p(1)
                            VI_TBL(nVI_TBL).rf(1) = p(3)
                            VI_TBL(nVI_TBL).RT(1) = p(4)
                            VI_TBL(nVI_TBL).rf(2) = p(5)
                            VI_TBL(nVI_TBL).RT(2) = p(6)
                            VI_TBL(nVI_TBL).cd = p(2)
                            nVI_TBL = nVI_TBL + 1
                        Else
                            GoTo 120
                        End If
                    Case 3
                        ' Index 0 of each TP_TBL array is the land setting and index 1 the pad
                        ' setting. The plain keys set both, and later lines overwrite earlier
                        ' ones, so "length=" followed by "padlength=" leaves the pad value from
                        ' the second line.
                        If Left(ln, 8) = "enabled=" Then
                            wrd = Right(ln, Len(ln) - 8)
                            Call GetVal(wrd)
                            Dim val3 = Val(wrd)
                            If val3 <> 0 And val3 <> 1 Then
                                GoTo 120
                            End If
                            TP_TBL.flg(0) = val3
                            TP_TBL.flg(1) = val3
                        ElseIf Left(ln, 12) = "landenabled=" Then
                            wrd = Right(ln, Len(ln) - 12)
                            Call GetVal(wrd)
                            Dim val3 = Val(wrd)
                            If val3 <> 0 And val3 <> 1 Then
                                GoTo 120
                            End If
                            TP_TBL.flg(0) = val3
                        ElseIf Left(ln, 11) = "padenabled=" Then
                            wrd = Right(ln, Len(ln) - 11)
                            Call GetVal(wrd)
                            Dim val3 = Val(wrd)
                            If val3 <> 0 And val3 <> 1 Then
                                GoTo 120
                            End If
                            TP_TBL.flg(1) = val3
                        ElseIf Left(ln, 7) = "length=" Then
                            wrd = Right(ln, Len(ln) - 7)
                            Call GetVal(wrd)
                            Dim val3 = Val(wrd)
                            If val3 <= 0 Then
                                GoTo 120
                            End If
                            TP_TBL.tplen(0) = val3
                            TP_TBL.tplen(1) = val3
                        ElseIf Left(ln, 11) = "landlength=" Then
                            wrd = Right(ln, Len(ln) - 11)
                            Call GetVal(wrd)
                            Dim val3 = Val(wrd)
                            If val3 <= 0 Then
                                GoTo 120
                            End If
                            TP_TBL.tplen(0) = val3
                        ElseIf Left(ln, 10) = "padlength=" Then
                            wrd = Right(ln, Len(ln) - 10)
                            Call GetVal(wrd)
                            Dim val3 = Val(wrd)
                            If val3 <= 0 Then
                                GoTo 120
                            End If
                            TP_TBL.tplen(1) = val3
                        ElseIf Left(ln, 6) = "width=" Then
                            wrd = Right(ln, Len(ln) - 6)
                            Call GetVal(wrd)
                            Dim val3 = Val(wrd)
                            If val3 < 0 Then
                                GoTo 120
                            End If
                            TP_TBL.tpwdt(0) = val3
                            TP_TBL.tpwdt(1) = val3
                        ElseIf Left(ln, 10) = "landwidth=" Then
                            wrd = Right(ln, Len(ln) - 10)
                            Call GetVal(wrd)
                            Dim val3 = Val(wrd)
                            If val3 < 0 Then
                                GoTo 120
                            End If
                            TP_TBL.tpwdt(0) = val3
                        ElseIf Left(ln, 9) = "padwidth=" Then
                            wrd = Right(ln, Len(ln) - 9)
                            Call GetVal(wrd)
                            Dim val3 = Val(wrd)
                            If val3 < 0 Then
                                GoTo 120
                            End If
                            TP_TBL.tpwdt(1) = val3
                        ElseIf Left(ln, 13) = "minimumwidth=" Then
                            wrd = Right(ln, Len(ln) - 13)
                            Call GetVal(wrd)
                            Dim val3 = Val(wrd)
                            If val3 < 0 Then
                                GoTo 120
                            End If
                            TP_TBL.tpmin(0) = val3
                            TP_TBL.tpmin(1) = val3
                        ElseIf Left(ln, 17) = "landminimumwidth=" Then
                            wrd = Right(ln, Len(ln) - 17)
                            Call GetVal(wrd)
                            Dim val3 = Val(wrd)
                            If val3 < 0 Then
                                GoTo 120
                            End If
                            TP_TBL.tpmin(0) = val3
                        ElseIf Left(ln, 16) = "padminimumwidth=" Then
                            wrd = Right(ln, Len(ln) - 16)
                            Call GetVal(wrd)
                            Dim val3 = Val(wrd)
                            If val3 < 0 Then
                                GoTo 120
                            End If
                            TP_TBL.tpmin(1) = val3
                        Else
                            GoTo 120
                        End If
                    Case 4
                        ' The slot is added and initialized before its fields are checked. If a
                        ' field is rejected, nArDRC is not increased, so the next area line writes
                        ' over the same slot.
                        If Left(ln, 5) = "area=" Then
                            ReDim Preserve ArDRC(nArDRC)
                            Call ArDRC(nArDRC).Initialize()
                            wrd = Right(ln, Len(ln) - 5)
                            Call GetVal(wrd)
                            Call GetComma(wrd, fn)
                            Dim val4 = Val(fn)
                            ' The fields in order are number (at least 1), two corner points,
                            ' layer, CL (at least 0), width, via, flag and angle.
                            If (val4 < 1) Then
                                GoTo 120
                            End If
                            ArDRC(nArDRC).NO = val4
                            Call GetComma(wrd, fn)
                            ArDRC(nArDRC).pt(0).X = Val(fn)
                            Call GetComma(wrd, fn)
                            ArDRC(nArDRC).pt(0).Y = Val(fn)
                            Call GetComma(wrd, fn)
                            ArDRC(nArDRC).pt(1).X = Val(fn)
                            Call GetComma(wrd, fn)
                            ArDRC(nArDRC).pt(1).Y = Val(fn)
                            Call GetComma(wrd, fn)
                            Dim val44 = Val(fn)
                            ' Unlike the via and dcode parsers, the area layer may be 0.
                            If (val44 < 0) Or (val44 >= FilePackage.BoadFileModule.PL_TBL(0).PNo) Then
                                GoTo 120
                            End If
                            ArDRC(nArDRC).PNo = val44
                            Call GetComma(wrd, fn)
                            val4 = Val(fn)
                            If (val4 < 0) Then
                                GoTo 120
                            End If
                            ArDRC(nArDRC).CL = val4
                            Call GetComma(wrd, fn)
                            ArDRC(nArDRC).wdt = Val(fn)
                            Call GetComma(wrd, fn)
                            ArDRC(nArDRC).via = Val(fn)
                            Call GetComma(wrd, fn)
                            val4 = Val(fn)
                            ' A missing or empty flag field counts as 1, as does an explicit 1.
                            ' Any other value gives 0.
                            If (fn = "") Or (val4 = 1) Then
                                ArDRC(nArDRC).fg = 1
                            Else
                                ArDRC(nArDRC).fg = 0
                            End If
                            Call GetComma(wrd, fn)
                            ArDRC(nArDRC).Ang = Val(fn)
                            nArDRC = nArDRC + 1
                        End If
                    ' Other lines in section 4 and lines before any header have no effect.
                    Case Else
                End Select

            End If
120:
        Loop
130:
        objReader.Close()
        ' This finds the first layer that received any dcode. k reaches PNo only when none did.
        For k = 1 To FilePackage.BoadFileModule.PL_TBL(0).PNo - 1 'layer=0
            If DCAPT2(k, 0).cd > 0 Then
                Exit For
            End If
        Next 
        ' ReDim without Preserve clears the default rows. Once the file names any dcode, layers
        ' the file does not mention end up with a count of 0, not the defaults.
        If k < FilePackage.BoadFileModule.PL_TBL(0).PNo Then
            ReDim WD_TBL(FilePackage.BoadFileModule.PL_TBL(0).PNo - 1, FilePackage.BoadFileModule.DC_TBL(0).cd)
        End If
        For k = 1 To FilePackage.BoadFileModule.PL_TBL(0).PNo - 1
            If DCAPT2(k, 0).cd > 0 Then
                ' The layer row, including its count slot 0, is copied into a one-dimensional
                ' array for CppAptSort. The sorted result comes back in wdtbl from index 1.
                ReDim DCAPT(DCAPT2(k, 0).cd)
                ReDim wdtbl(DCAPT2(k, 0).cd)
                For j = 0 To DCAPT2(k, 0).cd
                    DCAPT(j) = DCAPT2(k, j)
                Next 
                WD_TBL(k, 0).DCD = DataSet.Instance().CppFacade.CppAptSort(DCAPT, wdtbl(1))
                For j = 1 To WD_TBL(k, 0).DCD
                    WD_TBL(k, j) = wdtbl(j)
                Next 
                ' fWD_TBL is set if at least one layer ends with a non-empty sorted list.
                If WD_TBL(k, 0).DCD > 0 Then
                    fWD_TBL = True
                End If
            End If
        Next 
        ' SumWD_TBL runs only after every layer row of WD_TBL has been rebuilt.
        Call SumWD_TBL()

        ' If no stack codes were read, st_tbl keeps the reset defaults or its earlier contents,
        ' and fST_TBL stays False.
        If stc(0).SCD > 0 Then
            ReDim st_tbl(stc(0).SCD)
            ' This mirrors the default stack sort, but it passes only the codes collected in stc,
            ' with the count in slot 0.
            nST_TBL = DataSet.Instance().CppFacade.CppStackSort(DataSet.ActiveBaseFile().Apt, stc, st_tbl(0))
            If nST_TBL > 0 Then
                ReDim Preserve st_tbl(nST_TBL - 1)
                fST_TBL = True
            End If
        End If
        ' SetAreaImply runs last, after the area records, via rules and layer tables are all in
        ' place.
        Call SetAreaImply()
        Exit Sub
ErrorHandle:
        ' Erl gives the most recent line label. When it equals DispNo, the load ends without a
        ' message. Erl 110 marks the opening of the PTN file; when that fails the load ends quietly
        ' and the reset above still stands. Other errors show a message and continue with the next
        ' statement, so one failing statement does not abort the load.
        If Erl = DispNo Then
            Exit Sub
        End If
        If Erl = 110 Then
            Exit Sub
        End If
        MsgBox("mdlPTN_Input!GetPtnFile Error (" & ErrorToString() & ")")
        Resume Next
    End Sub
End Module
