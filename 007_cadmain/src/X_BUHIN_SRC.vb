' Declares the designer half of a Windows Forms dialog built on Common.HasTfdataGraphics: its
' controls, the state its handlers share, and layout constants for 24-, 36- and 16-row parts
' tables. The constructor runs the base constructor and then InitializeComponent, so the control
' fields stay Nothing until that call returns. Dispose releases the components container and then
' calls the base class. Option Strict Off lets this class narrow values implicitly, for example
' from Double to Short.
Option Strict Off
Option Explicit On
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class X_BUHIN_SRC
	Inherits Common.HasTfdataGraphics

	'Windows フォーム デザイナーで必要です。
	Private components As System.ComponentModel.IContainer

	Public ToolTip1 As System.Windows.Forms.ToolTip
	''' <summary>
	''' WithEvents makes each field a property, so assigning a new control to it moves any
	''' Handles-clause handlers from the old control to the new one.
	''' </summary>
	Public WithEvents _OP_2 As System.Windows.Forms.RadioButton
	Public WithEvents _OP_1 As System.Windows.Forms.RadioButton
	Public WithEvents _OP_0 As System.Windows.Forms.RadioButton
	Public WithEvents _FR4_0 As System.Windows.Forms.GroupBox
	Public WithEvents _CMD_SRC_0 As System.Windows.Forms.Button
	Public WithEvents _COMB_1 As System.Windows.Forms.ComboBox
	Public WithEvents _COMB_0 As System.Windows.Forms.ComboBox
	Public WithEvents _ZH_1 As System.Windows.Forms.TextBox
	Public WithEvents _ZH_0 As System.Windows.Forms.TextBox
	Public WithEvents _CMD_SRC_1 As System.Windows.Forms.Button
	Public WithEvents Label6 As System.Windows.Forms.Label
	Public WithEvents Label5 As System.Windows.Forms.Label
	Public WithEvents _Label4_5 As System.Windows.Forms.Label
	Public WithEvents _Label4_2 As System.Windows.Forms.Label
	Public WithEvents _Label4_1 As System.Windows.Forms.Label
	Public WithEvents _Label4_0 As System.Windows.Forms.Label
	Public WithEvents FRM1 As System.Windows.Forms.GroupBox
	Public WithEvents Command1 As System.Windows.Forms.Button
	Public WithEvents CMD_B_DISP As System.Windows.Forms.Button
	Public WithEvents B_NM As System.Windows.Forms.Label
	Public WithEvents p1 As System.Windows.Forms.Panel
	Public WithEvents Frame1 As System.Windows.Forms.Panel
	Public WithEvents Timer1 As System.Windows.Forms.Timer
	Public WithEvents _CMD_2 As System.Windows.Forms.Button
	Public WithEvents _CMD_1 As System.Windows.Forms.Button
	Public WithEvents _LV1_ColumnHeader_1 As System.Windows.Forms.ColumnHeader
	Public WithEvents _LV1_ColumnHeader_2 As System.Windows.Forms.ColumnHeader
	Public WithEvents _LV1_ColumnHeader_3 As System.Windows.Forms.ColumnHeader
	Public WithEvents _LV1_ColumnHeader_4 As System.Windows.Forms.ColumnHeader
	Public WithEvents _LV1_ColumnHeader_7 As System.Windows.Forms.ColumnHeader
	Public WithEvents _LV1_ColumnHeader_8 As System.Windows.Forms.ColumnHeader
	Public WithEvents _LV1_ColumnHeader_9 As System.Windows.Forms.ColumnHeader
	Public WithEvents LV1 As System.Windows.Forms.ListView
	Public WithEvents _CMD_0 As System.Windows.Forms.Button
	Public WithEvents _CMD_3 As System.Windows.Forms.Button
	Public WithEvents _CMD_4 As System.Windows.Forms.Button
	Public WithEvents _OptWaku_0 As System.Windows.Forms.RadioButton
	Public WithEvents _OptWaku_1 As System.Windows.Forms.RadioButton
	Public WithEvents _OptWaku_2 As System.Windows.Forms.RadioButton
	Public WithEvents FR13 As System.Windows.Forms.GroupBox
	Public WithEvents _OptA4A3_0 As System.Windows.Forms.RadioButton
	Public WithEvents _OptA4A3_1 As System.Windows.Forms.RadioButton
	Public WithEvents FR12 As System.Windows.Forms.GroupBox
	Public WithEvents _Opt6_0 As System.Windows.Forms.RadioButton
	Public WithEvents _Opt6_1 As System.Windows.Forms.RadioButton
	Public WithEvents FR11 As System.Windows.Forms.GroupBox
	Public WithEvents _CMD_PRE_0 As System.Windows.Forms.Button
	Public WithEvents _CMD_PRE_1 As System.Windows.Forms.Button
	''' <summary>
	''' Friend, unlike the Public fields above, makes the check box reachable only from inside this
	''' assembly.
	''' </summary>
	Friend WithEvents Chk_TAN As System.Windows.Forms.CheckBox

	''' <summary>
	''' VB runs field initializers right after MyBase.New and before InitializeComponent, so each
	''' form instance has its own Printer2008 from the start.
	''' </summary>
	Private Printer As New Common.Printer2008

	Private MN_DOT_SIZE As Single
	Private MN_POL_ZXC As Single
	Private MN_POL_ZYC As Single
	Private first_sw As Short
	Private back_text As String
	Private ITEMX As System.Windows.Forms.ListViewItem
	Private READ_OK_SW As Short
	Private DISP_ITEM As String
	Private DISP_B_RT As Single
	Private H_CNT As Short
	Private M_CNT As Short
	Private ADD_CAP As String
	Private RT As Single
	Private listViewItemSorter As Common.ListViewItemComparer
	Private LV1_Cnt As Short
	Private LV1_Clicked As Boolean

	Private M_Index As Single
	Private M_Face As Short
	Private Pr_Cnt As Short

	''' <summary>
	''' A VB array bound is the highest index, so SYU_TBL(99) holds 100 strings, indices 0 to 99,
	''' each Nothing until set.
	''' </summary>
	Private SYU_TBL(99) As String

	''' <summary>
	''' By the same rule, CMD(4) has five slots, CMD_SRC(1) has two and CMD_PRE(2) has three, and
	''' every slot starts as Nothing.
	''' </summary>
	Private CMD_SRC(1) As System.Windows.Forms.Button
	Private CMD(4) As System.Windows.Forms.Button
	Private CMD_PRE(2) As System.Windows.Forms.Button

	Private Opt6(1) As System.Windows.Forms.RadioButton
	Private OptA4A3(1) As System.Windows.Forms.RadioButton
	Private OptWaku(2) As System.Windows.Forms.RadioButton

	''' <summary>
	''' PF_IX has a fixed 300 slots, but PB_IX and PB_DT have no bound and stay Nothing until they
	''' are given a size.
	''' </summary>
	Private PF_IX(299) As Common.TFIndex
	Private PB_IX() As Common.BFIndex_MODULE.BFIndex
	Private PB_DT() As Common.TFDATA_MODULE.TFDATA
	Private bfdt As Common.TFDATA_MODULE.TFDATA

	''' <summary>
	''' These three arrays are also unsized, so reading their Length before they are allocated
	''' raises a NullReferenceException.
	''' </summary>
	Private PTN24() As PData
	Private PTN36() As PData
	Private PTN16() As PData
	Private Page As Integer
	Private N1 As Integer
	Private N2 As Integer
	Private N3 As Integer

	Private bx1 As Double ' 部品表の基準座標
	Private by1 As Double ' 部品表の基準座標
	Private bx2 As Double ' 部品表の基準座標
	Private by2 As Double ' 部品表の基準座標

	'================================ 定数定義 ===============================

	Const cLft As Single = 15 'cld左
	Const cTop As Single = 13 'cld上
	''' <summary>
	''' Each table uses a cell width, a cell height and a title height: the 24-row table has 89 by
	''' 63 cells under a title 5 high, the 36-row table 60 by 40, and the 16-row table 180 by 40.
	''' </summary>
	Const cWth24 As Single = 89 'Cells の幅  ---   24段部品表
	Const cHgt24P As Single = 63 'Cells の高さ ---   24段部品表
	Const cHgt24T As Single = 5 'Cells の高さ ---   24段部品表タイトル
	Const cWth36 As Single = 60 'Cells の幅  ---   36段部品表
	Const cHgt36P As Single = 40 'Cells の高さ ---   36段部品表
	Const cHgt36T As Single = 5 'Cells の高さ ---   36段部品表タイトル
	Const cWth16 As Single = 180 'Cells の幅  ---   16段部品表
	Const cHgt16P As Single = 40 'Cells の高さ ---   16段部品表
	Const cHgt16T As Single = 5 'Cells の高さ ---   16段部品表タイトル
	''' <summary>
	''' The font size needs Single because 10.5 is fractional.
	''' </summary>
	Const cTextFont As Single = 10.5 '表の文字フォントサイズ
	Const cTextMgn As Short = 1 '表の文字用マージン（内部余白）
	Const cdP As Short = 100 '標準枠図書き出し基準座標

	''' <summary>
	''' The base class must be constructed first so that HasTfdataGraphics is ready before
	''' InitializeComponent runs.
	''' </summary>
	<System.Diagnostics.DebuggerNonUserCode()> _
	Public Sub New()
		MyBase.New()
		InitializeComponent()
	End Sub

	'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
	<System.Diagnostics.DebuggerNonUserCode()> _
	Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
		' Disposing is True only for an explicit Dispose call, and components can be Nothing, so
		' both are checked.
		If Disposing AndAlso components IsNot Nothing Then
			components.Dispose()
		End If
		' The base call runs in every case, so the form's own resources are released even when the
		' container step is skipped.
		MyBase.Dispose(Disposing)
	End Sub

End Class
