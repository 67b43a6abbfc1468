' Defines two part records that differ only in that PRI_REC carries an extra 32-character layer
' name. In both, Initialize allocates the offset pair and the two 256-entry attribute and colour
' arrays. It then passes each string field through StringUtility.FixedByte at the width of that
' field's VBFixedString attribute. The properties apply the same call on each assignment made
' through them.
Option Strict Off
Option Explicit On 
Public Module PRI_REC_MODULE
Public Structure PRI_REC     '部品レコード　s-k-b54
  Implements IFixedArrayInterface
    ''' <summary>
    ''' Public backing field; writing it directly skips the FixedByte call that the Name property
    ''' makes.
    ''' </summary>
    <VBFixedString(40)> Public _Name As String      'note$(40)    'パターン　リンク名（空白：無し？）
  Public BAI As Single   'note!       '倍率
  <VBFixedString(4)> Public _FLAG As String      'note$(4)     '-'mirror is on '+'rotate is on '1'fili
  <VBFixedArray(1)> Public OFXY() As Single 'note!(1)      'OFFSET-X,OFFSET-Y
  <VBFixedArray(255)> Public S_ZOK() As Short 'note%(MaxPriL)   '表面属性
  <VBFixedArray(255)> Public ColSet() As Integer 'note%(MaxPriL)    '色コード(PtoC)
  <VBFixedString(32)> Public _LayerName As String
  Public Sub Initialize() Implements IFixedArrayInterface.Initialize
    ReDim OFXY(1)
    ' Upper bound 255 gives 256 entries, matching VBFixedArray(255), so the array has the size the
    ' fixed layout expects.
    ReDim S_ZOK(255)
    ReDim ColSet(255)

    _Name = StringUtility.FixedByte(_Name, 40)
    _FLAG = StringUtility.FixedByte(_FLAG, 4)
    _LayerName = StringUtility.FixedByte(_LayerName, 32)
  End Sub
    Public Property Name() As String
        Get
            Return Me._Name
        End Get
        Set(ByVal Value As String)
            ' Each Name assignment goes through FixedByte at 40, the width in the field's
            ' attribute.
            Me._Name = StringUtility.FixedByte(Value, 40)
        End Set
    End Property
    Public Property FLAG() As String
        Get
            Return Me._FLAG
        End Get
        Set(ByVal Value As String)
            Me._FLAG = StringUtility.FixedByte(Value, 4)
        End Set
    End Property
    Public Property LayerName() As String
        Get
            Return Me._LayerName
        End Get
        Set(ByVal Value As String)
            Me._LayerName = StringUtility.FixedByte(Value, 32)
        End Set
    End Property
End Structure

''' <summary>
''' Same layout as PRI_REC without _LayerName, so its Initialize handles only _Name and _FLAG.
''' </summary>
Public Structure PRI_REC43     '部品レコード　s-k-b54
    Implements IFixedArrayInterface
    <VBFixedString(40)> Public _Name As String      'note$(40)    'パターン　リンク名（空白：無し？）
    Public BAI As Single   'note!       '倍率
    <VBFixedString(4)> Public _FLAG As String      'note$(4)     '-'mirror is on '+'rotate is on '1'fili
    <VBFixedArray(1)> Public OFXY() As Single 'note!(1)      'OFFSET-X,OFFSET-Y
    <VBFixedArray(255)> Public S_ZOK() As Short 'note%(MaxPriL)   '表面属性
    <VBFixedArray(255)> Public ColSet() As Integer 'note%(MaxPriL)    '色コード(PtoC)
    Public Sub Initialize() Implements IFixedArrayInterface.Initialize
        ReDim OFXY(1)
        ReDim S_ZOK(255)
        ReDim ColSet(255)

        _Name = StringUtility.FixedByte(_Name, 40)
        _FLAG = StringUtility.FixedByte(_FLAG, 4)
    End Sub
    Public Property Name() As String
        Get
            Return Me._Name
        End Get
        Set(ByVal Value As String)
            Me._Name = StringUtility.FixedByte(Value, 40)
        End Set
    End Property
    Public Property FLAG() As String
        Get
            Return Me._FLAG
        End Get
        Set(ByVal Value As String)
            Me._FLAG = StringUtility.FixedByte(Value, 4)
        End Set
    End Property
End Structure
End Module
