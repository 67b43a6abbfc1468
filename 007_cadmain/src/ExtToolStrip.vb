''' <summary>
''' The main window's tool bar (tbrButton).
''' </summary>
Public Class ExtToolStrip
    Inherits System.Windows.Forms.ToolStrip

    Public Sub New()
        MyBase.New()
    End Sub
End Class
