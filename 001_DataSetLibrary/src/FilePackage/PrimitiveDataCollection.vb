' Generic base that keeps items of a value type in the array _datas, with a second array _backup
' as a snapshot. SaveDatas copies the live array into the backup and BackDatas copies it back, so
' a caller can snapshot before edits and restore afterwards. ForEach passes each item in a range
' to an operator object between its PreProcess and PostProcess calls. Derived collections must
' supply Clone and may override Add, Clear and Sort.
Imports Common

Namespace FilePackage
    ''' <summary>
    ''' Primitive Data をコレクション管理するための基底クラス
    ''' </summary>
    Partial Public MustInherit Class PrimitiveDataCollection(Of ItemType As {Structure, IPrimitiveData}) : Implements ICloneable, IDisposable

        ''' <summary>
        ''' データ本体
        ''' </summary>
        Friend _datas() As ItemType
        ''' <summary>
        ''' データ保存時のバックアップ用のメモリ空間
        ''' </summary>
        Friend _backup() As ItemType

        Private _addcount As Integer = 10
        Public Property AddCount() As Integer
            Get
                Return Me._addcount
            End Get
            Set(ByVal Value As Integer)
                Me._addcount = Value
            End Set
        End Property

        Public Sub New()
            ' Both arrays start empty rather than Nothing, so Count and Add work straight away.
            ReDim _datas(-1)
            ReDim _backup(-1)
        End Sub

        ''' <summary>
        ''' 保持しているデータをクリアする
        ''' </summary>
        Public Overridable Overloads Sub Clear()
            ReDim _datas(-1)
        End Sub

        ''' <summary>
        ''' 保持しているデータ数を返す
        ''' </summary>
        Public Overloads Function Count() As Integer
            Return _datas.Count
        End Function

        ''' <summary>
        ''' データを追加する
        ''' </summary>
        ''' <param name="data">追加するデータ</param>
        Public Overridable Overloads Sub Add(ByVal data As ItemType)
            ' Each call grows the array by one with Preserve, raising the upper bound to the old
            ' count, so every Add copies the whole array.
            ReDim_UTILITY.DoReDim(True, _datas, _datas.Count)
            _datas(_datas.Count - 1) = data
        End Sub

        Public Overridable Overloads Sub Sort()
            ' Sorts every element with the items' default comparison; NetsCollection overrides
            ' this to keep its control record at index 0.
            Array.Sort(_datas)
        End Sub

        ''' <summary>
        ''' 保持しているデータをバックアップとして保存する
        ''' </summary>
        Public Overridable Overloads Sub SaveDatas()
            ' Each snapshot replaces the previous one. Nothing here clears _backup after a
            ' restore, so BackDatas can return to the same snapshot again.
            CopyUtility.CloneArray(_datas, _backup)
        End Sub

        ''' <summary>
        ''' バックアップとして保存したデータを書き戻す
        ''' </summary>
        Public Overridable Overloads Sub BackDatas()
            CopyUtility.CloneArray(_backup, _datas)
        End Sub

        ''' <summary>
        ''' コレクションに対し処理を実行する
        ''' </summary>
        Public Overridable Overloads Sub ForEach(ByRef myOperator As DoSomethingPrimitiveData(Of ItemType))
            myOperator.PreProcess()

            ' An EndIndex of -1 means run to the last element; any other value is used as given.
            ' The loop stops early when DoSomething returns False, and PostProcess still runs
            ' unless an exception escapes.
            Dim endIndex As Integer = myOperator.EndIndex
            If Not myOperator.EndIndex <> -1 Then
                endIndex = _datas.Count - 1
            End If

            For index As Integer = myOperator.StartIndex To endIndex
                If Not myOperator.DoSomething(_datas(index)) Then
                    Exit For
                End If
            Next

            myOperator.PostProcess()
        End Sub

        ''' <summary>
        ''' 実際のデータメモリへ確保する
        ''' </summary>
        ''' <param name="myPreserve">既存のデータを保持するか否か</param>
        ''' <param name="size">ReDimする要素数</param>
        Public Sub ReDimDatas(ByVal myPreserve As Boolean, ByVal size As Integer)
            ReDim_UTILITY.DoReDim(myPreserve, _datas, size)
        End Sub
        ''' <summary>
        ''' バックアップ用のメモリへ確保する
        ''' </summary>
        ''' <param name="myPreserve">既存のデータを保持するか否か</param>
        ''' <param name="size">ReDimする要素数</param>
        Public Sub ReDimDatas_Back(ByVal myPreserve As Boolean, ByVal size As Integer)
            ReDim_UTILITY.DoReDim(myPreserve, _backup, size)
        End Sub

#Region " Dispose Methods "

        Private disposedValue As Boolean = False        ' 重複する呼び出しを検出するには

        ' IDisposable
        Protected Overridable Sub Dispose(ByVal disposing As Boolean)
            ' Only the first call empties both arrays; disposedValue then stays True and later
            ' calls do nothing. The disposing argument is not consulted.
            If Not Me.disposedValue Then
                If _datas IsNot Nothing Then
                    ReDim _datas(-1)
                End If
                If _backup IsNot Nothing Then
                    ReDim _backup(-1)
                End If
            End If
            Me.disposedValue = True
        End Sub

        ' このコードは、削除可能なパターンを正しく実装できるように Visual Basic によって追加されました。
        Public Sub Dispose() Implements IDisposable.Dispose
            ' このコードを変更しないでください。クリーンアップ コードを上の Dispose(ByVal disposing As Boolean) に記述します。
            Me.Dispose(True)
            GC.SuppressFinalize(Me)
        End Sub
#End Region

        ''' <summary>
        ''' 各クラスの Clone 関数
        ''' </summary>
        Public MustOverride Function Clone() As Object Implements ICloneable.Clone

    End Class
End Namespace
