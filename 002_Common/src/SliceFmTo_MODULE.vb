' Holds one extraction record for a slice region: two RecTbl tables, two X and two Y values, an
' Integer N and an Integer p, with binary Save and Load and a flat Declare form. Load and Save
' handle R, X, Y and N in a fixed order and leave p out of the stream, so p keeps its prior value
' across a Load. SliceFmTo_Declare copies every field, p included, to and from the named fields
' R0, R1, X0, X1, Y0 and Y1.
Imports System.Runtime.InteropServices

Public Module SliceFmTo_MODULE
#Region "構造体"
    ''' <summary>
    ''' スライス領域取得の時の抜き出し情報
    ''' </summary>
    <Serializable()>
    Public Structure SliceFmTo
        Implements Common.IFixedArrayInterface
        Implements IBinnaryIO

        Public p As Integer ' 整数(標準型)
        ''' <summary>
        ''' Each array has two entries; VBFixedArray takes the upper bound 1 and SizeConst the count
        ''' 2.
        ''' </summary>
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=2), VBFixedArray(1)> Public R() As RecTbl
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=2), VBFixedArray(1)> Public X() As Double ' 実数(倍精度)
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=2), VBFixedArray(1)> Public Y() As Double ' 実数(倍精度)
        Public N As Integer ' 整数(標準型)

#Region "IFixedArrayInterface"

        Public Sub Initialize() Implements Common.IFixedArrayInterface.Initialize
            ' The new RecTbl entries come out all zero, not with RecTbl.Initialize defaults; Load
            ' overwrites them anyway.
            ReDim R(1)
            ReDim X(1)
            ReDim Y(1)
        End Sub
#End Region

        Public Function Load(ByRef BR As System.IO.BinaryReader) As Object Implements IBinnaryIO.Load
            ' Fresh arrays first, so Load works on a default value and never writes into arrays
            ' shared with a copy of this structure.
            Initialize()

            ' Array elements are variables, so Load fills each RecTbl in place; the record is two
            ' 28-byte tables, four 8-byte doubles and a 4-byte N, 92 bytes in all.
            R(0).Load(BR)
            R(1).Load(BR)
            X(0) = BR.ReadDouble
            X(1) = BR.ReadDouble
            Y(0) = BR.ReadDouble
            Y(1) = BR.ReadDouble
            N = BR.ReadInt32
            Return True
        End Function

        ''' <summary>
        ''' Writes in exactly Load's order; R, X and Y must be allocated first.
        ''' </summary>
        Public Function Save(ByRef BW As System.IO.BinaryWriter) As Object Implements IBinnaryIO.Save
            R(0).Save(BW)
            R(1).Save(BW)
            BW.Write(X(0))
            BW.Write(X(1))
            BW.Write(Y(0))
            BW.Write(Y(1))
            BW.Write(N)
            Return True
        End Function
    End Structure
#End Region
    Private Const R_Size As Integer = 1
    Private Const X_Size As Integer = 1
    Private Const Y_Size As Integer = 1

    ''' <summary>
    ''' スライス領域取得の時の抜き出し情報
    ''' </summary>
    Friend Structure SliceFmTo_Declare
        Implements Common.Declare_UTILITY.IDeclareInterface(Of SliceFmTo_MODULE.SliceFmTo)

        ''' <summary>
        ''' Flat form with p first, then R0, R1, X0, X1, Y0, Y1 and N; the private R, X and Y
        ''' accessors give indexed access, returning a default for an index other than 0 or 1 and
        ''' ignoring it on write.
        ''' </summary>
        Public p As Integer ' 整数(標準型)
        Public R0 As RecTbl
        Public R1 As RecTbl
        Private Function R(ByVal index As Integer) As RecTbl
            Select Case index
                Case 0
                    Return R0
                Case 1
                    Return R1
            End Select
        End Function
        Private Sub R(ByVal index As Integer, ByRef value As RecTbl)
            Select Case index
                Case 0
                    R0 = value
                Case 1
                    R1 = value
            End Select
        End Sub
        Public X0 As Double ' 実数(倍精度)
        Public X1 As Double ' 実数(倍精度)
        Private Function X(ByVal index As Integer) As Double
            Select Case index
                Case 0
                    Return X0
                Case 1
                    Return X1
            End Select
        End Function
        Private Sub X(ByVal index As Integer, ByRef value As Double)
            Select Case index
                Case 0
                    X0 = value
                Case 1
                    X1 = value
            End Select
        End Sub
        Public Y0 As Double ' 実数(倍精度)
        Public Y1 As Double ' 実数(倍精度)
        Private Function Y(ByVal index As Integer) As Double
            Select Case index
                Case 0
                    Return Y0
                Case 1
                    Return Y1
            End Select
        End Function
        Private Sub Y(ByVal index As Integer, ByRef value As Double)
            Select Case index
                Case 0
                    Y0 = value
                Case 1
                    Y1 = value
            End Select
        End Sub
        Public N As Integer ' 整数(標準型)


#Region "IDeclareInterface(Of SliceFmTo)"

        Public Sub FromManagedData(ByRef fromData As SliceFmTo_MODULE.SliceFmTo) Implements Declare_UTILITY.IDeclareInterface(Of SliceFmTo_MODULE.SliceFmTo).FromManagedData
            Me.p = fromData.p
            Dim ii As Integer
            ' Loops follow each source array's length, so fromData must be initialized; entries
            ' past index 1 are dropped by the setters.
            For ii = 0 To fromData.R.GetLength(0) - 1
                R(ii, fromData.R(ii))
            Next
            For ii = 0 To fromData.X.GetLength(0) - 1
                X(ii, fromData.X(ii))
            Next
            For ii = 0 To fromData.Y.GetLength(0) - 1
                Y(ii, fromData.Y(ii))
            Next
            Me.N = fromData.N
        End Sub

        Public Sub ToManagedData(ByRef toData As SliceFmTo_MODULE.SliceFmTo) Implements Declare_UTILITY.IDeclareInterface(Of SliceFmTo_MODULE.SliceFmTo).ToManagedData
            toData.p = Me.p
            Dim ii As Integer
            ' toData's arrays must be allocated first, e.g. by Initialize; an entry past index 1
            ' would receive the default from the getter.
            For ii = 0 To toData.R.GetLength(0) - 1
                toData.R(ii) = R(ii)
            Next
            For ii = 0 To toData.X.GetLength(0) - 1
                toData.X(ii) = X(ii)
            Next
            For ii = 0 To toData.Y.GetLength(0) - 1
                toData.Y(ii) = Y(ii)
            Next
            toData.N = Me.N
        End Sub

#End Region

    End Structure
End Module
