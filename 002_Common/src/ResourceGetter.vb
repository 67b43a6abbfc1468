' Looks up localized strings through a lazily created single instance. Instance must be called
' before any lookup, since it creates the file-based ResourceManager over the Resources folder in
' EXE_DIR and captures the current thread's culture. GetString maps a number to a key, applies the
' registered text substitutions and falls back to the key itself. The culture is shared and can be
' switched with SetCulture.
Imports System.Globalization
Imports System.Resources
Imports System.Threading

Public Class ResourceGetter
    Private Sub New()
        _replaces = New Dictionary(Of String, String)()
    End Sub

    Public Shared Function Instance() As ResourceGetter
        If _instance Is Nothing Then
            _instance = New ResourceGetter()
            _manager = ResourceManager.CreateFileBasedResourceManager("strings", PathUtility.EXE_DIR + "Resources", Nothing)
            _culture = New CultureInfo(Thread.CurrentThread.CurrentCulture.Name)
        End If
        Return _instance
    End Function

    Public Function [GetString](ByVal index As Integer) As String
        ' Keys are offset by 100, so index 5 looks up "str105", which is also what the caller gets
        ' back when the entry is missing or the lookup fails.
        Dim str As String = "str" + CStr((index + 100))
        Try
            Dim val As String = _manager.GetString(str, _culture)
            If String.IsNullOrEmpty(val) Then
                Return str
            End If

            ' Substitutions run in the dictionary's enumeration order, so a replacement text that
            ' contains another key may be replaced again.
            For Each item In _replaces.Keys
                If val.Contains(item) Then
                    val = val.Replace(item, _replaces.Item(item))
                End If
            Next
            Return val
        Catch ex As System.Exception
            Return str
        End Try
    End Function

    Public Function GetStringX(ByVal key As String) As String
        Try
            Dim val As String = Res.Res.ResourceManager.GetString(key, _culture)
            Return val
        Catch ex As System.Exception
            ' Any lookup exception returns the key itself, matching the fallback of GetString.
            Return key
        End Try
    End Function

    Public Sub SetCulture(ByRef myCulture As String)
        _culture = New CultureInfo(myCulture)
    End Sub

    Public Sub SetReplace(ByVal base As String, ByVal val As String)
        ' Removing first lets a later call overwrite a key, where Add alone would throw.
        If _replaces.ContainsKey(base) Then
            _replaces.Remove(base)
        End If
        _replaces.Add(base, val)
    End Sub

    Private _replaces As Dictionary(Of String, String)
    Private Shared _instance As ResourceGetter
    Private Shared _manager As ResourceManager
    Private Shared _culture As CultureInfo
End Class
