Imports System.Runtime.InteropServices

''' <summary>
''' Keeps one settings table in two shapes and copies it between them: Prttbl holds the bytes in a
''' 52-element array, and Prttbl_Declare holds them as 52 separate fields, each shape followed by
''' the three integers SP, EP and PNo. FromManagedData fills the flat form from a Prttbl, and
''' ToManagedData writes it back. Both copy the bytes one at a time through the private indexed pnm
''' property, which maps an index to its numbered field. Prttbl.Initialize must run before either
''' call, because both loops take their length from the array.
''' </summary>
Public Module Prttbl_MODULE
#Region " 設定情報テーブル "

    ''' <summary>
    ''' Upper bound of pnm; the table holds 52 bytes, index 0 to 51.
    ''' </summary>
    Const pnm_Size As Integer = 51
''' <summary>
''' A structure field cannot be given an array at its declaration, so pnm stays Nothing until
''' Initialize runs. VBFixedArray(51) gives the array an upper bound of 51, and ByValArray stores it
''' inline as 52 bytes when marshalled.
''' </summary>
Public Structure Prttbl
    Implements IFixedArrayInterface
    ''' <summary>
    ''' SizeConst is pnm_Size + 1 = 52, the element count.
    ''' </summary>
    <VBFixedArray(pnm_Size), MarshalAs(UnmanagedType.ByValArray, SizeConst:=(pnm_Size + 1))> Dim pnm() As Byte
    ''' <summary>
    ''' Both copy methods pass SP, EP and PNo across unchanged, and nothing here checks that SP is
    ''' no greater than EP or ties PNo to the bytes in pnm.
    ''' </summary>
    Dim SP As Integer            ' 設定開始 Address
    Dim EP As Integer            ' 設定終了 Address
    Dim PNo As Integer           ' 文字列の数

    ''' <summary>
    ''' ReDim without Preserve allocates a new array of 52 zeroed bytes and drops any earlier
    ''' contents, so calling Initialize again clears the table.
    ''' </summary>
    Sub Initialize() Implements IFixedArrayInterface.Initialize
        ReDim pnm(pnm_Size)
    End Sub
End Structure
''' <summary>
''' Flat form of Prttbl with 52 separate byte fields. Friend, so it is visible only inside this
''' assembly.
''' </summary>
Friend Structure Prttbl_Declare
    Implements Declare_UTILITY.IDeclareInterface(Of Prttbl)
    ''' <summary>
    ''' The digit in each name is the array index it stands for, so pnm0 pairs with pnm(0) and pnm51
    ''' with pnm(51). Adding or removing a field means changing pnm_Size and both Select blocks to
    ''' match.
    ''' </summary>
    Dim pnm0 As Byte
    Dim pnm1 As Byte
    Dim pnm2 As Byte
    Dim pnm3 As Byte
    Dim pnm4 As Byte
    Dim pnm5 As Byte
    Dim pnm6 As Byte
    Dim pnm7 As Byte
    Dim pnm8 As Byte
    Dim pnm9 As Byte
    Dim pnm10 As Byte
    Dim pnm11 As Byte
    Dim pnm12 As Byte
    Dim pnm13 As Byte
    Dim pnm14 As Byte
    Dim pnm15 As Byte
    Dim pnm16 As Byte
    Dim pnm17 As Byte
    Dim pnm18 As Byte
    Dim pnm19 As Byte
    Dim pnm20 As Byte
    Dim pnm21 As Byte
    Dim pnm22 As Byte
    Dim pnm23 As Byte
    Dim pnm24 As Byte
    Dim pnm25 As Byte
    Dim pnm26 As Byte
    Dim pnm27 As Byte
    Dim pnm28 As Byte
    Dim pnm29 As Byte
    Dim pnm30 As Byte
    Dim pnm31 As Byte
    Dim pnm32 As Byte
    Dim pnm33 As Byte
    Dim pnm34 As Byte
    Dim pnm35 As Byte
    Dim pnm36 As Byte
    Dim pnm37 As Byte
    Dim pnm38 As Byte
    Dim pnm39 As Byte
    Dim pnm40 As Byte
    Dim pnm41 As Byte
    Dim pnm42 As Byte
    Dim pnm43 As Byte
    Dim pnm44 As Byte
    Dim pnm45 As Byte
    Dim pnm46 As Byte
    Dim pnm47 As Byte
    Dim pnm48 As Byte
    Dim pnm49 As Byte
    Dim pnm50 As Byte
    Dim pnm51 As Byte
    ''' <summary>
    ''' index is taken As Object, so each Case is compared late-bound at run time; the copy loops
    ''' pass Integer values. Indexes outside 0 to 51 read 0, and writes to them are dropped.
    ''' </summary>
    Private Property pnm(ByVal index As Object) As Byte
        Get
            ' The Cases are tested from the top until one matches. For example, an index of 7
            ' stops at Case 7 and returns pnm7.
            Select Case index
                Case 0 : Return pnm0
                Case 1 : Return pnm1
                Case 2 : Return pnm2
                Case 3 : Return pnm3
                Case 4 : Return pnm4
                Case 5 : Return pnm5
                Case 6 : Return pnm6
                Case 7 : Return pnm7
                Case 8 : Return pnm8
                Case 9 : Return pnm9
                Case 10 : Return pnm10
                Case 11 : Return pnm11
                Case 12 : Return pnm12
                Case 13 : Return pnm13
                Case 14 : Return pnm14
                Case 15 : Return pnm15
                Case 16 : Return pnm16
                Case 17 : Return pnm17
                Case 18 : Return pnm18
                Case 19 : Return pnm19
                Case 20 : Return pnm20
                Case 21 : Return pnm21
                Case 22 : Return pnm22
                Case 23 : Return pnm23
                Case 24 : Return pnm24
                Case 25 : Return pnm25
                Case 26 : Return pnm26
                Case 27 : Return pnm27
                Case 28 : Return pnm28
                Case 29 : Return pnm29
                Case 30 : Return pnm30
                Case 31 : Return pnm31
                Case 32 : Return pnm32
                Case 33 : Return pnm33
                Case 34 : Return pnm34
                Case 35 : Return pnm35
                Case 36 : Return pnm36
                Case 37 : Return pnm37
                Case 38 : Return pnm38
                Case 39 : Return pnm39
                Case 40 : Return pnm40
                Case 41 : Return pnm41
                Case 42 : Return pnm42
                Case 43 : Return pnm43
                Case 44 : Return pnm44
                Case 45 : Return pnm45
                Case 46 : Return pnm46
                Case 47 : Return pnm47
                Case 48 : Return pnm48
                Case 49 : Return pnm49
                Case 50 : Return pnm50
                ' This names index 51 only while pnm_Size is 51, and the setter's last case is the
                ' literal 51. Changing the constant needs new fields and both cases adjusted.
                Case pnm_Size : Return pnm51
            End Select
            ' This line runs only when no Case matched, for example with an index of 52 or -1, so
            ' the getter gives 0 instead of throwing.
            Return 0
        End Get
        Set(ByVal value As Byte)
            ' If no Case matches, control leaves the block without assigning anything and without
            ' raising an error, so the value is lost.
            Select Case index
                Case 0 : pnm0 = value
                Case 1 : pnm1 = value
                Case 2 : pnm2 = value
                Case 3 : pnm3 = value
                Case 4 : pnm4 = value
                Case 5 : pnm5 = value
                Case 6 : pnm6 = value
                Case 7 : pnm7 = value
                Case 8 : pnm8 = value
                Case 9 : pnm9 = value
                Case 10 : pnm10 = value
                Case 11 : pnm11 = value
                Case 12 : pnm12 = value
                Case 13 : pnm13 = value
                Case 14 : pnm14 = value
                Case 15 : pnm15 = value
                Case 16 : pnm16 = value
                Case 17 : pnm17 = value
                Case 18 : pnm18 = value
                Case 19 : pnm19 = value
                Case 20 : pnm20 = value
                Case 21 : pnm21 = value
                Case 22 : pnm22 = value
                Case 23 : pnm23 = value
                Case 24 : pnm24 = value
                Case 25 : pnm25 = value
                Case 26 : pnm26 = value
                Case 27 : pnm27 = value
                Case 28 : pnm28 = value
                Case 29 : pnm29 = value
                Case 30 : pnm30 = value
                Case 31 : pnm31 = value
                Case 32 : pnm32 = value
                Case 33 : pnm33 = value
                Case 34 : pnm34 = value
                Case 35 : pnm35 = value
                Case 36 : pnm36 = value
                Case 37 : pnm37 = value
                Case 38 : pnm38 = value
                Case 39 : pnm39 = value
                Case 40 : pnm40 = value
                Case 41 : pnm41 = value
                Case 42 : pnm42 = value
                Case 43 : pnm43 = value
                Case 44 : pnm44 = value
                Case 45 : pnm45 = value
                Case 46 : pnm46 = value
                Case 47 : pnm47 = value
                Case 48 : pnm48 = value
                Case 49 : pnm49 = value
                Case 50 : pnm50 = value
                Case 51 : pnm51 = value
            End Select
        End Set
    End Property
    ''' <summary>
    ''' These three integers come after the 52 bytes, in the same order as SP, EP and PNo in Prttbl,
    ''' which keeps the two shapes field for field alike.
    ''' </summary>
    Public SP As Integer            ' 設定開始 Address
    Public EP As Integer            ' 設定終了 Address
    Public PNo As Integer           ' 文字列の数

    ''' <summary>
    ''' Bounds come from fromData.pnm, so Prttbl.Initialize must have run. Bytes past index 51 are
    ''' dropped.
    ''' </summary>
    Public Sub FromManagedData(ByRef fromData As Prttbl) Implements IDeclareInterface(Of Prttbl).FromManagedData
        For I As Integer = 0 To fromData.pnm.GetLength(0) - 1
            pnm(I) = fromData.pnm(I)
        Next

        ' The integers do not depend on the bytes or on each other, so the order of these
        ' assignments does not matter.
        SP = fromData.SP
        EP = fromData.EP

        PNo = fromData.PNo
    End Sub

    ''' <summary>
    ''' toData must be initialised; slots past index 51 receive 0.
    ''' </summary>
    Public Sub ToManagedData(ByRef toData As Prttbl) Implements IDeclareInterface(Of Prttbl).ToManagedData
        ' The array in toData sets the loop length. A 52-element array is filled fully from pnm0
        ' through pnm51, and its earlier contents are overwritten.
        For I As Integer = 0 To toData.pnm.GetLength(0) - 1
            toData.pnm(I) = pnm(I)
        Next


        ' Plain Integer copies. After this call, toData matches this structure in every field up
        ' to index 51.
        toData.SP = SP
        toData.EP = EP
        toData.PNo = PNo
    End Sub
End Structure
#End Region
End Module 'Prttbl_MODULE
