' Wraps a WPF PathGeometry so that shapes can be combined with Or (union), And (intersect), Xor
' and minus (exclude). Each operator builds a new wrapper from Geometry.Combine and leaves its
' operands untouched. The constructors start empty, clone a given geometry, or turn an ellipse
' into path form by uniting it with an empty path.
Imports System.Windows.Media
Public Class GU_PathGeometry
    Public PathItem As PathGeometry
    Sub New()
        PathItem = New PathGeometry
    End Sub
    Sub New(ByVal data As Geometry)
        ' The clone is stored in a PathGeometry field, so data must be a PathGeometry or the
        ' conversion fails.
        PathItem = data.Clone
    End Sub
    Sub New(ByVal data As EllipseGeometry)
        Me.New()
        PathItem = Geometry.Combine(PathItem, data, GeometryCombineMode.Union, Nothing)
    End Sub
    Public Overloads Shared Operator Or(ByVal DataA As GU_PathGeometry, ByVal DataB As GU_PathGeometry) As GU_PathGeometry
        Return New GU_PathGeometry(Geometry.Combine(DataA.PathItem, DataB.PathItem, GeometryCombineMode.Union, Nothing))
    End Operator
    Public Overloads Shared Operator And(ByVal DataA As GU_PathGeometry, ByVal DataB As GU_PathGeometry) As GU_PathGeometry
        Return New GU_PathGeometry(Geometry.Combine(DataA.PathItem, DataB.PathItem, GeometryCombineMode.Intersect, Nothing))
    End Operator
    Public Overloads Shared Operator Xor(ByVal DataA As GU_PathGeometry, ByVal DataB As GU_PathGeometry) As GU_PathGeometry
        Return New GU_PathGeometry(Geometry.Combine(DataA.PathItem, DataB.PathItem, GeometryCombineMode.Xor, Nothing))
    End Operator
    Public Overloads Shared Operator -(ByVal DataA As GU_PathGeometry, ByVal DataB As GU_PathGeometry) As GU_PathGeometry
        Return New GU_PathGeometry(Geometry.Combine(DataA.PathItem, DataB.PathItem, GeometryCombineMode.Exclude, Nothing))
    End Operator

    Overrides Function ToString() As String
        Return PathItem.ToString
    End Function
End Class
