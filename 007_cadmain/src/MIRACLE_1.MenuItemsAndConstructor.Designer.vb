Imports System.IO.Directory
Imports cadcm
Imports XLS = Microsoft.Office.Interop.Excel

Imports Common.DialogUtility
Imports DataSetLibrary
Imports LicenseKey

Partial Friend Class MIRACLE_1
    Inherits System.Windows.Forms.Form

#Region "Variable"
    ''' <summary>
    ''' The reference is ReadOnly but the elements are not, so entries can still be overwritten at
    ''' run time. It holds ten menu IDs from the imported modules.
    ''' </summary>
    ReadOnly PCB_NVIEW() As Integer = New Integer() {MENU_NETSR, _
                                 MENU_PARTN, _
                                 MENU_SIGNT, _
                                 MENU_VGDSP, _
                                 MENU_PARTL, _
                                 MENU_SIMYU, _
                                 MENU_SIMLS, _
                                 MENU_PARTC, _
                                 MENU_VIEW3_2, _
                                 MENU_PCSW}
    ''' <summary>
    ''' The upper bound is 1, so this holds two labels, 0 and 1. Both stay Nothing until assigned.
    ''' </summary>
    Friend Memory(1) As System.Windows.Forms.Label
    Friend DC_SET As New System.Windows.Forms.Button
    Friend keijo As New System.Windows.Forms.PictureBox
    ''' <summary>
    ''' The upper bound is 3, so this holds four strings, 0 to 3. Each is Nothing until set.
    ''' </summary>
    Dim MSG_PR(3) As String

    Dim DragData As New DragSystem

    ''' <summary>
    ''' Set to True by the field initializer and cleared only after InitializeComponent returns, so
    ''' any handler raised while the designer code runs sees True.
    ''' </summary>
    Private CreateInitialize As Boolean = True

    Private comdialSave As New SaveFileDialogEX

#End Region

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        ' In VB, field initializers run right after the base constructor. So Memory, DC_SET,
        ' keijo, DragData and comdialSave already exist when InitializeComponent runs.
        MyBase.New()
        InitializeComponent()
        ' This must come after InitializeComponent. Clearing it earlier would make handlers fired
        ' during setup look like user actions.
        CreateInitialize = False
    End Sub

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        ' When Disposing is False, the call comes from the finalizer, so managed components are
        ' left alone. components stays Nothing if the designer never created a container.
        If Disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base form is disposed on both paths, whatever Disposing is.
        MyBase.Dispose(Disposing)
    End Sub

    ''' <summary>
    ''' These fields are WithEvents, so assigning a new object moves any Handles-bound handler to
    ''' it. Setting one to Nothing detaches that handler.
    ''' </summary>
    Public WithEvents _a1_1 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _PRI_0 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _PRI_1 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _PRI_2 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _PRI_3 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _a1_8 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _a1_9 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _a1_10 As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' This entry is a ToolStripSeparator, not a menu item, so code that casts these fields to
    ''' ToolStripMenuItem must skip the separators.
    ''' </summary>
    Public WithEvents _a1_20 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents _a1_30 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _a1_40 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _a1_50 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _a1_52 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _a1_54 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _a1_60 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _a1_65 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _a1_67 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _a1_68 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _a1_70 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _a1_79 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _a1_80 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents _a1_90 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _a1_100 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents _a1_150 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _a1_151 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _a1_200 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents _a1_900 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _a_0 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _a_1 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _a2_0 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _a2_1 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _a2_2 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _a2_3 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _a2_4 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _a2_5 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _a2_6 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _a2_7 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _a2_8 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents _a2_9 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _a2_10 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _a2_15 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents _a2_16 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _a2_20 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents _a2_30 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _a2_40 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _a2_50 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _a_2 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _a3_0 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _a3_1 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _a3_2 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _a3_3 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _a3_4 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _a3_6 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _a3_7 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _a3_10 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _a3_20 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _a3_21 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _a_3 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _a_4 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _a5_9 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _a5_10 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _a5_14 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _a5_15 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _a5_16 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _a5_20 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _a5_22 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _a5_25 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _a5_27 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _a5_28 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _a5_29 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents _a5_30 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _a5_40 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _a5_50 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _a5_60 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _a5_69 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents _a5_70 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _a5_71 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _a_5 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _a6_0 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _a6_1 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _a6_2 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _a6_3 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _a6_4 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _a6_10 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents _a6_20 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _a6_30 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _a6_40 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _a_6 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents MainMenu1 As System.Windows.Forms.MenuStrip
    ''' <summary>
    ''' Windows Forms timers raise Tick on the UI thread. A long Tick handler therefore blocks the
    ''' menus and the other timers until it returns.
    ''' </summary>
    Public WithEvents Timer6 As System.Windows.Forms.Timer
    Public WithEvents Timer3 As System.Windows.Forms.Timer
    Public WithEvents imlNormal2 As System.Windows.Forms.ImageList
    Public WithEvents Timer2 As System.Windows.Forms.Timer
    Public WithEvents Timer4 As System.Windows.Forms.Timer
    Public WithEvents Timer1 As System.Windows.Forms.Timer
    Public WithEvents _tbrButton_Button1_ButtonMenu1 As System.Windows.Forms.ToolStripMenuItem

End Class
