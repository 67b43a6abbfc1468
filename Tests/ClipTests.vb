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
            ' two captured pages, as the viewer leaves them in POST_DIR
            OpenPages(Color.White, Color.Yellow)
            Assert.Equal(1, CInt(GAMEN_NO))
            DrawRedRectangle(form)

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
            Dim n As Integer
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

    ''' <summary>Pages 1.. in POST_DIR (image and empty label file), each filled with its colour, opened as the editor opens them.</summary>
    Private Shared Sub OpenPages(ByVal ParamArray colors() As Color)
        FileUtility.DirectoryClear(PathUtility.POST_DIR, "*.*")
        FileUtility.DirectoryClear(PathUtility.TEMP_DIR, "*.*")
        For i As Integer = 1 To colors.Length
            Using bmp As New Bitmap(120, 80), fs As New IO.FileStream(PageName(i) & ".bmp", IO.FileMode.Create)
                Graphics.FromImage(bmp).Clear(colors(i - 1))
                bmp.Save(fs, Imaging.ImageFormat.Bmp)
            End Using
            IO.File.WriteAllBytes(PageName(i) & ".LAY", New Byte() {})
        Next
        Dim n As Integer
        PostCheck(n)
        Assert.Equal(colors.Length, n)
    End Sub

    ''' <summary>A filled red rectangle drawn on the open page, from (10, 10) to (50, 50).</summary>
    Private Shared Sub DrawRedRectangle(ByVal form As Global.CLIP.CLIP)
        form.ToolItem_Select(-1)
        M_MODE = MENU_MODE.Rectangle
        OBJECT_FILLS = True
        SYSCOL = Color.Red
        form.Paint_MouseDown(MouseButtons.Left, New Point(10, 10))
        form.Paint_MouseMove(New Point(40, 40))
        form.Paint_MouseUp(MouseButtons.Left, New Point(50, 50))
    End Sub

    Private Shared Function ShownPixel(ByVal x As Integer, ByVal y As Integer) As Integer
        Return DirectCast(Global.CLIP.My.MyProject.Forms.CLIP._pic_Capture.BackgroundImage, Bitmap).GetPixel(x, y).ToArgb()
    End Function

    <Fact>
    Public Sub SwitchingPagesKeepsTheOpenPagesDrawing()
        Dim form = Global.CLIP.My.MyProject.Forms.CLIP
        Try
            form.Show()
            OpenPages(Color.White, Color.Yellow)
            DrawRedRectangle(form)
            ' Display -> page 2, then page 1 again
            form.mn_MoniterList(2).PerformClick()
            Assert.Equal(Color.Yellow.ToArgb(), ShownPixel(30, 30))
            form.mn_MoniterList(1).PerformClick()
            Assert.Equal(Color.Red.ToArgb(), ShownPixel(30, 30))
        Finally
            form.Hide()
        End Try
    End Sub

    <Fact>
    Public Sub DeletingAPageMovesTheNextPageUp()
        Dim form = Global.CLIP.My.MyProject.Forms.CLIP
        Try
            form.Show()
            OpenPages(Color.White, Color.Yellow)
            ' the page list: page 1 chosen, deleted, and the list closed with OK
            Dim list = Global.CLIP.My.MyProject.Forms.Page
            list.Show()
            Application.DoEvents()
            CadMainTests.Raise(list._PP_0, "OnClick", EventArgs.Empty)
            list.CMD_0.PerformClick()
            list.CMD_5.PerformClick()
            Assert.Equal(1, CInt(GAMEN_NO_MAX))
            Assert.Equal(Color.Yellow.ToArgb(), ShownPixel(30, 30))
            Assert.False(IO.File.Exists(PageName(2) & ".bmp"))
        Finally
            form.Hide()
        End Try
    End Sub

    ''' <summary>S_CLIP started as the viewer starts it: the name of the page it writes in its CLP folder.</summary>
    Private Shared Function ScreenClip(ByVal args As String) As String
        ' S_CLIP's folders are named after its own program folder (PathUtility), which differs from
        ' this process's when the test host runs shadow copies
        Dim clp As String = IO.Path.Combine(IO.Path.GetDirectoryName(PathUtility.PUB_PATH.TrimEnd(IO.Path.DirectorySeparatorChar)), _
            New IO.DirectoryInfo(AppDomain.CurrentDomain.BaseDirectory).Name, "CLP")
        If IO.Directory.Exists(clp) Then IO.Directory.Delete(clp, True)
        Dim exe As String = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "S_CLIP.exe")
        Dim p = Process.Start(New ProcessStartInfo("mono", """" & exe & """ " & args) With {.UseShellExecute = False})
        Dim limit As Date = Now.AddSeconds(60)
        Do Until p.HasExited Or Now > limit
            Application.DoEvents()
            Threading.Thread.Sleep(50)
        Loop
        Assert.True(p.HasExited)
        Return IO.Path.Combine(clp, UpgradeUtility.ResourcesGetString(1112) & "1")
    End Function

    <Fact>
    Public Sub ScreenClipWritesNumberedPageAndLayout()
        ' a window on the screen, all of one colour, is seen in the capture
        Dim page As String
        Using win As New Form With {.FormBorderStyle = FormBorderStyle.None, .StartPosition = FormStartPosition.Manual,
                                    .Bounds = New Rectangle(100, 100, 200, 150), .BackColor = Color.Magenta, .TopMost = True}
            win.Show()
            Application.DoEvents()
            ' /G1 saves without the message box, as the viewer's analysis monitor starts it
            page = ScreenClip("/G1")
        End Using
        Using img As New Bitmap(New IO.MemoryStream(IO.File.ReadAllBytes(page & ".bmp")))
            Assert.Equal(Color.Magenta.ToArgb(), img.GetPixel(200, 175).ToArgb())
        End Using
        Assert.True(IO.File.Exists(page & ".LAY"))
    End Sub

    <Fact>
    Public Sub ViewerHandsTheScreenClipToTheEditor()
        ' capture & edit: S_CLIP's page is copied from CLP_DIR to POST_DIR, where the editor opens it
        Dim form = Global.CLIP.My.MyProject.Forms.CLIP
        Try
            form.Show()
            ScreenClip("/G1")
            cad_main有償版.Global_Data_MODULE.GMANEN_NO = 1
            cad_main有償版.GLOBAL_Renamed.COPY_CLP_to_POST()
            Dim n As Integer
            PostCheck(n)
            Assert.Equal(1, n)
        Finally
            form.Hide()
        End Try
    End Sub

    <Fact>
    Public Sub SelectingAPageAfterADeleteOpensThatPage()
        Dim form = Global.CLIP.My.MyProject.Forms.CLIP
        Try
            form.Show()
            OpenPages(Color.White, Color.Yellow, Color.Green, Color.Cyan)
            ' page 1 deleted, then the green page (now page 2) chosen with the select-page button
            Dim list = Global.CLIP.My.MyProject.Forms.Page
            list.Show()
            Application.DoEvents()
            CadMainTests.Raise(list._PP_0, "OnClick", EventArgs.Empty)
            list.CMD_0.PerformClick()
            CadMainTests.Raise(list._PP_2, "OnClick", EventArgs.Empty)
            list.CMD_3.PerformClick()
            Assert.Equal(2, CInt(GAMEN_NO))
            Assert.Equal(Color.Green.ToArgb(), ShownPixel(30, 30))
        Finally
            form.Hide()
        End Try
    End Sub

    <Fact>
    Public Sub OkDuringASwapKeepsTheSwappedOrder()
        Dim form = Global.CLIP.My.MyProject.Forms.CLIP
        Try
            form.Show()
            OpenPages(Color.White, Color.Yellow)
            ' pages 1 and 2 swapped, and OK pressed while they still move
            Dim list = Global.CLIP.My.MyProject.Forms.Page
            list.Show()
            Application.DoEvents()
            CadMainTests.Raise(list._PP_0, "OnClick", EventArgs.Empty)
            list.CMD_2.PerformClick()
            CadMainTests.Raise(list._PP_1, "OnClick", EventArgs.Empty)
            list.CMD_5.PerformClick()
            Assert.Equal(Color.Yellow.ToArgb(), ShownPixel(30, 30))
        Finally
            form.Hide()
        End Try
    End Sub
End Class
