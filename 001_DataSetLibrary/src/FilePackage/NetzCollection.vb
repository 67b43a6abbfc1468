' Holds NETZOKU records in a file with the PRP extension, on top of FileDataCollection, which
' supplies _datas and _backup. Element p(0) of record 0 stores, as a Short, how many records
' follow it. LoadWork resets that value from the array length after reading, and Save writes the
' array back through the NETZOKU_IO form.
Option Explicit On
Option Strict On

Imports Common

Namespace FilePackage
    Public Class NetzCollection
        Inherits FileDataCollection(Of NETZOKU)

        ''' REM コントロールデータの作成
        Public Function CreateControlData() As NETZOKU
            Dim workData As NETZOKU = New NETZOKU
            workData.InitializeControlData()
            Return workData
        End Function

        ''' REM 格納データ数
        ''' <value>格納データ数</value>
        ''' <returns>格納データ数</returns>
        ''' <remarks></remarks>
        Public Overrides Property DataCount() As Integer
            Get
                Return CInt(Me._datas(0).p(0))
            End Get
            Set(ByVal value As Integer)
                ' The count is narrowed to Short, and CShort throws OverflowException for values
                ' above 32767.
                Me._datas(0).p(0) = CShort(value)
            End Set
        End Property

        ''' REM 読み込み本体
        Public Overrides Function Load(ByRef filename As String) As Boolean
            ' LoadWork returns a boxed Boolean, which CBool unwraps.
            Return CBool(Me.LoadWork(filename, Me._datas))
        End Function

        ''' REM 読み込み作業本体
        Public Function LoadWork(ByRef filename As String, ByRef workDatas() As NETZOKU) As Object
            Try
                ' Clear acts on this collection even when another array is passed in as workDatas.
                Me.Clear()
                FileUtility.BinaryGetIO(Of NETZOKU, NETZOKU_IO)(FileUtility.ChangeExtention(filename, "PRP"), workDatas)
                ' The control record is excluded from the count. Example: 21 records read gives
                ' p(0) = 20.
                workDatas(0).p(0) = CShort(workDatas.Length - 1)
                Return True
            Catch ex As Exception
                MsgBox(ex.Message)
                Return False
            End Try
        End Function

        ''' REM セーブ本体
        Public Overrides Function Save(ByRef filename As String) As Boolean
            Try
                Dim fname As String
                fname = FileUtility.ChangeExtention(filename, "PRP")
                FileUtility.FileDelete(fname)
                If 0 < Me._datas.Count Then
                    FileUtility.BinaryPutIO(Of NETZOKU, NETZOKU_IO)(fname, Me._datas)
                End If
                Return True
            Catch ex As Exception
                MsgBox(ex.Message)
                Return False
            End Try
        End Function

        ''' REM クローン作成
        ''' <summary>
        ''' 自身のクローンを作成します
        ''' </summary>
        ''' <returns>クローンオブジェクト</returns>
        ''' <remarks></remarks>
        Public Overrides Function Clone() As Object
            ' Both the live and the backup arrays are copied into the new instance.
            Dim newNetzCollection As New NetzCollection
            CopyUtility.CloneArray(Me._datas, newNetzCollection._datas)
            CopyUtility.CloneArray(Me._backup, newNetzCollection._backup)
            Return newNetzCollection
        End Function

    End Class
End Namespace
