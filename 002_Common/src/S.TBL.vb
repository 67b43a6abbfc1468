' Defines a 24-byte control record with an explicit layout: SCD at offset 0, eight Shorts DC0 to
' DC7 at offsets 2 to 16, NTH at 18, and two spare Shorts at 20 and 22. The indexed properties DC
' and DMY map an index onto those separate fields. DCarray copies the DC values out to a Short
' array, or in from one, through DC. Initialize and InitializeControlData set two different
' starting states.
Option Strict Off
Option Explicit On 
Imports System.Runtime.InteropServices
Public Module S_TBL_MODULE
  Public Const DC_Size As Integer = 8
  Public Const DMY_Size As Integer = 2
  '------------------------------------
  'ｺﾝﾄﾛｰﾙ
  '------------------------------------
  <StructLayout(LayoutKind.Explicit, Size:=DC_Size * 2 + DMY_Size * 2 + 2 * 2)> _
  Public Structure S_TBL
    Implements IPrimitiveData
    <FieldOffset(0)> Public SCD As Short	    '断面数80H以外の値を持たせる 0.2.4.2.1
    <FieldOffset(2)> Public DC0 As Short
    <FieldOffset(4)> Public DC1 As Short
    <FieldOffset(6)> Public DC2 As Short
    <FieldOffset(8)> Public DC3 As Short
    <FieldOffset(10)> Public DC4 As Short
    <FieldOffset(12)> Public DC5 As Short
    <FieldOffset(14)> Public DC6 As Short
    <FieldOffset(16)> Public DC7 As Short
    <FieldOffset(18)> Public NTH As Short     'ｺﾝﾄﾛｰﾙのNTｶﾞｲﾄﾞ層 0.2
    <FieldOffset(20)> Public DMY0 As Short
    <FieldOffset(22)> Public DMY1 As Short

    Public Function DC_GetLength() As Integer
      Return DC_Size
    End Function
    Default Public Property DC(ByVal index As Integer) As Short
      Get
        Select Case index
          Case 0 : Return DC0
          Case 1 : Return DC1
          Case 2 : Return DC2
          Case 3 : Return DC3
          Case 4 : Return DC4
          Case 5 : Return DC5
          Case 6 : Return DC6
          Case 7 : Return DC7
          ' An out-of-range index reads DC0, e.g. DC(8) returns the same value as DC(0).
          Case Else : Return DC0
        End Select
      End Get
      Set(ByVal Value As Short)
        ' Writes outside 0 to 7 match no case and are ignored.
        Select Case index
          Case 0 : DC0 = Value
          Case 1 : DC1 = Value
          Case 2 : DC2 = Value
          Case 3 : DC3 = Value
          Case 4 : DC4 = Value
          Case 5 : DC5 = Value
          Case 6 : DC6 = Value
          Case 7 : DC7 = Value
        End Select
      End Set
    End Property
    Public Property DCarray() As Short()
      Get
        Dim arr(DC_GetLength() - 1) As Short
        Dim i As Integer
        For i = 0 To DC_GetLength() - 1
          arr(i) = Me.DC(i)
        Next
        Return arr
      End Get
      Set(ByVal Value As Short())
        Dim i As Integer
        ' Copies as many elements as Value holds, through DC. A 3-element array sets DC0 to DC2
        ' and keeps DC3 to DC7, and any elements past index 7 are dropped.
        For i = 0 To Value.GetLength(0) - 1
          Me.DC(i) = Value(i)
        Next
      End Set
    End Property

    Public Function DMY_GetLength() As Integer
      Return DMY_Size
    End Function
    Public Property DMY(ByVal index As Integer) As Short
      Get
        Select Case index
          Case 0 : Return DMY0
          Case 1 : Return DMY1
          ' As with DC, an out-of-range index reads the first spare field.
          Case Else : Return DMY0
        End Select
      End Get
      Set(ByVal Value As Short)
        Select Case index
          Case 0 : DMY0 = Value
          Case 1 : DMY1 = Value
        End Select
      End Set
    End Property

    Public Sub Initialize() Implements IPrimitiveData.Initialize
      SCD = 1
      Dim i As Short
      For i = 0 To DC_GetLength() - 1
        Me.DC(i) = 0
      Next
      NTH = 0
    End Sub

    Public Sub InitializeControlData() Implements IPrimitiveData.InitializeControlData
      SCD = 0
      DC0 = 7
      ' The loop starts at 1 so that the 7 just stored in DC0 is not overwritten.
      For i As Integer = 1 To DC_GetLength() - 1
        Me.DC(i) = 0
      Next
      NTH = 0
    End Sub
    Public Function Clone() As Object Implements System.ICloneable.Clone
      Return Me
    End Function
    Public Function CompareTo(ByVal obj As Object) As Integer Implements System.IComparable.CompareTo
      ' Orders by SCD alone through late binding on obj; SCD 2 against 5 gives -3.
      Return Me.SCD - obj.SCD
    End Function
    Public Sub SetParam(ByVal ParamArray Param As Object()) Implements IPrimitiveData.SetParam
    End Sub
  End Structure

End Module
