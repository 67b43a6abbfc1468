' Defines a 32-byte record with an explicit layout: four Byte fields at offsets 0 to 3, two
' Integers at 4 and 8, and a 20-byte name kept as separate fields NM0 to NM19 at offsets 12 to 31.
' The indexed NM property maps an index onto those fields. NM_String moves the whole name to and
' from a String through a temporary byte array and StringUtility. Initialize and
' InitializeControlData set two different starting states.
Option Strict Off
Option Explicit On 
Imports System.Runtime.InteropServices
Public Module P_TBL_MODULE
  ''' <summary>
  ''' Also sets the structure Size below: 20 + 2 * 6 = 32, which covers offsets 0 to 31.
  ''' </summary>
  Private Const NM_Size As Integer = 20

  <StructLayout(LayoutKind.Explicit, Size:=NM_Size + 2 * 6)> _
  Public Structure P_TBL
    Implements IPrimitiveData
    <FieldOffset(0)> Public PNo As Byte
    <FieldOffset(1)> Public P_ZOK As Byte
    <FieldOffset(2)> Public R_KASI As Byte
    <FieldOffset(3)> Public L_KASI As Byte
    <FieldOffset(4)> Public R_COL As Integer
    <FieldOffset(8)> Public L_COL As Integer
    <FieldOffset(12)> Public NM0 As Byte
    <FieldOffset(13)> Public NM1 As Byte
    <FieldOffset(14)> Public NM2 As Byte
    <FieldOffset(15)> Public NM3 As Byte
    <FieldOffset(16)> Public NM4 As Byte
    <FieldOffset(17)> Public NM5 As Byte
    <FieldOffset(18)> Public NM6 As Byte
    <FieldOffset(19)> Public NM7 As Byte
    <FieldOffset(20)> Public NM8 As Byte
    <FieldOffset(21)> Public NM9 As Byte
    <FieldOffset(22)> Public NM10 As Byte
    <FieldOffset(23)> Public NM11 As Byte
    <FieldOffset(24)> Public NM12 As Byte
    <FieldOffset(25)> Public NM13 As Byte
    <FieldOffset(26)> Public NM14 As Byte
    <FieldOffset(27)> Public NM15 As Byte
    <FieldOffset(28)> Public NM16 As Byte
    <FieldOffset(29)> Public NM17 As Byte
    <FieldOffset(30)> Public NM18 As Byte
    <FieldOffset(31)> Public NM19 As Byte


    Public Function NM_GetLength() As Integer
      Return NM_Size
    End Function
    Public Property NM_String() As String
      Get
        ' Copies all 20 name bytes in index order so that GetStr sees the whole field.
        Dim b(NM_GetLength() - 1) As Byte
        Dim i As Integer
        For i = 0 To NM_GetLength() - 1
          b(i) = NM(i)
        Next i
        NM_String = StringUtility.GetStr(b)
      End Get
      Set(ByVal Value As String)
        ' A new Byte array starts all zero, so any bytes PutStr does not write stay zero; the loop
        ' then overwrites all 20 name bytes.
        Dim b(NM_GetLength() - 1) As Byte
        Dim i As Integer
        StringUtility.PutStr(Value, b)
        For i = 0 To NM_GetLength() - 1
          NM(i) = b(i)
        Next i
      End Set
    End Property
    ''' <summary>
    ''' Maps indexes 0 to 19 onto NM0 to NM19; NM_String reads and writes the name only through this
    ''' property.
    ''' </summary>
    Default Public Property NM(ByVal index As Integer) As Byte
      Get
        Select Case index
          Case 0 : Return Me.NM0
          Case 1 : Return Me.NM1
          Case 2 : Return Me.NM2
          Case 3 : Return Me.NM3
          Case 4 : Return Me.NM4
          Case 5 : Return Me.NM5
          Case 6 : Return Me.NM6
          Case 7 : Return Me.NM7
          Case 8 : Return Me.NM8
          Case 9 : Return Me.NM9
          Case 10 : Return Me.NM10
          Case 11 : Return Me.NM11
          Case 12 : Return Me.NM12
          Case 13 : Return Me.NM13
          Case 14 : Return Me.NM14
          Case 15 : Return Me.NM15
          Case 16 : Return Me.NM16
          Case 17 : Return Me.NM17
          Case 18 : Return Me.NM18
          Case 19 : Return Me.NM19
          ' Out-of-range reads return 0 rather than failing, e.g. NM(20) or NM(-1).
          Case Else : Return 0
        End Select
      End Get
      Set(ByVal Value As Byte)
        ' Writes outside 0 to 19 match no case and are dropped.
        Select Case index
          Case 0 : Me.NM0 = Value
          Case 1 : Me.NM1 = Value
          Case 2 : Me.NM2 = Value
          Case 3 : Me.NM3 = Value
          Case 4 : Me.NM4 = Value
          Case 5 : Me.NM5 = Value
          Case 6 : Me.NM6 = Value
          Case 7 : Me.NM7 = Value
          Case 8 : Me.NM8 = Value
          Case 9 : Me.NM9 = Value
          Case 10 : Me.NM10 = Value
          Case 11 : Me.NM11 = Value
          Case 12 : Me.NM12 = Value
          Case 13 : Me.NM13 = Value
          Case 14 : Me.NM14 = Value
          Case 15 : Me.NM15 = Value
          Case 16 : Me.NM16 = Value
          Case 17 : Me.NM17 = Value
          Case 18 : Me.NM18 = Value
          Case 19 : Me.NM19 = Value
        End Select
      End Set
    End Property




    Public Sub Initialize() Implements IPrimitiveData.Initialize
      PNo = 1
      P_ZOK = 1
      R_KASI = 0
      L_KASI = 0
      R_COL = 0
      L_COL = 0
      NM_String = ""
    End Sub
    ''' <summary>
    ''' Unlike Initialize, this sets PNo to 0 and P_ZOK to 7; all other fields get the same values.
    ''' </summary>
    Public Sub InitializeControlData() Implements IPrimitiveData.InitializeControlData
      PNo = 0
      P_ZOK = 7
      R_KASI = 0
      L_KASI = 0
      R_COL = 0
      L_COL = 0
      NM_String = ""
    End Sub
    Public Function Clone() As Object Implements System.ICloneable.Clone
      ' Returning Me from a structure boxes a copy, so the clone shares no fields with the
      ' original.
      Return Me
    End Function
    Public Function CompareTo(ByVal obj As Object) As Integer Implements System.IComparable.CompareTo
      ' Orders by PNo alone through late binding on obj; PNo 3 against 5 gives -2, so the lower
      ' number sorts first.
      Return Me.PNo - obj.PNo
    End Function
    Public Sub SetParam(ByVal ParamArray Param As Object()) Implements IPrimitiveData.SetParam
    End Sub
  End Structure

End Module
