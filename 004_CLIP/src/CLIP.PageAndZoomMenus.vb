' Wires the form's page-selection and zoom menu items to shared click handlers and keeps the view
' origin X0/Y0 consistent across zoom changes. Control_Initialize fills index-aligned arrays of
' menu items, so each handler finds the clicked item's position and uses it as a page number or
' zoom choice. A monitor-menu click is passed on to the load handler, which saves pending changes
' of the open page before loading the new one. Zooming converts X0/Y0 with the current factor
' before Czoom_Click runs, and BK_MODE stops that conversion from running twice in a row.
Partial Class CLIP
    Inherits System.Windows.Forms.Form

    Public WithEvents _Menu_Load As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _Menu_Load1 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _Menu_Load2 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _Menu_Load3 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _Menu_Load4 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _Menu_Load5 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _Menu_Load6 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _Menu_Load7 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _Menu_Load8 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _Menu_StatusBar As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents MSG_B As System.Windows.Forms.Panel
    Public WithEvents MSG As System.Windows.Forms.Label

    Private Sub Control_Initialize()
        ' Slot 0 stays empty so that the array index equals the page number 1 to 8, and
        ' GetSelectedIndex on these arrays returns the page number directly.
        ReDim mn_MoniterList(8)
        mn_MoniterList(0) = Nothing
        mn_MoniterList(1) = _Menu_Moniter1
        mn_MoniterList(2) = _Menu_Moniter2
        mn_MoniterList(3) = _Menu_Moniter3
        mn_MoniterList(4) = _Menu_Moniter4
        mn_MoniterList(5) = _Menu_Moniter5
        mn_MoniterList(6) = _Menu_Moniter6
        mn_MoniterList(7) = _Menu_Moniter7
        mn_MoniterList(8) = _Menu_Moniter8

        ReDim mn_LoadList(8)
        mn_LoadList(0) = Nothing
        mn_LoadList(1) = _Menu_Load1
        mn_LoadList(2) = _Menu_Load2
        mn_LoadList(3) = _Menu_Load3
        mn_LoadList(4) = _Menu_Load4
        mn_LoadList(5) = _Menu_Load5
        mn_LoadList(6) = _Menu_Load6
        mn_LoadList(7) = _Menu_Load7
        mn_LoadList(8) = _Menu_Load8

        ' Zoom items have no empty slot, so the index passed to Czoom_Click is the item's position
        ' 0 to 6 in this order.
        ReDim mn_Zoom(6)
        mn_Zoom(0) = _Menu_Zoom100
        mn_Zoom(1) = _Menu_Zoom200
        mn_Zoom(2) = _Menu_Zoom300
        mn_Zoom(3) = _Menu_Zoom400
        mn_Zoom(4) = _Menu_Zoom500
        mn_Zoom(5) = _Menu_Zoom050
        mn_Zoom(6) = _Menu_Zoom025

        Dim idx As Integer
        For idx = 0 To 8
            ' One loop serves both page arrays because both have bounds 0 to 8; slot 0 holds
            ' Nothing and is skipped.
            If mn_MoniterList(idx) IsNot Nothing Then AddHandler mn_MoniterList(idx).Click, AddressOf Me.CHNG_G_Click
            If mn_LoadList(idx) IsNot Nothing Then AddHandler mn_LoadList(idx).Click, AddressOf Me.GLOAD_Click
        Next
        For idx = 0 To 6
            If mn_Zoom(idx) IsNot Nothing Then AddHandler mn_Zoom(idx).Click, AddressOf Me.Zoom_Click
        Next
    End Sub

    Public Overloads Sub CHNG_G_Click(ByVal sender As Object, ByVal eventArgs As EventArgs)

        Dim Index As Integer = Common.CollectionUtility.GetSelectedIndex(sender, mn_MoniterList)

        If Index = -1 Then Exit Sub

        ' Picking the page already shown does nothing; otherwise the matching load item is passed
        ' as sender so that GLOAD_Click resolves the same index.
        If GAMEN_NO <> Index Then
            GLOAD_Click(mn_LoadList(Index), New System.EventArgs())
        End If

    End Sub

    Public Overloads Sub GLOAD_Click(ByVal sender As Object, ByVal eventArgs As EventArgs)

        Dim Index As Integer = Common.CollectionUtility.GetSelectedIndex(sender, mn_LoadList)

        ' The open page's changes are saved before another page is shown.
        If GAMEN_NO > 0 And GAMEN_NO <> Index And UPDATE_sw = 1 Then Call Save_Image(1)
        Load_Image(1, Index)

    End Sub

    Public Overloads Sub Zoom_Click(ByVal sender As Object, ByVal eventArgs As EventArgs)

        Dim Index As Integer = Common.CollectionUtility.GetSelectedIndex(sender, mn_Zoom)

        Dim Bai1 As Single = 0.0!

        If Index = -1 Then Exit Sub

        ' X0/Y0 are converted with the old BAI before Czoom_Click changes the zoom; the call with
        ' 1 afterwards only re-arms the guard.
        ZOOM_SRC_X0Y0_set(0)
        Czoom_Click(Index)
        ZOOM_SRC_X0Y0_set(1)

        mn_Zoom(Index).Checked = True

    End Sub


    Public Sub ZOOM_SRC_X0Y0_set(ByRef MODE As Short)
        ' BK_MODE holds the last MODE plus 5 (5 or 6), so a repeated call with the same mode
        ' returns at once and a position is not divided twice.
        If BK_MODE = MODE + 5 Then Exit Sub

        If MODE = 0 Then
            ' Example: with SCR_DISP_ON = 1, X0 = 200, BAI = 2 and B_L = 10, X0 becomes 200 / 2 +
            ' 10 = 110.
            If SCR_DISP_ON = 1 Then
                X0 = X0 / BAI + B_L
                Y0 = Y0 / BAI + B_T
            Else
                X0 = (X0 - C_L) / BAI
                Y0 = (Y0 - C_T) / BAI
            End If
            BK_MODE = MODE + 5

        Else
            ' Mode 1 does no arithmetic; it only records the mode so that the next mode 0 call
            ' converts again.
            BK_MODE = MODE + 5

        End If
    End Sub
End Class
