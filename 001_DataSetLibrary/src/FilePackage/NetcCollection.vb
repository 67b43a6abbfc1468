' Loads, saves, sorts and clones a collection of NETCOLOR records kept in a binary file with the
' COL extension. The base collection's array keeps a control record at index 0 whose col field
' holds the record count, and the records proper start at index 1. Load reads through LoadWork
' into a scratch array and hands it to FromArray, while Save goes the other way through ToArray
' and SaveWork. Sort and Clone both leave index 0 out.
Imports Common

Namespace FilePackage
	Public Class NetcCollection : Inherits FileDataCollection(Of Common.NETCOLOR_MODULE.NETCOLOR)

        ''' <summary>
        ''' The count lives in the control record, so element 0 must exist before this is read or
        ''' set.
        ''' </summary>
        Public Overrides Property DataCount() As Integer
            Get
                Return Me._datas(0).col
            End Get
            Set(ByVal Value As Integer)
                Me._datas(0).col = Value
            End Set
        End Property
        Public Overloads Function LoadWork(ByRef filename As String, ByRef myDatas() As Common.NETCOLOR_MODULE.NETCOLOR) As Boolean
            Try
                ReDim_UTILITY.DoReDim(myDatas, 0, False)
                FileUtility.BinaryGet(Of Common.NETCOLOR_MODULE.NETCOLOR)(FileUtility.ChangeExtention(filename, "COL"), _
                                      myDatas)
                ' Forces the header count to match what was read: with 6 elements read (control
                ' record plus 5) and col saying 3, col is set to 5.
                If myDatas.Count - 1 <> myDatas(0).col Then
                    myDatas(0).col = myDatas.Count - 1
                End If
                Return True
            Catch ex As Exception
                MsgBox(ex.Message)
                Return False
            End Try
        End Function
        Public Overloads Overrides Function Load(ByRef filename As String) As Boolean
            Try
                Dim workDatas() As Common.NETCOLOR_MODULE.NETCOLOR = New Common.NETCOLOR_MODULE.NETCOLOR() {}
                ' FromArray runs on whatever LoadWork left in the scratch array, even when it
                ' returned False, and that result is passed back only after Version is set.
                Dim b As Boolean = Me.LoadWork(filename, workDatas)
                Me.FromArray(workDatas)

                Me.Version = 7
                Return b
            Catch ex As Exception
                MsgBox(ex.Message)
                Return False
            End Try
        End Function

        Public Overloads Function SaveWork(ByRef filename As String, ByRef myDatas() As Common.NETCOLOR_MODULE.NETCOLOR) As Boolean
            Try
                Dim fname As String = FileUtility.ChangeExtention(filename, "COL")
                ' The old file is removed first, so an empty array leaves no COL file at all.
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
        Public Overloads Overrides Function Save(ByRef filename As String) As Boolean
            Return Me.SaveWork(filename, Me.ToArray())
        End Function

        Public Overrides Sub Sort()
            Dim c As New NetcDataComparer
            ' Sorting starts at index 1 and covers Count - 1 elements, so the control record at
            ' index 0 stays put; the order comes from NETCOLOR.CompareTo.
            Array.Sort(_datas, 1, Me._datas.Count - 1, c)
        End Sub

        '-------------------------------------------------------------------------------
        ' データの比較を行う IComparer を実装します。
        '-------------------------------------------------------------------------------
        Private Class NetcDataComparer : Implements IComparer(Of Common.NETCOLOR_MODULE.NETCOLOR)
            '-------------------------------------------------------------------------------
            ' 比較用 メソッド
            '-------------------------------------------------------------------------------
            Public Function Compare(ByVal x As Common.NETCOLOR_MODULE.NETCOLOR, ByVal y As Common.NETCOLOR_MODULE.NETCOLOR) As Integer Implements IComparer(Of Common.NETCOLOR_MODULE.NETCOLOR).Compare
                Return x.CompareTo(y)
            End Function
        End Class

        Public Overrides Function Clone() As Object
            Dim tgt As New NetcCollection
            ' Only records from index 1 are copied, and each is cloned rather than shared; the new
            ' collection keeps its own control record.
            For i As Integer = 1 To _datas.Count - 1
                tgt.Add(DirectCast(_datas(i).Clone(), Common.NETCOLOR_MODULE.NETCOLOR))
            Next
            Return tgt
        End Function

    End Class
End Namespace
