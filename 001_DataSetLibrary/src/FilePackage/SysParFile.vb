' Reads and writes two system files in the system directory. SysNamFile keeps the lines of
' SYSTEM.NAM as a name table indexed from 1, with N9 as the count; it strips quotes on load and
' adds them back on save. SysParFile holds the SYSTEM.PAR record in the SYS structure and mirrors
' its thirteen parameters and first comment into SYS_PARA and SYS_COM. Load fills the mirrors from
' SYS and Save copies them back before writing, while Save_SYS writes SYS as it stands. SaveDatas
' and BackDatas keep and restore a snapshot of SYS built by Clone.
Imports myFileExtensions
Imports Common
Imports Common.SYSPARA_MODULE
Imports DataSetLibrary.FilePackage
Namespace FilePackage
    Public Class SysNamFile
        Inherits PrimitiveFile
        Default Public Property NM_T(ByVal index As Integer) As String
            Get
                Return _NM_T(index)
            End Get
            Set(ByVal value As String)
                _NM_T(index) = value
            End Set
        End Property
        ''' <summary>
        ''' Holds 101 slots, 0 to 100: Load sets slot 0 to four spaces, names start at 1, and Save
        ''' never writes slot 0.
        ''' </summary>
        Private _NM_T() As String
        Public Property N9 As Short
            Get
                Return _N9
            End Get
            Set(ByVal value As Short)
                _N9 = value
            End Set
        End Property
        Private _N9 As Short
        Public Sub New()
            MyBase.New()
            ReDim _NM_T(100)
            _NM_T.Initialize()
        End Sub
        Public Overrides Function Load() As Boolean
            ' Every error jumps to err100, and since no numbered line runs before label 100, Erl
            ' is 0 and execution resumes at the next statement. If the reader cannot be opened, sr
            ' stays Nothing and the function returns its default, False.
            On Error GoTo err100
            Dim s As String = ""
            Dim fn As String = PathUtility.SYS_DIR & "SYSTEM.NAM"
            Dim sr As System.IO.StreamReader
            ' The count is reset before reading, so a reload replaces the table rather than
            ' appending to it.
            N9 = 0
            NM_T(0) = "    "
            sr = New System.IO.StreamReader(fn, FileUtility.Encode)
            If (sr Is Nothing) Then Return False

            While sr.Peek() <> -1
                s = sr.ReadLine.Replace("""", "")
                N9 = N9 + 1
                ' Example: the line "ABC " with its quotes is stored as ABC at the new index N9.
                NM_T(N9) = Trim(s)
            End While

            sr.Close()
            Load = True
100:
            Return Load
err100:
            If Erl() = 10 Then
                Resume 100
            End If
            Resume Next
        End Function
        Public Overrides Function Save() As Boolean
            Dim fp As New ReportOut(PathUtility.SYS_DIR & "SYSTEM.NAM")

            ' Only entries 1 to N9 are written, each wrapped in quotes, which is the form Load
            ' strips back off.
            For ii As Integer = 1 To N9
                fp.WriteLine("""" & NM_T(ii) & """")
            Next
            fp.Close()
            Return True
        End Function
        Public Sub New(ByRef myObject As SysNamFile)
            MyBase.New()
            ReDim _NM_T(100)
            ' The names are copied into a fresh array, so the copy and the source do not share
            ' their table.
            myObject._NM_T.CopyTo(_NM_T, 0)
            _N9 = myObject._N9
        End Sub
        Public Overrides Function Clone() As Object
            Dim sysnamFile As SysNamFile = Me
            Return New SysNamFile(sysnamFile)
        End Function

        Public Overrides Function CreateBuilder() As FileBuilder
            ' No builder; callers use this object's own Load and Save.
            Return Nothing
        End Function
    End Class
    Public Class SysParFile
        Inherits PrimitiveFile
        Public ReadOnly Property SYS_PARA As Single()
            Get
                Return _SYS_PARA
            End Get
        End Property
        ''' <summary>
        ''' Thirteen elements, 0 to 12, which is the range the Save and Load loops copy.
        ''' </summary>
        Private _SYS_PARA(12) As Single

        Public Property SYS_COM As String()
            Get
                Return _SYS_COM
            End Get
            Set(ByVal value As String())
                _SYS_COM = value
            End Set
        End Property
        Private _SYS_COM(1) As String
        Public Property SYS As SYSPARA_MODULE.SYSPARA
            Get
                Return _SYS
            End Get
            Set(ByVal value As SYSPARA_MODULE.SYSPARA)
                _SYS = value
            End Set
        End Property

        Private _SYS As SYSPARA_MODULE.SYSPARA

        ''' <summary>
        ''' Keeps the copy of SYS that Clone returns, so BackDatas can assign it back to SYS.
        ''' </summary>
        Public Sub SaveDatas()
            _backup = New SYSPARA_MODULE.SYSPARA()
            _backup = DirectCast(Clone(), SYSPARA_MODULE.SYSPARA)
        End Sub
        Public Sub BackDatas()
            SYS = _backup
            ' The backup takes arrays of its own again, so later edits of SYS do not reach it.
            _backup = DirectCast(Clone(), SYSPARA_MODULE.SYSPARA)
        End Sub
        Private _backup As SYSPARA_MODULE.SYSPARA

        Public Sub New()
            MyBase.New()
            _SYS.Initialize()

            ' These defaults stay in effect when SYSTEM.PAR is missing, because Load then leaves
            ' the mirrors untouched.
            _SYS_PARA(2) = 22
            _SYS_PARA(3) = 5
            _SYS_PARA(4) = 10
            _SYS_PARA(5) = 10
            _SYS_PARA(10) = 1
            _SYS_PARA(1) = 300
            _SYS_PARA(6) = 30
            _SYS_PARA(12) = 0
            _SYS_PARA(7) = 0
        End Sub
        '---------------------------------------------------------------------------
        '   機能        : システムパラメータのセーブ
        '
        '   返り値      : True      システムパラメータのセーブが正常終了
        '                 False     システムパラメータのセーブが異常終了
        '
        '   機能説明    : システムパラメータのセーブを行う
        '
        '   備考        : SYSTEM.PARの9WordのCNTはシーケンサが使用している為、
        '                 呼ばれる箇所によってCNTを参照するかどうかが変わる。
        '
        '                   1.全体運転データ登録
        '                   2.全体運転ユニット入力
        '
        '                 呼出(Functiom=True)：GLOBALバッチファイル読込時に使用している
        '                                   (GLOBALバッチファイルに保存されたCNTを使用)
        '                 呼出(Function=False)：GLOBALバッチファイル保存時に使用している
        '                                   (現在のシーケンサのバッファに格納されているCNTを使用)
        '
        '   履歴        : V3.10  2000/06/07     %%%001   最終組み合わせH/N記憶
        ''--------------------------------------------------------------------------
        Public Function Save_SYS(Optional ByRef CNT As Short = 0) As Boolean

            Dim fn As String
            Try
                fn = PathUtility.SYS_DIR & "SYSTEM.PAR"

                ' Zero keeps the para(9) already in SYS; Save_SYS(5) writes 5 into para(9) first.
                ' Unlike Save, this does not copy SYS_PARA and SYS_COM into SYS, so edits made
                ' only to them are not written here.
                If CNT <> 0 Then
                    SYS.para(9) = CNT
                End If
                FileUtility.BinaryPutIO(Of SYSPARA, SYSPARA_IO)(fn, SYS)
                Return True
            Catch e As Exception
                Return False
            End Try

        End Function
        Public Overrides Function Save() As Boolean
            Try
                ' The mirrors are copied into SYS before the write, so edits made through SYS_COM
                ' and SYS_PARA reach the file; the comment is trimmed and then followed by 120
                ' spaces.
                SYS.COM(0) = Trim(SYS_COM(0)) & Space(120)
                For ii As Short = 0 To 12
                    SYS.para(ii) = SYS_PARA(ii)
                Next ii
                Dim fn As String = PathUtility.SYS_DIR & "SYSTEM.PAR"
                Dim fa As New FileAccessor()
                fa.PutAllData(Of SYSPARA, SYSPARA_IO)(fn, SYS)
                Return True
            Catch e As Exception
                Return False
            End Try
        End Function

        '---------------------------------------------------------------------------
        '   機能        : システムパラメータのロード
        '
        '   返り値      : True      システムパラメータのロードが正常終了
        '                 False     システムパラメータのロードが異常終了
        '
        '   機能説明    : システムパラメータのロードを行う
        ''--------------------------------------------------------------------------
        Public Overrides Function Load() As Boolean
            With Me
                Try
                    Dim fn As String = PathUtility.SYS_DIR + "SYSTEM.PAR"
                    Dim fs As System.IO.FileInfo = My.Computer.FileSystem.GetFileInfo(fn)
                    ' A missing file still returns True and leaves SYS and the mirrors as they
                    ' were.
                    If fs.Exists = True Then
                        ' The layout is chosen by file length. The current SYSPARA_IO size is read
                        ' directly, and two older sizes go through OldArray into SYS. Any other
                        ' length leaves SYS unread, yet the mirrors below are still refilled from
                        ' it.
                        If fs.Length = Len(New SYSPARA_MODULE.SYSPARA_IO) Then
                            FileUtility.BinaryGetIO(Of SYSPARA, SYSPARA_IO)(fn, .SYS)
                        ElseIf fs.Length = Len(New SYSPARA_MODULE.SYSPARAOLD_2) Then
                            Dim oa As New OldArray(Of SYSPARA, SYSPARAOLD_2)()
                            oa.Open(fn, .SYS)
                        ElseIf fs.Length = Len(New SYSPARA_MODULE.SYSPARAOLD_1) Then
                            Dim oa As New OldArray(Of SYSPARA, SYSPARAOLD_1)()
                            oa.Open(fn, .SYS)
                        End If

                        For ii As Integer = 1 To SYS.COM(0).Length
                            ' NUL characters are turned into spaces so that Trim, which strips
                            ' only spaces, removes the padding.
                            If Asc(Mid(.SYS.COM(0), ii, 1)) = 0 Then Mid(.SYS.COM(0), ii, 1) = " "
                        Next
                        .SYS_COM(0) = Trim(.SYS.COM(0))
                        For ii As Integer = 0 To .SYS_PARA.Length - 1
                            .SYS_PARA(ii) = .SYS.para(ii)
                        Next
                    End If
                    Return True
                Catch e As Exception
                    Return False
                End Try
            End With
        End Function

        ''' <summary>
        ''' Returns a copy of SYS with arrays of its own, not this object. SaveDatas casts the
        ''' result to SYSPARA, so it depends on this.
        ''' </summary>
        Public Overrides Function Clone() As Object
            Dim sysCopy As New SYSPARA_MODULE.SYSPARA()
            ' After this assignment the copy's GRD, COM and para still refer to SYS's arrays, so
            ' the next three lines give it clones of its own.
            sysCopy = SYS
            sysCopy.GRD = DirectCast(SYS.GRD.Clone(), Single(,))
            sysCopy.COM = DirectCast(SYS.COM.Clone(), String())
            sysCopy.para = DirectCast(SYS.para.Clone(), Single())
            Return sysCopy
        End Function

        Public Overrides Function CreateBuilder() As FileBuilder
            ' No builder; SYSTEM.PAR is read and written through this object's own Load, Save and
            ' Save_SYS.
            Return Nothing
        End Function

    End Class

End Namespace
