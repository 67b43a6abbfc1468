' Provides layout arithmetic for Windows Forms and wrappers for the standard file and folder
' dialogs. The layout functions turn a control's edge or a form's non-client size into a
' coordinate or an outer size, adding a fixed margin. Controls can then be placed one after
' another, and a form sized to fit the last one. SaveFileDialogEX and OpenFileDialogEX each own
' one dialog for their whole lifetime. Each adds the two PathUtility folders to its places list on
' construction and passes its properties straight through, so settings persist between ShowDialog
' calls. VistaFolderDialog keeps its description, root folder and selected path either in a
' FolderBrowserDialog or in its own fields, depending on the choice made in its constructor.
Imports Common.PathUtility

Public Module DialogUtility

    ''' <summary>
    ''' Gap in pixels left between a control and the next one placed beside or below it.
    ''' </summary>
    Private Const ControlMargin As Integer = 2
    ''' <summary>
    ''' Padding in pixels added to form-level positions; also the default margin of GetWidthInForm
    ''' and GetHeightInForm.
    ''' </summary>
    Private Const FormMargin As Integer = 8

    ''' <summary>
    ''' Gives the Y for a control placed under myItem: a Bottom of 50 yields 52 with the default
    ''' margin.
    ''' </summary>
    Public Function GetBottomInForm(ByRef myItem As Control, Optional ByVal myMargin As Integer = ControlMargin) As Integer
        Return myItem.Bottom + myMargin
    End Function
    ''' <summary>
    ''' Gives the X for a control placed to the right of myItem: a Right of 120 yields 122 with the
    ''' default margin.
    ''' </summary>
    Public Function GetRightInForm(ByRef myItem As Control, Optional ByVal myMargin As Integer = ControlMargin) As Integer
        Return myItem.Right + myMargin

    End Function

    ''' <summary>
    ''' Height minus client height is the title bar plus borders, and FormMargin is added to give a
    ''' top offset. Example: Height 300 with client height 261 gives 39 + 8 = 47.
    ''' </summary>
    Public Function GetTopInForm(ByRef myForm As Form) As Integer
        Return myForm.Height - myForm.ClientRectangle.Height + FormMargin
    End Function
    ''' <summary>
    ''' Same rule across the form: Width 316 with client width 300 gives 16 + 8 = 24.
    ''' </summary>
    Public Function GetLeftInForm(ByRef myForm As Form) As Integer
        Return myForm.Width - myForm.ClientRectangle.Width + FormMargin
    End Function

    ''' <summary>
    ''' Outer width that lets the client area reach myMargin past myItem's right edge. Example:
    ''' Width 400 with client 384 gives borders of 16; with Right 200 and margin 8 the result is
    ''' 224, ready to assign to myForm.Width.
    ''' </summary>
    Public Function GetWidthInForm(ByRef myForm As Form, ByRef myItem As Control, Optional ByVal myMargin As Integer = FormMargin) As Integer
        Return myForm.Width - myForm.ClientRectangle.Width + myItem.Right + myMargin

    End Function
    ''' <summary>
    ''' Outer height by the same rule, using the title bar and borders plus myItem.Bottom. Example:
    ''' Height 300, client 261 and Bottom 180 give 39 + 180 + 8 = 227.
    ''' </summary>
    Public Function GetHeightInForm(ByRef myForm As Form, ByRef myItem As Control, Optional ByVal myMargin As Integer = FormMargin) As Integer
        Return myForm.Height - myForm.ClientRectangle.Height + myItem.Bottom + myMargin

    End Function

    ''' <summary>
    ''' Owns one SaveFileDialog for the instance's lifetime; each property reads and writes it
    ''' directly, so a value set once remains for later ShowDialog calls.
    ''' </summary>
    Public Class SaveFileDialogEX
        Private _sfd As New SaveFileDialog()
        Public Sub New()
            ' Both PathUtility folders go into every instance's places list before any caller
            ' setting.
            _sfd.CustomPlaces.Add(PathUtility.FREE_DIR)
            _sfd.CustomPlaces.Add(PathUtility.PCB_DIR)
        End Sub
        Public Sub Reset()
            _sfd.Reset()
        End Sub

        ''' <summary>
        ''' Adds a further folder to the places list; it shows from the next ShowDialog.
        ''' </summary>
        Public Sub CustomPlaces(ByVal dir As String)
            _sfd.CustomPlaces.Add(dir)
        End Sub

        Public Property Filter As String
            Get
                Return _sfd.Filter
            End Get
            Set(value As String)
                ' A text missing from the string table is its key alone: a filter of an odd number
                ' of parts gets all files as its pattern, so the dialog takes it.
                If Not String.IsNullOrEmpty(value) AndAlso value.Split("|"c).Length Mod 2 = 1 Then value &= "|*.*"
                ' Examples: "Text" becomes "Text|*.*" and "A|*.a|B" becomes "A|*.a|B|*.*".
                ' "A|*.a", an empty value and Nothing pass unchanged.
                _sfd.Filter = value
            End Set
        End Property
        Public Property InitialDirectory As String
            Get
                Return _sfd.InitialDirectory
            End Get
            Set(value As String)
                _sfd.InitialDirectory = value
            End Set
        End Property
        Public Property FileName As String
            Get
                Return _sfd.FileName
            End Get
            Set(value As String)
                _sfd.FileName = value
            End Set
        End Property
        Public Property CheckFileExists As Boolean
            Get
                Return _sfd.CheckFileExists
            End Get
            Set(value As Boolean)
                _sfd.CheckFileExists = value
            End Set
        End Property
        Public Property CheckPathExists As Boolean
            Get
                Return _sfd.CheckPathExists
            End Get
            Set(value As Boolean)
                _sfd.CheckPathExists = value
            End Set
        End Property
        Public Property OverwritePrompt As Boolean
            Get
                Return _sfd.OverwritePrompt
            End Get
            Set(value As Boolean)
                _sfd.OverwritePrompt = value
            End Set
        End Property
        Public Property CreatePrompt As Boolean
            Get
                Return _sfd.CreatePrompt
            End Get
            Set(value As Boolean)
                _sfd.CreatePrompt = value
            End Set
        End Property

        Public Property Title As String
            Get
                Return _sfd.Title
            End Get
            Set(value As String)
                _sfd.Title = value
            End Set
        End Property

        Public Property DefaultExt As String
            Get
                Return _sfd.DefaultExt
            End Get
            Set(value As String)
                _sfd.DefaultExt = value
            End Set
        End Property

        ''' <summary>
        ''' One-based index into the filter pairs, as FileDialog defines it.
        ''' </summary>
        Public Property FilterIndex As Integer
            Get
                Return _sfd.FilterIndex
            End Get
            Set(value As Integer)
                _sfd.FilterIndex = value
            End Set
        End Property

        ''' <summary>
        ''' Modal call; after OK, FileName holds the chosen path.
        ''' </summary>
        Public Function ShowDialog() As DialogResult

            Return _sfd.ShowDialog()

        End Function

    End Class
    ''' <summary>
    ''' Same wrapper pattern for OpenFileDialog, adding multi-select and read-only options.
    ''' </summary>
    Public Class OpenFileDialogEX
        Private _ofd As New OpenFileDialog()
        Public Sub New()
            _ofd.CustomPlaces.Add(PathUtility.FREE_DIR)
            _ofd.CustomPlaces.Add(PathUtility.PCB_DIR)
        End Sub
        Public Sub Reset()
            _ofd.Reset()
        End Sub

        Public Sub CustomPlaces(ByVal dir As String)
            _ofd.CustomPlaces.Add(dir)
        End Sub

        Public Property Filter As String
            Get
                Return _ofd.Filter
            End Get
            Set(value As String)
                ' A text missing from the string table is its key alone: a filter of an odd number
                ' of parts gets all files as its pattern, so the dialog takes it.
                If Not String.IsNullOrEmpty(value) AndAlso value.Split("|"c).Length Mod 2 = 1 Then value &= "|*.*"
                ' Only an odd part count changes the value: "Data|*.dat" stays as it is.
                _ofd.Filter = value
            End Set
        End Property
        Public Property InitialDirectory As String
            Get
                Return _ofd.InitialDirectory
            End Get
            Set(value As String)
                _ofd.InitialDirectory = value
            End Set
        End Property
        Public Property FileName As String
            Get
                Return _ofd.FileName
            End Get
            Set(value As String)
                _ofd.FileName = value
            End Set
        End Property

        ''' <summary>
        ''' After a dialog with Multiselect set, holds every chosen path; otherwise it holds one
        ''' entry at most.
        ''' </summary>
        Public ReadOnly Property FileNames As String()
            Get
                Return _ofd.FileNames
            End Get
        End Property

        Public Property Multiselect As Boolean
            Get
                Return _ofd.Multiselect
            End Get
            Set(value As Boolean)
                _ofd.Multiselect = value
            End Set
        End Property

        Public Property CheckFileExists As Boolean
            Get
                Return _ofd.CheckFileExists
            End Get
            Set(value As Boolean)
                _ofd.CheckFileExists = value
            End Set
        End Property
        Public Property CheckPathExists As Boolean
            Get
                Return _ofd.CheckPathExists
            End Get
            Set(value As Boolean)
                _ofd.CheckPathExists = value
            End Set
        End Property

        Public Property ShowReadOnly As Boolean
            Get
                Return _ofd.ShowReadOnly
            End Get
            Set(value As Boolean)
                _ofd.ShowReadOnly = value
            End Set
        End Property

        Public Property Title As String
            Get
                Return _ofd.Title
            End Get
            Set(value As String)
                _ofd.Title = value
            End Set
        End Property

        Public Property DefaultExt As String
            Get
                Return _ofd.DefaultExt
            End Get
            Set(value As String)
                _ofd.DefaultExt = value
            End Set
        End Property

        Public Property ReadOnlyChecked As Boolean
            Get
                Return _ofd.ReadOnlyChecked
            End Get
            Set(value As Boolean)
                _ofd.ReadOnlyChecked = value
            End Set
        End Property

        Public Property FilterIndex As Integer
            Get
                Return _ofd.FilterIndex
            End Get
            Set(value As Integer)
                _ofd.FilterIndex = value
            End Set
        End Property
        ''' <summary>
        ''' When True, the dialog restores the process's current directory as it closes.
        ''' </summary>
        Public Property RestoreDirectory As Boolean
            Get
                Return _ofd.RestoreDirectory
            End Get
            Set(value As Boolean)
                _ofd.RestoreDirectory = value
            End Set
        End Property

        Public Function ShowDialog() As DialogResult

            Return _ofd.ShowDialog()

        End Function

    End Class

    ''' <summary>
    ''' Derives from CommonDialog, whose ShowDialog calls RunDialog with the owner window handle and
    ''' maps its Boolean result to OK or Cancel.
    ''' </summary>
    Public Class VistaFolderDialog
        Inherits CommonDialog
        Private _downlevelDialog As FolderBrowserDialog
        Private _description As String
        Private _useDectiptionForTitle As Boolean
        Private _selectedPath As String
        Private _rootFolder As Environment.SpecialFolder
        Public Sub New()
            ' When the check fails, a FolderBrowserDialog is created and the properties forward to
            ' it. Otherwise _downlevelDialog stays Nothing, Reset runs, and the properties use
            ' this class's fields.
            If Not IsVistaFolderDialogSupported Then
                _downlevelDialog = New FolderBrowserDialog()
            Else
                Reset()
            End If
        End Sub
        ''' <summary>
        ''' Returns True with no test, so the constructor takes the Reset branch.
        ''' </summary>
        Public ReadOnly Property IsVistaFolderDialogSupported
            Get
                Return True
            End Get

        End Property
        ''' <summary>
        ''' Each of these properties goes to the FolderBrowserDialog when one exists and to the
        ''' matching field otherwise, so a value is read back from the same place it was stored.
        ''' </summary>
        Public Property Description As String
            Get
                If _downlevelDialog IsNot Nothing Then
                    Return _downlevelDialog.Description
                End If
                Return _description
            End Get
            Set(value As String)
                If _downlevelDialog IsNot Nothing Then
                    _downlevelDialog.Description = value
                Else
                    _description = value
                End If
            End Set
        End Property

        Public Property RootFolder As Environment.SpecialFolder
            Get
                If _downlevelDialog IsNot Nothing Then
                    Return _downlevelDialog.RootFolder
                End If
                Return _rootFolder
            End Get
            Set(value As Environment.SpecialFolder)
                If _downlevelDialog IsNot Nothing Then
                    _downlevelDialog.RootFolder = value
                Else
                    _rootFolder = value
                End If
            End Set
        End Property

        Public Property SelectedPath As String
            Get
                If _downlevelDialog IsNot Nothing Then
                    Return _downlevelDialog.SelectedPath
                End If
                Return _selectedPath
            End Get
            Set(value As String)
                If _downlevelDialog IsNot Nothing Then
                    _downlevelDialog.SelectedPath = value
                Else
                    _selectedPath = value
                End If
            End Set
        End Property

        Public Overrides Sub Reset()
        End Sub

        Protected Overrides Function RunDialog(hwndOwner As IntPtr) As Boolean

        End Function

    End Class

End Module
