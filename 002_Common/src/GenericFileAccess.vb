' Reads and writes fixed-layout structures, one at a time or as arrays, through the Visual Basic
' file-number functions FileOpen, FileGet, FilePut and FileClose. Declare_UTILITY copies arrays
' element by element between IDeclareInterface types and fixed-array structures.
' GenericFileAccessBase writes ItemType just as it is laid out. GenericFileAccessFix stores each
' item as an ItemType_IO, converting with ToAccessData before writing and FromAccessData after
' reading. Methods that take a file name open, transfer and close within the call, while GetData
' and PutData need a file already opened with Open and use the file number in Number; Mode is
' shared state that most whole-file methods leave at Binary.
Imports System.IO

Public Module Declare_UTILITY
	Public Interface IDeclareInterface(Of ManagedType As {IFixedArrayInterface})
		Sub ToManagedData(ByRef toData As ManagedType)
		Sub FromManagedData(ByRef fromData As ManagedType)
	End Interface

	''' <summary>
	''' Sizes toDatas to the length of fromDatas, then each source element fills the target element
	''' at the same index.
	''' </summary>
	Public Sub ToManagedData(Of FromType As {IDeclareInterface(Of ToType)}, ToType As {Structure, IFixedArrayInterface})( _
		ByRef fromDatas() As FromType, ByRef toDatas() As ToType)

		ReDim_UTILITY.DoReDim(toDatas, fromDatas.GetLength(0) - 1, True)
		For i As Integer = 0 To fromDatas.GetLength(0) - 1 Step 1
			fromDatas(i).ToManagedData(toDatas(i))
		Next
	End Sub

	Public Sub FromManagedData(Of FromType As {Structure, IFixedArrayInterface}, ToType As {IDeclareInterface(Of FromType)})( _
		ByRef fromDatas() As FromType, ByRef toDatas() As ToType)

		' Unlike ToManagedData, a plain ReDim discards whatever toDatas held before each element
		' is filled.
		ReDim toDatas(fromDatas.GetLength(0) - 1)
		For i As Integer = 0 To fromDatas.GetLength(0) - 1 Step 1
			toDatas(i).FromManagedData(fromDatas(i))
		Next
	End Sub
End Module

Friend Class GenericFileAccessBase(Of ItemType As {Structure, IFixedArrayInterface})
	''' <summary>
	''' isOpened treats a fileNumber of -1 as no open file; Mode starts as Random, where Open passes
	''' an item length as the record length.
	''' </summary>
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

	''' <summary>
	''' In Random mode the record length is Len of the initialized Value, so record numbers in
	''' GetData and PutData count whole items; other modes open with no record length. Value is a
	''' copy, so initializing it leaves the caller's item unchanged.
	''' </summary>
	Public Overridable Sub Open(ByRef FileName As String, ByVal Value As ItemType)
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
	End Sub

	''' <summary>
	''' Reads one record at a time in Binary mode on its own file number, so Mode and Number are not
	''' touched.
	''' </summary>
	Public Overridable Sub GetAllData_Rec(ByVal FileName As String, ByRef Values() As ItemType)
		Dim i As Integer
		Dim inFl As Integer
		Dim DataNum As Integer
		Dim readSize As Integer

		Dim fInfo As FileInfo

		' Gives Values an element at index 0 so Len(Values(0)) can measure a record; a missing
		' file returns with that single default element.
		ReDim_UTILITY.DoReDim(Values, 0, False)

		fInfo = New FileInfo(FileName)
		If fInfo.Exists = False Then
			Return
		End If

		' CInt rounds the quotient: a 1000-byte file of 64-byte records gives 15.625, so 16 slots.
		DataNum = CInt(FileUtility.GetFileSize(FileName, -1) / Len(Values(0)))
		If DataNum = 0 Then
			Return
		Else
			ReDim_UTILITY.DoReDim(Values, DataNum - 1, False)
		End If

		LapStart()

		inFl = FreeFile()
		i = 0
		' Any failure, including running past the end of Values, ends the loop without an error;
		' Finally then resizes Values to the i records read so far.
		Try
			FileOpen(inFl, FileName, OpenMode.Binary)
			readSize = FileUtility.GetFileSize(FileName, -1)
			' Seek returns the 1-based position of the next byte: in a 128-byte file of 64-byte
			' records it reads at 1 and 65 and stops at 129.
			Do While Seek(inFl) < readSize
				FileGet(inFl, Values(i))
				i += 1
			Loop
		Catch OutOfIndexE As System.Exception
		Finally
			FileClose(inFl)
			' When nothing was read, Math.Max keeps one element rather than an upper bound of -1.
			ReDim_UTILITY.DoReDim(Values, Math.Max(i - 1, 0), True)
		End Try

		LapStop("Get_" & FileName)
	End Sub

	''' <summary>
	''' Fills the whole array with a single FileGet; errors are swallowed after closing, leaving
	''' Values at its computed size.
	''' </summary>
	Public Overridable Sub GetAllData(ByVal FileName As String, ByRef Values() As ItemType)
		Dim DataNum As Integer
		Dim fInfo As FileInfo


		ReDim_UTILITY.DoReDim(Values, 0, False)
		' An empty name returns with one default element.
		If FileName = "" Then
			Return
		End If

		fInfo = New FileInfo(FileName)
		If fInfo.Exists = False Then
			Return
		End If

		DataNum = CInt(FileUtility.GetFileSize(FileName, -1) / Len(Values(0)))
		If DataNum = 0 Then
			Return
		Else
			ReDim_UTILITY.DoReDim(Values, DataNum - 1, False)
		End If

		LapStart()

		' Mode stays Binary afterwards, so a later Open on this object opens without a record
		' length.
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

		LapStop("Get_" & FileName)
	End Sub

	''' <summary>
	''' Uses whatever Mode is current: record 1 in Random mode and byte 1 in Binary mode both start
	''' at the file's beginning. Open errors are swallowed here.
	''' </summary>
	Public Overridable Sub GetAllData(ByVal FileName As String, ByRef Value As ItemType)

		LapStart()

		Value.Initialize()
		Try
			Open(FileName, Value)
			GetData(Value, 1)
			Close()
		Catch e As System.Exception
			Close()
		End Try

		LapStop("Get_" & FileName)
	End Sub

	''' <summary>
	''' Needs a file opened with Open; errors appear in a message box and are not raised, so the
	''' caller cannot tell a failed read from a good one.
	''' </summary>
	Public Overridable Sub GetData(ByRef Value As ItemType, ByVal RecordNumber As Integer)
		Try
			Value.Initialize()
			FileGet(Me.Number, Value, RecordNumber)
		Catch GD As System.Exception
			MsgBox(GD.Message)
		End Try
	End Sub

	''' <summary>
	''' Deleting first matters because writing over a longer file would leave trailing bytes that a
	''' later read counts as extra records; errors close the file and are rethrown.
	''' </summary>
	Public Overridable Sub PutAllData(ByVal FileName As String, ByRef Values() As ItemType)

		If Values Is Nothing Then Return

		LapStart()

		Me.Mode = OpenMode.Binary
		Try
			If File.Exists(FileName) Then File.Delete(FileName)
			Open(FileName, New ItemType)
			FilePut(Me.Number, Values)
			Close()
		Catch e1 As System.Exception
			Close()
			Throw
		End Try

		LapStop("Put_" & FileName)
	End Sub

	''' <summary>
	''' Writes at position 1 without deleting, so a longer existing file keeps its bytes past the
	''' first item; open errors are swallowed.
	''' </summary>
	Public Overridable Sub PutAllData(ByVal FileName As String, ByRef Value As ItemType)

		LapStart()

		Me.Mode = OpenMode.Binary
		Try
			Open(FileName, Value)
			PutData(Value, 1)
			Close()
		Catch e As System.Exception
			Close()
		End Try

		LapStop("Put_" & FileName)
	End Sub

	Public Overridable Sub PutData(ByRef Value As ItemType, ByVal RecordNumber As Integer)
		Try
			FilePut(Me.Number, (Value), RecordNumber)
		Catch PD As System.Exception
			MsgBox(PD.Message)
		End Try
	End Sub
End Class

''' <summary>
''' Items are converted to ItemType_IO for every transfer, so the file layout and record size are
''' those of ItemType_IO.
''' </summary>
Friend Class GenericFileAccessFix(Of ItemType As {Structure, IFixedArrayInterface}, ItemType_IO As {Structure, IFixedArrayFileIO(Of ItemType)})
	Inherits GenericFileAccessBase(Of ItemType)

	''' <summary>
	''' Scratch record: its length sets the record size and the record count, and GetData and
	''' PutData convert through it, so each of those calls overwrites it.
	''' </summary>
	Private AccessData As ItemType_IO

	Public Sub New()
		AccessData.Initialize()
	End Sub

	''' <summary>
	''' Value is ignored; the file is always opened with the ItemType_IO record length.
	''' </summary>
	Public Overrides Sub Open(ByRef FileName As String, ByVal Value As ItemType)
		Open(FileName, Me.AccessData)
	End Sub
	Public Overloads Sub Open(ByRef FileName As String, ByVal Value As ItemType_IO)
		Me.Number = FreeFile()
		If Me.Mode = OpenMode.Random Then
			Value.Initialize()
			FileOpen(Me.Number, FileName, Me.Mode, Me.AccessMode, OpenShare.Default, Len(Me.AccessData))
		Else
			FileOpen(Me.Number, FileName, Me.Mode, Me.AccessMode, OpenShare.Default)
		End If
	End Sub

	''' <summary>
	''' Unlike the base method, a missing or empty file returns without resizing Values, so the
	''' caller's array stays as it was.
	''' </summary>
	Public Overrides Sub GetAllData(ByVal FileName As String, ByRef Values() As ItemType)
		Dim DataNum As Integer, i As Integer
		Dim fInfo As FileInfo
		Dim FileVals() As ItemType_IO

		fInfo = New FileInfo(FileName)
		If fInfo.Exists = False Then
			Return
		End If

		DataNum = CInt(FileUtility.GetFileSize(FileName, -1) / Len(Me.AccessData))
		If DataNum = 0 Then Return

		LapStart()

		ReDim_UTILITY.DoReDim(Values, DataNum - 1, False)
		' ReDim gives FileVals an array, which DoReDim then resizes to DataNum elements.
		ReDim FileVals(0)
		ReDim_UTILITY.DoReDim(FileVals, DataNum - 1, False)

		Me.Mode = OpenMode.Binary
		Try
			Open(FileName, FileVals(0))
			FileGet(Me.Number, FileVals)
			' If a conversion fails part-way, the exception is swallowed and later elements of
			' Values stay unconverted.
			For i = 0 To DataNum - 1 Step 1
				FileVals(i).FromAccessData(Values(i))
			Next i
			Close()
		Catch e As System.Exception
			Close()
		End Try

		LapStop("Get_" & FileName)
	End Sub

	''' <summary>
	''' Declared Overloads, not Overrides; it sets Binary mode, so one ItemType_IO is read from byte
	''' 1 and converted into Value.
	''' </summary>
	Public Overloads Sub GetAllData(ByVal FileName As String, ByRef Value As ItemType)
		LapStart()

		Value.Initialize()
		Dim FileVal As ItemType_IO
		FileVal.Initialize()

		Me.Mode = OpenMode.Binary
		Try
			Open(FileName, FileVal)
			FileGet(Me.Number, FileVal)
			FileVal.FromAccessData(Value)
			Close()
		Catch e As System.Exception
			Close()
		End Try

		LapStop("Get_" & FileName)
	End Sub

	''' <summary>
	''' Reads record RecordNumber into AccessData and converts it into Value.
	''' </summary>
	Public Overrides Sub GetData(ByRef Value As ItemType, ByVal RecordNumber As Integer)
		Try
			Value.Initialize()
			FileGet(Me.Number, AccessData, RecordNumber)
			AccessData.FromAccessData(Value)
		Catch GD As System.Exception
			MsgBox(GD.Message)
		End Try
	End Sub

	''' <summary>
	''' All items are converted before the file is deleted, so a failed conversion leaves the
	''' existing file in place.
	''' </summary>
	Public Overrides Sub PutAllData(ByVal FileName As String, ByRef Values() As ItemType)
		If Values Is Nothing Then Return

		LapStart()

		Dim FileVals(0) As ItemType_IO

		ReDim_UTILITY.DoReDim(FileVals, Values.GetLength(0) - 1, False)

		For i As Integer = 0 To Values.GetLength(0) - 1
			FileVals(i).ToAccessData(Values(i))
		Next i

		Me.Mode = OpenMode.Binary
		Try
			If File.Exists(FileName) Then File.Delete(FileName)
			Open(FileName, New ItemType_IO)
			FilePut(Me.Number, FileVals)
			Close()
		Catch e As System.Exception
			Close()
			Throw
		End Try

		LapStop("Put_" & FileName)
	End Sub

	''' <summary>
	''' ToAccessData fills the shared AccessData from Value before it is written at RecordNumber.
	''' </summary>
	Public Overrides Sub PutData(ByRef Value As ItemType, ByVal RecordNumber As Integer)
		Try
			AccessData.ToAccessData(Value)
			FilePut(Me.Number, AccessData, RecordNumber)
		Catch PD As System.Exception
			MsgBox(PD.Message)
		End Try
	End Sub
End Class
