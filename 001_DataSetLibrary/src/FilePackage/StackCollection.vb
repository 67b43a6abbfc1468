' Keeps a table of stack records (S_TBL) whose record 0 is a control record: its SCD holds the
' number of stacks and its DC0 the layout version. Load goes through LoadWork, which starts from a
' lone control record, reads the ".STK" file when one exists and sets the version to 7. Records
' are looked up by stack code with a binary search, so Sort must have ordered them first.
' SaearchSCode finds a stack by its first eight data codes, or appends a new one with the next
' code. Each setter reads a record with GetAt, changes it and writes it back with SetAt.
Option Strict On
Option Explicit On


Imports Common
Imports Common.Log
Imports Common.USignal
Imports Common.Structures
Imports Common.S_TBL_MODULE
Imports Common.LayoutData_MODULE


Namespace FilePackage
Public Class StackCollection
    Inherits FileDataCollection(Of S_TBL)

#Region "プロパティ"

    ''' <summary>
    ''' レコードタイプの唯一の要素数を取得または設定します。
    ''' </summary>
    ''' <value>要素数</value>
    ''' <returns>要素数</returns>
    ''' <remarks>SigTblは唯一の要素である(_datas(0))SCDフィールドを利用する</remarks>
    Public Overrides Property DataCount() As Integer
        Get
            ' SCD serves as the count in record 0 and as the stack code in records 1 onward; the
            ' setter narrows to Short, and CShort raises an overflow error beyond that range.
            Return _datas(0).SCD
        End Get
        Set(ByVal Value As Integer)
            _datas(0).SCD = CShort(Value)
        End Set
    End Property

    ''' <summary>
    ''' 現在の要素数を返します
    ''' </summary>
    ''' <returns>要素数</returns>
    ''' <remarks></remarks>
    Public Function GetDataMax() As Integer

        Return DataCount

    End Function

    ''' <summary>
    ''' レイヤーファイルのバージョンを取得または設定します。
    ''' </summary>
    ''' <value>バージョンのバイト列。</value>
    ''' <returns>バージョン。</returns>
    ''' <remarks>Sigtblの1レコードにDC0として含まれる。</remarks>
    Public Overrides Property Version() As Byte
        Get
            ' DC0 of record 0 holds the version; CByte raises an error for values outside 0 to
            ' 255.
            Return CByte(_datas(0).DC0)
        End Get
        Set(ByVal Value As Byte)
            _datas(0).DC0 = Value
        End Set
    End Property

#End Region

    ''' <summary>
    ''' スタック情報を作業バッファにロード
    ''' </summary>
    ''' <param name="filename">ロードファイル名(拡張なし)</param>
    ''' <returns>成功状態</returns>
    ''' <remarks></remarks>
    Public Function LoadWork(ByRef filename As String, ByRef myDatas() As S_TBL) As Boolean
        Try
            ''''' 1) Clear old data
            ReDim_UTILITY.DoReDim(myDatas, 0, False)
            myDatas(0).InitializeControlData()

            ''''' 2) Read new data
            ' A missing file keeps the control record 0, as the layer table does.
            If FileUtility.GetFileExists(FileUtility.ChangeExtention(filename, "STK")) Then FileUtility.BinaryGet(FileUtility.ChangeExtention(filename, "STK"), myDatas)

            ''''' 3) reset version
            myDatas(0).DC0 = 7

            Return True

        Catch ex As Exception
            MsgBox(ex.Message)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' スタック情報を現在のオブジェクトにロードします。
    ''' </summary>
    ''' <param name="filename">ロードファイル名(拡張なし)</param>
    ''' <returns>成功状態</returns>
    ''' <remarks></remarks>
    Public Overrides Function Load(ByRef filename As String) As Boolean
        Try
            ''''' 1) Read Stack Data
            Dim myDatas() As S_TBL = New S_TBL() {}
            Dim ret As Boolean = LoadWork(filename, myDatas)

            ''''' 2) Set New Data
            If ret Then FromArray(myDatas)
            Version = 7
            Return ret
        Catch ex As Exception
            MsgBox(ex.Message)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' スタック情報ファイルに現在のオブジェクトをセーブします。
    ''' </summary>
    ''' <param name="filename">ロードファイル名(拡張なし)</param>
    ''' <returns>成功状態</returns>
    ''' <remarks></remarks>
    Public Overrides Function Save(ByRef filename As String) As Boolean
        Dim sSTK As String
        Try
            sSTK = FileUtility.ChangeExtention(filename, "STK")
            ' The old file is deleted before writing, so if BinaryPut fails, no .STK file remains.
            FileUtility.FileDelete(sSTK)
            If 0 < _datas.Count Then
                FileUtility.BinaryPut(sSTK, Me.ToArray())
            End If
            Return True
        Catch ex As Exception
            MsgBox(ex.Message)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' 値を取得する
    ''' </summary>
    ''' <param name="scode">スタックコード(SCD)</param>
    ''' <param name="value"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function TryGetValue(ByVal scode As Short, ByRef value As S_TBL) As Boolean
        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        Dim tr As S_TBL = New S_TBL
        tr.SCD = scode
        ' Searches records 1 to the count in record 0 for one that compares equal to a record with
        ' only SCD set, using S_TBL's own ordering, the same one Sort uses. For example, with
        ' sorted codes 3, 5 and 9, scode 5 is found at index 2.
        Dim i As Integer = Array.BinarySearch(_datas, 1, _datas(0).SCD, tr)

        ' A negative result means no match, and value is given an empty S_TBL so the caller never
        ' keeps a stale record.
        If i < 0 Then
            value = New S_TBL
            Return False
        End If

        value = CType(_datas(i).Clone, S_TBL)

        Return True
    End Function

    ''' <summary>
    ''' データのソートを行います。
    ''' </summary>
    ''' <remarks></remarks>
    Public Overrides Sub Sort()
        ' Orders only records 1 to the count, leaving the control record at index 0.
        Array.Sort(_datas, 1, _datas(0).SCD)
    End Sub

    ''' <summary>
    ''' 要素の追加を行います。
    ''' </summary>
    ''' <param name="mySCD">スタックコード</param>
    ''' <param name="myDC">データコード配列</param>
    ''' <param name="myNTH">N列敷設</param>
    ''' <remarks></remarks>
    Public Overloads Sub Add(ByVal mySCD As Short, ByVal myDC() As Short, ByVal myNTH As Short)
        Dim stackItem As S_TBL = New S_TBL

        With stackItem
            .SCD = mySCD

            ' A missing code array is replaced by a single element of 0, so DCarray is never
            ' Nothing after Add.
            If myDC Is Nothing Then
                ReDim myDC(0)
                myDC(0) = 0
            End If
            .DCarray = myDC

            ' NTH is kept as a flag: 1 stays 1, and any other value, for example 2 or -1, becomes
            ' 0.
            .NTH = CType(IIf(myNTH = 1, 1, 0), Short)
        End With

        MyBase.Add(stackItem)
    End Sub

    ''' <summary>
    ''' インデックス指定による要素の設定を行います。
    ''' </summary>
    ''' <param name="index">インデックス番号。</param>
    ''' <param name="mySCD">スタック コード。</param>
    ''' <param name="myDC">データコード配列</param>
    ''' <remarks>ここでSCDの有無は関係ない</remarks>
    Public Overloads Sub SetAt(ByVal index As Integer, ByVal mySCD As Short, ByVal myDC() As Short)
        Dim thisStack As S_TBL = GetAt(index)

        ' A zero SCD or a Nothing array means "leave unchanged", so this overload cannot set SCD
        ' to 0.
        If Not mySCD = 0 Then
            thisStack.SCD = mySCD
        End If

        If Not myDC Is Nothing Then
            thisStack.DCarray = myDC
        End If

        SetAt(index, thisStack)
    End Sub

    ''' <summary>
    ''' インデックス指定による要素の設定を行います。
    ''' </summary>
    ''' <param name="index">インデックス番号。</param>
    ''' <param name="mySCD">スタック コード。</param>
    ''' <param name="myDC">参照インデックス番号</param>
    ''' <param name="myNTH">N列敷設</param>
    ''' <param name="myDMY">ダミーインデックス番号</param>
    ''' <remarks>ここでSCDの有無は関係ない</remarks>
    Public Overloads Sub SetAt(ByVal index As Integer, ByVal mySCD As Short, ByVal myDC() As Short, ByVal myNTH As Short, ByVal myDMY() As Short)
        Dim thisStack As S_TBL = GetAt(index)

        If Not mySCD = 0 Then
            thisStack.SCD = mySCD
        End If

        If Not myDC Is Nothing Then
            thisStack.DCarray = myDC
        End If

        ' As with SCD, a zero NTH leaves the stored value as it is.
        If Not myNTH = 0 Then
            thisStack.NTH = myNTH
        End If

        ' myDMY must hold at least two elements; only the first two are used.
        If Not myDMY Is Nothing Then
            thisStack.DMY0 = myDMY(0)
            thisStack.DMY1 = myDMY(1)
        End If

        SetAt(index, thisStack)
    End Sub

    ''' <summary>
    ''' スタックコードをセットする
    ''' </summary>
    ''' <param name="index">インデックス</param>
    ''' <param name="mySCD">スタックコード</param>
    ''' <remarks></remarks>
    Public Sub SetSCD(ByVal index As Integer, ByVal mySCD As Short)
        Dim thisStack As S_TBL = GetAt(index)

        thisStack.SCD = mySCD

        SetAt(index, thisStack)
    End Sub

    ''' <summary>
    ''' データコードを変更する
    ''' </summary>
    ''' <param name="index">インデックス</param>
    ''' <param name="indexDC">データコードインデックス</param>
    ''' <param name="value">値</param>
    ''' <remarks></remarks>
    Public Sub SetDC(ByVal index As Integer, ByVal indexDC As Integer, ByVal value As Short)
        Dim thisStack As S_TBL = GetAt(index)

        thisStack.DC(indexDC) = value

        SetAt(index, thisStack)
    End Sub

    ''' <summary>
    ''' N列敷設を設定する
    ''' </summary>
    ''' <param name="index">インデックス</param>
    ''' <param name="value">値</param>
    ''' <remarks></remarks>
    Public Sub SetNTH(ByVal index As Integer, ByVal value As Short)
        Dim thisStack As S_TBL = GetAt(index)

        thisStack.NTH = value

        SetAt(index, thisStack)
    End Sub

    ''' <summary>
    ''' スタックのDMY0:=0,DMY1:=0の値を再設定する
    ''' </summary>
    ''' <param name="index">インデックス</param>
    ''' <remarks></remarks>
    Public Sub ReSetDMY(ByVal index As Integer)
        Dim thisStack As S_TBL = GetAt(index)

        thisStack.DMY0 = 0
        thisStack.DMY1 = 0

        SetAt(index, thisStack)
    End Sub

    ''' <summary>
    ''' データコードからスタックを検索します
    ''' </summary>
    ''' <param name="myDcd">データコード配列</param>
    ''' <returns>見つかった場合的切なスタックコード、見つからなかった場合は新規のスタックコード</returns>
    ''' <remarks>見つからなかった場合データコードを新規に追加する</remarks>
    Public Function SaearchSCode(ByVal myDcd() As Short) As Short
        Dim thisSCode As Short = -1
        Dim i As Integer
        Dim j As Integer
        Dim thisStack As S_TBL

        For i = 1 To _datas.Count - 1
            thisStack = _datas(i)
            Dim isSame As Boolean = True
            ' Only the first eight data codes are compared, so myDcd must hold at least eight; the
            ' first matching record in storage order wins.
            For j = 0 To 7
                If thisStack.DC(j) <> myDcd(j) Then
                    isSame = False
                    Exit For
                End If
            Next
            If isSame Then
                thisSCode = thisStack.SCD
                Exit For
            End If
        Next i

        If thisSCode = -1 Then
            ' The new code is one more than the SCD of the last counted record; for example, with
            ' 3 stacks whose last code is 12, the new stack gets 13 and is appended with NTH 0.
            ' The code is unused only if the last record carries the largest code, as after Sort.
            thisSCode = CType(Me._datas(Me._datas(0).SCD).SCD + 1, Short)
            Add(thisSCode, myDcd, 0)
        End If

        Return thisSCode
    End Function

    Public Overrides Function Clone() As Object
        Dim myClone As StackCollection = New StackCollection
        Dim i As Integer

        ' The clone starts with its own control record, so only records 1 onward are copied, each
        ' through Clone and Add.
        For i = 1 To _datas.Count - 1
            myClone.Add(CType(_datas(i).Clone, S_TBL))
        Next

        Return myClone
    End Function

End Class
End Namespace
