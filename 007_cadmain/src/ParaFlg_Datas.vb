' Declares module-wide variables only, with no procedures. They are flags, counters, socket
' records, byte buffers, argument slots, and arrays of TFDATA and BFIndex records that code
' anywhere in the assembly can read or overwrite.
Imports Common.TFDATA_MODULE
Imports Common.Structures_MODULE
Imports Common.BFIndex_MODULE
Friend Module ParaFlg_Datas

    Public ParaFlg2 As Boolean
    Public PCBPort As Short
    Public PCBHost As String
    Public ParaMode As Boolean
    Public ParaUpFlg As Boolean

    Public PCBProc As Short
    Public PCBProc2 As Short
    Public PCBCnt As Integer
    Public AbleFlg As Boolean
    Public AbleFlg2 As Boolean
    Public ProcFlg As Boolean

    ''' <summary>
    ''' AftProc sits beside argument slots of several types (Double, Integer, Single, Short, String,
    ''' TFDATA); each keeps its value until it is overwritten.
    ''' </summary>
    Public AftProc As Short
    Public AftArgD1 As Double
    Public AftArgD2 As Double
    Public AftArgL1 As Integer
    Public AftArgL2 As Integer
    Public AftArgS2 As Single
    Public AftArgS1 As Single
    Public AftArgS3 As Single
    Public AftArgI1 As Short
    Public AftArgI2 As Short
    Public AftArgStr As String
    Public AftArgTFDT As TFDATA

    Public PCBflg As Boolean
    Public OrgSize As Integer
    Public NextSize As Integer

    Public TryCnt As Short
    Public TryCnt2 As Short

    ''' <summary>
    ''' Dynamic arrays with no bounds given, so they are Nothing until ReDim or assignment.
    ''' </summary>
    Public SaveData() As Byte
    Public PCBData() As Byte

    Public SockData As TSockRec
    Public SockData2 As TSockRec
    Public SockData3 As TSockRec

    Public SStr As String
    Public SLong As Integer
    Public SSingle As Single

    Public PCBFName As String
    Public PCBFLen As Integer
    Public ReadPoint As Integer

    Public DataUp As TDataUpSet
    Public DataUpSet() As TDataUpSet
    ''' <summary>
    ''' Each array has its own count variable beside it; resizing an array does not change its
    ''' count, so the two must be set together.
    ''' </summary>
    Public AddTFDT() As TFDATA
    Public Add_Cnt As Integer
    Public Add_PIX() As BFIndex
    Public Add_PCnt As Integer
    Public AddBFDT() As TFDATA
    Public Add_BCnt As Integer

    Public TmpPTNSp As Single
    Public TmpPTNEp As Single
    Public TmpPTNFlg As Short
    Public TmpNetFlg As Byte
    Public TmpNetCnt As Short
    Public TmpNetSet() As Short
    Public Tmp_NetMV() As TTmpMv
    Public TmpNETMV As TTmpMv


End Module
