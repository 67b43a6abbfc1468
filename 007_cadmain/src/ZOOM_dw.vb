''' <summary>
''' Zoom drawing surface built on Common.HasTfdataGraphics. It holds two line shapes, a Graphics and
''' a PictureBox reference, and a KOKO picture box created with the object and replaceable through
''' its property; its update and display hooks do nothing.
''' </summary>
Friend Class ZOOM_dw
    Inherits Common.HasTfdataGraphics

    Public X_J As New Microsoft.VisualBasic.PowerPacks.LineShape
    Public Y_J As New Microsoft.VisualBasic.PowerPacks.LineShape
    Public P1CG As System.Drawing.Graphics
    Public p1 As System.Windows.Forms.PictureBox
    Public Sub DisplayMultiPreProcess()
    End Sub
    Public Sub DisplayMultiPostProcess()
    End Sub
    Private _koko As New PictureBox
    Public Property KOKO() As PictureBox
        Get
            Return _koko
        End Get
        Set(ByVal value As PictureBox)
            _koko = value
        End Set
    End Property
    Public Sub StopUpdate()
    End Sub
    Public Sub ReStartUpdate()
    End Sub
End Class
