' Reads and writes keyword-tagged, comma-separated records in a .1PR parameter file for a
' Parameter1PRFile. The records are grid tables (SGRID/iGRID/HGRID and their P-prefixed
' project-default forms) and ANAZU link records. Each public LoadX/SaveX method stores the target
' name in _filename, fills _keywords with the keywords it handles, then calls Load or Save. Those
' run A_PARA_GET or A_PARA_PUT once per keyword, in list order. Reading scans the whole file once
' per keyword; writing builds a work file with the new rows for one keyword followed by the old
' file's other lines, then copies it over the old file. _saveFailed lets the error handler inside
' A_PARA_PUT report back to Save.
Imports Microsoft.VisualBasic.FileIO
Imports Common

Namespace FilePackage
    Friend Class Parameter1PRFileBuilder
        Inherits ParameterFileBuilder

        ''' <summary>
        ''' Keywords handled by the next Load or Save; every LoadX/SaveX method clears and refills
        ''' it, so it only holds the set from the last call.
        ''' </summary>
        Private _keywords As New List(Of String)
        ''' <summary>
        ''' Set only by A_PARA_PUT's error handler; early exits in A_PARA_PUT (empty name, missing
        ''' file) leave it False, so Save still reports success for them.
        ''' </summary>
        Private _saveFailed As Boolean
        ''' <summary>
        ''' Always returns True: A_PARA_GET handles its own errors and silently returns when the
        ''' name is empty or the file is missing. _filename is passed as the file override, so
        ''' whenever it is non-empty it is used with a .1PR extension.
        ''' </summary>
        Public Overrides Function Load(ByRef myFile As PrimitiveFile) As Boolean
            Dim p As Parameter1PRFile = myFile

            For Each KY As String In _keywords
                Call A_PARA_GET(p, KY, _filename)
            Next
            Return True
        End Function
        Public Overrides Function Save(ByRef myFile As PrimitiveFile) As Boolean
            Dim p As Parameter1PRFile = myFile

            ' Reset on each Save so a failure from an earlier Save does not leak into this result.
            _saveFailed = False
            For Each KY As String In _keywords
                Call A_PARA_PUT(p, KY, _filename)
            Next
            Return Not _saveFailed
        End Function
        'グリッドデータファイルの読み込み
        Public Function LoadGrid(ByRef myFile As PrimitiveFile, ByRef myFilename As String) As Boolean
            ' Reads SGRID, then iGRID, then HGRID rows from the same file, one full scan per
            ' keyword.
            _filename = myFilename
            _keywords.Clear()
            _keywords.Add("SGRID")
            _keywords.Add("iGRID")
            _keywords.Add("HGRID")
            Return Load(myFile)
        End Function
        ''' <summary>
        ''' Reads only the SGRID rows; iGRID and hGRID values are left as they were.
        ''' </summary>
        Public Function LoadSGrid(ByRef myFile As PrimitiveFile, ByRef myFilename As String) As Boolean
            _filename = myFilename
            _keywords.Clear()
            _keywords.Add("SGRID")
            Return Load(myFile)
        End Function
        '紐付けファイルの読み込み
        Public Function LoadAnazu(ByRef myFile As PrimitiveFile, ByRef myFilename As String) As Boolean
            ' For ANAZU, A_PARA_GET first zeroes AnaR(0), so the link count comes only from this
            ' file.
            _filename = myFilename
            _keywords.Clear()
            _keywords.Add("ANAZU")
            Return Load(myFile)
        End Function
        'プロジェクト読込時　初期値取得
        Public Function LoadPGrid(ByRef myFile As PrimitiveFile, ByRef myFilename As String) As Boolean
            ' st keeps the result of the P-keyword pass; it is replaced when the SGRID fallback
            ' below runs.
            Dim st As Boolean
            _filename = myFilename
            _keywords.Clear()
            _keywords.Add("PSGRD")
            _keywords.Add("PiGRD")
            _keywords.Add("PHGRD")
            st = Load(myFile)
            'SYSTEM.1PRにはPで始まるキーワードがないのでSの取得を試みる
            If CType(myFile, Parameter1PRFile).GridNoMax = 0 Then
                ' The fallback runs only when no PSGRD row raised GridNoMax above zero; only SGRID
                ' is retried, so iGRID/hGRID keep whatever the P pass left.
                _keywords.Clear()
                _keywords.Add("SGRID")
                Return Load(myFile)
            End If
            Return st
        End Function
        'グリッドデータファイルの書込み
        Public Function SaveGrid(ByRef myFile As PrimitiveFile, ByRef myFilename As String) As Boolean
            _filename = myFilename
            _keywords.Clear()
            _keywords.Add("SGRID")
            _keywords.Add("iGRID")
            _keywords.Add("HGRID")
            Return Save(myFile)
        End Function
        '紐付けファイルの書込み
        Public Function SaveAnazu(ByRef myFile As PrimitiveFile, ByRef myFilename As String) As Boolean
            _filename = myFilename
            _keywords.Clear()
            _keywords.Add("ANAZU")
            Return Save(myFile)
        End Function
        'プロジェクト保存時初期値上書き
        Public Function SavePGrid(ByRef myFile As PrimitiveFile, ByRef myFilename As String) As Boolean
            ' Writes the current grids under the P-prefixed keywords, so these values become the
            ' defaults LoadPGrid reads first.
            _filename = myFilename
            _keywords.Clear()
            _keywords.Add("PSGRD")
            _keywords.Add("PiGRD")
            _keywords.Add("PHGRD")
            Return Save(myFile)
        End Function

        ''' <summary>
        ''' Chooses the shared SYSTEM.1PR in SYS_DIR when BRD_PRT is 1 or B_FILE_NAME or LocalPass()
        ''' is empty. Otherwise it uses the LocalPass() path with a .1PR extension, and a missing
        ''' file there is first created as a copy of SYSTEM.1PR, so later reads start from the
        ''' system values.
        ''' </summary>
        Private Function Get1PRFileName() As String
            Dim fn As String
            Dim sp As String
            fn = ""
            If (BRD_PRT = 1) Or (B_FILE_NAME = "") Or (LocalPass() = "") Then                        '## B_FILE_NAME=""のとき　SYS_DIRから拾う 2000.09
                fn = SYS_DIR & "SYSTEM.1PR"
            Else
                'Data_Mode=locaの場合も考慮 2012_0412
                If LocalPass() = "" Then
                    fn = ChangeExtention(B_FILE_NAME, "1PR")
                Else
                    fn = ChangeExtention(LocalPass(), "1PR")
                End If
                If Not GetFileExists(fn) Then                       '## B_FILE_NAMEと同じ場所にない時  98.07.21
                    sp = SYS_DIR & "SYSTEM.1PR"
                    CopyFile(sp, fn, False)
                End If
            End If
            Get1PRFileName = fn
        End Function

        ''' <summary>
        ''' Scans the file line by line and applies only lines whose first comma field equals KY, so
        ''' one call per keyword is needed. Every value goes through Val, so a blank or non-numeric
        ''' field becomes 0.
        ''' </summary>
        Private Sub A_PARA_GET(ByRef myFile As Parameter1PRFile, ByRef KY As String, Optional fn As String = "")
            Dim F1PR_FP As String
            Dim Chr(11) As String
            Dim fr As IO.StreamReader

            Dim GLSW As Short
            Dim AN_SIZE As Single
            If (myFile.Name = "") Then
                Exit Sub
            End If

            With myFile
                ' From here any runtime error jumps to ErrPara_Get; outside the file-not-found
                ' case it resumes at the statement after the failing one.
                On Error GoTo ErrPara_Get  '                     2000.02.08

                ' AnaR(0) holds the number of link records; it is zeroed so the indexes read below
                ' rebuild the count.
                If (KY = "ANAZU") Then
                    .AnaR(0) = 0    '紐付け終了子
                End If

                '本体のデータを使用していない場合  97.08.29
                If (BRD_PRT = 1) Or (B_FILE_NAME = "") Then
                    ' This reset applies to every keyword, not only ANAZU, whenever BRD_PRT is 1
                    ' or B_FILE_NAME is empty.
                    .AnaR(0) = 0
                End If
                ' Get1PRFileName runs even when fn is given, so it may still copy SYSTEM.1PR
                ' beside the data file before fn takes over.
                F1PR_FP = Get1PRFileName()
                If fn <> "" Then
                    F1PR_FP = ChangeExtention(fn, "1PR")
                End If
                If Not GetFileExists(F1PR_FP) Then            '98.05.01
                    Exit Sub                                  '98.05.01
                End If

                ' Clears grid rows 1 to 10 so rows absent from the file read as 0; row 0 and
                ' GridNoMax keep their current values.
                If KY = "SGRID" Or KY = "PSGRD" Then          '90.10.16
                    Dim p = 1
                    For ii = 1 To 10
                        .GRID(0, p) = 0
                        .GRID(1, p) = 0
                        p = p + 1
                    Next
                End If
' Retry point after ErrPara_Get has written a default file.
L0:
300:            fr = New IO.StreamReader(F1PR_FP, FileUtility.Encode)

                While fr.Peek <> -1
                    Dim tf = fr.ReadLine
                    ' Split replaces the 12-element array, so the number of fields follows the
                    ' line being read.
                    Chr = tf.Split(",")

                    If KY = Chr(0) Then
                        Select Case Chr(0)
                            Case "SGRID"
                                ' Example: "SGRID,2,1.27,1.27,,,,,,,," sets GRID(0,2) and
                                ' GRID(1,2) to 1.27; if 2 exceeds GridNoMax, both GridNoMax and
                                ' GRID(0,0) become 2, and A_PARA_PUT later uses GRID(0,0) as the
                                ' row count.
                                GLSW = CInt(Val(Chr(1)))  '98.02.25
                                AN_SIZE = Val(Chr(2))     '98.02.25
                                .GRID(0, GLSW) = AN_SIZE
                                AN_SIZE = Val(Chr(3))
                                .GRID(1, GLSW) = AN_SIZE
                                '90.08.07
                                If GLSW > .GridNoMax Then
                                    .GridNoMax = GLSW
                                    .GRID(0, 0) = GLSW
                                End If
                            Case "iGRID"
                                ' Field 1 is both the row index and column 0. "iGRID,3,a,b,..."
                                ' stores 3 in iGRID(3,0), a in iGRID(3,1) and so on up to field 11
                                ' in column 10; A_PARA_PUT writes column 0 back as field 1,
                                ' keeping the round trip intact.
                                GLSW = CInt(Val(Chr(1)))  '98.02.25
                                For N_WT = 0 To 10   '90.11.20
                                    AN_SIZE = Val(Chr(N_WT + 1))
                                    .iGRID(GLSW, N_WT) = AN_SIZE
                                Next N_WT
                            Case "HGRID"
                                GLSW = CInt(Val(Chr(1)))  '98.02.25
                                For N_WT = 0 To 10   '90.11.20
                                    AN_SIZE = Val(Chr(N_WT + 1))
                                    .hGRID(GLSW, N_WT) = AN_SIZE  '99.07.02
                                Next N_WT
                            Case "ANAZU"
                                ' Field layout is 1 index, 2 AnaR, 3 PartPoint, 4 TH_Flag, 5
                                ' TH_From, 6 TH_To, 7 AnaR2, 8 AnaT, the same order A_PARA_PUT
                                ' writes. AnazuRedim is called with the index before any field is
                                ' stored.
                                GLSW = CInt(Val(Chr(1)))  '98.02.25
                                .AnazuRedim(GLSW, True)    '2011.07.06

                                .TH_Flag(GLSW) = Val(Chr(4))  '98.02.25
                                .AnaR(GLSW) = Val(Chr(2))        '98.02.25
                                .AnaR2(GLSW) = Val(Chr(7))        '98.02.25
                                .AnaT(GLSW) = Val(Chr(8))         '98.02.25
                                .PartPoint(GLSW) = Val(Chr(3))    '98.02.25
                                ' A blank TH_From defaults to 1, and a blank TH_To defaults to one
                                ' less than the parent's PLayer count.
                                If Len(Trim(Chr(5))) > 0 Then
                                    .TH_From(GLSW) = Val(Chr(5))
                                Else
                                    .TH_From(GLSW) = 1
                                End If
                                If Len(Trim(Chr(6))) > 0 Then
                                    .TH_To(GLSW) = Val(Chr(6))
                                Else
                                    '2006/11/02
                                    .TH_To(GLSW) = myFile.Parent.PLayer.Count() - 1
                                End If

                                ' AnaR(0) follows the highest index seen, except that index 1 sets
                                ' it back to 1. Records ordered 1,2,3 end at 3, but records
                                ' ordered 3 then 1 end at 1.
                                If GLSW > .AnaR(0) Then
                                    .AnaR(0) = GLSW
                                End If
                                If (GLSW = 1) Then .AnaR(0) = 1 '(2005.12.2)

                            Case "PSGRD"
                                ' P-prefixed rows fill the same GRID, iGRID and hGRID arrays as
                                ' the plain ones, so rows of both kinds for one index overwrite
                                ' each other in read order.
                                GLSW = Val(Chr(1))
                                AN_SIZE = Val(Chr(2))
                                .GRID(0, GLSW) = AN_SIZE
                                AN_SIZE = Val(Chr(3))
                                .GRID(1, GLSW) = AN_SIZE
                                '90.08.07
                                If GLSW > .GridNoMax Then
                                    .GridNoMax = GLSW
                                    .GRID(0, 0) = GLSW
                                End If
                            Case "PiGRD"
                                GLSW = Val(Chr(1))
                                For N_WT = 0 To 10   '90.11.20
                                    AN_SIZE = Val(Chr(N_WT + 1))
                                    .iGRID(GLSW, N_WT) = AN_SIZE
                                Next N_WT
                            Case "PHGRD"
                                GLSW = Val(Chr(1))
                                For N_WT = 0 To 10   '90.11.20
                                    AN_SIZE = Val(Chr(N_WT + 1))
                                    .hGRID(GLSW, N_WT) = AN_SIZE '99.07.02
                                Next N_WT
                        End Select
                    End If

                End While

                fr.Close()
                fr.Dispose()
                Exit Sub

ErrPara_Get:


                ' Error 53 (file not found) raised at label 300, the StreamReader creation, is the
                ' only case handled specially. Eight default SGRID rows are written to the .1PR
                ' path and reading restarts at L0; any other error resumes at the next statement.
                If Err.Number = 53 And Erl() = 300 Then       '##1PRﾌｧｲﾙなきとき設定SETAION  2000.02.08

                    Dim tAL As New ArrayList
                    tAL.Add("SGRID,1,2.54,2.54,,,,,,,,")
                    tAL.Add("SGRID,2,1.27,1.27,,,,,,,,")
                    tAL.Add("SGRID,3,0.635,0.635,,,,,,,,")
                    tAL.Add("SGRID,4,0.508,0.508,,,,,,,,")
                    tAL.Add("SGRID,5,0.3175,0.3175,,,,,,,,")
                    tAL.Add("SGRID,6,0.254,0.254,,,,,,,,")
                    tAL.Add("SGRID,7,0.15875,0.15875,,,,,,,,")
                    tAL.Add("SGRID,8,0.127,0.127,,,,,,,,")
                    Call FileUtility.ReportWriter(F1PR_FP, tAL)

                    Resume L0
                End If

                Resume Next

            End With

        End Sub

        ''' <summary>
        ''' Rewrites one keyword's records. New rows for KY go to WORK.1PR in SYS_DIR first; every
        ''' old line whose first field is not KY is appended after them; then the work file replaces
        ''' the .1PR file. As a result, KY rows move to the top and other keywords keep their
        ''' relative order.
        ''' </summary>
        Friend Sub A_PARA_PUT(ByRef myFile As Parameter1PRFile, ByRef KY As String, Optional fn As String = "")

            Dim F1PR_FP As String
            Dim Chr(11) As String
            Dim dp As Integer
            Dim dpeth As Integer
            Dim w1 As String
            Dim ffp As FileUtility.ReportOut
            Dim putFailed As Boolean = False

            If (myFile.Name = "") Then
                Exit Sub
            End If

            With myFile
                ' Errors set both putFailed and _saveFailed and resume at the next statement; the
                ' putFailed check after the work file is closed decides whether the original is
                ' replaced.
                On Error GoTo Err_PARA_PUT

                F1PR_FP = Get1PRFileName()

                If fn <> "" Then
                    F1PR_FP = ChangeExtention(fn, "1PR")
                End If
                If Not GetFileExists(F1PR_FP) Then                  '  98.05.01
                    Exit Sub                                    '  98.05.01
                End If
                w1 = SYS_DIR & "WORK.1PR"
300:            ffp = New FileUtility.ReportOut(w1, False)

                ' Chr keeps its 12 slots across rows and only the slots a keyword fills are set,
                ' so every row has 12 fields. For example, GRID(0,0)=3 writes three rows, each
                ' like SGRID,1,x,y followed by eight empty fields.
                Chr(0) = KY
                Select Case Chr(0)
                    Case "SGRID"
                        ' The row count is GRID(0,0), which A_PARA_GET sets to the highest
                        ' SGRID/PSGRD index it read.
                        For dp = 1 To CInt(.GRID(0, 0))
                            Chr(1) = dp                 '98.02.04
                            Chr(2) = .GRID(0, dp)
                            Chr(3) = .GRID(1, dp)
                            ffp.WriteLine(Join(Chr, ","))
                        Next dp
                    Case "iGRID"
                        ' iGRID and hGRID rows 1 to 8 are always written, whatever was read.
                        For dp = 1 To 8
                            For dpeth = 0 To 10
                                Chr(dpeth + 1) = .iGRID(dp, dpeth)
                            Next dpeth
                            ffp.WriteLine(Join(Chr, ","))
                        Next dp
                    Case "HGRID"
                        For dp = 1 To 8
                            For dpeth = 0 To 10
                                Chr(dpeth + 1) = .hGRID(dp, dpeth)        '99.07.02
                            Next dpeth
                            ffp.WriteLine(Join(Chr, ","))
                        Next dp
                    Case "ANAZU"
                        ' Writes AnaR(0) link rows; AnaR, AnaR2 and AnaT go through GDS, while the
                        ' other fields are converted directly.
                        For dp = 1 To CInt(.AnaR(0))
                            Chr(1) = dp                '98.02.04
                            Chr(2) = GDS(.AnaR(dp))   '99.08.24
                            Chr(3) = .PartPoint(dp)
                            Chr(4) = Trim(Str(.TH_Flag(dp)))
                            Chr(5) = .TH_From(dp)
                            Chr(6) = .TH_To(dp)
                            Chr(7) = GDS(.AnaR2(dp))  '99.08.24
                            Chr(8) = GDS(.AnaT(dp))  '99.08.24
                            ffp.WriteLine(Join(Chr, ","))
                        Next dp
                    Case "PSGRD"
                        For dp = 1 To CInt(.GRID(0, 0))
                            Chr(1) = dp                '98.02.04
                            Chr(2) = .GRID(0, dp)
                            Chr(3) = .GRID(1, dp)
                            ffp.WriteLine(Join(Chr, ","))
                        Next dp
                    Case "PiGRD"
                        For dp = 1 To 8
                            For dpeth = 0 To 10
                                Chr(dpeth + 1) = .iGRID(dp, dpeth)
                            Next dpeth
                            ffp.WriteLine(Join(Chr, ","))
                        Next dp
                    Case "PHGRD"
                        For dp = 1 To 8
                            For dpeth = 0 To 10
                                Chr(dpeth + 1) = .hGRID(dp, dpeth)        '99.07.02
                            Next dpeth
                            ffp.WriteLine(Join(Chr, ","))
                        Next dp
                End Select
                ' TextFieldParser strips enclosing quotes and skips blank lines, so the other
                ' keywords' lines are re-joined with commas without their original quotes.
                Using fs As New FileIO.TextFieldParser(F1PR_FP)
                    With fs
                        .TextFieldType = FieldType.Delimited
                        .SetDelimiters(",")
                        Do While Not (.EndOfData)

                            Chr = .ReadFields
                            If (Chr(0) <> KY) Then
                                ffp.WriteLine(Join(Chr, ","))
                            End If
                        Loop
                    End With
                End Using
                ' The work file must be closed before it is copied over the target.
                ffp.Close()
                ' Any recorded error stops here, so the original file is only deleted and replaced
                ' when the whole rewrite ran without an error.
                If putFailed Then
                    Exit Sub
                End If
                FileDelete(F1PR_FP)           '98.11.26
                CopyFile(w1, F1PR_FP, False)         '98.11.26
                Exit Sub
Err_PARA_PUT:
                ' Every error is recorded and continues with the next statement.
                putFailed = True
                _saveFailed = True
                Resume Next

            End With
        End Sub
    End Class
End Namespace
