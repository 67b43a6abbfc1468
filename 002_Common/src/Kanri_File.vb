''' <summary>
''' Pairs a record made of an Integer Kubun and a dmy byte array with an IO twin that has the same
''' two fields. Both Initialize methods allocate dmy with indexes 0 to 123, and the main record also
''' marshals dmy as a 124-byte inline array. FromAccessData copies the twin into a Kanri_File, and
''' ToAccessData copies a Kanri_File back into the twin. Both sides must be initialized first,
''' because the copies go element by element over dmy.
''' </summary>
Public Module Kanri_File_MODULE
    Private Const dmy_Size As Integer = 123
    Public Structure Kanri_File : Implements IFixedArrayInterface
        Dim Kubun As Integer                               '区分
        <VBFixedArray(dmy_Size), System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=dmy_Size + 1)> Dim dmy() As Byte
        Public Sub Initialize() Implements IFixedArrayInterface.Initialize
            ReDim dmy(dmy_Size)
        End Sub
    End Structure

    Public Structure Kanri_File_IO : Implements IFixedArrayFileIO(Of Kanri_File)
        Dim Kubun As Integer                               '区分
        <VBFixedArray(dmy_Size)> Dim dmy() As Byte
        Public Sub Initialize() Implements IFixedArrayInterface.Initialize
            ReDim dmy(dmy_Size)
        End Sub

        Public Sub FromAccessData(ByRef toData As Kanri_File) Implements IFixedArrayFileIO(Of Kanri_File).FromAccessData
            toData.Kubun = Kubun
            ' The loop bound comes from this twin's dmy, so toData.dmy must have at least as many
            ' elements.
            For ii As Integer = 0 To dmy.GetLength(0) - 1
                toData.dmy(ii) = dmy(ii)
            Next
        End Sub

        Public Sub ToAccessData(ByRef fromData As Kanri_File) Implements IFixedArrayFileIO(Of Kanri_File).ToAccessData
            Kubun = fromData.Kubun
            ' Here the bound comes from the source, so the twin must be initialized with a dmy at
            ' least that long.
            For ii As Integer = 0 To fromData.dmy.GetLength(0) - 1
                dmy(ii) = fromData.dmy(ii)
            Next
        End Sub
    End Structure

End Module
