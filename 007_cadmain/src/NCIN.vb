' Declares a Windows Forms dialog class. Its controls are public fields declared WithEvents, so
' handler methods can bind to them with Handles, and its working state sits in private fields and
' fixed-size arrays. The constructor builds the controls through InitializeComponent. The Dispose
' override releases the component container before passing control to the base form. Option Strict
' Off permits implicit narrowing conversions and late binding in this file, while Option Explicit
' On still requires every variable to be declared.
Option Strict Off
Option Explicit On
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class NCIN
	Inherits System.Windows.Forms.Form
#Region "Windows フォーム デザイナで生成されたコード "

	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		' The base form constructor runs first, so the form exists before InitializeComponent
		' creates the child controls on it.
		MyBase.New()
		'この呼び出しは Windows フォーム デザイナで必要です。
		InitializeComponent()
	End Sub
	'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
        ' Managed components are released only on an explicit Dispose call; during finalization
        ' Disposing is False and this block is skipped.
        If Disposing Then
            ' components can be Nothing when no container was created, so this check avoids a
            ' NullReferenceException.
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        ' The base call runs whatever Disposing is, so the form's own handle and controls are
        ' always released.
        MyBase.Dispose(Disposing)
    End Sub
	'Windows フォーム デザイナで必要です。
	Private components As System.ComponentModel.IContainer
	Public ToolTip1 As System.Windows.Forms.ToolTip
	''' <summary>
	''' The _Cmd3_0 to _Cmd3_3 names match the indexes 0 to 3 of the Cmd3 array declared at the end
	''' of the class.
	''' </summary>
	Public WithEvents _Cmd3_0 As System.Windows.Forms.Button
    Public WithEvents _Tx1_14 As System.Windows.Forms.TextBox
    Public WithEvents _Tx1_13 As System.Windows.Forms.TextBox
    Public WithEvents _Tx1_12 As System.Windows.Forms.TextBox
    Public WithEvents _Tx1_11 As System.Windows.Forms.TextBox
    Public WithEvents _Tx1_10 As System.Windows.Forms.TextBox
    Public WithEvents _Tx1_9 As System.Windows.Forms.TextBox
    Public WithEvents _Tx1_8 As System.Windows.Forms.TextBox
    Public WithEvents _Tx1_7 As System.Windows.Forms.TextBox
    Public WithEvents _Tx1_6 As System.Windows.Forms.TextBox
    Public WithEvents _Tx1_5 As System.Windows.Forms.TextBox
    Public WithEvents _Tx1_4 As System.Windows.Forms.TextBox
    Public WithEvents _Tx1_3 As System.Windows.Forms.TextBox
    Public WithEvents _Tx1_2 As System.Windows.Forms.TextBox
    Public WithEvents _Tx1_1 As System.Windows.Forms.TextBox
    Public WithEvents _Tx1_0 As System.Windows.Forms.TextBox
    Public WithEvents VS1 As System.Windows.Forms.VScrollBar
    Public WithEvents _Cmd3_2 As System.Windows.Forms.Button
    Public WithEvents _Cmd3_1 As System.Windows.Forms.Button
    Public WithEvents _L2_14 As System.Windows.Forms.Label
    Public WithEvents _L2_13 As System.Windows.Forms.Label
    Public WithEvents _L2_12 As System.Windows.Forms.Label
    Public WithEvents _L2_11 As System.Windows.Forms.Label
    Public WithEvents _L2_10 As System.Windows.Forms.Label
    Public WithEvents _L2_9 As System.Windows.Forms.Label
    Public WithEvents _L2_8 As System.Windows.Forms.Label
    Public WithEvents _Cmd3_3 As System.Windows.Forms.Button
    Public WithEvents F20 As System.Windows.Forms.GroupBox
    Public WithEvents Lb3 As System.Windows.Forms.Label
    Public WithEvents F200 As System.Windows.Forms.GroupBox
    Public WithEvents Lb6 As System.Windows.Forms.Label
    Public WithEvents Lb5 As System.Windows.Forms.Label
    Public WithEvents Lb4 As System.Windows.Forms.Label
    Public WithEvents Txt4 As System.Windows.Forms.TextBox
    Public WithEvents _Opt2_1 As System.Windows.Forms.RadioButton
    Public WithEvents _Opt2_0 As System.Windows.Forms.RadioButton
    Public WithEvents List1 As System.Windows.Forms.ListBox
    Public WithEvents TOOL_CAN As System.Windows.Forms.Button
    Public WithEvents TOOL_IN As System.Windows.Forms.Button
    Public WithEvents F201 As System.Windows.Forms.GroupBox
    Public WithEvents Opt3_0 As System.Windows.Forms.RadioButton
    Public WithEvents Opt3_1 As System.Windows.Forms.RadioButton
    Public WithEvents F3 As System.Windows.Forms.GroupBox
    Public WithEvents Lb2_0 As System.Windows.Forms.Label
    Public WithEvents Label20_3 As System.Windows.Forms.Label
    Public WithEvents Laynm As System.Windows.Forms.ComboBox
    Public WithEvents Lb2_2 As System.Windows.Forms.Label
    Public WithEvents Lb2_1 As System.Windows.Forms.Label
    Public WithEvents Label20_4 As System.Windows.Forms.Label
    Public WithEvents Txt2_0 As System.Windows.Forms.TextBox
    Public WithEvents F31 As System.Windows.Forms.GroupBox
    Public WithEvents Txt3 As System.Windows.Forms.TextBox
    Public WithEvents Txt2_1 As System.Windows.Forms.TextBox
    Public WithEvents Cmd4_0 As System.Windows.Forms.Button
    Public WithEvents Opt_1 As System.Windows.Forms.RadioButton
    Public WithEvents Opt_0 As System.Windows.Forms.RadioButton
    Public WithEvents Cmd4_1 As System.Windows.Forms.Button
    Public WithEvents Check1 As System.Windows.Forms.CheckBox
    Public WithEvents _p_3 As System.Windows.Forms.Label
#End Region
	
	Private first_sw As Short
	Private back_text As String
	
	''' <summary>
	''' VB array bounds are inclusive, so SOU_DISP_NO and ACT_SOU_NAME each hold indexes 0 to 256,
	''' which is 257 elements.
	''' </summary>
	Dim SOU_DISP_NO(256) As Short
	Dim ACT_SOU_NAME(256) As String
	Dim B_FILE_NAME As String
	Dim SOU_NO_MAX As Short
	Dim PP(10) As Short
	Dim DISP_MAX As Short
	Dim SOU_MAX As Short
	''' <summary>
	''' S_NO, S_FIL, S_ZOK, S_ZOKNM and S_SW each have 101 slots, indexes 0 to 100, so one index can
	''' address matching entries across all five.
	''' </summary>
	Dim S_NO(100) As Short
	Dim S_FIL(100) As String
	Dim S_ZOK(100) As Short
	Dim S_ZOKNM(100) As String
	Dim S_SW(100) As Short
    Dim DISP_TOP As Short
	Dim Lcol As Integer
	Dim DIPER As Short
	Dim ZeroSP As Byte
	
	''' <summary>
	''' Opt2 has two slots, 0 and 1, the same indexes as the _Opt2_0 and _Opt2_1 fields.
	''' </summary>
	Dim Opt2(1) As System.Windows.Forms.RadioButton
	Dim FIL_PATH(1) As String
	
	Dim ST_Max As Integer
	Dim NC_count As Short
	
	''' <summary>
	''' NW is declared without bounds and stays Nothing until a ReDim sizes it, so indexing it
	''' earlier throws.
	''' </summary>
	Dim NW() As Holl2
	Dim Max As Integer
	
  ''' <summary>
  ''' TL, like NW, needs a ReDim before any element is read or written.
  ''' </summary>
  Private TL() As Tool_T

    Private Tmax As Integer
	
    ''' <summary>
    ''' OUT is fixed at 101 NC_OUT elements, indexes 0 to 100.
    ''' </summary>
    Private OUT(100) As NC_OUT

	Private Tend As Integer
	Private Tsiz As Short
    Private Tflg As Byte, Dtop As Short
    Private BDname As String
	
    Private FR_TO(1) As Short
	Private Scl(4) As Single
	
    Private buf() As Byte
    ''' <summary>
    ''' In VB.NET one As clause applies to every name listed before it, so Bufend and Bufp are both
    ''' Integer.
    ''' </summary>
    Private Bufend, Bufp As Integer
    Private InType As Byte
    ''' <summary>
    ''' By the same rule, fname and TOOLname are both String.
    ''' </summary>
    Private fname, TOOLname As String
	
	''' <summary>
	''' Cmd1 has five slots (0 to 4), Cmd3 has four, and Opt, Cmd4 and Txt2 have two each; the last
	''' four line up by index with the suffixed control fields above.
	''' </summary>
	Dim Cmd1(4) As System.Windows.Forms.Button
	Dim Cmd3(3) As System.Windows.Forms.Button
	Dim Opt(1) As System.Windows.Forms.RadioButton
	Dim Cmd4(1) As System.Windows.Forms.Button
    Dim Txt2(1) As System.Windows.Forms.TextBox
End Class
