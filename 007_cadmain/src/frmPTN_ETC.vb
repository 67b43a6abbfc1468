' This is the designer-generated half of a Windows Forms dialog class, together with the private
' working state the form keeps. The constructor runs InitializeComponent and raises IsInitializing
' only while that call runs. Dispose releases the components container and then always calls the
' base class. The public fields hold the controls, many of them grouped into VB6-compatibility
' control arrays. The private fields are buffers and fixed-size arrays that stay alive for the
' lifetime of the form instance.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports VBExtension

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class frmPTN_ETC
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
    <System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
        MyBase.New()
        ' The flag stays True for the whole of InitializeComponent and is cleared only after that
        ' call returns, so any code that reads it during control setup sees True.
        IsInitializing = True
        'This call is required by the Windows Form Designer.
        InitializeComponent()
        IsInitializing = False
    End Sub
    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
        ' Disposing is True for an explicit Dispose call and False on the finalizer path, where
        ' managed objects such as the components container must not be touched.
        If Disposing Then
            ' The components container can be Nothing when the designer added no components that
            ' need it, so the check guards against a null reference.
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        ' The base Dispose runs on both paths, whether or not the components were released.
        MyBase.Dispose(Disposing)
    End Sub
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    Public ToolTip1 As System.Windows.Forms.ToolTip
    Public WithEvents Timer1 As System.Windows.Forms.Timer
    ''' <summary>
    ''' Each compatibility array groups several controls under one name, so a single handler serves
    ''' all of them and tells them apart by index.
    ''' </summary>
    Public WithEvents OptPick As Microsoft.VisualBasic.Compatibility.VB6.RadioButtonArray
    Public WithEvents chkPTNid As Microsoft.VisualBasic.Compatibility.VB6.CheckBoxArray
    Public WithEvents cmbLay As Microsoft.VisualBasic.Compatibility.VB6.ComboBoxArray
    Public WithEvents lblPin As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
    Public WithEvents lblSID As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
    Public WithEvents lblSig As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
    Public WithEvents optBitmap As Microsoft.VisualBasic.Compatibility.VB6.RadioButtonArray
    Public WithEvents optCal As Microsoft.VisualBasic.Compatibility.VB6.RadioButtonArray
    Public WithEvents optCost As Microsoft.VisualBasic.Compatibility.VB6.RadioButtonArray
    Public WithEvents optDebugDRC As Microsoft.VisualBasic.Compatibility.VB6.RadioButtonArray
    Public WithEvents optInner As Microsoft.VisualBasic.Compatibility.VB6.RadioButtonArray
    Public WithEvents optKind As Microsoft.VisualBasic.Compatibility.VB6.RadioButtonArray
    Public WithEvents optLog As Microsoft.VisualBasic.Compatibility.VB6.RadioButtonArray
    Public WithEvents optModify As Microsoft.VisualBasic.Compatibility.VB6.RadioButtonArray
    Public WithEvents optSA As Microsoft.VisualBasic.Compatibility.VB6.RadioButtonArray
    Public WithEvents optSel As Microsoft.VisualBasic.Compatibility.VB6.RadioButtonArray
    Public WithEvents optTrm As Microsoft.VisualBasic.Compatibility.VB6.RadioButtonArray
    Public WithEvents optType As Microsoft.VisualBasic.Compatibility.VB6.RadioButtonArray
    Public WithEvents txtIn As Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray
    Public WithEvents fraBundle As System.Windows.Forms.Panel
    Public WithEvents fraCurve As System.Windows.Forms.Panel
    Public WithEvents Panel4 As System.Windows.Forms.Panel
    Public WithEvents fraSwap As System.Windows.Forms.Panel
    Public WithEvents fraLays As System.Windows.Forms.Panel
    Public WithEvents fraModel As System.Windows.Forms.Panel
    Public WithEvents fraZip As System.Windows.Forms.Panel
    Public WithEvents fraLStatus As System.Windows.Forms.Panel
    Public WithEvents Panel12 As System.Windows.Forms.Panel
    Public WithEvents Panel11 As System.Windows.Forms.Panel
    Public WithEvents Panel10 As System.Windows.Forms.Panel
    Public WithEvents fraCost As System.Windows.Forms.Panel
    Public WithEvents fraDebugDRC As System.Windows.Forms.Panel
    Public WithEvents fraBitmap As System.Windows.Forms.Panel
    Public WithEvents fraMakePat As System.Windows.Forms.Panel
    Public WithEvents fraBeta As System.Windows.Forms.Panel
    Public WithEvents fraCmd As System.Windows.Forms.Panel
    Public WithEvents fraOrder As System.Windows.Forms.Panel
    Public WithEvents cmdList As System.Windows.Forms.Button
    Public WithEvents ListNet As System.Windows.Forms.Button
    Public WithEvents cmdIni As System.Windows.Forms.Button
    Public WithEvents cmdNext As System.Windows.Forms.Button
    Public WithEvents cmdEntryClr As System.Windows.Forms.Button
    Public WithEvents cmdLineCut As System.Windows.Forms.Button
    Public WithEvents cmdChk As System.Windows.Forms.Button
    Public WithEvents fraCalPat As System.Windows.Forms.Panel
    Public WithEvents Label23 As System.Windows.Forms.Label
    Public WithEvents txtPrec As System.Windows.Forms.TextBox
    Public WithEvents lblPrec As System.Windows.Forms.Label
    Public WithEvents cmbOLay As System.Windows.Forms.ComboBox
    Public WithEvents Label24 As System.Windows.Forms.Label
#End Region
#Region "Public&Private変数定義"
    ''' <summary>
    ''' The flag defaults to False and is True only while the constructor runs InitializeComponent.
    ''' </summary>
    Private IsInitializing As Boolean
    ''' <summary>
    ''' The array is declared without bounds, so it is Nothing until code elsewhere allocates it.
    ''' </summary>
    Private txtBuf() As String
    Private txtLine As Integer
    Private idCost As Short
    ''' <summary>
    ''' Visual Basic upper bounds are inclusive, so this array holds 32001 Short slots, indexed 0
    ''' through 32000, and each value is limited to the Short range.
    ''' </summary>
    Private dcdid(32000) As Short
    ''' <summary>
    ''' The array has 10001 slots, indexed 0 through 10000.
    ''' </summary>
    Private stkid(10000) As Short
    Private lnddt As Common.TFDATA_MODULE.TFDATA
    ''' <summary>
    ''' The array has four elements, indexed 0 to 3.
    ''' </summary>
    Private pcbi(3) As Integer
    ''' <summary>
    ''' The array has five Object slots, and with Option Strict Off they are accessed through late
    ''' binding.
    ''' </summary>
    Private pcbc(4) As Object
    ''' <summary>
    ''' Both names are typed Single and each has four elements, indexed 0 to 3.
    ''' </summary>
    Private pcbm1(3), pcbm2(3) As Single
#End Region
End Class
