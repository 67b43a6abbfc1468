' Defines NETZOKU, a record laid out for unmanaged marshaling, and NETZOKU_IO, which has the same
' fields marked with VBFixedArray for VB file I/O. Both start with Nothing arrays, so Initialize
' or InitializeControlData must run before any array is used. ToAccessData fills a NETZOKU_IO from
' a NETZOKU, and FromAccessData copies the data back field by field. Clone builds a NETZOKU with
' freshly allocated arrays.
Imports System.Runtime.InteropServices
Imports Common.NETZOKU_Module

Public Module NETZOKU_Module
    ''' <summary>
    ''' These values are element counts in SizeConst but upper bounds in ReDim and VBFixedArray,
    ''' where VB includes the bound, so ReDim SATR(SATR_Size) gives indices 0 to 7 and ReDim
    ''' p(p_Size) gives 0 to 4.
    ''' </summary>
    Private Const SATR_Size As Integer = 7
    Private Const p_Size As Integer = 4

    ''' <summary>
    ''' 28 bytes: four single bytes at offsets 0 to 3, the 7 SATR bytes at 4 to 10,
    ''' byte 11 unused, and 4 singles at 12 to 27 (12 + 4 × 4 = 28).
    ''' </summary>
    <StructLayout(LayoutKind.Sequential, Size:=28)> _
    Public Structure NETZOKU
        Implements IPrimitiveData

        Dim flg As Byte
        Dim IID As Byte
        Dim ZTYP As Byte
        Dim DMY As Byte
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=SATR_Size)> _
        Dim SATR() As Byte
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=p_Size)> _
        Dim p() As Single
        ''' <summary>
        ''' Allocates zeroed arrays and sets IID to &amp;HD, while DMY keeps its value.
        ''' </summary>
        Public Sub Initialize() Implements IFixedArrayInterface.Initialize
            Me.flg = 0
            Me.IID = &HD
            Me.ZTYP = 0
            ReDim SATR(SATR_Size)
            ReDim p(p_Size)
        End Sub
        ''' <summary>
        ''' Works like Initialize except that IID is cleared to 0.
        ''' </summary>
        Public Sub InitializeControlData() Implements IHasControlData.InitializeControlData
            Me.flg = 0
            Me.IID = 0
            Me.ZTYP = 0
            ReDim SATR(SATR_Size)
            ReDim p(p_Size)
        End Sub
        ''' <summary>
        ''' Initialize allocates the copy's arrays before SATR and p are copied into them, and the
        ''' scalars, DMY included, are copied directly.
        ''' </summary>
        Public Function Clone() As Object Implements System.ICloneable.Clone

            Dim RecData As New NETZOKU
            With RecData
                .Initialize()
                .flg = Me.flg
                .IID = Me.IID
                .ZTYP = Me.ZTYP
                .DMY = Me.DMY
                CopyUtility.CopyArray(Me.SATR, .SATR)
                CopyUtility.CopyArray(Me.p, .p)
            End With

            Return RecData
        End Function
        Public Function CompareTo(ByVal obj As Object) As Integer Implements System.IComparable.CompareTo

            Return 0

        End Function
        Public Sub SetParam(ByVal ParamArray Param() As Object) Implements IPrimitiveData.SetParam

        End Sub
    End Structure


    Public Structure NETZOKU_IO
        Implements IFixedArrayFileIO(Of NETZOKU)

        Public flg As Byte
        Public IID As Byte
        Public ZTYP As Byte
        Public DMY As Byte
        <VBFixedArray(SATR_Size)> _
        Public SATR() As Byte
        <VBFixedArray(p_Size)> _
        Public p() As Single
        ''' <summary>
        ''' Allocates the arrays only, and the scalar fields keep their values.
        ''' </summary>
        Public Sub Initialize() Implements IFixedArrayInterface.Initialize
            ReDim SATR(SATR_Size)
            ReDim p(p_Size)
        End Sub


        ''' <summary>
        ''' The loops run over this record's array lengths, so toData must already hold arrays at
        ''' least as long, for example after toData.Initialize().
        ''' </summary>
        Public Sub FromAccessData(ByRef toData As NETZOKU) Implements IFixedArrayFileIO(Of NETZOKU_Module.NETZOKU).FromAccessData
            With toData
                .flg = Me.flg
                .IID = Me.IID
                .ZTYP = Me.ZTYP
                .DMY = Me.DMY
                For i As Integer = 0 To Me.SATR.GetLength(0) - 1
                    .SATR(i) = Me.SATR(i)
                Next
                For i As Integer = 0 To Me.p.GetLength(0) - 1
                    .p(i) = Me.p(i)
                Next
            End With
        End Sub

        ''' <summary>
        ''' The bounds come from fromData, so this record must be initialized first or the array
        ''' writes fail.
        ''' </summary>
        Public Sub ToAccessData(ByRef fromData As NETZOKU) Implements IFixedArrayFileIO(Of NETZOKU_Module.NETZOKU).ToAccessData
            With fromData
                Me.flg = fromData.flg
                Me.IID = fromData.IID
                Me.ZTYP = fromData.ZTYP
                Me.DMY = fromData.DMY
                For i As Integer = 0 To fromData.SATR.GetLength(0) - 1
                    Me.SATR(i) = fromData.SATR(i)
                Next
                For i As Integer = 0 To fromData.p.GetLength(0) - 1
                    Me.p(i) = fromData.p(i)
                Next
            End With
        End Sub
    End Structure
End Module
