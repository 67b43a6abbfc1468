''' <summary>
''' Defines GndTbl, a record with a code, a gap value and five two-element arrays whose SizeConst of
''' p_Size + 1 marshals them as fixed inline blocks. Initialize allocates each array with upper
''' bound p_Size. It must run before use, since a default instance's arrays are Nothing.
''' </summary>
Public Module GndTbl_MODULE
    ''' <summary>
    ''' This is an upper bound, not a count: p_Size = 1 gives two elements per array, and both the
    ''' attributes and Initialize read it.
    ''' </summary>
    Private Const p_Size = 1

    Public Structure GndTbl
        Implements Common.IFixedArrayInterface

        Public DCD As Integer
        Public gap As Single

        <VBFixedArray(p_Size)> <Runtime.InteropServices.MarshalAsAttribute(Runtime.InteropServices.UnmanagedType.ByValArray, sizeconst:=p_Size + 1)> Public ptx() As Double
        <VBFixedArray(p_Size)> <Runtime.InteropServices.MarshalAsAttribute(Runtime.InteropServices.UnmanagedType.ByValArray, sizeconst:=p_Size + 1)> Public pty() As Double
        <VBFixedArray(p_Size)> <Runtime.InteropServices.MarshalAsAttribute(Runtime.InteropServices.UnmanagedType.ByValArray, sizeconst:=p_Size + 1)> Public pan() As Single
        <VBFixedArray(p_Size)> <Runtime.InteropServices.MarshalAsAttribute(Runtime.InteropServices.UnmanagedType.ByValArray, sizeconst:=p_Size + 1)> Public pcd() As Integer
        <VBFixedArray(p_Size)> <Runtime.InteropServices.MarshalAsAttribute(Runtime.InteropServices.UnmanagedType.ByValArray, sizeconst:=p_Size + 1)> Public ply() As Integer

        Public Sub Initialize() Implements IFixedArrayInterface.Initialize

            ReDim Me.ptx(p_Size)
            ReDim Me.pty(p_Size)
            ReDim Me.pan(p_Size)
            ReDim Me.pcd(p_Size)
            ReDim Me.ply(p_Size)

        End Sub
    End Structure 'GndTbl

End Module 'GndTbl_MODULE
