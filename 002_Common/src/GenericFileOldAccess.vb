' Loads and saves data held on disk in an older layout, ItemType_IO, while callers work with the
' current ItemType. OldArray converts with VerUpData after reading and VerDownData before writing,
' and passes ItemType_IO values to GenericFileOldAccessFix for the file work. Each whole-file
' accessor call opens, transfers and closes, so OldArray needs no open or close of its own.
Imports System.IO

Public Class OldArray(Of ItemType As {Structure, IFixedArrayInterface}, ItemType_IO As {Structure, IFixedOldArrayInterface(Of ItemType)})

Private fileAccessor As New GenericFileOldAccessFix(Of ItemType, ItemType_IO)

Public Sub New()

End Sub

''' <summary>
''' If the file is missing, FileVal stays initialized and its VerUpData result is returned.
''' </summary>
Public Overloads Sub Open(ByRef FileName As String, ByRef OutData As ItemType)
	Dim FileVal As ItemType_IO
	fileAccessor.GetAllData(FileName, FileVal)
	OutData = FileVal.VerUpData()
End Sub

Public Overloads Sub Open(ByRef FileName As String, ByRef OutDatas() As ItemType)

	' FileVals starts empty: an empty name leaves OutDatas with no elements, while a missing file
	' gives one element converted from a default record.
	Dim FileVals(-1) As ItemType_IO
	fileAccessor.GetAllData(FileName, FileVals)
	ReDim_UTILITY.DoReDim(OutDatas, FileVals.Length - 1, False)

	For i As Integer = 0 To FileVals.Length - 1 Step 1
		OutDatas(i).Initialize()
		OutDatas(i) = FileVals(i).VerUpData()
	Next i

End Sub
Public Overloads Sub Save(ByRef FileName As String, ByRef InData As ItemType)
	Dim FileVal As ItemType_IO
	FileVal.VerDownData(InData)
	fileAccessor.PutAllData(FileName, FileVal)
End Sub
Public Overloads Sub Save(ByRef FileName As String, ByRef InDatas() As ItemType)

	' Every record is converted first, so the array is written in one accessor call.
	Dim FileVals(InDatas.Length - 1) As ItemType_IO
	For i As Integer = 0 To InDatas.Length - 1 Step 1
		FileVals(i).VerDownData(InDatas(i))
	Next i
	fileAccessor.PutAllData(FileName, FileVals)

End Sub
End Class


Friend Class GenericFileOldAccessFix(Of ItemType As {Structure, IFixedArrayInterface}, ItemType_IO As {Structure, IFixedOldArrayInterface(Of ItemType)})
Private fileNumber As Integer = -1, fileMode As OpenMode = OpenMode.Random
Private fileAccessMode As OpenAccess = OpenAccess.Default

Protected Property Number() As Integer
	Set(ByVal Value As Integer)
		fileNumber = Value
	End Set
	Get
		Return fileNumber
	End Get
End Property

Public Function isOpened() As Boolean
	If Me.Number = -1 Then
		Return False
	End If
	Return True
End Function

Public Property Mode() As OpenMode
	Set(ByVal Value As OpenMode)
		fileMode = Value
	End Set
	Get
		Return fileMode
	End Get
End Property

Public Property AccessMode() As OpenAccess
	Set(ByVal Value As OpenAccess)
		fileAccessMode = Value
	End Set
	Get
		Return fileAccessMode
	End Get
End Property

Public Sub New()
End Sub

Public Overridable Sub Open(ByRef FileName As String, ByVal Value As ItemType_IO)
	Me.Number = FreeFile()
	If Me.Mode = OpenMode.Random Then
		Value.Initialize()
		FileOpen(Me.Number, FileName, Me.Mode, Me.AccessMode, OpenShare.Default, Len(Value))
	Else
		FileOpen(Me.Number, FileName, Me.Mode, Me.AccessMode, OpenShare.Default)
	End If
End Sub

Public Overridable Sub Close()
	FileClose(Me.Number)
	' Resetting Number makes isOpened report False after closing.
	Me.Number = -1
End Sub

Public Overridable Sub GetAllData(ByVal FileName As String, ByRef Values() As ItemType_IO)
	Dim DataNum As Integer

	' An empty name returns leaving Values as passed in.
	If FileName = "" Then
		Return
	End If
	ReDim Values(0)

	Dim fInfo As FileInfo
	fInfo = New FileInfo(FileName)
	If fInfo.Exists = False Then
		Return
	End If

	' A 100-byte file with 40-byte records gives 2.5, which CInt rounds to 2, so Values gets two
	' default elements.
	DataNum = CInt(FileUtility.GetFileSize(FileName, -1) / Len(Values(0)))

	If DataNum = 0 Then
		Return
	Else
		ReDim Values(DataNum - 1)
	End If

	LapStart()

	' Reads only when the size is an exact multiple of the record length: in the 100-byte case,
	' 100 Mod 40 is 20, so the two default elements are returned unread.
	If FileUtility.GetFileSize(FileName, -1) Mod Len(Values(0)) = 0 Then
		Me.Mode = OpenMode.Binary
		Try
			Open(FileName, Values(0))
			FileGet(Me.Number, Values)
			Close()
		Catch e1 As EndOfStreamException
			Close()
		Catch e2 As System.Exception
			Close()
		End Try
	End If

	LapStop("Get_" & FileName)
End Sub

Public Overridable Sub GetAllData(ByVal FileName As String, ByRef Value As ItemType_IO)

	LapStart()

	Value.Initialize()
	' A missing file returns the initialized Value without opening anything.
	If Not File.Exists(FileName) Then
		LapStop("Get_" & FileName)
		Return
	End If
	Try
		Open(FileName, Value)
		GetData(Value, 1)
		Close()
	Catch e As System.Exception
		Close()
	End Try

	LapStop("Get_" & FileName)
End Sub

Public Overridable Sub GetData(ByRef Value As ItemType_IO, ByVal RecordNumber As Integer)
	Try
		Value.Initialize()
		FileGet(Me.Number, Value, RecordNumber)
	Catch GD As System.Exception
		MsgBox(GD.Message)
	End Try
End Sub

Public Overridable Sub PutAllData(ByVal FileName As String, ByRef Values() As ItemType_IO)

	If Values Is Nothing Then Return
	' Writing an empty byte array creates or truncates the file, so a shorter array leaves no
	' bytes from a longer earlier one; a failure here is raised before any timing starts.
	File.WriteAllBytes(FileName, New Byte() {})

	LapStart()

	Me.Mode = OpenMode.Binary
	Try
		Open(FileName, New ItemType_IO)
		FilePut(Me.Number, Values)
		Close()
	Catch e1 As System.Exception
		Close()
		Throw
	End Try

	LapStop("Put_" & FileName)
End Sub

Public Overridable Sub PutAllData(ByVal FileName As String, ByRef Value As ItemType_IO)

	LapStart()

	Me.Mode = OpenMode.Binary
	Try
		Open(FileName, Value)
		PutData(Value, 1)
		Close()
	Catch e As System.Exception
		Close()
		' Open and write errors are rethrown after closing, though PutData's own failures only
		' show a message box.
		Throw
	End Try

	LapStop("Put_" & FileName)
End Sub

Public Overridable Sub PutData(ByRef Value As ItemType_IO, ByVal RecordNumber As Integer)
	Try
		FilePut(Me.Number, Value, RecordNumber)
	Catch PD As System.Exception
		MsgBox(PD.Message)
	End Try
End Sub
End Class
