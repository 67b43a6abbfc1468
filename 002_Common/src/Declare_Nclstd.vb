' Binds the program to the native Nclstd library. Declare statements expose its exported routines,
' and a region of managed wrappers adapts .NET arrays, staging structures and device contexts to
' those routines. A typical wrapper copies a managed table into a parallel array of the matching
' _Declare structure with Declare_UTILITY.FromManagedData. It then passes element 0 of that array
' by reference to the Private Declare of the same name and copies the results back with
' ToManagedData; output-only wrappers skip the first copy. Drawing wrappers take an HDC from a
' PanelGraphics or Graphics, call the native routine and release the HDC. Option Strict Off lets
' narrowing assignments compile, such as 0 into an IntPtr or an Integer result into a Short.
Option Strict Off
Option Explicit On

Imports System.Drawing
Imports System.Windows.Forms
Imports System.Runtime.InteropServices

''' <summary>
''' Being a Module, every member is shared and reachable unqualified from the rest of the project.
''' Each Declare binds by name to an export of Nclstd. Several Declares reuse one name with
''' different parameter types; all of them bind to that single export and differ only in how the
''' arguments are marshaled. Visual Basic picks between a wrapper and its same-named Declare by
''' whether a whole array or a single element is passed.
''' </summary>
Public Module Declare_Nclstd

''' <summary>
''' Public Declares are called directly by the rest of the program. Most Private ones take a
''' _Declare structure ByRef and are reached through the array wrappers in the region below, which
''' pass element 0 of a staging array so that the native side receives the start of the table.
''' </summary>
Declare Function COM_CORSORT Lib "Nclstd" (ByRef X As Single, ByRef Y As Single) As Integer
Private Declare Sub COM_PRTSORT Lib "Nclstd" (ByRef dt As Prttbl_MODULE.Prttbl_Declare, ByVal ct As Integer)
Private Declare Function COM_NPTSORT Lib "Nclstd" (ByRef dt As Npttbl_MODULE.Npttbl_Declare, ByVal ct As Integer) As Integer
Declare Sub COM_VTXSORT Lib "Nclstd" (ByRef tb As Crspttbl_MODULE.Crspttbl, ByVal ct As Integer)
Private Declare Sub COM_CCKSORT Lib "Nclstd" (ByRef dt As CCHKMAX_MODULE.CCHKPARA_Declare)
''' <summary>
''' srcdt is passed ByVal as a whole array, so it is marshaled as a pointer to its elements. desdt
''' is a single Exttbl_Declare ByRef; the wrapper passes the first slot of a staging array there.
''' </summary>
Private Declare Sub COM_EXTSORT Lib "Nclstd" (ByVal srcdt() As ExttblMODULE.Exttbl, ByRef desdt As ExttblMODULE.Exttbl_Declare, ByVal ct As Integer, ByVal id As Byte)
Private Declare Sub COM_NPRSORT Lib "Nclstd" (ByRef dt As Nprtbl_MODULE.Nprtbl_Declare, ByVal ct As Integer)
Private Declare Sub COM_SCLSORT Lib "Nclstd" (ByRef tbAs As SigClr_MODULE.SigClr_Declare, ByVal ct As Integer)

''' <summary>
''' Each of the three bitmap routines takes a raw device-context handle plus a BitMapArea ByRef, so
''' the native code can read and update the area. The Friend wrappers below obtain the handles from
''' PanelGraphics objects.
''' </summary>
Private Declare Sub COPY_BITMAP Lib "Nclstd" (ByVal fromHdc As IntPtr, ByRef fromArea As BitMapArea, ByVal toHdc As IntPtr, ByRef toArea As BitMapArea)
Private Declare Sub CREATE_BITMAP Lib "Nclstd" (ByVal hdc As IntPtr, ByRef area As BitMapArea)
Private Declare Sub DISP_BITMAP Lib "Nclstd" (ByVal hdc As IntPtr, ByRef area As BitMapArea)

''' <summary>
''' COM_PATGET takes its LADAT ByRef, so the native routine writes straight into the caller's
''' structure; COM_PATREC_END takes no arguments at all.
''' </summary>
Declare Function COM_PATREC_END Lib "Nclstd" () As Integer
Declare Sub COM_PATGET Lib "Nclstd" (ByRef dt As LADAT_MODULE.LADAT)
''' <summary>
''' todt and fmdt go in as whole arrays. dt, SP, EP and dr are ByRef, so the native routine can
''' write results into them; the wrapper below supplies dt as the first element of the caller's
''' array.
''' </summary>
Private Declare Function COM_PATBIND Lib "Nclstd" (ByVal todt() As TFDATA_MODULE.TFDATA, ByVal toct As Integer, ByVal sr As Single, ByVal er As Single, ByVal fmdt() As TFDATA_MODULE.TFDATA, ByVal fmct As Integer, ByRef dt As TFDATA_MODULE.TFDATA, ByRef SP As Single, ByRef EP As Single, ByRef dr As Short) As Integer
''' <summary>
''' This Public Declare takes afdt as a single TFDATA. The same-named wrapper further down accepts
''' an array and forwards afdt(0), and overload resolution chooses between the two.
''' </summary>
Declare Function COM_PATCUT Lib "Nclstd" (ByVal bfdt() As TFDATA_MODULE.TFDATA, ByVal bfct As Integer, ByVal sr As Single, ByVal er As Single, ByRef srpt As Structures_MODULE.Pnt, ByRef erpt As Structures_MODULE.Pnt, ByRef afdt As TFDATA_MODULE.TFDATA) As Integer
Private Declare Function COM_PATCONNECT Lib "Nclstd" (ByVal todt() As TFDATA_MODULE.TFDATA, ByVal toct As Integer, ByVal fmdt() As TFDATA_MODULE.TFDATA, ByVal fmct As Integer, ByRef dt As TFDATA_MODULE.TFDATA) As Integer

''' <summary>
''' COM_PATLMOVEINIT and COM_PATLMOVE both take an LMove by reference, so whatever the native side
''' writes into it is what the caller passes into the next call. cx and cy are ByRef while ox, oy,
''' GX and GY are inputs.
''' </summary>
Declare Function COM_PATLMOVEINIT Lib "Nclstd" (ByVal dt() As TFDATA_MODULE.TFDATA, ByVal sr As Integer, ByVal er As Integer, ByVal cr As Integer, ByRef lm As LMove_MODULE.LMove) As Integer
Declare Function COM_PATLMOVE Lib "Nclstd" (ByRef lm As LMove_MODULE.LMove, ByRef cx As Double, ByRef cy As Double, ByVal ox As Double, ByVal oy As Double, ByVal GX As Single, ByVal GY As Single) As Integer
Declare Sub COM_PATCRGET Lib "Nclstd" (ByRef crs As Crspttbl_MODULE.Crspttbl)
Declare Sub COM_PATCONPNT2 Lib "Nclstd" (ByRef crs As Crspttbl_MODULE.Crspttbl, ByVal CNT As Integer, ByVal BX As Single, ByVal BY As Single)
Declare Sub COM_PATSEQPNT Lib "Nclstd" (ByRef crs As Crspttbl_MODULE.Crspttbl, ByVal ct As Integer, ByVal sx As Single, ByVal sy As Single, ByVal ex As Single, ByVal EY As Single)


''' <summary>
''' Vtable is a ByVal array of Vectbltag marshaled as a pointer to its elements, with n, w and cd
''' passed by value alongside it.
''' </summary>
Declare Function COM_TPRDAT Lib "Nclstd" (ByVal Vtable() As Vectbltag, ByVal n As Integer, ByVal w As Single, ByVal cd As Short) As Integer
Private Declare Sub COM_TPRGET Lib "Nclstd" (ByRef LinArc As LinArc2tag_MODULE.LinArc2tag_Declare)
''' <summary>
''' pn is a ByVal array of Pntbl, while the TFDATA and DCAPT arguments are single structures passed
''' by reference.
''' </summary>
Declare Function COM_TPRPNT Lib "Nclstd" (ByRef wkTFDATA As TFDATA_MODULE.TFDATA, ByRef wkDCAPT As DCAPT_MODULE.DCAPT, ByVal pn As Structures_MODULE.Pntbl()) As Short

''' <summary>
''' ByVal String arguments in a Declare without a charset modifier are marshaled as ANSI
''' null-terminated copies, so the native routine cannot change the caller's string.
''' </summary>
Declare Function COM_VCMPEnCrypt Lib "Nclstd" (ByVal pnm As String) As Integer
Declare Function COM_VCMPDeCrypt Lib "Nclstd" (ByVal pnm As String) As Integer
Declare Function COM_VCMPEnCrypt2 Lib "Nclstd" (ByVal pnm As String, ByVal tp As Integer) As Integer
Declare Function COM_VCMPDeCrypt2 Lib "Nclstd" (ByVal pnm As String, ByVal tp As Integer) As Integer
Declare Function COM_VCMPEnCryptOne Lib "Nclstd" (ByVal pnm As String, ByVal ext As String, ByVal tp As Integer) As Integer
Declare Function COM_VCMPDeCryptOne Lib "Nclstd" (ByVal pnm As String, ByVal ext As String, ByVal tp As Integer) As Integer
Declare Function COM_VCMPGetCrypt Lib "Nclstd" (ByVal pnm As String) As Integer
Declare Function COM_VCMPSetCrypt Lib "Nclstd" (ByVal pnm As String, ByVal tp As Integer) As Integer
''' <summary>
''' The two COM_VCMPEnCryptBuf Declares bind to one export: one views the buffer as TFDATA and the
''' other as Byte. The wrappers below pass element 0 of an array together with SZ and tp.
''' </summary>
Declare Sub COM_VCMPEnCryptBuf Lib "Nclstd" (ByVal SZ As Integer, ByRef buf As TFDATA_MODULE.TFDATA, ByVal tp As Integer)
Declare Sub COM_VCMPEnCryptBuf Lib "Nclstd" (ByVal SZ As Integer, ByRef buf As Byte, ByVal tp As Integer)
''' <summary>
''' The DeCrypt buffer Declares mirror the EnCrypt pair, with the same TFDATA and Byte views of one
''' export.
''' </summary>
Declare Sub COM_VCMPDeCryptBuf Lib "Nclstd" (ByVal SZ As Integer, ByRef buf As TFDATA_MODULE.TFDATA, ByVal tp As Integer)
Declare Sub COM_VCMPDeCryptBuf Lib "Nclstd" (ByVal SZ As Integer, ByRef buf As Byte, ByVal tp As Integer)


''' <summary>
''' These functions return a Double and take all their geometry ByRef. The native routine therefore
''' reads the structures in place and can write into the output VecTblN passed as LN or LN2.
''' </summary>
Declare Function COM_MinPtoL Lib "Nclstd" (ByRef PP As Structures_MODULE.Pnt, ByRef LL As Structures_MODULE.VecTblN, ByRef LN As Structures_MODULE.VecTblN) As Double
Declare Function COM_MinLtoL Lib "Nclstd" (ByRef L1 As Structures_MODULE.VecTblN, ByRef L2 As Structures_MODULE.VecTblN, ByRef LN As Structures_MODULE.VecTblN) As Double
Declare Function COM_MinPtoR Lib "Nclstd" (ByRef pn As Structures_MODULE.Pntbl, ByRef la As Structures_MODULE.CalcType, ByRef LN As Structures_MODULE.VecTblN) As Double
Declare Function COM_MinLtoR Lib "Nclstd" (ByRef LN As Structures_MODULE.VecTblN, ByRef la As Structures_MODULE.CalcType, ByRef LN2 As Structures_MODULE.VecTblN) As Double
Declare Function COM_MinRtoR Lib "Nclstd" (ByRef LA1 As Structures_MODULE.CalcType, ByRef LA2 As Structures_MODULE.CalcType, ByRef LN As Structures_MODULE.VecTblN) As Double
''' <summary>
''' COM_MinCinR differs from its neighbours in taking its centre and radius as plain Doubles by
''' value.
''' </summary>
Declare Function COM_MinCinR Lib "Nclstd" (ByVal X As Double, ByVal Y As Double, ByVal R As Double, ByRef la As Structures_MODULE.CalcType, ByRef LN As Structures_MODULE.VecTblN) As Double

Private Declare Sub COM_EXPGET Lib "Nclstd" (ByRef dt As TFDATA_MODULE.TFDATA)
Private Declare Sub COM_REVERSE Lib "Nclstd" (ByVal odt() As TFDATA_MODULE.TFDATA, ByVal ct As Integer, ByRef ndt As TFDATA_MODULE.TFDATA)
''' <summary>
''' Both TFIndex buffers are passed by reference, and SIZ is a Short passed by value.
''' </summary>
Declare Function COM_COMPBUF Lib "Nclstd" (ByRef bf1 As TFIndex, ByRef bf2 As TFIndex, ByVal SIZ As Short) As Integer

''' <summary>
''' The two Private COM_Offset overloads differ only in the vector table types, VecTbl versus
''' Vectbltag. Each receives its output through a single ByRef staging element supplied by a wrapper
''' below.
''' </summary>
Private Declare Function COM_Offset Lib "Nclstd" (ByVal ivec() As VecTbl_MODULE.VecTbl, ByVal CNT As Integer, ByRef ovec As VecTbl_MODULE.VecTbl_Declare, ByVal wdt As Single, ByVal flg As Integer, ByVal adj As Integer, ByRef sts As Short) As Integer
Private Declare Function COM_Offset Lib "Nclstd" (ByVal ivec() As Vectbltag, ByVal CNT As Integer, ByRef ovec As Declare_Vectbl, ByVal wdt As Single, ByVal flg As Integer, ByVal adj As Integer, ByRef sts As Short) As Integer
''' <summary>
''' The parameter order here is ivec, ovec and then cnt, unlike COM_Offset where CNT comes before
''' ovec; the wrapper keeps that order.
''' </summary>
Private Declare Function COM_Offset2 Lib "Nclstd" (ByVal ivec() As Vectbltag, ByRef ovec As Declare_Vectbl, ByVal cnt As Integer, ByVal op As Byte, ByVal wdt As Single, ByVal flg As Integer, ByVal R As Integer) As Integer
''' <summary>
''' This is a Public Declare, but the Boolean-flag wrapper below calls it with Nothing for both
''' table arrays.
''' </summary>
Declare Function COM_Offset2_TF Lib "Nclstd" (ByVal wkTFDATA As TFDATA_MODULE.TFDATA(), ByVal wkDCAPT As DCAPT_MODULE.DCAPT(), ByVal SP As Single, ByVal EP As Single, ByVal OP As Byte, ByVal wdt As Single, ByVal flg As Integer, ByVal Rst As Integer) As Integer

Declare Function COM_LineOffset Lib "Nclstd" (ByVal ib() As Integer, ByVal ob() As Integer, ByVal wd As Double, ByVal fg As Integer) As Integer
Declare Function COM_GetFolder Lib "Nclstd" (ByVal rfld() As Byte, ByVal ifld() As Byte, ByRef ofld As Byte, ByVal wnd As Integer, ByVal cap() As Byte, ByVal flg As Integer) As Integer
''' <summary>
''' Four overloads of COM_CHKCRS bind to the one export. vc is either a ByVal VecTbl array or the
''' first element, by reference, of a VecTbl, Declare_Vectbl or Vectbltag table. XC and YC are ByRef
''' outputs.
''' </summary>
Declare Function COM_CHKCRS Lib "Nclstd" (ByVal x1 As Double, ByVal y1 As Double, ByVal x2 As Double, ByVal y2 As Double, ByVal vc() As VecTbl_MODULE.VecTbl, ByVal ct As Integer, ByRef XC As Double, ByRef YC As Double) As Integer
Declare Function COM_CHKCRS Lib "Nclstd" (ByVal x1 As Double, ByVal y1 As Double, ByVal x2 As Double, ByVal y2 As Double, ByRef vc As VecTbl_MODULE.VecTbl, ByVal ct As Integer, ByRef XC As Double, ByRef YC As Double) As Integer
Declare Function COM_CHKCRS Lib "Nclstd" (ByVal x1 As Double, ByVal y1 As Double, ByVal x2 As Double, ByVal y2 As Double, ByRef vc As Declare_Vectbl, ByVal ct As Integer, ByRef XC As Double, ByRef YC As Double) As Integer
Declare Function COM_CHKCRS Lib "Nclstd" (ByVal x1 As Double, ByVal y1 As Double, ByVal x2 As Double, ByVal y2 As Double, ByRef vc As Vectbltag, ByVal ct As Integer, ByRef XC As Double, ByRef YC As Double) As Integer
Declare Function COM_CHKDIR Lib "Nclstd" (ByVal x1 As Double, ByVal y1 As Double, ByVal x2 As Double, ByVal y2 As Double, ByVal X3 As Double, ByVal Y3 As Double, ByVal X4 As Double, ByVal Y4 As Double) As Integer

''' <summary>
''' The VecTblN is passed by reference, so the native routine can rewrite the line in place using
''' Len1 and Len2.
''' </summary>
Declare Function COM_LINECV Lib "Nclstd" (ByRef LN As Structures_MODULE.VecTblN, ByVal Len1 As Double, ByVal Len2 As Double) As Short
''' <summary>
''' COM_CheckImply takes a single AreaImply_Declare ByRef and COM_CheckImply3 takes two Integer
''' references. Their wrappers pass the first element of a staging or Integer array.
''' </summary>
Private Declare Function COM_CheckImply Lib "Nclstd" (ByVal ct As Integer, ByRef ai As AreaImply_MODULE.AreaImply_Declare) As Integer
Private Declare Function COM_CheckImply3 Lib "Nclstd" (ByRef tbl As Integer, ByRef tb2 As Integer) As Integer

Private Declare Sub COM_GetPolygon Lib "Nclstd" (ByRef dt As TFDATA_MODULE.TFDATA)

Private Declare Sub COM_DATGET Lib "Nclstd" (ByRef TF_DT As TFDATA_MODULE.TFDATA)

Declare Function COM_GETMIR Lib "Nclstd" (ByVal x1 As Double, ByVal y1 As Double, ByVal x2 As Double, ByVal y2 As Double, ByVal x3 As Double, ByVal y3 As Double, ByRef x4 As Double, ByRef y4 As Double) As Integer

''' <summary>
''' DRCSRF_GET receives a Single by reference; the native routine sees that address as the start of
''' its table.
''' </summary>
Declare Sub DRCSRF_GET Lib "Nclstd" (ByRef WkTbl As Single)
Declare Function DRCSET_PSG Lib "Nclstd" (ByVal psg As Short, ByRef pntb As PinTbl_MODULE.PinTbl, ByVal cpntb As Integer, ByRef rctb As RecTbl, ByVal crctb As Integer, ByRef cntb As Structures_MODULE.ConTbl, ByVal ccntb As Integer, ByRef citb As Structures_MODULE.RecTbl2, ByVal ccitb As Integer) As Integer
''' <summary>
''' DRCGET_PSGCNT returns four counts through ByRef Integers. These line up in name with the cpntb,
''' crctb, ccntb and ccitb count arguments of DRCSET_PSG.
''' </summary>
Declare Sub DRCGET_PSGCNT Lib "Nclstd" (ByRef cpntb As Integer, ByRef crctb As Integer, ByRef ccntb As Integer, ByRef ccitb As Integer)
Declare Sub DRCGET_PSG Lib "Nclstd" (ByRef psg As Short, ByRef pntb As PinTbl_MODULE.PinTbl, ByRef rctb As RecTbl, ByRef cntb As Structures_MODULE.ConTbl, ByRef citb As Structures_MODULE.RecTbl2)
Declare Sub DRCCLS_PSGGET Lib "Nclstd" (ByRef rp As RecTbl)
Declare Sub DRCPCK_PSGGET Lib "Nclstd" (ByRef rpp As RecTbl, ByRef rpe As RecTbl)
''' <summary>
''' The three DRCMOD routines share one shape: an Integer f plus two Singles o and n, all passed by
''' value.
''' </summary>
Declare Sub DRCMOD_PSGRCTB Lib "Nclstd" (ByVal f As Integer, ByVal o As Single, ByVal n As Single)
Declare Sub DRCMOD_PSGCNTB Lib "Nclstd" (ByVal f As Integer, ByVal o As Single, ByVal n As Single)
Declare Sub DRCMOD_PSGCITB Lib "Nclstd" (ByVal f As Integer, ByVal o As Single, ByVal n As Single)
''' <summary>
''' bt, tt and rt are RecTbl references, so they can be first elements of arrays; cb and ct are
''' counts passed by value.
''' </summary>
Declare Function DRCCMP_PSGRCTB Lib "Nclstd" (ByVal cb As Integer, ByRef bt As RecTbl, ByVal ct As Integer, ByRef tt As RecTbl, ByRef rt As RecTbl) As Integer
Declare Sub DRCPCK_GETFLT Lib "Nclstd" (ByRef cn As Structures_MODULE.ConTbl)

''' <summary>
''' COM_VERGet takes fnm ByRef, unlike the other String parameters in this module. COM_MACGet and
''' the registration pair take a Byte by reference, so the native side can write a byte run starting
''' there.
''' </summary>
Declare Function COM_VERGet Lib "Nclstd" (ByRef fnm As String, ByVal ver As Short) As Integer
Declare Function COM_MACGet Lib "Nclstd" (ByRef madr As Byte) As Integer
Declare Sub COM_SETREG_C Lib "Nclstd" (ByVal ct As Integer, ByRef num As Byte)
Declare Function COM_CHKREG_C Lib "Nclstd" (ByVal ct As Integer, ByRef num As Byte) As Integer

''' <summary>
''' DATACV routines take file or folder names as ANSI strings. ConvertFmt below calls DATACV_CHKVER
''' and DATACV_VER in that order.
''' </summary>
Declare Function DATACV_VER Lib "Nclstd" (ByVal fnm As String) As Integer
Declare Function DATACV_SETVER Lib "Nclstd" (ByVal fnm As String) As Integer
Declare Function DATACV_CHKVER Lib "Nclstd" (ByVal fnm As String, ByVal flg As Integer) As Integer
Declare Sub DATACV_ADJCHR Lib "Nclstd" (ByRef dt As TFDATA_MODULE.TFDATA, ByVal Wd As Single, ByVal md As Byte)
Declare Function DATACV_BRDVER Lib "Nclstd" (ByVal fnm As String) As Integer
Declare Function DATACV_VERDOWN Lib "Nclstd" (ByVal fnm As String) As Integer
Declare Function DATACV_CMPADM Lib "Nclstd" (ByVal dir1 As String, ByVal dir2 As String) As Integer

''' <summary>
''' The line-oriented DRC, AutoRoot and display routines take the endpoints as Doubles plus a Short
''' code DCD, with LNO identifying the line as a Short.
''' </summary>
Declare Function DRCCHK_LINE Lib "Nclstd" (ByVal LNO As Short, ByVal SX As Double, ByVal SY As Double, ByVal ex As Double, ByVal EY As Double, ByVal DCD As Short) As Integer
Declare Function DRCCHK_DELSTK Lib "Nclstd" (ByVal SP As Integer, ByVal EP As Integer, ByVal OCt As Integer, ByRef OLay As Integer, ByVal X As Double, ByVal Y As Double, ByVal DCD As Short) As Integer
''' <summary>
''' DRCCHK_FREE and DRCCHK_FREEP are Private; the two same-named DRCCHK_FREE wrappers below choose
''' between them by whether a DRC_ERRPR table is supplied.
''' </summary>
Private Declare Sub DRCCHK_FREE Lib "Nclstd" (ByRef DREED As DRC_ERRDT_MODULE.DRC_ERRDT)
Private Declare Function DRCCHK_FREEP Lib "Nclstd" (ByRef DREED As DRC_ERRDT_MODULE.DRC_ERRDT, ByRef DREPD As DRC_ERRDT_MODULE.DRC_ERRPR_Declare) As Integer
''' <summary>
''' gap and DCD are three-dimensional arrays passed ByVal. .NET lays rectangular arrays out
''' contiguously in row-major order, so the native side receives one flat block per array.
''' </summary>
Declare Sub DRCCHK_SGMAP Lib "Nclstd" (ByRef DRCM As Structures_MODULE.DCR_MP, ByVal gap(,,) As Single, ByVal DCD(,,) As Short)

Declare Sub DRCPCK_MOVPAT Lib "Nclstd" (ByRef dt As PatDptbl_MODULE.PatDptbl, ByVal ct As Integer, ByRef BPT As Double, ByRef mpt As Double)
''' <summary>
''' DRCPCK_PIN takes the full set of working tables as ByVal arrays and returns its position, id,
''' layer, code, number and record through ByRef arguments.
''' </summary>
Private Declare Function DRCPCK_PIN Lib "Nclstd" (ByVal Play As Short, ByVal wkTFIndex As TFIndex(), ByVal wkTFDATA As TFDATA_MODULE.TFDATA(), ByVal wkBFIndex As BFIndex_MODULE.BFIndex(), ByVal wkBTFDATA As TFDATA_MODULE.TFDATA(), ByVal wkDCAPT As DCAPT_MODULE.DCAPT(), ByVal wkS_TBL As S_TBL_MODULE.S_TBL(), ByVal wkP_TBL As P_TBL_MODULE.P_TBL(), ByRef X As Double, ByRef Y As Double, ByRef id As Integer, ByRef ly As Short, ByRef CD As Short, ByRef NO As Single, ByRef rc As RecTbl) As Integer
Declare Sub DRCPCK_GETPIN Lib "Nclstd" (ByRef con As Structures_MODULE.ConTbl, ByRef rec As RecTbl)
Declare Sub DRCPCK_GETPIN2 Lib "Nclstd" (ByRef con As Structures_MODULE.ConTbl)
Private Declare Sub DRCPCK_GETEXT Lib "Nclstd" (ByRef extdt As ExttblMODULE.Exttbl_Declare)
Private Declare Sub DRCPCK_GETSLC Lib "Nclstd" (ByRef rec As RecTbl, ByRef slc As SliceFmTo_MODULE.SliceFmTo_Declare)
Private Declare Sub DRCPCK_GETPAT Lib "Nclstd" (ByRef dt As PatDptbl_MODULE.PatDptbl)
''' <summary>
''' The Private overload takes an RP0_TBL_Declare and the Public one a RecTbl; both bind to the same
''' export, and the wrapper below uses the Private one.
''' </summary>
Private Declare Function DRCPCK_GET Lib "Nclstd" (ByRef rec As RP0_TBL_MODULE.RP0_TBL_Declare) As Integer
Declare Function DRCPCK_GET Lib "Nclstd" (ByRef rec As RecTbl) As Integer

Declare Function DRCPCK_SIGPOS Lib "Nclstd" (ByVal pno As Integer, ByVal x As Double, ByVal y As Double) As Integer
Declare Sub DRCPCK_GETDEL Lib "Nclstd" (ByRef rec As RP0_TBL_MODULE.RP0_TBL_Declare)
Declare Sub DRCMAP_NEGA Lib "Nclstd" (ByVal nega As Integer)
Declare Sub DRCMAP_SET Lib "Nclstd" (ByRef dt As Integer, ByVal msk As Integer)
Declare Function DRCPSH_LINE Lib "Nclstd" (ByVal LNO As Short, ByVal SX As Double, ByVal SY As Double, ByVal ex As Double, ByVal EY As Double, ByVal DCD As Short, ByVal ox As Double, ByVal oy As Double, ByVal GX As Single, ByVal GY As Single, ByRef mct As Integer) As Integer
Declare Sub DRCPSH_EGET Lib "Nclstd" (ByRef rc As RecTbl)
Private Declare Sub DRCPSH_GET Lib "Nclstd" (ByRef psh As Structures_MODULE.PshTbl, ByRef dt As TFDATA_MODULE.TFDATA)

''' <summary>
''' The search routine returns its segment through an RP0_TBL_Declare ByRef, and DRCSAR_GET reads
''' Doubles into the caller's buffer at the given index.
''' </summary>
Declare Function DRCSAR_LINE Lib "Nclstd" (ByVal LNO As Short, ByVal SX As Double, ByVal SY As Double, ByVal ex As Double, ByVal EY As Double, ByVal DCD As Short, ByRef sg As RP0_TBL_MODULE.RP0_TBL_Declare) As Integer
Declare Sub DRCSAR_GET Lib "Nclstd" (ByRef dttb As Double, ByVal index As Integer)

Declare Function AutoRoot_PickLine Lib "Nclstd" (ByVal LNO As Short, ByVal SX As Double, ByVal SY As Double, ByVal ex As Double, ByVal EY As Double, ByVal DCD As Short) As Integer
Declare Function AutoRoot_ReturnLine Lib "Nclstd" (ByVal LNO As Short, ByVal cd As Short, ByRef sg As RP0_TBL_MODULE.RP0_TBL_Declare) As Integer
Declare Sub AutoRoot_ReturnRptbl Lib "Nclstd" (ByVal Index As Integer, ByRef sg As RP0_TBL_MODULE.RP0_TBL_Declare)
Declare Sub AutoRoot_GetTable Lib "Nclstd" (ByRef dttb As Double, ByVal index As Integer)

''' <summary>
''' The AutoRoot_TS routines are declared as a set taking counts, indexes and Double buffers by
''' reference; AutoRoot_TSExecute returns an Integer for its tm argument.
''' </summary>
Declare Sub AutoRoot_TSInitialize Lib "Nclstd" (ByVal Count As Integer)
Declare Sub AutoRoot_TSDispose Lib "Nclstd" ()
Declare Sub AutoRoot_TSAddInit Lib "Nclstd" (ByVal Index As Integer, ByVal count As Integer)
Declare Sub AutoRoot_TSAdd Lib "Nclstd" (ByRef dttb As Double, ByVal Index As Integer)
Declare Function AutoRoot_TSExecute Lib "Nclstd" (ByVal tm As Integer) As Integer
Declare Sub AutoRoot_TSGetTable Lib "Nclstd" (ByRef dttb As Double, ByVal index1 As Integer, ByVal index2 As Integer)
''' <summary>
''' dt is a TFDATA passed ByVal, so the native routine receives a copy of the structure rather than
''' a reference to the caller's data.
''' </summary>
Declare Function AutoRoot_SearchLand Lib "Nclstd" (ByVal x As Double, ByVal y As Double, ByVal dt As TFDATA_MODULE.TFDATA) As Integer
Declare Function AutoRoot_PickLineINP Lib "Nclstd" (ByVal LNO As Short, ByVal SX As Double, ByVal SY As Double, ByVal ex As Double, ByVal EY As Double, ByVal DCD As Short) As Integer
Declare Sub AutoRoot_ReturnRptblINP Lib "Nclstd" (ByVal Index As Integer, ByRef sg As RP0_TBL_MODULE.RP0_TBL_Declare)
Declare Sub AutoRoot_SetClr Lib "Nclstd" (ByVal Clr As Double)


''' <summary>
''' DRCSPC_EQU takes both points ByRef and writes ht and equ by reference; LN is a Single passed by
''' value.
''' </summary>
Declare Function DRCSPC_EQU Lib "Nclstd" (ByRef p1 As Structures_MODULE.Pnt, ByRef P2 As Structures_MODULE.Pnt, ByVal LN As Single, ByRef ht As Single, ByRef equ As Structures_MODULE.EquTbl) As Integer
Declare Function DRCSPC_BMP Lib "Nclstd" (ByVal ox As Integer, ByVal oy As Integer, ByRef dt As Integer) As Integer
Declare Sub DRCSPC_GETB Lib "Nclstd" (ByRef dt As Integer)
Declare Sub DRCSPC_GETC Lib "Nclstd" (ByRef crs As Structures_MODULE.Pntbl)
Private Declare Sub DRCSPC_GET Lib "Nclstd" (ByRef dt As TFDATA_MODULE.TFDATA)
Private Declare Sub DRCSPC_GET2 Lib "Nclstd" (ByRef dt As TFDATA_MODULE.TFDATA, ByRef EDT As TFDATA_MODULE.TFDATA)
Private Declare Sub DRCSPC_GET3 Lib "Nclstd" (ByRef dt As TFDATA_MODULE.TFDATA, ByRef pdt As RecTbl)
Private Declare Sub DRCSPC_GET4 Lib "Nclstd" (ByRef dt As TFDATA_MODULE.TFDATA, ByRef EDT As TFDATA_MODULE.TFDATA, ByRef DT1 As TRecTbl, ByRef DT2 As TRecTbl)

''' <summary>
''' The two DRCSPC_DCK overloads differ in rc: a single RecTbl by reference or a ByVal RecTbl array.
''' </summary>
Declare Function DRCSPC_DCK Lib "Nclstd" (ByVal TF_DT As TFDATA_MODULE.TFDATA(), ByVal ct As Integer, ByRef rc As RecTbl) As Short
Declare Function DRCSPC_DCK Lib "Nclstd" (ByVal TF_DT As TFDATA_MODULE.TFDATA(), ByVal ct As Integer, ByVal rc As RecTbl()) As Short
Declare Function DRCSPC_DUP Lib "Nclstd" (ByRef pt As Structures_MODULE.Pnt, ByVal ct As Integer, ByVal x1 As Single, ByVal y1 As Single, ByVal x2 As Single, ByVal y2 As Single) As Integer
Private Declare Function DRCSPC_ADJ3 Lib "Nclstd" (ByVal ct As Integer, ByRef dt As TFDATA_MODULE.TFDATA) As Integer

''' <summary>
''' The DRCDSP routines take a raw HDC as IntPtr; callers must obtain and release it themselves, as
''' the drawing wrappers below do for other routines.
''' </summary>
Declare Function DRCDSP_LINE Lib "Nclstd" (ByVal hdc As IntPtr, ByRef wkDspAll As Structures_MODULE.DspDrc, ByVal LNO As Short, ByVal SX As Double, ByVal SY As Double, ByVal ex As Double, ByVal EY As Double, ByVal DCD As Short) As Integer
Declare Function DRCDSP_LINES Lib "Nclstd" (ByVal hdc As IntPtr, ByRef wkDspAll As Structures_MODULE.DspDrc, ByVal LNO As Short, ByRef vec As Structures_MODULE.VecTblN, ByVal CNT As Integer, ByVal DCD As Short) As Integer
Declare Function DRCDSP_ALL Lib "Nclstd" (ByVal hdc As IntPtr, ByRef wkDspAll As Structures_MODULE.DspDrc2) As Integer

''' <summary>
''' DXF_init takes the file name, extents, a layer number by reference, a PC_TBL by reference and a
''' layer name. The other DXF routines take no file argument.
''' </summary>
Declare Function DXF_init Lib "Nclstd" (ByVal fname As String, ByVal minx As Double, ByVal miny As Double, ByVal maxx As Double, ByVal maxy As Double, ByRef LayerNo As Short, ByRef Pcnv As PC_TBL, ByVal LayerName As String) As Integer
Declare Function DXF_line Lib "Nclstd" (ByVal sx As Double, ByVal sy As Double, ByVal ex As Double, ByVal EY As Double) As Integer
Declare Sub DXF_size Lib "Nclstd" (ByVal width As Single, ByVal height As Single)
Declare Function DXF_text Lib "Nclstd" (ByVal Text As String, ByVal X As Double, ByVal Y As Double) As Integer
Declare Function DXF_out Lib "Nclstd" () As Integer
Declare Function DXF_layer Lib "Nclstd" (ByVal lno As Short) As Integer
Declare Function DXF_LayerNameSet Lib "Nclstd" (ByVal NAME As String) As Integer

Declare Sub NETSET_TRM Lib "Nclstd" ()
''' <summary>
''' EXT and wkNETS are ByVal arrays marshaled as pointers to their elements, with ct giving a count
''' beside them.
''' </summary>
Declare Function NETSET_PTR Lib "Nclstd" (ByVal EXT() As ExttblMODULE.Exttbl, ByVal ct As Integer, ByVal wkNETS() As NETPARA_MODULE.NETPARA) As Integer

Declare Function NETSET_NPR Lib "Nclstd" (ByRef dt As ExttblMODULE.Exttbl_Declare, ByVal ct As Integer, ByVal NP() As Nprtbl_MODULE.Nprtbl, ByVal cp As Integer) As Integer
Private Declare Sub NETGET_NPR Lib "Nclstd" (ByRef dt As Nprtbl_MODULE.Nprtbl_Declare)
Private Declare Sub NETGET_PRT Lib "Nclstd" (ByRef pt As Prttbl_MODULE.Prttbl_Declare)

''' <summary>
''' NETSRT_PAI is Private and reached through the staging wrapper below. NETSRT_NET takes NETPARA
''' directly, and its wrapper passes net(0) without staging.
''' </summary>
Private Declare Sub NETSRT_PAI Lib "Nclstd" (ByRef PAI As NETPAIR_MODULE.NETPAIR_Declare, ByVal ct As Integer, ByVal tp As Short)
Private Declare Sub NETSRT_NET Lib "Nclstd" (ByRef net As NETPARA_MODULE.NETPARA, ByVal ct As Integer, ByVal tp As Short)
''' <summary>
''' NETMOV_PART takes every working table as a ByVal array and passes nothing ByRef.
''' </summary>
Private Declare Function NETMOV_PART Lib "Nclstd" (ByVal rctb() As RecTbl, ByVal CNT As Integer, ByVal wkNETS() As NETPARA_MODULE.NETPARA, ByVal wkTFIndex() As TFIndex, ByVal wkTFDATA() As TFDATA_MODULE.TFDATA, ByVal wkBFIndex() As BFIndex_MODULE.BFIndex, ByVal wkBTFDATA() As TFDATA_MODULE.TFDATA, ByVal wkDCAPT() As DCAPT_MODULE.DCAPT, ByVal wkS_TBL() As S_TBL_MODULE.S_TBL, ByVal wkP_TBL() As P_TBL_MODULE.P_TBL) As Integer
Private Declare Function NETPCK_GET Lib "Nclstd" (ByRef sr As Integer, ByRef er As Integer, ByRef MR As Integer, ByRef wkPIN As PinTbl_MODULE.PinTbl_Declare) As Integer

Declare Function NETCHK_PIN Lib "Nclstd" (ByRef rc As RecTbl, ByVal at() As ExttblMODULE.Exttbl, ByVal ac As Integer, ByVal BT() As ExttblMODULE.Exttbl, ByVal bc As Integer) As Integer
Private Declare Function NETCPY_NET Lib "Nclstd" (ByVal dt() As ExttblMODULE.Exttbl, ByVal ct As Integer, ByRef NETS As NETPARA_MODULE.NETPARA, ByVal ONETS() As NETPARA_MODULE.NETPARA, ByVal tp As Integer) As Integer

Private Declare Function NETCPY_NE2 Lib "Nclstd" (ByVal dt() As ExttblMODULE.Exttbl, ByVal ct As Integer, ByRef NETS As NETPARA_MODULE.NETPARA) As Integer
Private Declare Function NETCPY_NE3 Lib "Nclstd" (ByVal dt() As ExttblMODULE.Exttbl, ByVal ct As Integer, ByRef NETS As NETPARA2_MODULE.NETPARA2_Declare, ByVal ONETS() As NETPARA_MODULE.NETPARA) As Integer

Private Declare Function NETCPY_EQU Lib "Nclstd" (ByVal SRC() As ExttblMODULE.Exttbl, ByVal ct As Integer, ByRef des As ExttblMODULE.Exttbl_Declare) As Integer
Private Declare Function NETCPY_EXT Lib "Nclstd" (ByVal wkNETS() As NETPARA_MODULE.NETPARA, ByRef extdt As ExttblMODULE.Exttbl_Declare, ByVal tp As Integer) As Integer
Private Declare Sub NETGET_NC Lib "Nclstd" (ByRef pin As PinTbl_MODULE.PinTbl_Declare)
Private Declare Sub NETGET_PSWP Lib "Nclstd" (ByRef pin As PinTbl_MODULE.PinTbl_Declare)
''' <summary>
''' SIG, ref and pin come back as Shorts by reference; NETCHR_MAX2 does the same for Npttbl input
''' with pnm and pin.
''' </summary>
Declare Sub NETCHR_MAX Lib "Nclstd" (ByVal dt() As ExttblMODULE.Exttbl, ByVal ct As Integer, ByRef SIG As Short, ByRef ref As Short, ByRef pin As Short)
Declare Sub NETCHR_MAX2 Lib "Nclstd" (ByVal dt() As Npttbl_MODULE.Npttbl, ByVal ct As Integer, ByRef pnm As Short, ByRef pin As Short)
Declare Function NETCHR_WLD Lib "Nclstd" (ByVal chr_Renamed As String, ByVal frm As String) As Integer
Private Declare Function NETVG_GET Lib "Nclstd" (ByVal wkNETS() As NETPARA_MODULE.NETPARA, ByRef rbuf As Structures_MODULE.VGTbl) As Integer

Private Declare Function NETCMP_EXT Lib "Nclstd" (ByRef DT1 As ExttblMODULE.Exttbl_Declare, ByVal ct1 As Integer, ByRef DT2 As ExttblMODULE.Exttbl_Declare, ByVal ct2 As Integer, ByRef pdt1 As Structures_MODULE.PExttbl, ByRef pct1 As Integer, ByRef pdt2 As Structures_MODULE.PExttbl, ByRef pct2 As Integer) As Integer
Private Declare Sub NETGET_IST Lib "Nclstd" (ByRef wkBFIndex As BFIndex_MODULE.BFIndex, ByRef wkBTFDATA As TFDATA_MODULE.TFDATA)
Private Declare Sub NETGET_PART Lib "Nclstd" (ByRef pntb As PinTbl_MODULE.PinTbl_Declare)

''' <summary>
''' wkNETS is declared ByRef as a whole array here, unlike the ByVal arrays used by the other NET
''' routines.
''' </summary>
Declare Function GetNetTable Lib "Nclstd" (ByVal index As Integer, ByRef wkNETS() As NETPARA_MODULE.NETPARA) As Integer
''' <summary>
''' The PICK_REC functions take the TFDATA array ByVal with sr, er and a cursor position, and return
''' a Single. The first two also return mrc, id, AX and AY by reference.
''' </summary>
Declare Function PICK_REC Lib "Nclstd" (ByVal rec() As TFDATA_MODULE.TFDATA, ByVal sr As Single, ByVal er As Single, ByVal CX As Single, ByVal CY As Single, ByRef mrc As Single, ByRef id As Integer, ByRef AX As Double, ByRef AY As Double) As Single
Declare Function PICK_REC2 Lib "Nclstd" (ByVal rec() As TFDATA_MODULE.TFDATA, ByVal sr As Single, ByVal er As Single, ByVal cx As Single, ByVal cy As Single, ByRef mrc As Single, ByRef id As Integer, ByRef ax As Double, ByRef ay As Double) As Single
Declare Function PICK_REC3 Lib "Nclstd" (ByVal rec() As TFDATA_MODULE.TFDATA, ByVal sr As Single, ByVal er As Single, ByVal cx As Single, ByVal cy As Single) As Single

Private Declare Sub PICK_BGet Lib "Nclstd" (ByVal tp As Integer, ByVal id As Integer, ByRef TD As TBranchPTN_MODULE.TBranchPTN_Declare, ByRef dt As TFDATA_MODULE.TFDATA)
''' <summary>
''' Two Private PICK_DSP overloads take either a DEB1 array or a DspDrc2 by reference; the wrappers
''' below supply the HDC.
''' </summary>
Private Declare Function PICK_DSP Lib "Nclstd" (ByVal hdc As IntPtr, ByVal DEB() As Structures_MODULE.DEB1, ByVal F As Integer) As Integer
Private Declare Function PICK_DSP Lib "Nclstd" (ByVal hdc As IntPtr, ByRef wkDspAll As Structures_MODULE.DspDrc2, ByVal F As Integer) As Integer

''' <summary>
''' Two PICK_GET Declares differ by table type: the Private one takes RP0_TBL_Declare and the Public
''' one RecTbl. PICK_GET2 likewise pairs a Public RecTbl form with a Private RP0_TBL_Declare form.
''' </summary>
Private Declare Sub PICK_GET Lib "Nclstd" (ByRef RP_TBL As RP0_TBL_MODULE.RP0_TBL_Declare, ByRef R As Single, ByRef TYP As Integer)
Declare Sub PICK_GET Lib "Nclstd" (ByRef RP_TBL As RecTbl, ByRef R As Single, ByRef TYP As Integer)
Declare Sub PICK_GET2 Lib "Nclstd" (ByRef rec As RecTbl, ByRef mrc As Single, ByRef id As Integer)
Private Declare Sub PICK_GET2 Lib "Nclstd" (ByRef RP_TBL As RP0_TBL_MODULE.RP0_TBL_Declare, ByRef R As Single, ByRef TYP As Integer)

''' <summary>
''' Integer-coordinate PSC routines take their tables as a single Integer by reference; the wrappers
''' below pass the first element of a one- or two-dimensional Integer array.
''' </summary>
Private Declare Function PSCdirct Lib "Nclstd" (ByRef INtbl As Integer) As Integer
Private Declare Function PSCfigin Lib "Nclstd" (ByVal X As Integer, ByVal Y As Integer, ByRef tbl As Integer) As Integer
Private Declare Function PSCplygof Lib "Nclstd" (ByVal OF_Renamed As Integer, ByRef tbl1 As Integer, ByRef tbl2 As Integer) As Integer
''' <summary>
''' These PSC routines come in Double-coordinate forms such as PSCcrslli and Integer-coordinate
''' forms such as PSCcrsll, and return intersection points and angles through ByRef arguments.
''' </summary>
Declare Function PSCdstpl Lib "Nclstd" (ByVal x0 As Double, ByVal y0 As Double, ByVal x1 As Double, ByVal y1 As Double, ByVal x2 As Double, ByVal y2 As Double, ByRef dst As Double, ByRef t As Double, ByRef xd As Double, ByRef yd As Double) As Integer
Declare Function PSCcrsll Lib "Nclstd" (ByVal SX1 As Integer, ByVal SY1 As Integer, ByVal SX2 As Integer, ByVal SY2 As Integer, ByVal TP1 As Integer, ByVal EX1 As Integer, ByVal EY1 As Integer, ByVal EX2 As Integer, ByVal EY2 As Integer, ByVal TP2 As Integer, ByRef X As Integer, ByRef Y As Integer) As Integer
Declare Function PSCcrslli Lib "Nclstd" (ByVal xs1 As Double, ByVal Ys1 As Double, ByVal xe1 As Double, ByVal ye1 As Double, ByVal xs2 As Double, ByVal ys2 As Double, ByVal xe2 As Double, ByVal ye2 As Double, ByRef CX As Double, ByRef CY As Double) As Integer
Declare Function PSCcrscl Lib "Nclstd" (ByVal XC As Double, ByVal YC As Double, ByVal R As Double, ByVal x1 As Double, ByVal y1 As Double, ByVal x2 As Double, ByVal y2 As Double, ByVal lmode As Short, ByRef CX1 As Double, ByRef CY1 As Double, ByRef CX2 As Double, ByRef CY2 As Double, ByRef ang1 As Double, ByRef ang2 As Double) As Integer
Declare Function PSCangle Lib "Nclstd" (ByVal Xs As Double, ByVal Ys As Double, ByVal xe As Double, ByVal ye As Double) As Double
Declare Function PSCcrsal Lib "Nclstd" (ByVal XA As Integer, ByVal ya As Integer, ByVal R As Integer, ByVal cd As Integer, ByVal BA As Double, ByVal EA As Double, ByVal x1 As Integer, ByVal y1 As Integer, ByVal x2 As Integer, ByVal y2 As Integer, ByVal lmode As Integer, ByRef CX1 As Integer, ByRef CY1 As Integer, ByRef CX2 As Integer, ByRef CY2 As Integer, ByRef CANG1 As Double, ByRef CANG2 As Double) As Integer
Declare Function PSCcrsaa Lib "Nclstd" (ByVal x1 As Integer, ByVal y1 As Integer, ByVal R1 As Integer, ByVal bang1 As Double, ByVal eang1 As Double, ByVal CD1 As Integer, ByVal x2 As Integer, ByVal y2 As Integer, ByVal r2 As Integer, ByVal bang2 As Double, ByVal eang22 As Double, ByVal cd2 As Integer, ByRef CX1 As Integer, ByRef CY1 As Integer, ByRef CX2 As Integer, ByRef CY2 As Integer, ByRef bov1 As Double, ByRef eov1 As Double, ByRef bov2 As Double, ByRef eov2 As Double) As Integer
Declare Function PSCarcclc Lib "Nclstd" (ByVal R As Integer, ByVal ix1 As Integer, ByVal iy1 As Integer, ByVal ix2 As Integer, ByVal iy2 As Integer, ByVal ix3 As Integer, ByVal iy3 As Integer, ByRef ox1 As Integer, ByRef oy1 As Integer, ByRef ox2 As Integer, ByRef oy2 As Integer, ByRef ox3 As Integer, ByRef oy3 As Integer, ByRef SA As Double, ByRef EA As Double, ByRef w As Integer) As Integer
Declare Function PSCarcial Lib "Nclstd" (ByVal R As Integer, ByVal cx As Integer, ByVal cy As Integer, ByVal cr As Integer, ByVal ba As Double, ByVal ea As Double, ByVal d As Integer, ByVal ix1 As Integer, ByVal iy1 As Integer, ByVal ix2 As Integer, ByVal iy2 As Integer, ByRef ox1 As Integer, ByRef oy1 As Integer, ByRef ox2 As Integer, ByRef oy2 As Integer, ByRef ox3 As Integer, ByRef oy3 As Integer, ByRef os As Double, ByRef oe As Double, ByRef od As Integer) As Integer
Declare Function PSCarciaa Lib "Nclstd" (ByVal R As Integer, ByVal ix1 As Integer, ByVal iy1 As Integer, ByVal ir1 As Integer, ByVal is1 As Double, ByVal ie1 As Double, ByVal id1 As Integer, ByVal ix2 As Integer, ByVal iy2 As Integer, ByVal ir2 As Integer, ByVal is2 As Double, ByVal ie2 As Double, ByVal id2 As Integer, ByRef ox1 As Integer, ByRef oy1 As Integer, ByRef ox2 As Integer, ByRef oy2 As Integer, ByRef ox3 As Integer, ByRef oy3 As Integer, ByRef os As Double, ByRef oe As Double, ByRef od As Integer) As Integer
Declare Function PSCangll Lib "Nclstd" (ByVal SX1 As Double, ByVal SY1 As Double, ByVal EX1 As Double, ByVal EY1 As Double, ByVal SX2 As Double, ByVal SY2 As Double, ByVal EX2 As Double, ByVal EY2 As Double) As Double
Private Declare Sub PSCwdkld Lib "Nclstd" (ByVal CX As Integer, ByVal CY As Integer, ByVal wd As Integer, ByVal ht As Integer, ByVal clr As Integer, ByVal ang As Integer, ByRef OUT As Integer)
Private Declare Sub PSCwdcld2 Lib "Nclstd" (ByVal CX As Integer, ByVal CY As Integer, ByVal wd As Integer, ByVal ht As Integer, ByVal clr As Integer, ByVal ang As Integer, ByRef Tbl As Integer)
Private Declare Sub PSCwdcld Lib "Nclstd" (ByVal CX As Integer, ByVal CY As Integer, ByVal wd As Integer, ByVal ht As Integer, ByVal clr As Integer, ByVal ang As Integer, ByRef OUT As Integer)
Private Declare Sub PSCwdlld Lib "Nclstd" (ByVal CX As Integer, ByVal CY As Integer, ByVal wd As Integer, ByVal ht As Integer, ByVal clr As Integer, ByVal ang As Integer, ByRef OUT As Integer)
Private Declare Sub PSCwdarc Lib "Nclstd" (ByVal CX As Integer, ByVal CY As Integer, ByVal bang As Integer, ByVal eang As Integer, ByVal cr As Integer, ByVal wid As Integer, ByVal clr As Integer, ByRef OUT As Integer)
Private Declare Sub PSCwdlin Lib "Nclstd" (ByVal BX As Integer, ByVal BY As Integer, ByVal ex As Integer, ByVal EY As Integer, ByVal wid As Integer, ByVal clr As Integer, ByVal dir_Renamed As Integer, ByRef OUT As Integer)
Declare Sub PSCmvline Lib "Nclstd" (ByRef x1 As Double, ByRef y1 As Double, ByRef x2 As Double, ByRef y2 As Double, ByVal DL As Double, ByVal dir_Renamed As Integer)
Declare Sub PSCarclin Lib "Nclstd" (ByVal cx As Double, ByVal cy As Double, ByVal cr As Double, ByVal ba As Double, ByVal EA As Double, ByRef x1 As Double, ByRef y1 As Double, ByRef x2 As Double, ByRef y2 As Double)
Declare Sub PSCarcthp Lib "Nclstd" (ByVal cx As Integer, ByVal cy As Integer, ByVal sa As Double, ByVal EA As Double, ByVal R As Integer, ByRef XP As Integer, ByRef YP As Integer)

''' <summary>
''' The hp routines take a file name only in hp_init; hp_sel, hp_line, hp_size, hp_text and hp_out
''' take none.
''' </summary>
Declare Function hp_init Lib "Nclstd" (ByVal fname As String) As Integer
Declare Function hp_out Lib "Nclstd" () As Integer
Declare Function hp_sel Lib "Nclstd" (ByVal pen As Integer) As Integer
Declare Function hp_line Lib "Nclstd" (ByVal SX As Double, ByVal SY As Double, ByVal ex As Double, ByVal EY As Double) As Integer
Declare Function hp_size Lib "Nclstd" (ByVal width As Single, ByVal height As Single) As Integer
Declare Function hp_text Lib "Nclstd" (ByVal Text As String, ByVal X As Double, ByVal Y As Double) As Integer

Declare Function DISP_BMPDIF Lib "Nclstd" (ByVal fg As Byte, ByRef dt As Structures_MODULE.VecTblN) As Integer
Declare Sub DISP_EDITDATA Lib "Nclstd" (ByVal flg As Integer, ByRef lay As Integer)
''' <summary>
''' rc is a ByVal RecTbl array, with crec passed beside it.
''' </summary>
Declare Sub SSET_COLOR Lib "Nclstd" (ByVal index As Integer, ByVal col As Integer, ByVal crec As Integer, ByVal rc As RecTbl())
Declare Sub DISP_COLOR Lib "Nclstd" (ByVal dis As Short, ByVal wkPIN As Short, ByVal Hole As Short)
Declare Sub DISP_MODE Lib "Nclstd" (ByVal prt As Short, ByVal PIC As Short)
''' <summary>
''' These display routines take a raw HDC and a display-settings structure ByRef. The DISP_LINE,
''' DISP_CIRCLE and DISP_RECT wrappers below acquire and release the HDC around the call.
''' </summary>
Declare Sub DISP_GRID Lib "Nclstd" (ByVal hdc As IntPtr, ByRef wkDspAll As DspGrid)
Declare Function DISP_LINE Lib "Nclstd" (ByVal hdc As IntPtr, ByRef wkDspAll As DspLine, ByRef vec As VecTbl_MODULE.VecTbl) As Short
Declare Function DISP_LINE Lib "Nclstd" (ByVal hdc As IntPtr, ByRef wkDspAll As DspLine, ByVal vec As VecTbl_MODULE.VecTbl()) As Short
Declare Sub DISP_CHR Lib "Nclstd" (ByVal hdc As IntPtr, ByVal SW As Single, ByVal CHR_DATA() As CHRD, ByRef ww2 As PUB2, ByRef SETXY As Structures_MODULE.XY00)
Declare Sub SET_DISP_CHR Lib "Nclstd" (ByVal hdc As IntPtr, ByVal CHR_DATA() As CHRD, ByRef ww2 As PUB2)
Private Declare Sub GET_DISP_CHR Lib "Nclstd" (ByRef dt As TFDATA_MODULE.TFDATA)
Declare Function DISP_CIRCLE Lib "Nclstd" (ByVal hdc As IntPtr, ByRef wkDspAll As DspArc, ByVal X As Double, ByVal Y As Double, ByVal R As Single) As Short
''' <summary>
''' DISP_VCC and DISP_GN take a ByVal data array plus a count dspCnt.
''' </summary>
Declare Sub DISP_VCC Lib "Nclstd" (ByVal hdc As IntPtr, ByRef wkDspAll As DspArc, ByVal dspDatas() As CirclesData, ByVal dspCnt As Integer)
Declare Function DISP_RECT Lib "Nclstd" (ByVal hdc As IntPtr, ByRef wkDspAll As DspArc, ByVal lx As Double, ByVal ly As Double, ByVal hx As Double, ByVal hy As Double) As Short
Declare Sub DISP_GN Lib "Nclstd" (ByVal hdc As IntPtr, ByRef wkDspAll As DspArc, ByVal dspDatas() As RectsData, ByVal dspCnt As Integer)

Declare Function DISP_COMPCOLOR Lib "Nclstd" (ByVal col As Integer) As Integer
Declare Function COM_GETCASIZE Lib "Nclstd" (ByVal CANO As Integer, ByRef w As Double, ByRef h As Double) As Integer
Private Declare Function DISP_AP Lib "Nclstd" (ByVal hdc As IntPtr, ByVal dot As Single, ByVal rc As Single, ByVal aps As Single, ByRef DC_DATA As DCAPT_MODULE.DCAPT, ByVal DCODE As Short, ByVal col As Integer) As Integer
''' <summary>
''' cadtcnt is a VB.NET Long, so it is passed as a 64-bit value, unlike the Integer counts used
''' elsewhere in this module.
''' </summary>
Declare Function DISP_CAPSET Lib "Nclstd" (ByRef captbl As Structures_MODULE.CAP, ByRef CAdt As Single, ByVal cadtcnt As Long) As Integer
Declare Function DRCMAP_CAPSET Lib "Nclstd" (ByRef captbl As Structures_MODULE.CAP, ByRef CAdt As Single, ByVal cadtcnt As Long) As Integer
Declare Sub DRCMAP_CAPCLR Lib "Nclstd" ()
Declare Sub DRCMAP_CAPINI Lib "Nclstd" ()
Declare Sub DISP_CAPCLR Lib "Nclstd" ()
Declare Function COM_Capct Lib "Nclstd" (ByVal X As Double, ByVal Y As Double, ByVal Ang As Single, ByVal caidx As Integer, ByVal flg As Integer) As Integer
Declare Sub COM_GetCapdt Lib "Nclstd" (ByRef APDT As Integer)
Declare Sub PCKMAP_INI Lib "Nclstd" ()

Private Declare Sub ConstRLine Lib "Nclstd" (ByRef INtbl As Integer, ByRef OTtbl As Integer)
Private Declare Sub ConstRLine2 Lib "Nclstd" (ByRef INtbl As Integer, ByRef OTtbl As Integer)
''' <summary>
''' sc is Optional with a default of 1.0F, so callers that omit it pass a scale of one; the angle is
''' supplied both as ang and as the precomputed cosa and sina.
''' </summary>
Declare Sub TransformData Lib "Nclstd" (ByRef wkTFDATA As TFDATA_MODULE.TFDATA, ByVal BX As Double, ByVal BY As Double, ByVal ang As Single, ByVal cosa As Double, ByVal sina As Double, Optional ByVal sc As Single = 1.0F)
Declare Sub TransformMir Lib "Nclstd" (ByRef wkTFDATA As TFDATA_MODULE.TFDATA, ByVal REC As Double, ByVal FID As Double, ByVal MIR As Double, ByVal BX As Double, ByVal BY As Double, ByVal SX As Double, ByVal SY As Double, ByVal EX As Double, ByVal EY As Double, ByVal SCL As Double)
Declare Function SjtoJs Lib "Nclstd" (ByVal c As Integer) As Integer
''' <summary>
''' PUTFIELD_TFDT has two overloads, taking either a PUB1 or a DataFld, both bound to the one
''' export.
''' </summary>
Declare Sub PUTFIELD_TFDT Lib "Nclstd" (ByRef TFDT As TFDATA_MODULE.TFDATA, ByRef WW1 As Structures_MODULE.PUB1)
Declare Sub PUTFIELD_TFDT Lib "Nclstd" (ByRef TFDT As TFDATA_MODULE.TFDATA, ByRef tb As Structures_MODULE.DataFld)
''' <summary>
''' The Alias binds PUTFIELD_TFDT_BYTE to the same PUTFIELD_TFDT export, so a caller can name this
''' DataFld form explicitly instead of relying on overload resolution.
''' </summary>
Declare Sub PUTFIELD_TFDT_BYTE Lib "Nclstd" Alias "PUTFIELD_TFDT" (ByRef dt As TFDATA_MODULE.TFDATA, ByRef tb As Structures_MODULE.DataFld)

Declare Sub GETFIELD_TFDT Lib "Nclstd" (ByRef dt As TFDATA_MODULE.TFDATA, ByRef tb As Structures_MODULE.DataFld)
Declare Sub GETFIELD_TFDT Lib "Nclstd" (ByRef dt As TFDATA_MODULE.TFDATA, ByRef WW1 As Structures_MODULE.PUB1)
''' <summary>
''' As with PUTFIELD_TFDT_BYTE, this Alias gives a second VB name to the GETFIELD_TFDT export for
''' the DataFld form.
''' </summary>
Declare Sub GETFIELD_TFDT_BYTE Lib "Nclstd" Alias "GETFIELD_TFDT" (ByRef dt As TFDATA_MODULE.TFDATA, ByRef tb As Structures_MODULE.DataFld)

''' <summary>
''' The two Private PGetRLine2 overloads take Vtable as a ByVal array of Vectbltag or of
''' Declare_Vectbl; the wrapper below uses the Declare_Vectbl one.
''' </summary>
Private Declare Function PGetRLine2 Lib "Nclstd" (ByVal N As Integer, ByVal Vtable() As Vectbltag, ByRef ans As Integer) As Integer
Private Declare Function PGetRLine2 Lib "Nclstd" (ByVal N As Integer, ByVal Vtable() As Declare_Vectbl, ByRef ans As Integer) As Integer
Declare Function PCheckParallel Lib "Nclstd" (ByVal x1 As Double, ByVal y1 As Double, ByVal x2 As Double, ByVal y2 As Double, ByVal X3 As Double, ByVal Y3 As Double, ByVal X4 As Double, ByVal Y4 As Double) As Integer

Declare Sub FontDataSet Lib "Nclstd" (ByRef wft As FONTNAME_MODULE.FONTNAME)
Declare Function COM_LineToRin Lib "Nclstd" (ByVal dcd As Integer, ByVal sdt() As VecTbl_MODULE.VecTbl, ByVal scnt As Integer) As Integer
Private Declare Sub COM_GetLRdt Lib "Nclstd" (ByRef lrdt As Integer)

''' <summary>
''' GetTfDatasCount and GetNetDatasCount take a file name, while GetAllTfDatas and GetAllNetDatas
''' take only a buffer reference; the Put routines take a file name, the first element and a count.
''' </summary>
Declare Sub GetAllTfDatas Lib "Nclstd" (ByRef wkTFDATA As TFDATA_MODULE.TFDATA)
Declare Function GetTfDatasCount Lib "Nclstd" (ByVal filename As String) As Integer
Declare Sub PutAllTfDatas Lib "Nclstd" (ByVal filename As String, ByRef wkTFDATA As TFDATA_MODULE.TFDATA, ByVal datanum As Integer)


Declare Sub GetAllNetDatas Lib "Nclstd" (ByRef wkNETDATA As NETPARA_MODULE.NETPARA)
Declare Function GetNetDatasCount Lib "Nclstd" (ByVal filename As String) As Integer
Declare Sub PutAllNetDatas Lib "Nclstd" (ByVal filename As String, ByRef wkNETDATA As NETPARA_MODULE.NETPARA, ByVal datanum As Integer)

''' <summary>
''' Only PutTfDataBegin receives a file name; PutTfData and PutTfDataEnd take no file argument.
''' </summary>
Declare Sub PutTfDataBegin Lib "Nclstd" (ByVal filename As String)
Declare Sub PutTfData Lib "Nclstd" (ByRef wkTFDATA As TFDATA_MODULE.TFDATA)
Declare Sub PutTfDataEnd Lib "Nclstd" ()

''' <summary>
''' CppLapStop takes a title string passed as ANSI; CppLapStart takes no arguments.
''' </summary>
Declare Sub CppLapStart Lib "Nclstd" ()
Declare Sub CppLapStop Lib "Nclstd" (ByVal myTitle As String)

#Region "declares (managed wrapper)"

   ''' <summary>
   ''' Runs COM_PRTSORT over a Prttbl table. The entries are copied into Prttbl_Declare staging,
   ''' element 0 is passed by reference so the native side sees the start of the table, and the
   ''' entries are copied back. dt must have at least one element, since an empty dt leaves
   ''' dtInner(0) out of range.
   ''' </summary>
   Public Sub COM_PRTSORT(ByRef dt() As Prttbl_MODULE.Prttbl, ByVal ct As Integer)
       ' Bounds 0 To Length - 1 give exactly dt.Length staging slots; a 5-entry dt gives indexes 0
       ' to 4.
       Dim dtInner(0 To dt.Length - 1) As Prttbl_MODULE.Prttbl_Declare
       Declare_UTILITY.FromManagedData(dt, dtInner)
       ' Passing a single Prttbl_Declare element selects the Private Declare rather than this
       ' array overload.
       COM_PRTSORT(dtInner(0), ct)
       ' Without this copy-back, the caller's dt would never show what the native routine wrote
       ' into the staging table.
       Declare_UTILITY.ToManagedData(dtInner, dt)
   End Sub

   ''' <summary>
   ''' Same round trip as COM_PRTSORT, but the native Integer result is held until after the
   ''' copy-back and then returned.
   ''' </summary>
   Public Function COM_NPTSORT(ByRef dt() As Npttbl_MODULE.Npttbl, ByVal ct As Integer) As Integer
       Dim dtInner(0 To dt.Length - 1) As Npttbl_MODULE.Npttbl_Declare
       Declare_UTILITY.FromManagedData(dt, dtInner)
       Dim rtnVal As Integer = COM_NPTSORT(dtInner(0), ct)
       Declare_UTILITY.ToManagedData(dtInner, dt)
       Return rtnVal
   End Function

   ''' <summary>
   ''' Single-structure variant: the CCHKPARA is converted with the instance methods of
   ''' CCHKPARA_Declare rather than Declare_UTILITY, passed ByRef, and converted back into dt.
   ''' </summary>
   Public Sub COM_CCKSORT(ByRef dt As CCHKMAX_MODULE.CCHKPARA)
       Dim dtInner As CCHKMAX_MODULE.CCHKPARA_Declare
       dtInner.FromManagedData(dt)
       COM_CCKSORT(dtInner)
       dtInner.ToManagedData(dt)
   End Sub

   ''' <summary>
   ''' desdt is output-only and is never copied in, so the staging array starts with default values,
   ''' and srcdt goes to the native routine as a whole array. The staging length follows desdt: a
   ''' desdt with upper bound 9 gives 10 Exttbl_Declare slots.
   ''' </summary>
   Public Sub COM_EXTSORT(ByRef srcdt() As ExttblMODULE.Exttbl, ByRef desdt() As ExttblMODULE.Exttbl, ByVal ct As Integer, ByVal id As Byte)
       Dim dtInner(desdt.GetLength(0) - 1) As ExttblMODULE.Exttbl_Declare
       COM_EXTSORT(srcdt, dtInner(0), ct, id)
       Declare_UTILITY.ToManagedData(dtInner, desdt)
   End Sub

   ''' <summary>
   ''' Converts dt into Nprtbl_Declare staging, runs COM_NPRSORT on element 0 with ct unchanged, and
   ''' converts the staging back into dt.
   ''' </summary>
   Public Sub COM_NPRSORT(ByRef dt() As Nprtbl_MODULE.Nprtbl, ByVal ct As Integer)
       Dim dtInner(0) As Nprtbl_MODULE.Nprtbl_Declare
       Declare_UTILITY.FromManagedData(dt, dtInner)
       COM_NPRSORT(dtInner(0), ct)
       Declare_UTILITY.ToManagedData(dtInner, dt)
   End Sub

   ''' <summary>
   ''' Same conversion round trip as COM_NPRSORT, using SigClr_Declare staging around COM_SCLSORT.
   ''' </summary>
   Public Sub COM_SCLSORT(ByRef tb() As SigClr_MODULE.SigClr, ByVal ct As Integer)
       Dim dtInner(0) As SigClr_MODULE.SigClr_Declare
       Declare_UTILITY.FromManagedData(tb, dtInner)
       COM_SCLSORT(dtInner(0), ct)
       Declare_UTILITY.ToManagedData(dtInner, tb)
   End Sub

   ''' <summary>
   ''' Turns two PanelGraphics into device-context handles for COPY_BITMAP. A Nothing graphics
   ''' leaves its handle at 0, and that 0 is passed on. Any exception from the native call is
   ''' swallowed by the empty Catch.
   ''' </summary>
   Friend Sub COPY_BITMAP(ByRef fromGraphics As PanelGraphics, ByRef fromArea As BitMapArea, ByRef toGraphics As PanelGraphics, ByRef toArea As BitMapArea)
       ' Assigning 0 to an IntPtr compiles under Option Strict Off; this 0 is the handle sent when
       ' fromGraphics is Nothing.
       Dim fromHdc As IntPtr = 0
       If fromGraphics IsNot Nothing Then
           fromHdc = fromGraphics.GetHdc
       End If

       Dim toHdc As IntPtr = 0
       If toGraphics IsNot Nothing Then
           toHdc = toGraphics.GetHdc
       End If

       Try
           COPY_BITMAP(fromHdc, fromArea, toHdc, toArea)
       Catch ex As Exception
       Finally
           ' Release happens in Finally so a failed copy still returns both DCs. The Nothing
           ' checks mirror the acquisition, so only handles that were obtained are released.
           If fromGraphics IsNot Nothing Then fromGraphics.ReleaseHdc(fromHdc)
           If toGraphics IsNot Nothing Then toGraphics.ReleaseHdc(toHdc)
       End Try
   End Sub

   ''' <summary>
   ''' Same acquire, call and release pattern as COPY_BITMAP for one graphics object; area is ByRef
   ''' so the native routine can update it.
   ''' </summary>
   Friend Sub CREATE_BITMAP(ByRef mainGraphics As PanelGraphics, ByRef area As BitMapArea)
       Dim hdc As IntPtr = 0
       If mainGraphics IsNot Nothing Then
           hdc = mainGraphics.GetHdc
       End If

       Try
           CREATE_BITMAP(hdc, area)

       Catch ex As Exception
       Finally
           If mainGraphics IsNot Nothing Then mainGraphics.ReleaseHdc(hdc)
       End Try
   End Sub

   ''' <summary>
   ''' The same pattern again for DISP_BITMAP: exceptions are swallowed, and the DC is released
   ''' whenever mainGraphics is not Nothing.
   ''' </summary>
   Friend Sub DISP_BITMAP(ByRef mainGraphics As PanelGraphics, ByRef area As BitMapArea)
       Dim hdc As IntPtr = 0
       If mainGraphics IsNot Nothing Then
           hdc = mainGraphics.GetHdc
       End If

       Try
           DISP_BITMAP(hdc, area)
       Catch ex As Exception
       Finally
           If mainGraphics IsNot Nothing Then mainGraphics.ReleaseHdc(hdc)
       End Try
   End Sub

   ''' <summary>
   ''' Passes the input arrays whole and dt(0) by reference for the output table, with SP, EP and dr
   ''' ByRef for the native routine to set. dt must already hold at least one element; the native
   ''' Integer result is returned unchanged.
   ''' </summary>
   Public Function COM_PATBIND(ByVal todt() As TFDATA_MODULE.TFDATA, ByVal toct As Integer, ByVal sr As Single, ByVal er As Single, ByVal fmdt() As TFDATA_MODULE.TFDATA, ByVal fmct As Integer, ByRef dt() As TFDATA_MODULE.TFDATA, ByRef SP As Single, ByRef EP As Single, ByRef dr As Short) As Integer
       Dim rtnVal As Integer = COM_PATBIND(todt, toct, sr, er, fmdt, fmct, dt(0), SP, EP, dr)
       Return rtnVal
   End Function

   ''' <summary>
   ''' Array form of the Public COM_PATCUT Declare. It forwards afdt(0) directly, with no _Declare
   ''' staging, so the native routine works on the caller's array storage.
   ''' </summary>
   Public Function COM_PATCUT(ByVal bfdt() As TFDATA_MODULE.TFDATA, ByVal bfct As Integer, ByVal sr As Single, ByVal er As Single, ByRef srpt As Structures_MODULE.Pnt, ByRef erpt As Structures_MODULE.Pnt, ByRef afdt() As TFDATA_MODULE.TFDATA) As Integer
       Dim rtnVal As Integer = COM_PATCUT(bfdt, bfct, sr, er, srpt, erpt, afdt(0))
       Return rtnVal
   End Function

   ''' <summary>
   ''' Same element-0 hand-off as COM_PATBIND, without the SP, EP and dr outputs.
   ''' </summary>
   Public Function COM_PATCONNECT(ByVal todt() As TFDATA_MODULE.TFDATA, ByVal toct As Integer, ByVal fmdt() As TFDATA_MODULE.TFDATA, ByVal fmct As Integer, ByRef dt() As TFDATA_MODULE.TFDATA) As Integer
       Dim rtnVal As Integer = COM_PATCONNECT(todt, toct, fmdt, fmct, dt(0))
       Return rtnVal
   End Function

   ''' <summary>
   ''' Output-only: COM_TPRGET fills LinArc2tag_Declare staging the same length as buf, which is
   ''' then converted into buf; buf's prior contents are never sent.
   ''' </summary>
   Public Sub COM_TPRGET(ByRef buf() As LinArc2tag_MODULE.LinArc2tag)
       Dim dtInner(buf.GetLength(0) - 1) As LinArc2tag_MODULE.LinArc2tag_Declare
       COM_TPRGET(dtInner(0))
       Declare_UTILITY.ToManagedData(dtInner, buf)
   End Sub

   ''' <summary>
   ''' Each buffer wrapper passes buf(0) by reference with SZ and tp, so the native routine works on
   ''' the array in place with no staging copy. buf must be non-empty.
   ''' </summary>
   Public Sub COM_VCMPEnCryptBuf(ByVal SZ As Integer, ByRef buf() As TFDATA_MODULE.TFDATA, ByVal tp As Integer)
       COM_VCMPEnCryptBuf(SZ, buf(0), tp)
   End Sub

   ''' <summary>
   ''' Byte variant; the element type of buf decides which of the two Declares is called.
   ''' </summary>
   Public Sub COM_VCMPEnCryptBuf(ByVal SZ As Integer, ByRef buf() As Byte, ByVal tp As Integer)
       COM_VCMPEnCryptBuf(SZ, buf(0), tp)
   End Sub

   ''' <summary>
   ''' The DeCrypt wrappers mirror the EnCrypt ones argument for argument.
   ''' </summary>
   Public Sub COM_VCMPDeCryptBuf(ByVal SZ As Integer, ByRef buf() As TFDATA_MODULE.TFDATA, ByVal tp As Integer)
       COM_VCMPDeCryptBuf(SZ, buf(0), tp)
   End Sub

   Public Sub COM_VCMPDeCryptBuf(ByVal SZ As Integer, ByRef buf() As Byte, ByVal tp As Integer)
       COM_VCMPDeCryptBuf(SZ, buf(0), tp)
   End Sub

   ''' <summary>
   ''' COM_EXPGET receives dt(0) by reference, so dt must be allocated before the call.
   ''' </summary>
   Public Sub COM_EXPGET(ByRef dt() As TFDATA_MODULE.TFDATA)
       COM_EXPGET(dt(0))
   End Sub

   ''' <summary>
   ''' odt goes in as a whole array and ndt by its first element; ct is forwarded unchanged.
   ''' </summary>
   Public Sub COM_REVERSE(ByVal odt() As TFDATA_MODULE.TFDATA, ByVal ct As Integer, ByRef ndt() As TFDATA_MODULE.TFDATA)
       COM_REVERSE(odt, ct, ndt(0))
   End Sub

   ''' <summary>
   ''' Output goes through VecTbl_Declare staging sized to ovec, while ivec is passed as an array
   ''' without conversion, and sts comes back ByRef. Only ovec is refreshed after the call; its
   ''' prior contents are not sent.
   ''' </summary>
   Public Function COM_Offset(ByRef ivec() As VecTbl_MODULE.VecTbl, ByVal CNT As Integer, ByRef ovec() As VecTbl_MODULE.VecTbl, ByVal wdt As Single, ByVal flg As Integer, ByVal adj As Integer, ByRef sts As Short) As Integer
       Dim ovecInner(ovec.GetLength(0) - 1) As VecTbl_MODULE.VecTbl_Declare
       Dim rtnVal As Integer = COM_Offset(ivec, CNT, ovecInner(0), wdt, flg, adj, sts)
       Declare_UTILITY.ToManagedData(ovecInner, ovec)
       Return rtnVal
   End Function

   ''' <summary>
   ''' Vectbltag variant of the same wrapper, with Declare_Vectbl staging; the element type of ivec
   ''' decides the overload.
   ''' </summary>
   Public Function COM_Offset(ByVal ivec() As Vectbltag, ByVal CNT As Integer, ByRef ovec() As Vectbltag, ByVal wdt As Single, ByVal flg As Integer, ByVal adj As Integer, ByRef sts As Short) As Integer
       Dim ovecInner(ovec.Length - 1) As Declare_Vectbl
       Dim rtnVal As Integer = COM_Offset(ivec, CNT, ovecInner(0), wdt, flg, adj, sts)
       Declare_UTILITY.ToManagedData(ovecInner, ovec)
       Return rtnVal
   End Function

   ''' <summary>
   ''' ovec comes second and cnt third here, matching the COM_Offset2 Declare rather than
   ''' COM_Offset.
   ''' </summary>
   Public Function COM_Offset2(ByVal ivec() As Vectbltag, ByRef ovec() As Vectbltag, ByVal cnt As Integer, ByVal op As Byte, ByVal wdt As Single, ByVal flg As Integer, ByVal R As Integer) As Integer
       Dim ovecInner(ovec.Length - 1) As Declare_Vectbl
       Dim rtnVal As Integer = COM_Offset2(ivec, ovecInner(0), cnt, op, wdt, flg, R)
       Declare_UTILITY.ToManagedData(ovecInner, ovec)
       Return rtnVal
   End Function

   ''' <summary>
   ''' Converts two Boolean switches into the native integer flags and calls COM_Offset2_TF with
   ''' Nothing for both table arrays.
   ''' </summary>
   Public Function COM_Offset2_TF(ByVal SP As Single, ByVal EP As Single, ByVal OP As Byte, ByVal wdt As Single, ByVal flg As Boolean, ByVal Rst As Boolean) As Integer
       Dim rtnVal As Integer
       Dim flg2, Rst2 As Integer
       ' True becomes &HFFFFFFFF, which as a VB Integer literal is -1, and False becomes 1, not 0.
       ' For example, flg = True with Rst = False sends flg2 = -1 and Rst2 = 0.
       If flg = True Then
           flg2 = &HFFFFFFFF
       Else
           flg2 = 1
       End If
       ' Rst maps directly: True to 1 and False to 0.
       If Rst = True Then
           Rst2 = 1
       Else
           Rst2 = 0
       End If
       ' The two Nothing arrays reach the native routine as null pointers for wkTFDATA and
       ' wkDCAPT.
       rtnVal = COM_Offset2_TF(Nothing, Nothing, SP, EP, OP, wdt, flg2, Rst2)
       Return rtnVal
   End Function

   ''' <summary>
   ''' Input-only: vc is copied into Declare_Vectbl staging and the first element is passed. Results
   ''' come back only through XC, YC and the return value, and nothing is copied back into vc. An
   ''' upper bound of vc.Length makes the staging one slot longer than vc, so 4 entries give 5
   ''' slots.
   ''' </summary>
   Public Function COM_CHKCRS(ByVal x1 As Double, ByVal y1 As Double, ByVal x2 As Double, ByVal y2 As Double, ByRef vc() As Vectbltag, ByVal ct As Integer, ByRef XC As Double, ByRef YC As Double) As Integer
       Dim vcInner(vc.Length) As Declare_Vectbl
       Declare_UTILITY.FromManagedData(vc, vcInner)
       Dim rtnVal As Integer = COM_CHKCRS(x1, y1, x2, y2, vcInner(0), ct, XC, YC)
       Return rtnVal
   End Function

   ''' <summary>
   ''' Full round trip through AreaImply_Declare staging, so the caller's ai reflects what the
   ''' native routine wrote.
   ''' </summary>
   Public Function COM_CheckImply(ByVal ct As Integer, ByRef ai() As AreaImply_MODULE.AreaImply) As Integer
       Dim aiInner(ai.GetLength(0) - 1) As AreaImply_MODULE.AreaImply_Declare
       Declare_UTILITY.FromManagedData(ai, aiInner)
       Dim rtnVal As Integer = COM_CheckImply(ct, aiInner(0))
       Declare_UTILITY.ToManagedData(aiInner, ai)
       Return rtnVal
   End Function

   ''' <summary>
   ''' Integer arrays need no staging; the first element of each is passed by reference, so both
   ''' arrays must be non-empty.
   ''' </summary>
   Public Function COM_CheckImply3(ByVal tbl() As Integer, ByVal tb2() As Integer) As Integer
       Dim rtnVal As Integer = COM_CheckImply3(tbl(0), tb2(0))
       Return rtnVal
   End Function

   ''' <summary>
   ''' COM_GetPolygon fills the table starting at dt(0) in place; dt must be allocated beforehand.
   ''' </summary>
   Public Sub COM_GetPolygon(ByRef dt() As TFDATA_MODULE.TFDATA)
       COM_GetPolygon(dt(0))
   End Sub

   ''' <summary>
   ''' Same in-place element-0 pattern for COM_DATGET.
   ''' </summary>
   Public Sub COM_DATGET(ByRef TF_DT() As TFDATA_MODULE.TFDATA)
       COM_DATGET(TF_DT(0))
   End Sub

   ''' <summary>
   ''' First asks DATACV_CHKVER about path with NO; a result of zero or less is returned at once
   ''' with tpath empty. Otherwise TEMP_DIR is passed to DirectoryClear with the *.* pattern and the
   ''' file is copied into it. DATACV_VER then runs on that directory, and tpath receives the copied
   ''' file's path alongside the returned value.
   ''' </summary>
   Public Function ConvertFmt(ByRef path As String, ByRef NO As Short, ByRef tpath As String) As Integer
       ' With On Error Resume Next, a failing copy or directory call does not stop the method;
       ' execution moves to the next statement, so tpath is still set even if a copy failed.
       On Error Resume Next

       Dim VID As Integer
       Dim DIR, fname As String

       ' Clearing tpath first means callers see an empty path whenever the early return is taken.
       tpath = ""
       ' NO is a Short and widens to the native Integer flg.
       VID = DATACV_CHKVER(path, NO)
       If VID <= 0 Then Return VID
       DIR = TEMP_DIR
       DirectoryClear(DIR, "*.*")
       ' When NO is 3, the companion file whose extension ChangeExtention sets to APT is also
       ' copied into DIR, before the main file.
       If (NO = 3) Then
           Dim aptFilename As String

           aptFilename = ChangeExtention(path, "APT")
           fname = DIR + GetFileName(aptFilename)
           FileCopy(aptFilename, fname)
       End If
       fname = DIR + GetFileName(path)
       FileCopy(path, fname)
       ' DATACV_VER is given the directory DIR rather than the copied file's path.
       VID = DATACV_VER(DIR)
       tpath = fname
       ' Assigning to the function name sets the return value to what DATACV_VER produced.
       ConvertFmt = VID
   End Function

   ''' <summary>
   ''' Passes DREED(0) to the Private DRCCHK_FREE Declare.
   ''' </summary>
   Public Sub DRCCHK_FREE(ByRef DREED() As DRC_ERRDT_MODULE.DRC_ERRDT)
       DRCCHK_FREE(DREED(0))
   End Sub

   ''' <summary>
   ''' This overload calls the separately named DRCCHK_FREEP with DREED(0) and the first element of
   ''' DRC_ERRPR_Declare staging sized to DREPD. It then converts the staging into DREPD, whose
   ''' incoming contents are never sent.
   ''' </summary>
   Public Function DRCCHK_FREE(ByRef DREED() As DRC_ERRDT_MODULE.DRC_ERRDT, ByRef DREPD() As DRC_ERRDT_MODULE.DRC_ERRPR) As Integer
       Dim DREPDinner(0 To DREPD.GetLength(0) - 1) As DRC_ERRDT_MODULE.DRC_ERRPR_Declare
       Dim rtnVal As Integer = DRCCHK_FREEP(DREED(0), DREPDinner(0))
       Declare_UTILITY.ToManagedData(DREPDinner, DREPD)
       Return rtnVal
   End Function

   ''' <summary>
   ''' Output-only: the Exttbl_Declare staging filled by DRCPCK_GETEXT is converted into extdt.
   ''' </summary>
   Public Sub DRCPCK_GETEXT(ByRef extdt() As ExttblMODULE.Exttbl)
       Dim extdtInner(0 To extdt.GetLength(0) - 1) As ExttblMODULE.Exttbl_Declare
       DRCPCK_GETEXT(extdtInner(0))
       Declare_UTILITY.ToManagedData(extdtInner, extdt)
   End Sub

   ''' <summary>
   ''' slc round-trips through SliceFmTo_Declare staging, while rec is passed by its first element
   ''' with no conversion.
   ''' </summary>
   Public Sub DRCPCK_GETSLC(ByRef rec() As RecTbl, ByRef slc() As SliceFmTo_MODULE.SliceFmTo)
       Dim slcInner(0 To slc.GetLength(0) - 1) As SliceFmTo_MODULE.SliceFmTo_Declare
       Declare_UTILITY.FromManagedData(slc, slcInner)
       DRCPCK_GETSLC(rec(0), slcInner(0))
       Declare_UTILITY.ToManagedData(slcInner, slc)
   End Sub

   ''' <summary>
   ''' PatDptbl is passed by its first element with no staging.
   ''' </summary>
   Public Sub DRCPCK_GETPAT(ByRef dt() As PatDptbl_MODULE.PatDptbl)
       DRCPCK_GETPAT(dt(0))
   End Sub

   ''' <summary>
   ''' Calls the Private RP0_TBL_Declare overload of DRCPCK_GET, converts the staging into rec, and
   ''' returns the native result.
   ''' </summary>
   Public Function DRCPCK_GET(ByRef rec() As RP0_TBL_MODULE.RP0_TBL) As Integer
       Dim recInner(0 To rec.GetLength(0) - 1) As RP0_TBL_MODULE.RP0_TBL_Declare
       Dim rtnVal As Integer = DRCPCK_GET(recInner(0))
       Declare_UTILITY.ToManagedData(recInner, rec)
       Return rtnVal
   End Function

   ''' <summary>
   ''' Fills rec from DRCPCK_GETDEL through RP0_TBL_Declare staging. The native routine is a Sub, so
   ''' this Function always returns the default Integer 0.
   ''' </summary>
   Public Function DRCPCK_GETDEL(ByRef rec() As RP0_TBL_MODULE.RP0_TBL) As Integer
       Dim recInner(0 To rec.GetLength(0) - 1) As RP0_TBL_MODULE.RP0_TBL_Declare
       DRCPCK_GETDEL(recInner(0))
       Declare_UTILITY.ToManagedData(recInner, rec)
       Dim rtnVal As Integer
       Return rtnVal
   End Function

   ''' <summary>
   ''' psh is passed straight through and wkTFDATA by its first element.
   ''' </summary>
   Public Sub DRCPSH_GET(ByRef psh As Structures_MODULE.PshTbl, ByRef wkTFDATA() As TFDATA_MODULE.TFDATA)
       DRCPSH_GET(psh, wkTFDATA(0))
   End Sub

   ''' <summary>
   ''' The DRCSPC_GET wrappers pass the first element of each array by reference with no staging, so
   ''' every array must be non-empty.
   ''' </summary>
   Public Sub DRCSPC_GET(ByRef wkTFDATA() As TFDATA_MODULE.TFDATA)
       DRCSPC_GET(wkTFDATA(0))
   End Sub

   Public Sub DRCSPC_GET2(ByRef dt() As TFDATA_MODULE.TFDATA, ByRef EDT() As TFDATA_MODULE.TFDATA)
       DRCSPC_GET2(dt(0), EDT(0))
   End Sub

   Public Sub DRCSPC_GET3(ByRef dt() As TFDATA_MODULE.TFDATA, ByRef pdt() As RecTbl)
       DRCSPC_GET3(dt(0), pdt(0))
   End Sub

   ''' <summary>
   ''' All four arrays, TFDATA and TRecTbl alike, go by their first element.
   ''' </summary>
   Public Sub DRCSPC_GET4(ByRef dt() As TFDATA_MODULE.TFDATA, ByRef EDT() As TFDATA_MODULE.TFDATA, ByRef DT1() As TRecTbl, ByRef DT2() As TRecTbl)
       DRCSPC_GET4(dt(0), EDT(0), DT1(0), DT2(0))
   End Sub

   ''' <summary>
   ''' The native Integer result is discarded, so this function always returns 0.
   ''' </summary>
   Public Function DRCSPC_ADJ3(ByVal ct As Integer, ByRef dt() As TFDATA_MODULE.TFDATA) As Integer
       DRCSPC_ADJ3(ct, dt(0))
       Dim rtnVal As Integer
       Return rtnVal
   End Function

   ''' <summary>
   ''' dt round-trips through Exttbl_Declare staging, while NP goes in as a whole array and cp is
   ''' passed unchanged.
   ''' </summary>
   Public Function NETSET_NPR(ByRef dt() As ExttblMODULE.Exttbl, ByVal ct As Integer, ByVal NP() As Nprtbl_MODULE.Nprtbl, ByVal cp As Integer) As Integer
       Dim dtInner(dt.GetLength(0) - 1) As ExttblMODULE.Exttbl_Declare
       Declare_UTILITY.FromManagedData(dt, dtInner)
       Dim rtnVal As Integer = NETSET_NPR(dtInner(0), ct, NP, cp)
       Declare_UTILITY.ToManagedData(dtInner, dt)
       Return rtnVal
   End Function

   ''' <summary>
   ''' Output-only: Nprtbl_Declare staging the length of dt is filled and converted into dt.
   ''' </summary>
   Public Sub NETGET_NPR(ByRef dt() As Nprtbl_MODULE.Nprtbl)
       Dim dtInner(dt.GetLength(0) - 1) As Nprtbl_MODULE.Nprtbl_Declare
       NETGET_NPR(dtInner(0))
       Declare_UTILITY.ToManagedData(dtInner, dt)
   End Sub

   ''' <summary>
   ''' Output-only, like NETGET_NPR, with Prttbl_Declare staging.
   ''' </summary>
   Public Sub NETGET_PRT(ByRef pt() As Prttbl_MODULE.Prttbl)
       Dim ptInner(pt.GetLength(0) - 1) As Prttbl_MODULE.Prttbl_Declare
       NETGET_PRT(ptInner(0))
       Declare_UTILITY.ToManagedData(ptInner, pt)
   End Sub

   ''' <summary>
   ''' PAI round-trips through NETPAIR_Declare staging, with ct and tp forwarded unchanged.
   ''' </summary>
   Public Sub NETSRT_PAI(ByRef PAI() As NETPAIR_MODULE.NETPAIR, ByVal ct As Integer, ByVal tp As Short)
       Dim paiInner(0 To PAI.GetLength(0) - 1) As NETPAIR_MODULE.NETPAIR_Declare
       Declare_UTILITY.FromManagedData(PAI, paiInner)
       NETSRT_PAI(paiInner(0), ct, tp)
       Declare_UTILITY.ToManagedData(paiInner, PAI)
   End Sub

   ''' <summary>
   ''' NETPARA is passed by its first element with no staging.
   ''' </summary>
   Public Sub NETSRT_NET(ByRef net() As NETPARA_MODULE.NETPARA, ByVal ct As Integer, ByVal tp As Short)
       NETSRT_NET(net(0), ct, tp)
   End Sub

   ''' <summary>
   ''' Output-only: PinTbl_Declare staging the length of wkPIN is filled, sr, er and MR come back
   ''' ByRef, and the native result is returned.
   ''' </summary>
   Public Function NETPCK_GET(ByRef sr As Integer, ByRef er As Integer, ByRef MR As Integer, ByRef wkPIN() As PinTbl_MODULE.PinTbl) As Integer
       Dim wkPINInner(0 To wkPIN.GetLength(0) - 1) As PinTbl_MODULE.PinTbl_Declare
       Dim rtnVal As Integer = NETPCK_GET(sr, er, MR, wkPINInner(0))
       Declare_UTILITY.ToManagedData(wkPINInner, wkPIN)
       Return rtnVal
   End Function

   ''' <summary>
   ''' Fills only the tail of wkPIN, starting at index no. The staging has wkPIN.Length - no slots,
   ''' and staged entry idx goes to wkPIN(no + idx). A 10-entry wkPIN with no = 4 gets entries 4 to
   ''' 9 written and 0 to 3 untouched. no must be below wkPIN.Length, or wkPININNER(0) is out of
   ''' range.
   ''' </summary>
   Public Function NETPCK_GET(ByRef sr As Integer, ByRef er As Integer, ByRef MR As Integer, ByRef wkPIN() As PinTbl_MODULE.PinTbl, ByVal no As Integer) As Integer
       Dim wkPININNER(0 To wkPIN.GetLength(0) - no - 1) As PinTbl_MODULE.PinTbl_Declare
       Dim count As Integer = NETPCK_GET(sr, er, MR, wkPININNER(0))
       Dim idx As Integer = 0
       ' Every staging slot is converted, whatever count the native call returns, so slots it did
       ' not write reach wkPIN as converted defaults.
       For idx = 0 To wkPININNER.Length - 1
           wkPININNER(idx).ToManagedData(wkPIN(no + idx))
       Next
       Return count
   End Function

   ''' <summary>
   ''' dt and ONETS go in as whole arrays and NETS by its first element; tp and the native result
   ''' pass through unchanged.
   ''' </summary>
   Public Function NETCPY_NET(ByRef dt() As ExttblMODULE.Exttbl, ByVal ct As Integer, ByRef NETS() As NETPARA_MODULE.NETPARA, ByRef ONETS() As NETPARA_MODULE.NETPARA, ByVal tp As Integer) As Integer
       Dim rtnVal As Integer = NETCPY_NET(dt, ct, NETS(0), ONETS, tp)
       Return rtnVal
   End Function

   ''' <summary>
   ''' The native result is discarded, so this function always returns 0.
   ''' </summary>
   Public Function NETCPY_NE2(ByVal dt() As ExttblMODULE.Exttbl, ByVal ct As Integer, ByRef NETS() As NETPARA_MODULE.NETPARA) As Integer
       NETCPY_NE2(dt, ct, NETS(0))
       Dim rtnVal As Integer
       Return rtnVal
   End Function

   ''' <summary>
   ''' NETS is output-only through NETPARA2_Declare staging; the function always returns 0.
   ''' </summary>
   Public Function NETCPY_NE3(ByVal dt() As ExttblMODULE.Exttbl, ByVal ct As Integer, ByRef NETS() As NETPARA2_MODULE.NETPARA2, ByVal ONETS() As NETPARA_MODULE.NETPARA) As Integer
       Dim NETSInner(0 To NETS.GetLength(0) - 1) As NETPARA2_MODULE.NETPARA2_Declare
       NETCPY_NE3(dt, ct, NETSInner(0), ONETS)
       Declare_UTILITY.ToManagedData(NETSInner, NETS)
       Dim rtnVal As Integer
       Return rtnVal
   End Function

   ''' <summary>
   ''' Output-only: des receives the converted staging, while SRC goes in as a whole array.
   ''' </summary>
   Public Function NETCPY_EQU(ByRef SRC() As ExttblMODULE.Exttbl, ByVal ct As Integer, ByRef des() As ExttblMODULE.Exttbl) As Integer
       Dim desInner(0 To des.GetLength(0) - 1) As ExttblMODULE.Exttbl_Declare
       Dim rtnVal As Integer = NETCPY_EQU(SRC, ct, desInner(0))
       Declare_UTILITY.ToManagedData(desInner, des)
       Return rtnVal
   End Function

   ''' <summary>
   ''' extdt.Length equals GetLength(0) for this one-dimensional array, so the staging matches extdt
   ''' exactly.
   ''' </summary>
   Public Function NETCPY_EXT(ByRef NETS() As NETPARA_MODULE.NETPARA, ByRef extdt() As ExttblMODULE.Exttbl, ByVal tp As Integer) As Integer
       Dim extdtInner(0 To extdt.Length - 1) As ExttblMODULE.Exttbl_Declare
       Dim rtnVal As Integer = NETCPY_EXT(NETS, extdtInner(0), tp)
       Declare_UTILITY.ToManagedData(extdtInner, extdt)
       Return rtnVal
   End Function

   ''' <summary>
   ''' Output-only PinTbl staging, the same as NETGET_PSWP and NETGET_PART.
   ''' </summary>
   Public Sub NETGET_NC(ByRef pin() As PinTbl_MODULE.PinTbl)
       Dim pinInner(0 To pin.GetLength(0) - 1) As PinTbl_MODULE.PinTbl_Declare
       NETGET_NC(pinInner(0))
       Declare_UTILITY.ToManagedData(pinInner, pin)
   End Sub

   Public Sub NETGET_PSWP(ByRef pin() As PinTbl_MODULE.PinTbl)
       Dim pinInner(0 To pin.GetLength(0) - 1) As PinTbl_MODULE.PinTbl_Declare
       NETGET_PSWP(pinInner(0))
       Declare_UTILITY.ToManagedData(pinInner, pin)
   End Sub

   ''' <summary>
   ''' Both Exttbl tables round-trip through staging, so any change the native routine makes to
   ''' either is copied back. pdt1, pct1, pdt2 and pct2 pass straight through ByRef.
   ''' </summary>
   Public Function NETCMP_EXT(ByRef DT1() As ExttblMODULE.Exttbl, ByVal ct1 As Integer, ByRef DT2() As ExttblMODULE.Exttbl, ByVal ct2 As Integer, ByRef pdt1 As Structures_MODULE.PExttbl, ByRef pct1 As Integer, ByRef pdt2 As Structures_MODULE.PExttbl, ByRef pct2 As Integer) As Integer
       Dim DT1Inner(0 To DT1.GetLength(0) - 1) As ExttblMODULE.Exttbl_Declare
       Dim DT2Inner(0 To DT2.GetLength(0) - 1) As ExttblMODULE.Exttbl_Declare

       Declare_UTILITY.FromManagedData(DT1, DT1Inner)
       Declare_UTILITY.FromManagedData(DT2, DT2Inner)

       Dim rtnVal As Integer = NETCMP_EXT(DT1Inner(0), ct1, DT2Inner(0), ct2, pdt1, pct1, pdt2, pct2)

       Declare_UTILITY.ToManagedData(DT1Inner, DT1)
       Declare_UTILITY.ToManagedData(DT2Inner, DT2)

       Return rtnVal
   End Function

   ''' <summary>
   ''' wkBFIndex is passed directly and wkTFDATA by its first element.
   ''' </summary>
   Public Sub NETGET_IST(ByRef wkBFIndex As BFIndex_MODULE.BFIndex, ByRef wkTFDATA() As TFDATA_MODULE.TFDATA)
       NETGET_IST(wkBFIndex, wkTFDATA(0))
   End Sub

   Public Sub NETGET_PART(ByRef pntb() As PinTbl_MODULE.PinTbl)
       Dim pntbInner(0 To pntb.GetLength(0) - 1) As PinTbl_MODULE.PinTbl_Declare
       NETGET_PART(pntbInner(0))
       Declare_UTILITY.ToManagedData(pntbInner, pntb)
   End Sub

   ''' <summary>
   ''' TD is output-only. A fresh TBranchPTN_Declare is created with New and filled by PICK_BGet
   ''' together with dt(0), then converted into TD, so TD's incoming value is ignored.
   ''' </summary>
   Public Sub PICK_BGet(ByVal tp As Integer, ByVal id As Integer, ByRef TD As TBranchPTN_MODULE.TBranchPTN, ByRef dt() As TFDATA_MODULE.TFDATA)
       Dim TDinner As TBranchPTN_MODULE.TBranchPTN_Declare
       TDinner = New TBranchPTN_MODULE.TBranchPTN_Declare

       PICK_BGet(tp, id, TDinner, dt(0))
       TDinner.ToManagedData(TD)
   End Sub

   ''' <summary>
   ''' Takes the HDC from mainPanel, passes the DEB1 array whole, releases the HDC and returns the
   ''' native result; mainPanel must not be Nothing.
   ''' </summary>
   Public Function PICK_DSP(ByVal mainPanel As PanelGraphics, ByVal DEB() As Structures_MODULE.DEB1, ByVal F As Integer) As Integer
       Dim hdc As IntPtr = mainPanel.GetHdc
       Dim rtnVal As Integer = PICK_DSP(hdc, DEB, F)
       mainPanel.ReleaseHdc(hdc)
       Return rtnVal
   End Function

   ''' <summary>
   ''' DspDrc2 overload of the same HDC pattern; wkDspAll is passed by reference.
   ''' </summary>
   Public Function PICK_DSP(ByVal mainPanel As PanelGraphics, ByRef wkDspAll As Structures_MODULE.DspDrc2, ByVal F As Integer) As Integer
       Dim hdc As IntPtr = mainPanel.GetHdc
       Dim rtnVal As Integer = PICK_DSP(hdc, wkDspAll, F)
       mainPanel.ReleaseHdc(hdc)
       Return rtnVal
   End Function

   ''' <summary>
   ''' Calls the Private RP0_TBL_Declare overload of PICK_GET, since the Public RecTbl Declare takes
   ''' a different type. It then converts the staging into RP_TBL; R and TYP come back ByRef.
   ''' </summary>
   Public Sub PICK_GET(ByRef RP_TBL() As RP0_TBL_MODULE.RP0_TBL, ByRef R As Single, ByRef TYP As Integer)
       Dim RP_TBLinner(0 To RP_TBL.GetLength(0) - 1) As RP0_TBL_MODULE.RP0_TBL_Declare
       PICK_GET(RP_TBLinner(0), R, TYP)
       Declare_UTILITY.ToManagedData(RP_TBLinner, RP_TBL)
   End Sub

   ''' <summary>
   ''' Same as PICK_GET, using the Private RP0_TBL_Declare overload of PICK_GET2.
   ''' </summary>
   Public Sub PICK_GET2(ByRef RP_TBL() As RP0_TBL_MODULE.RP0_TBL, ByRef R As Single, ByRef TYP As Integer)
       Dim RP_TBLinner(0 To RP_TBL.GetLength(0) - 1) As RP0_TBL_MODULE.RP0_TBL_Declare
       PICK_GET2(RP_TBLinner(0), R, TYP)
       Declare_UTILITY.ToManagedData(RP_TBLinner, RP_TBL)
   End Sub

   ''' <summary>
   ''' The PSC table wrappers pass the first element of an Integer array by reference; no conversion
   ''' is needed for Integer data.
   ''' </summary>
   Public Function PSCdirct(ByVal tbl() As Integer) As Integer
       Dim rtnVal As Integer = PSCdirct(tbl(0))
       Return rtnVal
   End Function

   Public Function PSCfigin(ByVal X As Integer, ByVal Y As Integer, ByRef tbl() As Integer) As Integer
       Return PSCfigin(X, Y, tbl(0))
   End Function

   Public Function PSCplygof(ByVal OF_Renamed As Integer, ByRef tbl1() As Integer, ByRef tbl2() As Integer) As Integer
       Dim rtnVal As Integer = PSCplygof(OF_Renamed, tbl1(0), tbl2(0))
       Return rtnVal
   End Function

   ''' <summary>
   ''' The two-dimensional table is passed by its (0, 0) element. Rectangular .NET arrays are
   ''' row-major, so the native side sees tbl(0, 0), tbl(0, 1) and onward in sequence.
   ''' </summary>
   Public Sub PSCwdkld(ByVal CX As Integer, ByVal CY As Integer, ByVal wd As Integer, ByVal ht As Integer, ByVal clr As Integer, ByVal ang As Integer, ByRef tbl(,) As Integer)
       PSCwdkld(CX, CY, wd, ht, clr, ang, tbl(0, 0))
   End Sub

   Public Sub PSCwdcld2(ByVal CX As Integer, ByVal CY As Integer, ByVal wd As Integer, ByVal ht As Integer, ByVal clr As Integer, ByVal ang As Integer, ByRef tbl(,) As Integer)
       PSCwdcld2(CX, CY, wd, ht, clr, ang, tbl(0, 0))
   End Sub

   Public Sub PSCwdcld(ByVal CX As Integer, ByVal CY As Integer, ByVal wd As Integer, ByVal ht As Integer, ByVal clr As Integer, ByVal ang As Integer, ByRef OUT(,) As Integer)
       PSCwdcld(CX, CY, wd, ht, clr, ang, OUT(0, 0))
   End Sub

   Public Sub PSCwdlld(ByVal CX As Integer, ByVal CY As Integer, ByVal wd As Integer, ByVal ht As Integer, ByVal clr As Integer, ByVal ang As Integer, ByRef OUT(,) As Integer)
       PSCwdlld(CX, CY, wd, ht, clr, ang, OUT(0, 0))
   End Sub

   Public Sub PSCwdarc(ByVal CX As Integer, ByVal CY As Integer, ByVal bang As Integer, ByVal eang As Integer, ByVal cr As Integer, ByVal wid As Integer, ByVal clr As Integer, ByRef OUT(,) As Integer)
       PSCwdarc(CX, CY, bang, eang, cr, wid, clr, OUT(0, 0))
   End Sub

   ''' <summary>
   ''' Same (0, 0) convention as the other PSCwd wrappers, with dir_Renamed forwarded unchanged.
   ''' </summary>
   Public Sub PSCwdlin(ByVal BX As Integer, ByVal BY As Integer, ByVal ex As Integer, ByVal EY As Integer, ByVal wid As Integer, ByVal clr As Integer, ByVal dir_Renamed As Integer, ByRef tbl(,) As Integer)
       PSCwdlin(BX, BY, ex, EY, wid, clr, dir_Renamed, tbl(0, 0))
   End Sub

   ''' <summary>
   ''' Releases the HDC on both the normal path and the exception path. When the native call throws,
   ''' the method returns 0, the default of rtnVal.
   ''' </summary>
   Public Function DISP_LINE(ByVal mainPanel As PanelGraphics, ByRef wkDspAll As DspLine, ByRef vec As VecTbl_MODULE.VecTbl) As Short
       Dim rtnVal As Short
       Dim hdc As IntPtr = mainPanel.GetHdc
       Try
           rtnVal = DISP_LINE(hdc, wkDspAll, vec)
           mainPanel.ReleaseHdc(hdc)
       Catch ex As Exception
           mainPanel.ReleaseHdc(hdc)
       End Try
       Return rtnVal
   End Function

   ''' <summary>
   ''' Both branches of the SW test take the HDC, pass SW on to the native DISP_CHR and release the
   ''' HDC, so only the native routine acts on SW.
   ''' </summary>
   Public Sub DISP_CHR(ByRef mainGraphics As PanelGraphics, ByVal SW As Single, ByVal CHR_DATA() As CHRD, ByRef ww2 As PUB2, ByRef SETXY As Structures_MODULE.XY00)
       If SW = 0 Then
           Dim hdc As IntPtr = mainGraphics.GetHdc
           DISP_CHR(hdc, SW, CHR_DATA, ww2, SETXY)
           mainGraphics.ReleaseHdc(hdc)
       Else
           Dim hdc As IntPtr = mainGraphics.GetHdc
           DISP_CHR(hdc, SW, CHR_DATA, ww2, SETXY)
           mainGraphics.ReleaseHdc(hdc)
       End If
   End Sub

   ''' <summary>
   ''' GET_DISP_CHR fills the table from dt(0) in place.
   ''' </summary>
   Public Sub GET_DISP_CHR(ByRef dt() As TFDATA_MODULE.TFDATA)
       GET_DISP_CHR(dt(0))
   End Sub

   ''' <summary>
   ''' rtnVal starts at 0, which is what the caller gets when the native call throws; the HDC is
   ''' released on either path.
   ''' </summary>
   Public Function DISP_CIRCLE(ByVal mainPanel As PanelGraphics, ByRef wkDspAll As DspArc, ByVal X As Double, ByVal Y As Double, ByVal R As Single) As Short
       Dim rtnVal As Short = 0
       Dim hdc As IntPtr
       hdc = mainPanel.GetHdc
       Try
           rtnVal = DISP_CIRCLE(hdc, wkDspAll, X, Y, R)
           mainPanel.ReleaseHdc(hdc)
       Catch ex As Exception
           mainPanel.ReleaseHdc(hdc)
       End Try
       Return rtnVal
   End Function

   ''' <summary>
   ''' Same HDC handling and 0-on-exception result as DISP_CIRCLE.
   ''' </summary>
   Public Function DISP_RECT(ByVal mainPanel As PanelGraphics, ByRef wkDspAll As DspArc, ByVal lx As Double, ByVal ly As Double, ByVal hx As Double, ByVal hy As Double) As Short
       Dim rtnVal As Short = 0
       Dim hdc As IntPtr
       hdc = mainPanel.GetHdc
       Try
           rtnVal = DISP_RECT(hdc, wkDspAll, lx, ly, hx, hy)
           mainPanel.ReleaseHdc(hdc)
       Catch ex As Exception
           mainPanel.ReleaseHdc(hdc)
       End Try
       Return rtnVal
   End Function

   ''' <summary>
   ''' rtnVal is a Short while the native and public results are Integer. The native value narrows
   ''' on assignment under Option Strict Off, and a value outside Short range raises
   ''' OverflowException there, which the Catch turns into a 0 result. DC_DATA must be non-empty.
   ''' </summary>
   Public Function DISP_AP(ByVal mainPanel As PanelGraphics, ByVal dot As Single, ByVal rc As Single, ByVal aps As Single, ByRef DC_DATA() As DCAPT_MODULE.DCAPT, ByVal DCODE As Short, ByVal col As Integer) As Integer
       Dim rtnVal As Short = 0
       Dim hdc As IntPtr
       hdc = mainPanel.GetHdc
       Try
           rtnVal = DISP_AP(hdc, dot, rc, aps, DC_DATA(0), DCODE, col)
           mainPanel.ReleaseHdc(hdc)
       Catch ex As Exception
           mainPanel.ReleaseHdc(hdc)
       End Try
       Return rtnVal
   End Function

   ''' <summary>
   ''' Same as the PanelGraphics overload, but the HDC comes from a System.Drawing.Graphics; while
   ''' the handle is held, other methods on that Graphics fail until ReleaseHdc runs.
   ''' </summary>
   Public Function DISP_AP(ByVal mainPanel As System.Drawing.Graphics, ByVal dot As Single, ByVal rc As Single, ByVal aps As Single, ByRef DC_DATA() As DCAPT_MODULE.DCAPT, ByVal DCODE As Short, ByVal col As Integer) As Integer
       Dim rtnVal As Short = 0
       Dim hdc As IntPtr
       hdc = mainPanel.GetHdc
       Try
           rtnVal = DISP_AP(hdc, dot, rc, aps, DC_DATA(0), DCODE, col)
           mainPanel.ReleaseHdc(hdc)
       Catch ex As Exception
           mainPanel.ReleaseHdc(hdc)
       End Try
       Return rtnVal
   End Function


   ''' <summary>
   ''' Both Integer tables go by their first element; ConstRLine2 below does the same.
   ''' </summary>
   Public Sub ConstRLine(ByRef tbl1() As Integer, ByRef tbl2() As Integer)
       ConstRLine(tbl1(0), tbl2(0))
   End Sub

   Public Sub ConstRLine2(ByRef tbl1() As Integer, ByRef tbl2() As Integer)
       ConstRLine2(tbl1(0), tbl2(0))
   End Sub

   ''' <summary>
   ''' Vtable is copied into Declare_Vectbl staging one slot longer than Vtable and passed whole,
   ''' which selects the Declare_Vectbl overload. ans(0) receives the result by reference, and
   ''' Vtable itself is not updated.
   ''' </summary>
   Public Function PGetRLine2(ByVal N As Integer, ByVal Vtable() As Vectbltag, ByRef ans() As Integer) As Integer
       Dim Vtableinner(Vtable.Length) As Declare_Vectbl
       Declare_UTILITY.FromManagedData(Vtable, Vtableinner)
       Dim rtnval As Integer = PGetRLine2(N, Vtableinner, ans(0))
       Return rtnval
   End Function

   ''' <summary>
   ''' COM_GetLRdt fills the Integer table in place starting at lrdt(0).
   ''' </summary>
   Public Sub COM_GetLRdt(ByRef lrdt() As Integer)
       COM_GetLRdt(lrdt(0))
   End Sub

#End Region

End Module
