' Keeps the signal records of a board in a table whose record 0 is a control record: its col holds
' the number of signals stored in records 1 onward. Load reads only the header of a ".SIG" file to
' get its version, then reads the whole file and converts records from the two older layouts up to
' SigInf. When no file exists, the table is built from the active board's net data through
' SetByNets. Save stamps the current version into record 0 before writing. DownSigVno rewrites a
' file in the older SigInf1 layout, and MakeSignal rebuilds the table from temporary signal names
' while keeping the selection and colour of an earlier table.
Option Strict On
Option Explicit On

Imports Common
Imports Common.Log
Imports Common.USignal
Imports System.IO
Imports Common.Structures
Imports Common.SigInf_MODULE
Imports Common.LayoutData_MODULE

Namespace FilePackage
Public Class SignalCollection
    Inherits FileDataCollection(Of SigInf)

    ''' <summary>XEDファイル基板情報内の先頭フィールドのバージョンに対して書き込むバージョンの値</summary>
    Private Const SIGVER As Integer = 9

    ' A table not loaded yet counts no records: its control record 0 stands.
    Public Sub New()
        ' Index 0 must exist before DataCount, Sort or Save touch the store, since each of them
        ' reads record 0.
        ReDim_UTILITY.DoReDim(_datas, 0)
        _datas(0).InitializeControlData()
    End Sub

    ''' <summary>
    ''' レコードタイプの唯一の要素数を取得または設定します。
    ''' </summary>
    ''' <value>要素数</value>
    ''' <returns>要素数</returns>
    ''' <remarks>SigTblに対して唯一の要素である(_datas(0))SIGフィールドを利用する</remarks>
    Public Overrides Property DataCount() As Integer
        Get
            ' The count lives in record 0's col, so the signals are records 1 to DataCount; in the
            ' data records col holds a colour instead, as SetByNets and MakeSignal show.
            Return _datas(0).col
        End Get
        Set(ByVal Value As Integer)
            _datas(0).col = Value
        End Set
    End Property

    ''' <summary>
    ''' 書き込むXEDファイル信号情報バージョンの値を返します
    ''' </summary>
    ''' <returns>バージョン番号</returns>
    ''' <remarks></remarks>
    Public Function GetSigVno() As Integer
        Return SIGVER
    End Function

    ''' <summary>
    ''' 信号情報ファイルを現在のオブジェクトにロードします。
    ''' </summary>
    ''' <param name="filename">ロードファイル名(拡張なし)</param>
    ''' <returns>成功状態</returns>
    ''' <remarks></remarks>
    Public Overrides Function Load(ByRef filename As String) As Boolean
        Try
            Dim wSigFile As String = FileUtility.ChangeExtention(filename, "SIG")

            ' A missing signal file is not an error here: the table is built from the active
            ' board's nets and Load still reports success.
            If Not FileUtility.GetFileExists(wSigFile) Then
                SetSignal2()
                Return True
            End If

            Dim wBF As BinaryReader _
                = New BinaryReader(File.Open(wSigFile, FileMode.Open))
            Dim wc As Integer
            Dim wVer As Integer

            Try
                ' Only the header is read at this point: two bytes, then an Int32 count and an
                ' Int32 version. The reader is closed before BinaryGetOriginal reads the whole
                ' file again.
                Dim wSUB() As Byte = wBF.ReadBytes(2)
                Dim wSUM As String = StringUtility.GetStr(wSUB)
                wc = wBF.ReadInt32
                wVer = wBF.ReadInt32
            Finally
                wBF.Close()
            End Try

            Dim wSig() As SigInf = New SigInf() {}
            Dim wFileAccessor As FileAccessor = New FileAccessor

            ' With SIGVER at 9, a version 9 file is read directly as SigInf, a version 8 file as
            ' SigInf2 and a version 7 file as SigInf1, and each older record is raised through
            ' VerUpData.
            Select Case wVer
                Case GetSigVno() ''''''''''''''''''''''''''''''''
                    FileUtility.BinaryGetOriginal(wSigFile, wSig)

                Case GetSigVno() - 1 ''''''''''''''''''''''''''''
                    Dim wSig1() As SigInf2 = New SigInf2() {}
                    Dim i As Integer

                    FileUtility.BinaryGetOriginal(wSigFile, wSig1)
                    ' Record 0 of the old layout carries the count, so the new array gets indices
                    ' 0 to col, and the loop converts the control record as well.
                    ReDim_UTILITY.DoReDim(wSig, wSig1(0).col, False)

                    For i = 0 To wSig1(0).col
                        wSig(i) = wSig1(i).VerUpData
                    Next

                Case GetSigVno() - 2
                    Dim wSig2() As SigInf1 = New SigInf1() {}
                    Dim i As Integer

                    FileUtility.BinaryGetOriginal(wSigFile, wSig2)
                    ReDim_UTILITY.DoReDim(wSig, wSig2(0).col, False)

                    For i = 0 To wSig2(0).col
                        wSig(i) = wSig2(i).VerUpData
                    Next
                ' For any other version no records are read, and the table becomes wc+1 default
                ' records, where wc is the count taken from the header.
                Case Else
                    ReDim_UTILITY.DoReDim(wSig, wc, False)
            End Select

            Me.FromArray(wSig)
            Me.Version = 7

            Return True

        Catch ex As Exception
            ' When an exception occurs before FromArray, the collection keeps its previous
            ' contents and the caller gets False.
            MsgBox(ex.Message)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' XEDファイル信号情報が存在しない場合に、第2図からデフォルト設定
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SetSignal2()
        ''''''' 1) NETZか情報収集
        SetByNets(DataSet.ActiveBoardFile().Nets, DataSet.ActiveBoardFile().Netz)
    End Sub

    ''' <summary>
    ''' XEDファイル信号情報をダウンバージョン
    ''' </summary>
    ''' <param name="filename">ダウンバージョンするファイル名(拡張なし)</param>
    ''' <remarks></remarks>
    Public Sub DownSigVno(Optional ByVal filename As String = "")
        ' Counts and repeat entries come from FileLyoutModule.SigTbl, while names, ids, selection,
        ' colour and CNT come from the file just read, so both must describe the same signals in
        ' the same order.
        Dim Sig1() As SigInf1 = New SigInf1() {}
        Dim i As Integer, k As Integer

        ' Any failure here is reported with a message.
        Try
            ''''' 1) reading Signals
            Dim wSigFile As String = FileUtility.ChangeExtention(filename, "SIG")
            Dim Sig As SigInf() = New SigInf() {}
            FileUtility.BinaryGet(wSigFile, Sig)

            ReDim Sig1(FileLyoutModule.SigTbl(0).col)

            ''''' 2) setting small data !
            Sig1(0).sid = 7
            Sig1(0).col = FileLyoutModule.SigTbl(0).col
            For i = 1 To FileLyoutModule.SigTbl(0).col
                Sig1(i).SIG = Sig(i).SIG
                Sig1(i).col = Sig(i).col
                Sig1(i).sid = Sig(i).sid
                Sig1(i).eid = Sig(i).eid
                Sig1(i).SEL = Sig(i).SEL
                Sig1(i).clr = Sig(i).clr
                Sig1(i).CNT = Sig(i).CNT

                ' rpt always gets at least one element: a CNT of 3 gives indices 0 to 2, and a CNT
                ' of 0 still gives index 0, although the copy loop below then runs no times.
                If Sig1(i).CNT > 0 Then
                    ReDim Sig1(i).rpt(Sig1(i).CNT - 1)
                Else
                    ReDim Sig1(i).rpt(0)
                End If

                For k = 0 To Sig1(i).CNT - 1
                    Sig1(i).rpt(k).fid = FileLyoutModule.SigTbl(i).rpt(k).fid
                    Sig1(i).rpt(k).bsr = FileLyoutModule.SigTbl(i).rpt(k).bsr
                    Sig1(i).rpt(k).ber = FileLyoutModule.SigTbl(i).rpt(k).ber
                    Sig1(i).rpt(k).psr = FileLyoutModule.SigTbl(i).rpt(k).psr
                    Sig1(i).rpt(k).PER = FileLyoutModule.SigTbl(i).rpt(k).PER
                Next
            Next

            ReDim Preserve Sig1(Sig1(0).col)

            ''''' 3) and write them
            FileUtility.FileDelete(wSigFile)
            FileUtility.BinaryPut(wSigFile, Sig1)

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' ネット情報とネッツ情報から信号情報を作成する
    ''' </summary>
    ''' <param name="nets">ネット情報</param>
    ''' <param name="netz">ネッツ情報</param>
    ''' <returns>成否</returns>
    ''' <remarks></remarks>
    Public Function SetByNets(ByVal nets As NetsCollection, ByVal netz As NetzCollection) As Boolean
        Dim PairCnt As Integer
        Dim d_sig As SigInf() = New SigInf() {} ' Signal Data structure
        Dim t_sig As SigNam() = New SigNam() {} ' dsp Signal Animation Data Structure
        Dim SigPR() As SigPair = New SigPair() {} ' Signal Pair list Data structure

        Try

            ' Record 0 of nets stores the net count in X; with zero nets the method returns False
            ' before FromArray, so the collection is left as it was.
            Dim NETcnt As Integer = CInt(nets.GetAt(0).X)

            Call ReDim_UTILITY.DoReDim(d_sig, NETcnt, False)

            d_sig(0).col = 0
            d_sig(0).sid = 7

            If NETcnt = 0 Then Return False

            ReDim t_sig(NETcnt)
            ReDim_UTILITY.DoReDim(SigPR, NETcnt, False)

            ' CppNetExtSig fills t_sig with the extracted signals and returns how many there are;
            ' d_sig was sized for NETcnt data records, so that result must not exceed the net
            ' count.
            Dim nSignaCnt As Integer = DataSet.Instance.CppFacade.CppNetExtSig(t_sig, netz._datas, SigPR, PairCnt)

            d_sig(0).col = nSignaCnt
            d_sig(0).SIG = ""
            d_sig(0).sid = 7
            d_sig(0).eid = 0

            ' Signal k of t_sig goes to record k+1 because record 0 is the control record; for
            ' example, 3 signals fill d_sig(1) to d_sig(3), and record 0's col is 3.
            For net_ctr As Integer = 0 To nSignaCnt - 1
                d_sig(net_ctr + 1).SIG = t_sig(net_ctr).SIG
                d_sig(net_ctr + 1).sid = t_sig(net_ctr).sid
                d_sig(net_ctr + 1).eid = t_sig(net_ctr).eid
                d_sig(net_ctr + 1).col = RGB(255, 255, 255)
                ' The colour comes from the net at the signal's start id; a net colour other than
                ' 255 marks the signal with SEL 2, and a colour of 255 gives SEL 0.
                d_sig(net_ctr + 1).clr = nets.GetAt(t_sig(net_ctr).sid).clr
                If d_sig(net_ctr + 1).clr <> 255 Then
                    d_sig(net_ctr + 1).SEL = 2
                Else
                    d_sig(net_ctr + 1).SEL = 0
                End If
                d_sig(net_ctr + 1).CNT = 0
                ReDim_UTILITY.DoReDim(d_sig(net_ctr + 1).rpt, 0, False)
            Next net_ctr

            t_sig = Nothing
            SigPR = Nothing

            FromArray(d_sig)
            Return True

        Catch ex As Exception
            MsgBox(ex.Message)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' 信号情報ファイルに現在のオブジェクトをセーブします。
    ''' </summary>
    ''' <param name="filename">ロードファイル名(拡張なし)</param>
    ''' <returns>成功状態</returns>
    ''' <remarks></remarks>
    Public Overrides Function Save(ByRef filename As String) As Boolean
        Dim sSTK As String
        Try
            sSTK = FileUtility.ChangeExtention(filename, "SIG")
            FileUtility.FileDelete(sSTK)

            ' Record 0's sid is set to SIGVER just before writing, so the saved control record
            ' names the current layout.
            _datas(0).sid = GetSigVno()
            If 0 < _datas.Count Then
                FileUtility.BinaryPutOriginal(sSTK, Me.ToArray())
            End If
            Return True
        Catch ex As Exception
            MsgBox(ex.Message)
            Return False
        End Try
    End Function


    ''' <summary>
    ''' データのソートを行います。
    ''' </summary>
    ''' <remarks></remarks>
    Public Overrides Sub Sort()
        ' Record 0 is left out of the sort so the control record stays first; only records 1
        ' onward are ordered by signal name.
        Dim compare As New SignaleDataComparer
        Array.Sort(_datas, 1, _datas.Count - 1, compare)
    End Sub

#Region "信号情報作成"
    ''' <summary>
    ''' プリフィックス信号グループからの信号有
    ''' </summary>
    ''' <param name="wSigtbl">作成信号情報(XEDファイル)</param>
    ''' <param name="Signal">作成信号(テンポラリ)</param>
    ''' <param name="cSignal">作成数</param>
    ''' <remarks></remarks>
    Public Sub MakeSignal(ByRef wSigtbl() As SigInf, ByRef Signal() As SigNam, ByRef cSignal As Integer)

        Dim i, j As Integer

        ' The second loop below walks GetAt(0).col records, so it relies on Clear and Add keeping
        ' that count in step with the signals added here.
        MyBase.Clear()
        Dim TmpSIG As SigInf
        ' TmpSIG is a value reused for each signal; rpt and con get fresh one-element arrays on
        ' every pass, so the added records do not share arrays.
        With TmpSIG
            For i = 0 To cSignal - 1
                .SIG = Signal(i).SIG
                .sid = Signal(i).sid
                .eid = Signal(i).eid
                .col = RGB(255, 255, 255)
                .clr = BoadFileModule.NETS(Signal(i).sid).clr
                .SEL = 0
                .CNT = 0
                ReDim .rpt(0)
                ReDim .con(0)
                MyBase.Add(TmpSIG)
            Next
        End With
        Dim m_TmpSIG As SigInf
        ' Each new signal is looked up by name in the old table, and the first match copies its
        ' SEL and col; unmatched signals keep SEL 0 and white.
        For i = 1 To GetAt(0).col
            For j = 1 To wSigtbl(0).col
                m_TmpSIG = GetAt(i)
                If wSigtbl(j).SIG = m_TmpSIG.SIG Then
                    m_TmpSIG.SEL = wSigtbl(j).SEL
                    m_TmpSIG.col = wSigtbl(j).col
                    SetAt(i, m_TmpSIG)
                    Exit For
                End If
            Next
        Next
    End Sub
#End Region

    ''' <summary>
    ''' 信号のスルーカウント数をセットする
    ''' </summary>
    ''' <param name="index">インデックス</param>
    ''' <param name="CNT">スルーカウント数</param>
    ''' <remarks></remarks>
    Public Sub SetCNT(ByVal index As Integer, ByVal CNT As Integer)
        ' SigInf is a value type (MakeSignal fills one without New), so GetAt gives a copy, and
        ' the new CNT takes effect only when written back through SetAt.
        Dim SigIn As SigInf = GetAt(index)

        SigIn.CNT = CNT

        SetAt(index, SigIn)
    End Sub


    Public Overrides Function Clone() As Object
        ' The new collection already has its own control record, so only records 1 onward are
        ' cloned and added to it.
        Dim wClone As New SignalCollection
        Dim i As Integer

        For i = 1 To _datas.Count - 1
            wClone.Add(CType(_datas(i).Clone, SigInf))
        Next

        Return wClone
    End Function


#Region "比較クラス"

    ''' <summary>
    ''' 信号用コンパレータ
    ''' </summary>
    ''' <remarks></remarks>
    Private Class SignaleDataComparer
        Implements System.Collections.Generic.IComparer(Of SigInf)

        Public Function Compare(ByVal x As SigInf, ByVal y As SigInf) As Integer Implements System.Collections.Generic.IComparer(Of SigInf).Compare
            Return StringUtility.CompareName(x.SIG, y.SIG, 31)
        End Function
    End Class

#End Region
End Class
End Namespace
