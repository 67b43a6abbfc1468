' Declares two key records with the same field list: a 30-character NM, a 10-character
' DATE_Renamed and a set of Short fields. KEY carries four OP entries and KEY_O carries three, and
' each Initialize allocates OP to match its own VBFixedArray bound. The two layouts therefore
' differ only in the length of OP.
Imports Common.StringUtility

Public Module KEY_MODULE
    Private Const NM_Size As Integer = 30
    Private Const DATE_Renamed_Size As Integer = 10
    Public Structure KEY : Implements IFixedArrayInterface
        <VBFixedString(NM_Size)> Dim NM As String
        <VBFixedString(DATE_Renamed_Size)> Dim DATE_Renamed As String
        <VBFixedArray(3)> Dim OP() As Short
        Dim TIM As Short
        Dim SYU As Short
        Dim MODEL As Short
        Dim SUBMODEL As Short
        Dim LICENCE As Short
        Dim DATA As Short
        Dim FLOAT As Short

        Public Sub Initialize() Implements IFixedArrayInterface.Initialize
            ReDim OP(3)
        End Sub
    End Structure

    Public Structure KEY_O : Implements IFixedArrayInterface
        <VBFixedString(NM_Size)> Dim NM As String
        <VBFixedString(DATE_Renamed_Size)> Dim DATE_Renamed As String
        <VBFixedArray(2)> Dim OP() As Short
        Dim TIM As Short
        Dim SYU As Short
        Dim MODEL As Short
        Dim SUBMODEL As Short
        Dim LICENCE As Short
        Dim DATA As Short
        Dim FLOAT As Short

        Public Sub Initialize() Implements IFixedArrayInterface.Initialize
            ReDim OP(2)
        End Sub
    End Structure


End Module
