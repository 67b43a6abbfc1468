' Holds P_TBL records in a 66-element array, upper bound 65, whose element 0 is a control record.
' Its PNo holds the count and its P_ZOK the version. Add places each record at the slot given by
' its own PNo, so the array works as a table indexed by number. Load and Save move the whole table
' as binary through the file with the PLY extension.
Imports Common
Imports Common.P_TBL_MODULE

Namespace FilePackage
Public Class PLayerCollection
    Inherits FileDataCollection(Of P_TBL)

    ''' <summary>
    ''' The count is kept in a Byte field, so CByte raises OverflowException for values outside 0 to
    ''' 255.
    ''' </summary>
    Public Overrides Property DataCount() As Integer
        Set(ByVal Value As Integer)
            _datas(0).PNo = CByte(Value)
        End Set
        Get
            Return _datas(0).PNo
        End Get
    End Property

    Public Function GetDataMax() As Integer
        Return Me.DataCount
    End Function

    Public Overrides Property Version() As Byte
        Set(ByVal value As Byte)
            _datas(0).P_ZOK = value
        End Set
        Get
            Return _datas(0).P_ZOK
        End Get
    End Property

    Public Sub New()
        ReDim_UTILITY.DoReDim(True, Me._datas, 65)
    End Sub

    Public Overrides Sub Add(ByVal data As P_TBL)
        ' The record at slot data.PNo is replaced rather than appended to; a PNo above 65 has no
        ' slot in the array.
        Me.SetAt(data.PNo, data)
    End Sub

    Public Overrides Sub Clear()
        MyBase.Clear()
        ' Restores the upper bound of 65 after the base empties the array, so Add by PNo keeps
        ' working after Clear.
        ReDim_UTILITY.DoReDim(True, Me._datas, 65)
    End Sub


    ''' <summary>
    ''' Opens filename unchanged and reads record number myRecode. It returns True only when that
    ''' record's PNo equals the count in control record 0; otherwise it shows a resource message
    ''' built from PNo - 1. Any exception, including one from Open, returns False without a message.
    ''' </summary>
    Public Function LoadOneRecode(ByRef filename As String, ByVal myRecode As Integer) As Boolean
        Dim myRecode_PLayer As P_TBL
        Try
            Dim accessor As New FileAccessor
            accessor.Open(filename)
            Try
                accessor.GetData(myRecode_PLayer, myRecode)
            Finally
                accessor.Close()
            End Try
            If _datas(0).PNo <> myRecode_PLayer.PNo Then
                MsgBox(UpgradeUtility.ResourcesGetString(20017, Str(myRecode_PLayer.PNo - 1)) & vbNewLine & UpgradeUtility.ResourcesGetString(3581), MsgBoxStyle.OkOnly, UpgradeUtility.ResourcesGetString(1562))
                Return False
            Else
                Return True
            End If
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Starts from one initialised control record and overlays the PLY file if it exists. It then
    ''' resizes to upper bound 65 while preserving data, so a missing or short file still yields 66
    ''' elements and a longer one is cut back.
    ''' </summary>
    Public Function LoadWork(ByRef filename As String, ByRef myDatas() As P_TBL) As Boolean
        Try
            Dim wkFlnm As String = FileUtility.ChangeExtention(filename, "PLY")
            ReDim_UTILITY.DoReDim(myDatas, 0, False)
            myDatas(0).InitializeControlData()
            If FileUtility.GetFileExists(wkFlnm) Then FileUtility.BinaryGet(wkFlnm, myDatas)
            ReDim_UTILITY.DoReDim(True, myDatas, 65)
            myDatas(0).P_ZOK = 7
            Return True
        Catch ex As Exception
            MsgBox(ex.Message)
            Return False
        End Try
    End Function

    Public Overrides Function Load(ByRef filename As String) As Boolean
        Try
            Dim myDatas(-1) As P_TBL
            Dim ret As Boolean = LoadWork(filename, myDatas)
            If ret Then FromArray(myDatas)
            Version = 7
            Return ret

        Catch ex As Exception
            MsgBox(ex.Message)
            Return False
        End Try
    End Function

    Public Overrides Function Save(ByRef filename As String) As Boolean
        Try
            Dim wkFlnm As String = FileUtility.ChangeExtention(filename, "PLY")
            ' Deleting first means the file afterwards holds exactly the current table.
            FileUtility.FileDelete(wkFlnm)
            If 0 < _datas.Count Then
                FileUtility.BinaryPut(wkFlnm, ToArray)
            End If
            Return True
        Catch ex As Exception
            MsgBox(ex.Message)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' The record is read from this instance but written into DataSet.ActiveBaseFile.PLayer, so it
    ''' changes here only when this instance is that collection.
    ''' </summary>
    Public Sub SetP_ZOK(ByVal index As Integer, ByVal P_ZOK As Byte)
        Dim wdt As P_TBL = Me.GetAt(index)
        wdt.P_ZOK = P_ZOK
        DataSet.ActiveBaseFile.PLayer.SetAt(index, wdt)
    End Sub

    Public Sub SetCOL(ByVal index As Integer, ByVal R_COL As Integer, ByVal L_COL As Integer)
        Dim tmpData As P_TBL
        tmpData = GetAt(index)
        ' A negative R_COL or L_COL leaves that field as it is, so passing -1 updates just the
        ' other one.
        If 0 <= R_COL Then
            tmpData.R_COL = R_COL
        End If
        If 0 <= L_COL Then
            tmpData.L_COL = L_COL
        End If
        SetAt(index, tmpData)
    End Sub

    Public Sub SetKASI(ByVal index As Integer, ByVal R_KASI As Byte, ByVal L_KASI As Byte)
        Dim data As P_TBL = Me.GetAt(index)
        data.R_KASI = R_KASI
        data.L_KASI = L_KASI
        SetAt(index, data)
    End Sub

    Public Sub SetPNo(ByVal index As Integer, ByVal value As Byte)
        Dim data As P_TBL = Me.GetAt(index)
        data.PNo = value
        SetAt(index, data)
    End Sub

    Public Sub SetNM(ByVal index As Integer, ByRef str As String)
        Dim wdb As P_TBL = GetAt(index)
        wdb.NM_String = str
        SetAt(index, wdb)
    End Sub

    Public Overrides Function Clone() As Object
        Dim NewData As New PLayerCollection()
        Dim i As Integer
        ' Each copy goes through the overridden Add and so lands at its own PNo slot; record 0 is
        ' not copied.
        For i = 1 To _datas.Count - 1
            NewData.Add(CType(_datas(i).Clone, P_TBL))
        Next i
        Return NewData
    End Function

End Class
End Namespace
