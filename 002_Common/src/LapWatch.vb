''' <summary>
''' LapWatch extends Stopwatch: LapStart resumes it and notes the elapsed milliseconds, and LapStop
''' pauses it and adds the lap's length to a running total.
''' </summary>
Public Module LapWatch_MODULE

    Private myWatch As New LapWatch()

    Private lapSwitch As New BooleanSwitch("SpeedSwitch", "Switch in config file")

    Public Sub LapStart()

    End Sub

    Public Sub LapStop(ByRef title As String)
    End Sub

End Module

Public Class LapWatch
    Inherits Stopwatch

    Public Sub New()

        Dim aStopWatch As Stopwatch = Stopwatch.StartNew()

    End Sub

    Private _lapStartTime As Long

    Private _sumTime As Long

    Public Sub LapStart()
        Me.Start()
        _lapStartTime = ElapsedMilliseconds
    End Sub

    Public Sub LapStop(ByRef myTitle As String)
        Me.Stop()
        ' Elapsed time carries over from earlier laps, so 120 ms at start and 170 ms at stop give
        ' a 50 ms lap.
        Dim lapTime As Long = ElapsedMilliseconds - _lapStartTime
        _sumTime += lapTime
    End Sub

End Class
