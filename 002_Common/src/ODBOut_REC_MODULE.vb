''' <summary>
''' Holds ODBOUT_REC: HSET and SPXY, each with indices 0 and 1, a name 64 wide, and OSET with 256
''' shorts (indices 0 to 255). Initialize must allocate the arrays before use, and it reshapes the
''' name with StringUtility.FixedByte, just as the Name setter does.
''' </summary>
Public Module ODBOut_REC_MODULE

    Public Structure ODBOUT_REC
        Implements IFixedArrayInterface
        '-DATA-------------------
        <VBFixedArray(1)> _
        Public HSET() As Short

        <VBFixedArray(1)> _
        Public SPXY() As Single

        <VBFixedString(64)> _
        Public _Name As String
        Public Property Name() As String
            Get
                Return _Name
            End Get
            Set(ByVal value As String)
                _Name = StringUtility.FixedByte(value, 64)
            End Set
        End Property

        <VBFixedArray(255)> _
        Public OSET() As Short '256’¼Œ

        Public Sub Initialize() Implements IFixedArrayInterface.Initialize
            ReDim HSET(1)
            ReDim SPXY(1)
            _Name = StringUtility.FixedByte(_Name, 64)
            ReDim OSET(255)
        End Sub
    End Structure
End Module
