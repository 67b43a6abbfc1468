' Keeps the main form's drawing area in step with the window size, and drives the per-layer colour
' swatches. Resizing works out the usable client area and lets SetGraphicsPanel lay out the
' work_dw panel. It then rebuilds that panel's graphics surface, re-centres the view on the layout
' extents and redraws, and saves the window bounds so that a later call at the same size does
' nothing; Timer4 calls it once each time the timer is enabled. The L_COL and F_COL swatch arrays
' map a clicked row to a layer through TOP_SOU_NO and SOU_NO_TOU, and a click either opens the
' palette for colour editing or toggles the layer's KASI flag and repaints. CR_CRTBL runs an
' external table builder in a scratch folder and copies its .cr output back to the data folder.
Option Strict Off
Option Explicit On
Imports Microsoft.Win32
Imports VB = Microsoft.VisualBasic
Imports Common.UpgradeUtility
Imports Common.FileUtility
Imports Common.PathUtility
Imports Common.Declare_System
Imports Common.SystemUtility
Partial Friend Class MIRACLE_1
	Inherits System.Windows.Forms.Form
#Region "メニュー変数--------------------------------------------------"
#End Region

#Region "Type定義"
	''' <summary>
	''' Per-file record whose arrays start as Nothing, so Initialize must run before SOU_DISP_NO or
	''' ACT_SOU_NAME is indexed; ReDim x(256) gives indexes 0 through 256.
	''' </summary>
	Private Structure NC_INTER
		<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=256), VBFixedString(256)> Public FILE() As Char
		Public SOU_NO_MAX As Short
		<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=256), VBFixedString(256)> Public SOU_DISP_NO() As Short
		<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=256), VBFixedString(256)> Public ACT_SOU_NAME() As String
		Public NC_TYP As Short
		Public Sub Initialize()
			ReDim SOU_DISP_NO(256)
			ReDim ACT_SOU_NAME(256)
		End Sub
	End Structure

    ''' <summary>
    ''' Record layout made of fixed-size fields: VBFixedString sets the length used by VB file I/O,
    ''' and MarshalAs ByValArray sets the length used by interop. Reordering fields or changing a
    ''' size changes the byte layout, so data written with the old layout would no longer match. The
    ''' Char arrays are not allocated by the declaration and must be set to their exact lengths
    ''' before a write.
    ''' </summary>
    Private Structure TNETPARA
        Dim flg As Byte
        Dim STYP As Byte
        Dim STYP2 As Byte
        Dim SFLG As Byte
        <VBFixedString(11), _
         System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=11)> Public GRP() As Char
        <VBFixedString(30), _
         System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=30)> Public SIG() As Char
        <VBFixedString(30), _
         System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=30)> Public Sig2() As Char
        <VBFixedString(15), _
         System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=15)> Public ref() As Char
        <VBFixedString(15), _
         System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=15)> Public ref2() As Char
        Dim X As Double
        Dim Y As Double
        Dim TSYU As Byte
        Dim MAXV As Byte
        Dim PR_TN As Short
        <VBFixedString(8), _
         System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=8)> Public TAN() As Char
        <VBFixedString(15), _
         System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=15)> Public TAN2() As Char
        Dim MINL As Single
        Dim MAXL As Single
        Dim W_DC As Short
        Dim seq As Short
        <VBFixedString(8), _
         System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=8)> Public SATR() As Char
        Dim clr As Byte
        Dim PSWAPG As Byte
        Dim SGRP2 As Byte
    End Structure
    ''' <summary>
    ''' Shorter record with several of the same fields as TNETPARA, but Sig2 here is 31 characters
    ''' instead of 30, so the two layouts cannot be read as one another.
    ''' </summary>
    Private Structure WNETPARA
        Dim STYP As Byte
        <VBFixedString(30), _
         System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=30)> Public SIG() As Char
        <VBFixedString(31), _
         System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=31)> Public Sig2() As Char
        <VBFixedString(15), _
         System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=15)> Public ref() As Char
        <VBFixedString(15), _
         System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=15)> Public ref2() As Char
        <VBFixedString(8), _
         System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=8)> Public TAN() As Char
        <VBFixedString(15), _
         System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=15)> Public TAN2() As Char
    End Structure
#End Region

#Region "表示名称セット-------------------------------------------------------------------"
#End Region
#Region "旧ウインドウサイズ"
#End Region

#Region "リサイズ-----------------------------------------------------"

    ''' <summary>
    ''' Returns early in two cases: when the work area has no recorded size yet, and when the form
    ''' size equals the size saved at the end of the last run, unless Redraw forces a pass.
    ''' RP_SourceReDraw is set before either early exit, so it is raised on every call.
    ''' </summary>
    Public Sub Resizing(Optional ByVal Redraw As Boolean = False)
        My.Forms.work_dw.RP_SourceReDraw = True
        If work_Module.w_height = 0 Or work_Module.w_width = 0 Then Exit Sub
        If M_Width = Me.Width And M_Height = Me.Height And Not Redraw Then Exit Sub
        Me.SuspendLayout()
        ' The mini window is closed for the duration of the layout, and it is reopened near the
        ' end only when zoomed in and enabled in the configuration.
        DirectCast(My.Forms.mini, System.Windows.Forms.Form).Close()
        Dim clientHeight, clientWidth As Integer
        Dim minHeight, panelHeight, minWidth, panelWidth As Single
        clientWidth = Me.ClientRectangle.Width
        clientHeight = Me.ClientRectangle.Height
        ' CInt(True) is -1 in VB, so a visible bar subtracts its size and a hidden one adds
        ' nothing. Example: client width 800, yoko visible and 20 wide, HBAR hidden gives 800 - 20
        ' + 0 - 4 = 776.
        clientWidth = clientWidth + yoko.Width * CInt(yoko.Visible) + HBAR.Width * CInt(HBAR.Visible) - 4
        clientHeight = clientHeight + sita.Height * CInt(sita.Visible) + ue.Height * CInt(ue.Visible) + MainMenu1.Height * CInt(MainMenu1.Visible) - 4
        ' minWidth is the form's frame plus the bars, the part of the width the panel cannot use.
        ' If the panel would be narrower than that, the form is widened to twice that amount.
        minWidth = Me.Width - clientWidth
        panelWidth = clientWidth
        If panelWidth < minWidth Then
            panelWidth = minWidth
            Me.Width = CInt(minWidth * 2)
        End If
        minHeight = Me.Height - clientHeight
        panelHeight = clientHeight
        If panelHeight < minHeight Then
            panelHeight = minHeight
            Me.Height = CInt(minHeight * 2)
        End If
        ' ScrollSkip is True only while SetGraphicsPanel runs, and code that reads it sees False
        ' again right after.
        ScrollSkip = True
        SetGraphicsPanel()
        ScrollSkip = False
        ' The panel size is taken back from work_dw after SetGraphicsPanel has placed it, so P1
        ' and the twip sizes follow the layout that call chose.
        panelWidth = DirectCast(My.Forms.work_dw, System.Windows.Forms.Control).Width
        panelHeight = DirectCast(My.Forms.work_dw, System.Windows.Forms.Control).Height
        My.Forms.work_dw.P1.Size = New System.Drawing.Size(CInt(panelWidth), CInt(panelHeight))
        My.Forms.work_dw.TwipWidth = Microsoft.VisualBasic.Compatibility.VB6.Support.PixelsToTwipsX(panelWidth)
        My.Forms.work_dw.TwipHeight = Microsoft.VisualBasic.Compatibility.VB6.Support.PixelsToTwipsY(panelHeight)
        Dim boardGraphics As Common.PanelGraphics = DirectCast(My.Forms.work_dw, Common.HasPanelGraphics).P1Graphics
        Dim boardControl As System.Windows.Forms.Control = My.Forms.work_dw.P1
        ' The graphics surface is recreated against P1 after its size has changed, so drawing
        ' targets the new bounds.
        boardGraphics.CreateGraphics(boardControl)
        ' Re-centres on the midpoint of the layout extents at the current zoom BAI. Example: MX1 =
        ' 0 and MX2 = 1000 gives an X centre of 500.
        Miracle1_Module.ViewPoint_Center((DataSetLibrary.FilePackage.FileLyoutModule.MX2 + DataSetLibrary.FilePackage.FileLyoutModule.MX1) / 2, (DataSetLibrary.FilePackage.FileLyoutModule.MY2 + DataSetLibrary.FilePackage.FileLyoutModule.MY1) / 2, DataSetLibrary.FilePackage.FileLyoutModule.BAI)
        Miracle1_Module.SELECT_DATA_DISP(Miracle1_Module.DisplayForm.Work_dw, &HFFFFFF, MENU_PROP, 0, 0)
        Miracle1_Module.JYUJI_MOVE()
        DD_Data_MODULE.DRAG_FF_SW = 0
        YOKO_BTN_SET(vs1.Value)
        ' Both corner buttons are pinned to the top right: Left = clientWidth minus the button's
        ' own width.
        With My.Forms.work_dw
            .SCRL_AllMove()
            .SSCBtm.Left = clientWidth - .SSCBtm.Width
            .SSCBtm.Top = 0
            .cmdPS.Left = clientWidth - .cmdPS.Width
            .cmdPS.Top = 0
        End With
        ' Saving the bounds here is what lets the size check at the top skip a repeat call at an
        ' unchanged size.
        M_Top = Me.Top
        M_Left = Me.Left
        M_Width = Me.Width
        M_Height = Me.Height
        If DataSetLibrary.FilePackage.FileLyoutModule.BAI > 1 And DataSetLibrary.FilePackage.SubFileLyoutModule.Config().SysVal().DispMiniWindow Then
            GLOBAL_Renamed.WindowShow(My.Forms.mini, Me)
        End If
        Me.ResumeLayout()
        System.Windows.Forms.Application.DoEvents()
    End Sub

    ''' <summary>
    ''' The timer disables itself first, so it triggers one resize per enable; Resizing runs without
    ''' Redraw and does nothing if the size is unchanged.
    ''' </summary>
    Private Sub Timer4_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Timer4.Tick
        Timer4.Enabled = False
        Resizing()

    End Sub
	''' <summary>
	''' Underlying Short values: Horizontal = 0, Vertical = 1.
	''' </summary>
	Public Enum ScrollDirection As Short
		Horizontal
		Vertical
	End Enum
    ''' <summary>
    ''' Fills the display-name table, indexes 0 to 35, from localized resource strings; slot 0 is
    ''' left unset. Some slots use fixed numbers and others use MENU_ constants, so two constants
    ''' with the same value would overwrite one entry. SOU_NAME_MAX is set to MENU_PCSW, the last
    ''' slot filled.
    ''' </summary>
    Public Sub SOU_NAME_DEF()
        SOU_NAME_MAX = MENU_PCSW
        ReDim SOU_NAME(35)
        SOU_NAME(1) = ResourcesGetString(4191)
        SOU_NAME(2) = ResourcesGetString(6406)
        SOU_NAME(3) = ResourcesGetString(6405)
        SOU_NAME(4) = ResourcesGetString(6415)
        SOU_NAME(5) = ResourcesGetString(6412)
        SOU_NAME(6) = ResourcesGetString(6407)
        SOU_NAME(7) = ResourcesGetString(6419)
        SOU_NAME(8) = ResourcesGetString(6410)
        SOU_NAME(9) = ResourcesGetString(6418)
        SOU_NAME(MENU_VIEW3_2) = ResourcesGetString(6420)
        SOU_NAME(MENU_SEPA2) = ResourcesGetString(7709)
        SOU_NAME(MENU_CONDC) = ResourcesGetString(3753)
        SOU_NAME(MENU_PROP) = ResourcesGetString(3752)
        SOU_NAME(MENU_NETSR) = ResourcesGetString(3762)
        SOU_NAME(MENU_NETLS) = ResourcesGetString(3759)
        SOU_NAME(16) = ResourcesGetString(3754)
        SOU_NAME(MENU_PARTN) = ResourcesGetString(3767)
        SOU_NAME(MENU_SIGNT) = ResourcesGetString(3757)
        SOU_NAME(MENU_VGDSP) = ResourcesGetString(3766)
        SOU_NAME(MENU_PARTL) = ResourcesGetString(3768)
        SOU_NAME(MENU_PARTF) = ResourcesGetString(7710)
        SOU_NAME(MENU_NAMEF) = ResourcesGetString(2165)
        SOU_NAME(MENU_SEPA3) = ResourcesGetString(4339)
        SOU_NAME(MENU_APATR) = ResourcesGetString(4408)
        SOU_NAME(MENU_MEAS) = ResourcesGetString(2983)
        SOU_NAME(MENU_MEDIT) = ResourcesGetString(7121)         ' 実測編集メニューへの追加
        SOU_NAME(MENU_SURFACE) = ResourcesGetString(7122)
        SOU_NAME(MENU_GRAY) = ResourcesGetString(7123)
        SOU_NAME(MENU_CAP) = ResourcesGetString(7124)
        SOU_NAME(MENU_SEPA4) = ResourcesGetString(7125)
        SOU_NAME(MENU_SIMYU) = ResourcesGetString(3388)
        SOU_NAME(MENU_SIMLS) = ResourcesGetString(3434)
        SOU_NAME(MENU_PARTC) = ResourcesGetString(3350)
        SOU_NAME(MENU_PCSW) = ResourcesGetString(1609)


    End Sub

#End Region

    Private Sub DISP_OFF_KeyDownEvent(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles DISP_OFF.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        ' KeyData carries the modifier bits above the key code (Shift &H10000, Control &H20000,
        ' Alt &H40000), so integer division gives a 1/2/4 mask. Example: Ctrl+A is &H20041, which
        ' gives 2.
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        DD_Module1.key_in_proc(KeyCode, Shift)
    End Sub

    Private Sub DISP_OFF_MouseMoveEvent(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles DISP_OFF.MouseMove
        DispIntMsg(88)
    End Sub

    Private Sub DISP_ON_KeyDownEvent(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles DISP_ON.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        DD_Module1.key_in_proc(KeyCode, Shift)
    End Sub

    Private Sub DISP_ON_MouseMoveEvent(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles DISP_ON.MouseMove
        DispIntMsg(87)
    End Sub

    Private Sub F_COL_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles F_COL.MouseDown
        ' MouseButtons.Left is &H100000 and Right is &H200000, so dividing gives 1 for left and 2
        ' for right.
        Dim Button As Short = eventArgs.Button \ &H100000
        Dim Index, no As Short
        Dim Shift As Short = System.Windows.Forms.Control.ModifierKeys \ &H10000
        Index = F_COL.GetIndex(eventSender)
        ' The swatch index is relative to the first visible row; adding TOP_SOU_NO gives the row
        ' number, and SOU_NO_TOU maps that row to the layer index used by TF_IX.
        no = Index + DataSetLibrary.FilePackage.FileLyoutModule.TOP_SOU_NO
        Dim tou As Short = DataSetLibrary.FilePackage.FileLyoutModule.SOU_NO_TOU(no)
        ' And binds tighter than Or, so this reads (right click on a layer whose KASI is 0) Or
        ' (slot 37 shown). VB And and Or evaluate both sides, so TF_IX(tou) is always read.
        If Button = 2 And DataSetLibrary.FilePackage.BoadFileModule.TF_IX(tou).KASI = 0 Or DD_Data_MODULE.mini_win_ON(37) = DD_Data_MODULE.ShowStatus.Show Then
            ' Colour editing is refused when either the user switch or the menu lock is 1.
            If CF_Datas.M_USER_SW = 1 Or DD_Data_MODULE.MENU_lock_sw = 1 Then Exit Sub
            ' F is placed over the clicked swatch and L is hidden, marking which swatch is being
            ' edited. wx(9) holds the row index and wx(8) = 2 selects the F side, where L_COL uses
            ' 1.
            F.BackColor = F_COL(Index).BackColor
            F.Location = F_COL(Index).Location
            F.Visible = True
            L.Visible = False
            DD_Data_MODULE.wx(MENU_PROP) = 100
            DD_Data_MODULE.wx(9) = Index
            DD_Data_MODULE.wx(8) = 2
            If DD_Data_MODULE.mini_win_ON(37) = DD_Data_MODULE.ShowStatus.Hide Then
                GLOBAL_Renamed.WindowShow(My.Forms.frmPalette, Me)
            End If
        Else
            tou = DataSetLibrary.FilePackage.FileLyoutModule.SOU_NO_TOU(no)
            If Button = 1 Then
                If DataSetLibrary.FilePackage.BoadFileModule.TF_IX(tou).KASI = 0 Then
                    ' A left click toggles KASI between 0 and 1. A KASI of 1 paints both swatches
                    ' black (OLE colour 0), and returning to 0 restores the row's palette colours
                    ' from SOU_L_COL and SOU_F_COL.
                    CType(CType(DataSetLibrary.DataSet.ActiveBoardFile(), DataSetLibrary.FilePackage.BaseFile).Tfix, DataSetLibrary.FilePackage.TfixCollection).SetKASI(tou, 1)
                    L_COL(Index).BackColor = System.Drawing.ColorTranslator.FromOle(0)
                    F_COL(Index).BackColor = System.Drawing.ColorTranslator.FromOle(0)
                Else
                    CType(CType(DataSetLibrary.DataSet.ActiveBoardFile(), DataSetLibrary.FilePackage.BaseFile).Tfix, DataSetLibrary.FilePackage.TfixCollection).SetKASI(tou, 0)
                    L_COL(Index).BackColor = System.Drawing.ColorTranslator.FromOle(PaletteRGB(DataSetLibrary.FilePackage.FileLyoutModule.SOU_L_COL(no)))
                    F_COL(Index).BackColor = System.Drawing.ColorTranslator.FromOle(PaletteRGB(DataSetLibrary.FilePackage.FileLyoutModule.SOU_F_COL(no)))
                End If
                Dummy_Module.Set_SOU_DISP_NO(tou)
            End If
            ' Runs for any click that reaches this branch, including clicks that toggled nothing,
            ' and only when QuickDraw reports True.
            If Miracle1_Module.QuickDraw() Then Miracle1_Module.REDRAW_WIN()
        End If
    End Sub

    Private Sub F_COL_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles F_COL.MouseMove
        Dim Button As Short = eventArgs.Button \ &H100000
        Dim Index As Short
        Dim Shift As Short = System.Windows.Forms.Control.ModifierKeys \ &H10000
        Index = F_COL.GetIndex(eventSender)
        ' Past the last layer row, or while slot MENU_SEPA2 is shown, a message appears only when
        ' MENU_code is 999; otherwise hovering shows message 91.
        If DataSetLibrary.FilePackage.FileLyoutModule.TOP_SOU_NO + Index > DataSetLibrary.FilePackage.FileLyoutModule.SOU_NO_MAX Or DD_Data_MODULE.mini_win_ON(MENU_SEPA2) = DD_Data_MODULE.ShowStatus.Show Then
            If DataSetLibrary.FilePackage.FileLyoutModule.MENU_code = 999 Then
                DD_Module1.MSG_DISP(999)
                Exit Sub
            End If
        Else
            DispIntMsg(91)
        End If
    End Sub

    ''' <summary>
    ''' Mirrors F_COL_MouseDown for the line-colour swatch: L is shown instead of F and wx(8) is 1.
    ''' After a left-click toggle it also raises LDspChg.
    ''' </summary>
    Private Sub L_COL_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles L_COL.MouseDown
        Dim Button As Short = eventArgs.Button \ &H100000
        Dim Index, no As Short
        Dim Shift As Short = System.Windows.Forms.Control.ModifierKeys \ &H10000
        Index = L_COL.GetIndex(eventSender)
        no = Index + DataSetLibrary.FilePackage.FileLyoutModule.TOP_SOU_NO
        Dim tou As Short = DataSetLibrary.FilePackage.FileLyoutModule.SOU_NO_TOU(no)
        If Button = 2 And DataSetLibrary.FilePackage.BoadFileModule.TF_IX(tou).KASI = 0 Or DD_Data_MODULE.mini_win_ON(37) = DD_Data_MODULE.ShowStatus.Show Then
            If CF_Datas.M_USER_SW = 1 Or DD_Data_MODULE.MENU_lock_sw = 1 Then Exit Sub
            L.BackColor = L_COL(Index).BackColor
            L.Location = L_COL(Index).Location
            L.Visible = True
            F.Visible = False
            DD_Data_MODULE.wx(MENU_PROP) = 100
            DD_Data_MODULE.wx(9) = Index
            DD_Data_MODULE.wx(8) = 1
            If DD_Data_MODULE.mini_win_ON(37) = DD_Data_MODULE.ShowStatus.Hide Then
                GLOBAL_Renamed.WindowShow(My.Forms.frmPalette, Me)
            End If
        Else
            tou = DataSetLibrary.FilePackage.FileLyoutModule.SOU_NO_TOU(no)
            If Button = 1 Then
                If DataSetLibrary.FilePackage.BoadFileModule.TF_IX(tou).KASI = 0 Then
                    CType(CType(DataSetLibrary.DataSet.ActiveBoardFile(), DataSetLibrary.FilePackage.BaseFile).Tfix, DataSetLibrary.FilePackage.TfixCollection).SetKASI(tou, 1)
                    L_COL(Index).BackColor = System.Drawing.ColorTranslator.FromOle(0)
                    F_COL(Index).BackColor = System.Drawing.ColorTranslator.FromOle(0)
                Else
                    CType(CType(DataSetLibrary.DataSet.ActiveBoardFile(), DataSetLibrary.FilePackage.BaseFile).Tfix, DataSetLibrary.FilePackage.TfixCollection).SetKASI(tou, 0)
                    L_COL(Index).BackColor = System.Drawing.ColorTranslator.FromOle(PaletteRGB(DataSetLibrary.FilePackage.FileLyoutModule.SOU_L_COL(no)))
                    F_COL(Index).BackColor = System.Drawing.ColorTranslator.FromOle(PaletteRGB(DataSetLibrary.FilePackage.FileLyoutModule.SOU_F_COL(no)))
                End If
                Dummy_Module.Set_SOU_DISP_NO(tou)
                If Not DD_Data_MODULE.LDspChg Then DD_Data_MODULE.LDspChg = True
            End If
            If Miracle1_Module.QuickDraw() Then Miracle1_Module.REDRAW_WIN()
        End If
    End Sub

    ''' <summary>
    ''' Same range check as F_COL_MouseMove, but no hover message is shown for rows in range.
    ''' </summary>
    Private Sub L_COL_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles L_COL.MouseMove
        Dim Button As Short = eventArgs.Button \ &H100000
        Dim Index As Short
        Dim Shift As Short = System.Windows.Forms.Control.ModifierKeys \ &H10000
        Index = L_COL.GetIndex(eventSender)
        If DataSetLibrary.FilePackage.FileLyoutModule.TOP_SOU_NO + Index > DataSetLibrary.FilePackage.FileLyoutModule.SOU_NO_MAX Or DD_Data_MODULE.mini_win_ON(MENU_SEPA2) = DD_Data_MODULE.ShowStatus.Show Then
            If DataSetLibrary.FilePackage.FileLyoutModule.MENU_code = 999 Then
                DD_Module1.MSG_DISP(999)
                Exit Sub
            End If
        End If
    End Sub

    Public Sub NORMAL_VIEW()

        ' FORM_LOAD_SW is 0 only while SetWindowPos runs. The call drops the topmost state and
        ' shows the window without moving or resizing it, because of the NOSIZE and NOMOVE flags.
        FORM_LOAD_SW = 0
        SetWindowPos(Me, HWND_Flag.HWND_NOTOPMOST, 0, 0, 0, 0, SWP_Flag.SWP_NOSIZE Or SWP_Flag.SWP_NOMOVE Or SWP_Flag.SWP_SHOWWINDOW)
        FORM_LOAD_SW = 1

    End Sub

    Public Sub TOP_VIEW()
    End Sub

	'******************************************************************************
	'　機能　： ＣＲ処理（particular）
	'******************************************************************************

	Public Sub CR_CRTBL()
		Dim h As Integer
		Dim ExitCode As Integer
		Dim i As Integer
		Dim fin As System.IO.FileInfo()
		Dim CRFILE, TrName As String
		Dim cdr As String

		' A failed step stops the job with the failure message, after the cursor and folder are restored.
		On Error GoTo ERR_TrCRjob
		' Pumping messages around the short sleep lets pending repaints finish before the wait
		' cursor appears.
		System.Windows.Forms.Application.DoEvents()
		Sleep(100)
		System.Windows.Forms.Application.DoEvents()
		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

		CR_TDR = TEMP_DIR + ""

		' The scratch folder is emptied first because FileInfo.CopyTo without overwrite throws if
		' the target already exists. The concatenation CR_TDR + fn.Name requires TEMP_DIR to end
		' with a path separator.
		DirectoryClear(CR_TDR, "*.*")

		fin = InnerFiles(CR_DATA, CR_NAME + ".*")

		For Each fn As System.IO.FileInfo In fin
			fn.CopyTo(CR_TDR + fn.Name)
		Next fn

		' Layer.sys is taken from the master folder if it exists there, otherwise from SYS_DIR; if
		' neither has it, none is copied.
		If GetFileExists(MASTER_D_PASS & "Layer.sys") = True Then
			CopyFile(MASTER_D_PASS & "Layer.sys", CR_TDR & "\Layer.sys", False)
		Else
			If GetFileExists(SYS_DIR & "Layer.sys") = True Then CopyFile(SYS_DIR & "Layer.sys", CR_TDR & "\Layer.sys", False)
		End If

		CRFILE = CR_TDR & "\" & CR_NAME
		' The current folder is saved before switching so that both the normal path and the error
		' handler can return to it. A failed drive or folder change is ignored rather than
		' aborting.
		TrName = CurDir()
		On Error Resume Next
		ChDrive((CR_TDR))
		ChDir((CR_TDR))
		On Error GoTo ERR_TrCRjob
		Dim fpath As String = CRFILE & ".bat"
		' The batch file quotes the tool and file paths, and sends standard output to a .log file
		' and standard error to a .err file next to CRFILE.
		cdr = """" & EXE_DIR & "crtbmk.exe"" """ & CRFILE & """" & " >""" & CRFILE & ".log"" 2>""" & CRFILE & ".err"""
		ReportWriter(fpath, cdr)
		h = Shell(fpath, AppWinStyle.MinimizedFocus)
		h = OpenProcess(&H1F0FFF, 1, h)
		' Polls the process exit code with message pumping until it is no longer 259, the Win32
		' STILL_ACTIVE value, keeping the form responsive while the process runs.
		Do
			ExitCode = GetExitCodeProcess(h, i)
			System.Windows.Forms.Application.DoEvents()
		Loop While i = 259
		CloseHandle(h)

		ChDir(TrName)
		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
		' Whether InnerFiles returns Nothing decides failure; in that case frmCR stays open and
		' the failure message is shown.
		If InnerFiles(CR_TDR, "*.cr") Is Nothing Then
			MsgboxS((ResourcesGetString(4412)), vbExclamation + vbOKOnly, (ResourcesGetString(4413)))
			Exit Sub
		Else
			' Each .cr result overwrites any file of the same name in CR_DATA.
			For Each fn As System.IO.FileInfo In InnerFiles(CR_TDR, "*.cr")
				fn.CopyTo(CR_DATA + "\" + fn.Name, True)
			Next fn

		End If

		frmCR.Close()
		Exit Sub

ERR_TrCRjob:
		' TrName is empty if the error occurred before it was saved, and then the folder is not
		' changed. The same failure message is shown as when no .cr output is found.
		If TrName <> "" Then ChDir(TrName)
		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
		MsgboxS((ResourcesGetString(4412)), vbExclamation + vbOKOnly, (ResourcesGetString(4413)))
	End Sub


	''' <summary>
	''' Shows message NO only if it differs from the one on display. Before that, the current
	''' message is saved to BK_msg_no unless it is one of the hover or command messages 58, 59, 87,
	''' 88, 89 or 91.
	''' </summary>
	Private Sub DispIntMsg(ByRef NO As Short)
		Select Case BMSG_NO
			Case 58, 59, 87, 88, 89, 91 ' 特定コマンド
			Case Else
				BK_msg_no = BMSG_NO
		End Select
		If NO <> BMSG_NO Then MSG_DISP(NO)

	End Sub

    ''' <summary>
    ''' Drag state: a flag and the ListViewItem being dragged, which is Nothing when no drag is in
    ''' progress.
    ''' </summary>
    Public Class DragSystem
        Public DragNow As Boolean = False
        Public DragItem As ListViewItem = Nothing
    End Class

End Class
