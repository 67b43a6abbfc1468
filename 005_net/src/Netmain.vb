' Declares a Windows Forms form's controls and its private working state. Each WithEvents control
' field lets event handlers in the class bind to that control through Handles clauses, and the
' state fields carry values between those handlers. The scalar fields start at zero, False or
' Nothing, and the unbounded arrays start as Nothing.
Imports VB = Microsoft.VisualBasic
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class Netmain
    Inherits System.Windows.Forms.Form

#Region "Windows フォーム デザイナで生成されたコード "
    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Unlike the control fields below, this field is not WithEvents, so no Handles clause can
    ''' attach to it.
    ''' </summary>
    Public ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents LineShapeArray1 As LineShapeArray
    Friend WithEvents _Opt5_0 As System.Windows.Forms.RadioButton
    Friend WithEvents _Opt5_2 As System.Windows.Forms.RadioButton
    Friend WithEvents _Opt5_1 As System.Windows.Forms.RadioButton
    Friend WithEvents SSCommand3 As System.Windows.Forms.Button
    Friend WithEvents _Check1_0 As System.Windows.Forms.CheckBox
    Friend WithEvents _Check1_1 As System.Windows.Forms.CheckBox
    Friend WithEvents _Cmd5_5 As System.Windows.Forms.Button
    Friend WithEvents _PinSwapList_3 As System.Windows.Forms.Button
    Friend WithEvents Opt6_0 As System.Windows.Forms.RadioButton
    Friend WithEvents Opt6_1 As System.Windows.Forms.RadioButton
    Friend WithEvents Kinsi_CLR As System.Windows.Forms.CheckBox
    Friend WithEvents Cmd19 As System.Windows.Forms.Button
    Friend WithEvents FtestP As System.Windows.Forms.GroupBox
    Friend WithEvents Txt10 As System.Windows.Forms.TextBox
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Cmd192 As System.Windows.Forms.Button
    Friend WithEvents Cmd191 As System.Windows.Forms.Button
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents _SSCommand9_3 As System.Windows.Forms.Button
    Friend WithEvents _Cmd5_6 As System.Windows.Forms.Button
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents _Opt1_12 As System.Windows.Forms.RadioButton
    ''' <summary>
    ''' This LineShape comes from the Visual Basic PowerPacks library, not from
    ''' System.Windows.Forms.
    ''' </summary>
    Friend WithEvents _Line12_0 As Microsoft.VisualBasic.PowerPacks.LineShape
    Friend WithEvents Cmd20 As System.Windows.Forms.Button
#End Region

    ''' <summary>
    ''' Declared without bounds, this array is Nothing until a ReDim sizes it, so indexing it
    ''' earlier throws a NullReferenceException.
    ''' </summary>
    Private Play() As NetDef.Part_Lay
    ''' <summary>
    ''' Isave and oldI are Short, holding -32768 to 32767, while Psave and oldP are Integer. Copying
    ''' an Integer value above 32767 into one of the Short fields raises an OverflowException when
    ''' integer overflow checks are on.
    ''' </summary>
    Private Isave As Short
    Private Psave As Integer
    Private oldI As Short
    Private oldP As Integer
    ''' <summary>
    ''' The Byte fields accept only 0 to 255. For example, assigning -1 or 256 overflows under the
    ''' same checks.
    ''' </summary>
    Private Kexe As Byte
    Private Svkey As String
    Private ken As String
    Private Hsyu As String
    Private Hcol As Integer
    Private cflg As Byte
    Private Delp As Byte
    Private Key As Byte
    Private Click_Renamed As Byte
    Private Spoint As Integer
    Private SpointS As Integer
    Private Sstart As Integer
    Private Sfirst As Byte
    Private Scont As Short
    Private Pcheck As Byte
    Private Parts As Integer
    Private PartsMax As Integer
    Private Scrol As Byte
    Private CadnesF As String
    Private PCname As String
    Private DataF As Common.Structures_MODULE.DataFld
    Private SyuFlg As Byte
    Private SyuF As Byte
    Private SVsyu As Byte
    Private SVsyuNM As String
    Private GRPcol As String
    Private CP_Flag As Byte
    Private Keyin As Byte
    Private BK_Flg As Byte
    ''' <summary>
    ''' Easy_F starts as False until code sets it.
    ''' </summary>
    Private Easy_F As Boolean
    Private InitNet As NetDef.TNETPARA
    ''' <summary>
    ''' Like Play, the Wnet, Pnet, BK_Tbl and BK_Tbl2 arrays stay Nothing until they are sized.
    ''' </summary>
    Private Wnet() As WNETPARA
    Private Pnet() As PSWPARA
    Private BK_Tbl() As Common.BNKPARA
    Private BKcnt As Short
    Private BK_Name As String
    Private BK_Tbl2() As BNKPARA2
    Private LR_Button As Byte
    Private AutoBK_Time As Short
    Private AutoBK_Time2 As Short
    Private SYUCNT As Short
    Private MAXSYU As Short
    Private TOPSYU As Short
    Private Menflg As Byte
    Private Men As Short
    Private PCname2 As String
    Private pnm As String
    Private BNK_DEL As Byte
    Private NET_BACK_NAME As String
End Class
