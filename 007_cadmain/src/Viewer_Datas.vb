' Holds program-wide state that the viewer shares through public module fields: references to open
' forms, fixed-size layer specification tables, license and mode flags, and arrays that are sized
' at run time. Other code reads and writes these fields directly, and nothing here sets them up
' beyond the declared defaults. The two properties, DHatch and DDrawMode, each keep a private
' backing value and also push it into the SYS_PARA table of FileLyoutModule whenever they are
' assigned.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System.Drawing.Printing
Imports Common
Imports Common.CommonModule
Imports Common.Structures_MODULE

Module Viewer_Datas
    Public frmCR As Windows.Forms.Form
    Public SVSCisValid As Boolean = True 'SVSC実行中ならFalse:UNLOADできない
    '''＊＊＊一時メモリ＊＊＊
    Public stfix(299) As TFIndex
    Public BSFCon(3) As String
    Public WSFCon(1) As String
    Public WSFSCon(1) As String
    Public CCFCon(2) As String   '保存時パス指定からの連結済み（Viewwer用）
    '### 2011/2/15 CCF/DRCウィンドウを常用対応 ↓ ###
    Public frmArtLay As Windows.Forms.Form
    Public frmDifBMP As Windows.Forms.Form
    Public NCIN As Windows.Forms.Form
    Public Mount_IN As Windows.Forms.Form
    Public Mountmain As Windows.Forms.Form
    Public frmDXF As Windows.Forms.Form
    Public frmPTN_ETC As Windows.Forms.Form
    Public frmDRC As Windows.Forms.Form
    Public frmPTN_Gap As Windows.Forms.Form
    Public frmPTN_PatLen As Windows.Forms.Form
    '### 2011/2/15 CCF/DRCウィンドウを常用対応 ↑ ###

    '### V9.5不整合回避処理対応 @ 2014/06/27 ↓ ###
    Public BoardType As Short
    '### V9.5不整合回避処理対応 @ 2014/06/27 ↑ ###
    Public skip_sw As Short
    Public action_no As Short
    Public Wire_Lay_Spec(32) As Wire_Lay_SpecT
    Public Art_Lay_Spec(128) As Art_Lay_SpecT
    Public Plane_Layer(32) As Plane_LayerT
    Public PriPrp(2) As Short
    Public MIN_MAX_SW As Short
    Public sv1_drawM As Short
    Public sv2_drawM As Short
    Public sv1_drawW As Single
    Public sv2_drawW As Single
    ''' <summary>
    ''' These arrays have no bounds here and stay Nothing until they are dimensioned, so indexing
    ''' them before that throws.
    ''' </summary>
    Public NePPX(,) As Drawing.Point
    Public NePNO() As Double
    Public NeZPX() As Drawing.Point
    Public NeZNO() As Double

    Public ApiPack As APIPACKET
    Public SubLicense As Boolean  'TRUEならサブライセンスで起動
    Public MainLicense As Boolean 'TRUEならメインライセンスで起動
    Public Junction As Short    'TRUEならジャンクション表示中
    Public flgWait As Short     'TRUEなら評価時間オーバー
    Public PayViewEX As Boolean 'TRUEなら高機能版


    '### ライセンスキー対応 ADD ↓ 2013/04/18 ###
    Public PayViewSim As Short  'TRUEならシミュ（高速）版

    '### ＣＬＩ版_v9.5修正対応 ADD ↓ 2014/05/17 ###
    Public ModelName As String ' DXFもモデル名を引き継ぐことを発見(NEWファイルのままDXF入力しても引き継がれる)
    '### ＣＬＩ版_v9.5修正対応 ADD ↑ 2014/05/17 ###

    Public AutoSet As Short
    Public AllLay As Short
    Public Contour_Lay_No As Short

    '### バージョン最新化対応 ADD ↓ 2014/02/03 ###

    '## ViewerUCOM文字比較処理対策 ADD ↓ 2016/12/01 ###
    Public nPower As Short
    Public Power() As String
    Public nGround As Short
    Public Ground() As String
    '## ViewerUCOM文字比較処理対策 ADD ↑ 2016/12/01 ###
    Public Imagein As Boolean
    Public CmdLine As String

    ' /* Viewer_Comに移行によるコマンドディスパッチ対応 */ 2016/08/22
    Public CurDis As Short
    Public ComDis As Short
    ''' <summary>
    ''' Assigning through the property also copies the value into SYS_PARA(2). The getter reads only
    ''' the private field, so it does not see a later direct change to SYS_PARA(2).
    ''' </summary>
    Public Property DHatch() As Short
        Set(value As Short)
            _dHatch = value
            DataSetLibrary.FilePackage.FileLyoutModule.SYS_PARA(2) = value
        End Set
        Get
            Return _dHatch
        End Get
    End Property
    Private _dHatch As Short        'ハッチ表示コントロール用
    Public DefHatch As Short
    ''' <summary>
    ''' Only 0 is written as 0 to SYS_PARA(10). Any other value is kept as given in the private
    ''' field but stored as 1 in SYS_PARA(10); for example, assigning 5 keeps 5 here and writes 1.
    ''' </summary>
    Public Property DDrawMode() As Short    '0:XOR 1:COPY_PEN
        Set(value As Short)
            _dDrawMode = value
            If value = 0 Then
                DataSetLibrary.FilePackage.FileLyoutModule.SYS_PARA(10) = 0
            Else
                DataSetLibrary.FilePackage.FileLyoutModule.SYS_PARA(10) = 1
            End If
        End Set
        Get
            Return _dDrawMode
        End Get
    End Property
    Private _dDrawMode As Short     '0:XOR 1:COPY_PEN
    Public PCB_Flg As Byte          'メニュー項目より単独PCBを開けた場合は１ （非PADの点増加設定などのため)
    Public PKAIRO_T() As PP_Tbl
End Module
