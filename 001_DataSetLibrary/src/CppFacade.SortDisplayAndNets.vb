' Wraps sort, display and net routines so that each call first pushes data through the shared
' DataSet.Instance.CommandManager and only then invokes the routine. Each wrapper picks its own
' mix of sends: Execute runs named send commands such as CppSendTfix, CppSendApt or CppSendNets at
' once, Add registers new command objects, and ExecuteCppSend is called on the same manager. The
' wrappers read the shared manager and the active board and base files at call time, so a routine
' must not be moved ahead of its sends. Arguments the facade does not supply are passed as
' Nothing. Some wrappers convert structures into Declare types or one-element buffers around the
' call, and two of them copy the results back to the caller.
Partial Public Class CppFacade

    ''' <summary>
    ''' Runs the Tfix, TfdtAll and Tfdt sends in that order, then hands st and ed to COM_Direction
    ''' with Nothing as its first argument and returns the routine's result unchanged.
    ''' </summary>
    Public Function CppComDirection(ByVal st As Integer, ByVal ed As Integer) As Integer
        With DataSet.Instance.CommandManager

            .Execute(Command.CommandKey.CppSendTfix)
            .Execute(Command.CommandKey.CppSendTfdtAll)
            .Execute(Command.CommandKey.CppSendTfdt)

        End With
        Return COM_Direction(Nothing, st, ed)
    End Function

    ''' <summary>
    ''' Unlike CppComDirection, runs Tfdt before TfdtAll and adds a Bfdata send. Four Nothing
    ''' arguments go ahead of id, the RecTbl and the two point tables, and the COM_GETPNT result is
    ''' returned unchanged.
    ''' </summary>
    Public Function CppComGetPnt(ByVal id As Integer, ByVal cb As Common.RecTbl, ByVal p1 As Common.Structures_MODULE.Pntbl, ByVal p2 As Common.Structures_MODULE.Pntbl, ByVal pl As Integer) As Integer
        With DataSet.Instance.CommandManager

            .Execute(Command.CommandKey.CppSendTfix)
            .Execute(Command.CommandKey.CppSendTfdt)
            .Execute(Command.CommandKey.CppSendTfdtAll)
            .Execute(Command.CommandKey.CppSendBfdata)

        End With
        Return COM_GETPNT(Nothing, Nothing, Nothing, Nothing, id, cb, p1, p2, pl)
    End Function

    ''' <summary>
    ''' Uses the same four sends in the same order as CppComGetPnt. It differs only in giving
    ''' COM_GETPNT2 two point tables with separate counts pl and rl and a second RecTbl rp.
    ''' </summary>
    Public Function CppComGetPnt2(ByVal cb As Common.RecTbl, ByVal pt As Common.Structures_MODULE.Pntbl, ByVal rt As Common.Structures_MODULE.Pntbl, ByVal pl As Integer, ByVal rl As Integer, ByVal rp As Common.RecTbl) As Integer
        With DataSet.Instance.CommandManager

            .Execute(Command.CommandKey.CppSendTfix)
            .Execute(Command.CommandKey.CppSendTfdt)
            .Execute(Command.CommandKey.CppSendTfdtAll)
            .Execute(Command.CommandKey.CppSendBfdata)

        End With
        Return COM_GETPNT2(Nothing, Nothing, Nothing, Nothing, cb, pt, rt, pl, rl, rp)
    End Function

    Public Sub CppComSetDup(ByVal dutb() As Short, ByVal dupt() As Short, ByVal dupf() As Short)
        DataSet.Instance.CommandManager.ExecuteCppSend()
        ' Only element 0 of dutb, dupt and dupf is passed, so each array needs at least one
        ' element. An empty array throws IndexOutOfRangeException and a Nothing array throws
        ' NullReferenceException, both before COM_SETDUP runs.
        COM_SETDUP(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, dutb(0), dupt(0), dupf(0))
        ' GetWorkDataBase runs only after COM_SETDUP returns, and it takes its input from the
        ' active board file's Tfdt, Bfdt and Stack collections rather than from the three Short
        ' arrays.
        With DataSet.ActiveBoardFile
            GetWorkDataBase(.Tfdt.ToArray(0), .Bfdt.ToArray(0), .Stack.ToArray(0))
        End With
    End Sub

    ''' <summary>
    ''' Calls ExecuteCppSend first, then returns DRCSRF_CHK's result. rpc and npc are passed as
    ''' separate counts beside rp and np and are not checked against the array lengths here.
    ''' </summary>
    Public Function CppDRCSrfChk(ByVal rp() As Common.RecTbl, ByVal rpc As Integer, ByVal np() As Common.RecTbl, ByVal npc As Integer, ByVal lay As Short) As Integer
        DataSet.Instance.CommandManager.ExecuteCppSend()
        Return DRCSRF_CHK(rp, rpc, np, npc, lay)
    End Function

    ''' <summary>
    ''' The three CppAptSort overloads all end in COM_APTSORT. This one flattens an AptCollection
    ''' with ToArray, the next uses the active base file's Apt collection, and the third takes a
    ''' ready DCAPT array. None of them runs a send command first.
    ''' </summary>
    Public Function CppAptSort(ByVal datas As FilePackage.AptCollection, ByRef WD_TBL As Common.Structures_MODULE.Wdttbl) As Short
        Return COM_APTSORT(datas.ToArray, WD_TBL)
    End Function

    Public Function CppAptSort(ByRef WD_TBL As Common.Structures_MODULE.Wdttbl) As Short
        Return CppAptSort(DataSet.ActiveBaseFile.Apt, WD_TBL)
    End Function

    Public Function CppAptSort(ByVal datas() As Common.DCAPT_MODULE.DCAPT, ByRef WD_TBL As Common.Structures_MODULE.Wdttbl) As Short
        Return COM_APTSORT(datas, WD_TBL)
    End Function

    ''' <summary>
    ''' Reads the active base file's Apt collection, like the one-argument CppAptSort, but calls
    ''' COM_APTSORT2 and runs no send first.
    ''' </summary>
    Public Function CppComAptSort2(ByRef WD_TBL As Common.Structures_MODULE.Wdttbl) As Short
        Return COM_APTSORT2(DataSet.ActiveBaseFile.Apt.ToArray(), WD_TBL)
    End Function

    Public Sub CppComAptSort3()
        With DataSet.Instance.CommandManager
            .Execute(Command.CommandKey.CppSendApt)
        End With
        ' sordat starts as the default DCAPT value and is not read after COM_APTSORT3, and the
        ' routine's return value is dropped. The only send here is the Apt send just before it.
        Dim sordat As Common.DCAPT_MODULE.DCAPT = Nothing
        COM_APTSORT3(sordat)
    End Sub

    ''' <summary>
    ''' Uses the active base file's Apt array with no send first, and forwards id as declared ByRef
    ''' by this wrapper.
    ''' </summary>
    Public Function CppComAptSort4(ByRef id As Short) As Integer
        Return COM_APTSORT4(DataSet.ActiveBaseFile.Apt.ToArray(), id)
    End Function

    ''' <summary>
    ''' Both CppStackSort overloads pass the Apt collection as an array. This one also flattens a
    ''' StackCollection with ToArray, while the other passes an S_TBL array directly. In both,
    ''' st_tbl is ByRef and is forwarded to COM_STKSORT.
    ''' </summary>
    Public Function CppStackSort(ByVal aptDatas As FilePackage.AptCollection, ByRef stackDatas As FilePackage.StackCollection, ByRef st_tbl As Common.Structures_MODULE.Scdtbl) As Short
        Return COM_STKSORT(aptDatas.ToArray, stackDatas.ToArray, st_tbl)
    End Function

    Public Function CppStackSort(ByVal aptDatas As FilePackage.AptCollection, ByRef stackDatas() As Common.S_TBL_MODULE.S_TBL, ByRef st_tbl As Common.Structures_MODULE.Scdtbl) As Short
        Return COM_STKSORT(aptDatas.ToArray, stackDatas, st_tbl)
    End Function

    ''' <summary>
    ''' Relies only on ExecuteCppSend and passes Nothing for the seven table slots, supplying just
    ''' the two handles and wkDspAll.
    ''' </summary>
    Public Sub CppDispTfdata(ByVal mainhdc As IntPtr, ByVal hdc As IntPtr, ByRef wkDspAll As Common.DspAll)
        DataSet.Instance.CommandManager.ExecuteCppSend()
        DISP_TF_DT(mainhdc, hdc, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, wkDspAll)
    End Sub

    Public Sub CppDispTfdata(ByVal mainhdc As IntPtr, ByVal hdc As IntPtr, ByVal wkTFIndex() As Common.TFIndex, ByVal wkTFDATA() As Common.TFDATA_MODULE.TFDATA, ByVal wkBFIndex() As Common.BFIndex_MODULE.BFIndex, ByVal wkBTFDATA() As Common.TFDATA_MODULE.TFDATA, ByRef wkPUB() As Common.PUB)
        ' Apt, Stack and Layer are executed now. Tfix, TfdtAll and Bfdata are only added to the
        ' manager as new command objects, and this method does not execute them before DISP_TF_DT
        ' runs.
        With DataSet.Instance.CommandManager
            .Execute(Command.CommandKey.CppSendApt)
            .Execute(Command.CommandKey.CppSendStack)
            .Execute(Command.CommandKey.CppSendLayer)
            .Add(New Command.CppSendTfix)
            .Add(New Command.CppSendTfdtAll)
            .Add(New Command.CppSendBfdata)
        End With
        ' Here the tenth slot carries wkPUB, while the other overloads put wkDspAll there, so the
        ' argument type decides which DISP_TF_DT overload is called.
        DISP_TF_DT(mainhdc, hdc, wkTFIndex, wkTFDATA, wkBFIndex, wkBTFDATA, Nothing, Nothing, Nothing, wkPUB)
    End Sub
    ''' <summary>
    ''' Follows the previous overload's pattern but leaves out the Tfix command and supplies only
    ''' the two TFDATA arrays. The index arrays go as Nothing.
    ''' </summary>
    Public Sub CppDispTfdata(ByVal mainhdc As IntPtr, ByVal hdc As IntPtr, ByVal wkTFDATA() As Common.TFDATA_MODULE.TFDATA, ByVal wkBTFDATA() As Common.TFDATA_MODULE.TFDATA, ByRef wkDspAll As Common.DspAll)
        With DataSet.Instance.CommandManager
            .Execute(Command.CommandKey.CppSendApt)
            .Execute(Command.CommandKey.CppSendStack)
            .Execute(Command.CommandKey.CppSendLayer)
            .Add(New Command.CppSendTfdtAll)
            .Add(New Command.CppSendBfdata)
        End With
        DISP_TF_DT(mainhdc, hdc, Nothing, wkTFDATA, Nothing, wkBTFDATA, Nothing, Nothing, Nothing, wkDspAll)
    End Sub

    ''' <summary>
    ''' Mirrors the seven-array CppDispTfdata: three sends are executed, three command objects are
    ''' only added, and DISP_BLOCK receives the caller's arrays, RP_TBL and the X, Y values.
    ''' </summary>
    Public Sub CppDispBlock(ByVal mainhdc As IntPtr, ByVal hdc As IntPtr, ByVal wkTFIndex() As Common.TFIndex, ByVal wkTFDATA() As Common.TFDATA_MODULE.TFDATA, ByVal wkBFIndex() As Common.BFIndex_MODULE.BFIndex, ByVal wkBTFDATA() As Common.TFDATA_MODULE.TFDATA, ByVal wkPUB() As Common.PUB, ByVal RP_TBL() As Common.RP0_TBL_MODULE.RP0_TBL, ByVal X As Double, ByVal Y As Double)
        With DataSet.Instance.CommandManager
            .Execute(Command.CommandKey.CppSendApt)
            .Execute(Command.CommandKey.CppSendStack)
            .Execute(Command.CommandKey.CppSendLayer)
            .Add(New Command.CppSendTfix)
            .Add(New Command.CppSendTfdtAll)
            .Add(New Command.CppSendBfdata)
        End With
        DISP_BLOCK(mainhdc, hdc, wkTFIndex, wkTFDATA, wkBFIndex, wkBTFDATA, Nothing, Nothing, Nothing, wkPUB, RP_TBL, X, Y)
    End Sub

    ''' <summary>
    ''' Uses ExecuteCppSend instead of the named sends. It passes a DspData array and a RecTbl array
    ''' in the slots where the other overload passes wkPUB and RP_TBL.
    ''' </summary>
    Public Sub CppDispBlock(ByVal mainhdc As IntPtr, ByVal hdc As IntPtr, ByVal wkDspAll() As Common.DspData, ByVal rec() As Common.RecTbl, ByVal X As Double, ByVal Y As Double)
        DataSet.Instance.CommandManager.ExecuteCppSend()
        DISP_BLOCK(mainhdc, hdc, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, wkDspAll, rec, X, Y)
    End Sub

    ''' <summary>
    ''' Single-element counterpart of the array CppDispBlock: wkDspAll and rec are ByRef structures,
    ''' and DISP_BLOCK2 is called after ExecuteCppSend.
    ''' </summary>
    Public Sub CppDispBlock2(ByVal mainhdc As IntPtr, ByVal hdc As IntPtr, ByRef wkDspAll As Common.DspData, ByRef rec As Common.RecTbl, ByVal X As Double, ByVal Y As Double)
        DataSet.Instance.CommandManager.ExecuteCppSend()
        DISP_BLOCK2(mainhdc, hdc, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, wkDspAll, rec, X, Y)
    End Sub

    ''' <summary>
    ''' Executes five named sends, leaving out Tfdt and TfdtAll. Of the tables it supplies only
    ''' wkTFDATA, plus wkDspAll and the TRecTbl array.
    ''' </summary>
    Public Sub CppDispTemp(ByVal mainhdc As IntPtr, ByVal hdc As IntPtr, ByVal wkTFDATA() As Common.TFDATA_MODULE.TFDATA, ByRef wkDspAll As Common.DspData, ByVal rec() As Common.TRecTbl)
        With DataSet.Instance.CommandManager
            .Execute(Command.CommandKey.CppSendTfix)
            .Execute(Command.CommandKey.CppSendBfdata)
            .Execute(Command.CommandKey.CppSendApt)
            .Execute(Command.CommandKey.CppSendStack)
            .Execute(Command.CommandKey.CppSendLayer)
        End With
        DISP_TEMP(mainhdc, hdc, Nothing, wkTFDATA, Nothing, Nothing, Nothing, Nothing, Nothing, wkDspAll, rec)
    End Sub

    ''' <summary>
    ''' Calls ExecuteCppSend, then DISP_SCROLL with only the handles and wkPUB.
    ''' </summary>
    Public Sub CppDispScroll(ByVal mainhdc As IntPtr, ByVal hdc As IntPtr, ByVal wkPUB() As Common.PUB)
        DataSet.Instance.CommandManager.ExecuteCppSend()
        DISP_SCROLL(mainhdc, hdc, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, wkPUB)
    End Sub

    ''' <summary>
    ''' The two CppDispDummy overloads take either a RecTbl array or one ByRef RecTbl, plus the
    ''' count CNT. Both call ExecuteCppSend and pass seven Nothing arguments ahead of rec.
    ''' </summary>
    Public Sub CppDispDummy(ByVal rec() As Common.RecTbl, ByVal CNT As Integer)
        DataSet.Instance.CommandManager.ExecuteCppSend()
        DISP_DUMMY(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, rec, CNT)
    End Sub

    Public Sub CppDispDummy(ByRef rec As Common.RecTbl, ByVal CNT As Integer)
        DataSet.Instance.CommandManager.ExecuteCppSend()
        DISP_DUMMY(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, rec, CNT)
    End Sub

    ''' <summary>
    ''' Updates every net on the active board file first, then registers a fresh CppSendNets command
    ''' and executes that key, so the send runs right after it is registered. No Return statement is
    ''' reached, so the caller always receives 0.
    ''' </summary>
    Public Function CppNetMoveAll() As Integer
        DataSet.ActiveBoardFile.Nets.NetUpdateAll()
        With DataSet.Instance.CommandManager
            .Add(New Command.CppSendNets)
            .Execute(Command.CommandKey.CppSendNets)
        End With
    End Function

    Public Function CppNetMoveAll(ByRef wkNETS() As Common.NETPARA_MODULE.NETPARA) As Integer
        With DataSet.Instance.CommandManager
            .Execute(Command.CommandKey.CppSendNets)
        End With
        DataSet.Instance.CommandManager.ExecuteCppSend()
        ' Only wkNETS(0) is passed, so the array must hold at least one element. The nets send
        ' runs before ExecuteCppSend, and both run before NETMOV_ALL.
        Return NETMOV_ALL(wkNETS(0), Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
    End Function

    ''' <summary>
    ''' Skips the nets send and ExecuteCppSend and runs the Apt, Stack and Layer sends instead. The
    ''' caller's TFDATA arrays go in the third and fifth slots, and wkNETS again needs at least one
    ''' element.
    ''' </summary>
    Public Function CppNetMoveAll(ByVal wkNETS() As Common.NETPARA_MODULE.NETPARA, ByVal wkTFDATA() As Common.TFDATA_MODULE.TFDATA, ByVal wkBTFDATA() As Common.TFDATA_MODULE.TFDATA) As Integer
        With DataSet.Instance.CommandManager
            .Execute(Command.CommandKey.CppSendApt)
            .Execute(Command.CommandKey.CppSendStack)
            .Execute(Command.CommandKey.CppSendLayer)
        End With
        Return NETMOV_ALL(wkNETS(0), Nothing, wkTFDATA, Nothing, wkBTFDATA, Nothing, Nothing, Nothing)

    End Function

    ''' <summary>
    ''' CppNetPckAll, CppNetPckPart, CppNetPckPart2 and CppNetPchkOne share one order: execute the
    ''' nets send, call ExecuteCppSend, then call the routine and return its result. fg is declared
    ''' ByRef here and is forwarded with CX, CY and LNO.
    ''' </summary>
    Public Function CppNetPckAll(ByVal rec() As Common.RecTbl, ByVal CNT As Integer, ByRef fg As Byte, ByVal CX As Single, ByVal CY As Single, ByVal LNO As Short) As Integer
        With DataSet.Instance.CommandManager
            .Execute(Command.CommandKey.CppSendNets)
        End With
        DataSet.Instance.CommandManager.ExecuteCppSend()
        Return NETPCK_ALL(rec, CNT, fg, CX, CY, LNO, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
    End Function

    Public Function CppNetPckPart(ByVal rec() As Common.RecTbl, ByVal CNT As Integer) As Integer
        With DataSet.Instance.CommandManager
            .Execute(Command.CommandKey.CppSendNets)
        End With
        DataSet.Instance.CommandManager.ExecuteCppSend()
        Return NETPCK_PART(rec, CNT, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
    End Function

    ''' <summary>
    ''' Places tb and TH ahead of rec and CNT; otherwise it matches CppNetPckPart.
    ''' </summary>
    Public Function CppNetPckPart2(ByVal tb As Integer, ByVal TH As Double, ByVal rec() As Common.RecTbl, ByVal CNT As Integer) As Integer
        With DataSet.Instance.CommandManager
            .Execute(Command.CommandKey.CppSendNets)
        End With
        DataSet.Instance.CommandManager.ExecuteCppSend()
        Return NETPCK_PART2(tb, TH, rec, CNT, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
    End Function

    ''' <summary>
    ''' Unlike the neighbouring pick wrappers, skips the nets send and relies only on
    ''' ExecuteCppSend.
    ''' </summary>
    Public Function CppNetPckPart3(ByRef rec As Common.RecTbl) As Integer
        DataSet.Instance.CommandManager.ExecuteCppSend()
        Return NETPCK_PART3(rec, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
    End Function

    Public Function CppNetPchkOne(ByRef rec As Common.RecTbl) As Integer
        With DataSet.Instance.CommandManager
            .Execute(Command.CommandKey.CppSendNets)
        End With
        DataSet.Instance.CommandManager.ExecuteCppSend()
        Return NETPCK_ONE(rec, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
    End Function

    ''' <summary>
    ''' Executes the nets send but does not call ExecuteCppSend, then passes SIG with a single
    ''' Nothing.
    ''' </summary>
    Public Function CppNetPckSig(ByVal SIG() As Byte) As Integer
        With DataSet.Instance.CommandManager
            .Execute(Command.CommandKey.CppSendNets)
        End With
        Return NETPCK_SIG(SIG, Nothing)
    End Function

    ''' <summary>
    ''' Runs the Tfix, Bfdata and Layer sends, then calls the private NETSET_PIN below with Nothing
    ''' for the index, board data and P_TBL tables.
    ''' </summary>
    Public Function CppNetsetPin(ByVal SP As Integer, ByVal EP As Integer, ByRef pin() As Common.Trmtbl_MODULE.Trmtbl, ByVal PNo As Integer) As Integer
        With DataSet.Instance.CommandManager
            .Execute(Command.CommandKey.CppSendTfix)
            .Execute(Command.CommandKey.CppSendBfdata)
            .Execute(Command.CommandKey.CppSendLayer)
        End With
        Return NETSET_PIN(Nothing, Nothing, Nothing, SP, EP, pin, PNo)
    End Function

    Private Function NETSET_PIN(ByVal TF_IX() As Common.TFIndex, ByVal BTF_DT() As Common.TFDATA_MODULE.TFDATA, ByVal P_TBL() As Common.P_TBL_MODULE.P_TBL, ByVal SP As Integer, ByVal EP As Integer, ByRef pin() As Common.Trmtbl_MODULE.Trmtbl, ByVal PNo As Integer) As Integer

        Dim ret As Integer
        ' dec_pin gets the same element count as pin; for example, a pin of 4 elements gives an
        ' upper bound of 3, so indices 0 to 3. An empty pin gives an empty dec_pin, and dec_pin(0)
        ' then throws IndexOutOfRangeException.
        Dim dec_pin(pin.GetLength(0) - 1) As Common.Trmtbl_MODULE.Trmtbl_Declare
        Common.Declare_UTILITY.FromManagedData(pin, dec_pin)
        ' Resolves to a different NETSET_PIN overload that takes nine arguments with a
        ' Trmtbl_Declare in the sixth position. Only the first converted element is passed.
        ret = NETSET_PIN(TF_IX, BTF_DT, P_TBL, SP, EP, dec_pin(0), PNo, Nothing, Nothing)
        ' Copies dec_pin back into pin after the call, so changes made through the Declare array
        ' reach the caller's ByRef pin. Without this step pin would keep its values from before
        ' the call.
        Common.Declare_UTILITY.ToManagedData(dec_pin, pin)
        Return ret
    End Function

    ''' <summary>
    ''' Runs the same three sends as CppComDirection, in the same order, plus Bfdata. nt and ct are
    ''' forwarded with four Nothing tables.
    ''' </summary>
    Public Function CppNetsetNpt(ByVal nt() As Common.Npttbl_MODULE.Npttbl, ByVal ct As Integer) As Integer
        With DataSet.Instance.CommandManager
            .Execute(Command.CommandKey.CppSendTfix)
            .Execute(Command.CommandKey.CppSendTfdtAll)
            .Execute(Command.CommandKey.CppSendTfdt)
            .Execute(Command.CommandKey.CppSendBfdata)
        End With
        Return NETSET_NPT(nt, ct, Nothing, Nothing, Nothing, Nothing)
    End Function

    Public Function CppNetSetIni() As Integer
        With DataSet.Instance.CommandManager
            .Execute(Command.CommandKey.CppSendNets)
        End With
        DataSet.Instance.CommandManager.ExecuteCppSend()
        Return NETSET_INI(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
    End Function

    ''' <summary>
    ''' Adds and executes a fresh nets send as CppNetMoveAll does, then calls ExecuteCppSend. pnm is
    ''' marshaled as an LPStr and passed in the last slot.
    ''' </summary>
    Public Function CppNetSetIni2(<Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.LPStr)> ByVal pnm As String) As Integer
        With DataSet.Instance.CommandManager
            .Add(New Command.CppSendNets)
            .Execute(Command.CommandKey.CppSendNets)
        End With
        DataSet.Instance.CommandManager.ExecuteCppSend()
        Return NETSET_INI2(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, pnm)
    End Function

    ''' <summary>
    ''' Runs no named send, only ExecuteCppSend. dt is ByRef and is forwarded together with rec.
    ''' </summary>
    Public Function CppNetSetIst(ByRef dt As Common.TFDATA_MODULE.TFDATA, ByVal rec As Integer) As Integer
        DataSet.Instance.CommandManager.ExecuteCppSend()
        Return NETSET_IST(dt, rec, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
    End Function

    Public Function CppNetSetIst2(ByRef dt As Common.TFDATA_MODULE.TFDATA, ByVal rec As Integer, ByVal fg As Byte) As Integer
        DataSet.Instance.CommandManager.ExecuteCppSend()
        Dim ret As Integer
        Dim buf(0) As Common.TFDATA_MODULE.TFDATA
        ' dt is copied into a one-element buffer whose element goes to NETSET_IST2. The buffer is
        ' then copied back into dt, so the caller sees whatever buf(0) holds after the call.
        buf(0) = dt
        ret = NETSET_IST2(buf(0), rec, fg, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
        dt = buf(0)
        Return ret
    End Function

    ''' <summary>
    ''' Runs the nets send only, with no ExecuteCppSend, before NETVG_GET2 receives rbuf.
    ''' </summary>
    Public Function CppNetVgGet2(ByRef rbuf As Common.Structures_MODULE.VGTbl2) As Integer
        With DataSet.Instance.CommandManager
            .Execute(Command.CommandKey.CppSendNets)
        End With
        Return NETVG_GET2(Nothing, rbuf)
    End Function

    ''' <summary>
    ''' The nets send and ExecuteCppSend run before NETRAT_GET2. Here rc and rn are a single RecTbl
    ''' and a count, whereas CppNetRatGet takes a RecTbl array.
    ''' </summary>
    Public Function CppNetRatGet2(ByRef ncol As Common.Structures_MODULE.NColTbl, ByVal nNETC As Short, ByRef rbuf As Common.RatsNest_MODULE.RatsNest, ByVal fg As Short, ByVal tp As Short _
                                      , ByVal vg As Short, ByRef rc As Common.RecTbl, ByVal rn As Integer, <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.LPStr)> ByVal SG As String) As Integer
        With DataSet.Instance.CommandManager
            .Execute(Command.CommandKey.CppSendNets)
        End With
        DataSet.Instance.CommandManager.ExecuteCppSend()
        Return NETRAT_GET2(Nothing, ncol, nNETC, rbuf, fg, tp, vg, rc, rn, SG, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
    End Function

    ''' <summary>
    ''' Runs the nets send only. grnm and sgnm carry In and Out marshaling attributes, and SGno is
    ''' ByRef.
    ''' </summary>
    Public Function CppNetExtGrp(<Runtime.InteropServices.In(), Runtime.InteropServices.Out()> ByVal grnm() As Common.Structures_MODULE.SigNam, <Runtime.InteropServices.In(), Runtime.InteropServices.Out()> ByVal sgnm() As Common.Structures_MODULE.SigNam, ByRef SGno As Integer) As Integer
        With DataSet.Instance.CommandManager
            .Execute(Command.CommandKey.CppSendNets)
        End With
        Return NETEXT_GRP(Nothing, grnm, sgnm, SGno)
    End Function

    ''' <summary>
    ''' Registers and executes a fresh nets send as CppNetSetIni2 does, but does not call
    ''' ExecuteCppSend.
    ''' </summary>
    Public Function CppNetExtSig(<Runtime.InteropServices.In(), Runtime.InteropServices.Out()> ByVal sgnm() As Common.Structures_MODULE.SigNam, ByVal NETZ() As Common.NETZOKU_Module.NETZOKU, <Runtime.InteropServices.In(), Runtime.InteropServices.Out()> ByVal panm() As Common.Structures_MODULE.SigPair, ByRef pano As Integer) As Integer
        With DataSet.Instance.CommandManager
            .Add(New Command.CppSendNets)
            .Execute(Command.CommandKey.CppSendNets)
        End With
        Return NETEXT_SIG(Nothing, sgnm, NETZ, panm, pano)
    End Function

    ''' <summary>
    ''' This CppNetRatGet overload runs the nets send and ExecuteCppSend and passes Nothing for the
    ''' nets and table arrays. The next overload supplies wkNETS and the four TF and BF arrays
    ''' itself and runs only the Apt, Stack and Layer sends.
    ''' </summary>
    Public Function CppNetRatGet(ByVal ncol() As Common.Structures_MODULE.NColTbl, ByVal nNETC As Short, ByRef rbuf As Common.RatsNest_MODULE.RatsNest, ByVal fg As Short, ByVal tp As Short _
                                         , ByVal vg As Short, ByVal rc() As Common.RecTbl, <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.LPStr)> ByVal SG As String) As Integer
        With DataSet.Instance.CommandManager
            .Execute(Command.CommandKey.CppSendNets)
        End With
        DataSet.Instance.CommandManager.ExecuteCppSend()
        Return NETRAT_GET(Nothing, ncol, nNETC, rbuf, fg, tp, vg, rc, SG, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
    End Function

    Public Function CppNetRatGet(ByVal wkNETS() As Common.NETPARA_MODULE.NETPARA, ByVal ncol() As Common.Structures_MODULE.NColTbl, ByVal nNETC As Short, ByRef rbuf As Common.RatsNest_MODULE.RatsNest, ByVal fg As Short, ByVal tp As Short _
                                        , ByVal vg As Short, ByVal rc() As Common.RecTbl, <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.LPStr)> ByVal SG As String, ByVal wkTFIndex() As Common.TFIndex, ByVal wkTFDATA() As Common.TFDATA_MODULE.TFDATA, ByVal wkBFIndex() As Common.BFIndex_MODULE.BFIndex, ByVal wkBTFDATA() As Common.TFDATA_MODULE.TFDATA) As Integer
        With DataSet.Instance.CommandManager
            .Execute(Command.CommandKey.CppSendApt)
            .Execute(Command.CommandKey.CppSendStack)
            .Execute(Command.CommandKey.CppSendLayer)
        End With
        Return NETRAT_GET(wkNETS, ncol, nNETC, rbuf, fg, tp, vg, rc, SG, wkTFIndex, wkTFDATA, wkBFIndex, wkBTFDATA, Nothing, Nothing, Nothing)
    End Function

    Public Function CppNetRatNc() As Integer
        With DataSet.Instance.CommandManager
            .Execute(Command.CommandKey.CppSendNets)
        End With
        DataSet.Instance.CommandManager.ExecuteCppSend()
        Return NETRAT_NC(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
    End Function

    Public Function CppNetRatPswp(ByVal IHB() As Common.Structures_MODULE.IHBANK, ByVal CNT As Integer) As Integer
        ' IHB is converted into a same-length IHBANK_Declare array before any send runs. Nothing
        ' is copied back into IHB after NETRAT_PSWP, so this method leaves the caller's array as
        ' it was passed.
        Dim dIHB(IHB.GetLength(0) - 1) As Common.Structures_MODULE.IHBANK_Declare
        Common.Declare_UTILITY.FromManagedData(IHB, dIHB)
        With DataSet.Instance.CommandManager
            .Execute(Command.CommandKey.CppSendNets)
        End With
        DataSet.Instance.CommandManager.ExecuteCppSend()
        Return NETRAT_PSWP(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, dIHB, CNT)
    End Function

    ''' <summary>
    ''' Runs only the Bfdata send before NETSET_PRT.
    ''' </summary>
    Public Function CppNetsetPrt() As Integer
        With DataSet.Instance.CommandManager
            .Execute(Command.CommandKey.CppSendBfdata)
        End With
        Return NETSET_PRT(Nothing)
    End Function

End Class
