' Builds an offset outline for one drawing element, which callers read back from the shared
' RinTbl0 table using the returned row index. RinMake checks the element in TF_DT and finds the
' tool entry in DC_TBL whose code matches its DCD. It then grows or shrinks the tool's size by
' RinW. Built-in shapes come from the PSCwd* geometry helpers, with angles normalised and
' rescaled. Library shapes and chained lines are filled in by the COM_* routines, which also set
' the row count.
Option Strict Off
Option Explicit On
Imports System.Math
Imports Common
Imports DataSetLibrary.FilePackage

Partial Friend Class GBER_PRC
	Inherits System.Windows.Forms.Form
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
	''' <summary>
	''' Backing storage for RinTbl0. It is passed whole to PSCdirct and COM_GetLRdt, and
	''' COM_GetCapdt receives its first element.
	''' </summary>
	Private _RinTbl0() As Integer
	
	''' <summary>
	''' Builds a closed outline for element p in RinTbl0. Each row holds a line (0: x1,y1,x2,y2), an
	''' arc (1: centre x,y, radius, start angle, end angle) or the end mark -1. Coordinates are
	''' scaled by 100000 and angles use 3600000 for a full turn. The built-in shapes return the row
	''' index of their last -1 mark. The result is -1 when the element is rejected and -2 when its
	''' type is not handled. flg = 1 narrows by RinW; any other value widens.
	''' </summary>
	Private Function RinMake(ByVal p As Single, ByVal flg As Short) As Short


		
		
		' After Exit For, i keeps the index of the matched tool entry. Later loops reuse it only
		' after DC_TBL(i) has been read for the last time in their branch.
		Dim i As Integer
		' Scaled integer arguments for the helpers. Depending on the branch, nx and ny hold a
		' second point, a width and height, a radius or an angle.
		Dim fx, fy, nx, ny As Integer
		' Holds a rotation in hundredths of a degree, a swap temporary, or the library code taken
		' from a type 15 tool.
		Dim cd As Integer
		Dim r As Single
		Dim rr As Single
		' Second tool dimension. For type 8 tools it is the polygon's vertex count.
		Dim m As Single
		
		' Sized for the built-in shapes. The library and chain branches resize the table from
		' their own counts.
		ReDimRinTbl0(False, 20, 6)
		
		
		' Inactive elements and any whose IID is not 2 are rejected before the tool lookup.
		If BoadFileModule.TF_DT(p).flg = 0 Or BoadFileModule.TF_DT(p).IID <> 2 Then Return -1
		
		
		' The cd of entry 0 gives the number of tool entries, numbered 1 to cd. Each one is
		' compared with the element's DCD.
		With BoadFileModule.DC_TBL(0)
			For i = 1 To .cd
				If BoadFileModule.TF_DT(p).DCD <> BoadFileModule.DC_TBL(i).cd Then Continue For
				With BoadFileModule.DC_TBL(i)
					' The low four bits of typ choose the shape family. For example, R(0)=1.0 with
					' RinW=0.2 gives rr=0.9 when flg=1 and 1.1 otherwise. When narrowing, a tool
					' smaller than RinW is rejected.
					Select Case .typ Mod 16
						Case 0
							If flg = 1 Then
								If BoadFileModule.DC_TBL(i).R(0) < RinW Then Return -1
								rr = BoadFileModule.DC_TBL(i).R(0) - RinW / 2
							Else
								rr = BoadFileModule.DC_TBL(i).R(0) + RinW / 2
							End If
						Case 1, 3, 4
							If flg = 1 Then
								If BoadFileModule.DC_TBL(i).R(0) < RinW Or BoadFileModule.DC_TBL(i).R(1) < RinW Then Return -1
								rr = BoadFileModule.DC_TBL(i).R(0) - RinW / 2
								m = BoadFileModule.DC_TBL(i).R(1) - RinW / 2
							Else
								rr = BoadFileModule.DC_TBL(i).R(0) + RinW / 2
								m = BoadFileModule.DC_TBL(i).R(1) + RinW / 2
							End If
						' Only the size is offset here. The vertex count R(1) and the rotation
						' R(2) are copied unchanged.
						Case 8
							If flg = 1 Then
								If BoadFileModule.DC_TBL(i).R(0) < RinW Then Return -1
								rr = BoadFileModule.DC_TBL(i).R(0) - RinW / 2
							Else
								rr = BoadFileModule.DC_TBL(i).R(0) + RinW / 2
							End If
							m = BoadFileModule.DC_TBL(i).R(1)
							r = BoadFileModule.DC_TBL(i).R(2)
						Case 15
							cd = BoadFileModule.DC_TBL(i).R(0)
					End Select
				End With
				Exit For
			Next 
			
			
			' Output rows from the helpers. Line rows use columns 0 to 3 as x1,y1,x2,y2. Arc rows
			' use 0 and 1 as the centre, 2 and 3 as angles and 4 as the radius.
			Dim fp(3, 4) As Integer
			
			
			
			If BoadFileModule.TF_DT(p).RID = 1 Then
				' For a line element, PSCwdlin returns two end arcs (rows 0 and 2) and two side
				' lines (rows 1 and 3). Arc angles come back in hundredths of a degree and are
				' multiplied by 100 to reach the table's 3600000-per-turn scale.
				Select Case BoadFileModule.TF_DT(p).typ
					Case 1
						' When the tool's typ is exactly 1, the line is first extended by half of
						' R(1) at each end. The output is then four lines only. Each line's
						' endpoints are taken from the side lines so that the rectangle closes
						' back on row 0's start.
						If BoadFileModule.DC_TBL(i).typ <> 1 Then
							fx = BoadFileModule.TF_DT(p).R(0) * 100000
							fy = BoadFileModule.TF_DT(p).R(1) * 100000
							nx = BoadFileModule.TF_DT(p).R(2) * 100000
							ny = BoadFileModule.TF_DT(p).R(3) * 100000
							Call PSCwdlin(fx, fy, nx, ny, rr * 100000, 0, 0, fp)
							RinTbl0(0, 0) = 1
							RinTbl0(0, 1) = fp(0, 0)
							RinTbl0(0, 2) = fp(0, 1)
							RinTbl0(0, 3) = fp(0, 4)
							RinTbl0(0, 4) = fp(0, 2) * 100
							RinTbl0(0, 5) = fp(0, 3) * 100
							RinTbl0(1, 0) = 0
							RinTbl0(1, 1) = fp(1, 0)
							RinTbl0(1, 2) = fp(1, 1)
							RinTbl0(1, 3) = fp(1, 2)
							RinTbl0(1, 4) = fp(1, 3)
							RinTbl0(2, 0) = 1
							RinTbl0(2, 1) = fp(2, 0)
							RinTbl0(2, 2) = fp(2, 1)
							RinTbl0(2, 3) = fp(2, 4)
							RinTbl0(2, 4) = fp(2, 2) * 100
							RinTbl0(2, 5) = fp(2, 3) * 100
							RinTbl0(3, 0) = 0
							RinTbl0(3, 1) = fp(3, 0)
							RinTbl0(3, 2) = fp(3, 1)
							RinTbl0(3, 3) = fp(3, 2)
							RinTbl0(3, 4) = fp(3, 3)
							RinTbl0(4, 0) = -1
							Return 4
						Else
							Dim ll As VecTblN
							ll.x1 = BoadFileModule.TF_DT(p).R(0)
							ll.y1 = BoadFileModule.TF_DT(p).R(1)
							ll.x2 = BoadFileModule.TF_DT(p).R(2)
							ll.y2 = BoadFileModule.TF_DT(p).R(3)
							Call COM_LINECV(ll, BoadFileModule.DC_TBL(i).R(1) / 2, BoadFileModule.DC_TBL(i).R(1) / 2)
							
							fx = ll.x1 * 100000
							fy = ll.y1 * 100000
							nx = ll.x2 * 100000
							ny = ll.y2 * 100000
							Call PSCwdlin(fx, fy, nx, ny, rr * 100000, 0, 0, fp)
							RinTbl0(0, 0) = 0
							RinTbl0(0, 1) = fp(3, 2)
							RinTbl0(0, 2) = fp(3, 3)
							RinTbl0(0, 3) = fp(1, 0)
							RinTbl0(0, 4) = fp(1, 1)
							RinTbl0(1, 0) = 0
							RinTbl0(1, 1) = fp(1, 0)
							RinTbl0(1, 2) = fp(1, 1)
							RinTbl0(1, 3) = fp(1, 2)
							RinTbl0(1, 4) = fp(1, 3)
							RinTbl0(2, 0) = 0
							RinTbl0(2, 1) = fp(1, 2)
							RinTbl0(2, 2) = fp(1, 3)
							RinTbl0(2, 3) = fp(3, 0)
							RinTbl0(2, 4) = fp(3, 1)
							RinTbl0(3, 0) = 0
							RinTbl0(3, 1) = fp(3, 0)
							RinTbl0(3, 2) = fp(3, 1)
							RinTbl0(3, 3) = fp(3, 2)
							RinTbl0(3, 4) = fp(3, 3)
							RinTbl0(4, 0) = -1
							Return 4
						End If
					' Pad element at point R(0),R(1), shaped by the matched tool.
					Case 2
						Select Case BoadFileModule.DC_TBL(i).typ Mod 16
							' Here rr is recomputed with the full RinW because it is used as a
							' diameter and halved below. For example, R(0)=1.0, RinW=0.2 and flg=1
							' give rr=0.8, radius 40000, and a full circle from 0 to 3600000.
							Case 0
								RinTbl0(0, 0) = 1
								RinTbl0(0, 1) = BoadFileModule.TF_DT(p).R(0) * 100000
								RinTbl0(0, 2) = BoadFileModule.TF_DT(p).R(1) * 100000
								If flg = 1 Then
									rr = BoadFileModule.DC_TBL(i).R(0) - RinW
								Else
									rr = BoadFileModule.DC_TBL(i).R(0) + RinW
								End If
								RinTbl0(0, 3) = rr * 100000 / 2
								RinTbl0(0, 4) = 0
								RinTbl0(0, 5) = 3600000
								RinTbl0(1, 0) = -1
								Return 1
							' PSCwdkld returns four edges of an unrotated rr-by-m rectangle
							' centred on the pad.
							Case 1
								
								fx = BoadFileModule.TF_DT(p).R(0) * 100000
								fy = BoadFileModule.TF_DT(p).R(1) * 100000
								nx = rr * 100000
								ny = m * 100000
								Call PSCwdkld(fx, fy, nx, ny, 0, 0, fp)
								For i = 0 To 3
									RinTbl0(i, 0) = 0
									RinTbl0(i, 1) = fp(i, 0)
									RinTbl0(i, 2) = fp(i, 1)
									RinTbl0(i, 3) = fp(i, 2)
									RinTbl0(i, 4) = fp(i, 3)
								Next 
								RinTbl0(4, 0) = -1
								Return 4
							' The longer side is always passed as ny. When rr is the longer one,
							' the sizes swap and a rotation of 9000 (90 degrees) keeps the shape's
							' orientation. Even rows are arcs and odd rows are lines. Arc angles
							' are folded into 0..36000 before scaling.
							Case 3
								fx = BoadFileModule.TF_DT(p).R(0) * 100000
								fy = BoadFileModule.TF_DT(p).R(1) * 100000
								If m >= rr Then
									nx = rr * 100000
									ny = m * 100000
									cd = 0
								Else
									nx = m * 100000
									ny = rr * 100000
									cd = 9000
								End If
								Call PSCwdlld(fx, fy, nx, ny, 0, cd, fp)
								For i = 0 To 3
									If i Mod 2 = 1 Then
										RinTbl0(i, 0) = 0
										RinTbl0(i, 1) = fp(i, 0)
										RinTbl0(i, 2) = fp(i, 1)
										RinTbl0(i, 3) = fp(i, 2)
										RinTbl0(i, 4) = fp(i, 3)
									Else
										RinTbl0(i, 0) = 1
										RinTbl0(i, 1) = fp(i, 0)
										RinTbl0(i, 2) = fp(i, 1)
										RinTbl0(i, 3) = fp(i, 4)
										RinTbl0(i, 4) = fp(i, 2)
										RinTbl0(i, 5) = fp(i, 3)
										If RinTbl0(i, 4) < 0 Then RinTbl0(i, 4) = RinTbl0(i, 4) + 36000
										If RinTbl0(i, 4) > 36000 Then RinTbl0(i, 4) = RinTbl0(i, 4) - 36000
										If RinTbl0(i, 5) < 0 Then RinTbl0(i, 5) = RinTbl0(i, 5) + 36000
										If RinTbl0(i, 5) > 36000 Then RinTbl0(i, 5) = RinTbl0(i, 5) - 36000
										RinTbl0(i, 4) = RinTbl0(i, 4) * 100
										RinTbl0(i, 5) = RinTbl0(i, 5) * 100
									End If
								Next 
								RinTbl0(4, 0) = -1
								' When PSCdirct reports 1, the loop's direction is reversed. Arc
								' start and end angles are swapped, line rows 1 and 3 exchange
								' places, and each line's endpoints are swapped.
								If PSCdirct(_RinTbl0) = 1 Then
									Dim tmp(6) As Integer
									
									cd = RinTbl0(0, 4)
									RinTbl0(0, 4) = RinTbl0(0, 5)
									RinTbl0(0, 5) = cd
									cd = RinTbl0(2, 4)
									RinTbl0(2, 4) = RinTbl0(2, 5)
									RinTbl0(2, 5) = cd
									
									For i = 0 To 6
										tmp(i) = RinTbl0(1, i)
									Next 
									For i = 0 To 6
										RinTbl0(1, i) = RinTbl0(3, i)
									Next 
									For i = 0 To 6
										RinTbl0(3, i) = tmp(i)
									Next 
									
									cd = RinTbl0(1, 1)
									RinTbl0(1, 1) = RinTbl0(1, 3)
									RinTbl0(1, 3) = cd
									cd = RinTbl0(1, 2)
									RinTbl0(1, 2) = RinTbl0(1, 4)
									RinTbl0(1, 4) = cd
									
									cd = RinTbl0(3, 1)
									RinTbl0(3, 1) = RinTbl0(3, 3)
									RinTbl0(3, 3) = cd
									cd = RinTbl0(3, 2)
									RinTbl0(3, 2) = RinTbl0(3, 4)
									RinTbl0(3, 4) = cd
								End If
								Return 4
							' Same as case 3, but rotated by the element's R(2), converted from
							' radians: R(2)=PI/2 gives 9000, or 18000 when the sizes swap.
							Case 4
								fx = BoadFileModule.TF_DT(p).R(0) * 100000
								fy = BoadFileModule.TF_DT(p).R(1) * 100000
								If m >= rr Then
									nx = rr * 100000
									ny = m * 100000
									cd = BoadFileModule.TF_DT(p).R(2) * 18000 / PI
								Else
									nx = m * 100000
									ny = rr * 100000
									cd = BoadFileModule.TF_DT(p).R(2) * 18000 / PI + 9000
								End If
								Call PSCwdcld(fx, fy, nx, ny, 0, cd, fp)
								For i = 0 To 3
									If i Mod 2 = 1 Then
										RinTbl0(i, 0) = 0
										RinTbl0(i, 1) = fp(i, 0)
										RinTbl0(i, 2) = fp(i, 1)
										RinTbl0(i, 3) = fp(i, 2)
										RinTbl0(i, 4) = fp(i, 3)
									Else
										RinTbl0(i, 0) = 1
										RinTbl0(i, 1) = fp(i, 0)
										RinTbl0(i, 2) = fp(i, 1)
										RinTbl0(i, 3) = fp(i, 4)
										RinTbl0(i, 4) = fp(i, 2)
										RinTbl0(i, 5) = fp(i, 3)
										If RinTbl0(i, 4) > 36000 Then RinTbl0(i, 4) = RinTbl0(i, 4) - 36000
										If RinTbl0(i, 4) < 0 Then RinTbl0(i, 4) = RinTbl0(i, 4) + 36000
										If RinTbl0(i, 5) > 36000 Then RinTbl0(i, 5) = RinTbl0(i, 5) - 36000
										If RinTbl0(i, 5) < 0 Then RinTbl0(i, 5) = RinTbl0(i, 5) + 36000
										RinTbl0(i, 4) = RinTbl0(i, 4) * 100
										RinTbl0(i, 5) = RinTbl0(i, 5) * 100
									End If
								Next 
								RinTbl0(4, 0) = -1
								Return 4
							Case 8
								fx = BoadFileModule.TF_DT(p).R(0) * 100000
								fy = BoadFileModule.TF_DT(p).R(1) * 100000
								' The vertices lie on a circle whose diameter is rr. The first is at
								' the tool's rotation r in degrees; each step adds 360/m degrees,
								' so m=6 gives 60°.
								nx = rr / 2 * 100000
								a = r
								' Each edge starts at the previous edge's end, and the last edge
								' ends at the first vertex. This closes the polygon exactly
								' despite rounding. With m=6, rows 0 to 5 are edges and row 6
								' holds the end mark.
								For i = 0 To m - 1
									RinTbl0(i, 0) = 0
									If i = 0 Then
										RinTbl0(i, 1) = fx + Cos(a * PI / 180) * nx
										RinTbl0(i, 2) = fy + Sin(a * PI / 180) * nx
									Else
										RinTbl0(i, 1) = RinTbl0(i - 1, 3)
										RinTbl0(i, 2) = RinTbl0(i - 1, 4)
									End If
									a = a + 360 / m
									If i <> m - 1 Then
										RinTbl0(i, 3) = fx + Cos(a * PI / 180) * nx
										RinTbl0(i, 4) = fy + Sin(a * PI / 180) * nx
									Else
										RinTbl0(i, 3) = RinTbl0(0, 1)
										RinTbl0(i, 4) = RinTbl0(0, 2)
									End If
								Next 
								RinTbl0(m, 0) = -1
								Return m
							Case 15
								''LIB
								Dim cc As Integer
								' COM_Capct returns the row count cc for the library shape at the
								' pad point. The table is resized to hold cc rows plus the end
								' mark.
								cc = COM_Capct(BoadFileModule.TF_DT(p).R(0), BoadFileModule.TF_DT(p).R(1), 0, cd, 1)
								ReDimRinTbl0(False, cc + 1, 6)
								Call COM_GetCapdt(_RinTbl0(0))
								RinTbl0(cc, 0) = -1
								Return cc
						End Select
					' For a circle element of radius R(2), two full circles are written at
					' R(2)+rr/2 and R(2)-rr/2, each closed by its own -1 mark. For example, R(2)=2
					' and rr=0.5 give radii 225000 and 175000. The return of 3 points at the
					' second mark.
					Case 3
						RinTbl0(0, 0) = 1
						RinTbl0(0, 1) = BoadFileModule.TF_DT(p).R(0) * 100000
						RinTbl0(0, 2) = BoadFileModule.TF_DT(p).R(1) * 100000
						RinTbl0(0, 3) = (BoadFileModule.TF_DT(p).R(2) + rr / 2) * 100000
						RinTbl0(0, 4) = 0
						RinTbl0(0, 5) = 3600000
						RinTbl0(1, 0) = -1
						RinTbl0(2, 0) = 1
						RinTbl0(2, 1) = BoadFileModule.TF_DT(p).R(0) * 100000
						RinTbl0(2, 2) = BoadFileModule.TF_DT(p).R(1) * 100000
						RinTbl0(2, 3) = (BoadFileModule.TF_DT(p).R(2) - rr / 2) * 100000
						RinTbl0(2, 4) = 0
						RinTbl0(2, 5) = 3600000
						RinTbl0(3, 0) = -1
						Return 3
				End Select
			Else
				Select Case BoadFileModule.TF_DT(p).typ
					' Collects consecutive active lines from p into vv. An IID 9 entry jumps to
					' index R(0), and the GoTo skips the increment so that the target itself is
					' examined next. Collection stops after an element with RID 4.
					Case 1
						Dim pt, pn, so, d As Integer
						Dim vv() As VecTbl
						pt = p
						pn = 0
						so = 100
						ReDim vv(so)
						Do 
							If BoadFileModule.TF_DT(pt).flg = 1 Then
								If BoadFileModule.TF_DT(pt).IID <> 9 Then
									vv(pn).x1 = BoadFileModule.TF_DT(pt).R(0)
									vv(pn).y1 = BoadFileModule.TF_DT(pt).R(1)
									vv(pn).x2 = BoadFileModule.TF_DT(pt).R(2)
									vv(pn).y2 = BoadFileModule.TF_DT(pt).R(3)
									pn = pn + 1
									If BoadFileModule.TF_DT(pt).RID = 4 Then Exit Do
									' vv holds indices 0 to so, so it grows by 100 as soon as pn
									' passes so, before the next write.
									If pn > so Then
										so = so + 100
										ReDim Preserve vv(so)
									End If
								Else
									pt = BoadFileModule.TF_DT(pt).R(0)
									GoTo looop
								End If
							End If
							pt = pt + 1
looop: 
						Loop 
						' COM_LineToRin turns the chain into outline rows using the element's tool
						' code and returns the count d. COM_GetLRdt then copies those rows into
						' the resized table.
						d = COM_LineToRin(BoadFileModule.TF_DT(p).DCD, vv, pn)
						ReDimRinTbl0(False, d, 6)
						Call COM_GetLRdt(_RinTbl0)
						Return d
					' Arc element with centre R(0),R(1), radius R(2) and start and end angles
					' R(3),R(4) in radians, converted to hundredths of a degree. Row 0 is one arc
					' with its angles swapped and closed at row 1. Rows 2 to 4 form a second
					' outline closed at row 5.
					Case 4
						fx = BoadFileModule.TF_DT(p).R(0) * 100000
						fy = BoadFileModule.TF_DT(p).R(1) * 100000
						nx = BoadFileModule.TF_DT(p).R(3) * 18000 / PI
						ny = BoadFileModule.TF_DT(p).R(4) * 18000 / PI
						Call PSCwdarc(fx, fy, nx, ny, BoadFileModule.TF_DT(p).R(2) * 100000, rr * 100000, 0, fp)
						RinTbl0(0, 0) = 1
						RinTbl0(0, 1) = fp(0, 0)
						RinTbl0(0, 2) = fp(0, 1)
						RinTbl0(0, 3) = fp(0, 4)
						RinTbl0(0, 4) = fp(0, 3) * 100
						RinTbl0(0, 5) = fp(0, 2) * 100
						RinTbl0(1, 0) = -1
						RinTbl0(2, 0) = 1
						RinTbl0(2, 1) = fp(1, 0)
						RinTbl0(2, 2) = fp(1, 1)
						RinTbl0(2, 3) = fp(1, 4)
						RinTbl0(2, 4) = fp(1, 2) * 100
						RinTbl0(2, 5) = fp(1, 3) * 100
						RinTbl0(3, 0) = 1
						RinTbl0(3, 1) = fp(2, 0)
						RinTbl0(3, 2) = fp(2, 1)
						RinTbl0(3, 3) = fp(2, 4)
						RinTbl0(3, 4) = fp(2, 2) * 100
						RinTbl0(3, 5) = fp(2, 3) * 100
						RinTbl0(4, 0) = 1
						RinTbl0(4, 1) = fp(3, 0)
						RinTbl0(4, 2) = fp(3, 1)
						RinTbl0(4, 3) = fp(3, 4)
						RinTbl0(4, 4) = fp(3, 2) * 100
						RinTbl0(4, 5) = fp(3, 3) * 100
						RinTbl0(5, 0) = -1
						Return 5
				End Select
				
			End If
			
			
		End With
		' Reached when neither the element's type nor the tool's shape has a branch above.
		Return -2
	End Function
	
End Class
