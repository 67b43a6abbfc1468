Imports System.IO.Compression
Imports Microsoft.VisualBasic.PowerPacks.Printing.Compatibility.VB6
Imports Common
Imports Common.PathUtility
Imports Common.FileUtility
Imports Common.UpgradeUtility

''' <summary>
''' イメージクリップの共通処理: ページの保存と読込み、.MAIL の圧縮と解凍、画像の複写。
''' ページ N は POST_DIR の (1091)N.bmp と .LAY、作業中の画像は TEMP_DIR の P1-N.bmp。
''' </summary>
Public Module GlobalModule

    Public Printers As New PrinterCollection

    '画像の一部を新しい Bitmap に写す(元のファイルやストリームを離す)
    Public Function CopyBitmap(ByVal Source As Image, ByVal Area As Rectangle) As Bitmap
        ' The new bitmap takes its size from Area, and the Area part of Source is drawn at (0,0).
        ' For example, Area (10,20,100,50) gives a 100x50 bitmap that starts at source pixel
        ' (10,20).
        Dim bmp As New Bitmap(Area.Width, Area.Height)
        Dim g As Graphics = Graphics.FromImage(bmp)
        g.DrawImage(Source, New Rectangle(0, 0, Area.Width, Area.Height), Area, GraphicsUnit.Pixel)
        g.Dispose()
        Return bmp
    End Function

    'ネガ(色の反転)
    Public Function ColorRevBmp(ByVal Source As Bitmap) As Bitmap
        Dim bmp As New Bitmap(Source.Width, Source.Height)
        Dim g As Graphics = Graphics.FromImage(bmp)
        Dim ia As New System.Drawing.Imaging.ImageAttributes
        ' The matrix turns each colour channel into 1 minus its value and leaves alpha as it is.
        ' For example, a red byte of 51 becomes 204.
        ia.SetColorMatrix(New System.Drawing.Imaging.ColorMatrix(New Single()() { _
            New Single() {-1, 0, 0, 0, 0}, New Single() {0, -1, 0, 0, 0}, New Single() {0, 0, -1, 0, 0}, _
            New Single() {0, 0, 0, 1, 0}, New Single() {1, 1, 1, 0, 1}}))
        g.DrawImage(Source, New Rectangle(0, 0, bmp.Width, bmp.Height), 0, 0, bmp.Width, bmp.Height, GraphicsUnit.Pixel, ia)
        g.Dispose()
        Return bmp
    End Function

    'ファイルを開いたままにせず画像を読む
    Public Function FILE_BMP(ByVal FNM As String) As Bitmap
        Dim fs As New IO.FileStream(FNM, IO.FileMode.Open, IO.FileAccess.Read)
        Dim img As Image = Image.FromStream(fs)
        ' Image.FromStream needs its stream for as long as the image lives. The image is copied
        ' before the stream is closed, so the returned bitmap does not hold the file.
        FILE_BMP = CopyBitmap(img, New Rectangle(0, 0, img.Width, img.Height))
        img.Dispose()
        fs.Close()
    End Function

    'ファイルに BMP で書く(パスは Mono でも MONO_IOMAP の効くストリームで開く)
    Public Sub BMP_SAVE(ByVal Img As Image, ByVal FNM As String)
        ' FileMode.Create replaces any existing file at FNM.
        Using fs As New IO.FileStream(FNM, IO.FileMode.Create)
            Img.Save(fs, System.Drawing.Imaging.ImageFormat.Bmp)
        End Using
    End Sub

    'ページの画像: 作業中の画像があればそれを、無ければ保存済みの画像
    Public Function PAGE_BMP(ByVal Index As Integer) As Bitmap
        Dim tmp As String = TEMP_DIR & "P1-" & Index & ".bmp"
        ' A working copy of zero length is ignored, and the saved page is read instead.
        If GetFileExists(tmp) AndAlso FileLen(tmp) > 0 Then Return FILE_BMP(tmp)
        Return FILE_BMP(POST_DIR & ResourcesGetString(1091) & Index & ".bmp")
    End Function

    ''' <summary>
    ''' 表示中のページを保存する。MODE 1: 画像は作業中として TEMP_DIR へ。MODE 0: POST_DIR へ。
    ''' MODE 2: 圧縮の前に全ページの切断データを画像に焼き込んで POST_DIR へ。ラベルは .LAY へ。
    ''' </summary>
    Public Sub Save_Image(ByVal MODE As Short)
        ' GAMEN_NO 0 means no page is shown, so nothing is written.
        If GAMEN_NO < 1 Then Exit Sub
        Dim FNM As String = POST_DIR & ResourcesGetString(1091) & GAMEN_NO
        Dim f As New FileAccessor
        With My.Forms.CLIP
            .LABEL_DATA_GET()
            f.PutAllData(Of LYDATA_MODULE.LYDATA, LYDATA_MODULE.LYDATA_IO)(FNM & ".LAY", LY_DATA)
            If MODE = 1 Then
                BMP_SAVE(._pic_Capture.BackgroundImage, TEMP_DIR & "P1-" & GAMEN_NO & ".bmp")
            Else
                BMP_SAVE(._pic_Capture.BackgroundImage, FNM & ".bmp")
                ' Deleting the working copy makes PAGE_BMP fall back to the file just saved.
                FileDelete(TEMP_DIR & "P1-" & GAMEN_NO & ".bmp")
            End If
            If MODE <> 2 Then Exit Sub
            ' Every page from 1 to GAMEN_NO_MAX is rewritten from CUT_DrawImage, including the
            ' page just saved, and each working copy is removed.
            For ii As Integer = 1 To GAMEN_NO_MAX
                Dim bmp As Bitmap = .CUT_DrawImage(ii)
                BMP_SAVE(bmp, POST_DIR & ResourcesGetString(1091) & ii & ".bmp")
                bmp.Dispose()
                FileDelete(TEMP_DIR & "P1-" & ii & ".bmp")
            Next ii
        End With
        UPDATE_sw = 0
    End Sub

    ''' <summary>
    ''' ページ Index を表示する: 画像、ラベル(.LAY)、そのページの切断データ。
    ''' </summary>
    Public Sub Load_Image(ByVal MODE As Short, ByVal Index As Integer)
        ' An Index outside 1 to GAMEN_NO_MAX is ignored, and GAMEN_NO keeps its old value.
        If Index < 1 Or Index > GAMEN_NO_MAX Then Exit Sub
        Dim FNM As String = POST_DIR & ResourcesGetString(1091) & Index
        Dim f As New FileAccessor
        GAMEN_NO = Index
        With My.Forms.CLIP
            ' The screen shows the working copy if one exists, while BackUp_BackGround below
            ' always comes from the saved file.
            ._pic_Capture.BackgroundImage = PAGE_BMP(Index)
            BackUp_BackGround = FILE_BMP(FNM & ".bmp")
            BackUp_UndoBitmap = CopyBitmap(._pic_Capture.BackgroundImage, New Rectangle(Point.Empty, ._pic_Capture.BackgroundImage.Size))
            ReDim LY_DATA(0)
            f.GetAllData(Of LYDATA_MODULE.LYDATA, LYDATA_MODULE.LYDATA_IO)(FNM & ".LAY", LY_DATA)
            .LABEL_DATA_FLOAD()
            .CUT_PageSet(Index)
            ' All 8 menu entries are updated, and only the one for Index is checked.
            For ii As Integer = 1 To 8
                .mn_LoadList(ii).Checked = (ii = Index)
                .mn_MoniterList(ii).Checked = (ii = Index)
            Next ii
            ' The status text ends with, for example, "3/5" for page 3 of 5.
            ._ssl_Page.Text = ResourcesGetString(561) & CStr(GAMEN_NO) & "/" & CStr(GAMEN_NO_MAX)
            ._pic_Capture.Refresh()
        End With
    End Sub

    ''' <summary>
    ''' POST_DIR を調べる。基板データ(OUT.PDT)なら RET = -1。
    ''' それ以外は 1 から続くページを数えて RET に返し、1 ページ目を表示する。
    ''' </summary>
    Public Sub PostCheck(ByRef RET As Integer)
        ' OUT.PDT takes precedence even when page bitmaps are also present.
        If GetFileExists(POST_DIR & "OUT.PDT") Then
            RET = -1
            Exit Sub
        End If
        GAMEN_NO_MAX = 0
        ' Counting stops at the first missing page. If pages 1, 2 and 4 exist, GAMEN_NO_MAX
        ' becomes 2.
        Do While GAMEN_NO_MAX < 8 AndAlso GetFileExists(POST_DIR & ResourcesGetString(1091) & (GAMEN_NO_MAX + 1) & ".bmp")
            GAMEN_NO_MAX = GAMEN_NO_MAX + 1
        Loop
        With My.Forms.CLIP
            For ii As Integer = 1 To 8
                .mn_LoadList(ii).Visible = (ii <= GAMEN_NO_MAX)
                .mn_MoniterList(ii).Visible = (ii <= GAMEN_NO_MAX)
            Next ii
            ' Adding a page is turned off once all 8 slots are used.
            ._Menu_InputMode.Enabled = (GAMEN_NO_MAX < 8)
        End With
        ' GAMEN_NO stays 0 when no page is found, so nothing is displayed and RET is 0.
        GAMEN_NO = 0
        If GAMEN_NO_MAX > 0 Then Load_Image(1, 1)
        RET = GAMEN_NO_MAX
    End Sub

    ''' <summary>
    ''' POST_DIR のページを PUT_DIR の SSS.ZIP に圧縮する。_timer_zip がそれを B_FILE_NAME へ写す。
    ''' </summary>
    Public Sub ZIP_PRC()
        Dim ZIP_NAME As String = PUT_DIR & "SSS.ZIP"
        Dim TMP_NAME As String = TEMP_DIR & "SSS.ZIP"
        Dim FNM As String
        With My.Forms.CLIP
            .MSG_B.Visible = True
            ' Operations stay locked, and DoEvents lets the message panel draw before the long
            ' work starts.
            OPE_LOCK(False)
            Application.DoEvents()
            CreateDirectory(PUT_DIR)
            ' Both names are deleted first because Rename fails when the target name already
            ' exists.
            FileDelete(ZIP_NAME)
            FileDelete(TMP_NAME)
            ' 出来上がってから SSS.ZIP の名前にする(タイマーは SSS.ZIP が有れば完了とみる)
            Using ZIP As ZipArchive = ZipFile.Open(TMP_NAME, ZipArchiveMode.Create)
                ' Dir lists only the files directly in POST_DIR. Entries are stored under their
                ' bare file names.
                FNM = Dir(POST_DIR & "*.*", FileAttribute.Normal)
                Do While Len(FNM) > 0
                    ZIP.CreateEntryFromFile(POST_DIR & FNM, FNM)
                    FNM = Dir()
                Loop
            End Using
            Rename(TMP_NAME, ZIP_NAME)
            ' COMP_SW 1 with Tag 0 makes the timer run from its first stage.
            COMP_SW = 1
            ._timer_zip.Tag = 0
            ._timer_zip.Enabled = True
        End With
    End Sub

    ''' <summary>
    ''' PUT_DIR の SSS.ZIP を POST_DIR に解凍し、_timer_zip の終了処理(Tag 2)でページを読む。
    ''' </summary>
    Public Sub UN_ZIP_PRC()
        Using ZIP As ZipArchive = ZipFile.OpenRead(PUT_DIR & "SSS.ZIP")
            My.Forms.CLIP.MSG_B.Visible = True
            OPE_LOCK(False)
            Application.DoEvents()
            ' POST_DIR is emptied first, so pages from earlier data do not mix with the extracted
            ' ones.
            DirectoryClear(POST_DIR, "*.*")
            For Each ENT As ZipArchiveEntry In ZIP.Entries
                ' Entries with an empty Name are folders and are skipped. Files are extracted flat
                ' by name, overwriting any existing file.
                If ENT.Name <> "" Then ENT.ExtractToFile(POST_DIR & ENT.Name, True)
            Next
        End Using
        COMP_SW = 0
        ' 解凍は済んでいるので、タイマーは終了処理(Tag 2)から始める
        My.Forms.CLIP._timer_zip.Tag = 2
        My.Forms.CLIP._timer_zip.Enabled = True
    End Sub

    '操作の許可(True)と禁止(False)
    Public Sub OPE_LOCK(ByVal Value As Boolean)
        With My.Forms.CLIP
            .MenuStrip1.Enabled = Value
            ._Menu_StripMenu.Enabled = Value
            ._pnl_ToolBox.Enabled = Value
        End With
    End Sub

    Public Sub MENU_LOCK(ByVal Value As Boolean)
        ' Value True locks the operations, the reverse of OPE_LOCK.
        OPE_LOCK(Not Value)
    End Sub

    '描画中のコマンドを取り消す
    Public Sub CommandCancel()
        ' The points of the line being drawn and the label being edited are dropped before the
        ' handles and tool selection are reset.
        PL_DATAS.Clear()
        LABEL_EDIT = -1
        My.Forms.CLIP.HANDL_DISP(False)
        My.Forms.CLIP.ToolItem_Select(-1)
    End Sub

    '全ページの切断データを消す(表の中身を外すだけ: Page.vb は外したパネルを付け直す)
    Public Sub CUT_MG_INIT()
        ' ReDim without Preserve gives a new table of empty entries for every page.
        ReDim ALL_CUT_DATA(8, 9)
    End Sub

    ''' <summary>
    ''' 切断データを空にする。MODE 0: 圧縮の後(画像に焼き込み済み)なのでページを読み直す。
    ''' </summary>
    Public Sub Cut_Reset(ByVal MODE As Short)
        CUT_EDIT = -1
        CUT_INDEX = -1
        CUT_MG_INIT()
        ' With GAMEN_NO 0, the Else branch runs and CUT_PageSet receives 0.
        If MODE = 0 And GAMEN_NO > 0 Then
            Load_Image(1, GAMEN_NO)
        Else
            My.Forms.CLIP.CUT_PageSet(GAMEN_NO)
        End If
    End Sub

    'ＥＸＥ無しのウィンドウオープン(Modal: True でダイアログ、閉じたら破棄して次は新しく開く)
    Public Sub WindowShow(ByVal Open As Form, Optional ByVal owner As IWin32Window = Nothing, Optional ByVal Modal As Boolean = False)
        ' ShowDialog throws on a form that is already visible, so the form is hidden first.
        Open.Visible = False
        If Modal Then
            Open.ShowDialog(owner)
            ' Only a modal form is disposed here. A modeless form stays alive after Show.
            Open.Dispose()
        Else
            Open.Show(owner)
        End If
    End Sub

End Module
