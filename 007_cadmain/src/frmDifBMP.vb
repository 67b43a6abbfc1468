' Runs a tiled comparison of the board display. The user picks a check type, two layers and a
' resolution; on execution the board region is redrawn tile by tile into the P1 work window, and
' the results of DISP_BMPDIF are gathered into the shared BMPDifDT array, with BMPDifCT as its
' count. The type, layers and results are held in BMPDifTP, BMPDifLY, BMPDifCT and BMPDifDT, which
' are not declared here, so they outlive the form. Load backs up the layer table with SaveDis
' before execution changes layer flags and colors, and closing the form restores it. InitializePUB
' snapshots the global display settings, takes per-tile bounds and scale from the execute handler,
' and packs everything into the PUB passed to DisplayAll.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Imports Common
Imports DataSetLibrary
Imports DataSetLibrary.FilePackage
Friend Class frmDifBMP
	Inherits System.Windows.Forms.Form
	
	'２つの基板のBMPを比較する
	Private stfix(255) As TFIndex
	'BoardTypeの基板読込（LAY_Znoの層属性を使う）
	Private Const BoardMaster As Short = 0
	
	'選択されている比較対象の層を記録
	Private Sub cmbLay_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbLay.SelectedIndexChanged
		' Both layer combos share this handler, and cmdExec draws slot 0 red and slot 1 green. The
		' layer number is read back from the first three characters of the item text built in
		' Load, so "  7. Top" gives 7. The current type's handler is then rerun so the execute
		' button shows whether both layers are now set.
		Dim Index As Short = cmbLay.GetIndex(eventSender)
		
		'記録する
		BMPDifLY(Index) = Val(VB.Left(cmbLay(Index).Text, 3))
		'現在のチェックタイプでアクテイブになっている層チェックは可能かを決定する
		optPrc_CheckedChanged(optPrc.Item(BMPDifTP), New System.EventArgs())
	End Sub

    'キャンセルボタンクリック

    Private Sub cmdCancel_ClickEvent(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
        ' Closing raises FormClosed, which restores the backed-up layer table.
        Me.Close()
    End Sub

    '実行ボタンクリック
    Private Sub cmdExec_ClickEvent(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdExec.Click
        ' Discards earlier results, redraws the comparison region in tiles and appends each tile's
        ' DISP_BMPDIF entries, then reports the total.
        Dim FixPicSize As Double
        Dim RX1, RY1, RX2, RY2 As Double
        Dim Pos As Short
        Dim SW As Integer
        Dim f_width, f_height As Double
        Dim Message As String
        Dim cPUB As InitializePUB

        'トレースデータの数を０に設定
        BMPDifCT = 0

        'データを配列宣言
        ReDim BMPDifDT(0)

        ' The resolution choice sets the tile's longer side to 10, 25, 50 or 100; Load preselects
        ' index 3, which is 100.
        Select Case cmbRes.SelectedIndex
            Case 0
                FixPicSize = 10
            Case 1
                FixPicSize = 25
            Case 2
                FixPicSize = 50
            Case 3
                FixPicSize = 100
        End Select

        ' Starts from a snapshot of the current global view settings; only the bounds, scale and
        ' haba_sw are overridden below.
        cPUB = New InitializePUB()
        cPUB.Initialize()

        ' A nonzero type compares the two chosen layers. Every layer from 1 to 255 gets KASI 1,
        ' then the chosen ones get KASI 0 and red or green line and fill colors; RestoreDis undoes
        ' these edits on close.
        If BMPDifTP Then
            For Pos = 1 To 255
                DataSet.ActiveBoardFile.Tfix.SetKASI(Pos, 1)
            Next

            Dim tix As TFIndex = DataSet.ActiveBoardFile.Tfix.GetAt(BMPDifLY(0))
            tix.KASI = 0
            tix.L_COL = RGB(255, 0, 0)
            tix.F_COL = RGB(255, 0, 0)
            DataSet.ActiveBoardFile.Tfix.SetAt(BMPDifLY(0), tix)

            tix = DataSet.ActiveBoardFile.Tfix.GetAt(BMPDifLY(1))
            tix.KASI = 0
            tix.L_COL = RGB(0, 255, 0)
            tix.F_COL = RGB(0, 255, 0)
            DataSet.ActiveBoardFile.Tfix.SetAt(BMPDifLY(1), tix)

            ' Sentinel extremes are replaced by the first layer that reports bounds, and the loop
            ' grows the box to cover both layers. A layer for which CppLayMinMax returns False
            ' leaves the box unchanged.
            cPUB.myMX1 = 99999
            cPUB.myMY1 = 99999
            cPUB.myMX2 = -99999
            cPUB.myMY2 = -99999

            For Pos = 0 To 1
                If DataSet.Instance.CppFacade.CppLayMinMax(BMPDifLY(Pos), RX1, RY1, RX2, RY2, 0) Then
                    If cPUB.myMX1 > RX1 Then
                        cPUB.myMX1 = RX1
                    End If
                    If cPUB.myMY1 > RY1 Then
                        cPUB.myMY1 = RY1
                    End If
                    If cPUB.myMX2 < RX2 Then
                        cPUB.myMX2 = RX2
                    End If
                    If cPUB.myMY2 < RY2 Then
                        cPUB.myMY2 = RY2
                    End If
                End If
            Next Pos

            ' The longer side of the box gets FixPicSize and the other side is scaled to keep the
            ' aspect ratio. For example, a box 200 wide and 50 high with FixPicSize 50 gives tiles
            ' 50 by 12.5.
            If (cPUB.myMX2 - cPUB.myMX1) > (cPUB.myMY2 - cPUB.myMY1) Then
                f_width = FixPicSize
                f_height = FixPicSize * (cPUB.myMY2 - cPUB.myMY1) / (cPUB.myMX2 - cPUB.myMX1)
                ' A box with zero height would make the inner loop's Step zero, so the tile height
                ' falls back to FixPicSize.
                If f_height = 0 Then
                    f_height = FixPicSize
                End If
            Else
                f_height = FixPicSize
                f_width = FixPicSize * (cPUB.myMX2 - cPUB.myMX1) / (cPUB.myMY2 - cPUB.myMY1)
            End If
        Else
            ' Type 0 keeps the snapshot's current view bounds; adding 1 makes each step exceed its
            ' range, so the whole view is drawn as one tile.
            f_width = cPUB.myMX2 - cPUB.myMX1 + 1
            f_height = cPUB.myMY2 - cPUB.myMY1 + 1
        End If

        ' haba_sw is fixed at 10 for the comparison draw; GetPUB ORs in 4 when ConstructPT is set,
        ' giving 14.
        cPUB.myhaba_sw = 10

        ' The loops use myMX1 and myMY1 as counters and overwrite myMX2 and myMY2, so the overall
        ' bounds are copied out first.
        RX1 = cPUB.myMX1
        RY1 = cPUB.myMY1
        RX2 = cPUB.myMX2
        RY2 = cPUB.myMY2

        'P1のイベントを不許可とする
        work_dw.P1Update = False

        With cPUB
            ' For loops include the end value. For a box from 0,0 to 200,50, x takes 0, 50, 100,
            ' 150 and 200, and y takes 0, 12.5, 25, 37.5 and 50, so 25 tiles are drawn and the
            ' last row and column reach past the box.
            For .myMX1 = RX1 To RX2 Step f_width
                .myMX2 = .myMX1 + f_width
                For .myMY1 = RY1 To RY2 Step f_height
                    .myMY2 = .myMY1 + f_height
                    ' DOT1_SIZE is the tile width divided by w_width / p_twip, and POL_XC and
                    ' POL_YC map the tile span onto the window span less one.
                    .myDOT1_SIZE = (.myMX2 - .myMX1) / (w_width / p_twip)
                    .myPOL_XC = (w_width / p_twip - 1) / (.myMX2 - .myMX1)
                    .myPOL_YC = (w_height / p_twip - 1) / (.myMY2 - .myMY1)

                    Trace.WriteLine("DifBMP: x = " & .myMX1 & "/" & RX2 & ", y = " & .myMY1 & "/" & RY2)

                    'マスタレイヤを再描画
                    Dim DispPubs(1) As PUB

                    ' Only the first slot is filled, in mode 1, so the zoom coefficients are not
                    ' copied into R(2) and R(3); DispPubs(1) stays Nothing.
                    DispPubs(0) = .GetPUB(1)

                    ' P1 is cleared before every tile, so each tile is drawn on an empty surface.
                    work_dw.P1Graphics.Cls()
                    With work_dw
                        DisplayAll(.P1Graphics, Nothing, DispPubs)
                    End With

                    ' The call with 0 returns this tile's count SW. The array is then grown by SW,
                    ' keeping earlier entries, and the call with 1 is handed the element at the
                    ' running count, after the entries already collected.
                    SW = DISP_BMPDIF(0, BMPDifDT(0))
                    If SW > 0 Then
                        ReDim Preserve BMPDifDT(BMPDifCT + SW)
                        DISP_BMPDIF(1, BMPDifDT(BMPDifCT))
                        BMPDifCT = BMPDifCT + SW
                    End If
                Next .myMY1
            Next .myMX1
        End With

        ' P1 events are allowed again before the full redraw.
        work_dw.P1Update = True

        REDRAW_WIN()

        ' Reports the number of entries collected across all tiles.
        Message = ResourcesGetString(7486) + CStr(BMPDifCT) + ResourcesGetString(7487)
        MsgBox(Message, MsgBoxStyle.Information, ResourcesGetString(7481))
    End Sub
    'フォームの初期設定
    Private Sub frmDifBMP_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        ' The order of steps matters: strings are set first, then the layer table is backed up
        ' before execution can change it, then the type is selected, the layer lists are filled
        ' and the stored layer choices are shown.
        Dim TmpLay As String
        Dim i As Short
        Dim TmpStr As String
        Dim StrNo As String
        Dim j As Short
        Dim k As Short
        '表示言語を設定
        frmDifBMP_InitString()
        SetCharset(Me)

        '表示データをバックアップ
        SaveDis()

        'デフォルトトレースタイプをセット

        optPrc(BMPDifTP).Checked = True

        '有効な層リストを取得
        For i = 1 To 255
            ' Item text is the layer number right-aligned in three characters, followed by ". "
            ' and the name, such as "  7. Top"; both layer handlers parse the number back from
            ' those three characters.
            StrNo = CStr(i)

            ' BoardMaster boards take the layer attribute from LAY_Zno and other boards from
            ' LayerZoku; layers with an empty name are left out of both lists.
            If BoardType = BoardMaster Then
                TmpLay = DataSet.Instance.Atr.LayerName(LAY_Zno(i))
            Else
                TmpLay = DataSet.Instance.Atr.LayerName(LayerZoku(i))
            End If

            If TmpLay <> "" Then
                TmpStr = Space(3 - Len(StrNo)) & StrNo & ". " & TmpLay
                cmbLay(0).Items.Add(TmpStr)
                cmbLay(1).Items.Add(TmpStr)
            End If
        Next i

        '現在設定されている値を初期値にセット
        For i = 0 To 1
            ' A value of 0 means no layer has been chosen, so nothing is selected. Otherwise the
            ' item with the matching number is selected, and if no item matches, the combo keeps
            ' no selection.
            If BMPDifLY(i) = 0 Then
                cmbLay(i).SelectedIndex = -1
            Else
                For j = 0 To cmbLay(i).Items.Count - 1
                    k = CShort(Val(VB.Left(VB6.GetItemString(cmbLay(i), j), 3)))
                    If k = BMPDifLY(i) Then
                        cmbLay(i).SelectedIndex = j
                        Exit For
                    End If
                Next j
            End If
        Next i
        '分解能
        'コンボボックスのクリア
        cmbRes.Items.Clear()

        '選択態様データを登録
        cmbRes.Items.Add(ResourcesGetString(modBASIC_STR.ID69_01091))
        cmbRes.Items.Add(ResourcesGetString(modBASIC_STR.ID69_01092))
        cmbRes.Items.Add(ResourcesGetString(modBASIC_STR.ID84_40982))
        cmbRes.Items.Add(ResourcesGetString(modBASIC_STR.ID69_01093))

        '初期値は設定分解能
        cmbRes.SelectedIndex = 3
        ' The form is placed at the top-right corner of MIRACLE_1.
        Me.Left = MIRACLE_1.Right - Me.Width
        Me.Top = MIRACLE_1.Top

    End Sub

    ''' <summary>
    ''' Undoes the KASI and color edits made by execution, then calls DISP_TF_DT_CALL(1, 0).
    ''' </summary>
    Private Sub frmDifBMP_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Call RestoreDis()
        DISP_TF_DT_CALL(1, 0)
    End Sub
    'オプションボタンの選択
    Private Sub optPrc_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles optPrc.CheckedChanged
        Dim Index As Short
        ' CheckedChanged also fires for the button losing its check, so only the checked button is
        ' acted on.
        If eventSender.Checked Then
            '押されたボタンのインデックス
            Index = optPrc.GetIndex(eventSender)

            'デフォルトトレースタイプをセット
            BMPDifTP = Index
            'ボタンに併せて比較する層を選択可能にする

            If BMPDifTP = 0 Then
                ' Type 0 does not use the layer choices, so execution is always allowed.
                cmbLay(0).Enabled = False
                cmbLay(1).Enabled = False
                '実行可能に
                cmdExec.Enabled = True
            Else
                cmbLay(0).Enabled = True
                cmbLay(1).Enabled = True
                ' Any other type needs both layers; a 0 in either slot disables execution.
                If BMPDifLY(0) = 0 Or BMPDifLY(1) = 0 Then
                    '選択されていなかったら実行不可に
                    cmdExec.Enabled = False
                Else
                    '実行可能に
                    cmdExec.Enabled = True
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Load calls SaveDis and FormClosed calls RestoreDis, so these two bracket every change the
    ''' form makes to the layer table.
    ''' </summary>
    Private Sub SaveDis()
        DataSet.ActiveBoardFile.Tfix.SaveDatas()
    End Sub
    Private Sub RestoreDis()
        DataSet.ActiveBoardFile.Tfix.BackDatas()
    End Sub
    '各言語に併せて表示文字列を設定
    Private Sub frmDifBMP_InitString()
        Me.Text = ResourcesGetString(7481)
        optPrc(0).Text = ResourcesGetString(7482) '"表示データをチェック"
        optPrc(1).Text = ResourcesGetString(7483) '"チェックする層を指定"
        Label1.Text = "（" + ResourcesGetString(7484) + "）" '"（赤色の層）"
        Label2.Text = "（" + ResourcesGetString(7485) + "）" '"（緑色の層）"
        cmdExec.Text = ResourcesGetString(4364) '実行
        cmdCancel.Text = ResourcesGetString(1828) 'キャンセル
        cmdDel.Text = ResourcesGetString(5761) '表示消去
        Label3.Text = ResourcesGetString(8758) '分解能
    End Sub

    ''' <summary>
    ''' Drops the collected results and redraws the window without recomputing any tiles.
    ''' </summary>
    Private Sub cmdDel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDel.Click
        'トレースデータの数を０に設定
        BMPDifCT = 0
        'データを配列宣言
        ReDim BMPDifDT(0)
        REDRAW_WIN()
    End Sub

    ''' <summary>
    ''' Holds a copy of the global display settings. cmdExec overwrites the public fields for each
    ''' tile, and the protected fields keep their snapshot values.
    ''' </summary>
    Private Class InitializePUB
        Public mymode As Short
        Public myPOL_XC As Double
        Public myPOL_YC As Double
        Protected myPOL_ZXC As Double
        Protected myPOL_ZYC As Double
        Protected myACT_SOU_NO As Short
        Public myhaba_sw As Short
        Protected myConstructPT As Boolean
        Protected myGBER_IN_SW As Short
        Public myMX1 As Double
        Public myMY1 As Double
        Public myMX2 As Double
        Public myMY2 As Double
        Protected myZX1 As Double
        Protected myZY1 As Double
        Protected myZX2 As Double
        Protected myZY2 As Double
        Public myDOT1_SIZE As Single
        Protected myDOT1_SIZE_ZM As Single
        Protected mySYS_PARA_2 As Single
        Protected mySYS_PARA_10 As Single
        Protected myHatSW As Boolean
        Protected myREF_SIZE As Single
        Protected myREF_TYPE As Short

        ''' <summary>
        ''' Must run before GetPUB, or every field stays zero; it also resets the mode to 1.
        ''' </summary>
        Public Overridable Sub Initialize()
            mymode = 1
            myPOL_XC = work_Module.POL_XC
            myPOL_YC = work_Module.POL_YC
            myPOL_ZXC = POL_ZXC
            myPOL_ZYC = POL_ZYC
            myACT_SOU_NO = ACT_SOU_NO
            myhaba_sw = haba_sw
            myConstructPT = ConstructPT
            myGBER_IN_SW = GBER_IN_SW
            myMX1 = MX1
            myMY1 = MY1
            myMX2 = MX2
            myMY2 = MY2
            myZX1 = zx1
            myZY1 = zy1
            myZX2 = zx2
            myZY2 = zy2
            myDOT1_SIZE = work_Module.DOT1_SIZE
            myDOT1_SIZE_ZM = DOT1_SIZE_ZM
            mySYS_PARA_2 = SYS_PARA(2)
            mySYS_PARA_10 = SYS_PARA(10)
            myHatSW = HatSW
            myREF_SIZE = REF_SIZE
            myREF_TYPE = REF_TYPE
        End Sub

        ''' <summary>
        ''' The mode is stored and also written to R(15); zoom coefficients go into R(2) and R(3)
        ''' only in modes 2 and 3.
        ''' </summary>
        Public Function GetPUB(ByVal mode As Short) As PUB
            mymode = mode
            Dim result As PUB
            result = New PUB
            result.Initialize()
            result.R(0) = CSng(myPOL_XC)
            result.R(1) = CSng(myPOL_YC)

            If mymode = 2 Or mymode = 3 Then
                result.R(2) = CSng(myPOL_ZXC)
                result.R(3) = CSng(myPOL_ZYC)
            End If

            result.R(4) = myACT_SOU_NO
            result.R(5) = myhaba_sw

            ' When ConstructPT is set, 4 is ORed into R(5), so 10 becomes 14.
            If myConstructPT Then
                result.R(5) = CLng(result.R(5)) Or 4L
            End If

            result.R(6) = myGBER_IN_SW
            result.R(7) = CSng(myMX1)
            result.R(8) = CSng(myMY1)
            result.R(9) = CSng(myMX2)
            result.R(10) = CSng(myMY2)

            result.R(11) = CSng(myZX1)
            result.R(12) = CSng(myZY1)
            result.R(13) = CSng(myZX2)
            result.R(14) = CSng(myZY2)

            result.R(15) = mymode
            result.R(16) = myDOT1_SIZE
            result.R(17) = myDOT1_SIZE_ZM


            result.R(18) = mySYS_PARA_2
            ' R(18) carries SYS_PARA(2), except that it is -1 when HatSW is off.
            If myHatSW = False Then
                result.R(18) = -1
            End If

            ' R(19) is 13 when SYS_PARA(10) equals 1 and 15 otherwise; R(22) is always 0.
            If mySYS_PARA_10 = 1 Then
                result.R(19) = 13
            Else
                result.R(19) = 15
            End If

            result.R(20) = myREF_SIZE
            result.R(21) = myREF_TYPE
            result.R(22) = 0
            Return result
        End Function
    End Class
End Class
