' Loads and saves TFDATA records kept in a .CDT file with the same base name. After a bulk read
' the buffer is decrypted when Cnvflg is set, and after a write the file is encrypted in place.
' Load uses the value set through tp, while the save methods take their own tp argument. Single
' records can also be read or written through FileAccessor without loading the whole file, and
' BackDatas adds a follow-up command after the base restore.
Option Strict Off
Option Explicit On

Imports Common
Imports Common.TFDATA_MODULE
Imports Common.FileUtility
Imports Common.Declare_Nclstd

Imports System.IO

Namespace FilePackage
Public Class BfdtCollection
    Inherits FileDataCollection(Of TFDATA)

    ''' <summary>
    ''' When False, LoadWork leaves the bytes exactly as read instead of decrypting them.
    ''' </summary>
    Public Property Cnvflg() As Boolean = True

    ''' <summary>
    ''' Only stores _tpValue, which LoadWork passes to DeCryptBuf; the save methods do not use it.
    ''' </summary>
    Public WriteOnly Property tp() As Short
        Set(ByVal value As Short)
            _tpValue = value
        End Set
    End Property

    ''' <summary>
    ''' Reports Count minus 1, and assignments are ignored.
    ''' </summary>
    Public Overrides Property DataCount() As Integer
        Get
            DataCount = Count() - 1
        End Get
        Set(ByVal Value As Integer)
            'Do nothing
        End Set
    End Property

    ''' <summary>
    ''' Reads record number myRecode; the accessor is closed in Finally even when the read fails,
    ''' and any exception yields False with no message.
    ''' </summary>
    Public Function LoadOneRecode(ByRef filename As String, ByRef myData As TFDATA, ByVal myRecode As Integer) As Boolean
        Try
            Dim fa As New FileAccessor
            fa.Open(filename)
            Try
                fa.GetData(myData, myRecode)
            Finally
                fa.Close()
            End Try
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Write counterpart of LoadOneRecode, with the same close-in-Finally and silent False on
    ''' error.
    ''' </summary>
    Public Function SaveOneRecode(ByRef filename As String, ByRef myData As TFDATA, ByVal myRecode As Integer) As Boolean
        Try
            Dim fa As New FileAccessor
            fa.Open(filename)
            Try
                fa.PutData(myData, myRecode)
            Finally
                fa.Close()
            End Try
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Returns True with an empty array when the file is missing, after creating that empty file;
    ''' errors go to a message box and give False.
    ''' </summary>
    Public Function LoadWork(ByRef filename As String, ByRef workDatas() As TFDATA) As Boolean

        Dim cdtname As String
        Dim fin As FileInfo
        Dim TfDatasCount As Integer

        Try
            ReDim_UTILITY.DoReDim(workDatas, 0, False)
            cdtname = ChangeExtention(filename, "CDT")
            fin = New FileInfo(cdtname)
            If fin.Exists = True Then
                LapWatch_MODULE.LapStart()
                TfDatasCount = GetTfDatasCount(cdtname)
                ' The array is sized to the record count read from the file; with 0 records it
                ' stays empty and the read and decrypt steps are skipped.
                ReDim workDatas(TfDatasCount - 1)

                If 0 < workDatas.Length Then
                    GetAllTfDatas(workDatas(0))

                    CheckBoardType(filename)

                    If Cnvflg Then
                        ' The byte length is one record's size times the record count, so 10
                        ' records of 40 bytes decrypt 400 bytes.
                        DeCryptBuf(Len(workDatas(0)) * workDatas.Count(), workDatas, _tpValue)
                    End If
                End If
                LapWatch_MODULE.LapStop("Get_" & cdtname)
            Else
                ' The file stream is disposed at once so the new empty file is not left open.
                fin.Create().Dispose()
            End If
            Return True
        Catch ex As Exception
            MsgBox(ex.Message)
            Return False
        End Try
    End Function
    Public Overrides Function Load(ByRef filename As String) As Boolean

        Try

            Dim myData(-1) As TFDATA
            Dim ret As Boolean
            ret = LoadWork(filename, myData)
            If ret Then FromArray(myData)
            ' Version is set to 7 whatever LoadWork returned.
            Version = 7
            Return ret
        Catch ex As Exception
            MsgBox(ex.Message)
            Return False
        End Try
    End Function

    Dim _tpValue As Short
    ''' <summary>
    ''' Deletes the old file, then writes the raw records and encrypts the written file with tp;
    ''' with no records no file remains.
    ''' </summary>
    Public Function SaveWork(ByRef filename As String, ByRef myDatas() As TFDATA, Optional ByVal tp As Short = 0) As Boolean
        Try
            Dim cdtname As String
            cdtname = ChangeExtention(filename, "CDT")

            Dim TfDatasCount As Integer
            TfDatasCount = myDatas.Length

            FileDelete(cdtname)
            If 0 < TfDatasCount Then
                BinaryPut(cdtname, myDatas)
                EnCryptOne(cdtname, "CDT", tp)
            End If

            Return True

        Catch ex As Exception
            MsgBox(ex.Message)
            Return False
        End Try
    End Function
    Public Overrides Function Save(ByRef filename As String) As Boolean
        ' Saves with the default tp of 0.
        Return SaveWork(filename, ToArray)
    End Function

    ''' <summary>
    ''' 転送ファイルのバージョンチェックあり
    ''' </summary>
    ''' <param name="filename"></param>
    ''' <param name="tp"></param>
    ''' <returns></returns>
    Public Function SaveV(ByRef filename As String, Optional ByVal tp As Short = 0) As Boolean
        Return SaveWork(filename, ToArray, tp)
    End Function

    Public Sub SetDCD(ByVal index As Integer, ByVal myDCD As Short)
        Dim _data As TFDATA = GetAt(index)
        _data.DCD = myDCD
        SetAt(index, _data)
    End Sub
    Public Sub SetRID(ByVal index As Integer, ByVal myRID As Byte)
        Dim _data As TFDATA = GetAt(index)
        _data.RID = myRID
        SetAt(index, _data)
    End Sub
    Public Sub Setflg(ByVal index As Integer, ByVal myflg As Byte)
        Dim _data As TFDATA = GetAt(index)
        _data.flg = myflg
        SetAt(index, _data)
    End Sub
    Public Sub SetIID(ByVal index As Integer, ByVal myIID As Byte)
        Dim _data As TFDATA = GetAt(index)
        _data.IID = myIID
        SetAt(index, _data)
    End Sub
    Public Sub SetL(ByVal index As Integer, ByVal myL As Short)
        Dim _data As TFDATA = GetAt(index)
        _data.L = myL
        SetAt(index, _data)
    End Sub
    Public Sub SetR(ByVal index As Integer, ByVal rindex As Integer, ByVal R As Double)
        Dim _data As TFDATA = GetAt(index)
        _data.R(rindex) = R
        SetAt(index, _data)
    End Sub

    Public Overrides Function Clone() As Object
        Dim cln As New BfdtCollection
        Dim i As Integer
        For i = 1 To _datas.Count() - 1
            cln.Add(CType(_datas(i).Clone, TFDATA))
        Next
        Return cln
    End Function

    Public Overrides Sub SaveDatas()
        MyBase.SaveDatas()
    End Sub
    ''' <summary>
    ''' After the base restore, a CppSendBfdata command is queued on the shared DataSet's command
    ''' manager.
    ''' </summary>
    Public Overrides Sub BackDatas()
        MyBase.BackDatas()
        Dim ce As New DataSetLibrary.Command.CppSendBfdata()
        DataSetLibrary.DataSet.Instance().CommandManager().Add(ce)
    End Sub
End Class
End Namespace
