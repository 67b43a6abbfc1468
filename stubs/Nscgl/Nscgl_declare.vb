''' <summary>
''' Stand-in for the 3D renderer that frm_3D draws through (its native OpenGL engine is not to be
''' had): the calls frm_3D makes, taking the scene and view settings and drawing nothing.
''' </summary>
Public Module Nscgl_declare

    ''' <summary>A segment from (StartX, StartY) to (EndX, EndY), standing from height Z1 to Z2.</summary>
    Public Structure line
        Public StartX As Double
        Public StartY As Double
        Public EndX As Double
        Public EndY As Double
        Public Z1 As Double
        Public Z2 As Double
        Public Sub New(ByVal sx As Double, ByVal sy As Double, ByVal ex As Double, ByVal ey As Double, ByVal z1 As Double, ByVal z2 As Double)
            StartX = sx : StartY = sy : EndX = ex : EndY = ey : Me.Z1 = z1 : Me.Z2 = z2
        End Sub
    End Structure

    ''' <summary>A circle of radius R about (X, Y), standing from height Z1 to Z2.</summary>
    Public Structure circle
        Public X As Double
        Public Y As Double
        Public R As Double
        Public Z1 As Double
        Public Z2 As Double
        Public Sub New(ByVal cx As Double, ByVal cy As Double, ByVal cr As Double, ByVal z1 As Double, ByVal z2 As Double)
            X = cx : Y = cy : R = cr : Me.Z1 = z1 : Me.Z2 = z2
        End Sub
    End Structure

    Public Sub SetHDC(ByVal hwnd As IntPtr)
    End Sub
    Public Sub ReleaseHDC()
    End Sub
    Public Sub Resize(ByVal hwnd As IntPtr)
    End Sub
    Public Sub SetBG(ByVal r As Double, ByVal g As Double, ByVal b As Double)
    End Sub
    Public Sub ViewReset()
    End Sub
    Public Sub ViewMove(ByVal dx As Double, ByVal dy As Double)
    End Sub
    Public Sub ViewRotate(ByVal ax As Double, ByVal ay As Double)
    End Sub
    Public Sub SetZoom(ByVal zoom As Double)
    End Sub
    Public Sub Wheel(ByVal delta As Integer)
    End Sub
    Public Sub Display()
    End Sub
    Public Sub ModeWire(ByVal wire As Boolean)
    End Sub
    Public Sub ModeSet(ByVal group As Integer, ByVal show As Boolean)
    End Sub
    Public Sub AddLines(ByVal lines() As line, ByVal name As String, ByVal count As Integer, ByVal a As Double, ByVal r As Double, ByVal g As Double, ByVal b As Double, ByVal group As Integer)
    End Sub
    Public Sub AddCircle(ByVal c As circle, ByVal name As String, ByVal a As Double, ByVal r As Double, ByVal g As Double, ByVal b As Double, ByVal group As Integer)
    End Sub
    Public Sub AddStringW(ByVal text As String, ByVal x As Double, ByVal y As Double, ByVal z As Double, ByVal group As Integer)
    End Sub
    Public Sub NamesAdd(ByVal name As String)
    End Sub
    Public Sub NamesClear()
    End Sub
End Module
