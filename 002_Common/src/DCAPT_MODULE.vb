' Stores a 24-byte record with two Short fields, cd and typ, and five Singles, R0 to R4, reachable
' by index through the default R property or as an array through Rarray. Initialize zeroes
' everything, while InitializeControlData sets typ to &H7. CompareTo orders records by cd, and
' IsValidDcode tells which cd values pass.
Imports System.Runtime.InteropServices

Public Module DCAPT_MODULE
    Public Const R_Size As Integer = 5
    ''' <summary>
    ''' Explicit offsets put cd at 0, typ at 2 and R0 to R4 at 4, 8, 12, 16 and 20, so the five
    ''' four-byte Singles end exactly at Size 24.
    ''' </summary>
    <StructLayout(LayoutKind.Explicit, Charset:=CharSet.Ansi, Size:=24)> _
    Public Structure DCAPT : Implements IPrimitiveData
        Public Const MaxDcode As Short = 32767
        <FieldOffset(0)> Public cd As Short
        <FieldOffset(2)> Public typ As Short
        <FieldOffset(4)> Public R0 As Single
        <FieldOffset(8)> Public R1 As Single
        <FieldOffset(12)> Public R2 As Single
        <FieldOffset(16)> Public R3 As Single
        <FieldOffset(20)> Public R4 As Single
        Public Function R_GetLength() As Integer
            Return 5
        End Function
        ''' <summary>
        ''' Indexes 0 to 4 map to R0 to R4; any other index reads as 0, and writes to it are
        ''' ignored.
        ''' </summary>
        Default Public Property R(ByVal index As Integer) As Single
            Set(ByVal value As Single)
                Select Case index
                    Case 0 : Me.R0 = value : Case 1 : Me.R1 = value : Case 2 : Me.R2 = value : Case 3 : Me.R3 = value
                    Case 4 : Me.R4 = value
                End Select
            End Set
            Get
                Select Case index
                    Case 0 : Return Me.R0 : Case 1 : Return Me.R1 : Case 2 : Return Me.R2 : Case 3 : Return Me.R3
                    Case 4 : Return Me.R4 : Case Else : Return 0
                End Select
            End Get
        End Property
        Public Property Rarray() As Single()
            Set(value As Single())
                ' Nothing clears all five values. Otherwise each element is copied by its own
                ' index, so a 3-element array sets R0 to R2 and leaves R3 and R4 as they were.
                If value Is Nothing Then
                    For i As Integer = 0 To 4
                        R(i) = 0
                    Next
                Else
                    For i As Integer = value.GetLowerBound(0) To value.GetUpperBound(0)
                        R(i) = value(i)
                    Next
                End If
            End Set
            Get
                Dim arr(4) As Single
                For i As Integer = 0 To 4
                    arr(i) = R(i)
                Next
                Return arr
            End Get
        End Property


        Public Sub Initialize() Implements IFixedArrayInterface.Initialize        '｛パラメータ無し｝
            cd = 0
            typ = 0
            For i As Integer = 0 To 4
                R(i) = 0
            Next
        End Sub
        Public Sub InitializeControlData() Implements IHasControlData.InitializeControlData
            cd = 0
            typ = &H7
            For i As Integer = 0 To 4
                R(i) = 0
            Next
        End Sub

        Public Function Clone() As Object Implements ICloneable.Clone
            Return Me
        End Function

        ''' <summary>
        ''' obj is read late-bound, so it must expose cd; a record with a lower cd sorts first.
        ''' </summary>
        Public Function CompareTo(obj As Object) As Integer Implements System.IComparable.CompareTo
            Return CInt(Me.cd - obj.cd)
        End Function
        Public Shared Function IsValidDcode(ByVal value As Short) As Boolean
            ' Zero passes; otherwise only 10 to 32767 pass, so 5 and -3 are rejected and 10 is
            ' accepted.
            If value = 0 Then Return True

            If value < 10 Or MaxDcode < value Then
                Return False
            End If
            If 32767 < value Then
                Return False
            End If
            Return True
        End Function

        Public Sub SetParam(ByVal ParamArray Param() As Object) Implements IPrimitiveData.SetParam

        End Sub
    End Structure
End Module
