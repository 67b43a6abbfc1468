<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AP_TBL
    Inherits System.Windows.Forms.Form
#Region "Windows フォーム デザイナで生成されたコード "
    <System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub
    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not P1Graphics Is Nothing Then
                P1Graphics.Dispose()
            End If
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub
    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer
    Public ToolTip1 As System.Windows.Forms.ToolTip
    Public WithEvents Txt2 As System.Windows.Forms.TextBox
    Public WithEvents _Opt3_0 As System.Windows.Forms.RadioButton
    Public WithEvents _Opt3_1 As System.Windows.Forms.RadioButton
    Public WithEvents F23 As System.Windows.Forms.GroupBox
    Public WithEvents _Opt2_0 As System.Windows.Forms.RadioButton
    Public WithEvents _Opt2_1 As System.Windows.Forms.RadioButton
    Public WithEvents _Opt2_2 As System.Windows.Forms.RadioButton
    Public WithEvents _Opt2_3 As System.Windows.Forms.RadioButton
    Public WithEvents F22 As System.Windows.Forms.GroupBox
    Public WithEvents Txt3 As System.Windows.Forms.TextBox
    Public WithEvents _LB3_8 As System.Windows.Forms.Label
    Public WithEvents _Lb2_6 As System.Windows.Forms.Label
    Public WithEvents _Lb2_5 As System.Windows.Forms.Label
    Public WithEvents _Lb2_4 As System.Windows.Forms.Label
    Public WithEvents _Lb2_3 As System.Windows.Forms.Label
    Public WithEvents _Lb2_2 As System.Windows.Forms.Label
    Public WithEvents _Lb2_1 As System.Windows.Forms.Label
    Public WithEvents _Lb2_0 As System.Windows.Forms.Label
    Public WithEvents _typ2_6 As System.Windows.Forms.PictureBox
    Friend WithEvents TOROKU As System.Windows.Forms.GroupBox
#End Region
    Private P1Graphics As Common.PanelGraphics = New Common.PanelGraphics()
    Private LFlag As Boolean
    Private first_sw As Short
    Private back_text As String
    Private BK_CD_IND As Short
    Private MV_CD_IND As Short
    Private M_IND As Short
    Private K_CODE As Short
    Private K_TYP As Short
    Private IN_MAX As Short
    Private p1_DOT_SIZE As Double
    Private para_ok As Short
    Private DISP_MAX As Short
    Private PRC_SW As Short
    Private H_DC As Short
    Private D_POS As Short
    Private TOP_DISP As Short
    Private DCD_UPD_sw As Short
    Private tbl() As Common.DCAPT_MODULE.DCAPT
    Private TBL_MAX As Short
    Private SV_LB2 As Short
    Private SV_LB4 As Short
    Private Disp_Code As Short
    Private Opt1(2) As System.Windows.Forms.RadioButton
    Private Opt2(3) As System.Windows.Forms.RadioButton
    Private Opt3(1) As System.Windows.Forms.RadioButton
    Private Opt4(1) As System.Windows.Forms.RadioButton
    Private Cmd_ASCII(1) As System.Windows.Forms.Button
    Private D_COD(9) As System.Windows.Forms.CheckBox
    Private LB(5) As System.Windows.Forms.Label
    Private KYIN(5) As System.Windows.Forms.TextBox
    Public FM_cmd(5) As System.Windows.Forms.Button
End Class
