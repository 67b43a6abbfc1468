' Builds PUB parameter blocks for the drawing routines from the current view state held in module
' variables: pan and zoom centres, view windows, dot sizes, the active layer and display switches.
' Three methods fill the R slots directly after Initialize; CreateForDisplayBlock fills a DspAll
' and converts it with fromDspAll.
Imports Common.Vb6Enum_MODULE
Imports Common


Imports cad_main有償版.work_Module
Imports cad_main有償版.ZOOM_Module

Imports DataSetLibrary
Imports DataSetLibrary.FilePackage.FileLyoutModule
Imports DataSetLibrary.FilePackage

Friend Class FactoryPUB

    ''' <summary>
    ''' Caller values go to slots 22, 23, 25 and 26; slots 20, 21, 24 and 27 are zero.
    ''' </summary>
    Public Function CreateForDisplayAll(ByVal mode As Short, ByVal refsize As Single, ByVal reftype As Short, ByVal cocsize As Single, ByVal coctype As Short) As PUB

        Dim pub0 As PUB = New PUB
        pub0.Initialize()
        pub0.R(0) = POL_XC
        pub0.R(1) = POL_YC
        pub0.R(2) = POL_ZXC
        pub0.R(3) = POL_ZYC
        pub0.R(4) = ACT_SOU_NO
        pub0.R(5) = haba_sw
        ' ConstructPT adds bit 4 to the width switch, e.g. a haba_sw of 1 becomes 5; a value
        ' already holding 4 is unchanged.
        If ConstructPT Then
            pub0.R(5) = CLng(pub0.R(5)) Or 4
        End If
        pub0.R(6) = GBER_IN_SW
        pub0.R(7) = MX1
        pub0.R(8) = MY1
        pub0.R(9) = MX2
        pub0.R(10) = MY2
        pub0.R(11) = zx1
        pub0.R(12) = zy1
        pub0.R(13) = zx2
        pub0.R(14) = zy2
        pub0.R(15) = mode
        pub0.R(16) = DOT1_SIZE
        pub0.R(17) = DOT1_SIZE_ZM
        pub0.R(18) = SYS_PARA(2)
        ' A stored -1 is passed as -2, so an output of -1 comes only from HatSW being off.
        If pub0.R(18) = -1 Then
            pub0.R(18) = -2
        End If
        If Not HatSW Then
            pub0.R(18) = -1
        End If
        ' SYS_PARA(10) of 1 selects 13; any other value selects 15.
        If SYS_PARA(10) = 1 Then
            pub0.R(19) = 13
        Else
            pub0.R(19) = 15
        End If
        pub0.R(20) = 0
        pub0.R(21) = 0
        pub0.R(22) = refsize
        pub0.R(23) = reftype
        pub0.R(24) = 0
        pub0.R(25) = cocsize
        pub0.R(26) = coctype
        pub0.R(27) = 0
        If Not NegaSW Then
            pub0.R(28) = 0
        Else
            pub0.R(28) = 1
        End If
        pub0.R(29) = SubFileLyoutModule.Config().SysVal().rOffType
        pub0.R(30) = CSng(SubFileLyoutModule.Config().SysVal().rOffLen)

        Return pub0
    End Function

    '------------------------------------------------------------------------------------------------------
    'ファクトリー用のコンストラクタ　汎用
    '------------------------------------------------------------------------------------------------------
    Public Function CreateForDisplayBlock(ByVal mode As Short, ByVal num As Short, ByVal color As Single, ByVal drawmode As Vb6DrawMode) As PUB '汎用

        ' Zoom centres are copied only for modes 2 and 3. Gerber input, device type and negative
        ' display are always zero here, and the count passed on is num plus one.
        Dim dpub As New DspAll
        Dim pub0 As New PUB

        dpub.XC = POL_XC
        dpub.YC = POL_YC
        If mode = 2 Or mode = 3 Then
            dpub.xcz = POL_ZXC
            dpub.ycz = POL_ZYC
        End If
        dpub.act_layer = ACT_SOU_NO
        dpub.disp_width = haba_sw
        If ConstructPT Then
            dpub.disp_width = CLng(dpub.disp_width) Or 4
        End If
        dpub.gerber_in = 0
        dpub.xmin = MX1
        dpub.ymin = MY1
        dpub.xmax = MX2
        dpub.ymax = MY2
        dpub.zx1 = zx1
        dpub.zy1 = zy1
        dpub.zx2 = zx2
        dpub.zy2 = zy2
        dpub.disp_sw = mode
        dpub.dot1 = DOT1_SIZE
        dpub.dot1_zm = DOT1_SIZE_ZM
        dpub.disp_hatch = SYS_PARA(2)
        If dpub.disp_hatch = -1 Then
            dpub.disp_hatch = -2
        End If
        dpub.draw_mode = drawmode
        dpub.draw_color = color
        dpub.cnt = num + 1
        ' Reference size and type come from REF_SIZE and REF_TYPE, not from parameters as in
        ' CreateForDisplayAll.
        dpub.disp_ref = REF_SIZE
        dpub.REF_SW = REF_TYPE
        dpub.dev_type = 0
        dpub.disp_nega = 0
        dpub.rOffset_type = SubFileLyoutModule.Config().SysVal().rOffType
        dpub.rOffset_len = CSng(SubFileLyoutModule.Config().SysVal().rOffLen)
        pub0.Initialize()
        pub0.fromDspAll(dpub)

        Return pub0

    End Function

    ''キャラクター座標

    ''---------------------------X,Yは一般で取って使うため省略
    Public Function CreateForDISP_CHR(ByVal mode As Short, ByVal color As Single, ByVal drawmode As Vb6DrawMode) As PUB

        Dim pub0 As New PUB
        pub0.Initialize()
        ' Mode 1 takes the normal view centre, window and dot size; any other mode takes the
        ' zoomed ones.
        If mode = 1 Then
            pub0.R(0) = POL_XC
            pub0.R(1) = POL_YC
            pub0.R(4) = MX1
            pub0.R(5) = MY1
            pub0.R(6) = MX2
            pub0.R(7) = MY2
            pub0.R(8) = DOT1_SIZE
        Else
            pub0.R(0) = POL_ZXC
            pub0.R(1) = POL_ZYC
            pub0.R(4) = zx1
            pub0.R(5) = zy1
            pub0.R(6) = zx2
            pub0.R(7) = zy2
            pub0.R(8) = DOT1_SIZE_ZM
        End If
        pub0.R(2) = ACT_SOU_NO
        pub0.R(3) = haba_sw
        If ConstructPT Then
            pub0.R(3) = CLng(pub0.R(3)) Or 4
        End If
        pub0.R(9) = drawmode
        pub0.R(19) = color

        Return pub0

    End Function

    ''PADサイズサンプルはそのまま
    Public Function CreateForDisplayMini(ByVal mini_w As Single) As PUB

        ' One factor scales the full extents into width mini_w for both axes, keeping the aspect
        ' ratio; slot 16 holds its inverse. E.g. extents 0 to 200 with mini_w 50 give 0.25 in
        ' slots 0 and 1 and 4 in slot 16.
        Dim pub0 As New PUB
        pub0.Initialize()
        pub0.R(0) = mini_w / (X_MAX - X_MIN)
        pub0.R(1) = pub0.R(0)
        pub0.R(4) = ACT_SOU_NO
        pub0.R(5) = 0
        pub0.R(6) = GBER_IN_SW
        pub0.R(7) = X_MIN
        pub0.R(8) = Y_MIN
        pub0.R(9) = X_MAX
        pub0.R(10) = Y_MAX
        pub0.R(11) = zx1
        pub0.R(12) = zy1
        pub0.R(13) = zx2
        pub0.R(14) = zy2
        pub0.R(15) = 1
        pub0.R(16) = (X_MAX - X_MIN) / mini_w
        pub0.R(17) = DOT1_SIZE_ZM
        ' Hatching is off and slot 19 is fixed at 13, whatever SYS_PARA holds.
        pub0.R(18) = -1
        pub0.R(19) = 13
        pub0.R(20) = 0
        pub0.R(21) = 0
        pub0.R(22) = 0
        pub0.R(28) = 0
        pub0.R(29) = 0
        pub0.R(30) = 0

        Return pub0

    End Function


End Class
