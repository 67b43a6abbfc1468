Option Strict Off
Option Explicit On
Imports Common
Imports DataSetLibrary.FilePackage
Imports System.Windows.Forms
Imports Common.Structures_MODULE

Module Global_Data_MODULE
    Public Version_No As String '初期化時に入れるバージョン番号
    Public Release_Date As String '発行日付


    Public JNL1 As JNL0 '履歴情報変数 (生データ)

    '2017/05/10
    Public PreTF_IX(299) As TFIndex 'TFIndex '直前のTF_Indexの記録

    '20170511
    '2017/05/10
    Public CUT_VR() As CUTV 'CUTVS '図形情報変数    


    Public CUT_MG0 As CUTR 'マスク図形用 未使用
    '20170511
    Public CUT_MG(8, 22) As CUTR '単ブロック図形情報変数    

    'DataIn MOVE   
    '2017/05/11 ここから
    Public CTN_NO(1, 0) As Short '読込ブロックNO
    ''' <summary>
    ''' Two elements, index 0 and 1, one for each row of the first dimension of CTN_NO(1,0).
    ''' </summary>
    Public CTN_NO_MAX(1) As Short '読込みブロック数
    Public GMANEN_NO As Short '元データベースの管理年の項目
    Public DPP(1) As DCR_PP '電気部品木構造ポインタ
    Public DPPSP As DCR2_PP '特別処理用

    Public DRCM As DCR_MP

    Public DRCPD As Integer '回路エラー数
    ''' <summary>
    ''' These arrays are Nothing until they are given a size with ReDim; DRCPD is kept as a
    ''' separate count.
    ''' </summary>
    Public DREED() As DRC_ERRDT '定義エラー・データ
    Public DREPD() As DRC_ERRPR '定義エラー・詳細品名
    '2017/05/11 ここまで

    Public INTR_FIL(50) As String '外部インターフェースファイル


    ''' <summary>
    ''' The _MAX values are kept separately from the arrays, so they must be updated whenever an
    ''' array is resized.
    ''' </summary>
    Public C_REF() As REF_WK '基準点名称 データ
    Public C_REF_MAX As Integer
    Public B_REF() As REF_NN '基準網名称 データ
    Public B_REF_MAX As Integer

    Public IN_REF() As String '読込基準点名称 データ
    ''' <summary>
    ''' Single holds whole counts exactly only up to 16,777,216; above that, adding 1 can leave
    ''' the value unchanged.
    ''' </summary>
    Public IN_CNT As Single '読込データライン数
    Public IN_DEL_CNT As Single '読込データ削除数
    Public IN_DEL_CNT2 As Single '読込データペア削除数

    Public NN() As Net_t '網情報
    ''' <summary>
    ''' Short limits the last net number to 32,767.
    ''' </summary>
    Public NN_MAX As Short '最終網NO
    Public NN_P As Short
    ''' <summary>
    ''' Declared with three dimensions but no bounds, so ZZ is Nothing until ReDim gives it a
    ''' size.
    ''' </summary>
    Public ZZ(,,) As Double '候補座標計算ワーク

    Public HUpFlg As Short '改訂図自動生成フラグ

    Public DT_TEPA() As LADAT 'パターン端部情報

    Public KYUSYU_P_X() As Double 'Double 吸収用パターンの補正座標(X)
    Public KYUSYU_P_Y() As Double 'Double 吸収用パターンの補正座標(Y)
    Public KYUSYU_P_NO As Single '現在の処理点
    Public KYUSYU_P_MAX As Single

    Public vec() As VecTblN
    Public VecCnt As Integer


    '20995
    Public Datain As DATAQUERY 'Dataquery 配置関係画面データ 晒縄   
    Public Dataout As DATAQUERY 'Dataquery 配置関係画面データ 晒縄   


    Public pHandle As Integer '２００６／０１／２７　フル対応
    ''' <summary>
    ''' With Option Strict Off, calls on these Object fields are late bound and resolved at run
    ''' time.
    ''' </summary>
    Public datum As Object ''作業ディレクトリ設定用（SAVE/LOAD時間の短縮)
    Public oPass1 As Object 'ダブルクリックされたファイル
    Public wPass As Object ' Working directry
    Public oPass2 As Object 'DOSコマンドの戻り             
    Public dID As Object
    ''２００４／Ｆｅｂ これ以降 追加  Ｔｙｐｅ
    '   -------------------２次元エディタこれから－－－－－－－

    Public wndSub As PanelGraphics

    'パレットタブ情報

    Public hMenuMain As Integer 'メニュー定義テーブル(メイン）
    Public hMenuSub1 As Integer '２次元エディタメニュー定義デーブル
    Public hMenuSub2 As Integer

    Public PTN_SubCmd As Short 'パターン描画コマンド(サブ）

    Public PTN_PreCmd As Short 'パターン描画スタック(サブ）
    Public PTN_IntCmd As Short 'パターン描画コマンド(イメージ)

    '-------------------------------------------------
    Public BH_READ_TYP As Short 'BH MDW
    Public NET_PBTN As Short '$developer MAT
    Public NET_SBTN As Short '$developer MAT
    Public NET_ABTN As Short '$developer MAT
    Public NET_RDSP As Short '$developer MAT

    Public rats() As RatsNest 'ラッツネストテーブル
    Public crats As Integer
    '20170510
    Public vgrats() As VGTbl2 'ラッツネストテーブル 作成用添字テーブル
    Public cvgrats As Integer 'ラッツネストテーブル 作成用添字数
    Public ncrats() As PinTbl 'NCラッツネストテーブル
    Public cncrats As Integer   'NCラッツネストテーブル 数
    Public psrats() As PinTbl 'ＰＳラッツネストテーブル
    Public cpsrats As Integer   'ＰＳラッツネストテーブル 数

    Public IHB() As IHBANK 'READ INTERFACE
    Public IHBCNT As Integer


    Public Palette_Mode As Boolean
    Public Debug_Mode As Boolean

    Public ToutCnt As Short
    Public RestNumber As Integer 'OEMのリスト用

    '2004/10/14
    Public Option_AR As Boolean = False

    '2007/11/09
    'プログラムの期間制限
    Public LimitYY As Short 'Year YYYY
    Public LimitMM As Short 'Month  MM
    Public LimitDD As Short 'Day    DD

    '2007/12/07 ver4
    '0:PRO 1:STD
    Public ProductType As Short
    '2007/12/07 ver4
    '0:非圧縮　1:圧縮
    Public CompressType As Short

    '20090204
    Public InnerFlag As Boolean 'True :ML、EL処理または内層設定作業中
    Public InnerData As Short '1:設定作業中 2:設定終了 3:印刷中 4:SA処理中 5:OUT処理中
    Public InnerExec As Short ':実行中          0:終了中
    Public InnerSA As Short '1:AllPartSA　あり 0:なし
    Public InnerFT As Short 'No Use
    Public InnerOut As Short '1:OUT 2:DRL1T 3:HL 4:任意出力 5:ML即出力 -1:キャンセル
    Public InnerVG As Short '1:ラッツネスト有り 0:ラッツネスト無し

    '2009/05/21
    Public FuncType As Short
    Public FuncCmd As String 'BUS起動・処理中
    Public FuncName As String 'StdMed*.* PatAttr*.*
    Public FuncMgr As String

    Public PDFPath As String 'PDFインストールパス
    Public PDFFlag As Short 'PDFflag 0:NoInstal 1:yes
    Public PDFMan As Short 'PDFflag 0:Man.Use 1:Not
    Public PDFDPath As String '20170531 PDF_Default_DirectryPath

    Public DispAllways As Boolean '2009/06/23

    '20170512 SyncFlag
    Public SyncFlg As Short '0:完了まで待たない 1:完了まで待つ             
    Public lpBuffer0 As MEMORYSTATUS '20170629 元バッファ100%での空き容量バイト単位INTEGER

    '2011/05/15
    Public ONE_UNDO_SW As Short

    'csvファイルの内容ラインバッファ（実際のライン数）
    Public CTN_MAX As Integer
    '2017/07/10
    Public IPer As Double '%計算値
    Public IPH As Double '幅/高さ 計算値
    Public IPt As Double 'インチ数値 単位換算した数値
    Public IPF As Double '解像度 dpcmなら 2.54 dpiなら 1.0 Aドット 1mmなら 1.0 
    Public IPMMflg As Short '作成寸法の単位 1: mm 0.1:inch flag
    Public IPFACT As Double '作成倍率２
    Public IPflg As Double '0 印字寸法指定  1 作図レイヤー寸法指定

    Public SigRPTbl() As RP0_TBL '信号線参照テーブル
    Public cSigRPTbl As Integer 'SigRPTbl数
    Public sSigRPTbl As Short '0処理 1 以降処理
    Public DThrDis As Short '0 : 未表示 1 : 表示中

    '2017/08/29　作成前時のIniとIni_FIleの比較結果による処理２以降
    Public hcProcess As Integer 'Ini_File再作成後の能力コード
    Public fcInv As Short '0  通常 1 Inverse Check

    Public FLIFBuf As FLIF

    '201709018
    Public S_C_REF() As REF_WK 'Base点名称 データ
    Public S_C_REF_MAX As Single
    Public S_B_REF() As REF_NN 'バス名称 データ
    Public S_B_REF_MAX As Single

    Public S_REF_TYPE As Short '基準点型状
    Public S_RefSize As Single '基準点大きさ
    Public S_COC_TYPE As Short '接合点型状
    Public S_CocSize As Single '接合点大きさ
    Public S_TP_TYPE As Short '試験ランド型状

    '2017/10/18
    Public red_no As Short 'リドロー検査時リドロー回路NOの格納 85
    Public D_Check_Frame As Byte

    '20980625
    Public Pmove_flg As Short 'Pパターン移動時作成したLAをメモリー作成時に除外する為のフラッグ
    Public Grid_TAB_SW As Short 'グリッドタブ処理2008/02/14
    Public V_S1_SAVE As Short
    '20170622
    Public GRID_ORG_SW As Short

    '20180108
    Public Nega_Poji() As Byte 'N: 1 P:0
    '20170621
    Public List_Flg As Byte 'リスト有無のフラグ 作図用
    '20180108
    Public BoardKind As Short 'ボードの種類 1:PUNUウェハー 2:裏付基板（複合積層） 5 : 台紙
    Public CROSC_Flg As Byte '0:Offsetpadあり/1:無し '2018/01/22
    '20180707
    Public GAI_MAKE As Byte '0:外形作成中に 外形を作成 1:単一外形作製中外形未作成
    Public GAI_TYPE As Byte 'D_GAI_PLY 内の外形作成処理機能を参照した時の外形のタイプ
    ''' <summary>
    ''' Six elements, index 0 to 5.
    ''' </summary>
    Public GAI_SIZE(5) As Single
    Public ANApoji As Single '2018/08/10   アナPOソルダレジストまでの距離           

    '20181207
    Public Part_Kan As Byte 'True
    '20181219
    Public GBER_IN_SW2 As Byte ''書込むときにソルダーレジストを作成中 

    Public Const CALCVAL As Long = 100000
    '20190308
    Public ABS_INC_FLG As Byte '20190509 ラインの入力時座標を連続のINCかABS指定する場合

    ''' <summary>
    ''' Five elements, index 0 to 4.
    ''' </summary>
    Public Rin_Rec(4) As Integer


    ''' <summary>
    ''' Only JNL1, DPPSP, DRCM, Datain, Dataout and the DPP elements are reset here; the arrays,
    ''' counters and flags in this module keep whatever they held.
    ''' </summary>
    Public Sub Global_Datas_Initialize()

        JNL1.Initialize()
        DPPSP.Initialize()
        DRCM.Initialize()

        Datain.Initialize()
        Dataout.Initialize()

        ' GetLength(0) follows the declared size, so both DPP elements (index 0 and 1) are
        ' reset, and a larger declaration needs no change here.
        For i As Integer = 0 To DPP.GetLength(0) - 1
            DPP(i).Initialize()
        Next
    End Sub


#Region " スペシャルコマンド用データー "
    '20190531 !!
    Public SP_MX1 As Single, SP_MX2 As Single, SP_X_MIN As Single, SP_X_MAX As Single
    Public SP_MY1 As Single, SP_MY2 As Single, SP_Y_MIN As Single, SP_Y_MAX As Single
    Public sp_bx0 As Single, sp_by0 As Single, SP_BAI As Single

    Public SP_Dcode As Short 'D-code
    Public SP_Stack As Short
    Public SP_Layer As Short
    Public SP_TopLayer As Short

    Public SP_GRID_SW As Short
    Public SP_GRID_ID As Short

    Public SP_KYUSYU_SW As Short

    Public SP_REF_TYPE As Short '基準点型状
    Public SP_RefSize As Single '基準点大きさ
    Public SP_COC_TYPE As Short '接合点型状
    Public SP_CocSize As Single '接合点大きさ
    Public SP_TP_TYPE As Short '試験ランド型状
    Public SP_POL_XC As Object 'Single '折れ線センタ−点y座標
    Public SP_POL_YC As Single '折れ線センタ−点y座標

    Public SP_ACT_SOU_NO As Short
    Public SP_DOT1_SIZE As Single
    Public SP_PRT_NO As Short
    Public SP_BF_NO As Single

    Public sp_curtype As Short 'Buff0用
    ''' <summary>
    ''' Eleven elements, index 0 to 10.
    ''' </summary>
    Public SP_SYS_PARA(10) As Single '20181024 スペシャルシステム座標システム

    Public TEST_PAD_FLG As Byte

#End Region

#Region "Class用変数"

    '格納テーブル　PrpWin
    '20170505
    Public Property PrpWinT As Single
        Get
            ' Every read goes to the Custom section of the layout config, and this module
            ' keeps no copy, so the value is whatever was last stored there.
            Return SubFileLyoutModule.Config().Custom().PRPWINT
        End Get
        Set(value As Single)
            ' CInt rounds to the nearest whole number, halves to even: setting 10.5 stores 10
            ' and 11.5 stores 12. The getter returns that whole number, not the Single that
            ' was set.
            SubFileLyoutModule.Config().Custom().PRPWINT = CInt(value)
        End Set
    End Property

    Public Property PrpWinL As Single
        Get
            Return SubFileLyoutModule.Config().Custom().PRPWINL
        End Get
        Set(value As Single)
            SubFileLyoutModule.Config().Custom().PRPWINL = CInt(value)
        End Set
    End Property

    '格納テーブル　RfMvWin
    Public Property RfMvWinT As Single
        Get
            Return SubFileLyoutModule.Config().Custom().RFMVWINT
        End Get
        Set(value As Single)
            SubFileLyoutModule.Config().Custom().RFMVWINT = CInt(value)
        End Set
    End Property

    Public Property RfMvWinL As Single
        Get
            Return SubFileLyoutModule.Config().Custom().RFMVWINL
        End Get
        Set(value As Single)
            SubFileLyoutModule.Config().Custom().RFMVWINL = CInt(value)
        End Set
    End Property

    Public Property MniWinT As Single
        Get
            Return SubFileLyoutModule.Config().Custom().MNIWINT
        End Get
        Set(value As Single)
            SubFileLyoutModule.Config().Custom().MNIWINT = CInt(value)
        End Set
    End Property

    Public Property MniWinW As Single
        Get
            Return SubFileLyoutModule.Config().Custom().MNIWINW
        End Get
        Set(value As Single)
            SubFileLyoutModule.Config().Custom().MNIWINW = CInt(value)
        End Set
    End Property

    Public Property MniWinL As Single
        Get
            Return SubFileLyoutModule.Config().Custom().MNIWINL
        End Get
        Set(value As Single)
            SubFileLyoutModule.Config().Custom().MNIWINL = CInt(value)
        End Set
    End Property

    Public Property MniWinH As Single
        Get
            Return SubFileLyoutModule.Config().Custom().MNIWINH
        End Get
        Set(value As Single)
            SubFileLyoutModule.Config().Custom().MNIWINH = CInt(value)
        End Set
    End Property

    Public Property ColWinT As Single
        Get
            ' ColWinT and ColWinL live in the View section of the layout config, not in Custom
            ' like the other window positions.
            Return SubFileLyoutModule.Config().View().ColWinT
        End Get
        Set(value As Single)
            SubFileLyoutModule.Config().View().ColWinT = CInt(value)
        End Set
    End Property

    Public Property ColWinL As Single
        Get
            Return SubFileLyoutModule.Config().View().ColWinL
        End Get
        Set(value As Single)
            SubFileLyoutModule.Config().View().ColWinL = CInt(value)
        End Set
    End Property

    Public Property RinR As Single '環境変数
        Get
            ' The value is kept as text, and CSng throws InvalidCastException if that text is
            ' not a number.
            Return CSng(SubFileLyoutModule.Config().Custom().RINR)
        End Get
        Set(value As Single)
            ' CStr and CSng both use the current culture's decimal separator, so the text
            ' written here is read back under the same rule.
            SubFileLyoutModule.Config().Custom().RINR = CStr(value)
        End Set
    End Property

    Public Property BOARD_TYPE As Short
        Get
            ' Board type is read from and written to the licence settings, not the layout
            ' config, and is separate from BoardKind.
            Return FileLyoutModule.License.BOARD_TYPE
        End Get
        Set(value As Short)
            FileLyoutModule.License.BOARD_TYPE = value
        End Set
    End Property
#End Region

End Module
