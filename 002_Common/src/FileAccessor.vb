' Reads and writes fixed-record data files for the rest of the program. Generic overloads create a
' GenericFileAccessBase or GenericFileAccessFix on each call, either for the whole file or to
' open, access one record and close. The per-record overloads use the name stored by Open, so Open
' must come first. Single and Short arrays are stored as raw little-endian binary. TFDATA, NETPARA
' and TFIndex records are cached in Static locals, which VB keeps per instance and per method, or
' written through an accessor kept open between calls; record number -2 releases them. OpenLock
' holds a FileStream on the file, which the UnLock methods close around their access and then
' reopen.
Partial Public Class FileAccessor

    ''' <summary>
    ''' Record number that makes the TFDATA, NETPARA and TFIndex GetData and PutData release their
    ''' cache or open accessor instead of touching a record.
    ''' </summary>
    Private Const CloseCode As Short = -2

#Region " Field "
    '^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^
    ' FileName - ファイル名称
    '       使用されるオブジェクトが参照または設定します。
    '_________________________________________________________________________
    Private _fileName As String = ""

    '^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^
    ' Lock - Lock File
    '       Actionファイルのロックを行う
    '_________________________________________________________________________
    Private Lock As IO.FileStream
    ''' <summary>
    ''' The NETPARA and TFIndex GetData load their file only while this is Non. The first load sets
    ''' Read, their PutData set Write, and Close sets Non again.
    ''' </summary>
    Private _accessMod As AccessMode = AccessMode.Non
#End Region

#Region " Prop "
    ''' <summary>
    ''' Keeps only the last segment of a type name. It splits on "+" first, for nested types, and on
    ''' "." when there is no "+". With the default ToString of a structure, "App.Outer+NETPARA"
    ''' gives "NETPARA" and "App.TFDATA" gives "TFDATA".
    ''' </summary>
    Private Property AccessDataType() As String
        Get
            Return _accessDataType
        End Get
        Set(ByVal value As String)
            Dim s() As String = Split(value, "+")
            If s.Count = 1 Then
                s = Split(value, ".")
            End If
            _accessDataType = s.Last
        End Set
    End Property
    Private _accessDataType As String
#End Region

#Region " Constructor "
    '^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^
    ' New - コンストラクタ
    ' Pub - コンストラクタ
    ' Ret - None
    ' Arg - None
    '_________________________________________________________________________
    Public Sub New()
    End Sub
#End Region

#Region " Inter file method "
    ''' <summary>
    ''' Each of these whole-file overloads builds a fresh GenericFileAccessBase for one call; the
    ''' single-value form moves one ItemType, the array form the whole record set.
    ''' </summary>
    Public Sub GetAllData(Of ItemType As {Structure, IFixedArrayInterface})(ByRef FileName As String, ByRef Data As ItemType)
        Dim cFileAccess As New GenericFileAccessBase(Of ItemType)
        cFileAccess.GetAllData(FileName, Data)
    End Sub
    Public Sub GetAllData(Of ItemType As {Structure, IFixedArrayInterface})(ByRef FileName As String, ByRef Datas() As ItemType)
        Dim cFileAccess As New GenericFileAccessBase(Of ItemType)
        cFileAccess.GetAllData(FileName, Datas)
    End Sub
    Public Sub PutAllData(Of ItemType As {Structure, IFixedArrayInterface})(ByRef FileName As String, ByRef Data As ItemType)
        Dim cFileAccess As New GenericFileAccessBase(Of ItemType)
        cFileAccess.PutAllData(FileName, Data)
    End Sub
    Public Sub PutAllData(Of ItemType As {Structure, IFixedArrayInterface})(ByRef FileName As String, ByRef Datas() As ItemType)
        Dim cFileAccess As New GenericFileAccessBase(Of ItemType)
        cFileAccess.PutAllData(FileName, Datas)
    End Sub
    ''' <summary>
    ''' These Fix overloads do the same through GenericFileAccessFix. ItemType_IO appears in no
    ''' parameter, so it cannot be inferred and callers must name both type arguments.
    ''' </summary>
    Public Sub GetAllData(Of ItemType As {Structure, IFixedArrayInterface}, ItemType_IO As {Structure, IFixedArrayFileIO(Of ItemType)})(ByRef FileName As String, ByRef datas() As ItemType)
        Dim fixFileAccess As New GenericFileAccessFix(Of ItemType, ItemType_IO)
        fixFileAccess.GetAllData(FileName, datas)
    End Sub
    Public Sub PutAllData(Of ItemType As {Structure, IFixedArrayInterface}, ItemType_IO As {Structure, IFixedArrayFileIO(Of ItemType)})(ByRef FileName As String, ByRef datas() As ItemType)
        Dim fixFileAccess As New GenericFileAccessFix(Of ItemType, ItemType_IO)
        fixFileAccess.PutAllData(FileName, datas)
    End Sub
    Public Sub GetAllData(Of ItemType As {Structure, IFixedArrayInterface}, ItemType_IO As {Structure, IFixedArrayFileIO(Of ItemType)})(ByRef FileName As String, ByRef datas As ItemType)
        Dim fixFileAccess As New GenericFileAccessFix(Of ItemType, ItemType_IO)
        fixFileAccess.GetAllData(FileName, datas)
    End Sub
    Public Sub PutAllData(Of ItemType As {Structure, IFixedArrayInterface}, ItemType_IO As {Structure, IFixedArrayFileIO(Of ItemType)})(ByRef FileName As String, ByRef datas As ItemType)
        Dim fixFileAccess As New GenericFileAccessFix(Of ItemType, ItemType_IO)
        fixFileAccess.PutAllData(FileName, datas)
    End Sub
    ''' <summary>
    ''' Opens the file given to Open, reads one record and closes again, so each call pays a full
    ''' open and close. RecordNumber is passed through unchanged.
    ''' </summary>
    Public Sub GetData(Of ItemType As {Structure, IFixedArrayInterface})(ByRef datas As ItemType, ByVal RecordNumber As Integer)
        Dim generic_FileAccess As New GenericFileAccessBase(Of ItemType)
        generic_FileAccess.Open(_fileName, datas)
        generic_FileAccess.GetData(datas, RecordNumber)
        generic_FileAccess.Close()
    End Sub
    Public Sub PutData(Of ItemType As {Structure, IFixedArrayInterface})(ByRef datas As ItemType, ByVal RecordNumber As Integer)
        Dim generic_FileAccess As New GenericFileAccessBase(Of ItemType)
        generic_FileAccess.Open(_fileName, datas)
        generic_FileAccess.PutData(datas, RecordNumber)
        generic_FileAccess.Close()
    End Sub
    Public Sub GetData(Of ItemType As {Structure, IFixedArrayInterface}, ItemType_IO As {Structure, IFixedArrayFileIO(Of ItemType)})(ByRef datas As ItemType, ByVal RecordNumber As Integer)
        Dim generic_FileAccess As New GenericFileAccessFix(Of ItemType, ItemType_IO)
        generic_FileAccess.Open(_fileName, datas)
        generic_FileAccess.GetData(datas, RecordNumber)
        generic_FileAccess.Close()
    End Sub
    Public Sub PutData(Of ItemType As {Structure, IFixedArrayInterface}, ItemType_IO As {Structure, IFixedArrayFileIO(Of ItemType)})(ByRef datas As ItemType, ByVal RecordNumber As Integer)
        Dim generic_FileAccess As New GenericFileAccessFix(Of ItemType, ItemType_IO)
        generic_FileAccess.Open(_fileName, datas)
        generic_FileAccess.PutData(datas, RecordNumber)
        generic_FileAccess.Close()
    End Sub
    ''' <summary>
    ''' Needs a prior OpenLock. The held stream is closed so the write can open the file, then
    ''' reopened with FileMode.Open; if the write throws, the stream stays closed.
    ''' </summary>
    Public Sub PutDataUnLock(Of ItemType As {Structure, IFixedArrayInterface}, ItemType_IO As {Structure, IFixedArrayFileIO(Of ItemType)})(ByRef datas As ItemType, ByVal RecordNumber As Integer)
        Lock.Close()
        Dim generic_FileAccess As New GenericFileAccessFix(Of ItemType, ItemType_IO)
        generic_FileAccess.Open(_fileName, datas)
        generic_FileAccess.PutData(datas, RecordNumber)
        generic_FileAccess.Close()
        Lock = New IO.FileStream(_fileName, IO.FileMode.Open)
    End Sub
    ''' <summary>
    ''' Returns without reading when the file is missing or GetFileSize reports 0. A second
    ''' FileAccessor is used; its Open with Create False only stores the name, so the Len(New
    ''' USER_IO) size is never applied.
    ''' </summary>
    Public Sub GetDataUnLock(Of ItemType As {Structure, IFixedArrayInterface}, ItemType_IO As {Structure, IFixedArrayFileIO(Of ItemType)})(ByRef datas As ItemType, ByVal RecordNumber As Integer)
        If Not FileUtility.GetFileExists(_fileName) Or FileUtility.GetFileSize(_fileName, -1) = 0 Then Exit Sub
        Lock.Close()
        Dim generic_FileAccess As New FileAccessor
        generic_FileAccess.Open(_fileName, False, Len(New USER_IO))
        generic_FileAccess.GetData(Of ItemType, ItemType_IO)(datas, RecordNumber)
        generic_FileAccess.Close()
        Lock = New IO.FileStream(_fileName, IO.FileMode.Open)
    End Sub

    Public Sub GetAllData_Rec(Of ItemType As {Structure, IFixedArrayInterface})(ByRef FileName As String, ByRef Datas() As ItemType)
        Dim cFileAccess As New GenericFileAccessBase(Of ItemType)
        cFileAccess.GetAllData_Rec(FileName, Datas)
    End Sub
#End Region

#Region " Special file method "

    ''' <summary>
    ''' Sng配列形式の書き込みプロシージャ
    ''' </summary>
    Public Sub PutAllData(ByRef Filename As String, ByRef Sng() As Single)
        ' FileMode.Create replaces any existing file. Each value takes 4 bytes, so 3 values give a
        ' 12-byte file and an empty array gives an empty file.
        Dim bw As New IO.BinaryWriter(IO.File.Open(Filename, IO.FileMode.Create))
        For Each v In Sng
            bw.Write(v)
        Next
        bw.Close()
    End Sub

    ''' <summary>
    ''' Sng配列形式の読み込みプロシージャ
    ''' </summary>
    Public Sub GetAllData(ByRef Filename As String, ByRef Sng() As Single)
        ' Reads 4 bytes at a time until the end. A 10-byte file yields two values, then ReadSingle
        ' throws EndOfStreamException on the 2 bytes left. The caller's array is replaced, not
        ' filled.
        Dim rawData As New List(Of Single)
        Dim br As New IO.BinaryReader(IO.File.Open(Filename, IO.FileMode.Open))
        Do While br.BaseStream.Position < br.BaseStream.Length
            rawData.Add(br.ReadSingle)
        Loop
        br.Close()
        Sng = rawData.ToArray
    End Sub

    ''' <summary>
    ''' Shr配列形式の書き込みプロシージャ
    ''' </summary>
    Public Sub PutAllData(ByRef Filename As String, ByRef Shr() As Short)
        ' Each value takes 2 bytes, so 5 values give a 10-byte file.
        Dim bw As New IO.BinaryWriter(IO.File.Open(Filename, IO.FileMode.Create))
        For Each v In Shr
            bw.Write(v)
        Next
        bw.Close()
    End Sub

    ''' <summary>
    ''' Shr配列形式の読み込みプロシージャ
    ''' </summary>
    Public Sub GetAllData(ByRef Filename As String, ByRef Shr() As Short)
        ' Reads 2 bytes per pass; an odd file length makes the final ReadInt16 throw
        ' EndOfStreamException.
        Dim rawData As New List(Of Short)
        Dim br As New IO.BinaryReader(IO.File.Open(Filename, IO.FileMode.Open))
        Do While br.BaseStream.Position < br.BaseStream.Length
            rawData.Add(br.ReadInt16)
        Loop
        br.Close()
        Shr = rawData.ToArray
    End Sub
#End Region

#Region " TFDATA file method"
    ''' <summary>
    ''' TF関連の全データ読み込み
    ''' </summary>
    ''' <param name="filename">ファイル名</param>
    ''' <param name="datas">データ</param>
    Public Sub GetAllData(ByRef filename As String, ByRef datas() As TFDATA)
        ' ReDim without Preserve discards what datas held, then GetAllTfDatas fills it starting at
        ' element 0; the read is bracketed by LapStart and LapStop under the label Get_ plus the
        ' file name.
        LapStart()
        ' A count of zero gives a zero-length array, and the copy into datas is then skipped.
        ReDim datas(GetTfDatasCount(filename) - 1)
        If datas.Length > 0 Then GetAllTfDatas(datas(0))
        LapStop("Get_" & filename)
    End Sub
    ''' <summary>
    ''' TF関連の1レコード読み込み
    ''' </summary>
    ''' <param name="datas">データ</param>
    ''' <param name="RecordNumber">レコード番号</param>
    Public Sub GetData(ByRef datas As TFDATA, ByVal RecordNumber As Integer)
        ' Serves records from an array cached per instance. The first call loads all of _fileName
        ' and later calls only index it, so file changes after the load are not seen until a call
        ' with CloseCode clears the cache.
        Static AccessMod_Get As AccessMode = AccessMode.Non
        Static MemDatas() As TFDATA
        If RecordNumber = CloseCode Then
            MemDatas = Nothing
            AccessMod_Get = AccessMode.Non
        Else
            If AccessMod_Get = AccessMode.Non Then
                GetAllData(_fileName, MemDatas)
                AccessMod_Get = AccessMode.Read
                AccessDataType = datas.ToString
            End If
            ' Record numbers are 1-based: RecordNumber 1 returns MemDatas(0). A number past the
            ' record count raises IndexOutOfRangeException.
            datas = MemDatas(RecordNumber - 1)
        End If
    End Sub

    ''' <summary>
    ''' TF関連の全データ書き込み
    ''' </summary>
    ''' <param name="filename">ファイル名</param>
    ''' <param name="datas">データ</param>
    Public Sub PutAllData(ByRef filename As String, ByRef datas() As TFDATA)
        ' datas must hold at least one element, since datas(0) is read before the call; its length
        ' tells PutAllTfDatas how many records to write.
        LapStart()
        PutAllTfDatas(filename, datas(0), datas.Length)
        LapStop("Put_" & filename)
    End Sub
    ''' <summary>
    ''' TF関連のデータ書き込み
    ''' </summary>
    ''' <param name="datas">データ</param>
    ''' <param name="RecordNumber">レコード番号</param>
    Public Sub PutData(ByRef datas As TFDATA, ByVal RecordNumber As Integer)
        ' Every call rewrites the whole file from a cached array. The first call loads an existing
        ' file, and a missing file starts an empty cache.
        Static AccessMod_Put As AccessMode = AccessMode.Non
        Static MemDatas() As TFDATA
        If RecordNumber = CloseCode Then
            MemDatas = Nothing
            AccessMod_Put = AccessMode.Non
        Else
            If AccessMod_Put = AccessMode.Non And FileUtility.GetFileExists(_fileName) Then
                GetAllData(_fileName, MemDatas)
                AccessDataType = datas.ToString
            ElseIf Not FileUtility.GetFileExists(_fileName) Then
                ' A bound of -1 gives a zero-length array.
                ReDim MemDatas(-1)
            End If

            ' Growing keeps existing records and fills gaps with default values. With 3 cached
            ' records and RecordNumber 5, the array grows to 5, index 3 stays default and index 4
            ' takes datas.
            If MemDatas.Length < RecordNumber Then
                ReDim Preserve MemDatas(RecordNumber - 1)
            End If
            MemDatas(RecordNumber - 1) = datas
            PutAllData(_fileName, MemDatas)
            ' Once this is Write, later calls reuse the cache without reloading, as long as the
            ' file exists.
            AccessMod_Put = AccessMode.Write
        End If
    End Sub
#End Region

#Region "NETPARA file method"
    ''' <summary>
    ''' メモリにNETPARAの全データ読み込み
    ''' </summary>
    ''' <param name="filename">ファイル名</param>
    ''' <param name="datas">データ</param>
    Public Sub GetAllData(ByRef filename As String, ByRef datas() As NETPARA)
        ' The file must hold at least one record: datas(0) is passed to GetAllNetDatas even when
        ' the count is 0, and a zero-length array has no element 0.
        LapStart()
        ReDim datas(GetNetDatasCount(filename) - 1)
        GetAllNetDatas(datas(0))
        LapStop("Get_" & filename)
    End Sub

    ''' <summary>
    ''' NETPARAの1レコード読み込み
    ''' </summary>
    ''' <param name="datas">データ</param>
    ''' <param name="RecordNumber">レコード番号</param>
    Public Sub GetData(ByRef datas As NETPARA, ByVal RecordNumber As Integer)
        ' Loads the whole file only while _accessMod is Non, then serves 1-based records from the
        ' cache. Close must run before a later call will reload the file.
        Static MemDatas_NETPARA() As NETPARA
        If RecordNumber = CloseCode Then
            MemDatas_NETPARA = Nothing
        Else
            If _accessMod = AccessMode.Non Then
                GetAllData(_fileName, MemDatas_NETPARA)
                _accessMod = AccessMode.Read
                AccessDataType = datas.ToString
            End If
            datas = MemDatas_NETPARA(RecordNumber - 1)
        End If
    End Sub

    ''' <summary>
    ''' メモリからNETPARAの全データ書き込み
    ''' </summary>
    ''' <param name="filename">ファイル名</param>
    ''' <param name="datas">データ</param>
    Public Sub PutAllData(ByRef filename As String, ByRef datas() As NETPARA)
        ' Same precondition as the TFDATA writer: datas needs an element 0.
        LapStart()
        PutAllNetDatas(filename, datas(0), datas.Length)
        LapStop("Get_" & filename)
    End Sub

    ''' <summary>
    ''' NETPARAのデータ書き込み
    ''' </summary>
    ''' <param name="datas">データ</param>
    ''' <param name="RecordNumber">レコード番号</param>
    Public Sub PutData(ByRef datas As NETPARA, ByVal RecordNumber As Integer)
        ' Unlike the TFDATA writer, this keeps one GenericFileAccessBase open across calls and
        ' writes a single record each time. The first write opens _fileName and CloseCode closes
        ' it, so CloseCode must follow at least one write.
        Static Access_NETPARA As GenericFileAccessBase(Of NETPARA)
        If RecordNumber = CloseCode Then
            Access_NETPARA.Close()
            Access_NETPARA = Nothing
        Else
            If Access_NETPARA Is Nothing Then
                Access_NETPARA = New GenericFileAccessBase(Of NETPARA)
                Access_NETPARA.Open(_fileName, datas)
                _accessMod = AccessMode.Write
                AccessDataType = datas.ToString
            End If
            Access_NETPARA.PutData(datas, RecordNumber)
        End If
    End Sub
#End Region

#Region " TFIndex file method"

    ''' <summary>
    ''' Only the returned array changes; the file keeps its values. With 300 or more records, KASI
    ''' is cleared on indexes 270 to 273, which GetData numbers 271 to 274. A 299-record file comes
    ''' back as stored.
    ''' </summary>
    Public Sub GetAllData(ByRef filename As String, ByRef datas() As TFIndex)
        Dim cFileAccess As New GenericFileAccessBase(Of TFIndex)
        cFileAccess.GetAllData(filename, datas)
        If 299 < datas.Length Then
            datas(270).KASI = 0
            datas(271).KASI = 0
            datas(272).KASI = 0
            datas(273).KASI = 0
        End If
    End Sub

    ''' <summary>
    ''' Cached like the NETPARA reader and loaded through GetAllData, so records 271 to 274 carry
    ''' the cleared KASI.
    ''' </summary>
    Public Sub GetData(ByRef datas As TFIndex, ByVal RecordNumber As Integer)
        Static MemData_TFIndex() As TFIndex
        If RecordNumber = CloseCode Then
            MemData_TFIndex = Nothing
        Else
            If _accessMod = AccessMode.Non Then
                GetAllData(_fileName, MemData_TFIndex)
                _accessMod = AccessMode.Read
                AccessDataType = datas.ToString
            End If
            datas = MemData_TFIndex(RecordNumber - 1)
        End If
    End Sub

    ''' <summary>
    ''' Writes the array as given, so saving an array read by GetAllData stores the cleared KASI
    ''' values.
    ''' </summary>
    Public Sub PutAllData(ByRef filename As String, ByRef datas() As TFIndex)
        Dim cFileAccess As New GenericFileAccessBase(Of TFIndex)
        cFileAccess.PutAllData(filename, datas)
    End Sub

    ''' <summary>
    ''' Writes one record per call through an accessor kept open until CloseCode, bypassing both the
    ''' cache and the KASI clearing.
    ''' </summary>
    Public Sub PutData(ByRef datas As TFIndex, ByVal RecordNumber As Integer)
        Static Access_TFIndex As GenericFileAccessBase(Of TFIndex)
        If RecordNumber = CloseCode Then
            Access_TFIndex.Close()
            Access_TFIndex = Nothing
        Else
            If Access_TFIndex Is Nothing Then
                Access_TFIndex = New GenericFileAccessBase(Of TFIndex)
                Access_TFIndex.Open(_fileName, datas)
                _accessMod = AccessMode.Write
                AccessDataType = datas.ToString
            End If
            Access_TFIndex.PutData(datas, RecordNumber)
        End If
    End Sub
#End Region

#Region " Open Close method "
    '^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^
    ' f.Open - Actionファイルのオープン
    ' Pub - f.Open
    ' Ret - None
    ' Arg - Filename ・・・・ ファイル名
    '     - Bufsize  ・・・・ バッファーサイズ
    '_________________________________________________________________________

    '^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^
    ' f.Close - Actionファイルのクローズ
    ' Pub - f.Close
    ' Ret - None
    ' Arg - None
    '_________________________________________________________________________

    Public Sub Open(ByRef FileName As String, _
                    ByVal Create As Boolean, _
                    ByVal Bufsize As Integer)

        ' Records the name for the per-record methods; with Create False, nothing touches the
        ' disk.
        _fileName = FileName
        Dim fi As New IO.FileInfo(FileName)
        If Create Then
            If fi.Exists Then
                ' An existing file shorter than Bufsize falls through and is recreated, losing its
                ' contents; one of at least Bufsize bytes is kept. Example: Bufsize 128 replaces a
                ' 100-byte file and keeps a 200-byte one.
                If fi.Length < Bufsize Then
                Else
                    Exit Sub
                End If
            End If
            Dim fs As IO.FileStream = IO.File.Create(FileName)
            ' A bound of Bufsize - 1 gives exactly Bufsize zero bytes; Bufsize 0 leaves an empty
            ' file.
            Dim b(Bufsize - 1) As Byte
            fs.Write(b, 0, Bufsize)
            fs.Close()
        End If
    End Sub

    Public Sub Open(ByRef FileName As String)
        Open(FileName, False, 0)
    End Sub
    ''' <summary>Lock専用Open</summary>
    Public Sub OpenLock(ByVal Filename As String)
        Open(Filename, False, 0)
        ' This FileStream constructor opens for read and write and shares only reading, so other
        ' writers are refused while it is held. OpenOrCreate makes an empty file if none exists.
        Lock = New IO.FileStream(Filename, IO.FileMode.OpenOrCreate)
    End Sub
    ''' <summary>
    ''' Resets only the shared access mode; no stream is closed, and the Static caches stay until
    ''' CloseCode.
    ''' </summary>
    Public Sub Close()
        _accessMod = AccessMode.Non
    End Sub
    ''' <summary>Lock 専用Close</summary>
    Public Sub CloseUnLock()
        ' Requires a prior OpenLock, since Lock is otherwise Nothing.
        Close()
        Lock.Close()
    End Sub
#End Region

#Region " Sub Method "
    Private Sub AsciiFileError()
        MsgBox("Is Not BinaryFile:" & _fileName)
    End Sub
    Private Sub UseGetAllDataError()
        MsgBox("Use GetAllData Method:" & _fileName)
    End Sub
#End Region

End Class
