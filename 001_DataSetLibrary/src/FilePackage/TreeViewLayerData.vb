Imports System.Drawing
Imports Common.RP0_TBL_MODULE
Namespace FilePackage
''' <summary>
''' Base class of every tree entry. Each derived class's parameterless constructor sets Type to one
''' of the codes below. SetColor and SetView treat Type 0 as meaning the object is a LayerData and
''' cast it to one.
''' </summary>
<Serializable()> _
Public Class LayerListData
    ''' <summary>
    ''' Type の値: 派生クラスごとに New が入れる
    ''' </summary>
    Public Const TYPE_LAYER As Integer = 0      'LayerData
    ''' <summary>
    ''' Code 3 has no constant here. ItemData sets Type to 3, which matches LayerType.COPY.
    ''' </summary>
    Public Const TYPE_HOLE As Integer = 1       'HoleData
    Public Const TYPE_LDLCD As Integer = 2      'LDLConnectData
    Public Const TYPE_MCD As Integer = 4        'CheckData
    Public Const TYPE_BAND As Integer = 5       'RefData
    Public Const TYPE_SURF As Integer = 6       'SurfData
    ''' <summary>
    ''' Type の値 (画面側の呼び名)。レイヤーは CheckData の検査種別 (層の検査) にも使う
    ''' </summary>
    Public Enum LayerType
        レイヤー = 0
        ''' <summary>
        ''' LINEDATAS has the same value 0 as レイヤー, so turning 0 back into a member name can give
        ''' either one. CHECK_DRC and SURF_DRC have the same values as TYPE_MCD and TYPE_SURF.
        ''' </summary>
        LINEDATAS = 0       'LayerData
        LDL_CONNECT = 2     'LDLConnectData
        COPY = 3            'ItemData
        CHECK_DRC = 4       'CheckData
        SURF_DRC = 6        'SurfData
        LDL_UNION = 7
        BAKA = 8
    End Enum
    Public Type As Integer
    Public State As Boolean
    Public Name As String
    Public View As Boolean
    Public Color As Color
    ''' <summary>
    ''' For a layer entry, the color goes into the active board file's Tfix as an OLE color integer,
    ''' in both the L_COL and F_COL slots of that LayerNo. Other entry types only update the Color
    ''' field. If an object that is not a LayerData has Type 0, the CType throws.
    ''' </summary>
    Public Sub SetColor(ByVal cl As Color)
        Select Case Type
            Case 0
                DataSet.ActiveBoardFile.Tfix.SetL_COL(CType(Me, LayerData).LayerNo, ColorTranslator.ToOle(cl))
                DataSet.ActiveBoardFile.Tfix.SetF_COL(CType(Me, LayerData).LayerNo, ColorTranslator.ToOle(cl))
            Case Else
        End Select
        Color = cl
    End Sub
    ''' <summary>
    ''' Works like the one-color overload, but l and f go into separate slots. The Color field keeps
    ''' only l, so f can be read back only through Tfix.
    ''' </summary>
    Public Sub SetColor(ByVal l As Color, ByVal f As Color)
        Select Case Type
            Case 0
                DataSet.ActiveBoardFile.Tfix.SetL_COL(CType(Me, LayerData).LayerNo, ColorTranslator.ToOle(l))
                DataSet.ActiveBoardFile.Tfix.SetF_COL(CType(Me, LayerData).LayerNo, ColorTranslator.ToOle(f))
            Case Else
        End Select
        Color = l
    End Sub
    ''' <summary>
    ''' KASI gets the inverse of v: visible writes 0 and hidden writes 1. IIf returns Object, so
    ''' CByte converts it before the call.
    ''' </summary>
    Public Sub SetView(ByVal v As Boolean)
        Select Case Type
            Case 0
                DataSet.ActiveBoardFile.Tfix.SetKASI(CType(Me, LayerData).LayerNo, CByte(IIf(v, 0, 1)))
            Case Else
        End Select
        View = v
    End Sub
End Class
''' <summary>
''' LayerNo is the index that SetColor and SetView pass to Tfix.
''' </summary>
<Serializable()> _
Public Class LayerData
    Inherits LayerListData
    Public LayerNo As Integer
    Public Sub New()
        Type = 0
        ' Integer 1 converts to Boolean True, so a new layer starts visible.
        View = 1
    End Sub
    Public Sub New(ByVal _name As String, ByVal _layerno As Integer, ByVal _col As Color)
        Me.New()
        Name = _name
        LayerNo = _layerno
        Color = _col
    End Sub
End Class
<Serializable()> _
Public Class LDL_List
    Public Name As String
    Public List As New List(Of Integer)
    Public Sub New(ByVal _Name As String)
        Name = _Name
    End Sub
    Public Sub Add(ByVal l As Integer)
        List.Add(l)
    End Sub
End Class
''' <summary>
''' F_HOLE and T_HOLE are kept as given. The parameterless constructor leaves View False, and only
''' the named constructor makes the entry visible.
''' </summary>
<Serializable()> _
Public Class HoleData
    Inherits LayerListData
    Public F_HOLE As Byte
    Public T_HOLE As Byte
    Public Sub New()
        Type = 1
    End Sub
    Public Sub New(ByVal _name As String, ByVal F As Byte, ByVal T As Byte)
        Me.New()
        View = 1
        Name = _name
        F_HOLE = F
        T_HOLE = T
    End Sub
End Class
<Serializable()> _
Public Class LDLConnectData
    Inherits LayerListData
    Public Items As New List(Of ItemData)
    Public Sub New()
        Type = 2
        View = 1
    End Sub
    ''' <summary>
    ''' Each table in tb adds one or more ItemData children. A single table whose start entry has
    ''' typ 1 is expanded into one child per entry.
    ''' </summary>
    Public Sub New(ByVal _name As String, ByVal ParamArray tb() As RP0_TBL)
        Me.New()

        Name = _name
        For Each t In tb
            ' When p(0) is 0, p(1) indexes TF_DT. Any other p(0) value is wrapped whole as 部品内データ.
            If t.p(0) = 0 Then
                Select Case TF_DT(t.p(1)).typ
                    Case 1
                        ' The loop walks forward from p(1) and stops after the entry whose RID is
                        ' 4 or 1, or when b reaches p(2). For example, p(1)=10 and p(2)=12 with no
                        ' RID stop gives one single-entry table each for 10, 11 and 12, counting
                        ' only those whose flg is not 0.
                        Dim b As Integer = t.p(1) - 1
                        Do
                            b += 1
                            ' An entry with flg 0 adds no child, but it still goes through the
                            ' stop test below.
                            If TF_DT(b).flg = 0 Then
                            Else
                                ' An entry with IID 9 sends the walk to its R0 index. Continue Do
                                ' skips the stop test, so that entry's RID and its position
                                ' against p(2) are never checked.
                                If TF_DT(b).IID = 9 Then
                                    b = TF_DT(b).R0 - 1
                                    Continue Do
                                End If
                                Select Case TF_DT(b).typ
                                    Case 1
                                        Items.Add(New ItemData("直線データ", New RP0_TBL(0, b, b, -1, -1, 0, -1)))
                                    Case 13
                                        Items.Add(New ItemData("ランドデータ", New RP0_TBL(0, b, b, -1, -1, 0, -1)))
                                    Case Else
                                        Items.Add(New ItemData("その他のデータ", New RP0_TBL(0, b, b, -1, -1, 0, -1)))
                                End Select
                            End If
                            If TF_DT(b).RID = 4 Or TF_DT(b).RID = 1 Or b = t.p(2) Then Exit Do
                        Loop
                    Case 2
                        Items.Add(New ItemData("フラッシュデータ", t))
                    Case 9
                        Items.Add(New ItemData("輪郭データ", t))
                    Case 13
                        Items.Add(New ItemData("ホールデータ", t))
                    Case Else
                        Items.Add(New ItemData("その他のデータ", t))
                End Select
            Else
                Items.Add(New ItemData("部品内データ", t))
            End If
        Next
    End Sub
End Class
''' <summary>
''' Besides the check parameters, this holds the same ItemData expansion of the tables as
''' LDLConnectData. The default color is white.
''' </summary>
<Serializable()> _
Public Class CheckData
    Inherits LayerListData
    Public _Check As Integer
    Public _Sig As Integer
    Public _Min As Double
    Public _Max As Double
    Public _Lay As Integer
    Public Items As New List(Of ItemData)
    Public Sub New()
        Type = 4
        View = 1
        Color = Color.White
    End Sub
    Public Sub New(ByVal _name As String, _c As Integer, _s As Integer, _l As Integer, _mi As Double, _ma As Double, ByVal tb() As RP0_TBL, Col As Color)
        Me.New()
        Name = _name
        _Check = _c
        _Sig = _s
        _Min = _mi
        _Max = _ma
        _Lay = _l
        Color = Col
        For Each t In tb
            ' This walk repeats the LDLConnectData constructor step for step, so a change to one
            ' should be made in both.
            If t.p(0) = 0 Then
                Select Case TF_DT(t.p(1)).typ
                    Case 1
                        Dim b As Integer = t.p(1) - 1
                        Do
                            b += 1
                            If TF_DT(b).flg <> 0 Then
                                If TF_DT(b).IID = 9 Then
                                    b = TF_DT(b).R0 - 1
                                    Continue Do
                                End If
                                Select Case TF_DT(b).typ
                                    Case 1
                                        Items.Add(New ItemData("直線データ", New RP0_TBL(0, b, b, -1, -1, 0, -1)))
                                    Case 13
                                        Items.Add(New ItemData("ランドデータ", New RP0_TBL(0, b, b, -1, -1, 0, -1)))
                                    Case Else
                                        Items.Add(New ItemData("その他のデータ", New RP0_TBL(0, b, b, -1, -1, 0, -1)))
                                End Select
                            End If
                            If TF_DT(b).RID = 4 Or TF_DT(b).RID = 1 Or b = t.p(2) Then Exit Do
                        Loop
                    Case 2
                        Items.Add(New ItemData("フラッシュデータ", t))
                    Case 9
                        Items.Add(New ItemData("輪郭データ", t))
                    Case 13
                        Items.Add(New ItemData("ホールデータ", t))
                    Case Else
                        Items.Add(New ItemData("その他のデータ", t))
                End Select
            Else
                Items.Add(New ItemData("部品内データ", t))
            End If
        Next
    End Sub
End Class
''' <summary>
''' rctb has two slots, indices 0 and 1. The named constructor fills only slot 0.
''' </summary>
<Serializable()> _
Public Class ItemData
    Inherits LayerListData
    Public rctb(1) As RP0_TBL

    Public Sub New()
        Type = 3
        View = 1
    End Sub
    Public Sub New(ByVal _name As String, ByVal tb As RP0_TBL)
        Me.New()
        Name = _name
        rctb(0) = tb
    End Sub
End Class
<Serializable()> _
Public Class RefData
    Inherits LayerListData
    Public BT As Integer
    Public Sub New()
        Type = 5
        View = 1
    End Sub
    Public Sub New(ByVal _Name As String, ByVal _BT As Integer)
        Me.New()
        Name = _Name
        BT = _BT
    End Sub
End Class
''' <summary>
''' The check parameters are set through SetInfo after construction, and the point lists are added
''' one at a time through SetPts.
''' </summary>
<Serializable()> _
Public Class SurfData
    Inherits LayerListData
    Public _Check As Integer
    Public _Sig As Integer
    Public _Min As Double
    Public _Max As Double
    Public _Lay As Integer
    Public pts As New Generic.List(Of PointF())
    Public Sub New()
        Type = 6
        View = 1
        Color = Color.White
    End Sub
    Public Sub New(ByVal _Name As String)
        Me.New()
        Name = _Name
    End Sub
    ''' <summary>
    ''' The argument order c, s, l, mi, ma is the same as in the CheckData constructor, even though
    ''' the fields are assigned in a different order.
    ''' </summary>
    Public Sub SetInfo(_c As Integer, _s As Integer, _l As Integer, _mi As Double, _ma As Double)
        _Check = _c
        _Sig = _s
        _Min = _mi
        _Max = _ma
        _Lay = _l
    End Sub
    Public Sub SetPts(ByVal pt() As PointF)
        ' ToArray stores a copy, so later edits to the caller's array do not change the saved
        ' outline. Each call appends one more point list.
        pts.Add(pt.ToArray)
    End Sub
    Public Sub SetCol(ByVal col As Color)
        Color = col
    End Sub
End Class
End Namespace
