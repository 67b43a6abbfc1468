' Prepares the main CAD window when it loads. It fills lookup tables and default settings, sizes
' the form and its drawing window to the primary screen's working area, and adds per-layer buttons
' and color controls. It also sets up the protection-key packet, then builds the model name and
' adjusts menus and tooltips from the PayViewer bits and license flags. The single Load handler
' runs these steps in a fixed order, writing mostly to shared globals that other parts of the form
' read later. Any runtime error goes to a handler at the end that resumes at the next statement,
' so one failed step does not stop the load.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Imports Common
Imports DataSetLibrary
Imports DataSetLibrary.FilePackage
Imports Microsoft.Office.Interop

Partial Friend Class MIRACLE_1
#Region "   宣言 "
    Inherits System.Windows.Forms.Form
#End Region

#Region "   フォームロード "
    Private Sub MIRACLE_1_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Dim cm_w As Single
        Dim cu_w, cu_h As Integer
        Dim tb_h As Short
        Dim i As Short
        Dim sou_h, a2 As Short
        Dim host As String
        Dim strValue As String
        Dim CreateRet As Short
        Dim CRType As Short
        Dim imageList1 As System.Windows.Forms.ImageList

        On Error Resume Next
        ' This replaces the Resume Next mode on the line above, so from here on every error jumps
        ' to L0.
        On Error GoTo L0
        'visual stylesを有効にする
        System.Windows.Forms.Application.EnableVisualStyles()

        Initialize()
        _ll_cms_add.Enabled = False
        Memory(0).Enabled = False
        Memory(1).Enabled = False

        StrBias = 100

        CAD_MAIN_InitString()

        SetCharset(Me)

        ' Twenty-four two-letter codes at indexes 0 to 23, filled before the protection-key calls
        ' and the key check further down.
        KEYMODEL(0) = "AW"
        KEYMODEL(1) = "L2"
        KEYMODEL(2) = "L4"
        KEYMODEL(3) = "LT"
        KEYMODEL(4) = "ST"
        KEYMODEL(5) = "EX"
        KEYMODEL(6) = "ED"
        KEYMODEL(7) = "CH"
        KEYMODEL(8) = "PX"
        KEYMODEL(9) = "VW"
        KEYMODEL(10) = "DS"
        KEYMODEL(11) = "DB"
        KEYMODEL(12) = "MT"
        KEYMODEL(13) = "LY"
        KEYMODEL(14) = "PR"
        KEYMODEL(15) = "PL"
        KEYMODEL(16) = "PV"
        KEYMODEL(17) = "PO"
        KEYMODEL(18) = "LI"
        KEYMODEL(19) = "4L"
        KEYMODEL(20) = "2L"
        KEYMODEL(21) = "VP"
        KEYMODEL(22) = "VL"
        KEYMODEL(23) = "GB"

        ' This flag stays 0 through the setup below and is set to 1 only after the title and
        ' mouse-guide texts are in place.
        FORM_LOAD_SW = 0
        Me.Width = System.Windows.Forms.Screen.PrimaryScreen.WorkingArea.Width
        Me.Height = System.Windows.Forms.Screen.PrimaryScreen.WorkingArea.Height
        cu_w = Me.ClientRectangle.Width
        cu_h = Me.ClientRectangle.Height
        HBAR.Visible = True
        ' With Option Strict Off, a True Visible converts to -1, so each visible bar's size is
        ' subtracted. For example, a client width of 1000 with a visible 200-pixel yoko and a
        ' 17-pixel HBAR gives 1000 - 200 - 17 - 4 = 779.
        cu_w = cu_w + yoko.Width * yoko.Visible + HBAR.Width * HBAR.Visible - 4
        cu_h = cu_h + sita.Height * sita.Visible + tbrButton.Height * tbrButton.Visible + MainMenu1.Height * MainMenu1.Visible - 4
        WSCL1.Width = cu_w
        ' The end point is worked out in twips: form width less the yoko width, less 600, less 11
        ' times p_twip. It is then converted back to pixels.
        Line3.X2 = VB6.TwipsToPixelsX(VB6.PixelsToTwipsX(Me.Width) - VB6.PixelsToTwipsX(yoko.Width) - 600 - 11 * p_twip)
        WSCL1.Visible = True
        HBAR.Visible = True
        HSCL1.Height = cu_h

        BAI = 1
        ACT_SOU_NO = 0
        D_code = 10
        haba_sw = 2
        stack_cd = 1
        KOSA = 3

        first_sw = 0
        GMN_MODE = MENU_PROP
        DRAW_HABA = 1
        DRAW_HABA1 = 1
        MASTER_F_PASS = SYS_DIR + "master.cix"
        ' Scan back to the last separator ("\", or the platform's, which SYS_DIR is built with) so
        ' MASTER_D_PASS keeps the folder with its trailing separator.
        ' For example, "C:\sys\master.cix" gives "C:\sys\". With no separator, tb_h ends at 0 and
        ' the folder is empty.
        tb_h = Len(MASTER_F_PASS)
        Do While tb_h >= 1
            If Mid(MASTER_F_PASS, tb_h, 1) = "\" Or Mid(MASTER_F_PASS, tb_h, 1) = IO.Path.DirectorySeparatorChar Then Exit Do
            tb_h = tb_h - 1
        Loop
        MASTER_D_PASS = Mid(MASTER_F_PASS, 1, tb_h)

        NEW_DATA_INIT()
        SYS_PARA_SET(0)
        SetDefault()

        nPLTF = 0
        Junction = 0

        '/// フォルダがなかったら作る(for INPUTO)
        CreateDirectory(PCB_DIR)
        CreateDirectory(GBR_DIR)
        CreateDirectory(COMP_DIR)
        CreateDirectory(POST_DIR)
        CreateDirectory(TEMP_DIR)

        B_FILE_NAME = ""

        ind_sv = -1 : ind_sv1 = -1

        ' Attributes are loaded for whatever file DataSet currently reports as active.
        DataSet.Instance.Atr.Load(DataSet.ActiveFile.Name)


        '層名
        If SOU_NAME_MAX = 0 Then SOU_NAME_DEF()

        ' GX and GY take the second column of the grid table, for X and Y respectively.
        GX = GRD(0, 1) : GY = GRD(1, 1)

        sou_h = sou(0).Height
        ' This counts how many whole button rows fit below the first layer button, less one, and
        ' caps the result at MENU_NETLS. For example, a yoko height of 600, a first button top of
        ' 40 and a row height of 20 give Int(560 / 20) - 1 = 27.
        a2 = Int((yoko.Height - sou(0).Top) / sou_h) - 1
        If a2 > MENU_NETLS Then a2 = MENU_NETLS

        YOKO_SW_MAXNO = a2
        ' Loads a2 + 2 extra buttons plus their line and fill color controls, each one row below
        ' the previous. Button i is captioned i + 1 because index 0 is the first layer. Controls
        ' are only made visible when Junction is 1 and i is no more than a2.
        For i = 1 To a2 + 2
            sou.Load(i)
            BTN_LOAD_MAX = i
            sou(i).Top = sou(i - 1).Top + sou_h
            sou(i).Text = CStr(i + 1)
            L_COL.Load(i)
            F_COL.Load(i)
            L_COL(i).Top = L_COL(i - 1).Top + sou_h
            F_COL(i).Top = F_COL(i - 1).Top + sou_h
            If i <= a2 And Junction = 1 Then
                sou(i).Visible = True
                L_COL(i).Visible = True
                F_COL(i).Visible = True
            End If
            L_COL(i).BringToFront()
            F_COL(i).BringToFront()
        Next
        ' Brought forward after the loop so the list stays above the newly loaded color controls.
        lstViewLay.BringToFront()
        LAY_COL_NAME_SET(0)

        If SOU_NO_MAX > YOKO_SW_MAXNO Then
            a2 = YOKO_SW_MAXNO
        Else
            a2 = SOU_NO_MAX
        End If

        ' The packet is formatted at 4096 bytes and then initialised. A contact server is set only
        ' when the NSP_HOST environment variable is non-empty. Each call's return code overwrites
        ' CreateRet in turn, and all of this runs before the protection check a few lines down.
        CreateRet = RNBOsproFormatPacket(ApiPack, 4096)
        System.Windows.Forms.Application.DoEvents()
        CreateRet = RNBOsproInitialize(ApiPack)
        System.Windows.Forms.Application.DoEvents()
        strValue = Environ("NSP_HOST")
        If strValue <> "" Then
            CreateRet = RNBOsproSetContactServer(ApiPack, strValue)
        End If

        GetRecentFiles()

        'プロテクトチェック
        KeyCheck(0)

        _ll_sepa2.Visible = False
        _ll_Property.Visible = True
        _ll_CheckMode.Visible = True
        ' The layer menu is shown and its click handler run directly. The ListView gets an image
        ' list with images 1 pixel wide and MENU_PARTL high, which sets the minimum row height of
        ' its items.
        If License.IsDC Then
            _lay_lay.Visible = True
            _lay_Click(_lay_lay, New System.EventArgs())
            imageList1 = New System.Windows.Forms.ImageList
            imageList1.ImageSize = New System.Drawing.Size(1, MENU_PARTL)
            Me.LayerList.SmallImageList = imageList1
        End If

        VLP_SubPanel.Visible = True
        ChengeToolStripMenuItem.Visible = False
        tss_llchange.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        ' The layer-change status item is visible exactly when License.IsDC is true.
        If License.IsDC Then
            tss_llchange.Visible = True
        Else
            tss_llchange.Visible = False
        End If

        Me.Left = 0
        ' The form becomes visible while it sits below the screen, then moves to the top-left.
        ' DoEvents lets the pending show and layout work finish before sizes are reapplied.
        Me.Top = System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height * 2
        Me.Left = 0
        Me.Visible = True
        Me.Top = 0
        System.Windows.Forms.Application.DoEvents()
        HSCL1.Height = cu_h

        work_dw.Width = cu_w
        work_dw.Height = cu_h

        work_dw.P1.Width = cu_w
        work_dw.P1.Height = cu_h
        ' The drawing window is shown fully transparent and events are pumped before it is made
        ' opaque.
        work_dw.Opacity = 0
        work_dw.Visible = True
        System.Windows.Forms.Application.DoEvents()
        work_dw.Opacity = 1
        DISP_KARI_G(1)
        D_CODE_set()
        ' The pen width comes from DRAW_HABA, which is set to 1 earlier in this handler.
        work_dw.P1Graphics.DrawWidth = DRAW_HABA


        PayViewSim = 0
        ModelName = "PELRANO Viewer"
        If PayViewer Then
            If MODELNO = MENU_PARTF Or MODELNO = MENU_NAMEF Then
                a1(71).Visible = True
                tbrButton.Items.Item(MENU_NETLS).ToolTipText = ResourcesGetString(10229)
            End If
            ' Only the Pro and Lite models get a resource-based name. Every other model builds its
            ' name from the PayViewer bits below.
            If MODELNO = MENU_PARTF Then
                ModelName = ResourcesGetString(8778) & " Pro"
            ElseIf MODELNO = MENU_NAMEF Then
                ModelName = ResourcesGetString(8778) & " Lite"
            Else
                ' This branch is taken only when MODELNO is neither MENU_PARTF nor MENU_NAMEF. Bit
                ' 128 opens "PELRANO Sim (" here and closes it with ")" below.
                If PayViewer And 128 Then
                    PayViewSim = 2
                    ModelName = "PELRANO Sim ("
                Else
                    ModelName = "PELRANO"
                End If
                ' Tool names are appended in bit order. For example, PayViewer = 3 gives "PELRANO
                ' PWS  DSN Viewer".
                If PayViewer And 1 Then ModelName = ModelName & " PWS "
                If PayViewer And 2 Then ModelName = ModelName & " DSN "
                If PayViewer And 4 Then ModelName = ModelName & " NC "
                If PayViewer And 8 Then ModelName = ModelName & " GNMA "
                If PayViewer And 16 Then ModelName = ModelName & " EXP "
                If PayViewer And MENU_SIMLS Then ModelName = ModelName & " ALG "
                If PayViewer And 256 Then ModelName = ModelName & " BD "
                ' The closing text depends on the bits. Bit 128 closes the parenthesis, bit 64
                ' (without 128) appends a resource string, and otherwise "Viewer" is appended.
                If PayViewer And 128 Then
                    ModelName = ModelName & ")"
                ElseIf PayViewer And 64 Then
                    ModelName = ModelName & " " & ResourcesGetString(9998)
                Else
                    ModelName = ModelName & "Viewer"
                End If
            End If

            ' Bit 64 switches several toolbar tooltips to other resource texts, shows menu item
            ' 152 disabled and hides item 65. Without that bit, item 152 is hidden instead.
            If PayViewer And 64 Then
                tbrButton.Items.Item(0).ToolTipText = ResourcesGetString(6516)
                tbrButton.Items.Item(2).ToolTipText = ResourcesGetString(9148)
                a1(152).Visible = True
                a1(152).Enabled = False
                a1(65).Visible = False
                a1(65).Visible = False
                tbrButton.Items.Item(MENU_PCSW).ToolTipText = ResourcesGetString(9240)
                tbrButton.Items.Item(MENU_HOLEV).ToolTipText = ResourcesGetString(9241)
                tbrButton.Items.Item(36).ToolTipText = ResourcesGetString(9242)
            Else
                tbrButton.Items.Item(0).ToolTipText = ResourcesGetString(4069)
                tbrButton.Items.Item(2).ToolTipText = ResourcesGetString(4068)
                a1(152).Visible = False
                tbrButton.Items.Item(MENU_HOLEV).ToolTipText = ResourcesGetString(9242)
            End If
            Timer2.Enabled = False
        End If


        ' a5(9) is enabled only when PayViewer is non-zero and the model is MENU_PARTF. Timer2
        ' ends up disabled in every case.
        a5(9).Enabled = False
        If PayViewer Then
            If MODELNO = MENU_PARTF Then
                _a1_HoleView.Enabled = True
                a5(9).Enabled = True
            End If
        End If
        Timer2.Enabled = False

        ' The stored position and size are in twips and reflect the form after it was moved to
        ' Left 0, Top 0.
        M_Top = VB6.PixelsToTwipsY(Me.Top)
        M_Left = VB6.PixelsToTwipsX(Me.Left)
        M_Width = VB6.PixelsToTwipsX(Me.Width)
        M_Height = VB6.PixelsToTwipsY(Me.Height)

        mdlPTN_Input.SetPTNGlobal()

        PCB_LOAD_NONO()
        GRID_DEF_SET()

        ToolTip1.SetToolTip(DISP_ON, ResourcesGetString(3264))
        ToolTip1.SetToolTip(DISP_OFF, ResourcesGetString(3263))


        lstViewLay.Top = DISP_ON.Top
        ' The list starts level with DISP_ON and extends to the bottom of yoko's client area.
        lstViewLay.Height = yoko.ClientRectangle.Height - lstViewLay.Top
        lstViewLay.Items.Clear()

        Model_Check()

        cm_w = 0
        ' The sum is taken after Model_Check, so it counts whichever toolbar items are visible at
        ' that point. For example, visible widths of 23, 23 and 40 place the grid frame at 86.
        For i = 0 To tbrButton.Items.Count - 1
            If tbrButton.Items.Item(i).Visible = True Then
                cm_w = cm_w + tbrButton.Items.Item(i).Width
            End If
        Next
        GRDframe.Left = cm_w

        SetLayerZoku()
        BoardType = 1
        BMPDifTP = 1
        BMPDifLY(0) = 0 : BMPDifLY(1) = 0

        PrpWinT = SubFileLyoutModule.Config.View.PRPWINT
        PrpWinL = SubFileLyoutModule.Config.View.PRPWINL
        MniWinT = SubFileLyoutModule.Config.View.MNIWINT
        MniWinL = SubFileLyoutModule.Config.View.MNIWINL
        MniWinW = SubFileLyoutModule.Config.View.MNIWINW
        MniWinH = SubFileLyoutModule.Config.View.MNIWINH
        AutoSet = SubFileLyoutModule.Config.View.AUTO
        AllLay = SubFileLyoutModule.Config.View.ALLLAY
        ' Element 0 of each list holds, as text, the count of names that follow. BSFCon has "3"
        ' and three names, WSFCon "1" and one, CCFCon "2" and two.
        BSFCon(0) = "3" : BSFCon(1) = "contour_lay_no" : BSFCon(2) = "wire_lay_spec" : BSFCon(3) = "art_lay_spec"
        WSFCon(0) = "1" : WSFCon(1) = "nomal_spec"
        WSFSCon(0) = "1" : WSFSCon(1) = "plane_layer"
        CCFCon(0) = "2" : CCFCon(1) = "power" : CCFCon(2) = "ground"
        CRPPrmPF(0) = "MDF"
        CRPPrmPF(1) = "UDF"
        CRPPrmPF(2) = "BSF"
        CRPPrmPF(3) = "CCF"
        CRPPrmPF(4) = "WSF"
        Imagein = False
        PriPrp(0) = 1 : PriPrp(1) = -1 : PriPrp(2) = 1
        CurDis = 0
        ComDis = 1

        RefSize(0) = 0.1
        RefSize(1) = 0.2
        RefSize(2) = 0.3
        RefSize(3) = 0.5
        RefSize(4) = 0.8
        RefSize(5) = 1
        RefSize(6) = 1.2
        RefSize(7) = 1.5
        RefSize(8) = 2
        RefSize(9) = 2.8
        RefSize(10) = 4
        ' Index 5 of the 11-entry table is the default, so REF_SIZE starts at 1.
        RefSZNo = 5
        REF_SIZE = RefSize(RefSZNo)
        DefHatch = 2

        PinSize(0) = 6
        PinSize(1) = 8
        PinSize(2) = 10
        PinSize(3) = 12
        PinSize(4) = 13
        PinSize(5) = 14
        PinSize(6) = 15
        PinSize(7) = 16
        PinSize(8) = 18
        PinSize(9) = 21
        PinSize(10) = MENU_MEAS
        ' As with reference sizes, index 5 is the default, so DPinSiz starts at 14.
        PinSZNo = 5
        DPinSiz = PinSize(PinSZNo)

        bmres = SubFileLyoutModule.Config.View.CopperRes
        outlay = SubFileLyoutModule.Config.View.OutwardLay

        Default_Color(0) = System.Drawing.Color.FromArgb(128, 128, 0)
        Default_Color(1) = System.Drawing.Color.FromArgb(255, 0, 0)
        Default_Color(2) = System.Drawing.Color.FromArgb(0, 255, 0)
        Default_Color(3) = System.Drawing.Color.FromArgb(255, 255, 0)
        Default_Color(4) = System.Drawing.Color.FromArgb(0, 0, 255)
        Default_Color(5) = System.Drawing.Color.FromArgb(255, 0, 255)
        Default_Color(6) = System.Drawing.Color.FromArgb(0, 255, 255)
        Default_Color(7) = System.Drawing.Color.FromArgb(255, 255, 255)

        Default_Color(8) = System.Drawing.Color.FromArgb(0, 255, 160)
        Default_Color(9) = System.Drawing.Color.FromArgb(192, 64, 64)
        Default_Color(10) = System.Drawing.Color.FromArgb(0, 128, MENU_SIMLS)
        Default_Color(11) = System.Drawing.Color.FromArgb(255, 192, 0)
        Default_Color(12) = System.Drawing.Color.FromArgb(MENU_SIMLS, 96, 128)
        Default_Color(13) = System.Drawing.Color.FromArgb(160, 160, 160)
        Default_Color(14) = System.Drawing.Color.FromArgb(64, 192, 255)
        Default_Color(MENU_NETLS) = System.Drawing.Color.FromArgb(176, 176, 176)
        ' Indexes from 16 up to MENU_NETLS repeat the 16-entry palette. For example, index 17
        ' copies index 1, which is red (255, 0, 0).
        For i = 16 To MENU_NETLS
            Default_Color(i) = Default_Color(i Mod 16)
        Next i
        BDRCType = 1

        DRCMAP_SET(1, 1)

        flgWait = 0

        SetTitle("")
        System.Windows.Forms.Application.DoEvents()

        'マウスガイドの設定
        MSG_NO = 1
        ' The four mouse-guide texts fill indexes 0 to 3 from resources, and MSG_NO starts at 1.
        MSG_PR(0) = ResourcesGetString(1265)
        MSG_PR(1) = ResourcesGetString(1267)
        MSG_PR(3) = ResourcesGetString(1264)
        MSG_PR(2) = ResourcesGetString(1266)

        FORM_LOAD_SW = 1

        measure_F = 0
        ReDim RP_TBL(0)
        host = SubFileLyoutModule.Config.View.Reference
        ' An empty Reference setting is written back to the config as "1" and treated as 1.
        ' Otherwise Val parses it, so "2" turns the reference options on and "abc" gives 0,
        ' leaving them off.
        If Len(host) = 0 Then
            SubFileLyoutModule.Config.View.Reference = "1"
            CRType = 1
        Else
            CRType = Val(host)
        End If
        If CRType Then
            BH_T.Checked = True
            BH_B.Checked = True
            BH_T2.Checked = True
            BH_B2.Checked = True
            REF_TYPE = 3
            VLP_SubPanel.Height = MENU_GRAY
        End If

        'システム情報ファイルの取得
        DataSet.Instance.SystemValues.Load()
        GridSelView()
        DispAllways = True              '常に表示を行っているか
        Scl_Flg = 1
        ' The command line is handled only after the system values are loaded and FORM_LOAD_SW has
        ' become 1.
        CheckCommandLine()
        PCB_Flg = 0
        LimitLay = 64
        BOARD_TYPE = 1
        ' DMPoint = 1 gives a cross cursor. Any other value checks the MENU_APATR item and uses an
        ' arrow. WCursor keeps the chosen cursor for later use.
        If DMPoint = 1 Then
            work_dw.P1.Cursor = System.Windows.Forms.Cursors.Cross
            WCursor = System.Windows.Forms.Cursors.Cross
        Else
            a5(MENU_APATR).Checked = True
            work_dw.P1.Cursor = System.Windows.Forms.Cursors.Arrow
            WCursor = System.Windows.Forms.Cursors.Arrow
        End If
        ' Free-viewer licenses show three extra menu items. The update check, which is passed the
        ' running application's version, runs only when the Update setting is on.
        If License.IsFreeViewer Then
            _a6_10.Visible = True
            _a6_11.Visible = True
            _a6_15.Visible = True
            _a6_11.Checked = SubFileLyoutModule.Config.View.Update
            If SubFileLyoutModule.Config.View.Update Then
                UpdateCheck(My.Application.Info.Version)
            End If
        End If

        ' Menus are set up last, after the model, license and layer settings above have taken
        ' effect.
        MainMenuSet()
        RENUEWAL2019_MenuDell()
        OpenFileTab.Visible = False
        pWk_dw.Visible = False
        Exit Sub
L0:
        ' Both branches resume at the statement after the one that failed, so an error in any step
        ' skips only that step and the load continues.
        If Err.Number = 53 Then Resume Next
        Resume Next
    End Sub

#End Region

    Private Sub RENUEWAL2019_MenuDell()

    End Sub

End Class
