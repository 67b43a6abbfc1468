' Defines a fixed 64-byte index record at explicit offsets, holding flags, counts, colours, start
' and end positions and a pair of Double coordinates. Initialize loads working defaults such as
' IID 101, LNO 1 and GSOU 1, while InitializeControlData zeroes nearly everything but sets IID to
' 7 and EP to 99. Records are ordered by LNO through CompareTo, and SetParam accepts parameters
' without storing any.
Option Strict Off
Option Explicit On
Imports System.Runtime.InteropServices

''' <summary>
''' The offsets run contiguously up to ch at 62, whose two bytes end exactly at 64. KGX and KGY sit
''' at 44 and 52, off eight-byte alignment, which explicit layout permits.
''' </summary>
<StructLayout(LayoutKind.Explicit, Size:=64)> _
Public Structure TFIndex
    Implements ICloneable
    Implements IComparable
    Implements IPrimitiveData

    <FieldOffset(0)> Public flg As Byte
    <FieldOffset(1)> Public IID As Byte
    <FieldOffset(2)> Public DMY As Byte
    <FieldOffset(3)> Public PNo As Byte
    <FieldOffset(4)> Public POJ As Byte
    <FieldOffset(5)> Public OUTN As Byte
    <FieldOffset(6)> Public KASI As Byte
    <FieldOffset(7)> Public GSOU As Byte
    <FieldOffset(8)> Public LNO As Short
    <FieldOffset(10)> Public L_ZOK As Short
    <FieldOffset(12)> Public L_COL As Integer
    <FieldOffset(16)> Public F_COL As Integer
    <FieldOffset(20)> Public SP As Single
    <FieldOffset(24)> Public EP As Single
    <FieldOffset(28)> Public x1 As Single
    <FieldOffset(32)> Public y1 As Single
    <FieldOffset(36)> Public x2 As Single
    <FieldOffset(40)> Public y2 As Single
    <FieldOffset(44)> Public KGX As Double
    <FieldOffset(52)> Public KGY As Double
    <FieldOffset(60)> Public CNT As Short
    <FieldOffset(62)> Public ch As Short

    Public Sub Initialize() Implements IFixedArrayInterface.Initialize
        flg = 0       '=0:未使用 =1:使用
        IID = 101
        DMY = 0
        PNo = 1
        POJ = 1
        OUTN = &H0          'アウトン
        KASI = &H0          'カーシフトモード
        GSOU = 1          'Ng  走査実行制御=0:しない =1:する
        LNO = 1           'Ng  レコード番号(IID=101は1固定) 
        L_ZOK = 1       'Ng　それの属性レコードの数
        L_COL = &H0        '    2次色ON
        F_COL = &H0        '    1次色ON
        SP = 0.0          'Sg  開始座標s
        EP = 0.0         'Eg  開始座標e
        x1 = 0.0          'Sg  開始座標sx
        y1 = 0.0         '    開始座標sy
        x2 = 0.0           'Eg  終端座標ex
        y2 = 0.0            '    終端座標ey
        KGX = 0.0          'KG  固定Ng代表座標
        KGY = 0.0          '    固定Ng代表座標
        CNT = 0
        ch = 0
    End Sub
    ''' <summary>よく分からない</summary>
    ''' <remarks>結構始まりがおかしいので無理と判断</remarks>
    Public Sub InitializeControlData() Implements IHasControlData.InitializeControlData
        ' flg stays 0 here as well, and EP is the only field given a nonzero value besides IID.
        flg = 0       '=0:未使用 =1:使用
        IID = 7
        DMY = 0
        PNo = 0
        POJ = 0
        OUTN = 0          'アウトン
        KASI = 0          'カーシフトモード
        GSOU = 0          'Ng  走査実行制御=0:しない =1:する
        LNO = 0           'Ng  レコード番号(IID=101は1固定) 
        L_ZOK = 0        'Ng　それの属性レコードの数
        L_COL = 0         '    2次色ON
        F_COL = 0         '    1次色ON
        SP = 0.0          'Sg  開始座標s
        EP = 99          'Eg  開始座標e
        x1 = 0.0          'Sg  開始座標sx
        y1 = 0.0          '    開始座標sy
        x2 = 0.0          'Eg  終端座標ex
        y2 = 0.0          '    終端座標ey
        KGX = 0.0         'KG  固定Ng代表座標
        KGY = 0.0         '    固定Ng代表座標
        CNT = 0
        ch = 0
    End Sub
    ''' <summary>
    ''' Returning Me from a Structure boxes a copy, so the caller receives an independent value.
    ''' </summary>
    Public Function Clone() As Object Implements ICloneable.Clone
        Return Me
    End Function

    Public Function CompareTo(ByVal obj As Object) As Integer Implements IComparable.CompareTo
        ' Late-bound under Option Strict Off, so obj must expose an LNO member or the call fails
        ' at run time. The sign orders records by LNO: for example, LNO 1 against 3 gives -2,
        ' which places this record first.
        Return Me.LNO - obj.LNO
    End Function
    ''' <summary>
    ''' The body is empty, so any arguments passed are discarded and no field changes.
    ''' </summary>
    Public Sub SetParam(ByVal ParamArray Param() As Object) Implements IPrimitiveData.SetParam
    End Sub
End Structure
