' Fills the pattern-gap dialog's selection controls and then selects entries in them from the
' values held in AutoPara. ParaSet builds every combo and list from layout, board, D-code and via
' tables. Each entry carries an integer item data value: a grid or gap value scaled by 100000, a
' layer attribute, a D code or an S code. ParaDisp searches those item data values for the
' matching AutoPara values, falls back to defaults where nothing matches, and writes several of
' those defaults back into AutoPara. ParaSet must therefore run first. The remaining handlers
' store the chosen via, pass scroll events on and open the gap input frame.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility
Imports DataSetLibrary
Partial Friend Class frmPTN_Gap
	Inherits System.Windows.Forms.Form
	
	''' <summary>
	''' Rebuilds every control from scratch and leaves each with no selection, so ParaDisp decides
	''' what is shown. Sorted lists are built in the two-row array P. Row 0 holds the sort key and
	''' row 1 the value kept with it, P(0,0) counts the stored entries, and the last column is spare
	''' room used during insertion.
	''' </summary>
	Private Sub ParaSet()
		Dim I As Short
		Dim J As Short
		Dim K As Short
		Dim P(,) As Short
		Dim LNam As String
		
		LevelCmb.Items.Clear()
		For I = 0 To 2
            ' Shows levels 1 to 3, and each item's data equals its text, so ParaDisp can compare
            ' AutoPara.Level directly.
            LevelCmb.Items.Add(New VB6.ListBoxItem(CStr(I + 1), I + 1))
		Next 
		LevelCmb.SelectedIndex = -1
		
		' 通過穴のグリッドコンボ
		ViaGrdCmb.Items.Clear()
        For I = 1 To FilePackage.FileLyoutModule.GRI_NO_MAX
            ' The text shows both the X and Y grid, but the item data holds only the X value times
            ' 100000, so ParaDisp matches VGrid against X alone.
            ViaGrdCmb.Items.Add(New VB6.ListBoxItem(Common.StringUtility.GDS(FilePackage.FileLyoutModule.GRD(0, I)) & " * " & Common.StringUtility.GDS(FilePackage.FileLyoutModule.GRD(1, I)), FilePackage.FileLyoutModule.GRD(0, I) * 100000))
		Next 
		ViaGrdCmb.SelectedIndex = -1
		
		' パターング抽出パートのグリッドコンボ
		PtnGrdCmb.Items.Clear()
        For I = 1 To FilePackage.FileLyoutModule.GRI_NO_MAX
            PtnGrdCmb.Items.Add(New VB6.ListBoxItem(Common.StringUtility.GDS(FilePackage.FileLyoutModule.GRD(0, I)) & " * " & Common.StringUtility.GDS(FilePackage.FileLyoutModule.GRD(1, I)), FilePackage.FileLyoutModule.GRD(0, I) * 100000))
		Next 
		PtnGrdCmb.SelectedIndex = -1
		
		' パターン抽出時のオブジェクト
		SgPrCmb.Items.Clear()
		For I = 0 To 2
			If I = 0 Then
                LNam = Common.UpgradeUtility.ResourcesGetString(8262)
            ElseIf I = 1 Then
                LNam = Common.UpgradeUtility.ResourcesGetString(8263)
            Else
                LNam = Common.UpgradeUtility.ResourcesGetString(8264)
            End If
            ' Item data is 0, 1 or 2 in resource order, and ParaDisp compares AutoPara.SgnPrt
            ' against it.
            SgPrCmb.Items.Add(New VB6.ListBoxItem(LNam, I))
		Next 
		SgPrCmb.SelectedIndex = -1
		
		PrSgList.Items.Clear()
		For I = 0 To AutoPara.PrSgCnt - 1
			' Listing stops at the first blank name, so names after a blank are not shown even
			' when the count is larger.
			If Len(VB.Trim(AutoPara.PrSgName(I))) <= 0 Then Exit For
            PrSgList.Items.Add(VB.Trim(AutoPara.PrSgName(I)))
		Next 
		PrSgList.SelectedIndex = -1
		
		SpSgList.Items.Clear()
		For I = 0 To AutoPara.SpSgCnt - 1
			If Len(VB.Trim(AutoPara.SpSgName(I))) <= 0 Then Exit For
            SpSgList.Items.Add(VB.Trim(AutoPara.SpSgName(I)))
		Next 
		SpSgList.SelectedIndex = -1
		
		PrPtList.Items.Clear()
		For I = 0 To AutoPara.PrPtCnt - 1
			If Len(VB.Trim(AutoPara.PrPtName(I))) <= 0 Then Exit For
            PrPtList.Items.Add(VB.Trim(AutoPara.PrPtName(I)))
		Next 
		PrPtList.SelectedIndex = -1
		
		SpPtList.Items.Clear()
		For I = 0 To AutoPara.SpPtCnt - 1
			If Len(VB.Trim(AutoPara.SpPtName(I))) <= 0 Then Exit For
            SpPtList.Items.Add(VB.Trim(AutoPara.SpPtName(I)))
		Next 
		SpPtList.SelectedIndex = -1
		
		' レイヤーの関係
        ReDim P(1, FilePackage.FileLyoutModule.Pcnv(0).PNo + 1)
        For I = 1 To FilePackage.FileLyoutModule.Pcnv(0).PNo
            ' In VB, And binds tighter than Or, so this accepts attribute 2, 12, or 31 through 60.
            If FilePackage.FileLyoutModule.Pcnv(I).L_ZOK = 2 Or _
                FilePackage.FileLyoutModule.Pcnv(I).L_ZOK = 12 Or _
                    FilePackage.FileLyoutModule.Pcnv(I).L_ZOK > 30 And FilePackage.FileLyoutModule.Pcnv(I).L_ZOK < 61 Then
                ' Only layers whose board table entry has a positive P_ZOK are offered.
                If FilePackage.BoadFileModule.PL_TBL(FilePackage.FileLyoutModule.Pcnv(I).PNo).P_ZOK > 0 Then
                    P(0, P(0, 0) + 1) = FilePackage.FileLyoutModule.Pcnv(I).PNo
                    P(1, P(0, 0) + 1) = CShort(FilePackage.FileLyoutModule.Pcnv(I).L_ZOK)
                    P(0, 0) = P(0, 0) + 1
                    ' Insertion sort by PNo. The new entry was appended last, and the first larger
                    ' key found is moved right to make room. Example: keys 3,7 plus a new 5 become
                    ' 3,7,5; at J=2, 7 is moved to slot 3 and 5 goes into slot 2, giving 3,5,7.
                    ' Later J values find nothing larger, because the earlier entries were already
                    ' sorted.
                    If P(0, 0) > 1 Then
                        For J = 1 To P(0, 0) - 1
                            If P(0, J) > P(0, P(0, 0)) Then
                                ' The spare column holds the new entry while the shift overwrites
                                ' its slot.
                                P(0, FilePackage.FileLyoutModule.Pcnv(0).PNo + 1) = P(0, P(0, 0))
                                P(1, FilePackage.FileLyoutModule.Pcnv(0).PNo + 1) = P(1, P(0, 0))
                                For K = P(0, 0) To J + 1 Step -1
                                    P(0, K) = P(0, K - 1)
                                    P(1, K) = P(1, K - 1)
                                Next 
                                P(0, J) = P(0, FilePackage.FileLyoutModule.Pcnv(0).PNo + 1)
                                P(1, J) = P(1, FilePackage.FileLyoutModule.Pcnv(0).PNo + 1)
                            End If
                        Next 
                    End If
                End If
            End If
        Next 
		
		VLayCmb.Items.Clear()
        For I = 1 To P(0, 0)
            ' The text is layer number and name, and the item data is the layer attribute (L_ZOK)
            ' that ParaDisp compares.
            LNam = GLOBAL_Renamed.GetLayerNoFromZNo(P(1, I)) & ":" & DataSetLibrary.DataSet.Instance().Atr.GetLayerNameFromZNo(P(1, I))
            VLayCmb.Items.Add(New VB6.ListBoxItem(LNam, P(1, I)))
        Next
		VLayCmb.SelectedIndex = -1
		
		HLayCmb.Items.Clear()
		For I = 0 To VLayCmb.Items.Count - 1
            ' HLayCmb is an exact copy in the same order; ParaDisp depends on this when it looks
            ' up the horizontal default through VLayCmb indices.
            HLayCmb.Items.Add(New VB6.ListBoxItem(VB6.GetItemString(VLayCmb, I), VB6.GetItemData(VLayCmb, I)))
		Next 
		HLayCmb.SelectedIndex = -1
		
		
		'D型
		ReDim P(1, WD_TBL(0, 0).DCD + 1)
        For I = 1 To WD_TBL(0, 0).DCD
            If WD_TBL(0, I).wdt > 0 Then
                P(0, P(0, 0) + 1) = WD_TBL(0, I).DCD
                P(1, P(0, 0) + 1) = I
                P(0, 0) = P(0, 0) + 1
                If P(0, 0) > 1 Then
                    For J = 1 To P(0, 0) - 1
                        If P(0, J) > P(0, P(0, 0)) Then
                            P(0, WD_TBL(0, 0).DCD + 1) = P(0, P(0, 0))
                            P(1, WD_TBL(0, 0).DCD + 1) = P(1, P(0, 0))
                            For K = P(0, 0) To J + 1 Step -1
                                P(0, K) = P(0, K - 1)
                                P(1, K) = P(1, K - 1)
                            Next 
                            P(0, J) = P(0, WD_TBL(0, 0).DCD + 1)
                            P(1, J) = P(1, WD_TBL(0, 0).DCD + 1)
                        End If
                    Next 
                End If
            End If
        Next 
		PtnDCmb.Items.Clear()
		For I = 1 To P(0, 0)
			' Item data is the D code itself, matched later against AutoPara.RootPtnD(0).
			PtnDCmb.Items.Add(New VB6.ListBoxItem("D" & VB6.Format(P(0, I), "###0") & " ,R=" & Common.StringUtility.GDS(WD_TBL(0, P(1, I)).wdt), P(0, I)))
		Next 
		
		PtnDCmb.SelectedIndex = -1
		
		' st_tbl is zero-based. Only entries with a positive SIZ are kept, sorted by SCD, with the
		' table index in row 1.
		ReDim P(1, nST_TBL + 1)
        For I = 0 To nST_TBL - 1
            If st_tbl(I).SIZ > 0 Then
                P(0, P(0, 0) + 1) = st_tbl(I).SCD
                P(1, P(0, 0) + 1) = I
                P(0, 0) = P(0, 0) + 1
                If P(0, 0) > 1 Then
                    For J = 1 To P(0, 0) - 1
                        If P(0, J) > P(0, P(0, 0)) Then
                            P(0, nST_TBL + 1) = P(0, P(0, 0))
                            P(1, nST_TBL + 1) = P(1, P(0, 0))
                            For K = P(0, 0) To J + 1 Step -1
                                P(0, K) = P(0, K - 1)
                                P(1, K) = P(1, K - 1)
                            Next 
                            P(0, J) = P(0, nST_TBL + 1)
                            P(1, J) = P(1, nST_TBL + 1)
                        End If
                    Next 
                End If
            End If
        Next 
        VStCmb.Items.Clear()
        For I = 1 To P(0, 0)
            LNam = VB6.Format(P(0, I), "###0")
            ' The formatted code is replaced by padding spaces, 4 minus its digit count. Code 15
            ' gives two spaces, so the ",R = " part lines up for codes of up to four digits.
            LNam = Space(4 - Len(LNam))
            LNam = LNam & ",R = " & Common.StringUtility.GDS(st_tbl(P(1, I)).SIZ)
            LNam = LNam & " (" & Common.StringUtility.GDS(st_tbl(P(1, I)).HOL) & ")"
            VStCmb.Items.Add(New VB6.ListBoxItem("S" & VB6.Format(st_tbl(P(1, I)).SCD, "####0") & LNam, P(0, I)))
        Next

		VStCmb.SelectedIndex = -1
		
		RtGCmb(0).Items.Clear()
		RtGCmb(1).Items.Clear()
        ' Entry 278 always becomes item 0 in both grid combos, and ParaDisp falls back to that
        ' item. The two combos are paired by index: item J of RtGCmb(0) and item J of RtGCmb(1)
        ' form one X,Y grid.
        LNam = Common.StringUtility.GDS(FilePackage.BoadFileModule.TF_IX(278).KGX)
        RtGCmb(0).Items.Add(New VB6.ListBoxItem(LNam, FilePackage.BoadFileModule.TF_IX(278).KGX * 100000))
        LNam = Common.StringUtility.GDS(FilePackage.BoadFileModule.TF_IX(278).KGY)
        RtGCmb(1).Items.Add(New VB6.ListBoxItem(LNam, FilePackage.BoadFileModule.TF_IX(278).KGY * 100000))
		For I = 0 To 6
			K = 1
			' From entry 291 on, a pair is added only if no existing index holds the same X and Y.
			' Entry 290 is added without this check.
			If I > 0 Then
                For J = 0 To RtGCmb(0).Items.Count - 1
                    ' CInt rounds the scaled value so it can be compared with the integer item
                    ' data.
                    If CInt(FilePackage.BoadFileModule.TF_IX(290 + I).KGX * 100000) = VB6.GetItemData(RtGCmb(0), J) And CInt(FilePackage.BoadFileModule.TF_IX(290 + I).KGY * 100000) = VB6.GetItemData(RtGCmb(1), J) Then
                        K = 0
                    End If
                Next 
            End If
			If K > 0 Then
                LNam = Common.StringUtility.GDS(FilePackage.BoadFileModule.TF_IX(290 + I).KGX)
                RtGCmb(0).Items.Add(New VB6.ListBoxItem(LNam, FilePackage.BoadFileModule.TF_IX(290 + I).KGX * 100000))
                LNam = Common.StringUtility.GDS(FilePackage.BoadFileModule.TF_IX(290 + I).KGY)
                RtGCmb(1).Items.Add(New VB6.ListBoxItem(LNam, FilePackage.BoadFileModule.TF_IX(290 + I).KGY * 100000))
            End If
		Next 
		RtGCmb(0).SelectedIndex = -1
		RtGCmb(1).SelectedIndex = -1
	End Sub
	
	''' <summary>
	''' Selects in each control the entry whose item data equals the stored AutoPara value. When the
	''' value is zero or not found, a default is chosen instead.
	''' </summary>
	Private Sub ParaDisp()
		Dim I As Short
		Dim J As Short
		Dim K As Short
		Dim LNam As String
		Dim FileLStr As String
		Dim SB As Single
		
		' レベル
		For I = 0 To LevelCmb.Items.Count - 1
            If VB6.GetItemData(LevelCmb, I) = AutoPara.Level Then
                LevelCmb.SelectedIndex = I
                Exit For
            End If
		Next 
        ' Defaults to level 3, but AutoPara.Level itself is left unchanged.
        If AutoPara.Level = 0 Or LevelCmb.SelectedIndex = -1 Then LevelCmb.SelectedIndex = 2
		
		' 通過穴に使用するグリッド値
		For I = 0 To ViaGrdCmb.Items.Count - 1
            If VB6.GetItemData(ViaGrdCmb, I) = AutoPara.VGrid Then
                ViaGrdCmb.SelectedIndex = I
                Exit For
            End If
		Next 
        ' The fallback is the first grid, and it is written back so AutoPara holds a value that
        ' exists in the list.
        If AutoPara.VGrid = 0 Or ViaGrdCmb.SelectedIndex = -1 Then
            ViaGrdCmb.SelectedIndex = 0
            AutoPara.VGrid = VB6.GetItemData(ViaGrdCmb, 0)
        End If
		
		' パターンを抽出する時のグリッド値
		For I = 0 To PtnGrdCmb.Items.Count - 1
            If VB6.GetItemData(PtnGrdCmb, I) = AutoPara.PGrid Then
                PtnGrdCmb.SelectedIndex = I
                Exit For
            End If
		Next 
        If AutoPara.PGrid = 0 Or PtnGrdCmb.SelectedIndex = -1 Then
            PtnGrdCmb.SelectedIndex = 0
            AutoPara.PGrid = VB6.GetItemData(PtnGrdCmb, 0)
        End If
		
		' 信号層の配置をそのままにする
		For I = 0 To SgPrCmb.Items.Count - 1
            If VB6.GetItemData(SgPrCmb, I) = AutoPara.SgnPrt Then
                SgPrCmb.SelectedIndex = I
                Exit For
            End If
		Next 
        ' A stored 0 already matches the first item, so the fallback picks the same entry.
        If AutoPara.SgnPrt = 0 Or SgPrCmb.SelectedIndex = -1 Then
            SgPrCmb.SelectedIndex = 0
            AutoPara.SgnPrt = VB6.GetItemData(SgPrCmb, 0)
        End If
		
		' 通過穴の制限数
		ViaCntTxt.Text = CStr(AutoPara.ViaLimit)
        ' Shows 50 when no limit is stored; AutoPara.ViaLimit stays 0 here.
        If AutoPara.ViaLimit = 0 Then ViaCntTxt.Text = CStr(50)
		
		' 通過穴経路縦優先層と横優先層
		For I = 0 To VLayCmb.Items.Count - 1
            If VB6.GetItemData(VLayCmb, I) = AutoPara.RootVLay(0) Then
                VLayCmb.SelectedIndex = I
                Exit For
            End If
		Next 
		' Defaults to the layer with attribute 2. If no such layer is listed, nothing is selected
		' and RootVLay(0) keeps its value.
		If AutoPara.RootVLay(0) = 0 Or VLayCmb.SelectedIndex = -1 Then
			For I = 0 To VLayCmb.Items.Count - 1
                If VB6.GetItemData(VLayCmb, I) = 2 Then
                    VLayCmb.SelectedIndex = I
                    AutoPara.RootVLay(0) = VB6.GetItemData(VLayCmb, I)
                    Exit For
                End If
			Next 
		End If
		
		For I = 0 To HLayCmb.Items.Count - 1
            If VB6.GetItemData(HLayCmb, I) = AutoPara.RootHLay(0) Then
                HLayCmb.SelectedIndex = I
                Exit For
            End If
		Next 
		If AutoPara.RootHLay(0) = 0 Or HLayCmb.SelectedIndex = -1 Then
			For I = 0 To HLayCmb.Items.Count - 1
                ' Reads VLayCmb by index; this is valid only because HLayCmb was copied item for
                ' item from VLayCmb in ParaSet.
                If VB6.GetItemData(VLayCmb, I) = 12 Then
                    HLayCmb.SelectedIndex = I
                    AutoPara.RootHLay(0) = VB6.GetItemData(HLayCmb, I)
                    Exit For
                End If
			Next 
		End If
		
		' 通過穴に使用するスルー
		For I = 0 To VStCmb.Items.Count - 1
            If VB6.GetItemData(VStCmb, I) = AutoPara.RootVia(0) Then
                VStCmb.SelectedIndex = I
                Exit For
            End If
		Next 
        ' Falls back to the first via in S-code order and stores its code.
        If AutoPara.RootVia(0) = 0 Or VStCmb.SelectedIndex = -1 Then
            VStCmb.SelectedIndex = 0
            AutoPara.RootVia(0) = VB6.GetItemData(VStCmb, 0)
        End If
		
		' パターンを抽出するときのランドパターン中心
		For I = 0 To PtnDCmb.Items.Count - 1
            If VB6.GetItemData(PtnDCmb, I) = AutoPara.RootPtnD(0) Then
                PtnDCmb.SelectedIndex = I
                Exit For
            End If
		Next 
		' Picks the D code whose width is closest to 0.35. J stays -1 until the first item is
		' scored, and a later item replaces it only when strictly closer, so ties keep the lower
		' code. Example: widths 0.25, 0.4 and 0.5 give distances 0.1, 0.05 and 0.15, so the 0.4
		' entry is chosen.
		If AutoPara.RootPtnD(0) = 0 Or PtnDCmb.SelectedIndex = -1 Then
			J = -1
			For I = 0 To PtnDCmb.Items.Count - 1
                For K = 1 To WD_TBL(0, 0).DCD
                    ' After Exit For, K is the table index whose D code matches this item.
                    If WD_TBL(0, K).DCD = VB6.GetItemData(PtnDCmb, I) Then Exit For
                Next 
                If J >= 0 Then
                    ' SB is read only after the first item has set it, because this branch needs J
                    ' to be at least 0.
                    If System.Math.Abs(WD_TBL(0, K).wdt - 0.35) < SB Then
                        J = I
                        SB = System.Math.Abs(WD_TBL(0, K).wdt - 0.35)
                    End If
                Else
                    J = I
                    SB = System.Math.Abs(WD_TBL(0, K).wdt - 0.35)
                End If
            Next 
			PtnDCmb.SelectedIndex = J
			AutoPara.RootPtnD(0) = VB6.GetItemData(PtnDCmb, J)
        End If

		' パターンを抽出する時の基本グリッド
		LNam = Common.StringUtility.GDS(AutoPara.AutoGX / 100000) & " , " & Common.StringUtility.GDS(AutoPara.AutoGY / 100000)
		For I = 0 To RtGCmb(0).Items.Count - 1
            FileLStr = Common.StringUtility.GDS(VB6.GetItemData(RtGCmb(0), I) / 100000) & " , " & Common.StringUtility.GDS(VB6.GetItemData(RtGCmb(1), I) / 100000)
            If LNam = FileLStr Then
                RtGCmb(0).SelectedIndex = I
                RtGCmb(1).SelectedIndex = I
                Exit For
            End If
        Next
		' Falls back to the pair taken from entry 278; AutoGX and AutoGY are not changed.
		If RtGCmb(0).SelectedIndex = -1 Then
			RtGCmb(0).SelectedIndex = 0
			RtGCmb(1).SelectedIndex = 0
		End If
		
		GSync.CheckState = System.Windows.Forms.CheckState.Checked
		
		' ネットグループ（基本）
		PrSgList.Items.Clear()
		For I = 0 To AutoPara.PrSgCnt - 1
			If Len(VB.Trim(AutoPara.PrSgName(I))) <= 0 Then Exit For
            PrSgList.Items.Add(VB.Trim(AutoPara.PrSgName(I)))
		Next 
		PrSgList.SelectedIndex = -1
		
		SpSgList.Items.Clear()
		For I = 0 To AutoPara.SpSgCnt - 1
			If Len(VB.Trim(AutoPara.SpSgName(I))) <= 0 Then Exit For
            SpSgList.Items.Add(VB.Trim(AutoPara.SpSgName(I)))
		Next 
		SpSgList.SelectedIndex = -1
		
		PrPtList.Items.Clear()
		For I = 0 To AutoPara.PrPtCnt - 1
			If Len(VB.Trim(AutoPara.PrPtName(I))) <= 0 Then Exit For
            PrPtList.Items.Add(VB.Trim(AutoPara.PrPtName(I)))
		Next 
		PrPtList.SelectedIndex = -1
		
		SpPtList.Items.Clear()
		For I = 0 To AutoPara.SpPtCnt - 1
			If Len(VB.Trim(AutoPara.SpPtName(I))) <= 0 Then Exit For
            SpPtList.Items.Add(VB.Trim(AutoPara.SpPtName(I)))
		Next 
		SpPtList.SelectedIndex = -1
	End Sub
	
	Private Sub VStCmb_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles VStCmb.SelectedIndexChanged
		' Setting SelectedIndex from code also raises this event. While IsInitializing is set,
		' such changes neither overwrite RootVia(0) nor set AutoUp.
		If IsInitializing Then Exit Sub
		AutoPara.RootVia(0) = VB6.GetItemData(VStCmb, VStCmb.SelectedIndex)
		' Flags that the parameters were changed by the user.
		AutoUp = 1
	End Sub
	
	Private Sub vscPLay_Scroll(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.ScrollEventArgs) Handles vscPLay.Scroll
		' Dragging the thumb gives live updates, and the final value is applied on EndScroll.
		' Other scroll types are ignored here.
		Select Case eventArgs.Type
			Case System.Windows.Forms.ScrollEventType.ThumbTrack
                vscPLay_Scroll_Renamed(eventArgs.NewValue)
			Case System.Windows.Forms.ScrollEventType.EndScroll
                vscPLay_Change(eventArgs.NewValue)
		End Select
	End Sub
	
	
	Private Sub lblSGapID_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lblSGapID.Click
		Dim Index As Integer = lblSGapID.GetIndex(eventSender)
		' Label 5 does not open the input frame.
		If Index = 5 Then Exit Sub
		' Places the input frame just to the right of lblGapID, in the coordinates of the form
		' that contains fraGap.
		fraIGap.Left = fraGap.Left + lblGapID.Left + lblGapID.Width
		fraIGap.Top = fraGap.Top + lblGapID.Top
		Select Case Index
            Case 0
                Label1.Text = Common.UpgradeUtility.ResourcesGetString(2245)
            Case 1
                Label1.Text = Common.UpgradeUtility.ResourcesGetString(6231)
            Case 2
                Label1.Text = Common.UpgradeUtility.ResourcesGetString(6263)
            Case 3
                Label1.Text = Common.UpgradeUtility.ResourcesGetString(2306)
            Case 4
                Label1.Text = Common.UpgradeUtility.ResourcesGetString(2472)
            ' Indices above 5 share this prompt.
            Case Else
                Label1.Text = Common.UpgradeUtility.ResourcesGetString(2808)
        End Select
		fraIGap.Visible = True
		txtWGap.Focus()
		' Stores the clicked label's index plus one, so label 0 gives 1.
		ClrIdx = Index + 1
	End Sub
	
	
	Private Sub VSGap_Scroll(ByVal sender As Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles VSGap.Scroll
		' Every scroll event type redraws the gap display.
		DispGapL()
	End Sub
End Class
