' Keeps a two-bank palette of 16 colours each, shows all 32 as clickable swatches, and hands a
' picked colour to whichever window opened it. The palette lives in the shared PLTF array, with
' nPLTF as its loaded count. GetPalette fills PLTF from System.PLT in the system directory, or
' from built-in defaults, the first time it is needed. RestorePalette copies PLTF into the
' swatches. SavePalette copies the swatches back into PLTF, and PutPalette writes PLTF to disk.
' The value of DD_Data_MODULE.wx(13) picks both where the form is placed and where a left-clicked
' colour is sent.
Imports Common
Imports DataSetLibrary.FilePackage

Friend Class frmPalette
	Inherits System.Windows.Forms.Form
    Const PALETTE_RECODE As Integer = 2
    ''' <summary>
    ''' Scratch table of 16 colours, refilled by DefaultColorSetting each time one bank is rebuilt.
    ''' </summary>
    Dim Default_Color(15) As System.Drawing.Color

    ''' <summary>
    ''' Loads the palette on first use, then returns entry 0 of bank 0 as a Visual Basic RGB
    ''' integer. With no palette file that entry is Olive (128,128,0), giving 128 + 128*256 = 32896.
    ''' </summary>
    Function GetDefaultColor() As Integer
        If nPLTF = 0 Then
            GetPalette()
        End If
        GetDefaultColor = RGB(CInt(PLTF(0).r(0)), CInt(PLTF(0).g(0)), CInt(PLTF(0).b(0)))
    End Function
    '***********************************************
    '   パレットファイルのLOAD
    '***********************************************
    Sub GetPalette()
        Dim FileLyout1 As FileAccessor
        Dim pFName As String

        ' Empties PLTF first, so a failed or missing file never leaves records from an earlier
        ' load.
        ReDim_UTILITY.DoReDim(PLTF, 0, False)

        pFName = PathUtility.SYS_DIR & "System.PLT"

        If FileUtility.GetFileExists(pFName) Then
            ' Record count is file size divided by the size of one PLTF record, as Len reports it.
            nPLTF = FileUtility.GetFileSize(pFName, -1) / Len(PLTF(0))
            ReDim_UTILITY.DoReDim(PLTF, nPLTF - 1, False)

            FileLyout1 = New FileAccessor
            FileLyout1.GetAllData(pFName, PLTF)

            ' Every caller reads banks 0 and 1, so a file with fewer than two records gets its
            ' missing banks filled with defaults and the count is forced to 2.
            If nPLTF < 2 Then
                ReDim_UTILITY.DoReDim(True, PLTF, 1)
                ' Starting at nPLTF means records already read from the file are kept. With one
                ' record, only bank 1 is rebuilt.
                ColorSetting(nPLTF)
                nPLTF = 2
            End If
        Else
            ReDim_UTILITY.DoReDim(PLTF, 1, False)
            ColorSetting(0)
            nPLTF = 2
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds each bank from index up to 1, using the colour set DefaultColorSetting gives for
    ''' that bank number, and clears every D entry to 0.
    ''' </summary>
    Private Sub ColorSetting(ByVal index As Integer)
        Dim i As Integer
        Dim cl As Integer

        For i = index To 1
            DefaultColorSetting(i)

            For cl = 0 To 15
                Default_Color(i) = Default_Color(i Mod 16)
            Next

            For cl = 0 To 15
                PLTF(i).r(cl) = Default_Color(cl).R
                PLTF(i).g(cl) = Default_Color(cl).G
                PLTF(i).b(cl) = Default_Color(cl).B
                PLTF(i).d(cl) = 0
            Next
        Next
    End Sub

    ''' <summary>
    ''' Bank 0 gets the standard set and bank 1 the set for a black background. Any other id leaves
    ''' Default_Color unchanged.
    ''' </summary>
    Private Sub DefaultColorSetting(ByVal id As Integer)

        Select Case id
            Case 0
                '標準設定
                Default_Color(0) = Color.Olive
                Default_Color(1) = Color.Red
                Default_Color(2) = Color.Green
                Default_Color(3) = Color.Yellow
                Default_Color(4) = Color.Blue
                Default_Color(5) = Color.Magenta
                Default_Color(6) = Color.Cyan
                Default_Color(7) = Color.FromArgb(254, 254, 254)
                Default_Color(8) = Color.FromArgb(0, 255, 160)
                Default_Color(9) = Color.Pink
                Default_Color(10) = Color.DarkGreen
                Default_Color(11) = Color.Orange
                Default_Color(12) = Color.FromArgb(32, 96, 128)
                Default_Color(13) = Color.Gray
                Default_Color(14) = Color.DeepSkyBlue
                Default_Color(15) = Color.DarkGray

            Case 1
                '黒バック設定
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
    ''' Widens the byte channels to Integer for FromArgb, which gives an opaque colour.
    ''' </summary>
    Private Function IntRBGtoColor(ByVal r As Byte, ByVal g As Byte, ByVal b As Byte) As System.Drawing.Color

        IntRBGtoColor = System.Drawing.Color.FromArgb(CInt(r), CInt(g), CInt(b))

    End Function

    Private Sub PutPalette()
        Dim fname As String
        Dim FileLyout1 As FileAccessor
        ' On any error the routine just ends, so a failed write leaves the in-memory palette as it
        ' is and raises no error.
        On Error GoTo Error_PutPalette

        fname = PathUtility.SYS_DIR & "System.plt"

        FileLyout1 = New FileAccessor
        FileLyout1.PutAllData(fname, PLTF)

Error_PutPalette:
    End Sub

    ''' <summary>
    ''' Returns CL unchanged if anything fails, because the result is set before the dialog opens.
    ''' Otherwise it returns the dialog's colour in OLE form, and the caller compares that with CL
    ''' to decide whether to save.
    ''' </summary>
    Private Function GetColor(ByRef CL As Integer) As Integer

        On Error GoTo PlColorErr

        GetColor = CL

        cdlColorColor.Color = System.Drawing.ColorTranslator.FromOle(CL)

        cdlColorColor.ShowDialog()


        GetColor = System.Drawing.ColorTranslator.ToOle(cdlColorColor.Color)
        
PlColorErr:
    End Function


    '************************************************************
    '   パレットの復元処理
    '************************************************************
    Private Sub RestorePalette(ByRef id As Short)
        Dim i As Integer
        Dim no As Integer
        Dim cl As Integer
        i = 0
        ' Swatch index is no*16 + cl: swatches 0 to 15 show bank 0 and swatches 16 to 31 show bank
        ' 1. SavePalette walks the same order, so the two stay matched.
        For no = 0 To 1
            For cl = 0 To 15
                ' RGB builds r + g*256 + b*65536, which is the OLE colour layout that FromOle
                ' reads.
                c(i).BackColor = System.Drawing.ColorTranslator.FromOle(RGB(PLTF(no).R(cl), PLTF(no).G(cl), PLTF(no).B(cl)))
                i = i + 1
            Next cl
        Next no
    End Sub


    '************************************************************
    '   パレットの更新処理
    '************************************************************
    Private Sub SavePalette(ByRef id As Short)
        Dim i As Short
        Dim no As Integer
        Dim cl As Integer

        i = 0
        ' The exact reverse of the mapping in RestorePalette, so loading and then saving returns
        ' the same RGB values.
        For no = 0 To 1
            For cl = 0 To 15
                    PLTF(no).R(cl) = c(i).BackColor.R
                    PLTF(no).G(cl) = c(i).BackColor.G
                    PLTF(no).B(cl) = c(i).BackColor.B
                    PLTF(no).D(cl) = 0
                    i = i + 1
            Next cl
        Next no
    End Sub

    Private Sub UpdateColor()
        Dim SNO As Short
        Dim LyoutNO As Short

        ' wx(9) selects the row on the main form whose layer number is being recoloured. That
        ' layer number is then used as the layer key in Tfix and Pcnv.
        SNO = mdlPTN_Input.GetLayerNoBT(My.Forms.MIRACLE_1.sou(DD_Data_MODULE.wx(9)).Text)
        LyoutNO = SNO

        ' When wx(8) is 1, both the line and fill colours change. Otherwise only the fill colour
        ' changes.
        If DD_Data_MODULE.wx(8) = 1 Then ''FILE不透過なら

            'モデルに透過が存在する場合には、まだ透過を解除していない点を表に色乗せ
            My.Forms.MIRACLE_1.L_COL(DD_Data_MODULE.wx(9)).BackColor = My.Forms.MIRACLE_1.L.BackColor
            ' And &HFFFFFF keeps the 24-bit RGB part of the OLE value. The same masked value goes
            ' into the form label, the Tfix table, SOU_L_COL and the matching Pcnv entry, so they
            ' stay in step.
            DataSetLibrary.DataSet.ActiveBoardFile().Tfix.SetL_COL(LyoutNO, System.Drawing.ColorTranslator.ToOle(My.Forms.MIRACLE_1.L.BackColor) And &HFFFFFF)

            FileLyoutModule.SOU_L_COL(DD_Data_MODULE.wx(9) + FileLyoutModule.TOP_SOU_NO) = System.Drawing.ColorTranslator.ToOle(My.Forms.MIRACLE_1.L.BackColor) And &HFFFFFF

            My.Forms.MIRACLE_1.F_COL(DD_Data_MODULE.wx(9)).BackColor = My.Forms.MIRACLE_1.F.BackColor
            DataSetLibrary.DataSet.ActiveBoardFile().Tfix.SetF_COL(LyoutNO, System.Drawing.ColorTranslator.ToOle(My.Forms.MIRACLE_1.F.BackColor) And &HFFFFFF)

            FileLyoutModule.SOU_F_COL(DD_Data_MODULE.wx(9) + FileLyoutModule.TOP_SOU_NO) = System.Drawing.ColorTranslator.ToOle(My.Forms.MIRACLE_1.F.BackColor) And &HFFFFFF

            Dim i As Short

            ' Pcnv(0).PNo holds the entry count and entries start at 1. Only the first entry whose
            ' LNO matches is updated.
            For i = 1 To FileLyoutModule.Pcnv(0).PNo
                If FileLyoutModule.Pcnv(i).LNO = LyoutNO Then
                    FileLyoutModule.Pcnv(i).L_COL = System.Drawing.ColorTranslator.ToOle(My.Forms.MIRACLE_1.L.BackColor) And &HFFFFFF
                    FileLyoutModule.Pcnv(i).F_COL = System.Drawing.ColorTranslator.ToOle(My.Forms.MIRACLE_1.F.BackColor) And &HFFFFFF
                    Exit For
                End If
            Next
        Else
            My.Forms.MIRACLE_1.F_COL(DD_Data_MODULE.wx(9)).BackColor = My.Forms.MIRACLE_1.F.BackColor

            DataSetLibrary.DataSet.ActiveBoardFile().Tfix.SetF_COL(LyoutNO, System.Drawing.ColorTranslator.ToOle(My.Forms.MIRACLE_1.F.BackColor) And &HFFFFFF)

            FileLyoutModule.SOU_F_COL(DD_Data_MODULE.wx(9) + FileLyoutModule.TOP_SOU_NO) = System.Drawing.ColorTranslator.ToOle(My.Forms.MIRACLE_1.F.BackColor) And &HFFFFFF

            Dim i As Short

            For i = 1 To FileLyoutModule.Pcnv(0).PNo
                If FileLyoutModule.Pcnv(i).LNO = LyoutNO Then
                    FileLyoutModule.Pcnv(i).F_COL = System.Drawing.ColorTranslator.ToOle(My.Forms.MIRACLE_1.F.BackColor) And &HFFFFFF
                    Exit For
                End If
            Next
        End If

        ' Redraws at once only when DispAllways is set.
        If DispAllways = True Then
            Call REDRAW_WIN()
        End If

    End Sub

    Private Sub c_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles c.MouseDown
        ' Integer division maps MouseButtons.Left (&H100000) to 1 and Right (&H200000) to 2.
        ' Middle and the extra buttons give other values, and they match neither branch.
        Dim Button As Short = eventArgs.Button \ &H100000
        ' Shift, Control and Alt (&H10000, &H20000, &H40000) become 1, 2 and 4 here, and combined
        ' keys add up.
        Dim Shift As Short = System.Windows.Forms.Control.ModifierKeys \ &H10000
        Dim Index As Short = c.GetIndex(eventSender)
        Dim NewCL As Integer
        Dim sno As Short
        Dim Tfix_data As TFIndex

        If Button = 1 Then

            ' wx(13) records which window opened the palette: 100 is the drawing screen, 101 the
            ' frame window, 102 printing and 104/105 the signal-type colour window.
            Select Case DD_Data_MODULE.wx(13)
                Case 100  '描画画面
                    If DD_Data_MODULE.wx(8) = 1 Then ''FILE不透過なら
                        My.Forms.MIRACLE_1.L.BackColor = c(Index).BackColor
                        My.Forms.MIRACLE_1.F.BackColor = c(Index).BackColor
                    Else
                        My.Forms.MIRACLE_1.F.BackColor = c(Index).BackColor
                    End If
                    Call UpdateColor() '修正
                Case 101  '枠
                    ' COL_TP chooses the target: 0 means both line and fill, 1 line only, 2 fill
                    ' only. Both masked values are then rebuilt from the labels, so the one left
                    ' unchanged keeps its old colour.
                    Select Case My.Forms.P_LAY.COL_TP
                        Case 0 'LINE色とFILL色の変更
                            My.Forms.P_LAY.lblLCL.BackColor = c(Index).BackColor
                            My.Forms.P_LAY.lblFCL.BackColor = c(Index).BackColor
                        Case 1 'LINE色の変更
                            My.Forms.P_LAY.lblLCL.BackColor = c(Index).BackColor
                        Case 2 'FILL色の変更
                            My.Forms.P_LAY.lblFCL.BackColor = c(Index).BackColor
                    End Select
                    My.Forms.P_LAY.W_COLL = System.Drawing.ColorTranslator.ToOle(My.Forms.P_LAY.lblLCL.BackColor) And &HFFFFFF
                    My.Forms.P_LAY.W_COLF = System.Drawing.ColorTranslator.ToOle(My.Forms.P_LAY.lblFCL.BackColor) And &HFFFFFF
                Case 102  '印刷
                    My.Forms.Print_Proc.ColorSetting(c(Index).BackColor)
                Case 103  'ｶﾞｰﾊﾞｰ
                    My.Forms.GBER_PRC.SNO(DD_Data_MODULE.wx(9)).BackColor = c(Index).BackColor
                    sno = Val(My.Forms.GBER_PRC.SNO(DD_Data_MODULE.wx(9)).Text)

                    ' The record is read, changed and written back whole through SetAt. Line and
                    ' fill both get the unmasked OLE value of the swatch.
                    Tfix_data = DataSetLibrary.DataSet.ActiveBoardFile().Tfix.GetAt(sno)

                    Tfix_data.L_COL = System.Drawing.ColorTranslator.ToOle(c(Index).BackColor)
                    Tfix_data.F_COL = System.Drawing.ColorTranslator.ToOle(c(Index).BackColor)

                    DataSetLibrary.DataSet.ActiveBoardFile.Tfix.SetAt(sno, Tfix_data)

                    ' LayColor is refreshed from BoadFileModule.TF_IX after the SetAt call, so it
                    ' takes whatever that table holds at this point.
                    LayColor.lcl(sno) = BoadFileModule.TF_IX(sno).L_COL
                    LayColor.fcl(sno) = BoadFileModule.TF_IX(sno).F_COL

                    ' In this case the palette closes after one pick. The other callers keep it
                    ' open.
                    Call Me.Close()
                Case 104 '信号種別の色
                    My.Forms.frmSigCol.SetColor(System.Drawing.ColorTranslator.ToOle(c(Index).BackColor))
                Case 105
                    My.Forms.frmSigCol.SetColor_Prt(System.Drawing.ColorTranslator.ToOle(c(Index).BackColor))
            End Select

        ElseIf Button = 2 Then
            Declare_System.Sleep(200)

            ' The cw frame sits 2 pixels outside the swatch while the colour dialog is open,
            ' marking the one being edited.
            cw.Top = c(Index).Top - 2
            cw.Left = c(Index).Left - 2
            cw.Visible = True
            NewCL = GetColor(System.Drawing.ColorTranslator.ToOle(c(Index).BackColor))
            cw.Visible = False
            ' Only a changed colour is kept. SavePalette must run before PutPalette, or the file
            ' would get PLTF's old values and not the edited swatch.
            If NewCL <> System.Drawing.ColorTranslator.ToOle(c(Index).BackColor) Then
                c(Index).BackColor = System.Drawing.ColorTranslator.FromOle(NewCL)
                SavePalette(0)
                PutPalette()
            End If

        End If

    End Sub
    Private Sub c_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles c.MouseMove
        Dim Button As Short = eventArgs.Button \ &H100000
        Dim Shift As Short = System.Windows.Forms.Control.ModifierKeys \ &H10000
        Dim Index As Short = c.GetIndex(eventSender)

        ' Hovering a swatch shows a hint only when the drawing screen opened the palette. The
        ' message depends on whether wx(8) is 1.
        Select Case DD_Data_MODULE.wx(13)
            Case 100  '描画画面
                If DD_Data_MODULE.wx(8) = 1 Then ''FILE不透過なら
                    Call MSG_DISP(82)
                Else
                    Call MSG_DISP(92)
                End If
        End Select

    End Sub
    Private Sub frmPalette_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Dim mx As Single
        Dim myv As Single
        Dim i As Short
        Dim colmx As Short
        Dim maxi As Short

        Dim tpx As Single
        Dim tpy As Single
        Call frmPalette_InitString()

        Call SetCharset(Me)
        ' Marks the palette window as open. FormClosed sets the same slot to Hide.
        mini_win_ON(37) = ShowStatus.Show '1:open 2:close

        maxi = Int(8.5)
        colmx = 8

        ' Creates swatches 1 to 31 next to the existing c(0), 4 pixels apart, 8 per row. For
        ' example, i = 8 starts row 2 under c(7) at c(0)'s left edge, and i = 9 sits to the right
        ' of c(8).
        i = 1
        Do While i <= 31
            c.Load(i)
            c(i).Visible = True
            If i Mod colmx = 0 Then
                c(i).Top = c(i - 1).Bottom + 4
                c(i).Left = c(0).Left
            Else
                c(i).Top = c(i - 1).Top
                c(i).Left = c(i - 1).Right + 4
            End If
            i = i + 1
        Loop

        ' After the loop i is 32, so the client area is sized to reach 4 pixels past the last
        ' swatch, c(31).
        mx = c(i - 1).Right + 4
        myv = c(i - 1).Bottom + 4
        Select Case DD_Data_MODULE.wx(13)  '起動元
            Case 100, 102  '描画画面
                ' Places the palette just below the ue control of the main form. The height minus
                ' the client height accounts for the title bar and border.
                tpy = My.Forms.MIRACLE_1.Top + My.Forms.MIRACLE_1.Height - My.Forms.MIRACLE_1.ClientRectangle.Height + My.Forms.MIRACLE_1.ue.Bottom
                tpx = My.Forms.MIRACLE_1.Left + My.Forms.MIRACLE_1.HBAR.Left - mx - 7

            Case 101  '枠
                tpy = My.Forms.P_LAY.Top + My.Forms.P_LAY.Height - myv
                tpx = My.Forms.P_LAY.Left + My.Forms.P_LAY.Width
            Case 103  'ｶﾞｰﾊﾞｰ
                tpy = My.Forms.GBER_PRC.Top + My.Forms.GBER_PRC.SNO(DD_Data_MODULE.wx(9)).Top + My.Forms.GBER_PRC.Height - My.Forms.GBER_PRC.ClientRectangle.Height - Me.Height - Me.ClientRectangle.Height - 4
                tpx = My.Forms.GBER_PRC.Left + My.Forms.GBER_PRC.SNO(DD_Data_MODULE.wx(9)).Left + My.Forms.GBER_PRC.SNO(DD_Data_MODULE.wx(9)).Width + My.Forms.GBER_PRC.Width - My.Forms.GBER_PRC.ClientRectangle.Width
            Case 104, 105  '信号種別の色設定
                ' Callers 104 and 105 get the form at -1000,-1000, which puts it off screen.
                ' Callers not listed here leave tpx and tpy at 0.
                tpy = -1000
                tpx = -1000

        End Select

        Me.ClientSize = New System.Drawing.Size(mx, myv)
        Me.Location = New System.Drawing.Point(tpx, tpy)

        ' The palette must be loaded before RestorePalette, which reads banks 0 and 1 of PLTF.
        If nPLTF = 0 Then
            GetPalette()
        End If

        RestorePalette(0)

    End Sub
    Private Sub frmPalette_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        ' For caller 100 the colour labels are hidden, and vs1 is shown again only when SOU_NO_MAX
        ' reaches yoko_sw_maxno + 1. For caller 104 the position is saved in ColWinT and ColWinL.
        Select Case DD_Data_MODULE.wx(13)
            Case 100  '画面線色参照
                My.Forms.MIRACLE_1.F.Visible = False
                My.Forms.MIRACLE_1.L.Visible = False
                If FileLyoutModule.SOU_NO_MAX >= yoko_sw_maxno + 1 Then
                    My.Forms.MIRACLE_1.vs1.Visible = True
                End If
            Case 104
                ColWinT = Me.Top
                ColWinL = Me.Left
        End Select
        mini_win_ON(37) = ShowStatus.Hide '1:open 2:close
    End Sub
    Private Sub frmPalette_InitString()
        ' A failed resource lookup is ignored, and the caption keeps its design-time text.
        On Error Resume Next
        Me.Text = UpgradeUtility.ResourcesGetString(1762)

    End Sub

End Class
