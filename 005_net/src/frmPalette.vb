' Manages a 32-swatch colour palette window. The colours live in FILE_LYOUT.PLTF as records of 16
' R/G/B/D entries and are saved to System.PLT under SYS_DIR. On load the form lays out its swatch
' array, reads the file through GetPalette if no records are held yet, and paints the swatches
' with RestorePalette. A left click passes the chosen colour to Netmain and closes the form. A
' right click opens a colour dialog, then writes the edited swatches back through SavePalette and
' PutPalette. GetDefaultColor works without showing the form.
Option Strict Off
Option Explicit On
Imports Common
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Friend Class frmPalette
	Inherits System.Windows.Forms.Form
	'// カラーパレット
	Private Const PALETTE_RECODE As Integer = 2
	''' <summary>
	''' Scratch table that DefaultColorSetting fills with one record's 16 default colours before
	''' ColorSetting copies them into PLTF.
	''' </summary>
	Private Default_Color(15) As System.Drawing.Color
	
	Function GetDefaultColor() As Integer
		'// デフォルト背景色取得
		If FILE_LYOUT.nPLTF = 0 Then GetPalette()
		GetDefaultColor = RGB(FILE_LYOUT.PLTF(0).R(0), FILE_LYOUT.PLTF(0).G(0), FILE_LYOUT.PLTF(0).B(0))
	End Function

    Sub GetPalette()
        '// パレットファイル取得
        Call ReDim_UTILITY.DoReDim(FILE_LYOUT.PLTF, 0, False)
        Dim mFile As String = SYS_DIR & "System.PLT"
        If GetFileExists(mFile) = True Then
            ' The record count is the file size divided by the byte length of one record; for
            ' example, a file holding exactly two records gives nPLTF = 2.
            FILE_LYOUT.nPLTF = GetFileSize(mFile, -1) / Len(FILE_LYOUT.PLTF(0))
            Call ReDim_UTILITY.DoReDim(FILE_LYOUT.PLTF, FILE_LYOUT.nPLTF - 1, False)
            Call BinaryGet(mFile, FILE_LYOUT.PLTF)
            ' A short file (0 or 1 record) is padded up to PALETTE_RECODE records; ColorSetting
            ' overwrites only the records from the old count onward.
            If FILE_LYOUT.nPLTF < PALETTE_RECODE Then
                Call ReDim_UTILITY.DoReDim(True, FILE_LYOUT.PLTF, PALETTE_RECODE - 1)
                Call ColorSetting(FILE_LYOUT.nPLTF)
                FILE_LYOUT.nPLTF = PALETTE_RECODE
            End If
        Else
            ' With no file, both records come from the defaults; nothing is written to disk until
            ' a swatch is edited.
            Call ReDim_UTILITY.DoReDim(FILE_LYOUT.PLTF, PALETTE_RECODE - 1, False)
            Call ColorSetting(0)
            FILE_LYOUT.nPLTF = PALETTE_RECODE
        End If
    End Sub

	''' <summary>
	''' Fills records index to PALETTE_RECODE-1 with default colours, loading one
	''' DefaultColorSetting table per record and zeroing each D entry.
	''' </summary>
	Private Sub ColorSetting(ByVal index As Integer)
		Dim iIndex As Integer
        For iIndex = index To PALETTE_RECODE - 1
            DefaultColorSetting(iIndex)
            Dim iCol As Integer
            For iCol = 0 To 15
                Default_Color(iIndex) = Default_Color(iIndex Mod 16)
            Next iCol
            For iCol = 0 To 15
                FILE_LYOUT.PLTF(iIndex).R(iCol) = Default_Color(iCol).R
                FILE_LYOUT.PLTF(iIndex).G(iCol) = Default_Color(iCol).G
                FILE_LYOUT.PLTF(iIndex).B(iCol) = Default_Color(iCol).B
                FILE_LYOUT.PLTF(iIndex).D(iCol) = 0
            Next iCol
        Next iIndex
    End Sub
	
	''' <summary>
	''' Record 0 gets a bright set and record 1 a darker set; any other index leaves Default_Color
	''' as it was.
	''' </summary>
	Private Sub DefaultColorSetting(ByVal index As Integer)
		Select Case index
			Case 0
                Default_Color(0) = System.Drawing.Color.Olive
                Default_Color(1) = System.Drawing.Color.Red
                Default_Color(2) = System.Drawing.Color.Green
                Default_Color(3) = System.Drawing.Color.Yellow
                Default_Color(4) = System.Drawing.Color.Blue
                Default_Color(5) = System.Drawing.Color.Magenta
                Default_Color(6) = System.Drawing.Color.Cyan
                Default_Color(7) = System.Drawing.Color.FromArgb(255, 255, 255)
                Default_Color(8) = System.Drawing.Color.FromArgb(0, 255, 160)
                Default_Color(9) = System.Drawing.Color.Pink
                Default_Color(10) = System.Drawing.Color.DarkGreen
                Default_Color(11) = System.Drawing.Color.Orange
                Default_Color(12) = System.Drawing.Color.FromArgb(32, 96, 128)
                Default_Color(13) = System.Drawing.Color.Gray
                Default_Color(14) = System.Drawing.Color.DeepSkyBlue
                Default_Color(15) = System.Drawing.Color.DarkGray
			Case 1
				Default_Color(0) = IntRBGtoColor(64, 64, 0)
                Default_Color(1) = IntRBGtoColor(204, 0, 102)
                Default_Color(2) = IntRBGtoColor(0, 81, 20)
                Default_Color(3) = IntRBGtoColor(168, 168, 0)
                Default_Color(4) = IntRBGtoColor(0, 0, 94)
                Default_Color(5) = IntRBGtoColor(125, 0, 125)
                Default_Color(6) = IntRBGtoColor(0, 151, 151)
                Default_Color(7) = IntRBGtoColor(55, 36, 36)
                Default_Color(8) = IntRBGtoColor(0, 166, 104)
                Default_Color(9) = IntRBGtoColor(128, 0, 0)
                Default_Color(10) = IntRBGtoColor(0, 43, 11)
                Default_Color(11) = IntRBGtoColor(183, 137, 0)
                Default_Color(12) = IntRBGtoColor(16, 48, 63)
                Default_Color(13) = IntRBGtoColor(72, 72, 72)
                Default_Color(14) = IntRBGtoColor(0, 109, 162)
                Default_Color(15) = IntRBGtoColor(45, 45, 45)
		End Select
	End Sub
	
	''' <summary>
	''' The Byte parameters limit each channel to 0..255, and FromArgb with three values gives a
	''' fully opaque colour.
	''' </summary>
	Private Function IntRBGtoColor(ByVal r As Byte, ByVal g As Byte, ByVal b As Byte) As System.Drawing.Color
		IntRBGtoColor = System.Drawing.Color.FromArgb(r, g, b)
    End Function

    ''' <summary>
    ''' Writes the whole PLTF array to the same System.PLT file that GetPalette reads.
    ''' </summary>
    Private Sub PutPalette()
        '// パレットファイルセーブ
        Dim mFile As String = SYS_DIR & "System.PLT"
        Call BinaryPut(mFile, FILE_LYOUT.PLTF)

    End Sub
	
	''' <summary>
	''' Opens the colour dialog preset to the OLE colour CL and returns the pick as an OLE colour;
	''' Cancel or any runtime error returns CL unchanged, which the caller treats as no edit.
	''' </summary>
	Private Function GetColor(ByRef CL As Integer) As Integer
		On Error GoTo L0
		Dim PrevColor As Integer
		PrevColor = CL
		cdlColorColor.Color = System.Drawing.ColorTranslator.FromOle(CL)
        If cdlColorColor.ShowDialog() = System.Windows.Forms.DialogResult.Cancel Then
            GetColor = PrevColor
            Exit Function
        End If
        GetColor = System.Drawing.ColorTranslator.ToOle(cdlColorColor.Color)
		Exit Function
L0:
		GetColor = PrevColor
	End Function
	
	''' <summary>
	''' Paints each swatch from PLTF through PaletteRGB; the swatch number is entry + record × 16,
	''' so record 1, entry 3 lands on c(19).
	''' </summary>
	Private Sub RestorePalette(ByRef id As Short)
		Dim col_id As Short
        Dim iRecord As Short
        For iRecord = 0 To PALETTE_RECODE - 1
            Dim iIndex As Short
            For iIndex = 0 To 15
                col_id = iIndex + (iRecord * 16)
                c(CShort(col_id)).BackColor = System.Drawing.ColorTranslator.FromOle(PaletteRGB(RGB(FILE_LYOUT.PLTF(iRecord).R(iIndex), FILE_LYOUT.PLTF(iRecord).G(iIndex), FILE_LYOUT.PLTF(iRecord).B(iIndex))))
            Next iIndex
        Next iRecord
		
	End Sub
	
	''' <summary>
	''' Reverses RestorePalette with the same index mapping: copies each swatch's BackColor channels
	''' into PLTF and zeroes D.
	''' </summary>
	Private Sub SavePalette(ByRef id As Short)
		Dim col_id As Short
        Dim iRecord As Short
        For iRecord = 0 To PALETTE_RECODE - 1
            Dim iIndex As Short
            For iIndex = 0 To 15
                col_id = iIndex + (iRecord * 16)
                FILE_LYOUT.PLTF(iRecord).R(iIndex) = c(CShort(col_id)).BackColor.R
                FILE_LYOUT.PLTF(iRecord).G(iIndex) = c(CShort(col_id)).BackColor.G
                FILE_LYOUT.PLTF(iRecord).B(iIndex) = c(CShort(col_id)).BackColor.B
                FILE_LYOUT.PLTF(iRecord).D(iIndex) = 0
            Next iIndex
        Next iRecord
		
	End Sub
	
	Private Sub c_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles c.MouseDown
        ' Integer division turns MouseButtons values into VB6 button codes: Left (&H100000)
        ' becomes 1 and Right (&H200000) becomes 2.
        Dim Button As Short = eventArgs.Button \ &H100000
        Dim Shift As Short = System.Windows.Forms.Control.ModifierKeys \ &H10000
		Dim index As Short = c.GetIndex(eventSender)
		Dim CL As Integer
		Select Case Button
			Case VB6.MouseButtonConstants.LeftButton
				' On a left click, the selected colour goes to W_COL as an OLE value and to
				' Netmain's line and option before the form closes.
				W_COL = System.Drawing.ColorTranslator.ToOle(c(index).BackColor)
				Netmain._Line12_0.BorderColor = c(index).BackColor
				Netmain._Opt1_12.Checked = True
				Me.Close()
			Case VB6.MouseButtonConstants.RightButton
				' A right click edits the swatch unless Palette_Mode is set.
				If Palette_Mode Then Exit Sub
				Call cw.SendToBack()
				Call Sleep(200)
				' Places cw 2 pixels up and left of the swatch so it frames that swatch while the
				' dialog is open.
				cw.Top = c(index).Top - 2
				cw.Left = c(index).Left - 2
				cw.Visible = True
				' The &HFFFFFF mask keeps only the red, green and blue bytes of the OLE value, the
				' same form used in the comparison below.
				CL = GetColor(System.Drawing.ColorTranslator.ToOle(c(index).BackColor) And &HFFFFFF)
				cw.Visible = False
				' Only a changed colour is stored; the swatch is updated first because SavePalette
				' reads every swatch back into PLTF before PutPalette writes the file.
				If CL <> (System.Drawing.ColorTranslator.ToOle(c(index).BackColor) And &HFFFFFF) Then
					c(index).BackColor = System.Drawing.ColorTranslator.FromOle(PaletteRGB(CL))
					Call SavePalette(0)
					Call PutPalette()
				End If
		End Select
	End Sub
	
    Private Sub frmPalette_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        '===========================
        Call Me.frmPalette_InitString()
        '===========================
        Call SetCharset(Me)
        ' Slot 37 of mini_win_ON is 1 while this form is open and is reset to 0 in FormClosed.
        mini_win_ON(37) = 1
        Dim i As Short
        Dim X0, y0, X1, y1 As Long
        Dim ColNo As Short
        Dim ColMax As Short
        ColNo = Int(8.5)
        ColMax = 8
        ' Loads swatches 1 to 31 in rows of ColMax = 8 with 4-pixel gaps; when i Mod 8 is 0 (8,
        ' 16, 24), the swatch starts a new row under the previous one at c(0)'s left edge, giving
        ' a 4 × 8 grid.
        For i = 1 To 31
            c.Load(i)
            c(i).Visible = True
            If (i Mod ColMax) = 0 Then
                c(i).Top = c(CShort(i - 1)).Bottom + 4
                c(i).Left = c(0).Left
            Else
                c(i).Top = c(CShort(i - 1)).Top
                c(i).Left = c(CShort(i - 1)).Right + 4
            End If
        Next i
        ' After the loop i is 32, so c(31), the bottom-right swatch, sets the client size plus a
        ' 4-pixel margin.
        x1 = c(CShort(i - 1)).Right + 4
        y1 = c(CShort(i - 1)).Bottom + 4
        Me.ClientSize = New System.Drawing.Size(x1, y1)
        ' X0 and y0 are never assigned, so the form is placed at (0, 0).
        Me.Location = New System.Drawing.Point(X0, y0)
        ' The palette must be loaded before RestorePalette reads both records.
        If FILE_LYOUT.nPLTF = 0 Then GetPalette()
        Call RestorePalette(0)
    End Sub
	
    Private Sub frmPalette_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

    End Sub
	
	Private Sub frmPalette_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
		Dim i As Short
		' Unloads only the swatches loaded at runtime; c(0) stays with the form.
		For i = 1 To 31
			c.Unload(i)
		Next i
		mini_win_ON(37) = 0
	End Sub
	
    '===================================================================================================
    Private Sub frmPalette_InitString()
        Me.Text = ResourcesGetString(1762)  'カラーパレット
    End Sub
    '===================================================================================================


End Class
