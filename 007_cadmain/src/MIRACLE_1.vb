' Declares the fields and constants of the main Windows Forms form: numbered menu-slot constants,
' layout offsets, and the switches, paths and names the form holds for its lifetime. No code runs
' here, so each field starts at its language default until assigned: 0 for Short and Single, False
' for Boolean, and Nothing for strings, objects and arrays.
Imports VB = Microsoft.VisualBasic
Imports cad_if有償版
Imports Common.DialogUtility

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class MIRACLE_1
	Inherits System.Windows.Forms.Form
#Region "Windows フォーム デザイナによって生成されたコード "
	'Windows フォーム デザイナで必要です。
	Private components As System.ComponentModel.IContainer
	Public ToolTip1 As System.Windows.Forms.ToolTip
	'追加 2011/07/25
	''メインメニューページの宣言
#End Region

	''' <summary>
	''' Slot numbers run contiguously from 0 to 35, with separator entries at 3, 11, 23 and 30, so
	''' inserting a slot means renumbering every constant after it.
	''' </summary>
	Private Const MENU_OPEN As Integer = 0
	Private Const MENU_PRINT As Integer = 1
	Private Const MENU_SAVE As Integer = 2

	Private Const MENU_SEPA1 As Integer = 3

	Private Const MENU_ZOOMA As Integer = 4
	Private Const MENU_ZOOMI As Integer = 5
	Private Const MENU_ZOOMO As Integer = 6
	Private Const MENU_REDRW As Integer = 7
	Private Const MENU_DRWMD As Integer = 8

	Private Const MENU_VIEW3 As Integer = 9
	Private Const MENU_VIEW3_2 As Integer = 10
	Private Const MENU_SEPA2 As Integer = 11

	Private Const MENU_CONDC As Integer = 12
	Private Const MENU_PROP As Integer = 13
	Private Const MENU_NETSR As Integer = 14
	Private Const MENU_NETLS As Integer = 15
	Private Const MENU_RATS As Integer = 16
	Private Const MENU_PARTN As Integer = 17
	Private Const MENU_SIGNT As Integer = 18
	Private Const MENU_VGDSP As Integer = 19
	Private Const MENU_PARTL As Integer = 20
	Private Const MENU_PARTF As Integer = 21
	Private Const MENU_NAMEF As Integer = 22

	Private Const MENU_SEPA3 As Integer = 23
	Private Const MENU_APATR As Integer = 24
	Private Const MENU_MEAS As Integer = 25
	Private Const MENU_MEDIT As Integer = 26
	Private Const MENU_SURFACE As Integer = 27
	Private Const MENU_GRAY As Integer = 28
	Private Const MENU_CAP As Integer = 29

	Private Const MENU_SEPA4 As Integer = 30

	Private Const MENU_SIMYU As Integer = 31
	Private Const MENU_SIMLS As Integer = 32
	Private Const MENU_PARTC As Integer = 33
	Private Const MENU_PCSW As Integer = 34
	Private Const MENU_HOLEV As Integer = 35

	' GRDframe の位置: メニューバーの下端と、ツールバー非表示時のフォーム右端からの空き
	Private Const APPS_MENU_POS As Integer = 24
	Private Const APPS_MENU_SIZE As Integer = 45

	'追加 2009/12/15

	Public IsInitializing As Boolean
	Public IsCLDInitializing As Boolean
	Dim BK_msg_no As Short
	''' <summary>
	''' Like the other Short switches here, this starts at 0, so code testing it sees 0 until
	''' something sets it.
	''' </summary>
	Dim first_sw As Short
	Dim back_text As String
	Dim X_SELL As Object
	Dim CNT_T As Short
	Dim M_Width As Single
	Dim M_Top As Single
	Dim M_Left As Single
	Dim M_Height As Single

	Dim JPCA_SW As Short    '2007/11/01 JPCAファイル出力モード追加
	Dim UN_DO_DO_SW As Short  '戻るボタン判定Sw追加 2009/03/30
	Dim VS1_SKP_SW As Short
	Dim MDI_START_SW As Short   '2013/06/29
	Dim COMP_FILE_NAME As String    '2014/09/02 立ち上げたときに比較するため
	Dim COMP_SW As Short
	Dim FORM_LOAD_SW As Short

	Dim BTN_LOAD_MAX As Short

	Dim MSG_NO As Short
	Dim PR_X As Single
	Dim PR_Y As Single
	Dim PR_MAX As Single

	'2017/09/20 タッチパネル化
	Dim DRAG_SW As Short
	Public CR_DATA As String
	Public CR_NAME As String
	Public CR_KDATA As String
	Public CR_KNAME As String
	Public CR_PRM As String
	Public CR_SYS As String
	Public CR_DDATA As String
	Public CR_DFLAG As Boolean

	Public CR_INOUT As Short

	Private CR_TDR As String
	'追加 2014/06/12
	Private hConsole As Integer
	Public CR_ORG As String
	Public CR_ORG_NAME As String
	Public CR_NEW As String
	Public CR_NEW_NAME As String
	Public CR_PUT As String
	Public CR_PUT_NAME As String

	Public CR_CMPFLAG As Short
	''' <summary>
	''' Typed As Object, so either field accepts any value and member access through it is
	''' late-bound, resolved only at run time.
	''' </summary>
	Public PID As Object
	Public PIDdsn As Object
	''' <summary>
	''' Equals the Win32 ShowWindow value that shows a window at its normal size and position.
	''' </summary>
	Public Const SW_SHOWNORMAL As Short = 1
	Dim NCINT As NC_INTER
	''' <summary>
	''' Declared without bounds, so TNet and TSItem stay Nothing until ReDim'd, and indexing or For
	''' Each over them before that throws.
	''' </summary>
	Dim TNet() As TNETPARA
	Public TSItem() As ToolStripItem    'メニューバー分の配列
	Public OTSItem As ToolStripMenuItem     'メニューバー比較用
	Public ContextMenuPosition As Point     'コンテキスト位置

	Private _scroll_Skip As Boolean

End Class
