' Kanri_Master is a fixed-layout record of integers, shorts, bytes and fixed-length arrays. Its
' MarshalAs attributes tell the interop marshaler how many elements each embedded array occupies.
' Initialize is its only method, and it must run before the arrays are filled or the structure is
' marshaled, since a new value has every array set to Nothing.
Option Strict Off
Option Explicit On 
Public Module Kanri_Master_MODULE
    ''' <summary>
    ''' Each _Size constant is an upper bound, not a count. It feeds VBFixedArray and ReDim directly
    ''' and feeds MarshalAs as Size + 1. For example, comment_Size 21 gives 22 bytes and crdate_Size
    ''' 2 gives three Shorts.
    ''' </summary>
    Const crdate_Size As Integer = 2
    Const update_Size As Integer = 2
    Const comment_Size As Integer = 21
    Const kname_Size As Integer = 13
    Const lcltb_Size As Integer = 17
    Const dummy2_Size As Integer = 3
    Const dummy3_Size As Integer = 2

    Public Structure Kanri_Master
        Dim Kubun As Integer
        Dim kvers As Short
        Dim Chanel As Short
        Dim ksaize As Integer
        Dim dummy1 As Integer

        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=crdate_Size + 1)> <VBFixedArray(crdate_Size)> Dim crdate() As Short '生成日時
        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=update_Size + 1)> <VBFixedArray(update_Size)> Dim update() As Short '更新日時
        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=comment_Size + 1)> <VBFixedArray(comment_Size)> Dim comment() As Byte 'コメント
        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=kname_Size + 1)> <VBFixedArray(kname_Size)> Dim kname() As Byte 'ファイル名
        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=lcltb_Size + 1)> <VBFixedArray(lcltb_Size)> Dim lcltb() As Byte 'ローカル　テーブル
        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=dummy2_Size + 1)> <VBFixedArray(dummy2_Size)> Dim dummy2() As Byte
        Dim mllayr As Short 'マルチレイヤ
        Dim autogx As Integer 'autogridx
        Dim autogy As Integer 'autogridy
        Dim bdbasx As Integer 'baseｘ(座標)
        Dim bdbasy As Integer 'baseｙ(座標)
        Dim bdminx As Integer 'minｘ(座標)
        Dim bdminy As Integer 'minｙ(座標)
        Dim bdmaxx As Integer 'maxｘ(座標)
        Dim bdmaxy As Integer 'maxｙ(座標)
        Dim taltno As Byte '平断面(1:plan,0:al)
        Dim lwdmod As Byte ''line width mode 0=ファイル情報 1=ﾕｰｻﾞｰ指定
        Dim ctlpoi As Byte ''cntr line pointer(中心線レイヤーOFFの時の細線表示PT
        Dim lclsw As Byte '(旧 xrfsw)
        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=dummy3_Size + 1)> <VBFixedArray(dummy3_Size)> Dim dummy3() As Byte
        Dim bytodr As Byte '0:暗矩形の背面に表示　1:最前面
        ''' <summary>
        ''' ReDims each array to its constant, so each array holds exactly the SizeConst elements
        ''' declared for it when the structure is marshaled. Calling it again replaces every array
        ''' with a zero-filled one.
        ''' </summary>
        Public Sub Initialize()
            ReDim crdate(crdate_Size)
            ReDim update(update_Size)
            ReDim comment(comment_Size)
            ReDim kname(kname_Size)
            ReDim lcltb(lcltb_Size)
            ReDim dummy2(dummy2_Size)
            ReDim dummy3(dummy3_Size)
        End Sub
    End Structure
End Module
