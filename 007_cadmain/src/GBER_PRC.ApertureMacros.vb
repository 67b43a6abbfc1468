' Interprets Gerber aperture macro records for GBER_PRC in two modes chosen by flg. Definitions
' (flg 0) are kept as name/body pairs in CAPMSet, and repeated bodies or clashing names are
' resolved through MacroRep renames. Names made of THMC, THMN or CUT followed by digits are
' instead decoded at once into a DC_TBL aperture with five shape parameters. References (any other
' flg) find a stored definition, split its X-separated modifiers into ads, and either reuse the
' aperture number already built for the same macro and modifier string or expand the body into the
' flat CAPMacro array. Each expanded primitive is validated and deduplicated before the result
' goes to DRCMAP_CAPSET, so a definition must be registered before any reference to it.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports System.Math
Imports Microsoft.VisualBasic.Compatibility

Imports System.Drawing.Drawing2D

Imports Viewer.DXFLoader
Imports Viewer.GLUS_CKT_MODULE
Imports Common
Imports DataSetLibrary.FilePackage
Partial Friend Class GBER_PRC
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns 0 for a stored definition or decoded special macro, the aperture name number for a
    ''' reference, and -1 for a rejected record or any runtime error caught by Err_AMReg.
    ''' </summary>
    Private Function AMReg(ByVal rec As String, ByVal flg As Integer) As Single
        Dim i As Integer
        Dim j As Integer
        Dim k As Integer
        Dim l As Integer
        Dim m As Integer
        Dim r As Integer
        Dim T As Integer
        Dim buf, wk, wk2, ADRS As String
        Dim CODE As Integer
        ' Val holds the five shape parameters written to an aperture through SetR, and is reused
        ' as scratch for the moiré ring check.
        Dim Val(4) As Single
        ' CV is the current parsed or evaluated field; REGV is a derived size (the CUT inner
        ' value, or the thermal outer diameter kept for later fields).
        Dim CV, REGV As Single
        ' ANGC stays True until the first stored field of a primitive, which is when CODE is set
        ' to that primitive's slot.
        Dim ANGC As Boolean
        ' LP marks the current primitive invalid; LPA stays set once any primitive of the aperture
        ' has failed.
        Dim LP As Boolean
        Dim LPA As Boolean
        On Error GoTo Err_AMReg
        AMReg = 0.0#
        buf = rec

        If (flg = 0) Then
            AMReg = 0.0#
            ' The name is the text before the first "*" with its first two characters dropped; a
            ' record without "*" makes VB.Left fail, and the function returns -1.
            wk = VB.Left(rec, InStr(rec, "*") - 1)
            wk = VB.Right(wk, Len(wk) - 2)

            '                                   (2)

            CODE = 0
            buf = VB.Left(wk, 4)

            ' THMC, THMN and CUT prefixes give fixed shape codes 5, 6 and 4, and r is the prefix
            ' length, so the rest of the name can be read as a number.
            If buf = "THMC" Then
                CODE = 5
                r = 4

            ElseIf buf = "THMN" Then
                CODE = 6
                r = 4

            ElseIf VB.Left(buf, 3) = "CUT" Then
                CODE = 4
                r = 3
            End If

            If ((CODE > 3) And (CODE < 7)) Then
                ' A non-digit after the prefix ends the loop with i still inside the name, which
                ' resets CODE to 0 and the name is treated as an ordinary macro; "THMC12" keeps 5,
                ' "THMC1A" becomes 0.
                For i = r + 1 To wk.Length
                    wk2 = Mid(wk, i, 1)
                    If ((wk2 <> "0") And (wk2 <> "1") And (wk2 <> "2") And (wk2 <> "3") And (wk2 <> "4") And (wk2 <> "5") And (wk2 <> "6") And (wk2 <> "7") And (wk2 <> "8") And (wk2 <> "9")) Then
                        Exit For
                    End If
                Next

                If i <= wk.Length Then CODE = 0
            End If

            If CODE = 0 Then

                If CAPMSetCnt > 0 Then
                    ' ADRS is the macro body, everything after the first "*".
                    ADRS = VB.Right(rec, Len(rec) - InStr(rec, "*"))

                    ' A body already stored under the same name is ignored. A body stored under
                    ' another name is recorded in MacroRep as (current file, new name, stored
                    ' name), so references to the new name resolve to the stored macro. Neither
                    ' case adds a CAPMSet entry.
                    For i = 0 To CAPMSetCnt - 1
                        If Trim(CAPMSet(1, i)) = Trim(ADRS) Then
                            If CAPMSet(0, i) = wk Then
                                Exit Function

                            Else
                                ReDim Preserve MacroRep(2, MacroRepCnt)
                                MacroRep(0, MacroRepCnt) = ING_FIL.Text
                                MacroRep(1, MacroRepCnt) = Trim(wk)
                                MacroRep(2, MacroRepCnt) = Trim(CAPMSet(0, i))
                                MacroRepCnt = MacroRepCnt + 1
                                Exit Function
                            End If
                        End If
                    Next

                    ' Reached only when no body matched: a name already used with a different body
                    ' gets MacroPre plus MacroAddCnt as its new name, and that mapping is recorded
                    ' so both definitions survive.
                    For i = 0 To CAPMSetCnt - 1

                        If CAPMSet(0, i) = wk Then
                            ReDim Preserve MacroRep(2, MacroRepCnt)
                            MacroRep(0, MacroRepCnt) = ING_FIL.Text
                            MacroRep(1, MacroRepCnt) = wk
                            wk = MacroPre & CStr(MacroAddCnt)
                            MacroRep(2, MacroRepCnt) = wk
                            MacroRepCnt = MacroRepCnt + 1
                            MacroAddCnt = MacroAddCnt + 1
                            Exit For
                        End If
                    Next
                End If

                ' Capacity grows in steps of 50 before the new slot is written.
                If CAPMSetCnt >= CAPMSetMax Then
                    CAPMSetMax = CAPMSetMax + 50
                    ReDim Preserve CAPMSet(1, CAPMSetMax)
                End If

                CAPMSet(0, CAPMSetCnt) = wk

                ' The body column is filled only when the name is shorter than the record minus
                ' one character.
                If Len(wk) < Len(rec) - 1 Then
                    CAPMSet(1, CAPMSetCnt) = VB.Right(rec, Len(rec) - InStr(rec, "*"))
                End If

                CAPMSetCnt = CAPMSetCnt + 1

            Else
                '                                   (4)
                T = CInt(VB.Right(wk, Len(wk) - r))

                ' T, the digits after the prefix, is the aperture code; Val is cleared so unused
                ' parameters stay zero.
                For i = 0 To 4
                    Val(i) = 0
                Next

                buf = VB.Right(rec, Len(rec) - InStr(rec, "*"))

                ' THMC and THMN bodies must start with primitive code 7. Two fields are skipped
                ' after it and the next three become Val(0..2), each needing a trailing comma:
                ' "7,0,0,1.2,0.8,0.2,45*" gives 1.2, 0.8, 0.2.
                If CODE > 4 Then

                    If VB.Left(buf, InStr(buf, ",") - 1) <> "7" Then
                        Return -1
                    Else
                        buf = VB.Right(buf, Len(buf) - InStr(buf, ","))

                        For i = 0 To 4
                            If i > 1 Then
                                Val(i - 2) = CSng(VB.Left(buf, InStr(buf, ",") - 1))
                            End If

                            buf = VB.Right(buf, Len(buf) - InStr(buf, ","))
                        Next
                    End If

                Else
                    ' CUT bodies must begin with a code-1 item, and CV holds the 1 parsed from
                    ' that item's first field.
                    wk = VB.Left(buf, InStr(buf, "*") - 1)
                    If VB.Left(wk, InStr(wk, ",") - 1) <> "1" Then
                        Return -1
                    ElseIf VB.Left(wk, InStr(wk, ",") - 1) = "1" Then
                        CV = CSng(VB.Left(wk, InStr(wk, ",") - 1))
                    Else
                        Return -1
                    End If

                    ' In the second item, code 1 with exposure 0 puts its next field in Val(3) and
                    ' makes CODE 20. Code 21 with exposure 0 fills Val(3) and Val(4) and makes
                    ' CODE 36. Any other code leaves CODE at 4, and the same item is examined as
                    ' the 22 item below.
                    buf = VB.Right(buf, Len(buf) - InStr(buf, "*"))
                    wk = VB.Left(buf, InStr(buf, "*") - 1)
                    wk2 = VB.Left(wk, InStr(wk, ",") - 1)
                    Select Case wk2
                        Case "1"
                            wk = VB.Right(wk, Len(wk) - InStr(wk, ","))
                            If VB.Left(wk, InStr(wk, ",") - 1) = "0" Then
                                wk = VB.Right(wk, Len(wk) - InStr(wk, ","))
                                Val(3) = CSng(VB.Left(wk, InStr(wk, ",") - 1))
                            Else
                                Return -1
                            End If
                            CODE = CODE + 16

                        Case "21"
                            wk = VB.Right(wk, Len(wk) - InStr(wk, ","))
                            If VB.Left(wk, InStr(wk, ",") - 1) = "0" Then
                                wk = VB.Right(wk, Len(wk) - InStr(wk, ","))
                                Val(3) = CSng(VB.Left(wk, InStr(wk, ",") - 1))
                                wk = VB.Right(wk, Len(wk) - InStr(wk, ","))
                                Val(4) = CSng(VB.Left(wk, InStr(wk, ",") - 1))
                            Else
                                Return -1
                            End If

                            CODE = CODE + 32
                    End Select

                    ' After a 1 or 21 item the following item is read, so the last item examined
                    ' must have code 22 or the record is rejected.
                    If CODE > 16 Then
                        buf = VB.Right(buf, Len(buf) - InStr(buf, "*"))
                        wk = VB.Left(buf, InStr(buf, "*") - 1)
                        wk2 = VB.Left(wk, InStr(wk, ",") - 1)
                    End If

                    Select Case wk2
                        Case "22"
                            wk = VB.Right(wk, Len(wk) - InStr(wk, ","))
                            If VB.Left(wk, InStr(wk, ",") - 1) = "0" Then
                                wk = VB.Right(wk, Len(wk) - InStr(wk, ","))
                                ' REGV is CV minus twice the 22 item's third field; with CV 1 and
                                ' a field of 0.2, REGV is 0.6.
                                REGV = CV - CSng(VB.Left(wk, InStr(wk, ",") - 1)) * 2
                                ' The text after the last comma is compared with "90". A 90 puts
                                ' REGV in Val(0) and CV in Val(1), and for CODE 36 (CODE \ 16 = 2)
                                ' also swaps Val(3) and Val(4). Any other text keeps CV first.
                                wk = VB.Right(wk, Len(wk) - InStrRev(wk, ",", -1, CompareMethod.Binary))

                                wk = Trim(wk)
                                If wk = "90" Then
                                    Val(0) = REGV
                                    Val(1) = CV

                                    If (CODE \ 16) > 1 Then
                                        CV = Val(3)
                                        Val(3) = Val(4)
                                        Val(4) = CV
                                    End If

                                Else
                                    Val(0) = CV
                                    Val(1) = REGV
                                End If

                            Else
                                Return -1
                            End If

                        Case Else
                            Return -1
                    End Select
                End If

                ' PP(1) = 1 converts all five parameters from inches to millimetres.
                If (PP(1) = 1) Then
                    For i = 0 To 4
                        Val(i) *= 25.4
                    Next
                End If

                ' With EXT_GBR_SW checked, file codes are remapped. A DC_TBL entry with the same
                ' type and identical parameters is reused, and the pair (file code T, table code)
                ' is appended to EX_DC.
                If EXT_GBR_SW.Checked Then


                    'ADD-0083 穴径、位置検索対象追加
                    m = 0
                    For i = 1 To DC_TBL_MAX()
                        Dim aa As Common.DCAPT = DC_TBL(i)

                        If (aa.typ = CODE) Then
                            For j = 0 To 4
                                If (DC_TBL(i).R(j) <> Val(j)) Then
                                    ' Any differing parameter jumps to the label at the end of the
                                    ' loop body, moving on to the next table entry.
                                    GoTo Err_AMReg_N
                                End If
                            Next

                            m = 1
                            Exit For
                        End If
Err_AMReg_N:
                    Next

                    ' i still holds the matching index after Exit For. EX_CNT rises before each
                    ' write, so EX_DC slot 0 is never filled; capacity grows by 100.
                    If (m = 1) Then
                        EX_CNT += 1
                        If (EX_CNT > EX_MAX) Then
                            EX_MAX += 100
                            ReDim Preserve EX_DC(1, EX_MAX)
                        End If
                        EX_DC(0, EX_CNT) = CShort(T)
                        EX_DC(1, EX_CNT) = DC_TBL(i).cd

                        AMReg = 0
                        Exit Function
                    End If


                    ' With no match, a new DCAPT is added at index j. The file code maps to
                    ' EX_MAXDC, which becomes the stored code and then advances.
                    Call CType(DataSetLibrary.DataSet.ActiveBoardFile(), BaseFile).Apt.Add(New DCAPT)

                    j = DC_TBL_MAX()

                    EX_CNT += 1
                    If EX_CNT > EX_MAX Then
                        EX_MAX += 100
                        ReDim Preserve EX_DC(1, EX_MAX)
                    End If
                    EX_DC(0, EX_CNT) = CShort(T)
                    EX_DC(1, EX_CNT) = EX_MAXDC
                    T = EX_MAXDC
                    EX_MAXDC += 1

                Else
                    ' Without remapping, the file code is kept: an entry whose cd equals T is
                    ' overwritten, or a new one is added when none exists.
                    j = 0
                    For i = 1 To DC_TBL_MAX()
                        Dim aa As Common.DCAPT = DC_TBL(i)

                        If aa.cd = T Then
                            j = i
                            Exit For
                        End If
                    Next i

                    If j = 0 Then
                        Call CType(DataSetLibrary.DataSet.ActiveBoardFile(), BaseFile).Apt.Add(New DCAPT)
                        j = DC_TBL_MAX()
                    End If
                End If

                '2015/10/05追加
                Call CType(CType(DataSetLibrary.DataSet.ActiveBoardFile(), BaseFile).Apt, AptCollection).Setcd(j, CShort(T))
                ' Entry j receives type and parameters whether it was found or just added, so a
                ' reused code number takes the new shape.
                Call CType(CType(DataSetLibrary.DataSet.ActiveBoardFile(), BaseFile).Apt, AptCollection).Settyp(j, CShort(CODE))
                Call CType(CType(DataSetLibrary.DataSet.ActiveBoardFile(), BaseFile).Apt, AptCollection).SetR(j, Val)
            End If

            If (AMReg < 0.0#) Then

                With CAPMDTable(0)
                    .NameNo = .NameNo - 1
                End With

                With CAPTable(0)
                    .NameNo = .NameNo - 1
                End With

            End If

            ' Definitions leave here, so the terminator and DRCMAP steps below run only for
            ' references.
            Exit Function

        Else
            LP = False
            ANGC = True

            ' The text before the first comma is the macro name and the rest is the modifier list,
            ' which is empty when there is no comma.
            i = InStr(buf, ",")

            If i > 0 Then
                wk = VB.Left(buf, i - 1)
                buf = VB.Right(buf, Len(buf) - i)
            Else
                wk = buf
                buf = ""
            End If

            ' The first MacroRep rename whose file column matches this file, or is empty, replaces
            ' the name.
            For i = 0 To MacroRepCnt - 1
                If wk = MacroRep(1, i) And (ING_FIL.Text = MacroRep(0, i) Or MacroRep(0, i) = "") Then
                    wk = MacroRep(2, i)
                    Exit For
                End If
            Next

            j = -1
            k = -1

            If Len(buf) > 0 Then

                ' Modifier strings are deduplicated in CAPDSet, and k is their index; k stays -1
                ' when there are no modifiers.
                If CAPDSetCnt > 0 Then

                    For i = 0 To CAPDSetCnt - 1
                        If CAPDSet(i) = buf Then
                            k = i
                            Exit For
                        End If
                    Next
                End If

                If k < 0 Then

                    If CAPDSetCnt >= CAPDSetMax Then
                        CAPDSetMax = CAPDSetMax + 100
                        ReDim Preserve CAPDSet(CAPDSetMax)
                    End If

                    CAPDSet(CAPDSetCnt) = buf
                    k = CAPDSetCnt
                    CAPDSetCnt = CAPDSetCnt + 1
                End If

' Modifiers split on "X" into ads(0), ads(1)… ("0.5X0.2" gives 0.5 and 0.2), the same slots a
' "$n=" item below writes as ads(n-1). m starts at 0 because nothing earlier in this path sets it.
RP:
                If Len(buf) > 0 Then

                    i = InStr(buf, "X")

                    If i > 0 Then
                        ADRS = VB.Left(buf, i - 1)

                    Else
                        ADRS = buf
                    End If

                    ads(m) = CSng(ADRS)
                    m = m + 1

                    If i > 0 Then
                        buf = VB.Right(buf, Len(buf) - i)

                    Else
                        buf = ""
                    End If

                    GoTo RP
                End If
            End If

            ' The macro must already be defined; an unknown name goes to the error exit and
            ' returns -1.
            For i = 0 To CAPMSetCnt - 1
                If wk = CAPMSet(0, i) Then
                    j = i
                    Exit For
                End If
            Next
            If j < 0 Then GoTo Err_AMReg

            ' The same macro with the same modifier string reuses the existing aperture number,
            ' and nothing is expanded.
            For i = 1 To (CAPMDTable(0).NameNo)
                If CAPMDTable(i).MIndex = j And CAPMDTable(i).DIndex = k Then
                    AMReg = CAPMDTable(i).NameNo
                    Exit Function
                End If
            Next

            ' Slot 0 of CAPTable and CAPMDTable holds the entry count in NameNo. The new CAPTable
            ' entry's MIndex marks where its primitives start in CAPMacro.
            With CAPTable(0)
                .NameNo = .NameNo + 1
            End With

            ReDim Preserve CAPTable(CInt(CAPTable(0).NameNo))

            With CAPTable(CInt(CAPTable(0).NameNo))
                .NameNo = CAPTable(0).NameNo
                .MIndex = CAPMacroCnt
            End With

            With CAPMDTable(0)
                .NameNo = .NameNo + 1
            End With

            ReDim Preserve CAPMDTable(CInt(CAPMDTable(0).NameNo))

            ' This CAPMDTable entry links the new number to macro j, modifier set k and units
            ' PP(1), which is what the reuse search above matches.
            With CAPMDTable(CInt(CAPMDTable(0).NameNo))
                .NameNo = CAPTable(0).NameNo
                .DIndex = k
                .MIndex = j
                .Unit = PP(1)
            End With

            ' This result becomes -1 at the end if any primitive fails validation.
            AMReg = CAPTable(0).NameNo
            buf = CAPMSet(1, j)

            ' Each "*"-terminated item of the body is expanded in turn; an empty item stops the
            ' loop.
            While Len(buf) > 0
                wk = VB.Left(buf, InStr(buf, "*") - 1)

                If wk.Length = 0 Then Exit While

                ' A "$n=expr" item evaluates expr with AMVal into ads(n-1) and stores nothing, so
                ' later items see the new value.
                If InStr(wk, "=") > 0 Then
                    k = CInt(Mid(wk, InStr(wk, "$") + 1, InStr(wk, "=") - InStr(wk, "$") - 1))
                    wk = VB.Right(wk, Len(wk) - InStr(wk, "="))
                    ads(k - 1) = AMVal(wk)
                    buf = VB.Right(buf, Len(buf) - InStr(buf, "*"))
                    GoTo CONTBL
                End If

                m = 0
                T = 0
                ANGC = True

                While Len(wk) > 0
                    i = InStr(wk, ",")

                    If i > 0 Then
                        ADRS = VB.Left(wk, i - 1)

                    Else
                        ADRS = wk
                        wk = ""
                    End If

                    ' Every field goes through AMVal, so modifier references are resolved before
                    ' they are checked or stored.
                    CV = AMVal(ADRS)

                    ' The first field is the primitive code; only 1, 2, 4–7 and 20–22 are
                    ' accepted. While m stays 0, each field is tested as a code and none is
                    ' stored. The jump skips validation and the k increment, so the code is stored
                    ' with k = 1.
                    If m = 0 Then

                        If CV = 1 Or CV = 2 Or (CV > 3 And CV < 8) Or (CV > 19 And CV < 23) Then m = CInt(CV)
                        k = 1
                        LP = False
                        GoTo RP1
                    End If

                    ' For codes below 6, field 1 is the exposure and must be 0 or 1; moiré and
                    ' thermal have no such field.
                    If m < 6 And k = 1 Then
                        If CV <> 0 And CV <> 1 Then LP = True
                    End If

                    Select Case m
                        Case 1
                            ' Circle: field 2 (diameter) must be positive, and every field after
                            ' the exposure is converted.
                            If k = 2 And CV <= 0.0# Then LP = True
                            If k > 1 Then
                                If (PP(1) = 1) Then
                                    CV *= 25.4
                                End If
                            End If

                        ' Codes 2 and 20: width at field 2 must be positive, and fields 2–6 are
                        ' converted while field 7 (rotation) is not.
                        Case 2, 20
                            If k = 2 And CV <= 0.0# Then LP = True
                            If k > 1 And k < 7 Then
                                If (PP(1) = 1) Then
                                    CV *= 25.4
                                End If
                            End If

                        ' Codes 21 and 22: fields 2 and 3 must be positive, and fields 2–5 are
                        ' converted.
                        Case 21, 22
                            If (k = 2 Or k = 3) And CV <= 0.0# Then LP = True
                            If k > 1 And k < 6 Then
                                If (PP(1) = 1) Then
                                    CV *= 25.4
                                End If
                            End If

                        ' Field 2 is a vertex count, below 3 is invalid, and it is kept in T. An
                        ' outline converts its T+1 coordinate pairs at fields 3 to 2(T+1)+2; T = 3
                        ' converts fields 3–10 and leaves rotation at 11. A polygon converts
                        ' fields 3–5.
                        Case 4, 5

                            If k = 2 Then
                                If CV < 3 Then LP = True
                                T = CInt(CV)
                            End If

                            If m = 4 Then
                                If k > 2 And k < ((T + 1) * 2 + 3) Then
                                    If (PP(1) = 1) Then
                                        CV *= 25.4
                                    End If
                                End If

                            ElseIf k > 2 And k < 6 Then
                                If (PP(1) = 1) Then
                                    CV *= 25.4
                                End If
                            End If

                        ' Moiré fields 3, 4, 5, 7 and 8 go to Val(0..4) and field 6 (a count) to
                        ' l, all captured before conversion. Every field except 6 and 9 is
                        ' converted.
                        Case 6
                            If k = 1 Then
                                For l = 0 To 4
                                    Val(l) = 0
                                Next
                                l = 0
                            End If

                            If k > 2 And k < 9 Then
                                Select Case k
                                    Case 3
                                        Val(0) = CV
                                    Case 4
                                        Val(1) = CV
                                    Case 5
                                        Val(2) = CV
                                    Case 6
                                        l = CInt(CV)
                                    Case 7
                                        Val(3) = CV
                                    Case Else
                                        Val(4) = CV
                                End Select
                            End If

                            If Not (k = 6) And Not (k = 9) Then

                                If (PP(1) = 1) Then
                                    CV *= 25.4
                                End If
                            End If

                            ' At field 9 the primitive is flagged when the outer size is at most l
                            ' rings plus l−1 gaps and a crosshair size is not positive. With
                            ' Val(0)=1, Val(1)=0.1, Val(2)=0.1 and l=3 the bound is 0.5, so it
                            ' passes.
                            If k = 9 Then

                                If ((Val(0) <= l * Val(1) + (l - 1) * Val(2)) And (Val(3) <= 0.0# Or Val(4) <= 0.0#)) Then
                                    LP = True
                                End If
                            End If

                        ' Thermal: fields 3–5 are converted. And binds tighter than Or, so each
                        ' field has its own test: outer positive; outer minus inner at least 0.2,
                        ' checked in hundredths (1.0−0.85 gives 15 and fails, 1.0−0.7 gives 30 and
                        ' passes); gap below outer.
                        Case 7
                            If k > 2 And k < 6 Then
                                If (PP(1) = 1) Then
                                    CV *= 25.4
                                End If

                                If k = 3 And CV <= 0.0# Or k = 4 And CInt((REGV - CV) * 100) < 20 Or k = 5 And CV >= REGV Then
                                    LP = True
                                End If

                                If k = 3 And Not LP Then
                                    REGV = CV
                                End If
                            End If
                    End Select

                    ' k counts fields after the code, so the first field after the code is 1.
                    k += 1
RP1:
                    If m > 0 Then
                        If k = 1 And ANGC Then
                            CODE = CAPMacroCnt
                            ANGC = False
                        End If

                        ' Every field of an accepted primitive is stored after unit conversion.
                        ' ANGC is set back to True for each primitive, so CODE is the slot of
                        ' that primitive's code.
                        CAPMacro(CAPMacroCnt) = CV
                        CAPMacroCnt += 1

                        ' Growth is checked after the increment, so slot CAPMacroCnt always exists
                        ' for the next write.
                        If CAPMacroCnt > CAPMacroMax Then
                            CAPMacroMax += 50
                            ReDim Preserve CAPMacro(CAPMacroMax)
                        End If
                    End If

                    ' Drops the field just consumed; when there was no comma, wk is already empty
                    ' and the loop ends.
                    If i > 0 Then wk = VB.Right(wk, Len(wk) - i)
                End While

                ' An invalid primitive is marked by adding 256 to its stored code (1 becomes 257),
                ' and LPA keeps the failure for the whole aperture.
                If LP Then
                    CAPMacro(CODE) += 256
                    LPA = True
                End If

                ' The aperture's first primitive has nothing earlier to compare with.
                If CODE = CAPTable(CAPTable(0).NameNo).MIndex Then GoTo RP4

                ' Walks the earlier primitives of this aperture, from its start up to the new one,
                ' stepping over each stored record.
                k = CAPTable(CAPTable(0).NameNo).MIndex

                While k < CODE
                    If CAPMacro(k) = CAPMacro(CODE) Then
                        ' Outlines compare only when vertex counts match. The record holds code,
                        ' exposure, count, 2(n+1) coordinates and rotation, so its last index is
                        ' 2(n+1)+3; on a count mismatch the walk skips the whole record.
                        If CAPMacro(k) = 4 Then

                            If CAPMacro(k + 2) <> CAPMacro(CODE + 2) Then
                                T = CInt((CAPMacro(k + 2) + 1) * 2 + 4)
                                k = k + T
                                GoTo CONT

                            Else
                                T = CInt((CAPMacro(k + 2) + 1) * 2 + 3)
                                GoTo RP3
                            End If
                        End If

                        ' Fixed last indices: circle 4, codes 2 and 20 7, 21 and 22 6, polygon and
                        ' thermal 6, moiré 9; a flagged code uses the same after 256 is removed.
                        Select Case CAPMacro(k)
                            Case 1
                                T = 4
                            Case 2, 20
                                T = 7
                            Case 21, 22
                                T = 6
                            Case 5, 7
                                T = 6
                            Case 6
                                T = 9
                            Case Else
                                Select Case (CAPMacro(k) - 256)
                                    Case 1
                                        T = 4
                                    Case 2, 20
                                        T = 7
                                    Case 21, 22
                                        T = 6
                                    Case 5, 7
                                        T = 6
                                    Case 6
                                        T = 9
                                End Select
                        End Select
RP3:
                        l = 0

                        ' When all fields match within 0.01 the new primitive is a duplicate. Its
                        ' entries are cleared and CAPMacroCnt rolls back by T+1, so the next write
                        ' reuses that space.
                        For i = 0 To T

                            If Abs(CAPMacro(k + i) - CAPMacro(CODE + i)) > 0.01 Then
                                l = 1
                                Exit For
                            End If
                        Next

                        If l = 0 Then

                            For i = 0 To T
                                CAPMacro(CODE + i) = 0.0#
                            Next

                            CAPMacroCnt = CAPMacroCnt - T - 1
                            Exit While
                        End If
                    End If

                    ' With no match, k steps by the record length (last index plus one), so it
                    ' lands on the next stored code.
                    Select Case CAPMacro(k)
                        Case 1
                            k = k + 5
                        Case 2, 20
                            k = k + 8
                        Case 21, 22
                            k = k + 7
                        Case 4
                            k = CInt(k + (CAPMacro(k + 2) + 1) * 2 + 4)
                        Case 5, 7
                            k = k + 7
                        Case 6
                            k = k + 10
                        Case Else

                            Select Case (CAPMacro(k) - 256)
                                Case 1
                                    k = k + 5
                                Case 2, 20
                                    k = k + 8
                                Case 21, 22
                                    k = k + 7
                                Case 4
                                    k = CInt(k + (CAPMacro(k + 2) + 1) * 2 + 4)
                                Case 5, 7
                                    k = k + 7
                                Case 6
                                    k = k + 10
                            End Select
                    End Select
CONT:
                End While
RP4:
                ' Moves past the item just expanded.
                buf = VB.Right(buf, Len(buf) - InStr(buf, "*"))
CONTBL:
            End While

        End If

        ' -1 ends this aperture's primitive list in CAPMacro.
        CAPMacro(CAPMacroCnt) = -1
        CAPMacroCnt += 1

        If CAPMacroCnt > CAPMacroMax Then
            CAPMacroMax += 50
            ReDim Preserve CAPMacro(CAPMacroMax)
        End If

        ' Any invalid primitive returns -1 while the new table entries remain. Otherwise
        ' DRCMAP_CAPCLR runs, then DRCMAP_CAPSET gets the table header, the start of CAPMacro and
        ' the used count, and a negative result also gives -1.
        If LP Or LPA Then
            AMReg = -1

        Else

            DRCMAP_CAPCLR()
            k = DRCMAP_CAPSET(CAPTable(0), CAPMacro(0), CAPMacroCnt)

            If k < 0 Then
                AMReg = -1
            End If
        End If

        Exit Function
' Every runtime error (failed conversion, missing delimiter, unknown macro) ends here with -1.
Err_AMReg:
        AMReg = -1
        Exit Function
    End Function

End Class
