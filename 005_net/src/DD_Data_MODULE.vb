' Holds program-wide state for the drawing, selection and part-editing code as module-level
' fields, which any file in the project reads and writes directly by name without passing them
' around. Number and Boolean fields start at zero or False. Fields of reference types and arrays
' declared with empty parentheses start as Nothing until some routine assigns them or ReDims them.
' Fixed-size arrays and the two zoom defaults are set up when the module is first used.
' DD_Data_Initialize re-runs Initialize on selected composite fields and on every element of WW,
' WW1 and CHR0. Option Strict Off permits late binding and implicit narrowing conversions on these
' fields.
Option Strict Off
Option Explicit On
Module DD_Data_MODULE
	Public DRAG_FF_SW As Short
	Public DRAG_FF_ZSW As Short
	
	Public Draw_XY As Common.Structures_MODULE.PtP_Rect
	Public Sel_XY As Common.Structures_MODULE.PtP_Rect
	
	''' <summary>
	''' MLINE, like every array here declared with empty parentheses, has no elements until a ReDim
	''' elsewhere. Indexing it before that throws a NullReferenceException.
	''' </summary>
	Public MLINE() As Common.Structures_MODULE.LineData
	Public yoko_sw_maxno As Short
	
	Public S_BAI As Single
	Public MS_Style As System.Windows.Forms.Cursor
	''' <summary>
	''' Code outside the module reaches this only through the DRAW_HABA property at the end.
	''' </summary>
	Private _DRAW_HABA As Short
	Public DRAW_HABA1 As Short
	''' <summary>
	''' Starts at 0, which is neither listed value, so a test for 1 or 2 finds no match until one is
	''' assigned.
	''' </summary>
	Public ZOOM_IN_SW As Short ' 1:zoomIn 2:ZoomOut
	Public REDRAW_LOCK_SW As Short
	Public REDRAW_DRAG_OFF_SW As Short
	Public S_X_MIN As Single
	Public S_Y_MIN As Single
	Public S_X_MAX As Single
	Public S_Y_MAX As Single
	''' <summary>
	''' Declared Object, unlike its partner S_POL_YC. Arithmetic on it is bound at run time because
	''' Option Strict is Off, so a value that cannot convert to a number fails only when that code
	''' runs.
	''' </summary>
	Public S_POL_XC As Object
	Public S_POL_YC As Single
	Public S_ACT_SOU_NO As Short
	Public S_DOT1_SIZE As Single
	Public s_bx0 As Single
	Public s_by0 As Single
	Public GMN_MODE As Common.Vb6Enum_MODULE.Vb6DrawMode
	Public GX_H As Single
	Public GY_H As Single
	Public GRID_SW As Short
	Public GRID_ID As Short
	Public S_GRID_SW As Short
	Public S_GRID_D_SW As Short
	Public S_GRID_ID As Short
	Public Blink_Lay As Boolean
	Public Cursor_Type As Short
	
	Public TmpICnt As Short
	Public BoardLST As Common.Structures_MODULE.TBoardList
	Public BoardCnt As Short
	
	Public KeyLock_sw As Boolean
	Public DspLock_sw As Boolean
	
	Public P_REF() As Common.Structures_MODULE.REF_PWK
	Public P_REF_MAX As Short
	
	Public LDspAttr As Common.Structures_MODULE.TLyrDspAttr
	Public LDspChg As Boolean
	Public AreaSet() As Common.Structures_MODULE.TAreaSet
	Public CLNum As Short
	Public AreaSetWk As Common.Structures_MODULE.TAreaSet
	Public AreaDsp() As Short
	Public ZK_sw As Short
	
	Public IdxTbl() As Common.Structures_MODULE.TIdxRec
	Public IdxMax As Short
	Public IdxSet As Short
	
	Public REF_NAME_LIST() As String
	Public REF_NAME_SET As Short
	Public REF_NAME_CNT As Short
	
	Public PrtMn() As Single
	Public PrtMnSv(,) As Single
	
	Public ww2 As Common.PUB2
	Public DEB As Common.Structures_MODULE.DEB1
	
	Public RP_TBL1() As Common.RP0_TBL_MODULE.RP0_TBL
	Public RP_TBL() As Common.RP0_TBL_MODULE.RP0_TBL
	Public RP_TBL2() As Common.RP0_TBL_MODULE.RP0_TBL
	Public RP_TBL3() As Common.RP0_TBL_MODULE.RP0_TBL
	Public RP_TBLW As Common.RP0_TBL_MODULE.RP0_TBL
	''' <summary>
	''' RP_TBL_CNT and RP_TBL_MAX are Single, while the RP_CNT and RP_MAX pairs below are Integer.
	''' Using this pair as an array index goes through an implicit conversion that rounds any
	''' fractional part.
	''' </summary>
	Public RP_TBL_CNT As Single
	Public RP_TBL_MAX As Single
	
	Public RP_TBL0() As Common.RP0_TBL_MODULE.RP0_TBL
	Public RP_TBLP1() As Common.RP0_TBL_MODULE.RP0_TBL
	Public RP_TBLP2() As Common.RP0_TBL_MODULE.RP0_TBL
	Public RP_CNT1 As Integer
	Public RP_MAX1 As Integer
	Public RP_CNT2 As Integer
	Public RP_MAX2 As Integer
	
	Public PIC_P As Common.Structures_MODULE.PIC0_P
	Public ind_sv As Short
	Public ind_sv1 As Short
	Public ind_sv2 As Short
	
	Public TO_SOU_NO As Short
	Public ACTNO_DPOS As Short
	
	Public SOU_NAME() As String
	Public SOU_NAME_MAX As Short
	
	Public KOSA As Single
	
	Public PJ_sw As Integer
	Public MENU_lock_sw As Short
	Public MENU_lock_int As Short
	Public mouse_move_lock_sw As Short
	Public en3_sw As Short
	Public enko_sw As Short
	Public ten_sw As Short
	Public MLINE_SW As Short
	Public SEL_ORG_SW As Short
	Public SEL_MODE_SW As Short
	Public COL_NO As Short
	Public re_sw As Short
	Public AUTO_SCROL_PICH As Short
	Public SL_SW As Short
	
	Public waku As Common.HasPanelGraphics
	Public GrOnSw As Short
	Public svMenu As Short
	Public SVMSGno As Short
	Public SVSCPoint As System.Windows.Forms.Cursor
	Public SVDWPoint As System.Windows.Forms.Cursor
	Public SVZMPoint As System.Windows.Forms.Cursor
	Public SVCurDis As Boolean
	
	Public BMSG_NO As Short
	
	Public SUNPO_SW As Short
	Public SUNPO_TYP As Short
	
	Public line_DRAW_sw As Short
	
	Public KEYIN_cmd_sw As Short
	Public spc_key_sw As Short
	Public DR_ARC_sw As Short
	Public ARC_GBcol_lock_sw As Short
	Public CLOCK_SW As Short
	
	Public FILL_EN_SW As Short
	Public CPY_MOVE_CLS_SW As Short
	
	Public SOU_EDIT_SW As Short
	Public M_JIKU_SW As Short
	Public LIN_EDT_SW As Short
	Public KARI_GEN_SW As Short
	Public L_CON_SW As Short
	
	Public CAPTable() As Common.Structures_MODULE.CAP
	Public CAPMacro() As Single
	''' <summary>
	''' Long is 64-bit here, wider than the Integer counters kept for CAPMSet and CAPDSet.
	''' </summary>
	Public CAPMacroCnt As Long
	Public CAPMacroMax As Long
	Public CAPMDTable() As Common.Structures_MODULE.CAPMD
	''' <summary>
	''' Two-dimensional, so ReDim Preserve can grow only its last dimension and keep the existing
	''' contents.
	''' </summary>
	Public CAPMSet(,) As String
	Public CAPMSetCnt As Integer
	Public CAPMSetMax As Integer
	Public CAPDSet() As String
	Public CAPDSetCnt As Integer
	Public CAPDSetMax As Integer
	
	Public UCHI_SW As Short
	Public UCHI_FIND_SW As Short
	Public timer1_sw As Short
	Public SEL_DCD As Short
	Public b_haba As Short
	Public SOU_ALL_SEL_SW As Short
	Public SOU_ALL_SEL_SW2 As Short
	Public KEYIN_ONLY_SW As Short
	Public IMPLEM_IN_SW As Short
	
	Public SEL_ZUKEI_TYP As String
	Public GNO_SEL_SW As Short
	Public GR_NO() As Short
	''' <summary>
	''' Byte limits this to 0 through 255. With default overflow checking, assigning a negative or
	''' larger value raises an OverflowException.
	''' </summary>
	Public SEL_GR_NO As Byte
	
	Public ZEN_X As Double
	Public ZEN_Y As Double
	Public B_HYOURI_SW As Short
	
	Public MASTER_F_PASS As String
	Public MASTER_D_PASS As String
	
	Public B_FILE_NAME_SV As String
	Public B_FILE_NAME_WK As String
	
	Public STEP_MODE As Short
	Public SV_ACT_SOU_NO As Short
	Public BUHIN_MOVE_SW As Short
	
	Public SOU_SEL_CHK_SW As Short
	
	Public CNT_TM1 As Short
	
	Public LimitLay As Short
	
	Public SHIFT_SW As Short
	Public MOJI_HABA As Single
	
	Public D3_mode As Short
	Public D3_HABA As Single
	Public D3_PP As Single
	Public OF_RIN() As Single
	
	Public PIC_MAP_SKIP_SW As Short
	
	Public DMPoint As Short
	
	Public MSGB_TL As String
	Public MSGB_NO As Short
	Public MSGB_MSG As String
	
	Public Disp_flg As Boolean
	'Item_MODULE
	Public x0 As Double
	Public y0 As Double
	Public dx As Double
	Public dy As Double
	Public a As Double
	Public B As Double
	Public R As Double
	Public CCR As String
	
	Public MAXbb As Single
	Public MAXdo As Single
	Public MAXsel As Single
	Public bid() As Single
	Public brid() As Short
	Public bdc() As Short
	Public BXY_POS As Single
	Public BCOL() As Integer
	Public bGno() As Single
	Public BB As Single
	Public S_BB As Single
	
	Public px() As Double
	Public py() As Double
	Public pr() As Double
	Public qx() As Double
	Public qy() As Double
	Public qr() As Double
	Public mx() As Double
	Public my_Renamed() As Double
	Public NX() As Double
	Public NY() As Double
	Public MR() As Single
	Public MR1() As Single
	Public Ang_tbl() As Single
	
	Public PHeight As Single
	Public PartRec As Single
	Public IndexRec As Single
	
	Public SEL_SP() As Single
	Public SEL_EP() As Single
	Public SEL_SBP() As Single
	Public SEL_EBP() As Single
	Public SELECT_MODE As Short
	Public SEL_FLG() As Byte
	Public SEL_CNT As Integer
	
	Public DO_REC() As Short
	Public DO_F() As Single
	Public DO_T() As Single
	Public DO_ACT() As Short
	Public DO_POIT As Single
	Public DO_MAX_POIT As Single
	Public DO_ST() As Single
	Public DO_EN() As Single
	
	Public Scl_Flg As Byte
	
	Public R0_M() As Single
	Public TYP0_M() As Integer
	
	Public Cld_CTyp As Short
	Public Prp_ZTyp As Short
	Public DCD_to_BP() As Single
	Public ModifyPart() As Single
	Public Prp_Zrp As Common.RP0_TBL_MODULE.RP0_TBL
	
	Public Spx As Double
	Public Fpx As Double
	Public Fpy As Double
	Public Spy As Double
	Public measure_F As Short
	Public Title_Cap As String
	Public Part_Index As Single
	
	Public PCB_UPDATE_SW As Short
	Public TORIDASI_SW As Short
	Public Part_Update As Short
	Public Part_Update_BD As Byte
	
	Public S_Dcode As Short ' D Code
	Public S_Stack As Short ' Stack
	Public S_Layer As Short
	Public S_MX1 As Single
	Public S_MX2 As Single
	Public S_MY1 As Single
	Public S_MY2 As Single
	Public S_RealSz As Boolean
	
	Public S_KYUSYU_SW As Short
	Public PRT_NO As Short ' PRT_NO
	Public PART_MOJI_P() As Integer
	Public PART_MOJI_D() As Common.TFDATA_MODULE.TFDATA
	Public PART_MOJI_ANG As Single
	Public PART_MOJI_ANGW As Single
	Public PART_MOJI_ANGD As Single
	Public PART_MOJI_CNT As Short
	
	Public PART_Pic As Byte
	Public MOJI_Pic As Byte
	Public G_IN_EXEC As Boolean
	
	Public StrBias As Short
	Public CPSet As Boolean
	
	Public Debug_CT1 As Integer
	Public Debug_CT2 As Integer
	Public Debug_X As Single
	Public Debug_Y As Single
	
	Public Select_Flg As Boolean
	Public PartIn As Boolean
	Public Simf As Byte
	Public NOW_PT_NO As Single
	Public NX_flg As Short
	Public SimPin() As String
	
	Public RefMvIdx As Short
	Public BRD_Mrr As Short
	Public BRD_CTR As Single
	
	Public CAN_SW As Short
	
	Public PDCode As Integer
	Public PD_X As Single
	Public PD_Y As Single
	
	Public HDCode As Integer
	Public H_ANGLE As Single
	
	Public PcolTbl() As Common.PARTS_COL_MODULE.PartsCol
	Public PcolOnOff As Integer
	Public HoleSizeOnOff As Boolean
	Public Linez_SW As Single
	
	Public LElng1 As Double
	Public LElng2 As Double
	Public LEKlng As Double
	
	''' <summary>
	''' The ! suffix makes the literal a Single to match the field. These two fields start nonzero,
	''' unlike most fields in the module.
	''' </summary>
	Public Zooms_Key As Single = 2.0!
	
	Public Zooms_Wheel As Single = 1.25!
	
	''' <summary>
	''' An upper bound of 17 gives 18 elements, indices 0 to 17. The same rule applies to every
	''' fixed array below, so WXY00(500) holds 501 entries and SEL_D_CODE(1) holds two.
	''' </summary>
	Public ZHXY(17) As Double
	
	Public PData(1) As Common.Structures_MODULE.PropertyData
	
	''' <summary>
	''' WW has two elements and WW1 has one. DD_Data_Initialize reads these sizes at run time rather
	''' than repeating them.
	''' </summary>
	Public WW(1) As Common.PUB
	Public WW1(0) As Common.Structures_MODULE.PUB1
	Public WXY00(500) As Common.Structures_MODULE.XY00 ' test mode
	Public CHR0(1) As Common.CHRD
	
	''' <summary>
	''' Indices 0 through 255 cover every Byte value, so a Byte can index this array, or CNVT below,
	''' without a range check.
	''' </summary>
	Public Z_KASI(255) As Short
	Public mini_win_ON(50) As Short
	Public SEL_D_CODE(1) As Short
	Public NET_UP_POS(1) As Single ' X(0) Y(1)
	
	Public OF_PR(11) As Double
	Public wx(23) As Double
	Public wy(24) As Double
	Public THE(2) As Double
	Public WTHE(2) As Double
	
	Public ZHpont(1) As Short
	
	''' <summary>
	''' Created by New when the module initializes, so it starts as an empty list rather than
	''' Nothing and can be added to at once.
	''' </summary>
	Public DO_SCL As New System.Collections.Generic.List(Of Common.Structures_MODULE.PtP_RectF)
	
	Public Prp_ZTSI(2) As Short
	Public Prp_ZTSS(1) As Double
	
	''' <summary>
	''' Bounds (1, 1) give a 2-by-2 array of four Double values, as for HAICHI.
	''' </summary>
	Public MountP(1, 1) As Double
	Public HAICHI(1, 1) As Double
	Public S_SYS_PARA(10) As Single
	Public S_SYS_COM(1) As String
	Public PART_MOJI_XY(1) As Double
	Public PorgXY(1) As Double
	Public HorgXY(4) As Double
	Public ChrBuf(10) As Double
	Public CNVT(255) As Short
	Public Hdt(5) As Double
	
	''' <summary>
	''' Passes values straight to and from _DRAW_HABA with no range check, so any Short, including
	''' zero or a negative, is stored as given. DRAW_HABA1 is a separate field that this property
	''' does not touch.
	''' </summary>
	Public Property DRAW_HABA() As Short
		Get
			Return _DRAW_HABA
		End Get
		Set(ByVal value As Short)
			_DRAW_HABA = value
		End Set
	End Property
	
	''' <summary>
	''' Runs Initialize on seven single composite fields and then on each element of the three small
	''' fixed arrays. Every other global, such as BoardLST, Draw_XY and PData, keeps whatever value
	''' it already holds.
	''' </summary>
	Public Sub DD_Data_Initialize()
		Dim i, j, K As Integer
		LDspAttr.initialize()
		AreaSetWk.Initialize()
		ww2.initialize()
		DEB.initialize()
		RP_TBLW.initialize()
		PIC_P.Initialize()
		Prp_Zrp.Initialize()
		' The upper bound comes from GetLength(0) - 1, so with WW(1) the loop runs for j = 0 and j
		' = 1. Resizing the declaration needs no change here.
		For j = 0 To WW.GetLength(0) - 1
			' The element is reached through its index, so Initialize acts on the entry stored in
			' the array itself.
			WW(j).Initialize()
		Next 
		For i = 0 To WW1.GetLength(0) - 1
			WW1(i).Initialize()
		Next 
		' The loop has the same shape as the two above. CHR0(1) gives K the values 0 and 1.
		For K = 0 To CHR0.GetLength(0) - 1
			CHR0(K).Initialize()
		Next 
	End Sub
End Module
