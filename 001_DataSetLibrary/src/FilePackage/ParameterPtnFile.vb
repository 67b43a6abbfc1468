' Holds the in-memory tables of four parameter files: HBS, HPG, PTN and SWP. Each file takes its
' parent's name with the matching extension, and CreateBuilder supplies the FileBuilder used to
' load or save it. Most tables are an array plus a separate Short count, so the array length and
' the used count can differ, and GetIndex lookups scan the whole array. The HBS, HPG and SWP parts
' snapshot their table with SaveDatas and roll it back with BackDatas, which expects SaveDatas to
' have run first. CheckExpand on the HBS part reloads through the builder and may save before
' putting the in-memory table back.
Imports DataSetLibrary.BaseFiles
Imports Common

Namespace FilePackage

    Partial Public Class ParameterHbsFile
        Inherits ParameterFile

#Region " フィールド "

        '配線方向コマンドデータ格納
        Private _datas() As Haifumoto
        ''' <summary>
        ''' Count of entries in use (cHaifu). HaifuBup and HaifuRst copy only this many entries, not
        ''' the whole array.
        ''' </summary>
        Private _ndatas As Short
        ''' <summary>
        ''' Selected command NO (nHaifu). CheckExpand looks among the loaded entries for one
        ''' carrying this NO.
        ''' </summary>
        Private _nHaifu As Short

        '検索用バックアップデータ
        Private _backup() As Haifumoto
        ''' <summary>
        ''' Count stored with _backup by SaveDatas and written back into _ndatas by BackDatas.
        ''' </summary>
        Private _nbackup As Short

#End Region

#Region " プロパティ用 "

        '配線方向コマンドデータ
        Public ReadOnly Property Haifu() As Haifumoto()
            Get
                Return Me._datas
            End Get
        End Property

        ''' <summary>
        ''' ReDim takes an upper bound, so the array gets size+1 elements; size 3 gives indices 0 to
        ''' 3. Without Preserve, all existing entries are discarded.
        ''' </summary>
        Public Sub ReDimHaifu(ByVal size As Integer, Optional ByVal Preserve As Boolean = False)
            If Preserve Then
                ReDim Preserve Me._datas(size)
            Else
                ReDim Me._datas(size)
            End If

        End Sub

        Default Public ReadOnly Property GetIndex(ByVal Param As Short) As Integer
            Get
                Dim i As Integer

                ' Scans every slot, including any beyond cHaifu. It returns the first index whose
                ' NO equals Param, or -1 when there is no match or the array is empty.
                For i = 0 To Me._datas.Count - 1
                    If Me._datas(i).NO = Param Then
                        Return i
                    End If
                Next

                Return -1
            End Get
        End Property

        Public Property cHaifu() As Short
            Get
                Return Me._ndatas
            End Get
            Set(ByVal Value As Short)
                Me._ndatas = Value
            End Set
        End Property

        Public Property nHaifu() As Short
            Get
                Return Me._nHaifu
            End Get
            Set(ByVal Value As Short)
                Me._nHaifu = Value
            End Set
        End Property

#End Region

#Region " コンストラクタ "
        Sub New()
            MyBase.New()
            ' An upper bound of -1 makes a zero-length array rather than Nothing, so GetIndex and
            ' the copy loops run zero times.
            ReDim _datas(-1)
            _ndatas = 0
        End Sub

        Sub New(ByRef myParent As BaseFile)
            Me.New()
            _parent = myParent
            ' The name is the parent's file name with its extension changed to HBS.
            Name = FileUtility.ChangeExtention(myParent.Name, "HBS")
        End Sub
#End Region

#Region " クローン "
        Public Overrides Function Clone() As Object
            Return New ParameterHbsFile(Me)
        End Function
#End Region

#Region " ビルダー "

        Public Overrides Function CreateBuilder() As FileBuilder
            Return New ParameterHbsFileBuilder
        End Function
#End Region

#Region "メソッド"
        ''' <summary>
        ''' データの退避
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub SaveDatas()
            ' Snapshot of the table and its count. A later SaveDatas replaces this snapshot;
            ' BackDatas copies it back.
            CopyUtility.CloneArray(_datas, _backup)
            _nbackup = _ndatas
        End Sub
        ''' <summary>
        ''' データの退避を戻す
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub BackDatas()
            CopyUtility.CloneArray(_backup, _datas)
            _ndatas = _nbackup
        End Sub
#End Region

#Region " その他パブリックメソッド "

        '配線方向コマンドデータバックアップ (元の_datas の内容を引数にコピー)
        Private Sub HaifuBup(ByRef hf As HaifuStore, ByVal mf As ParameterHbsFile)
            With mf
                ' Copies nHaifu, cHaifu and the first cHaifu entries into hf. hf.hf is resized to
                ' upper bound cHaifu, which is one slot more than gets filled.
                hf.NO = .nHaifu
                hf.ct = .cHaifu
                ReDim Preserve hf.hf(.cHaifu)
                For i As Integer = 0 To .cHaifu - 1
                    hf.hf(i) = .Haifu(i)
                Next i
            End With

        End Sub

        '配線方向コマンドデータ復元 (引数の内容を元の_datas にコピー)
        Private Sub HaifuRst(ByVal hf As HaifuStore, ByRef mf As ParameterHbsFile)
            With mf
                .nHaifu = hf.NO
                .cHaifu = hf.ct
                ' Preserve keeps the current contents before the first hf.ct slots are
                ' overwritten. With upper bound hf.ct, the array ends one slot longer than the
                ' count.
                .ReDimHaifu(hf.ct, True)
                For i As Integer = 0 To hf.ct - 1
                    .Haifu(i) = hf.hf(i)
                Next i
            End With
        End Sub

        'データ更新時、一致するNOのデータがない場合()
        Public Sub CheckExpand()
            Dim hf As HaifuStore
            Dim save As Short
            Dim i As Integer

            hf = New HaifuStore()


            '現在配線方向コマンドデータを退避
            Me.HaifuBup(hf, Me)

            Me.Name = "NULL"
            Me.CreateBuilder.Load(Me)

            ' After a full loop, i equals cHaifu, which the next test reads as not found. With
            ' cHaifu 0 the loop never runs and i stays 0, which also counts as not found.
            For i = 0 To Me.cHaifu - 1
                If Me.Haifu(i).NO = hf.NO Then
                    Exit For
                End If
            Next

            ' Example of not found: backed-up NO 5 against loaded NOs 1, 2 and 3 leaves i = 3. The
            ' backup is restored but keeps the nHaifu the load left, the file is saved, and only
            ' then is nHaifu set back to 5.
            If (i >= Me.cHaifu) Then
                save = Me.nHaifu
                Me.HaifuRst(hf, Me)
                Me.nHaifu = save
                Me.CreateBuilder.Save(Me)

                Me.nHaifu = hf.NO
            Else
                ' A match exists, so the backed-up table and nHaifu are restored without saving.
                Me.HaifuRst(hf, Me)
            End If

        End Sub

#End Region

    End Class

    Partial Public Class ParameterHpgFile
        Inherits ParameterFile

#Region " フィールド "

        '見積り外形データ格納
        Private _datas() As Mitsumori
        ''' <summary>
        ''' Used count for _datas (cMitsum). It is kept apart from _odatas, which backs nMitsum.
        ''' </summary>
        Private _ndatas As Short
        Private _odatas As Short

        '検索用バックアップデータ
        Private _backup() As Mitsumori
        Private _nbackup As Short

#End Region

#Region " プロパティ用 "
        '見積り外形データ
        Public ReadOnly Property Mitsum() As Mitsumori()
            Get
                Return Me._datas
            End Get
        End Property

        Public Sub ReDimMitsum(ByVal size As Integer, Optional ByVal Preserve As Boolean = False)
            ReDim_UTILITY.DoReDim(Me._datas, size, Preserve)

        End Sub

        Default Public ReadOnly Property GetIndex(ByVal Param As Short) As Integer
            Get
                Dim i As Integer

                For i = 0 To Me._datas.Count - 1
                    ' Compares absolute values, so an entry stored with NO -7 is found by Param 7.
                    ' The first match wins, and -1 means none.
                    If Math.Abs(Me._datas(i).NO) = Param Then
                        Return i
                    End If
                Next

                Return -1
            End Get
        End Property

        Public ReadOnly Property GetNo(ByVal Param As Integer) As Short

            Get
                ' Gives the NO at array position Param as a positive value. Math.Abs throws
                ' OverflowException if that NO is Short.MinValue.
                Return Math.Abs(Me._datas(Param).NO)
            End Get
        End Property

        Public Property cMitsum() As Short
            Get
                Return Me._ndatas
            End Get
            Set(ByVal Value As Short)
                Me._ndatas = Value
            End Set
        End Property

        Public Property nMitsum() As Short
            Get
                Return Me._odatas
            End Get
            Set(ByVal Value As Short)
                Me._odatas = Value
            End Set
        End Property

#End Region

#Region " コンストラクタ "
        Sub New()
            MyBase.New()
            ReDim_UTILITY.DoReDim(_datas, -1)
            _ndatas = 0
        End Sub

        Sub New(ByRef myParent As BaseFile)
            Me.New()
            _parent = myParent
            Name = FileUtility.ChangeExtention(myParent.Name, "HPG")
        End Sub
#End Region

#Region " クローン "
        Public Overrides Function Clone() As Object
            Return New ParameterHpgFile(Me)
        End Function
#End Region

#Region " ビルダー "

        Public Overrides Function CreateBuilder() As FileBuilder
            Return New ParameterHpgFileBuilder()
        End Function
#End Region

#Region "メソッド"
        ''' <summary>
        ''' データの退避
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub SaveDatas()
            ' Same snapshot and rollback pair as the HBS part, here over the Mitsumori table and
            ' its count.
            CopyUtility.CloneArray(_datas, _backup)
            _nbackup = _ndatas
        End Sub
        ''' <summary>
        ''' データの退避を戻す
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub BackDatas()
            CopyUtility.CloneArray(_backup, _datas)
            _ndatas = _nbackup
        End Sub
#End Region


    End Class

    ''' <summary>
    ''' Holds the pattern parameter tables: prohibited-area entries, curve and taper end-position
    ''' corrections, fixed vias and a two-dimensional minimum-value table, plus the section keywords
    ''' for the pattern file.
    ''' </summary>
    Public Class ParameterPtnFile
        Inherits ParameterFile

#Region " フィールド "
        '禁止エリア設定テーブル
        Private _ArDRC() As AreaDRC
        ''' <summary>
        ''' Used count for _ArDRC. _ArImply has no count field and is sized only by its array
        ''' bounds.
        ''' </summary>
        Private _nArDRC As Short
        Private _ArImply() As AreaImply

        '曲線最終位置ずれ補正テーブル
        Private _st_tbl() As Scdtbl
        Private _nST_TBL As Short
        '先細り最終位置補正テーブル
        Private _TP_TBL As Tapertbl
        '固定ビアテーブル
        Private _VI_TBL As UniqueViatbl2Collection
        '最小設定値テーブル
        Private _WD_TBL(,) As Wdttbl
        ''' <summary>
        ''' Flags that start False and are copied by the copy constructor. _fST_TBL is Friend, so
        ''' code elsewhere in the assembly can set it without the property.
        ''' </summary>
        Private _fWD_TBL As Boolean
        Friend _fST_TBL As Boolean

#End Region

#Region " プロパティ用 "
        '禁止エリア設定テーブル
        Public ReadOnly Property ArDRC() As AreaDRC()
            Get
                Return Me._ArDRC
            End Get
        End Property

        Public Sub ReDimArDRC(ByVal size As Integer, Optional ByVal Preserve As Boolean = False)
            ReDim_UTILITY.DoReDim(Me._ArDRC, size, Preserve)
        End Sub

        Public Property nArDRC() As Short
            Get
                Return Me._nArDRC
            End Get
            Set(ByVal Value As Short)
                Me._nArDRC = Value
            End Set
        End Property

        Public ReadOnly Property ArImply() As AreaImply()
            Get
                Return Me._ArImply
            End Get
        End Property

        Public Sub ReDimArImply(ByVal size As Integer, Optional ByVal Preserve As Boolean = False)
            ReDim_UTILITY.DoReDim(Me._ArImply, size, Preserve)
        End Sub

        '曲線最終位置ずれ補正テーブル
        Public ReadOnly Property st_tbl() As Scdtbl()
            Get
                Return _st_tbl
            End Get
        End Property
        Public Property nST_TBL() As Short
            Get
                Return Me._nST_TBL
            End Get
            Set(ByVal Value As Short)
                Me._nST_TBL = Value
            End Set
        End Property
        '先細り最終位置補正テーブル
        Public ReadOnly Property TP_TBL() As Tapertbl
            Get
                Return Me._TP_TBL
            End Get
        End Property
        Public Sub SetTP_TBL(ByVal Value As Tapertbl)
            ' Stores the Clone of the given table rather than the passed instance. The VI_TBL
            ' setter, by contrast, keeps whatever reference it is given.
            Me._TP_TBL = CType(Value.Clone, Tapertbl)
        End Sub

        '固定ビアテーブル
        Public Property VI_TBL() As UniqueViatbl2Collection
            Get
                Return Me._VI_TBL
            End Get
            Set(ByVal Value As UniqueViatbl2Collection)
                Me._VI_TBL = Value
            End Set
        End Property

        '最小設定値テーブル
        Public ReadOnly Property WD_TBL() As Wdttbl(,)
            Get
                Return Me._WD_TBL
            End Get
        End Property

        Public Property fWD_TBL() As Boolean
            Get
                Return _fWD_TBL
            End Get
            Set(ByVal Value As Boolean)
                Me._fWD_TBL = Value
            End Set
        End Property

        Public Property fST_TBL() As Boolean
            Get
                Return _fST_TBL
            End Get
            Set(ByVal Value As Boolean)
                Me._fST_TBL = Value
            End Set
        End Property

#End Region

#Region " コンストラクタ "
        Protected Sub New()
            MyBase.New()
            ' Sets the four section keywords. The copy constructor builds the same list again
            ' rather than copying it from the source.
            ReDim _ptnkwd(3)
            _ptnkwd(0) = "[PatternLine]"
            _ptnkwd(1) = "[PatternVia]"
            _ptnkwd(2) = "[PatternTaper]"
            _ptnkwd(3) = "[PatternAreaDRC]"
            '禁止エリア設定テーブル
            ReDim_UTILITY.DoReDim(Me._ArDRC, -1)
            Me._nArDRC = 0

            ReDim_UTILITY.DoReDim(Me._ArImply, -1)

            '-----------------------------------------------------------------------
            '*  曲線最終位置ずれ補正テーブル
            '***********************************************************************
            ReDim Me._st_tbl(-1)
            Me._nST_TBL = 0
            '-----------------------------------------------------------------------
            '*  先細り最終位置補正テーブル
            '***********************************************************************
            Me._TP_TBL = New Tapertbl()
            Me._TP_TBL.Initialize()
            '-----------------------------------------------------------------------
            '*  固定ビアテーブル
            '***********************************************************************
            Me._VI_TBL = New UniqueViatbl2Collection()
            '-----------------------------------------------------------------------
            '*  最小設定値テーブル
            '***********************************************************************
            ReDim Me._WD_TBL(-1, -1)
            Me._fWD_TBL = False
            Me._fST_TBL = False


        End Sub

        ''' <summary>
        ''' Copy constructor used by Clone. Each table is duplicated through CopyUtility.CloneArray
        ''' or an element Clone, not by reference assignment. The parent and name are not set here.
        ''' </summary>
        Protected Sub New(ByRef myObject As ParameterPtnFile)
            MyBase.New()

            ReDim _ptnkwd(3)
            _ptnkwd(0) = "[PatternLine]"
            _ptnkwd(1) = "[PatternVia]"
            _ptnkwd(2) = "[PatternTaper]"
            _ptnkwd(3) = "[PatternAreaDRC]"

            '禁止エリア設定テーブル
            CopyUtility.CloneArray(myObject._ArDRC, Me._ArDRC)
            Me._nArDRC = myObject._nArDRC

            CopyUtility.CloneArray(myObject._ArImply, Me._ArImply)

            '-----------------------------------------------------------------------
            '*  曲線最終位置ずれ補正テーブル
            '***********************************************************************
            CopyUtility.CloneArray(myObject._st_tbl, Me._st_tbl)
            Me._nST_TBL = myObject._nST_TBL
            '-----------------------------------------------------------------------
            '*  先細り最終位置補正テーブル
            '***********************************************************************
            Me._TP_TBL = CType(myObject._TP_TBL.Clone, Tapertbl)
            '-----------------------------------------------------------------------
            '*  固定ビアテーブル
            '***********************************************************************


            Me._VI_TBL = CType(myObject._VI_TBL.Clone, UniqueViatbl2Collection)
            '-----------------------------------------------------------------------
            '*  最小設定値テーブル
            '***********************************************************************

            ReDim Me._WD_TBL(myObject._WD_TBL.GetLength(0) - 1, myObject._WD_TBL.GetLength(1) - 1)
            ' The copy gets the source's two dimensions, and each element is cloned one by one. A
            ' (-1,-1) source has length 0 in both dimensions, so the copy is empty and the loops
            ' never run.
            For pt1 As Integer = 0 To myObject._WD_TBL.GetLength(0) - 1
                For pt2 As Integer = 0 To myObject._WD_TBL.GetLength(1) - 1
                    Me._WD_TBL(pt1, pt2) = CType(myObject._WD_TBL(pt1, pt2).Clone, Wdttbl)
                Next
            Next

            Me._fWD_TBL = myObject._fWD_TBL
            Me._fST_TBL = myObject._fST_TBL

        End Sub

        Sub New(ByRef myParent As BaseFile)
            Me.New()
            _parent = myParent
            ' The name is the parent's file name with its extension changed to PTN.
            Name = FileUtility.ChangeExtention(myParent.Name, "PTN")
        End Sub
#End Region

#Region " クローン "
        Public Overrides Function Clone() As Object
            Return New ParameterPtnFile(Me)
        End Function
#End Region

#Region "ビルダー"
        Public Overrides Function CreateBuilder() As FileBuilder
            Return New ParameterPtnFileBuilder
        End Function
#End Region

#Region " その他パブリックメソッド "

        ''' <summary>
        ''' Arguments come in (preserve, size) order, the reverse of ReDimArDRC. The upper bound
        ''' size gives size+1 slots.
        ''' </summary>
        Public Sub ReDimSt_tbl(ByVal myPreseve As Boolean, ByVal size As Integer)
            If myPreseve Then
                ReDim Preserve Me._st_tbl(size)
            Else
                ReDim Me._st_tbl(size)
            End If
        End Sub

        ''' <summary>
        ''' Registers a width for a DCD code in rows 0 to PL_TBL(0).PNo - 1 of the minimum-value
        ''' table. In each row, column 0's DCD holds how many codes are registered, and columns 1 to
        ''' that count hold the codes and widths. Row 0 is used for the duplicate check, so element
        ''' (0,0) must exist.
        ''' </summary>
        Public Sub AddWD_TBL(ByVal dcd As Integer, ByVal wdt As Double)
            Dim num_pn As Integer
            Dim num_wd As Integer
            Dim ct As Integer
            Dim i As Integer
            Dim j As Integer

            num_pn = Me._WD_TBL.GetLength(0)
            num_wd = Me._WD_TBL.GetLength(1)
            ' A code already listed in row 0 ends the call with no width changed.
            For i = 1 To Me._WD_TBL(0, 0).DCD
                If Me._WD_TBL(0, i).DCD = dcd Then
                    Return
                End If
            Next i
            ct = Me._WD_TBL(0, 0).DCD + 1
            ' Example: a count of 2 with 3 columns gives ct = 3 >= 3, so the column upper bound
            ' grows to 13 (14 columns). ReDim Preserve can only change the last dimension, so the
            ' row bound is passed unchanged as num_pn - 1.
            If (ct >= num_wd) Then
                Me.ReDimWD_TBL(True, num_pn - 1, num_wd + 10)
            End If

            ' Rows come from PL_TBL(0).PNo, not num_pn, so that many rows must already exist. Each
            ' row gets the new count in column 0, and the code and width (narrowed to Single) in
            ' column ct.
            For j = 0 To PL_TBL(0).PNo - 1
                Me._WD_TBL(j, 0).DCD = ct
                Me._WD_TBL(j, ct).DCD = dcd
                Me._WD_TBL(j, ct).wdt = CSng(wdt)
            Next j
        End Sub

        Public Sub ReDimWD_TBL(ByVal myPreseve As Boolean, ByVal size1 As Integer, ByVal size2 As Integer)
            With Me
                If myPreseve Then
                    ReDim Preserve ._WD_TBL(size1, size2)
                Else
                    ReDim ._WD_TBL(size1, size2)
                End If
            End With
        End Sub

        ''' <summary>
        ''' Takes (preserve, size) and uses a plain ReDim, whereas the other ReDimArImply takes
        ''' (size, preserve) and goes through ReDim_UTILITY.
        ''' </summary>
        Public Sub ReDimArImply(ByVal myPreseve As Boolean, ByVal size As Integer)
            With Me
                If myPreseve Then
                    ReDim Preserve ._ArImply(size)
                Else
                    ReDim ._ArImply(size)
                End If
            End With
        End Sub

#End Region

    End Class

    Partial Public Class ParameterSwapFile
        Inherits ParameterFile

#Region " フィールド "
        'ピン交換データ格納
        Private _datas() As NetChgtbl
        Private _ndatas As Short

        '検索用バックアップデータ
        Private _backup() As NetChgtbl
        Private _nbackup As Short
#End Region

#Region " プロパティ用 "
        'ピン交換データ
        Public ReadOnly Property NetChg() As NetChgtbl()
            Get
                Return Me._datas
            End Get
        End Property

        Public Sub ReDimNetChg(ByVal size As Integer, Optional ByVal Preserve As Boolean = False)
            ReDim_UTILITY.DoReDim(Me._datas, size, Preserve)

        End Sub

        Public Property nNetChg() As Short
            Get
                Return Me._ndatas
            End Get
            Set(ByVal Value As Short)
                Me._ndatas = Value
            End Set
        End Property
#End Region

#Region " コンストラクタ "
        Protected Sub New()
            MyBase.New()
            ReDim_UTILITY.DoReDim(Me._datas, -1)
            Me._ndatas = 0
        End Sub

        Sub New(ByRef myParent As BaseFile)
            Me.New()
            _parent = myParent
            Name = FileUtility.ChangeExtention(myParent.Name, "SWP")
        End Sub
#End Region

#Region " クローン "
        Public Overrides Function Clone() As Object

            Return New ParameterSwapFile(Me)
        End Function
#End Region

#Region " ビルダー "

        Public Overrides Function CreateBuilder() As FileBuilder
            Return New ParameterSwapFileBuilder
        End Function
#End Region

#Region "メソッド"
        ''' <summary>
        ''' データの退避
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub SaveDatas()
            ' Same snapshot and rollback pair as the HBS part, over the pin-swap table and its
            ' count.
            CopyUtility.CloneArray(_datas, _backup)
            _nbackup = _ndatas
        End Sub
        ''' <summary>
        ''' データの退避を戻す
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub BackDatas()
            CopyUtility.CloneArray(_backup, _datas)
            _ndatas = _nbackup
        End Sub
#End Region
    End Class
End Namespace
