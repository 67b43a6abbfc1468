''' <summary>
''' Holds ODBIN_REC, a record of six shorts in HSET (indices 0 to 5) and a name 64 wide. Initialize
''' allocates HSET and, like the Name setter, passes the name through StringUtility.FixedByte with a
''' width of 64.
''' </summary>
Public Module ODBIn_REC_MODULE

    Public Structure ODBIN_REC
        Implements IFixedArrayInterface

        '-DATA------------------------------------------
        <VBFixedArray(5)> _
        Public HSET() As Short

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

        Public Sub Initialize() Implements IFixedArrayInterface.Initialize
            ReDim HSET(5)
            _Name = StringUtility.FixedByte(_Name, 64)
        End Sub
    End Structure

End Module
