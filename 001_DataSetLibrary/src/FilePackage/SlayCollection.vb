' Keeps lists of layer numbers, taken from the LNO values of the active file's Pcnv records, in
' two Short arrays, _datas and _wkdatas, and stores them together in a binary file with the CLY
' extension. wkSW picks which half of that file lands in _datas and which in _wkdatas, and Save
' writes the halves back in the matching order. When the file is missing or too short, Load builds
' a default list by matching fixed values against each Pcnv record's L_ZOK, then sorts and saves
' it. After a real load, any number with no matching Pcnv record is zeroed and Sort packs the
' nonzero numbers to the front.
Imports Common

Namespace FilePackage

	Public Class SlayCollection : Implements IOpenCollection(Of Short)

        Friend _datas() As Short
        ''' <summary>
        ''' Second list sharing the CLY file with _datas; which half it gets depends on wkSW, and
        ''' for some wkSW values Load leaves it untouched.
        ''' </summary>
        Public _wkdatas() As Short
        Public _wkSW As Short

        Public Property wkSW() As Short
            Get
                Return Me._wkSW
            End Get
            Set(ByVal Value As Short)
                Me._wkSW = Value
            End Set
        End Property

        ''' <summary>
        ''' Smallest upper bound Sort gives both arrays once it finds a slot empty in both; the
        ''' constructor sets it to 31.
        ''' </summary>
        Private _SlayMax As Short
        Public Property SlayMax() As Short
            Get
                Return Me._SlayMax
            End Get
            Set(ByVal Value As Short)
                Me._SlayMax = Value
            End Set
        End Property

        ''' <summary>
        ''' Set to True at the end of each successful Load.
        ''' </summary>
        Public Loading As Boolean = False
        Public Sub New()
            MyBase.New()
            ' Both lists start empty, with upper bound -1, so Save writes nothing until data is
            ' loaded.
            ReDim Me._datas(-1)
            ReDim Me._wkdatas(-1)
            Me._SlayMax = 31
            Me._wkSW = 0 '0全層 1工事層 2景観層

        End Sub
        
        Public Sub Clear() Implements FilePackage.IOpenCollection(Of Short).Clear
            ' Only _datas is emptied; _wkdatas, wkSW and SlayMax keep their values.
            ReDim_UTILITY.DoReDim(Me._datas, -1)
        End Sub

		Public Function Clone() As IOpenCollection(Of Short) Implements IOpenCollection(Of Short).Clone
			Dim tgt As New SlayCollection
			' Copies _datas element by element plus SlayMax; _wkdatas, wkSW and Loading in the
			' clone keep the values the constructor gave them.
			ReDim tgt._datas(Me._datas.GetLength(0) - 1)
			For i As Integer = 0 To Me._datas.GetLength(0) - 1
				tgt._datas(i) = Me._datas(i)
			Next

            tgt._SlayMax = Me._SlayMax

            Return tgt
        End Function
        Private Sub GetLay(ByRef myFile As BaseFile, ByRef i As Short, ByRef LNO As Short, ByRef Zoku As Short)

            ' i is the next slot to fill and LNO here is the highest slot allowed; i is ByRef, so
            ' the caller's index advances only when a match is stored.
            If i > LNO Then Exit Sub

            ' Takes the first Pcnv record, in index order from 1 to PNo, whose L_ZOK equals Zoku
            ' and stores its LNO in both lists; a Zoku with no match leaves the slot free for the
            ' next value.
            For idx As Short = 1 To myFile.Pcnv._datas(0).PNo
                If Zoku <> myFile.Pcnv._datas(idx).L_ZOK Then Continue For

                myFile.Slay._datas(i) = myFile.Pcnv._datas(idx).LNO
                myFile.Slay._wkdatas(i) = myFile.Pcnv._datas(idx).LNO

                i += 1
                Exit For
            Next

        End Sub

        Public Sub Sort()
            ' Nothing is reordered or resized unless the C_DISP_SORT setting is 0.
            If SubFileLyoutModule.Config().SysVal().C_DISP_SORT = 0 Then
                Dim wslay() As Short = New Short() {}
                Dim targetIndex As Integer = Me._datas.GetLength(0) - 1
                ' Works from a copy because _datas is reset to all zeros and refilled one slot at
                ' a time.
                ReDim wslay(targetIndex)
                For j As Integer = 0 To targetIndex
                    wslay(j) = Me._datas(j)
                Next
                ReDim Me._datas(targetIndex)
                For j As Integer = 0 To targetIndex
                    Dim SlayFlg As Integer = -1
                    ' For each target slot j this scans every remaining positive value. Under the
                    ' free license it takes the first one left, so positive values keep their
                    ' order and zeros and negatives are squeezed out; otherwise it takes the
                    ' smallest, giving ascending order. For example [0, 31, 2, 12] becomes [31, 2,
                    ' 12, 0] under the free license and [2, 12, 31, 0] otherwise; duplicates are
                    ' each kept.
                    For k As Integer = 0 To targetIndex
                        If wslay(k) > 0 Then
                            If FileLyoutModule.License.IsFree Then
                                If Me._datas(j) = 0 Then
                                    Me._datas(j) = wslay(k)
                                    SlayFlg = k
                                End If
                            Else
                                If Me._datas(j) > wslay(k) Or Me._datas(j) = 0 Then
                                    Me._datas(j) = wslay(k)
                                    '上で1番若い番号を見つけたら、次の行で削除するための
                                    'フラグをセットする
                                    SlayFlg = k
                                End If
                            End If
                        End If
                    Next
                    If SlayFlg >= 0 Then
                        '1番若い番号はソートが終わったので、0にして次ループの対象外にする。
                        wslay(SlayFlg) = 0
                    End If
                Next
                ' _wkdatas is lengthened so the check below can index it at every position of
                ' _datas.
                If Me._datas.Count > Me._wkdatas.Count Then
                    ReDim Preserve Me._wkdatas(Me._datas.Count)
                End If
                For j As Integer = 0 To targetIndex
                    ' The first slot empty in both lists sets the final size: both arrays get
                    ' upper bound SlayMax if that slot is below it, otherwise upper bound at that
                    ' slot. With SlayMax 31, a first empty slot at 14 gives both 32 elements and
                    ' one at 40 gives both 41; if no slot is empty in both, neither is resized.
                    If Me._datas(j) = 0 And Me._wkdatas(j) = 0 Then
                        If j < SlayMax Then
                            ReDim Preserve Me._datas(SlayMax)
                            ReDim Preserve Me._wkdatas(SlayMax)
                        Else
                            ReDim Preserve Me._datas(j)
                            ReDim Preserve Me._wkdatas(j)
                        End If
                        Exit For
                    End If
                Next
            End If
        End Sub
        Public Function Load(ByRef filename As String, myActiveFile As BaseFile) As Boolean
            ' The active file is needed because every number is matched against its Pcnv records;
            ' with none, False is returned before the lists are touched.
            If myActiveFile Is Nothing Then Return False
            Try
                Dim fname As String = Common.FileUtility.ChangeExtention(filename, "CLY")
                Dim fio As New System.IO.FileInfo(fname)
                ' A missing file counts as length 0 and so takes the default branch below.
                Dim fileLength As Integer = CInt(If(fio.Exists, fio.Length, 0)) ' ファイルが存在しないときは0に
                ' Files under 12 bytes are treated as holding no usable list and are replaced by a
                ' default one, which is also written back to disk.
                If fileLength < 12 Then
                    Dim slayno As New List(Of Short)
                    ' The default values depend on the license, 23 for the free one and 14
                    ' otherwise, and are matched against L_ZOK, not LNO.
                    If FileLyoutModule.License.IsFree Then
                        slayno.Add(23)
                        slayno.Add(24)
                        slayno.Add(2)
                        slayno.Add(12)
                        slayno.Add(31)
                        slayno.Add(32)
                        slayno.Add(61)
                        slayno.Add(62)
                        slayno.Add(91)
                        slayno.Add(92)
                        slayno.Add(205)
                        slayno.Add(4)
                        slayno.Add(14)
                        slayno.Add(3)
                        slayno.Add(13)
                        slayno.Add(5)
                        slayno.Add(15)
                        slayno.Add(29)
                        slayno.Add(6)
                        slayno.Add(16)
                        slayno.Add(202)
                        slayno.Add(122)
                        slayno.Add(132)
                    Else
                        slayno.Add(2)
                        slayno.Add(12)
                        slayno.Add(31)
                        slayno.Add(32)
                        slayno.Add(61)
                        slayno.Add(62)
                        slayno.Add(91)
                        slayno.Add(92)
                        slayno.Add(4)
                        slayno.Add(14)
                        slayno.Add(3)
                        slayno.Add(13)
                        slayno.Add(6)
                        slayno.Add(16)
                    End If
                    ' The upper bound is the value count plus one, which also caps the slot GetLay
                    ' may fill, so at least two slots stay zero.
                    Dim maxno As Integer = slayno.Count + 1
                    ReDim Me._datas(maxno)
                    ReDim Me._wkdatas(maxno)
                    Dim idx As Short = 0
                    For Each val As Short In slayno
                        GetLay(myActiveFile, idx, maxno, val)
                    Next
                    ' Sort packs the found numbers and Save writes them straight to the CLY file,
                    ' so the next Load can read them instead of rebuilding the default.
                    Sort()
                    Save(fname)
                Else
                    Dim WKDATA() As Short = New Short() {}
                    FileUtility.BinaryGet(fname, WKDATA)
                    ReDim Me._datas(0)
                    Dim WKMAX As Integer
                    Dim MAX As Integer
                    ' Len of a Short is 2, so WKMAX is the number of Shorts in the file: 126 bytes
                    ' give 63.
                    WKMAX = Math.Round(fileLength / Len(Me._datas(0)))
                    ' Up to 16 values means a single list, copied whole into _datas (and into
                    ' _wkdatas for wkSW 0 or 1), with one spare slot because the upper bound is
                    ' WKMAX.
                    If WKMAX - 1 <= 15 Then
                        MAX = WKMAX
                        ReDim Me._datas(WKMAX)
                        Array.Copy(WKDATA, Me._datas, WKDATA.Count)
                        If Me.wkSW = 0 Or Me.wkSW = 1 Then
                            ReDim Me._wkdatas(WKMAX)
                            Array.Copy(WKDATA, _wkdatas, WKDATA.Count)
                        End If

                    Else
                        ' With 17 to 33 values, the first 16 Shorts form one half and the rest the
                        ' other. wkSW 0 or 2 puts the first 16 in _datas and 1 or 3 puts the rest
                        ' there; _wkdatas gets the other half only for wkSW 0 or 1, and keeps its
                        ' earlier contents for 2 or 3.
                        If WKMAX - 1 <= 32 Then
                            MAX = WKMAX
                            ReDim Me._datas(WKMAX)
                            If Me.wkSW = 0 Or Me.wkSW = 1 Then
                                ReDim Me._wkdatas(WKMAX)
                            End If
                            Select Case Me.wkSW
                                Case 0, 2
                                    Array.Copy(WKDATA, 0, Me._datas, 0, 16)
                                    If Me.wkSW = 0 Then
                                        Array.Copy(WKDATA, 16, _wkdatas, 0, WKDATA.Count - 16)
                                    End If
                                Case 1, 3
                                    Array.Copy(WKDATA, 16, Me._datas, 0, WKDATA.Count - 16)
                                    If Me.wkSW = 1 Then
                                        Array.Copy(WKDATA, 0, _wkdatas, 0, 16)
                                    End If
                            End Select
                        Else
                            ' Longer files are split into two halves of MAX Shorts, the second
                            ' starting at index MAX: 63 Shorts give MAX = round(62 / 2) = 31, so
                            ' indices 0 to 30 and 31 to 61 form the halves; wkSW picks the half
                            ' for _datas as in the branch above.
                            MAX = Math.Round(((WKMAX) - 1) / 2)
                            ReDim Me._datas(MAX)
                            If Me.wkSW = 0 Or Me.wkSW = 1 Then
                                ReDim Me._wkdatas(MAX)
                            End If
                            Select Case Me.wkSW
                                Case 0, 2
                                    Array.Copy(WKDATA, 0, Me._datas, 0, MAX)
                                    If Me.wkSW = 0 Then
                                        Array.Copy(WKDATA, MAX, _wkdatas, 0, MAX)
                                    End If
                                Case 1, 3
                                    Array.Copy(WKDATA, MAX, Me._datas, 0, MAX)
                                    If Me.wkSW = 1 Then
                                        Array.Copy(WKDATA, 0, _wkdatas, 0, MAX)
                                    End If
                            End Select
                        End If
                    End If
                    ' Every nonzero number in _datas must equal the LNO of some Pcnv record from 1
                    ' to PNo; when the search runs off the end, k is PNo + 1 and the number is
                    ' zeroed so the Sort below drops it. _wkdatas is not checked.
                    For idx As Integer = 0 To MAX
                        If Me._datas(idx) = 0 Then Continue For
                        Dim k As Integer
                        For k = 1 To myActiveFile.Pcnv._datas(0).PNo
                            If Me._datas(idx) = myActiveFile.Pcnv._datas(k).LNO Then Exit For
                        Next k
                        ' 未知の値が見つかった場合0に設定
                        If myActiveFile.Pcnv._datas(0).PNo < k Then Me._datas(idx) = 0
                    Next idx
                    Sort()
                End If
                Loading = True
                Return True
            Catch ex As Exception
                MsgBox(ex.Message)
                Return False
            End Try
        End Function

        Public Function Load(ByRef filename As String) As Boolean Implements FilePackage.IOpenCollection(Of Short).Load
            ' Same as the two-argument Load, using the data set's active base file for the Pcnv
            ' lookup.
            Return Load(filename, DataSet.ActiveBaseFile())
        End Function

        Public Function Save(ByRef filename As String) As Boolean Implements FilePackage.IOpenCollection(Of Short).Save
            Try
                Dim fname As String = Common.FileUtility.ChangeExtention(filename, "CLY")
                Dim fio As New System.IO.FileInfo(fname)
                If fio.Exists Then
                    fio.Delete()
                End If
                If 0 < Me._datas.Count Then
                    Dim cnt As Integer = Me._datas.Count - 1
                    ' T_DATA has 2 * cnt + 1 Shorts and the second list is copied starting at
                    ' index cnt; for two 32-element lists cnt is 31, the file holds 63 Shorts, and
                    ' Load's equal-halves branch reads it back with MAX 31. If _wkdatas has more
                    ' elements than _datas, the copy overruns T_DATA and the exception is shown
                    ' through MsgBox with False returned.
                    Dim T_DATA(cnt * 2) As Short
                    ' wkSW 0 and 2 write _datas first. Other values write _wkdatas first, which is
                    ' the half Load reads into _wkdatas for wkSW 1.
                    If Me.wkSW <> 0 And Me.wkSW <> 2 Then
                        Array.Copy(Me._wkdatas, 0, T_DATA, 0, Me._wkdatas.Count)
                        Array.Copy(Me._datas, 0, T_DATA, cnt, Me._datas.Count)
                    End If
                    If Me.wkSW = 0 Or Me.wkSW = 2 Then
                        Array.Copy(Me._datas, 0, T_DATA, 0, Me._datas.Count)
                        Array.Copy(Me._wkdatas, 0, T_DATA, cnt, Me._wkdatas.Count)
                    End If
                    FileUtility.BinaryPut(fname, _
                                        T_DATA)
                End If
                Return True
            Catch ex As Exception
                MsgBox(ex.Message)
                Return False
            End Try
        End Function
		Public Sub ReDimDatas(ByVal myPreserve As Boolean, ByVal size As Integer)
			' Resizes _datas only, through the DoReDim overload that takes the preserve flag
			' first; _wkdatas is left as is.
			Common.ReDim_UTILITY.DoReDim(myPreserve, _datas, size)
		End Sub
	End Class
End Namespace
