' Defines the GBR_REC record, whose NAME and FILE properties pass every write to
' StringUtility.FixedByte with widths 24 and 256, the same sizes as the VBFixedString attributes
' on their backing fields.
Imports Common.StringUtility

Public Module GBR_RE_MODULE
    Public Structure GBR_REC : Implements IFixedArrayInterface
        <VBFixedString(NAME_Size)> Public _NAME As String            'アパチュアNAME
        Public NO As Short                          'アパチュアNo
        Public ZOK As Short                         'ZOK形状
        <VBFixedString(FILE_Size)> Public _FILE As String            'ZOK区画データNO
        Public Property NAME() As String
            Get
                Return Me._NAME
            End Get
            Set(ByVal Value As String)
                Me._NAME = StringUtility.FixedByte(Value, NAME_Size)
            End Set
        End Property
        Public Property FILE() As String
            Get
                Return Me._FILE
            End Get
            Set(ByVal Value As String)
                Me._FILE = StringUtility.FixedByte(Value, FILE_Size)
            End Set
        End Property
        ''' <summary>
        ''' Assigns through the NAME and FILE properties rather than the fields, so even the empty
        ''' strings go through FixedByte with their sizes.
        ''' </summary>
        Public Sub Initialize() Implements IFixedArrayInterface.Initialize
            NO = 0
            ZOK = 0
            NAME = ""
            FILE = ""
        End Sub
    End Structure
    Friend Const NAME_Size As Integer = 24
    Friend Const FILE_Size As Integer = 256
End Module
