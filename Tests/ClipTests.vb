Imports Xunit
Imports Common
Imports CLIP

''' <summary>
''' 004_CLIP and 006_SCLIP: the image clip editor packs its pages into a .MAIL file and opens it again;
''' the screen-clip helper leaves a numbered page (.bmp and .LAY) in CLP_DIR.
''' </summary>
Public Class ClipTests

    Private Shared Function PageName(ByVal i As Integer) As String
        Return PathUtility.POST_DIR & UpgradeUtility.ResourcesGetString(1091) & i
    End Function

    <Fact>
    Public Sub SavesPagesAsMailAndOpensThemAgain()
        Dim form = Global.CLIP.My.MyProject.Forms.CLIP
        ' the editor's window is hidden again after, so it covers no later test's window
        Try
            form.Show()
            Application.DoEvents()
            FileUtility.DirectoryClear(PathUtility.POST_DIR, "*.*")
            FileUtility.DirectoryClear(PathUtility.TEMP_DIR, "*.*")
            ' two captured pages, as the viewer leaves them in POST_DIR
            For i As Integer = 1 To 2
                Using bmp As New Bitmap(120, 80), fs As New IO.FileStream(PageName(i) & ".bmp", IO.FileMode.Create)
                    Graphics.FromImage(bmp).Clear(If(i = 1, Color.White, Color.Yellow))
                    bmp.Save(fs, Imaging.ImageFormat.Bmp)
                End Using
            Next
            Dim n As Integer
            PostCheck(n)
            Assert.Equal(2, n)
            Assert.Equal(1, CInt(GAMEN_NO))

            ' a filled red rectangle drawn on page 1
            form.ToolItem_Select(-1)
            M_MODE = MENU_MODE.Rectangle
            OBJECT_FILLS = True
            SYSCOL = Color.Red
            form.Paint_MouseDown(MouseButtons.Left, New Point(10, 10))
            form.Paint_MouseMove(New Point(40, 40))
            form.Paint_MouseUp(MouseButtons.Left, New Point(50, 50))

            B_FILE_NAME = IO.Path.Combine(IO.Path.GetTempPath(), "clip_" & Guid.NewGuid().ToString("N") & ".MAIL")
            COMP_PRC_SW = 1
            Save_Image(2)
            ZIP_PRC()
            Dim limit As Date = Now.AddSeconds(20)
            Do While Not IO.File.Exists(B_FILE_NAME) And Now < limit
                Application.DoEvents()
                Threading.Thread.Sleep(50)
            Loop
            Assert.True(IO.File.Exists(B_FILE_NAME))

            ' opened again: the pages come back with the drawing
            FileUtility.DirectoryClear(PathUtility.POST_DIR, "*.*")
            IO.File.Copy(B_FILE_NAME, PathUtility.PUT_DIR & "SSS.ZIP", True)
            UN_ZIP_PRC()
            form._timer_zip.Enabled = False
            PostCheck(n)
            Assert.Equal(2, n)
            Dim page1 = DirectCast(form._pic_Capture.BackgroundImage, Bitmap)
            Assert.Equal(Color.Red.ToArgb(), page1.GetPixel(30, 30).ToArgb())
            Assert.Equal(Color.White.ToArgb(), page1.GetPixel(70, 70).ToArgb())
            IO.File.Delete(B_FILE_NAME)
        Finally
            form.Hide()
        End Try
    End Sub

    <Fact>
    Public Sub ScreenClipWritesNumberedPageAndLayout()
        ' S_CLIP's folders are named after its own program folder (PathUtility), which differs from
        ' this process's when the test host runs shadow copies
        Dim clp As String = IO.Path.Combine(IO.Path.GetDirectoryName(PathUtility.PUB_PATH.TrimEnd(IO.Path.DirectorySeparatorChar)), _
            New IO.DirectoryInfo(AppDomain.CurrentDomain.BaseDirectory).Name, "CLP")
        Dim page As String = IO.Path.Combine(clp, UpgradeUtility.ResourcesGetString(1112) & "1")
        If IO.Directory.Exists(clp) Then IO.Directory.Delete(clp, True)
        ' /G1 saves without the message box, as the viewer's analysis monitor starts it
        Dim exe As String = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "S_CLIP.exe")
        Dim p = Process.Start(New ProcessStartInfo("mono", """" & exe & """ /G1") With {.UseShellExecute = False})
        Assert.True(p.WaitForExit(60000))
        Using img As Image = Image.FromStream(New IO.MemoryStream(IO.File.ReadAllBytes(page & ".bmp")))
            Assert.True(img.Width > 0 And img.Height > 0)
        End Using
        Assert.True(IO.File.Exists(page & ".LAY"))
    End Sub
End Class
