Imports Xunit.Abstractions
Imports Xunit

<Assembly: TestCollectionOrderer("Tests.TestOrder", "Tests")>

''' <summary>
''' The test classes share the viewer's windows and the user's folders, so they run in the order
''' of their names, the same in every run.
''' </summary>
Public Class TestOrder
    Implements ITestCollectionOrderer

    Public Function OrderTestCollections(ByVal testCollections As IEnumerable(Of ITestCollection)) As IEnumerable(Of ITestCollection) Implements ITestCollectionOrderer.OrderTestCollections
        Return testCollections.OrderBy(Function(c) c.DisplayName, StringComparer.Ordinal)
    End Function
End Class
