Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility.VB6

Public Module Admin_F_MODULE

    '管理ファイル
    Private Const VccGnd_StrSize As Integer = 10    'Vcc,GNDの文字列サイズ
    ''' <summary>
    ''' Upper bound, not a count: VBFixedArray(9) and ReDim(9) give ten elements, 0 to 9.
    ''' </summary>
    Private Const VccGnd_Size As Integer = 10 - 1   'Vcc,GNDの要素数
    Private Const Adress_StrSize As Integer = 32    'アドレスの文字列サイズ
    ''' <summary>
    ''' Upper bound 1, so the address array holds two elements, 0 and 1.
    ''' </summary>
    Private Const Adress_Size As Integer = 2 - 1    'アドレスの要素数

    ''' <summary>
    ''' In-memory form of a management record. Its arrays are Nothing until Initialize runs, so call
    ''' it before indexing Addres, Vcc, Gnd or Yobi.
    ''' </summary>
    Structure Admin_F
        Implements IFixedArrayInterface

        <VBFixedString(3)> Dim Ext As String           'UPする拡張子   固定DAT
        Dim Outpt As Single         'UPするならTRUE  1=うｐする   看板
        <VBFixedString(48)> Dim path As String          'ダウンロード先ディレクトリパス
        Dim Syotai As Single        'ダウンロード先ディレクトリパス暗号化(Decline)  0=複合化、1=暗号化  常に1
        <VBFixedString(48)> Dim Kname As String         '管理ファイル名称(俗称)
        Dim Cadorg As Short         'KCOP使用フラグ　0:PCPI  1:ORG
        <VBFixedArray(Adress_Size), VBFixedString(Adress_StrSize)> Dim Addres() As String      'IPアドレス
        <VBFixedString(28)> Dim Listnm As String        'リスト名称(このモジュール用)
        <VBFixedString(28)> Dim Errnm As String         'ERR実行時のリネーム名
        Dim Sample As Single        'サンプルオンリー用フラグ
        <VBFixedArray(VccGnd_Size), VBFixedString(VccGnd_StrSize)> Dim Vcc() As String  '20040908 追加分 VCC設定用差込NO
        <VBFixedArray(VccGnd_Size), VBFixedString(VccGnd_StrSize)> Dim Gnd() As String  '20040908 追加分 GND設定用差込NO
        '20050929 モード追加  0=TEST  1=設備 ADD STRAT
        Dim Smode As Single
        '20050929 モード追加  0=TEST  1=設備 ADD END
        Dim Frsp As Short '20051116 応答チェック回数 0=Ye4の7bitテストパターン

        '20070713 yobiを削って引き取り
        Dim A4 As Single
        Dim Sigcheck As Single         '20070713 追加
        ''' <summary>
        ''' VBFixedArray(6) is an upper bound, giving seven elements, the same as ReDim Yobi(7 - 1)
        ''' in Initialize.
        ''' </summary>
        <VBFixedArray(6)> Dim Yobi() As Single
        Public Sub Initialize() Implements IFixedArrayInterface.Initialize
            ReDim Addres(Adress_Size)
            ReDim Gnd(VccGnd_Size)
            ReDim Vcc(VccGnd_Size)
            ReDim Yobi(7 - 1)
        End Sub
    End Structure


    ''' <summary>
    ''' Flat form of Admin_F for the fixed-length file record. Each array element is its own field,
    ''' so the field order here sets the record layout. Moving, adding or resizing a field changes
    ''' where every later field sits in the file.
    ''' </summary>
    Structure Admin_F_IO
        Implements IFixedArrayFileIO(Of Admin_F)

        <VBFixedString(3)> Dim Ext As String           'UPする拡張子   固定DAT
        Dim Outpt As Single         'UPするならTRUE  1=うｐする   看板
        <VBFixedString(48)> Dim path As String          'ダウンロード先ディレクトリパス
        Dim Syotai As Single        'ダウンロード先ディレクトリパス暗号化(Decline)  0=複合化、1=暗号化  常に1
        <VBFixedString(48)> Dim Kname As String         '管理ファイル名称(俗称)
        Dim Cadorg As Short         'KCOP使用フラグ　0:PCPI  1:ORG
        <VBFixedString(Adress_StrSize)> Dim Addres0 As String
        <VBFixedString(Adress_StrSize)> Dim Addres1 As String
        <VBFixedString(28)> Dim Listnm As String        'リスト名称(このモジュール用)
        <VBFixedString(28)> Dim Errnm As String         'ERR実行時のリネーム名
        Dim Sample As Single        'サンプルオンリー用フラグ
        <VBFixedString(VccGnd_StrSize)> Dim Vcc0 As String 'VCC差込口NO.1
        <VBFixedString(VccGnd_StrSize)> Dim Vcc1 As String 'VCC差込口NO.2
        <VBFixedString(VccGnd_StrSize)> Dim Vcc2 As String 'VCC差込口NO.3
        <VBFixedString(VccGnd_StrSize)> Dim Vcc3 As String 'VCC差込口NO.4
        <VBFixedString(VccGnd_StrSize)> Dim Vcc4 As String 'VCC差込口NO.5
        <VBFixedString(VccGnd_StrSize)> Dim Vcc5 As String 'VCC差込口NO.6
        <VBFixedString(VccGnd_StrSize)> Dim Vcc6 As String 'VCC差込口NO.7
        <VBFixedString(VccGnd_StrSize)> Dim Vcc7 As String 'VCC差込口NO.8
        <VBFixedString(VccGnd_StrSize)> Dim Vcc8 As String 'VCC差込口NO.9
        <VBFixedString(VccGnd_StrSize)> Dim Vcc9 As String 'VCC差込口NO.10
        <VBFixedString(VccGnd_StrSize)> Dim Gnd0 As String 'GND差込口NO.1
        <VBFixedString(VccGnd_StrSize)> Dim Gnd1 As String 'GND差込口NO.2
        <VBFixedString(VccGnd_StrSize)> Dim Gnd2 As String 'GND差込口NO.3
        <VBFixedString(VccGnd_StrSize)> Dim Gnd3 As String 'GND差込口NO.4
        <VBFixedString(VccGnd_StrSize)> Dim Gnd4 As String 'GND差込口NO.5
        <VBFixedString(VccGnd_StrSize)> Dim Gnd5 As String 'GND差込口NO.6
        <VBFixedString(VccGnd_StrSize)> Dim Gnd6 As String 'GND差込口NO.7
        <VBFixedString(VccGnd_StrSize)> Dim Gnd7 As String 'GND差込口NO.8
        <VBFixedString(VccGnd_StrSize)> Dim Gnd8 As String 'GND差込口NO.9
        <VBFixedString(VccGnd_StrSize)> Dim Gnd9 As String 'GND差込口NO.10
        '20050929 モード追加  0=TEST  1=設備 ADD STRAT
        Dim Smode As Single
        '20050929 モード追加  0=TEST  1=設備 ADD END
        Dim Frsp As Short '20051116 応答チェック回数 0=Ye4の7bitテストパターン

        '20070712 yobiを削って引き取り
        Dim A4 As Single
        Dim Sigcheck As Single         '20070713 追加
        <VBFixedArray(6)> Dim Yobi() As Single
        ''' <summary>
        ''' Read accessor for Addres0/Addres1. Any index other than 0 or 1 returns "".
        ''' </summary>
        Private Function Adress(ByVal index As Integer) As String
            Select Case index
                Case 0
                    Return (Addres0)
                Case 1
                    Return (Addres1)
                Case Else
                    Return ("")
            End Select
        End Function
        ''' <summary>
        ''' Pads or cuts the value to 32 characters so the field keeps its fixed width. Any index
        ''' other than 0 or 1 is ignored without error.
        ''' </summary>
        Private Sub Addres(ByVal index As Integer, ByRef str As String)
            Dim fl As New FixedLengthString(Adress_StrSize)
            fl.Value = str
            Select Case index
                Case 0
                    Addres0 = fl.ToString
                Case 1
                    Addres1 = fl.ToString
                Case Else
            End Select
        End Sub
        ''' <summary>
        ''' Same pattern as Adress: indexes 0 to 9 map to Vcc0 to Vcc9, and any other index returns
        ''' "".
        ''' </summary>
        Private Function Vcc(ByVal index As Integer) As String
            Select Case index
                Case 0
                    Return (Vcc0)
                Case 1
                    Return (Vcc1)
                Case 2
                    Return (Vcc2)
                Case 3
                    Return (Vcc3)
                Case 4
                    Return (Vcc4)
                Case 5
                    Return (Vcc5)
                Case 6
                    Return (Vcc6)
                Case 7
                    Return (Vcc7)
                Case 8
                    Return (Vcc8)
                Case 9
                    Return (Vcc9)
                Case Else
                    Return ("")
            End Select
        End Function
        ''' <summary>
        ''' Pads or cuts to 10 characters. An index outside 0 to 9 is ignored.
        ''' </summary>
        Private Sub Vcc(ByVal index As Integer, ByRef str As String)
            Dim fl As New FixedLengthString(VccGnd_StrSize)
            fl.Value = str
            Select Case index
                Case 0
                    Vcc0 = fl.ToString
                Case 1
                    Vcc1 = fl.ToString
                Case 2
                    Vcc2 = fl.ToString
                Case 3
                    Vcc3 = fl.ToString
                Case 4
                    Vcc4 = fl.ToString
                Case 5
                    Vcc5 = fl.ToString
                Case 6
                    Vcc6 = fl.ToString
                Case 7
                    Vcc7 = fl.ToString
                Case 8
                    Vcc8 = fl.ToString
                Case 9
                    Vcc9 = fl.ToString
                Case Else
            End Select
        End Sub
        Private Function Gnd(ByVal index As Integer) As String
            Select Case index
                Case 0
                    Return (Gnd0)
                Case 1
                    Return (Gnd1)
                Case 2
                    Return (Gnd2)
                Case 3
                    Return (Gnd3)
                Case 4
                    Return (Gnd4)
                Case 5
                    Return (Gnd5)
                Case 6
                    Return (Gnd6)
                Case 7
                    Return (Gnd7)
                Case 8
                    Return (Gnd8)
                Case 9
                    Return (Gnd9)
                Case Else
                    Return ("")
            End Select
        End Function
        Private Sub Gnd(ByVal index As Integer, ByRef str As String)
            Dim fl As New FixedLengthString(VccGnd_StrSize)
            fl.Value = str
            Select Case index
                Case 0
                    Gnd0 = fl.ToString
                Case 1
                    Gnd1 = fl.ToString
                Case 2
                    Gnd2 = fl.ToString
                Case 3
                    Gnd3 = fl.ToString
                Case 4
                    Gnd4 = fl.ToString
                Case 5
                    Gnd5 = fl.ToString
                Case 6
                    Gnd6 = fl.ToString
                Case 7
                    Gnd7 = fl.ToString
                Case 8
                    Gnd8 = fl.ToString
                Case 9
                    Gnd9 = fl.ToString
                Case Else
            End Select
        End Sub

        ''' <summary>
        ''' Loop bounds come from toData's arrays, so toData must be initialized first. If its
        ''' arrays are longer than 2 or 10, the extra elements get "".
        ''' </summary>
        Public Sub FromAccessData(ByRef toData As Admin_F) Implements IFixedArrayFileIO(Of Admin_F).FromAccessData
            toData.Ext = Ext
            toData.Outpt = Outpt
            toData.path = path
            toData.Syotai = Syotai
            toData.Kname = Kname
            toData.Cadorg = Cadorg
            For i As Integer = 0 To toData.Addres.GetLength(0) - 1
                toData.Addres(i) = Adress(i)
            Next
            toData.Listnm = Listnm
            toData.Errnm = Errnm
            toData.Sample = Sample
            For i As Integer = 0 To toData.Vcc.GetLength(0) - 1
                toData.Vcc(i) = Vcc(i)
            Next
            For i As Integer = 0 To toData.Gnd.GetLength(0) - 1
                toData.Gnd(i) = Gnd(i)
            Next
            toData.Smode = Smode
            toData.Frsp = Frsp
            toData.A4 = A4
            toData.Sigcheck = Sigcheck
            ' Arrays are reference types, so after this both structures share one Yobi array. A
            ' change through either one shows in the other.
            toData.Yobi = Yobi
        End Sub
        ''' <summary>
        ''' fromData must be initialized. Array elements past index 1 (Addres) or 9 (Vcc, Gnd) are
        ''' dropped without error.
        ''' </summary>
        Public Sub ToAccessData(ByRef fromData As Admin_F) Implements IFixedArrayFileIO(Of Admin_F).ToAccessData
            Ext = fromData.Ext
            Outpt = fromData.Outpt
            path = fromData.path
            Syotai = fromData.Syotai
            Kname = fromData.Kname
            Cadorg = fromData.Cadorg
            For i As Integer = 0 To fromData.Addres.GetLength(0) - 1
                Addres(i, fromData.Addres(i))
            Next
            Listnm = fromData.Listnm
            Errnm = fromData.Errnm
            Sample = fromData.Sample
            For i As Integer = 0 To fromData.Vcc.GetLength(0) - 1
                Vcc(i, fromData.Vcc(i))
            Next
            For i As Integer = 0 To fromData.Gnd.GetLength(0) - 1
                Gnd(i, fromData.Gnd(i))
            Next
            Smode = fromData.Smode
            Frsp = fromData.Frsp
            A4 = fromData.A4
            Sigcheck = fromData.Sigcheck
            Yobi = fromData.Yobi
        End Sub

        ''' <summary>
        ''' Only Yobi needs allocating here; every other field is a scalar or a string.
        ''' </summary>
        Public Sub Initialize() Implements IFixedArrayFileIO(Of Admin_F).Initialize
            ReDim Yobi(7 - 1)
        End Sub
    End Structure

End Module

''' <summary>
''' Parameter record written with BinaryWriter. Call Initialize before Load or Save, because the
''' loops index Poji and knm directly.
''' </summary>
Public Structure ASCII_PARA
    Implements IFixedArrayInterface, IBinnaryIO
    ''' <summary>
    ''' Upper bound: the loops run 0 To Poji_Size inclusive, which is 10 Int16 values.
    ''' </summary>
    Private Const Poji_Size As Integer = 10 - 1    '要素数
    ''' <summary>
    ''' Upper bound for knm. The loops cover 7 strings, 0 to 6.
    ''' </summary>
    Private Const knm_Size As Integer = 7 - 1     '文字列サイズ

    <VBFixedArray(Poji_Size)> Dim Poji() As Short    'ポジ設定用エリア
    <VBFixedArray(knm_Size)> Dim knm() As String
    Public Sub Initialize() Implements IFixedArrayInterface.Initialize
        ReDim Poji(10 - 1)
        ReDim knm(7 - 1)
    End Sub

    ''' <summary>
    ''' Reads 10 Int16 values, then 7 length-prefixed strings. The order must match Save exactly, or
    ''' every later value is misread. Always returns True.
    ''' </summary>
    Public Function Load(ByRef BR As System.IO.BinaryReader) As Object Implements IBinnaryIO.Load
        For i As Integer = 0 To Poji_Size
            Poji(i) = BR.ReadInt16
        Next
        For i As Integer = 0 To knm_Size
            knm(i) = BR.ReadString
        Next
        Return (True)
    End Function

    ''' <summary>
    ''' Each knm element must be non-null first, because BinaryWriter.Write rejects a null string.
    ''' After Initialize, each element is Nothing.
    ''' </summary>
    Public Function Save(ByRef BW As System.IO.BinaryWriter) As Object Implements IBinnaryIO.Save
        For i As Integer = 0 To Poji_Size
            BW.Write(Poji(i))
        Next
        For i As Integer = 0 To knm_Size
            BW.Write(knm(i))
        Next
        Return (True)
    End Function
End Structure

Public Structure Attrib
    Implements IFixedArrayInterface
    Dim zno As Short '指定度数
    Dim znm As String '指定名称
    Dim lcl As Integer '背景色情報
    Dim fcl As Integer '前景色情報
    Dim sur As Short 'Surge情報
    ''' <summary>
    ''' Attrib has no fixed arrays, so there is nothing to allocate.
    ''' </summary>
    Public Sub Initialize() Implements IFixedArrayInterface.Initialize

    End Sub
End Structure
