' Holds 33 single-precision display parameters in one fixed-length array that marshals as a flat
' block, and copies them by fixed slot number to and from the DspAll and DspData records and into
' a PUB2. The four Dsp copy methods share one slot map in which slot 6 and slots 31 and 32 are
' never touched, so those slots keep whatever was stored there. Initialize must run before any
' method here, since each one indexes R without allocating it.
Imports System.Runtime.InteropServices

<System.Runtime.InteropServices.StructLayoutAttribute(System.Runtime.InteropServices.LayoutKind.Sequential)> _
Public Structure PUB
    Implements Common.IFixedArrayInterface
    ''' <summary>
    ''' SizeConst 33 matches VBFixedArray(32), whose argument is the upper bound, so indexes run 0
    ''' to 32.
    ''' </summary>
    <MarshalAs(UnmanagedType.ByValArray, SizeConst:=33), VBFixedArray(32)> Public R() As Single ' SINGLE 実数(単精度) SINGLE-PRECISION FLOATING-POINT
#Region "IFixedArrayInterface"

    Public Sub Initialize() Implements Common.IFixedArrayInterface.Initialize
        ' ReDim gives a fresh zero-filled array, so calling it again discards any stored values.
        ReDim R(32)
    End Sub
#End Region

    '==========================================
    Sub toDspAll(ByRef toData As Common.DspAll)
        ' Copies by slot number; toData is ByRef, so the caller's record is filled in place and
        ' its fields not in the map keep their values.
        With toData
            .XC = R(0)
            .YC = R(1)
            .xcz = R(2)
            .ycz = R(3)
            .act_layer = R(4)
            .disp_width = R(5)
            .xmin = R(7)
            .ymin = R(8)
            .xmax = R(9)
            .ymax = R(10)
            .zx1 = R(11)
            .zy1 = R(12)
            .zx2 = R(13)
            .zy2 = R(14)
            .disp_sw = R(15)
            .dot1 = R(16)
            .dot1_zm = R(17)
            .disp_hatch = R(18)
            .draw_mode = R(19)
            .draw_color = R(20)
            .cnt = R(21)
            .disp_ref = R(22)
            .REF_SW = R(23)
            .dev_type = R(24)

            .disp_coc = R(25)
            .COC_SW = R(26)
            .disp_taper = R(27)
            .disp_nega = R(28)
            .rOffset_type = R(29)  ' レジパターンオフセットタイプ
            .rOffset_len = R(30)   ' レジパターンオフセットタイプ長さ
        End With
    End Sub
    ''' <summary>
    ''' Reverse of toDspAll with the same slot map; because PUB is a structure, this writes into the
    ''' instance it is called on, and R(6) is left unchanged.
    ''' </summary>
    Sub fromDspAll(ByVal fromData As Common.DspAll)
        With fromData
            R(0) = .XC
            R(1) = .YC
            R(2) = .xcz
            R(3) = .ycz
            R(4) = .act_layer
            R(5) = .disp_width
            R(7) = .xmin
            R(8) = .ymin
            R(9) = .xmax
            R(10) = .ymax
            R(11) = .zx1
            R(12) = .zy1
            R(13) = .zx2
            R(14) = .zy2
            R(15) = .disp_sw
            R(16) = .dot1
            R(17) = .dot1_zm
            R(18) = .disp_hatch
            R(19) = .draw_mode
            R(20) = .draw_color
            R(21) = .cnt
            R(22) = .disp_ref
            R(23) = .REF_SW
            R(24) = .dev_type

            R(25) = .disp_coc
            R(26) = .COC_SW
            R(27) = .disp_taper
            R(28) = .disp_nega
            R(29) = .rOffset_type  ' レジパターンオフセットタイプ
            R(30) = .rOffset_len   ' レジパターンオフセットタイプ長さ
        End With
    End Sub

    '==========================================
    Sub toDspData(ByRef toData As Common.DspData)
        ' Uses the same slot map as toDspAll and only the field names differ, e.g. slot 2 goes to
        ' zxc here and to xcz there, and slots 11 to 14 go to zxmin..zymax instead of zx1..zy2.
        With toData
            .XC = R(0)
            .YC = R(1)
            .zxc = R(2)
            .zyc = R(3)
            .act_layer = R(4)
            .disp_width = R(5)
            .xmin = R(7)
            .ymin = R(8)
            .xmax = R(9)
            .ymax = R(10)
            .zxmin = R(11)
            .zymin = R(12)
            .zxmax = R(13)
            .zymax = R(14)
            .disp_sw = R(15)
            .dot1 = R(16)
            .zdot1 = R(17)
            .disp_hatch = R(18)
            .draw_mode = R(19)
            .draw_color = R(20)
            .CNT = R(21)
            .disp_ref = R(22)
            .REF_SW = R(23)
            .dev_type = R(24)

            .disp_coc = R(25)
            .COC_SW = R(26)
            .disp_taper = R(27)
            .disp_nega = R(28)
            .rOffset_type = R(29)   ' レジパターンオフセットタイプ
            .rOffset_len = R(30)   ' レジパターンオフセットタイプ長さ
        End With
    End Sub
    ''' <summary>
    ''' Mirror of toDspData; each of the four methods writes the map out by hand, so a new slot has
    ''' to be added to all four.
    ''' </summary>
    Sub fromDspData(ByVal fromData As Common.DspData)
        With fromData
            R(0) = .XC
            R(1) = .YC
            R(2) = .zxc
            R(3) = .zyc
            R(4) = .act_layer
            R(5) = .disp_width
            R(7) = .xmin
            R(8) = .ymin
            R(9) = .xmax
            R(10) = .ymax
            R(11) = .zxmin
            R(12) = .zymin
            R(13) = .zxmax
            R(14) = .zymax

            R(15) = .disp_sw
            R(16) = .dot1
            R(17) = .zdot1
            R(18) = .disp_hatch
            R(19) = .draw_mode
            R(20) = .draw_color
            R(21) = .CNT
            R(22) = .disp_ref
            R(23) = .REF_SW
            R(24) = .dev_type

            R(25) = .disp_coc
            R(26) = .COC_SW
            R(27) = .disp_taper
            R(28) = .disp_nega
            R(29) = .rOffset_type   ' レジパターンオフセットタイプ
            R(30) = .rOffset_len   ' レジパターンオフセットタイプ長さ
        End With
    End Sub
    '==============================
    Public Sub toPUB2(ByRef toData As PUB2)
        ' toData.R must already be allocated with at least 19 slots; slots 0 to 18 are widened
        ' from Single to Double.
        Dim ii As Integer
        With toData
            For ii = 0 To 19 - 1
                .R(ii) = R(ii)
            Next
            ' QBColor(0) yields 0, the colour value for black, so L is always 0 after this call.
            .L = QBColor(0)
            ' R1 takes slot 20, not slot 19; L1 is Integer, so slot 21 is rounded on assignment
            ' with halves going to the even number, e.g. 2.5 gives 2 and 3.5 gives 4.
            .R1 = R(20)
            .L1 = R(21)
        End With
    End Sub
End Structure
