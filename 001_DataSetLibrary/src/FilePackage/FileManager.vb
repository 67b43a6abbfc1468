' Keeps the open files in a name-keyed, case-insensitive dictionary, tracks one active file and a
' clipboard file, and mirrors registration and activation to the native side through CppFacade. A
' file must be registered (Load or Add) before the Active setter will accept it. Load registers
' the file, activates it and loads its contents, and undoes the registration if the load fails.
' Remove unregisters a file and falls back to the file stored under the empty name.
Namespace FilePackage
	Public Class FileManager
		Implements IDisposable

		''' <summary>
		''' Keyed by PrimitiveFile.Name with OrdinalIgnoreCase, so names differing only in case
		''' count as duplicates.
		''' </summary>
		Private _files As Dictionary(Of String, PrimitiveFile)
		Private _active As PrimitiveFile
		Private _B_FILE_NAME As String
		Private _BRD_PRT As Int16
		Private _clipBoard As PrimitiveFile

		''' <summary>
		''' アクティブなファイルを取得または設定します。
		''' </summary>
		''' <value></value>
		''' <returns></returns>
		''' <remarks></remarks>
		Public Property Active() As PrimitiveFile
			Get
				Return _active
			End Get
			Set(ByVal value As PrimitiveFile)
				' Nothing clears the active file and tells the native side with an empty name. A
				' registered file becomes active, its name is kept in B_FILE_NAME, and
				' CppPutAllCommand is called. An unregistered file only raises a message and
				' leaves the active file unchanged.
				If value Is Nothing Then
					_active = Nothing
					DataSet.Instance.CppFacade.CppSetActiveFile("")
				ElseIf _files.ContainsKey(value.Name) Then
					_active = value
					Me._B_FILE_NAME = value.Name
					DataSet.Instance.CppFacade.CppSetActiveFile(value.Name)
					DataSet.Instance.CppFacade.CppPutAllCommand()
				Else
					'アクティブにしたいファイルのAddを忘れている場合
					MsgBox("FileManagerにAddしてから、Activeにしてください")
				End If
			End Set
		End Property
		Public Property B_FILE_NAME() As String
			Get
				Return _B_FILE_NAME
			End Get
			Set(ByVal value As String)
				_B_FILE_NAME = value

			End Set
		End Property
		Public Property BRD_PRT() As Int16
			Get
				Return _BRD_PRT
			End Get
			Set(ByVal value As Int16)
				_BRD_PRT = value
			End Set
		End Property
		Public Property ClipBoard() As PrimitiveFile
			Get
				Return _clipBoard
			End Get
			Set(ByVal cliipBoard As PrimitiveFile)
				' The previous clipboard file is disposed before it is replaced.
				If _clipBoard IsNot Nothing Then
					_clipBoard.Dispose()
				End If
				_clipBoard = cliipBoard
			End Set
		End Property


		Friend Sub New()
			_files = New Dictionary(Of String, PrimitiveFile)(StringComparer.OrdinalIgnoreCase)
			_active = Nothing
			_B_FILE_NAME = ""
			_clipBoard = Nothing
		End Sub

		''' <summary>
		''' Fileをロードし、ファイル管理に追加し、リソース管理に追加し、アクティブにする
		''' </summary>
		''' <param name="myFile">ロード対象のPrimitiveFile</param>
		''' <returns></returns>
		''' <remarks></remarks>
		Public Function Load(ByVal myFile As PrimitiveFile, _
						ByVal Owner As Integer, ByVal Child As Integer, _
						Optional ByVal Dl As Integer = 0) As Boolean

			' A name already registered returns False without touching the file or the active
			' state.
			If _files.ContainsKey(myFile.Name) Then
				Return False
			End If

			myFile.ParentName = ""

			If myFile.Name <> "" Then


				Dim path As String = Common.FileUtility.GetFilePath(Common.FileUtility.GetFilePath(myFile.Name))
				Dim name As String = path & "\" & _
										Common.FileUtility.GetFileName(path) & _
										".PCB"

				If Common.FileUtility.GetFileExists(name) = True Then
					myFile.ParentName = name
				End If
			End If



			' Registration has to come before any Active assignment below, because the setter
			' rejects names missing from _files.
			_files.Add(myFile.Name, myFile)
			DataSet.Instance.CppFacade.CppAddFile(myFile.Name)
			DataSet.Instance.CppFacade.CppBoardListAdd(myFile.Name)
			DataSet.Instance.CppFacade.CppSetChild(Owner, Child)


			' Dl = 1, and a file with an empty name, both become active without calling
			' myFile.Load.
			If Dl = 1 Then
				myFile.parentName = DataSet.ActiveBoardFile.Name
				Active = myFile


				Return True
			End If

			If myFile.Name = "" Then
				Active = myFile
				Return True
			End If


			If True Then

				' The parent is the active board file's name, read before Active switches to
				' myFile.
				myFile.parentName = DataSet.ActiveBoardFile.Name
				Active = myFile
				If myFile.Load = True Then
					Return True

				Else
					' Unregisters the failed file and activates the empty-name file if there is
					' one; the file is then disposed.
					Remove(myFile)
					myFile.Dispose()
					Return False


				End If

			End If

		End Function

		''' <summary>
		'''  ファイル名を頭に構造体群に対する操作をアクティブかどうかに依らない操作に
		'''  変更しました。これにより改修の範囲が最小限になります。
		''' </summary>
		''' <param name="myFile">消去するファイル</param>
		Public Sub Remove(ByRef myFile As PrimitiveFile)

			' Active is read here; with no active file there is nothing to clear.
			If Active IsNot Nothing AndAlso Active.Name = myFile.Name Then
				Active = Nothing
			End If

			_files.Remove(myFile.Name)
			DataSet.Instance.CppFacade.CppRemoveFile(myFile.Name)

			' Falls back to the file under the empty name; if there is none, Find returns Nothing
			' and the setter clears the active file.
			Active = Find("")

		End Sub

		''' <summary>
		''' ファイルを追加します。
		''' アクティブにします。
		''' </summary>
		''' <param name="myFile"></param>
		Public Sub Add(ByRef myFile As PrimitiveFile)
			If _files.ContainsKey(myFile.Name) Then
				Return
			End If

			_files.Add(myFile.Name, myFile)
			' Sets _active directly, bypassing the setter, so no Cpp calls are made and
			' B_FILE_NAME is not updated.
			_active = myFile
		End Sub

		Public Sub Add(ByRef myFile As PrimitiveFile, _
						ByVal Owner As Integer, ByVal Child As Integer)
			If _files.ContainsKey(myFile.Name) Then
				Return
			End If

			_files.Add(myFile.Name, myFile)
			DataSet.Instance.CppFacade.CppAddFile(myFile.Name)
			DataSet.Instance.CppFacade.CppBoardListAdd(myFile.Name)
			DataSet.Instance.CppFacade.CppSetChild(Owner, Child)
			' Registers with the native side, but like the other overload it does not notify it of
			' the activation.
			_active = myFile
		End Sub

		Public Function Find(ByRef myName As String) As PrimitiveFile
			Dim ret As PrimitiveFile = Nothing
			If _files.TryGetValue(myName, ret) Then
				Return ret
			Else
				Return Nothing
			End If
		End Function


		' IDisposable
		Private disposedValue As Boolean = False        ' 重複する呼び出しを検出するには
		Protected Overridable Sub Dispose(ByVal disposing As Boolean)
			If Not Me.disposedValue Then
				' Files in the dictionary are only dropped, not disposed; only the clipboard file
				' is disposed here.
				_files.Clear()
				If _clipBoard IsNot Nothing Then
					_clipBoard.Dispose()
				End If
			End If
			Me.disposedValue = True
		End Sub

#Region " IDisposable Support "
		' Visual Basic はこのコードを正しく実装するために追加されました。
		Public Sub Dispose() Implements IDisposable.Dispose
			' このコードを変更しないでください。クリーンアップ コードを上の Dispose(ByVal disposing As Boolean) に記述します。
			Dispose(True)
			GC.SuppressFinalize(Me)
		End Sub
#End Region

	End Class

End Namespace
