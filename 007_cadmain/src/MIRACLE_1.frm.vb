' Opens board files and compressed view packages, saves the current board as such a package, acts
' on a file named on the command line, and lays out the scrolling column of row buttons. Choosing
' the first filter in OPEN_FILE_COMP hands the file to ZIP_RE_COMP, which copies it to SSS.ZIP in
' PUT_DIR, empties POST_DIR and calls ZipReComp. ZIP_COMP writes the board and a NAME.NNN file
' into an emptied POST_DIR before calling ZipComp. Both then enable Timer1 at one second with
' timer1_sw set to 8, and COMP_SW tells the cases apart (2 after unpacking, 1 after packing).
' Errors are routed by the last line label passed, read with Erl().
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Imports Common.FileUtility
Imports Common.PathUtility
Imports Common.ShellUtility
Imports Common.StringUtility
Imports Common.UpgradeUtility
Imports DataSetLibrary
Imports DataSetLibrary.FilePackage.FileLyoutModule
Partial Friend Class MIRACLE_1
	Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Shows an open dialog and routes the choice by filter: the first filter goes to ZIP_RE_COMP
    ''' and the second shows ONE_P after a board-type check.
    ''' </summary>
    Public Sub OPEN_FILE_COMP()
        Dim INDEX As Short

        Dim comdialOpen As Common.DialogUtility.OpenFileDialogEX
        '2つめのwindowsをアンロード
        INDEX = 99 : UNLOAD_MINI_FORM(INDEX) 'mini_form 20140830
        '-- 2012.01.13 --

        If FilePackage.FileLyoutModule.B_FILE_NAME = "" Then
            DISP_INIT()

            INDEX = 1 : SELECT_DATA_clear(INDEX)
            bid(0) = 0
            SEL_SP(0) = 0
            BC_PP = -1
        End If
        '-- 2012.01.13 --
        System.Windows.Forms.Application.DoEvents()


        FilePackage.FileLyoutModule.MENU_code = 1
        MENU_NAME_DISP()

        WindowShow(MOJI, Me)
        '-- 2012.01.13 --

        comdialOpen = New Common.DialogUtility.OpenFileDialogEX
        comdialOpen.DefaultExt = "PCB"
        comdialOpen.InitialDirectory = PCB_DIR
        comdialOpen.ShowReadOnly = True
        comdialOpen.Title = ResourcesGetString(4072)
        comdialOpen.Filter = ResourcesGetFilter(4022) & "|" & ResourcesGetFilter(4056)
        comdialOpen.FileName = ""
        ' On cancel or an empty name the form is re-enabled and the routine returns; MENU_code
        ' stays at 1 as set above.
        If comdialOpen.ShowDialog() = DialogResult.Cancel Then
            Me.Enabled = True
            Exit Sub
        End If
        If Len(comdialOpen.FileName) = 0 Then
            Me.Enabled = True
            Exit Sub
        End If
        ' FilterIndex counts from 1 in the order of the Filter string. Index 1 is the filter from
        ' 4022, the same one ZIP_RE_COMP offers, and index 2 is the one from 4056.
        Select Case comdialOpen.FilterIndex
            Case 1
                B_FILE_NAME_WK = comdialOpen.FileName
                ' Passing a non-empty name makes ZIP_RE_COMP skip its own dialog and history file.
                ZIP_RE_COMP(B_FILE_NAME_WK)
                Exit Sub
            Case 2

                ' A file that fails CheckBoardType is refused before B_FILE_NAME_WK is set, so the
                ' working name keeps its old value.
                If FilePackage.FileLyoutModule.CheckBoardType(comdialOpen.FileName) = False Then
                    MsgBox(ResourcesGetString(1398), MsgBoxStyle.OkOnly, ResourcesGetString(4213))
                    Exit Sub
                End If
                B_FILE_NAME_WK = comdialOpen.FileName

                FilePackage.FileLyoutModule.MENU_code = 1

                ' Style 0 shows ONE_P modeless with this form as owner, so this routine returns at
                ' once.
                Call VB6.ShowForm(ONE_P, 0, Me)

                Exit Sub
        End Select
    End Sub
    'ZIP圧縮データの再解凍処理
    Public Sub ZIP_RE_COMP(ByRef fnm As String)
        ' Unpacks a package into POST_DIR by way of a working copy. The package is fnm when it is
        ' given, otherwise a dialog choice that starts in the folder remembered in COMP.DAT.
        Dim dataFile As String
        Dim delfile As String
        Dim comdialOpen As Common.DialogUtility.OpenFileDialogEX
        Dim comdirHIS As String
        '-- 2012.01.13 --
        'ファイル名パラメータが指定されている時はOPEN、
        '指定されていない時はファイル選択ダイアログを表示させる
        On Error GoTo err_Renamed
        If fnm <> "" Then
            COMP_FILE_NAME = fnm
        Else


            ' COMP.DAT holds one line, the folder written at the end of the previous successful
            ' call. Input reads its first field into comdirHIS.
            comdirHIS = "" : dataFile = PUT_DIR & "COMP.DAT"
            If GetFileExists(dataFile) Then

                ' 履歴が存在する場合は読み込む
                FileOpen(1, dataFile, OpenMode.Input)
                Input(1, comdirHIS)
                FileClose(1)

            End If

            ' With no history, or an empty one, the dialog starts in COMP_DIR.
            If Len(comdirHIS) = 0 Then comdirHIS = COMP_DIR

            comdialOpen = New Common.DialogUtility.OpenFileDialogEX
            comdialOpen.DefaultExt = "VIEW"
            comdialOpen.InitialDirectory = comdirHIS
            comdialOpen.Title = ResourcesGetString(4004)
            comdialOpen.Filter = ResourcesGetFilter(4022)
55:
            ' Cancel sets MENU_code and svMenu to 999 and redraws the menu name before leaving, so
            ' the menu is not left showing the open state.
            If comdialOpen.ShowDialog() = DialogResult.Cancel Then
                FilePackage.FileLyoutModule.MENU_code = 999
                svMenu = 999
                MENU_NAME_DISP()
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
                Exit Sub
            End If
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
            COMP_FILE_NAME = comdialOpen.FileName
        End If

57:
        ' A name ending in "COM" gets a "P" added, so "BOARD.COM" becomes "BOARD.COMP". The check
        ' is case-sensitive.
        If VB.Right(COMP_FILE_NAME, 3) = "COM" Then COMP_FILE_NAME = COMP_FILE_NAME & "P"

        'ワークディレクトリにコピー
        delfile = PUT_DIR & "SSS.ZIP"
59:
        ' The old SSS.ZIP is deleted first so the copy starts from a fresh target.
        FileDelete(delfile)
64:
        FileCopy(COMP_FILE_NAME, delfile)
65:
        ' The copy may keep the source's read-only attribute. Resetting it to Normal lets the next
        ' call's FileDelete remove it.
        SetAttr(delfile, FileAttribute.Normal)
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        System.Windows.Forms.Application.DoEvents()
        TOP_VIEW()
        ' POST_DIR is emptied before ZipReComp so the unpacked files do not mix with leftovers
        ' from an earlier package.
        DirectoryAllClear(POST_DIR)
        On Error GoTo err_Renamed
        ZipReComp()

        COMP_SW = 2
        Timer1.Interval = 1000
        timer1_sw = 8
        Timer1.Enabled = True
        ' The package's path part, as GetFilePath gives it, replaces the history, so the next
        ' dialog opens in the same folder.
        If Len(COMP_FILE_NAME) > 0 Then
            dataFile = PUT_DIR & "COMP.DAT"
            FileDelete(dataFile)
            FileOpen(1, dataFile, OpenMode.Output)
            PrintLine(1, GetFilePath(COMP_FILE_NAME))
            FileClose(1)
        End If
        Exit Sub

err_Renamed:
        ' Erl() holds the last label passed, so an error from label 55 up to label 57 ends the
        ' routine with the normal cursor. An error in the copy at label 64 ends it the same way.
        ' Other errors after label 57 are skipped by Resume Next.
        If Erl() = 55 Or Erl() = 64 Then
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
            Exit Sub
        End If
        Resume Next
    End Sub
    ''' <summary>
    ''' Saves the current board into POST_DIR as NAME.PCB plus a NAME.NNN file, then packs it with
    ''' ZipComp. The base name comes from the chosen save name. Any failure before packing restores
    ''' the view and unlocks the menus.
    ''' </summary>
    Public Sub ZIP_COMP()
        '2014/06/27
        Dim SAV_FILE_NAME As String
        Dim i_slash_FA As Short
        Dim fa_slash As String
        Dim fileName1 As String

        Dim fileName2 As String

        Dim SP_LETTER As String

        Dim okBIT As Short
        Dim rtn As Integer
        SP_LETTER = ""
        On Error GoTo err_Renamed
        SAV_FILE_NAME = "VIEW"
        comdialSave.DefaultExt = SAV_FILE_NAME
        comdialSave.InitialDirectory = COMP_DIR
        comdialSave.Title = ResourcesGetString(4064)
        comdialSave.Filter = ResourcesGetFilter(4022)
        comdialSave.FileName = ""
        Dim idx_slash As Short
        ' The default save name is the board file name after its last "\" or "/", minus a
        ' 4-character extension. Example: "C:\B\BOARD.PCB" gives "BOARD.VIEW". With no separator
        ' the loop ends at 0 and the whole name is used.
        i_slash_FA = Len(FilePackage.FileLyoutModule.B_FILE_NAME)
        If i_slash_FA > 0 Then
            For idx_slash = i_slash_FA To 1 Step -1
                If Mid(FilePackage.FileLyoutModule.B_FILE_NAME, idx_slash, 1) Like "[\/]" Then Exit For
            Next
            fa_slash = Mid(FilePackage.FileLyoutModule.B_FILE_NAME, idx_slash + 1, i_slash_FA - idx_slash)
            fa_slash = VB.Left(fa_slash, Len(fa_slash) - 4)
            comdialSave.FileName = fa_slash & "." & SAV_FILE_NAME
        Else
            comdialSave.FileName = ""
        End If

155:
        ' A cancel here only resets the cursor, because MENU_LOCK_ON and TOP_VIEW have not run
        ' yet.
        If comdialSave.ShowDialog() = DialogResult.Cancel Then
            Cursor.Current = System.Windows.Forms.Cursors.Default
            Exit Sub
        End If
        COMP_FILE_NAME = comdialSave.FileName
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        MENU_LOCK_ON()
        TOP_VIEW()
        okBIT = 0
        Check_Pcb(okBIT)

        fileName1 = POST_DIR & "\*.*"
160:
        DirectoryAllClear(GetFilePath(fileName1))
        ' Only the file-name part is upper-cased, so the "COM" test and the five-character cut
        ' below see "c:\out\board.com" as "...\BOARD.COM", which becomes "BOARD.COMP".
        COMP_FILE_NAME = GetFilePath(COMP_FILE_NAME) & UCase(GetFileName(COMP_FILE_NAME))
        If VB.Right(COMP_FILE_NAME, 3) = "COM" Then COMP_FILE_NAME = COMP_FILE_NAME & "P"
        i_slash_FA = Len(COMP_FILE_NAME)
        For idx_slash = i_slash_FA To 1 Step -1
            If Mid(COMP_FILE_NAME, idx_slash, 1) Like "[\/]" Then Exit For
        Next
        ' Drops the folder and the last five characters, which are ".VIEW" or ".COMP", so this
        ' must follow the COM to COMP step. Example: "C:\OUT\BOARD.VIEW" has length 17 and its
        ' last separator at 7, so Mid takes 5 characters from 8, giving "BOARD".
        fa_slash = Mid(COMP_FILE_NAME, idx_slash + 1, Len(COMP_FILE_NAME) - idx_slash - 5)
        okBIT = 0

        ' The first of * , . / : ; found in the base name is shown in the message and stops the
        ' save. A "\" can't appear, because the base name starts after the last separator.
        For idx_slash = 1 To Len(fa_slash)
            SP_LETTER = Mid(fa_slash, idx_slash, 1)
            If SP_LETTER = "*" Or SP_LETTER = "," Or SP_LETTER = "." Or SP_LETTER = "/" Or SP_LETTER = ":" Or SP_LETTER = ";" Then
                okBIT = 1
                Exit For
            End If

        Next

        If okBIT <> 0 Then

            MsgBox(SP_LETTER & " " & ResourcesGetString(7252), , ResourcesGetString(4183))

            Call NORMAL_VIEW()
            MENU_LOCK_OFF()
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
            Exit Sub

        End If

        fa_slash = fa_slash & ".PCB"
        fileName1 = POST_DIR & fa_slash
        okBIT = 1
        ' okBIT is 1 on this call. A negative result means the board was not saved, so POST_DIR is
        ' emptied again and the menus are unlocked.
        rtn = SAVE_BACK_FILE(fileName1, okBIT)
        If rtn < 0 Then
            Call NORMAL_VIEW()
            DirectoryAllClear(POST_DIR)
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
            MENU_LOCK_OFF()
            Exit Sub
        End If

        ' NAME.NNN holds the saved .PCB file name, for example "BOARD.PCB", written next to it in
        ' POST_DIR.
        fileName1 = POST_DIR & "NAME.NNN"
        FileOpen(1, fileName1, OpenMode.Output)
        PrintLine(1, fa_slash)
        FileClose(1)

        On Error GoTo err_Renamed
        ' The old SSS.ZIP is removed before ZipComp runs.
        FileDelete(PUT_DIR & "SSS.ZIP")
        ZipComp()
        '-- 2012.01.13 --

        On Error GoTo err_Renamed
        COMP_SW = 1
        Timer1.Interval = 1000
        timer1_sw = 8
        Timer1.Enabled = True

        Exit Sub
err_Renamed:
        ' Error 70 is "Permission denied". That error, or any error after label 155 is passed,
        ' unlocks the menus and ends the routine. Other errors resume at the next statement.
        If Erl() = 155 Or Err.Number = 70 Then 'RINK改善
            MENU_LOCK_OFF()
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
            Exit Sub
        End If
        Resume Next
    End Sub
    ''' <summary>
    ''' Reads the program's command line, strips surrounding quotes and acts on one file by its
    ''' extension. A bare name is looked up in that extension's folder, and a name with a folder is
    ''' used as given.
    ''' </summary>
    Private Sub CheckCommandLine()
        Dim FileName As String
        Dim style As String
        Dim ExtName As String
        Dim fn As String

        On Error GoTo err_Renamed

        Viewer_Datas.CmdLine = ""

        style = VB.Command()
        If style = "" Then Exit Sub
        If VB.Left(style, 1) = """" Then
            style = VB.Right(style, Len(style) - 1)
            style = VB.Left(style, Len(style) - 1)
        End If

        ' If StrRev gives the last position of its character, then "C:\D\BRD.VIEW" yields ExtName
        ' "VIEW", FileName "BRD.VIEW" and fn "BRD". Taking Math.Max of the "\" and "/" positions
        ' lets either separator mark the folder.
        ExtName = UCase(VB.Right(style, Len(style) - StrRev(style, ".")))
        FileName = VB.Right(style, Len(style) - Math.Max(StrRev(style, "\"), StrRev(style, "/")))
        fn = VB.Left(FileName, StrRev(FileName, ".") - 1)

        Select Case ExtName
            Case "VIEW"
                ' FileName equals style only when the argument had no folder part.
                If FileName = style Then
                    FileName = COMP_DIR & FileName
                Else
                    FileName = style
                End If

100:
                ' FileLen raises an error for a missing file, and the handler ends the routine
                ' once label 100 has passed. An empty file ends it too.
                If FileLen(FileName) = 0 Then Exit Sub
                FilePackage.FileLyoutModule.MENU_code = 1
                Call ZIP_RE_COMP(FileName)
            Case "MAIL"
                If FileName = style Then
                    FileName = MAIL_DIR & FileName
                Else
                    FileName = style
                End If
200:
                If FileLen(FileName) = 0 Then Exit Sub
                Viewer_Datas.CmdLine = FileName
                ' The name is handed over in Viewer_Datas.CmdLine, item 50's click is run, and
                ' then this form is closed.
                Call a5_Click(a5.Item(50), New System.EventArgs())
                Call Me.Close()
            Case "BSF", "MDF", "UDF", "CCF", "WSF"
                If FileName = style Then
                    ' These extensions are looked up in a subfolder of PWS_DIR named after the
                    ' base name, for example PWS_DIR & "BRD\BRD.BSF".
                    FileName = PWS_DIR & fn & "\" & FileName
                Else
                    FileName = style
                End If
300:
                If FileLen(FileName) = 0 Then Exit Sub
                Viewer_Datas.CmdLine = FileName
                ' Bit 1 of PayViewer gates this case, and bit 2 gates the DSN case below. If the
                ' bit is clear, CmdLine is set but nothing runs.
                If PayViewer And 1 Then Call a1_Click(a1.Item(MENU_SEPA4), New System.EventArgs())
            Case "DSN"
                If FileName = style Then
                    FileName = DSN_DIR & FileName
                Else
                    FileName = style
                End If
400:
                If FileLen(FileName) = 0 Then Exit Sub
                Viewer_Datas.CmdLine = FileName
                If PayViewer And 2 Then Call a1_Click(a1.Item(50), New System.EventArgs())
        End Select

        '-- 2012.01.13 --
        Exit Sub
err_Renamed:
        ' Errors at or after labels 100, 200, 300 or 400 end the routine. Earlier errors, such as
        ' in the name parsing, resume at the next statement.
        If Erl() = 100 Then
            Exit Sub
        End If
        If Erl() = 200 Then
            Exit Sub
        End If
        If Erl() = 300 Then
            Exit Sub
        End If
        If Erl() = 400 Then
            Exit Sub
        End If
        Resume Next
    End Sub
    '-- 2012.01.13 --

    Public Sub YOKO_BTN_SET(Optional ByVal vs1Value As Integer = 1)
        ' Nothing is laid out while yoko is hidden, so sizes are worked out again once it is
        ' shown.
        If Not yoko.Visible Then Return

        If vs1Value < 1 Then vs1Value = 1
        Dim h As Short
        h = sou.Item(0).Height
        Dim idx As Short

        Dim maxno As Short
        ' maxno is the highest row index that fits below sou(0). With yoko.Height 300, sou(0).Top
        ' 20 and h 20, Int(280/20)-1 = 13 gives rows 0 to 13. It never goes above MENU_NETLS.
        maxno = Int((yoko.Height - sou.Item(0).Top) / h) - 1
        If maxno > MENU_NETLS Then maxno = MENU_NETLS

        '最大値が変化した時にコントロールを追加する
        If maxno > BTN_LOAD_MAX Then
            ' Controls are only loaded and never unloaded. BTN_LOAD_MAX keeps the highest loaded
            ' index, and rows past maxno are later just hidden.
            For idx = BTN_LOAD_MAX + 1 To maxno
                sou.Load(idx)
                sou.Item(idx).Top = sou.Item(idx - 1).Top + h
                ' The row caption counts from 1, so index 0 shows "1".
                sou.Item(idx).Text = idx + 1
                sou.Item(idx).Visible = True
                L_COL.Load(idx) : F_COL.Load(idx)
                L_COL.Item(idx).Top = L_COL.Item(idx - 1).Top + h
                F_COL.Item(idx).Top = F_COL.Item(idx - 1).Top + h
                L_COL.Item(idx).Visible = True
                F_COL.Item(idx).Visible = True
            Next
            BTN_LOAD_MAX = maxno
        End If

        yoko_sw_maxno = maxno
        ' VS1_SKP_SW is 1 only while the scroll bar's range and value are being rewritten.
        VS1_SKP_SW = 1
        ' A .NET scroll bar can reach only Maximum minus LargeChange plus 1. With SOU_NO_MAX 30,
        ' maxno 13 and LargeChange 5, Maximum is 21 and the top value can reach 17, which is 30
        ' minus 13.
        vs1.Maximum = SOU_NO_MAX - yoko_sw_maxno + 0 + vs1.LargeChange - 1
        If vs1.Maximum < 1 Then
            vs1.Maximum = 1
            vs1.Minimum = 1
            vs1.Value = 1
        Else
            ' A value past the new Maximum (the bar shrank) stops at Maximum.
            vs1.Value = System.Math.Min(vs1Value, vs1.Maximum)
        End If
        VS1_SKP_SW = 0

        ' The scroll bar appears only when there are more than maxno+1 entries. Otherwise the
        ' first SOU_NO_MAX rows are shown and the rest are hidden.
        If SOU_NO_MAX >= yoko_sw_maxno + 0 + 1 Then
            vs1.Visible = True
            For idx = 0 To BTN_LOAD_MAX
                If idx <= yoko_sw_maxno Then
                    sou.Item(idx).Visible = True
                    L_COL.Item(idx).Visible = True
                    F_COL.Item(idx).Visible = True
                Else
                    sou.Item(idx).Visible = False
                    L_COL.Item(idx).Visible = False
                    F_COL.Item(idx).Visible = False
                End If
            Next

        Else
            vs1.Visible = False
            For idx = 0 To BTN_LOAD_MAX
                If idx <= SOU_NO_MAX - 1 Then
                    sou.Item(idx).Visible = True
                    L_COL.Item(idx).Visible = True
                    F_COL.Item(idx).Visible = True
                Else
                    sou.Item(idx).Visible = False
                    L_COL.Item(idx).Visible = False
                    F_COL.Item(idx).Visible = False
                End If
            Next
        End If
        vs1.Top = sou.Item(0).Top
        ' The bar always spans from row 0 to row maxno, even when fewer rows are visible.
        vs1.Height = sou.Item(yoko_sw_maxno).Top + sou.Item(yoko_sw_maxno).Height - vs1.Top


        '--　1 ---- 2011/02/25 フォーカスがなぜか名称フィールドへ移動する-----
        LAY_COL_NAME_SET(0)
    End Sub

    Private Sub MoveMainFocus()
        work_dw.P1.Focus()
    End Sub

    ''' <summary>
    ''' The sender's index picks the action. Index 4 reopens AP_TBL, closing it first if mini_win_ON
    ''' reports it shown. Index 5 does nothing, and any error resumes at the next statement.
    ''' </summary>
    Public Sub a_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles a.Click
        Dim Index As Short = a.GetIndex(eventSender)

        On Error GoTo err_Renamed
        Select Case Index
            Case 4
                If mini_win_ON(MENU_VIEW3_2) = ShowStatus.Show Then
                    AP_TBL.Close()
                End If
                wx(MENU_CONDC) = 28
                AP_TBL.Show()
                AP_TBL.Text = ResourcesGetString(1507)
                ' The Top position is p_twip*65 twips, converted to pixels.
                AP_TBL.Top = VB6.TwipsToPixelsY(p_twip * 65)

            Case 5
        End Select
        Exit Sub
err_Renamed:
        Resume Next
    End Sub

End Class
