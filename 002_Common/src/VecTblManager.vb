' Describes one vector entry in two layouts and copies between them. Vectbltag stores the start
' and end points and paired width, length, depth and height values as two-element arrays, plus a
' radius and an index. Declare_Vectbl stores the same values as scalar fields at fixed byte
' offsets, and its two methods copy in each direction.
Imports Common.Declare_UTILITY
Imports System.Runtime.InteropServices

Public Structure Vectbltag
    Implements IFixedArrayInterface

    '	始点座標、終点座標
    <MarshalAs(UnmanagedType.ByValArray, SizeConst:=2), VBFixedArray(1)> Public stxy() As Double
    <MarshalAs(UnmanagedType.ByValArray, SizeConst:=2), VBFixedArray(1)> Public endxy() As Double
    '	半径
    Public R As Single
    '	形状に対する仮の幅、長さ（始線、終線）
    <MarshalAs(UnmanagedType.ByValArray, SizeConst:=2), VBFixedArray(1)> Public fw() As Single
    <MarshalAs(UnmanagedType.ByValArray, SizeConst:=2), VBFixedArray(1)> Public FL() As Single
    '	形状に対する仮の奥行き、高さ（始線、終線）
    <MarshalAs(UnmanagedType.ByValArray, SizeConst:=2), VBFixedArray(1)> Public ft() As Single
    <MarshalAs(UnmanagedType.ByValArray, SizeConst:=2), VBFixedArray(1)> Public fh() As Single
    '	ジオメトリーデータインデックス
    Public id As Single

    ''' <summary>
    ''' The arrays are Nothing in a default structure, so this must run before any element is
    ''' accessed.
    ''' </summary>
    Public Sub Initialize() Implements IFixedArrayInterface.Initialize
        ReDim stxy(1)
        ReDim endxy(1)
        ReDim fw(1)
        ReDim FL(1)
        ReDim ft(1)
        ReDim fh(1)
    End Sub

    Public Sub New(ByVal sx As Double, ByVal sy As Double, ByVal ex As Double, ByVal ey As Double)
        ' Initialize runs first so the arrays exist before their elements are set; New(0, 0, 10,
        ' 5) gives stxy = (0, 0) and endxy = (10, 5), with all other values 0.
        Initialize()
        id = 0
        stxy(0) = sx : stxy(1) = sy
        endxy(0) = ex : endxy(1) = ey
        R = 0
        fw(0) = 0 : fw(1) = 0
        FL(0) = 0 : FL(1) = 0
        ft(0) = 0 : ft(1) = 0
        fh(0) = 0 : fh(1) = 0
    End Sub
End Structure

''' <summary>
''' Four Doubles fill bytes 0 to 31 and ten four-byte Singles fill bytes 32 to 71, which gives the
''' declared size of 72.
''' </summary>
<StructLayout(LayoutKind.Explicit, Size:=72)> _
Public Structure Declare_Vectbl : Implements IDeclareInterface(Of Vectbltag), IFixedArrayInterface

    '	始点座標、終点座標(DOUBLE)

    '2010/04/01 チェックボックス用に追加
    <FieldOffset(0)> Public x1 As Double
    <FieldOffset(8)> Public y1 As Double
    <FieldOffset(16)> Public x2 As Double
    <FieldOffset(24)> Public y2 As Double
    '	半径(SINGLE)
    <FieldOffset(32)> Public R As Single

    '	形状に対する仮の幅、長さ（始線、終線）(SINGLE)
    <FieldOffset(36)> Public fw0 As Single
    <FieldOffset(40)> Public fw1 As Single
    <FieldOffset(44)> Public fl0 As Single
    <FieldOffset(48)> Public fl1 As Single

    '	形状に対する仮の奥行き、高さ（始線、終線）(SINGLE)
    <FieldOffset(52)> Public ft0 As Single
    <FieldOffset(56)> Public ft1 As Single
    <FieldOffset(60)> Public fh0 As Single
    <FieldOffset(64)> Public fh1 As Single

	'	ジオメトリーデータインデックス(SINGLE)
	<FieldOffset(68)> Public id As Single
	Public Sub Initialize() Implements IFixedArrayInterface.Initialize
	End Sub
    Sub FromManagedData(ByRef fromData As Vectbltag) Implements Declare_UTILITY.IDeclareInterface(Of Vectbltag).FromManagedData
        ' fromData must already be initialized, and only elements 0 and 1 of each array are read.
        x1 = fromData.stxy(0) : y1 = fromData.stxy(1)
        x2 = fromData.endxy(0) : y2 = fromData.endxy(1)
        R = fromData.R
        fw0 = fromData.fw(0) : fw1 = fromData.fw(1)
        fl0 = fromData.FL(0) : fl1 = fromData.FL(1)
        ft0 = fromData.ft(0) : ft1 = fromData.ft(1)
        fh0 = fromData.fh(0) : fh1 = fromData.fh(1)
        id = fromData.id
    End Sub
    Sub ToManagedData(ByRef toData As Vectbltag) Implements Declare_UTILITY.IDeclareInterface(Of Vectbltag).ToManagedData
        ' Initialize gives toData new arrays, so it need not be initialized beforehand, and arrays
        ' it shared with another copy of the structure stay unchanged.
        toData.Initialize()
        toData.stxy(0) = x1 : toData.stxy(1) = y1
        toData.endxy(0) = x2 : toData.endxy(1) = y2
        toData.R = R
        toData.fw(0) = fw0 : toData.fw(1) = fw1
        toData.FL(0) = fl0 : toData.FL(1) = fl1
        toData.ft(0) = ft0 : toData.ft(1) = ft1
        toData.fh(0) = fh0 : toData.fh(1) = fh1
        toData.id = id
    End Sub
End Structure
