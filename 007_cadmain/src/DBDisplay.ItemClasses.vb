' Holds the display item classes that DispCollection stores and replays to redraw the drawing
' window. Each item class derives from DBDisplay.DispItem, records its kind in ItemType in its
' constructor, and overrides DisplayVB, DisplayC and EqualItem. Items drawn through the managed
' drawing methods of work_dw.Disp do their work in DisplayVB and leave DisplayC empty. Items drawn
' through native graphics handles do the reverse, so an item appears only when its matching method
' is called. Every EqualItem checks ItemType before anything else, then compares a class-specific
' subset of fields. DispVCC and DispGnd do not derive from DispItem and instead keep lists of
' circle or rectangle data.
Option Strict Off
Option Explicit On

Imports System.Collections.Generic
Imports System.Runtime.InteropServices
Imports System.Drawing
Imports System.Drawing.Color
Imports System.Drawing.Pen
Imports System.Windows.Forms
Imports Microsoft.VisualBasic.Compatibility
Imports cad_main有償版.DD_Data_MODULE
Imports cad_main有償版.EE_Module1
Imports cad_main有償版.Miracle1_Module
Imports Common
Imports Common.TFDATA_MODULE
Imports DataSetLibrary.FilePackage
Partial Public Class DBDisplay
	Partial Public Class DispCollection
#Region "アイテムクラス"
		''' <summary>
		''' Arc item built from two corner points and a start/end angle pair, with an optional fill
		''' flag and the pen to draw with.
		''' </summary>
		Private Class DispArc
			Inherits DBDisplay.DispItem
			Private x1 As Double
			Private y1 As Double
			Private x2 As Double
			Private y2 As Double
			Private t1 As Single
			Private t2 As Single
			Private fill As Boolean
			Private Pen As System.Drawing.Pen
			Public Del As Boolean
			Public Sub New(ByVal i As String, ByVal px1 As Double, ByVal py1 As Double, ByVal px2 As Double, ByVal py2 As Double, ByVal a1 As Single, ByVal a2 As Single, ByVal f As Boolean, ByVal p As System.Drawing.Pen, ByVal d As Boolean)
				Me.ID = i : Me.x1 = px1 : Me.y1 = py1 : Me.x2 = px2 : Me.y2 = py2 : Me.t1 = a1 : Me.t2 = a2 : Me.fill = f : Me.Pen = p : Me.Del = d
				Me.ItemType = DBDisplay.DispType.DispArc
			End Sub
			''' <summary>
			''' Two arcs match only when all four coordinates and both angles are exactly equal;
			''' pen, fill and Del are not compared, so the same arc drawn with a different pen
			''' counts as the same item.
			''' </summary>
			Overrides Function EqualItem(ByVal item As DBDisplay.DispItem) As Boolean
				If ItemType <> item.ItemType Then
					Return False
				End If
				' The ItemType test above is what guards this implicit narrowing to DispArc; the
				' assignment compiles without CType only because Option Strict is Off.
				Dim itm As DBDisplay.DispCollection.DispArc = item
				If itm.x1 <> Me.x1 Then
					Return False
				End If
				If itm.y1 <> Me.y1 Then
					Return False
				End If
				If itm.x2 <> Me.x2 Then
					Return False
				End If
				If itm.y2 <> Me.y2 Then
					Return False
				End If
				If itm.t1 <> Me.t1 Then
					Return False
				End If
				If itm.t2 <> Me.t2 Then
					Return False
				End If
				Return True
			End Function
			Overrides Sub DisplayVB()
				' The stored Doubles are narrowed to Single for the drawing call, so very large or
				' very precise coordinates lose precision here; the angles pass through unchanged.
				work_dw.Disp.DispArc(CSng(x1), CSng(y1), CSng(x2), CSng(y2), Pen, t1, t2, fill)
			End Sub
			Overrides Sub DisplayC(mg As System.IntPtr, sg As System.IntPtr, tp As Integer)
			End Sub
		End Class
	 '
	 '    画面オブジェクトクラス:方形
	 '
		Private Class DispRectangle
			Inherits DBDisplay.DispItem
			Private x1 As Double
			Private y1 As Double
			Private x2 As Double
			Private y2 As Double
			Private fill As Boolean
			Private Pen As System.Drawing.Pen
			Public Sub New(ByVal i As String, ByVal px1 As Double, ByVal py1 As Double, ByVal px2 As Double, ByVal py2 As Double, ByVal f As Boolean, ByVal p As System.Drawing.Pen)
				Me.ID = i : Me.x1 = px1 : Me.y1 = py1 : Me.x2 = px2 : Me.y2 = py2 : Me.fill = f : Me.Pen = p
				Me.ItemType = DBDisplay.DispType.DispRectangle
			End Sub
			''' <summary>
			''' Only ItemType is compared, so any two rectangles compare equal whatever their
			''' corners, fill or pen.
			''' </summary>
			Overrides Function EqualItem(ByVal item As DBDisplay.DispItem) As Boolean
				If ItemType <> item.ItemType Then
					Return False
				End If
				Return True
			End Function
			Overrides Sub DisplayVB()
				work_dw.Disp.DispRectangle(CSng(x1), CSng(y1), CSng(x2), CSng(y2), Pen)
			End Sub
			Overrides Sub DisplayC(mg As System.IntPtr, sg As System.IntPtr, tp As Integer)
			End Sub
		End Class
	 '
	 '    画面オブジェクトクラス:エラー
	 '
		Private Class DispErr
			Inherits DBDisplay.DispItem
			''' <summary>
			''' Points of the error mark; ct is the caller's count when the full constructor is used
			''' and the list size once AddPoint has run.
			''' </summary>
			Dim pt As New System.Collections.Generic.List(Of System.Drawing.PointF)
			Dim ct As Integer
			Dim wd As Double
			Dim tp As Integer
			Dim pen As System.Drawing.Pen
			''' <summary>
			''' Empty error item meant to be filled by AddPoint and SetParam; until SetParam runs,
			''' pen is Nothing and tp and wd are 0.
			''' </summary>
			Public Sub New()
				Me.ItemType = DBDisplay.DispType.DispErr
			End Sub
			Public Sub New(ByVal pn() As System.Drawing.PointF, ByVal c As Integer, ByVal w As Double, ByVal t As Integer, ByVal p As System.Drawing.Pen)
				pt.AddRange(pn) : ct = c : wd = w : tp = t : pen = p : Me.ItemType = DBDisplay.DispType.DispErr
			End Sub
			''' <summary>
			''' Appends the point and resets ct to the list size, so ct stays in step with pt after
			''' every call.
			''' </summary>
			Public Sub AddPoint(ByVal p As System.Drawing.PointF)
				pt.Add(p) : ct = pt.Count
			End Sub
			Public Sub SetParam(ByVal w As Double, ByVal t As Integer, ByVal p As System.Drawing.Pen)
				wd = w : tp = t : pen = p
			End Sub
			''' <summary>
			''' Only ItemType is compared, so every error item matches every other one.
			''' </summary>
			Overrides Function EqualItem(ByVal item As DBDisplay.DispItem) As Boolean
				If ItemType <> item.ItemType Then
					Return False
				End If
				Return True
			End Function
			''' <summary>
			''' tp 0 draws all points as a path of width wd; any other tp draws a circle of size wd
			''' at the first point only, which needs at least one point or pt(0) throws.
			''' </summary>
			Overrides Sub DisplayVB()
				If tp = 0 Then
					work_dw.Disp.DispPath(pt.ToArray, pen, wd)
				Else
					work_dw.Disp.DispCircle(pt(0).X, pt(0).Y, CSng(wd), pen)
				End If
			End Sub
			Overrides Sub DisplayC(mg As System.IntPtr, sg As System.IntPtr, tp As Integer)
			End Sub
		End Class
	 '
	 '    画面オブジェクトクラス:点表示
	 '
		Private Class DispPoint
			Inherits DBDisplay.DispItem
			Dim x As Double
			Dim y As Double
			Public col As Integer
			Public Sub New(ByVal cx As Double, ByVal cy As Double, ByVal c As Integer)
				x = cx : y = cy : col = c : Me.ItemType = DBDisplay.DispType.DispPoint
			End Sub
			''' <summary>
			''' Points match on x and y alone; col is not compared, so a point recoloured through
			''' the public col field still matches its old self.
			''' </summary>
			Overrides Function EqualItem(ByVal item As DBDisplay.DispItem) As Boolean
				If ItemType <> item.ItemType Then
					Return False
				End If
				Dim itm As DBDisplay.DispCollection.DispPoint = item
				If itm.x <> Me.x Then
					Return False
				End If
				If itm.y <> Me.y Then
					Return False
				End If
				Return True
			End Function
			Overrides Sub DisplayVB()
				' Draws the point marker at the stored position with the stored colour code and a
				' fixed last argument of 0.
				work_dw.Disp.DISP_KIZYUN(x, y, col, 0)
			End Sub
			Overrides Sub DisplayC(mg As System.IntPtr, sg As System.IntPtr, tp As Integer)
			End Sub
		End Class
	 '
	 '    画面オブジェクトクラス:ラバー
	 '
		Private Class DispRubber
			Inherits DBDisplay.DispItem
			Private x1 As Double
			Private y1 As Double
			Private x2 As Double
			Private y2 As Double
			Private pen As System.Drawing.Pen
			Public Sub New(ByVal i As String, ByVal px1 As Double, ByVal py1 As Double, ByVal px2 As Double, ByVal py2 As Double, ByVal p As System.Drawing.Pen)
				Me.ID = i : Me.x1 = px1 : Me.y1 = py1 : Me.x2 = px2 : Me.y2 = py2 : Me.pen = p
				Me.ItemType = DBDisplay.DispType.DispRubber
			End Sub
			''' <summary>
			''' Only ItemType is compared, so every rubber line matches every other one regardless
			''' of endpoints.
			''' </summary>
			Overrides Function EqualItem(ByVal item As DBDisplay.DispItem) As Boolean
				If ItemType <> item.ItemType Then
					Return False
				End If
				Return True
			End Function
			Overrides Sub DisplayVB()
				work_dw.Disp.DispLine(CSng(x1), CSng(y1), CSng(x2), CSng(y2), pen)
			End Sub
			Overrides Sub DisplayC(mg As System.IntPtr, sg As System.IntPtr, tp As Integer)
			End Sub
		End Class
	 '
	 '    画面オブジェクトクラス:円弧ラバー
	 '
		Private Class DispRubberC
			Inherits DBDisplay.DispItem
			Private x1 As Double
			Private y1 As Double
			Private x2 As Double
			Private y2 As Double
			Private t1 As Single
			Private t2 As Single
			Private Pen As System.Drawing.Pen
			Public Sub New(ByVal i As String, ByVal px1 As Double, ByVal py1 As Double, ByVal px2 As Double, ByVal py2 As Double, ByVal a1 As Single, ByVal a2 As Single, ByVal p As System.Drawing.Pen, ByVal d As Boolean)
				Me.ID = i : Me.x1 = px1 : Me.y1 = py1 : Me.x2 = px2 : Me.y2 = py2 : Me.t1 = a1 : Me.t2 = a2 : Me.Pen = p
				' The kind recorded here is DispCRubber, and EqualItem below tests against that
				' value.
				Me.ItemType = DBDisplay.DispType.DispCRubber
			End Sub
			Overrides Sub DisplayC(mg As System.IntPtr, sg As System.IntPtr, tp As Integer)
			End Sub
			Overrides Sub DisplayVB()
				' Same arc drawing call as DispArc but with fill fixed to False.
				work_dw.Disp.DispArc(CSng(x1), CSng(y1), CSng(x2), CSng(y2), Pen, t1, t2, False)
			End Sub
			''' <summary>
			''' Matches on ItemType and ID only, so a rubber arc with the same ID but new endpoints
			''' or angles counts as the same item.
			''' </summary>
			Overrides Function EqualItem(ByVal item As DBDisplay.DispItem) As Boolean
				If ItemType <> item.ItemType Then
					Return False
				End If
				If ID <> item.ID Then
					Return False
				End If
				Return True
			End Function
		End Class
	 '
	 '    画面オブジェクトクラス:文字列
	 '
		Private Class DispString
			Inherits DBDisplay.DispItem
			Private X As Double
			Private Y As Double
			Private S As String
			Private C As System.Drawing.Color
			Private F As System.Drawing.Font

			Public Sub New(ByVal i As String, ByVal cx As Double, ByVal cy As Double, ByVal txt As String, ByVal col As System.Drawing.Color, ByVal fon As System.Drawing.Font)
				Me.ID = i : X = cx : Y = cy : S = txt : C = col : F = fon
				Me.ItemType = DBDisplay.DispType.DispString
			End Sub
			Overrides Sub DisplayC(mg As System.IntPtr, sg As System.IntPtr, tp As Integer)
			End Sub
			Overrides Sub DisplayVB()
				work_dw.Disp.DispString(CSng(X), CSng(Y), S, C, F)
			End Sub
			''' <summary>
			''' Only ItemType is compared, so text content, position, colour and font play no part
			''' in matching.
			''' </summary>
			Overrides Function EqualItem(ByVal item As DBDisplay.DispItem) As Boolean
				If ItemType <> item.ItemType Then
					Return False
				End If
				Return True
			End Function
		End Class
	 '
	 '    画面オブジェクトクラス:印刷物
	 '
		Private Class DispApt
			Inherits DBDisplay.DispItem
			Private X As Double
			Private Y As Double
			Private A As Double
			Private C As System.Drawing.Color
			Private D As Int16
			Public Sub New(ByVal i As String, ByVal _X As Double, ByVal _Y As Double, ByVal _A As Double, ByVal _C As System.Drawing.Color, ByVal _D As Int16)
				Me.ID = i : Me.X = _X : Me.Y = _Y : Me.A = _A : Me.C = _C : Me.D = _D
				Me.ItemType = DBDisplay.DispType.DispApt
			End Sub
			Overrides Sub DisplayC(mg As System.IntPtr, sg As System.IntPtr, tp As Integer)
			End Sub
			Overrides Sub DisplayVB()
				' Position and A are narrowed to Single; colour and the Int16 D are passed as
				' stored.
				work_dw.Disp.DispApt(CSng(X), CSng(Y), CSng(A), C, D)
			End Sub
			Overrides Function EqualItem(ByVal item As DBDisplay.DispItem) As Boolean
				If ItemType <> item.ItemType Then
					Return False
				End If
				Return True
			End Function
		End Class
	 '
	 '    画面オブジェクトクラス:穴
	 '
		Private Class DispHole
			Inherits DBDisplay.DispItem
			Private X As Double
			Private Y As Double
			Private A As Double
			Private C As System.Drawing.Color
			Private D As Int16
			Public Sub New(ByVal i As String, ByVal _X As Double, ByVal _Y As Double, ByVal _A As Double, ByVal _C As System.Drawing.Color, ByVal _D As Int16)
				Me.ID = i : Me.X = _X : Me.Y = _Y : Me.A = _A : Me.C = _C : Me.D = _D
				Me.ItemType = DBDisplay.DispType.DispHole
			End Sub
			Overrides Sub DisplayC(mg As System.IntPtr, sg As System.IntPtr, tp As Integer)
			End Sub
			Overrides Sub DisplayVB()
				' Same argument layout as DispApt, sent to DispHole instead.
				work_dw.Disp.DispHole(CSng(X), CSng(Y), CSng(A), C, D)
			End Sub
			Overrides Function EqualItem(ByVal item As DBDisplay.DispItem) As Boolean
				If ItemType <> item.ItemType Then
					Return False
				End If
				Return True
			End Function
		End Class
	 '
	 '    画面オブジェクトクラス:ブロック要素
	 '
		Private Class DispBlock
			Inherits DBDisplay.DispItem
			''' <summary>
			''' Number of leading entries of rec that equality looks at.
			''' </summary>
			Public ct As Integer
			Dim md, PS, dw As Short
			Public rec() As RecTbl
			Public x, y As Double
			Public Del As Short
			Public Sub New(ByVal i As String, ByVal c As Integer, ByVal m As Short, ByVal s As Short, ByVal d As Short, ByVal r() As RecTbl, ByVal cx As Double, ByVal cy As Double, ByVal de As Short)
				' Clone gives the item its own array, so reassigning elements of the caller's
				' array later does not change this item; r must not be Nothing.
				Me.ID = i : Me.ct = c : Me.md = m : Me.PS = s : Me.dw = d : Me.rec = r.Clone : Me.x = cx : Me.y = cy : Me.Del = de
				Me.ItemType = DBDisplay.DispType.DispBlock
			End Sub
			''' <summary>
			''' Copies only md, PS and dw from another block, leaving this item's ID, records,
			''' position and Del as they were.
			''' </summary>
			Public Sub SetParam(ByVal item As DBDisplay.DispCollection.DispBlock)
				Me.md = item.md : Me.PS = item.PS : Me.dw = item.dw
			End Sub
			''' <summary>
			''' Blocks match when ID matches, at least one record is shared, and x, y, PS and dw are
			''' equal; md and Del are not compared.
			''' </summary>
			Overrides Function EqualItem(ByVal item As DBDisplay.DispItem) As Boolean
				If ItemType <> item.ItemType Then
					Return False
				End If
				If ID <> item.ID Then
					Return False
				End If
				' a becomes 1 as soon as one of this item's first ct records is found among the
				' other item's first ct records; with ct 0 the loop does not run and the result is
				' False.
				Dim a As Integer = 0
				For i As Integer = 0 To ct - 1
					If CType(item, DBDisplay.DispCollection.DispBlock).EqualsRec(rec(i)) Then
						a = 1
						Exit For
					End If
				Next i
				' Example: this block holds records A, B, C with ct 3 and the other holds D, B
				' with ct 2; at i = 1 record B is found, a becomes 1, and the test moves on to
				' position and settings.
				If a = 0 Then
					Return False
				End If
				If CType(item, DBDisplay.DispCollection.DispBlock).x <> x Then
					Return False
				End If
				If CType(item, DBDisplay.DispCollection.DispBlock).y <> y Then
					Return False
				End If
				If CType(item, DBDisplay.DispCollection.DispBlock).PS <> PS Then
					Return False
				End If
				If CType(item, DBDisplay.DispCollection.DispBlock).dw <> dw Then
					Return False
				End If
				Return True
			End Function
			''' <summary>
			''' Linear search of the first ct records for one with the same psr, PER, bsr, ber and
			''' fid; returns 1 or 0 as Integer, which the If in EqualItem treats as True or False.
			''' </summary>
			Function EqualsRec(ByVal rc As RecTbl) As Integer
				For i As Integer = 0 To ct - 1
					If rec(i).psr = rc.psr And _
					   rec(i).PER = rc.PER And _
					   rec(i).bsr = rc.bsr And _
					   rec(i).ber = rc.ber And _
					   rec(i).fid = rc.fid Then
						Return 1
					End If
				Next i
				Return 0
			End Function
			Overrides Sub DisplayVB()
			End Sub
			Overrides Sub DisplayC(mg As System.IntPtr, sg As System.IntPtr, tp As Integer)
				' GetDspData builds the display data from ct, md, PS and dw; the block is drawn at
				' x, y with the Del setting on the native handles.
				work_dw.Disp.DisplayBlock(mg, sg, GetDspData(ct, md, PS, dw), rec, x, y, Del)
			End Sub
		End Class
	 '
	 '    画面オブジェクトクラス:ブロック要素(色指定)
	 '
		Private Class DispBlockOC
			Inherits DBDisplay.DispItem
			Public ct As Integer
			Dim md, PS, dw As Short
			Public rec() As RecTbl
			''' <summary>
			''' Colour applied to the whole block while DisplayC draws it.
			''' </summary>
			Public Color As System.Drawing.Color
			Public Del As Short
			Public Sub New(ByVal i As String, ByVal c As Integer, ByVal m As Short, ByVal s As Short, ByVal d As Short, ByVal r() As RecTbl, ByVal col As System.Drawing.Color, ByVal de As Short)
				Me.ID = i : Me.ct = c : Me.md = m : Me.PS = s : Me.dw = d : Me.rec = r.Clone : Me.Color = col : Me.Del = de
				Me.ItemType = DBDisplay.DispType.DispBlockOC
			End Sub
			Public Sub SetParam(ByVal item As DBDisplay.DispCollection.DispBlockOC)
				Me.md = item.md : Me.PS = item.PS : Me.dw = item.dw
			End Sub
			Function EqualsRec(ByVal rc As RecTbl) As Integer
				For i As Integer = 0 To ct - 1
					If rec(i).psr = rc.psr And _
					   rec(i).PER = rc.PER And _
					   rec(i).bsr = rc.bsr And _
					   rec(i).ber = rc.ber And _
					   rec(i).fid = rc.fid Then
						Return 1
					End If
				Next i
				Return 0
			End Function
			Overrides Sub DisplayVB()
			End Sub
			Overrides Sub DisplayC(mg As System.IntPtr, sg As System.IntPtr, tp As Integer)
				' The colour is set in the native layer (as an OLE colour value) before the draw
				' and reset right after, so it applies only to this block and not to items drawn
				' later.
				DataSetLibrary.DataSet.Instance.CppFacade.CppSetBlockColor(ColorTranslator.ToOle(Color))
				' Unlike DispBlock, this passes 0, 0 as the position.
				work_dw.Disp.DisplayBlock(mg, sg, GetDspData(ct, md, PS, dw), rec, 0, 0, Del)
				DataSetLibrary.DataSet.Instance.CppFacade.CppResetBlockColor()
			End Sub
			''' <summary>
			''' Same matching as DispBlock without the x and y checks, since this class stores no
			''' position; Color is not compared.
			''' </summary>
			Overrides Function EqualItem(ByVal item As DBDisplay.DispItem) As Boolean
				If ItemType <> item.ItemType Then
					Return False
				End If
				If ID <> item.ID Then
					Return False
				End If
				Dim a As Integer = 0
				For i As Integer = 0 To ct - 1
					If CType(item, DBDisplay.DispCollection.DispBlockOC).EqualsRec(rec(i)) Then
						a = 1
						Exit For
					End If
				Next i
				If a = 0 Then
					Return False
				End If
				If CType(item, DBDisplay.DispCollection.DispBlockOC).PS <> PS Then
					Return False
				End If
				If CType(item, DBDisplay.DispCollection.DispBlockOC).dw <> dw Then
					Return False
				End If
				Return True
			End Function
		End Class
	 '
	 '    画面オブジェクトクラス:一時表示
	 '
		Private Class DispTemp
			Inherits DBDisplay.DispItem
			''' <summary>
			''' irec and rec are stored as given, not copied, so this item shares those arrays with
			''' its caller.
			''' </summary>
			Private irec() As TFDATA
			Private ct As Integer
			Private md, PS, dw As Short
			Private rec() As TRecTbl
			Public Sub New(ByVal i As String, ByVal ire() As TFDATA, ByVal c As Integer, ByVal m As Short, ByVal p As Short, ByVal d As Short, ByVal re() As TRecTbl)
				Me.ID = i : Me.irec = ire : Me.ct = c : Me.md = m : Me.PS = p : Me.dw = d : Me.rec = re : Me.ItemType = DBDisplay.DispType.DispTemp
			End Sub
			''' <summary>
			''' Returns 1 at the first index where SP or EP differs and 0 when every pair matches;
			''' it indexes rc by rec's length, so rc must be at least as long as rec.
			''' </summary>
			Function EqualsRec(ByVal rc() As TRecTbl) As Integer
				For i As Integer = 0 To rec.Length - 1
					If rec(i).SP <> rc(i).SP _
					OrElse rec(i).EP <> rc(i).EP Then
						Return 1
					End If
				Next i
				Return 0
			End Function
			Overrides Sub DisplayVB()
			End Sub
			Overrides Function EqualItem(ByVal item As DBDisplay.DispItem) As Boolean
				If ItemType <> item.ItemType Then
					Return False
				End If
			End Function
			Overrides Sub DisplayC(mg As System.IntPtr, sg As System.IntPtr, tp As Integer)
				' DisplayTemp receives both handles, the stored data array, the display data from
				' GetDspData, and the record table.
				work_dw.Disp.DisplayTemp(mg, sg, irec, GetDspData(ct, md, PS, dw), rec)
			End Sub
		End Class
	 '
	 '    画面オブジェクトクラス:文字表示
	 '
		Private Class DispChars
			Inherits DBDisplay.DispItem
			Private SW As Short
			''' <summary>
			''' The two-element initial array is replaced by the caller's array in the constructor.
			''' </summary>
			Private Chrs(1) As CHRD
			Private Info As Common.PUB2
			Private XY As Common.XY00
			Public Sub New(ByVal i As String, ByVal s As Short, ByVal c() As CHRD, ByVal n As Common.PUB2, ByVal x As Common.XY00)
				Me.ID = i : Me.SW = s : Me.Chrs = c : Me.Info = n : Me.XY = x
				Me.ItemType = DBDisplay.DispType.DispChars
			End Sub
			Overrides Sub DisplayC(mg As System.IntPtr, sg As System.IntPtr, tp As Integer)
				' Draws to the main handle mg only; SW is widened to Single for the call.
				Common.Declare_Nclstd.DISP_CHR(mg, CSng(SW), Chrs, Info, XY)
			End Sub
			Overrides Sub DisplayVB()
			End Sub
			Overrides Function EqualItem(ByVal item As DBDisplay.DispItem) As Boolean
				If ItemType <> item.ItemType Then
					Return False
				End If
			End Function
		End Class
	 '
	 '    画面オブジェクトクラス:２点間描画
	 '
		Private Class DispDLine
			Inherits DBDisplay.DispItem
			Private M_prm As Common.DspDrc
			Private S_prm As Common.DspDrc
			Private ly As Short
			Private X1, Y1, X2, Y2 As Double
			Private Dcd As Short
			Public Sub New(ByVal i As String, ByVal mp As Common.DspDrc, ByVal sp As Common.DspDrc, ByVal l As Short, ByVal S As Common.Pnt, ByVal E As Common.Pnt, ByVal d As Short)
				' The endpoints are copied out of the two Pnt values into four Doubles at
				' construction.
				Me.ID = i : M_prm = mp : S_prm = sp : ly = l : X1 = S.X : Y1 = S.Y : X2 = E.X : Y2 = E.Y : Dcd = d
				Me.ItemType = DBDisplay.DispType.DispDLine
			End Sub
			Overrides Sub DisplayC(mg As System.IntPtr, sg As System.IntPtr, tp As Integer)
				' Each handle is drawn only when non-zero, with its own parameter set (M_prm for
				' mg, S_prm for sg), so one item can draw to the main view, the sub view, both or
				' neither.
				If mg <> 0 Then
					Declare_Nclstd.DRCDSP_LINE(mg, M_prm, ly, X1, Y1, X2, Y2, Dcd)
				End If
				If sg <> 0 Then
					Declare_Nclstd.DRCDSP_LINE(sg, S_prm, ly, X1, Y1, X2, Y2, Dcd)
				End If
			End Sub
			Overrides Sub DisplayVB()
			End Sub
			Overrides Function EqualItem(ByVal item As DBDisplay.DispItem) As Boolean
				If ItemType <> item.ItemType Then
					Return False
				End If
			End Function
		End Class
	 '
	 '    画面オブジェクトクラス:連続２点間描画
	 '
		Private Class DispDLines
			Inherits DBDisplay.DispItem
			Dim Mprm As DspDrc
			Dim Sprm As DspDrc
			Dim ly As Short
			Dim vec() As VecTblN
			Dim Dcd As Short
			Public Sub New(ByVal i As String, ByVal mp As DspDrc, ByVal sp As DspDrc, ByVal l As Short, ByVal v() As VecTblN, ByVal d As Short)
				Me.ID = i : Mprm = mp : Sprm = sp : ly = l : vec = v : Dcd = d
				Me.ItemType = DBDisplay.DispType.DispDLines
			End Sub
			Overrides Sub DisplayC(mg As System.IntPtr, sg As System.IntPtr, tp As Integer)
				If mg <> 0 Then
					' The first element and the element count are passed together; vec must hold
					' at least one element or vec(0) throws.
					Declare_Nclstd.DRCDSP_LINES(mg, Mprm, ly, vec(0), vec.Count, Dcd)
				End If
				If sg <> 0 Then
					Declare_Nclstd.DRCDSP_LINES(sg, Sprm, ly, vec(0), vec.Count, Dcd)
				End If
			End Sub
			Overrides Sub DisplayVB()
			End Sub
			Overrides Function EqualItem(ByVal item As DBDisplay.DispItem) As Boolean
				If ItemType <> item.ItemType Then
					Return False
				End If
			End Function
		End Class
	 '
	 '    画面オブジェクトクラス:一時表示
	 '
		Private Class DispDTemp
			Inherits DBDisplay.DispItem
			Dim Mprm As DspDrc
			Dim Sprm As DspDrc
			Dim dt() As TFDATA
			Dim rec() As TRecTbl
			Dim t As Integer
			Public Sub New(ByVal i As String, ByVal mp As DspDrc, ByVal sp As DspDrc, ByVal d() As TFDATA, ByVal r() As TRecTbl, ByVal _t As Integer)
				Me.ID = i : Mprm = mp : Sprm = sp : dt = d : rec = r : t = _t
				Me.ItemType = DBDisplay.DispType.DispDTemp
			End Sub
			Overrides Sub DisplayC(mg As System.IntPtr, sg As System.IntPtr, tp As Integer)
				If mg <> 0 Then
					' Same two-handle pattern as DispDLine, passing rec.Count alongside the record
					' table and the t value.
					DataSetLibrary.DataSet.Instance.CppFacade.CppDrcDspTemp(mg, Mprm, dt, rec.Count, rec, t)
				End If
				If sg <> 0 Then
					DataSetLibrary.DataSet.Instance.CppFacade.CppDrcDspTemp(sg, Sprm, dt, rec.Count, rec, t)
				End If
			End Sub
			Overrides Sub DisplayVB()
			End Sub
			Overrides Function EqualItem(ByVal item As DBDisplay.DispItem) As Boolean
				If ItemType <> item.ItemType Then
					Return False
				End If
			End Function
		End Class
	 '
	 '    画面オブジェクトクラス:ＶＣＣ
	 '
		Private Class DispVCC
			''' <summary>
			''' Circles collected by Add and drawn together by Display.
			''' </summary>
			Private Items As New System.Collections.Generic.List(Of CirclesData)
			Public Sub New()
			End Sub
			Public Sub Add(ByVal x As Double, ByVal y As Double, ByVal cr As Double, ByVal col As Integer, ByVal N As Integer)
				Dim r As Single, ret As Integer, wdc As String = ""
				Dim Net As String, Itan As String
				' Sets up the pick request: fixed s values, both XY corners at the position of
				' NETS(N), and type "D".
				PIC_P.s(0) = 1 : PIC_P.s(1) = 0 : PIC_P.s(2) = 1 : PIC_P.s(3) = -1 : PIC_P.s(4) = -1 : PIC_P.s(5) = 1
				PIC_P.XY(0) = NETS(N).X : PIC_P.XY(1) = NETS(N).Y : PIC_P.XY(2) = NETS(N).X : PIC_P.XY(3) = NETS(N).Y
				PutStr("D", PIC_P.TYP)
				Dim TyNo As Int16 = -1, di As Short
				Dim i As Integer
				' CppPickPck returns the number of picked entries; when it is zero or less the
				' lookup is skipped, wdc stays empty, and the circle is still added below.
				Dim PCT As Integer = DataSetLibrary.DataSet.Instance.CppFacade.CppPickPck(PIC_P)	'PACKETを対象のエンドコマンドをセット
				If 0 < PCT Then
					Dim pk(-1) As Common.RP0_TBL
					ReDim_UTILITY.DoReDim(pk, PCT, False) 'デジタイズデータがPCT個の時
					Common.Declare_Nclstd.PICK_GET(pk, r, ret)
					Net = NETS(N).ref_String : Itan = NETS(N).TAN_String
					TyNo = -1
					' The loop runs 0 To PCT inclusive and skips entries whose p(0) is 0; only
					' entries whose BTF_DT record at p(3) has typ 13 are examined, and the first
					' one matching both names gives TyNo.
					For i = 0 To PCT
						If pk(i).p(0) = 0.0 Then Continue For
						If BTF_DT(pk(i).p(3)).typ = 13 Then
							' TFDT and WW1(0) are not declared here and are reused for both field
							' reads, so sn must be captured before the second GETFIELD_TFDT
							' overwrites WW1(0).
							TFDT = TF_DT(pk(i).p(1)) : Common.Declare_Nclstd.GETFIELD_TFDT(TFDT, WW1(0))
							Dim sn As String = WW1(0).c_String
							TFDT = BTF_DT(pk(i).p(3)) : Common.Declare_Nclstd.GETFIELD_TFDT(TFDT, WW1(0))
							Dim si As String = WW1(0).c_String
							' The BTF_DT name may match the TAN string either as its text field or
							' as R7 converted to text.
							If (sn = Net And (si = Itan Or TFDT.R7.ToString = Itan)) Then
								TyNo = TFDT.DCD : Exit For
							End If
						End If
					Next i
					If (0 <= TyNo) Then
						Dim LType As Int16 = -1
						' ST_TABL(0).SCD serves as the last row index, with rows starting at 1; if
						' no row has SCD equal to TyNo, LType stays -1.
						For i = 1 To ST_TABL(0).SCD
							If TyNo = ST_TABL(i).SCD Then
								LType = ST_TABL(i).DC(7)	'SCD->DC_TBL
								Exit For
							End If
						Next i
						' When no DC_TBL row matches, the For loop leaves i at DC_TBL_MAX() + 1,
						' which the test below treats as not found.
						For i = 1 To DC_TBL_MAX()
							If DC_TBL(i).cd = LType Then Exit For
						Next i
						If i <= DC_TBL_MAX() Then
							' Example: typ 17 gives di 1, and with R(0) = 0.5 and R(1) = 1.2 the
							' text becomes "0.50x1.20"; any di other than 1 or 3 keeps only
							' "0.50".
							di = CType(DC_TBL(i).typ Mod 16, Short)
							wdc = VB6.Format(DC_TBL(i).R(0), "####0.00")
							Select Case di
								Case 1, 3
									wdc += "x" + VB6.Format(DC_TBL(i).R(1), "####0.00")
								Case Else
							End Select
						End If
					End If
				End If
				With Items
					' A circle entry is added in every case, with wdc empty whenever no picked
					' entry or table row matched.
					.Add(New CirclesData(x, y, CSng(cr), N, col, NETS(N).TAN_String, wdc))
				End With
			End Sub
			''' <summary>
			''' Shared by all DispVCC instances, so its contents are overwritten by whichever call
			''' uses it last.
			''' </summary>
			Private Shared wx(23) As Double
			''' <summary>
			''' Draws only when tp is 0, passing the whole list as an array together with its count.
			''' </summary>
			Public Sub Display(ByVal g As System.IntPtr, ByVal prm As Common.DspArc, ByVal tp As Integer)
				If tp = 0 Then
					Declare_Nclstd.DISP_VCC(g, prm, Items.ToArray, Items.Count)
				End If
			End Sub
			Private Sub DISP_CIRCLES(ByVal g As System.IntPtr, ByVal prm As Common.DspArc, ByVal dt() As CirclesData)
				For Each itm As CirclesData In dt
					' wx(1) and wx(2) take the circle centre, wx(8) the label length and wx(9) the
					' value 10 before the label call.
					wx(1) = itm.x : wx(2) = itm.y : wx(8) = NETS(itm.N).TAN_String.Length : wx(9) = 10
					prm.col = itm.col : prm.wdt = -1 : prm.act_layer = 0
					' The label is drawn only when DISP_CIRCLE returns True; col, wdt and
					' act_layer on prm are set for each circle before that call.
					If Declare_Nclstd.DISP_CIRCLE(g, prm, itm.x, itm.y, itm.cr) Then
						DISP_CHAR(g, 2, wx, NETS(itm.N).TAN_String, 13, 0, 0, 1)
					End If
				Next
			End Sub
		End Class
	 '
	 '＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊
	 '＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊
	 '＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊
	 '＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊
	 '＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊
		Partial Private Class DispGnd
			''' <summary>
			''' Rectangle data held by this class, with its own shared wx buffer kept apart from
			''' DispVCC's.
			''' </summary>
			Dim Items As New System.Collections.Generic.List(Of RectsData)
			Private Shared wx(23) As Double
			Public Sub New()
			End Sub
		End Class
#End Region
	End Class

End Class
