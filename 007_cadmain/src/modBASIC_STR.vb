''' <summary>
''' Numbers of the UI strings (ResourcesGetString) that frmDifBMP's resolution list names. The
''' string table is not in the repository, so these are free numbers past the ones the code names
''' directly.
''' </summary>
Friend Module modBASIC_STR
    Public Const ID69_01091 As Integer = 32001
    Public Const ID69_01092 As Integer = 32002
    Public Const ID84_40982 As Integer = 32003
    Public Const ID69_01093 As Integer = 32004
End Module
