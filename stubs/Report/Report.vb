' Stand-in for REPORT.exe (not in the repository): shows the text file named on the command line,
' read-only, in the code page the programs write their reports in (932) unless it has a BOM.
Imports System.IO
Imports System.Text

Public Class Report
    Inherits Form

    Private ReadOnly Text1 As New TextBox

    Public Sub New(ByVal fileName As String)
        Me.Text = Path.GetFileName(fileName)
        Me.ClientSize = New Size(640, 480)
        Text1.Multiline = True
        Text1.ReadOnly = True
        Text1.ScrollBars = ScrollBars.Both
        Text1.WordWrap = False
        Text1.Font = New Font(FontFamily.GenericMonospace, 10)
        Text1.Dock = DockStyle.Fill
        Using sr As New StreamReader(fileName, Encoding.GetEncoding(932), True)
            Text1.Text = sr.ReadToEnd().Replace(vbCrLf, vbLf).Replace(vbLf, vbCrLf)
        End Using
        Text1.Select(0, 0)
        Controls.Add(Text1)
    End Sub

    Public Shared Sub Main(ByVal args() As String)
        Application.EnableVisualStyles()
        If args.Length = 0 Then Return
        Try
            Application.Run(New Report(args(0).Trim(""""c)))
        Catch ex As IOException
            MessageBox.Show(ex.Message, "REPORT")
        End Try
    End Sub
End Class
