' Lets the user give display colours to the signals of the active board or, when wx(13) is 105,
' edit the mark, line width, mount flag and frame coordinates of each part held in PcolTbl. In
' signal mode, Load splits SigTbl into the unselected list lvwSig and the selected list lvwSel by
' bit 0 of SEL. The move buttons shift rows between the two lists, and a palette form stays open
' while lvwSel has rows. OK writes SEL and colour back through DataSet.ActiveBoardFile.Signal and
' redraws. In parts mode, DisPcol_TBL fills LvwPart, the edit frame writes values back into its
' rows, and OK copies the rows into PcolTbl and saves them; selections go to and from SCI files,
' and part settings are merged into or restored from Mount_SYS.MNT.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Imports DataSetLibrary
Imports DataSetLibrary.FilePackage
Imports Common
Imports Common.DialogUtility
Imports Common.UpgradeUtility
Imports Common.FileUtility
Imports Common.PathUtility
Friend Class frmSigCol
	Inherits System.Windows.Forms.Form
	
    ''' <summary>
    ''' Sort toggles for lvwSig and lvwSel; each is flipped between 0 and 1 by Xor and assigned to
    ''' the list's Sorting, so clicks alternate between unsorted and ascending.
    ''' </summary>
    Private SigOdr, SelOdr As Short
    ''' <summary>
    ''' While True, ShowPLT returns at once; Load and cmdErase set it around ResetSel so clearing
    ''' the selection does not open or move the palette.
    ''' </summary>
    Private inh As Boolean
	
	''' <summary>
	''' Glyph shown in the first column of a row that carries a colour; the row's ForeColor holds
	''' that colour, and cmdOK tests the text against this glyph to decide whether to store
	''' ForeColor.
	''' </summary>
	Private Const ColBox As String = "■"
	''' <summary>
	''' Glyph for a row with no colour; such rows are stored as white (RGB 255,255,255), which the
	''' code uses throughout as "no colour".
	''' </summary>
	Private Const DefBox As String = "□"
	
	''' <summary>
	''' Index-addressable views of the designer controls, filled by InitializeButtons; handlers use
	''' Txt1(i) and Opt2(i) in loops and cmdMove to map a sender to its index.
	''' </summary>
	Private cmdMove(3) As System.Windows.Forms.Button
	Private Opt1(1) As System.Windows.Forms.RadioButton
	Private Opt2(2) As System.Windows.Forms.RadioButton
	Private Txt1(3) As System.Windows.Forms.TextBox
	
	''' <summary>
	''' Must run before anything touches the arrays, so Load calls it first; until then every slot
	''' is Nothing.
	''' </summary>
	Private Sub InitializeButtons()
		
		cmdMove(0) = _cmdMove_0
		cmdMove(1) = _cmdMove_1
		cmdMove(2) = _cmdMove_2
		cmdMove(3) = _cmdMove_3
		
		Opt1(0) = Opt1_0
		Opt1(1) = Opt1_1
		
		Opt2(0) = Opt2_0
		Opt2(1) = Opt2_1
		Opt2(2) = Opt2_2
		
		Txt1(0) = Txt1_0
		Txt1(1) = Txt1_1
		Txt1(2) = Txt1_2
		Txt1(3) = Txt1_3
	End Sub
	
	'//選択した信号へ色設定
	Public Sub SetColor(ByRef col As Integer)
		
		' Applies col to every selected row of lvwSel. White clears the row to the empty glyph
		' with black text; any other value sets the filled glyph in that colour while the name
		' subitem stays black, because UseItemStyleForSubItems is turned off. Afterwards the
		' selection is cleared and focus goes to OK. Errors are skipped by Resume Next, so a
		' failing row does not stop the rest.
		On Error Resume Next
		
		Dim i As Integer
		Dim lvi As System.Windows.Forms.ListViewItem
		
		For i = 0 To lvwSel.Items.Count - 1
			If lvwSel.Items(i).Selected Then
				lvi = lvwSel.Items(i)
				If col <> RGB(255, 255, 255) Then
					lvi.Text = ColBox
					lvi.ForeColor = System.Drawing.ColorTranslator.FromOle(col)
					lvi.UseItemStyleForSubItems = False
                    ' Without turning off UseItemStyleForSubItems, the name column would take the
                    ' row's ForeColor as well.
                    lvi.SubItems(1).ForeColor = System.Drawing.ColorTranslator.FromOle(RGB(0, 0, 0))
				Else
					lvi.Text = DefBox
                    lvi.ForeColor = System.Drawing.ColorTranslator.FromOle(RGB(0, 0, 0))
				End If
			End If
		Next 
		
		' ResetSel also calls ShowPLT, so the palette is refreshed or closed after colouring.
		ResetSel()
		
		cmdOK.Focus()
	End Sub
	
	'//選択色のパレット表示
	Private Sub ShowPLT()
		
		' Does nothing in parts mode or while inh is set. Otherwise it opens the palette when
		' lvwSel has rows, or closes it when lvwSel is empty, then places it. If the palette is
		' already visible, its current position is first copied into ColWinT/ColWinL, so a
		' position the user chose is kept.
		If wx(13) = 105 Then Exit Sub
		
		If inh Then Exit Sub
		
		' wx(13) is changed here, so a call made while it is 105 would already have returned on
		' the line above.
		wx(13) = 104
		
		' DoEvents lets pending paint and layout work finish before the palette is shown and
		' measured.
		System.Windows.Forms.Application.DoEvents()
		
		If lvwSel.Items.Count <> 0 Then
			If Not frmPalette.Visible Then
                VB6.ShowForm(frmPalette, 0, Me)
			Else
				ColWinT = frmPalette.Top
				ColWinL = frmPalette.Left
			End If
		Else
			Call frmPalette.Close()
		End If
		
		' 999999 is the sentinel Load stores before the first placement. Me.Height minus
		' ClientRectangle.Height is the height of the title bar and borders, so the palette's
		' bottom lands about 4 pixels above Label1's top on screen. Half of the width difference
		' is one side border, which aligns the palette's left edge with lvwSel.
		If ColWinT = 999999 Then
			frmPalette.Top = Me.Top + Label1.Top + Me.Height - Me.ClientRectangle.Height - frmPalette.Height - 4
			frmPalette.Left = Me.Left + lvwSel.Left + (Me.Width - Me.ClientRectangle.Width) / 2
			
			ColWinT = frmPalette.Top
			ColWinL = frmPalette.Left
		Else
			' A remembered position outside MIRACLE_1 is pulled back to its top or left edge; for
			' example, with MIRACLE_1.Bottom at 800, a stored top of 790 exceeds 787 and is reset
			' to MIRACLE_1.Top.
			If ColWinT < 0 Or ColWinT > MIRACLE_1.Bottom - 13 Then ColWinT = MIRACLE_1.Top
			If ColWinL < 0 Or ColWinL > MIRACLE_1.Right - Me.Width / 5 Then ColWinL = MIRACLE_1.Left
			frmPalette.Top = ColWinT
			frmPalette.Left = ColWinL
		End If
	End Sub
	
	''' <summary>
	''' Clears the current selection for the active mode. In parts mode it also blanks the part name
	''' and the four frame fields, and it returns without touching the palette. In signal mode it
	''' deselects both lists and then lets ShowPLT open, move or close the palette.
	''' </summary>
	Private Sub ResetSel()
		
		Dim i As Integer
		
		If wx(13) = 105 Then
			For i = 0 To LvwPart.Items.Count - 1
				If LvwPart.Items.Item(i).Selected = True Then
					LvwPart.Items.Item(i).Selected = False
				End If
			Next 
			
			LbName.Text = "" '20130415 ADD
			
			For i = 0 To 3
				Txt1(i).Text = ""
			Next 
			
			Exit Sub
		End If
		
		For i = 0 To lvwSig.Items.Count - 1
			If lvwSig.Items(i).Selected Then
				lvwSig.Items(i).Selected = False
			End If
		Next 
		
		For i = 0 To lvwSel.Items.Count - 1
			If lvwSel.Items(i).Selected Then
				lvwSel.Items(i).Selected = False
			End If
		Next 
		
		Call ShowPLT()
	End Sub
	
	''' <summary>
	''' Shows the row counts of lvwSig and lvwSel; call it after any move, load or erase that
	''' changes the lists.
	''' </summary>
	Private Sub DisSigCnt()
        lblFSig.Text = CStr(lvwSig.Items.Count)
        lblTSig.Text = CStr(lvwSel.Items.Count)
	End Sub
	
	''' <summary>
	''' Rebuilds LvwPart from PcolTbl, where PcolTbl(0).col holds the count and rows 1..count are
	''' parts; with a count of 0 it returns and leaves the list untouched. The subitem layout is 0
	''' glyph, 1 mark, 2 line width, 3 part name, 4 mount flag, 5-6 counts, 7-10 start and end X/Y,
	''' and cmdOK parses it back in the same order.
	''' </summary>
	Private Sub DisPcol_TBL()
        '20130416 -------------------------------------------------[
        If PcolTbl(0).col = 0 Then Exit Sub
        '20130416 -------------------------------------------------]

        LvwPart.Items.Clear()

        ' List row pltno-1 always corresponds to PcolTbl(pltno); cmdOK relies on this pairing when
        ' writing rows back.
        Dim pltno, fcnt As Integer
        For pltno = 1 To PcolTbl(0).col
            Dim li As ListViewItem

            ' The glyph column is coloured with the part colour even when it is white, because
            ' item style is turned off for subitems.
            If CInt(PcolTbl(pltno).col) = RGB(255, 255, 255) Then
                li = LvwPart.Items.Add(DefBox)
            Else
                li = LvwPart.Items.Add(ColBox)
            End If

            li.UseItemStyleForSubItems = False

            li.SubItems(0).ForeColor = ColorTranslator.FromOle(PcolTbl(pltno).col)

            li.SubItems.Add("")
            ' Codes 0-3 become display text; any other MK value leaves the column blank, and cmdOK
            ' then leaves MK unchanged for that row.
            Select Case Trim(CStr(CInt(PcolTbl(pltno).MK)))
                Case CStr(0) : li.SubItems(1).Text = ""
                Case CStr(1) : li.SubItems(1).Text = "○"
                Case CStr(2) : li.SubItems(1).Text = "X"
                Case CStr(3) : li.SubItems(1).Text = ResourcesGetString(9038)
            End Select

            li.SubItems.Add("")
            ' Line width codes 0-2 map to localized labels; cmdOK maps the same labels back to the
            ' same codes.
            Select Case Trim(CStr(CInt(PcolTbl(pltno).Lw)))
                Case CStr(0) : li.SubItems(2).Text = ResourcesGetString(9036)
                Case CStr(1) : li.SubItems(2).Text = ResourcesGetString(2882)
                Case CStr(2) : li.SubItems(2).Text = ResourcesGetString(9037)
            End Select

            li.SubItems.Add(Trim(PcolTbl(pltno).pnm))

            li.SubItems.Add("")
            ' Any nonzero PSYU shows as "○"; on OK, only "○" becomes 1 and anything else becomes
            ' 0.
            If PcolTbl(pltno).PSYU <> 0 Then
                li.SubItems(4).Text = "○"
            Else
                li.SubItems(4).Text = ""
            End If

            li.SubItems.Add(Trim(Str(PcolTbl(pltno).CNT(0))))
            li.SubItems.Add(Trim(Str(PcolTbl(pltno).CNT(1))))

            ' "0.0##" keeps at least one and at most three decimals: 2 shows as "2.0", 1.5 as
            ' "1.5", and 1.23456 as "1.235".
            li.SubItems.Add(Trim(Format(PcolTbl(pltno).X(0), "0.0##")))
            li.SubItems.Add(Trim(Format(PcolTbl(pltno).Y(0), "0.0##")))
            li.SubItems.Add(Trim(Format(PcolTbl(pltno).X(1), "0.0##")))
            li.SubItems.Add(Trim(Format(PcolTbl(pltno).Y(1), "0.0##")))
        Next pltno
    End Sub

    '//選択した部品へ色設定
    Public Sub SetColor_Prt(ByRef col As Integer)
        ' Parts-mode counterpart of SetColor: it recolours the selected LvwPart rows, with white
        ' meaning the empty glyph. It does nothing while no part is loaded into the edit frame,
        ' which LbName being empty signals.
        Dim lvi As ListViewItem
        Dim i As Integer

        On Error Resume Next

        '選択させない
        If LbName.Text = "" Then
            Exit Sub '20130926 ADD
        End If

        '面実
        For i = 0 To LvwPart.Items.Count - 1
            ' Only the row's glyph and ForeColor change; the new colour reaches PcolTbl only when
            ' OK copies ForeColor back.
            If LvwPart.Items(i).Selected Then
                lvi = LvwPart.Items(i)
                If CInt(col) <> RGB(255, 255, 255) Then
                    lvi.Text = ColBox
                    lvi.ForeColor = ColorTranslator.FromOle(col)
                Else
                    lvi.Text = DefBox
                    lvi.ForeColor = ColorTranslator.FromOle(RGB(255, 255, 255))
                End If
            End If
        Next
    End Sub
    
    '閉じる
    Private Sub cmdClose_ClickEvent(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdClose.Click
		
		' Closing also closes the palette, through FormClosed.
		Me.Close()
	End Sub
	
	''' <summary>
	''' Handles all four move buttons, with the index taken from the sender's position in cmdMove: 0
	''' moves the selected lvwSig rows to lvwSel, 1 moves all rows, 2 moves the selected lvwSel rows
	''' back, and 3 moves all rows back. The SigTbl index carried in the rows lets the colour be
	''' looked up again and survives each move.
	''' </summary>
	Private Sub cmdMove_ClickEvent(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _cmdMove_0.Click, _cmdMove_1.Click, _cmdMove_2.Click, _cmdMove_3.Click
		
		Dim Index As Short = CollectionUtility.GetSelectedIndex(CType(eventSender, Control), Me.cmdMove)
		Dim cl As Integer()
		Dim i, j, l As Integer
		Dim li, lvt As System.Windows.Forms.ListViewItem
		
		Select Case Index
			Case 0 '選択
				' cl gets one slot more than the source count, which is enough for the index of
				' every selected row.
				ReDim cl(lvwSig.Items.Count)
				j = 0
				For i = 0 To lvwSig.Items.Count - 1
					If lvwSig.Items(i).Selected = True Then
						lvt = lvwSig.Items(i)
						' lvwSig keeps the SigTbl index in subitem 1 as text; Val turns it back
						' into a number for the colour lookup.
						l = Val(lvt.SubItems(1).Text)
						If SigTbl(l).col <> RGB(255, 255, 255) Then
							li = lvwSel.Items.Add(ColBox)
							li.ForeColor = ColorTranslator.FromOle(SigTbl(l).col)
						Else
							li = lvwSel.Items.Add(DefBox)
							li.ForeColor = ColorTranslator.FromOle(RGB(0, 0, 0))
						End If
						
						' The new item has only its text at this point, so the Insert branch is
						' the one normally taken; the Count test guards either case.
						If li.SubItems.Count > 1 Then
							li.SubItems(1).Text = lvt.Text
						Else
							li.SubItems.Insert(1, New System.Windows.Forms.ListViewItem.ListViewSubItem(Nothing, lvt.Text))
						End If
						
						If li.SubItems.Count > 2 Then
							li.SubItems(2).Text = lvt.SubItems(1).Text
						Else
							li.SubItems.Insert(2, New System.Windows.Forms.ListViewItem.ListViewSubItem(Nothing, lvt.SubItems(1).Text))
						End If
						
						' Moved rows stay selected in lvwSel so a colour can be picked for them
						' straight away.
						li.Selected = True
						cl(j) = i
						j = j + 1
					End If
				Next 
				' Rows are removed from the highest recorded index down. With rows 1 and 4
				' selected, 4 goes first and then 1; in ascending order, removing 1 would shift
				' row 4 to 3 and the wrong row would go.
				For i = j - 1 To 0 Step -1
					lvwSig.Items.RemoveAt(cl(i))
				Next 
			Case 1 '全選択
				For i = 0 To lvwSig.Items.Count - 1
					lvt = lvwSig.Items(i)
					l = Val(lvt.SubItems(1).Text)
					If SigTbl(l).col <> RGB(255, 255, 255) Then
						li = lvwSel.Items.Add(ColBox)
						li.ForeColor = ColorTranslator.FromOle(SigTbl(l).col)
					Else
						li = lvwSel.Items.Add(DefBox)
						li.ForeColor = ColorTranslator.FromOle(RGB(0, 0, 0))
					End If
					
					If li.SubItems.Count > 1 Then
						li.SubItems(1).Text = lvt.Text
					Else
						li.SubItems.Insert(1, New System.Windows.Forms.ListViewItem.ListViewSubItem(Nothing, lvt.Text))
					End If
					
					If li.SubItems.Count > 2 Then
						li.SubItems(2).Text = lvt.SubItems(1).Text
					Else
						li.SubItems.Insert(2, New System.Windows.Forms.ListViewItem.ListViewSubItem(Nothing, lvt.SubItems(1).Text))
					End If
				Next 
				' After every row is copied, one Clear replaces per-row removal.
				lvwSig.Items.Clear()
			Case 2 '解除
				ReDim cl(lvwSel.Items.Count)
				j = 0
				For i = 0 To lvwSel.Items.Count - 1
					If lvwSel.Items(i).Selected = True Then
						li = lvwSel.Items(i)
						' Going back, lvwSel's subitem 1 (name) becomes the lvwSig text and
						' subitem 2 (index) becomes subitem 1; the colour is dropped, and Load or
						' a later move reads it again from SigTbl.
						lvt = lvwSig.Items.Add(li.SubItems(1).Text)
						If lvt.SubItems.Count > 1 Then
							lvt.SubItems(1).Text = li.SubItems(2).Text
						Else
							lvt.SubItems.Insert(1, New System.Windows.Forms.ListViewItem.ListViewSubItem(Nothing, li.SubItems(2).Text))
						End If
						cl(j) = i
						j = j + 1
					End If
				Next 
				For i = j - 1 To 0 Step -1
					lvwSel.Items.RemoveAt(cl(i))
				Next 
			Case 3 '全解除
				For i = 0 To lvwSel.Items.Count - 1
					li = lvwSel.Items(i)
					lvt = lvwSig.Items.Add(li.SubItems(1).Text)
					If lvt.SubItems.Count > 1 Then
						lvt.SubItems(1).Text = li.SubItems(2).Text
					Else
						lvt.SubItems.Insert(1, New System.Windows.Forms.ListViewItem.ListViewSubItem(Nothing, li.SubItems(2).Text))
					End If
				Next 
				lvwSel.Items.Clear()
		End Select
		
		' Every case ends by updating the counts and the palette, which closes once lvwSel is
		' empty.
		DisSigCnt()
		
		ShowPLT()
    End Sub

    'OKクリック
    Private Sub cmdOK_ClickEvent(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOK.Click
        ' Commits the dialog. In parts mode it copies every LvwPart row back into PcolTbl, stores
        ' the display option, rewrites the MNT file beside B_FILE_NAME and redraws. In signal mode
        ' it writes SEL and colour for every listed signal through DataSet and redraws with the
        ' blink timer paused. Any error shows a message box and execution resumes with the next
        ' statement.
        Dim cc As String
        Dim sx(1), sy(1) As Integer
        Dim i, j As Integer
        Dim li As System.Windows.Forms.ListViewItem
        Dim X As Integer
        Dim sig As SigInf
        Dim acc As New FileAccessor

        On Error GoTo debug333

        ' As in DisPcol_TBL, an empty PcolTbl means there are no parts to write back.
        If wx(13) = 105 Then

            '20130416 -------------------------------------------------[
            If PcolTbl(0).col = 0 Then Exit Sub
            '20130416 -------------------------------------------------]

            For i = 1 To LvwPart.Items.Count
                ' Row i-1 maps to PcolTbl(i), matching the order DisPcol_TBL used; the count and
                ' name columns are shown only and not read back.
                li = LvwPart.Items(i - 1)
                PcolTbl(i).col = ColorTranslator.ToOle(li.ForeColor)
                cc = Trim(li.SubItems(1).Text)
                Select Case cc
                    Case "" : PcolTbl(i).MK = 0
                    Case "○" : PcolTbl(i).MK = 1
                    Case "X" : PcolTbl(i).MK = 2
                    Case ResourcesGetString(9038) : PcolTbl(i).MK = 3
                End Select
                cc = Trim(li.SubItems(2).Text)
                Select Case cc
                    Case ResourcesGetString(9036) : PcolTbl(i).Lw = 0
                    Case ResourcesGetString(2882) : PcolTbl(i).Lw = 1
                    Case ResourcesGetString(9037) : PcolTbl(i).Lw = 2
                End Select
                If li.SubItems(4).Text = "○" Then PcolTbl(i).PSYU = 1 Else PcolTbl(i).PSYU = 0
                PcolTbl(i).X(0) = Val(li.SubItems(7).Text)
                PcolTbl(i).Y(0) = Val(li.SubItems(8).Text)
                PcolTbl(i).X(1) = Val(li.SubItems(9).Text)
                PcolTbl(i).Y(1) = Val(li.SubItems(10).Text)
            Next
            ' The checked Opt2 button's index (0-2) becomes DsipP_Flg; Load checks Opt2(DsipP_Flg)
            ' the next time the form opens.
            For i = 0 To 2
                If Opt2(i).Checked = True Then
                    DsipP_Flg = i
                End If
            Next

            ' The old file is deleted first so PutAllData writes a fresh file rather than over a
            ' longer old one.
            cc = ChangeExtention(B_FILE_NAME, "MNT")
            FileDelete(cc)
            acc.PutAllData(cc, PcolTbl)
            Call DISP_TF_DT_CALL(1, 0)

            TFDT_UPDATE_SW(0) = 1
            Call REDRAW_WIN()

            Exit Sub
        End If

        ' Every signal still in lvwSig is cleared to SEL 0 and white, so a signal moved back out
        ' of lvwSel loses its colour on commit.
        For i = 0 To lvwSig.Items.Count - 1
            li = lvwSig.Items(i)

            X = Val(li.SubItems(1).Text)
            sig = DataSet.ActiveBoardFile.Signal.GetAt(X)
            sig.SEL = 0
            sig.col = RGB(255, 255, 255)
            DataSet.ActiveBoardFile.Signal.SetAt(X, sig)
        Next
        ' lvwSel keeps the SigTbl index in subitem 2. Or 1 sets bit 0 while keeping the other bits
        ' of SigTbl's SEL; for example, a SEL of 4 becomes 5.
        For i = 0 To lvwSel.Items.Count - 1
            li = lvwSel.Items(i)

            X = Val(li.SubItems(2).Text)
            sig = DataSet.ActiveBoardFile.Signal.GetAt(X)
            ' A row with the empty glyph is stored as white whatever its ForeColor is.
            sig.SEL = CShort(SigTbl(X).SEL Or 1)
            If li.Text = ColBox Then
                sig.col = ColorTranslator.ToOle(li.ForeColor)
            Else
                sig.col = RGB(255, 255, 255)
            End If
            DataSet.ActiveBoardFile.Signal.SetAt(X, sig)
        Next

        ' The counters reset here come after SetConduction has run with the checkbox state.
        Call Disp_Color_Call(-1)

        '20130919 ADD START
        Call SetConduction(chkAll.CheckState)
        ' Timer3 is stopped for the redraw and the SigColBlink call and then restarted.
        crctb = 0 : ccntb = 0 : cmrctb = 0
        '20130919 ADD END

        MIRACLE_1.Timer3.Enabled = False
        ' REDRAW_LOCK_SW is 1 only for the duration of this REDRAW_WIN call.
        REDRAW_LOCK_SW = 1
        Call REDRAW_WIN()
        REDRAW_LOCK_SW = 0
        Call SigColBlink()
        MIRACLE_1.Timer3.Enabled = True

        cmdClose.Focus()

        Exit Sub

' Errors from this handler land here; each is shown with the error text and the handler resumes at
' the next statement.
debug333:
        If Erl() = 53 Then
            Resume Next
        End If
        MsgBox(ErrorToString(), MsgBoxStyle.OkOnly, "cmdOK_ERR ERROR")
        Resume Next
    End Sub
	
	''' <summary>
	''' Clicking empty form space clears the selection.
	''' </summary>
	Private Sub frmSigCol_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Click
		
		ResetSel()
	End Sub
	
	''' <summary>
	''' Esc clears the selection; the key is then replaced by character 0 and marked handled so it
	''' goes no further.
	''' </summary>
	Private Sub frmSigCol_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		
		
		If KeyAscii = 27 Then
			ResetSel()
			KeyAscii = 0
		End If
		
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
	End Sub
	
	''' <summary>
	''' Builds the form for the current mode. In parts mode it fills and shows LvwPart, the
	''' coordinate frame and the display options, hides the signal controls, shows the palette and
	''' returns. In signal mode it hides the part controls, fills both signal lists from SigTbl,
	''' centres the form on MIRACLE_1 and places the palette.
	''' </summary>
	Private Sub frmSigCol_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		Dim i As Integer
		Dim li As System.Windows.Forms.ListViewItem
		
		' The control arrays must be filled before InitString sets captions through Opt1, Opt2 and
		' Txt1.
		InitializeButtons()
		
		frmSigCol_InitString()
		
		Call SetCharset(Me)
		
		' Marks the palette as not yet placed, so the first ShowPLT computes a position next to
		' lvwSel.
		ColWinT = 999999 '初回初期化
		
		inh = False
		
        '20130916 -----------------------------------------------------------------[
        If wx(13) = 105 Then
            '20130416 -------------------------------------------------[
            If PcolTbl(0).col = 0 Then
                ' With no parts in PcolTbl, a message is shown and Load stops early, leaving the
                ' form with its designer layout.
                MsgBox(ResourcesGetString(8425), MsgBoxStyle.OkOnly, ResourcesGetString(1562))
                Exit Sub
            End If
            '20130416 -------------------------------------------------]

            DisPcol_TBL()

            'サイズ変更
            XYFrm.Top = 0 : XYFrm.Left = 0
            ' The part list sits directly under the coordinate frame, starting at the client's
            ' top-left corner.
            XYFrm.Visible = True
            LvwPart.Top = XYFrm.Top + XYFrm.Height : LvwPart.Left = 0
            LvwPart.Visible = True '表示
            '初期値設定
            Opt1(0).Checked = True
            Txt1(0).Enabled = False : Txt1(1).Enabled = False
            LbName.Text = ""
            For i = 0 To 3
                Txt1(i).Text = ""
            Next

            ' Lets the layout changes above take effect before sizes are read for the palette
            ' position.
            System.Windows.Forms.Application.DoEvents()

            ' ColWinT was just set to 999999, so the first branch runs here; its placement is
            ' replaced again after the palette is shown below.
            If ColWinT = 999999 Then
                frmPalette.Top = Me.Top + Label1.Top + Me.Height - Me.ClientRectangle.Height - frmPalette.Height - 70
                frmPalette.Left = Me.Left + lvwSel.Left + (Me.Width - Me.ClientRectangle.Width) / 2
                ColWinT = frmPalette.Top : ColWinL = frmPalette.Left
            Else
                If ColWinT < 0 Or ColWinT > MIRACLE_1.Top + MIRACLE_1.Height - 200 Then ColWinT = MIRACLE_1.Top
                If ColWinL < 0 Or ColWinL > MIRACLE_1.Left + MIRACLE_1.Width - Me.Width / 5 Then ColWinL = MIRACLE_1.Left
                frmPalette.Top = ColWinT : frmPalette.Left = ColWinL
            End If
            ' Centres the form on MIRACLE_1: for a 1000-wide MIRACLE_1 at left 100 and a 400-wide
            ' form, left = 100 + 300 = 400.
            Me.Left = MIRACLE_1.Left + ((MIRACLE_1.Width - Me.Width) / 2) '位置
            Me.Top = MIRACLE_1.Top + ((MIRACLE_1.Height - Me.Height) / 2) '位置

            ' The signal-only controls are hidden so parts mode shows just LvwPart and its frames.
            lvwSig.Visible = False : lvwSel.Visible = False
            Label1.Visible = False : Label2.Visible = False
            CMD1.Visible = False : CMD2.Visible = False
            Label3.Visible = False : Label4.Visible = False
            Label5.Visible = False : lblFSig.Visible = False
            lblTSig.Visible = False : txtSig.Visible = False

            ' The palette is shown owned by this form, then placed just above this form and a
            ' third of the way across.
            VB6.ShowForm(frmPalette, 0, Me)
            If wx(13) = 105 Then
                frmPalette.Top = Me.Top - 50 '位置
                frmPalette.Left = Me.Left + Me.Width / 3
            Else
                frmPalette.Top = Me.Top - 80 '位置
                frmPalette.Left = Me.Left + Me.Width / 3
            End If
            ' Restores the display option last saved by OK.
            Opt2(DsipP_Flg).Checked = True
            DispFrm.Left = 472 : DispFrm.Top = 368
            DispFrm.Visible = True

            Me.Text = ResourcesGetString(9034)
            '初期値設定
            MarkCombo.Items.Clear()
            ' The first mark entry is the localized "none" label; Cmd11_0 stores it as an empty
            ' mark and LvwPart_SelectedIndexChanged shows an empty mark as this label.
            MarkCombo.Items.Add(ResourcesGetString(559))
            MarkCombo.Items.Add("○")
            MarkCombo.Items.Add("X")
            MarkCombo.Items.Add(ResourcesGetString(9038))
            MarkCombo.Text = ResourcesGetString(559)

            ' Line width labels share resource ids with DisPcol_TBL and cmdOK, so text picked here
            ' parses back to codes 0-2.
            LWCombo.Items.Clear()
            LWCombo.Items.Add(ResourcesGetString(9037))
            LWCombo.Items.Add(ResourcesGetString(2882))
            LWCombo.Items.Add(ResourcesGetString(9036))
            LWCombo.Text = ResourcesGetString(9036)

            '限定項目の表示設定（20130416）
            DispFrm.Visible = True
            Cmd3.Visible = True
            Cmd4.Visible = True
            XYFrm.Enabled = False

            Exit Sub
        End If

        '部品関連非表示20130416'
        LvwPart.Visible = False
        ' Signal mode from here on: the part controls are hidden.
        XYFrm.Visible = False
        DispFrm.Visible = False
        Cmd3.Visible = False
        Cmd4.Visible = False

        ' SigTbl(0).col is the signal count; rows 1..count are signals, and each index is kept as
        ' text in the list rows.
        For i = 1 To SigTbl(0).col
            ' Bit 0 of SEL decides the list: clear puts the signal in lvwSig (name, index), set
            ' puts it in lvwSel (glyph, name, index) with its stored colour.
            If (SigTbl(i).SEL And 1) = 0 Then
                li = lvwSig.Items.Add(SigTbl(i).SIG)

                If li.SubItems.Count > 1 Then
                    li.SubItems(1).Text = CStr(i)
                Else
                    li.SubItems.Insert(1, New System.Windows.Forms.ListViewItem.ListViewSubItem(Nothing, CStr(i)))
                End If
            Else
                If SigTbl(i).col <> RGB(255, 255, 255) Then
                    li = lvwSel.Items.Add(ColBox)
                    li.ForeColor = ColorTranslator.FromOle(SigTbl(i).col)
                Else
                    li = lvwSel.Items.Add(DefBox)
                    li.ForeColor = ColorTranslator.FromOle(RGB(0, 0, 0))
                End If

                If li.SubItems.Count > 1 Then
                    li.SubItems(1).Text = SigTbl(i).SIG
                Else
                    li.SubItems.Insert(1, New System.Windows.Forms.ListViewItem.ListViewSubItem(Nothing, SigTbl(i).SIG))
                End If

                If li.SubItems.Count > 2 Then
                    li.SubItems(2).Text = CStr(i)
                Else
                    li.SubItems.Insert(2, New System.Windows.Forms.ListViewItem.ListViewSubItem(Nothing, CStr(i)))
                End If

                ' Keeps the name column black while the glyph takes the signal colour.
                li.UseItemStyleForSubItems = False
                li.SubItems(1).ForeColor = ColorTranslator.FromOle(RGB(0, 0, 0))
            End If
        Next
        Call DisSigCnt()

        ' inh suppresses ShowPLT inside ResetSel, so the palette is placed only once, by the
        ' ShowPLT call at the end.
        inh = True
        Call ResetSel()
        inh = False

        ' Both lists start in the unsorted state, so the first header click switches to ascending.
        SigOdr = 0
        SelOdr = 0

        ' The form is centred on MIRACLE_1 before ShowPLT, because the palette's first position is
        ' computed from this form's position.
        Me.Left = MIRACLE_1.Left + ((MIRACLE_1.Width - Me.Width) / 2)
        Me.Top = MIRACLE_1.Top + ((MIRACLE_1.Height - Me.Height) / 2)

        ' Opens the palette only when some signals are already selected.
        Call ShowPLT()
    End Sub
	
	''' <summary>
	''' The palette is owned by this form and is closed with it.
	''' </summary>
	Private Sub frmSigCol_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
		
		Call frmPalette.Close()
	End Sub
	
	''' <summary>
	''' Only a click on the header at index 2 sorts lvwSel; any other column is ignored.
	''' </summary>
	Private Sub lvwSel_ColumnClick(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.ColumnClickEventArgs) Handles lvwSel.ColumnClick
		Dim clm As System.Windows.Forms.ColumnHeader
		
		clm = lvwSel.Columns.Item(eventArgs.Column)
		If clm.Index <> 2 Then Exit Sub
		' Xor 1 alternates 0 and 1, which as a SortOrder means None and Ascending.
		SelOdr = SelOdr Xor 1
		lvwSel.Sorting = SelOdr
		lvwSel.Sort()
	End Sub
	
	''' <summary>
	''' Same toggle for lvwSig, reacting only to the header at index 1.
	''' </summary>
	Private Sub lvwSig_ColumnClick(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.ColumnClickEventArgs) Handles lvwSig.ColumnClick
		Dim clm As System.Windows.Forms.ColumnHeader
		
		clm = lvwSig.Columns.Item(eventArgs.Column)
		If clm.Index <> 1 Then Exit Sub
		SigOdr = SigOdr Xor 1
		lvwSig.Sorting = SigOdr
		lvwSig.Sort()
	End Sub
	
	''' <summary>
	''' Incremental search: each change scrolls lvwSig to the first row whose text starts with the
	''' typed text, including subitems.
	''' </summary>
	Private Sub txtSig_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtSig.TextChanged
		Dim li As System.Windows.Forms.ListViewItem
		
		On Error Resume Next
		
		If txtSig.Text = "" Then Exit Sub
		' FindItemWithText with isPrefixSearch True matches beginnings, so "CL" finds "CLK1" and
		' scrolls to it.
		li = lvwSig.FindItemWithText(txtSig.Text, True, 0, True)
		If li Is Nothing Then Exit Sub
		li.EnsureVisible()
		' Only an exact match, ignoring case, makes the row the focused item and moves focus to
		' the select button.
		If VB.UCase(li.Text) = VB.UCase(txtSig.Text) Then
			lvwSig.FocusedItem = li
			cmdMove(0).Focus()
		End If
	End Sub
	
	''' <summary>
	''' Selects all text on entry, so typing replaces the previous search.
	''' </summary>
	Private Sub txtSig_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtSig.Enter
		
		txtSig.SelectionStart = 0
		txtSig.SelectionLength = Len(txtSig.Text)
	End Sub
	
	''' <summary>
	''' Sets every caption and list header from localized resources; errors are skipped, so a
	''' failing assignment does not stop the rest.
	''' </summary>
	Private Sub frmSigCol_InitString()
		
        On Error Resume Next
		
		Me.Text = ResourcesGetString(7564)
		
		cmdOK.Text = ResourcesGetString(5884) '設定 OK(&O)
		cmdClose.Text = ResourcesGetString(6511) '閉じる(&C)
		
		lvwSig.Columns.Clear()
		' In ListView, a width of -2 sizes the column to its header and -1 to its longest item.
		lvwSig.Columns.Add(ResourcesGetString(7565), -2)

		lvwSel.Columns.Clear()
		lvwSel.Columns.Add(ResourcesGetString(7567), -1)
		lvwSel.Columns.Add(ResourcesGetString(7568), -2)
		
		Label1.Text = ResourcesGetString(7571)
        Label2.Text = ResourcesGetString(7572)

        Label3.Text = ResourcesGetString(7435)

        chkAll.Text = ResourcesGetString(7573)

        CMD1.Text = ResourcesGetString(8839) 'Get
		CMD2.Text = ResourcesGetString(8840) 'Save
        cmdErase.Text = ResourcesGetString(7183)
        ToolTip1.SetToolTip(cmdErase, ResourcesGetString(10105))

        'マーク枠　位置・サイズ'20130409
        XYFrm.Text = ResourcesGetString(9020)
        LbName0.Text = ResourcesGetString(6303)
        Opt1(0).Text = ResourcesGetString(9021)
        Opt1(1).Text = ResourcesGetString(9022)
        Opt2(0).Text = ResourcesGetString(8514)
        Opt2(1).Text = "SMD" & ResourcesGetString(6167)
        Opt2(2).Text = ResourcesGetString(9022)
        Lb1.Text = ResourcesGetString(9023)
        Lb2.Text = ResourcesGetString(9024)
        Lb5.Text = ResourcesGetString(4591)
        Lb6.Text = ResourcesGetString(6586)
        Lb7.Text = ResourcesGetString(9035)
        Lb8.Text = ResourcesGetString(5609)
        Chk1.Text = ResourcesGetString(9025)
        ToolTip1.SetToolTip(Chk1, ResourcesGetString(9026))

        ' LvwPart's columns come from the designer; indices 0-10 match the subitem layout
        ' DisPcol_TBL writes.
        LvwPart.Columns(0).Text = ResourcesGetString(7567)
        LvwPart.Columns(1).Text = ResourcesGetString(2525)
        LvwPart.Columns(2).Text = ResourcesGetString(5609)
        LvwPart.Columns(3).Text = ResourcesGetString(6303)
        LvwPart.Columns(4).Text = ResourcesGetString(9027)
        LvwPart.Columns(5).Text = ResourcesGetString(614)
        LvwPart.Columns(6).Text = ResourcesGetString(503)
        LvwPart.Columns(7).Text = ResourcesGetString(9028) & "X" & ResourcesGetString(9030)
        LvwPart.Columns(8).Text = ResourcesGetString(9028) & "Y" & ResourcesGetString(9030)
        LvwPart.Columns(9).Text = ResourcesGetString(9029) & "X" & ResourcesGetString(9030)
        LvwPart.Columns(10).Text = ResourcesGetString(9029) & "Y" & ResourcesGetString(9030)

        DispFrm.Text = ResourcesGetString(9031)
        Cmd3.Text = ResourcesGetString(9195)
        ToolTip1.SetToolTip(Cmd3, ResourcesGetString(9196))
        Cmd4.Text = ResourcesGetString(3665)
        ToolTip1.SetToolTip(Cmd4, ResourcesGetString(9197))
    End Sub

    '短絡設定値　取り込み
    Private Sub CMD1_Click(sender As Object, e As EventArgs) Handles CMD1.Click
        ' Loads a saved selection from an SCI file whose record 0 holds the count in col and whose
        ' records 1..count hold a signal name and colour. A name already in lvwSel has its glyph
        ' and colour updated. A name found in lvwSig is moved to lvwSel with that colour, and
        ' names in neither list are skipped. A file with count 0 shows a message and changes
        ' nothing.
        Dim li, lh As System.Windows.Forms.ListViewItem
        Dim cl() As System.Windows.Forms.ListViewItem
        Dim ComFileName As String
        Dim OpenFlg As Integer
        Dim L_Num, pnt, j As Integer
        Dim Num As Long
        Dim FlpD As New FileAccessor
        Dim sci() As SCInf = Nothing
        Dim dlg As New OpenFileDialogEX

        With dlg
            .DefaultExt = "SCI" ''拡張子
            .Filter = ResourcesGetString(8826) & "(*.SCI)|*.SCI"
            .FileName = ""
            .CheckFileExists = True         'ファイルの存在を保証
            .CheckPathExists = True         'パスの存在を保証
            .ReadOnlyChecked = False        '読み取り専用
            .Title = ResourcesGetString(8826) & ResourcesGetString(5920) 'オープン
            .InitialDirectory = GBR_DIR     'カレント
            ' Cancelling the dialog leaves both lists unchanged.
            If .ShowDialog() <> DialogResult.OK Then Exit Sub

            ComFileName = .FileName

            If Len(ComFileName) > 0 And (GetFileExists(ComFileName) = True) Then
                'リンクファイル名
                Call FlpD.GetAllData_Rec(ComFileName, sci)
                If sci(0).col > 0 Then

                    OpenFlg = 0
                    ' cl keeps the lvwSig items to remove, at most one per lvwSig row.
                    ReDim cl(lvwSig.Items.Count)

                    ' For each file record, pnt is set to 1 once the name is found in lvwSel, so
                    ' the lvwSig search is skipped.
                    For Num = 1 To sci(0).col
                        pnt = 0

                        For j = 0 To lvwSel.Items.Count - 1
                            lh = lvwSel.Items(j)
                            If lh.SubItems.Item(1).Text = sci(Num).SIG Then
                                ' White in the file means no colour: the row gets the empty glyph
                                ' and white text; any other colour gets the filled glyph.
                                If ColorTranslator.FromOle(sci(Num).col) <> Color.White Then
                                    If lh.Text = DefBox Then
                                        lh.Text = ColBox
                                    End If
                                    lh.ForeColor = ColorTranslator.FromOle(sci(Num).col)
                                Else
                                    If lh.Text = ColBox Then
                                        lh.Text = DefBox
                                    End If
                                    lh.ForeColor = Color.White
                                End If
                                pnt = 1
                                Exit For
                            End If
                        Next

                        '新規追加分
                        If pnt = 0 Then
                            ' Search lvwSig by exact name; the moved row copies the name and
                            ' SigTbl index the same way the move buttons do.
                            For j = 0 To lvwSig.Items.Count - 1
                                li = lvwSig.Items(j)
                                If li.Text = sci(Num).SIG Then
                                    L_Num = j
                                    '選択済み画面へ追加
                                    li = lvwSig.Items(L_Num)
                                    If ColorTranslator.FromOle(sci(Num).col) <> Color.White Then
                                        lh = lvwSel.Items.Add(ColBox)
                                    Else
                                        lh = lvwSel.Items.Add(DefBox)
                                    End If
                                    lh.SubItems.Add(li.Text)
                                    lh.SubItems.Add(li.SubItems.Item(1).Text)
                                    If ColorTranslator.FromOle(sci(Num).col) <> Color.White Then
                                        lh.ForeColor = ColorTranslator.FromOle(sci(Num).col)
                                    Else
                                        lh.ForeColor = Color.White
                                    End If
                                    lh.Selected = False
                                    ' Items are only collected here and removed after the loop, so
                                    ' lvwSig indices stay valid during the search.
                                    cl(OpenFlg) = li
                                    OpenFlg = OpenFlg + 1
                                    Exit For
                                End If
                            Next
                        End If
                    Next

                    '未選択ボックスから削除
                    If OpenFlg > 0 Then
                        ' Removal is by item reference, so the order does not matter; counts and
                        ' palette are refreshed only if something moved.
                        For Num = OpenFlg - 1 To 0 Step -1
                            lvwSig.Items.Remove(cl(Num))
                        Next
                        DisSigCnt()
                        ShowPLT()
                    End If

                Else
                    MsgBox(ResourcesGetString(8827), MsgBoxStyle.OkOnly, ResourcesGetString(1562))
                End If
            End If
        End With
    End Sub

    '短絡設定値　保存
    Private Sub CMD2_Click(sender As Object, e As EventArgs) Handles CMD2.Click
        ' Saves every lvwSel row as an SCI record (name, ForeColor as OLE colour) with the row
        ' count in record 0, the layout CMD1 reads back. An empty lvwSel shows a message and saves
        ' nothing.
        Dim ComFileName As String
        Dim li As ListViewItem
        Dim Num As Integer
        Dim FlpD As New FileAccessor
        Dim sci() As SCInf
        Dim dlg As New SaveFileDialogEX

        With dlg
            If lvwSel.Items.Count = 0 Then
                MsgBox(ResourcesGetString(8827), MsgBoxStyle.OkOnly, ResourcesGetString(1562))
                Exit Sub
            End If

            ' Slot 0 is the header, so n rows need n+1 records.
            ReDim sci(lvwSel.Items.Count)

            sci(0).col = lvwSel.Items.Count

            For Num = 1 To lvwSel.Items.Count
                li = lvwSel.Items(Num - 1)
                sci(Num).SIG = li.SubItems.Item(1).Text
                sci(Num).col = ColorTranslator.ToOle(li.ForeColor)
            Next

            .DefaultExt = "SCI" ''拡張子
            .Filter = ResourcesGetString(8826) & "(*.SCI)|*.SCI"
            .FileName = ""
            .CheckFileExists = False
            .CheckPathExists = True
            .InitialDirectory = GBR_DIR

            .Title = ResourcesGetString(8826) & ResourcesGetString(3051)

            ' Cancel leaves no file written.
            If .ShowDialog() <> DialogResult.OK Then
                Exit Sub
            End If

            ComFileName = .FileName

            If Len(ComFileName) > 0 Then
                ' An existing file is overwritten only after the user confirms.
                If GetFileExists(ComFileName) = True Then
                    '上書き確認
                    If MsgBox(GetFileName(ComFileName) & ResourcesGetString(1473) &
                    ResourcesGetString(2861), MsgBoxStyle.OkCancel, ResourcesGetString(2862)) = MsgBoxResult.Cancel Then Exit Sub
                End If
                FlpD.PutAllData(ComFileName, sci)
            End If
        End With

    End Sub

#Region "項目Button"

    ''' <summary>
    ''' Applies the edit frame to LvwPart. With several rows selected, only line width, mark and
    ''' mount flag are copied to each. With one row, the four frame values are checked and the start
    ''' and end coordinates are also written. It needs a loaded part name and at least one
    ''' selection, and ends by clearing the frame.
    ''' </summary>
    Private Sub Cmd11_0_Click(sender As Object, e As EventArgs) Handles Cmd11_0.Click
        Dim i, j, k, pnt As Integer
        Dim li As System.Windows.Forms.ListViewItem
        Dim sty As String
        Dim x(1), y(1) As Single

        ' LbName is filled only by selecting a row and cleared after each apply or cancel, so an
        ' empty name means nothing to apply.
        If Trim(LbName.Text) = "" Then Exit Sub

        i = 0 : pnt = 0

        ' This scan stops at the first selected row and leaves k on it; the single-selection
        ' branch later uses k as that row.
        For k = 0 To LvwPart.Items.Count - 1
            If LvwPart.Items(k).Selected Then
                pnt = 1
                Exit For
            End If
        Next

        If pnt = 0 Then Exit Sub

        i = 0
        ' Counts the selected rows to choose between the bulk and the single-row branch.
        For j = 0 To LvwPart.Items.Count - 1
            If LvwPart.Items(j).Selected Then
                i = i + 1
            End If
        Next

        If i > 1 Then
            'マーク枠　外形サイズ設定
            '複数選択時

            For k = 0 To LvwPart.Items.Count - 1
                ' Bulk edit keeps each row's coordinates and changes only the shared settings.
                If LvwPart.Items(k).Selected Then

                    li = LvwPart.Items(k)

                    li.SubItems(2).Text = Trim(LWCombo.Text) '線幅

                    If Trim(MarkCombo.Text) = Trim(ResourcesGetString(559)) Then
                        li.SubItems(1).Text = "" 'マーク
                    Else
                        li.SubItems(1).Text = Trim(MarkCombo.Text) 'マーク
                    End If

                    If Opt1(0).Checked Then
                        li.SubItems(4).Text = "○" '面実
                    Else
                        li.SubItems(4).Text = "" 'リード
                    End If

                End If
            Next
        Else
            '設定
            For i = 0 To 3

                ' Txt1(0..1) are the start X/Y and Txt1(2..3) the width/height; Val of an empty
                ' field is 0.
                sty = Trim(Txt1(i).Text)
                x(0) = Val(sty)

                ' Width and height must lie between 0.1 and 50 inclusive; a 0 or 60 shows a
                ' message and nothing is written.
                If i > 1 Then
                    If x(0) > 50 Then
                        MsgBox(ResourcesGetString(3227), MsgBoxStyle.OkOnly, ResourcesGetString(1562))
                        Exit Sub
                    ElseIf x(0) < 0.1 Then
                        MsgBox(ResourcesGetString(9015), MsgBoxStyle.OkOnly, ResourcesGetString(1562))
                        Exit Sub
                    End If
                Else
                    ' Start coordinates are checked only when the second Opt1 option is chosen,
                    ' and then must not fall below -50.
                    If Opt1(1).Checked = True AndAlso x(0) < -50 Then
                        MsgBox(ResourcesGetString(9016), MsgBoxStyle.OkOnly, ResourcesGetString(1562))
                        Exit Sub
                    End If
                End If

            Next

            ' k still points at the single selected row found by the first scan.
            li = LvwPart.Items(k)
            x(0) = Val(Txt1(0).Text) : y(0) = Val(Txt1(1).Text)
            x(1) = Val(Txt1(2).Text) : y(1) = Val(Txt1(3).Text)
            ' With Chk1 checked, the frame is centred on the part: width 4 and height 2 give a
            ' start of (-2, -1).
            If Chk1.Checked = True Then
                x(0) = -x(1) / 2
                y(0) = -y(1) / 2
            End If

            li.SubItems(2).Text = Trim(LWCombo.Text) '線幅

            If Trim(MarkCombo.Text) = Trim(ResourcesGetString(559)) Then
                li.SubItems(1).Text = "" 'マーク
            Else
                li.SubItems(1).Text = Trim(MarkCombo.Text) 'マーク
            End If
            If Opt1(0).Checked Then li.SubItems(4).Text = "○" Else li.SubItems(4).Text = "" '面実

            ' Columns 9-10 hold the end corner, start plus size: start (-2, -1) with size (4, 2)
            ' gives end (2.0, 1.0).
            li.SubItems(7).Text = Trim(Format(x(0), "0.0##"))
            li.SubItems(8).Text = Trim(Format(y(0), "0.0##"))
            li.SubItems(9).Text = Trim(Format(x(0) + x(1), "0.0##"))
            li.SubItems(10).Text = Trim(Format(y(0) + y(1), "0.0##"))
        End If

        ' Clearing the name and disabling the frame means the next apply needs a new row selection
        ' first.
        For i = 0 To 3
            Txt1(i).Text = ""
        Next i
        LbName.Text = ""
        XYFrm.Enabled = False

    End Sub

    ''' <summary>
    ''' Cancel for the edit frame: deselects all parts and clears the fields without writing to any
    ''' row.
    ''' </summary>
    Private Sub Cmd11_1_Click(sender As Object, e As EventArgs) Handles Cmd11_1.Click
        Dim i As Integer

        For i = 0 To LvwPart.Items.Count - 1
            If LvwPart.Items(i).Selected = True Then
                LvwPart.Items(i).Selected = False
            End If
        Next

        For i = 0 To 3
            Txt1(i).Text = "" 'マーク枠
        Next i
        LbName.Text = ""

        XYFrm.Enabled = False

    End Sub

    ''' <summary>
    ''' The four GotFocus handlers forward to the shared handler with the box index.
    ''' </summary>
    Private Sub Txt1_0_GotFocus(sender As Object, e As EventArgs) Handles Txt1_0.GotFocus
        Txt1_GotFocus(sender, e, 0)
    End Sub

    Private Sub Txt1_1_GotFocus(sender As Object, e As EventArgs) Handles Txt1_1.GotFocus
        Txt1_GotFocus(sender, e, 1)
    End Sub

    Private Sub Txt1_2_GotFocus(sender As Object, e As EventArgs) Handles Txt1_2.GotFocus
        Txt1_GotFocus(sender, e, 2)
    End Sub

    Private Sub Txt1_3_GotFocus(sender As Object, e As EventArgs) Handles Txt1_3.GotFocus
        Txt1_GotFocus(sender, e, 3)
    End Sub

    ''' <summary>
    ''' Selects the whole text, so a typed value replaces the old one.
    ''' </summary>
    Private Sub Txt1_GotFocus(eventSender As Object, eventArgs As System.EventArgs, Index As Short)

        Txt1(Index).SelectionStart = 0
        Txt1(Index).SelectionLength = Len(Txt1(Index).Text)

    End Sub

    ''' <summary>
    ''' The four KeyPress handlers forward to the shared filter with the box index.
    ''' </summary>
    Private Sub Txt1_0_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles Txt1_0.KeyPress
        Txt1_KeyPress(sender, e, 0)
    End Sub

    Private Sub Txt1_1_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles Txt1_1.KeyPress
        Txt1_KeyPress(sender, e, 1)
    End Sub

    Private Sub Txt1_2_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles Txt1_2.KeyPress
        Txt1_KeyPress(sender, e, 2)
    End Sub

    Private Sub Txt1_3_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles Txt1_3.KeyPress
        Txt1_KeyPress(sender, e, 3)
    End Sub

    ''' <summary>
    ''' Filters frame input to digits, '.', '-', backspace and Enter; any other key is replaced by
    ''' character 0. Enter moves focus to the next box and, from the last box, to CMD1.
    ''' </summary>
    Private Sub Txt1_KeyPress(eventSender As Object, eventArgs As System.Windows.Forms.KeyPressEventArgs, Index As Short)
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        Dim i As Short
        Dim x(1), y(1) As Single

        ' The minus sign is refused in the size boxes (index 2 and 3), since sizes cannot be
        ' negative.
        If Index > 1 And KeyAscii = 45 Then
            eventArgs.KeyChar = ChrW(0)
            Exit Sub
        End If

        ' '-' (45) and '.' (46) are accepted in the remaining boxes without further checks.
        If KeyAscii = 45 Or KeyAscii = 46 Then Exit Sub

        ' Keys below '0' (48) other than backspace, Enter and 16 are rejected; keys above '9' (57)
        ' are rejected next.
        If (KeyAscii <> 8) And (KeyAscii <> 13) And (KeyAscii <> 16) And (KeyAscii < 48) Then
            eventArgs.KeyChar = ChrW(0)
            Exit Sub
        End If

        If KeyAscii > 57 Then
            eventArgs.KeyChar = ChrW(0)
            Exit Sub
        End If

        ' Enter advances focus rather than being entered into the box.
        If KeyAscii = 13 Then
            KeyAscii = 0
            i = Index
            ' Leaving a size box with Chk1 checked recomputes the centred start: a width of 3
            ' gives a start X of -1.5.
            If i = 2 Or i = 3 Then
                If Chk1.Checked = True Then
                    '枠サイズ
                    x(0) = -(Val(Txt1(2).Text)) / 2
                    y(0) = -(Val(Txt1(3).Text)) / 2
                    Txt1(0).Text = Trim(Format(x(0), "0.0##"))
                    Txt1(1).Text = Trim(Format(y(0), "0.0##"))
                End If
            End If
            If i = 3 Then
                CMD1.Focus()
            Else
                i = i + 1
                Txt1(i).Focus()
            End If
            Exit Sub
        End If
    End Sub

#End Region

    ''' <summary>
    ''' In parts mode, after confirmation, deletes Mount_SYS.MNT under SYS_DIR and nothing else. In
    ''' signal mode, after confirmation, clears SEL for every signal, redraws, resets each signal
    ''' with ReDimRpt(-1, False), and rebuilds lvwSig with all signals and lvwSel empty.
    ''' </summary>
    Private Sub cmdErase_Click(sender As Object, e As EventArgs) Handles cmdErase.Click
        Dim li, ln As System.Windows.Forms.ListViewItem
        Dim sig As SigInf
        Dim n As Integer
        Dim L_Num As Long
        Dim stsp As String

        ' Parts mode only removes the shared mount file; PcolTbl and LvwPart are left as they are.
        If wx(13) = 105 Then

            If MsgBox(ResourcesGetString(10106), MsgBoxStyle.OkCancel, ResourcesGetString(569)) = MsgBoxResult.Cancel Then Exit Sub
            stsp = SYS_DIR & "Mount_SYS.MNT"
            Call FileDelete(stsp)
            Exit Sub
        End If

        If MsgBox(ResourcesGetString(8786), MsgBoxStyle.OkCancel, ResourcesGetString(3669)) = MsgBoxResult.Cancel Then Exit Sub

        ' Both lists are emptied first and refilled below from SigTbl, all signals unselected.
        lvwSig.Items.Clear()
        lvwSel.Items.Clear()
        ' SigTbl(0).col is the count, so records 1..count are written back with SEL 0.
        For L_Num = 1 To SigTbl(0).col
            sig = SigTbl(L_Num)
            sig.SEL = 0

            DataSet.ActiveBoardFile.Signal.SetAt(L_Num, sig)
        Next

        ' Colours and the screen are refreshed before the second pass resets each signal.
        Call Disp_Color_Call(-1)

        '20130416 ---------------------------------------------------------------------------------[
        REDRAW_LOCK_SW = 1
        ' REDRAW_LOCK_SW is 1 only for this REDRAW_WIN call, as in cmdOK.
        Call REDRAW_WIN()
        REDRAW_LOCK_SW = 0
        '20130416 ---------------------------------------------------------------------------------]

        For L_Num = 1 To SigTbl(0).col
            ' Second pass: each signal is reset with ReDimRpt and stored again, and its row is
            ' added to lvwSig with its index.
            sig = SigTbl(L_Num)
            ' The arguments (-1, False) are passed through to SigInf.ReDimRpt unchanged.
            sig.ReDimRpt(-1, False) '初期化
            DataSet.ActiveBoardFile.Signal.SetAt(L_Num, sig)

            li = lvwSig.Items.Add(SigTbl(L_Num).SIG)

            If li.SubItems.Count > 1 Then
                li.SubItems(1).Text = CStr(L_Num)
            Else
                li.SubItems.Insert(1, New System.Windows.Forms.ListViewItem.ListViewSubItem(Nothing, CStr(L_Num)))
            End If
        Next

        DisSigCnt()

        ' inh keeps ResetSel from reopening the palette, which is closed on the next lines anyway.
        inh = True
        Call ResetSel()
        inh = False

        Call frmPalette.Close()
        Call SetConduction(1)

    End Sub
	
	''' <summary>
	''' Loads the selected part into the edit frame: mark, line width, name and mount option, then
	''' the start corner and a size computed as end minus start. With several rows selected, the
	''' last one's values remain in the fields.
	''' </summary>
	Private Sub LvwPart_SelectedIndexChanged(sender As Object, e As EventArgs) Handles LvwPart.SelectedIndexChanged
		Dim i, pnt As Integer
		Dim li As System.Windows.Forms.ListViewItem
		Dim x(1), y(1) As Single
		
		'部品項目選択時
		For i = 0 To LvwPart.Items.Count - 1
			' An empty mark is shown as the "none" label, the same label Cmd11_0 turns back into
			' an empty mark.
			If LvwPart.Items(i).Selected = True Then
				li = LvwPart.Items(i)
				If Trim(li.SubItems(1).Text) = "" Then
					MarkCombo.Text = ResourcesGetString(559)
				Else
					MarkCombo.Text = li.SubItems(1).Text 'マーク
				End If
				LWCombo.Text = li.SubItems(2).Text '線幅
				LbName.Text = li.SubItems(3).Text
				
				' "○" in the mount column selects the first Opt1 option with centring on and the
				' start boxes disabled; otherwise the start boxes can be edited.
				If li.SubItems(4).Text = "○" Then
					'面実
					Opt1(0).Checked = True
					Chk1.Checked = True
                    Txt1(0).Enabled = False : Txt1(1).Enabled = False
				Else
					'リード
					Opt1(1).Checked = True
					Chk1.Checked = False
                    Txt1(0).Enabled = True : Txt1(1).Enabled = True
				End If
				
				' Columns 7-8 are the start corner; the size fields are derived, because the row
				' stores only the corners.
				Txt1(0).Text = li.SubItems(7).Text
				Txt1(1).Text = li.SubItems(8).Text
				
				x(0) = Val(Txt1(0).Text) : y(0) = Val(Txt1(1).Text)
				x(1) = Val(li.SubItems(9).Text) : y(1) = Val(li.SubItems(10).Text)
				' Size is end minus start: start (-2, -1) and end (2, 1) show as width "4.0" and
				' height "2.0".
				Txt1(2).Text = Format(x(1) - x(0), "0.0##")
				Txt1(3).Text = Format(y(1) - y(0), "0.0##")
			End If
		Next i
		' The frame is enabled even when the event reports no selected row.
		XYFrm.Enabled = True
	End Sub
	
	''' <summary>
	''' Choosing a line width returns focus to the part list.
	''' </summary>
	Private Sub LWCombo_SelectedIndexChanged(sender As Object, e As EventArgs) Handles LWCombo.SelectedIndexChanged
		LvwPart.Focus()
	End Sub
	
	''' <summary>
	''' Choosing a mark returns focus to the part list.
	''' </summary>
	Private Sub MarkCombo_SelectedIndexChanged(sender As Object, e As EventArgs) Handles MarkCombo.SelectedIndexChanged
		LvwPart.Focus()
	End Sub
	
	''' <summary>
	''' The first Opt1 option turns centring on; Cmd11_0 then derives the start from the size.
	''' </summary>
	Private Sub Opt1_0_CheckedChanged(sender As Object, e As EventArgs) Handles Opt1_0.CheckedChanged
		Chk1.Checked = True
		LvwPart.Focus()
	End Sub
	
	''' <summary>
	''' The second Opt1 option turns centring off, so the start coordinates are entered by hand.
	''' </summary>
	Private Sub Opt1_1_CheckedChanged(sender As Object, e As EventArgs) Handles Opt1_1.CheckedChanged
		Chk1.Checked = False
		LvwPart.Focus()
	End Sub
	
	'部品色設定（部品がマウントしてある場合）復元確認
	Private Sub Cmd3_Click(sender As Object, e As EventArgs) Handles Cmd3.Click
		' Restores part settings from Mount_SYS.MNT under SYS_DIR. Record 1 is a header whose PSYU
		' must be 1 and whose col holds the count; records 2..count+1 are parts. Every PcolTbl
		' part whose trimmed name matches a stored part is replaced by the whole stored record,
		' then the list is redrawn. When nothing matches, or the header is invalid, a message is
		' shown.
		Dim i, j As Long
        Dim RocFlg As Byte
        Dim acc As New FileAccessor
		Dim PcolTbl1() As PartsCol
		Dim MBCol As New PartsCol
		Dim MNTFileName As String
		Dim colcount As Long

        ' A one-slot array gives a record whose Len is used as the size of one record.
        ReDim PcolTbl1(0)
        PcolTbl1(0).Initialize()

        '20130416 -------------------------------------------------[
        If PcolTbl(0).col = 0 Then
            Exit Sub
        End If
        '20130416 -------------------------------------------------]

        MNTFileName = SYS_DIR & "Mount_SYS.MNT"
		' A file no larger than one record cannot hold any part, so it is treated as empty and
		' colcount stays 0.
		If GetFileSize(MNTFileName, -1) > Len(PcolTbl1(0)) Then
            Call acc.Open(MNTFileName)
            Call acc.GetData(MBCol, 1)
            ' A header without PSYU 1 makes the file unusable: it is closed, deleted, and the user
            ' is told.
            If MBCol.PSYU <> 1 Then
                Call acc.Close()
                Call FileDelete(MNTFileName)
                Call MsgBox(ResourcesGetString(2836), MsgBoxStyle.OkOnly, ResourcesGetString(1562))
                Exit Sub
            End If

            ' The header goes to slot 0, so stored part i sits in slot i, read from record i+1.
            PcolTbl1(0) = MBCol

            colcount = PcolTbl1(0).col
            For i = 1 To colcount
                ReDim Preserve PcolTbl1(i)
                Call acc.GetData(MBCol, i + 1)
                PcolTbl1(i) = MBCol
            Next

            Call acc.Close()
        Else
            colcount = 0
        End If

        ' RocFlg becomes 1 on the first name match; the inner loop stops at the first stored part
        ' with that name.
        RocFlg = 0
        For i = 1 To PcolTbl(0).col
            For j = 1 To colcount
                If Trim(PcolTbl(i).pnm) = Trim(PcolTbl1(j).pnm) Then
                    PcolTbl(i) = PcolTbl1(j)
                    RocFlg = 1 '同じデータあり
                    Exit For
                End If
            Next
        Next

        ' The temporary table is cut back to one slot once the matches are copied.
        ReDim PcolTbl1(0)

        ' Only after a match is the list rebuilt, the window redrawn and TFDT_UPDATE_SW(0) set.
        If RocFlg <> 0 Then
            Call DisPcol_TBL()
            Call REDRAW_WIN()
            TFDT_UPDATE_SW(0) = 1
        Else
            Call MsgBox(ResourcesGetString(2836), MsgBoxStyle.OkOnly, ResourcesGetString(1562))
        End If


    End Sub
	
	'//部品色設定（部品がマウントしてない場合）
	Private Sub Cmd4_Click(sender As Object, e As EventArgs) Handles Cmd4.Click
		' Merges the current parts into Mount_SYS.MNT. Slot 0 of MntTbl is the header (PSYU 1, col
		' = count). A part whose trimmed name is already stored replaces that entry; any other
		' part is appended. When entries were added, the table is sorted by name, and the file is
		' rewritten.
		Dim i, j As Long
		Dim acc As New FileAccessor
		Dim MNTFileName As String
		Dim colcount As Long
		Dim MntTbl() As PartsCol
		
		'20130416---------------------------------------------[
		If PcolTbl(0).col = 0 Then
            Exit Sub
        End If

        ' Starts with an empty table that has a valid header, used when no usable file exists.
        ReDim Preserve MntTbl(0)
		MntTbl(0).Initialize()
		MntTbl(0).PSYU = 1

        MNTFileName = SYS_DIR & "Mount_SYS.MNT"

        ' The file is read only if it is larger than one record; otherwise the empty table is
        ' kept.
        If GetFileSize(MNTFileName, -1) > Len(MntTbl(0)) Then

            Call acc.GetAllData(MNTFileName, MntTbl)

            ' A loaded header without PSYU 1 is treated as an empty table: the marker is reset and
            ' the count set to 0.
            If MntTbl(0).PSYU <> 1 Then
                MntTbl(0).PSYU = 1
                MntTbl(0).col = 0
            End If
        End If

        ' colcount grows as parts are appended while MntTbl(0).col keeps the old count, which
        ' later tells whether anything was added.
        colcount = MntTbl(0).col '20130416

        For i = 1 To PcolTbl(0).col
            For j = 1 To colcount
                ' On a name match the stored entry is overwritten and the GoTo skips the append
                ' for that part.
                If Trim(PcolTbl(i).pnm) = Trim(MntTbl(j).pnm) Then
                    MntTbl(j) = PcolTbl(i)
                    GoTo 100
                End If
            Next j
            ' New part: the table grows by one slot, keeping existing entries, and the part goes
            ' at the end.
            colcount = colcount + 1

            ReDim Preserve MntTbl(CInt(colcount))

            MntTbl(colcount) = PcolTbl(i)
100:
        Next

        ' The old file is deleted before writing, so the new table fully replaces it.
        MNTFileName = SYS_DIR & "Mount_SYS.MNT"
        FileDelete(MNTFileName)

        ' Sorting is needed only if entries were appended; replacements keep the existing order.
        If MntTbl(0).col < colcount Then

            Dim tmp As PartsCol
            Dim k As Long
' Bubble sort that restarts from the first entry after every swap and finishes once a full pass
' makes no swap: B, A, C swaps to A, B, C, and the next pass finds nothing to swap.
Retry1:
            For k = 1 To colcount - 1

                ' Names are compared as trimmed strings, so the order is by string comparison, not
                ' numeric; "R10" sorts before "R2".
                If Trim(MntTbl(k).pnm) > Trim(MntTbl(k + 1).pnm) Then
                    tmp = MntTbl(k) 'swap
                    MntTbl(k) = MntTbl(k + 1)
                    MntTbl(k + 1) = tmp
                    GoTo Retry1
                End If

            Next k
        End If

        ' The header count is set last, after sorting, so it matches the entries written.
        MntTbl(0).col = CInt(colcount)
        acc.PutAllData(MNTFileName, MntTbl)

        ' The confirmation is shown after PutAllData returns.
        MsgBox(ResourcesGetString(10104), MsgBoxStyle.OkOnly, ResourcesGetString(569))

    End Sub
	
	'//追加マーク枠 
	Private Sub Chk1_Click(sender As Object, e As EventArgs) Handles Chk1.Click
		' With centring on, the start boxes are disabled because the start is derived from the
		' size.
		If Chk1.Checked = True Then
            Txt1(0).Enabled = False : Txt1(1).Enabled = False
		Else
            Txt1(0).Enabled = True : Txt1(1).Enabled = True
		End If
	End Sub
	
	''' <summary>
	''' The first Opt1 option always disables manual start coordinates.
	''' </summary>
	Private Sub Opt1_0_Click(sender As Object, e As EventArgs) Handles Opt1_0.Click
		Txt1(0).Enabled = False : Txt1(1).Enabled = False
	End Sub
	
	''' <summary>
	''' The second Opt1 option enables the start coordinate boxes.
	''' </summary>
	Private Sub Opt1_1_Click(sender As Object, e As EventArgs) Handles Opt1_1.Click
		Txt1(0).Enabled = True : Txt1(1).Enabled = True
	End Sub
End Class
