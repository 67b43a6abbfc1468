' Keeps the aperture table of DCAPT entries that is read from and written to an .APT file. Slot 0
' of _datas is a header: its cd holds the entry count and its typ holds the version, and real
' entries start at index 1. Lookups scan either by shape and sizes or by code, and the Get...
' methods return a matching entry's code or add a fresh one through AddNewDCode, which hands out
' codes below 10000 and codes above 10000 as two separate ranges. Loops bounded by _datas(0).cd
' rely on the header count being current, which reading DataCount refreshes.
Option Strict Off
Option Explicit On

Imports Common
Imports Common.DCAPT_MODULE
Imports Common.FileUtility
Imports Common.StringUtility
Imports Common.PathUtility
Imports Common.Declare_Nclstd

Namespace FilePackage
Public Class AptCollection
    Inherits FileDataCollection(Of DCAPT)

    Public Overrides Property DataCount() As Integer
        Get
            ' The header count is rewritten from the real number of entries before it is returned,
            ' so a stale header never leaks out.
            _datas(0).cd = CShort(_datas.Count() - 1)
            DataCount = _datas(0).cd
        End Get
        Set(ByVal Value As Integer)
            _datas(0).cd = CShort(Value)
            ' The passed Value is overwritten at once, so the header always ends up as Count minus
            ' 1 whatever the caller set.
            _datas(0).cd = CShort(_datas.Count() - 1)
        End Set
    End Property

    Public Overrides Property Version() As Byte
        Get
            Version = CByte(_datas(0).typ)
        End Get
        Set(ByVal value As Byte)
            _datas(0).typ = value
        End Set
    End Property

    ''' <summary>
    ''' Matches on typ and on all five sizes exactly, with no tolerance, so r must hold at least
    ''' five elements.
    ''' </summary>
    Public Function GetIndexOf(ByVal typ As Short, ByVal r() As Single) As Integer
        Dim i As Integer
        Dim work As DCAPT
        For i = 1 To _datas.Count() - 1
            work = _datas(i)
            If work.typ = typ Then
                If work.R0 <> r(0) Then Continue For
                If work.R1 <> r(1) Then Continue For
                If work.R2 <> r(2) Then Continue For
                If work.R3 <> r(3) Then Continue For
                If work.R4 <> r(4) Then Continue For
                Return i
            End If
        Next i
        ' Nothing converts to 0 for an Integer, and 0 is the header slot, never a hit, so 0 means
        ' no match here.
        Return Nothing
    End Function

    ''' <summary>
    ''' Exact comparison of R0 and R1 against X and Y; returns the position, or -1 when no entry of
    ''' that typ matches.
    ''' </summary>
    Public Function PadIndexOf(ByVal typ As Short, ByVal X As Single, ByVal Y As Single) As Integer
        Dim i As Integer
        Dim work As DCAPT
        For i = 1 To _datas.Count() - 1
            work = _datas(i)
            If work.typ = typ Then
                If work.R0 = X And work.R1 = Y Then
                    Return i
                End If
            End If
        Next
        Return -1
    End Function


    ''' <summary>
    ''' Returns the code (cd), not the position, of the first Circle whose R0 lies within
    ''' SmallDecimal of the diameter, or -1 when there is none.
    ''' </summary>
    Public Function LandCodeOf(ByVal diameter As Double) As Integer
        Dim i As Integer
        Dim work As DCAPT
        For i = 1 To _datas.Count() - 1
            work = _datas(i)
            If work.typ = ShapeType.Circle Then
                If System.Math.Abs(work.R0 - diameter) < SmallDecimal Then
                    Return _datas(i).cd
                End If
            End If
        Next
        Return -1
    End Function

    ''' <summary>
    ''' Reuses the code of an existing circular land of that diameter, otherwise adds a Circle whose
    ''' first size is the diameter and whose other sizes are 0, taking its code from the below-10000
    ''' range.
    ''' </summary>
    Public Function GetLandCode(ByVal diameter As Double) As Integer
        Dim ret As Integer
        ret = LandCodeOf(diameter)
        If ret <> -1 Then Return ret
#Region "新しいランドコードを作る"
        Dim Size(5) As Single
        Dim i As Integer
        For i = 0 To 5
            Size(i) = 0
        Next
        Size(0) = diameter
#End Region
        Return AddNewDCode(0, ShapeType.Circle, Size)
    End Function

    ''' <summary>
    ''' Like PadIndexOf but compares with SmallDecimal tolerance and returns the code rather than
    ''' the position.
    ''' </summary>
    Public Function PadCodeOf(ByVal typ As Short, ByVal X As Single, ByVal Y As Single) As Integer
        Dim i As Integer
        Dim work As DCAPT
        For i = 1 To _datas.Count() - 1
            work = _datas(i)
            If work.typ = typ Then
                If (System.Math.Abs(work.R0 - X) < SmallDecimal And System.Math.Abs(work.R1 - Y) < SmallDecimal) Then
                    Return _datas(i).cd
                End If
            End If
        Next
        Return -1
    End Function

    Public Function GetPadCode(ByVal X As Single, ByVal Y As Single) As Integer
        Dim ret As Integer
        ' Only entries of typ 1 are searched for reuse; on a miss a Square is added with sizes X
        ' and Y.
        ret = PadCodeOf(1, X, Y)
        If ret <> -1 Then Return ret
#Region "新しいパッドを作る"
        Dim Size(5) As Single
        Dim i As Integer
        For i = 0 To 5
            Size(i) = 0
        Next
        Size(0) = X
        Size(1) = Y
#End Region
        Return AddNewDCode(0, ShapeType.Square, Size)
    End Function
    'ランド探しただしねじコードは常に無視
    Public Function GetSmallDiameter() As Integer

        Dim ret As Integer

        Dim i As Integer

        ' The sentinel 99999 starts the minimum search; if no Circle below code 10000 exists, ret
        ' is never set and 0 is returned. With code 4 at R0 0.8 and code 2 at R0 0.5, the result
        ' is 2.
        Dim shortest As Double = 99999

        For i = 1 To _datas(0).cd
            If _datas(i).typ = ShapeType.Circle AndAlso _datas(i).cd < 10000 Then
                If _datas(i).Rarray(0) < shortest Then
                    shortest = _datas(i).Rarray(0)
                    ret = _datas(i).cd
                End If
            End If
        Next


        Return ret
    End Function
    ''' <summary>
    ''' Looks the entry up by code. For a SealLand, R0 is passed as an integer to COM_GETCASIZE,
    ''' which fills a and b, and the smaller of the two is the size; every other shape gives its
    ''' first size. Returns -1 for an unknown code.
    ''' </summary>
    Public Function GetLandSize(ByVal dcode As Integer) As Double
        Dim i As Integer
        Dim a As Double
        Dim b As Double
        For i = 1 To _datas.Count() - 1
            If _datas(i).cd = dcode Then
                Select Case _datas(i).typ
                    Case ShapeType.SealLand
                        COM_GETCASIZE(CInt(_datas(i).R0), a, b)
                        Return System.Math.Min(a, b)
                    Case Else
                        Return _datas(i).Rarray(0)
                End Select
            End If
        Next
        Return -1
    End Function

    Public Function Contains(ByVal dcode As Short) As Boolean
        Dim dc As DCAPT
        Return Me.TryGetValue(dcode, dc)
    End Function

    ''' <summary>
    ''' Binary search over indices 1 to Count-1 with a key that has only cd set, so the entries must
    ''' already be ordered for the search to be valid; a negative index means not found, and value
    ''' becomes Nothing.
    ''' </summary>
    Public Function TryGetValue(ByVal dcode As Short, ByRef value As DCAPT) As Boolean
        Dim index As Integer
        Dim key As DCAPT
        key = New DCAPT
        key.cd = dcode
        index = Array.BinarySearch(Of DCAPT)(_datas, 1, _datas.Count() - 1, key)
        If 0 > index Then
            value = Nothing
            Return False
        End If
        value = _datas(index)
        Return True
    End Function

    ''' <summary>
    ''' Linear search returning the position of the code, or -1; it stops at the header count, not
    ''' at the array's end.
    ''' </summary>
    Public Function SearchValue(ByVal cd As Integer) As Integer
        Dim i As Integer
        For i = 1 To _datas(0).cd
            If _datas(i).cd = cd Then
                Return i
            End If
        Next i
        Return -1
    End Function
    ''' <summary>
    ''' Reads the .APT file with the same base name into myDatas and stamps version 7 into the
    ''' header; any error is shown in a message box and gives False.
    ''' </summary>
    Public Function LoadWork(ByRef filename As String, ByRef myDatas() As DCAPT) As Boolean
        Try
            ReDim_UTILITY.DoReDim(myDatas, 0, False)
            BinaryGet(ChangeExtention(filename, "APT"), myDatas)
            myDatas(0).typ = 7
            Return True
        Catch ex As Exception

            MsgBox(ex.Message)
            Return False
        End Try

    End Function
    Public Overrides Function Load(ByRef filename As String) As Boolean
        Try

            Dim myDate(-1) As DCAPT
            Dim ret As Boolean
            ret = LoadWork(filename, myDate)
            If ret Then FromArray(myDate)
            ' Version is set to 7 whether LoadWork succeeded or not.
            Version = 7
            Return ret
        Catch ex As Exception

            MsgBox(ex.Message)
            Return False
        End Try

    End Function
    Public Overrides Function Save(ByRef filename As String) As Boolean
        Dim APTname As String
        Try


            APTname = ChangeExtention(filename, "APT")
            '古いデータ消去
            FileDelete(APTname)
            If 0 < _datas.Count() Then
                BinaryPut(APTname, Me.ToArray)
            End If
            Return True
        Catch ex As Exception

            MsgBox(ex.Message)
            Return False
        End Try

    End Function

    Public Overrides Sub Sort()
        Dim comp As IComparer(Of DCAPT)
        comp = New ReverseComparer
        ' Sorting starts at 1 with length Count-1 so the header stays in slot 0; ReverseComparer
        ' orders ascending by cd.
        Array.Sort(_datas, 1, _datas.Count() - 1, comp)
    End Sub

    Public Class ReverseComparer
        Implements IComparer(Of DCAPT)
        Public Function Compare(ByVal x As DCAPT, ByVal y As DCAPT) As Integer Implements IComparer(Of DCAPT).Compare
            Return x.cd.CompareTo(y.cd)
        End Function

    End Class

    Public Overloads Sub Add(ByVal myDcode As Short, ByVal myShape As ShapeType, ByVal mySizes() As Single)
        Dim myData As New DCAPT
        myData.cd = myDcode
        myData.typ = CShort(myShape)
        myData.Rarray = mySizes
        Add(myData)
    End Sub

    ''' <summary>
    ''' With dtype 0 the new code is one above the highest code below 10000, starting from 0;
    ''' otherwise it is one above the larger of 10000 and the highest code. With codes 1, 2, 5 and
    ''' 10003 present, dtype 0 gives 6 and any other dtype gives 10004; in an empty table they give
    ''' 1 and 10001.
    ''' </summary>
    Public Function AddNewDCode(ByVal dtype As Integer, ByVal myShape As ShapeType, ByVal mySizes() As Single) As Short
        Dim myCode As Short
        If dtype = 0 Then
            myCode = 0
            Dim i As Integer
            For i = 1 To _datas.Count() - 1
                If _datas(i).cd > myCode And _datas(i).cd < 10000 Then
                    myCode = _datas(i).cd
                End If
            Next
        Else
            myCode = 10000
            Dim i As Integer
            For i = 1 To _datas.Count() - 1
                If _datas(i).cd > myCode Then
                    myCode = _datas(i).cd
                End If
            Next
        End If
        myCode = CShort(myCode + 1)
        Add(myCode, myShape, mySizes)
        Return myCode
    End Function

    ''' <summary>
    ''' Passing -1 for the code or shape, or Nothing for the sizes, leaves that field as it was.
    ''' </summary>
    Public Overloads Sub SetAt(ByVal index As Integer, ByVal myDcode As Short, ByVal myShape As Short, ByVal mySizes() As Single)
        Dim mydata As DCAPT = GetAt(index)
        If myDcode <> -1 Then
            mydata.cd = myDcode
        End If
        If myShape <> -1 Then
            mydata.typ = myShape
        End If
        If mySizes IsNot Nothing Then
            mydata.Rarray = mySizes
        End If
        Me.SetAt(index, mydata)
    End Sub

    ''' <summary>
    ''' Only the entries from index 1 onward are cloned and added, so the source's header slot is
    ''' not copied.
    ''' </summary>
    Public Overrides Function Clone() As Object
        Dim cln As New AptCollection
        Dim i As Integer
        For i = 1 To _datas.Count() - 1
            cln.Add(CType(_datas(i).Clone, DCAPT))
        Next
        Return cln
    End Function
    ''' <summary>
    ''' Each setter fetches the entry with GetAt, changes one field, and stores it back with SetAt.
    ''' </summary>
    Public Sub SetR(ByVal index As Integer, ByVal rIndex As Integer, ByVal value As Single)
        Dim data As DCAPT = GetAt(index)
        data.R(rIndex) = value
        SetAt(index, data)
    End Sub
    Public Sub SetR(ByVal index As Integer, ByVal value As Single())
        Dim data As DCAPT = GetAt(index)
        Dim i As Integer
        ' Only R(0) to R(4) are copied, so value must hold at least five elements.
        For i = 0 To 4
            data.R(i) = value(i)
        Next
        SetAt(index, data)
    End Sub
    Public Sub Setcd(ByVal index As Integer, ByVal value As Short)
        Dim data As DCAPT = GetAt(index)
        data.cd = value
        SetAt(index, data)
    End Sub
    Public Sub Settyp(ByVal index As Integer, ByVal value As Short)
        Dim data As DCAPT = GetAt(index)
        data.typ = value
        SetAt(index, data)
    End Sub
    ''' <summary>
    ''' Zeroes size parameters that a shape does not use, leaving SealLand entries untouched. The
    ''' shape in the low four bits (typ Mod 16) picks the first unused size: 1 for a Circle, 2 for a
    ''' Square, Rectangle or Octagon, and 5 otherwise, where the loop to 2 does not run. A typ above
    ''' SealLand and below 32 then loses R(4) only, and a lower typ loses R(3) and R(4). A Circle
    ''' whose typ is below SealLand thus keeps only R(0).
    ''' </summary>
    Public Sub CleanUp()
        Dim ii As Short
        Dim rindex As Integer
        Dim sts As Integer
        Dim typ As Short
        For ii = 1 To _datas(0).cd
            typ = _datas(ii).typ
            If typ = ShapeType.SealLand Then Continue For
            Select Case _datas(ii).typ Mod 16
                Case ShapeType.Circle
                    sts = 1
                Case ShapeType.Square, ShapeType.Rectangle, ShapeType.Octagon
                    sts = 2
                Case Else
                    sts = 5
            End Select
            For rindex = sts To 2
                _datas(ii).R(rindex) = 0
            Next
            If typ > ShapeType.SealLand Then
                If typ < 32 Then
                    _datas(ii).R(4) = 0
                End If
            Else
                For rindex = 3 To 4
                    _datas(ii).R(rindex) = 0
                Next
            End If
        Next
    End Sub
    ''' <summary>
    ''' Writes every slot, header included, to AptList.csv under PUT_DIR, one line per slot as cd,
    ''' typ and R0 to R4, each followed by a comma.
    ''' </summary>
    Public Sub Debug_csv()
        Dim work As DCAPT
        Dim sw As New ReportOut(PUT_DIR & "AptList.csv", False)
        For Each work In _datas
            With work
            sw.WriteLine( _
            .cd.ToString & "," _
            & .typ.ToString & "," _
            & .R0.ToString & "," _
            & .R1.ToString & "," _
            & .R2.ToString & "," _
            & .R3.ToString & "," _
            & .R4.ToString & "," _
            )
            End With
        Next
        sw.Close()
    End Sub
End Class
End Namespace
