' LMove groups fixed-size sets of TFDATA, Short and Pntbl values. Each set is stored as numbered
' fields, with a read-only indexed property and a _GetLength function beside it. The properties
' only read, so writes go to the numbered fields, which are Public because Dim in a Structure is
' Public. Initialize is empty because no member is an array, so a new LMove needs no allocation
' step.
Option Strict Off
Option Explicit On 
Public Module LMove_MODULE
    ''' <summary>
    ''' These constants are upper bounds. bf, af and SV have indices 0 to 4, five fields each, while
    ''' df, pt, rc and rf have indices 0 to 1, two fields each.
    ''' </summary>
    Const bf_Size As Integer = 4 'add 4
    Const af_Size As Integer = 4 'add 4
    Const df_Size As Integer = 1
    Const pt_Size As Integer = 1
    Const rc_Size As Integer = 1
    Const rf_Size As Integer = 1
    Const SV_Size As Integer = 4


    Public Structure LMove
        Implements IFixedArrayInterface

        Dim bf0 As TFDATA
        Dim bf1 As TFDATA
        Dim bf2 As TFDATA
        Dim bf3 As TFDATA
        Dim bf4 As TFDATA
        Dim af0 As TFDATA
        Dim af1 As TFDATA
        Dim af2 As TFDATA
        Dim af3 As TFDATA
        Dim af4 As TFDATA

        ''' <summary>
        ''' Returns the last valid index, not the element count: 4 for the five bf entries. A loop
        ''' written as For i = 0 To bf_GetLength() therefore visits bf0 through bf4.
        ''' </summary>
        Function bf_GetLength() As Integer
            Return bf_Size
        End Function
        ReadOnly Property bf(ByVal index As Integer) As TFDATA
            Get
                Select Case index
                    Case 0 : Return bf0
                    Case 1 : Return bf1
                    Case 2 : Return bf2
                    Case 3 : Return bf3
                    Case 4 : Return bf4
                    ' Any index outside 0 to 4 returns bf0 rather than failing, so a bad index
                    ' reads the first entry. af and SV behave the same way, and the two-field sets
                    ' fall back to their index 0.
                    Case Else : Return bf0
                End Select
            End Get
        End Property
        Function af_GetLength() As Integer
            Return af_Size
        End Function
        ReadOnly Property af(ByVal index As Integer) As TFDATA
            Get
                Select Case index
                    Case 0 : Return af0
                    Case 1 : Return af1
                    Case 2 : Return af2
                    Case 3 : Return af3
                    Case 4 : Return af4
                    Case Else : Return af0
                End Select
            End Get
        End Property
        Function SV_GetLength() As Integer
            Return SV_Size
        End Function
        ReadOnly Property SV(ByVal index As Integer) As TFDATA
            Get
                Select Case index
                    Case 0 : Return SV0
                    Case 1 : Return SV1
                    Case 2 : Return SV2
                    Case 3 : Return SV3
                    Case 4 : Return SV4
                    Case Else : Return SV0
                End Select
            End Get
        End Property
        Dim df0 As Short
        Dim df1 As Short
        Function df_GetLength() As Integer
            Return df_Size
        End Function
        ReadOnly Property df(ByVal index As Integer) As Short
            Get
                Select Case index
                    Case 0 : Return df0
                    Case 1 : Return df1
                    Case Else : Return df0
                End Select
            End Get
        End Property
        Dim pt0 As Pntbl
        Dim pt1 As Pntbl
        Function pt_GetLength() As Integer
            Return pt_Size
        End Function
        ReadOnly Property pt(ByVal index As Integer) As Pntbl
            Get
                Select Case index
                    Case 0 : Return pt0
                    Case 1 : Return pt1
                    Case Else : Return pt0
                End Select
            End Get
        End Property
        Dim rc0 As Short '平(Y=o),立(Y=1)
        Dim rc1 As Short
        Function rc_GetLength() As Integer
            Return rc_Size
        End Function
        ReadOnly Property rc(ByVal index As Integer) As Short
            Get
                Select Case index
                    Case 0 : Return rc0
                    Case 1 : Return rc1
                    Case Else : Return rc0
                End Select
            End Get
        End Property
        Dim rf0 As Short
        Dim rf1 As Short
        ''' <summary>
        ''' SV0 to SV4 come after rf0 and rf1 in field order, even though the SV accessor appears
        ''' earlier. Field order follows these Dim lines only, not where the properties sit.
        ''' </summary>
        Dim SV0 As TFDATA
        Dim SV1 As TFDATA
        Dim SV2 As TFDATA
        Dim SV3 As TFDATA
        Dim SV4 As TFDATA
        ''' <summary>
        ''' Rf_Size resolves to rf_Size because Visual Basic names are case-insensitive, so this
        ''' returns 1.
        ''' </summary>
        Function rf_GetLength() As Integer
            Return Rf_Size
        End Function
        ReadOnly Property rf(ByVal index As Integer) As Short
            Get
                Select Case index
                    Case 0 : Return rf0
                    Case 1 : Return rf1
                    Case Else : Return rf0
                End Select
            End Get
        End Property
        Public Sub Initialize() Implements IFixedArrayInterface.Initialize
        End Sub
    End Structure
End Module
