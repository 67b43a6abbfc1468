' Holds an in-memory board document: outline parameters, placement and wiring message tables with
' their index tables, layer conversion and selection tables, and per-source display arrays, most
' of them created empty in the constructor. Wiring records live in Tfdt and are addressed through
' SP/EP ranges kept in Tfix rows; a record with IID 9 sends a walk on to the position in its first
' R value, and IID 10 records are skipped. Load runs the base load, then ExtendTfdt,
' NormalizeTfdtAngle and SetBoadMinMax in that order. Most methods that edit Tfix queue a
' CppSendTfix command on the shared DataSet command manager.
Imports System.Drawing
Imports Microsoft.VisualBasic.Compatibility.VB6.Support
Imports DataSetLibrary.UndoRedoBuffer
Imports DataSetLibrary.Command
Imports Common

Namespace FilePackage
Partial Public Class BaseFile
    Inherits PrimitiveFile

#Region "Members"
    ''' <summary>
    ''' Seeded from the license board type in the constructor; only code in the same assembly can
    ''' change it.
    ''' </summary>
    Private _DATA_BOARD_TYPE As Short

    ''' <summary>
    ''' Drawing bounds of the board; replaced by SetBoadMinMax and reshaped to the panel's aspect
    ''' ratio by AddaptToPanelSize.
    ''' </summary>
    Private _boardMinmax As MinMax

    '/* 外形線パラメータ */
    Private _apt As UniqueAptCollection
    Private _stack As UniqueStackCollection

    '/* 部品配置メッセージ */
    '/* 部品配置メッセージインデックスデータ */
    Private _bfdt As UniqueBfdtCollection
    Private _bfix As UniqueBfixCollection

    '/* 配線メッセージ */
    '/* 配線メッセージインデックスデータ */
    Private _tfdt As New UniqueTfdtCollection
    ''' <summary>
    ''' Row 0 of this table is a header: its EP is the allocated length of Tfdt, which ExtendTfdt,
    ''' TFDT_SOU_set and PackTfdt keep up to date.
    ''' </summary>
    Private _tfix As UniqueTfixCollection

    '/* 信号層入力情報 */
    Private _player As UniquePLayerCollection
    Private _pcnv As PcnvCollection

    '/* 最大配線数 */
    Private _tfixCount As Integer

    Private _Vlay As VLayerCollection

    '/* 層選択パラメータ */
    Private _Slay As SlayCollection
    Private _WSlay As SlayCollection

    ''' <summary>
    ''' Left as Nothing by the protected constructor and created only by the public one, so every
    ''' use must allow for Nothing.
    ''' </summary>
    Private _valValues As ParameterValFile

    '/* ピンディスプレイパラメータ */
    '/* メインデータ */
    Private _Pid As PidFile

    '/* ＣＬＤデータ */
    Private _Cld As ChildFile

    '/* プリント板の総パターン情報 */
    Private _PLR0(64) As Byte
    ''' <summary>
    ''' Both arrays hold 65 entries, indexes 0 to 64, and are indexed by the layer number PNo from
    ''' Pcnv.
    ''' </summary>
    Private _PLR(64) As Byte

    '/* 直流情報 */
    Private _ACT_SOU_NUM(256) As Integer
    ''' <summary>
    ''' The number and name arrays share an index and are read and written together through the
    ''' default property ACT_SOU_NAME.
    ''' </summary>
    Private _ACT_SOU_NAME(256) As String
    Private _SOU_NO_MAX As Short
    ''' <summary>
    ''' Holds 256 entries, indexes 0 to 255, one fewer than the other source arrays.
    ''' </summary>
    Private _SOU_NO_TOU(255) As Short
    Private _SOU_DISP_NO(256) As Short
    Private _SOU_L_COL(256) As Integer
    Private _SOU_F_COL(256) As Integer

    Private _ViewPoint As PointF

    Private _GBER_IN_SW As Short

    Private _ChildNo As Integer

    ''' <summary>
    ''' Holds 301 flags, indexes 0 to 300.
    ''' </summary>
    Private _UseLayer(300) As Boolean

#End Region

    ''' <summary>
    ''' The getter reads _name directly, while the setter goes through the base property and then
    ''' renames ValValues so the parameter file name follows the board name.
    ''' </summary>
    Public Overrides Property Name() As String
        Get
            Return _name
        End Get
        Set(ByVal Value As String)
            MyBase.Name = Value
            If _valValues IsNot Nothing Then
                _valValues.Name = Value
            End If
        End Set
    End Property

    Friend Property DATA_BOARD_TYPE() As Short
        Get
            Return _DATA_BOARD_TYPE
        End Get
        Set(ByVal Value As Short)
            _DATA_BOARD_TYPE = Value
        End Set
    End Property
    Public Property BoardMinMax() As MinMax
        Get
            Return _boardMinmax
        End Get
        Set(ByVal Value As MinMax)
            _boardMinmax = Value
        End Set
    End Property
    Public ReadOnly Property Apt() As UniqueAptCollection
        Get
            Return _apt
        End Get
    End Property
    Public ReadOnly Property Stack() As UniqueStackCollection
        Get
            Return _stack
        End Get
    End Property
    Public ReadOnly Property Bfdt() As UniqueBfdtCollection
        Get
            Return _bfdt
        End Get
    End Property
    Public ReadOnly Property Bfix() As UniqueBfixCollection
        Get
            Return _bfix
        End Get
    End Property
    Public ReadOnly Property Tfdt() As UniqueTfdtCollection
        Get
            Return _tfdt
        End Get
    End Property
    Public ReadOnly Property Tfix() As UniqueTfixCollection
        Get
            Return _tfix
        End Get
    End Property
    Public ReadOnly Property PLayer() As UniquePLayerCollection
        Get
            Return _player
        End Get
    End Property
    Public ReadOnly Property Pcnv() As PcnvCollection
        Get
            Return _pcnv
        End Get
    End Property
    Public ReadOnly Property TfixCount() As Integer
        Get
            Return _tfixCount
        End Get
    End Property
    Public ReadOnly Property Vlay() As VLayerCollection
        Get
            Return _Vlay
        End Get
    End Property
    Public Property Slay() As SlayCollection
        Get
            Return _Slay
        End Get
        Set(ByVal Value As SlayCollection)
            _Slay = Value
        End Set
    End Property
    Public Property WSlay() As SlayCollection
        Get
            Return _WSlay
        End Get
        Set(ByVal Value As SlayCollection)
            _WSlay = Value
        End Set
    End Property
    Public ReadOnly Property ValValues() As ParameterValFile
        Get
            Return _valValues
        End Get
    End Property

    Public Property Pid() As PidFile
        Get
            Return _Pid
        End Get
        Set(ByVal Value As PidFile)
            _Pid = Value
        End Set
    End Property
    Public Property CLD() As ChildFile
        Get
            Return _Cld
        End Get
        Set(ByVal Value As ChildFile)
            _Cld = Value
        End Set
    End Property
    Public ReadOnly Property PLR() As Byte()
        Get
            Return _PLR
        End Get
    End Property
    Public ReadOnly Property PLR0() As Byte()
        Get
            Return _PLR0
        End Get
    End Property
    ''' <summary>
    ''' Get joins number and name with the separator, so index 3 holding 12 and "A" returns "12:A".
    ''' Set splits on the first character of split only; the first part must convert to an integer
    ''' and a second part must exist, and any further parts are dropped, so "12:A:B" stores 12 and
    ''' "A".
    ''' </summary>
    Default Public Property ACT_SOU_NAME(ByVal index As Integer, Optional ByVal split As String = ":") As String
        Get
            Return _ACT_SOU_NUM(index) & split & _ACT_SOU_NAME(index)
        End Get
        Set(ByVal Value As String)
            Dim array As String() = Value.Split(CChar(split))
            _ACT_SOU_NUM(index) = CInt(array(0))
            _ACT_SOU_NAME(index) = array(1)
        End Set
    End Property
    Public ReadOnly Property ACT_SOU_NUM(ByVal index As Integer) As Integer
        Get
            Return _ACT_SOU_NUM(index)
        End Get
    End Property
    Public Property SOU_NO_MAX() As Short
        Get
            Return _SOU_NO_MAX
        End Get
        Set(ByVal Value As Short)
            _SOU_NO_MAX = Value
        End Set
    End Property
    Public Property SOU_NO_TOU(ByVal index As Integer) As Short
        Get
            Return _SOU_NO_TOU(index)
        End Get
        Set(ByVal Value As Short)
            _SOU_NO_TOU(index) = Value
        End Set
    End Property
    ''' <summary>
    ''' Returns the first index whose value equals sno, or -1 when no entry matches.
    ''' </summary>
    Public Function SOU_NO_TOU_SEARCH(ByVal sno As Short) As Integer
        Dim i As Integer = Array.IndexOf(_SOU_NO_TOU, sno)

        Return i

    End Function
    Public Property SOU_DISP_NO(ByVal index As Integer) As Short
        Get
            Return _SOU_DISP_NO(index)
        End Get
        Set(ByVal Value As Short)
            _SOU_DISP_NO(index) = Value
        End Set
    End Property
    Public Property SOU_L_COL(ByVal index As Integer) As Integer
        Get
            Return _SOU_L_COL(index)
        End Get
        Set(ByVal Value As Integer)
            _SOU_L_COL(index) = Value
        End Set
    End Property
    Public Property SOU_F_COL(ByVal index As Integer) As Integer
        Get
            Return _SOU_F_COL(index)
        End Get
        Set(ByVal Value As Integer)
            _SOU_F_COL(index) = Value
        End Set
    End Property
    Public Property ViewPoint() As PointF
        Get
            Return _ViewPoint
        End Get
        Set(ByVal Value As PointF)
            _ViewPoint = Value
        End Set
    End Property
    Public Property GBER_IN_SW() As Short
        Get
            Return _GBER_IN_SW
        End Get
        Set(ByVal Value As Short)
            _GBER_IN_SW = Value
        End Set
    End Property
    Public Property ChildNo() As Integer
        Get
            Return _ChildNo
        End Get
        Set(ByVal Value As Integer)
            _ChildNo = Value
        End Set
    End Property
    Public Property UseLayer(ByVal index As Integer) As Boolean
        Get
            Return _UseLayer(index)
        End Get
        Set(ByVal Value As Boolean)
            _UseLayer(index) = Value
        End Set
    End Property
    Private _ParentBoard As String
    Public Property ParentBoard() As String
        Get
            Return _ParentBoard
        End Get
        Set(ByVal Value As String)
            _ParentBoard = Value
        End Set
    End Property
#Region "Command Setting"
    ''' <summary>
    ''' Queues a push of the outline, stack, layer, placement and wiring tables; runs on every
    ''' construction, so each new board schedules a full send.
    ''' </summary>
    Private Sub AddcppCommand()
        With DataSet.Instance().CommandManager
            .Add(New CppSendApt())
            .Add(New CppSendStack())
            .Add(New CppSendLayer)
            .Add(New CppSendBfdata)
            .Add(New CppSendTfix)
            .Add(New CppSendTfdtAll())
        End With
    End Sub
#End Region
    ''' <summary>
    ''' Fills every collection before queuing the send commands, and leaves ValValues as Nothing for
    ''' the public constructor to create.
    ''' </summary>
    Protected Sub New()
        _DATA_BOARD_TYPE = DataSet.Instance().License.BOARD_TYPE
        _boardMinmax = New MinMax
        _apt = New UniqueAptCollection
        _stack = New UniqueStackCollection
        _player = New UniquePLayerCollection
        _bfdt = New UniqueBfdtCollection
        _bfix = New UniqueBfixCollection
        _pcnv = New PcnvCollection
        _tfdt = New UniqueTfdtCollection
        _tfix = New UniqueTfixCollection
        _tfixCount = 300
        _Vlay = New VLayerCollection
        _Pid = New PidFile
        _Cld = New ChildFile
        _Slay = New SlayCollection
        _WSlay = New SlayCollection

        _valValues = Nothing
        _GBER_IN_SW = 0

        AddcppCommand()
    End Sub

    Public Sub New(ByRef myFileName As String)
        ' Name is assigned before ValValues exists, so the Name setter skips the parameter file
        ' and the new ParameterValFile then receives this board.
        Me.New()
        Name = myFileName
        _valValues = New ParameterValFile(Me)
    End Sub

    Public Overrides Function Clone() As Object
        Return New BaseFile(Me)
    End Function
    Public Overrides Function CreateBuilder() As FileBuilder
        Return New BaseFileBuilder()
    End Function

    Public Overrides Function Load() As Boolean
        ' The post-processing only runs after a successful base load; on failure nothing is
        ' changed and False is returned.
        If MyBase.Load() Then
            '///////////////////////////////////////////////
            '// 追記　ver2.0改 ver1.70試験運用
            '///////////////////////////////////////////////
            ExtendTfdt()
            '///////////////////////////////////////////////
            '// 各方向の角度後処理リンク
            '///////////////////////////////////////////////
            NormalizeTfdtAngle()
            ' Runs last so the bounds are taken from the Tfix rows as they stand after extension
            ' and angle normalisation.
            SetBoadMinMax()
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Widens the board bounds around their centre so their width-to-height ratio matches the
    ''' panel. Example: a 200x100 panel gives aspect 0.5; bounds 0,0 to 10,10 give w*aspect = 5 &lt;
    ''' 10, so w becomes 20, x1 = 5 - 10 = -5, x2 = 15 and y2 = 0 + 0.5*20 = 10, storing -5,0,15,10.
    ''' </summary>
    Public Sub AddaptToPanelSize(ByVal width As Integer, ByVal height As Integer)
        Dim width_, height_ As Single
        Dim w, h As Double
        Dim aspect As Double
        Dim raspect As Double
        width_ = PixelsToTwipsY(width)
        height_ = PixelsToTwipsY(height)
        aspect = CDbl(height_ / width_)
        raspect = CDbl(width_ / height_)

        Dim x1, y1, x2, y2 As Single
        x1 = _boardMinmax.X_MIN
        y1 = _boardMinmax.Y_MIN
        x2 = _boardMinmax.X_MAX
        y2 = _boardMinmax.Y_MAX

        System.Diagnostics.Trace.WriteLine("X_MIN = " & x1.ToString _
        & ", Y_MIN = " & y1.ToString & ", X_MAX = " & x2.ToString _
        & ", Y_MAX = " & y2.ToString & ", ")
        ' Only X_MAX is tested; when it is 0 the panel size divided by p_twip is used as the
        ' maximum corner.
        If x2 = 0 Then
            x2 = width_ / DataSet.Instance().p_twip
            y2 = height_ / DataSet.Instance().p_twip
        End If
        w = x2 - x1
        h = y2 - y1

        If (w * aspect) < h Then
            w = (h * raspect)
            x1 = CSng(((x2 + x1) / 2) - (w / 2))
        Else
            h = CDbl(w * aspect)
            y1 = CSng(((y2 + y1) / 2) - (h / 2))
        End If

        x2 = CSng(x1 + w)
        ' Y_MAX is recomputed from the aspect ratio rather than from h; both branches above give
        ' the same height.
        y2 = CSng(y1 + aspect * (x2 - x1))

        System.Diagnostics.Trace.WriteLine("X_MIN = " & x1.ToString _
        & ", Y_MIN = " & y1.ToString & ", X_MAX = " & x2.ToString _
        & ", Y_MAX = " & y2.ToString & ", ")
        _boardMinmax.SetMinMax(x1, y1, x2, y2)
    End Sub

    ''' <summary>
    ''' Gives colours to every used Tfix row in 1 to 255. Rows that already have an L_ZOK keep it
    ''' and get a colour only when L_COL is 0, from a QBColor cycle over 9 to 14. Rows without one
    ''' get L_ZOK set to their position among used rows, and colours from a second cycle that starts
    ''' at 10. The change is then pushed with CppSendTfix.
    ''' </summary>
    Friend Sub LAY_COL_NAME_SET()
        Dim CCC As Integer
        Dim NC, II As Integer
        Dim SEL1 As Short
        CCC = 9
        NC = 0
        SEL1 = 9

        For II = 1 To 255
            Tfix._datas(II) = Tfix.GetAt(II)
            If Tfix._datas(II).flg = 1 Then
                If Tfix._datas(II).L_ZOK > 0 Then
                    ' NC counts every used row, both those that keep their L_ZOK and those that
                    ' get one, so an assigned L_ZOK equals the row's position among used rows.
                    NC = NC + 1
                    If Tfix._datas(II).L_COL = 0 Then
                        Tfix._datas(II).L_COL = QBColor(CCC)
                        Tfix._datas(II).F_COL = QBColor(CCC)
                        CCC = CCC + 1
                        If CCC > 14 Then CCC = 9
                    End If
                Else
                    NC = NC + 1
                    Tfix._datas(II).L_ZOK = NC
                    SEL1 = SEL1 + 1
                    If SEL1 > 14 Then SEL1 = 9
                    Tfix._datas(II).L_COL = QBColor(SEL1)
                    Tfix._datas(II).F_COL = QBColor(SEL1)
                End If
            End If
        Next II
        DataSet.Instance().CommandManager.Add(New CppSendTfix())

    End Sub
    ''' <summary>
    ''' Takes the corners of the first used Tfix row in 1 to 255 that has any nonzero coordinate;
    ''' when no such row exists a default box of -15 to 15 is used. The same bounds go to Tfix and
    ''' to BoardMinMax.
    ''' </summary>
    Public Sub SetBoadMinMax()
        Dim X1, Y1, X2, Y2 As Single
        Dim flg As Boolean = False
        Dim ptbl As New Common.TFIndex

        'call minmax for TFIX first
        For pno As Integer = 1 To 255
            ptbl = Me.Tfix.GetAt(pno)
            If ptbl.flg = 1 Then
                X1 = ptbl.x1
                Y1 = ptbl.y1
                X2 = ptbl.x2
                Y2 = ptbl.y2
                If X1 <> 0 Or Y1 <> 0 Or X2 <> 0 Or Y2 <> 0 Then
                    flg = True
                    Exit For
                End If
            End If
        Next

        If flg = False Then
            X1 = -15
            Y1 = -15
            X2 = 15
            Y2 = 15
        End If
        Me.Tfix.SetMINMAX(X1, Y1, X2, Y2)
        _boardMinmax.SetMinMax(X1, Y1, X2, Y2)
    End Sub
    ''' <summary>
    ''' 配線メッセージ中に欠損しているパートに対しデータを追記している。(ver2対応)
    ''' その為、ファイルのバージョンの向上が伴う
    ''' </summary> 
    Public Sub ExtendTfdt()
        Dim TF_DT_MAX, II As Integer
        Dim TF As Common.TFIndex
        Dim tf1 As Common.TFIndex
        Dim tpos, EP273 As Integer
        Dim Flg As Boolean = False
        Dim temp2 As Integer

        ' Sizes Tfdt to the header EP and then gives every used row 1 to 299 whose CNT is 99
        ' another 100-record block at the end of Tfdt. The row's current EP gets an IID 9 record
        ' pointing at the new block and the next slot an IID 10 record pointing back. Example:
        ' header EP 500 and row EP 199 grow Tfdt to 598, record 199 jumps to 500, record 200
        ' points to 198, and the row gets EP 201 and CNT 1.
        TF = _tfix.GetAt(0)
        TF_DT_MAX = TF.EP
        'TfdtをTF_DT_MAXの数だけ再Redimする。
        _tfdt.ReDimDatas(True, TF_DT_MAX)
        For II = 1 To 299
            TF = TF_IX(II)
            If TF.flg = 1 Then
                tf1 = TF_IX(II)
                If tf1.CNT = 99 Then
                    ' The new block starts at the old header EP (EP273 + 2), and the header EP
                    ' grows by 98 to EP273 + 100.
                    EP273 = TF_IX(0).EP - 1 - 1

                    TF_DT_MAX = EP273 + 99 + 1
                    _tfdt.ReDimDatas(True, TF_DT_MAX)
                    _tfix._datas(0).EP = TF_DT_MAX
                    tpos = _tfix._datas(II).EP
                    _tfdt._datas(tpos).R(0) = EP273 + 2
                    _tfdt._datas(tpos).flg = 1
                    _tfdt._datas(tpos).IID = 9
                    ' Each written record is queued on its own; the Tfix push is queued once at
                    ' the end, only if some row was extended.
                    DataSet.Instance().CommandManager.Add(New CppSendTfdt(tpos, _tfdt._datas(tpos)))

                    temp2 = tpos
                    tpos += 1

                    _tfdt._datas(tpos).flg = 1
                    _tfdt._datas(tpos).IID = 10
                    _tfdt._datas(tpos).R(0) = temp2 - 1
                    DataSet.Instance().CommandManager.Add(New CppSendTfdt(tpos, _tfdt._datas(tpos)))


                    _tfix._datas(II).CNT = 1
                    _tfix._datas(II).EP = tpos + 1

                    Flg = True

                End If
            End If
        Next II
        '
        If Flg = True Then
            DataSet.Instance().CommandManager.Add(New CppSendTfix())
        End If
    End Sub
    ''' <summary>
    ''' Starts from the license board type and uses the value returned for the board name instead
    ''' only when it equals the license type, or when the license type is 4 and the value is 2.
    ''' </summary>
    Friend Function GetBoardType() As Short
        Dim b_type, ret1 As Short
        b_type = DataSet.Instance().License.BOARD_TYPE
        ret1 = Common.Declare_Nclstd.COM_VCMPGetCrypt(Name)


        If ret1 = DataSet.Instance().License.BOARD_TYPE Then
            b_type = ret1
        ElseIf DataSet.Instance().License.BOARD_TYPE = 4 Then
            If ret1 = 2 Then
                b_type = ret1
            End If
        End If

        Return b_type

    End Function

    ''' <summary>
    ''' Clears both pattern arrays, then sets PLR for each Pcnv entry whose PNo lies between 2 and
    ''' the PLayer count minus 2: 3 by default, or 2 when L_ZOK is 61 to 90 or 91 to 120. PLR0 is
    ''' left all zero. Example: PNo 5 with L_ZOK 70 gives PLR(5) = 2. PNo must stay within 0 to 64,
    ''' the array bounds.
    ''' </summary>
    Public Sub PLR_SET()
        Dim II As Short
        Dim PNO As Short
        Dim LZOK As Short
        '********************************************************
        '
        '       ピンマトリクス全パターンクリア
        '
        '********************************************************
        II = 0
        Do
            PLR(II) = 0
            PLR0(II) = 0
            II = II + 1
        Loop While II <= 64
        '********************************************************
        '
        '       板内外層
        '
        '********************************************************
        Dim x As Integer = 1
        For II = x To Pcnv._datas(0).PNo
            ' Pcnv entry 0 holds the entry count in PNo, so entries are read from 1 upward.
            PNO = Pcnv._datas(II).PNo
            If (PNO >= 2 And PNO <= (_player.Count - 2)) Then
                PLR(PNO) = 3
                LZOK = Pcnv._datas(II).L_ZOK
                If (LZOK >= 21 + 40 And LZOK <= 50 + 40) Then
                    PLR(PNO) = 2
                End If
                If (LZOK >= 51 + 40 And LZOK <= 80 + 40) Then
                    PLR(PNO) = 2
                End If
            End If
        Next II

    End Sub
    ''' <summary>
    ''' Replaces the caller's array with a new 256 by 2 table that maps a layer number LNO to the
    ''' pair (LNO, PNo). Entries with L_ZOK 2 or 12 are always recorded. For inner layers (PNo from
    ''' 2 to PL_TBL(0).PNo minus 2), L_ZOK 31 to 60 gives PLR 3 / PLR0 0, 61 to 90 gives 2 / 1, and
    ''' 91 to 120 gives 2 / 2. Example: L_ZOK 95 at PNo 4 sets PLR(4) = 2, PLR0(4) = 2 and pl(LNO) =
    ''' (LNO, 4).
    ''' </summary>
    Public Sub PLR_and_PLR0_SET(ByRef pl As Short(,))
        Dim II As Integer
        Dim PNO As Integer
        Dim LZOK As Integer
        '********************************************************
        '
        '       ピンマトリクス全パターンクリア
        '
        '********************************************************
        ReDim pl(255, 1)
        ' Clearing starts at 1, so the values at index 0 are kept.
        II = 1
        Do
            PLR(II) = 0
            PLR0(II) = 0
            II = II + 1
        Loop While II <= 64

        '********************************************************
        '
        '       板内外層
        '
        '********************************************************
        For II = 1 To Pcnv._datas(0).PNo
            LZOK = Pcnv._datas(II).L_ZOK
            If LZOK = 2 Or LZOK = 12 Then
                pl(Pcnv._datas(II).LNO, 0) = Pcnv._datas(II).LNO
                pl(Pcnv._datas(II).LNO, 1) = Pcnv._datas(II).PNo
            End If
            PNO = Pcnv._datas(II).PNo
            If (PNO >= 2 And PNO <= (PL_TBL(0).PNo - 2)) Then
                If (LZOK >= 21 + 10 And LZOK <= 50 + 10) Then
                    PLR(PNO) = 3
                    PLR0(PNO) = 0
                    pl(Pcnv._datas(II).LNO, 0) = Pcnv._datas(II).LNO
                    pl(Pcnv._datas(II).LNO, 1) = Pcnv._datas(II).PNo
                End If
                If (LZOK >= 51 + 10 And LZOK <= 80 + 10) Then
                    PLR(PNO) = 2
                    PLR0(PNO) = 1

                    pl(Pcnv._datas(II).LNO, 0) = Pcnv._datas(II).LNO
                    pl(Pcnv._datas(II).LNO, 1) = Pcnv._datas(II).PNo

                End If
                If (LZOK >= 81 + 10 And LZOK <= 110 + 10) Then
                    PLR(PNO) = 2
                    PLR0(PNO) = 2

                    pl(Pcnv._datas(II).LNO, 0) = Pcnv._datas(II).LNO
                    pl(Pcnv._datas(II).LNO, 1) = Pcnv._datas(II).PNo


                End If
            End If
        Next II


        ' Inner layers that no Pcnv entry classified default to PLR 3.
        For II = 2 To PL_TBL(0).PNo - 2
            If (PLR(II) = 0) Then PLR(II) = 3
        Next II

    End Sub

    ''' <summary>
    ''' Copies each Pcnv entry onto the Tfix row named by its LNO: layer number, L_ZOK, colours, and
    ''' POJ, which is 2 for L_ZOK 61 to 120 and 1 otherwise. The push is queued only when Pcnv has
    ''' at least one entry.
    ''' </summary>
    Public Sub SetTfixColorByPcnv()
        Dim flg As Boolean = False
        Dim LNO1, LZOK As Short
        'Set Color to Active Board's all layer
        For II As Integer = 1 To Me.Pcnv._datas(0).PNo
            LNO1 = Pcnv._datas(II).LNO
            LZOK = Pcnv._datas(II).L_ZOK
            ' Must come before the copies so a row that is not yet in use is allocated and marked
            ' used first.
            TFDT_SOU_set(LNO1)
            Me.Tfix._datas(LNO1).PNo = Pcnv._datas(II).PNo
            Me.Tfix._datas(LNO1).L_ZOK = LZOK
            If LZOK >= 61 And LZOK <= 120 Then
                Me.Tfix._datas(LNO1).POJ = 2
            Else
                Me.Tfix._datas(LNO1).POJ = 1
            End If
            Me.Tfix._datas(LNO1).LNO = LNO1
            Me.Tfix._datas(LNO1).L_COL = Pcnv._datas(II).L_COL
            Me.Tfix._datas(LNO1).F_COL = Pcnv._datas(II).F_COL
            flg = True
        Next II

        If flg Then
            DataSet.Instance().CommandManager.Add(New CppSendTfix)
        End If
    End Sub

    ''' <summary>
    ''' Allocates Tfix row SOU when it is not yet used. It takes the corners of the first used row
    ''' only if that row lies after SOU, gives SOU an empty range at header EP + 1, and reserves 100
    ''' more Tfdt records by moving the header EP. Example: header EP 400 gives SP = EP = 401,
    ''' resizes Tfdt to 500 and sets the header EP to 500. A row already in use is left untouched.
    ''' </summary>
    Public Sub TFDT_SOU_set(ByRef SOU As Short)

        Dim II As Short
        Dim EP273 As Single
        Dim tfix1 As Common.TFIndex

        ' On any runtime error a message box is shown and execution resumes at the statement after
        ' the failing one, so the remaining steps still run.
        On Error GoTo ErrorPart
        If Me.Tfix._datas(SOU).flg <> 1 Then
            For II = 1 To 255
                If Me.Tfix._datas(II).flg = 1 Then
                    If SOU < II Then
                        Me.Tfix._datas(SOU).x1 = Me.Tfix._datas(II).x1
                        Me.Tfix._datas(SOU).x2 = Me.Tfix._datas(II).x2
                        Me.Tfix._datas(SOU).y1 = Me.Tfix._datas(II).y1
                        Me.Tfix._datas(SOU).y2 = Me.Tfix._datas(II).y2
                    End If
                    Exit For
                End If
            Next II
            Me.Tfix._datas(SOU).flg = 1
            Me.Tfix._datas(SOU).IID = 101
            Me.Tfix._datas(SOU).LNO = SOU
            EP273 = Me.Tfix._datas(0).EP
            Me.Tfix._datas(SOU).SP = EP273 + 1
            Me.Tfix._datas(SOU).EP = EP273 + 1
            Me.Tfix._datas(SOU).CNT = 0
            tfix1 = Me.Tfix._datas(SOU)
            Me.Tfix.SetAt(SOU, tfix1)
            Me.Tfdt.ReDimDatas(True, EP273 + 99 + 1)
            Me.Tfix._datas(0).EP = EP273 + 99 + 1
            DataSet.Instance().CommandManager.Add(New CppSendTfix)
        End If
        Exit Sub
ErrorPart:
        MsgBox("DD_Module1!TFDT_SOU_set Error (" & ErrorToString() & ")")
        Resume Next
    End Sub
    ''' <summary>
    ''' Walks the records of Tfix rows 270 and 271. For flagged records of typ 17, an IID 0 record
    ''' moves the walk to its R(0) plus one. A negative angle in R(2) is shifted by 2*pi and snapped
    ''' to 0, 90, 180 or 270 degrees when within 0.1 degree. Example: -pi/2 becomes 3*pi/2, which is
    ''' 270.0 degrees and is stored as exactly 270 degrees in radians. Non-negative angles are left
    ''' as they are.
    ''' </summary>
    Private Sub NormalizeTfdtAngle()
        Dim II As Integer
        Dim kk As Integer
        Dim swap As Double
        '******** 各方向の角度後処理リンク ********
        For II = 270 To 271             'santaku or soreigai
            kk = Me.Tfix._datas(II).SP
            Do
                If kk >= Me.Tfix._datas(II).EP Then Exit Do
                If Not (Me.Tfdt._datas(kk).flg = 0 Or Me.Tfdt._datas(kk).typ <> 17) Then
                    If Me.Tfdt._datas(kk).IID = 0 Then
                        kk = Me.Tfdt._datas(kk).R(0)
                    ElseIf Me.Tfdt._datas(kk).R(2) < 0 Then

                        Me.Tfdt._datas(kk).R(2) = Me.Tfdt._datas(kk).R(2) + 2 * Math.PI

                        swap = Me.Tfdt._datas(kk).R(2) * 180 / Math.PI
                        If swap > 359.9 And swap < 360.1 Then swap = 0
                        If swap > 89.9 And swap < 90.1 Then swap = 90
                        If swap > 179.9 And swap < 180.1 Then swap = 180
                        If swap > 269.9 And swap < 270.1 Then swap = 270
                        swap = swap * Math.PI / 180
                        Me.Tfdt._datas(kk).R(2) = swap

                    End If
                End If
                kk = kk + 1
            Loop
        Next II

    End Sub

    ''' <summary>
    ''' Rebuilds Vlay with two entries: entry 0 turns on its layer 0, and entry 1 gets a resource
    ''' string as its name and has every used Tfix row's layer switched off. KASI is set to 0 on the
    ''' same rows, and the push is queued only when some row was used.
    ''' </summary>
    Public Sub SetAllLayerKASI()
        Dim flg As Boolean = False
        Vlay.Clear()
        Me.Vlay.ReDimDatas(False, 1)
        Me.Vlay._datas(0).LayOn(0) = 1
        Me.Vlay._datas(1).Pname = Common.UpgradeUtility.ResourcesGetString(3321)

        For II As Integer = 1 To 255
            If Me.Tfix._datas(II).flg = 1 Then
                Me.Vlay._datas(1).LayOn(II) = 0
                Me.Tfix._datas(II).KASI = 0
                flg = True
            End If
        Next II
        If flg Then
            DataSet.Instance().CommandManager.Add(New CppSendTfix)
        End If
    End Sub

    ''' <summary>
    ''' Empties Tfix and marks row 1 as used by reading, editing and writing it back through GetAt
    ''' and SetAt.
    ''' </summary>
    Public Sub InitializeTfix()
        _tfix.Clear()
        Dim t As Common.TFIndex = _tfix.GetAt(1)
        t.flg = 1
        _tfix.SetAt(1, t)
    End Sub

#Region "ResetTfix"
    ''' <summary>
    ''' Resets the header row's control data, marks row 1 as used, and empties every later row (IID
    ''' 101, zero CNT, SP, EP and GSOU). flg is not touched on those rows, so used rows stay marked
    ''' as used but have no records.
    ''' </summary>
    Public Sub ResetTfix()
        Dim ptbl As Common.TFIndex
        Dim Ii As Short
        ptbl = _tfix.GetAt(0)
        ptbl.InitializeControlData()
        _tfix.SetAt(0, ptbl)

        ptbl = _tfix.GetAt(1)
        ptbl.flg = 1
        _tfix.SetAt(1, ptbl)


        For Ii = 2 To (_tfix.Count - 1)
            ptbl = _tfix.GetAt(Ii)
            ptbl.IID = 101
            ptbl.CNT = 0
            ptbl.SP = 0
            ptbl.EP = 0
            ptbl.GSOU = 0
            _tfix.SetAt(Ii, ptbl)
        Next

    End Sub
#End Region

#Region "PackTfdt"
    ''' <summary>
    ''' Rebuilds Tfdt with no gaps. Phase one collects each used row's live records in order,
    ''' following IID 9 jumps and skipping IID 10 and unflagged records. Phase two writes them back
    ''' with each row starting on a multiple of 100 and padded to the next block. When a record
    ''' lands at position 99 of a block, an IID 9 record at 99 points to 101 and an IID 10 record at
    ''' 100 points back to 98. Cross references in R7 (typ 6) and R6 (typ 17) are renumbered to the
    ''' new positions.
    ''' </summary>
    Public Sub PackTfdt(Optional ByVal ver As Integer = 1)
        Dim TD As Common.TFDATA_MODULE.TFDATA
        Dim lst As List(Of Common.TFDATA_MODULE.TFDATA)()
        Dim rec As Integer
        Dim II As Integer
        Dim J As Integer
        Dim k As Integer
        Dim lb As Integer
        Dim table(,) As Double
        Dim tbmax As Integer
        Dim tbcnt As Integer
        Dim swap As Integer
        Dim TD1 As Common.TFDATA_MODULE.TFDATA
        Dim TD2 As Common.TFDATA_MODULE.TFDATA
        Dim pP As Integer
        Dim obj As New TfdtList


        ReDim lst(299)
        For II = 0 To 299 : lst(II) = New List(Of Common.TFDATA_MODULE.TFDATA) : Next

        TD1.Initialize()
        TD2.Initialize()
        tbmax = 2
        tbcnt = 0
        ' Each column of table describes one referencing record: old position, row, index in that
        ' row's list, new position (-1 until written), and the old position it refers to. Columns
        ' start at 1 and grow five at a time.
        ReDim table(4, tbmax)
        For lb = 1 To 299        'Tfix Loop
            If Not TF_IX(lb).flg = 0 Then       'Tfix is used
                pP = TF_IX(lb).SP
                Do
                    If pP >= TF_IX(lb).EP Then Exit Do
                    If Not TF_DT(pP).flg = 0 Then
                        If TF_DT(pP).IID = 9 Then
                            pP = TF_DT(pP).R0
                            Continue Do
                        ElseIf Not TF_DT(pP).IID = 10 Then
                            TD1 = TF_DT(pP)
                            If (TD1.typ = 6 And TD1.R7 > -1) Then
                                tbcnt += 1
                                If tbcnt > tbmax Then
                                    tbmax += 5
                                    ReDim Preserve table(4, tbmax)
                                End If
                                table(0, tbcnt) = pP
                                table(1, tbcnt) = lb
                                table(2, tbcnt) = lst(lb).Count
                                table(3, tbcnt) = -1
                                table(4, tbcnt) = TD1.R7
                            ElseIf TD1.typ = 17 And TD1.R6 > -1 Then
                                tbcnt += 1
                                If tbcnt > tbmax Then
                                    tbmax += 5
                                    ReDim Preserve table(4, tbmax)
                                End If
                                table(0, tbcnt) = pP
                                table(1, tbcnt) = lb
                                table(2, tbcnt) = lst(lb).Count
                                table(3, tbcnt) = -1
                                table(4, tbcnt) = TD1.R6
                            End If

                            lst(lb).Add(TF_DT(pP))
                        End If
                    End If
                    pP += 1
                Loop
            End If
        Next lb 'Tfix Loop

        _tfdt.Clear()
        rec = 1

        TD = Nothing
        TD.Initialize()
        TD.flg = 1
        For II = 1 To 299
            If Not Me.Tfix._datas(II).flg = 0 Then
                ' SP is set to rec - 1 and rec is read back from it, so after padding to k*100 + 1
                ' each row starts at k*100. Example: a first row with 3 records gets SP 0, records
                ' 0 to 2, EP 3, CNT 3, and is padded to 100.
                Me.Tfix.SetSP(II, rec - 1)
                rec = Me.Tfix.GetAt(II).SP
                For k = 0 To lst(II).Count - 1
                    TD1 = lst(II)(k)
                    ' References resolve whichever end is written first. Example: record A at old
                    ' 40 with R7 = 75 and record B at old 75 with R7 = 40. A is written at 5 and
                    ' keeps 75 because B is unplaced. When B is written at 12, its R7 becomes 5
                    ' and obj(5).R7 is patched to 12.
                    If TD1.typ = 6 And TD1.R7 > -1 Then
                        For J = 1 To tbcnt
                            If table(1, J) = II And table(2, J) = k Then
                                pP = table(0, J)
                                table(3, J) = rec
                                Exit For
                            End If
                        Next J
                        For J = 1 To tbcnt
                            If table(0, J) = TD1.R7 And table(3, J) > -1 Then
                                TD1.R7 = table(3, J)
                                lst(II)(k) = TD1
                                Exit For
                            End If
                        Next J
                        For J = 1 To tbcnt
                            swap = table(4, J)
                            If swap = pP And table(3, J) > -1 Then
                                TD2 = obj.GetAt(table(3, J))
                                TD2.R7 = rec
                                obj.SetAt(table(3, J), TD2)
                                Exit For
                            End If
                        Next J
                    ElseIf TD1.typ = 17 And TD1.R6 > -1 Then
                        For J = 1 To tbcnt
                            If table(1, J) = II And table(2, J) = k Then
                                pP = table(0, J)
                                table(3, J) = rec
                                Exit For
                            End If
                        Next J
                        For J = 1 To tbcnt
                            If table(0, J) = TD1.R6 And table(3, J) > -1 Then
                                TD1.R6 = table(3, J)
                                lst(II)(k) = TD1
                                Exit For
                            End If
                        Next J
                        For J = 1 To tbcnt
                            swap = table(4, J)
                            If swap = pP And table(3, J) > -1 Then
                                TD2 = obj.GetAt(table(3, J))
                                TD2.R6 = rec
                                obj.SetAt(table(3, J), TD2)
                                Exit For
                            End If
                        Next J
                    End If
                    ' rec grows by one per write, so TfdtList.SetAt appends here.
                    obj.SetAt(rec, lst(II)(k))
                    rec += 1

                    If (rec Mod 100) = 99 Then
                        TD.flg = 1
                        TD.IID = 9
                        TD.R0 = rec + 2
                        obj.SetAt(rec, TD)
                        rec += 1
                        TD.IID = 10
                        TD.R0 = rec - 2
                        obj.SetAt(rec, TD)
                        rec += 1
                    End If
                Next k
                Me.Tfix.SetEP_CNT(II, rec, CShort(rec Mod 100), 1)
                ' Pads to the first block boundary above rec plus one; rec 3 gives Epp = 101,
                ' filling 3 to 100 with blank records.
                Dim Epp As Integer = Int(rec / 100) + 1
                Epp = Epp * 100 + 1
                For I As Integer = rec To Epp - 1
                    TD.Initialize()
                    obj.SetAt(rec, TD)
                    rec += 1
                Next

            End If
        Next II
        ' The header gets SP 100 and EP rec - 2, and row 299 is emptied.
        Tfdt.FromArray(obj.ToArray())
        Tfix.SetSP(0, 100)
        Tfix.SetEP(0, rec - 2)
        Tfix.SetSP(299, 0)
        Tfix.SetEP(299, 0)

        For I As Integer = 0 To 299
            lst(I).Clear()
        Next
        lst = New List(Of Common.TFDATA_MODULE.TFDATA)() {}
    End Sub

#End Region

#Region "PackBtfdt"
    ''' <summary>
    ''' Compacts the Bfix entries and their Bfdt records. Entries with equal B_NO that
    ''' CppComDrvPart3 reports as joined (result 0) are merged into the first of them. Tfdt
    ''' references in rows 270 and 271 are renumbered to the compacted positions. Each kept entry's
    ''' two Bfdt ranges are rewritten with no gaps from position 1. Nothing is rewritten unless some
    ''' entries merged or some unused entry is not referenced by those rows.
    ''' </summary>
    Public Sub PackBtfdt(Optional ByVal ver As Integer = 1)
        Dim SP As Integer
        Dim EP As Integer
        Dim buf() As Common.TFDATA_MODULE.TFDATA
        Dim lst() As List(Of Common.TFDATA_MODULE.TFDATA)
        Dim tlst() As List(Of Common.TFDATA_MODULE.TFDATA)
        Dim nlst() As Common.BFIndex_MODULE.BFIndex
        Dim bflg As Integer
        Dim last As Integer
        Dim II As Integer
        Dim J As Integer
        Dim lb As Integer
        Dim max_bfix As Integer
        Dim blst() As List(Of Double)
        Dim hFlg As Integer
        Dim BF As Common.BFIndex_MODULE.BFIndex
        Dim pID As Integer
        Dim TD1 As Common.TFDATA_MODULE.TFDATA
        Dim TD2 As Common.TFDATA_MODULE.TFDATA
        Dim bx1 As Common.BFIndex_MODULE.BFIndex
        Dim packFlg As Boolean

        BF = BF_IX(0)
        ' The header entry's SP(0) gives the entry count; lists are sized to it and entries 1 to
        ' count - 1 are processed.
        max_bfix = BF.SP(0)

        ReDim lst(max_bfix)
        ReDim tlst(max_bfix)
        ReDim blst(max_bfix)
        ReDim nlst(max_bfix)
        For II = 0 To max_bfix
            lst(II) = New List(Of Common.TFDATA_MODULE.TFDATA)
            tlst(II) = New List(Of Common.TFDATA_MODULE.TFDATA)
            blst(II) = New List(Of Double)
            nlst(II) = New Common.BFIndex_MODULE.BFIndex
        Next

        pID = 1
        For II = 1 To max_bfix - 1

            If blst(II).Count <= 0 Then
                ' blst(II) holds the indexes merged into II, starting with II itself; a merged
                ' entry gets a -1 so it is never used as a group head later.
                blst(II).Add(CDbl(II))
                For J = II + 1 To max_bfix - 1
                    BF = BF_IX(II)
                    bx1 = BF_IX(J)
                    If Not BF.B_NO = bx1.B_NO Then Continue For
                    '側面と連結
                    If DataSet.Instance().CppFacade.CppComDrvPart3(II, J) = 0 Then
                        blst(II).Add(CDbl(J))
                        blst(J).Add(-1)
                        bflg = 1
                    End If
                Next J
            End If
        Next II

        packFlg = True
        ' With no merge, packing still runs when an unused entry (flg 0) is found that no flagged
        ' record in rows 270 or 271 refers to through R7.
        If Not bflg = 1 Then
            packFlg = False
            For lb = 1 To max_bfix - 1
                bflg = 0
                bx1 = BF_IX(lb)
                If bx1.flg = 0 Then
                    For II = 270 To 271            'santaku or soreigai
                        If TF_IX(II).flg <> 0 Then
                            SP = TF_IX(II).SP
                            EP = TF_IX(II).EP
                            Do
                                If Not SP < EP Then Exit Do
                                TD1 = TF_DT(SP)
                                If TD1.flg = 1 And blst(lb).IndexOf(TD1.R7) > -1 Then
                                    bflg = 1
                                    Exit Do
                                End If
                                SP = SP + 1
                            Loop
                        End If
                    Next II
                    If bflg = 0 Then
                        packFlg = True
                        Exit For
                    End If
                End If
            Next lb
        End If

        If packFlg Then
            '接続されているデータの配直順序を再設定する
            '再設定する接続部品はTBX1(L)に存在するものとする
            'ex)CNT(I)=5でBID(I)=12の時TBX1.R0(0...4)に接続部品
            '  が元の配列順序で連続して記録されている。
            BF = BF_IX(0)
            ' pID follows the position each kept entry will get in the compaction loop below, so
            ' the R7 values written here match last there.
            nlst(0) = BF
            For lb = 1 To max_bfix - 1
                nlst(lb) = BF_IX(lb)
                bflg = 0
                ' buf is a snapshot taken before this entry's renumbering, so matches are tested
                ' against the R7 values as they were at that point.
                buf = Tfdt.ToArray()
                For II = 270 To 271            'santaku or soreigai
                    If Not TF_IX(II).flg = 0 Then
                        SP = TF_IX(II).SP
                        EP = TF_IX(II).EP
                        Do
                            If SP >= EP Then Exit Do
                            If buf(SP).flg = 1 And blst(lb).IndexOf(buf(SP).R7) > -1 Then
                                bflg = 1
                                Tfdt.SetR(SP, 7, pID)
                            End If
                            SP = SP + 1
                        Loop
                    End If
                Next II
                bx1 = BF_IX(lb)
                If bx1.flg = 0 Then
                    nlst(lb).HFLG = CByte(bflg)
                    ' Unused entries that are not referenced are dropped; referenced ones are kept
                    ' with HFLG 1.
                    If bflg = 0 Then Continue For
                End If
                pID = pID + 1
                bx1 = BF_IX(lb)
                SP = bx1.SP(0)
                bx1 = BF_IX(lb)
                EP = bx1.EP(0)

                ' Range 0 and range 1 of the entry are each walked the same way as in PackTfdt:
                ' IID 9 jumps to R0 plus one, and IID 10 and unflagged records are skipped.
                Do
                    If SP >= EP Then Exit Do
                    TD2 = BTF_DT(SP)
                    If Not TD2.flg = 0 Then
                        TD2 = BTF_DT(SP)
                        If TD2.IID = 9 Then
                            TD1 = BTF_DT(SP)
                            SP = TD1.R0
                        Else
                            TD2 = BTF_DT(SP)
                            If Not TD2.IID = 10 Then
                                lst(lb).Add(BTF_DT(SP))
                            End If
                        End If
                    End If
                    SP = SP + 1
                Loop
                bx1 = BF_IX(lb)
                SP = bx1.SP(1)
                bx1 = BF_IX(lb)
                EP = bx1.EP(1)
                Do
                    If SP >= EP Then Exit Do
                    TD2 = BTF_DT(SP)
                    If Not TD2.flg = 0 Then
                        TD2 = BTF_DT(SP)
                        If TD2.IID = 9 Then
                            TD1 = BTF_DT(SP)
                            SP = TD1.R0
                        Else
                            TD2 = BTF_DT(SP)
                            If Not TD2.IID = 10 Then
                                tlst(lb).Add(BTF_DT(SP))
                            End If
                        End If
                    End If
                    SP = SP + 1
                Loop
            Next lb
            '詰めをする

            Bfdt.Clear()
            ' hFlg is the next write position in obj2; position 0 holds a blank record. Example:
            ' two kept entries with 3 and 2 records in range 0 and 1 and 0 in range 1 get ranges
            ' 1-4/4-5 and 5-7/7-7, and the header gets SP(0) 3 and EP(0) 7.
            hFlg = 1
            Dim obj2 As New TfdtList
            obj2.SetAt(0, Nothing)
            last = 0
            For lb = 1 To max_bfix - 1
                If nlst(lb).flg = 0 And nlst(lb).HFLG = 0 Then Continue For
                last = last + 1
                ' Kept entries are moved down to slot last, which never exceeds lb, so no entry is
                ' overwritten before it has been read.
                If last < lb Then Bfix.SetAt(last, Bfix.GetAt(lb))
                Bfix.SetSP(last, 0, hFlg)
                bx1 = Bfix.GetAt(last)
                hFlg = bx1.SP(0)
                For J = 0 To lst(lb).Count - 1
                    obj2.SetAt(hFlg, lst(lb)(J))
                    hFlg += 1
                Next
                Bfix.SetEP(last, 0, hFlg)
                Bfix.SetSP(last, 1, hFlg)
                bx1 = Bfix.GetAt(last)
                hFlg = bx1.SP(1)

                For J = 0 To tlst(lb).Count - 1
                    obj2.SetAt(hFlg, tlst(lb)(J))
                    hFlg += 1
                Next
                Bfix.SetEP(last, 1, hFlg)

            Next
            Bfdt.FromArray(obj2.ToArray())
            Bfix.SetSP(0, 0, last + 1)
            Bfix.SetEP(0, 0, hFlg)
            ' The resize is applied to the active board file's Bfix, not necessarily this
            ' instance's.
            DataSet.ActiveBoardFile.Bfix.ReDimDatas(True, last + 1)
        End If

        For II = 0 To max_bfix
            lst(II).Clear()
            tlst(II).Clear()
            blst(II).Clear()
        Next
        lst = New List(Of Common.TFDATA_MODULE.TFDATA)() {}
        tlst = New List(Of Common.TFDATA_MODULE.TFDATA)() {}
        nlst = New Common.BFIndex_MODULE.BFIndex() {}
        blst = New List(Of Double)() {}
    End Sub
#End Region
    Public Sub _PackTfdt()
    End Sub
    ''' <summary>
    ''' Clears the Psg marks on both the wiring and the placement records.
    ''' </summary>
    Public Sub ClrPtr()
        _tfdt.ClearPsg()
        _bfdt.ClearPsg()
    End Sub
    ''' <summary>
    ''' Marks record ranges for each RecTbl entry. Tfdt entries mark bsr to ber + 1. Bfdt entries
    ''' mark psr to PER + 1, or, when psr is -1, the Bfix range named by the R7 of the Tfdt record
    ''' at bsr: part 0 if its L is 270, otherwise part 1. An end of -1 is passed through unchanged.
    ''' Only Bfdt marks are cleared first, so Tfdt marks build up until ClrPtr is called.
    ''' </summary>
    Public Sub SigPtr(ByVal Rptbl() As Common.RecTbl, ByVal SetPsg As Short)
        Dim SP, EP As Integer
        Dim ITL As Short
        Dim TF As Integer
        Dim TD As Common.TFDATA_MODULE.TFDATA
        _bfdt.ClearPsg()
        For Each Rec As Common.RecTbl In Rptbl

            Select Case Rec.fid
                Case FileID.FileTfdt
                    SP = Rec.bsr 'Min
                    EP = CInt(IIf(Rec.ber = -1, -1, Rec.ber + 1)) 'max
                    _tfdt.SetPsg(SP, EP, SetPsg)
                Case FileID.FileBfdt
                    If Rec.psr = -1 Then
                        TD = _tfdt.GetAt(Rec.bsr)
                        TF = CInt(IIf(TD.L = 270, 0, 1))
                        SP = _bfix.GetAt(TD.R7).SP(TF)
                        EP = _bfix.GetAt(TD.R7).EP(TF)
                    Else
                        SP = Rec.psr
                        EP = CInt(IIf(Rec.PER = -1, -1, Rec.PER + 1))
                    End If
                    ITL = SetPsg
                    ITL = 0
                    _bfdt.SetPsg(SP, EP, ITL)
                Case FileID.FileBfix
                    SP = Rec.psr
                    EP = CInt(IIf(Rec.PER = -1, -1, Rec.PER + 1))
                    _tfdt.SetPsg(SP, EP, SetPsg)
                Case FileID.FileTfix

            End Select


        Next

        Exit Sub

    End Sub
    ''' <summary>
    ''' Growable record buffer used by the pack routines to assemble new tables before loading them
    ''' with FromArray.
    ''' </summary>
    Public Class TfdtList
        Private AddList As New List(Of Common.TFDATA_MODULE.TFDATA)
        Public Sub SetAt(ByVal Cnt As Integer, ByVal Data As Common.TFDATA_MODULE.TFDATA)
            ' An index at or beyond the end appends at the end whatever its value, so callers must
            ' write positions in increasing order without gaps; in a list of 3, SetAt(7, x) stores
            ' x at 3.
            If Cnt < AddList.Count Then
                AddList(Cnt) = Data
            Else
                AddList.Add(Data)
            End If

        End Sub
        Default Public ReadOnly Property GetAt(ByVal Index As Integer) As Common.TFDATA_MODULE.TFDATA
            Get
                Return AddList.Item(Index)
            End Get
        End Property
        Public Function ToArray() As Common.TFDATA_MODULE.TFDATA()
            Return AddList.ToArray()
        End Function
    End Class

#Region "Dispose"
    Private disposedValue As Boolean = False        ' 重複する呼び出しを検出するには

    ' IDisposable
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The base Dispose runs only on the first call; later calls do nothing.
        If Not Me.disposedValue Then
            MyBase.Dispose(disposing)
        End If
        Me.disposedValue = True
    End Sub
#End Region


End Class

End Namespace
