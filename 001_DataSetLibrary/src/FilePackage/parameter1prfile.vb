' Holds a board's grid tables and its anazu parameter table, with a file name derived from the
' parent board's name. Three fixed grids of 2x11, 9x11 and 9x11 Single values are exposed as whole
' arrays. The anazu table keeps seven rows and exposes each row through its own indexed property.
' Every Load and Save method creates a new Parameter1PRFileBuilder and passes it this instance, so
' the builder reads and writes these arrays directly.
Namespace FilePackage


Partial Public Class Parameter1PRFile
    Inherits ParameterFile

    ''' <summary>
    ''' The properties return these arrays by reference, so callers edit them in place.
    ''' </summary>
    Dim _grid(,) As Single          'グリッド設定２＊１１
    Dim _hgrid(,) As Single
    Dim _igrid(,) As Single
    Dim _gridNoMax As Short

    Dim _Anazu(,) As Single            'アナチク？

    Public ReadOnly Property GRID() As Single(,)
        Get
            Return _grid
        End Get
    End Property

    Public ReadOnly Property hGRID() As Single(,)
        Get
            Return _hgrid
        End Get
    End Property

    Public ReadOnly Property iGRID() As Single(,)
        Get
            Return _igrid
        End Get
    End Property

    Public Property GridNoMax() As Short
        Get
            Return _gridNoMax
        End Get
        Set(ByVal Value As Short)
            _gridNoMax = Value
        End Set
    End Property


    Public Sub AnazuRedim(ByVal Size As Integer, Optional ByVal Preserve As Boolean = False)
        If Preserve = True Then                         'パートポイント[])
            ' Only the last dimension changes, which ReDim Preserve allows. Size is an upper
            ' bound, so Size = 5 gives columns 0 to 5.
            ReDim Preserve _Anazu(6, Size)
        Else
            ReDim _Anazu(6, Size)
        End If

    End Sub

    ''' <summary>
    ''' As the default property, file(i) reads or writes row 0 of column i.
    ''' </summary>
    Default Public Property AnaR(ByVal index As Integer) As Single
        Get
            Return _Anazu(0, index)
        End Get
        Set(ByVal value As Single)
            _Anazu(0, index) = value
        End Set
    End Property

    Public Property PartPoint(ByVal index As Integer) As Single
        Get
            Return _Anazu(1, index)
        End Get
        Set(ByVal value As Single)
            _Anazu(1, index) = value
        End Set
    End Property

    Public Property TH_Flag(ByVal index As Integer) As Single
        Get
            Return _Anazu(2, index)
        End Get
        Set(ByVal value As Single)
            _Anazu(2, index) = value
        End Set
    End Property

    Public Property TH_From(ByVal index As Integer) As Single
        Get
            Return _Anazu(3, index)
        End Get
        Set(ByVal value As Single)
            _Anazu(3, index) = value
        End Set
    End Property

    Public Property TH_To(ByVal index As Integer) As Single
        Get
            Return _Anazu(4, index)
        End Get
        Set(ByVal value As Single)
            _Anazu(4, index) = value
        End Set
    End Property

    Public Property AnaR2(ByVal index As Integer) As Single
        Get
            Return _Anazu(5, index)
        End Get
        Set(ByVal value As Single)
            _Anazu(5, index) = value
        End Set
    End Property

    Public Property AnaT(ByVal index As Integer) As Single
        Get
            Return _Anazu(6, index)
        End Get
        Set(ByVal value As Single)
            _Anazu(6, index) = value
        End Set
    End Property

    '
    'パラメータファイルは用途に応じた型指定子をもつ
    'それぞれのLoad/Saveは対応するBuilderの実体がこのファイルの参照をもっているが
    'それぞれの入出力先ファイル名は異なるため別の型でIFileから派生を作っている。
    '

    Protected Sub New()
        ' The grid sizes set here must match the hard-coded loop bounds in Clear. The anazu table
        ' starts with two columns.
        ReDim _grid(1, 10)
        ReDim _hgrid(8, 10)
        ReDim _igrid(8, 10)
        ReDim _Anazu(6, 1)
        Clear()
    End Sub

    ''' <summary>
    ''' Zeroes only the three grid arrays; the anazu table and GridNoMax keep their values.
    ''' </summary>
    Public Sub Clear()
        Dim i, j As Integer
        '__デバイスイニシャライズフォームへ
        For i = 0 To 1
            For j = 0 To 10
                _grid(i, j) = 0
            Next
        Next

        For i = 0 To 8
            For j = 0 To 10
                _hgrid(i, j) = 0
            Next
        Next

        For i = 0 To 8
            For j = 0 To 10
                _igrid(i, j) = 0
            Next
        Next
    End Sub

    Public Sub New(ByRef myParent As BaseFile)
        Me.New()
        _parent = myParent
        ' Takes the parent's name with its extension changed to 1PR. It sets _parent directly
        ' rather than through the ParameterFile parent constructor.
        Name = Common.FileUtility.ChangeExtention(myParent.Name, "1PR")
    End Sub

    Public Overrides Function Clone() As Object
        Return New Parameter1PRFile(Me)
    End Function

    Public Overrides Function CreateBuilder() As FileBuilder
        Return New Parameter1PRFileBuilder
    End Function

    '
    '以下それぞれの名前つきのLoad/Saveを定義する
    '
    Public Function LoadGrid(ByRef filename As String) As Boolean
        ' Each call creates a fresh builder, so no builder state carries over between loads.
        Dim builder As New Parameter1PRFileBuilder
        Return builder.LoadGrid(Me, filename)
    End Function

    Public Function LoadSGrid(ByRef filename As String) As Boolean

        Dim builder As New Parameter1PRFileBuilder

        ' Only the SGRID load clears the grids first. The other loads keep any values the builder
        ' does not overwrite.
        Clear()
        Return builder.LoadSGrid(Me, filename)
    End Function


    Public Function LoadAnazu(ByRef filename As String) As Boolean
        Dim builder As New Parameter1PRFileBuilder
        Return builder.LoadAnazu(Me, filename)
    End Function

    Public Function LoadPGrid(ByRef filename As String) As Boolean
        Dim builder As New Parameter1PRFileBuilder
        Return builder.LoadPGrid(Me, filename)
    End Function


    Public Function SaveGrid(ByRef filename As String) As Boolean
        Dim builder As New Parameter1PRFileBuilder
        Return builder.SaveGrid(Me, filename)
    End Function

    Public Function SaveAnazu(ByRef filename As String) As Boolean
        Dim builder As New Parameter1PRFileBuilder
        Return builder.SaveAnazu(Me, filename)

    End Function

    Public Function SavePGrid(ByRef filename As String) As Boolean
        Dim builder As New Parameter1PRFileBuilder
        Return builder.SavePGrid(Me, filename)

    End Function

    Public Function SaveSGrid(ByRef filename As String) As Boolean
        Dim builder As New Parameter1PRFileBuilder
        ' These three saves pass a keyword that selects the table to write, and they return True
        ' once A_PARA_PUT returns.
        builder.A_PARA_PUT(Me, "SGRID", filename)
        Return True
    End Function

    Public Function SaveiGrid(ByRef filename As String) As Boolean
        Dim builder As New Parameter1PRFileBuilder
        builder.A_PARA_PUT(Me, "iGRID", filename)
        Return True
    End Function

    Public Function SaveHGrid(ByRef filename As String) As Boolean
        Dim builder As New Parameter1PRFileBuilder
        builder.A_PARA_PUT(Me, "HGRID", filename)
        Return True
    End Function

End Class
End Namespace
