' Declares the controls and private state of a Windows form, split across a partial class,
' together with its constructor and disposal. The constructor calls InitializeComponent, which has
' to create the controls before any of the WithEvents fields hold an object. The private fields
' are per-instance tables, counters and strings that the form's methods share. Dispose releases
' the component container first and then always hands off to the base form. Option Strict Off
' permits late binding and implicit narrowing conversions everywhere in this class.
Option Strict Off
Option Explicit On

Imports System
Imports System.math
Imports System.Runtime.InteropServices.Marshal

Imports CAD
Imports DATA_LIB
Imports CAM_PARA
Imports LAY_CUT
Imports Microsoft.VisualBasic.Compatibility

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class ODBIn
    Inherits System.Windows.Forms.Form

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Declaring the controls WithEvents lets handler methods attach through Handles clauses, and
    ''' Friend access makes them reachable from elsewhere in the same assembly.
    ''' </summary>
    Friend WithEvents PdctName As System.Windows.Forms.Label
    Friend WithEvents PhlCnt As System.Windows.Forms.Label
    ''' <summary>
    ''' The Thr_ labels are numbered 0 through 5 but declared out of order, and declaration order
    ''' has no effect on how they appear on the form.
    ''' </summary>
    Friend WithEvents Thr_4 As System.Windows.Forms.Label
    Friend WithEvents Thr_3 As System.Windows.Forms.Label
    Friend WithEvents Thr_2 As System.Windows.Forms.Label
    Friend WithEvents Thr_1 As System.Windows.Forms.Label
    Friend WithEvents Thr_0 As System.Windows.Forms.Label
    Friend WithEvents Thr_5 As System.Windows.Forms.Label
    Friend WithEvents StpBtn As System.Windows.Forms.Button
    Friend WithEvents RoutBox As System.Windows.Forms.GroupBox
    Friend WithEvents RoutCB As System.Windows.Forms.CheckBox
    Friend WithEvents RLayerName_0 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    ''' <summary>
    ''' The RLayerCb_, RLayerName_, Rout_ and RSouName_ series each have six controls numbered 0
    ''' through 5.
    ''' </summary>
    Friend WithEvents RLayerCb_5 As System.Windows.Forms.CheckBox
    Friend WithEvents RLayerCb_4 As System.Windows.Forms.CheckBox
    Friend WithEvents RLayerCb_3 As System.Windows.Forms.CheckBox
    Friend WithEvents RLayerCb_2 As System.Windows.Forms.CheckBox
    Friend WithEvents RLayerCb_1 As System.Windows.Forms.CheckBox
    Friend WithEvents RLayerCb_0 As System.Windows.Forms.CheckBox
    Friend WithEvents RLayerName_5 As System.Windows.Forms.Label
    Friend WithEvents RLayerName_4 As System.Windows.Forms.Label
    Friend WithEvents RLayerName_3 As System.Windows.Forms.Label
    Friend WithEvents RLayerName_2 As System.Windows.Forms.Label
    Friend WithEvents RLayerName_1 As System.Windows.Forms.Label
    Friend WithEvents Rout_2 As System.Windows.Forms.Label
    Friend WithEvents Rout_1 As System.Windows.Forms.Label
    Friend WithEvents Rout_0 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Rout_4 As System.Windows.Forms.Label
    Friend WithEvents Rout_3 As System.Windows.Forms.Label
    ''' <summary>
    ''' RLayerVS is the only scroll bar on the form and is declared among those six-row series.
    ''' </summary>
    Friend WithEvents RLayerVS As System.Windows.Forms.VScrollBar
    Friend WithEvents Rout_5 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents RSouName_0 As System.Windows.Forms.Label
    Friend WithEvents SouNameCmb2 As System.Windows.Forms.ComboBox
    Friend WithEvents RSouName_5 As System.Windows.Forms.Label
    Friend WithEvents RSouName_4 As System.Windows.Forms.Label
    Friend WithEvents RSouName_3 As System.Windows.Forms.Label
    Friend WithEvents RSouName_2 As System.Windows.Forms.Label
    Friend WithEvents RSouName_1 As System.Windows.Forms.Label
    Friend WithEvents ALOFFBtn As System.Windows.Forms.Button
    Friend WithEvents ALONBtn As System.Windows.Forms.Button
    Friend WithEvents SouNameToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents DocCB As System.Windows.Forms.CheckBox
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents ParaPutBtn As System.Windows.Forms.Button
    Friend WithEvents ParaGetBtn As System.Windows.Forms.Button
    Friend WithEvents AllData_Del As System.Windows.Forms.Button
    Friend WithEvents CancelBtn As System.Windows.Forms.Button
    Friend WithEvents ExecBtn As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents btn_tgz As System.Windows.Forms.Button
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents MessageTxt As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents Progress As System.Windows.Forms.ToolStripProgressBar
    Friend WithEvents chkNB As System.Windows.Forms.CheckBox

#Region "定数・構造体"
    ''' <summary>
    ''' NO_BETA starts False for each new instance of the form.
    ''' </summary>
    Private NO_BETA As Boolean = False

    ''' <summary>
    ''' Every array field declared without bounds, such as this one, stays Nothing until something
    ''' sizes it with ReDim, so reading it before that point fails.
    ''' </summary>
    Private _RinTbl0() As Integer
    Private _RinTbl1() As Integer
    Private RinLen As Integer           '_____CR I/F 150617
    Private IsInitialize As Boolean     '_____CR I/F 150617
    Private IsChecked As Boolean      '_____CR I/F 150617

    Private ODBRec As Common.ODBIn_REC_MODULE.ODBIN_REC
    Private Pdct_Name As String
    Private PCnt As Integer
    Private Unit As Short
    Private VersNo As Short
    Private AppName As String
    Private GaikeiLayerNo As Integer
    Private RouterLayerNo As Integer
    ''' <summary>
    ''' In VB a declared bound is the upper index, so LayerData holds 257 elements (indices 0 to
    ''' 256), DrillData holds 51 and RoutData holds 21.
    ''' </summary>
    Private LayerData(256) As LayerSet
    Private DrillData(50) As LayerSet
    Private RoutData(20) As LayerSet
    ''' <summary>
    ''' LayerCnt, DrillCnt and RoutCnt are Short, which caps them at 32767, far above any of the
    ''' array sizes declared above.
    ''' </summary>
    Private LayerCnt As Short
    Private DrillCnt As Short
    Private RoutCnt As Short
    Private CompFlg As Integer
    ''' <summary>
    ''' Each of these unsized tables has Cnt and Max integer fields declared beside it.
    ''' </summary>
    Private PckName() As String
    Private NetName() As String
    Private NetCnt As Integer
    Private PckCnt As Integer
    Private NetMax As Integer
    Private PckMax As Integer
    Private PinTbl() As PinSet2
    Private PinCnt As Integer
    Private PinMax As Integer
    Private LayerName() As String
    Private LayerNameCnt As Integer
    Private SntTbl() As SntSet
    Private SntCnt As Integer
    Private SntMax As Integer
    Private FidTbl() As FidSet
    Private FidCnt As Integer
    Private FidMax As Integer
    Private NetData() As NetList
    Private PointData() As NetPoint
    Private CmpData() As CmpSet
    Private CmpData2() As CmpSet
    ''' <summary>
    ''' CmpLayer(1) holds exactly two elements, indices 0 and 1.
    ''' </summary>
    Private CmpLayer(1) As Integer
    Private TopData() As TopSet
    Private TopData2() As TopSet
    Private PadCnt As Integer
    Private PadMax As Integer
    Private PadData() As PadSet
    Private CreateDate As String
    Private LastSaveDate As String
    Private UpdateDate As String
    Private SaveDate As String
    Private Comment As String

    ''' <summary>
    ''' RinTbl is two-dimensional and, like the other unsized arrays, stays Nothing until it is
    ''' ReDim'd.
    ''' </summary>
    Private RinTbl(,) As Double  '輪郭データテーブル
    Private RinKind As Integer      '輪郭のデータ種類(0:ライン 1:直線）
    Private RinCnt As Integer       '輪郭数
    Private RinMax As Integer       '輪郭テーブル数
    Private RinID As Integer        '輪郭チェック用インデックス
    Private RinHID As Integer       '１回目のＩＤ
    Private RinIdx() As Integer     '輪郭データ洗い出し結果テーブル
    Private RinIdxCnt As Integer    '輪郭データ洗い出し結果カウンタ
    Private RinIdxMax As Integer    '輪郭データ洗い出し結果テーブル数
    ''' <summary>
    ''' EPS is Single, while RinTbl and RinW are Double.
    ''' </summary>
    Private EPS As Single       'パット座標誤差
    Private macrostr As String    'マクロ文字列
    Private capcnt As Integer      'キャップ数
    Private capmax As Integer      'キャップ数
    Private captbl() As Single '_____CR I/F 150617
    Private windex As Integer
    Private windex2 As Integer

    Private RefComp() As RefSet
    Private RefCnt As Integer
    Private RefMax As Integer
    Private ZList() As String
    Private ZName As String
    Private Zno As Integer
    Private ZCnt As Integer
    ''' <summary>
    ''' PKG is created with New when the form is constructed, so unlike the other reference fields
    ''' it is never Nothing at the start.
    ''' </summary>
    Private PKG As New PKGData
    Private PkgDcd As Short
    Private RinCode As Short
    Private RinW As Double
    Private CmpPad() As CmpPadSet
    Private CmpPadCnt As Integer
    Private CmpPadMax As Integer
    Private PGsV As Single
    Private SelectStep As String

    Private Const DLN As Double = 100000   'ディレイライン判定数値（幅または高さが１００００を超える物をディレイラインとする）
    ''' <summary>
    ''' SANG converts 120 degrees to radians, 120 × π / 180 ≈ 2.0944. The expression can be a Const
    ''' because Math.PI is itself a constant.
    ''' </summary>
    Private Const SANG As Double = 120.0000000000000# * (Math.PI / 180.0000000000000#) 'オーロラマチック開始角度
    ''' <summary>
    ''' FLDNAMEFILE holds only a file name, with no directory part.
    ''' </summary>
    Private Const FLDNAMEFILE As String = "ODB_IN_FLD.txt"

#End Region

    ''' <summary>
    ''' InitializeComponent has to run before any code touches the controls, because until then
    ''' every WithEvents field is Nothing.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally guarantees that MyBase.Dispose runs even if disposing the component
        ' container throws.
        Try
            ' When disposing is False, the call comes from finalization, and by the usual pattern
            ' managed components are then left alone. The Nothing check covers forms whose
            ' container was never created.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
