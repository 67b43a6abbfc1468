Imports Microsoft.VisualBasic.FileIO.FileSystem
Imports DXFLIB.DXFLIB
Imports DXFLIB.DXFLIB_Ctrl
Imports DXFLIB.DXFLIB_Layer
Imports DXFLIB.DXFLIB_Line
Imports DXFLIB.DXFLIB_Circle
Imports DXFLIB.DXFLIB_Arc
Imports DXFLIB.DXFLIB_Dim
Imports DXFLIB.DXFLIB_Poly
Imports DXFLIB.DXFLIB_LWPoly
Imports DXFLIB.DXFLIB_Text
Imports cad_main有償版.Module2
Imports cad_main有償版.cadfunc
Imports Common.DXF_REC_MODULE
Imports Common.SEC_AREA_CTRL_MODULE
Imports Common.DB_CAD_CTRL_MODULE
Imports Common.DGP_CTRL_MODULE

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class frmDXF
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fields are per instance and start at their type's default, so each new frmDXF begins with
    ''' zero counts, zero flags and no data from an earlier dialog.
    ''' </summary>
    Private DGpara As DXF_IN_REC
    Private fid As Integer
    Private PID As Integer
    Private DFlg As Integer
    Private bid As Integer
    ''' <summary>
    ''' String fields start as Nothing. VB's = and &amp; treat that as an empty string, but calling
    ''' an instance member such as .Length on it throws until something assigns it.
    ''' </summary>
    Private GasoGai As String
    Private GasoSun As String
    Private LNoGai As Integer
    Private LNoSun As Integer
    Private DnoGai As Integer
    Private DnoSun As Integer
    Private MHeight As Single
    Private MWidth As Single
    Private MGap As Single
    Private MDno As Integer
    Private MHaba As Single
    Private SecId As Integer
    Private DataId As Integer
    Private ErrId As Integer
    Private SkipId As Integer
    Private ModId As Integer
    ''' <summary>
    ''' VB gives the upper index, not the count, so Buff(1) holds two strings at index 0 and 1.
    ''' GasoFlg and TxPos are the same.
    ''' </summary>
    Private Buff(1) As String
    Private SBuff As String
    Private Version As String
    Private GasoFlg(1) As Integer

    ''' <summary>
    ''' Coordinates here are Single, which keeps about 7 significant digits, so 123456.78 is held as
    ''' about 123456.8. Only PolyLineSet uses Double.
    ''' </summary>
    Private DxfMinX As Single
    Private DxfMinY As Single
    Private DxfMaxX As Single
    Private DxfMaxY As Single
    ''' <summary>
    ''' Byte holds 0 to 255, and assigning a value outside that range throws OverflowException.
    ''' </summary>
    Private DxfMCheck As Byte

    ''' <summary>
    ''' Arrays declared without bounds, here and below, are Nothing until ReDim sizes them, and
    ''' reading one before that throws.
    ''' </summary>
    Private SunList() As SunSet
    ''' <summary>
    ''' Long counters are 64-bit, but an array index must still fit in Integer, so a count above
    ''' Integer.MaxValue cannot address an element.
    ''' </summary>
    Private SunCnt As Long
    Private SunMax As Long
    ''' <summary>
    ''' ReDim Preserve on a two-dimensional array can change only the last dimension. Growing
    ''' SunData, LineSet, IstSet or a similar array while keeping its contents therefore leaves the
    ''' first dimension fixed.
    ''' </summary>
    Private SunData(,) As Single
    Private SunDtCnt As Long
    Private SunDtMax As Long
    Private SunStr() As String
    Private SunStrCnt As Long
    Private SunStrMax As Long
    Private SunName As String
    Private LineSet(,) As Single
    Private LCNT As Long
    Private lmax As Long
    Private BlkId As Integer
    Private BlkX As Single
    Private BlkY As Single
    Private IstSet(,) As Single
    Private IstCnt As Integer
    Private YSunName() As String
    Private YSunIdx() As Long
    Private YSunCnt As Integer
    Private TextSet As String
    Private TxPos(1) As Single
    Private TxAgl As Single
    Private BlkTxt() As String
    Private BlkTxtPos(,) As Single
    Private BlkTxtCnt As Integer
    Private ArcDt(,) As Single
    Private ArcCnt As Integer
    Private SdPos(,) As Single
    Private SDcnt As Integer
    Private SunPtPos(,) As Single
    Private SunPtCnt As Integer
    Private SunAgl As Single
    Private SunID As Integer
    Private PolyLineFlg() As Integer
    ''' <summary>
    ''' Unlike the Single coordinate arrays, this keeps Double precision. Copying its values into a
    ''' Single field narrows them.
    ''' </summary>
    Private PolyLineSet(,) As Double
    Private PolyLineCnt As Integer
    Private PolyLineMax As Integer
    ''' <summary>
    ''' Short holds -32768 to 32767, so a per-polyline count stored here overflows beyond that.
    ''' </summary>
    Private LWCnt() As Short
    Private DimFlg As Integer
    ''' <summary>
    ''' Two rows by six columns, 12 values, indexed (0 to 1, 0 to 5).
    ''' </summary>
    Private DimPos(1, 5) As Single
    Private Lid As String
    Private UpFlg As Integer

    Private DXFData() As Byte
    Private DXFSet As Integer
    Private DXFCnt As Integer
    Private LayerCheck As Integer

    Private LimitOff As Byte

    ''' <summary>
    ''' A Const is fixed when compiled. Because it is Double, mixing it with Single operands widens
    ''' the arithmetic to Double.
    ''' </summary>
    Private Const DLN As Double = 100000

    ''' <summary>
    ''' InitializeComponent must run first, because the controls below are Nothing until it creates
    ''' them.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Finally makes the base form dispose even if disposing the components throws.
        Try
            ' components stays Nothing when the designer adds no components, hence the check.
            If disposing AndAlso components IsNot Nothing Then
                ' Disposing the container also disposes each component added to it.
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label
        Me.InDXFTxt = New System.Windows.Forms.TextBox
        Me.InDXFCmd = New System.Windows.Forms.Button
        Me.Label2 = New System.Windows.Forms.Label
        Me.GasouCmb = New System.Windows.Forms.ComboBox
        Me.LayerSetCmd = New System.Windows.Forms.Button
        Me.Label3 = New System.Windows.Forms.Label
        Me.LayCmb = New System.Windows.Forms.ComboBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.DCmb0 = New System.Windows.Forms.ComboBox
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.InCmd1 = New System.Windows.Forms.Button
        Me.InCmd0 = New System.Windows.Forms.Button
        Me.InChk3 = New System.Windows.Forms.CheckBox
        Me.InChk2 = New System.Windows.Forms.CheckBox
        Me.InChk1 = New System.Windows.Forms.CheckBox
        Me.InChk0 = New System.Windows.Forms.CheckBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.DCmb1 = New System.Windows.Forms.ComboBox
        Me.SBChk = New System.Windows.Forms.CheckBox
        Me.ParaCmd0 = New System.Windows.Forms.Button
        Me.ParaCmd1 = New System.Windows.Forms.Button
        Me.CAnSSCmd = New System.Windows.Forms.Button
        Me.ExecSSCmd = New System.Windows.Forms.Button
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(32, 28)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(85, 12)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "入力DXFファイル"
        '
        'InDXFTxt
        '
        Me.InDXFTxt.Location = New System.Drawing.Point(123, 25)
        Me.InDXFTxt.Name = "InDXFTxt"
        Me.InDXFTxt.Size = New System.Drawing.Size(282, 19)
        Me.InDXFTxt.TabIndex = 1
        '
        'InDXFCmd
        '
        Me.InDXFCmd.Location = New System.Drawing.Point(411, 23)
        Me.InDXFCmd.Name = "InDXFCmd"
        Me.InDXFCmd.Size = New System.Drawing.Size(55, 23)
        Me.InDXFCmd.TabIndex = 2
        Me.InDXFCmd.Text = "参照"
        Me.InDXFCmd.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(48, 55)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(69, 12)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "入力レイヤ名"
        '
        'GasouCmb
        '
        Me.GasouCmb.FormattingEnabled = True
        Me.GasouCmb.Location = New System.Drawing.Point(123, 51)
        Me.GasouCmb.Name = "GasouCmb"
        Me.GasouCmb.Size = New System.Drawing.Size(253, 20)
        Me.GasouCmb.TabIndex = 4
        '
        'LayerSetCmd
        '
        Me.LayerSetCmd.Location = New System.Drawing.Point(382, 50)
        Me.LayerSetCmd.Name = "LayerSetCmd"
        Me.LayerSetCmd.Size = New System.Drawing.Size(84, 23)
        Me.LayerSetCmd.TabIndex = 5
        Me.LayerSetCmd.Text = "レイヤ名設定"
        Me.LayerSetCmd.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(52, 87)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(65, 12)
        Me.Label3.TabIndex = 6
        Me.Label3.Text = "出力層名称"
        '
        'LayCmb
        '
        Me.LayCmb.FormattingEnabled = True
        Me.LayCmb.Location = New System.Drawing.Point(123, 84)
        Me.LayCmb.Name = "LayCmb"
        Me.LayCmb.Size = New System.Drawing.Size(253, 20)
        Me.LayCmb.TabIndex = 7
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(55, 115)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(64, 12)
        Me.Label4.TabIndex = 8
        Me.Label4.Text = "線幅Dコード"
        '
        'DCmb0
        '
        Me.DCmb0.FormattingEnabled = True
        Me.DCmb0.Location = New System.Drawing.Point(125, 112)
        Me.DCmb0.Name = "DCmb0"
        Me.DCmb0.Size = New System.Drawing.Size(251, 20)
        Me.DCmb0.TabIndex = 9
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.InCmd1)
        Me.GroupBox1.Controls.Add(Me.InCmd0)
        Me.GroupBox1.Controls.Add(Me.InChk3)
        Me.GroupBox1.Controls.Add(Me.InChk2)
        Me.GroupBox1.Controls.Add(Me.InChk1)
        Me.GroupBox1.Controls.Add(Me.InChk0)
        Me.GroupBox1.Location = New System.Drawing.Point(70, 138)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(306, 66)
        Me.GroupBox1.TabIndex = 10
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "対象データ"
        '
        'InCmd1
        '
        Me.InCmd1.Location = New System.Drawing.Point(232, 38)
        Me.InCmd1.Name = "InCmd1"
        Me.InCmd1.Size = New System.Drawing.Size(57, 23)
        Me.InCmd1.TabIndex = 6
        Me.InCmd1.Text = "全OFF"
        Me.InCmd1.UseVisualStyleBackColor = True
        '
        'InCmd0
        '
        Me.InCmd0.Location = New System.Drawing.Point(232, 12)
        Me.InCmd0.Name = "InCmd0"
        Me.InCmd0.Size = New System.Drawing.Size(57, 23)
        Me.InCmd0.TabIndex = 5
        Me.InCmd0.Text = "全ON"
        Me.InCmd0.UseVisualStyleBackColor = True
        '
        'InChk3
        '
        Me.InChk3.AutoSize = True
        Me.InChk3.Location = New System.Drawing.Point(178, 27)
        Me.InChk3.Name = "InChk3"
        Me.InChk3.Size = New System.Drawing.Size(48, 16)
        Me.InChk3.TabIndex = 3
        Me.InChk3.Text = "文字"
        Me.InChk3.UseVisualStyleBackColor = True
        '
        'InChk2
        '
        Me.InChk2.AutoSize = True
        Me.InChk2.Location = New System.Drawing.Point(127, 27)
        Me.InChk2.Name = "InChk2"
        Me.InChk2.Size = New System.Drawing.Size(36, 16)
        Me.InChk2.TabIndex = 2
        Me.InChk2.Text = "円"
        Me.InChk2.UseVisualStyleBackColor = True
        '
        'InChk1
        '
        Me.InChk1.AutoSize = True
        Me.InChk1.Location = New System.Drawing.Point(73, 27)
        Me.InChk1.Name = "InChk1"
        Me.InChk1.Size = New System.Drawing.Size(48, 16)
        Me.InChk1.TabIndex = 1
        Me.InChk1.Text = "円弧"
        Me.InChk1.UseVisualStyleBackColor = True
        '
        'InChk0
        '
        Me.InChk0.AutoSize = True
        Me.InChk0.Location = New System.Drawing.Point(19, 27)
        Me.InChk0.Name = "InChk0"
        Me.InChk0.Size = New System.Drawing.Size(48, 16)
        Me.InChk0.TabIndex = 0
        Me.InChk0.Text = "直線"
        Me.InChk0.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(57, 220)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(88, 12)
        Me.Label5.TabIndex = 11
        Me.Label5.Text = "文字設定Dコード"
        '
        'DCmb1
        '
        Me.DCmb1.FormattingEnabled = True
        Me.DCmb1.Location = New System.Drawing.Point(57, 235)
        Me.DCmb1.Name = "DCmb1"
        Me.DCmb1.Size = New System.Drawing.Size(251, 20)
        Me.DCmb1.TabIndex = 12
        '
        'SBChk
        '
        Me.SBChk.AutoSize = True
        Me.SBChk.Location = New System.Drawing.Point(323, 235)
        Me.SBChk.Name = "SBChk"
        Me.SBChk.Size = New System.Drawing.Size(123, 16)
        Me.SBChk.TabIndex = 13
        Me.SBChk.Text = "寸法線データ取込み"
        Me.SBChk.UseVisualStyleBackColor = True
        '
        'ParaCmd0
        '
        Me.ParaCmd0.Location = New System.Drawing.Point(50, 270)
        Me.ParaCmd0.Name = "ParaCmd0"
        Me.ParaCmd0.Size = New System.Drawing.Size(88, 26)
        Me.ParaCmd0.TabIndex = 14
        Me.ParaCmd0.Text = "パラメータ読込"
        Me.ParaCmd0.UseVisualStyleBackColor = True
        '
        'ParaCmd1
        '
        Me.ParaCmd1.Location = New System.Drawing.Point(145, 270)
        Me.ParaCmd1.Name = "ParaCmd1"
        Me.ParaCmd1.Size = New System.Drawing.Size(88, 26)
        Me.ParaCmd1.TabIndex = 15
        Me.ParaCmd1.Text = "パラメータ保存"
        Me.ParaCmd1.UseVisualStyleBackColor = True
        '
        'CAnSSCmd
        '
        Me.CAnSSCmd.Location = New System.Drawing.Point(384, 270)
        Me.CAnSSCmd.Name = "CAnSSCmd"
        Me.CAnSSCmd.Size = New System.Drawing.Size(75, 26)
        Me.CAnSSCmd.TabIndex = 17
        Me.CAnSSCmd.Text = "閉じる"
        Me.CAnSSCmd.UseVisualStyleBackColor = True
        '
        'ExecSSCmd
        '
        Me.ExecSSCmd.Location = New System.Drawing.Point(301, 270)
        Me.ExecSSCmd.Name = "ExecSSCmd"
        Me.ExecSSCmd.Size = New System.Drawing.Size(75, 26)
        Me.ExecSSCmd.TabIndex = 18
        Me.ExecSSCmd.Text = "実　行"
        Me.ExecSSCmd.UseVisualStyleBackColor = True
        '
        'frmDXF
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(495, 311)
        Me.Controls.Add(Me.ExecSSCmd)
        Me.Controls.Add(Me.CAnSSCmd)
        Me.Controls.Add(Me.ParaCmd1)
        Me.Controls.Add(Me.ParaCmd0)
        Me.Controls.Add(Me.SBChk)
        Me.Controls.Add(Me.DCmb1)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.DCmb0)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.LayCmb)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.LayerSetCmd)
        Me.Controls.Add(Me.GasouCmb)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.InDXFCmd)
        Me.Controls.Add(Me.InDXFTxt)
        Me.Controls.Add(Me.Label1)
        Me.Name = "frmDXF"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "DXFファイル入力"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    ''' <summary>
    ''' WithEvents lets Handles clauses attach to these controls; removing it breaks every handler
    ''' bound that way.
    ''' </summary>
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents InDXFTxt As System.Windows.Forms.TextBox
    Friend WithEvents InDXFCmd As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents GasouCmb As System.Windows.Forms.ComboBox
    Friend WithEvents LayerSetCmd As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents LayCmb As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents DCmb0 As System.Windows.Forms.ComboBox
    ''' <summary>
    ''' InChk0 to InChk3, InCmd0 and InCmd1 are added to GroupBox1, not the form. Their Locations
    ''' are measured from the group box's corner, and moving the box moves them.
    ''' </summary>
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents InChk2 As System.Windows.Forms.CheckBox
    Friend WithEvents InChk1 As System.Windows.Forms.CheckBox
    Friend WithEvents InChk0 As System.Windows.Forms.CheckBox
    Friend WithEvents InCmd1 As System.Windows.Forms.Button
    Friend WithEvents InCmd0 As System.Windows.Forms.Button
    Friend WithEvents InChk3 As System.Windows.Forms.CheckBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents DCmb1 As System.Windows.Forms.ComboBox
    ''' <summary>
    ''' SBChk sits on the form itself, beside DCmb1, outside the group box of data-type checkboxes.
    ''' </summary>
    Friend WithEvents SBChk As System.Windows.Forms.CheckBox
    Friend WithEvents ParaCmd0 As System.Windows.Forms.Button
    Friend WithEvents ParaCmd1 As System.Windows.Forms.Button
    ''' <summary>
    ''' CAnSSCmd has TabIndex 17 and ExecSSCmd has 18, so Tab reaches the close button before the
    ''' execute button. No control uses 16.
    ''' </summary>
    Friend WithEvents CAnSSCmd As System.Windows.Forms.Button
    ''' <summary>
    ''' ExecSSCmd is created in InitializeComponent alongside the others but added to Controls
    ''' first. That puts it at the front of the z-order, though no control overlaps it.
    ''' </summary>
    Friend WithEvents ExecSSCmd As System.Windows.Forms.Button
End Class
