' Defines a fixed 80-byte record: the first 16 bytes hold byte and short header fields, and the
' remaining 64 bytes hold eight Double slots, R0 to R7, at explicit offsets, so the byte image
' never shifts. Values come in positionally through SetParam, or through Initialize (preset header
' defaults) or InitializeControlData (everything zero). The indexed R property maps 0 to 7 onto
' the eight slots, and R_GetLength supplies the count used when looping over them. The connector
' checks build on IsValid, which treats flg = 1 as in use, while GetReference reads text packed
' into the raw bytes of R3 and R4.
Option Strict Off
Option Explicit On

Imports System.Runtime.InteropServices
Public Module TFDATA_MODULE
    Private Const R_Size As Integer = 8    'Eのサイズ

    ''' <summary>
    ''' Size is 8 * 8 + 16 = 80: the header uses offsets 0 to 15, R0 starts at 16 and R7 ends at 72
    ''' + 8 = 80, so adding or moving a field means changing the offsets and this size together.
    ''' </summary>
    <StructLayout(LayoutKind.Explicit, Size:=8 * R_Size + 16)> _
    Public Structure TFDATA
        Implements IPrimitiveData
        <FieldOffset(0)> Public flg As Byte
        <FieldOffset(1)> Public IID As Byte
        <FieldOffset(2)> Public L As Short
        <FieldOffset(4)> Public GNO As Short
        <FieldOffset(6)> Public RID As Byte
        <FieldOffset(7)> Public typ As Byte
        <FieldOffset(8)> Public POJ As Byte
        <FieldOffset(9)> Public SGN As Byte
        <FieldOffset(10)> Public DCD As Short
        <FieldOffset(12)> Public Lzok As Byte
        <FieldOffset(13)> Public HZOK As Byte
        <FieldOffset(14)> Public psg As Short
        <FieldOffset(16)> Public R0 As Double
        <FieldOffset(24)> Public R1 As Double
        <FieldOffset(32)> Public R2 As Double
        <FieldOffset(40)> Public R3 As Double
        <FieldOffset(48)> Public R4 As Double
        <FieldOffset(56)> Public R5 As Double
        <FieldOffset(64)> Public R6 As Double
        <FieldOffset(72)> Public R7 As Double

        ''' <summary>
        ''' Param must hold at least 20 items in field order. With Option Strict Off each item is
        ''' converted at run time, so a short array raises IndexOutOfRangeException, and a value
        ''' outside the target type, such as 300 for a Byte field, raises OverflowException.
        ''' </summary>
        Public Sub SetParam(ByVal ParamArray Param() As Object) Implements IPrimitiveData.SetParam
            flg = Param(0)
            IID = Param(1)
            L = Param(2)
            GNO = Param(3)
            RID = Param(4)
            typ = Param(5)
            POJ = Param(6)
            SGN = Param(7)
            DCD = Param(8)
            Lzok = Param(9)
            HZOK = Param(10)
            psg = Param(11)
            R0 = Param(12)
            R1 = Param(13)
            R2 = Param(14)
            R3 = Param(15)
            R4 = Param(16)
            R5 = Param(17)
            R6 = Param(18)
            R7 = Param(19)
        End Sub

        Public Function R_GetLength() As Integer
            R_GetLength = 8
        End Function
        ''' <summary>ここは定義通りの[1]～[7]ではなく、０～７でお願い</summary>
        ''' <remarks>部品とかに変更がかかるので変更が出来ない構造になってる</remarks>
        Default Public Property R(ByVal index As Integer) As Double
            Get
                ' The index is zero-based, from 0 to 7; any other index reads 0 instead of
                ' throwing, and the setter below silently ignores it.
                Select Case index
                    Case 0 : Return R0
                    Case 1 : Return R1
                    Case 2 : Return R2
                    Case 3 : Return R3
                    Case 4 : Return R4
                    Case 5 : Return R5
                    Case 6 : Return R6
                    Case 7 : Return R7
                    Case Else : Return 0
                End Select
            End Get
            Set(ByVal value As Double)
                Select Case index
                    Case 0 : R0 = value
                    Case 1 : R1 = value
                    Case 2 : R2 = value
                    Case 3 : R3 = value
                    Case 4 : R4 = value
                    Case 5 : R5 = value
                    Case 6 : R6 = value
                    Case 7 : R7 = value
                End Select
            End Set
        End Property

        ''' <summary>
        ''' Header defaults, with all slots at zero; flg stays 0, so IsValid and both connector
        ''' checks return False until flg is set to 1.
        ''' </summary>
        Public Sub Initialize() Implements IFixedArrayInterface.Initialize
            flg = 0
            IID = 2
            L = 1
            GNO = 1
            RID = 1
            typ = 1
            POJ = 1
            SGN = 0
            DCD = 10
            Lzok = 0
            HZOK = 0
            psg = 0
            R0 = 0.0
            R1 = 0.0
            R2 = 0.0
            R3 = 0.0
            R4 = 0.0
            R5 = 0.0
            R6 = 0.0
            R7 = 0.0
        End Sub

        Public Sub InitializeControlData() Implements IHasControlData.InitializeControlData
            flg = 0
            IID = 0
            L = 0
            GNO = 0
            RID = 0
            typ = 0
            POJ = 0
            SGN = 0
            DCD = 0
            Lzok = 0
            HZOK = 0
            psg = 0
            ' Clears the slots through the indexer, bounded by R_GetLength, so that count must
            ' match the eight cases handled by R.
            For i As Integer = 0 To Me.R_GetLength - 1
                R(i) = 0
            Next i
        End Sub

        Public Function IsValid() As Boolean
            If flg = 1 Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Function IsGoConnector() As Boolean
            ' And evaluates both sides; the result is True only when flg is 1 and IID is 9.
            If IsValid() And IID = 9 Then Return True Else Return False
        End Function
        Public Function IsBackConnector() As Boolean
            ' True only when flg is 1 and IID is 10.
            If IsValid() And IID = 10 Then Return True Else Return False
        End Function
        ''' <summary>
        ''' Returning Me from a Structure boxes a copy, so the caller receives an independent value.
        ''' </summary>
        Public Function Clone() As Object Implements ICloneable.Clone
            Return Me
        End Function
        Public Function CompareTo(ByVal obj As Object) As Integer Implements IComparable.CompareTo
            ' Every comparison reports equal, so sorting by this method imposes no order among
            ' TFDATA values.
            Return 0
        End Function

        Public Function GetReference() As String
            Dim ret As String = ""

            ' Only typ &H11 yields text. R3 and then R4 are each read as their eight raw bytes in
            ' BitConverter's machine byte order, and each nonzero byte becomes one character. The
            ' first zero byte ends the string, so at most 16 characters come back, and an R3 whose
            ' first byte is zero gives an empty string.
            If Me.typ = &H11 Then
                For Each b As Byte In BitConverter.GetBytes(R3)
                    If b = 0 Then Return ret
                    ret &= Chr(b)
                Next
                For Each b As Byte In BitConverter.GetBytes(R4)
                    If b = 0 Then Return ret
                    ret &= Chr(b)
                Next
            End If
            Return ret
        End Function
    End Structure

End Module
