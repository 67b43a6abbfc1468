Imports System
Imports System.Windows.Forms
Imports System.Drawing
Imports System.ComponentModel
Imports System.Net

Public Module SystemUtility

    ''' <summary>
    ''' After "Ver" is removed its content must parse as System.Version, so Ver1.2.3 is read as
    ''' 1.2.3.
    ''' </summary>
    Public VersionFile As String = "http://update.example/info/ver_viewer.txt"
    Public UpdateURL As String = "http://update.example/download_viewer.php"

    Public Sub UpdateCheck(ByVal Ver As System.Version)
        Dim worker As BackgroundWorker = New BackgroundWorker

        ' イベントハンドラを追加する
        AddHandler worker.DoWork, AddressOf WThread_DoWork
        AddHandler worker.RunWorkerCompleted, AddressOf WThread_RunWorkerCompleted

        ' 非同期処理を実行する
        worker.RunWorkerAsync(Ver)

    End Sub

    Private Sub WThread_DoWork( _
ByVal sender As Object, _
ByVal e As DoWorkEventArgs)

        ' Defaults to False so that no network or a failed download ends quietly without a prompt.
        e.Result = False

        If My.Computer.Network.IsAvailable = False Then
            Exit Sub
        End If

        Dim myWebClient As WebClient
        myWebClient = New WebClient()

        Try
            myWebClient.DownloadFile(VersionFile, TEMP_DIR & "ver.txt")
        Catch ex As Exception
            myWebClient.Dispose()
            Exit Sub
        End Try
        myWebClient.Dispose()
        Dim temp As String = FileUtility.ReportOneReader(TEMP_DIR & "ver.txt")
        temp = temp.Replace("Ver", "")
        ' Content that is not a version makes this throw; BackgroundWorker passes that exception
        ' on as e.Error.
        Dim ServerVer As New Version(temp)
        ' Version compares component by component, so 1.10 counts as newer than 1.9.
        If ServerVer > CType(e.Argument, Version) Then
            e.Result = True
        End If

    End Sub

    Private Sub WThread_RunWorkerCompleted(ByVal sender As Object, ByVal e As RunWorkerCompletedEventArgs)
        ' e.Error is checked first because reading e.Result after the work threw would itself
        ' throw.
        If e.Error Is Nothing AndAlso CBool(e.Result) = True Then
            If MsgBox("最新バージョンが公開されています。" & vbNewLine & "更新しますか？(更新時 アプリケーションは終了します。)", MsgBoxStyle.YesNo, "バージョンアップ通知") = MsgBoxResult.Yes Then
                Process.Start(UpdateURL)
                ' Exits at once after starting the download page, without closing forms normally.
                Environment.Exit(0)
            End If
        End If
    End Sub

    Public Function NetworkTest() As Boolean

    End Function
    ''' <summary>
    ''' Windowsのネイティブ関数SetWindowPosをエミュレート
    ''' </summary>
    ''' <param name="HWND">操作対象のWindowオブジェクト</param>
    ''' <param name="X">新しい位置のX座標</param>
    ''' <param name="Y">新しい位置のY座標</param>
    ''' <param name="cx">新しい幅</param>
    ''' <param name="cy">新しい高さ</param>
    ''' <returns>成否</returns>
    Public Function SetWindowPos(ByRef HWND As System.Windows.Forms.Form, ByVal hWndInsertAfter As HWND_Flag, ByVal X As Integer, ByVal Y As Integer, ByVal cx As Integer, ByVal cy As Integer, ByVal uFlags As SWP_Flag) As Boolean

        ' Layout is suspended so the size and location changes are applied together on
        ' ResumeLayout.
        HWND.SuspendLayout()

        If (uFlags And SWP_Flag.SWP_NOSIZE) = 0 Then
            HWND.Size = New Drawing.Size(cx, cy)
        End If

        If (uFlags And SWP_Flag.SWP_NOMOVE) = 0 Then
            HWND.Location = New Point(X, Y)
        End If

        ' hWndInsertAfter is used only when SWP_NOZORDER is clear.
        If (uFlags And SWP_Flag.SWP_NOZORDER) = 0 Then
            Select Case hWndInsertAfter
                Case HWND_Flag.HWND_TOP
                    HWND.BringToFront()
                Case HWND_Flag.HWND_BOTTOM
                    HWND.SendToBack()
                Case HWND_Flag.HWND_TOPMOST
                    HWND.TopMost = True
                Case HWND_Flag.HWND_NOTOPMOST
                    HWND.TopMost = False
            End Select
        End If

        If (uFlags And SWP_Flag.SWP_NOACTIVATE) = 0 Then
            HWND.Activate()
        End If

        ' With both show and hide flags set the form is shown and then hidden; flags not tested
        ' here have no effect.
        If (uFlags And SWP_Flag.SWP_SHOWWINDOW) Then
            HWND.Show()
        End If

        If (uFlags And SWP_Flag.SWP_HIDEWINDOW) Then
            HWND.Hide()
        End If

        HWND.ResumeLayout()
        Return True

    End Function

    ''' <summary>
    ''' Values match the Win32 HWND_ constants of the same names.
    ''' </summary>
    Public Enum HWND_Flag As Integer
        HWND_TOP = 0
        HWND_TOPMOST = -1
        HWND_NOTOPMOST = -2
        HWND_BOTTOM = 1
    End Enum

    Public Enum SWP_Flag As Integer
        SWP_NOSIZE = 1
        SWP_NOMOVE = 2
        SWP_NOZORDER = 4
        SWP_NOACTIVATE = 16
        SWP_FRAMECHANGED = 32
        SWP_SHOWWINDOW = 64
        SWP_HIDEWINDOW = 128
        SWP_NOOWNERZORDER = 512
        ''' <summary>
        ''' SWP_DRAWFRAME shares 32 with SWP_FRAMECHANGED, and SWP_NOREPOSITION shares 512 with
        ''' SWP_NOOWNERZORDER.
        ''' </summary>
        SWP_DRAWFRAME = 32
        SWP_NOREPOSITION = 512
    End Enum

End Module
