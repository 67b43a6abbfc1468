<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class HOLE_OTHR
	Inherits System.Windows.Forms.Form
#Region "Windows フォーム デザイナで生成されたコード "

	<System.Diagnostics.DebuggerNonUserCode()> _
	Public Sub New()
		MyBase.New()
		'フォームのコンストラクト用コード
		InitializeComponent()
	End Sub
	'Form は dispose をオーバーライドしてコンポーネント一覧をクリーンアップします。
	<System.Diagnostics.DebuggerNonUserCode()> _
	Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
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
	Public WithEvents _zh_11 As System.Windows.Forms.TextBox
	Public WithEvents _zh_12 As System.Windows.Forms.TextBox
	Public WithEvents _zh_13 As System.Windows.Forms.TextBox
	Public WithEvents _zh_14 As System.Windows.Forms.TextBox
	Public WithEvents _zh_15 As System.Windows.Forms.TextBox
	Public WithEvents _zh_10 As System.Windows.Forms.TextBox
	Public WithEvents _zh_16 As System.Windows.Forms.TextBox
	Public WithEvents _zh_17 As System.Windows.Forms.TextBox
	Public WithEvents _zh_18 As System.Windows.Forms.TextBox
	Public WithEvents V1 As System.Windows.Forms.VScrollBar
	Public WithEvents _Label11_2 As System.Windows.Forms.Label
	Public WithEvents _NA_7 As Microsoft.VisualBasic.PowerPacks.RectangleShape
	Public WithEvents _PLB_3 As System.Windows.Forms.Label
	Friend WithEvents updNo As System.Windows.Forms.NumericUpDown
	Friend WithEvents Label13 As System.Windows.Forms.Label
	Friend WithEvents Label14 As System.Windows.Forms.Label
	Friend WithEvents CMD_MNext As System.Windows.Forms.Button
	Friend WithEvents IpPara As System.Windows.Forms.GroupBox
#End Region

	Private first_sw As Short
	Private back_text As String
	Private ZOK_NO As Single
	Private NUKI_NO As Single
	Private S_P As Object
	Private E_P As Single
	Private MAX_ZH As Object
	Private UPDA_SW As Short
	Private BR_SW As Short
	Private sv_width As Single
	Private SV_DCD As Short
	Private ttl As String
	Private BL_SW As Short
	Private RR1 As Single
	Private KESEN_SW As Short
	Private IPfnm As String
	Private IP As Common.IpPara
	Private wl As Double
	Private IPWdt As Single
	Private IPHgt As Single
	Private Rfrsh As Short
	Private Back_Drag As Short
	Private Const CALCVAL As Integer = 100000
	Private IPokno(1) As System.Windows.Forms.Button
	Private Txt1(3) As System.Windows.Forms.TextBox
	Private NA(7) As Microsoft.VisualBasic.PowerPacks.RectangleShape
	Private CL(3) As Microsoft.VisualBasic.PowerPacks.RectangleShape
	Private bq As Double
End Class
