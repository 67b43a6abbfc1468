''' <summary>
''' A panel whose border toggles between none and Fixed3D on each click, with its Text drawn
''' centered. BevelOuter and Caption store nothing themselves; they read and write BorderStyle and
''' Text. The constructor starts the panel borderless, and Resize and TextChanged both trigger the
''' Paint handler.
''' </summary>
Public Class NewSSPanel
    Inherits System.Windows.Forms.Panel

    ''' <summary>
    ''' 1 maps to no border and any other value maps to Fixed3D, so the getter only ever returns 1
    ''' or 2.
    ''' </summary>
    Public Property BevelOuter() As Short
        Get
            If Me.BorderStyle = Windows.Forms.BorderStyle.None Then
                Return 1
            Else
                Return 2
            End If
        End Get
        Set(ByVal Value As Short)
            If Value = 1 Then
                Me.BorderStyle = Windows.Forms.BorderStyle.None
            Else
                Me.BorderStyle = Windows.Forms.BorderStyle.Fixed3D
            End If
        End Set
    End Property
    Public Property Caption() As String
        Get
            ' Setting Caption changes Text, which raises TextChanged and so triggers a redraw.
            Return Me.Text
        End Get
        Set(ByVal Value As String)
            Me.Text = Value
        End Set
    End Property

    Sub New()
        ' The panel starts borderless, so BevelOuter reads 1 until the first click.
        BevelOuter = 1
    End Sub

    Private Sub OnOffPanel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Click
        ' Each click flips the border, so BevelOuter alternates between 1 and 2.
        If BorderStyle = Windows.Forms.BorderStyle.None Then
            BorderStyle = Windows.Forms.BorderStyle.Fixed3D
        Else
            BorderStyle = Windows.Forms.BorderStyle.None
        End If
    End Sub

    '  サイズ・キャプション変更時に描き直す処理
    Private Sub OnOffPanel_Resize(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Resize, Me.TextChanged
        Me.Invalidate()
    End Sub

    '  キャプションを中央に描く処理
    Private Sub OnOffPanel_Paint(ByVal sender As Object, ByVal e As PaintEventArgs) Handles Me.Paint
        ' ClientRectangle excludes the Fixed3D border, so the centering area shrinks slightly when
        ' the border is on.
        TextRenderer.DrawText(e.Graphics, Me.Text, Me.Font, Me.ClientRectangle, Me.ForeColor, TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter)
    End Sub

End Class
