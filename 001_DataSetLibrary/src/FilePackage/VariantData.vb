Imports System.Windows.Forms
Namespace FilePackage
''' <summary>
''' Holds every key combination bound to one command. A command can have several alternatives, as
''' UNDO does.
''' </summary>
<Serializable()> _
Public Class KeyData

    ''' <summary>
    ''' Key packs the modifier bits and the key code into one integer, using the Keys flag layout.
    ''' </summary>
    <Serializable()> _
    Public Structure KeySet
        Public Key As Integer
        Public Sub New(ByVal K As Integer)
            Key = K
        End Sub
        Public Sub New(ByVal M As Keys, ByVal K As Keys)
            ' Or combines them, so New KeySet(Keys.Control, Keys.Z) stores the same value as New
            ' KeySet(Keys.Control Or Keys.Z) passed as an integer.
            Key = CType(M, Integer) Or CType(K, Integer)
        End Sub
        ''' <summary>
        ''' Two sets are equal only when the packed integers match exactly, so Ctrl+Z and Z differ.
        ''' </summary>
        Public Shared Operator =(ByVal A As KeySet, ByVal B As KeySet) As Boolean
            If A.Key <> B.Key Then Return False
            Return True
        End Operator
        Public Shared Operator <>(ByVal A As KeySet, ByVal B As KeySet) As Boolean
            If A.Key <> B.Key Then Return True
            Return False
        End Operator
        ''' <summary>
        ''' Removes the Control, Alt and Shift bits in that order and names each one, then names the
        ''' remaining key code with Enum.GetName and joins the parts with " + ". For example,
        ''' Keys.Control Or Keys.Z gives "Control + Z". A modifier-only value such as Keys.Shift
        ''' leaves 0, which is Keys.None, giving "Shift + None".
        ''' </summary>
        Public Function GetString() As String
            Dim Str As New Generic.List(Of String)
            ' And yields an Integer, which converts to True when any bit of the modifier is set.
            If Key And CType(Keys.Control, Integer) Then
                Key -= CType(Keys.Control, Integer)
                Str.Add("Control")
            End If
            If Key And CType(Keys.Alt, Integer) Then
                Key -= CType(Keys.Alt, Integer)
                Str.Add("Alt")
            End If
            If Key And CType(Keys.Shift, Integer) Then
                Key -= CType(Keys.Shift, Integer)
                Str.Add("Shift")
            End If
            Str.Add(System.Enum.GetName(GetType(Keys), Key))
            Return String.Join(" + ", Str.ToArray)
        End Function
    End Structure


    ''' <summary>
    ''' Each integer becomes one KeySet without being checked. An empty array gives an empty Datas,
    ''' and an empty KeyData never compares equal to anything.
    ''' </summary>
    Public Sub New(ByVal InKeys() As Integer)
        Datas = New List(Of KeySet)
        For Each I In InKeys
            Datas.Add(New KeySet(I))
        Next
    End Sub
    Public Sub New(ByVal Modifie As Keys, ByVal InKey As Keys)
        Datas = New List(Of KeySet)
        Datas.Add(New KeySet(Modifie, InKey))
    End Sub
    Public Sub New(ByVal A1 As Keys, ByVal B1 As Keys, ByVal A2 As Keys, ByVal B2 As Keys)
        Datas = New List(Of KeySet)
        Datas.Add(New KeySet(A1, B1))
        Datas.Add(New KeySet(A2, B2))
    End Sub
    ''' <summary>
    ''' This is an overlap test, not full equality: it is True as soon as any combination in DataB
    ''' also appears in DataA. IndexOf compares the KeySet fields through the default Equals, not
    ''' this class's operator. For example, {Ctrl+Z, U} = {U} is True.
    ''' </summary>
    Public Shared Operator =(ByVal DataA As KeyData, ByVal DataB As KeyData) As Boolean
        For Each I In DataB.Datas
            If DataA.Datas.IndexOf(I) > -1 Then Return True
        Next
        Return False
    End Operator
    ''' <summary>
    ''' This is the exact negation of the overlap test above: True only when no combination is
    ''' shared.
    ''' </summary>
    Public Shared Operator <>(ByVal DataA As KeyData, ByVal DataB As KeyData) As Boolean
        For Each I In DataB.Datas
            If DataA.Datas.IndexOf(I) > -1 Then Return False
        Next
        Return True
    End Operator
    Public Datas As Generic.List(Of KeySet)
End Class
''' <summary>
''' Maps command names to their key bindings and saves the whole dictionary to one file with
''' BinaryFormatter. The constructor always calls Load first, so _filename and _KeyCommand are set
''' before any other member is used.
''' </summary>
<Serializable()> _
Public Class CommandData
    Private _filename As String
    Private _KeyCommand As Collections.Generic.IDictionary(Of String, KeyData)
    Public Sub New(ByVal filename As String)
        Load(filename)
    End Sub
    ''' <summary>
    ''' FileMode.Create creates or truncates the file at _filename, which was stored by Load. A
    ''' serialization failure is written to the console and rethrown. The stream is closed in
    ''' Finally either way.
    ''' </summary>
    Public Function Save() As Boolean
        Dim serializer As Runtime.Serialization.Formatters.Binary.BinaryFormatter
        Dim fs As System.IO.FileStream
        fs = New System.IO.FileStream(_filename, System.IO.FileMode.Create)
        serializer = New Runtime.Serialization.Formatters.Binary.BinaryFormatter
        Try
            serializer.Serialize(fs, _KeyCommand)
            fs.Close()
            Return True
        Catch ex As System.Runtime.Serialization.SerializationException
            Console.WriteLine("Failed to serialize. Reason: " & ex.Message)
            Throw
        Finally
            fs.Close()
        End Try
    End Function
    ''' <summary>
    ''' Reads and writes back every public property except the indexer. Each getter goes through
    ''' DefaultSet, so this adds the default binding for any command missing from the dictionary.
    ''' Entries that already exist are only stored again unchanged.
    ''' </summary>
    Public Sub ReLoad()
        Dim property_info_ As Reflection.PropertyInfo()
        Dim tp As Type = GetType(CommandData)
        property_info_ = tp.GetProperties()
        For Each pi As Reflection.PropertyInfo In property_info_
            If pi.Name = "KeyAccess" Then Continue For
            pi.SetValue(Me, pi.GetValue(Me, Nothing), Nothing)
        Next
    End Sub
    ''' <summary>
    ''' Records filename as the target for later saves. A missing or zero-size file starts an empty
    ''' dictionary. Otherwise the dictionary is deserialized from the file. In both cases, every
    ''' named property is then read and written back so commands absent from the data get their
    ''' defaults.
    ''' </summary>
    Public Function Load(ByVal filename As String) As Boolean
        Dim fs As System.IO.FileStream
        _filename = filename
        If Common.FileUtility.GetFileExists(filename) = False OrElse Common.FileUtility.GetFileSize(filename, -1) = 0 Then
            _KeyCommand = New Generic.Dictionary(Of String, KeyData)
            Dim property_info_ As Reflection.PropertyInfo()
            Dim tp As Type = GetType(CommandData)
            property_info_ = tp.GetProperties()
            For Each pi As Reflection.PropertyInfo In property_info_
                If pi.Name = "KeyAccess" Then Continue For
                pi.SetValue(Me, pi.GetValue(Me, Nothing), Nothing)
            Next
            Return True
        End If
        fs = New System.IO.FileStream(filename, System.IO.FileMode.Open)
        Try
            Dim serializer As New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter
            ' The deserializer uses a binder from Common built with the KeyData type.
            serializer.Binder = New Common.SideFileBinder(GetType(KeyData))
            ' The result is cast to Dictionary(Of String, KeyData), so any other stored object
            ' type makes the CType throw.
            _KeyCommand = CType(serializer.Deserialize(fs), Generic.Dictionary(Of String, KeyData))
            Dim property_info_ As Reflection.PropertyInfo()
            Dim tp As Type = GetType(CommandData)
            property_info_ = tp.GetProperties()
            ' Fills in defaults after loading, so a file saved before a command existed still ends
            ' up with a binding for it.
            For Each pi As Reflection.PropertyInfo In property_info_
                If pi.Name = "KeyAccess" Then Continue For
                pi.SetValue(Me, pi.GetValue(Me, Nothing), Nothing)
            Next
            Return True
        Catch ex As System.Runtime.Serialization.SerializationException
            Console.WriteLine("Failed to deserialize. Reason: " & ex.Message)
            Throw
        Finally
            fs.Close()
        End Try
    End Function
    ''' <summary>
    ''' Adds a KeyData built from the given codes only when Key is absent, then returns the stored
    ''' entry. A saved binding therefore always wins over the default. For example,
    ''' DefaultSet("UNDO", Ctrl+Z, U, Ctrl+U) stores three KeySets.
    ''' </summary>
    Private Function DefaultSet(ByVal Key As String, ByVal ParamArray Keys() As Integer) As KeyData
        If _KeyCommand.ContainsKey(Key) = False Then
            _KeyCommand.Add(Key, New KeyData(Keys))
        End If
        Return _KeyCommand(Key)
    End Function
    ''' <summary>
    ''' True when any registered command shares at least one combination with KeyData, using the
    ''' overlap operator. If the binding being tested is already stored under its own command, it
    ''' matches itself.
    ''' </summary>
    Public Function CheckShortcut(ByVal KeyData As DataSetLibrary.FilePackage.KeyData) As Boolean
        For Each Data As KeyData In _KeyCommand.Values
            If Data = KeyData Then Return True
        Next
        Return False
    End Function
    ''' <summary>
    ''' Dictionary access by raw key string. Reading a key that is not present throws
    ''' KeyNotFoundException, and setting one adds or replaces it. Some keys differ from the
    ''' property names, for example EC_PtnRedo uses "EC_PTNREDO", InputStyle uses "ISTYLE" and
    ''' WireBend uses "BEND". Callers must use the string key.
    ''' </summary>
    Default Public Property KeyAccess(ByVal Key As String) As KeyData
        Get
            Return _KeyCommand(Key)
        End Get
        Set(ByVal value As KeyData)
            _KeyCommand(Key) = value
        End Set
    End Property
    ''' <summary>
    ''' Each named property follows the same pattern: the getter returns the stored binding or
    ''' installs the listed defaults, and the setter replaces the entry under the same string key.
    ''' </summary>
    Public Property MONITER_HOME() As KeyData
        Get
            Return DefaultSet("MONITER_HOME", Keys.Home)
        End Get
        Set(ByVal value As KeyData)
            _KeyCommand("MONITER_HOME") = value
        End Set
    End Property
    Public Property MONITER_UP() As KeyData
        Get
            Return DefaultSet("MONITER_UP", Keys.Up)
        End Get
        Set(ByVal value As KeyData)
            _KeyCommand("MONITER_UP") = value
        End Set
    End Property
    Public Property MONITER_LEFT() As KeyData
        Get
            Return DefaultSet("MONITER_LEFT", Keys.Left)
        End Get
        Set(ByVal value As KeyData)
            _KeyCommand("MONITER_LEFT") = value
        End Set
    End Property
    Public Property MONITER_RIGHT() As KeyData
        Get
            Return DefaultSet("MONITER_RIGHT", Keys.Right)
        End Get
        Set(ByVal value As KeyData)
            _KeyCommand("MONITER_RIGHT") = value
        End Set
    End Property
    Public Property MONITER_DOWN() As KeyData
        Get
            Return DefaultSet("MONITER_DOWN", Keys.Down)
        End Get
        Set(ByVal value As KeyData)
            _KeyCommand("MONITER_DOWN") = value
        End Set
    End Property
    ''' <summary>
    ''' Two alternatives, the numeric keypad plus and the main keyboard plus, so either one zooms
    ''' in.
    ''' </summary>
    Public Property MONITER_ZOOMIN() As KeyData
        Get
            Return DefaultSet("MONITER_ZOOMIN", Keys.Add, Keys.Oemplus)
        End Get
        Set(ByVal value As KeyData)
            _KeyCommand("MONITER_ZOOMIN") = value
        End Set
    End Property
    Public Property MONITER_ZOOMOUT() As KeyData
        Get
            Return DefaultSet("MONITER_ZOOMOUT", Keys.Subtract, Keys.OemMinus)
        End Get
        Set(ByVal value As KeyData)
            _KeyCommand("MONITER_ZOOMOUT") = value
        End Set
    End Property
    Public Property MONITER_LINEWIDTH() As KeyData
        Get
            Return DefaultSet("MONITER_LINEWIDTH", Keys.L)
        End Get
        Set(ByVal value As KeyData)
            _KeyCommand("MONITER_LINEWIDTH") = value
        End Set
    End Property
    ''' <summary>
    ''' Two alternatives: H and F5.
    ''' </summary>
    Public Property MONITER_REDRAW() As KeyData
        Get
            Return DefaultSet("MONITER_REDRAW", Keys.H, Keys.F5)
        End Get
        Set(ByVal value As KeyData)
            _KeyCommand("MONITER_REDRAW") = value
        End Set
    End Property
    ''' <summary>
    ''' Two alternatives: Back and Z alone, with no modifier.
    ''' </summary>
    Public Property ENTRY_CLEAR() As KeyData
        Get
            Return DefaultSet("ENTRY_CLEAR", Keys.Back, Keys.Z)
        End Get
        Set(ByVal value As KeyData)
            _KeyCommand("ENTRY_CLEAR") = value
        End Set
    End Property
    Public Property EC_PtnRedo() As KeyData
        Get
            Return DefaultSet("EC_PTNREDO", Keys.Y)
        End Get
        Set(ByVal value As KeyData)
            _KeyCommand("EC_PTNREDO") = value
        End Set
    End Property
    ''' <summary>
    ''' Three alternatives. The ZOOM and UNDO defaults show that one command can carry several
    ''' bindings, and CheckShortcut matches any of them.
    ''' </summary>
    Public Property UNDO() As KeyData
        Get
            Return DefaultSet("UNDO", Keys.Control Or Keys.Z, Keys.U, Keys.Control Or Keys.U)
        End Get
        Set(ByVal value As KeyData)
            _KeyCommand("UNDO") = value
        End Set
    End Property
    Public Property REDO() As KeyData
        Get
            Return DefaultSet("REDO", Keys.Control Or Keys.Y, Keys.R, Keys.Control Or Keys.R)
        End Get
        Set(ByVal value As KeyData)
            _KeyCommand("REDO") = value
        End Set
    End Property
    Public Property Meander() As KeyData
        Get
            Return DefaultSet("MEANDER", Keys.A)
        End Get
        Set(ByVal value As KeyData)
            _KeyCommand("MEANDER") = value
        End Set
    End Property
    ''' <summary>
    ''' The four meander adjust commands use Control plus an arrow, while the MONITER_ commands use
    ''' the bare arrows, so the packed values differ.
    ''' </summary>
    Public Property MeanderGapDown() As KeyData
        Get
            Return DefaultSet("MEANDER_GAPDOWN", Keys.Control Or Keys.Left)
        End Get
        Set(ByVal value As KeyData)
            _KeyCommand("MEANDER_GAPDOWN") = value
        End Set
    End Property
    Public Property MeanderGapUp() As KeyData
        Get
            Return DefaultSet("MEANDER_GAPUP", Keys.Control Or Keys.Right)
        End Get
        Set(ByVal value As KeyData)
            _KeyCommand("MEANDER_GAPUP") = value
        End Set
    End Property
    Public Property MeanderLenUp() As KeyData
        Get
            Return DefaultSet("MEANDER_LENUP", Keys.Control Or Keys.Up)
        End Get
        Set(ByVal value As KeyData)
            _KeyCommand("MEANDER_LENUP") = value
        End Set
    End Property
    Public Property MeanderLenDown() As KeyData
        Get
            Return DefaultSet("MEANDER_LENDOWN", Keys.Control Or Keys.Down)
        End Get
        Set(ByVal value As KeyData)
            _KeyCommand("MEANDER_LENDOWN") = value
        End Set
    End Property
    Public Property MeanderType() As KeyData
        Get
            Return DefaultSet("MEANDER_TYPE", Keys.Control Or Keys.OemBackslash)
        End Get
        Set(ByVal value As KeyData)
            _KeyCommand("MEANDER_TYPE") = value
        End Set
    End Property
    Public Property MeanderAngle() As KeyData
        Get
            Return DefaultSet("MEANDER_ANGLE", Keys.Control Or Keys.Enter)
        End Get
        Set(ByVal value As KeyData)
            _KeyCommand("MEANDER_ANGLE") = value
        End Set
    End Property
    Public Property Inhale() As KeyData
        Get
            Return DefaultSet("INHALE", Keys.P)
        End Get
        Set(ByVal value As KeyData)
            _KeyCommand("INHALE") = value
        End Set
    End Property
    Public Property Grid() As KeyData
        Get
            Return DefaultSet("GRID", Keys.G)
        End Get
        Set(ByVal value As KeyData)
            _KeyCommand("GRID") = value
        End Set
    End Property
    Public Property Swap() As KeyData
        Get
            Return DefaultSet("SWAP", Keys.S)
        End Get
        Set(ByVal value As KeyData)
            _KeyCommand("SWAP") = value
        End Set
    End Property
    ''' <summary>
    ''' Two alternatives: C and Enter.
    ''' </summary>
    Public Property Done() As KeyData
        Get
            Return DefaultSet("DONE", Keys.C, Keys.Enter)
        End Get
        Set(ByVal value As KeyData)
            _KeyCommand("DONE") = value
        End Set
    End Property
    Public Property InputStyle() As KeyData
        Get
            Return DefaultSet("ISTYLE", Keys.Space)
        End Get
        Set(ByVal value As KeyData)
            _KeyCommand("ISTYLE") = value
        End Set
    End Property
    ''' <summary>
    ''' The default is the Shift modifier on its own, packed with no key code.
    ''' </summary>
    Public Property WireBend() As KeyData
        Get
            Return DefaultSet("BEND", Keys.Shift)
        End Get
        Set(ByVal value As KeyData)
            _KeyCommand("BEND") = value
        End Set
    End Property
    Public Property Spin() As KeyData
        Get
            Return DefaultSet("SPIN", Keys.T)
        End Get
        Set(ByVal value As KeyData)
            _KeyCommand("SPIN") = value
        End Set
    End Property
    Public Property Side() As KeyData
        Get
            Return DefaultSet("SIDE", Keys.M)
        End Get
        Set(ByVal value As KeyData)
            _KeyCommand("SIDE") = value
        End Set
    End Property
    Public Property PULL_IN() As KeyData
        Get
            Return DefaultSet("PULL_IN", Keys.Q)
        End Get
        Set(ByVal value As KeyData)
            _KeyCommand("PULL_IN") = value
        End Set
    End Property
    Public Property DRC_ONOFF() As KeyData
        Get
            Return DefaultSet("DRC_ONOFF", Keys.D)
        End Get
        Set(ByVal value As KeyData)
            _KeyCommand("DRC_ONOFF") = value
        End Set
    End Property
    Public Property SelectLayer() As KeyData
        Get
            Return DefaultSet("SelectLayer", Keys.Oemtilde)
        End Get
        Set(ByVal value As KeyData)
            _KeyCommand("SelectLayer") = value
        End Set
    End Property
    Public Property MENU_ESCAPE() As KeyData
        Get
            Return DefaultSet("MENU_ESCAPE", Keys.Escape)
        End Get
        Set(ByVal value As KeyData)
            _KeyCommand("MENU_ESCAPE") = value
        End Set
    End Property
    Public Property MENU_WIRING() As KeyData
        Get
            Return DefaultSet("MENU_WIRING", Keys.Control Or Keys.P)
        End Get
        Set(ByVal value As KeyData)
            _KeyCommand("MENU_WIRING") = value
        End Set
    End Property
    Public Property MENU_DELETE() As KeyData
        Get
            Return DefaultSet("MENU_DELETE", Keys.Delete)
        End Get
        Set(ByVal value As KeyData)
            _KeyCommand("MENU_DELETE") = value
        End Set
    End Property
    ''' <summary>
    ''' No default codes are given, so the stored KeyData has an empty Datas and never matches in
    ''' CheckShortcut until a binding is set.
    ''' </summary>
    Public Property MENU_SELECT() As KeyData
        Get
            Return DefaultSet("MENU_SELECT")
        End Get
        Set(ByVal value As KeyData)
            _KeyCommand("MENU_SELECT") = value
        End Set
    End Property
    Public Property MENU_COPY() As KeyData
        Get
            Return DefaultSet("MENU_COPY", Keys.Control Or Keys.C)
        End Get
        Set(ByVal value As KeyData)
            _KeyCommand("MENU_COPY") = value
        End Set
    End Property
    Public Property MENU_MOVE() As KeyData
        Get
            Return DefaultSet("MENU_MOVE", Keys.Control Or Keys.V)
        End Get
        Set(ByVal value As KeyData)
            _KeyCommand("MENU_MOVE") = value
        End Set
    End Property
    Public Property MENU_MIRROR() As KeyData
        Get
            Return DefaultSet("MENU_MIRROR", Keys.Control Or Keys.M)
        End Get
        Set(ByVal value As KeyData)
            _KeyCommand("MENU_MIRROR") = value
        End Set
    End Property
    Public Property MENU_NEWDATA() As KeyData
        Get
            Return DefaultSet("MENU_NEWDATA", Keys.Control Or Keys.N)
        End Get
        Set(ByVal value As KeyData)
            _KeyCommand("MENU_NEWDATA") = value
        End Set
    End Property
    Public Property MENU_OPENDATA() As KeyData
        Get
            Return DefaultSet("MENU_OPENDATA", Keys.Control Or Keys.O)
        End Get
        Set(ByVal value As KeyData)
            _KeyCommand("MENU_OPENDATA") = value
        End Set
    End Property
    Public Property MENU_SAVE() As KeyData
        Get
            Return DefaultSet("MENU_SAVE", Keys.Control Or Keys.S)
        End Get
        Set(ByVal value As KeyData)
            _KeyCommand("MENU_SAVE") = value
        End Set
    End Property
    ''' <summary>
    ''' The default is Control+X, bound to MENU_END.
    ''' </summary>
    Public Property MENU_END() As KeyData
        Get
            Return DefaultSet("MENU_END", Keys.Control Or Keys.X)
        End Get
        Set(ByVal value As KeyData)
            _KeyCommand("MENU_END") = value
        End Set
    End Property
End Class
End Namespace
