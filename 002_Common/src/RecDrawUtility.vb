' Structures that group drawing-layer settings, held as a short pair and four strings, and a
' bitmap region given by a dot value, position and size.
Imports System.Drawing
Imports System.Drawing.Imaging

Public Structure Artlayr
    Dim LNO As Short
    Dim ano As Short
    Dim col As String '/ Color Name
    Dim mod_Renamed As String '/ Style Name
    Dim wmd As String '/ Weed Mode (9999/0/1/2)
    Dim smd As String '/ Step Mode (9999/0/1/2)
End Structure

Friend Structure BitMapArea
    Dim dot As Single
    Dim x As Single
    Dim y As Single
    Dim width As Single
    Dim height As Single
End Structure
