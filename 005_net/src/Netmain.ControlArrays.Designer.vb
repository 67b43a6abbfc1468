Partial Friend Class Netmain
    Inherits System.Windows.Forms.Form
#Region "Windows フォーム デザイナで生成されたコード "

    Public WithEvents _PinSwapList_1 As System.Windows.Forms.Button
    Public WithEvents _PinSwapList_2 As System.Windows.Forms.Button
    Public WithEvents L0 As System.Windows.Forms.Label
    Public WithEvents F1 As System.Windows.Forms.GroupBox
    Public WithEvents Gyo As System.Windows.Forms.TextBox
    Public WithEvents _Label2_1 As System.Windows.Forms.Label
    Public WithEvents _Label2_0 As System.Windows.Forms.Label
    Public WithEvents F5 As System.Windows.Forms.GroupBox
    Public WithEvents GRP As System.Windows.Forms.TextBox
    Public WithEvents _Label3_7 As System.Windows.Forms.Label
    Public WithEvents _Label3_2 As System.Windows.Forms.Label
    Public WithEvents _Label6_3 As System.Windows.Forms.Label
    Public WithEvents F9 As System.Windows.Forms.GroupBox


    Public WithEvents BankFnm As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
    Public WithEvents LSyuC As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
    Public WithEvents LSyuN As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
    Public WithEvents Label1 As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
    Public WithEvents Label10 As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
    Public WithEvents Label16 As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
    Public WithEvents Label17 As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
    Public WithEvents Label18 As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
    Public WithEvents Label19 As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
    Public WithEvents Label2 As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
    Public WithEvents Label3 As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
    Public WithEvents Label4 As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
    Public WithEvents Label5 As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
    Public WithEvents Label6 As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
    Public WithEvents Label7 As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
    Public WithEvents Label8 As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
    Public WithEvents Label9 As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
    Public WithEvents Lb1 As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
    Public WithEvents Lb2 As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
    Public WithEvents Lb3 As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
    Public WithEvents Lb4 As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
    Public WithEvents Lb5 As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
    Public WithEvents Lb55 As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
    Public WithEvents Lb6 As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
    Public WithEvents Lb66 As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
    Public WithEvents Lb7 As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
    Public WithEvents Lb8 As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
    Public WithEvents Lbcol As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
    Public WithEvents Line1 As LineShapeArray
    Public WithEvents Line10 As LineShapeArray
    Public WithEvents Line11 As LineShapeArray
    Public WithEvents Line2 As LineShapeArray
    Public WithEvents Line3 As LineShapeArray
    Public WithEvents Line4 As LineShapeArray
    Public WithEvents Line5 As LineShapeArray
    Public WithEvents Line6 As LineShapeArray
    Public WithEvents Line7 As LineShapeArray
    Public WithEvents Line8 As LineShapeArray
    Public WithEvents Line9 As LineShapeArray
    Public WithEvents PswpFnm As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
    Public WithEvents T2 As Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray
    Public WithEvents T3 As Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray
    Public WithEvents T4 As Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray
    Public WithEvents Txt2 As Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray
    Public WithEvents Txt3 As Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray
    Public WithEvents Txt5 As Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray
    Public WithEvents Txt7 As Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray
    Public WithEvents Txt8 As Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray
    Public WithEvents Txt88 As Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray
    Public WithEvents Txt9 As Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray
    Public WithEvents ShapeContainer3 As Microsoft.VisualBasic.PowerPacks.ShapeContainer
    Public WithEvents ShapeContainer2 As Microsoft.VisualBasic.PowerPacks.ShapeContainer
    Public WithEvents ShapeContainer1 As Microsoft.VisualBasic.PowerPacks.ShapeContainer
#End Region
End Class
