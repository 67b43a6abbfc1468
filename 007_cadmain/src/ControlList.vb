''' <summary>
''' Builds the WinForms controls for a list laid out as a grid: the Colum methods return header
''' labels and the Data methods return cell controls whose widths match the header of the same
''' column (153 pixels for both ColumName and DataName, for example). Headers are always
''' DefaultColumHeight tall. Cells are DefaultBoxHeight times an optional count, so one cell can
''' span several stacked rows. Several cells wrap a borderless TextBox in a bordered Panel, center
''' it vertically and pass clicks on the panel to the box. DataCheck builds a panel of checkboxes in
''' which the last one added drives the others through CheckChange. Each call creates new controls,
''' and the caller positions them and adds them to a form.
''' </summary>
Public Class ControlList
    ''' <summary>
    ''' Light yellow fill for most header labels; ColumNo, ColumExecute, ColumErrorLay and
    ''' ColumResult set their own colours instead.
    ''' </summary>
    Private NomalColumColor As Color = Color.FromArgb(255, 255, 192)
    ''' <summary>
    ''' White background for data cells, including the panels that wrap text boxes, so the panel and
    ''' its box look like one cell.
    ''' </summary>
    Private NomalBoxColor As Color = Color.White
    ''' <summary>
    ''' System control colour used by DataCheck for its panel and all its checkboxes.
    ''' </summary>
    Private NomalFormColor As Color = Color.FromKnownColor(KnownColor.Control)

    ''' <summary>
    ''' Header height; it is not multiplied, because a header never spans rows.
    ''' </summary>
    Private DefaultColumHeight As Integer = 18
    ''' <summary>
    ''' Height of one data row; cells that take a count multiply it, e.g. count 3 gives 57 pixels,
    ''' so a merged cell lines up with three single-row cells beside it.
    ''' </summary>
    Private DefaultBoxHeight As Integer = 19


    ''' <summary>
    ''' Unlike the other headers, its text is a literal rather than a resource lookup; width 25
    ''' matches DataNo.
    ''' </summary>
    Public Function ColumNo() As Label '[No]

        Dim LA = New Label
        LA.BackColor = Color.FromArgb(224, 224, 224)
        LA.Size = New Size(25, DefaultColumHeight)
        LA.Text = "No."
        LA.Font = New Font("MS UI Gothic", 9)
        LA.ForeColor = Color.FromKnownColor(KnownColor.ControlText)
        LA.BorderStyle = BorderStyle.Fixed3D
        LA.TextAlign = ContentAlignment.MiddleCenter
        ColumNo = LA
    End Function
    ''' <summary>
    ''' Header text comes from the resource table through ResourcesGetString, as in all headers
    ''' below; width 33 matches DataExecute.
    ''' </summary>
    Public Function ColumExecute() As Label '[実行]

        Dim LA = New Label
        LA.BackColor = Color.FromArgb(128, 255, 255)
        LA.Size = New Size(33, DefaultColumHeight)
        LA.Text = Common.UpgradeUtility.ResourcesGetString(4364)
        LA.Font = New Font("MS UI Gothic", 9)
        LA.ForeColor = Color.FromKnownColor(KnownColor.Blue)
        LA.BorderStyle = BorderStyle.Fixed3D
        LA.TextAlign = ContentAlignment.MiddleCenter
        ColumExecute = LA
    End Function
    ''' <summary>
    ''' Width 49 matches DataPly.
    ''' </summary>
    Public Function ColumPly() As Label '[PLY]

        Dim LA = New Label
        LA.BackColor = NomalColumColor
        LA.Size = New Size(49, DefaultColumHeight)
        LA.Text = Common.UpgradeUtility.ResourcesGetString(5134)
        LA.Font = New Font("MS UI Gothic", 9)
        LA.ForeColor = Color.FromKnownColor(KnownColor.ControlText)
        LA.BorderStyle = BorderStyle.Fixed3D
        LA.TextAlign = ContentAlignment.MiddleCenter
        ColumPly = LA
    End Function
    ''' <summary>
    ''' Width 153 matches both branches of DataName.
    ''' </summary>
    Public Function ColumName() As Label '[ファイル名]

        Dim LA = New Label
        LA.BackColor = NomalColumColor
        LA.Size = New Size(153, DefaultColumHeight)
        LA.Text = Common.UpgradeUtility.ResourcesGetString(3920)
        LA.Font = New Font("MS UI Gothic", 9)
        LA.ForeColor = Color.FromKnownColor(KnownColor.ControlText)
        LA.BorderStyle = BorderStyle.Fixed3D
        LA.TextAlign = ContentAlignment.MiddleCenter
        ColumName = LA
    End Function
    ''' <summary>
    ''' Width 73 matches DataStack.
    ''' </summary>
    Public Function ColumStack() As Label '[スタック]

        Dim LA = New Label
        LA.BackColor = NomalColumColor
        LA.Size = New Size(73, DefaultColumHeight)
        LA.Text = Common.UpgradeUtility.ResourcesGetString(6924)
        LA.Font = New Font("MS UI Gothic", 9)
        LA.ForeColor = Color.FromKnownColor(KnownColor.ControlText)
        LA.BorderStyle = BorderStyle.Fixed3D
        LA.TextAlign = ContentAlignment.MiddleCenter
        ColumStack = LA
    End Function
    ''' <summary>
    ''' Width 97 matches DataLLay.
    ''' </summary>
    Public Function ColumLLay() As Label '[レイヤー]

        Dim LA = New Label
        LA.BackColor = NomalColumColor
        LA.Size = New Size(97, DefaultColumHeight)
        LA.Text = Common.UpgradeUtility.ResourcesGetString(594)
        LA.Font = New Font("MS UI Gothic", 9)
        LA.ForeColor = Color.FromKnownColor(KnownColor.ControlText)
        LA.BorderStyle = BorderStyle.Fixed3D
        LA.TextAlign = ContentAlignment.MiddleCenter
        ColumLLay = LA
    End Function
    ''' <summary>
    ''' Width 57 matches DataClr1 and DataClr2.
    ''' </summary>
    Public Function ColumClr() As Label '[色]

        Dim LA = New Label
        LA.BackColor = NomalColumColor
        LA.Size = New Size(57, DefaultColumHeight)
        LA.Text = Common.UpgradeUtility.ResourcesGetString(6877)
        LA.Font = New Font("MS UI Gothic", 9)
        LA.ForeColor = Color.FromKnownColor(KnownColor.ControlText)
        LA.BorderStyle = BorderStyle.Fixed3D
        LA.TextAlign = ContentAlignment.MiddleCenter
        ColumClr = LA
    End Function
    ''' <summary>
    ''' Width 33 matches DataCross.
    ''' </summary>
    Public Function ColumCross() As Label '[X]

        Dim LA = New Label
        LA.BackColor = NomalColumColor
        LA.Size = New Size(33, DefaultColumHeight)
        LA.Text = Common.UpgradeUtility.ResourcesGetString(6881)
        LA.Font = New Font("MS UI Gothic", 9)
        LA.ForeColor = Color.FromKnownColor(KnownColor.ControlText)
        LA.BorderStyle = BorderStyle.Fixed3D
        LA.TextAlign = ContentAlignment.MiddleCenter
        ColumCross = LA
    End Function
    ''' <summary>
    ''' Width 33 matches DataBeta.
    ''' </summary>
    Public Function ColumBeta() As Label '[β]

        Dim LA = New Label
        LA.BackColor = NomalColumColor
        LA.Size = New Size(33, DefaultColumHeight)
        LA.Text = Common.UpgradeUtility.ResourcesGetString(5991)
        LA.Font = New Font("MS UI Gothic", 9)
        LA.ForeColor = Color.FromKnownColor(KnownColor.ControlText)
        LA.BorderStyle = BorderStyle.Fixed3D
        LA.TextAlign = ContentAlignment.MiddleCenter
        ColumBeta = LA
    End Function
    ''' <summary>
    ''' Reddish header; width 49 matches DataErrorLayer.
    ''' </summary>
    Public Function ColumErrorLay() As Label '[特異レイヤー]

        Dim LA = New Label
        LA.BackColor = Color.FromArgb(255, 128, 128)
        LA.Size = New Size(49, DefaultColumHeight)
        LA.Text = Common.UpgradeUtility.ResourcesGetString(6867)
        LA.Font = New Font("MS UI Gothic", 9)
        LA.ForeColor = Color.FromKnownColor(KnownColor.ControlText)
        LA.BorderStyle = BorderStyle.Fixed3D
        LA.TextAlign = ContentAlignment.MiddleCenter
        ColumErrorLay = LA
    End Function

    ''' <summary>
    ''' Yellow header; width 52 matches DataResult.
    ''' </summary>
    Public Function ColumResult() As Label '[結果]

        Dim LA = New Label
        LA.BackColor = Color.Yellow
        LA.Size = New Size(52, DefaultColumHeight)
        LA.Text = Common.UpgradeUtility.ResourcesGetString(5515)
        LA.Font = New Font("MS UI Gothic", 9)
        LA.ForeColor = Color.FromKnownColor(KnownColor.ControlText)
        LA.BorderStyle = BorderStyle.Fixed3D
        LA.TextAlign = ContentAlignment.MiddleCenter
        ColumResult = LA
    End Function

    ''' <summary>
    ''' Width 500 matches the DataCheck panel, which holds a 400-pixel main checkbox plus a column
    ''' of side checkboxes at x=400.
    ''' </summary>
    Public Function ColumCheck() As Label '[チェック結果]

        Dim LA = New Label
        LA.BackColor = NomalColumColor
        LA.Size = New Size(500, DefaultColumHeight)
        LA.Text = Common.UpgradeUtility.ResourcesGetString(8333)
        LA.Font = New Font("MS UI Gothic", 9)
        LA.ForeColor = Color.FromKnownColor(KnownColor.ControlText)
        LA.BorderStyle = BorderStyle.Fixed3D
        LA.TextAlign = ContentAlignment.MiddleCenter
        ColumCheck = LA
    End Function
    ''' <summary>
    ''' Width 57 matches DataMin.
    ''' </summary>
    Public Function ColumMin() As Label '[最小]

        Dim LA = New Label
        LA.BackColor = NomalColumColor
        LA.Size = New Size(57, DefaultColumHeight)
        LA.Text = Common.UpgradeUtility.ResourcesGetString(8352)
        LA.Font = New Font("MS UI Gothic", 9)
        LA.ForeColor = Color.FromKnownColor(KnownColor.ControlText)
        LA.BorderStyle = BorderStyle.Fixed3D
        LA.TextAlign = ContentAlignment.MiddleCenter
        ColumMin = LA
    End Function
    ''' <summary>
    ''' Width 57 matches DataMax.
    ''' </summary>
    Public Function ColumMax() As Label '[最大]

        Dim LA = New Label
        LA.BackColor = NomalColumColor
        LA.Size = New Size(57, DefaultColumHeight)
        LA.Text = Common.UpgradeUtility.ResourcesGetString(8353)
        LA.Font = New Font("MS UI Gothic", 9)
        LA.ForeColor = Color.FromKnownColor(KnownColor.ControlText)
        LA.BorderStyle = BorderStyle.Fixed3D
        LA.TextAlign = ContentAlignment.MiddleCenter
        ColumMax = LA
    End Function


    ''' <summary>
    ''' Row-number cell; count stretches it over merged rows while the text stays centered
    ''' vertically.
    ''' </summary>
    Public Function DataNo(ByVal value As String, Optional ByVal count As Integer = 1) As Label

        Dim LA = New Label
        LA.BackColor = NomalBoxColor
        LA.Size = New Size(25, DefaultBoxHeight * count)
        LA.Text = value
        LA.Font = New Font("MS UI Gothic", 9)
        LA.ForeColor = Color.FromKnownColor(KnownColor.ControlText)
        LA.BorderStyle = BorderStyle.Fixed3D
        LA.TextAlign = ContentAlignment.MiddleCenter
        DataNo = LA
    End Function


    ''' <summary>
    ''' AutoSize is switched off so the assigned size holds. With empty text and a centered check
    ''' mark, the box sits in the middle of a cell of count rows.
    ''' </summary>
    Public Function DataExecute(ByVal chk As Boolean, Optional ByVal count As Integer = 1) As CheckBox

        Dim CH = New CheckBox
        CH.BackColor = Color.FromKnownColor(KnownColor.Control)
        CH.AutoSize = False
        CH.CheckAlign = ContentAlignment.MiddleCenter
        CH.Checked = chk
        CH.Size = New Size(33, DefaultBoxHeight * count)
        CH.Text = ""
        DataExecute = CH
    End Function

    '-----------------------------------------------------------------------------
    'PLY
    '-----------------------------------------------------------------------------
    Public Function DataPly(ByVal value As String) As Label

        ' There is no count parameter, so this cell is always exactly one row tall; DataStack,
        ' DataLLay and DataClr1 behave the same way.
        Dim LA = New Label
        LA.BackColor = NomalBoxColor
        LA.Size = New Size(49, DefaultBoxHeight)
        LA.Text = value
        LA.Font = New Font("MS UI Gothic", 9)
        LA.ForeColor = Color.FromKnownColor(KnownColor.ControlText)
        LA.BorderStyle = BorderStyle.Fixed3D
        LA.TextAlign = ContentAlignment.MiddleCenter
        DataPly = LA
    End Function
    '-----------------------------------------------------------------------------
    'ファイル名
    '-----------------------------------------------------------------------------
    Public Function DataName(ByVal value As String, Optional ByVal count As Integer = 1) As Control

        ' A cell spanning more than one row puts a single-row editable box in the middle of a
        ' taller bordered panel instead of stretching the box itself.
        If count > 1 Then
            Dim PA As New Panel
            Dim tx = New TextBox
            PA.BackColor = NomalBoxColor
            PA.Size = New Size(153, DefaultBoxHeight * count)
            PA.BorderStyle = BorderStyle.Fixed3D
            tx.BackColor = NomalBoxColor
            tx.Multiline = True
            ' The box stays one row high; Multiline lets the requested height apply.
            tx.Size = New Size(153, DefaultBoxHeight)
            tx.Text = value
            tx.Font = New Font("MS UI Gothic", 9)
            tx.ForeColor = Color.FromKnownColor(KnownColor.ControlText)
            tx.BorderStyle = BorderStyle.None
            tx.TextAlign = HorizontalAlignment.Left
            PA.Controls.Add(tx)
            ' The box is centered against the panel's outer Height, border included. For count 2:
            ' 38/2 - 19/2 = 9.5, which VB rounds to even (10) when it assigns the value to the
            ' Integer Top.
            PA.Controls(0).Top = PA.Height / 2 - tx.Height / 2
            PA.Controls(0).Left = 5
            ' The box is the panel's only child, so Controls(0) is the box. A click on the empty
            ' margin of the panel moves focus into it.
            AddHandler PA.Click, Sub()
                                     PA.Controls(0).Focus()
                                 End Sub
            DataName = PA
        Else
            ' A single row needs no wrapper, so the TextBox is the cell and carries the 3D border
            ' itself.
            Dim tx = New TextBox
            tx.BackColor = NomalBoxColor
            tx.Multiline = True
            tx.Size = New Size(153, DefaultBoxHeight * count)
            tx.Text = value
            tx.Font = New Font("MS UI Gothic", 9)
            tx.ForeColor = Color.FromKnownColor(KnownColor.ControlText)
            tx.BorderStyle = BorderStyle.Fixed3D
            tx.TextAlign = HorizontalAlignment.Left
            DataName = tx
        End If


    End Function
    '-----------------------------------------------------------------------------
    'スタック
    '-----------------------------------------------------------------------------
    Public Function DataStack(ByVal value As String) As Label

        Dim LA = New Label
        LA.BackColor = NomalBoxColor
        LA.Size = New Size(73, DefaultBoxHeight)
        LA.Text = value
        LA.Font = New Font("MS UI Gothic", 9)
        LA.ForeColor = Color.FromKnownColor(KnownColor.ControlText)
        LA.BorderStyle = BorderStyle.Fixed3D
        LA.TextAlign = ContentAlignment.MiddleCenter
        DataStack = LA
    End Function
    '-----------------------------------------------------------------------------
    'レイヤー名
    '-----------------------------------------------------------------------------
    Public Function DataLLay(ByVal value As String) As Label

        Dim LA = New Label
        LA.BackColor = NomalBoxColor
        LA.Size = New Size(97, DefaultBoxHeight)
        LA.Text = value
        LA.Font = New Font("MS UI Gothic", 9)
        LA.ForeColor = Color.FromKnownColor(KnownColor.ControlText)
        LA.BorderStyle = BorderStyle.Fixed3D
        ' Layer names are left-aligned, while the other data labels are centered.
        LA.TextAlign = ContentAlignment.MiddleLeft
        DataLLay = LA
    End Function
    '-----------------------------------------------------------------------------
    '色
    '-----------------------------------------------------------------------------
    Public Function DataClr1(ByVal value As String) As Label

        Dim LA = New Label
        LA.BackColor = NomalBoxColor
        LA.Size = New Size(57, DefaultBoxHeight)
        LA.Text = value
        LA.Font = New Font("MS UI Gothic", 9)
        LA.ForeColor = Color.FromKnownColor(KnownColor.ControlText)
        LA.BorderStyle = BorderStyle.Fixed3D
        LA.TextAlign = ContentAlignment.MiddleCenter
        DataClr1 = LA
    End Function

    ''' <summary>
    ''' No return type is declared, so callers receive the Panel as Object. The cell is fixed at two
    ''' rows and ignores any count.
    ''' </summary>
    Public Function DataClr2(ByVal value As String)

        Dim PA As New Panel
        Dim tx = New TextBox
        PA.BackColor = NomalBoxColor
        PA.Size = New Size(57, DefaultBoxHeight * 2)
        PA.BorderStyle = BorderStyle.Fixed3D

        tx.BackColor = NomalBoxColor
        ' The box is not Multiline, so centering below reads tx.Height as the control actually
        ' reports it rather than assuming the requested 38.
        tx.Size = New Size(57, DefaultBoxHeight * 2)
        tx.Text = value
        tx.Font = New Font("MS UI Gothic", 9)
        tx.ForeColor = Color.FromKnownColor(KnownColor.ControlText)
        tx.BorderStyle = BorderStyle.None
        tx.TextAlign = HorizontalAlignment.Left
        PA.Controls.Add(tx)
        PA.Controls(0).Top = PA.Height / 2 - tx.Height / 2
        PA.Controls(0).Left = 5
        ' As in DataName, a click on the panel's margin gives focus to the inner box.
        AddHandler PA.Click, Sub()
                                 PA.Controls(0).Focus()
                             End Sub
        DataClr2 = PA
    End Function
    '-----------------------------------------------------------------------------
    '特異レイヤー
    '-----------------------------------------------------------------------------
    Public Function DataErrorLayer(ByVal value As String, Optional ByVal count As Integer = 1) As Label

        Dim LA = New Label
        LA.BackColor = NomalBoxColor
        LA.Size = New Size(49, DefaultBoxHeight * count)
        LA.Text = value
        LA.Font = New Font("MS UI Gothic", 9)
        LA.ForeColor = Color.FromKnownColor(KnownColor.ControlText)
        LA.BorderStyle = BorderStyle.Fixed3D
        LA.TextAlign = ContentAlignment.MiddleCenter
        DataErrorLayer = LA
    End Function
    '-----------------------------------------------------------------------------
    '結果
    '-----------------------------------------------------------------------------
    Public Function DataResult(ByVal value As String, Optional ByVal count As Integer = 1) As Label

        Dim LA = New Label
        LA.BackColor = NomalBoxColor
        LA.Size = New Size(52, DefaultBoxHeight * count)
        LA.Text = value
        LA.Font = New Font("MS UI Gothic", 9)
        LA.ForeColor = Color.FromKnownColor(KnownColor.ControlText)
        LA.BorderStyle = BorderStyle.Fixed3D
        LA.TextAlign = ContentAlignment.MiddleCenter
        DataResult = LA
    End Function
    '-----------------------------------------------------------------------------
    'X
    '-----------------------------------------------------------------------------
    Public Function DataCross(ByVal value As Boolean, Optional ByVal count As Integer = 1) As CheckBox

        Dim CH = New CheckBox
        CH.BackColor = Color.FromKnownColor(KnownColor.Control)
        CH.AutoSize = False
        CH.CheckAlign = ContentAlignment.MiddleCenter
        CH.Checked = value
        CH.Size = New Size(33, DefaultBoxHeight * count)
        CH.Text = ""
        DataCross = CH
    End Function
    '-----------------------------------------------------------------------------
    'β
    '-----------------------------------------------------------------------------
    Public Function DataBeta(ByVal value As Boolean, Optional ByVal count As Integer = 1) As CheckBox

        Dim CH = New CheckBox
        CH.BackColor = Color.FromKnownColor(KnownColor.Control)
        CH.AutoSize = False
        CH.CheckAlign = ContentAlignment.MiddleCenter
        CH.Checked = value
        CH.Size = New Size(33, DefaultBoxHeight * count)
        CH.Text = ""
        DataBeta = CH
    End Function
    '-----------------------------------------------------------------------------
    'チェック
    '-----------------------------------------------------------------------------
    Public Function DataCheck(ByVal value As String, ByVal enabled() As Byte, Optional ByVal count As Integer = 1) As Panel


        Dim PA As New Panel
        PA.BackColor = NomalFormColor
        PA.Size = New Size(500, DefaultBoxHeight * count)
        PA.BorderStyle = BorderStyle.Fixed3D

        '付加名称
        If count > 1 Then

            ' The side checkboxes sit in a column at x=400, one per row; here they are stacked at
            ' tops 0 and 19, and 38 when a third is added.
            Dim CHpair = New CheckBox
            CHpair.BackColor = NomalFormColor
            CHpair.Size = New Size(80, DefaultBoxHeight)
            CHpair.Top = 0
            CHpair.Left = 400
            CHpair.Checked = enabled(1)
            CHpair.Text = Common.UpgradeUtility.ResourcesGetString(614)
            CHpair.Font = New Font("MS UI Gothic", 9)
            CHpair.ForeColor = Color.FromKnownColor(KnownColor.ControlText)
            CHpair.TextAlign = ContentAlignment.MiddleLeft

            Dim CHcohesion = New CheckBox
            CHcohesion.BackColor = NomalFormColor
            CHcohesion.Size = New Size(80, DefaultBoxHeight)
            ' Each side box is placed under the previous one through its Bottom, so a change in
            ' row height keeps them stacked.
            CHcohesion.Top = CHpair.Bottom
            CHcohesion.Left = 400
            CHcohesion.Checked = enabled(2)
            CHcohesion.Text = Common.UpgradeUtility.ResourcesGetString(3745)
            CHcohesion.Font = New Font("MS UI Gothic", 9)
            CHcohesion.ForeColor = Color.FromKnownColor(KnownColor.ControlText)
            CHcohesion.TextAlign = ContentAlignment.MiddleLeft

            PA.Controls.Add(CHpair)
            PA.Controls.Add(CHcohesion)


            ' A third side box exists only for three or more rows. A count above 3 makes the panel
            ' taller but adds no further boxes.
            If count > 2 Then
                Dim CHmissing = New CheckBox
                CHmissing.BackColor = NomalFormColor
                CHmissing.Size = New Size(80, DefaultBoxHeight)
                CHmissing.Top = CHcohesion.Bottom
                CHmissing.Left = 400
                CHmissing.Checked = enabled(3)
                CHmissing.Text = Common.UpgradeUtility.ResourcesGetString(3468)
                CHmissing.Font = New Font("MS UI Gothic", 9)
                CHmissing.ForeColor = Color.FromKnownColor(KnownColor.ControlText)
                CHmissing.TextAlign = ContentAlignment.MiddleLeft
                PA.Controls.Add(CHmissing)
            End If

        End If
        '名称
        NomalFormColor = Color.FromKnownColor(KnownColor.Control)
        ' Main checkbox across the left 400 pixels, carrying the caller's text.
        Dim CH = New CheckBox
        CH.BackColor = NomalFormColor
        CH.Size = New Size(400, DefaultBoxHeight)
        CH.Left = 6
        ' It is centered over the merged rows. Count 1 gives 9.5 - 9.5 = 0, count 3 gives 28.5 -
        ' 9.5 = 19 (the middle row), and count 2 gives 9.5, rounded to 10.
        CH.Top = PA.Height / 2 - CH.Height / 2
        CH.Checked = enabled(0)
        CH.Text = value
        CH.Font = New Font("MS UI Gothic", 9)
        CH.ForeColor = Color.FromKnownColor(KnownColor.ControlText)
        CH.TextAlign = ContentAlignment.MiddleLeft

        ' Only the main box gets this handler, so CheckChange setting the side boxes does not
        ' trigger CheckChange again.
        AddHandler CH.CheckedChanged, AddressOf CheckChange


        ' It is added last so that it holds the highest index in the panel; CheckChange treats
        ' that final index as the end of its loop.
        PA.Controls.Add(CH)

        DataCheck = PA
    End Function

    ''' <summary>
    ''' Copies the sender's checked state to the checkboxes before it in its parent panel. It walks
    ''' from index 0 and stops at the last index, which DataCheck fills with the main box. Example
    ''' with count 3: the children are pair, cohesion, missing and main; Count - 1 = 3, so indices
    ''' 0, 1 and 2 are set and the loop ends when i reaches 3.
    ''' </summary>
    Private Sub CheckChange(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim i As Integer = 0
        ' With count 1 the main box is the only child, so Count - 1 = 0 matches i and nothing is
        ' copied.
        If i = CType(CType(sender, CheckBox).Parent, Panel).Controls.Count - 1 Then Exit Sub
        ' The walk also stops at the first child that is not a CheckBox.
        Do While TypeOf CType(CType(sender, CheckBox).Parent, Panel).Controls(i) Is CheckBox
            CType(CType(CType(sender, CheckBox).Parent, Panel).Controls(i), CheckBox).Checked = CType(sender, CheckBox).Checked
            i += 1
            If i = CType(CType(sender, CheckBox).Parent, Panel).Controls.Count - 1 Then Exit Do
        Loop
    End Sub
    '-----------------------------------------------------------------------------
    '最小
    '-----------------------------------------------------------------------------
    Public Function DataMin(ByVal value As String, Optional ByVal enable As Boolean = True, Optional ByVal count As Integer = 1) As Control

        Dim PA = New Panel
        Dim tx = New TextBox

        ' A disabled cell shows no value even if one was passed in.
        If enable = False Then value = ""
        PA.BackColor = NomalBoxColor
        PA.Size = New Size(57, DefaultBoxHeight * count)
        PA.BorderStyle = BorderStyle.Fixed3D


        tx.BackColor = NomalBoxColor
        ' The inner box is one row tall and is centered in a panel of count rows, as in the
        ' multi-row branch of DataName.
        tx.Size = New Size(57, DefaultBoxHeight)
        tx.Text = value
        tx.Font = New Font("MS UI Gothic", 9)
        tx.ForeColor = Color.FromKnownColor(KnownColor.ControlText)
        tx.BorderStyle = BorderStyle.None
        tx.TextAlign = HorizontalAlignment.Left

        PA.Controls.Add(tx)
        PA.Controls(0).Top = PA.Height / 2 - tx.Height / 2
        PA.Controls(0).Left = 5

        ' Disabled cells turn off both the box and the panel and get no click handler. Enabled
        ' cells forward a click on the panel to the box.
        If enable = False Then
            tx.Enabled = False
            PA.Enabled = False
        Else
            AddHandler PA.Click, Sub()
                                     PA.Controls(0).Focus()
                                 End Sub
        End If
        DataMin = PA
    End Function
    '-----------------------------------------------------------------------------
    '最大
    '-----------------------------------------------------------------------------
    Public Function DataMax(ByVal value As String, Optional ByVal enable As Boolean = True, Optional ByVal count As Integer = 1) As Control

        Dim PA = New Panel
        Dim tx = New TextBox

        ' A disabled cell shows no value even if one was passed in.
        If enable = False Then value = ""
        PA.BackColor = NomalBoxColor
        PA.Size = New Size(57, DefaultBoxHeight * count)
        PA.BorderStyle = BorderStyle.Fixed3D


        tx.BackColor = NomalBoxColor
        tx.Size = New Size(57, DefaultBoxHeight)
        tx.Text = value
        tx.Font = New Font("MS UI Gothic", 9)
        tx.ForeColor = Color.FromKnownColor(KnownColor.ControlText)
        tx.BorderStyle = BorderStyle.None
        tx.TextAlign = HorizontalAlignment.Left

        PA.Controls.Add(tx)
        PA.Controls(0).Top = PA.Height / 2 - tx.Height / 2
        PA.Controls(0).Left = 5

        ' Disabled cells turn off both the box and the panel and get no click handler. Enabled
        ' cells forward a click on the panel to the box.
        If enable = False Then
            tx.Enabled = False
            PA.Enabled = False
        Else
            AddHandler PA.Click, Sub()
                                     PA.Controls(0).Focus()
                                 End Sub
        End If
        DataMax = PA
    End Function

    ''' <summary>
    ''' A fixed 12x12 pink square whose size does not depend on the row height or a count. No event
    ''' handler is attached here.
    ''' </summary>
    Public Function DataButton() As Panel
        Dim PA As Panel = New Panel
        PA.BackColor = Color.MistyRose
        PA.Size = New Size(12, 12)
        PA.BorderStyle = BorderStyle.FixedSingle
        PA.Enabled = True
        PA.Visible = True
        DataButton = PA
    End Function

End Class
