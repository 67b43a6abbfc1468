' Carries a display scale in 19 doubles plus two integers and a single, and answers the IDspParam
' getters from fixed slots of R. Only the unzoomed getters read R; every zoom getter returns a
' constant, 0 or 1, so a caller sees this record as never zoomed. InitScale fills the slots those
' getters read from a HasTfdataGraphics.
Imports System.Runtime.InteropServices

Public Structure PUB2
    Implements Common.IDspParam
    Implements Common.IFixedArrayInterface
    <MarshalAs(UnmanagedType.ByValArray, SizeConst:=19), VBFixedArray(18)> Public R() As Double
    Public L As Integer ' LONG
    Public R1 As Single
    Public L1 As Integer ' LONG

#Region "IFixedArrayInterface"

    Public Sub Initialize() Implements Common.IFixedArrayInterface.Initialize
        ReDim R(18)
    End Sub
#End Region

    ''' <summary>
    ''' Returns the constant 1 whatever R holds.
    ''' </summary>
    Public Function GetDisp_sw() As Single Implements IDspParam.GetDisp_sw
        Return 1
    End Function

    ''' <summary>
    ''' Slot 8 holds MmPerDot after InitScale.
    ''' </summary>
    Public Function GetDot() As Single Implements IDspParam.GetDot
        Return R(8)
    End Function

    ''' <summary>描画モード</summary>
    Public Function GetDrawMode() As Vb6Enum_MODULE.Vb6DrawMode Implements IDspParam.GetDrawMode
        ' The Double in slot 9 is converted to the enum type on return; InitScale does not set
        ' this slot.
        Return R(9)
    End Function

    ''' <summary>
    ''' Getters narrow Double to Single; after InitScale this returns PixelPerMmX, and GetYc returns
    ''' PixelPerMmY.
    ''' </summary>
    Public Function GetXc() As Single Implements IDspParam.GetXc
        Return R(0)
    End Function

    Public Function GetXmax() As Single Implements IDspParam.GetXmax
        Return R(6)
    End Function

    Public Function GetXmin() As Single Implements IDspParam.GetXmin
        Return R(4)
    End Function

    Public Function GetYc() As Single Implements IDspParam.GetYc
        Return R(1)
    End Function

    Public Function GetYmax() As Single Implements IDspParam.GetYmax
        Return R(7)
    End Function

    Public Function GetYmin() As Single Implements IDspParam.GetYmin
        Return R(5)
    End Function

    ''' <summary>
    ''' Zoom getters return constants: 1 here and 0 for every zoom coordinate.
    ''' </summary>
    Public Function GetZoomDot() As Single Implements IDspParam.GetZoomDot
        Return 1
    End Function

    Public Function GetZoomXc() As Single Implements IDspParam.GetZoomXc
        Return 0
    End Function

    Public Function GetZoomXmax() As Single Implements IDspParam.GetZoomXmax
        Return 0
    End Function

    Public Function GetZoomXmin() As Single Implements IDspParam.GetZoomXmin
        Return 0
    End Function

    Public Function GetZoomYc() As Single Implements IDspParam.GetZoomYc
        Return 0
    End Function

    Public Function GetZoomYmax() As Single Implements IDspParam.GetZoomYmax
        Return 0
    End Function

    Public Function GetZoomYmin() As Single Implements IDspParam.GetZoomYmin
        Return 0
    End Function

    ''' <summary>
    ''' R must be allocated first; slots 2, 3 and 9 to 18 are left as they were. It writes into the
    ''' structure instance itself, so call it on a variable, not on a temporary copy.
    ''' </summary>
    Public Sub InitScale(ByRef myZoom As HasTfdataGraphics)
        With Me
            .R(0) = myZoom.PixelPerMmX
            .R(1) = myZoom.PixelPerMmY
            .R(4) = myZoom.MinX
            .R(5) = myZoom.MinY
            .R(6) = myZoom.MaxX
            .R(7) = myZoom.MaxY
            .R(8) = myZoom.MmPerDot
        End With
    End Sub
End Structure
