' Describes a pin terminal entry, with coordinates in mm per its comments, in two shapes. PinTbl
' has byte arrays marked for marshaling as fixed-size inline blocks, and PinTbl_Declare has each
' byte as a separate field. The two sizing constants drive the array bounds, the marshal sizes and
' the FromManagedData loops, so changing one changes all of them. ToManagedData and
' FromManagedData copy every field across, and both need PinTbl's arrays allocated by Initialize.
Imports System.Runtime.InteropServices

Public Module PinTbl_MODULE
#Region " Pin端子情報テーブル "

    ''' <summary>
    ''' Upper bounds, not counts: the arrays run 0 to ref_Size and 0 to PIN_Size, so ref has 16
    ''' elements and PIN has 8, which is why SizeConst adds 1.
    ''' </summary>
    Const ref_Size As Integer = 15
    Const PIN_Size As Integer = 7
Public Structure PinTbl
    Implements IFixedArrayInterface
    ''' <summary>
    ''' ByValArray with SizeConst makes the marshaler treat the array as that many bytes laid out
    ''' inline in the structure.
    ''' </summary>
    <VBFixedArray(ref_Size), MarshalAs(UnmanagedType.ByValArray, SizeConst:=(ref_Size + 1))> Dim ref() As Byte   'Ｐin端子 SP/PL/WL/IS IC
    <VBFixedArray(PIN_Size), MarshalAs(UnmanagedType.ByValArray, SizeConst:=(PIN_Size + 1))> Dim PIN() As Byte   'Ｐin端子 PP       基板

    Dim CX As Double                        ' Ｐin座標X [mm]
    Dim CY As Double                        ' Ｐin座標Y [mm]
    Dim id As Integer                       ' Pin端子ID
    Dim rec As Integer                      ' Rec情報 レコード

    ''' <summary>
    ''' Assigned as a whole in both directions by PinTbl_Declare.
    ''' </summary>
    Dim rc As RecTbl                            '' Ｐin端子データ部（参照時）

    ''' <summary>
    ''' Must run before the record is passed to PinTbl_Declare, since both of its copy methods index
    ''' these arrays.
    ''' </summary>
    Sub Initialize() Implements IFixedArrayInterface.Initialize
        ReDim ref(ref_Size)
        ReDim PIN(PIN_Size)
    End Sub

End Structure
Public Structure PinTbl_Declare
    Implements Declare_UTILITY.IDeclareInterface(Of PinTbl)
    Dim ref0 As Byte
    Dim ref1 As Byte
    Dim ref2 As Byte
    Dim ref3 As Byte
    Dim ref4 As Byte
    Dim ref5 As Byte
    Dim ref6 As Byte
    Dim ref7 As Byte
    Dim ref8 As Byte
    Dim ref9 As Byte
    Dim ref10 As Byte
    Dim ref11 As Byte
    Dim ref12 As Byte
    Dim ref13 As Byte
    Dim ref14 As Byte
    Dim ref15 As Byte
    ''' <summary>
    ''' Returns 0 for an index outside 0 to 15 and drops writes to such an index.
    ''' </summary>
    Private Property ref(ByVal index As Integer) As Byte
        Get
            Select Case index
                Case 0 : Return ref0
                Case 1 : Return ref1
                Case 2 : Return ref2
                Case 3 : Return ref3
                Case 4 : Return ref4
                Case 5 : Return ref5
                Case 6 : Return ref6
                Case 7 : Return ref7
                Case 8 : Return ref8
                Case 9 : Return ref9
                Case 10 : Return ref10
                Case 11 : Return ref11
                Case 12 : Return ref12
                Case 13 : Return ref13
                Case 14 : Return ref14
                Case 15 : Return ref15
            End Select
            Return 0
        End Get
        Set(ByVal data As Byte)
            Select Case index
                Case 0 : ref0 = data
                Case 1 : ref1 = data
                Case 2 : ref2 = data
                Case 3 : ref3 = data
                Case 4 : ref4 = data
                Case 5 : ref5 = data
                Case 6 : ref6 = data
                Case 7 : ref7 = data
                Case 8 : ref8 = data
                Case 9 : ref9 = data
                Case 10 : ref10 = data
                Case 11 : ref11 = data
                Case 12 : ref12 = data
                Case 13 : ref13 = data
                Case 14 : ref14 = data
                Case 15 : ref15 = data
            End Select
        End Set
    End Property
    Dim PIN0 As Byte
    Dim PIN1 As Byte
    Dim PIN2 As Byte
    Dim PIN3 As Byte
    Dim PIN4 As Byte
    Dim PIN5 As Byte
    Dim PIN6 As Byte
    Dim PIN7 As Byte
    ''' <summary>
    ''' Same mapping for PIN0 to PIN7, with indexes 0 to 7.
    ''' </summary>
    Private Property PIN(ByVal index As Integer) As Byte
        Get
            Select Case index
                Case 0 : Return PIN0
                Case 1 : Return PIN1
                Case 2 : Return PIN2
                Case 3 : Return PIN3
                Case 4 : Return PIN4
                Case 5 : Return PIN5
                Case 6 : Return PIN6
                Case 7 : Return PIN7
            End Select
            Return 0
        End Get
        Set(ByVal data As Byte)
            Select Case index
                Case 0 : PIN0 = data
                Case 1 : PIN1 = data
                Case 2 : PIN2 = data
                Case 3 : PIN3 = data
                Case 4 : PIN4 = data
                Case 5 : PIN5 = data
                Case 6 : PIN6 = data
                Case 7 : PIN7 = data
            End Select
        End Set
    End Property
    Dim CX As Double                        ' Ｐin座標X [mm]
    Dim CY As Double                        ' Ｐin座標Y [mm]
    Dim id As Integer                       ' Pin端子ID
    Dim rec As Integer                      ' Rec情報 レコード
    Dim rc As RecTbl                            '' Ｐin端子データ部（参照時）

    ''' <summary>
    ''' Lengths are taken from toData's arrays, so an array longer than the fixed fields receives 0
    ''' in its extra elements.
    ''' </summary>
    Sub ToManagedData(ByRef toData As PinTbl) Implements IDeclareInterface(Of PinTbl).ToManagedData
        For I As Integer = 0 To toData.ref.GetLength(0) - 1
            toData.ref(I) = ref(I)
        Next
        For I As Integer = 0 To toData.PIN.GetLength(0) - 1
            toData.PIN(I) = PIN(I)
        Next
        toData.CX = CX
        toData.CY = CY
        toData.id = id
        toData.rec = rec
        toData.rc = rc
    End Sub

    ''' <summary>
    ''' Unlike ToManagedData, these loops use the fixed constants, so fromData.ref needs at least 16
    ''' elements and fromData.PIN at least 8. A shorter array raises IndexOutOfRangeException, and
    ''' extra elements in a longer one are ignored.
    ''' </summary>
    Sub FromManagedData(ByRef fromData As PinTbl) Implements IDeclareInterface(Of PinTbl).FromManagedData
        For I As Integer = 0 To ref_Size
            ref(I) = fromData.ref(I)
        Next
        For I As Integer = 0 To PIN_Size
            PIN(I) = fromData.PIN(I)
        Next

        CX = fromData.CX
        CY = fromData.CY
        id = fromData.id
        rec = fromData.rec
        rc = fromData.rc
    End Sub
End Structure
#End Region
End Module
