' Reads and writes the VAL parameter file that sits beside a ParameterValFile: a Shift-JIS text
' file of key=value lines split into a general section and a pattern section under bracketed
' headers. Load and Save cast the given file to ParameterValFile and pass it to GetValFile or
' PutValFile. GetValFile walks the lines, accepts the section that its mode argument allows and
' copies each recognised key into the file object's fields, into shared settings, or into setter
' methods, adjusting some values by the licensed model number. PutValFile rebuilds the file
' through a temporary copy, keeping the sections it is not asked to rewrite and appending text
' built by SetWriteNormal and SetWritePattern, whose keys the reader matches back. Option Compare
' Text on this line makes every string comparison in the file case-insensitive, which lets the
' mixed-case keys written here match the lower-case prefixes tested on load.
Option Compare Text
Imports DataSetLibrary.FilePackage
Imports System.IO
Imports Common
Imports Common.StringUtility
Imports Common.FileUtility
Imports Common.Structures_MODULE
Imports Common.Initial_MODULE
Imports Common.DBData_MODULE
Imports Common.Define_MODULE
Imports Common.S_TBL_MODULE
Imports Common.TFDATA_MODULE
Imports Common.Declare_Nclstd
Namespace FilePackage
    ''' <summary>
    ''' Builder for the VAL form of a ParameterValFile. The inherited Load and Save entry points
    ''' receive a PrimitiveFile and convert it with CType, so passing any other file type raises an
    ''' InvalidCastException, which the surrounding Try turns into a message box and a False result.
    ''' </summary>
    Friend Class ParameterValFileBuilder : Inherits ParameterFileBuilder
        ''' <summary>
        ''' Section header table indexed by section mode, with only slots 0 and 1 filled.
        ''' SetWriteNormal and SetWritePattern index it by PatternFileMode.NORMAL and PATTERN, and
        ''' the header scan in PutValFile compares indexes 0 and 1 directly with VT. All of them
        ''' rely on those mode values being the same as these slot numbers. The remaining slots stay
        ''' Nothing.
        ''' </summary>
        Private ValKwd(10) As String
        ''' <summary>
        ''' コンストラクタ
        ''' </summary>
        Public Sub New()
            ' The header text is stored in lower case. PutValFile compares it with a line that has
            ' been lower-cased and stripped of spaces and tabs, so a line written as ' [General] '
            ' in the file still matches slot 0.
            ValKwd(0) = "[general]" '一般変数
            ValKwd(1) = "[pattern]" '配線データ
        End Sub
        ''' <summary>
        ''' VAL ファイル読込み
        ''' </summary>
        ''' <param name="myFile">PropertyFile</param>
        ''' <returns>True 正常 ,False 異常</returns>
        Public Overrides Function Load(ByRef myFile As PrimitiveFile) As Boolean

            Try
                ' CType throws when myFile is not a ParameterValFile; the exception is caught
                ' below, shown and reported as False.
                Dim myParaVal As ParameterValFile = CType(myFile, ParameterValFile)
                ' The object's own _Vt chooses which section GetValFile accepts: -1 accepts
                ' whichever recognised header comes first, and any other value accepts only the
                ' header whose index equals it. GetValFile also returns True when the VAL file
                ' does not exist, so a missing file leaves every field as it was and Load still
                ' succeeds.
                If Me.GetValFile(myParaVal, myParaVal._Vt) Then
                Else
                    Return False
                End If

                ' After a successful read the selector is set back to 0, so a later Load on the
                ' same object accepts only the section whose header index is 0 unless _Vt is
                ' changed in between.
                myParaVal._Vt = 0
                Dim Xml As New ParameterValXMLBuilder
                Return True
            Catch ex As Exception
                ' GetValFile traps its own errors with On Error, so what reaches this catch is
                ' chiefly the cast failure above.
                MsgBox(ex.Message)
                Return False
            End Try

        End Function
        ''' <summary>
        ''' VAL ファイル書き込み
        ''' </summary>
        ''' <param name="myFile"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Overrides Function Save(ByRef myFile As PrimitiveFile) As Boolean
            Try
                Dim myParaVal As ParameterValFile = CType(myFile, ParameterValFile)
                Dim Xml As New ParameterValXMLBuilder
                ' The section to write comes from the object's VT value and is passed unchanged to
                ' PutValFile. There, -1 rebuilds the whole file and a single mode replaces only
                ' that section.
                Return Me.PutValFile(myParaVal, myParaVal.VT, CType(myFile, PrimitiveFile).Name)
            Catch ex As Exception
                MsgBox(ex.Message)
                Return False
            End Try
        End Function
        ''' <summary>
        ''' This overload lets the caller name the section explicitly instead of using the object's
        ''' VT; the write itself is the same as in the override above. A False result covers both a
        ''' failed cast and a failed write.
        ''' </summary>
        Public Overloads Function Save(ByVal VT As Short, ByRef myFile As PrimitiveFile) As Boolean
            Try
                Dim myParaVal As ParameterValFile = CType(myFile, ParameterValFile)
                Dim Xml As New ParameterValXMLBuilder
                Return Me.PutValFile(myParaVal, VT, CType(myFile, PrimitiveFile).Name)
            Catch ex As Exception
                MsgBox(ex.Message)
                Return False
            End Try
        End Function

        ''' <summary>
        ''' Returns the index that GetKeywordIndex finds for buf in the given keyword table, and
        ''' callers treat -1 as "not a header". The parameter shadows the ValKwd field: both readers
        ''' pass the file object's ptnkwd table, not this class's header strings.
        ''' </summary>
        Private Function GetFileMode(ByRef ValKwd() As String, ByRef buf As String) As Short
            Return GetKeywordIndex(ValKwd, buf)
        End Function
        '''***************************************************************************************
        '''Comment : ITEMテーブルの設定項目を設定
        '''Comment : 使用しない -> _で始まる
        '''***************************************************************************************
        Private Function _GetValFile(ByRef myFile As ParameterValFile, ByVal VT As Integer) As Boolean
            ' Compact reader for the general section. It splits each line at '=' and switches on
            ' the trimmed key instead of testing prefixes. It stores the stack code, the D-code
            ' and the DRC, error and thru modes with license adjustments much like GetValFile,
            ' which is the reader Load calls.
            Dim Line As String
            Dim MyPtnMode As Integer
            Dim NCModelConfig As Short
            Dim NCDataType As Short
            Dim Fmod1 As Short

            Dim ValFile As String
            Dim ST As StreamReader
            Dim ValTemp() As String

            Dim val_dat As Double
            Dim st_cd As Short
            Dim int_dcode As Short
            Dim str_stack As S_TBL

            With myFile

                ' The VAL file is the parameter file's own name with its extension changed, so the
                ' readers and PutValFile all address the same path.
                ValFile = ChangeExtention(myFile.Name, "VAL")
                ' A missing VAL file is not an error: the method returns True and leaves the
                ' object untouched.
                If GetFileExists(ValFile) = False Then Return True
                ' Code page 932 is Shift-JIS, the same encoding PutValFile writes with.
                ST = New System.IO.StreamReader(ValFile, Text.Encoding.GetEncoding(932))

                ' MODELNO and MODELDL from the active license are read once here and drive the
                ' per-key overrides below.
                NCDataType = DataSet.Instance.License.MODELNO
                NCModelConfig = DataSet.Instance.License.MODELDL

                ' -1 means no section has been accepted yet. Until a header is accepted, lines
                ' reach the Select Case with -1 and match no branch.
                MyPtnMode = -1

                Do
                    Line = GetOneLine(ST, True, True)  '入力を１行とる

                    If MyPtnMode = -1 Then  'モードが決まってない
                        Fmod1 = -1
                        Fmod1 = Me.GetFileMode(.ptnkwd, Line)
                        If (Fmod1 <> -1) Then
                            ' VT = -1 accepts the first recognised header; otherwise only the
                            ' header whose index equals VT switches the mode on. The header line
                            ' itself is skipped by Continue Do.
                            If (VT = -1 Or VT = Fmod1) Then
                                MyPtnMode = Fmod1
                                Continue Do
                            Else
                                MyPtnMode = -1
                            End If
                        End If
                    End If

                    ' Val turns the text after '=' into a number and gives 0 for text that does
                    ' not start with a number, so 'dcode=abc' is handled as D-code 0.
                    ValTemp = CStr(Line).Split("="c)
                    val_dat = Val(ValTemp(1))

                    Select Case MyPtnMode  'モードによってとりあえず分ける？
                        Case PatternFileMode.NORMAL

                            ' The key is compared after trimming spaces, and Option Compare Text
                            ' makes the Case labels ignore letter case, so ' StackCode =5' selects
                            ' the stackcode branch.
                            Select Case ValTemp(0).Trim(" "c)
                                Case "stackcode"

                                    st_cd = val_dat
                                    str_stack = New S_TBL
                                    ' The value is stored in _stack_cd only when TryGetValue finds
                                    ' no entry for the code; a found entry leaves _stack_cd
                                    ' unchanged.
                                    If .Parent.Stack.TryGetValue(st_cd, str_stack) Then
                                    Else
                                        ._stack_cd = val_dat
                                    End If
                                Case "dcode"
                                    int_dcode = val_dat
                                    ' A D-code is taken only when the parent's Apt collection
                                    ' contains it; other codes leave _D_code unchanged.
                                    If .Parent.Apt.Contains(int_dcode) Then ._D_code = int_dcode
                                Case "drcmode"
                                    If NCDataType < 1 Then val_dat = 0
                                    .SetDrc(ToBoolean(val_dat))
                                Case "errormode"
                                    If NCDataType < 1 Then val_dat = 0
                                    .SetRDrcErr(ToBoolean(val_dat))
                                Case "thrumode"
                                    ' ThruMode is forced to 1 for MODELNO below 4, 12, 19, 20, 24
                                    ' and 29, for model 8 when MODELDL is not 1, and whenever
                                    ' License.IsSchool is set. Example: MODELNO 12 turns
                                    ' 'thrumode=0' into 1 before ToBoolean.
                                    If NCDataType < 4 Or FileLyoutModule.License.IsSchool Or (NCDataType = 8 And NCModelConfig <> 1) Or NCDataType = 12 _
                                            Or (NCDataType >= 19 And NCDataType <= 20) Or NCDataType = 24 Or NCDataType = 29 Then
                                        val_dat = 1
                                    End If
                                    .SetThru(ToBoolean(val_dat))

                            End Select

                        Case PatternFileMode.PATTERN

                    End Select

                Loop While Line IsNot Nothing

            End With

        End Function
        ''' <summary>
        ''' .valファイル読込み
        ''' </summary>
        ''' <param name="myFile">ParameterValFile</param>
        ''' <param name="VT">PatternFileMode</param>
        ''' <returns>True or False</returns>
        Private Function GetValFile(ByRef myFile As ParameterValFile, VT As Short) As Boolean

            ' Main VAL reader, used by Load. It reads lines until end of file or until a second
            ' section header, accepts one section according to VT, and dispatches each line on its
            ' key prefix. The value goes to a field of myFile, to shared settings such as
            ' Config.SysVal and module variables, or to a setter method. Values pass through Val,
            ' so non-numeric text reads as 0, and several keys are clamped or overridden by the
            ' licensed model number. Errors are trapped line by line by the handler at FileError.
            Dim Line As String
            ' Scratch field buffer reused by the net-reference searches, which fill it with each
            ' candidate record's fields through GETFIELD_TFDT.
            Dim Wk_Dfld As New DataFld
            Wk_Dfld.Initialize()
            Dim i As Integer
            Dim dtno As Integer
            Dim md As Double
            Dim MyPtnMode As Short
            Dim NCModelConfig As Short
            Dim NCDataType As Short
            Dim ValFile As String
            Dim ST As StreamReader
            Dim Fmod1 As Short
            Dim st_cd As Short
            Dim str_stack As S_TBL
            Dim Wk_TFI As TFIndex
            Dim Wk_TFDT As TFDATA
            Dim Wk_Buff() As String
            With myFile
                ' Unstructured error handling is used so that the handler can call Erl, which
                ' returns the last numeric label passed before an error. Erl decides whether to
                ' skip the current line or continue after the failing statement, and the labels
                ' 100, 110, 120 and 130 give it the points it reports.
                On Error GoTo FileError
                ValFile = ChangeExtention(myFile.Name, "VAL")
                ' GetFileInfo does not throw for a missing file; Exists is simply False, and the
                ' method returns True without changing anything.
                If My.Computer.FileSystem.GetFileInfo(ValFile).Exists = False Then Return True
                ST = New System.IO.StreamReader(ValFile, Text.Encoding.GetEncoding(932))
                NCDataType = DataSet.Instance.License.MODELNO
                NCModelConfig = DataSet.Instance.License.MODELDL

100:
                ' MyPtnMode stays -1 through any section that VT rejects. That section's lines
                ' then reach the Select Case with -1, match no branch and are ignored.
                MyPtnMode = -1
                While (True)
110:
                    ' Each pass of the loop starts at label 110, so any error while reading or
                    ' handling this line is reported by Erl as 110. The handler then jumps to
                    ' label 120 and the loop moves on to the next line.
                    Line = GetOneLine(ST, True, True)
                    '入力を１行とる
                    If Line Is Nothing Then Exit While ' End
                    ' Blank lines are skipped before the mode check, which also keeps Line(0)
                    ' below from indexing an empty string.
                    If Line = "" Then GoTo 110
                    If MyPtnMode = -1 Then
                        'モードが決まってない
                        Fmod1 = -1
                        ' Header recognition uses the file object's ptnkwd table. A line that is
                        ' not a header gives -1 and falls through unprocessed while no section is
                        ' active.
                        Fmod1 = Me.GetFileMode(.ptnkwd, Line)
                        If (Fmod1 <> -1) Then
                            ' With VT = -1 the first recognised header is accepted whatever its
                            ' index. With VT = 1, a header whose index is 0 is passed over and
                            ' only a header with index 1 turns the mode on.
                            If (VT = -1 Or VT = Fmod1) Then
                                MyPtnMode = Fmod1
                                GoTo 110
                            Else
                                MyPtnMode = -1
                            End If
                        End If
                    Else
                        ' Once a section is active, the next line starting with '[' ends the whole
                        ' read, so one call loads at most one section. With VT = -1 and a file
                        ' holding both sections, only the first one is read.
                        If (Line(0) = "[") Then
                            Exit While
                        End If
                    End If
                    ' The Case values are PatternFileMode members, matched against the header
                    ' index taken from ptnkwd above.
                    Select Case MyPtnMode   'モードによってとりあえず分ける？
                        Case PatternFileMode.NORMAL   '一般設定ファイル（背景設定,セカンダリ・タックのための後期追加 H14.3.1)
                            ' Each branch below follows one pattern: test a fixed-length 'key='
                            ' prefix (case-insensitive under Option Compare Text), cut it off with
                            ' Right, pass the rest through GetVal, convert it with Val and store
                            ' the result. The writer puts spaces around '=', but these prefixes
                            ' match only when no space comes before '=', so 'StackCode = 12' has
                            ' to arrive here as 'stackcode=12'.
                            If Left(Line, 10) = "stackcode=" Then
                                '積層コード
                                Line = Right(Line, Len(Line) - 10)
                                GetVal(Line)
                                st_cd = Val(Line)
                                str_stack = New S_TBL

                                ' The stack code is kept only when the parent's Stack dictionary
                                ' has an entry for it; otherwise _stack_cd keeps its previous
                                ' value.
                                If .Parent.Stack.TryGetValue(st_cd, str_stack) Then
                                    ._stack_cd = st_cd
                                End If
                            ElseIf Left(Line, 6) = "dcode=" Then
                                Line = Right(Line, Len(Line) - 6)
                                GetVal(Line)
                                ' D-codes outside 10 to 9999 are replaced by 10 before the lookup,
                                ' the same range SetWriteNormal applies when saving. For example,
                                ' 'dcode=5' becomes 10 and is stored only if Apt contains 10.
                                If Val(Line) < 10 Or Val(Line) > 9999 Then Line = "10"
                                Dim int_dcode As Short = Val(Line)
                                If .Parent.Apt.Contains(int_dcode) Then ._D_code = int_dcode
                            ElseIf Left(Line, 8) = "drcmode=" Then
                                'モード
                                Line = Right(Line, Len(Line) - 8)
                                GetVal(Line)
                                md = Val(Line)
                                ' When MODELNO is below 1, DRC mode is forced to 0 whatever the
                                ' file says; errormode below follows the same rule.
                                If NCDataType < 1 Then md = 0
                                .SetDrc(ToBoolean(md))
                            ElseIf Left(Line, 10) = "errormode=" Then
                                'モード
                                Line = Right(Line, Len(Line) - 10)
                                GetVal(Line)
                                md = Val(Line)
                                If NCDataType < 1 Then md = 0
                                .SetRDrcErr(ToBoolean(md))
                            ElseIf Left(Line, 9) = "thrumode=" Then
                                'モード
                                Line = Right(Line, Len(Line) - 9)
                                GetVal(Line)
                                md = Val(Line)
                                ' ThruMode is forced to 1 for MODELNO below 4, 6, 12, 19, 20, 24
                                ' and 29, and for model 8 when MODELDL is not 1. Example: MODELNO
                                ' 8 with MODELDL 2 turns 'thrumode=0' into 1.
                                If NCDataType < 4 Or NCDataType = 6 Or (NCDataType = 8 And NCModelConfig <> 1) Or NCDataType = 12 _
                                        Or (NCDataType >= 19 And NCDataType <= 20) Or NCDataType = 24 Or NCDataType = 29 Then
                                    md = 1
                                End If
                                .SetThru(ToBoolean(md))
                            ElseIf Left(Line, 8) = "negamen=" Then 'ネガフィルムモードのしきい値 H12.10.25
                                Line = Right(Line, Len(Line) - 8)
                                GetVal(Line)
                                md = Val(Line)
                                If NCDataType < 1 Then md = 0
                                ' SetNega is called only when the value differs from the current
                                ' GetNega result, so an unchanged value makes no call; its second
                                ' argument is always 0 here.
                                If md <> .GetNega() Then
                                    .SetNega(CShort(md), 0)
                                End If
                            ElseIf Left(Line, 11) = "pushermode=" Then 'プッシャーの自動挿入モード
                                Line = Right(Line, Len(Line) - 11)
                                GetVal(Line)
                                md = Val(Line)
                                ' Pusher mode is forced off for models 0, 6, 8, 12 to 14 and 29.
                                ' For models 1 to 4, 7, 15, 17 to 20 and 23 to 28 it survives only
                                ' when the license has the Pusher option, and other model numbers
                                ' keep the file value. Example: MODELNO 3 without the option turns
                                ' 'pushermode=1' into 0.
                                If NCDataType = 0 Or NCDataType = 6 Or NCDataType = 8 Or (NCDataType >= 12 And NCDataType <= 14) Or NCDataType = 29 Then md = 0
                                If NCDataType = 1 Or NCDataType = 2 Or NCDataType = 3 Or NCDataType = 4 Or NCDataType = 7 Or NCDataType = 15 _
                                        Or (NCDataType >= 17 And NCDataType <= 20) Or (NCDataType >= 23 And NCDataType <= 28) Then
                                    If License.CheckOption(KeyOption.Pusher) = False Then md = 0
                                End If
                                .SetPusher(ToBoolean(md))
                            ElseIf Left(Line, 11) = "netvisible=" Then   'ＮＥＴ現在値・ＮＥＴ数表示モード H14.10.18
                                Line = Right(Line, Len(Line) - 11)
                                GetVal(Line)
                                md = Val(Line)
                                ' Model 0 forces this value to 0. The same rule is repeated for
                                ' areanetcount, vgvisible, ncvisible, psvisible, blinknetmode and
                                ' absorption.
                                If NCDataType = 0 Then md = 0
                                ._NET_DSP = md
                            ElseIf Left(Line, 13) = "netreference=" Then     'ＮＥＴ現在値・ＮＥＴ数表示基準ピン H14.10.18
                                Line = Right(Line, Len(Line) - 13)
                                GetVal(Line)
                                If NCDataType > 0 Then
                                    ' The reference is compared in lower case, and only for models
                                    ' above 0; for model 0 the line is consumed with no effect.
                                    Line = LCase(Line)
                                    Wk_TFI = New TFIndex
                                    ' Searches the Tfix entries 270 and 271 for a record whose
                                    ' field text equals the reference pin name. The first match
                                    ' fills _NET_PREC(0), and GoTo NetRefEnd leaves both loops at
                                    ' once; with no match, _NET_PREC(0) keeps its previous
                                    ' content.
                                    For i = 270 To 271
                                        Wk_TFI = .Parent.Tfix.GetAt(i)
                                        ' Entries whose flg is 0 are skipped; a flagged entry
                                        ' gives the record range SP to EP - 1 in Tfdt.
                                        If (Wk_TFI.flg <> 0) Then
                                            For dtno = Wk_TFI.SP To Wk_TFI.EP - 1
                                                Wk_TFDT = New TFDATA
                                                Wk_TFDT = .Parent.Tfdt.GetAt(dtno)
                                                If Wk_TFDT.IID = 9 Then
                                                    ' For a record with IID 9, dtno is set to R(0) - 1
                                                    ' so that the For loop's Next resumes at record
                                                    ' R(0), skipping the records in between. Example: at
                                                    ' dtno 40 with R(0) = 55, dtno becomes 54 and the
                                                    ' next record examined is 55.
                                                    dtno = Wk_TFDT.R(0) - 1
                                                ElseIf Wk_TFDT.flg <> 0 Then
                                                    ' Other flagged records are unpacked into Wk_Dfld,
                                                    ' and their Cno text is compared case-insensitively
                                                    ' with the reference read from the file.
                                                    GETFIELD_TFDT(Wk_TFDT, Wk_Dfld)
                                                    If LCase(GetStr(Wk_Dfld.Cno)) = Line Then
                                                        ' The match is recorded as a single record: bsr and
                                                        ' ber both hold the record index, and psr and PER
                                                        ' are set to -1.
                                                        ._NET_PREC(0).fid = 1
                                                        ._NET_PREC(0).bsr = dtno
                                                        ._NET_PREC(0).ber = dtno
                                                        ._NET_PREC(0).psr = -1
                                                        ._NET_PREC(0).PER = -1
                                                        GoTo NetRefEnd
                                                    End If
                                                End If
                                            Next
                                        End If
                                    Next
NetRefEnd:
                                End If
                            ElseIf Left(Line, 10) = "netsignal=" Then        'ＮＥＴ現在値・ＮＥＴ数表示基準ピン信号名 H14.10.18
                                Line = Right(Line, Len(Line) - 10)
                                GetVal(Line)
                                If NCDataType > 0 Then
                                    ._NET_SIG = Line
                                End If
                            ElseIf Left(Line, 13) = "areanetcount=" Then     '空配線個数 H14.10.18
                                Line = Right(Line, Len(Line) - 13)
                                GetVal(Line)
                                md = Val(Line)
                                If NCDataType = 0 Then md = 0
                                ._NET_AREC_C = md
                                ' The count sizes both arrays with an upper bound equal to the
                                ' count, so areanetsreference lines can use indexes 0 to count.
                                ' ReDim without Preserve clears earlier entries, so those lines
                                ' must come after this one, as SetWriteNormal writes them. A
                                ' reference whose index falls outside the arrays raises an error,
                                ' and the handler drops that line.
                                ReDim ._NET_AREC(._NET_AREC_C)
                                ReDim ._NET_REFS(._NET_AREC_C)
                            ElseIf Left(Line, 17) = "areanetsreference" Then '空配線基準ピン H14.10.18
                                ' The index is part of the key, so the line is split at '=' rather
                                ' than cut at a fixed prefix. For 'areanetsreference3=P7',
                                ' Wk_Buff(0) is 'areanetsreference3', and removing its
                                ' 17-character prefix leaves '3'.
                                Wk_Buff = Split(Line, "=")
                                Line = Wk_Buff(1)
                                Dim Wk_cnt As Integer = Val(Right(Wk_Buff(0), Wk_Buff(0).Length - 17))
                                If NCDataType > 0 Then
                                    ' The text is stored as read, before lower-casing, so
                                    ' SetWriteNormal writes back the same spelling. The search
                                    ' that follows matches the netreference search but fills
                                    ' _NET_AREC at this index.
                                    ._NET_REFS(Wk_cnt) = Line
                                    Line = LCase(Line)
                                    Wk_TFI = New TFIndex

                                    For i = 270 To 271
                                        Wk_TFI = .Parent.Tfix.GetAt(i)
                                        If Wk_TFI.flg <> 0 Then
                                            For dtno = Wk_TFI.SP To Wk_TFI.EP - 1
                                                Wk_TFDT = New TFDATA
                                                Wk_TFDT = .Parent.Tfdt.GetAt(dtno)
                                                If Wk_TFDT.IID = 9 Then
                                                    ' Same IID 9 skip as in the netreference search: the
                                                    ' next record examined is R(0).
                                                    dtno = CInt(Wk_TFDT.R(0)) - 1

                                                ElseIf Wk_TFDT.flg <> 0 Then
                                                    GETFIELD_TFDT(TF_DT(dtno), Wk_Dfld)
                                                    If LCase(GetStr(Wk_Dfld.Cno)) = Line Then
                                                        ._NET_AREC(Wk_cnt).fid = 1
                                                        ._NET_AREC(Wk_cnt).bsr = dtno
                                                        ._NET_AREC(Wk_cnt).ber = dtno
                                                        ._NET_AREC(Wk_cnt).psr = -1
                                                        ._NET_AREC(Wk_cnt).PER = -1
                                                        GoTo AreaRefEnd
                                                    End If
                                                End If
                                            Next
                                        End If
                                    Next
AreaRefEnd:
                                End If
                            ElseIf Left(Line, 10) = "vgvisible=" Then
                                Line = Right(Line, Len(Line) - 10)
                                GetVal(Line)
                                md = Val(Line)
                                If NCDataType = 0 Then md = 0
                                ._NET_VGDSP = md
                                ' Besides the file object, the value is copied into Config.SysVal.
                                ' SetWriteNormal writes VGVisible, NCVisible and PSVisible from
                                ' Config.SysVal, not from the _NET_ fields.
                                Config.SysVal.VG_DISP = md

                            ElseIf Left(Line, 10) = "ncvisible=" Then   'ＮＥＴ現在値・ＮＥＴ数表示モード H14.10.18
                                Line = Right(Line, Len(Line) - 10)
                                GetVal(Line)
                                md = Val(Line)
                                If NCDataType = 0 Then md = 0
                                ._NET_NCDSP = md
                                Config.SysVal.NC_DISP = md
                            ElseIf Left(Line, 10) = "psvisible=" Then    'ＮＥＴ数表示モード ( )の直後のＶＧ基準の注】 H13.3.8
                                Line = Right(Line, Len(Line) - 10)
                                GetVal(Line)
                                md = Val(Line)
                                If NCDataType = 0 Then md = 0
                                ._NET_PSDSP = md

                                Config.SysVal.PS_DISP = md

                            ElseIf Left(Line, 13) = "vgnetvisible=" Then 'ネット用ネットVGモード H12.11.16
                                Line = Right(Line, Len(Line) - 13)
                                GetVal(Line)
                                md = Val(Line)
                                ' VGNetVisible and VGNetVisible2 keep each other consistent.
                                ' vgnetvisible=1 sets _NET_VG_SW2 to 0 and any other value sets it
                                ' to 3, while vgnetvisible2=0 sets _NET_VG_SW to 1 and any other
                                ' value sets it to 0. The writer emits them in this order, so the
                                ' second line wins: 'VGNetVisible = 0' followed by 'VGNetVisible2
                                ' = 2' ends with SW 0 and SW2 2. Model 0 forces the first to 1 and
                                ' the second to 0.
                                If NCDataType = 0 Then md = 1
                                ._NET_VG_SW = CShort(md)
                                If md = 1 Then
                                    ._NET_VG_SW2 = 0
                                Else
                                    ._NET_VG_SW2 = 3
                                End If
                            ElseIf Left(Line, 14) = "vgnetvisible2=" Then 'ネット用ネットVGモード H12.11.16
                                Line = Right(Line, Len(Line) - 14)
                                GetVal(Line)
                                md = Val(Line)
                                If NCDataType = 0 Then md = 0
                                ._NET_VG_SW2 = CShort(md)
                                If md = 0 Then
                                    ._NET_VG_SW = 1
                                Else
                                    ._NET_VG_SW = 0
                                End If
                            ElseIf Left(Line, 15) = "minimumnetmode=" Then   '最小手動ネット機能モード H12.10.25
                                Line = Right(Line, Len(Line) - 15)
                                GetVal(Line)
                                md = Val(Line)
                                ._NET_MIN_SW = CShort(md)
                            ElseIf Left(Line, 13) = "blinknetmode=" Then   'ＮＥＴ相手ピンオンモード H12.10.25
                                Line = Right(Line, Len(Line) - 13)
                                GetVal(Line)
                                md = Val(Line)
                                If NCDataType = 0 Then md = 0
                                ._NET_BLINK_SW = CShort(md)
                            ElseIf Left(Line, 13) = "displaygroup=" Then   '表示グループ H12.10.25
                                Line = Right(Line, Len(Line) - 13)
                                GetVal(Line)
                                md = Val(Line)
                                ._DisGNo = md
                            ElseIf Left(Line, 11) = "gridselect=" Then   'グリッドボタンの選択番号 H13.3.8
                                Line = Right(Line, Len(Line) - 11)
                                GetVal(Line)
                                md = Val(Line)
                                ' For model 0 a selection above 3 falls back to 1, and 0 always
                                ' becomes 1. For example, 'gridselect=5' loads as 1 on model 0 and
                                ' as 5 on other models.
                                If NCDataType = 0 And md > 3 Then md = 1
                                If md = 0 Then md = 1
                                ._GRID_SELECT = CShort(md)
                            ElseIf Left(Line, 12) = "gridvisible=" Then   'グリッドの表示非表示モード H12.10.25
                                Line = Right(Line, Len(Line) - 12)
                                GetVal(Line)
                                md = Val(Line)
                                ._GRID_D_SW = CShort(md)
                            ElseIf Left(Line, 6) = "gridx=" Then   'グリッドのサイズ H12.10.25
                                Line = Right(Line, Len(Line) - 6)
                                GetVal(Line)
                                md = Val(Line)
                                ._GX = md
                            ElseIf Left(Line, 6) = "gridy=" Then   'グリッドのサイズ H12.10.25
                                Line = Right(Line, Len(Line) - 6)
                                GetVal(Line)
                                md = Val(Line)
                                ._GY = md
                            ElseIf Left(Line, 11) = "absorption=" Then   'インチ・ミリ単位切替 H12.10.25
                                Line = Right(Line, Len(Line) - 11)
                                GetVal(Line)
                                md = Val(Line)
                                If NCDataType = 0 Then md = 0
                                ._KYUSYU_SW = CShort(md)
                            ElseIf Left(Line, 16) = "temporaryorigin=" Then   '原点仮設定状態 H12.10.25
                                Line = Right(Line, Len(Line) - 16)
                                GetVal(Line)
                                md = Val(Line)
                                ._KGENTEN_SW = CShort(md)
                            ElseIf Left(Line, 13) = "displaywidth=" Then   '表示巾 H12.10.25
                                Line = Right(Line, Len(Line) - 13)
                                GetVal(Line)
                                md = Val(Line)
                                ._haba_sw = CShort(md)
                            ElseIf Left(Line, 12) = "selectlayer=" Then   '現在層番号 H12.10.25
                                Line = Right(Line, Len(Line) - 12)
                                GetVal(Line)
                                md = Val(Line)
                                ' Layer number 0 is raised to 1, so a selected layer read from the
                                ' file is never 0.
                                If md = 0 Then md = 1
                                ._SelLNo = CShort(md)
                            ElseIf Left(Line, 9) = "toplayer=" Then   '現在層番号 H12.10.25
                                Line = Right(Line, Len(Line) - 9)
                                GetVal(Line)
                                md = Val(Line)
                                ._TopLNo = CShort(md)
                            ElseIf Left(Line, 13) = "topreference=" Then   'トップ層厚み H13.3.8
                                Line = Right(Line, Len(Line) - 13)
                                GetVal(Line)
                                md = Val(Line)
                            ElseIf Left(Line, 16) = "bottomreference=" Then   'ボトム層厚み H13.3.8
                                Line = Right(Line, Len(Line) - 16)
                                GetVal(Line)
                                md = Val(Line)
                            ElseIf Left(Line, 7) = "cursor=" Then   'カーソルの種類
                                Line = Right(Line, Len(Line) - 7)
                                GetVal(Line)
                                md = Val(Line)
                                ._curtype = CShort(md)
                            ElseIf Left(Line, 8) = "landdrc=" Then
                                Line = Right(Line, Len(Line) - 8)
                                GetVal(Line)
                                md = Val(Line)
                                ._LandDRC = CShort(md)
                            ElseIf Left(Line, 6) = "hatch=" Then   'ハッチ表示スイッチ H12.10.25
                                Line = Right(Line, Len(Line) - 6)
                                GetVal(Line)
                                md = Val(Line)
                                ' Only exactly 1 turns this switch on, and 2 or any other value
                                ' reads as False; nega below works the same way. The flag keys
                                ' further down (autoincoming, layoutdrc, heightcheck,
                                ' samepotential, multimode, constructpt, betavalid) use the
                                ' opposite test, where any non-zero value means True.
                                If md = 1 Then
                                    ._HatSW = True
                                Else
                                    ._HatSW = False
                                End If
                            ElseIf Left(Line, 5) = "nega=" Then   'ネガティブ表示スイッチ H12.10.25
                                Line = Right(Line, Len(Line) - 5)
                                GetVal(Line)
                                md = Val(Line)
                                If md = 1 Then
                                    ._NegaSW = True
                                Else
                                    ._NegaSW = False
                                End If
                            ElseIf Left(Line, 13) = "autoincoming=" Then   '自動イカロス巻き H12.10.25
                                Line = Right(Line, Len(Line) - 13)
                                GetVal(Line)
                                md = Val(Line)
                                If md = 0 Then
                                    ._autocon = False
                                Else
                                    ._autocon = True
                                End If
                            ElseIf Left(Line, 10) = "layoutdrc=" Then   'レイアウト時にＤＲＣ実施 H12.10.25
                                Line = Right(Line, Len(Line) - 10)
                                GetVal(Line)
                                md = Val(Line)
                                If md = 0 Then
                                    ._drcLayout = False
                                Else
                                    ._drcLayout = True
                                End If
                            ElseIf Left(Line, 12) = "heightcheck=" Then   '高さのレイアウトデータチェック H12.10.25
                                Line = Right(Line, Len(Line) - 12)
                                GetVal(Line)
                                md = Val(Line)
                                If md = 0 Then
                                    ._hgtLayout = False
                                Else
                                    ._hgtLayout = True
                                End If
                            ElseIf Left(Line, 17) = "layouterrorlayer=" Then  ' レイアウトエラー層の設定 H16.10.22
                                Line = Right(Line, Len(Line) - 17)
                                GetVal(Line)
                                md = Val(Line)
                                ' The combined keys set both sides of a check at once, while the
                                ' t/b/i/in-prefixed keys handled further down set one side each.
                                ' When both kinds appear, the line that comes later in the file
                                ' wins. SetWriteNormal writes only the per-side keys.
                                ._layErrINH(TFDATSIDE.TFT) = CShort(md)
                                ._layErrINH(TFDATSIDE.TFB) = CShort(md)
                            ElseIf Left(Line, 18) = "patternerrorlayer=" Then 'パターン干渉エラー層の設定 H16.10.22
                                Line = Right(Line, Len(Line) - 18)
                                GetVal(Line)
                                md = Val(Line)
                                ._layErrINH(TFDATSIDE.PTFO) = CShort(md)
                                ._layErrINH(TFDATSIDE.PTBO) = CShort(md)
                                ._layErrINH(TFDATSIDE.PTFB) = CShort(md)
                            ElseIf Left(Line, 14) = "viaerrorlayer=" Then  ' Via配置エラー層の設定 H16.10.22
                                Line = Right(Line, Len(Line) - 14)
                                GetVal(Line)
                                md = Val(Line)
                                ._layErrINH(TFDATSIDE.INPTF) = CShort(md)
                                ._layErrINH(TFDATSIDE.VIATF) = CShort(md)
                            ElseIf Left(Line, 17) = "heighterrorlayer=" Then   '高さレイアウトエラー層の設定 H13.3.8
                                Line = Right(Line, Len(Line) - 17)
                                GetVal(Line)
                                md = Val(Line)
                                ._layErrINH(TFDATSIDE.TF_H) = CShort(md)
                                ._layErrINH(TFDATSIDE.BF_H) = CShort(md)
                            ElseIf Left(Line, 14) = "cocerrorlayer=" Then
                                Line = Right(Line, Len(Line) - 14)
                                GetVal(Line)
                                md = Val(Line)
                                ._layErrINH(TFDATSIDE.TFCOC) = CShort(md)
                                ._layErrINH(TFDATSIDE.BFCOC) = CShort(md)

                            ElseIf Left(Line, 22) = "layoutforbidclearance=" Then  'レイアウト干渉チェック距離
                                Line = Right(Line, Len(Line) - 22)
                                GetVal(Line)
                                md = Val(Line)
                                ' Clearances are stored as Single through CSng, which keeps
                                ' fractional values such as 0.25.
                                ._clrChkINH(TFDATSIDE.TFT) = CSng(md)
                                ._clrChkINH(TFDATSIDE.TFB) = CSng(md)
                            ElseIf Left(Line, 23) = "patternforbidclearance=" Then  'レイアウト干渉チェック距離
                                Line = Right(Line, Len(Line) - 23)
                                GetVal(Line)
                                md = Val(Line)
                                ._clrChkINH(TFDATSIDE.PTFO) = CSng(md)
                                ._clrChkINH(TFDATSIDE.PTBO) = CSng(md)
                                ._clrChkINH(TFDATSIDE.PTFB) = CSng(md)
                            ElseIf Left(Line, 19) = "viaforbidclearance=" Then  'レイアウト干渉チェック距離
                                Line = Right(Line, Len(Line) - 19)
                                GetVal(Line)
                                md = Val(Line)
                                ._clrChkINH(TFDATSIDE.INPTF) = CSng(md)
                                ._clrChkINH(TFDATSIDE.VIATF) = CSng(md)
                            ElseIf Left(Line, 22) = "heightforbidclearance=" Then  'レイアウト干渉チェック距離
                                Line = Right(Line, Len(Line) - 22)
                                GetVal(Line)
                                md = Val(Line)
                                ._clrChkINH(TFDATSIDE.TF_H) = CSng(md)
                                ._clrChkINH(TFDATSIDE.BF_H) = CSng(md)
                            ElseIf Left(Line, 17) = "coc-cocclearance=" Then  'レイアウト干渉チェック距離
                                Line = Right(Line, Len(Line) - 17)
                                GetVal(Line)
                                md = Val(Line)
                                ' The value passes through CShort, which rounds to a whole number,
                                ' so 'coc-cocclearance=0.4' is stored as 0 and 2.5 as 2.
                                ._clrChkINH(TFDATSIDE.TFCOC) = CShort(md)
                                ._clrChkINH(TFDATSIDE.BFCOC) = CShort(md)
                            Else
                                '体系変更 16.10.18
                                If Left(Line, 18) = "tlayouterrorlayer=" Then
                                    ' Per-side keys sit in the final Else, so they are reached
                                    ' only after every key above has failed to match. Each one
                                    ' writes a single TFDATSIDE slot of _layErrINH, _clrChkINH or
                                    ' _flgChkINH.
                                    Line = Right(Line, Len(Line) - 18)
                                    GetVal(Line)
                                    md = Val(Line)
                                    ._layErrINH(TFDATSIDE.TFT) = CShort(md)
                                ElseIf Left(Line, 18) = "blayouterrorlayer=" Then
                                    Line = Right(Line, Len(Line) - 18)
                                    GetVal(Line)
                                    md = Val(Line)
                                    ._layErrINH(TFDATSIDE.TFB) = CShort(md)
                                ElseIf Left(Line, 18) = "theighterrorlayer=" Then   '高さレイアウトエラー層の設定 H13.3.8
                                    Line = Right(Line, Len(Line) - 18)
                                    GetVal(Line)
                                    md = Val(Line)
                                    ._layErrINH(TFDATSIDE.TF_H) = CShort(md)
                                ElseIf Left(Line, 18) = "bheighterrorlayer=" Then   '高さレイアウトエラー層の設定 H13.3.8
                                    Line = Right(Line, Len(Line) - 18)
                                    GetVal(Line)
                                    md = Val(Line)
                                    ._layErrINH(TFDATSIDE.BF_H) = CShort(md)
                                ElseIf Left(Line, 15) = "tcocerrorlayer=" Then
                                    Line = Right(Line, Len(Line) - 15)
                                    GetVal(Line)
                                    md = Val(Line)
                                    ._layErrINH(TFDATSIDE.TFCOC) = CShort(md)
                                ElseIf Left(Line, 15) = "bcocerrorlayer=" Then
                                    Line = Right(Line, Len(Line) - 15)
                                    GetVal(Line)
                                    md = Val(Line)
                                    ._layErrINH(TFDATSIDE.BFCOC) = CShort(md)

                                ElseIf Left(Line, 19) = "tpatternerrorlayer=" Then
                                    Line = Right(Line, Len(Line) - 19)
                                    GetVal(Line)
                                    md = Val(Line)
                                    ._layErrINH(TFDATSIDE.PTFO) = CShort(md)
                                ElseIf Left(Line, 19) = "bpatternerrorlayer=" Then
                                    Line = Right(Line, Len(Line) - 19)
                                    GetVal(Line)
                                    md = Val(Line)
                                    ._layErrINH(TFDATSIDE.PTBO) = CShort(md)
                                ElseIf Left(Line, 19) = "ipatternerrorlayer=" Then
                                    Line = Right(Line, Len(Line) - 19)
                                    GetVal(Line)
                                    md = Val(Line)
                                    ._layErrINH(TFDATSIDE.PTFB) = CShort(md)
                                ElseIf Left(Line, 20) = "inpatternerrorlayer=" Then
                                    Line = Right(Line, Len(Line) - 20)
                                    GetVal(Line)
                                    md = Val(Line)
                                    ._layErrINH(TFDATSIDE.INPTF) = CShort(md)

                                ElseIf Left(Line, 15) = "tviaerrorlayer=" Then
                                    Line = Right(Line, Len(Line) - 15)
                                    GetVal(Line)
                                    md = Val(Line)
                                    ._layErrINH(TFDATSIDE.VIATF) = CShort(md)
                                ElseIf Left(Line, 15) = "bviaerrorlayer=" Then
                                    Line = Right(Line, Len(Line) - 15)
                                    GetVal(Line)
                                    md = Val(Line)
                                    ._layErrINH(TFDATSIDE.VIATB) = CShort(md)

                                ElseIf Left(Line, 23) = "tlayoutforbidclearance=" Then
                                    Line = Right(Line, Len(Line) - 23)
                                    GetVal(Line)
                                    md = Val(Line)
                                    ._clrChkINH(TFDATSIDE.TFT) = CSng(md)
                                ElseIf Left(Line, 23) = "blayoutforbidclearance=" Then
                                    Line = Right(Line, Len(Line) - 23)
                                    GetVal(Line)
                                    md = Val(Line)
                                    ._clrChkINH(TFDATSIDE.TFB) = CSng(md)
                                ElseIf Left(Line, 23) = "theightforbidclearance=" Then
                                    Line = Right(Line, Len(Line) - 23)
                                    GetVal(Line)
                                    md = Val(Line)
                                    ._clrChkINH(TFDATSIDE.TF_H) = CSng(md)
                                ElseIf Left(Line, 23) = "bheightforbidclearance=" Then
                                    Line = Right(Line, Len(Line) - 23)
                                    GetVal(Line)
                                    md = Val(Line)
                                    ._clrChkINH(TFDATSIDE.BF_H) = CSng(md)

                                ElseIf Left(Line, 18) = "tcoc-cocclearance=" Then
                                    Line = Right(Line, Len(Line) - 18)
                                    GetVal(Line)
                                    md = Val(Line)
                                    ._clrChkINH(TFDATSIDE.TFCOC) = CSng(md)
                                ElseIf Left(Line, 18) = "bcoc-cocclearance=" Then
                                    Line = Right(Line, Len(Line) - 18)
                                    GetVal(Line)
                                    md = Val(Line)
                                    ._clrChkINH(TFDATSIDE.BFCOC) = CSng(md)

                                ElseIf Left(Line, 24) = "tpatternforbidclearance=" Then
                                    Line = Right(Line, Len(Line) - 24)
                                    GetVal(Line)
                                    md = Val(Line)
                                    ._clrChkINH(TFDATSIDE.PTFO) = CSng(md)
                                ElseIf Left(Line, 24) = "bpatternforbidclearance=" Then
                                    Line = Right(Line, Len(Line) - 24)
                                    GetVal(Line)
                                    md = Val(Line)
                                    ._clrChkINH(TFDATSIDE.PTBO) = CSng(md)
                                ElseIf Left(Line, 24) = "ipatternforbidclearance=" Then
                                    Line = Right(Line, Len(Line) - 24)
                                    GetVal(Line)
                                    md = Val(Line)
                                    ._clrChkINH(TFDATSIDE.PTFB) = CSng(md)
                                ElseIf Left(Line, 25) = "inpatternforbidclearance=" Then
                                    Line = Right(Line, Len(Line) - 25)
                                    GetVal(Line)
                                    md = Val(Line)
                                    ._clrChkINH(TFDATSIDE.INPTF) = CSng(md)

                                ElseIf Left(Line, 20) = "tviaforbidclearance=" Then
                                    Line = Right(Line, Len(Line) - 20)
                                    GetVal(Line)
                                    md = Val(Line)
                                    ._clrChkINH(TFDATSIDE.VIATF) = CSng(md)
                                ElseIf Left(Line, 20) = "bviaforbidclearance=" Then
                                    Line = Right(Line, Len(Line) - 20)
                                    GetVal(Line)
                                    md = Val(Line)
                                    ._clrChkINH(TFDATSIDE.VIATB) = CSng(md)

                                ElseIf Left(Line, 16) = "tlayoutexecflag=" Then
                                    Line = Right(Line, Len(Line) - 16)
                                    GetVal(Line)
                                    md = Val(Line)
                                    ._flgChkINH(TFDATSIDE.TFT) = CShort(md)
                                ElseIf Left(Line, 16) = "blayoutexecflag=" Then
                                    Line = Right(Line, Len(Line) - 16)
                                    GetVal(Line)
                                    md = Val(Line)
                                    ._flgChkINH(TFDATSIDE.TFB) = CShort(md)
                                ElseIf Left(Line, 16) = "theightexecflag=" Then
                                    Line = Right(Line, Len(Line) - 16)
                                    GetVal(Line)
                                    md = Val(Line)
                                    ._flgChkINH(TFDATSIDE.TF_H) = CShort(md)
                                ElseIf Left(Line, 16) = "bheightexecflag=" Then
                                    Line = Right(Line, Len(Line) - 16)
                                    GetVal(Line)
                                    md = Val(Line)
                                    ._flgChkINH(TFDATSIDE.BF_H) = CShort(md)

                                ElseIf Left(Line, 13) = "tcocexecflag=" Then
                                    Line = Right(Line, Len(Line) - 13)
                                    GetVal(Line)
                                    md = Val(Line)
                                    ._flgChkINH(TFDATSIDE.TFCOC) = CShort(md)
                                ElseIf Left(Line, 13) = "bcocexecflag=" Then
                                    Line = Right(Line, Len(Line) - 13)
                                    GetVal(Line)
                                    md = Val(Line)
                                    ._flgChkINH(TFDATSIDE.BFCOC) = CShort(md)

                                ElseIf Left(Line, 17) = "tpatternexecflag=" Then
                                    Line = Right(Line, Len(Line) - 17)
                                    GetVal(Line)
                                    md = Val(Line)
                                    ._flgChkINH(TFDATSIDE.PTFO) = CShort(md)
                                ElseIf Left(Line, 17) = "bpatternexecflag=" Then
                                    Line = Right(Line, Len(Line) - 17)
                                    GetVal(Line)
                                    md = Val(Line)
                                    ._flgChkINH(TFDATSIDE.PTBO) = CShort(md)
                                ElseIf Left(Line, 17) = "ipatternexecflag=" Then
                                    Line = Right(Line, Len(Line) - 17)
                                    GetVal(Line)
                                    md = Val(Line)
                                    ._flgChkINH(TFDATSIDE.PTFB) = CShort(md)
                                ElseIf Left(Line, 18) = "inpatternexecflag=" Then
                                    Line = Right(Line, Len(Line) - 18)
                                    GetVal(Line)
                                    md = Val(Line)
                                    ._flgChkINH(TFDATSIDE.INPTF) = CShort(md)

                                ElseIf Left(Line, 13) = "tviaexecflag=" Then
                                    Line = Right(Line, Len(Line) - 13)
                                    GetVal(Line)
                                    md = Val(Line)
                                    ._flgChkINH(TFDATSIDE.VIATF) = CShort(md)
                                ElseIf Left(Line, 13) = "bviaexecflag=" Then
                                    Line = Right(Line, Len(Line) - 13)
                                    GetVal(Line)
                                    md = Val(Line)
                                    ._flgChkINH(TFDATSIDE.VIATB) = CShort(md)

                                ElseIf Left(Line, 8) = "areadrc=" Then
                                    Line = Right(Line, Len(Line) - 8)
                                    GetVal(Line)
                                    md = Val(Line)
                                    ._dArDRC = CShort(md)
                                ElseIf Left(Line, 14) = "samepotential=" Then
                                    Line = Right(Line, Len(Line) - 14)
                                    GetVal(Line)
                                    md = Val(Line)
                                    If md = 0 Then
                                        ._potential = False
                                    Else
                                        ._potential = True
                                    End If
                                ElseIf Left(Line, 12) = "signalcolor=" Then
                                    Line = Right(Line, Len(Line) - 12)
                                    GetVal(Line)
                                    md = Val(Line)
                                    ._DSigCol = CShort(md)
                                ElseIf Left(Line, 10) = "reference=" Then   '初期実行時のセンタ貫通時基準カーソル形状 H13.3.13
                                    Line = Right(Line, Len(Line) - 10)
                                    GetVal(Line)
                                    md = Val(Line)
                                    ._REF_TYPE = CShort(md)
                                    ' The reference shape goes both to the file object and to the
                                    ' shared REF_TYPE, and SetWriteNormal saves the shared
                                    ' REF_TYPE.
                                    REF_TYPE = CShort(md)
                                ElseIf Left(Line, 14) = "referencesize=" Then   '初期実行時のセンタ貫通時基準カーソルサイズ番号 H13.3.13
                                    Line = Right(Line, Len(Line) - 14)
                                    GetVal(Line)
                                    md = Val(Line)
                                    ._RefSZNo = CShort(md)
                                    ' The file holds an index into the _RefSize table, and the
                                    ' size itself is looked up here; SetWriteNormal reverses this
                                    ' with Array.IndexOf. An index outside the table raises an
                                    ' error that the handler reports before skipping the rest of
                                    ' the line, which leaves _RefSZNo set but the sizes unchanged.
                                    ._REF_SIZE = ._RefSize(._RefSZNo)
                                    REF_SIZE = ._RefSize(._RefSZNo)

                                ElseIf Left(Line, 8) = "coctype=" Then   '初期実行時のＣＯＣ形状 H13.3.13
                                    Line = Right(Line, Len(Line) - 8)
                                    GetVal(Line)
                                    md = Val(Line)
                                    ._COC_TYPE = CShort(md)
                                    COC_TYPE = CShort(md)
                                ElseIf Left(Line, 8) = "cocsize=" Then   '初期実行時のＣＯＣサイズ H13.3.13
                                    Line = Right(Line, Len(Line) - 8)
                                    GetVal(Line)
                                    md = Val(Line)
                                    ._CocSZNo = CShort(md)
                                    ' Same index-to-size mapping as referencesize, through the
                                    ' CocSize table.
                                    ._COC_SIZE = CocSize(CocSZNo)
                                    COC_SIZE = CocSize(CocSZNo)

                                ElseIf Left(Line, 8) = "pinname=" Then   'ピン番号の表示モード H13.3.13
                                    Line = Right(Line, Len(Line) - 8)
                                    GetVal(Line)
                                    md = Val(Line)
                                    ._DPinFlg = CShort(md)
                                    DPinFlg = CShort(md)
                                ElseIf Left(Line, 12) = "pinnamesize=" Then   'ピン番号サイズ H13.3.13
                                    Line = Right(Line, Len(Line) - 12)
                                    GetVal(Line)
                                    md = Val(Line)
                                    ._PinSZNo = CShort(md)
                                    ' Pin name size uses the same index-to-size mapping through
                                    ' _PinSize; SetWriteNormal writes the index from
                                    ' FileLyoutModule.PinSZNo.
                                    ._DPinSiz = ._PinSize(._PinSZNo)
                                    DPinSiz = ._PinSize(CShort(md))

                                ElseIf Left(Line, 10) = "tapertype=" Then   'Ｆラインの形状 H13.10.23
                                    Line = Right(Line, Len(Line) - 10)
                                    GetVal(Line)
                                    md = Val(Line)
                                    ._TP_TYPE = CShort(md)
                                ElseIf Left(Line, 10) = "landcolor=" Then   'ランドの色 H13.3.8
                                    Line = Right(Line, Len(Line) - 10)
                                    GetVal(Line)
                                    md = Val(Line)
                                    ._DLndCol = CShort(md)
                                ElseIf Left(Line, 9) = "lineedge=" Then
                                    Line = Right(Line, Len(Line) - 9)
                                    GetVal(Line)
                                    md = Val(Line)
                                    ._DLinEdg = CShort(md)
                                ElseIf Left(Line, 6) = "cutno=" Then   'カット数 H13.3.8
                                    Line = Right(Line, Len(Line) - 6)
                                    GetVal(Line)
                                    md = Val(Line)
                                    ._CutNo = CShort(md)
                                ElseIf Left(Line, 8) = "holedis=" Then   'ホール表示モード H13.3.8
                                    Line = Right(Line, Len(Line) - 8)
                                    GetVal(Line)
                                    md = Val(Line)
                                    ._DHolDis = CShort(md)
                                ElseIf Left(Line, 10) = "multimode=" Then
                                    Line = Right(Line, Len(Line) - 10)
                                    GetVal(Line)
                                    md = Val(Line)
                                    If md = 0 Then
                                        ._multimod = False
                                    Else
                                        ._multimod = True
                                    End If
                                ElseIf Left(Line, 13) = "mirrorcenter=" Then
                                    Line = Right(Line, Len(Line) - 13)
                                    GetVal(Line)
                                    md = Val(Line)
                                    ._MirrorCenter = md
                                ElseIf Left(Line, 12) = "bundlepitch=" Then
                                    Line = Right(Line, Len(Line) - 12)
                                    GetVal(Line)
                                    md = Val(Line)
                                    ._bclr = CSng(md)
                                ElseIf Left(Line, 11) = "gridadjust=" Then
                                    Line = Right(Line, Len(Line) - 11)
                                    GetVal(Line)
                                    md = Val(Line)
                                    ._bgrid = CShort(md)
                                ElseIf Left(Line, 11) = "centerbase=" Then
                                    Line = Right(Line, Len(Line) - 11)
                                    GetVal(Line)
                                    md = Val(Line)
                                    ._BundleCtr = CShort(md)
                                ElseIf Left(Line, 12) = "viaposition=" Then
                                    Line = Right(Line, Len(Line) - 12)
                                    GetVal(Line)
                                    md = Val(Line)
                                    ._BundleVia = CShort(md)
                                ElseIf Left(Line, 9) = "maxpitch=" Then
                                    Line = Right(Line, Len(Line) - 9)
                                    GetVal(Line)
                                    md = Val(Line)
                                    ._rPitch = CShort(md)
                                ElseIf Left(Line, 11) = "kessen_con=" Then
                                    Line = Right(Line, Len(Line) - 11)
                                    GetVal(Line)
                                    md = Val(Line)
                                    ._KSN_CON_FLG = CShort(md)
                                ElseIf Left(Line, 12) = "zukei_type0=" Then
                                    Line = Right(Line, Len(Line) - 12)
                                    GetVal(Line)
                                    md = Val(Line)
                                    ._ZUKEI_TYP(0) = CByte(md)
                                ElseIf Left(Line, 12) = "zukei_type1=" Then
                                    Line = Right(Line, Len(Line) - 12)
                                    GetVal(Line)
                                    md = Val(Line)
                                    ._ZUKEI_TYP(1) = CByte(md)
                                ElseIf Left(Line, 12) = "zukei_type2=" Then
                                    Line = Right(Line, Len(Line) - 12)
                                    GetVal(Line)
                                    md = Val(Line)
                                    ._ZUKEI_TYP(2) = CByte(md)
                                ElseIf Left(Line, 12) = "zukei_type3=" Then
                                    Line = Right(Line, Len(Line) - 12)
                                    GetVal(Line)
                                    md = Val(Line)
                                    ._ZUKEI_TYP(3) = CByte(md)
                                ElseIf Left(Line, 12) = "zukei_type4=" Then
                                    Line = Right(Line, Len(Line) - 12)
                                    GetVal(Line)
                                    md = Val(Line)
                                    ._ZUKEI_TYP(4) = CByte(md)
                                ElseIf Left(Line, 12) = "zukei_type5=" Then
                                    Line = Right(Line, Len(Line) - 12)
                                    GetVal(Line)
                                    md = Val(Line)
                                    ._ZUKEI_TYP(5) = CByte(md)
                                ElseIf Left(Line, 12) = "zukei_type6=" Then
                                    Line = Right(Line, Len(Line) - 12)
                                    GetVal(Line)
                                    md = Val(Line)
                                    ._ZUKEI_TYP(6) = CByte(md)
                                ElseIf Left(Line, 12) = "zukei_type7=" Then
                                    Line = Right(Line, Len(Line) - 12)
                                    GetVal(Line)
                                    md = Val(Line)
                                    ._ZUKEI_TYP(7) = CByte(md)
                                ElseIf Left(Line, 12) = "zukei_type8=" Then
                                    Line = Right(Line, Len(Line) - 12)
                                    GetVal(Line)
                                    md = Val(Line)
                                    ._ZUKEI_TYP(8) = CByte(md)
                                ElseIf Left(Line, 12) = "zukei_type9=" Then
                                    Line = Right(Line, Len(Line) - 12)
                                    GetVal(Line)
                                    md = Val(Line)
                                    ._ZUKEI_TYP(9) = CByte(md)
                                ElseIf Left(Line, 13) = "zukei_type10=" Then
                                    Line = Right(Line, Len(Line) - 13)
                                    GetVal(Line)
                                    md = Val(Line)
                                    ._ZUKEI_TYP(10) = CByte(md)
                                ElseIf Left(Line, 12) = "constructpt=" Then
                                    Line = Right(Line, Len(Line) - 12)
                                    GetVal(Line)
                                    md = Val(Line)
                                    If md = 0 Then
                                        ._ConstructPT = False
                                    Else
                                        ._ConstructPT = True
                                    End If
                                ElseIf Left(Line, 13) = "vgmarksizeno=" Then
                                    Line = Right(Line, Len(Line) - 13)
                                    GetVal(Line)
                                    md = Val(Line)
                                    ._MrkSZNo = CShort(md)
                                    ' Marker size is stored as an index into _MrkSize and copied
                                    ' into FileLyoutModule.vgmrksz; the writer recovers the index
                                    ' from that size with Array.IndexOf.
                                    ._vgmrksz = ._MrkSize(._MrkSZNo)
                                    FileLyoutModule.vgmrksz = ._MrkSize(._MrkSZNo)

                                ElseIf Left(Line, 7) = "onecon=" Then
                                    Line = Right(Line, Len(Line) - 7)
                                    GetVal(Line)
                                    md = Val(Line)
                                    ._onecon = CType(md, Byte)
                                ElseIf Left(Line, 11) = "moji_rendo=" Then   'Resolution * 1000
                                    Line = Right(Line, Len(Line) - 11)
                                    GetVal(Line)
                                    md = Val(Line)
                                    ' The moji_ keys fill fixed MojiMem slots of _MOJI_SZ as
                                    ' Single values. The writer emits them with Str, whose leading
                                    ' space before positive numbers Val ignores on the way back.
                                    ._MOJI_SZ(MojiMem.ENo) = CSng(md)
                                ElseIf Left(Line, 11) = "moji_raito=" Then   'Char Rotation Angle * 1000
                                    Line = Right(Line, Len(Line) - 11)
                                    GetVal(Line)
                                    md = Val(Line)
                                    ._MOJI_SZ(MojiMem.RNo) = CSng(md)
                                ElseIf Left(Line, 7) = "moji_h=" Then   'Char Height Size
                                    Line = Right(Line, Len(Line) - 7)
                                    GetVal(Line)
                                    md = Val(Line)
                                    ._MOJI_SZ(MojiMem.hSZ) = CSng(md)
                                ElseIf Left(Line, 7) = "moji_w=" Then
                                    Line = Right(Line, Len(Line) - 7)
                                    GetVal(Line)
                                    md = Val(Line)
                                    ._MOJI_SZ(MojiMem.wSZ) = CSng(md)
                                ElseIf Left(Line, 14) = "moji_interval=" Then   '(Char Interval)
                                    Line = Right(Line, Len(Line) - 14)
                                    GetVal(Line)
                                    md = Val(Line)
                                    ._MOJI_SZ(MojiMem.INT) = CSng(md)
                                ElseIf Left(Line, 11) = "moji_angle=" Then   'Char Draw Angle *10
                                    Line = Right(Line, Len(Line) - 11)
                                    GetVal(Line)
                                    md = Val(Line)
                                    ._MOJI_SZ(MojiMem.KAK) = CSng(md)
                                ElseIf Left(Line, 11) = "moji_dcode=" Then   'Char Draw DCode

                                    Line = Right(Line, Len(Line) - 11)
                                    GetVal(Line)
                                    md = Val(Line)
                                    ._MOJI_SZ(MojiMem.MYENO) = CSng(md)
                                ElseIf Left(Line, 12) = "moji_mirror=" Then   'Char Mirror Set Flag
                                    Line = Right(Line, Len(Line) - 12)
                                    GetVal(Line)
                                    md = Val(Line)
                                    ._MOJI_SZ(MojiMem.MIRSW) = CSng(md)
                                ElseIf Left(Line, 9) = "moji_inc=" Then   'Char Air Isolation Pitch
                                    Line = Right(Line, Len(Line) - 9)
                                    GetVal(Line)
                                    md = Val(Line)
                                    ._MOJI_SZ(MojiMem.ANNULER_INTERVAL) = CSng(md)
                                ElseIf Left(Line, 9) = "moji_ang=" Then   'Char Air Isolation Per Stroke
                                    Line = Right(Line, Len(Line) - 9)
                                    GetVal(Line)
                                    md = Val(Line)
                                    ._MOJI_SZ(MojiMem.ANNULER_STEP) = CSng(md)
                                ElseIf Left(Line, 10) = "moji_yaji=" Then
                                    Line = Right(Line, Len(Line) - 10)
                                    GetVal(Line)
                                    md = Val(Line)
                                    ._MOJI_SZ(MojiMem.YAJIRUSI_DCODE) = CSng(md)
                                ElseIf Left(Line, 11) = "moji_yajib=" Then
                                    Line = Right(Line, Len(Line) - 11)
                                    GetVal(Line)
                                    md = Val(Line)
                                    ._MOJI_SZ(MojiMem.YAJIRUSI_TYPE) = CSng(md)
                                ElseIf Left(Line, 8) = "chrang0=" Then
                                    Line = Right(Line, Len(Line) - 8)
                                    GetVal(Line)
                                    md = Val(Line)
                                    ' Negative angle limits are replaced by a per-key default:
                                    ' chrang0 and chrang180 fall back to 0, and chrang90 and
                                    ' chrang270 to 90. For example, 'chrang270=-5' stores 90.
                                    If md < 0 Then
                                        md = 0
                                    End If
                                    ._chrang(0) = CShort(md)
                                ElseIf Left(Line, 9) = "chrang90=" Then
                                    Line = Right(Line, Len(Line) - 9)
                                    GetVal(Line)
                                    md = Val(Line)
                                    If md < 0 Then
                                        md = 90
                                    End If
                                    ._chrang(1) = CShort(md)
                                ElseIf Left(Line, 10) = "chrang180=" Then
                                    Line = Right(Line, Len(Line) - 10)
                                    GetVal(Line)
                                    md = Val(Line)
                                    If md < 0 Then
                                        md = 0
                                    End If
                                    ._chrang(2) = CShort(md)
                                ElseIf Left(Line, 10) = "chrang270=" Then
                                    Line = Right(Line, Len(Line) - 10)
                                    GetVal(Line)
                                    md = Val(Line)
                                    If md < 0 Then
                                        md = 90
                                    End If
                                    ._chrang(3) = CShort(md)
                                ElseIf Left(Line, 9) = "dispminx=" Then
                                    Line = Right(Line, Len(Line) - 9)
                                    GetVal(Line)
                                    md = Val(Line)
                                    ._MX1 = md
                                ElseIf Left(Line, 9) = "dispminy=" Then
                                    Line = Right(Line, Len(Line) - 9)
                                    GetVal(Line)
                                    md = Val(Line)
                                    ._MY1 = md
                                ElseIf Left(Line, 9) = "dispmaxx=" Then
                                    Line = Right(Line, Len(Line) - 9)
                                    GetVal(Line)
                                    md = Val(Line)
                                    ._MX2 = md
                                ElseIf Left(Line, 9) = "dispmaxy=" Then
                                    Line = Right(Line, Len(Line) - 9)
                                    GetVal(Line)
                                    md = Val(Line)
                                    ._MY2 = md
                                ElseIf Left(Line, 10) = "dispscale=" Then
                                    Line = Right(Line, Len(Line) - 10)
                                    GetVal(Line)
                                    md = Val(Line)
                                    ._BAI = CSng(md)
                                ElseIf Left(Line, 7) = "anglmt=" Then
                                    Line = Right(Line, Len(Line) - 7)
                                    GetVal(Line)
                                    md = Val(Line)
                                    ._AngLmt = CShort(md)
                                ElseIf Left(Line, 9) = "paddcode=" Then
                                    Line = Right(Line, Len(Line) - 9)
                                    GetVal(Line)
                                    md = Val(Line)
                                    ._PDCode = CInt(md)
                                ElseIf Left(Line, 9) = "padwidth=" Then
                                    Line = Right(Line, Len(Line) - 9)
                                    GetVal(Line)
                                    md = Val(Line)
                                    ._PD_X = CSng(md)
                                ElseIf Left(Line, 10) = "padheight=" Then
                                    Line = Right(Line, Len(Line) - 10)
                                    GetVal(Line)
                                    md = Val(Line)
                                    ._PD_Y = CSng(md)
                                ElseIf Left(Line, 10) = "holedcode=" Then
                                    Line = Right(Line, Len(Line) - 10)
                                    GetVal(Line)
                                    md = Val(Line)
                                    ._HDCode = CInt(md)
                                ElseIf Left(Line, 10) = "betavalid=" Then
                                    Line = Right(Line, Len(Line) - 10)
                                    GetVal(Line)
                                    md = Val(Line)
                                    If md = 0 Then
                                        ._BetaValid = False
                                    Else
                                        ._BetaValid = True
                                    End If
                                ElseIf Left(Line, 7) = "sdispx=" And ._SDcnt < ._SDMax Then
                                    ' The sdispx branch is taken only while _SDcnt is below
                                    ' _SDMax. At the limit, an sdispx line matches no later branch
                                    ' and is ignored.
                                    Line = Right(Line, Len(Line) - 7)
                                    GetVal(Line)
                                    md = Val(Line)
                                    ' Each sdispx opens a new slot. The count is raised first, so
                                    ' SDcnt - 1 is the new slot; Y starts as a copy of X, the
                                    ' scale as 1, and layers 0 to 256 as -1. The following sdispy
                                    ' and sdispb lines overwrite Y and scale of that last slot,
                                    ' which is why the writer emits them as x, y, b triples.
                                    ._SDcnt = ._SDcnt + 1
                                    ._SDPntX(SDcnt - 1) = md
                                    ._SDPntY(SDcnt - 1) = ._SDPntX(SDcnt - 1)
                                    ._SDBai(SDcnt - 1) = 1.0!
                                    For i = 0 To 256
                                        ._SDLay(SDcnt - 1, i) = -1
                                    Next i
                                ElseIf Left(Line, 7) = "sdispy=" Then
                                    Line = Right(Line, Len(Line) - 7)
                                    GetVal(Line)
                                    md = Val(Line)
                                    ._SDPntY(SDcnt - 1) = md
                                ElseIf Left(Line, 7) = "sdispb=" Then
                                    Line = Right(Line, Len(Line) - 7)
                                    GetVal(Line)
                                    md = Val(Line)
                                    ._SDBai(SDcnt - 1) = CSng(md)
                                ElseIf Left(Line, 7) = "sdispl=" Then
                                ElseIf Left(Line, 9) = "fontseto=" Then
                                    Line = Right(Line, Len(Line) - 9)
                                    GetVal(Line)
                                    md = Val(Line)
                                    ' Element 0 of _FontSet holds the entry count in its OP field.
                                    ' The count is raised and the array grown with ReDim Preserve
                                    ' so the new entry sits at that index: a count of 2 grows to
                                    ' 3, and OP goes into _FontSet(3).
                                    ._FontSet(0).OP += 1
                                    ReDim Preserve ._FontSet(._FontSet(0).OP)
                                    ._FontSet(._FontSet(0).OP).OP = CByte(md)
                                    ' The name is read straight from the stream with ReadLine,
                                    ' bypassing GetOneLine, so it is the raw next line. If that
                                    ' line does not start with fontsetn=, it is consumed without
                                    ' being parsed and the new entry gets no name.
                                    Line = ST.ReadLine()
                                    If Left(Line, 9) = "fontsetn=" Then
                                        ' The raw line still has the space SetWriteNormal writes
                                        ' after '=', so ten characters ('fontsetn= ') are cut even
                                        ' though the prefix test uses nine; Trim then removes any
                                        ' remaining padding.
                                        Line = Right(Line, Len(Line) - 10)
                                        GetVal(Line)
                                        ' Duplicate names are merged. If an earlier entry has the
                                        ' same name, the count is lowered again and i stays on
                                        ' that entry; otherwise the loop ends with i equal to the
                                        ' new count. Example: names A and B at 1 and 2 with the
                                        ' count now 3; 'fontsetn= B' leaves the count at 2 and i =
                                        ' 2, while 'fontsetn= C' gives i = 3 and stores C in the
                                        ' new slot.
                                        For i = 1 To ._FontSet(0).OP - 1
                                            If Trim(Line) = ._FontSet(i).F_NM Then
                                                ._FontSet(0).OP -= 1
                                                Exit For
                                            End If
                                        Next
                                        ._FontSet(i).F_NM = Trim(Line)
                                        ' FontDataSet receives the count entry, element 0, after
                                        ' each font pair is read.
                                        FontDataSet(._FontSet(0))
                                    End If
                                ElseIf Left(Line, 15) = "conductionflag=" Then   '導通チェック有無 H12.10.25
                                    Line = Right(Line, Len(Line) - 15)
                                    GetVal(Line)
                                    md = Val(Line)
                                    ._ConCn = CShort(md)
                                ElseIf Left(Line, 10) = "guideline=" Then
                                    Line = Right(Line, Len(Line) - 10)
                                    GetVal(Line)
                                    md = Val(Line)
                                    ._GuideL = CInt(md)
                                ElseIf Left(Line, 12) = "idfunitsdef=" Then   'minimum unit of idf file
                                    Line = Right(Line, Len(Line) - 12)
                                    GetVal(Line)
                                    ._IDFUnitsDef = Line
                                ElseIf Left(Line, 9) = "idfscale=" Then   'idf scale
                                    Line = Right(Line, Len(Line) - 9)
                                    GetVal(Line)
                                    md = Val(Line)
                                    ._IDFScale = CInt(md)
                                ElseIf Left(Line, 11) = "idfbheight=" Then   'idf base height
                                    Line = Right(Line, Len(Line) - 11)
                                    GetVal(Line)
                                    md = Val(Line)
                                    ._IDFBheight = md
                                ElseIf Left(Line, 13) = "pinswapblink=" Then
                                    Line = Right(Line, Len(Line) - 13)
                                    GetVal(Line)
                                    md = Val(Line)
                                    ._psbflg = CShort(md)
                                End If
                            End If
                        ' The pattern section repeats the stackcode rule of the general section,
                        ' but its D-code goes to the Apt check as read, without the 10 to 9999
                        ' range step.
                        Case PatternFileMode.PATTERN
                            If Left(Line, 10) = "stackcode=" Then
                                '積層コード
                                Line = Right(Line, Len(Line) - 10)
                                GetVal(Line)
                                st_cd = Val(Line)
                                str_stack = New S_TBL
                                If .Parent.Stack.TryGetValue(st_cd, str_stack) Then
                                    ._stack_cd = st_cd
                                End If
                            ElseIf Left(Line, 6) = "dcode=" Then
                                Line = Right(Line, Len(Line) - 6)
                                GetVal(Line)
                                Dim int_dcode As Short = Val(Line)
                                If .Parent.Apt.Contains(int_dcode) Then ._D_code = int_dcode
                            ElseIf Left(Line, 11) = "adjustmode=" Then
                                'モード
                                Line = Right(Line, Len(Line) - 11)
                                GetVal(Line)
                                md = Val(Line)
                                ' Adjust mode is applied through SetHosei, and SetWritePattern
                                ' reads it back with GetHosei.
                                .SetHosei(CShort(md))
                            ElseIf Left(Line, 13) = "currentlayer=" Then
                                Line = Right(Line, Len(Line) - 13)
                                GetVal(Line)
                                md = Val(Line)
                                ._CUR_SOU_NO = CShort(md)
                            ElseIf Left(Line, 10) = "pairlayer=" Then
                                Line = Right(Line, Len(Line) - 10)
                                GetVal(Line)
                                md = Val(Line)
                                ._PER_SOU_NO = CShort(md)
                            ElseIf Left(Line, 18) = "mainwindowvisible=" Then
                                Line = Right(Line, Len(Line) - 18)
                                GetVal(Line)
                                md = Val(Line)
                                ' Window visibility values are kept per PatWin slot and written
                                ' back by SetWritePattern under the same slot names.
                                ._Pat_Win(PatWin.MainWin) = CShort(md)
                            ElseIf Left(Line, 19) = "phlaywindowvisible=" Then
                                Line = Right(Line, Len(Line) - 19)
                                GetVal(Line)
                                md = Val(Line)
                                ._Pat_Win(PatWin.PhlayWin) = CShort(md)
                            ElseIf Left(Line, 21) = "meanderwindowvisible=" Then
                                Line = Right(Line, Len(Line) - 21)
                                GetVal(Line)
                                md = Val(Line)
                                ._Pat_Win(PatWin.MeanderWin) = CShort(md)
                            ElseIf Left(Line, 8) = "vialock=" Then
                                Line = Right(Line, Len(Line) - 8)
                                GetVal(Line)
                                md = Val(Line)
                            ElseIf Left(Line, 14) = "mainwindowtop=" Then
                                Line = Right(Line, Len(Line) - 14)
                                GetVal(Line)
                                md = Val(Line)
                                ._Pat_WinT(PatWin.MainWin) = CSng(md)
                                ' Window positions are kept as Single in the file object and
                                ' copied as Integer into Config.Custom. CInt rounds half to even,
                                ' so 120.5 becomes 120.
                                Config.Custom.MONWINT = CInt(._Pat_WinT(PatWin.MainWin))
                            ElseIf Left(Line, 15) = "mainwindowleft=" Then
                                Line = Right(Line, Len(Line) - 15)
                                GetVal(Line)
                                md = Val(Line)
                                ._Pat_WinL(PatWin.MainWin) = CSng(md)
                                Config.Custom.MONWINL = CInt(._Pat_WinL(PatWin.MainWin))

                            ElseIf Left(Line, 15) = "phlaywindowtop=" Then
                                Line = Right(Line, Len(Line) - 15)
                                GetVal(Line)
                                md = Val(Line)
                                ._Pat_WinT(PatWin.PhlayWin) = CSng(md)
                                Config.Custom.PHLWINT = CInt(._Pat_WinT(PatWin.PhlayWin))
                            ElseIf Left(Line, 16) = "phlaywindowleft=" Then
                                Line = Right(Line, Len(Line) - 16)
                                GetVal(Line)
                                md = Val(Line)
                                ._Pat_WinL(PatWin.PhlayWin) = CSng(md)
                                Config.Custom.PHLWINL = CInt(._Pat_WinL(PatWin.PhlayWin))
                            ElseIf Left(Line, 10) = "innermode=" Then
                                Line = Right(Line, Len(Line) - 10)
                                GetVal(Line)
                                md = Val(Line)
                                ' Any non-zero inner mode value means True.
                                If md <> 0 Then
                                    ._innermod = True
                                Else
                                    ._innermod = False
                                End If
                            ElseIf Left(Line, 13) = "pinswapblink=" Then
                                Line = Right(Line, Len(Line) - 13)
                                GetVal(Line)
                                md = Val(Line)
                                ._psbflg = CShort(md)
                                'SX-7000(V1.0)拡張　03.27
                            End If
                    End Select
120:
                End While

                ' Label 130 next closes the file and turns DisplayGroup 0 into 1. This covers a
                ' missing key and a value of 0.
130:            If ST IsNot Nothing Then ST.Dispose()
                If ._DisGNo = 0 Then ._DisGNo = 1

                Return True
' Handler for every error raised after On Error: it shows the message, then uses Erl to decide how
' to carry on.
FileError:
                MsgBox("mdlPTN_Input!GetValFile Error (" & ErrorToString() & ")")
                ' An error inside the loop (Erl 110) resumes at label 120, the end of the While
                ' body, so the faulty line is abandoned and reading continues with the next one.
                ' When no stream was opened, the ST check sends the error to Resume Next instead.
                If Erl() = 110 And ST IsNot Nothing Then Resume 120
                ' Any other error, such as one before the loop or while closing at label 130,
                ' continues with the statement after the one that failed.
                Resume Next
            End With
        End Function


        ''' <summary>
        ''' Writes the VAL file for myFile. VT = -1 writes both sections and ignores the current
        ''' file. A single section mode first copies every line of the existing file that does not
        ''' belong to that section into a temporary file, then appends the freshly built text for
        ''' that section. The temporary file is the VAL path plus '.w'; once it is complete, the old
        ''' file is deleted and the temporary file renamed into its place, so a failure before that
        ''' point leaves the old file as it was. Errors show a message and return False.
        ''' </summary>
        Public Function PutValFile(ByRef myFile As ParameterValFile, ByVal VT As Short _
                                   , Optional ByRef fp As String = "") As Boolean
            ' Index of the section that the current copied line belongs to. It starts at 0 and
            ' changes only on a recognised header, so lines before the first header count as
            ' section 0.
            Dim Wr As Integer
            Dim TmpV As String
            Dim TmpVL As String, tmpackl As String
            Dim ValFileName As String
            Dim myStreamW As StreamWriter = Nothing
            Dim myStreamR As StreamReader = Nothing

            Dim tr As Integer
            Dim Overwrite As Boolean = False

            On Error GoTo FileError
            ' In overwrite mode the existing file is not read at all, so nothing from it survives
            ' the save.
            If VT = -1 Then
                Overwrite = True
            Else
                Overwrite = False
            End If

            ValFileName = ChangeExtention(myFile.Name, "VAL") '直接指定に変更

            Dim myStr As String
            Dim myi As Integer
            'テンポラリファイルに現在のファイルの内容を書き込む

            myStreamW = New StreamWriter(ValFileName & ".w", False, Text.Encoding.GetEncoding(932))

            '(New Resolution Header など,なぜか上書きされない項目を追加する場合のため)
            If My.Computer.FileSystem.GetFileInfo(ValFileName).Exists = True And Overwrite = False Then

                ' The existing file is read with FileUtility.Encode, while the new file is written
                ' with code page 932.
                myStreamR = New StreamReader(ValFileName, FileUtility.Encode)
                While (myStreamR.Peek() >= 0)
                    myStr = myStreamR.ReadLine()
                    ' The original line is kept in tmpackl, and that is what gets copied; the
                    ' stripped copy is used only to classify the line.
                    tmpackl = myStr
                    TmpV = ""
                    ' Removes every space (32) and tab (9) character, then lower-cases the result,
                    ' so ' [General] ' becomes '[general]' and 'Grid X = 5' becomes 'gridx=5'.
                    For myi = 1 To myStr.Length
                        TmpVL = Mid(myStr, myi, 1)
                        tr = Asc(TmpVL)
                        If tr <> 32 And tr <> 9 Then
                            TmpV = TmpV + TmpVL
                        End If
                    Next myi
                    myStr = LCase(TmpV)
                    TmpV = Left(myStr, 1)              '１キャラクタ目

                    ' Blank lines and lines starting with ';' are skipped before the write below,
                    ' so the rewritten file loses them.
                    If TmpV = "" Or TmpV = ";" Then         'スペース orコメントなら飛ばす
                        Continue While
                    End If

                    If TmpV = "[" Then
                        ' The header is everything up to the first ']'. With no ']', InStr gives
                        ' 0, the result is empty and the current section does not change.
                        TmpV = Left(myStr, InStr(myStr, "]"))
                        For myi = 0 To 1
                            ' Only slots 0 and 1 are tried, and a header not found there leaves Wr
                            ' on the previous section, so its lines are copied or dropped along
                            ' with that section.
                            If LCase(ValKwd(myi)) = TmpV Then          'モード行対策
                                Wr = myi
                                Exit For
                            End If
                        Next myi
                    End If

                    ' Lines of the section being rewritten, including its header, are dropped; all
                    ' others are copied unchanged. Example: with VT = 1 and a file holding
                    ' [general] then [pattern], the general header and its keys are copied and the
                    ' pattern part is replaced by the output of SetWritePattern.
                    If VT <> Wr Then
                        myStreamW.WriteLine(tmpackl)
                    End If

                End While
                myStreamR.Close()
                myStreamR.Dispose()
            End If
            '一般設定書き込み
            Select Case VT
                ' Each builder starts its text with its own header, so new sections are appended
                ' after the copied lines; with -1 the file holds general, then pattern. A VT value
                ' matching no case adds no section.
                Case -1
                    myStreamW.Write(Me.SetWriteNormal(myFile))
                    myStreamW.Write(Me.SetWritePattern(myFile))
                Case PatternFileMode.NORMAL
                    myStreamW.Write(Me.SetWriteNormal(myFile))
                Case PatternFileMode.PATTERN
                    myStreamW.Write(Me.SetWritePattern(myFile))
            End Select

            ' The writer is closed before the delete and rename so that the temporary file is no
            ' longer held open.
            myStreamW.Close()
            myStreamW.Dispose()
            ' FileInfo.Delete does nothing when the file does not exist, so saving a VAL file for
            ' the first time goes through the same path.
            My.Computer.FileSystem.GetFileInfo(ValFileName).Delete()
            ' RenameFile takes a bare file name, so the temporary file stays in the same folder
            ' and takes the original file's name.
            My.Computer.FileSystem.RenameFile(ValFileName & ".w", My.Computer.FileSystem.GetFileInfo(ValFileName).Name)

            Return True
FileError:
            ' On failure both streams are released and False is returned; the temporary '.w' file
            ' is not removed.
            MsgBox("mdlPTN_Input!PutValFile Error (" & ErrorToString() & ")")
            If myStreamR IsNot Nothing Then myStreamR.Dispose()
            If myStreamW IsNot Nothing Then myStreamW.Dispose()
            Return False
        End Function
#Region " 書込み関数 "
        ''' <summary>
        ''' Builds the [pattern] section as one string: the header, one 'Key = value' line per
        ''' setting ending in CRLF, and a closing blank line. The keys are written in mixed case
        ''' with spaces, and GetValFile matches them case-insensitively.
        ''' </summary>
        Private Function SetWritePattern(ByRef myFile As ParameterValFile) As String
            SetWritePattern = ""

            With myFile
                SetWritePattern = SetWritePattern + ValKwd(PatternFileMode.PATTERN) + vbCrLf
                SetWritePattern = SetWritePattern + "StackCode = " + CStr(._stack_cd) + vbCrLf    '積層コード
                SetWritePattern = SetWritePattern + "DCode = " + CStr(._D_code) + vbCrLf             'デフォルトでセットするＤコード
                SetWritePattern = SetWritePattern + "AdjustMode = " + CStr(.GetHosei()) + vbCrLf           '補正モード
                SetWritePattern = SetWritePattern + "CurrentLayer = " + CStr(._CUR_SOU_NO) + vbCrLf      '現在層番号
                SetWritePattern = SetWritePattern + "PairLayer = " + CStr(._PER_SOU_NO) + vbCrLf         'ペア層番号
                SetWritePattern = SetWritePattern + "MainWindowVisible = " + CStr(._Pat_Win(PatWin.MainWin)) + vbCrLf   'パターンのメインウィンドウの表示・グラフィック化モード
                SetWritePattern = SetWritePattern + "PhLayWindowVisible = " + CStr(._Pat_Win(PatWin.PhlayWin)) + vbCrLf  'パターンの分離層のウィンドウの表示・グラフィック化モード
                SetWritePattern = SetWritePattern + "MeanderWindowVisible = " + CStr(._Pat_Win(PatWin.MeanderWin)) + vbCrLf  'メアンダーのウィンドウ表示モード H13.3.13
                SetWritePattern = SetWritePattern + "ViaLock = " + CStr(.GetViaLock()) + vbCrLf                   'ビアのカーソルロックのモード H13.3.13
                SetWritePattern = SetWritePattern + "InnerMode = " + CStr(.GetInnerMode()) + vbCrLf       '内層系操作を行うモード H13.3.13

                ' The trailing blank line separates sections; GetValFile skips blank lines, and
                ' PutValFile drops them when copying.
                SetWritePattern = SetWritePattern + vbCrLf
            End With
        End Function

        ''' <summary>
        ''' Builds the [general] section text. Most values come from the file object's fields, but
        ''' several come from shared state instead (Config.SysVal, FileLyoutModule, REF_TYPE,
        ''' COC_TYPE, and the NET_DSP and GRID_D_SW values that choose optional lines). For those
        ''' keys the output reflects the current application settings. Optional lines depend on
        ''' NET_DSP for net references, GRID_D_SW for grid size, _SDcnt for screen slots and the
        ''' count in _FontSet(0) for fonts.
        ''' </summary>
        Private Function SetWriteNormal(ByRef myFile As ParameterValFile) As String
            Dim myi As Integer
            SetWriteNormal = ""
            Dim Wk_Dfld As New DataFld
            Wk_Dfld.Initialize()

            With myFile
                ' The header is taken from ValKwd at the NORMAL index, which holds '[general]'
                ' only while that index is 0.
                SetWriteNormal = SetWriteNormal + ValKwd(PatternFileMode.NORMAL) + vbCrLf   '一般
                SetWriteNormal = SetWriteNormal + "StackCode = " + CStr(._stack_cd) + vbCrLf    '積層コード
                ' D-codes outside 10 to 9999 are written as 10, the same range GetValFile enforces
                ' on load. For example, a _D_code of 5 is saved as 10.
                If ._D_code > 9 And ._D_code < 10000 Then  'D13.2.13
                    SetWriteNormal = SetWriteNormal + "DCode = " + CStr(._D_code) + vbCrLf    'デフォルトでセットするＤコード
                Else

                    SetWriteNormal = SetWriteNormal + "DCode = " + "10" + vbCrLf    'デフォルトでセットするＤコード
                End If

                SetWriteNormal = SetWriteNormal + "DRCMode = " + CStr(.GetDrc()) + vbCrLf              'DRCモード
                SetWriteNormal = SetWriteNormal + "ErrorMode = " + CStr(.GetRDrcErr()) + vbCrLf              'エラー時自動計測モード
                SetWriteNormal = SetWriteNormal + "ThruMode = " + CStr(.GetThru()) + vbCrLf           '貫通設定モード
                '・ＮＥＴ操作
                SetWriteNormal = SetWriteNormal + "NegaMen = " + CStr(.GetNega()) + vbCrLf    'ネガフィルムモードの値
                SetWriteNormal = SetWriteNormal + "PusherMode = " + CStr(.GetPusher()) + vbCrLf    'プッシャーの自動挿入モード
                SetWriteNormal = SetWriteNormal + "NetVisible = " + CStr(._NET_DSP) + vbCrLf    'ＮＥＴ現在値・ＮＥＴ数表示モード H14.10.18
                ' Which optional NET lines appear depends on NET_DSP: 2 writes NetReference, 3
                ' writes NetSignal, and 4 writes AreaNetCount with its references.
                If NET_DSP = 2 Then    'ＮＥＴ現在値・ＮＥＴ数表示基準ピン H14.10.18
                    ' When no reference text was kept from loading, the pin name is rebuilt from
                    ' the record index stored in _NET_PREC(0).bsr.
                    If (._NET_REFS(0) = vbNullString) Then
                        Try
                            Dim DSET As TFDATA = TF_DT(._NET_PREC(0).bsr)
                            GETFIELD_TFDT(DSET, Wk_Dfld)
                        Catch
                            ' If the record cannot be fetched, the first Cno element is cleared
                            ' and the name is built from that.
                            Wk_Dfld.Cno(0) = 0
                        End Try

                        SetWriteNormal = SetWriteNormal + "NetReference = " + GetStr(Wk_Dfld.Cno) + vbCrLf
                    Else
                        SetWriteNormal = SetWriteNormal + "NetReference = " + ._NET_REFS(0) + vbCrLf       'ＮＥＴ現在値・ＮＥＴ数表示基準ピン H14.10.18
                    End If
                End If
                If NET_DSP = 3 Then    'ＮＥＴ現在値・ＮＥＴ数表示基準ピン信号名 H14.10.18
                    SetWriteNormal = SetWriteNormal + "NetSignal = " + ._NET_SIG + vbCrLf        'ＮＥＴ現在値・ＮＥＴ数表示基準ピン信号名 H14.10.18
                End If
                If NET_DSP = 4 Then  'ＮＥＴ数表示モード ( )の直後の空配線の個数 H14.10.18
                    SetWriteNormal = SetWriteNormal + "AreaNetCount = " + CStr(._NET_AREC_C) + vbCrLf    'ＮＥＴ数表示モード ( )の直後の空配線の個数 H14.10.18
                    ' ReDim Preserve makes sure _NET_REFS has an entry for every index the loop
                    ' reads, 0 to _NET_AREC_C - 1, and keeps the existing texts.
                    ReDim Preserve ._NET_REFS(._NET_AREC_C)
                    For myi = 0 To ._NET_AREC_C - 1
                        If (._NET_REFS(myi) = vbNullString) Then
                            Try
                                Dim DSET As TFDATA = TF_DT(._NET_AREC(myi).bsr)
                                GETFIELD_TFDT(DSET, Wk_Dfld)
                            Catch
                                Wk_Dfld.Cno(0) = 0
                            End Try
                            ' The key names carry the index: a count of 2 writes
                            ' AreaNetsReference0 and AreaNetsReference1, which the reader splits
                            ' back into index and pin name.
                            SetWriteNormal = SetWriteNormal + "AreaNetsReference" + CStr(myi) + " = " + GetStr(Wk_Dfld.Cno) + vbCrLf
                        Else
                            SetWriteNormal = SetWriteNormal + "AreaNetsReference" + CStr(myi) + " = " + ._NET_REFS(myi) + vbCrLf
                        End If

                    Next myi
                End If
                'ＮＥＴ数表示モードＮＥＴ数表示モード ( )の直後のＶＧ基準

                SetWriteNormal = SetWriteNormal + "VGVisible = " + CStr(Config.SysVal.VG_DISP) + vbCrLf    'SX-7000(V2.0)

                ' VGVisible, NCVisible and PSVisible come from Config.SysVal, the copies that
                ' GetValFile updates alongside the _NET_ fields.
                SetWriteNormal = SetWriteNormal + "NCVisible = " + CStr(Config.SysVal.NC_DISP) + vbCrLf    'SX-7000(V2.0)
                SetWriteNormal = SetWriteNormal + "PSVisible = " + CStr(Config.SysVal.PS_DISP) + vbCrLf    'SX-7000(V2.0)
                SetWriteNormal = SetWriteNormal + "VGNetVisible = " + CStr(._NET_VG_SW) + vbCrLf    'SX-7000(V2.0)
                SetWriteNormal = SetWriteNormal + "VGNetVisible2 = " + CStr(._NET_VG_SW2) + vbCrLf    'SX-7000(V2.0)
                SetWriteNormal = SetWriteNormal + "MinimumNetMode = " + CStr(._NET_MIN_SW) + vbCrLf    '最小手動ネット機能モード H12.10.25
                SetWriteNormal = SetWriteNormal + "BlinkNetMode = " + CStr(._NET_BLINK_SW) + vbCrLf    'ＮＥＴ相手ピンオンモード H12.10.25
                '・表示ウインドウコントロール
                SetWriteNormal = SetWriteNormal + "DisplayGroup = " + CStr(._DisGNo) + vbCrLf
                SetWriteNormal = SetWriteNormal + "GridSelect = " + CStr(._GRID_SELECT) + vbCrLf    'グリッドボタンの選択番号 H13.3.8
                SetWriteNormal = SetWriteNormal + "GridVisible = " + CStr(._GRID_D_SW) + vbCrLf    'グリッドの表示非表示モード H12.10.25
                ' Grid size lines appear only when GRID_D_SW is 1. Otherwise GridX and GridY are
                ' left out, and a later load keeps whatever _GX and _GY already hold.
                If GRID_D_SW = 1 Then
                    SetWriteNormal = SetWriteNormal + "GridX = " + CStr(._GX) + vbCrLf        'グリッドのサイズ H12.10.25
                    SetWriteNormal = SetWriteNormal + "GridY = " + CStr(._GY) + vbCrLf        'grid H13.3.8
                End If
                SetWriteNormal = SetWriteNormal + "Absorption = " + CStr(._KYUSYU_SW) + vbCrLf       'インチ・ミリ単位切替
                SetWriteNormal = SetWriteNormal + "TemporaryOrigin = " + CStr(._KGENTEN_SW) + vbCrLf  '原点仮設定状態
                SetWriteNormal = SetWriteNormal + "DisplayWidth = " + CStr(._haba_sw) + vbCrLf       '表示巾 H12.10.25
                SetWriteNormal = SetWriteNormal + "SelectLayer = " + CStr(._SelLNo) + vbCrLf
                SetWriteNormal = SetWriteNormal + "TopLayer = " + CStr(._TopLNo) + vbCrLf
                SetWriteNormal = SetWriteNormal + "Cursor = " + CStr(._curtype) + vbCrLf            'カーソルの種類
                SetWriteNormal = SetWriteNormal + "LandDRC = " + CStr(._LandDRC) + vbCrLf
                ' Hatch, Nega, LayoutDRC, HeightCheck and ConstructPT are written as 0 or 1 from
                ' FileLyoutModule values, while the reader stores them in the file object's
                ' fields.
                If FileLyoutModule.HatSW = True Then
                    SetWriteNormal = SetWriteNormal + "Hatch = 1" + vbCrLf              'ハッチ表示スイッチ H12.10.25
                Else
                    SetWriteNormal = SetWriteNormal + "Hatch = 0" + vbCrLf              'ハッチ表示スイッチ H12.10.25
                End If
                If FileLyoutModule.NegaSW = True Then
                    SetWriteNormal = SetWriteNormal + "Nega = 1" + vbCrLf               'ネガティブ表示スイッチ H12.10.25
                Else
                    SetWriteNormal = SetWriteNormal + "Nega = 0" + vbCrLf               'ネガティブ表示スイッチ H12.10.25
                End If
                SetWriteNormal = SetWriteNormal + "AutoIncoming = " + CStr(.GetAutoCon()) + vbCrLf   '自動イカロス巻き H12.10.25
                'レイアウトＤＲＣ
                If FileLyoutModule.drcLayout = True Then
                    myi = 1
                Else
                    myi = 0
                End If
                SetWriteNormal = SetWriteNormal + "LayoutDRC = " + CStr(myi) + vbCrLf                       'レイアウト時にＤＲＣ実施 H12.10.25
                If FileLyoutModule.hgtLayout = True Then
                    myi = 1
                Else
                    myi = 0
                End If
                SetWriteNormal = SetWriteNormal + "HeightCheck = " + CStr(myi) + vbCrLf        '高さのレイアウトデータチェック H12.10.25
                '体系変更 16.10.18
                SetWriteNormal = SetWriteNormal + "TLayoutErrorLayer = " + CStr(._layErrINH(TFDATSIDE.TFT)) + vbCrLf
                ' Only the per-side keys are written for error layers, clearances and exec flags;
                ' the combined keys that GetValFile also accepts are never produced here.
                SetWriteNormal = SetWriteNormal + "BLayoutErrorLayer = " + CStr(._layErrINH(TFDATSIDE.TFB)) + vbCrLf
                SetWriteNormal = SetWriteNormal + "THeightErrorLayer = " + CStr(._layErrINH(TFDATSIDE.TF_H)) + vbCrLf
                SetWriteNormal = SetWriteNormal + "BHeightErrorLayer = " + CStr(._layErrINH(TFDATSIDE.BF_H)) + vbCrLf
                SetWriteNormal = SetWriteNormal + "TCOCErrorLayer = " + CStr(._layErrINH(TFDATSIDE.TFCOC)) + vbCrLf
                SetWriteNormal = SetWriteNormal + "BCOCErrorLayer = " + CStr(._layErrINH(TFDATSIDE.BFCOC)) + vbCrLf
                SetWriteNormal = SetWriteNormal + "TPatternErrorLayer = " + CStr(._layErrINH(TFDATSIDE.PTFO)) + vbCrLf
                SetWriteNormal = SetWriteNormal + "BPatternErrorLayer = " + CStr(._layErrINH(TFDATSIDE.PTBO)) + vbCrLf
                SetWriteNormal = SetWriteNormal + "IPatternErrorLayer = " + CStr(._layErrINH(TFDATSIDE.PTFB)) + vbCrLf
                SetWriteNormal = SetWriteNormal + "INPatternErrorLayer = " + CStr(._layErrINH(TFDATSIDE.INPTF)) + vbCrLf
                SetWriteNormal = SetWriteNormal + "TViaErrorLayer = " + CStr(._layErrINH(TFDATSIDE.VIATF)) + vbCrLf
                SetWriteNormal = SetWriteNormal + "BViaErrorLayer = " + CStr(._layErrINH(TFDATSIDE.VIATB)) + vbCrLf

                SetWriteNormal = SetWriteNormal + "TLayoutForbidClearance = " + CStr(._clrChkINH(TFDATSIDE.TFT)) + vbCrLf
                SetWriteNormal = SetWriteNormal + "BLayoutForbidClearance = " + CStr(._clrChkINH(TFDATSIDE.TFB)) + vbCrLf
                SetWriteNormal = SetWriteNormal + "THeightForbidClearance = " + CStr(._clrChkINH(TFDATSIDE.TF_H)) + vbCrLf
                SetWriteNormal = SetWriteNormal + "BHeightForbidClearance = " + CStr(._clrChkINH(TFDATSIDE.BF_H)) + vbCrLf
                ' This key contains spaces ('TCOC-COC Clearance'), so it matches the reader's
                ' 'tcoc-cocclearance=' prefix only once all spaces are gone from the line.
                SetWriteNormal = SetWriteNormal + "TCOC-COC Clearance = " + CStr(._clrChkINH(TFDATSIDE.TFCOC)) + vbCrLf
                SetWriteNormal = SetWriteNormal + "BCOC-COC Clearance = " + CStr(._clrChkINH(TFDATSIDE.BFCOC)) + vbCrLf
                SetWriteNormal = SetWriteNormal + "TPatternForbidClearance = " + CStr(._clrChkINH(TFDATSIDE.PTFO)) + vbCrLf
                SetWriteNormal = SetWriteNormal + "BPatternForbidClearance = " + CStr(._clrChkINH(TFDATSIDE.PTBO)) + vbCrLf
                SetWriteNormal = SetWriteNormal + "IPatternForbidClearance = " + CStr(._clrChkINH(TFDATSIDE.PTFB)) + vbCrLf
                SetWriteNormal = SetWriteNormal + "INPatternForbidClearance = " + CStr(._clrChkINH(TFDATSIDE.INPTF)) + vbCrLf
                SetWriteNormal = SetWriteNormal + "TViaForbidClearance = " + CStr(._clrChkINH(TFDATSIDE.VIATF)) + vbCrLf
                SetWriteNormal = SetWriteNormal + "BViaForbidClearance = " + CStr(._clrChkINH(TFDATSIDE.VIATB)) + vbCrLf

                SetWriteNormal = SetWriteNormal + "TLayoutExecFlag = " + CStr(._flgChkINH(TFDATSIDE.TFT)) + vbCrLf
                SetWriteNormal = SetWriteNormal + "BLayoutExecFlag = " + CStr(._flgChkINH(TFDATSIDE.TFB)) + vbCrLf
                SetWriteNormal = SetWriteNormal + "THeightExecFlag = " + CStr(._flgChkINH(TFDATSIDE.TF_H)) + vbCrLf
                SetWriteNormal = SetWriteNormal + "BHeightExecFlag = " + CStr(._flgChkINH(TFDATSIDE.BF_H)) + vbCrLf
                SetWriteNormal = SetWriteNormal + "TCOCExecFlag = " + CStr(._flgChkINH(TFDATSIDE.TFCOC)) + vbCrLf
                SetWriteNormal = SetWriteNormal + "BCOCExecFlag = " + CStr(._flgChkINH(TFDATSIDE.BFCOC)) + vbCrLf
                SetWriteNormal = SetWriteNormal + "TPatternExecFlag = " + CStr(._flgChkINH(TFDATSIDE.PTFO)) + vbCrLf
                SetWriteNormal = SetWriteNormal + "BPatternExecFlag = " + CStr(._flgChkINH(TFDATSIDE.PTBO)) + vbCrLf
                SetWriteNormal = SetWriteNormal + "IPatternExecFlag = " + CStr(._flgChkINH(TFDATSIDE.PTFB)) + vbCrLf
                SetWriteNormal = SetWriteNormal + "INPatternExecFlag = " + CStr(._flgChkINH(TFDATSIDE.INPTF)) + vbCrLf
                SetWriteNormal = SetWriteNormal + "TViaExecFlag = " + CStr(._flgChkINH(TFDATSIDE.VIATF)) + vbCrLf
                SetWriteNormal = SetWriteNormal + "BViaExecFlag = " + CStr(._flgChkINH(TFDATSIDE.VIATB)) + vbCrLf
                SetWriteNormal = SetWriteNormal + "AreaDRC = " + CStr(._dArDRC) + vbCrLf
                SetWriteNormal = SetWriteNormal + "SamePotential = " + CStr(.GetSamePT()) + vbCrLf
                SetWriteNormal = SetWriteNormal + "SignalColor = " + CStr(._DSigCol) + vbCrLf

                ' Reference and COC shapes come from the shared REF_TYPE and COC_TYPE, which
                ' GetValFile sets together with the file fields.
                SetWriteNormal = SetWriteNormal + "Reference = " + CStr(REF_TYPE) + vbCrLf     '初期実行時のセンタ貫通時基準カーソル形状 H13.3.13
                ' Sizes are saved as their index in the lookup table, found by Array.IndexOf on
                ' the current size from Config.SysVal. If the size is not in the table, IndexOf
                ' returns -1 and -1 is written.
                SetWriteNormal = SetWriteNormal + "ReferenceSize = " + CStr(Array.IndexOf(RefSize, CSng(SubFileLyoutModule.Config.SysVal.REF_SIZE))) + vbCrLf
                SetWriteNormal = SetWriteNormal + "CocType = " + CStr(COC_TYPE) + vbCrLf         '初期実行時のＣＯＣ形状 H13.3.13
                SetWriteNormal = SetWriteNormal + "CocSize = " + CStr(Array.IndexOf(CocSize, CSng(SubFileLyoutModule.Config.SysVal.COC_SIZE))) + vbCrLf          '初期実行時のＣＯＣサイズ H13.3.13

                SetWriteNormal = SetWriteNormal + "Tapertype = " + CStr(._TP_TYPE) + vbCrLf        'Ｆラインの形状 H13.10.23
                SetWriteNormal = SetWriteNormal + "PinName = " + CStr(FileLyoutModule.DPinFlg) + vbCrLf

                SetWriteNormal = SetWriteNormal + "PinNameSize = " + CStr(FileLyoutModule.PinSZNo) + vbCrLf
                SetWriteNormal = SetWriteNormal + "LandColor = " + CStr(._DLndCol) + vbCrLf           'ランドの色 H13.3.8
                SetWriteNormal = SetWriteNormal + "LineEdge = " + CStr(._DLinEdg) + vbCrLf
                SetWriteNormal = SetWriteNormal + "CutNo = " + CStr(._CutNo) + vbCrLf                'カット数 H13.3.8
                SetWriteNormal = SetWriteNormal + "HoleDis = " + CStr(._DHolDis) + vbCrLf           'ホール表示モード H13.3.8
                SetWriteNormal = SetWriteNormal + "MultiMode = " + CStr(.GetMultiMode()) + vbCrLf   'マルチモード対応 H13.10.16
                SetWriteNormal = SetWriteNormal + "MirrorCenter = " + CStr(._MirrorCenter) + vbCrLf
                SetWriteNormal = SetWriteNormal + "BundlePitch = " + CStr(._bclr) + vbCrLf        'バンドル配線で使用するクリアランス
                SetWriteNormal = SetWriteNormal + "GridAdjust = " + CStr(._bgrid) + vbCrLf           'バンドル配線時にグリッド補正有りの設定 SX-7000(V2.0)
                SetWriteNormal = SetWriteNormal + "CenterBase = " + CStr(._BundleCtr) + vbCrLf       'バンドル配線時に中央基準の設定
                SetWriteNormal = SetWriteNormal + "ViaPosition = " + CStr(._BundleVia) + vbCrLf      'バンドル配線時にビアはセンター上を通る設定
                SetWriteNormal = SetWriteNormal + "MaxPitch = " + CStr(._rPitch) + vbCrLf
                SetWriteNormal = SetWriteNormal + "Kessen_Con = " + CStr(._KSN_CON_FLG) + vbCrLf              '欠線磁路の導通チェックON時の導通チェック
                SetWriteNormal = SetWriteNormal + "Zukei_Type0 = " + CStr(._ZUKEI_TYP(0)) + vbCrLf
                SetWriteNormal = SetWriteNormal + "Zukei_Type1 = " + CStr(._ZUKEI_TYP(1)) + vbCrLf
                SetWriteNormal = SetWriteNormal + "Zukei_Type2 = " + CStr(._ZUKEI_TYP(2)) + vbCrLf
                SetWriteNormal = SetWriteNormal + "Zukei_Type3 = " + CStr(._ZUKEI_TYP(3)) + vbCrLf
                SetWriteNormal = SetWriteNormal + "Zukei_Type4 = " + CStr(._ZUKEI_TYP(4)) + vbCrLf
                SetWriteNormal = SetWriteNormal + "Zukei_Type5 = " + CStr(._ZUKEI_TYP(5)) + vbCrLf
                SetWriteNormal = SetWriteNormal + "Zukei_Type6 = " + CStr(._ZUKEI_TYP(6)) + vbCrLf
                SetWriteNormal = SetWriteNormal + "Zukei_Type7 = " + CStr(._ZUKEI_TYP(7)) + vbCrLf
                SetWriteNormal = SetWriteNormal + "Zukei_Type8 = " + CStr(._ZUKEI_TYP(8)) + vbCrLf
                SetWriteNormal = SetWriteNormal + "Zukei_Type9 = " + CStr(._ZUKEI_TYP(9)) + vbCrLf
                SetWriteNormal = SetWriteNormal + "Zukei_type10 = " + CStr(._ZUKEI_TYP(10)) + vbCrLf
                If FileLyoutModule.ConstructPT = True Then
                    SetWriteNormal = SetWriteNormal + "ConstructPT = 1" + vbCrLf
                Else
                    SetWriteNormal = SetWriteNormal + "ConstructPT = 0" + vbCrLf
                End If

                ' The moji_ lines have no space before '=' and use Str, which puts a leading space
                ' before positive numbers, so a height of 2.5 is written as 'moji_h= 2.5'.
                SetWriteNormal = SetWriteNormal + "moji_rendo=" + Str(._MOJI_SZ(MojiMem.ENo)) + vbCrLf   'Resolution * 1000
                SetWriteNormal = SetWriteNormal + "moji_raito=" + Str(._MOJI_SZ(MojiMem.RNo)) + vbCrLf   'Char Rotation Angle * 1000
                SetWriteNormal = SetWriteNormal + "moji_h=" + Str(._MOJI_SZ(MojiMem.hSZ)) + vbCrLf   'Char Height Size
                SetWriteNormal = SetWriteNormal + "moji_w=" + Str(._MOJI_SZ(MojiMem.wSZ)) + vbCrLf
                SetWriteNormal = SetWriteNormal + "moji_interval=" + Str(._MOJI_SZ(MojiMem.INT)) + vbCrLf   '(Char Interval)
                SetWriteNormal = SetWriteNormal + "moji_angle=" + Str(._MOJI_SZ(MojiMem.KAK)) + vbCrLf   'Char Draw Angle *10
                SetWriteNormal = SetWriteNormal + "moji_dcode=" + Str(._MOJI_SZ(MojiMem.MYENO)) + vbCrLf   'Char Draw DCode
                SetWriteNormal = SetWriteNormal + "moji_mirror=" + Str(._MOJI_SZ(MojiMem.MIRSW)) + vbCrLf   'Char Mirror Set Flag
                SetWriteNormal = SetWriteNormal + "moji_inc=" + Str(._MOJI_SZ(MojiMem.ANNULER_INTERVAL)) + vbCrLf   'Char Air Isolation Pitch
                SetWriteNormal = SetWriteNormal + "moji_ang=" + Str(._MOJI_SZ(MojiMem.ANNULER_STEP)) + vbCrLf   'Char Air Isolation Per Stroke
                SetWriteNormal = SetWriteNormal + "moji_yaji=" + Str(._MOJI_SZ(MojiMem.YAJIRUSI_DCODE)) + vbCrLf
                SetWriteNormal = SetWriteNormal + "moji_yajib=" + Str(._MOJI_SZ(MojiMem.YAJIRUSI_TYPE)) + vbCrLf
                SetWriteNormal = SetWriteNormal + "VGMarkSizeNo = " + CStr(Array.IndexOf(MrkSize, CSng(FileLyoutModule.vgmrksz))) + vbCrLf
                SetWriteNormal = SetWriteNormal + "PinSwapBlink = " + CStr(._psbflg) + vbCrLf
                SetWriteNormal = SetWriteNormal + "onecon = " + CStr(._onecon) + vbCrLf
                ' The chrang lines write the stored values as they are; negative values are
                ' corrected only on load.
                SetWriteNormal = SetWriteNormal + "chrang0= " + Str(._chrang(0)) + vbCrLf
                SetWriteNormal = SetWriteNormal + "chrang90= " + Str(._chrang(1)) + vbCrLf
                SetWriteNormal = SetWriteNormal + "chrang180= " + Str(._chrang(2)) + vbCrLf
                SetWriteNormal = SetWriteNormal + "chrang270= " + Str(._chrang(3)) + vbCrLf
                SetWriteNormal = SetWriteNormal + "DispMinx= " + GDS0(._MX1) + vbCrLf
                SetWriteNormal = SetWriteNormal + "DispMiny= " + GDS0(._MY1) + vbCrLf
                SetWriteNormal = SetWriteNormal + "DispMaxx= " + GDS0(._MX2) + vbCrLf
                SetWriteNormal = SetWriteNormal + "DispMaxy= " + GDS0(._MY2) + vbCrLf
                SetWriteNormal = SetWriteNormal + "DispScale= " + GDS0(._BAI) + vbCrLf
                SetWriteNormal = SetWriteNormal + "AngLmt= " + Str(._AngLmt) + vbCrLf
                SetWriteNormal = SetWriteNormal + "PadDCode= " + Str(._PDCode) + vbCrLf
                SetWriteNormal = SetWriteNormal + "PadWidth= " + Str(._PD_X) + vbCrLf
                SetWriteNormal = SetWriteNormal + "PadHeight= " + Str(._PD_Y) + vbCrLf
                SetWriteNormal = SetWriteNormal + "HoleDCode= " + Str(._HDCode) + vbCrLf
                If ._BetaValid = True Then
                    SetWriteNormal = SetWriteNormal + "BetaValid = 1" + vbCrLf
                Else
                    SetWriteNormal = SetWriteNormal + "BetaValid = 0" + vbCrLf
                End If
                ' Each screen slot is written as an sdispx, sdispy, sdispb triple in that order,
                ' the order GetValFile needs because only sdispx opens a new slot.
                If ._SDcnt > 0 Then
                    For myi = 0 To FileLyoutModule.SDcnt - 1
                        SetWriteNormal = SetWriteNormal + "sdispx= " + GDS0(._SDPntX(myi)) + vbCrLf
                        SetWriteNormal = SetWriteNormal + "sdispy= " + GDS0(._SDPntY(myi)) + vbCrLf
                        SetWriteNormal = SetWriteNormal + "sdispb= " + GDS0(._SDBai(myi)) + vbCrLf
                    Next myi
                End If
                ' Fonts are written from index 1 up to the count held in _FontSet(0).OP. Each one
                ' is a fontseto line followed directly by its fontsetn line, because the reader
                ' takes the name from the very next raw line.
                If ._FontSet(0).OP > 0 Then
                    For myi = 1 To ._FontSet(0).OP
                        SetWriteNormal = SetWriteNormal + "fontseto= " + Str(._FontSet(myi).OP) + vbCrLf
                        SetWriteNormal = SetWriteNormal + "fontsetn= " + ._FontSet(myi).F_NM + vbCrLf
                    Next
                End If
                SetWriteNormal = SetWriteNormal + vbCrLf
                ' 'Conduction Flag' is written with a space inside the key, so it matches the
                ' reader's 'conductionflag=' only after spaces are removed.
                SetWriteNormal = SetWriteNormal + "Conduction Flag = " + Str(._ConCn) + vbCrLf      '導通チェック有無 H12.10.25
                SetWriteNormal = SetWriteNormal + "GuideLine= " + CStr(._GuideL) + vbCrLf      'guide_line H15.12.08
                SetWriteNormal = SetWriteNormal + "IDFUnitsDef= " + (._IDFUnitsDef) + vbCrLf   'minimum unit of idf file H16.09.16
                SetWriteNormal = SetWriteNormal + "IDFScale= " + CStr(._IDFScale) + vbCrLf  'idf scale  H16.10.18
                SetWriteNormal = SetWriteNormal + "IDFBheight= " + CStr(._IDFBheight) + vbCrLf  'idf base height H16.10.18
                SetWriteNormal = SetWriteNormal + vbCrLf
                ' The application version is written as major.minor.build; GetValFile has no
                ' branch for this key, so it is ignored on load.
                SetWriteNormal = SetWriteNormal + "Version = " + My.Application.Info.Version.ToString(3) + vbCrLf
            End With

        End Function
#End Region

    End Class
End Namespace
