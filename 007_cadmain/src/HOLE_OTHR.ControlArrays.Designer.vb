Partial Friend Class HOLE_OTHR
    Inherits System.Windows.Forms.Form
#Region "Windows フォーム デザイナで生成されたコード "
    Public WithEvents SMBG As common.NewSSPanel
    Public WithEvents _zh_2 As System.Windows.Forms.TextBox
    Public WithEvents _JIKU_0 As System.Windows.Forms.RadioButton
    Public WithEvents _JIKU_1 As System.Windows.Forms.RadioButton
    Public WithEvents _LN_0 As Microsoft.VisualBasic.PowerPacks.LineShape
    Public WithEvents _XJ_2 As Microsoft.VisualBasic.PowerPacks.LineShape
    Public WithEvents _XJ_1 As Microsoft.VisualBasic.PowerPacks.LineShape
    Public WithEvents _YJ_1 As Microsoft.VisualBasic.PowerPacks.LineShape
    Public WithEvents _YJ_2 As Microsoft.VisualBasic.PowerPacks.LineShape
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents _LN_2 As Microsoft.VisualBasic.PowerPacks.LineShape
    Public WithEvents _LN_1 As Microsoft.VisualBasic.PowerPacks.LineShape
    Public WithEvents _YJ_0 As Microsoft.VisualBasic.PowerPacks.LineShape
    Public WithEvents _XJ_0 As Microsoft.VisualBasic.PowerPacks.LineShape
    Public WithEvents h2 As Microsoft.VisualBasic.PowerPacks.OvalShape
    Public WithEvents h1 As Microsoft.VisualBasic.PowerPacks.OvalShape
    Public WithEvents CHK_H As System.Windows.Forms.GroupBox
    Public WithEvents CMD_NEXT As System.Windows.Forms.Button
    Public WithEvents JIKU As Microsoft.VisualBasic.Compatibility.VB6.RadioButtonArray
    Public WithEvents LB As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
    Public WithEvents LBL As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
    Public WithEvents LL As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
    Public WithEvents LN As Common.LineShapeArray
    Public WithEvents Label11 As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
    Public WithEvents LenOP As Microsoft.VisualBasic.Compatibility.VB6.RadioButtonArray
    Public WithEvents MR_SW As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
    Public WithEvents PLB As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
    Public WithEvents PLS1 As Common.LineShapeArray
    Public WithEvents PULS As Common.LineShapeArray
    Public WithEvents XJ As Common.LineShapeArray
    Public WithEvents YJ As Common.LineShapeArray
    Public WithEvents ZH_SEL As Microsoft.VisualBasic.Compatibility.VB6.RadioButtonArray
    Public WithEvents zahyo As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
    Public WithEvents zh As Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray
    Public WithEvents EN As Common.OvalShapeArray
    Public WithEvents ShapeContainer3 As Microsoft.VisualBasic.PowerPacks.ShapeContainer
    Public WithEvents ShapeContainer2 As Microsoft.VisualBasic.PowerPacks.ShapeContainer
    Public WithEvents ShapeContainer1 As Microsoft.VisualBasic.PowerPacks.ShapeContainer
#End Region
End Class
