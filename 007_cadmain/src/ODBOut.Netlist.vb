' Builds the ODB++ cadnet netlist file from the board's nets and writes it under Step_Dir. The
' header depends on VersNo, and VersNo 7 forces Unit to 0 for the whole run. The code collects
' distinct signal names, numbers them, then walks each signal's nets through GetConduction to turn
' pads and typ-13 track records into numbered net point lines. Entries in RList become points of a
' trailing $NONE$ net. All lines build up in one list and are handed to ReportWriter at the end.
Option Strict Off
Option Explicit On
Imports Common
Imports Common.PDPBasicModule
Imports Common.DefineModule
Imports Common.calcModule
Imports Common.Declare_Nclstd
Imports Common.FileUtility
Imports DataSetLibrary.FilePackage.BoadFileModule
Imports DataSetLibrary.FilePackage.FileLyoutModule
Imports System.Math
Imports VB = Microsoft.VisualBasic
Partial Public Class ODBOut
    Inherits System.Windows.Forms.Form

#Region "ODB++ Outputサブルーチン"


#Region "NetList出力"

    ''' <summary>
    ''' Output goes only into the local MOUT list and one call to ReportWriter. It reads shared
    ''' tables (NETS, TF_DT, BTF_DT, ST_TABL, DC_TBL, Pcnv, rctb) and temporarily changes the shared
    ''' Unit, so Unit must be restored on every exit path.
    ''' </summary>
    Private Sub NetlistOut()

        Dim MOUT As New ArrayList 'netlist書き込み用配列
        ' Distinct signal names in first-seen order. A name's position here becomes the net number
        ' written at the start of every point line for that signal.
        Dim siglst As New ArrayList
        ' Finished point lines for the current signal only, used to skip exact duplicates. It is
        ' cleared for each signal, so the same line can still appear under two different signals.
        Dim linelst As New ArrayList 'netlist 座標
        ' Formatted pin coordinates already emitted for the current signal. It is compared against
        ' a net node's coordinate string so that node does not expand a second time.
        Dim pinlst As New ArrayList

        ' buf starts equal to Unit, so the handler's restore leaves Unit unchanged if an error
        ' hits before the header saves it.
        Dim buf As Integer = Unit
        Dim netplt As String
        Dim i, j As Integer
        Dim y, sw1 As Integer
        Dim FileName As String 'ファイル名
        Dim dbr As Double
        Dim dtyp As Integer
        Dim str1 As String
        Dim pinstr As String
        Dim abs_l As Single
        Dim pinpos As String
        Dim sx As Double, sy As Double, ex As Double, ey As Double 'パッドのPAD座標
        Dim radian As Double

        ' Any runtime error jumps to EndSub, which puts back the saved Unit, shows the error and
        ' ends the netlist output. A file is not written from a netlist whose build failed.
        On Error GoTo EndSub
        MOUT.Clear()
        siglst.Clear()

        Dim asf As Double
        Dim cosa As Double, sina As Double

        ' NETS(0).X holds the net count. With no nets, nothing is built or written and Unit is
        ' never touched.
        If NETS(0).X > 0 Then

            DataSetLibrary.DataSet.Instance().CppFacade.CppNetMoveAll()

            'Netlist Point作成
            '*ヘッダ
            Call MOUT.Add("#")
            ' For VersNo 7, the current Unit is saved in buf and Unit is forced to 0. Every NumCnv
            ' branch below then takes its Unit = 0 format, and no UNITS line is written. Other
            ' versions declare UNITS from the current Unit and add the staggered option.
            If VersNo = 7 Then
                buf = Unit
                Unit = 0
                Call MOUT.Add("H optimize n")
            Else
                If Unit = 0 Then
                    Call MOUT.Add("UNITS=INCH")
                Else
                    Call MOUT.Add("UNITS=MM")
                End If
                Call MOUT.Add("H optimize n staggered n")
            End If

            Call MOUT.Add("#")

            'signal layer set
            For i = 1 To NETS(0).X
                ' Only nets with flg = 1 name a signal here, and IndexOf keeps each name once, in
                ' order of first appearance.
                If NETS(i).flg = 1 Then
                    str1 = NETS(i).SIG_String
                    If siglst.Count > 0 Then
                        If siglst.IndexOf(str1) < 0 Then
                            Call siglst.Add(str1)
                        End If
                    Else
                        Call siglst.Add(str1)
                    End If
                End If
            Next i

            'NONEネット追加
            If (Me.RList.Count > 0) Then
                ' $NONE$ is added last, after the dedup check, so it takes the highest net number
                ' whenever RList has entries.
                Call siglst.Add("$NONE$")
            End If

            If siglst.Count > 0 Then
                'NETリスト
                For i = 0 To siglst.Count - 1
                    ' Example: siglst ("GND", "VCC", "$NONE$") gives "$0 GND", "$1 VCC", "$2
                    ' $NONE$", and each point line of VCC then starts with 1.
                    Call MOUT.Add("$" & CStr(i) & " " & siglst.Item(i))
                Next i
                Call MOUT.Add("#")
                Call MOUT.Add("# Netlist Point")
                Call MOUT.Add("#")


                pinpos = ""
                For i = 0 To siglst.Count - 1
                    linelst.Clear()
                    pinlst.Clear()
                    ' The $NONE$ entry takes its points from RList instead of NETS, in the Else
                    ' branch below.
                    If siglst.Item(i) <> "$NONE$" Then

                        For j = 1 To NETS(0).X
                            Select Case NETS(j).flg
                                ' This accepts any nonzero flg, so nets with other flag values
                                ' also add points here, as long as their SIG_String equals a name
                                ' collected from flg = 1 nets.
                                Case Is <> 0

                                    If siglst.Item(i) = NETS(j).SIG_String Then
                                        ' netplt briefly holds the node's formatted coordinates
                                        ' only for the pinlst test. It is overwritten with the net
                                        ' number before any line is built.
                                        Call XY_Cnv(NETS(j).X, NETS(j).Y, netplt) '                    ノード座標
                                        If pinlst.IndexOf(netplt) < 0 Then
                                            ' GetConduction fills the shared crctb count and rctb
                                            ' entries for net j. The loop below reads them at
                                            ' once, before any later call can replace them.
                                            Call GetConduction(j, 1)
                                            If crctb > 0 Then
                                                For Cindex As Integer = 0 To crctb - 1

                                                    ' An entry with fid = 1 is a pad. Its bsr indexes
                                                    ' the placement record in TF_DT and its psr indexes
                                                    ' the pad record in BTF_DT. Every other entry is
                                                    ' handled as track data in the Else branch.
                                                    If rctb(Cindex).fid = 1 Then
                                                        'PAD座標
                                                        netplt = i
                                                        ' R(0), R(1) and R(2) of the placement record are
                                                        ' read as origin X, origin Y and angle in radians.
                                                        ' dbr and sy hold the origin for the rotation call.
                                                        dbr = TF_DT(rctb(Cindex).bsr).R(0)
                                                        sy = TF_DT(rctb(Cindex).bsr).R(1)
                                                        radian = TF_DT(rctb(Cindex).bsr).R(2)

                                                        'パッドのポジションオフセットを反映
                                                        BTFDT = BTF_DT(rctb(Cindex).psr)
                                                        ' The pad's position offset is added to the origin.
                                                        ' RotateAbsPoint then gets that point, the origin
                                                        ' and the cos/sin of the angle to apply the pad
                                                        ' angle.
                                                        sx = BTFDT.R(0) + dbr
                                                        ey = BTFDT.R(1) + sy

                                                        'パッド角度を反映
                                                        cosa = Cos(radian)
                                                        sina = Sin(radian)
                                                        RotateAbsPoint(dbr, sy, sx, ey, cosa, sina)

                                                        ' pinstr keeps the formatted pad position. Later
                                                        ' reuse of sx and sy for aperture sizes does not
                                                        ' change it.
                                                        Call XY_Cnv(sx, ey, pinstr)
                                                        '非丸型パッド
                                                        If BTFDT.typ = 13 Then
                                                            dtyp = 0
                                                            For y = 1 To ST_TABL(0).SCD
                                                                If ST_TABL(y).SCD = BTFDT.DCD Then
                                                                    dtyp = ST_TABL(y).DC7
                                                                    Exit For
                                                                End If
                                                            Next

                                                            ' A dtyp of 0 means no ST_TABL row matched or DC7
                                                            ' was 0. The pad is then skipped with no point line.
                                                            If dtyp > 0 Then
                                                                str1 = ""
                                                                For sw1 = 1 To DC_TBL_MAX()
                                                                    If dtyp = DC_TBL(sw1).CD Then
                                                                        If Unit = 0 Then
                                                                            ' Half of R(0) is written as a radius. If no DC_TBL
                                                                            ' code matches, str1 stays empty and the line gets
                                                                            ' an empty field.
                                                                            NumCnv(2, DC_TBL(sw1).R(0) / 2, str1)
                                                                        Else
                                                                            NumCnv(3, (DC_TBL(sw1).R(0) / 2), str1)
                                                                        End If

                                                                        Exit For
                                                                    End If
                                                                Next sw1
                                                                'net point
                                                                netplt = netplt & " " & str1 & " " & pinstr & " B e e staggered 0 0 0"

                                                            Else
                                                                ' Jumps to the label just before Next, so only this
                                                                ' conduction entry is dropped and the loop goes on.
                                                                GoTo cont
                                                            End If

                                                        Else
                                                            '丸型パッド
                                                            'アパチャー抽出
                                                            netplt = netplt & " " & "0.002 " & pinstr

                                                            'L,D判定
                                                            For y = 1 To Pcnv(0).PNo
                                                                If Pcnv(y).LNO = BTFDT.L Then
                                                                    If Pcnv(y).PNo = 1 Then
                                                                        netplt = netplt & " T "
                                                                    Else
                                                                        netplt = netplt & " D "
                                                                    End If
                                                                    Exit For
                                                                End If
                                                            Next

                                                            'DCODE値5,6は個別処理
                                                            str1 = ""
                                                            For sw1 = 1 To DC_TBL_MAX()
                                                                If BTFDT.DCD = DC_TBL(sw1).CD Then
                                                                    ' Only the low four bits of typ choose how the
                                                                    ' aperture size is written.
                                                                    Select Case (DC_TBL(sw1).typ Mod 16)
                                                                        Case 0, 5, 6, 8
                                                                            If Unit = 0 Then
                                                                                NumCnv(2, DC_TBL(sw1).R(0), str1)
                                                                            Else
                                                                                NumCnv(3, DC_TBL(sw1).R(0), str1)
                                                                            End If
                                                                            ' Shapes 0, 5, 6 and 8 write R(0) as both width and
                                                                            ' height, for example "0.6 0.6".
                                                                            netplt = netplt & str1 & " " & str1

                                                                        Case 1, 2, 3, 4
                                                                            ' Width and height are swapped when the pad angle is
                                                                            ' within 0.1 degree of 90 or 0.01 degree of 270. Any
                                                                            ' other angle, including 180, keeps R(0) as width.
                                                                            If (Abs(radian - PI / 2) < (PI / 180) * 0.1) Or (Abs(radian - (Math.PI * 3) / 2) < (PI / 180) * 0.01) Then
                                                                                sx = DC_TBL(sw1).R(1)
                                                                                sy = DC_TBL(sw1).R(0)
                                                                            Else
                                                                                sx = DC_TBL(sw1).R(0)
                                                                                sy = DC_TBL(sw1).R(1)
                                                                            End If
                                                                            If Unit = 0 Then
                                                                                NumCnv(2, sx, str1)
                                                                            Else
                                                                                NumCnv(3, sx, str1)
                                                                            End If
                                                                            netplt = netplt & str1 & " "

                                                                            If Unit = 0 Then
                                                                                NumCnv(2, sy, str1)
                                                                            Else
                                                                                NumCnv(3, sy, str1)
                                                                            End If
                                                                            netplt = netplt & str1

                                                                        ' These shape codes add no size fields, so the line
                                                                        ' goes straight on to " e e".
                                                                        Case 7, 9 To 14

                                                                        Case 15
                                                                            ' COM_GETCASIZE derives width and height from R(0)
                                                                            ' into sx and sy. They are then swapped under the
                                                                            ' same 90/270 degree test, with dbr as the
                                                                            ' temporary.
                                                                            Call COM_GETCASIZE(DC_TBL(sw1).R(0), sx, sy)
                                                                            If (Abs(radian - PI / 2) < (PI / 180) * 0.1) Or (Abs(radian - (Math.PI * 3) / 2) < (PI / 180) * 0.01) Then
                                                                                dbr = sx
                                                                                sx = sy
                                                                                sy = dbr
                                                                            End If
                                                                            If Unit = 0 Then
                                                                                NumCnv(2, sx, str1)
                                                                            Else
                                                                                NumCnv(3, sx, str1)
                                                                            End If
                                                                            netplt = netplt & str1 & " "

                                                                            If Unit = 0 Then
                                                                                NumCnv(2, sy, str1)
                                                                            Else
                                                                                NumCnv(3, sy, str1)
                                                                            End If
                                                                            netplt = netplt & str1

                                                                    End Select

                                                                    Exit For
                                                                End If
                                                            Next sw1
                                                            'net point
                                                            netplt = netplt & " e e"
                                                        End If

                                                        ' A pad line identical to one already written for
                                                        ' this signal is dropped. pinlst is also updated, so
                                                        ' a net node at that pin is later skipped.
                                                        If linelst.IndexOf(netplt) < 0 Then
                                                            Call MOUT.Add(netplt)
                                                            Call linelst.Add(netplt)
                                                            Call pinlst.Add(pinstr)
                                                        End If
                                                    Else
                                                        'line
                                                        If TF_DT(rctb(Cindex).bsr).RID = 1 Then
                                                            With TF_DT(rctb(Cindex).bsr)
                                                                If .typ = 13 Then
                                                                    ' Track records take their coordinates directly from
                                                                    ' R(0) and R(1), with no offset or rotation.
                                                                    netplt = i.ToString
                                                                    abs_l = .R(0)
                                                                    sy = .R(1)

                                                                    Call XY_Cnv(abs_l, sy, pinstr)

                                                                    dtyp = 0
                                                                    For sw1 = 1 To ST_TABL(0).SCD
                                                                        If ST_TABL(sw1).SCD = .DCD Then
                                                                            dtyp = ST_TABL(sw1).DC7
                                                                            Exit For
                                                                        End If
                                                                    Next
                                                                    ' The width lookup is the same as for non-round
                                                                    ' pads. A record with no DC7 code writes nothing.
                                                                    If dtyp > 0 Then
                                                                        str1 = ""
                                                                        For sw1 = 1 To DC_TBL_MAX()
                                                                            If dtyp = DC_TBL(sw1).CD Then
                                                                                If Unit = 0 Then
                                                                                    NumCnv(2, (DC_TBL(sw1).R(0) / 2), str1)
                                                                                Else
                                                                                    NumCnv(3, (DC_TBL(sw1).R(0) / 2), str1)
                                                                                End If

                                                                                Exit For
                                                                            End If
                                                                        Next sw1

                                                                        ' This line gets no duplicate check against linelst,
                                                                        ' unlike pad lines. The trailing v goes on every
                                                                        ' track point.
                                                                        netplt = netplt & " " & str1 & " " & pinstr & " B e e staggered 0 0 0 v"
                                                                        Call MOUT.Add(netplt)
                                                                        Call linelst.Add(netplt)
                                                                        Call pinlst.Add(pinstr)
                                                                    End If
                                                                End If
                                                            End With

                                                        Else
                                                            'start
                                                            asf = rctb(Cindex).bsr
                                                            'END
                                                            Do
                                                                ' A record with IID 9 redirects the walk to the
                                                                ' index stored in its R(0), and the steps below use
                                                                ' that target record.
                                                                If TF_DT(asf).IID = 9 Then
                                                                    asf = TF_DT(asf).R(0)
                                                                End If

                                                                If TF_DT(asf).typ = 13 Then
                                                                    netplt = i.ToString
                                                                    abs_l = TF_DT(asf).R(0)
                                                                    sy = TF_DT(asf).R(1)

                                                                    Call XY_Cnv(abs_l, sy, pinstr)

                                                                    dtyp = 0
                                                                    For sw1 = 1 To ST_TABL(0).SCD
                                                                        If ST_TABL(sw1).SCD = TF_DT(asf).DCD Then
                                                                            dtyp = ST_TABL(sw1).DC7
                                                                            Exit For
                                                                        End If
                                                                    Next

                                                                    If dtyp > 0 Then
                                                                        str1 = ""
                                                                        For sw1 = 1 To DC_TBL_MAX()
                                                                            If dtyp = DC_TBL(sw1).CD Then
                                                                                If Unit = 0 Then
                                                                                    NumCnv(2, (DC_TBL(sw1).R(0) / 2), str1)
                                                                                Else
                                                                                    NumCnv(3, (DC_TBL(sw1).R(0) / 2), str1)
                                                                                End If

                                                                                Exit For
                                                                            End If
                                                                        Next sw1

                                                                        ' The third field after B is e when RID is 2 or 4,
                                                                        ' and m for any other RID in the walk.
                                                                        If TF_DT(asf).RID = 2 Or TF_DT(asf).RID = 4 Then
                                                                            netplt = netplt & " " & str1 & " " & pinstr & " B e e staggered 0 0 0 v"

                                                                        Else
                                                                            netplt = netplt & " " & str1 & " " & pinstr & " B m e staggered 0 0 0 v"

                                                                        End If
                                                                    Else
                                                                        ' A typ 13 record with no size code ends the whole
                                                                        ' walk, not just this record.
                                                                        Exit Do
                                                                    End If
                                                                    Call MOUT.Add(netplt)
                                                                    Call linelst.Add(netplt)
                                                                    Call pinlst.Add(pinstr)


                                                                End If
                                                                ' The walk moves on while RID is below 4 and stops
                                                                ' at the first record with RID 4 or more. Example:
                                                                ' RID 2, 3, 3, 4 writes up to four points, the first
                                                                ' and last with e and the middle ones with m.
                                                                If TF_DT(asf).RID < 4 Then
                                                                    asf = asf + 1
                                                                Else
                                                                    Exit Do
                                                                End If
                                                            Loop
                                                        End If
                                                    End If
cont:

                                                Next
                                            End If
                                        End If
                                    End If
                            End Select
                        Next j
                    Else
                        'NONEネット追加
                        For j = 0 To Me.RList.Count - 1

                            ' Each RList entry is a slash-separated string. Field 1 is read as the
                            ' TF_DT placement index and field 2 as the BTF_DT pad index.
                            netplt = i.ToString

                            dbr = TF_DT(CSng(StrSep(RList.Item(j), "/", 1))).R(0)
                            sy = TF_DT(CSng(StrSep(RList.Item(j), "/", 1))).R(1)
                            radian = TF_DT(CSng(StrSep(RList.Item(j), "/", 1))).R(2)
                            BTFDT = BTF_DT(CSng(StrSep(RList.Item(j), "/", 2)))

                            'パッドのポジションオフセットを反映
                            ex = BTFDT.R(0) + dbr
                            ey = BTFDT.R(1) + sy

                            'パッド角度を反映
                            cosa = Cos(radian)
                            sina = Sin(radian)
                            RotateAbsPoint(dbr, sy, ex, ey, cosa, sina)

                            Call XY_Cnv(ex, ey, pinstr)

                            '非丸型パッド
                            If BTFDT.typ = 13 Then
                                dtyp = 0
                                For y = 1 To ST_TABL(0).SCD
                                    If ST_TABL(y).SCD = BTFDT.DCD Then
                                        dtyp = ST_TABL(y).DC7
                                        Exit For
                                    End If
                                Next

                                ' A typ 13 pad with no size code is skipped through the pass
                                ' label, just before Next.
                                If dtyp > 0 Then
                                    str1 = ""
                                    For sw1 = 1 To DC_TBL_MAX()
                                        If dtyp = DC_TBL(sw1).CD Then
                                            If Unit = 0 Then
                                                NumCnv(2, DC_TBL(sw1).R(0) / 2, str1)
                                            Else
                                                NumCnv(3, (DC_TBL(sw1).R(0) / 2), str1)
                                            End If

                                            Exit For
                                        End If
                                    Next sw1
                                    'net point
                                    netplt = netplt & " " & str1 & " " & pinstr & " B e e staggered 0 0 0"

                                Else
                                    GoTo pass
                                End If

                            Else
                                '丸型パッド
                                'アパチャー抽出
                                netplt = netplt & " " & "0.002 " & pinstr

                                'L,D判定
                                For y = 1 To Pcnv(0).PNo
                                    If Pcnv(y).LNO = BTFDT.L Then
                                        If Pcnv(y).PNo = 1 Then
                                            netplt = netplt & " T "
                                        Else
                                            netplt = netplt & " D "
                                        End If
                                        Exit For
                                    End If
                                Next

                                'DCODE値5,6は個別処理
                                str1 = ""
                                For sw1 = 1 To DC_TBL_MAX()
                                    If BTFDT.DCD = DC_TBL(sw1).CD Then
                                        Select Case (DC_TBL(sw1).typ Mod 16)
                                            ' Shape fields are formatted the same way as in the
                                            ' pad branch above.
                                            Case 0, 5, 6, 8
                                                If Unit = 0 Then
                                                    NumCnv(2, DC_TBL(sw1).R(0), str1)
                                                Else
                                                    NumCnv(3, DC_TBL(sw1).R(0), str1)
                                                End If
                                                netplt = netplt & str1 & " " & str1

                                            Case 1, 2, 3, 4
                                                If (Abs(radian - PI / 2) < (PI / 180) * 0.1) Or (Abs(radian - (Math.PI * 3) / 2) < (PI / 180) * 0.01) Then
                                                    sx = DC_TBL(sw1).R(1)
                                                    sy = DC_TBL(sw1).R(0)
                                                Else
                                                    sx = DC_TBL(sw1).R(0)
                                                    sy = DC_TBL(sw1).R(1)
                                                End If
                                                If Unit = 0 Then
                                                    NumCnv(2, sx, str1)
                                                Else
                                                    NumCnv(3, sx, str1)
                                                End If
                                                netplt = netplt & str1 & " "

                                                If Unit = 0 Then
                                                    NumCnv(2, sy, str1)
                                                Else
                                                    NumCnv(3, sy, str1)
                                                End If
                                                netplt = netplt & str1

                                            Case 7, 9 To 14

                                            Case 15
                                                Call COM_GETCASIZE(DC_TBL(sw1).R(0), sx, sy)
                                                If (Abs(radian - PI / 2) < (PI / 180) * 0.1) Or (Abs(radian - (Math.PI * 3) / 2) < (PI / 180) * 0.01) Then
                                                    dbr = sx
                                                    sx = sy
                                                    sy = dbr
                                                End If
                                                If Unit = 0 Then
                                                    NumCnv(2, sx, str1)
                                                Else
                                                    NumCnv(3, sx, str1)
                                                End If
                                                netplt = netplt & str1 & " "

                                                If Unit = 0 Then
                                                    NumCnv(2, sy, str1)
                                                Else
                                                    NumCnv(3, sy, str1)
                                                End If
                                                netplt = netplt & str1

                                        End Select

                                        Exit For
                                    End If
                                Next sw1
                                'net point
                                netplt = netplt & " e e"
                            End If

                            ' Duplicate lines from RList within $NONE$ are written only once.
                            If linelst.IndexOf(netplt) < 0 Then
                                Call MOUT.Add(netplt)
                                Call linelst.Add(netplt)
                                Call pinlst.Add(pinstr)
                            End If
pass:
                        Next

                    End If

                Next

            End If

            ' The netlist file path sits under the Step_Dir folder tree.
            FileName = Step_Dir & "\netlists\cadnet\netlist"

            'データ書き出し
            ReportWriter(FileName, MOUT)
            ' Puts back the Unit saved in buf at the header. If writing the file raises an error,
            ' the error handler puts it back instead.
            If VersNo = 7 Then
                Unit = buf
            End If
        End If

        Exit Sub
' The error path gets here only through On Error. Normal runs leave at Exit Sub just above.
EndSub:
        If VersNo = 7 Then
            Unit = buf
        End If
        ' Only the error description is shown. Unit has already been restored, and no netlist file
        ' is written if the failure happened before ReportWriter.
        MsgBox(Err.Description)

    End Sub

#End Region


#End Region

End Class
