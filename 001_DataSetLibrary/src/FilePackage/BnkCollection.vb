' Holds BNK parameters as a plain BNKPARA array with no control record, so DataCount is just the
' array length. An empty collection has an array with upper bound -1. Load reads the file through
' LoadWork straight into the internal array. Save passes that array to SaveWork, which deletes the
' old file and writes only when there is data.
Imports DataSetLibrary.Common.REGIONTYPE_ENUM
Imports DataSetLibrary.Common.TYPE_ENUM

Namespace FilePackage

    Public Class BnkCollection
        Implements IOpenCollection(Of Common.BNKPARA)

        Friend _datas() As Common.BNKPARA

        Public Sub New()
            Common.ReDim_UTILITY.DoReDim(Of Common.BNKPARA)(_datas, -1)
        End Sub

        Public ReadOnly Property DataCount() As Integer
            Get
                Return _datas.Length
            End Get
        End Property

        Public Sub Clear() Implements IOpenCollection(Of Common.BNKPARA).Clear
            Common.ReDim_UTILITY.DoReDim(Of Common.BNKPARA)(_datas, -1)
        End Sub

        Public Function Clone() As IOpenCollection(Of Common.BNKPARA) Implements IOpenCollection(Of Common.BNKPARA).Clone
            Dim temp As New BnkCollection
            ' Builds a new collection and fills its array from this one with CloneArray.
            Common.CopyUtility.CloneArray(Of Common.BNKPARA)(Me._datas, temp._datas)
            Return temp
        End Function


        Public Function Load(ByRef filename As String) As Boolean Implements IOpenCollection(Of Common.BNKPARA).Load
            Try
                ' LoadWork catches its own errors, so a read failure shows one message box and
                ' returns False.
                Return LoadWork(filename, _datas)

            Catch ex As Exception
                MsgBox(ex.Message)
                Return False

            End Try
        End Function

        Public Function LoadWork(ByRef filename As String, ByRef myDatas() As Common.BNKPARA) As Boolean
            Try
                ' BNKファイルからのロード
                Common.FileUtility.BinaryGet(Common.FileUtility.ChangeExtention(filename, "BNK"), myDatas)

                Return True

            Catch ex As Exception
                MsgBox(ex.Message)
                Return False
            End Try
        End Function

        Public Function SaveWork(ByRef filename As String, ByRef myDatas() As Common.BNKPARA) As Boolean
            Try
                Dim newFileName As String = Common.FileUtility.ChangeExtention(filename, "BNK")

                ' Deleting first means an empty array leaves no BNK file rather than stale data,
                ' and True is still returned.
                Common.FileUtility.FileDelete(newFileName)

                If 0 < myDatas.Count Then
                    Common.FileUtility.BinaryPut(newFileName, myDatas)
                End If

                Return True

            Catch ex As Exception
                MsgBox(ex.Message)
                Return False
            End Try

        End Function

        Public Function Save(ByRef filename As String) As Boolean Implements IOpenCollection(Of Common.BNKPARA).Save
            Return SaveWork(filename, _datas)
        End Function


    End Class


End Namespace
