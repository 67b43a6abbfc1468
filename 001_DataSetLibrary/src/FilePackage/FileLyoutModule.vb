' Exposes the data of whichever board file and base file are currently active in DataSet as flat,
' module-level properties and functions. It also exposes application-wide values held by
' DataSet.Instance and by SubFileLyoutModule.Config. Every member resolves its target at call time
' and caches nothing, so the same call returns another file's data once the active file changes.
' Most members read or write a single underlying field. The exceptions derive or convert values:
' coordinate limits narrowed to Single, the inverted companion flag written by NET_VG_SW, DspInf's
' index-to-field mapping, onecon's remap of -1, and CheckBoardType and LocalPass, which combine
' license, user number and file name. Tables and their counters are exposed as separate members,
' and this module never reconciles one with the other.
Option Strict Off
Option Explicit On

Imports Common
Imports Common.Constants_MODULE
Imports Common.Structures_MODULE
Imports Constants = Common.Constants_MODULE
Imports FileIO = DataSetLibrary.FileIO
Imports LicenseKey

Namespace FilePackage
''' <summary>
''' Being a Module, every member here is Shared and can be used unqualified wherever this namespace
''' is imported. Members draw on four roots: DataSet.ActiveBoardFile, DataSet.ActiveBaseFile,
''' DataSet.Instance and SubFileLyoutModule.Config. Only the first two follow the active file;
''' values reached through the other two stay the same when the active file is switched.
''' </summary>
Public Module FileLyoutModule

#Region "基板ファイル全体に関わるデータ"

    ''' <summary>
    ''' Reads and replaces the whole P_ID value held in Pid on the active board file; it is per
    ''' board file, so another board file becoming active changes what this returns.
    ''' </summary>
    Public Property PCB_ID() As P_ID
        Get
            Return DataSet.ActiveBoardFile.Pid.PCB_ID
        End Get
        Set(ByVal Value As P_ID)
            DataSet.ActiveBoardFile.Pid.PCB_ID = Value
        End Set
    End Property


    ''' <summary>
    ''' Range checking and out-of-range behaviour belong to Signal.GetAt; the index is passed
    ''' through unchanged.
    ''' </summary>
    Public Function SigTbl(ByVal index As Integer) As SigInf
        Return DataSet.ActiveBoardFile.Signal.GetAt(index)
    End Function


#End Region

#Region "機種固有のデータ"

    ''' <summary>
    ''' Shares its storage field, _SelLNo, with SelLNo further down, so writing either property
    ''' changes what both return.
    ''' </summary>
    Public Property ACT_SOU_NO() As Short
        Get
            Return DataSet.ActiveBaseFile.ValValues._SelLNo
        End Get
        Set(ByVal Value As Short)
            DataSet.ActiveBaseFile.ValValues._SelLNo = Value
        End Set
    End Property

    ''' <summary>
    ''' Indexed pass-through to the active base file; the index is not validated here, so its valid
    ''' range is whatever ACT_SOU_NAME on the base file accepts.
    ''' </summary>
    Public Property ACT_SOU_NAME(ByVal index As Integer) As String
        Get
            Return DataSet.ActiveBaseFile.ACT_SOU_NAME(index)
        End Get
        Set(ByVal value As String)
            DataSet.ActiveBaseFile.ACT_SOU_NAME(index) = value
        End Set
    End Property

    ''' <summary>
    ''' Stored on the active base file itself rather than in its ValValues block, like the other
    ''' SOU_* members in this region.
    ''' </summary>
    Public Property SOU_NO_MAX() As Short
        Get
            Return DataSet.ActiveBaseFile.SOU_NO_MAX
        End Get
        Set(ByVal Value As Short)
            DataSet.ActiveBaseFile.SOU_NO_MAX = Value
        End Set
    End Property

    ''' <summary>
    ''' Indexed Short per position, forwarded unchanged; SOU_NO_TOU_SEARCH below performs the lookup
    ''' in the opposite direction on the same base file.
    ''' </summary>
    Public Property SOU_NO_TOU(ByVal index As Integer) As Short
        Get
            Return DataSet.ActiveBaseFile.SOU_NO_TOU(index)
        End Get
        Set(ByVal Value As Short)
            DataSet.ActiveBaseFile.SOU_NO_TOU(index) = Value
        End Set
    End Property

    ''' <summary>
    ''' Takes a Short value and returns an Integer produced by the base file's own search; the
    ''' result on a miss is defined there, not here.
    ''' </summary>
    Public Function SOU_NO_TOU_SEARCH(ByVal sno As Short) As Integer
        Return DataSet.ActiveBaseFile.SOU_NO_TOU_SEARCH(sno)
    End Function


    ''' <summary>
    ''' Per-index Short held on the base file, separate from the SOU_NO_TOU values even though both
    ''' are indexed the same way.
    ''' </summary>
    Public Property SOU_DISP_NO(ByVal index As Integer) As Short
        Get
            Return DataSet.ActiveBaseFile.SOU_DISP_NO(index)
        End Get
        Set(ByVal Value As Short)
            DataSet.ActiveBaseFile.SOU_DISP_NO(index) = Value
        End Set
    End Property

    ''' <summary>
    ''' Integer per index; SOU_F_COL below is a second Integer table indexed the same way, and the
    ''' two are stored independently.
    ''' </summary>
    Public Property SOU_L_COL(ByVal index As Integer) As Integer
        Get
            Return DataSet.ActiveBaseFile.SOU_L_COL(index)
        End Get
        Set(ByVal Value As Integer)
            DataSet.ActiveBaseFile.SOU_L_COL(index) = Value
        End Set
    End Property

    Public Property SOU_F_COL(ByVal index As Integer) As Integer
        Get
            Return DataSet.ActiveBaseFile.SOU_F_COL(index)
        End Get
        Set(ByVal Value As Integer)
            DataSet.ActiveBaseFile.SOU_F_COL(index) = Value
        End Set
    End Property

    ''' <summary>
    ''' PointF is a value type, so a caller gets a copy; to move one coordinate, read it into a
    ''' local, change it and assign the whole PointF back.
    ''' </summary>
    Public Property ViewPoint() As PointF
        Get
            Return DataSet.ActiveBaseFile.ViewPoint
        End Get
        Set(ByVal Value As PointF)
            DataSet.ActiveBaseFile.ViewPoint = Value
        End Set
    End Property


    ''' <summary>
    ''' Shares its field, _TopLNo, with the TopLNo property, so the two names are interchangeable.
    ''' </summary>
    Public Property TOP_SOU_NO() As Short
        Get
            Return DataSet.ActiveBaseFile.ValValues._TopLNo
        End Get
        Set(ByVal Value As Short)
            DataSet.ActiveBaseFile.ValValues._TopLNo = Value
        End Set
    End Property

    ''' <summary>
    ''' Short switch stored directly on the active base file, outside ValValues.
    ''' </summary>
    Public Property GBER_IN_SW() As Short
        Get
            Return DataSet.ActiveBaseFile.GBER_IN_SW
        End Get
        Set(ByVal Value As Short)
            DataSet.ActiveBaseFile.GBER_IN_SW = Value
        End Set
    End Property

    ''' <summary>
    ''' Exposed as Double but stored as Single through CSng, so precision is lost on the way in:
    ''' setting 0.1 reads back as about 0.100000001490116. The same narrowing applies to Y_MIN,
    ''' X_MAX and Y_MAX.
    ''' </summary>
    Public Property X_MIN() As Double
        Get
            Return DataSet.ActiveBaseFile.BoardMinMax.X_MIN
        End Get
        Set(ByVal Value As Double)
            DataSet.ActiveBaseFile.BoardMinMax.X_MIN = CSng(Value)
        End Set
    End Property

    Public Property Y_MIN() As Double
        Get
            Return DataSet.ActiveBaseFile.BoardMinMax.Y_MIN
        End Get
        Set(ByVal Value As Double)
            DataSet.ActiveBaseFile.BoardMinMax.Y_MIN = CSng(Value)
        End Set
    End Property

    Public Property X_MAX() As Double
        Get
            Return DataSet.ActiveBaseFile.BoardMinMax.X_MAX
        End Get
        Set(ByVal Value As Double)
            DataSet.ActiveBaseFile.BoardMinMax.X_MAX = CSng(Value)
        End Set
    End Property

    Public Property Y_MAX() As Double
        Get
            Return DataSet.ActiveBaseFile.BoardMinMax.Y_MAX
        End Get
        Set(ByVal Value As Double)
            DataSet.ActiveBaseFile.BoardMinMax.Y_MAX = CSng(Value)
        End Set
    End Property

    ''' <summary>
    ''' Hands back the table's _datas array as is, with no copy made in this module. ReadOnly stops
    ''' callers from assigning a new array through this property, not from writing into elements of
    ''' the array it returns. MaxPc reports the table's DataCount rather than this array's length.
    ''' </summary>
    Public ReadOnly Property Pcnv() As PC_TBL()
        Get
            Return DataSet.ActiveBaseFile.Pcnv._datas
        End Get
    End Property

    ''' <summary>
    ''' Unlike Pcnv, this table comes from the active board file, not the base file.
    ''' </summary>
    Public ReadOnly Property Vlay() As Visible_Lay()
        Get
            Return DataSet.ActiveBoardFile.VLay._datas
        End Get
    End Property

    ''' <summary>
    ''' Array read from the BNK table of the active board file; no count is exposed beside it in
    ''' this module.
    ''' </summary>
    Public ReadOnly Property BK_Tbl() As BNKPARA()
        Get
            Return DataSet.ActiveBoardFile.BNK._datas
        End Get
    End Property

    ''' <summary>
    ''' noDRCG below reports the length of this same array.
    ''' </summary>
    Public ReadOnly Property DRCG() As DRCGAP()
        Get
            Return DataSet.ActiveBoardFile.Gap._datas
        End Get
    End Property

    ''' <summary>
    ''' Returns the array length narrowed to Short, so every element counts, whether filled or not;
    ''' a length above Short.MaxValue cannot be represented in the return type.
    ''' </summary>
    Public Function noDRCG() As Short
        Return DataSet.ActiveBoardFile.Gap._datas.Length
    End Function

    ''' <summary>
    ''' Array read from the Hikaku table of the active board file, passed out without a matching
    ''' counter.
    ''' </summary>
    Public ReadOnly Property Hikaku() As Hikaku_LIST()
        Get
            Return DataSet.ActiveBoardFile.Hikaku._datas
        End Get
    End Property


    ''' <summary>
    ''' NETP and NETZ below both expose their table's _datas array from the active board file,
    ''' without a separate count.
    ''' </summary>
    Public ReadOnly Property NETP() As NETPAIR()
        Get
            Return DataSet.ActiveBoardFile.NETP._datas
        End Get
    End Property


    Public ReadOnly Property NETZ() As NETZOKU()
        Get
            Return DataSet.ActiveBoardFile.Netz._datas
        End Get
    End Property


    ''' <summary>
    ''' nNetChg beside it is a separate field in SwapValues; nothing here ties that counter to this
    ''' array's length, so callers must keep the two consistent.
    ''' </summary>
    Public ReadOnly Property NetChg() As NetChgtbl()
        Get
            Return DataSet.ActiveBoardFile.SwapValues.NetChg
        End Get
    End Property

    ''' <summary>
    ''' Counter paired with NetChg, stored independently of the array it describes.
    ''' </summary>
    Public Property nNetChg() As Short
        Get
            Return DataSet.ActiveBoardFile.SwapValues.nNetChg
        End Get
        Set(ByVal Value As Short)
            DataSet.ActiveBoardFile.SwapValues.nNetChg = Value
        End Set
    End Property

    ''' <summary>
    ''' nArDRC further down is the paired counter in PtnValues; dArDRC is a different field held on
    ''' the base file.
    ''' </summary>
    Public ReadOnly Property ArDRC() As AreaDRC()
        Get
            Return DataSet.ActiveBoardFile.PtnValues.ArDRC
        End Get
    End Property

    ''' <summary>
    ''' Comes from DataSet.Instance rather than the active file, so it stays the same when the
    ''' active board changes. cMitsum and nMitsum are two separate Short fields beside it, and this
    ''' module does not relate either one to the array length.
    ''' </summary>
    Public ReadOnly Property Mitsum() As Mitsumori()
        Get
            Return DataSet.Instance.HpgValues.Mitsum
        End Get
    End Property

    Public Property cMitsum() As Short
        Get
            Return DataSet.Instance.HpgValues.cMitsum
        End Get
        Set(ByVal Value As Short)
            DataSet.Instance.HpgValues.cMitsum = Value
        End Set
    End Property
    ''' <summary>
    ''' Reads Config.SysVal.FACTORY; it is not an element of the SYS_PARA array exposed near the end
    ''' of this module.
    ''' </summary>
    Public Property SYS_PARA3() As Short
        Get
            Return SubFileLyoutModule.Config.SysVal.FACTORY
        End Get
        Set(ByVal Value As Short)
            SubFileLyoutModule.Config.SysVal.FACTORY = Value
        End Set
    End Property

    ''' <summary>
    ''' Second Short field beside cMitsum in HpgValues; both are set independently.
    ''' </summary>
    Public Property nMitsum() As Short
        Get
            Return DataSet.Instance.HpgValues.nMitsum
        End Get
        Set(ByVal Value As Short)
            DataSet.Instance.HpgValues.nMitsum = Value
        End Set
    End Property

    ''' <summary>
    ''' Application-wide through DataSet.Instance, with cHaifu and nHaifu as independent Short
    ''' fields in the same block.
    ''' </summary>
    Public ReadOnly Property Haifu() As Haifumoto()
        Get
            Return DataSet.Instance.HbsValues.Haifu
        End Get
    End Property

    Public Property cHaifu() As Short
        Get
            Return DataSet.Instance.HbsValues.cHaifu
        End Get
        Set(ByVal Value As Short)
            DataSet.Instance.HbsValues.cHaifu = Value
        End Set
    End Property

    ''' <summary>
    ''' Stored separately from cHaifu in HbsValues; writing one leaves the other as it was.
    ''' </summary>
    Public Property nHaifu() As Short
        Get
            Return DataSet.Instance.HbsValues.nHaifu
        End Get
        Set(ByVal Value As Short)
            DataSet.Instance.HbsValues.nHaifu = Value
        End Set
    End Property

    ''' <summary>
    ''' Counter kept in PtnValues next to ArDRC and written independently of that array.
    ''' </summary>
    Public Property nArDRC() As Short
        Get
            Return DataSet.ActiveBoardFile.PtnValues.nArDRC
        End Get
        Set(ByVal Value As Short)
            DataSet.ActiveBoardFile.PtnValues.nArDRC = Value
        End Set
    End Property

    ''' <summary>
    ''' Read-only array from PtnValues; no counter for it is exposed in this module.
    ''' </summary>
    Public ReadOnly Property ArImply() As AreaImply()
        Get
            Return DataSet.ActiveBoardFile.PtnValues.ArImply
        End Get
    End Property

    ''' <summary>
    ''' Paired with nST_TBL and with the flag fST_TBL, all three being separate fields in PtnValues.
    ''' </summary>
    Public ReadOnly Property st_tbl() As Scdtbl()
        Get
            Return DataSet.ActiveBoardFile.PtnValues.st_tbl
        End Get
    End Property

    ''' <summary>
    ''' Counter for st_tbl; this module does not check it against the array length.
    ''' </summary>
    Public Property nST_TBL() As Short
        Get
            Return DataSet.ActiveBoardFile.PtnValues.nST_TBL
        End Get
        Set(ByVal Value As Short)
            DataSet.ActiveBoardFile.PtnValues.nST_TBL = Value
        End Set
    End Property

    ''' <summary>
    ''' Entries are fetched through GetAt on the VI_TBL object, while the counter nVI_TBL lives
    ''' inside that same object.
    ''' </summary>
    Public Function VI_TBL(ByVal index As Integer) As Viatbl2
        Return DataSet.ActiveBoardFile.PtnValues.VI_TBL.GetAt(index)
    End Function

    ''' <summary>
    ''' Counter held inside the VI_TBL object itself, unlike the other PtnValues counters, which sit
    ''' beside their arrays.
    ''' </summary>
    Public Property nVI_TBL() As Short
        Get
            Return DataSet.ActiveBoardFile.PtnValues.VI_TBL.nVI_TBL
        End Get
        Set(ByVal Value As Short)
            DataSet.ActiveBoardFile.PtnValues.VI_TBL.nVI_TBL = Value
        End Set
    End Property

    ''' <summary>
    ''' Returns the Tapertbl value itself rather than an array; there is no setter here.
    ''' </summary>
    Public ReadOnly Property TP_TBL() As Tapertbl
        Get
            Return DataSet.ActiveBoardFile.PtnValues.TP_TBL
        End Get
    End Property

    ''' <summary>
    ''' Two-dimensional table; fWD_TBL is the Boolean stored next to it in PtnValues.
    ''' </summary>
    Public ReadOnly Property WD_TBL() As Wdttbl(,)
        Get
            Return DataSet.ActiveBoardFile.PtnValues.WD_TBL
        End Get
    End Property

    ''' <summary>
    ''' Boolean stored in PtnValues next to WD_TBL and set independently of that table.
    ''' </summary>
    Public Property fWD_TBL() As Boolean
        Get
            Return DataSet.ActiveBoardFile.PtnValues.fWD_TBL
        End Get
        Set(ByVal Value As Boolean)
            DataSet.ActiveBoardFile.PtnValues.fWD_TBL = Value
        End Set
    End Property

    ''' <summary>
    ''' Boolean stored in PtnValues next to st_tbl and nST_TBL.
    ''' </summary>
    Public Property fST_TBL() As Boolean
        Get
            Return DataSet.ActiveBoardFile.PtnValues.fST_TBL
        End Get
        Set(ByVal Value As Boolean)
            DataSet.ActiveBoardFile.PtnValues.fST_TBL = Value
        End Set
    End Property

    ''' <summary>
    ''' GRD, iGRD and HGRD map to the GRID, iGRID and hGRID fields of GridValues; each is a
    ''' two-dimensional Single array.
    ''' </summary>
    Public ReadOnly Property GRD() As Single(,)
        Get
            Return DataSet.ActiveBoardFile.GridValues.GRID
        End Get
    End Property

    Public ReadOnly Property iGRD() As Single(,)
        Get
            Return DataSet.ActiveBoardFile.GridValues.iGRID
        End Get
    End Property

    Public ReadOnly Property HGRD() As Single(,)
        Get
            Return DataSet.ActiveBoardFile.GridValues.hGRID
        End Get
    End Property

    ''' <summary>
    ''' Maps to GridNoMax on the active board file's GridValues.
    ''' </summary>
    Public Property GRI_NO_MAX() As Short
        Get
            Return DataSet.ActiveBoardFile.GridValues.GridNoMax
        End Get
        Set(ByVal Value As Short)
            DataSet.ActiveBoardFile.GridValues.GridNoMax = Value
        End Set
    End Property

    ''' <summary>
    ''' Forwards both arguments to GridValues.AnazuRedim; Preserve defaults to False, so a plain
    ''' call does not ask for existing contents to be kept.
    ''' </summary>
    Public Sub AnazuRedim(ByVal Size As Integer, Optional ByVal Preserve As Boolean = False)
        DataSet.ActiveBoardFile.GridValues.AnazuRedim(Size, Preserve)
    End Sub

    ''' <summary>
    ''' Indexed Single accessors into GridValues; this one and AnaR2, AnaT, PartPoint and TH_* pass
    ''' the index through unchanged and do no bounds checking of their own.
    ''' </summary>
    Public Property AnaR(ByVal index As Integer) As Single
        Get
            Return DataSet.ActiveBoardFile.GridValues.AnaR(index)
        End Get
        Set(ByVal Value As Single)
            DataSet.ActiveBoardFile.GridValues.AnaR(index) = Value
        End Set
    End Property

    Public Property PartPoint(ByVal index As Integer) As Single
        Get
            Return DataSet.ActiveBoardFile.GridValues.PartPoint(index)
        End Get
        Set(ByVal Value As Single)
            DataSet.ActiveBoardFile.GridValues.PartPoint(index) = Value
        End Set
    End Property

    ''' <summary>
    ''' Typed as Single even though the name suggests a flag, so callers compare numerically rather
    ''' than as a Boolean.
    ''' </summary>
    Public Property TH_Flag(ByVal index As Integer) As Single
        Get
            Return DataSet.ActiveBoardFile.GridValues.TH_Flag(index)
        End Get
        Set(ByVal Value As Single)
            DataSet.ActiveBoardFile.GridValues.TH_Flag(index) = Value
        End Set
    End Property

    Public Property TH_From(ByVal index As Integer) As Single
        Get
            Return DataSet.ActiveBoardFile.GridValues.TH_From(index)
        End Get
        Set(ByVal Value As Single)
            DataSet.ActiveBoardFile.GridValues.TH_From(index) = Value
        End Set
    End Property

    ''' <summary>
    ''' Same pass-through as TH_From, with the index parameter spelled Index.
    ''' </summary>
    Public Property TH_To(ByVal Index As Integer) As Single
        Get
            Return DataSet.ActiveBoardFile.GridValues.TH_To(Index)
        End Get
        Set(ByVal Value As Single)
            DataSet.ActiveBoardFile.GridValues.TH_To(Index) = Value
        End Set
    End Property

    Public Property AnaR2(ByVal index As Integer) As Single
        Get
            Return DataSet.ActiveBoardFile.GridValues.AnaR2(index)
        End Get
        Set(ByVal Value As Single)
            DataSet.ActiveBoardFile.GridValues.AnaR2(index) = Value
        End Set
    End Property

    Public Property AnaT(ByVal index As Integer) As Single
        Get
            Return DataSet.ActiveBoardFile.GridValues.AnaT(index)
        End Get
        Set(ByVal Value As Single)
            DataSet.ActiveBoardFile.GridValues.AnaT(index) = Value
        End Set
    End Property

    ''' <summary>
    ''' LocalPass uses this value: above 1 it builds a path under the temporary directory, otherwise
    ''' it uses the file name as stored.
    ''' </summary>
    Public Property USER_NO() As Short
        Get
            Return DataSet.ActiveBoardFile.USER_NO
        End Get
        Set(ByVal Value As Short)
            DataSet.ActiveBoardFile.USER_NO = Value
        End Set
    End Property

    ''' <summary>
    ''' Replaces the whole USER value on the active board file; no per-field setter is offered here.
    ''' </summary>
    Public Property USERS() As USER
        Get
            Return DataSet.ActiveBoardFile.USERS
        End Get
        Set(ByVal Value As USER)
            DataSet.ActiveBoardFile.USERS = Value
        End Set
    End Property

    ''' <summary>
    ''' String stored on the active board file and passed through unchanged in both directions.
    ''' </summary>
    Public Property TASK_PASS() As String
        Get
            Return DataSet.ActiveBoardFile.TASK_PASS
        End Get
        Set(ByVal Value As String)
            DataSet.ActiveBoardFile.TASK_PASS = Value
        End Set
    End Property

#End Region

#Region "システムデータ"
    ''' <summary>
    ''' From here on, members read ValValues on the active base file unless they route through
    ''' SubFileLyoutModule.Config.
    ''' </summary>
    Public Property stack_cd() As Short
        Get
            Return DataSet.ActiveBaseFile.ValValues._stack_cd
        End Get
        Set(ByVal Value As Short)
            DataSet.ActiveBaseFile.ValValues._stack_cd = Value
        End Set
    End Property

    Public Property D_code() As Short
        Get
            Return DataSet.ActiveBaseFile.ValValues._D_code
        End Get
        Set(ByVal Value As Short)
            DataSet.ActiveBaseFile.ValValues._D_code = Value
        End Set
    End Property

    ''' <summary>
    ''' drcmod, prdrcmod, rdrcerr and thrumod are independent Booleans; setting one does not change
    ''' the others.
    ''' </summary>
    Public Property drcmod() As Boolean
        Get
            Return DataSet.ActiveBaseFile.ValValues._drcmod
        End Get
        Set(ByVal Value As Boolean)
            DataSet.ActiveBaseFile.ValValues._drcmod = Value
        End Set
    End Property


    Public Property prdrcmod() As Boolean
        Get
            Return DataSet.ActiveBaseFile.ValValues._prdrcmod
        End Get
        Set(ByVal Value As Boolean)
            DataSet.ActiveBaseFile.ValValues._prdrcmod = Value
        End Set
    End Property

    Public Property rdrcerr() As Boolean
        Get
            Return DataSet.ActiveBaseFile.ValValues._rdrcerr
        End Get
        Set(ByVal Value As Boolean)
            DataSet.ActiveBaseFile.ValValues._rdrcerr = Value
        End Set
    End Property

    Public Property thrumod() As Boolean
        Get
            Return DataSet.ActiveBaseFile.ValValues._thrumod
        End Get
        Set(ByVal Value As Boolean)
            DataSet.ActiveBaseFile.ValValues._thrumod = Value
        End Set
    End Property

    ''' <summary>
    ''' Short rather than Boolean, unlike NegaSW further down, which is a separate field.
    ''' </summary>
    Public Property DRC_NEGA() As Short
        Get
            Return DataSet.ActiveBaseFile.ValValues._DRC_NEGA
        End Get
        Set(ByVal Value As Short)
            DataSet.ActiveBaseFile.ValValues._DRC_NEGA = Value
        End Set
    End Property

    Public Property pusher() As Boolean
        Get
            Return DataSet.ActiveBaseFile.ValValues._pusher
        End Get
        Set(ByVal Value As Boolean)
            DataSet.ActiveBaseFile.ValValues._pusher = Value
        End Set
    End Property

    Public Property autocon() As Boolean
        Get
            Return DataSet.ActiveBaseFile.ValValues._autocon
        End Get
        Set(ByVal Value As Boolean)
            DataSet.ActiveBaseFile.ValValues._autocon = Value
        End Set
    End Property

    Public Property potential() As Boolean
        Get
            Return DataSet.ActiveBaseFile.ValValues._potential
        End Get
        Set(ByVal Value As Boolean)
            DataSet.ActiveBaseFile.ValValues._potential = Value
        End Set
    End Property

    Public Property multimod() As Boolean
        Get
            Return DataSet.ActiveBaseFile.ValValues._multimod
        End Get
        Set(ByVal Value As Boolean)
            DataSet.ActiveBaseFile.ValValues._multimod = Value
        End Set
    End Property

    ''' <summary>
    ''' Short pass-through into ValValues of the active base file.
    ''' </summary>
    Public Property HOSEI() As Short
        Get
            Return DataSet.ActiveBaseFile.ValValues._HOSEI
        End Get
        Set(ByVal Value As Short)
            DataSet.ActiveBaseFile.ValValues._HOSEI = Value
        End Set
    End Property


    ''' <summary>
    ''' The setter replaces the whole array reference; NET_AREC below works the same way, with
    ''' NET_AREC_C as its separately stored count.
    ''' </summary>
    Public Property NET_PREC() As RecTbl()
        Get
            Return DataSet.ActiveBaseFile.ValValues._NET_PREC
        End Get
        Set(ByVal Value As RecTbl())
            DataSet.ActiveBaseFile.ValValues._NET_PREC = Value
        End Set
    End Property

    Public Property NET_AREC() As RecTbl()
        Get
            Return DataSet.ActiveBaseFile.ValValues._NET_AREC
        End Get
        Set(ByVal Value As RecTbl())
            DataSet.ActiveBaseFile.ValValues._NET_AREC = Value
        End Set
    End Property

    ''' <summary>
    ''' Count kept apart from NET_AREC, so resizing the array does not update it.
    ''' </summary>
    Public Property NET_AREC_C() As Integer
        Get
            Return DataSet.ActiveBaseFile.ValValues._NET_AREC_C
        End Get
        Set(ByVal Value As Integer)
            DataSet.ActiveBaseFile.ValValues._NET_AREC_C = Value
        End Set
    End Property

    ''' <summary>
    ''' Setter swaps in a whole String array; individual entries are not reachable by index through
    ''' this property.
    ''' </summary>
    Public Property NET_REFS() As String()
        Get
            Return DataSet.ActiveBaseFile.ValValues._NET_REFS
        End Get
        Set(ByVal Value As String())
            DataSet.ActiveBaseFile.ValValues._NET_REFS = Value
        End Set
    End Property


    ''' <summary>
    ''' Single String, stored separately from the indexed NET_SIG2 array and from the count
    ''' NET_SIG_C.
    ''' </summary>
    Public Property NET_SIG() As String
        Get
            Return DataSet.ActiveBaseFile.ValValues._NET_SIG
        End Get
        Set(ByVal Value As String)
            DataSet.ActiveBaseFile.ValValues._NET_SIG = Value
        End Set
    End Property


    ''' <summary>
    ''' The index must fall within the bounds last set by ReDimNetSig2 or by other code that assigns
    ''' _NET_SIG2.
    ''' </summary>
    Public Property NET_SIG2(ByVal Index As Integer) As String
        Get
            Return DataSet.ActiveBaseFile.ValValues._NET_SIG2(Index)
        End Get
        Set(ByVal Value As String)
            DataSet.ActiveBaseFile.ValValues._NET_SIG2(Index) = Value
        End Set
    End Property


    ''' <summary>
    ''' Size is the upper bound, not the length, so ReDimNetSig2(9) yields indices 0 to 9. With
    ''' Preserve, existing strings up to the new bound are kept; otherwise a fresh array of Nothing
    ''' entries replaces the old one.
    ''' </summary>
    Public Sub ReDimNetSig2(ByVal Size As Integer, Optional ByVal Preserve As Boolean = False)
        If Preserve Then
            ReDim Preserve DataSet.ActiveBaseFile.ValValues._NET_SIG2(Size)
        Else
            DataSet.ActiveBaseFile.ValValues._NET_SIG2 = New String(Size) {}
        End If
    End Sub


    ''' <summary>
    ''' Count stored apart from the NET_SIG2 array; ReDimNetSig2 does not update it.
    ''' </summary>
    Public Property NET_SIG_C() As Integer
        Get
            Return DataSet.ActiveBaseFile.ValValues._NET_SIG_C
        End Get
        Set(ByVal Value As Integer)
            DataSet.ActiveBaseFile.ValValues._NET_SIG_C = Value
        End Set
    End Property

    ''' <summary>
    ''' Held on the active base file, whereas NET_VGDSP, NET_NCDSP and NET_PSDSP below go to
    ''' Config.SysVal and do not follow the active file.
    ''' </summary>
    Public Property NET_DSP() As Short
        Get
            Return DataSet.ActiveBaseFile.ValValues._NET_DSP
        End Get
        Set(ByVal Value As Short)
            DataSet.ActiveBaseFile.ValValues._NET_DSP = Value
        End Set
    End Property

    ''' <summary>
    ''' Maps to VG_DISP in Config.SysVal, not to any field of the base file.
    ''' </summary>
    Public Property NET_VGDSP() As Short
        Get
            Return SubFileLyoutModule.Config.SysVal.VG_DISP
        End Get
        Set(ByVal Value As Short)
            SubFileLyoutModule.Config.SysVal.VG_DISP = Value
        End Set
    End Property

    Public Property NET_NCDSP() As Short
        Get
            Return SubFileLyoutModule.Config.SysVal.NC_DISP
        End Get
        Set(ByVal Value As Short)
            SubFileLyoutModule.Config.SysVal.NC_DISP = Value
        End Set
    End Property

    Public Property NET_PSDSP() As Short
        Get
            Return SubFileLyoutModule.Config.SysVal.PS_DISP
        End Get
        Set(ByVal Value As Short)
            SubFileLyoutModule.Config.SysVal.PS_DISP = Value
        End Set
    End Property

    ''' <summary>
    ''' Reads back the value exactly as written, held in _NET_VG_SW2.
    ''' </summary>
    Public Property NET_VG_SW() As Short
        Get
            Return DataSet.ActiveBaseFile.ValValues._NET_VG_SW2
        End Get
        Set(ByVal Value As Short)
            ' Each write also sets _NET_VG_SW to the opposite state: 0 stores 1 there, and any
            ' nonzero value, such as 1 or 5, stores 0.
            DataSet.ActiveBaseFile.ValValues._NET_VG_SW2 = Value
            If Value = 0 Then
                DataSet.ActiveBaseFile.ValValues._NET_VG_SW = 1
            Else
                DataSet.ActiveBaseFile.ValValues._NET_VG_SW = 0
            End If
        End Set
    End Property


    ''' <summary>
    ''' NET_MIN_SW and NET_BLINK_SW are plain Short pass-throughs with no companion field.
    ''' </summary>
    Public Property NET_MIN_SW() As Short
        Get
            Return DataSet.ActiveBaseFile.ValValues._NET_MIN_SW
        End Get
        Set(ByVal Value As Short)
            DataSet.ActiveBaseFile.ValValues._NET_MIN_SW = Value
        End Set
    End Property

    Public Property NET_BLINK_SW() As Short
        Get
            Return DataSet.ActiveBaseFile.ValValues._NET_BLINK_SW
        End Get
        Set(ByVal Value As Short)
            DataSet.ActiveBaseFile.ValValues._NET_BLINK_SW = Value
        End Set
    End Property

    ''' <summary>
    ''' Short stored in ValValues of the active base file.
    ''' </summary>
    Public Property DisGNo() As Short
        Get
            Return DataSet.ActiveBaseFile.ValValues._DisGNo
        End Get
        Set(ByVal Value As Short)
            DataSet.ActiveBaseFile.ValValues._DisGNo = Value
        End Set
    End Property

    ''' <summary>
    ''' GRID_SELECT and GRID_D_SW are separate Short fields in ValValues.
    ''' </summary>
    Public Property GRID_SELECT() As Short
        Get
            Return DataSet.ActiveBaseFile.ValValues._GRID_SELECT
        End Get
        Set(ByVal Value As Short)
            DataSet.ActiveBaseFile.ValValues._GRID_SELECT = Value
        End Set
    End Property

    Public Property GRID_D_SW() As Short
        Get
            Return DataSet.ActiveBaseFile.ValValues._GRID_D_SW
        End Get
        Set(ByVal Value As Short)
            DataSet.ActiveBaseFile.ValValues._GRID_D_SW = Value
        End Set
    End Property

    ''' <summary>
    ''' GX and GY are independent Single fields; neither setter touches the other.
    ''' </summary>
    Public Property GX() As Single
        Get
            Return DataSet.ActiveBaseFile.ValValues._GX
        End Get
        Set(ByVal Value As Single)
            DataSet.ActiveBaseFile.ValValues._GX = Value
        End Set
    End Property

    Public Property GY() As Single
        Get
            Return DataSet.ActiveBaseFile.ValValues._GY
        End Get
        Set(ByVal Value As Single)
            DataSet.ActiveBaseFile.ValValues._GY = Value
        End Set
    End Property

    ''' <summary>
    ''' KGENTEN_SW, KYUSYU_SW and haba_sw are separate Short fields, written one at a time.
    ''' </summary>
    Public Property KGENTEN_SW() As Short
        Get
            Return DataSet.ActiveBaseFile.ValValues._KGENTEN_SW
        End Get
        Set(ByVal Value As Short)
            DataSet.ActiveBaseFile.ValValues._KGENTEN_SW = Value
        End Set
    End Property

    Public Property KYUSYU_SW() As Short
        Get
            Return DataSet.ActiveBaseFile.ValValues._KYUSYU_SW
        End Get
        Set(ByVal Value As Short)
            DataSet.ActiveBaseFile.ValValues._KYUSYU_SW = Value
        End Set
    End Property

    Public Property haba_sw() As Short
        Get
            Return DataSet.ActiveBaseFile.ValValues._haba_sw
        End Get
        Set(ByVal Value As Short)
            DataSet.ActiveBaseFile.ValValues._haba_sw = Value
        End Set
    End Property

    ''' <summary>
    ''' Same field as ACT_SOU_NO.
    ''' </summary>
    Public Property SelLNo() As Short
        Get
            Return DataSet.ActiveBaseFile.ValValues._SelLNo
        End Get
        Set(ByVal Value As Short)
            DataSet.ActiveBaseFile.ValValues._SelLNo = Value
        End Set
    End Property

    ''' <summary>
    ''' Same field as TOP_SOU_NO.
    ''' </summary>
    Public Property TopLNo() As Short
        Get
            Return DataSet.ActiveBaseFile.ValValues._TopLNo
        End Get
        Set(ByVal Value As Short)
            DataSet.ActiveBaseFile.ValValues._TopLNo = Value
        End Set
    End Property

    ''' <summary>
    ''' Short stored in ValValues; no range check is made here.
    ''' </summary>
    Public Property curtype() As Short
        Get
            Return DataSet.ActiveBaseFile.ValValues._curtype
        End Get
        Set(ByVal Value As Short)
            DataSet.ActiveBaseFile.ValValues._curtype = Value
        End Set
    End Property

    ''' <summary>
    ''' Short, whereas the DRC switches above are Booleans.
    ''' </summary>
    Public Property LandDRC() As Short
        Get
            Return DataSet.ActiveBaseFile.ValValues._LandDRC
        End Get
        Set(ByVal Value As Short)
            DataSet.ActiveBaseFile.ValValues._LandDRC = Value
        End Set
    End Property

    ''' <summary>
    ''' HatSW and NegaSW are independent Booleans.
    ''' </summary>
    Public Property HatSW() As Boolean
        Get
            Return DataSet.ActiveBaseFile.ValValues._HatSW
        End Get
        Set(ByVal Value As Boolean)
            DataSet.ActiveBaseFile.ValValues._HatSW = Value
        End Set
    End Property

    Public Property NegaSW() As Boolean
        Get
            Return DataSet.ActiveBaseFile.ValValues._NegaSW
        End Get
        Set(ByVal Value As Boolean)
            DataSet.ActiveBaseFile.ValValues._NegaSW = Value
        End Set
    End Property

    ''' <summary>
    ''' drcLayout and hgtLayout are independent Booleans.
    ''' </summary>
    Public Property drcLayout() As Boolean
        Get
            Return DataSet.ActiveBaseFile.ValValues._drcLayout
        End Get
        Set(ByVal Value As Boolean)
            DataSet.ActiveBaseFile.ValValues._drcLayout = Value
        End Set
    End Property

    Public Property hgtLayout() As Boolean
        Get
            Return DataSet.ActiveBaseFile.ValValues._hgtLayout
        End Get
        Set(ByVal Value As Boolean)
            DataSet.ActiveBaseFile.ValValues._hgtLayout = Value
        End Set
    End Property

    ''' <summary>
    ''' Whole-array pass-through; flgChkINH (Short) and clrChkINH (Single) below are separate
    ''' arrays, and their lengths are not kept in step here.
    ''' </summary>
    Public Property layErrINH() As Short()
        Get
            Return DataSet.ActiveBaseFile.ValValues._layErrINH
        End Get
        Set(ByVal Value As Short())
            DataSet.ActiveBaseFile.ValValues._layErrINH = Value
        End Set
    End Property

    Public Property flgChkINH() As Short()
        Get
            Return DataSet.ActiveBaseFile.ValValues._flgChkINH
        End Get
        Set(ByVal Value As Short())
            DataSet.ActiveBaseFile.ValValues._flgChkINH = Value
        End Set
    End Property

    Public Property clrChkINH() As Single()
        Get
            Return DataSet.ActiveBaseFile.ValValues._clrChkINH
        End Get
        Set(ByVal Value As Single())
            DataSet.ActiveBaseFile.ValValues._clrChkINH = Value
        End Set
    End Property

    ''' <summary>
    ''' Lives on the base file's ValValues, unlike ArDRC and nArDRC, which belong to the board
    ''' file's PtnValues.
    ''' </summary>
    Public Property dArDRC() As Short
        Get
            Return DataSet.ActiveBaseFile.ValValues._dArDRC
        End Get
        Set(ByVal Value As Short)
            DataSet.ActiveBaseFile.ValValues._dArDRC = Value
        End Set
    End Property


    ''' <summary>
    ''' Routed to Config.View.SigCol, so it does not follow the active base file.
    ''' </summary>
    Public Property DSigCol() As Short
        Get
            Return SubFileLyoutModule.Config.View.SigCol
        End Get
        Set(ByVal Value As Short)
            SubFileLyoutModule.Config.View.SigCol = Value
        End Set
    End Property

    ''' <summary>
    ''' TP_TYPE and TP_LenFlg are stored in ValValues, separate from the TP_TBL table on the board
    ''' file.
    ''' </summary>
    Public Property TP_TYPE() As Short
        Get
            Return DataSet.ActiveBaseFile.ValValues._TP_TYPE
        End Get
        Set(ByVal Value As Short)
            DataSet.ActiveBaseFile.ValValues._TP_TYPE = Value
        End Set
    End Property

    Public Property TP_LenFlg() As Short
        Get
            Return DataSet.ActiveBaseFile.ValValues._TP_LenFlg
        End Get
        Set(ByVal Value As Short)
            DataSet.ActiveBaseFile.ValValues._TP_LenFlg = Value
        End Set
    End Property

    ''' <summary>
    ''' The scalar COC_TYPE and COC_SIZE live in Config.SysVal, while the CocSize array and CocSZNo
    ''' live on the active base file; the same split recurs for REF_*, PIN and the mark size.
    ''' </summary>
    Public Property COC_TYPE() As Short
        Get
            Return SubFileLyoutModule.Config.SysVal.COC_TYPE
        End Get
        Set(ByVal Value As Short)
            SubFileLyoutModule.Config.SysVal.COC_TYPE = Value
        End Set
    End Property

    ''' <summary>
    ''' Single held in Config.SysVal, separate from the CocSize array on the base file.
    ''' </summary>
    Public Property COC_SIZE() As Single
        Get
            Return SubFileLyoutModule.Config.SysVal.COC_SIZE
        End Get
        Set(ByVal Value As Single)
            SubFileLyoutModule.Config.SysVal.COC_SIZE = Value
        End Set
    End Property

    ''' <summary>
    ''' Whole Single array replaced by the setter; this module does not bound CocSZNo by it.
    ''' </summary>
    Public Property CocSize() As Single()
        Get
            Return DataSet.ActiveBaseFile.ValValues._CocSize
        End Get
        Set(ByVal Value As Single())
            DataSet.ActiveBaseFile.ValValues._CocSize = Value
        End Set
    End Property

    ''' <summary>
    ''' Short stored next to CocSize; this module does not range-check it against that array.
    ''' </summary>
    Public Property CocSZNo() As Short
        Get
            Return DataSet.ActiveBaseFile.ValValues._CocSZNo
        End Get
        Set(ByVal Value As Short)
            DataSet.ActiveBaseFile.ValValues._CocSZNo = Value
        End Set
    End Property

    ''' <summary>
    ''' REF_TYPE and REF_SIZE follow the same Config.SysVal route as COC_TYPE and COC_SIZE.
    ''' </summary>
    Public Property REF_TYPE() As Short
        Get
            Return SubFileLyoutModule.Config.SysVal.REF_TYPE
        End Get
        Set(ByVal Value As Short)
            SubFileLyoutModule.Config.SysVal.REF_TYPE = Value
        End Set
    End Property

    Public Property REF_SIZE() As Single
        Get
            Return SubFileLyoutModule.Config.SysVal.REF_SIZE
        End Get
        Set(ByVal Value As Single)
            SubFileLyoutModule.Config.SysVal.REF_SIZE = Value
        End Set
    End Property

    ''' <summary>
    ''' RefSize and RefSZNo are the base-file counterparts, stored independently of each other.
    ''' </summary>
    Public Property RefSize() As Single()
        Get
            Return DataSet.ActiveBaseFile.ValValues._RefSize
        End Get
        Set(ByVal Value As Single())
            DataSet.ActiveBaseFile.ValValues._RefSize = Value
        End Set
    End Property

    Public Property RefSZNo() As Short
        Get
            Return DataSet.ActiveBaseFile.ValValues._RefSZNo
        End Get
        Set(ByVal Value As Short)
            DataSet.ActiveBaseFile.ValValues._RefSZNo = Value
        End Set
    End Property


    ''' <summary>
    ''' Short array, unlike the Single arrays CocSize and RefSize; PinSZNo is stored separately.
    ''' </summary>
    Public Property PinSize() As Short()
        Get
            Return DataSet.ActiveBaseFile.ValValues._PinSize
        End Get
        Set(ByVal Value As Short())
            DataSet.ActiveBaseFile.ValValues._PinSize = Value
        End Set
    End Property

    Public Property PinSZNo() As Short
        Get
            Return DataSet.ActiveBaseFile.ValValues._PinSZNo
        End Get
        Set(ByVal Value As Short)
            DataSet.ActiveBaseFile.ValValues._PinSZNo = Value
        End Set
    End Property

    ''' <summary>
    ''' Config.View.SigPic, next to SigCol.
    ''' </summary>
    Public Property DSigPic() As Short
        Get
            Return SubFileLyoutModule.Config.View.SigPic
        End Get
        Set(ByVal Value As Short)
            SubFileLyoutModule.Config.View.SigPic = Value
        End Set
    End Property


    ''' <summary>
    ''' Reads and writes PIN_SIZE in Config.SysVal, independent of the PinSize array.
    ''' </summary>
    Public Property DPinSiz() As Short
        Get
            Return SubFileLyoutModule.Config.SysVal.PIN_SIZE
        End Get
        Set(ByVal Value As Short)
            SubFileLyoutModule.Config.SysVal.PIN_SIZE = Value
        End Set
    End Property

    ''' <summary>
    ''' Maps to PIN_NAME in Config.SysVal.
    ''' </summary>
    Public Property DPinFlg() As Short
        Get
            Return SubFileLyoutModule.Config.SysVal.PIN_NAME
        End Get
        Set(ByVal Value As Short)
            SubFileLyoutModule.Config.SysVal.PIN_NAME = Value
        End Set
    End Property

    ''' <summary>
    ''' Maps to LAND_DISP in Config.SysVal.
    ''' </summary>
    Public Property DLndCol() As Short
        Get
            Return SubFileLyoutModule.Config.SysVal.LAND_DISP
        End Get
        Set(ByVal Value As Short)
            SubFileLyoutModule.Config.SysVal.LAND_DISP = Value
        End Set
    End Property

    ''' <summary>
    ''' The getter returns the constant 1 whatever was last written; the setter stores into
    ''' Config.SysVal.LINE_DISP, which this getter does not read.
    ''' </summary>
    Public Property DLinEdg() As Short
        Get
            Return 1
        End Get
        Set(ByVal Value As Short)
            SubFileLyoutModule.Config.SysVal.LINE_DISP = Value
        End Set
    End Property

    ''' <summary>
    ''' Integer rather than Short.
    ''' </summary>
    Public Property CutNo() As Integer
        Get
            Return DataSet.ActiveBaseFile.ValValues._CutNo
        End Get
        Set(ByVal Value As Integer)
            DataSet.ActiveBaseFile.ValValues._CutNo = Value
        End Set
    End Property

    ''' <summary>
    ''' Maps to HOLE_DISP in Config.SysVal.
    ''' </summary>
    Public Property DHolDis() As Short
        Get
            Return SubFileLyoutModule.Config.SysVal.HOLE_DISP
        End Get
        Set(ByVal Value As Short)
            SubFileLyoutModule.Config.SysVal.HOLE_DISP = Value
        End Set
    End Property

    ''' <summary>
    ''' Byte, so only values 0 through 255 can be held.
    ''' </summary>
    Public Property MirrorCenter() As Byte
        Get
            Return DataSet.ActiveBaseFile.ValValues._MirrorCenter
        End Get
        Set(ByVal Value As Byte)
            DataSet.ActiveBaseFile.ValValues._MirrorCenter = Value
        End Set
    End Property

    ''' <summary>
    ''' bclr (Single) and bgrid (Short) are separate fields.
    ''' </summary>
    Public Property bclr() As Single
        Get
            Return DataSet.ActiveBaseFile.ValValues._bclr
        End Get
        Set(ByVal Value As Single)
            DataSet.ActiveBaseFile.ValValues._bclr = Value
        End Set
    End Property

    Public Property bgrid() As Short
        Get
            Return DataSet.ActiveBaseFile.ValValues._bgrid
        End Get
        Set(ByVal Value As Short)
            DataSet.ActiveBaseFile.ValValues._bgrid = Value
        End Set
    End Property
    ''' <summary>
    ''' BundleVia and BundleCtr are independent Short fields.
    ''' </summary>
    Public Property BundleVia() As Short
        Get
            Return DataSet.ActiveBaseFile.ValValues._BundleVia
        End Get
        Set(ByVal Value As Short)
            DataSet.ActiveBaseFile.ValValues._BundleVia = Value
        End Set
    End Property

    Public Property BundleCtr() As Short
        Get
            Return DataSet.ActiveBaseFile.ValValues._BundleCtr
        End Get
        Set(ByVal Value As Short)
            DataSet.ActiveBaseFile.ValValues._BundleCtr = Value
        End Set
    End Property
    ''' <summary>
    ''' Single pass-through.
    ''' </summary>
    Public Property rPitch() As Single
        Get
            Return DataSet.ActiveBaseFile.ValValues._rPitch
        End Get
        Set(ByVal Value As Single)
            DataSet.ActiveBaseFile.ValValues._rPitch = Value
        End Set
    End Property

    ''' <summary>
    ''' Short pass-through.
    ''' </summary>
    Public Property KSN_CON_FLG() As Short
        Get
            Return DataSet.ActiveBaseFile.ValValues._KSN_CON_FLG
        End Get
        Set(ByVal Value As Short)
            DataSet.ActiveBaseFile.ValValues._KSN_CON_FLG = Value
        End Set
    End Property

    ''' <summary>
    ''' Byte array replaced as a whole by the setter.
    ''' </summary>
    Public Property ZUKEI_TYP() As Byte()
        Get
            Return DataSet.ActiveBaseFile.ValValues._ZUKEI_TYP
        End Get
        Set(ByVal Value As Byte())
            DataSet.ActiveBaseFile.ValValues._ZUKEI_TYP = Value
        End Set
    End Property

    ''' <summary>
    ''' Boolean pass-through.
    ''' </summary>
    Public Property ConstructPT() As Boolean
        Get
            Return DataSet.ActiveBaseFile.ValValues._ConstructPT
        End Get
        Set(ByVal Value As Boolean)
            DataSet.ActiveBaseFile.ValValues._ConstructPT = Value
        End Set
    End Property

    ''' <summary>
    ''' Single array; MrkSZNo is stored separately, while vgmrksz holds a single size in
    ''' Config.SysVal.
    ''' </summary>
    Public Property MrkSize() As Single()
        Get
            Return DataSet.ActiveBaseFile.ValValues._MrkSize
        End Get
        Set(ByVal Value As Single())
            DataSet.ActiveBaseFile.ValValues._MrkSize = Value
        End Set
    End Property

    Public Property MrkSZNo() As Short
        Get
            Return DataSet.ActiveBaseFile.ValValues._MrkSZNo
        End Get
        Set(ByVal Value As Short)
            DataSet.ActiveBaseFile.ValValues._MrkSZNo = Value
        End Set
    End Property


    ''' <summary>
    ''' Maps to MARK_SIZE in Config.SysVal.
    ''' </summary>
    Public Property vgmrksz() As Single
        Get
            Return SubFileLyoutModule.Config.SysVal.MARK_SIZE
        End Get
        Set(ByVal Value As Single)
            SubFileLyoutModule.Config.SysVal.MARK_SIZE = Value
        End Set
    End Property


    ''' <summary>
    ''' Exposed as Single while the setter stores a Byte.
    ''' </summary>
    Public Property onecon() As Single
        Get
            Return DataSet.ActiveBaseFile.ValValues._onecon
        End Get
        Set(ByVal Value As Single)
            ' -1 is turned into 1 before conversion. CByte then rounds to the nearest whole number
            ' with ties to even, so 2.5 stores 2, and it raises an OverflowException for any value
            ' outside 0 to 255 after that step, such as -2.
            If Value = -1 Then Value = 1
            DataSet.ActiveBaseFile.ValValues._onecon = CByte(Value)
        End Set
    End Property

    ''' <summary>
    ''' Takes a Short index, unlike most indexed members here, which take Integer.
    ''' </summary>
    Public Property chrang(ByVal index As Short) As Short
        Get
            Return DataSet.ActiveBaseFile.ValValues._chrang(index)
        End Get
        Set(ByVal Value As Short)
            DataSet.ActiveBaseFile.ValValues._chrang(index) = Value
        End Set
    End Property

    ''' <summary>
    ''' Short pass-through.
    ''' </summary>
    Public Property AngLmt() As Short
        Get
            Return DataSet.ActiveBaseFile.ValValues._AngLmt
        End Get
        Set(ByVal Value As Short)
            DataSet.ActiveBaseFile.ValValues._AngLmt = Value
        End Set
    End Property

    ''' <summary>
    ''' SDPntX, SDPntY and SDBai are three parallel Single arrays; this module does not keep their
    ''' lengths equal, nor in step with SDcnt.
    ''' </summary>
    Public Property SDPntX() As Single()
        Get
            Return DataSet.ActiveBaseFile.ValValues._SDPntX
        End Get
        Set(ByVal Value As Single())
            DataSet.ActiveBaseFile.ValValues._SDPntX = Value
        End Set
    End Property

    Public Property SDPntY() As Single()
        Get
            Return DataSet.ActiveBaseFile.ValValues._SDPntY
        End Get
        Set(ByVal Value As Single())
            DataSet.ActiveBaseFile.ValValues._SDPntY = Value
        End Set
    End Property

    Public Property SDBai() As Single()
        Get
            Return DataSet.ActiveBaseFile.ValValues._SDBai
        End Get
        Set(ByVal Value As Single())
            DataSet.ActiveBaseFile.ValValues._SDBai = Value
        End Set
    End Property


    ''' <summary>
    ''' Narrowed to Short with CType on the way out, so the stored count must fit in Short.
    ''' </summary>
    Public Property SDcnt() As Short
        Get
            Return CType(DataSet.ActiveBaseFile.ValValues._SDcnt, Short)
        End Get
        Set(ByVal Value As Short)
            DataSet.ActiveBaseFile.ValValues._SDcnt = Value
        End Set
    End Property


    ''' <summary>
    ''' No setter, so the value can only be changed through ValValues directly.
    ''' </summary>
    Public ReadOnly Property SDMax() As Integer
        Get
            Return DataSet.ActiveBaseFile.ValValues._SDMax
        End Get
    End Property


    ''' <summary>
    ''' Both indices arrive as Object and are converted with CType to Integer, so numeric strings
    ''' such as "3" also work; values that cannot convert raise an exception before the array is
    ''' touched.
    ''' </summary>
    Public Property SDLay(ByVal index As Object, ByVal lay As Object) As Integer
        Get
            Return DataSet.ActiveBaseFile.ValValues._SDLay(CType(index, Integer), CType(lay, Integer))
        End Get
        Set(ByVal Value As Integer)
            DataSet.ActiveBaseFile.ValValues._SDLay(CType(index, Integer), CType(lay, Integer)) = Value
        End Set
    End Property


    ''' <summary>
    ''' MX1, MY1, MX2 and MY2 are stored as Double; DspInf reads them narrowed to Single.
    ''' </summary>
    Public Property MX1() As Double
        Get
            Return DataSet.ActiveBaseFile.ValValues._MX1
        End Get
        Set(ByVal Value As Double)
            DataSet.ActiveBaseFile.ValValues._MX1 = Value
        End Set
    End Property

    Public Property MY1() As Double
        Get
            Return DataSet.ActiveBaseFile.ValValues._MY1
        End Get
        Set(ByVal Value As Double)
            DataSet.ActiveBaseFile.ValValues._MY1 = Value
        End Set
    End Property

    Public Property MX2() As Double
        Get
            Return DataSet.ActiveBaseFile.ValValues._MX2
        End Get
        Set(ByVal Value As Double)
            DataSet.ActiveBaseFile.ValValues._MX2 = Value
        End Set
    End Property

    Public Property MY2() As Double
        Get
            Return DataSet.ActiveBaseFile.ValValues._MY2
        End Get
        Set(ByVal Value As Double)
            DataSet.ActiveBaseFile.ValValues._MY2 = Value
        End Set
    End Property

    ''' <summary>
    ''' Single; DspInf slot 4 reads and writes this directly.
    ''' </summary>
    Public Property BAI() As Single
        Get
            Return DataSet.ActiveBaseFile.ValValues._BAI
        End Get
        Set(ByVal Value As Single)
            DataSet.ActiveBaseFile.ValValues._BAI = Value
        End Set
    End Property


    ''' <summary>
    ''' Maps slot 0 to MX1, 1 to MY1, 2 to MX2, 3 to MY2 and 4 to BAI. For example, DspInf(2) = 5.5
    ''' sets MX2 to 5.5.
    ''' </summary>
    Public Property DspInf(ByVal index As Integer) As Single
        Get
            ' An index outside 0 to 4 matches no Case, so the getter returns the Single default of
            ' 0.
            Select Case index
                Case 0 : Return CSng(MX1)
                Case 1 : Return CSng(MY1)
                Case 2 : Return CSng(MX2)
                Case 3 : Return CSng(MY2)
                Case 4 : Return BAI
            End Select
        End Get
        Set(ByVal Value As Single)
            ' An index outside 0 to 4 leaves every field unchanged without raising an error.
            Select Case index
                Case 0 : MX1 = Value
                Case 1 : MY1 = Value
                Case 2 : MX2 = Value
                Case 3 : MY2 = Value
                Case 4 : BAI = Value
            End Select
        End Set
    End Property

    ''' <summary>
    ''' Short pass-through.
    ''' </summary>
    Public Property BetaAlg() As Short
        Get
            Return DataSet.ActiveBaseFile.ValValues._BetaAlg
        End Get
        Set(ByVal Value As Short)
            DataSet.ActiveBaseFile.ValValues._BetaAlg = Value
        End Set
    End Property

    ''' <summary>
    ''' Debug_Calc and SigValid are independent Booleans.
    ''' </summary>
    Public Property Debug_Calc() As Boolean
        Get
            Return DataSet.ActiveBaseFile.ValValues._Debug_Calc
        End Get
        Set(ByVal Value As Boolean)
            DataSet.ActiveBaseFile.ValValues._Debug_Calc = Value
        End Set
    End Property

    Public Property SigValid() As Boolean
        Get
            Return DataSet.ActiveBaseFile.ValValues._SigValid
        End Get
        Set(ByVal Value As Boolean)
            DataSet.ActiveBaseFile.ValValues._SigValid = Value
        End Set
    End Property


    ''' <summary>
    ''' PDCode pairs with the coordinates PD_X and PD_Y below; HDCode is a separate Integer.
    ''' </summary>
    Public Property PDCode() As Integer
        Get
            Return DataSet.ActiveBaseFile.ValValues._PDCode
        End Get
        Set(ByVal Value As Integer)
            DataSet.ActiveBaseFile.ValValues._PDCode = Value
        End Set
    End Property

    Public Property PD_X() As Single
        Get
            Return DataSet.ActiveBaseFile.ValValues._PD_X
        End Get
        Set(ByVal Value As Single)
            DataSet.ActiveBaseFile.ValValues._PD_X = Value
        End Set
    End Property

    Public Property PD_Y() As Single
        Get
            Return DataSet.ActiveBaseFile.ValValues._PD_Y
        End Get
        Set(ByVal Value As Single)
            DataSet.ActiveBaseFile.ValValues._PD_Y = Value
        End Set
    End Property

    Public Property HDCode() As Integer
        Get
            Return DataSet.ActiveBaseFile.ValValues._HDCode
        End Get
        Set(ByVal Value As Integer)
            DataSet.ActiveBaseFile.ValValues._HDCode = Value
        End Set
    End Property

    ''' <summary>
    ''' Single array replaced as a whole by the setter.
    ''' </summary>
    Public Property MOJI_SZ() As Single()
        Get
            Return DataSet.ActiveBaseFile.ValValues._MOJI_SZ
        End Get
        Set(ByVal Value As Single())
            DataSet.ActiveBaseFile.ValValues._MOJI_SZ = Value
        End Set
    End Property

    ''' <summary>
    ''' CUR_SOU_NO and PER_SOU_NO are their own fields, separate from _SelLNo and _TopLNo.
    ''' </summary>
    Public Property CUR_SOU_NO() As Short
        Get
            Return DataSet.ActiveBaseFile.ValValues._CUR_SOU_NO
        End Get
        Set(ByVal Value As Short)
            DataSet.ActiveBaseFile.ValValues._CUR_SOU_NO = Value
        End Set
    End Property


    Public Property PER_SOU_NO() As Short
        Get
            Return DataSet.ActiveBaseFile.ValValues._PER_SOU_NO
        End Get
        Set(ByVal Value As Short)
            DataSet.ActiveBaseFile.ValValues._PER_SOU_NO = Value
        End Set
    End Property

    ''' <summary>
    ''' Pat_Win (Short), Pat_WinT and Pat_WinL (Single) are separate arrays, each replaced as a
    ''' whole.
    ''' </summary>
    Public Property Pat_Win() As Short()
        Get
            Return DataSet.ActiveBaseFile.ValValues._Pat_Win
        End Get
        Set(ByVal Value As Short())
            DataSet.ActiveBaseFile.ValValues._Pat_Win = Value
        End Set
    End Property

    Public Property Pat_WinT() As Single()
        Get
            Return DataSet.ActiveBaseFile.ValValues._Pat_WinT
        End Get
        Set(ByVal Value As Single())
            DataSet.ActiveBaseFile.ValValues._Pat_WinT = Value
        End Set
    End Property

    Public Property Pat_WinL() As Single()
        Get
            Return DataSet.ActiveBaseFile.ValValues._Pat_WinL
        End Get
        Set(ByVal Value As Single())
            DataSet.ActiveBaseFile.ValValues._Pat_WinL = Value
        End Set
    End Property


    ''' <summary>
    ''' Short pass-through.
    ''' </summary>
    Public Property psbflg() As Short
        Get
            Return DataSet.ActiveBaseFile.ValValues._psbflg
        End Get
        Set(ByVal Value As Short)
            DataSet.ActiveBaseFile.ValValues._psbflg = Value
        End Set
    End Property

    ''' <summary>
    ''' innermod and vialock are independent Booleans.
    ''' </summary>
    Public Property innermod() As Boolean
        Get
            Return DataSet.ActiveBaseFile.ValValues._innermod
        End Get
        Set(ByVal Value As Boolean)
            DataSet.ActiveBaseFile.ValValues._innermod = Value
        End Set
    End Property

    Public Property vialock() As Boolean
        Get
            Return DataSet.ActiveBaseFile.ValValues._vialock
        End Get
        Set(ByVal Value As Boolean)
            DataSet.ActiveBaseFile.ValValues._vialock = Value
        End Set
    End Property

    ''' <summary>
    ''' FontDTSet below reads element 0 of this array.
    ''' </summary>
    Public Property FontSet() As FONTNAME()
        Get
            Return DataSet.ActiveBaseFile.ValValues._FontSet
        End Get
        Set(ByVal Value As FONTNAME())
            DataSet.ActiveBaseFile.ValValues._FontSet = Value
        End Set
    End Property

    Public Sub FontDTSet()
        ' Passes only the first FONTNAME entry, so _FontSet must exist and hold at least one
        ' element before this is called.
        Call Common.Declare_Nclstd.FontDataSet(DataSet.ActiveBaseFile.ValValues._FontSet(0))
    End Sub

    ''' <summary>
    ''' The property name differs in case from the field _ConCn, which Visual Basic ignores; it is
    ''' the same identifier.
    ''' </summary>
    Public Property Concn() As Short
        Get
            Return DataSet.ActiveBaseFile.ValValues._ConCn
        End Get
        Set(ByVal Value As Short)
            DataSet.ActiveBaseFile.ValValues._ConCn = Value
        End Set
    End Property

#End Region

#Region "環境データ"
    ''' <summary>
    ''' This region reads DataSet.Instance.SystemValues, so its values are not tied to the active
    ''' file.
    ''' </summary>
    Public Property SILKPOS() As Short
        Get
            Return DataSet.Instance.SystemValues.SILKPOS
        End Get
        Set(ByVal Value As Short)
            DataSet.Instance.SystemValues.SILKPOS = Value
        End Set
    End Property

    ''' <summary>
    ''' Whole String array swapped by the setter; no per-entry access is offered here.
    ''' </summary>
    Public Property RECENTFILES() As String()
        Get
            Return DataSet.Instance.SystemValues.RECENTFILES
        End Get
        Set(ByVal Value As String())
            DataSet.Instance.SystemValues.RECENTFILES = Value
        End Set
    End Property

    Public Property C_DISP_SORT() As Short
        Get
            Return DataSet.Instance.SystemValues.C_DISP_SORT
        End Get
        Set(ByVal Value As Short)
            DataSet.Instance.SystemValues.C_DISP_SORT = Value
        End Set
    End Property

    Public Property LANGUAGE() As Short
        Get
            Return DataSet.Instance.SystemValues.LANGUAGE
        End Get
        Set(ByVal Value As Short)
            DataSet.Instance.SystemValues.LANGUAGE = Value
        End Set
    End Property

    ''' <summary>
    ''' Integer, unlike the Short fields around it.
    ''' </summary>
    Public Property MGRIP() As Integer
        Get
            Return DataSet.Instance.SystemValues.MGRIP
        End Get
        Set(ByVal Value As Integer)
            DataSet.Instance.SystemValues.MGRIP = Value
        End Set
    End Property
#End Region

#Region "層データ"
    ' Slay
    Public ReadOnly Property Slay() As Short()
        Get
            ' Layer arrays from the active base file; Slay and WSlay come from separate tables.
            Return DataSet.ActiveBaseFile.Slay._datas
        End Get
    End Property


    Public ReadOnly Property WSlay() As Short()
        Get
            Return DataSet.ActiveBaseFile.WSlay._datas
        End Get
    End Property

#End Region


#Region "ライセンス関連"

    ''' <summary>
    ''' Read-only handle held on DataSet.Instance; CheckBoardType reads its BOARD_TYPE.
    ''' </summary>
    Public ReadOnly Property License() As LicenseKeyAccess
        Get
            Return DataSet.Instance.License
        End Get
    End Property

    ''' <summary>
    ''' Decides whether a file's board type is accepted by the current license. For example, with
    ''' License.BOARD_TYPE = 4, a file of type 4 or 2 passes; with License.BOARD_TYPE = 2, a file of
    ''' type 4 fails, so the match is one-directional.
    ''' </summary>
    Public Function CheckBoardType(ByRef fn As String) As Boolean
        Dim b As Short
        ' The result of COM_VCMPGetCrypt is converted to Short on assignment to b.
        b = COM_VCMPGetCrypt(fn)
        ' Stored before any comparison, so DATA_BOARD_TYPE on the active base file is updated even
        ' when the check returns False.
        DATA_BOARD_TYPE = b
        If b = License.BOARD_TYPE Then Return True

        ' The only case where differing types are accepted is license type 4 with a file of type
        ' 2.
        If License.BOARD_TYPE = 4 Then
            If b = 2 Then
                Return True
            End If
        End If
        Return False
    End Function

#End Region

#Region "ローカルファイル(ファイルマネージャー)に関する情報"

    ''' <summary>
    ''' Backed by DataSet.Instance.FileManager, so it is application-wide rather than per file.
    ''' </summary>
    Public Property B_FILE_NAME() As String
        Get
            Return DataSet.Instance.FileManager.B_FILE_NAME
        End Get
        Set(ByVal Value As String)
            ' Writes only when the value differs, so reassigning the current name does not reach
            ' the FileManager setter.
            If DataSet.Instance.FileManager.B_FILE_NAME <> Value Then
                DataSet.Instance.FileManager.B_FILE_NAME = Value
            End If
        End Set
    End Property


    ''' <summary>
    ''' Indexed read of one Byte from the active base file, with no setter; PLR0 below returns a
    ''' whole Byte array.
    ''' </summary>
    Public Function PLR(ByVal Index As Integer) As Byte
        Return DataSet.ActiveBaseFile.PLR(Index)
    End Function

    Public ReadOnly Property PLR0() As Byte()
        Get
            Return DataSet.ActiveBaseFile.PLR0
        End Get
    End Property

    ''' <summary>
    ''' Short held on FileManager beside B_FILE_NAME.
    ''' </summary>
    Public Property BRD_PRT() As Short
        Get
            Return DataSet.Instance.FileManager.BRD_PRT
        End Get
        Set(ByVal Value As Short)
            DataSet.Instance.FileManager.BRD_PRT = Value
        End Set
    End Property

    ''' <summary>
    ''' Builds the path the active board should be opened from locally.
    ''' </summary>
    Public Function LocalPass() As String
        ' When USER_NO is above 1, the name part given by FileUtility.GetFileName is appended to
        ' PathUtility.TEMP_DIR with no separator added, so any separator must come from TEMP_DIR.
        ' For 0 or 1, B_FILE_NAME is returned unchanged.
        If DataSet.ActiveBoardFile.USER_NO > 1 Then
            Return PathUtility.TEMP_DIR & FileUtility.GetFileName(DataSet.Instance.FileManager.B_FILE_NAME)
        Else
            Return DataSet.Instance.FileManager.B_FILE_NAME
        End If
    End Function
#End Region

#Region "その他"
    ''' <summary>
    ''' CheckBoardType writes this as a side effect of every check.
    ''' </summary>
    Public Property DATA_BOARD_TYPE() As Short
        Get
            Return DataSet.ActiveBaseFile.DATA_BOARD_TYPE
        End Get
        Set(ByVal Value As Short)
            DataSet.ActiveBaseFile.DATA_BOARD_TYPE = Value
        End Set
    End Property

    ''' <summary>
    ''' 現在の画面番号 (45 の時ラベルの文字を小さくする)
    ''' </summary>
    Public FORMNO As Short

    ''' <summary>
    ''' 層変換テーブル Pcnv の最後の添字 (管理レコードの件数)
    ''' </summary>
    Public ReadOnly Property MaxPc() As Short
        Get
            ' DataCount is narrowed with CShort, so a count above Short.MaxValue cannot be
            ' returned.
            Return CShort(DataSet.ActiveBaseFile.Pcnv.DataCount)
        End Get
    End Property

    ''' <summary>
    ''' MENU_code and _MENU_code map to two different fields on DataSet.Instance, MENU_code and
    ''' MENU_codeE; setting one does not update the other.
    ''' </summary>
    Public Property MENU_code() As Short
        Get
            Return DataSet.Instance.MENU_code
        End Get
        Set(ByVal Value As Short)
            DataSet.Instance.MENU_code = Value
        End Set
    End Property
    ''' <summary>
    ''' Typed as the Menus enumeration, whereas MENU_code is a Short.
    ''' </summary>
    Public Property _MENU_code() As Menus
        Get
            Return DataSet.Instance.MENU_codeE
        End Get
        Set(ByVal Value As Menus)
            DataSet.Instance.MENU_codeE = Value
        End Set
    End Property

    ''' <summary>
    ''' Read-only array; this is a different store from Config.SysVal.FACTORY, which SYS_PARA3
    ''' reads.
    ''' </summary>
    Public ReadOnly Property SYS_PARA() As Single()
        Get
            Return DataSet.Instance.Par.SYS_PARA
        End Get
    End Property

    ''' <summary>
    ''' The setter replaces the whole String array on Instance.Par.
    ''' </summary>
    Public Property SYS_COM() As String()
        Get
            Return DataSet.Instance.Par.SYS_COM
        End Get
        Set(ByVal Value As String())
            DataSet.Instance.Par.SYS_COM = Value
        End Set
    End Property

    'SHMNOLOD  START    2001/08/29
    Public Property M_MONI_SW() As Short
        Get
            ' Short held on DataSet.Instance, not on the active file.
            Return DataSet.Instance.M_MONI_SW
        End Get
        Set(ByVal Value As Short)
            DataSet.Instance.M_MONI_SW = Value
        End Set
    End Property
    'SHMNOLOD    END    2001/08/29

    Public ReadOnly Property p_twip() As Single
        Get
            ' Read-only Single on DataSet.Instance.
            Return DataSet.Instance.p_twip
        End Get
    End Property

#End Region

#Region "座標色と作画色(座標色:ncol 作画色:Acol)"
    '座標色(基本的にNet単位で設定することを前提として)
    Public ReadOnly Property ncol() As NColTbl()
        Get
            ' Per-board array; cncol below is a separate Short held on the same board file.
            Return DataSet.ActiveBoardFile.ncol
        End Get
    End Property

    Public ReadOnly Property cncol() As Short
        Get
            ' Read-only here; this module offers no way to set it.
            Return DataSet.ActiveBoardFile.cncol
        End Get
    End Property

    ''' <summary>
    ''' Delegates to the active board file; which board is affected depends on ActiveBoardFile at
    ''' the moment of the call.
    ''' </summary>
    Public Sub SetNetColor()
        DataSet.ActiveBoardFile.SetNetColor()
    End Sub

#End Region

    ''' <summary>
    ''' Boolean pass-through into ValValues of the active base file, independent of BetaAlg.
    ''' </summary>
    Public Property BetaValid() As Boolean
        Get
            Return DataSet.ActiveBaseFile.ValValues._BetaValid
        End Get
        Set(ByVal value As Boolean)
            DataSet.ActiveBaseFile.ValValues._BetaValid = value
        End Set
    End Property

End Module
End Namespace
