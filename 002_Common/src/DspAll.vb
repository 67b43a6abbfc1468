' Defines value types that carry drawing parameters and shape records for a panel display. DspAll,
' DspData and DspGrid each expose view centre, extents, zoom window, dot size and draw mode
' through IDspParam, so drawing code can read any of them the same way. They differ in which
' fields back the zoom getters. DspArc turns its stored OLE colour, width and extents into GDI+
' pens, brushes and scaled sizes. CirclesData and RectsData have packed layouts with two 64-byte
' text buffers filled by SetString, while LinesData wraps a vector table array.
Imports System.Drawing
Imports System.Runtime.InteropServices

''' <summary>
''' The zoom window is held in xcz/ycz for the centre, zx1/zy1 for the minimum corner and zx2/zy2
''' for the maximum corner, with dot1_zm as the zoomed dot size. Every field is Single, including
''' flag-like ones such as disp_sw and draw_mode.
''' </summary>
Public Structure DspAll
    Implements IDspParam

    Public XC As Single
    Public YC As Single
    Public xcz As Single
    Public ycz As Single
    Public act_layer As Single
    Public disp_width As Single
    Public gerber_in As Single ''GERBER TOROKU--SASHIAKERU MEN DATA GA ARUKA DO1KA''Hand & job
    Public xmin As Single
    Public ymin As Single
    Public xmax As Single
    Public ymax As Single
    Public zx1 As Single
    Public zy1 As Single
    Public zx2 As Single
    Public zy2 As Single
    Public disp_sw As Single
    Public dot1 As Single
    Public dot1_zm As Single
    Public disp_hatch As Single
    Public draw_mode As Single
    Public draw_color As Single
    Public cnt As Single
    Public disp_ref As Single
    Public REF_SW As Single
    Public dev_type As Single
    Public disp_coc As Single
    Public COC_SW As Single
    Public disp_taper As Single
    Public disp_nega As Single
    Public rOffset_type As Single
    Public rOffset_len As Single

    Public Function GetDisp_sw() As Single Implements IDspParam.GetDisp_sw
        Return Me.disp_sw
    End Function

    Public Function GetXc() As Single Implements IDspParam.GetXc
        Return Me.XC
    End Function

    Public Function GetYc() As Single Implements IDspParam.GetYc
        Return Me.YC
    End Function

    Public Function GetXmax() As Single Implements IDspParam.GetXmax
        Return Me.xmax
    End Function

    Public Function GetXmin() As Single Implements IDspParam.GetXmin
        Return Me.xmin
    End Function

    Public Function GetYmax() As Single Implements IDspParam.GetYmax
        Return Me.ymax
    End Function

    Public Function GetYmin() As Single Implements IDspParam.GetYmin
        Return Me.ymin
    End Function

    Public Function GetZoomXc() As Single Implements IDspParam.GetZoomXc
        Return Me.xcz
    End Function

    Public Function GetZoomYc() As Single Implements IDspParam.GetZoomYc
        Return Me.ycz
    End Function

    Public Function GetZoomXmax() As Single Implements IDspParam.GetZoomXmax
        Return Me.zx2
    End Function

    Public Function GetZoomXmin() As Single Implements IDspParam.GetZoomXmin
        Return Me.zx1
    End Function

    Public Function GetZoomYmax() As Single Implements IDspParam.GetZoomYmax
        Return Me.zy2
    End Function

    Public Function GetZoomYmin() As Single Implements IDspParam.GetZoomYmin
        Return Me.zy1
    End Function

    Public Function GetDot() As Single Implements IDspParam.GetDot
        Return Me.dot1
    End Function

    Public Function GetZoomDot() As Single Implements IDspParam.GetZoomDot
        Return Me.dot1_zm
    End Function

    ''' <summary>
    ''' CShort rounds draw_mode to the nearest whole number, with halves going to even so 2.5 gives
    ''' 2, and raises OverflowException outside the Short range. The result is then returned as
    ''' Vb6DrawMode.
    ''' </summary>
    Public Function GetDrawMode() As Vb6DrawMode Implements IDspParam.GetDrawMode
        Return CShort(Me.draw_mode)
    End Function

End Structure

''' <summary>
''' col is an OLE colour, and wdt carries both line width and the fill choice through its sign.
''' xmin..ymax are the world extents used for scaling.
''' </summary>
Public Structure DspArc
    Public XC As Single
    Public YC As Single
    Public act_layer As Single
    Public disp_width As Single
    Public xmin As Single
    Public ymin As Single
    Public xmax As Single
    Public ymax As Single
    Public dot1 As Single
    Public draw_mode As Single
    Public wdt As Single
    Public col As Integer

    Public Function getColor() As Color
        ' OLE colours keep red in the low byte, so col = 255 gives pure red.
        Return ColorTranslator.FromOle(Me.col)

    End Function

    ''' <summary>
    ''' Scales x by panel width over |xmax − xmin| without subtracting xmin, so it converts a
    ''' length, not a position: width 800, extents 0..200 and x = 50 give 200. Equal xmin and xmax
    ''' divide by zero, which in floating point yields infinity or NaN rather than an exception.
    ''' </summary>
    Public Function getX(ByRef pgraphics As PanelGraphics, ByVal x As Single) As Single
        Dim ww As Single = Math.Abs(Me.xmax - Me.xmin)
        Return pgraphics.Width * x / ww

    End Function

    ''' <summary>
    ''' Applies the same scaling vertically, using panel height over |ymax − ymin|.
    ''' </summary>
    Public Function getY(ByRef pgraphics As PanelGraphics, ByVal y As Single) As Single
        Dim hh As Single = Math.Abs(Me.ymax - Me.ymin)
        Return pgraphics.Height * y / hh

    End Function

    ''' <summary>
    ''' A width is applied only when disp_width is 2 and wdt is positive; otherwise the pen has the
    ''' default width of 1. Each call creates a new Pen, which the caller owns and should dispose.
    ''' </summary>
    Public Function getPen() As Pen
        If Me.disp_width = 2 And 0 < Me.wdt Then
            Return New Pen(getColor(), Me.wdt)
        End If

        Return New Pen(getColor())
    End Function

    ''' <summary>
    ''' Also creates a new disposable object on every call, in the same colour as the pen.
    ''' </summary>
    Public Function getBrush() As Brush
        Return New SolidBrush(getColor())

    End Function

    ''' <summary>
    ''' A negative wdt marks a filled arc and zero or positive means outline. So wdt = −1 fills, and
    ''' wdt = 3 draws a 3-wide outline when disp_width is 2.
    ''' </summary>
    Public Function isFill() As Boolean
        If Me.wdt < 0 Then
            Return True

        End If
        Return False

    End Function

End Structure

''' <summary>
''' Packed size: x and y (16) + cr, N, col (12) + ch (64) + ct (4) + siz (64) + sct (4) = 164 bytes.
''' Size must keep matching if a field changes.
''' </summary>
<StructLayout(LayoutKind.Sequential, Pack:=1, Size:=164)> _
Public Structure CirclesData
    Public x As Double
    Public y As Double
    Public cr As Single
    Public N As Integer
    Public col As Integer
    <MarshalAs(UnmanagedType.ByValArray, SizeConst:=64)> <VBFixedArray(63)> Public ch() As Byte
    Public ct As Integer 'C-MOJI SUU
    <MarshalAs(UnmanagedType.ByValArray, SizeConst:=64)> <VBFixedArray(63)> Public siz() As Byte
    Public sct As Integer 'C-MOJI SUU

    ''' <summary>
    ''' Replaces both buffers with fresh 64-byte arrays before filling them, and stores each
    ''' string's character count in ct and sct. str and _siz must not be Nothing, because their
    ''' Length is read.
    ''' </summary>
    Public Sub SetString(ByVal str As String, ByVal _siz As String)
        Me.ch = New Byte(63) {}
        StringUtility.PutStr(str, Me.ch)
        Me.ct = str.Length

        Me.siz = New Byte(63) {}
        StringUtility.PutStr(_siz, Me.siz)
        Me.sct = _siz.Length

    End Sub

    'Constructor
    Public Sub New(ByVal _x As Double, _
                        ByVal _y As Double, _
                        ByVal _cr As Single, _
                        ByVal _n As Integer, _
                        ByVal _col As Integer, ByVal str As String, _
                        Optional ByVal _siz As String = "")
        Me.x = _x
        Me.y = _y
        Me.cr = _cr
        Me.N = _n
        Me.col = _col
        ' The text buffers are allocated only through SetString, so a default-constructed
        ' CirclesData has ch and siz as Nothing.
        Me.SetString(str, _siz)


    End Sub

End Structure

''' <summary>
''' Same packed scheme as CirclesData, with two corners instead of centre and radius: four Doubles
''' (32) + N, col (8) + 64 + 4 + 64 + 4 = 176 bytes.
''' </summary>
<StructLayout(LayoutKind.Sequential, Pack:=1, Size:=176)> _
Public Structure RectsData
    Public x1 As Double
    Public y1 As Double
    Public x2 As Double
    Public y2 As Double
    Public N As Integer
    Public col As Integer
    <MarshalAs(UnmanagedType.ByValArray, SizeConst:=64)> <VBFixedArray(63)> Public ch() As Byte
    Public ct As Integer 'C-MOJI SUU
    <MarshalAs(UnmanagedType.ByValArray, SizeConst:=64)> <VBFixedArray(63)> Public siz() As Byte
    Public sct As Integer 'C-MOJI SUU

    ''' <summary>
    ''' Follows the same buffer rules as CirclesData.SetString: fresh 64-byte arrays on each call,
    ''' with character counts kept in ct and sct.
    ''' </summary>
    Public Sub SetString(ByVal str As String, ByVal _siz As String)
        Me.ch = New Byte(63) {}
        StringUtility.PutStr(str, Me.ch)
        Me.ct = str.Length

        Me.siz = New Byte(63) {}
        StringUtility.PutStr(_siz, Me.siz)
        Me.sct = _siz.Length

    End Sub

    'Constructor
    Public Sub New(ByVal _x1 As Double, _
                        ByVal _y1 As Double, _
                        ByVal _x2 As Double, _
                        ByVal _y2 As Double, _
                        ByVal _n As Integer, _
                        ByVal _col As Integer, ByVal str As String, _
                        Optional ByVal _siz As String = "")
        Me.x1 = _x1
        Me.y1 = _y1
        Me.x2 = _x2
        Me.y2 = _y2
        Me.N = _n
        Me.col = _col
        Me.SetString(str, _siz)

    End Sub

End Structure

Public Structure LinesData
    Public vtbl() As VecTbl_MODULE.VecTbl
    Public cr As Single
    Public N As Integer
    Public col As Integer


    'Constructor
    Public Sub New(ByVal vec() As VecTbl_MODULE.VecTbl, _
                        ByVal _cr As Single, _
                        ByVal _n As Integer, _
                        ByVal _col As Integer)
        ' Stores the caller's array reference without copying it, so later changes to vec are
        ' visible through vtbl.
        Me.vtbl = vec
        Me.cr = _cr
        Me.N = _n
        Me.col = _col


    End Sub

End Structure

''' <summary>
''' Keeps the same IDspParam contract as DspAll, but the zoom window is read from zxc/zyc,
''' zxmin/zymin, zxmax/zymax and zdot1.
''' </summary>
Public Structure DspData
    Implements IDspParam

    Public XC As Single
    Public YC As Single
    Public zxc As Single
    Public zyc As Single
    Public act_layer As Single
    Public disp_width As Single
    Public gbr As Single     'GERBER TOROKU--SASHIAKERU MEN DATA GA AEUKA DO1ZYO1KA
    Public xmin As Single
    Public ymin As Single
    Public xmax As Single
    Public ymax As Single
    Public zxmin As Single
    Public zymin As Single
    Public zxmax As Single
    Public zymax As Single
    Public disp_sw As Single
    Public dot1 As Single
    Public zdot1 As Single
    Public disp_hatch As Single
    Public draw_mode As Single
    Public draw_color As Single
    Public CNT As Single
    Public disp_ref As Single
    Public REF_SW As Single
    Public dev_type As Single
    Public disp_coc As Single
    Public COC_SW As Single
    Public disp_taper As Single
    Public disp_nega As Single
    Public rOffset_type As Single
    Public rOffset_len As Single

    Public Function GetDisp_sw() As Single Implements IDspParam.GetDisp_sw
        Return Me.disp_sw
    End Function

    Public Function GetXc() As Single Implements IDspParam.GetXc
        Return Me.XC
    End Function

    Public Function GetYc() As Single Implements IDspParam.GetYc
        Return Me.YC
    End Function

    Public Function GetXmax() As Single Implements IDspParam.GetXmax
        Return Me.xmax
    End Function

    Public Function GetXmin() As Single Implements IDspParam.GetXmin
        Return Me.xmin
    End Function

    Public Function GetYmax() As Single Implements IDspParam.GetYmax
        Return Me.ymax
    End Function

    Public Function GetYmin() As Single Implements IDspParam.GetYmin
        Return Me.ymin
    End Function

    Public Function GetZoomXc() As Single Implements IDspParam.GetZoomXc
        Return Me.zxc
    End Function

    Public Function GetZoomYc() As Single Implements IDspParam.GetZoomYc
        Return Me.zyc
    End Function

    Public Function GetZoomXmax() As Single Implements IDspParam.GetZoomXmax
        Return Me.zxmax
    End Function

    Public Function GetZoomXmin() As Single Implements IDspParam.GetZoomXmin
        Return Me.zxmin
    End Function

    Public Function GetZoomYmax() As Single Implements IDspParam.GetZoomYmax
        Return Me.zymax
    End Function

    Public Function GetZoomYmin() As Single Implements IDspParam.GetZoomYmin
        Return Me.zymin
    End Function

    Public Function GetDot() As Single Implements IDspParam.GetDot
        Return Me.dot1
    End Function

    Public Function GetZoomDot() As Single Implements IDspParam.GetZoomDot
        Return Me.zdot1
    End Function

    Public Function GetDrawMode() As Vb6DrawMode Implements IDspParam.GetDrawMode
        Return CShort(Me.draw_mode)
    End Function
End Structure

''' <summary>
''' IDspParam does not expose ox, oy, dx, dy or md; through the interface this structure shows only
''' its view centre, extents and dot size.
''' </summary>
Public Structure DspGrid
    Implements IDspParam

    Public XC As Single
    Public YC As Single
    Public xmin As Single
    Public ymin As Single
    Public xmax As Single
    Public ymax As Single
    Public dot1 As Single
    Public ox As Double
    Public oy As Double
    Public dx As Single
    Public dy As Single
    Public md As Single

    ''' <summary>
    ''' Always reports 1, since the structure has no disp_sw field.
    ''' </summary>
    Public Function GetDisp_sw() As Single Implements IDspParam.GetDisp_sw
        Return 1
    End Function

    Public Function GetXc() As Single Implements IDspParam.GetXc
        Return Me.XC
    End Function

    Public Function GetYc() As Single Implements IDspParam.GetYc
        Return Me.YC
    End Function

    Public Function GetXmax() As Single Implements IDspParam.GetXmax
        Return Me.xmax
    End Function

    Public Function GetXmin() As Single Implements IDspParam.GetXmin
        Return Me.xmin
    End Function

    Public Function GetYmax() As Single Implements IDspParam.GetYmax
        Return Me.ymax
    End Function

    Public Function GetYmin() As Single Implements IDspParam.GetYmin
        Return Me.ymin
    End Function

    ''' <summary>
    ''' The zoom getters return the unzoomed centre, extents and dot, so the grid draws the same
    ''' whether zoom or normal values are requested.
    ''' </summary>
    Public Function GetZoomXc() As Single Implements IDspParam.GetZoomXc
        Return Me.XC
    End Function

    Public Function GetZoomYc() As Single Implements IDspParam.GetZoomYc
        Return Me.YC
    End Function

    Public Function GetZoomXmax() As Single Implements IDspParam.GetZoomXmax
        Return Me.xmax
    End Function

    Public Function GetZoomXmin() As Single Implements IDspParam.GetZoomXmin
        Return Me.xmin
    End Function

    Public Function GetZoomYmax() As Single Implements IDspParam.GetZoomYmax
        Return Me.ymax
    End Function

    Public Function GetZoomYmin() As Single Implements IDspParam.GetZoomYmin
        Return Me.ymin
    End Function

    Public Function GetDot() As Single Implements IDspParam.GetDot
        Return Me.dot1
    End Function

    Public Function GetZoomDot() As Single Implements IDspParam.GetZoomDot
        Return Me.dot1
    End Function

    ''' <summary>
    ''' The draw mode is fixed at VbCopyPen and no field affects it.
    ''' </summary>
    Public Function GetDrawMode() As Vb6DrawMode Implements IDspParam.GetDrawMode
        Return Vb6DrawMode.VbCopyPen
    End Function
End Structure
