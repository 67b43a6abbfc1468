' Converts two kinds of in-memory records, one holding a two-element DT string array and one also
' holding a nested PCBID record, to and from flat structures where the array is split into the
' separate fields DT0 and DT1. Each _IO structure pairs with its record type through
' IFixedArrayFileIO: ToAccessData fills the flat form from a record and FromAccessData copies it
' back. The record's Initialize must run first, because both copy loops take their bounds from the
' record's DT array.
Imports Microsoft.VisualBasic.Compatibility

Public Module B_ID_MODULE
    Private Const PC_Size = 10
    Private Const FNM_Size = 512
    Private Const DT_Size = 1
    ''' <summary>
    ''' Each DT entry is held at this fixed width of 19 characters.
    ''' </summary>
    Private Const DT_StrSize = 19

    Public Structure B_ID
        Implements IFixedArrayInterface
        Public FLG As Byte
        <VBFixedString(PC_Size)> Public PC As String
        <VBFixedString(FNM_Size)> Public F_NM As String
        <VBFixedString(DT_StrSize)> _
        <VBFixedArray(DT_Size)> _
        Public DT() As String
        Public PCBID As P_ID_MODULE.P_ID

        Public Sub Initialize() Implements IFixedArrayInterface.Initialize
            ' DT_Size is an upper bound, so this creates two elements, index 0 and 1, matching DT0
            ' and DT1 in B_ID_IO; before this call DT is Nothing and the copy loops would throw.
            ReDim DT(DT_Size)
            PCBID.Initialize()
        End Sub
    End Structure

    ''' <summary>
    ''' Flat twin of B_ID in which the DT array becomes the two fields DT0 and DT1, with the nested
    ''' record in its own _IO form.
    ''' </summary>
    Public Structure B_ID_IO
        Implements IFixedArrayFileIO(Of B_ID)

        Public FLG As Byte
        <VBFixedString(PC_Size)> Public PC As String
        <VBFixedString(FNM_Size)> Public F_NM As String
        <VBFixedString(DT_StrSize)> Public DT0 As String
        <VBFixedString(DT_StrSize)> Public DT1 As String
        Public PCBID As P_ID_MODULE.P_ID_IO

        Public Sub Initialize() Implements IFixedArrayFileIO(Of B_ID).Initialize
            Me.PCBID.Initialize()
        End Sub

        ''' <summary>
        ''' Maps an array index to its field; any index other than 0 or 1 yields an empty string.
        ''' </summary>
        Private Function DT(ByVal index As Integer) As String
            Select Case index
                Case 0 : Return Me.DT0
                Case 1 : Return Me.DT1
            End Select
            Return ""
        End Function

        Private Sub DT(ByVal index As Integer, ByRef str As String)
            ' The value is fitted to 19 characters: "abc" gains 16 trailing spaces and a longer
            ' value is cut to 19; an index other than 0 or 1 stores nothing.
            Dim tmp As New VB6.FixedLengthString(DT_StrSize)
            tmp.Value = str
            Select Case index
                Case 0 : Me.DT0 = tmp.ToString
                Case 1 : Me.DT1 = tmp.ToString
            End Select
        End Sub

        Public Sub FromAccessData(ByRef toData As B_ID) Implements IFixedArrayFileIO(Of B_ID).FromAccessData
            toData.FLG = Me.FLG
            toData.PC = Me.PC
            toData.F_NM = Me.F_NM
            ' With an initialized record this runs for i = 0 and 1, reading DT0 then DT1.
            For i As Integer = 0 To toData.DT.GetLength(0) - 1
                toData.DT(i) = Me.DT(i)
            Next
            ' The nested record is converted by its own _IO type.
            Me.PCBID.FromAccessData(toData.PCBID)
        End Sub

        Public Sub ToAccessData(ByRef fromData As B_ID) Implements IFixedArrayFileIO(Of B_ID).ToAccessData
            Me.FLG = fromData.FLG
            Me.PC = fromData.PC
            Me.F_NM = fromData.F_NM
            For i As Integer = 0 To fromData.DT.GetLength(0) - 1
                Me.DT(i, fromData.DT(i))
            Next
            Me.PCBID.ToAccessData(fromData.PCBID)
        End Sub
    End Structure

    Public Structure B_ID2
        Implements IFixedArrayInterface
        Public FLG As Byte
        <VBFixedString(PC_Size)> Public PC As String
        <VBFixedString(FNM_Size)> Public F_NM As String
        <VBFixedString(DT_StrSize)> _
        <VBFixedArray(DT_Size)> _
        Public DT() As String

        Public Sub Initialize() Implements IFixedArrayInterface.Initialize
            ReDim DT(DT_Size)
        End Sub
    End Structure

    Public Structure B_ID2_IO
        Implements IFixedArrayFileIO(Of B_ID2)

        Public FLG As Byte
        <VBFixedString(PC_Size)> Public PC As String
        <VBFixedString(FNM_Size)> Public F_NM As String
        <VBFixedString(DT_StrSize)> Public DT0 As String
        <VBFixedString(DT_StrSize)> Public DT1 As String

        ''' <summary>
        ''' Nothing to prepare, since this form has no nested record.
        ''' </summary>
        Public Sub Initialize() Implements IFixedArrayFileIO(Of B_ID2).Initialize
        End Sub

        Private Function DT(ByVal index As Integer) As String
            Select Case index
                Case 0 : Return Me.DT0
                Case 1 : Return Me.DT1
            End Select
            Return ""
        End Function

        Private Sub DT(ByVal index As Integer, ByRef str As String)
            Dim tmp As New VB6.FixedLengthString(DT_StrSize)
            tmp.Value = str
            Select Case index
                Case 0 : Me.DT0 = tmp.ToString
                Case 1 : Me.DT1 = tmp.ToString
            End Select
        End Sub

        Public Sub FromAccessData(ByRef toData As B_ID2) Implements IFixedArrayFileIO(Of B_ID2).FromAccessData
            toData.FLG = Me.FLG
            toData.PC = Me.PC
            toData.F_NM = Me.F_NM
            ' Same two-pass copy as in B_ID_IO, bounded by the target record's DT length.
            For i As Integer = 0 To toData.DT.GetLength(0) - 1
                toData.DT(i) = Me.DT(i)
            Next
        End Sub

        Public Sub ToAccessData(ByRef fromData As B_ID2) Implements IFixedArrayFileIO(Of B_ID2).ToAccessData
            Me.FLG = fromData.FLG
            Me.PC = fromData.PC
            Me.F_NM = fromData.F_NM
            For i As Integer = 0 To fromData.DT.GetLength(0) - 1
                Me.DT(i, fromData.DT(i))
            Next
        End Sub
    End Structure
End Module
