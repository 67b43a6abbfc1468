' Converts the current shared TFDT record into ODB++ feature text for the ODBOut form. DataCnv is
' the entry point: it branches on TFDT.typ and hands off to the line, pad, arc, string, surface
' and layer converters, which append their lines to PutData. Symbol names are kept in SymData
' without duplicates, and each feature refers to its symbol by that list index. RandCnv handles
' layer records: it matches the layer against Pcnv and picks a pad symbol from ST_TABL.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports Common
Imports DataSetLibrary.FilePackage
Imports Common.Threading
Imports cadcustomize
Imports Microsoft.VisualBasic.FileIO
Imports VB6 = Microsoft.VisualBasic.Compatibility
Imports Microsoft.VisualBasic.Compatibility

Partial Public Class ODBOut
    Inherits System.Windows.Forms.Form
#Region "ODB関数"
    ''' <summary>
    ''' Returns 0 when any lookup or range check fails. Otherwise it returns what PadCnv returns for
    ''' the chosen symbol, written at angle ang.
    ''' </summary>
    Private Function RandCnv(ByRef Layer As Integer, ByRef PutData As ArrayList, ByRef SymData As ArrayList, Optional ByVal ang As Double = 0) As Integer
        Dim ij As Integer
        Dim sym As Short
        Dim fl As Short
        Dim LyNo As Short
        Dim Stngs As String
        Dim SymCnt As Integer
        '----- 2001/09/28 ADD  ----------------------------------
        RandCnv = 0

        LyNo = 0 '----- 2001/09/28 ADD -----
        fl = 0 '----- 2001/09/28 ADD -----
        sym = 0
        'for 30 or 60 or 120 - REG
        For ij = 1 To Pcnv(0).PNo
            If Pcnv(ij).L_ZOK = TF_IX(Layer).L_ZOK Then
                LyNo = TF_IX(Layer).L_ZOK
                fl = 1
                sym = TF_IX(Layer).PNo
                Exit For
            End If
        Next
        '----- 2001/09/19 ADD  ----------------------------------
        Call GETFIELD_TFDT(TFDT, WW1(0))
        ' GETFIELD_TFDT fills WW1(0). L(0) and L(1) bound the allowed sym, and this check runs
        ' even when no Pcnv entry matched.
        If WW1(0).L(0) > sym Or WW1(0).L(1) < sym Then
            Exit Function
        End If
        '-----------------------------------------------------------------
        If fl = 1 Then
            fl = 0
            For ij = 1 To ST_TABL(0).SCD
                If ST_TABL(ij).SCD = TFDT.DCD Then
                    Exit For
                End If
            Next
            ' ij only goes past the count when no ST_TABL row has the record's DCD.
            If ij > ST_TABL(0).SCD Then Exit Function
            ' Each layer code or code range selects one DC slot of the matched row: 2→DC(2),
            ' 4→DC(0), 12→DC(3), 14→DC(1), 31–60→DC(4). Any other code leaves fl at 0, so nothing
            ' is written.
            If LyNo = 2 Then   'for 30 - REG
                fl = ST_TABL(ij).DC(2) '60
            ElseIf LyNo = 4 Then   'for 60 - REG
                fl = ST_TABL(ij).DC(0) '30
            ElseIf LyNo = 12 Then  'for 30 - REG
                fl = ST_TABL(ij).DC(3) '120
            ElseIf LyNo = 14 Then

                fl = ST_TABL(ij).DC(1) '2

            ElseIf LyNo > 30 And LyNo < 61 Then
                If WW1(0).L(sym + 1) = 0 Then Exit Function
                fl = ST_TABL(ij).DC(4) '200 pad
            ElseIf LyNo > 60 And LyNo < 121 Then
                If WW1(0).L(sym + 1) = 0 Then Exit Function

                ' For layers 61–120, the value WW1(0).L(sym+1) picks the slot. For example,
                ' LyNo=70 with L(sym+1)=2 uses DC(6). A value of 0 stops the function, and 3 or
                ' more falls back to DC(4).
                If WW1(0).L(sym + 1) = 1 Then
                    fl = ST_TABL(ij).DC(5)   '201 hole
                ElseIf WW1(0).L(sym + 1) = 2 Then
                    fl = ST_TABL(ij).DC(6)   '202 through
                Else
                    fl = ST_TABL(ij).DC(4)   '200 pad
                End If
            End If

            If fl > 0 Then

                ' The shared TFDT record is changed here, so its POJ stays 1 after this call.
                TFDT.POJ = 1        ' 200200
                ij = SymbolCnv(fl, Stngs)
                If ij > 0 Then
                    If SymData.IndexOf(Stngs) < 0 Then
                        SymData.Add(Stngs)
                    End If
                    ' IndexOf runs after the Add, so SymCnt is the symbol's 0-based position
                    ' whether the name was new or already listed.
                    SymCnt = SymData.IndexOf(Stngs)

                    RandCnv = PadCnv(SymCnt, PutData, ang, fl)

                    If RandCnv <> 1 Then
                        Exit Function
                    End If

                End If
            End If
        End If

    End Function
    ''' <summary>
    ''' Returns the status from the converter that matches TFDT.typ. Types not listed in the Select
    ''' return 0.
    ''' </summary>
    Private Function DataCnv(ByRef sou As Integer, ByRef PutData As ArrayList, ByRef SymData As ArrayList, Optional ByVal pp As Single = 0) As Integer

        Dim stat As Integer
        Dim Stngs As String
        Dim SymCnt As Integer
        Dim sym As Integer

        DataCnv = 0
        '---海外文字センター打ち対応-----2017/03/09
        If (TFDT.typ <> 13) And (TFDT.typ <> 9) And (TFDT.typ <> 10) Then

            sym = SymbolCnv(TFDT.DCD, Stngs)
            If sym <= 0 Then
                Exit Function
            End If
            If SymData.IndexOf(Stngs) < 0 Then
                SymData.Add(Stngs)
            End If
            SymCnt = SymData.IndexOf(Stngs)

        End If

        Select Case TFDT.typ
            Case 1
                '実線→ODB-Lineへ変換(直線)
                stat = LineCnv(SymCnt, TFDT.R(0), TFDT.R(1), TFDT.R(2), TFDT.R(3), PutData, TFDT.DCD)

            Case 2, 14
                'IMA0200 ODB-PADへ変換 2013/10/02
                stat = PadCnv(SymCnt, PutData, , TFDT.DCD)

            Case 3, 4
                '実線→ODB-Lineへ変換(円弧)
                stat = ArcCnv(SymCnt, TFDT.R(0), TFDT.R(1), TFDT.R(2), TFDT.R(3), TFDT.R(4), PutData, TFDT.DCD)

            Case 6
                stat = StringCnv(0, pp, SymCnt, PutData, TFDT.DCD)

            Case 10
                ' POJ picks the polarity of the surface, P or N. The surface is closed with "SE"
                ' further down.
                If TFDT.POJ = 1 Then
                    Stngs = "S P 0"
                Else
                    Stngs = "S N 0"
                End If
                PutData.Add(Stngs)
                ' A DC_TBL entry with R(0)=0.5 adds 0.25 to R(2). This change is made in place on
                ' TFDT.
                If TFDT.DCD > 0 Then
                    Dim Rg As Double = 0
                    For k As Integer = 1 To DC_TBL(0).cd
                        If DC_TBL(k).cd = TFDT.DCD Then
                            Rg = DC_TBL(k).R(0) / 2
                            Exit For
                        End If
                    Next
                    TFDT.R(2) += Rg
                End If
                TFDT.R(3) = 0
                stat = SurfaceCircleCnv(PutData)
                PutData.Add("SE")
                ' For a circle surface the status is always 1, whatever SurfaceCircleCnv returned.
                stat = 1
            Case 9
                stat = SurfaceCnv(PutData, SymData, 1)

            ' The layer index sou is passed through to RandCnv, which uses its default angle of 0.
            Case 13
                'IMA0600 ODB-レイヤーメモリ変換 2013/10/01
                stat = RandCnv(sou, PutData, SymData)

        End Select

        Return stat

    End Function
#End Region

End Class
