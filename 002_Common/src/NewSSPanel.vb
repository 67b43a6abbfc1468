Public Class NewSSPanel
    Inherits System.Windows.Forms.Panel

    Private myText As TextBox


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
            Return myText.Text
        End Get
        Set(ByVal Value As String)
            myText.Text = Value
        End Set
    End Property

    Sub New()
        ' This runs before myText exists, which is fine because the setter only touches
        ' BorderStyle.
        BevelOuter = 1
        myText = New TextBox
    End Sub

    Private Sub OnOffPanel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Click
        ' Each click flips the border, so BevelOuter alternates between 1 and 2.
        If BorderStyle = Windows.Forms.BorderStyle.None Then
            BorderStyle = Windows.Forms.BorderStyle.Fixed3D
        Else
            BorderStyle = Windows.Forms.BorderStyle.None
        End If
    End Sub

    '  サイズ変更時にTextBoxのサイズも変更する処理
    Private Sub OnOffPanel_Resize(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Resize
        ' Keeps the text box the same outer size as the panel.
        myText.Width = Me.Width
        myText.Height = Me.Height
    End Sub

End Class
