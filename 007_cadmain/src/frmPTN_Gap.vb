' Declares a Windows form's designer-managed controls together with the form-level state its logic
' works on: area and gap arrays with their counts, layer numbers, update and initialization flags,
' and a text buffer. The constructor builds the controls under an initialization flag, and Dispose
' releases the designer component container before the base form is disposed.
Option Strict Off
Option Explicit On

Imports Common
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class frmPTN_Gap
	Inherits System.Windows.Forms.Form

#Region "Windows フォーム デザイナによって生成されたコード "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		' The flag stays True only while InitializeComponent runs, so any code that checks it can
		' tell control setup apart from later changes.
		IsInitializing = True
		'この呼び出しは、Windows フォーム デザイナで必要です。
		InitializeComponent()
		IsInitializing = False
	End Sub
	'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		' Owned components are released only on an explicit Dispose, where Disposing is True, and
		' not during finalization.
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		' Runs in both cases and after the components cleanup, so the base Form always gets its
		' own dispose step last.
		MyBase.Dispose(Disposing)
	End Sub
	'Windows フォーム デザイナで必要です。
	Private components As System.ComponentModel.IContainer
	Public ToolTip1 As System.Windows.Forms.ToolTip
    Public WithEvents CmdPPut As System.Windows.Forms.Button
    Public WithEvents CmdPGet As System.Windows.Forms.Button
	Public WithEvents GSync As System.Windows.Forms.CheckBox
    Public WithEvents _RtGCmb_1 As System.Windows.Forms.ComboBox
    Public WithEvents _RtGCmb_0 As System.Windows.Forms.ComboBox
    Public WithEvents PtnDCmb As System.Windows.Forms.ComboBox
    Public WithEvents VStCmb As System.Windows.Forms.ComboBox
    Friend WithEvents updACno As System.Windows.Forms.DomainUpDown
    Friend WithEvents updAno As System.Windows.Forms.DomainUpDown
    Friend WithEvents updCno As System.Windows.Forms.DomainUpDown
    Friend WithEvents VSGap As System.Windows.Forms.VScrollBar
#End Region

    ''' <summary>
    ''' Set by the constructor around InitializeComponent, and False once designer setup has
    ''' finished.
    ''' </summary>
    Dim IsInitializing As Boolean
    ' 面積区画情報
    Dim tara() As Structures_MODULE.AreaDRC
    ' 面積区画数(NO TARA)
    Dim notara As Short
    Dim nara As Short

    ' ギャップ情報
    Dim tgap() As DRCGAP_MODULE.DRCGAP
    ' ギャップ数(NO TARA)
    Dim notgap As Short
    Dim ngap As Short
    ' 現在の層番号
    Dim curlay As Short
    Dim toplay As Short
    ' データ取り込み画面での選択
    Dim menutp As Short
    ' アップデート フラグ
    Dim UpdFlg As Boolean
    Dim prmid As Short
    Dim unlflg As Boolean

    ' ギャップテーブルID 1999/09/14
    Dim gapid As Short

    ' 枠番号テーブル 1999/09/14
    Dim dctb() As Short
    Dim dupf() As Short
    Dim dupt() As Short

    Dim dutb() As Short
    Dim inh As Boolean
    Dim init As Boolean
    '--データ生成関係----------------------------------'99.06.23
    Dim txtBuf() As String
    Dim txtLine As Short
    '---------------------------------------------------'99.06.23


    'エリ区画に展開する為の設定値
    Dim AutoPara As Common.AutoRoot_MODULE.AutoRoot

    Const ARP As String = "arp"
    Dim sv_txt As String            'データを一覧表示させる為の記憶変数 2002/12/09
    Dim ItemSet As Integer
    Dim sv_L As Integer
    ' V4.0.0.0-31
    Dim SetKind As Short

    Dim AutoUp As Short

    '-----------------------------------------------'03.06.30
    Const SEIDO = 100000
    Dim ClrIdx As Integer
    Dim EditIndex As Integer 'DataGridViewの編集用インデックス V6.0.0.0#107
    '-----------------------------------------------'03.06.30
End Class
