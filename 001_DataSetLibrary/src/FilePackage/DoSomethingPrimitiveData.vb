' Defines the abstract per-item operation applied to a range of structure records. StartIndex and
' EndIndex bound the range, with EndIndex -1 meaning up to the last item. PreProcess and
' PostProcess are empty hooks around the run. DoSomething receives each item ByRef so a subclass
' can change it in place, and subclasses such as GetB_NOMax reset _startIndex in their
' constructors after this one sets 0.
Imports DataSetLibrary.Common.BFIndex_MODULE

Namespace FilePackage

    ''' <summary>
    ''' プリミティブなデータ配列における各データへの処理
    ''' </summary>
    ''' <remarks></remarks>
    Public MustInherit Class DoSomethingPrimitiveData(Of ItemType As {Structure, Common.IFixedArrayInterface})
        Protected _startIndex As Integer
        Protected _endIndex As Integer

        Public Property StartIndex() As Integer
            Get
                Return _startIndex
            End Get
            Set(ByVal value As Integer)
                _startIndex = value
            End Set
        End Property

        Public Property EndIndex() As Integer
            Get
                Return _endIndex
            End Get
            Set(ByVal value As Integer)
                _endIndex = value
            End Set
        End Property

        Public Sub New()
            _startIndex = 0

            '-1で最後まで
            _endIndex = -1
        End Sub


        Public Overridable Sub PreProcess()

        End Sub

        Public Overridable Sub PostProcess()

        End Sub

        Public MustOverride Function DoSomething(ByRef mydata As ItemType) As Boolean

    End Class
End Namespace
