' Wraps native net-update, pickup, DRC-pickup, DRC-map and DRC special-geometry routines as
' CppFacade methods. Most methods first have the DataSet's CommandManager push pending data to the
' native side, either through ExecuteCppSend or by running chosen command keys (nets, aperture,
' stack, layer, Tfix, TfdtAll). They then call the native routine, fill its unused leading slots
' with Nothing (default values for value types, null for references) and return its result. A few
' methods run no send: they size arrays from the active board or base file, let the native routine
' fill them through their first element, then reload the collections with FromArray. The send must
' come before the native call so that the native routine works on current data.
Option Strict Off
Option Explicit On
Imports System.Runtime.InteropServices.Marshal
Imports System.Runtime.InteropServices
Imports DataSetLibrary.CppUtils

Partial Public Class CppFacade

#Region "[CppNET.c]"
#Region "    回路機能(CppNET.c) 2012/02/17"
    ''' <summary>
    ''' Runs the CppSendNets command first and then the general pending sends, so NETUPD_CON sees
    ''' current net data. sr and er are forwarded unchanged, and every other native slot stays
    ''' Nothing.
    ''' </summary>
    Public Function CppNetUpdCon(ByVal sr As Integer, ByVal er As Integer) As Integer
        With DataSet.Instance.CommandManager
            .Execute(Command.CommandKey.CppSendNets)
            .ExecuteCppSend()
            Return NETUPD_CON(Nothing, sr, er, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
        End With
    End Function

    ''' <summary>
    ''' Uses the same two-step send as CppNetUpdCon, then calls NETUPD_ALL with every slot Nothing,
    ''' so the native routine works only on data that has already been sent.
    ''' </summary>
    Public Function CppNetUpdAll() As Integer
        With DataSet.Instance.CommandManager
            .Execute(Command.CommandKey.CppSendNets)
            .ExecuteCppSend()
            Return NETUPD_ALL(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
        End With
    End Function

    ''' <summary>
    ''' Only CppSendNets runs here, not ExecuteCppSend. The managed pin table is copied into a
    ''' same-length array in the _Declare layout and handed to NETCHK_NET through its first element.
    ''' It is then copied back so that native changes reach the caller's ByRef array. pin must hold
    ''' at least one element: for an empty array pin2 has length 0 and pin2(0) throws
    ''' IndexOutOfRangeException.
    ''' </summary>
    Public Function CppNetChkNet(ByRef pin() As Common.PinChgtbl2_MODULE.PinChgtbl2, ByVal ct As Integer) As Integer
        With DataSet.Instance.CommandManager
            .Execute(Command.CommandKey.CppSendNets)
            ' The upper bound is the length minus one, so a pin of length 4 gives pin2 indices
            ' 0..3, matching pin element for element.
            Dim pin2(pin.GetLength(0) - 1) As Common.PinChgtbl2_MODULE.PinChgtbl2_Declare
            Common.Declare_UTILITY.FromManagedData(pin, pin2)
            Dim ret As Integer = NETCHK_NET(pin2(0), ct, Nothing)
            ' The copy back must follow the native call; without it pin would keep the values it
            ' had before the check.
            Common.Declare_UTILITY.ToManagedData(pin2, pin)
            Return ret
        End With
    End Function

    ''' <summary>
    ''' Sends nets but not the general pending data. SIG is ByRef, so whatever NETCHR_MAX3 writes to
    ''' it comes back to the caller.
    ''' </summary>
    Public Sub CppNetChrMax3(ByRef SIG As Short)
        With DataSet.Instance.CommandManager
            .Execute(Command.CommandKey.CppSendNets)
            NETCHR_MAX3(Nothing, SIG)
        End With
    End Sub
#End Region
#End Region

#Region "[Pickup.c]"
#Region "    Pick Up機能(Pickup.c) 2013/04/03"
    ''' <summary>
    ''' PICK_INI receives only Nothing placeholders, so the data it uses comes solely from the
    ''' ExecuteCppSend before it.
    ''' </summary>
    Public Function CppPickInitialize() As Integer
        DataSet.Instance.CommandManager.ExecuteCppSend()
        Return PICK_INI(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
    End Function
    ''' <summary>
    ''' Two overloads take the part reference as raw bytes or as a String. Both forward it unchanged
    ''' as the last native argument after seven Nothing placeholders.
    ''' </summary>
    Public Function CppPickPart(ByVal ref() As Byte) As Integer
        DataSet.Instance.CommandManager.ExecuteCppSend()
        PICK_PART(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, ref)
    End Function
    Public Function CppPickPart(<MarshalAs(UnmanagedType.LPStr)> ByVal ref As String) As Integer
        DataSet.Instance.CommandManager.ExecuteCppSend()
        PICK_PART(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, ref)
    End Function

    ''' <summary>
    ''' The two CppPickPck overloads take either a PIC0_P or a PckData record by reference. They
    ''' pass it in the same slot, followed by a literal 0 as the final argument.
    ''' </summary>
    Public Function CppPickPck(ByRef PIC_P As Common.Structures_MODULE.PIC0_P) As Integer
        DataSet.Instance.CommandManager.ExecuteCppSend()
        Return PICK_PCK(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, PIC_P, 0)
    End Function
    Public Function CppPickPck(ByRef wkDspAll As Common.Structures_MODULE.PckData) As Integer
        DataSet.Instance.CommandManager.ExecuteCppSend()
        Return PICK_PCK(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, wkDspAll, 0)
    End Function
    Public Function CppPickPckRec(ByVal rc As Common.RecTbl) As Integer
        DataSet.Instance.CommandManager.ExecuteCppSend()
        Return PICK_PCKREC(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, rc)
    End Function
    ''' <summary>
    ''' No send runs before DRCPCK_GETREC. rc is passed through its first element, so it must be a
    ''' non-null array with at least one entry.
    ''' </summary>
    Public Sub CppPickGetRec(ByRef rc() As Common.RecTbl)
        DRCPCK_GETREC(rc(0))
    End Sub

    ''' <summary>
    ''' VecCnt and vec are forwarded together after PIC_P; the wrapper does not check VecCnt against
    ''' vec's length.
    ''' </summary>
    Public Function CppPickPck2(ByRef PIC_P As Common.Structures_MODULE.PIC0_P, ByVal VecCnt As Integer, ByVal vec() As Common.Structures_MODULE.VecTblN) As Integer
        DataSet.Instance.CommandManager.ExecuteCppSend()
        Return PICK_PCK2(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, PIC_P, VecCnt, vec)
    End Function
    ''' <summary>
    ''' The three CppPickData overloads send the same OP and pn to PICK_DATA with an RP0_TBL array,
    ''' a single RP0_TBL by reference, or a single RecTbl by reference. Unlike most wrappers here,
    ''' OP fills the first native slot instead of a Nothing placeholder.
    ''' </summary>
    Public Function CppPickData(ByVal OP As Byte, ByVal pn As Integer, ByVal RP_TBL() As Common.RP0_TBL_MODULE.RP0_TBL) As Integer
        DataSet.Instance.CommandManager.ExecuteCppSend()
        Return PICK_DATA(OP, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, pn, RP_TBL)
    End Function
    Public Function CppPickData(ByVal OP As Byte, ByVal pn As Integer, ByRef RP_TBL As Common.RP0_TBL_MODULE.RP0_TBL) As Integer
        DataSet.Instance.CommandManager.ExecuteCppSend()
        Return PICK_DATA(OP, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, pn, RP_TBL)
    End Function
    Public Function CppPickData(ByVal OP As Byte, ByVal pn As Integer, ByRef RP_TBL As Common.RecTbl) As Integer
        DataSet.Instance.CommandManager.ExecuteCppSend()
        Return PICK_DATA(OP, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, pn, RP_TBL)
    End Function
    ''' <summary>
    ''' PRM is converted into the CCHKPARA_Declare layout before the call, and only that converted
    ''' copy goes to the native routine.
    ''' </summary>
    Public Function CppPickCChr(ByRef PRM As Common.CCHKMAX_MODULE.CCHKPARA) As Integer
        DataSet.Instance.CommandManager.ExecuteCppSend()
        Dim prm2 As Common.CCHKMAX_MODULE.CCHKPARA_Declare
        ' Resetting prm2 first means any field that FromManagedData does not set holds its default
        ' value instead of being unassigned.
        prm2 = Nothing
        prm2.FromManagedData(PRM)
        Return PICK_CCHR(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, prm2)
    End Function
    ''' <summary>
    ''' cx and cy go in by value. BX and BY are ByRef, so values written by PICK_BPT come back to
    ''' the caller.
    ''' </summary>
    Public Function CppPickBpt(ByVal rc() As Common.RP0_TBL_MODULE.RP0_TBL, ByVal cx As Double, ByVal cy As Double, ByRef BX As Double, ByRef BY As Double) As Integer
        DataSet.Instance.CommandManager.ExecuteCppSend()
        Return PICK_BPT(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, rc, cx, cy, BX, BY)
    End Function
    ''' <summary>
    ''' rec and CNT are forwarded together without a length check, followed by the X and Y
    ''' coordinates.
    ''' </summary>
    Public Function CppPickBranch(ByVal rec() As Common.RP0_TBL_MODULE.RP0_TBL, ByVal CNT As Integer, ByVal X As Double, ByVal Y As Double) As Integer
        DataSet.Instance.CommandManager.ExecuteCppSend()
        Return PICK_Branch(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, rec, CNT, X, Y)
    End Function

    ''' <summary>
    ''' Here rctb and ct fill the first native slots with the Nothing placeholders after them, the
    ''' reverse of most pickup wrappers. Both are ByRef, so native updates return to the caller.
    ''' </summary>
    Public Function CppDrcPckBlk(ByRef rctb As Common.RecTbl, ByRef ct As Integer) As Integer
        DataSet.Instance.CommandManager.ExecuteCppSend()
        Return DRCPCK_BLK(rctb, ct, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
    End Function
    ''' <summary>
    ''' sgid, X and Y are inputs; lst and hst are ByRef and carry back whatever DRCPCK_VER writes.
    ''' </summary>
    Public Function CppDrcPckVer(ByVal sgid As Short, ByVal X As Single, ByVal Y As Single, ByRef lst As Short, ByRef hst As Short) As Integer
        DataSet.Instance.CommandManager.ExecuteCppSend()
        Return DRCPCK_VER(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, sgid, X, Y, lst, hst)
    End Function
    ''' <summary>
    ''' dt is passed through its first element, so it must contain at least one entry. ct is
    ''' forwarded alongside dt without checking it against dt's length.
    ''' </summary>
    Public Sub CppDrcPckRepart(ByRef rc As Common.RP0_TBL_MODULE.RP0_TBL, ByVal ly As Integer, ByRef dt() As Common.PatDptbl_MODULE.PatDptbl, ByVal ct As Integer, ByVal stack_cd As Short)
        DataSet.Instance.CommandManager.ExecuteCppSend()
        DRCPCK_REPART(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, rc, ly, dt(0), ct, stack_cd)
    End Sub
    ''' <summary>
    ''' cp and SG are ByRef; cp takes the first native slot and SG comes after the placeholders,
    ''' together with mx.
    ''' </summary>
    Public Function CppDrcPckOne(ByRef cp As Common.Structures_MODULE.ConTbl, ByRef SG As Common.RecTbl, ByVal mx As Integer) As Integer
        DataSet.Instance.CommandManager.ExecuteCppSend()
        Return DRCPCK_ONE(cp, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, SG, mx)
    End Function
    ''' <summary>
    ''' CppDrcPckLon and CppDrcPckLay share one shape: Play in the first slot, seven Nothing
    ''' placeholders, then the X and Y coordinates.
    ''' </summary>
    Public Function CppDrcPckLon(ByVal Play As Short, ByVal X As Single, ByVal Y As Single) As Integer
        DataSet.Instance.CommandManager.ExecuteCppSend()
        Return DRCPCK_LON(Play, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, X, Y)
    End Function
    Public Function CppDrcPckLay(ByVal Play As Short, ByVal X As Single, ByVal Y As Single) As Integer
        DataSet.Instance.CommandManager.ExecuteCppSend()
        Return DRCPCK_LAY(Play, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, X, Y)
    End Function
    ''' <summary>
    ''' rcnt is ByRef, so the native routine can report a count back. msk and hcProcess are passed
    ''' at the end of the argument list.
    ''' </summary>
    Public Function CppDrcPckAllPin(ByVal wkPIN() As Common.PinTbl_MODULE.PinTbl, ByVal CNT As Integer, ByRef rcnt As Integer, ByVal msk As Integer, ByVal hcProcess As Integer) As Integer
        DataSet.Instance.CommandManager.ExecuteCppSend()
        Return DRCPCK_ALLPIN(wkPIN, CNT, rcnt, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, msk, hcProcess)
    End Function
    ''' <summary>
    ''' wkRec with ct and wkPIN with CNT are forwarded as two array/count pairs ahead of the
    ''' placeholders, with msk last.
    ''' </summary>
    Public Function CppDrcPckAllPin2(ByVal wkRec() As Common.RecTbl, ByVal ct As Integer, ByVal wkPIN() As Common.PinTbl_MODULE.PinTbl, ByVal CNT As Integer, ByVal msk As Integer) As Integer
        DataSet.Instance.CommandManager.ExecuteCppSend()
        Return DRCPCK_ALLPIN2(wkRec, ct, wkPIN, CNT, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, msk)
    End Function
    ''' <summary>
    ''' DRCPCK_EXTRACT receives only placeholders; it depends entirely on the data pushed by
    ''' ExecuteCppSend.
    ''' </summary>
    Public Function CppDrcPickExtract() As Integer
        DataSet.Instance.CommandManager.ExecuteCppSend()
        Return DRCPCK_EXTRACT(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
    End Function
    ''' <summary>
    ''' CppDrcPckPin2 and CppDrcPckPin3 are identical except that Pin2 forwards pr as a trailing
    ''' argument. X, Y, id, ly, cd, NO and rc are all ByRef, so each can come back changed.
    ''' </summary>
    Public Function CppDrcPckPin2(ByVal Play As Short, ByRef X As Double, ByRef Y As Double, ByRef id As Integer, ByRef ly As Short, ByRef cd As Short, ByRef NO As Single, ByRef rc As Common.RecTbl, ByVal pr As Short) As Integer
        DataSet.Instance.CommandManager.ExecuteCppSend()
        Return DRCPCK_PIN2(Play, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, X, Y, id, ly, cd, NO, rc, pr)
    End Function
    Public Function CppDrcPckPin3(ByVal Play As Short, ByRef X As Double, ByRef Y As Double, ByRef id As Integer, ByRef ly As Short, ByRef cd As Short, ByRef NO As Single, ByRef rc As Common.RecTbl) As Integer
        DataSet.Instance.CommandManager.ExecuteCppSend()
        Return DRCPCK_PIN3(Play, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, X, Y, id, ly, cd, NO, rc)
    End Function
    ''' <summary>
    ''' cntb is ByRef, while the counts CNT and pcnt travel next to their data without checks. fg
    ''' and msk are forwarded last.
    ''' </summary>
    Public Function CppDrcPckLay2(ByVal Play As Short, ByVal X As Single, ByVal Y As Single, ByRef cntb As Common.Structures_MODULE.ConTbl, ByVal CNT As Integer, ByVal wkPIN() As Common.PinTbl_MODULE.PinTbl, ByVal pcnt As Integer, ByVal fg As Integer, ByVal msk As Integer) As Integer
        DataSet.Instance.CommandManager.ExecuteCppSend()
        Return DRCPCK_LAY2(Play, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, X, Y, cntb, CNT, wkPIN, pcnt, fg, msk)
    End Function
    ''' <summary>
    ''' The four coordinates go to DRCPCK_MAP unchanged after the placeholders.
    ''' </summary>
    Public Function CppDrcPckMap(ByVal XL As Single, ByVal yl As Single, ByVal xh As Single, ByVal yh As Single) As Integer
        DataSet.Instance.CommandManager.ExecuteCppSend()
        Return DRCPCK_MAP(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, XL, yl, xh, yh)
    End Function
    ''' <summary>
    ''' LLay and vis take the first two native slots, ahead of the placeholders and the X and Y
    ''' coordinates.
    ''' </summary>
    Public Function CppDrcPckAll(ByVal LLay As Short, ByVal vis As Byte, ByVal X As Single, ByVal Y As Single) As Integer
        DataSet.Instance.CommandManager.ExecuteCppSend()
        Return DRCPCK_ALL(LLay, vis, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, X, Y)
    End Function
    Public Function CppDrcPckAllFlt(ByVal et As Common.RecTbl, ByVal ce As Integer) As Integer
        DataSet.Instance.CommandManager.ExecuteCppSend()
        Return DRCPCK_ALLFLT(et, ce, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
    End Function
    ''' <summary>
    ''' The native result is held in ret so that a new CppSendTfdtAll command can be added to the
    ''' manager before returning. The command is only added here, not executed.
    ''' </summary>
    Public Function CppDrcPckTemp(ByVal TF_DT() As Common.TFDATA_MODULE.TFDATA, ByVal CNT As Integer, ByRef rec As Common.TRecTbl, ByVal mcnt As Integer, ByRef erec As Common.RecTbl, ByVal tp As Integer) As Integer
        DataSet.Instance.CommandManager.ExecuteCppSend()
        Dim ret As Integer = DRCPCK_TEMP(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, TF_DT, CNT, rec, mcnt, erec, tp)
        DataSet.Instance.CommandManager.Add(New Command.CppSendTfdtAll())
        Return ret
    End Function

    ''' <summary>
    ''' Two overloads accept the record as a RecTbl or an RP0_TBL by reference and pass it in the
    ''' same final slot of DRCPCK_PART.
    ''' </summary>
    Public Function CppDrcPckPart(ByRef rc As Common.RecTbl) As Integer
        DataSet.Instance.CommandManager.ExecuteCppSend()
        Return DRCPCK_PART(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, rc)
    End Function
    Public Function CppDrcPckPart(ByRef rc As Common.RP0_TBL_MODULE.RP0_TBL) As Integer
        DataSet.Instance.CommandManager.ExecuteCppSend()
        Return DRCPCK_PART(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, rc)
    End Function

    ''' <summary>
    ''' hdc is forwarded as the first native argument. The caller supplies the device context and
    ''' must keep it valid for the duration of the call.
    ''' </summary>
    Public Function CppDrcDspTemp(ByVal hdc As IntPtr, ByRef wkDspAll As Common.Structures_MODULE.DspDrc, ByVal TF_DT2() As Common.TFDATA_MODULE.TFDATA, ByVal CNT As Integer, ByVal rec() As Common.TRecTbl, ByVal tp As Integer) As Integer
        DataSet.Instance.CommandManager.ExecuteCppSend()
        Return DRCDSP_TEMP(hdc, wkDspAll, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, TF_DT2, CNT, rec, tp)
    End Function
#End Region
#End Region

#Region "[DRC_MAP.c] "
#Region "   DRC MAP機能(DRC_MAP.c) 2012/02/29"
    ''' <summary>
    ''' This overload relies on the general send alone and leaves the TF and BF slots as Nothing.
    ''' gap and DCD are three-dimensional arrays forwarded after DRCM.
    ''' </summary>
    Public Function CppDrcMapAll(ByRef DRCM As Common.Structures_MODULE.DCR_MP, ByVal gap(,,) As Single, ByVal DCD(,,) As Short) As Integer
        DataSet.Instance.CommandManager.ExecuteCppSend()
        Return DRCMAP_ALL(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, DRCM, gap, DCD)
    End Function
    ''' <summary>
    ''' This overload runs only the aperture, stack and layer sends, not the general one. It hands
    ''' the TF data, BF index and BTF data arrays to the native routine directly in slots two to
    ''' four.
    ''' </summary>
    Public Function CppDrcMapAll(ByVal wkTFDATA() As Common.TFDATA_MODULE.TFDATA, ByVal wkBFIndex() As Common.BFIndex_MODULE.BFIndex, ByVal wkBTFDATA() As Common.TFDATA_MODULE.TFDATA, ByRef DRCM As Common.Structures_MODULE.DCR_MP, ByVal gap(,,) As Single, ByVal DCD(,,) As Short) As Integer
        With DataSet.Instance.CommandManager
            .Execute(Command.CommandKey.CppSendApt)
            .Execute(Command.CommandKey.CppSendStack)
            .Execute(Command.CommandKey.CppSendLayer)
            Return DRCMAP_ALL(Nothing, wkTFDATA, wkBFIndex, wkBTFDATA, Nothing, Nothing, Nothing, DRCM, gap, DCD)
        End With
    End Function
    ''' <summary>
    ''' Sends aperture and layer data but not stack data, unlike the longer CppDrcMapAll. PNo goes
    ''' in the third native slot, ahead of gap and DCD.
    ''' </summary>
    Sub CppDrcMapClr(ByVal PNo As Integer, ByVal gap(,,) As Single, ByVal DCD(,,) As Short)
        With DataSet.Instance.CommandManager
            .Execute(Command.CommandKey.CppSendApt)
            .Execute(Command.CommandKey.CppSendLayer)
            DRCMAP_CLR(Nothing, Nothing, PNo, gap, DCD)
        End With
    End Sub
    ''' <summary>
    ''' ly is passed through its first byte, so it must contain at least one element.
    ''' </summary>
    Function CppDrcMapLay(ByVal OP As Byte, ByVal ly() As Byte) As Long
        DataSet.Instance.CommandManager.ExecuteCppSend()
        Return DRCMAP_LAY(OP, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, ly(0))
    End Function
    ''' <summary>
    ''' The four CppDrcMapData overloads cover RP0_TBL and RecTbl, each as an array or as a single
    ''' record by reference, with OP and CNT in the same positions.
    ''' </summary>
    Function CppDrcMapData(ByVal OP As Byte, ByVal CNT As Integer, ByVal rctb() As Common.RP0_TBL_MODULE.RP0_TBL) As Integer
        DataSet.Instance.CommandManager.ExecuteCppSend()
        Return DRCMAP_DATA(OP, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, CNT, rctb)
    End Function

    Public Function CppDrcMapData(ByVal OP As Byte, ByVal CNT As Integer, ByRef rctb As Common.RP0_TBL_MODULE.RP0_TBL) As Integer
        DataSet.Instance.CommandManager.ExecuteCppSend()
        Return DRCMAP_DATA(OP, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, CNT, rctb)
    End Function
    Public Function CppDrcMapData(ByVal OP As Byte, ByVal CNT As Integer, ByVal rctb() As Common.RecTbl) As Integer
        DataSet.Instance.CommandManager.ExecuteCppSend()
        Return DRCMAP_DATA(OP, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, CNT, rctb)
    End Function
    Public Function CppDrcMapData(ByVal OP As Byte, ByVal CNT As Integer, ByRef rctb As Common.RecTbl) As Integer
        DataSet.Instance.CommandManager.ExecuteCppSend()
        Return DRCMAP_DATA(OP, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, CNT, rctb)
    End Function
    ''' <summary>
    ''' As in CppDrcPckTemp, the result is held while a CppSendTfdtAll command is added to the
    ''' manager, then returned. wkTFIndex and wkTFDATA fill slots two and three directly.
    ''' </summary>
    Public Function CppDrcMapTemp(ByVal OP As Byte, ByVal wkTFIndex() As Common.TFIndex, ByVal wkTFDATA() As Common.TFDATA_MODULE.TFDATA, ByVal CNT As Integer, ByRef rec As Common.TRecTbl) As Integer
        DataSet.Instance.CommandManager.ExecuteCppSend()
        Dim ret As Integer = DRCMAP_TEMP(OP, wkTFIndex, wkTFDATA, Nothing, Nothing, Nothing, Nothing, Nothing, CNT, rec)
        DataSet.Instance.CommandManager.Add(New Command.CppSendTfdtAll())
        Return ret
    End Function
    ''' <summary>
    ''' tp takes the first slot, and DRCM and rctb are ByRef, so native changes to them reach the
    ''' caller.
    ''' </summary>
    Public Function CppDrcMapSpall(ByVal tp As Byte, ByRef DRCM As Common.Structures_MODULE.DCR_MP, ByVal CNT As Integer, ByRef rctb As Common.RecTbl) As Integer
        DataSet.Instance.CommandManager.ExecuteCppSend()
        DRCMAP_SPALL(tp, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, DRCM, CNT, rctb)
        Return Nothing
    End Function
    ''' <summary>
    ''' tp and OP fill the first two native slots, and rctb is ByRef.
    ''' </summary>
    Public Function CppDrcMapSpData(ByVal tp As Byte, ByVal OP As Byte, ByVal CNT As Integer, ByRef rctb As Common.RecTbl) As Integer
        DataSet.Instance.CommandManager.ExecuteCppSend()
        Return DRCMAP_SPDATA(tp, OP, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, CNT, rctb)
    End Function


#End Region
#End Region

#Region "[DRC_SPCL.c]"
#Region "    DRC関連機能(DRC_SPCL) 2012/02/20"
    ''' <summary>
    ''' No send runs here. Each array gets upper bound Count, so a Tfix with 5 entries yields 6
    ''' slots (0..5). DRCSPC_GETJ fills them through their first elements, and FromArray then
    ''' reloads the active board file's Tfix and Tfdt from the whole arrays.
    ''' </summary>
    Public Sub CppDrcSpcGetJ()
        With DataSet.ActiveBoardFile()
            Dim wk_tf_idx(.Tfix.Count) As Common.TFIndex
            Dim wk_tf_dt(.Tfdt.Count) As Common.TFDATA_MODULE.TFDATA
            DRCSPC_GETJ(wk_tf_idx(0), wk_tf_dt(0))
            .Tfix.FromArray(wk_tf_idx)
            .Tfdt.FromArray(wk_tf_dt)
        End With
    End Sub
    ''' <summary>
    ''' CNT is ByRef Short, so the native routine can return a count through it alongside the
    ''' Integer result.
    ''' </summary>
    Public Function CppDrcSpcB2f(ByRef CNT As Short) As Integer
        DataSet.Instance.CommandManager.ExecuteCppSend()
        Return DRCSPC_B2F(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, CNT)
    End Function
    ''' <summary>
    ''' No send runs here. bfix is sized Bfix.Count plus one, wkBFDATA L plus one, and wkAPT exactly
    ''' i: L = 10 and i = 4 give 11 and 4 elements. i must be at least 1 and L at least 0, or the
    ''' first-element access fails. The filled arrays replace Bfix, Bfdt and Apt of the active board
    ''' file.
    ''' </summary>
    Public Sub CppDrcSpcGetF(ByRef L As Integer, ByRef i As Integer)
        With DataSet.ActiveBoardFile()
            Dim bfix(.Bfix.Count) As Common.BFIndex_MODULE.BFIndex
            Dim wkBFDATA(L) As Common.TFDATA_MODULE.TFDATA
            Dim wkAPT(i - 1) As Common.DCAPT_MODULE.DCAPT
            DRCSPC_GETF(bfix(0), wkBFDATA(0), wkAPT(0))
            .Bfix.FromArray(bfix)
            .Bfdt.FromArray(wkBFDATA)
            .Apt.FromArray(wkAPT)
        End With
    End Sub
    ''' <summary>
    ''' Runs only the CppSendTfdtAll command. One Nothing precedes ct, crs, cr and mp, and crs is
    ''' ByRef.
    ''' </summary>
    Public Function CppDrcSpcCls(ByVal ct As Integer, ByRef crs As Common.Crspttbl_MODULE.Crspttbl, ByVal cr As Single, ByVal mp As Single) As Integer
        With DataSet.Instance.CommandManager
            .Execute(Command.CommandKey.CppSendTfdtAll)
            Return DRCSPC_CLS(Nothing, ct, crs, cr, mp)
        End With
    End Function
    ''' <summary>
    ''' Only the CppSendTfix command runs. dt is passed through its first element, so it must be
    ''' non-empty; st, ed and ct are forwarded without range checks against dt.
    ''' </summary>
    Public Function CppDrcSpcCut(ByVal cr As Single, ByVal dt() As Common.TFDATA_MODULE.TFDATA, ByVal st As Integer, ByVal ed As Integer, ByVal ct As Integer, ByVal lm As Short, ByVal x1 As Single, ByVal y1 As Single, ByVal x2 As Single, ByVal y2 As Single) As Integer
        With DataSet.Instance.CommandManager
            .Execute(Command.CommandKey.CppSendTfix)
            Return DRCSPC_CUT(cr, Nothing, dt(0), st, ed, ct, lm, x1, y1, x2, y2)
        End With
    End Function
    ''' <summary>
    ''' Same send and argument pattern as CppDrcSpcCut, with MR added before lm.
    ''' </summary>
    Public Function CppDrcSpcArc(ByVal cr As Single, ByRef dt() As Common.TFDATA_MODULE.TFDATA, ByVal st As Integer, ByVal ed As Integer, ByVal ct As Integer, ByVal MR As Single, ByVal lm As Short, ByVal x1 As Single, ByVal y1 As Single, ByVal x2 As Single, ByVal y2 As Single) As Integer
        With DataSet.Instance.CommandManager
            .Execute(Command.CommandKey.CppSendTfix)
            Return DRCSPC_ARC(cr, Nothing, dt(0), st, ed, ct, MR, lm, x1, y1, x2, y2)
        End With
    End Function
    ''' <summary>
    ''' The call goes through DataSet.Instance.CppFacade.CppDrcSpcUnion, so the general send and
    ''' DRCSPC_UNION run first. That call returns ct and fills sct and act through ByRef; these
    ''' three values size the arrays that DRCSPC_GETU fills.
    ''' </summary>
    Public Sub CppDrcSpcGetU(ByVal lm As Single)
        Dim sct, act As Integer
        Dim ct As Integer = DataSet.Instance.CppFacade.CppDrcSpcUnion(sct, act, lm)
        ' A negative ct skips the fetch entirely and leaves the base file untouched.
        If ct >= 0 Then
            ' Tfix always gets a fixed 300 slots. The others use count plus one: ct = 0, sct = 2,
            ' act = 1 give 1, 3 and 2 elements.
            Dim wk_tfix(299) As Common.TFIndex
            Dim wk_tfdt(ct) As Common.TFDATA_MODULE.TFDATA
            Dim stbl(sct) As Common.S_TBL_MODULE.S_TBL
            Dim apt(act) As Common.DCAPT_MODULE.DCAPT
            DRCSPC_GETU(wk_tfix(0), wk_tfdt(0), stbl(0), apt(0))
            ' Results go to the active base file, not the active board file used by CppDrcSpcGetJ
            ' and CppDrcSpcGetF.
            With DataSet.ActiveBaseFile()
                .Tfix.FromArray(wk_tfix)
                .Tfdt.FromArray(wk_tfdt)
                .Stack.FromArray(stbl)
                .Apt.FromArray(apt)
            End With
        End If
    End Sub
    ''' <summary>
    ''' area is passed through its first element, so it must be non-empty. barea is ByRef and
    ''' returns a value from DRCCAL_PAT.
    ''' </summary>
    Public Function CppDrcCalPat(ByVal area() As Double, ByVal res As Single, ByVal PNo As Integer, ByVal olay As Integer, ByRef barea As Double) As Integer
        DataSet.Instance.CommandManager.ExecuteCppSend()
        Return DRCCAL_PAT(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, area(0), res, PNo, olay, barea)
    End Function
    ''' <summary>
    ''' mainGraphics must actually be a Vb6Graphics; otherwise CType throws InvalidCastException. No
    ''' send runs before DRCCAL_DSP.
    ''' </summary>
    Public Function CppDrcCalDsp(ByRef mainGraphics As Common.PanelGraphics, ByVal PRM As Common.DspArc) As Integer
        Dim hdc As IntPtr = CType(mainGraphics, Common.Vb6Graphics).GetHdc()
        Return DRCCAL_DSP(hdc, PRM)
    End Function
    Public Function CppDrcCalDsp(ByVal hdc As IntPtr, ByVal PRM As Common.DspArc) As Integer
        Return 0 'Not implemented.
    End Function

    Public Function CppDrcSpcCrs(ByRef rc1 As Common.RecTbl, ByRef rc2 As Common.RecTbl) As Integer
        DataSet.Instance.CommandManager.ExecuteCppSend()
        Return DRCSPC_CRS(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, rc1, rc2)
    End Function
    ''' <summary>
    ''' pflg defaults to 0. The parameterless overload below calls a DRCSPC_JOIN form that takes
    ''' only the seven placeholders.
    ''' </summary>
    Public Function CppDrcSpcJoin(ByVal lm As Single, Optional ByVal pflg As Short = 0) As Integer
        DataSet.Instance.CommandManager.ExecuteCppSend()
        Return DRCSPC_JOIN(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, lm, pflg)
    End Function
    Public Function CppDrcSpcJoin() As Integer
        DataSet.Instance.CommandManager.ExecuteCppSend()
        Return DRCSPC_JOIN(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
    End Function
    ''' <summary>
    ''' The return value and the ByRef sct and act are the three upper bounds that CppDrcSpcGetU
    ''' uses to size its TF data, stack and aperture arrays.
    ''' </summary>
    Public Function CppDrcSpcUnion(ByRef sct As Integer, ByRef act As Integer, ByVal lm As Single) As Integer
        DataSet.Instance.CommandManager.ExecuteCppSend()
        Return DRCSPC_UNION(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, sct, act, lm)
    End Function
    ''' <summary>
    ''' dt with ct and the two TRecTbl arrays DT1 and DT2 are forwarded with fct; pct is ByRef.
    ''' </summary>
    Public Function CppDrcSpcCpn(ByVal prm As Common.BETAPARA_MODULE.BETAPARA, ByVal ct As Integer, ByVal dt() As Common.TFDATA_MODULE.TFDATA, ByVal fct As Integer, ByVal DT1() As Common.TRecTbl, ByVal DT2() As Common.TRecTbl, ByRef pct As Integer) As Integer
        DataSet.Instance.CommandManager.ExecuteCppSend()
        Return DRCSPC_CPN(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, prm, ct, dt, fct, DT1, DT2, pct)
    End Function
    ''' <summary>
    ''' PRM, ect and fct are ByRef. The three array/count pairs (cntb/cct, rptb/rct, ltbl/lct) are
    ''' forwarded without length checks, along with the bounding coordinates and fnm.
    ''' </summary>
    Public Function CppDrcSpcSrf(ByRef PRM As Common.BETAPARA_MODULE.BETAPARA, ByRef ect As Integer, ByRef fct As Integer, ByVal cntb() As Common.Structures_MODULE.ConTbl, ByVal cct As Integer, ByVal rptb() As Common.RecTbl, ByVal rct As Integer, ByVal lx As Single, ByVal ly As Single, ByVal hx As Single, ByVal hy As Single, ByVal hcProcess As Integer, ByVal fnm As String, ByVal ltbl() As Common.RecTbl, ByVal lct As Integer) As Integer
        DataSet.Instance.CommandManager.ExecuteCppSend()
        Return DRCSPC_SRF(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, PRM, ect, fct, cntb, cct, rptb, rct, lx, ly, hx, hy, hcProcess, fnm, ltbl, lct)
    End Function
    Public Function CppDrcSpcGcn(ByVal rpt() As Common.RecTbl, ByVal rct As Integer, ByVal dt() As Common.TFDATA_MODULE.TFDATA, ByVal ct As Integer) As Integer
        DataSet.Instance.CommandManager.ExecuteCppSend()
        Return DRCSPC_GCN(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, rpt, rct, dt, ct)
    End Function
    ''' <summary>
    ''' gnd is ByRef; ox, oy, GX and GY follow it unchanged.
    ''' </summary>
    Public Function CppDrcSpcGnd(ByVal dt() As Common.TFDATA_MODULE.TFDATA, ByVal ct As Integer, ByRef gnd As Common.GndTbl_MODULE.GndTbl, ByVal ox As Double, ByVal oy As Double, ByVal GX As Single, ByVal GY As Single) As Integer
        DataSet.Instance.CommandManager.ExecuteCppSend()
        Return DRCSPC_GND(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, dt, ct, gnd, ox, oy, GX, GY)
    End Function
    ''' <summary>
    ''' Every argument is by value, so only the returned Integer carries the native result back.
    ''' </summary>
    Public Function CppDrcSpcFsh(ByVal ptx As Double, ByVal pty As Double, ByVal pan As Single, ByVal pcd As Integer, ByVal ply As Integer, ByVal cr As Single, ByVal ox As Double, ByVal oy As Double, ByVal GX As Single, ByVal GY As Single, ByVal LNO As Integer, ByVal DCD As Integer) As Integer
        DataSet.Instance.CommandManager.ExecuteCppSend()
        Return DRCSPC_FSH(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, ptx, pty, pan, pcd, ply, cr, ox, oy, GX, GY, LNO, DCD)
    End Function
    ''' <summary>
    ''' tt is converted with tt.Dec() before the call, so the native routine gets Dec's result, not
    ''' tt itself. dt is passed through its first element, and OP takes the first slot.
    ''' </summary>
    Public Function CppDrcSpcTpr(ByVal OP As Byte, ByVal dt() As Common.TFDATA_MODULE.TFDATA, ByVal st As Integer, ByVal ed As Integer, ByVal tt As Common.Structures_MODULE.Tapertbl, ByVal tlf As Short, ByVal fg As Short, ByVal lm As Short, ByVal x1 As Single, ByVal y1 As Single, ByVal x2 As Single, ByVal y2 As Single) As Integer
        DataSet.Instance.CommandManager.ExecuteCppSend()
        Return DRCSPC_TPR(OP, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, dt(0), st, ed, tt.Dec(), tlf, fg, lm, x1, y1, x2, y2)
    End Function
    ''' <summary>
    ''' dt must be non-empty because only its first element is passed; st and ed are forwarded
    ''' unchecked.
    ''' </summary>
    Public Function CppDrcSpcTprChk(ByVal dt() As Common.TFDATA_MODULE.TFDATA, ByVal st As Integer, ByVal ed As Integer) As Integer
        DataSet.Instance.CommandManager.ExecuteCppSend()
        Return DRCSPC_TPR_CHK(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, dt(0), st, ed)
    End Function
    ''' <summary>
    ''' Returns Short rather than Integer. st is ByRef, so the native routine can update it.
    ''' </summary>
    Public Function CppDrcSpcDcd(ByVal SCD As Short, ByVal bg As Short, ByVal ed As Short, ByRef st As Integer, ByVal PNo As Short) As Short
        DataSet.Instance.CommandManager.ExecuteCppSend()
        Return DRCSPC_DCD(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, SCD, bg, ed, st, PNo)
    End Function
    ''' <summary>
    ''' rec is a single RecTbl by reference, forwarded with CNT, LNO and ost.
    ''' </summary>
    Public Function CppDrcSpcExp(ByRef rec As Common.RecTbl, ByVal CNT As Integer, ByVal LNO As Short, ByVal ost As Short) As Integer
        DataSet.Instance.CommandManager.ExecuteCppSend()
        Return DRCSPC_EXP(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, rec, CNT, LNO, ost)
    End Function
#End Region
#End Region

End Class
