' Mirrors the first working element WW1(0) across the vertical line x = WCX, choosing by element
' kind TFDT.typ which coordinates and angles to reflect. Each X value becomes WCX - (x - WCX), so
' with WCX = 10 an x of 13 becomes 7. sw_flg carries state between calls: kind 4 sets it, and a
' later kind 5 call swaps its points and clears it.
Option Strict Off
Option Explicit On

Imports Microsoft.VisualBasic.Compatibility
Imports System.Drawing.Printing
Imports Common
Imports Common.TFDATA_MODULE
Imports Common.Structures_MODULE
Imports Common.Declare_Nclstd
Imports DataSetLibrary.FilePackage.BoadFileModule

Partial Public Class Print_Proc
    Inherits System.Windows.Forms.Form

    Private Sub MirrorCalc(ByRef sw_flg As Boolean, ByRef data_flg As Boolean, ByRef WCX As Single, ByRef DP As Integer)
        Dim wrk As String
        Dim wi As Short
        Dim wd As TFDATA
        Dim wsc8 As PUB1
        Dim wrr As Single

        wd = New TFDATA
        wd.Initialize()

        wsc8 = New PUB1
        wsc8.Initialize()

        Select Case TFDT.typ
            Case 1, 5, 9
                If (TFDT.typ = 9) And (WW1(0).L(0) = 1) Then
                    WW1(0).R(0) = WCX - (WW1(0).R(0) - WCX)
                Else
                    WW1(0).R(0) = WCX - (WW1(0).R(0) - WCX)
                    WW1(0).R(2) = WCX - (WW1(0).R(2) - WCX)
                    ' After a kind 4 mirror set sw_flg, the points (R(0),R(1)) and (R(2),R(3))
                    ' trade places.
                    If TFDT.typ = 5 And sw_flg Then
                        wrr = WW1(0).R(0)
                        Dim wrr2 As Single = WW1(0).R(1)
                        WW1(0).R(0) = WW1(0).R(2)
                        WW1(0).R(1) = WW1(0).R(3)
                        WW1(0).R(2) = wrr
                        WW1(0).R(3) = wrr2
                        sw_flg = False
                    End If
                End If
            Case 2, 3, 10, 11, 12, 13, 14
                WW1(0).R(0) = WCX - (WW1(0).R(0) - WCX)
            Case 4
                WW1(0).R(0) = WCX - (WW1(0).R(0) - WCX)
                ' An angle a becomes PI - a, but for a in (PI, 2PI] it becomes 3PI - a, keeping it
                ' in [PI, 2PI); for example 3PI/2 stays 3PI/2.
                If WW1(0).R(3) > Math.PI And WW1(0).R(3) <= (2 * Math.PI) Then
                    WW1(0).R(3) = (2 * Math.PI) - WW1(0).R(3) + Math.PI
                Else : WW1(0).R(3) = Math.PI - WW1(0).R(3)
                End If
                If WW1(0).R(4) > Math.PI And WW1(0).R(4) <= (2 * Math.PI) Then
                    WW1(0).R(4) = (2 * Math.PI) - WW1(0).R(4) + Math.PI
                Else : WW1(0).R(4) = Math.PI - WW1(0).R(4)
                End If
                ' Reflection reverses the sweep, so the start and end angles are exchanged.
                wrr = WW1(0).R(3)
                WW1(0).R(3) = WW1(0).R(4)
                WW1(0).R(4) = wrr
                sw_flg = True
            Case 6
                WW1(0).R(0) = WCX - (WW1(0).R(0) - WCX)
                WW1(0).R(2) = (2 * Math.PI) - WW1(0).R(2)
                ' The record at DP + 1 comes from S_TF_DT or BTF_DT by data_flg; an S_TF_DT entry
                ' with IID 9 redirects to the index held in its R(0).
                If data_flg = True Then
                    wrr = DP + 1
                    If S_TF_DT(wrr).IID = 9 Then
                        wrr = S_TF_DT(wrr).R(0)
                    End If
                    wd = S_TF_DT(wrr)
                Else
                    wd = BTF_DT(DP + 1)
                End If

                GETFIELD_TFDT(wd, wsc8)
                wrk = ""
                wi = 0
                ' Collects characters until a zero code or 64 characters.
                Do While True
                    If wsc8.c(wi) = 0 Then Exit Do
                    wrk = wrk & Chr(wsc8.c(wi))
                    wi += CShort(1)
                    If wi > CShort(63) Then Exit Do
                Loop
                ' Toggles bit 0 of L(0), then steps the origin back along angle R(2) by n*R(4) +
                ' (n-1)*R(5); three characters with R(4)=2 and R(5)=0.5 give 7.
                WW1(0).L(0) = WW1(0).L(0) Xor 1
                WW1(0).R(0) = WW1(0).R(0) - ((WW1(0).R(4) * Len(wrk) + WW1(0).R(5) * (Len(wrk) - 1)) * Math.Cos(WW1(0).R(2)))
                WW1(0).R(1) = WW1(0).R(1) - ((WW1(0).R(4) * Len(wrk) + WW1(0).R(5) * (Len(wrk) - 1)) * Math.Sin(WW1(0).R(2)))
            Case 17
                WW1(0).R(2) = (2 * Math.PI) - WW1(0).R(2)
                WW1(0).R(0) = WCX - (WW1(0).R(0) - WCX)
        End Select

    End Sub

End Class
