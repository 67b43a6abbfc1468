' Declares the designer-managed half of the CLIP form. It holds the controls bound with
' WithEvents, arrays for controls and menu items that are created at run time, numeric and Boolean
' mode switches, and GDI entry points for copying, stretching and flood-filling pixels between
' device contexts. The constructor builds the controls through InitializeComponent, and Dispose
' releases the components container before the base form cleans up.
Imports Common
Imports Common.LIBRARY
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CLIP
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Try/Finally makes the base form release its own resources even if disposing the
        ' component container throws.
        Try
            ' The container is disposed only on an explicit Dispose call (disposing True), not
            ' during finalization, and it is skipped when no container exists.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets handlers in this partial class attach through Handles clauses, and assigning
    ''' a new control to one of these fields moves those handlers to it.
    ''' </summary>
    Friend WithEvents _pic_Label3 As System.Windows.Forms.PictureBox
    Friend WithEvents _pic_Label2 As System.Windows.Forms.PictureBox
    Friend WithEvents _pic_Label8 As System.Windows.Forms.PictureBox
    Friend WithEvents _timer_cap As System.Windows.Forms.Timer
    Friend WithEvents _ssl_Mode As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents _ssl_Page As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents _ssl_Name As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents _ssl_Help As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripProgressBar1 As System.Windows.Forms.ToolStripProgressBar
    Friend WithEvents _timer_zip As System.Windows.Forms.Timer
    Friend WithEvents _il_LabelList As System.Windows.Forms.ImageList
    Friend WithEvents _pnl_StringEdit As System.Windows.Forms.Panel
    Friend WithEvents _btn_StringCancel As System.Windows.Forms.Button
    Friend WithEvents _btn_StringSet As System.Windows.Forms.Button
    Friend WithEvents _txt_StringEdit As System.Windows.Forms.TextBox
    Friend WithEvents _lbl_StringEdit As System.Windows.Forms.Label
    Friend WithEvents _pnl_LS_lt As System.Windows.Forms.Panel
    Friend WithEvents _pnl_LS_ct As System.Windows.Forms.Panel
    Friend WithEvents _pnl_LS_rt As System.Windows.Forms.Panel
    Friend WithEvents _pnl_LS_lc As System.Windows.Forms.Panel
    Friend WithEvents _pnl_LS_rc As System.Windows.Forms.Panel
    Friend WithEvents _pnl_LS_lb As System.Windows.Forms.Panel
    Friend WithEvents _pnl_LS_cb As System.Windows.Forms.Panel
    Friend WithEvents _pnl_LS_rb As System.Windows.Forms.Panel
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents Timer1 As System.Windows.Forms.Timer

    ''' <summary>
    ''' These arrays are declared without bounds, so each stays Nothing until it is sized with ReDim
    ''' or assigned; code must do that before indexing them.
    ''' </summary>
    Public mn_MoniterList() As System.Windows.Forms.ToolStripMenuItem
    Public mn_LoadList() As System.Windows.Forms.ToolStripMenuItem
    Public mn_Zoom() As System.Windows.Forms.ToolStripMenuItem
    Private WAIT_SW As Short
    Private END_SW As Short
    Private OP_SW As Integer
    Public TOOL_INITIALIZE As Boolean = False
    Public TOOL_ITEM() As System.Windows.Forms.CheckBox
    Public PICT_DR_SW As Short
    Public PICT_IND As Short
    Public PICT_LABEL() As System.Windows.Forms.Label
    Public PICT_TABLE() As System.Windows.Forms.Panel
    Public PICT_CLOSE() As System.Windows.Forms.Button
    Public PICT_STRIP() As System.Windows.Forms.ToolStripMenuItem
    Private LN() As Microsoft.VisualBasic.PowerPacks.LineShape
    Private LABEL_DATA() As ImagePanel
    Private LABEL_LIST() As System.Windows.Forms.PictureBox
    Private HANDL() As System.Windows.Forms.Panel
    Private CUT_DATA() As CutPanel

    ''' <summary>
    ''' BitBlt copies a rectangle between device contexts, and dwRop selects the raster operation.
    ''' StretchBlt also scales, so a 100x50 source drawn into 200x100 doubles each axis.
    ''' </summary>
    Public Declare Function BitBlt Lib "gdi32" (ByVal hDestDC As IntPtr, ByVal X As Integer, ByVal Y As Integer, ByVal nWidth As Integer, ByVal nHeight As Integer, ByVal hSrcDC As IntPtr, ByVal xSrc As Integer, ByVal ySrc As Integer, ByVal dwRop As Integer) As Integer
    Public Declare Function StretchBlt Lib "gdi32" (ByVal hdc As IntPtr, ByVal X As Integer, ByVal Y As Integer, ByVal nWidth As Integer, ByVal nHeight As Integer, ByVal hSrcDC As IntPtr, ByVal xSrc As Integer, ByVal ySrc As Integer, ByVal nSrcWidth As Integer, ByVal nSrcHeight As Integer, ByVal dwRop As Integer) As Integer
    ''' <summary>
    ''' Fills from (X, Y) on hdc with the brush currently selected into it. wFillType decides
    ''' whether crColor acts as the boundary or as the color to spread over.
    ''' </summary>
    Public Declare Function ExtFloodFill Lib "gdi32" (ByVal hdc As IntPtr, ByVal X As Integer, ByVal Y As Integer, ByVal crColor As Integer, ByVal wFillType As Integer) As Integer
    ''' <summary>
    ''' Returns the brush handle as an Integer, which matches SelectObject's hObject parameter so
    ''' the brush can be selected into a DC.
    ''' </summary>
    Public Declare Function CreateSolidBrush Lib "gdi32.dll" (ByVal crColor As Integer) As Integer
    ''' <summary>
    ''' A memory DC from CreateCompatibleDC is released with DeleteDC.
    ''' </summary>
    Private Declare Function CreateCompatibleDC Lib "gdi32" (ByVal hdc As IntPtr) As IntPtr
    Private Declare Function SelectObject Lib "gdi32" (ByVal hdc As IntPtr, ByVal hObject As Integer) As Integer
    Private Declare Function DeleteDC Lib "gdi32" (ByVal hdc As IntPtr) As Integer

    ''' <summary>
    ''' Controls exist only after InitializeComponent returns.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub
End Class
