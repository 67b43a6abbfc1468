Partial Class Netmain
	Inherits System.Windows.Forms.Form
#Region "Windows フォーム デザイナで生成されたコード "
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
		Me.List1 = New System.Windows.Forms.ListBox
		Me._Label8_0 = New System.Windows.Forms.Label
		Me._Label8_1 = New System.Windows.Forms.Label
		Me._Label8_4 = New System.Windows.Forms.Label
		Me._Label8_5 = New System.Windows.Forms.Label
		Me.L8 = New System.Windows.Forms.TextBox
		Me.L7 = New System.Windows.Forms.TextBox
		Me.L6 = New System.Windows.Forms.TextBox
		Me.L5 = New System.Windows.Forms.TextBox
		Me.L4 = New System.Windows.Forms.TextBox
		Me.L3 = New System.Windows.Forms.TextBox
		Me.L1 = New System.Windows.Forms.TextBox
		Me.L2 = New System.Windows.Forms.TextBox
		Me._Lb8_0 = New System.Windows.Forms.Label
		Me._Lb5_0 = New System.Windows.Forms.Label
		Me._Lb7_0 = New System.Windows.Forms.Label
		Me.Cmd19 = New System.Windows.Forms.Button
		Me.ShapeContainer3 = New Microsoft.VisualBasic.PowerPacks.ShapeContainer
		Me.Line12 = New Microsoft.VisualBasic.PowerPacks.LineShape
		Me.ShapeContainer2 = New Microsoft.VisualBasic.PowerPacks.ShapeContainer
		Me._Line12_0 = New Microsoft.VisualBasic.PowerPacks.LineShape
		Me._Line11_0 = New Microsoft.VisualBasic.PowerPacks.LineShape
		Me._Line10_0 = New Microsoft.VisualBasic.PowerPacks.LineShape
		Me._Line9_0 = New Microsoft.VisualBasic.PowerPacks.LineShape
		Me._Line8_0 = New Microsoft.VisualBasic.PowerPacks.LineShape
		Me._Line7_0 = New Microsoft.VisualBasic.PowerPacks.LineShape
		Me._Line6_0 = New Microsoft.VisualBasic.PowerPacks.LineShape
		Me._Line4_0 = New Microsoft.VisualBasic.PowerPacks.LineShape
		Me._Line5_0 = New Microsoft.VisualBasic.PowerPacks.LineShape
		Me._Line3_0 = New Microsoft.VisualBasic.PowerPacks.LineShape
		Me._Line2_0 = New Microsoft.VisualBasic.PowerPacks.LineShape
		Me._Line1_0 = New Microsoft.VisualBasic.PowerPacks.LineShape
		Me.ShapeContainer1 = New Microsoft.VisualBasic.PowerPacks.ShapeContainer
		Me.Line13 = New Microsoft.VisualBasic.PowerPacks.LineShape
		Me.F18 = New System.Windows.Forms.GroupBox
		Me._Opt5_2 = New System.Windows.Forms.RadioButton
		Me._Opt5_1 = New System.Windows.Forms.RadioButton
		Me._Opt5_0 = New System.Windows.Forms.RadioButton
		Me._SSCommand7_0 = New System.Windows.Forms.Button
		Me.Txt6 = New System.Windows.Forms.TextBox
		Me._SSCommand7_1 = New System.Windows.Forms.Button
		Me._Label17_7 = New System.Windows.Forms.Label
		Me._Label17_2 = New System.Windows.Forms.Label
		Me._Label17_1 = New System.Windows.Forms.Label
		Me._Label17_0 = New System.Windows.Forms.Label
		Me.Label15 = New System.Windows.Forms.Label
		Me.F17 = New System.Windows.Forms.GroupBox
		Me._SSCommand6_0 = New System.Windows.Forms.Button
		Me._Txt5_1 = New System.Windows.Forms.TextBox
		Me._Txt5_0 = New System.Windows.Forms.TextBox
		Me.SSFrame1 = New System.Windows.Forms.GroupBox
		Me._Opt3_0 = New System.Windows.Forms.RadioButton
		Me._Opt3_1 = New System.Windows.Forms.RadioButton
		Me._Opt3_2 = New System.Windows.Forms.RadioButton
		Me._SSCommand6_1 = New System.Windows.Forms.Button
		Me.SSFrame11 = New System.Windows.Forms.GroupBox
		Me._Opt13_0 = New System.Windows.Forms.RadioButton
		Me._Opt13_1 = New System.Windows.Forms.RadioButton
		Me._Label18_0 = New System.Windows.Forms.Label
		Me._Label18_1 = New System.Windows.Forms.Label
		Me._Label18_2 = New System.Windows.Forms.Label
		Me._Label18_3 = New System.Windows.Forms.Label
		Me._Label18_4 = New System.Windows.Forms.Label
		Me._Label17_6 = New System.Windows.Forms.Label
		Me._Label17_5 = New System.Windows.Forms.Label
		Me._Label17_4 = New System.Windows.Forms.Label
		Me._Label17_3 = New System.Windows.Forms.Label
		Me.Label14 = New System.Windows.Forms.Label
		Me.Label13 = New System.Windows.Forms.Label
		Me.Label12 = New System.Windows.Forms.Label
		Me.Label11 = New System.Windows.Forms.Label
		Me.F14 = New System.Windows.Forms.GroupBox
		Me._Cmd12_0 = New System.Windows.Forms.Button
		Me._Cmd12_1 = New System.Windows.Forms.Button
		Me.Fpartdell = New System.Windows.Forms.GroupBox
		Me._Label19_2 = New System.Windows.Forms.Label
		Me._Txt9_1 = New System.Windows.Forms.TextBox
		Me._Txt9_0 = New System.Windows.Forms.TextBox
		Me._Cmd18_0 = New System.Windows.Forms.Button
		Me._Cmd18_1 = New System.Windows.Forms.Button
		Me._Label19_5 = New System.Windows.Forms.Label
		Me._Label19_4 = New System.Windows.Forms.Label
		Me._Label19_3 = New System.Windows.Forms.Label
		Me._Label19_1 = New System.Windows.Forms.Label
		Me._Label19_0 = New System.Windows.Forms.Label
		Me.F3 = New System.Windows.Forms.GroupBox
		Me.Button1 = New System.Windows.Forms.Button
		Me._Opt1_12 = New System.Windows.Forms.RadioButton
		Me._Opt1_11 = New System.Windows.Forms.RadioButton
		Me._Opt1_0 = New System.Windows.Forms.RadioButton
		Me._Opt1_1 = New System.Windows.Forms.RadioButton
		Me._Opt1_2 = New System.Windows.Forms.RadioButton
		Me._Opt1_3 = New System.Windows.Forms.RadioButton
		Me._Opt1_4 = New System.Windows.Forms.RadioButton
		Me._Opt1_5 = New System.Windows.Forms.RadioButton
		Me._Opt1_6 = New System.Windows.Forms.RadioButton
		Me._Opt1_7 = New System.Windows.Forms.RadioButton
		Me._Opt1_8 = New System.Windows.Forms.RadioButton
		Me._Opt1_9 = New System.Windows.Forms.RadioButton
		Me._Opt1_10 = New System.Windows.Forms.RadioButton
		Me.FCHECK = New System.Windows.Forms.GroupBox
		Me._Cmd5_6 = New System.Windows.Forms.Button
		Me._Cmd5_0 = New System.Windows.Forms.Button
		Me._Cmd5_1 = New System.Windows.Forms.Button
		Me._Cmd5_3 = New System.Windows.Forms.Button
		Me.F27 = New System.Windows.Forms.GroupBox
		Me._SSCommand9_3 = New System.Windows.Forms.Button
		Me._SSCommand9_0 = New System.Windows.Forms.Button
		Me._SSCommand9_1 = New System.Windows.Forms.Button
		Me._SSCommand9_2 = New System.Windows.Forms.Button
		Me._Label10_4 = New System.Windows.Forms.Label
		Me.F23 = New System.Windows.Forms.GroupBox
		Me.Pswap = New System.Windows.Forms.TextBox
		Me._Label10_0 = New System.Windows.Forms.Label
		Me._Label10_1 = New System.Windows.Forms.Label
		Me._Label10_2 = New System.Windows.Forms.Label
		Me._Label10_3 = New System.Windows.Forms.Label
		Me.FDEL = New System.Windows.Forms.GroupBox
		Me._Cmd6_0 = New System.Windows.Forms.Button
		Me._Cmd6_1 = New System.Windows.Forms.Button
		Me._Cmd6_2 = New System.Windows.Forms.Button
		Me.FINOUT = New System.Windows.Forms.GroupBox
		Me.Cmd20 = New System.Windows.Forms.Button
		Me._Cmd2_0 = New System.Windows.Forms.Button
		Me._Cmd2_2 = New System.Windows.Forms.Button
		Me._Cmd2_5 = New System.Windows.Forms.Button
		Me._Cmd2_1 = New System.Windows.Forms.Button
		Me.Cmd13 = New System.Windows.Forms.Button
		Me._Cmd2_3 = New System.Windows.Forms.Button
		Me.F28 = New System.Windows.Forms.GroupBox
		Me.List2 = New System.Windows.Forms.ListBox
		Me.F21 = New System.Windows.Forms.GroupBox
		Me.F214 = New System.Windows.Forms.GroupBox
		Me.F216 = New System.Windows.Forms.GroupBox
		Me._Txt3_1 = New System.Windows.Forms.TextBox
		Me._Opt11_0 = New System.Windows.Forms.RadioButton
		Me._Opt11_1 = New System.Windows.Forms.RadioButton
		Me._Opt11_2 = New System.Windows.Forms.RadioButton
		Me._Label8_2 = New System.Windows.Forms.Label
		Me.F215 = New System.Windows.Forms.GroupBox
		Me._Txt3_0 = New System.Windows.Forms.TextBox
		Me._Opt10_0 = New System.Windows.Forms.RadioButton
		Me._Opt10_1 = New System.Windows.Forms.RadioButton
		Me._Opt10_2 = New System.Windows.Forms.RadioButton
		Me._Label8_3 = New System.Windows.Forms.Label
		Me._Opt9_0 = New System.Windows.Forms.RadioButton
		Me._Opt9_1 = New System.Windows.Forms.RadioButton
		Me.F213 = New System.Windows.Forms.GroupBox
		Me._Txt7_0 = New System.Windows.Forms.TextBox
		Me._Txt88_0 = New System.Windows.Forms.TextBox
		Me._Txt7_1 = New System.Windows.Forms.TextBox
		Me._Txt7_2 = New System.Windows.Forms.TextBox
		Me._Txt7_3 = New System.Windows.Forms.TextBox
		Me._Txt7_4 = New System.Windows.Forms.TextBox
		Me._Txt7_5 = New System.Windows.Forms.TextBox
		Me._Txt7_6 = New System.Windows.Forms.TextBox
		Me._Txt7_7 = New System.Windows.Forms.TextBox
		Me._Txt7_8 = New System.Windows.Forms.TextBox
		Me._Txt7_9 = New System.Windows.Forms.TextBox
		Me._Txt88_1 = New System.Windows.Forms.TextBox
		Me._Txt88_2 = New System.Windows.Forms.TextBox
		Me._Txt88_3 = New System.Windows.Forms.TextBox
		Me._Txt88_4 = New System.Windows.Forms.TextBox
		Me._Txt88_5 = New System.Windows.Forms.TextBox
		Me._Txt88_6 = New System.Windows.Forms.TextBox
		Me._Txt88_7 = New System.Windows.Forms.TextBox
		Me._Txt88_8 = New System.Windows.Forms.TextBox
		Me._Txt88_9 = New System.Windows.Forms.TextBox
		Me._Opt8_0 = New System.Windows.Forms.RadioButton
		Me._Opt8_1 = New System.Windows.Forms.RadioButton
		Me._Opt8_2 = New System.Windows.Forms.RadioButton
		Me._Label7_0 = New System.Windows.Forms.Label
		Me._Label7_1 = New System.Windows.Forms.Label
		Me._Label7_2 = New System.Windows.Forms.Label
		Me._Label7_3 = New System.Windows.Forms.Label
		Me._Lb66_0 = New System.Windows.Forms.Label
		Me._Lb55_0 = New System.Windows.Forms.Label
		Me._Lb55_1 = New System.Windows.Forms.Label
		Me._Lb55_2 = New System.Windows.Forms.Label
		Me._Lb55_3 = New System.Windows.Forms.Label
		Me._Lb55_4 = New System.Windows.Forms.Label
		Me._Lb55_5 = New System.Windows.Forms.Label
		Me._Lb55_6 = New System.Windows.Forms.Label
		Me._Lb55_7 = New System.Windows.Forms.Label
		Me._Lb55_8 = New System.Windows.Forms.Label
		Me._Lb55_9 = New System.Windows.Forms.Label
		Me._Label17_8 = New System.Windows.Forms.Label
		Me._Label17_9 = New System.Windows.Forms.Label
		Me._Label17_10 = New System.Windows.Forms.Label
		Me._Label17_11 = New System.Windows.Forms.Label
		Me._Lb66_1 = New System.Windows.Forms.Label
		Me._Label17_12 = New System.Windows.Forms.Label
		Me._Label17_15 = New System.Windows.Forms.Label
		Me.F212 = New System.Windows.Forms.GroupBox
		Me._Txt2_0 = New System.Windows.Forms.TextBox
		Me._Txt2_1 = New System.Windows.Forms.TextBox
		Me._Cmd144_0 = New System.Windows.Forms.Button
		Me._Cmd144_1 = New System.Windows.Forms.Button
		Me._Cmd144_3 = New System.Windows.Forms.Button
		Me._Cmd144_2 = New System.Windows.Forms.Button
		Me._Cmd144_4 = New System.Windows.Forms.Button
		Me._Label5_0 = New System.Windows.Forms.Label
		Me._Label5_1 = New System.Windows.Forms.Label
		Me.F26 = New System.Windows.Forms.GroupBox
		Me.Kinsi_CLR = New System.Windows.Forms.CheckBox
		Me._SSCommand10_0 = New System.Windows.Forms.Button
		Me._SSCommand10_1 = New System.Windows.Forms.Button
		Me._SSCommand10_2 = New System.Windows.Forms.Button
		Me._SSCommand10_3 = New System.Windows.Forms.Button
		Me._BankFnm_1 = New System.Windows.Forms.Label
		Me._BankFnm_0 = New System.Windows.Forms.Label
		Me.F22 = New System.Windows.Forms.GroupBox
		Me._SSCommand1_0 = New System.Windows.Forms.Button
		Me._Opt12_0 = New System.Windows.Forms.RadioButton
		Me.T6 = New System.Windows.Forms.TextBox
		Me._Opt12_1 = New System.Windows.Forms.RadioButton
		Me._Opt12_2 = New System.Windows.Forms.RadioButton
		Me._SSCommand1_1 = New System.Windows.Forms.Button
		Me._Label9_1 = New System.Windows.Forms.Label
		Me._Label9_0 = New System.Windows.Forms.Label
		Me.F25 = New System.Windows.Forms.GroupBox
		Me._Check1_1 = New System.Windows.Forms.CheckBox
		Me._Check1_0 = New System.Windows.Forms.CheckBox
		Me.T67 = New System.Windows.Forms.TextBox
		Me.T66 = New System.Windows.Forms.TextBox
		Me._SSCommand4_0 = New System.Windows.Forms.Button
		Me._SSCommand4_1 = New System.Windows.Forms.Button
		Me._Label16_3 = New System.Windows.Forms.Label
		Me._Label16_2 = New System.Windows.Forms.Label
		Me._Label16_1 = New System.Windows.Forms.Label
		Me._Label16_0 = New System.Windows.Forms.Label
		Me.F7 = New System.Windows.Forms.GroupBox
		Me.Tan = New System.Windows.Forms.TextBox
		Me._Label3_6 = New System.Windows.Forms.Label
		Me._Label3_4 = New System.Windows.Forms.Label
		Me._Label3_1 = New System.Windows.Forms.Label
		Me._Label6_2 = New System.Windows.Forms.Label
		Me.F24 = New System.Windows.Forms.GroupBox
		Me.F241 = New System.Windows.Forms.GroupBox
		Me._OptPinW_0 = New System.Windows.Forms.RadioButton
		Me._OptPinW_1 = New System.Windows.Forms.RadioButton
		Me._SSCommand8_0 = New System.Windows.Forms.Button
		Me._SSCommand8_1 = New System.Windows.Forms.Button
		Me._SSCommand8_2 = New System.Windows.Forms.Button
		Me._SSCommand8_3 = New System.Windows.Forms.Button
		Me._PswpFnm_2 = New System.Windows.Forms.Label
		Me._PswpFnm_1 = New System.Windows.Forms.Label
		Me._PswpFnm_0 = New System.Windows.Forms.Label
		Me.F10 = New System.Windows.Forms.GroupBox
		Me.SSCommand2 = New System.Windows.Forms.Button
		Me.F15 = New System.Windows.Forms.GroupBox
		Me.SSCommand3 = New System.Windows.Forms.Button
		Me.VS2 = New System.Windows.Forms.VScrollBar
		Me._LSyuC_0 = New System.Windows.Forms.Label
		Me._LSyuN_0 = New System.Windows.Forms.Label
		Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
		Me.Fcopy = New System.Windows.Forms.GroupBox
		Me._Cmd17_0 = New System.Windows.Forms.Button
		Me._Txt8_1 = New System.Windows.Forms.TextBox
		Me._Txt8_0 = New System.Windows.Forms.TextBox
		Me._Cmd17_1 = New System.Windows.Forms.Button
		Me._Label4_2 = New System.Windows.Forms.Label
		Me._Label4_1 = New System.Windows.Forms.Label
		Me._Label4_0 = New System.Windows.Forms.Label
		Me.F19 = New System.Windows.Forms.GroupBox
		Me.Button2 = New System.Windows.Forms.Button
		Me.Gcol = New System.Windows.Forms.TextBox
		Me._Label1_5 = New System.Windows.Forms.Label
		Me._Label6_8 = New System.Windows.Forms.Label
		Me._Label1_4 = New System.Windows.Forms.Label
		Me._Label6_7 = New System.Windows.Forms.Label
		Me.F16 = New System.Windows.Forms.GroupBox
		Me.SSCommand5 = New System.Windows.Forms.Button
		Me.Ertxt = New System.Windows.Forms.TextBox
		Me.F4 = New System.Windows.Forms.GroupBox
		Me.Sig = New System.Windows.Forms.TextBox
		Me._Label6_4 = New System.Windows.Forms.Label
		Me._Label1_1 = New System.Windows.Forms.Label
		Me._Label6_0 = New System.Windows.Forms.Label
		Me._Label1_0 = New System.Windows.Forms.Label
		Me.F5 = New System.Windows.Forms.GroupBox
		Me.Gyo = New System.Windows.Forms.TextBox
		Me._Label2_1 = New System.Windows.Forms.Label
		Me._Label2_0 = New System.Windows.Forms.Label
		Me.F6 = New System.Windows.Forms.GroupBox
		Me.Opt6_1 = New System.Windows.Forms.RadioButton
		Me.Opt6_0 = New System.Windows.Forms.RadioButton
		Me.Ref = New System.Windows.Forms.TextBox
		Me._Label3_5 = New System.Windows.Forms.Label
		Me._Label3_3 = New System.Windows.Forms.Label
		Me._Label6_1 = New System.Windows.Forms.Label
		Me._Label3_0 = New System.Windows.Forms.Label
		Me.F2 = New System.Windows.Forms.GroupBox
		Me._T2_0 = New System.Windows.Forms.TextBox
		Me.T8 = New System.Windows.Forms.TextBox
		Me._T4_0 = New System.Windows.Forms.TextBox
		Me._T3_0 = New System.Windows.Forms.TextBox
		Me.T1 = New System.Windows.Forms.TextBox
		Me._Lb6_0 = New System.Windows.Forms.Label
		Me._Lb4_0 = New System.Windows.Forms.Label
		Me._Lb3_0 = New System.Windows.Forms.Label
		Me._Lb2_0 = New System.Windows.Forms.Label
		Me._Lb1_0 = New System.Windows.Forms.Label
		Me.F13 = New System.Windows.Forms.GroupBox
		Me.Msg = New System.Windows.Forms.Label
		Me.VS1 = New System.Windows.Forms.VScrollBar
		Me.F11 = New System.Windows.Forms.GroupBox
		Me._Cmd11_1 = New System.Windows.Forms.Button
		Me._Cmd11_0 = New System.Windows.Forms.Button
		Me._Cmd11_2 = New System.Windows.Forms.Button
		Me._Cmd11_3 = New System.Windows.Forms.Button
		Me._Cmd11_4 = New System.Windows.Forms.Button
		Me._Cmd11_5 = New System.Windows.Forms.Button
		Me.F1 = New System.Windows.Forms.GroupBox
		Me._PinSwapList_3 = New System.Windows.Forms.Button
		Me._Cmd5_5 = New System.Windows.Forms.Button
		Me._PinSwapList_0 = New System.Windows.Forms.Button
		Me.Cmd15 = New System.Windows.Forms.Button
		Me.Cmd14 = New System.Windows.Forms.Button
		Me.Cmd8 = New System.Windows.Forms.Button
		Me.Cmd9 = New System.Windows.Forms.Button
		Me._Cmd7_0 = New System.Windows.Forms.Button
		Me.Cmd10 = New System.Windows.Forms.Button
		Me._Cmd6_3 = New System.Windows.Forms.Button
		Me._Cmd5_4 = New System.Windows.Forms.Button
		Me.Cmd4 = New System.Windows.Forms.Button
		Me.Cmd3 = New System.Windows.Forms.Button
		Me.Cmd1 = New System.Windows.Forms.Button
		Me.Cmd16 = New System.Windows.Forms.Button
		Me._Cmd2_4 = New System.Windows.Forms.Button
		Me._Cmd5_2 = New System.Windows.Forms.Button
		Me._Cmd7_1 = New System.Windows.Forms.Button
		Me._PinSwapList_1 = New System.Windows.Forms.Button
		Me._PinSwapList_2 = New System.Windows.Forms.Button
		Me.L0 = New System.Windows.Forms.Label
		Me.F9 = New System.Windows.Forms.GroupBox
		Me.GRP = New System.Windows.Forms.TextBox
		Me._Label3_7 = New System.Windows.Forms.Label
		Me._Label3_2 = New System.Windows.Forms.Label
		Me._Label6_3 = New System.Windows.Forms.Label
		Me.BankFnm = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
		Me.LSyuC = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
		Me.LSyuN = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
		Me.Label1 = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
		Me.Label10 = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
		Me.Label16 = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
		Me.Label17 = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
		Me.Label18 = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
		Me.Label19 = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
		Me.Label2 = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
		Me.Label3 = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
		Me.Label4 = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
		Me.Label5 = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
		Me.Label6 = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
		Me.Label7 = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
		Me.Label8 = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
		Me.Label9 = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
		Me.Lb1 = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
		Me.Lb2 = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
		Me.Lb3 = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
		Me.Lb4 = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
		Me.Lb5 = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
		Me.Lb55 = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
		Me.Lb6 = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
		Me.Lb66 = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
		Me.Lb7 = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
		Me.Lb8 = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
		Me.Lbcol = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
		Me.PswpFnm = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
		Me.T2 = New Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray(Me.components)
		Me.T3 = New Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray(Me.components)
		Me.T4 = New Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray(Me.components)
		Me.Txt2 = New Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray(Me.components)
		Me.Txt3 = New Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray(Me.components)
		Me.Txt5 = New Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray(Me.components)
		Me.Txt7 = New Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray(Me.components)
		Me.Txt8 = New Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray(Me.components)
		Me.Txt88 = New Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray(Me.components)
		Me.Txt9 = New Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray(Me.components)
		Me.FtestP = New System.Windows.Forms.GroupBox
		Me.Label23 = New System.Windows.Forms.Label
		Me.Label22 = New System.Windows.Forms.Label
		Me.Label21 = New System.Windows.Forms.Label
		Me.Cmd192 = New System.Windows.Forms.Button
		Me.Cmd191 = New System.Windows.Forms.Button
		Me.Txt10 = New System.Windows.Forms.TextBox
		Me.Label20 = New System.Windows.Forms.Label
		Me.Line1 = New LineShapeArray(Me.components)
		Me.Line10 = New LineShapeArray(Me.components)
		Me.Line11 = New LineShapeArray(Me.components)
		Me.Line2 = New LineShapeArray(Me.components)
		Me.Line3 = New LineShapeArray(Me.components)
		Me.Line4 = New LineShapeArray(Me.components)
		Me.Line5 = New LineShapeArray(Me.components)
		Me.Line6 = New LineShapeArray(Me.components)
		Me.Line7 = New LineShapeArray(Me.components)
		Me.Line8 = New LineShapeArray(Me.components)
		Me.Line9 = New LineShapeArray(Me.components)
		Me.LineShapeArray1 = New LineShapeArray(Me.components)
		Me.F18.SuspendLayout()
		Me.F17.SuspendLayout()
		Me.SSFrame1.SuspendLayout()
		Me.SSFrame11.SuspendLayout()
		Me.F14.SuspendLayout()
		Me.Fpartdell.SuspendLayout()
		Me.F3.SuspendLayout()
		Me.FCHECK.SuspendLayout()
		Me.F27.SuspendLayout()
		Me.F23.SuspendLayout()
		Me.FDEL.SuspendLayout()
		Me.FINOUT.SuspendLayout()
		Me.F28.SuspendLayout()
		Me.F21.SuspendLayout()
		Me.F214.SuspendLayout()
		Me.F216.SuspendLayout()
		Me.F215.SuspendLayout()
		Me.F213.SuspendLayout()
		Me.F212.SuspendLayout()
		Me.F26.SuspendLayout()
		Me.F22.SuspendLayout()
		Me.F25.SuspendLayout()
		Me.F7.SuspendLayout()
		Me.F24.SuspendLayout()
		Me.F241.SuspendLayout()
		Me.F10.SuspendLayout()
		Me.F15.SuspendLayout()
		Me.Fcopy.SuspendLayout()
		Me.F19.SuspendLayout()
		Me.F16.SuspendLayout()
		Me.F4.SuspendLayout()
		Me.F5.SuspendLayout()
		Me.F6.SuspendLayout()
		Me.F2.SuspendLayout()
		Me.F13.SuspendLayout()
		Me.F11.SuspendLayout()
		Me.F1.SuspendLayout()
		Me.F9.SuspendLayout()
		CType(Me.BankFnm, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.LSyuC, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.LSyuN, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.Label1, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.Label10, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.Label16, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.Label17, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.Label18, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.Label19, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.Label2, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.Label3, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.Label4, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.Label5, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.Label6, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.Label7, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.Label8, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.Label9, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.Lb1, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.Lb2, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.Lb3, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.Lb4, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.Lb5, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.Lb55, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.Lb6, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.Lb66, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.Lb7, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.Lb8, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.Lbcol, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.PswpFnm, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.T2, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.T3, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.T4, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.Txt2, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.Txt3, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.Txt5, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.Txt7, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.Txt8, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.Txt88, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.Txt9, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.FtestP.SuspendLayout()
		CType(Me.Line1, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.Line10, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.Line11, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.Line2, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.Line3, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.Line4, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.Line5, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.Line6, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.Line7, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.Line8, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.Line9, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.LineShapeArray1, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		'
		'ToolTip1
		'
		Me.ToolTip1.ShowAlways = True
		'
		'List1
		'
		Me.List1.BackColor = System.Drawing.SystemColors.Window
		Me.List1.Cursor = System.Windows.Forms.Cursors.Default
		Me.List1.ForeColor = System.Drawing.SystemColors.WindowText
		Me.List1.ItemHeight = 12
		Me.List1.Location = New System.Drawing.Point(6, 50)
		Me.List1.Name = "List1"
		Me.List1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.List1.Size = New System.Drawing.Size(351, 112)
		Me.List1.TabIndex = 278
		Me.ToolTip1.SetToolTip(Me.List1, "確認したい部品を選択後に[実行]ボタンをクリックしてください")
		'
		'_Label8_0
		'
		Me._Label8_0.BackColor = System.Drawing.SystemColors.Control
		Me._Label8_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label8_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label8.SetIndex(Me._Label8_0, CType(0, Short))
		Me._Label8_0.Location = New System.Drawing.Point(356, 36)
		Me._Label8_0.Name = "_Label8_0"
		Me._Label8_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label8_0.Size = New System.Drawing.Size(57, 13)
		Me._Label8_0.TabIndex = 162
		Me._Label8_0.Text = "<U2"
		Me.ToolTip1.SetToolTip(Me._Label8_0, "U%も含みます")
		'
		'_Label8_1
		'
		Me._Label8_1.BackColor = System.Drawing.SystemColors.Control
		Me._Label8_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label8_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label8.SetIndex(Me._Label8_1, CType(1, Short))
		Me._Label8_1.Location = New System.Drawing.Point(356, 48)
		Me._Label8_1.Name = "_Label8_1"
		Me._Label8_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label8_1.Size = New System.Drawing.Size(29, 13)
		Me._Label8_1.TabIndex = 161
		Me._Label8_1.Text = ">U8"
		Me.ToolTip1.SetToolTip(Me._Label8_1, "V%も含みます")
		'
		'_Label8_4
		'
		Me._Label8_4.BackColor = System.Drawing.SystemColors.Control
		Me._Label8_4.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label8_4.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label8.SetIndex(Me._Label8_4, CType(4, Short))
		Me._Label8_4.Location = New System.Drawing.Point(356, 36)
		Me._Label8_4.Name = "_Label8_4"
		Me._Label8_4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label8_4.Size = New System.Drawing.Size(57, 13)
		Me._Label8_4.TabIndex = 169
		Me._Label8_4.Text = "<U3"
		Me.ToolTip1.SetToolTip(Me._Label8_4, "U%も含みます")
		'
		'_Label8_5
		'
		Me._Label8_5.BackColor = System.Drawing.SystemColors.Control
		Me._Label8_5.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label8_5.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label8.SetIndex(Me._Label8_5, CType(5, Short))
		Me._Label8_5.Location = New System.Drawing.Point(356, 48)
		Me._Label8_5.Name = "_Label8_5"
		Me._Label8_5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label8_5.Size = New System.Drawing.Size(29, 13)
		Me._Label8_5.TabIndex = 168
		Me._Label8_5.Text = ">U4"
		Me.ToolTip1.SetToolTip(Me._Label8_5, "V%も含みます")
		'
		'L8
		'
		Me.L8.AcceptsReturn = True
		Me.L8.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.L8.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.L8.ForeColor = System.Drawing.SystemColors.WindowText
		Me.L8.Location = New System.Drawing.Point(520, 8)
		Me.L8.MaxLength = 0
		Me.L8.Name = "L8"
		Me.L8.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.L8.Size = New System.Drawing.Size(56, 19)
		Me.L8.TabIndex = 283
		Me.L8.Text = "1点接続"
		Me.L8.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
		Me.ToolTip1.SetToolTip(Me.L8, "１点接続データの表示")
		'
		'L7
		'
		Me.L7.AcceptsReturn = True
		Me.L7.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.L7.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.L7.ForeColor = System.Drawing.SystemColors.WindowText
		Me.L7.Location = New System.Drawing.Point(657, 8)
		Me.L7.MaxLength = 0
		Me.L7.Name = "L7"
		Me.L7.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.L7.Size = New System.Drawing.Size(48, 19)
		Me.L7.TabIndex = 146
		Me.L7.Text = "表示色"
		Me.L7.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
		Me.ToolTip1.SetToolTip(Me.L7, "指定色の表示")
		'
		'L6
		'
		Me.L6.AcceptsReturn = True
		Me.L6.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.L6.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.L6.ForeColor = System.Drawing.SystemColors.WindowText
		Me.L6.Location = New System.Drawing.Point(574, 8)
		Me.L6.MaxLength = 0
		Me.L6.Name = "L6"
		Me.L6.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.L6.Size = New System.Drawing.Size(83, 19)
		Me.L6.TabIndex = 145
		Me.L6.Text = "ピンスワップ設定"
		Me.L6.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
		Me.ToolTip1.SetToolTip(Me.L6, "指定グループ表示")
		'
		'L5
		'
		Me.L5.AcceptsReturn = True
		Me.L5.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.L5.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.L5.ForeColor = System.Drawing.SystemColors.WindowText
		Me.L5.Location = New System.Drawing.Point(400, 8)
		Me.L5.MaxLength = 0
		Me.L5.Name = "L5"
		Me.L5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.L5.Size = New System.Drawing.Size(120, 19)
		Me.L5.TabIndex = 144
		Me.L5.Text = "信号種別"
		Me.L5.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
		Me.ToolTip1.SetToolTip(Me.L5, "指定種別表示")
		'
		'L4
		'
		Me.L4.AcceptsReturn = True
		Me.L4.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.L4.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.L4.ForeColor = System.Drawing.SystemColors.WindowText
		Me.L4.Location = New System.Drawing.Point(312, 8)
		Me.L4.MaxLength = 0
		Me.L4.Name = "L4"
		Me.L4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.L4.Size = New System.Drawing.Size(88, 19)
		Me.L4.TabIndex = 143
		Me.L4.Text = "端子名"
		Me.L4.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
		Me.ToolTip1.SetToolTip(Me.L4, "指定端子表示")
		'
		'L3
		'
		Me.L3.AcceptsReturn = True
		Me.L3.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.L3.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.L3.ForeColor = System.Drawing.SystemColors.WindowText
		Me.L3.Location = New System.Drawing.Point(180, 8)
		Me.L3.MaxLength = 0
		Me.L3.Name = "L3"
		Me.L3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.L3.Size = New System.Drawing.Size(132, 19)
		Me.L3.TabIndex = 142
		Me.L3.Text = "部品参照名"
		Me.L3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
		Me.ToolTip1.SetToolTip(Me.L3, "指定参照名表示")
		'
		'L1
		'
		Me.L1.AcceptsReturn = True
		Me.L1.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.L1.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.L1.ForeColor = System.Drawing.SystemColors.WindowText
		Me.L1.Location = New System.Drawing.Point(8, 8)
		Me.L1.MaxLength = 0
		Me.L1.Name = "L1"
		Me.L1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.L1.Size = New System.Drawing.Size(41, 19)
		Me.L1.TabIndex = 141
		Me.L1.Text = "番号"
		Me.L1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
		Me.ToolTip1.SetToolTip(Me.L1, "指定行の表示")
		'
		'L2
		'
		Me.L2.AcceptsReturn = True
		Me.L2.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.L2.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.L2.ForeColor = System.Drawing.SystemColors.WindowText
		Me.L2.Location = New System.Drawing.Point(50, 8)
		Me.L2.MaxLength = 0
		Me.L2.Name = "L2"
		Me.L2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.L2.Size = New System.Drawing.Size(130, 19)
		Me.L2.TabIndex = 140
		Me.L2.Text = "信号名"
		Me.L2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
		Me.ToolTip1.SetToolTip(Me.L2, "指定信号名表示")
		'
		'_Lb8_0
		'
		Me._Lb8_0.BackColor = System.Drawing.Color.White
		Me._Lb8_0.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me._Lb8_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._Lb8_0.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me._Lb8_0.ForeColor = System.Drawing.Color.Black
		Me.Lb8.SetIndex(Me._Lb8_0, CType(0, Short))
		Me._Lb8_0.Location = New System.Drawing.Point(520, 32)
		Me._Lb8_0.Name = "_Lb8_0"
		Me._Lb8_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Lb8_0.Size = New System.Drawing.Size(52, 25)
		Me._Lb8_0.TabIndex = 284
		Me.ToolTip1.SetToolTip(Me._Lb8_0, "1点接続する場合、信号単位に1-255までの同一番号を指定します")
		'
		'_Lb5_0
		'
		Me._Lb5_0.BackColor = System.Drawing.Color.White
		Me._Lb5_0.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me._Lb5_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._Lb5_0.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me._Lb5_0.ForeColor = System.Drawing.Color.Black
		Me.Lb5.SetIndex(Me._Lb5_0, CType(0, Short))
		Me._Lb5_0.Location = New System.Drawing.Point(400, 32)
		Me._Lb5_0.Name = "_Lb5_0"
		Me._Lb5_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Lb5_0.Size = New System.Drawing.Size(117, 25)
		Me._Lb5_0.TabIndex = 23
		Me._Lb5_0.TextAlign = System.Drawing.ContentAlignment.TopCenter
		Me.ToolTip1.SetToolTip(Me._Lb5_0, "右クリックで単独種別変更になります")
		'
		'_Lb7_0
		'
		Me._Lb7_0.BackColor = System.Drawing.Color.Green
		Me._Lb7_0.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me._Lb7_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._Lb7_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Lb7.SetIndex(Me._Lb7_0, CType(0, Short))
		Me._Lb7_0.Location = New System.Drawing.Point(657, 32)
		Me._Lb7_0.Name = "_Lb7_0"
		Me._Lb7_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Lb7_0.Size = New System.Drawing.Size(45, 25)
		Me._Lb7_0.TabIndex = 18
		Me.ToolTip1.SetToolTip(Me._Lb7_0, "右クリックで一括変更出来ます")
		'
		'Cmd19
		'
		Me.Cmd19.Location = New System.Drawing.Point(1, 465)
		Me.Cmd19.Name = "Cmd19"
		Me.Cmd19.Size = New System.Drawing.Size(131, 27)
		Me.Cmd19.TabIndex = 277
		Me.Cmd19.Text = "テストパッド用ネット作成"
		Me.ToolTip1.SetToolTip(Me.Cmd19, "各信号にテストパッド用のネット作成します")
		Me.Cmd19.UseVisualStyleBackColor = True
		'
		'ShapeContainer3
		'
		Me.ShapeContainer3.Location = New System.Drawing.Point(3, 15)
		Me.ShapeContainer3.Margin = New System.Windows.Forms.Padding(0)
		Me.ShapeContainer3.Name = "ShapeContainer3"
		Me.ShapeContainer3.Shapes.AddRange(New Microsoft.VisualBasic.PowerPacks.Shape() {Me.Line12})
		Me.ShapeContainer3.Size = New System.Drawing.Size(169, 210)
		Me.ShapeContainer3.TabIndex = 256
		Me.ShapeContainer3.TabStop = False
		'
		'Line12
		'
		Me.Line12.BorderColor = System.Drawing.SystemColors.WindowText
		Me.Line12.Name = "Line12"
		Me.Line12.X1 = -2
		Me.Line12.X2 = 181
		Me.Line12.Y1 = 172
		Me.Line12.Y2 = 173
		'
		'ShapeContainer2
		'
		Me.ShapeContainer2.Location = New System.Drawing.Point(3, 15)
		Me.ShapeContainer2.Margin = New System.Windows.Forms.Padding(0)
		Me.ShapeContainer2.Name = "ShapeContainer2"
		Me.ShapeContainer2.Shapes.AddRange(New Microsoft.VisualBasic.PowerPacks.Shape() {Me._Line12_0, Me._Line11_0, Me._Line10_0, Me._Line9_0, Me._Line8_0, Me._Line7_0, Me._Line6_0, Me._Line4_0, Me._Line5_0, Me._Line3_0, Me._Line2_0, Me._Line1_0})
		Me.ShapeContainer2.Size = New System.Drawing.Size(87, 247)
		Me.ShapeContainer2.TabIndex = 128
		Me.ShapeContainer2.TabStop = False
		'
		'_Line12_0
		'
		Me._Line12_0.BorderColor = System.Drawing.Color.Black
		Me._Line12_0.BorderWidth = 8
		Me._Line12_0.Name = "_Line12_0"
		Me._Line12_0.SelectionColor = System.Drawing.SystemColors.ControlText
		Me._Line12_0.X1 = 21
		Me._Line12_0.X2 = 78
		Me._Line12_0.Y1 = 194
		Me._Line12_0.Y2 = 194
		'
		'_Line11_0
		'
		Me._Line11_0.BorderColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer))
		Me._Line11_0.BorderWidth = 8
		Me.Line11.SetIndex(Me._Line11_0, CType(0, Short))
		Me._Line11_0.Name = "_Line11_0"
		Me._Line11_0.X1 = 21
		Me._Line11_0.X2 = 78
		Me._Line11_0.Y1 = 177
		Me._Line11_0.Y2 = 177
		'
		'_Line10_0
		'
		Me._Line10_0.BorderColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer))
		Me._Line10_0.BorderWidth = 8
		Me.Line10.SetIndex(Me._Line10_0, CType(0, Short))
		Me._Line10_0.Name = "_Line10_0"
		Me._Line10_0.X1 = 21
		Me._Line10_0.X2 = 78
		Me._Line10_0.Y1 = 161
		Me._Line10_0.Y2 = 161
		'
		'_Line9_0
		'
		Me._Line9_0.BorderColor = System.Drawing.Color.Blue
		Me._Line9_0.BorderWidth = 8
		Me.Line9.SetIndex(Me._Line9_0, CType(0, Short))
		Me._Line9_0.Name = "_Line9_0"
		Me._Line9_0.X1 = 21
		Me._Line9_0.X2 = 78
		Me._Line9_0.Y1 = 145
		Me._Line9_0.Y2 = 145
		'
		'_Line8_0
		'
		Me._Line8_0.BorderColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
		Me._Line8_0.BorderWidth = 8
		Me.Line8.SetIndex(Me._Line8_0, CType(0, Short))
		Me._Line8_0.Name = "_Line8_0"
		Me._Line8_0.X1 = 21
		Me._Line8_0.X2 = 78
		Me._Line8_0.Y1 = 130
		Me._Line8_0.Y2 = 130
		'
		'_Line7_0
		'
		Me._Line7_0.BorderColor = System.Drawing.Color.Cyan
		Me._Line7_0.BorderWidth = 8
		Me.Line7.SetIndex(Me._Line7_0, CType(0, Short))
		Me._Line7_0.Name = "_Line7_0"
		Me._Line7_0.X1 = 21
		Me._Line7_0.X2 = 78
		Me._Line7_0.Y1 = 113
		Me._Line7_0.Y2 = 113
		'
		'_Line6_0
		'
		Me._Line6_0.BorderColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
		Me._Line6_0.BorderWidth = 8
		Me.Line6.SetIndex(Me._Line6_0, CType(0, Short))
		Me._Line6_0.Name = "_Line6_0"
		Me._Line6_0.X1 = 21
		Me._Line6_0.X2 = 78
		Me._Line6_0.Y1 = 97
		Me._Line6_0.Y2 = 97
		'
		'_Line4_0
		'
		Me._Line4_0.BorderColor = System.Drawing.Color.Yellow
		Me._Line4_0.BorderWidth = 8
		Me.Line4.SetIndex(Me._Line4_0, CType(0, Short))
		Me._Line4_0.Name = "_Line4_0"
		Me._Line4_0.X1 = 21
		Me._Line4_0.X2 = 78
		Me._Line4_0.Y1 = 65
		Me._Line4_0.Y2 = 65
		'
		'_Line5_0
		'
		Me._Line5_0.BorderColor = System.Drawing.Color.Lime
		Me._Line5_0.BorderWidth = 8
		Me.Line5.SetIndex(Me._Line5_0, CType(0, Short))
		Me._Line5_0.Name = "_Line5_0"
		Me._Line5_0.X1 = 21
		Me._Line5_0.X2 = 78
		Me._Line5_0.Y1 = 81
		Me._Line5_0.Y2 = 81
		'
		'_Line3_0
		'
		Me._Line3_0.BorderColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
		Me._Line3_0.BorderWidth = 8
		Me.Line3.SetIndex(Me._Line3_0, CType(0, Short))
		Me._Line3_0.Name = "_Line3_0"
		Me._Line3_0.X1 = 21
		Me._Line3_0.X2 = 78
		Me._Line3_0.Y1 = 50
		Me._Line3_0.Y2 = 50
		'
		'_Line2_0
		'
		Me._Line2_0.BorderColor = System.Drawing.Color.Red
		Me._Line2_0.BorderWidth = 8
		Me.Line2.SetIndex(Me._Line2_0, CType(0, Short))
		Me._Line2_0.Name = "_Line2_0"
		Me._Line2_0.X1 = 21
		Me._Line2_0.X2 = 78
		Me._Line2_0.Y1 = 33
		Me._Line2_0.Y2 = 33
		'
		'_Line1_0
		'
		Me._Line1_0.BorderColor = System.Drawing.Color.White
		Me._Line1_0.BorderWidth = 8
		Me.Line1.SetIndex(Me._Line1_0, CType(0, Short))
		Me._Line1_0.Name = "_Line1_0"
		Me._Line1_0.X1 = 21
		Me._Line1_0.X2 = 78
		Me._Line1_0.Y1 = 17
		Me._Line1_0.Y2 = 17
		'
		'ShapeContainer1
		'
		Me.ShapeContainer1.Location = New System.Drawing.Point(3, 15)
		Me.ShapeContainer1.Margin = New System.Windows.Forms.Padding(0)
		Me.ShapeContainer1.Name = "ShapeContainer1"
		Me.ShapeContainer1.Shapes.AddRange(New Microsoft.VisualBasic.PowerPacks.Shape() {Me.Line13})
		Me.ShapeContainer1.Size = New System.Drawing.Size(439, 197)
		Me.ShapeContainer1.TabIndex = 268
		Me.ShapeContainer1.TabStop = False
		'
		'Line13
		'
		Me.Line13.BorderColor = System.Drawing.SystemColors.WindowText
		Me.Line13.Name = "Line13"
		Me.Line13.X1 = -4
		Me.Line13.X2 = 442
		Me.Line13.Y1 = 57
		Me.Line13.Y2 = 57
		'
		'F18
		'
		Me.F18.Controls.Add(Me._Opt5_2)
		Me.F18.Controls.Add(Me._Opt5_1)
		Me.F18.Controls.Add(Me._Opt5_0)
		Me.F18.Controls.Add(Me._SSCommand7_0)
		Me.F18.Controls.Add(Me.Txt6)
		Me.F18.Controls.Add(Me._SSCommand7_1)
		Me.F18.Controls.Add(Me._Label17_7)
		Me.F18.Controls.Add(Me._Label17_2)
		Me.F18.Controls.Add(Me._Label17_1)
		Me.F18.Controls.Add(Me._Label17_0)
		Me.F18.Controls.Add(Me.Label15)
		Me.F18.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.F18.ForeColor = System.Drawing.Color.Black
		Me.F18.Location = New System.Drawing.Point(460, 194)
		Me.F18.Name = "F18"
		Me.F18.Size = New System.Drawing.Size(343, 297)
		Me.F18.TabIndex = 83
		Me.F18.TabStop = False
		Me.F18.Text = "検索条件指定"
		Me.F18.Visible = False
		'
		'_Opt5_2
		'
		Me._Opt5_2.AutoSize = True
		Me._Opt5_2.Location = New System.Drawing.Point(37, 115)
		Me._Opt5_2.Name = "_Opt5_2"
		Me._Opt5_2.Size = New System.Drawing.Size(59, 16)
		Me._Opt5_2.TabIndex = 108
		Me._Opt5_2.Text = "端子名"
		Me._Opt5_2.UseVisualStyleBackColor = True
		'
		'_Opt5_1
		'
		Me._Opt5_1.AutoSize = True
		Me._Opt5_1.Location = New System.Drawing.Point(37, 89)
		Me._Opt5_1.Name = "_Opt5_1"
		Me._Opt5_1.Size = New System.Drawing.Size(83, 16)
		Me._Opt5_1.TabIndex = 107
		Me._Opt5_1.Text = "部品参照名"
		Me._Opt5_1.UseVisualStyleBackColor = True
		'
		'_Opt5_0
		'
		Me._Opt5_0.AutoSize = True
		Me._Opt5_0.Checked = True
		Me._Opt5_0.Location = New System.Drawing.Point(37, 65)
		Me._Opt5_0.Name = "_Opt5_0"
		Me._Opt5_0.Size = New System.Drawing.Size(59, 16)
		Me._Opt5_0.TabIndex = 106
		Me._Opt5_0.TabStop = True
		Me._Opt5_0.Text = "信号名"
		Me._Opt5_0.UseVisualStyleBackColor = True
		'
		'_SSCommand7_0
		'
		Me._SSCommand7_0.BackColor = System.Drawing.SystemColors.Control
		Me._SSCommand7_0.Location = New System.Drawing.Point(22, 256)
		Me._SSCommand7_0.Name = "_SSCommand7_0"
		Me._SSCommand7_0.Size = New System.Drawing.Size(105, 33)
		Me._SSCommand7_0.TabIndex = 90
		Me._SSCommand7_0.Text = "実  行"
		Me._SSCommand7_0.UseVisualStyleBackColor = False
		'
		'Txt6
		'
		Me.Txt6.AcceptsReturn = True
		Me.Txt6.BackColor = System.Drawing.SystemColors.Window
		Me.Txt6.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.Txt6.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Txt6.Location = New System.Drawing.Point(117, 154)
		Me.Txt6.MaxLength = 0
		Me.Txt6.Name = "Txt6"
		Me.Txt6.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Txt6.Size = New System.Drawing.Size(165, 19)
		Me.Txt6.TabIndex = 89
		'
		'_SSCommand7_1
		'
		Me._SSCommand7_1.BackColor = System.Drawing.SystemColors.Control
		Me._SSCommand7_1.Location = New System.Drawing.Point(172, 256)
		Me._SSCommand7_1.Name = "_SSCommand7_1"
		Me._SSCommand7_1.Size = New System.Drawing.Size(128, 33)
		Me._SSCommand7_1.TabIndex = 91
		Me._SSCommand7_1.Text = "キャンセル"
		Me._SSCommand7_1.UseVisualStyleBackColor = False
		'
		'_Label17_7
		'
		Me._Label17_7.BackColor = System.Drawing.SystemColors.Control
		Me._Label17_7.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label17_7.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label17.SetIndex(Me._Label17_7, CType(7, Short))
		Me._Label17_7.Location = New System.Drawing.Point(2, 231)
		Me._Label17_7.Name = "_Label17_7"
		Me._Label17_7.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label17_7.Size = New System.Drawing.Size(334, 18)
		Me._Label17_7.TabIndex = 105
		Me._Label17_7.Text = "*ＧＮＤ* --> 間にあるＧＮＤデータを検索"
		'
		'_Label17_2
		'
		Me._Label17_2.BackColor = System.Drawing.SystemColors.Control
		Me._Label17_2.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label17_2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label17.SetIndex(Me._Label17_2, CType(2, Short))
		Me._Label17_2.Location = New System.Drawing.Point(2, 216)
		Me._Label17_2.Name = "_Label17_2"
		Me._Label17_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label17_2.Size = New System.Drawing.Size(326, 13)
		Me._Label17_2.TabIndex = 100
		Me._Label17_2.Text = "ＧＮＤ* --> 先頭よりＧＮＤとなるデータを検索"
		'
		'_Label17_1
		'
		Me._Label17_1.BackColor = System.Drawing.SystemColors.Control
		Me._Label17_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label17_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label17.SetIndex(Me._Label17_1, CType(1, Short))
		Me._Label17_1.Location = New System.Drawing.Point(2, 201)
		Me._Label17_1.Name = "_Label17_1"
		Me._Label17_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label17_1.Size = New System.Drawing.Size(325, 16)
		Me._Label17_1.TabIndex = 99
		Me._Label17_1.Text = "ＧＮＤ% --> 先頭より文字部がＧＮＤのデータを検索"
		'
		'_Label17_0
		'
		Me._Label17_0.BackColor = System.Drawing.SystemColors.Control
		Me._Label17_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label17_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label17.SetIndex(Me._Label17_0, CType(0, Short))
		Me._Label17_0.Location = New System.Drawing.Point(2, 186)
		Me._Label17_0.Name = "_Label17_0"
		Me._Label17_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label17_0.Size = New System.Drawing.Size(259, 17)
		Me._Label17_0.TabIndex = 98
		Me._Label17_0.Text = "ＧＮＤ１ --> ＧＮＤ１を検索"
		'
		'Label15
		'
		Me.Label15.BackColor = System.Drawing.SystemColors.Control
		Me.Label15.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label15.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label15.Location = New System.Drawing.Point(6, 154)
		Me.Label15.Name = "Label15"
		Me.Label15.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.InitializeComponentPart2()
		Me.InitializeComponentPart3()
		Me.InitializeComponentPart4()
		Me.InitializeComponentPart5()
	End Sub
#End Region
End Class
