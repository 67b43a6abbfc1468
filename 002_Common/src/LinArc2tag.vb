' LinArc2tag holds an integer tp, five Doubles in xy, a width Wd and an integer cd, with xy
' declared as a marshalable fixed array. LinArc2tag_Declare holds the same values with xy split
' into xy0 to xy4. FromManagedData copies from the array form into the flat form and ToManagedData
' copies back, so a round trip returns the same values.
Option Strict Off
Option Explicit On 
Public Module LinArc2tag_MODULE
	Const xy_Size As Integer = 4
	Public Structure LinArc2tag
        Implements IFixedArrayInterface

		Dim tp As Integer
		<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=xy_Size + 1)> <VBFixedArray(xy_Size)> Dim xy() As Double 'flotであること
		Dim Wd As Double
		Dim cd As Integer
        Public Sub Initialize() Implements IFixedArrayInterface.Initialize
            ' The literal 4 equals xy_Size and gives five elements, matching SizeConst xy_Size +
            ' 1, so keep the two equal if either changes.
            ReDim xy(4)
        End Sub
    End Structure
    Public Structure LinArc2tag_Declare
        Implements Declare_UTILITY.IDeclareInterface(Of LinArc2tag)

        Dim tp As Integer

        Dim xy0 As Double
        Dim xy1 As Double
        Dim xy2 As Double
        Dim xy3 As Double
        Dim xy4 As Double

        Private Property xy(ByVal index As Integer) As Double
            Get
                Select Case index
                    Case 0 : Return xy0
                    Case 1 : Return xy1
                    Case 2 : Return xy2
                    Case 3 : Return xy3
                    Case 4 : Return xy4
                    Case Else : Return Nothing
                End Select
            End Get
            Set(ByVal data As Double)
                Select Case index
                    Case 0 : xy0 = data
                    Case 1 : xy1 = data
                    Case 2 : xy2 = data
                    Case 3 : xy3 = data
                    Case 4 : xy4 = data
                End Select
            End Set
        End Property

        Dim Wd As Double
        Dim cd As Integer

        Public Sub FromManagedData(ByRef fromData As LinArc2tag) Implements Declare_UTILITY.IDeclareInterface(Of LinArc2tag).FromManagedData
            Me.tp = fromData.tp
            ' The count is fixed at five here, so fromData.xy must hold at least five elements. A
            ' Nothing array throws a NullReferenceException and a shorter one throws an
            ' IndexOutOfRangeException.
            For i As Integer = 0 To 4
                Me.xy(i) = fromData.xy(i)
            Next
            Me.Wd = fromData.Wd
            Me.cd = fromData.cd
        End Sub

        Public Sub ToManagedData(ByRef toData As LinArc2tag) Implements Declare_UTILITY.IDeclareInterface(Of LinArc2tag).ToManagedData
            toData.tp = Me.tp
            ' Here the bound comes from the target, so toData needs Initialize first. Any target
            ' elements past index 4 receive 0 from Case Else.
            For i As Integer = 0 To toData.xy.GetLength(0) - 1
                toData.xy(i) = Me.xy(i)
            Next
            toData.Wd = Me.Wd
            toData.cd = Me.cd
        End Sub
    End Structure
End Module
