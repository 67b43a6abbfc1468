''' <summary>
''' Holds two 40-character fixed-length strings, OldSig and newsig; Initialize has nothing to set
''' up.
''' </summary>
Public Structure CNVLIST : Implements IFixedArrayInterface      'DNCの符変換リスト
    Const Sig_Size As Integer = 40
    <VBFixedString(Sig_Size)> Public OldSig As String
    <VBFixedString(Sig_Size)> Public newsig As String
    Public Sub Initialize() Implements IFixedArrayInterface.Initialize
    End Sub
End Structure
