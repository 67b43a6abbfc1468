''' <summary>
''' A record with a 64-character fixed PCname and two byte arrays, flg and lay, each holding indices
''' 0 to 300. Initialize must allocate these arrays before use, and each call zeroes them.
''' </summary>
Public Structure NW_Table
    Implements IFixedArrayInterface

    '// PC ‚ðƒlƒbƒgƒ[ƒN‚É‚Â‚È‚¢‚¾ê‡
    <VBFixedString(64)> Public PCname As String
    '// ƒlƒbƒgƒ[ƒN‚É‚Â‚È‚ª‚Á‚Ä‚é PC ‚ÌŽí—lAŠÇ—ìˆÆ
    '// flg=65o—ÍA‚’ˆÆA=75o—ÍA‚ïˆÆB—ÍA
    '// lay=b—Í~ l—Í
    <VBFixedArray(300)> Public flg() As Byte
    <VBFixedArray(300)> Public lay() As Byte
    Public Sub Initialize() Implements IFixedArrayInterface.Initialize
        ReDim flg(300)
        ReDim lay(300)
    End Sub
End Structure
