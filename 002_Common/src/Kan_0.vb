''' <summary>
''' Declares a record with two 10-character date strings, three 40-character name strings, and Short
''' and Single status fields. Initialize is empty, since the record has no arrays to allocate, so
''' the fixed strings stay Nothing until they are assigned.
''' </summary>
Public Module KAN_0_MODULE
    Private Const DATE_Size As Integer = 10
    Private Const NAME_Size As Integer = 40
    Public Structure KAN_0 : Implements IFixedArrayInterface

        <VBFixedString(DATE_Size)> Dim SDT As String     '登録日 DateKEY
        <VBFixedString(DATE_Size)> Dim EDT As String     '最終更新日

        <VBFixedString(NAME_Size)> Dim PCB As String     'プロジェクト名称
        <VBFixedString(NAME_Size)> Dim USER As String    '使用者名
        <VBFixedString(NAME_Size)> Dim NAME As String    'パネルNAME/計測機
        Dim L_NO As Short                                '0/データLOAD 1/未LOAD
        Dim SIZE As Single                               '容量
        Dim NET As Short                                 'NET作成(0/STOP 1/START)
        Dim BUHIN As Short                               '部品データ作成(0/C 1/部品データ)
        Public Sub Initialize() Implements IFixedArrayInterface.Initialize
        End Sub
    End Structure
End Module
