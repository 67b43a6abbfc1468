' Defines the debug-mode and display-type codes, and the item classes inside DispCollection that
' hold and draw surfaces, ground, NC and PS items. Each item class stores entries through Add in
' its own Items list and draws them later through Display, which passes the list as an array to a
' drawing routine. Drawing routines put coordinates into a shared wx buffer. They draw a label
' only when the shape routine returns True. Ground entries do a pick lookup when they are added,
' so the pad size label is worked out once.
Option Strict Off
Option Explicit On


Imports System.Collections.Generic
Imports Common
Imports Common.Constants
Imports Common.Math
Imports Common.CmnText
Imports DataSetLibrary.FilePackage
Imports Microsoft.VisualBasic.Compatibility

Partial Public Class DBDisplay

    ''' <summary>
    ''' Only DispBach and DispViaDbl have explicit values, and these match the implicit numbering
    ''' (DispPick=1 through DispPrtBdr=6), so inserting a member earlier would make them collide.
    ''' </summary>
    Public Enum DebugMode
        None = 0
        DispPick '=1
        DispMap
        DispNoPrt
        DispNoPtn
        DispNoVia
        DispPrtBdr
        DispBach = 7
        DispViaDbl = 8
    End Enum

    ''' <summary>
    ''' Implicit members count up from the last explicit value: DispLine=2 through DispApt=12, and
    ''' DispTemp=51 through DispDTemp=55. Reordering members changes these codes.
    ''' </summary>
    Public Enum DispType As Integer
        DispTrk = 0  ' DispErr: a track drawn as a path (any other type draws a circle)
        DispBox = 1
        DispLine
        DispLines
        DispNet
        DispArc
        DispRectangle
        DispErr
        DispPoint
        DispRubber
        DispCRubber '加筆　21/06/03
        DispString
        DispApt
        DispBlock = 50
        DispTemp  '  仮線
        DispChars  '  文字列
        DispDLine  '  DashDot仮線
        DispDLines  '  DashDot線
        DispDTemp  '  DashDot仮線
        DispBlockOC = 56
        DispVCC = 100
        DispGnd = 101
        DispNC = 102
        DispPS = 103
        DispSurface = 200
        DispHole = 999
    End Enum

    Partial Class DispCollection
        ''' <summary>
        ''' A filled outline drawn with a given pen, keeping its own copy of the points.
        ''' </summary>
        Private Class WDispSurface
            Inherits DispItem
            Public Sub New(ByVal i As String, _pts() As System.Drawing.PointF, ByVal p As Pen)
                Me.ID = i
                ' PointF is a value type, so the clone copies the coordinates, and later edits to
                ' the caller's array do not change this outline.
                Me.pts = _pts.Clone
                Me.Pen = p
                Me.ItemType = DispType.DispSurface
            End Sub
            Public pts() As System.Drawing.PointF
            Public Pen As System.Drawing.Pen
            Public Overrides Sub DisplayC(ByVal mg As IntPtr, ByVal sg As IntPtr, ByVal tp As Integer)

            End Sub
            Public Overrides Sub DisplayVB()
                ' Drawing is handed to work_dw.Disp.DispSurface with the stored points and pen.
                work_dw.Disp.DispSurface(pts, Pen)
            End Sub
            Public Overrides Function EqualItem(item As DispItem) As Boolean

            End Function
        End Class

        Partial Private Class DispGnd

            ''' <summary>
            ''' Adds a rectangle labelled with the net's TAN text and, when found, a pad size
            ''' string. The size comes from the first picked arc that belongs to the net: its DCD is
            ''' mapped through ST_TABL to a DC(7) code, and then to a DC_TBL entry. Any failed step
            ''' leaves the size label empty.
            ''' </summary>
            Public Sub Add(ByVal x1 As Double, ByVal y1 As Double, ByVal x2 As Double, ByVal y2 As Double, ByVal col As Integer, ByVal N As Integer)
                Dim retc As Integer
                Dim repp As Single, ptnn As Integer
                Dim refs, tans As String
                Dim rc1 As Short
                Dim mode As Short
                Dim i1 As Integer
                Dim st As String = ""

                ' Both window corners are the net's X,Y, so the pick is a query at a single point.
                PIC_P.s(0) = 1
                PIC_P.s(1) = 0
                PIC_P.s(2) = 1
                PIC_P.s(3) = -1
                PIC_P.s(4) = -1
                PIC_P.s(5) = 1
                PIC_P.XY(0) = BoadFileModule.NETS(N).X
                PIC_P.XY(1) = BoadFileModule.NETS(N).Y
                PIC_P.XY(2) = BoadFileModule.NETS(N).X
                PIC_P.XY(3) = BoadFileModule.NETS(N).Y
                StringUtility.PutStr("D", PIC_P.TYP)
                ' retc is the hit count; zero or less skips the whole lookup.
                retc = DataSetLibrary.DataSet.Instance().CppFacade.CppPickPck(PIC_P)
                If retc > 0 Then
                    Dim rptbl(-1) As RP0_TBL
                    ReDim_UTILITY.DoReDim(rptbl, retc, False)
                    PICK_GET(rptbl, repp, ptnn)
                    refs = BoadFileModule.NETS(N).ref_String
                    tans = BoadFileModule.NETS(N).TAN_String
                    rc1 = -1
                    ' The loop runs to retc inclusive, but it stops at the first entry whose p(0)
                    ' is 0.
                    For i1 = 0 To retc
                        If rptbl(i1).p(0) = 0 Then Exit For
                        If BoadFileModule.BTF_DT(rptbl(i1).p(3)).typ = &HD Then
                            ' 図形データ（円弧）
                            BoadFileModule.TFDT = BoadFileModule.TF_DT(rptbl(i1).p(1))
                            GETFIELD_TFDT(TFDT, WW1(0))
                            ' 円弧属性の確認.
                            refs = WW1(0).c_String
                            BoadFileModule.TFDT = BoadFileModule.BTF_DT(rptbl(i1).p(3))
                            GETFIELD_TFDT(TFDT, WW1(0))
                            tans = WW1(0).c_String
                            'ネットに関係有り
                            If refs = BoadFileModule.NETS(N).ref_String And
                                    (tans = BoadFileModule.NETS(N).TAN_String Or TFDT.R7.ToString = BoadFileModule.NETS(N).TAN_String) Then
                                rc1 = TFDT.DCD
                                Exit For
                            End If
                        End If
                    Next
                    If rc1 > -1 Then
                        Dim dbc As Short = -1
                        ' ST_TABL(0).SCD holds the entry count, and entries start at 1. With no
                        ' match, dbc stays -1.
                        For i1 = 1 To ST_TABL(0).SCD
                            If rc1 = ST_TABL(i1).SCD Then
                                dbc = ST_TABL(i1).DC(7)
                                Exit For
                            End If
                        Next
                        ' If no code matches, i1 ends at DC_TBL_MAX()+1 and the test below skips
                        ' the label.
                        For i1 = 1 To DC_TBL_MAX()
                            If DC_TBL(i1).cd = dbc Then Exit For
                        Next
                        If i1 <= DC_TBL_MAX() Then
                            ' Only modes 1 and 3 add a second dimension. For example, R(0)=1.5 and
                            ' R(1)=0.8 give "1.50x0.80"; any other mode gives just "1.50".
                            mode = DC_TBL(i1).typ Mod 16
                            st = VB6.Format(DC_TBL(i1).R(0), "####0.00")
                            Select Case mode
                                Case 1, 3
                                    st &= "x" & VB6.Format(DC_TBL(i1).R(1), "####0.00")
                            End Select
                        End If
                    End If
                End If

                ' Appending "" turns a Nothing TAN_String into an empty string.
                Items.Add(New RectsData(x1, y1, x2, y2, N, col, BoadFileModule.NETS(N).TAN_String & "", st))

            End Sub

            ''' <summary>
            ''' act_layer is forced to 0 before the array and its count are passed to DISP_GN.
            ''' </summary>
            Public Sub Display(ByVal g As IntPtr, ByVal prm As DspArc, ByVal tp As Integer)
                prm.act_layer = 0
                DISP_GN(g, prm, Items.ToArray, Items.Count)
            End Sub

            ''' <summary>
            ''' The label is centred in the rectangle: (0,0)-(4,2) puts it at (2,1). wx(8) takes the
            ''' label length, and the text is drawn only when DISP_RECT reports True.
            ''' </summary>
            Private Sub DISP_RECTS(ByVal g As IntPtr, ByVal prm As DspArc, ByVal dt() As RectsData)
                For Each d In dt
                    wx(1) = (d.x1 + d.x2) / 2#
                    wx(2) = (d.y1 + d.y2) / 2#
                    wx(8) = BoadFileModule.NETS(d.N).TAN_String.Length
                    wx(9) = 10.0#

                    prm.col = d.col
                    prm.wdt = -1
                    prm.act_layer = 0
                    If DISP_RECT(g, prm, d.x1, d.y1, d.x2, d.y2) Then
                        DISP_CHAR(g, 2, wx, BoadFileModule.NETS(d.N).TAN_String, 13, 0, 0, 1)
                    End If
                Next
            End Sub

        End Class
        ''' <summary>
        ''' Same rectangle handling as the ground items, but the label is the pin text from
        ''' ncrats(N), with no size lookup.
        ''' </summary>
        Private Class DispNC

            Private Items As New List(Of RectsData)

            Public Sub Add(ByVal x1 As Double, ByVal y1 As Double, ByVal x2 As Double, ByVal y2 As Double, ByVal col As Integer, ByVal N As Integer)
                Items.Add(New RectsData(x1, y1, x2, y2, N, col, StringUtility.GetStr(ncrats(N).PIN), ""))
            End Sub

            Public Sub Display(ByVal g As IntPtr, ByVal prm As DspArc, ByVal tp As Integer)
                ' NC items draw with act_layer 0.25, and it is set back to 0 afterwards.
                prm.act_layer = 0.25F
                DISP_GN(g, prm, Items.ToArray, Items.Count)
                prm.act_layer = 0
            End Sub
            ''' <summary>
            ''' Shared by all DispNC instances as scratch space, and overwritten for each item.
            ''' </summary>
            Private Shared wx(23) As Double

            Private Sub DISP_RECTS(ByVal g As IntPtr, ByVal prm As DspArc, ByVal dt() As RectsData)
                For Each d In dt
                    wx(1) = (d.x1 + d.x2) / 2#
                    wx(2) = (d.y1 + d.y2) / 2#
                    wx(8) = StringUtility.GetStr(ncrats(d.N).PIN).Length
                    wx(9) = 10.0#

                    prm.col = d.col
                    prm.wdt = -1
                    prm.act_layer = 0.25F
                    If DISP_RECT(g, prm, d.x1, d.y1, d.x2, d.y2) Then
                        DISP_CHAR(g, 2, wx, StringUtility.GetStr(ncrats(d.N).PIN), 13, 0, 0, 1)
                    End If
                Next
            End Sub
        End Class
        ''' <summary>
        ''' Line items whose pin label goes at the psrats centre point (CX,CY), not on the line
        ''' itself.
        ''' </summary>
        Private Class DispPS

            Private Items As New List(Of LinesData)

            Public Sub Add(ByVal vec() As VecTbl, ByVal cr As Single, ByVal col As Integer, ByVal N As Integer)
                Items.Add(New LinesData(vec, cr, N, col))
            End Sub

            Public Sub Display(ByVal g As IntPtr, ByVal tp As Integer, ByVal sw As Short)
                DISP_LINES(g, Items.ToArray, sw)
            End Sub
            Private Shared wx(23) As Double
            Private Sub DISP_LINES(ByVal g As IntPtr, ByVal dt() As LinesData, ByVal sw As Short)
                Dim prm As DspLine
                For Each d In dt

                    wx(1) = psrats(d.N).CX
                    wx(2) = psrats(d.N).CY
                    wx(8) = StringUtility.GetStr(psrats(d.N).PIN).Length
                    wx(9) = 10.0#


                    ' sw=0 uses the main view's bounds, centre and dot size; any other value uses
                    ' the zoom view's. sw is also passed on to DISP_CHAR.
                    If sw = 0 Then
                        prm.xmin = MX1
                        prm.ymin = MY1
                        prm.xmax = MX2
                        prm.ymax = MY2

                        prm.XC = POL_XC
                        prm.YC = POL_YC
                        prm.dot1 = DOT1_SIZE
                    Else
                        prm.xmin = zx1
                        prm.ymin = zy1
                        prm.xmax = zx2
                        prm.ymax = zy2

                        prm.XC = POL_ZXC
                        prm.YC = POL_ZYC
                        prm.dot1 = DOT1_SIZE_ZM
                    End If

                    prm.disp_width = 2
                    prm.draw_mode = 13
                    ' The line width is one third of cr, so cr=0.9 draws at 0.3.
                    prm.wdt = d.cr / 3
                    prm.CNT = 2
                    prm.act_layer = 0
                    prm.col = d.col
                    ' The pin label is drawn only when DISP_LINE returns True.
                    If DISP_LINE(g, prm, d.vtbl) Then
                        DISP_CHAR(g, 2, wx, StringUtility.GetStr(psrats(d.N).PIN), 13, 0, sw, 1)
                    End If
                Next
            End Sub
        End Class
    End Class

End Class
