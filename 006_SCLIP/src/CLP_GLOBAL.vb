' Shared declarations for the clipboard-capture program: Win32 entry points, fixed-size record
' structures, global buffers and a font routine that rebuilds a form's fonts for the user's
' locale. SetCharset drives the font work by calling SetProperFont on the form and on each control
' directly in its Controls collection. SetProperFont in turn asks NewCharsetFont for a replacement
' font. The structures hold arrays that stay Nothing until their Initialize method runs ReDim, so
' callers must call Initialize before touching those arrays.
Option Strict Off
Option Explicit On
Module CLP_GLOBAL

    Public Declare Function GetExitCodeProcess Lib "kernel32" (ByVal hProcess As Integer, ByRef lpExitCode As Integer) As Integer
    Public Declare Function GetExitCodeThread Lib "kernel32" (ByVal hThread As Integer, ByRef lpExitCode As Integer) As Integer
    Public Declare Sub Sleep Lib "kernel32" (ByVal dwMilliseconds As Integer)
    Public Declare Function OpenProcess Lib "kernel32" (ByVal dwAccess As Integer, ByVal flnherit As Short, ByVal hObject As Integer) As Integer
    Public Declare Function TerminateProcess Lib "kernel32" (ByVal hProcess As Integer, ByVal uExitCode As Integer) As Integer
    Public Declare Function CloseHandle Lib "kernel32" (ByVal hObject As Integer) As Integer
    Private Declare Function GetUserDefaultLCID Lib "kernel32" () As Integer
    Public Declare Sub StretchBlt Lib "gdi32" (ByVal hdc As IntPtr, ByVal X As Integer, ByVal Y As Integer, ByVal nWidth As Integer, ByVal nHeight As Integer, ByVal hSrcDC As IntPtr, ByVal xSrc As Integer, ByVal ySrc As Integer, ByVal nSrcWidth As Integer, ByVal nSrcHeight As Integer, ByVal dwRop As Integer)

    ''' <summary>
    ''' The VBFixedArray bound of 16 and ReDim Data(16) both give 17 bytes, indexes 0 to 16;
    ''' APIPACKET follows the same rule and gets 4097 bytes.
    ''' </summary>
    Public Structure DATAQUERY
        <VBFixedArray(16)> Public Data() As Byte

        Public Sub Initialize()
            ReDim Data(16)
        End Sub
    End Structure
    Public Datain As DATAQUERY
    Public Dataout As DATAQUERY
    Public Structure APIPACKET
        <VBFixedArray(4096)> Public Data() As Byte

        Public Sub Initialize()
            ReDim Data(4096)
        End Sub
    End Structure

    Private Const DEFAULT_CHARSET As Short = 1
    Private Const SYMBOL_CHARSET As Short = 2
    Private Const SHIFTJIS_CHARSET As Short = 128
    Private Const HANGEUL_CHARSET As Short = 129
    Private Const CHINESEBIG5_CHARSET As Short = 136
    Private Const CHINESESIMPLIFIED_CHARSET As Short = 134
    Private Const WC_NO_BEST_FIT_CHARS As Integer = &H400

    Private Const CP_ACP As Short = 0
    Private Const CP_OEMCP As Short = 1
    Private Const CP_MACCP As Short = 2
    Private Const CP_THREAD_ACP As Short = 3
    Private Const CP_SYMBOL As Short = 42
    Private Const CP_UTF7 As Integer = 65000
    Private Const CP_UTF8 As Integer = 65001

    Public ApiPack As APIPACKET
    Public pHandle As Integer

    Public Structure DCR_PP
        <VBFixedArray(15)> Public R() As Single

        Public Sub Initialize()
            ReDim R(15)
        End Sub
    End Structure
    ''' <summary>
    ''' DPP(0) holds a single element, and that element's R array still needs Initialize before use.
    ''' </summary>
    Public DPP(0) As DCR_PP

    Public Structure DCR_MP
        <VBFixedArray(3)> Public R() As Single
        <VBFixedArray(3)> Public c() As Single
        <VBFixedArray(256)> Public LY() As Short

        Public Sub Initialize()
            ReDim R(3)
            ReDim c(3)
            ReDim LY(256)
        End Sub
    End Structure
    Public DRCM As DCR_MP

    Public Structure DRC_ERRDT
        Dim typ As Integer
        <VBFixedArray(4)> Public R() As Single

        Public Sub Initialize()
            ReDim R(4)
        End Sub
    End Structure
    Public DREED() As DRC_ERRDT

    Public Structure CUTR
        Dim FLG As Short
        Dim RNO As Short
        Dim Left_Renamed As Short
        Dim Top As Short
        Dim Width As Short
        Dim Height As Short
        Dim D_W As Short
        Dim D_COL As Integer
    End Structure
    Public CUT_VR() As Common.Structures_MODULE.CUTV
    Public CUT_MG0 As CUTR
    ''' <summary>
    ''' A two-dimensional table of 9 by 23 CUTR records, with indexes 0 to 8 and 0 to 22.
    ''' </summary>
    Public CUT_MG(8, 22) As CUTR

    Public INTR_FIL(300) As String

    Public datum, oPass1, wPass
    Public oPass2, dID
    Public Sub RIREKI_MEMO()
        Exit Sub
    End Sub

    Public OUT_LOOK_SW As Short
    Public OUT_LK_PASS As String
    Public StrBias As Short

    '日本語用可変体$SetProperFont sub
    Public Sub SetProperFont(ByRef obj As Object)
        ' Any error, such as a late-bound member missing on obj, jumps to the handler and returns
        ' with obj left as it was.
        On Error GoTo Err_SetProperFont

        Dim LCID As Integer
        ' 台湾：1028　日本：1041　韓国：1042  中国:2052

        LCID = GetUserDefaultLCID()
        ' Because obj is passed ByRef, the font assigned in these branches is written back to the
        ' caller's variable or property; a Japanese locale returns early and keeps the current
        ' font.
        If LCID = 1028 Then
            'should be the iDefaultCodePage
            obj = NewCharsetFont(obj, "新細明體", CHINESEBIG5_CHARSET)
        ElseIf LCID = 1041 Then
            Exit Sub
        ElseIf LCID = 1042 Then
            'should be the iDefaultCodePage
            obj = NewCharsetFont(obj, "굴림", HANGEUL_CHARSET)
        ElseIf LCID = 2052 Then
            'should be the iDefaultCodePage
            obj = NewCharsetFont(obj, "宋体", CHINESESIMPLIFIED_CHARSET)
        Else
            'should be the iDefaultCodePage
            obj = NewCharsetFont(obj, "", DEFAULT_CHARSET)
        End If
        Exit Sub

Err_SetProperFont:

        With Err
            .Number = .Number
        End With
    End Sub

    ''' <summary>
    ''' Keeps the old font's size, style and unit, read late-bound from obj, and changes only the
    ''' family name and the GDI character set, so a 9-point bold font stays 9-point bold.
    ''' </summary>
    Private Function NewCharsetFont(ByVal obj As Object, ByVal name As String, ByVal charset As Short) As Object
        Return New System.Drawing.Font(name, CSng(obj.Size), CType(obj.Style, System.Drawing.FontStyle), CType(obj.Unit, System.Drawing.GraphicsUnit), CByte(charset))
    End Function

    '全てのコントロールにSetProperFont実行するSub
    Public Sub SetCharset(ByRef frm As System.Windows.Forms.Form)
        ' A control whose font cannot be replaced is skipped, and the loop goes on with the next
        ' one.
        On Error Resume Next

        Dim target As System.Windows.Forms.Control

        SetProperFont(frm.Font)

        ' Only the form's direct children are visited, so controls nested inside panels or group
        ' boxes keep their fonts.
        For Each target In frm.Controls
            SetProperFont(target.Font)
        Next target

        Exit Sub
Err_SetProperFont:
    End Sub

End Module
