Partial Class ONE_P
    Inherits System.Windows.Forms.Form
#Region "Windows フォーム デザイナで生成されたコード "
	Public WithEvents SOU As System.Windows.Forms.ComboBox
    Public WithEvents MSG111 As System.Windows.Forms.Label
    Public WithEvents RIN As System.Windows.Forms.GroupBox
    Public WithEvents _zh_6 As System.Windows.Forms.TextBox
	Public WithEvents _zh_5 As System.Windows.Forms.TextBox
	Public WithEvents _zh_4 As System.Windows.Forms.TextBox
	Public WithEvents LCUT As System.Windows.Forms.PictureBox
	Public WithEvents ROOT As System.Windows.Forms.PictureBox
    Public WithEvents L_LEN As System.Windows.Forms.Label
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents _LB_2 As System.Windows.Forms.Label
    Public WithEvents _LB_0 As System.Windows.Forms.Label
    Public WithEvents _LB_1 As System.Windows.Forms.Label
    Public WithEvents L_CUT As System.Windows.Forms.GroupBox
    Public WithEvents Timer1 As System.Windows.Forms.Timer
	Public WithEvents F_DC As System.Windows.Forms.ComboBox
	Public WithEvents _zh_3 As System.Windows.Forms.TextBox
	Public WithEvents _zh_2 As System.Windows.Forms.TextBox
	Public WithEvents _zh_1 As System.Windows.Forms.TextBox
	Public WithEvents _zh_0 As System.Windows.Forms.TextBox
    Public WithEvents _LBL_2 As System.Windows.Forms.Label
    Public WithEvents _LBL_1 As System.Windows.Forms.Label
    Public WithEvents _LBL_0 As System.Windows.Forms.Label
    Public WithEvents _LBL_6 As System.Windows.Forms.Label
    Public WithEvents inf_msg As System.Windows.Forms.Label
    Public WithEvents TEN_ZH As System.Windows.Forms.GroupBox
    Public WithEvents CAN_CMD As System.Windows.Forms.Button
    Public WithEvents CMD_GO As System.Windows.Forms.Button
    Public WithEvents GET0 As Microsoft.VisualBasic.Compatibility.VB6.RadioButtonArray
    Public WithEvents LB As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
    Public WithEvents LBL As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
    Public WithEvents ya As Microsoft.VisualBasic.Compatibility.VB6.ButtonArray
    Public WithEvents zh As Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray
#End Region 
End Class
