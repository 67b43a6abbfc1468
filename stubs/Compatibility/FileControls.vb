' Stand-in for Microsoft.VisualBasic.Compatibility (VB6 compatibility library), which is not on this machine:
' VB6's DriveListBox and DirListBox, as far as the parts use them (Drive, Path).
Imports System.IO

Namespace Microsoft.VisualBasic.Compatibility.VB6

    ''' <summary>Lists the machine's drives; Drive is the selected one ("C:" on Windows, "/" here).</summary>
    Public Class DriveListBox
        Inherits ComboBox

        Public Sub New()
            DropDownStyle = ComboBoxStyle.DropDownList
            For Each d As String In Directory.GetLogicalDrives()
                ' Each item holds only the drive name, with no volume label beside it as the
                ' library's DriveListBox shows. Drive therefore returns just the name, such as
                ' "C:".
                Items.Add(If(d.Length > 1, d.TrimEnd(System.IO.Path.DirectorySeparatorChar), d))
            Next
            If Items.Count > 0 Then SelectedIndex = 0
        End Sub

        ''' <summary>Setting it selects the drive that the path starts with; an unknown drive is an error.</summary>
        Public Property Drive() As String
            Get
                Return Text
            End Get
            Set(ByVal value As String)
                Dim best As Integer = -1
                For i As Integer = 0 To Items.Count - 1
                    Dim d As String = CStr(Items(i))
                    If value.StartsWith(d, StringComparison.OrdinalIgnoreCase) AndAlso (best < 0 OrElse d.Length > CStr(Items(best)).Length) Then best = i
                Next
                If best < 0 Then Throw New IOException("Device unavailable: " & value)
                SelectedIndex = best
            End Set
        End Property
    End Class

    ''' <summary>Lists the folders from the root down to Path, then Path's subfolders; a double click opens one.</summary>
    Public Class DirListBox
        Inherits ListBox

        Private _path As String = ""

        Public Event Change As EventHandler

        Private Class DirItem
            Public FullPath As String
            Public Shown As String
            Public Overrides Function ToString() As String
                Return Shown
            End Function
        End Class

        Public Property Path() As String
            Get
                Return _path
            End Get
            Set(ByVal value As String)
                If value.Length = 2 AndAlso value.Chars(1) = ":"c Then value &= System.IO.Path.DirectorySeparatorChar
                Dim full As String = System.IO.Path.GetFullPath(value)
                If Not Directory.Exists(full) Then Throw New DirectoryNotFoundException("Path not found: " & value)
                Dim changed As Boolean = Not String.Equals(full, _path, StringComparison.OrdinalIgnoreCase)
                _path = full
                Fill()
                If changed Then RaiseEvent Change(Me, EventArgs.Empty)
            End Set
        End Property

        Private Sub Fill()
            BeginUpdate()
            Items.Clear()
            Dim chain As New List(Of String)
            Dim d As DirectoryInfo = New DirectoryInfo(_path)
            While d IsNot Nothing
                chain.Insert(0, d.FullName)
                d = d.Parent
            End While
            For i As Integer = 0 To chain.Count - 1
                Dim name As String = System.IO.Path.GetFileName(chain(i).TrimEnd(System.IO.Path.DirectorySeparatorChar))
                If name = "" Then name = chain(i)
                Items.Add(New DirItem With {.FullPath = chain(i), .Shown = New String(" "c, i * 2) & name})
            Next
            SelectedIndex = chain.Count - 1
            Try
                Dim subs As String() = Directory.GetDirectories(_path)
                Array.Sort(subs, StringComparer.OrdinalIgnoreCase)
                For Each s As String In subs
                    Items.Add(New DirItem With {.FullPath = s, .Shown = New String(" "c, chain.Count * 2) & System.IO.Path.GetFileName(s)})
                Next
            Catch ex As UnauthorizedAccessException
            End Try
            EndUpdate()
        End Sub

        Protected Overrides Sub OnDoubleClick(ByVal e As EventArgs)
            If SelectedItem IsNot Nothing Then Path = CType(SelectedItem, DirItem).FullPath
            MyBase.OnDoubleClick(e)
        End Sub
    End Class

End Namespace
