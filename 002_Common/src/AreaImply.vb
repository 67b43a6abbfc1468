' Keeps four VecTbl entries with three Integer fields and converts them to and from
' AreaImply_Declare, a 300-byte explicit-layout form. Initialize must create the managed array
' before Clone or either conversion runs. The declare form stores the same four slots as separate
' fields and maps an index to them through its two pv_Renamed accessors. FromManagedData and
' ToManagedData walk those accessors slot by slot, then copy the Integers.
Imports System.Runtime.InteropServices

Public Module AreaImply_MODULE

    Public Structure AreaImply
        Implements ICloneable
        Implements IFixedArrayInterface
        ''' <summary>
        ''' Bound 3 means indices 0 to 3, the four slots that pv_Renamed0 to pv_Renamed3 hold in the
        ''' declare form.
        ''' </summary>
        <VBFixedArray(3)> Public pv_Renamed() As VecTbl_MODULE.VecTbl
        Public ct As Integer
        Public rl As Integer
        Public pt As Integer

        Public Sub Initialize() Implements IFixedArrayInterface.Initialize
            ReDim_UTILITY.DoReDim(Of VecTbl_MODULE.VecTbl)(pv_Renamed, 3, False)
        End Sub

        '----- For Clone
        Public Function Clone() As Object Implements ICloneable.Clone
            Dim w As AreaImply

            w.Initialize()

            ' Copying element by element into w's own array keeps the clone from sharing Me's
            ' array reference.
            For i As Integer = 0 To Me.pv_Renamed.GetLength(0) - 1
                w.pv_Renamed(i) = pv_Renamed(i)
            Next i
            w.ct = ct
            w.rl = rl
            w.pt = pt

            Return w
        End Function

    End Structure

    ''' <summary>
    ''' Slots sit 72 bytes apart, so the Integers start at 4 × 72 = 288 and end at 288 + 3 × 4 =
    ''' 300.
    ''' </summary>
    <StructLayout(LayoutKind.Explicit, Size:=300)>
    Friend Structure AreaImply_Declare
        Implements Declare_UTILITY.IDeclareInterface(Of AreaImply)
        <FieldOffset(0)> Public pv_Renamed0 As VecTbl_MODULE.VecTbl_Declare
        <FieldOffset(72)> Public pv_Renamed1 As VecTbl_MODULE.VecTbl_Declare
        <FieldOffset(144)> Public pv_Renamed2 As VecTbl_MODULE.VecTbl_Declare
        <FieldOffset(216)> Public pv_Renamed3 As VecTbl_MODULE.VecTbl_Declare
        <FieldOffset(288)> Public ct As Integer
        <FieldOffset(292)> Public rl As Integer
        <FieldOffset(296)> Public pt As Integer

        Private Function pv_Renamed(ByVal index As Object) As VecTbl_MODULE.VecTbl_Declare
            Select Case index
                Case 0
                    Return pv_Renamed0
                Case 1
                    Return pv_Renamed1
                Case 2
                    Return pv_Renamed2
                Case 3
                    Return pv_Renamed3
                ' Indices outside 0 to 3 read slot 0; the setter below ignores them.
                Case Else
                    Return pv_Renamed0
            End Select
        End Function

        Private Sub pv_Renamed(ByVal index As Integer, ByRef value As VecTbl_MODULE.VecTbl_Declare)
            Select Case index
                Case 0
                    pv_Renamed0 = value
                Case 1
                    pv_Renamed1 = value
                Case 2
                    pv_Renamed2 = value
                Case 3
                    pv_Renamed3 = value
            End Select
        End Sub

        Public Sub FromManagedData(ByRef fromData As AreaImply) Implements Declare_UTILITY.IDeclareInterface(Of AreaImply).FromManagedData
            Dim w As VecTbl_MODULE.VecTbl_Declare
            For i As Integer = 0 To fromData.pv_Renamed.GetLength(0) - 1
                w.FromManagedData(fromData.pv_Renamed(i))
                pv_Renamed(i, w)
            Next i
            ct = fromData.ct
            rl = fromData.rl
            pt = fromData.pt
        End Sub

        Public Sub ToManagedData(ByRef toData As AreaImply) Implements Declare_UTILITY.IDeclareInterface(Of AreaImply).ToManagedData
            ' The bound comes from toData, so toData must already be initialized.
            For i As Integer = 0 To toData.pv_Renamed.GetLength(0) - 1
                Dim w As New VecTbl_MODULE.VecTbl
                w.Initialize()
                ' CObj selects the Object-typed getter overload.
                pv_Renamed(CObj(i)).ToManagedData(w)
                toData.pv_Renamed(i) = w
            Next i
            toData.ct = ct
            toData.rl = rl
            toData.pt = pt
        End Sub

    End Structure

End Module
