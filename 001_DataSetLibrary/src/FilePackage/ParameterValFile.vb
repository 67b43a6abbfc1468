' Holds editing, output and display parameters for a parent file, whose name it takes with the
' extension changed to VAL. The constructor fills every field with defaults and sizes the fixed
' arrays; some defaults depend on the licensed model number read through DataSet.Instance().
' Boolean modes are written through SetXxx and read back through GetXxx as Short 1 or 0, and a few
' values are exposed as properties. Loading and saving go through the builder returned by
' CreateBuilder, with "[General]" and "[Pattern]" as the section keywords.
Namespace FilePackage
Partial Public Class ParameterValFile
    Inherits ParameterFile


#Region "データ型定義"
    ''' <summary>
    ''' Model number exposed through the VT property; the constructor sets it to 0.
    ''' </summary>
    Friend _Vt As Short 'モデル番号

    Friend _stack_cd As Short
    Friend _D_code As Short
    Friend _drcmod As Boolean       'DRCモード
    ''' <summary>
    ''' SetDrc and the constructor always write this with the same value as _drcmod.
    ''' </summary>
    Friend _prdrcmod As Boolean     'DRCモード
    Friend _rdrcerr As Boolean       'リアルタイムDRCエラーメッセージ
    Friend _thrumod As Boolean      '気功点選択
    ''' <summary>
    ''' Holds 0 or 2 when written through SetNega; GetNega maps any nonzero value to 1.
    ''' </summary>
    Friend _DRC_NEGA As Short
    Friend _pusher As Boolean
    Friend _autocon As Boolean
    Friend _potential As Boolean
    Friend _multimod As Boolean
    Friend _HOSEI As Short


    Friend _NET_PREC() As Common.RecTbl

    Friend _NET_AREC() As Common.RecTbl
    Friend _NET_SIG As String
    Friend _NET_SIG2() As String
    Friend _NET_SIG_C As Integer
    Friend _NET_DSP As Short
    Friend _NET_VGDSP As Short
    Friend _NET_NCDSP As Short
    Friend _NET_PSDSP As Short
    Friend _NET_VG_SW As Short
    Friend _NET_VG_SW2 As Short
    Friend _NET_MIN_SW As Short
    Friend _NET_BLINK_SW As Short
    Friend _NET_AREC_C As Integer
    Friend _NET_REFS() As String
    Friend _DisGNo As Short
    Friend _GRID_SELECT As Short
    Friend _GRID_D_SW As Short
    Friend _GX As Single
    Friend _GY As Single
    Friend _KYUSYU_SW As Short
    Friend _KGENTEN_SW As Short
    Friend _haba_sw As Short
    Friend _SelLNo As Short
    Friend _TopLNo As Short
    Friend _curtype As Short
    Friend _LandDRC As Short
    Friend _HatSW As Boolean
    Friend _drcLayout As Boolean
    Friend _hgtLayout As Boolean
    Friend _layErrINH() As Short
    Friend _flgChkINH() As Short
    Friend _clrChkINH() As Single
    Friend _dArDRC As Short
    Friend _DSigCol As Short '部品表示フラグ
    Friend _COC_TYPE As Short 'パターン表示フラグ
    Friend _COC_SIZE As Single
    ''' <summary>
    ''' Size table with indexes 0 to 10, chosen by _CocSZNo; _COC_SIZE holds the selected entry.
    ''' </summary>
    Friend _CocSize() As Single
    Friend _CocSZNo As Short
    Friend _TP_TYPE As Short
    Friend _TP_LenFlg As Short
    Friend _REF_TYPE As Short
    Friend _REF_SIZE As Single
    ''' <summary>
    ''' Size table with indexes 0 to 10, chosen by _RefSZNo; _REF_SIZE holds the selected entry.
    ''' </summary>
    Friend _RefSize() As Single
    Friend _RefSZNo As Short
    ''' <summary>
    ''' Pin size table with indexes 0 to 10, chosen by _PinSZNo; _DPinSiz holds the selected entry.
    ''' </summary>
    Friend _PinSize() As Short
    Friend _PinSZNo As Short
    Friend _DSigPic As Short
    Friend _DPinSiz As Short
    Friend _DPinFlg As Short
    Friend _DLndCol As Short
    Friend _DLinEdg As Short
    Friend _CutNo As Integer
    Friend _DHolDis As Short
    Friend _MirrorCenter As Byte
    Friend _bclr As Single
    Friend _bgrid As Short
    Friend _BundleVia As Short
    Friend _BundleCtr As Short
    Friend _rPitch As Single
    Friend _KSN_CON_FLG As Short
    Friend _ZUKEI_TYP() As Byte
    Friend _ConstructPT As Boolean
    Friend _NegaSW As Boolean
    ''' <summary>
    ''' Mark size table with indexes 0 to 10, chosen by _MrkSZNo; _vgmrksz holds the selected entry.
    ''' </summary>
    Friend _MrkSize() As Single
    Friend _MrkSZNo As Short
    Friend _vgmrksz As Single
    Friend _onecon As Byte
    Friend _MOJI_SZ() As Single
    Friend _CUR_SOU_NO As Short
    Friend _PER_SOU_NO As Short
    Friend _Pat_Win() As Short
    Friend _Pat_WinT() As Single
    Friend _Pat_WinL() As Single
    Friend _psbflg As Short
    Friend _chrang() As Short
    Friend _AngLmt As Short
    ''' <summary>
    ''' Upper bound of _SDPntX, _SDPntY, _SDBai and the first dimension of _SDLay; the arrays are
    ''' sized from it once in the constructor, so changing it later does not resize them.
    ''' </summary>
    Friend _SDMax As Integer
    Friend _SDPntX() As Single
    Friend _SDPntY() As Single
    Friend _SDBai() As Single
    Friend _SDcnt As Integer
    Friend _SDLay(,) As Integer
    Friend _MX1 As Double '最終移動測定座標
    Friend _MY1 As Double
    Friend _MX2 As Double '最終移動測定座標
    Friend _MY2 As Double
    Friend _BAI As Single
    Friend _Debug_Calc As Boolean
    Friend _SigValid As Boolean
    Friend _BetaAlg As Short
    Friend _innermod As Boolean        'INNERのパッドから配線
    Friend _PDCode As Integer
    Friend _PD_X As Single
    Friend _PD_Y As Single
    Friend _HDCode As Integer
    Friend _FontSet() As Common.FONTNAME_MODULE.FONTNAME
    Friend _ConCn As Short
    Friend _vialock As Boolean
    Friend _GuideL As Integer
    Friend _IDFUnitsDef As String
    Friend _IDFScale As Integer
    Friend _IDFBheight As Double
    Friend _BetaValid As Boolean
    Public Property VT() As Short
        Get
            Return Me._Vt
        End Get
        Set(ByVal value As Short)
            Me._Vt = value
        End Set
    End Property

#End Region

#Region "パブリックメソッド"

#Region "上６桁のプロトパタイプ宣言"
    ''' <summary>
    '''     機能：DRCモード設定（DRCモード：有り,無し）
    '''     値：md：設定値：DRCモード
    ''' </summary>
    Public Sub SetDrc(ByVal md As Boolean)
        ' Both fields are written together, so this setter never lets the DRC mode and its copy in
        ' _prdrcmod differ.
        Me._drcmod = md
        Me._prdrcmod = Me._drcmod
    End Sub

    ''' <summary>
    ''' Returns the flag as Short, 1 for on and 0 for off, the same convention the other Boolean
    ''' getters here follow.
    ''' </summary>
    Public Function GetDrc() As Short
        If Me._drcmod Then
            Return CShort(1)
        Else
            Return CShort(0)
        End If
    End Function

    ''' <summary>
    '''     機能：DRCモード設定（リアルタイムDRCエラーメッセージ：有り,無し）
    '''     値：md：設定値：DRCモード
    ''' </summary>
    Public Sub SetRDrcErr(ByVal md As Boolean)
        Me._rdrcerr = md
    End Sub
    Public Function GetRDrcErr() As Short
        If Me._rdrcerr Then
            Return CShort(1)
        Else
            Return CShort(0)
        End If
    End Function

    ''' <summary>
    '''     機能：気功点選択（ＯＮ、ＯＦＦ）
    '''     値：md：設定値：気功点選択
    ''' </summary>
    Public Sub SetThru(ByVal md As Boolean)
        ' On models below 4 and on models 6, 8 and 12, through-point selection is forced on and md
        ' is ignored. For example, MODELNO 2 gives True even when md is False, while MODELNO 5
        ' stores md. Or does not short-circuit, so DataSet.Instance() is queried for all four
        ' comparisons.
        If DataSet.Instance().License.MODELNO < 4 Or DataSet.Instance().License.MODELNO = 6 Or DataSet.Instance().License.MODELNO = 8 Or DataSet.Instance().License.MODELNO = 12 Then
            Me._thrumod = True
        Else
            Me._thrumod = md
        End If
    End Sub

    Public Function GetThru() As Short
        If Me._thrumod Then
            Return CShort(1)
        Else
            Return CShort(0)
        End If
    End Function

    ''' <summary>
    '''     機能：ネガ、ポジ（0:ポジ,1:ネガ）
    '''     値：１：GERBER出力時パターンの反転
    '''         ２：単ファイルGERBER出力時ドロップファイルOUTのON/OFF
    '''     戻値：intに登録されているもの
    ''' </summary>
    Public Function GetNega() As Short
        ' Any nonzero stored value reads back as 1, so the 2 stored by SetNega comes out as 1.
        If Me._DRC_NEGA = 0 Then
            Return 0
        Else
            Return 1
        End If
    End Function
    ''' <summary>
    ''' Any nonzero md stores 2 rather than md itself; SetNega(5) stores 2, and GetNega then returns
    ''' 1. The second argument does not change the result.
    ''' </summary>
    Public Sub SetNega(ByVal md As Short, Optional ByRef mp As Short = 0)
        If md = 0 Then
            Me._DRC_NEGA = 0
        Else
            Me._DRC_NEGA = 2
        End If
    End Sub

    ''' <summary>
    '''     機能：パターン切断時にぷっしゃーを使うか否か
    '''     戻値：True,False
    ''' </summary>
    Public Function GetPusher() As Short
        If Me._pusher Then
            Return CShort(1)
        Else
            Return CShort(0)
        End If
    End Function
    ''' <summary>
    '''     機能：パターン切断時にぷっしゃーを使うか否か
    '''     値：ぷっしゃーの使用,未使用
    ''' </summary>
    Public Sub SetPusher(ByVal md As Boolean)
        Me._pusher = md
    End Sub

    ''' <summary>
    '''     機能：パターン結線時に自動結線を行うか否か
    '''     戻値：True,False
    ''' </summary>
    Public Function GetAutoCon() As Short

        If Me._autocon Then
            Return CShort(1)
        Else
            Return CShort(0)
        End If
    End Function
    ''' <summary>
    '''     機能：パターン結線時に自動結線を行うか否か
    '''     戻値：自動結線を行う,行わない
    ''' </summary>
    Public Sub SetAutoCon(ByVal md As Boolean)
        Me._autocon = md
    End Sub
    Public Function GetSamePT() As Short
        If Me._potential Then
            Return CShort(1)
        Else
            Return CShort(0)
        End If
    End Function
    Public Sub SetSamePT(ByVal md As Boolean)
        Me._potential = md
    End Sub

    ''' <summary>
    '''     機能：多層モード設定
    '''     値：md：設定値：多層モード
    ''' </summary>
    Public Function GetMultiMode() As Short
        If Me._multimod Then
            Return CShort(1)
        Else
            Return CShort(0)
        End If
    End Function
    Public Sub SetMultiMode(ByVal md As Boolean)
        Me._multimod = md
    End Sub
    Public Function GetHosei() As Short
        ' Returns _HOSEI unchanged; it is 3 after construction.
        GetHosei = Me._HOSEI
    End Function
    Public Sub SetHosei(ByVal md As Short)
        Me._HOSEI = md
    End Sub
    ''' <summary>
    '''     機能：INNERのパッドから配線ができるモード設定
    '''     値：md:設定値：配線モード
    ''' </summary>
    Public Function GetInnerMode() As Short
        If Me._innermod Then
            Return CShort(1)
        Else
            Return CShort(0)
        End If
    End Function
    Public Sub SetInnerMode(ByVal md As Boolean)
        Me._innermod = md
    End Sub


    ''' <summary>
    '''     機能：配線時でビアを動かすモード設定
    '''     値：md:設定値：配線でビアを動かすモード
    ''' </summary>
    Public Function GetViaLock() As Short
        If Me._vialock Then
            Return CShort(1)
        Else
            Return CShort(0)
        End If
    End Function
    Public Sub SetViaLock(ByVal md As Boolean)
        Me._vialock = md
    End Sub

#End Region

#End Region

#Region "プロパティ"

#Region "上６桁の[General]"
    Public Property GuideLine() As Integer
        Get
            Return Me._GuideL
        End Get
        Set(ByVal Value As Integer)
            Me._GuideL = Value
        End Set
    End Property
#End Region

#Region "上６桁の[Pattern]"

    Public Property IDFUnitsDef() As String
        Get
            Return Me._IDFUnitsDef
        End Get
        Set(ByVal Value As String)
            Me._IDFUnitsDef = Value
        End Set
    End Property
    Public Property IDFScale() As Integer
        Get
            Return Me._IDFScale
        End Get
        Set(ByVal Value As Integer)
            Me._IDFScale = Value
        End Set
    End Property
    Public Property IDFBheight() As Double
        Get
            Return Me._IDFBheight
        End Get
        Set(ByVal Value As Double)
            Me._IDFBheight = Value
        End Set
    End Property
    Public Property BetaValid() As Boolean
        Get
            Return Me._BetaValid
        End Get
        Set(ByVal Value As Boolean)
            Me._BetaValid = Value
        End Set
    End Property
#End Region

#End Region

#Region "コンストラクタ、デストラクタ"
    ''' <summary>
    ''' デフォルトコンストラクタ
    ''' </summary>
    Protected Sub New()
        MyBase.New()
        Me._Vt = 0
        ' ReDim takes an upper bound, so each of these arrays starts with a single element at
        ' index 0.
        ReDim Me._NET_PREC(0)
        ReDim Me._NET_AREC(0)
        ReDim Me._NET_SIG2(0)
        ReDim Me._NET_REFS(0)

        ' Upper bounds 11 and 10 give 12 and 11 elements. The size tables below fill indexes 0 to
        ' 10, and _MOJI_SZ fills indexes 0 to 11.
        ReDim Me._layErrINH(11)
        ReDim Me._flgChkINH(11)
        ReDim Me._clrChkINH(11)
        ReDim Me._CocSize(10)
        ReDim Me._RefSize(10)
        ReDim Me._PinSize(10)
        ReDim Me._ZUKEI_TYP(10)
        ReDim Me._MrkSize(10)
        ReDim Me._MOJI_SZ(11)
        ReDim Me._Pat_Win(10)
        ReDim Me._Pat_WinT(10)
        ReDim Me._Pat_WinL(10)
        ReDim Me._chrang(3)
        ' _SDMax must be set before the ReDims that use it. With 50, the point arrays get 51
        ' entries and _SDLay is 51 by 257.
        Me._SDMax = 50
        ReDim Me._SDPntX(Me._SDMax)
        ReDim Me._SDPntY(Me._SDMax)
        ReDim Me._SDBai(Me._SDMax)
        ReDim Me._SDLay(Me._SDMax, 256)
        ReDim Me._FontSet(0)

        Const SET_POSI As Integer = 1
        ' Section keywords for the two parts of this file, matching the [General] and [Pattern]
        ' property groups.
        ReDim Me._ptnkwd(1)
        Me._ptnkwd(0) = "[General]"
        Me._ptnkwd(1) = "[Pattern]"

        Me._stack_cd = 1
        Me._D_code = 10

        ' DRC and its realtime error messages start off only when the license model number is
        ' below 1; every other model starts with them on. DataSet.Instance().License must
        ' therefore be available when the object is built.
        If DataSet.Instance().License.MODELNO < 1 Then
            Me._drcmod = False              'DRCモード
            Me._prdrcmod = False            'DRCモード
            Me._rdrcerr = False
        Else
            Me._drcmod = True               'DRCモード
            Me._prdrcmod = True             'DRCモード
            Me._rdrcerr = True
        End If

        Me._thrumod = True
        ' Goes through SetNega, so _DRC_NEGA becomes 0, the positive setting.
        Me.SetNega(0, SET_POSI)
        Me._pusher = False
        Me._autocon = True
        Me._potential = True
        'ラインカット
        Me._multimod = False                'マルチモード
        Me._HOSEI = 3
        'ＮＥＴのとき 

        Me._NET_SIG = ""
        'ＮＥＴのとき 
        Me._NET_DSP = 0
        'ＮＥＴのとき 
        Me._NET_VGDSP = 0
        'ＮＥＴのとき 
        Me._NET_NCDSP = 0
        'ＮＥＴのとき 
        Me._NET_PSDSP = 0
        'ＮＥＴのとき 
        Me._NET_VG_SW = 1
        Me._NET_MIN_SW = 1
        Me._NET_BLINK_SW = 0
        Me._NET_VG_SW2 = 0
        Me._DisGNo = 1
        Me._GRID_SELECT = 1
        Me._GRID_D_SW = 0
        Me._GX = 0.0F
        Me._GY = 0.0F
        Me._KGENTEN_SW = 0
        Me._KYUSYU_SW = 1
        Me._haba_sw = 1
        Me._SelLNo = 0
        Me._TopLNo = 1
        Me._curtype = 1
        Me._LandDRC = 0
        Me._HatSW = True
        Me._NegaSW = False
        Me._drcLayout = True
        Me._hgtLayout = True
        Me._DSigCol = 0
        '原点位置チェック用
        Me._REF_TYPE = 0
        Me._REF_SIZE = 0
        Me._RefSize(0) = 0.1
        Me._RefSize(1) = 0.2
        Me._RefSize(2) = 0.3
        Me._RefSize(3) = 0.5
        Me._RefSize(4) = 0.8
        Me._RefSize(5) = 1.0
        Me._RefSize(6) = 1.2
        Me._RefSize(7) = 1.5
        Me._RefSize(8) = 2.0
        Me._RefSize(9) = 2.8
        Me._RefSize(10) = 4.0
        Me._RefSZNo = 5
        ' Selects entry 5 of the table just filled, so _REF_SIZE starts at 1.0; the table must be
        ' filled before this lookup.
        Me._REF_SIZE = Me._RefSize(Me._RefSZNo)
        '補助点設定用
        Me._CocSize(0) = 0.1
        Me._CocSize(1) = 0.2
        Me._CocSize(2) = 0.3
        Me._CocSize(3) = 0.5
        Me._CocSize(4) = 0.8
        Me._CocSize(5) = 1.0
        Me._CocSize(6) = 1.2
        Me._CocSize(7) = 1.5
        Me._CocSize(8) = 2.0
        Me._CocSize(9) = 2.8
        Me._CocSize(10) = 4.0
        Me._CocSZNo = 5
        ' Entry 5 gives _COC_SIZE a starting value of 1.0.
        Me._COC_SIZE = Me._CocSize(Me._CocSZNo)
        ' Replaces the 0 assigned above, so _REF_TYPE starts at 3.
        Me._REF_TYPE = 3
        Me._PinSize(0) = 6
        Me._PinSize(1) = 8
        Me._PinSize(2) = 10
        Me._PinSize(3) = 12
        Me._PinSize(4) = 13
        Me._PinSize(5) = 14
        Me._PinSize(6) = 15
        Me._PinSize(7) = 16
        Me._PinSize(8) = 18
        Me._PinSize(9) = 21
        Me._PinSize(10) = 25
        Me._PinSZNo = 5
        ' Entry 5 gives _DPinSiz a starting value of 14.
        Me._DPinSiz = Me._PinSize(Me._PinSZNo)
        Me._DPinFlg = 1
        Me._DLndCol = 0
        Me._DLinEdg = 0
        Me._CutNo = 20
        Me._DHolDis = 0
        Me._MirrorCenter = 0
        ' _GRID_D_SW was set to 0 earlier in this constructor, so the Else branch runs here and
        ' _bclr starts at 2.54. With the switch at 1 and, say, GX 1 and GY 0.5, _bclr would be
        ' 1.0, twice GY.
        If Me._GRID_D_SW = 1 And Me._GX * Me._GY > 0 Then
            Me._bclr = Me._GY * 2
        Else
            Me._bclr = 2.54F
        End If
        Me._BundleVia = 0
        Me._BundleCtr = 1
        Me._rPitch = 2.54F
        Me._KSN_CON_FLG = 0      '結線形態設定用
        Me._ConstructPT = False
        Me._MrkSize(0) = 0.05
        Me._MrkSize(1) = 0.075
        Me._MrkSize(2) = 0.1
        Me._MrkSize(3) = 0.125
        Me._MrkSize(4) = 0.15
        Me._MrkSize(5) = 0.175
        Me._MrkSize(6) = 0.2
        Me._MrkSize(7) = 0.225
        Me._MrkSize(8) = 0.25
        Me._MrkSize(9) = 0.275
        Me._MrkSize(10) = 0.3
        Me._MrkSZNo = 8
        ' Entry 8 gives _vgmrksz a starting value of 0.25.
        Me._vgmrksz = Me._MrkSize(Me._MrkSZNo)
        '文字属性設定用
        Me._MOJI_SZ(0) = 0
        Me._MOJI_SZ(1) = 0.7
        Me._MOJI_SZ(2) = 1.5
        Me._MOJI_SZ(3) = 1.05
        Me._MOJI_SZ(4) = 0.3
        Me._MOJI_SZ(5) = 0
        Me._MOJI_SZ(6) = 30
        Me._MOJI_SZ(7) = 0
        Me._MOJI_SZ(8) = 0
        Me._MOJI_SZ(9) = 40
        Me._MOJI_SZ(10) = 1.5
        Me._MOJI_SZ(11) = 1.5
        Dim i As Integer
        ' Every window flag starts at 0 and every _Pat_WinT at 999999; entries 1 and 2 are then
        ' turned on. _Pat_WinL keeps the zeros from ReDim.
        For i = 0 To 10
            Me._Pat_Win(i) = 0
            Me._Pat_WinT(i) = 999999
        Next
        Me._Pat_Win(1) = 1
        Me._Pat_Win(2) = 1
        Me._Pat_Win(4) = 0
        Me._psbflg = 1
        Me._innermod = True        'パッドから配線
        Me._vialock = False
        Me._chrang(0) = 0
        Me._chrang(1) = 90
        Me._chrang(2) = 0
        Me._chrang(3) = 90
        Me._AngLmt = 1
        Me._BAI = 1.0F
        Me._PDCode = -1
        Me._PD_X = 0.0F
        Me._PD_Y = 0.0F
        Me._HDCode = -1
        Me._SDcnt = 0
        Dim SD As Integer
        ' Runs to _SDMax inclusive, matching the upper bound used in the ReDims.
        For SD = 0 To Me._SDMax
            Me._SDPntX(SD) = 0.0F
            Me._SDPntY(SD) = 0.0F
            Me._SDBai(SD) = 0.0F
        Next SD
        ReDim Me._FontSet(0)
        Me._FontSet(0).OP = 0
        Me._GuideL = 0
        Me._IDFUnitsDef = "MM"        'IDF単位定義文
        Me._IDFScale = 2       'IDFスケール定義文
        Me._IDFBheight = 1.6
        Me._TP_LenFlg = 0       'テストポイントの大きさをレイヤに定義する
        Me._BetaValid = True

    End Sub

    ''' <summary>
    ''' Runs the default constructor first so every field has its default, then links the object to
    ''' the parent and takes the parent's name with the extension changed to VAL.
    ''' </summary>
    Sub New(ByRef myParent As BaseFile)
        Me.New()
        Me._parent = myParent
        Me.Name = Common.FileUtility.ChangeExtention(myParent.Name, "VAL")
    End Sub

    Public Overrides Function Clone() As Object
        Return New ParameterValFile(Me)
    End Function
#End Region

    Public Overrides Function CreateBuilder() As FileBuilder
        ' Returns a new builder on each call; the default Load and Save in PrimitiveFile call
        ' CreateBuilder every time.
        Return New ParameterValFileBuilder
    End Function
End Class
End Namespace
