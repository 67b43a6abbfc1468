' Groups PowerPacks RectangleShape objects into a VB6-style control array, exposing an Index
' property to the designer as an extender provider. Load and Unload also add and remove each shape
' in the Shapes collection of element 0's parent, so element 0 must exist and have a parent. Click
' handlers registered on the array are attached to each shape as it is hooked up.
Imports Microsoft.VisualBasic.PowerPacks

<System.ComponentModel.ProvideProperty("Index", GetType(RectangleShape))> _
Public Class RectangleShapeArray
    Inherits Microsoft.VisualBasic.Compatibility.VB6.BaseControlArray
    Implements System.ComponentModel.IExtenderProvider

    Public Event Click As System.EventHandler

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal Container As System.ComponentModel.IContainer)
        MyBase.New(Container)
    End Sub

    Public Function CanExtend(ByVal Target As Object) As Boolean Implements System.ComponentModel.IExtenderProvider.CanExtend
        ' Any target that is not a RectangleShape falls through to the default False.
        If TypeOf Target Is RectangleShape Then
            Return BaseCanExtend(Target)
        End If
    End Function

    Public Function GetIndex(ByVal o As RectangleShape) As Short
        Return BaseGetIndex(o)
    End Function

    Public Sub SetIndex(ByVal o As RectangleShape, ByVal Index As Short)
        BaseSetIndex(o, Index)
    End Sub

    Public Function ShouldSerializeIndex(ByVal o As RectangleShape) As Boolean
        Return BaseShouldSerializeIndex(o)
    End Function

    Public Sub ResetIndex(ByVal o As RectangleShape)
        BaseResetIndex(o)
    End Sub

    Public Shadows Sub Load(ByVal Index As Short)
        MyBase.Load(Index)
        ' After the base creates the element, it is added to element 0's container so that it
        ' appears alongside the others.
        CType(Me(0), Shape).Parent.Shapes.Add(CType(Me(Index), Shape))
    End Sub

    Public Shadows Sub Unload(ByVal Index As Short)
        ' The shape is removed while Me(Index) can still be looked up, which is why this runs
        ' before the base unload.
        CType(Me(0), Shape).Parent.Shapes.Remove(CType(Me(Index), Shape))
        MyBase.Unload(Index)
    End Sub

    Default Public ReadOnly Property Item(ByVal Index As Short) As RectangleShape
        Get
            Item = CType(BaseGetItem(Index), RectangleShape)
        End Get
    End Property

    Protected Overrides Sub HookUpControlEvents(ByVal o As Object)
        Dim ctl As RectangleShape = CType(o, RectangleShape)
        ' ClickEvent is the delegate behind the Click event. Only handlers subscribed before a
        ' shape is hooked up get attached to that shape.
        If Not IsNothing(ClickEvent) Then
            AddHandler ctl.Click, ClickEvent
        End If
    End Sub

    Protected Overrides Function GetControlInstanceType() As System.Type
        Return GetType(RectangleShape)
    End Function

End Class
