' Holds one P_ID record and reads or writes it as a binary file, named from the given or stored
' name with its extension changed to PID. Every read and write goes through
' Common.FileUtility.BinaryGetIO or BinaryPutIO, with P_ID_IO as the second type argument. Errors
' are caught, shown in a message box and returned as False rather than thrown.
Namespace FilePackage
''' <summary>
''' P_ID_MODULE.P_ID定義ファイルのクラス実体
''' </summary>
Public Class PidFile
    Inherits PrimitiveFile
#Region "プロパティ"
    Private _PCB_ID As Common.P_ID_MODULE.P_ID
    Public Property PCB_ID() As Common.P_ID_MODULE.P_ID
        Get
            Return _PCB_ID
        End Get
        Set(ByVal value As Common.P_ID_MODULE.P_ID)
            _PCB_ID = value
        End Set
    End Property
#End Region

#Region "コンストラクタ、デストラクタ"
    ''' <summary>
    ''' デフォルトコンストラクタ
    ''' </summary>
    Public Sub New()
        MyBase.New()

        ' Prepares the record before any load replaces it.
        _PCB_ID.Initialize()
    End Sub

    ''' <summary>
    ''' コピーコンストラクタ
    ''' </summary>
    ''' <param name="myObject">コピー元</param>
    Public Sub New(ByRef myObject As PidFile)
        MyBase.New(myObject)
        ' Calls the base copy constructor, so Name and ParentName are copied along with PCB_ID.
        _PCB_ID = myObject.PCB_ID.Clone()
    End Sub

#End Region

#Region "デフォルト実装"
    ''' <summary>
    ''' -----------------------------------------------
    '''     機能：ディープコピー文はPrimitiveFileを含む派生クラス
    '''     戻値：クローンオブジェクト
    ''' </summary>
    Public Overrides Function Clone() As Object
        Return New PidFile(Me)
    End Function

    ''' <summary>
    ''' Returns no builder, so this class overrides Load and Save rather than use the builder path
    ''' in PrimitiveFile.
    ''' </summary>
    Public Overrides Function CreateBuilder() As FileBuilder
        Return Nothing
    End Function
#End Region


    ''' <summary>
    ''' myDatas is ByRef, so the record read from disk replaces the caller's variable. On failure,
    ''' the message is shown and False is returned.
    ''' </summary>
    Public Function LoadWork(ByRef filename As String, ByRef myDatas As Common.P_ID_MODULE.P_ID) As Boolean
        '実を読み込む
        Dim pfp As String
        Try
            pfp = Common.FileUtility.ChangeExtention(filename, "PID")
            Common.FileUtility.BinaryGetIO(Of Common.P_ID_MODULE.P_ID, Common.P_ID_MODULE.P_ID_IO)(pfp, myDatas)
            Return True
        Catch ex As Exception
            MsgBox(ex.Message)
            Return False
        End Try
    End Function

    Public Overloads Function Load(ByRef filename As String) As Boolean
        ' Passing the field ByRef makes the loaded record land directly in _PCB_ID.
        Return LoadWork(filename, _PCB_ID)
    End Function

    Public Overloads Function Save(ByRef filename As String) As Boolean
        Try
            Dim pfp = Common.FileUtility.ChangeExtention(filename, "PID")
            Common.FileUtility.BinaryPutIO(Of Common.P_ID_MODULE.P_ID, Common.P_ID_MODULE.P_ID_IO)(pfp, Me._PCB_ID)

            Return True
        Catch ex As Exception
            MsgBox(ex.Message)
            Return False

        End Try
    End Function

    ''' <summary>
    ''' 生成元PathからPCB_IDを読込む
    ''' </summary>
    Public Overrides Function Load() As Boolean
        Try
            ' PCB_ID is a property passed ByRef, so Visual Basic copies it in and, after LoadWork
            ' returns, assigns the result back through the setter.
            Return LoadWork(Me.Name, Me.PCB_ID)

        Catch ex As Exception
            MsgBox(ex.Message)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' このオブジェクトをNameの拡張子をPIDにしたファイルに保存する
    ''' </summary>
    Public Overrides Function Save() As Boolean
        Try
            Dim pfp = Common.FileUtility.ChangeExtention(Me.Name, "PID")
            Common.FileUtility.BinaryPutIO(Of Common.P_ID_MODULE.P_ID, Common.P_ID_MODULE.P_ID_IO)(pfp, Me.PCB_ID)

            Return True
        Catch ex As Exception
            MsgBox(ex.Message)
            Return False
        End Try
    End Function
End Class
End Namespace
