' Keeps a board's trace records (TFDATA) and its per-layer index table (TFIndex) in file-backed
' collections. Records are loaded from and saved to a PDT file that is decrypted or encrypted with
' the tp key. The index table is saved to a PCB file. TfixCollection gives each layer a record
' range through SP and EP. CreateEnumrator turns that range into a TfdtEnumrator, and ForEach
' hands it to TfdtCollection, whose Enumrator setter links it back to the records; the walk visits
' only records with flg 1 and follows jump records. Setters read a record, change a field and
' write it back, and most changes in these classes queue CppSend commands on DataSet's shared
' CommandManager.
Imports DataSetLibrary.Command
Imports Common
Imports Common.CommonDatas
Imports Common.CommonMethod
Imports Common.Calculation
Imports Common.LapWatch_MODULE
Namespace FilePackage
    ''' <summary>
    ''' Trace records live in _datas, with slot 0 left out of the layer walk. _TFDT_max is
    ''' the allocated capacity set by ReDimDatas; it is not the record count.
    ''' </summary>
    Public Class TfdtCollection : Inherits FileDataCollection(Of TFDATA)

        ''' <summary>
        ''' Key passed to DeCryptBuf when LoadWork reads a PDT file; it has to be set through tp
        ''' before Load, and it cannot be read back.
        ''' </summary>
        Private _tpValue As Short = 0

        Public WriteOnly Property tp() As Short
            Set(ByVal value As Short)
                _tpValue = value
            End Set
        End Property

        Private FEEnum As New TfdtEnumrator

        ''' <summary>
        ''' Setting this also points the enumerator's Datas at this collection, which Current and
        ''' MoveNext need. The default FEEnum has no such link, but its start and end are both 1, so
        ''' ForEach does nothing with it.
        ''' </summary>
        Public Property Enumrator() As TfdtEnumrator
            Get
                Return FEEnum
            End Get
            Set(ByVal Value As TfdtEnumrator)
                FEEnum = Value
                FEEnum.Datas = Me
            End Set
        End Property

        Private _TFDT_max As Integer = 0                '@(PCBDAT.A.TFDT_max)' 

        ''' <summary>
        ''' Copy of _TFDT_max taken by SaveDatas and put back by BackDatas, alongside the base class
        ''' snapshot of the records.
        ''' </summary>
        Friend _backTFDT_max As Integer

        Public ReadOnly Property TFDT_max() As Integer
            Get
                Return _TFDT_max
            End Get
        End Property

        Private _TFDT_UPDATE_SW(1) As Short                                                              '@(PCBDAT.A.TFDT_UPDATE_SW)' 

        ''' <summary>
        ''' This is the default property, so indexing the collection itself reads or writes this
        ''' two-entry switch (indexes 0 and 1), not a record.
        ''' </summary>
        Default Public Property TFDT_UPDATE_SW(ByVal index As Integer) As Short
            Get
                Return _TFDT_UPDATE_SW(index)
            End Get
            Set(ByVal value As Short)
                _TFDT_UPDATE_SW(index) = value
            End Set
        End Property

        Private _OMOTEMEN_Douki As Byte

        Public Property OMOTEURA_Douki() As Byte
            Get
                Return _OMOTEMEN_Douki
            End Get
            Set(ByVal value As Byte)
                _OMOTEMEN_Douki = value
            End Set
        End Property

        Private _Surface As Short

        Public Property Surface() As Short
            Get
                Return _Surface
            End Get
            Set(ByVal value As Short)
                _Surface = value
            End Set
        End Property

        ''' <summary>
        ''' Drops every record and sets the capacity to 0, so the next ReDimDatas call takes its PP
        ''' &lt; 10000 or grow branch.
        ''' </summary>
        Public Overrides Sub Clear()
            ReDim _datas(-1)
            _TFDT_max = 0
        End Sub
        ''' <summary>
        ''' Reports the live Count(); assignments are ignored.
        ''' </summary>
        Public Overrides Property DataCount() As Integer
            Get
                Return [Count]()
            End Get
            Set(ByVal value As Integer)
            End Set
        End Property

        ''' <summary>
        ''' Reads record number myRecode into myData. Finally closes the accessor even when GetData
        ''' throws. Unlike LoadWork, any exception from Open or GetData returns False with no
        ''' message box.
        ''' </summary>
        Public Function LoadOneRecode(ByRef filename As String, ByRef myData As TFDATA, ByVal myRecode As Int32) As Boolean

            Try

                Dim myFileAccessor As New FileAccessor

                myFileAccessor.Open(filename)

                Try
                    myFileAccessor.GetData(myData, myRecode)
                Finally
                    myFileAccessor.Close()
                End Try

                Return True
            Catch ex As Exception
                Return False
            End Try

        End Function

        Public Function LoadWork(ByRef filename As String, ByRef myDatas() As TFDATA) As Boolean
            Try
                ' Resets the caller's array before anything is read.
                ReDim_UTILITY.DoReDim(myDatas, 0, False)

                Dim myFilename As String = ChangeExtention(filename, "PDT")

                Dim myFi As New System.IO.FileInfo(myFilename)

                If myFi.Exists Then
                    LapStart()
                    ' Sizes the array to the record count reported for the PDT file. A count of 0
                    ' gives ReDim(-1), an empty array, and the read below is skipped.
                    ReDim myDatas(GetTfDatasCount(myFilename) - 1)

                    If 0 < myDatas.Length Then
                        ' GetAllTfDatas is handed the first element, and DeCryptBuf then decrypts
                        ' the whole buffer. Its byte length is the record size times the count:
                        ' for example, 100 records of 64 bytes give 6400. The key is _tpValue.
                        GetAllTfDatas(myDatas(0))
                        DeCryptBuf(Len(myDatas(0)) * myDatas.GetLength(0), myDatas, _tpValue)
                    End If

                    ' Closes the timing started by LapStart, under a label built from the file
                    ' name.
                    LapStop("Get_" + myFilename)
                Else

                    ' A missing PDT file is created empty, and the load still reports success with
                    ' no records.
                    myFi.Create().Close()

                End If

                Return True
            Catch ex As Exception
                MsgBox(ex.Message)
                Return False
            End Try

        End Function

        Public Overrides Function Load(ByRef filename As String) As Boolean

            Try
                Dim myDatas(-1) As TFDATA
                Dim Fr As Boolean

                Fr = LoadWork(filename, myDatas)
                ' On failure the current records are left untouched; only a successful read
                ' reaches FromArray.
                If Not Fr Then Return False

                FromArray(myDatas)

                ' Version is set after FromArray, so it reflects this loader rather than anything
                ' in the file.
                Me.Version = 7

                Return True
            Catch ex As Exception
                MsgBox(ex.Message)
                Return False
            End Try
        End Function

        Public Function SaveWork(ByRef filename As String, ByRef myDatas() As TFDATA, Optional ByVal tp As Short = 0) As Boolean
            Try
                Dim myFilename As String = ChangeExtention(filename, "PDT")

                ' The old file is deleted first, so saving an empty collection leaves no PDT file;
                ' the next LoadWork then creates an empty one.
                FileDelete(myFilename)

                If 0 < myDatas.Length Then
                    ' Written in plain form first, then EnCryptOne processes that file with key
                    ' tp. Save passes 0, and SaveV passes the caller's value.
                    BinaryPut(myFilename, myDatas)
                    EnCryptOne(myFilename, "PDT", tp)
                End If

                Return True
            Catch ex As Exception
                MsgBox(ex.Message)
                Return False
            End Try

        End Function

        Public Overloads Overrides Function Save(ByRef filename As String) As Boolean
            Return SaveWork(filename, ToArray, 0)
        End Function

        Public Function SaveV(ByRef filename As String, Optional ByVal tp As Short = 0) As Boolean
            Return SaveWork(filename, ToArray, tp)
        End Function

        Public Overrides Sub ForEach(ByRef myOperator As DoSomethingPrimitiveData(Of TFDATA))
            ' Walks the range set on FEEnum, usually by TfixCollection.ForEach. The operator is
            ' called once per accepted record.
            If FEEnum.StartPoint < FEEnum.EndPoint Then
                Dim Tdat As TFDATA
                ' The start record is checked here because MoveNext only looks at records after
                ' the current one. A start record with flg 0 is skipped, and if no later record
                ' qualifies, nothing is visited.
                Tdat = FEEnum.Current
                If Tdat.flg = 0 Then
                    If FEEnum.MoveNext() = False Then Exit Sub
                End If
                Do
                    ' Current is handed on before each MoveNext, so the first visit is the start
                    ' record or the first accepted one after it.
                    myOperator.DoSomething(FEEnum.Current)
                Loop While FEEnum.MoveNext()
            End If
        End Sub

        ''' <summary>
        ''' Each Set* method here reads the record through GetAt, changes one field and stores it
        ''' with SetAt; the change is stored only by that SetAt call.
        ''' </summary>
        Public Sub SetDCD(ByVal index As Integer, ByVal dcd As Short)
            Dim myData As TFDATA = GetAt(index)
            myData.DCD = dcd
            SetAt(index, myData)
        End Sub

        Public Sub SetRID(ByVal index As Integer, ByVal rid As Byte)
            Dim myData As TFDATA = GetAt(index)
            myData.RID = rid
            SetAt(index, myData)
        End Sub

        Public Sub Setflg(ByVal index As Integer, ByVal flg As Byte)
            Dim myData As TFDATA = GetAt(index)
            Dim wpsg As Short
            Dim bflg As Byte = myData.flg

            ' The record is written back only when the flag really changes. The sync below still
            ' runs whenever SigValid is true, even if the flag was already that value.
            If myData.flg <> flg Then
                myData.flg = flg
                SetAt(index, myData)
            End If
            If SigValid Then
                ' Queues resends of all trace records and of the layer index after a flag change.
                DataSet.Instance().CommandManager.Add(New CppSendTfdtAll)
                DataSet.Instance().CommandManager.Add(New CppSendTfix)

                If flg = 0 Then
                    ' Type 17 records go to the part-record tables. Any other type is removed from
                    ' or added to the group named by its psg.
                    If myData.typ = 17 Then
                        'パート品削除
                        DataSet.ActiveBoardFile().PsgPck.DeletePrtRec(index)
                    Else
                        wpsg = myData.psg
                        DataSet.ActiveBoardFile().PsgPck.DeletePsgRec(wpsg, index)
                    End If
                Else
                    If myData.typ = 17 Then
                        'パート品追加
                        Dim mypck As RecTbl = Nothing
                        ' Builds a RecTbl with fid 1 and bsr set to this record's index, and hands
                        ' it with the board's Nets to SetPartNet.
                        mypck.fid = 1
                        mypck.bsr = index
                        DataSet.ActiveBoardFile().PsgPck.SetPartNet(mypck, DataSet.ActiveBoardFile().Nets)
                    Else
                        wpsg = myData.psg
                        DataSet.ActiveBoardFile().PsgPck.AddPsgRec(wpsg, index)
                    End If
                End If
            End If
        End Sub

        Public Sub SetLzok(ByVal index As Integer, ByVal lzok As Byte)
            Dim myData As TFDATA = GetAt(index)
            myData.Lzok = lzok
            SetAt(index, myData)
        End Sub

        Public Sub SetSGN(ByVal index As Integer, ByVal sgn As Byte)
            Dim myData As TFDATA = GetAt(index)
            myData.SGN = sgn
            SetAt(index, myData)
        End Sub

        Public Sub SetPoj(ByVal index As Integer, ByVal Poj As Byte)
            Dim myData As TFDATA = GetAt(index)
            myData.POJ = Poj
            SetAt(index, myData)
        End Sub

        Public Sub Settyp(ByVal index As Integer, ByVal typ As Byte)
            Dim myData As TFDATA = GetAt(index)
            myData.typ = typ
            SetAt(index, myData)
        End Sub


        Public Sub SetIID(ByVal index As Integer, ByVal IID As Byte)
            Dim myData As TFDATA = GetAt(index)
            myData.IID = IID
            SetAt(index, myData)
        End Sub

        Public Sub SetL(ByVal index As Integer, ByVal L As Short)
            Dim myData As TFDATA = GetAt(index)
            myData.L = L
            SetAt(index, myData)
        End Sub

        ''' <summary>
        ''' Changes one element of R; rindex must lie inside R's bounds.
        ''' </summary>
        Public Sub SetR(ByVal index As Integer, ByVal rindex As Integer, ByVal R As Double)
            Dim myData As TFDATA = GetAt(index)
            myData.R(rindex) = R
            SetAt(index, myData)
        End Sub

        Public Sub SetR(ByVal index As Integer, ByVal value() As Double)
            Dim myData As TFDATA = GetAt(index)
            ' Copies value into R starting at element 0. Elements past value's length keep their
            ' old values, and a value longer than R throws.
            For i As Integer = 0 To value.Length - 1
                myData.R(i) = value(i)
            Next
            SetAt(index, myData)
        End Sub

        ''' <summary>
        ''' Keeps the capacity a multiple of 10000, at least 10000, and re-sizes _datas to match.
        ''' With myPreserve, a PP below 10000 always sets 10000. Otherwise it grows only when PP +
        ''' 200 exceeds the current capacity, or it restores the size when _datas is shorter than
        ''' the capacity. Without myPreserve, it always re-sizes.
        ''' </summary>
        Public Sub ReDimDatas(ByVal myPreserve As Boolean, ByRef PP As Integer)
            Try
                If myPreserve Then
                    If PP < 10000 Then
                        _TFDT_max = 10000
                        ReDim_UTILITY.DoReDim(myPreserve, _datas, _TFDT_max)
                    ElseIf PP + 200 > _TFDT_max Then
                        ' CInt rounds to the nearest whole number, not down. PP 14900 gives 15100
                        ' / 10000 = 1.51, rounded to 2, for a capacity of 30000. PP 10000 gives
                        ' 1.02, rounded to 1, for 20000.
                        _TFDT_max = (CInt((PP + 200) / 10000) + 1) * 10000
                        ReDim_UTILITY.DoReDim(myPreserve, _datas, _TFDT_max)
                    ElseIf _datas.Length < _TFDT_max Then
                        ReDim_UTILITY.DoReDim(myPreserve, _datas, _TFDT_max)
                    End If
                Else
                    If PP < 10000 Then
                        _TFDT_max = 10000
                    Else
                        ' Int rounds down. PP 25000 gives 2.5, then 2, for a capacity of 30000; PP
                        ' exactly 20000 also gives 30000.
                        _TFDT_max = (Int(PP / 10000) + 1) * 10000
                    End If
                    ReDim_UTILITY.DoReDim(myPreserve, _datas, _TFDT_max)
                End If
            Catch ex As Exception
                ' _TFDT_max is already updated before DoReDim runs, so after an error it may not
                ' match the array length.
                MsgBox(ex.Message)
            End Try

        End Sub

        Public Overrides Function Clone() As Object
            ' Copies only the records, each through its own Clone and Add. Capacity, tp key,
            ' switches, Surface and enumerator stay at their defaults in the copy.
            Dim myDatas As New TfdtCollection
            For i As Integer = 0 To _datas.Count() - 1
                myDatas.Add(_datas(i).Clone)
            Next

            Return myDatas
        End Function

        Public Overrides Sub SaveDatas()
            MyBase.SaveDatas()
            ' Taken after the base snapshot so BackDatas can restore the capacity together with
            ' the records.
            _backTFDT_max = _TFDT_max
        End Sub

        Public Overrides Sub BackDatas()
            MyBase.BackDatas()
            _TFDT_max = _backTFDT_max
            ' After a restore, all trace records are queued for resending.
            With DataSet.Instance().CommandManager
                .Add(New CppSendTfdtAll)
            End With

        End Sub

    End Class

    ''' <summary>
    ''' Walks trace records from StartPoint up to but not including EndPoint, yielding only records
    ''' whose flg is 1.
    ''' </summary>
    Public Class TfdtEnumrator : Implements IEnumerator(Of TFDATA), IDisposable

        Private _datas As TfdtCollection = Nothing

        Public WriteOnly Property Datas() As TfdtCollection
            Set(ByVal Value As TfdtCollection)

                _datas = Value
            End Set
        End Property

        ''' <summary>
        ''' Starts at 1, matching slot 0 being outside the walk; the StartPoint setter moves it.
        ''' </summary>
        Private index As Integer = 1

        Public ReadOnly Property Current() As  _
           TFDATA Implements IEnumerator(Of TFDATA).Current
            Get
                Return _datas.GetAt(index)
            End Get
        End Property

        Private ReadOnly Property IEnumerator_Current() As Object _
            Implements System.Collections.IEnumerator.Current
            Get
                Return Current
            End Get
        End Property

        Private StartIndex As Integer = 1
        Public Property StartPoint() As Integer
            Get
                Return StartIndex
            End Get
            Set(ByVal Value As Integer)
                StartIndex = Value
                ' Setting StartPoint also rewinds the position, so Current right afterwards is the
                ' start record.
                index = StartIndex
            End Set
        End Property

        Private EndIndex As Integer = 1
        Public Property EndPoint() As Integer
            Get
                Return EndIndex
            End Get
            Set(ByVal Value As Integer)
                EndIndex = Value
            End Set
        End Property

        Public Function MoveNext() As _
            Boolean Implements System.Collections.IEnumerator.MoveNext

            ' A range whose start is not below its end reports no records.
            If StartIndex < EndIndex Then

                Do

                    ' A jump record: when the next record's IID is USC_SCTL_TF, its R(0) holds the
                    ' record number to continue at. Index is set one below that so the increment
                    ' lands on it. For example, at 5 with record 6 a jump whose R(0) is 40, the
                    ' next record examined is 40, and record 6 is never yielded.
                    If _datas.GetAt(index + 1).IID = USC_SCTL_TF Then
                        index = CInt(_datas.GetAt(index + 1).R(0)) - 1
                    End If

                    index += 1

                    ' Reaching EndIndex stops the walk; below it, records whose flg is not 1 are
                    ' passed over.
                    If index < EndIndex Then
                        If _datas.GetAt(index).flg = 1 Then
                            Exit Do
                        End If
                    Else
                        Exit Do
                    End If

                Loop

                Return index < EndIndex

            Else
                Return False
            End If

        End Function

        Public Sub Reset() Implements System.Collections.IEnumerator.Reset
            ' Goes back to StartIndex itself, not one before it, so Current is the start record
            ' and MoveNext continues after it.
            index = StartIndex
        End Sub

#Region "IDisposable Support"
        ''' <summary>
        ''' Holds no resources; Dispose only sets this flag.
        ''' </summary>
        Private disposedValue As Boolean = False        ' 重複する呼び出しを検出するには

        ' IDisposable
        Protected Overridable Sub Dispose(ByVal disposing As Boolean)
            If Not Me.disposedValue Then
                If disposing Then
                End If
            End If
            Me.disposedValue = True
        End Sub

#Region " IDisposable Support "
        ' このコードは、破棄可能なパターンを正しく実装できるように Visual Basic によって追加されました。
        Public Sub Dispose() Implements IDisposable.Dispose
            ' このコードを変更しないでください。クリーンアップ コードを上の Dispose(ByVal disposing As Boolean) に記述します。
            Dispose(True)
            GC.SuppressFinalize(Me)
        End Sub
#End Region
#End Region

    End Class



    ''' <summary>
    ''' Layer index table with fixed slots addressed by layer number. Slot 0 also carries Version in
    ''' its IID.
    ''' </summary>
    Public Class TfixCollection : Inherits FileDataCollection(Of TFIndex)

        Public Overrides Property DataCount() As Integer
            Get
                ' Always 299, whatever the array holds; assignments are ignored.
                Return 299
            End Get
            Set(ByVal value As Integer)

            End Set
        End Property

        Public Sub New()
            ' Sizes the table and enables layer 1 by default.
            ReDim_UTILITY.DoReDim(True, _datas, 299)
            _datas(1).flg = 1
        End Sub

        Public Overrides Property Version() As Byte
            Get
                Return _datas(0).IID
            End Get
            Set(ByVal value As Byte)
                _datas(0).IID = value
            End Set
        End Property

        Public Overrides Sub Add(ByVal data As TFIndex)
            ' Stores at slot LNO instead of appending, so a record with an LNO already in use
            ' overwrites that slot.
            SetAt(data.LNO, data)
        End Sub

        Public Overrides Sub Clear()
            MyBase.Clear()
            ' Re-sizes after the base clear so the fixed slot numbers stay addressable.
            ReDim_UTILITY.DoReDim(True, _datas, 299)
        End Sub

        Public Function LoadWork(ByRef filename As String, ByRef myDatas() As TFIndex) As Boolean
            Try
                ReDim_UTILITY.DoReDim(myDatas, 0, False)

                Dim myFilename As String = ChangeExtention(filename, "PCB")

                ' Read as it stands; unlike the PDT records, no decryption step follows.
                BinaryGet(myFilename, myDatas)

                ' With MODELNO 0, layers 270 and 271 are loaded disabled whatever the file says.
                If DataSet.Instance().License.MODELNO = 0 Then
                    myDatas(270).flg = 0
                    myDatas(271).flg = 0
                End If
                Return True
            Catch ex As Exception
                MsgBox(ex.Message)
                Return False
            End Try

        End Function

        Public Overrides Function Load(ByRef filename As String) As Boolean
            Try
                Dim myDatas(-1) As TFIndex
                Dim Fr As Boolean

                Fr = LoadWork(filename, myDatas)

                ' Layer 274 disabled in the file triggers TFDT_SOU_set(274) on the active board
                ' before the table is replaced.
                If myDatas(274).flg = 0 Then
                    DataSet.ActiveBoardFile().TFDT_SOU_set(274)
                End If
                FromArray(myDatas)
                Me.Version = 7

                ' Returns LoadWork's result, while FromArray and the Version update run before it
                ' either way.
                Return Fr
            Catch ex As Exception
                MsgBox(ex.Message)
                Return False
            End Try
        End Function

        Public Overrides Function Save(ByRef filename As String) As Boolean
            Return SaveWork(filename, ToArray)
        End Function

        Public Function SaveWork(ByRef filename As String, ByRef myDatas() As TFIndex) As Boolean
            Try
                Dim myFilename As String = ChangeExtention(filename, "PCB")
                FileDelete(myFilename)
                ' After the delete, an empty table leaves no PCB file; there is no encryption step
                ' on this file.
                If 0 < myDatas.Count Then
                    BinaryPut(myFilename, myDatas)
                End If

                Return True
            Catch ex As Exception
                MsgBox(ex.Message)
                Return False
            End Try
        End Function

        ''' <summary>
        ''' The layer's SP and EP become the start and the exclusive end of the walk. The returned
        ''' enumerator has no Datas link until it is assigned through TfdtCollection.Enumrator.
        ''' </summary>
        Public Function CreateEnumrator(ByVal Layer As Integer) As TfdtEnumrator
            Dim myEnumerator As New TfdtEnumrator
            myEnumerator.StartPoint = _datas(Layer).SP
            myEnumerator.EndPoint = _datas(Layer).EP
            Return myEnumerator

        End Function

        ''' <summary>
        ''' Only layers whose flg is 1 are walked. The trace collection's enumerator is replaced on
        ''' each call, so any other walk relying on datas.Enumrator is reset.
        ''' </summary>
        Public Sub ForEach(ByVal layer As Integer, ByVal datas As TfdtCollection, ByRef myOperator As DoSomethingPrimitiveData(Of TFDATA))
            If GetAt(layer).flg = 1 Then
                datas.Enumrator = CreateEnumrator(layer)
                datas.ForEach(myOperator)
            End If
        End Sub

        Public Sub InitializeKGXY()
            ' Clears KGX and KGY in slot 0 and in slots 290 through 296 inclusive; other slots
            ' keep their values.
            Dim myData As TFIndex = GetAt(0)
            myData.KGX = 0
            myData.KGY = 0
            SetAt(0, myData)

            For i As Integer = 290 To 296
                myData = GetAt(i)
                myData.KGX = 0
                myData.KGY = 0
                SetAt(i, myData)
            Next i
        End Sub


        Public Sub SetEP_CNT(ByVal index As Integer, ByVal EP As Single, ByVal CNT As Int16, Optional ByVal AfterData As Integer = 0)
            Dim myData As TFIndex = GetAt(index)
            ' When SigValid holds and AfterData is 0, the layer's old EP is passed to AddPicks
            ' before being overwritten; any nonzero AfterData skips that call.
            If SigValid And AfterData = 0 Then
                DataSet.ActiveBoardFile().PsgPck.AddPicks(myData.EP)
            End If
            myData.EP = EP
            myData.CNT = CNT
            SetAt(index, myData)
        End Sub

        Public Sub SetEP(ByVal index As Integer, ByVal EP As Single)
            Dim myData As TFIndex = GetAt(index)
            myData.EP = EP
            SetAt(index, myData)
        End Sub

        Public Sub SetSP(ByVal index As Integer, ByVal SP As Single)
            Dim myData As TFIndex = GetAt(index)
            myData.SP = SP
            SetAt(index, myData)
        End Sub

        Public Sub SetKASI(ByVal index As Integer, ByVal KASI As Byte)
            Dim myData As TFIndex = GetAt(index)
            myData.KASI = KASI
            SetAt(index, myData)
        End Sub

        ''' <summary>
        ''' Finds the first layer from 1 to 255 whose TF_IX entry has flg 1 and writes the bounds
        ''' into that layer of this table only. If no layer is flagged, nothing changes.
        ''' </summary>
        Public Sub SetMINMAX(ByVal myX_MIN As Single, ByVal myY_MIN As Single, ByVal myX_MAX As Single, ByVal myY_MAX As Single)
            Dim i As Integer

            For i = 1 To 255
                If TF_IX(i).flg = 1 Then

                    SetMINMAX(i, myX_MIN, myY_MIN, myX_MAX, myY_MAX)

                    Exit For
                End If

            Next i

        End Sub

        ''' <summary>
        ''' Same search; the rectangle's x1 and y1 become the minimum and x2 and y2 the maximum.
        ''' </summary>
        Public Sub SetMINMAX(ByVal Rect As PtP_Rect)
            Dim i As Integer

            For i = 1 To 255
                If TF_IX(i).flg = 1 Then

                    SetMINMAX(i, Rect.x1, Rect.y1, Rect.x2, Rect.y2)

                    Exit For
                End If

            Next i

        End Sub

        ''' <summary>
        ''' Unlike SetMINMAX, every flagged layer from 1 to 255 gets the same bounds.
        ''' </summary>
        Public Sub AllSetMINMAX(ByVal myX_MIN As Single, ByVal myY_MIN As Single, ByVal myX_MAX As Single, ByVal myY_MAX As Single)
            Dim i As Integer

            For i = 1 To 255
                If TF_IX(i).flg = 1 Then

                    SetMINMAX(i, myX_MIN, myY_MIN, myX_MAX, myY_MAX)

                End If

            Next i

        End Sub

        Public Sub SetMINMAX(ByVal layer As Integer, ByVal myX_MIN As Single, ByVal myY_MIN As Single, ByVal myX_MAX As Single, ByVal myY_MAX As Single)
            Dim myData As TFIndex = GetAt(layer)

            ' x1 and y1 hold the minimum corner, x2 and y2 the maximum.
            myData.x1 = myX_MIN
            myData.y1 = myY_MIN

            myData.x2 = myX_MAX
            myData.y2 = myY_MAX

            SetAt(layer, myData)
        End Sub

        Public Sub SetKGXY(ByVal layer As Integer, ByVal x As Double, ByVal y As Double)
            Dim myData As TFIndex = GetAt(layer)

            myData.KGX = x
            myData.KGY = y

            SetAt(layer, myData)
        End Sub

        Public Sub SetKGX(ByVal layer As Integer, ByVal x As Double)
            Dim myData As TFIndex = GetAt(layer)

            myData.KGX = x

            SetAt(layer, myData)
        End Sub

        Public Sub Setflg(ByVal layer As Integer, ByVal flg As Byte)
            Dim myData As TFIndex = GetAt(layer)

            myData.flg = flg

            SetAt(layer, myData)
        End Sub

        Public Sub SetL_COL(ByVal layer As Integer, ByVal L_COL As Integer)
            Dim myData As TFIndex = GetAt(layer)

            myData.L_COL = L_COL

            SetAt(layer, myData)
        End Sub

        Public Sub SetF_COL(ByVal layer As Integer, ByVal F_COL As Integer)
            Dim myData As TFIndex = GetAt(layer)

            myData.F_COL = F_COL

            SetAt(layer, myData)
        End Sub

        Public Sub SetL_ZOK(ByVal layer As Integer, ByVal L_ZOK As Short)
            Dim myData As TFIndex = GetAt(layer)

            myData.L_ZOK = L_ZOK

            SetAt(layer, myData)
        End Sub

        Public Sub Setch(ByVal layer As Integer, ByVal ch As Short)
            Dim myData As TFIndex = GetAt(layer)

            myData.ch = ch

            SetAt(layer, myData)
        End Sub

        Public Sub SetLNO(ByVal layer As Integer, ByVal LNO As Short)
            Dim myData As TFIndex = GetAt(layer)

            myData.LNO = LNO

            SetAt(layer, myData)
        End Sub

        Public Sub SetPNo(ByVal layer As Integer, ByVal PNo As Byte)
            Dim myData As TFIndex = GetAt(layer)

            myData.PNo = PNo

            SetAt(layer, myData)
        End Sub

        Public Sub SetPOJ(ByVal layer As Integer, ByVal POJ As Byte)
            Dim myData As TFIndex = GetAt(layer)

            myData.POJ = POJ

            SetAt(layer, myData)
        End Sub

        Public Overrides Function Clone() As Object
            ' Records go through Add, so each lands at its own LNO slot rather than its original
            ' index. The new table already has layer 1 enabled by its constructor before copying.
            Dim myData As New TfixCollection
            For i As Integer = 0 To _datas.Count() - 1
                myData.Add(_datas(i).Clone)
            Next

            Return myData
        End Function

        Public Overrides Sub SaveDatas()
            MyBase.SaveDatas()
        End Sub

        Public Overrides Sub BackDatas()
            MyBase.BackDatas()

            With DataSet.Instance().CommandManager
                ' After a restore, the layer index is queued for resending.
                .Add(New CppSendTfix)
            End With

        End Sub

    End Class


    ''' <summary>
    ''' Walks the slots after 0 whose flg is 1. The position starts on slot 0, so the first MoveNext
    ''' lands on the first enabled slot.
    ''' </summary>
    Public Class TfixEnumrator : Implements IEnumerator(Of TFIndex), IDisposable

        Private _datas As TfixCollection

        Private index As Integer = 0

        Public Sub New(ByVal datas As TfixCollection)
            _datas = datas
        End Sub

        Public ReadOnly Property Current() As TFIndex _
           Implements IEnumerator(Of TFIndex).Current
            Get
                Return _datas.GetAt(index)
            End Get
        End Property

        Private ReadOnly Property IEnumerator_Current() As Object _
            Implements System.Collections.IEnumerator.Current
            Get
                Return _datas.GetAt(index)
            End Get
        End Property

        Public Function MoveNext() As _
            Boolean Implements System.Collections.IEnumerator.MoveNext
            Dim myData As TFIndex

            ' Increments before testing and skips flags other than 1. With only slots 1 and 5
            ' enabled, calls give 1, then 5, then False.
            Do
                index += 1
                If index >= _datas.Count() Then Exit Do
                myData = _datas.GetAt(index)
            Loop While myData.flg <> 1

            Return index < _datas.Count()

        End Function

        Public Sub Reset() Implements System.Collections.IEnumerator.Reset
            ' Puts the position back on slot 0, which MoveNext itself never returns.
            index = 0
        End Sub

#Region "IDisposable Support"
        Private disposedValue As Boolean = False        ' 重複する呼び出しを検出するには

        ' IDisposable
        Protected Overridable Sub Dispose(ByVal disposing As Boolean)
            If Not Me.disposedValue Then
                If disposing Then
                End If
            End If
            Me.disposedValue = True
        End Sub

#Region " IDisposable Support "
        ' このコードは、破棄可能なパターンを正しく実装できるように Visual Basic によって追加されました。
        Public Sub Dispose() Implements IDisposable.Dispose
            ' このコードを変更しないでください。クリーンアップ コードを上の Dispose(ByVal disposing As Boolean) に記述します。
            Dispose(True)
            GC.SuppressFinalize(Me)
        End Sub
#End Region
#End Region

    End Class

    ''' <summary>
    ''' Wraps AptCollection so Sort, Add, Load, Clear, SetAt and FromArray each queue a CppSendApt
    ''' on the shared CommandManager after, or for Load before, the base work.
    ''' </summary>
    Public Class UniqueAptCollection : Inherits AptCollection
        Public Overrides Sub Sort()
            MyBase.Sort()

            With DataSet.Instance().CommandManager
                .Add(New CppSendApt)
            End With

        End Sub

        Public Overrides Sub Add(ByVal data As DCAPT)
            MyBase.Add(data)
            With DataSet.Instance().CommandManager
                .Add(New CppSendApt)
            End With

        End Sub

        Public Overrides Function Load(ByRef filename As String) As Boolean
            With DataSet.Instance().CommandManager
                ' Queued before the base load runs, so it is queued even when Load returns False.
                .Add(New CppSendApt)
            End With

            Return MyBase.Load(filename)
        End Function

        Public Overrides Sub Clear()
            MyBase.Clear()

            With DataSet.Instance().CommandManager
                .Add(New CppSendApt)
            End With

        End Sub

        Public Overrides Sub SetAt(ByVal index As Integer, ByVal data As DCAPT)
            MyBase.SetAt(index, data)

            With DataSet.Instance().CommandManager
                .Add(New CppSendApt)
            End With

        End Sub

        Public Overrides Sub FromArray(ByRef datas() As DCAPT)
            MyBase.FromArray(datas)

            With DataSet.Instance().CommandManager
                .Add(New CppSendApt)
            End With

        End Sub


        Public Overrides Function Clone() As Object
            Dim myDatas As New UniqueAptCollection
            ' Starts at 1, leaving slot 0 out, and each Add on the copy queues one more
            ' CppSendApt.
            For i As Integer = 1 To _datas.Count() - 1
                myDatas.Add(_datas(i).Clone)
            Next

            Return myDatas
        End Function
    End Class

    ''' <summary>
    ''' Same pattern for BfdtCollection: Add, SetAt, FromArray, Clear and Load queue a
    ''' CppSendBfdata.
    ''' </summary>
    Public Class UniqueBfdtCollection : Inherits BfdtCollection
        Public Overrides Sub FromArray(ByRef datas() As TFDATA)
            MyBase.FromArray(datas)
            With DataSet.Instance().CommandManager
                .Add(New CppSendBfdata)
            End With

        End Sub

        Public Overrides Sub Clear()
            MyBase.Clear()

            With DataSet.Instance().CommandManager
                .Add(New CppSendBfdata)
            End With

        End Sub

        Public Sub ClearPsg()
            Dim i As Integer

            ' Writes _datas directly, slot 0 included, so no send is queued; SetCmdAdd can queue
            ' one.
            For i = 0 To _datas.Count - 1
                _datas(i).psg = 0
            Next

        End Sub

        ''' <summary>
        ''' Gives setpsg to a run of records starting at srec, stopping at erec, at the first record
        ''' whose flg is 0, or right after a record with RID 1 or 4. For example, from 10 with
        ''' records 10 and 11 flagged and record 12 flagged with RID 4, records 10 to 12 get setpsg.
        ''' </summary>
        Public Sub SetPsg(ByVal srec As Integer, ByVal erec As Integer, ByVal setpsg As Short)
            ' An erec of -1 means no upper limit.
            If erec = -1 Then erec = Integer.MaxValue

            Do While srec < erec
                ' Continues only over records with a nonzero flg; a record with flg 0 ends the run
                ' without being changed.
                If _datas(srec).flg > 0 Or _datas(srec).RID > 0 Then
                    If _datas(srec).flg <> 0 Then
                        If _datas(srec).RID = 1 Or _datas(srec).RID = 4 Then
                            ' Pulling erec to the next index ends the run once this record is set.
                            erec = srec + 1
                        End If

                        _datas(srec).psg = setpsg
                        srec += 1
                    Else
                        Exit Do
                    End If
                Else
                    Exit Do
                End If
            Loop

        End Sub

        Public Overrides Sub Add(ByVal data As TFDATA)
            MyBase.Add(data)
            With DataSet.Instance().CommandManager
                .Add(New CppSendBfdata)
            End With

        End Sub

        Public Overrides Sub SetAt(ByVal index As Integer, ByVal data As TFDATA)
            MyBase.SetAt(index, data)
            With DataSet.Instance().CommandManager
                .Add(New CppSendBfdata)
            End With

        End Sub

        ''' <summary>
        ''' Queues a send without changing data, for direct writes such as ClearPsg and SetPsg.
        ''' </summary>
        Public Sub SetCmdAdd()
            With DataSet.Instance().CommandManager
                .Add(New CppSendBfdata)
            End With

        End Sub

        Public Overrides Function Load(ByRef filename As String) As Boolean

            ' Queued before the base load runs, so it is queued whatever Load returns.
            With DataSet.Instance().CommandManager
                .Add(New CppSendBfdata)
            End With

            Return MyBase.Load(filename)
        End Function

        Public Overrides Function Clone() As Object
            Dim myDatas As New UniqueBfdtCollection
            ' Starts at 1, leaving slot 0 out, and each Add on the copy queues one more
            ' CppSendBfdata.
            For i As Integer = 1 To _datas.Count() - 1
                myDatas.Add(_datas(i).Clone)
            Next

            Return myDatas
        End Function
    End Class

End Namespace
