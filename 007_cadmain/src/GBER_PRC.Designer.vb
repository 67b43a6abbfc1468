Partial Class GBER_PRC
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        MyBase.New()

        'この呼び出しは Windows フォーム デザイナで必要です。
        InitializeComponent()

        'InitializeComponent() 呼び出しの後で初期化を追加します。

    End Sub

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    Public S_DT(100) As SouData
    Dim S_SW(100) As Short
    Dim D_SW(100) As Short
    Dim CC(256) As Short
    Dim BaiXY(1) As Single
    Dim Form99(1) As Short
    Dim SPEP(2) As Single
    Dim XYSV(1) As Integer
    Dim D_ERR As New List(Of Integer)
    Dim PP(10) As Short
    Dim ads(100) As Single
    Dim AD_Err As New List(Of Short)
    Dim Men(1) As Short
    Dim MenXY(1) As Single
    Dim Men2(1) As Short
    Dim MenXY2(1) As Single
    Dim PD_Tbl As New LP_PD
    Dim PD_Tbl2 As New LP_PD
    Dim PdF As Boolean = False
    Dim FIL_PAS(1) As String
    Dim ErrorIO As New ErrorPuter
    Dim LFIL As New List(Of FILData)
    Dim XY(1) As Double
    Dim MR_SW(100) As Byte
    Dim MR_XY(100) As Single
    Dim CMD_IN(1) As System.Windows.Forms.Button
    Dim Cmd_ASCII(2) As System.Windows.Forms.Button
    Dim CMD_L_S(2) As System.Windows.Forms.Button
    Dim Opt2(2) As System.Windows.Forms.RadioButton
    Dim Opt3(1) As System.Windows.Forms.RadioButton
    Dim Opt4(1) As System.Windows.Forms.RadioButton
    Dim MIR_SW(10) As System.Windows.Forms.Label
    Dim MIR_XY(10) As System.Windows.Forms.Label
    Dim Label5(1) As System.Windows.Forms.Label
    Dim Label6(1) As System.Windows.Forms.Label
    Dim Cmd_EXT(8) As System.Windows.Forms.Button

    Public WithEvents Txt2 As System.Windows.Forms.TextBox
    Public WithEvents _Opt3_0 As System.Windows.Forms.RadioButton
    Public WithEvents _Opt3_1 As System.Windows.Forms.RadioButton
    Public WithEvents F23 As System.Windows.Forms.GroupBox
    Public WithEvents _Opt2_0 As System.Windows.Forms.RadioButton
    Public WithEvents _Opt2_1 As System.Windows.Forms.RadioButton
    Public WithEvents _Opt2_2 As System.Windows.Forms.RadioButton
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
    Public WithEvents _typ2_5 As System.Windows.Forms.PictureBox
    Public WithEvents _typ2_4 As System.Windows.Forms.PictureBox
    Public WithEvents _typ2_3 As System.Windows.Forms.PictureBox
    Public WithEvents _typ2_2 As System.Windows.Forms.PictureBox
    Public WithEvents _typ2_1 As System.Windows.Forms.PictureBox
    Public WithEvents _typ2_0 As System.Windows.Forms.PictureBox
    Public WithEvents F21 As System.Windows.Forms.GroupBox
    Public WithEvents _Cmd_ASCII_0 As System.Windows.Forms.Button
    Public WithEvents _Cmd_ASCII_1 As System.Windows.Forms.Button
    Public WithEvents _Opt4_0 As System.Windows.Forms.RadioButton
    Public WithEvents _Opt4_1 As System.Windows.Forms.RadioButton
    Public WithEvents F24 As System.Windows.Forms.GroupBox
    Public WithEvents _Label6_1 As System.Windows.Forms.Label
    Public WithEvents _Label6_0 As System.Windows.Forms.Label
    Public WithEvents _LB4_4 As System.Windows.Forms.Label
    Public WithEvents _LB4_3 As System.Windows.Forms.Label
    Public WithEvents _LB4_2 As System.Windows.Forms.Label
    Public WithEvents _LB4_1 As System.Windows.Forms.Label
    Public WithEvents _LB4_0 As System.Windows.Forms.Label
    Public WithEvents _LB3_7 As System.Windows.Forms.Label
    Public WithEvents _LB3_6 As System.Windows.Forms.Label
    Public WithEvents _LB3_5 As System.Windows.Forms.Label
    Public WithEvents _LB3_4 As System.Windows.Forms.Label
    Public WithEvents _LB3_3 As System.Windows.Forms.Label
    Public WithEvents _LB3_2 As System.Windows.Forms.Label
    Public WithEvents _LB3_1 As System.Windows.Forms.Label
    Public WithEvents _LB3_0 As System.Windows.Forms.Label
    Public WithEvents _Label5_1 As System.Windows.Forms.Label
    Public WithEvents _Label5_0 As System.Windows.Forms.Label
    Public WithEvents F2 As System.Windows.Forms.GroupBox
    Public WithEvents Label14 As System.Windows.Forms.Label
    Public WithEvents Label9 As System.Windows.Forms.Label
    Public WithEvents ING As System.Windows.Forms.GroupBox
    Public WithEvents NOIN As System.Windows.Forms.TextBox
    Public WithEvents Label8 As System.Windows.Forms.Label
    Public WithEvents NO_IN As System.Windows.Forms.GroupBox
    Public WithEvents APT_READ As System.Windows.Forms.Button
    Public WithEvents LP_SW As System.Windows.Forms.CheckBox
    Public WithEvents EXT_GBR_SW As System.Windows.Forms.CheckBox
    Public WithEvents _box_3 As System.Windows.Forms.ComboBox
    Public WithEvents _TX_IN_4 As System.Windows.Forms.TextBox
    Public WithEvents _TX_IN_3 As System.Windows.Forms.TextBox
    Public WithEvents KARI_SW As System.Windows.Forms.CheckBox
    Public WithEvents _TX_IN_2 As System.Windows.Forms.TextBox
    Public WithEvents _TX_IN_1 As System.Windows.Forms.TextBox
    Public WithEvents _box_2 As System.Windows.Forms.ComboBox
    Public WithEvents _TX_IN_0 As System.Windows.Forms.TextBox
    Public WithEvents _box_1 As System.Windows.Forms.ComboBox
    Public WithEvents _box_0 As System.Windows.Forms.ComboBox
    Public WithEvents Label55 As System.Windows.Forms.Label
    Public WithEvents Label7 As System.Windows.Forms.Label
    Public WithEvents Label66 As System.Windows.Forms.Label
    Public WithEvents Label20 As System.Windows.Forms.Label
    Public WithEvents Label19 As System.Windows.Forms.Label
    Public WithEvents Label12 As System.Windows.Forms.Label
    Public WithEvents Label11 As System.Windows.Forms.Label
    Public WithEvents Label10 As System.Windows.Forms.Label
    Public WithEvents _p_9 As System.Windows.Forms.Label
    Public WithEvents _p_8 As System.Windows.Forms.Label
    Public WithEvents Label16 As System.Windows.Forms.Label
    Public WithEvents _p_7 As System.Windows.Forms.Label
    Public WithEvents _p_6 As System.Windows.Forms.Label
    Public WithEvents Label13 As System.Windows.Forms.Label
    Public WithEvents _p_4 As System.Windows.Forms.Label
    Public WithEvents Label4 As System.Windows.Forms.Label
    Public WithEvents _p_3 As System.Windows.Forms.Label
    Public WithEvents _p_2 As System.Windows.Forms.Label
    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents _p_1 As System.Windows.Forms.Label
    Public WithEvents _p_0 As System.Windows.Forms.Label
    Public WithEvents Label1 As System.Windows.Forms.Label
End Class
