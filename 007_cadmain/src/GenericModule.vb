''' <summary>
''' The names formDRC imports: its tab numbers and the height of a rule row (a 19-pixel row and the
''' 1-pixel line below it).
''' </summary>
Module GenericModule
    Public Enum gDrcType
        drc1 = 0
        drc2 = 1
        drc3 = 2
    End Enum
    Public Const ROW_HEIGHT As Integer = 20
End Module
