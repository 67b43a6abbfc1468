Imports Common.PsgInf_Module
Imports DataSetLibrary.Command

Namespace FilePackage
''' <summary>
''' A signal's number (psg) is its index in _SigNameList, and index 0 holds a fixed string so that 0
''' can mean no signal. _SignalList maps the same names to their PicksSignal data, so the two must
''' stay in step.
''' </summary>
<Serializable()> Public Class UniquePicksCollection
    Private _SignalList As IDictionary(Of String, PicksSignal)
    Private _SigNameList As List(Of String)
    Sub New()

        Me._SignalList = New Dictionary(Of String, PicksSignal)
        Me._SigNameList = New List(Of String)
        Me._SignalList.Clear()
        Me._SigNameList.Clear()
        ' Reserves index 0 so that the first real signal gets psg 1.
        Me._SigNameList.Add("46dtfy;g-a@e9onerjmmgbipbipbipnkvs")
    End Sub
    Public Function Save(ByRef filename As String) As Boolean
        Dim bf As System.Runtime.Serialization.Formatters.Binary.BinaryFormatter
        Dim fs As System.IO.FileStream
        Dim cFileName As String
        ' The name goes through ChangeExtention with BRC, and Load does the same, so both methods
        ' use the same path.
        cFileName = Common.FileUtility.ChangeExtention(filename, "BRC")
        fs = New System.IO.FileStream(cFileName, System.IO.FileMode.Create)

        'BinaryFormatterを作成
        bf = New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter

        Try
            'シリアル化し、ファイルに書き込む
            bf.Serialize(fs, _SigNameList)
            bf.Serialize(fs, _SignalList)
            fs.Close()
            Save = True
        Catch e As System.Runtime.Serialization.SerializationException
            Console.WriteLine("Failed to serialize. Reason: " & e.Message)
            ' The exception is logged and rethrown so callers see the failure, and the Finally
            ' block closes the stream either way.
            Throw
        Finally
            fs.Close()
        End Try

    End Function

    Public Function Load(ByRef filename As String) As Boolean
        Dim cFileName As String
        cFileName = Common.FileUtility.ChangeExtention(filename, "BRC")

        ' A missing or empty file leaves the current lists as they are and returns False.
        If Not Common.FileUtility.GetFileExists(cFileName) OrElse
           Common.FileUtility.GetFileSize(cFileName, -1) = 0 Then
            Exit Function
        End If

        Dim bf As System.Runtime.Serialization.Formatters.Binary.BinaryFormatter
        Dim fs As System.IO.FileStream
        fs = New System.IO.FileStream(cFileName, System.IO.FileMode.Open)

        ' Deserialization goes through Common.SideFileBinder; the name list is assigned before the
        ' dictionary is read, so each field is replaced as soon as its own read succeeds.
        Try
            'BinaryFormatterを作成
            bf = New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter With {.Binder = New Common.SideFileBinder()}
            '逆シリアル化して読み込む
            Me._SigNameList = DirectCast(bf.Deserialize(fs), List(Of String))
            Me._SignalList = DirectCast(bf.Deserialize(fs), Dictionary(Of String, PicksSignal))
            Load = True
        Catch e As System.Runtime.Serialization.SerializationException
            Console.WriteLine("Failed to deserialize. Reason: " & e.Message)
            Throw
        Finally
            fs.Close()
        End Try


    End Function
    ''' <summary>
    ''' Collects picks for the parts of record rc.bsr and returns False unless its TF_DT has typ 17.
    ''' Each part between SP and EP of the BF_IX entry is moved by the record's rno offset and
    ''' rotation and looked up in Nets, and the C++ side is asked for picks at its position.
    ''' </summary>
    Public Function SetPartNet(ByVal rc As Common.RecTbl,
                               ByVal Nets As NetsCollection) As Boolean
        Dim MyPcks As Common.RP0_TBL_MODULE.RP0_TBL()
        Dim SN As String
        Dim WKDT As Common.TFDATA_MODULE.TFDATA
        Dim PartDT As Common.TFDATA_MODULE.TFDATA
        Dim PUB1(0) As Common.Structures_MODULE.PUB1
        Dim PDTINDX As Integer
        Dim PNET As Common.NETPARA_MODULE.NETPARA
        Dim FL As Common.Structures_MODULE.DataFld
        Dim BFX As Common.BFIndex_MODULE.BFIndex
        WKDT = BoadFileModule.TF_DT(rc.bsr)
        If WKDT.typ <> 17 Then Return False
        Common.Declare_Nclstd.GETFIELD_TFDT(WKDT, PUB1(0))
        SN = PUB1(0).c_String
        BFX = BoadFileModule.BF_IX(WKDT.R7)
        Dim FA As Integer
        Dim psr As Integer
        PDTINDX = 270 - WKDT.L
        ReDim MyPcks(-1)
        FL = New Common.Structures_MODULE.DataFld
        FL.Initialize()
        For psr = BFX.SP(PDTINDX) To BFX.EP(PDTINDX)
            PartDT = BoadFileModule.BTF_DT(psr)
            Common.Declare_Nclstd.GETFIELD_TFDT(PartDT, PUB1(0))
            PNET = Nets.GetSigN(WKDT, PartDT)
            If PNET.SIG_String = "" Then Continue For
            Common.Declare_Nclstd.GETFIELD_TFDT(WKDT, FL)
            Common.Declare_Nclstd.TransformData(PartDT, FL.rno(0), FL.rno(1), FL.rno(2), Math.Cos(FL.rno(2)), Math.Sin(FL.rno(2)), 1.0F)
            ' CppDrcPckAll returns the pick count, so FA is the last index; a count of 0 gives -1
            ' and nothing is fetched for this part.
            FA = DataSet.Instance().CppFacade.CppDrcPckAll(PNET.TSYU, 1, PartDT.R0, PartDT.R1) - 1
            If FA >= 0 Then
                Common.ReDim_UTILITY.DoReDim(MyPcks, FA, False)
                FA = Common.Declare_Nclstd.DRCPCK_GET(MyPcks)
                ' A signal seen for the first time is added to both the dictionary and the name
                ' list, which gives it the next psg number.
                If _SignalList.ContainsKey(PNET.SIG_String) = False Then
                    Dim Pcs As PicksSignal
                    Pcs = New PicksSignal
                    Pcs.Initialize(PNET.SIG_String)
                    _SignalList.Add(PNET.SIG_String, Pcs)
                    _SigNameList.Add(PNET.SIG_String)
                End If

                For Each UPc In MyPcks
                    ' Only picks whose p(1) is the record being processed are kept for the signal.
                    If UPc.p(1) = rc.bsr Then
                        _SignalList(PNET.SIG_String).Add(UPc.toRecTbl)
                    End If
                Next
            End If
        Next
        Return True
    End Function
    ''' <summary>
    ''' Rebuilds all signals from Nets: both collections are cleared and index 0 is reserved again,
    ''' so psg numbers are reassigned in the order signal names first appear in Nets._datas.
    ''' </summary>
    Public Function SetByNets(ByVal Nets As NetsCollection) As Boolean
        Dim MyPcks As Common.RP0_TBL_MODULE.RP0_TBL()
        Dim WKDT As Common.TFDATA_MODULE.TFDATA
        Dim YT As Integer
        Dim mytb As Common.RP0_TBL_MODULE.RP0_TBL

        ReDim MyPcks(-1)
        _SignalList.Clear()
        Me._SigNameList.Clear()
        Me._SigNameList.Add("46dtfy;g-a@e9onerjmmgbipbipbipnkvs")

        Dim NC As Common.NETPARA_MODULE.NETPARA
        Dim NA As Integer
        Dim nd As Integer
        For Each NC In Nets._datas
            NA = NA + 1
            If NC.SIG_String = "" Then Continue For
            ' For a signal already met, its part records (fid 1) are searched for one that matches
            ' TAN_String by R7 or field text and whose owning record's field text matches
            ' ref_String; a match jumps to TorowS and skips the pick query for this net.
            If _SignalList.ContainsKey(NC.SIG_String) = True Then
                With _SignalList(NC.SIG_String)
                    For Each RecP As Common.RecTbl In .PDATA
                        If RecP.fid = 1 Then
                            WKDT = BoadFileModule.BTF_DT(RecP.psr)
                            Dim PUB1(0) As Common.Structures_MODULE.PUB1
                            Common.Declare_Nclstd.GETFIELD_TFDT(WKDT, PUB1(0))
                            If NC.TAN_String = WKDT.R7.ToString _
                            Or NC.TAN_String = PUB1(0).c_String Then
                                WKDT = BoadFileModule.TF_DT(RecP.bsr)
                                Common.Declare_Nclstd.GETFIELD_TFDT(WKDT, PUB1(0))
                                If NC.ref_String = PUB1(0).c_String Then
                                    GoTo TorowS
                                End If
                            End If
                        End If
                    Next
                End With
            Else
                Dim Pcs As New PicksSignal
                Pcs.Initialize(NC.SIG_String)
                _SignalList.Add(NC.SIG_String, Pcs)
                _SigNameList.Add(NC.SIG_String)
            End If
            ' Picks are queried at the net's X, Y when no match was found above or the signal is
            ' new; all returned picks go to that signal, so a signal can gather picks from several
            ' nets.
            YT = DataSet.Instance().CppFacade.CppDrcPckAll(NC.TSYU, 1, NC.X, NC.Y)
            nd = YT - 1
            ' A count of 0 gives nd = -1, and the net adds no picks.
            If nd < 0 Then Continue For
            Common.ReDim_UTILITY.DoReDim(MyPcks, nd, False)
            YT = Common.Declare_Nclstd.DRCPCK_GET(MyPcks)
            For Each mytb In MyPcks
                With _SignalList(NC.SIG_String)
                    .Add(mytb.toRecTbl)
                End With
            Next
TorowS:
        Next
        ' Pointers are cleared, then each signal's BDATA is passed to SigPtr with its list index,
        ' which is the number GetPsg returns for that name.
        DataSet.ActiveBoardFile.ClrPtr()
        For i As Integer = 1 To Me._SigNameList.Count - 1
            With _SignalList(_SigNameList(i))
                DataSet.ActiveBoardFile.SigPtr(.BDATA, i)
            End With
        Next
        ' The sends are then run by key in this order: Tfix, TfdtAll, Tfdt, Bfdata.
        With DataSet.Instance().CommandManager
            .Add(New CppSendTfix)
            .Add(New CppSendTfdtAll)
            .Add(New CppSendBfdata)
        End With
        DataSet.Instance().CommandManager.Execute(CommandKey.CppSendTfix)
        DataSet.Instance().CommandManager.Execute(CommandKey.CppSendTfdtAll)
        DataSet.Instance().CommandManager.Execute(CommandKey.CppSendTfdt)
        DataSet.Instance().CommandManager.Execute(CommandKey.CppSendBfdata)
        Return True
    End Function

    Public Function GetPsg(ByVal sgnl As String) As Short
        Dim psg As Short = 0
        ' IndexOf gives -1 for an unknown name, and that becomes 0, the no-signal value; a name at
        ' list index 3 returns 3.
        psg = CShort(_SigNameList.IndexOf(sgnl))
        If psg = -1 Then psg = 0
        Return psg
    End Function
    Public Sub DeletePsgRec(ByVal psg As Short, ByVal srec As Integer)
        ' psg 0 means no signal, so there is nothing to remove.
        If psg = 0 Then Exit Sub
        Dim sgnl As String = Me._SigNameList(psg)
        Me._SignalList(sgnl).RemoveSRec(srec)
    End Sub
    Public Sub DeletePrtRec(ByVal srec As Integer)
        ' The loop starts at 1 to skip the reserved entry and removes srec from every signal's P
        ' records.
        For i As Integer = 1 To _SigNameList.Count - 1
            Me._SignalList(Me._SigNameList(i)).RemovePRec(srec)
        Next
    End Sub
    Public Function ShowDialog(ByVal ConList() As Short) As Short
        Dim frmSsg As New frmSelectSig
        Dim SgL As New List(Of String)
        Dim sl As New List(Of String)
        ' Names whose psg is in ConList go to the first list and all others to the second; when
        ' ConList is Nothing, every name goes to the second.
        For i As Short = 1 To Me._SigNameList.Count - 1
            If Not ConList Is Nothing AndAlso ConList.Contains(i) = True Then
                SgL.Add(Me._SigNameList(i))
            Else
                sl.Add(Me._SigNameList(i))
            End If
        Next
        frmSsg.Initialize(SgL, sl)
        frmSsg.ShowDialog()
        ' The chosen name is turned back into its psg; a result not in the list gives 0, which
        ' AddPsgRec in this class ignores.
        ShowDialog = GetPsg(frmSsg.Result)
        frmSsg.Dispose()
    End Function
    ''' <summary>
    ''' Assigns record srec to a signal based on the records the C++ side reports as picked. With
    ''' none, the user picks from all signals; with one distinct signal, that signal is used
    ''' directly. With several, a short warning lists them and the user then chooses among only
    ''' those.
    ''' </summary>
    Public Sub AddPicks(ByVal srec As Integer)
        Dim Rctbl As Common.RecTbl
        Dim PickLen As Integer
        Dim PickData() As Common.RecTbl
        Dim psgList As List(Of Short)
        Dim psg As Short
        Dim WT As Common.TFDATA_MODULE.TFDATA
        Rctbl = New Common.RecTbl
        Rctbl.Initialize()
        Rctbl.bsr = srec
        PickLen = DataSet.Instance().CppFacade.CppPickPckRec(Rctbl)
        ' A negative count ends here with no assignment.
        If PickLen < 0 Then Exit Sub
        If PickLen = 0 Then
            DataSet.ActiveBoardFile.PsgPck.AddPsgRec(Me.ShowDialog(Nothing), srec)
            Exit Sub
        End If
        ReDim PickData(PickLen - 1)
        DataSet.Instance().CppFacade.CppPickGetRec(PickData)
        psgList = New List(Of Short)
        For Each rc As Common.RecTbl In PickData
            ' Records that resolve to psg 0 are ignored and each signal is counted once, so
            ' psgList holds distinct nonzero numbers.
            psg = GetPsg(rc, WT)
            If psg <> 0 AndAlso psgList.Contains(psg) = False Then
                psgList.Add(psg)
            End If
        Next
        If psgList.Count = 0 Then Exit Sub
        If psgList.Count = 1 Then
            DataSet.ActiveBoardFile.PsgPck.AddPsgRec(psgList(0), srec)
            Exit Sub
        End If
        Dim st As String = ""
        For Each i As Integer In psgList
            st = st & GetSName(i) & vbNewLine
        Next
        MsgBox("現在の入力で以下の信号でショート" & vbNewLine & st)
        DataSet.ActiveBoardFile.PsgPck.AddPsgRec(ShowDialog(psgList.ToArray), srec)

    End Sub
    ''' <summary>
    ''' Adds srec as a new record of signal psg and stores psg on the Tfdt record; psg must be a
    ''' valid list index above 0.
    ''' </summary>
    Public Sub AddPsgRec(ByVal psg As Short, ByVal srec As Integer)
        If psg = 0 Then Exit Sub
        Dim Rctbl As Common.RecTbl
        Rctbl = New Common.RecTbl
        Rctbl.Initialize()
        Rctbl.bsr = srec
        Dim sg As String = _SigNameList(psg)
        _SignalList(sg).Add(Rctbl)
        DataSet.ActiveBoardFile.Tfdt.SetPsg(srec, -1, psg)
    End Sub

    ''' <summary>
    ''' An unknown name raises KeyNotFoundException from the dictionary.
    ''' </summary>
    Public Function GetPRctb(ByVal SN As String) As Common.RecTbl()
        Return _SignalList(SN).PDATA
    End Function
    ''' <summary>
    ''' The Integer overloads map a psg to its name first, so an index outside the list raises
    ''' ArgumentOutOfRangeException.
    ''' </summary>
    Public Function GetPRctb(ByVal SN As Integer) As Common.RecTbl()
        Return GetPRctb(_SigNameList(SN))
    End Function
    Public Function GetRctb(ByVal SN As String) As Common.RecTbl()
        Return _SignalList(SN).DATAS.ToArray
    End Function
    Public Function GetRctb(ByVal SN As Integer) As Common.RecTbl()
        Return GetRctb(_SigNameList(SN))
    End Function
    Public Function GetSName(ByVal Ptr As Integer) As String
        Return _SigNameList(Ptr)
    End Function
    ''' <summary>
    ''' Returns True only for 1 through Count - 1, so it rejects the reserved index 0 as well as
    ''' out-of-range values.
    ''' </summary>
    Public Function SafeListIndex(ByVal index As Integer) As Boolean
        If index <= 0 Then Return False
        If index >= Me._SigNameList.Count Then Return False
        Return True
    End Function

    Public Function GetPart(ByVal SIG As String, _
                            ByVal PName As String, _
                            ByVal TName As String) As Boolean
        Dim WPickSig As Common.PsgInf_Module.PicksSignal
        Dim wtf As Common.TFDATA_MODULE.TFDATA
        Dim wbf As Common.TFDATA_MODULE.TFDATA
        Dim pb() As Common.Structures_MODULE.PUB1 = New Common.Structures_MODULE.PUB1(0) {}
        ' A missing signal name raises KeyNotFoundException; only records whose owner field text
        ' equals PName reach the BTF_DT read.
        WPickSig = Me._SignalList(SIG)
        For Each Rc As Common.RecTbl In WPickSig.PDATA
            wtf = BoadFileModule.TF_DT(Rc.bsr)
            Common.Declare_Nclstd.GETFIELD_TFDT(wtf, pb(0))
            If PName <> pb(0).c_String Then Continue For
            wbf = BoadFileModule.BTF_DT(Rc.psr)
            Common.Declare_Nclstd.GETFIELD_TFDT(wbf, pb(0))
        Next
    End Function
    ''' <summary>
    ''' Resolves the signal number of a picked record. When cid is 1, data comes through the child
    ''' calls keyed by the R7 of TF_DT(csr); otherwise it comes straight from TF_DT or BTF_DT. With
    ''' fid 0 the psg stored on the record is returned; otherwise WKDT gets the part data and the
    ''' number comes from the name GetSN finds.
    ''' </summary>
    Public Function GetPsg(ByVal rc As Common.RecTbl, ByRef WKDT As Common.TFDATA_MODULE.TFDATA) As Integer
        Dim Sgnl As String
        Dim WorkDT As Common.TFDATA_MODULE.TFDATA
        If rc.cid = 1 Then
            If rc.fid = 0 Then
                WKDT = DataSet.Instance.CppFacade.CppGetChildTFDt( _
                            BoadFileModule.TF_DT(rc.csr).R7, _
                            rc.bsr)
                Return WKDT.psg
            Else
                WorkDT = DataSet.Instance.CppFacade.CppGetChildTFDt( _
                                    BoadFileModule.TF_DT(rc.csr).R7, _
                                    rc.bsr)
                WKDT = DataSet.Instance.CppFacade.CppGetChildPTDt( _
                                    BoadFileModule.TF_DT(rc.csr).R7, _
                                    rc.psr)
            End If
        Else
            If rc.fid = 0 Then
                WKDT = BoadFileModule.TF_DT(rc.bsr)
                Return WKDT.psg
            Else
                WorkDT = BoadFileModule.TF_DT(rc.bsr)
                WKDT = BoadFileModule.BTF_DT(rc.psr)
            End If
        End If
        Sgnl = GetSN(rc)
        Return GetPsg(Sgnl)

    End Function
    Public Function GetSN(ByVal rc As Common.RecTbl) As String
        ' For part records (fid 1), each signal is asked SearchPart and the first in dictionary
        ' enumeration order wins; no match gives an empty name.
        If rc.fid = 1 Then
            GetSN = ""
            For Each sg As PicksSignal In Me._SignalList.Values
                If sg.SearchPart(rc) Then
                    GetSN = sg.SIG
                    Exit Function
                End If
            Next
            Exit Function
        End If
        Dim psgname As Integer = BoadFileModule.TF_DT(rc.bsr).psg
        ' IIf evaluates both branches, so GetSName(psgname) runs even when psgname is 0; index 0
        ' exists from construction, and 0 still yields an empty name.
        Return IIf(psgname = 0, "", GetSName(psgname)).ToString()

    End Function

    Public Function GetNetsName(ByVal Index As Integer) As String
        Return _SigNameList(Index)
    End Function
    Public Function GetNetsIndex(ByVal SN As String) As Integer
        ' Unlike GetPsg, an unknown name gives -1 here rather than 0.
        GetNetsIndex = _SigNameList.IndexOf(SN)
    End Function
End Class
End Namespace
