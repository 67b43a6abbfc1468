''' <summary>
''' Scrolls the view by dragging with the grip mouse button. Begin is allowed only when no scroll is
''' running, while move and finish are allowed only during one, and each accepts only the MGRIP
''' button. GetOffset turns the pointer position into an offset from the scroll start point.
''' </summary>
Friend Class GripScroll : Inherits Scroll

    Public Sub New()
        Me.ScrollCursor = Common.UpgradeUtility.ResourcesGetCursor("mmove.cur")
    End Sub

    ''' <summary>
    ''' 開始条件
    ''' </summary>
    Public Overrides Function CanBeginScroll(ByRef myButton As System.Windows.Forms.MouseButtons) As Boolean
        ' A running scroll cannot be started again; move and finish below need the opposite state.
        If Me.IsScrolling Then Return False

        Select Case myButton
            Case DataSetLibrary.FilePackage.FileLyoutModule.MGRIP
                Return True
        End Select

        Return False
    End Function

    ''' <summary>
    ''' 移動中
    ''' </summary>
    Public Overrides Function CanScrollMove(ByRef myButton As System.Windows.Forms.MouseButtons) As Boolean
        If Me.IsScrolling = False Then Return False

        Select Case myButton
            Case DataSetLibrary.FilePackage.FileLyoutModule.MGRIP
                Return True
        End Select

        Return False
    End Function

    ''' <summary>
    ''' 終了
    ''' </summary>
    Public Overrides Function CanFinishScroll(ByRef myButton As System.Windows.Forms.MouseButtons) As Boolean
        If Me.IsScrolling = False Then Return False

        Select Case myButton
            Case DataSetLibrary.FilePackage.FileLyoutModule.MGRIP
                Return True
        End Select

        Return False
    End Function

    ''' <summary>
    ''' マウスの移動量を取得
    ''' </summary>
    Protected Overrides Sub GetOffset(ByRef myForm As Common.HasTfdataGraphics, ByVal x As Single, ByVal y As Single, ByRef offsetX As Single, ByRef offsetY As Single)
        ' The offset is the start point minus the current point in drawing coordinates. For
        ' example, a start X of 100 and a ConvX(x) of 80 give an offsetX of 20, which
        ' CorrectOffset then adjusts.
        offsetX = Me.StartPosition.X - myForm.ConvX(x)
        offsetY = Me.StartPosition.Y - myForm.ConvY(y)

        Scroll.CorrectOffset(myForm, offsetX, offsetY)
    End Sub
End Class
