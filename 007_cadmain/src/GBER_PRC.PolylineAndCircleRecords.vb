Option Strict Off
Option Explicit On

Imports DataSetLibrary.FilePackage

Partial Friend Class GBER_PRC
	Inherits System.Windows.Forms.Form

	'*************************************************************************************
	'*      多直線  作成処理ルーチン（MLINE(1)～MLINE(BB)の頂点を直線データにする）      *
	'*************************************************************************************
	Private Sub TFDT_MLINE_set(ByVal GNO As Short, ByVal typ As Short)

		Dim J_FLG As Short
		Dim SP_WW As Single
		Dim SCNT As Short
		Dim i As Integer

		' 頂点が２つ未満なら線はできない
		If BB < 2 Then Exit Sub

		' TFDT is saved before CF_TFDT_SET and put back after it, so the record built below starts
		' from the contents it had before that call.
		BTFDT = TFDT
		Call CF_TFDT_SET(1, J_FLG)
		' A J_FLG of 2 cancels the command, and no segment is written.
		If J_FLG = 2 Then
			Call COMMAND_CANCEL(J_FLG)
			Exit Sub
		End If
		TFDT = BTFDT

		SP_WW = TF_IX(ACT_SOU_NO).EP
		SCNT = TF_IX(ACT_SOU_NO).CNT

		With TFDT
			.flg = 1
			.IID = 2
			.L = ACT_SOU_NO
			.SGN = 99
			.typ = typ
			.POJ = CByte(PJ_sw)
			.GNO = GNO
			.Lzok = 0
			.HZOK = 0
			.psg = 0
			.DCD = D_code
			DO_ST(1) = SP_WW
			' 一本なら RID 1、続く線は 2(始め) 3(途中) 4(最後)
			For i = 1 To BB - 1
				' BB vertices give BB-1 segments. For example, BB = 4 gives segments 1-2, 2-3 and
				' 3-4 with RID 2, 3 and 4, while BB = 2 gives one segment with RID 1.
				If BB = 2 Then
					.RID = 1
				ElseIf i = 1 Then
					.RID = 2
				ElseIf i = BB - 1 Then
					.RID = 4
				Else
					.RID = 3
				End If
				' Each segment runs from vertex i to vertex i+1, and R(4) takes the r of its
				' starting vertex.
				.R(0) = MLINE(i).x1
				.R(1) = MLINE(i).y1
				.R(2) = MLINE(i + 1).x1
				.R(3) = MLINE(i + 1).y1
				.R(4) = MLINE(i).r
				Call TFDT_set(SP_WW, SCNT, 0)
			Next
			' DO_EN(1) takes EP_Save as it stands after the last segment is written.
			DO_EN(1) = EP_Save
		End With
		' The values left in SP_WW and SCNT after the writes are stored back for the active layer.
		DirectCast(DirectCast(DataSetLibrary.DataSet.ActiveBoardFile(), BaseFile).Tfix, TfixCollection).SetEP_CNT(CInt(ACT_SOU_NO), SP_WW, SCNT, 0)

		If GBER_IN_SW = 0 Then Call UNDO_REG_ADD(1)
	End Sub

	'*************************************************************************************
	'*      円      作成処理ルーチン（中心 x0,y0 半径 R）                                *
	'*************************************************************************************
	Private Sub TFDT_CIRCLE_set()

		Dim J_FLG As Short
		Dim SP_WW As Single
		Dim SCNT As Short

		' A zero radius writes nothing.
		If R = 0 Then Exit Sub

		BTFDT = TFDT
		Call CF_TFDT_SET(1, J_FLG)
		If J_FLG = 2 Then
			Call COMMAND_CANCEL(J_FLG)
			Exit Sub
		End If
		TFDT = BTFDT

		SP_WW = TF_IX(ACT_SOU_NO).EP
		SCNT = TF_IX(ACT_SOU_NO).CNT

		With TFDT
			.flg = 1
			.IID = 2
			.L = ACT_SOU_NO
			.SGN = 99
			.RID = 1
			.typ = 3
			.POJ = CByte(PJ_sw)
			.GNO = 0
			.Lzok = 0
			.HZOK = 0
			.psg = 0
			.DCD = D_code
			.R(0) = x0
			.R(1) = y0
			.R(2) = R
			DO_ST(1) = SP_WW
			' Only one record is written, so the end marker equals the start.
			DO_EN(1) = SP_WW
			Call TFDT_set(SP_WW, SCNT, 0)
		End With
		DirectCast(DirectCast(DataSetLibrary.DataSet.ActiveBoardFile(), BaseFile).Tfix, TfixCollection).SetEP_CNT(CInt(ACT_SOU_NO), SP_WW, SCNT, 0)

		If GBER_IN_SW = 0 Then Call UNDO_REG_ADD(1)
	End Sub
End Class
