' Holds NETPAIR records in a file with the PAI extension, with record 0 as a control record. The
' seq field of that record stores how many records follow it. DataCount reads and writes that
' field, and LoadWork resets it from the array length after each read so it matches what was
' loaded.
Imports Common

Namespace FilePackage
    Public Class NetpCollection
        Implements IOpenCollection(Of NETPAIR)

        Friend _datas() As NETPAIR

        Public Sub New()
            ReDim_UTILITY.DoReDim(_datas, 0, False)
            _datas(0) = CreateControlData()
        End Sub
        Public Function CreateControlData() As NETPAIR
            Dim workData As NETPAIR = New NETPAIR
            workData.InitializeControlData()
            Return workData
        End Function

        ''' REM 格納データ数
        ''' <value>格納データ数</value>
        ''' <returns>格納データ数</returns>
        ''' <remarks></remarks>
        Public Property DataCount() As Integer
            Get
                ' This reads the count stored in the control record, not the array length, so it
                ' only matches once LoadWork or a caller has set it.
                Return _datas(0).seq
            End Get
            Set(ByVal value As Integer)
                _datas(0).seq = value
            End Set
        End Property

        Public Sub Clear() Implements IOpenCollection(Of NETPAIR).Clear
            ReDim_UTILITY.DoReDim(_datas, 0, False)
            _datas(0) = CreateControlData()
        End Sub

        Public Function Clone() As IOpenCollection(Of NETPAIR) Implements IOpenCollection(Of NETPAIR).Clone
            ''★★☆【20090316追加】複製関数を記述
            Dim newNetpCollection As NetpCollection = New NetpCollection
            CopyUtility.CloneArray(_datas, newNetpCollection._datas)
            Return newNetpCollection
        End Function

        Public Function Load(ByRef filename As String) As Boolean Implements IOpenCollection(Of NETPAIR).Load
            ' Clearing first leaves a fresh control record in place if the read throws, since
            ' LoadWork reports the error and returns False.
            Me.Clear()
            Return Me.LoadWork(filename, Me._datas)
        End Function

        ''' REM 読み込み作業の本体
        Public Function LoadWork(ByRef filename As String, ByRef workDatas() As NETPAIR) As Object
            Try
                FileUtility.BinaryGet(Of NETPAIR)(FileUtility.ChangeExtention(filename, "PAI"), workDatas)
                ' The control record is excluded from the count. Example: a file of 11 records
                ' gives seq 10.
                workDatas(0).seq = workDatas.Length - 1
                Return True
            Catch ex As Exception
                MsgBox(ex.Message)
                Return False
            End Try
        End Function

        Public Function Save(ByRef filename As String) As Boolean Implements IOpenCollection(Of NETPAIR).Save
            Try

                Dim fname As String
                fname = FileUtility.ChangeExtention(filename, "PAI")
                ' The existing file is removed before writing, and errors are shown in a message
                ' box and returned as False.
                FileUtility.FileDelete(fname)
                If 0 < Me._datas.Count Then
                    FileUtility.BinaryPut(Of NETPAIR)(fname, Me._datas)
                End If
                Return True
            Catch ex As Exception
                MsgBox(ex.Message)
                Return False
            End Try
        End Function

        Public Sub ReDimDatas(ByVal myPreseve As Boolean, ByVal size As Integer)
            ReDim_UTILITY.DoReDim(myPreseve, Me._datas, size)
        End Sub
    End Class
End Namespace
