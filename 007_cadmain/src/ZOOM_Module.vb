''' <summary>
''' Gives read-only access to the zoom view's bounds, scale factors and cursor state. Each property
''' reads work_dw.ZOOM afresh on every call, so nothing is cached. None has a setter, so any change
''' has to go through work_dw.ZOOM.
''' </summary>
Module ZOOM_Module

    ''' <summary>
    ''' Always 0, whatever the zoom state.
    ''' </summary>
    Public ReadOnly Property ZOOMSW() As Short
        Get
            Return 0
        End Get
    End Property

    ''' <summary>
    ''' zx1 and zy1 are the minimum corner of the zoom area; zx2 and zy2 are the maximum corner.
    ''' </summary>
    Public ReadOnly Property zx1() As Double
        Get
            Return work_dw.ZOOM.MinX
        End Get
    End Property
    Public ReadOnly Property zy1() As Double
        Get
            Return work_dw.ZOOM.MinY
        End Get
    End Property
    Public ReadOnly Property zx2() As Double
        Get
            Return work_dw.ZOOM.MaxX
        End Get
    End Property
    Public ReadOnly Property zy2() As Double
        Get
            Return work_dw.ZOOM.MaxY
        End Get
    End Property
    Public ReadOnly Property DOT1_SIZE_ZM() As Single
        Get
            Return work_dw.ZOOM.MmPerDot
        End Get
    End Property
    Public ReadOnly Property POL_ZXC() As Double
        Get
            Return work_dw.ZOOM.PixelPerMmX
        End Get
    End Property
    Public ReadOnly Property POL_ZYC() As Double
        Get
            Return work_dw.ZOOM.PixelPerMmY
        End Get
    End Property
    Public ReadOnly Property twip_to_sX_ZM() As Single
        Get
            Return work_dw.ZOOM.MmPerTwipX
        End Get
    End Property
    ''' <summary>
    ''' Turns the Boolean HasDisplaied into 1 or 0 for callers that test a Short.
    ''' </summary>
    Public ReadOnly Property CURZ_DISP_SW() As Short
        Get
            If work_dw.ZOOM.GCursor.HasDisplaied Then
                Return 1
            Else
                Return 0
            End If
        End Get
    End Property
End Module
