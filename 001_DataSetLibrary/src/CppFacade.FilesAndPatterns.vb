' Gives callers one public entry point per operation and hands each call on to a like-named member
' of this class. File and board calls, child queries and the SetFileDataBase loaders pass their
' arguments through unchanged. Most CppCom routines first run keyed commands on the CommandManager
' from DataSet.Instance(), in a fixed order, and only then call their COM_ routine. These callers
' pass Nothing for the leading table arguments. Where a callee wants one record, the caller's
' array is reduced to an element such as rc(0), so an empty array throws IndexOutOfRangeException
' before any work is done.
Option Strict Off
Option Explicit On
Imports DataSetLibrary.Common

Imports DataSetLibrary.Common.Structures_MODULE
Imports DataSetLibrary.Common.Cross_TYP_MODULE
Imports DataSetLibrary.Common.TFDATA_MODULE
Imports DataSetLibrary.Common.NETPARA_MODULE
Imports DataSetLibrary.Common.BFIndex_MODULE
Imports DataSetLibrary.Common.NETCOLOR_MODULE
Imports DataSetLibrary.Common.SigInf_MODULE

Imports DataSetLibrary.Common.Viatbl2_TYP_MODULE
Imports DataSetLibrary.Common.Crspttbl_MODULE

Imports DataSetLibrary.Common.DCAPT_MODULE
Imports DataSetLibrary.Common.S_TBL_MODULE
Imports DataSetLibrary.Common.P_TBL_MODULE


Partial Public Class CppFacade

    ''' <summary>
    ''' Each of the three file calls passes the name straight through, with no check of its own. An
    ''' empty or Nothing name reaches AddFile, RemoveFile or SetActiveFile exactly as the caller
    ''' gave it.
    ''' </summary>
    Public Sub CppAddFile(ByRef myName As String)
        Me.AddFile(myName)
    End Sub

    Public Sub CppRemoveFile(ByRef myName As String)
        Me.RemoveFile(myName)
    End Sub

    Public Sub CppSetActiveFile(ByRef myName As String)
        Me.SetActiveFile(myName)
    End Sub

#Region "CppSendCommand"
    ''' <summary>
    ''' Queues ten new command objects in this order: Apt, Stack, Layer, Bfdata, Tfix, TfdtAll,
    ''' Nets, Netc, Sig, Via2. It then calls Execute with no key. CppSendTfdt is not among them,
    ''' although many routines below run it by key.
    ''' </summary>
    Public Sub CppPutAllCommand()
        Dim cmd = DataSet.Instance().CommandManager
        cmd.Add(New Command.CppSendApt)
        cmd.Add(New Command.CppSendStack)
        cmd.Add(New Command.CppSendLayer)
        cmd.Add(New Command.CppSendBfdata)
        cmd.Add(New Command.CppSendTfix)
        cmd.Add(New Command.CppSendTfdtAll)
        cmd.Add(New Command.CppSendNets)
        cmd.Add(New Command.CppSendNetc)
        cmd.Add(New Command.CppSendSig)
        cmd.Add(New Command.CppSendVia2)
        cmd.Execute()

    End Sub
#End Region

    ''' <summary>
    ''' Ow and Cl go to SetChild in the same order, owner number first and child number second.
    ''' </summary>
    Public Sub CppSetChild(ByVal Ow As Integer, ByVal Cl As Integer)
        Me.SetChild(Ow, Cl)
    End Sub

    Public Sub CppSetOwner(ByVal myName As String, ByVal OwNo As Integer)
        Me.SetOwner(myName, OwNo)
    End Sub

    Public Sub CppBoardListAdd(ByVal myName As String)
        Me.BoardListAdd(myName)
    End Sub

    Public Sub CppBoardListClear()
        Me.BoardListClear()
    End Sub

    ''' <summary>
    ''' The four ByRef corners are the outputs. ChildSize writes into the caller's variables
    ''' directly, so the caller should read them only after the call returns.
    ''' </summary>
    Public Sub CppChildSize(ByVal lpt As Double, ByRef _x0 As Double, ByRef _y0 As Double, ByRef _x1 As Double, ByRef _y1 As Double)
        Me.ChildSize(lpt, _x0, _y0, _x1, _y1)
    End Sub

    Public Sub CppChildSize2(ByRef _x0 As Double, ByRef _y0 As Double, ByRef _x1 As Double, ByRef _y1 As Double)
        Me.ChildSize2(_x0, _y0, _x1, _y1)

    End Sub
    ''' <summary>
    ''' Only dt(0) is passed on, and any further elements are ignored. An empty array raises
    ''' IndexOutOfRangeException, and Nothing raises NullReferenceException.
    ''' </summary>
    Public Sub CppSetCross(ByVal dt() As Common.Cross_TYP)
        Me.SetCrossLay(dt(0))
    End Sub

    ''' <summary>
    ''' The three child getters pass lpt and pp unchanged. The returned TFDATA or BFIndex comes
    ''' straight from the matching Get member.
    ''' </summary>
    Public Function CppGetChildTFDt(ByVal lpt As Double, ByVal pp As Double) As Common.TFDATA
        Return Me.GetChildTFDt(lpt, pp)
    End Function

    Public Function CppGetChildPTDt(ByVal lpt As Double, ByVal pp As Double) As Common.TFDATA
        Return Me.GetChildPTDt(lpt, pp)
    End Function

    Public Function CppGetChildPTIx(ByVal lpt As Double, ByVal pp As Double) As Common.BFIndex
        Return Me.GetChildPTIx(lpt, pp)
    End Function

    'DataBase登録モジュール
    Public Function CppSetFileDataBaseTfdata(ByVal wkTFIndex() As Common.TFIndex, ByVal wkTFDATA() As Common.TFDATA, ByVal pn As Integer, ByVal Index() As Integer) As Boolean
        ' The arrays, pn and Index are handed over whole. The Boolean result is whatever
        ' SetFileDataBaseTfdata reports, and no extra check is added here.
        Return Me.SetFileDataBaseTfdata(wkTFIndex, wkTFDATA, pn, Index)
    End Function

    Public Function CppSetFileDataBaseTfdt(ByVal wkTFDATA() As Common.TFDATA, ByVal pn As Integer, ByVal Index() As Integer) As Boolean
        Return Me.SetFileDataBaseTfdt(wkTFDATA, pn, Index)
    End Function

    Public Function CppSetFileDataBaseBfdata(ByVal wkBFIndex() As Common.BFIndex, ByVal wkBTFDATA() As Common.TFDATA) As Boolean
        Return Me.SetFileDataBaseBfdata(wkBFIndex, wkBTFDATA)
    End Function

    Public Function CppSetFileDataBaseBfdt(ByVal wkBTFDATA() As Common.TFDATA) As Boolean
        Return Me.SetFileDataBaseBfdt(wkBTFDATA)
    End Function

	Public Function CppSetFileDataBaseApt(ByVal wkDCAPT() As Common.DCAPT) As Boolean
		Return Me.SetFileDataBaseApt(wkDCAPT)
	End Function

	Public Function CppSetFileDataBaseStack(ByVal wkS_TBL() As Common.S_TBL) As Boolean
		Return Me.SetFileDataBaseStack(wkS_TBL)
	End Function

	Public Function CppSetFileDataBaseLayer(ByVal wkP_TBL() As Common.P_TBL) As Boolean
		Return Me.SetFileDataBaseLayer(wkP_TBL)
	End Function

    Public Function CppSetFileDataBaseNets(ByVal wkNETDATA() As Common.NETPARA) As Boolean
        Return Me.SetFileDataBaseNets(wkNETDATA)
    End Function

    Public Function CppSetFileDataBaseNetc(ByVal wkNETCOLOR() As Common.NETCOLOR) As Boolean
        Return Me.SetFileDataBaseNetc(wkNETCOLOR)
    End Function

    ''' <summary>
    ''' count travels beside the array and is not compared with wkSigInf.Length here. The same holds
    ''' for the two Via loaders below.
    ''' </summary>
    Public Function CppSetFileDataBaseSig(ByVal wkSigInf() As Common.SigInf, ByVal count As Integer) As Boolean
        Return Me.SetFileDataBaseSig(wkSigInf, count)
    End Function

    Public Function CppSetFileDataBaseVia(ByVal wkViatbl() As Common.Viatbl, ByVal count As Integer) As Boolean
        Return Me.SetFileDataBaseVia(wkViatbl, count)
    End Function

    Public Function CppSetFileDataBaseVia2(ByVal wkViatbl2() As Common.Viatbl2, ByVal count As Integer) As Boolean
        Return Me.SetFileDataBaseVia2(wkViatbl2, count)
    End Function

    ''' <summary>
    ''' Only forwards. No command is executed around the clear.
    ''' </summary>
    Public Sub CppClearFileDataBase()
        Me.ClearFileDataBase()
    End Sub

    '40_パス検索１(クリアランス検出)
    Public Function CppComPatCly2(ByVal fml As Short, ByVal ToL As Short, ByVal rc() As RecTbl, ByRef ct As Integer, ByVal md As Short) As Integer
        ' Runs Tfix, TfdtAll, Tfdt, Layer and Via2 in that order before the search, the same
        ' sequence CppComPatAllCon2 uses.
        Dim cmd = DataSet.Instance().CommandManager
        cmd.Execute(Command.CommandKey.CppSendTfix)
        cmd.Execute(Command.CommandKey.CppSendTfdtAll)
        cmd.Execute(Command.CommandKey.CppSendTfdt)
        cmd.Execute(Command.CommandKey.CppSendLayer)
        cmd.Execute(Command.CommandKey.CppSendVia2)
        ' The three leading tables and the via table go in as Nothing, with a via count of 0. Only
        ' the first record, rc(0), is passed ByRef, and ct can be written back to the caller.
        Return Me.COM_PATCLY2(Nothing, Nothing, Nothing, fml, ToL, rc(0), ct, Nothing, 0, md)
    End Function

	'50_パス検索２(任意なの？)
	Public Function CppComPatCcd(ByRef TF_DT() As Common.TFDATA, ByVal cd As Short, ByRef rc As Common.RecTbl, ByRef ct As Integer, ByVal fg As Byte, ByVal lm As Short, ByVal x1 As Single, ByVal y1 As Single, ByVal x2 As Single, ByVal y2 As Single) As Integer
		Dim cmd = DataSet.Instance().CommandManager
        ' Only Tfix is executed here. The caller supplies the data through TF_DT, whose element 0
        ' is passed on.
        cmd.Execute(Command.CommandKey.CppSendTfix)
        Return Me.COM_PATCCD(Nothing, TF_DT(0), cd, rc, ct, fg, lm, x1, y1, x2, y2)
	End Function

    '60_パス検索４(接続情報のorまたは全?)
    Public Function CppComPatAllCon2(ByVal crs1() As Common.Crspttbl, ByVal index1 As Integer, ByVal CNT1 As Integer, ByVal crs2() As Common.Crspttbl, ByVal index2 As Integer, ByVal CNT2 As Integer, ByRef dt() As Common.TFDATA, ByRef ct As Integer, ByVal cd As Short) As Integer
        Dim cmd = DataSet.Instance().CommandManager
        cmd.Execute(Command.CommandKey.CppSendTfix)
        cmd.Execute(Command.CommandKey.CppSendTfdtAll)
        cmd.Execute(Command.CommandKey.CppSendTfdt)
        cmd.Execute(Command.CommandKey.CppSendLayer)
        cmd.Execute(Command.CommandKey.CppSendVia2)
        ' The first three table slots and the via table are passed as Nothing, with 0 for the via
        ' count. The private overload below then does the element selection.
        Return Me.COM_PATALLCON2(Nothing, Nothing, Nothing, crs1, index1, CNT1, crs2, index2, CNT2, dt, ct, cd, Nothing, 0)
    End Function

    Private Function COM_PATALLCON2(ByVal TF_IX() As Common.TFIndex, ByVal TF_DT() As Common.TFDATA, ByVal PL_TBL() As Common.P_TBL, ByVal crs1() As Common.Crspttbl, ByVal index1 As Integer, ByVal CNT1 As Integer, ByVal crs2() As Common.Crspttbl, ByVal index2 As Integer, ByVal CNT2 As Integer, ByRef dt() As Common.TFDATA, ByRef ct As Integer, ByVal cd As Short, ByVal VI_TBL() As Common.Viatbl2, ByVal nVI_TBL As Short) As Integer
        ' Picks one starting element from each cross table. For example, index1 = 2 and index2 = 0
        ' pass crs1(2) and crs2(0) along with CNT1 and CNT2. The call goes to the COM_PATALLCON2
        ' overload that takes single elements. An index past either array's end throws.
        Return COM_PATALLCON2(TF_IX, TF_DT, PL_TBL, crs1(index1), CNT1, crs2(index2), CNT2, dt(0), ct, cd, VI_TBL, nVI_TBL)
    End Function

	'70_パス検索5(パターン接続)
	Public Function CppComPatConPnt(ByRef crs As Common.Crspttbl, ByVal CNT As Integer, ByVal BX As Single, ByVal BY As Single) As Integer
		Dim cmd = DataSet.Instance().CommandManager
        ' Tfix, TfdtAll and Tfdt run before the connect-point routine. CppComPatSelPnt,
        ' CppComPatAllCut and CppComPatCross use the same three commands.
        cmd.Execute(Command.CommandKey.CppSendTfix)
        cmd.Execute(Command.CommandKey.CppSendTfdtAll)
        cmd.Execute(Command.CommandKey.CppSendTfdt)
		Return Me.COM_PATCONPNT(Nothing, crs, CNT, BX, BY)
	End Function

	'80_パス検索6(ブロック内ＳＥＬ)
	Public Function CppComPatSelPnt(ByRef crs As Common.Crspttbl, ByVal ct As Integer, ByVal rp() As Common.RecTbl, ByVal sr As Integer, ByVal er As Integer, ByVal lm As Short, ByVal x1 As Single, ByVal y1 As Single, ByVal x2 As Single, ByVal y2 As Single) As Integer
		Dim cmd = DataSet.Instance().CommandManager
        cmd.Execute(Command.CommandKey.CppSendTfix)
        cmd.Execute(Command.CommandKey.CppSendTfdtAll)
        cmd.Execute(Command.CommandKey.CppSendTfdt)
		' rp is passed as a whole array together with sr and er, unlike the routines that reduce
		' their record table to element 0.
		Return Me.COM_PATSELPNT(Nothing, Nothing, crs, ct, rp, sr, er, lm, x1, y1, x2, y2)
	End Function

	'90_パターン削除
    Public Function CppComPatAllCut(ByVal crs() As Common.Crspttbl, ByVal CNT As Integer, ByRef rec As Common.RecTbl, ByRef crc As Integer) As Integer
        Dim cmd = DataSet.Instance().CommandManager
        cmd.Execute(Command.CommandKey.CppSendTfix)
        cmd.Execute(Command.CommandKey.CppSendTfdtAll)
        cmd.Execute(Command.CommandKey.CppSendTfdt)
        ' rec and crc are ByRef, so values written by COM_PATALLCUT reach the caller.
        Return Me.COM_PATALLCUT(Nothing, crs, CNT, rec, crc)
    End Function

	'100クロス情報の更新
	Public Function CppComPatCross(ByRef rc As Common.RecTbl, ByVal sx As Double, ByVal sy As Double, ByVal ex As Double, ByVal EY As Double, ByVal fg As Integer) As Integer
		Dim cmd = DataSet.Instance().CommandManager
        cmd.Execute(Command.CommandKey.CppSendTfix)
        cmd.Execute(Command.CommandKey.CppSendTfdtAll)
        cmd.Execute(Command.CommandKey.CppSendTfdt)
        Return Me.COM_PATCROSS(Nothing, rc, sx, sy, ex, EY, fg)
    End Function

    '110長さの活性情報の設定
    Public Sub CppComPatLen(ByVal rc() As Common.RecTbl, ByVal ct As Integer, ByRef tln As Single, ByVal cr As Single, ByVal id As Integer, ByVal dm() As Double, ByRef LN As Single)
        Dim cmd = DataSet.Instance().CommandManager
        ' The CppComPatLen overloads differ in how rc is given: array, single RecTbl or RP0_TBL.
        ' Without a caller TFDATA array, each runs Tfix, TfdtAll, Tfdt and Bfdata before
        ' COM_PATLEN. tln and LN come back through ByRef.
        cmd.Execute(Command.CommandKey.CppSendTfix)
        cmd.Execute(Command.CommandKey.CppSendTfdtAll)
        cmd.Execute(Command.CommandKey.CppSendTfdt)
        cmd.Execute(Command.CommandKey.CppSendBfdata)
        Me.COM_PATLEN(Nothing, Nothing, Nothing, Nothing, rc, ct, tln, cr, id, dm, LN)
    End Sub

    '110長さの活性情報の設定
    Public Sub CppComPatLen(ByVal rc As Common.RecTbl, ByVal ct As Integer, ByRef tln As Single, ByVal cr As Single, ByVal id As Integer, ByVal dm() As Double, ByRef LN As Single)
        Dim cmd = DataSet.Instance().CommandManager
        cmd.Execute(Command.CommandKey.CppSendTfix)
        cmd.Execute(Command.CommandKey.CppSendTfdtAll)
        cmd.Execute(Command.CommandKey.CppSendTfdt)
        cmd.Execute(Command.CommandKey.CppSendBfdata)
        Me.COM_PATLEN(Nothing, Nothing, Nothing, Nothing, rc, ct, tln, cr, id, dm, LN)
    End Sub

    '110長さの活性情報の設定
    Public Sub CppComPatLen(ByRef rc As Common.RP0_TBL, ByVal ct As Integer, ByRef tln As Single, ByVal cr As Single, ByVal id As Integer, ByVal dm() As Double, ByRef LN As Single)
        Dim cmd = DataSet.Instance().CommandManager
        cmd.Execute(Command.CommandKey.CppSendTfix)
        cmd.Execute(Command.CommandKey.CppSendTfdtAll)
        cmd.Execute(Command.CommandKey.CppSendTfdt)
        cmd.Execute(Command.CommandKey.CppSendBfdata)
        Me.COM_PATLEN(Nothing, Nothing, Nothing, Nothing, rc, ct, tln, cr, id, dm, LN)
    End Sub

    Public Sub CppComPatLen(ByVal wkTFDATA() As Common.TFDATA, ByVal rc() As Common.RecTbl, ByVal ct As Integer, ByRef tln As Single, ByVal cr As Single, ByVal id As Integer, ByVal dm() As Double, ByRef LN As Single)
        Dim cmd = DataSet.Instance().CommandManager
        ' When the caller supplies wkTFDATA, only Tfix and Bfdata are executed. TfdtAll and Tfdt
        ' are skipped, and wkTFDATA fills the second COM_PATLEN argument in place of Nothing.
        cmd.Execute(Command.CommandKey.CppSendTfix)
        cmd.Execute(Command.CommandKey.CppSendBfdata)
        Me.COM_PATLEN(Nothing, wkTFDATA, Nothing, Nothing, rc, ct, tln, cr, id, dm, LN)
    End Sub
    Public Sub CppComPatLen(ByVal wkTFDATA() As Common.TFDATA, ByVal rc As Common.RecTbl, ByVal ct As Integer, ByRef tln As Single, ByVal cr As Single, ByVal id As Integer, ByVal dm() As Double, ByRef LN As Single)
        Dim cmd = DataSet.Instance().CommandManager
        cmd.Execute(Command.CommandKey.CppSendTfix)
        cmd.Execute(Command.CommandKey.CppSendBfdata)
        Me.COM_PATLEN(Nothing, wkTFDATA, Nothing, Nothing, rc, ct, tln, cr, id, dm, LN)
    End Sub

	'120レコード数の取得
	Public Function CppComPatRec(ByVal sr As Single, ByVal lay As Short) As Integer
		Dim cmd = DataSet.Instance().CommandManager
        ' Apt is executed last, after the three TF commands, and then COM_PATREC runs with sr and
        ' lay.
        cmd.Execute(Command.CommandKey.CppSendTfix)
        cmd.Execute(Command.CommandKey.CppSendTfdtAll)
        cmd.Execute(Command.CommandKey.CppSendTfdt)
        cmd.Execute(Command.CommandKey.CppSendApt)
        Return Me.COM_PATREC(Nothing, Nothing, sr, lay)
    End Function

    Public Function CppComPatRec2(ByVal wkTFDATA() As Common.TFDATA, ByVal sr As Single) As Integer
        Dim cmd = DataSet.Instance().CommandManager
        ' With a caller array, only Apt is executed before COM_PATREC2. The TF commands are
        ' skipped, as in the CppComPatLen overloads that take wkTFDATA.
        cmd.Execute(Command.CommandKey.CppSendApt)
        Return Me.COM_PATREC2(wkTFDATA, Nothing, sr)
    End Function

    Public Function CppComTprRec2(ByVal sr As Single) As Integer
        Dim cmd = DataSet.Instance().CommandManager
        ' Same command order as CppComPatRec. The record count comes from COM_TPRREC2 with both
        ' tables as Nothing.
        cmd.Execute(Command.CommandKey.CppSendTfix)
        cmd.Execute(Command.CommandKey.CppSendTfdtAll)
        cmd.Execute(Command.CommandKey.CppSendTfdt)
        cmd.Execute(Command.CommandKey.CppSendApt)
        Return Me.COM_TPRREC2(Nothing, Nothing, sr)
    End Function

    Public Function CppComTprRec2(ByVal wkTFDATA() As Common.TFDATA, ByVal sr As Single) As Integer
        Dim cmd = DataSet.Instance().CommandManager
        ' Runs only Apt, and the caller's array replaces the first table argument.
        cmd.Execute(Command.CommandKey.CppSendApt)
        Return Me.COM_TPRREC2(wkTFDATA, Nothing, sr)
    End Function

    '130信号線のマーキング
    Public Sub CppComSigPtr(ByVal rec() As Common.RecTbl, ByVal CNT As Integer, ByVal ptr As Short)

        Dim cmd = DataSet.Instance().CommandManager
        ' Tfix, TfdtAll, Tfdt and Bfdata run first. In the call that follows, rec and CNT are
        ' COM_SIGPTR's leading arguments, and the marker value ptr comes last.
        cmd.Execute(Command.CommandKey.CppSendTfix)
        cmd.Execute(Command.CommandKey.CppSendTfdtAll)
        cmd.Execute(Command.CommandKey.CppSendTfdt)
        cmd.Execute(Command.CommandKey.CppSendBfdata)
        Me.COM_SIGPTR(rec, CNT, Nothing, Nothing, Nothing, ptr)
    End Sub

    '140マーキング情報の全クリア
    Public Sub CppComClrPtr()
        Dim cmd = DataSet.Instance().CommandManager
        ' Runs the same four commands as the marking call above before clearing.
        cmd.Execute(Command.CommandKey.CppSendTfix)
        cmd.Execute(Command.CommandKey.CppSendTfdtAll)
        cmd.Execute(Command.CommandKey.CppSendTfdt)
        cmd.Execute(Command.CommandKey.CppSendBfdata)
        Me.COM_CLRPTR(Nothing, Nothing, Nothing, Nothing)
    End Sub

    '150電源抜き情報の設定
    Public Function CppComDrvPart(ByRef DAT As Common.TFDATA, ByVal ldat() As Common.TFDATA, ByVal CNT As Short) As Integer
        Dim cmd = DataSet.Instance().CommandManager
        ' The two CppComDrvPart overloads differ only in ldat: an array here, and a single ByRef
        ' element in the next one. Both run the same four commands.
        cmd.Execute(Command.CommandKey.CppSendTfix)
        cmd.Execute(Command.CommandKey.CppSendTfdtAll)
        cmd.Execute(Command.CommandKey.CppSendTfdt)
        cmd.Execute(Command.CommandKey.CppSendBfdata)
        Return Me.COM_DRVPART(Nothing, Nothing, Nothing, Nothing, DAT, ldat, CNT)
    End Function

    Public Function CppComDrvPart(ByRef DAT As Common.TFDATA, ByRef ldat As Common.TFDATA, ByVal CNT As Short) As Integer
        Dim cmd = DataSet.Instance().CommandManager
        cmd.Execute(Command.CommandKey.CppSendTfix)
        cmd.Execute(Command.CommandKey.CppSendTfdtAll)
        cmd.Execute(Command.CommandKey.CppSendTfdt)
        cmd.Execute(Command.CommandKey.CppSendBfdata)
        Return Me.COM_DRVPART(Nothing, Nothing, Nothing, Nothing, DAT, ldat, CNT)
    End Function


    Public Function CppComDrvPart2(ByRef DAT As Common.TFDATA) As Integer
        Dim cmd = DataSet.Instance().CommandManager
        cmd.Execute(Command.CommandKey.CppSendTfix)
        cmd.Execute(Command.CommandKey.CppSendTfdtAll)
        cmd.Execute(Command.CommandKey.CppSendTfdt)
        cmd.Execute(Command.CommandKey.CppSendBfdata)
        ' These locals are never assigned, so COM_DRVPART2 receives their default values. The same
        ' wkTFDATA fills both its second and fourth arguments.
        Dim wkTFIndex As TFIndex
        Dim wkTFDATA As TFDATA
        Dim wkBFIndex As BFIndex
        Return Me.COM_DRVPART2(wkTFIndex, wkTFDATA, wkBFIndex, wkTFDATA, DAT)
    End Function

    Public Function CppComDrvPart3(ByVal P1 As Integer, ByVal P2 As Integer) As Integer
        Dim cmd = DataSet.Instance().CommandManager
        cmd.Execute(Command.CommandKey.CppSendTfix)
        cmd.Execute(Command.CommandKey.CppSendTfdtAll)
        cmd.Execute(Command.CommandKey.CppSendTfdt)
        cmd.Execute(Command.CommandKey.CppSendBfdata)
        ' P1 and P2 pass through after the same four commands.
        Return Me.COM_DRVPART3(Nothing, Nothing, Nothing, Nothing, P1, P2)
    End Function

    '170RatNet数セット（性能のため追加）
    Public Function CppComSetRO(ByVal R As Integer) As Integer
        ' Forwards R only. No command is executed first.
        Return Me.COM_SetRO(R)
    End Function

    Public Function CppComSilkGen2(ByVal ly As Short, ByVal ol As Short, ByVal cd As Short, ByVal ht As Single, ByVal wd As Single, ByVal SP As Single, ByVal MR As Short, ByVal rptb() As Common.RecTbl, ByVal rct As Integer, ByVal pos As Short, ByVal kind As Integer, ByRef wang As Short, ByVal fn As Short, ByVal lflg As Short) As Integer
        ' Runs Tfix, TfdtAll, Tfdt and Bfdata. The rptb table and its count rct are passed as a
        ' whole array, and wang is returned through ByRef.
        Dim cmd = DataSet.Instance().CommandManager
        cmd.Execute(Command.CommandKey.CppSendTfix)
        cmd.Execute(Command.CommandKey.CppSendTfdtAll)
        cmd.Execute(Command.CommandKey.CppSendTfdt)
        cmd.Execute(Command.CommandKey.CppSendBfdata)
        Return Me.COM_SILKGEN2(Nothing, Nothing, Nothing, Nothing, ly, ol, cd, ht, wd, SP, MR, rptb, rct, pos, kind, wang, fn, lflg)
    End Function

    '190シルク最小幅アラーム
    Public Function CppComSilkGen(ByVal ly As Short, ByVal ol As Short, ByVal cd As Short, ByVal ht As Single, ByVal wd As Single, ByVal SP As Single, ByVal MR As Short, ByVal pos As Short, ByVal kind As Short, ByRef wang As Short, ByVal fn As Short, ByVal lflg As Short) As Integer
        ' Same sequence as CppComSilkGen2, but without a record table. Here kind is a Short rather
        ' than an Integer.
        Dim cmd = DataSet.Instance().CommandManager
        cmd.Execute(Command.CommandKey.CppSendTfix)
        cmd.Execute(Command.CommandKey.CppSendTfdtAll)
        cmd.Execute(Command.CommandKey.CppSendTfdt)
        cmd.Execute(Command.CommandKey.CppSendBfdata)
        Return Me.COM_SILKGEN(Nothing, Nothing, Nothing, Nothing, ly, ol, cd, ht, wd, SP, MR, pos, kind, wang, fn, lflg)
    End Function

    Public Function CppComCalPolygon(ByVal OP As Byte, ByVal dl As Byte, ByRef PP() As Common.RecTbl, ByVal cp As Integer) As Integer
        Dim cmd = DataSet.Instance().CommandManager
        ' Apt, not Bfdata, is the fourth command here. PP(0) is passed ByRef, so the polygon
        ' routine can change the caller's first record.
        cmd.Execute(Command.CommandKey.CppSendTfix)
        cmd.Execute(Command.CommandKey.CppSendTfdtAll)
        cmd.Execute(Command.CommandKey.CppSendTfdt)
        cmd.Execute(Command.CommandKey.CppSendApt)
        Return Me.COM_CalPolygon(Nothing, Nothing, OP, dl, PP(0), cp)
    End Function

    'ポリゴン２
    Public Function CppComCalPolygonBuf2(ByVal OP As Byte, ByVal dl As Byte, ByRef tt As Integer, ByRef ct As Integer, ByVal CNT As Integer) As Integer
        ' The three polygon-buffer calls run no commands and pass their values straight through.
        ' tt, ct and Data return through ByRef.
        Return COM_CalPolygonBuf2(OP, dl, tt, ct, CNT)
    End Function

    Public Function CppComGetPolygonBufCnt2(ByVal idx As Integer) As Integer
        Return COM_GetPolygonBufCnt2(idx)
    End Function

    Public Function CppComGetPolygonBuf2(ByVal idx As Integer, ByRef Data As Integer) As Integer
        Return COM_GetPolygonBuf2(idx, Data)
    End Function

    Public Function CppComFigin(ByVal X As Integer, ByVal Y As Integer, ByRef tbl() As Integer) As Integer
        ' Only tbl(0) is passed, ByRef, so an empty tbl throws before COM_Figin runs.
        Return COM_Figin(X, Y, tbl(0))
    End Function

End Class
