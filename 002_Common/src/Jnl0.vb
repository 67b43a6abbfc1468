''' <summary> 編集用データ取り込み処理</summary>
Public Structure JNL0 : Implements IFixedArrayInterface
    ''' <summary>
    ''' These are the widths, in characters, of the three VBFixedString fields below.
    ''' </summary>
    Private Const NOW_Size As Integer = 19
    Private Const PD_NM_Size As Integer = 12
    Private Const MENU_Size As Integer = 20

    Dim USER_Renamed As Byte                                                                             '使用No.
    <VBFixedString(NOW_Size)> Dim NOW_Renamed As String                                    '達成年月日時分秒
    <VBFixedString(PD_NM_Size)> Dim PD_NM As String            'パネル名称
    <VBFixedString(MENU_Size)> Dim MENU As String

    <VBFixedArray(2)> Dim DEL_P() As Single
    <VBFixedArray(2)> Dim ADD_P() As Single
    ''' <summary>
    ''' Allocates DEL_P and ADD_P with indexes 0 to 2, matching their VBFixedArray(2) bounds. The
    ''' strings and USER_Renamed keep their defaults.
    ''' </summary>
    Public Sub Initialize() Implements IFixedArrayInterface.Initialize
        ReDim DEL_P(2)

        ReDim ADD_P(2)
    End Sub
End Structure
