' Declares fixed-size record structures and a module of shared constants. Visible_Lay, DCR_PP,
' CRParam and CHRD own arrays that stay Nothing until Initialize (or, for Visible_Lay,
' InitializeControlData) allocates them. Their Clone, SetData, copy overload and D accessors index
' those arrays without checks, so allocation must come first. DefineConsts groups data file names,
' layer and color-table indices, SPN error codes, print and device-capability values, and drawing
' command numbers. It also holds message codes, where most R-prefixed names are their partner plus
' 100, and menu sub-command numbers that repeat across groups.
Imports System.Runtime.InteropServices

'----- UscPort_OCX Structure Define 
Public Structure Visible_Lay
    Implements ICloneable
    Implements IFixedArrayInterface
    Implements IHasControlData
    '----- >>> V3.0 Add Preparation
    Private Const PnameStr_Size As Integer = 20
    ''' <summary>
    ''' VBFixedString marks Pname as 20 characters wide for fixed-record use; both initializers fill
    ''' it with 20 spaces so it never starts as Nothing.
    ''' </summary>
    <VBFixedString(PnameStr_Size)> Public Pname As String   '. PIN名
    '----- <<<
    <VBFixedArray(299)> Public LayOn() As Byte '. 表示、非表示FLAG

    Public Sub Initialize() Implements IFixedArrayInterface.Initialize
        Pname = Space(PnameStr_Size) ' V3.0 Add
        ' Bound 299 gives 300 zeroed bytes, indices 0 to 299.
        ReDim LayOn(299)
    End Sub

    ''' <summary>
    ''' Repeats the reset in Initialize for callers that reach it through IHasControlData; both
    ''' bodies must change together.
    ''' </summary>
    Public Sub InitializeControlData() Implements IHasControlData.InitializeControlData
        Pname = Space(PnameStr_Size) ' V3.0 Add
        ReDim LayOn(299)
    End Sub
    '----- For Clone
    Public Function Clone() As Object Implements ICloneable.Clone
        Dim w As Visible_Lay

        w.Initialize()

        ' String.Clone returns the same instance typed as Object; strings cannot be changed in
        ' place, so sharing it does not tie the two records together.
        w.Pname = Me.Pname.Clone    'V6.0.3.3 String.Clone()使用をやめ、Cloneを取得
        ' The bound comes from Me.LayOn, so Me must be initialized and hold no more than the 300
        ' slots w receives.
        For i As Integer = 0 To Me.LayOn.GetLength(0) - 1
            w.LayOn(i) = LayOn(i)
        Next i

        Return w
    End Function

    '----- For SetData
    Public Sub SetData(ByVal dt As Visible_Lay)
        ' Writes into this record's existing array instead of replacing it; since a plain
        ' structure copy shares its LayOn reference, earlier copies see these bytes too.
        Pname = dt.Pname
        ' The bound comes from dt, so a dt.LayOn longer than this record's throws
        ' IndexOutOfRangeException.
        For i As Integer = 0 To dt.LayOn.Count - 1
            LayOn(i) = dt.LayOn(i)
        Next i
    End Sub

End Structure

''' <summary>
''' SizeConst in each MarshalAs is the VBFixedArray bound plus one because VB bounds are inclusive:
''' 13 gives 14 Singles, 255 gives 256 bytes.
''' </summary>
Public Structure DCR_PP  '-------- V2.0L07 Add 30/Jan/98
    Implements IFixedArrayInterface
    <VBFixedArray(13)> <MarshalAs(UnmanagedType.ByValArray, SizeConst:=14)> Dim R() As Single
    <VBFixedArray(255)> <MarshalAs(UnmanagedType.ByValArray, SizeConst:=256)> Dim L1() As Byte
    <VBFixedArray(255)> <MarshalAs(UnmanagedType.ByValArray, SizeConst:=256)> Dim L2() As Byte

    Public Sub Initialize() Implements IFixedArrayInterface.Initialize
        ReDim R(13)
        ReDim L1(255)
        ReDim L2(255)
    End Sub

    ''' <summary>
    ''' Allocates fresh arrays and copies cpy's contents into them, so the result shares no array
    ''' with cpy; a source array longer than 14 or 256 entries makes Array.Copy throw, and an
    ''' unallocated one throws as well.
    ''' </summary>
    Public Sub Initialize(ByVal cpy As DCR_PP)
        Call Initialize()
        Call Array.Copy(cpy.R, Me.R, cpy.R.Count)
        Call Array.Copy(cpy.L1, Me.L1, cpy.L1.Count)
        Call Array.Copy(cpy.L2, Me.L2, cpy.L2.Count)
    End Sub

End Structure

''' <summary>
''' pf holds five Shorts, indices 0 to 4, with no MarshalAs size, unlike DCR_PP and CHRD.
''' </summary>
Public Structure CRParam
    Implements IFixedArrayInterface
    <VBFixedArray(4)> Dim pf() As Short    ' 項目数

    Public Sub Initialize() Implements IFixedArrayInterface.Initialize
        ReDim pf(4)
    End Sub

End Structure

Public Structure CHRD
    Implements IFixedArrayInterface
    ''' <summary>
    ''' Bound 64 with SizeConst 65 gives 65 bytes, indices 0 to 64.
    ''' </summary>
    <VBFixedArray(64)> <MarshalAs(UnmanagedType.ByValArray, SizeConst:=65)> Public _D() As Byte 'データ+NULL        ' /V4.0/N4/ Chg

    Public Sub Initialize() Implements IFixedArrayInterface.Initialize
        ReDim _D(64)
    End Sub

    ''' <summary>
    ''' D(index) reads or writes one raw byte; index must lie in 0 to 64.
    ''' </summary>
    Public Property D(ByVal index As Integer) As Byte
        Get
            Return _D(index)
        End Get
        Set(value As Byte)
            _D(index) = value
        End Set
    End Property

    ''' <summary>
    ''' The parameterless D overload exposes the whole buffer as text, converted by StringUtility in
    ''' both directions.
    ''' </summary>
    Public Property D() As String
        Get
            Return StringUtility.GetStr(_D)
        End Get
        Set(value As String)
            StringUtility.PutStr(value, _D)
        End Set
    End Property

End Structure

''' <summary>
''' Every Public Const here is copied into each caller's code when the caller is built, so changing
''' a value needs those callers rebuilt.
''' </summary>
Public Module DefineConsts
Public Const MULTI_BOARD As Boolean = True

Public Const SIG_NAME_MAX As Integer = 31
Public Const PALETTEMAX As Short = 16
''' <summary>
''' 259 is the Win32 STILL_ACTIVE exit code, reported while a process is still running.
''' </summary>
Public Const STILL_ACTIVE As Integer = 259
''' <summary>
''' Win32 CreateProcess flag that starts the new process's main thread suspended.
''' </summary>
Public Const CREATE_SUSPENDED As Integer = 4
''' <summary>
''' Win32 DuplicateHandle option that gives the duplicate the source handle's access.
''' </summary>
Public Const DUPLICATE_SAME_ACCESS As Integer = 2
Public Const ZAN As Double = 0.00017453292519

''' <summary>
''' Values 0 to 6 follow the Win32 GetDriveType results, so a return can be compared directly
''' against these names.
''' </summary>
Public Const DRIVE_UNKNOWN As Short = 0
Public Const DRIVE_NO_ROOT_DIR As Short = 1
Public Const DRIVE_REMOVABLE As Short = 2
Public Const DRIVE_FIXED As Short = 3
Public Const DRIVE_REMOTE As Short = 4
Public Const DRIVE_CDROM As Short = 5
Public Const DRIVE_RAMDISK As Short = 6

Public Const DenyNo As String = "d 15 9 10 11 16 21 22"
' Layer Data Flag
Public Const MAPCOLOR As Single = 15   '. ３．配置図のカーソル座標表示色
Public Const CURCOLOR As Single = 14   '. ２．配置図の名称表示色（目視確認色）
Public Const PERCOLOR As Single = 6    '. Ｆクロの名称表示色

''' <summary>
''' Names of the .cr data files; ExeInm and CRPFnm both name crparam.cr.
''' </summary>
Public Const TrtFnm As String = "turetno.cr"
Public Const ViaFnm As String = "viatabl.cr"
Public Const ArtFnm As String = "artlayr.cr"
Public Const PrtFnm As String = "prtname.cr"
Public Const RefFnm As String = "refname.cr"
Public Const SigFnm As String = "signame.cr"
Public Const ChrFnm As String = "chrsize.cr"
Public Const HolFnm As String = "holtabl.cr"
Public Const ExeInm As String = "crparam.cr"
Public Const ExeOnm As String = "frparam.cr"
Public Const CRPFnm As String = "crparam.cr"

'//////////////////////////////////////////////////////////////////////////////////////////////////
Public Const PHYSICAL_MAX_LAYER As Integer = 64                         '＜Ｐ＞ 物理層最大数

''' <summary>
''' Evaluates to 65, one more than the 64 physical layers.
''' </summary>
Public Const PL_TBL_SIZE As Integer = PHYSICAL_MAX_LAYER + 1            '＜Ｐ＞ レイヤーのポインタテーブル

Public Const TF_IX_SIZE As Integer = 299                                '＜Ｐ＞（ＴＦデータ）

'-------------------  Ｐ  --------------------
Public Const ParMax As Short = 6   ' V2.1L15 Chg 7 →6      '---- 変数数       ' V2.0L15        '7->6 bug2 for PS
''' <summary>
''' Same value as PHYSICAL_MAX_LAYER, 64, so it follows any change to that constant.
''' </summary>
Public Const CLRPLY As Short = PHYSICAL_MAX_LAYER   'レイヤー数（物理層）
''' <summary>
''' The indices CLRPAT through CLRREG run 0 to 5, so CLRCNT, 6, is both the table count and one past
''' the last index.
''' </summary>
Public Const CLRCNT As Short = 6            '６種類のレイヤ色テーブル
Public Const CLRPAT As Short = 0            '       パターン
Public Const CLRPAD As Short = 1            '       ランド
Public Const CLRLND As Short = 2            '       接続点
Public Const CLRVIA As Short = 3            '       バイア
Public Const CLRHOL As Short = 4            '       穴
Public Const CLRREG As Short = 5            '       登録パターン
''' <summary>
''' &amp;H1000S is 4096, a single set bit well above the 0 to 5 indices and the 64 layer count.
''' </summary>
Public Const CLRLCD As Short = &H1000S      '  '＜Ｐ＞ 論理→物理化されたレイヤー

'  '＜Ｐ＞ ドットレイヤ

Public Const CLRDCD As Short = 11   ' V2.0L14 Add for DCR 10 erDCR 11 ermTDCR 10 V3.0 11
Public Const OLD_CLRDCD As Short = 4    'CLRDCD is changed from 4 to 10 but the old version layer have to be 4
''' <summary>
''' 5 × 64 = 320 entries.
''' </summary>
Public Const nAttr As Short = 5 * 64  ' V2.0L15        '10->5 bug1 for PS


'   ユーザ選択パターン数 V6.0.3.2 Add 追加選択機能
Public Const SOUMAX As Short = &H100


'------------------------------------------------------------------------------------------------
'   自動位相変換情報    '＜Ｐ＞ ver.6.00以上
'------------------------------------------------------------------------------------------------
Public Const BETASIGMAX As Short = 24

'------------------------------------------------------------------------------------------------
'   制限行数の付加        Ver.6.0 Add on 28/July/93
'                         Ｆクロ自動生成        V4.0 Add on 23/Sep./1994
'------------------------------------------------------------------------------------------------
Public Const StrBias As Short = 100

'///////////////////////////////////////////////////////////////////////////////////////////////////////
' ユーザー代理人数（新機種以降一つの接続にまとめられた）
Public Const DairiNo As Integer = 12      ' V31Lw3 修正1/2 (Holtbl用音作成で使用)
'####################################################################
'   スクロール関係
'####################################################################
Public Const Scroll_Dis As Single = 0.02 '画面移動量定数 0.02
''' <summary>
''' Scroll_Low, Scroll_Mid and Scroll_Hig rise 10, 20, 30 after the minimum of 2.
''' </summary>
Public Const Scroll_Min As Short = 2    '最小スクロール表示量2
Public Const Scroll_Low As Short = 10   '最大スクロール速度定数
Public Const Scroll_Mid As Short = 20   '***********************
Public Const Scroll_Hig As Short = 30   '***********************
''' <summary>
''' &amp;H64S is 100, so LV, MV and HV fall 100, 60, 20 while Low, Mid and Hig rise.
''' </summary>
Public Const Scroll_LV As Short = &H64S
Public Const Scroll_MV As Short = 60
Public Const Scroll_HV As Short = 20

' CAM FILE INFORMATION
Public Const ThisApp As String = "MIRACLE_11"
Public Const FLSection As String = "Recent Files"                                       '   Reg_MODULE USE
Public Const MPASS As String = "MPASS"

Public Const BL_CNT As Short = 99
''' <summary>
''' PAI and PI differ from the fifteenth significant digit, so results computed with one may not
''' match the other exactly.
''' </summary>
Public Const PAI As Double = 3.141592653589793
Public Const PI As Double = 3.14159265358979
Public Const TFDT_M As Short = 10000
Public Const SYS_VER_NO As Short = 7
''' <summary>
''' CommentMark and Separater are one-character Strings, not Char values, so they compare against
''' String text.
''' </summary>
Public Const CommentMark As String = "!"
Public Const Separater As String = ":"
Public Const USERMAX As Short = 6
Public Const SIGMAX As Short = 32
Public Const SELREC As Short = 100
Public Const CutL As Short = 25

'***************************************************
'***************************************************
' SPN.DLL　エラーコード定数
Public Const SP_SUCCESS As Short = 0
Public Const SP_INVALID_FUNCTION_CODE As Short = 1
Public Const SP_INVALID_PACKET As Short = 2
Public Const SP_UNIT_NOT_FOUND As Short = 3
Public Const SP_ACCESS_DENIED As Short = 4
Public Const SP_INVALID_MEMORY_ADDRESS As Short = 5
Public Const SP_INVALID_ACCESS_CODE As Short = 6
Public Const SP_PORT_IS_BUSY As Short = 7
Public Const SP_WRITE_NOT_READY As Short = 8
Public Const SP_NO_PORT_FOUND As Short = 9
Public Const SP_ALREADY_ZERO As Short = 10
Public Const SP_DRIVER_OPEN_ERROR As Short = 11
Public Const SP_DRIVER_NOT_INSTALLED As Short = 12
Public Const SP_IO_COMMUNICATIONS_ERROR As Short = 13
''' <summary>
''' Codes are not contiguous: 14, 22 to 28, 33 to 38, 40, 41, 43 and 55 have no name here, so a
''' returned value may match none of these constants.
''' </summary>
Public Const SP_PACKET_TOO_SMALL As Short = 15
Public Const SP_INVALID_PARAMETER As Short = 16
Public Const SP_MEM_ACCESS_ERROR As Short = 17
Public Const SP_VERSION_NOT_SUPPORTED As Short = 18
Public Const SP_OS_NOT_SUPPORTED As Short = 19
Public Const SP_QUERY_TOO_LONG As Short = 20
Public Const SP_INVALID_COMMAND As Short = 21
Public Const SP_MEM_ALIGNMENT_ERROR As Short = 29
Public Const SP_DRIVER_IS_BUSY As Short = 30
Public Const SP_PORT_ALLOCATION_FAILURE As Short = 31
Public Const SP_PORT_RELEASE_FAILURE As Short = 32
Public Const SP_ACQUIRE_PORT_TIMEOUT As Short = 39
Public Const SP_SIGNAL_NOT_SUPPORTED As Short = 42
Public Const SP_UNKNOWN_MACHINE As Short = 44
Public Const SP_SYS_API_ERROR As Short = 45
Public Const SP_UNIT_IS_BUSY As Short = 46
Public Const SP_INVALID_PORT_TYPE As Short = 47
Public Const SP_INVALID_MACH_TYPE As Short = 48
Public Const SP_INVALID_IRQ_MASK As Short = 49
Public Const SP_INVALID_CONT_METHOD As Short = 50
Public Const SP_INVALID_PORT_FLAGS As Short = 51
Public Const SP_INVALID_LOG_PORT_CFG As Short = 52
Public Const SP_INVALID_OS_TYPE As Short = 53
Public Const SP_INVALID_LOG_PORT_NUM As Short = 54
Public Const SP_INVALID_ROUTER_FLGS As Short = 56
Public Const SP_INIT_NOT_CALLED As Short = 57
Public Const SP_DRVR_TYPE_NOT_SUPPORTED As Short = 58
Public Const SP_FAIL_ON_DRIVER_COMM As Short = 59
Public Const SP_SERVER_PROBABLY_NOT_UP As Short = 60
Public Const SP_UNKNOWN_HOST As Short = 61
Public Const SP_SENDTO_FAILED As Short = 62
Public Const SP_SOCKET_CREATION_FAILED As Short = 63
Public Const SP_NORESOURCES As Short = 64
Public Const SP_BROADCAST_NOT_SUPPORTED As Short = 65
Public Const SP_BAD_SERVER_MESSAGE As Short = 66
Public Const SP_NO_SERVER_RUNNING As Short = 67
Public Const SP_NO_NETWORK As Short = 68
Public Const SP_NO_SERVER_RESPONSE As Short = 69
Public Const SP_NO_LICENSE_AVAILABLE As Short = 70
Public Const SP_INVALID_LICENSE As Short = 71
Public Const SP_INVALID_OPERATION As Short = 72
Public Const SP_BUFFER_TOO_SMALL As Short = 73
Public Const SP_INTERNAL_ERROR As Short = 74
Public Const SP_PACKET_ALREADY_INITIALIZED As Short = 75
Public Const SP_PROTOCOL_NOT_INSTALLED As Short = 76


'***************************************************
'***************************************************
' Various Server Defines
Public Const NSPRO_TCP_PROTOCOL As Short = &H1S           ' Winsock 1.x Must be loaded
''' <summary>
''' With TCP at 1 above, the protocol values are the single bits 1, 2, 4 and 8, so several can be
''' joined with Or into one mask.
''' </summary>
Public Const NSPRO_IPX_PROTOCOL As Short = &H2S           ' Novell Client32 Layer Must be Avail.
Public Const NSPRO_NETBEUI_PROTOCOL As Short = &H4S           ' Net OS/2 Interface to Netbios must load
Public Const NSPRO_SAP_PROTOCOL As Short = &H8S           ' Server Advertising Protocal, pass to TCP

' Name Service Look-Up options
Public Const NSPRO_RET_ON_FIRST As Short = &H1S
''' <summary>
''' Look-up options are also single bits: 1, 2, 4.
''' </summary>
Public Const NSPRO_GET_ALL_SERVERS As Short = &H2S
Public Const NSPRO_RET_ON_FIRST_AVAILABLE As Short = &H4S

' These constants are used for the NspRegisterService ltiHeartbeat
' parameter. If a positive values is used, it is the measured in
' seconds for the interval at which the Name Service client will send
' a heartbeat packet to the server.
Public Const MAX_HEARTBEAT As Integer = 2592000 ' The max value (for 30days)
''' <summary>
''' MIN_HEARTBEAT fits a Short, but MAX_HEARTBEAT, 2592000 = 30 × 24 × 3600, exceeds the Short limit
''' of 32767 and so is Integer.
''' </summary>
Public Const MIN_HEARTBEAT As Short = 60           ' The minimum value (1/3rd of
' of minimum inactivity timer)
Public Const INFINITE_HEARTBEAT As Integer = -1            ' Server timer set to inactive


' These applications are for the SPN.CFG file
Public Const RB_WINNT_SYS_DRVR As Short = &H5S           ' Use System Driver WINNT
''' <summary>
''' 5 = 4 + 1 and 7 = 4 + 2 + 1 overlap in bits, so these are whole codes, not flags to combine with
''' Or.
''' </summary>
Public Const RB_WIN95_SYS_DRVR As Short = &H7S           ' Use System Driver WIN95
Public Const RB_NW_LOCAL_DRVR As Short = &H8S           ' Use The NW requestors LSL.COM

'-------------- SPN Modes of operations ----------------------
Public Const RNBO_STANDALONE As String = "RNBO_STANDALONE"       ' Standalone Mode
''' <summary>
''' Each mode string equals its constant name.
''' </summary>
Public Const RNBO_SPN_DRIVER As String = "RNBO_SPN_DRIVER"     ' Driver Mode
Public Const RNBO_SPN_LOCAL As String = "RNBO_SPN_LOCAL"      ' Local Driver Mode
Public Const RNBO_SPN_BROADCAST As String = "RNBO_SPN_BROADCAST"  ' Support broadcast (via DLL only)
Public Const RNBO_SPN_ALL_MODES As String = "RNBO_SPN_ALL_MODES"  ' All Operating Modes Supp
Public Const RNBO_SPN_SERVER_MODES As String = "RNBO_SPN_SERVER_MODES" ' Server Operating Modes Supp

'-------------- SPN Type Definitions for constants of string lengths etc.
Public Const MAX_NAME_LEN As Short = 64            ' maximum name length
Public Const MAX_ADDR_LEN As Short = 32            ' maximum address length
Public Const API_PACKET_SZ As Short = 4112         'max packet size
Public Const MAX_NUM_SERVERS As Short = 10             ' max servers spn will lookup
Public Const SPRO_MAX_QUERY_SIZE As Short = 56             'max query size
''' <summary>
''' Query lengths therefore range from MIN_QUERY_LEN, 8, to SPRO_MAX_QUERY_SIZE, 56.
''' </summary>
Public Const MIN_QUERY_LEN As Short = 8                'minimum query length
Public Const MIN_ACCESS_CODE As Short = &H0S              'minimum access code      ' V5.0 Add
''' <summary>
''' Valid access codes run 0 to 3 inclusive.
''' </summary>
Public Const MAX_ACCESS_CODE As Short = &H3S              'maximum access code
Public Const MAX_CELL_DATA_LEN As Short = 4                'maximum size of first 17 cells
Public Const MAX_CELL_ADD_LEN As Short = 2                'future use...

'***************************************************
'***************************************************
' Cell Type Enumerators
'    CELL_TYPE Enum Types    Used by GET_DL VSET_DL window defines
Public Const CCHDEVICENAME As Short = 32
Public Const CCHFORMNAME As Short = 32
''' <summary>
''' GMEM_FIXED is 0, so Or-ing it in changes nothing; fixed memory means leaving GMEM_MOVEABLE out.
''' </summary>
Public Const GMEM_FIXED As Integer = &H0
Public Const GMEM_MOVEABLE As Integer = &H2
Public Const GMEM_ZEROINIT As Integer = &H40

''' <summary>
''' DEVMODE dmFields bits; each is a distinct power of two marking which DEVMODE members are set.
''' </summary>
Public Const DM_ORIENTATION As Integer = &H1
Public Const DM_PAPERSIZE As Integer = &H2
Public Const DM_PAPERLENGTH As Integer = &H4
Public Const DM_PAPERWIDTH As Integer = &H8
Public Const DM_COLOR As Integer = &H800
Public Const DM_COPIES As Integer = &H100
Public Const DM_DUPLEX As Integer = &H1000
Public Const DM_PRINTQUALITY As Integer = &H400


''' <summary>
''' PrintDlg flag bits; PD_ALLPAGES is 0, the state with neither PD_SELECTION nor PD_PAGENUMS set.
''' </summary>
Public Const PD_ALLPAGES As Integer = &H0
Public Const PD_COLLATE As Integer = &H10
Public Const PD_DISABLEPRINTTOFILE As Integer = &H80000
Public Const PD_ENABLEPRINTHOOK As Integer = &H1000
Public Const PD_ENABLEPRINTTEMPLATE As Integer = &H4000
Public Const PD_ENABLEPRINTTEMPLATEHANDLE As Integer = &H10000
Public Const PD_ENABLESETUPHOOK As Integer = &H2000
Public Const PD_ENABLESETUPTEMPLATE As Integer = &H8000
Public Const PD_ENABLESETUPTEMPLATEHANDLE As Integer = &H20000
Public Const PD_HIDEPRINTTOFILE As Integer = &H100000
Public Const PD_NONETWORKBUTTON As Integer = &H200000
Public Const PD_NOPAGENUMS As Integer = &H8
Public Const PD_NOSELECTION As Integer = &H4
Public Const PD_NOWARNING As Integer = &H80
Public Const PD_PAGENUMS As Integer = &H2
Public Const PD_PRINTSETUP As Integer = &H40
Public Const PD_PRINTTOFILE As Integer = &H20
Public Const PD_RETURNDC As Integer = &H100
Public Const PD_RETURNDEFAULT As Integer = &H400
Public Const PD_RETURNIC As Integer = &H200
Public Const PD_SELECTION As Integer = &H1
Public Const PD_SHOWHELP As Integer = &H800
''' <summary>
''' PD_USEDEVMODECOPIES and PD_USEDEVMODECOPIESANDCOLLATE share &amp;H40000, as in the Win32
''' headers.
''' </summary>
Public Const PD_USEDEVMODECOPIES As Integer = &H40000
Public Const PD_USEDEVMODECOPIESANDCOLLATE As Integer = &H40000

''' <summary>
''' Capability indices for the Win32 DeviceCapabilities call.
''' </summary>
Public Const DC_PAPERS As Short = 2
Public Const DC_PAPERNAMES As Short = &H10S


''' <summary>
''' These are index arguments, not values: GetDeviceCaps returns the figure each one names.
''' </summary>
Public Const PHYSICALWIDTH As Short = 110 '获得设备物理页面宽度(像素单位)
Public Const PHYSICALHEIGHT As Short = 111  '获得设备物理页面高度（像素单位）
Public Const PHYSICALOFFSETX As Short = 112 '获得打印区域在x方向上相对于物理页面的偏移量
Public Const PHYSICALOFFSETY As Short = 113 '获得打印区域在y方向上相对于物理页面的偏移量
Public Const SCALINGFACTORX As Short = 114  '获得打印机X方向的比例因素
Public Const SCALINGFACTORY As Short = 115  '获得打印机Y方向的比例因素

Public Const LOGPIXELSX As Short = 88   '如果设备能够在实际应用时变换输出区域的大小，这个掩码可以用来确定写在image中每英寸的像素点数
Public Const LOGPIXELSY As Short = 90   '如果设备能够在实际应用时变换输出区域的大小，这个掩码可以用来确定写在image中每英寸的像素点数

''' <summary>
''' HORZSIZE returns millimetres and HORZRES pixels, so HORZRES / HORZSIZE gives pixels per
''' millimetre, for example 4960 / 210 ≈ 23.6.
''' </summary>
Public Const HORZSIZE As Short = 4           ' 水平方向的物理图形大小
Public Const VERTSIZE As Short = 6           ' 垂直方向的物理图形大小
Public Const HORZRES As Short = 8
Public Const VERTRES As Short = 10


''' <summary>
''' Test a palette device with (GetDeviceCaps(dc, RASTERCAPS) And RC_PALETTE) &lt;&gt; 0.
''' </summary>
Public Const RASTERCAPS As Short = 38        ' 获取设备区域信息（返回一个逐位组合值）

' 顶下面是一些用于理解GetDeviceCaps(DC, nIndex)函数返回值的常数定义。
' nIndex参数指定要获取的信息。
Public Const SIZEPALETTE As Short = 104      ' 颜色位数为8的设备中颜色表的项数

Public Const RC_PALETTE As Integer = &H100       '这个位可以设置颜色表的项数

' Windows 3.0: 申请多少个保留项
Public Const NUMRESERVED As Short = 106
''' <summary>
''' PALETTEENTRY peFlags bits 1, 2 and 4.
''' </summary>
Public Const PC_RESERVED As Integer = &H1
Public Const PC_EXPLICIT As Integer = &H2
Public Const PC_NOCOLLAPSE As Integer = &H4      ' In NT SDK gdi.h

Public Const DLG_PRINT As Short = 0
Public Const DLG_PRINTSETUP As Short = 1

''' <summary>
''' ShowWindow command that shows a window at its normal size and position.
''' </summary>
Public Const SW_SHOWNORMAL As Integer = 1

Public Const ZZ_MAX As Short = 10000

'-------------------------- 2003/03/08 Command Added
Public Const DOT_FLASH As Short = 201       'UnUsed
''' <summary>
''' Drawing command codes run without gaps from 201, DOT_FLASH, to 245, SILK_UNLINK.
''' </summary>
Public Const CIRCLE_SET As Short = 202      'ポインターカーソル中心の円配置
Public Const ARC_SET As Short = 203         'ポインターカーソル中心の円弧配置
Public Const MLINE_SET As Short = 204       'クリックで始点ドラッグで終点を決め直線を配置
Public Const RIN_SET As Short = 205         'クリックで中心ドラッグで隅を決め矩形を配置
Public Const PMN_SET As Short = 206         'UnUsed
Public Const PART_LAY As Short = 207        'UnUsed
Public Const CHAR_SET As Short = 208        '選択した漢字や英数字を配置
Public Const SUNPO_SET As Short = 209       '寸法を入力して配置
Public Const RND_SET As Short = 210         'クリックで始点ドラッグで終点を決め円配置
Public Const C_CUT As Short = 211           'UnUsed
Public Const SILK_SET As Short = 212        'なめらかな実線を配置
Public Const CHAR_CHG As Short = 213        '特定の島内の文字を変更する
Public Const HASEN_SET As Short = 214       'ドラッグで波線を作る

Public Const COPY_MOVE As Short = 215       'UnUsed
Public Const RCOPY_SET As Short = 216       'コピー配置
Public Const RRCOPY_SET As Short = 217      'Unused
Public Const ROTATE_PROC As Short = 218     'Unused
Public Const KAITEN_P As Short = 219        'Unused
Public Const ROTATE_MIRROR As Short = 220   'Unused

Public Const FIG_CHANGE As Short = 221      '円弧の一部を移動する
Public Const LINE_CUT As Short = 222        '直線を分断配置
Public Const AREA_EDIT As Short = 223       '切手パターンへの四角形の開口部の配置

Public Const LINE_CONNECT As Short = 224    '回り込み
Public Const CHAR_MIRROR As Short = 225     '文字列反転回り込み
Public Const SILK_CUT As Short = 226        '実線の分断

Public Const DATA_DEL As Short = 227        '単一データ消去

Public Const LINE_EDIT As Short = 228       '直線の端点変更，移動

Public Const UNDO_REDO As Short = 229       'UnUsed

Public Const MAKE_HOLE As Short = 230       '穴径作成
Public Const NAGA_HOLE As Short = 231       'UnUsed

Public Const NPART_MOVE As Short = 232      'パターンの移動

Public Const NPART_MOVE2 As Short = 233     'UnUsed
Public Const PTN_DEL As Short = 234         'パターン消去
Public Const SIGN_CLR As Short = 235        '寸法入力完了コマンド
Public Const SIGN_SET As Short = 236        '寸法入力開始コマンド
Public Const SUNPO_SET2 As Short = 237
Public Const EDIT_COPY As Short = 238       '単一データコピー

Public Const SUNPO_SET3 As Short = 239      'ＭＬ変更後の寸法のみを作る
Public Const UTI_DEL As Short = 240         '片側消去コマンド
Public Const UTI_CNV As Short = 241         '裏表反転実行
Public Const NAI_UPD As Short = 242         '内部処理－汎用コマンド処理ルーチンの実行

Public Const MLINE_EDIT As Short = 243      '多直線の端点変更、移動
Public Const SILK_LINK As Short = 244       '実線連結
Public Const SILK_UNLINK As Short = 245     '実線連結分断

Public Const Tmp_M As Short = 100
''' <summary>
''' S_CONNECT and F_CONNECT are 0 and 1; C_CONNECT below continues at 2.
''' </summary>
Public Const S_CONNECT As Short = 0         'SINGLE
Public Const F_CONNECT As Short = 1         'FULL
''' <summary>
''' RF_CONNECT is F_CONNECT plus 100, the same offset most R-prefixed codes below keep.
''' </summary>
Public Const RF_CONNECT As Short = 101      'FULL(リセット)

''' <summary>
''' BOARD_CNT, BOARD_LIST and BOARD_ROAD take 2, 3 and 4, the same values as C_CONNECT, GET_DL and
''' GET_F_DL, so a value alone does not say which name it came from.
''' </summary>
Public Const BOARD_CNT As Short = 2
Public Const RBOARD_CNT As Short = 102
Public Const BOARD_LIST As Short = 3
Public Const BOARD_ROAD As Short = 4
Public Const RBOARD_ROAD As Short = 104

Public Const C_CONNECT As Short = 2
Public Const RC_CONNECT As Short = 102

''' <summary>
''' The pairs from here to RGET_NET keep the plus-100 pattern; GET_F_NAME, GET_F_DLDT, GET_TFIXD,
''' GET_TFDTD and GET_NETD have no R form.
''' </summary>
Public Const GET_DL As Short = 3
Public Const RGET_DL As Short = 103
Public Const GET_F_DL As Short = 4
Public Const RGET_F_DL As Short = 104
Public Const GET_F_NAME As Short = 5
Public Const GET_F_DLINF As Short = 6
Public Const RGET_F_DLINF As Short = 106
Public Const GET_F_DLDT As Short = 7
Public Const GET_TFIX As Short = 8
Public Const RGET_TFIX As Short = 108
Public Const GET_TFIXD As Short = 9
Public Const GET_TFDT As Short = 10
Public Const RGET_TFDT As Short = 110
Public Const GET_TFDTD As Short = 11
Public Const GET_NET As Short = 12
Public Const RGET_NET As Short = 112
Public Const GET_NETD As Short = 13

''' <summary>
''' STOP_DL has no R-prefixed partner.
''' </summary>
Public Const STOP_DL As Short = 14

Public Const DATA_SAVE As Short = 15
Public Const RDATA_SAVE As Short = 115
Public Const UPDT_ABLE As Short = 16
Public Const RUPDT_ABLE As Short = 116
Public Const UPDT_DTINF As Short = 17
Public Const RUPDT_DTINF As Short = 117
Public Const UPDT_DATA As Short = 18
Public Const RUPDT_DATA As Short = 118
Public Const PUT_NET As Short = 19
Public Const RPUT_NET As Short = 119
''' <summary>
''' Here the order flips: the S-prefixed code is the higher one and its R form is 100 lower, as with
''' SNET_MVINF, SPTN_ and SLAY_ below, while SUPDT_ and SPRTMN_ keep the usual plus 100.
''' </summary>
Public Const SPUT_NET As Short = 120
Public Const RSPUT_NET As Short = 20
Public Const NET_MVINF As Short = 21
Public Const RNET_MVINF As Short = 121
''' <summary>
''' RNET_MOVE, RSNET_MOVE, RPTN_DATA, RSPTN_DATA and RSLAY_DATA have no partner without the R.
''' </summary>
Public Const RNET_MOVE As Short = 122
Public Const SNET_MVINF As Short = 123
Public Const RSNET_MVINF As Short = 23
Public Const RSNET_MOVE As Short = 24
Public Const PTN_DTINF As Short = 25
Public Const RPTN_DTINF As Short = 125
Public Const RPTN_DATA As Short = 126
Public Const SPTN_START As Short = 127
Public Const RSPTN_START As Short = 27
Public Const SPTN_DTINF As Short = 128
Public Const RSPTN_DTINF As Short = 28
Public Const RSPTN_DATA As Short = 29
Public Const SPTN_END As Short = 130
Public Const RSPTN_END As Short = 30
Public Const UPDT_END As Short = 31
Public Const RUPDT_END As Short = 131
Public Const SLAY_START As Short = 132
Public Const RSLAY_START As Short = 32
Public Const SLAY_DTINF As Short = 133
Public Const RSLAY_DTINF As Short = 33
Public Const RSLAY_DATA As Short = 34
Public Const SLAY_END As Short = 135
Public Const RSLAY_END As Short = 35
Public Const SEL_IDX As Short = 36
Public Const RSEL_IDX As Short = 136
Public Const SEL_IDXF As Short = 37
Public Const RSEL_IDXF As Short = 137
Public Const SEL_RST As Short = 38
''' <summary>
''' SEND_MSG pairs with RSEND_MSG, 139; RSEND_OPT, 140, has no unprefixed partner.
''' </summary>
Public Const SEND_MSG As Short = 39
Public Const RSEND_MSG As Short = 139
Public Const RSEND_OPT As Short = 140

Public Const PUT_UPL As Short = 41
Public Const RPUT_UPL As Short = 141
Public Const PUT_F_UPL As Short = 42
Public Const RPUT_F_UPL As Short = 142
Public Const PUT_F_NAME As Short = 43
Public Const RPUT_F_NAME As Short = 143
Public Const PUT_F_UPLINF As Short = 44
Public Const RPUT_F_UPLINF As Short = 144
Public Const PUT_F_UPLDT As Short = 45
Public Const RPUT_F_UPLDT As Short = 145
Public Const SUPDT_START As Short = 46
Public Const RSUPDT_START As Short = 146
Public Const SUPDT_END As Short = 47
Public Const RSUPDT_END As Short = 147

Public Const USER_NAME As Short = 48
Public Const RUSER_NAME As Short = 148
Public Const NAME_GET As Short = 149
Public Const HOST_NAME As Short = 50
Public Const RHOST_NAME As Short = 150
Public Const HNAME_GET As Short = 151
Public Const LDSP_INF As Short = 52
Public Const RLDSP_INF As Short = 152
Public Const LDSP_ATTR As Short = 53
Public Const RLDSP_ATTR As Short = 153

Public Const SUB_INF As Short = 54
Public Const RSUB_INF As Short = 154
Public Const GETSUB_DATA As Short = 55
Public Const RGETSUB_DATA As Short = 155

Public Const ADD_INF As Short = 56
Public Const RADD_INF As Short = 156
Public Const ADD_DATA As Short = 57
Public Const RADD_DATA As Short = 157
Public Const AAREA_INF As Short = 58
Public Const RAAREA_INF As Short = 158
Public Const AAREA_GET As Short = 59
Public Const RAAREA_GET As Short = 159

Public Const AREA_INF As Short = 60
Public Const RAREA_INF As Short = 160
''' <summary>
''' 61 is also P_LINE_CUT below, and REF_INF, REF_CHK, PRTMN_INF and PRTMN_DT share 62 to 65 with
''' ENTRY_CLEAR, LINECUT_SUB, ROUTE_CHG and PTN_DEL2.
''' </summary>
Public Const AREA_SET As Short = 61
Public Const RAREA_SET As Short = 161
Public Const REF_INF As Short = 62
Public Const RREF_INF As Short = 162
Public Const REF_CHK As Short = 63
Public Const RREF_CHK As Short = 163

Public Const PRTMN_INF As Short = 64
Public Const RPRTMN_INF As Short = 164
Public Const PRTMN_DT As Short = 65
Public Const RPRTMN_DT As Short = 165
Public Const PRTDT_INF As Short = 66
Public Const RPRTDT_INF As Short = 166
Public Const PRTDT_DATA As Short = 67
Public Const RPRTDT_DATA As Short = 167

Public Const SPRTMN_INF As Short = 68
Public Const RSPRTMN_INF As Short = 168
Public Const SPRTMN_DT As Short = 69
Public Const RSPRTMN_DT As Short = 169
Public Const SPRTDT_INF As Short = 70
Public Const RSPRTDT_INF As Short = 170
Public Const SPRTDT_DATA As Short = 71
Public Const RSPRTDT_DATA As Short = 171

Public Const PRTMN_SUBINF As Short = 72
Public Const RPRTMN_SUBINF As Short = 172
Public Const PRTMN_SUBGET As Short = 73
Public Const RPRTMN_SUBGET As Short = 173
Public Const PRTDT_SUBINF As Short = 74
Public Const RPRTDT_SUBINF As Short = 174
Public Const PRTDT_SUBGET As Short = 75
Public Const RPRTDT_SUBGET As Short = 175
'----- V2.1L15 Add for Cutting Line
Public Const P_LINE_CUT As Short = 61
'----- V3.0 Add for Entry Table Clear End
Public Const ENTRY_CLEAR As Short = &H3EI

'----- V7.1 Add For 分断の中に分断
Public Const LINECUT_SUB As Short = &H3FI   'LINECUT_SUB  = 63 (syubunSet3 内の分断コマンド)

'----- V7.7-9 Add For 配線順変更 2010/5/27
Public Const ROUTE_CHG As Short = &H40I     'ROUTE_CHG  = 64(In NMAIN.bas and Uparam.bas)

'----- V8.0.0.0 Add for Pattern Delete Command
Public Const PTN_DEL2 As Short = &H41I 'PTN_DEL2  = 65

'----- V3.1.??    Add for Zero Data Test   04/Jan/02
Public Const TRY_TIME As Short = &H64I      ' リトライ回数
Public Const TRY_WAIT As Short = &H1F4I     ' リトライ時のWait時間
Public Const PGS_FN As String = "Progress.txt"
'NMAIN.BAS のTRY_TIME定数と同じ値を定義
'----- V3.1.13 Add for Zero Data Test   

Public Const SubCmd01 As Short = 10
Public Const SubCmd11 As Short = 20
Public Const SubCmd21 As Short = 30

Public Const SubCmd02 As Short = 110
Public Const SubCmd05 As Short = 120
''' <summary>
''' 125 places SubCmd22 between SubCmd05, 120, and SubCmd12, 130, so values, not suffix numbers, set
''' the order.
''' </summary>
Public Const SubCmd22 As Short = 125
Public Const SubCmd12 As Short = 130

Public Const SubCmd13 As Short = 140

Public Const TreeCmd4 As Short = 210
Public Const SubCmd06 As Short = 230
Public Const SubCmd09 As Short = 240
Public Const SubCmd10 As Short = 250

'   Edit_Menu
Public Const SubCmd52 As Short = 310
Public Const SubCmd79 As Short = 320
Public Const TreeCmd1 As Short = 330
Public Const SubCmd53 As Short = 390
Public Const SubCmd70 As Short = 391
'   Edit_Menu
Public Const TreeCmd2 As Short = 410
Public Const SubCmd74 As Short = 420
Public Const TreeCmd5 As Short = 430
Public Const TreeCmd3 As Short = 510
Public Const SubCmd99 As Short = 910

''' <summary>
''' 998 and 999 sit far above the other sub-command values, which stop at 910.
''' </summary>
Public Const SubCmd04 As Short = 998
Public Const SubCmd03 As Short = 999

''' <summary>
''' SubCmd14 to SubCmd18 step by 10 from 10 to 50, then SubCmd20 takes 60.
''' </summary>
Public Const SubCmd14 As Short = 10 ' 10 Jan/20/1998
'   Edit_Menu
Public Const SubCmd15 As Short = 20 ' 20 Jan/20/1998
Public Const SubCmd16 As Short = 30 ' 30 Jan/20/1998
Public Const SubCmd17 As Short = 40 ' 40 Jan/20/1998
Public Const SubCmd18 As Short = 50 ' 50 Jan/20/1998
Public Const SubCmd20 As Short = 60


'   Edit_Menu       merged from another menu
Public Const SubCmd75 As Short = 10
''' <summary>
''' 15 and 22 fall between the tens, so the group runs 10, 15, 20, 22, 30 and onward.
''' </summary>
Public Const SubCmd84 As Short = 15 ' V3.1 Add 追加選択機能のモード設定
Public Const SubCmd76 As Short = 20
Public Const SubCmd83 As Short = 22 ' V3.1 Add 追加選択機能（無制限）
Public Const SubCmd77 As Short = 30
Public Const SubCmd80 As Short = 40
Public Const SubCmd86 As Short = 50
Public Const SubCmd87 As Short = 60
Public Const SubCmd88 As Short = 70
Public Const SubCmd91 As Short = 80
Public Const SubCmd78 As Short = 90 ' Zoom Rate


'   Edit_Menu       merged from another menu
Public Const SubCmd54 As Short = 10 ' 10 Jan/20/1998
Public Const SubCmd51 As Short = 20
''' <summary>
''' 22, 26, 32, 33, 41 and 42 fall between the tens in this group.
''' </summary>
Public Const SubCmd82 As Short = 22 ' V3.1 Add 追加選択機能（制限）
Public Const SubCmd90 As Short = 26 ' V3.1 Add 移動単位     02/07/11
Public Const SubCmd71 As Short = 30
Public Const SubCmd85 As Short = 32
Public Const SubCmd89 As Short = 33
Public Const SubCmd72 As Short = 40
Public Const SubCmd92 As Short = 41
Public Const SubCmd93 As Short = 42
Public Const SubCmd73 As Short = 50

Public Const SubCmd81 As Short = 60
'   Data_Menu
Public Const SubCmd19 As Short = 10 ' 10 Jan/20/1998

''' <summary>
''' SubCmd55 to SubCmd59 step by 10 from 10 to 50.
''' </summary>
Public Const SubCmd55 As Short = 10
Public Const SubCmd56 As Short = 20
Public Const SubCmd57 As Short = 30
Public Const SubCmd58 As Short = 40
Public Const SubCmd59 As Short = 50

'Ver.7.4-28 2013/02/07 寸法の線を見やすく
Public Const XSec As String = "X"
Public Const X2Sec As String = "X2"        'Ver.8.1.2 2017/02/06
Public Const PXSec As String = "PX"        'Ver.8.1.2 2017/02/06

''' <summary>
''' WAIT_OBJECT_0 matches the Win32 wait result 0, returned when the waited object is signalled.
''' </summary>
Public Const WAIT_OBJECT_0 As Integer = (0) 'Ver8.2.1.0 Perf; V6.9.0.0_178; 2019.06.11; [PerfE][PerfA]IoControlを独立スレッドに変更　一覧表取得データのIoControlとconstWaitを除く

''' <summary>
''' Without an As clause the constant takes the String type of its literal.
''' </summary>
Public Const secVL = "Value"  ' V8.3.1.21 2020/11/13 
Public Const MOJI_LENGTH As Integer = 64

End Module
