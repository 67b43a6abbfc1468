' Builds a 3D view of the active board file on Panel1 and lets the user turn, pan, zoom and filter
' it. Load copies the Tfdt and Bfdt record arrays and works out the layer count and per-layer
' thickness. It fills ColorTbl, then walks layer ranges for outline, holes, parts, wiring, silk
' and height limits, and turns each record into lines, strips and circles through the
' Nscgl_declare calls. Last, Load centres and zooms the camera on the outline layer's extent.
' IsInitialize keeps every event handler idle until that point. BoadFileModule.TFDT, WW1(0), WW(0)
' and WXY00 serve as shared scratch between the drawing helpers.
Imports Common
Imports DataSetLibrary
Imports DataSetLibrary.FilePackage

Public Class frm_3D
    ''' <summary>
    ''' Set to False only at the very end of frm_3D_Load. Until then, OptionReload, paint, wheel,
    ''' resize and the highlight-panel toggle all return at once. Nothing sets it back to True.
    ''' </summary>
    Private IsInitialize As Boolean = True
    ''' <summary>
    ''' Set right after SetHDC. GLPanel_Disposed uses it to skip ReleaseHDC when the panel is
    ''' disposed during loading before a device context was bound.
    ''' </summary>
    Private IsHDCSet As Boolean = False

    ''' <summary>
    ''' Snapshot of the board's Tfdt records, read by index through the SP/EP ranges of
    ''' BoadFileModule.TF_IX. _bfdt below is the matching snapshot read through BF_IX ranges in
    ''' BUHIN_SET.
    ''' </summary>
    Private _tfdt As TFDATA_MODULE.TFDATA()
    Private _bfdt As TFDATA_MODULE.TFDATA()
    ''' <summary>
    ''' The button that started the current drag. MouseDown ignores further presses until MouseUp
    ''' sets it back to None, so one drag is driven by one button only.
    ''' </summary>
    Private DownButton As MouseButtons = MouseButtons.None

    ''' <summary>
    ''' Depths in the scene run from 0 at the bottom face to this value at the top face. Offsets of
    ''' 0.1 put items just inside or just outside those faces.
    ''' </summary>
    Private Thickness As Double = 1.6
    ''' <summary>
    ''' Worked from LayNo in Load. For example, PL_TBL(0).PNo = 6 gives LayNo = 4 and OneThickness =
    ''' 1.6 / 4 = 0.4.
    ''' </summary>
    Private OneThickness As Double = 0 '1層の厚み
    Private LayNo As Integer = 0 '基板層数
    ''' <summary>
    ''' Holds indexes 0 to 64, keyed by layer position number. Set_LandColor fills the land layers.
    ''' Any entry it never sets stays Color.Empty, whose R, G and B are 0, so that layer draws
    ''' black.
    ''' </summary>
    Private ColorTbl(64) As Color

    ''' <summary>
    ''' Extent of the outline layer as returned by CppLayMinMax. Load and the four view buttons
    ''' centre and zoom the camera from it.
    ''' </summary>
    Private SizeXY As Structures_MODULE.PtP_Rect

    Private Degree360 As Double = UnitUtility.ToRadian(360)

    ''' <summary>
    ''' Fills the captions from resource strings. It runs once in Load, before any geometry is
    ''' added.
    ''' </summary>
    Private Sub InitializeString()
        Me.Text = "3D View"
        _lbl_layer.Text = UpgradeUtility.ResourcesGetString(10134)
        _chk_board.Text = UpgradeUtility.ResourcesGetString(4038)
        _chk_parts.Text = UpgradeUtility.ResourcesGetString(6167)
        _chk_silk.Text = UpgradeUtility.ResourcesGetString(8367)
        _chk_ref.Text = UpgradeUtility.ResourcesGetString(3806)
        _chk_depth.Text = UpgradeUtility.ResourcesGetString(10135)
        _chk_wire.Text = UpgradeUtility.ResourcesGetString(9130)
        _chk_hole.Text = UpgradeUtility.ResourcesGetString(10136)
        _chk_origin.Text = UpgradeUtility.ResourcesGetString(10137)
        _chk_frame.Text = UpgradeUtility.ResourcesGetString(10138)
        _lbl_location.Text = UpgradeUtility.ResourcesGetString(10139)
        _btn_front.Text = UpgradeUtility.ResourcesGetString(9858)
        _btn_back.Text = UpgradeUtility.ResourcesGetString(9859)
        _btn_side.Text = UpgradeUtility.ResourcesGetString(9595)
        _btn_diagonal.Text = UpgradeUtility.ResourcesGetString(10140)
        _btn_idf.Text = UpgradeUtility.ResourcesGetString(9467)
        _btn_part.Text = "部品の強調表示"
    End Sub

    ''' <summary>
    ''' Wired to every checkbox in Panel2. On each change it pushes the whole option state again:
    ''' the frame checkbox to ModeWire, then each other checkbox to its ModeSet slot, then redraws.
    ''' </summary>
    Private Sub OptionReload()
        If Me.DesignMode Or IsInitialize Then
            Exit Sub
        End If
        Call ModeWire(_chk_frame.Checked)
        Call ModeSet(0, _chk_board.Checked)
        Call ModeSet(2, _chk_parts.Checked)
        Call ModeSet(1, _chk_hole.Checked)

        Call ModeSet(3, _chk_wire.Checked)

        Call ModeSet(4, _chk_origin.Checked)
        Call ModeSet(5, _chk_silk.Checked)
        Call ModeSet(6, _chk_ref.Checked)
        Call ModeSet(7, _chk_depth.Checked)
        Call Nscgl_declare.Display()
    End Sub

    ''' <summary>
    ''' Walks Pcnv rows 1 to Pcnv(0).PNo. Only rows whose L_ZOK is 2, 12 or between 31 and 120 are
    ''' kept. For each kept row, the OLE colour of layer TF_IX(LNO) is stored in ColorTbl at that
    ''' row's PNo. This must run before AddHoles, AddParts and AddWire, because AddStack and
    ''' BUHIN_SET read ColorTbl.
    ''' </summary>
    Private Sub Set_LandColor()
        Dim p As Integer
        Dim col As Color
        For p = 1 To Pcnv(0).PNo
            Select Case Pcnv(p).L_ZOK
                Case 2, 12
                    'ok
                Case Else
                    If Pcnv(p).L_ZOK >= 31 AndAlso Pcnv(p).L_ZOK <= 120 Then
                        'ok
                    Else
                        Continue For
                    End If
            End Select
            ' ColorTranslator.FromOle turns the stored OLE colour value into a Color, so its R, G
            ' and B can be scaled to the 0 to 1 range later.
            col = ColorTranslator.FromOle(TF_IX(Pcnv(p).LNO).L_COL)
            ColorTbl(Pcnv(p).PNo) = col
        Next
    End Sub

    Private Sub frm_3D_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' Marks slot 42 of mini_win_ON hidden. This mirrors Load, which marks it Show.
        mini_win_ON(42) = ShowStatus.Hide
    End Sub

    Private Sub frm_3D_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If Me.DesignMode Then Exit Sub

        ' Places the form at the screen position of the pWk_dw area of MIRACLE_1.
        Me.Location = MIRACLE_1.PointToScreen(MIRACLE_1.pWk_dw.Location)

        Me.Panel3.Visible = False
        Call InitializeString()

        mini_win_ON(42) = ShowStatus.Show

        Dim c As CheckBox
        ' The handlers are attached while IsInitialize is still True. The geometry calls below
        ' therefore never trigger OptionReload before the scene exists.
        For Each c In Me.Panel2.Controls.OfType(Of CheckBox)
            AddHandler c.CheckedChanged, AddressOf OptionReload
        Next

        ' ColorTbl must be filled before the Add calls that colour pads and lands by layer.
        Call Set_LandColor()

        ' Binds the drawing context to Panel1's handle. Every Add call and Display after this
        ' draws into that panel.
        Call SetHDC(Me.Panel1.Handle)
        IsHDCSet = True

        ' ToArray takes the record arrays once. All the Add walks below index these copies rather
        ' than the live lists.
        _tfdt = DataSet.ActiveBoardFile.Tfdt.ToArray
        _bfdt = DataSet.ActiveBoardFile.Bfdt.ToArray

        ' Two table entries are excluded from the layer count. With PL_TBL(0).PNo = 4, LayNo = 2
        ' and OneThickness = 0.8.
        LayNo = BoadFileModule.PL_TBL(0).PNo - 2
        OneThickness = Thickness / LayNo

        ' AddParts must run before the list is sorted, because it fills CheckedListBox1 with part
        ' reference names.
        AddOutline()
        AddHoles()
        AddParts()
        ' Setting Sorted to True also sorts the items AddParts has already added.
        CheckedListBox1.Sorted = True
        AddWire()
        AddSilk()
        AddHeightRestrict()

        Call ViewReset()

        ' Takes the extent of the layer that AddOutline draws. If CppLayMinMax returns 0, Load
        ' stops here and IsInitialize stays True, so the scene is never redrawn by paint, option
        ' or wheel events.
        Dim layer_no As Integer = GLOBAL_Renamed.GetLayerNoFromZNoB(23)
        If DataSet.Instance.CppFacade.CppLayMinMax(layer_no, SizeXY.x1, SizeXY.y1, SizeXY.x2, SizeXY.y2, 1) = 0 Then
            Exit Sub
        End If

        Call SetBG(0.16, 0.16, 0.16)
        ' Moves the centre of the extent to the origin. For a box from (0, 0) to (100, 60), the
        ' view moves by (-50, -30).
        Call ViewMove(-(SizeXY.x1 + (SizeXY.x2 - SizeXY.x1) / 2), -(SizeXY.y1 + (SizeXY.y2 - SizeXY.y1) / 2))
        Call ViewRotate(-45, 0)
        ' Zoom is one tenth of the larger side. A 100 by 60 box gives SetZoom(10).
        Call SetZoom(Math.Max(SizeXY.x2 - SizeXY.x1, SizeXY.y2 - SizeXY.y1) / 10)
        Call Nscgl_declare.Display()

        IsInitialize = False
    End Sub
    ''' <summary>
    ''' Draws the two silk layers as white strips. The layer from ZNoB(3) sits 0.1 above the top
    ''' face and the one from ZNoB(13) sits 0.1 below the bottom face.
    ''' </summary>
    Private Sub AddSilk()
        Dim LID As New List(Of Integer)
        LID.Add(GLOBAL_Renamed.GetLayerNoFromZNoB(3))
        LID.Add(GLOBAL_Renamed.GetLayerNoFromZNoB(13))

        For Each L_ID As Integer In LID
            Dim ix As TFIndex = BoadFileModule.TF_IX(L_ID)
            Dim cr, cg, cb As Double
            Dim z As Double
            Dim ole As Integer

            cr = 1
            cg = 1
            cb = 1
            ole = ColorTranslator.ToOle(Color.White)
            If L_ID = LID.First Then
                z = Thickness + 0.1 '(あと少しちがう)
            Else
                z = -0.1
            End If

            Dim list_vect As New List(Of TFDATA_MODULE.TFDATA) 'ベクタ線のリスト

            Dim si As Single = ix.SP
            ' Walks records SP up to EP. A record with IID 9 makes the walk jump to the index
            ' stored in its R(0) instead of moving to the next record. Records with flg 0 are
            ' skipped.
            Do While si < ix.EP
                Dim dt As TFDATA_MODULE.TFDATA = Me._tfdt(CInt(si))
                If dt.IID = 9 Then
                    si = CSng(dt.R(0))
                    Continue Do
                End If
                If dt.flg <> 0 Then
                    Select Case dt.typ
                        ' RID 1 or 2 starts a new vector chain and RID 1 or 4 ends it, so a record
                        ' with RID 1 forms a one-record chain. Each chain is drawn as soon as it
                        ' ends.
                        Case 1 ' Vect
                            If dt.RID = 1 Or dt.RID = 2 Then
                                list_vect.Clear()
                            End If
                            list_vect.Add(dt)
                            If dt.RID = 1 Or dt.RID = 4 Then
                                ' DisassemblyVect runs here with zero depths. The height comes
                                ' from z, passed to AddOutline, which turns each line into a strip
                                ' of the aperture's width.
                                Dim lines As List(Of line) = DisassemblyVect(list_vect)
                                Dim c_attr As DCAPT_MODULE.DCAPT
                                DataSet.ActiveBoardFile.Apt.TryGetValue(dt.DCD, c_attr)
                                Dim dc As DCAPT_MODULE.DCAPT = c_attr
                                For Each ln As Nscgl_declare.line In lines
                                    AddOutline(ln.StartX, ln.StartY, ln.EndX, ln.EndY, dc, z, ole, 5)
                                Next
                            End If
                        Case 4 'ark
                            Dim dcapt As DCAPT_MODULE.DCAPT
                            DataSet.ActiveBoardFile.Apt.TryGetValue(dt.DCD, dcapt)
                            Dim cx As Double = dt.R0
                            Dim cy As Double = dt.R1
                            Dim sa As Double = dt.R2
                            Dim ea As Double = dt.R3
                            Dim rr As Double = dt.R4
                            ' The arc is broken into straight pieces at 15 pieces per full turn
                            ' and each piece is drawn as a strip.
                            Dim lines As List(Of line) = DisassemblyArk(cx, cy, sa, ea, rr, 15)
                            For Each ln As Nscgl_declare.line In lines
                                AddOutline(ln.StartX, ln.StartY, ln.EndX, ln.EndY, dcapt, z, ole, 5)
                            Next
                        Case 6 'string
                            Dim dcapt As DCAPT_MODULE.DCAPT
                            DataSet.ActiveBoardFile.Apt.TryGetValue(dt.DCD, dcapt)
                            ' BP is False, so AddString first builds the character strokes for
                            ' record index si before drawing them.
                            AddString(False, si, dcapt, z, ole, 5)
                        Case Else
                    End Select
                End If
                si += 1
            Loop

        Next
    End Sub
    ''' <summary>
    ''' Draws the outline layer ZNoB(23) as walls. Each chain's lines get depths 0 to Thickness, so
    ''' every segment spans the whole board height.
    ''' </summary>
    Private Sub AddOutline()
        Dim ix As TFIndex = BoadFileModule.TF_IX(GLOBAL_Renamed.GetLayerNoFromZNoB(23))
        Dim list_vect As New List(Of TFDATA_MODULE.TFDATA) 'ベクタ線のリスト

        Dim s As Single = ix.SP
        Do While s < ix.EP
            Dim dt As TFDATA_MODULE.TFDATA = Me._tfdt(CInt(s))
            If dt.IID = 9 Then
                s = CSng(dt.R(0))
                Continue Do
            End If
            If dt.flg <> 0 Then
                If dt.RID = 1 Or dt.RID = 2 Then
                    list_vect.Clear()
                End If
                list_vect.Add(dt)
                If dt.RID = 1 Or dt.RID = 4 Then
                    Dim lines As List(Of line) = DisassemblyVect(list_vect, 0, Thickness)
                    ' Opaque dark green, alpha 1 with RGB (0, 0.45, 0.27), in draw mode 0.
                    Call AddLines(lines.ToArray, "", lines.Count, 1, 0, 0.45, 0.27, 0)
                End If
            End If
            s += 1
        Loop
    End Sub
    ''' <summary>
    ''' Draws a padstack for record dt at dt.R0, dt.R1, using every ST_TABL row 1 to ST_TABL(0).SCD
    ''' whose SCD matches dt.DCD. Each matching row draws a pad on every layer it spans, plus a grey
    ''' drill cylinder. The angle parameter rotates non-round pads.
    ''' </summary>
    Private Sub AddStack(ByVal dt As TFDATA_MODULE.TFDATA, ByVal angle As Double)
        Dim c_r As Double = 0
        Dim LNO As Integer
        For i As Integer = 1 To ST_TABL(0).SCD
            If ST_TABL(i).SCD = dt.DCD Then
                ' Fills WW1(0) from the record. Its L(0) and L(1) give the first and last layer
                ' spanned, and L(k + 2) gives the pad kind on layer k.
                GETFIELD_TFDT(dt, WW1(0))
                Dim Z, D As Double
                ' Makes the cylinder stick 0.1 past the spanned layers. With Thickness 1.6,
                ' OneThickness 0.4, L(0) = 1 and L(1) = 4: Z = 1.7 and D = 1.6 - 1.2 - 0.1 = 0.3.
                Z = Thickness - (WW1(0).L(0) - 1) * OneThickness + 0.1
                D = Thickness - (WW1(0).L(1) - 1) * OneThickness - 0.1
                For k As Integer = WW1(0).L(0) - 1 To WW1(0).L(1) - 1
                    c_r = 0
                    ' Layer k sits at Thickness - k * OneThickness. In the example above, k runs
                    ' from 0 to 3, giving 1.6, 1.2, 0.8 and 0.4 before the clamps.
                    Dim t As Double = Thickness - OneThickness * k
                    ' A pad exactly on a face would share its plane, so it is pulled 0.1 inside:
                    ' depth 0 becomes 0.1, and Thickness becomes Thickness - 0.1.
                    If t = 0 Then
                        t = 0.1
                    End If
                    If t = Thickness Then
                        t = Thickness - 0.1
                    End If

                    LNO = 0
                    ' Kind 1 takes DC(5) and kind 2 takes DC(6). Kind 3 takes DC(2) on the first
                    ' layer, DC(3) on layer LayNo - 1, and DC(4) between them. Any other kind
                    ' leaves LNO at 0, so no pad is drawn.
                    Select Case WW1(0).L(k + 2)
                        Case 1 'Signal
                            LNO = ST_TABL(i).DC(5)
                        Case 2 'plain
                            LNO = ST_TABL(i).DC(6)
                        Case 3 'land
                            If k = 0 Then
                                LNO = ST_TABL(i).DC(2)
                            ElseIf k = LayNo - 1 Then
                                LNO = ST_TABL(i).DC(3)
                            Else
                                LNO = ST_TABL(i).DC(4)
                            End If
                    End Select

                    ' Only codes above 10 are drawn as pads. The colour comes from ColorTbl at
                    ' layer position k + 1.
                    If LNO > 10 Then
                        AddDC(LNO, dt.R0, dt.R1, angle, 1, ColorTbl(k + 1).R / 255, ColorTbl(k + 1).G / 255, ColorTbl(k + 1).B / 255, t, t, 3)
                    End If
                Next

                ' The drill radius is half the land size of aperture DC(7).
                c_r = DataSet.ActiveBoardFile.Apt.GetLandSize(ST_TABL(i).DC(7)) / 2

                Dim e1 As circle
                e1 = New circle(dt.R0, dt.R1, c_r, Z, D)
                Call AddCircle(e1, "", 1, 0.5, 0.5, 0.5, 1)

            End If
        Next
    End Sub
    ''' <summary>
    ''' Walks layer index 272. Only records of typ 13 are drawn, each as an unrotated padstack
    ''' through AddStack.
    ''' </summary>
    Private Sub AddHoles()
        Dim ix As TFIndex = BoadFileModule.TF_IX(272)
        Dim si As Single = ix.SP
        Do While si < ix.EP
            Dim dt As TFDATA_MODULE.TFDATA = Me._tfdt(CInt(si))
            If dt.IID = 9 Then
                si = CSng(dt.R(0))
                Continue Do
            End If
            If dt.flg <> 0 Then
                Select Case dt.typ
                    Case 13 'Standerd
                        AddStack(dt, 0)
                End Select
            End If
            si += 1
        Loop

    End Sub
    ''' <summary>
    ''' Walks layer indexes 270 and 271 for typ 17 part records. For each part it lists the
    ''' reference name, draws the part's geometry through BUHIN_SET, and adds a label carrying the
    ''' part's height.
    ''' </summary>
    Private Sub AddParts()
        For L As Integer = 270 To 271
            Dim ix As TFIndex = BoadFileModule.TF_IX(L)
            Dim si As Single = ix.SP
            Do While si < ix.EP
                Dim dt As TFDATA_MODULE.TFDATA = Me._tfdt(CInt(si))
                If dt.IID = 9 Then
                    si = CSng(dt.R(0))
                    Continue Do
                End If
                If dt.flg <> 0 Then
                    Select Case dt.typ
                        Case 17 '部品
                            '構造 
                            Dim PX As Double = dt.R(0)
                            Dim PY As Double = dt.R(1)
                            Dim PT As Double = dt.R(2)
                            Dim PL As Double = dt.R(7)
                            ' 0 for index 270 and 1 for index 271. This selects which of the
                            ' part's two SP/EP ranges BUHIN_SET walks.
                            Dim OU As Short = CShort(L - 270)
                            GETFIELD_TFDT(dt, WW1(0))
                            Dim BUHIN_N As String = WW1(0).c_String
                            ' The bare reference name goes into the list before the height suffix
                            ' is added. CheckedListBox1 later hands these names to NamesAdd.
                            CheckedListBox1.Items.Add(BUHIN_N)
                            ' Returns, as a string, the highest or lowest body height found,
                            ' starting from "0".
                            Dim Z As String = BUHIN_SET(PL, PX, PY, PT, OU, BUHIN_N)
                            '部品実装面
                            If BoadFileModule.BF_IX(CInt(PL)).SP(dt.L - 270) = BoadFileModule.BF_IX(CInt(PL)).EP(dt.L - 270) Then
                                Exit Select
                            End If
                            ' Names starting with "#" are listed but get no label.
                            If BUHIN_N.First = "#" Then
                                Exit Select
                            End If
                            If dt.L = 270 Then
                                ' The label shows the height above the top face. For example, Z =
                                ' "3.2" with Thickness 1.6 gives "(1.6)".
                                BUHIN_N &= "(" & Math.Abs(CDbl(Z) - Thickness).ToString("0.##") & ")"
                                ' Rotates the part box corners X1/Y1 and X2/Y2 by PT about the
                                ' origin: x' = x cos PT - y sin PT and y' = x sin PT + y cos PT.
                                ' Their midpoint plus the placement is where the label sits.
                                Dim x1 As Double = (BoadFileModule.BF_IX(CInt(PL)).X1(0)) * Math.Cos(PT) - (BoadFileModule.BF_IX(CInt(PL)).Y1(0)) * Math.Sin(PT)
                                Dim y1 As Double = (BoadFileModule.BF_IX(CInt(PL)).X1(0)) * Math.Sin(PT) + (BoadFileModule.BF_IX(CInt(PL)).Y1(0)) * Math.Cos(PT)
                                Dim x2 As Double = (BoadFileModule.BF_IX(CInt(PL)).X2(0)) * Math.Cos(PT) - (BoadFileModule.BF_IX(CInt(PL)).Y2(0)) * Math.Sin(PT)
                                Dim y2 As Double = (BoadFileModule.BF_IX(CInt(PL)).X2(0)) * Math.Sin(PT) + (BoadFileModule.BF_IX(CInt(PL)).Y2(0)) * Math.Cos(PT)
                                Dim Px3 As Double = (x2 + x1) / 2 + PX
                                Dim Py3 As Double = (y2 + y1) / 2 + PY
                                ' The label floats 2 units above the body top. The bottom-side
                                ' label below is placed 2 units under the body's lowest point.
                                Call AddStringW(BUHIN_N, Px3, Py3, CDbl(Z) + 2, 6)
                            Else
                                BUHIN_N &= "(" & Math.Abs(CDbl(Z)).ToString("0.##") & ")"
                                Dim x1 As Double = (BoadFileModule.BF_IX(CInt(PL)).X1(1)) * Math.Cos(PT) - (BoadFileModule.BF_IX(CInt(PL)).Y1(1)) * Math.Sin(PT)
                                Dim y1 As Double = (BoadFileModule.BF_IX(CInt(PL)).X1(1)) * Math.Sin(PT) + (BoadFileModule.BF_IX(CInt(PL)).Y1(1)) * Math.Cos(PT)
                                Dim x2 As Double = (BoadFileModule.BF_IX(CInt(PL)).X2(1)) * Math.Cos(PT) - (BoadFileModule.BF_IX(CInt(PL)).Y2(1)) * Math.Sin(PT)
                                Dim y2 As Double = (BoadFileModule.BF_IX(CInt(PL)).X2(1)) * Math.Sin(PT) + (BoadFileModule.BF_IX(CInt(PL)).Y2(1)) * Math.Cos(PT)
                                Dim Px3 As Double = (x2 + x1) / 2 + PX
                                Dim Py3 As Double = (y2 + y1) / 2 + PY
                                Call AddStringW(BUHIN_N, Px3, Py3, CDbl(Z) - 2, 6)
                            End If

                    End Select
                End If
                si += 1
            Loop
        Next

    End Sub

    ''' <summary>
    ''' Draws one part's records from _bfdt range BF_IX(BP).SP(OU) to EP(OU). Each record is rotated
    ''' by BPT and moved by (BPX, BPY) first. Flat layers are drawn as white strips or coloured
    ''' outlines. Body layers are extruded between XX and YY. The return value tracks the body
    ''' height.
    ''' </summary>
    Private Function BUHIN_SET(ByRef BP As Single, ByRef BPX As Double, ByRef BPY As Double, _
                               ByRef BPT As Single, ByRef OU As Short, ByVal Ref As String) As String

        Dim X1 As Double, Y1 As Double, XX As Double, YY As Double
        Dim S_LNO1, E_LNO1 As Double
        Dim LNO1, LNO2, E_Land, S_Silk, E_Hole, S_Wire As Integer
        Dim Width As DCAPT_MODULE.DCAPT

        ' Assigning 0 to the String result makes it "0". Heights are compared numerically through
        ' CDbl.
        BUHIN_SET = 0
        Dim ary As New List(Of TFDATA_MODULE.TFDATA)
        Dim paa As New List(Of line)


        LNO1 = GLOBAL_Renamed.GetLayerNoFromZNoB(2)
        LNO2 = GLOBAL_Renamed.GetLayerNoFromZNoB(12)
        S_Wire = GLOBAL_Renamed.GetLayerNoFromZNoB(3)
        E_Land = GLOBAL_Renamed.GetLayerNoFromZNoB(13)
        S_Silk = GLOBAL_Renamed.GetLayerNoFromZNoB(9)
        E_Hole = GLOBAL_Renamed.GetLayerNoFromZNoB(19)

        S_LNO1 = BoadFileModule.BF_IX(CInt(BP)).SP(OU)
        E_LNO1 = BoadFileModule.BF_IX(CInt(BP)).EP(OU)

        Dim w As Single = CSng(S_LNO1)
        Do While w < E_LNO1
            ' Each record is copied into the shared BoadFileModule.TFDT before use. AddStack
            ' receives it from there.
            BoadFileModule.TFDT = _bfdt(CInt(w))
            ' Only records with flg exactly 1 are read, and the IID 9 jump is honoured only inside
            ' this check.
            If BoadFileModule.TFDT.flg = 1 Then

                Dim c_Width As Integer = 2
                Dim color_R As Double = 0.3
                Dim color_G As Double = 0.3
                Dim color_B As Double = 0.3

                If BoadFileModule.TFDT.IID = 9 Then
                    w = CSng(BoadFileModule.TFDT.R(0))
                    Continue Do
                End If

                Dim IsTarget As Boolean = True
                ' Each layer gets a depth pair: XX is the start and YY the end. Equal values mean
                ' a flat item drawn at that depth. Different values mean an extruded body between
                ' them. Records on layers not listed here are skipped.
                Select Case BoadFileModule.TFDT.L '対象レイヤの設定
                    ' Land on ZNoB(2) sits 0.1 inside the top face and takes the first layer's
                    ' colour. ZNoB(12) sits 0.1 above the bottom face and takes the colour at
                    ' LayNo + 1.
                    Case LNO1
                        c_Width = 3
                        XX = Thickness - 0.1
                        YY = Thickness - 0.1
                        color_R = ColorTbl(1).R / 255
                        color_G = ColorTbl(1).G / 255
                        color_B = ColorTbl(1).B / 255
                    Case LNO2
                        c_Width = 3
                        XX = 0.1
                        YY = 0.1
                        color_R = ColorTbl(LayNo + 1).R / 255
                        color_G = ColorTbl(LayNo + 1).G / 255
                        color_B = ColorTbl(LayNo + 1).B / 255
                    ' ZNoB(3) and ZNoB(13) are drawn white at 0.1 outside the top and bottom faces
                    ' respectively.
                    Case S_Wire
                        c_Width = 5
                        XX = Thickness + 0.1
                        YY = Thickness + 0.1
                        color_R = 1
                        color_G = 1
                        color_B = 1
                    Case E_Land
                        c_Width = 5
                        XX = -0.1
                        YY = -0.1
                        color_R = 1
                        color_G = 1
                        color_B = 1
                    ' Body from the top face up to Thickness + R7, drawn only for OU = 0. The
                    ' return keeps the largest YY: bodies with R7 of 2 and 3.5 on a 1.6 board
                    ' return "5.1".
                    Case S_Silk
                        c_Width = 2
                        XX = Thickness
                        YY = Thickness + BoadFileModule.TFDT.R7
                        If CDbl(BUHIN_SET) < YY Then BUHIN_SET = YY
                        If OU <> 0 Then IsTarget = False
                    ' Body from the bottom face down to -R7, drawn only when OU is not 0. The
                    ' return keeps the smallest YY.
                    Case E_Hole
                        c_Width = 2
                        XX = 0
                        YY = -BoadFileModule.TFDT.R7
                        If CDbl(BUHIN_SET) > YY Then BUHIN_SET = YY
                        If OU = 0 Then IsTarget = False
                    ' Index 272 is drawn with whatever XX, YY and colours are still set, because
                    ' XX and YY carry over from earlier records.
                    Case 272
                    Case Else
                        IsTarget = False
                End Select

                If IsTarget Then
                    ' R(0) and R(1) are overwritten with board coordinates. Every later step reads
                    ' the record as already placed.
                    X1 = BoadFileModule.TFDT.R(0) * Math.Cos(BPT) - BoadFileModule.TFDT.R(1) * Math.Sin(BPT) + BPX
                    Y1 = BoadFileModule.TFDT.R(0) * Math.Sin(BPT) + BoadFileModule.TFDT.R(1) * Math.Cos(BPT) + BPY

                    BoadFileModule.TFDT.R(0) = X1
                    BoadFileModule.TFDT.R(1) = Y1

                    Select Case BoadFileModule.TFDT.typ
                        Case 1 'Vect
                            X1 = BoadFileModule.TFDT.R(2) * Math.Cos(BPT) - BoadFileModule.TFDT.R(3) * Math.Sin(BPT) + BPX
                            Y1 = BoadFileModule.TFDT.R(2) * Math.Sin(BPT) + BoadFileModule.TFDT.R(3) * Math.Cos(BPT) + BPY
                            BoadFileModule.TFDT.R(2) = X1
                            BoadFileModule.TFDT.R(3) = Y1
                            If BoadFileModule.TFDT.RID = 1 Or BoadFileModule.TFDT.RID = 2 Then
                                ary.Clear()
                            End If
                            ary.Add(BoadFileModule.TFDT)
                            If BoadFileModule.TFDT.RID = 1 Or BoadFileModule.TFDT.RID = 4 Then
                                paa = DisassemblyVect(ary, XX, YY)

                                ' With a flat pair, each line becomes a white strip through
                                ' AddOutline. Otherwise the lines go to AddLines with depths XX to
                                ' YY, which draws them as walls.
                                If XX = YY Then
                                    Dim c_attr As DCAPT_MODULE.DCAPT
                                    DataSet.ActiveBoardFile.Apt.TryGetValue(BoadFileModule.TFDT.DCD, c_attr)
                                    Dim dc As DCAPT_MODULE.DCAPT = c_attr
                                    For Each ln As Nscgl_declare.line In paa
                                        AddOutline(ln.StartX, ln.StartY, ln.EndX, ln.EndY, dc, XX, Color.White.ToArgb(), c_Width)
                                    Next
                                Else
                                    ' A body with zero height is not drawn.
                                    If BoadFileModule.TFDT.R7 <> 0 Then
                                        Call AddLines(paa.ToArray, Ref, paa.Count, 1, color_R, color_G, color_B, c_Width)
                                    End If

                                End If
                            End If

                        Case 2 ' Dc
                            Call DataSet.ActiveBoardFile.Apt.TryGetValue(BoadFileModule.TFDT.DCD, Width)
                            ' A round aperture becomes a circle of radius R0 / 2. A rectangle
                            ' becomes R0 by R1, turned by the record's R2 plus the part rotation.
                            ' Other aperture types draw nothing here.
                            Select Case Width.typ Mod 16
                                Case 0 'Round
                                    Dim e1 As circle
                                    e1 = New circle(BoadFileModule.TFDT.R0, BoadFileModule.TFDT.R1, Width.R0 / 2, XX, YY)
                                    Call AddCircle(e1, Ref, 1, color_R, color_G, color_B, c_Width)
                                    Exit Select
                                Case 1 'Rect
                                    Dim e2 As List(Of line)
                                    e2 = DisassemblyRect(BoadFileModule.TFDT.R0, BoadFileModule.TFDT.R1, Width.R0, Width.R1, BoadFileModule.TFDT.R2 + BPT, XX, YY)
                                    Call AddLines(e2.ToArray, Ref, e2.Count, 1, color_R, color_G, color_B, c_Width)
                            End Select
                        Case 3 'Circle
                            If XX = YY Then
                                ' A flat circle is drawn as a 15-piece ring of strips, and an
                                ' extruded one as a cylinder of radius R2.
                                paa = DisassemblyArk(BoadFileModule.TFDT.R0, BoadFileModule.TFDT.R1, BoadFileModule.TFDT.R2, 0, 6.28318530717958, 15)
                                Dim c_attr As DCAPT_MODULE.DCAPT
                                DataSet.ActiveBoardFile.Apt.TryGetValue(BoadFileModule.TFDT.DCD, c_attr)
                                For Each ln As Nscgl_declare.line In paa
                                    AddOutline(ln.StartX, ln.StartY, ln.EndX, ln.EndY, c_attr, XX, Color.White.ToArgb(), c_Width)
                                Next
                            Else
                                Dim e4 As circle
                                e4 = New circle(BoadFileModule.TFDT.R0, BoadFileModule.TFDT.R1, BoadFileModule.TFDT.R2, XX, YY)
                                Call AddCircle(e4, Ref, 1, color_R, color_G, color_B, c_Width)
                            End If
                        Case 4 'Ark
                            If XX = YY Then
                                Dim dc As DCAPT_MODULE.DCAPT
                                DataSet.ActiveBoardFile.Apt.TryGetValue(BoadFileModule.TFDT.DCD, dc)
                                Dim x As Double = BoadFileModule.TFDT.R0
                                Dim y As Double = BoadFileModule.TFDT.R1
                                ' Angles are shifted by the part rotation and brought back to at
                                ' most 2π. For example, R3 = 5.5 with BPT = 1.57 gives 7.07, which
                                ' wraps to about 0.79.
                                Dim s_ang As Double = BoadFileModule.TFDT.R3 + BPT
                                Dim e_ang As Double = BoadFileModule.TFDT.R4 + BPT
                                Do Until s_ang <= Math.PI * 2
                                    s_ang -= Math.PI * 2
                                Loop
                                Do Until e_ang <= Math.PI * 2
                                    e_ang -= Math.PI * 2
                                Loop

                                Dim e3 As List(Of line)
                                e3 = DisassemblyArk(x, y, BoadFileModule.TFDT.R2, s_ang, e_ang, 15)
                                For Each ln As Nscgl_declare.line In e3
                                    AddOutline(ln.StartX, ln.StartY, ln.EndX, ln.EndY, dc, XX, Color.White.ToArgb(), c_Width)
                                Next
                            End If
                        Case 5 '楕円弧

                        Case 9 'リピートn座標
                            ' The second point is rotated in place and nothing is drawn for this
                            ' record.
                            X1 = BoadFileModule.TFDT.R(2) * Math.Cos(BPT) - BoadFileModule.TFDT.R(3) * Math.Sin(BPT) + BPX
                            Y1 = BoadFileModule.TFDT.R(2) * Math.Sin(BPT) + BoadFileModule.TFDT.R(3) * Math.Cos(BPT) + BPY

                            BoadFileModule.TFDT.R(2) = X1
                            BoadFileModule.TFDT.R(3) = Y1

                            Exit Select

                        Case 13 'Internal
                            ' Padstacks inside a part are drawn at the already placed R0, R1, with
                            ' their pads turned by the part rotation.
                            AddStack(BoadFileModule.TFDT, BPT)
                        Case 18 'string

                    End Select
                End If
            End If
            w += 1
        Loop
    End Function

    ''' <summary>
    ''' Walks layer index 273 for wiring. Vector chains become strips in their layer's colour and
    ''' depth, and typ 13 records become padstacks.
    ''' </summary>
    Private Sub AddWire()
        Dim list_vect As New List(Of TFDATA_MODULE.TFDATA) 'ベクタ線のリスト

        Dim ix As TFIndex = BoadFileModule.TF_IX(273)
        Dim si As Single = ix.SP
        Do While si < ix.EP
            Dim dt As TFDATA_MODULE.TFDATA = Me._tfdt(CInt(si))
            If dt.IID = 9 Then
                si = CSng(dt.R(0))
                Continue Do
            End If
            If dt.flg <> 0 Then

                Dim L_NO As Integer = 0
                Dim t As Double = 0
                Dim ole As Integer = 0
                ' Looks up the Pcnv row whose LNO equals the record's layer, which gives its
                ' position number and OLE colour. If no row matches, the position and colour stay
                ' 0.
                For k As Integer = 1 To Pcnv(0).PNo
                    If Pcnv(k).LNO = dt.L Then
                        L_NO = Pcnv(k).PNo
                        ole = Pcnv(k).L_COL
                        Exit For
                    End If
                Next

                ' Position 1 sits at the top face. With LayNo 4 and OneThickness 0.4, position 3
                ' gives 0.8. Position 0 gives Thickness + OneThickness.
                t = Thickness - OneThickness * (L_NO - 1) '(あとすこしちがう)
                If t = 0 Then
                    t = 0.1
                End If
                If t = Thickness Then
                    t = Thickness - 0.1
                End If
                Select Case dt.typ
                    Case 1 ' Vect
                        If dt.RID = 1 Or dt.RID = 2 Then
                            list_vect.Clear()
                        End If
                        list_vect.Add(dt)
                        If dt.RID = 1 Or dt.RID = 4 Then
                            Dim lines As List(Of line) = DisassemblyVect(list_vect)
                            Dim c_attr As DCAPT_MODULE.DCAPT
                            DataSet.ActiveBoardFile.Apt.TryGetValue(dt.DCD, c_attr)
                            Dim dc As DCAPT_MODULE.DCAPT = c_attr
                            For Each ln As Nscgl_declare.line In lines
                                AddOutline(ln.StartX, ln.StartY, ln.EndX, ln.EndY, dc, t, ole, 3)
                            Next
                        End If
                    Case 13 'Standerd
                        AddStack(dt, 0)
                End Select
            End If
            si += 1
        Loop
    End Sub

    ''' <summary>
    ''' Draws aperture dcd centred at CX, CY. Type 0 is a circle of radius R0 / 2. Types 1 and 3 are
    ''' an R0 by R1 rectangle turned by Angle. Every other type falls back to the circle, running
    ''' from SDepth to EDepth.
    ''' </summary>
    Private Sub AddDC(ByVal dcd As Integer, ByVal CX As Double, ByVal CY As Double, ByVal Angle As Double, _
                      ByVal ColorA As Double, ByVal ColorR As Double, ByVal ColorG As Double, ByVal ColorB As Double, ByVal SDepth As Double, ByVal EDepth As Double, ByVal _MTYPE As Integer)
        Dim dc As DCAPT_MODULE.DCAPT
        DataSet.ActiveBoardFile.Apt.TryGetValue(dcd, dc)

        Select Case dc.typ Mod 16
            Case 0 'Round
                Dim e4 As circle
                e4 = New circle(CX, CY, dc.R0 / 2, SDepth, EDepth)
                Call AddCircle(e4, "", ColorA, ColorR, ColorG, ColorB, _MTYPE)
            Case 1, 3 'Rect
                Dim e5 As List(Of line)
                e5 = DisassemblyRect(CX, CY, dc.R0, dc.R1, Angle, SDepth, EDepth)
                Call AddLines(e5.ToArray, "", e5.Count, ColorA, ColorR, ColorG, ColorB, _MTYPE)
            Case Else
                Dim e4 As circle
                e4 = New circle(CX, CY, dc.R0 / 2, SDepth, EDepth)
                Call AddCircle(e4, "", ColorA, ColorR, ColorG, ColorB, _MTYPE)
        End Select
    End Sub
    ''' <summary>
    ''' Splits an arc of radius cr from sa to ea (radians) into lines with depth 0. Side sets how
    ''' many pieces a full turn would use.
    ''' </summary>
    Private Function DisassemblyArk(ByVal cx As Double, ByVal cy As Double, ByVal cr As Double, ByVal sa As Double, ByVal ea As Double, _
                                     Optional ByVal Side As Integer = 15) As List(Of line)
        Dim lst As New List(Of line)
        Dim Degree22_5 As Double = 6.28318530717958 / Side
        ' An end angle below the start is read as passing through 0, so 2π is added to it.
        If sa > ea Then
            ea = 6.28318530717958 + ea
        End If
        ' Rounds the span to a whole number of pieces. For sa = 0, ea = π/2 and Side 15: 1.571 /
        ' 0.419 = 3.75, which rounds to 4 pieces of 0.393 each.
        Dim ang As Double = (ea - sa) / CInt((ea - sa) / Degree22_5)
        For i As Double = sa To ea Step ang
            If i = ea Then Exit For
            Dim e As Double = i + ang
            ' Clamping stops the last piece from passing ea when repeated steps overshoot.
            If e > ea Then e = ea
            lst.Add(New line(cx + cr * Math.Cos(i), cy + cr * Math.Sin(i), cx + cr * Math.Cos(e), cy + cr * Math.Sin(e), 0, 0))
        Next
        Return lst
    End Function
    ''' <summary>
    ''' Returns the four edges of a w by h rectangle centred at (x, y), turned by a radians, with
    ''' depths t1 and t2. At a = 0, a 2 by 1 rectangle at the origin has corners (-1, -0.5), (-1,
    ''' 0.5), (1, 0.5) and (1, -0.5).
    ''' </summary>
    Private Function DisassemblyRect(ByVal x As Double, ByVal y As Double, ByVal w As Double, ByVal h As Double, _
                                     ByVal a As Double, Optional ByVal t1 As Double = 0#, Optional ByVal t2 As Double = 0#) As List(Of line)
        Dim lst As New List(Of line)
        Dim sp(0) As PointF
        sp(0) = New PointF(x, y)

        Dim px(3), py(3) As Double
        px(0) = sp(0).X - w / 2
        py(0) = sp(0).Y - h / 2
        px(1) = sp(0).X - w / 2
        py(1) = sp(0).Y + h / 2
        px(2) = sp(0).X + w / 2
        py(2) = sp(0).Y + h / 2
        px(3) = sp(0).X + w / 2
        py(3) = sp(0).Y - h / 2
        Dim lx, ly As Double
        Dim lst1 As New List(Of PointF)
        For i As Integer = 0 To 3
            lx = sp(0).X - px(i)
            ly = sp(0).Y - py(i)
            ' Each corner's offset from the centre is rotated by a, so the rectangle turns about
            ' its own centre.
            lst1.Add(New PointF(sp(0).X - (lx * Math.Cos(a) - ly * Math.Sin(a)), sp(0).Y - (lx * Math.Sin(a) + ly * Math.Cos(a))))
        Next
        ' Repeating the first corner closes the loop, giving four edges from five points.
        lst1.Add(lst1.First)
        For i As Integer = 0 To lst1.Count - 2
            lst.Add(New line(lst1(i).X, lst1(i).Y, lst1(i + 1).X, lst1(i + 1).Y, t1, t2))
        Next
        Return lst
    End Function
    ''' <summary>
    ''' Turns one vector chain into lines and arc pieces through PGetRLine2, carrying depths t1 and
    ''' t2. The arc pieces are reordered so the path runs on from the previous end.
    ''' </summary>
    Private Function DisassemblyVect(ByVal dt As List(Of TFDATA_MODULE.TFDATA), _
                                     Optional ByVal t1 As Double = 0#, Optional ByVal t2 As Double = 0#) As List(Of line)
        Dim retRgn As Integer
        Dim Rgn As Integer = 0

        Dim lst As New List(Of line)

        '直線作成用------------------------------
        Dim OIX(-1) As Integer
        Dim PVct(-1) As Vectbltag
        Call ReDim_UTILITY.DoReDim(True, PVct, dt.Count)
        Array.Resize(OIX, (dt.Count + 1) * 7 + 1)

        Rgn = 0
        For Each Dta As TFDATA_MODULE.TFDATA In dt

            GETFIELD_TFDT(Dta, WW1(0))

            PVct(Rgn).stxy(0) = WW1(0).R(0)
            PVct(Rgn).stxy(1) = WW1(0).R(1)

            PVct(Rgn).endxy(0) = WW1(0).R(2)
            PVct(Rgn).endxy(1) = WW1(0).R(3)

            PVct(Rgn).R = CSng(WW1(0).R(4))
            ' For typ 1 records the radius comes from R(4) when L(0) is 1, and from R(6) when L(1)
            ' is 1. The R(6) check runs last, so it wins when both flags are 1.
            If Dta.typ = 1 Then 'Vectなら
                If WW1(0).L(0) = 1 Then
                    PVct(Rgn).R = CSng(WW1(0).R(4))
                End If
                If WW1(0).L(1) = 1 Then
                    PVct(Rgn).R = CSng(WW1(0).R(6))
                End If
            End If
            If Dta.typ = 9 Then 'リピートn座標なら
                PVct(Rgn).R = CSng(WW1(0).R(4)) 'R4の値
            End If

            Rgn = Rgn + 1
        Next
        ReDim OIX((Rgn * 2 + 1) * 7)
        ' Fills OIX with retRgn rows of 7 integers each and returns the row count.
        retRgn = PGetRLine2(Rgn, PVct, OIX)

        ' Marks the slot after the last row with -1.
        OIX(retRgn * 7 + 0) = -1
        For i As Integer = 0 To retRgn - 1

            ' Column 0 = 0 means a straight line, with coordinates in columns 1 to 4 scaled by
            ' 100000. For example, 150000 becomes 1.5.
            If OIX(i * 7 + 0) = 0 Then
                lst.Add(New line(OIX(i * 7 + 1) / 100000, OIX(i * 7 + 2) / 100000, OIX(i * 7 + 3) / 100000, OIX(i * 7 + 4) / 100000, t1, t2))
                Continue For
            End If
            Dim xp As Double = OIX(i * 7 + 1) / 100000
            Dim yp As Double = OIX(i * 7 + 2) / 100000
            Dim Rp As Double = OIX(i * 7 + 3) / 100000

            ' For arcs, columns 1 to 3 hold the centre and radius scaled by 100000. Columns 5 and
            ' 4 hold the start and end in hundredths of a degree, so 9000 becomes 90 degrees and
            ' then π/2.
            Dim sa As Double = OIX(i * 7 + 5) / 100
            Dim ea As Double = OIX(i * 7 + 4) / 100


            '回転角度の変換
            sa = UnitUtility.ToRadian(sa)
            ea = UnitUtility.ToRadian(ea)

            '拡張の一時対応
            If OIX(i * 7 + 6) = 0 Then
                Dim d As Double = sa
                sa = ea
                ea = d
            End If

            Dim tp As List(Of line) = DisassemblyArk(xp, yp, Rp, sa, ea, 15)
            If tp.Count <> 0 Then
                ' Each piece must continue from where the last one ended. If the arc's first point
                ' is within 0.001 of lst's last end it is appended as is; otherwise its segments
                ' are reversed in order and direction. When lst is still empty the arc is
                ' appended as is.
                If lst.Count = 0 OrElse (Math.Abs(lst.Last.EndX - tp.First.StartX) < 0.001 And Math.Abs(lst.Last.EndY - tp.First.StartY) < 0.001) Then
                    lst.AddRange(tp)
                Else
                    Dim lstRevers As New List(Of line)
                    For Each ln As line In tp
                        lstRevers.Insert(0, New line(ln.EndX, ln.EndY, ln.StartX, ln.StartY, t1, t2))
                    Next
                    lst.AddRange(lstRevers)
                End If
            End If
        Next
        Return lst
    End Function
    ''' <summary>
    ''' Turns one segment into a closed rectangular outline of the aperture's width at depth pthi,
    ''' coloured from the OLE value col.
    ''' </summary>
    Public Sub AddOutline(ByVal SX As Double, ByVal SY As Double, ByVal EX As Double, ByVal EY As Double, ByVal Width As DCAPT_MODULE.DCAPT, ByVal pthi As Double, ByVal col As Integer, ByVal _MTYPE As Integer)
        ' A zero-length segment has no direction to offset along, so it is skipped.
        If SX = EX And SY = EY Then
            Exit Sub
        End If

        Dim line_src(3) As PointF
        line_src(0).X = CSng(SX)
        line_src(0).Y = CSng(SY)
        line_src(1).X = CSng(EX)
        line_src(1).Y = CSng(EY)
        line_src(2).X = CSng(SX)
        line_src(2).Y = CSng(SY)
        line_src(3).X = CSng(EX)
        line_src(3).Y = CSng(EY)
        Dim lw As Double
        ' Round apertures (type 0) use R0. Any other type uses the larger of R0 and R1. For
        ' example, R0 = 0.4 makes a strip 0.4 wide, offset 0.2 to each side.
        Select Case Width.typ Mod 16
            Case 0
                lw = Width.R0
            Case Else
                lw = Math.Max(Width.R0, Width.R1)
        End Select

        ' A zero width would collapse the strip, so nothing is drawn.
        If lw = 0 Then Exit Sub

        ' Two copies of the segment go to PSCmvline with half the width, one with side 1 and one
        ' with side -1. Their results become the strip's long edges.
        Call PSCmvline(line_src(0).X, line_src(0).Y, line_src(1).X, line_src(1).Y, lw / 2, 1)
        Call PSCmvline(line_src(2).X, line_src(2).Y, line_src(3).X, line_src(3).Y, lw / 2, -1)
        Dim s As Single = CSng(PSCangle(SX, SY, line_src(2).X, line_src(2).Y))
        Dim e As Single = CSng(PSCangle(EX, EY, line_src(1).X, line_src(1).Y))
        Dim newColor As Color = ColorTranslator.FromOle(col)
        DD_Data_MODULE.a = 1

        ' The variable names are swapped, but the colour's R, G and B still reach AddLines in red,
        ' green, blue order.
        Dim cB As Double = newColor.R / 255
        Dim cG As Double = newColor.G / 255
        Dim cR As Double = newColor.B / 255
        Select Case Width.typ Mod 16
            Case 0
                Dim x0, y0, x1, y1, x2, y2, x3, y3 As Double
                x0 = line_src(0).X
                y0 = line_src(0).Y
                x1 = line_src(1).X
                y1 = line_src(1).Y
                x2 = line_src(2).X
                y2 = line_src(2).Y
                x3 = line_src(3).X
                y3 = line_src(3).Y

                Dim lst As New List(Of line)
                ' The four lines go start of the -1 edge, start of the +1 edge, end of the +1
                ' edge, end of the -1 edge, and back, which closes the rectangle.
                lst.Add(New line(x2, y2, x0, y0, pthi, pthi))
                lst.Add(New line(x0, y0, x1, y1, pthi, pthi))
                lst.Add(New line(x1, y1, x3, y3, pthi, pthi))
                lst.Add(New line(x3, y3, x2, y2, pthi, pthi))
                Call AddLines(lst.ToArray, "", lst.Count, 1, cB, cG, cR, _MTYPE)
            Case Else
                Dim x0, y0, x1, y1, x2, y2, x3, y3 As Double
                x0 = line_src(1).X
                y0 = line_src(1).Y
                x1 = line_src(3).X
                y1 = line_src(3).Y

                x2 = line_src(0).X
                y2 = line_src(0).Y
                x3 = line_src(2).X
                y3 = line_src(2).Y

                ' For non-round apertures, the cross edges joining the two copies at each end also
                ' go through PSCmvline with half the width before the loop is built.
                Call PSCmvline(x0, y0, x1, y1, lw / 2, 1)
                Call PSCmvline(x2, y2, x3, y3, lw / 2, -1)
                Dim lst As New List(Of line)
                lst.Add(New line(x2, y2, x0, y0, pthi, pthi))
                lst.Add(New line(x0, y0, x1, y1, pthi, pthi))
                lst.Add(New line(x1, y1, x3, y3, pthi, pthi))
                lst.Add(New line(x3, y3, x2, y2, pthi, pthi))
                Call AddLines(lst.ToArray, "", lst.Count, 1, cB, cG, cR, _MTYPE)
        End Select
    End Sub

    ''' <summary>
    ''' Draws a string's strokes as strips. With BP False, DISP_PP_CHAR first builds the strokes for
    ''' record PP. With BP True, the strokes already in WXY00 are drawn again.
    ''' </summary>
    Public Sub AddString(ByVal BP As Boolean, ByVal PP As Single, ByVal dc As DCAPT_MODULE.DCAPT, ByVal pthi As Double, ByVal col As Integer, ByVal _MTYPE As Integer)

        If BP = False Then
            Call DISP_PP_CHAR(1, PP, 13, 0, 0, 0, 0)
        End If
        ' WW(0).R(20) holds the stroke count. Each stroke in WXY00 is drawn through AddOutline
        ' with aperture dc.
        For cPP1 As Integer = 0 To CInt(WW(0).R(20) - 1)
            AddOutline(WXY00(cPP1).x1, WXY00(cPP1).y1, WXY00(cPP1).x2, WXY00(cPP1).y2, dc, pthi, col, _MTYPE)
        Next cPP1

    End Sub


    ''' <summary>
    ''' Draws height-limit areas from ZNoB(10) and ZNoB(20) as half-transparent red outlines. The
    ''' first layer's outline sits at Thickness + R7 and the second's at -R7.
    ''' </summary>
    Public Sub AddHeightRestrict()
        Dim LID As New List(Of Integer)
        LID.Add(GLOBAL_Renamed.GetLayerNoFromZNoB(10))
        LID.Add(GLOBAL_Renamed.GetLayerNoFromZNoB(20))

        Dim bvl As line
        Dim bvl2 As line

        For Each L_ID As Integer In LID
            Dim ix As TFIndex = BoadFileModule.TF_IX(L_ID)

            Dim lstL As New List(Of line)
            Dim lstL2 As New List(Of line)

            Dim si As Single = ix.SP
            Do While si < ix.EP
                Dim dt As TFDATA_MODULE.TFDATA = Me._tfdt(CInt(si))
                If dt.IID = 9 Then
                    si = CSng(dt.R(0))
                    Continue Do
                End If
                If dt.flg <> 0 Then
                    Select Case dt.typ
                        Case 1
                            Dim MRDpth As Double = dt.R7
                            If L_ID = LID.First Then
                                ' For example, R7 = 3 on the first layer puts the outline at 4.6
                                ' with Thickness 1.6.
                                MRDpth = Thickness + dt.R7
                            Else
                                MRDpth = -dt.R7
                            End If
                            bvl = New line(dt.R0, dt.R1, dt.R2, dt.R3, MRDpth, MRDpth)
                        Case 4, 5
                        Case Else
                    End Select
                    ' RID 1 or 2 starts a chain and RID 1 or 4 ends it. Only straight records add a
                    ' segment.
                    If dt.RID = 1 Or dt.RID = 2 Then
                        lstL.Clear()
                        lstL2.Clear()
                    End If
                    If dt.typ = 1 Then
                        lstL.Add(bvl)
                        lstL2.Add(bvl2)
                    End If
                    If (dt.RID = 1 Or dt.RID = 4) AndAlso lstL.Count > 0 Then
                        ' Alpha 0.5 with RGB (1, 0, 0), in draw mode 7. An ended chain with no
                        ' straight records is not drawn.
                        Call AddLines(lstL.ToArray, "", lstL.Count, 0.5, 1, 0, 0, 7)
                    End If
                End If
                si += 1
            Loop
        Next
    End Sub

    ''' <summary>
    ''' The device context is released unless loading is still under way and SetHDC never ran.
    ''' </summary>
    Private Sub GLPanel_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Panel1.Disposed
        If Me.DesignMode Then Exit Sub
        If IsInitialize AndAlso Not IsHDCSet Then Exit Sub

        Call ReleaseHDC()
    End Sub
    ''' <summary>
    ''' Redraws only once loading has finished.
    ''' </summary>
    Private Sub GLPanel_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel1.Paint
        If Me.DesignMode Then Exit Sub
        If IsInitialize Then Exit Sub

        Call Nscgl_declare.Display()
    End Sub
    Private Sub frm_3D_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Panel1.MouseDown
        If Not (Me.DownButton = MouseButtons.None) Then Exit Sub
        Me.DownButton = e.Button
        ' Focus moves to Panel1 when a drag starts.
        Me.Panel1.Focus()
    End Sub

    ''' <summary>
    ''' Drags turn or pan the view. Left drag rotates and middle drag pans, each followed by a
    ''' redraw.
    ''' </summary>
    Private Sub frm_3D_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Panel1.MouseMove
        ' Static keeps the last pointer position across events. It starts at the first event's
        ' location, so the first move gives no change.
        Static p As Point = e.Location
        Dim diff As PointF = p - e.Location
        ' The change is scaled by 0.2. Moving 10 pixels to the right gives diff.X = -2, so a left
        ' drag calls ViewRotate(0, 2).
        diff.X = (p.X - e.Location.X) * 0.2
        diff.Y = (p.Y - e.Location.Y) * 0.2

        Select Case Me.DownButton
            Case Windows.Forms.MouseButtons.Left
                ViewRotate(-diff.Y, -diff.X)
                Call Nscgl_declare.Display()
            Case Windows.Forms.MouseButtons.Middle
                ViewMove(-diff.X, diff.Y)
                Call Nscgl_declare.Display()
        End Select

        ' The position is stored on every move, even with no button held. A drag therefore starts
        ' from where the pointer last was.
        p = e.Location
    End Sub

    Private Sub frm_3D_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Panel1.MouseUp
        Me.DownButton = MouseButtons.None
    End Sub

    Private Sub GLPanel_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseWheel
        If Me.DesignMode Then Exit Sub
        If IsInitialize Then Exit Sub

        ' The raw wheel delta is handed to Wheel.
        Call Wheel(e.Delta)
    End Sub

    Private Sub frm_3D_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.SizeChanged
        If Me.DesignMode Then Exit Sub
        If IsInitialize Then Exit Sub

        ' Fits the drawing surface to Panel1 after the form changes size.
        Call Nscgl_declare.Resize(Me.Panel1.Handle)
    End Sub

    ''' <summary>
    ''' The four view buttons reset the view, centre the outline extent and zoom the same way as
    ''' Load. Only the rotation differs: none here, (0, 180) for back, (-90, 0) for side and (-45,
    ''' 0) for diagonal.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _btn_front.Click
        Call ViewReset()
        Call ViewMove(-(SizeXY.x1 + (SizeXY.x2 - SizeXY.x1) / 2), -(SizeXY.y1 + (SizeXY.y2 - SizeXY.y1) / 2))
        Call SetZoom(Math.Max(SizeXY.x2 - SizeXY.x1, SizeXY.y2 - SizeXY.y1) / 10)
        Call Nscgl_declare.Display()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _btn_back.Click
        Call ViewReset()
        Call ViewMove(-(SizeXY.x1 + (SizeXY.x2 - SizeXY.x1) / 2), -(SizeXY.y1 + (SizeXY.y2 - SizeXY.y1) / 2))
        Call ViewRotate(0, 180)
        Call SetZoom(Math.Max(SizeXY.x2 - SizeXY.x1, SizeXY.y2 - SizeXY.y1) / 10)
        Call Nscgl_declare.Display()
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _btn_side.Click
        Call ViewReset()
        Call ViewMove(-(SizeXY.x1 + (SizeXY.x2 - SizeXY.x1) / 2), -(SizeXY.y1 + (SizeXY.y2 - SizeXY.y1) / 2))
        Call ViewRotate(-90, 0)
        Call SetZoom(Math.Max(SizeXY.x2 - SizeXY.x1, SizeXY.y2 - SizeXY.y1) / 10)
        Call Nscgl_declare.Display()
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _btn_diagonal.Click
        Call ViewReset()
        Call ViewMove(-(SizeXY.x1 + (SizeXY.x2 - SizeXY.x1) / 2), -(SizeXY.y1 + (SizeXY.y2 - SizeXY.y1) / 2))
        Call ViewRotate(-45, 0)
        Call SetZoom(Math.Max(SizeXY.x2 - SizeXY.x1, SizeXY.y2 - SizeXY.y1) / 10)
        Call Nscgl_declare.Display()
    End Sub

    Private Sub _btn_idf_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _btn_idf.Click
        frm_IDFMessage.ShowDialog()
    End Sub

    Private Sub _btn_part_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Const Title As String = "白にする部品参照名"
        Dim Message As String = InputBox(Title)
        NamesAdd(Message)
    End Sub

    ''' <summary>
    ''' Rebuilds the highlight name list from every checked entry, then redraws. Entries hold bare
    ''' reference names without the height suffix.
    ''' </summary>
    Private Sub CheckedListBox1_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckedListBox1.SelectedValueChanged
        NamesClear()
        For Each i As Integer In CheckedListBox1.CheckedIndices
            Dim str As String = CStr(CheckedListBox1.Items(i))
            NamesAdd(str)
        Next
        Call Nscgl_declare.Display()
    End Sub
    
    Private Sub _btn_part_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _btn_part.Click
        If Me.DesignMode Then Exit Sub
        If IsInitialize Then Exit Sub

        ' Xor True flips the panel's visibility. Resize follows because showing or hiding Panel3
        ' changes the space left for Panel1.
        Panel3.Visible = Panel3.Visible Xor True
        Call Nscgl_declare.Resize(Me.Panel1.Handle)
    End Sub


End Class
