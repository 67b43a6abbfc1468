' Gives the rest of the program global, array-style access to the active base and board files.
' EncCodeModule then wraps the native encrypt and decrypt calls. Each accessor reads
' DataSet.ActiveBaseFile or DataSet.ActiveBoardFile at call time, so switching the active file
' changes what every accessor returns. Writers store a module-level record (TFDT or BTFDT) into
' the active file and queue a Cpp command on DataSet.Instance.CommandManager, so the native side
' mirrors each change. Callers must fill TFDT or BTFDT before calling the matching update routine.
Namespace FilePackage
	Public Module BoadFileModule
		'---- 編集中・選択データ ----
		Public EditRec(299) As Integer

		''' <summary>
		''' Reads record index from the active base file's Apt table; DC_TBL_MAX gives that table's
		''' DataCount for bounding loops.
		''' </summary>
		Public Function DC_TBL(ByVal index As Integer) As Common.DCAPT_MODULE.DCAPT
			Return DataSet.ActiveBaseFile.Apt.GetAt(index)
		End Function

		Public Function DC_TBL_MAX() As System.Int16
			Return DataSet.ActiveBaseFile.Apt.DataCount
		End Function

		Public Function BTF_DT(ByVal index As Integer) As Common.TFDATA_MODULE.TFDATA
			Return DataSet.ActiveBaseFile.Bfdt.GetAt(index)
		End Function

		''' <summary>
		''' Staging record: callers fill it, then TFDT_set or TFDT_Update copies it into the active
		''' base file's Tfdt table.
		''' </summary>
		Public TFDT As Common.TFDATA_MODULE.TFDATA

		''' <summary>
		''' Staging record that BTFDT_Update writes into Bfdt.
		''' </summary>
		Public BTFDT As Common.TFDATA_MODULE.TFDATA

		''' <summary>
		''' Accepts PP from 0 up to and including Bfdt.Count and returns False otherwise. On success
		''' it stores BTFDT at PP and queues a CppSendBfdata command so the native copy of Bfdt is
		''' refreshed.
		''' </summary>
		Public Function BTFDT_Update(ByRef PP As Integer) As Boolean
			Dim bd As DataSetLibrary.Command.CommandManager = DataSet.Instance.CommandManager

			If PP < 0 Or _
					PP > DataSet.ActiveBaseFile.Bfdt.Count Then
				Return False
			End If

			DataSet.ActiveBaseFile.Bfdt.SetAt(PP, BTFDT)

			bd.Add(New Command.CppSendBfdata)
			Return True

		End Function


		''' <summary>
		''' Reads and writes the Bfdt table's _backup array directly, as the snapshot store for that
		''' table; S_BF_IX, S_TF_DT and S_TF_IX do the same for their tables.
		''' </summary>
		Public Property S_BTF_DT() As Common.TFDATA_MODULE.TFDATA()
			Get
				Return DataSet.ActiveBaseFile.Bfdt._backup
			End Get
			Set(ByVal Value As Common.TFDATA_MODULE.TFDATA())
				DataSet.ActiveBaseFile.Bfdt._backup = Value
			End Set
		End Property

		Public Function BF_IX(ByVal index As Integer) As Common.BFIndex_MODULE.BFIndex
			Return DataSet.ActiveBaseFile.Bfix.GetAt(index)
		End Function

		Public Property S_BF_IX() As Common.BFIndex_MODULE.BFIndex()
			Get
				Return DataSet.ActiveBaseFile.Bfix._backup
			End Get
			Set(ByVal value As Common.BFIndex_MODULE.BFIndex())
				DataSet.ActiveBaseFile.Bfix._backup = value
			End Set
		End Property

		Public Function NETC(ByVal index As Integer) As Common.NETCOLOR_MODULE.NETCOLOR
			Return DataSet.ActiveBoardFile.Netc.GetAt(index)
		End Function

		Public Function nNETC() As System.Int16
			Return DataSet.ActiveBoardFile.Netc.DataCount
		End Function

		Public Function NETS(ByVal index As Integer) As Common.NETPARA_MODULE.NETPARA
			Return DataSet.ActiveBoardFile.Nets.GetAt(index)
		End Function

		''' <summary>
		''' Declared without a return type, so the index comes back as Object, unchanged.
		''' </summary>
		Public Function SetNETS(ByVal index As Integer, ByVal data As Common.NETPARA_MODULE.NETPARA)
			DataSet.ActiveBoardFile.Nets.SetAt(index, data)
			Return index
		End Function


		Public Function PL_TBL(ByVal index As Integer) As Common.P_TBL_MODULE.P_TBL
			Return DataSet.ActiveBaseFile.PLayer.GetAt(index)
		End Function

		Public Function ST_TABL(ByVal index As Integer) As Common.S_TBL_MODULE.S_TBL
			Return DataSet.ActiveBaseFile.Stack.GetAt(index)
		End Function


		Public Function TF_DT(ByVal index As Integer) As Common.TFDATA_MODULE.TFDATA
			Return DataSet.ActiveBaseFile.Tfdt.GetAt(index)
		End Function
		Public Function TFDT_max() As Single
			Return DataSet.ActiveBaseFile.Tfdt.TFDT_max
		End Function


		''' <summary>
		''' Slot where TFDT_set last stored TFDT, after any block chaining; exposed through EP_Save.
		''' </summary>
		Private _EP_save As Single


		Public Property EP_Save() As Single
			Get
				Return _EP_save
			End Get
			Set(ByVal value As Single)
				_EP_save = value
			End Set
		End Property


		''' <summary>
		''' When True, TFDT_set appends each incoming EP to EditData.
		''' </summary>
		Private _PartEdit As Boolean

		Public Property PartEdit() As Boolean
			Get
				Return _PartEdit
			End Get
			Set(ByVal value As Boolean)
				_PartEdit = value
			End Set
		End Property

		''' <summary>
		''' Must be created before PartEdit is set to True, since TFDT_set calls Add on it.
		''' </summary>
		Public EditData As List(Of Single)


		Public Function CLD_DT(ByVal index As Integer) As Common.CLD_MODULE.CLD
			Return DataSet.ActiveBoardFile.CLD(index)
		End Function

		''' <summary>
		''' Appends TFDT at slot EP of the active base file's Tfdt table and advances EP and CNT
		''' ByRef, so the caller keeps them between calls. CNT counts records in the current block.
		''' When it reaches 99, the table is grown by 100 slots and linked onward with a pair of
		''' records tagged IID 9 and 10. Every write queues a CppSendTfdt, and a single CppSendTfix
		''' follows at the end.
		''' </summary>
		Public Sub TFDT_set(ByRef EP As Single, ByRef CNT As Int16, Optional ByVal Layer As Integer = 0)
			On Error GoTo do_errors
			Dim bf As DataSetLibrary.FilePackage.BaseFile = DataSet.ActiveBaseFile

			Dim bd As DataSetLibrary.Command.CommandManager = DataSet.Instance.CommandManager

			Dim n As Single
			Dim nbf As Single
			Dim pre_EP As Single
			Dim eee As String
			Dim ee As String

			' parts editting merge snapshot data
			If PartEdit Then
				' Logs EP as passed in, before any chaining at entry moves the record to a new
				' slot.
				EditData.Add(EP)
			End If

			' Tfix record 0's EP holds the current end of the Tfdt table; a new block starts just
			' past it.
			nbf = bf.Tfix._datas(0).EP

			' Worked example: nbf = 200, EP = 150, CNT = 99. Then n = 300, so Tfdt is grown to 300
			' and Tfix(0).EP becomes 300. Slot 150 gets IID 9 with R(0) = 202, and slot 201 gets
			' IID 10 with R(0) = 149. CNT becomes 1 and EP becomes 202, where TFDT is then stored.
			If CNT = 99 Then

				' One link slot plus 99 record slots, so the next block starts at n.
				n = nbf + 99 + 1
				bf.Tfdt.ReDimDatas(True, n)
				bf.Tfix._datas(0).EP = n

				' Forward link: R(0) points at the first data slot of the new block, nbf + 2.
				bf.Tfdt._datas(EP).R(0) = nbf + 2
				bf.Tfdt._datas(EP).flg = 1
				bf.Tfdt._datas(EP).IID = 9
				bd.Add(New Command.CppSendTfdt(EP, bf.Tfdt._datas(EP)))

				pre_EP = EP
				CNT = 0
				' The new block's first slot, nbf + 1, holds the back link, pointing one slot
				' before the old link record.
				EP = nbf + 1
				bf.Tfdt._datas(EP).flg = 1
				bf.Tfdt._datas(EP).IID = 10
				bf.Tfdt._datas(EP).R(0) = pre_EP - 1
				bd.Add(New Command.CppSendTfdt(EP, bf.Tfdt._datas(EP)))


				CNT = 1
				EP = EP + 1

			End If

			' Recorded after any chaining, so it names the slot actually written.
			_EP_save = EP

			' Copies the staged TFDT into the table, then queues that slot for the native side.
			bf.Tfdt._datas(EP) = TFDT
			bd.Add(New Command.CppSendTfdt(EP, bf.Tfdt._datas(EP)))
			' Flags the current Surface as having updated Tfdt data.
			TFDT_UPDATE_SW(Surface) = 1
			If FileLyoutModule.BRD_PRT = 2 Then
				DataSet.ActiveBaseFile.Tfdt.OMOTEURA_Douki = 0
			End If

			' Advance for the caller's next record, then chain at once if the block is now full.
			' This way the next call starts in a fresh block.
			CNT += 1
			EP += 1
			If CNT = 99 Then

				n = nbf + 99 + 1
				bf.Tfdt.ReDimDatas(True, n)
				bf.Tfix._datas(0).EP = n

				bf.Tfdt._datas(EP).R(0) = nbf + 2
				bf.Tfdt._datas(EP).flg = 1
				bf.Tfdt._datas(EP).IID = 9
				bd.Add(New Command.CppSendTfdt(EP, bf.Tfdt._datas(EP)))

				pre_EP = EP
				CNT = 0
				EP = nbf + 1
				bf.Tfdt._datas(EP).flg = 1
				bf.Tfdt._datas(EP).IID = 10
				bf.Tfdt._datas(EP).R(0) = pre_EP - 1
				bd.Add(New Command.CppSendTfdt(EP, bf.Tfdt._datas(EP)))


				CNT = 1
				EP = EP + 1

			End If

			' Queued once, after all Tfdt sends, because Tfix(0).EP may have changed.
			bd.Add(New Command.CppSendTfix)
			Exit Sub

do_errors:
			' Only error number 7 shows a message (resource 2550); any other error ends the
			' routine silently, leaving EP and CNT as far as they got.
			If Err.Number = 7 Then
				ee = vbLf & vbCr & vbLf & vbCr
				eee = Common.UpgradeUtility.ResourcesGetString(2102) & ee & Common.UpgradeUtility.ResourcesGetString(2137) & ee & Common.UpgradeUtility.ResourcesGetString(1242) & ee
				MsgBox(Common.UpgradeUtility.ResourcesGetString(2550))
			End If
		End Sub

		''' <summary>
		''' Returns False when dt.PNo lies from 0 through the first layer table entry's PNo.
		''' Otherwise it returns True only for L_ZOK 2, 12 or 31 to 140. Example: PL_TBL(0).PNo = 10
		''' and dt.PNo = 12, L_ZOK = 35, gives True; dt.PNo = 5 gives False whatever L_ZOK is.
		''' </summary>
		Public Function Check_DRCLayer(ByVal dt As Common.TFIndex) As Boolean

			Select Case dt.PNo
				Case 0 To PL_TBL(0).PNo
					Return False
			End Select

			Select Case dt.L_ZOK
				Case 2, 12, 31 To 140
					Return True
				Case Else
					Return False
			End Select
		End Function

		''' <summary>
		''' Overwrites an existing slot: PP must lie from 0 to TF_IX(0).EP − 1, the same end bound
		''' TFDT_set grows. It returns False otherwise, and on success stores TFDT and queues a
		''' CppSendTfdt for PP.
		''' </summary>
		Public Function TFDT_Update(ByRef PP As Integer) As Boolean
			'----- TFDTコマンドの一括管理対応 -----

			If PP < 0 Or _
					PP >= TF_IX(0).EP Then
				Return False
			End If

			DataSet.ActiveBaseFile.Tfdt.SetAt(PP, TFDT)
			DataSet.Instance.CommandManager.Add(New Command.CppSendTfdt(PP, TFDT))

			Return True
		End Function

		''' <summary>
		''' Per-surface switch held by the Tfdt table's default indexed property; TFDT_set sets the
		''' entry for Surface to 1.
		''' </summary>
		Public Property TFDT_UPDATE_SW(ByVal Index As Int32) As Int16
			Get
				Return DataSet.ActiveBaseFile.Tfdt(Index)
			End Get
			Set(ByVal value As Int16)
				DataSet.ActiveBaseFile.Tfdt(Index) = value
			End Set
		End Property


		Public Property Surface() As Int16
			Get
				Return DataSet.ActiveBaseFile.Tfdt.Surface
			End Get
			Set(ByVal value As Int16)
				DataSet.ActiveBaseFile.Tfdt.Surface = value
			End Set
		End Property

		Public Property S_TF_DT() As Common.TFDATA_MODULE.TFDATA()
			Get
				Return DataSet.ActiveBaseFile.Tfdt._backup
			End Get
			Set(ByVal Value As Common.TFDATA_MODULE.TFDATA())
				DataSet.ActiveBaseFile.Tfdt._backup = Value
			End Set
		End Property


		''' <summary>
		''' Backup copy of the Tfdt maximum, kept on the table beside its _backup array.
		''' </summary>
		Public Property S_TFDT_max() As Integer
			Get
				Return DataSet.ActiveBaseFile.Tfdt._backTFDT_max
			End Get
			Set(ByVal Value As Integer)
				DataSet.ActiveBaseFile.Tfdt._backTFDT_max = Value
			End Set
		End Property

		''' <summary>
		''' Entry 0's EP is the end bound used by TFDT_set and TFDT_Update.
		''' </summary>
		Public Function TF_IX(ByVal index As Integer) As Common.TFIndex
			Return DataSet.ActiveBaseFile.Tfix.GetAt(index)
		End Function

		Public Property S_TF_IX() As Common.TFIndex()
			Get
				Return DataSet.ActiveBaseFile.Tfix._backup
			End Get
			Set(ByVal value As Common.TFIndex())
				DataSet.ActiveBaseFile.Tfix._backup = value
			End Set
		End Property


		Public TFIX As Common.TFIndex

	End Module

	''' <summary>
	''' With tp = 0, each routine except SetCrypt first checks the licence model and returns 1 if it
	''' is not allowed. A nonzero tp skips that check and is used as the board type. Resume Next
	''' means an error raised by the native call is ignored, and 0 is still returned, except in
	''' DeCryptBuf, which returns 1 on any error.
	''' </summary>
	Public Module EnCodeModule

		''	'************************************************************
		''	'*模擬用1ファイルを暗号化　・・・構造体を指定して行う
		''	'************************************************
		Public Function SetCrypt(ByRef fn As String, _
						Optional ByRef tp As System.Int16 = 0) As Int32
			On Error GoTo do_errors
			Dim bt As Int16
			If tp = 0 Then
				' SetCrypt takes its board type from the licence; the decrypt routines and
				' EnCryptOne use FileLyoutModule.DATA_BOARD_TYPE instead.
				bt = DataSet.Instance.License.BOARD_TYPE
			Else
				bt = tp
			End If

			' Returns the native call's own result, unlike the other routines, which return 0 on
			' success.
			SetCrypt = Common.Declare_Nclstd.COM_VCMPSetCrypt(fn, bt)
			Exit Function
do_errors:
			Resume Next
		End Function

		Public Function DeCryptBuf(ByVal SZ As Integer, _
						ByRef dt() As Common.TFDATA_MODULE.TFDATA, _
						Optional ByRef tp As System.Int16 = 0) As Integer
			On Error GoTo do_errors
			Dim bt As Int16
			'----- if after change for debugger enviroment -----
			If tp = 0 Then
				If CheckCryptModel(DataSet.Instance.License.MODELNO) = False Then
					DeCryptBuf = 1
					Exit Function
				End If
			End If
			'--------------------------------------------------

			If tp = 0 Then
				' Decryption uses the data file's board type rather than the licence's.
				bt = FileLyoutModule.DATA_BOARD_TYPE
			Else
				bt = tp
			End If
			Common.Declare_Nclstd.COM_VCMPDeCryptBuf(SZ, dt, bt)
			DeCryptBuf = 0
			Exit Function
do_errors:
			DeCryptBuf = 1
			Exit Function

		End Function

		Public Function DeCryptBuf2(ByVal SZ As Integer, _
						ByRef dt As Common.TFDATA_MODULE.TFDATA, _
						Optional ByRef tp As System.Int16 = 0) As Integer
			On Error GoTo do_errors
			Dim bt As Int16
			'----- if after change for debugger enviroment -----
			If tp = 0 Then
				If CheckCryptModel(DataSet.Instance.License.MODELNO) = False Then
					DeCryptBuf2 = 1
					Exit Function
				End If
			End If
			'--------------------------------------------------

			If tp = 0 Then
				bt = FileLyoutModule.DATA_BOARD_TYPE
			Else
				bt = tp
			End If
			' Passes one record rather than an array to the same native entry, with the caller's
			' SZ.
			Common.Declare_Nclstd.COM_VCMPDeCryptBuf(SZ, dt, bt)
			DeCryptBuf2 = 0
			Exit Function
do_errors:
			Resume Next

		End Function

		Public Function DeCryptOne(ByRef fn As String, ByRef ex As String, _
						Optional ByRef tp As System.Int16 = 0) As Integer
			On Error GoTo do_errors
			Dim bt As Int16
			'----- if after change for debugger enviroment -----
			If tp = 0 Then
				If CheckCryptModel(DataSet.Instance.License.MODELNO) = False Then
					DeCryptOne = 1
					Exit Function
				End If
			End If
			'--------------------------------------------------
			If tp = 0 Then
				bt = FileLyoutModule.DATA_BOARD_TYPE
			Else
				bt = tp
			End If
			Common.Declare_Nclstd.COM_VCMPDeCryptOne(fn, ex, bt)
			DeCryptOne = 0
			Exit Function
do_errors:
			Resume Next

		End Function

		Public Function EnCryptBuf(ByVal SZ As Integer, _
						ByRef dt() As Common.TFDATA_MODULE.TFDATA, _
						Optional ByRef tp As System.Int16 = 0) As Integer
			On Error GoTo do_errors
			Dim bt As Int16

			If tp = 0 Then
				If CheckCryptModel(DataSet.Instance.License.MODELNO) = False Then
					EnCryptBuf = 1
					Exit Function
				End If
			End If

			If tp = 0 Then
				' EnCryptBuf and EnCryptBuf2 take the board type from the licence, while
				' EnCryptOne takes it from FileLyoutModule.DATA_BOARD_TYPE.
				bt = DataSet.Instance.License.BOARD_TYPE
			Else
				bt = tp
			End If
			Common.Declare_Nclstd.COM_VCMPEnCryptBuf(SZ, dt, bt)
			EnCryptBuf = 0
			Exit Function
do_errors:
			Resume Next
		End Function

		Public Function EnCryptBuf2(ByVal SZ As Integer, _
						ByRef dt As Common.TFDATA_MODULE.TFDATA, _
						Optional ByRef tp As System.Int16 = 0) As Integer
			On Error GoTo do_errors
			Dim bt As Int16

			If tp = 0 Then
				If CheckCryptModel(DataSet.Instance.License.MODELNO) = False Then
					EnCryptBuf2 = 1
					Exit Function
				End If
			End If

			If tp = 0 Then
				bt = DataSet.Instance.License.BOARD_TYPE
			Else
				bt = tp
			End If
			Common.Declare_Nclstd.COM_VCMPEnCryptBuf(SZ, dt, bt)
			EnCryptBuf2 = 0
			Exit Function
do_errors:
			Resume Next
		End Function

		Public Function EnCryptOne(ByRef fn As String, ByRef ex As String, _
						Optional ByRef tp As System.Int16 = 0) As Integer
			On Error GoTo do_errors
			Dim bt As Int16

			If tp = 0 Then
				If CheckCryptModel(DataSet.Instance.License.MODELNO) = False Then
					EnCryptOne = 1
					Exit Function
				End If
			End If

			If tp = 0 Then
				bt = FileLyoutModule.DATA_BOARD_TYPE
			Else
				bt = tp
			End If
			Common.Declare_Nclstd.COM_VCMPEnCryptOne(fn, ex, bt)
			EnCryptOne = 0
			Exit Function
do_errors:
			Resume Next
		End Function

		Public Function CheckCryptModel(ByVal NO As Int16) As Boolean
			' True for model numbers 6, 8, 12 and 33, or whenever the licence is a viewer. Or
			' evaluates every operand, so IsViewer is read even when the number already matches.
			If NO = 6 Or _
			NO = 8 Or _
			NO = 12 Or _
			NO = 33 Or _
			DataSet.Instance.License.IsViewer Then
				CheckCryptModel = True
			Else
				CheckCryptModel = False
			End If
		End Function

	End Module


End Namespace
