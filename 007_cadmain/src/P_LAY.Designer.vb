<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class P_LAY
	Inherits System.Windows.Forms.Form
#Region "Windows フォーム デザイナで生成されたコード "

	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
        'この呼び出しは、Windows フォーム デザイナで必要です。
		InitializeComponent()
	End Sub
	'フォームが Dispose をオーバーライドしてコンポーネント一覧をクリーンアップします。
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	'Windows フォーム デザイナで必要です。
	Private components As System.ComponentModel.IContainer
	Public ToolTip1 As System.Windows.Forms.ToolTip
    Public WithEvents _SNAME_0 As System.Windows.Forms.ComboBox
    Public WithEvents _TP_BT_0 As System.Windows.Forms.ComboBox
	Public WithEvents VS1 As System.Windows.Forms.VScrollBar
    Public WithEvents _TP_BT_1 As System.Windows.Forms.ComboBox
    Public WithEvents _R_NO_0 As System.Windows.Forms.Label
    Public WithEvents _R_NO_1 As System.Windows.Forms.Label
    Public WithEvents _R_NO_2 As System.Windows.Forms.Label
    Public WithEvents _R_NO_3 As System.Windows.Forms.Label
    Public WithEvents _R_NO_4 As System.Windows.Forms.Label
    Public WithEvents _R_NO_5 As System.Windows.Forms.Label
    Public WithEvents _R_NO_6 As System.Windows.Forms.Label
    Public WithEvents _RONRI_TabPage0 As System.Windows.Forms.TabPage
    Public WithEvents _R_NM_6 As System.Windows.Forms.Label
    Public WithEvents _R_NM_5 As System.Windows.Forms.Label
    Public WithEvents _R_NM_4 As System.Windows.Forms.Label
    Public WithEvents _R_NM_3 As System.Windows.Forms.Label
    Public WithEvents _R_NM_2 As System.Windows.Forms.Label
    Public WithEvents _R_NM_1 As System.Windows.Forms.Label
    Public WithEvents _R_NM_0 As System.Windows.Forms.Label
    Public WithEvents _RONRI_TabPage1 As System.Windows.Forms.TabPage
    Public WithEvents RONRI As System.Windows.Forms.TabControl
    Public WithEvents imgSwap As System.Windows.Forms.PictureBox
    Public WithEvents lblSwap As System.Windows.Forms.Label
    Public WithEvents _FC_6 As System.Windows.Forms.Label
    Public WithEvents _FC_5 As System.Windows.Forms.Label
    Public WithEvents _FC_4 As System.Windows.Forms.Label
    Public WithEvents _FC_3 As System.Windows.Forms.Label
    Public WithEvents _FC_2 As System.Windows.Forms.Label
    Public WithEvents _FC_1 As System.Windows.Forms.Label
    Public WithEvents _FC_0 As System.Windows.Forms.Label
    Public WithEvents _LC_6 As System.Windows.Forms.Label
    Public WithEvents _LC_5 As System.Windows.Forms.Label
    Public WithEvents _LC_4 As System.Windows.Forms.Label
    Public WithEvents _LC_3 As System.Windows.Forms.Label
    Public WithEvents _LC_2 As System.Windows.Forms.Label
    Public WithEvents _LC_1 As System.Windows.Forms.Label
    Public WithEvents _LC_0 As System.Windows.Forms.Label
    Public WithEvents _PN_L_6 As System.Windows.Forms.Label
    Public WithEvents _PN_L_5 As System.Windows.Forms.Label
    Public WithEvents _PN_L_4 As System.Windows.Forms.Label
    Public WithEvents _PN_L_3 As System.Windows.Forms.Label
    Public WithEvents _PN_L_2 As System.Windows.Forms.Label
    Public WithEvents _PN_L_1 As System.Windows.Forms.Label
    Public WithEvents GR_L As System.Windows.Forms.Label
    Public WithEvents _NAI_L_3 As System.Windows.Forms.Label
	Public DialogFont As System.Windows.Forms.FontDialog
	Public DialogColor As System.Windows.Forms.ColorDialog
	Public DialogPrint As System.Windows.Forms.PrintDialog
#End Region

	Private Fm_cmd(-1) As System.Windows.Forms.Button
	Private sou(-1) As System.Windows.Forms.Button
	Private first_sw As Short
	Private back_text As String
	Private INS_SW As Short
	Private NAI_MAX As Short
	Private PNO_MAX As Short
	Private LON_NO(65) As String
	Private P_L(65, 255) As Short
	Private L_Z(65, 255) As Short
	Private L_CL(65, 255) As Integer
	Private L_CF(65, 255) As Integer
	Private W_PNO As Short
	Private W_LNO As Short
	Private W_ZOK As Short
	Private L_PRC_SW As Short
	Private BL_PRC_SW As Short
	Private BK_COL_IND As Short
	Private UP_PCNV_SW As Short
	Private BK_IND As Short
	Private BPL_TBL(65) As Common.P_TBL_MODULE.P_TBL
	Private BPCNV() As Common.PC_TBL
	Private BPLR(64) As Byte
	Private BPLR0(64) As Byte
	Private PLAY_F_NM As String
	Private EXT0(3) As Short
	Private EXT(3) As Short
	Private RND_SW As Short
	Private pl_wk(,) As Short
	Private REDRAW_SW As Short
	Private ZOKU_MAP(320) As Short
	Private UNDO_SW As Short
	Public COL_TP As Short
	Public W_COLL As Integer
	Public W_COLF As Integer
	Private Henkou_Flg As Byte
	Private sw_id As Short
	Private sw_no(2) As Short
	Private sw_bc As Integer
	Private sw_fc As Integer
	Private txtBuf As ArrayList
	Private txtHead As Short
End Class
