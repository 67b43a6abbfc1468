Imports Common
Imports Common.Structures_MODULE
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.IO
Imports DataSetLibrary
''' <summary>
''' Every field and routine here is a module member, so one copy of each is shared by all callers
''' for the whole process. The routines set up shared structures, and save and load side files. Each
''' side file's name is the given file name with its extension replaced by PCT, LDL or LLL.
''' </summary>
Module DD_Data_MODULE
    '***********************************
    'データ定義
    '***********************************
    '
    Public DRAG_FF_SW As Short
    Public WDRAG_FF_SW As Short
    Public DRAG_FF_ZSW As Short
    Public DrawRotate As Single
    Public DrawRotate2 As Single
    '
    '
    Public Draw_XY As PtP_Rect      '左上、右下座標
    Public Suction_XY As PointData  'ピッキング座標
    Public Sel_XY As PtP_Rect
    '---ライン用
    Public MLINE() As LineData
    Public WMLINE() As LineData
    Public yoko_sw_maxno As Short
    Public S_BAI As Single
    Public MS_Style As Cursor     'マウスカーソルを設定
    '

    Private _DRAW_HABA As Integer
    ''' <summary>
    ''' Plain pass-through to _DRAW_HABA with no range check, so callers must keep the value
    ''' meaningful themselves.
    ''' </summary>
    Public Property DRAW_HABA() As Integer
        Get
            Return _DRAW_HABA
        End Get
        Set(ByVal Value As Integer)
            _DRAW_HABA = Value
        End Set
    End Property
    Public DRAW_HABA1 As Integer
    Public ZOOM_IN_SW As Short
    Public REDRAW_LOCK_SW As Short
    Public REDRAW_DRAG_OFF_SW As Short

    ''' <summary>
    ''' Structures are initialised one by one. WW, WW1 and CHR0 are arrays, so each element gets its
    ''' own Initialize call: GetLength(0) covers the two elements of WW(1) and CHR0(1) and the
    ''' single element of WW1(0). If any of these arrays is resized, the loops follow its new length
    ''' without change.
    ''' </summary>
    Public Sub DD_Data_Initialize()

        LDspAttr.Initialize()            'レイヤー表示スイッチ
        AreaSetWk.Initialize()            '作業用

        ww2.Initialize()
        DEB.Initialize()
        RP_TBLW.Initialize()
        PIC_P.Initialize()
        Prp_Zrp.Initialize()
        For ix As Integer = 0 To WW.GetLength(0) - 1
            WW(ix).Initialize()
        Next
        For ix As Integer = 0 To WW1.GetLength(0) - 1
            WW1(ix).Initialize()
        Next

        For ix As Integer = 0 To CHR0.GetLength(0) - 1
            CHR0(ix).Initialize()
        Next

    End Sub

    <System.Serializable()> _
    Public Class ImageParam2
        Public Number As Integer
        Public Message As String
    End Class

    ''' <summary>
    ''' Serializable so that Pct_Save can write a whole List(Of ImageParam), including the Image
    ''' held in each entry. A new entry is visible at 100 zoom, with no offset, no rotation, A of
    ''' 20, and no mirroring or gray.
    ''' </summary>
    <System.Serializable()> _
    Public Class ImageParam
        Public Name As String
        Public View As Boolean = True
        Public Zoom As Single = 100.0F
        Public X As Single = 0.0F
        Public Y As Single = 0.0F
        Public Image As Image = Nothing
        Public Rotate As Single = 0.0F
        Public A As Integer = 20
        Public MirX As Boolean = False
        Public MirY As Boolean = False
        Public Gray As Boolean = False
    End Class

    ''' <summary>
    ''' Declared with upper bound 18, so it has 19 slots, 0 to 18.
    ''' </summary>
    Public REF_PARTS_SAVE(18) As String
    Public NV_Shield As Boolean = False
    Public NV_SValue As Double = 0.1
    Public Mask_View As Boolean = False
    Public Mask_Draw As Boolean = False
    Public Mask_Data As New List(Of PointF())
    Public Back_Color As Integer = 0
    ''' <summary>
    ''' Pct_Load may replace this list with a new object, so code that kept a reference to the
    ''' earlier list sees only the cleared old one.
    ''' </summary>
    Public Image_Datas As New List(Of ImageParam)
    ''' <summary>
    ''' FileMode.Create overwrites any existing PCT file. There is no Catch, so a failed Serialize
    ''' still closes the stream in Finally and then passes the exception to the caller, leaving a
    ''' partly written file.
    ''' </summary>
    Public Sub Pct_Save(ByVal fn As String)
        Dim f As New BinaryFormatter
        Dim ioFile As New FileStream(FileUtility.ChangeExtention(fn, "PCT"), FileMode.Create)
        Try
            'シリアル化して書き込む
            f.Serialize(ioFile, Image_Datas)
        Finally
            'ファイルを閉じる
            ioFile.Close()
        End Try
    End Sub
    ''' <summary>
    ''' The list is cleared first, so a missing PCT file leaves it empty. An unreadable file, or one
    ''' whose content does not cast to List(Of ImageParam), is also caught and leaves it empty.
    ''' Image_Datas is assigned only when both deserialization and the cast succeed.
    ''' </summary>
    Public Sub Pct_Load(ByVal fn As String)
        Image_Datas.Clear()
        If FileUtility.GetFileExists(FileUtility.ChangeExtention(fn, "PCT")) Then
            ' The formatter resolves types through a SideFileBinder built with the ImageParam
            ' type, set as its Binder before Deserialize runs.
            Dim f As New BinaryFormatter With {.Binder = New SideFileBinder(GetType(ImageParam))}
            Dim ioFile As New FileStream(FileUtility.ChangeExtention(fn, "PCT"), FileMode.Open)
            Try
                'ファイルから読み込み逆シリアル化する
                Image_Datas = CType(f.Deserialize(ioFile), List(Of ImageParam))
            Catch ex As Exception
                'ファイルがこわれているなどで読み込めないとき
            Finally
                'ファイルを閉じる
                ioFile.Close()
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Holds hole entries, the PinName/Size entry and layer entries. LDL_Load treats an entry whose
    ''' Type is 0 as a LayerData and casts it on that basis.
    ''' </summary>
    Public LayerDatas As New List(Of FilePackage.LayerListData)
    ''' <summary>
    ''' Each LDL_List built in LDL_Load stores positions in LayerDatas, not copies. Reordering or
    ''' removing LayerDatas entries changes what those stored positions point to.
    ''' </summary>
    Public LDLDatas As New List(Of FilePackage.LDL_List)
    Public Hole_View As Boolean = False

    ''' <summary>
    ''' One formatter writes two files. LayerDatas goes to LDL and LDLDatas to LLL. If writing LDL
    ''' throws, the exception leaves the method before LLL is opened, so LLL keeps its previous
    ''' content.
    ''' </summary>
    Public Sub LDL_Save(ByVal fn As String)
        Dim f As New BinaryFormatter
        Dim ioFile As New FileStream(FileUtility.ChangeExtention(fn, "LDL"), FileMode.Create)
        Try
            'シリアル化して書き込む
            f.Serialize(ioFile, LayerDatas)
        Finally
            'ファイルを閉じる
            ioFile.Close()
        End Try
        Dim ioFile2 As New FileStream(FileUtility.ChangeExtention(fn, "LLL"), FileMode.Create)
        Try
            f.Serialize(ioFile2, LDLDatas)
        Finally
            ioFile2.Close()
        End Try
    End Sub

    Public Sub LDL_Load(ByVal fn As String)
        ' Set when an existing file cannot be read, so that the rebuild branch runs just as it
        ' does for a missing file.
        Dim err_flg As Boolean = False
        LayerDatas.Clear()
        ' This runs before any file is read, on every call, whether or not the LDL file exists.
        If FilePackage.BoadFileModule.BF_IX(0).SP(0) > 1.0! And My.Forms.MIRACLE_1._lay_lay.Checked Then
            My.Forms.MIRACLE_1.BH_T2.Checked = True
            My.Forms.MIRACLE_1.BH_B2.Checked = True
            FilePackage.FileLyoutModule.REF_TYPE = 3
            My.Forms.MIRACLE_1.VLP_SubPanel.Height = 58
        End If
        If FileUtility.GetFileExists(FileUtility.ChangeExtention(fn, "LDL")) Then
            ' Same pattern as Pct_Load: LayerDatas stays empty after the Clear above unless
            ' deserialization and the cast both succeed.
            Dim f As New BinaryFormatter With {.Binder = New SideFileBinder(GetType(FilePackage.LayerListData))}
            Dim ioFile As New FileStream(FileUtility.ChangeExtention(fn, "LDL"), FileMode.Open)
            Try
                'ファイルから読み込み逆シリアル化する
                LayerDatas = CType(f.Deserialize(ioFile), List(Of FilePackage.LayerListData))
            Catch ex As Exception
                err_flg = True
            Finally
                ioFile.Close()
            End Try
        End If
        ' The rebuild appends to an empty LayerDatas. The result is hole entries first, then
        ' PinName/Size, then the sorted layers.
        If Not FileUtility.GetFileExists(FileUtility.ChangeExtention(fn, "LDL")) Or err_flg Then
            '穴レイヤーの作成
            EE_Module1.HOLE_DATA_TBL_SET(1, 0)
            ' Hole entries are keyed by their ft(0) and ft(1) pair. For example, three entries
            ' with pairs 1-4, 1-4 and 2-3 give only "Hole 1-4" and "Hole 2-3", in first-seen
            ' order. CByte needs both values within 0 to 255; otherwise it throws and the load
            ' stops here.
            Dim keys As New List(Of String)
            For h As Integer = 1 To EE_Module1.HoleSetTbl(0).DCD
                Dim hs As HoleSet_REC_MODULE.HoleSet = EE_Module1.HoleSetTbl(h)
                If keys.Contains(CStr(hs.ft(0)) & "-" & CStr(hs.ft(1))) Then
                    Continue For
                End If
                keys.Add(CStr(hs.ft(0)) & "-" & CStr(hs.ft(1)))
                LayerDatas.Add(New FilePackage.HoleData("Hole " & CStr(hs.ft(0)) & "-" & CStr(hs.ft(1)), CByte(hs.ft(0)), CByte(hs.ft(1))))
            Next
            LayerDatas.Add(New FilePackage.HoleData("PinName/Size", 0, 0))
            '使用レイヤーの収集
            Dim lays As New List(Of Integer)
            ' Entry j is kept only when flg is 1, LNO is below 255 and SP differs from EP. For
            ' example, flg 1, LNO 3, SP 10, EP 10 is dropped because its range is empty.
            For j As Integer = 1 To 299
                If Not (FilePackage.BoadFileModule.TF_IX(j).flg <> 1 Or FilePackage.BoadFileModule.TF_IX(j).LNO >= 255) Then
                    If FilePackage.BoadFileModule.TF_IX(j).SP <> FilePackage.BoadFileModule.TF_IX(j).EP Then
                        lays.Add(j)
                    End If
                End If
            Next
            ' Entries 270 and 271 are walked record by record from SP up to EP. A record with flg
            ' 0 is skipped. A record with IID 9 moves the walk to the record number in R(0)
            ' without the usual step. Every other record's R(7) picks a BF_IX entry whose BTF_DT
            ' records add their layer L.
            For k As Integer = 270 To 271
                Dim l As Integer = CInt(FilePackage.BoadFileModule.TF_IX(k).SP)
                Do While l < FilePackage.BoadFileModule.TF_IX(k).EP
                    If FilePackage.BoadFileModule.TF_DT(l).flg <> 0 Then
                        If FilePackage.BoadFileModule.TF_DT(l).IID = 9 Then
                            l = CInt(FilePackage.BoadFileModule.TF_DT(l).R(0))
                            Continue Do
                        End If
                        ' FILE_LYOUT.BFIX and BTFDT are shared fields, so this walk overwrites
                        ' whatever they held before the call.
                        FILE_LYOUT.BFIX = FilePackage.BoadFileModule.BF_IX(CInt(FilePackage.BoadFileModule.TF_DT(l).R(7)))
                        ' IID 11 reads slot 0 of the SP/EP pair, and every other IID reads slot 1.
                        Dim m As Integer = CInt(IIf(FilePackage.BoadFileModule.TF_DT(l).IID = 11, 0, 1))
                        ' The upper bound is EP minus 1, so SP 10 and EP 13 visit 10, 11 and 12.
                        ' When EP is at or below SP, nothing is visited.
                        For n As Integer = CInt(FILE_LYOUT.BFIX.SP(m)) To CInt(FILE_LYOUT.BFIX.EP(m) - 1.0!)
                            FilePackage.BoadFileModule.BTFDT = FilePackage.BoadFileModule.BTF_DT(n)
                            ' Here L up to 255 is accepted, and only this pass checks for
                            ' duplicates. Each value collected in either pass is later used as an
                            ' index into TF_IX.
                            If FilePackage.BoadFileModule.BTFDT.flg <> 0 AndAlso FilePackage.BoadFileModule.BTFDT.L <= 255 AndAlso Not lays.Contains(CInt(FilePackage.BoadFileModule.BTFDT.L)) Then
                                lays.Add(CInt(FilePackage.BoadFileModule.BTFDT.L))
                            End If
                        Next
                    End If
                    l += 1
                Loop
            Next
            ' Sorting puts the layer entries in ascending TF_IX order, whatever order the two
            ' passes found them in.
            lays.Sort()
            For Each lay As Integer In lays
                ' Each layer entry takes its name from the DataSet attribute table by L_ZOK, its
                ' number from LNO and its color from the OLE color in L_COL.
                LayerDatas.Add(New FilePackage.LayerData(DataSetLibrary.DataSet.Instance().Atr.LayerName(CInt(FilePackage.BoadFileModule.TF_IX(lay).L_ZOK)), CInt(FilePackage.BoadFileModule.TF_IX(lay).LNO), ColorTranslator.FromOle(FilePackage.BoadFileModule.TF_IX(lay).L_COL)))
            Next
        End If
        ' The ListView is refilled with one row per LayerDatas entry. Items.Count before each Add
        ' gives the row's own position, 0, 1, 2 and so on.
        My.Forms.MIRACLE_1.LayerList.Items.Clear()
        For p As Integer = 0 To LayerDatas.Count - 1
            If My.Forms.MIRACLE_1._lay_lay.Checked Then
                LayerDatas(p).SetView(LayerDatas(p).View)
            End If
            ' Entries named PinName are renamed to match the name the rebuild uses, so LDL_Check
            ' by name finds "PinName/Size" either way.
            If LayerDatas(p).Name = "PinName" Then
                LayerDatas(p).Name = "PinName/Size"
            End If
            My.Forms.MIRACLE_1.LayerList.Items.Add(New ListViewItem(New String() {CStr(My.Forms.MIRACLE_1.LayerList.Items.Count), CStr(0), "Color"}))
        Next
        LDLDatas.Clear()
        ' The flag is reset so that a failure reading LDL does not by itself force the LLL
        ' rebuild.
        err_flg = False
        If FileUtility.GetFileExists(FileUtility.ChangeExtention(fn, "LLL")) Then
            Dim f As New BinaryFormatter With {.Binder = New SideFileBinder(GetType(FilePackage.LDL_List))}
            Dim ioFile As New FileStream(FileUtility.ChangeExtention(fn, "LLL"), FileMode.Open)
            Try
                LDLDatas = CType(f.Deserialize(ioFile), List(Of FilePackage.LDL_List))
            Catch ex As Exception
                err_flg = True
            Finally
                ioFile.Close()
            End Try
        End If
        ' This must follow the LayerDatas fill above, because each list stores positions in
        ' LayerDatas. There is one list per Vlay entry from 1 to the count held in
        ' Vlay(0).LayOn(0).
        If Not FileUtility.GetFileExists(FileUtility.ChangeExtention(fn, "LLL")) Or err_flg Then
            For v As Integer = 1 To FilePackage.FileLyoutModule.Vlay(0).LayOn(0)
                Dim ldl As New FilePackage.LDL_List(FilePackage.FileLyoutModule.Vlay(v).Pname)
                ' For each layer number whose LayOn value is not 1, the position of the first
                ' LayerData with that LayerNo is added. For example, with LayOn(3) = 0 and LayerNo
                ' 3 at position 5, the list gets 5. A number with no matching entry adds nothing.
                For x As Integer = 1 To 255
                    If FilePackage.FileLyoutModule.Vlay(v).LayOn(x) <> 1 Then
                        For y As Integer = 0 To LayerDatas.Count - 1
                            If LayerDatas(y).Type = 0 AndAlso CType(LayerDatas(y), FilePackage.LayerData).LayerNo = x Then
                                ldl.Add(y)
                                Exit For
                            End If
                        Next
                    End If
                Next
                ' Every entry with a non-zero Type, meaning the holes and PinName/Size, is
                ' appended to every list after its layers.
                For z As Integer = 0 To LayerDatas.Count - 1
                    If LayerDatas(z).Type <> 0 Then
                        ldl.Add(z)
                    End If
                Next
                LDLDatas.Add(ldl)
            Next
        End If
        My.Forms.MIRACLE_1.cmb_ldllist.Items.Clear()
        For q As Integer = 0 To LDLDatas.Count - 1
            My.Forms.MIRACLE_1.cmb_ldllist.Items.Add(LDLDatas(q).Name)
        Next
        ' Setting SelectedIndex raises the combo's SelectedIndexChanged event, so any handler on
        ' it runs only after both LayerDatas and LDLDatas are filled.
        If LDLDatas.Count > 0 Then
            My.Forms.MIRACLE_1.cmb_ldllist.SelectedIndex = 0
        End If
        If My.Forms.MIRACLE_1._lay_lay.Checked Then
            My.Forms.MIRACLE_1.LL_to_LayerMode()
            FilePackage.FileLyoutModule.ACT_SOU_NO = -1
        End If
    End Sub

    ''' <summary>
    ''' Linear scan that returns True at the first entry of the given Type. An empty LayerDatas
    ''' gives False.
    ''' </summary>
    Public Function LDL_Check(ByVal [Type] As FilePackage.LDL_Type) As Boolean
        For Each c As FilePackage.LayerListData In LayerDatas
            If c.Type = [Type] Then
                Return True
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' Compares each entry's Name with the given name using "=", stopping at the first match.
    ''' Returns False when nothing matches.
    ''' </summary>
    Public Function LDL_Check(ByVal Name As String) As Boolean
        For Each c As FilePackage.LayerListData In LayerDatas
            If c.Name = Name Then
                Return True
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' Keeps five parallel lists that Add always grows together, so one index addresses one row in
    ''' all five. Row 0 is created by the constructor and used as a header, and SetCount writes into
    ''' its SEL_SP. For example, after New and two Add calls there are three rows, and SetCount(2)
    ''' stores 2 in SEL_SP(0).
    ''' </summary>
    Public Class SelData_Table
        Private _DO_ST As New List(Of Single)
        Private _DO_EN As New List(Of Single)
        Private _SEL_SP As New List(Of Single)
        Private _SEL_EP As New List(Of Single)
        Private _SEL_FLG As New List(Of Byte)
        Public Sub New()
            _DO_ST = New List(Of Single)
            _DO_EN = New List(Of Single)
            _SEL_SP = New List(Of Single)
            _SEL_EP = New List(Of Single)
            _SEL_FLG = New List(Of Byte)
            '
            Add(0, 0, 0)
        End Sub
        ''' <summary>
        ''' A new row's DO_ST and DO_EN always start at 0 and can only be changed later through
        ''' their properties.
        ''' </summary>
        Public Sub Add(ByVal SP As Single, ByVal EP As Single, ByVal FLG As Byte)
            _DO_ST.Add(0.0!)
            _DO_EN.Add(0.0!)
            _SEL_SP.Add(SP)
            _SEL_EP.Add(EP)
            _SEL_FLG.Add(FLG)
        End Sub
        ''' <summary>
        ''' The count is stored as a Single, which holds whole numbers exactly only up to
        ''' 16,777,216.
        ''' </summary>
        Public Sub SetCount(ByVal Cnt As Integer)
            _SEL_SP(0) = Cnt
        End Sub


        ''' <summary>
        ''' As the default property, table(i) reads or writes row i's flag. An index outside 0 to
        ''' Count minus 1 throws from the underlying List.
        ''' </summary>
        Default Public Property SEL_FLG(ByVal Index As Integer) As Byte
            Set(ByVal Value As Byte)
                _SEL_FLG(Index) = Value
            End Set
            Get
                Return _SEL_FLG(Index)
            End Get
        End Property

        Public Property DO_ST(ByVal Index As Integer) As Single
            Set(ByVal Value As Single)
                _DO_ST(Index) = Value
            End Set
            Get
                Return _DO_ST(Index)
            End Get
        End Property
        Public Property DO_EN(ByVal Index As Integer) As Single
            Set(ByVal Value As Single)
                _DO_EN(Index) = Value
            End Set
            Get
                Return _DO_EN(Index)
            End Get
        End Property
        Public Property SEL_SP(ByVal Index As Integer) As Single
            Set(ByVal Value As Single)
                _SEL_SP(Index) = Value
            End Set
            Get
                Return _SEL_SP(Index)
            End Get
        End Property
        Public Property SEL_EP(ByVal Index As Integer) As Single
            Set(ByVal Value As Single)
                _SEL_EP(Index) = Value
            End Set
            Get
                Return _SEL_EP(Index)
            End Get
        End Property


        ''' <summary>
        ''' Each output is a new array that includes header row 0. Its element types match the
        ''' module's DO_ST, DO_EN, SEL_SP, SEL_EP and SEL_FLG arrays.
        ''' </summary>
        Public Sub ToArray(ByRef ST() As Single, ByRef EN() As Single, ByRef SP() As Single, ByRef EP() As Single, ByRef FLG() As Byte)
            ST = _DO_ST.ToArray
            EN = _DO_EN.ToArray
            SP = _SEL_SP.ToArray
            EP = _SEL_EP.ToArray
            FLG = _SEL_FLG.ToArray
        End Sub
        ''' <summary>
        ''' Only clears the lists, removing even row 0, so SetCount and every indexed property throw
        ''' until Add is called again.
        ''' </summary>
        Public Sub Dispose()
            _DO_ST.Clear()
            _DO_EN.Clear()
            _SEL_SP.Clear()
            _SEL_EP.Clear()
            _SEL_FLG.Clear()
        End Sub

    End Class

    '***********************************************************************
    '移動中の図形をXOR描画するための座標テーブル
    '***********************************************************************
    Public SEL_D_CODE(1) As Short
    Public NET_UP_POS(1) As Single
    '***************************************************************************
    'ライン図形描画制御
    '***************************************************************************
    Public OF_PR(11) As Double
    Public OF_RIN() As Single
    '******************************************
    '文字固有の処理用(3D文字)MOJI1
    '******************************************
    Public D3_mode As Short
    Public D3_HABA As Single
    Public D3_PP As Single
    '******************************************

    '*************************************
    'ASSY文字サイズ
    '*************************************
    Public MOJI_HABA As Single
    Public PIC_MAP_SKIP_SW As Short
    Public DMPoint As Short
    '
    'エディットコントロール
    '
    Public MSGB_TL As String
    Public MSGB_NO As Short
    Public MSGB_MSG As String
    '
    Public Disp_flg As Boolean
    '
    'グラフィック^レイヤー情報参照用
    '
    Public GBRFIL_TYPE As Integer = 0
    '
    Public x0, y0 As Double
    Public dx, dy As Double
    Public a, B As Double
    Public R As Double
    Public CCR As String
    '*************************************************
    '
    '*************************************************
    Public MAXbb As Single
    Public MAXdo As Single
    Public MAXsel As Single
    Public bid() As Single
    Public brid() As Short
    Public bdc() As Short
    Public BXY_POS As Single
    Public BCOL() As Integer
    Public bGno() As Single
    Public BB As Single
    Public S_BB As Single
    '
    Public px() As Double
    Public py() As Double
    Public pr() As Double
    '
    Public qx() As Double
    Public qy() As Double
    Public qr() As Double
    '
    Public mx() As Double
    Public my_Renamed() As Double
    '
    Public NX() As Double
    Public NY() As Double
    Public FrBlk As Boolean                  'ブロック抜きスタート 10.11.08
    Public MrBlk As LPnt
    Public ExBlk As Boolean                  'ブロック抜け出し 10.11.08
    ''*************************************************
    ''高密度データ
    ''*************************************************
    Public MR() As Single
    Public MR1() As Single
    Public Ang_tbl() As Single
    Public PHeight As Single
    Public PartRec As Single    '分割当りのレコード数
    Public IndexRec As Single
    ''*****************************************************************
    ''選択データ
    ''*****************************************************************
    Public SEL_SP() As Single
    Public SEL_EP() As Single
    Public SEL_SBP() As Single
    Public SEL_EBP() As Single
    Public SELECT_MODE As Short
    ''グラフィック定義データへのポインタ
    Public SEL_FLG() As Byte
    Public SEL_CNT As Integer
    '
    Public DO_REC() As Short        'グラフィックシンボル
    Public DO_F() As Single             ' From
    Public DO_T() As Single             ' TO
    Public DO_ACT() As Short
    Public DO_POIT As Single
    Public DO_MAX_POIT As Single

    Public DO_ST() As Single
    Public DO_EN() As Single

    Public DO_SCL As New List(Of PtP_RectF)

    Public STACK_SELSP As New List(Of Integer)
    Public STACK_SELEP As New List(Of Integer)
    Public STACK_DOST As New List(Of Integer)
    Public STACK_DOEN As New List(Of Integer)
    Public STACK_SD_FLAG As Boolean
    Public Scl_Flg As Byte
    Public R0_M() As Single
    Public TYP0_M() As Integer
    Public Cld_CTyp As Short
    Public Prp_ZTyp As Short
    Public Prp_ZTSI(2) As Short
    Public Prp_ZTSS(1) As Double
    '*******************************************************************
    ' BOAD データ---長さ配列 DCD_to_BP() and BPデータ MR()
    '*******************************************************************
    Public DCD_to_BP() As Single
    Public ModifyPart() As Single
    Public Prp_Zrp As RP0_TBL
    '
    Public Spx, Fpx, Fpy, Spy As Double
    Public measure_F As Short
    '**** 部品配置時に使用する座標データ
    Public MountP(1, 1) As Double    '部品配置*2コード
    Public HAICHI(1, 1) As Double    '部品配置座標
    '
    Public SOU_NAME() As String
    Public SOU_NAME_MAX As Short
    '
    Public Title_Cap As String
    '**************************************************************
    'シンボル特殊処理用２　３・融通穴等
    '**************************************************************
    Public Part_Index As Single
    '
    '***************************************************************
    '＊＊ＣＰ　Ｍｏｄｕｌｅ１からの定義(No Control)
    '***************************************************************
    Public KOSA As Single
    Public PJ_sw As Integer
    Public PCB_UPDATE_SW As Short
    Public TORIDASI_SW As Short
    Public Part_Update As Short
    Public Part_Update_BD As Byte
    Public S_Dcode, S_Stack, S_Layer, S_TLay As Short
    Public S_MX1, S_MX2, S_MY1, S_MY2 As Single
    Public S_RealSz As Boolean             'データに戻す
    Public S_nArDRC As Short             '斜めコマンドの方向を規定(+,-)
    Public S_KYUSYU_SW As Short          '既存確認SW
    Public PRT_NO As Short
    '
    '****************************************************************
    '文字列文字ワーク
    '****************************************************************
    Public WIN_FONT_SW As Short = 0
    Public PART_MOJI_P() As Integer
    Public PART_MOJI_D() As TFDATA
    Public PART_MOJI_XY(1) As Double
    Public PorgXY(1) As Double
    Public HorgXY(4) As Double
    Public ChrBuf(10) As Double
    Public PART_MOJI_ANG As Single
    Public PART_MOJI_ANGW As Single
    Public PART_MOJI_ANGD As Single
    Public PART_MOJI_CNT As Short
    Public PART_Pic As Byte
    Public MOJI_Pic As Byte
    Public G_IN_EXEC As Boolean
    Public StrBias As Short
    ''' <summary>
    ''' Upper bound 255 gives 256 slots, so any Byte value 0 to 255 is a valid index; Z_KASI has the
    ''' same size.
    ''' </summary>
    Public CNVT(255) As Short
    Public Z_KASI(255) As Short
    Public CPSet As Boolean
    Public Debug_CT1, Debug_CT2 As Integer
    Public Debug_X As Single
    Public Debug_Y As Single
    '****************************************
    '選択部品Accel、リスト表示データ
    '****************************************
    Public Select_Flg As Boolean
    Public TmpICnt As Short
    Public Hdt(5) As Double
    '**********************************************************
    'ＣＣＰ情報を持つPART_FILE情報アセンブリ付き
    '**********************************************************
    Public PartIn As Boolean
    Public Simf As Byte
    Public NOW_PT_NO As Single
    Public NX_flg As Short
    Public SimPin() As String
    Public RefMvIdx As Short
    Public BRD_Mrr As Short
    Public BRD_CTR As Single
    ' ＰＣＢデータ
    '******************************************
    Public BoardLST As TBoardList
    Public BoardCnt As Short

    Public CAN_SW As Short
    Public KeyLock_sw As Boolean
    Public DspLock_sw As Boolean
    Public H_ANGLE As Single
    Public P_REF() As REF_PWK
    Public P_REF_MAX As Short
    '
    '部品のカラーレコード構築
    '
    Public PcolTbl() As PartsCol
    Public PcolOnOff As Integer
    Public PAD_PLUS_FLG As Boolean
    Public PAD_PLUS_DCD As Integer
    Public HoleSizeOnOff As Boolean
    Public Linez_SW As Single
    Public LElng1, LElng2, LEKlng As Double
    Public NetType As Short
    Public LDspAttr As TLyrDspAttr             'レイヤー表示スイッチ
    Public LDspChg As Boolean
    Public AreaSet() As TAreaSet      '図形選択データ
    Public CLNum As Short
    Public AreaSetWk As TAreaSet      '作業用
    Public AreaDsp() As Short         'デイスプレーシンボル
    Public ZK_sw As Short
    Public IdxTbl() As TIdxRec        'Indexテーブル実体
    Public IdxMax As Short            '
    Public IdxSet As Short            '設計 IDX-NO

    Public REF_NAME_LIST() As String
    Public REF_NAME_SET As Short
    Public REF_NAME_CNT As Short
    '

    '*****************************
    '  印刷用バッファー
    '*****************************
    Public PrtMn() As Single
    Public PrtMnSv(,) As Single


    '
    '******************************************
    Public WW(1) As PUB
    Public ww2 As PUB2                    'アセンブリ用
    Public WW1(0) As PUB1
    ''' <summary>
    ''' Upper bound 2000 gives 2001 elements, 0 to 2000.
    ''' </summary>
    Public WXY00(2000) As XY00
    Public DEB As DEB1

    '
    Public CHR0(1) As CHRD           '
    '
    Public RP_TBL1() As RP0_TBL
    Public RP_TBL() As RP0_TBL
    Public RP_TBL2() As RP0_TBL
    Public RP_TBL3() As RP0_TBL
    Public RP_TBLW As RP0_TBL
    Public RP_TBL_CNT As Single
    Public RP_TBL_MAX As Single
    Public RP_TBL0() As RP0_TBL         '損傷リスト
    Public RP_TBLP1() As RP0_TBL
    Public RP_TBLP2() As RP0_TBL
    Public RP_CNT1 As Integer           '
    Public RP_MAX1 As Integer           'テーブル１
    Public RP_CNT2 As Integer           '処理用カウンタ１
    Public RP_MAX2 As Integer           'テーブル２
    '
    Public A_Outline_DCD As Integer
    Public A_Reg_DCD As Integer
    Public A_ViaRest_DCD As Integer
    Public A_PtnRest_DCD As Integer
    Public A_LayRest_DCD As Integer
    Public A_InNega_DCD As Integer
    '
    '
    '***********************************
    Public CAPTable() As CAP        '機能定義(マクロ)
    Public CAPMacro() As Single
    Public CAPMacroCnt As Long
    Public CAPMacroMax As Long

    Public CAPMDTable() As CAPMD
    Public CAPMSet(,) As String
    Public CAPMSetCnt As Integer
    Public CAPMSetMax As Integer
    Public CAPDSet() As String
    Public CAPDSetCnt As Integer
    Public CAPDSetMax As Integer

    '退避データ
    Public PIC_P As PIC0_P
    '
    Public ind_sv, ind_sv1, ind_sv2 As Short
    Public TO_SOU_NO As Short
    Public ACTNO_DPOS As Short  'アクティブナンバースイッチのポジション記録
    Public UCHI_SW As Short
    Public UCHI_FIND_SW As Short
    Public timer1_sw As Short
    Public SEL_ORG_SW As Short
    Public SEL_MODE_SW As Short
    Public SEL_DCD As Short
    Public COL_NO As Short
    Public b_haba As Short
    Public bp_haba As Short
    Public SOU_ALL_SEL_SW As Short
    Public SOU_ALL_SEL_SW2 As Short
    Public KEYIN_ONLY_SW As Short
    Public IMPLEM_IN_SW As Short
    '*****************************
    Public waku As HasPanelGraphics

    Public SEL_ZUKEI_TYP As String        '選択パーツ図形格納タイプ
    Public SEL_PN_FLG As Short
    Public GNO_SEL_SW As Short            '選択データのグラフィック化ON/OFFスイッチ    
    '
    '＊１＝印刷時データ出力用
    Public GR_NO() As Short
    Public SEL_GR_NO As Byte
    '
    Public NBD_Name As String = ""
    Public NBD_PNo As Integer = 4
    Public ZEN_X As Double        'レイアウト全体表示倍率
    Public ZEN_Y As Double        '
    Public B_HYOURI_SW As Short
    Public GrOnSw As Short
    Public svMenu As Short
    Public SVMSGno As Short
    Public SVSCPoint As Cursor
    Public SVDWPoint As Cursor
    Public SVZMPoint As Cursor
    Public SVCurDis As Boolean
    Public BMSG_NO As Short
    Public SUNPO_SW As Short
    Public SUNPO_TYP As Short
    Public line_DRAW_sw As Short
    Public KEYIN_cmd_sw As Short
    Public spc_key_sw As Short
    Public DR_ARC_sw As Short
    Public ARC_GBcol_lock_sw As Short
    Public CLOCK_SW As Short
    Public FILL_EN_SW As Short
    Public CPY_MOVE_CLS_SW As Short
    Public SOU_EDIT_SW As Short
    Public M_JIKU_SW As Short
    Public LIN_EDT_SW As Short
    Public KARI_GEN_SW As Short
    Public L_CON_SW As Short
    '
    Public REF_SAVE, REF_SAVE2, PART_IN_NAME As String         'PART_INデータ退避用
    '
    Public MENU_lock_sw As Short
    Public MENU_lock_int As Short
    Public mouse_move_lock_sw As Short
    '
    Public Zhaba_sw As Short
    '
    Public WCursor As Cursor
    '
    Public PayViewer As Short
    ''' <summary>The PayViewer bits of the drill and Gerber viewers.</summary>
    Public Enum ViewerFormKind As Short
        ''' <summary>
        ''' The two values are separate bits, 4096 and 8192, so both can be set in one Short and
        ''' each tested with And.
        ''' </summary>
        Drill_Valid = &H1000
        Gerber_Valid = &H2000
    End Enum
    Public Ref_RP_No As Integer
    ''' <summary>
    ''' Starts at 60 and keeps that value until some code assigns another.
    ''' </summary>
    Public ReleaseVersion As Integer = 60
    '
    Public en3_sw As Short
    Public enko_sw As Short
    Public ten_sw As Short
    Public re_sw As Short
    Public AUTO_SCROL_PICH As Short
    Public SL_SW As Short
    Public Zooms_Key As Single = 2
    Public ZHXY(17) As Double
    Public ZHpont(1) As Short
    '
    Public S_ACT_SOU_NO As Short        'SCROL_GR側蓄積用
    Public S_TOP_SOU_NO As Short        'SCROL_GR側蓄積用
    Public S_DOT1_SIZE As Single       '物理的線分太さ

    Public S_POL_XC As Object, S_POL_YC As Single  '160113

    Public S_X_MIN As Single
    Public S_Y_MIN As Single
    Public S_X_MAX As Single
    Public S_Y_MAX As Single
    Public s_bx0 As Single
    Public s_by0 As Single
    Public SV_ACT_SOU_NO As Short       '部品パレット用
    Public BUHIN_MOVE_SW As Short       '部品パレット動作中フラグ
    Public SOU_SEL_CHK_SW As Short      '部品パレット選択中フラグ
    '
    Public PData(1) As PropertyData
    Public DIData As New Cumulative
    '
    Public GMN_MODE As Vb6DrawMode
    Public CNT_TM1 As Short
    Public LimitLay As Short

    Public SHIFT_SW As Short
    '
    Public GX_H, GY_H As Single
    Public S_GRID_SW As Short
    Public S_GRID_D_SW As Short
    Public S_GRID_ID As Short
    Public GRID_SW As Short
    Public GRID_ID As Short
    '
    Public Blink_Lay As Boolean
    Public Blink_SW As Integer
    Public Blink_SOU_NO As Integer
    Public Cursor_Type As Short
    '

    '****************************
    Public MASTER_F_PASS As String
    '*****************************
    Public MASTER_D_PASS As String
    Public B_FILE_NAME_SV, B_FILE_NAME_WK As String
    '
    Public STEP_MODE As Short
    '
    '*************************************************************
    Public S_SYS_PARA(10) As Single
    Public S_SYS_COM(1) As String
    '
    Public MLINE_SW As Short                  '
    '

    Public Enum ShowStatus As Short
        Hide = 0
        Show = 1
    End Enum
    ''' <summary>mini_win_ON's numbers by window: 13 the overview window (mini).</summary>
    Public Enum miniWindow
        PTN_SIZE = 13
    End Enum
    Public Structure WndStatus
        Friend _Status As ShowStatus
        Friend _Object As Form
    End Structure

    ''' <summary>
    ''' Holds 51 WndStatus slots, 0 to 50. The default indexer reads and writes only _Status. A slot
    ''' never set reads as Hide, because ShowStatus 0 is the default value of the enum field. An
    ''' index outside 0 to 50 throws.
    ''' </summary>
    Public Class SubWindow

        Dim _SubWindow(50) As WndStatus

        Default Public Property Status(ByVal index As Integer) As ShowStatus
            Get
                Return _SubWindow(index)._Status
            End Get
            Set(ByVal Value As ShowStatus)
                _SubWindow(index)._Status = Value
            End Set
        End Property

    End Class
    ''' <summary>
    ''' Because of the default property, mini_win_ON(13) reads or sets the status for the value
    ''' miniWindow.PTN_SIZE.
    ''' </summary>
    Public mini_win_ON As New SubWindow

    Public MiniWinUnLoad As Boolean = False

    ''' <summary>
    ''' wx has 24 elements, 0 to 23, while wy has 25, 0 to 24, so a loop over one array's bounds
    ''' does not fit the other.
    ''' </summary>
    Public wx(23) As Double
    Public wy(24) As Double
    Public THE(2) As Double
    Public WTHE(2) As Double
    ''' <summary>
    ''' Assigning Nothing to a PointF gives its default value with X and Y both 0.
    ''' </summary>
    Public StartPoint As PointF = Nothing
    Public EndPoint As PointF = Nothing
End Module
