Partial Friend Class X_BUHIN_SRC
    Inherits Common.HasTfdataGraphics
#Region "Windows フォーム デザイナで生成されたコード "
    Public WithEvents _CMD_PRE_2 As System.Windows.Forms.Button
    Public WithEvents Label13 As System.Windows.Forms.Label
    Public WithEvents Label14 As System.Windows.Forms.Label
    Public WithEvents Fr1 As System.Windows.Forms.GroupBox
    Public WithEvents Label8 As System.Windows.Forms.Label
    Public WithEvents _Label1_0 As System.Windows.Forms.Label
    Public WithEvents COMB As Microsoft.VisualBasic.Compatibility.VB6.ComboBoxArray
    Public WithEvents FR4 As Microsoft.VisualBasic.Compatibility.VB6.GroupBoxArray
    Public WithEvents Label1 As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
    Public WithEvents Label4 As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
    Public WithEvents OP As Microsoft.VisualBasic.Compatibility.VB6.RadioButtonArray
    Public WithEvents ZH As Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray
#End Region
End Class
