' A builder whose loading always fails: the base Load override shows a message pointing to the
' indexed overload, which returns False.
Namespace FilePackage

	Friend Class PrtUtilityFileBuilder
		Inherits BaseFileBuilder

		Public Overrides Function Load(ByRef myFile As PrimitiveFile) As Boolean
			MsgBox("Load(myFile, index)を使用してください")
			Return False

		End Function


		Public Overloads Function Load(ByRef myFile As PrimitiveFile, ByVal index As Integer) As Boolean
			Return False
		End Function

	End Class


End Namespace
