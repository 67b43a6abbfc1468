''' <summary>
''' Keeps an integer Value that Initialize sets to -1, a source path whose file name becomes Name,
''' and layer names joined by commas; Initialize creates the list that AddLays and Lay need.
''' </summary>
Public Module CLD_MODULE
    Public Structure CLD : Implements IFixedArrayInterface, ICloneable
        Private _Name As String
        Public ReadOnly Property Name As String
            Get
                Return _Name
            End Get
        End Property

        Private BoardValue As Integer
        Public Property Value As Integer
            Get
                Return BoardValue
            End Get
            Set(value As Integer)
                BoardValue = value
            End Set
        End Property

        Private SourcePath As String
        Public Property Source As String
            Set(ByVal value As String)
                Me.SourcePath = value
                _Name = FileUtility.GetFileName(value)
            End Set
            Get
                Return SourcePath
            End Get
        End Property

        Private ViewLayers As List(Of String)
        Public ReadOnly Property Lay As String
            Get
                ' Example: after AddLays({"L1","L2"}), Lay returns "L1,L2"; with no layers added
                ' it returns an empty string.
                Return Join(ViewLayers.ToArray, ",")
            End Get
        End Property

        Public Sub AddLays(ByVal Lay() As String)
            ViewLayers.AddRange(Lay)
        End Sub


        Public Function Clone() As Object Implements ICloneable.Clone
            ' Returns a boxed copy of the structure; the copy refers to the same ViewLayers list,
            ' so AddLays on either shows in both.
            Return Me
        End Function

        Public Sub Initialize() Implements IFixedArrayInterface.Initialize
            Me.BoardValue = -1
            Me.SourcePath = ""
            Me.ViewLayers = New List(Of String)
        End Sub
    End Structure


End Module
