' Wraps one System.Diagnostics.Process so callers can set a program path, arguments and window
' style, then start it with or without waiting for it to exit. Every constructor first runs the
' parameterless one, which creates the Process, and then applies the same setters that callers may
' also use afterward. Those setters only edit StartInfo, so they must come before any start call.
' Depending on the NameType, the path may be joined to EXE_DIR from the path module. Output
' capture needs OutFlg before starting and Output after, and Dispose releases the Process.
Imports System.Diagnostics
Public Class Execute
    Implements IDisposable

    Sub New(ByVal FileName As String)
        ' MyClass.New must run first because every setter below dereferences Exe, which is Nothing
        ' until the parameterless constructor creates it.
        MyClass.New()
        Exe.StartInfo.FileName = FileName
    End Sub

    Sub New(ByVal FileName As String, ByVal Style As NameType)
        MyClass.New()
        Me.ProgramChange(FileName, Style)
    End Sub

    Sub New(ByVal FileName As String, ByVal Param As String)
        MyClass.New()
        Exe.StartInfo.FileName = FileName
        Me.ParamerterChange(Param)
    End Sub

    Sub New(ByVal FileName As String, ByVal Style As NameType, ByVal Param As String)
        MyClass.New()
        Me.ProgramChange(FileName, Style)
        Me.ParamerterChange(Param)
    End Sub

    Sub New(ByVal FileName As String, ByVal Style As NameType, ByVal Param As String, ByVal DoubleQuote As Boolean)
        MyClass.New()
        Me.ProgramChange(FileName, Style)
        Me.ParamerterChange(Param, DoubleQuote)
    End Sub

    Sub New(ByVal FileName As String, ByVal WindowStyle As ProcessWindowStyle)
        MyClass.New()
        Exe.StartInfo.FileName = FileName
        Me.WindowStyleChange(WindowStyle)
    End Sub

    Sub New(ByVal FileName As String, ByVal Param As String, ByVal WindowStyle As ProcessWindowStyle)
        MyClass.New()
        Exe.StartInfo.FileName = FileName
        Me.ParamerterChange(Param)
        Me.WindowStyleChange(WindowStyle)
    End Sub

    Sub New(ByVal FileName As String, ByVal Style As NameType, ByVal Param As String, ByVal DoubleQuote As Boolean, ByVal WindowStyle As ProcessWindowStyle)
        MyClass.New()
        Me.ProgramChange(FileName, Style)
        Me.ParamerterChange(Param, DoubleQuote)
        Me.WindowStyleChange(WindowStyle)
    End Sub

    Sub New()
        Exe = New System.Diagnostics.Process()
    End Sub

    ''' <summary>
    ''' Name and paramEX add EXE_DIR and Ext, so "7z" becomes EXE_DIR + "7z.exe". Exe adds only
    ''' EXE_DIR, and Normal and Full use the name as given.
    ''' </summary>
    Public Sub ProgramChange(ByVal FileName As String, ByVal Type As NameType, Optional ByVal Ext As String = ".exe")
        Select Case Type
            Case NameType.Normal, NameType.Full
                Exe.StartInfo.FileName = FileName
            Case NameType.Name, NameType.paramEX
                Exe.StartInfo.FileName = EXE_DIR + FileName + Ext
            Case NameType.Exe
                Exe.StartInfo.FileName = EXE_DIR + FileName
        End Select
    End Sub

    Public Sub ParamerterChange(ByVal Param As String, Optional ByVal DoubleQuote As Boolean = False)
        If DoubleQuote Then
            ' Quoting lets a path with spaces pass as one argument, but the whole of Param is
            ' wrapped, so several arguments would become a single one.
            Exe.StartInfo.Arguments = SetDoubleQuote(Param)
        Else
            Exe.StartInfo.Arguments = Param
        End If
    End Sub

    Private Function SetDoubleQuote(ByVal st As String) As String
        ' Quotes at either end are trimmed first, so an already quoted value ends up with one
        ' pair, not two: both a b and "a b" give "a b".
        st = st.TrimStart(New Char() {""""c})
        st = st.TrimEnd(New Char() {""""c})
        Return """" + st + """"
    End Function

    Public Sub WindowStyleChange(ByVal WindowStyle As ProcessWindowStyle)
        Me.Exe.StartInfo.WindowStyle = WindowStyle
    End Sub

    Public Function [Start]() As Boolean
        ' Process.Start returns False when no new process was started, and then no wait happens.
        ' When a process does start, the call blocks until it exits. ShellError holds the result
        ' of the latest start.
        ShellError = Exe.Start
        If ShellError Then
            Exe.WaitForExit()
            Return ShellError
        End If
        Return False
    End Function

    Public Function BeginStart() As Boolean
        ' Starts without waiting, so the caller continues while the program runs.
        ShellError = Exe.Start
        Return ShellError
    End Function

    Public Sub OutFlg()
        ' Redirecting output needs UseShellExecute off. StartInfo is read at start time, so call
        ' this before a start method.
        Exe.StartInfo.CreateNoWindow = True
        Exe.StartInfo.UseShellExecute = False
        Exe.StartInfo.RedirectStandardOutput = True
    End Sub

    Public Function Output() As String
        ' ReadToEnd blocks until the process closes its output, so read after BeginStart; Start
        ' waits for exit before any reading can begin.
        Dim st As String = Exe.StandardOutput.ReadToEnd
        ' Collapses a CR CR LF run into a single LF; plain CRLF line ends are left as they are.
        st = st.Replace(vbCr + vbCrLf, vbLf)
        Return st
    End Function

    Public Function EventsStart(ByRef Dlgt As EventHandler) As Boolean
        ' Exited is raised only when EnableRaisingEvents is set before the start, and the handler
        ' may run on a thread other than the caller's.
        Me.Exe.EnableRaisingEvents = True
        AddHandler Exe.Exited, Dlgt
        ShellError = Exe.Start

        Return ShellError
    End Function

    Private Sub ProcessChecker(ByVal ProcessName As String)
        Dim pr As Process, Tmp As String
        For Each pr In Process.GetProcesses
            If String.Compare(pr.ProcessName, ProcessName) = 0 Then
                Tmp = ""
            End If
        Next
    End Sub

#Region " IDisposable Support "
    ' 重複する呼び出しを検出
    Private disposedValue As Boolean = False        ' IDisposable
    Private Exe As System.Diagnostics.Process
    Private ShellError As Boolean

    ' IDisposable
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposedValue Then
            ' The flag set below makes a second Dispose skip the Process.
            Exe.Dispose()
        End If
        Me.disposedValue = True
    End Sub

    ' このコードは、破棄可能パターンを正しく実装できるように Visual Basic によって追加されました
    Public Sub Dispose() Implements IDisposable.Dispose
        ' このコードを変更しないでください。クリーンアップ コードを上の Dispose(ByVal disposing As Boolean) に入れます
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region


    Public Enum NameType
        Normal
        Name
        ''' <summary>
        ''' Exe joins EXE_DIR without adding an extension, so the name passed must carry its own.
        ''' </summary>
        Exe
        '// フルパス (Normal と同じ)
        Full
        '// 引数付きで起動する EXE_DIR のプログラム (Name と同じ)
        paramEX
    End Enum

End Class
