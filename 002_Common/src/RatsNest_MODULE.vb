''' <summary>
''' Draws rats-nest lines and defines the records behind them: RatsNest holds one segment with a
''' palette index and a draw flag, RatsNest2 tracks both ends of a segment before and after a move,
''' and RecTbl and RecTbl1 are seven- and five-Single tables with binary load and save. DrawRatsNest
''' walks a range of a RatsNest array and issues one FR.Line per flagged entry. RatsNest2 is built
''' from a RatsNest and can be sorted with its own Compare. RecTbl's Save and Load write and read
''' the same field order, so stored records stay readable only while both keep it.
''' </summary>
Public Module RatsNest_MODULE

    ''' <summary>
    ''' Draws entries sx to ex inclusive and skips any whose fg is not 1; if sx is greater than ex
    ''' nothing is drawn, and both bounds must lie within dt.
    ''' </summary>
    Public Sub DrawRatsNest(ByRef FR As PanelGraphics, ByRef md As Short, ByRef dt() As RatsNest, ByRef sx As Integer, ByRef ex As Integer)
        ' Update stays False while every line is issued and is set back to True only after the
        ' last one.
        FR.Update = False ' mod start 06/08/04
        FR.DrawWidth = 1
        ' Mode 4 draws with the XOR pen, so drawing the same entries again in mode 4 restores what
        ' was underneath; every other mode overwrites with the copy pen.
        If md = 4 Then FR.DrawMode = Vb6Enum_MODULE.Vb6DrawMode.VbXorPen Else FR.DrawMode = Vb6Enum_MODULE.Vb6DrawMode.VbCopyPen ' mod 06/04/21
        ' Modes 0, 2, 4 and 5 colour each line from the palette by its CL; any other mode, e.g. 1
        ' or 3, draws every line black.
        If md = 0 Or md = 2 Or md = 4 Or md = 5 Then
            Dim ii As Integer
            For ii = sx To ex
                If dt(ii).fg = 1 Then
                    ' Coordinates are stored as Double and narrowed to Single for the Line call.
                    FR.Line(CSng(dt(ii).x1), CSng(dt(ii).y1), CSng(dt(ii).x2), CSng(dt(ii).y2), UpgradeUtility.PaletteRGB(dt(ii).CL), "")
                End If
            Next
        Else
            Dim clr As Integer
            Dim ii As Integer
            ' RGB(0, 0, 0) is 0, the value for black.
            clr = RGB(0, 0, 0)
            For ii = sx To ex
                If dt(ii).fg = 1 Then
                    FR.Line(CSng(dt(ii).x1), CSng(dt(ii).y1), CSng(dt(ii).x2), CSng(dt(ii).y2), clr, "")
                End If
            Next
        End If
        FR.Update = True ' mod end   06/08/04
    End Sub

    ''' <summary>
    ''' Working copy of a segment during a move: the o-fields keep the original ends and layers and
    ''' the n-fields the current ones, so both positions stay available.
    ''' </summary>
    Public Structure RatsNest2
        Implements IComparer(Of RatsNest_MODULE.RatsNest2)
        ''' <summary> 元X座標1 </summary>
        Public ox1 As Double
        ''' <summary> 元Y座標1 </summary>
        Public oy1 As Double
        ''' <summary> 変更X座標1   </summary>
        Public nx1 As Double
        ''' <summary> 変更Y座標1   </summary>
        Public ny1 As Double
        ''' <summary> 元レイヤ1   </summary>
        Public ol1 As Integer
        ''' <summary> 現レイヤ1   </summary>
        Public nl1 As Integer
        ''' <summary>1点のベクトル数 </summary>
        Public ve1 As Integer
        ''' <summary> 重なり角度△5度単位 </summary>
        Public an1 As Integer
        ''' <summary>中点が重なっているベクトルリスト </summary>
        Public le1 As List(Of Integer)
        ''' <summary>レイヤー変更されたか</summary>
        Public lc1 As Boolean
        ''' <summary> 交差</summary>
        Public us1 As Boolean
        ''' <summary> 元X座標2 </summary>
        Public ox2 As Double
        '''<summary> 元Y座標2 </summary>
        Public oy2 As Double
        ''' <summary> 変更X座標2   </summary>
        Public nx2 As Double
        '''<summary> 変更Y座標2   </summary>
        Public ny2 As Double
        ''' <summary> 元レイヤ2   </summary>
        Public ol2 As Integer
        ''' <summary> 現レイヤ2   </summary>
        Public nl2 As Integer
        '''<summary>2点のベクトル数</summary>
        Public ve2 As Integer
        '''<summary> 重なり角度△5度単位</summary>
        Public an2 As Integer
        ''' <summary>中点が重なっているベクトルリスト</summary>
        Public le2 As List(Of Integer)
        '''<summary>レイヤー変更されたか</summary>
        Public lc2 As Boolean
        ''' <summary> 交差</summary>
        Public us2 As Boolean
        ''' <summary> 移動中/移動済み</summary>
        Public ExecM As Boolean

        ''' <summary>
        ''' Original and current coordinates start equal to the base segment and ExecM starts True;
        ''' layer, count, angle and flag fields keep their defaults of 0 and False. A RatsNest2 made
        ''' without this constructor has le1 and le2 Nothing.
        ''' </summary>
        Sub New(ByVal base As RatsNest)
            Me.ox1 = base.x1
            Me.nx1 = base.x1
            Me.oy1 = base.y1
            Me.ny1 = base.y1
            Me.ox2 = base.x2
            Me.nx2 = base.x2
            Me.oy2 = base.y2
            Me.ny2 = base.y2
            Me.ExecM = True
            le1 = New List(Of Integer)
            le2 = New List(Of Integer)
        End Sub
        ''' <summary>
        ''' Returns end 1 as a two-point list, original first and current second; pt2 does the same
        ''' for end 2.
        ''' </summary>
        Function pt1() As List(Of Structures_MODULE.Pnt)
            Dim L As New List(Of Structures_MODULE.Pnt)
            L.Add(New Structures_MODULE.Pnt(ox1, oy1))
            L.Add(New Structures_MODULE.Pnt(nx1, ny1))
            Return L
        End Function
        Function pt2() As List(Of Structures_MODULE.Pnt)
            Dim L As New List(Of Structures_MODULE.Pnt)
            L.Add(New Structures_MODULE.Pnt(ox2, oy2))
            L.Add(New Structures_MODULE.Pnt(nx2, ny2))
            Return L
        End Function
        ''' <summary>
        ''' 配列の距離順でソートするための比較をする関数
        ''' </summary>
        Public Function Compare(ByVal x As RatsNest2, ByVal y As RatsNest2) As Integer Implements IComparer(Of RatsNest2).Compare
            ' Each GetOneLine value on the original ends is scaled by 100000 and rounded to
            ' Integer, e.g. 1.2345678 becomes 123457, so values closer than about 0.000005 compare
            ' equal and values above about 21474.8 overflow CInt.
            Dim x1 As Integer = CInt(MathUtility.GetOneLine(x.ox1, x.oy1, x.ox2, x.oy2) * 100000)
            Dim y1 As Integer = CInt(MathUtility.GetOneLine(y.ox1, y.oy1, y.ox2, y.oy2) * 100000)
            ' Reads only x and y, never Me, so any instance, even a default one, can serve as the
            ' comparer; a negative result puts x first.
            Return x1 - y1
        End Function
    End Structure
    ''' <summary>
    ''' One segment: DrawRatsNest draws it only when fg is 1 and colours it from CL in the palette
    ''' modes.
    ''' </summary>
    Public Structure RatsNest
        ''' <summary>Ｘ１ 起点 </summary>
        Public x1 As Double
        ''' <summary>Ｙ１ 起点 </summary>
        Public y1 As Double
        ''' <summary>Ｘ２ 起点 </summary>
        Public x2 As Double
        ''' <summary>Ｙ２ 起点 </summary>
        Public y2 As Double
        ''' <summary>レイヤ </summary>
        Public CL As Integer
        ''' <summary>重なり数 </summary>
        Public sr As Integer
        ''' <summary>フラグ </summary>
        Public fg As Integer
    End Structure

End Module

<Serializable()>
Public Structure RecTbl
    Implements System.ICloneable
    Implements Common.IFixedArrayInterface
    Implements IBinnaryIO

    'REM 開始位置
    Public fid As Single ' 実数(単精度)
    Public bsr As Single ' 実数(単精度)
    Public ber As Single ' 実数(単精度)
    Public psr As Single ' 実数(単精度)
    Public PER As Single ' 実数(単精度)
    'REM 検索位置
    Public cid As Single ' 実数(単精度)
    Public csr As Single ' 実数(単精度)
#Region "IFixedArrayInterface"

    ''' <summary>
    ''' Sets fid 0, bsr 1, cid 0 and -1 in the other four fields; a RecTbl never passed through
    ''' Initialize has all seven at 0 instead.
    ''' </summary>
    Public Sub Initialize() Implements Common.IFixedArrayInterface.Initialize
        fid = 0
        bsr = 1
        ber = -1
        psr = -1
        PER = -1
        cid = 0
        csr = -1
    End Sub
#End Region

    ''' <summary>
    ''' Clone = Me boxes a copy of this value, so changes to the clone never reach the original.
    ''' </summary>
    Public Function Clone() As Object Implements ICloneable.Clone
        Clone = Me
    End Function

    ''' <summary>
    ''' Compares fid, bsr, ber and cid always, psr and PER only when fid is not 0, and csr only when
    ''' cid is not 0; e.g. two tables with fid 0 and cid 0 that differ only in psr and csr count as
    ''' equal. The branches test Me's fid and cid, which already equal item's once those checks have
    ''' passed.
    ''' </summary>
    Public Function EqualTbl(ByVal item As Common.RecTbl) As Boolean
        If (Me.fid <> item.fid) Then Return False
        '//簡易計測以外
        If (Me.bsr <> item.bsr) Then Return False
        If (Me.ber <> item.ber) Then Return False
        If (Me.fid <> 0) Then
            If (Me.psr <> item.psr) Then Return False
            If (Me.PER <> item.PER) Then Return False
        End If
        '//スライス以外
        If (Me.cid <> item.cid) Then Return False
        If (Me.cid <> 0) Then
            If (Me.csr <> item.csr) Then Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Reads seven Singles, 28 bytes, in the order Save writes them; a change of order or field
    ''' must be made in both, and SliceFmTo embeds this record in its own stream. Returns True boxed
    ''' as Object.
    ''' </summary>
    Public Function Load(ByRef BR As System.IO.BinaryReader) As Object Implements IBinnaryIO.Load
        fid = BR.ReadSingle
        bsr = BR.ReadSingle
        ber = BR.ReadSingle
        psr = BR.ReadSingle
        PER = BR.ReadSingle
        cid = BR.ReadSingle
        csr = BR.ReadSingle
        Return True
    End Function

    Public Function Save(ByRef BW As System.IO.BinaryWriter) As Object Implements IBinnaryIO.Save
        BW.Write(fid)
        BW.Write(bsr)
        BW.Write(ber)
        BW.Write(psr)
        BW.Write(PER)
        BW.Write(cid)
        BW.Write(csr)
        Return True
    End Function
End Structure
''' <summary>
''' Same first five fields and byte order as RecTbl, without cid and csr, so its record is 20 bytes.
''' </summary>
Public Structure RecTbl1
    Implements System.ICloneable
    Implements Common.IFixedArrayInterface
    Implements IBinnaryIO

    'REM 開始位置
    Public fid As Single ' 実数(単精度)
    Public bsr As Single ' 実数(単精度)
    Public ber As Single ' 実数(単精度)
    Public psr As Single ' 実数(単精度)
    Public PER As Single ' 実数(単精度)
#Region "IFixedArrayInterface"

    ''' <summary>
    ''' Leaves the fields as they are; unlike RecTbl it sets no defaults.
    ''' </summary>
    Public Sub Initialize() Implements Common.IFixedArrayInterface.Initialize
    End Sub
#End Region

    Public Function Clone() As Object Implements System.ICloneable.Clone
        Clone = Me
    End Function

    Public Function Load(ByRef BR As System.IO.BinaryReader) As Object Implements IBinnaryIO.Load
        fid = BR.ReadSingle
        bsr = BR.ReadSingle
        ber = BR.ReadSingle
        psr = BR.ReadSingle
        PER = BR.ReadSingle
        Return True
    End Function

    Public Function Save(ByRef BW As System.IO.BinaryWriter) As Object Implements IBinnaryIO.Save
        BW.Write(fid)
        BW.Write(bsr)
        BW.Write(ber)
        BW.Write(psr)
        BW.Write(PER)
        Return True
    End Function
End Structure
