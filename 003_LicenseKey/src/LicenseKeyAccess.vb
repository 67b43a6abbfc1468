Imports Common
Imports Common.PathUtility
Imports Common.StringUtility
Imports Common.FileUtility
Imports Common.CaseUtility
Imports Common.Declare_Nclstd
Imports Common.Declare_System
Imports Common.Structures_MODULE
Imports MySql.Data.MySqlClient
Imports System.Net.NetworkInformation
Partial Public Class LicenseKeyAccess
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Holds the license state the rest of the program reads (model number and detail, four 16-bit
    ''' option words, board type, key number) and fills it in one of two ways. Key_Valid applies a
    ''' fixed preset for lineups that carry their own license. Otherwise a child license process is
    ''' started with redirected standard input and output. Each query writes a command number, sets
    ''' WatchDog to the reply kind expected and FLCmdNo to that number, then spins in WaitWatchDog
    ''' while wskFL_DataArrival parses the matching reply line into the shared fields and clears
    ''' WatchDog. FloatingLicense_Start runs the first query, loads a version list and calls
    ''' Check_Ver, which may revoke the license or run database checks keyed by KeyString. The
    ''' option queries test single bits across the option words, numbered 1 to 64.
    ''' </summary>
    Public Property LineUp As PelranoLineUp = PelranoLineUp.NoLicense           'CADLUSラインナップ
    ''' <summary>
    ''' Maps the lineup to a condition fragment with a leading space, e.g. Education gives "
    ''' Education = -1"; any lineup not listed, including NoLicense, gives an empty string.
    ''' </summary>
    Public ReadOnly Property LineUpParam As String
        Get
            Select Case LineUp
                Case PelranoLineUp.Education : Return " Education = -1"
                Case PelranoLineUp.InFlow : Return " InFlow = -1"
                Case PelranoLineUp.InFlow2 : Return " InFlow2 = -1"
                Case PelranoLineUp.InFlow3 : Return " InFlow3 = -1"
                Case PelranoLineUp.License : Return " License = -1"
                Case PelranoLineUp.NewPara : Return " NewPara = -1"
                Case Else : Return ""
            End Select
        End Get
    End Property
    Public Property LineUpDetail As PelranoLineUpDetail = PelranoLineUpDetail.NoLicense    'ラインナップ詳細
    Public Property LineUpDetail2 As PelranoLineUpDetail2 = PelranoLineUpDetail2.NoLicense    'ラインナップ詳細2
    ''' <summary>
    ''' Key_Valid resets this to 0 on every call, then sets 1 for the Experience detail (so IsPCB
    ''' holds) or 2 for the InFlow3 experience case.
    ''' </summary>
    Public Property fExperience As Short              '体験版フラグ (0:製品版, 1:PCB, 2:PCB Sim)
    ''' <summary>
    ''' True only for model 6, which both the Education and License presets in Key_Valid set.
    ''' </summary>
    Public ReadOnly Property IsSchool As Boolean
        Get
            If MODELNO = 6 Then Return True
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Model 8 with detail 1 is what Key_Valid sets for the InFlow Cloud case when its MAC check
    ''' passes.
    ''' </summary>
    Public ReadOnly Property IsX2 As Boolean
        Get
            If MODELNO = 8 AndAlso MODELDL = 1 Then Return True
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Model 8 with detail 2 regardless of fExperience, so IsPCB and IsX both imply IsFree, and
    ''' CheckOption then uses the raw option bit.
    ''' </summary>
    Public ReadOnly Property IsFree As Boolean
        Get
            Return (MODELNO = 8 AndAlso MODELDL = 2)
        End Get
    End Property
    ''' <summary>
    ''' Needs BOARD_TYPE 1 and MODELNO -1, which is the constructor's value before any key data or
    ''' preset has been applied.
    ''' </summary>
    Public ReadOnly Property IsFreeViewer As Boolean
        Get
            Return (IsViewer() AndAlso MODELNO = -1)
        End Get
    End Property
    Public ReadOnly Property IsPCB As Boolean
        Get
            ' Same model and detail as IsFree, narrowed to fExperience 1, which only the
            ' Experience block at the end of Key_Valid sets.
            Return (MODELNO = 8 AndAlso MODELDL = 2 AndAlso fExperience = 1)
        End Get
    End Property
    Public ReadOnly Property IsDC As Boolean
        Get
            Return (MODELNO = 21 OrElse MODELNO = 22)
        End Get
    End Property
    Public ReadOnly Property IsOreCad As Boolean
        Get
            Return (MODELNO = 31 OrElse MODELNO = 32)
        End Get
    End Property
    Public ReadOnly Property IsX As Boolean
        Get
            ' Excludes both experience variants (fExperience must be 0) and the Z detail, so the
            ' InFlow2 InFlowZ preset is free but not X.
            Return (MODELNO = 8 AndAlso MODELDL = 2 AndAlso fExperience = 0 AndAlso LineUpDetail <> PelranoLineUpDetail.InFlowZ)
        End Get
    End Property
    Public ReadOnly Property IsPX As Boolean
        Get
            ' Detail 0 on model 8 is also the IsFactory case; the PZ lineup is excluded here even
            ' though it has the same model and detail.
            Return (MODELNO = 8 AndAlso MODELDL = 0 AndAlso LineUp <> PelranoLineUp.InFlowPZ)
        End Get
    End Property
    Public ReadOnly Property IsFactory As Boolean
        Get
            ' Model 8 detail 0 (the PX case, with or without PZ) and model 33 both count as
            ' factory.
            If MODELNO = 8 AndAlso MODELDL = 0 Then Return True
            If MODELNO = 33 Then Return True
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Nonzero means a key or preset was accepted; GetModel and ChargeCheck both treat 0 as "no
    ''' license".
    ''' </summary>
    Public Property PROTECT_K_SW As Short        'プロテクトキーからのモデルデータ (カードID)
    Public Property REGNO As Short            'プロテクトキーから読み出したキー番号
    Public Property MODELNO As Short              'プロテクトキーから読み出したモデルNo
    ''' <summary>
    ''' Indexed with a +1 offset so that MODELNO -1 maps to element 0; slots 0 to 34 are filled in
    ''' the constructor except 22 and 23, which keep their defaults.
    ''' </summary>
    Private _MLimitLay(99) As Integer
    Public Function LimitLay() As Integer
        ' Example: MODELNO 8 reads slot 9, which Key_Valid rewrites to 8 or 10 for the X lineups;
        ' -1 marks models without a layer limit and 0 the schematic-only model.
        Return _MLimitLay(MODELNO + 1)                           'プログラムがサポートする層数
    End Function
    Private _MODEL(99) As String
    Public Function MODEL(ByVal index As Integer) As String
        ' Slots 22 and 23 (model numbers 21 and 22) hold Nothing, which Check_Ver's = ""
        ' comparison treats as an empty name.
        Return _MODEL(index + 1)                                 'モデルフルネーム
    End Function
    Public Function GetModel() As String
        ' With PROTECT_K_SW 0 the index is -1, so the name always comes from slot 0 whatever
        ' MODELNO holds.
        Return MODEL(IIf(PROTECT_K_SW = 0, -1, MODELNO))
    End Function
    Private _KEYMODEL(99) As String
    Public Function KEYMODEL(ByVal index As Integer) As String
        ' Two-letter key code for the model, using the same +1 offset as MODEL.
        Return _KEYMODEL(index + 1)
    End Function
    Public Property MODELDL As Short                 'プロテクトキーから読み出したモデル
    Public Property TIM_CNT As Short                 'タイマーカウント数
    Public Property BOARD_TYPE As Short              'プロテクトキーから読み出した基盤No
    ''' <summary>
    ''' Set to the expected reply kind just before each command is written; any nonzero value keeps
    ''' WaitWatchDog looping until the output handler clears it.
    ''' </summary>
    Public Property WatchDog As Short                '監視処理状態(0:処理外 1:Main実行中,2:FloatingLicense起動確認,
    '3:該当キー番号取得,4:指定キー番号処理,5:該当キー番号の解放処理, 6:フローティングキー登録)
    Public Property FLCmdNo As String = ""            'FloatingLicense処理番号   
    Public Property VerError As Short                '0(正常) , 1(バージョンエラー)
    ''' <summary>
    ''' Thirteen entries, 0 to 12: reply kind 8 fills all of them, reply kind 7 only entry 0;
    ''' ChargeCost hands back this array itself.
    ''' </summary>
    Private _RETCT(12) As Integer
    Public Property RETCT(ByVal index As Integer) As Integer
        Get
            Return _RETCT(index)
        End Get
        Set(value As Integer)
            _RETCT(index) = value
        End Set
    End Property
    Public Property LICENCE_NO As Short             'プロテクトキーから読み出した保守切れまで何日あるか
    ''' <summary>
    ''' Completion flag from the last release reply, returned by ReleaseLicense.
    ''' </summary>
    Private RETCD As Boolean
    ''' <summary>
    ''' Created only by FloatingLicense_Exec, so for preset lineups it stays Nothing; the methods
    ''' that use it either return early via Key_Valid or rely on On Error.
    ''' </summary>
    Private FLProc As Process          '子プロセス
    ''' <summary>
    ''' The child's standard input; every command is one line written here.
    ''' </summary>
    Private FLWriter As IO.StreamWriter     '監視用変数
    ''' <summary>
    ''' After FloatingLicense_Start, element 0 is the count and elements 1 to count are the version
    ''' list; Check_Ver reads element 1 as the lower bound.
    ''' </summary>
    Private VerInfo(0) As Short
    Private SubLicense As Boolean
    Private MainLicense As Boolean
    ''' <summary>
    ''' The four words hold option bits 1-16, 17-32, 33-48 and 49-64 in that order, as KeyOption and
    ''' KEY_INQ_OP_SOFT decode them.
    ''' </summary>
    Public Property OP_SFT_SW As Short           'プロテクトキー読み込み情報保存16bit
    Public Property OP_SFT_SW2 As Short          'プロテクトキー読み込み情報保存32bit
    Public Property OP_SFT_SW3 As Short          'プロテクトキー読み込み情報保存48bit
    Public Property OP_SFT_SW4 As Short          'プロテクトキー読み込み情報保存64bit
    ''' <summary>
    ''' Generic reply value; for key queries nonzero means a key was found, and
    ''' FloatingLicense_Start and Check_Ver copy it into PROTECT_K_SW.
    ''' </summary>
    Private RETNO As Short
    ''' <summary>
    ''' Only mscsb_Setting fills this; every database helper builds its connection from it as it
    ''' stands.
    ''' </summary>
    Private _mscsb As New MySqlConnectionStringBuilder

    ''' <summary>
    ''' Whole PZ_key row for the current key, filled by GetMyRecord.
    ''' </summary>
    Private _NetKey As Object()

    ''' <summary>
    ''' Builds the model tables so that slot i+1 describes model number i; Key_Valid and
    ''' FloatingLicense_Start later overwrite slots 7, 9 and 13.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'この呼び出しは、Windows フォームデザイナで必要です。
        InitializeComponent()
        ' Stays -1 until a preset or key reply sets it, which makes GetModel-style lookups hit
        ' slot 0.
        MODELNO = -1
        _MODEL(0) = "PELRANO PCB"
        _KEYMODEL(0) = ""
        _MLimitLay(0) = 8
        _MODEL(1) = "PELRANO AW"
        _KEYMODEL(1) = "AW"
        _MLimitLay(1) = 2
        _MODEL(2) = "PELRANO L2"
        _KEYMODEL(2) = "L2"
        _MLimitLay(2) = 2
        _MODEL(3) = "PELRANO L4"
        _KEYMODEL(3) = "L4"
        _MLimitLay(3) = 4
        _MODEL(4) = "PELRANO One LT"
        _KEYMODEL(4) = "LT"
        _MLimitLay(4) = 8
        _MODEL(5) = "PELRANO One ST"
        _KEYMODEL(5) = "ST"
        _MLimitLay(5) = 64
        _MODEL(6) = "PELRANO One EX"
        _KEYMODEL(6) = "EX"
        _MLimitLay(6) = 64
        _MODEL(7) = "PELRANO One SCHOOL"
        _KEYMODEL(7) = "ED"
        _MLimitLay(7) = 8
        _MODEL(8) = "PELRANO W"
        _KEYMODEL(8) = "CH"
        _MLimitLay(8) = 64
        _MODEL(9) = "PELRANO PX"
        _KEYMODEL(9) = "PX"
        _MLimitLay(9) = 8
        _MODEL(10) = "PELRANO VW"
        _KEYMODEL(10) = "VW"
        _MLimitLay(10) = -1
        _MODEL(11) = "PELRANO DS"
        _KEYMODEL(11) = "DS"
        _MLimitLay(11) = -1
        _MODEL(12) = "PELRANO DB"
        _KEYMODEL(12) = "DB"
        _MLimitLay(12) = -1
        ' The display name for this model gets a localized suffix from the resource table;
        ' FloatingLicense_Start drops it again when MODELDL is nonzero.
        _MODEL(13) = "PELRANO MITS " & UpgradeUtility.ResourcesGetString(7636)
        _KEYMODEL(13) = "MT"
        _MLimitLay(13) = 4
        _MODEL(14) = "PELRANO LAYOUT"
        _KEYMODEL(14) = "LY"
        _MLimitLay(14) = 64
        _MODEL(15) = "PELRANO PARTS"
        _KEYMODEL(15) = "PR"
        _MLimitLay(15) = 64
        _MODEL(16) = "PELRANO PAL"
        _KEYMODEL(16) = "PL"
        _MLimitLay(16) = 64
        _MODEL(17) = "PELRANO PAL Review"
        _KEYMODEL(17) = "PV"
        _MLimitLay(17) = -1
        _MODEL(18) = "PELRANO One 2010 Pro"
        _KEYMODEL(18) = "PO"
        _MLimitLay(18) = 64
        _MODEL(19) = "PELRANO One 2010 Lite"
        _KEYMODEL(19) = "LI"
        _MLimitLay(19) = 8
        _MODEL(20) = "PELRANO One 2010 4L"
        _KEYMODEL(20) = "4L"
        _MLimitLay(20) = 4
        _MODEL(21) = "PELRANO One 2010 2L"
        _KEYMODEL(21) = "2L"
        _MLimitLay(21) = 2
        _MODEL(24) = "PELRANO GBR"
        _KEYMODEL(24) = "GB"
        _MLimitLay(24) = 64
        _MODEL(25) = "PELRANO One 2L"
        _KEYMODEL(25) = "TL"
        _MLimitLay(25) = 2
        _MODEL(26) = "PELRANO One 6L"
        _KEYMODEL(26) = "6L"
        _MLimitLay(26) = 6
        _MODEL(27) = "PELRANO One Lite"
        _KEYMODEL(27) = "LE"
        _MLimitLay(27) = 12
        _MODEL(28) = "PELRANO One Std"
        _KEYMODEL(28) = "SD"
        _MLimitLay(28) = 20
        _MODEL(29) = "PELRANO One Pro"
        _KEYMODEL(29) = "PF"
        _MLimitLay(29) = 64
        _MODEL(30) = "PELRANO sw"
        _KEYMODEL(30) = "SW"
        _MLimitLay(30) = 8
        _MODEL(31) = "PELRANO Schematic"
        _KEYMODEL(31) = "CS"
        ' The schematic-only model gets a layer limit of 0.
        _MLimitLay(31) = 0
        _MODEL(32) = "俺のCAD"
        _KEYMODEL(32) = "M2"
        _MLimitLay(32) = 2
        ' Slots 32 and 33 share a display name and differ only in key code and layer limit.
        _MODEL(33) = "俺のCAD"
        _KEYMODEL(33) = "M4"
        _MLimitLay(33) = 4
        _MODEL(34) = "PELRANO PZ"
        _KEYMODEL(34) = "PZ"
        _MLimitLay(34) = 8
    End Sub

    ''' <summary>
    ''' Runs on the process output thread for each line the child writes; each SeparateChr(s) call
    ''' yields the next field, so fields must be read in the order the child sends them.
    ''' </summary>
    Private Sub wskFL_DataArrival(ByVal eventSender As System.Object, ByVal eventArgs As System.Diagnostics.DataReceivedEventArgs)
        Dim s As String, ss As String    '受信データ 
        Dim FQueryName As String = ""
        s = LTrim(eventArgs.Data)
        ss = SeparateChr(s)
        Select Case WatchDog
            '1:FloatingLicense起動
            Case 1
                WatchDog = 0
                '2:FloatingLicense起動確認用処理(0001,1)
            Case 2, 3
                ' Replies to commands 1 and 2 share this layout: RETNO, REGNO, MODELNO, MODELDL,
                ' option words 1-2, main and sub flags, TIM_CNT, BOARD_TYPE, LICENCE_NO, option
                ' words 3-4.
                If ss = FLCmdNo Then
                    '２つ目に処理番号が続く(0002,1 または 0003,1)
                    RETNO = Val(SeparateChr(s))
                    '該当する番号
                    REGNO = Val(SeparateChr(s))
                    'モデルNo
                    MODELNO = Val(SeparateChr(s))
                    'モデル詳細
                    MODELDL = Val(SeparateChr(s))
                    'オプションの権限
                    OP_SFT_SW = Val(SeparateChr(s))
                    OP_SFT_SW2 = Val(SeparateChr(s))
                    'メインライセンス有り
                    FQueryName = LCase(SeparateChr(s))
                    ' Boolean fields are compared after lowercasing, so only the text "true" in
                    ' any case gives True; anything else, including an empty field, gives False.
                    If FQueryName = "true" Then
                        MainLicense = True
                    Else
                        MainLicense = False
                    End If
                    'サブライセンス有り
                    FQueryName = LCase(SeparateChr(s))
                    If FQueryName = "true" Then
                        SubLicense = True
                    Else
                        SubLicense = False
                    End If
                    'タイマーカウント
                    TIM_CNT = Val(SeparateChr(s))
                    '基板
                    BOARD_TYPE = Val(SeparateChr(s))
                    ' Model 33 always gets board type 3, overriding the value just read.
                    If MODELNO = 33 Then BOARD_TYPE = 3
                    '保守契約有無
                    LICENCE_NO = Val(SeparateChr(s))
                    OP_SFT_SW3 = Val(SeparateChr(s))
                    OP_SFT_SW4 = Val(SeparateChr(s))
                    WatchDog = 0
                End If
                '4:該当キー番号処理(0004,1)
            Case 4
                If ss = FLCmdNo Then
                    RETNO = Val(SeparateChr(s))
                    WatchDog = 0
                End If
                '5:該当キーの解放処理(0005,1 または 0005,0)
            Case 5
                ' The release reply carries the completion flag first, then fresh main and sub
                ' license flags.
                If ss = FLCmdNo Then
                    'Windowsが終了処理中にFloatingLicensが存在しない時フリーズするのを防ぐため
                    '解放処理が完了したか記憶する
                    FQueryName = LCase(SeparateChr(s))
                    If FQueryName = "true" Then
                        RETCD = True
                    Else
                        RETCD = False
                    End If
                    'メインライセンス有り
                    FQueryName = LCase(SeparateChr(s))
                    If FQueryName = "true" Then
                        MainLicense = True
                    Else
                        MainLicense = False
                    End If
                    'サブライセンス有り
                    FQueryName = LCase(SeparateChr(s))
                    If FQueryName = "true" Then
                        SubLicense = True
                    Else
                        SubLicense = False
                    End If
                    WatchDog = 0
                End If
                '6:フローティングキー登録(0006,1 or 0006,0)
            Case 6
                If ss = FLCmdNo Then
                    RETNO = Val(SeparateChr(s))
                    WatchDog = 0
                End If
                '7:該当キーへの課金
            Case 7
                If ss = FLCmdNo Then
                    ' Reply to a single charge (command 6) returns one amount, stored in entry 0.
                    RETCT(0) = Val(SeparateChr(s))
                    WatchDog = 0
                End If
            Case 8
                If ss = FLCmdNo Then
                    ' Reply to command 7 returns all thirteen amounts in order.
                    For i = 0 To 12
                        RETCT(i) = Val(SeparateChr(s))
                    Next i
                    WatchDog = 0
                End If
            Case 9
                '9:タイマーカウントのセット
                If ss = FLCmdNo Then
                    RETNO = Val(SeparateChr(s))
                    WatchDog = 0
                End If
        End Select
        WatchDog = 0
        Return
    End Sub

    ''' <summary>
    ''' Returns True when the lineup carries its own license, after filling every key field from
    ''' constants; False means the child process must be used. Because many methods call it as a
    ''' guard, each call reapplies the preset, overwriting any later changes to TIM_CNT, MODELNO or
    ''' the option words.
    ''' </summary>
    Private Function Key_Valid() As Boolean
        Dim MacAddress As Byte() = New Byte(5) {}

        Me.fExperience = 0

        Key_Valid = False

        Select Case LineUp
            ' If the license file check fails, the message is shown and the function returns True
            ' with VerError 2, leaving the other key fields as they were.
            Case PelranoLineUp.Pro
                'Proの場合は、MACアドレスで、プロテクトをかける
                Key_Valid = True
                Dim mac_protect As New MAC_Protect
                If Not mac_protect.Check Then MsgBox(UpgradeUtility.ResourcesGetString(9519), , "PELRANO One Pro") : VerError = 2 : Exit Function
                RETNO = 1
                REGNO = 202
                OP_SFT_SW = &H2441        'EX Option 全開放
                OP_SFT_SW2 = &H3000
                OP_SFT_SW3 = &H0         '追加 4/14
                MODELNO = 28
                MODELDL = &H0
                TIM_CNT = 16000
                BOARD_TYPE = &H0
                LICENCE_NO = &H0
                MainLicense = False
                SubLicense = False
                VerError = &H0

                Key_Valid = True

            ' Opens all options of model 5 without any key.
            Case PelranoLineUp.UnnecessaryKey
                '権限無しのキーにより起動可能
                RETNO = 1
                REGNO = 202
                OP_SFT_SW = &H1FFF
                OP_SFT_SW2 = &HEFF
                OP_SFT_SW3 = &H3
                OP_SFT_SW4 = &H0           'オプション解放追加
                MODELNO = 5
                MODELDL = &H0
                TIM_CNT = 16000
                BOARD_TYPE = &H0
                LICENCE_NO = &H0
                MainLicense = False
                SubLicense = False
                VerError = &H0

                Key_Valid = True

            ' Education and License both map to model 6 and rewrite slot 7, the name GetModel
            ' returns for that model.
            Case PelranoLineUp.Education
                RETNO = 1
                REGNO = 202
                OP_SFT_SW = &H400         '64 LAY
                OP_SFT_SW2 = &H2000        'EX Option 全開放
                OP_SFT_SW3 = &H0         '追加 4/14
                OP_SFT_SW4 = &H0           'オプション解放追加

                MODELNO = 6
                MODELDL = &H1
                TIM_CNT = 16000
                BOARD_TYPE = &H2
                LICENCE_NO = &H32
                MainLicense = False
                SubLicense = False
                VerError = &H0

                _MODEL(7) = "PELRANO SCHOOL"

                Key_Valid = True

            Case PelranoLineUp.License
                RETNO = 1
                REGNO = 202
                OP_SFT_SW = &H400         '64 LAY
                OP_SFT_SW2 = &H0          '基本機能だォス
                OP_SFT_SW3 = &H0         '追加 4/14
                OP_SFT_SW4 = &H0           'オプション解放追加

                MODELNO = 6
                MODELDL = &H2
                TIM_CNT = 16000
                BOARD_TYPE = &H2
                LICENCE_NO = &H32
                MainLicense = False
                SubLicense = False
                VerError = &H0

                _MODEL(7) = UpgradeUtility.ResourcesGetString(7168)

                Key_Valid = True

            Case PelranoLineUp.InFlow
                RETNO = 1
                REGNO = 202
                OP_SFT_SW = &H0         '64 LAY
                OP_SFT_SW2 = &H2000        'EX Option 全開放
                OP_SFT_SW3 = &H0         '追加 4/14
                OP_SFT_SW4 = &H0           'オプション解放追加
                MODELNO = 8
                TIM_CNT = 16000
                LICENCE_NO = &H3C

                MainLicense = False
                SubLicense = False
                VerError = &H0

                ' Cloud needs a MAC address and a true COM_CHKREG_C(6, …) result on its first
                ' byte; otherwise it falls back to the plain X settings with an 8-layer limit.
                If LineUpDetail = PelranoLineUpDetail.Cloud Then
                    If GetMacAddress(MacAddress) AndAlso COM_CHKREG_C(6, MacAddress(0)) Then
                        MODELDL = &H1
                        BOARD_TYPE = &H5
                        _MODEL(9) = "PELRANO X Cloud"
                        _MLimitLay(9) = 10
                    Else
                        MODELDL = &H2
                        BOARD_TYPE = &H3
                        _MODEL(9) = "PELRANO X"
                        _MLimitLay(9) = 8
                    End If
                Else
                    MODELDL = &H2
                    BOARD_TYPE = &H3
                    _MODEL(9) = "PELRANO X"
                    _MLimitLay(9) = 8
                End If

                Key_Valid = True

            Case PelranoLineUp.InFlow2
                ' The Experience detail is skipped here so the common Experience block below
                ' supplies all settings.
                If LineUpDetail <> PelranoLineUpDetail.Experience Then
                    RETNO = 1
                    REGNO = 202
                    OP_SFT_SW = &H0         '64 LAY
                    OP_SFT_SW2 = &H2000        'EX Option 全開放
                    OP_SFT_SW3 = &H0         '追加 4/14
                    OP_SFT_SW4 = &H0           'オプション解放追加
                    MODELNO = 8
                    MODELDL = &H2
                    TIM_CNT = 16000
                    BOARD_TYPE = &H3
                    LICENCE_NO = &H32
                    MainLicense = False
                    SubLicense = False
                    VerError = &H0
                    _MLimitLay(9) = 8

                    If LineUpDetail = PelranoLineUpDetail.InFlowZ Then
                        _MODEL(9) = "PELRANO Z"
                    Else
                        _MODEL(9) = "PELRANO X"
                    End If
                    Key_Valid = True
                End If
            Case PelranoLineUp.InFlow3
                RETNO = 1
                REGNO = 202
                OP_SFT_SW = &H0         '64 LAY
                OP_SFT_SW2 = &H2000        'EX Option 全開放
                OP_SFT_SW3 = &H0         '追加 4/14
                OP_SFT_SW4 = &H0           'オプション解放追加
                MODELNO = 8
                MODELDL = &H2
                TIM_CNT = 16000
                BOARD_TYPE = &H3
                LICENCE_NO = &H32
                MainLicense = False
                SubLicense = False
                VerError = &H0
                _MLimitLay(9) = 8
                _MODEL(9) = "PELRANO XSim"
                ' Experience sets fExperience 2 and the SimPCB name here, but the Experience block
                ' below runs afterwards and applies its own values.
                If LineUpDetail = PelranoLineUpDetail.Experience Then
                    Me.fExperience = 2
                    _MODEL(9) = "PELRANO SimPCB"
                End If
                Key_Valid = True

            Case PelranoLineUp.NewPara
                RETNO = 1
                REGNO = 202
                OP_SFT_SW = &H0         '64 LAY
                OP_SFT_SW2 = &H0           'EX Option 全開放
                OP_SFT_SW3 = &H0         '追加 4/14
                OP_SFT_SW4 = &H0           'オプション解放追加
                MODELDL = &H0
                TIM_CNT = 16000
                BOARD_TYPE = &H0
                LICENCE_NO = &H0

                MainLicense = False
                SubLicense = False
                VerError = &H0
                ' Review selects model 16, any other detail model 15.
                If LineUpDetail = PelranoLineUpDetail.Review Then
                    MODELNO = 16
                    _MODEL(9) = "PELRANO PV"
                Else
                    MODELNO = 15
                    _MODEL(9) = "PELRANO PL"
                End If

                Key_Valid = True
        End Select

        ' Runs after the lineup switch for any lineup, including NoLicense, so the Experience
        ' detail always ends as model 8 detail 2 with fExperience 1 and a True result.
        If LineUpDetail = PelranoLineUpDetail.Experience Then
            RETNO = 1
            REGNO = 202
            OP_SFT_SW = &H0           '64 LAY
            OP_SFT_SW2 = &H2000        'EX Option 全開放
            OP_SFT_SW3 = &H0         '追加 4/14
            OP_SFT_SW4 = &H0           'オプション解放追加
            MODELNO = 8
            MODELDL = &H2
            TIM_CNT = 16000
            BOARD_TYPE = &H3
            LICENCE_NO = &H32
            MainLicense = False
            SubLicense = False
            VerError = &H0
            _MLimitLay(9) = 8
            _MODEL(9) = "PELRANO PCB"
            Me.fExperience = 1
            Key_Valid = True
        End If

    End Function

    ''' <summary>
    ''' Sends "8 &lt;TIM_CNT&gt;" and waits on reply kind 9, which stores the child's answer in
    ''' RETNO; preset lineups skip this.
    ''' </summary>
    Public Sub KEY_TIME_CNT_SET()
        If Key_Valid() Then Exit Sub
        WatchDog = 9
        FLCmdNo = "8"
        FLWriter.WriteLine(FLCmdNo + " " + CStr(Me.TIM_CNT))
        WaitWatchDog()
    End Sub

    'プロテクトキーの存在を問い合わせる 99:存在せず
    Private Function Key_Read() As Short
        ' Any runtime error, such as writing before the child exists, lands at the label and
        ' reports 99.
        On Error GoTo Key_Read_Err
        WatchDog = 4
        FLCmdNo = "3"
        If FLProc.HasExited Then
        End If
        FLWriter.WriteLine(FLCmdNo)
        WaitWatchDog()
        ' The reply to command 3 only updates RETNO, so on success this returns the MODELNO
        ' already held from an earlier query.
        If RETNO Then Return MODELNO Else Return 99
Key_Read_Err:
        Return 99
    End Function


    ''' <summary>
    ''' Command 2 brings a full key reply (reply kind 3) that refreshes every key field; RT receives
    ''' RETNO, or 0 on any error.
    ''' </summary>
    Public Sub KEY_FIND(ByRef RT As Short)
        On Error GoTo KEY_FIND_ERR
        WatchDog = 3
        FLCmdNo = "2"
        FLWriter.WriteLine(FLCmdNo)
        'FloatingLicense から応答があるまでループする
        WaitWatchDog()
        RT = RETNO
        Exit Sub
KEY_FIND_ERR:
        RT = 0
    End Sub

    '2005/04/20
    Public Function ReleaseLicense(Optional ByRef fg As Boolean = True) As Boolean

        On Error GoTo KEY_RELEASE_ERR
        ReleaseLicense = True

        '２重起動の場合  'ch20050720 2重起動時にキーの解放を行わない 
        If Key_Valid() Then Exit Function

        '正規起動していない時バッテングを防ぐため  'ch20050720
        If FLProc.HasExited Then
            Exit Function
        End If

        WatchDog = 5
        FLCmdNo = "4"
        FLWriter.WriteLine(FLCmdNo & " " & CStr(fg))
        'FloatingLicense から解放完了の応答があるまでループする
        WaitWatchDog()
        Return RETCD        'プロテクトキー解放処理完了時TRUE
        Exit Function

KEY_RELEASE_ERR:
        ReleaseLicense = False
        Exit Function
    End Function

    ''' <summary>
    ''' Preset lineups get PROTECT_K_SW 1 at once. Otherwise a known model is re-read with Key_Read,
    ''' retried once on 99; MODELNO 99 instead goes through KEY_FIND, retried once on 0.
    ''' </summary>
    Public Sub InitPROTECT_K_SW()
        If Key_Valid() Then
            PROTECT_K_SW = 1
            Exit Sub
        End If
        Dim i As Short
        If MODELNO <> 99 Then
            i = Key_Read()
            If i = 99 Then i = Key_Read()
            ' Example: i = 5 with MODELNO 5 passes; i = 20 passes whatever MODELNO is, since 17-20
            ' and 23-32 need no match; i = 9 falls to the else branch and, not being 99, gives 0.
            If (i = MODELNO And ((i >= 0 And i <= 8) Or (i >= 12 And i <= 14))) _
                            Or (i >= 17 And i <= 20) _
                            Or (i >= 23 And i <= 32) Then
                PROTECT_K_SW = 1
            Else
                ' With no key found, the current license is released without the flag, the key
                ' numbers are re-registered and a fresh search decides PROTECT_K_SW.
                If i = 99 Then
                    ReleaseLicense(False)
                    KeyInit("d 15 9 10 11 16 21 22")   'CADLUSの全キー番号を指定して再度調査
                    KEY_FIND(i)
                    PROTECT_K_SW = i
                Else
                    PROTECT_K_SW = 0
                End If
            End If
        Else
            KEY_FIND(i)
            If i = 0 Then
                'キーが存在しないか聞いているFLが上位に通信できなかった時　２回目を問い合わせる　'ch20050721
                KEY_FIND(i)
            End If
            PROTECT_K_SW = i
        End If
    End Sub

    ''' <summary>
    ''' Command 5 with the key number list as argument, waiting on reply kind 6; returns RETNO, or
    ''' the default 0 when an error jumps to the label.
    ''' </summary>
    Private Function KeyInit(Optional ByVal s As String = "") As Short
        On Error GoTo KeyInit_ERR
        WatchDog = 6
        FLCmdNo = "5"
        If FLProc.HasExited Then
        End If
        FLWriter.WriteLine(FLCmdNo + " " + s)
        WaitWatchDog()
        Return RETNO
KeyInit_ERR:
        Exit Function
    End Function


    ''' <summary>
    ''' Polls every millisecond until the output handler clears WatchDog; it gives up once the
    ''' elapsed time passes 20 seconds, leaving the shared fields as they were before the command.
    ''' </summary>
    Public Sub WaitWatchDog()
        Dim sw As Stopwatch = Stopwatch.StartNew()
        While WatchDog
            Dim ts As TimeSpan = sw.Elapsed
            If ts.Seconds > 20 And sw.Elapsed.Seconds < 22 Then       'FloatingLicenseから応答が無い場合
                If Not FLProc.HasExited Then     'FloatingLicenseから応答が無い場合
                    Exit While
                Else
                    'FloatingLicenseがいきなり終了した場合
                    Exit Sub
                End If
            End If
            System.Threading.Thread.Sleep(1)
        End While
    End Sub


    ''' <summary>
    ''' Kills the child without sending a release; preset lineups have no child and return first.
    ''' </summary>
    Public Sub FloatingLicense_Stop()
        If Key_Valid() Then Exit Sub
        FLProc.Kill()
    End Sub

    ''' <summary>
    ''' Chargeable only for models 8, 6 or 33, with a key accepted and detail 0; e.g. model 8 detail
    ''' 2 returns False.
    ''' </summary>
    Public Function ChargeCheck() As Boolean

        ChargeCheck = False

        If MODELNO <> 8 AndAlso MODELNO <> 6 AndAlso MODELNO <> 33 Then Exit Function
        If (PROTECT_K_SW = 0) Then Exit Function
        If MODELDL <> 0 Then Exit Function
        ChargeCheck = True
    End Function

    ''' <summary>
    ''' Returns {0} when ChargeCheck fails. Otherwise fnc 0 sends "6 &lt;nh&gt;" and waits on reply
    ''' kind 7 (one amount); any other fnc sends "7" and waits on kind 8 (all thirteen). The
    ''' returned array is the shared _RETCT itself.
    ''' </summary>
    Public Function ChargeCost(ByVal nh As Short, Optional ByRef fnc As Short = 0) As Integer()
        ChargeCost = {0}
        If Not ChargeCheck() Then Exit Function
        If fnc = 0 Then
            WatchDog = 7
            '1 回の課金は、層数×ノード数を引数として、課金額を初期化して渡す
            FLCmdNo = "6"
        Else
            WatchDog = 8
            FLCmdNo = "7"
        End If

        If fnc = 0 Then
            FLWriter.WriteLine(FLCmdNo + " " + CStr(nh))
        Else
            FLWriter.WriteLine(FLCmdNo)
        End If

        WaitWatchDog()
        'ライセンスから得た課金額
        Return _RETCT
    End Function

    ''' <summary>
    ''' Starts the child with this process ID and the key number list as arguments; the output
    ''' handler is attached before Start and reading begins right after, so no reply line is missed.
    ''' </summary>
    Private Sub FloatingLicense_Exec()
        If Key_Valid() Then Exit Sub
        '現在は、64 層の実行だけの為,パラメータは無し
        Dim PID As Integer = GetCurrentProcessId
        Dim ret As String
        ret = CStr(PID) & " d 15 9 10 11 16 21 22"
        FLProc = New Process
        With FLProc.StartInfo
            .FileName = EXE_DIR + "FloatingLicense.exe"
            .Arguments = ret
            .UseShellExecute = False
            .RedirectStandardInput = True
            .RedirectStandardOutput = True
        End With
        AddHandler FLProc.OutputDataReceived, AddressOf wskFL_DataArrival
        FLProc.Start()
        FLProc.BeginOutputReadLine()
        ' StandardInput is only available once the process has started, so the writer is taken
        ' last.
        FLWriter = FLProc.StandardInput
    End Sub


    ''' <summary>
    ''' Order: launch child, first query (command 1, reply kind 3 layout under WatchDog 2), read
    ''' version list, Check_Ver, then model name fixes. Preset lineups jump straight to the name
    ''' fixes.
    ''' </summary>
    Public Sub FloatingLicense_Start()
        Dim FIndex As Short
        Dim FReader As System.IO.StreamReader
        Dim cmd As Execute
        If Key_Valid() Then GoTo Set_Model
        ' Called before the child is launched; no shared field here depends on it.
        LicenseUtility.ReceivePort(1)

        FloatingLicense_Exec()

        WatchDog = 2
        FLCmdNo = "1"
        FLWriter.WriteLine(FLCmdNo)   '初回の問い合わせ(0001)

        WaitWatchDog()

        'フローティングキーの最新Pから最低Pの読み込み
        On Error GoTo Exit_FloatingLicense_Start
        cmd = New Execute("Abc1.exe", Execute.NameType.Exe, "1 2 60 """ & PUT_DIR.Replace("\", "\\") & """", False, ProcessWindowStyle.Hidden)
        cmd.Start()

        Dim txtname As String = PUT_DIR + "Abc1.txt"

        FReader = New System.IO.StreamReader(txtname, FileUtility.Encode)

        'バージョン数入力
        VerInfo(0) = CShort(FReader.ReadLine)
        ' Resizes to count+1 so that elements 1 to count can hold the list read next.
        ReDim Preserve VerInfo(VerInfo(0))
        For FIndex = 1 To VerInfo(0)
            VerInfo(FIndex) = CShort(FReader.ReadLine)
        Next
        FReader.Close()

        ' The list file is removed once read, so each start depends on the helper writing it
        ' again.
        FileDelete(txtname)

        Check_Ver()
Set_Model:
        '機種ごとのモデル指定の変更 '2010/10/19
        With Me
            Select Case .MODELNO
                Case 8      'X
                    Select Case .MODELDL
                        Case 9          'Pelrano PCB OP(name)
                            _MODEL(9) = "PELRANO PCB OP"
                    End Select
                Case 12      'One2010ACW
                    ' Any nonzero detail for this model replaces the slot 13 name with the version
                    ' without the localized suffix.
                    If .MODELDL Then _MODEL(13) = "PELRANO MITS"
            End Select

            'CHECK_VERがオペレーションユニットの時必ず呼ばれるので、setして起動
            If Me.LineUp = PelranoLineUp.InFlowPZ Then
                _MODEL(9) = "PELRANO PZ"
            End If

            ' RETNO here includes any revocation made by Check_Ver's network checks; for preset
            ' lineups it is the 1 set by Key_Valid.
            .PROTECT_K_SW = RETNO
        End With
        Exit Sub
Exit_FloatingLicense_Start:
        PROTECT_K_SW = 0
    End Sub

    ''' <summary>
    ''' Clears VerError, then applies the version list rule, the empty-name rule and the network
    ''' checks in that order; each may set RETNO to 0.
    ''' </summary>
    Public Sub Check_Ver()

        Dim I As Short
        VerError = 0

        ' Example with VerInfo = {3, 100, 50, 60}: REGNO 60 is found at I = 3 and passes; REGNO 55
        ' leaves the loop with I = 4, above 3, so the license is revoked; REGNO 120 is not below
        ' 100 and skips the check. Models 6 and 8 are never checked.
        If RETNO = 1 And REGNO < VerInfo(1) And
                MODELNO <> 6 And MODELNO <> 8 Then     '学生モードは、KMODEL=6 かつ TYPE1=0 2L の単層,ED,X除外
            For I = 2 To VerInfo(0)                         'PがLISTの最小Pより大きい時
                If REGNO = VerInfo(I) Then Exit For         '         かつバージョンリストの中の時除外
            Next I
            If I > VerInfo(0) Then VerError = 1 : RETNO = 0      'バージョンエラーでありライセンスの取り消し
        End If

        ' Writes the auto-property's backing field directly; later RETNO changes below reach
        ' PROTECT_K_SW only through FloatingLicense_Start's final copy.
        _Protect_k_sw = RETNO                           'モデルNOをPROTECT_K_SWにも保存

        Dim modelName As String = GetModel()
        If modelName = "" Then
            VerError = 1 : RETNO = 0
        ElseIf modelName = "PELRANO PX" Then
            'ネットワーク認証
            NetAuthentication_PZ()
        ElseIf modelName = "PELRANO PZ" Then
            'ネットワーク認証
            NetAuthentication_PZ()
        End If

        ' The rental check runs for any model whose Cloud option bit is set, after the PX/PZ
        ' check.
        If CheckOption(Structures_MODULE.KeyOption.Cloud) Then
            NetAuthentication_Rental()
        End If
    End Sub

    ''' <summary>
    ''' Reads the PZ_key row for KeyString; a flag of "TRUE" revokes the license at once. Any other
    ''' flag, including the empty string GetMyData returns on failure, continues to the MAC check.
    ''' </summary>
    Private Sub NetAuthentication_PZ()

        mscsb_Setting()
        Dim pass_input As String
        Dim pass_stretch As String

        Dim flg As String = GetMyData("PZ_key", "flg").ToUpper

        If flg = "TRUE" Then
            'コマンドライン認証だった場合
            VerError = 0
            RETNO = 0
            Exit Sub
        ElseIf flg = "FALSE" Then
            'ネットワーク認証
        Else
            'コマンドライン認証にしたい
        End If

        Dim mac_ad_serv As String = GetMyData("PZ_key", "mac_ad")

        ' A stored empty MAC means first use, so the current address is stored; a different
        ' address asks for the password, whose stretched form must equal the stored hash.
        If mac_ad_serv = GetMacAddress() Then

        ElseIf mac_ad_serv = "" Then
            'まだマック認証を行っていない
            ChangeMyData("mac_ad", GetMacAddress)
        Else
            pass_input = InputBox("認証されたPC以外でのアクセスです。" & vbCrLf & "パスワードを入力してください。", "キー認証")
            ' Uses KeyString of REGNO, the same format CreatePassword uses for KeyN, so a password
            ' made for key N verifies when REGNO is N.
            pass_stretch = LicenseUtility.SafePassword.GetStretchedPassword(pass_input, KeyString)
            If pass_stretch = GetMyData("PZ_key", "pass") Then
                ChangeMyData("mac_ad", GetMacAddress)
                MsgBox("現在のPCで再認証されました")
            Else
                VerError = 0
                RETNO = 0
            End If
        End If

        ' Board type 3 is applied unless an earlier step in Check_Ver flagged a version error.
        If VerError = 0 Then
            'PZの場合はセットし直し
            BOARD_TYPE = 3
        End If

    End Sub

    ''' <summary>
    ''' Only a flag of exactly "FALSE" lets the rental check continue; "TRUE" or any other value,
    ''' including the empty result of a failed query, revokes the license.
    ''' </summary>
    Private Sub NetAuthentication_Rental()

        mscsb_Setting()

        Dim flg As String = GetMyData("rental_key", "flg").ToUpper

        If flg = "TRUE" Then
            'コマンドライン認証だった場合
            VerError = 0
            RETNO = 0
            Exit Sub
        ElseIf flg = "FALSE" Then
            'ネットワーク認証
        Else
            'コマンドライン認証にしたい
            VerError = 0
            RETNO = 0
            Exit Sub
        End If

        Dim start_date As String = GetMyData("rental_key", "start_date")
        ' The start date is written only once, when none is stored; the MAC and a startup row are
        ' written on every run.
        If start_date = "" Then
            TableUpdate("rental_key", "start_date", Now.ToString())
        End If
        TableUpdate("rental_key", "mac_ad", GetMacAddress())
        StartUpRental()

    End Sub

    ''' <summary>
    ''' Stores the stretched password for key KeyN rather than the current REGNO; e.g. KeyN 42
    ''' writes to the row for "C00042".
    ''' </summary>
    Public Sub CreatePassword(ByVal KeyN As Integer, ByVal Pass As String)
        mscsb_Setting()
        Dim keyString As String = "C" & Format(KeyN, "00000")
        Dim pass_stretch As String = LicenseUtility.SafePassword.GetStretchedPassword(Pass, keyString)
        TableUpdate("PZ_key", "pass", pass_stretch, keyString)
    End Sub

    'モデル情報の再セット
    Public Sub Model_Set(ByRef tp As Short)
        Static MODEL_MITS As Short
        If Me.PROTECT_K_SW Then Exit Sub
        '再セットの種類の判定
        If tp = 1 Then
            '新規PCB用
            Me.MODELNO = 4
            MODEL_MITS = Me.MODELNO
        Else
            '   もとのモデルにもどす
            Me.MODELNO = MODEL_MITS
        End If

        ' Models not listed here keep their current option words.
        Select Case Me.MODELNO
            Case 0, 1, 2, 3
                Me.OP_SFT_SW = &H40
                Me.OP_SFT_SW2 = &H0
                Me.OP_SFT_SW3 = &H0
                Me.OP_SFT_SW4 = &H0

            Case 8  'X
                Select Case Me.MODELDL
                    Case 0
                        Me.OP_SFT_SW = &H0
                        Me.OP_SFT_SW2 = &H1000                   '工場
                        Me.OP_SFT_SW3 = &H0
                        Me.OP_SFT_SW4 = &H0                   '工場
                End Select
            Case 5  'AD, LT
                Me.OP_SFT_SW = &H7FF
                Me.OP_SFT_SW2 = &H3000
                Me.OP_SFT_SW3 = &H0
                Me.OP_SFT_SW4 = &H0

            Case 6  'School
                Me.OP_SFT_SW = &H400
                Me.OP_SFT_SW2 = &H1000
                Me.OP_SFT_SW3 = &H0
                Me.OP_SFT_SW4 = &H0

            Case 12
                Me.OP_SFT_SW = &H400
                Select Case Me.MODELDL
                    Case 0
                        Me.OP_SFT_SW2 = &H1000                   '工場
                    Case Else
                        Me.OP_SFT_SW2 = &H0
                End Select
                Me.OP_SFT_SW3 = &H0
                Me.OP_SFT_SW4 = &H0

            Case 4, 7, 15, 16, 23
                Me.OP_SFT_SW = &H40
                Me.OP_SFT_SW2 = &H3000
                Me.OP_SFT_SW3 = &H0
                Me.OP_SFT_SW4 = &H0
            Case 13
                Me.OP_SFT_SW = &H50
                Me.OP_SFT_SW2 = &H0
                Me.OP_SFT_SW3 = &H0
                Me.OP_SFT_SW4 = &H0
            Case 14
                Me.OP_SFT_SW = &H40
                Me.OP_SFT_SW2 = &H0
                Me.OP_SFT_SW3 = &H0
                Me.OP_SFT_SW4 = &H0
        End Select
    End Sub

    ''' <summary>
    ''' Option 6 is always on. Otherwise No selects the word and the bit; e.g. No 20 reads
    ''' OP_SFT_SW2 with bit 4, mask 8.
    ''' </summary>
    Public Function KeyOption(ByVal No As Integer) As Boolean
        Dim k As Integer, m As Integer
        If SearchEqual(No, {6}) Then
            '    '-ウォッチドッグ-は、常にline5=1
            Return True
        End If
        If No < 17 Then
            'Optionの範囲　line No 1～64
            k = OP_SFT_SW
        ElseIf No < 33 Then
            No = No - 16
            k = OP_SFT_SW2
        ElseIf No < 49 Then
            No = No - 32
            k = OP_SFT_SW3
        Else
            No = No - 48
            k = OP_SFT_SW4
        End If

        ' 2 ^ is computed as Double and converted to Integer; for No 16 the mask is 32768, and a
        ' word of &H8000 widens with its sign to &HFFFF8000, so the test still passes.
        m = 2 ^ (No - 1)
        Return ((k And m) = m)
    End Function

    ''' <summary>
    ''' Starts from the raw key bit. Free editions return it directly, model 5 uses a fixed table,
    ''' and all other models return True for the ODB and command-line options and the key bit
    ''' otherwise.
    ''' </summary>
    Public Function CheckOption(No As Structures_MODULE.KeyOption) As Boolean
        'キーが売られていない場合はLiteついてる場合は無料
        Dim COPS As Boolean = False
        Dim OptionNo As Integer = No
        ' KEY_INQ_OP_SOFT overwrites its argument with 1 or 0, so a copy is passed rather than No.
        Me.KEY_INQ_OP_SOFT(OptionNo)
        If OptionNo = 1 Then
            COPS = True
        Else
            COPS = False
        End If
        If Me.IsFree Then Return COPS

        Dim COPC As Boolean = False
        If MODELNO = 5 Then
            Select Case No
                'Pelrano ST　折角入れるが解放されない(課の指定)
                Case Structures_MODULE.KeyOption.Cloud
                    Return False    'フリー版では、フリー保存できない
                Case Structures_MODULE.KeyOption.PLATEING
                    Return False 'OK
                Case Structures_MODULE.KeyOption.StackUp
                    Return False    'フリー版では、アートワーク出力できない
                Case Structures_MODULE.KeyOption.Pattern3D  'OKマーク　ライセンスオフにしたい項目
                    Return COPS
                Case Structures_MODULE.KeyOption.VW_Extend    '拡張＋版サイズ大　有効
                    Return COPS
                Case Else
                    Return True
            End Select
        Else                                'FreeのOP制限
            Select Case No
                Case Structures_MODULE.KeyOption.Format_ODB
                    Return True
                Case Structures_MODULE.KeyOption.Command_line_Select, Structures_MODULE.KeyOption.Command_line_Output,
                     Structures_MODULE.KeyOption.Command_line_Insert, Structures_MODULE.KeyOption.Command_line_Delete,
                     Structures_MODULE.KeyOption.COMMAND_Output
                    Return True
                Case Structures_MODULE.KeyOption.ArcSmooth
                    If COPC Then Return True
            End Select
        End If
        Return COPS
    End Function

    ''' <summary>
    ''' Replaces NO in place with 1 when the option bit is set and 0 otherwise; e.g. NO 20 becomes 4
    ''' in the second word, mask 8, before being replaced.
    ''' </summary>
    Public Sub KEY_INQ_OP_SOFT(ByRef NO As Short)
        On Error GoTo KEY_INQ_OP_SOFT_ERR '現在属する関数のエラーキャッチ

        '-ウォッチドッグ-は、常にline5=1
        If NO = 6 Then
            NO = 1
            Exit Sub
        End If

        'OPTION BIT
        Dim bit As Short
        Select Case NO
            Case Is < 17        '単層～約90MHzまで  0-16
                bit = CShort(2 ^ (NO - 1))
                If (OP_SFT_SW And bit) = bit Then NO = 1 Else NO = 0
            Case Is < 33        '約90～約900MHzまで     17-32
                NO = NO - 16
                bit = CShort(2 ^ (NO - 1))
                If (OP_SFT_SW2 And bit) = bit Then NO = 1 Else NO = 0
            Case Is < 49        '約1000～GHzまで        33-48
                NO = NO - 32
                bit = CShort(2 ^ (NO - 1))
                If (OP_SFT_SW3 And bit) = bit Then NO = 1 Else NO = 0
            Case Else
                NO = NO - 48
                bit = CShort(2 ^ (NO - 1))
                If (OP_SFT_SW4 And bit) = bit Then NO = 1 Else NO = 0
        End Select

        Exit Sub

KEY_INQ_OP_SOFT_ERR:
        MsgBox("Global!KEY_INQ_OP_SOFT Error (" & ErrorToString() & ")")
        Resume Next
    End Sub

    Public Function IsViewer() As Boolean
        ' Board type 1 marks the viewer; IsFreeViewer builds on this.
        If BOARD_TYPE = &H1 Then Return True 'ビューアは、PCカード=1
        Return False
    End Function

    ' 最初に見つかったネットワークアダプターの物理アドレスを返す
    Public Function GetMacAddress(ByRef dt As Byte()) As Boolean
        ' 有効なネットワークアダプタ一覧を取得する
        ' ただし、ループバックアダプタは除外する
        Dim nics As System.Net.NetworkInformation.NetworkInterface() =
                   System.Net.NetworkInformation.NetworkInterface.GetAllNetworkInterfaces

        ' 物理アドレスを取得する
        For Each nic As System.Net.NetworkInformation.NetworkInterface In nics

            ' ネットワークアダプタが無効で、アドレスが取得できない場合にはスキップ
            If nic.OperationalStatus <> OperationalStatus.Up Or
                    nic.NetworkInterfaceType = NetworkInterfaceType.Loopback Or
                    nic.NetworkInterfaceType = NetworkInterfaceType.Tunnel Then
                Continue For
            End If

            ' 最初に見つかったネットワークアダプターの物理アドレスを返す
            dt = nic.GetPhysicalAddress.GetAddressBytes
            Return True
        Next nic
        Return False
    End Function

    Public Function GetMacAddress() As String
        Dim b(0) As Byte
        GetMacAddress(b)
        ' Formats the bytes as hex pairs joined by hyphens, the same format MAC_Protect collects
        ' and the database MAC columns are compared with.
        Return BitConverter.ToString(b)
    End Function


    ''' <summary>
    ''' Fills the shared connection builder; NetAuthentication_PZ, NetAuthentication_Rental and
    ''' CreatePassword call this first, and the other database helpers use whatever it last set.
    ''' </summary>
    Private Sub mscsb_Setting()
        'サーバー
        _mscsb.Server = "license-db.example"
        'ポート番号
        _mscsb.Port = "3306"
        'ユーザー名
        _mscsb.UserID = "<DB_USER>"
        'パスワード
        _mscsb.Password = "<DB_PASSWORD>"
        'データベース名
        _mscsb.Database = "user_management"
        '文字コードセット
        _mscsb.CharacterSet = "utf8"
    End Sub

    Public Function KeyString() As String
        ' Example: REGNO 202, the key number every preset uses, gives "C00202"; all database rows
        ' are matched on this string.
        Return "C" & Format(REGNO, "00000")
    End Function

    'date列、key_no列、pcb_name列に値を入力する
    Public Sub InsertCountInfo(ByVal pcb_name As String)

        '接続
        Dim connection As MySqlConnection = New MySqlConnection(_mscsb.ToString)
        Try
            connection.Open()

            'INSERTのクエリー(文字列型)
            Dim pcb_info As String = "INSERT INTO count (date,key_no,pcb_name) " & _
                    "VALUES (@date,@key_no,@pcb_name)"
            'SQLコマンドの設定
            Dim command As MySqlCommand = _
                    New MySqlCommand(pcb_info, connection)
            ' The timestamp is stored as text in the current culture's format, not as a database
            ' date value.
            command.Parameters.AddWithValue("@date", Now.ToString())
            command.Parameters.AddWithValue("@key_no", "C" & Format(REGNO, "00000"))
            command.Parameters.AddWithValue("@pcb_name", pcb_name)

            'INSERTコマンドを実行する
            Dim r_count As Int32 = command.ExecuteNonQuery

        Catch ex As Exception
            'エラーが発生した場合

        Finally
            connection.Close()

        End Try
    End Sub

    ''' <summary>
    ''' Records one startup row for the current key; errors are ignored like the other helpers.
    ''' </summary>
    Public Sub StartUpRental()

        '接続
        Dim connection As MySqlConnection = New MySqlConnection(_mscsb.ToString)
        Try
            connection.Open()

            'INSERTのクエリー(文字列型)
            Dim pcb_info As String =
                "INSERT INTO rental_count (startUp_date,key_no) " &
                        "VALUES (@startUp_date,@key_no)"
            'SQLコマンドの設定
            Dim command As MySqlCommand = _
                    New MySqlCommand(pcb_info, connection)
            command.Parameters.AddWithValue("@startUp_date", Now.ToString())
            command.Parameters.AddWithValue("@key_no", KeyString())

            'INSERTコマンドを実行する
            Dim r_count As Int32 = command.ExecuteNonQuery

        Catch ex As Exception
            'エラーが発生した場合

        Finally
            connection.Close()

        End Try
    End Sub


    ''' <summary>
    ''' Records an output event with its board name in the same rental table as the startup rows.
    ''' </summary>
    Public Sub OutputRental(ByVal pcb_name As String)
        '接続
        Dim connection As MySqlConnection = New MySqlConnection(_mscsb.ToString)
        Try
            connection.Open()

            'INSERTのクエリー(文字列型)
            Dim pcb_info As String = "INSERT INTO rental_count (output_date,key_no,pcb_name) " & _
                    "VALUES (@output_date,@key_no,@pcb_name)"
            'SQLコマンドの設定
            Dim command As MySqlCommand = _
                    New MySqlCommand(pcb_info, connection)
            command.Parameters.AddWithValue("@output_date", Now.ToString())
            command.Parameters.AddWithValue("@key_no", KeyString())
            command.Parameters.AddWithValue("@pcb_name", pcb_name)

            'INSERTコマンドを実行する
            Dim r_count As Int32 = command.ExecuteNonQuery

        Catch ex As Exception
            'エラーが発生した場合

        Finally
            connection.Close()

        End Try
    End Sub

    ''' <summary>
    ''' Always updates the PZ_key table for the current key; the column name is inserted into the
    ''' SQL text while the value goes in as a parameter.
    ''' </summary>
    Private Sub ChangeMyData(ByVal ID As String, ByVal Value As String)
        '接続
        Dim connection As MySqlConnection = New MySqlConnection(_mscsb.ToString)
        Try
            connection.Open()

            'UPDATE
            Dim sqlstr As String = "UPDATE " & "PZ_key" & " SET " & ID & " = @value where key_no=@key_no"
            Dim command As MySqlCommand =
                    New MySqlCommand(sqlstr, connection)
            command.Parameters.AddWithValue("@value", Value)
            command.Parameters.AddWithValue("@key_no", "C" & Format(REGNO, "00000"))

            'コマンドを実行する
            Dim r_count As Int32 = command.ExecuteNonQuery

        Catch ex As Exception
            'エラーが発生した場合

        Finally
            connection.Close()

        End Try
    End Sub

    ''' <summary>
    ''' Same as ChangeMyData but with the table chosen by the caller and the key taken from
    ''' KeyString.
    ''' </summary>
    Private Sub TableUpdate(ByVal Table As String, ByVal ID As String, ByVal Value As String)
        '接続
        Dim connection As MySqlConnection = New MySqlConnection(_mscsb.ToString)
        Try
            connection.Open()

            'UPDATE
            Dim sqlstr As String = "UPDATE " & Table & " SET " & ID & " = @value where key_no=@key_no"
            Dim command As MySqlCommand =
                    New MySqlCommand(sqlstr, connection)
            command.Parameters.AddWithValue("@value", Value)
            command.Parameters.AddWithValue("@key_no", KeyString())

            'コマンドを実行する
            Dim r_count As Int32 = command.ExecuteNonQuery

        Catch ex As Exception
            'エラーが発生した場合

        Finally
            connection.Close()

        End Try
    End Sub

    ''' <summary>
    ''' Variant that updates the row of an explicit key string, used when the target key is not the
    ''' current one.
    ''' </summary>
    Private Sub TableUpdate(ByVal Table As String, ByVal ID As String, ByVal Value As String, ByVal KS As String)
        '接続
        Dim connection As MySqlConnection = New MySqlConnection(_mscsb.ToString)
        Try
            connection.Open()

            'UPDATE
            Dim sqlstr As String = "UPDATE " & Table & " SET " & ID & " = @value where key_no=@key_no"
            Dim command As MySqlCommand =
                    New MySqlCommand(sqlstr, connection)
            command.Parameters.AddWithValue("@value", Value)
            command.Parameters.AddWithValue("@key_no", KS)

            'コマンドを実行する
            Dim r_count As Int32 = command.ExecuteNonQuery

        Catch ex As Exception
            'エラーが発生した場合

        Finally
            connection.Close()

        End Try
    End Sub

    ''' <summary>
    ''' Returns the first column of the first matching row; any exception, including no row at all
    ''' or a null value, leaves the result as an empty string.
    ''' </summary>
    Private Function GetMyData(ByVal table As String, ByVal ID As String) As String
        Dim ret As String = ""
        Dim connection As MySqlConnection = New MySqlConnection(_mscsb.ToString)
        Try
            connection.Open()

            'DATAをTABLEに問い合わせ
            Dim get_str As String = "SELECT " & ID & " FROM " & table & " where key_no=@key_no"

            Dim msda As MySqlDataAdapter = New MySqlDataAdapter(get_str, connection)
            msda.SelectCommand.Parameters.AddWithValue("@key_no", "C" & Format(REGNO, "00000"))

            Dim ds As DataSet = New DataSet()
            msda.Fill(ds)

            ret = ds.Tables(0).Rows(0).ItemArray(0)

        Catch ex As Exception
            'エラーが発生した場合

        Finally
            connection.Close()

        End Try
        Return ret
    End Function

    ''' <summary>
    ''' Loads the whole PZ_key row for the current key; on failure _NetKey keeps its previous value.
    ''' </summary>
    Private Sub GetMyRecord()

        Dim connection As MySqlConnection = New MySqlConnection(_mscsb.ToString)
        Try
            connection.Open()

            'DATAをTABLEに問い合わせ
            Dim get_str As String = "SELECT * FROM PZ_key where key_no=@key_no"

            Dim msda As MySqlDataAdapter = New MySqlDataAdapter(get_str, connection)
            msda.SelectCommand.Parameters.AddWithValue("@key_no", "C" & Format(REGNO, "00000"))
            Dim ds As DataSet = New DataSet()
            msda.Fill(ds)

            _NetKey = ds.Tables(0).Rows(0).ItemArray

        Catch ex As Exception
            'エラーが発生した場合
        Finally
            connection.Close()
        End Try
    End Sub


    ''' <summary>
    ''' Collects every adapter's address, without filtering, so the license file may name any
    ''' adapter present on the machine.
    ''' </summary>
    Private Class MAC_Protect

        Private _MacAddress As New List(Of String)


        Public Sub New()

            Dim nics As System.Net.NetworkInformation.NetworkInterface() =
                   System.Net.NetworkInformation.NetworkInterface.GetAllNetworkInterfaces

            ' 物理アドレスを取得する
            For Each nic As System.Net.NetworkInformation.NetworkInterface In nics
                _MacAddress.Add(BitConverter.ToString(nic.GetPhysicalAddress.GetAddressBytes))
            Next nic


        End Sub

        ''' <summary>
        ''' Passes only when the license file in the application directory exists and decrypts to
        ''' one of the collected address strings.
        ''' </summary>
        Public Function Check() As Boolean
            Dim fname As String = My.Application.Info.DirectoryPath & "\License"

            If Not FileUtility.GetFileExists(fname) Then Return False
            If _MacAddress.Contains(DecryptString(FileUtility.ReportOneReader(fname), "<LICENSE_FILE_PASSWORD>")) Then Return True
            Return False
        End Function

        ''' <summary>
        ''' Key and IV both come from the password, so the same password always yields the same key
        ''' and IV and DecryptString inverts this exactly; text is UTF-8 and the result is Base64.
        ''' </summary>
        Public Shared Function EncryptString(ByVal sourceString As String, _
            ByVal password As String) As String
            Dim rijndael As New System.Security.Cryptography.RijndaelManaged()
            Dim key As Byte() = New Byte() {}
            Dim iv As Byte() = New Byte() {}

            GenerateKeyFromPassword(password, rijndael.KeySize, key, _
                rijndael.BlockSize, iv)
            rijndael.Key = key
            rijndael.IV = iv

            Dim strBytes As Byte() = System.Text.Encoding.UTF8.GetBytes(sourceString)
            Dim encryptor As System.Security.Cryptography.ICryptoTransform = _
                rijndael.CreateEncryptor()

            Dim encBytes As Byte() = encryptor.TransformFinalBlock(strBytes, 0, strBytes.Length)

            encryptor.Dispose()

            Return System.Convert.ToBase64String(encBytes)
        End Function

        '指定された文字列を複合化する
        Public Shared Function DecryptString(ByVal sourceString As String, _
                            ByVal password As String) As String
            ' Mirrors EncryptString: Base64 decode, decrypt with the password-derived key and IV,
            ' then UTF-8 decode.
            Dim rijndael As New System.Security.Cryptography.RijndaelManaged()
            Dim key As Byte() = New Byte() {}
            Dim iv As Byte() = New Byte() {}

            GenerateKeyFromPassword(password, rijndael.KeySize, key, _
                rijndael.BlockSize, iv)
            rijndael.Key = key
            rijndael.IV = iv

            Dim strBytes As Byte() = System.Convert.FromBase64String(sourceString)

            '複号化するオブジェクトを作成する
            Dim decryptor As System.Security.Cryptography.ICryptoTransform = _
                rijndael.CreateDecryptor()

            '複号化する
            Dim decBytes As Byte() = _
                decryptor.TransformFinalBlock(strBytes, 0, strBytes.Length)

            'リソースを解放する
            decryptor.Dispose()

            Return System.Text.Encoding.UTF8.GetString(decBytes)
        End Function


        ''' <summary>
        ''' Derives key and IV with PBKDF2 (Rfc2898DeriveBytes) from a fixed salt and 1000
        ''' iterations; with the default sizes of 256 and 128 bits this takes 32 key bytes, then 16
        ''' IV bytes.
        ''' </summary>
        Private Shared Sub GenerateKeyFromPassword(ByVal password As String, _
            ByVal keySize As Integer, ByRef key As Byte(), ByVal blockSize As Integer, _
            ByRef iv As Byte())

            Dim salt As Byte() = System.Text.Encoding.UTF8.GetBytes("saltは必ず8バイト以上")

            Dim deriveBytes As New System.Security.Cryptography.Rfc2898DeriveBytes( _
                password, salt)

            deriveBytes.IterationCount = 1000

            key = deriveBytes.GetBytes(keySize \ 8)

            ' Successive GetBytes calls continue the same derived stream, so the IV is the bytes
            ' that follow the key rather than a repeat of them.
            iv = deriveBytes.GetBytes(blockSize \ 8)
        End Sub

    End Class

End Class
