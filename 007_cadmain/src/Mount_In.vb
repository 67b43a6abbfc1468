' Declares the record layouts and shared state for a form that reads a delimited text file of part
' placements and places each row on the board, along with the keystroke and focus handlers for its
' text boxes. Mount_LAY keeps the chosen data file between sessions, ParaFrm holds the saved
' column and option setup, Mount_IN holds one parsed row and Part_IX links a part name to a board
' part index. The load, parse and placement code elsewhere in the class shares Ktbl, KOSU, fnm and
' ParaUp.
#Region "Imports"

Imports VB = Microsoft.VisualBasic

Imports Common.FileUtility
Imports Common.Declare_Nclstd
Imports Common.ReDim_UTILITY
Imports Common.PathUtility

Imports DataSetLibrary
Imports DataSetLibrary.FilePackage
Imports DataSetLibrary.FilePackage.FileLyoutModule

#End Region

Public Class Mount_In

    ''' <summary>
    ''' Stored in Mount.PRM as one binary record through FilePut and FileGet; the load code trims
    ''' FilePath because its 128-character fixed width is padded.
    ''' </summary>
    Public Structure Mount_LAY
        Implements Common.IFixedArrayInterface

        <VBFixedArray(5)> Dim seq() As Byte
        <VBFixedString(128)>
        Dim FilePath As String
        Public Sub Initialize() Implements Common.IFixedArrayInterface.Initialize
            ReDim seq(5)
        End Sub
    End Structure
    Public Structure Part_IX
        <VBFixedString(51)> Dim Pname As String
        Dim PRTix As Integer
    End Structure

#If True Then
    Dim Mnt As Mount_LAY
    Dim NC_count As Short
    Dim Mntin() As Mount_IN
    Dim pcnt As Short
    Dim PIXcnt As Short
    Dim XY_OFF(1) As Double
    Dim Pix(3000) As Part_IX

    Dim KOSU As Short
    ''' <summary>
    ''' Holds a one-based column number for each item, where 0 means the item is not read: slot 0 is
    ''' the part name, 1 the reference, 2 the X coordinate (Y comes from the next column), 3 the
    ''' angle, 4 the side, and 5 the field compared with Txt3.
    ''' </summary>
    Dim Ktbl(5) As Short

    Dim SaveP As Integer
    Dim fnm As String
    Dim Head As String
    Dim Daburi As Byte
    Dim Ldc As Short
    Dim lay(1) As Short
    Public Structure Mount_IN
        Implements Common.IFixedArrayInterface

        <VBFixedString(51)> Dim Pname As String
        <VBFixedString(15)> Dim Rref As String
        <VBFixedArray(1)> Dim Pxy() As Double
        Dim Pang As Single
        Dim Pmen As Short
        Dim Pix As Integer
        Dim smd As Short
        Public Sub Initialize() Implements Common.IFixedArrayInterface.Initialize
            ReDim Pxy(1)
        End Sub
    End Structure
#End If
    ''' <summary>
    ''' Holds the MIN file record: ITEMNO mirrors Ktbl, Order slots 0, 3, 4, 5, 6 and 7 hold option
    ''' states, HK holds Txt1 and Rsv1 holds Txt3.
    ''' </summary>
    Public Structure ParaFrm
        Implements Common.IFixedArrayInterface

        <VBFixedArray(5)> Dim ITEMNO() As Short
        <VBFixedString(6)> Dim Rsv1 As String
        <VBFixedArray(9)> Dim Order() As Byte
        <VBFixedString(6)> Dim HK As String
        <VBFixedString(6)> Dim Rsv2 As String
        Public Sub Initialize() Implements Common.IFixedArrayInterface.Initialize
            ReDim ITEMNO(5)
            ReDim Order(9)
        End Sub
    End Structure
    Dim ParaRec As ParaFrm
    ''' <summary>
    ''' Any edit of an option or text box sets this to 1, and loading clears it; a nonzero value
    ''' makes FormClosed offer to save.
    ''' </summary>
    Dim ParaUp As Integer

    Private Sub Initialize()
        ReDim Mntin(0)
        Mntin(0).Initialize()
    End Sub
    Const EXTStr As String = "MIN"
    Private Sub OFF_X_KeyPress(ByVal sender As TextBox, ByVal e As KeyPressEventArgs) Handles OFF_Y.KeyPress, OFF_X.KeyPress
        Dim Moji As Integer
        Dim Mode As Short
        Moji = AscW(e.KeyChar)
        Mode = 2
        ' MOJI_CHECK judges the key; if Mode comes back as -1, the key is dropped by replacing it
        ' with Chr(0).
        MOJI_CHECK(Moji, Mode)
        If Mode = -1 Then e.KeyChar = Chr(0)
        If sender.Name = "OFF_X" Then
            If Moji = 13 Then
                OFF_Y.Focus()
            End If
        End If
    End Sub
    Private Sub PartCheck1_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles PartCheck1.CheckedChanged
        ParaUp = 1
    End Sub
    Private Sub Txt3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Txt3.KeyPress
        Dim Moji As Short
        Moji = Asc(e.KeyChar)

        ' Enter only moves focus to the run button; every other key, Backspace included, marks the
        ' settings as changed.
        If Moji = 13 Then
            Moji = 0
            Cmd2(0).Focus()
        Else
            ParaUp = 1
        End If
    End Sub
    Private Sub Txt3_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Txt3.LostFocus
        ' Six characters is the width of the ParaFrm fields that store Txt3 and Txt1, so the box
        ' keeps focus until its text fits.
        If Len(Txt3.Text) > 6 Then
            MsgBox(Common.UpgradeUtility.ResourcesGetString(4834) & " > 6", MsgBoxStyle.OkOnly, Common.UpgradeUtility.ResourcesGetString(1562))
            Txt3.Focus()
        End If
    End Sub
    Private Sub Txt1_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Txt1.LostFocus
        If Len(Txt1.Text) > 6 Then
            MsgBox(Common.UpgradeUtility.ResourcesGetString(4834) & " > 6", MsgBoxStyle.OkOnly, Common.UpgradeUtility.ResourcesGetString(1562))
            Txt1.Focus()
        End If
    End Sub
End Class
