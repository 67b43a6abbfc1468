' Holds a table of NETPARA net records in which element 0 is a control record. Its X field carries
' the record count and its STYP field the version, so real records start at index 1. Load reads
' the file with the NET extension through the native Nclstd library: it gets the record count
' first, then fills the whole array in one call. Save writes the array back as binary. Lookups
' match records by their SIG, ref and TAN strings. The update routines read ref and TAN names from
' TFDATA items, transform the TAN item by the ref item's position and angle, and store X, Y, TSYU
' and flg = 1 in the matching record.
Imports System.IO
Imports System.Runtime.InteropServices
Imports Common.NETPARA_MODULE
Imports Common.TFDATA_MODULE
Imports Common.BFIndex_MODULE
Imports Common.Structures_MODULE
Imports Common

Namespace FilePackage
Public Class NetsCollection
    Inherits FileDataCollection(Of NETPARA)

    ' A table not loaded yet counts no records: its control record 0 stands.
    Public Sub New()
        ' Add writes to the last slot right after DoReDim is called with the old count, so DoReDim
        ' takes an upper bound; 0 here leaves exactly one element for the control record.
        ReDim_UTILITY.DoReDim(_datas, 0)
        _datas(0).InitializeControlData()
    End Sub

    ''' <summary>
    ''' Native entry point in Nclstd. LoadWork calls it once with the first element of an array
    ''' already sized from GetNetDatasCount, and afterwards treats that array as filled.
    ''' </summary>
    <System.Runtime.InteropServices.DllImport("Nclstd", EntryPoint:="GetAllNetDatas", ExactSpelling:=True, CharSet:=System.Runtime.InteropServices.CharSet.Ansi, SetLastError:=True)> _
    Public Shared Sub GetAllNetDatas( _
                                              <[In](), Out(), MarshalAs(UnmanagedType.Struct)> _
                                              ByRef wkNETDATA As NETPARA _
                                             )
    End Sub

    ''' <summary>
    ''' Setting the count only rewrites X of control record 0; it never resizes _datas, so the count
    ''' and the array length can differ.
    ''' </summary>
    Public Overrides Property DataCount() As Integer
        Set(ByVal Value As Integer)
            _datas(0).X = Value
        End Set
        Get
            Return CInt(_datas(0).X)
        End Get
    End Property

    Public Function GetDataMax() As Integer
        Return Me.DataCount
    End Function

    ''' <summary>
    ''' Version lives in STYP of control record 0; Load sets it to 7 after every read.
    ''' </summary>
    Public Overrides Property Version() As Byte
        Set(ByVal value As Byte)
            _datas(0).STYP = value
        End Set
        Get
            Return _datas(0).STYP
        End Get
    End Property

    ''' <summary>
    ''' Reads the NET file beside filename into myDatas. On any exception it shows the message and
    ''' returns False; otherwise it returns True, even when the file does not exist.
    ''' </summary>
    Public Function LoadWork(ByRef filename As String, ByRef myDatas() As NETPARA) As Boolean
        Try
            Dim wkFlnm As String = FileUtility.ChangeExtention(filename, "NET")
            ' Cutting the array to one element first gives the missing-file branch an element 0 to
            ' initialise.
            ReDim_UTILITY.DoReDim(myDatas, 0, False)

            Dim tmpFileInfo As FileInfo = New FileInfo(wkFlnm)
            If tmpFileInfo.Exists Then

                ' LapStart and LapStop bracket the native read; LapStop receives the label "Get_"
                ' followed by the file name as passed in.
                LapWatch_MODULE.LapStart()
                ' Element 0 of the result is then stamped as the control record, so the count
                ' includes it; a count of 5 gives indices 0 to 4, and a count of 0 gives an empty
                ' array and skips the native call.
                ReDim myDatas(Declare_Nclstd.GetNetDatasCount(wkFlnm) - 1)
                If 0 < myDatas.Length Then
                    GetAllNetDatas(myDatas(0))
                    myDatas(0).STYP = 7
                End If
                Dim msg As String = "Get_" & filename
                LapWatch_MODULE.LapStop(msg)
            Else
                ' With no file, the single element left by the earlier resize becomes an empty
                ' control record.
                myDatas(0).InitializeControlData()
            End If
            Return True
        Catch ex As Exception
            MsgBox(ex.Message)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' FromArray replaces the contents only when LoadWork succeeds, but Version is set to 7 in
    ''' either case, writing into whatever control record _datas holds at that moment.
    ''' </summary>
    Public Overrides Function Load(ByRef filename As String) As Boolean
        Try
            Dim myDatas(-1) As NETPARA
            Dim ret As Boolean = LoadWork(filename, myDatas)
            If ret Then FromArray(myDatas)
            Version = 7
            Return ret

        Catch ex As Exception
            MsgBox(ex.Message)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' The old file is deleted first, so an empty array leaves no NET file at all. Otherwise the
    ''' whole array, element 0 included, is written as binary.
    ''' </summary>
    Public Function SaveWork(ByRef filename As String, ByRef myDatas() As NETPARA) As Boolean
        Try
            Dim wkFlnm As String = FileUtility.ChangeExtention(filename, "NET")
            FileUtility.FileDelete(wkFlnm)
            If 0 < myDatas.Count Then
                FileUtility.BinaryPut(wkFlnm, myDatas)
            End If
            Return True
        Catch ex As Exception
            MsgBox(ex.Message)
            Return False
        End Try
    End Function

    Public Overrides Function Save(ByRef filename As String) As Boolean
        Return SaveWork(filename, ToArray)
    End Function

    ''' <summary>
    ''' Defers to NETPARA.CompareTo, so the order is whatever that structure defines.
    ''' </summary>
    Private Class NetsDataComparer
        Implements IComparer(Of NETPARA)
        Public Function Compare(ByVal x As Common.NETPARA_MODULE.NETPARA, ByVal y As Common.NETPARA_MODULE.NETPARA) As Integer Implements System.Collections.Generic.IComparer(Of Common.NETPARA_MODULE.NETPARA).Compare
            Return x.CompareTo(y)
        End Function
    End Class

    Public Overrides Sub Sort()
        Dim hikaku As IComparer(Of NETPARA) = New NetsDataComparer
        ' Sorting starts at index 1 so control record 0 stays in place. The constructor guarantees
        ' element 0 exists, so a table holding only its control record sorts an empty range.
        Array.Sort(_datas, 1, _datas.Count - 1, hikaku)
        ' The flag is set on control record 0, not on the records themselves.
        SetSFLG(0, 1)
    End Sub

    ''' <summary>
    ''' SetSFLG, Setref and SetRO each fetch the record at index with GetAt, change one field and
    ''' store it back with SetAt; index 0 addresses the control record.
    ''' </summary>
    Public Sub SetSFLG(ByVal index As Integer, ByVal SFLG As Byte)
        Dim tmpData As NETPARA
        tmpData = GetAt(index)
        tmpData.SFLG = SFLG
        SetAt(index, tmpData)
    End Sub

    Public Sub Setref(ByVal index As Integer, ByRef str As String)
        Dim tmpData As NETPARA
        tmpData = GetAt(index)
        tmpData.ref_String = str
        SetAt(index, tmpData)
    End Sub

    Public Sub SetRO(ByVal index As Integer, ByVal RepOut As Byte)
        Dim tmpData As NETPARA
        tmpData = GetAt(index)
        tmpData.RepOut = RepOut
        SetAt(index, tmpData)
    End Sub

    ''' <summary>
    ''' Only records 1 onward are copied, each through Add; the new collection keeps the control
    ''' record made by its own constructor.
    ''' </summary>
    Public Overrides Function Clone() As Object
        Dim NewData As New NetsCollection()
        Dim i As Integer
        For i = 1 To _datas.Count - 1
            NewData.Add(CType(_datas(i).Clone, NETPARA))
        Next i
        Return NewData
    End Function

    Public Overrides Sub SaveDatas()
        MyBase.SaveDatas()
    End Sub

    Public Overrides Sub BackDatas()
        MyBase.BackDatas()
        ' Every restore from the backup is followed by a CppSendNets command queued on the shared
        ' command manager.
        Dim item As Command.Command = New Command.CppSendNets
        DataSet.Instance.CommandManager.Add(item)
    End Sub
#Region "XY==>未使用 20090327"
    ''' <summary>
    ''' NETのSIG文字列を取得する
    ''' </summary>
    Public Function GetSig(ByVal X As Double, ByVal Y As Double) As String
        ' Returns the SIG of the first element whose X and Y both lie within 0.0001 of the point,
        ' or Nothing when none does.
        For Each NetsData As Common.NETPARA_MODULE.NETPARA In _datas
            If Math.Abs(NetsData.X - X) < 0.0001 And Math.Abs(NetsData.Y - Y) < 0.0001 Then
                Return NetsData.SIG_String
            End If
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Applies the same 0.0001 tolerance test to records 1 onward and returns the index of the
    ''' first match.
    ''' </summary>
    Public Function GetSigI(ByVal X As Double, ByVal Y As Double) As Integer
        For i As Integer = 1 To _datas.Count - 1
            If Math.Abs(_datas(i).X - X) < 0.0001 And Math.Abs(_datas(i).Y - Y) < 0.0001 Then
                Return i
            End If
        Next
    End Function
#End Region
    ''' <summary>
    ''' The ref name comes from Pt and the TAN name from Dt, both through GETFIELD_TFDT. The SIG of
    ''' the first element matching both names is returned, or "" when none matches.
    ''' </summary>
    Public Function GetSig(ByVal Pt As TFDATA, ByVal Dt As TFDATA) As String
        Dim refString As String
        Dim tanString As String
        Dim pub(0) As PUB1
        'ref文字列取得
        Call Declare_Nclstd.GETFIELD_TFDT(Pt, pub(0))
        refString = pub(0).c_String
        'tan文字列取得
        Call Declare_Nclstd.GETFIELD_TFDT(Dt, pub(0))
        tanString = pub(0).c_String
        ' When the first element of c is 0 the field holds no name, and Dt.R7 as text stands in;
        ' an unnamed item with R7 = 12 matches TAN "12".
        If pub(0).c(0) = 0 Then tanString = Dt.R7.ToString
        For Each NetsData As Common.NETPARA_MODULE.NETPARA In _datas
            If NetsData.ref_String <> refString Then Continue For
            If NetsData.TAN_String <> tanString Then Continue For
            Return NetsData.SIG_String
        Next
        Return ""
    End Function
    ''' <summary>
    ''' Uses the same ref/TAN matching as GetSig but returns the whole record, or a new default
    ''' NETPARA when nothing matches.
    ''' </summary>
    Public Function GetSigN(ByVal Pt As TFDATA, ByVal Dt As TFDATA) As NETPARA
        Dim refString As String
        Dim tanString As String
        Dim pub(0) As PUB1
        'ref文字列取得
        Call Declare_Nclstd.GETFIELD_TFDT(Pt, pub(0))
        refString = pub(0).c_String
        'tan文字列取得
        Call Declare_Nclstd.GETFIELD_TFDT(Dt, pub(0))
        tanString = pub(0).c_String
        If pub(0).c(0) = 0 Then tanString = Dt.R7.ToString
        For Each NetsData As Common.NETPARA_MODULE.NETPARA In _datas
            If NetsData.ref_String <> refString Then Continue For
            If NetsData.TAN_String <> tanString Then Continue For
            Return NetsData
        Next
        Return New NETPARA
    End Function

    ''' <summary>
    ''' Resumable search. It starts just after id, and on a match id holds that record's index;
    ''' reaching the end sets id to -1, and a call with id = -1 returns at once. With matches at 3
    ''' and 7: 0 → 3, 3 → 7, 7 → -1.
    ''' </summary>
    Public Sub GetSigN(ByVal PtRef As String, ByVal TanRef As String, Optional ByRef id As Integer = 0)
        If id = -1 Then Exit Sub
        While id < _datas.Count - 1
            id += 1
            If _datas(id).ref_String <> PtRef Then Continue While
            If _datas(id).TAN_String <> TanRef Then Continue While
            Exit Sub
        End While
        id = -1
    End Sub
    ''' <summary>
    ''' Takes TF_DT(rc.bsr) as the ref item and BTF_DT(rc.psr) as the TAN item. It returns False as
    ''' soon as either name differs, using the same R7 fallback for an unnamed TAN item. On a match,
    ''' Wtfdt receives FD2 after TransformData.
    ''' </summary>
    Public Function CheckNtR(ByVal RName As String, ByVal TName As String, ByVal rc As RecTbl, ByRef Wtfdt As TFDATA) As Boolean
        Dim FD1 As TFDATA = TF_DT(rc.bsr)   'RTF
        Dim FD2 As TFDATA = BTF_DT(rc.psr)  'TTF|BTF
        Dim refName As String
        Dim D1Name As String
        Dim D2Name As String
        Dim cdat As DataFld
        Dim pub(0) As PUB1
        refName = RName
        'ref文字列取得
        Call Declare_Nclstd.GETFIELD_TFDT(FD1, pub(0))
        D1Name = pub(0).c_String
        If refName <> D1Name Then Return False
        'tan文字列取得
        Call Declare_Nclstd.GETFIELD_TFDT(FD2, pub(0))
        D2Name = pub(0).c_String
        If pub(0).c(0) = 0 Then D2Name = FD2.R7.ToString
        If TName <> D2Name Then Return False
        '===========================================================
        'NETPARAにデータ設定
        '===========================================================
        cdat.Initialize()
        Call Declare_Nclstd.GETFIELD_TFDT(FD1, cdat)         'ref
        ' The ref item's rno(0) and rno(1) give the offset. rno(2) is passed both as the angle and
        ' through Math.Cos and Math.Sin, so it is taken as radians.
        Call Declare_Nclstd.TransformData(FD2, cdat.rno(0), cdat.rno(1), CSng(cdat.rno(2)), Math.Cos(cdat.rno(2)), Math.Sin(cdat.rno(2)), 1.0F)
        Wtfdt = FD2
        Return True
    End Function

    ''' <summary>
    ''' Clears flg, then asks the active board file's PsgPck for the RecTbl entries of this record's
    ''' SIG and uses the first entry CheckNtR accepts. A negative index, no entries or no accepted
    ''' entry leaves flg at 0.
    ''' </summary>
    Public Sub NetUpdate(ByVal index As Integer)
        If index < 0 Then Exit Sub
        Dim sig As String
        Dim ref As String
        Dim tan As String
        Dim data As TFDATA
        sig = _datas(index).SIG_String
        ref = _datas(index).ref_String
        tan = _datas(index).TAN_String
        _datas(index).flg = 0
        Dim r() As RecTbl
        r = DataSet.ActiveBoardFile.PsgPck.GetPRctb(sig)
        If r Is Nothing Then Exit Sub
        For Each rc As RecTbl In r
            If CheckNtR(ref, tan, rc, data) Then
                _datas(index).flg = 1
                _datas(index).X = data.R0
                _datas(index).Y = data.R1
                ' TSYU is 0 for TAN items of typ 13 and L otherwise. CByte raises
                ' OverflowException when L falls outside 0 to 255.
                If data.typ = 13 Then
                    _datas(index).TSYU = 0
                Else
                    _datas(index).TSYU = CByte(data.L)
                End If
                Exit Sub
            End If
        Next
    End Sub
    ''' <summary>
    ''' Covers records 1 through the count in control record 0, which must not exceed the array's
    ''' last index.
    ''' </summary>
    Public Sub ResetAllFlg()
        For i As Integer = 1 To Me.DataCount
            _datas(i).flg = 0
        Next
    End Sub

    Public Sub NetUpdateAll()
        DataSet.Instance.CppFacade.CppNetMoveAll(_datas)
    End Sub


    ''' <summary>
    ''' Clears every flg, then for TF_IX entries 270 and 271 (Num 0 and 1) walks TF_DT from SP to
    ''' EP. Each entry of typ 17 with flg 1 supplies a ref name, and its R7 picks a BF_IX entry
    ''' whose SP(Num)..EP(Num) range lists BTF_DT items. Those items supply TAN names. Each matching
    ''' record receives the transformed item's position.
    ''' </summary>
    Public Sub _NetUpdateAll()
        ResetAllFlg()
        Dim pub(0) As PUB1
        Dim TF_Index As TFIndex
        For Side As Integer = 270 To 271
            TF_Index = TF_IX(Side)
            If TF_Index.flg = 1 Then
                Dim Num As Integer = Side - 270
                For n As Integer = CInt(TF_Index.SP) To CInt(TF_Index.EP)
                    Dim tfdat As TFDATA = TF_DT(n)
                    ' An entry is kept only when typ is 17 and flg is 1.
                    If tfdat.typ <> 17 Or tfdat.flg <> 1 Then Continue For
                    'tfdat => ToP, DRC
                    Dim Cos As Double = Math.Cos(tfdat.R2)
                    ' Cosine and sine are computed once per ref entry and reused for all of its
                    ' TAN items.
                    Dim Sin As Double = Math.Sin(tfdat.R2)
                    Call Declare_Nclstd.GETFIELD_TFDT(tfdat, pub(0))
                    Dim refName As String = pub(0).c_String
                    Dim bfix As BFIndex = BF_IX(CInt(tfdat.R7))
                    For m As Integer = CInt(bfix.SP(Num)) To CInt(bfix.EP(Num))
                        'Bfdat => TanDrc
                        'tanNo 0=>NA
                        Dim bfdat As TFDATA = BTF_DT(m)
                        Dim tanName As String = ""
                        Select Case bfdat.typ
                            Case 2
                                ' A typ 2 item is skipped when Check_DRCLayer is true for TF_IX at
                                ' its L. Any typ other than 2 or 13 keeps tanName "" and is
                                ' skipped below.
                                If Check_DRCLayer(TF_IX(bfdat.L)) Then Continue For
                                Call Declare_Nclstd.GETFIELD_TFDT(bfdat, pub(0))
                                tanName = pub(0).c_String
                                If pub(0).c(0) = 0 Then tanName = bfdat.R7.ToString
                            Case 13
                                Call Declare_Nclstd.GETFIELD_TFDT(bfdat, pub(0))
                                tanName = pub(0).c_String
                                If pub(0).c(0) = 0 Then tanName = bfdat.R7.ToString
                        End Select
                        ' In VB, "" = Nothing is True, so both unnamed items and the name "-1" are
                        ' dropped here.
                        If tanName = Nothing Or tanName = "-1" Then Continue For
                        ' netId restarts at 0 for each item, so only the first record matching the
                        ' ref/TAN pair is updated.
                        Dim netId As Integer = 0
                        GetSigN(refName, tanName, netId)
                        If netId = -1 Then Continue For
                        Call Declare_Nclstd.TransformData(bfdat, tfdat.R0, tfdat.R1, CSng(tfdat.R2), Cos, Sin, 1.0F)
                        If bfdat.typ = 13 Then
                            _datas(netId).X = bfdat.R0
                            _datas(netId).Y = bfdat.R1
                            _datas(netId).TSYU = 0
                        Else
                            _datas(netId).X = bfdat.R0
                            _datas(netId).Y = bfdat.R1
                            _datas(netId).TSYU = CByte(bfdat.L)
                        End If
                        _datas(netId).flg = 1
                    Next
                Next
            End If
        Next
    End Sub


    ''' <summary>
    ''' Finds the first record whose ref and TAN match the names read from Pt and Dt. It then
    ''' transforms Dt by Pt's rno position and angle and stores Dt's R0, R1 and TSYU with flg = 1.
    ''' When no record matches, nothing changes.
    ''' </summary>
    Public Sub SetSig(ByVal Pt As TFDATA, ByVal Dt As TFDATA)
        Dim cdat As DataFld
        Dim refString As String
        Dim tanString As String
        Dim pub(0) As PUB1
        cdat.Initialize()
        'ref文字列取得
        Call Declare_Nclstd.GETFIELD_TFDT(Pt, pub(0))
        refString = pub(0).c_String
        'tan文字列取得
        Call Declare_Nclstd.GETFIELD_TFDT(Dt, pub(0))
        tanString = pub(0).c_String
        If pub(0).c(0) = 0 Then tanString = Dt.R7.ToString
        For i As Integer = 1 To _datas.Count - 1
            If _datas(i).ref_String <> refString Then Continue For
            If _datas(i).TAN_String <> tanString Then Continue For
            'NETPARAにデータ設定
            '-----------------------------------------------
            Call Declare_Nclstd.GETFIELD_TFDT(Pt, cdat)       'ref
            Call Declare_Nclstd.TransformData(Dt, cdat.rno(0), cdat.rno(1), CSng(cdat.rno(2)), Math.Cos(cdat.rno(2)), Math.Sin(cdat.rno(2)), 1.0F)
            _datas(i).flg = 1
            _datas(i).X = Dt.R0
            _datas(i).Y = Dt.R1
            If Dt.typ = 13 Then
                _datas(i).TSYU = 0
            Else
                _datas(i).TSYU = CByte(Dt.L)
            End If
            '-----------------------------------------------
            Exit Sub
        Next i
    End Sub

    ''' <summary>
    ''' Compares exactly bytes 0 to 31. A shorter array raises IndexOutOfRangeException, and bytes
    ''' past 31 are ignored.
    ''' </summary>
    Private Function EqualByte(ByVal a() As Byte, ByVal b() As Byte) As Boolean
        For i As Integer = 0 To 31
            If a(i) <> b(i) Then
                Return False
            End If
        Next
        Return True
    End Function

    Public Function SearchSRT(ByVal item As NETPARA) As Boolean
        ' The lengths come from item alone. Each loop compares indices 0 through that length
        ' inclusive, which is length + 1 bytes, and a mismatch jumps to nextCount to try the next
        ' record.
        Dim sigLength As Integer = item.SIG_GetLength
        Dim refLength As Integer = item.ref_GetLength
        Dim tanLength As Integer = item.TAN_GetLength

        ' Covers records 1 through the count held in X of control record 0.
        For i As Integer = 1 To _datas(0).X

            For j As Integer = 0 To sigLength
                If item.SIG(j) <> _datas(i).SIG(j) Then
                    GoTo nextCount
                End If
            Next
            For j As Integer = 0 To refLength
                If item.ref(j) <> _datas(i).ref(j) Then
                    GoTo nextCount
                End If
            Next
            For j As Integer = 0 To tanLength
                If item.TAN(j) <> _datas(i).TAN(j) Then
                    GoTo nextCount
                End If
            Next
            Return True
nextCount:
        Next

        Return False
    End Function

    ''' <summary>
    ''' Returns True at the first record, from 1 through the stored count, whose SIG, ref and TAN
    ''' strings all equal the arguments.
    ''' </summary>
    Public Function SearchSRT(ByVal sig As String, ByVal ref As String, ByVal tan As String) As Boolean
        For i As Integer = 1 To _datas(0).X
            If sig <> _datas(i).SIG_String Then Continue For
            If ref <> _datas(i).ref_String Then Continue For
            If tan <> _datas(i).TAN_String Then Continue For
            Return True
        Next
        Return False
    End Function

End Class
End Namespace
