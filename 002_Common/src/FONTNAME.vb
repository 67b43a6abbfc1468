''' <summary>
''' Holds a 33-byte font-name record whose layout is fixed by explicit offsets: the OP byte at
''' offset 0 and 32 name bytes at offsets 1 to 32. The indexed F_NM property maps an index from 0 to
''' 31 onto those separate byte fields, and every other member reads or writes the name through it.
''' The string F_NM property decodes the bytes before the first zero, as counted by st_cnt, with the
''' platform default encoding and trims spaces. Its setter encodes a string back and zero-fills the
''' rest so that st_cnt stops in the right place.
''' </summary>
Public Module FONTNAME_MODULE
    ''' <summary>
    ''' This is the highest name-byte index, not the count: loops run 0 To F_NM_Size and so cover 32
    ''' bytes, F_NM0 through F_NM31.
    ''' </summary>
    Private Const F_NM_Size As Integer = 31
    ''' <summary>
    ''' Size 33 is the OP byte plus 32 name bytes, and the explicit offsets place each byte with no
    ''' padding between fields.
    ''' </summary>
    <System.Runtime.InteropServices.StructLayout(System.Runtime.InteropServices.LayoutKind.Explicit, Size:=33)>
    Public Structure FONTNAME
        Implements System.ICloneable
        Implements IFixedArrayInterface
        ''' <summary>
        ''' OP lies outside the name bytes. Only Initialize touches it, so the string and indexed
        ''' F_NM properties leave it unchanged.
        ''' </summary>
        <System.Runtime.InteropServices.FieldOffset(0)> Dim OP As Byte
        <System.Runtime.InteropServices.FieldOffset(1)> Dim F_NM0 As Byte
        <System.Runtime.InteropServices.FieldOffset(2)> Dim F_NM1 As Byte
        <System.Runtime.InteropServices.FieldOffset(3)> Dim F_NM2 As Byte
        <System.Runtime.InteropServices.FieldOffset(4)> Dim F_NM3 As Byte
        <System.Runtime.InteropServices.FieldOffset(5)> Dim F_NM4 As Byte
        <System.Runtime.InteropServices.FieldOffset(6)> Dim F_NM5 As Byte
        <System.Runtime.InteropServices.FieldOffset(7)> Dim F_NM6 As Byte
        <System.Runtime.InteropServices.FieldOffset(8)> Dim F_NM7 As Byte
        <System.Runtime.InteropServices.FieldOffset(9)> Dim F_NM8 As Byte
        <System.Runtime.InteropServices.FieldOffset(10)> Dim F_NM9 As Byte
        <System.Runtime.InteropServices.FieldOffset(11)> Dim F_NM10 As Byte
        <System.Runtime.InteropServices.FieldOffset(12)> Dim F_NM11 As Byte
        <System.Runtime.InteropServices.FieldOffset(13)> Dim F_NM12 As Byte
        <System.Runtime.InteropServices.FieldOffset(14)> Dim F_NM13 As Byte
        <System.Runtime.InteropServices.FieldOffset(15)> Dim F_NM14 As Byte
        <System.Runtime.InteropServices.FieldOffset(16)> Dim F_NM15 As Byte
        <System.Runtime.InteropServices.FieldOffset(17)> Dim F_NM16 As Byte
        <System.Runtime.InteropServices.FieldOffset(18)> Dim F_NM17 As Byte
        <System.Runtime.InteropServices.FieldOffset(19)> Dim F_NM18 As Byte
        <System.Runtime.InteropServices.FieldOffset(20)> Dim F_NM19 As Byte
        <System.Runtime.InteropServices.FieldOffset(21)> Dim F_NM20 As Byte
        <System.Runtime.InteropServices.FieldOffset(22)> Dim F_NM21 As Byte
        <System.Runtime.InteropServices.FieldOffset(23)> Dim F_NM22 As Byte
        <System.Runtime.InteropServices.FieldOffset(24)> Dim F_NM23 As Byte
        <System.Runtime.InteropServices.FieldOffset(25)> Dim F_NM24 As Byte
        <System.Runtime.InteropServices.FieldOffset(26)> Dim F_NM25 As Byte
        <System.Runtime.InteropServices.FieldOffset(27)> Dim F_NM26 As Byte
        <System.Runtime.InteropServices.FieldOffset(28)> Dim F_NM27 As Byte
        <System.Runtime.InteropServices.FieldOffset(29)> Dim F_NM28 As Byte
        <System.Runtime.InteropServices.FieldOffset(30)> Dim F_NM29 As Byte
        <System.Runtime.InteropServices.FieldOffset(31)> Dim F_NM30 As Byte
        <System.Runtime.InteropServices.FieldOffset(32)> Dim F_NM31 As Byte

        ''' <summary>
        ''' Clears OP and all 32 name bytes, so afterwards st_cnt is 0 and the string F_NM reads as
        ''' an empty string.
        ''' </summary>
        Public Sub Initialize() Implements IFixedArrayInterface.Initialize
            OP = 0
            For xx As Integer = 0 To F_NM_Size
                Me.F_NM(xx) = 0
            Next xx
        End Sub
        ''' <summary>
        ''' Returning Me boxes a copy of the structure. Because every field is a Byte, the clone
        ''' shares nothing with the original.
        ''' </summary>
        Public Function Clone() As Object Implements System.ICloneable.Clone
            Return Me
        End Function

        ''' <summary>
        ''' Gives array-like access over the 32 separate byte fields: index 0 is F_NM0 at offset 1,
        ''' and index 31 is F_NM31 at offset 32.
        ''' </summary>
        Public Property F_NM(ByVal index As Integer) As Byte

            Get
                Select Case index
                    Case 0 : Return F_NM0
                    Case 1 : Return F_NM1
                    Case 2 : Return F_NM2
                    Case 3 : Return F_NM3
                    Case 4 : Return F_NM4
                    Case 5 : Return F_NM5
                    Case 6 : Return F_NM6
                    Case 7 : Return F_NM7
                    Case 8 : Return F_NM8
                    Case 9 : Return F_NM9
                    Case 10 : Return F_NM10
                    Case 11 : Return F_NM11
                    Case 12 : Return F_NM12
                    Case 13 : Return F_NM13
                    Case 14 : Return F_NM14
                    Case 15 : Return F_NM15
                    Case 16 : Return F_NM16
                    Case 17 : Return F_NM17
                    Case 18 : Return F_NM18
                    Case 19 : Return F_NM19
                    Case 20 : Return F_NM20
                    Case 21 : Return F_NM21
                    Case 22 : Return F_NM22
                    Case 23 : Return F_NM23
                    Case 24 : Return F_NM24
                    Case 25 : Return F_NM25
                    Case 26 : Return F_NM26
                    Case 27 : Return F_NM27
                    Case 28 : Return F_NM28
                    Case 29 : Return F_NM29
                    Case 30 : Return F_NM30
                    Case 31 : Return F_NM31
                    Case Else : Return ""
                End Select
            End Get
            Set(ByVal Value As Byte)
                ' An index outside 0 to 31 matches no case, and the value is discarded without
                ' error.
                Select Case index
                    Case 0 : F_NM0 = Value
                    Case 1 : F_NM1 = Value
                    Case 2 : F_NM2 = Value
                    Case 3 : F_NM3 = Value
                    Case 4 : F_NM4 = Value
                    Case 5 : F_NM5 = Value
                    Case 6 : F_NM6 = Value
                    Case 7 : F_NM7 = Value
                    Case 8 : F_NM8 = Value
                    Case 9 : F_NM9 = Value
                    Case 10 : F_NM10 = Value
                    Case 11 : F_NM11 = Value
                    Case 12 : F_NM12 = Value
                    Case 13 : F_NM13 = Value
                    Case 14 : F_NM14 = Value
                    Case 15 : F_NM15 = Value
                    Case 16 : F_NM16 = Value
                    Case 17 : F_NM17 = Value
                    Case 18 : F_NM18 = Value
                    Case 19 : F_NM19 = Value
                    Case 20 : F_NM20 = Value
                    Case 21 : F_NM21 = Value
                    Case 22 : F_NM22 = Value
                    Case 23 : F_NM23 = Value
                    Case 24 : F_NM24 = Value
                    Case 25 : F_NM25 = Value
                    Case 26 : F_NM26 = Value
                    Case 27 : F_NM27 = Value
                    Case 28 : F_NM28 = Value
                    Case 29 : F_NM29 = Value
                    Case 30 : F_NM30 = Value
                    Case 31 : F_NM31 = Value
                End Select
            End Set
        End Property
        ''' <summary>
        ''' Presents the name bytes as text. The getter stops at the first zero byte, and the setter
        ''' keeps that terminator in place.
        ''' </summary>
        Public Property F_NM() As String
            Get
                Dim s As String = ""
                ' Only the st_cnt bytes before the first zero are copied, so padding zeros never
                ' reach the decoder. If no byte is zero, all 32 are used.
                Dim b(st_cnt - 1) As Byte
                ' Both the getter and the setter use Encoding.Default, so the stored bytes are in
                ' whatever encoding the platform reports as its default.
                Dim sc As Text.Encoding = System.Text.Encoding.Default

                For xx As Integer = 0 To st_cnt - 1
                    b(xx) = Me.F_NM(xx)
                Next
                s = sc.GetString(b)
                ' Trim removes leading and trailing spaces, so a space-padded name reads back
                ' without them; for example, bytes 65, 66, 32, 0 give "AB".
                Return Trim(s)
            End Get
            Set(ByVal Value As String)
                Dim b() As Byte
                Dim sc As Text.Encoding = System.Text.Encoding.Default
                b = sc.GetBytes(Value)
                ' The encoded bytes are written and the remaining name bytes are zeroed; bytes past
                ' index 31 are dropped by the indexed setter. Example: "AB" on a zeroed record
                ' stores 65, 66 and reads back as "AB".
                For xx As Integer = 0 To sc.GetByteCount(Value) - 1
                    Me.F_NM(xx) = b(xx)
                Next
                ' Clearing from the byte count onward removes the tail of any longer earlier name.
                ' Without it, st_cnt would run past the new text into the old bytes.
                For xx As Integer = sc.GetByteCount(Value) To F_NM_Size
                    Me.F_NM(xx) = 0
                Next
            End Set
        End Property
        ''' <summary>
        ''' Scans indexes 0 to 31 in order and returns the number of name bytes before the first
        ''' zero.
        ''' </summary>
        Public ReadOnly Property st_cnt() As Integer
            Get
                Dim xx As Integer
                For xx = 0 To F_NM_Size
                    If Me.F_NM(xx) = 0 Then
                        Return xx
                    End If
                Next
                ' Reached only when none of the 32 bytes is zero. The For loop leaves xx at 32, so
                ' a full name counts as 32 bytes.
                Return xx
            End Get
        End Property
    End Structure
End Module
