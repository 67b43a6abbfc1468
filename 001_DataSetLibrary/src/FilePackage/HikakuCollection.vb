' Keeps a growable array of Hikaku_LIST entries, each a flag with an original and a current
' reference string, stored in a file with the REF extension. _HikakuN counts the entries in use
' and _HikakuMAX tracks the capacity that AddData grows. Load and Save reset both to match the
' array. A second array and counter pair act as a backup that SaveDatas and BackDatas work with
' and that Clone copies.
Imports Common

Namespace FilePackage
    Public Class HikakuCollection
        Implements IOpenCollection(Of Hikaku_LIST)

        Friend _datas() As Hikaku_LIST
        Friend _backup() As Hikaku_LIST

        Private _HikakuN As Short         '図形データ数
        Public Property HikakuN() As Short
            Get
                Return Me._HikakuN
            End Get
            Set(ByVal value As Short)
                Me._HikakuN = value
            End Set
        End Property
        Private _HikakuMAX As Short           'データＣｏｕｎｔ数
        Public Property HikakuMAX() As Short
            Get
                Return Me._HikakuMAX
            End Get
            Set(ByVal value As Short)
                Me._HikakuMAX = value
            End Set
        End Property

        ''★★☆【20090324追記】バックアップ用変数を追加
        Private _backupHikakuN As Short         '図形データ数
        Private _backupHikakuMAX As Short           'データＣｏｕｎｔ数


        Public Sub New()
            ReDim_UTILITY.DoReDim(Me._datas, -1, False)
            _HikakuN = 0
            _HikakuMAX = 0
            ReDim_UTILITY.DoReDim(Me._backup, -1, False)
            _backupHikakuN = 0
            _backupHikakuMAX = 0
        End Sub
        ''' <summary>
        ''' Only the live array and counters are reset; the backup array and backup counters keep
        ''' their values.
        ''' </summary>
        Public Sub Clear() Implements IOpenCollection(Of Hikaku_LIST).Clear
            ReDim_UTILITY.DoReDim(Me._datas, -1, False)
            Me._HikakuN = 0
            Me._HikakuMAX = 0
        End Sub

        ''' <summary>
        ''' Index must lie within the current array. These setters do no bounds handling and do not
        ''' change _HikakuN.
        ''' </summary>
        Public Sub SetFlg(ByVal Index As Integer, ByVal value As Byte)
            Me._datas(Index).flg = value
        End Sub
        Public Sub SetCurref(ByVal Index As Integer, ByVal Crr As String)
            Me._datas(Index).Curref = Crr
        End Sub

        Public Sub SetOrgref(ByVal Index As Integer, ByVal org As String)
            Me._datas(Index).Orgref = org
        End Sub
        Public Sub SetData(ByVal Index As Integer, ByVal flg As Byte, ByVal org As String, ByVal crr As String)
            Me._datas(Index).flg = flg
            Me._datas(Index).Orgref = org
            Me._datas(Index).Curref = crr
        End Sub

        ''' REM ﾃﾞｰﾀをコレクションに追加（前回のAddData関数）
        Public Sub AddData(ByVal flg As Byte, ByVal org As String, ByVal crr As String)
            ' The array grows in steps of 100 with preserve set. Example: from N=0 and MAX=0 the
            ' first call sets MAX to 100 and resizes to upper bound 100; the call with N=100
            ' raises MAX to 200.
            If Me._HikakuN >= Me._HikakuMAX Then
                Me._HikakuMAX += 100
                ReDim_UTILITY.DoReDim(Me._datas, Me._HikakuMAX, True)
            End If


            SetData(Me._HikakuN, flg, org, crr)

            Me._HikakuN += 1

        End Sub

        Public Function Clone() As IOpenCollection(Of Hikaku_LIST) Implements IOpenCollection(Of Hikaku_LIST).Clone
            ''★★☆【20090316追加】複製関数を記述
            Dim newHikakuCollection As HikakuCollection = New HikakuCollection
            CopyUtility.CloneArray(Me._datas, newHikakuCollection._datas)
            CopyUtility.CloneArray(Me._backup, newHikakuCollection._backup)
            newHikakuCollection._HikakuMAX = Me._HikakuMAX
            newHikakuCollection._HikakuN = Me._HikakuN
            newHikakuCollection._backupHikakuN = Me._backupHikakuN
            newHikakuCollection._backupHikakuMAX = Me._backupHikakuMAX
            Return newHikakuCollection
        End Function

        Public Function Load(ByRef filename As String) As Boolean Implements IOpenCollection(Of Hikaku_LIST).Load
            Try
                Me.Clear()
                Dim HikakuLen As Integer
                Dim refName As String = FileUtility.ChangeExtention(filename, "REF")
                HikakuLen = FileUtility.GetFileSize(refName, -1)
                ' A size below 1 starts an empty list with room for 1000 entries instead of
                ' reading the file.
                If HikakuLen < 1 Then
                    Me.HikakuN = 0
                    HikakuMAX = 1000
                    ReDim_UTILITY.DoReDim(False, Me._datas, HikakuMAX)
                Else
                    FileUtility.BinaryGet(Of Hikaku_LIST)(refName, Me._datas)
                    ' After a read, both counters equal the number of entries read, so the next
                    ' AddData grows the array straight away.
                    Me.HikakuN = Me._datas.Length
                    Me.HikakuMAX = Me.HikakuN
                End If
                Return True
            Catch ex As Exception
                MsgBox(ex.Message)
                Return False
            End Try
        End Function

        Public Function Save(ByRef filename As String) As Boolean Implements IOpenCollection(Of Hikaku_LIST).Save
            Try
                Dim fi As System.IO.FileInfo
                Dim refName As String = FileUtility.ChangeExtention(filename, "REF")
                fi = New System.IO.FileInfo(refName)
                If fi.Exists = True Then fi.Delete()

                If 0 < Me.HikakuN Then
                    ' Trims the array to exactly N entries before writing. HikakuMAX becomes N-1,
                    ' so the next AddData grows again at once: N=5 gives MAX 4, and the next add
                    ' sets MAX to 104.
                    Me.HikakuMAX = Me.HikakuN - 1
                    ReDim_UTILITY.DoReDim(True, Me._datas, Me.HikakuMAX)
                    FileUtility.BinaryPut(Of Hikaku_LIST)(refName, Me._datas)
                End If
                Return True
            Catch ex As Exception
                MsgBox(ex.Message)
                Return False
            End Try
        End Function

        Public Sub SaveDatas()
            CopyUtility.CloneArray(Me._backup, Me._datas)
            ' Only the counter handling is symmetric: SaveDatas copies the live counters into the
            ' backup fields, and BackDatas copies them back.
            Me._backupHikakuN = Me._HikakuN
            Me._backupHikakuMAX = Me._HikakuMAX
        End Sub

        Public Sub BackDatas()
            CopyUtility.CloneArray(Me._datas, Me._backup)
            Me._HikakuN = Me._backupHikakuN
            Me._HikakuMAX = Me._backupHikakuMAX
        End Sub

        Public Sub ReDimDatas(ByVal myPreseve As Boolean, ByVal size As Integer)
            ReDim_UTILITY.DoReDim(myPreseve, Me._datas, size)
        End Sub
    End Class
End Namespace
