''' <summary>
''' Holds two 256-character fixed strings, a count and two 257-entry arrays. Initialize allocates
''' SOU_DISP_NO and ACT_SOU_NAME with indexes 0 to 256.
''' </summary>
Public Structure NC_INTER : Implements IFixedArrayInterface
    <VBFixedString(256)> Dim FILE As String
    <VBFixedString(256)> Dim BDnm As String
    Dim SOU_NO_MAX As Short
    <VBFixedArray(256)> Dim SOU_DISP_NO() As Short
    <VBFixedArray(256)> Dim ACT_SOU_NAME() As String
    Dim NC_TYP As Short                 'NCタイプ
    Public Sub Initialize() Implements IFixedArrayInterface.Initialize
        ReDim SOU_DISP_NO(256)
        ReDim ACT_SOU_NAME(256)
    End Sub
End Structure
