' Binds managed signatures to exports of the native library Nclstd, so that CppFacade can call
' them as ordinary members. Declare statements are implicitly Shared, so no CppFacade instance is
' needed. Those marked Private can be reached only from code inside the class, while the few
' without a modifier are Public. Most routines take the same parallel working tables as arrays:
' TFIndex and TFDATA, BFIndex with a second TFDATA array, DCAPT, S_TBL and P_TBL. Each array
' reaches native code as a pointer to its first element, so every structure's managed layout must
' match the native one field for field. Names declared more than once are overloads of a single
' export, and the compiler picks one by argument types.
Imports Common
Imports Common.COMMON_MODULE
Imports Common.TFIndex_MODULE
Imports Common.TFDATA_MODULE
Imports Common.BFIndex_MODULE
Imports Common.P_TBL_MODULE
Imports Common.DCAPT_MODULE
Imports Common.S_TBL_MODULE
Imports Common.Structures_MODULE
Imports Common.NETPARA_MODULE
Imports Common.RP0_TBL_MODULE
Imports Common.AutoRoot_MODULE
Imports Common.Notify
Imports Common.Structures_MODULE.RecTbl
Imports Common.NETZOKU_Module


Partial Public Class CppFacade

    ''' <summary>
    ''' The MarshalAs LPStr attribute passes myName as a pointer to a null-terminated ANSI string,
    ''' so characters outside the current ANSI code page do not arrive unchanged.
    ''' </summary>
    Private Declare Sub AddFile Lib "Nclstd" (<Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.LPStr)> ByVal myName As String)
    ''' <summary>
    ''' RemoveFile has the same single ANSI string parameter as AddFile and is a Sub, so the caller
    ''' gets no indication of whether the name was matched.
    ''' </summary>
    Private Declare Sub RemoveFile Lib "Nclstd" (<Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.LPStr)> ByVal myName As String)
    ''' <summary>
    ''' SetActiveFile has the same one-string shape and no return value, so its outcome cannot be
    ''' checked through this signature.
    ''' </summary>
    Private Declare Sub SetActiveFile Lib "Nclstd" (<Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.LPStr)> ByVal myName As String)
    ''' <summary>
    ''' Ow and Cl go by value as 32-bit Integers, so the native side cannot write back into the
    ''' caller's variables.
    ''' </summary>
    Private Declare Sub SetChild Lib "Nclstd" (ByVal Ow As Integer, ByVal Cl As Integer)
    ''' <summary>
    ''' SetOwner pairs an ANSI name with a 32-bit OwNo, both by value, so nothing flows back to the
    ''' caller.
    ''' </summary>
    Private Declare Sub SetOwner Lib "Nclstd" (<Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.LPStr)> ByVal myName As String, ByVal OwNo As Integer)
    ''' <summary>
    ''' BoardListAdd takes one ANSI string per call, so adding several entries takes one call per
    ''' name.
    ''' </summary>
    Private Declare Sub BoardListAdd Lib "Nclstd" (<Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.LPStr)> ByVal myName As String)
    ''' <summary>
    ''' Having no parameters, BoardListClear can act only on state held inside the native library.
    ''' </summary>
    Private Declare Sub BoardListClear Lib "Nclstd" ()

    ''' <summary>
    ''' lpt goes in by value, and the four Double bounds are passed ByRef, so the native code writes
    ''' _x0, _y0, _x1 and _y1 directly into the caller's variables. Their values before the call are
    ''' also visible to it.
    ''' </summary>
    Private Declare Sub ChildSize Lib "Nclstd" (ByVal lpt As Double, ByRef _x0 As Double, ByRef _y0 As Double, ByRef _x1 As Double, ByRef _y1 As Double)
    ''' <summary>
    ''' ChildSize2 has the same four ByRef outputs without lpt, so its results depend only on state
    ''' inside the native library.
    ''' </summary>
    Private Declare Sub ChildSize2 Lib "Nclstd" (ByRef _x0 As Double, ByRef _y0 As Double, ByRef _x1 As Double, ByRef _y1 As Double)
    ''' <summary>
    ''' ByRef hands over the address of the caller's Cross_TYP, so any field the native code changes
    ''' is seen by the caller after return.
    ''' </summary>
    Private Declare Sub SetCrossLay Lib "Nclstd" (ByRef dt As Cross_TYP)
    ''' <summary>
    ''' Returns a whole TFDATA structure by value. The native return type must therefore have the
    ''' same size and field order as the managed TFDATA, or the returned fields are misread.
    ''' </summary>
    Private Declare Function GetChildTFDt Lib "Nclstd" (ByVal lpt As Double, ByVal pp As Double) As TFDATA_MODULE.TFDATA
    ''' <summary>
    ''' GetChildPTDt has the same two Double inputs and the same TFDATA return as GetChildTFDt; only
    ''' the export differs.
    ''' </summary>
    Private Declare Function GetChildPTDt Lib "Nclstd" (ByVal lpt As Double, ByVal pp As Double) As TFDATA_MODULE.TFDATA
    ''' <summary>
    ''' GetChildPTIx has the same inputs but returns a BFIndex structure rather than TFDATA, so its
    ''' layout must match the native BFIndex.
    ''' </summary>
    Private Declare Function GetChildPTIx Lib "Nclstd" (ByVal lpt As Double, ByVal pp As Double) As BFIndex_MODULE.BFIndex


    '---------------------------------------------
    '   FILE外部入出力
    '---------------------------------------------
    Private Declare Function SetFileDataBaseTfdata Lib "Nclstd" (ByVal wkTFIndex() As TFIndex, ByVal wkTFDATA() As TFDATA_MODULE.TFDATA, ByVal pn As Integer, ByVal Index() As Integer) As Boolean
    ''' <summary>
    ''' Unlike SetFileDataBaseTfdata, this takes the data and Index arrays with no TFIndex array.
    ''' Both marshal their Boolean result as a 4-byte value, where any non-zero native return
    ''' becomes True.
    ''' </summary>
    Private Declare Function SetFileDataBaseTfdt Lib "Nclstd" (ByVal wkTFDATA() As TFDATA_MODULE.TFDATA, ByVal pn As Integer, ByVal Index() As Integer) As Boolean


    ''' <summary>
    ''' A ByVal array marshals as a pointer to its first element and carries no length. No count is
    ''' passed here either, so neither the BFIndex array nor the data array tells the native side
    ''' how many entries it holds.
    ''' </summary>
    Private Declare Function SetFileDataBaseBfdata Lib "Nclstd" (ByVal wkBFIndex() As BFIndex, ByVal wkBTFDATA() As TFDATA_MODULE.TFDATA) As Boolean
    ''' <summary>
    ''' SetFileDataBaseBfdt passes only the data array, in the same pointer-only form as
    ''' SetFileDataBaseBfdata.
    ''' </summary>
    Private Declare Function SetFileDataBaseBfdt Lib "Nclstd" (ByVal wkBTFDATA() As TFDATA_MODULE.TFDATA) As Boolean
    ''' <summary>
    ''' SetFileDataBaseApt and the loaders down to SetFileDataBaseNetc each pass a single table
    ''' array with no count.
    ''' </summary>
    Private Declare Function SetFileDataBaseApt Lib "Nclstd" (ByVal wkDCAPT() As DCAPT_MODULE.DCAPT) As Boolean
    ''' <summary>
    ''' S_TBL is the same structure type that the later drawing, picking and checking routines take
    ''' as wkS_TBL.
    ''' </summary>
    Private Declare Function SetFileDataBaseStack Lib "Nclstd" (ByVal wkS_TBL() As S_TBL_MODULE.S_TBL) As Boolean
    ''' <summary>
    ''' P_TBL is the same type passed elsewhere as wkP_TBL or PL_TBL, so one layout serves every
    ''' routine in this class.
    ''' </summary>
    Private Declare Function SetFileDataBaseLayer Lib "Nclstd" (ByVal wkP_TBL() As P_TBL_MODULE.P_TBL) As Boolean
    ''' <summary>
    ''' NETPARA here is the type the net routines below take as wkNETS or NETS.
    ''' </summary>
    Private Declare Function SetFileDataBaseNets Lib "Nclstd" (ByVal wkNETDATA() As NETPARA_MODULE.NETPARA) As Boolean
    ''' <summary>
    ''' The module prefix is required because only Common itself is imported here, not
    ''' NETCOLOR_MODULE.
    ''' </summary>
    Private Declare Function SetFileDataBaseNetc Lib "Nclstd" (ByVal wkNETCOLOR() As NETCOLOR_MODULE.NETCOLOR) As Boolean
    ''' <summary>
    ''' Unlike the loaders above, this passes an explicit count with the array. count must not
    ''' exceed the number of SigInf elements actually in wkSigInf.
    ''' </summary>
    Private Declare Function SetFileDataBaseSig Lib "Nclstd" (ByVal wkSigInf() As SigInf_MODULE.SigInf, ByVal count As Integer) As Boolean '2014-01-06
    ''' <summary>
    ''' The same count rule applies to wkViatbl: the native side is told the length rather than
    ''' discovering it.
    ''' </summary>
    Private Declare Function SetFileDataBaseVia Lib "Nclstd" (ByVal wkViatbl() As Viatbl, ByVal count As Integer) As Boolean    '2014-01-06
    ''' <summary>
    ''' Viatbl2 is also the element type COM_PATCLY2 and COM_PATALLCON2 take as VI_TBL. There the
    ''' count is a 16-bit Short, so it cannot exceed 32767.
    ''' </summary>
    Private Declare Function SetFileDataBaseVia2 Lib "Nclstd" (ByVal wkViatbl2() As Viatbl2, ByVal count As Integer) As Boolean    '2014-01-06
    ''' <summary>
    ''' Takes no arguments, so it can act only on tables held inside the native library.
    ''' </summary>
    Private Declare Sub ClearFileDataBase Lib "Nclstd" ()

    '-----------------------------------------------------------------------------------------------
    '   コンポーネント共通
    '-----------------------------------------------------------------------------------------------

    '--------------------------------------------------
    '   パターン操作
    '--------------------------------------------------
    Private Declare Function COM_PATCLY2 Lib "Nclstd" (ByVal TF_IX() As TFIndex, ByVal TF_DT() As TFDATA, ByVal PL_TBL() As P_TBL_MODULE.P_TBL, ByVal fml As Short, ByVal ToL As Short, ByRef rc As RecTbl, ByRef ct As Integer,
                                                       ByVal VI_TBL() As Structures_MODULE.Viatbl2, ByVal nVI_TBL As Short, ByVal md As Short) As Integer
    ''' <summary>
    ''' TF_DT is ByRef as a single TFDATA, so the native side receives the address of that one
    ''' structure; rc and ct are writable the same way. x1 to y2 are 4-byte Singles, not the 8-byte
    ''' Doubles used by ChildSize.
    ''' </summary>
    Private Declare Function COM_PATCCD Lib "Nclstd" (ByVal TF_IX() As TFIndex, ByRef TF_DT As TFDATA, ByVal cd As Short, ByRef rc As RecTbl, ByRef ct As Integer,
                                                      ByVal fg As Byte, ByVal lm As Short, ByVal x1 As Single, ByVal y1 As Single, ByVal x2 As Single, ByVal y2 As Single) As Integer
    ''' <summary>
    ''' crs1 and crs2 are each passed ByRef with their own count, CNT1 and CNT2. dt and ct are
    ''' further ByRef outputs alongside the Integer return.
    ''' </summary>
    Private Declare Function COM_PATALLCON2 Lib "Nclstd" (ByVal TF_IX() As TFIndex, ByVal TF_DT() As TFDATA, ByVal PL_TBL() As P_TBL_MODULE.P_TBL,
                                                          ByRef crs1 As Crspttbl_MODULE.Crspttbl, ByVal CNT1 As Integer, ByRef crs2 As Crspttbl_MODULE.Crspttbl, ByVal CNT2 As Integer,
                                                          ByRef dt As TFDATA_MODULE.TFDATA, ByRef ct As Integer, ByVal cd As Short, ByVal VI_TBL() As Structures_MODULE.Viatbl2, ByVal nVI_TBL As Short) As Integer
    ''' <summary>
    ''' crs is passed ByRef together with CNT. BX and BY are Singles by value, so only the Integer
    ''' return and whatever is written through crs reach the caller.
    ''' </summary>
    Private Declare Function COM_PATCONPNT Lib "Nclstd" (ByVal TF_DT() As TFDATA, ByRef crs As Crspttbl_MODULE.Crspttbl, ByVal CNT As Integer, ByVal BX As Single, ByVal BY As Single) As Integer
    ''' <summary>
    ''' rp is an array with sr and er passed as separate 32-bit bounds. Both bounds must lie within
    ''' rp, because the marshalled pointer carries no length.
    ''' </summary>
    Private Declare Function COM_PATSELPNT Lib "Nclstd" (ByVal TF_IX() As TFIndex, ByVal TF_DT() As TFDATA, ByRef crs As Crspttbl_MODULE.Crspttbl, ByVal ct As Integer, ByVal rp() As RecTbl, ByVal sr As Integer, ByVal er As Integer, ByVal lm As Short, ByVal x1 As Single, ByVal y1 As Single, ByVal x2 As Single, ByVal y2 As Single) As Integer

    '--------------------------------------------------
    '   パターン計算
    '--------------------------------------------------
    Private Declare Function COM_PATALLCUT Lib "Nclstd" (ByVal TF_DT() As TFDATA, ByVal crs() As Crspttbl_MODULE.Crspttbl, ByVal CNT As Integer, ByRef rec As RecTbl, ByRef crc As Integer) As Integer
    ''' <summary>
    ''' The coordinates sx to EY are 8-byte Doubles while fg is a 32-bit Integer. Each width must
    ''' match the native prototype exactly, or every later argument is read from the wrong offset.
    ''' </summary>
    Private Declare Function COM_PATCROSS Lib "Nclstd" (ByVal TF_DT() As TFDATA, ByRef rc As RecTbl, ByVal sx As Double, ByVal sy As Double, ByVal ex As Double, ByVal EY As Double, ByVal fg As Integer) As Integer
    ''' <summary>
    ''' COM_PATLEN is declared three times, and all three bind to one export. This form passes rc as
    ''' a RecTbl array; the other two pass a single RecTbl or RP0_TBL ByRef. The compiler picks by
    ''' the argument the caller supplies, and tln and LN are ByRef Single outputs in every form.
    ''' </summary>
    Private Declare Sub COM_PATLEN Lib "Nclstd" (ByVal wkTFIndex() As TFIndex, ByVal wkTFDATA() As TFDATA, ByVal wkBFIndex() As BFIndex, ByVal wkBTFDATA() As TFDATA, ByVal rc() As RecTbl, ByVal ct As Integer, ByRef tln As Single, ByVal cr As Single, ByVal id As Integer, ByVal dm() As Double, ByRef LN As Single)
    ''' <summary>
    ''' This form passes one RecTbl ByRef: the address of that element rather than a marshalled
    ''' array.
    ''' </summary>
    Private Declare Sub COM_PATLEN Lib "Nclstd" (ByVal wkTFIndex() As TFIndex, ByVal wkTFDATA() As TFDATA, ByVal wkBFIndex() As BFIndex, ByVal wkBTFDATA() As TFDATA, ByRef rc As RecTbl, ByVal ct As Integer, ByRef tln As Single, ByVal cr As Single, ByVal id As Integer, ByVal dm() As Double, ByRef LN As Single)
    ''' <summary>
    ''' This form puts an RP0_TBL address in the same argument slot, so the native code reads
    ''' whatever lies there using the layout it expects for that argument.
    ''' </summary>
    Private Declare Sub COM_PATLEN Lib "Nclstd" (ByVal wkTFIndex() As TFIndex, ByVal wkTFDATA() As TFDATA, ByVal wkBFIndex() As BFIndex, ByVal wkBTFDATA() As TFDATA, ByRef rc As RP0_TBL, ByVal ct As Integer, ByRef tln As Single, ByVal cr As Single, ByVal id As Integer, ByVal dm() As Double, ByRef LN As Single)
    ''' <summary>
    ''' sr is a 4-byte Single and lay a 16-bit Short, and the result comes back only as the 32-bit
    ''' Integer return.
    ''' </summary>
    Private Declare Function COM_PATREC Lib "Nclstd" (ByVal wkTFDATA() As TFDATA, ByVal wkDCAPT() As DCAPT, ByVal sr As Single, ByVal lay As Short) As Integer
    ''' <summary>
    ''' COM_PATREC2 drops COM_PATREC's lay argument and otherwise keeps the same shape.
    ''' </summary>
    Private Declare Function COM_PATREC2 Lib "Nclstd" (ByVal TF_DT() As TFDATA, ByVal DC_TBL() As DCAPT, ByVal sr As Single) As Integer 'Com_patrec関数2014/1改
    ''' <summary>
    ''' Same parameter list as COM_PATREC2, so a call site can switch between the two without
    ''' changing its arguments; only the export name selects the native routine.
    ''' </summary>
    Private Declare Function COM_TPRREC2 Lib "Nclstd" (ByVal TF_DT() As TFDATA, ByVal DC_TBL() As DCAPT, ByVal sr As Single) As Integer 'Com_patrec関数2014/1改
    ''' <summary>
    ''' rec is passed with its count CNT, ptr is a 16-bit Short, and no TFIndex array is taken,
    ''' unlike COM_CLRPTR below.
    ''' </summary>
    Private Declare Sub COM_SIGPTR Lib "Nclstd" (ByVal rec() As RecTbl, ByVal CNT As Integer, ByVal wkTFDATA() As TFDATA, ByVal wkBFIndex() As BFIndex, ByVal wkBTFDATA() As TFDATA, ByVal ptr As Short)
    ''' <summary>
    ''' Passes the four core arrays and nothing else, and returns nothing, so any change it makes
    ''' lands inside those arrays or in native state.
    ''' </summary>
    Private Declare Sub COM_CLRPTR Lib "Nclstd" (ByVal wkTFIndex() As TFIndex, ByVal wkTFDATA() As TFDATA, ByVal wkBFIndex() As BFIndex, ByVal wkBTFDATA() As TFDATA)

    ''' <summary>
    ''' Declared without an access modifier, so COM_DRVPART is Public and callable from outside the
    ''' class as a Shared member. This form passes ldat as an array.
    ''' </summary>
    Declare Function COM_DRVPART Lib "Nclstd" (ByVal wkTFIndex() As TFIndex, ByVal wkTFDATA() As TFDATA,
                                               ByVal wkBFIndex() As BFIndex, ByVal wkBTFDATA() As TFDATA,
                                               ByRef DAT As TFDATA, ByVal ldat() As TFDATA, ByVal CNT As Short) As Integer
    ''' <summary>
    ''' This form passes ldat ByRef as a single TFDATA. CNT is a 16-bit Short in both forms, so
    ''' counts above 32767 cannot be expressed.
    ''' </summary>
    Declare Function COM_DRVPART Lib "Nclstd" (ByVal wkTFIndex() As TFIndex, ByVal wkTFDATA() As TFDATA,
                                               ByVal wkBFIndex() As BFIndex, ByVal wkBTFDATA() As TFDATA,
                                               ByRef DAT As TFDATA, ByRef ldat As TFDATA, ByVal CNT As Short) As Integer
    ''' <summary>
    ''' Every structure here is passed ByVal as a single value, so the native code gets copies, and
    ''' changes it makes to them never reach the caller.
    ''' </summary>
    Private Declare Function COM_DRVPART2 Lib "Nclstd" (ByVal TF_IX As TFIndex, ByVal TF_DT As TFDATA,
                                                        ByVal BF_IX As BFIndex, ByVal BTF_DT As TFDATA,
                                                        ByVal DAT As TFDATA) As Integer
    ''' <summary>
    ''' Passes the four core arrays plus two 32-bit values, P1 and P2, returning an Integer.
    ''' </summary>
    Private Declare Function COM_DRVPART3 Lib "Nclstd" (ByVal TF_IX() As TFIndex, ByVal TF_DT() As TFDATA,
                                                        ByVal BF_IX() As BFIndex, ByVal BTF_DT() As TFDATA,
                                                        ByVal P1 As Integer, ByVal P2 As Integer) As Integer
    ''' <summary>
    ''' Takes one 32-bit Integer by value and returns one; nothing else crosses the boundary.
    ''' </summary>
    Private Declare Function COM_SetRO Lib "Nclstd" (ByVal R As Integer) As Integer

    ''' <summary>
    ''' Public, and differs from COM_SILKGEN by adding rptb with its count rct after MR and by
    ''' widening kind to Integer. wang is ByRef, so the native side writes it back.
    ''' </summary>
    Declare Function COM_SILKGEN2 Lib "Nclstd" (ByVal wkTFIndex() As TFIndex, ByVal wkTFDATA() As TFDATA,
                                                ByVal wkBFIndex() As BFIndex, ByVal wkBTFDATA() As TFDATA,
                                                ByVal ly As Short, ByVal ol As Short, ByVal cd As Short,
                                                ByVal ht As Single, ByVal wd As Single,
                                                ByVal SP As Single, ByVal MR As Short, ByVal rptb() As RecTbl, ByVal rct As Integer, ByVal pos As Short,
                                                ByVal kind As Integer, ByRef wang As Short, ByVal fn As Short,
                                                ByVal lflg As Short) As Integer

    ''' <summary>
    ''' kind is a Short here but an Integer in COM_SILKGEN2, so values above 32767 fit only the
    ''' latter; wang is again ByRef.
    ''' </summary>
    Private Declare Function COM_SILKGEN Lib "Nclstd" (ByVal wkTFIndex() As TFIndex, ByVal wkTFDATA() As TFDATA,
                                                ByVal wkBFIndex() As BFIndex, ByVal wkBTFDATA() As TFDATA,
                                                ByVal ly As Short, ByVal ol As Short, ByVal cd As Short,
                                                ByVal ht As Single, ByVal wd As Single,
                                                ByVal SP As Single, ByVal MR As Short, ByVal pos As Short,
                                                ByVal kind As Short, ByRef wang As Short, ByVal fn As Short,
                                                ByVal lflg As Short) As Integer
    ''' <summary>
    ''' PP is ByRef as one RecTbl with cp passed alongside, so the native code receives the address
    ''' of that record. OP and dl are single Bytes, 0 to 255.
    ''' </summary>
    Private Declare Function COM_CalPolygon Lib "Nclstd" (ByVal TF_DT() As TFDATA, ByVal DC_TBL() As DCAPT,
                                                          ByVal OP As Byte, ByVal dl As Byte, ByRef PP As RecTbl, ByVal cp As Integer) As Integer
    ''' <summary>
    ''' Receives no geometry tables, only OP, dl, CNT and the ByRef outputs tt and ct.
    ''' </summary>
    Private Declare Function COM_CalPolygonBuf2 Lib "Nclstd" (ByVal OP As Byte, ByVal dl As Byte, ByRef tt As Integer, ByRef ct As Integer, ByVal CNT As Integer) As Integer
    ''' <summary>
    ''' Given only idx, its result depends solely on idx and on state inside the native library.
    ''' </summary>
    Private Declare Function COM_GetPolygonBufCnt2 Lib "Nclstd" (ByVal idx As Integer) As Integer
    ''' <summary>
    ''' Data is ByRef as one Integer. If a caller passes the first element of an Integer array, the
    ''' native code gets that element's address, and the array must be large enough for everything
    ''' written there.
    ''' </summary>
    Private Declare Function COM_GetPolygonBuf2 Lib "Nclstd" (ByVal idx As Integer, ByRef Data As Integer) As Integer
    ''' <summary>
    ''' X and Y are 32-bit Integers, and tbl is ByRef, so the same element-address rule as
    ''' COM_GetPolygonBuf2 applies when an array element is passed.
    ''' </summary>
    Private Declare Function COM_Figin Lib "Nclstd" (ByVal X As Integer, ByVal Y As Integer, ByRef tbl As Integer) As Integer
    ''' <summary>
    ''' st and ed are 32-bit positions passed by value alongside TF_DT, so both must lie within that
    ''' array.
    ''' </summary>
    Private Declare Function COM_Direction Lib "Nclstd" (ByVal TF_DT() As TFDATA, ByVal st As Integer, ByVal ed As Integer) As Integer

    ''' <summary>
    ''' cb, p1 and p2 are ByVal structures, so they are copies; the Integer return is the only
    ''' result the caller receives.
    ''' </summary>
    Private Declare Function COM_GETPNT Lib "Nclstd" (ByVal wkTFIndex() As TFIndex, ByVal wkTFDATA() As TFDATA, _
                                ByVal wkBFIndex() As BFIndex, ByVal wkBTFDATA() As TFDATA, _
                                ByVal id As Integer, ByVal cb As RecTbl, _
                                ByVal p1 As Pntbl, ByVal p2 As Pntbl, ByVal pl As Integer) As Integer
    ''' <summary>
    ''' Every structure argument here, including pt, rt and rp, is ByVal, so the native code works
    ''' on copies and returns only its Integer.
    ''' </summary>
    Private Declare Function COM_GETPNT2 Lib "Nclstd" (ByVal wkTFIndex() As TFIndex, ByVal wkTFDATA() As TFDATA, _
                                ByVal wkBFIndex() As BFIndex, ByVal wkBTFDATA() As TFDATA, _
                                ByVal cb As RecTbl, _
                                ByVal pt As Pntbl, ByVal rt As Pntbl, ByVal pl As Integer, ByVal rl As Integer, ByVal rp As RecTbl) As Integer
    '2014-01-20 パット基準計画 用改良済
    Private Declare Sub COM_SETDUP Lib "Nclstd" (ByVal wkTFIndex() As TFIndex, ByVal wkTFDATA() As TFDATA, _
                                                    ByVal wkBFIndex() As BFIndex, ByVal wkBTFDATA() As TFDATA, _
                                                    ByVal wkDCAPT() As DCAPT, ByVal wkS_TBL() As S_TBL, _
                                                    ByRef dutb As Short, ByRef dupt As Short, ByRef dupf As Short)
    ''' <summary>
    ''' The three ByRef outputs let the native side write straight into the caller's variables, or
    ''' into memory starting at an element if array elements are passed.
    ''' </summary>
    Private Declare Sub GetWorkDataBase Lib "Nclstd" (ByRef wkTFDATA As TFDATA, ByRef wkPTDATA As TFDATA, ByRef wkSTACK As S_TBL)

    ''' <summary>
    ''' rp and np each travel with their own count, rpc and npc; lay is a 16-bit Short.
    ''' </summary>
    Private Declare Function DRCSRF_CHK Lib "Nclstd" (ByVal rp() As RecTbl, ByVal rpc As Integer, ByVal np() As RecTbl, ByVal npc As Integer, ByVal lay As Short) As Integer
    ''' <summary>
    ''' Returns a 16-bit Short and writes WD_TBL through ByRef, so the caller gets two results.
    ''' </summary>
    Private Declare Function COM_APTSORT Lib "Nclstd" (ByVal DC_TBL() As DCAPT, ByRef WD_TBL As Wdttbl) As Short
    ''' <summary>
    ''' Same shape as COM_APTSORT: the DCAPT array in, one Wdttbl written back, a Short returned.
    ''' </summary>
    Private Declare Function COM_APTSORT2 Lib "Nclstd" (ByVal DC_TBL() As DCAPT, ByRef WD_TBL As Wdttbl) As Short
    ''' <summary>
    ''' Takes a single DCAPT ByRef and no count, so it works on that one structure or, with an array
    ''' element passed, on memory from that element onward.
    ''' </summary>
    Private Declare Sub COM_APTSORT3 Lib "Nclstd" (ByRef wkDCAPT As DCAPT)    '2014-01-20 ll追加
    ''' <summary>
    ''' id is a ByRef Short output, returned alongside the 32-bit Integer result.
    ''' </summary>
    Private Declare Function COM_APTSORT4 Lib "Nclstd" (ByVal DC_TBL() As DCAPT, ByRef id As Short) As Integer    '2014-01-20 ll追加
    ''' <summary>
    ''' Reads the DCAPT and S_TBL arrays and writes one Scdtbl through st_tbl, returning a Short.
    ''' </summary>
    Private Declare Function COM_STKSORT Lib "Nclstd" (ByVal DC_TBL() As DCAPT, ByVal ST_TABL() As S_TBL, ByRef st_tbl As Scdtbl) As Short

    '--------------------------------------------------
    '   描画関数
    '--------------------------------------------------
    Private Declare Sub DISP_TF_DT Lib "Nclstd" (ByVal mainhdc As IntPtr, ByVal hdc As IntPtr, ByVal wkTFIndex() As TFIndex, ByVal wkTFDATA() As TFDATA,
                            ByVal wkBFIndex() As BFIndex, ByVal wkBTFDATA() As TFDATA, ByVal wkDCAPT() As DCAPT, ByVal wkS_TBL() As S_TBL,
                            ByVal wkP_TBL() As P_TBL, ByRef wkDspAll As DspAll)
    ''' <summary>
    ''' Second form of DISP_TF_DT. It replaces the first form's ByRef DspAll with a PUB array. In
    ''' both, mainhdc and hdc are IntPtr handles that must remain valid for the whole call.
    ''' </summary>
    Private Declare Sub DISP_TF_DT Lib "Nclstd" (ByVal mainhdc As IntPtr, ByVal hdc As IntPtr, ByVal wkTFIndex() As TFIndex, ByVal wkTFDATA() As TFDATA,
                            ByVal wkBFIndex() As BFIndex, ByVal wkBTFDATA() As TFDATA, ByVal wkDCAPT() As DCAPT, ByVal wkS_TBL() As S_TBL,
                            ByVal wkP_TBL() As P_TBL, ByVal wkPUB() As PUB)
    ''' <summary>
    ''' Adds a PUB array, an RP0_TBL array and an X, Y position in Doubles to the usual tables and
    ''' two handles.
    ''' </summary>
    Private Declare Sub DISP_BLOCK Lib "Nclstd" (ByVal mainhdc As IntPtr, ByVal hdc As IntPtr, ByVal wkTFIndex() As TFIndex, ByVal wkTFDATA() As TFDATA,
                            ByVal wkBFIndex() As BFIndex, ByVal wkBTFDATA() As TFDATA, ByVal wkDCAPT() As DCAPT, ByVal wkS_TBL() As S_TBL,
                            ByVal wkP_TBL() As P_TBL, ByVal wkPUB() As PUB, ByVal RP_TBL() As RP0_TBL, ByVal X As Double, ByVal Y As Double)
    ''' <summary>
    ''' Second DISP_BLOCK form: takes DspData and RecTbl arrays in place of PUB and RP0_TBL, with
    ''' the same Double position.
    ''' </summary>
    Private Declare Sub DISP_BLOCK Lib "Nclstd" (ByVal mainhdc As IntPtr, ByVal hdc As IntPtr, ByVal wkTFIndex() As TFIndex, ByVal wkTFDATA() As TFDATA,
                            ByVal wkBFIndex() As BFIndex, ByVal wkBTFDATA() As TFDATA, ByVal wkDCAPT() As DCAPT, ByVal wkS_TBL() As S_TBL,
                            ByVal wkP_TBL() As P_TBL, ByVal wkDspAll() As DspData, ByVal rec() As RecTbl, ByVal X As Double, ByVal Y As Double)
    ''' <summary>
    ''' DISP_BLOCK2 passes one DspData and one RecTbl ByRef instead of arrays, so the native side
    ''' receives their addresses.
    ''' </summary>
    Private Declare Sub DISP_BLOCK2 Lib "Nclstd" (ByVal mainhdc As IntPtr, ByVal hdc As IntPtr, ByVal wkTFIndex() As TFIndex, ByVal wkTFDATA() As TFDATA,
                            ByVal wkBFIndex() As BFIndex, ByVal wkBTFDATA() As TFDATA, ByVal wkDCAPT() As DCAPT, ByVal wkS_TBL() As S_TBL,
                            ByVal wkP_TBL() As P_TBL, ByRef wkDspAll As DspData, ByRef rec As RecTbl, ByVal X As Double, ByVal Y As Double)
    ''' <summary>
    ''' rec is a TRecTbl array, a different record type from the RecTbl arrays taken by DISP_BLOCK.
    ''' </summary>
    Private Declare Sub DISP_TEMP Lib "Nclstd" (ByVal mainhdc As IntPtr, ByVal hdc As IntPtr, ByVal wkTFIndex() As TFIndex, ByVal wkTFDATA() As TFDATA,
                            ByVal wkBFIndex() As BFIndex, ByVal wkBTFDATA() As TFDATA, ByVal wkDCAPT() As DCAPT, ByVal wkS_TBL() As S_TBL,
                            ByVal wkP_TBL() As P_TBL, ByRef wkDspAll As DspData, ByVal rec() As TRecTbl)
    ''' <summary>
    ''' Same parameter list as the PUB form of DISP_TF_DT, so only the export name tells them apart.
    ''' </summary>
    Private Declare Sub DISP_SCROLL Lib "Nclstd" (ByVal mainhdc As IntPtr, ByVal hdc As IntPtr, ByVal wkTFIndex() As TFIndex, ByVal wkTFDATA() As TFDATA,
                        ByVal wkBFIndex() As BFIndex, ByVal wkBTFDATA() As TFDATA, ByVal wkDCAPT() As DCAPT, ByVal wkS_TBL() As S_TBL,
                        ByVal wkP_TBL() As P_TBL, ByVal wkPUB() As PUB)
    '--------------------------------------------------
    Private Declare Sub DISP_DUMMY Lib "Nclstd" (ByVal wkTFIndex() As TFIndex, ByVal wkTFDATA() As TFDATA, ByVal wkBFIndex() As BFIndex, ByVal wkBTFDATA() As TFDATA,
                             ByVal wkDCAPT() As DCAPT, ByVal wkS_TBL() As S_TBL, ByVal wkP_TBL() As P_TBL, ByVal rec() As RecTbl, ByVal CNT As Integer)
    ''' <summary>
    ''' Second DISP_DUMMY form takes rec ByRef instead of as an array. Neither form takes
    ''' device-context handles, unlike the routines above.
    ''' </summary>
    Private Declare Sub DISP_DUMMY Lib "Nclstd" (ByVal wkTFIndex() As TFIndex, ByVal wkTFDATA() As TFDATA, ByVal wkBFIndex() As BFIndex, ByVal wkBTFDATA() As TFDATA,
                         ByVal wkDCAPT() As DCAPT, ByVal wkS_TBL() As S_TBL, ByVal wkP_TBL() As P_TBL, ByRef rec As RecTbl, ByVal CNT As Integer)
    '--------------------------------------------------
    '   ネット情報関数
    '--------------------------------------------------
    Private Declare Function NETMOV_ALL Lib "Nclstd" (ByRef wkNETS As NETPARA, ByVal wkTFIndex() As TFIndex, ByVal wkTFDATA() As TFDATA,
                                    ByVal wkBFIndex() As BFIndex, ByVal wkBTFDATA() As TFDATA, ByVal wkDCAPT() As DCAPT, ByVal wkS_TBL() As S_TBL,
                                                    ByVal wkP_TBL() As P_TBL) As Integer
    ''' <summary>
    ''' fg is a ByRef Byte the native code can write. CX and CY are Singles, and LNO is a 16-bit
    ''' Short.
    ''' </summary>
    Private Declare Function NETPCK_ALL Lib "Nclstd" (ByVal rec() As RecTbl, ByVal CNT As Integer, ByRef fg As Byte, ByVal CX As Single, ByVal CY As Single, ByVal LNO As Short,
                                    ByVal wkNETS() As NETPARA, ByVal wkTFIndex() As TFIndex, ByVal wkTFDATA() As TFDATA,
                                    ByVal wkBFIndex() As BFIndex, ByVal wkBTFDATA() As TFDATA, ByVal wkDCAPT() As DCAPT, ByVal wkS_TBL() As S_TBL,
                                                      ByVal wkP_TBL() As P_TBL) As Integer
    ''' <summary>
    ''' rec travels with its count CNT, and wkNETS is an array here, unlike NETMOV_ALL's single
    ''' ByRef NETPARA.
    ''' </summary>
    Private Declare Function NETPCK_PART Lib "Nclstd" (ByVal rec() As RecTbl, ByVal CNT As Integer, ByVal wkNETS() As NETPARA, ByVal wkTFIndex() As TFIndex,
                                      ByVal wkTFDATA() As TFDATA, ByVal wkBFIndex() As BFIndex, ByVal wkBTFDATA() As TFDATA, ByVal wkDCAPT() As DCAPT,
                                                       ByVal wkS_TBL() As S_TBL, ByVal wkP_TBL() As P_TBL) As Integer
    ''' <summary>
    ''' Extends NETPCK_PART with a leading 32-bit tb and a Double TH before the same arguments.
    ''' </summary>
    Private Declare Function NETPCK_PART2 Lib "Nclstd" (ByVal tb As Integer, ByVal TH As Double, ByVal rec() As RecTbl, ByVal CNT As Integer, ByVal wkNETS() As NETPARA, ByVal wkTFIndex() As TFIndex,
                                      ByVal wkTFDATA() As TFDATA, ByVal wkBFIndex() As BFIndex, ByVal wkBTFDATA() As TFDATA, ByVal wkDCAPT() As DCAPT,
                                                       ByVal wkS_TBL() As S_TBL, ByVal wkP_TBL() As P_TBL) As Integer
    ''' <summary>
    ''' Passes one rec ByRef with no count, so it addresses a single record.
    ''' </summary>
    Private Declare Function NETPCK_PART3 Lib "Nclstd" (ByRef rec As RecTbl, ByVal wkNETS() As NETPARA, ByVal wkTFIndex() As TFIndex,
                                      ByVal wkTFDATA() As TFDATA, ByVal wkBFIndex() As BFIndex, ByVal wkBTFDATA() As TFDATA, ByVal wkDCAPT() As DCAPT,
                                                       ByVal wkS_TBL() As S_TBL, ByVal wkP_TBL() As P_TBL) As Integer
    ''' <summary>
    ''' Same parameter types in the same order as NETPCK_PART3; only the export name and parameter
    ''' names differ.
    ''' </summary>
    Private Declare Function NETPCK_ONE Lib "Nclstd" (ByRef rec As RecTbl, ByVal NETS() As NETPARA, ByVal TF_IX() As TFIndex, ByVal TF_DT() As TFDATA,
                                      ByVal BF_IX() As BFIndex, ByVal BTF_DT() As TFDATA, ByVal DC_TBL() As DCAPT, ByVal ST_TABL() As S_TBL,
                                                      ByVal PL_TBL() As P_TBL) As Integer
    ''' <summary>
    ''' A Byte array marshals as a pointer to its first byte with no length attached.
    ''' </summary>
    Private Declare Function NETPCK_SIG Lib "Nclstd" (ByVal SIG() As Byte, ByVal NETS() As NETPARA) As Integer
    ''' <summary>
    ''' pin is ByRef and can be written, while p7 and PL_TBL are ByVal single structures, so the
    ''' native side gets copies of those two.
    ''' </summary>
    Private Declare Function NETSET_PIN Lib "Nclstd" (ByVal TF_IX() As TFIndex, ByVal BTF_DT() As TFDATA, ByVal P_TBL() As P_TBL, ByVal SP As Integer, ByVal EP As Integer, ByRef pin As Trmtbl_Declare, ByVal PNo As Integer, ByVal p7 As TFIndex, ByVal PL_TBL As P_TBL) As Integer
    ''' <summary>
    ''' nt travels with its count ct, followed by the four core arrays.
    ''' </summary>
    Private Declare Function NETSET_NPT Lib "Nclstd" (ByVal nt() As Npttbl, ByVal ct As Integer, ByVal wkTFIndex() As TFIndex, ByVal wkTFDATA() As TFDATA, ByVal wkBFIndex() As BFIndex, ByVal wkBTFDATA() As TFDATA) As Integer
    '2014-01-20 
    Private Declare Function NETSET_INI Lib "Nclstd" (ByVal wkNETS() As NETPARA,
                                    ByVal wkTFIndex() As TFIndex, ByVal wkTFDATA() As TFDATA,
                                    ByVal wkBFIndex() As BFIndex, ByVal wkBTFDATA() As TFDATA,
                                    ByVal wkDCAPT() As DCAPT, ByVal wkS_TBL() As S_TBL,
                                    ByVal wkP_TBL() As P_TBL) As Integer

    '分岐　ネット
    Private Declare Function NETSET_INI2 Lib "Nclstd" (ByVal wkNETS() As NETPARA,
                                    ByVal wkTFIndex() As TFIndex, ByVal wkTFDATA() As TFDATA,
                                    ByVal wkBFIndex() As BFIndex, ByVal wkBTFDATA() As TFDATA,
                                    ByVal wkDCAPT() As DCAPT, ByVal wkS_TBL() As S_TBL,
                                    ByVal wkP_TBL() As P_TBL, <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.LPStr)> ByVal pnm As String) As Integer
    ''' <summary>
    ''' Despite its name, rec here is a 32-bit Integer by value; dt is the ByRef structure the
    ''' native code can write.
    ''' </summary>
    Private Declare Function NETSET_IST Lib "Nclstd" (ByRef dt As TFDATA, ByVal rec As Integer, ByVal wkTFIndex() As TFIndex, ByVal wkTFDATA() As TFDATA,
                                    ByVal wkBFIndex() As BFIndex, ByVal wkBTFDATA() As TFDATA, ByVal wkDCAPT() As DCAPT,
                                                      ByVal wkS_TBL() As S_TBL, ByVal wkP_TBL() As P_TBL) As Integer
    ''' <summary>
    ''' Same as NETSET_IST with an extra Byte fg inserted after rec, so the argument order differs
    ''' between the two.
    ''' </summary>
    Private Declare Function NETSET_IST2 Lib "Nclstd" (ByRef dt As TFDATA, ByVal rec As Integer, ByVal fg As Byte, ByVal wkTFIndex() As TFIndex, ByVal wkTFDATA() As TFDATA,
                                ByVal wkBFIndex() As BFIndex, ByVal wkBTFDATA() As TFDATA, ByVal wkDCAPT() As DCAPT,
                                                  ByVal wkS_TBL() As S_TBL, ByVal wkP_TBL() As P_TBL) As Integer
    ''' <summary>
    ''' rbuf is a single VGTbl2 passed ByRef, so its contents are written into the caller's
    ''' variable.
    ''' </summary>
    Private Declare Function NETVG_GET2 Lib "Nclstd" (ByVal wkNETS() As NETPARA, _
                                    ByRef rbuf As VGTbl2) As Integer
    ''' <summary>
    ''' ncol, rbuf and rc are each ByRef single structures, and rn is a 32-bit Integer. SG is passed
    ''' as an ANSI string through LPStr.
    ''' </summary>
    Private Declare Function NETRAT_GET2 Lib "Nclstd" (ByVal wkNETS() As NETPARA, ByRef ncol As NColTbl, ByVal nNETC As Short, ByRef rbuf As RatsNest, _
                                   ByVal fg As Short, ByVal tp As Short, ByVal vg As Short, ByRef rc As RecTbl, ByVal rn As Integer, <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.LPStr)> ByVal SG As String, _
                                    ByVal wkTFIndex() As TFIndex, ByVal wkTFDATA() As TFDATA, _
                                ByVal wkBFIndex() As BFIndex, ByVal wkBTFDATA() As TFDATA, ByVal wkDCAPT() As DCAPT, _
                                    ByVal wkS_TBL() As S_TBL, ByVal wkP_TBL() As P_TBL) As Integer
    '同名信号のグループ化2014/4/14
    Private Declare Function NETEXT_GRP Lib "Nclstd" (ByVal NETS() As NETPARA, _
                                                    <System.Runtime.InteropServices.In(), System.Runtime.InteropServices.Out()> ByVal grnm() As SigNam, _
                                                    <System.Runtime.InteropServices.In(), System.Runtime.InteropServices.Out()> ByVal sgnm() As SigNam, _
                                                     ByRef SGno As Integer) As Integer
    ''' <summary>
    ''' The In and Out attributes on sgnm and panm make the marshaler copy those arrays back after
    ''' the call, so entries filled in natively reach the caller. pano is a ByRef count.
    ''' </summary>
    Private Declare Function NETEXT_SIG Lib "Nclstd" (ByVal wkNETS() As NETPARA, _
                                                        <System.Runtime.InteropServices.In(), System.Runtime.InteropServices.Out()> ByVal sgnm() As SigNam, _
                                                      ByVal NETZ() As NETZOKU, _
                                                        <System.Runtime.InteropServices.In(), System.Runtime.InteropServices.Out()> ByVal panm() As SigPair, _
                                                                                                          ByRef pano As Integer) As Integer
    ''' <summary>
    ''' Passes ncol and rc as arrays where NETRAT_GET2 uses ByRef single structures, and it has no
    ''' rn argument.
    ''' </summary>
    Private Declare Function NETRAT_GET Lib "Nclstd" (ByVal wkNETS() As NETPARA, ByVal ncol() As NColTbl, ByVal nNETC As Short, ByRef rbuf As RatsNest, _
                                   ByVal fg As Short, ByVal tp As Short, ByVal vg As Short, ByVal rc() As RecTbl, <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.LPStr)> ByVal SG As String, _
                                    ByVal wkTFIndex() As TFIndex, ByVal wkTFDATA() As TFDATA, _
                                ByVal wkBFIndex() As BFIndex, ByVal wkBTFDATA() As TFDATA, ByVal wkDCAPT() As DCAPT, _
                                    ByVal wkS_TBL() As S_TBL, ByVal wkP_TBL() As P_TBL) As Integer
    ''' <summary>
    ''' Takes only the net array and the seven tables, returning an Integer.
    ''' </summary>
    Private Declare Function NETRAT_NC Lib "Nclstd" (ByVal wkNETS() As NETPARA, _
                                    ByVal wkTFIndex() As TFIndex, ByVal wkTFDATA() As TFDATA, _
                                    ByVal wkBFIndex() As BFIndex, ByVal wkBTFDATA() As TFDATA, ByVal wkDCAPT() As DCAPT, _
                                    ByVal wkS_TBL() As S_TBL, ByVal wkP_TBL() As P_TBL) As Integer
    ''' <summary>
    ''' The IHBANK_Declare array travels with its count CNT after the seven tables.
    ''' </summary>
    Private Declare Function NETRAT_PSWP Lib "Nclstd" (ByVal wkNETS() As NETPARA, _
                                                       ByVal wkTFIndex() As TFIndex, _
                                                       ByVal wkTFDATA() As TFDATA, _
                                                       ByVal wkBFIndex() As BFIndex, _
                                                       ByVal wkBTFDATA() As TFDATA, _
                                                       ByVal wkDCAPT() As DCAPT, _
                                                       ByVal wkS_TBL() As S_TBL, _
                                                       ByVal wkP_TBL() As P_TBL, _
                                                       ByVal IHB() As IHBANK_Declare, _
                                                       ByVal CNT As Integer) As Integer
    ''' <summary>
    ''' Takes only the BFIndex array, with no count, and returns an Integer.
    ''' </summary>
    Private Declare Function NETSET_PRT Lib "Nclstd" (ByVal BF_IX() As BFIndex) As Integer
    ''' <summary>
    ''' sr and er are a 32-bit range passed before the tables, so they must describe positions the
    ''' native side can index.
    ''' </summary>
    Private Declare Function NETUPD_CON Lib "Nclstd" (ByVal wkNETS() As NETPARA, ByVal sr As Integer, ByVal er As Integer, _
                                    ByVal wkTFIndex() As TFIndex, ByVal wkTFDATA() As TFDATA, _
                                    ByVal wkBFIndex() As BFIndex, ByVal wkBTFDATA() As TFDATA, ByVal wkDCAPT() As DCAPT, _
                                    ByVal wkS_TBL() As S_TBL, ByVal wkP_TBL() As P_TBL) As Integer
    ''' <summary>
    ''' Same as NETUPD_CON without the sr and er range.
    ''' </summary>
    Private Declare Function NETUPD_ALL Lib "Nclstd" (ByVal wkNETS() As NETPARA, _
                                    ByVal wkTFIndex() As TFIndex, ByVal wkTFDATA() As TFDATA, _
                                    ByVal wkBFIndex() As BFIndex, ByVal wkBTFDATA() As TFDATA, ByVal wkDCAPT() As DCAPT, _
                                    ByVal wkS_TBL() As S_TBL, ByVal wkP_TBL() As P_TBL) As Integer
    ''' <summary>
    ''' pin is one ByRef PinChgtbl2_Declare with its count ct, so the native side receives its
    ''' address.
    ''' </summary>
    Private Declare Function NETCHK_NET Lib "Nclstd" (ByRef pin As PinChgtbl2_Declare, ByVal ct As Integer, ByVal wkNETS() As NETPARA) As Integer
    ''' <summary>
    ''' SIG is a ByRef Short, the only output, since this is a Sub.
    ''' </summary>
    Private Declare Sub NETCHR_MAX3 Lib "Nclstd" (ByVal dt() As NETPARA, ByRef SIG As Short)

    ''' <summary>
    ''' Public; takes only the seven tables and returns an Integer.
    ''' </summary>
    Declare Function PICK_INI Lib "Nclstd" (ByVal wkTFIndex() As TFIndex, ByVal wkTFDATA() As TFDATA, _
                                ByVal wkBFIndex() As BFIndex, ByVal wkBTFDATA() As TFDATA, ByVal wkDCAPT() As DCAPT, _
                                ByVal wkS_TBL() As S_TBL, ByVal wkP_TBL() As P_TBL) As Integer
    ''' <summary>
    ''' ref is a Byte array, so the native code receives the bytes exactly as given, with no
    ''' terminator added.
    ''' </summary>
    Private Declare Function PICK_PART Lib "Nclstd" (ByVal wkTFIndex() As TFIndex, ByVal wkTFDATA() As TFDATA, _
                                ByVal wkBFIndex() As BFIndex, ByVal wkBTFDATA() As TFDATA, ByVal wkDCAPT() As DCAPT, _
                                ByVal wkS_TBL() As S_TBL, ByVal wkP_TBL() As P_TBL, ByVal ref() As Byte) As Integer
    ''' <summary>
    ''' Binds to the same export as the Byte-array form, but ref is marshalled as a null-terminated
    ''' ANSI buffer; the two forms therefore differ in whether a terminating zero byte is supplied
    ''' automatically.
    ''' </summary>
    Private Declare Function PICK_PART Lib "Nclstd" (ByVal wkTFIndex() As TFIndex, ByVal wkTFDATA() As TFDATA, _
                                ByVal wkBFIndex() As BFIndex, ByVal wkBTFDATA() As TFDATA, ByVal wkDCAPT() As DCAPT, _
                                ByVal wkS_TBL() As S_TBL, ByVal wkP_TBL() As P_TBL, <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.LPStr)> ByVal ref As String) As Integer
    ''' <summary>
    ''' PIC_P is ByRef, so the native code can fill it; MinDT is a 32-bit value passed in.
    ''' </summary>
    Private Declare Function PICK_PCK Lib "Nclstd" (ByVal wkTFIndex() As TFIndex, ByVal wkTFDATA() As TFDATA, _
                                ByVal wkBFIndex() As BFIndex, ByVal wkBTFDATA() As TFDATA, ByVal wkDCAPT() As DCAPT, _
                                ByVal wkS_TBL() As S_TBL, ByVal wkP_TBL() As P_TBL, ByRef PIC_P As PIC0_P, ByVal MinDT As Integer) As Integer
    ''' <summary>
    ''' Second form puts a PckData in the same ByRef slot as PIC0_P, so the native side reads and
    ''' writes it with the same layout expectations.
    ''' </summary>
    Private Declare Function PICK_PCK Lib "Nclstd" (ByVal wkTFIndex() As TFIndex, ByVal wkTFDATA() As TFDATA, _
                                ByVal wkBFIndex() As BFIndex, ByVal wkBTFDATA() As TFDATA, ByVal wkDCAPT() As DCAPT, _
                                ByVal wkS_TBL() As S_TBL, ByVal wkP_TBL() As P_TBL, ByRef wkDspAll As PckData, ByVal MinDT As Integer) As Integer
    ''' <summary>
    ''' rc is a ByVal RecTbl, so the native code receives a copy.
    ''' </summary>
    Private Declare Function PICK_PCKREC Lib "Nclstd" (ByVal wkTFIndex() As TFIndex, ByVal wkTFDATA() As TFDATA, _
                                ByVal wkBFIndex() As BFIndex, ByVal wkBTFDATA() As TFDATA, ByVal wkDCAPT() As DCAPT, _
                                ByVal wkS_TBL() As S_TBL, ByVal wkP_TBL() As P_TBL, ByVal rc As RecTbl) As Integer
    ''' <summary>
    ''' Has only a ByRef RecTbl, so whatever it writes comes from native state.
    ''' </summary>
    Private Declare Sub DRCPCK_GETREC Lib "Nclstd" (ByRef rec As RecTbl)
    ''' <summary>
    ''' VecCnt comes before the vec array it counts, and PIC_P is ByRef as in PICK_PCK.
    ''' </summary>
    Private Declare Function PICK_PCK2 Lib "Nclstd" (ByVal wkTFIndex() As TFIndex, ByVal wkTFDATA() As TFDATA, _
                                                    ByVal wkBFIndex() As BFIndex, ByVal wkBTFDATA() As TFDATA, ByVal wkDCAPT() As DCAPT, _
                                                    ByVal wkS_TBL() As S_TBL, ByVal wkP_TBL() As P_TBL, ByRef PIC_P As PIC0_P, _
                                                    ByVal VecCnt As Integer, ByVal vec() As VecTblN) As Integer '2014/1/20

    ''' <summary>
    ''' PICK_DATA has three forms on one export; this one passes an RP0_TBL array with pn. OP is a
    ''' Byte passed first.
    ''' </summary>
    Private Declare Function PICK_DATA Lib "Nclstd" (ByVal OP As Byte, ByVal wkTFIndex() As TFIndex, ByVal wkTFDATA() As TFDATA, _
                                ByVal wkBFIndex() As BFIndex, ByVal wkBTFDATA() As TFDATA, ByVal wkDCAPT() As DCAPT, _
                                ByVal wkS_TBL() As S_TBL, ByVal wkP_TBL() As P_TBL, ByVal pn As Integer, ByVal RP_TBL() As RP0_TBL) As Integer
    ''' <summary>
    ''' This form passes one RP0_TBL ByRef instead of an array.
    ''' </summary>
    Private Declare Function PICK_DATA Lib "Nclstd" (ByVal OP As Byte, ByVal wkTFIndex() As TFIndex, ByVal wkTFDATA() As TFDATA, _
                                ByVal wkBFIndex() As BFIndex, ByVal wkBTFDATA() As TFDATA, ByVal wkDCAPT() As DCAPT, _
                                ByVal wkS_TBL() As S_TBL, ByVal wkP_TBL() As P_TBL, ByVal pn As Integer, ByRef RP_TBL As RP0_TBL) As Integer
    ''' <summary>
    ''' This form passes one RecTbl ByRef in the same slot, so the layout expectations of that
    ''' argument apply to RecTbl too.
    ''' </summary>
    Private Declare Function PICK_DATA Lib "Nclstd" (ByVal OP As Byte, ByVal wkTFIndex() As TFIndex, ByVal wkTFDATA() As TFDATA, _
                                ByVal wkBFIndex() As BFIndex, ByVal wkBTFDATA() As TFDATA, ByVal wkDCAPT() As DCAPT, _
                                ByVal wkS_TBL() As S_TBL, ByVal wkP_TBL() As P_TBL, ByVal pn As Integer, ByRef RP_TBL As RecTbl) As Integer
    ''' <summary>
    ''' PRM is a ByRef CCHKPARA_Declare the native side can read and write.
    ''' </summary>
    Private Declare Function PICK_CCHR Lib "Nclstd" (ByVal wkTFIndex() As TFIndex, ByVal wkTFDATA() As TFDATA, _
                                ByVal wkBFIndex() As BFIndex, ByVal wkBTFDATA() As TFDATA, ByVal wkDCAPT() As DCAPT, _
                                ByVal wkS_TBL() As S_TBL, ByVal wkP_TBL() As P_TBL, ByRef PRM As CCHKPARA_Declare) As Integer
    ''' <summary>
    ''' cx and cy go in as Doubles by value, and BX and BY are ByRef Double outputs written by the
    ''' native code.
    ''' </summary>
    Private Declare Function PICK_BPT Lib "Nclstd" (ByVal wkTFIndex() As TFIndex, ByVal wkTFDATA() As TFDATA, _
                                ByVal wkBFIndex() As BFIndex, ByVal wkBTFDATA() As TFDATA, ByVal wkDCAPT() As DCAPT, _
                                ByVal wkS_TBL() As S_TBL, ByVal wkP_TBL() As P_TBL, ByVal rc() As RP0_TBL, _
                                ByVal cx As Double, ByVal cy As Double, ByRef BX As Double, ByRef BY As Double) As Integer
    ''' <summary>
    ''' rec is an RP0_TBL array with count CNT, and X and Y are Doubles.
    ''' </summary>
    Private Declare Function PICK_Branch Lib "Nclstd" (ByVal wkTFIndex() As TFIndex, ByVal wkTFDATA() As TFDATA, _
                                                       ByVal wkBFIndex() As BFIndex, ByVal wkBTFDATA() As TFDATA, ByVal wkDCAPT() As DCAPT, _
                                                       ByVal wkS_TBL() As S_TBL, ByVal wkP_TBL() As P_TBL, ByVal rec() As RP0_TBL, ByVal CNT As Integer, ByVal X As Double, ByVal Y As Double) As Integer
    ''' <summary>
    ''' rctb and ct come first, both ByRef, ahead of the seven tables.
    ''' </summary>
    Private Declare Function DRCPCK_BLK Lib "Nclstd" (ByRef rctb As RecTbl, ByRef ct As Integer, ByVal wkTFIndex() As TFIndex, _
                                                      ByVal wkTFDATA() As TFDATA, ByVal wkBFIndex() As BFIndex, ByVal wkBTFDATA() As TFDATA, ByVal wkDCAPT() As DCAPT, _
                                                      ByVal wkS_TBL() As S_TBL, ByVal wkP_TBL() As P_TBL) As Integer
    ''' <summary>
    ''' sgid is a Short and X and Y are Singles; lst and hst are ByRef Shorts written back.
    ''' </summary>
    Private Declare Function DRCPCK_VER Lib "Nclstd" (ByVal wkTFIndex() As TFIndex, ByVal wkTFDATA() As TFDATA, _
                                ByVal wkBFIndex() As BFIndex, ByVal wkBTFDATA() As TFDATA, ByVal wkDCAPT() As DCAPT, _
                                ByVal wkS_TBL() As S_TBL, ByVal wkP_TBL() As P_TBL, ByVal sgid As Short, ByVal X As Single, ByVal Y As Single, ByRef lst As Short, ByRef hst As Short) As Integer
    ''' <summary>
    ''' A Sub whose outputs flow through rc and dt. ct travels with dt, and stack_cd is a 16-bit
    ''' Short.
    ''' </summary>
    Private Declare Sub DRCPCK_REPART Lib "Nclstd" (ByVal wkTFIndex() As TFIndex, ByVal wkTFDATA() As TFDATA, _
                               ByVal wkBFIndex() As BFIndex, ByVal wkBTFDATA() As TFDATA, ByVal wkDCAPT() As DCAPT, _
                               ByVal wkS_TBL() As S_TBL, ByVal wkP_TBL() As P_TBL, ByRef rc As RP0_TBL, ByVal ly As Integer, ByRef dt As PatDptbl, ByVal ct As Integer, ByVal stack_cd As Short)
    ''' <summary>
    ''' Public. cp is a ByRef ConTbl placed before the tables, SG is a ByRef RecTbl, and mx is a
    ''' 32-bit value passed in.
    ''' </summary>
    Declare Function DRCPCK_ONE Lib "Nclstd" (ByRef cp As ConTbl, ByVal wkTFIndex() As TFIndex, ByVal wkTFDATA() As TFDATA, _
                                ByVal wkBFIndex() As BFIndex, ByVal wkBTFDATA() As TFDATA, ByVal wkDCAPT() As DCAPT, _
                                ByVal wkS_TBL() As S_TBL, ByVal wkP_TBL() As P_TBL, ByRef SG As RecTbl, ByVal mx As Integer) As Integer
    ''' <summary>
    ''' Play is a 16-bit Short first, and X and Y are Singles after the tables.
    ''' </summary>
    Private Declare Function DRCPCK_LON Lib "Nclstd" (ByVal Play As Short, ByVal wkTFIndex() As TFIndex, ByVal wkTFDATA() As TFDATA, _
                                ByVal wkBFIndex() As BFIndex, ByVal wkBTFDATA() As TFDATA, ByVal wkDCAPT() As DCAPT, _
                                ByVal wkS_TBL() As S_TBL, ByVal wkP_TBL() As P_TBL, ByVal X As Single, ByVal Y As Single) As Integer
    ''' <summary>
    ''' Same parameter types and order as DRCPCK_LON; only the export differs.
    ''' </summary>
    Private Declare Function DRCPCK_LAY Lib "Nclstd" (ByVal Play As Short, ByVal wkTFIndex() As TFIndex, ByVal wkTFDATA() As TFDATA, _
                                ByVal wkBFIndex() As BFIndex, ByVal wkBTFDATA() As TFDATA, ByVal wkDCAPT() As DCAPT, _
                                ByVal wkS_TBL() As S_TBL, ByVal wkP_TBL() As P_TBL, ByVal X As Single, ByVal Y As Single) As Integer
    ''' <summary>
    ''' wkPIN travels with CNT, and rcnt is a ByRef Integer output. msk and hcProcess are 32-bit
    ''' values at the end.
    ''' </summary>
    Private Declare Function DRCPCK_ALLPIN Lib "Nclstd" (ByVal wkPIN() As PinTbl, ByVal CNT As Integer, ByRef rcnt As Integer, ByVal wkTFIndex() As TFIndex, ByVal wkTFDATA() As TFDATA, _
                                         ByVal wkBFIndex() As BFIndex, ByVal wkBTFDATA() As TFDATA, ByVal wkDCAPT() As DCAPT, ByVal wkS_TBL() As S_TBL, ByVal wkP_TBL() As P_TBL, ByVal msk As Integer, ByVal hcProcess As Integer) As Integer
    ''' <summary>
    ''' Takes rec with ct and wkPIN with CNT, but has no rcnt output and no hcProcess argument,
    ''' unlike DRCPCK_ALLPIN.
    ''' </summary>
    Private Declare Function DRCPCK_ALLPIN2 Lib "Nclstd" (ByVal rec() As RecTbl, ByVal ct As Integer, ByVal wkPIN() As PinTbl, ByVal CNT As Integer, ByVal wkTFIndex() As TFIndex, ByVal wkTFDATA() As TFDATA, _
                                                          ByVal wkBFIndex() As BFIndex, ByVal wkBTFDATA() As TFDATA, ByVal wkDCAPT() As DCAPT, ByVal wkS_TBL() As S_TBL, ByVal wkP_TBL() As P_TBL, ByVal msk As Integer) As Integer
    ''' <summary>
    ''' Tables only, returning an Integer.
    ''' </summary>
    Private Declare Function DRCPCK_EXTRACT Lib "Nclstd" (ByVal wkTFIndex() As TFIndex, ByVal wkTFDATA() As TFDATA, _
                                         ByVal wkBFIndex() As BFIndex, ByVal wkBTFDATA() As TFDATA, ByVal wkDCAPT() As DCAPT, ByVal wkS_TBL() As S_TBL, ByVal wkP_TBL() As P_TBL) As Integer
    ''' <summary>
    ''' X and Y (Doubles), id, ly, cd, NO (a Single) and rc are all ByRef outputs; pr is the only
    ''' trailing input.
    ''' </summary>
    Private Declare Function DRCPCK_PIN2 Lib "Nclstd" (ByVal Play As Short, ByVal wkTFIndex() As TFIndex, ByVal wkTFDATA() As TFDATA, _
                                          ByVal wkBFIndex() As BFIndex, ByVal wkBTFDATA() As TFDATA, ByVal wkDCAPT() As DCAPT, _
                                          ByVal wkS_TBL() As S_TBL, ByVal wkP_TBL() As P_TBL, ByRef X As Double, ByRef Y As Double, ByRef id As Integer, ByRef ly As Short, ByRef cd As Short, ByRef NO As Single, ByRef rc As RecTbl, ByVal pr As Short) As Integer
    ''' <summary>
    ''' Same as DRCPCK_PIN2 without the trailing pr argument.
    ''' </summary>
    Private Declare Function DRCPCK_PIN3 Lib "Nclstd" (ByVal Play As Short, ByVal wkTFIndex() As TFIndex, ByVal wkTFDATA() As TFDATA, _
                                               ByVal wkBFIndex() As BFIndex, ByVal wkBTFDATA() As TFDATA, ByVal wkDCAPT() As DCAPT, _
                                               ByVal wkS_TBL() As S_TBL, ByVal wkP_TBL() As P_TBL, ByRef X As Double, ByRef Y As Double, ByRef id As Integer, ByRef ly As Short, ByRef cd As Short, ByRef NO As Single, ByRef rc As RecTbl) As Integer
    ''' <summary>
    ''' Adds a ByRef cntb with CNT, wkPIN with pcnt, and fg and msk after the coordinates of
    ''' DRCPCK_LAY.
    ''' </summary>
    Private Declare Function DRCPCK_LAY2 Lib "Nclstd" (ByVal Play As Short, ByVal wkTFIndex() As TFIndex, ByVal wkTFDATA() As TFDATA, _
                                          ByVal wkBFIndex() As BFIndex, ByVal wkBTFDATA() As TFDATA, ByVal wkDCAPT() As DCAPT, _
                                          ByVal wkS_TBL() As S_TBL, ByVal wkP_TBL() As P_TBL, ByVal X As Single, ByVal Y As Single, ByRef cntb As ConTbl, ByVal CNT As Integer, ByVal wkPIN() As PinTbl, ByVal pcnt As Integer, ByVal fg As Integer, ByVal msk As Integer) As Integer
    ''' <summary>
    ''' The window is given as four Singles, XL, yl, xh and yh, after the tables.
    ''' </summary>
    Private Declare Function DRCPCK_MAP Lib "Nclstd" (ByVal wkTFIndex() As TFIndex, ByVal wkTFDATA() As TFDATA, _
                                ByVal wkBFIndex() As BFIndex, ByVal wkBTFDATA() As TFDATA, ByVal wkDCAPT() As DCAPT, ByVal wkS_TBL() As S_TBL, ByVal wkP_TBL() As P_TBL, _
                                ByVal XL As Single, ByVal yl As Single, ByVal xh As Single, ByVal yh As Single) As Integer
    ''' <summary>
    ''' LLay is a 16-bit Short and vis a Byte; X and Y are Singles.
    ''' </summary>
    Private Declare Function DRCPCK_ALL Lib "Nclstd" (ByVal LLay As Short, ByVal vis As Byte, ByVal wkTFIndex() As TFIndex, ByVal wkTFDATA() As TFDATA, _
                                ByVal wkBFIndex() As BFIndex, ByVal wkBTFDATA() As TFDATA, ByVal wkDCAPT() As DCAPT, ByVal wkS_TBL() As S_TBL, ByVal wkP_TBL() As P_TBL, ByVal X As Single, ByVal Y As Single) As Integer
    ''' <summary>
    ''' et is a ByVal RecTbl, a copy rather than an address, with ce passed alongside.
    ''' </summary>
    Private Declare Function DRCPCK_ALLFLT Lib "Nclstd" (ByVal et As RecTbl, ByVal ce As Integer, ByVal wkTFIndex() As TFIndex, ByVal wkTFDATA() As TFDATA, _
                                ByVal wkBFIndex() As BFIndex, ByVal wkBTFDATA() As TFDATA, ByVal wkDCAPT() As DCAPT, ByVal wkS_TBL() As S_TBL, ByVal wkP_TBL() As P_TBL) As Integer


    '--------------------------------------------------
    '2014-04-28 修正　追加
    '   MLeader 追加
    Private Declare Function DRCPCK_TEMP Lib "Nclstd" (ByVal wkTFIndex() As TFIndex, ByVal wkTFDATA() As TFDATA, _
                                                        ByVal wkBFIndex() As BFIndex, ByVal wkBTFDATA() As TFDATA, ByVal wkDCAPT() As DCAPT, _
                                                        ByVal wkS_TBL() As S_TBL, ByVal wkP_TBL() As P_TBL, ByVal TF_DT() As TFDATA, ByVal CNT As Integer, _
                                                        ByRef rec As TRecTbl, ByVal mcnt As Integer, ByRef erec As RecTbl, ByVal tp As Integer) As Integer

    '--------------------------------------------------
    Private Declare Function DRCPCK_PART Lib "Nclstd" (ByVal wkTFIndex() As TFIndex, ByVal wkTFDATA() As TFDATA, ByVal wkBFIndex() As BFIndex, _
                                    ByVal wkBTFDATA() As TFDATA, ByVal wkDCAPT() As DCAPT, ByVal wkS_TBL() As S_TBL, ByVal wkP_TBL() As P_TBL, _
                                    ByRef rc As RecTbl) As Integer
    ''' <summary>
    ''' Second DRCPCK_PART form: puts an RP0_TBL ByRef where the first form takes a RecTbl.
    ''' </summary>
    Private Declare Function DRCPCK_PART Lib "Nclstd" (ByVal wkTFIndex() As TFIndex, ByVal wkTFDATA() As TFDATA, ByVal wkBFIndex() As BFIndex, _
                                    ByVal wkBTFDATA() As TFDATA, ByVal wkDCAPT() As DCAPT, ByVal wkS_TBL() As S_TBL, ByVal wkP_TBL() As P_TBL, _
                                    ByRef rc As RP0_TBL) As Integer


    ''' <summary>
    ''' Takes one hdc, unlike the DISP routines, which take two handles. wkDspAll is ByRef, TF_DT2
    ''' travels with CNT, and rec is a TRecTbl array.
    ''' </summary>
    Private Declare Function DRCDSP_TEMP Lib "Nclstd" (ByVal hdc As IntPtr, ByRef wkDspAll As DspDrc, ByVal wkTFIndex() As TFIndex, ByVal wkTFDATA() As TFDATA, _
                                ByVal wkBFIndex() As BFIndex, ByVal wkBTFDATA() As TFDATA, ByVal wkDCAPT() As DCAPT, ByVal wkS_TBL() As S_TBL, _
                                ByVal wkP_TBL() As P_TBL, ByVal TF_DT2() As TFDATA, ByVal CNT As Integer, ByVal rec() As TRecTbl, ByVal tp As Integer) As Integer


    '--------------------------------------------------
    '   Ｄ／Ｒ／Ｃ関数
    '--------------------------------------------------
    '   ●マップ
    Private Declare Function DRCMAP_ALL Lib "Nclstd" (ByVal wkTFIndex() As TFIndex, ByVal wkTFDATA() As TFDATA, _
                                ByVal wkBFIndex() As BFIndex, ByVal wkBTFDATA() As TFDATA, ByVal wkDCAPT() As DCAPT, _
                                ByVal wkS_TBL() As S_TBL, ByVal wkP_TBL() As P_TBL, ByRef DRCM As Structures_MODULE.DCR_MP, ByVal gap(,,) As Single, ByVal DCD(,,) As Short) As Integer
    ''' <summary>
    ''' gap and DCD are three-dimensional arrays. .NET stores these contiguously with the last index
    ''' varying fastest, and they reach native code as one block in that order.
    ''' </summary>
    Private Declare Sub DRCMAP_CLR Lib "Nclstd" (ByVal DC_TBL() As DCAPT, ByVal PL_TBL() As P_TBL, ByVal PNo As Integer,
                                                 ByVal gap(,,) As Single, ByVal DCD(,,) As Short)
    '   ●パターン処理
    '   ・レイヤー単位
    Private Declare Function DRCMAP_LAY Lib "Nclstd" (ByVal OP As Byte, ByVal wkTFIndex() As TFIndex, ByVal wkTFDATA() As TFDATA, _
                                ByVal wkBFIndex() As BFIndex, ByVal wkBTFDATA() As TFDATA, ByVal wkDCAPT() As DCAPT, _
                                ByVal wkS_TBL() As S_TBL, ByVal wkP_TBL() As P_TBL, ByRef ly As Byte) As Long
    ''' <summary>
    ''' DRCMAP_DATA has four forms on one export; this one passes an RP0_TBL array with CNT.
    ''' </summary>
    Private Declare Function DRCMAP_DATA Lib "Nclstd" (ByVal OP As Byte, ByVal wkTFIndex() As TFIndex, ByVal wkTFDATA() As TFDATA, _
                                ByVal wkBFIndex() As BFIndex, ByVal wkBTFDATA() As TFDATA, ByVal wkDCAPT() As DCAPT, _
                                ByVal wkS_TBL() As S_TBL, ByVal wkP_TBL() As P_TBL, ByVal CNT As Integer, ByVal rctb() As RP0_TBL) As Integer
    ''' <summary>
    ''' This form passes a single RP0_TBL ByRef.
    ''' </summary>
    Private Declare Function DRCMAP_DATA Lib "Nclstd" (ByVal OP As Byte, ByVal wkTFIndex() As TFIndex, ByVal wkTFDATA() As TFDATA, _
                                ByVal wkBFIndex() As BFIndex, ByVal wkBTFDATA() As TFDATA, ByVal wkDCAPT() As DCAPT, _
                                ByVal wkS_TBL() As S_TBL, ByVal wkP_TBL() As P_TBL, ByVal CNT As Integer, ByRef rctb As RP0_TBL) As Integer
    ''' <summary>
    ''' This form passes a RecTbl array.
    ''' </summary>
    Private Declare Function DRCMAP_DATA Lib "Nclstd" (ByVal OP As Byte, ByVal wkTFIndex() As TFIndex, ByVal wkTFDATA() As TFDATA, _
                                ByVal wkBFIndex() As BFIndex, ByVal wkBTFDATA() As TFDATA, ByVal wkDCAPT() As DCAPT, _
                                ByVal wkS_TBL() As S_TBL, ByVal wkP_TBL() As P_TBL, ByVal CNT As Integer, ByVal rctb() As RecTbl) As Integer
    ''' <summary>
    ''' This form passes a single RecTbl ByRef; all four keep OP first and CNT just before rctb.
    ''' </summary>
    Private Declare Function DRCMAP_DATA Lib "Nclstd" (ByVal OP As Byte, ByVal wkTFIndex() As TFIndex, ByVal wkTFDATA() As TFDATA, _
                                ByVal wkBFIndex() As BFIndex, ByVal wkBTFDATA() As TFDATA, ByVal wkDCAPT() As DCAPT, _
                                ByVal wkS_TBL() As S_TBL, ByVal wkP_TBL() As P_TBL, ByVal CNT As Integer, ByRef rctb As RecTbl) As Integer
    ''' <summary>
    ''' rec is one ByRef TRecTbl with count CNT, so the native side receives that record's address.
    ''' </summary>
    Private Declare Function DRCMAP_TEMP Lib "Nclstd" (ByVal OP As Byte, ByVal wkTFIndex() As TFIndex, ByVal wkTFDATA() As TFDATA, _
                                ByVal wkBFIndex() As BFIndex, ByVal wkBTFDATA() As TFDATA, ByVal wkDCAPT() As DCAPT, _
                                ByVal wkS_TBL() As S_TBL, ByVal wkP_TBL() As P_TBL, ByVal CNT As Integer, ByRef rec As TRecTbl) As Integer

    '   ・全てのレイヤー
    Private Declare Function DRCMAP_SPALL Lib "Nclstd" (ByVal tp As Byte, ByVal wkTFIndex() As TFIndex, ByVal wkTFDATA() As TFDATA, _
                                ByVal wkBFIndex() As BFIndex, ByVal wkBTFDATA() As TFDATA, ByVal wkDCAPT() As DCAPT, _
                                ByVal wkS_TBL() As S_TBL, ByVal wkP_TBL() As P_TBL, ByRef DRCM As DCR_MP, ByVal CNT As Integer, ByRef rctb As RecTbl) As Integer
    ''' <summary>
    ''' tp and OP are both Bytes, passed in that order, with rctb ByRef at the end.
    ''' </summary>
    Private Declare Function DRCMAP_SPDATA Lib "Nclstd" (ByVal tp As Byte, ByVal OP As Byte, ByVal wkTFIndex() As TFIndex, ByVal wkTFDATA() As TFDATA, _
                                ByVal wkBFIndex() As BFIndex, ByVal wkBTFDATA() As TFDATA, ByVal wkDCAPT() As DCAPT, _
                                ByVal wkS_TBL() As S_TBL, ByVal wkP_TBL() As P_TBL, ByVal CNT As Integer, ByRef rctb As RecTbl) As Integer

    '   ●スペース処理実行関数
    Private Declare Sub DRCSPC_GETJ Lib "Nclstd" (ByRef wkTFIndex As TFIndex, ByRef wkTFDATA As TFDATA)
    ''' <summary>
    ''' CNT is a ByRef Short the native code writes, so values are limited to 32767.
    ''' </summary>
    Private Declare Function DRCSPC_B2F Lib "Nclstd" (ByVal wkTFIndex() As TFIndex, ByVal wkTFDATA() As TFDATA, _
                                ByVal wkBFIndex() As BFIndex, ByVal wkBTFDATA() As TFDATA, ByVal wkDCAPT() As DCAPT, ByVal wkS_TBL() As S_TBL, ByVal wkP_TBL() As P_TBL, ByRef CNT As Short) As Integer
    ''' <summary>
    ''' All three arguments are ByRef single structures, so the native side fills them in place.
    ''' </summary>
    Private Declare Sub DRCSPC_GETF Lib "Nclstd" (ByRef BF_IX As BFIndex, ByRef BTF_DT As TFDATA, ByRef DC_TBL As DCAPT)


    ' *******************************************
    ' ** スペース処理実行関数                  **
    ' *******************************************
    Private Declare Function DRCSPC_CLS Lib "Nclstd" (ByVal TF_DT() As TFDATA, ByVal ct As Integer, ByRef crs As Crspttbl_MODULE.Crspttbl, ByVal cr As Single, ByVal mp As Single) As Integer
    ''' <summary>
    ''' dt is ByRef, with st, ed and ct as 32-bit positions; cr is a Single, and the window x1 to y2
    ''' is in Singles.
    ''' </summary>
    Private Declare Function DRCSPC_CUT Lib "Nclstd" (ByVal cr As Single, ByVal TF_IX() As TFIndex, ByRef dt As TFDATA, ByVal st As Integer, ByVal ed As Integer, ByVal ct As Integer,
                                                      ByVal lm As Short, ByVal x1 As Single, ByVal y1 As Single, ByVal x2 As Single, ByVal y2 As Single) As Integer
    ''' <summary>
    ''' Same as DRCSPC_CUT with an extra Single MR inserted before lm.
    ''' </summary>
    Private Declare Function DRCSPC_ARC Lib "Nclstd" (ByVal cr As Single, ByVal TF_IX() As TFIndex, ByRef dt As TFDATA, ByVal st As Integer, ByVal ed As Integer,
                                                      ByVal ct As Integer, ByVal MR As Single, ByVal lm As Short, ByVal x1 As Single, ByVal y1 As Single,
                                                      ByVal x2 As Single, ByVal y2 As Single) As Integer
    ''' <summary>
    ''' Four ByRef single structures, all writable by the native side.
    ''' </summary>
    Private Declare Sub DRCSPC_GETU Lib "Nclstd" (ByRef TF_IX As TFIndex, ByRef TF_DT As TFDATA, ByRef ST_TABL As S_TBL, ByRef DC_TBL As DCAPT)
    ''' <summary>
    ''' area and barea are ByRef Doubles written back; res is a Single, and PNo and olay are 32-bit.
    ''' </summary>
    Private Declare Function DRCCAL_PAT Lib "Nclstd" (ByVal wkTFIndex() As TFIndex, ByVal wkTFDATA() As TFDATA,
                                    ByVal wkBFIndex() As BFIndex, ByVal wkBTFDATA() As TFDATA, ByVal wkDCAPT() As DCAPT,
                                    ByVal wkST_TBL() As S_TBL, ByVal wkPL_TBL() As P_TBL, ByRef area As Double, ByVal res As Single, ByVal PNo As Integer, ByVal olay As Integer, ByRef barea As Double) As Integer
    ''' <summary>
    ''' PRM is a ByVal DspArc, so the native code draws from a copy, using hdc as the target handle.
    ''' </summary>
    Private Declare Function DRCCAL_DSP Lib "Nclstd" (ByVal hdc As IntPtr, ByVal PRM As DspArc) As Integer
    ''' <summary>
    ''' rc1 and rc2 are ByRef single records, so the native side can read and write both.
    ''' </summary>
    Private Declare Function DRCSPC_CRS Lib "Nclstd" (ByVal wkTFIndex() As TFIndex, ByVal wkTFDATA() As TFDATA,
                          ByVal wkBFIndex() As BFIndex, ByVal wkBTFDATA() As TFDATA, ByVal wkDCAPT() As DCAPT,
                          ByVal wkS_TBL() As S_TBL, ByVal wkP_TBL() As P_TBL, ByRef rc1 As RecTbl, ByRef rc2 As RecTbl) As Integer

    ''' <summary>
    ''' Public; crs is a ByVal Pntbl, so the native side works on a copy.
    ''' </summary>
    Declare Sub DRCSPC_GETC Lib "Nclstd" (ByVal crs As Pntbl)

    ''' <summary>
    ''' DRCSPC_JOIN has three forms on one export; this one passes lm as a Single and pflg as a
    ''' Short.
    ''' </summary>
    Private Declare Function DRCSPC_JOIN Lib "Nclstd" (ByVal wkTFIndex() As TFIndex, ByVal wkTFDATA() As TFDATA, _
                                ByVal wkBFIndex() As BFIndex, ByVal wkBTFDATA() As TFDATA, ByVal wkDCAPT() As DCAPT, ByVal wkS_TBL() As S_TBL, ByVal wkP_TBL() As P_TBL, _
                                ByVal lm As Single, ByVal pflg As Short) As Integer
    ''' <summary>
    ''' This form ends at lm and has no pflg.
    ''' </summary>
    Private Declare Function DRCSPC_JOIN Lib "Nclstd" (ByVal wkTFIndex() As TFIndex, ByVal wkTFDATA() As TFDATA, _
                                ByVal wkBFIndex() As BFIndex, ByVal wkBTFDATA() As TFDATA, ByVal wkDCAPT() As DCAPT, ByVal wkS_TBL() As S_TBL, ByVal wkP_TBL() As P_TBL, _
                                ByVal lm As Single) As Integer
    ''' <summary>
    ''' This form passes only the seven tables.
    ''' </summary>
    Private Declare Function DRCSPC_JOIN Lib "Nclstd" (ByVal wkTFIndex() As TFIndex, ByVal wkTFDATA() As TFDATA, _
                                ByVal wkBFIndex() As BFIndex, ByVal wkBTFDATA() As TFDATA, ByVal wkDCAPT() As DCAPT, ByVal wkS_TBL() As S_TBL, ByVal wkP_TBL() As P_TBL) As Integer
    ''' <summary>
    ''' sct and act are ByRef 32-bit outputs; lm is a Single passed in.
    ''' </summary>
    Private Declare Function DRCSPC_UNION Lib "Nclstd" (ByVal wkTFIndex() As TFIndex, ByVal wkTFDATA() As TFDATA, _
                                ByVal wkBFIndex() As BFIndex, ByVal wkBTFDATA() As TFDATA, ByVal wkDCAPT() As DCAPT, ByVal wkS_TBL() As S_TBL, ByVal wkP_TBL() As P_TBL, _
                                                        ByRef sct As Integer, ByRef act As Integer, ByVal lm As Single) As Integer

    ''' <summary>
    ''' PRM is a ByRef BETAPARA. dt travels with fct, DT1 and DT2 are TRecTbl arrays, and pct is a
    ''' ByRef count written back.
    ''' </summary>
    Private Declare Function DRCSPC_CPN Lib "Nclstd" (ByVal wkTFIndex() As TFIndex, ByVal wkTFDATA() As TFDATA, _
                                ByVal wkBFIndex() As BFIndex, ByVal wkBTFDATA() As TFDATA, ByVal wkDCAPT() As DCAPT, _
                                ByVal wkS_TBL() As S_TBL, ByVal wkP_TBL() As P_TBL, ByRef PRM As BETAPARA, ByVal ct As Integer, _
                                ByVal dt() As TFDATA, ByVal fct As Integer, ByVal DT1() As TRecTbl, ByVal DT2() As TRecTbl, ByRef pct As Integer) As Integer
    ''' <summary>
    ''' fnm has no MarshalAs attribute, so it follows the Declare default, ANSI. ect and fct are
    ''' ByRef outputs; cntb, rptb and ltbl each travel with their counts cct, rct and lct.
    ''' </summary>
    Private Declare Function DRCSPC_SRF Lib "Nclstd" (ByVal wkTFIndex() As TFIndex, ByVal wkTFDATA() As TFDATA, _
                                ByVal wkBFIndex() As BFIndex, ByVal wkBTFDATA() As TFDATA, ByVal wkDCAPT() As DCAPT, _
                                ByVal wkS_TBL() As S_TBL, ByVal wkP_TBL() As P_TBL, ByRef PRM As BETAPARA, ByRef ect As Integer, ByRef fct As Integer, _
                            ByVal cntb() As ConTbl, ByVal cct As Integer, ByVal rptb() As RecTbl, ByVal rct As Integer,
                                                 ByVal lx As Single, ByVal ly As Single, ByVal hx As Single,
                                                 ByVal hy As Single, ByVal hcProcess As Integer, ByVal fnm As String,
                                                 ByVal ltbl() As RecTbl, ByVal lct As Integer) As Integer '2014/1/20 add
    ''' <summary>
    ''' rpt travels with rct and dt with ct, so each array carries its own count.
    ''' </summary>
    Private Declare Function DRCSPC_GCN Lib "Nclstd" (ByVal wkTFIndex() As TFIndex, ByVal wkTFDATA() As TFDATA, _
                                ByVal wkBFIndex() As BFIndex, ByVal wkBTFDATA() As TFDATA, ByVal wkDCAPT() As DCAPT, _
                                ByVal wkS_TBL() As S_TBL, ByVal wkP_TBL() As P_TBL, ByVal rpt() As RecTbl, ByVal rct As Integer, _
                                ByVal dt() As TFDATA, ByVal ct As Integer) As Integer
    ''' <summary>
    ''' gnd is a ByRef GndTbl; ox and oy are Doubles while GX and GY are Singles.
    ''' </summary>
    Private Declare Function DRCSPC_GND Lib "Nclstd" (ByVal wkTFIndex() As TFIndex, ByVal wkTFDATA() As TFDATA, _
                                ByVal wkBFIndex() As BFIndex, ByVal wkBTFDATA() As TFDATA, ByVal wkDCAPT() As DCAPT, _
                                ByVal wkS_TBL() As S_TBL, ByVal wkP_TBL() As P_TBL, ByVal dt() As TFDATA, ByVal ct As Integer, ByRef gnd As GndTbl, ByVal ox As Double, ByVal oy As Double, ByVal GX As Single, ByVal GY As Single) As Integer
    ''' <summary>
    ''' Every argument after the tables is by value, so the Integer return is its only result to the
    ''' caller.
    ''' </summary>
    Private Declare Function DRCSPC_FSH Lib "Nclstd" (ByVal wkTFIndex() As TFIndex, ByVal wkTFDATA() As TFDATA, _
                                ByVal wkBFIndex() As BFIndex, ByVal wkBTFDATA() As TFDATA, ByVal wkDCAPT() As DCAPT, _
                                ByVal wkS_TBL() As S_TBL, ByVal wkP_TBL() As P_TBL, _
                                ByVal ptx As Double, ByVal pty As Double, ByVal pan As Single, ByVal pcd As Integer, ByVal ply As Integer, ByVal cr As Single, ByVal ox As Double, ByVal oy As Double, ByVal GX As Single, ByVal GY As Single, ByVal LNO As Integer, ByVal DCD As Integer) As Integer
    ''' <summary>
    ''' dt and tt are ByRef. st and ed are 32-bit positions, while tlf, fg and lm are Shorts.
    ''' </summary>
    Private Declare Function DRCSPC_TPR Lib "Nclstd" (ByVal OP As Byte, ByVal wkTFIndex() As TFIndex, ByVal wkTFDATA() As TFDATA, ByVal wkBFIndex() As BFIndex, ByVal wkBTFDATA() As TFDATA, _
                                ByVal wkDCAPT() As DCAPT, ByVal wkS_TBL() As S_TBL, ByVal wkP_TBL() As P_TBL, ByRef dt As TFDATA, ByVal st As Integer, ByVal ed As Integer, _
                                ByRef tt As Declare_Taper, ByVal tlf As Short, ByVal fg As Short, ByVal lm As Short, _
                                ByVal x1 As Single, ByVal y1 As Single, ByVal x2 As Single, ByVal y2 As Single) As Integer
    ''' <summary>
    ''' dt is ByRef with st and ed as 32-bit positions, the same leading shape as DRCSPC_TPR without
    ''' the taper arguments.
    ''' </summary>
    Private Declare Function DRCSPC_TPR_CHK Lib "Nclstd" (ByVal wkTFIndex() As TFIndex, ByVal wkTFDATA() As TFDATA, _
                                                          ByVal wkBFIndex() As BFIndex, ByVal wkBTFDATA() As TFDATA, ByVal wkDCAPT() As DCAPT, _
                                                          ByVal wkS_TBL() As S_TBL, ByVal wkP_TBL() As P_TBL, ByRef dt As TFDATA, _
                                                          ByVal st As Integer, ByVal ed As Integer) As Integer
    ''' <summary>
    ''' Returns a 16-bit Short and writes st through ByRef; SCD, bg, ed and PNo are Shorts.
    ''' </summary>
    Private Declare Function DRCSPC_DCD Lib "Nclstd" (ByVal wkTFIndex() As TFIndex, ByVal wkTFDATA() As TFDATA, _
                                                      ByVal wkBFIndex() As BFIndex, ByVal wkBTFDATA() As TFDATA, ByVal wkDCAPT() As DCAPT, _
                                                      ByVal wkS_TBL() As S_TBL, ByVal wkP_TBL() As P_TBL, _
                                                      ByVal SCD As Short, ByVal bg As Short, ByVal ed As Short, ByRef st As Integer, ByVal PNo As Short) As Short
    ''' <summary>
    ''' rec is ByRef with count CNT; LNO and ost are 16-bit Shorts.
    ''' </summary>
    Private Declare Function DRCSPC_EXP Lib "Nclstd" (ByVal wkTFIndex() As TFIndex, ByVal wkTFDATA() As TFDATA, _
                                                      ByVal wkBFIndex() As BFIndex, ByVal wkBTFDATA() As TFDATA, ByVal wkDCAPT() As DCAPT, _
                                                      ByVal wkS_TBL() As S_TBL, ByVal wkP_TBL() As P_TBL, ByRef rec As RecTbl,
                                                      ByVal CNT As Integer, ByVal LNO As Short, ByVal ost As Short) As Integer

    ''' <summary>
    ''' PRM is a ByRef SILKPARA and ect a ByRef count; the window lx to hy is in Singles.
    ''' </summary>
    Private Declare Function DRCSPC_SLK Lib "Nclstd" (ByVal wkTFIndex() As TFIndex, ByVal wkTFDATA() As TFDATA, _
                                                      ByVal wkBFIndex() As BFIndex, ByVal wkBTFDATA() As TFDATA, ByVal wkDCAPT() As DCAPT, _
                                                      ByVal wkS_TBL() As S_TBL, ByVal wkP_TBL() As P_TBL, _
                                                      ByRef PRM As SILKPARA, ByRef ect As Integer, ByVal lx As Single, ByVal ly As Single, ByVal hx As Single, ByVal hy As Single) As Integer

    '--------------------------------------------------
    '   ●ＤＲＣ処理実行関数
    '--------------------------------------------------
    Private Declare Sub DRCSPC_INX Lib "Nclstd" (ByVal DC_TBL() As DCAPT, ByVal ST_TABL() As S_TBL)
    ''' <summary>
    ''' DRCCHK_BATCH has three forms on one export; this one passes gap and DCD as one-dimensional
    ''' arrays, plus DPP and DREED arrays.
    ''' </summary>
    Private Declare Function DRCCHK_BATCH Lib "Nclstd" (ByVal wkTFIndex() As TFIndex, ByVal wkTFDATA() As TFDATA,
                             ByVal wkBFIndex() As BFIndex, ByVal wkBTFDATA() As TFDATA, ByVal wkDCAPT() As DCAPT,
                             ByVal wkS_TBL() As S_TBL, ByVal wkP_TBL() As P_TBL, ByVal DPP() As DCR_PP, ByVal gap() As Single, ByVal DCD() As Short,
                             ByVal DREED() As DRC_ERRDT) As Integer
    ''' <summary>
    ''' This form passes DCD as a two-dimensional Short array, marshalled as one contiguous block,
    ''' while gap stays one-dimensional.
    ''' </summary>
    Private Declare Function DRCCHK_BATCH Lib "Nclstd" (ByVal wkTFIndex() As TFIndex, ByVal wkTFDATA() As TFDATA,
                                ByVal wkBFIndex() As BFIndex, ByVal wkBTFDATA() As TFDATA, ByVal wkDCAPT() As DCAPT,
                                ByVal wkS_TBL() As S_TBL, ByVal wkP_TBL() As P_TBL, ByVal DPP() As DCR_PP, ByVal gap() As Single, ByVal DCD(,) As Short,
                                ByVal DREED() As DRC_ERRDT) As Integer
    ''' <summary>
    ''' DPP is one ByRef DCR_PP, and gap and DCD are both two-dimensional. area travels with narea
    ''' and SIG with nsig; clip and svia are 32-bit values.
    ''' </summary>
    Private Declare Function DRCCHK_BATCH Lib "Nclstd" (ByVal wkTFIndex() As TFIndex, ByVal wkTFDATA() As TFDATA,
                                ByVal wkBFIndex() As BFIndex, ByVal wkBTFDATA() As TFDATA, ByVal wkDCAPT() As DCAPT,
                                ByVal wkS_TBL() As S_TBL, ByVal wkP_TBL() As P_TBL, ByRef DPP As DCR_PP, ByVal gap(,) As Single,
                                ByVal DCD(,) As Short, ByVal clip As Integer, ByVal narea As Integer, ByVal area() As VecTbl, ByVal nsig As Integer, ByVal SIG() As RecTbl, ByVal svia As Integer) As Integer

    ''' <summary>
    ''' Takes the same arguments as the third DRCCHK_BATCH form up to SIG, without svia, and writes
    ''' minlen as a ByRef Single.
    ''' </summary>
    Private Declare Function DRCMINLEN_GET Lib "Nclstd" (ByVal wkTFIndex() As TFIndex, ByVal wkTFDATA() As TFDATA,
                             ByVal wkBFIndex() As BFIndex, ByVal wkBTFDATA() As TFDATA, ByVal wkDCAPT() As DCAPT,
                             ByVal wkS_TBL() As S_TBL, ByVal wkP_TBL() As P_TBL, ByRef DPP As DCR_PP, ByVal gap(,) As Single,
                             ByVal DCD(,) As Short, ByVal clip As Integer, ByVal narea As Integer, ByVal area() As VecTbl, ByVal nsig As Integer, ByVal SIG() As RecTbl,
                             ByRef minlen As Single) As Integer

    ''' <summary>
    ''' DPP is a ByRef DCR2_PP qualified by its module, and Lay is a Byte.
    ''' </summary>
    Private Declare Function DRCCHK_BCHSP Lib "Nclstd" (ByVal wkTFIndex() As TFIndex, ByVal wkTFDATA() As TFDATA,
                                ByVal wkBFIndex() As BFIndex, ByVal wkBTFDATA() As TFDATA, ByVal wkDCAPT() As DCAPT,
                                ByVal wkS_TBL() As S_TBL, ByVal wkP_TBL() As P_TBL, ByRef DPP As Structures_MODULE.DCR2_PP, ByVal Lay As Byte) As Integer
    '2013-12-30 成功
    '   圧迫干渉最外形点使用 Function 追加

    Private Declare Sub DRCPGS_CANCEL Lib "Nclstd" ()
    ''' <summary>
    ''' index is a 32-bit value; DRCPGS_CANCEL above has no arguments, so it acts only on native
    ''' state.
    ''' </summary>
    Private Declare Sub DRCPGS_RESET Lib "Nclstd" (ByVal index As Integer)

    ''' <summary>
    ''' max and now are ByRef 32-bit outputs for the given index, written by the native code.
    ''' </summary>
    Private Declare Sub DRCPGS_GET Lib "Nclstd" (ByVal index As Integer, ByRef max As Integer, ByRef now As Integer)

    '2013-12/24 成功
    'コードの作成
    Private Declare Function DRCCHK_TPSET Lib "Nclstd" (ByRef dt As Tapertbl) As Integer

    ''' <summary>
    ''' wkTFDATA is a single ByRef TFDATA rather than an array, unlike most routines here.
    ''' </summary>
    Private Declare Function DRCCHK_SPDATA Lib "Nclstd" (ByVal tp As Byte, ByVal wkTFIndex() As TFIndex, ByRef wkTFDATA As TFDATA,
                                                         ByVal wkBFIndex() As BFIndex, ByVal wkBTFDATA() As TFDATA, ByVal wkDCAPT() As DCAPT,
                                                         ByVal wkS_TBL() As S_TBL, ByVal wkP_TBL() As P_TBL, ByVal CNT As Integer, ByRef rctb As RecTbl) As Integer

    '--------------------------------------------------
    '2014-05-09 追加
    '   MLeader 追加
    Private Declare Function DRCCHK_TEMP Lib "Nclstd" (ByVal wkTFIndex() As TFIndex, ByVal wkTFDATA() As TFDATA, _
                                                        ByVal wkBFIndex() As BFIndex, ByVal wkBTFDATA() As TFDATA, ByVal wkDCAPT() As DCAPT, _
                                                        ByVal wkS_TBL() As S_TBL, ByVal wkP_TBL() As P_TBL, ByVal wkTFDATA2() As TFDATA, ByVal CNT As Integer, _
                                                        ByRef rec As TRecTbl, ByVal tp As Integer) As Integer

    ''' <summary>
    ''' DRCCHK_TEMP has four forms on one export; this one passes wkTFDATA2 and rec as arrays. The
    ''' form above passes rec ByRef.
    ''' </summary>
    Private Declare Function DRCCHK_TEMP Lib "Nclstd" (ByVal wkTFIndex() As TFIndex, ByVal wkTFDATA() As TFDATA, _
                                                        ByVal wkBFIndex() As BFIndex, ByVal wkBTFDATA() As TFDATA, ByVal wkDCAPT() As DCAPT, _
                                                        ByVal wkS_TBL() As S_TBL, ByVal wkP_TBL() As P_TBL, ByVal wkTFDATA2() As TFDATA, ByVal CNT As Integer, _
                                                        ByVal rec() As TRecTbl, ByVal tp As Integer) As Integer

    ''' <summary>
    ''' This form passes wkTFDATA2 and rec both ByRef as single structures.
    ''' </summary>
    Private Declare Function DRCCHK_TEMP Lib "Nclstd" (ByVal wkTFIndex() As TFIndex, ByVal wkTFDATA() As TFDATA, _
                                                        ByVal wkBFIndex() As BFIndex, ByVal wkBTFDATA() As TFDATA, ByVal wkDCAPT() As DCAPT, _
                                                        ByVal wkS_TBL() As S_TBL, ByVal wkP_TBL() As P_TBL, ByRef wkTFDATA2 As TFDATA, ByVal CNT As Integer, _
                                                        ByRef rec As TRecTbl, ByVal tp As Integer) As Integer

    ''' <summary>
    ''' This form passes wkTFDATA2 ByRef and rec as an array.
    ''' </summary>
    Private Declare Function DRCCHK_TEMP Lib "Nclstd" (ByVal wkTFIndex() As TFIndex, ByVal wkTFDATA() As TFDATA, _
                                                        ByVal wkBFIndex() As BFIndex, ByVal wkBTFDATA() As TFDATA, ByVal wkDCAPT() As DCAPT, _
                                                        ByVal wkS_TBL() As S_TBL, ByVal wkP_TBL() As P_TBL, ByRef wkTFDATA2 As TFDATA, ByVal CNT As Integer, _
                                                        ByVal rec() As TRecTbl, ByVal tp As Integer) As Integer

    ''' <summary>
    ''' DRCCHK_TEMP2 takes rec as a ByRef RecTbl, not a TRecTbl.
    ''' </summary>
    Private Declare Function DRCCHK_TEMP2 Lib "Nclstd" (ByVal wkTFIndex() As TFIndex, ByVal wkTFDATA() As TFDATA, _
                                                        ByVal wkBFIndex() As BFIndex, ByVal wkBTFDATA() As TFDATA, ByVal wkDCAPT() As DCAPT, _
                                                        ByVal wkS_TBL() As S_TBL, ByVal wkP_TBL() As P_TBL, ByRef wkTFDATA2 As TFDATA, ByVal CNT As Integer, _
                                                        ByRef rec As RecTbl, ByVal tp As Integer) As Integer


    '--------------------------------------------------
    Private Declare Function DRCPSH_EXEC Lib "Nclstd" (ByVal wkTFIndex() As TFIndex, ByVal wkTFDATA() As TFDATA, ByVal wkBFIndex() As BFIndex, _
                                    ByVal wkBTFDATA() As TFDATA, ByVal wkDCAPT() As DCAPT, ByVal wkS_TBL() As S_TBL, _
                                    ByVal wkP_TBL() As P_TBL, ByVal dt() As TFDATA, ByVal ct As Integer, _
                                    ByVal ox As Double, ByVal oy As Double, ByVal GX As Single, ByVal GY As Single, ByRef mct As Integer) As Integer    '2014/07/15 ＤＲＣ重なり試行

    '----------------------------------------------------------------------
    '	自動グラウンドマクロ
    '----------------------------------------------------------------------
    Private Declare Function AUTO_ROOT Lib "Nclstd" (ByVal wkTFIndex() As TFIndex, ByVal wkTFDATA() As TFDATA,
                                                     ByVal wkBFIndex() As BFIndex, ByVal wkBTFDATA() As TFDATA, ByVal wkDCAPT() As DCAPT,
                                                     ByVal wkS_TBL() As S_TBL, ByVal wkP_TBL() As P_TBL, ByVal NETS() As NETPARA, ByRef DRCM As Structures_MODULE.DCR_MP,
                                                     ByVal gap(,,) As Single, ByVal DCD(,,) As Short, ByRef AutoPara As AutoRoot_Declare) As Integer
    ''' <summary>
    ''' lx, ly, hx and hy are ByRef Doubles written back for the given lay; fg is a Byte.
    ''' </summary>
    Private Declare Function LayMinMax Lib "Nclstd" (ByVal wkTFIndex() As TFIndex, ByVal wkTFDATA() As TFDATA, _
                                                   ByVal wkBFIndex() As BFIndex, ByVal wkBTFDATA() As TFDATA, ByVal wkDCAPT() As DCAPT, _
                                                   ByVal wkS_TBL() As S_TBL, ByVal wkP_TBL() As P_TBL, ByVal lay As Short, ByRef lx As Double, ByRef ly As Double, ByRef hx As Double, ByRef hy As Double, ByVal fg As Byte) As Integer
    ''' <summary>
    ''' A Sub taking only the tables, so its effect lands in those arrays or in native state.
    ''' </summary>
    Private Declare Sub DataMinMax Lib "Nclstd" (ByVal wkTFIndex() As TFIndex, ByVal wkTFDATA() As TFDATA, _
                                                   ByVal wkBFIndex() As BFIndex, ByVal wkBTFDATA() As TFDATA, ByVal wkDCAPT() As DCAPT, _
                                                    ByVal wkS_TBL() As S_TBL, ByVal wkP_TBL() As P_TBL)

    ''' <summary>
    ''' Public; FR1 and TO1 are 32-bit positions into TF_DT.
    ''' </summary>
    Declare Function COM_AdjustRLine Lib "Nclstd" (ByVal TF_DT() As TFDATA, ByVal FR1 As Integer, ByVal TO1 As Integer) As Integer
    ''' <summary>
    ''' st and ed are Single arrays with no counts; NO is a 32-bit value.
    ''' </summary>
    Private Declare Function DRCCLS_PSG Lib "Nclstd" (ByVal wkTFIndex() As TFIndex, ByVal wkTFDATA() As TFDATA, _
                                ByVal wkBFIndex() As BFIndex, ByVal wkBTFDATA() As TFDATA, ByVal wkDCAPT() As DCAPT, _
                                ByVal wkS_TBL() As S_TBL, ByVal wkP_TBL() As P_TBL, ByVal NO As Integer, ByVal st() As Single, ByVal ed() As Single) As Integer
    ''' <summary>
    ''' RT is a ByVal RecTbl copy; cr and tp are 32-bit values passed in.
    ''' </summary>
    Private Declare Function DRCUPD_PSGRCTB Lib "Nclstd" (ByVal wkTFIndex() As TFIndex, ByVal wkTFDATA() As TFDATA, ByVal wkBFIndex() As BFIndex, ByVal wkBTFDATA() As TFDATA, ByVal wkDCAPT() As DCAPT, ByVal wkS_TBL() As S_TBL, ByVal wkP_TBL() As P_TBL, ByVal cr As Integer, ByVal RT As RecTbl, ByVal tp As Integer) As Integer
    ''' <summary>
    ''' cn is a ByVal ConTbl copy, with CC and tp as 32-bit values.
    ''' </summary>
    Private Declare Function DRCUPD_PSGCNTB Lib "Nclstd" (ByVal wkTFIndex() As TFIndex, ByVal wkTFDATA() As TFDATA, ByVal wkBFIndex() As BFIndex, ByVal wkBTFDATA() As TFDATA, ByVal wkDCAPT() As DCAPT, ByVal wkS_TBL() As S_TBL, ByVal wkP_TBL() As P_TBL, ByVal CC As Integer, ByVal cn As ConTbl, ByVal tp As Integer) As Integer
    ''' <summary>
    ''' rp is a ByVal RecTbl copy, with cp and ce as 32-bit values.
    ''' </summary>
    Private Declare Function DRCPCK_PSG Lib "Nclstd" (ByVal wkTFIndex() As TFIndex, ByVal wkTFDATA() As TFDATA, ByVal wkBFIndex() As BFIndex, _
                                                      ByVal wkBTFDATA() As TFDATA, ByVal wkDCAPT() As DCAPT, ByVal wkS_TBL() As S_TBL, ByVal wkP_TBL() As P_TBL, ByVal rp As RecTbl, ByVal cp As Integer, ByVal ce As Integer) As Integer
    ''' <summary>
    ''' ncol, rbuf and rc are passed by value as structures, so the native side receives copies. SG
    ''' has no MarshalAs, so the Declare default of ANSI applies.
    ''' </summary>
    Private Declare Function NETRAT_PSGGET Lib "Nclstd" (ByVal wkNETS() As NETPARA, ByVal id As Short, ByVal sid As Integer, ByVal eid As Integer, ByVal ncol As NColTbl, ByVal nNETC As Short, ByVal rbuf As RatsNest, _
                                                         ByVal fg As Short, ByVal tp As Short, ByVal vg As Short, ByVal rc As RecTbl, ByVal SG As String, _
                                                         ByVal wkTFIndex() As TFIndex, ByVal wkTFDATA() As TFDATA, _
                                                         ByVal wkBFIndex() As BFIndex, ByVal wkBTFDATA() As TFDATA, ByVal wkDCAPT() As DCAPT, _
                                                         ByVal wkS_TBL() As S_TBL, ByVal wkP_TBL() As P_TBL) As Integer
    ''' <summary>
    ''' Same as NETRAT_PSGGET with rn inserted after rc.
    ''' </summary>
    Private Declare Function NETRAT_PSGGET2 Lib "Nclstd" (ByVal wkNETS() As NETPARA, ByVal id As Short, ByVal sid As Integer, ByVal eid As Integer, ByVal ncol As NColTbl, ByVal nNETC As Short, ByVal rbuf As RatsNest, _
                                                         ByVal fg As Short, ByVal tp As Short, ByVal vg As Short, ByVal rc As RecTbl, ByVal rn As Integer, ByVal SG As String, _
                                                         ByVal wkTFIndex() As TFIndex, ByVal wkTFDATA() As TFDATA, _
                                                         ByVal wkBFIndex() As BFIndex, ByVal wkBTFDATA() As TFDATA, ByVal wkDCAPT() As DCAPT, _
                                                         ByVal wkS_TBL() As S_TBL, ByVal wkP_TBL() As P_TBL) As Integer
    ''' <summary>
    ''' Same parameter shape as NETUPD_CON: a 32-bit sr to er range, then the net array and tables.
    ''' </summary>
    Private Declare Function NETUPD_PSGCON Lib "Nclstd" (ByVal wkNETS() As NETPARA, ByVal sr As Integer, ByVal er As Integer, _
                                    ByVal wkTFIndex() As TFIndex, ByVal wkTFDATA() As TFDATA, _
                                    ByVal wkBFIndex() As BFIndex, ByVal wkBTFDATA() As TFDATA, ByVal wkDCAPT() As DCAPT, _
                                    ByVal wkS_TBL() As S_TBL, ByVal wkP_TBL() As P_TBL) As Integer
    ''' <summary>
    ''' Same parameter shape as NETUPD_ALL.
    ''' </summary>
    Private Declare Function NETUPD_PSGALL Lib "Nclstd" (ByVal wkNETS() As NETPARA, _
                                    ByVal wkTFIndex() As TFIndex, ByVal wkTFDATA() As TFDATA, _
                                    ByVal wkBFIndex() As BFIndex, ByVal wkBTFDATA() As TFDATA, ByVal wkDCAPT() As DCAPT, _
                                                         ByVal wkS_TBL() As S_TBL, ByVal wkP_TBL() As P_TBL) As Integer

    '--------------------------------------------------
    '   配線モード
    '--------------------------------------------------
    Private Declare Sub COM_SetLayerMode Lib "Nclstd" (ByVal lay() As Integer, ByVal alay() As Integer)
    ''' <summary>
    ''' Takes no arguments; COM_SetLayerMode above takes two Integer arrays, lay and alay, with no
    ''' counts.
    ''' </summary>
    Private Declare Sub COM_ClearLayerMode Lib "Nclstd" ()
    ''' <summary>
    ''' Col is a single 32-bit Integer by value.
    ''' </summary>
    Private Declare Sub COM_SetBlockColor Lib "Nclstd" (ByVal Col As Integer)
    ''' <summary>
    ''' Takes no arguments, so it can act only on native state.
    ''' </summary>
    Private Declare Sub COM_ResetBlockColor Lib "Nclstd" ()

    '--------------------------------------------------
    '   スペーシング
    '--------------------------------------------------
    Declare Function COM_DrcSPBWPN Lib "Nclstd" (ByRef mm As Single, ByVal pno As Integer) As Integer

End Class
