' Form for assigning attributes to layers. Picking a layer name sets the active layer's attribute,
' its Pcnv copy, its POJ value and its display name. Cmd1 rejects duplicate layer names, then
' renumbers the layers by attribute, rebuilds the PLayer table, redraws and closes.
Imports DataSetLibrary
Imports DataSetLibrary.FilePackage
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Friend Class ZokuSet
    Private Sub Cmd1_ClickEvent(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Cmd1.Click

        Dim j, i As Short
        Dim N1$, N2$, D$

        If SOU_NO_MAX > 1 Then
            D$ = ""
            For j = 1 To SOU_NO_MAX - 1
                For i = j + 1 To SOU_NO_MAX
                    ' Takes the text after the first colon: for "3:TOP", InStr gives 2 and Len
                    ' gives 5, so Right keeps 3 characters, "TOP". A name without a colon is used
                    ' whole.
                    N1$ = Strings.Right(ACT_SOU_NAME(j), Len(ACT_SOU_NAME(j)) - InStr(ACT_SOU_NAME(j), ":"))
                    N2$ = Strings.Right(ACT_SOU_NAME(i), Len(ACT_SOU_NAME(i)) - InStr(ACT_SOU_NAME(i), ":"))
                    If N1$ = N2$ Then
                        D$ = D$ & N1$ & " "
                        ' Leaving the inner loop after the first match means a name found three
                        ' times is listed twice: j=1 matches i=2, and j=2 matches i=3.
                        Exit For
                    End If
                Next
            Next
            If D$ <> "" Then
                MsgBox("層名称が重複して指定されています。" & Chr(13) & Chr(10) & D$, 0, "エラー")
                Exit Sub
            End If
        End If
        Dim cnt As Short = 0

        For j = 1 To 255
            If TF_IX(j).flg <> 0 Then
                ' Attribute 2, 12, or 31 to 140 earns a consecutive number in index order; other
                ' used layers get 0 for now.
                If TF_IX(j).L_ZOK = 2 Or TF_IX(j).L_ZOK = 12 Or (TF_IX(j).L_ZOK > 30 And TF_IX(j).L_ZOK < 141) Then
                    cnt = cnt + 1
                    DataSet.ActiveBoardFile.Tfix.SetPNo(j, cnt)
                Else
                    DataSet.ActiveBoardFile.Tfix.SetPNo(j, 0)
                End If
            End If
        Next j
        ' cnt becomes one past the last number given, with a minimum of 3: two qualifying layers
        ' give 3, and five give 6.
        cnt = cnt + 1
        If cnt < 3 Then
            cnt = 3
        End If

        For j = 1 To 255
            If (TF_IX(j).flg <> 0) And (TF_IX(j).PNo = 0) Then
                DataSet.ActiveBoardFile.Tfix.SetPNo(j, cnt)
            End If
        Next j

        For j = 1 To cnt
            DataSet.ActiveBoardFile.PLayer.SetPNo(j, j)
            Select Case j
                ' For cnt=6, entries 1 and 5 get 1, entry 6 gets 0, and entries 2 to 4 get 2. For
                ' cnt=3, entries 1 and 2 get 1 and entry 3 gets 0.
                Case 1, cnt - 1
                    DataSet.ActiveBoardFile.PLayer.SetP_ZOK(j, 1)
                Case cnt
                    DataSet.ActiveBoardFile.PLayer.SetP_ZOK(j, 0)
                Case Else
                    DataSet.ActiveBoardFile.PLayer.SetP_ZOK(j, 2)
            End Select

            DataSet.ActiveBoardFile.PLayer.SetKASI(j, 0, 0)
            DataSet.ActiveBoardFile.PLayer.SetCOL(j, RGB(255, 255, 255), RGB(255, 255, 255))
        Next j


        DataSet.ActiveBoardFile.PLayer.SetPNo(0, cnt)
        PCB_ID.s(1) = PL_TBL(0).PNo - 1
        ' Each Pcnv entry reloads its number from TF_IX through its LNO, so the copies follow the
        ' new numbering.
        For j = 1 To Pcnv(0).PNo
            Pcnv(j).PNo = TF_IX(Pcnv(j).LNO).PNo
        Next
        PickAll()
        MapAll()
        REDRAW_WIN()
        j = TOP_SOU_NO
        Call MIRACLE_1.YOKO_BTN_SET(1)
        Me.Close()
    End Sub
    Private Sub ZokuSet_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        ' Top sits 1350 twips below MIRACLE_1's top. Left puts this form's right edge at
        ' MIRACLE_1's right edge, less the width of the yoko panel.
        Me.Top = VB6.TwipsToPixelsY(VB6.PixelsToTwipsY(MIRACLE_1.Top) + 1350)
        Me.Left = VB6.TwipsToPixelsX(VB6.PixelsToTwipsX(MIRACLE_1.Left) + VB6.PixelsToTwipsX(MIRACLE_1.Width) - VB6.PixelsToTwipsX(Me.Width) - VB6.PixelsToTwipsX(MIRACLE_1.yoko.Width))

        Zok_Lay.Items.Clear()
        For j As Short = 1 To 150
            Zok_Lay.Items.Add(DataSet.Instance.Atr.LayerName(j))
        Next
        Cmd1.Text = Common.UpgradeUtility.ResourcesGetString(5883)
    End Sub
    Private Sub Zok_Lay_SelectedIndexChanged(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles Zok_Lay.SelectedIndexChanged
        Dim j, i, k As Short
        Dim a$
        Dim N As Short
        a$ = Zok_Lay.Text
        N = GetLayerZnoFromName(a$)

        j = ACT_SOU_NO
        For i = 1 To SOU_NO_MAX
            If j = SOU_NO_TOU(i) Then
                Exit For
            End If
        Next
        ' If the active layer is not in SOU_NO_TOU, the loop ends with i one past SOU_NO_MAX and
        ' nothing is changed.
        k = i
        If k > SOU_NO_MAX Then Exit Sub

        DataSet.ActiveBoardFile.Tfix.SetL_ZOK(j, N)
        For i = 1 To Pcnv(0).PNo
            If j = Pcnv(i).LNO Then
                Pcnv(i).L_ZOK = N
                Exit For
            End If
        Next

        If N > 60 And N < 121 Then
            DataSet.ActiveBoardFile.Tfix.SetPOJ(j, 2)
        Else
            DataSet.ActiveBoardFile.Tfix.SetPOJ(j, 1)
        End If

        ' Str puts a leading space before non-negative numbers, giving for example " 3:TOP"; the
        ' duplicate check in Cmd1 reads only the part after the colon.
        ACT_SOU_NAME(k) = Str(j) & ":" & a$


    End Sub


End Class
