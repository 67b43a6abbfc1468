<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_3D
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_3D))
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.Panel2 = New System.Windows.Forms.Panel
        Me._btn_part = New System.Windows.Forms.Button
        Me._btn_idf = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me._lbl_border1 = New System.Windows.Forms.Label
        Me._lbl_location = New System.Windows.Forms.Label
        Me._lbl_layer = New System.Windows.Forms.Label
        Me._btn_diagonal = New System.Windows.Forms.Button
        Me._btn_side = New System.Windows.Forms.Button
        Me._btn_back = New System.Windows.Forms.Button
        Me._btn_front = New System.Windows.Forms.Button
        Me._chk_depth = New System.Windows.Forms.CheckBox
        Me._chk_frame = New System.Windows.Forms.CheckBox
        Me._chk_ref = New System.Windows.Forms.CheckBox
        Me._chk_wire = New System.Windows.Forms.CheckBox
        Me._chk_silk = New System.Windows.Forms.CheckBox
        Me._chk_hole = New System.Windows.Forms.CheckBox
        Me._chk_parts = New System.Windows.Forms.CheckBox
        Me._chk_board = New System.Windows.Forms.CheckBox
        Me._chk_origin = New System.Windows.Forms.CheckBox
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.CheckedListBox1 = New System.Windows.Forms.CheckedListBox
        Me.Panel2.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(650, 651)
        Me.Panel1.TabIndex = 0
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me._btn_part)
        Me.Panel2.Controls.Add(Me._btn_idf)
        Me.Panel2.Controls.Add(Me.Label1)
        Me.Panel2.Controls.Add(Me._lbl_border1)
        Me.Panel2.Controls.Add(Me._lbl_location)
        Me.Panel2.Controls.Add(Me._lbl_layer)
        Me.Panel2.Controls.Add(Me._btn_diagonal)
        Me.Panel2.Controls.Add(Me._btn_side)
        Me.Panel2.Controls.Add(Me._btn_back)
        Me.Panel2.Controls.Add(Me._btn_front)
        Me.Panel2.Controls.Add(Me._chk_depth)
        Me.Panel2.Controls.Add(Me._chk_frame)
        Me.Panel2.Controls.Add(Me._chk_ref)
        Me.Panel2.Controls.Add(Me._chk_wire)
        Me.Panel2.Controls.Add(Me._chk_silk)
        Me.Panel2.Controls.Add(Me._chk_hole)
        Me.Panel2.Controls.Add(Me._chk_parts)
        Me.Panel2.Controls.Add(Me._chk_board)
        Me.Panel2.Controls.Add(Me._chk_origin)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Right
        Me.Panel2.Location = New System.Drawing.Point(650, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(112, 651)
        Me.Panel2.TabIndex = 1
        '
        '_btn_part
        '
        Me._btn_part.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me._btn_part.Location = New System.Drawing.Point(6, 522)
        Me._btn_part.Name = "_btn_part"
        Me._btn_part.Size = New System.Drawing.Size(97, 28)
        Me._btn_part.TabIndex = 6
        Me._btn_part.Text = "部品の強調表示"
        Me._btn_part.UseVisualStyleBackColor = True
        '
        '_btn_idf
        '
        Me._btn_idf.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me._btn_idf.Location = New System.Drawing.Point(6, 610)
        Me._btn_idf.Name = "_btn_idf"
        Me._btn_idf.Size = New System.Drawing.Size(97, 28)
        Me._btn_idf.TabIndex = 5
        Me._btn_idf.Text = "IDF出力"
        Me._btn_idf.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label1.Location = New System.Drawing.Point(6, 517)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(100, 2)
        Me.Label1.TabIndex = 4
        '
        '_lbl_border1
        '
        Me._lbl_border1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._lbl_border1.Location = New System.Drawing.Point(6, 234)
        Me._lbl_border1.Name = "_lbl_border1"
        Me._lbl_border1.Size = New System.Drawing.Size(100, 2)
        Me._lbl_border1.TabIndex = 3
        '
        '_lbl_location
        '
        Me._lbl_location.AutoSize = True
        Me._lbl_location.Location = New System.Drawing.Point(6, 245)
        Me._lbl_location.Name = "_lbl_location"
        Me._lbl_location.Size = New System.Drawing.Size(53, 12)
        Me._lbl_location.TabIndex = 3
        Me._lbl_location.Text = "表示位置"
        '
        '_lbl_layer
        '
        Me._lbl_layer.AutoSize = True
        Me._lbl_layer.Location = New System.Drawing.Point(6, 9)
        Me._lbl_layer.Name = "_lbl_layer"
        Me._lbl_layer.Size = New System.Drawing.Size(53, 12)
        Me._lbl_layer.TabIndex = 3
        Me._lbl_layer.Text = "表示項目"
        '
        '_btn_diagonal
        '
        Me._btn_diagonal.Image = CType(resources.GetObject("_btn_diagonal.Image"), System.Drawing.Image)
        Me._btn_diagonal.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me._btn_diagonal.Location = New System.Drawing.Point(6, 450)
        Me._btn_diagonal.Name = "_btn_diagonal"
        Me._btn_diagonal.Size = New System.Drawing.Size(97, 54)
        Me._btn_diagonal.TabIndex = 1
        Me._btn_diagonal.Text = "斜め"
        Me._btn_diagonal.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me._btn_diagonal.UseVisualStyleBackColor = True
        '
        '_btn_side
        '
        Me._btn_side.Image = CType(resources.GetObject("_btn_side.Image"), System.Drawing.Image)
        Me._btn_side.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me._btn_side.Location = New System.Drawing.Point(6, 390)
        Me._btn_side.Name = "_btn_side"
        Me._btn_side.Size = New System.Drawing.Size(97, 54)
        Me._btn_side.TabIndex = 1
        Me._btn_side.Text = "横"
        Me._btn_side.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me._btn_side.UseVisualStyleBackColor = True
        '
        '_btn_back
        '
        Me._btn_back.Image = CType(resources.GetObject("_btn_back.Image"), System.Drawing.Image)
        Me._btn_back.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me._btn_back.Location = New System.Drawing.Point(6, 330)
        Me._btn_back.Name = "_btn_back"
        Me._btn_back.Size = New System.Drawing.Size(97, 54)
        Me._btn_back.TabIndex = 1
        Me._btn_back.Text = "半田面"
        Me._btn_back.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me._btn_back.UseVisualStyleBackColor = True
        '
        '_btn_front
        '
        Me._btn_front.Image = CType(resources.GetObject("_btn_front.Image"), System.Drawing.Image)
        Me._btn_front.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me._btn_front.Location = New System.Drawing.Point(6, 270)
        Me._btn_front.Name = "_btn_front"
        Me._btn_front.Size = New System.Drawing.Size(97, 54)
        Me._btn_front.TabIndex = 1
        Me._btn_front.Text = "部品面"
        Me._btn_front.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me._btn_front.UseVisualStyleBackColor = True
        '
        '_chk_depth
        '
        Me._chk_depth.AutoSize = True
        Me._chk_depth.Location = New System.Drawing.Point(8, 122)
        Me._chk_depth.Name = "_chk_depth"
        Me._chk_depth.Size = New System.Drawing.Size(68, 16)
        Me._chk_depth.TabIndex = 0
        Me._chk_depth.Text = "高さ制限"
        Me._chk_depth.UseVisualStyleBackColor = True
        '
        '_chk_frame
        '
        Me._chk_frame.AutoSize = True
        Me._chk_frame.Location = New System.Drawing.Point(8, 210)
        Me._chk_frame.Name = "_chk_frame"
        Me._chk_frame.Size = New System.Drawing.Size(99, 16)
        Me._chk_frame.TabIndex = 0
        Me._chk_frame.Text = "ワイヤーフレーム"
        Me._chk_frame.UseVisualStyleBackColor = True
        '
        '_chk_ref
        '
        Me._chk_ref.AutoSize = True
        Me._chk_ref.Location = New System.Drawing.Point(8, 100)
        Me._chk_ref.Name = "_chk_ref"
        Me._chk_ref.Size = New System.Drawing.Size(60, 16)
        Me._chk_ref.TabIndex = 0
        Me._chk_ref.Text = "参照名"
        Me._chk_ref.UseVisualStyleBackColor = True
        '
        '_chk_wire
        '
        Me._chk_wire.AutoSize = True
        Me._chk_wire.Location = New System.Drawing.Point(8, 144)
        Me._chk_wire.Name = "_chk_wire"
        Me._chk_wire.Size = New System.Drawing.Size(48, 16)
        Me._chk_wire.TabIndex = 0
        Me._chk_wire.Text = "配線"
        Me._chk_wire.UseVisualStyleBackColor = True
        '
        '_chk_silk
        '
        Me._chk_silk.AutoSize = True
        Me._chk_silk.Checked = True
        Me._chk_silk.CheckState = System.Windows.Forms.CheckState.Checked
        Me._chk_silk.Location = New System.Drawing.Point(8, 78)
        Me._chk_silk.Name = "_chk_silk"
        Me._chk_silk.Size = New System.Drawing.Size(52, 16)
        Me._chk_silk.TabIndex = 0
        Me._chk_silk.Text = "シルク"
        Me._chk_silk.UseVisualStyleBackColor = True
        '
        '_chk_hole
        '
        Me._chk_hole.AutoSize = True
        Me._chk_hole.Checked = True
        Me._chk_hole.CheckState = System.Windows.Forms.CheckState.Checked
        Me._chk_hole.Location = New System.Drawing.Point(8, 166)
        Me._chk_hole.Name = "_chk_hole"
        Me._chk_hole.Size = New System.Drawing.Size(36, 16)
        Me._chk_hole.TabIndex = 0
        Me._chk_hole.Text = "穴"
        Me._chk_hole.UseVisualStyleBackColor = True
        '
        '_chk_parts
        '
        Me._chk_parts.AutoSize = True
        Me._chk_parts.Checked = True
        Me._chk_parts.CheckState = System.Windows.Forms.CheckState.Checked
        Me._chk_parts.Location = New System.Drawing.Point(8, 56)
        Me._chk_parts.Name = "_chk_parts"
        Me._chk_parts.Size = New System.Drawing.Size(48, 16)
        Me._chk_parts.TabIndex = 0
        Me._chk_parts.Text = "部品"
        Me._chk_parts.UseVisualStyleBackColor = True
        '
        '_chk_board
        '
        Me._chk_board.AutoSize = True
        Me._chk_board.Checked = True
        Me._chk_board.CheckState = System.Windows.Forms.CheckState.Checked
        Me._chk_board.Location = New System.Drawing.Point(8, 34)
        Me._chk_board.Name = "_chk_board"
        Me._chk_board.Size = New System.Drawing.Size(48, 16)
        Me._chk_board.TabIndex = 0
        Me._chk_board.Text = "基板"
        Me._chk_board.UseVisualStyleBackColor = True
        '
        '_chk_origin
        '
        Me._chk_origin.AutoSize = True
        Me._chk_origin.Location = New System.Drawing.Point(8, 188)
        Me._chk_origin.Name = "_chk_origin"
        Me._chk_origin.Size = New System.Drawing.Size(48, 16)
        Me._chk_origin.TabIndex = 0
        Me._chk_origin.Text = "原点"
        Me._chk_origin.UseVisualStyleBackColor = True
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.CheckedListBox1)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Right
        Me.Panel3.Location = New System.Drawing.Point(762, 0)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(154, 651)
        Me.Panel3.TabIndex = 0
        '
        'CheckedListBox1
        '
        Me.CheckedListBox1.CheckOnClick = True
        Me.CheckedListBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CheckedListBox1.FormattingEnabled = True
        Me.CheckedListBox1.Location = New System.Drawing.Point(0, 0)
        Me.CheckedListBox1.Name = "CheckedListBox1"
        Me.CheckedListBox1.Size = New System.Drawing.Size(154, 648)
        Me.CheckedListBox1.TabIndex = 0
        '
        'frm_3D
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(916, 651)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel3)
        Me.MinimumSize = New System.Drawing.Size(600, 600)
        Me.Name = "frm_3D"
        Me.ShowIcon = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "3D View"
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents _chk_wire As System.Windows.Forms.CheckBox
    Friend WithEvents _chk_hole As System.Windows.Forms.CheckBox
    Friend WithEvents _chk_parts As System.Windows.Forms.CheckBox
    Friend WithEvents _chk_board As System.Windows.Forms.CheckBox
    Friend WithEvents _chk_origin As System.Windows.Forms.CheckBox
    Friend WithEvents _chk_frame As System.Windows.Forms.CheckBox
    Friend WithEvents _btn_diagonal As System.Windows.Forms.Button
    Friend WithEvents _btn_side As System.Windows.Forms.Button
    Friend WithEvents _btn_back As System.Windows.Forms.Button
    Friend WithEvents _btn_front As System.Windows.Forms.Button
    Friend WithEvents _chk_depth As System.Windows.Forms.CheckBox
    Friend WithEvents _chk_ref As System.Windows.Forms.CheckBox
    Friend WithEvents _chk_silk As System.Windows.Forms.CheckBox
    Friend WithEvents _lbl_layer As System.Windows.Forms.Label
    Friend WithEvents _lbl_location As System.Windows.Forms.Label
    Friend WithEvents _lbl_border1 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents _btn_idf As System.Windows.Forms.Button
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents CheckedListBox1 As System.Windows.Forms.CheckedListBox
    Friend WithEvents _btn_part As System.Windows.Forms.Button
End Class
