''' <summary>
''' Holds the state shared by list pages built over a tab page: the tab page set by FormSet, the
''' collected execute checkboxes and result labels, the highlighted row number label, and a change
''' flag. Update sets the flag, UpdateCheck reads it and UpdateExec clears it. ListDataInit builds
''' ListData from _Base, so FormSet must run first. The overridable members default to doing nothing
''' or returning Nothing, and CCount returns the subclass's Count.
''' </summary>
Public MustInherit Class DRCList
    Private _ListCount As Integer
    Protected _Base As Object
    Protected _Execute As New List(Of CheckBox)
    Protected _Result As New List(Of Label)
    Protected _SelNo As Label
    Protected Const errcol = 255
    Protected Const nercol = 32768
    Protected Const nexcol = 0
    Protected _Update As Boolean = False
    Protected ListData As ListData

    Public MustOverride ReadOnly Property Count() As Integer
#Region "propaty"
    Public Property SelNo() As Label
        Get
            Return _SelNo
        End Get
        Set(ByVal Value As Label)
            _SelNo = Value
        End Set
    End Property

    Public Function UpdateCheck() As Boolean
        Return _Update
    End Function
    Public Sub Update()
        _Update = True
    End Sub
    Public Sub UpdateExec()
        _Update = False
    End Sub
    Public Sub ListDataInit()
        ListData = New ListData(_Base)
    End Sub
#End Region
    Public Sub FormSet(ByRef tabpage As Object)
        _Base = tabpage
    End Sub
    Public Function GetExecute() As List(Of CheckBox)
        Return _Execute
    End Function
    Public Function GetResult() As List(Of Label)
        Return _Result
    End Function
    Public Overridable Sub RemoveAt(ByVal index As Integer)

    End Sub
    Public Overridable Sub Changed(ByVal index1 As Integer, ByVal index2 As Integer)

    End Sub
    Public Overridable Function CCount() As Integer
        Return Count()
    End Function
    Public Overridable Function Colum() As UserControl
        Return Nothing
    End Function
    Public Overridable Function Status(ByVal count As Integer, ByVal Type As Integer) As UserControl
        Return Nothing
    End Function
End Class
