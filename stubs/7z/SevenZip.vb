' Stand-in for 7z.exe (7-Zip's command line, which the programs start from their own folder):
' runs p7zip's 7z with the same arguments, the Windows path separators turned into "/".
Public Module SevenZip

    Public Function Main(ByVal args() As String) As Integer
        Dim a As New List(Of String)
        For Each s As String In args
            a.Add("""" & s.Replace("\", "/") & """")
        Next
        Dim psi As New ProcessStartInfo("7z", String.Join(" ", a))
        psi.UseShellExecute = False
        Using p As Process = Process.Start(psi)
            p.WaitForExit()
            Return p.ExitCode
        End Using
    End Function

End Module
