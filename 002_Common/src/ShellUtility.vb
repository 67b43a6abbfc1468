' Helpers that launch external programs through the Execute class. They start the REPORT program
' and 7z from the program folder, batch files, and arbitrary programs with or without waiting.
' RunElevated starts a program through the shell's runas verb. The zip helpers move files between
' PUT_DIR and POST_DIR through one archive named SSS.ZIP and wait for 7z to finish before
' returning.
Imports System
Imports System.IO
Imports System.Diagnostics
Imports System.Windows.Forms
Imports System.ComponentModel

Public Module ShellUtility


    Public Sub Wpad(ByVal FileName As String)
        Dim NSP As New Execute
        NSP.ProgramChange("REPORT", Common.Execute.NameType.Name)
        NSP.ParamerterChange(FileName, True)
        ' BeginStart does not wait, so only a failure to start is reported; the message is built
        ' from resource strings.
        If NSP.BeginStart = False Then
            MsgBox(UpgradeUtility.ResourcesGetString(2355) & FileName, , UpgradeUtility.ResourcesGetString(5971))
            Exit Sub
        End If
    End Sub

    Public Function RunBat(ByVal FileName As String) As Boolean
        Dim NSP As New Common.Execute(FileName, Common.Execute.NameType.Normal)
        ' The window is hidden and Start waits, so True means the batch started and has ended, not
        ' that it succeeded.
        NSP.WindowStyleChange(ProcessWindowStyle.Hidden)
        Return NSP.Start
    End Function

    Public Function Run(ByVal FileName As String, _
        Optional ByVal Type As Execute.NameType = Execute.NameType.Exe) As Boolean
        ' With the default NameType.Exe the name is joined to EXE_DIR as given, so it must include
        ' its extension; pass Normal for a full path.
        Dim NSP As New Common.Execute(FileName, Type)
        Return NSP.BeginStart()
    End Function

    Public Function RunWait(ByVal FileName As String, _
        Optional ByVal Type As Execute.NameType = Execute.NameType.Exe) As Boolean
        Dim NSP As New Common.Execute(FileName, Type)
        Return NSP.Start()
    End Function

    Public Sub ZipReComp()
        Dim Parameter As String
        ' x extracts with folder paths, -o sets the output folder with no space after it, and -y
        ' answers yes to every prompt so the hidden process never waits for input.
        Parameter = "x -tzip -o""{0}"" ""{1}"" -y"
        Parameter = String.Format(Parameter, POST_DIR, PUT_DIR + "SSS.ZIP")
        Dim NSP As New Common.Execute("7z", Common.Execute.NameType.Name, Parameter, False, ProcessWindowStyle.Hidden)
        NSP.Start()
    End Sub

    Public Sub ZipComp()
        Dim Parameter As String
        ' a adds files to the archive, and the second pattern also takes files one folder level
        ' down. Because POST_DIR ends in the separator, {1}*.* becomes POST_DIR followed directly
        ' by *.*.
        Parameter = "a -tzip ""{0}"" ""{1}*.*"" ""{1}*\*.*"""
        Parameter = String.Format(Parameter, PUT_DIR + "SSS.ZIP", POST_DIR)
        Dim NSP As New Common.Execute("7z", Common.Execute.NameType.Name, Parameter, False, ProcessWindowStyle.Hidden)
        NSP.Start()
    End Sub

    Public Sub ReZip(ByVal FileName As String)
        Dim Parameter As String
        Parameter = "x -o""{0}"" ""{1}"" -y"
        ' The extraction folder is the archive's own folder followed by a backslash.
        Parameter = String.Format(Parameter, GetFilePath(FileName) & "\", FileName)
        Dim NSP As New Common.Execute("7z", Common.Execute.NameType.Name, Parameter, False, ProcessWindowStyle.Hidden)
        NSP.Start()
    End Sub

    Public Function RunElevated(ByVal fileName As String, ByVal arguments As String, ByVal parentForm As Form, ByVal waitExit As Boolean) As Boolean
        'ファイルが存在しないときは例外をスロー
        If File.Exists(fileName) = False Then
            ' A missing file is reported as an exception, while a start that fails returns False.
            Throw New FileNotFoundException()
        End If

        'ProcessStartInfoの作成
        Dim psi As New ProcessStartInfo()
        'ShellExecuteを使用する
        psi.UseShellExecute = True

        '起動するファイルのパスを指定する
        psi.FileName = fileName
        ' runas asks the shell to start the program elevated, which works only with
        ' UseShellExecute set as above.
        psi.Verb = "runas"
        '起動する際の引数を指定する
        psi.Arguments = arguments

        If parentForm Is Nothing = False Then
            'UACがキャンセルされた時に備えてエラーダイアログを表示するようにする
            psi.ErrorDialog = True
            'エラーダイアログの親ウィンドウを指定する
            psi.ErrorDialogParentHandle = parentForm.Handle
        End If

        '起動する
        Try
            ' Using releases the handle to the started process; it does not stop the process when
            ' waitExit is False.
            Using p As Process = Process.Start(psi)
                If waitExit = True Then
                    p.WaitForExit()
                End If
            End Using
        Catch ex As Win32Exception
            ' A Win32Exception here covers a start refused at the elevation prompt as well as
            ' other start failures.
            Return False
        End Try

        Return True
    End Function

End Module
