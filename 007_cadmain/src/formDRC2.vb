' Declares the designer-managed half of a Windows Forms form: its child panels, buttons, progress
' bars, list box and check boxes, a BackgroundWorker, and the private state that the form's other
' partial code shares. That state includes per-report arrays, layer and hole tables,
' error-coordinate stores and check-box group lists. Only the constructor and Dispose have bodies
' here. The constructor builds the controls through InitializeComponent, and Dispose releases the
' component container before the base form.
Option Strict Off
Option Explicit On
Imports Common
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class formDRC2

    Inherits System.Windows.Forms.Form

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets methods bind to these controls' events with Handles clauses.
    ''' </summary>
    Friend WithEvents fraCommand2 As System.Windows.Forms.Panel
    Friend WithEvents pgs_item As System.Windows.Forms.ProgressBar
    Friend WithEvents pgs_total As System.Windows.Forms.ProgressBar
    Friend WithEvents cmdSave As System.Windows.Forms.Button
    Friend WithEvents cmdDown As System.Windows.Forms.Button
    Friend WithEvents cmdUp As System.Windows.Forms.Button
    Friend WithEvents btnAllUnCheck As System.Windows.Forms.Button
    Friend WithEvents cmdDel As System.Windows.Forms.Button
    Friend WithEvents btnAllCheck As System.Windows.Forms.Button
    Friend WithEvents cmdAdd As System.Windows.Forms.Button
    Friend WithEvents lbl_total As System.Windows.Forms.Label
    Friend WithEvents lbl_item As System.Windows.Forms.Label
    Friend WithEvents chk_svia As System.Windows.Forms.CheckBox
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents CheckGroup_5 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckGroup_4 As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' A BackgroundWorker raises its DoWork event on a thread-pool thread, so handlers for it must
    ''' not touch these controls directly.
    ''' </summary>
    Friend WithEvents bgWorker As System.ComponentModel.BackgroundWorker
    Friend WithEvents Pnl_ErrList As System.Windows.Forms.Panel
    Friend WithEvents ListRErr As System.Windows.Forms.ListBox
    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents OpenHelp As System.Windows.Forms.Panel
    Public WithEvents _lblPrompt_0 As System.Windows.Forms.Label
    Public WithEvents cmdResult As System.Windows.Forms.Button

    Dim IsInitializing As Boolean
    '2005/12/06
    Private _scrollsize As Integer = 1
    '
    Dim prno(3) As Short                    'レポート時の用紙の向き
    ''' <summary>
    ''' VB sizes arrays by upper bound, so prno, UpdFlg and rsltyp each hold four elements, indices
    ''' 0 to 3.
    ''' </summary>
    Dim UpdFlg(3) As Boolean                'レポート用紙の向きの更新フラグ
    '*** 2003/10/07 ***
    Private elayBgn(255) As Integer
    ''' <summary>
    ''' elayBgn and elayEnd are paired tables of 256 entries each, indices 0 to 255.
    ''' </summary>
    Private elayEnd(255) As Integer
    '***********************
    ' "BUF"のワーニング と"BUF"のエラーエリアサイズ

    ' *** 2003.04.14 menu functions
    Private rsltyp(3) As Short
    Private inhibit As Boolean                 'MAKE中止
    Const errcol As Integer = &HFF ' red
    Const nercol As Integer = &H8000
    ''' <summary>
    ''' nexcol is zero.
    ''' </summary>
    Const nexcol As Integer = &H0 ' 黒 2013/07/06 追加 パターン間、改版幅、楕円化

    ' *** レポート関連
    Private ReportText As New ArrayList

    '/// 内部リストデータ保管用
    Private ListData As ListData = New ListData(Nothing)
    Public GapView As Boolean   '表示可否のステータス保存    2012/06/25


    Private frmType As Integer '帳票プレビューフォーム表示タイプ 0:DRC 1:DRC2 2:DRC3

    ''' <summary>
    ''' A Dictionary holds each error-type key once, so calling Add again with an existing key
    ''' throws, while assigning through the indexer replaces the stored coordinates.
    ''' </summary>
    Private ErrPos As New Dictionary(Of String, Structures_MODULE.XY00)  ' エラー箇所の座標情報   エラー種別をキーにエラー座標を保持

    ''' <summary>
    ''' No size is given here, so this array stays Nothing until some code allocates it.
    ''' </summary>
    Private ErrPosList() As Structures_MODULE.XY00      ' 2013/08/21 DRC除外  除外対象エリアの座標情報（グリッドに表示した順序で保持）

    Dim WorKRt As Integer
    '２ｎ層Cadwin DRCにて使用(2012.04.10)
    'Gerber取り込み時のみ使用
    Private _id1 As Short                      ' 面番号
    Private _Clip1 As Integer                  ' レイヤー
    Private _narea1 As Integer                 ' 外形の数値
    Private _area1() As VecTbl                 ' レイヤの外形情報
    '穴情報
    Private _nsig1 As Integer                  ' 穴数
    Private _sig1() As RecTbl                  ' 穴
    Private _gap1(,) As Single                  ' 検定開始(文字)
    Private _dcd1(,) As Short                   ' 検定開始(数字)

    Private _svia1 As Integer                  ' 検定途中()


    '２面上の情報はインポート時とDRC検定時で値が異なるため、DRC検定時用の２面情報を持つ。
    '２面上の情報
    Private _gap2(,) As Single                  ' 検定開始(文字)
    Private _dcd2(,) As Short                   ' 検定開始(数字)
    ''' <summary>
    ''' Unlike _area1 and _sig1, these start as one-element arrays, so they are never Nothing before
    ''' first use.
    ''' </summary>
    Private _area2() As VecTbl = New VecTbl(0) {} ' レイヤの外形情報
    Private _SIG2() As RecTbl = New RecTbl(0) {}  ' 穴数


    ' *** ﾁｪｯｸﾎﾞｯｸｽｸﾞﾙｰﾌﾟ>

    Dim Lay3 As Byte


    ''' <summary>
    ''' Both lists are created empty at construction, so code can add to them without a null check.
    ''' </summary>
    Private CheckGroup As New List(Of CheckBox)            'チェックボックスグループ
    Private DRC3GroupTyp As New List(Of Integer)           'チェックボックスグループ表示順序

    ''' <summary>
    ''' The five group codes run from 1 to 5 and are distinct, so each can serve as a unique key or
    ''' order value.
    ''' </summary>
    Const GROUP_LAND As Integer = 1        'ランド間
    Const GROUP_PART As Integer = 2        '部品接触
    Const GROUP_PATTERN As Integer = 3     'パターン
    Const GROUP_SILK As Integer = 4        'シルク（改版幅）
    Const GROUP_HOLE As Integer = 5        '穴
    '****************************

    Dim GBHelp As New Help

    Private OpenHelpNo As Integer                       '2010/12/14 リボン整理  対象項目へジャンプした画面を表示する番号

    ''' <summary>
    ''' Field initializers run before this body, so the lists, dictionary and Help instance already
    ''' exist when InitializeComponent builds the controls.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block ensures the base form is disposed even if disposing the components
        ' throws.
        Try
            ' When disposing is False the call comes from finalization, so managed components are
            ' left alone.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub
End Class
