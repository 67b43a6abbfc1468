' Edits and reloads a list of file-extension entries held in LFIL. Label18_Click empties LFIL and
' the list view, resets HEN_FLG to 0 and reads SYSTEM.EXF from the system directory.
' Command2_Click validates the edit fields, then adds or replaces one entry, sets HEN_FLG to 1 and
' redisplays the list.
Option Strict Off
Option Explicit On

Imports Common

Partial Friend Class GBER_PRC
    Inherits System.Windows.Forms.Form

    Private Sub Command2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Command2.Click

        Dim RSET As String
        Dim KETA As Integer

        Dim idx_File As Integer


        RSET = Trim(Txt11.Text)
        ' Length is checked before range, so "0255" fails despite the value 255. Val turns
        ' non-numeric text into 0, which the range test rejects.
        If Len(RSET) > 3 Then
            MsgBox(UpgradeUtility.ResourcesGetString(4740), MsgBoxStyle.OkOnly, UpgradeUtility.ResourcesGetString(1562))
            Exit Sub
        ElseIf Val(RSET) < 1 Or Val(RSET) > 255 Then
            MsgBox(UpgradeUtility.ResourcesGetString(4740), MsgBoxStyle.OkOnly, UpgradeUtility.ResourcesGetString(1562))
            Exit Sub
        End If
        ' Both fields blank is refused; either one alone is enough.
        If Trim(Txt12.Text) = "" And Trim(Txt13.Text) = "" Then
            MsgBox(UpgradeUtility.ResourcesGetString(9175), MsgBoxStyle.OkOnly, UpgradeUtility.ResourcesGetString(1562))
            Exit Sub
        End If
        ' CMD_NO 1 appends; any other value overwrites index TBL_NO, which must already exist in
        ' LFIL.
        If CMD_NO = 1 Then
            LFIL.Add(New FILData(Txt12.Text, Txt13.Text, Val(Txt11.Text)))
        Else
            idx_File = TBL_NO
            LFIL(idx_File) = New FILData(Txt12.Text, Txt13.Text, Val(Txt11.Text))
        End If

        HEN_FLG = 1

        Call Disp_File_EXT()

        File_EXT2.Visible = False
        For KETA = 0 To 8
            Cmd_EXT(KETA).Enabled = True
        Next KETA


    End Sub
    Private Sub Label18_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label18.Click
        Dim FIL_EXT As String
        On Error GoTo Cmd_F_Err

        ListView1.Items.Clear()
        ListView1.Sorting = SortOrder.None

        HEN_FLG = 0
        LFIL.Clear()

        FIL_EXT = PathUtility.SYS_DIR & "SYSTEM" & ".EXF"
        FIL_EXT_GET(FIL_EXT)

        File_EXT.Left = 0
        File_EXT.Top = 0
        File_EXT.Visible = True

        File_EXT2.Left = 90
        File_EXT2.Top = 5430

        Cmd_EXT_0.Focus()
        Exit Sub
' Resume Next continues after the failing statement, so the panel is still shown after a failed
' read.
Cmd_F_Err:
        MsgBox(Str(Err.Number) & ": " & ErrorToString(), , "Cmd_F error")
        Resume Next
    End Sub
End Class
