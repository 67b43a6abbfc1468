' Builds a VRML 2.0 scene of the current drawing window from the shared record tables and shows it
' in the WEB browser control. Load and each Timer1 tick first run KIHON_SET, which sets the scale
' D_BAI, the center D_X0/D_Y0 and the layer heights D_Y, and opens Writer on a fresh temp file
' with the header. They then run TFDT_TO_VRML, which walks the records, emits shapes and closes
' Writer. Each record passes through the shared TFDT to helpers: LAY_COL_and_END_Check picks the
' height string Ys and the color c, W_SET the width w0, and D_XYSET the projected points x1, y1,
' x2, y2 and the clip flags HSW. LINE_SET, ENKO, RINKAKU, RAND_SET and BUHIN_SET write the
' geometry, and an extrusion spine left open is tracked through the value 3 of RANK_SW/RID4_SW.
' The mode buttons set D3_mode, which the next timer rebuild reads.
Imports Microsoft.VisualBasic.Compatibility
Imports Common
Imports DataSetLibrary.FilePackage
Friend Class DISP_3D
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' True while Load runs, so the Resize handler leaves WEB alone until the form is set up; Load
    ''' calls the handler itself at the end.
    ''' </summary>
    Private IsInitializing As Boolean
    ''' <summary>
    ''' Set by KIHON_SET: D_X0/D_Y0 are the drawing coordinates of the window center and D_BAI the
    ''' factor from drawing units to scene units; every projection subtracts the center and
    ''' multiplies by D_BAI.
    ''' </summary>
    Dim D_X0, D_Y0, D_BAI As Single
    ''' <summary>
    ''' Scene height of each layer, indexed by the layer's PNo from 1 up to PL_TBL(0).PNo; filled by
    ''' KIHON_SET and read through Ys.
    ''' </summary>
    Dim D_Y(65) As Single
    ''' <summary>
    ''' Full path of the generated scene file in the temp directory; recreated on every build and
    ''' handed to WEB.Navigate.
    ''' </summary>
    Dim FL_PASS As String

    ''' <summary>
    ''' a holds one double-quote character (set in Load) used to quote VRML strings; sa is a scratch
    ''' line assembled before it is written.
    ''' </summary>
    Dim a, sa As String
    ''' <summary>
    ''' HABA is the slab thickness, 0.2 * D_BAI after KIHON_SET, and HABA2 its half, which becomes
    ''' the half-height of the rectangular cross sections; the end of TFDT_TO_VRML reuses HABA for
    ''' other sizes, so only the next KIHON_SET restores it.
    ''' </summary>
    Dim HABA, HABA2 As Single
    ''' <summary>
    ''' Current diffuse color: red, green and blue in c(1) to c(3) as fractions from 0 to 1; c(0) is
    ''' not used.
    ''' </summary>
    Dim c(3) As Single
    ''' <summary>
    ''' Scene coordinates of the current record: (x1, y1) for the start or center and (x2, y2) for
    ''' the end, where the second value is written as the scene Z.
    ''' </summary>
    Dim x2, x1, y1, y2 As Double
    ''' <summary>
    ''' Current half-width or radius in scene units, set by W_SET or restored from wy(1).
    ''' </summary>
    Dim w0 As Single
    ''' <summary>
    ''' Shape kind from W_SET (DC_TBL typ Mod 16): 1 to 4 produce boxes and 15 takes its size from
    ''' COM_GETCASIZE. The arc loop in TFDT_TO_VRML also uses it as a counter, after which it no
    ''' longer holds that value.
    ''' </summary>
    Dim ty As Short
    ''' <summary>
    ''' Height part of a coordinate, the number with a space on each side, placed between x and z in
    ''' every point written.
    ''' </summary>
    Dim Ys As String
    ''' <summary>
    ''' Per-layer color fractions: the row is the layer PNo and columns 1 to 3 are red, green and
    ''' blue. Set_RandColor fills it and RAND_SET reads it, skipping rows whose rounded sum is zero.
    ''' </summary>
    Dim P_COL(64, 3) As Single
    ''' <summary>
    ''' Box sizes in scene units along X and Z for shapes with ty 1 to 4 or 15, set by W_SET, each
    ''' at least 0.01.
    ''' </summary>
    Dim TYS(1) As Single
    ''' <summary>
    ''' Clip flags from D_XYSET: 0 means the point is inside the window (x in -20..20, z in -35..25)
    ''' and 1 means outside; HSW(0) = 2 means both ends lie beyond the same edge.
    ''' </summary>
    Dim HSW(1) As Short

    ''' <summary>
    ''' Point 0.02 scene units from the previous spine point toward the next one, written just
    ''' before it.
    ''' </summary>
    Dim dx, dy As Single
    ''' <summary>
    ''' Pieces of the crossSection text built from HABA2: SHB is "h," and SHB1 " h]", so the section
    ''' is the closed rectangle (-w0, h), (w0, h), (w0, -h), (-w0, -h), (-w0, h).
    ''' </summary>
    Dim SHB, SHB1 As String
    ''' <summary>
    ''' Scene position of the last spine point written by LINE_SET, from which the next connected
    ''' segment continues; the outline code in TFDT_TO_VRML also uses them as arc centers.
    ''' </summary>
    Dim BX, BY As Double
    ''' <summary>
    ''' Layer number of the last spine point; LAY_COL_and_END_Check compares it with the next
    ''' record's layer to split polylines that change height.
    ''' </summary>
    Dim BZ As Short
    ''' <summary>
    ''' Polygon ring buffers: ZX(k, 0) holds the point count of ring k and ZX/ZY(k, 1..) hold its
    ''' points. They are sized to 11 rings of 4000 points at the start of TFDT_TO_VRML, and RINKAKU
    ''' and ENKO share ring 0.
    ''' </summary>
    Dim ZX(,), ZY(,) As Double

    ''' <summary>
    ''' Scene file writer: opened by KIHON_SET and closed at the end of TFDT_TO_VRML; every geometry
    ''' helper writes through it.
    ''' </summary>
    Private Writer As FileUtility.ReportOut

    ''' <summary>
    ''' 1 when WTHE(0) is nonzero at Load. Then the background is written, records with IID 3 or
    ''' type 13 are left out of the main pass, and the part pass of TFDT_TO_VRML runs.
    ''' </summary>
    Dim Part_Disp As Byte
    ''' <summary>
    ''' Zero in Load. When nonzero, D_BAI is 1, the viewpoints follow the window size, D_XYSET turns
    ''' off end-point clipping and part labels are not written.
    ''' </summary>
    Dim SW40 As Integer

    ''' <summary>
    ''' Flat storage behind the tbl property, filled by PGetRLine2 and also passed to PSCdirct.
    ''' </summary>
    Private _tbl() As Integer

    ''' <summary>
    ''' Reads and writes row N, column R of _tbl with a fixed row length of 7; for example, tbl(2,
    ''' 3) is _tbl(17). An R outside 0 to 6 lands in a neighbouring row.
    ''' </summary>
    Private Property tbl(ByVal N As Integer, ByVal R As Integer) As Integer
        Get
            Return _tbl(N * 7 + R)
        End Get
        Set(ByVal value As Integer)
            _tbl(N * 7 + R) = value
        End Set
    End Property

    ''' <summary>
    ''' Resizes _tbl to an upper bound of (N + 1) * (R + 1). With R = 6, which matches the stride of
    ''' tbl, rows 0 to N can be addressed; Preserve keeps the existing contents.
    ''' </summary>
    Public Sub RedimTbl(ByVal [Preserve] As Boolean, ByVal N As Integer, ByVal R As Integer)
        If [Preserve] Then
            ReDim Preserve _tbl((N + 1) * (R + 1))
        Else
            ReDim _tbl((N + 1) * (R + 1))
        End If
    End Sub

    ''' <summary>
    ''' Computes the scale, center and layer heights from the window CX1..CX2, CY1..CY2 and from
    ''' PL_TBL(0).PNo. It then starts a fresh scene file and writes the header, the navigation type,
    ''' five viewpoints and, in part mode, a background. TFDT_TO_VRML depends on all of this and
    ''' must run after it.
    ''' </summary>
    Public Sub KIHON_SET()
        ' Any runtime error here resumes at the statement after the failing one.
        On Error GoTo EXIT_T

        Dim i, CDD As Short
        Dim Ldat As Integer
        Dim CK0 As Single
        ' CK0 becomes the longer side of the window, the extent that the scene is fitted to.
        If Math.Abs(CX1 - CX2) > Math.Abs(CY1 - CY2) Then
            CK0 = Math.Abs(CX1 - CX2)
        Else
            CK0 = Math.Abs(CY1 - CY2)
        End If
        ' Integer copy of the extent, used as the camera distance when SW40 is set.
        Ldat = CK0
        If SW40 <> 0 Then
            D_BAI = 1
        Else
            ' Scales the longer side to 40 scene units; for example, a 200 by 100 window gives
            ' D_BAI = 0.2, so the x range maps to -20..20.
            D_BAI = 40 / CK0
        End If
        D_X0 = (CX1 + CX2) / 2
        D_Y0 = (CY1 + CY2) / 2
        Dim tbl As P_TBL

        tbl = PL_TBL(0)

        ' Number of layers, which decides how many entries of D_Y are filled.
        CDD = tbl.PNo
        ' With a single layer that layer sits at height 0.
        If CDD = 1 Then
            D_Y(1) = 0
        End If

        ' From here CK0 is the vertical spacing between layers (0.5 scene units per drawing unit)
        ' and HABA the slab thickness.
        CK0 = 0.5 * D_BAI
        HABA = 0.2 * D_BAI
        HABA2 = HABA / 2

        ' The upper half of the layers get positive heights descending from the top and the lower
        ' half negative ones, symmetric about 0 and spaced CK0 apart. Each height is floored to
        ' two decimals, and values under 0.01 become 0. For example, CDD = 4 and D_BAI = 0.2 give
        ' CK0 = 0.1 and heights of about 0.15, 0.05, -0.05 and -0.15.
        For i = 1 To CInt(CDD / 2)
            D_Y(i) = (CDD / 2 - i) * CK0 + CK0 / 2
            D_Y(i) = Int(D_Y(i) * 100) / 100
            If D_Y(i) < 0.01 Then
                D_Y(i) = 0
            End If
        Next i
        For i = CInt(CDD / 2 + 1) To CDD
            D_Y(i) = -(i - CDD / 2 - 1) * CK0 - CK0 / 2
            D_Y(i) = Int(D_Y(i) * 100) / 100
            If Math.Abs(D_Y(i)) < 0.01 Then
                D_Y(i) = 0
            End If
        Next i

        ' The previous file is deleted first so that each build starts from an empty file.
        FL_PASS = PathUtility.TEMP_DIR & "VR1.wrl"
        Call FileUtility.FileDelete(FL_PASS)

        Writer = New FileUtility.ReportOut(FL_PASS, False)

        ' The VRML 2.0 header line, which the format requires as the first line.
        Writer.WriteLine("#VRML V2.0 utf8")
        Writer.WriteLine("#VR1.wrl")
        Writer.WriteLine("WorldInfo {")
        ' a wraps the text in double quotes, as VRML strings require.
        sa = "info [ " & a & "PELRANO One 3D Display process" & a & " ]"
        Writer.WriteLine(sa)
        sa = "title " & a & "PELRANO One" & a
        Writer.WriteLine(sa)
        Writer.WriteLine("}")

        ' EXAMINE navigation for D3_mode 0 or -1, NONE otherwise. Timer1_Tick negates D3_mode
        ' around the rebuild, so modes 0 and 1 arrive here as 0 and -1 and mode 2 as -2.
        If D3_mode = 0 Or D3_mode = -1 Then
            Writer.WriteLine("NavigationInfo { headlight TRUE type " & a & "EXAMINE" & a & " }")
        Else
            Writer.WriteLine("NavigationInfo { headlight TRUE type " & a & "NONE" & a & " }")
        End If

        ' Fixed cameras 30 to 40 units out suit the 40-unit scene; with SW40 set, the distances
        ' come from Ldat instead. Str gives positive numbers a leading space that separates the
        ' fields, which is why the negative positions trim it after a literal minus sign.
        If SW40 = 0 Then
            Writer.WriteLine("DEF FRONT_VIEW Viewpoint {position 0 25 30 orientation -1 0 0 0.6 description " & a & "Front View" & a & "}")
            Writer.WriteLine("DEF TOP_VIEW Viewpoint {position 0 40 0 orientation -1 0 0 1.57 description " & a & "Top View" & a & "}")
            Writer.WriteLine("DEF RIGHT_VIEW Viewpoint {position 40 0 0 orientation 0 1 0 1.57 description " & a & "Right View" & a & "}")
            Writer.WriteLine("DEF BOTTOM_VIEW Viewpoint {position 0 -40 0 orientation 1 0 0 1.57 description " & a & "Bottom View" & a & "}")
            Writer.WriteLine("DEF LEFT_VIEW Viewpoint {position -40 0 0 orientation 0 -1 0 1.57 description " & a & "Left View" & a & "}")
        Else
            Writer.WriteLine("DEF FRONT_VIEW Viewpoint {position 0" & Str(Ldat * 2 / 3) & Str(Ldat) & " orientation -1 0 0 0.6 description " & a & "Front View" & a & "}")
            Writer.WriteLine("DEF TOP_VIEW Viewpoint {position 0" & Str(Ldat) & " 0 orientation -1 0 0 1.57 description " & a & "Top View" & a & "}")
            Writer.WriteLine("DEF RIGHT_VIEW Viewpoint {position" & Str(Ldat) & " 0 0 orientation 0 1 0 1.57 description " & a & "Right View" & a & "}")
            Writer.WriteLine("DEF BOTTOM_VIEW Viewpoint {position 0 -" & Trim(Str(Ldat)) & " 0 orientation 1 0 0 1.57 description " & a & "Bottom View" & a & "}")
            Writer.WriteLine("DEF LEFT_VIEW Viewpoint {position -" & Trim(Str(Ldat)) & " 0 0 orientation 0 -1 0 1.57 description " & a & "Left View" & a & "}")
        End If

        ' Part mode uses one uniform color for the sky and the ground.
        If Part_Disp <> 0 Then
            Writer.WriteLine("Background {")
            Writer.WriteLine("skyColor [ 0.6 0.6 0.8, 0.6 0.6 0.8] ")
            Writer.WriteLine("groundColor [ 0.6 0.6 0.8, 0.6 0.6 0.8] }")
        End If

        Exit Sub
' Error handler target: resumes with the statement after the one that raised the error.
EXIT_T:
        Resume Next
    End Sub
    ''' <summary>
    ''' Copies each converted layer's color into the P_COL row of its PNo, as fractions rounded to
    ''' two decimals. Layers with a nonzero KASI, or with an L_ZOK outside 2, 12 and 31 to 120,
    ''' leave their row unchanged.
    ''' </summary>
    Private Sub Set_RandColor()
        Dim J As Integer
        Dim CLR As System.Drawing.Color
        For J = 1 To PCNV(0).PNo
            If TF_IX(PCNV(J).LNO).KASI <> 0 Then
                GoTo EXIT_T
            End If

            ' Case 2, 12 has no body, so those codes fall through to the copy; any other code
            ' under 31 or over 120 is skipped.
            Select Case PCNV(J).L_ZOK
                Case 2, 12
                Case Is < 31, Is > 120
                    GoTo EXIT_T
            End Select
            CLR = System.Drawing.ColorTranslator.FromOle(TF_IX(CInt(PCNV(J).LNO)).L_COL)
            P_COL(PCNV(J).PNo, 1) = Math.Round(CLR.R / 255, 2)
            P_COL(PCNV(J).PNo, 2) = Math.Round(CLR.G / 255, 2)
            P_COL(PCNV(J).PNo, 3) = Math.Round(CLR.B / 255, 2)
' Label at the end of the loop body, so GoTo EXIT_T acts as a continue.
EXIT_T:
        Next J
    End Sub
    ''' <summary>
    ''' Writes all geometry of the scene and closes the file. The main pass walks each RP_TBL3
    ''' entry's chain in TF_DT, and a second pass draws lines and type-13 records from irec. In part
    ''' mode a further pass draws part outlines, circles and labels, type-13 records of layer 272
    ''' and of parts on layers 270 and 271, and the closed outline of the L_ZOK 23 layer. A nonzero
    ''' D3_mode adds two white marker cylinders at the origin.
    ''' </summary>
    Sub TFDT_TO_VRML()
        Dim CR1(1) As Single
        Dim CR2(1) As Single
        Dim BP1(1) As Single
        Dim BPP(1) As Byte
        Dim CL(2) As Integer
        Dim TXT As String = ""
        ' Segments of the part outline being collected; the list restarts at each start record and
        ' becomes an Extrusion cross section at the closing record.
        Dim vr(-1) As Vectbltag
        On Error GoTo EXIT_T
        Set_RandColor()
        ' Ring buffers for RINKAKU and ENKO: 11 rings of up to 4000 points.
        ReDim ZX(10, 4000)
        ReDim ZY(10, 4000)

        ' Sets layer 0 as the last spine layer, so the first line starts a new polyline.
        BZ = 0

        Dim X, DIV, ITH, OU As Short
        Dim DSZ, RSCD, ec As Short
        Dim RANK_SW As Short
        Dim C_J As Byte
        Dim B, B0, BP, TRC As Single
        Dim PP, SP As Single
        Dim BPX, BPY, BVX, BVY, RX As Double
        Dim VCNT, NPT, LNO, CNT, Z, LBRid, BIG As Integer
        Dim RC As Long
        Dim YT As String
        ' RANK_SW = 3 means an extrusion spine is open in the file. It is passed ByRef through the
        ' helpers so that any of them can close it.
        RANK_SW = 0

        ' Makes the first wx(1) <> DCD comparison differ, so W_SET runs for the first record.
        wx(1) = -1
        SHB = CStr(HABA2) & ","
        SHB1 = " " & CStr(HABA2) & "]"

        ' SP starts at the entry's first record index in TF_DT.
        For PP = 0 To D3_PP - 1
            SP = RP_TBL3(PP).p(1)

' Re-entered for each record of a chain and after each IID 9 jump.
NEXT_TFDT:
            TFDT = TF_DT(SP)
            ' Only records with flg = 1 are drawn; an IID 9 record carries the index of the next
            ' record in R(0).
            If TFDT.flg = 1 Then
                If TFDT.IID = 9 Then
                    SP = CSng(TFDT.R(0))
                    GoTo NEXT_TFDT
                ElseIf Part_Disp = 1 And (TFDT.IID = 3 Or TFDT.typ = 13) Then
                    GoTo NEXT_YS
                End If
                Select Case TFDT.typ
                    Case 1
                        ' After a type-13 record, the next line restarts as a start (RID 3 becomes
                        ' 2) or as a lone segment (RID 4 becomes 1), because RAND_SET has closed
                        ' any open spine.
                        If DSZ = 1 Then
                            DSZ = 0
                            If TFDT.RID = 3 Then
                                TFDT.RID = 2
                            End If
                            If TFDT.RID = 4 Then
                                TFDT.RID = 1
                            End If
                        End If
                        ' ec receives the layer number, or 0 when the layer is hidden by KASI or
                        ' lies beyond the layer count; the call also sets Ys and c.
                        Call LAY_COL_and_END_Check(ec, RANK_SW)
                        If ec > 0 Then
                            Call LINE_SET(ec, RANK_SW)
                        Else
                            GoTo NEXT_CHK
                        End If

                    Case 2
                        Call LAY_COL_and_END_Check(ec, RANK_SW)
                        If ec = 0 Then GoTo NEXT_YS
                        ' Type-2 shapes are placed here without rotation.
                        TRC = 0

                        ' W_SET is skipped while the record keeps the DCD of the last lookup, so
                        ' w0, ty and TYS are reused.
                        If wx(1) <> TFDT.DCD Then
                            Call W_SET()
                        End If
                        Call D_XYSET()
                        ' For type 2, D_XYSET checks only the center and returns before the SW40
                        ' override, so centers outside the window are dropped even with SW40 set.
                        If HSW(0) = 1 Then GoTo NEXT_CHK

                        ' A box of TYS(0) by HABA by TYS(1) for ty 1 to 4; otherwise a disk of
                        ' radius w0 and height HABA, skipped when w0 is 0 because the code was not
                        ' found.
                        If ty >= 1 And ty <= 4 Then
                            Writer.WriteLine("Transform {")
                            Writer.WriteLine("translation " & x1 & Ys & y1)
                            Writer.WriteLine("rotation 0 -1 0 " & -TRC)
                            Writer.WriteLine("children Shape {")
                            Writer.WriteLine("appearance Appearance{material Material{diffuseColor " & c(1) & " " & c(2) & " " & c(3) & "} }")
                            Writer.WriteLine("geometry Box{size " & TYS(0) & " " & HABA & " " & TYS(1) & "}")
                            Writer.WriteLine("}}")
                        Else
                            If w0 > 0 Then
                                Writer.WriteLine("Transform {")
                                Writer.WriteLine("translation " & x1 & Ys & y1)
                                Writer.WriteLine("children Shape {")
                                Writer.WriteLine("appearance Appearance{material Material{diffuseColor " & c(1) & " " & c(2) & " " & c(3) & "} }")
                                Writer.WriteLine("geometry Cylinder{height " & HABA & " radius " & w0 & "}")
                                Writer.WriteLine("}}")
                            End If
                        End If

                    ' Arcs (type 4) and full circles (type 3) become a bent extrusion in ENKO.
                    Case 3, 4
                        Call LAY_COL_and_END_Check(ec, RANK_SW)
                        If ec > 0 Then
                            Call ENKO()
                        Else
                            GoTo NEXT_CHK
                        End If

                    Case 9
                        ' Only a polygon's first record (RID 2) checks the layer; later records
                        ' keep ec from earlier, so the whole polygon follows the decision made for
                        ' its start.
                        If TFDT.RID = 2 Then
                            Call LAY_COL_and_END_Check(ec, RANK_SW)
                            If ec = 0 Then GoTo NEXT_YS
                        End If
                        If ec > 0 Then
                            Call RINKAKU()
                        Else
                            GoTo NEXT_CHK
                        End If

                    Case 13
                        ' Hands the record to RAND_SET and sets DSZ so that the next line restarts
                        ' its polyline.
                        Call RAND_SET(RANK_SW, RSCD)
                        DSZ = 1
                        GoTo NEXT_CHK


                    Case 17
                        ' Part placement: R(0) and R(1) are the position, R(2) the rotation in
                        ' radians and R(7) the part index into BF_IX. Layer L 270 or 271 gives OU
                        ' = 0 or 1, which selects the record range that BUHIN_SET draws.
                        BPX = TFDT.R(0)
                        BPY = TFDT.R(1)
                        TRC = CSng(TFDT.R(2))
                        BP = CSng(TFDT.R(7))
                        OU = CShort(TFDT.L - 270)
                        Call BUHIN_SET(RANK_SW, BP, BPX, BPY, TRC, OU)
                        GoTo NEXT_CHK


                    Case 23
                        ' Type 23 is placed the same way as type 17.
                        BPX = TFDT.R(0)
                        BPY = TFDT.R(1)
                        TRC = CSng(TFDT.R(2))
                        BP = CSng(TFDT.R(7))
                        OU = CShort(TFDT.L - 270)
                        Call BUHIN_SET(RANK_SW, BP, BPX, BPY, TRC, OU)
                        GoTo NEXT_CHK

                    Case Else
                        GoTo NEXT_CHK
                End Select
            End If
NEXT_CHK:
            ' RID 2 and 3 records continue the chain at the next index, and any other RID ends
            ' this entry. Type-1 records on a visible layer fall out of the Select and also reach
            ' this check.
            If TFDT.RID = 2 Or TFDT.RID = 3 Then
                SP = SP + 1
            Else
                GoTo NEXT_YS
            End If
            GoTo NEXT_TFDT
NEXT_YS:
        Next PP

        ' Second pass over irec: only lines and type-13 records are drawn, with the same restart
        ' rule.
        For PP = 0 To crec - 1
            TFDT = irec(PP)
            Select Case TFDT.typ
                Case 1
                    If DSZ = 1 Then
                        DSZ = 0
                        If TFDT.RID = 3 Then
                            TFDT.RID = 2
                        End If
                        If TFDT.RID = 4 Then
                            TFDT.RID = 1
                        End If
                    End If
                    Call LAY_COL_and_END_Check(ec, RANK_SW)
                    If ec > 0 Then
                        Call LINE_SET(ec, RANK_SW)
                    End If
                Case 13
                    Call RAND_SET(RANK_SW, RSCD)
                    DSZ = 1
            End Select
        Next
        If Part_Disp <> 0 Then
            ' Part pass: CL(0), CL(1) and CL(2) receive the layer numbers with L_ZOK 9, 19 and 23;
            ' the last match wins, and 0 means none.
            CL(0) = 0
            CL(1) = 0
            CL(2) = 0
            BPP(0) = 0
            BPP(1) = 0
            For X = 0 To PCNV(0).PNo
                If PCNV(X).L_ZOK = 9 Then
                    CL(0) = PCNV(X).LNO
                End If
                If PCNV(X).L_ZOK = 19 Then
                    CL(1) = PCNV(X).LNO
                End If
                If PCNV(X).L_ZOK = 23 Then
                    CL(2) = PCNV(X).LNO
                End If
            Next

            ' Without a layer for either side there are no part outlines to draw.
            If CL(0) = 0 And CL(1) = 0 Then
                GoTo FINISH_DISP
            End If

            ' Part outlines are drawn grey.
            c(1) = 0.5
            c(2) = 0.5
            c(3) = 0.5
            Dim CSZ As P_TBL
            CSZ = PL_TBL(0)
            ' Z = layer count - 1 selects the height used for side 1; side 0 uses D_Y(1).
            Z = CSZ.PNo - 1
            For PP = 0 To D3_PP - 1
                SP = RP_TBL3(PP).p(1)
NEXTT_TFDT:
                TFDT = TF_DT(SP)
                ' A chain that reaches a flg 0 record, or an IID other than 11 or 12, skips the
                ' entry.
                If TFDT.flg = 0 Then GoTo NEXT_PP
                If TFDT.IID = 9 Then
                    SP = CSng(TFDT.R(0))
                    GoTo NEXTT_TFDT
                End If
                If TFDT.IID <> 11 And TFDT.IID <> 12 Then
                    GoTo NEXT_PP
                End If

                ' IID 11 selects side 0 (layer CL(0), above D_Y(1)) and IID 12 selects side 1
                ' (layer CL(1), below D_Y(Z)).
                If TFDT.IID = 11 Then
                    ITH = 0
                Else
                    ITH = 1
                End If

                If CL(ITH) = 0 Then GoTo NEXT_PP

                ' CR1/CR2 are the min and max corners of the current shape's box in part
                ' coordinates, started at ±9999 so that the first point replaces them. B0 is the
                ' largest thickness, BVX/BVY/CNT sum the shape centers for the label, and BIG
                ' marks a wide shape.
                C_J = 0
                CR1(0) = 9999
                CR1(1) = 9999
                CR2(0) = -9999
                CR2(1) = -9999
                B0 = 0
                BVX = 0
                BVY = 0
                CNT = 0
                BIG = 0

                ' Placement of the part; RC is its index in BF_IX, and SP moves to that part's
                ' record range for the chosen side.
                BPX = TFDT.R(0)
                BPY = TFDT.R(1)
                TRC = CSng(TFDT.R(2))
                OU = CShort(TFDT.L - 270)
                RC = CLng(TFDT.R(7))
                SP = BF_IX(RC).SP(ITH)
                ' TXT is the part name from WW1(0).c: up to 16 characters, ending at the first
                ' zero code.
                Call GETFIELD_TFDT(TFDT, WW1(0))
                TXT = ""
                For X = 0 To 15
                    If WW1(0).c(X) = 0 Then Exit For
                    TXT = TXT & Chr(WW1(0).c(X))
                Next

NEXT_BTFDT:
                ' At the end of the side's range, finish with a placeholder or with the label.
                If SP >= BF_IX(RC).EP(ITH) Then GoTo no_chk
                TFDT = BTF_DT(SP)
                If TFDT.flg = 0 Then GoTo BNOTITLE
                If TFDT.IID = 9 Then
                    SP = CSng(TFDT.R(0))
                    GoTo NEXT_BTFDT
                End If
                ' Only records on the side's layer CL(ITH) count.
                If TFDT.L <> CL(ITH) Then GoTo BNOTITLE

                ' A circle (type 3) widens the box by its center ± radius R(2) and is drawn at
                ' once as a cylinder (C_J = 2) with thickness R(7).
                If TFDT.typ = 3 Then
                    If CR1(0) > TFDT.R(0) - TFDT.R(2) Then
                        CR1(0) = TFDT.R(0) - TFDT.R(2)
                    End If
                    If CR1(1) > TFDT.R(1) - TFDT.R(2) Then
                        CR1(1) = TFDT.R(1) - TFDT.R(2)
                    End If
                    If CR2(0) < TFDT.R(0) + TFDT.R(2) Then
                        CR2(0) = TFDT.R(0) + TFDT.R(2)
                    End If
                    If CR2(1) < TFDT.R(1) + TFDT.R(2) Then
                        CR2(1) = TFDT.R(1) + TFDT.R(2)
                    End If
                    C_J = 2
                    B = CSng(TFDT.R(7))
                    LBRid = 200
                    GoTo DISP_LENK_Enko
                ElseIf TFDT.typ = 1 AndAlso TFDT.RID <> 1 Then
                    If TFDT.R(0) < CR1(0) Then
                        CR1(0) = TFDT.R(0)
                    End If
                    If TFDT.R(1) < CR1(1) Then
                        CR1(1) = TFDT.R(1)
                    End If
                    If TFDT.R(0) > CR2(0) Then
                        CR2(0) = TFDT.R(0)
                    End If
                    If TFDT.R(1) > CR2(1) Then
                        CR2(1) = TFDT.R(1)
                    End If
                    C_J = 1
                    B = CSng(TFDT.R(7))
                    LBRid = 200
                    GoTo DISP_LENK_Enko
                End If
' Advances to the next record of the part.
BNOTITLE:
                SP = SP + 1
                GoTo NEXT_BTFDT


no_chk:
                ' If no shape was found, a 0.02-wide box with zero thickness is used and LBRid is
                ' set to 331; once something has been handled, the code goes on to the label.
                If C_J = 0 Then
                    CR1(0) = -0.01
                    CR1(1) = -0.01
                    CR2(0) = +0.01
                    CR2(1) = +0.01
                    B = 0
                    C_J = 1
                    LBRid = 331
                Else
                    GoTo MOJI_SET
                End If
                GoTo DISP_LENK_Enko

MOJI_SET:
                ' LBRid 333 marks that only the label is left for this entry.
                LBRid = 333
                GoTo TEXT_CHK

DISP_LENK_Enko:
                If C_J = 0 Then GoTo NEXT_PP

                ' Records that this side produced geometry; this decides later where the L_ZOK 23
                ' outline is drawn.
                BPP(ITH) = 1

                ' Lines before the closing record only add their segment to vr; the box math waits
                ' for the closing record.
                If TFDT.typ = 1 And TFDT.RID <> 4 Then
                    GoTo LEN0_EXIT
                End If

                ' Thickness in scene units, at least 0.2. Side 0 sits 0.1 above the top layer and
                ' side 1 sits 0.1 below layer Z, each centered at half the thickness.
                B = B * D_BAI
                If B < 0.2 Then B = 0.2
                If ITH <> 0 Then
                    Ys = " " & D_Y(Z) - B / 2 - 0.1 & " "
                Else
                    Ys = " " & D_Y(1) + B / 2 + 0.1 & " "
                End If
                ' Box size in scene units, each side at least 0.01.
                BP1(0) = Math.Abs(CR2(0) - CR1(0)) * D_BAI
                If BP1(0) < 0.01 Then
                    BP1(0) = 0.01
                End If
                BP1(1) = Math.Abs(CR2(1) - CR1(1)) * D_BAI
                If BP1(1) < 0.01 Then
                    BP1(1) = 0.01
                End If

                ' Rotates both box corners by TRC and moves them to the part position: x' = x cos
                ' - y sin + BPX, y' = x sin + y cos + BPY.
                x1 = CR1(0) * Math.Cos(TRC) - CR1(1) * Math.Sin(TRC) + BPX
                y1 = CR1(0) * Math.Sin(TRC) + CR1(1) * Math.Cos(TRC) + BPY
                CR1(0) = x1
                CR1(1) = y1
                x1 = CR2(0) * Math.Cos(TRC) - CR2(1) * Math.Sin(TRC) + BPX
                y1 = CR2(0) * Math.Sin(TRC) + CR2(1) * Math.Cos(TRC) + BPY
                CR2(0) = x1
                CR2(1) = y1

                ' The same projection and window test as D_XYSET, applied to each corner.
                x1 = (CR1(0) - D_X0) * D_BAI
                If Math.Abs(x1) < 0.1 Then x1 = 0
                y1 = (D_Y0 - CR1(1)) * D_BAI
                If Math.Abs(y1) < 0.1 Then y1 = 0
                If x1 < 20 And x1 > -20 And y1 < 25 And y1 > -35 Then
                    HSW(0) = 0
                Else
                    HSW(0) = 1
                End If
                x2 = (CR2(0) - D_X0) * D_BAI
                If Math.Abs(x2) < 0.1 Then x2 = 0
                y2 = (D_Y0 - CR2(1)) * D_BAI
                If Math.Abs(y2) < 0.1 Then y2 = 0
                If x2 < 20 And x2 > -20 And y2 < 25 And y2 > -35 Then
                    HSW(1) = 0
                Else
                    HSW(1) = 1
                End If

                ' Without SW40, a shape with any corner outside the window drops the rest of the
                ' entry, including its label.
                If SW40 = 0 Then
                    If HSW(0) <> 0 Or HSW(1) <> 0 Then
                        GoTo NEXT_PP
                    End If
                End If

                TYS(0) = BP1(0)
                TYS(1) = BP1(1)
                ' Shape center in scene units, summed for the averaged label position.
                x1 = (x1 + x2) / 2
                y1 = (y1 + y2) / 2
                BVX = BVX + x1
                BVY = BVY + y1
                ' A shape wider than 3 drawing units makes the labels use the larger size and
                ' offset.
                If BP1(0) / D_BAI > 3 Then
                    BIG = 1
                End If
                CNT = CNT + 1

LEN0_EXIT:
                ' A circle becomes a cylinder at the box center, with radius R(2) scaled and
                ' height B.
                If C_J = 2 Then
                    w0 = CSng(TFDT.R(2) * D_BAI)
                    Writer.WriteLine("Transform {")
                    Writer.WriteLine("translation " & x1 & Ys & y1)
                    Writer.WriteLine("children Shape {")
                    Writer.WriteLine("appearance Appearance{material Material{diffuseColor " & c(1) & " " & c(2) & " " & c(3) & " } }")
                    Writer.WriteLine("geometry Cylinder{height " & B & " radius " & w0 & "}")
                    Writer.WriteLine("}}")
                Else

                    ' RID 2 starts a new segment list; other records append one element and keep
                    ' the earlier ones.
                    If TFDT.RID = 2 Then
                        VCNT = 0
                        ReDim_UTILITY.DoReDim(vr, 0, False)
                    Else
                        VCNT = VCNT + 1
                        ReDim_UTILITY.DoReDim(vr, VCNT, True)
                    End If
                    Call GETFIELD_TFDT(TFDT, WW1(0))
                    ' For side 1, the X coordinates of the start and end are negated.
                    If ITH <> 0 Then
                        WW1(0).R(0) = WW1(0).R(0) * -1
                        WW1(0).R(2) = WW1(0).R(2) * -1
                    End If

                    ' Stores the start, the end and R(6) of the segment.
                    vr(VCNT).stxy(0) = WW1(0).R(0)
                    vr(VCNT).stxy(1) = WW1(0).R(1)
                    vr(VCNT).endxy(0) = WW1(0).R(2)
                    vr(VCNT).endxy(1) = WW1(0).R(3)
                    vr(VCNT).R = CSng(WW1(0).R(6))

                    ' At the closing record the list holds VCNT + 1 segments. tbl gets VCNT * 4
                    ' rows of 7 columns, the result of PGetRLine2 is used as the row count NPT,
                    ' and row NPT is marked -1 as the end.
                    If TFDT.RID = 4 Then

                        VCNT = VCNT + 1
                        RedimTbl(False, VCNT * 4, 6)

                        NPT = PGetRLine2(VCNT, vr, _tbl)
                        tbl(NPT, 0) = -1
                        If ITH <> 0 Then
                            ' The extrusion starts 0.1 outside the layer surface of its side.
                            YT = " " & D_Y(Z) - 0.1 & " "
                        Else
                            YT = " " & D_Y(1) + 0.1 & " "
                        End If

                        Writer.WriteLine("Transform {")
                        ' The shape is placed at the part origin. 1.57075 and 4.71225 are close to
                        ' π/2 and 3π/2, so the two sides are turned half a turn apart about the
                        ' vertical axis, less the part rotation.
                        Writer.WriteLine("translation " & (BPX - D_X0) * D_BAI & YT & (D_Y0 - BPY) * D_BAI)
                        If ITH <> 0 Then
                            Writer.WriteLine("rotation 0 -1 0 " & 1.57075 - TRC)
                        Else
                            Writer.WriteLine("rotation 0 -1 0 " & 4.71225 - TRC)
                        End If
                        Writer.WriteLine("children Shape {")

                        Writer.WriteLine("appearance Appearance{material Material{diffuseColor " & c(1) & " " & c(2) & " " & c(3) & " } }")
                        Writer.WriteLine("geometry Extrusion {")

                        ' A nonzero result from PSCdirct writes ccw FALSE.
                        X = PSCdirct(_tbl)
                        If X <> 0 Then
                            Writer.WriteLine("  ccw FALSE")
                        End If

                        Writer.WriteLine("  crossSection [")
                        ' Rows with column 0 = 0 are straight segments from (1, 2) to (3, 4).
                        ' Other rows are arcs with center (1, 2), radius 3 and start/end angles 4
                        ' and 5 in hundredths of a degree. Coordinates are integers divided by
                        ' 100000 and scaled by D_BAI, and each point is written as (column 2,
                        ' column 1).
                        For X = 0 To NPT - 1
                            If tbl(X, 0) = 0 Then
                                ' Zero-length segments are skipped. The first row writes both ends
                                ' and later rows only their end point; every row but the last gets
                                ' a separating comma.
                                If tbl(X, 1) <> tbl(X, 3) Or tbl(X, 2) <> tbl(X, 4) Then
                                    If X = 0 Then
                                        Writer.Write(" " & Str(tbl(X, 2) / 100000 * D_BAI) & " " & Str(tbl(X, 1) / 100000 * D_BAI) & ", " & Str(tbl(X, 4) / 100000 * D_BAI) & " " & Str(tbl(X, 3) / 100000 * D_BAI))
                                    Else
                                        Writer.Write(" " & Str(tbl(X, 4) / 100000 * D_BAI) & " " & Str(tbl(X, 3) / 100000 * D_BAI))
                                    End If
                                    If X <> NPT - 1 Then
                                        Writer.WriteLine(", ")
                                    End If
                                End If
                            Else
                                BX = tbl(X, 1)
                                BY = tbl(X, 2)
                                ' Keeps the sweep under half a turn: when the angles differ by
                                ' more than 18000 (180°), the larger one loses 36000. For example,
                                ' start 35000 and end 1000 make the start -1000, so the arc sweeps
                                ' 2000 (20°).
                                If Math.Abs(tbl(X, 4) - tbl(X, 5)) > 18000 Then
                                    If tbl(X, 5) > tbl(X, 4) Then
                                        tbl(X, 5) = tbl(X, 5) - 36000
                                    Else
                                        tbl(X, 4) = tbl(X, 4) - 36000
                                    End If
                                End If

                                x2 = tbl(X, 4) * Math.PI / 18000
                                ' About one point per 10000 units of radius, with CShort rounding;
                                ' for example, radius 50000 gives DIV = 5 steps of a fifth of the
                                ' sweep. The points start one step after the start angle and end
                                ' at the end angle.
                                DIV = CShort(tbl(X, 3) / 10000)
                                y2 = (tbl(X, 5) * Math.PI / 18000 - tbl(X, 4) * Math.PI / 18000) / DIV

                                For ty = 1 To DIV
                                    x2 = x2 + y2
                                    x1 = BX + tbl(X, 3) * Math.Cos(x2)
                                    y1 = BY + tbl(X, 3) * Math.Sin(x2)
                                    Writer.WriteLine(" " & Str(y1 / 100000 * D_BAI) & " " & Str(x1 / 100000 * D_BAI) & ", ")
                                Next
                            End If
                        Next
                        Writer.WriteLine(" ]")
                        If ITH <> 0 Then
                            ' The spine runs downward from D_Y(Z) by the thickness B for side 1
                            ' and upward from D_Y(0) for side 0.
                            Writer.WriteLine("spine [0 " & D_Y(Z) & " 0, 0 " & D_Y(Z) - B & " 0]}")
                        Else
                            Writer.WriteLine("spine [0 " & D_Y(0) & " 0, 0 " & D_Y(0) + B & " 0]}")
                        End If
                        Writer.WriteLine(" }}")
                    End If
                End If

                ' After a circle or a closed outline, the box is reset for the next shape and B0
                ' keeps the largest thickness for the label.
                If TFDT.typ = 3 Or (TFDT.typ = 1 And TFDT.RID = 4) Then
                    CR1(0) = 9999
                    CR1(1) = 9999
                    CR2(0) = -9999
                    CR2(1) = -9999
                    If B > B0 Then
                        B0 = B
                    End If
                End If
                ' Both values return to scanning. After a placeholder, SP is already at the range
                ' end, so the scan falls through to no_chk and then to the label.
                If LBRid = 200 Then
                    GoTo BNOTITLE
                Else
                    GoTo BNOTITLE
                End If
TEXT_CHK:

                ' No label is written with SW40 set or for names starting with "#".
                If SW40 <> 0 Then GoTo MOJI_EXIT
                If Strings.Left(TXT, 1) = "#" Then GoTo MOJI_EXIT
                ' The label floats 0.5 above the thickest shape (minimum 0.2) at the mean of the
                ' shape centers, shifted 0.4 (0.8 for BIG) back along the part rotation.
                B = B0
                If B < 0.2 Then B = 0.2
                B = B + 0.5
                BVX = BVX / CNT
                BVY = BVY / CNT
                Writer.WriteLine("Transform {")
                If SW40 <> 0 Then
                    If ITH Then
                        Ys = " " & D_Y(Z) - B - 2.5 & " "
                    Else
                        Ys = " " & D_Y(1) + B + 1 & " "
                    End If
                Else
                    If ITH Then
                        Ys = " " & D_Y(Z) - B - 0.9 & " "
                    Else
                        Ys = " " & D_Y(1) + B + 0.2 & " "
                    End If
                End If
                If BIG <> 0 Then
                    Writer.WriteLine("translation " & BVX - Math.Cos(TRC) * 0.8 & Ys & BVY - Math.Sin(TRC) * 0.8)
                Else
                    Writer.WriteLine("translation " & BVX - Math.Cos(TRC) * 0.4 & Ys & BVY - Math.Sin(TRC) * 0.4)
                End If
                Writer.WriteLine("rotation 0 -1 0 " & TRC)
                Writer.WriteLine("children Shape {")
                Writer.WriteLine("appearance Appearance{material Material{diffuseColor 0 0 0} }")
                ' The name in bold black text; without SW40 its size is 0.6, or 0.8 for BIG.
                Writer.WriteLine("geometry Text {string [""" & TXT & """]")
                Writer.WriteLine("fontStyle FontStyle {")
                Writer.WriteLine("style ""BOLD""")
                If SW40 <> 0 Then
                    If BIG <> 0 Then
                        Writer.WriteLine("size 2")
                    Else
                        Writer.WriteLine("size 1.6")
                    End If
                Else
                    If BIG <> 0 Then
                        Writer.WriteLine("size 0.8")
                    Else
                        Writer.WriteLine("size 0.6")
                    End If
                End If
                Writer.WriteLine("}}")
                Writer.WriteLine("}}")


                ' A second label shows the largest thickness in drawing units to one decimal, but
                ' only when it is at least 1; for example, B0 = 0.4 at D_BAI = 0.2 shows "2.0".
                If B0 / D_BAI < 1 Then
                    GoTo TEXTB0_EXIT
                End If

                B = B0
                If B < 0.2 Then B = 0.2
                Writer.WriteLine("Transform {")
                If SW40 <> 0 Then
                    If ITH Then
                        Ys = " " & D_Y(Z) - B - 1.7 & " "
                    Else
                        Ys = " " & D_Y(1) + B + 0.4 & " "
                    End If
                Else
                    If ITH Then
                        Ys = " " & D_Y(Z) - B - 0.8 & " "
                    Else
                        Ys = " " & D_Y(1) + B + 0.2 & " "
                    End If
                End If
                If BIG <> 0 Then
                    Writer.WriteLine("translation " & BVX - Math.Cos(TRC) * 0.8 & Ys & BVY - Math.Sin(TRC) * 0.8)
                Else
                    Writer.WriteLine("translation " & BVX - Math.Cos(TRC) * 0.4 & Ys & BVY - Math.Sin(TRC) * 0.4)
                End If
                Writer.WriteLine("rotation 0 -1 0 " & TRC)
                Writer.WriteLine("children Shape {")
                Writer.WriteLine("appearance Appearance{material Material{diffuseColor 0 0 0} }")
                TXT = Format(B0 / D_BAI, "0.0")
                Writer.WriteLine("geometry Text {string [""" & TXT & """]")
                Writer.WriteLine("fontStyle FontStyle {")
                Writer.WriteLine("style ""BOLD""")
                If SW40 <> 0 Then
                    If BIG <> 0 Then
                        Writer.WriteLine("size 1.6")
                    Else
                        Writer.WriteLine("size 1.2")
                    End If
                Else
                    If BIG <> 0 Then
                        Writer.WriteLine("size 0.8")
                    Else
                        Writer.WriteLine("size 0.6")
                    End If
                End If
                Writer.WriteLine("}}")
                Writer.WriteLine("}}")

TEXTB0_EXIT:
' LBRid 331 returns to MOJI_SET; 333 and any other value continue with the next entry.
MOJI_EXIT:
                If LBRid = 331 Then
                    GoTo MOJI_SET
                Else
                    If LBRid = 333 Then
                        GoTo NEXT_PP
                    End If
                End If
NEXT_PP:
            Next PP

            ' Type-13 records of layer 272 go to RAND_SET when their ST_TABL entry has a nonzero
            ' NTH and Get_DC_Size of its DC(7) is at least 3.
            RC = CLng(TF_IX(272).SP)
            Do While RC < TF_IX(272).EP
                TFDT = TF_DT(RC)
                If TFDT.flg <> 0 Then
                    If TFDT.IID = 9 Then
                        RC = CLng(TFDT.R(0))
                        Continue Do
                    End If
                    If TFDT.typ = 13 Then
                        RSCD = TFDT.DCD
                        For X = 1 To ST_TABL(0).SCD
                            If ST_TABL(X).SCD = RSCD Then
                                With ST_TABL(X)
                                    If .NTH = 0 Then Exit For
                                End With
                                If Get_DC_Size(ST_TABL(X).DC(7)) < 3 Then Exit For
                                Call RAND_SET(RANK_SW, RSCD)
                                Exit For
                            End If
                        Next
                    End If
                End If
                RC = RC + 1
            Loop

            ' Parts on layers 270 and 271 whose position lies inside the window have their side's
            ' type-13 records (side = layer - 270) moved into drawing coordinates by the part's
            ' rotation and position. RAND_SET draws them under the same NTH and size test, and a
            ' failing test skips the rest of that part.
            For ITH = 270 To 271
                SP = TF_IX(ITH).SP
                Do While SP < TF_IX(ITH).EP
                    TFDT = TF_DT(SP)
                    If TFDT.flg <> 0 Then
                        If TFDT.IID = 9 Then
                            SP = CSng(TFDT.R(0))
                            Continue Do
                        End If
                        If TFDT.typ = 17 Then
                            BPX = TFDT.R(0)
                            BPY = TFDT.R(1)
                            If BPX < CX1 Or BPX > CX2 Then GoTo NEXTCRBB
                            If BPY < CY1 Or BPY > CY2 Then GoTo NEXTCRBB
                            TRC = CSng(TFDT.R(2))
                            BP = CSng(TFDT.R(7))
                            RC = CLng(BF_IX(CInt(BP)).SP(ITH - 270))
                            Do While RC < BF_IX(CInt(BP)).EP(ITH - 270)
                                TFDT = BTF_DT(RC)
                                If TFDT.flg <> 0 Then
                                    If TFDT.IID = 9 Then
                                        RC = CLng(TFDT.R(0))
                                        Continue Do
                                    End If
                                    If TFDT.typ = 13 Then
                                        RSCD = TFDT.DCD
                                        For X = 1 To ST_TABL(0).SCD
                                            If ST_TABL(X).SCD = RSCD Then
                                                With ST_TABL(X)
                                                    If .NTH = 0 Then GoTo NEXTCRBB
                                                End With
                                                If Get_DC_Size(ST_TABL(X).DC(7)) < 3 Then GoTo NEXTCRBB
                                                RX = TFDT.R(0) * Math.Cos(TRC) - TFDT.R(1) * Math.Sin(TRC) + BPX
                                                TFDT.R(1) = TFDT.R(0) * Math.Sin(TRC) + TFDT.R(1) * Math.Cos(TRC) + BPY
                                                TFDT.R(0) = RX
                                                Call RAND_SET(RANK_SW, RSCD)
                                                Exit For
                                            End If
                                        Next
                                    End If
                                End If
                                RC = RC + 1
                            Loop
                        End If
                    End If
NEXTCRBB:
                    SP = SP + 1
                Loop
            Next

            ' Outline of the L_ZOK 23 layer: the first start record (type 1, RID 2) gives CR1 and
            ' its index SP/PP, and the first closing record (RID 4) gives CR2. The outline is
            ' drawn only when both exist and close within 0.01.
            If CL(2) <> 0 Then
                LNO = CL(2)
                RC = CLng(TF_IX(LNO).SP)
                If RC >= TF_IX(LNO).EP Then GoTo FINISH_DISP
                SP = -1
                Do
                    If RC >= TF_IX(LNO).EP Then GoTo FINISH_DISP
                    TFDT = TF_DT(RC)
                    If TFDT.flg <> 0 Then
                        If TFDT.IID = 9 Then
                            RC = CLng(TFDT.R(0))
                            Continue Do
                        End If
                        If TFDT.typ = 1 And TFDT.RID = 2 Then
                            CR1(0) = TFDT.R(0)
                            CR1(1) = TFDT.R(1)
                            SP = RC
                            PP = RC
                        End If
                        If TFDT.typ = 1 And TFDT.RID = 4 Then
                            CR2(0) = TFDT.R(2)
                            CR2(1) = TFDT.R(3)
                            Exit Do
                        End If
                    End If
                    RC = RC + 1
                Loop
                If SP = -1 Then GoTo FINISH_DISP
                If Math.Abs(CR1(0) - CR2(0)) > 0.01 Or Math.Abs(CR1(1) - CR2(1)) > 0.01 Then
                    GoTo FINISH_DISP
                End If

                ' Green outline color, used by RINKAKU for ring 0.
                c(1) = 0
                c(2) = 1
                c(3) = 0

                ' Side 0's outline: each record from SP up to the closing one goes to RINKAKU as a
                ' polygon record (type forced to 9), which writes the face at height D_Y(1) when
                ' RID 4 arrives.
                If BPP(0) Then
                    Ys = " " & D_Y(1) & " "
                    Writer.WriteLine("Transform {")
                    Writer.WriteLine("translation " & x1 & Ys & y1)
                    Writer.WriteLine("children Shape {")
                    Writer.WriteLine("appearance Appearance{material Material{diffuseColor 0 1 0 transparency 0.1} }")
                    Writer.WriteLine("}}")
                    Do While SP < TF_IX(LNO).EP
                        TFDT = TF_DT(SP)
                        If TFDT.flg <> 0 Then
                            If TFDT.IID = 9 Then
                                SP = CSng(TFDT.R(0))
                                Continue Do
                            End If
                            TFDT.typ = 9
                            Call RINKAKU()
                            If TFDT.RID = 4 Then Exit Do
                        End If
                        SP = SP + 1
                    Loop
                End If
                ' Side 1 repeats the walk from the saved start PP, at height D_Y(Z).
                If BPP(1) Then
                    Ys = " " & D_Y(Z) & " "
                    Writer.WriteLine("Transform {")
                    Writer.WriteLine("translation " & x1 & Ys & y1)
                    Writer.WriteLine("children Shape {")
                    Writer.WriteLine("appearance Appearance{material Material{diffuseColor 0 1 0 transparency 0.1} }")
                    Writer.WriteLine("}}")
                    SP = PP
                    Do While SP < TF_IX(LNO).EP
                        TFDT = TF_DT(SP)
                        If TFDT.flg <> 0 Then
                            If TFDT.IID = 9 Then
                                SP = CSng(TFDT.R(0))
                                Continue Do
                            End If
                            TFDT.typ = 9
                            Call RINKAKU()
                            If TFDT.RID = 4 Then Exit Do
                        End If
                        SP = SP + 1
                    Loop
                End If
            End If
        End If

FINISH_DISP:
        ' A nonzero D3_mode adds two white cylinders at the origin: a short thick one above the
        ' top layer and a thin rod centered at 0 that reaches its center. For example, H = 200,
        ' D_BAI = 0.2 and D_Y(1) = 0.15 put the first at 10.15 with height 4 and radius 0.4; the
        ' rod then has height 20.3 and radius 0.12.
        If D3_mode <> 0 Then
            Dim H As Single
            H = Math.Abs(CX1 - CX2)
            Ys = " " & D_Y(1) + H * 0.5 * D_BAI / 2 & " "
            HABA = H * 0.1 * D_BAI
            w0 = HABA * 0.1
            Writer.WriteLine("Transform {")
            Writer.WriteLine("translation 0" & Ys & "0")
            Writer.WriteLine("children Shape {")
            Writer.WriteLine("appearance Appearance{material Material{diffuseColor 1 1 1} }")
            Writer.WriteLine("geometry Cylinder{height " & HABA & " radius " & w0 & "}")
            Writer.WriteLine("}}")
            '
            Ys = " 0 "

            HABA = (D_Y(1) + H * 0.4 * D_BAI / 2 + HABA / 2) * 2

            w0 = H * 0.1 * D_BAI * 0.03
            Writer.WriteLine("Transform {")
            Writer.WriteLine("translation 0" & Ys & "0")
            Writer.WriteLine("children Shape {")
            Writer.WriteLine("appearance Appearance{material Material{diffuseColor 1 1 1} }")
            Writer.WriteLine("geometry Cylinder{height " & HABA & " radius " & w0 & "}")
            Writer.WriteLine("}}")
        End If

        ' Closing the writer completes the file; WEB.Navigate must come after this.
        Writer.Close()

        Exit Sub
EXIT_T:
        Resume Next
    End Sub
    ''' <summary>
    ''' Draws one side (OU) of a placed part. It walks the part's records in BTF_DT from
    ''' BF_IX(BP).SP(OU) to EP(OU), following IID 9 jumps, rotates each start point by BPT and moves
    ''' it to (BPX, BPY). It then draws lines, type-2 shapes, arcs, polygons and type-13 records as
    ''' the main pass does, after resetting RID4_SW to 0 on entry.
    ''' </summary>
    Private Sub BUHIN_SET(ByRef RID4_SW As Short, ByRef BP As Single, ByRef BPX As Double, ByRef BPY As Double, ByRef BPT As Single, ByRef OU As Short)
        Dim SCD As Short
        Dim DSZ As Short
        ' ec is the record index, and DSZ the layer number from LAY_COL_and_END_Check.
        Dim ec As Single

        RID4_SW = 0
        ec = BF_IX(CInt(BP)).SP(OU)
        Do While ec < BF_IX(CInt(BP)).EP(OU)
            TFDT = BTF_DT(ec)
            If TFDT.flg = 1 Then
                If TFDT.IID = 9 Then
                    ec = TFDT.R(0)
                    Continue Do
                End If

                ' Converts part coordinates to drawing coordinates; x1/y1 are only scratch here,
                ' and D_XYSET overwrites them later.
                x1 = TFDT.R(0) * Math.Cos(BPT) - TFDT.R(1) * Math.Sin(BPT) + BPX
                y1 = TFDT.R(0) * Math.Sin(BPT) + TFDT.R(1) * Math.Cos(BPT) + BPY
                TFDT.R(0) = x1
                TFDT.R(1) = y1

                Select Case TFDT.typ
                    Case 1 'LINE
                        ' Lines and polygons also transform their end point R(2), R(3).
                        x1 = TFDT.R(2) * Math.Cos(BPT) - TFDT.R(3) * Math.Sin(BPT) + BPX
                        y1 = TFDT.R(2) * Math.Sin(BPT) + TFDT.R(3) * Math.Cos(BPT) + BPY
                        TFDT.R(2) = x1
                        TFDT.R(3) = y1
                        Call LAY_COL_and_END_Check(DSZ, RID4_SW)
                        If DSZ > 0 Then
                            Call LINE_SET(DSZ, RID4_SW)
                        Else
                            GoTo NEXT_BUHIN
                        End If
                    Case 2 'CIRCLE
                        Call LAY_COL_and_END_Check(DSZ, RID4_SW)
                        If DSZ <= 0 Then GoTo NEXT_BUHIN
                        If wx(1) <> TFDT.DCD Then
                            Call W_SET()
                        End If
                        Call D_XYSET()
                        If HSW(0) = 1 Then GoTo NEXT_BUHIN

                        If ty >= 1 And ty <= 4 Then
                            Writer.WriteLine("Transform {")
                            Writer.WriteLine("translation " & x1 & Ys & y1)
                            ' Boxes turn with the part.
                            Writer.WriteLine("rotation 0 -1 0 " & -BPT)
                            Writer.WriteLine("children Shape {")
                            Writer.WriteLine("appearance Appearance{material Material{diffuseColor " & c(1) & " " & c(2) & " " & c(3) & "} }")
                            Writer.WriteLine("geometry Box{size " & TYS(0) & " " & HABA & " " & TYS(1) & "}")
                            Writer.WriteLine("}}")
                        Else
                            If w0 > 0 Then
                                Writer.WriteLine("Transform {")
                                Writer.WriteLine("translation " & x1 & Ys & y1)
                                Writer.WriteLine("children Shape {")
                                Writer.WriteLine("appearance Appearance{material Material{diffuseColor " & c(1) & " " & c(2) & " " & c(3) & "} }")
                                Writer.WriteLine("geometry Cylinder{height " & HABA & " radius " & w0 & "}")
                                Writer.WriteLine("}}")
                            End If
                        End If
                    Case 3, 4
                        ' Arc angles R(3) and R(4) turn with the part; full circles (type 3) are
                        ' set to 0 to 2π in ENKO.
                        If TFDT.typ = 4 Then
                            TFDT.R(3) = TFDT.R(3) + BPT
                            TFDT.R(4) = TFDT.R(4) + BPT
                        End If
                        Call LAY_COL_and_END_Check(DSZ, RID4_SW)
                        If DSZ > 0 Then
                            Call ENKO()
                        Else
                            GoTo NEXT_BUHIN
                        End If

                    Case 9 'POLYGON
                        x1 = TFDT.R(2) * Math.Cos(BPT) - TFDT.R(3) * Math.Sin(BPT) + BPX
                        y1 = TFDT.R(2) * Math.Sin(BPT) + TFDT.R(3) * Math.Cos(BPT) + BPY
                        TFDT.R(2) = x1
                        TFDT.R(3) = y1
                        If TFDT.RID = 2 Then
                            Call LAY_COL_and_END_Check(DSZ, RID4_SW)
                            If DSZ = 0 Then
                                GoTo NEXT_BUHIN
                            End If
                        End If
                        ' Polygon records after the first reuse DSZ from the start record.
                        If DSZ > 0 Then
                            Call RINKAKU()
                        Else
                            GoTo NEXT_BUHIN
                        End If

                    Case 13
                        ' SCD is a local start value for RAND_SET, which replaces it when ST_TABL
                        ' has a matching code.
                        Call RAND_SET(RID4_SW, SCD)
                End Select
            End If
NEXT_BUHIN:
            ec = ec + 1
        Loop
    End Sub

    ''' <summary>
    ''' Collects polygon rings from a sequence of records and writes them as faces. RID 2 starts
    ''' ring 0 with the record's start and end points and empties rings 1 to 10. RID 3 adds to ring
    ''' R(4), with its first record giving two points and later ones only their end point, and RID 4
    ''' writes every ring up to the first empty one. For example, RID 2 from (0, 0) to (10, 0) and
    ''' then an RID 3 for ring 0 ending at (10, 10) leave ring 0 with three points.
    ''' </summary>
    Private Sub RINKAKU()
        Dim X As Short
        Dim J As Short

        Select Case TFDT.RID
            Case 2
                ZX(0, 0) = 2
                ZX(0, 1) = TFDT.R(0)
                ZY(0, 1) = TFDT.R(1)
                ZX(0, 2) = TFDT.R(2)
                ZY(0, 2) = TFDT.R(3)
                For X = 1 To 10
                    ZX(X, 0) = 0
                Next X
            Case 3
                X = CInt(TFDT.R(4))
                ' Ring numbers above 10 are ignored.
                If X > UBound(ZX, 1) Then
                    Exit Sub
                End If
                J = ZX(X, 0) + 1
                If J = 1 Then
                    ZX(X, 1) = TFDT.R(0)
                    ZY(X, 1) = TFDT.R(1)
                    ZX(X, 2) = TFDT.R(2)
                    ZY(X, 2) = TFDT.R(3)
                    ZX(X, 0) = 2
                Else
                    ZX(X, J) = TFDT.R(2)
                    ZY(X, J) = TFDT.R(3)
                    ZX(X, 0) = J
                End If
            Case 4
                For X = 0 To 10
                    If ZX(X, 0) = 0 Then Exit For

                    ' Ring 0 uses the current color c and the other rings black, all half
                    ' transparent.
                    Writer.WriteLine("Shape {")
                    If X = 0 Then
                        Writer.WriteLine("appearance Appearance{material Material{diffuseColor " & c(1) & " " & c(2) & " " & c(3) & " transparency 0.5} }")
                    Else
                        Writer.WriteLine("appearance Appearance{material Material{diffuseColor 0 0 0 transparency 0.5} }")
                    End If
                    Writer.WriteLine("geometry IndexedFaceSet{")
                    Writer.WriteLine("coord Coordinate {point[")
                    sa = "coordIndex["
                    ' Points are projected as in D_XYSET at height Ys and indexed 0 to n - 1 in
                    ' order as one face; solid FALSE makes the face visible from both sides.
                    For J = 1 To ZX(X, 0)
                        x1 = (ZX(X, J) - D_X0) * D_BAI
                        If Math.Abs(x1) < 0.1 Then
                            x1 = 0
                        End If
                        y1 = (D_Y0 - ZY(X, J)) * D_BAI
                        If Math.Abs(y1) < 0.1 Then
                            y1 = 0
                        End If
                        If J = ZX(X, 0) Then
                            Writer.WriteLine(x1 & Ys & y1 & "]}")
                            sa = sa & CStr(J - 1) & "]"

                        Else
                            Writer.WriteLine(x1 & Ys & y1 & ",")
                            sa = sa & CStr(J - 1) & ","

                        End If
                    Next J
                    Writer.WriteLine(sa)
                    Writer.WriteLine("solid FALSE}}")
                Next X
        End Select
    End Sub
    ''' <summary>
    ''' Draws an arc (type 4, angles R(3) to R(4)) or a circle (type 3, set to 0 to 2π) of radius
    ''' R(2) around (R(0), R(1)). The shape is an extrusion of the rectangular cross section along
    ''' points taken every π/12, stored in ring 0 of ZX/ZY. Both ends are extended by BBB radians.
    ''' </summary>
    Private Sub ENKO()
        Dim P As Short
        Dim CNT As Short
        Dim ang As Single
        Dim BBB As Single

        If TFDT.typ = 3 Then
            TFDT.R(3) = 0
            TFDT.R(4) = Math.PI * 2
        End If

        If wx(1) <> TFDT.DCD Then
            Call W_SET()
        Else
            w0 = CSng(wy(1))
        End If

        ' BBB is the angle whose arc length is 0.75 * w0 in scene units; for example, w0 = 0.1, r
        ' = 5 and D_BAI = 0.2 give 0.075.
        BBB = wy(1) / (TFDT.R(2) * D_BAI) * 0.75

        CNT = 0
        ' Negative angles are brought into 0 to 2π, and the end moves one turn forward if it lies
        ' before the start, so the loop runs upward; for example, R(3) = 5.5 and R(4) = 0.5 become
        ' 5.5 to about 6.78.
        If TFDT.R(3) < 0 Then
            TFDT.R(3) = Math.PI * 2 + TFDT.R(3)
        End If
        If TFDT.R(4) < 0 Then
            TFDT.R(4) = Math.PI * 2 + TFDT.R(4)
        End If

        If TFDT.R(4) < TFDT.R(3) Then
            TFDT.R(4) = TFDT.R(4) + Math.PI * 2
        End If
        TFDT.R(3) = TFDT.R(3) - BBB

        ' Samples every 15° from the extended start; the last sample can fall short of R(4), and
        ' the point at R(4) + BBB ends the run. ZX(0, 0) receives the count.
        For ang = TFDT.R(3) To TFDT.R(4) Step Math.PI / 12
            CNT = CNT + 1
            ZX(0, CNT) = TFDT.R(0) + TFDT.R(2) * Math.Cos(ang)
            ZY(0, CNT) = TFDT.R(1) + TFDT.R(2) * Math.Sin(ang)
        Next ang
        CNT = CNT + 1
        ZX(0, CNT) = TFDT.R(0) + TFDT.R(2) * Math.Cos(TFDT.R(4) + BBB)
        ZY(0, CNT) = TFDT.R(1) + TFDT.R(2) * Math.Sin(TFDT.R(4) + BBB)
        ZX(0, 0) = CNT

        If wx(1) <> TFDT.DCD Then
            Call W_SET()
        Else
            w0 = CSng(wy(1))
        End If
        Call D_XYSET()

        Writer.WriteLine("Shape{")
        Writer.WriteLine("appearance Appearance{material Material{diffuseColor " & c(1) & " " & c(2) & " " & c(3) & "} }")
        Writer.WriteLine("geometry Extrusion{")
        ' The closed rectangle of half-width w0 and half-height HABA2 described at SHB.
        Writer.WriteLine("crossSection[" & -w0 & " " & SHB & w0 & " " & SHB & w0 & "-" & SHB & -w0 & "-" & SHB & -w0 & SHB1)
        sa = "spine["
        Writer.WriteLine(sa)
        ' Spine points are projected as in D_XYSET, all at height Ys.
        For P = 1 To ZX(0, 0)
            x1 = (ZX(0, P) - D_X0) * D_BAI
            If Math.Abs(x1) < 0.1 Then
                x1 = 0
            End If
            y1 = (D_Y0 - ZY(0, P)) * D_BAI
            If Math.Abs(y1) < 0.1 Then
                y1 = 0
            End If
            If P = ZX(0, 0) Then
                Writer.WriteLine(x1 & Ys & y1 & "]")

            Else
                Writer.WriteLine(x1 & Ys & y1 & ",")
            End If
        Next P
        Writer.WriteLine("}}")

    End Sub
    ''' <summary>
    ''' Draws a type-13 record. It closes an open spine, drops the record when its position lies
    ''' outside the window, and finds the ST_TABL row for its DCD. It then writes a grey cylinder
    ''' through layers WW1(0).L(0) to L(1), sized by DC(7), and one disk per layer whose color is
    ''' set and whose flag WW1(0).L(R + 1) is 1 or 3.
    ''' </summary>
    Private Sub RAND_SET(ByRef RID4_SW As Short, ByRef SCD As Short)
        Dim Y, R, I As Short
        Dim ZZ As Single
        If RID4_SW = 3 Then
            Writer.WriteLine("]}}")
        End If
        RID4_SW = 0

        Call D_XYSET()

        ' For type 13, D_XYSET checks only the position and returns before the SW40 override, so
        ' this clip applies in every mode.
        If HSW(0) = 1 Then
            Exit Sub
        End If

        ' SCD keeps its incoming value when no row matches.
        For I = 1 To ST_TABL(0).SCD
            If ST_TABL(I).SCD = TFDT.DCD Then
                SCD = I
                Exit For
            End If
        Next I

        Call GETFIELD_TFDT(TFDT, WW1(0))
        ' TFDT.DCD is overwritten with the table's codes so that W_SET looks up each size; the
        ' record's own code is no longer held.
        TFDT.DCD = ST_TABL(SCD).DC(7)
        Call W_SET()

        If w0 > 0 Then 'plate
            ' The grey cylinder is centered between the two layer heights and is as tall as their
            ' distance plus 1.5 slab thicknesses.
            ZZ = (D_Y(WW1(0).L(0)) + D_Y(WW1(0).L(1))) / 2
            Ys = " " & ZZ & " "
            Writer.WriteLine("Transform {")
            Writer.WriteLine("translation " & x1 & Ys & y1)
            Writer.WriteLine("children Shape {")
            Writer.WriteLine("appearance Appearance{material Material{diffuseColor 0.8 0.8 0.8} }")
            ZZ = D_Y(WW1(0).L(0)) - D_Y(WW1(0).L(1)) + HABA * 1.5
            Writer.WriteLine("geometry Cylinder{height " & ZZ & " radius " & w0 & "}")
            Writer.WriteLine("}}")
        End If

        For R = CInt(WW1(0).L(0)) To CInt(WW1(0).L(1))
            ' CShort rounds the color sum with halves to even, so rows summing below 0.5 count as
            ' unset; for example, 0.2 + 0.2 + 0.2 = 0.6 is drawn but 0.1 + 0.1 + 0.2 = 0.4 is not.
            Y = CShort(P_COL(R, 1) + P_COL(R, 2) + P_COL(R, 3))
            If Y > 0 And (WW1(0).L(R + 1) = 1 Or WW1(0).L(R + 1) = 3) Then
                ' The first layer uses DC(2) and layer PNo - 1 uses DC(3); the others use DC(5)
                ' for flag 1 or DC(4) for flag 3. When PNo - 1 is 1, Case 1 wins.
                Select Case R
                    Case 1
                        TFDT.DCD = ST_TABL(SCD).DC(2)
                    Case PL_TBL(0).PNo - 1
                        TFDT.DCD = ST_TABL(SCD).DC(3)
                    Case Else
                        If WW1(0).L(R + 1) = 1 Then
                            TFDT.DCD = ST_TABL(SCD).DC(5)
                        Else
                            TFDT.DCD = ST_TABL(SCD).DC(4)
                        End If
                End Select
                Call W_SET()
                If w0 > 0 Then
                    For Y = 1 To 3
                        c(Y) = P_COL(R, Y)
                    Next Y

                    ' A disk of height HABA at the layer height, in the layer's color.
                    Ys = " " & D_Y(R) & " "
                    Writer.WriteLine("Transform {")
                    Writer.WriteLine("translation " & x1 & Ys & y1)
                    Writer.WriteLine("children Shape {")
                    Writer.WriteLine("appearance Appearance{material Material{diffuseColor " & c(1) & " " & c(2) & " " & c(3) & "} }")
                    ZZ = D_Y(WW1(0).L(0)) - D_Y(WW1(0).L(1))
                    Writer.WriteLine("geometry Cylinder{height " & HABA & " radius " & w0 & "}")
                    Writer.WriteLine("}}")
                End If
            End If
        Next R
        ' W_SET ran with a type-13 record, which does not update the wx/wy cache, yet w0, ty and
        ' TYS have changed. Resetting wx(1) makes the next record call W_SET instead of reusing
        ' them.
        wx(1) = -1
    End Sub

    ''' <summary>
    ''' Writes lines as extrusions of the rectangular cross section along a spine, joining connected
    ''' records into one spine. RID 1 is a lone segment, RID 2 starts a polyline, RID 3 continues it
    ''' and RID 4 ends it. RID4_SW = 3 means a spine is open in the file, closed later with "]}}".
    ''' ZZ is the layer, kept in BZ together with the end point in BX/BY.
    ''' </summary>
    Private Sub LINE_SET(ByRef ZZ As Short, ByRef RID4_SW As Short)
        Dim ZZ1 As Single

        ' Reuses the cached width when the code matches the last W_SET lookup.
        If wx(1) <> TFDT.DCD Then
            Call W_SET()
        Else
            w0 = CSng(wy(1))
        End If

        Select Case TFDT.RID
            Case 2, 1
                If RID4_SW = 3 Then
                    Writer.WriteLine("]}}")
                    RID4_SW = 0
                End If
                Call D_XYSET()
                ' When both ends lie beyond the same window edge, nothing is written.
                If HSW(0) = 2 Then Exit Sub

            Case 3
                Call D_XYSET()
                If HSW(0) = 2 Then Exit Sub

                ' A start outside the window closes an open spine and starts a new one (RID 2) at
                ' LsetZ. Without an open spine the record stays RID 3 and still opens a new shape.
                If HSW(0) = 1 Then
                    If RID4_SW = 3 Then
                        Writer.WriteLine("]}}")
                        TFDT.RID = 2
                    End If
                Else
                    ' A start inside the window continues the open spine with a point 0.02 from
                    ' the previous end toward the new end, and then the new end.
                    dx = BX + Math.Sign(x2 - BX) * 0.02
                    dy = BY + Math.Sign(y2 - BY) * 0.02
                    sa = " " & dx & Ys & dy & ","
                    Writer.WriteLine(sa)
                    sa = " " & x2 & Ys & y2 & ","
                    BX = x2
                    BY = y2
                    BZ = ZZ
                    Writer.WriteLine(sa)
                    RID4_SW = 3
                    GoTo LsetLine
                End If

            Case 4
                ' RID 4 ends the polyline at LsetT.
                GoTo LsetT

            Case Else
                GoTo LsetLine
        End Select
' Opens a new Shape and a spine at (x1, y1). A segment whose drawing Y values are under 0.1 apart
' gets a lead-in point 0.02 before the start along Z; others get a second point 0.02 from the
' start toward the end on each axis. For example, a segment from (1, 2) to (5, 2) in scene units
' gives the spine 1 Ys 1.98, 1 Ys 2, 5 Ys 2.
LsetZ:
        RID4_SW = 0
        Writer.WriteLine("Shape{")
        Writer.WriteLine("appearance Appearance{material Material{diffuseColor " & c(1) & " " & c(2) & " " & c(3) & "} }")
        Writer.WriteLine("geometry Extrusion{")
        Writer.WriteLine("crossSection[" & -w0 & " " & SHB & w0 & " " & SHB & w0 & "-" & SHB & -w0 & "-" & SHB & -w0 & SHB1)
        sa = "spine["
        If Math.Abs(TFDT.R(1) - TFDT.R(3)) < 0.1 Then
            ZZ1 = y1 - 0.02
            sa = sa & x1 & Ys & ZZ1 & ","
            Writer.WriteLine(sa)
            sa = " " & x1 & Ys & y1 & ","
            Writer.WriteLine(sa)
        Else
            sa = sa & x1 & Ys & y1 & ","
            Writer.WriteLine(sa)
            dx = x1 + Math.Sign(x2 - x1) * 0.02
            dy = y1 + Math.Sign(y2 - y1) * 0.02
            sa = " " & dx & Ys & dy & ","
            Writer.WriteLine(sa)
        End If
        BX = x2
        BY = y2
        BZ = ZZ
        sa = " " & x2 & Ys & y2
        ' A lone segment closes its spine at once; otherwise the spine stays open with a trailing
        ' comma.
        If TFDT.RID = 1 Then
            Writer.WriteLine(sa)
            Writer.WriteLine("]}}")
            RID4_SW = 0
            GoTo LsetLine
        End If
        Writer.WriteLine(sa & ",")
        RID4_SW = 3
        GoTo LsetLine

' At a closing record, both ends beyond one edge only close an open spine, and a start outside
' closes it and redraws the record as a lone segment. Otherwise the last two points are written
' without a comma and the spine is closed.
LsetT:
        Call D_XYSET()
        If HSW(0) = 2 Then
            If RID4_SW <> 3 Then GoTo LsetLine
        Else
            If HSW(0) = 1 Then
                If RID4_SW = 3 Then
                    Writer.WriteLine("]}}")
                End If
                TFDT.RID = 1
                GoTo LsetZ
            End If

            dx = BX + Math.Sign(x2 - BX) * 0.02
            dy = BY + Math.Sign(y2 - BY) * 0.02
            sa = " " & dx & Ys & dy & ","
            Writer.WriteLine(sa)
            sa = " " & x2 & Ys & y2
            Writer.WriteLine(sa)
        End If
        If RID4_SW = 3 Then
            Writer.WriteLine("]}}")
        End If
        ' Resets the layer memory so that the next line starts afresh.
        BZ = 0
        RID4_SW = 0
LsetLine:
    End Sub
    ''' <summary>
    ''' Projects the record's start (R(0), R(1)) and, except for types 13 and 2, its end (R(2),
    ''' R(3)) into scene coordinates: x = (X - D_X0) * D_BAI and z = (D_Y0 - Y) * D_BAI. Values
    ''' under 0.1 in size snap to 0, and each point is flagged against the window x in -20..20, z in
    ''' -35..25. For example, with D_X0 = 100 and D_BAI = 0.2, X = 150 gives 10 (inside) and X = 250
    ''' gives 30 (outside).
    ''' </summary>
    Private Sub D_XYSET()
        x1 = (TFDT.R(0) - D_X0) * D_BAI
        If Math.Abs(x1) < 0.1 Then
            x1 = 0
        End If
        y1 = (D_Y0 - TFDT.R(1)) * D_BAI
        If Math.Abs(y1) < 0.1 Then
            y1 = 0
        End If
        If x1 < 20 And x1 > -20 And y1 < 25 And y1 > -35 Then
            HSW(0) = 0
        Else
            HSW(0) = 1
        End If

        ' Single-point records stop here, before the SW40 override.
        If TFDT.typ = 13 Or TFDT.typ = 2 Then
            Exit Sub
        End If

        x2 = (TFDT.R(2) - D_X0) * D_BAI
        If Math.Abs(x2) < 0.1 Then
            x2 = 0
        End If
        y2 = (D_Y0 - TFDT.R(3)) * D_BAI
        If Math.Abs(y2) < 0.1 Then
            y2 = 0
        End If
        If x2 < 20 And x2 > -20 And y2 < 25 And y2 > -35 Then
            HSW(1) = 0
        Else
            HSW(1) = 1
        End If

        ' With SW40 set, no end point is clipped.
        If SW40 Then
            HSW(0) = 0
            HSW(1) = 0
            Exit Sub
        End If
        If HSW(0) = 0 And HSW(1) = 0 Then
            Exit Sub
        End If

        ' HSW(0) becomes 2 when both ends lie beyond the same edge; otherwise it keeps the start's
        ' own flag.
        If (HSW(0) = 1 And HSW(1) = 1) Then
            If x1 < -20 And x2 < -20 Then
                HSW(0) = 2
                Exit Sub
            End If
            If x1 > 20 And x2 > 20 Then
                HSW(0) = 2
                Exit Sub
            End If
            If y1 < -35 And y2 < -35 Then
                HSW(0) = 2
                Exit Sub
            End If
            If y1 > 25 And y2 > 25 Then
                HSW(0) = 2
                Exit Sub
            End If
        End If
    End Sub
    ''' <summary>
    ''' Looks up TFDT.DCD in DC_TBL entries 1 to DC_TBL_MAX() and sets ty and the half-width w0:
    ''' R(0) * D_BAI / 2, or the first COM_GETCASIZE result for ty 15. For ty 1 to 4 and 15 it also
    ''' sets the box sizes TYS, and every size is at least 0.01; for example, R(0) = 1 at D_BAI =
    ''' 0.2 gives w0 = 0.1. Each non-matching entry sets w0 to 0, so an unknown code leaves w0 = 0
    ''' and ty and TYS unchanged.
    ''' </summary>
    Private Sub W_SET()
        Dim i As Short
        Dim z1, z2 As Double

        For i = 1 To DC_TBL_MAX()
            If DC_TBL(i).cd = TFDT.DCD Then
                ty = DC_TBL(i).typ Mod 16
                If ty <> 15 Then
                    w0 = DC_TBL(i).R(0) * D_BAI / 2
                Else
                    Call COM_GETCASIZE(CInt(DC_TBL(i).cd), z2, z1)
                    w0 = z2
                End If
                If w0 < 0.01 Then
                    w0 = 0.01
                End If
                ' Type-13 records do not update the cache, so a lookup made for RAND_SET is not
                ' reused by later records.
                If TFDT.typ <> 13 Then
                    wx(1) = DC_TBL(i).cd
                    wy(1) = w0
                End If
                If ty >= 1 And ty <= 4 Then 'hole
                    TYS(0) = DC_TBL(i).R(0) * D_BAI
                    If TYS(0) < 0.01 Then
                        TYS(0) = 0.01
                    End If
                    TYS(1) = DC_TBL(i).R(1) * D_BAI
                    If TYS(1) < 0.01 Then
                        TYS(1) = 0.01
                    End If
                ElseIf ty = 15 Then
                    TYS(0) = z2 * D_BAI
                    If TYS(0) < 0.01 Then
                        TYS(0) = 0.01
                    End If
                    TYS(1) = z1 * D_BAI
                    If TYS(1) < 0.01 Then
                        TYS(1) = 0.01
                    End If
                End If
                Exit Sub
            Else
                w0 = 0
            End If
        Next i
    End Sub

    ''' <summary>
    ''' Returns in ZZ the record's layer number, or 0 to skip the record when the layer has KASI = 1
    ''' or its PNo exceeds the layer count, and sets Ys to that layer's height and c to its color.
    ''' When the layer differs from BZ, a continuing record becomes a start (RID 3 to 2) or a lone
    ''' segment (RID 4 to 1) after any open spine is closed, so no spine spans two heights.
    ''' </summary>
    Private Sub LAY_COL_and_END_Check(ByRef ZZ As Short, ByRef RID4_SW As Short)
        If TF_IX(TFDT.L).KASI = 1 Then
            ZZ = 0
            Exit Sub
        End If
        ZZ = TF_IX(CInt(TFDT.L)).PNo
        If ZZ > PL_TBL(0).PNo Then
            ZZ = 0
            Exit Sub
        End If
        Ys = " " & D_Y(ZZ) & " "
        If BZ <> ZZ Then
            If TFDT.RID = 3 Then
                If RID4_SW = 3 Then
                    Writer.WriteLine("]}}")
                    RID4_SW = 0
                End If
                TFDT.RID = 2
            End If
            If TFDT.RID = 4 Then
                If RID4_SW = 3 Then
                    Writer.WriteLine("]}}")
                    RID4_SW = 0
                End If
                TFDT.RID = 1
            End If
        End If
        Dim c1 As System.Drawing.Color
        ' Converts the OLE layer color to fractions rounded to two decimals.
        c1 = System.Drawing.ColorTranslator.FromOle(TF_IX(CInt(TFDT.L)).L_COL)
        c(1) = Math.Round(c1.R / 255, 2)
        c(2) = Math.Round(c1.G / 255, 2)
        c(3) = Math.Round(c1.B / 255, 2)
    End Sub

    ''' <summary>
    ''' Sets D3_mode back to 0 and disposes of the browser before the form closes.
    ''' </summary>
    Private Sub CMD_END_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CMD_END.Click
        D3_mode = 0
        WEB.Dispose()
        Me.Close()
    End Sub
    Private Sub CMD_END_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles CMD_END.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        ' KeyData holds the modifier flags above the low 16 bits, so dividing by &H10000 gives
        ' Shift = 1, Control = 2 and Alt = 4, combined, as key_in_proc receives them.
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        key_in_proc(KeyCode, Shift)
    End Sub

    Private Sub DISP_3D_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        key_in_proc(KeyCode, Shift)
    End Sub

    ''' <summary>
    ''' Builds and shows the first scene, then starts MIRACLE_1's Timer1 at 500 ms with timer1_sw =
    ''' 21.
    ''' </summary>
    Private Sub DISP_3D_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        IsInitializing = True
        DISP_3D_InitString()
        Call SetCharset(Me)
        ' Centers the form vertically on the screen and horizontally relative to MIRACLE_1's left
        ' edge.
        Me.Top = (My.Computer.Screen.Bounds.Height - Me.Height) / 2
        Me.Left = MIRACLE_1.Left + (My.Computer.Screen.Bounds.Width - Me.Width) / 2
        SW40 = 0

        ' Double-quote character for the VRML strings.
        a = CStr(Chr(&H22))
        If WTHE(0) <> 0 Then
            Part_Disp = 1
        Else
            Part_Disp = 0
        End If
        ' KIHON_SET must come first, because it sets the scale and opens Writer; TFDT_TO_VRML then
        ' writes to Writer and closes it before the file is loaded.
        Call KIHON_SET()

        Call TFDT_TO_VRML()

        WEB.Navigate(New System.Uri(FL_PASS))

        mini_win_ON(31) = ShowStatus.Show
        D3_HABA = 2.5
        work_dw.KOKOVisible = False
        MIRACLE_1.Timer1.Interval = 500
        timer1_sw = 21
        MIRACLE_1.Timer1.Enabled = True

        IsInitializing = False
        ' Resize was suppressed during Load, so WEB is laid out here once.
        DISP_3D_Resize(eventSender, eventArgs)
    End Sub
    Private Sub DISP_3D_Resize(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Resize
        If IsInitializing = True Then
            Exit Sub
        End If
        ' WEB fills the full width and the height above PIC.
        WEB.Top = 0
        WEB.Left = 0
        WEB.Height = PIC.Top
        WEB.Width = Me.ClientRectangle.Width
    End Sub
    Private Sub DISP_3D_FormClosed(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        ' Marks the window as hidden and resets D3_mode and KOKOVisible.
        mini_win_ON(31) = ShowStatus.Hide
        D3_mode = 0
        work_dw.KOKOVisible = False
    End Sub

    ''' <summary>
    ''' Index 0 selects D3_mode 1 and index 1 selects D3_mode 2. The chosen button is highlighted,
    ''' and the three HH buttons are shown with the first selected and D3_HABA back at 2.5; the new
    ''' mode takes effect at the next timer rebuild.
    ''' </summary>
    Private Sub H_SW_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles H_SW.Click
        Dim Index As Short = H_SW.GetIndex(eventSender)
        Dim i As Short
        If Index = 0 Then
            D3_mode = 1
            H_SW(0).BackColor = System.Drawing.ColorTranslator.FromOle(&H80FFFF)
            H_SW(1).BackColor = System.Drawing.ColorTranslator.FromOle(&HFFFFFF)
            For i = 0 To 2
                HH(i).BackColor = System.Drawing.ColorTranslator.FromOle(&HFFFFFF)
                HH(i).Visible = True
            Next i
            D3_HABA = 2.5
            HH(0).BackColor = System.Drawing.ColorTranslator.FromOle(&H80FFFF)
        Else
            D3_mode = 2
            H_SW(0).BackColor = System.Drawing.ColorTranslator.FromOle(&HFFFFFF)
            H_SW(1).BackColor = System.Drawing.ColorTranslator.FromOle(&H80FFFF)
            For i = 0 To 2
                HH(i).BackColor = System.Drawing.ColorTranslator.FromOle(&HFFFFFF)
                HH(i).Visible = True
            Next i
            D3_HABA = 2.5
            HH(0).BackColor = System.Drawing.ColorTranslator.FromOle(&H80FFFF)
        End If
    End Sub
    ''' <summary>
    ''' The HH buttons choose a D3_HABA of 2.5, 5 or 10 and highlight the chosen one.
    ''' </summary>
    Private Sub HH_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles HH.Click
        Dim Index As Short = HH.GetIndex(eventSender)
        Dim i As Short
        For i = 0 To 2
            HH(i).BackColor = System.Drawing.ColorTranslator.FromOle(&HFFFFFF)
        Next i
        HH(Index).BackColor = System.Drawing.ColorTranslator.FromOle(&H80FFFF)
        Select Case Index
            Case 0
                D3_HABA = 2.5
            Case 1
                D3_HABA = 5
            Case 2
                D3_HABA = 10
        End Select
    End Sub

    Private Sub PIC_KeyDown(ByRef KeyCode As Short, ByRef Shift As Short)
        key_in_proc(KeyCode, Shift)
    End Sub


    ''' <summary>
    ''' Rebuilds and reloads the scene. D3_mode is negated during the build so that KIHON_SET picks
    ''' the navigation type (0 and 1 give EXAMINE, 2 gives NONE), then restored; both branches do
    ''' the same. In mode 2, a memory load above 95 shows a message and drops back to mode 1. This
    ''' form's Timer1 stays off, and MIRACLE_1's Timer1 is re-armed at 500 ms with timer1_sw = 21.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Timer1.Tick
        ' Any error resumes at the next statement, so the timer is still re-armed.
        On Error GoTo EXIT_T

        Timer1.Enabled = False

        If D3_mode = 0 Then work_dw.KOKOVisible = False
        If D3_mode = 0 Or D3_mode = 1 Then
            D3_mode = -D3_mode
            Call KIHON_SET()

            Call TFDT_TO_VRML()
        Else
            D3_mode = -D3_mode
            Call KIHON_SET()
            Call TFDT_TO_VRML()
        End If
        WEB.Navigate(New System.Uri(FL_PASS))

        D3_mode = -D3_mode

        Call MIRACLE_1.MemoryDraw()

        If D3_mode = 2 Then
            If lpBuffer0.dwMemoryLoad > 95 And lpBuffer0.dwAvailPhys >= 0 Then
                MsgBox(UpgradeUtility.ResourcesGetString(2556), MsgBoxStyle.OkOnly, UpgradeUtility.ResourcesGetString(6081))
                D3_mode = 1
                H_SW(0).BackColor = System.Drawing.ColorTranslator.FromOle(&H80FFFF)
                H_SW(1).BackColor = System.Drawing.ColorTranslator.FromOle(&HFFFFFF)

            End If
        End If
        MIRACLE_1.Timer1.Interval = 500
        timer1_sw = 21
        MIRACLE_1.Timer1.Enabled = True
        Exit Sub
EXIT_T:
        Resume Next
    End Sub


    ''' <summary>
    ''' Loads the captions from resources; On Error Resume Next lets each assignment fail on its own
    ''' without stopping the rest.
    ''' </summary>
    Private Sub DISP_3D_InitString()
        On Error Resume Next

        Me.Text = UpgradeUtility.ResourcesGetString(741)
        CMD_END.Text = UpgradeUtility.ResourcesGetString(6511)
        HH(1).Text = UpgradeUtility.ResourcesGetString(2882)
        HH(0).Text = UpgradeUtility.ResourcesGetString(4448)
        HH(2).Text = UpgradeUtility.ResourcesGetString(4346)
        Label1.Text = UpgradeUtility.ResourcesGetString(5763)
        H_SW(0).Text = UpgradeUtility.ResourcesGetString(1848)
        H_SW(1).Text = UpgradeUtility.ResourcesGetString(6080)
    End Sub

    ''' <summary>
    ''' Writes the same kind of scene header as KIHON_SET, with fixed viewpoints for the 40-unit
    ''' scene and an added downward DirectionalLight; the mode and the part flag come from the
    ''' constructor.
    ''' </summary>
    Private Class VRML
        Private Writer As FileUtility.ReportOut
        Private DoubleQuoteChar As String = """"
        Private Mode As Short
        Private PartMode As Boolean
        Private ProgramName As String

        ''' <summary>
        ''' Leaves Mode at 0, PartMode False and ProgramName Nothing.
        ''' </summary>
        Public Sub New()

        End Sub
        Public Sub New(ByVal _Mode As Short, ByVal _DispPart As Boolean)
            Mode = _Mode
            PartMode = _DispPart
            ProgramName = "PELRANO One"
        End Sub
        ''' <summary>
        ''' Deletes the file, opens Writer on it and writes the header; Writer stays open for
        ''' further output.
        ''' </summary>
        Public Sub Initialize(ByVal FileName As String)
            FileUtility.FileDelete(FileName)
            Writer = New FileUtility.ReportOut(FileName, False)

            Writer.WriteLine("#VRML V2.0 utf8")
            Writer.WriteLine("#VR1.wrl")
            Writer.WriteLine("WorldInfo {")
            ' ProgramName is passed as the argument for the {0} placeholder.
            Writer.WriteLine("info [ ""{0} 3D Display process"" ]", ProgramName)
            Writer.WriteLine("title ""{0}""", ProgramName)
            Writer.WriteLine("}")

            ' Mode 0 or -1 gives EXAMINE navigation, as in KIHON_SET.
            If Mode = 0 Or Mode = -1 Then
                Writer.WriteLine("NavigationInfo { headlight TRUE type ""EXAMINE"" }")
            Else
                Writer.WriteLine("NavigationInfo { headlight TRUE type ""NONE"" }")
            End If

            Writer.WriteLine("DirectionalLight{direction 0 -100 0 }")

            Writer.WriteLine("DEF FRONT_VIEW Viewpoint {position 0 25 30 orientation -1 0 0 0.6 description ""Front View""}")
            Writer.WriteLine("DEF TOP_VIEW Viewpoint {position 0 40 0 orientation -1 0 0 1.57 description ""Top View""}")
            Writer.WriteLine("DEF RIGHT_VIEW Viewpoint {position 40 0 0 orientation 0 1 0 1.57 description ""Right View""}")
            Writer.WriteLine("DEF BOTTOM_VIEW Viewpoint {position 0 -40 0 orientation 1 0 0 1.57 description ""Bottom View""}")
            Writer.WriteLine("DEF LEFT_VIEW Viewpoint {position -40 0 0 orientation 0 -1 0 1.57 description ""Left View""}")

            If PartMode Then
                Writer.WriteLine("Background {")
                Writer.WriteLine("skyColor [ 0.6 0.6 0.8, 0.6 0.6 0.8] ")
                Writer.WriteLine("groundColor [ 0.6 0.6 0.8, 0.6 0.6 0.8] }")
            End If

        End Sub

    End Class
End Class
