' Partial declaration of a Windows Forms dialog that keeps its designer-declared text boxes,
' buttons, labels and radio buttons as public WithEvents fields. The constructor calls
' InitializeComponent, and disposal releases the component container. Below the designer region it
' declares the form's own state, mostly arrays whose sizes follow VB's inclusive upper bounds.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Friend Partial Class ONE_P
	Inherits System.Windows.Forms.Form
#Region "Windows フォーム デザイナで生成されたコード "
	''' <summary>
	''' MyBase.New runs first, so the base Form exists before InitializeComponent configures the
	''' controls.
	''' </summary>
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'この呼び出しは、Windows フォーム デザイナで必要です。
		InitializeComponent()
	End Sub
	'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		' Managed components are released only when Disposing is True, which is the explicit
		' Dispose path. On a finalizer path only the base cleanup below runs.
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		' Base disposal runs in both cases and runs last, so the form's own resources are freed
		' after its components.
		MyBase.Dispose(Disposing)
	End Sub
	'Windows フォーム デザイナで必要です。
	Private components As System.ComponentModel.IContainer
	''' <summary>
	''' Declaring these WithEvents lets methods with Handles clauses receive their events, and
	''' Public lets other modules reach them.
	''' </summary>
	Public WithEvents _zh_7 As System.Windows.Forms.TextBox
	Public WithEvents _zh_8 As System.Windows.Forms.TextBox
	Public WithEvents _zh_9 As System.Windows.Forms.TextBox
	Public WithEvents _ya_0 As System.Windows.Forms.Button
	Public WithEvents _ya_3 As System.Windows.Forms.Button
	Public WithEvents _ya_1 As System.Windows.Forms.Button
	Public WithEvents _ya_2 As System.Windows.Forms.Button
	Public WithEvents _LBL_17 As System.Windows.Forms.Label
	Public WithEvents _LBL_16 As System.Windows.Forms.Label
	Public WithEvents _LBL_15 As System.Windows.Forms.Label
	Public WithEvents _GET0_1 As System.Windows.Forms.RadioButton
	Public WithEvents _GET0_0 As System.Windows.Forms.RadioButton
	Public WithEvents _zh_13 As System.Windows.Forms.TextBox
	Public WithEvents _zh_11 As System.Windows.Forms.TextBox
	Public WithEvents _zh_19 As System.Windows.Forms.TextBox
	Public WithEvents _zh_18 As System.Windows.Forms.TextBox
	Public WithEvents _zh_17 As System.Windows.Forms.TextBox
	Public WithEvents _zh_16 As System.Windows.Forms.TextBox
	Public WithEvents _zh_15 As System.Windows.Forms.TextBox
	Public WithEvents _zh_14 As System.Windows.Forms.TextBox
	Public WithEvents _zh_12 As System.Windows.Forms.TextBox
	Public WithEvents _LBL_14 As System.Windows.Forms.Label
	Public WithEvents _LBL_13 As System.Windows.Forms.Label
	Public WithEvents _LBL_12 As System.Windows.Forms.Label
	Public WithEvents _LBL_11 As System.Windows.Forms.Label
	Public WithEvents _LBL_10 As System.Windows.Forms.Label
	Public WithEvents _LBL_9 As System.Windows.Forms.Label
	Public WithEvents _LBL_8 As System.Windows.Forms.Label
	Public WithEvents _LBL_7 As System.Windows.Forms.Label
	Public WithEvents _LBL_5 As System.Windows.Forms.Label
	Public WithEvents _LBL_4 As System.Windows.Forms.Label
	Public WithEvents _LBL_3 As System.Windows.Forms.Label

#End Region

	''' <summary>
	''' VB bounds are inclusive, so SCUT(7) holds eight Singles at indices 0 to 7, all starting at
	''' 0.
	''' </summary>
	Private SCUT(7) As Single
	Private RS As String
	Private M38_SEL_ORG_SW As Short
	''' <summary>
	''' This and CMD_OK each have two slots, 0 and 1, which stay Nothing until assigned.
	''' </summary>
	Private CMD_GET(1) As System.Windows.Forms.Button
	Private CMD_OK(1) As System.Windows.Forms.Button
	''' <summary>
	''' An upper bound of -1 gives a zero-length array rather than Nothing, so Length is 0 until a
	''' ReDim. DC_TBLW below starts the same way.
	''' </summary>
	Private Stack_Renamed(-1) As Common.S_TBL_MODULE.S_TBL
	Private DC_TBLW(-1) As Common.DCAPT_MODULE.DCAPT
	''' <summary>
	''' Three slots, 0 to 2, and unlike the other arrays this one is Public.
	''' </summary>
	Public Opt2(2) As System.Windows.Forms.RadioButton
End Class
