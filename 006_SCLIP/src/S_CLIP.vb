' A one-shot tool that saves a snapshot of the window of the process that launched it, plus a
' layout file, under the next free screen number. The Load handler does all the work. It picks the
' folder from the command line, counts existing .LAY files and calls ParentCapture for the bitmap.
' It then writes eleven LY_DT records, optionally shows a message and ends the program before the
' form appears.
Option Strict Off
Option Explicit On
Partial Friend Class S_CLIP
    Inherits System.Windows.Forms.Form


    Public Declare Function PrintWindow Lib "User32" (ByVal hWnd As IntPtr, ByVal hdcBlt As IntPtr, ByVal nFlags As Integer) As Boolean

    Private dwRop As Integer
    Private hwndSrc As Integer
    Private hSrcDC As Integer

    Private Res As Integer

    Public Structure RECT
        Dim left As Integer
        Dim top As Integer
        Dim right As Integer
        Dim bottom As Integer
    End Structure

    Private rc As RECT

    Public Declare Function GetWindowRect Lib "user32.dll" (ByVal hWnd As Integer, ByRef lpRect As RECT) As Integer
    Public Declare Function GetClientRect Lib "user32.dll" (ByVal hWnd As Integer, ByRef lpRect As RECT) As Integer

    <System.STAThread()>
    Public Shared Sub Main()
        System.Windows.Forms.Application.Run(My.Forms.S_CLIP)
    End Sub

    Private Sub S_CLIP_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Dim FNM As String
        Dim FURL As String
        Dim CNT As Short

        Dim G_FL As Short

        Dim desktopSize As Rectangle
        desktopSize = System.Windows.Forms.Screen.PrimaryScreen.Bounds
        Dim DCDT As New System.Drawing.Bitmap(desktopSize.Width, System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height)
        Dim grafics1 As System.Drawing.Graphics
        grafics1 = System.Drawing.Graphics.FromImage(DCDT)


        StrBias = 100

        Call S_CLIP_InitString()
        Call SetCharset(Me)
        Common.FileUtility.CreateDirectory(Common.PathUtility.CLP_DIR)

        GAMEN_NO = 1
        Dim DirSt As String

        G_FL = 0
        ' A command line starting with /G writes into the CLP folder and reads the third character
        ' as a flag; "/G1" gives G_FL 1 and suppresses the closing message, while "/G0" keeps it.
        If Strings.Left(Command(), 2) = "/G" Then
            DirSt = Common.PathUtility.CLP_DIR
            G_FL = CShort(Val(Mid(Command(), 3, 1)))
        Else
            DirSt = Common.PathUtility.POST_DIR
        End If
        FNM = Dir(DirSt & "\*.LAY", FileAttribute.Normal)

        ' GAMEN_NO starts at 1 and rises once per .LAY file, so three existing layouts give screen
        ' number 4.
        Do While Len(FNM) > 0
            GAMEN_NO = GAMEN_NO + 1
            FNM = Dir()
        Loop
        ' With eight or more layouts GAMEN_NO reaches 9 or more, and nothing is saved.
        If GAMEN_NO < 9 Then
            Dim DPDT As String
            DPDT = DirSt & Common.UpgradeUtility.ResourcesGetString(1112) & CStr(GAMEN_NO) & ".bmp"
            ParentCapture(DPDT)

            FURL = DirSt & Common.UpgradeUtility.ResourcesGetString(1112) & CStr(GAMEN_NO) & ".LAY"
            ' The record length is one LYDATA record, and FilePut without a record number writes
            ' records 1 to 11 in order.
            FileOpen(1, FURL, OpenMode.Random, , , Len(LY_DT(0)))
            For CNT = 0 To 10
                FilePut(1, LY_DT(CNT))
            Next CNT
            FileClose(1)

            If G_FL = 0 Then
                MsgBox(Common.UpgradeUtility.ResourcesGetString(5229) & CStr(GAMEN_NO) & Common.UpgradeUtility.ResourcesGetString(409), , Common.UpgradeUtility.ResourcesGetString(5247))
            End If

        End If
        End
    End Sub


    Private Sub S_CLIP_InitString()
    End Sub


    Private Sub ParentCapture(ByVal OutPutName As String)
        Dim procName2 As System.Diagnostics.PerformanceCounter
        Dim myProcess2 As System.Diagnostics.Process
        ' The "Creating Process Id" counter for this process's name yields the parent's process
        ' id.
        procName2 = New System.Diagnostics.PerformanceCounter("Process", "Creating Process Id", System.Diagnostics.Process.GetCurrentProcess.ProcessName)
        ' Mono keeps no such counter and reads 0: this process's own window then stands in.
        If procName2.RawValue = 0 Then
            myProcess2 = System.Diagnostics.Process.GetCurrentProcess()
        Else
            myProcess2 = System.Diagnostics.Process.GetProcessById(CInt(procName2.RawValue))
        End If
        Dim rt As New RECT
        ' GetClientRect reports left and top as 0, so the bitmap takes the client area's size; a
        ' zero width or height makes the Bitmap constructor throw.
        GetClientRect(myProcess2.MainWindowHandle, rt)
        Dim ParentBitmap As New System.Drawing.Bitmap(rt.right - rt.left, rt.bottom - rt.top)
        Dim ParentGrafics As System.Drawing.Graphics = System.Drawing.Graphics.FromImage(ParentBitmap)
        Dim disphan As IntPtr = ParentGrafics.GetHdc
        ' Flag 1 asks PrintWindow for the client area only, matching the bitmap size; the device
        ' context is released before Dispose and Save.
        PrintWindow(myProcess2.MainWindowHandle, disphan, 1)
        ParentGrafics.ReleaseHdc(disphan)
        ParentGrafics.Dispose()
        ParentBitmap.Save(OutPutName)
    End Sub

End Class
