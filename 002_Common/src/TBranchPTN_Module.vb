'非作成パターン
Public Module TBranchPTN_MODULE
#Region "定数"

#End Region

#Region "変数"
    ''' <summary>
    ''' Each VBFixedArray(1) field holds 2 elements (index 0 and 1). Initialize must run before
    ''' either copy method, because both read the array lengths.
    ''' </summary>
    Public Structure TBranchPTN
        Implements IFixedArrayInterface
        ''' <summary>
        ''' VBFixedArray(1) only records the bound and allocates nothing, so these arrays stay
        ''' Nothing until Initialize runs. Index 0 of TYP, X, Y, ntx and rc is stored in the fields
        ''' ending in 0 of TBranchPTN_Declare, and index 1 in those ending in 1.
        ''' </summary>
        <VBFixedArray(1)> Public TYP() As Short     '形状
        <VBFixedArray(1)> Public X() As Double      'X座標
        <VBFixedArray(1)> Public Y() As Double      'Y座標
        <VBFixedArray(1)> Public ntx() As Integer     '
        ''' <summary>
        ''' rc holds Common.RecTbl values, which the copy methods move element by element through
        ''' the rc property without looking inside them.
        ''' </summary>
        <VBFixedArray(1)> Public rc() As Common.RecTbl
        '-----  20070816  -----
        Public lng As Single    '配線の長さ  20070816
        '-----  20070903  -----
        Public ct As Integer    'ソート後の要素数

        '------------------------
        Public Sub Initialize() Implements IFixedArrayInterface.Initialize
            ' 分岐の要素数

            ReDim TYP(2 - 1)
            ' Each ReDim uses 2 - 1 as the upper bound, which gives indices 0 and 1 to match
            ' VBFixedArray(1). Without Preserve, ReDim also throws away the old contents, so a
            ' second call to Initialize resets every element to zero or its default.
            ReDim X(2 - 1)
            ReDim Y(2 - 1)
            ReDim ntx(2 - 1)
            ' After this ReDim, rc holds two default RecTbl values, and nothing here fills them
            ' in.
            ReDim rc(2 - 1)
        End Sub
    End Structure

    ''' <summary>
    ''' Flat form of TBranchPTN. Each two-element array is split into fields ending in 0 and 1.
    ''' </summary>
    Friend Structure TBranchPTN_Declare
        Implements Common.Declare_UTILITY.IDeclareInterface(Of TBranchPTN)
        Public TYP0 As Short     '分岐数分配列（分岐数最大２）
        Public TYP1 As Short
        Public X0 As Double      'X座標 「上位で下位X座標比較するもの」
        Public X1 As Double
        Public Y0 As Double      'Y座標
        Public Y1 As Double
        Public ntx0 As Integer     '
        Public ntx1 As Integer
        Public rc0 As RecTbl
        Public rc1 As RecTbl
        ''' <summary>
        ''' lng and ct have no array form, so both copy methods copy them unchanged in each
        ''' direction.
        ''' </summary>
        Public lng As Single    '配線の長さ  20070816
        '-----  20070903  -----
        Public ct As Integer    'ソート後の要素数

        ''' <summary>
        ''' These private indexed properties let the copy loops reach the flat fields with a loop
        ''' index, as if they were arrays. This keeps FromManagedData and ToManagedData shaped like
        ''' plain array copies.
        ''' </summary>
        Private Property TYP(ByVal index As Integer) As Short
            Get
                Select Case index
                    Case 0 : Return TYP0
                    Case 1 : Return TYP1
                    ' An index outside 0 and 1 reads element 0 for TYP and rc, and reads 0 for X,
                    ' Y and ntx. Writes to such an index are dropped.
                    Case Else : Return TYP0
                End Select
            End Get
            Set(ByVal value As Short)
                Select Case index
                    Case 0 : TYP0 = value
                    Case 1 : TYP1 = value
                End Select
            End Set
        End Property
        Private Property X(ByVal index As Integer) As Double
            Get
                Select Case index
                    Case 0 : Return X0
                    Case 1 : Return X1
                    Case Else : Return Nothing
                End Select
            End Get
            Set(ByVal value As Double)
                Select Case index
                    Case 0 : X0 = value
                    Case 1 : X1 = value
                End Select
            End Set
        End Property
        Private Property Y(ByVal index As Integer) As Double
            Get
                Select Case index
                    Case 0 : Return Y0
                    Case 1 : Return Y1
                    Case Else : Return Nothing
                End Select
            End Get
            Set(ByVal value As Double)
                Select Case index
                    Case 0 : Y0 = value
                    Case 1 : Y1 = value
                End Select
            End Set
        End Property
        Private Property ntx(ByVal index As Integer) As Integer
            Get
                Select Case index
                    Case 0 : Return ntx0
                    Case 1 : Return ntx1
                    Case Else : Return Nothing
                End Select
            End Get
            Set(ByVal value As Integer)
                Select Case index
                    Case 0 : ntx0 = value
                    Case 1 : ntx1 = value
                End Select
            End Set
        End Property
        Private Property rc(ByVal index As Integer) As RecTbl
            Get
                Select Case index
                    Case 0 : Return rc0
                    Case 1 : Return rc1
                    Case Else : Return rc0
                End Select
            End Get
            Set(ByVal value As RecTbl)
                Select Case index
                    Case 0 : rc0 = value
                    Case 1 : rc1 = value
                End Select
            End Set
        End Property

        ''' <summary>
        ''' The loops follow the lengths of the source arrays, so a Nothing array throws. Elements
        ''' past index 1 are not stored.
        ''' </summary>
        Public Sub FromManagedData(ByRef fromData As TBranchPTN) Implements Common.Declare_UTILITY.IDeclareInterface(Of TBranchPTN).FromManagedData
            ' If a source array is shorter than two, say length 1, the loop only writes the field
            ' ending in 0. The field ending in 1 keeps whatever this structure held before the
            ' call.
            For i = 0 To fromData.TYP.GetLength(0) - 1
                TYP(i) = fromData.TYP(i)
            Next
            For i = 0 To fromData.X.GetLength(0) - 1
                X(i) = fromData.X(i)
            Next
            For i = 0 To fromData.Y.GetLength(0) - 1
                Y(i) = fromData.Y(i)
            Next
            For i = 0 To fromData.ntx.GetLength(0) - 1
                ntx(i) = fromData.ntx(i)
            Next
            For i = 0 To fromData.rc.GetLength(0) - 1
                rc(i) = fromData.rc(i)
            Next
            lng = fromData.lng
            ct = fromData.ct
        End Sub

        ''' <summary>
        ''' This method does not call Initialize on toData, so its arrays must already be allocated.
        ''' </summary>
        Public Sub ToManagedData(ByRef toData As TBranchPTN) Implements Common.Declare_UTILITY.IDeclareInterface(Of TBranchPTN).ToManagedData
            ' The loop bounds come from toData, not from this structure. For a target array of
            ' length 3, index 2 is filled through the Case Else branches, which copy element 0 for
            ' TYP and rc and write 0 for X, Y and ntx.
            For i = 0 To toData.TYP.GetLength(0) - 1
                toData.TYP(i) = TYP(i)
            Next
            For i = 0 To toData.X.GetLength(0) - 1
                toData.X(i) = X(i)
            Next
            For i = 0 To toData.Y.GetLength(0) - 1
                toData.Y(i) = Y(i)
            Next
            For i = 0 To toData.ntx.GetLength(0) - 1
                toData.ntx(i) = ntx(i)
            Next
            For i = 0 To toData.rc.GetLength(0) - 1
                toData.rc(i) = rc(i)
            Next
            ' toData is passed ByRef because TBranchPTN is a structure. Writes to array elements
            ' reach the caller either way, since the arrays are shared, but these two scalar
            ' assignments would otherwise change only a copy.
            toData.lng = lng
            toData.ct = ct
        End Sub

    End Structure
#End Region
End Module
