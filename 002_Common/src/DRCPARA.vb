''' <summary>
''' Holds a parameter record of byte flags, a Short error code, byte arrays, a 36 by 11 gap table
''' with matching DCD codes, and a 24-character name. OLD_DRCPARA has the same fields with only 4
''' columns, and VerUpData converts it into DRCPARA. DRCPARA2 keeps two-element stk, ply and exe
''' arrays, a 2 by 256 lly table and one gap value. Each Initialize sizes the arrays to their
''' VBFixedArray bounds.
''' </summary>
Public Structure DRCPARA : Implements IFixedArrayInterface      'DRC1ファイル
    Public flg As Byte
    Public crs As Byte      ' クロス部灰色領域作成(黒灰色用)
    Public RIN As Byte      ' スルーホールリング作成(黒灰色用)
    Public stk As Byte      ' 重なり作成(黒灰色用)
    Public ply As Byte      ' 領域分割数(黒灰色用)
    Public dmy1 As Byte      ' ダミー
    Public ERR_Renamed As Short      ' 灰色領域作成時のエラーコード
    ''' <summary>
    ''' VBFixedArray bounds are upper bounds, so exe holds 2 Shorts, dmy2 124 bytes and lly 256
    ''' bytes.
    ''' </summary>
    <VBFixedArray(1)> Public exe() As Short      ' DATE文字列 

    <VBFixedArray(123)> Public dmy2() As Byte      ' ダミー
    <VBFixedArray(255)> Public lly() As Byte      ' 時計無し層グループ

    ''' <summary>
    ''' Bounds 35 and 10 give 36 rows by 11 columns for both tables.
    ''' </summary>
    <VBFixedArray(35, 10)> Public gap(,) As Single
    <VBFixedArray(35, 10)> Public DCD(,) As Short

    <VBFixedString(24)> Public pnm As String      ' PWB名

    Public Sub Initialize() Implements IFixedArrayInterface.Initialize
        ReDim exe(1), dmy2(123), lly(255), gap(35, 10), DCD(35, 10)
    End Sub

End Structure
Public Structure OLD_DRCPARA : Implements IFixedOldArrayInterface(Of DRCPARA)  'DRC1ファイル
    Public flg As Byte
    Public crs As Byte      ' クロス部灰色領域作成(黒灰色用)
    Public RIN As Byte      ' スルーホールリング作成(黒灰色用)
    Public stk As Byte      ' 重なり作成(黒灰色用)
    Public ply As Byte      ' 領域分割数(黒灰色用)
    Public dmy1 As Byte      ' ダミー
    Public ERR_Renamed As Short      ' 灰色領域作成時のエラーコード
    <VBFixedArray(1)> Public exe() As Short      ' DATE文字列 

    <VBFixedArray(123)> Public dmy2() As Byte      ' ダミー
    <VBFixedArray(255)> Public lly() As Byte      ' 時計無し層グループ

    <VBFixedArray(35, 3)> Public gap(,) As Single
    <VBFixedArray(35, 3)> Public DCD(,) As Short

    <VBFixedString(24)> Public pnm As String      ' PWB名
    Public Sub Initialize() Implements IFixedOldArrayInterface(Of DRCPARA).Initialize
        ReDim exe(1), dmy2(123), lly(255), gap(35, 3), DCD(35, 3)
    End Sub

    Public Sub VerDownData(ByVal Data As DRCPARA) Implements IFixedOldArrayInterface(Of DRCPARA).VerDownData

    End Sub

    ''' <summary>
    ''' Builds a new DRCPARA and copies every field; gap and DCD fill columns 0 to 3 only, so
    ''' columns 4 to 10 stay 0 from the ReDim in Initialize. Example: gap(5, 2) carries over, while
    ''' gap(5, 7) becomes 0.
    ''' </summary>
    Public Function VerUpData() As DRCPARA Implements IFixedOldArrayInterface(Of DRCPARA).VerUpData
        Dim i, j As Integer
        Dim toData As New DRCPARA
        ' Initialize must run before the copies, because the target arrays start as Nothing.
        toData.Initialize()

        toData.flg = Me.flg
        toData.crs = Me.crs      ' クロス部灰色領域作成(黒灰色用)
        toData.RIN = Me.RIN      ' スルーホールリング作成(黒灰色用)
        toData.stk = Me.stk      ' 重なり作成(黒灰色用)
        toData.ply = Me.ply      ' 領域分割数(黒灰色用)
        toData.dmy1 = Me.dmy1      ' ダミー
        toData.ERR_Renamed = Me.ERR_Renamed      ' 灰色領域作成時のエラーコード

        toData.exe(0) = Me.exe(0)
        toData.exe(1) = Me.exe(1)

        For i = 0 To 123
            toData.dmy2(i) = Me.dmy2(i)
        Next
        For i = 0 To 255
            toData.lly(i) = Me.lly(i)
        Next
        For i = 0 To 35
            For j = 0 To 3
                toData.gap(i, j) = Me.gap(i, j)
                toData.DCD(i, j) = Me.DCD(i, j)
            Next
        Next

        toData.pnm = Me.pnm
        Return toData
    End Function


End Structure


Public Structure DRCPARA2 : Implements IFixedArrayInterface      'DRC1ファイル
    ''' <summary>
    ''' ARR_Size is the second bound of lly; MaxLayerNum_2_4 = 2 gives upper bound 1, so stk, ply
    ''' and exe hold two entries each.
    ''' </summary>
    Const ARR_Size As Short = 255
    Const MaxLayerNum_2_4 As Short = 2

    Public flg As Byte
    <VBFixedArray(MaxLayerNum_2_4 - 1)> Public stk() As Byte
    <VBFixedArray(MaxLayerNum_2_4 - 1)> Public ply() As Byte
    Public dmy1 As Byte      ' ダミー
    Public ERR_Renamed As Short      ' 灰色領域作成時のエラーコード
    <VBFixedArray(MaxLayerNum_2_4 - 1)> Public exe() As Short      ' DATE文字列 

    <VBFixedArray(123)> Public dmy2() As Byte      ' ダミー
    <VBFixedArray(MaxLayerNum_2_4 - 1, ARR_Size)> Public lly(,) As Byte      ' 時計無し層グループ
    ''' <summary>
    ''' Unlike DRCPARA, gap here is one Single, with no DCD table.
    ''' </summary>
    Public gap As Single


    <VBFixedString(24)> Public pnm As String      ' PWB名

    Public Sub Initialize() Implements IFixedArrayInterface.Initialize
        ReDim stk(MaxLayerNum_2_4 - 1), ply(MaxLayerNum_2_4 - 1), exe(MaxLayerNum_2_4 - 1), dmy2(123), lly(MaxLayerNum_2_4 - 1, 255)
    End Sub

End Structure
