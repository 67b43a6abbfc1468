' Declares the controls and form-level working state of a Windows Forms window. The
' designer-generated constructor builds the controls through InitializeComponent, and Dispose
' releases the designer's component container before the base form is torn down. The remaining
' fields are shared by the form's other members: part and layout arrays, counters, flags, dialog
' objects and button arrays that stand in for indexed control sets. Option Strict Off permits
' implicit narrowing conversions and late binding throughout.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports Common
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class Mountmain
    Inherits System.Windows.Forms.Form
#Region "Windows フォーム デザイナで生成されたコード "

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        ' The base Form must be constructed before InitializeComponent creates and attaches child
        ' controls.
        MyBase.New()
        'この呼び出しは Windows フォーム デザイナで必要です。
        InitializeComponent()
    End Sub
    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
        ' Components are disposed only on an explicit Dispose call, not during finalization. The
        ' container can be Nothing when the designer created no components, hence the check.
        If Disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        ' The base call always runs, so the form's own window resources are released even when no
        ' component container exists.
        MyBase.Dispose(Disposing)
    End Sub
    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer
    Public ToolTip1 As System.Windows.Forms.ToolTip
    ''' <summary>
    ''' WithEvents lets handler methods bind to these controls through Handles clauses.
    ''' </summary>
    Public WithEvents List1 As System.Windows.Forms.ListBox
    Public WithEvents Txt2 As System.Windows.Forms.TextBox
    Public WithEvents _Cmd2_0 As System.Windows.Forms.Button
    Public WithEvents _Cmd2_1 As System.Windows.Forms.Button
    Public WithEvents _Lbnum_5 As System.Windows.Forms.Label
    Public WithEvents _Lbnum_4 As System.Windows.Forms.Label
    Public WithEvents _Lbnum_3 As System.Windows.Forms.Label
    Public WithEvents _Lbnum_2 As System.Windows.Forms.Label
    Public WithEvents _Lbnum_1 As System.Windows.Forms.Label
    Public WithEvents _Lbnum_0 As System.Windows.Forms.Label
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents _Lbname_5 As System.Windows.Forms.Label
    Public WithEvents _Lbname_4 As System.Windows.Forms.Label
    Public WithEvents _Lbname_3 As System.Windows.Forms.Label
    Public WithEvents _Lbname_2 As System.Windows.Forms.Label
    Public WithEvents _Lbname_1 As System.Windows.Forms.Label
    Public WithEvents _Lbname_0 As System.Windows.Forms.Label
    Public WithEvents F5 As System.Windows.Forms.GroupBox
    Public WithEvents Combo1 As System.Windows.Forms.ComboBox
    Public WithEvents F3 As System.Windows.Forms.GroupBox
    Public WithEvents VS1 As System.Windows.Forms.VScrollBar
    Public WithEvents _L6_0 As System.Windows.Forms.Label
    Public WithEvents _L5_0 As System.Windows.Forms.Label
    Public WithEvents _L4_0 As System.Windows.Forms.Label
    Public WithEvents _L3_0 As System.Windows.Forms.Label
    Public WithEvents _L2_0 As System.Windows.Forms.Label
    Public WithEvents _L1_0 As System.Windows.Forms.Label
    Public WithEvents _Lbl1_5 As System.Windows.Forms.Label
    Public WithEvents _Lbl1_4 As System.Windows.Forms.Label
    Public WithEvents _Lbl1_3 As System.Windows.Forms.Label
    Public WithEvents _Lbl1_2 As System.Windows.Forms.Label
    Public WithEvents _Lbl1_1 As System.Windows.Forms.Label
    Public WithEvents _Lbl1_0 As System.Windows.Forms.Label
    Public WithEvents F4 As System.Windows.Forms.GroupBox
    Public WithEvents Txt1 As System.Windows.Forms.TextBox
    Public WithEvents Lb1 As System.Windows.Forms.Label
    Public WithEvents F2 As System.Windows.Forms.GroupBox
    Public WithEvents Combo3 As System.Windows.Forms.ComboBox
    Public WithEvents F7 As System.Windows.Forms.GroupBox
    Public WithEvents Combo2 As System.Windows.Forms.ComboBox
    Public WithEvents F6 As System.Windows.Forms.GroupBox
    Public WithEvents _Cmd1_0 As System.Windows.Forms.Button
    Public WithEvents _Lb2_0 As System.Windows.Forms.Label
    Public WithEvents _F1_1 As System.Windows.Forms.GroupBox
    Public WithEvents _Cmd1_1 As System.Windows.Forms.Button
    Public WithEvents _Cmd1_2 As System.Windows.Forms.Button
    Public WithEvents _Cmd1_3 As System.Windows.Forms.Button
    Public WithEvents _Cmd1_4 As System.Windows.Forms.Button
    Public WithEvents _Cmd1_5 As System.Windows.Forms.Button
    Public WithEvents _F1_0 As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' The VB6 compatibility LabelArray exposes a group of labels by index and routes their events
    ''' to one shared handler.
    ''' </summary>
    Public WithEvents L1 As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
    Public WithEvents L2 As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
#End Region

    Dim CD1Open As New DialogUtility.OpenFileDialogEX
    Dim CD1Save As New DialogUtility.SaveFileDialogEX
    ''' <summary>
    ''' VB array bounds are inclusive, so F1(1) has two slots, indices 0 and 1, matching the two
    ''' group boxes _F1_0 and _F1_1.
    ''' </summary>
    Dim F1(1) As GroupBox   'フレームコントロールの配列宣言
    ''' <summary>
    ''' No bounds are declared, so this array is Nothing until it is ReDim'd; Dplay and Ptbl below
    ''' behave the same way.
    ''' </summary>
    Dim Play() As Part_Lay
    Dim Dplay() As Part_Lay
    Dim PartsMax As Integer
    Dim Pix As Integer
    ''' <summary>
    ''' The bound of 1 gives two Double entries.
    ''' </summary>
    Dim Cxy(1) As Double  'コピー基本位置
    '---------- 04/09/09 Sランク追加 ----------
    Dim Parts, Parts2, Parts3 As Short 'PartsMaxをShort型の変数に移す
    Dim Dtop, Dcnt As Short 'DtopとDcntをShort型の変数に移す
    '-----------------------------------------
    Dim Srtf, Dipf, OldDipf As Byte
    Dim OutPart, OutPart2 As Byte
    Dim SCRL As Byte
    Dim Ptbl() As Part_H
    Dim Ptop As Short               '04/08/25 
    Dim Mnt As Mount_LAY
    Dim SaveP As Byte       '全復帰時の呼び出し確認
    ''' <summary>
    ''' Seqt(5) and Otbl(5) each have six entries, indices 0 to 5.
    ''' </summary>
    Dim Seqt(5) As Byte
    Dim Otbl(5) As Mount_OUT
    Dim Zahyou As Short
    Dim Bufend As Integer   '04/03/05
    Dim DPath As String     '04/08/03
    Dim Pname As String         '2011/01/06
    Dim P_Sim_flg As Byte       '2011/01/06
    ''' <summary>
    ''' Two times Math.PI, about 6.2832, which is one full turn in radians.
    ''' </summary>
    Const PAI2 As Double = 2 * Math.PI
    Const DMax As Short = 22    '04/09/10
    Const Msize As Short = 3000
    ''' <summary>
    ''' Six slots, indices 0 to 5, the same count as the buttons _Cmd1_0 to _Cmd1_5. Cmd2 below has
    ''' two slots, matching _Cmd2_0 and _Cmd2_1.
    ''' </summary>
    Dim Cmd1(5) As System.Windows.Forms.Button
    Dim Cmd2(1) As System.Windows.Forms.Button
End Class
