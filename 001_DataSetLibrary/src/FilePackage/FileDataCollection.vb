' Base for collections saved to a file whose record 0 is a control record holding the data count.
' Add, Clear and FromArray keep that layout, while subclasses supply the DataCount storage, Load
' and Save.
Namespace FilePackage
    ''' <summary>
    ''' 基本的にファイルに保存されるデータは
    ''' コレクション化してコレクション自身に
    ''' Load,Saveメソッドを持たせる。
    ''' </summary>
    ''' <remarks></remarks>
    Public MustInherit Class FileDataCollection(Of ItemType As {Structure, Common.IPrimitiveData})
        Inherits PrimitiveDataCollection(Of ItemType)


        Public MustOverride Property DataCount() As Integer

        ' Record 0 holds the count, so a cleared table keeps an empty control record 0.
        Public Overrides Sub Clear()
            Common.ReDim_UTILITY.DoReDim(_datas, 0)
            _datas(0).InitializeControlData()
        End Sub

        Public Overrides Sub Add(ByVal data As ItemType)
            'データの配列数は文書に書かれてるカウント数と同じでなければならない
            If Me.Count - 1 <= Me.DataCount Then
                MyBase.Add(data)
            Else
                MyBase.SetAt(Me.DataCount + 1, data)
            End If
            Me.DataCount += 1
        End Sub

        Public Function ToArray() As ItemType()
            Return _datas
        End Function

        Public MustOverride Function Load(ByRef filename As String) As Boolean
        Public MustOverride Function Save(ByRef filename As String) As Boolean

        Public Overridable Sub FromArray(ByRef datas() As ItemType)
            ' Calls the base Clear, not the override, then adopts the passed array itself, so
            ' record 0 comes from datas. Setting Version afterwards writes through any override.
            MyBase.Clear()
            _datas = datas
            Me.Version = 7
        End Sub

        ''' <summary>
        ''' The base version is fixed at 7 and the setter ignores its value; subclasses may override
        ''' both to store it.
        ''' </summary>
        Public Overridable Property Version() As Byte
            Get
                Return 7
            End Get
            Set(ByVal value As Byte)

            End Set
        End Property
    End Class
End Namespace
