' Exposes read-only module-level properties that forward scale factors, window size and cursor
' state from the work_dw drawing window under short global names. Each getter reads work_dw on
' every access, so callers see its current values without caching.
Imports Microsoft.VisualBasic.Compatibility.VB6

Module work_Module

    Public ReadOnly Property twip_to_sX() As Single
        Get
            twip_to_sX = cad_main有償版.work_dw.MmPerTwipX
        End Get
    End Property
    Public ReadOnly Property twip_to_sY() As Single
        Get
            twip_to_sY = cad_main有償版.work_dw.MmPerTwipY
        End Get
    End Property
    Public ReadOnly Property DOT1_SIZE() As Single '1ドットの画面上での大きさ
        Get
            DOT1_SIZE = cad_main有償版.work_dw.MmPerDot
        End Get
    End Property

    Public ReadOnly Property POL_XC() As Double
        Get
            POL_XC = cad_main有償版.work_dw.PixelPerMmX
        End Get
    End Property
    Public ReadOnly Property POL_YC() As Double
        Get
            POL_YC = cad_main有償版.work_dw.PixelPerMmY
        End Get
    End Property


    ''' <summary>
    ''' work_dw keeps its size in twips; the VB6 compatibility helpers convert it to pixels here.
    ''' </summary>
    Public ReadOnly Property w_height() As Single
        Get
            w_height = CSng(TwipsToPixelsY(cad_main有償版.work_dw.TwipHeight))
        End Get
    End Property
    Public ReadOnly Property w_width() As Single
        Get
            w_width = CSng(TwipsToPixelsX(cad_main有償版.work_dw.TwipWidth))
        End Get
    End Property

    ''' <summary>
    ''' The cursor's displayed flag becomes 1 when shown and 0 otherwise, for callers that test a
    ''' Short.
    ''' </summary>
    Public ReadOnly Property CUR_DISP_SW() As Short
        Get
            If cad_main有償版.work_dw.GCursor.HasDisplaied Then
                CUR_DISP_SW = 1
            Else
                CUR_DISP_SW = 0
            End If
        End Get
    End Property

End Module
