Imports Common
Imports Common.FileUtility
Imports Common.CommonConst
Imports Common.Structures_MODULE
Imports Common.SigInf_MODULE
Imports Common.TFDATA_MODULE
Imports Common.S_TBL_MODULE
Imports Common.ReDim_UTILITY
Imports Common.CounterUtility
Imports Common.FileLayout_MODULE
Imports Common.Layers_MODULE
Imports DataSetLibrary.Command

Imports DataSetLibrary.FilePackage
Namespace FilePackage
''' <summary>
''' Keeps SigInf records in _datas with slot 0 used as a header whose col field holds the number of
''' entries that follow, so signals sit at indices 1 through that count; methods that replace the
''' whole table queue a CppSendSig command on the shared CommandManager.
''' </summary>
<Serializable()> Public Class _UniqueSignalCollection
    Public _datas() As SigInf
    <NonSerialized()> Private key() As Byte
    Public Sub New()
        DoReDim(_datas, 0, False)
    End Sub
    ''' <summary>
    ''' _datas becomes the caller's array object itself (arrays are references), so later changes
    ''' through either reference are seen by both; one CppSendSig is then queued.
    ''' </summary>
    Public Sub FromArray(ByRef datas() As SigInf)
        Me.Clear()
        Me._datas = datas
        'Command.CmFacade Clear FAx
        Dim cm As CommandManager = DataSet.Instance.CommandManager
        Dim cmd As Command.Command = New Command.CppSendSig
        cm.Add(cmd)
    End Sub
    ''' <summary>
    ''' Reads and writes the count kept in header slot 0; it needs at least one element, so after
    ''' Clear, which leaves an empty array, it fails until the table is rebuilt.
    ''' </summary>
    Public Property DataCount() As Integer
        Get
            Return _datas(0).col
        End Get
        Set(ByVal Value As Integer)
            _datas(0).col = Value
        End Set
    End Property
    Public Function GetSigVno() As Integer
        Return 8
    End Function
    Public Sub ReDimDatas(ByVal size As Integer, Optional ByVal Preserve As Boolean = False)
        DoReDim(_datas, size, Preserve)
    End Sub
    ''' <summary>
    ''' Rebuilds the table from the net lists: the X field of nets entry 0 sizes the work arrays,
    ''' CppNetExtSig fills Signal and returns how many names it found, and each name becomes an
    ''' entry behind the header. On an exception the message is shown in a message box and False is
    ''' returned; _datas is only replaced at the end, so a failure leaves the previous table in
    ''' place.
    ''' </summary>
    Public Function SetByNets(ByVal nets As NetsCollection, ByVal netz As NetzCollection) As Boolean
        Try
            Dim cSignal As Integer
            Dim cPair As Integer
            Dim n As Integer = CInt(nets.GetAt(0).X)
            Dim Sigtbl(-1) As SigInf
            DoReDim(Sigtbl, n, False)
            Sigtbl(0).col = 0
            Dim wSigtbl(-1) As SigPair

            Sigtbl(0).sid = 7
            ' With no nets the table is just the header, with count 0.
            If n = 0 Then
                _datas = Sigtbl
                Return True
            End If
            Dim Signal(n) As SigNam
            DoReDim(wSigtbl, n, False)
            cSignal = DataSet.Instance.CppFacade.CppNetExtSig(Signal, netz._datas, wSigtbl, cPair)
            Sigtbl(0).col = cSignal
            Sigtbl(0).SIG = ""
            Sigtbl(0).sid = 7
            Sigtbl(0).eid = 0
            Dim i As Integer
            ' Signal is zero-based while the table is one-based behind the header, hence the i + 1
            ' shift; for cSignal = 3, Signal(0..2) land in slots 1..3.
            For i = 0 To cSignal - 1
                Sigtbl(i + 1).SIG = Signal(i).SIG
                Sigtbl(i + 1).sid = Signal(i).sid
                Sigtbl(i + 1).eid = Signal(i).eid
                Sigtbl(i + 1).col = RGB(255, 255, 255)
                ' Each entry takes the clr of the nets element whose index is the signal's sid;
                ' SEL becomes 2 unless that clr is 255, in which case it is 0.
                Sigtbl(i + 1).clr = nets.GetAt(Signal(i).sid).clr
                If Sigtbl(i + 1).clr <> 255 Then
                    Sigtbl(i + 1).SEL = 2
                Else
                    Sigtbl(i + 1).SEL = 0
                End If
                Sigtbl(i + 1).CNT = 0
                DoReDim(Sigtbl(i + 1).rpt, 0, False)
            Next i

            Signal = Nothing

            wSigtbl = Nothing
            _datas = Sigtbl
            Return True
        Catch ex As Exception
            MsgBox(ex.Message)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Leaves an array with no elements at all, not even the header slot.
    ''' </summary>
    Public Sub Clear()
        _datas = New SigInf() {}
    End Sub
    ''' <summary>
    ''' Appends data after the current last element, growing the array by one with its contents
    ''' preserved; the header count in slot 0 is not updated here.
    ''' </summary>
    Public Sub Add(ByVal data As SigInf)
        DoReDim(True, Me._datas, Me._datas.Count)
        Me._datas(Me._datas.Count - 1) = data
    End Sub
    ''' <summary>
    ''' Rebuilds the table from cSignal names, then carries SEL over from the previous table wSigtbl
    ''' by matching SIG text. For example, if the old table held "A" with SEL 2, the new "A" gets
    ''' SEL 2, while names not found there keep SEL 0.
    ''' </summary>
    Public Sub MakeSignal(ByRef wSigtbl() As SigInf, ByRef Signal() As SigNam, ByRef cSignal As Integer)
        ReDimDatas(0)
        Dim i, j As Integer
        Dim sigTbl1 As SigInf = New SigInf()
        ' Every record starts white with SEL and CNT at 0 and empty rpt and con arrays, except the
        ' first name, which gets col 0; clr comes from the NETS entry at the signal's sid.
        For i = 0 To cSignal - 1
            sigTbl1.SIG = Signal(i).SIG
            sigTbl1.sid = Signal(i).sid
            sigTbl1.eid = Signal(i).eid
            If i = 0 Then sigTbl1.col = 0 Else sigTbl1.col = RGB(255, 255, 255)
            sigTbl1.clr = NETS(Signal(i).sid).clr
            sigTbl1.SEL = 0
            sigTbl1.CNT = 0
            DoReDim(sigTbl1.rpt, 0, False)
            DoReDim(sigTbl1.con, 0, False)
            Add(sigTbl1)
        Next i
        ' The count goes into the header only after all the Adds, because Add leaves slot 0 alone.
        DataCount = cSignal
        Dim wSigtbl1 As SigInf
        ' Each stored entry is compared with entries 1 to wSigtbl(0).col of the old table,
        ' stopping at the first name match, so the cost grows with the product of both counts; a
        ' match is written back through SetAt because GetAt hands out a Clone.
        For i = 1 To GetAt(0).col
            For j = 1 To wSigtbl(0).col
                wSigtbl1 = GetAt(i)
                If wSigtbl(j).SIG = wSigtbl1.SIG Then
                    wSigtbl1.SEL = wSigtbl(j).SEL
                    SetAt(i, wSigtbl1)
                    Exit For
                End If
            Next j
        Next i
    End Sub
    ''' <summary>
    ''' Returns what the stored element's Clone gives, so callers write changes back with SetAt, as
    ''' SetCNT does.
    ''' </summary>
    Public Function GetAt(ByVal index As Integer) As SigInf
        Dim data1 = _datas(index).Clone()
        If data1 Is Nothing Then Return Nothing
        Return data1
    End Function
    ''' <summary>
    ''' Stores a clone of data at index. An index past the end grows the array to that upper bound
    ''' and fills the gap with an initialized record; for example, with 3 elements and index 5,
    ''' slots 3 and 4 get the blank record and slot 5 gets data.
    ''' </summary>
    Public Overridable Sub SetAt(ByVal index As Integer, ByVal data As SigInf)
        Dim i As Integer
        If _datas.Count - 1 < index Then
            Dim oldCount As Integer = _datas.Count
            DoReDim(True, _datas, index)
            Dim dmy As New SigInf
            dmy.Initialize()
            For i = oldCount To index - 1
                _datas(i) = dmy
            Next i
            _datas(index) = data.Clone()
        Else
            _datas(index) = data.Clone()
        End If
    End Sub
    ''' <summary>
    ''' Read-modify-write through GetAt and SetAt, so an overriding SetAt also sees this change.
    ''' </summary>
    Public Sub SetCNT(ByVal index As Integer, ByVal CNT As Integer)
        Dim sigTbl As SigInf
        sigTbl = GetAt(index)
        sigTbl.CNT = CNT
        SetAt(index, sigTbl)
    End Sub
    ''' <summary>
    ''' Puts the Rpt array straight into the stored element, with no clone and without going through
    ''' SetAt.
    ''' </summary>
    Public Sub SetRpt(ByVal index As Integer, ByVal Rpt() As RecTbl)
        Me._datas(index).rpt = Rpt
    End Sub
    Public Sub RedimRpt(ByVal index As Integer, ByVal size As Integer, Optional ByVal preserve As Boolean = False)
        Me._datas(index).ReDimRpt(size, preserve)
    End Sub
    ''' <summary>
    ''' Converts the SIG file of the given name from SigInf records to the SigInf1 layout in place.
    ''' The whole file is read and converted in memory, then the old file is deleted and the new
    ''' table is written under the same name. Errors are shown in a message box and not rethrown.
    ''' </summary>
    Public Sub DownSigVno(Optional ByVal filename As String = "")
        Try
            Dim fl_name = ChangeExtention(filename, "SIG")
            Dim SigTbl(-1) As SigInf
            BinaryGet(fl_name, SigTbl)
            Dim SigTbl1(SigTbl(0).col) As SigInf1
            SigTbl1(0).sid = 7
            SigTbl1(0).col = SigTbl(0).col
            Dim i, j As Integer
            For i = 1 To SigTbl(0).col
                SigTbl1(i).SIG = SigTbl(i).SIG
                SigTbl1(i).col = SigTbl(i).col
                SigTbl1(i).sid = SigTbl(i).sid
                SigTbl1(i).eid = SigTbl(i).eid
                SigTbl1(i).SEL = SigTbl(i).SEL
                SigTbl1(i).clr = SigTbl(i).clr
                SigTbl1(i).CNT = SigTbl(i).CNT
                ' An entry with CNT 0 still gets a one-element rpt array; otherwise rpt holds
                ' exactly CNT records, each copied field by field.
                If SigTbl1(i).CNT > 0 Then
                    ReDim SigTbl1(i).rpt(SigTbl1(i).CNT - 1)
                Else
                    ReDim SigTbl1(i).rpt(0)
                End If
                For j = 0 To SigTbl1(i).CNT - 1
                    SigTbl1(i).rpt(j).fid = SigTbl(i).rpt(j).fid
                    SigTbl1(i).rpt(j).bsr = SigTbl(i).rpt(j).bsr
                    SigTbl1(i).rpt(j).ber = SigTbl(i).rpt(j).ber
                    SigTbl1(i).rpt(j).psr = SigTbl(i).rpt(j).psr
                    SigTbl1(i).rpt(j).PER = SigTbl(i).rpt(j).PER
                Next j
            Next i
            ReDim Preserve SigTbl1(SigTbl1(0).col)
            FileDelete(fl_name)
            BinaryPut(fl_name, SigTbl1)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Writes the whole _datas array, header included, to the file with its extension changed to
    ''' SIG2, overwriting any existing file. A SerializationException is logged to the console and
    ''' rethrown; the stream is closed in Finally either way.
    ''' </summary>
    Public Function Save(ByRef filename As String) As Boolean
        Dim f_name As String = ChangeExtention(filename, "SIG2")
        Dim fs As New System.IO.FileStream(f_name, System.IO.FileMode.Create)
        Dim formatter As New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter
        Try
            formatter.Serialize(fs, _datas)
            fs.Close()
            Return True
        Catch ex As System.Runtime.Serialization.SerializationException
            Console.WriteLine("Failed to serialize. Reason: " & ex.Message)
            Throw
        Finally
            fs.Close()
        End Try
    End Function
    ''' <summary>
    ''' Returns False without touching _datas when the SIG2 file is missing or empty; otherwise
    ''' _datas is replaced by the deserialized array, with types resolved through SideFileBinder.
    ''' Serialization errors are logged and rethrown.
    ''' </summary>
    Public Function Load(ByRef filename As String) As Boolean

        Dim f_name As String = ChangeExtention(filename, "SIG2")
        If Not GetFileExists(f_name) OrElse GetFileSize(f_name, -1) = 0 Then Return False
        Dim fs As New System.IO.FileStream(f_name, System.IO.FileMode.Open)
        Try
            Dim formatter As New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter With {.Binder = New SideFileBinder()}
            _datas = DirectCast(formatter.Deserialize(fs), SigInf())
            Return True
        Catch ex As System.Runtime.Serialization.SerializationException
            Console.WriteLine("Failed to deserialize. Reason: " & ex.Message)
            Throw
        Finally
            fs.Close()
        End Try
    End Function
    ''' <summary>
    ''' Array.Clone copies the array, header slot included, into a new UniqueSignalCollection.
    ''' </summary>
    Public Function Clone() As Object
        Dim sig As New UniqueSignalCollection()
        sig._datas = CType(Me._datas.Clone(), SigInf())
        Return sig
    End Function
End Class
''' <summary>
''' Offers the same table API as its SignalCollection base, but each override that changes the
''' contents calls the base first and then queues a CppSendSig command on the shared CommandManager.
''' </summary>
Public Class UniqueSignalCollection
    Inherits SignalCollection
    Public Overrides Sub FromArray(ByRef datas() As SigInf)
        MyBase.FromArray(datas)
        Dim cm As CommandManager = DataSet.Instance.CommandManager
        Dim cmd As Command.Command = New Command.CppSendSig
        cm.Add(cmd)
    End Sub
    ''' <summary>
    ''' The command is queued before the base Load runs, so it is pending even when Load returns
    ''' False or throws.
    ''' </summary>
    Public Overrides Function Load(ByRef filename As String) As Boolean
        Dim cm As CommandManager = DataSet.Instance.CommandManager
        Dim cmd As Command.Command = New Command.CppSendSig
        cm.Add(cmd)
        Return MyBase.Load(filename)
    End Function
    Public Overrides Sub Add(ByVal data As SigInf)
        MyBase.Add(data)
        Dim cm As CommandManager = DataSet.Instance.CommandManager
        Dim cmd As Command.Command = New Command.CppSendSig
        cm.Add(cmd)
    End Sub
    Public Overrides Sub Clear()
        MyBase.Clear()
        'Command.CmFacade Clear FAx
        Dim cm As CommandManager = DataSet.Instance.CommandManager
        Dim cmd As Command.Command = New Command.CppSendSig
        cm.Add(cmd)
    End Sub
    Public Overrides Sub SetAt(ByVal index As Integer, ByVal data As SigInf)
        MyBase.SetAt(index, data)
        Dim cm As CommandManager = DataSet.Instance.CommandManager
        Dim cmd As Command.Command = New Command.CppSendSig
        cm.Add(cmd)
    End Sub
    Public Overrides Sub Sort()
        MyBase.Sort()
        Dim cm As CommandManager = DataSet.Instance.CommandManager
        Dim cmd As Command.Command = New Command.CppSendSig
        cm.Add(cmd)
    End Sub
    Public Sub SetRpt(ByVal index As Integer, ByVal Rpt() As RecTbl)
        Me._datas(index).rpt = Rpt
    End Sub
    Public Sub RedimRpt(ByVal index As Integer, ByVal size As Integer, Optional ByVal preserve As Boolean = False)
        Me._datas(index).ReDimRpt(size, preserve)
    End Sub
    ''' <summary>
    ''' Sets the clearance of the first entry from index 1 whose SIG equals the given name; a name
    ''' that is not found changes nothing, and no command is queued here.
    ''' </summary>
    Public Sub SetClearance(ByVal SIG As String, ByVal clr As Short)
        Dim i As Integer
        For i = 1 To _datas.Count - 1
            If _datas(i).SIG = SIG Then
                ' A clr of 0 or 255 stores 0 and clears the value-2 bit of SEL (And 1 keeps only
                ' the value-1 bit); any other clr is stored and sets the value-2 bit. Example: SEL
                ' 3 with clr 255 becomes SEL 1, and SEL 1 with clr 5 becomes SEL 3.
                If clr = 0 Or clr = 255 Then
                    _datas(i).clr = 0
                    _datas(i).SEL = _datas(i).SEL And 1
                Else
                    _datas(i).clr = clr
                    _datas(i).SEL = _datas(i).SEL Or 2
                End If
                Exit For
            End If
        Next
    End Sub
    ''' <summary>
    ''' Copies entries from index 1 onward through Add on a fresh collection, so slot 0 of this
    ''' table is not copied, and each Add queues its own CppSendSig.
    ''' </summary>
    Public Overrides Function Clone() As Object
        Dim sig As New UniqueSignalCollection()
        Dim i As Integer
        For i = 1 To _datas.Count - 1
            sig.Add(DirectCast(_datas(i).Clone(), SigInf))

        Next
        Return sig
    End Function
End Class
End Namespace
