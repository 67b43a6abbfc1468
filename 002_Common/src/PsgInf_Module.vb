''' <summary>
''' Groups records under one signal name. Records with a nonzero fid go to one list, deduplicated by
''' their bsr and psr pair, and all others go to a second list. Initialize must run first, because a
''' new structure's lists are Nothing.
''' </summary>
Public Module PsgInf_Module
#Region "信号構造体"
    ''' <summary>信号構造体</summary>
    <Serializable()> _
    Public Structure PicksSignal
        Implements IFixedArrayInterface
        Dim SIG As String                     'SN名称

        ''' <summary>
        ''' Keyed by bsr text; NameValueCollection joins values added under one key with commas, so
        ''' Split on "," yields every psr stored for that bsr.
        ''' </summary>
        Private _PList As Specialized.NameValueCollection
        Private _PDATA As List(Of RecTbl)
        Private _DATA As List(Of RecTbl)
        Sub Initialize(ByVal sn As String)
            Initialize()
            SIG = sn
        End Sub

        Sub Initialize() Implements IFixedArrayInterface.Initialize
            _DATA = New List(Of RecTbl)
            _PList = New Collections.Specialized.NameValueCollection
            _PDATA = New List(Of RecTbl)
        End Sub

        ReadOnly Property PDATA() As RecTbl()
            Get
                Return _PDATA.ToArray
            End Get
        End Property
        ReadOnly Property BDATA() As RecTbl()
            Get
                Return _DATA.ToArray
            End Get
        End Property

        Sub Add(ByVal rec As RecTbl)
            ' Records with fid 0 are appended with no duplicate check.
            If (rec.fid <> 0) Then

                ' Skips a record whose psr is already listed under its bsr, the same test
                ' SearchPart makes.
                If Split(_PList(rec.bsr.ToString), ",").Contains(rec.psr) = True Then
                    Exit Sub
                End If

                _PList.Add(rec.bsr, rec.psr)
                _PDATA.Add(rec)
            Else
                _DATA.Add(rec)
            End If


        End Sub

        Sub RemoveSRec(ByVal srec As Integer)
            For I As Integer = 0 To _DATA.Count - 1
                If _DATA(I).bsr = srec Then
                    '見つかった場合
                    _DATA.RemoveAt(I)
                    Exit Sub
                End If
            Next
        End Sub

        Sub RemovePRec(ByVal srec As Integer)
            For I As Integer = 0 To _PDATA.Count - 1
                If _PDATA(I).bsr = srec Then
                    '見つかった場合
                    _PDATA.RemoveAt(I)
                    ' Each call removes one match and recurses, so every _PDATA record with this
                    ' bsr goes before its key leaves _PList.
                    RemovePRec(srec)
                    _PList.Remove(srec)
                    Exit Sub
                End If
            Next
        End Sub

        ''' <summary>
        ''' Builds a new list with the nonzero-fid records first.
        ''' </summary>
        Function DATAS() As List(Of RecTbl)
            Dim lst As New List(Of RecTbl)
            lst.AddRange(_PDATA)
            lst.AddRange(_DATA)

            Return lst
        End Function


        Function SearchPart(ByVal rec As RecTbl) As Boolean
            If _PList.AllKeys.Contains(rec.bsr) AndAlso Split(_PList(rec.bsr.ToString), ",").Contains(rec.psr) = True Then
                Return True
            Else
                Return False
            End If
        End Function
    End Structure


#End Region
End Module
