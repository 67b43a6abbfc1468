' Holds PC_TBL records in an array whose element 0 is a control record with the record count in
' its PNo field, with the records themselves from index 1. Records are read from and written to a
' binary file with the PLC extension, and Add keeps them ordered by PNo, then LNO, through Sort
' and the nested comparer. SaveDatas and BackDatas give a one-level snapshot and restore through
' _backup. SlayCollection reads _datas directly, taking element 0's PNo as the upper index of the
' records.
Imports Common

Namespace FilePackage

	Public Class PcnvCollection : Implements IOpenCollection(Of Common.PC_TBL)

        Friend _datas() As Common.PC_TBL
        ''' <summary>
        ''' Snapshot filled by SaveDatas and copied back by BackDatas; it is Nothing until SaveDatas
        ''' first runs.
        ''' </summary>
        Friend _backup() As Common.PC_TBL

        Public Sub New()
            ReDim_UTILITY.DoReDim(_datas, 0, False)
            _datas(0) = CreateControlData()
        End Sub
        Public Sub Clear() Implements IOpenCollection(Of Common.PC_TBL).Clear
            ReDim_UTILITY.DoReDim(_datas, 0, False)
            _datas(0) = CreateControlData()
        End Sub
        Public Sub Clear(ByVal datas() As Common.PC_TBL)
            ReDim_UTILITY.DoReDim(datas, 0, False)
            datas(0) = CreateControlData()
        End Sub
        Public Function CreateControlData() As Common.PC_TBL
            ' Calls InitializeControlData on the function's implicit return variable, which is
            ' what gets returned without an explicit Return.
            CreateControlData.InitializeControlData()
        End Function

		Public Sub Add( _dt As Common.PC_TBL)
            ' Grows the array by one while keeping existing records, and the count becomes the new
            ' upper index: length 3 (count 2) grows to 4, the record lands at index 3 and PNo
            ' becomes 3.
            ReDim_UTILITY.DoReDim(_datas, _datas.Count, True)
            _datas(_datas.Count - 1) = _dt
            DataCount = _datas.Count - 1
            '場換情報を昇順に並び替える
            Me.Sort()
        End Sub

#Region " DataCount  配列[0]サイズ "
        Public Property DataCount() As Integer
            Get
                Return Me._datas(0).PNo
            End Get
            Set(ByVal Value As Integer)
                Me._datas(0).PNo = Value
            End Set
        End Property
#End Region

		Public Function Clone() As IOpenCollection(Of Common.PC_TBL) Implements IOpenCollection(Of Common.PC_TBL).Clone
			Dim tgt As New PcnvCollection
            ' Copies the whole array, control record included, so the clone's count matches;
            ' _backup is not copied.
            CopyUtility.CloneArray(Me._datas, tgt._datas)
            Return tgt
        End Function

        Public Function Load(ByRef filename As String) As Boolean Implements FilePackage.IOpenCollection(Of Common.PC_TBL).Load
            Return Me.LoadWork(filename, Me._datas)
        End Function
		Public Function LoadWork(ByRef filename As String, ByRef workDatas() As Common.PC_TBL) As Boolean
			Try
				Dim fname As String = FileUtility.ChangeExtention(filename, "PLC")
				' The caller's array is reset to a fresh control record before the existence
				' check, so a missing file leaves it with no records while False is returned.
				ReDim_UTILITY.DoReDim(workDatas, 0, False)
				workDatas(0) = CreateControlData()
				If FileUtility.GetFileExists(fname) = False Then Return False

				' PNo is used as read from the file; Sort relies on it being no greater than the
				' number of records after index 0.
				FileUtility.BinaryGet(Of Common.PC_TBL)(fname, workDatas)
				Return True
			Catch ex As Exception
				MsgBox(ex.Message)
				Return False
			End Try
		End Function

        Public Function Save(ByRef filename As String) As Boolean Implements FilePackage.IOpenCollection(Of Common.PC_TBL).Save
            Try
                Dim fname As String = FileUtility.ChangeExtention(filename, "PLC")
                ' Deleting first means an empty array leaves no PLC file; the written array
                ' includes the control record at index 0.
                FileUtility.FileDelete(fname)
                If 0 < Me._datas.Count Then
                    FileUtility.BinaryPut(fname, _datas)
                End If
                Return True
            Catch ex As Exception
                MsgBox(ex.Message)
                Return False
            End Try
        End Function

        Public Sub Sort()
            Dim c As New PcnvDataComparer
            ' Sorts DataCount elements starting at index 1, leaving the control record in place; a
            ' PNo larger than the records present makes Array.Sort throw.
            Array.Sort(_datas, 1, DataCount, c)
        End Sub

        '-------------------------------------------------------------------------------
        ' データの比較を行う IComparer を実装します。
        '-------------------------------------------------------------------------------
        Private Class PcnvDataComparer : Implements IComparer(Of Common.PC_TBL)
            '-------------------------------------------------------------------------------
            ' 比較用 メソッド
            '-------------------------------------------------------------------------------
            Public Function Compare(ByVal x As Common.PC_TBL, ByVal y As Common.PC_TBL) As Integer Implements IComparer(Of Common.PC_TBL).Compare
                ' Orders by PNo, and by LNO when PNo ties: (PNo 2, LNO 5) sorts before (2, 7),
                ' which sorts before (3, 1).
                If x.PNo < y.PNo Then
                    Return -1
                ElseIf x.PNo > y.PNo Then
                    Return 1
                Else
                    If x.LNO < y.LNO Then
                        Return -1
                    ElseIf x.LNO > y.LNO Then
                        Return 1
                    Else
                        ' 等しい。
                        Return 0
                    End If
                End If
            End Function
        End Class

#Region " SaveDatas() "
        Public Sub SaveDatas()
            CopyUtility.CloneArray(_datas, _backup)
        End Sub

        Public Sub BackDatas()
            CopyUtility.CloneArray(_backup, _datas)
        End Sub
#End Region

        ''' <summary>
        ''' Without preserve every element, the control record included, becomes the default value
        ''' rather than a CreateControlData record; the PNo count is never updated here, so callers
        ''' must set DataCount themselves.
        ''' </summary>
        Public Sub ReDimDatas(ByVal myPreserve As Boolean, ByVal size As Integer)
            If (myPreserve) Then
                ReDim Preserve Me._datas(size)
            Else
                ReDim Me._datas(size)
            End If
        End Sub

	End Class
End Namespace
