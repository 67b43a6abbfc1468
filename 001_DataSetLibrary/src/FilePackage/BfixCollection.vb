' Keeps the CIX index table as an array of BFIndex records in which record 0 is a control record.
' Its SP0, EP0, IID and B_NO fields back DataCount, NextBfdtIndex, Version and B_NOMax, and real
' entries start at index 1. Load reads the whole file through LoadWork and adopts the array with
' FromArray. Save hands the internal array to SaveWork, which rewrites the file from scratch. The
' single-field setters copy a record out, change it and store it back, and BackDatas queues a
' CppSendBfdata command after restoring data.
Imports System.IO
Imports DataSetLibrary.Common.TYPE_ENUM
Imports DataSetLibrary.Common.BFIndex_MODULE

Namespace FilePackage
    Public Class BfixCollection
        Inherits FileDataCollection(Of Common.BFIndex_MODULE.BFIndex)


        ''' <summary>
        ''' Number of data entries, kept in SP0 of control record 0. Setting a count that reaches
        ''' the array size calls ReDimDatas with that count so the array keeps pace with the count.
        ''' For example, setting 5 when _datas holds records 0 to 4 triggers the call.
        ''' </summary>
        Public Overrides Property DataCount() As Integer
            Get
                Return CInt(_datas(0).SP0)
            End Get
            Set(ByVal value As Integer)
                _datas(0).SP0 = value
                If _datas(0).SP0 >= _datas.Count() Then
                    'BFDTファイルのデータ数がindexの数よりも大きい場合The size of the BFDT file is larger than the number of index data
                    ReDimDatas(True, CInt(_datas(0).SP0))
                End If
            End Set
        End Property

        ''' <summary>
        ''' Stored in EP0 of control record 0; the getter converts it with CInt.
        ''' </summary>
        Public Property NextBfdtIndex() As Integer
            Get
                Return CInt(_datas(0).EP0)
            End Get
            Set(ByVal value As Integer)
                _datas(0).EP0 = value
            End Set
        End Property

        Public Function GetDataMax() As Integer
            Return Me.Count() - 1
        End Function
        ''' <summary>
        ''' Overrides the base constant with IID of record 0. Because of this, the Version = 7 in
        ''' Load and FromArray lands in that field instead of being discarded.
        ''' </summary>
        Public Overrides Property Version() As Byte
            Get
                Return _datas(0).IID
            End Get
            Set(ByVal value As Byte)
                _datas(0).IID = value
            End Set
        End Property

        Public Property B_NOMax() As Integer
            Get
                Return _datas(0).B_NO
            End Get
            Set(ByVal value As Integer)
                _datas(0).B_NO = value
            End Set
        End Property

        ''' <summary>
        ''' Visitor that starts at index 1, skipping control record 0, and keeps the largest B_NO
        ''' seen. The result starts at 1, so it never falls below 1.
        ''' </summary>
        Private Class GetB_NOMax
            Inherits DoSomethingPrimitiveData(Of Common.BFIndex_MODULE.BFIndex)

            Public Property B_NO() As Integer
            Public Sub New()
                _startIndex = 1
                Me.B_NO = 1
            End Sub

            Public Overrides Function DoSomething(ByRef mydata As Common.BFIndex_MODULE.BFIndex) As Boolean
                If Me.B_NO < mydata.B_NO Then
                    Me.B_NO = mydata.B_NO
                End If
            End Function
        End Class

        ''' <summary>
        ''' Writes one record at position myRecode straight to the named file without touching the
        ''' in-memory array. The Finally closes the file even when PutData throws, and any
        ''' exception, including one from Open, becomes a False return.
        ''' </summary>
        Public Function SaveOneRecode(ByRef filename As String, ByRef myData As Common.BFIndex_MODULE.BFIndex, ByVal myRecode As Integer) As Boolean

            Try
                Dim fileAccessor As New Common.FileAccessor

                fileAccessor.Open(filename)

                Try
                    fileAccessor.PutData(myData, myRecode)
                Finally
                    fileAccessor.Close()
                End Try

                Return True

            Catch ex As Exception
                Return False
            End Try


        End Function

        ''' <summary>
        ''' Reads the file with the extension replaced by CIX into myDatas, after first
        ''' re-dimensioning it with DoReDim. Errors are shown in a message box and give False.
        ''' </summary>
        Public Function LoadWork(ByRef filename As String, ByRef myDatas() As Common.BFIndex_MODULE.BFIndex) As Boolean
            Try

                Common.ReDim_UTILITY.DoReDim(Of Common.BFIndex_MODULE.BFIndex)(myDatas, 0, False)

                ' CIXファイルからのロード
                Common.FileUtility.BinaryGet(Common.FileUtility.ChangeExtention(filename, "CIX"), myDatas)

                ' When the license model number is 0, the first SP and EP entries of record 0 are
                ' zeroed after reading.
                If DataSet.Instance.License.MODELNO = 0 Then
                    myDatas(0).SP(0) = 0
                    myDatas(0).EP(0) = 0
                End If

                ' IID of record 0 is where Version is kept, so loaded data reports version 7.
                myDatas(0).IID = 7

                Return True


            Catch ex As Exception
                MsgBox(ex.Message)
                Return False
            End Try
        End Function

        ''' <summary>
        ''' Starts from an empty array, lets LoadWork fill it and adopts it with FromArray even when
        ''' LoadWork returned False. A failed read therefore still replaces the current contents.
        ''' </summary>
        Public Overrides Function Load(ByRef filename As String) As Boolean
            Try
                Dim datas(-1) As Common.BFIndex_MODULE.BFIndex
                Dim result As Boolean = Me.LoadWork(filename, datas)
                Me.FromArray(datas)
                Version = 7
                Return result

            Catch ex As Exception
                MsgBox(ex.Message)
                Return False

            End Try


        End Function

        ''' <summary>
        ''' Deletes any existing CIX file first, so an empty array leaves no file rather than the
        ''' old contents; True is returned in that case too.
        ''' </summary>
        Public Function SaveWork(ByRef filename As String, ByRef myDatas() As Common.BFIndex_MODULE.BFIndex) As Boolean
            Try
                Dim newFileName As String = Common.FileUtility.ChangeExtention(filename, "CIX")
                Dim info As New FileInfo(newFileName)

                If info.Exists Then
                    info.Delete() ' ファイルが存在する時は、 一度ファイルを削除します
                End If

                If 0 < myDatas.Count Then
                    Common.FileUtility.BinaryPut(newFileName, myDatas)
                End If

                Return True

            Catch ex As Exception
                MsgBox(ex.Message)
                Return False
            End Try

        End Function

        Public Overrides Function Save(ByRef filename As String) As Boolean
            ' ToArray returns the internal array itself, so control record 0 is written along with
            ' the entries.
            Return SaveWork(filename, Me.ToArray)
        End Function

        ''' <summary>
        ''' BFID内のフラグビット値を変更
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub Setflg(ByVal index As Integer, ByVal myflg As Byte)
            ' BFIndex is a structure, so GetAt yields a copy and the change takes effect only once
            ' SetAt stores it back. The setters below follow the same pattern.
            Dim temp As Common.BFIndex_MODULE.BFIndex = Me.GetAt(index)
            temp.flg = myflg
            Me.SetAt(index, temp)
        End Sub

        Public Sub SetIID(ByVal index As Integer, ByVal myIID As Byte)
            Dim temp As Common.BFIndex_MODULE.BFIndex = Me.GetAt(index)
            temp.IID = myIID
            Me.SetAt(index, temp)
        End Sub

        ''' <summary>
        ''' B0のデータ
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub Seth(ByVal index As Integer, ByVal myh As Single)
            Dim temp As Common.BFIndex_MODULE.BFIndex = Me.GetAt(index)
            temp.h = myh
            Me.SetAt(index, temp)
        End Sub

        'SPの値を変更
        Public Sub SetSP(ByVal index As Integer, ByVal indexSP As Integer, ByVal value As Single)
            Dim temp As Common.BFIndex_MODULE.BFIndex = Me.GetAt(index)
            temp.SP(indexSP) = value
            Me.SetAt(index, temp)
        End Sub
        'EPの値を変更
        Public Sub SetEP(ByVal index As Integer, ByVal indexEP As Integer, ByVal value As Single)
            Dim temp As Common.BFIndex_MODULE.BFIndex = Me.GetAt(index)
            temp.EP(indexEP) = value
            Me.SetAt(index, temp)
        End Sub

        ''' <summary>
        ''' 検索処理
        ''' </summary>
        ''' <param name="Name">検索名</param>
        ''' <returns>見つかったのインデックス、見つからないとき－１</returns>
        ''' <remarks></remarks>
        Public Function Sarch_BNM(ByVal Name As String, Optional ByVal Index As Integer = 1) As Integer
            ' Linear scan from Index (1 by default, skipping control record 0) to the last array
            ' slot, not only up to DataCount. It returns the first exact B_NM_String match: a name
            ' held in records 3 and 6 gives 3, while Index 4 gives 6.
            For i As Integer = Index To _datas.Count - 1
                If _datas(i).B_NM_String = Name Then
                    Return i
                End If
            Next

            Return -1
        End Function

        ''' <summary>
        ''' Bnmの文字列をクリア
        ''' </summary>
        ''' <param name="index"></param>
        ''' <remarks></remarks>
        Public Sub ResetNM(ByVal index As Integer)
            Dim Temp As Common.BFIndex_MODULE.BFIndex = Me.GetAt(index)
            Temp.B_NM_String = ""
            Me.SetAt(index, Temp)
        End Sub


        Public Overrides Function Clone() As Object
            Dim temp As New BfixCollection

            ' Copies entries 1 onward through Add into a fresh collection. The clone's control
            ' record and DataCount are therefore built up by Add rather than copied from record 0.
            For i As Integer = 1 To _datas.Count - 1
                temp.Add(Me._datas(i).Clone)
            Next

            Return temp
        End Function

        'データセットにコピペする。
        Public Overrides Sub SaveDatas()
            MyBase.SaveDatas()
        End Sub

        'データセットからコピーする
        Public Overrides Sub BackDatas()
            MyBase.BackDatas()

            ' Once the base has copied the data back, the Bf data must be resent, so a
            ' CppSendBfdata command is queued on the shared command manager.
            DataSet.Instance.CommandManager.Add(New Command.CppSendBfdata)
        End Sub
    End Class
End Namespace
