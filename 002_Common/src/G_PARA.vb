''' <summary>
''' Declares two parameter records: G_PARA, which has a 256-character fixed FILE string, and
''' G_PARA2. Their Initialize methods do nothing, so every field keeps its default value.
''' </summary>
Public Structure G_PARA : Implements IFixedArrayInterface
    Dim NO As Short
    <VBFixedString(256)> Dim FILE As String

    Dim L_ZOK As Short

    Public Sub Initialize() Implements IFixedArrayInterface.Initialize

    End Sub
End Structure
Public Structure G_PARA2 : Implements IFixedArrayInterface
    Dim M_SW As Short       'マスク外周長 0/有 1/無
    Dim M_XY As String      'X/Y
    Dim DMY As Short

    Public Sub Initialize() Implements IFixedArrayInterface.Initialize

    End Sub
End Structure
