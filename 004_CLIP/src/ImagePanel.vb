' Shows one label panel: a background picture chosen from ImageList1, with a text label drawn over
' it, hidden until data is loaded. SetImage(LYDATA) fills the panel from a layout record and
' GetImage(ByRef) writes it back in the same shape, so a record survives the round trip. In both,
' IMG_NO is 1-based while ImageIndex is 0-based, R(0) holds the font size, R(1) to R(4) hold style
' flags, and FLG 0 means the slot is unused. Clicks are routed by the shared M_MODE and LABEL_EDIT
' state to the CLIP form, which identifies the panel by the value given to SetIndex.
Imports CLIP.GlobalData

Public Class ImagePanel
    Private ImageIndex As Integer = 0
    Private ListIndex As Integer = 0               'パネルIndex
    ''' <summary>
    ''' Must be called before any click or double-click, because every call back to the CLIP form
    ''' passes ListIndex to say which panel acted.
    ''' </summary>
    Public Sub SetIndex(ByVal index As Integer)  '設定
        ListIndex = index
    End Sub
    Public Property Label() As String                    'ラベル設定
        Get
            Return Label1.Text
        End Get
        Set(ByVal value As String)
            Label1.Text = value
        End Set
    End Property


    Private Sub ImagePanel_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Visible = False
    End Sub

    ''' <summary>
    ''' Flg 0 to 3 selects left, top, width or height; any other value falls through to Nothing,
    ''' which converts to 0 for a Single.
    ''' </summary>
    Public Function GetValue(ByVal Flg As Integer) As Single
        Select Case Flg
            Case 0 : Return Me.Left
            Case 1 : Return Me.Top
            Case 2 : Return Me.Width
            Case 3 : Return Me.Height
            Case Else
        End Select
        Return Nothing
    End Function

    ''' <summary>
    ''' Returns the panel to its hidden default state: first image, form font, blue text, the
    ''' resource caption, placed at the origin with size 200x100.
    ''' </summary>
    Public Sub Reset()                         '初期化
        Me.Visible = False
        ImageIndex = 0
        Me.BackgroundImage = ImageList1.Images(ImageIndex)
        Label1.Font = Font
        Label1.ForeColor = Color.Blue
        Label1.Text = Common.UpgradeUtility.ResourcesGetString(4586)
        Me.Location = New Point(0, 0)
        Me.Size = New Size(200, 100)
    End Sub

    ''' <summary>
    ''' A record with FLG 0 only hides the panel and leaves its other settings unchanged. Otherwise
    ''' IMG_NO 3, for example, selects ImageList1 entry 2. The R flags combine by Or, so R =
    ''' {12,1,0,0,1} gives a 12-point Bold and Underline font. The colour is stored in OLE form.
    ''' </summary>
    Public Sub SetImage(ByVal dt As Common.LYDATA_MODULE.LYDATA)  'データ設定
        If dt.FLG = 0 Then
            Me.Visible = False
            Exit Sub
        End If
        ImageIndex = dt.IMG_NO - 1
        Me.BackgroundImage = ImageList1.Images(ImageIndex)
        Dim FSTYLE As FontStyle
        If dt.R(1) <> 0 Then FSTYLE = FontStyle.Bold
        If dt.R(2) <> 0 Then FSTYLE = FSTYLE Or FontStyle.Italic
        If dt.R(3) <> 0 Then FSTYLE = FSTYLE Or FontStyle.Strikeout
        If dt.R(4) <> 0 Then FSTYLE = FSTYLE Or FontStyle.Underline
        Label1.Font = New Font(Trim(dt.FNM), CSng(dt.R(0)), FSTYLE)
        Label1.ForeColor = ColorTranslator.FromOle(CInt(dt.FCOL))
        Label1.Text = dt.TXT
        Me.Location = New Point(dt.LeftL, dt.Top)
        Me.Width = dt.Width
        Me.Height = dt.Height
        Me.Visible = True
    End Sub

    ''' <summary>
    ''' Changes only the picture and resets the label's font and colour. The text, position and size
    ''' are kept.
    ''' </summary>
    Public Sub SetImage(ByVal Index As Integer)
        ImageIndex = Index
        Label1.Font = Font
        Label1.ForeColor = Color.Blue
        Me.BackgroundImage = ImageList1.Images(Index)
    End Sub

    ''' <summary>
    ''' A hidden panel writes only FLG = 0. The rest of the record keeps its old contents.
    ''' </summary>
    Public Sub GetImage(ByRef dt As Common.LYDATA_MODULE.LYDATA)

        If Me.Visible = False Then      '表示中

            dt.FLG = 0
            Exit Sub
        End If

        dt.IMG_NO = ImageIndex + 1                    '画像インデックス

        dt.FNM = Label1.Font.Name
        ' CShort rounds half to even, so a 10.5-point font is stored as 10 and comes back smaller.
        dt.R(0) = CShort(Label1.Font.Size)
        If Label1.Font.Bold Then                    '属性１
            dt.R(1) = 1
        Else
            dt.R(1) = 0
        End If
        If Label1.Font.Italic Then                  '属性２
            dt.R(2) = 1
        Else
            dt.R(2) = 0
        End If
        If Label1.Font.Strikeout Then                 '属性３
            dt.R(3) = 1
        Else
            dt.R(3) = 0
        End If
        If Label1.Font.Underline Then                 '属性４
            dt.R(4) = 1
        Else
            dt.R(4) = 0
        End If
        dt.FCOL = ColorTranslator.ToOle(Label1.ForeColor)
        dt.TXT = Label1.Text
        dt.LeftL = Me.Location.X
        dt.Top = Me.Location.Y
        dt.Width = Me.Width                   '画像サイズ
        dt.Height = Me.Height
        dt.FLG = 1
    End Sub

    ''' <summary>
    ''' Returns Nothing while the panel is hidden. The background image is drawn unscaled at 0,0,
    ''' and the label is drawn on top at its own bounds. The caller owns the returned bitmap.
    ''' </summary>
    Public Function GetImage() As Bitmap
        Dim myBitmap As Bitmap = Nothing
        Dim myGraphics As System.Drawing.Graphics
        If Me.Visible = False Then      '表示中
            Return myBitmap
        End If

        ' The panel's Graphics is used only to give the new bitmap a matching resolution, and it
        ' is disposed right away.
        myGraphics = Me.CreateGraphics
        myBitmap = New Bitmap(Me.Width, Me.Height, myGraphics)
        myGraphics.Dispose()
        Dim Bitmap1 As System.Drawing.Graphics
        Bitmap1 = System.Drawing.Graphics.FromImage(myBitmap)
        Bitmap1.DrawImage(Me.BackgroundImage, 0, 0)
        Bitmap1.Dispose()

        Label1.DrawToBitmap(myBitmap, Label1.Bounds)

        Return myBitmap
    End Function

    Private Sub Label1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label1.DoubleClick
        My.Forms.CLIP.LabelEdit(ListIndex)
    End Sub


    'パネル削除処理
    Public Sub PanelDelete()

        ' Anything other than Yes in the confirmation leaves the panel and the shared edit state
        ' unchanged.
        If MessageBox.Show(Common.UpgradeUtility.ResourcesGetString(2751), Common.UpgradeUtility.ResourcesGetString(2753), MessageBoxButtons.YesNo) <> Windows.Forms.DialogResult.Yes Then Exit Sub
        Reset()                                                             'パネル初期化
        ' Clears the global mode and the edited-label marker, and tells the CLIP form to deselect
        ' its tool and hide its handles, so no other panel is left in an edit state.
        M_MODE = MENU_MODE.None
        LABEL_EDIT = -1
        My.Forms.CLIP.ToolItem_Select(-1)
        My.Forms.CLIP.HANDL_DISP(False)
    End Sub
    Private Sub ImagePanel_Click(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.Click, Label1.Click
        ' With no mode set, a first click selects this panel through the CLIP form. A click on the
        ' panel that is already being edited starts a drag.
        Select Case M_MODE
            Case MENU_MODE.None
                If LABEL_EDIT = ListIndex Then                                      '編集対象
                    M_MODE = MENU_MODE.LabelDrag
                Else
                    My.Forms.CLIP.LabelSelect(ListIndex)
                End If
            Case MENU_MODE.LabelDelete                                              'ラベル削除
                PanelDelete()
            Case MENU_MODE.StringEdit                                               '文字列編集
                With e
                    Select Case .Button
                        Case Windows.Forms.MouseButtons.Left
                            My.Forms.CLIP.LabelEdit(ListIndex)

                        ' A right click opens a font dialog seeded with the current font and
                        ' colour. Both are applied only on OK.
                        Case Windows.Forms.MouseButtons.Right                           'フォント、文字色設定
                            Dim dlg As New FontDialog
                            dlg.ShowColor = True                                        'フォント欄に「色」を表示する
                            dlg.Color = Label1.ForeColor                                '文字色の初期設定
                            dlg.Font = Label1.Font                                      'フォントの初期設定
                            If dlg.ShowDialog() = DialogResult.OK Then                  'ダイアログを表示する
                                Label1.Font = dlg.Font                                  'ダイアログでOKされたとき、フォントを設定する。
                                Label1.ForeColor = dlg.Color                            'ダイアログでOKされたとき、文字色を設定する
                            End If
                        Case Else

                    End Select
                End With

            Case Else
                ' The click point is relative to the panel, so the panel's Location is added to
                ' it: a panel at (50,20) clicked at (5,7) reports (55,27) to the drawing surface.
                My.Forms.CLIP.Paint_MouseDown(e.Button, Point.Add(Me.Location, CType(e.Location, Size)))   '移動開始
        End Select

    End Sub

    Private Sub ImagePanel_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseMove, Label1.MouseMove
        ' Forwards the pointer in the parent's coordinates in the same way, so dragging continues
        ' while the mouse is over the panel or its label.
        My.Forms.CLIP.Paint_MouseMove(Point.Add(e.Location, CType(Me.Location, Size)))
    End Sub
End Class
