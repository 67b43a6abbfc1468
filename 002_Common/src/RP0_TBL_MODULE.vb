' Stores seven single-precision values either as an array (RP0_TBL) or as seven named fields
' (RP0_TBL_Declare), and converts both to and from RecTbl. Slot order is fixed: fid, bsr, ber,
' psr, PER, cid and csr map to p(0) to p(6), and every conversion here uses that order. p_Size is
' the upper bound 6, not the count, so loops running 0 To p_Size cover seven slots.
Imports System.Runtime.InteropServices

Public Module RP0_TBL_MODULE
    Private Const p_Size As Integer = 6
    <Serializable()>
    Public Structure RP0_TBL
        Implements Common.IFixedArrayInterface
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=7), VBFixedArray(6)> Public p() As Single
#Region "IFixedArrayInterface"

        Public Sub Initialize() Implements Common.IFixedArrayInterface.Initialize
            ' Allocates seven zeroed slots; FromRecTbl and the constructors call it first, so they
            ' never write into an array shared with another copy.
            ReDim p(p_Size)
        End Sub
#End Region

        ''' <summary>
        ''' Copies element by element, so the new value gets its own array; dt.p must hold at least
        ''' seven entries.
        ''' </summary>
        Public Sub New(ByVal dt As RP0_TBL)
            Initialize()
            For ii As Integer = 0 To p_Size
                p(ii) = dt.p(ii)
            Next
        End Sub
        ''' <summary>
        ''' Needs at least seven arguments or the loop indexes past dt; extra ones are ignored and
        ''' each Integer becomes a Single, e.g. New RP0_TBL(1, 2, 3, 4, 5, 6, 7).
        ''' </summary>
        Public Sub New(ByVal ParamArray dt() As Integer)
            Initialize()
            For ii As Integer = 0 To p_Size
                p(ii) = dt(ii)
            Next
        End Sub
        Public Sub New(ByVal dt As RecTbl)
            FromRecTbl(dt)
        End Sub

        ''' <summary>RecTbl型に変換</summary>
        Public Sub toRecTbl(ByRef toData As RecTbl)
            ' An unallocated table reads as seven zeros, so toData gets bsr 0 and ber 0 rather
            ' than the RecTbl.Initialize defaults of 1 and -1.
            If p Is Nothing Then Initialize()

            toData.fid = p(0)
            toData.bsr = p(1)
            toData.ber = p(2)
            toData.psr = p(3)
            toData.PER = p(4)
            toData.cid = p(5)
            toData.csr = p(6)
        End Sub

        ''' <summary>Rect型に返す</summary>
        Public Function toRecTbl() As RecTbl
            If p Is Nothing Then Initialize()
            Dim ret As RecTbl
            ret.fid = p(0)
            ret.bsr = p(1)
            ret.ber = p(2)
            ret.psr = p(3)
            ret.PER = p(4)
            ret.cid = p(5)
            ret.csr = p(6)
            Return ret
        End Function
        ''' <summary>RecTbl値を自分に設定する</summary>
        Public Sub FromRecTbl(ByVal frmData As RecTbl)
            ' Always reallocates before copying, so it also works on a default value whose p is
            ' Nothing.
            Initialize()
            p(0) = frmData.fid
            p(1) = frmData.bsr
            p(2) = frmData.ber
            p(3) = frmData.psr
            p(4) = frmData.PER
            p(5) = frmData.cid
            p(6) = frmData.csr
        End Sub
        ''' <summary>
        ''' Compares all seven slots exactly, unlike RecTbl.EqualTbl, which skips psr and PER when
        ''' fid is 0 and csr when cid is 0; p must be allocated, as there is no Initialize guard
        ''' here.
        ''' </summary>
        Public Function Equal(ByVal frmData As RecTbl) As Boolean
            If p(0) <> frmData.fid Then Return False
            If p(1) <> frmData.bsr Then Return False
            If p(2) <> frmData.ber Then Return False
            If p(3) <> frmData.psr Then Return False
            If p(4) <> frmData.PER Then Return False
            If p(5) <> frmData.cid Then Return False
            If p(6) <> frmData.csr Then Return False
            Return True
        End Function
        Public Function Equal(ByVal frmData As RP0_TBL) As Boolean
            If p(0) <> frmData.p(0) Then Return False
            If p(1) <> frmData.p(1) Then Return False
            If p(2) <> frmData.p(2) Then Return False
            If p(3) <> frmData.p(3) Then Return False
            If p(4) <> frmData.p(4) Then Return False
            If p(5) <> frmData.p(5) Then Return False
            If p(6) <> frmData.p(6) Then Return False
            Return True
        End Function
    End Structure

    ''' <summary>
    ''' Flat form of RP0_TBL with one Single field per slot, in slot order, instead of an array
    ''' reference.
    ''' </summary>
    Public Structure RP0_TBL_Declare
        Implements Common.Declare_UTILITY.IDeclareInterface(Of RP0_TBL_MODULE.RP0_TBL)

        Public p0 As Single ' 実数(単精度)
        Public p1 As Single ' 実数(単精度)
        Public p2 As Single ' 実数(単精度)
        Public p3 As Single ' 実数(単精度)
        Public p4 As Single ' 実数(単精度)
        Public p5 As Single ' 実数(単精度)
        Public p6 As Single ' 実数(単精度)
        ''' <summary>
        ''' Indexed read over the named fields; an index outside 0 to 6 falls through the Select and
        ''' returns 0.
        ''' </summary>
        Private Function p(ByVal index As Integer) As Single
            Select Case index
                Case 0
                    Return p0
                Case 1
                    Return p1
                Case 2
                    Return p2
                Case 3
                    Return p3
                Case 4
                    Return p4
                Case 5
                    Return p5
                Case 6
                    Return p6
            End Select
        End Function
        ''' <summary>
        ''' Indexed write sharing the name p, told apart from the read by its two arguments; an
        ''' index outside 0 to 6 changes nothing.
        ''' </summary>
        Private Sub p(ByVal index As Integer, ByRef data As Single)
            Select Case index
                Case 0
                    p0 = data
                Case 1
                    p1 = data
                Case 2
                    p2 = data
                Case 3
                    p3 = data
                Case 4
                    p4 = data
                Case 5
                    p5 = data
                Case 6
                    p6 = data
            End Select
        End Sub

#Region "IDeclareInterface(Of RP0_TBL)"

        Public Sub ToManagedData(ByRef toData As RP0_TBL_MODULE.RP0_TBL) Implements Declare_UTILITY.IDeclareInterface(Of RP0_TBL_MODULE.RP0_TBL).ToManagedData
            Dim index As Integer
            ' Bound by the length of toData.p, which must be allocated; with more than seven slots
            ' the extras are set to 0 by the getter's fall-through.
            For index = 0 To toData.p.GetLength(0) - 1
                toData.p(index) = p(index)
            Next
        End Sub

        Public Sub FromManagedData(ByRef fromData As RP0_TBL_MODULE.RP0_TBL) Implements Declare_UTILITY.IDeclareInterface(Of RP0_TBL_MODULE.RP0_TBL).FromManagedData
            ' Fixed to seven slots, so fromData.p must hold at least seven entries.
            For index As Integer = 0 To p_Size
                p(index, fromData.p(index))
            Next
        End Sub

#End Region

    End Structure
End Module
