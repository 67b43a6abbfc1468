' Routes a drawing form's mouse down, move and up events either to one of two shared scrollers or
' to the CMouseDown, CMouseDrag, CMouseMove and CMouseUp handlers. It passes them button and
' modifier flags scaled to small integers and coordinates converted by the form. A timer started
' on a plain press tells a held press from a quick one. The first move after that press replays
' the saved press as a scroll start or a drag, and a release after the timer has ticked passes 1
' as CMouseUp's last argument. The saved press and the flag are module state that is set on down
' and read on move and up.
Imports Common

Module CScroll_Module


    ''' <summary>
    ''' Every start path checks that the other scroller is not scrolling, so at most one of these
    ''' shared instances is started through this module.
    ''' </summary>
    Public GripScroller As New GripScroll()
    Public SmoothScroller As New SmoothScroll()

    ''' <summary>
    ''' Started by MouseDown only when no scroll begins, and run until MouseMove or MouseUp stops
    ''' it, so time.Enabled means the last press has not yet been followed by a handled move.
    ''' </summary>
    Private WithEvents time As New Timer

    ''' <summary>
    ''' Cleared at each such press and at the first move, set by a tick; True at release means the
    ''' press was held for a full interval with no move handled.
    ''' </summary>
    Private longMouseDownflg As Boolean
    ''' <summary>
    ''' The press is saved so that MouseMove can replay it at its original position.
    ''' </summary>
    Private SaveMousEvent As MouseEventArgs
    Private SavemyForm As HasTfdataGraphics
    Private SavemyZoom As Boolean

    Private _smooth_Inh As Int16

    Public Property Scroll_Inh() As Int16
        Get
            Return (_smooth_Inh)
        End Get
        Set(value As Int16)
            _smooth_Inh = value
        End Set
    End Property

    Enum FormKind As Short
        work_dw = 0
        zoom = 1
        zahyo = 2
    End Enum
    Private _scroll_From As FormKind
    ''' <summary>
    ''' The setter casts without a range check, so an Int16 outside 0 to 2 is stored as an unnamed
    ''' FormKind value.
    ''' </summary>
    Public Property Scroll_FM0() As Int16
        Get
            Return CShort(_scroll_From)
        End Get
        Set(value As Int16)
            _scroll_From = CType(value, FormKind)
        End Set
    End Property

    ''' <summary>
    ''' Returns 1 if the active scroller is zooming, 0 if it is not, and -1 if neither is scrolling;
    ''' the grip scroller is checked first.
    ''' </summary>
    Public ReadOnly Property Scroll_Mode() As Int16
        Get
            If GripScroller.IsScrolling Then
                If GripScroller.IsZoom Then
                    Return 1
                Else
                    Return 0
                End If
            ElseIf SmoothScroller.IsScrolling Then
                If SmoothScroller.IsZoom Then
                    Return 1
                Else
                    Return 0
                End If
            End If

            Return (-1)
        End Get

    End Property

    Public Sub MouseDown(ByRef myForm As HasTfdataGraphics, ByVal eventArgs As MouseEventArgs, ByVal myZoom As Boolean)
        Dim CMouseButton As Short
        Dim CMouseAssistantKey As Short
        Dim CScrol As Boolean

        ' Integer division turns the button flag into a small code: Left &H100000 gives 1, Right
        ' &H200000 gives 2 and Middle &H400000 gives 4.
        CMouseButton = eventArgs.Button \ &H100000
        ' Modifiers are scaled the same way: Shift &H10000 gives 1, Control &H20000 gives 2, and
        ' Shift plus Control &H30000 gives 3.
        CMouseAssistantKey = Control.ModifierKeys \ &H10000
        CScrol = CScrolFlg()
        '外部グリップスクロール開始
        If GripScroller.CanBeginScroll(eventArgs.Button) And _
            Not SmoothScroller.IsScrolling And CScrol Then
            ' Rotation drawing is reset and DelDrc is called before any grip scroll begins;
            ' MouseMove does the same pair.
            cad_main有償版.DD_Data_MODULE.DrawRotate = 0
            cad_main有償版.work_dw.Disp.AfterDraw.DelDrc()
            GripScroller.Begin(myForm, eventArgs.X, eventArgs.Y, myZoom)
            '外部マウススクロール開始
        ElseIf SmoothScroller.CanBeginScroll(eventArgs.Button) And _
            Not GripScroller.IsScrolling And CScrol Then
            SmoothScroller.Begin(myForm, eventArgs.X, eventArgs.Y, myZoom)
        Else
            ' A middle press only records itself and sends no CMouseDown, so the handlers first
            ' see it as a CMouseDrag on the next move or as a CMouseUp.
            If eventArgs.Button = MouseButtons.Middle Then
                time.Interval = 300
                time.Start()

                longMouseDownflg = False
                SaveMousEvent = eventArgs
                SavemyForm = myForm
                SavemyZoom = myZoom
            Else
                ' A left press counts as held after 300 ms, other buttons after 400 ms.
                If eventArgs.Button = MouseButtons.Left Then
                    time.Interval = 300
                Else
                    time.Interval = 400
                End If
                time.Start()

                longMouseDownflg = False
                SaveMousEvent = eventArgs
                SavemyForm = myForm
                SavemyZoom = myZoom

                CMouseDown(CMouseButton, CMouseAssistantKey, myForm.ConvX(eventArgs.X), myForm.ConvY(eventArgs.Y), 0)
            End If
        End If

        ' Redrawn after every press, whichever path handled it.
        cad_main有償版.work_dw.RefreshPicture(0, True)
    End Sub

    ''' <summary>
    ''' The first move after a timed press is handled twice: once to replay the saved press, then as
    ''' the current move.
    ''' </summary>
    Public Sub MouseMove(ByRef myForm As HasTfdataGraphics, ByVal eventArgs As MouseEventArgs)
        Dim CMouseButton As Short
        Dim CMouseAssistantKey As Short

        '外部クリック操作モードの時
        If time.Enabled Then
            '外部グリップスクロール開始
            If GripScroller.CanBeginScroll(SaveMousEvent.Button) And _
                Not SmoothScroller.IsScrolling Then
                ' Unlike MouseDown, this replay does not consult CScrolFlg, so a press that got no
                ' scroll there can still start one on its first move.
                cad_main有償版.DD_Data_MODULE.DrawRotate = 0
                cad_main有償版.work_dw.Disp.AfterDraw.DelDrc()
                GripScroller.Begin(SavemyForm, SaveMousEvent.X, SaveMousEvent.Y, SavemyZoom)
                '外部マウススクロール開始
            ElseIf SmoothScroller.CanBeginScroll(SaveMousEvent.Button) And _
                Not GripScroller.IsScrolling Then
                SmoothScroller.Begin(SavemyForm, SaveMousEvent.X, SaveMousEvent.Y, SavemyZoom)
            Else
                '外部クリック操作モードの時
                '初期処理(タイマースタート時にlong~をFalseへ既にしているので更にチェックはいらない)
                CMouseButton = SaveMousEvent.Button \ &H100000
                CMouseAssistantKey = Control.ModifierKeys \ &H10000
                ' The drag is reported at the saved press position, not at the current pointer
                ' position.
                CMouseDrag(CMouseButton, CMouseAssistantKey, SavemyForm.ConvX(SaveMousEvent.X), SavemyForm.ConvY(SaveMousEvent.Y), 0)
            End If
            ' Clearing both makes later moves skip the replay until the next timed press.
            longMouseDownflg = False
            time.Stop()
        End If

        '外部グリップスクロール
        If GripScroller.CanScrollMove(eventArgs.Button) Then
            GripScroller.Scrolling(myForm, eventArgs.X, eventArgs.Y)
            '外部マウススクロール
        ElseIf SmoothScroller.CanScrollMove(eventArgs.Button) Then
            SmoothScroller.Scrolling(myForm, eventArgs.X, eventArgs.Y)
        Else
            CMouseButton = eventArgs.Button \ &H100000
            CMouseAssistantKey = Control.ModifierKeys \ &H10000
            CMouseMove(CMouseButton, CMouseAssistantKey, myForm.ConvX(eventArgs.X), myForm.ConvY(eventArgs.Y), 0)

        End If

        cad_main有償版.work_dw.RefreshPicture(0, True)
    End Sub

    ''' <summary>
    ''' A release ends whichever scroller can finish; otherwise CMouseUp gets 1 as its last argument
    ''' after a held press and 0 otherwise.
    ''' </summary>
    Public Sub MouseUp(ByRef myForm As HasTfdataGraphics, ByVal eventArgs As MouseEventArgs)
        Dim CMouseButton As Short
        Dim CMouseAssistantKey As Short

        CMouseButton = eventArgs.Button \ &H100000
        CMouseAssistantKey = Control.ModifierKeys \ &H10000
        time.Stop()

        '外部グリップスクロール
        If GripScroller.CanFinishScroll(eventArgs.Button) Then
            cad_main有償版.work_dw.Disp.AfterDraw.DelRubber(1)
            GripScroller.Finish(myForm, eventArgs.X, eventArgs.Y)
            ' ------------------------------
            ' グリップスクロール中でのエイリ対応(右クリックの場合、フレームが動いてしまっている)
            ' ------------------------------
            If GripScroller.IsFirstMove() AndAlso eventArgs.Button = MouseButtons.Right Then
                ' When a right-button grip scroll ends and IsFirstMove reports True, a CMouseDown
                ' and CMouseUp pair is sent at the release point.
                CMouseDown(CMouseButton, CMouseAssistantKey, myForm.ConvX(eventArgs.X), myForm.ConvY(eventArgs.Y), 0)
                CMouseUp(CMouseButton, CMouseAssistantKey, myForm.ConvX(eventArgs.X), myForm.ConvY(eventArgs.Y), 0, 0)
            End If
            '外部マウススクロール
        ElseIf SmoothScroller.CanFinishScroll(eventArgs.Button) Then
            SmoothScroller.Finish(myForm, eventArgs.X, eventArgs.Y)
        Else
            If longMouseDownflg Then
                'Form_Fstuckenダブルクリックイベントになった時のエラーを避けるため
                '外部クリック操作モードの時
                CMouseUp(CMouseButton, CMouseAssistantKey, myForm.ConvX(eventArgs.X), myForm.ConvY(eventArgs.Y), 0, 1)
            Else
                CMouseUp(CMouseButton, CMouseAssistantKey, myForm.ConvX(eventArgs.X), myForm.ConvY(eventArgs.Y), 0, 0)

            End If
        End If

    End Sub

    ''' <summary>
    ''' Ticks repeat until the timer is stopped, but only the first tick changes the flag.
    ''' </summary>
    Private Sub time_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) _
            Handles time.Tick
        longMouseDownflg = True
    End Sub

End Module
