''' <summary>
''' Two layouts of a parameter record are kept, plus a DXF input record. DRCPARA3 gives flg, ErrLay
''' and exe four slots each, and DRCPARA3_OLD holds one value per field. VerUpData widens an old
''' record by copying each value into all four slots, and VerDownData narrows it by keeping slot 0.
''' Call Initialize before indexing any array, because the arrays stay Nothing until the ReDim calls
''' allocate them.
''' </summary>
Public Structure DRCPARA3
    Implements IFixedArrayInterface

    <VBFixedArray(3)> Dim flg() As Byte
    Dim CHK As Byte
    <VBFixedArray(3)> Public ErrLay() As Short
    <VBFixedArray(1, 3)> Public exe(,) As Short
    <VBFixedArray(1, 255)> Dim lly(,) As Byte
    <VBFixedArray(10)> Public value() As Single

    Public Sub Initialize() Implements IFixedArrayInterface.Initialize
        ReDim flg(3)
        For i As Integer = 0 To 3
            flg(i) = 0
        Next
        ReDim ErrLay(3)
        For i As Integer = 0 To 3
            ErrLay(i) = 0
        Next
        ' Both rows of exe start at -1 in every slot, while the other arrays start at zero.
        ReDim exe(1, 3)
        For i As Integer = 0 To 3
            exe(0, i) = -1
            exe(1, i) = -1
        Next
        ReDim lly(1, 255)
        For i As Integer = 0 To 255
            lly(0, i) = 0
            lly(1, i) = 0
        Next
        ReDim value(10)
        For i As Integer = 0 To 10
            value(i) = 0.0F
        Next
    End Sub
End Structure
Public Structure DRCPARA3_OLD
    Implements IFixedOldArrayInterface(Of DRCPARA3)

    Dim flg As Byte
    Dim CHK As Byte
    Public ErrLay As Short
    <VBFixedArray(1)> Public exe() As Short
    <VBFixedArray(1, 255)> Dim lly(,) As Byte
    <VBFixedArray(10)> Public value() As Single

    ''' <summary>
    ''' Only the arrays are allocated here, and the scalar fields keep their defaults. VerDownData
    ''' writes into exe by index, so it needs this call first.
    ''' </summary>
    Public Sub Initialize() Implements IFixedOldArrayInterface(Of DRCPARA3).Initialize
        ReDim exe(1)
        ReDim lly(1, 255)
        ReDim value(10)

    End Sub
    Public Function VerUpData() As DRCPARA3 Implements IFixedOldArrayInterface(Of DRCPARA3).VerUpData
        Dim l_data As DRCPARA3

        ' Without this call, the indexed writes below would hit unallocated arrays.
        l_data.Initialize()

        ' The one old flag fills all four slots, and exe and ErrLay are widened the same way. For
        ' example, old exe = {5, 7} gives exe(0, 0..3) = 5 and exe(1, 0..3) = 7.
        l_data.flg(0) = flg
        l_data.flg(1) = flg
        l_data.flg(2) = flg
        l_data.flg(3) = flg

        l_data.CHK = CHK
        l_data.exe(0, 0) = exe(0)
        l_data.exe(0, 1) = exe(0)
        l_data.exe(0, 2) = exe(0)
        l_data.exe(0, 3) = exe(0)

        l_data.exe(1, 0) = exe(1)
        l_data.exe(1, 1) = exe(1)
        l_data.exe(1, 2) = exe(1)
        l_data.exe(1, 3) = exe(1)

        l_data.ErrLay(0) = ErrLay
        l_data.ErrLay(1) = ErrLay
        l_data.ErrLay(2) = ErrLay
        l_data.ErrLay(3) = ErrLay

        ' Array assignment copies the reference, so the new record shares lly and value with this
        ' one.
        l_data.lly = lly
        l_data.value = value

        Return l_data
    End Function
    ''' <summary>
    ''' Only slot 0 of each four-slot field is kept, and slots 1 to 3 are lost.
    ''' </summary>
    Public Sub VerDownData(ByVal Data As DRCPARA3) Implements IFixedOldArrayInterface(Of DRCPARA3).VerDownData
        flg = Data.flg(0)
        CHK = Data.CHK
        exe(0) = Data.exe(0, 0)
        exe(1) = Data.exe(1, 0)
        ErrLay = Data.ErrLay(0)
        lly = Data.lly
        value = Data.value
    End Sub

End Structure

Public Module DXF_REC_MODULE
    Public Structure DXF_IN_REC
        Implements IFixedArrayInterface

        <VBFixedString(256)> Dim Layer As String        ' ﾚｲﾔ名
        Dim LNO As Integer                        ' ﾚｲﾔ番号
        Dim LDCode As Integer                        ' ﾚｲﾔﾃﾞｰﾀｺｰﾄﾞ
        Dim DtKind As Integer                        ' ﾃﾞｰﾀ種類
        Dim ChrDcode As Integer                      ' 文字ﾃﾞｰﾀｺｰﾄﾞ
        <VBFixedString(256)> Dim Fname As String        ' Fieldﾌｧｲﾙ名

        Dim SFLG As Byte                          ' 全体設定フラグ.

        ''' <summary>
        ''' Nothing is allocated here, because this record has no arrays.
        ''' </summary>
        Public Sub Initialize() Implements IFixedArrayInterface.Initialize

        End Sub
    End Structure
End Module
