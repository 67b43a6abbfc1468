#Region "Imports"
Imports Microsoft.Office.Interop.Excel
Imports LicenseKey
Imports Microsoft.Win32
Imports System.Runtime.InteropServices
#End Region

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class ODBOut
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Try/Finally makes sure the base form is always disposed, even if disposing the
        ' designer components throws.
        Try
            ' The components are released only on an explicit Dispose call. The field stays
            ' Nothing when the designer has added no components, so the check avoids a null
            ' reference.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    '本体
#Region "Common"
    'フラグ
    Private IsInitialize As Boolean

    'Whole Data
    Private Pdct_Name As String     'Product Name
    Private Step_Name As String     'Step Name
    Private VersNo As Short        'Version
    ''' <summary>
    ''' No other unit codes are listed, so code that reads this field has to handle any value other
    ''' than 0 and 1 itself.
    ''' </summary>
    Private Unit As Short          '0:Milimeter 1:Inch
    ''' <summary>
    ''' A Visual Basic array bound is the upper index, so this holds two values, at indices 0 and 1.
    ''' </summary>
    Private PS(1) As Single       'Profile Start(Milimeter)
    ''' <summary>
    ''' Only 0 and 1 are defined here. The value picks which of the two profile sources is used for
    ''' the board outline.
    ''' </summary>
    Private ProfileSou As Short    '0:Garber Profile 1:NC Profile

    'Component
    Private CompFlg As Short     'component check
    Private CompPln As Short     'Component Position Data 0:top 1:Bottom
    Private CompSP As Short      'Component Data Point 0:Nope 1:PJ 2:Target
    ''' <summary>
    ''' This dynamic array is Nothing until it is sized with ReDim. CmpMax is a Short, so a count
    ''' kept there cannot go above 32767.
    ''' </summary>
    Private CmpData() As CmpSet 'Component Data
    Private CmpMax As Short      'Max
    'Net
    Private NetData() As NetSet   'Net Data
    ''' <summary>
    ''' This count is an Integer, while CmpMax is a Short, so net counts may go past 32767 but
    ''' component counts may not.
    ''' </summary>
    Private NetMax As Integer     'Max

    'Layer
    Private LayerFlg As Short    'Layer Check
    Private DrillFlg As Short    'Drill Layer Check
    Private NetFlg As Short
    ''' <summary>
    ''' The bound 50 gives 51 entries, indices 0 to 50, and each is allocated when the form is
    ''' built.
    ''' </summary>
    Private LayerData(50) As LayerSet 'LayerData
    ''' <summary>
    ''' This has the same 0 to 50 range as LayerData, so both tables can be indexed with one layer
    ''' index up to 50.
    ''' </summary>
    Private DrillData(50) As DrillSet 'DrillData

    'Component
    Private CmpPtr() As Integer
    Private CmpCnt As Integer
    Private CmpStr() As String
    Private CmpSCnt As Integer
    ''' <summary>
    ''' This list has no initializer, so code must assign it before calling any member on it.
    ''' </summary>
    Private NetList As ArrayList

    'Terminal
    Private PinNameList() As String
    Private PinNameCnt As Integer
    Private PinNameMax As Integer

    'package
    Private PkgData() As PkgSet
    Private PkgMax As Integer

    '出力ディレクトリ
    Dim Pdct_Dir As String
    Dim Step_Dir As String
    ''' <summary>
    ''' This two-dimensional array has no bounds yet and stays Nothing until ReDim sizes it.
    ''' </summary>
    Dim VThr(,) As Short


    Dim ODBRec As Common.ODBOut_REC_MODULE.ODBOUT_REC


    ''' <summary>
    ''' テーブルグループデータ
    ''' </summary>
    Private Vect() As Common.Vectbltag
    ''' <summary>
    ''' Vect and tbl are dynamic arrays and stay Nothing until sized. DtCnt, cnt, max and rp all
    ''' start at 0.
    ''' </summary>
    Private tbl() As Integer
    Private DtCnt As Integer
    Private cnt As Integer
    Private max As Integer
    Private rp As Integer

    '配線Layerの中間分担外し
    Private EdLNo As Short       '配線槽数
    Private EdlSou() As Short    '配線槽補正
    Private EdSouNo As Short     '配線槽数
    Private Edlindex As Short    '配線槽Table参照
    Private EdSouindex As Short  '配線槽Table参照
    Private EdlFlg As Short      '0:未定義 1:補正中
    Private AddSouFlg As Integer  '0:引き抜き中 1:追加中

    'Feducial Data
    Private FidData() As FidSet
    Private FidMax As Integer
    Private FidCnt As Integer
    Private FidId As Integer
    ''' <summary>
    ''' This list is created along with the form, so it is never Nothing before other code replaces
    ''' it.
    ''' </summary>
    Private LayerList As New ArrayList
    ''' <summary>
    ''' A Byte only holds 0 to 255, so a larger value assigned here raises an overflow error.
    ''' </summary>
    Private Poj As Byte

    '制約面別 D125対策-----------------------------
    Private CSNTData() As CSNTSet         'データ数
    Private CSNTCnt As Integer
    Private CSNTMax As Integer            'データ数

    ''' <summary>
    ''' This list is also created along with the form, unlike NetList, which stays Nothing until
    ''' something assigns it.
    ''' </summary>
    Private RList As New ArrayList

#End Region

    ''' <summary>
    ''' InitializeComponent has to run first, because every WithEvents control field is Nothing
    ''' until it runs. Its Handles methods are attached only when those fields are assigned.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

End Class
