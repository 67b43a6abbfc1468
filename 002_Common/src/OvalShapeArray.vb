' Groups PowerPacks OvalShape objects into an indexed array by building on BaseControlArray from
' the VB6 compatibility library. As an extender provider it gives each OvalShape an Index
' property, and each Index accessor forwards to the matching base method. Load and Unload also add
' or remove the shape in the container that holds element 0. HookUpControlEvents wires the array's
' Click event to each shape.
Imports System.ComponentModel
Imports Microsoft.VisualBasic.Compatibility.VB6
<ProvideProperty("Index", GetType(Microsoft.VisualBasic.PowerPacks.OvalShape))> _
Public Class OvalShapeArray
    Inherits BaseControlArray
    Implements IExtenderProvider
    Public Sub New()
        MyBase.New()
    End Sub
    Public Sub New(ByVal Container As IContainer)
        MyBase.New(Container)
    End Sub
    Public Function CanExtend(ByVal Target As Object) As Boolean Implements IExtenderProvider.CanExtend
        ' Targets that are not OvalShape fall through to the default return value, False.
        If TypeOf Target Is Microsoft.VisualBasic.PowerPacks.OvalShape Then
            Return BaseCanExtend(Target)
        End If
    End Function
    Public Function GetIndex(ByVal o As Microsoft.VisualBasic.PowerPacks.OvalShape) As Short
        Return BaseGetIndex(o)
    End Function
    Public Sub SetIndex(ByVal o As Microsoft.VisualBasic.PowerPacks.OvalShape, ByVal Index As Short)
        BaseSetIndex(o, Index)
    End Sub
    Public Function ShouldSerializeIndex(ByVal o As Microsoft.VisualBasic.PowerPacks.OvalShape) As Boolean
        Return BaseShouldSerializeIndex(o)
    End Function
    Public Sub ResetIndex(ByVal o As Microsoft.VisualBasic.PowerPacks.OvalShape)
        BaseResetIndex(o)
    End Sub
    ''' <summary>このコントロールをコレクションに追加します</summary>
    ''' <param name="Index">コレクションへ追加するコントロールと、Indexに対応する添え字を指定します</param>
    Public Overloads Sub Load(ByVal Index As Short)
        MyBase.Load(Index)
        ' Element 0 must already exist and have a parent container; the new element goes into that
        ' same container so it is drawn beside the others.
        Me(0).Parent.Shapes.Add(Me(Index))
    End Sub
    ''' <summary>コレクション内の個々のコントロールをコレクションから削除します</summary>
    ''' <param name="Index">コレクションから削除するコントロールと対応する添え字を指定します</param>
    Public Overloads Sub Unload(ByVal Index As Short)
        ' Removed from the container first, while Me(Index) still resolves to the element.
        Me(0).Parent.Shapes.Remove(Me(Index))
        MyBase.Unload(Index)
    End Sub
    Default Public ReadOnly Property Item(ByVal Index As Short) As Microsoft.VisualBasic.PowerPacks.OvalShape
        Get
            Item = CType(BaseGetItem(Index), Microsoft.VisualBasic.PowerPacks.OvalShape)
        End Get
    End Property
    Event Click As EventHandler
    Protected Overrides Sub HookUpControlEvents(ByVal o As Object)
        Dim ctl As Microsoft.VisualBasic.PowerPacks.OvalShape = CType(o, Microsoft.VisualBasic.PowerPacks.OvalShape)
        ' ClickEvent is the backing delegate of Click, so only handlers subscribed before hookup
        ' are attached to the shape.
        If (Not IsNothing(ClickEvent)) Then
            AddHandler ctl.Click, ClickEvent
        End If
    End Sub
    Protected Overrides Function GetControlInstanceType() As System.Type
        Return (GetType(Microsoft.VisualBasic.PowerPacks.OvalShape))
    End Function
End Class
