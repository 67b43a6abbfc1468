' Builds the component-layer text files under Step_Dir\layers, writing a components file and an
' empty features file for the top side and, when present, the bottom side. ComponentsOut walks
' CmpData in order and sets the shared BFIX and TFDT for each entry. It then calls CMPOut, which
' appends one CMP line and one TOP line per pin to a shared ArrayList. An entry whose No is 0
' marks the start of a side: the lines collected so far are flushed and a new header begins.
' GetCompPitch reads the same pin records to measure the smallest pin-to-pin step.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System

Imports Common.FileUtility
Imports Common.StringUtility
Imports Common.Declare_Nclstd
Imports DataSetLibrary.FilePackage.BoadFileModule
Partial Public Class ODBOut
    Inherits System.Windows.Forms.Form
#Region "ODB構造型宣言"
#End Region
    '-------------------------------------------
#Region "ODBピッチ計算"
    'コンポーネントピッチの計算
    Private Function GetCompPitch(ByRef BFData As Common.BFIndex_MODULE.BFIndex, ByVal flg As Integer) As Double
        ' Collects the X/Y of live pin records (typ 2, 13 or 14) in range SP(flg) to EP(flg)-1,
        ' growing the buffer 100 slots at a time. It then returns the shortest distance between
        ' records that are consecutive in record order, not between nearest neighbours. Points
        ' (0,0),(3,4),(3,10) give steps 5 and 6, so the result is 5.
        Dim i As Integer
        Dim Length As Single
        Dim MinLen, Dist As Double
        Dim CSdt(,) As Double
        Dim CSDCnt, ALCnt As Integer
        ALCnt = 100
        CSDCnt = 0
        ReDim CSdt(1, ALCnt)
        With BFData
            ' EP is exclusive. BTFDT is shared state and is left holding the last record read.
            For Length = .SP(flg) To .EP(flg) - 1
                BTFDT = BTF_DT(Length)
                If BTFDT.flg > 0 And (BTFDT.typ = 13 Or BTFDT.typ = 14 Or BTFDT.typ = 2) Then
                    If ALCnt <= CSDCnt Then
                        ALCnt = ALCnt + 100
                        ReDim Preserve CSdt(1, ALCnt)
                    End If
                    CSdt(0, CSDCnt) = BTFDT.R(0)
                    CSdt(1, CSDCnt) = BTFDT.R(1)
                    CSDCnt = CSDCnt + 1
                End If
            Next
        End With
        ' Zero pins return -1 and a single pin returns 0. If every step is 9999 or more, the 9999
        ' seed is returned.
        If CSDCnt > 1 Then
            MinLen = 9999
            For i = 1 To CSDCnt - 1
                Dist = Math.Sqrt((CSdt(0, i) - CSdt(0, i - 1)) * (CSdt(0, i) - CSdt(0, i - 1)) + (CSdt(1, i) - CSdt(1, i - 1)) * (CSdt(1, i) - CSdt(1, i - 1)))
                If Dist < MinLen Then MinLen = Dist
            Next i
        ElseIf CSDCnt = 0 Then
            MinLen = -1
        Else
            MinLen = 0
        End If
        CSdt = Nothing
        GetCompPitch = MinLen
    End Function
#End Region

    '-------------------------------------------
#Region "ODBCMP出力"
    'パッケージコンポーネント、ピッチ出力
    Private Sub CMPOut(ByVal PIX As Double, ByVal ID As Integer, ByRef PNo As Short, ByVal RNo As Short, ByVal flg As Short, ByRef OUTData As ArrayList)
        ' Emits one component: a CMP line with origin, rotation, the Cno field, the package name
        ' CmpStr(RNo) and height attribute 0. Each named pin in BFIX range flg then gets a TOP
        ' line. Relies on the caller having set TFDT and BFIX first.
        Dim PWidth As Double
        Dim UW, UH As Double
        Dim Length As Single
        Dim i, ang As Integer
        Dim TL, CmpName, pinName As String
        Dim x, y As Double
        Dim OutFlg As Integer
        Dim rd As Double, z As Short
        Dim lay, fst As Integer
        Dim CF As Boolean
        Dim UNITName As String
        Dim WK_FLD As Common.Structures_MODULE.DataFld
        '-----
        OutFlg = 0
        TL = ""
        UW = TFDT.R(0)
        UH = TFDT.R(1)
        ' XY_Cnv formats the component origin as text. UW/UH are also kept as the offset added to
        ' every pin position below.
        XY_Cnv(UW, UH, TL)
        CmpName = "CMP " + CStr(RNo) + " " + TL + " "
        '回転
        rd = (TFDT.R(2) * 180 / Math.PI)
        ' IID 11 mirrors the angle: pi/2 gives 90, mirrored gives 270. Rounding is half-up, and a
        ' result of 360 wraps to 0.
        If (TFDT.IID = 11) Then
            rd = 360.0# - rd
            ang = CInt(Int(rd + 0.5))
            If (ang = 360) Then ang = 0
        Else
            ang = CInt(Int(rd + 0.5))
        End If
        TL = CStr(ang)
        CmpName &= TL
        CmpName &= " N "
        GETFIELD_TFDT(TFDT, WK_FLD)
        CmpName &= GetStr(WK_FLD.Cno)
        CmpName = CmpName & " " & CmpStr(RNo) & ";"
        '部品高さ取得
        For i = 1 To PkgData(0).PID
            If PkgData(i).PID = ID Then
                PWidth = PkgData(i).Hight
                Exit For
            End If
        Next
        If (Unit = 0) Then
            NumCnv(2, PWidth, TL)
        Else
            NumCnv(3, PWidth, TL)
        End If
        ' "0=" refers to attribute @0 (.comp_height), which ComponentsOut declares in the header.
        CmpName = CmpName + "0=" + TL
        UNITName = CmpName
        i = 0
        ' flg selects both the record range and the side. Side 0 accepts typ 2/14 pins on layers
        ' with L_ZOK 2, and side 1 on layers with L_ZOK 12. Typ 13 pins are accepted on either
        ' side.
        For Length = BFIX.SP(flg) To BFIX.EP(flg) - 1
            BTFDT = BTF_DT(Length)
            If BTFDT.flg <> 0 AndAlso (BTFDT.typ = 2 Or BTFDT.typ = 14 Or BTFDT.typ = 13) Then
                GETFIELD_TFDT(BTFDT, WW1(0))
                pinName = ""
                z = 0
                If (WW1(0).c_Length() > 0) Then
                    If (BTFDT.typ = 13) Then
                        pinName = WW1(0).c_String()
                    ElseIf (flg = 0) Then
                        If (TF_IX(BTFDT.L).L_ZOK = 2) Then
                            pinName = WW1(0).c_String()
                        End If
                    Else
                        If (TF_IX(BTFDT.L).L_ZOK = 12) Then
                            pinName = WW1(0).c_String()
                        End If
                    End If
                Else
                    ' Without a text field, the pin name comes from a number: L(66) for typ 13,
                    ' otherwise L(0).
                    If (BTFDT.typ = 13) Then
                        z = WW1(0).L(66)
                        pinName = CStr(CInt(z))
                    ElseIf (flg = 0) Then
                        If (TF_IX(BTFDT.L).L_ZOK = 2) Then
                            z = WW1(0).L(0)
                            pinName = CStr(CInt(z))
                        End If
                    Else
                        If (TF_IX(BTFDT.L).L_ZOK = 12) Then
                            z = WW1(0).L(0)
                            pinName = CStr(CInt(z))
                        End If
                    End If
                End If
                If (pinName.Length > 0) Then
                    UNITName = "TOP " & CStr(i) & " "
                    ' The pin offset is shifted by the component origin and rotated about it by
                    ' the component angle, and the result is written back into BTFDT.
                    With BTFDT
                        .R(0) = .R(0) + UW
                        .R(1) = .R(1) + UH
                        x = .R(0)
                        y = .R(1)
                        Call RotateAbsPoint(UW, UH, x, y, Math.Cos(TFDT.R(2)), Math.Sin(TFDT.R(2)))
                        .R(1) = y
                        .R(0) = x
                        If (Unit = 0) Then
                            Call NumCnv(2, .R(0), TL)
                        Else
                            Call NumCnv(3, .R(0), TL)
                        End If
                    End With
                    UNITName = UNITName & TL & " "
                    If (Unit = 0) Then
                        Call NumCnv(2, BTFDT.R(1), TL)
                    Else
                        Call NumCnv(3, BTFDT.R(1), TL)
                    End If
                    UNITName = UNITName & TL & " "
                    rd = TFDT.R(2) * 180 / Math.PI
                    ' Pin angles round differently from the CMP line. The value is nudged 0.4 away
                    ' from zero, then Int floors it: 89.7 gives 90, 89.5 gives 89, and -10.5 gives
                    ' -11.
                    If TFDT.IID = 11 And rd > 0 And rd < 360 Then rd = 360 - rd
                    If rd > 0 Then
                        rd = rd + 0.4
                    ElseIf rd < 0 Then
                        rd = rd - 0.4
                    End If
                    UNITName = UNITName & Int(rd) & " N "
                    ' NetData(0).No is the net count. A match on component Cno and pin name
                    ' appends the net number, then the subnet id from CSNTData matching net, PIX
                    ' and this record index.
                    If NetData(0).No > 0 Then
                        CF = False
                        For lay = 1 To NetData(0).No
                            If NetData(lay).CName = WK_FLD.Cno_GetString() And NetData(lay).PName = pinName Then
                                UNITName = UNITName & NetData(lay).No & " "
                                For fst = 0 To CSNTCnt - 1
                                    With CSNTData(fst)
                                        If .NID = NetData(lay).No And .Pindex = PIX And .Cindex = Length Then
                                            UNITName = UNITName & .sid & " "
                                            Exit For
                                        End If
                                    End With
                                Next
                                ' fst reaches CSNTCnt only when no subnet matched, and "0" is
                                ' written in that case.
                                If fst >= CSNTCnt Then UNITName = UNITName & "0 "
                                Exit For
                            End If
                        Next
                        ' An unmatched pin gets the last net's number plus one. Its subnet is
                        ' looked up the same way.
                        If lay > NetData(0).No Then
                            UNITName = UNITName & CStr(NetData(NetData(0).No).No + 1) & " "
                            For fst = 0 To CSNTCnt - 1
                                With CSNTData(fst)
                                    If .NID = NetData(NetData(0).No).No + 1 And .Pindex = PIX And .Cindex = Length Then
                                        UNITName = UNITName & .sid & " "
                                        Exit For
                                    End If
                                End With
                            Next
                            If fst >= CSNTCnt Then UNITName = UNITName & "0 "
                        End If
                    Else
                        ' With no net data at all, both net and subnet are written as -1.
                        UNITName = UNITName & "-1 -1 "
                    End If
                    ' The CMP header is written lazily on the first named pin. A component with no
                    ' named pins produces no lines and does not advance PNo.
                    If (OutFlg = 0) Then
                        OUTData.Add("#")
                        OUTData.Add("# CMP " + CStr(PNo))
                        OUTData.Add(CmpName)
                        PNo = PNo + 1
                        OutFlg = 1
                    End If
                    UNITName = UNITName & pinName
                    OUTData.Add(UNITName)
                    i = i + 1
                End If
            End If
        Next
    End Sub

    'コンポーネント出力
    Private Sub ComponentsOut()
        Dim FN As String
        Dim OLDver As Short
        Dim i, j As Short
        Dim TopFlg As Short
        Dim TempName As String
        Dim OUTData As New ArrayList

        On Error GoTo ERR_
        ' Version 7 always writes inch values. Unit is saved here and restored on both exit paths.
        If VersNo = 7 Then
            OLDver = Unit
            Unit = 0
        End If
        For i = 1 To CmpData(0).No
            If CmpData(i).No = 0 Then
                ' The skipped marker entry is not written at all, and its side header and file
                ' switch are skipped with it.
                If (i = 1 And CompPln = 2) Or (i > 1 And CompPln = 1) Then Continue For
                If i = 1 Then
                    TopFlg = 0
                Else
                    ' Reaching a later marker flushes the lines collected so far as the top
                    ' components file and writes an empty top features file. Output after this
                    ' point goes to the bottom side.
                    FN = Step_Dir & "\layers\comp_+_top"
                    FN = FN & "\components"
                    ReportWriter(FN, OUTData)
                    TopFlg = 1
                    OUTData.Clear()
                    FN = Step_Dir & "\layers\comp_+_top\features"
                    ReportWriter(FN, OUTData)
                End If
                OUTData.Clear()
                ' Only version 8 writes a UNITS line.
                If VersNo = 8 Then
                    OUTData.Add("#")
                    OUTData.Add("# Unit")
                    If Unit = 0 Then
                        OUTData.Add("UNITS=INCH")
                    Else
                        OUTData.Add("UNITS=MM")
                    End If
                End If
                OUTData.Add("#")
                OUTData.Add("# Component attribute names")
                OUTData.Add("#")
                OUTData.Add("@0" & " .comp_height")
            End If
            BFIX = BF_IX(CmpData(i).ptr)
            TempName = ""
            j = 0
            ' B_NM is a zero-terminated array of character codes. If no CmpStr entry matches, j
            ' ends at CmpSCnt.
            While BFIX.B_NM(j) <> 0
                TempName = TempName & Chr(BFIX.B_NM(j))
                j = j + 1
            End While
            For j = 0 To CmpSCnt - 1
                If TempName = CmpStr(j) Then
                    Exit For
                End If
            Next
            TFDT = TF_DT(CmpData(i).RPtr)
            CMPOut(CmpData(i).RPtr, CmpData(i).ptr, CmpData(i).No, j, TopFlg, OUTData)
        Next
        ' Flushes whatever side is open. With no bottom marker, TopFlg stays 0 and the lines go to
        ' the top files.
        FN = Step_Dir & "\layers\comp_+_"
        If TopFlg = 0 Then
            FN = FN & "top"
        Else
            FN = FN & "bot"
        End If
        FN = FN & "\components"
        ReportWriter(FN, OUTData)
        OUTData.Clear()
        FN = Step_Dir & "\layers\comp_+_"
        If TopFlg = 0 Then
            FN = FN & "top"
        Else
            FN = FN & "bot"
        End If
        FN = FN & "\features"
        ReportWriter(FN, OUTData)
        If VersNo = 7 Then
            Unit = OLDver
        End If
        Exit Sub
' Files written before the error stay on disk. Unit is restored before the message is shown.
ERR_:
        If VersNo = 7 Then
            Unit = OLDver
        End If
        MsgBox(Err.Description)
    End Sub
#End Region
End Class
