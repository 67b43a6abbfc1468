Option Strict Off
Option Explicit On
Module S_CL_MD
    Public GAMEN_NO As Short
    Public LY_DT(10) As LYDATA
    Public Structure LYDATA
        Dim FLG As Short
        Dim Left_Renamed As Short
        Dim Top As Short
        Dim Width As Short
        Dim Height As Short
        Dim IMG_NO As Short
        ''' <summary>
        ''' Fixed lengths of 20 and 300 characters keep every record the same size, as random-mode
        ''' FilePut requires.
        ''' </summary>
        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=20), VBFixedString(20)> Public FNM() As Char
        <VBFixedArray(4)> Public R() As Short
        Dim FCOL As Double
        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=300), VBFixedString(300)> Public TXT() As Char

        Public Sub Initialize()
            ReDim R(4)
        End Sub
    End Structure

End Module
