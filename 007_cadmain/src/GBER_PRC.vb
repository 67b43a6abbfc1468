' Declares the state of a Windows Forms dialog: the controls the designer creates (text boxes,
' radio buttons, labels, combo boxes, picture boxes, check boxes, buttons, a list view, a progress
' bar and a scroll bar), plus a large set of private working fields that the form's code shares.
' Numbered controls such as _FIL_NM_0 to _FIL_NM_9 can also be grouped in VB6 compatibility
' control arrays (LabelArray, TextBoxArray, ComboBoxArray, PictureBoxArray) or in plain Button,
' RadioButton and Label arrays, so code can reach one control either by its own field or by an
' index. DebugCheck is set to 0, so every block guarded by #If DebugCheck = 0 is compiled in, and
' changing the constant removes those fields from the class. With Option Strict Off, implicit
' narrowing conversions and late binding are allowed throughout the class.
Option Strict Off
Option Explicit On
#Const DebugCheck = 0

Imports General
Imports Microsoft.VisualBasic.Compatibility.VB6
Imports Microsoft.VisualBasic.FileIO.FileSystem

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class GBER_PRC
	Inherits System.Windows.Forms.Form
	'Windows フォーム デザイナで必要です。
	Private components As System.ComponentModel.IContainer
	''' <summary>
	''' Declared Public while the other controls are Friend, but the class itself is Friend, so in
	''' practice it can still be reached only from inside the assembly.
	''' </summary>
	Public ToolTip1 As System.Windows.Forms.ToolTip
	''' <summary>
	''' Because these fields are WithEvents, assigning a new control instance to one of them unhooks
	''' any Handles-clause handlers from the old instance and attaches them to the new one.
	''' </summary>
	Friend WithEvents Txt2 As System.Windows.Forms.TextBox
	Friend WithEvents _Opt3_0 As System.Windows.Forms.RadioButton
	Friend WithEvents _Opt3_1 As System.Windows.Forms.RadioButton
	Friend WithEvents F23 As System.Windows.Forms.GroupBox
	Friend WithEvents _Opt2_0 As System.Windows.Forms.RadioButton
	Friend WithEvents _Opt2_1 As System.Windows.Forms.RadioButton
	Friend WithEvents _Opt2_2 As System.Windows.Forms.RadioButton
	Friend WithEvents F22 As System.Windows.Forms.GroupBox
	Friend WithEvents Txt3 As System.Windows.Forms.TextBox
	Friend WithEvents _LB3_8 As System.Windows.Forms.Label
	Friend WithEvents _Lb2_6 As System.Windows.Forms.Label
	Friend WithEvents _Lb2_5 As System.Windows.Forms.Label
	Friend WithEvents _Lb2_4 As System.Windows.Forms.Label
	Friend WithEvents _Lb2_3 As System.Windows.Forms.Label
	Friend WithEvents _Lb2_2 As System.Windows.Forms.Label
	Friend WithEvents _Lb2_1 As System.Windows.Forms.Label
	Friend WithEvents _Lb2_0 As System.Windows.Forms.Label
	Friend WithEvents _typ2_6 As System.Windows.Forms.PictureBox
	Friend WithEvents _typ2_5 As System.Windows.Forms.PictureBox
	Friend WithEvents _typ2_4 As System.Windows.Forms.PictureBox
	Friend WithEvents _typ2_3 As System.Windows.Forms.PictureBox
	Friend WithEvents _typ2_2 As System.Windows.Forms.PictureBox
	Friend WithEvents _typ2_1 As System.Windows.Forms.PictureBox
	Friend WithEvents _typ2_0 As System.Windows.Forms.PictureBox
	Friend WithEvents F21 As System.Windows.Forms.GroupBox
	Friend WithEvents _Cmd_ASCII_0 As System.Windows.Forms.Button
	Friend WithEvents _Cmd_ASCII_1 As System.Windows.Forms.Button
	Friend WithEvents _Opt4_0 As System.Windows.Forms.RadioButton
	Friend WithEvents _Opt4_1 As System.Windows.Forms.RadioButton
	Friend WithEvents F24 As System.Windows.Forms.GroupBox
	Friend WithEvents _Label6_1 As System.Windows.Forms.Label
	Friend WithEvents _Label6_0 As System.Windows.Forms.Label
	Friend WithEvents _LB4_4 As System.Windows.Forms.Label
	Friend WithEvents _LB4_3 As System.Windows.Forms.Label
	Friend WithEvents _LB4_2 As System.Windows.Forms.Label
	Friend WithEvents _LB4_1 As System.Windows.Forms.Label
	Friend WithEvents _LB4_0 As System.Windows.Forms.Label
	Friend WithEvents _LB3_7 As System.Windows.Forms.Label
	Friend WithEvents _LB3_6 As System.Windows.Forms.Label
	Friend WithEvents _LB3_5 As System.Windows.Forms.Label
	Friend WithEvents _LB3_4 As System.Windows.Forms.Label
	Friend WithEvents _LB3_3 As System.Windows.Forms.Label
	Friend WithEvents _LB3_2 As System.Windows.Forms.Label
	Friend WithEvents _LB3_1 As System.Windows.Forms.Label
	Friend WithEvents _LB3_0 As System.Windows.Forms.Label
	Friend WithEvents _Label5_1 As System.Windows.Forms.Label
	Friend WithEvents _Label5_0 As System.Windows.Forms.Label
	Friend WithEvents F2 As System.Windows.Forms.GroupBox
	Friend WithEvents Label14 As System.Windows.Forms.Label
	Friend WithEvents Label9 As System.Windows.Forms.Label
	Friend WithEvents ING As System.Windows.Forms.GroupBox
	Friend WithEvents NOIN As System.Windows.Forms.TextBox
	Friend WithEvents Label8 As System.Windows.Forms.Label
	Friend WithEvents NO_IN As System.Windows.Forms.GroupBox
	Friend WithEvents APT_READ As System.Windows.Forms.Button
	Friend WithEvents LP_SW As System.Windows.Forms.CheckBox
	Friend WithEvents EXT_GBR_SW As System.Windows.Forms.CheckBox
	Friend WithEvents _box_3 As System.Windows.Forms.ComboBox
	Friend WithEvents _TX_IN_4 As System.Windows.Forms.TextBox
	Friend WithEvents _TX_IN_3 As System.Windows.Forms.TextBox
	Friend WithEvents KARI_SW As System.Windows.Forms.CheckBox
	Friend WithEvents _TX_IN_2 As System.Windows.Forms.TextBox
	Friend WithEvents _TX_IN_1 As System.Windows.Forms.TextBox
	Friend WithEvents _box_2 As System.Windows.Forms.ComboBox
	Friend WithEvents _TX_IN_0 As System.Windows.Forms.TextBox
	Friend WithEvents _box_1 As System.Windows.Forms.ComboBox
	Friend WithEvents _box_0 As System.Windows.Forms.ComboBox
	Friend WithEvents Label55 As System.Windows.Forms.Label
	Friend WithEvents Label7 As System.Windows.Forms.Label
	Friend WithEvents Label66 As System.Windows.Forms.Label
	Friend WithEvents Label20 As System.Windows.Forms.Label
	Friend WithEvents Label19 As System.Windows.Forms.Label
	Friend WithEvents Label12 As System.Windows.Forms.Label
	Friend WithEvents Label11 As System.Windows.Forms.Label
	Friend WithEvents Label10 As System.Windows.Forms.Label
	Friend WithEvents _p_9 As System.Windows.Forms.Label
	Friend WithEvents _p_8 As System.Windows.Forms.Label
	Friend WithEvents Label16 As System.Windows.Forms.Label
	Friend WithEvents _p_7 As System.Windows.Forms.Label
	Friend WithEvents _p_6 As System.Windows.Forms.Label
	Friend WithEvents Label13 As System.Windows.Forms.Label
	Friend WithEvents _p_4 As System.Windows.Forms.Label
	Friend WithEvents Label4 As System.Windows.Forms.Label
	Friend WithEvents _p_3 As System.Windows.Forms.Label
	Friend WithEvents _p_2 As System.Windows.Forms.Label
	Friend WithEvents Label3 As System.Windows.Forms.Label
	Friend WithEvents _p_1 As System.Windows.Forms.Label
	Friend WithEvents _p_0 As System.Windows.Forms.Label
	Friend WithEvents Label1 As System.Windows.Forms.Label
	Friend WithEvents Frame1 As System.Windows.Forms.GroupBox
	Friend WithEvents _CMD_L_S_1 As System.Windows.Forms.Button
	Friend WithEvents _CMD_L_S_0 As System.Windows.Forms.Button
	''' <summary>
	''' A user dragging or clicking can only reach Maximum - LargeChange + 1, not Maximum itself.
	''' For example, with Minimum 0, Maximum 100 and LargeChange 10, the highest value the user can
	''' set is 91, while code can still assign up to 100.
	''' </summary>
	Friend WithEvents V1 As System.Windows.Forms.VScrollBar
	Friend WithEvents SOUNM As System.Windows.Forms.ComboBox
	Friend WithEvents CMD_END As System.Windows.Forms.Button
	Friend WithEvents _CMD_IN_0 As System.Windows.Forms.Button
	Friend WithEvents CMD_LAY_DEL As System.Windows.Forms.Button
	Friend WithEvents _CMD_IN_1 As System.Windows.Forms.Button
	Friend WithEvents _CMD_L_S_2 As System.Windows.Forms.Button
	Friend WithEvents cmdDefault As System.Windows.Forms.Button
	Friend WithEvents APName As System.Windows.Forms.Label
	Friend WithEvents _FIL_NM_9 As System.Windows.Forms.Label
	Friend WithEvents _FIL_NM_8 As System.Windows.Forms.Label
	Friend WithEvents _FIL_NM_7 As System.Windows.Forms.Label
	Friend WithEvents _FIL_NM_6 As System.Windows.Forms.Label
	Friend WithEvents _FIL_NM_5 As System.Windows.Forms.Label
	Friend WithEvents _FIL_NM_4 As System.Windows.Forms.Label
	Friend WithEvents _FIL_NM_3 As System.Windows.Forms.Label
	Friend WithEvents _FIL_NM_2 As System.Windows.Forms.Label
	Friend WithEvents _FIL_NM_1 As System.Windows.Forms.Label
	Friend WithEvents _FIL_NM_0 As System.Windows.Forms.Label
	Friend WithEvents _SNO_1 As System.Windows.Forms.Label
	Friend WithEvents _S_NM_9 As System.Windows.Forms.Label
	Friend WithEvents _S_NM_8 As System.Windows.Forms.Label
	Friend WithEvents _S_NM_7 As System.Windows.Forms.Label
	Friend WithEvents _S_NM_6 As System.Windows.Forms.Label
	Friend WithEvents _S_NM_5 As System.Windows.Forms.Label
	Friend WithEvents _S_NM_4 As System.Windows.Forms.Label
	Friend WithEvents _S_NM_3 As System.Windows.Forms.Label
	Friend WithEvents _S_NM_2 As System.Windows.Forms.Label
	Friend WithEvents _S_NM_1 As System.Windows.Forms.Label
	Friend WithEvents _SNO_9 As System.Windows.Forms.Label
	Friend WithEvents _SNO_8 As System.Windows.Forms.Label
	Friend WithEvents _SNO_7 As System.Windows.Forms.Label
	Friend WithEvents _SNO_6 As System.Windows.Forms.Label
	Friend WithEvents _SNO_5 As System.Windows.Forms.Label
	Friend WithEvents _SNO_4 As System.Windows.Forms.Label
	Friend WithEvents _SNO_3 As System.Windows.Forms.Label
	Friend WithEvents _SNO_2 As System.Windows.Forms.Label
	Friend WithEvents _S_NM_0 As System.Windows.Forms.Label
	Friend WithEvents _SNO_0 As System.Windows.Forms.Label
	Friend WithEvents Label2 As System.Windows.Forms.Label
	''' <summary>
	''' Compatibility control arrays address each member by the index it was registered with. Event
	''' handlers attached to an array receive the individual control as sender, and GetIndex on that
	''' sender returns its index.
	''' </summary>
	Friend WithEvents FIL_NM As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
	Friend WithEvents LB3 As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
	Friend WithEvents LB4 As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
	Friend WithEvents Lb2 As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
	Friend WithEvents SNO As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
	Friend WithEvents S_NM As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
	Friend WithEvents TX_IN As Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray
	''' <summary>
	''' The four numbered combo boxes _box_0 to _box_3 can be reached through this array by index
	''' instead of by name.
	''' </summary>
	Friend WithEvents box As Microsoft.VisualBasic.Compatibility.VB6.ComboBoxArray
	Friend WithEvents p As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
	Friend WithEvents typ2 As Microsoft.VisualBasic.Compatibility.VB6.PictureBoxArray
	Friend WithEvents DCode_READ As System.Windows.Forms.Button
	''' <summary>
	''' Value must stay between Minimum and Maximum. Assigning a value outside that range throws
	''' ArgumentOutOfRangeException, so any progress count must be clamped before it is written.
	''' </summary>
	Friend WithEvents DO_ING As System.Windows.Forms.ProgressBar
	Friend WithEvents _MIR_SW_0 As System.Windows.Forms.Label
	Friend WithEvents _MIR_SW_2 As System.Windows.Forms.Label
	Friend WithEvents _MIR_SW_3 As System.Windows.Forms.Label
	Friend WithEvents _MIR_SW_4 As System.Windows.Forms.Label
	Friend WithEvents _MIR_SW_5 As System.Windows.Forms.Label
	Friend WithEvents _MIR_SW_6 As System.Windows.Forms.Label
	Friend WithEvents _MIR_SW_7 As System.Windows.Forms.Label
	Friend WithEvents _MIR_SW_8 As System.Windows.Forms.Label
	Friend WithEvents _MIR_SW_9 As System.Windows.Forms.Label
	Friend WithEvents _MIR_SW_1 As System.Windows.Forms.Label
	Friend WithEvents _MIR_XY_0 As System.Windows.Forms.Label
	Friend WithEvents _MIR_XY_2 As System.Windows.Forms.Label
	Friend WithEvents _MIR_XY_3 As System.Windows.Forms.Label
	Friend WithEvents _MIR_XY_4 As System.Windows.Forms.Label
	Friend WithEvents _MIR_XY_5 As System.Windows.Forms.Label
	Friend WithEvents _MIR_XY_6 As System.Windows.Forms.Label
	Friend WithEvents _MIR_XY_7 As System.Windows.Forms.Label
	Friend WithEvents _MIR_XY_8 As System.Windows.Forms.Label
	Friend WithEvents _MIR_XY_9 As System.Windows.Forms.Label
	Friend WithEvents _MIR_XY_1 As System.Windows.Forms.Label
	Friend WithEvents MIR_JIKU As System.Windows.Forms.ListBox
	Friend WithEvents Txt0 As System.Windows.Forms.TextBox
	Friend WithEvents ING_FIL As System.Windows.Forms.Label
	Friend WithEvents Label15 As System.Windows.Forms.Label
	Friend WithEvents lblFolder As System.Windows.Forms.Label
	Friend WithEvents Label18 As System.Windows.Forms.Label
	Friend WithEvents Label17 As System.Windows.Forms.Label
	Friend WithEvents Label21 As System.Windows.Forms.Label
	Friend WithEvents File_EXT As System.Windows.Forms.GroupBox
	Friend WithEvents Label22 As System.Windows.Forms.Label
	''' <summary>
	''' The four ColumnHeader fields are separate objects. A column appears in the list view only
	''' after it has been added to the view's Columns collection.
	''' </summary>
	Friend WithEvents ListView1 As System.Windows.Forms.ListView
	Friend WithEvents Cmd_EXT_0 As System.Windows.Forms.Button
	Friend WithEvents Cmd_EXT_3 As System.Windows.Forms.Button
	Friend WithEvents Cmd_EXT_2 As System.Windows.Forms.Button
	Friend WithEvents Cmd_EXT_1 As System.Windows.Forms.Button
	Friend WithEvents Cmd_EXT_5 As System.Windows.Forms.Button
	Friend WithEvents Cmd_EXT_4 As System.Windows.Forms.Button
	Friend WithEvents Cmd_EXT_6 As System.Windows.Forms.Button
	Friend WithEvents File_EXT2 As System.Windows.Forms.GroupBox
	Friend WithEvents Command2 As System.Windows.Forms.Button
	Friend WithEvents Command1 As System.Windows.Forms.Button
	Friend WithEvents Label021 As System.Windows.Forms.Label
	Friend WithEvents Label018 As System.Windows.Forms.Label
	Friend WithEvents Label017 As System.Windows.Forms.Label
	Friend WithEvents Txt11 As System.Windows.Forms.TextBox
	Friend WithEvents Txt12 As System.Windows.Forms.TextBox
	Friend WithEvents Txt13 As System.Windows.Forms.TextBox
	Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
	Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
	Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
	Friend WithEvents ColumnHeader4 As System.Windows.Forms.ColumnHeader
	Friend WithEvents Cmd_EXT_8 As System.Windows.Forms.Button
	Friend WithEvents Cmd_EXT_7 As System.Windows.Forms.Button
	Friend WithEvents CAP_SW As System.Windows.Forms.CheckBox
	Friend WithEvents Auto_LAY As System.Windows.Forms.CheckBox
	Friend WithEvents CMD_Chenge As System.Windows.Forms.CheckBox
	Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
	Friend WithEvents RinW_SW1 As System.Windows.Forms.RadioButton
	Friend WithEvents RinW_SW0 As System.Windows.Forms.RadioButton
	Friend WithEvents ListBox1 As System.Windows.Forms.ComboBox

	'ガーバ要求データ計算関数

	Public PROCESS_CMP As Boolean
	''' <summary>
	''' Both flags start as False when the form object is created. Because they are Public, any code
	''' in the assembly can read or set them.
	''' </summary>
	Public PROCESS_ERR As Boolean


	'描画処理用（たった三件）
	Public DISP_MAX As Integer
	''' <summary>
	''' Starts at 0. No assignment appears among these declarations.
	''' </summary>
	Private DISP_TOP As Integer
	Private ADD_DISP As Boolean

    ''' <summary>
    ''' Unsized dynamic arrays such as this one are Nothing until a ReDim or an assignment gives
    ''' them elements. Indexing one before that throws NullReferenceException.
    ''' </summary>
    Public S_DT() As SouData    'ソウ図データ
    Private S_SW() As Short     'デジタイザ設定
    Private D_SW() As Short     '用紙設定
    Private CC() As Short       'カレントコード
    Private BX As Double        'BASE_X G-CODE用カレント
    Private BY As Double        'BASE_Y G-CODE用カレント
    ''' <summary>
    ''' Single holds about seven significant digits. An offset of 12345.678, for example, is stored
    ''' as roughly 12345.68, and that loss carries into any Double position computed from it.
    ''' </summary>
    Private OfX As Single       'BASE_X オフセット
    Private OfY As Single       'BASE_Y オフセット
    Private SPsv As Integer     'SPEED_SWのSAVE
    Private EP As Integer       'Short型Value_Pointer
    Private CNT As Integer      '割り込み用FOR 文のカウンタ
    ''' <summary>
    ''' Byte holds only 0 to 255. Assigning a value outside that range, even implicitly under Option
    ''' Strict Off, raises OverflowException when overflow checks are enabled.
    ''' </summary>
    Private G36 As Byte         'G36,37,38M,S,Tサポート
    Private BaiXY() As Single   '倍尺を示す、X,Y

    'ゲルバ要求フォーム
    Private Form99() As Short   '座標回転時に必要なワーク変数
    Private ABS_SW As Short     'アブソリュート・増分SW
    Private INS_SW As Short     '補正装置・挿入装置
    ''' <summary>
    ''' Like every String field here, it is Nothing until assigned. VB string operators such as
    ''' &amp; and Len treat Nothing as an empty string, but .NET instance members such as .Length
    ''' throw on it.
    ''' </summary>
    Private EOB As String       'ストリームで作られる文字列
    'SW項目の割り当て番号
    Private KSW As Integer      '(アト)寸法線番号スイッチ
    Private DSW As Integer      '(アト)寸法値スイッチ
    Private MSW As Integer      '(アト)ミラースイッチ(1はXミラー)
    Private DCH As Integer      'D-CD集約チャック
    Private GSW As Integer      'ガーバースイッチ追記
    Private BC_GSW As Integer   '(備考コード用)'FORM99のG-CODE追記済SW

    ''''''''''''''''''''''''''''''''''''''''''''''''''''
    'パンチャー用ワーク
    Private SPEP() As Single
    Private XYSV() As Integer
    Private LPDC As Byte
    Private KETA As Single
    Private KETA1 As Single
    Private KETA2 As Single

    ''''''''''''''''''''''''''''''''''''''''''''''''''''
    '私：９プロセス処理用
    Private D_ERR As List(Of Integer)       'データがぬけてたらここに、シート番号プール！
    Private BX1 As Single
    Private BY1 As Single
    Private BX2 As Single
    Private BY2 As Single
    Private PP() As Short
    Private ii As Single
    Private jj As Single
    Private PROCESS_SW As Short
    Private Gin_ERR As Integer
    Private skip As Boolean

    Private WK_SOU_NO As Short
    Private WKFlg As Short
    Private PUT_SOU_NO As Short
    Private mp As Single
    Private xf As Boolean

    ''''''''''''''''''''''''''''''''''''''''''''''''''''
    Private LAY_DEL As String
    Private flgCan As Boolean

#If DebugCheck = 0 Then
    ''' <summary>
    ''' These three fields, like every other field inside a DebugCheck block, exist only while the
    ''' constant is 0. Any code that uses them must sit in a matching block, or it stops compiling
    ''' when the constant changes.
    ''' </summary>
    Private BK_INDEX As Short          '(終点出力の白地判断用)
    Private first_sw As Short
    Private back_text As String
#End If

    'TEC用軸間　1:4以上短い距離-------------------
    Private ads() As Single
    'マクロ登録------------------------------------
    Private MacroRep(,) As String   'マクロバッファー データorデジタイザー,グループ名
    Private MacroRepCnt As Integer  '4行目グループ
    Private MacroAddCnt As Integer  '5行目以降累積
    Private BK_code As Short
    Private TmpCode As Short
    Private Capcnt As Short
    '終点出力クリアできなかった系
    Private AD_Err As List(Of Short)
    Private GBData As String 'MakeGBDATA()で作成する文字列

    '  中架（自動）
    Private Men() As Short
    Private MenXY() As Single

    Private Men2() As Short
    Private MenXY2() As Single

    Private MenFlg As Byte

    ''' <summary>
    ''' As a constant, its value is fixed when the class is compiled and cannot be changed at run
    ''' time.
    ''' </summary>
    Private Const MacroPre As String = "PELRANO_MACRO_"
    Private PD_Tbl As LP_PD                     'パンチデータ計算構造体（一つ、更新型）
    Private PD_Tbl2 As LP_PD                     'パンチデータ計算構造体（一つ、更新型）
    Private PdW As Single                         'パンチ幅
    Private PdKind As Short                       'パンチ種類パターン
    Private PdF As Boolean
#If DebugCheck = 0 Then
    Private FIL_PAS() As String                   'click()のデータバックアップ
    Private ErrorIO As ErrorPuter                         'ただのフォーム戻り
#End If


    ''' <summary>
    ''' Nothing until constructed. Code that enumerates it must create the list first, or it will
    ''' fail on Nothing.
    ''' </summary>
    Private LFIL As List(Of FILData)

    ''' <summary>
    ''' These three fields are Byte, so each one can only count up to 255.
    ''' </summary>
    Private CMD_NO As Byte
    Private TBL_NO As Byte
    Private HEN_FLG As Byte
    Private exflg As Integer

    ''''''''''''''''''''''''''''''''''''''''''''''''''
    'ターンテーブルワーク

    Private MXSW As Integer     ' Samplesw.valueとSOUsw/A.valueの同期用
    'V1(Vscroll)QueryPocessing
    'TscrollSw Local change event
    'でしか使われていない

    Private Const CALCVAL As Long = 100000

    ''''''''''''''''''''''''''''''''''''''''''''''''''
    '私：１０プロセス処理用

#If DebugCheck = 0 Then
    ''' <summary>
    ''' Long is 64-bit. Under Option Strict Off, assigning these values to Integer or Short narrows
    ''' them silently, and raises OverflowException if the value does not fit.
    ''' </summary>
    Private LBX As Long                            'カレント定義X
    Private LBY As Long                            'カレントY
    Private LX As Long                             '実長X
    Private LY As Long                             '実長Y
#End If

#If DebugCheck = 0 Then
    ''' <summary>
    ''' RinDC is Short (-32768 to 32767) while StRinDC is Integer. Copying StRinDC into RinDC
    ''' narrows the value and overflows if it falls outside the Short range.
    ''' </summary>
    Private RinW As Single
    Private RinDC As Short
    Private RinLen As Integer
    Private StRinW As Single
    Private StRinDC As Integer

    'プロセス５用
    Private RinN As Long
    Private RinMax As Long
    Private XY() As Double

    Private RinW_FLG As Boolean
#End If

    ''' <summary>
    ''' All three tables are Nothing until they are sized or assigned. Any code that reads them
    ''' needs them filled first.
    ''' </summary>
    Private _RinTbl0() As Integer                          'Rin理論値1
    Private _RinTbl1() As Integer                          'Rin理論値2
    Private _RinTbl2() As Integer                          'Rin理論値3


    Private Kix As Integer


    Private MRsw As Integer
    Private MXY As Integer
    ''' <summary>
    ''' Byte elements hold 0 to 255. MR_XY keeps its values at Single precision.
    ''' </summary>
    Private MR_SW() As Byte                            'ミラーしるし
    Private MR_XY() As Single                          'ミラー計算ライン


    ''''''''''''''''''''''''''''''''''''''''''''''''''
    '私のカレント情報

    Private EX_CNT As Short
    Private EX_MAX As Short
    ''' <summary>
    ''' Two-dimensional Short array. As with MacroRep, ReDim Preserve can grow only the second
    ''' dimension, so EX_MAX and EX_MAXDC cannot both be raised in place.
    ''' </summary>
    Private EX_DC(,) As Short

    Private EX_MAXDC As Short

    Private CEX_CNT As Short
    Private CEX_MAX As Short
    ''' <summary>
    ''' The same ReDim Preserve rule applies here: only the last dimension can grow while keeping
    ''' existing contents.
    ''' </summary>
    Private CEX_DC(,) As Short

    Private CEX_MAXDC As Short

#If DebugCheck = 0 Then
    'プロセス５　シェイプ
    Private SV_LB2 As Integer                              'SETBACK用
    Private SV_LB4 As Integer                              'セットバック用

#End If

    '''''''''''''''''''''''''''''''''''''''''''''''
    '画面操作用
    Private ChenPr As Boolean                              '画面初期設定
    Private SelNO As Integer                               '選択番号
#If DebugCheck = 0 Then
    ''' <summary>
    ''' These are ordinary .NET arrays of controls, not compatibility control arrays. They stay
    ''' Nothing until code assigns them, and, being inside the DebugCheck block, they exist only
    ''' when the constant is 0.
    ''' </summary>
    Private CMD_IN() As Button
    Private Cmd_ASCII() As Button
    Private CMD_L_S() As Button
    Private Opt2() As RadioButton
    Private Opt3() As RadioButton
    Private Opt4() As RadioButton
    Private MIR_SW() As Label
    Private MIR_XY() As Label
    Private Label5() As Label
    Private Label6() As Label
    Private Cmd_EXT() As Button

#End If

    ''' <summary>
    ''' 260 matches the Windows API MAX_PATH limit: the longest classic path in characters, counting
    ''' the terminating null. It is typed Short, so it widens implicitly when used where an Integer
    ''' buffer length is expected.
    ''' </summary>
    Private Const MAX_PATH As Short = 260

End Class
