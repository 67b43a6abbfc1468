' Drives the layer-editing part of the ODBOut form, where each LayerData entry holds a name, an
' attribute, a 1-based Poj value, a list of source numbers and, for attribute 5 only, a start-end
' range. Double-clicking a row or pressing the update or add button sets a mode in EdlFlg (-1
' modify, 0 set after, 1 insert before) and opens LayerSetGB through LayerEditDisp. That box
' disables the rest of the form until LayerOK_Click or LayerCancel_Click re-enables it. Sources
' being edited live in EdlSou, with the count in element 0, and are shown four at a time in
' SouName_0 to SouName_3, using SouVS as the scroll offset; a combo box laid over one label picks
' a source to add or replace. Option Strict Off lets Tag values of type Object take part in
' arithmetic such as .Tag + SouVS.Value.
Option Strict Off
Option Explicit On

Imports Common
Imports DataSetLibrary.FilePackage

Partial Public Class ODBOut
	Inherits System.Windows.Forms.Form

#Region "メニューボタン"
	''' <summary>
	''' Asks for an .ODP target file, starting in the folder of FileLyoutModule.B_FILE_NAME, and
	''' writes the parameters through ParaWrite. A negative return from ParaWrite is treated as
	''' failure and reported, and cancelling the dialog writes nothing.
	''' </summary>
	Private Sub ParaPutBtn_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ParaPutBtn.Click
		
		'パラメータ.ドリルファイルの保存
		With SaveFile
			.Title = UpgradeUtility.ResourcesGetString(9775) '"保存先"
			.CheckPathExists = True
			.DefaultExt = "ODP"
			.Filter = UpgradeUtility.ResourcesGetString(9774) '"ODBメニューファイル(*.ODP)|*.ODP"
			.InitialDirectory = FileUtility.GetFilePath(FileLyoutModule.B_FILE_NAME)
			
			If .ShowDialog() = System.Windows.Forms.DialogResult.Cancel Then
				Exit Sub
			End If
			If .FileName.Length > 0 Then
				If ParaWrite(.FileName) < 0 Then
					MsgBox(UpgradeUtility.ResourcesGetString(9775),  , UpgradeUtility.ResourcesGetString(8205))
					Exit Sub
				End If
			End If
		End With
		
	End Sub
	
	''' <summary>
	''' Shows source number no in visible slot index (0 to 3) as "no:layer name", with the name
	''' looked up from the Z number in TF_IX(no).L_ZOK; for example, no = 3 in slot 1 puts "3:" plus
	''' that name into SouName_1. A zero or negative no blanks the label, and that is how slots past
	''' the end of the list appear empty, because ReDim and DelSouBtn leave unused EdlSou entries at
	''' zero. Slot indexes outside 0 to 3 are ignored.
	''' </summary>
	Private Sub SouNo_Set(ByVal index As Short, ByVal no As Short)
		Dim i As Integer
		
		If index < 0 Or index > 3 Then
			Exit Sub
		End If
		
		i = no
		
		Select Case index
			Case 0
				If i > 0 Then
					Me.SouName_0.Text = CStr(i) & ":" & DataSetLibrary.DataSet.Instance.Atr.GetLayerNameFromZNo(BoadFileModule.TF_IX(i).L_ZOK)
				Else
					Me.SouName_0.Text = ""
				End If
			Case 1
				If i > 0 Then
					Me.SouName_1.Text = CStr(i) & ":" & DataSetLibrary.DataSet.Instance.Atr.GetLayerNameFromZNo(BoadFileModule.TF_IX(i).L_ZOK)
				Else
					Me.SouName_1.Text = ""
				End If
			Case 2
				If i > 0 Then
					Me.SouName_2.Text = CStr(i) & ":" & DataSetLibrary.DataSet.Instance.Atr.GetLayerNameFromZNo(BoadFileModule.TF_IX(i).L_ZOK)
				Else
					Me.SouName_2.Text = ""
				End If
			Case 3
				If i > 0 Then
					Me.SouName_3.Text = CStr(i) & ":" & DataSetLibrary.DataSet.Instance.Atr.GetLayerNameFromZNo(BoadFileModule.TF_IX(i).L_ZOK)
				Else
					Me.SouName_3.Text = ""
				End If
		End Select
		
	End Sub
#End Region

#Region "レイヤセットボックス"
	''' <summary>
	''' Opens the layer editing box over LayerGB, centred horizontally, and disables the other menu
	''' controls, so the only ways out are LayerOK_Click and LayerCancel_Click. A nonzero flg with a
	''' selected row (EdLNo &gt;= 0) loads LayerData(EdLNo + 1), because LayerData is 1-based while
	''' EdLNo is a 0-based row number. Otherwise the fields start empty. EdlSou is reallocated with
	''' 257 elements each time, and EdSouNo is reset to 0 so that no source is selected.
	''' </summary>
	Private Sub LayerEditDisp(ByVal flg As Integer)
		Dim i As Short
		
		'メニュー部の操作選択を禁止する
		GeneralPanel.Enabled = False
		CompGB.Enabled = False
		LayerGB.Enabled = False
		DrillGB.Enabled = False
		NetGB.Enabled = False
		ExecBtn.Enabled = False
		CancelBtn.Enabled = False
		ParaGetBtn.Enabled = False
		ParaPutBtn.Enabled = False
		
		'レイヤデータ設定ボックスを表示する
		Me.LayerSetGB.Top = Me.LayerGB.Top
		Me.LayerSetGB.Left = Me.LayerGB.Left
		Me.LayerSetGB.Left = CInt(Me.LayerGB.Left + (Me.LayerGB.Width - Me.LayerSetGB.Width) / 2)
		Me.LayerSetGB.Visible = True
		Me.LayerSetGB.Enabled = True
		
		Me.SouName_0.Text = ""
		Me.SouName_1.Text = ""
		Me.SouName_2.Text = ""
		Me.SouName_3.Text = ""
		
		If flg Then
			If Me.EdLNo < 0 Then
				Me.LayerName.Text = ""
				Me.LayerAttrCmb.SelectedIndex = -1
				Me.PNCmb.SelectedIndex = -1
				ReDim Me.EdlSou(256)
				Me.EdlSou(0) = 0
				Me.SouVS.Visible = False
				Me.RTSE.Text = ""
			Else
				Me.LayerName.Text = Me.LayerData(Me.EdLNo + 1).Name
				' Setting this index raises LayerAttrCmb_SelectedIndexChanged, which clears RTSE,
				' so the stored range is written into RTSE only afterwards.
				Me.LayerAttrCmb.SelectedIndex = Me.LayerData(Me.EdLNo + 1).Attr
				' Poj is stored 1-based, so Poj 1 selects the first PNCmb item.
				Me.PNCmb.SelectedIndex = Me.LayerData(Me.EdLNo + 1).Poj - 1
				
				ReDim Me.EdlSou(256)
				Me.EdlSou(0) = Me.LayerData(Me.EdLNo + 1).SouSet(0)
				' The whole source list is copied, but only the first four go into the labels;
				' with more than four, SouVS is shown so the rest can be scrolled into view.
				For i = 1 To Me.LayerData(Me.EdLNo + 1).SouSet(0)
					Me.EdlSou(i) = Me.LayerData(Me.EdLNo + 1).SouSet(i)
					If i < 5 Then
						Call SouNo_Set(CShort(i - 1), Me.EdlSou(i))
					End If
				Next 
				If Me.LayerData(Me.EdLNo + 1).SouSet(0) > 4 Then
					Me.SouVS.Visible = True
				End If
				
				If Me.LayerAttrCmb.SelectedIndex = 5 Then
					Me.RTSE.Text = CStr(Me.LayerData(Me.EdLNo + 1).RTSE(0)) & "-" & CStr(Me.LayerData(Me.EdLNo + 1).RTSE(1))
				End If
			End If
		Else
			Me.LayerName.Text = ""
			Me.LayerAttrCmb.SelectedIndex = -1
			Me.PNCmb.SelectedIndex = 0
			
			ReDim Me.EdlSou(256)
			Me.EdlSou(0) = 0
			
			Me.SouVS.Visible = False
			Me.RTSE.Text = ""
		End If
		
		Me.EdSouNo = 0
	End Sub
	
	''' <summary>
	''' After confirmation, removes the selected layer by copying each following entry one place up
	''' and then lowering the count in LayerData(0).Flg. For example, with 5 layers and EdLNo 1,
	''' entries 3 to 5 move to 2 to 4. The selection is then cleared and the list redrawn.
	''' </summary>
	Private Sub DelBtn_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles DelBtn.Click
		Dim i As Integer
		
		If Me.EdLNo < 0 Then
			Exit Sub
		End If
		
		If MsgBox(UpgradeUtility.ResourcesGetString(9776), MsgBoxStyle.OkCancel, UpgradeUtility.ResourcesGetString(8205)) = MsgBoxResult.Ok Then
			If Me.EdLNo + 1 < LayerData(0).Flg Then
				For i = Me.EdLNo + 1 To LayerData(0).Flg - 1
					Call LayerDataCopy(i, i + 1)
					' LayerDataCopy leaves out the rout range, so it is moved here.
					LayerData(i).RTSE(0) = LayerData(i + 1).RTSE(0)
					LayerData(i).RTSE(1) = LayerData(i + 1).RTSE(1)
				Next 
			End If
			LayerData(0).Flg = LayerData(0).Flg - 1
			' The scroll maximum drops by one only while the remaining count is above five, which
			' keeps it at the count minus six; for example, going from 7 layers to 6 takes it from
			' 1 to 0.
			If LayerData(0).Flg > 5 Then
				Me.LayerVS.Maximum = Me.LayerVS.Maximum - 1
			End If
			Me.EdLNo = -1
			Call LayerListDsp()
			Me.EdSouNo = 0
		End If
	End Sub
	
	''' <summary>
	''' Opens the editor in modify mode (EdlFlg -1) for the selected layer and does nothing when no
	''' row is selected.
	''' </summary>
	Private Sub UpdBtn_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles UpdBtn.Click
		If Me.EdLNo < 0 Then
			Exit Sub
		End If
		
		''レイヤ操作分岐フラグ
		Me.EdlFlg = -1
		Call LayerEditDisp(1) ''レイヤセットボックス表示
	End Sub
	
	''' <summary>
	''' Validates the editor and writes it into LayerData. The name must be non-empty and pass
	''' StrChk, at least one source must exist, and the name must not belong to another layer.
	''' EdlFlg then decides the target slot, shifting later entries down one place for set and
	''' insert, before the fields are stored and the list redrawn. Range errors jump to IRERR, which
	''' leaves the editor open.
	''' </summary>
	Private Sub LayerOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles LayerOK.Click
        Dim ntmp, etmp As Integer
        Dim S1 As String
        Dim i As Integer
        Dim Index As Integer '配列番号
        Dim ress As Integer

        If Len(Trim(Me.LayerName.Text)) = 0 Then
            MsgBox(UpgradeUtility.ResourcesGetString(9786), , UpgradeUtility.ResourcesGetString(8205))
            Exit Sub
        End If

        ress = StrChk(Me.LayerName.Text)
        If ress < 0 Then
            If ress = -2 Then
                MsgBox(UpgradeUtility.ResourcesGetString(9716) & UpgradeUtility.ResourcesGetString(9791), , UpgradeUtility.ResourcesGetString(8205))
            Else
                MsgBox(UpgradeUtility.ResourcesGetString(9716) & UpgradeUtility.ResourcesGetString(9792), , UpgradeUtility.ResourcesGetString(8205))
            End If
            Exit Sub
        End If

        If Me.EdlSou(0) = 0 Then
            MsgBox(UpgradeUtility.ResourcesGetString(9787), , UpgradeUtility.ResourcesGetString(8205))
            Exit Sub
        End If

        For i = 1 To LayerData(0).Flg
            If LayerData(i).Name = Me.LayerName.Text Then
                ' And binds tighter than Or. So when adding (EdlFlg 0 or 1), any equal name is
                ' refused, while in modify mode the layer's own row (i - 1 = EdLNo) may keep its
                ' name.
                If Me.EdlFlg >= 0 Or Me.EdlFlg < 0 And i - 1 <> Me.EdLNo Then
                    MsgBox(UpgradeUtility.ResourcesGetString(9777), , UpgradeUtility.ResourcesGetString(8205))
                    Exit Sub
                End If
            End If
        Next i

        ''入力データチェック
        If Me.LayerAttrCmb.SelectedIndex = 5 Then
            If Me.RTSE.Text.Length > 0 Then
                ress = 0
                ' Only digits, hyphens and spaces are accepted, and the hyphens are counted in
                ' ress for the check below.
                For i = 1 To Me.RTSE.Text.Length
                    S1 = Mid(Me.RTSE.Text, i, 1)
                    If S1 <> "0" And S1 <> "1" And S1 <> "2" And S1 <> "3" And S1 <> "4" And S1 <> "5" And S1 <> "6" And S1 <> "7" And S1 <> "8" And S1 <> "9" And S1 <> "-" And S1 <> " " Then
                        GoTo IRERR
                    Else
                        If S1 = "-" Then
                            ress = ress + 1
                        End If
                    End If
                Next i
                ' The range needs exactly one hyphen that is neither the first nor the last
                ' character. For example, "2-5" gives start 2 and end 5, and "5-2" is rejected
                ' because the start exceeds the end.
                If InStr(Me.RTSE.Text, "-") > 1 And InStr(Me.RTSE.Text, "-") < Len(Me.RTSE.Text) And ress = 1 Then
                    ' Trim drops the spaces around each number, so " 3 - 7" gives etmp 3 and ntmp
                    ' 7.
                    etmp = CInt(Trim(Mid(Me.RTSE.Text, 1, InStr(Me.RTSE.Text, "-") - 1)))
                    ntmp = InStr(Me.RTSE.Text, "-") + 1
                    ntmp = CInt(Trim(Mid(Me.RTSE.Text, ntmp, Len(Me.RTSE.Text) - ntmp + 1)))
                    If etmp > ntmp Then
                        GoTo IRERR
                    End If
                Else
                    GoTo IRERR
                End If
            End If
        End If

        ' Set mode places the new layer after the selected row, or at the end when nothing is
        ' selected. For example, with 3 layers and EdLNo 0, the count becomes 4, entries 3 and 2
        ' are copied to 4 and 3, and the new layer takes Index 2.
        If Me.EdlFlg = 0 Then    ''レイヤセット

            ress = LayerData(0).Flg + 1
            LayerData(0).Flg = ress
            If Me.EdLNo < 0 Then
                Index = ress
            Else
                For i = ress - 1 To Me.EdLNo + 2 Step -1
                    Call LayerDataCopy(i + 1, i)
                Next i
                Index = Me.EdLNo + 2
            End If

        ElseIf Me.EdlFlg = 1 Then    ''レイヤ挿入

            ' Insert mode places the new layer at the selected row and pushes that row and later
            ' ones down; with no selection, or the first row selected, it goes to the top. For
            ' example, with 3 layers and EdLNo 1, Index is 2 and entries 3 and 2 move to 4 and 3.
            ress = LayerData(0).Flg + 1
            LayerData(0).Flg = ress
            If Me.EdLNo <= 0 Then
                Index = 1
            Else
                Index = Me.EdLNo + 1
            End If

            ' Copying runs from the end downward, so each entry is moved before its slot is
            ' overwritten.
            For i = LayerData(0).Flg - 1 To Index Step -1
                Call LayerDataCopy(i + 1, i)
            Next i
        Else    ''レイヤ修正
            ' Modify mode overwrites the selected layer in place and leaves the count unchanged.
            Index = Me.EdLNo + 1
        End If

        LayerData(Index).Name = Me.LayerName.Text
        LayerData(Index).Attr = Me.LayerAttrCmb.SelectedIndex
        LayerData(Index).Poj = Me.PNCmb.SelectedIndex + 1
        ' Element 0 holds the count, so copying 0 to EdlSou(0) carries the count along with every
        ' source.
        For i = 0 To Me.EdlSou(0)
            LayerData(Index).SouSet(i) = Me.EdlSou(i)
        Next i
        ' The range is kept only for attribute 5, and etmp and ntmp hold the start and end parsed
        ' above.
        If LayerData(Index).Attr = 5 Then
            LayerData(Index).RTSE(0) = etmp
            LayerData(Index).RTSE(1) = ntmp
        End If

        ' Six rows are shown, so the scroll bar appears at seven layers and its maximum is the
        ' count minus six. Modify mode leaves the count, and therefore the maximum, unchanged.
        If LayerData(0).Flg = 7 Then
            Me.LayerVS.Visible = True
        End If
        If Me.EdlFlg >= 0 And LayerData(0).Flg > 6 Then
            Me.LayerVS.Maximum = LayerData(0).Flg - 6
        End If
        If Me.LayerVS.Visible Then Me.LayerVS.Value = 0

        Call LayerListDsp()
        Me.LayerSetGB.Visible = False
        Me.GeneralPanel.Enabled = True
        Me.CompGB.Enabled = True
        Me.LayerGB.Enabled = True
        Me.DrillGB.Enabled = True
        Me.NetGB.Enabled = True
        Me.ExecBtn.Enabled = True
        Me.CancelBtn.Enabled = True
        Me.ParaGetBtn.Enabled = True
        Me.ParaPutBtn.Enabled = True
        Exit Sub
IRERR:
        MsgBox(UpgradeUtility.ResourcesGetString(9790), , UpgradeUtility.ResourcesGetString(8205))
        Exit Sub
	End Sub
	
	''' <summary>
	''' Closes the editor without storing anything and re-enables the controls that LayerEditDisp
	''' disabled.
	''' </summary>
	Private Sub LayerCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles LayerCancel.Click

        Me.LayerSetGB.Visible = False
        Me.GeneralPanel.Enabled = True
        Me.CompGB.Enabled = True
        Me.LayerGB.Enabled = True
        Me.DrillGB.Enabled = True
        Me.NetGB.Enabled = True
        Me.ExecBtn.Enabled = True
        Me.CancelBtn.Enabled = True
        Me.ParaGetBtn.Enabled = True
        Me.ParaPutBtn.Enabled = True
	End Sub
	
	''' <summary>
	''' Paints visible source slot Index yellow when flg is 1 and white otherwise. Indexes outside 0
	''' to 3, which arise when the selected source is scrolled out of view, make the method return
	''' without doing anything.
	''' </summary>
	Private Sub SouNameColor(ByVal Index As Integer, ByVal flg As Integer)
		''SouNameコントロールの色を設定
		If Index < 0 Or Index > 3 Then
			Exit Sub
		End If
		
		Select Case Index
			Case 0
				If flg = 1 Then
					Me.SouName_0.BackColor = System.Drawing.Color.Yellow
				Else
					Me.SouName_0.BackColor = System.Drawing.Color.White
				End If
			Case 1
				If flg = 1 Then
					Me.SouName_1.BackColor = System.Drawing.Color.Yellow
				Else
					Me.SouName_1.BackColor = System.Drawing.Color.White
				End If
			Case 2
				If flg = 1 Then
					Me.SouName_2.BackColor = System.Drawing.Color.Yellow
				Else
					Me.SouName_2.BackColor = System.Drawing.Color.White
				End If
			Case 3
				If flg = 1 Then
					Me.SouName_3.BackColor = System.Drawing.Color.Yellow
				Else
					Me.SouName_3.BackColor = System.Drawing.Color.White
				End If
		End Select
		
		' A nonzero flg records the slot in EdSouindex, while zero resets it to -1, so a caller
		' that needs the slot afterwards must read it first.
		If flg Then
			Me.EdSouindex = CShort(Index)
		Else
			Me.EdSouindex = -1
		End If
	End Sub
	
	''' <summary>
	''' Selects the clicked source for replacement or deletion, ignoring empty labels. The Tag is
	''' the slot number, so the list position is Tag + SouVS.Value + 1; for example, slot 1 with the
	''' scroll at 2 selects EdlSou(4). The earlier selection is un-highlighted at its slot EdSouNo -
	''' SouVS.Value - 1, and AddSouFlg 0 makes the combo replace the entry rather than append.
	''' </summary>
	Private Sub SouName_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles SouName_0.Click, SouName_1.Click, SouName_2.Click, SouName_3.Click
		With CType(eventSender, System.Windows.Forms.Label)
			If .Text.Length = 0 Then
				Exit Sub
			End If
			If Me.EdSouNo > 0 Then
				Call SouNameColor(Me.EdSouNo - Me.SouVS.Value - 1, 0)
			End If
			Me.EdSouNo = .Tag + Me.SouVS.Value + 1
			Call SouNameColor(.Tag, 1)
			Me.AddSouFlg = 0
			Me.EdSouindex = CShort(CInt(.Tag))
		End With
	End Sub
	
	''' <summary>
	''' Starts adding a source by laying the combo over the first empty slot, or over the last slot
	''' once four or more sources fill the labels; with 2 sources, for example, the combo covers
	''' slot 2. The limit of 255 keeps the next index inside the 257 elements of EdlSou.
	''' </summary>
	Private Sub AddSouBtn_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles AddSouBtn.Click
		If Me.EdlSou(0) > 255 Then
			MsgBox(UpgradeUtility.ResourcesGetString(9778),  , UpgradeUtility.ResourcesGetString(8205))
			Exit Sub
		End If
		
		Me.AddSouFlg = 1
		
		If Me.EdlSou(0) > 3 Then
			Call SouNameDsp(3)
			Me.EdSouindex = 3
		Else
			Call SouNameDsp(Me.EdlSou(0))
			Me.EdSouindex = Me.EdlSou(0)
		End If
	End Sub
	
	''' <summary>
	''' After confirmation, deletes the selected source EdSouNo by shifting later entries up one
	''' place and lowering the count in EdlSou(0).
	''' </summary>
	Private Sub DelSouBtn_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles DelSouBtn.Click
		Dim i As Integer
		
		If Me.EdSouNo <= 0 Then
			Exit Sub
		End If
		
		If MsgBox(UpgradeUtility.ResourcesGetString(9779), MsgBoxStyle.OkCancel, UpgradeUtility.ResourcesGetString(8205)) = MsgBoxResult.Ok Then
			If Me.EdSouNo < Me.EdlSou(0) Then
				For i = Me.EdSouNo To Me.EdlSou(0) - 1
					Me.EdlSou(i) = Me.EdlSou(i + 1)
				Next 
			End If
			' The vacated last entry is zeroed so that SouNo_Set shows its slot as empty when the
			' labels are redrawn.
			Me.EdlSou(Me.EdlSou(0)) = 0
			Me.EdlSou(0) = Me.EdlSou(0) - 1
			' The scroll range shrinks with the list; when it is already zero, the scroll bar is
			' hidden instead.
			If Me.SouVS.Maximum > 0 Then
				Me.SouVS.Maximum = Me.SouVS.Maximum - 1
			Else
				Me.SouVS.Visible = False
			End If
			' All four labels are redrawn from the current scroll offset and un-highlighted, and
			' the selection is cleared.
			For i = 0 To 3
				Call SouNo_Set(CShort(i), Me.EdlSou(i + Me.SouVS.Value + 1))
				Call SouNameColor(i, 0)
			Next 
			Me.EdSouNo = 0
		End If
	End Sub
	
	''' <summary>
	''' Hides the label in slot Index and puts SouNameCmb at the same position with no item
	''' selected, so the combo takes the label's place. The slot is kept in EdSouindex for
	''' SouNameCmb_SelectedIndexChanged.
	''' </summary>
	Private Sub SouNameDsp(ByVal Index As Integer)
		Dim x, y As Integer
		
		If Index < 0 Or Index > 3 Then
			Exit Sub
		End If
		
		Select Case Index
			Case 0
				Me.SouName_0.Visible = False
				x = Me.SouName_0.Left
				y = Me.SouName_0.Top
			Case 1
				Me.SouName_1.Visible = False
				x = Me.SouName_1.Left
				y = Me.SouName_1.Top
			Case 2
				Me.SouName_2.Visible = False
				x = Me.SouName_2.Left
				y = Me.SouName_2.Top
			Case 3
				Me.SouName_3.Visible = False
				x = Me.SouName_3.Left
				y = Me.SouName_3.Top
		End Select
		
		Me.SouNameCmb.Left = x
		Me.SouNameCmb.Top = y
		Me.SouNameCmb.Visible = True
		Me.SouNameCmb.SelectedIndex = -1
		Me.EdSouindex = CShort(Index)
	End Sub
	
	''' <summary>
	''' Hides the combo when focus leaves it.
	''' </summary>
	Private Sub SouNameCmb_LostFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles SouNameCmb.LostFocus
		Me.SouNameCmb.Visible = False
	End Sub
	
	''' <summary>
	''' Applies a source chosen in the combo, parsing the number before the colon, so "12:name"
	''' gives k = 12. A number not yet in EdlSou is appended when AddSouFlg is set and otherwise
	''' replaces the selected entry EdSouNo. A number already present is accepted only in the slot
	''' being edited; otherwise a message is shown and the combo stays open.
	''' </summary>
	Private Sub SouNameCmb_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles SouNameCmb.SelectedIndexChanged
		Dim Side, i, j, k As Integer
		
		If Len(Trim(Me.SouNameCmb.Text)) = 0 Then
			Exit Sub
		End If
		
		k = CInt(Strings.Left(Me.SouNameCmb.Text, InStr(Me.SouNameCmb.Text, ":") - 1))
		
		j = 0
		For i = 1 To Me.EdlSou(0)
			If Me.EdlSou(i) = k Then
				j = 1
				Exit For
			End If
		Next 
		' EdSouindex is saved because SouNameColor with flg 0 resets it to -1, and the saved slot
		' is needed below to show the hidden label again.
		Side = Me.EdSouindex
		If j = 0 Then
			If Me.AddSouFlg Then
				Me.EdSouNo = Me.EdlSou(0) + 1
				Me.EdlSou(0) = Me.EdSouNo
				Me.EdlSou(Me.EdSouNo) = CShort(k)
				' With more than four sources, the new one is brought into view by scrolling to
				' the end, and SouVS_ValueChanged redraws the labels. For example, a fifth source
				' sets Maximum and Value to 1, which shows entries 2 to 5.
				If Me.EdlSou(0) > 4 Then
					Me.SouVS.Visible = True
					Me.SouVS.Maximum = Me.EdlSou(0) - 4
					Me.SouVS.Value = Me.EdlSou(0) - 4
				Else
					Call SouNo_Set(CShort(Me.EdSouNo - 1), CShort(k))
					Call SouNameColor(Me.EdSouNo - 1, 0)
				End If
			Else
				Me.EdlSou(Me.EdSouNo) = CShort(k)
				Call SouNo_Set(CShort(Me.EdSouNo - Me.SouVS.Value - 1), CShort(k))
				Call SouNameColor(Me.EdSouNo - Me.SouVS.Value - 1, 0)
			End If
		Else
			' Here the loop has found the number, so i is its list position and i - SouVS.Value -
			' 1 is the slot it occupies on screen.
			If Me.EdSouindex <> (i - Me.SouVS.Value - 1) Then
				MsgBox(UpgradeUtility.ResourcesGetString(9780),  , UpgradeUtility.ResourcesGetString(8205))
				Exit Sub
			End If
		End If
		
		Me.SouNameCmb.Visible = False
		Select Case Side
			Case 0
				Me.SouName_0.Visible = True
			Case 1
				Me.SouName_1.Visible = True
			Case 2
				Me.SouName_2.Visible = True
			Case 3
				Me.SouName_3.Visible = True
		End Select
		
	End Sub
	
	''' <summary>
	''' Redraws the four labels starting at list position Value + 1. The selected source is
	''' highlighted again only when it is in view, that is when Value &lt; EdSouNo &lt;= Value + 4;
	''' for example, Value 3 and EdSouNo 5 highlight slot 1.
	''' </summary>
	Private Sub SouVS_ValueChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles SouVS.ValueChanged
		Dim i As Integer
		
		For i = 0 To 3
			Call SouNo_Set(CShort(i), Me.EdlSou(i + Me.SouVS.Value + 1))
			Call SouNameColor(CInt(i), 0)
		Next 
		
		If Me.EdSouNo > 0 Then
			If Me.SouVS.Value < Me.EdSouNo And Me.SouVS.Value + 4 >= Me.EdSouNo Then
				Call SouNameColor(Me.EdSouNo - Me.SouVS.Value - 1, 1)
			End If
		End If
	End Sub
	
	''' <summary>
	''' Redraws the layer rows for the new scroll offset.
	''' </summary>
	Private Sub LayerVS_ValueChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles LayerVS.ValueChanged
		Call LayerListDsp()
	End Sub
	
	''' <summary>
	''' Selects the double-clicked layer row and opens it in modify mode. The row's Tag plus the
	''' LayerVS offset gives the 0-based layer number. Layer_Name_Dsp is called with 0 for the
	''' previous row's slot and with 1 for the new one, and then LayerEditDisp loads the layer.
	''' </summary>
	Private Sub Layer_Name_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Layer_Name_0.DoubleClick, Layer_Name_1.DoubleClick, Layer_Name_2.DoubleClick, Layer_Name_5.DoubleClick, Layer_Name_3.DoubleClick, Layer_Name_4.DoubleClick, LayerAttr_2.DoubleClick, LayerAttr_1.DoubleClick, LayerAttr_0.DoubleClick, LayerAttr_5.DoubleClick, LayerAttr_4.DoubleClick, LayerAttr_3.DoubleClick
		With CType(eventSender, System.Windows.Forms.Label)
			Dim lno As Short
			
			lno = .Tag + Me.LayerVS.Value
			If Me.EdLNo <> lno Then
				Call Layer_Name_Dsp(CShort(Me.EdLNo - Me.LayerVS.Value), 0)
			End If
			Me.EdLNo = lno
			Call Layer_Name_Dsp(CShort(lno - Me.LayerVS.Value), 1)
			Me.EdlFlg = -1 ''レイヤセットボックス表示
			Call LayerEditDisp(1)
		End With
	End Sub
	
	''' <summary>
	''' Chooses set (left button, EdlFlg 0) or insert (right button, EdlFlg 1). After the user
	''' confirms the message, it opens an empty editor through LayerEditDisp(0). The count check
	''' refuses a new layer once 49 exist, since Flg + 1 would reach 50.
	''' </summary>
	Private Sub AddBtn_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles AddBtn.MouseDown
		Dim tmptext As String
		
		''レイヤ登録数オーバーチェック
		If LayerData(0).Flg + 1 >= 50 Then
			MsgBox(UpgradeUtility.ResourcesGetString(9785),  , UpgradeUtility.ResourcesGetString(8205))
			Exit Sub
		End If
		
		If Me.EdLNo < 0 Then
			If eventArgs.Button = System.Windows.Forms.MouseButtons.Left Then
				tmptext = UpgradeUtility.ResourcesGetString(9781) '"レイヤセット"
				Me.EdlFlg = 0 ''セット
			ElseIf eventArgs.Button = System.Windows.Forms.MouseButtons.Right Then 
				tmptext = UpgradeUtility.ResourcesGetString(9782) '"レイヤ挿入"
				Me.EdlFlg = 1 ''挿入
			End If
		Else
			' With a row selected, the message starts with the name that Get_Layer_Name returns
			' for Edlindex.
			Dim S1 As String
			S1 = Get_Layer_Name(Me.Edlindex)
			If eventArgs.Button = System.Windows.Forms.MouseButtons.Left Then
				tmptext = S1 & UpgradeUtility.ResourcesGetString(9783) '"の修正"
				Me.EdlFlg = 0 ''セット
			ElseIf eventArgs.Button = System.Windows.Forms.MouseButtons.Right Then 
				tmptext = S1 & UpgradeUtility.ResourcesGetString(9784) '"の挿入"
				Me.EdlFlg = 1 ''挿入
			End If
		End If
		If MsgBox(tmptext, MsgBoxStyle.OkCancel, UpgradeUtility.ResourcesGetString(8205)) = MsgBoxResult.Cancel Then
			Exit Sub
		End If
		Call LayerEditDisp(0) ''レイヤセットボックス表示
	End Sub
#End Region

#Region "ドリルボックス"
	''' <summary>
	''' Redraws the drill rows whenever the drill scroll bar moves.
	''' </summary>
	Private Sub DLayerVS_Scroll(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.ScrollEventArgs) Handles DLayerVS.Scroll
        Call DrillListDsp()
    End Sub
#End Region

#Region "キャンセルボタン"
	Private Sub CancelBtn_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CancelBtn.Click
        Me.Close()
    End Sub
#End Region

#Region "アナライザ出力ボックス"
	''' <summary>
	''' Selects the double-clicked source in the same way as SouName_Click and then lays the combo
	''' over that slot. AddSouFlg is not changed here, so its current value decides whether the
	''' choice replaces or appends.
	''' </summary>
	Private Sub SouName_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles SouName_0.DoubleClick, SouName_1.DoubleClick, SouName_2.DoubleClick, SouName_3.DoubleClick
		With CType(eventSender, System.Windows.Forms.Label)
			If Me.EdSouNo > 0 Then
				Call SouNameColor(Me.EdSouNo - Me.SouVS.Value - 1, 0)
			End If
			Me.EdSouNo = .Tag + Me.SouVS.Value + 1
			Call SouNameColor(.Tag, 1)
			Call SouNameDsp(CInt(.Tag))
		End With
	End Sub
#End Region

#Region "ドリルボックス"
	''' <summary>
	''' Stores the edited drill name in lower case in DrillData, at the box's Tag plus 1 plus the
	''' scroll offset when DLayerVS is visible; for example, Tag 2 with offset 3 writes
	''' DrillData(6).
	''' </summary>
	Private Sub DLayerName_LostFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles DLayerName_3.LostFocus, DLayerName_5.LostFocus, DLayerName_2.LostFocus, DLayerName_4.LostFocus, DLayerName_1.LostFocus, DLayerName_0.LostFocus
		With CType(eventSender, System.Windows.Forms.TextBox)
			Dim lno As Integer
			
			If Me.DLayerVS.Visible Then
				lno = Me.DLayerVS.Value
			Else
				lno = 0
			End If
			lno = lno + (.Tag + 1)
			DrillData(lno).Name = LCase(.Text)
		End With
	End Sub
#End Region

#Region "レイヤボックス"
	''' <summary>
	''' Lowercases the layer name when focus leaves the box, which keeps it within the lowercase
	''' letters that StrChk accepts. The text is reassigned only when it actually changes.
	''' </summary>
	Private Sub LayerName_LostFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles LayerName.LostFocus
		Dim tmptext As String
		
		tmptext = LCase(Me.LayerName.Text)
		If Me.LayerName.Text <> tmptext Then
			Me.LayerName.Text = tmptext
		End If
	End Sub
	
	''' <summary>
	''' Gives the number column the same selection and modify-mode opening as
	''' Layer_Name_DoubleClick.
	''' </summary>
	Private Sub Layer_No_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Layer_No_0.DoubleClick, Layer_No_1.DoubleClick, Layer_No_2.DoubleClick, Layer_No_5.DoubleClick, Layer_No_4.DoubleClick, Layer_No_3.DoubleClick
        With CType(eventSender, System.Windows.Forms.Label)
            Dim lno As Short

            lno = .Tag + Me.LayerVS.Value
            If Me.EdLNo <> lno Then
                Call Layer_Name_Dsp(CShort(Me.EdLNo - Me.LayerVS.Value), 0)
            End If
            Me.EdLNo = lno
            Call Layer_Name_Dsp(CShort(lno - Me.LayerVS.Value), 1)
            Me.EdlFlg = -1 ''レイヤセットボックス表示
            Call LayerEditDisp(1)
        End With
    End Sub

    ''' <summary>
    ''' Gives the Layer_PJ labels the same selection and modify-mode opening as
    ''' Layer_Name_DoubleClick.
    ''' </summary>
    Private Sub Layer_PJ_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Layer_PJ_0.DoubleClick, Layer_PJ_1.DoubleClick, Layer_PJ_2.DoubleClick, Layer_PJ_5.DoubleClick, Layer_PJ_4.DoubleClick, Layer_PJ_3.DoubleClick
        With CType(eventSender, System.Windows.Forms.Label)
            Dim lno As Short

            lno = .Tag + Me.LayerVS.Value
            If Me.EdLNo <> lno Then
                Call Layer_Name_Dsp(CShort(Me.EdLNo - Me.LayerVS.Value), 0)
            End If
            Me.EdLNo = lno
            Call Layer_Name_Dsp(CShort(lno - Me.LayerVS.Value), 1)
            Me.EdlFlg = -1 ''レイヤセットボックス表示
            Call LayerEditDisp(1)
        End With
    End Sub

    ''' <summary>
    ''' Attribute 5 is the only one that uses a range, so choosing it shows the range box and clears
    ''' its text, while any other attribute hides it.
    ''' </summary>
    Private Sub LayerAttrCmb_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles LayerAttrCmb.SelectedIndexChanged
        If Me.LayerAttrCmb.SelectedIndex = 5 Then
            Me.RTLbl.Visible = True
            Me.RTSE.Visible = True
            Me.RTSE.Text = ""
        Else
            Me.RTLbl.Visible = False
            Me.RTSE.Visible = False
        End If
    End Sub
#End Region

    ''' <summary>
    ''' Checks a layer name character by character. It returns -2 when the name starts with -, _, .
    ''' or +, and -1 when any character is not a digit, a lowercase ASCII letter (codes 97 to 122)
    ''' or one of those four symbols. It returns 0 otherwise, including for an empty string. For
    ''' example, "a.1" gives 0, "_a" gives -2 and "Ab" gives -1.
    ''' </summary>
    Private Function StrChk(ByVal str As String) As Integer
        Dim i As Integer
        Dim [cbyte] As String

        StrChk = 0

        If str.Length = 0 Then
            Exit Function
        End If

        If Strings.Left(str, 1) = "-" Or Strings.Left(str, 1) = "_" Or Strings.Left(str, 1) = "." Or Strings.Left(str, 1) = "+" Then
            StrChk = -2
            Exit Function
        End If

        For i = 1 To str.Length
            [cbyte] = Mid(str, i, 1)
            If Not ([cbyte] = "-" Or [cbyte] = "_" Or [cbyte] = "." Or [cbyte] = "+") Then
                If Not (Asc([cbyte]) >= 48 And Asc([cbyte]) <= 57) Then
                    If Not (Asc([cbyte]) >= 97 And Asc([cbyte]) <= 122) Then
                        StrChk = -1
                        Exit Function
                    End If
                End If
            End If
        Next i

        Exit Function
    End Function
	
	''' <summary>
	''' After confirmation, resets the settings by calling ODBInit(True).
	''' </summary>
	Private Sub ParaInitBtn_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ParaInitBtn.Click
		''初期値設定
		If MsgBox(UpgradeUtility.ResourcesGetString(10001), MsgBoxStyle.OkCancel, UpgradeUtility.ResourcesGetString(8205)) = MsgBoxResult.Ok Then
			ODBInit(True)
		End If
	End Sub
End Class
