Option Strict Off
Option Explicit On
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Friend Class cadnes
	Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
	''' <summary>
	''' The debugger steps over this constructor and Dispose. Changes made inside the designer
	''' region can be lost when the form designer regenerates it.
	''' </summary>
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		' The base Form must be constructed before InitializeComponent runs, because child
		' controls are added to this form's collections. Until InitializeComponent returns, every
		' control field below is Nothing.
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
	End Sub
	'Form overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		' Disposing is False only when the call comes from the finalizer. Other managed objects
		' may already be finalized then, so components is released only on an explicit Dispose.
		If Disposing Then
			' components can be Nothing, so it is checked before use to avoid a
			' NullReferenceException during cleanup.
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		' The base is always called, and called last, so the form's own window and child controls
		' are released even when components is Nothing or Disposing is False.
		MyBase.Dispose(Disposing)
	End Sub
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
	''' <summary>
	''' ToolTip1 is not WithEvents, so no Handles clause can bind to its events. ToolTip2 is
	''' WithEvents.
	''' </summary>
	Public ToolTip1 As System.Windows.Forms.ToolTip
	''' <summary>
	''' The fields are Public, so any code in the assembly holding this form can read or replace its
	''' controls. Assigning a new object to a WithEvents field moves every Handles-bound handler to
	''' that object, and assigning Nothing unbinds them.
	''' </summary>
	Public WithEvents FIldisp As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents Slist As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents Netin As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents Hsort As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents _Lftocrfr_0 As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents _Lftocrfr_1 As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents Wk3 As System.Windows.Forms.ToolStripSeparator
	Public WithEvents Exit_Renamed As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents Fl As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents Mfl As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents Sfl As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents Pcnv As System.Windows.Forms.ToolStripMenuItem
	''' <summary>
	''' The _Opt1_ fields run without gaps from 0 to 60, which makes 61 buttons. opt66 is a separate
	''' field outside that sequence.
	''' </summary>
	Public WithEvents _Opt1_49 As System.Windows.Forms.RadioButton
	Public WithEvents opt66 As System.Windows.Forms.RadioButton
	Public WithEvents _Opt1_50 As System.Windows.Forms.RadioButton
	Public WithEvents _Opt1_51 As System.Windows.Forms.RadioButton
	Public WithEvents _Opt1_52 As System.Windows.Forms.RadioButton
	Public WithEvents _Opt1_53 As System.Windows.Forms.RadioButton
	Public WithEvents _Opt1_54 As System.Windows.Forms.RadioButton
	Public WithEvents _Opt1_55 As System.Windows.Forms.RadioButton
	Public WithEvents _Opt1_56 As System.Windows.Forms.RadioButton
	Public WithEvents _Opt1_57 As System.Windows.Forms.RadioButton
	Public WithEvents _Opt1_58 As System.Windows.Forms.RadioButton
	Public WithEvents ToolTip2 As System.Windows.Forms.ToolTip
	Public WithEvents _Opt1_59 As System.Windows.Forms.RadioButton
	Public WithEvents _Opt1_60 As System.Windows.Forms.RadioButton
#End Region 
	''' <summary>
	''' At class level Dim means Private. A Short holds -32768 to 32767. Under the default integer
	''' overflow checks, arithmetic that leaves this range raises an OverflowException.
	''' </summary>
	Dim Sortlp As Short
	Dim tyucnv As Short
	Dim SFLG As Short
	''' <summary>
	''' A Byte holds 0 to 255. Storing a negative number or anything above 255 raises an
	''' OverflowException unless integer overflow checks are turned off.
	''' </summary>
	Dim UniAlg As Byte
	Dim Max_Model As Byte
	''' <summary>
	''' A VB array declared as (n) has upper bound n and holds n+1 elements. So d(1) holds two,
	''' matching _d_0 and _d_1. Every slot stays Nothing until it is assigned.
	''' </summary>
	Private d(1) As System.Windows.Forms.Button
	Private Cmd1(1) As System.Windows.Forms.Button
	Private Cmd3(1) As System.Windows.Forms.Button
	Private Cmd7(1) As System.Windows.Forms.Button
	Private Cmd9(1) As System.Windows.Forms.Button
	Private Cmd11(1) As System.Windows.Forms.Button
	''' <summary>
	''' Cmd12(2) holds three elements, matching _Cmd12_0 to _Cmd12_2. The other Cmd arrays hold two
	''' each.
	''' </summary>
	Private Cmd12(2) As System.Windows.Forms.Button
	Private Cmd13(1) As System.Windows.Forms.Button
	Private Cmd14(1) As System.Windows.Forms.Button
	Private Cmd15(1) As System.Windows.Forms.Button
	Private Cmd19(1) As System.Windows.Forms.Button
	Private Opt4(1) As System.Windows.Forms.RadioButton
	''' <summary>
	''' Opt12(3) holds four elements, matching _Opt12_0 to _Opt12_3. Indexing past 3 raises an
	''' IndexOutOfRangeException.
	''' </summary>
	Private Opt12(3) As System.Windows.Forms.RadioButton
End Class
