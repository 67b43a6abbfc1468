' Converts an eight-byte table between two forms. Trmtbl keeps the bytes in an array marshaled as
' a fixed block of eight, while Trmtbl_Declare holds them as eight separate fields. The private
' index property on Trmtbl_Declare lets both copy directions loop over the array. A Trmtbl's array
' is Nothing until Initialize runs, so Initialize must come before either conversion.
Imports System.Runtime.InteropServices

Public Module Trmtbl_MODULE
    '  外部公開処理
    
    '-----------------------------------------------------------
    '	外部公開定数
    '-----------------------------------------------------------
#Region "定数"
    ''' <summary>
    ''' This is the upper bound, not the count: ReDim pin(7) makes eight elements, matching
    ''' SizeConst 8.
    ''' </summary>
    Private Const pin_Size As Integer = 8 - 1
#End Region
    '-----------------------------------------------------------
    '	外部公開用変数定義(Public)
    '-----------------------------------------------------------
#Region "変数"
    Public Structure Trmtbl
        Implements IFixedArrayInterface
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=8), VBFixedArray(pin_Size)> Public pin() As Byte

        Public Sub Initialize() Implements IFixedArrayInterface.Initialize
            ReDim pin(pin_Size)
        End Sub
    End Structure

    Public Structure Trmtbl_Declare
        Implements Declare_UTILITY.IDeclareInterface(Of Trmtbl)
        Public pin0 As Byte
        Public pin1 As Byte
        Public pin2 As Byte
        Public pin3 As Byte
        Public pin4 As Byte
        Public pin5 As Byte
        Public pin6 As Byte
        Public pin7 As Byte
        ''' <summary>
        ''' Indexes 0 to 7 map to the fields; any other index reads pin0, and a write to it changes
        ''' nothing.
        ''' </summary>
        Private Property pin(ByVal index As Integer) As Byte
            Get
                Select Case index
                    Case 0 : Return pin0
                    Case 1 : Return pin1
                    Case 2 : Return pin2
                    Case 3 : Return pin3
                    Case 4 : Return pin4
                    Case 5 : Return pin5
                    Case 6 : Return pin6
                    Case 7 : Return pin7
                    Case Else : Return pin0
                End Select
            End Get
            Set(ByVal value As Byte)
                Select Case index
                    Case 0 : pin0 = value
                    Case 1 : pin1 = value
                    Case 2 : pin2 = value
                    Case 3 : pin3 = value
                    Case 4 : pin4 = value
                    Case 5 : pin5 = value
                    Case 6 : pin6 = value
                    Case 7 : pin7 = value
                End Select
            End Set
        End Property
        Public Sub FromManagedData(ByRef fromData As Trmtbl) Implements Declare_UTILITY.IDeclareInterface(Of Trmtbl).FromManagedData
            ' The loop follows the source array's length, so any elements beyond index 7 are
            ' dropped by the setter.
            For i = 0 To fromData.pin.GetLength(0) - 1
                Me.pin(i) = fromData.pin(i)
            Next
        End Sub

        Public Sub ToManagedData(ByRef toData As Trmtbl) Implements Declare_UTILITY.IDeclareInterface(Of Trmtbl).ToManagedData
            ' toData.pin is not reallocated here, so the caller must have run Initialize on toData
            ' first.
            For i = 0 To toData.pin.GetLength(0) - 1
                toData.pin(i) = Me.pin(i)
            Next
        End Sub
    End Structure
#End Region
End Module
