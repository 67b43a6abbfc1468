' Loads, saves and copies Visible_Lay records kept in a binary file with the VSW extension.
' Element 0 is a control record whose LayOn(0) holds the record count, and the records start at
' index 1. LoadWork cleans each record's Pname and trims the array to that count. FromArray and
' ReDimDatas keep the same count in step when the array is replaced or resized.
Imports Common

Namespace FilePackage

	Public Class VLayerCollection : Implements FilePackage.IOpenCollection(Of Common.Visible_Lay)

        Friend _datas() As Common.Visible_Lay

        Public Sub New()
            ReDim_UTILITY.DoReDim(_datas, 0, False)
            _datas(0) = CreateControlData()
        End Sub
        Public Sub Clear() Implements FilePackage.IOpenCollection(Of Common.Visible_Lay).Clear
            ReDim_UTILITY.DoReDim(_datas, 0, False)
            _datas(0) = CreateControlData()
        End Sub
        Public Function CreateControlData() As Common.Visible_Lay
            ' Initializes the implicit return variable, which is then returned as the fresh
            ' control record.
            CreateControlData.InitializeControlData()
        End Function

#Region " DataCount  配列[0]サイズ "
        Public Property DataCount() As Integer
            Get
                Return Me._datas(0).LayOn(0)
            End Get
            Set(ByVal Value As Integer)
                Me._datas(0).LayOn(0) = Value
            End Set
        End Property
#End Region

		Public Function LoadWork(ByRef filename As String, ByRef myDatas() As Common.Visible_Lay) As Boolean
			Try
				FileUtility.BinaryGet(Of Common.Visible_Lay)(FileUtility.ChangeExtention(filename, "VSW"), myDatas)

				Dim Zoku As String
				' Each Pname after the header is trimmed; when it is longer than one character,
				' embedded null characters become spaces and it is trimmed again, so "AB" followed
				' by two nulls becomes "AB".
				For i As Integer = 1 To myDatas.Count - 1
					Zoku = Trim(myDatas(i).Pname)
					If Len(Zoku) > 1 Then
						For j As Integer = 1 To Len(Zoku)
							If Mid(Zoku, j, 1) = vbNullChar Then Mid(Zoku, j, 1) = " "
						Next
						Zoku = Trim(Zoku)
					End If
					myDatas(i).Pname = Zoku
				Next

				' Records beyond the count are dropped, so 11 elements with LayOn(0) = 6 are cut
				' back to indices 0 to 6; a count larger than the records read leaves the array
				' unchanged.
				If myDatas.Count - 1 > myDatas(0).LayOn(0) Then
					ReDim_UTILITY.DoReDim(myDatas, myDatas(0).LayOn(0), True)
				End If
				Return True
			Catch ex As Exception
				MsgBox(ex.Message)
				Return False
			End Try
		End Function
		Public Function Load(ByRef filename As String) As Boolean Implements FilePackage.IOpenCollection(Of Common.Visible_Lay).Load
			Try
				Return Me.LoadWork(filename, _datas)
			Catch ex As Exception
				MsgBox(ex.Message)
				Return False
			End Try
		End Function

		Public Function SaveWork(ByRef filename As String, ByRef myDatas() As Common.Visible_Lay) As Boolean
			Try
				Dim fname As String = FileUtility.ChangeExtention(filename, "VSW")
				' Deleting first means an empty array leaves no VSW file; otherwise the whole
				' array, control record included, is written.
				FileUtility.FileDelete(fname)
				If 0 < myDatas.Count Then
					FileUtility.BinaryPut(fname, _
										  myDatas)
				End If
				Return True
			Catch ex As Exception
				MsgBox(ex.Message)
				Return False
			End Try
		End Function
		Public Function Save(ByRef filename As String) As Boolean Implements FilePackage.IOpenCollection(Of Common.Visible_Lay).Save
			Return SaveWork(filename, _datas)
		End Function

        Public Function Clone() As IOpenCollection(Of Common.Visible_Lay) Implements IOpenCollection(Of Common.Visible_Lay).Clone
            Dim tgt As New VLayerCollection
            CopyUtility.CloneArray(Me._datas, tgt._datas)
            Return tgt
        End Function

        Public Sub FromArray(ByRef myDatas() As Common.Visible_Lay)
            ' Copies the control record and LayOn(0) records, so the source must hold at least
            ' LayOn(0) + 1 elements; each Pname is trimmed on the way.
            ReDim_UTILITY.DoReDim(Me._datas, myDatas(0).LayOn(0), False)
            For i As Integer = 0 To myDatas(0).LayOn(0)
                Me._datas(i) = myDatas(i)
                Me._datas(i).Pname = Trim(Me._datas(i).Pname)
            Next
        End Sub
        Public Sub ReDimDatas(ByVal myPreserve As Boolean, ByVal size As Integer)
            Common.ReDim_UTILITY.DoReDim(myPreserve, Me._datas, size)
            ' The count is set one below size: ReDimDatas(True, 5) leaves LayOn(0) = 4.
            Me._datas(0).LayOn(0) = size - 1
        End Sub
    End Class
End Namespace
