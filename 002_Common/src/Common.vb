' Defines the record layouts for signals, silk-pattern parameters and system parameters, together
' with their binary, file-record and older-layout conversions. SigInf is the current signal
' record. Its Load and Save read and write one fixed field order in which each array is preceded
' by a Short presence flag and, if present, an Int64 count checked by ReadCount. SigInf2, SigInf1
' and SigInfO hold progressively smaller older signal layouts, and each turns itself into a SigInf
' through VerUpData. SILKPARA and SYSPARA are fixed-size parameter blocks. Their _IO twins copy
' them to and from file records, and the SYSPARAOLD_n structures widen or narrow older para
' arrays.
Imports System.Runtime.InteropServices
Imports System.IO
Imports System.Drawing

''' <summary>
''' Groups the signal layouts with the private ReadCount helper, which all three Load methods use to
''' validate element counts.
''' </summary>
Public Module SigInf_MODULE
    ''' <summary>
    ''' Current signal record, which is binary-serializable through Load/Save and clonable. CNT, num
    ''' and SNO are stored as separate fields from the lengths of rpt, con and stk, and neither Load
    ''' nor Save checks that the two agree.
    ''' </summary>
    <Serializable()> _
    Public Structure SigInf
        Implements IPrimitiveData, IBinnaryIO
        Public SIG As String ' 信号名
        Public col As Integer ' フォルダ色
        Public sid As Integer ' 開始レイヤー
        Public eid As Integer ' 終了レイヤー
        Public SEL As Short ' 選択状態
        Public clr As Short '色ｾｯﾄｽｲｯﾁ (#3513)
        Public CNT As Integer ' 部品数
        Public rpt() As RecTbl				 ' 部品リスト
        Public num As Integer				 ' 端子数
        Public con() As ConTbl				 ' 端子情報
        Public SNO As Integer
        Public stk() As StackCon

        ''' <summary>
        ''' After the counts are zeroed, each array is sized from its zero count through DoReDim, so
        ''' a freshly initialized instance has non-Nothing arrays ready for Clone and Save.
        ''' </summary>
        Public Sub Initialize() Implements IPrimitiveData.Initialize

            SIG = "" ' 配列のサイズか初期化時に0になる
            col = 0
            sid = 0
            eid = 0
            SEL = 0
            clr = 0
            CNT = 0
            num = 0
            SNO = 0

            'R.2.00 デシリアライズ対応
            ReDimRpt(CNT)
            ReDimCon(num)
            ReDimStk(SNO)

        End Sub
        ''' <summary>
        ''' ReDimRpt, ReDimCon and ReDimStk pass the size and preserve flag straight to DoReDim for
        ''' their own array, so callers resize without touching the fields directly.
        ''' </summary>
        Public Sub ReDimRpt(ByVal size As Integer, Optional ByVal myPreserve As Boolean = False)
            'R.2.00 デシリアライズ対応
            DoReDim(rpt, size, myPreserve)
        End Sub
        Public Sub ReDimCon(ByVal size As Integer, Optional ByVal myPreserve As Boolean = False)
            'R.2.00 デシリアライズ対応
            DoReDim(con, size, myPreserve)
        End Sub
        Public Sub ReDimStk(ByVal size As Integer, Optional ByVal myPreserve As Boolean = False)
            'R.2.00 デシリアライズ対応
            DoReDim(stk, size, myPreserve)
        End Sub
        'R.2.00 コントロールデータ初期化サブを追加 2006/07/03---->
        Public Sub InitializeControlData() Implements IPrimitiveData.InitializeControlData
            ' Starts from the fully reset state and differs only in sid, which is set to 7 for
            ' control data.
            Initialize()
            sid = 7
        End Sub
        '<---------R.2.00

        Function SIG_GetLength() As Integer
            Return SIG.Length
        End Function
        ''' <summary>
        ''' Builds an independent instance. It resizes each destination array by passing the source
        ''' length minus one to DoReDim, then assigns elements one by one, so a source rpt with 4
        ''' entries fills BS.rpt(0) to BS.rpt(3). The source rpt and con are read without a Nothing
        ''' check, while stk is checked first.
        ''' </summary>
        Public Function Clone() As Object Implements System.ICloneable.Clone
            Dim BS As New SigInf
            Dim i As Integer
            Dim k As Integer

            ' BS is initialized first so that, when stk is Nothing, BS.stk keeps the array
            ' Initialize created instead of staying unset.
            BS.Initialize()
            'SIGの初期化はこの段階では不要
            BS.SIG = SIG
            BS.col = col			 ' フォルダ色
            BS.sid = sid			 ' 開始レイヤー
            BS.eid = eid			 ' 終了レイヤー
            BS.SEL = SEL			 ' 選択状態
            BS.clr = clr            ' 色ｾｯﾄｽｲｯﾁ (#3513)
            BS.CNT = CNT			 ' 部品数
            ReDim_UTILITY.DoReDim(BS.rpt, rpt.GetLength(0) - 1) ' 部品リスト
            ' セッティングしたものから読み込んだコピーにする
            For i = 0 To rpt.GetLength(0) - 1
                BS.rpt(i) = rpt(i)
            Next
            ReDim_UTILITY.DoReDim(BS.con, con.GetLength(0) - 1)				 ' 端子情報
            ' セッティングしたものから読み込んだコピーにする
            For k = 0 To con.GetLength(0) - 1
                BS.con(k) = con(k)
            Next
            BS.num = num			 ' 端子数
            BS.SNO = SNO
            ' When stk is absent, the copy keeps whatever ReDimStk(0) produced in BS.Initialize.
            If Not stk Is Nothing Then
                ReDim_UTILITY.DoReDim(BS.stk, stk.GetLength(0) - 1)
                For k = 0 To stk.GetLength(0) - 1
                    BS.stk(k) = stk(k)
                Next
            End If
            Return BS			' ベースコピー

        End Function

        ''' <summary>
        ''' Ordering is by signal name only, through StringUtility.CompareName with 31 as its third
        ''' argument. obj is accessed late-bound, so it must expose a SIG member.
        ''' </summary>
        Public Function CompareTo(ByVal obj As Object) As Integer Implements System.IComparable.CompareTo
            Return StringUtility.CompareName(SIG, obj.SIG, 31)
        End Function
        ''' <summary>
        ''' Accepts and ignores its arguments, which only satisfies IPrimitiveData.
        ''' </summary>
        Public Sub SetParam(ByVal ParamArray Param() As Object) Implements IPrimitiveData.SetParam
        End Sub

        ''' <summary>
        ''' Reads fields in exactly the order Save writes them: the name's byte length (Int16) and
        ''' bytes, col, sid, eid, SEL, clr and CNT, then the rpt block, num, the con block, SNO and
        ''' the stk block. Changing either method's order breaks every stored stream.
        ''' </summary>
        Public Function Load(ByRef BR As System.IO.BinaryReader) As Object Implements IBinnaryIO.Load

            Dim L_SIG As Short
            Dim L_rpt As Integer
            Dim L_con As Integer
            Dim L_stk As Integer
            L_SIG = BR.ReadInt16()
            SIG = StringUtility.GetStr(BR.ReadBytes(L_SIG))
            col = BR.ReadInt32() ' フォルダ色
            sid = BR.ReadInt32() ' 開始レイヤー
            eid = BR.ReadInt32() ' 終了レイヤー
            SEL = BR.ReadInt16() ' 選択状態
            clr = BR.ReadInt16() ' 色ｾｯﾄｽｲｯﾁ (#3513)
            CNT = BR.ReadInt32() ' 部品数
            ' Each array block begins with a Short flag. Any value above zero means a validated
            ' Int64 count and that many element records follow, while zero means nothing follows
            ' and the array becomes empty.
            L_rpt = BR.ReadInt16()
            If L_rpt > 0 Then
                ' For example, a block written as flag 1 and count 3 gives ReDim rpt(2), and three
                ' RecTbl.Load calls consume the records.
                Dim count As Long = ReadCount(BR)
                ReDim rpt(count - 1)
                For i As Integer = 0 To count - 1
                    rpt(i).Load(BR) ' 部品リスト
                Next
            Else
                ' ReDim to upper bound -1 gives a zero-length array rather than Nothing, so later
                ' Count or Length calls on it still work.
                ReDim rpt(-1)
            End If
            num = BR.ReadInt32() ' 端子数
            L_con = BR.ReadInt16()
            If L_con > 0 Then
                Dim count As Long = ReadCount(BR)
                ReDim con(count - 1)
                For i As Integer = 0 To count - 1
                    con(i).Load(BR) ' 端子情報
                Next
            Else
                ReDim con(-1)
            End If
            SNO = BR.ReadInt32()
            L_stk = BR.ReadInt16()
            If L_stk > 0 Then
                Dim count As Long = ReadCount(BR)
                ReDim stk(count - 1)
                For i As Integer = 0 To count - 1
                    stk(i).Load(BR)
                Next
            Else
                ReDim stk(-1)
            End If
            ' The result is a boxed Boolean True. Failures surface as exceptions from the reader
            ' or from ReadCount, not as a False return.
            Return True
        End Function
        ''' <summary>
        ''' Mirrors Load. The name is converted to bytes by StringUtility.PutStr and written with a
        ''' Short length prefix, and each array writes flag 1 plus an Int64 count only when it is
        ''' non-Nothing and non-empty.
        ''' </summary>
        Public Function Save(ByRef BW As System.IO.BinaryWriter) As Object Implements IBinnaryIO.Save
            Dim L_SIG() As Byte = Nothing
            Dim L_rpt As Integer
            Dim L_con As Integer
            Dim L_stk As Integer

            StringUtility.PutStr(SIG, L_SIG)
            ' The Short prefix limits the stored name to what a 16-bit length can describe, and
            ' Load reads it back with ReadInt16.
            BW.Write(CType(L_SIG.Length, Short))
            BW.Write(L_SIG)
            BW.Write(col) ' フォルダ色
            BW.Write(sid) ' 開始レイヤー
            BW.Write(eid) ' 終了レイヤー
            BW.Write(SEL) ' 選択状態
            BW.Write(clr) ' 色ｾｯﾄｽｲｯﾁ (#3513)
            BW.Write(CNT) ' 部品数
            If Not rpt Is Nothing AndAlso rpt.Count > 0 Then
                BW.Write(CType(1, Short))
                ' The count is written as Long because ReadCount reads it with ReadInt64.
                BW.Write(CType(rpt.Count, Long))
                For i As Integer = 0 To rpt.Count - 1
                    rpt(i).Save(BW) ' 部品リスト
                Next
            Else
                BW.Write(CType(0, Short))
            End If
            BW.Write(num) ' 端子数
            If Not con Is Nothing AndAlso con.Count > 0 Then
                BW.Write(CType(1, Short))
                BW.Write(CType(con.Count, Long))
                For i As Integer = 0 To con.Count - 1
                    con(i).Save(BW) ' 端子情報
                Next
            Else
                BW.Write(CType(0, Short))
            End If
            BW.Write(SNO)
            If Not stk Is Nothing AndAlso stk.Count > 0 Then
                BW.Write(CType(1, Short))
                BW.Write(CType(stk.Count, Long))
                For i As Integer = 0 To stk.Count - 1
                    stk(i).Save(BW)
                Next
            Else
                BW.Write(CType(0, Short))
            End If
            Return True
        End Function
    End Structure

    ''' <summary>
    ''' Older signal layout without SNO and stk, using RecTbl1 and ConTbl1 elements. Its stream
    ''' format matches SigInf up to the con block and ends there.
    ''' </summary>
    Public Structure SigInf2
        Implements IFixedArrayInterface, IFixedOldArrayInterface(Of SigInf), IBinnaryIO
        Public SIG As String ' 信号名
        Public col As Integer ' フォルダ色
        Public sid As Integer ' 開始レイヤー
        Public eid As Integer ' 終了レイヤー
        Public SEL As Short ' 選択状態
        Public clr As Short '色ｾｯﾄｽｲｯﾁ (#3513)
        Public CNT As Integer ' 部品数
        Public rpt() As RecTbl1				 ' 部品リスト
        Public num As Integer				 ' 端子数
        Public con() As ConTbl1			 ' 端子情報
        ''' <summary>
        ''' Initialize, Initialize1 and VerDownData do nothing, so the arrays stay Nothing until
        ''' Load or direct assignment fills them.
        ''' </summary>
        Public Sub Initialize() Implements IFixedArrayInterface.Initialize

        End Sub
        Public Sub Initialize1() Implements IFixedOldArrayInterface(Of SigInf).Initialize

        End Sub
        Public Sub VerDownData(ByVal Data As SigInf) Implements IFixedOldArrayInterface(Of SigInf).VerDownData

        End Sub
        ''' <summary>
        ''' Converts to a SigInf by copying scalars and mapping each old element field by field. cid
        ''' is set to 0 and csr to -1, the newer fields the old elements lack. The loops use CNT and
        ''' num as counts, so rpt and con must hold at least that many entries when they are
        ''' present.
        ''' </summary>
        Public Function VerUpData() As SigInf Implements IFixedOldArrayInterface(Of SigInf).VerUpData
            Dim D As SigInf = Nothing
            Dim i As Integer
            Dim k As Integer
            D.Initialize()
            'SIGの初期化はこの段階では不要
            D.SIG = SIG
            D.col = col
            D.sid = sid
            D.eid = eid
            D.SEL = SEL
            D.clr = clr
            D.CNT = CNT
            ' With CNT = 2, D.rpt gets upper bound 2, so indexes 0 and 1 are copied and index 2
            ' keeps its default value.
            ReDim D.rpt(Me.CNT) ' 部品リスト
            If Not rpt Is Nothing Then
                For i = 0 To Me.CNT - 1
                    D.rpt(i).fid = rpt(i).fid
                    D.rpt(i).bsr = rpt(i).bsr
                    D.rpt(i).ber = rpt(i).ber
                    D.rpt(i).psr = rpt(i).psr
                    D.rpt(i).PER = rpt(i).PER
                    D.rpt(i).cid = 0
                    D.rpt(i).csr = -1
                Next
            Else
                ' When the source has no part list, only slot 0 of the CNT+1 slots is initialized.
                D.rpt(0).Initialize()
            End If
            D.num = num
            ' D.con is sized through ReDimCon with num, and then the first num entries are copied,
            ' including the nested rc record and rec.
            D.ReDimCon(num)				 ' 端子情報
            If Not con Is Nothing Then
                For k = 0 To num - 1
                    D.con(k).X = con(k).X
                    D.con(k).Y = con(k).Y
                    D.con(k).F = con(k).F
                    D.con(k).id = con(k).id
                    D.con(k).ly = con(k).ly
                    D.con(k).cd = con(k).cd
                    D.con(k).NO = con(k).NO
                    D.con(k).rc.fid = con(k).rc.fid
                    D.con(k).rc.bsr = con(k).rc.bsr
                    D.con(k).rc.ber = con(k).rc.ber
                    D.con(k).rc.psr = con(k).rc.psr
                    D.con(k).rc.PER = con(k).rc.PER
                    D.con(k).rc.cid = 0
                    D.con(k).rc.csr = -1
                    D.con(k).rec = con(k).rec
                Next
            End If
            Return D
        End Function
        ''' <summary>
        ''' Reads the same field order as SigInf.Load up to the con block and stops there, with no
        ''' SNO or stk.
        ''' </summary>
        Public Function Load(ByRef BR As System.IO.BinaryReader) As Object Implements IBinnaryIO.Load

            Dim L_SIG As Short
            Dim L_rpt As Integer
            Dim L_con As Integer
            L_SIG = BR.ReadInt16()
            SIG = StringUtility.GetStr(BR.ReadBytes(L_SIG))
            col = BR.ReadInt32() ' フォルダ色
            sid = BR.ReadInt32() ' 開始レイヤー
            eid = BR.ReadInt32() ' 終了レイヤー
            SEL = BR.ReadInt16() ' 選択状態
            clr = BR.ReadInt16() ' 色ｾｯﾄｽｲｯﾁ (#3513)
            CNT = BR.ReadInt32() ' 部品数
            L_rpt = BR.ReadInt16()
            If L_rpt > 0 Then
                Dim count As Long = ReadCount(BR)
                ' This reader sizes the array with upper bound count, and the loop fills indexes 0
                ' to count-1.
                ReDim rpt(count)
                For i As Integer = 0 To count - 1
                    rpt(i).Load(BR) ' 部品リスト
                Next
            Else
                ReDim rpt(-1)
            End If
            num = BR.ReadInt32() ' 端子数
            L_con = BR.ReadInt16()
            If L_con > 0 Then
                Dim count As Long = ReadCount(BR)
                ReDim con(count)
                For i As Integer = 0 To count - 1
                    con(i).Load(BR) ' 端子情報
                Next
            Else
                ReDim con(-1)
            End If
            Return True
        End Function
        ''' <summary>
        ''' Writes the SigInf field order up to the con block. No SNO or stk is written, so only
        ''' SigInf2.Load reads this stream back.
        ''' </summary>
        Public Function Save(ByRef BW As System.IO.BinaryWriter) As Object Implements IBinnaryIO.Save
            Dim L_SIG() As Byte = New Byte() {}
            Dim L_rpt As Integer
            Dim L_con As Integer
            StringUtility.PutStr(SIG, L_SIG)
            BW.Write(CType(L_SIG.Length, Short))
            BW.Write(L_SIG)
            BW.Write(col) ' フォルダ色
            BW.Write(sid) ' 開始レイヤー
            BW.Write(eid) ' 終了レイヤー
            BW.Write(SEL) ' 選択状態
            BW.Write(clr) ' 色ｾｯﾄｽｲｯﾁ (#3513)
            BW.Write(CNT) ' 部品数
            If Not rpt Is Nothing AndAlso rpt.Count > 0 Then

                BW.Write(CType(1, Short))
                BW.Write(CType(rpt.Count, Long))
                For i As Integer = 0 To rpt.Count - 1
                    rpt(i).Save(BW) ' 部品リスト
                Next
            Else
                BW.Write(CType(0, Short))
            End If
            BW.Write(num) ' 端子数
            If Not con Is Nothing AndAlso con.Count > 0 Then
                BW.Write(CType(1, Short))
                BW.Write(CType(con.Count, Long))
                For i As Integer = 0 To con.Count - 1
                    con(i).Save(BW) ' 端子情報
                Next
            Else
                BW.Write(CType(0, Short))
            End If
            Return True
        End Function
    End Structure
    ''' <summary>
    ''' Older signal layout with only a part list and no terminals.
    ''' </summary>
    Public Structure SigInf1
        Implements IFixedArrayInterface, IFixedOldArrayInterface(Of SigInf), IBinnaryIO
        Public SIG As String ' 信号名
        Public col As Integer ' フォルダ色
        Public sid As Integer ' 開始レイヤー
        Public eid As Integer ' 終了レイヤー
        Public SEL As Short ' 選択状態
        Public clr As Short '色ｾｯﾄｽｲｯﾁ (#3513)
        Public CNT As Integer ' 部品数
        Public rpt() As RecTbl1				 ' 部品リスト
        Public Sub Initialize() Implements IFixedArrayInterface.Initialize

        End Sub
        Public Sub Initialize1() Implements IFixedOldArrayInterface(Of SigInf).Initialize

        End Sub
        Public Sub VerDownData(ByVal Data As SigInf) Implements IFixedOldArrayInterface(Of SigInf).VerDownData

        End Sub
        ''' <summary>
        ''' Sizes D.rpt from the actual rpt length rather than CNT, so rpt must be non-Nothing here.
        ''' Terminals are left empty because this layout never stored any.
        ''' </summary>
        Public Function VerUpData() As SigInf Implements IFixedOldArrayInterface(Of SigInf).VerUpData
            Dim D As SigInf = Nothing
            Dim i As Integer
            D.Initialize()
            'SIGの初期化はこの段階では不要
            D.SIG = SIG
            D.col = col
            D.sid = sid
            D.eid = eid
            D.SEL = SEL
            D.clr = clr
            D.CNT = CNT

            ' For example, rpt.Length 5 gives ReDimRpt(4), which gives indexes 0 to 4 to match the
            ' copy loop.
            D.ReDimRpt(rpt.Length - 1) ' 部品リスト
            For i = 0 To rpt.Length - 1
                D.rpt(i).fid = rpt(i).fid
                D.rpt(i).bsr = rpt(i).bsr
                D.rpt(i).ber = rpt(i).ber
                D.rpt(i).psr = rpt(i).psr
                D.rpt(i).PER = rpt(i).PER
                D.rpt(i).cid = 0
                D.rpt(i).csr = -1
            Next
            D.num = 0
            D.ReDimCon(-1)				 ' 端子情報

            Return D
        End Function
        ''' <summary>
        ''' Reads the SigInf field order through the rpt block only.
        ''' </summary>
        Public Function Load(ByRef BR As System.IO.BinaryReader) As Object Implements IBinnaryIO.Load

            Dim L_SIG As Short
            Dim L_rpt As Integer
            L_SIG = BR.ReadInt16()
            SIG = StringUtility.GetStr(BR.ReadBytes(L_SIG))
            col = BR.ReadInt32() ' フォルダ色
            sid = BR.ReadInt32() ' 開始レイヤー
            eid = BR.ReadInt32() ' 終了レイヤー
            SEL = BR.ReadInt16() ' 選択状態
            clr = BR.ReadInt16() ' 色ｾｯﾄｽｲｯﾁ (#3513)
            CNT = BR.ReadInt32() ' 部品数
            L_rpt = BR.ReadInt16()
            If L_rpt > 0 Then
                Dim count As Long = ReadCount(BR)
                ReDim rpt(count)
                For i As Integer = 0 To count - 1
                    rpt(i).Load(BR) ' 部品リスト
                Next
            Else
                ReDim rpt(-1)
            End If
            Return True
        End Function
        ''' <summary>
        ''' Writes the SigInf field order through the rpt block only, so SigInf1.Load reads it back.
        ''' </summary>
        Public Function Save(ByRef BW As System.IO.BinaryWriter) As Object Implements IBinnaryIO.Save
            Dim L_SIG() As Byte = New Byte() {}
            Dim L_rpt As Integer
            StringUtility.PutStr(SIG, L_SIG)
            BW.Write(CType(L_SIG.Length, Short))
            BW.Write(L_SIG)
            BW.Write(col) ' フォルダ色
            BW.Write(sid) ' 開始レイヤー
            BW.Write(eid) ' 終了レイヤー
            BW.Write(SEL) ' 選択状態
            BW.Write(clr) ' 色ｾｯﾄｽｲｯﾁ (#3513)
            BW.Write(CNT) ' 部品数
            If Not rpt Is Nothing AndAlso rpt.Count > 0 Then

                BW.Write(CType(1, Short))
                BW.Write(CType(rpt.Count, Long))
                For i As Integer = 0 To rpt.Count - 1
                    rpt(i).Save(BW) ' 部品リスト
                Next
            Else
                BW.Write(CType(0, Short))
            End If
            Return True
        End Function
    End Structure

    ''' <summary>
    ''' Oldest signal layout, with no clr field and no binary Load/Save. It only initializes itself
    ''' and converts up to SigInf.
    ''' </summary>
    Public Structure SigInfO
        Implements IFixedArrayInterface, IFixedOldArrayInterface(Of SigInf)
        ' 信号情報
        Public SIG As String	 ' 信号名
        Public col As Integer	 ' フォルダ色
        Public sid As Integer	 ' 開始レイヤー
        Public eid As Integer	 ' 終了レイヤー
        Public SEL As Short		 ' 選択状態
        Public CNT As Integer	 ' 部品数
        Public rpt() As RecTbl1				 ' 部品リスト

        ''' <summary>
        ''' Unlike the other old layouts, this one resets its fields and gives rpt an empty array
        ''' through DoReDim with -1.
        ''' </summary>
        Public Sub Initialize() Implements IFixedArrayInterface.Initialize

            SIG = ""
            col = 0
            sid = 0
            eid = 0
            SEL = 0
            CNT = 0
            ReDim_UTILITY.DoReDim(rpt, -1)
        End Sub
        Public Sub Initialize1() Implements IFixedOldArrayInterface(Of SigInf).Initialize
        End Sub
        Public Sub VerDownData(ByVal Data As SigInf) Implements IFixedOldArrayInterface(Of SigInf).VerDownData
        End Sub
        Public Function VerUpData() As SigInf Implements IFixedOldArrayInterface(Of SigInf).VerUpData
            Dim D As SigInf = Nothing
            Dim i As Integer
            D.Initialize()
            'SIGの初期化はこの段階では不要
            D.SIG = SIG
            D.col = col
            D.sid = sid
            D.eid = eid
            D.SEL = SEL
            ' This layout has no clr, so the converted record always receives 255.
            D.clr = 255
            D.CNT = CNT
            D.ReDimRpt(rpt.Length - 1) ' 部品リスト
            For i = 0 To rpt.Length - 1
                D.rpt(i).fid = rpt(i).fid
                D.rpt(i).bsr = rpt(i).bsr
                D.rpt(i).ber = rpt(i).ber
                D.rpt(i).psr = rpt(i).psr
                D.rpt(i).PER = rpt(i).PER
                D.rpt(i).cid = 0
                D.rpt(i).csr = -1
            Next
            D.num = 0
            D.ReDimCon(-1)				 ' 端子情報
            Return D
        End Function
    End Structure
    ''' <summary>
    ''' Serializable mirror of SigInf's fields with lower-case names. _Memo is marked NonSerialized,
    ''' so runtime serialization skips it.
    ''' </summary>
    <Serializable()> _
    Public Structure SigInfB
        <NonSerialized()> _
        Private _Memo As String
        Public sig As String ' 信号名
        Public col As Integer ' フォルダ色
        Public sid As Integer ' 開始レイヤー
        Public eid As Integer ' 終了レイヤー
        Public sel As Short ' 選択状態
        Public clr As Short '色ｾｯﾄｽｲｯﾁ (#3513)
        Public cnt As Integer ' 部品数
        Public rpt() As RecTbl				 ' 部品リスト
        Public num As Integer				 ' 端子数
        Public con() As ConTbl				 ' 端子情報
        Public sno As Integer							' 回路信号№
        Public stk() As StackCon
    End Structure

    ''' <summary>
    ''' Validates the Int64 element count that Save writes before any array is allocated. The count
    ''' must be non-negative and at most Integer.MaxValue - 1. On a seekable stream it also cannot
    ''' exceed the unread bytes, so with Length 100 and Position 90 a count of 12 raises
    ''' InvalidDataException while 10 passes. Non-seekable streams get only the first bound.
    ''' </summary>
    Private Function ReadCount(ByVal BR As System.IO.BinaryReader) As Long
        Dim count As Long = BR.ReadInt64()
        Dim limit As Long = Integer.MaxValue - 1
        If BR.BaseStream.CanSeek Then
            limit = Math.Min(limit, BR.BaseStream.Length - BR.BaseStream.Position)
        End If
        If count < 0 OrElse count > limit Then
            Throw New InvalidDataException()
        End If
        Return count
    End Function


End Module
''' <summary>
''' Silk-pattern parameter block plus a file-record twin that copies it field by field.
''' </summary>
Public Module SILKPARA_MODULE
    '------------------------------------------------------------
    '	シルクパターン生成パラメータ
    '	（共通：操作,開口転送,データ検査用）
    '------------------------------------------------------------
    Private Const dummy_Size As Integer = 3
    ''' <summary>
    ''' The sizes are array upper bounds, so each array holds one more element than its constant: 4
    ''' dummy bytes, 256 sly bytes, 256 rly bytes and 2 clr singles.
    ''' </summary>
    Private Const sly_Size As Integer = 255
    Private Const rly_Size As Integer = 255
    Private Const clr_Size As Integer = 1
    Private Const pnmStr_Size As Integer = 24
    Public Structure SILKPARA
        Implements IFixedArrayInterface
        Public flg As Byte				 '開口反転フラグ
        Public ply As Byte				 '1=POS,0=NEG
        Public chr_Renamed As Byte				 'ペン間隔(0.05mm)
        Public stk As Byte				 '開口段数
        ''' <summary>
        ''' SizeConst is the constant plus one, so it matches the element count that ReDim creates
        ''' in Initialize. Initialize must run before marshaling so that the arrays exist with those
        ''' lengths.
        ''' </summary>
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=dummy_Size + 1), VBFixedArray(dummy_Size)> Public dummy() As Byte '予備
        Public oly As Short				 '外層数(1,2)
        Public ely As Short				 '開口編集層数
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=sly_Size + 1), VBFixedArray(sly_Size)> Public sly() As Byte '開口編集層配列
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=rly_Size + 1), VBFixedArray(rly_Size)> Public rly() As Byte '描画層配列
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=clr_Size + 1), VBFixedArray(clr_Size)> Public clr() As Single '色選択スイッチ
        Public skp As Single			 '部品空隙(0.1mm単位)
        <VBFixedString(pnmStr_Size)> Public pnm As String	' 開口テープネーム -->18->24
        Public Sub Initialize() Implements IFixedArrayInterface.Initialize
            ReDim dummy(dummy_Size)
            ReDim sly(sly_Size)
            ReDim rly(rly_Size)
            ReDim clr(clr_Size)
            ' pnm is filled with 24 spaces, which matches its VBFixedString width.
            pnm = Space(pnmStr_Size)
        End Sub
    End Structure
    ''' <summary>
    ''' File-record form of SILKPARA. The VBFixedArray and VBFixedString attributes fix the array
    ''' and string sizes that VB file I/O uses for the record.
    ''' </summary>
    Public Structure SILKPARA_IO
        Implements IFixedArrayFileIO(Of SILKPARA)
        Public flg As Byte				 '開口反転フラグ
        Public ply As Byte				 '1=POS,0=NEG
        Public chr_Renamed As Byte				 'ペン間隔(0.05mm)
        Public stk As Byte				 '開口段数
        <VBFixedArray(dummy_Size)> Public dummy() As Byte '予備
        Public oly As Short				 '外層数(1,2)
        Public ely As Short				 '開口編集層数
        <VBFixedArray(sly_Size)> Public sly() As Byte '開口編集層配列
        <VBFixedArray(rly_Size)> Public rly() As Byte '描画層配列
        <VBFixedArray(clr_Size)> Public clr() As Single '色選択スイッチ
        Public skp As Single			 '部品空隙(0.1mm単位)
        <VBFixedString(pnmStr_Size)> Public pnm As String	' 開口テープネーム -->18->24
        ''' <summary>
        ''' Only the arrays are created here. pnm is left unset, and its stored width comes from the
        ''' VBFixedString attribute.
        ''' </summary>
        Public Sub Initialize() Implements IFixedArrayFileIO(Of SILKPARA).Initialize
            ReDim dummy(dummy_Size)
            ReDim sly(sly_Size)
            ReDim rly(rly_Size)
            ReDim clr(clr_Size)
        End Sub
        ''' <summary>
        ''' Each loop runs over toData's array lengths, so toData must already be initialized and
        ''' this record's arrays must be at least as long.
        ''' </summary>
        Public Sub FromAccessData(ByRef toData As SILKPARA) Implements IFixedArrayFileIO(Of SILKPARA).FromAccessData
            Dim i As Integer
            Dim k As Integer
            Dim m As Integer
            Dim n As Integer
            toData.flg = flg
            toData.ply = ply
            toData.chr_Renamed = chr_Renamed
            toData.stk = stk
            For i = 0 To toData.dummy.GetLength(0) - 1
                toData.dummy(i) = dummy(i)
            Next
            toData.oly = oly
            toData.ely = ely
            For k = 0 To toData.sly.GetLength(0) - 1
                toData.sly(k) = sly(k)
            Next
            For m = 0 To toData.rly.GetLength(0) - 1
                toData.rly(m) = rly(m)
            Next
            For n = 0 To toData.clr.GetLength(0) - 1
                toData.clr(n) = clr(n)
            Next
            toData.skp = skp
            toData.pnm = pnm
        End Sub
        ''' <summary>
        ''' The reverse copy runs each loop over this record's own array lengths, so Initialize must
        ''' have run and fromData's arrays must be at least as long.
        ''' </summary>
        Public Sub ToAccessData(ByRef fromData As SILKPARA) Implements IFixedArrayFileIO(Of SILKPARA).ToAccessData
            Dim i As Integer
            Dim k As Integer
            Dim m As Integer
            Dim n As Integer
            flg = fromData.flg
            ply = fromData.ply
            chr_Renamed = fromData.chr_Renamed
            stk = fromData.stk
            For i = 0 To dummy.GetLength(0) - 1
                dummy(i) = fromData.dummy(i)
            Next
            oly = fromData.oly
            ely = fromData.ely
            For k = 0 To sly.GetLength(0) - 1
                sly(k) = fromData.sly(k)
            Next
            For m = 0 To rly.GetLength(0) - 1
                rly(m) = fromData.rly(m)
            Next
            For n = 0 To clr.GetLength(0) - 1
                clr(n) = fromData.clr(n)
            Next
            skp = fromData.skp
            pnm = fromData.pnm
        End Sub
    End Structure
End Module
''' <summary>
''' System parameter block, the older layouts it converts from, and its file-record form.
''' </summary>
Public Module SYSPARA_MODULE
    '------------------------------------------------------------
    '	■システムパラメータ
    '		（共通：操作,開口転送,データ検査用）
    '------------------------------------------------------------
    Private Const GRD_Index0 As Integer = 1
    ''' <summary>
    ''' GRD_Index0 and GRD_Index1 are the upper bounds of GRD's two dimensions, giving 2 x 11
    ''' singles. COM_Size and para_Size are upper bounds giving 3 strings and 13 singles, and
    ''' COMStr_Size is each string's width.
    ''' </summary>
    Private Const GRD_Index1 As Integer = 10
    Private Const COM_Size As Integer = 2
    Private Const COMStr_Size As Integer = 50
    Private Const para_Size As Integer = 12
    Public Structure SYSPARA
        Implements IFixedArrayInterface
        ': GRD(0,1)							: ▼表示領域(X座標下限,上限)
        '          (2,3)							: 表示領域(Y　　上限,下限)
        '  	GRD(0,0)=0						: クロスカーソル
        '			 1						: グリッドカーソル(格子点)
        '	        ... ...
        '			 10						: グリッドカーソル(格子点:1/10)
        <VBFixedArray(GRD_Index0, GRD_Index1)> Public GRD(,) As Single	' 表示領域

        ''' <summary>
        ''' Each COM entry is set to 50 spaces by Initialize, so a fresh record always holds
        ''' fixed-width strings.
        ''' </summary>
        <VBFixedArray(COM_Size)> Public COM() As String	' 20文字(X50) -->0 'COM(0) : 開口原点座標
        '			 1						: スキャナ原点座標
        '	COM(2) : 機種(自動判別時は"AUTO DETECT")
        <VBFixedArray(para_Size)> Public para() As Single				' パラメータ１
        ':	0 : 開口転送ＣＯＭｂａｕｄ(1位:0,ASCII)
        '				(1位:1,Binary)
        '	1 : 基準穴ｘ０(X[mm])
        '	2 : 基準穴ｙ０(Y[mm])
        '	3 : si16.0設定ϑ   (X[mm])			'No.3033
        '	4 : 開口転送ＣＯＭｂａｕｄ(1位:0,ASCII)
        '				(2位:1,Binary)
        '	5 : X軸スケール(倍)
        '	6 : Y軸スケール(倍)

        Public Sub Initialize() Implements IFixedArrayInterface.Initialize
            ' Arrays are created here rather than at declaration, so every other method assumes
            ' Initialize has run first.
            ReDim GRD(GRD_Index0, GRD_Index1)
            ReDim COM(COM_Size)
            ReDim para(para_Size)
            Dim i As Integer
            For i = 0 To COM.GetLength(0) - 1
                COM(i) = Space(COMStr_Size)
            Next
        End Sub
    End Structure
    '================================================================================
    '   機能        : システムパラメータ変換構造体
    '
    '	Ver々バージョン(Ver)
    '  202301    'global仕様変更
    Public Structure SYSPARAOLD_2
        Implements IFixedOldArrayInterface(Of SYSPARA)
        ': GRD(0,1)							: ▼表示領域(X座標下限,上限)
        '          (2,3)							: 表示領域(Y　　上限,下限)
        '  	GRD(0,0)=0						: クロスカーソル
        '			 1						: グリッドカーソル(格子点)
        '	        ... ...
        '			 10						: グリッドカーソル(格子点:1/10)
        <VBFixedArray(GRD_Index0, GRD_Index1)> Public GRD(,) As Single	' 表示領域

        ''' <summary>
        ''' This layout keeps para with upper bound para_Size - 1, which is 12 singles, one fewer
        ''' than SYSPARA. Its COM strings are not padded by Initialize.
        ''' </summary>
        <VBFixedArray(COM_Size), VBFixedString(COMStr_Size)> Public COM() As String	' 20文字(X50) -->0 'COM(0) : 開口原点座標
        '			 1						: スキャナ原点座標
        '	COM(2) : 機種(自動判別時は"AUTO DETECT")
        <VBFixedArray(para_Size - 1)> Public para() As Single				' パラメータ１
        ':	0 : 開口転送ＣＯＭｂａｕｄ(1位:0,ASCII)(1位:1,Binary)
        '	1 : 基準穴ｘ０(X[mm])
        '	2 : 基準穴ｙ０(Y[mm])
        '	3 : si16.0設定ϑ   (X[mm])
        '	4 : 開口転送ＣＯＭｂａｕｄ(1位:0,ASCII)(2位:1,Binary)
        '	5 : X軸スケール(倍)
        '	6 : Y軸スケール(倍)
        Public Sub Initialize() Implements IFixedOldArrayInterface(Of SYSPARA).Initialize
            ReDim GRD(GRD_Index0, GRD_Index1)
            ReDim COM(COM_Size)
            ReDim para(para_Size - 1)
        End Sub
        ''' <summary>
        ''' Widens to SYSPARA. GRD and COM are copied whole, para(0) to para(11) are copied, and the
        ''' new last slot para(12) is set to 0.
        ''' </summary>
        Public Function VerUpData() As SYSPARA Implements IFixedOldArrayInterface(Of SYSPARA).VerUpData
            Dim D As New SYSPARA
            Dim i As Integer
            D.Initialize()
            For i = 0 To GRD_Index0
                For k As Integer = 0 To GRD_Index1
                    D.GRD(i, k) = GRD(i, k)
                Next
            Next
            ' COM(1), COM(2)
            For i = 0 To COM_Size
                D.COM(i) = COM(i)
            Next
            ' para(0) - para(11) 追加 para(12)
            For i = 0 To para_Size - 1
                D.para(i) = para(i)
            Next
            D.para(para_Size) = 0.0# ' 将来用 para(12)
            Return D
        End Function
        ''' <summary>
        ''' Narrows from SYSPARA by copying the same ranges into this record's already initialized
        ''' arrays. para(12) is dropped.
        ''' </summary>
        Public Sub VerDownData(ByVal Data As SYSPARA) Implements IFixedOldArrayInterface(Of SYSPARA).VerDownData
            Dim i As Integer
            For i = 0 To GRD_Index0
                For k As Integer = 0 To GRD_Index1
                    GRD(i, k) = Data.GRD(i, k)
                Next
            Next
            ' COM(1), COM(2)
            For i = 0 To COM_Size
                COM(i) = Data.COM(i)
            Next
            ' para(0) - para(11)
            For i = 0 To para_Size - 1
                para(i) = Data.para(i)
            Next
        End Sub
    End Structure
    '================================================================================
    '   機能        : システムパラメータ変換構造体
    '
    '	Ver々バージョン(Ver)
    '  2.00    'global仕様変更

    Public Structure SYSPARAOLD_1
        Implements IFixedOldArrayInterface(Of SYSPARA)
        ': GRD(0,1)							: ▼表示領域(X座標下限,上限)
        '          (2,3)							: 表示領域(Y　　上限,下限)
        '  	GRD(0,0)=0						: クロスカーソル
        '			 1						: グリッドカーソル(格子点)
        '	        ... ...
        '			 10						: グリッドカーソル(格子点:1/10)
        <VBFixedArray(GRD_Index0, GRD_Index1)> Public GRD(,) As Single	' 表示領域

        ''' <summary>
        ''' This oldest layout sizes para with GRD_Index1 as its upper bound, which gives 11
        ''' singles, para(0) to para(10).
        ''' </summary>
        <VBFixedArray(COM_Size), VBFixedString(COMStr_Size)> Public COM() As String	' 20文字(X50) -->0 'COM(0) : 開口原点座標
        '			 1						: スキャナ原点座標
        '	COM(2) : 機種(自動判別時は"AUTO DETECT")
        <VBFixedArray(GRD_Index1)> Public para() As Single				' パラメータ１
        ':	0 : 開口転送ＣＯＭｂａｕｄ(1位:0,ASCII)(1位:1,Binary)
        '	1 : 基準穴ｘ０(X[mm])
        '	2 : 基準穴ｙ０(Y[mm])
        '	3 : si16.0設定ϑ   (X[mm])
        '	4 : 開口転送ＣＯＭｂａｕｄ(1位:0,ASCII)(2位:1,Binary)
        '	5 : X軸スケール(倍)
        '	6 : Y軸スケール(倍)
        Public Sub Initialize() Implements IFixedOldArrayInterface(Of SYSPARA).Initialize

            ReDim GRD(GRD_Index0, GRD_Index1)
            ReDim COM(COM_Size)
            ReDim para(GRD_Index1)
        End Sub
        ''' <summary>
        ''' Widens to SYSPARA. para(0) to para(10) are copied, para(11) is given 1000 and para(12)
        ''' is given 0, because this layout stored neither.
        ''' </summary>
        Public Function VerUpData() As SYSPARA Implements IFixedOldArrayInterface(Of SYSPARA).VerUpData
            Dim D As New SYSPARA
            D.Initialize()
            ' GRD(2, 11)
            Dim i As Integer
            For i = 0 To GRD_Index0
                For k As Integer = 0 To GRD_Index1
                    D.GRD(i, k) = GRD(i, k)
                Next
            Next
            ' COM(3)
            For i = 0 To COM_Size
                D.COM(i) = COM(i)
            Next
            ' para(0) - para(10) 追加 para(11) para(12)
            For i = 0 To GRD_Index1
                D.para(i) = para(i)
            Next
            D.para(11) = 1000.0#
            D.para(para_Size) = 0.0# ' 将来用 para(12)
            Return D
        End Function
        ''' <summary>
        ''' Narrows from SYSPARA by keeping para(0) to para(10) only. The arrays must already exist
        ''' through Initialize.
        ''' </summary>
        Public Sub VerDownData(ByVal Data As SYSPARA) Implements IFixedOldArrayInterface(Of SYSPARA).VerDownData
            Dim i As Integer
            For i = 0 To GRD_Index0
                For k As Integer = 0 To GRD_Index1
                    GRD(i, k) = Data.GRD(i, k)
                Next
            Next
            ' COM(3)
            For i = 0 To COM_Size
                COM(i) = Data.COM(i)
            Next
            ' para(0) - para(10)
            For i = 0 To GRD_Index1
                para(i) = Data.para(i)
            Next
        End Sub
    End Structure

    ''' <summary>
    ''' File-record form of SYSPARA, in which the COM array is flattened into three fixed-width
    ''' string fields COM0 to COM2.
    ''' </summary>
    Public Structure SYSPARA_IO
        Implements IFixedArrayFileIO(Of SYSPARA)
        ': GRD(0,1)							: ▼表示領域(X座標下限,上限)
        '          (2,3)							: 表示領域(Y　　上限,下限)
        '  	GRD(0,0)=0						: クロスカーソル
        '			 1						: グリッドカーソル(格子点)
        '	        ... ...
        '			 10						: グリッドカーソル(格子点:1/10)
        <VBFixedArray(GRD_Index0, GRD_Index1)> Public GRD(,) As Single	' 表示領域

        ''' <summary>
        ''' VBFixedString fixes each field at 50 characters in the file record, so longer values are
        ''' cut off when written.
        ''' </summary>
        <VBFixedString(COMStr_Size)> Public COM0 As String	  'COM(0) : 開口原点座標
        <VBFixedString(COMStr_Size)> Public COM1 As String	  'COM(1) : スキャナ原点座標
        <VBFixedString(COMStr_Size)> Public COM2 As String	  'COM(2) : 機種(自動判別時は"AUTO DETECT")
        <VBFixedArray(para_Size)> Public para() As Single				' パラメータ１
        ':	0 : 開口転送ＣＯＭｂａｕｄ(1位:0,ASCII)(1位:1,Binary)
        '	1 : 基準穴ｘ０(X[mm])
        '	2 : 基準穴ｙ０(Y[mm])
        '	3 : si16.0設定ϑ   (X[mm])
        '	4 : 開口転送ＣＯＭｂａｕｄ(1位:0,ASCII)(2位:1,Binary)
        '	5 : X軸スケール(倍)
        '	6 : Y軸スケール(倍)

        Public Sub Initialize() Implements IFixedArrayFileIO(Of SYSPARA).Initialize
            ReDim GRD(GRD_Index0, GRD_Index1)
            ReDim para(para_Size)
        End Sub
        ''' <summary>
        ''' The getter maps an index to COM0, COM1 or COM2. Any other index returns an empty string
        ''' instead of failing.
        ''' </summary>
        Private Function COM(ByVal index As Integer) As String
            Select Case index
                Case 0
                    Return COM0
                Case 1
                    Return COM1
                Case 2
                    Return COM2
                Case Else
                    Return ""
            End Select
        End Function
        ''' <summary>
        ''' The setter writes COM0, COM1 or COM2 by index. Any other index is silently ignored.
        ''' </summary>
        Private Sub COM(ByVal index As Integer, ByRef value As String)
            Select Case index
                Case 0
                    COM0 = value
                Case 1
                    COM1 = value
                Case 2
                    COM2 = value
            End Select
        End Sub
        ''' <summary>
        ''' Sizes come from toData, which must be initialized so that GRD is 2 x 11, COM has 3
        ''' entries and para has 13. COM entries are read through the index getter.
        ''' </summary>
        Public Sub FromAccessData(ByRef toData As SYSPARA) Implements IFixedArrayFileIO(Of SYSPARA).FromAccessData
            For i As Integer = 0 To toData.GRD.GetLength(0) - 1
                For k As Integer = 0 To toData.GRD.GetLength(1) - 1
                    toData.GRD(i, k) = GRD(i, k)
                Next
            Next

            For i As Integer = 0 To toData.COM.Length - 1
                toData.COM(i) = COM(i)
            Next

            For i As Integer = 0 To toData.para.Length - 1
                toData.para(i) = para(i)
            Next
        End Sub

        ''' <summary>
        ''' Sizes come from fromData. COM values go through the index setter overload, so a
        ''' fromData.COM longer than 3 has its extra entries dropped.
        ''' </summary>
        Public Sub ToAccessData(ByRef fromData As SYSPARA) Implements IFixedArrayFileIO(Of SYSPARA).ToAccessData
            Dim i As Integer
            Dim k As Integer
            Dim j As Integer
            For i = 0 To fromData.GRD.GetLength(0) - 1
                For k = 0 To fromData.GRD.GetLength(1) - 1
                    GRD(i, k) = fromData.GRD(i, k)
                Next
            Next

            For j = 0 To fromData.COM.Length - 1
                ' This calls the two-argument Sub overload of COM, which stores the value, rather
                ' than the one-argument getter.
                COM(j, fromData.COM(j))
            Next

            For i = 0 To fromData.para.Length - 1
                para(i) = fromData.para(i)
            Next
        End Sub

    End Structure
    Private Const InitSelIcon As Single = 0.0# ' 選択アイコンの初期値
End Module
