Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Friend Class Netmain
	Inherits System.Windows.Forms.Form
	
    
	''' <summary>
	''' WithEvents means any Handles clause on this field stays attached to whatever control the
	''' field holds. Assigning a new control moves the handlers to it, and assigning Nothing
	''' detaches them.
	''' </summary>
	Public WithEvents _SSCommand7_0 As System.Windows.Forms.Button
	Public WithEvents Txt6 As System.Windows.Forms.TextBox
    
	Public WithEvents _SSCommand7_1 As System.Windows.Forms.Button
	Public WithEvents _Label17_7 As System.Windows.Forms.Label
	Public WithEvents _Label17_2 As System.Windows.Forms.Label
	Public WithEvents _Label17_1 As System.Windows.Forms.Label
	Public WithEvents _Label17_0 As System.Windows.Forms.Label
	Public WithEvents Label15 As System.Windows.Forms.Label
	Public WithEvents F18 As System.Windows.Forms.GroupBox
	Public WithEvents _SSCommand6_0 As System.Windows.Forms.Button
    
	Public WithEvents _Txt5_1 As System.Windows.Forms.TextBox
	Public WithEvents _Txt5_0 As System.Windows.Forms.TextBox
	Public WithEvents _Opt3_0 As System.Windows.Forms.RadioButton
	Public WithEvents _Opt3_1 As System.Windows.Forms.RadioButton
	Public WithEvents _Opt3_2 As System.Windows.Forms.RadioButton
	Public WithEvents SSFrame1 As System.Windows.Forms.GroupBox
	Public WithEvents _SSCommand6_1 As System.Windows.Forms.Button
	Public WithEvents _Opt13_0 As System.Windows.Forms.RadioButton
	Public WithEvents _Opt13_1 As System.Windows.Forms.RadioButton
	Public WithEvents _Label18_0 As System.Windows.Forms.Label
	Public WithEvents _Label18_1 As System.Windows.Forms.Label
	Public WithEvents _Label18_2 As System.Windows.Forms.Label
	Public WithEvents _Label18_3 As System.Windows.Forms.Label
	Public WithEvents _Label18_4 As System.Windows.Forms.Label
	Public WithEvents SSFrame11 As System.Windows.Forms.GroupBox
	Public WithEvents _Label17_6 As System.Windows.Forms.Label
	Public WithEvents _Label17_5 As System.Windows.Forms.Label
	Public WithEvents _Label17_4 As System.Windows.Forms.Label
	Public WithEvents _Label17_3 As System.Windows.Forms.Label
	Public WithEvents Label14 As System.Windows.Forms.Label
	Public WithEvents Label13 As System.Windows.Forms.Label
	Public WithEvents Label12 As System.Windows.Forms.Label
	Public WithEvents Label11 As System.Windows.Forms.Label
	Public WithEvents F17 As System.Windows.Forms.GroupBox
	Public WithEvents _Txt9_1 As System.Windows.Forms.TextBox
	Public WithEvents _Txt9_0 As System.Windows.Forms.TextBox
	Public WithEvents _Cmd18_0 As System.Windows.Forms.Button
	Public WithEvents _Cmd18_1 As System.Windows.Forms.Button
	Public WithEvents _Label19_5 As System.Windows.Forms.Label
	Public WithEvents _Label19_4 As System.Windows.Forms.Label
	Public WithEvents _Label19_3 As System.Windows.Forms.Label
	Public WithEvents _Label19_2 As System.Windows.Forms.Label
	Public WithEvents _Label19_1 As System.Windows.Forms.Label
	Public WithEvents _Label19_0 As System.Windows.Forms.Label
	Public WithEvents Fpartdell As System.Windows.Forms.GroupBox
	Public WithEvents _Cmd6_0 As System.Windows.Forms.Button
    
	Public WithEvents _Cmd6_1 As System.Windows.Forms.Button
	Public WithEvents _Cmd6_2 As System.Windows.Forms.Button
	Public WithEvents FDEL As System.Windows.Forms.GroupBox
	Public WithEvents _Cmd5_0 As System.Windows.Forms.Button
    
	Public WithEvents _Cmd5_1 As System.Windows.Forms.Button
	Public WithEvents _Cmd5_3 As System.Windows.Forms.Button
	Public WithEvents FCHECK As System.Windows.Forms.GroupBox
	Public WithEvents _Cmd2_0 As System.Windows.Forms.Button
	Public WithEvents _Cmd2_2 As System.Windows.Forms.Button
	Public WithEvents _Cmd2_1 As System.Windows.Forms.Button
	Public WithEvents Cmd13 As System.Windows.Forms.Button
	Public WithEvents _Cmd2_3 As System.Windows.Forms.Button
	Public WithEvents FINOUT As System.Windows.Forms.GroupBox
	Public WithEvents List2 As System.Windows.Forms.ListBox
	Public WithEvents F28 As System.Windows.Forms.GroupBox
	Public WithEvents _SSCommand9_0 As System.Windows.Forms.Button
    
	Public WithEvents List1 As System.Windows.Forms.ListBox
	Public WithEvents _SSCommand9_1 As System.Windows.Forms.Button
	Public WithEvents _SSCommand9_2 As System.Windows.Forms.Button
	Public WithEvents _Label10_4 As System.Windows.Forms.Label
	Public WithEvents F27 As System.Windows.Forms.GroupBox
	Public WithEvents _SSCommand10_0 As System.Windows.Forms.Button
    
	Public WithEvents _SSCommand10_1 As System.Windows.Forms.Button
	Public WithEvents _SSCommand10_2 As System.Windows.Forms.Button
	Public WithEvents _SSCommand10_3 As System.Windows.Forms.Button
	Public WithEvents _BankFnm_1 As System.Windows.Forms.Label

	''' <summary>
	''' VB array bounds are upper indices, so Check1(1) holds two slots (0 and 1) and Cmd2(5) holds
	''' six (0 to 5). Every slot is Nothing until a control is stored in it, so check for Nothing
	''' before using a slot.
	''' </summary>
	Public Check1(1) As System.Windows.Forms.CheckBox
	Public Cmd2(5) As System.Windows.Forms.Button
	Public Cmd5(6) As System.Windows.Forms.Button
	Public Cmd6(3) As System.Windows.Forms.Button
	Public Cmd7(1) As System.Windows.Forms.Button
	Public Cmd11(5) As System.Windows.Forms.Button
	Public Cmd12(1) As System.Windows.Forms.Button
	Public Cmd17(1) As System.Windows.Forms.Button
	Public Cmd18(1) As System.Windows.Forms.Button
	Public Cmd144(4) As System.Windows.Forms.Button
	Public SSCommand1(1) As System.Windows.Forms.Button
	Public SSCommand4(1) As System.Windows.Forms.Button
	Public SSCommand6(1) As System.Windows.Forms.Button
	Public SSCommand7(1) As System.Windows.Forms.Button
	Public SSCommand8(3) As System.Windows.Forms.Button
	Public SSCommand9(3) As System.Windows.Forms.Button
	Public SSCommand10(3) As System.Windows.Forms.Button
	Public PinSwapList(3) As System.Windows.Forms.Button
	Public Opt1(12) As System.Windows.Forms.RadioButton
	Public Opt3(2) As System.Windows.Forms.RadioButton
	Public Opt5(2) As System.Windows.Forms.RadioButton
	Public Opt8(2) As System.Windows.Forms.RadioButton
	Public Opt9(1) As System.Windows.Forms.RadioButton
	Public Opt10(2) As System.Windows.Forms.RadioButton
	Public Opt11(2) As System.Windows.Forms.RadioButton
	Public Opt12(2) As System.Windows.Forms.RadioButton
	Public Opt13(1) As System.Windows.Forms.RadioButton
	Public OptPinW(1) As System.Windows.Forms.RadioButton

	''' <summary>
	''' SyuBetu, SYUNAME and SYUCOL share the upper bound 128, which gives 129 entries each. An
	''' index that is valid in one is valid in the other two, so change all three bounds together.
	''' </summary>
	Dim SyuBetu(128) As Short '   'åπèàóùÇÃç€ÇÃÉfÅ[É^éÌï ÇÃï€é
	Dim SYUNAME(128) As String '  'ÉfÅ[É^éÌï ÇÃñºèÃï€é
	Dim SYUCOL(128) As Integer '  'ÉfÅ[É^éÌï ÇÃFï€é
	' SyuBetu の種別コード (STYP): 0 信号, 1 電源, 2 GND, 10 パターンwin, 40 除外
	Private Enum SYUCODE As Short
		Location = 0
		Plocn = 1
		Dcode = 2
		Pwin = 10
		Scrap = 40
	End Enum
	
	''' <summary>
	''' Otxt and Ntxt each hold 1000 entries, indexed 0 to 999.
	''' </summary>
	Dim Otxt(999) As String
	Dim Ntxt(999) As String
	''' <summary>
	''' Two entries, indexed 0 and 1.
	''' </summary>
	Dim PTRN_LAY(1) As Integer 'ê›íuïiîrç\ê¨É`ÉFÉìÉWópÇÃíäèoï‚ä«


    ''' <summary>
    ''' The debugger steps over this constructor.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        ' InitializeComponent must run before any control field is read, because each field is
        ' Nothing until it creates the control.
        MyBase.New()
        InitializeComponent()
    End Sub
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        ' Disposing is False when the call comes from the finalizer. Other managed objects may
        ' already be finalized then, so components is released only on an explicit Dispose.
        If Disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' Always runs, in both the explicit and the finalizer case, so the base form still frees
        ' its own resources.
        MyBase.Dispose(Disposing)
    End Sub
    
End Class
