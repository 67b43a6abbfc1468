Partial Friend Class Mountmain
	Inherits System.Windows.Forms.Form
#Region "Windows フォーム デザイナ生成コード "

	Public WithEvents L3 As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
	Public WithEvents L4 As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
	Public WithEvents L5 As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
	Public WithEvents L6 As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
	Public WithEvents Lb2 As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
	Public WithEvents Lbl1 As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
	Public WithEvents Lbname As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
	Public WithEvents Lbnum As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
#End Region 
End Class
