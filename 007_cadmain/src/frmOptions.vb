' Options dialog that shows a tree of setting pages and hosts one page at a time in the right-hand
' split panel. On load it builds the tree from resource strings, reloads the shared OptionData and
' resets selection state. Choosing a tree node swaps in a newly created page control and disposes
' the old one. Button4 and Button3 both run Saving, which stores OptionData and then pushes the
' settings into the main drawing window; Button3 also calls PickAll and MapAll and closes, while
' Button2 only closes.
Imports cad_main有償版.work_Module
Imports Common.UpgradeUtility
Imports DataSetLibrary
Imports DataSetLibrary.FilePackage.FileLyoutModule

Public Class frmOptions

    Private Sub frmOptions_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call frmOptions_InitializeString()


        ' OptionData is recreated and loaded on each opening, before the first node is selected
        ' below.
        OptionData = New Class_OptionData
        OptionData.Load()

        ' The top node is the "Systems" root, which matches no page in BeforeSelect, so the right
        ' panel starts empty.
        TreeView1.SelectedNode = TreeView1.TopNode

        ' The window is sized to end 6 pixels to the right of and below Button4.
        Me.ClientSize = New Size(Button4.Right + 6, Button4.Bottom + 6)

        Call DISP_INIT()
        Call SELECT_DATA_clear(1)
        bid(0) = 0
        SEL_SP(0) = 0
        BC_PP = -1
        UNLOAD_MINI_FORM(1)

    End Sub

    Private Sub frmOptions_InitializeString()
        Me.Text = ResourcesGetString(9800)
        TreeView1.Nodes.Clear()

        Dim tnRoot As TreeNode
        ' The first argument is the node key that BeforeSelect matches on; the second is the
        ' displayed text.
        tnRoot = TreeView1.Nodes.Add("Systems", ResourcesGetString(7222))
        ' Viewer licences get no General or Shortcut page.
        If Not License.IsViewer() Then tnRoot.Nodes.Add("General", ResourcesGetString(9834))
        tnRoot.Nodes.Add("DrawingStyle", ResourcesGetString(5707))
        tnRoot.Nodes.Add("Mouse", ResourcesGetString(9372))
        If Not License.IsViewer() Then tnRoot.Nodes.Add("Shortcut", ResourcesGetString(9373))
        tnRoot = TreeView1.Nodes.Add("Boards", ResourcesGetString(9389))
        tnRoot.Nodes.Add("DrawingInfo", ResourcesGetString(5707))
        tnRoot.Nodes.Add("Signal", ResourcesGetString(9839))
        TreeView1.ExpandAll()

        Button2.Text = ResourcesGetString(9820)
        Button3.Text = ResourcesGetString(9819)
        Button4.Text = ResourcesGetString(9822)

    End Sub

    Private Sub Saving()
        Dim n As TreeNode
        ' Clearing and re-setting the same node fires BeforeSelect again, which disposes the open
        ' page and builds a new one before OptionData.Save runs.
        n = TreeView1.SelectedNode
        TreeView1.SelectedNode = Nothing
        TreeView1.SelectedNode = n

        OptionData.Save()

        Disp_Color_Call(-1)

        SetTitle(B_FILE_NAME)

        ' A NET_*DSP flag of 1 maps to argument 0, and any other value maps to 1.
        If NET_VGDSP = 1 Then
            DispVGPin(0)
        Else
            DispVGPin(1)
        End If
        If NET_NCDSP = 1 Then
            Call DispNCPin(0)
        Else
            Call DispNCPin(1)
        End If
        If NET_PSDSP = 1 Then
            Call DispPSPin(0)
        Else
            Call DispPSPin(1)
        End If

        ' The BH_T and BH_B toggles are synced only when REF_SIZE is positive; bit value 1 of
        ' REF_TYPE drives BH_T and bit value 2 drives BH_B, so REF_TYPE 3 checks both and 2 checks
        ' only BH_B.
        If REF_SIZE > 0 Then
            If REF_TYPE And 1 Then
                MIRACLE_1.BH_T.Checked = True
            Else
                MIRACLE_1.BH_T.Checked = False
            End If
            If REF_TYPE And 2 Then
                MIRACLE_1.BH_B.Checked = True
            Else
                MIRACLE_1.BH_B.Checked = False
            End If
        End If

        work_dw.SettingScrollButtons()

        ' The mini window timer is started only when the PTN_SIZE mini window is not hidden.
        If mini_win_ON(miniWindow.PTN_SIZE) <> ShowStatus.Hide Then mini.Timer1.Enabled = True

        MIRACLE_1.GridSelView()

        work_dw.RP_SourceReDraw = True

        work_dw.RefreshPicture(0, True)

    End Sub


    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Call Saving()
        PickAll()
        MapAll()
        Me.Close()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        Call Saving()
    End Sub

    Private Sub TreeView1_BeforeSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewCancelEventArgs) Handles TreeView1.BeforeSelect

        Dim control As UserControl = Nothing
        Dim parentControl As SplitterPanel

        ' Pages are chosen by node key; "Mouse" uses the Operation page class.
        Select Case e.Node.Name

            Case "General"
                control = New General()

            Case "Operation"
                control = New Operation()

            Case "Mouse"
                control = New Operation()

            Case "Shortcut"
                control = New Shortcut()

            Case "Drawing"
                control = New DrawingStyle()

            Case "DrawingStyle"
                control = New DrawingStyle()

            Case "DrawingInfo"
                control = New DrawingInfo()

            Case "Signal"
                control = New Signal()

            Case Else
                ' Nodes without a page return before the panel is touched, so the current page
                ' stays shown.
                Return

        End Select

        parentControl = Me.SplitContainer1.Panel2
        ' Each selection adds exactly one page, so disposing the first child releases the previous
        ' page before Clear empties the panel.
        If parentControl.Controls.Count > 0 Then parentControl.Controls(0).Dispose()

        parentControl.Controls.Clear()
        parentControl.Controls.Add(control)
        control.BringToFront()
        control.Show()
        control.Dock = DockStyle.Fill
    End Sub


End Class
