' Application-wide shared state for the net program, kept as public module fields that any code
' can read or write without synchronisation. The fields cover board cutting tables, design-rule
' check parameters and errors, auto-routing reference lists, input file names, window positions,
' ratsnest tables and many mode flags. BOARD_TYPE is the only member with no storage of its own,
' as it forwards to the license object. Global_Datas_Initialize calls Initialize on the structure
' fields that need it, including every DPP element.
Option Strict Off
Option Explicit On

Module Global_Data_MODULE

    ''' <summary>
    ''' Has no backing field: reads and writes go straight to License.BOARD_TYPE, so a change here
    ''' is seen by all code that uses the license object.
    ''' </summary>
    Public Property BOARD_TYPE() As Short
        Get
            Return DataSetLibrary.FilePackage.FileLyoutModule.License.BOARD_TYPE
        End Get
        Set(ByVal value As Short)
            DataSetLibrary.FilePackage.FileLyoutModule.License.BOARD_TYPE = value
        End Set
    End Property
    Public Version_No As String
    Public Release_Date As String

    Public JNL1 As Common.JNL0

    '基板切断用テーブル
    Public CUT_VR() As Common.Structures_MODULE.CUTV
    ''' <summary>
    ''' A fixed 9 by 23 table (indices 0..8 and 0..22) that is allocated at module load, unlike
    ''' CUT_VR, which stays Nothing until resized.
    ''' </summary>
    Public CUT_MG(8, 22) As Common.Structures_MODULE.CUTR
    Public CUT_MG0 As Common.Structures_MODULE.CUTR
    Public GMANEN_NO As Short

    ''' <summary>
    ''' Two elements, indices 0 and 1; both are initialized by Global_Datas_Initialize.
    ''' </summary>
    Public DPP(1) As Common.DCR_PP '10 DCR3.Cから使用
    Public DPPSP As Common.Structures_MODULE.DCR2_PP

    Public DRCM As Common.Structures_MODULE.DCR_MP '10

    Public DREED() As Common.DRC_ERRDT_MODULE.DRC_ERRDT
    Public ToutCnt As Short '170


    '自動配線用 
    Public C_REF() As Common.Structures_MODULE.REF_WK
    Public C_REF_MAX As Single
    Public B_REF() As Common.Structures_MODULE.REF_NN
    Public B_REF_MAX As Single

    '入力ファイル名
    Public INTR_FIL(50) As String
    Public IN_REF() As String
    Public IN_CNT As Single
    Public IN_DEL_CNT As Single
    Public IN_DEL_CNT2 As Single

    Public RestNumber As Integer

    ''' <summary>
    ''' In VB.NET the As clause applies to every name in the list, so all three fields are Short.
    ''' </summary>
    Public LimitYY, LimitMM, LimitDD As Short
    Public ProductType As Short
    Public CompressType As Short
    Public InnerFlag As Boolean
    Public InnerData As Short
    Public InnerExec As Short
    Public InnerSA As Short
    Public InnerFT As Short
    Public InnerOut As Short
    Public InnerVG As Short
    Public FuncType As Short
    Public FuncCmd As String
    Public FuncName As String
    Public FuncMgr As String
    Public PDFPath As String
    Public PDFFlag As Short
    Public PDFMan As Short
    Public PDFDPath As String
    Public DispAllways As Boolean
    Public PrpWinT As Single
    Public PrpWinL As Single
    Public MniWinT As Single
    Public MniWinL As Single
    Public MniWinW As Single
    Public MniWinH As Single
    Public ColWinT As Single
    Public ColWinL As Single
    Public SyncFlg As Short
    Public RfMvWinT As Single
    Public RfMvWinL As Single
    Public RinR As Single
    Public lpBuffer0 As Common.Structures_MODULE.MEMORYSTATUS
    Public ONE_UNDO_SW As Short


    Public NN() As Common.Structures_MODULE.Net_t
    Public NN_MAX As Short
    Public NN_P As Short

    ''' <summary>
    ''' A three-dimensional array with no bounds; it is Nothing until something resizes it.
    ''' </summary>
    Public ZZ(,,) As Double
    Public HUpFlg As Short

    Public KYUSYU_P_X() As Double
    Public KYUSYU_P_Y() As Double
    Public KYUSYU_P_NO As Single
    Public KYUSYU_P_MAX As Single
    Public vec() As Common.Structures_MODULE.VecTblN
    Public VecCnt As Integer
    Public Datain As Common.Structures_MODULE.DATAQUERY
    Public Dataout As Common.Structures_MODULE.DATAQUERY
    Public pHandle As Integer
    ''' <summary>
    ''' Declared As Object, so with Option Strict Off any member access on these fields is resolved
    ''' at run time.
    ''' </summary>
    Public datum As Object
    Public oPass1 As Object
    Public wPass As Object
    Public oPass2 As Object
    Public dID As Object
    Public wndSub As Common.PanelGraphics
    Public hMenuMain As Integer
    Public hMenuSub1 As Integer
    Public hMenuSub2 As Integer
    Public PTN_SubCmd As Short
    Public PTN_PreCmd As Short
    Public PTN_IntCmd As Short
    Public BH_READ_TYP As Short
    Public NET_PBTN As Short
    Public NET_SBTN As Short
    Public NET_ABTN As Short
    Public NET_RDSP As Short
    Public rats() As Common.RatsNest_MODULE.RatsNest
    Public crats As Integer
    Public vgrats() As Common.Structures_MODULE.VGTbl2
    Public cvgrats As Integer
    Public ncrats() As Common.PinTbl_MODULE.PinTbl
    Public cncrats As Integer
    Public psrats() As Common.PinTbl_MODULE.PinTbl
    Public cpsrats As Integer
    Public Palette_Mode As Boolean
    Public Debug_Mode As Boolean

    '///////////////////////////////////////////////////////////////
    Public CTN_NO(,) As Short '170(BTM=0,TOP=1,IN=2)
    Public CTN_NO_MAX(1) As Short
    Public CTN_MAX As Single '172

    Public IPer As Double
    Public IPH As Double
    Public IPt As Double
    Public IPF As Double
    Public IPMMflg As Short '1888E
    Public IPFACT As Double '18862
    Public IPflg As Double '1888E
    Public SigRPTbl() As Common.RP0_TBL_MODULE.RP0_TBL
    Public cSigRPTbl As Integer
    Public sSigRPTbl As Short
    Public DT_TEPA() As Common.LADAT_MODULE.LADAT '181E2
    Public DThrDis As Short
    Public hcProcess As Integer
    Public fcInv As Short
    Public Rin_Rec(4) As Integer '11/16
    Public FLIFBuf As Common.Structures_MODULE.FLIF

    Public CutNo As Integer

    ''' <summary>
    ''' These fields use the same types as C_REF, C_REF_MAX, B_REF and B_REF_MAX, so whole arrays or
    ''' values can be assigned between the two sets.
    ''' </summary>
    Public S_C_REF() As Common.Structures_MODULE.REF_WK
    Public S_C_REF_MAX As Single
    Public S_B_REF() As Common.Structures_MODULE.REF_NN
    Public S_B_REF_MAX As Single
    Public S_REF_TYPE As Short
    Public S_RefSize As Short
    Public S_COC_TYPE As Short
    Public S_CocSize As Short
    Public S_TP_TYPE As Short
    '//////////////////////////////////////////////////////////////
    Public red_no As Short
    Public D_Check_Frame As Byte

    Public Pmove_flg As Short '18898
    Public Grid_TAB_SW As Short '19252
    Public V_S1_SAVE As Short '19797
    Public GRID_ORG_SW As Short
    Public Nega_Poji() As Byte '20331
    Public List_Flg As Byte '20333
    Public BoardKind As Short
    Public CROSC_Flg As Byte '20844
    Public GAI_MAKE As Byte '20846
    Public GAI_TYPE As Byte '20952
    Public GAI_SIZE(5) As Single
    Public ANApoji As Single
    Public Part_Kan As Byte '20950 '//WS_REF
    Public GBER_IN_SW2 As Byte '18890
    ''' <summary>
    ''' A compile-time Long constant of 100000; it cannot be changed at run time like the fields
    ''' around it.
    ''' </summary>
    Public Const CALCVAL As Long = 100000 '97/C/19

    Public ABS_INC_FLG As Byte
    Public NetDisp As Byte
    Public W_COL As Integer
    ''' <summary>
    ''' 300 elements, indices 0 to 299, of the same TFIndex type as the first dimension of BP_TF_IX.
    ''' </summary>
    Public PreTF_IX(299) As Common.TFIndex

    ''' <summary>
    ''' Must run before the initialized structures are used.
    ''' </summary>
    Public Sub Global_Datas_Initialize()
        JNL1.Initialize()
        DPPSP.Initialize()
        DRCM.Initialize()
        Datain.Initialize()
        Dataout.Initialize()

        ' The bound comes from GetLength(0), so the loop visits both elements 0 and 1 and still
        ' covers them all if DPP's declared size changes.
        For i As Integer = 0 To DPP.GetLength(0) - 1
            DPP(i).Initialize()
        Next
    End Sub
End Module
