''' <summary>
''' Shows one registered cut image as a thumbnail with a caption and a selection border. Settings
''' loads the image file named in the CUTV record, sets VR.flg to 1 when the file is missing, and
''' then calls SetShow, whose modes 0, 1 and 2 display, clear and reset the panel. A click reports
''' the panel's registration number to the Cut form, and SetSelect switches the red selection
''' border, so the Cut form can track which panel is chosen.
''' </summary>
Public Class SampleCut

    Private Index As Integer                                    '登録番号
    Private Sel As Boolean                                      '選択中
    Private Sub SampleCut_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    Private Sub PictureBox1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox1.Click
        My.Forms.Cut.SelectPanel(Index)

    End Sub


    ''' <summary>
    ''' Mode 0 reads PictureBox1.Image's size for the caption, so an image must already be loaded.
    ''' Mode 2 shows a blank 140x105 placeholder with the resource caption.
    ''' </summary>
    Public Sub SetShow(ByVal Opt As Integer)           'PANEL更新

        Select Case Opt                             '表示、クリア、リセット
            Case 0                                  '表示
                Me.Visible = True                   '表示

                Label1.Text = " No" & CStr(Index) & Common.UpgradeUtility.ResourcesGetString(349) & PictureBox1.Image.Width & _
                             Common.UpgradeUtility.ResourcesGetString(624) & PictureBox1.Image.Height & " "
            Case 1                                  'クリア
                Me.Visible = False                  '非表示
                ' The old image is disposed before being replaced, so repeated clears and resets
                ' release the previous bitmap.
                ImageClear()
                PictureBox1.Image = New Bitmap(1, 1)
            Case 2                                  'リセット
                ImageClear()
                PictureBox1.Image = New Bitmap(140, 105)
                Label1.Text = " No" & Index & Common.UpgradeUtility.ResourcesGetString(268)

        End Select
    End Sub
    ''' <summary>
    ''' Acts as a toggle: calling it with True on a panel that is already selected deselects it, and
    ''' False always deselects it.
    ''' </summary>
    Public Sub SetSelect(Optional ByVal Value As Boolean = True)
        If (Sel = True Or Value = False) Then
            _pnl_select.BackColor = SystemColors.Control
            Sel = False
            Exit Sub
        End If
        _pnl_select.BackColor = Color.Red
        Sel = True
    End Sub

    Public Function ListIndex() As Integer       'パネルNoを返す
        Return Index
    End Function

    Public Function Selected() As Boolean     '選択中チェック
        Return Sel
    End Function

    '外部ファイル設定
    Public Function Settings(ByVal VRI As Integer, ByRef VR As Common.Structures_MODULE.CUTV) As Boolean

        Index = VRI                         '登録No
        ' A missing file is recorded in the caller's record through ByRef, so the caller sees flg
        ' = 1 afterwards.
        If Common.FileUtility.GetFileExists(VR.PASS) = False Then
            VR.flg = 1                      'ファイル無し
        End If

        If VR.flg = 1 Then
            Sel = False
            _pnl_select.BackColor = SystemColors.Control
            SetShow(2)
            Return False
        End If
        'ピクチャー設定
        Dim FS As IO.FileStream = IO.File.Open(VR.PASS, IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.ReadWrite)
        Try
            Dim bmp As Bitmap = CType(Image.FromStream(FS), Bitmap)
            PictureBox1.Image = GlobalModule.CopyBitmap(bmp, New Rectangle(0, 0, bmp.Width, bmp.Height))
            bmp.Dispose()
        Finally
            FS.Close()
            FS.Dispose()
        End Try

        PictureBox1.Dock = DockStyle.None
        PictureBox1.SizeMode = PictureBoxSizeMode.CenterImage

        ' An image larger than Panel1 in either direction is shown at full size with AutoSize. For
        ' example, a 200x80 image in a 140x105 panel is too wide. Smaller images stay centred,
        ' with the box filling the panel.
        If Me.Panel1.Width < PictureBox1.Image.Width Then
            PictureBox1.SizeMode = PictureBoxSizeMode.AutoSize

        End If

        If Me.Panel1.Height < PictureBox1.Image.Height Then
            PictureBox1.SizeMode = PictureBoxSizeMode.AutoSize

        End If
        If PictureBox1.SizeMode = PictureBoxSizeMode.CenterImage Then
            PictureBox1.Dock = DockStyle.Fill

        End If

        'アイテム初期化
        _pnl_select.BackColor = SystemColors.Control
        Sel = False
        SetShow(0)
        Return False
    End Function

    '画像クリア
    Private Sub ImageClear()
        If PictureBox1.Image Is Nothing Then
            Exit Sub
        End If
        PictureBox1.Image.Dispose()
        PictureBox1.Image = Nothing

    End Sub
End Class
