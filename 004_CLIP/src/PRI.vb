' Print dialog for the clipped screens. On load it lists the installed printers, offers a FAX
' option when a "Microsoft FAX" device exists, and fills a scale combo. Printing runs through a
' PrintDocument whose PrintPage handler loads the current screen, or each screen in turn, into the
' hidden DUMMY_Bitmap panel and its ten DUMMY_LABEL overlay panels. It then draws the background
' and every visible overlay through the shared Printer object at the chosen scale. PLoad_Image
' changes the shared GAMEN_NO, so the print command saves GAMEN_NO and PBAI first, then restores
' them and reloads the screen afterwards.
#Region "Imports ステートメント"

Imports System.IO
Imports System.Drawing.Drawing2D
Imports System.Runtime.InteropServices
Imports System.Drawing.Printing
Imports Microsoft.VisualBasic.Devices
Imports CLIP.GlobalModule
Imports Microsoft.VisualBasic.PowerPacks
Imports Microsoft.VisualBasic.PowerPacks.Printing.Compatibility.VB6

#End Region

Public Class PRI
 #Region "フォームロード"

    Private Sub PRI_Load(ByVal sender As System.Object, ByVal e As EventArgs) Handles MyBase.Load
        PRI_InitString()

        Call SetCharset(Me)       '文字セットの自動判定

        Me.TopMost = True         '最前面 FORMの X'S'プロパティ

        ' Printer names are stored from index 1, so DEV_NAME(0) stays empty and DEV_NO ends equal
        ' to the printer count; with three printers DEV_NO is 3 and the names sit at 1..3.
        DEV_NO = 0
        For i = 0 To Printers.Count - 1
            DEV_NO = DEV_NO + 1
            ReDim Preserve DEV_NAME(DEV_NO)
            DEV_NAME(DEV_NO) = Printers(i).DeviceName
        Next
        ' With no printer installed the load stops here, leaving the output options, title, scale
        ' list and overlay panels unset.
        If DEV_NO = 0 Then
            MsgBox(Common.UpgradeUtility.ResourcesGetString(4950), MsgBoxStyle.OkOnly, Common.UpgradeUtility.ResourcesGetString(2419))
            Exit Sub
        End If
        _OUT_1.Enabled = False
        ' The FAX option is enabled only when a device named exactly "Microsoft FAX" exists, and
        ' F_N keeps its position in DEV_NAME.
        For i = 1 To DEV_NO                    'Fax 探し
            If DEV_NAME(i) = "Microsoft FAX" Then
                F_N = i
                _OUT_1.Enabled = True
                Exit For
            End If
        Next
        '________________________________________  Fax の場合 で設定
        Me.Text = Me.Text + "  ：   " + Printer.DeviceName()
        ' FromOle(255) is red and FromOle(0) is black, so the option matching the current device
        ' is shown in red and checked.
        If Printer.DeviceName = "Microsoft FAX" Then
            _OUT_1.ForeColor = System.Drawing.ColorTranslator.FromOle(255)
            _OUT_0.ForeColor = System.Drawing.ColorTranslator.FromOle(0)
            Me._OUT_1.Checked = True
        Else
            _OUT_0.ForeColor = System.Drawing.ColorTranslator.FromOle(255)
            _OUT_1.ForeColor = System.Drawing.ColorTranslator.FromOle(0)
            Me._OUT_0.Checked = True
        End If

        Me.RITU.Items.Add("自動")
        Me.RITU.Items.Add(" 1.0 ")
        Me.RITU.Items.Add(" 2.0 ")
        Me.RITU.Items.Add(" 3.0 ")

        ' PBAI is clamped to 1..3 from BAI, but the scale actually used when printing is re-read
        ' from the combo index in pdoc_PrintPage.
        PBAI = BAI                      '初期倍率
        If PBAI > 3 Then PBAI = 3
        If PBAI < 1 Then PBAI = 1

        ' The index equals the scale: 1 gives 1.0, 2 gives 2.0 and 3 gives 3.0; index 0 ("自動") is
        ' treated as 1 at print time.
        Me.RITU.SelectedIndex = 1                   ' 初期値は 1.0 倍 に設定

        ' Ten overlay panels, indexed 0..9, are placed on DUMMY_Bitmap; PLABEL_DATA_FLOAD fills or
        ' resets them per screen, and pdoc_PrintPage prints the visible ones at their locations.
        ReDim DUMMY_LABEL(9)
        For i = 0 To 9
            DUMMY_LABEL(i) = New ImagePanel()
            DUMMY_LABEL(i).SetIndex(i)
            DUMMY_Bitmap.Controls.Add(DUMMY_LABEL(i))
        Next
    End Sub

    Private Sub PRI_InitString()
        Me.Text = Common.UpgradeUtility.ResourcesGetString(1533)
        Me.GB1.Text = Common.UpgradeUtility.ResourcesGetString(489)
        Me._OUT_0.Text = Common.UpgradeUtility.ResourcesGetString(2414)
        Me._OUT_1.Text = "FAX"
        Me.GB2.Text = Common.UpgradeUtility.ResourcesGetString(3641)
        Me._PG_1.Text = Common.UpgradeUtility.ResourcesGetString(3300)
        Me._PG_0.Text = Common.UpgradeUtility.ResourcesGetString(5191)
        Me.Label1.Text = Common.UpgradeUtility.ResourcesGetString(3801)
        Me._CMD_0.Text = Common.UpgradeUtility.ResourcesGetString(2421)
        Me._CMD_1.Text = Common.UpgradeUtility.ResourcesGetString(3640)
        Me._CMD_2.Text = Common.UpgradeUtility.ResourcesGetString(1828)
    End Sub

#End Region

    ''' <summary>
    ''' Starts from the printer's current paper; with Initialize set it applies the first
    ''' PaperCollection entry whose name matches, and keeps the current paper if none matches.
    ''' </summary>
    Private Sub UsePaper_DrawBox(Optional ByVal Initialize As Boolean = False, Optional ByVal Paper As String = "A4")
        SelectPaper = Printer.PaperSize
        If Initialize = True Then
            For i As Integer = 0 To PaperCollection.Length - 1
                If PaperCollection(i).PaperName = Paper Then
                    SelectPaper = PaperCollection(i)
                    Printer.PaperSize = SelectPaper
                    Exit For
                End If
            Next
        End If
    End Sub

    Private Sub CMD0_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles _CMD_0.Click
        Dim PrinterDIALOG As New PrintDialog
        PrinterDIALOG.PrinterSettings = Printer.PrinterSettings
        ' Cancelling keeps the previous printer settings and paper list untouched.
        If PrinterDIALOG.ShowDialog = Windows.Forms.DialogResult.Cancel Then
            Exit Sub
        Else
            Printer.SetPaperCollection(PaperCollection)  '現在の用紙リストを抽出
        End If
        ' The paper list is refreshed first, so the name chosen in the dialog is looked up among
        ' the newly selected printer's sizes.
        UsePaper_DrawBox(True, Printer.PaperSize.PaperName)

        If "Microsoft FAX" = Printer.DeviceName Then
            Me._OUT_1.Checked = True                          'FAX
        Else
            Me._OUT_0.Checked = True
        End If
        Me.Text = Common.UpgradeUtility.ResourcesGetString(1533) + "    " + Printer.DeviceName()
    End Sub

    Private Sub CMD_1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles _CMD_1.Click
        Cursor.Current = Cursors.WaitCursor   ' カーソルを砂時計にします。

        ' Unsaved changes are saved first because printing reloads screens into the shared display
        ' state.
        If UPDATE_sw = 1 Then                   ' 処理 に続く ﾌﾟﾘﾝﾀｰ出力処理
            Call Save_Image(1)                  ' 変更保存 前に 現在の イメージを保存する
        End If
        SAV_BAI = PBAI
        ' Both values are saved because pdoc_PrintPage overwrites PBAI and PLoad_Image overwrites
        ' GAMEN_NO.
        SAV_GNO = GAMEN_NO                      ' 次のプリントは 0 Page から
        ' In all-pages mode work_cnt is the next screen to print, starting at screen 1.
        work_cnt = 1
        Dim pdoc As New PrintDocument
        pdoc.PrinterSettings = Printer.PrinterSettings
        ' イベントハンドラーの追加
        AddHandler pdoc.PrintPage, AddressOf pdoc_PrintPage
        ' PrintPageイベントが起こる
        pdoc.Print()
        ' Print returns after the PrintPage events have run, so restoring here undoes their
        ' changes, and Load_Image redraws the screen that was current before printing.
        GAMEN_NO = SAV_GNO

        PBAI = SAV_BAI

        Call Load_Image(1, GAMEN_NO)
        Cursor.Current = Cursors.Default
        Me.Close()
    End Sub

    Private Sub CMD_2_Click(ByVal sender As Object, ByVal e As EventArgs) Handles _CMD_2.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' DEV_NAME holds printer device names from index 1, and DEV_NO holds how many are stored.
    ''' </summary>
    Private DEV_NAME() As String
    Private DEV_NO As Integer
    Private F_N As Integer
    Private SAV_BAI As Single
    Private PBAI As Single
    Private SAV_GNO As Integer
    Private wx As Double
    Private work_cnt As Integer

    ' PrintPageイベント　一度印刷されるごとに一度起こります。
    Dim Printer As New Common.Printer2008

    Private PRI_DOT_SIZE As Single
    Private SelectPaper As PaperSize
    Private PaperCollection() As PaperSize

    ''' <summary>
    ''' Runs once per printed page.
    ''' </summary>
    Private Sub pdoc_PrintPage(ByVal sender As Object, ByVal e As PrintPageEventArgs)
        Dim LL As New PictureBox
        Dim Code_Printing() As Integer = New Integer(2) {}

        Try
            ' Printer draws on this page's event args, so it must be set before any BitMap call.
            Printer.PageEvent = e
            Printer.ScaleMode = 3

            ' The combo index is used directly as the scale factor.
            PBAI = Me.RITU.SelectedIndex
            If PBAI = 0 Then
                PBAI = 1
            End If
            Me.Visible = False
            ' Single-page mode prints only screen GAMEN_NO: the background at the origin, then the
            ' overlays at their panel locations, all at the same integer scale.
            If Me._PG_0.Checked = True Then
                '-----------------     選択式　単ページ印刷　(プレピュー)
                PLoad_Image(GAMEN_NO)
                LL.Image = CopyBitmap(DUMMY_Bitmap.BackgroundImage, New Rectangle(0, 0, DUMMY_Bitmap.Width, DUMMY_Bitmap.Height))
                Printer.BitMap(LL.Image, 0, 0, CInt(PBAI))
                For i = 0 To 9
                    If DUMMY_LABEL(i).Visible Then
                        Dim bm As Bitmap = DUMMY_LABEL(i).GetImage
                        Printer.BitMap(bm, DUMMY_LABEL(i).Location.X, DUMMY_LABEL(i).Location.Y, CInt(PBAI))
                        bm.Dispose()
                    End If
                Next
            Else
                ' All-pages mode prints screens 1 to GAMEN_NO_MAX, one per event. For example,
                ' with GAMEN_NO_MAX = 3 the events print screens 1, 2 and 3, and NewPage is
                ' requested after the first two only.
                If work_cnt > GAMEN_NO_MAX Then
                    Exit Sub
                End If
                Dim dz As Single, dy As Single, BAI2 As Single
                BAI2 = PBAI
                PBAI = BAI2
                PLoad_Image(work_cnt)

                LL.Width = CInt(dz)
                LL.Height = CInt(dy)
                LL.Image = CopyBitmap(DUMMY_Bitmap.BackgroundImage, New Rectangle(0, 0, DUMMY_Bitmap.Width, DUMMY_Bitmap.Height))
                Printer.BitMap(LL.Image, 0, 0, CInt(PBAI))
                For i = 0 To 9
                    If DUMMY_LABEL(i).Visible Then
                        Dim bm As Bitmap = DUMMY_LABEL(i).GetImage
                        Printer.BitMap(bm, DUMMY_LABEL(i).Location.X, DUMMY_LABEL(i).Location.Y, CInt(PBAI))
                        bm.Dispose()
                    End If
                Next
                If GAMEN_NO_MAX > work_cnt Then
                    Printer.NewPage()       '         次のページへ
                End If
                work_cnt = work_cnt + 1
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        Finally
            ' The copied background bitmap and the temporary PictureBox are disposed in every
            ' case, including after an error message.
            If LL.Image IsNot Nothing Then LL.Image.Dispose()
            LL.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Makes Index the current screen and loads its rendered image into DUMMY_Bitmap, sizing the
    ''' panel to match. It then reads the screen's .LAY layout into LY_DATA and fills the overlay
    ''' panels from it.
    ''' </summary>
    Public Sub PLoad_Image(ByVal Index As Integer)
        On Error GoTo ErrorHandler
        GAMEN_NO = Index
        DUMMY_Bitmap.BackgroundImage = CLIP.CUT_DrawImage(Index)
        DUMMY_Bitmap.Width = DUMMY_Bitmap.BackgroundImage.Width
        DUMMY_Bitmap.Height = DUMMY_Bitmap.BackgroundImage.Height
79:     Dim filename As String = Common.PathUtility.POST_DIR & Common.UpgradeUtility.ResourcesGetString(1091) & GAMEN_NO.ToString & ".LAY"

        Dim f As New Common.FileAccessor
        f.GetAllData(Of Common.LYDATA_MODULE.LYDATA, Common.LYDATA_MODULE.LYDATA_IO)(filename, LY_DATA)
        PLABEL_DATA_FLOAD()
        Exit Sub
ErrorHandler:
        ' Erl() gives the label of the failing line, so this branch runs only for an error while
        ' building the .LAY path. It loads the screen's .bmp into BackUp_BackGround and resumes at
        ' the following line; any other error leaves the method without further loading.
        If Erl() = 79 Then
            filename = Common.PathUtility.POST_DIR & Common.UpgradeUtility.ResourcesGetString(1091) & GAMEN_NO & ".bmp"
            Dim fso As IO.FileStream = IO.File.Open(filename, IO.FileMode.Open)
            Dim img As Bitmap = System.Drawing.Image.FromStream(fso)

            BackUp_BackGround = CopyBitmap(img, New Rectangle(0, 0, img.Width, img.Height))
            img.Dispose()
            fso.Close()
            fso.Dispose()

            Resume Next
        End If
    End Sub

    ''' <summary>
    ''' Panel k (0..9) takes LY_DATA(k+1), and entry 0 is never used. With LY_DATA.Count = 4, panels
    ''' 0..2 get entries 1..3 and panels 3..9 are reset.
    ''' </summary>
    Public Sub PLABEL_DATA_FLOAD()
        On Error GoTo ErrorHandler

        For i = 1 To 10
            If i < LY_DATA.Count Then
                DUMMY_LABEL(i - 1).SetImage(LY_DATA(i))
            Else
                DUMMY_LABEL(i - 1).Reset()
            End If
        Next
        Exit Sub
ErrorHandler:
        ' Errors are skipped, so a failing panel keeps its previous state and the loop continues
        ' with the next one.
        Resume Next
    End Sub
End Class
