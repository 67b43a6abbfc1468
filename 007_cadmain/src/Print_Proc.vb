' Declares the controls and shared state of a designer-marked partial Windows Forms class. The
' state includes paper-size lists, print and preview extents and margins, drawing, layer and table
' counters, table data arrays and mode flags. The class's methods read and write these fields to
' share settings across calls. The InteropServices, printing and Office interop imports make those
' namespaces available to every part of the class.
Imports System.Runtime.InteropServices     '2007/10/02
Imports System.Drawing.Printing            '2007/10/12
Imports Microsoft.Office.Interop           '2019/12/09 EXCEL 支給品変更対応
Imports Microsoft.Office.Interop.Excel     '2019/12/09 EXCEL 支給品変更対応

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Print_Proc    '修正2007/10/01
    Inherits System.Windows.Forms.Form

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

   ''' <summary>
   ''' WithEvents lets members declared with Handles bind to these controls' events. Assigning a new
   ''' instance to one of these fields moves those handlers to the new control. The five _Comment2_n
   ''' boxes are declared out of index order, so refer to them by name, not by position.
   ''' </summary>
   Friend WithEvents CheckNTH As System.Windows.Forms.CheckBox
   Friend WithEvents _Comment2_0 As System.Windows.Forms.TextBox
   Friend WithEvents _Comment2_1 As System.Windows.Forms.TextBox
   Friend WithEvents _Comment2_4 As System.Windows.Forms.TextBox
   Friend WithEvents _Comment2_3 As System.Windows.Forms.TextBox
   Friend WithEvents _Comment2_2 As System.Windows.Forms.TextBox
   Friend WithEvents CheckNTH2 As System.Windows.Forms.CheckBox
  Friend WithEvents CMD_Chenge As System.Windows.Forms.CheckBox
   Friend WithEvents CheckPart_LND As System.Windows.Forms.CheckBox
   Friend WithEvents Waku_Only As System.Windows.Forms.CheckBox
   Friend WithEvents Ref_S As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label

#Region "基本宣言"

    ''' <summary>
    ''' Starts as False, as every Boolean field does, until code in the class sets it.
    ''' </summary>
    Private IsInitialize As Boolean        '初期化中フラグ TRUEの時フォーム表示するなの意 2006.2.2

    '２００７／１０／０２ポインタ設定
    '----- PRO_PRTから移動 2008.10.02 -----
    Private Const ControlMargin = 8
    ''' <summary>
    ''' The ! suffix types the literal as Single to match the declaration. The other Single
    ''' constants use integer literals that widen implicitly.
    ''' </summary>
    Private Const CommentFSize As Single = 10.0!
    Private Const GETA As Single = 5
    Private Const MkGETA As Single = 1
    Private Const HTGETA As Single = 5
    Private Const HoleTblFSize As Single = 8
    Private Const RefNameFSize As Single = 8
    ''' <summary>
    ''' Unlike the constants above, this field starts at 0 until it is assigned.
    ''' </summary>
    Private PRI_DOT_SIZE As Single
    Private SelectPaper As System.Drawing.Printing.PaperSize
    ''' <summary>
    ''' These arrays are declared without bounds, so they are Nothing until ReDim or an assignment
    ''' sizes them. Reading Length or an element before that throws NullReferenceException.
    ''' </summary>
    Private PaperCollection() As System.Drawing.Printing.PaperSize
    Private HPGLPaperWork() As System.Drawing.Printing.PaperSize
    Private UpFlg As Boolean                 '2007.09.30追加 true:上版　false:下版
    Private ColorUp As Boolean                      '2007/10/09 追記 色変更された画面からのコールかの判定
    Private OutPrinter As Boolean                        '2007.11.12
    '次ステップの変数
    Private CurrentLayer As Integer

    Private LandSuppress As Boolean                      ' オフセットの点を抑制する処理を入れる 2015/05/01 
    Private XYset As Integer
    '----- END -----

    Private EdtKind As Short
    Private PHABA_SW As Short
    Private TIM_SW As Short                          '05/04/18 05/6/15
    Private Ref_PF As Short                          '05/08/31
    Private HSW As Short                             '05/7/16
    Private MARK_SW As Short                         '05/7/16
    Private V01_SKIP_SW As Short                        '2012.02.26追加
    ''' <summary>
    ''' Both names in this comma list take the trailing As Single, so each starts at 0.
    ''' </summary>
    Private AS_TD_MAX, AS_TD_CNT As Single                     '2005/11/10

    '---------------------------
    '---------------------------

    Private PB_DT() As Common.TFDATA_MODULE.TFDATA              '穴あけﾃｰﾌﾞﾙの、項目データ

    Private BFIX As Common.BFIndex_MODULE.BFIndex                  '抜き穴ファイルのインデックス部 1997.04.05 
    Private bfdt As Common.TFDATA_MODULE.TFDATA

    '--- ３０項追加 2002/08/24 ---


    Private AS_TF_DT() As Common.TFDATA_MODULE.TFDATA
    Private MTYP() As Short                              'MTYPE
    Private MCOL() As Short                              'MCOL
    Private BP_TBL() As Single
    Private BP_B_NO() As Single
    Private BP_B_NM() As String
    ''' <summary>
    ''' A two-dimensional array. It stays Nothing until ReDim gives it both bounds.
    ''' </summary>
    Private M_PARA_BK(,) As Single
    Private Hidx() As Short
    '2003/01/23変更 ----------
    Private SX1, SX2, SY1, SY2 As Single                     '2003/01/23追加
    '-------------------------
    '２００７／１０／１２用設定
    Private Px1 As Single
    ''' <summary>
    ''' Like Px1, these coordinates and the margins below default to 0 until assigned.
    ''' </summary>
    Private Px2 As Single
    Private Py1 As Single
    Private Py2 As Single     '2007.10.17移設
    Private LMgn As Single
    Private TMgn As Single
    Private BMgn As Single
    Private RMgn As Single

    Private PreviewW As Single
    Private PreviewH As Single

    ''' <summary>
    ''' String fields start as Nothing until assigned.
    ''' </summary>
    Private HTblX As String               '穴テーブル数値
    Private HTblY As String
    ''' <summary>
    ''' As Short, these counters hold at most 32767. With integer overflow checks on, an increment
    ''' past that raises OverflowException.
    ''' </summary>
    Private ZumenCnt As Short                 '図面数
    Private LayCnt As Short                 'レイヤー数
    Private TNO As Short
    Private STNO As Short                 '2012.02.24追加
    Private LLNO As Short
    Private SLLNO As Short
    Private SOU_NO_TOP As Short                  '2005/08/12
    Private SOU_NO_MAX0 As Short             '2005/08/12
    Private GET_TNO_ZNM As Short             '2005/03/18
    Private GET_TNO_OFF As Short             '2005/11/18

    Private Ly_out As Boolean
    Private Ly_Inh As Boolean
    Private SaveHeight As Integer

    Private Hole_Parts_NM As String                   '2008.08.25追加
    Private SV_TF_DT() As Common.TFDATA_MODULE.TFDATA               '2008.09.12追記

    Private hpname As String

    'プレビュー用のロック状態を保存している配列 2010/05/28
    Private P_Start As Short
    Private EndFlg As Short
    Private ChenPr As Boolean
#End Region

#Region "コントロール配列作成"

#End Region

#Region "データプロパティ作成"

    '2015/03/25 小径エラー表示対応
    '2020/5/21 複数図面小径ローカル変数
#End Region
End Class
