' Holds gap and DCD tables inside DRCGAP records and reads them from a file with the GAP extension
' in any of five layouts. Each table is indexed by layer, by one of 36 positions and by a small
' third index. Load picks the layout from the file size alone and calls one loader, after storing
' the target layer count in record 0. When a stored layer count differs from the target, every
' loader remaps the same way: first layer to first, last to last, and the target's inner layers
' cycle through the source's inner layers. Save writes the array back as DRCGAP records, the same
' type LoadNowGap reads.
Imports Common

Namespace FilePackage
    Public Class GapCollection
        Implements IOpenCollection(Of DRCGAP)

        ''' <summary>
        ''' The constructor and Clear leave only a control record at index 0. Load writes the target
        ''' layer count into record 0 before any loader runs, and the loaders read it back from
        ''' there.
        ''' </summary>
        Friend _datas() As DRCGAP

        Public Sub New()
            ReDim_UTILITY.DoReDim(_datas, 0, False)
            _datas(0) = CreateControlData()
        End Sub

        ''' <summary>
        ''' The layer count follows the active base file's PLayer count, or is 0 when no base file
        ''' is active, so the same call can give different counts at different times.
        ''' </summary>
        Public Function CreateControlData() As DRCGAP
            Dim Workdata As DRCGAP = New DRCGAP
            With Workdata
                .Initialize()
                If DataSet.ActiveBaseFile() Is Nothing Then
                    .layer = 0
                Else
                    .layer = DataSet.ActiveBaseFile().PLayer.DataCount
                End If
                .NO = 0
            End With
            Return Workdata
        End Function

        ''' <summary>
        ''' Rebuilds the single control record through CreateControlData, so its layer count
        ''' reflects whichever base file is active when Clear is called.
        ''' </summary>
        Public Sub Clear() Implements IOpenCollection(Of DRCGAP).Clear
            ReDim_UTILITY.DoReDim(_datas, 0, False)
            _datas(0) = CreateControlData()
        End Sub

        Public Sub GapReDim(ByVal size As Integer, Optional ByVal Preserve As Boolean = False)
            If Preserve Then
                ReDim_UTILITY.DoReDim(_datas, size, True)
            Else
                ReDim_UTILITY.DoReDim(_datas, size, False)
            End If
        End Sub

        ''' <summary>
        ''' The new instance first builds its own control record in its constructor;
        ''' CopyUtility.CloneArray then copies this instance's records into the new instance's
        ''' array.
        ''' </summary>
        Public Function Clone() As IOpenCollection(Of DRCGAP) Implements IOpenCollection(Of DRCGAP).Clone
            ''★★☆【20090316追加】複製関数を記述
            Dim newHikakuCollection As GapCollection = New GapCollection
            CopyUtility.CloneArray(_datas, newHikakuCollection._datas)
            Clone = newHikakuCollection
        End Function

#Region "古いフォーマットの読み込み"

        ''' REM Step1以前のデータ読み込みの際に呼ばれる
        ''' <summary>
        ''' Step1以前のデータ読み込み
        ''' </summary>
        ''' <param name="filename"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Friend Function LoadOldGap(ByRef filename As String, Optional ByVal LayCnt As Short = 0) As Boolean
            ' The result stays False on the cancel path and when a non-positive count ends the
            ' prompt, because only the LayCnt > 0 branch returns True.
            LoadOldGap = False
            Dim STR As String

            Dim OLDGAP As OLD_DRCGAP = New OLD_DRCGAP
            With OLDGAP
                .Initialize()

                ' Reads one legacy record from the GAP file. The source layer count used below
                ' comes from LayCnt or the prompt, not from this record.
                FileUtility.BinaryGetOriginal(Of OLD_DRCGAP)( _
                    FileUtility.ChangeExtention(filename, "GAP"), OLDGAP)
                ' Load passes 0, so the user is always asked for the source layer count. An empty
                ' answer shows a message and returns False. An answer of 0 or above 64 shows a
                ' message and asks again, because values above 64 are reset to 0. A negative
                ' answer ends the loop with nothing copied. Non-numeric text throws from the Short
                ' conversion, and Load's handler catches it.
                While 0 = LayCnt
                    STR = InputBox(UpgradeUtility.ResourcesGetString(5924), UpgradeUtility.ResourcesGetString(1837))
                    If Len(STR) = 0 Then
                        MsgBox(UpgradeUtility.ResourcesGetString(2349))
                        Exit Function
                    End If
                    LayCnt = CType(STR, Short)
                    If LayCnt <= 0 Or LayCnt > 64 Then MsgBox(UpgradeUtility.ResourcesGetString(3234))
                    If LayCnt > 64 Then LayCnt = 0
                End While

                If LayCnt > 0 Then
                    ' The first layer is copied one to one whatever the two layer counts are.
                    For J = 0 To 35 ' 36
                        For K = 0 To 3
                            Me._datas(0).gap(0, J, K) = .gap(0, J, K)
                            Me._datas(0).DCD(0, J, K) = .DCD(0, J, K)
                        Next
                    Next

                    ' CNT stays -1 when the source has two or fewer layers, so every inner target
                    ' layer then copies source layer 0. Otherwise target layer I+1 takes source
                    ' layer (I Mod (LayCnt-2))+1. Example: a 6-layer target with LayCnt 4 gives I
                    ' = 0..3, CNT = 0,1,0,1, so target layers 1 to 4 take source layers 1,2,1,2.
                    Dim CNT As Integer = -1
                    For I = 0 To (Me._datas(0).layer) - 3
                        If LayCnt > 2 Then
                            CNT = I Mod (LayCnt - 2)
                        End If
                        For J = 0 To 35 ' 36
                            For K = 0 To 3
                                Me._datas(0).gap(I + 1, J, K) = .gap(CNT + 1, J, K)
                                Me._datas(0).DCD(I + 1, J, K) = .DCD(CNT + 1, J, K)
                            Next
                        Next
                    Next

                    ' The last target layer always takes source layer LayCnt-1. With a one-layer
                    ' target the middle loop is empty, and this step replaces what was just copied
                    ' into layer 0.
                    For J = 0 To 35 ' 36
                        For K = 0 To 3
                            Me._datas(0).gap((Me._datas(0).layer) - 1, J, K) = .gap(LayCnt - 1, J, K)
                            Me._datas(0).DCD((Me._datas(0).layer) - 1, J, K) = .DCD(LayCnt - 1, J, K)
                        Next
                    Next

                    Return True
                End If
            End With
        End Function

        ''' REM Step1以降～Change5A-1前のデータを読み込むときに呼ばれる
        ''' <summary>
        ''' Step1以降～Change5A-1前のデータ読み込み
        ''' </summary>
        ''' <param name="filename"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Friend Function LoadOld2Gap(ByRef filename As String) As Boolean
            Dim OLD2GAP As OL2_DRCGAP = New OL2_DRCGAP
            With OLD2GAP
                .Initialize()
                FileUtility.BinaryGetOriginal(Of OL2_DRCGAP)( _
                    FileUtility.ChangeExtention(filename, "GAP"), OLD2GAP)

                ' Equal layer counts copy each layer directly. Otherwise the same first, cycled
                ' and last remapping as LoadOldGap runs, with the stored .layer as the source
                ' count.
                If Me._datas(0).layer = .layer Then
                    For I = 0 To (Me._datas(0).layer) - 1
                        For J = 0 To 35 ' 36
                            For K = 0 To 3
                                Me._datas(0).gap(I, J, K) = .gap(I, J, K)
                                Me._datas(0).DCD(I, J, K) = .DCD(I, J, K)
                            Next
                        Next
                    Next
                    Return True
                Else
                    For J = 0 To 35 ' 36
                        For K = 0 To 3
                            Me._datas(0).gap(0, J, K) = .gap(0, J, K)
                            Me._datas(0).DCD(0, J, K) = .DCD(0, J, K)
                        Next
                    Next

                    Dim CNT As Integer = -1
                    For I = 0 To (Me._datas(0).layer) - 3
                        If .layer > 2 Then
                            CNT = I Mod (.layer - 2)
                        End If
                        For J = 0 To 35 ' 36
                            For K = 0 To 3
                                Me._datas(0).gap(I + 1, J, K) = .gap(CNT + 1, J, K)
                                Me._datas(0).DCD(I + 1, J, K) = .DCD(CNT + 1, J, K)
                            Next
                        Next
                    Next

                    For J = 0 To 35 ' 36
                        For K = 0 To 3
                            Me._datas(0).gap((Me._datas(0).layer) - 1, J, K) = .gap(.layer - 1, J, K)
                            Me._datas(0).DCD((Me._datas(0).layer) - 1, J, K) = .DCD(.layer - 1, J, K)
                        Next
                    Next

                End If


            End With

            ' Both branches return True. An exception thrown while reading is not caught here, so
            ' it reaches Load's handler.
            Return True
        End Function

        ''' REM Change5A～change8Eのデータ読み込み
        ''' <summary>
        ''' Change5A～change8Eのデータ読み込み
        ''' </summary>
        ''' <param name="filename"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Friend Function LoadOld3Gap(ByRef filename As String) As Boolean
            '' REM GAPデータ数の取得
            Dim intCount As Integer
            Dim GName As String = FileUtility.ChangeExtention(filename, "GAP")

            ' Load only sends sizes that are exact multiples of 27652, so the division is exact.
            ' Example: 55304 bytes gives 2 records.
            intCount = FileUtility.GetFileSize(GName, -1)
            intCount = CInt(intCount / 27652)

            '' REM ファイルオープン
            Dim oldFormatDatas() As OL3_DRCGAP
            ReDim oldFormatDatas(-1)
            FileUtility.BinaryGetOriginal(Of OL3_DRCGAP)(GName, oldFormatDatas)

            '' REM FIX&最大レイヤの取得・設定
            ReDim_UTILITY.DoReDim(True, _datas, intCount - 1)

            '' REM GAPデータの設定
            For I As Integer = 0 To (intCount - 1)
                ' Every record's target layer count comes from the first stored record. Any later
                ' record whose own stored count differs therefore takes the remapping branch
                ' below, with its own count as the source.
                _datas(I).layer = oldFormatDatas(0).layer
                _datas(I).NO = oldFormatDatas(I).NO

                If _datas(I).layer = oldFormatDatas(I).layer Then
                    For intFix As Integer = 0 To _datas(I).layer - 1
                        For intCNo As Integer = 0 To 35 ' 36
                            For intVCnt As Integer = 0 To 3
                                _datas(I).gap(intFix, intCNo, intVCnt) = _
                                        oldFormatDatas(I).gap(intFix, intCNo, intVCnt)
                                _datas(I).DCD(intFix, intCNo, intVCnt) = _
                                        oldFormatDatas(I).DCD(intFix, intCNo, intVCnt)
                            Next
                        Next
                    Next
                Else
                    For intCNo As Integer = 0 To 35 ' 36
                        For intVCnt As Integer = 0 To 3
                            _datas(I).gap(0, intCNo, intVCnt) = _
                                    oldFormatDatas(I).gap(0, intCNo, intVCnt)
                            _datas(I).DCD(0, intCNo, intVCnt) = _
                                    oldFormatDatas(I).DCD(0, intCNo, intVCnt)
                        Next
                    Next

                    ' Works like CNT in LoadOldGap. If the stored record has two or fewer layers,
                    ' intFix stays -1 and the inner target layers copy stored layer 0.
                    Dim intFix As Integer = -1
                    For intLayNo As Integer = 0 To _datas(I).layer - 3
                        If oldFormatDatas(I).layer > 2 Then
                            intFix = intLayNo Mod (oldFormatDatas(I).layer - 2)
                        End If
                        For intCNo As Integer = 0 To 35 ' 36
                            For intVCnt As Integer = 0 To 3
                                _datas(I).gap(intLayNo + 1, intCNo, intVCnt) = _
                                        oldFormatDatas(I).gap(intFix + 1, intCNo, intVCnt)
                                _datas(I).DCD(intLayNo + 1, intCNo, intVCnt) = _
                                        oldFormatDatas(I).DCD(intFix + 1, intCNo, intVCnt)
                            Next
                        Next
                    Next

                    ' The last target layer takes the record's last stored layer, so the outermost
                    ' layers survive any change in layer count.
                    For intCNo As Integer = 0 To 35 ' 36
                        For intVCnt As Integer = 0 To 3
                            _datas(I).gap(_datas(I).layer - 1, intCNo, intVCnt) = _
                                        oldFormatDatas(I).gap(oldFormatDatas(I).layer - 1, intCNo, intVCnt)
                            _datas(I).DCD(_datas(I).layer - 1, intCNo, intVCnt) = _
                                        oldFormatDatas(I).DCD(oldFormatDatas(I).layer - 1, intCNo, intVCnt)
                        Next
                    Next
                End If
            Next

            Return True
        End Function

        ''' REM 8FA11A～
        ''' <summary>
        ''' 8FA11A～の読み込み
        ''' </summary>
        ''' <param name="filename"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Friend Function LoadOld4Gap(ByRef filename As String) As Boolean
            '' REM GAPデータ数の取得
            Dim intCount As Integer
            Dim GName As String = FileUtility.ChangeExtention(filename, "GAP")

            intCount = FileUtility.GetFileSize(GName, -1)
            ' The size is an exact multiple of 55300 here but not of 27652, because Load tests
            ' 27652 first.
            intCount = CInt(intCount / 55300)

            '' REM ファイルオープン
            Dim oldFormatDatas() As OL4_DRCGAP
            ReDim oldFormatDatas(-1)
            FileUtility.BinaryGetOriginal(Of OL4_DRCGAP)(GName, oldFormatDatas)

            '' REM FIX&最大レイヤの取得・設定
            ReDim_UTILITY.DoReDim(True, _datas, intCount - 1)

            '' REM GAPデータの設定
            For I As Integer = 0 To (intCount - 1)
                ' Each record takes record 0's layer count. For record 0 the preserving resize
                ' above keeps the count Load stored before calling.
                _datas(I).layer = _datas(0).layer

                ' When the counts match, all 64 layer slots are copied, not just the layers in
                ' use.
                If _datas(I).layer = oldFormatDatas(I).layer Then
                    _datas(I).layer = oldFormatDatas(I).layer
                    _datas(I).NO = oldFormatDatas(I).NO

                    For intFix As Integer = 0 To 63
                        For intCNo As Integer = 0 To 35 ' 36
                            For intVCnt As Integer = 0 To 3
                                _datas(I).gap(intFix, intCNo, intVCnt) = _
                                        oldFormatDatas(I).gap(intFix, intCNo, intVCnt)
                                _datas(I).DCD(intFix, intCNo, intVCnt) = _
                                        oldFormatDatas(I).DCD(intFix, intCNo, intVCnt)
                            Next
                        Next
                    Next
                ElseIf (_datas(I).layer > 0) Then
                    ' When the target layer count is 0 or less, neither branch runs, and that
                    ' record keeps its layer value but gets no NO or table data from the file.
                    _datas(I).NO = oldFormatDatas(I).NO

                    For intCNo As Integer = 0 To 35 ' 36
                        For intVCnt As Integer = 0 To 3
                            _datas(I).gap(0, intCNo, intVCnt) = _
                                    oldFormatDatas(I).gap(0, intCNo, intVCnt)
                            _datas(I).DCD(0, intCNo, intVCnt) = _
                                    oldFormatDatas(I).DCD(0, intCNo, intVCnt)
                        Next
                    Next

                    Dim intFix As Integer = -1
                    For intLayNo As Integer = 0 To _datas(I).layer - 3
                        If oldFormatDatas(I).layer > 2 Then
                            intFix = intLayNo Mod (oldFormatDatas(I).layer - 2)
                        End If
                        For intCNo As Integer = 0 To 35 ' 36
                            For intVCnt As Integer = 0 To 3
                                _datas(I).gap(intLayNo + 1, intCNo, intVCnt) = _
                                        oldFormatDatas(I).gap(intFix + 1, intCNo, intVCnt)
                                _datas(I).DCD(intLayNo + 1, intCNo, intVCnt) = _
                                        oldFormatDatas(I).DCD(intFix + 1, intCNo, intVCnt)
                            Next
                        Next
                    Next

                    For intCNo As Integer = 0 To 35 ' 36
                        For intVCnt As Integer = 0 To 3
                            _datas(I).gap(_datas(I).layer - 1, intCNo, intVCnt) = _
                                        oldFormatDatas(I).gap(oldFormatDatas(I).layer - 1, intCNo, intVCnt)
                            _datas(I).DCD(_datas(I).layer - 1, intCNo, intVCnt) = _
                                        oldFormatDatas(I).DCD(oldFormatDatas(I).layer - 1, intCNo, intVCnt)
                        Next
                    Next
                End If
            Next

            Return True
        End Function

#End Region

#Region "NOW"

        ''' <summary>
        ''' Reads the current layout. The record count comes from the array the read returns, and
        ''' the stored layer count of each record drives the same remapping as the older loaders.
        ''' </summary>
        Friend Function LoadNowGap(ByRef filename As String) As Boolean
            Dim ioData As DRCGAP_IO
            Dim intCnt As Integer
            Dim bResult As Boolean = False
            Dim GName As String = FileUtility.ChangeExtention(filename, "GAP")

            intCnt = FileUtility.GetFileSize(GName, -1)
            ioData = New DRCGAP_IO
            ioData.Initialize()
            intCnt = CInt(intCnt / Len(ioData))

            Dim Datas() As DRCGAP
            ReDim Datas(-1)
            FileUtility.BinaryGetOriginal(Of DRCGAP)(GName, Datas)
            ' The first argument is the preserve flag (as in ReDimDatas), so record 0 keeps the
            ' layer count Load stored before this call.
            ReDim_UTILITY.DoReDim(True, _datas, System.Linq.Enumerable.Count(Datas) - 1)

            For i As Integer = 0 To System.Linq.Enumerable.Count(Datas) - 1
                Me._datas(i).layer = Me._datas(0).layer
                If Me._datas(i).layer = Datas(i).layer Then
                    With Datas(i)
                        Me._datas(i).layer = .layer
                        Me._datas(i).NO = .NO

                        ' This layout copies 11 entries in the third index, where the older
                        ' loaders copy 4.
                        For j As Integer = 0 To 63               ' REM 64 - 1
                            For k As Integer = 0 To 35           ' REM 36 - 1
                                For l As Integer = 0 To 10       ' REM 11 - 1
                                    Me._datas(i).gap(j, k, l) = .gap(j, k, l)
                                    Me._datas(i).DCD(j, k, l) = .DCD(j, k, l)
                                Next
                            Next
                        Next
                    End With
                ElseIf Me._datas(i).layer > 0 And Datas(i).layer > 0 Then
                    With Datas(i)
                        Me._datas(i).NO = .NO
                        For k As Integer = 0 To 35           ' REM 36 - 1
                            For l As Integer = 0 To 10       ' REM 11 - 1
                                Me._datas(i).gap(0, k, l) = .gap(0, k, l)
                                Me._datas(i).DCD(0, k, l) = .DCD(0, k, l)
                            Next
                        Next

                        Dim CNT As Integer = -1

                        ' The cycling works as in LoadOldGap. Example: target 5 layers and source
                        ' 3 gives j = 0..2, CNT = 0,0,0, so target layers 1 to 3 all take source
                        ' layer 1.
                        For j As Integer = 0 To Me._datas(i).layer - 3
                            If (Datas(i).layer > 2) Then
                                CNT = j Mod (Datas(i).layer - 2)
                            End If
                            For k As Integer = 0 To 35
                                For l As Integer = 0 To 10
                                    Me._datas(i).gap(j + 1, k, l) = Datas(i).gap(CNT + 1, k, l)
                                    Me._datas(i).DCD(j + 1, k, l) = Datas(i).DCD(CNT + 1, k, l)
                                Next
                            Next
                        Next

                        CNT += 1
                        For k As Integer = 0 To 35
                            For l As Integer = 0 To 10
                                Me._datas(i).gap(Me._datas(i).layer - 1, k, l) = Datas(i).gap(Datas(i).layer - 1, k, l)
                                Me._datas(i).DCD(Me._datas(i).layer - 1, k, l) = Datas(i).DCD(Datas(i).layer - 1, k, l)
                            Next
                        Next
                    End With
                End If
            Next

            bResult = True
            Return bResult
        End Function

#End Region

        ''' <summary>
        ''' Sets defaults in record 0 only. The gap value is 0.125 when License.MODELNO is 8 and
        ''' 0.15 otherwise. DCD is set to 0 for all 64 layers and 36 positions, but only at third
        ''' index 0. The layer count is PL_TBL(0).PNo minus 1, as in Load.
        ''' </summary>
        Private Sub InitializeGap()
            Dim gVal As Single

            If DataSet.Instance().License.MODELNO = 8 Then
                gVal = 0.125
            Else
                gVal = 0.15
            End If
            For I = 0 To 63
                For J = 0 To 35
                    Me._datas(0).DCD(I, J, 0) = 0
                    Me._datas(0).gap(I, J, 0) = gVal
                Next J
            Next I
            Me._datas(0).layer = BoadFileModule.PL_TBL(0).PNo - 1
            Me._datas(0).NO = 0


        End Sub

        ''' <summary>
        ''' filename is ByRef, so when it is empty the caller's own variable is replaced with the
        ''' active board file's name. Exceptions anywhere below end in default gaps and a True
        ''' result, so False can only come back from LoadOldGap.
        ''' </summary>
        Public Function Load(ByRef filename As String) As Boolean Implements IOpenCollection(Of DRCGAP).Load
            Load = False
            Dim LEN As Long

            Try
                ReDim_UTILITY.DoReDim(Me._datas, 0, False)
                If filename = "" Then filename = DataSet.ActiveBoardFile().Name

                If filename = "" Then
                    InitializeGap()
                    Return True
                End If

                Me._datas(0).NO = 0
                ' This must happen before a loader runs, because every loader reads the target
                ' layer count from record 0.
                Me._datas(0).layer = BoadFileModule.PL_TBL(0).PNo - 1
                Dim GName As String = FileUtility.ChangeExtention(filename, "GAP")
                ' A missing GAP file is not an error: defaults are built and True is returned.
                If FileUtility.GetFileExists(GName) = False Then
                    InitializeGap()
                    Return True
                End If
                ' The branch order matters. Sizes of exactly 27648 or 27650 are tested first, then
                ' multiples of 27652 before multiples of 55300, and anything else is treated as
                ' the current layout. A 55304-byte file is 2 × 27652 and goes to LoadOld3Gap,
                ' while 55300 leaves a remainder of 27648 and goes to LoadOld4Gap. An empty file
                ' also matches the third branch, since 0 Mod 27652 is 0.
                LEN = FileUtility.GetFileSize(GName, -1)

                ' REM オープンしたときのサイズによって処理を分岐
                If LEN = 27648 Then
                    ' REM 9.2.24以前
                    Load = Me.LoadOldGap(GName, 0)
                ElseIf LEN = 27650 Then
                    ' REM 9.2.24-change5A-1
                    Load = Me.LoadOld2Gap(GName)
                ElseIf (LEN Mod 27652) = 0 Then
                    ' REM change-5A～change-8E
                    Load = Me.LoadOld3Gap(GName)
                ElseIf (LEN Mod 55300) = 0 Then
                    ' REM 8FA11A～
                    Load = Me.LoadOld4Gap(GName)
                Else
                    ' REM NOW
                    Load = Me.LoadNowGap(GName)
                End If
            Catch ex As Exception
                ' Any failure, including a bad answer at the layer prompt, falls back to defaults
                ' instead of reporting an error.
                InitializeGap()
                Return True
            End Try
        End Function

        Public Function Save(ByRef filename As String) As Boolean Implements IOpenCollection(Of DRCGAP).Save
            Try
                Dim fname As String

                ' An empty filename falls back to FileLyoutModule.B_FILE_NAME. Unlike Load, this
                ' method leaves the caller's variable unchanged.
                If filename = "" Then
                    fname = FileLyoutModule.B_FILE_NAME
                Else
                    fname = filename
                End If
                fname = FileUtility.ChangeExtention(fname, "GAP")
                ' The old file is deleted first, so an empty array leaves no GAP file at all.
                FileUtility.FileDelete(fname)
                If 0 < Me._datas.Count Then
                    FileUtility.BinaryPutOriginal(Of DRCGAP)(fname, Me._datas)
                End If
                Return True
            Catch ex As Exception
                ' Errors are shown in a message box and reported as False, with no retry.
                MsgBox(ex.Message)
                Return False
            End Try
        End Function
    End Class
End Namespace
