' Holds option handlers and data types for the GBER_PRC form, plus a separate error-report writer.
' Checkbox handlers update shared state (PP(3), ChenPr, SelNO) and redraw through V1_Change.
' Nega_Chk shrinks a record table by removing entries whose element chains match an earlier entry.
' LP_PD keeps a list whose slot 0 holds the count of added entries. ErrorPuter must be opened
' before PutLine or PutError and closed afterwards; OpenWpad shows the file only if an error was
' written.
Imports DataSetLibrary.MainLibrary
Imports DataSetLibrary.FilePackage
Imports System.Math
Imports System.Drawing.Color
Imports System.Drawing
Imports Common
Imports Common.File
Imports Common.NDeclare
Imports Common.GlobalDec
Imports Common.DECL_d

Partial Friend Class GBER_PRC
	Inherits System.Windows.Forms.Form
#Region "プロパティ定義"
	'選択番号
	Dim SelNO As Integer
	'

#End Region

#Region "メインルーチン"

	Private Sub CAP_SW_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CAP_SW.CheckedChanged
		If CAP_SW.Checked = True Then
			' PP(3) stores the checkbox state as 1 or 0.
			PP(3) = 1
		Else
			PP(3) = 0
		End If
	End Sub
	Dim ChenPr As Boolean
	Private Sub CMD_Chenge_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CMD_Chenge.CheckedChanged
		ChenPr = CMD_Chenge.Checked
		If CMD_Chenge.Checked = True Then
			CMD_Chenge.BackColor = Color.Yellow
		Else
			CMD_Chenge.BackColor = System.Drawing.SystemColors.Control
		End If
		' The selection is reset before redrawing from DISP_TOP, then focus returns to Auto_LAY.
		SelNO = 0
		V1_Change(DISP_TOP)
		Auto_LAY.Focus()
	End Sub
	Private Sub APName_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles APName.Click

	End Sub

	Private Sub cmdDefault_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdDefault.Click

	End Sub


	' 網間制約検査
	Private Function Nega_Chk(ByVal tbl() As RecTbl, ByRef cnt As Integer) As Integer
		Dim I As Integer '網間
		Dim J As Integer '検査網（cnt -> J-1)
		Dim K As Integer '比較要素（抽出線）から
		Dim CC As Integer

		Dim F As Integer
		Dim RS As TFDATA_MODULE.TFDATA  '検査要素
		Dim TT As TFDATA_MODULE.TFDATA

		Dim br As Single
		Dim br1 As Single

		' cnt is ByRef, so the caller's count shrinks with each removal; with 2 or fewer entries
		' it is returned unchanged.
		Nega_Chk = cnt
		If cnt <= 2 Then Exit Function
		' Each pass compares entries 1 to cnt-1 in pairs I<J and removes at most one J, then
		' restarts until a pass finds no match or cnt drops to 2; slot 0 is never examined or
		' moved.
		Do
			F = 0
			For I = 1 To cnt - 1
				For J = I + 1 To cnt - 1
					br = tbl(I).bsr
					br1 = tbl(J).bsr
					'　要素読込み
					Do
						' Both chains start at their bsr positions; records with IID 9 are skipped
						' by following R(0) as the next position.
						RS = TF_DT(br)
						If RS.IID = 9 Then
							br = RS.R(0)
						Else
							Do
								TT = TF_DT(br1)
								If TT.IID <> 9 Then Exit Do
								br1 = TT.R(0)
							Loop
							'項目毎の比較
							If Not (RS.RID = TT.RID) Then Exit Do
							If Not (RS.typ = TT.typ) Then Exit Do
							If Not (RS.DCD = TT.DCD) Then Exit Do
							Select Case RS.typ
								Case 1 '線分
									If Abs(RS.R(0) - TT.R(0)) > 0.001 Or Abs(RS.R(1) - TT.R(1)) > 0.001 Or Abs(RS.R(2) - TT.R(2)) > 0.001 Or Abs(RS.R(3) - TT.R(3)) > 0.001 Then Exit Do
								Case 3 '同心円
									If Abs(RS.R(0) - TT.R(0)) > 0.001 Or Abs(RS.R(1) - TT.R(1)) > 0.001 Or Abs(RS.R(2) - TT.R(2)) > 0.001 Then Exit Do
								Case 10 '円弧
									If Abs(RS.R(0) - TT.R(0)) > 0.001 Or Abs(RS.R(1) - TT.R(1)) > 0.001 Or Abs(RS.R(2) - TT.R(2)) > 0.001 Then Exit Do
								Case 9 '太線
									' For typ 9, a zero L(0) means four coordinates and L(1) of
									' both records must match; otherwise three coordinates
									' suffice.
									GETFIELD_TFDT(RS, WW1(0))
									If WW1(0).L(0) = 0 Then
										If Abs(RS.R(0) - TT.R(0)) > 0.001 Or Abs(RS.R(1) - TT.R(1)) > 0.001 Or Abs(RS.R(2) - TT.R(2)) > 0.001 Or Abs(RS.R(3) - TT.R(3)) > 0.001 Then Exit Do
										CC = WW1(0).L(1)
										GETFIELD_TFDT(TT, WW1(0))
										If CC <> WW1(0).L(1) Then Exit Do
									Else
										If Abs(RS.R(0) - TT.R(0)) > 0.001 Or Abs(RS.R(1) - TT.R(1)) > 0.001 Or Abs(RS.R(2) - TT.R(2)) > 0.001 Then Exit Do
									End If
								Case 2 '点
									If Abs(RS.R(0) - TT.R(0)) > 0.001 Or Abs(RS.R(1) - TT.R(1)) > 0.001 Then Exit Do
							End Select
							' A matching record with RID 4 or 1 ends the chain and marks the pair
							' identical; otherwise both positions advance by one to compare the
							' next records.
							If RS.RID = 4 Or RS.RID = 1 Then
								F = 1
								Exit Do
							End If
							br += 1
							br1 += 1
						End If
					Loop
					If F <> 0 Then Exit For
				Next
				If F <> 0 Then Exit For
			Next
			If F = 0 Then Exit Do
			'　同一検出された場合
			If J < cnt - 1 Then
				For K = J To cnt - 2
					tbl(K) = tbl(K + 1)
				Next
			End If
			cnt = cnt - 1
			If cnt <= 2 Then Exit Do
		Loop
		Nega_Chk = cnt
	End Function

	''
	Private Sub RinW_SW0_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles RinW_SW0.CheckedChanged
		If RinW_SW0.Checked = True Then
			ListBox1.Enabled = False
		Else
			ListBox1.Enabled = True
		End If
	End Sub

	''----- V2007.06 フォーム共通化 -----
	''項目構造体定義
	Structure SouData
		Dim NO As Short
		Dim FIL As String
		Dim ZOK As Short
		Dim ZOKNM As String
		Sub Clear()
			NO = 0
			FIL = ""
			ZOK = 0
			ZOKNM = ""
		End Sub
	End Structure


	''ファイル情報格納領域
	Public Structure FILData
		Dim FNM As String
		Dim EXT As String
		Dim LNO As Byte
		Sub Clear()
			FNM = ""
			EXT = ""
			LNO = 0
		End Sub
		''コンストラクター
		Sub New(ByVal _fnm As String, ByVal _ext As String, ByVal _lno As Byte)
			FNM = _fnm
			EXT = _ext
			LNO = _lno
		End Sub

		Sub Update(ByVal _fnm As String, ByVal _ext As String, ByVal _lno As Byte)
			FNM = _fnm
			EXT = _ext
			LNO = _lno
		End Sub
	End Structure

#End Region

	''' <summary> 印字同志の関連付け </summary>
	Public Class LP_PD
		''' <summary>
		''' Each entry is rebuilt whole on every set, because reading a structure from a List yields
		''' a copy.
		''' </summary>
		Private Structure Para
			Public LPCD As Integer
			Public PdW As Single
			Public MenFlg As Byte
			Sub New(ByVal _lpcd As Integer, ByVal _pdw As Single, ByVal _menflg As Byte)
				LPCD = _lpcd
				PdW = _pdw
				MenFlg = _menflg
			End Sub
		End Structure
		Private _datas As New List(Of Para)
		''' <summary> プロパティ初期化 </summary>
		Public Sub Clear()
			_datas.Clear()
			' Slot 0 is a header rather than data, and Add rewrites it with the number of entries
			' after it.
			_datas.Add(New Para(0, 0, 0))
		End Sub
		''' <summary>
		''' プロパティ取得 </summary>
		''' <param name="Type">  0:LPCD,  1:PDW, 2:MenFlg </param>
		''' <param name="Index">添え字 </param>
		Default Public Property IO(ByVal Type As Integer, ByVal Index As Integer) As Single
			Get
				' Type picks the field; any other Type makes the getter return 0 and the setter do
				' nothing.
				If Type = 0 Then
					Return _datas(Index).LPCD
				ElseIf Type = 1 Then
					Return _datas(Index).PdW
				ElseIf Type = 2 Then
					Return _datas(Index).MenFlg
				End If
			End Get
			Set(ByVal value As Single)
				If Type = 0 Then
					_datas(Index) = New Para(value, _datas(Index).PdW, _datas(Index).MenFlg)
				ElseIf Type = 1 Then
					_datas(Index) = New Para(_datas(Index).LPCD, value, _datas(Index).MenFlg)
				ElseIf Type = 2 Then
					_datas(Index) = New Para(_datas(Index).LPCD, _datas(Index).PdW, value)
				End If
			End Set
		End Property

		''' <summary> プロパティ追加 </summary>
		''' <param name="Lpcd">  ＬＰＣ </param>
		''' <param name="PDW">   ピッチ </param>
		''' <param name="Flg">   ＭＥＮＦＬＧ </param>
		Public Function Add(ByVal LPCD As Integer, ByVal Pdw As Single, ByVal Flg As Byte) As Integer
			_datas.Add(New Para(LPCD, Pdw, Flg))
			' Example: after Clear and two Adds, the list holds three entries, slot 0 has LPCD 2,
			' and Add returns 3, a count that includes the header.
			_datas(0) = New Para(_datas.Count - 1, 0, 0)
			Return _datas.Count
		End Function

		''' <summary>
		''' コンストラクター
		''' </summary>
		Public Sub New()
			Clear()
		End Sub
	End Class
	


End Class


	Friend Class ErrorPuter
	Private OpenFlag As Boolean = False
	Private Writer As Common.FileUtility.ReportOut
	Private _FileName As String

	Public SVFile As String
	Public HeadFnm As String
	Public ERFlag As Boolean = False


	Public Sub New()

	End Sub

	Public Property FileName() As String
		Get
			Return _FileName
		End Get
		Set(ByVal value As String)
			_FileName = value
		End Set
	End Property

	''' <summary>
	''' Opening with a name resets ERFlag, while Open() reuses FileName, keeps ERFlag, and does
	''' nothing when FileName is empty.
	''' </summary>
	Public Sub Open(ByVal fn As String)
		FileName = fn
		Writer = New Common.FileUtility.ReportOut(FileName, False)
		OpenFlag = True
		ERFlag = False
	End Sub

	Public Sub Open()
		If FileName = "" Then Exit Sub
		Writer = New Common.FileUtility.ReportOut(FileName, False)
		OpenFlag = True
	End Sub

	Public Sub PutLine(ByVal st As String)
		Writer.WriteLine(st)
	End Sub

	Public Sub PutError(ByVal rec As String, ByVal ErTxt As String)
		Writer.WriteLine("")
		Writer.WriteLine(HeadFnm)
		Writer.WriteLine("    " & ErTxt & "  <<" & rec & ">>")
		' After the first error, HeadFnm becomes a resource-based heading naming SVFile, so later
		' errors print that line instead of the caller's heading.
		HeadFnm = " " & ResourcesGetString(7378) & " " & ResourcesGetString(3242) & " " & SVFile
		ERFlag = True
	End Sub

	Public Sub Close()
		' Close does nothing unless the writer is open, so a second call is harmless.
		If OpenFlag = False Then Exit Sub
		Writer.Close()
		Writer.Dispose()
		OpenFlag = False
	End Sub

	Public Sub OpenWpad()
		' The report opens through ShellUtility.Wpad only when PutError has run since ERFlag was
		' last reset.
		If ERFlag = False Then Exit Sub
		Common.ShellUtility.Wpad(FileName)
	End Sub

End Class
