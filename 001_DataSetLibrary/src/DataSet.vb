' Holds the process-wide DataSet singleton, which owns the license accessor, the CppFacade, the
' file manager and the command manager, along with the system parameter files and a few shared
' flags. Instance() builds it lazily on the first call. The private constructor clears the native
' board list and creates the Atr, Nam and Par files, then a new BoardFile is loaded through the
' file manager. ActiveFile, ActiveBaseFile and ActiveBoardFile read the file manager's Active
' entry and cast it. Dispose releases the file and command managers once.
Imports DataSetLibrary.FilePackage
Imports DataSetLibrary.Command
Imports LicenseKey


''' <summary>
''' システムデータを定義するクラスです。
''' </summary>
''' <remarks></remarks>
Public Class DataSet
    Implements IDisposable
    ''' <summary>
    ''' The single shared instance created by Instance(); it stays Nothing until the first call.
    ''' </summary>
    Private Shared _instance As DataSet
    Private _license As New LicenseKey.LicenseKeyAccess
    Private _cppFacade As New CppFacade
    Private _fileManager As New FileManager
    ''' <summary>
    ''' CommandManager can also be replaced through its property setter, and Dispose releases
    ''' whichever manager is held at that point.
    ''' </summary>
    Private _commandManager As New CommandManager


    Public ReadOnly Property License() As LicenseKey.LicenseKeyAccess
        Get
            Return _license
        End Get
    End Property

    Public ReadOnly Property CppFacade() As CppFacade
        Get
            Return _cppFacade
        End Get
    End Property

    Public ReadOnly Property FileManager() As FileManager
        Get
            Return _fileManager
        End Get
    End Property

    Public Property CommandManager() As CommandManager
        Get
            Return _commandManager
        End Get
        Set(ByVal value As CommandManager)
            _commandManager = value
        End Set
    End Property

    ''' <summary>
    ''' 配線部関連。仕様禁止ワード
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks>Dataset内部で配線部を作ってはいけません</remarks>
    Public Property Pid() As PidFile
        Get
            ' Both accessors only show a fixed warning message box: the getter returns Nothing and
            ' the setter discards the value, so no PidFile is ever held here.
            MsgBox("仕様禁止わーど")
            Return Nothing
        End Get
        Set(ByVal Vaalue As PidFile)
            MsgBox("仕様禁止わーど")
        End Set
    End Property

    Private _Atr As SysAtrFile
    Private _Nam As SysNamFile
    Private _Par As SysParFile


    ''' <summary>
    ''' 部品パラメータファイルの内容の取得：Get, 更新：Set
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property Atr() As SysAtrFile
        Get
            Return _Atr
        End Get
        Set(ByVal Vaalue As SysAtrFile)
            _Atr = Vaalue
        End Set
    End Property

    ''' <summary>
    ''' ネームパラメータファイルの内容の取得：Get, 更新：Set)
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property Nam() As SysNamFile
        Get
            Return _Nam
        End Get
        Set(ByVal Vaalue As SysNamFile)
            _Nam = Vaalue
        End Set
    End Property

    ''' <summary>
    ''' システムパラメータファイルの内容の取得：Get, 更新：Set)
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property Par() As SysParFile
        Get
            Return _Par
        End Get
        Set(ByVal Vaalue As SysParFile)
            _Par = Vaalue
        End Set
    End Property

    ''' <summary>
    ''' Read once from the VB6 compatibility TwipsPerPixelX when the instance is built, then exposed
    ''' read-only.
    ''' </summary>
    Private _p_twip As Single = Microsoft.VisualBasic.Compatibility.VB6.Support. _
        TwipsPerPixelX()
    ''' <summary>
    ''' ピクセルをTwipに変換するスケール
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks>Set 不可</remarks>
    Public ReadOnly Property p_twip() As Single
        Get
            Return _p_twip
        End Get
    End Property

    Private _M_MONI_SW As Short = 0
    ''' <summary>
    '''モニターOFF/ON フラグ
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property M_MONI_SW() As Short
        Get
            Return _M_MONI_SW
        End Get
        Set(ByVal Vaalue As Short)
            _M_MONI_SW = Vaalue
        End Set

    End Property

    Private _systemValues As New ParameterSysFile
    ''' <summary>
    ''' システムパラメータ
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks>パラメータファイルから値を取得します</remarks>
    Public Property SystemValues() As ParameterSysFile
        Get
            Return _systemValues
        End Get
        Set(ByVal value As ParameterSysFile)
            _systemValues = value
        End Set
    End Property

    Private _hpgValues As New ParameterHpgFile
    ''' <summary>
    ''' 手差しバッチ処理パラメータ
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks>パラメータファイルから値を取得します</remarks>
    Public ReadOnly Property HpgValues() As ParameterHpgFile
        Get
            Return _hpgValues
        End Get
    End Property

    Private _hbsValues As New ParameterHbsFile
    ''' <summary>
    ''' 自動処理バッチ処理パラメータ
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks>パラメータファイルから値を取得します</remarks>
    Public ReadOnly Property HbsValues() As ParameterHbsFile
        Get
            Return _hbsValues
        End Get
    End Property
    ''' <summary>
    ''' Starts at -1. MENU_code and MENU_codeE share this field, so a Menus value set through
    ''' MENU_codeE is stored as its CShort and reads back as that Short through MENU_code.
    ''' </summary>
    Dim _MENU_code As Short = -1

    ''' <summary>
    ''' 内部メニューコード
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property MENU_code() As Short
        Get
            Return _MENU_code
        End Get
        Set(ByVal value As Short)
            _MENU_code = value
        End Set
    End Property
    Public Property MENU_codeE() As Menus
        Get
            Return CType(_MENU_code, Menus)
        End Get
        Set(ByVal value As Menus)
            _MENU_code = CShort(value)
        End Set
    End Property
    ''' <summary>
    ''' The constructor is private, so Instance() is the only way to build one; the native board
    ''' list is cleared before the three system files are created.
    ''' </summary>
    Private Sub New()
        _cppFacade.CppBoardListClear()
        _Atr = New SysAtrFile
        _Nam = New SysNamFile
        _Par = New SysParFile
    End Sub
    ''' <summary>
    ''' DataSet用のファクトリです
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks>STANDARDファイルが開かれていない状態で呼ばれた場合、
    ''' インスタンス呼び出し時に自動で読み込みます。</remarks>
    Public Shared Function Instance() As DataSet
        If _instance Is Nothing Then
            _instance = New DataSet()
            Try
                ' A BoardFile is loaded with Menus.M_NONE and two zero arguments right after
                ' construction; any exception is caught and dropped, so the instance is still
                ' stored and returned when this load fails.
                Dim board As New BoardFile("")
                _instance.FileManager.Load(board, Menus.M_NONE, 0, 0)
            Catch ex As Exception
            End Try
        End If
        Return _instance
    End Function

    Public Shared Function ActiveFile() As PrimitiveFile
        Return Instance()._fileManager.Active
    End Function
    ''' <summary>
    ''' A failed cast shows the exception message in a message box and returns Nothing, so callers
    ''' have to check for Nothing.
    ''' </summary>
    Public Shared Function ActiveBaseFile() As BaseFile
        Try
            Return CType(Instance()._fileManager.Active, BaseFile)
        Catch ex As Exception
            MsgBox(ex.Message)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Same cast-or-Nothing handling as ActiveBaseFile, here for BoardFile.
    ''' </summary>
    Public Shared Function ActiveBoardFile() As BoardFile
        Try
            Return CType(Instance()._fileManager.Active, BoardFile)
        Catch ex As Exception
            MsgBox(ex.Message)
            Return Nothing
        End Try
    End Function

#Region "IDisposable Support"
    Private disposedValue As Boolean = False        ' 重複する呼び出しを検出するには

    ' IDisposable
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        ' The managers are disposed only on the first call; disposedValue is set afterwards in
        ' every case, so a second Dispose does nothing.
        If Not Me.disposedValue Then
            _fileManager.Dispose()
            _commandManager.Dispose()
        End If
        Me.disposedValue = True
    End Sub

#Region " IDisposable Support "
    ' Visual Basic によって追加されたコード。ただし、コード エディタで (オブジェクト ブラウザもあわせてください)
    ' IDisposable の Dispose が実行された場合はこのコードを追加しないでください。
    Public Sub Dispose() Implements IDisposable.Dispose
        ' このコードを変更しないでください。クリーンアップ コードを Dispose(ByVal disposing As Boolean) に記述します。
        Dispose(True)
        ' Suppresses finalization after the cleanup above has run.
        GC.SuppressFinalize(Me)
    End Sub
#End Region
#End Region
End Class
