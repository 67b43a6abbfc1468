<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Cut
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.V1 = New System.Windows.Forms.VScrollBar()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me._btn_Del = New System.Windows.Forms.Button()
        Me._btn_Close = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'V1
        '
        Me.V1.LargeChange = 1
        Me.V1.Location = New System.Drawing.Point(170, 2)
        Me.V1.Maximum = 3
        Me.V1.Name = "V1"
        Me.V1.Size = New System.Drawing.Size(14, 427)
        Me.V1.TabIndex = 1
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 1
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(2, 2)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 3
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(165, 427)
        Me.TableLayoutPanel1.TabIndex = 2
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Yellow
        Me.Label1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label1.Location = New System.Drawing.Point(2, 432)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(82, 14)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "選択カットNo"
        '
        'Label2
        '
        Me.Label2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label2.Location = New System.Drawing.Point(83, 432)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(97, 14)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "-"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        '_btn_Del
        '
        Me._btn_Del.Location = New System.Drawing.Point(2, 451)
        Me._btn_Del.Name = "_btn_Del"
        Me._btn_Del.Size = New System.Drawing.Size(89, 32)
        Me._btn_Del.TabIndex = 4
        Me._btn_Del.Text = "削除"
        Me._btn_Del.UseVisualStyleBackColor = True
        '
        '_btn_Close
        '
        Me._btn_Close.Location = New System.Drawing.Point(91, 451)
        Me._btn_Close.Name = "_btn_Close"
        Me._btn_Close.Size = New System.Drawing.Size(89, 32)
        Me._btn_Close.TabIndex = 4
        Me._btn_Close.Text = "閉じる"
        Me._btn_Close.UseVisualStyleBackColor = True
        '
        'Cut
        '
        Me.ClientSize = New System.Drawing.Size(186, 489)
        Me.Controls.Add(Me._btn_Close)
        Me.Controls.Add(Me._btn_Del)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Controls.Add(Me.V1)
        Me.Name = "Cut"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents V1 As System.Windows.Forms.VScrollBar
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents _btn_Del As System.Windows.Forms.Button
    Friend WithEvents _btn_Close As System.Windows.Forms.Button
End Class
