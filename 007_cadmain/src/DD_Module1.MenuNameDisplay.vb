' Disables a fixed set of menu items on MIRACLE_1 while setting the lock flag, shows a caption for
' the current MENU_code in the menu_name label, and appends entries to RP_TBL. The caption routine
' maps each code to a resource string, and remembers the last code it showed in bw so that repeat
' calls can skip the update. Code 86 is the only exception to that skip, because its text depends
' on WTHE(0). The table routine grows RP_TBL in steps of 5000 and uses SEL_FLG so that, outside
' code 100, each PP index is added only once while its flag stays set.
Option Strict Off
Option Explicit On

Imports DataSetLibrary.FilePackage.FileLyoutModule
Imports Common

Partial Module DD_Module1

    ''' <summary>
    ''' MENU_code last written to the label. As a Short field it starts at 0, so a first call with
    ''' MENU_code 0 returns early without writing the label.
    ''' </summary>
    Private bw As Short

	''' <summary>
	''' Sets MENU_lock_sw to 1 and greys out the listed items; nothing in this routine re-enables
	''' them. Only indexes 0, 1 and 3 to 6 of A and 6, 7, 11 and 16 of A2 are disabled, and the
	''' other indexes keep their state.
	''' </summary>
	Sub MENU_LOCK_ON2()
		MENU_lock_sw = 1
		With MIRACLE_1
			.A(0).Enabled = False
			.A(1).Enabled = False
            .A(3).Enabled = False
            .A(4).Enabled = False
            .A(5).Enabled = False
            .A(6).Enabled = False
            .A2(6).Enabled = False
            .A2(7).Enabled = False
            .A2(11).Enabled = False
            .A2(16).Enabled = False
            .Open.Enabled = False '呼出し
            .Print.Enabled = False
            .Save.Enabled = False
            ._3D.Enabled = False
            ._3D_PARTS.Enabled = False
            .Conduction.Enabled = False
            ._Property.Enabled = False
            .Net.Enabled = False
            .NetLST.Enabled = False
            .Rats.Enabled = False
            .PartNet.Enabled = False
            .SigNet.Enabled = False
            .VGDisp.Enabled = False
            .Parts.Enabled = False
            .Find.Enabled = False
            .FindParts.Enabled = False
            .Aperture.Enabled = False
            .Measure.Enabled = False
            .Edit.Enabled = False
            .SurfaceChange.Enabled = False
            .DefColChange.Enabled = False
            .Capture.Enabled = False
            .SIMYU.Enabled = False
            .FRDisp.Enabled = False
            .HoleOnOff.Enabled = False
            .Comparison.Enabled = False
            .Plist.Enabled = False
        End With
    End Sub

	''' <summary>
	''' Builds the caption in na from resource strings chosen by MENU_code, then writes it to
	''' MIRACLE_1.menu_name.
	''' </summary>
	Sub MENU_NAME_DISP()
        Dim na As String

        na = ""

        ' Skips the work when the code has not changed since the last call. Code 86 is exempt
        ' because its text can change with WTHE(0) while the code stays the same.
        If MENU_code <> 86 And bw = MENU_code Then Exit Sub

        ' Codes without a matching inner Case, such as 3, 7, 54, 60 or 212, and codes outside
        ' every range, such as 11 to 19, leave na empty. The label then shows only the two padding
        ' spaces.
        Select Case MENU_code

            '---[S_ROUT] Start Route ---------------------------------------------------
            Case 0 To 10
                Select Case MENU_code

                    Case 0
                        na = ResourcesGetString(4866)
                    Case 1
                        na = ResourcesGetString(6515)
                    Case 2
                        na = ResourcesGetString(3050)

                    Case 4
                        na = ResourcesGetString(7443)
                    Case 5
                        na = ResourcesGetString(7451)
                    Case 6
                        na = ResourcesGetString(1819)
                    Case 8
                        na = ResourcesGetString(1532)
                    Case 9
                        na = ResourcesGetString(5393)
                    Case 10
                        na = ResourcesGetString(5495)

                End Select
                '---[E_ROUT] End Route -----------------------------------------------------

            Case 20 To 39
                Select Case MENU_code

                        '---[S_ROUT] Start Route ---------------------------------------------------
                    Case 20
                        na = ResourcesGetString(2082)
                    Case 21
                        na = ResourcesGetString(2083)
                    Case 22
                        na = ResourcesGetString(5513)
                    Case 23
                        na = ResourcesGetString(6088)
                    Case 24
                        na = ResourcesGetString(3673)
                    Case 25
                        na = ResourcesGetString(1880)
                    Case 26
                        na = ResourcesGetString(5372)
                    Case 27
                        na = ResourcesGetString(5312)
                    Case 28
                        na = ResourcesGetString(3938)
                    Case 29
                        na = ResourcesGetString(2529)
                    Case 30
                        na = ResourcesGetString(6366)
                    Case 31
                        na = ResourcesGetString(3954)
                    Case 32
                        na = ResourcesGetString(2959)
                    Case 33
                        na = ResourcesGetString(6767)
                    Case 34
                        na = ResourcesGetString(6553)
                    Case 35
                        na = ResourcesGetString(5311)
                    Case 36
                        na = ResourcesGetString(5313)
                    Case 37
                        na = ResourcesGetString(5326)
                    Case 38
                        na = ResourcesGetString(2904)
                    Case 39
                        na = ResourcesGetString(5456)
                        '---[E_ROUT] End Route -----------------------------------------------------
                End Select

            Case 40 To 59
                Select Case MENU_code
                    Case 40
                        na = ResourcesGetString(2481)
                    Case 41
                        na = ResourcesGetString(5298)
                    Case 42
                        na = ResourcesGetString(3520)
                    Case 43
                        na = ResourcesGetString(6662)
                    Case 44
                        na = ResourcesGetString(3537)
                    Case 45
                        na = ResourcesGetString(6664)
                    Case 46
                        na = ResourcesGetString(6496)
                    Case 47
                        na = ResourcesGetString(6016)
                    Case 48
                        na = ResourcesGetString(4662)
                    Case 49
                        na = ResourcesGetString(6389)
                    Case 50
                        na = ResourcesGetString(4796)
                    Case 51
                        na = ResourcesGetString(4406)
                    Case 52
                        na = ResourcesGetString(2783)
                    Case 53
                        na = ResourcesGetString(5512)
                    Case 55
                        na = ResourcesGetString(3916)
                    Case 56
                        na = ResourcesGetString(2187)
                    Case 57
                        na = ResourcesGetString(3172)
                    Case 58
                        na = ResourcesGetString(1837)
                    Case 59
                        na = ResourcesGetString(6228)
                End Select

            Case 60 To 129
                Select Case MENU_code
                    Case 62
                        ' The M_MONI_SW value picks between two texts for code 62. Because 62 is
                        ' not exempt from the bw check, a new M_MONI_SW value shows up only after
                        ' MENU_code has changed and come back.
                        If M_MONI_SW = 0 Then
                            na = ResourcesGetString(6163)
                        Else
                            na = ResourcesGetString(6951)
                        End If
                    Case 63
                        na = ResourcesGetString(6579)

                    Case 80
                        na = ResourcesGetString(6857)
                    Case 81
                        na = ResourcesGetString(6772)
                    Case 82
                        na = ResourcesGetString(5964)
                    Case 83
                        na = ResourcesGetString(6887)
                    Case 85
                        na = ResourcesGetString(5741)
                    Case 86
                        ' An exact 0.0 in WTHE(0) selects one text, and any other value selects
                        ' the other. This is why code 86 is always redrawn.
                        If WTHE(0) = 0.0# Then
                            na = ResourcesGetString(6661)
                        Else
                            na = ResourcesGetString(9076)
                        End If

                    Case 100
                        na = ResourcesGetString(5987)
                    Case 101
                        na = ResourcesGetString(2233)
                    Case 102
                        na = ResourcesGetString(2490)
                    Case 104
                        na = ResourcesGetString(2048)
                    Case 105
                        na = ResourcesGetString(6497)
                    Case 110
                        na = ResourcesGetString(5318)
                    Case 111
                        na = ResourcesGetString(6002)
                    Case 115
                        na = ResourcesGetString(6369)
                    Case 116
                        na = ResourcesGetString(1760)
                    Case 117
                        na = ResourcesGetString(5745)
                    Case 120
                        na = ResourcesGetString(2193)
                    Case 121
                        na = ResourcesGetString(3018)
                End Select

            Case 130 To 219
                Select Case MENU_code
                    Case 162
                        na = ResourcesGetString(7450)
                    Case 163
                        na = ResourcesGetString(7398)
                    Case 164
                        na = ResourcesGetString(7595)
                    Case 165
                        na = ResourcesGetString(7819)
                    Case 166
                        na = ResourcesGetString(8700)
                    Case 167
                        na = ResourcesGetString(8701)
                    Case 181
                        na = ResourcesGetString(8424)
                    Case 190
                        na = ResourcesGetString(7481)
                    Case 197
                        ' Code 197 joins two resource strings into a single caption.
                        na = ResourcesGetString(8280) & ResourcesGetString(8281)
                    Case 199
                        na = ResourcesGetString(8768)
                    Case 211
                        na = ResourcesGetString(11413)
                End Select

            ' Code 999 clears the caption on purpose, so the label shows just the two spaces.
            Case 999
                na = ""

        End Select

        ' Pads the caption with one space on each side, so an empty na gives a label of two
        ' spaces.
        MIRACLE_1.menu_name.Text = " " & na & " "

        ' Records the code only after the label is written; the early exit on the next call
        ' depends on this value.
        bw = MENU_code
    End Sub

    ''' <summary>
    ''' Appends RP_TBL1(R1) to RP_TBL at the next slot, using PP as the index into SEL_FLG. Both
    ''' arguments are Single values used as array indexes.
    ''' </summary>
    Private Sub RP_TBL_SET(ByRef PP As Single, ByRef R1 As Single)
        ' Under code 100 the entry is appended without checking or setting SEL_FLG, so the same PP
        ' can be added many times.
        If MENU_code = 100 Then
            ' リピート解除
            RP_TBL_CNT += 1
            ' RP_TBL_CNT is incremented before the write, so this routine never fills slot 0. For
            ' example, if RP_TBL_MAX is 5000 and the count reaches 5000, the bound grows to 10000
            ' before slot 5000 is written.
            If RP_TBL_CNT >= RP_TBL_MAX Then
                RP_TBL_MAX += 5000.0!
                ' Preserve keeps the entries already stored while the upper bound grows to the new
                ' RP_TBL_MAX.
                ReDim Preserve RP_TBL(RP_TBL_MAX)
            End If
            ' The value passes through the module variable RP_TBLW, which still holds the last
            ' appended entry after the call.
            RP_TBLW = RP_TBL1(R1)
            RP_TBL(RP_TBL_CNT) = RP_TBLW
        Else
            ' Outside code 100, the entry is appended only when SEL_FLG(PP) is 0, so a repeat call
            ' for the same PP adds nothing while its flag is 1.
            If SEL_FLG(PP) = 0 Or MENU_code = 100 Then
                RP_TBL_CNT += 1
                If RP_TBL_CNT >= RP_TBL_MAX Then
                    RP_TBL_MAX += 5000.0!
                    ' Grows RP_TBL by the same 5000 step as the code 100 branch, but through
                    ' ReDim_UTILITY.DoReDim instead of ReDim Preserve.
                    ReDim_UTILITY.DoReDim(RP_TBL, RP_TBL_MAX, True)
                End If
                ' Marks PP as taken before the copy, and this flag is what blocks any later
                ' duplicate.
                SEL_FLG(PP) = 1
                RP_TBLW = RP_TBL1(R1)
                RP_TBL(RP_TBL_CNT) = RP_TBLW
            End If
        End If

    End Sub
End Module
