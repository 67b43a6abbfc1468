' Rotates or mirrors the whole active board in place: each flagged record in groups 1 to 299 is
' copied into the shared BoadFileModule.TFDT buffer, changed, and written back with SetAt. The
' code then reflects anchor X values, grid columns, component entries and the X extents, rebuilds
' nets, and recenters the view. BRD_Spin and BRD_Mirror compare the request with stored state
' (DrawRotate2, BRD_Mrr) and return early when it is unchanged or no group holds data. UNDO_Reset
' runs last on every path that changes data.
Option Strict Off
Option Explicit On

Imports Common
Imports DataSetLibrary
Imports DataSetLibrary.FilePackage

Partial Module Miracle1_Module
	''' <summary>
	''' Applies only the difference between Rotate and DrawRotate2 about the origin, then stores
	''' Rotate as the new DrawRotate2. The function returns -1 on every path.
	''' </summary>
	Public Function BRD_Spin(ByRef Rotate As Single) As Short
		Dim i As Integer
		BRD_Spin = -1
		If Rotate = DrawRotate2 Then Exit Function

		Dim EX_FLG As Single
		EX_FLG = 0

		' Only groups 1 to 255 are checked for content, though groups up to 299 are transformed
		' below. If none holds a range with SP < EP, nothing changes.
		For i = 1 To 255
			If BoadFileModule.TF_IX(i).flg = 1 And BoadFileModule.TF_IX(i).SP < BoadFileModule.TF_IX(i).EP Then
				EX_FLG = 1
				Exit For
			End If
		Next 
		If EX_FLG = 0 Then Exit Function

		Dim SEQ As Integer
		Dim DP As Integer
		' Net overlays are redrawn with argument 1 before coordinates move and with 0 after the
		' nets are rebuilt below.
		If BoadFileModule.NETS(0).X > 0 Then
			If NET_VGDSP = 1 Then DispVGPin((1))
			If NET_NCDSP = 1 Then DispNCPin((1))
			If NET_PSDSP = 1 Then DispPSPin((1))
			If NET_BLINK_SW = 1 Then Call SetBNetBtn()
			If NET_DSP > 0 Then DispNet((1))
		End If

		For SEQ = 1 To 299
			If BoadFileModule.TF_IX(SEQ).flg <= 0 Then GoTo NX_SQ
			DP = BoadFileModule.TF_IX(SEQ).SP
			' EP is exclusive. An IID 9 entry sends the walk to index R(0) without incrementing
			' DP, so linked records can be reached. The loop still ends once DP reaches EP.
			Do While DP < BoadFileModule.TF_IX(SEQ).EP
				If BoadFileModule.TF_DT(DP).flg <= 0 Then GoTo NX_SP

				BoadFileModule.TFDT = BoadFileModule.TF_DT(DP)

				If BoadFileModule.TFDT.IID = 9 Then
					DP = BoadFileModule.TFDT.R(0)
					Continue Do
				End If

				' Turning from 90 to 180 gives 90 degrees, about pi/2 radians, applied around
				' (0,0) with scale 1.
				Dim R As Double = UnitUtility.ToRadian(Rotate - DrawRotate2)

				Declare_Nclstd.TransformData(BoadFileModule.TFDT, 0, 0, R, Math.Cos(R), Math.Sin(R), 1)

				' Type 17 records also carry an angle in R2, which is advanced by the same
				' radians.
				If BoadFileModule.TFDT.typ = 17 Then BoadFileModule.TFDT.R2 = BoadFileModule.TFDT.R2 + R

				DataSet.ActiveBoardFile().Tfdt.SetAt(DP, BoadFileModule.TFDT)
NX_SP:
				DP = DP + 1
			Loop 
NX_SQ:
		Next 

		' Anchor X values of groups 0, 278, 279 and 290 to 299 are negated, so KGX 12 becomes -12.
		DataSet.ActiveBoardFile().Tfix.SetKGX(278, 0# + (0 - BoadFileModule.TF_IX(278).KGX))
		DataSet.ActiveBoardFile().Tfix.SetKGX(279, 0# + (0 - BoadFileModule.TF_IX(279).KGX))
		DataSet.ActiveBoardFile().Tfix.SetKGX(0, 0# + (0 - BoadFileModule.TF_IX(0).KGX))
		For SEQ = 290 To 299
			DataSet.ActiveBoardFile().Tfix.SetKGX(SEQ, 0# + (0 - BoadFileModule.TF_IX(SEQ).KGX))
		Next 

		Dim AX, BX As Integer

		For AX = 1 To 8
			For BX = 2 To 6
				' Only columns 2, 4 and 6 of each grid row are changed.
				If BX Mod 2 = 0 Then
					iGRD(AX, BX) = 0 + (0 - iGRD(AX, BX))
					HGRD(AX, BX) = 0 + (0 - HGRD(AX, BX))
				End If
			Next 
		Next 

		' SP(0) of entry 0 serves as one past the last component entry, so entries 1 to SP(0)-1
		' are handled.
		If BoadFileModule.BF_IX(0).SP(0) - 1 > 0 Then
			For SEQ = 1 To BoadFileModule.BF_IX(0).SP(0) - 1
				Spin_Comp(SEQ, UnitUtility.ToRadian(Rotate - DrawRotate2))
			Next 
		End If


		' Same reflection about 0 as the data above. EX_FLG only holds the old X_MIN.
		EX_FLG = X_MIN
		' With X_MIN -10 and X_MAX 30, the new range is -30 to 10, so the minimum stays below the
		' maximum.
		X_MIN = 0 + (0 - X_MAX)
		X_MAX = 0 + (0 - EX_FLG)

		DataSet.ActiveBoardFile().Tfix.SetMINMAX(CSng(X_MIN), CSng(Y_MIN), CSng(X_MAX), CSng(Y_MAX))

		' DrawRotate2 is updated here so that a repeat call with the same angle exits at the top.
		DrawRotate2 = Rotate
		PickAll()
		MapAll()
		Call SCR_MAX_MIN_SET()

		' Nets are rebuilt after all coordinates move. SetNetDataX runs over each net, the native
		' side moves them, and entries 0 to NETS(0).X are read back one at a time through the
		' one-element S_NETS buffer.
		If BoadFileModule.NETS(0).X > 0 Then
			Dim networker As New SetNetDataX
			DataSet.ActiveBoardFile().Nets.ForEach(networker)
			DataSet.Instance.CppFacade.CppNetMoveAll()
			ReDim_UTILITY.DoReDim(S_NETS, 1)
			For SEQ = 0 To BoadFileModule.NETS(0).X
				Declare_Nclstd.GetNetTable(SEQ, S_NETS)
				BoadFileModule.SetNETS(SEQ, S_NETS(0))

			Next 
			If NET_VGDSP = 1 Then DispVGPin(0)
			If NET_NCDSP = 1 Then DispNCPin(0)
			If NET_PSDSP = 1 Then DispPSPin(0)
			If NET_DSP > 0 Then DispNet(0)
		End If

		ViewPoint = New Point((X_MAX + X_MIN) / 2, (Y_MAX + Y_MIN) / 2)
		BAI = 0.5 'Start Position
		Call ZOOM_out_prc()
		MIRACLE_1.SetScrollValue(ViewPoint.X, ViewPoint.Y)
		Call UNDO_Reset()
	End Function
	''' <summary>
	''' Mirrors the board across the line X = BRD_CTR, where each value x becomes 2*BRD_CTR - x.
	''' Kind 1 takes BRD_CTR from Center and reflects components; any other Kind reuses the stored
	''' BRD_CTR and restores component tables saved earlier. Returns -1 when Kind equals BRD_Mrr or
	''' there is no data, otherwise 0. Disp 0 skips drawing, the message and view changes.
	''' </summary>
	Public Function BRD_Mirror(ByRef Kind As Short, ByRef Center As Double, ByRef Disp As Short) As Short
		Dim MR As Boolean
		Dim EX_FLG As Single
		Dim SEQ As Short
		Dim DP As Integer
		BRD_Mirror = -1
		If Kind = BRD_Mrr Then Exit Function

		EX_FLG = 0
		For SEQ = 1 To 255
			If BoadFileModule.TF_IX(SEQ).flg = 1 And BoadFileModule.TF_IX(SEQ).SP < BoadFileModule.TF_IX(SEQ).EP Then
				EX_FLG = 1
				Exit For
			End If
		Next 
		' Groups 270 to 273 also count as content here, unlike in BRD_Spin.
		For SEQ = 270 To 273
			If BoadFileModule.TF_IX(SEQ).flg = 1 And BoadFileModule.TF_IX(SEQ).SP < BoadFileModule.TF_IX(SEQ).EP Then
				EX_FLG = 1
				Exit For
			End If
		Next 
		If EX_FLG = 0 Then Exit Function

		BRD_Mirror = 0
		If Kind = 1 Then BRD_CTR = Center


		If BoadFileModule.NETS(0).X > 0 And Disp > 0 Then
			If NET_VGDSP = 1 Then DispVGPin(1)
			If NET_NCDSP = 1 Then DispNCPin(1)
			If NET_PSDSP = 1 Then DispPSPin(1)
			If NET_BLINK_SW = 1 Then Call SetBNetBtn()
			If NET_DSP > 0 Then DispNet(1)
		End If

		Dim TRAN_FLG As Boolean
		TRAN_FLG = False

		For SEQ = 1 To 299
			If BoadFileModule.TF_IX(SEQ).flg <= 0 Then GoTo NX_SQ
			DP = BoadFileModule.TF_IX(SEQ).SP
			Do While DP < BoadFileModule.TF_IX(SEQ).EP
				If BoadFileModule.TF_DT(DP).flg <= 0 Then GoTo NX_SP
				BoadFileModule.TFDT = BoadFileModule.TF_DT(DP)
				If BoadFileModule.TFDT.IID = 9 Then
					DP = BoadFileModule.TFDT.R(0)
					Continue Do
				End If

				' Mrr_TFDT works on the TFDT copy with center BRD_CTR and mode 0. TRAN_FLG stays
				' True once any record reports MR.
				Call Mrr_TFDT((1), DP, BRD_CTR, MR, 0)

				If TRAN_FLG = False Then TRAN_FLG = MR

				DataSet.ActiveBoardFile().Tfdt.SetAt(DP, BoadFileModule.TFDT)
NX_SP:
				DP = DP + 1
			Loop 
NX_SQ:
		Next 

		' With center 50, KGX 20 becomes 50 + 30 = 80.
		DataSet.ActiveBoardFile().Tfix.SetKGX(278, BRD_CTR + (BRD_CTR - BoadFileModule.TF_IX(278).KGX))
		DataSet.ActiveBoardFile().Tfix.SetKGX(279, BRD_CTR + (BRD_CTR - BoadFileModule.TF_IX(279).KGX))
		DataSet.ActiveBoardFile().Tfix.SetKGX(0, BRD_CTR + (BRD_CTR - BoadFileModule.TF_IX(0).KGX))
		For SEQ = 290 To 299
			DataSet.ActiveBoardFile().Tfix.SetKGX(CType(SEQ, Short), BRD_CTR + (BRD_CTR - BoadFileModule.TF_IX(SEQ).KGX))
		Next 

		Dim AX, BX As Short
		For AX = 1 To 8
			For BX = 2 To 6
				If BX Mod 2 = 0 Then
					iGRD(AX, BX) = BRD_CTR + (BRD_CTR - iGRD(AX, BX))
					HGRD(AX, BX) = BRD_CTR + (BRD_CTR - HGRD(AX, BX))
				End If
			Next 
		Next 

		' Saving before reflecting lets the other branch restore the component tables with
		' BackDatas instead of reflecting them again.
		If Kind = 1 Then
			If BoadFileModule.BF_IX(0).SP(0) - 1 > 0 Then
				DataSet.ActiveBoardFile().Bfix.SaveDatas()
				DataSet.ActiveBoardFile().Bfdt.SaveDatas()
				For SEQ = 1 To BoadFileModule.BF_IX(0).SP(0) - 1
					Mrr_Comp(SEQ, MR)
					If TRAN_FLG = False Then TRAN_FLG = MR
				Next 
			End If
		Else
			If BoadFileModule.BF_IX(0).SP(0) - 1 > 0 Then
				DataSet.ActiveBoardFile().Bfix.BackDatas()
				DataSet.ActiveBoardFile().Bfdt.BackDatas()
			End If
		End If

		EX_FLG = X_MIN
		X_MIN = BRD_CTR + (BRD_CTR - X_MAX)
		X_MAX = BRD_CTR + (BRD_CTR - EX_FLG)

		DataSet.ActiveBoardFile().Tfix.SetMINMAX(CSng(X_MIN), CSng(Y_MIN), CSng(X_MAX), CSng(Y_MAX))

		' Layer order is reversed. With PL_TBL(0).PNo 5, layers 1 to 4 are renumbered 4, 3, 2, 1,
		' and then entries 1 and 4 swap, as do 2 and 3.
		BX = PL_TBL(0).PNo - 1
		For AX = 1 To PL_TBL(0).PNo - 1
			DataSet.ActiveBoardFile().PLayer.SetPNo(AX, BX)
			BX = BX - 1
		Next 
		BX = PL_TBL(0).PNo - 1
		Dim BP_TBL As P_TBL_MODULE.P_TBL
		For AX = 1 To (PL_TBL(0).PNo - 1) / 2
			BP_TBL = PL_TBL(AX)
			DataSet.ActiveBoardFile().PLayer.SetAt(AX, PL_TBL(BX))
			DataSet.ActiveBoardFile().PLayer.SetAt(BX, BP_TBL)
			BX = BX - 1
		Next 

		' References are remapped the same way, n to PNo - n, so with 5 a reference to layer 1
		' becomes 4. Zero and out-of-range numbers stay as they are.
		For AX = 1 To Pcnv(0).PNo
			If Pcnv(AX).PNo > 0 And Pcnv(AX).PNo < PL_TBL(0).PNo Then
				Pcnv(AX).PNo = PL_TBL(0).PNo - Pcnv(AX).PNo
			End If
		Next

		' Element 0 holds the count used as the loop bound above. It is set to 0 for Sort and
		' restored from BX afterwards.
		BX = Pcnv(0).PNo
		Pcnv(0).PNo = 0

		DataSet.ActiveBoardFile().Pcnv.Sort()
		Pcnv(0).PNo = BX

		For SEQ = 1 To 255
			If BoadFileModule.TF_IX(SEQ).PNo > 0 And BoadFileModule.TF_IX(SEQ).PNo < PL_TBL(0).PNo Then
				DataSet.ActiveBoardFile().Tfix.SetPNo(CType(SEQ, Short), PL_TBL(0).PNo - BoadFileModule.TF_IX(SEQ).PNo)
			End If
		Next 

		' Storing Kind makes a repeated call with the same Kind exit at the top.
		BRD_Mrr = Kind
		If Disp > 0 Then
			PickAll()
			MapAll()
			Call SCR_MAX_MIN_SET()
			If TRAN_FLG = True Then
				MsgBox(UpgradeUtility.ResourcesGetString(10002), , UpgradeUtility.ResourcesGetString(5361))
			End If
		End If

		' Nets are rebuilt even when Disp is 0; only their display is skipped.
		If BoadFileModule.NETS(0).X > 0 Then
			Dim networker As New SetNetDataX
			DataSet.ActiveBoardFile().Nets.ForEach(networker)
			DataSet.Instance.CppFacade.CppNetMoveAll()
			ReDim_UTILITY.DoReDim(S_NETS, 1)
			For SEQ = 0 To BoadFileModule.NETS(0).X
				Declare_Nclstd.GetNetTable(SEQ, S_NETS)
				BoadFileModule.SetNETS(SEQ, S_NETS(0))
			Next 
			If Disp > 0 Then
				If NET_VGDSP = 1 Then DispVGPin(0)
				If NET_NCDSP = 1 Then DispNCPin(0)
				If NET_PSDSP = 1 Then DispPSPin(0)
				If NET_DSP > 0 Then DispNet(0)
			End If
		End If

		If Disp > 0 Then
			ViewPoint = New Point((X_MAX + X_MIN) / 2, (Y_MAX + Y_MIN) / 2)

			BAI = 0.5 'Start Position
			Call ZOOM_out_prc()
			MIRACLE_1.SetScrollValue(ViewPoint.X, ViewPoint.Y)
		End If
		Call UNDO_Reset()
	End Function

	''' <summary>
	''' Reflects one component entry about X = 0 for sides 0 and 1. The bounds are negated and
	''' swapped, so 5 and 20 become -20 and -5, and mx is negated.
	''' </summary>
	Sub Spin_Comp(ByRef DP As Double, ByVal Rotate As Double)
		Dim SE As Short


		BFIX = BoadFileModule.BF_IX(CInt(DP))

		For SE = 0 To 1
			BFIX.x1(SE) = BFIX.x1(SE) * -1
			BFIX.x2(SE) = BFIX.x2(SE) * -1
			Dim XXX As Single
			XXX = BFIX.x1(SE)
			BFIX.x1(SE) = BFIX.x2(SE)
			BFIX.x2(SE) = XXX
			BFIX.mx(SE) = BFIX.mx(SE) * -1
		Next SE
		DataSet.ActiveBoardFile().Bfix.SetAt(DP, BFIX)
	End Sub
	''' <summary>
	''' Does the same X reflection as Spin_Comp, and also passes each side's BTF_DT records from
	''' SP(SE) to EP(SE)-1 through Mrr_TFDT with center 0 and mode 2. On return, MR is True if any
	''' record set it.
	''' </summary>
	Sub Mrr_Comp(ByRef DP As Double, ByRef MR As Boolean)
		Dim SE As Short
		Dim DT As Integer
		Dim TRAN_FLG As Boolean

		TRAN_FLG = False
		BFIX = BoadFileModule.BF_IX(CInt(DP))
		For SE = 0 To 1
			BFIX.x1(SE) = BFIX.x1(SE) * -1
			BFIX.x2(SE) = BFIX.x2(SE) * -1

			Dim XXX As Single
			XXX = BFIX.x1(SE)
			BFIX.x1(SE) = BFIX.x2(SE)
			BFIX.x2(SE) = XXX
			BFIX.mx(SE) = BFIX.mx(SE) * -1

			For DT = BFIX.SP(SE) To BFIX.EP(SE) - 1
				BoadFileModule.TFDT = BoadFileModule.BTF_DT(DT)
				Call Mrr_TFDT((1), DT, 0, MR, 2)
				If TRAN_FLG = False Then TRAN_FLG = MR
				DataSet.ActiveBoardFile().Bfdt.SetAt(DT, BoadFileModule.TFDT)
			Next 
		Next SE

		DataSet.ActiveBoardFile().Bfix.SetAt(DP, BFIX)
		MR = TRAN_FLG
	End Sub

	''' <summary>
	''' Rotates (x0, y0) about the origin by ang radians, then shifts it by (x1, y1), in place. The
	''' saved copies make the y formula use the original x0. For example, (1, 0) with pi/2 and shift
	''' (2, 3) gives (2, 4).
	''' </summary>
	Sub RotatePos(ByRef x0 As Double, ByRef y0 As Double, ByVal x1 As Double, ByVal y1 As Double, ByVal ang As Double)
		Dim sv_x0, sv_y0 As Double

		sv_x0 = x0 : sv_y0 = y0

		x0 = sv_x0 * Math.Cos(ang) - sv_y0 * Math.Sin(ang) + x1
		y0 = sv_x0 * Math.Sin(ang) + sv_y0 * Math.Cos(ang) + y1

	End Sub
End Module
