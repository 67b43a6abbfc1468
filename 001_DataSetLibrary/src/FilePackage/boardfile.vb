' Holds one board's data collections (bnk, gap, hikaku, net, signal and pick sets) plus three
' parameter files that take the board as their parent, and resets these in groups. The filename
' constructor creates the parameter files, and both constructors register the four Cpp send
' commands with the shared command manager. ClearBoard clears every group through Clear, rebuilds
' the net color table from Netc, can reload Gap from the board name, and zeroes the hikaku, swap
' and pattern counters. Setting Name passes the new name to each parameter file that exists.
Imports DataSetLibrary.Command

Namespace FilePackage
''' <summary>
''' DRCに関するファイル群
''' </summary>
''' <remarks></remarks>
Partial Public Class BoardFile
    Inherits BaseFile

    Dim _bnk As BnkCollection        'bnkファイルの実体
    Dim _gap As GapCollection
    Dim _gridValues As Parameter1PRFile  'xgridが保持する１次パラメータファイル群から１ファイルの実態
    Dim _hikaku As HikakuCollection
    Dim _netc As UniqueNetcCollection
    Dim _netp As NetpCollection
    Dim _nets As UniqueNetsCollection
    Dim _netz As NetzCollection
    Dim _signal As UniqueSignalCollection
    Dim _psgpck As UniquePicksCollection
    Dim _swapValues As ParameterSwapFile
    Dim _ptnValues As ParameterPtnFile
    Dim _USER_NO As Short

    Public USERS As Common.USER_MODULE.USER

    Dim _TASK_PASS As String

    ''' <summary>
    ''' Per-net colors, where entry i holds the color of net ID i+1. cncol gives the number of valid
    ''' entries, which can differ from the array length.
    ''' </summary>
    Dim _ncol() As Common.Structures_MODULE.NColTbl
    Dim _cncol As Short

    'Cpp用
    Public Sub Clear(ByVal SelectClear As System.Collections.BitArray)
        If (SelectClear(0) = True) Then
            Tfix.Clear()
            Tfdt.Clear()
            Tfdt.ReDimDatas(False, 10000)
            Tfdt(Tfdt.Surface) = 0              'global_define の (Tfdt(Surface)であってる？
            CType(Tfix, TfixCollection).Version = 7
            Bfix.Clear()
            Bfdt.Clear()
        End If

        If (SelectClear(1) = True) Then
            Stack.Clear()
            Apt.Clear()
        End If

        If (SelectClear(2) = True) Then
            PLayer.Clear()
            Pcnv.Clear()
        End If

        If (SelectClear(3) = True) Then
            Nets.Clear()
            Netz.Clear()
            Netp.Clear()
            Netc.Clear()
        End If

    End Sub

    Public Sub ClearBoard(Optional ByVal GapLoad As Boolean = True)
        ' All four bits are set, so every group of this board is
        ' cleared.
        Me.Clear(New System.Collections.BitArray(4, True))
        ' Runs after the Clear above has emptied Netc, so the color table follows the cleared
        ' collection rather than the earlier one.
        SetNetColor()           '元のネットの色を設定
        If (GapLoad = True) Then
            Gap.Load(Name)
        End If
        Hikaku.HikakuN = 0
        Hikaku.HikakuMAX = 0
        ' HikakuMAX was just set to 0, so this reallocates the hikaku data to an upper bound of 0
        ' without keeping the old entries.
        Hikaku.ReDimDatas(False, Hikaku.HikakuMAX)

        ' SwapValues and PtnValues are created only by the filename constructor, so this part
        ' expects a board built that way.
        SwapValues.nNetChg = 0
        SwapValues.ReDimNetChg(0, False)
        PtnValues.nArDRC = 0
    End Sub

    Public Overrides Property Name() As String
        Get
            Return _name
        End Get
        Set(ByVal Value As String)
            MyBase.Name = Value
            ' Each parameter file that exists receives the same name, which keeps it in step with
            ' the board.
            If (_gridValues IsNot Nothing) Then _gridValues.Name() = Value
            If (_swapValues IsNot Nothing) Then _swapValues.Name() = Value
            If (_ptnValues IsNot Nothing) Then _ptnValues.Name() = Value
        End Set
    End Property

    Public ReadOnly Property Bnk() As BnkCollection
        Get
            Return _bnk
        End Get
    End Property

    Public ReadOnly Property Gap() As GapCollection
        Get
            Return _gap
        End Get
    End Property

    Public ReadOnly Property GridValues() As Parameter1PRFile
        Get
            Return _gridValues
        End Get
    End Property

    Public ReadOnly Property Hikaku() As HikakuCollection
        Get
            Return _hikaku
        End Get
    End Property

    Public ReadOnly Property Netc() As UniqueNetcCollection
        Get
            Return _netc
        End Get
    End Property

    Public ReadOnly Property Netp() As NetpCollection
        Get
            Return _netp
        End Get
    End Property

    Public ReadOnly Property Nets() As UniqueNetsCollection
        Get
            Return _nets
        End Get
    End Property

    Public ReadOnly Property Netz() As NetzCollection
        Get
            Return _netz
        End Get
    End Property

    Public ReadOnly Property Signal() As UniqueSignalCollection
        Get
            Return _signal
        End Get
    End Property

    Public ReadOnly Property PsgPck() As UniquePicksCollection
        Get
            Return _psgpck
        End Get
    End Property

    Public ReadOnly Property SwapValues() As ParameterSwapFile
        Get
            Return _swapValues
        End Get
    End Property

    Public ReadOnly Property PtnValues() As ParameterPtnFile
        Get
            Return _ptnValues
        End Get
    End Property

    Public Property USER_NO() As Short
        Get
            Return _USER_NO
        End Get
        Set(ByVal Value As Short)
            _USER_NO = Value
        End Set
    End Property

    Public Property TASK_PASS() As String
        Get
            Return _TASK_PASS
        End Get
        Set(ByVal Value As String)
            _TASK_PASS = Value
        End Set
    End Property


    '     @New@20090213

    Public ReadOnly Property ncol() As Common.Structures_MODULE.NColTbl()
        Get
            Return _ncol
        End Get
    End Property

    Public ReadOnly Property cncol() As Short
        Get
            Return _cncol
        End Get
    End Property

    Private Sub Initialize()
        _bnk = New BnkCollection
        _gap = New GapCollection
        _hikaku = New HikakuCollection
        _netc = New UniqueNetcCollection
        _netp = New NetpCollection
        _nets = New UniqueNetsCollection
        _netz = New NetzCollection
        _signal = New UniqueSignalCollection
        _psgpck = New UniquePicksCollection
        _gridValues = Nothing
        _swapValues = Nothing
        _ptnValues = Nothing
        _USER_NO = 0

        ' An upper bound of -1 leaves an empty array until SetNetColor fills it.
        ReDim _ncol(-1)
        _cncol = 0
    End Sub

    ''' <summary>
    ''' Both constructors call this, so these four Add calls run again for every BoardFile created.
    ''' </summary>
    Private Sub AddcppCommand()
        With Instance().CommandManager
            'cppを呼び出すコマンド
            .Add(New CppSendNets)
            .Add(New CppSendNetc)
            .Add(New CppSendSig)
            .Add(New CppSendVia2)
        End With
    End Sub

    Protected Sub New()
        Initialize()
        AddcppCommand()
    End Sub

    Public Sub New(ByRef myFileName As String)
        MyBase.New(myFileName)
        ' Initialize sets the parameter files to Nothing first. The lines below then create them
        ' with this board as their parent.
        Initialize()

        _gridValues = New Parameter1PRFile(Me) '１次データ読み込み

        _swapValues = New ParameterSwapFile(Me)
        _ptnValues = New ParameterPtnFile(Me)
        '-------------------


        AddcppCommand()
    End Sub

    Public Overrides Function Clone() As Object
        Return New BoardFile(Me)
    End Function

    Public Overrides Function CreateBuilder() As FileBuilder
        Return New BoardFileBuilder
    End Function

    Public Sub SetNetColor()
        Dim i As Integer
        ' Netc is read as 1-based: entry k of Netc._datas maps to _ncol(k-1).
        Dim N As Integer = Netc.DataCount    'MAX ID

        If (N = 0) Then
            ' With no nets, one unused slot is kept and cncol is 0, so readers must rely on cncol,
            ' not the array length.
            ReDim _ncol(0)      'サイズ制限は常に０時は１個あり（見ない）
            _cncol = 0
            Exit Sub
        End If

        ' For example, N = 3 gives _ncol(0..2), filled from Netc._datas(1..3), and cncol = 3.
        ReDim _ncol(N - 1)      'ID 0 から

        For i = 0 To N - 1
            _ncol(i).col = Netc._datas(i + 1).col
        Next
        _cncol = N
    End Sub

End Class
End Namespace
