' Builds hole-mark records from the shared hole-set table (HoleSetTbl) and tool table (DC_TBL).
' MarkCompSet handles each hole-set entry whose from/to pair matches FR_TO. For each one it
' appends an index record to S_BF_IX and two detail records to S_BTF_DT, labelled with consecutive
' character codes. MarkPut finds the hole-set entry that matches a tool code, size, angle and
' thread flag, then appends a type 17 mark on layer 270 to AS_TF_DT. It chains to a new 100-slot
' block whenever the current block fills.
Option Strict Off
Option Explicit On

Imports Microsoft.VisualBasic.Compatibility
Imports System.Math
Imports CadDataTypeModule
Imports DataModule
Imports EijiModule
Imports NCLDataModule
Imports CSDataModule
Imports CasDataTypeModule
Imports EDGEDataModule
Imports ModuleByK
Imports CADAPRTN
Imports ExcelDataModule

Imports System.Data.OleDb
Imports CSVDataModule
Imports DataSetLibrary.FilePackage
Imports Common
Imports Common.UnitUtility
Imports Common.Utility

Partial Public Class Print_Proc
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' CLy becomes the layer of every detail record, and MBai divides the type 6 offsets, so a
    ''' larger MBai gives smaller offsets.
    ''' </summary>
    Public Sub MarkCompSet(ByVal CLy As Short, ByVal MBai As Single)
        Dim un As PUB1
        Dim KOSU As Integer
        Dim i As Integer
        Dim ii As Integer
        Dim Size As Single
        un.Initialize()

        With DataSetLibrary.DataSet.ActiveBoardFile().Bfix
            .ReDimDatas_Back(False, HoleSetTbl(0).DCD)
        End With

        ' Slot 0 of S_BF_IX is a header: SP(0) holds the next index slot and EP(0) the next free
        ' detail slot, both reset here.
        S_BF_IX(0).SP(0) = 1
        S_BF_IX(0).EP(0) = 0
        S_BF_IX(0).IID = 7
        KOSU = 0
        ' Entries outside the current FR_TO pair are skipped, so KOSU counts only written marks
        ' while i keeps the hole-set index.
        For i = 1 To HoleSetTbl(0).DCD
            If FR_TO(0) <> HoleSetTbl(i).ft(0) Or FR_TO(1) <> HoleSetTbl(i).ft(1) Then Continue For
            KOSU = KOSU + 1
            ' Half the first size is the half-width of a square box around the origin, with 1 as
            ' the minimum: a size of 1.5 gives 0.75, raised to 1, and a size of 6 gives -3 to 3.
            Size = HoleSetTbl(i).Size(0) / 2
            If Size < 1 Then
                Size = 1
            End If

            BFIX.flg = 1
            BFIX.IID = 102
            BFIX.BTYP = 99
            BFIX.HFLG = 1
            ' SP(0) is where this mark's detail records begin; EP(0) is set below to one past the
            ' last of them.
            BFIX.SP(0) = S_BF_IX(0).EP(0)
            BFIX.SP(1) = 0
            BFIX.x1(0) = -Size
            BFIX.y1(0) = -Size
            BFIX.x2(0) = Size
            BFIX.y2(0) = Size
            BFIX.YMD1_String = DateString
            BFIX.YMD2_String = DateString
            BFIX.h = 0
            BFIX.BZ = 0
            BFIX.JUMPER = 0
            BFIX.TNO = 0
            BFIX.B_NO = KOSU
            BFIX.B_NM_String = ""

            BFIX.B_NM_String = CStr(i)
            BFIX.mx(0) = 0
            BFIX.my_Renamed(0) = 0
            ' Picks the first tool code above 9; if there is none, ii ends one past DC_TBL(0).cd.
            For ii = 1 To DC_TBL(0).cd
                If DC_TBL(ii).cd > 9 Then Exit For
            Next

            TFDT.flg = 1
            TFDT.DCD = DC_TBL(ii).cd
            TFDT.IID = 2
            TFDT.L = CLy
            TFDT.GNO = 0
            TFDT.POJ = 0
            TFDT.SGN = 0
            TFDT.Lzok = 0
            TFDT.HZOK = 0
            TFDT.RID = 1
            ' The size requested is EP+1, the index of the second of the two detail records
            ' written in this pass.
            DataSetLibrary.DataSet.ActiveBaseFile().Bfdt.ReDimDatas_Back(True, S_BF_IX(0).EP(0) + 1)

            BTFDT = TFDT
            BTFDT.typ = 6
            ' For MBai 2 these offsets are -0.25, -0.5, 0, 1, 0.5 and 0.
            un.R(0) = -0.5 / MBai
            un.R(1) = -1 / MBai
            un.R(2) = 0
            un.R(3) = 2 / MBai
            un.R(4) = 1 / MBai
            un.R(5) = 0
            un.L(0) = 0
            PUTFIELD_TFDT(BTFDT, un)
            S_BTF_DT(S_BF_IX(0).EP(0)) = BTFDT
            S_BF_IX(0).EP(0) = S_BF_IX(0).EP(0) + 1

            BTFDT.typ = 7
            ' Counts 1 to 26 give codes 65 to 90; from 27 the offset becomes 70, so 27 gives 97.
            If KOSU < 27 Then
                un.c(0) = KOSU + 64
            Else
                un.c(0) = KOSU + 70
            End If
            un.c(1) = 0
            PUTFIELD_TFDT(BTFDT, un)
            S_BTF_DT(S_BF_IX(0).EP(0)) = BTFDT
            S_BF_IX(0).EP(0) = S_BF_IX(0).EP(0) + 1

            BFIX.EP(0) = S_BF_IX(0).EP(0)
            ' Stored at the hole-set index i, so slots of skipped entries stay untouched and SP(0)
            ' points past the last written one.
            S_BF_IX(i) = BFIX
            S_BF_IX(0).SP(0) = i + 1
        Next
    End Sub


    '旋盤用 タレット穴[所望角度必要時]記入
    Public Sub MarkPut(ByVal X As Double, ByVal Y As Double, ByVal DCODE As Short, ByVal Kind As Short, ByVal HZOK As Byte, Optional ByVal Ang As Single = 0)
        Dim CNT As Single
        Dim CCX As Single
        Dim i As Short
        Dim CNDT As Single
        Dim CNC As Short
        Dim Kaku As Single
        Dim Rx As Single
        Dim sm As Single
        Dim EP As Single
        Dim tap As Single '20171127
        Dim AG As Single '20171127
        ' A negative Ang carries a position number instead of an angle, mapped through DCD_to_BP
        ' when Kind is 0; the table search is skipped and CNC stays 0.
        If Ang < 0 Then
            Kaku = Abs(Ang)
            If Kind = 0 Then
                Kaku = DCD_to_BP(Kaku) - 1
            End If
        Else
            If Ang <> 0 Then
                ' Converts to degrees and wraps once into 0 to 360, so -30 becomes 330.
                AG = ToDegree(Ang) '20171127
                If AG < 0 Then
                    AG = AG + 360
                ElseIf AG > 360 Then
                    AG = AG - 360
                End If
            Else
                AG = 0 '20171127
            End If
            '20171127タップ穴
            If AG <> 0 Then
                For i = 1 To DC_TBL_MAX()
                    If DC_TBL(i).cd = DCODE Then Exit For
                Next
                ' Tool types that are a multiple of 16 ignore the angle, so AG is zeroed.
                If DC_TBL(i).typ Mod 16 = 0 Then
                    AG = 0
                End If
            End If
            '20171127
            Kaku = 0
            For i = 1 To DC_TBL_MAX()
                If DC_TBL(i).cd = DCODE Then
                    sm = DC_TBL(i).R(0)
                    ' For these types the second radius counts. In the 45 to 135 or 225 to 315
                    ' bands the radii swap and the angle turns by 90: AG 100 becomes 10, and AG 60
                    ' becomes 150.
                    If DC_TBL(i).typ = 1 Or DC_TBL(i).typ Mod 16 = 3 Then '20171113
                        Rx = DC_TBL(i).R(1)
                        If AG > 45 And AG <= 135 Or AG > 225 And AG <= 315 Then
                            CCX = sm
                            sm = Rx
                            Rx = CCX
                            If AG <= 135 And AG > 90 Or AG > 225 And AG > 270 Then
                                AG = AG - 90
                            Else
                                AG = AG + 90
                            End If
                        End If
                        ' tap is 0 for type 1 modulo 16 and 1 otherwise; it is compared with
                        ' Size(2) below.
                        If DC_TBL(i).typ Mod 16 = 1 Then '20171119 20171127
                            tap = 0
                            Exit For
                        End If
                        tap = 1
                        Exit For
                    Else
                        Rx = 0
                        Exit For
                    End If
                End If
            Next
            ' A match needs both sizes within 0.0009, equal thread flag, from/to pair and tap, and
            ' angles that differ by a multiple of 180 within 0.01, so 10 matches 190. No match
            ' leaves Kaku and CNC at 0.
            For i = 1 To HoleSetTbl(0).DCD
                '20171119以下 20171119
                If Abs(HoleSetTbl(i).Size(0) - sm) < 0.0009 And Abs(HoleSetTbl(i).Size(1) - Rx) < 0.0009 And HZOK = HoleSetTbl(i).Thr And FR_TO(0) = HoleSetTbl(i).ft(0) And FR_TO(1) = HoleSetTbl(i).ft(1) And Abs(AG - HoleSetTbl(i).Ang) Mod 180 < 0.01 And HoleSetTbl(i).Size(2) = tap Then
                    '20171119以上 20171119
                    If HoleSetTbl(i).flg = 0 Then Exit Sub
                    ' Kind 0 stores the DCD_to_BP position less one; other kinds store the index,
                    ' which CNC also keeps for R(5).
                    If Kind = 0 Then
                        Kaku = DCD_to_BP(i) - 1
                    Else
                        Kaku = i
                    End If
                    CNC = i
                    Exit For
                End If
            Next
        End If

        TFDT.flg = 1
        TFDT.IID = 7
        TFDT.L = 270
        TFDT.GNO = 0
        TFDT.RID = 1
        TFDT.typ = 17
        TFDT.POJ = 0
        TFDT.SGN = 0
        TFDT.DCD = 0
        TFDT.Lzok = 0
        TFDT.HZOK = 0
        TFDT.R(0) = X
        TFDT.R(1) = Y
        TFDT.R(2) = 0
        TFDT.R(5) = CNC
        TFDT.R(6) = -1
        TFDT.R(7) = Kaku

        ' CNDT is the global write position, CNC the slots used in layer 270's current block, and
        ' EP the end of all allocated blocks.
        CNDT = AS_TD_CNT
        CNC = AS_TF_IX(270).CNT
        EP = AS_TF_IX(0).EP
        ' A full block of 99 reserves slots EP+1 to EP+100. The current slot becomes a forward
        ' link (IID 9) to EP+2, and EP+1 a back link (IID 10). For example, EP 500 and CNDT 400
        ' link 400 to 502, with 399 stored at 501, and the mark goes to 502.
        If CNC = 99 Then
            CNT = EP + 99 + 1
            If CNT + 200 > AS_TD_MAX Then
                If AS_TD_MAX = 0 Then
                    AS_TD_MAX = 10000
                    ReDim AS_TF_DT(10000)
                Else
                    AS_TD_MAX = AS_TD_MAX + 10000
                    ReDim Preserve AS_TF_DT(AS_TD_MAX)
                End If
                AS_TD_MAX = CNT + 200
                ReDim Preserve AS_TF_DT(AS_TD_MAX)
            End If
            AS_TF_IX(0).EP = CNT
            AS_TF_DT(CNDT).R(0) = EP + 2
            AS_TF_DT(CNDT).flg = 1
            AS_TF_DT(CNDT).IID = 9
            CCX = CNDT
            CNC = 0
            CNDT = EP + 1
            AS_TF_DT(CNDT).flg = 1
            AS_TF_DT(CNDT).IID = 10
            AS_TF_DT(CNDT).R(0) = CCX - 1
            CNC = 1
            CNDT = CNDT + 1
        End If
        AS_TF_DT(CNDT) = TFDT
        CNC = CNC + 1
        CNDT = CNDT + 1
        ' The same chaining runs when this write fills the block, so the saved position already
        ' lies in a fresh block.
        If CNC = 99 Then
            CNT = EP + 99 + 1
            If CNT + 200 > AS_TD_MAX Then
                If AS_TD_MAX = 0 Then
                    AS_TD_MAX = 10000
                    ReDim AS_TF_DT(AS_TD_MAX)
                Else
                    AS_TD_MAX = AS_TD_MAX + 10000
                    ReDim Preserve AS_TF_DT(AS_TD_MAX)
                End If
                AS_TD_MAX = CNT + 200
                ReDim Preserve AS_TF_DT(AS_TD_MAX)
            End If
            AS_TF_IX(0).EP = CNT
            AS_TF_DT(CNDT).R(0) = EP + 2
            AS_TF_DT(CNDT).flg = 1
            AS_TF_DT(CNDT).IID = 9
            CCX = CNDT
            CNC = 0
            CNDT = EP + 1
            AS_TF_DT(CNDT).flg = 1
            AS_TF_DT(CNDT).IID = 10
            AS_TF_DT(CNDT).R(0) = CCX - 1
            CNC = 1
            CNDT = CNDT + 1
        End If
        ' Saves the block count, layer position and global cursor that the next call reads back.
        AS_TF_IX(270).CNT = CNC
        AS_TF_IX(270).EP = CNDT
        AS_TD_CNT = CNDT
    End Sub

End Class
