Option Strict Off
Option Explicit On

Imports System.Math
Imports Common
Imports Common.Declare_Nclstd
Imports Common.Structures_MODULE
Imports Common.Vb6Enum_MODULE
Imports Common.ReDim_UTILITY
Imports Common.StringUtility
Imports DataSetLibrary.FilePackage.BoadFileModule
Imports DataSetLibrary.FilePackage.FileLyoutModule

Partial Class HOLE_OTHR
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' This tick does one of three jobs, chosen by state. If wx(10) is nonzero it blinks the
    ''' picked element on the preview. If Measure is checked it shows the straight distance
    ''' between the two pick points once. Otherwise it works out the shortest distance and the
    ''' clearance between PData(0) and PData(1), stores the measuring line in wx and wy, and
    ''' leaves DRAG_FF_SW at 1 so that later ticks only blink that line. In every two-element
    ''' array, slot 0 describes PData(1) and pairs with the pick point (Fpx, Fpy), and slot 1
    ''' describes PData(0) and pairs with (Spx, Spy).
    ''' </summary>
    Private Sub Timer2_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Timer2.Tick
        ' dcode keeps D_code as it was on entry. The measuring path writes it back near the end,
        ' just before the blink state is set. The preview path returns early and uses its own copy
        ' in DOC instead.
        Dim dcode As Short = D_code
        Dim irc As Integer
        Dim dt As Single
        Dim ArcSA, ArcEA As Double
        Dim WW3, WW5, WW4, WW2, OY2 As Integer
        Dim l1, l2, l3, l4, l5, l6 As VecTblN
        ' cdc and cdo are reused for separate jobs: a vertical flag and a joinability flag in the
        ' line extension, a marker for concentric arcs, and the segment and arc slot indexes in
        ' the outline pair search.
        Dim cdc, cdo As Short
        Dim X1, Y1, X2, Y2, X3, Y3 As Integer
        Dim p1 As Pnt
        Dim DIS1, DIS2, DIS3, DIS4 As Double
        Dim RAD As Double
        ' ROU goes to GetOutLine for each slot. It is also copied into R(3) of a point slot whose
        ' LPAR is 15 before that slot's outline is built.
        Dim ROU(1) As Single
        Dim LPAR(1) As Short
        ' DCR holds the part angle for a point slot that is not a circle. It is passed as R(2) to
        ' the outline routines whenever that slot's JDCR is 0.
        Dim DCR(1) As Single
        Dim RX(1) As Double
        Dim LSTMEN As Integer
        Dim ColorNo As Integer
        Dim JDCR(1) As Single
        Dim CNT1, CNT2 As Integer
        ' wXXn and wXXn1 each hold four parallel columns, x1, y1, x2 and y2, of one part outline
        ' copied out of WXY00: wXXn for slot 0 and wXXn1 for slot 1. Outline segment n is index n
        ' across the four columns.
        Dim wXXn(3)() As Double
        Dim wXXn1(3)() As Double
        Dim PNO(1) As Short
        Dim SCNT(1) As Integer
        Dim SS(1) As Short
        Dim WIDX(1), WIDY(1) As Single
        Dim RPT As Short
        Dim WRAD, NW3, NW4 As Integer
        Dim RPT2, MJ As Short
        Dim ZMode As Short
        ' ts describes the two slots. ts1 and ononen are outline buffers that start with five
        ' entries each. DoReDim resizes them to the count GetOutLineCnt reports before GetOutLine
        ' fills them.
        Dim ts(1) As CalcType
        Dim ts1(4), ononen(4) As CalcType
        ' CP holds a point or circle centre for each slot. CP(0) is also reused as scratch further
        ' down, where it is overwritten with a pick point or an outline circle's centre in several
        ' branches.
        Dim CP(1) As Pntbl
        Dim BUNKI As Single
        Dim DPR1 As Integer
        Dim DSTA, DSTB As Double
        Dim DOC As Short
        ' PARX and PARY receive the two crossing points from each PSCcrscl call. The code then
        ' picks one of them by comparing sums of absolute coordinate differences to a reference
        ' point.
        Dim PARX(1), PARY(1) As Double
        ' While part records are built, MAXR, NB and RX(0) carry TF_DT(PrtTyp).R(0), R(1) and
        ' R(2). Later branches reuse MAXR and NB for midpoints and search points.
        Dim Al1, IDX, MAXR, NB, L2DW As Double
        Dim DWDX, DWDY, LPX, LPY As Double
        Dim INI, INJ As Integer

        ' Each CalcType entry goes through Initialize before any of its fields is used below.
        For INI = 0 To ts.Length - 1
            ts(INI).Initialize()
        Next
        For INJ = 0 To 4
            ts1(INJ).Initialize()
            ononen(INJ).Initialize()
        Next

        ' A nonzero wx(10) selects the preview blink, which returns before any measuring.
        If wx(10) = 0 Then
        Else
            'プレビュー用
            If BR_SW = 0 Then
                ' When BR_SW is 0 on entry, this tick draws the element in blue. The "SELECT" and
                ' "BLINK" overlay items are removed first so they do not sit over it.
                work_dw.Disp.AfterDraw.DelItem("SELECT")
                work_dw.Disp.AfterDraw.DelItem("BLINK")
            Else
                ' When BR_SW is 1 on entry, this tick removes the element. In that phase
                ' CDISP_BLOCK is called with RP_TBL_CNT + 1 as its second argument instead of
                ' deleting the overlay items.
                CDISP_BLOCK(1, RP_TBL_CNT + 1, 0, 0, 0)
            End If

            ' P1Update stays off while the element is drawn and is switched back on before
            ' leaving.
            work_dw.P1Update = False
            ' D_code is switched to the element's D code for DCODE_HABA_SET and the drawing
            ' below, and is restored from DOC at the end.
            DOC = D_code
            ' Only PData(0) is drawn in the preview. PData(1) plays no part in this path.
            If PData(0).TYP = DataType.EPL_ Then
                ' For EPL_, the D code comes from the ST_TABL entry with the element's stack
                ' code. ST_TABL(0).SCD is the last entry index and entries start at 1. DC(2)
                ' is used unless it is 0, in which case DC(7) is used.
                For RPT2 = 1 To ST_TABL(0).SCD
                    If ST_TABL(RPT2).SCD = PData(0).StackCode Then
                        Exit For
                    End If
                Next
                If ST_TABL(RPT2).DC(2) = 0 Then
                    D_code = ST_TABL(RPT2).DC(7)
                Else
                    D_code = ST_TABL(RPT2).DC(2)
                End If
            Else
                D_code = PData(0).DCode
            End If
            ' DCODE_HABA_SET is called after D_code has been switched and before haba_sw is tested
            ' below. Keep it between those two steps.
            DCODE_HABA_SET()
            ' BR_SW flips each tick: in the on phase the element is drawn in blue, and in the
            ' off phase its "DLWD" item is removed. 16777215 is &HFFFFFF, white in OLE colour
            ' order.
            If BR_SW = 0 Then
                ' ToOle turns the .NET Blue colour into an OLE colour number, and
                ' UpgradeUtility.PaletteRGB converts that number for the P1 colour properties. The
                ' same ColorNo is passed to every draw call below, so the element and its colours
                ' match.
                ColorNo = System.Drawing.ColorTranslator.ToOle(System.Drawing.Color.Blue)
                BR_SW = 1
                work_dw.P1ForeColor = UpgradeUtility.PaletteRGB(ColorNo)
                work_dw.P1FillColor = UpgradeUtility.PaletteRGB(ColorNo)
            Else
                ColorNo = 16777215
                BR_SW = 0
                work_dw.P1ForeColor = UpgradeUtility.PaletteRGB(ColorNo)
                work_dw.P1FillColor = UpgradeUtility.PaletteRGB(ColorNo)
            End If
            ' haba_sw selects solid fill; the style goes back to Transparent after the
            ' refresh.
            If haba_sw = 0 Then
                work_dw.P1FillStyle = Vb6FillStyle.Transparent
            Else
                work_dw.P1FillStyle = Vb6FillStyle.Solid
            End If

            If BR_SW = 1 Then
                ' The draw mode and DelProtect are changed only around these additions and
                ' restored right after them.
                ZMode = work_dw.P1DrawMode
                work_dw.P1DrawMode = Vb6DrawMode.CopyPen
                work_dw.Disp.AfterDraw.DelProtect = False
                Select Case PData(0).TYP
                    ' Symbols, pad positions and strings are added as an aperture item named
                    ' "DLWD" at the element's centre and angle, with the element's CODE as the
                    ' last argument. The name matters because the off phase removes the item by
                    ' "DLWD".
                    Case DataType.SYM_, DataType.PPOS, DataType.PPOSE, DataType.STR_
                        work_dw.P1DrawWidth = 1
                        work_dw.Disp.AfterDraw.AddApt("DLWD", PData(0).CX, PData(0).CY, PData(0).ANG, ColorNo, CShort(PData(0).CODE))
                    Case DataType.EPL_
                        work_dw.P1DrawWidth = 1
                        ' RX(0) has not been assigned yet in this tick, so the item is added
                        ' at angle 0.
                        work_dw.Disp.AfterDraw.AddApt("DLWD", PData(0).CX, PData(0).CY, RX(0), ColorNo, -1)
                    Case DataType.LIN_
                        ' Lines are drawn from the element's two end points X1, Y1 and X2, Y2
                        ' through DLineWidthDcode, which receives the blink colour and 0 as its
                        ' final argument.
                        work_dw.DLineWidthDcode(PData(0).X1, PData(0).Y1, PData(0).X2, PData(0).Y2, ColorNo, 0)
                    Case DataType.ARC_
                        ' An ARC_ with RTYPE 0 is drawn as a straight line.
                        If PData(0).RTYPE = 0.0# Then
                            work_dw.DLineWidthDcode(PData(0).X1, PData(0).Y1, PData(0).X2, PData(0).Y2, ColorNo, 0)
                        Else
                            ' Otherwise DISP_ARC draws the arc about CX, CY with radius CR and 10
                            ' as its second argument. CIR_ and PTR_ pass bid(1) in that place, and
                            ' EAR_ passes 4 together with the element's own SA and EA.
                            DISP_ARC(2, 10, PData(0).CX, PData(0).CY, PData(0).CR, 1, 1, ColorNo, 1)
                        End If
                    Case DataType.CIR_, DataType.PTR_
                        DISP_ARC(2, bid(1), PData(0).CX, PData(0).CY, PData(0).CR, 1, 1, ColorNo, 1)
                    Case DataType.EAR_
                        DISP_ARC(2, 4, PData(0).CX, PData(0).CY, PData(0).CR, PData(0).SA, PData(0).EA, ColorNo, 0)
                    Case DataType.PP_
                        ' BUNKI is a Single. Here it carries the pad index into DISP_PP_CHAR; the
                        ' measuring code below uses the same variable as a record index.
                        BUNKI = PData(0).Index
                        ' Only elements with a negative PrtTyp are drawn here.
                        If PData(0).PrtTyp < 0 Then
                            DISP_PP_CHAR(0, BUNKI, 13, 0, 0, ColorNo, 0)
                        End If
                End Select
                work_dw.Disp.AfterDraw.DelProtect = True
                work_dw.P1DrawMode = ZMode
            Else
                work_dw.Disp.AfterDraw.DelItem("DLWD")
            End If
            ' RefreshPicture repaints the preview once per tick, after either the addition or the
            ' removal above, so each phase becomes visible.
            work_dw.RefreshPicture(0, True)
            work_dw.P1FillStyle = Vb6FillStyle.Transparent
            D_code = DOC
            work_dw.P1Update = True
            Exit Sub
        End If

        ' CMD_NEXT is hidden on every path that reaches this point, both the measure-mode display
        ' and the full computation below.
        CMD_NEXT.Visible = False

        ' Measure mode: the distance between (Spx, Spy) and (Fpx, Fpy). For example, (0,0) and
        ' (3,4) give 5 in LL(0), 3 in LL(2) and 4 in LL(3), while LL(1) shows " ---" in this
        ' mode. The timer stops, so this is shown once.
        If Measure.CheckState = System.Windows.Forms.CheckState.Checked Then
            SEL_ORG_SW = 0
            ' Only the two pick points are read in measure mode. No element data and no widths
            ' enter this distance.
            DIS1 = Sqrt((Fpx - Spx) * (Fpx - Spx) + (Fpy - Spy) * (Fpy - Spy))
            If DIS1 > 0.0# Then
                LL(0).Text = GDS(DIS1)
                ' DIS1 is reused for the X offset and then the Y offset. An offset of exactly 0
                ' shows " ---" instead of a zero value.
                DIS1 = Abs(Fpx - Spx)
                If DIS1 > 0.0# Then
                    LL(2).Text = GDS(DIS1)
                Else
                    LL(2).Text = " ---"
                End If
                DIS1 = Abs(Fpy - Spy)
                If DIS1 > 0.0# Then
                    LL(3).Text = GDS(DIS1)
                Else
                    LL(3).Text = " ---"
                End If
            Else
                ' When the two pick points coincide, all four labels show " ---".
                LL(0).Text = " ---"
                LL(1).Text = " ---"
                LL(2).Text = " ---"
                LL(3).Text = " ---"
            End If
            LL(1).Text = " ---"
            ' Nothing in this branch turns Timer2 back on, so no later tick runs from here.
            Timer2.Enabled = False
            Exit Sub
        ElseIf DRAG_FF_SW > 0 Then    'DRAG_FF_SW はカーソルを作画上で移動している時、元からの作画を消したかどうか
            ' Returns with the timer still running, so the line alternates every tick: added
            ' in white when DRAG_FF_SW is 1, removed when it is 2.
            If DRAG_FF_SW = 1 Then
                ' The "BLINK" item is a white line of width 1 through the stored end points. The
                ' other phase removes it with DelItem("BLINK"), so the two names must stay the
                ' same.
                work_dw.Disp.AfterDraw.AddLine("BLINK", wx(0), wy(0), wx(1), wy(1), 16777215, 1)
                DRAG_FF_SW = 2
            Else
                work_dw.Disp.AfterDraw.DelItem("BLINK")
                DRAG_FF_SW = 1
            End If
            work_dw.P1DrawWidth = 1
            ' ReDraw repaints the after-draw overlay so the toggle shows at once. The preview path
            ' uses RefreshPicture instead.
            work_dw.Disp.AfterDraw.ReDraw()
            Exit Sub
        End If

        ' After a redraw with Back_Drag = 2, the measuring line is drawn once in white on the
        ' main view, and also on the zoom view when ZOOMSW is -1. DRAG_FF_SW ends at 0, so
        ' this tick goes on to measure.
        If Rfrsh > 0 Then
            ' Only Back_Drag = 2 draws the stored line again. For any other value, Rfrsh is just
            ' cleared.
            If Back_Drag = 2 Then
                DRAG_FF_SW = 1
                work_dw.P1DrawWidth = 1
                ' The white line goes through the same wx, wy points the blink uses. Those points
                ' still hold the previous tick's measuring line.
                work_dw.Line(wx(0), wy(0), wx(1), wy(1), 16777215)
                If ZOOMSW = -1 Then
                    work_dw.ZOOM.P1DrawWidth = 1
                    work_dw.ZOOM.Line(wx(0), wy(0), wx(1), wy(1), 16777215)
                End If
                DRAG_FF_SW = 0  '元作画：消す
            End If
            ' Rfrsh is cleared on every tick that finds it positive, so each redraw request is
            ' handled only once.
            Rfrsh = 0
        End If

        ' The timer is off while the measurement is built. Every path below, including each
        ' GoTo EXITSUB, reaches the re-enable at the end, so one tick computes and later ticks
        ' only blink.
        Timer2.Enabled = False

        ' Builds one geometric description per slot. The SS codes used from here on are: 0, a
        ' point at CP; 1, a line segment in ts.R(0..3) with TYP 0; 2, an arc with TYP 1
        ' (centre R(0), R(1), radius R(2), angles R(3), R(4)); 3, a circle at CP with radius
        ' JDCR; 4, a part or pad whose index is in R(0). Type and index are read crosswise
        ' (PData(1) for slot 0, PData(0) for slot 1), while PrtTyp is read as PData(RPT2).
        ' Keep this pairing exactly as it is when editing.
        For RPT2 = 0 To 1
            ' SS falls back to 0, a plain point, for any type that does not set it. A slot
            ' therefore never keeps the previous pass's code.
            SS(RPT2) = 0
            If RPT2 = 0 Then
                ' Al1 and IDX are Doubles. The type is compared with DataType values, and the
                ' index is converted to an Integer wherever it is used as an array subscript.
                Al1 = PData(1).TYP
                IDX = PData(1).Index
            Else
                Al1 = PData(0).TYP
                IDX = PData(0).Index
            End If
            Select Case Al1
                Case DataType.LIN_
                    ' A nonnegative PrtTyp means the pick lies in a placed part: its record comes
                    ' from BTF_DT and is moved by the part's TF_DT(PrtTyp) values. A negative
                    ' PrtTyp takes the Else branch further down, which reads TF_DT(IDX) directly
                    ' with no transform.
                    If PData(RPT2).PrtTyp >= 0 Then
                        TFDT = BTF_DT(IDX)
                        MAXR = TF_DT(PData(RPT2).PrtTyp).R(0)
                        NB = TF_DT(PData(RPT2).PrtTyp).R(1)
                        RX(0) = TF_DT(PData(RPT2).PrtTyp).R(2)
                        ' RID 1 records get no corner handling at all. The corner code below is
                        ' only for the other RID values, where RID 2 starts a run and RID 4 ends
                        ' it.
                        If TFDT.RID = 1 Then
                            ' GETFIELD_TFDT unpacks the record's flags into WW1(0); the L(0), L(1)
                            ' and L(2) flags and the radii R(4) and R(6) used below all come from
                            ' there. Each call overwrites WW1(0), so later code calls it again for
                            ' TFDT before reading TFDT's own flags.
                            GETFIELD_TFDT(TFDT, WW1(0))
                            If WW1(0).L(0) <> 2 And WW1(0).L(1) <> 2 Then
                                SS(RPT2) = 1
                                ts(RPT2).TYP = 0
                                If RPT2 = 0 Then
                                    For RPT = 0 To 3
                                        ts(RPT2).R(RPT) = PData(1).LINEs(RPT)
                                    Next
                                Else
                                    For RPT = 0 To 3
                                        ts(RPT2).R(RPT) = PData(0).LINEs(RPT)
                                    Next
                                End If
                            Else
                                ' TPSet is given mode 1 and the part values, so l2 comes back as a
                                ' line in drawing coordinates. Its end points become this slot's
                                ' segment.
                                TPSet(RPT2, 1, IDX, MAXR, NB, RX(0), l2)
                                SS(RPT2) = 1
                                ts(RPT2).TYP = 0
                                ts(RPT2).R(0) = l2.x1
                                ts(RPT2).R(1) = l2.y1
                                ts(RPT2).R(2) = l2.x2
                                ts(RPT2).R(3) = l2.y2
                            End If
                        Else
                            ' BUNKI = -1 means no neighbouring record has been found for the
                            ' corner yet.
                            BUNKI = -1
                            GETFIELD_TFDT(TFDT, WW1(0))
                            ' With L(0) and L(1) both 0, no corner of this record is rounded, and
                            ' the picked LINEs are used unchanged.
                            If WW1(0).L(0) = 0 And WW1(0).L(1) = 0 Then
                                SS(RPT2) = 1
                                ts(RPT2).TYP = 0
                                If RPT2 = 0 Then
                                    For RPT = 0 To 3
                                        ts(RPT2).R(RPT) = PData(1).LINEs(RPT)
                                    Next
                                Else
                                    For RPT = 0 To 3
                                        ts(RPT2).R(RPT) = PData(0).LINEs(RPT)
                                    Next
                                End If
                            Else
                                '業者の部分（出来るだけ延長？）を削除：始点
                                If WW1(0).L(1) = 1 Then
                                    '線分の中間の業者指示線には、始終点マークは付かない
                                    If TFDT.RID <> 4 Then
                                        ' On any record except the last of its run, the
                                        ' neighbour across the far corner is simply the next
                                        ' index.
                                        BTFDT = BTF_DT(IDX + 1)
                                        ' BUNKI and BTFDT must always agree: BUNKI names the
                                        ' neighbour and BTFDT holds its copy. The transform and
                                        ' PSCarcclc then work on that copy.
                                        BUNKI = IDX + 1
                                    Else
                                        ' On the last record (RID 4) the neighbour is the
                                        ' run's first record, found by walking back to RID 2.
                                        ' It counts only if the run is closed, meaning that
                                        ' record starts exactly where this one ends; otherwise
                                        ' BUNKI = -1 and the corner is left unrounded.
                                        BUNKI = IDX - 1
                                        Do
                                            BTFDT = BTF_DT(BUNKI)
                                            If BTFDT.RID = 2 Then
                                                ' The closed-run test compares coordinates with
                                                ' exact equality. The run's last end and first start
                                                ' must be stored identically for the corner to be
                                                ' found.
                                                If TFDT.R(2) = BTFDT.R(0) And TFDT.R(3) = BTFDT.R(1) Then
                                                    Exit Do
                                                Else
                                                    BUNKI = -1
                                                    Exit Do
                                                End If
                                            Else
                                                BUNKI = BUNKI - 1
                                            End If
                                        Loop
                                    End If
                                End If
                                ' Part records are transformed with the part's values
                                ' TF_DT(PrtTyp).R(0..2), held in MAXR, NB and RX(0), before
                                ' any distance to the pick points is taken. The cosine and
                                ' sine are passed in with the angle.
                                TransformData(TFDT, MAXR, NB, RX(0), Cos(RX(0)), Sin(RX(0)), 1)
                                ' BTFDT is transformed even when BUNKI is -1. On that path it is
                                ' reassigned before it is read again, so that transformed copy has
                                ' no effect.
                                TransformData(BTFDT, MAXR, NB, RX(0), Cos(RX(0)), Sin(RX(0)), 1)
                                If BUNKI >= 0 Then
                                    ' Coordinates become integers in units of 0.00001 for
                                    ' PSCarcclc, for example 1.23456 becomes 123456. CInt
                                    ' throws an OverflowException once the product leaves the
                                    ' Int32 range, so these records must lie within about plus
                                    ' or minus 21474.836.
                                    WW3 = CInt(TFDT.R(0) * 100000)
                                    WW4 = CInt(TFDT.R(1) * 100000)
                                    WW5 = CInt(TFDT.R(2) * 100000)
                                    WW2 = CInt(TFDT.R(3) * 100000)
                                    NW3 = CInt(BTFDT.R(2) * 100000)
                                    NW4 = CInt(BTFDT.R(3) * 100000)
                                    ' The corner radius comes from R(6) of this record's fields
                                    ' and is scaled like the coordinates.
                                    WRAD = CInt(WW1(0).R(6) * 100000)
                                    ' Retries the rounded corner with a radius 100 units
                                    ' (0.001 drawing units) smaller each time until PSCarcclc
                                    ' returns something other than -1. For example, R(6) = 0.5
                                    ' gives WRAD = 50000 and at most 500 attempts. If the
                                    ' radius reaches zero without success, the record is used
                                    ' as a plain straight segment and processing goes on at
                                    ' DNEXT1.
                                    Do
                                        ' PSCarcclc receives the radius, the record's start WW3,
                                        ' WW4 and end WW5, WW2, and the neighbour's end NW3, NW4.
                                        ' A result of -1 means that radius did not fit. Otherwise
                                        ' it fills X1, Y1, the points X2, Y2 and X3, Y3, the
                                        ' angles ArcSA and ArcEA, and irc.
                                        DPR1 = PSCarcclc(WRAD, WW3, WW4, WW5, WW2, NW3, NW4, X1, Y1, X2, Y2, X3, Y3, ArcSA, ArcEA, irc)
                                        If DPR1 <> -1 Then GoTo TRYEN1
                                        WRAD = WRAD - 100
                                    Loop While WRAD > 0
                                    ' When no radius fits, the slot falls back to the whole
                                    ' transformed record as one straight segment.
                                    SS(RPT2) = 1
                                    ts(RPT2).TYP = 0
                                    For RPT = 0 To 3
                                        ts(RPT2).R(RPT) = TFDT.R(RPT)
                                    Next
                                    GoTo DNEXT1
' The rounded corner splits the record into a straight part, from the record's start to (X2, Y2),
' and the chord from (X2, Y2) to (X3, Y3). Whichever is nearer this slot's pick point becomes the
' slot's feature: the straight part as SS 1, or the arc with centre (X1, Y1) and radius WRAD as SS
' 2.
TRYEN1:
                                    'ARCパターンも考慮
                                    If RPT2 = 0 Then
                                        ' p1 is set to this slot's own pick point. The same choice
                                        ' is repeated wherever a corner is decided below.
                                        p1.X = Fpx
                                        p1.Y = Fpy
                                    Else
                                        p1.X = Spx
                                        p1.Y = Spy
                                    End If
                                    l1.x1 = WW3 / 100000
                                    l1.y1 = WW4 / 100000
                                    l1.x2 = X2 / 100000
                                    l1.y2 = Y2 / 100000
                                    '始点との距離を比較
                                    DSTA = COM_MinPtoL(p1, l1, l2)
                                    l3.x1 = X2 / 100000
                                    l3.y1 = Y2 / 100000
                                    l3.x2 = X3 / 100000
                                    l3.y2 = Y3 / 100000
                                    ' The arc is judged by its chord from (X2, Y2) to (X3, Y3). A
                                    ' pick point just outside the arc's bulge is therefore
                                    ' measured to the chord, not to the curve.
                                    DSTB = COM_MinPtoL(p1, l3, l2)
                                    ' A tie goes to the arc, since only a strictly smaller
                                    ' straight distance keeps the segment.
                                    If DSTA < DSTB Then
                                        SS(RPT2) = 1
                                        ts(RPT2).TYP = 0
                                        ts(RPT2).R(0) = l1.x1
                                        ts(RPT2).R(1) = l1.y1
                                        ts(RPT2).R(2) = l1.x2
                                        ts(RPT2).R(3) = l1.y2
                                    Else
                                        SS(RPT2) = 2
                                        ts(RPT2).TYP = 1
                                        ' Centre and radius are divided back from 0.00001 units.
                                        ' The angles are stored as PSCarcclc returned them,
                                        ' without scaling.
                                        ts(RPT2).R(0) = X1 / 100000
                                        ts(RPT2).R(1) = Y1 / 100000
                                        ts(RPT2).R(2) = WRAD / 100000
                                        ' irc from PSCarcclc decides the angle order: 0 keeps
                                        ' ArcSA then ArcEA, and any other value stores them
                                        ' swapped.
                                        If irc = 0 Then
                                            ts(RPT2).R(3) = ArcSA
                                            ts(RPT2).R(4) = ArcEA
                                        Else
                                            ts(RPT2).R(3) = ArcEA
                                            ts(RPT2).R(4) = ArcSA
                                        End If
                                        ' Choosing the arc ends this slot. The near-corner
                                        ' rounding, the extension and the TPSet steps below
                                        ' are all skipped for it.
                                        GoTo NEXT_RPT
                                    End If
                                Else
                                    ' With no neighbour at the far corner, the picked LINEs are
                                    ' kept, and only the near-corner step below can trim them.
                                    SS(RPT2) = 1
                                    ts(RPT2).TYP = 0
                                    If RPT2 = 0 Then
                                        For RPT = 0 To 3
                                            ts(RPT2).R(RPT) = PData(1).LINEs(RPT)
                                        Next
                                    Else
                                        For RPT = 0 To 3
                                            ts(RPT2).R(RPT) = PData(0).LINEs(RPT)
                                        Next
                                    End If
                                End If
' The corner at this record's start, shared with the preceding record, is handled second. It uses
' the end already trimmed above in ts.R(2), R(3), so these two steps must stay in this order.
DNEXT1:
                                '業者の部分（出来るだけ延長？）を削除：終点
                                If ts(RPT2).TYP = 0 Then
                                    BUNKI = -1
                                    ' TFDT is read again from BTF_DT(IDX), so this step starts
                                    ' from the stored record and applies the part transform once,
                                    ' at the TransformData call below.
                                    TFDT = BTF_DT(IDX)
                                    ' On a record that is not the first of its run, the
                                    ' preceding neighbour is IDX - 1. On the first record (RID
                                    ' 2), the run's last record (RID 4) is searched forward
                                    ' and accepted only if it ends exactly at this start.
                                    If TFDT.RID <> 2 Then
                                        BUNKI = IDX - 1
                                        BTFDT = BTF_DT(BUNKI)
                                    Else
                                        BUNKI = IDX + 1
                                        Do
                                            BTFDT = BTF_DT(BUNKI)
                                            If BTFDT.RID = 4 Then
                                                If BTFDT.R(2) = TFDT.R(0) And BTFDT.R(3) = TFDT.R(1) Then
                                                    Exit Do
                                                Else
                                                    BUNKI = -1
                                                    Exit Do
                                                End If
                                            Else
                                                BUNKI = BUNKI + 1
                                            End If
                                        Loop
                                    End If
                                    TransformData(TFDT, MAXR, NB, RX(0), Cos(RX(0)), Sin(RX(0)), 1)
                                    TransformData(BTFDT, MAXR, NB, RX(0), Cos(RX(0)), Sin(RX(0)), 1)
                                    If BUNKI >= 0 Then
                                        ' Rounding happens only if the neighbour's own L(1) is 1.
                                        ' WW1(0) now holds the neighbour's fields, which is why
                                        ' TFDT's fields are fetched again at DNEXT1X.
                                        GETFIELD_TFDT(BTFDT, WW1(0))
                                        If WW1(0).L(1) = 1 Then
                                            WW3 = CInt(BTFDT.R(0) * 100000)
                                            WW4 = CInt(BTFDT.R(1) * 100000)
                                            WW5 = CInt(BTFDT.R(2) * 100000)
                                            WW2 = CInt(BTFDT.R(3) * 100000)
                                            ' The near corner is fitted against the end already
                                            ' trimmed by the far-corner step, not against the
                                            ' record's stored end.
                                            NW3 = CInt(ts(RPT2).R(2) * 100000)
                                            NW4 = CInt(ts(RPT2).R(3) * 100000)
                                            ' The radius here is the neighbour's R(6), not this
                                            ' record's.
                                            WRAD = CInt(WW1(0).R(6) * 100000)
                                            Do
                                                DPR1 = PSCarcclc(WRAD, WW3, WW4, WW5, WW2, NW3, NW4, X1, Y1, X2, Y2, X3, Y3, ArcSA, ArcEA, irc)
                                                If DPR1 <> -1 Then GoTo TRYEN1X
                                                WRAD = WRAD - 100
                                            Loop While WRAD > 0
                                            ' If no radius fits at the near corner, the whole
                                            ' neighbour record replaces the slot's segment.
                                            SS(RPT2) = 1
                                            ts(RPT2).TYP = 0
                                            For RPT = 0 To 3
                                                ts(RPT2).R(RPT) = BTFDT.R(RPT)
                                            Next
                                            GoTo DNEXT1X
TRYEN1X:
                                            'ARCパターンも考慮
                                            If RPT2 = 0 Then
                                                p1.X = Fpx
                                                p1.Y = Fpy
                                            Else
                                                p1.X = Spx
                                                p1.Y = Spy
                                            End If
                                            ' The straight part kept here runs from the trimmed
                                            ' end back to (X3, Y3), where the near-corner
                                            ' rounding ends.
                                            l1.x1 = NW3 / 100000
                                            l1.y1 = NW4 / 100000
                                            l1.x2 = X3 / 100000
                                            l1.y2 = Y3 / 100000
                                            '始点との距離を比較
                                            DSTA = COM_MinPtoL(p1, l1, l2)
                                            l3.x1 = X2 / 100000
                                            l3.y1 = Y2 / 100000
                                            l3.x2 = X3 / 100000
                                            l3.y2 = Y3 / 100000
                                            DSTB = COM_MinPtoL(p1, l3, l2)
                                            If DSTA < DSTB Then
                                                SS(RPT2) = 1
                                                ts(RPT2).TYP = 0
                                                ts(RPT2).R(0) = l1.x1
                                                ts(RPT2).R(1) = l1.y1
                                                ts(RPT2).R(2) = l1.x2
                                                ts(RPT2).R(3) = l1.y2
                                            Else
                                                SS(RPT2) = 2
                                                ts(RPT2).TYP = 1
                                                ts(RPT2).R(0) = X1 / 100000
                                                ts(RPT2).R(1) = Y1 / 100000
                                                ts(RPT2).R(2) = WRAD / 100000
                                                If irc = 0 Then
                                                    ts(RPT2).R(3) = ArcSA
                                                    ts(RPT2).R(4) = ArcEA
                                                Else
                                                    ts(RPT2).R(3) = ArcEA
                                                    ts(RPT2).R(4) = ArcSA
                                                End If
                                                GoTo NEXT_RPT
                                            End If
                                        End If
                                    End If
                                End If
DNEXT1X:
                                ' TFDT's own flags are fetched again because the near-corner step
                                ' may have left WW1(0) holding the neighbour's fields.
                                GETFIELD_TFDT(TFDT, WW1(0))
                                ' Records marked 2 in L(0) or L(1) get a second candidate line
                                ' from TPSet, which may replace the segment built above.
                                If ts(RPT2).TYP = 0 And (WW1(0).L(0) = 2 Or WW1(0).L(1) = 2) Then
                                    ' TPSet fills l2 with a line that competes with the current
                                    ' segment. l3 takes a copy of it before the COM_MinPtoL calls
                                    ' overwrite l2.
                                    TPSet(RPT2, 1, IDX, MAXR, NB, RX(0), l2)
                                    l1.x1 = ts(RPT2).R(0)
                                    l1.y1 = ts(RPT2).R(1)
                                    l1.x2 = ts(RPT2).R(2)
                                    l1.y2 = ts(RPT2).R(3)
                                    l3.x1 = l2.x1
                                    l3.y1 = l2.y1
                                    l3.x2 = l2.x2
                                    l3.y2 = l2.y2
                                    DSTA = COM_MinPtoL(p1, l1, l2)
                                    DSTB = COM_MinPtoL(p1, l3, l2)
                                    ' Only a strictly nearer TPSet line wins. TYP stays 0 and only
                                    ' the end points change.
                                    If DSTB < DSTA Then
                                        ts(RPT2).R(0) = l3.x1
                                        ts(RPT2).R(1) = l3.y1
                                        ts(RPT2).R(2) = l3.x2
                                        ts(RPT2).R(3) = l3.y2
                                    End If
                                End If
                            End If
                        End If
                    Else
                        ' Outside a part, the record is read from TF_DT and is already in drawing
                        ' coordinates, so this path has no TransformData step.
                        TFDT = TF_DT(IDX)
                        GETFIELD_TFDT(TFDT, WW1(0))
                        If TFDT.RID = 1 Then
                            If WW1(0).L(0) <> 2 And WW1(0).L(1) <> 2 Then
                                SS(RPT2) = 1
                                ts(RPT2).TYP = 0
                                If RPT2 = 0 Then
                                    For RPT = 0 To 3
                                        ts(RPT2).R(RPT) = PData(1).LINEs(RPT)
                                    Next
                                Else
                                    For RPT = 0 To 3
                                        ts(RPT2).R(RPT) = PData(0).LINEs(RPT)
                                    Next
                                End If
                            Else
                                ' TPSet gets mode 0 and zero part values here, since the record
                                ' needs no transform.
                                TPSet(RPT2, 0, IDX, 0, 0, 0, l2)
                                SS(RPT2) = 1
                                ts(RPT2).TYP = 0
                                ts(RPT2).R(0) = l2.x1
                                ts(RPT2).R(1) = l2.y1
                                ts(RPT2).R(2) = l2.x2
                                ts(RPT2).R(3) = l2.y2
                            End If
                        Else
                            BUNKI = -1
                            ' LSTMEN starts at 0, meaning neither corner has found a rounding
                            ' neighbour yet.
                            LSTMEN = 0
                            If WW1(0).L(1) = 1 Then
                                '線分の中間の業者指示線には、始終点マークは付かない
                                If TFDT.RID <> 4 Then
                                    BTFDT = TF_DT(IDX + 1)
                                    BUNKI = IDX + 1
                                    ' An IID 9 record is a forward jump. The neighbour is the
                                    ' record at the index stored in its R(0), and BUNKI follows it
                                    ' there.
                                    If BTFDT.IID = 9 Then
                                        BUNKI = BTFDT.R(0)
                                        BTFDT = TF_DT(BUNKI)
                                    End If
                                Else
                                    BUNKI = IDX - 1
                                    Do
                                        '補助線に伸ばす（終点で傾きと第２項目Ｘ座標が同じ）
                                        If TF_DT(BUNKI).RID = 2 Then
                                            BTFDT = TF_DT(BUNKI)
                                            If TFDT.R(2) = BTFDT.R(0) And TFDT.R(3) = BTFDT.R(1) Then
                                                Exit Do
                                            Else
                                                BUNKI = -1
                                                Exit Do
                                            End If
                                        Else
                                            BUNKI = BUNKI - 1
                                            ' When walking backwards, IID 10 records are jumps
                                            ' the other way, again to the index stored in R(0).
                                            If TF_DT(BUNKI).IID = 10 Then
                                                BUNKI = TF_DT(BUNKI).R(0)
                                            End If
                                        End If
                                    Loop
                                End If
                            End If
                            If BUNKI >= 0 Then
                                ' LSTMEN records which corners found a rounding neighbour. It
                                ' is 2 for the far corner, plus 1 for the near corner (added
                                ' at DNEXT2). The extension steps test it: LSTMEN \ 2 = 0
                                ' (values 0 and 1) still extends the far end, and LSTMEN Mod 2
                                ' = 0 (values 0 and 2) still extends the near end.
                                LSTMEN = 2
                                WW3 = CInt(TFDT.R(0) * 100000)
                                WW4 = CInt(TFDT.R(1) * 100000)
                                WW5 = CInt(TFDT.R(2) * 100000)
                                WW2 = CInt(TFDT.R(3) * 100000)
                                NW3 = CInt(BTFDT.R(2) * 100000)
                                NW4 = CInt(BTFDT.R(3) * 100000)
                                WRAD = CInt(WW1(0).R(6) * 100000)
                                Do
                                    DPR1 = PSCarcclc(WRAD, WW3, WW4, WW5, WW2, NW3, NW4, X1, Y1, X2, Y2, X3, Y3, ArcSA, ArcEA, irc)
                                    If DPR1 <> -1 Then GoTo TRYEN2
                                    WRAD = WRAD - 100
                                Loop While WRAD > 0
                                SS(RPT2) = 1
                                ts(RPT2).TYP = 0
                                For RPT = 0 To 3
                                    ts(RPT2).R(RPT) = TFDT.R(RPT)
                                Next
                                GoTo DNEXT2
TRYEN2:
                                'ARCパターンも考慮
                                If RPT2 = 0 Then
                                    p1.X = Fpx
                                    p1.Y = Fpy
                                Else
                                    p1.X = Spx
                                    p1.Y = Spy
                                End If
                                l1.x1 = WW3 / 100000
                                l1.y1 = WW4 / 100000
                                l1.x2 = X2 / 100000
                                l1.y2 = Y2 / 100000
                                '始点との距離を比較
                                DSTA = COM_MinPtoL(p1, l1, l2)
                                l3.x1 = X2 / 100000
                                l3.y1 = Y2 / 100000
                                l3.x2 = X3 / 100000
                                l3.y2 = Y3 / 100000
                                DSTB = COM_MinPtoL(p1, l3, l2)
                                If DSTA < DSTB Then
                                    SS(RPT2) = 1
                                    ts(RPT2).TYP = 0
                                    ts(RPT2).R(0) = l1.x1
                                    ts(RPT2).R(1) = l1.y1
                                    ts(RPT2).R(2) = l1.x2
                                    ts(RPT2).R(3) = l1.y2
                                Else
                                    SS(RPT2) = 2
                                    ts(RPT2).TYP = 1
                                    ts(RPT2).R(0) = X1 / 100000
                                    ts(RPT2).R(1) = Y1 / 100000
                                    ts(RPT2).R(2) = WRAD / 100000
                                    If irc = 0 Then
                                        ts(RPT2).R(3) = ArcSA
                                        ts(RPT2).R(4) = ArcEA
                                    Else
                                        ts(RPT2).R(3) = ArcEA
                                        ts(RPT2).R(4) = ArcSA
                                    End If
                                    GoTo NEXT_RPT
                                End If
                            Else
                                SS(RPT2) = 1
                                ts(RPT2).TYP = 0
                                If RPT2 = 0 Then
                                    For RPT = 0 To 3
                                        ts(RPT2).R(RPT) = PData(1).LINEs(RPT)
                                    Next
                                Else
                                    For RPT = 0 To 3
                                        ts(RPT2).R(RPT) = PData(0).LINEs(RPT)
                                    Next
                                End If
                            End If
DNEXT2:
                            ' The near-corner step runs only while the slot is still a straight
                            ' segment. A slot that became an arc has already left through GoTo
                            ' NEXT_RPT.
                            If ts(RPT2).TYP = 0 Then
                                BUNKI = -1
                                TFDT = TF_DT(IDX)
                                ' For a record that is not a run's first, the backward walk starts
                                ' at IDX - 1.
                                If TFDT.RID <> 2 Then
                                    BUNKI = IDX - 1
                                    ' Walking back from IDX - 1, typ-1 records for which
                                    ' Line_SECheck is negative are passed over. The walk stops
                                    ' at the first record that is not typ 1 or that passes
                                    ' that check.
                                    Do
                                        BTFDT = TF_DT(BUNKI)
                                        ' An IID 10 record met in the walk is replaced by the
                                        ' record at the index in its R(0) before the typ and
                                        ' Line_SECheck tests.
                                        If BTFDT.IID = 10 Then
                                            BUNKI = BTFDT.R(0)
                                            BTFDT = TF_DT(BUNKI)
                                        End If
                                        If BTFDT.typ <> 1 Then Exit Do
                                        If Line_SECheck(BTFDT) >= 0 Then Exit Do
                                        BUNKI = BUNKI - 1
                                    Loop
                                Else
                                    ' Walking forward from a run's first record, jump records
                                    ' and typ-1 records with a negative Line_SECheck are
                                    ' skipped on the way to the run's last record.
                                    BUNKI = IDX + 1
                                    Do
                                        BTFDT = TF_DT(BUNKI) '間に業者指示線がはいっている場合，線分をスキップする
                                        ' An IID 9 record sets BUNKI to its R(0) without
                                        ' advancing, so the record at the jump target is examined
                                        ' on the next pass.
                                        If BTFDT.IID = 9 Then
                                            BUNKI = BTFDT.R(0)
                                        ElseIf BTFDT.typ = 1 AndAlso Line_SECheck(BTFDT) < 0 Then
                                            BUNKI = BUNKI + 1
                                        Else
                                            If BTFDT.RID = 4 Then
                                                If BTFDT.R(2) = TFDT.R(0) And BTFDT.R(3) = TFDT.R(1) Then
                                                    Exit Do
                                                Else
                                                    BUNKI = -1
                                                    Exit Do
                                                End If
                                            Else
                                                BUNKI = BUNKI + 1
                                            End If
                                        End If
                                    Loop
                                End If
                                If BUNKI >= 0 Then
                                    GETFIELD_TFDT(BTFDT, WW1(0))
                                    If WW1(0).L(1) = 1 Then
                                        ' LSTMEN gains 1 as soon as a neighbour with L(1) = 1 is
                                        ' found, whether or not a radius then fits.
                                        LSTMEN += 1
                                        WW3 = CInt(BTFDT.R(0) * 100000)
                                        WW4 = CInt(BTFDT.R(1) * 100000)
                                        WW5 = CInt(BTFDT.R(2) * 100000)
                                        WW2 = CInt(BTFDT.R(3) * 100000)
                                        NW3 = CInt(ts(RPT2).R(2) * 100000)
                                        NW4 = CInt(ts(RPT2).R(3) * 100000)
                                        WRAD = CInt(WW1(0).R(6) * 100000)
                                        Do
                                            DPR1 = PSCarcclc(WRAD, WW3, WW4, WW5, WW2, NW3, NW4, X1, Y1, X2, Y2, X3, Y3, ArcSA, ArcEA, irc)
                                            If DPR1 <> -1 Then GoTo TRYEN2X
                                            WRAD = WRAD - 100
                                        Loop While WRAD > 0
                                        SS(RPT2) = 1
                                        ts(RPT2).TYP = 0
                                        For RPT = 0 To 3
                                            ts(RPT2).R(RPT) = BTFDT.R(RPT)
                                        Next
                                        GoTo DNEXT2X
TRYEN2X:
                                        'ARCパターンも考慮
                                        If RPT2 = 0 Then
                                            p1.X = Fpx
                                            p1.Y = Fpy
                                        Else
                                            p1.X = Spx
                                            p1.Y = Spy
                                        End If
                                        ' This straight part runs from (X3, Y3) to the trimmed
                                        ' end, keeping the segment's start-to-end order. The
                                        ' extension below treats R(2), R(3) as the far end.
                                        l1.x1 = X3 / 100000
                                        l1.y1 = Y3 / 100000
                                        l1.x2 = NW3 / 100000
                                        l1.y2 = NW4 / 100000
                                        '始点との距離を比較
                                        DSTA = COM_MinPtoL(p1, l1, l2)
                                        l3.x1 = X2 / 100000
                                        l3.y1 = Y2 / 100000
                                        l3.x2 = X3 / 100000
                                        l3.y2 = Y3 / 100000
                                        DSTB = COM_MinPtoL(p1, l3, l2)
                                        If DSTA < DSTB Then
                                            SS(RPT2) = 1
                                            ts(RPT2).TYP = 0
                                            ts(RPT2).R(0) = l1.x1
                                            ts(RPT2).R(1) = l1.y1
                                            ts(RPT2).R(2) = l1.x2
                                            ts(RPT2).R(3) = l1.y2
                                        Else
                                            SS(RPT2) = 2
                                            ts(RPT2).TYP = 1
                                            ts(RPT2).R(0) = X1 / 100000
                                            ts(RPT2).R(1) = Y1 / 100000
                                            ts(RPT2).R(2) = WRAD / 100000
                                            If irc = 0 Then
                                                ts(RPT2).R(3) = ArcSA
                                                ts(RPT2).R(4) = ArcEA
                                            Else
                                                ts(RPT2).R(3) = ArcEA
                                                ts(RPT2).R(4) = ArcSA
                                            End If
                                        End If
                                    End If
DNEXT2X:
                                    ' dt keeps the preceding neighbour's index for the
                                    ' backward extension at DNEXT3. That extension is reached
                                    ' only after this assignment has run.
                                    dt = BUNKI
                                End If
                            End If
                            ' Extends a straight result along its own run. cdc is 1 for a
                            ' segment whose x span is within 0.001 (treated as vertical);
                            ' otherwise DIS3 holds its slope, for example (0,0)-(2,1) gives
                            ' 0.5.
                            If ts(RPT2).TYP = 0 Then
                                If Abs(ts(RPT2).R(2) - ts(RPT2).R(0)) > 0.001 Then
                                    DIS3 = (ts(RPT2).R(3) - ts(RPT2).R(1)) / (ts(RPT2).R(2) - ts(RPT2).R(0))
                                    cdc = 0
                                Else
                                    cdc = 1
                                End If
                                ' The far end is extended only when the far corner had no
                                ' rounding neighbour (LSTMEN 0 or 1). On the last record of a
                                ' run, the walk restarts at the run's first record so that a
                                ' closed run continues across its seam.
                                If LSTMEN \ 2 = 0 Then
                                    ' The forward walk starts from the picked record itself.
                                    ' NEXT_SEG adds 1 before the first read, so the first record
                                    ' examined is the next one.
                                    BUNKI = IDX
                                    If TFDT.RID = 4 Then
                                        Do
                                            BUNKI = BUNKI - 1
                                            If TF_DT(BUNKI).IID = 10 Then
                                                BUNKI = TF_DT(BUNKI).R(0)
                                            End If
                                        Loop While TF_DT(BUNKI).RID <> 2
                                        ' Stepping one below the run's first record lets
                                        ' NEXT_SEG's increment land exactly on that first record.
                                        BUNKI = BUNKI - 1
                                    End If
NEXT_SEG:
                                    BUNKI = BUNKI + 1
SAME_SEG:
                                    ' SAME_SEG rereads at the current BUNKI without adding 1.
                                    ' Jumps and the wrap at a run's end both come back here.
                                    BTFDT = TF_DT(BUNKI)
                                    If BTFDT.IID = 9 Then
                                        BUNKI = BTFDT.R(0)
                                        GoTo SAME_SEG
                                    End If
                                    ' A neighbour joins only if it is a typ-1 record with the
                                    ' same DCD and L, starts within 0.001 of the current end,
                                    ' and has the same slope within 0.00001 (for vertical
                                    ' segments, the same y direction). Example: current
                                    ' (0,0)-(2,1) and neighbour (2,1)-(4,2), slope 0.5, so the
                                    ' end moves to (4,2) and the walk continues.
                                    If (BTFDT.typ = 1 And BTFDT.DCD = TFDT.DCD And BTFDT.L = TFDT.L) AndAlso (Abs(BTFDT.R(0) - ts(RPT2).R(2)) < 0.001 And Abs(BTFDT.R(1) - ts(RPT2).R(3)) < 0.001) Then
                                        cdo = 0
                                        If Abs(BTFDT.R(2) - BTFDT.R(0)) > 0.001 Then
                                            ' The neighbour's slope is taken as (R1 - R3) / (R0 -
                                            ' R2), which equals (R3 - R1) / (R2 - R0), so it
                                            ' compares directly with DIS3.
                                            If cdc = 0 And Abs((BTFDT.R(1) - BTFDT.R(3)) / (BTFDT.R(0) - BTFDT.R(2)) - DIS3) < 0.00001 Then
                                                ' When DIS3 is below 0.00001, the x spans must also
                                                ' have the same sign. For example, (0,0)-(2,0)
                                                ' followed by (2,0)-(1,0) gives -2 × 1 < 0, so they
                                                ' are not joined.
                                                If DIS3 < 0.00001 Then
                                                    ' The test DIS3 < 0.00001 is also true for every
                                                    ' negative slope, not only for flat segments. For
                                                    ' example, slope -1 followed by slope -1 still needs
                                                    ' x spans of the same sign before the neighbour is
                                                    ' joined.
                                                    If (ts(RPT2).R(0) - ts(RPT2).R(2)) * (BTFDT.R(0) - BTFDT.R(2)) > 0 Then
                                                        cdo = 1
                                                    End If
                                                Else
                                                    cdo = 1
                                                End If
                                            End If
                                        ElseIf cdc = 1 AndAlso (ts(RPT2).R(1) - ts(RPT2).R(3)) * (BTFDT.R(1) - BTFDT.R(3)) > 0 Then
                                            cdo = 1
                                        End If
                                        If cdo = 1 Then
                                            GETFIELD_TFDT(BTFDT, WW1(0))
                                            ' A plain neighbour (L(1) = 0) is absorbed. Reaching
                                            ' the run's last record wraps to the run's first
                                            ' record through SAME_SEG.
                                            If WW1(0).L(1) = 0 Then
                                                ' Absorbing a neighbour moves only the far end. The
                                                ' start and the slope in DIS3 stay as they were.
                                                ts(RPT2).R(2) = BTFDT.R(2)
                                                ts(RPT2).R(3) = BTFDT.R(3)
                                                If BTFDT.RID <> 4 Then GoTo NEXT_SEG
                                                ' After absorbing the run's last record, BUNKI walks
                                                ' back to the run's first record, following IID 10
                                                ' jumps. The next pass through SAME_SEG then checks
                                                ' that first record as the continuation.
                                                Do Until TF_DT(BUNKI).RID = 2
                                                    If TF_DT(BUNKI).IID = 10 Then
                                                        BUNKI = TF_DT(BUNKI).R(0)
                                                    Else
                                                        BUNKI = BUNKI - 1
                                                    End If
                                                Loop
                                                GoTo SAME_SEG
                                            End If
                                            ' A neighbour with a rounded corner stops the
                                            ' extension. The end becomes (X2, Y2) of the
                                            ' rounding fitted against the record after that
                                            ' neighbour, or the neighbour's end if no radius
                                            ' fits.
                                            WW3 = CInt(BTFDT.R(0) * 100000)
                                            WW4 = CInt(BTFDT.R(1) * 100000)
                                            WW5 = CInt(BTFDT.R(2) * 100000)
                                            WW2 = CInt(BTFDT.R(3) * 100000)
                                            ' After a run's last record, the next record is the
                                            ' run's first, found by walking back to RID 2.
                                            ' Otherwise it is BUNKI + 1, following an IID 9 jump
                                            ' if one is there.
                                            If BTFDT.RID = 4 Then
                                                BUNKI = BUNKI - 1
                                                Do Until TF_DT(BUNKI).RID = 2
                                                    If TF_DT(BUNKI).IID = 10 Then
                                                        BUNKI = TF_DT(BUNKI).R(0)
                                                    Else
                                                        BUNKI = BUNKI - 1
                                                    End If
                                                Loop
                                                BTFDT = TF_DT(BUNKI)
                                            Else
                                                BUNKI = BUNKI + 1
                                                If TF_DT(BUNKI).IID = 9 Then
                                                    BUNKI = TF_DT(BUNKI).R(0)
                                                End If
                                                BTFDT = TF_DT(BUNKI)
                                            End If
                                            NW3 = CInt(BTFDT.R(2) * 100000)
                                            NW4 = CInt(BTFDT.R(3) * 100000)
                                            ' The radius comes from the neighbour's fields, which
                                            ' were read into WW1(0) before the L(1) test above.
                                            WRAD = CInt(WW1(0).R(6) * 100000)
                                            Do
                                                DPR1 = PSCarcclc(WRAD, WW3, WW4, WW5, WW2, NW3, NW4, X1, Y1, X2, Y2, X3, Y3, ArcSA, ArcEA, irc)
                                                If DPR1 <> -1 Then GoTo TRYEN3
                                                WRAD = WRAD - 100
                                            Loop While WRAD > 0
                                            ts(RPT2).R(2) = BTFDT.R(2)
                                            ts(RPT2).R(3) = BTFDT.R(3)
                                            GoTo DNEXT3
TRYEN3:
                                            ' The far end becomes (X2, Y2), the point where the
                                            ' rounding at the neighbour's far corner leaves the
                                            ' straight line.
                                            ts(RPT2).R(2) = X2 / 100000
                                            ts(RPT2).R(3) = Y2 / 100000
                                        End If
                                    End If
                                End If
DNEXT3:
                                ' Mirror of the far-end extension, used only when the near
                                ' corner had no rounding neighbour (LSTMEN 0 or 2). It starts
                                ' from the index kept in dt.
                                If LSTMEN Mod 2 = 0 Then
                                    BUNKI = dt
PREV_SEG:
                                    BTFDT = TF_DT(BUNKI)
                                    ' IID 10 records are followed to the index in their R(0)
                                    ' before the match test.
                                    If BTFDT.IID = 10 Then
                                        BUNKI = BTFDT.R(0)
                                        GoTo PREV_SEG
                                    End If
                                    ' The backward step needs a typ-1 record with the same DCD and
                                    ' L whose end lies within 0.001 of the current start.
                                    ' Otherwise the extension stops at DNEXT4 without changing the
                                    ' start.
                                    If Not (BTFDT.typ = 1 And BTFDT.DCD = TFDT.DCD And BTFDT.L = TFDT.L) OrElse Not (Abs(BTFDT.R(2) - ts(RPT2).R(0)) < 0.001 And Abs(BTFDT.R(3) - ts(RPT2).R(1)) < 0.001) Then
                                        GoTo DNEXT4
                                    End If
                                    cdo = 0
                                    If Abs(BTFDT.R(0) - BTFDT.R(2)) > 0.001 Then
                                        If cdc = 0 And Abs((BTFDT.R(1) - BTFDT.R(3)) / (BTFDT.R(0) - BTFDT.R(2)) - DIS3) < 0.00001 Then
                                            If DIS3 < 0.00001 Then
                                                If (ts(RPT2).R(0) - ts(RPT2).R(2)) * (BTFDT.R(0) - BTFDT.R(2)) > 0 Then
                                                    cdo = 1
                                                End If
                                            Else
                                                cdo = 1
                                            End If
                                        End If
                                    ElseIf cdc = 1 AndAlso (ts(RPT2).R(1) - ts(RPT2).R(3)) * (BTFDT.R(1) - BTFDT.R(3)) > 0 Then
                                        cdo = 1
                                    End If
                                    ' A neighbour that is not collinear can still meet the
                                    ' current start in a rounded corner. JOIN_ARC then moves
                                    ' the start to (X3, Y3) of that rounding.
                                    If cdo <> 1 Then GoTo JOIN_ARC
                                    GETFIELD_TFDT(BTFDT, WW1(0))
                                    If WW1(0).L(1) = 0 Then
                                        ' A plain preceding record is absorbed by moving the start
                                        ' back to its start. The far end stays where it is.
                                        ts(RPT2).R(0) = BTFDT.R(0)
                                        ts(RPT2).R(1) = BTFDT.R(1)
                                        ' On a run's first record, BUNKI walks forward to the
                                        ' run's last record, following IID 9 jumps. PREV_SEG then
                                        ' continues from there, so a closed run is followed across
                                        ' its seam.
                                        If BTFDT.RID = 2 Then
                                            Do Until TF_DT(BUNKI).RID = 4
                                                If TF_DT(BUNKI).IID = 9 Then
                                                    BUNKI = TF_DT(BUNKI).R(0)
                                                Else
                                                    BUNKI = BUNKI + 1
                                                End If
                                            Loop
                                            GoTo PREV_SEG
                                        End If
                                        ' Otherwise the walk steps back to the record before the
                                        ' one just absorbed.
                                        BUNKI = BUNKI - 1
                                        GoTo PREV_SEG
                                    End If
                                    ' For a collinear preceding record with a rounded corner, the
                                    ' corner is at that record's start. Its start becomes the
                                    ' middle point WW5, WW2 and its end the far point NW3, NW4.
                                    ' The record before it, found next, supplies the first point
                                    ' WW3, WW4.
                                    WW5 = CInt(BTFDT.R(0) * 100000)
                                    WW2 = CInt(BTFDT.R(1) * 100000)
                                    NW3 = CInt(BTFDT.R(2) * 100000)
                                    NW4 = CInt(BTFDT.R(3) * 100000)
                                    ' The record before a run's first record is the run's last,
                                    ' reached by walking forward to RID 4.
                                    If BTFDT.RID = 2 Then
                                        BUNKI = BUNKI + 1
                                        Do Until TF_DT(BUNKI).RID = 4
                                            If TF_DT(BUNKI).IID = 9 Then
                                                BUNKI = TF_DT(BUNKI).R(0)
                                            Else
                                                BUNKI = BUNKI + 1
                                            End If
                                        Loop
                                        BTFDT = TF_DT(BUNKI)
                                    Else
                                        BUNKI = BUNKI - 1
                                        If TF_DT(BUNKI).IID = 10 Then
                                            BUNKI = TF_DT(BUNKI).R(0)
                                        End If
                                        BTFDT = TF_DT(BUNKI)
                                    End If
                                    ' The radius comes from that earlier record's own fields.
                                    GETFIELD_TFDT(BTFDT, WW1(0))
                                    WW3 = CInt(BTFDT.R(0) * 100000)
                                    WW4 = CInt(BTFDT.R(1) * 100000)
                                    WRAD = CInt(WW1(0).R(6) * 100000)
                                    Do
                                        DPR1 = PSCarcclc(WRAD, WW3, WW4, WW5, WW2, NW3, NW4, X1, Y1, X2, Y2, X3, Y3, ArcSA, ArcEA, irc)
                                        If DPR1 <> -1 Then GoTo TRYEN4
                                        WRAD = WRAD - 100
                                    Loop While WRAD > 0
                                    ' If no radius fits, the start moves to the start of the
                                    ' record now held in BTFDT.
                                    ts(RPT2).R(0) = BTFDT.R(0)
                                    ts(RPT2).R(1) = BTFDT.R(1)
                                    GoTo DNEXT4
TRYEN4:
                                    ' Otherwise the start moves to (X3, Y3) from PSCarcclc, where
                                    ' the rounding meets the straight part.
                                    ts(RPT2).R(0) = X3 / 100000
                                    ts(RPT2).R(1) = Y3 / 100000
                                    GoTo DNEXT4
JOIN_ARC:
                                    ' Only a non-collinear neighbour with L(1) = 1 is rounded
                                    ' against. For any other value, the start is left as it is.
                                    GETFIELD_TFDT(BTFDT, WW1(0))
                                    If WW1(0).L(1) = 1 Then
                                        WW3 = CInt(BTFDT.R(0) * 100000)
                                        WW4 = CInt(BTFDT.R(1) * 100000)
                                        ' Here the corner is the current start itself. The
                                        ' neighbour's start comes first, then the current start,
                                        ' then the current end as the far point.
                                        WW5 = CInt(ts(RPT2).R(0) * 100000)
                                        WW2 = CInt(ts(RPT2).R(1) * 100000)
                                        NW3 = CInt(ts(RPT2).R(2) * 100000)
                                        NW4 = CInt(ts(RPT2).R(3) * 100000)
                                        WRAD = CInt(WW1(0).R(6) * 100000)
                                        Do
                                            DPR1 = PSCarcclc(WRAD, WW3, WW4, WW5, WW2, NW3, NW4, X1, Y1, X2, Y2, X3, Y3, ArcSA, ArcEA, irc)
                                            If DPR1 <> -1 Then GoTo TRYEN5
                                            WRAD = WRAD - 100
                                        Loop While WRAD > 0
                                        ts(RPT2).R(0) = BTFDT.R(0)
                                        ts(RPT2).R(1) = BTFDT.R(1)
                                        GoTo DNEXT4
TRYEN5:
                                        ts(RPT2).R(0) = X3 / 100000
                                        ts(RPT2).R(1) = Y3 / 100000
                                    End If
                                End If
                            End If
DNEXT4:
                            GETFIELD_TFDT(TFDT, WW1(0))
                            ' Records marked 2 in L(0) or L(1) get another line from TPSet. l3
                            ' takes that line before the distance calls, because COM_MinPtoL
                            ' overwrites its third argument with the connecting segment, as
                            ' the later use of l2 as the measuring line relies on. Whichever
                            ' line is nearer the pick point is kept.
                            If ts(RPT2).TYP = 0 And (WW1(0).L(0) = 2 Or WW1(0).L(1) = 2) Then
                                If RPT2 = 0 Then
                                    p1.X = Fpx
                                    p1.Y = Fpy
                                Else
                                    p1.X = Spx
                                    p1.Y = Spy
                                End If
                                TPSet(RPT2, 0, IDX, 0, 0, 0, l2)
                                l1.x1 = ts(RPT2).R(0)
                                l1.y1 = ts(RPT2).R(1)
                                l1.x2 = ts(RPT2).R(2)
                                l1.y2 = ts(RPT2).R(3)
                                l3.x1 = l2.x1
                                l3.y1 = l2.y1
                                l3.x2 = l2.x2
                                l3.y2 = l2.y2
                                DSTA = COM_MinPtoL(p1, l1, l2)
                                DSTB = COM_MinPtoL(p1, l3, l2)
                                If DSTB < DSTA Then
                                    ts(RPT2).R(0) = l3.x1
                                    ts(RPT2).R(1) = l3.y1
                                    ts(RPT2).R(2) = l3.x2
                                    ts(RPT2).R(3) = l3.y2
                                End If
                            End If
                        End If
                    End If
                ' EAR_ is taken as an arc (SS 2) built from the picked LINEs values.
                Case DataType.EAR_
                    ' The four picked LINEs values go into R(0) to R(3) unchanged.
                    SS(RPT2) = 2
                    If RPT2 = 0 Then
                        For RPT = 0 To 3
                            ts(RPT2).R(RPT) = PData(1).LINEs(RPT)
                        Next
                    Else
                        For RPT = 0 To 3
                            ts(RPT2).R(RPT) = PData(0).LINEs(RPT)
                        Next
                    End If
                ' Parts and pads keep their index in R(0). For parts, R(1) to R(3) carry
                ' TF_DT(PrtTyp).R(0..2), which are passed later to DISP_BP_CHAR as LPX, LPY
                ' and RAD.
                Case DataType.PP_
                    ' SS 4 leaves all measuring for parts and pads to the outline search after the
                    ' slot loop.
                    SS(RPT2) = 4
                    ts(RPT2).R(0) = IDX
                    If PData(RPT2).PrtTyp >= 0 Then
                        For RPT = 0 To 2
                            ts(RPT2).R(RPT + 1) = TF_DT(PData(RPT2).PrtTyp).R(RPT)
                        Next
                    Else
                        For RPT = 0 To 1
                            ts(RPT2).R(RPT + 1) = PData(0).LINEs(RPT)
                        Next
                    End If
                ' For arc records, L(0) = 0 together with L(2) = 1 rounds the record's corner
                ' with radius WW1(0).R(4), and the nearer of the straight part and the arc is
                ' taken. L(0) = 0 with any other L(2) uses the picked LINEs as a straight
                ' segment. Any other L(0) makes the pick a full circle (SS 3) at CX, CY with
                ' radius CR.
                Case DataType.ARC_
                    If PData(RPT2).PrtTyp >= 0 Then
                        TFDT = BTF_DT(IDX)
                    Else
                        TFDT = TF_DT(IDX)
                    End If
                    ' Inside a part the record comes from BTF_DT, otherwise from TF_DT.
                    ' GETFIELD_TFDT then supplies the L flags that choose between rounding, a
                    ' plain segment and a full circle.
                    GETFIELD_TFDT(TFDT, WW1(0))
                    If WW1(0).L(0) = 0 Then
                        If PData(RPT2).PrtTyp >= 0 Then
                            If WW1(0).L(2) = 1 Then
                                ' irc holds this record's L(1); neighbours with the same L(1)
                                ' count as one group. PSCarcclc overwrites irc below.
                                irc = WW1(0).L(1)
                                RPT = 0
                                ' On any record except a run's last, if the next record has the
                                ' same L(1) as this one, it becomes the neighbour, and RPT = 1
                                ' skips the backward walk.
                                If TFDT.RID <> 4 Then
                                    BTFDT = BTF_DT(IDX + 1)
                                    GETFIELD_TFDT(BTFDT, WW1(0))
                                    If WW1(0).L(1) = irc Then
                                        RPT = 1
                                    End If
                                End If
                                If RPT = 0 Then
                                    ' Otherwise the walk goes back from IDX - 1 and stops as the
                                    ' comment below describes.
                                    BUNKI = IDX - 1
                                    Do
                                        BTFDT = BTF_DT(BUNKI)
                                        GETFIELD_TFDT(BTFDT, WW1(0))
                                        ' With irc > 0 the walk backs up to the first record
                                        ' of the same group. With irc = 0 it stops at the
                                        ' run's first record (RID 2).
                                        If irc > 0 Then
                                            If WW1(0).L(1) <> irc Then
                                                BUNKI = BUNKI + 1
                                                BTFDT = BTF_DT(BUNKI)
                                                Exit Do
                                            End If
                                        ElseIf BTFDT.RID = 2 Then
                                            Exit Do
                                        End If
                                        BUNKI = BUNKI - 1
                                    Loop
                                End If
                                ' The part values are loaded here because the ARC_ case does not
                                ' pass through the LIN_ setup that fills MAXR, NB and RX(0).
                                MAXR = TF_DT(PData(RPT2).PrtTyp).R(0)
                                NB = TF_DT(PData(RPT2).PrtTyp).R(1)
                                RX(0) = TF_DT(PData(RPT2).PrtTyp).R(2)
                                TransformData(TFDT, MAXR, NB, RX(0), Cos(RX(0)), Sin(RX(0)), 1)
                                TransformData(BTFDT, MAXR, NB, RX(0), Cos(RX(0)), Sin(RX(0)), 1)
                                ' TFDT's fields are read again because the neighbour test above
                                ' left WW1(0) holding a neighbour's fields.
                                GETFIELD_TFDT(TFDT, WW1(0))
                                WW3 = CInt(TFDT.R(0) * 100000)
                                WW4 = CInt(TFDT.R(1) * 100000)
                                WW5 = CInt(TFDT.R(2) * 100000)
                                WW2 = CInt(TFDT.R(3) * 100000)
                                NW3 = CInt(BTFDT.R(2) * 100000)
                                NW4 = CInt(BTFDT.R(3) * 100000)
                                ' Arc records take the corner radius from R(4), where line records
                                ' use R(6).
                                WRAD = CInt(WW1(0).R(4) * 100000)
                                ' The choice between the straight part and the arc below follows
                                ' this loop whether or not a radius was accepted.
                                Do
                                    DPR1 = PSCarcclc(WRAD, WW3, WW4, WW5, WW2, NW3, NW4, X1, Y1, X2, Y2, X3, Y3, ArcSA, ArcEA, irc)
                                    If DPR1 <> -1 Then Exit Do
                                    WRAD = WRAD - 100
                                Loop While WRAD > 0
                                'ARCパターンも考慮
                                If RPT2 = 0 Then
                                    p1.X = Fpx
                                    p1.Y = Fpy
                                Else
                                    p1.X = Spx
                                    p1.Y = Spy
                                End If
                                l1.x1 = WW3 / 100000
                                l1.y1 = WW4 / 100000
                                l1.x2 = X2 / 100000
                                l1.y2 = Y2 / 100000
                                '始点との距離を比較
                                DSTA = COM_MinPtoL(p1, l1, l2)
                                l3.x1 = X2 / 100000
                                l3.y1 = Y2 / 100000
                                l3.x2 = X3 / 100000
                                l3.y2 = Y3 / 100000
                                DSTB = COM_MinPtoL(p1, l3, l2)
                                If DSTA < DSTB Then
                                    SS(RPT2) = 1
                                    ts(RPT2).TYP = 0
                                    ts(RPT2).R(0) = l1.x1
                                    ts(RPT2).R(1) = l1.y1
                                    ts(RPT2).R(2) = l1.x2
                                    ts(RPT2).R(3) = l1.y2
                                Else
                                    SS(RPT2) = 2
                                    ts(RPT2).TYP = 1
                                    ts(RPT2).R(0) = X1 / 100000
                                    ts(RPT2).R(1) = Y1 / 100000
                                    ts(RPT2).R(2) = WRAD / 100000
                                    If irc = 0 Then
                                        ts(RPT2).R(3) = ArcSA
                                        ts(RPT2).R(4) = ArcEA
                                    Else
                                        ts(RPT2).R(3) = ArcEA
                                        ts(RPT2).R(4) = ArcSA
                                    End If
                                End If
                            Else
                                SS(RPT2) = 1
                                ts(RPT2).TYP = 0
                                If RPT2 = 0 Then
                                    For RPT = 0 To 3
                                        ts(RPT2).R(RPT) = PData(1).LINEs(RPT)
                                    Next
                                Else
                                    For RPT = 0 To 3
                                        ts(RPT2).R(RPT) = PData(0).LINEs(RPT)
                                    Next
                                End If
                            End If
                            ' Handles the second corner of the arc record, at the far end of
                            ' its group.
                            If ts(RPT2).TYP = 0 Then
                                ' TFDT is read again from BTF_DT(IDX), and its L(1) is taken once
                                ' more as the group value for the corner at the other end.
                                TFDT = BTF_DT(IDX)
                                GETFIELD_TFDT(TFDT, WW1(0))
                                irc = WW1(0).L(1)
                                RPT = 0
                                ' On a record that is not a run's first, a preceding record that
                                ' shares its L(1) becomes the neighbour, and the forward walk is
                                ' skipped.
                                If TFDT.RID <> 2 Then
                                    BUNKI = IDX - 1
                                    BTFDT = BTF_DT(BUNKI)
                                    GETFIELD_TFDT(BTFDT, WW1(0))
                                    If WW1(0).L(1) = irc Then
                                        RPT = 1
                                    End If
                                End If
                                If RPT = 0 Then
                                    ' Otherwise the walk goes forward from IDX + 1 for as long as
                                    ' records share the group's L(1).
                                    BUNKI = IDX + 1
                                    Do
                                        BTFDT = BTF_DT(BUNKI)
                                        GETFIELD_TFDT(BTFDT, WW1(0))
                                        If WW1(0).L(1) <> irc Then
                                            Exit Do
                                        End If
                                        ' If the run's last record (RID 4) is reached while
                                        ' still inside the group, that record stays as the
                                        ' neighbour.
                                        If BTFDT.RID = 4 Then GoTo DNEXT6
                                        BUNKI = BUNKI + 1
                                    Loop
                                    ' Otherwise the neighbour is the last record that still
                                    ' belongs to the group.
                                    BUNKI = BUNKI - 1
                                    BTFDT = BTF_DT(BUNKI)
                                End If
DNEXT6:
                                GETFIELD_TFDT(BTFDT, WW1(0))
                                ' This corner is rounded only if the neighbour's L(2) is 1.
                                ' Otherwise the segment stays as built above.
                                If WW1(0).L(2) = 1 Then
                                    ' MAXR, NB and RX(0) are loaded again before TFDT and BTFDT,
                                    ' both freshly read from BTF_DT, are transformed.
                                    MAXR = TF_DT(PData(RPT2).PrtTyp).R(0)
                                    NB = TF_DT(PData(RPT2).PrtTyp).R(1)
                                    RX(0) = TF_DT(PData(RPT2).PrtTyp).R(2)
                                    TransformData(TFDT, MAXR, NB, RX(0), Cos(RX(0)), Sin(RX(0)), 1)
                                    TransformData(BTFDT, MAXR, NB, RX(0), Cos(RX(0)), Sin(RX(0)), 1)
                                    WW3 = CInt(BTFDT.R(0) * 100000)
                                    WW4 = CInt(BTFDT.R(1) * 100000)
                                    WW5 = CInt(BTFDT.R(2) * 100000)
                                    WW2 = CInt(BTFDT.R(3) * 100000)
                                    NW3 = CInt(ts(RPT2).R(2) * 100000)
                                    NW4 = CInt(ts(RPT2).R(3) * 100000)
                                    WRAD = CInt(WW1(0).R(4) * 100000)
                                    Do
                                        DPR1 = PSCarcclc(WRAD, WW3, WW4, WW5, WW2, NW3, NW4, X1, Y1, X2, Y2, X3, Y3, ArcSA, ArcEA, irc)
                                        If DPR1 <> -1 Then Exit Do
                                        WRAD = WRAD - 100
                                    Loop While WRAD > 0
                                    If RPT2 = 0 Then
                                        p1.X = Fpx
                                        p1.Y = Fpy
                                    Else
                                        p1.X = Spx
                                        p1.Y = Spy
                                    End If
                                    ' The straight part runs from (X3, Y3) to the end already
                                    ' trimmed above.
                                    l1.x1 = X3 / 100000
                                    l1.y1 = Y3 / 100000
                                    l1.x2 = NW3 / 100000
                                    l1.y2 = NW4 / 100000
                                    DSTA = COM_MinPtoL(p1, l1, l2)
                                    l3.x1 = X2 / 100000
                                    l3.y1 = Y2 / 100000
                                    l3.x2 = X3 / 100000
                                    l3.y2 = Y3 / 100000
                                    DSTB = COM_MinPtoL(p1, l3, l2)
                                    If DSTA < DSTB Then
                                        SS(RPT2) = 1
                                        ts(RPT2).TYP = 0
                                        ts(RPT2).R(0) = l1.x1
                                        ts(RPT2).R(1) = l1.y1
                                        ts(RPT2).R(2) = l1.x2
                                        ts(RPT2).R(3) = l1.y2
                                    Else
                                        SS(RPT2) = 2
                                        ts(RPT2).TYP = 1
                                        ts(RPT2).R(0) = X1 / 100000
                                        ts(RPT2).R(1) = Y1 / 100000
                                        ts(RPT2).R(2) = WRAD / 100000
                                        If irc = 0 Then
                                            ts(RPT2).R(3) = ArcSA
                                            ts(RPT2).R(4) = ArcEA
                                        Else
                                            ts(RPT2).R(3) = ArcEA
                                            ts(RPT2).R(4) = ArcSA
                                        End If
                                    End If
                                End If
                            End If
                        Else
                            ' Outside a part, the same two-corner handling reads TF_DT directly,
                            ' with no transform, and follows IID 9 and IID 10 jumps.
                            If WW1(0).L(2) = 1 Then
                                irc = WW1(0).L(1)
                                RPT = 0
                                If TFDT.RID <> 4 Then
                                    BTFDT = TF_DT(IDX + 1)
                                    ' An IID 9 record is replaced by the record at the index in
                                    ' its R(0) before its L(1) is compared.
                                    If BTFDT.IID = 9 Then
                                        BTFDT = TF_DT(BTFDT.R(0))
                                    End If
                                    GETFIELD_TFDT(BTFDT, WW1(0))
                                    If WW1(0).L(1) = irc Then
                                        RPT = 1
                                    End If
                                End If
                                If RPT = 0 Then
                                    BUNKI = IDX - 1
                                    Do
                                        BTFDT = TF_DT(BUNKI)
                                        If BTFDT.IID = 10 Then
                                            ' On an IID 10 record, BUNKI jumps to its R(0) without
                                            ' stepping back, so the jump target is tested on the
                                            ' next pass.
                                            BUNKI = BTFDT.R(0)
                                        Else
                                            GETFIELD_TFDT(BTFDT, WW1(0))
                                            If irc > 0 Then
                                                If WW1(0).L(1) <> irc Then
                                                    BUNKI = BUNKI + 1
                                                    BTFDT = TF_DT(BUNKI)
                                                    If BTFDT.IID = 9 Then
                                                        BTFDT = TF_DT(BTFDT.R(0))
                                                    End If
                                                    Exit Do
                                                End If
                                            ElseIf BTFDT.RID = 2 Then
                                                Exit Do
                                            End If
                                            BUNKI = BUNKI - 1
                                        End If
                                    Loop
                                End If
                                GETFIELD_TFDT(TFDT, WW1(0))
                                WW3 = CInt(TFDT.R(0) * 100000)
                                WW4 = CInt(TFDT.R(1) * 100000)
                                WW5 = CInt(TFDT.R(2) * 100000)
                                WW2 = CInt(TFDT.R(3) * 100000)
                                NW3 = CInt(BTFDT.R(2) * 100000)
                                NW4 = CInt(BTFDT.R(3) * 100000)
                                WRAD = CInt(WW1(0).R(4) * 100000)
                                Do
                                    DPR1 = PSCarcclc(WRAD, WW3, WW4, WW5, WW2, NW3, NW4, X1, Y1, X2, Y2, X3, Y3, ArcSA, ArcEA, irc)
                                    If DPR1 <> -1 Then Exit Do
                                    WRAD = WRAD - 100
                                Loop While WRAD > 0
                                If RPT2 = 0 Then
                                    p1.X = Fpx
                                    p1.Y = Fpy
                                Else
                                    p1.X = Spx
                                    p1.Y = Spy
                                End If
                                l1.x1 = WW3 / 100000
                                l1.y1 = WW4 / 100000
                                l1.x2 = X2 / 100000
                                l1.y2 = Y2 / 100000
                                DSTA = COM_MinPtoL(p1, l1, l2)
                                l3.x1 = X2 / 100000
                                l3.y1 = Y2 / 100000
                                l3.x2 = X3 / 100000
                                l3.y2 = Y3 / 100000
                                DSTB = COM_MinPtoL(p1, l3, l2)
                                If DSTA < DSTB Then
                                    SS(RPT2) = 1
                                    ts(RPT2).TYP = 0
                                    ts(RPT2).R(0) = l1.x1
                                    ts(RPT2).R(1) = l1.y1
                                    ts(RPT2).R(2) = l1.x2
                                    ts(RPT2).R(3) = l1.y2
                                Else
                                    SS(RPT2) = 2
                                    ts(RPT2).TYP = 1
                                    ts(RPT2).R(0) = X1 / 100000
                                    ts(RPT2).R(1) = Y1 / 100000
                                    ts(RPT2).R(2) = WRAD / 100000
                                    If irc = 0 Then
                                        ts(RPT2).R(3) = ArcSA
                                        ts(RPT2).R(4) = ArcEA
                                    Else
                                        ts(RPT2).R(3) = ArcEA
                                        ts(RPT2).R(4) = ArcSA
                                    End If
                                End If
                            Else
                                SS(RPT2) = 1
                                ts(RPT2).TYP = 0
                                If RPT2 = 0 Then
                                    For RPT = 0 To 3
                                        ts(RPT2).R(RPT) = PData(1).LINEs(RPT)
                                    Next
                                Else
                                    For RPT = 0 To 3
                                        ts(RPT2).R(RPT) = PData(0).LINEs(RPT)
                                    Next
                                End If
                            End If
                            If ts(RPT2).TYP = 0 Then
                                TFDT = TF_DT(IDX)
                                GETFIELD_TFDT(TFDT, WW1(0))
                                irc = WW1(0).L(1)
                                RPT = 0
                                If TFDT.RID <> 2 Then
                                    BUNKI = IDX - 1
                                    BTFDT = TF_DT(BUNKI)
                                    If BTFDT.IID = 10 Then
                                        BTFDT = TF_DT(BTFDT.R(0))
                                    End If
                                    GETFIELD_TFDT(BTFDT, WW1(0))
                                    If WW1(0).L(1) = irc Then
                                        RPT = 1
                                    End If
                                End If
                                If RPT = 0 Then
                                    BUNKI = IDX + 1
                                    Do
                                        BTFDT = TF_DT(BUNKI)
                                        If BTFDT.IID = 9 Then
                                            BUNKI = BTFDT.R(0)
                                        Else
                                            GETFIELD_TFDT(BTFDT, WW1(0))
                                            If WW1(0).L(1) <> irc Then
                                                Exit Do
                                            End If
                                            If BTFDT.RID = 4 Then GoTo DNEXT7
                                            BUNKI = BUNKI + 1
                                        End If
                                    Loop
                                    BUNKI = BUNKI - 1
                                    BTFDT = TF_DT(BUNKI)
                                End If
DNEXT7:
                                GETFIELD_TFDT(BTFDT, WW1(0))
                                If WW1(0).L(2) = 1 Then
                                    WW3 = CInt(BTFDT.R(0) * 100000)
                                    WW4 = CInt(BTFDT.R(1) * 100000)
                                    WW5 = CInt(BTFDT.R(2) * 100000)
                                    WW2 = CInt(BTFDT.R(3) * 100000)
                                    NW3 = CInt(ts(RPT2).R(2) * 100000)
                                    NW4 = CInt(ts(RPT2).R(3) * 100000)
                                    WRAD = CInt(WW1(0).R(4) * 100000)
                                    Do
                                        DPR1 = PSCarcclc(WRAD, WW3, WW4, WW5, WW2, NW3, NW4, X1, Y1, X2, Y2, X3, Y3, ArcSA, ArcEA, irc)
                                        If DPR1 <> -1 Then Exit Do
                                        WRAD = WRAD - 100
                                    Loop While WRAD > 0
                                    If RPT2 = 0 Then
                                        p1.X = Fpx
                                        p1.Y = Fpy
                                    Else
                                        p1.X = Spx
                                        p1.Y = Spy
                                    End If
                                    l1.x1 = X3 / 100000
                                    l1.y1 = Y3 / 100000
                                    l1.x2 = NW3 / 100000
                                    l1.y2 = NW4 / 100000
                                    DSTA = COM_MinPtoL(p1, l1, l2)
                                    l3.x1 = X2 / 100000
                                    l3.y1 = Y2 / 100000
                                    l3.x2 = X3 / 100000
                                    l3.y2 = Y3 / 100000
                                    DSTB = COM_MinPtoL(p1, l3, l2)
                                    If DSTA < DSTB Then
                                        SS(RPT2) = 1
                                        ts(RPT2).TYP = 0
                                        ts(RPT2).R(0) = l1.x1
                                        ts(RPT2).R(1) = l1.y1
                                        ts(RPT2).R(2) = l1.x2
                                        ts(RPT2).R(3) = l1.y2
                                    Else
                                        SS(RPT2) = 2
                                        ts(RPT2).TYP = 1
                                        ts(RPT2).R(0) = X1 / 100000
                                        ts(RPT2).R(1) = Y1 / 100000
                                        ts(RPT2).R(2) = WRAD / 100000
                                        If irc = 0 Then
                                            ts(RPT2).R(3) = ArcSA
                                            ts(RPT2).R(4) = ArcEA
                                        Else
                                            ts(RPT2).R(3) = ArcEA
                                            ts(RPT2).R(4) = ArcSA
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    Else
                        ' A circle pick records its centre in CP and its radius in JDCR. ts is not
                        ' filled for it here.
                        SS(RPT2) = 3
                        If RPT2 = 0 Then
                            CP(RPT2).X = PData(1).CX
                            CP(RPT2).Y = PData(1).CY
                            JDCR(RPT2) = PData(1).CR
                        Else
                            CP(RPT2).X = PData(0).CX
                            CP(RPT2).Y = PData(0).CY
                            JDCR(RPT2) = PData(0).CR
                        End If
                    End If
                ' Other types are measured from their centre CP. For non-circles placed in a
                ' part, DCR takes the part angle brought into 0 to 2π, for example -π/2
                ' becomes 3π/2, about 4.712. CIR_ and PTR_ become circles (SS 3) with radius
                ' CR.
                Case Else
                    SS(RPT2) = 0
                    If RPT2 = 0 Then
                        CP(RPT2).X = PData(1).CX
                        CP(RPT2).Y = PData(1).CY
                    Else
                        CP(RPT2).X = PData(0).CX
                        CP(RPT2).Y = PData(0).CY
                    End If
                    ' Points other than circles keep SS 0. DCR is set only when the point lies in
                    ' a part; otherwise it keeps its initial 0.
                    If Al1 <> DataType.CIR_ And Al1 <> DataType.PTR_ Then
                        If PData(RPT2).PrtTyp >= 0 Then
                            DCR(RPT2) = TF_DT(PData(RPT2).PrtTyp).R(2)
                            If DCR(RPT2) < 0 Then
                                DCR(RPT2) = DCR(RPT2) + PI * 2
                            End If
                        End If
                    Else
                        SS(RPT2) = 3
                        If RPT2 = 0 Then
                            JDCR(RPT2) = PData(1).CR
                        Else
                            JDCR(RPT2) = PData(0).CR
                        End If
                    End If
            End Select
NEXT_RPT:
        Next

        ' For EPL_ elements, TFDT is set to the element's record just before its D_CD_SET
        ' call. Keep each assignment directly in front of its call.
        If PData(1).TYP = DataType.EPL_ Then
            If PData(0).PrtTyp >= 0 Then
                ' The table is chosen by PData(0).PrtTyp while the index is PData(1).Index, the
                ' same crosswise pairing the slot loop uses.
                TFDT = BTF_DT(PData(1).Index)
            Else
                TFDT = TF_DT(PData(1).Index)
            End If
        End If
        ' Fills LPAR, WIDX, WIDY and ROU for slot 0 from PData(1); the next call fills slot 1
        ' from PData(0).
        D_CD_SET(PData(1).CODE, PData(1).TYP, LPAR(0), WIDX(0), WIDY(0), ROU(0))
        If PData(0).TYP = DataType.EPL_ Then
            If PData(1).PrtTyp >= 0 Then
                TFDT = BTF_DT(PData(0).Index)
            Else
                TFDT = TF_DT(PData(0).Index)
            End If
        End If
        ' An LPAR of 15 later adds ROU to a point slot's outline input. The widths are halved
        ' straight after these calls.
        D_CD_SET(PData(0).CODE, PData(0).TYP, LPAR(1), WIDX(1), WIDY(1), ROU(1))

        ' From here on WIDX and WIDY are half widths, subtracted once per side to get the
        ' clearance. For example, widths 0.2 and 0.3 at a distance of 1.0 give 1.0 - 0.1 -
        ' 0.15 = 0.75. The outline calls double them back.
        For RPT = 0 To 1
            WIDX(RPT) = WIDX(RPT) / 2
            WIDY(RPT) = WIDY(RPT) / 2
        Next

        ' Two points: the centre-to-centre distance, for example (0,0) and (3,4) give 5.
        If SS(0) = 0 And SS(1) = 0 Then
            DIS1 = CP(0).X - CP(1).X
            DIS1 *= DIS1
            DIS3 = CP(0).Y - CP(1).Y
            DIS3 *= DIS3
            ' DIS2 is not set in this branch. The outline stage below fills it.
            DIS1 = Sqrt(DIS1 + DIS3)
            ' l2 runs from slot 0's point to slot 1's, so its start belongs to slot 0 and its end
            ' to slot 1.
            l2.x1 = CP(0).X
            l2.y1 = CP(0).Y
            l2.x2 = CP(1).X
            l2.y2 = CP(1).Y
        ElseIf SS(0) = 1 And SS(1) = 1 Then
            l1.x1 = ts(0).R(0)
            l1.y1 = ts(0).R(1)
            l1.x2 = ts(0).R(2)
            l1.y2 = ts(0).R(3)
            l3.x1 = ts(1).R(0)
            l3.y1 = ts(1).R(1)
            l3.x2 = ts(1).R(2)
            l3.y2 = ts(1).R(3)
            ' COM_MinLtoL returns the shortest distance between the two segments and writes the
            ' connecting segment into l2. Only the parallel case below can change that segment.
            DIS1 = COM_MinLtoL(l1, l3, l2)
            ' PSCangle gives each segment's direction angle. A difference near 0 or near π marks
            ' the segments as parallel, in the same or the opposite direction.
            DIS3 = PSCangle(l1.x1, l1.y1, l1.x2, l1.y2)
            DIS4 = PSCangle(l3.x1, l3.y1, l3.x2, l3.y2)
            DIS3 -= DIS4
            ' Parallel lines (direction angles equal or opposite within 0.0001 rad) have no
            ' single nearest pair. When COM_MinLtoL's segment is square to them, the measuring
            ' line is slid so that it starts at the foot of (Fpx, Fpy) on l1, provided that
            ' foot lies within l3's extent. Failing that, (Spx, Spy) is tried on l3.
            If Abs(DIS3) < 0.0001 Or Abs(Abs(DIS3) - PI) < 0.0001 Then
                ' PSCangll returns the angle between l1 and the connecting segment l2. It is
                ' tested against π/2 and 3π/2 with the same 0.0001 tolerance.
                DIS3 = PSCangll(l1.x1, l1.y1, l1.x2, l1.y2, l2.x1, l2.y1, l2.x2, l2.y2)
                If Abs(DIS3 - PI / 2) < 0.0001 Or Abs(DIS3 - PI * 1.5) < 0.0001 Then
                    MJ = 0
                    p1.X = Fpx
                    p1.Y = Fpy
                    ' COM_MinPtoL writes the foot of the pick point on l1 into l4's second point,
                    ' which is what the shift below uses.
                    COM_MinPtoL(p1, l1, l4)
                    MAXR = (l3.x1 + l3.x2) / 2
                    NB = (l3.y1 + l3.y2) / 2
                    ' The extent test uses x unless l3 is within 0.0001 of vertical, in which
                    ' case it uses y. MAXR and NB hold l3's midpoint, and a foot nearer that
                    ' midpoint than l3's end lies inside l3.
                    If Abs(l3.x1 - l3.x2) > 0.0001 Then
                        If Abs(l4.x2 - MAXR) < Abs(l3.x1 - MAXR) Then
                            ' The shift keeps l2's length and direction, because both ends move by
                            ' the same offset. For example, l2 from (0,0) to (0,1) with the foot
                            ' at (2,0) gives an x offset of -2, so l2 becomes (2,0) to (2,1).
                            DIS3 = l2.x1 - l4.x2
                            l2.x1 = l4.x2
                            l2.x2 = l2.x2 - DIS3
                            DIS3 = l2.y1 - l4.y2
                            l2.y1 = l4.y2
                            l2.y2 = l2.y2 - DIS3
                            MJ = 1
                        End If
                    ElseIf Abs(l4.y2 - NB) < Abs(l3.y1 - NB) Then
                        DIS3 = l2.x1 - l4.x2
                        l2.x1 = l4.x2
                        l2.x2 = l2.x2 - DIS3
                        DIS3 = l2.y1 - l4.y2
                        l2.y1 = l4.y2
                        l2.y2 = l2.y2 - DIS3
                        MJ = 1
                    End If
                    If MJ = 0 Then
                        ' If that fails, the same shift is tried from (Spx, Spy) on l3. This time
                        ' l2's end moves to the foot and its start moves by the same offset.
                        p1.X = Spx
                        p1.Y = Spy
                        COM_MinPtoL(p1, l3, l4)
                        MAXR = (l1.x1 + l1.x2) / 2
                        NB = (l1.y1 + l1.y2) / 2
                        If Abs(l1.x1 - l1.x2) > 0.0001 Then
                            If Abs(l4.x2 - MAXR) < Abs(l1.x1 - MAXR) Then
                                DIS3 = l2.x2 - l4.x2
                                l2.x2 = l4.x2
                                l2.x1 = l2.x1 - DIS3
                                DIS3 = l2.y2 - l4.y2
                                l2.y2 = l4.y2
                                l2.y1 = l2.y1 - DIS3
                                MJ = 1
                            End If
                        ElseIf Abs(l4.y2 - NB) < Abs(l1.y1 - NB) Then
                            DIS3 = l2.x2 - l4.x2
                            l2.x2 = l4.x2
                            l2.x1 = l2.x1 - DIS3
                            DIS3 = l2.y2 - l4.y2
                            l2.y2 = l4.y2
                            l2.y1 = l2.y1 - DIS3
                            MJ = 1
                        End If
                    End If
                    ' With LenOP(1) checked, COM_LINECV shifts both ends of the drawn line by
                    ' the half widths. A result below zero collapses the line to its start
                    ' point.
                    If LenOP(1).Checked AndAlso COM_LINECV(l2, -WIDX(0), -WIDX(1)) < 0 Then
                        l2.x2 = l2.x1
                        l2.y2 = l2.y1
                    End If
                    ' Parallel lines skip the outline stage entirely: clearance is the
                    ' distance minus both half widths.
                    DIS2 = DIS1 - WIDX(0) - WIDX(1)
                    GoTo EXITSUB
                End If
            End If
        ElseIf SS(0) = 0 And SS(1) = 1 Or SS(0) = 1 And SS(1) = 0 Then
            ' RPT names the line slot and RPT2 the point slot. The point is measured to the line,
            ' with the connecting segment in l2.
            If SS(0) = 1 Then
                RPT = 0
                RPT2 = 1
            Else
                RPT = 1
                RPT2 = 0
            End If
            l1.x1 = ts(RPT).R(0)
            l1.y1 = ts(RPT).R(1)
            l1.x2 = ts(RPT).R(2)
            l1.y2 = ts(RPT).R(3)
            p1.X = CP(RPT2).X
            p1.Y = CP(RPT2).Y
            ' DIS2 is left for the outline stage below, as in the other branches that set only
            ' DIS1.
            DIS1 = COM_MinPtoL(p1, l1, l2)
        ElseIf SS(0) = 0 And SS(1) = 2 Or SS(0) = 2 And SS(1) = 0 Then
            ' RPT names the point slot and RPT2 the arc slot.
            If SS(0) = 2 Then
                RPT = 1
                RPT2 = 0
            Else
                RPT = 0
                RPT2 = 1
            End If
            ' COM_MinPtoR gives the point's distance to the arc and writes the connecting segment
            ' into l2.
            DIS1 = COM_MinPtoR(CP(RPT), ts(RPT2), l2)
            ' A point at the arc's centre is equally far from every point of the arc. The
            ' measuring line is therefore drawn from the centre towards this slot's pick
            ' point, ending where that ray meets the arc (PSCcrsal result 1).
            If Abs(Sqrt((CP(RPT).X - ts(RPT2).R(0)) * (CP(RPT).X - ts(RPT2).R(0)) + (CP(RPT).Y - ts(RPT2).R(1)) * (CP(RPT).Y - ts(RPT2).R(1)))) < 0.0001 Then
                If RPT2 = 0 Then
                    LPX = Fpx
                    LPY = Fpy
                Else
                    LPX = Spx
                    LPY = Spy
                End If
                l2.x1 = CP(RPT).X
                l2.y1 = CP(RPT).Y
                ' PSCcrsal takes the arc in 0.00001 units with its two angles, and the line from
                ' the centre to the pick point, also scaled with CLng. Only a result of 1 moves
                ' l2's end.
                If PSCcrsal(CLng(ts(RPT2).R(0) * 100000), CLng(ts(RPT2).R(1) * 100000), CLng(ts(RPT2).R(2) * 100000), 0, ts(RPT2).R(3), ts(RPT2).R(4), CLng(CP(RPT).X * 100000), CLng(CP(RPT).Y * 100000), CLng(LPX * 100000), CLng(LPY * 100000), 0, X1, Y1, X2, Y2, ArcSA, ArcEA) = 1 Then
                    l2.x2 = X1 / 100000
                    l2.y2 = Y1 / 100000
                End If
            End If
        ElseIf SS(0) = 1 And SS(1) = 2 Or SS(0) = 2 And SS(1) = 1 Then
            If SS(0) = 1 Then
                RPT = 0
                RPT2 = 1
            Else
                RPT = 1
                RPT2 = 0
            End If
            l1.x1 = ts(RPT).R(0)
            l1.y1 = ts(RPT).R(1)
            l1.x2 = ts(RPT).R(2)
            l1.y2 = ts(RPT).R(3)
            ' COM_MinLtoR measures the line to the arc and writes the connecting segment into l2.
            DIS1 = COM_MinLtoR(l1, ts(RPT2), l2)
        ElseIf SS(0) = 2 And SS(1) = 2 Then
            ' COM_MinRtoR measures arc to arc. cdc starts at 0, so the clearance step treats the
            ' result as ordinary unless the concentric case below succeeds.
            DIS1 = COM_MinRtoR(ts(0), ts(1), l2)
            cdc = 0
            ' Concentric arcs (centres within 0.001): the line runs along the ray from the
            ' common centre through (Fpx, Fpy), or failing that through (Spx, Spy), between
            ' the two arcs. cdc = 1 marks this case for the clearance step below.
            If Abs(ts(0).R(0) - ts(1).R(0)) < 0.001 And Abs(ts(0).R(1) - ts(1).R(1)) < 0.001 Then
                RPT = 0
                ' The ray from the common centre through (Fpx, Fpy) is cut against slot 0's arc
                ' first. Slot 1's arc is cut only if that first cut returns 1.
                MJ = PSCcrsal(CLng(ts(0).R(0) * 100000), CLng(ts(0).R(1) * 100000), CLng(ts(0).R(2) * 100000), 0, ts(0).R(3), ts(0).R(4), CLng(ts(0).R(0) * 100000), CLng(ts(0).R(1) * 100000), CLng(Fpx * 100000), CLng(Fpy * 100000), 0, X1, Y1, X2, Y2, ArcSA, ArcEA)
                If MJ = 1 Then
                    l4.x1 = X1 / 100000
                    l4.y1 = Y1 / 100000
                    MJ = PSCcrsal(CLng(ts(1).R(0) * 100000), CLng(ts(1).R(1) * 100000), CLng(ts(1).R(2) * 100000), 0, ts(1).R(3), ts(1).R(4), CLng(ts(1).R(0) * 100000), CLng(ts(1).R(1) * 100000), CLng(Fpx * 100000), CLng(Fpy * 100000), 0, X1, Y1, X2, Y2, ArcSA, ArcEA)
                    If MJ = 1 Then
                        l4.x2 = X1 / 100000
                        l4.y2 = Y1 / 100000
                        RPT = 1
                    End If
                End If
                ' RPT is still 0 if either cut failed. The same pair of cuts is then tried with
                ' (Spx, Spy).
                If RPT = 0 Then
                    MJ = PSCcrsal(CLng(ts(0).R(0) * 100000), CLng(ts(0).R(1) * 100000), CLng(ts(0).R(2) * 100000), 0, ts(0).R(3), ts(0).R(4), CLng(ts(0).R(0) * 100000), CLng(ts(0).R(1) * 100000), CLng(Spx * 100000), CLng(Spy * 100000), 0, X1, Y1, X2, Y2, ArcSA, ArcEA)
                    If MJ = 1 Then
                        l4.x1 = X1 / 100000
                        l4.y1 = Y1 / 100000
                        MJ = PSCcrsal(CLng(ts(1).R(0) * 100000), CLng(ts(1).R(1) * 100000), CLng(ts(1).R(2) * 100000), 0, ts(1).R(3), ts(1).R(4), CLng(ts(1).R(0) * 100000), CLng(ts(1).R(1) * 100000), CLng(Spx * 100000), CLng(Spy * 100000), 0, X1, Y1, X2, Y2, ArcSA, ArcEA)
                        If MJ = 1 Then
                            l4.x2 = X1 / 100000
                            l4.y2 = Y1 / 100000
                            RPT = 1
                        End If
                    End If
                End If
                If RPT = 1 Then
                    ' When both cuts succeed, the ray segment replaces COM_MinRtoR's connecting
                    ' line. DIS1 keeps the COM_MinRtoR value.
                    l2 = l4
                    cdc = 1
                End If
            End If
        ElseIf SS(0) = 3 And SS(1) = 3 Then
            DIS1 = CP(0).X - CP(1).X
            DIS1 *= DIS1
            DIS3 = CP(0).Y - CP(1).Y
            DIS3 *= DIS3
            ' DIS3 keeps the centre distance. The overlap test after this chain compares it with
            ' the radii.
            DIS3 = Sqrt(DIS1 + DIS3)
            ' Circle to circle: for example, centres (0,0) and (5,0) with radii 1 and 1.5 give
            ' 5 - 1 - 1.5 = 2.5. Overlapping circles keep the full centre line.
            DIS1 = DIS3 - JDCR(0) - JDCR(1)
            l2.x1 = CP(0).X
            l2.y1 = CP(0).Y
            l2.x2 = CP(1).X
            l2.y2 = CP(1).Y
            ' The line is shortened only when the circles are apart. With DIS1 at or below 0, it
            ' stays centre to centre.
            If DIS1 > 0.0# AndAlso COM_LINECV(l2, -JDCR(0), -JDCR(1)) < 0 Then
                l2.x2 = l2.x1
                l2.y2 = l2.y1
            End If
        ElseIf SS(0) = 3 And SS(1) = 0 Or SS(0) = 0 And SS(1) = 3 Then
            ' RPT names the point slot and RPT2 the circle slot.
            If SS(0) = 0 Then
                RPT = 0
                RPT2 = 1
            Else
                RPT = 1
                RPT2 = 0
            End If
            DIS1 = CP(0).X - CP(1).X
            DIS1 *= DIS1
            DIS3 = CP(0).Y - CP(1).Y
            DIS3 *= DIS3
            DIS3 = Sqrt(DIS1 + DIS3)
            ' DIS1 is negative when the point lies inside the circle. For example, centre (0,0),
            ' radius 2 and point (1,0) give 1 - 2 = -1, and the centre line is then kept
            ' unshortened.
            DIS1 = DIS3 - JDCR(RPT2)
            l2.x1 = CP(0).X
            l2.y1 = CP(0).Y
            l2.x2 = CP(1).X
            l2.y2 = CP(1).Y
            ' A point within 0.0001 of the circle gives distance 0 and a zero-length line.
            If Abs(DIS1) < 0.0001 Then
                DIS1 = 0.0#
                l2.x2 = l2.x1
                l2.y2 = l2.y1
                GoTo EXITSUB
            End If
            If DIS1 > 0.0# Then
                If RPT = 0 Then
                    ' With slot 0 as the point, the circle is slot 1 at the line's end, so only
                    ' the end is pulled in by its radius. The ElseIf does the same at the start.
                    If COM_LINECV(l2, 0, -JDCR(1)) < 0 Then
                        l2.x2 = l2.x1
                        l2.y2 = l2.y1
                    End If
                ElseIf COM_LINECV(l2, -JDCR(0), 0) < 0 Then
                    l2.x2 = l2.x1
                    l2.y2 = l2.y1
                End If
            End If
        ElseIf SS(0) = 3 And SS(1) = 1 Or SS(0) = 1 And SS(1) = 3 Then
            If SS(0) = 1 Then
                RPT = 0
                RPT2 = 1
            Else
                RPT = 1
                RPT2 = 0
            End If
            l1.x1 = ts(RPT).R(0)
            l1.y1 = ts(RPT).R(1)
            l1.x2 = ts(RPT).R(2)
            l1.y2 = ts(RPT).R(3)
            ' p1 is the circle centre. DIS3 is its distance to the line, and l2 is the connecting
            ' segment.
            p1 = New Pnt(CP(RPT2).X, CP(RPT2).Y)
            DIS3 = COM_MinPtoL(p1, l1, l2)
            ' A line that comes closer than the radius may cross the circle. Any PSCcrscl
            ' result other than 5 then counts as touching, giving distance 0.
            DIS1 = DIS3 - JDCR(RPT2)
            If DIS1 > 0.0# Then
                If COM_LINECV(l2, -JDCR(RPT2), 0) < 0 Then
                    l2.x2 = l2.x1
                    l2.y2 = l2.y1
                End If
            ElseIf PSCcrscl(p1.X, p1.Y, JDCR(RPT2), ts(RPT).R(0), ts(RPT).R(1), ts(RPT).R(2), ts(RPT).R(3), 1, l2.x1, l2.y1, l2.x2, l2.y2, ArcSA, ArcEA) <> 5 Then
                DIS1 = 0.0#
                l2.x2 = l2.x1
                l2.y2 = l2.y1
                GoTo EXITSUB
            End If
        ElseIf SS(0) = 3 And SS(1) = 2 Or SS(0) = 2 And SS(1) = 3 Then
            If SS(0) = 2 Then
                RPT = 1
                RPT2 = 0
            Else
                RPT = 0
                RPT2 = 1
            End If
            ' RPT names the circle slot and RPT2 the arc slot.
            DIS3 = COM_MinPtoR(CP(RPT), ts(RPT2), l2)
            DIS1 = DIS3 - JDCR(RPT)
            If DIS1 > 0.0# Then
                If COM_LINECV(l2, -JDCR(RPT), 0) < 0 Then
                    l2.x2 = l2.x1
                    l2.y2 = l2.y1
                End If
            Else
                ' PSCcrsaa takes the circle as a full arc from 0 to 2π at CP with radius JDCR,
                ' scaled, together with the slot's arc. A positive result counts as the two
                ' meeting, which gives distance 0.
                MJ = PSCcrsaa(CLng(CP(RPT).X * 100000), CLng(CP(RPT).Y * 100000), CLng(JDCR(RPT) * 100000), 0, PI * 2, 0, CLng(ts(RPT2).R(0) * 100000), CLng(ts(RPT2).R(1) * 100000), CLng(ts(RPT2).R(2) * 100000), ts(RPT2).R(3), ts(RPT2).R(4), 0, WW3, WW4, WW5, WW2, DIS3, DIS4, ArcSA, ArcEA)
                If PSCcrsaa(CLng(CP(RPT).X * 100000), CLng(CP(RPT).Y * 100000), CLng(JDCR(RPT) * 100000), 0, PI * 2, 0, CLng(ts(RPT2).R(0) * 100000), CLng(ts(RPT2).R(1) * 100000), CLng(ts(RPT2).R(2) * 100000), ts(RPT2).R(3), ts(RPT2).R(4), 0, WW3, WW4, WW5, WW2, DIS3, DIS4, ArcSA, ArcEA) > 0 Then
                    DIS1 = 0.0#
                    l2.x2 = l2.x1
                    l2.y2 = l2.y1
                    GoTo EXITSUB
                End If
            End If
        ElseIf SS(0) = 4 Or SS(1) = 4 Then
            ' The same part picked twice gives distance 0.
            If SS(0) = SS(1) AndAlso ts(0).R(0) = ts(1).R(0) Then
                DIS1 = 0.0#
                l2.x2 = l2.x1
                l2.y2 = l2.y1
                GoTo EXITSUB
            End If
            ' CNT1 and CNT2 hold the outline segment counts for slot 0 and slot 1. Each stays 0
            ' for a slot that is not a part or pad.
            CNT1 = 0
            CNT2 = 0
            For RPT = 0 To 1
                If SS(RPT) = 4 Then
                    ' BUNKI takes the part or pad index stored in R(0).
                    BUNKI = ts(RPT).R(0)
                    If PData(RPT).PrtTyp >= 0 Then
                        LPX = ts(RPT).R(1)
                        LPY = ts(RPT).R(2)
                        RAD = ts(RPT).R(3)
                        ' The outline is read from WXY00, with its count in WW(0).R(20), right
                        ' after each call. Slot 0's copy into wXXn is taken before slot 1's
                        ' call refills them.
                        DISP_BP_CHAR(BUNKI, LPX, LPY, RAD)
                    Else
                        DISP_PP_CHAR(1, BUNKI, 13, 0, 0, 0, 0)
                    End If
                    If RPT = 0 Then
                        For RPT2 = 0 To 3
                            ' Each array gets R(20) + 1 elements, since the VB bound is the
                            ' upper index; only indexes 0 to R(20) - 1 are filled.
                            wXXn(RPT2) = New Double(CInt(WW(0).R(20))) {}
                        Next
                        ' The copy runs to R(20) - 1, so a count of 0 copies nothing and leaves
                        ' the slot's count at 0.
                        For RPT2 = 0 To WW(0).R(20) - 1
                            wXXn(0)(RPT2) = WXY00(RPT2).x1
                            wXXn(1)(RPT2) = WXY00(RPT2).y1
                            wXXn(2)(RPT2) = WXY00(RPT2).x2
                            wXXn(3)(RPT2) = WXY00(RPT2).y2
                        Next
                        CNT1 = WW(0).R(20)
                    Else
                        For RPT2 = 0 To 3
                            wXXn1(RPT2) = New Double(CInt(WW(0).R(20))) {}
                        Next
                        For RPT2 = 0 To WW(0).R(20) - 1
                            wXXn1(0)(RPT2) = WXY00(RPT2).x1
                            wXXn1(1)(RPT2) = WXY00(RPT2).y1
                            wXXn1(2)(RPT2) = WXY00(RPT2).x2
                            wXXn1(3)(RPT2) = WXY00(RPT2).y2
                        Next
                        CNT2 = WW(0).R(20)
                    End If
                End If
            Next
            ' From here a part is reduced to its one outline segment nearest the other feature
            ' and becomes SS 1, so later steps treat it as a line. DIS1 starts at 9999, so at
            ' least one segment must lie nearer than that, otherwise RPT2 stays -1.
            If SS(0) = 0 Or SS(1) = 0 Then
                DIS1 = 9999
                RPT2 = -1
                ' When slot 0 is the point, it is measured against slot 1's outline, and RPT ends
                ' as 1, the part slot.
                If SS(0) = 0 Then
                    p1.X = CP(0).X
                    p1.Y = CP(0).Y
                    For RPT = 0 To CNT2 - 1
                        l1.x1 = wXXn1(0)(RPT)
                        l1.y1 = wXXn1(1)(RPT)
                        l1.x2 = wXXn1(2)(RPT)
                        l1.y2 = wXXn1(3)(RPT)
                        DIS3 = COM_MinPtoL(p1, l1, l2)
                        If DIS3 < DIS1 Then
                            DIS1 = DIS3
                            RPT2 = RPT
                        End If
                    Next
                    l1.x1 = wXXn1(0)(RPT2)
                    l1.y1 = wXXn1(1)(RPT2)
                    l1.x2 = wXXn1(2)(RPT2)
                    l1.y2 = wXXn1(3)(RPT2)
                    RPT = 1
                Else
                    p1.X = CP(1).X
                    p1.Y = CP(1).Y
                    For RPT = 0 To CNT1 - 1
                        l1.x1 = wXXn(0)(RPT)
                        l1.y1 = wXXn(1)(RPT)
                        l1.x2 = wXXn(2)(RPT)
                        l1.y2 = wXXn(3)(RPT)
                        DIS3 = COM_MinPtoL(p1, l1, l2)
                        If DIS3 < DIS1 Then
                            DIS1 = DIS3
                            RPT2 = RPT
                        End If
                    Next
                    l1.x1 = wXXn(0)(RPT2)
                    l1.y1 = wXXn(1)(RPT2)
                    l1.x2 = wXXn(2)(RPT2)
                    l1.y2 = wXXn(3)(RPT2)
                    RPT = 0
                End If
                ' Recomputed for the chosen segment so that l2 holds its connecting line.
                DIS1 = COM_MinPtoL(p1, l1, l2)
                ' The part slot becomes a line while the point slot keeps SS 0, so the clearance
                ' stage works with a point and a line.
                SS(RPT) = 1
                ts(RPT).R(0) = l1.x1
                ts(RPT).R(1) = l1.y1
                ts(RPT).R(2) = l1.x2
                ts(RPT).R(3) = l1.y2
            ElseIf SS(0) = 1 Or SS(1) = 1 Then
                DIS1 = 9999
                RPT2 = -1
                ' The line slot's segment is held in l3, and every outline segment of the part is
                ' measured against it.
                If SS(0) = 1 Then
                    l3.x1 = ts(0).R(0)
                    l3.y1 = ts(0).R(1)
                    l3.x2 = ts(0).R(2)
                    l3.y2 = ts(0).R(3)
                    For RPT = 0 To CNT2 - 1
                        l1.x1 = wXXn1(0)(RPT)
                        l1.y1 = wXXn1(1)(RPT)
                        l1.x2 = wXXn1(2)(RPT)
                        l1.y2 = wXXn1(3)(RPT)
                        DIS3 = COM_MinLtoL(l1, l3, l2)
                        If DIS3 < DIS1 Then
                            DIS1 = DIS3
                            RPT2 = RPT
                        End If
                    Next
                    l1.x1 = wXXn1(0)(RPT2)
                    l1.y1 = wXXn1(1)(RPT2)
                    l1.x2 = wXXn1(2)(RPT2)
                    l1.y2 = wXXn1(3)(RPT2)
                    RPT = 1
                Else
                    l3.x1 = ts(1).R(0)
                    l3.y1 = ts(1).R(1)
                    l3.x2 = ts(1).R(2)
                    l3.y2 = ts(1).R(3)
                    For RPT = 0 To CNT1 - 1
                        l1.x1 = wXXn(0)(RPT)
                        l1.y1 = wXXn(1)(RPT)
                        l1.x2 = wXXn(2)(RPT)
                        l1.y2 = wXXn(3)(RPT)
                        DIS3 = COM_MinLtoL(l1, l3, l2)
                        If DIS3 < DIS1 Then
                            DIS1 = DIS3
                            RPT2 = RPT
                        End If
                    Next
                    l1.x1 = wXXn(0)(RPT2)
                    l1.y1 = wXXn(1)(RPT2)
                    l1.x2 = wXXn(2)(RPT2)
                    l1.y2 = wXXn(3)(RPT2)
                    RPT = 0
                End If
                DIS1 = COM_MinLtoL(l1, l3, l2)
                ' The part slot now holds its chosen segment, so both slots are lines for the
                ' clearance stage.
                SS(RPT) = 1
                ts(RPT).R(0) = l1.x1
                ts(RPT).R(1) = l1.y1
                ts(RPT).R(2) = l1.x2
                ts(RPT).R(3) = l1.y2
            ElseIf SS(0) = 2 Or SS(1) = 2 Then
                DIS1 = 9999
                RPT2 = -1
                If SS(0) = 2 Then
                    For RPT = 0 To CNT2 - 1
                        l1.x1 = wXXn1(0)(RPT)
                        l1.y1 = wXXn1(1)(RPT)
                        l1.x2 = wXXn1(2)(RPT)
                        l1.y2 = wXXn1(3)(RPT)
                        ' Each outline segment of slot 1's part is measured to the arc in slot 0.
                        DIS3 = COM_MinLtoR(l1, ts(0), l2)
                        If DIS3 < DIS1 Then
                            DIS1 = DIS3
                            RPT2 = RPT
                        End If
                    Next
                    l1.x1 = wXXn1(0)(RPT2)
                    l1.y1 = wXXn1(1)(RPT2)
                    l1.x2 = wXXn1(2)(RPT2)
                    l1.y2 = wXXn1(3)(RPT2)
                    ' RPT2 now names the arc slot and RPT the part slot, which becomes SS 1.
                    RPT2 = 0
                    RPT = 1
                Else
                    For RPT = 0 To CNT1 - 1
                        l1.x1 = wXXn(0)(RPT)
                        l1.y1 = wXXn(1)(RPT)
                        l1.x2 = wXXn(2)(RPT)
                        l1.y2 = wXXn(3)(RPT)
                        DIS3 = COM_MinLtoR(l1, ts(1), l2)
                        If DIS3 < DIS1 Then
                            DIS1 = DIS3
                            RPT2 = RPT
                        End If
                    Next
                    l1.x1 = wXXn(0)(RPT2)
                    l1.y1 = wXXn(1)(RPT2)
                    l1.x2 = wXXn(2)(RPT2)
                    l1.y2 = wXXn(3)(RPT2)
                    RPT2 = 1
                    RPT = 0
                End If
                ' This call only refreshes l2 for the chosen segment. DIS1 keeps the minimum found
                ' in the loop.
                DIS3 = COM_MinLtoR(l1, ts(RPT2), l2)
                SS(RPT) = 1
                ts(RPT).R(0) = l1.x1
                ts(RPT).R(1) = l1.y1
                ts(RPT).R(2) = l1.x2
                ts(RPT).R(3) = l1.y2
            ElseIf SS(0) = 3 Or SS(1) = 3 Then
                DIS1 = 9999
                RPT2 = -1
                MJ = 0
                ' When slot 0 is the circle, its centre p1 is measured against slot 1's outline.
                If SS(0) = 3 Then
                    p1.X = CP(0).X
                    p1.Y = CP(0).Y
                    For RPT = 0 To CNT2 - 1
                        l1.x1 = wXXn1(0)(RPT)
                        l1.y1 = wXXn1(1)(RPT)
                        l1.x2 = wXXn1(2)(RPT)
                        l1.y2 = wXXn1(3)(RPT)
                        DIS3 = COM_MinPtoL(p1, l1, l2)
                        ' A circle against a part edge: an edge nearer than the radius gives
                        ' the overlap depth JDCR - DIS3, and MJ = 1 marks that the chosen edge
                        ' lies inside the circle.
                        If DIS3 - JDCR(0) > 0 Then
                            If DIS3 < DIS1 Then
                                DIS1 = DIS3
                                RPT2 = RPT
                            End If
                        ElseIf JDCR(0) - DIS3 < DIS1 Then
                            DIS1 = JDCR(0) - DIS3
                            RPT2 = RPT
                            MJ = 1
                        End If
                    Next
                    l1.x1 = wXXn1(0)(RPT2)
                    l1.y1 = wXXn1(1)(RPT2)
                    l1.x2 = wXXn1(2)(RPT2)
                    l1.y2 = wXXn1(3)(RPT2)
                    ' RPT2 names the part slot, made SS 1 below, and RPT names the circle slot
                    ' whose JDCR is used.
                    RPT2 = 1
                    RPT = 0
                Else
                    p1.X = CP(1).X
                    p1.Y = CP(1).Y
                    For RPT = 0 To CNT1 - 1
                        l1.x1 = wXXn(0)(RPT)
                        l1.y1 = wXXn(1)(RPT)
                        l1.x2 = wXXn(2)(RPT)
                        l1.y2 = wXXn(3)(RPT)
                        DIS3 = COM_MinPtoL(p1, l1, l2)
                        If DIS3 - JDCR(1) > 0 Then
                            If DIS3 < DIS1 Then
                                DIS1 = DIS3
                                RPT2 = RPT
                            End If
                        ElseIf JDCR(1) - DIS3 < DIS1 Then
                            DIS1 = JDCR(1) - DIS3
                            RPT2 = RPT
                            MJ = 1
                        End If
                    Next
                    l1.x1 = wXXn(0)(RPT2)
                    l1.y1 = wXXn(1)(RPT2)
                    l1.x2 = wXXn(2)(RPT2)
                    l1.y2 = wXXn(3)(RPT2)
                    RPT2 = 0
                    RPT = 1
                End If
                ' The part slot becomes a line while the circle slot keeps SS 3.
                SS(RPT2) = 1
                ts(RPT2).R(0) = l1.x1
                ts(RPT2).R(1) = l1.y1
                ts(RPT2).R(2) = l1.x2
                ts(RPT2).R(3) = l1.y2
                ' An edge outside the circle is measured from the centre and the line is
                ' shortened by the radius. For an edge inside, PSCcrscl decides whether it
                ' crosses the circle.
                If MJ = 0 Then
                    ' DIS1 here is the distance from the centre to the edge. The radius is taken
                    ' off the drawn line, not off DIS1.
                    DIS1 = COM_MinPtoL(p1, l1, l2)
                    If COM_LINECV(l2, -JDCR(RPT), 0) < 0 Then
                        l2.x2 = l2.x1
                        l2.y2 = l2.y1
                    End If
                ElseIf PSCcrscl(p1.X, p1.Y, JDCR(RPT), l1.x1, l1.y1, l1.x2, l1.y2, 1, l2.x1, l2.y1, l2.x2, l2.y2, ArcSA, ArcEA) <> 5 Then
                    DIS1 = 0.0#
                    l2.x2 = l2.x1
                    l2.y2 = l2.y1
                    GoTo EXITSUB
                End If
            Else
                ' Part against part: every pair of outline segments is tried, CNT1 × CNT2
                ' calls, and both slots become SS 1 with their nearest segments.
                LPAR(0) = -1
                LPAR(1) = -1
                DIS1 = 9999
                For RPT = 0 To CNT1 - 1
                    l1.x1 = wXXn(0)(RPT)
                    l1.y1 = wXXn(1)(RPT)
                    l1.x2 = wXXn(2)(RPT)
                    l1.y2 = wXXn(3)(RPT)
                    For RPT2 = 0 To CNT2 - 1
                        l3.x1 = wXXn1(0)(RPT2)
                        l3.y1 = wXXn1(1)(RPT2)
                        l3.x2 = wXXn1(2)(RPT2)
                        l3.y2 = wXXn1(3)(RPT2)
                        DIS3 = COM_MinLtoL(l1, l3, l2)
                        If DIS3 < DIS1 Then
                            DIS1 = DIS3
                            LPAR(0) = RPT
                            LPAR(1) = RPT2
                        End If
                    Next
                Next
                l1.x1 = wXXn(0)(LPAR(0))
                l1.y1 = wXXn(1)(LPAR(0))
                l1.x2 = wXXn(2)(LPAR(0))
                l1.y2 = wXXn(3)(LPAR(0))
                l3.x1 = wXXn1(0)(LPAR(1))
                l3.y1 = wXXn1(1)(LPAR(1))
                l3.x2 = wXXn1(2)(LPAR(1))
                l3.y2 = wXXn1(3)(LPAR(1))
                ' The chosen pair is measured once more so that l2 holds its connecting segment.
                DIS1 = COM_MinLtoL(l1, l3, l2)
                SS(0) = 1
                ts(0).R(0) = l1.x1
                ts(0).R(1) = l1.y1
                ts(0).R(2) = l1.x2
                ts(0).R(3) = l1.y2
                SS(1) = 1
                ts(1).R(0) = l3.x1
                ts(1).R(1) = l3.y1
                ts(1).R(2) = l3.x2
                ts(1).R(3) = l3.y2
            End If
        End If

        ' DIS3 holds whatever the matched branch above left in it: the centre distance for two
        ' circles, the centre-to-line distance for a circle and a line, and so on. This test
        ' therefore catches a circle whose radius exceeds that value, for example circles at
        ' (0,0) radius 3 and (1,0) radius 0.5 give DIS3 = 1 < 3. JDCR stays 0 for slots that
        ' are not circles, so only circles trigger it. And binds tighter than Or here.
        If SS(0) = 3 And JDCR(0) > DIS3 Or SS(1) = 3 And JDCR(1) > DIS3 Then
            For RPT = 0 To 1
                ' Point and circle slots are turned into outline input here too. Line and arc
                ' slots keep their ts values.
                If SS(RPT) = 0 Or SS(RPT) = 3 Then
                    ts(RPT).R(0) = CP(RPT).X
                    ts(RPT).R(1) = CP(RPT).Y
                    If JDCR(RPT) > 0 Then
                        SS(RPT) = 3
                        ts(RPT).R(2) = JDCR(RPT)
                    Else
                        ts(RPT).R(2) = DCR(RPT)
                        If LPAR(RPT) = 15 Then
                            ts(RPT).R(3) = ROU(RPT)
                        End If
                    End If
                End If
                ' GetOutLineCnt gives the element count, so ts1 is resized before GetOutLine
                ' fills it. The half widths are doubled back to full widths for these calls.
                ' In this branch ononen keeps slot 0's outline and ts1 ends up holding slot
                ' 1's; OY2 is slot 0's element count and MJ is slot 1's.
                MJ = GetOutLineCnt(SS(RPT), LPAR(RPT), WIDX(RPT) * 2, WIDY(RPT) * 2, ts(RPT))
                DoReDim(ts1, MJ, False)
                GetOutLine(LPAR(RPT), WIDX(RPT) * 2, WIDY(RPT) * 2, ROU(RPT), SS(RPT), ts(RPT), ts1, MJ)
                If RPT = 0 Then
                    ' ononen receives a copy of slot 0's outline, because ts1 is refilled for slot
                    ' 1 on the next pass.
                    DoReDim(ononen, MJ, False)
                    For RPT2 = 0 To MJ - 1
                        ononen(RPT2) = ts1(RPT2)
                    Next
                    OY2 = MJ
                End If
            Next
            ' Both outlines are single round elements. Their radii come from R(2) and lose the
            ' half widths, except that a radius equal to its own half width is kept as is.
            If MJ = 1 And OY2 = 1 Then
                ' JDCR is overwritten with the outline radii, replacing the picked radii used so
                ' far.
                JDCR(0) = ononen(0).R(2)
                JDCR(1) = ts1(0).R(2)
                If JDCR(0) > JDCR(1) Then
                    JDCR(0) = JDCR(0) - WIDX(0)
                    If JDCR(1) <> WIDX(1) Then
                        JDCR(1) = JDCR(1) - WIDX(1)
                    End If
                Else
                    JDCR(1) = JDCR(1) - WIDX(1)
                    If JDCR(0) <> WIDX(0) Then
                        JDCR(0) = JDCR(0) - WIDX(0)
                    End If
                End If
                ' Same centre: the clearance is the difference of the radii, for example 3 and
                ' 1.2 give 1.8. With LenOP(0) checked, the line runs between the two radii
                ' along the ray from the centre towards (Fpx, Fpy).
                If DIS3 = 0.0# Then
                    DIS1 = Abs(JDCR(0) - JDCR(1))
                    DIS2 = DIS1
                    If JDCR(0) <> WIDX(0) Then
                        DIS2 -= WIDX(0)
                    End If
                    If JDCR(1) <> WIDX(1) Then
                        DIS2 -= WIDX(1)
                    End If
                    If LenOP(0).Checked Then
                        ' At 0.0001 or below, the radii are taken as equal and l2 keeps its
                        ' earlier value.
                        If DIS1 > 0.0001 Then
                            LPX = PData(1).CX
                            LPY = PData(1).CY
                            ' PSCcrscl cuts the ray from the shared centre through (Fpx, Fpy) with
                            ' the circle. Of the two crossings, the one nearer (Fpx, Fpy) by
                            ' summed absolute differences becomes the start.
                            RPT = PSCcrscl(LPX, LPY, JDCR(0), LPX, LPY, Fpx, Fpy, 0, PARX(0), PARY(0), PARX(1), PARY(1), ArcSA, ArcEA)
                            If Abs(Fpx - PARX(0)) + Abs(Fpy - PARY(0)) > Abs(Fpx - PARX(1)) + Abs(Fpy - PARY(1)) Then
                                l2.x1 = PARX(1)
                                l2.y1 = PARY(1)
                            Else
                                l2.x1 = PARX(0)
                                l2.y1 = PARY(0)
                            End If
                            ' The second radius gives the line's end in the same way.
                            RPT = PSCcrscl(LPX, LPY, JDCR(1), LPX, LPY, Fpx, Fpy, 0, PARX(0), PARY(0), PARX(1), PARY(1), ArcSA, ArcEA)
                            If Abs(Fpx - PARX(0)) + Abs(Fpy - PARY(0)) > Abs(Fpx - PARX(1)) + Abs(Fpy - PARY(1)) Then
                                l2.x2 = PARX(1)
                                l2.y2 = PARY(1)
                            Else
                                l2.x2 = PARX(0)
                                l2.y2 = PARY(0)
                            End If
                        End If
                    ElseIf DIS2 > 0.0001 Then
                        ' Without LenOP(0), the radii are first moved by the half widths: the
                        ' larger one shrinks and the smaller one grows, except where a radius
                        ' equals its half width. For example, 3 and 1.2 with half widths of 0.1
                        ' become 2.9 and 1.3.
                        If JDCR(0) > JDCR(1) Then
                            JDCR(0) = JDCR(0) - WIDX(0)
                            If JDCR(1) <> WIDX(1) Then
                                JDCR(1) = JDCR(1) + WIDX(1)
                            End If
                        Else
                            JDCR(1) = JDCR(1) - WIDX(1)
                            If JDCR(0) <> WIDX(0) Then
                                JDCR(0) = JDCR(0) + WIDX(0)
                            End If
                        End If
                        LPX = PData(1).CX
                        LPY = PData(1).CY
                        RPT = PSCcrscl(LPX, LPY, JDCR(0), LPX, LPY, Fpx, Fpy, 0, PARX(0), PARY(0), PARX(1), PARY(1), ArcSA, ArcEA)
                        If Abs(Fpx - PARX(0)) + Abs(Fpy - PARY(0)) > Abs(Fpx - PARX(1)) + Abs(Fpy - PARY(1)) Then
                            l2.x1 = PARX(1)
                            l2.y1 = PARY(1)
                        Else
                            l2.x1 = PARX(0)
                            l2.y1 = PARY(0)
                        End If
                        RPT = PSCcrscl(LPX, LPY, JDCR(1), LPX, LPY, Fpx, Fpy, 0, PARX(0), PARY(0), PARX(1), PARY(1), ArcSA, ArcEA)
                        If Abs(Fpx - PARX(0)) + Abs(Fpy - PARY(0)) > Abs(Fpx - PARX(1)) + Abs(Fpy - PARY(1)) Then
                            l2.x2 = PARX(1)
                            l2.y2 = PARY(1)
                        Else
                            l2.x2 = PARX(0)
                            l2.y2 = PARY(0)
                        End If
                    End If
                Else
                    ' Different centres: the line starts where the centre line crosses the
                    ' larger circle, on the side nearer the other centre.
                    If JDCR(0) > JDCR(1) Then
                        ' MJ is 0 when slot 0 has the larger radius and 1 otherwise, so equal
                        ' radii count as slot 1 being larger.
                        MAXR = JDCR(0)
                        MJ = 0
                    Else
                        MAXR = JDCR(1)
                        MJ = 1
                    End If
                    If MJ = 0 Then
                        ' The centre comes from PData(1) for slot 0 and PData(0) for slot 1, which
                        ' matches the crosswise pairing.
                        LPX = PData(1).CX
                        LPY = PData(1).CY
                        RAD = JDCR(0)
                    Else
                        LPX = PData(0).CX
                        LPY = PData(0).CY
                        RAD = JDCR(1)
                    End If
                    RPT = PSCcrscl(LPX, LPY, RAD, CP(0).X, CP(0).Y, CP(1).X, CP(1).Y, 0, PARX(0), PARY(0), PARX(1), PARY(1), ArcSA, ArcEA)
                    If MJ = 0 Then
                        If Abs(CP(1).X - PARX(0)) + Abs(CP(1).Y - PARY(0)) > Abs(CP(1).X - PARX(1)) + Abs(CP(1).Y - PARY(1)) Then
                            l2.x1 = PARX(1)
                            l2.y1 = PARY(1)
                        Else
                            l2.x1 = PARX(0)
                            l2.y1 = PARY(0)
                        End If
                    ElseIf Abs(CP(0).X - PARX(0)) + Abs(CP(0).Y - PARY(0)) > Abs(CP(0).X - PARX(1)) + Abs(CP(0).Y - PARY(1)) Then
                        l2.x1 = PARX(1)
                        l2.y1 = PARY(1)
                    Else
                        l2.x1 = PARX(0)
                        l2.y1 = PARY(0)
                    End If
                    ' The smaller circle's centre, radius and slot index are loaded next.
                    If MJ = 0 Then
                        LPX = PData(0).CX
                        LPY = PData(0).CY
                        RAD = JDCR(1)
                        RPT2 = 1
                    Else
                        LPX = PData(1).CX
                        LPY = PData(1).CY
                        RAD = JDCR(0)
                        RPT2 = 0
                    End If
                    ' It ends where the centre line crosses the smaller circle on the far
                    ' side, or at that slot's centre when the slot has no outline.
                    If SS(RPT2) > 0 Then
                        RPT = PSCcrscl(LPX, LPY, RAD, CP(0).X, CP(0).Y, CP(1).X, CP(1).Y, 0, PARX(0), PARY(0), PARX(1), PARY(1), ArcSA, ArcEA)
                        If MJ = 0 Then
                            If Abs(CP(0).X - PARX(0)) + Abs(CP(0).Y - PARY(0)) > Abs(CP(0).X - PARX(1)) + Abs(CP(0).Y - PARY(1)) Then
                                l2.x2 = PARX(0)
                                l2.y2 = PARY(0)
                            Else
                                l2.x2 = PARX(1)
                                l2.y2 = PARY(1)
                            End If
                        ElseIf Abs(CP(1).X - PARX(0)) + Abs(CP(1).Y - PARY(0)) > Abs(CP(1).X - PARX(1)) + Abs(CP(1).Y - PARY(1)) Then
                            l2.x2 = PARX(0)
                            l2.y2 = PARY(0)
                        Else
                            l2.x2 = PARX(1)
                            l2.y2 = PARY(1)
                        End If
                    Else
                        l2.x2 = LPX
                        l2.y2 = LPY
                    End If
                    ' DIS1 is the length of the line just built between the two crossings.
                    DIS1 = Sqrt((l2.x1 - l2.x2) ^ 2 + (l2.y1 - l2.y2) ^ 2)
                    DIS3 = 0.0#
                    DIS4 = 0.0#
                    ' DIS3 is the larger circle's half width. DIS4 is the smaller one's half
                    ' width, left at 0 when its radius equals that half width, or the radius RAD
                    ' itself when that slot has no outline.
                    If MJ = 0 Then
                        DIS3 = WIDX(0)
                        If SS(RPT2) > 0 Then
                            If JDCR(1) <> WIDX(1) Then
                                DIS4 = WIDX(1)
                            End If
                        Else
                            DIS4 = RAD
                        End If
                    Else
                        DIS3 = WIDX(1)
                        If SS(RPT2) > 0 Then
                            If JDCR(0) <> WIDX(0) Then
                                DIS4 = WIDX(0)
                            End If
                        Else
                            DIS4 = RAD
                        End If
                    End If
                    If LenOP(1).Checked Then
                        If MJ = 0 Then
                            If COM_LINECV(l2, -DIS3, -DIS4) < 0 Then
                                l2.x2 = l2.x1
                                l2.y2 = l2.y1
                            End If
                        ElseIf COM_LINECV(l2, -DIS3, -DIS4) < 0 Then
                            l2.x2 = l2.x1
                            l2.y2 = l2.y1
                        End If
                    End If
                    ' Clearance is the line length less DIS3 and DIS4, for example 2.0 - 0.1 -
                    ' 0.15 = 1.75.
                    DIS2 = DIS1 - DIS3 - DIS4
                End If
            Else
                ' Only one side is a single circle: the circle at LPX, LPY with radius RAD
                ' encloses the line, arc or point of the other slot.
                If SS(0) = 3 Then
                    LPX = CP(0).X
                    LPY = CP(0).Y
                    RAD = JDCR(0)
                    RPT = 1
                Else
                    LPX = CP(1).X
                    LPY = CP(1).Y
                    RAD = JDCR(1)
                    RPT = 0
                End If
                ' For an enclosed line, the end farther from the centre is the one measured to
                ' the circle. For example, centre (0,0), radius 5 and line (1,0)-(3,0) give
                ' far end (3,0), crossing (5,0) and distance 2.
                If SS(RPT) = 1 Then
                    DIS3 = Sqrt((ts(RPT).R(0) - LPX) * (ts(RPT).R(0) - LPX) + (ts(RPT).R(1) - LPY) * (ts(RPT).R(1) - LPY))
                    DIS4 = Sqrt((ts(RPT).R(2) - LPX) * (ts(RPT).R(2) - LPX) + (ts(RPT).R(3) - LPY) * (ts(RPT).R(3) - LPY))
                    If DIS3 > DIS4 Then
                        l2.x1 = ts(RPT).R(0)
                        l2.y1 = ts(RPT).R(1)
                    Else
                        l2.x1 = ts(RPT).R(2)
                        l2.y1 = ts(RPT).R(3)
                    End If
                    ' The ray from the centre through that far end is cut with the circle. The
                    ' crossing nearer the far end becomes l2's end.
                    PSCcrscl(LPX, LPY, RAD, LPX, LPY, l2.x1, l2.y1, 0, PARX(0), PARY(0), PARX(1), PARY(1), ArcSA, ArcEA)
                    If Abs(l2.x1 - PARX(0)) + Abs(l2.y1 - PARY(0)) < Abs(l2.x1 - PARX(1)) + Abs(l2.y1 - PARY(1)) Then
                        l2.x2 = PARX(0)
                        l2.y2 = PARY(0)
                    Else
                        l2.x2 = PARX(1)
                        l2.y2 = PARY(1)
                    End If
                    DIS1 = Sqrt((l2.x1 - l2.x2) * (l2.x1 - l2.x2) + (l2.y1 - l2.y2) * (l2.y1 - l2.y2))
                ElseIf SS(RPT) = 2 Then
                    ' Each angle is brought into 0 to 2π with a single step, for example -0.5
                    ' becomes about 5.783. Values must therefore start within -2π to 4π.
                    If ts(RPT).R(3) < 0.0# Then ts(RPT).R(3) = ts(RPT).R(3) + PI * 2
                    If ts(RPT).R(3) > PI * 2 Then ts(RPT).R(3) = ts(RPT).R(3) - PI * 2
                    If ts(RPT).R(4) < 0.0# Then ts(RPT).R(4) = ts(RPT).R(4) + PI * 2
                    If ts(RPT).R(4) > PI * 2 Then ts(RPT).R(4) = ts(RPT).R(4) - PI * 2
                    ' COM_MinCinR measures the arc inside the circle and fills l2.
                    DIS1 = COM_MinCinR(LPX, LPY, RAD, ts(RPT), l2)
                Else
                    ' For a point, the clearance is the radius less the point's distance from the
                    ' centre; for example, radius 5 with the point at (3,4) from the centre gives
                    ' 0. l2 runs from the nearer crossing to the point.
                    DIS1 = RAD - Sqrt((LPX - ts(RPT).R(0)) * (LPX - ts(RPT).R(0)) + (LPY - ts(RPT).R(1)) * (LPY - ts(RPT).R(1)))
                    PSCcrscl(LPX, LPY, RAD, LPX, LPY, ts(RPT).R(0), ts(RPT).R(1), 0, PARX(0), PARY(0), PARX(1), PARY(1), ArcSA, ArcEA)
                    If Abs(ts(RPT).R(0) - PARX(0)) + Abs(ts(RPT).R(1) - PARY(0)) < Abs(ts(RPT).R(0) - PARX(1)) + Abs(ts(RPT).R(1) - PARY(1)) Then
                        l2.x1 = PARX(0)
                        l2.y1 = PARY(0)
                    Else
                        l2.x1 = PARX(1)
                        l2.y1 = PARY(1)
                    End If
                    l2.x2 = ts(RPT).R(0)
                    l2.y2 = ts(RPT).R(1)
                End If
                ' OY2 > 1 means slot 0 had an outline of several elements; it is copied back
                ' into ts1 so the search below uses it.
                If OY2 > 1 Then
                    RPT = 0
                    ' When slot 0's outline has several elements, RAD loses WIDX(1) and that
                    ' outline is searched. Otherwise RAD loses WIDX(0), and ts1, still holding
                    ' slot 1's outline from the loop above, is searched with MJ as its count.
                    RAD -= WIDX(1)
                    MJ = OY2
                    DoReDim(ts1, OY2, False)
                    For RPT2 = 0 To MJ - 1
                        ts1(RPT2) = ononen(RPT2)
                    Next
                    JDCR(1) = WIDX(0)
                Else
                    RPT = 1
                    RAD -= WIDX(0)
                    JDCR(1) = WIDX(1)
                End If
                ' 100000 is the starting value for the nearest-element search.
                DIS2 = 100000
                ' For a line or arc, the outline element crossed by the measuring line is
                ' chosen. For a point, the element nearest the slot's pick point is chosen.
                If SS(RPT) = 1 Or SS(RPT) = 2 Then
                    If SS(RPT) = 1 Then
                        MAXR = l2.x2
                        NB = l2.y2
                    Else
                        MAXR = l2.x1
                        NB = l2.y1
                    End If
                    For RPT2 = 0 To MJ - 1
                        If ts1(RPT2).TYP = 0 Then
                            WW3 = CInt(ts1(RPT2).R(0) * 100000)
                            WW4 = CInt(ts1(RPT2).R(1) * 100000)
                            WW5 = CInt(ts1(RPT2).R(2) * 100000)
                            WW2 = CInt(ts1(RPT2).R(3) * 100000)
                            ' PSCcrsll tests one outline segment against the measuring line in
                            ' 0.00001 units. The first element it reports as crossing, with result
                            ' 1, is taken, and the search stops there.
                            If PSCcrsll(WW3, WW4, WW5, WW2, 1, CInt(l2.x1 * 100000), CInt(l2.y1 * 100000), CInt(l2.x2 * 100000), CInt(l2.y2 * 100000), 1, X1, Y1) = 1 Then
                                OY2 = RPT2
                                Exit For
                            End If
                        Else
                            ' Arc angles are brought into 0 to 2π before PSCcrsal sees them.
                            If ts1(RPT2).R(3) < 0.0# Then ts1(RPT2).R(3) = ts1(RPT2).R(3) + PI * 2
                            If ts1(RPT2).R(3) > PI * 2 Then ts1(RPT2).R(3) = ts1(RPT2).R(3) - PI * 2
                            If ts1(RPT2).R(4) < 0.0# Then ts1(RPT2).R(4) = ts1(RPT2).R(4) + PI * 2
                            If ts1(RPT2).R(4) > PI * 2 Then ts1(RPT2).R(4) = ts1(RPT2).R(4) - PI * 2
                            WW3 = CInt(ts1(RPT2).R(0) * 100000)
                            WW4 = CInt(ts1(RPT2).R(1) * 100000)
                            WW5 = CInt(ts1(RPT2).R(2) * 100000)
                            If PSCcrsal(WW3, WW4, WW5, 0, ts1(RPT2).R(3), ts1(RPT2).R(4), CInt(l2.x1 * 100000), CInt(l2.y1 * 100000), CInt(l2.x2 * 100000), CInt(l2.y2 * 100000), 1, X1, Y1, X2, Y2, ArcSA, ArcEA) = 1 Then
                                OY2 = RPT2
                                Exit For
                            End If
                        End If
                    Next
                Else
                    If RPT = 0 Then
                        MAXR = Fpx
                        NB = Fpy
                    Else
                        MAXR = Spx
                        NB = Spy
                    End If
                    p1.X = MAXR
                    p1.Y = NB
                    ' CP(0) is overwritten with the pick point for COM_MinPtoR, so after this it
                    ' no longer holds slot 0's centre.
                    CP(0).X = MAXR
                    CP(0).Y = NB
                    For RPT2 = 0 To MJ - 1
                        If ts1(RPT2).TYP = 0 Then
                            l1.x1 = ts1(RPT2).R(0)
                            l1.y1 = ts1(RPT2).R(1)
                            l1.x2 = ts1(RPT2).R(2)
                            l1.y2 = ts1(RPT2).R(3)
                            DIS3 = COM_MinPtoL(p1, l1, l3)
                        Else
                            If ts1(RPT2).R(3) < 0.0# Then ts1(RPT2).R(3) = ts1(RPT2).R(3) + PI * 2
                            If ts1(RPT2).R(3) > PI * 2 Then ts1(RPT2).R(3) = ts1(RPT2).R(3) - PI * 2
                            If ts1(RPT2).R(4) < 0.0# Then ts1(RPT2).R(4) = ts1(RPT2).R(4) + PI * 2
                            If ts1(RPT2).R(4) > PI * 2 Then ts1(RPT2).R(4) = ts1(RPT2).R(4) - PI * 2
                            DIS3 = COM_MinPtoR(CP(0), ts1(RPT2), l3)
                        End If
                        If DIS3 < DIS2 Then
                            DIS2 = DIS3
                            OY2 = RPT2
                        End If
                    Next
                End If
                ' Clearance is RAD minus the centre's distance to the element's farther end,
                ' for example RAD 5 with the far end at 4.2 gives 0.8.
                If ts1(OY2).TYP = 0 Then
                    DIS3 = Sqrt((LPX - ts1(OY2).R(0)) * (LPX - ts1(OY2).R(0)) + (LPY - ts1(OY2).R(1)) * (LPY - ts1(OY2).R(1)))
                    DIS4 = Sqrt((LPX - ts1(OY2).R(2)) * (LPX - ts1(OY2).R(2)) + (LPY - ts1(OY2).R(3)) * (LPY - ts1(OY2).R(3)))
                    If DIS3 > DIS4 Then
                        MAXR = ts1(OY2).R(0)
                        NB = ts1(OY2).R(1)
                        ' L2DW is the distance from that farther end out to the circle's edge.
                        L2DW = RAD - DIS3
                    Else
                        MAXR = ts1(OY2).R(2)
                        NB = ts1(OY2).R(3)
                        L2DW = RAD - DIS4
                    End If
                    DWDX = MAXR
                    DWDY = NB
                    DIS2 = L2DW
                Else
                    If ts1(OY2).R(3) < 0.0# Then ts1(OY2).R(3) = ts1(OY2).R(3) + PI * 2
                    If ts1(OY2).R(3) > PI * 2 Then ts1(OY2).R(3) = ts1(OY2).R(3) - PI * 2
                    If ts1(OY2).R(4) < 0.0# Then ts1(OY2).R(4) = ts1(OY2).R(4) + PI * 2
                    If ts1(OY2).R(4) > PI * 2 Then ts1(OY2).R(4) = ts1(OY2).R(4) - PI * 2
                    ' For an arc element, COM_MinCinR gives the clearance, and l3's start is taken
                    ' as the element point.
                    DIS2 = COM_MinCinR(LPX, LPY, RAD, ts1(OY2), l3)
                    DWDX = l3.x1
                    DWDY = l3.y1
                End If
                ' With LenOP(1) checked, the line runs from that element point outwards to the
                ' circle.
                If LenOP(1).Checked Then
                    ' The ray from the centre through that element point is cut with the circle.
                    ' The crossing nearer the element point ends the new line.
                    PSCcrscl(LPX, LPY, RAD, LPX, LPY, DWDX, DWDY, 0, PARX(0), PARY(0), PARX(1), PARY(1), ArcSA, ArcEA)
                    If Abs(DWDX - PARX(0)) + Abs(DWDY - PARY(0)) < Abs(DWDX - PARX(1)) + Abs(DWDY - PARY(1)) Then
                        l5.x2 = PARX(0)
                        l5.y2 = PARY(0)
                    Else
                        l5.x2 = PARX(1)
                        l5.y2 = PARY(1)
                    End If
                    l5.x1 = DWDX
                    l5.y1 = DWDY
                    l2 = l5
                End If
            End If
        Else
            ' l2's ends are converted to integer 0.00001 units. CInt raises an OverflowException
            ' if a coordinate lies outside about plus or minus 21474.836.
            WW3 = CInt(l2.x1 * 100000)
            WW4 = CInt(l2.y1 * 100000)
            WW5 = CInt(l2.x2 * 100000)
            WW2 = CInt(l2.y2 * 100000)
            ' Concentric arcs found above: the clearance is the ray line less both half
            ' widths, and a gap below 0.00001 collapses the drawn line.
            If SS(0) = 2 And SS(1) = 2 And cdc = 1 Then
                l5 = l2
                ' Without LenOP(1), this case does not set DIS2 and leaves l2 as built above.
                If LenOP(1).Checked Then
                    If COM_LINECV(l5, -WIDX(0), -WIDX(1)) < 0 Then
                        l5.x2 = l5.x1
                        l5.y2 = l5.y1
                        DIS2 = 0.0#
                    Else
                        DIS2 = DIS1 - WIDX(0) - WIDX(1)
                    End If
                    l2.x1 = l5.x1
                    l2.y1 = l5.y1
                    l2.x2 = l5.x2
                    l2.y2 = l5.y2
                    ' l5 is collapsed after l2 has been copied from it, so this does not change
                    ' l2.
                    If DIS2 < 0.00001 Then
                        l5.x1 = l5.x2
                        l5.y1 = l5.y2
                    End If
                End If
            Else
                For RPT = 0 To 1
                    ' Points and circles are turned into outline input: circles keep their
                    ' radius as SS 3, and others pass DCR plus ROU when LPAR is 15.
                    If SS(RPT) = 0 Or SS(RPT) = 3 Then
                        ts(RPT).R(0) = CP(RPT).X
                        ts(RPT).R(1) = CP(RPT).Y
                        If JDCR(RPT) > 0 Then
                            SS(RPT) = 3
                            ts(RPT).R(2) = JDCR(RPT)
                        Else
                            ts(RPT).R(2) = DCR(RPT)
                            If LPAR(RPT) = 15 Then
                                ts(RPT).R(3) = ROU(RPT)
                            End If
                        End If
                    End If
                    If RPT = 0 Then
                        ' In this branch ts1 holds slot 0's outline and ononen slot 1's, the
                        ' reverse of the overlap branch above.
                        SCNT(RPT) = GetOutLineCnt(SS(RPT), LPAR(RPT), WIDX(RPT) * 2, WIDY(RPT) * 2, ts(RPT))
                        DoReDim(ts1, SCNT(RPT), False)
                        GetOutLine(LPAR(RPT), WIDX(RPT) * 2, WIDY(RPT) * 2, ROU(RPT), SS(RPT), ts(RPT), ts1, SCNT(RPT))
                    Else
                        SCNT(RPT) = GetOutLineCnt(SS(RPT), LPAR(RPT), WIDX(RPT) * 2, WIDY(RPT) * 2, ts(RPT))
                        DoReDim(ononen, SCNT(RPT), False)
                        GetOutLine(LPAR(RPT), WIDX(RPT) * 2, WIDY(RPT) * 2, ROU(RPT), SS(RPT), ts(RPT), ononen, SCNT(RPT))
                    End If
                Next
                ' Separate features (distance over 0.0009): all outline pairs are tried. ts(0)
                ' and ts(1) are reused as scratch here, so the slot descriptions are gone
                ' after this loop. Outline TYP 0 is a segment, 1 an arc, and 2 a circle with
                ' centre R(0), R(1) and radius R(2).
                If Abs(DIS1) > 0.0009 Then
                    ' DIS2 starts at 99999, so the first pair tried replaces it.
                    DIS2 = 99999
                    For RPT = 0 To SCNT(0) - 1
                        irc = 0
                        ' The current elements, TYP and R(0) to R(4), are copied into ts(0) and
                        ' ts(1) so the pair routines can take them as CalcType values.
                        ts(0).TYP = ts1(RPT).TYP
                        For MJ = 0 To 4
                            ts(0).R(MJ) = ts1(RPT).R(MJ)
                        Next
                        For RPT2 = 0 To SCNT(1) - 1
                            ts(1).TYP = ononen(RPT2).TYP
                            For MJ = 0 To 4
                                ts(1).R(MJ) = ononen(RPT2).R(MJ)
                            Next
                            ' Each pair is measured by the routine for its TYP combination, and l4
                            ' receives the connecting line.
                            If ts(0).TYP = 0 And ts(1).TYP = 0 Then
                                l1.x1 = ts(0).R(0)
                                l1.y1 = ts(0).R(1)
                                l1.x2 = ts(0).R(2)
                                l1.y2 = ts(0).R(3)
                                l3.x1 = ts(1).R(0)
                                l3.y1 = ts(1).R(1)
                                l3.x2 = ts(1).R(2)
                                l3.y2 = ts(1).R(3)
                                DIS3 = COM_MinLtoL(l1, l3, l4)
                            ElseIf ts(0).TYP = 0 And ts(1).TYP = 1 Or ts(0).TYP = 1 And ts(1).TYP = 0 Then
                                If ts(0).TYP = 0 Then
                                    ' cdc names the segment and cdo the arc, so the same call
                                    ' handles either order.
                                    cdc = 0
                                    cdo = 1
                                Else
                                    cdc = 1
                                    cdo = 0
                                End If
                                l1.x1 = ts(cdc).R(0)
                                l1.y1 = ts(cdc).R(1)
                                l1.x2 = ts(cdc).R(2)
                                l1.y2 = ts(cdc).R(3)
                                DIS3 = COM_MinLtoR(l1, ts(cdo), l4)
                            ElseIf ts(0).TYP = 1 And ts(1).TYP = 1 Then
                                DIS3 = COM_MinRtoR(ts(0), ts(1), l4)
                            ElseIf ts(0).TYP = 0 And ts(1).TYP = 2 Or ts(0).TYP = 2 And ts(1).TYP = 0 Then
                                If ts(0).TYP = 0 Then
                                    cdc = 0
                                    cdo = 1
                                Else
                                    cdc = 1
                                    cdo = 0
                                End If
                                l1.x1 = ts(cdc).R(0)
                                l1.y1 = ts(cdc).R(1)
                                l1.x2 = ts(cdc).R(2)
                                l1.y2 = ts(cdc).R(3)
                                p1.X = ts(cdo).R(0)
                                p1.Y = ts(cdo).R(1)
                                ' The circle's radius is taken off the centre-to-segment distance,
                                ' and l4 is shortened by it through COM_LINECV. A negative
                                ' COM_LINECV result collapses l4 and sets the clearance to 0.
                                DIS3 = COM_MinPtoL(p1, l1, l4) - ts(cdo).R(2)
                                If COM_LINECV(l4, -ts(cdo).R(2), 0) < 0 Then
                                    l4.x2 = l4.x1
                                    l4.y2 = l4.y1
                                    DIS3 = 0.0#
                                End If
                            ElseIf ts(0).TYP = 1 And ts(1).TYP = 2 Or ts(0).TYP = 2 And ts(1).TYP = 1 Then
                                If ts(0).TYP = 1 Then
                                    ' Here cdc names the arc and cdo the circle.
                                    cdc = 0
                                    cdo = 1
                                Else
                                    cdc = 1
                                    cdo = 0
                                End If
                                CP(0).X = ts(cdo).R(0)
                                CP(0).Y = ts(cdo).R(1)
                                l4.x1 = 0.0#
                                l4.y1 = 0.0#
                                l4.x2 = 0.0#
                                l4.y2 = 0.0#
                                DIS3 = COM_MinPtoR(CP(0), ts(cdc), l4) - ts(cdo).R(2)
                                ' When the circle is centred on the arc's centre, the line follows
                                ' the ray from that centre through the arc slot's pick point. It
                                ' runs from the circle crossing nearer the pick point to the arc
                                ' crossing.
                                If Sqrt((CP(0).X - ts(cdc).R(0)) * (CP(0).X - ts(cdc).R(0)) + (CP(0).Y - ts(cdc).R(1)) * (CP(0).Y - ts(cdc).R(1))) < 0.0001 Then
                                    If cdc = 0 Then
                                        LPX = Fpx
                                        LPY = Fpy
                                    Else
                                        LPX = Spx
                                        LPY = Spy
                                    End If
                                    MJ = PSCcrsal(CLng(CP(0).X * 100000), CLng(CP(0).Y * 100000), CLng(ts(cdo).R(2) * 100000), 0, 0, PI * 2, CLng(CP(0).X * 100000), CLng(CP(0).Y * 100000), CLng(LPX * 100000), CLng(LPY * 100000), 0, X1, Y1, X2, Y2, ArcSA, ArcEA)
                                    If MJ > 0 Then
                                        ' These comparisons are made in 0.00001 units, because X1,
                                        ' Y1, X2 and Y2 come back from PSCcrsal scaled.
                                        If Abs(LPX * 100000 - X1) + Abs(LPY * 100000 - Y1) < Abs(LPX * 100000 - X2) + Abs(LPY * 100000 - Y2) Then
                                            l4.x1 = X1 / 100000
                                            l4.y1 = Y1 / 100000
                                        Else
                                            l4.x1 = X2 / 100000
                                            l4.y1 = Y2 / 100000
                                        End If
                                    End If
                                    MJ = PSCcrsal(CLng(ts(cdc).R(0) * 100000), CLng(ts(cdc).R(1) * 100000), CLng(ts(cdc).R(2) * 100000), 0, ts(cdc).R(3), ts(cdc).R(4), CLng(CP(0).X * 100000), CLng(CP(0).Y * 100000), CLng(LPX * 100000), CLng(LPY * 100000), 0, X1, Y1, X2, Y2, ArcSA, ArcEA)
                                    If MJ = 1 Then
                                        l4.x2 = X1 / 100000
                                        l4.y2 = Y1 / 100000
                                    ElseIf Abs(LPX * 100000 - X1) + Abs(LPY * 100000 - Y1) < Abs(LPX * 100000 - X2) + Abs(LPY * 100000 - Y2) Then
                                        l4.x2 = X1 / 100000
                                        l4.y2 = Y1 / 100000
                                    Else
                                        l4.x2 = X2 / 100000
                                        l4.y2 = Y2 / 100000
                                    End If
                                ElseIf COM_LINECV(l4, -ts(cdo).R(2), 0) < 0 Then
                                    l4.x2 = l4.x1
                                    l4.y2 = l4.y1
                                    DIS3 = 0.0#
                                End If
                            ElseIf ts(0).TYP = 2 And ts(1).TYP = 2 Then
                                ' Two round outline elements: the clearance comes from the
                                ' centre measurement already held in l2 and DIS1.
                                DIS3 = DIS1 - WIDX(0) - WIDX(1)
                                ' l4 is copied from the measuring line l2 and shortened by both
                                ' half widths.
                                l4.x1 = l2.x1
                                l4.y1 = l2.y1
                                l4.x2 = l2.x2
                                l4.y2 = l2.y2
                                If COM_LINECV(l4, -WIDX(0), -WIDX(1)) < 0 Then
                                    l4.x2 = l4.x1
                                    l4.y2 = l4.y1
                                End If
                            End If
                            ' Only a strictly smaller clearance replaces the kept one, so ties
                            ' keep the earlier pair and its line in l5.
                            If DIS2 > DIS3 Then
                                DIS2 = DIS3
                                l5 = l4
                            End If
                        Next
                    Next
                    ' PNO is not assigned on this path, so both indexes are 0 and the first
                    ' outline elements are compared. If those two are parallel, the line is
                    ' moved sideways to pass through (Fpx, Fpy).
                    If ts1(PNO(0)).TYP = 0 And ononen(PNO(1)).TYP = 0 And PSCangle(ts1(PNO(0)).R(0), ts1(PNO(0)).R(1), ts1(PNO(0)).R(2), ts1(PNO(0)).R(3)) = PSCangle(ononen(PNO(1)).R(0), ononen(PNO(1)).R(1), ononen(PNO(1)).R(2), ononen(PNO(1)).R(3)) Then
                        p1.X = Fpx
                        p1.Y = Fpy
                        ' DIS3 is the pick point's distance from l5, used as the amount to slide
                        ' the line. l4 then takes l5's ends, and the COM_MinPtoL output in it is
                        ' discarded.
                        DIS3 = COM_MinPtoL(p1, l5, l4)
                        l4 = l5
                        ' The sign of this cross product tells which side of l4 the pick point
                        ' lies on. For example, l4 from (0,0) to (1,0) and a point at (0.5, 1)
                        ' give 1 × 1 - 0 × 0.5 = 1, so RPT = 1.
                        If (l4.x2 - l4.x1) * (p1.Y - l4.y1) - (l4.y2 - l4.y1) * (p1.X - l4.x1) > 0 Then
                            RPT = 1
                        Else
                            RPT = -1
                        End If
                        ' PSCmvline moves the line sideways by DIS3, with RPT choosing the side.
                        PSCmvline(l4.x1, l4.y1, l4.x2, l4.y2, DIS3, RPT)
                        p1.X = l4.x1
                        p1.Y = l4.y1
                        l3.x1 = ts1(PNO(0)).R(0)
                        l3.y1 = ts1(PNO(0)).R(1)
                        l3.x2 = ts1(PNO(0)).R(2)
                        l3.y2 = ts1(PNO(0)).R(3)
                        ' DIS3 and DIS4 are the moved line's end distances from the first outline
                        ' element. The test below compares them with = against 0 and DIS2, with no
                        ' tolerance.
                        DIS3 = COM_MinPtoL(p1, l3, l6)
                        p1.X = l4.x2
                        p1.Y = l4.y2
                        DIS4 = COM_MinPtoL(p1, l3, l6)
                        ' The moved line is kept only if one end lies on the first outline
                        ' element and the other lies at the clearance distance from it.
                        ' Otherwise l5 is moved through (Spx, Spy) instead.
                        If DIS3 = 0.0# And DIS4 = DIS2 Or DIS3 = DIS2 And DIS4 = 0.0# Then
                            l5 = l4
                        Else
                            p1.X = Spx
                            p1.Y = Spy
                            DIS3 = COM_MinPtoL(p1, l5, l4)
                            If (l5.x2 - l5.x1) * (p1.Y - l5.y1) - (l5.y2 - l5.y1) * (p1.X - l5.x1) > 0 Then
                                RPT = 1
                            Else
                                RPT = -1
                            End If
                            ' This moves l5 itself rather than the copy in l4.
                            PSCmvline(l5.x1, l5.y1, l5.x2, l5.y2, DIS3, RPT)
                        End If
                    End If
                Else
                    ' Touching or overlapping features (distance up to 0.0009): each side uses
                    ' the outline element nearest its own pick point, (Fpx, Fpy) for slot 0
                    ' and (Spx, Spy) for slot 1. DIS4 starts at 9999 as the search limit.
                    If SCNT(0) > 1 Then
                        PNO(0) = 0
                        DIS4 = 9999
                        For RPT = 0 To SCNT(0) - 1
                            If ts1(RPT).TYP = 0 Then
                                p1.X = Fpx
                                p1.Y = Fpy
                                l5.x1 = ts1(RPT).R(0)
                                l5.y1 = ts1(RPT).R(1)
                                l5.x2 = ts1(RPT).R(2)
                                l5.y2 = ts1(RPT).R(3)
                                DIS3 = COM_MinPtoL(p1, l5, l4)
                            ElseIf ts1(RPT).TYP = 1 Then
                                CP(0).X = Fpx
                                CP(0).Y = Fpy
                                DIS3 = COM_MinPtoR(CP(0), ts1(RPT), l4)
                            Else
                                ' For a circle element, the distance is the pick point's distance
                                ' from the rim, taken as an absolute value.
                                DIS3 = Abs(Sqrt((Fpx - ts1(RPT).R(0)) * (Fpx - ts1(RPT).R(0)) + (Fpy - ts1(RPT).R(1)) * (Fpy - ts1(RPT).R(1))) - ts1(RPT).R(2))
                            End If
                            ' Only a strictly nearer element replaces PNO(0), so ties keep the
                            ' first one.
                            If DIS4 > DIS3 Then
                                DIS4 = DIS3
                                PNO(0) = RPT
                            End If
                        Next
                    Else
                        PNO(0) = 0
                    End If
                    If SCNT(1) > 1 Then
                        PNO(1) = 0
                        DIS4 = 9999
                        For RPT = 0 To SCNT(1) - 1
                            If ononen(RPT).TYP = 0 Then
                                p1.X = Spx
                                p1.Y = Spy
                                l5.x1 = ononen(RPT).R(0)
                                l5.y1 = ononen(RPT).R(1)
                                l5.x2 = ononen(RPT).R(2)
                                l5.y2 = ononen(RPT).R(3)
                                DIS3 = COM_MinPtoL(p1, l5, l4)
                            ElseIf ononen(RPT).TYP = 1 Then
                                CP(0).X = Spx
                                CP(0).Y = Spy
                                DIS3 = COM_MinPtoR(CP(0), ononen(RPT), l4)
                            Else
                                DIS3 = Abs(Sqrt((Spx - ononen(RPT).R(0)) * (Spx - ononen(RPT).R(0)) + (Spy - ononen(RPT).R(1)) * (Spy - ononen(RPT).R(1))) - ononen(RPT).R(2))
                            End If
                            If DIS4 > DIS3 Then
                                DIS4 = DIS3
                                PNO(1) = RPT
                            End If
                        Next
                    Else
                        PNO(1) = 0
                    End If
                    ' The two chosen elements are measured by the routine for their TYP pair, with
                    ' the connecting line in l5 and the clearance in DIS2.
                    If ts1(PNO(0)).TYP = 0 And ononen(PNO(1)).TYP = 0 Then
                        l1.x1 = ts1(PNO(0)).R(0)
                        l1.y1 = ts1(PNO(0)).R(1)
                        l1.x2 = ts1(PNO(0)).R(2)
                        l1.y2 = ts1(PNO(0)).R(3)
                        l3.x1 = ononen(PNO(1)).R(0)
                        l3.y1 = ononen(PNO(1)).R(1)
                        l3.x2 = ononen(PNO(1)).R(2)
                        l3.y2 = ononen(PNO(1)).R(3)
                        DIS2 = COM_MinLtoL(l1, l3, l5)
                        ' Exactly equal direction angles: the line is moved through (Fpx, Fpy)
                        ' as above.
                        If PSCangle(l1.x1, l1.y1, l1.x2, l1.y2) = PSCangle(l3.x1, l3.y1, l3.x2, l3.y2) Then
                            p1.X = Fpx
                            p1.Y = Fpy
                            DIS4 = COM_MinPtoL(p1, l5, l4)
                            If (l5.x2 - l5.x1) * (p1.Y - l5.y1) - (l5.y2 - l5.y1) * (p1.X - l5.x1) > 0 Then
                                RPT = 1
                            Else
                                RPT = -1
                            End If
                            PSCmvline(l5.x1, l5.y1, l5.x2, l5.y2, DIS4, RPT)
                        End If
                    ElseIf ts1(PNO(0)).TYP = 0 And ononen(PNO(1)).TYP = 1 Or ts1(PNO(0)).TYP = 1 And ononen(PNO(1)).TYP = 0 Then
                        If ts1(PNO(0)).TYP = 0 Then
                            l1.x1 = ts1(PNO(0)).R(0)
                            l1.y1 = ts1(PNO(0)).R(1)
                            l1.x2 = ts1(PNO(0)).R(2)
                            l1.y2 = ts1(PNO(0)).R(3)
                            DIS2 = COM_MinLtoR(l1, ononen(PNO(1)), l5)
                        Else
                            l1.x1 = ononen(PNO(1)).R(0)
                            l1.y1 = ononen(PNO(1)).R(1)
                            l1.x2 = ononen(PNO(1)).R(2)
                            l1.y2 = ononen(PNO(1)).R(3)
                            DIS2 = COM_MinLtoR(l1, ts1(PNO(0)), l5)
                        End If
                    ElseIf ts1(PNO(0)).TYP = 1 And ononen(PNO(1)).TYP = 1 Then
                        DIS2 = COM_MinRtoR(ts1(PNO(0)), ononen(PNO(1)), l5)
                    ElseIf ts1(PNO(0)).TYP = 0 And ononen(PNO(1)).TYP = 2 Or ts1(PNO(0)).TYP = 2 And ononen(PNO(1)).TYP = 0 Then
                        If ts1(PNO(0)).TYP = 0 Then
                            l1.x1 = ts1(PNO(0)).R(0)
                            l1.y1 = ts1(PNO(0)).R(1)
                            l1.x2 = ts1(PNO(0)).R(2)
                            l1.y2 = ts1(PNO(0)).R(3)
                            p1.X = ononen(PNO(1)).R(0)
                            p1.Y = ononen(PNO(1)).R(1)
                            DIS3 = ononen(PNO(1)).R(2)
                        Else
                            l1.x1 = ononen(PNO(1)).R(0)
                            l1.y1 = ononen(PNO(1)).R(1)
                            l1.x2 = ononen(PNO(1)).R(2)
                            l1.y2 = ononen(PNO(1)).R(3)
                            p1.X = ts1(PNO(0)).R(0)
                            p1.Y = ts1(PNO(0)).R(1)
                            DIS3 = ts1(PNO(0)).R(2)
                        End If
                        ' The circle's radius is taken off the distance. COM_LINECV is called here
                        ' with the radius as a positive value, where the separated case passes it
                        ' negated.
                        DIS2 = COM_MinPtoL(p1, l1, l5) - DIS3
                        COM_LINECV(l5, DIS3, 0)
                    ElseIf ts1(PNO(0)).TYP = 1 And ononen(PNO(1)).TYP = 2 Or ts1(PNO(0)).TYP = 2 And ononen(PNO(1)).TYP = 1 Then
                        If ts1(PNO(0)).TYP = 1 Then
                            ts(0) = ts1(PNO(0))
                            CP(0).X = ononen(PNO(1)).R(0)
                            CP(0).Y = ononen(PNO(1)).R(1)
                            DIS3 = ononen(PNO(1)).R(2)
                            cdc = 0
                        Else
                            ts(0) = ononen(PNO(1))
                            CP(0).X = ts1(PNO(0)).R(0)
                            CP(0).Y = ts1(PNO(0)).R(1)
                            DIS3 = ts1(PNO(0)).R(2)
                            cdc = 1
                        End If
                        ' l5 is cleared before COM_MinPtoR fills it.
                        l5.x1 = 0.0#
                        l5.y1 = 0.0#
                        l5.x2 = 0.0#
                        l5.y2 = 0.0#
                        DIS2 = COM_MinPtoR(CP(0), ts(0), l5) - DIS3
                        COM_LINECV(l5, DIS3, 0)
                        ' The pick point for the ray follows which side is the arc: (Fpx, Fpy)
                        ' when the arc is from ts1, and (Spx, Spy) otherwise.
                        If cdc = 0 Then
                            LPX = Fpx
                            LPY = Fpy
                        Else
                            LPX = Spx
                            LPY = Spy
                        End If
                        MJ = PSCcrsal(CLng(CP(0).X * 100000), CLng(CP(0).Y * 100000), CLng(DIS3 * 100000), 0, 0, PI * 2, CLng(CP(0).X * 100000), CLng(CP(0).Y * 100000), CLng(LPX * 100000), CLng(LPY * 100000), 0, X1, Y1, X2, Y2, ArcSA, ArcEA)
                        If MJ > 0 Then
                            If Abs(LPX * 100000 - X1) + Abs(LPY * 100000 - Y1) < Abs(LPX * 100000 - X2) + Abs(LPY * 100000 - Y2) Then
                                l5.x1 = X1 / 100000
                                l5.y1 = Y1 / 100000
                            Else
                                l5.x1 = X2 / 100000
                                l5.y1 = Y2 / 100000
                            End If
                        End If
                        MJ = PSCcrsal(CLng(ts(0).R(0) * 100000), CLng(ts(0).R(1) * 100000), CLng(ts(0).R(2) * 100000), 0, ts(0).R(3), ts(0).R(4), CLng(CP(0).X * 100000), CLng(CP(0).Y * 100000), CLng(LPX * 100000), CLng(LPY * 100000), 0, X1, Y1, X2, Y2, ArcSA, ArcEA)
                        If MJ = 1 Then
                            l5.x2 = X1 / 100000
                            l5.y2 = Y1 / 100000
                        ElseIf Abs(LPX * 100000 - X1) + Abs(LPY * 100000 - Y1) < Abs(LPX * 100000 - X2) + Abs(LPY * 100000 - Y2) Then
                            l5.x2 = X1 / 100000
                            l5.y2 = Y1 / 100000
                        Else
                            l5.x2 = X2 / 100000
                            l5.y2 = Y2 / 100000
                        End If
                    ElseIf ts1(PNO(0)).TYP = 2 And ononen(PNO(1)).TYP = 2 Then
                        ' Two circle outlines: the clearance is the difference of their radii,
                        ' drawn along the ray from the first circle's centre towards (Fpx,
                        ' Fpy).
                        DIS2 = Abs(ts1(PNO(0)).R(2) - ononen(PNO(1)).R(2))
                        ' Radii within 0.001 of each other leave l5 as it was.
                        If DIS2 > 0.001 Then
                            LPX = ts1(PNO(0)).R(0)
                            LPY = ts1(PNO(0)).R(1)
                            DIS4 = ts1(PNO(0)).R(2)
                            RPT = PSCcrscl(LPX, LPY, DIS4, LPX, LPY, Fpx, Fpy, 0, PARX(0), PARY(0), PARX(1), PARY(1), ArcSA, ArcEA)
                            If Abs(Fpx - PARX(0)) + Abs(Fpy - PARY(0)) > Abs(Fpx - PARX(1)) + Abs(Fpy - PARY(1)) Then
                                l5.x1 = PARX(1)
                                l5.y1 = PARY(1)
                            Else
                                l5.x1 = PARX(0)
                                l5.y1 = PARY(0)
                            End If
                            DIS4 = ononen(PNO(1)).R(2)
                            RPT = PSCcrscl(LPX, LPY, DIS4, LPX, LPY, Fpx, Fpy, 0, PARX(0), PARY(0), PARX(1), PARY(1), ArcSA, ArcEA)
                            If Abs(Fpx - PARX(0)) + Abs(Fpy - PARY(0)) > Abs(Fpx - PARX(1)) + Abs(Fpy - PARY(1)) Then
                                l5.x2 = PARX(1)
                                l5.y2 = PARY(1)
                            Else
                                l5.x2 = PARX(0)
                                l5.y2 = PARY(0)
                            End If
                        End If
                    End If
                End If
                ' With LenOP(1) checked, the clearance line replaces the distance line, and a
                ' gap under 0.00001 shrinks to a point.
                If LenOP(1).Checked Then
                    If DIS2 < 0.00001 Then
                        l5.x1 = l5.x2
                        l5.y1 = l5.y2
                    End If
                    l2.x1 = l5.x1
                    l2.y1 = l5.y1
                    l2.x2 = l5.x2
                    l2.y2 = l5.y2
                End If
            End If
        End If

' All paths meet here with l2 as the measuring line, DIS1 as the distance and DIS2 as the
' clearance. wx(0), wy(0) take l2's end and wx(1), wy(1) its start, for the blinking line.
EXITSUB:
        ' LPX and LPY are reused here for l2's end, and DWDX and DWDY for its start.
        LPX = l2.x2
        LPY = l2.y2
        DWDX = l2.x1
        DWDY = l2.y1

        ' A zero distance shows " ---" in LL(0), but the clearance can still show in LL(1). A
        ' clearance of zero or below always shows " ---".
        If DIS1 = 0.0# Then
            LL(0).Text = " ---"
            LL(1).Text = " ---"
            If DIS2 > 0.0# Then
                LL(1).Text = GDS(DIS2)
            Else
                LL(1).Text = " ---"
            End If
        Else
            LL(0).Text = GDS(DIS1)
            If DIS2 > 0.0# Then
                LL(1).Text = GDS(DIS2)
            Else
                LL(1).Text = " ---"
            End If
        End If
        ' D_code goes back to its value on entry.
        D_code = dcode
        ' With DRAG_FF_SW at 1 and the timer running again, the next tick takes the DRAG_FF_SW
        ' branch near the top. It toggles the "BLINK" line between wx(0), wy(0) and wx(1),
        ' wy(1) instead of measuring again.
        DRAG_FF_SW = 1
        wx(0) = LPX
        wy(0) = LPY
        wx(1) = DWDX
        wy(1) = DWDY
        ' LL(2) and LL(3) show the X and Y offsets of the measuring line, for example from
        ' (1,2) to (4,6) they show 3 and 4.
        If Abs(LPX - DWDX) > 0.0# Then
            ' GDS formats each value for its label, and an offset of exactly 0 gives " ---".
            LL(2).Text = GDS(Abs(LPX - DWDX))
        Else
            LL(2).Text = " ---"
        End If
        If Abs(LPY - DWDY) > 0.0# Then
            LL(3).Text = GDS(Abs(LPY - DWDY))
        Else
            LL(3).Text = " ---"
        End If

        Timer2.Enabled = True
    End Sub
End Class
