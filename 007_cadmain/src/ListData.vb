''' <summary>
''' The lists that the DRC windows fill their layer, stack and check choices from, made for one
''' window or tab page (base), as the older frmDRC holds them itself: the pop-up lists of the error
''' layer (one layer), the suppressed layers (several), the planes and the stacks, the plane names,
''' the layer numbers' places in ACT_SOU_NAME, and the special checks (DRC3: name, rows, min/max).
''' </summary>
Public Class ListData
    Private _Base As Object

    Public Structure StackMask
        Dim stknm As String
        Dim stkmsk As Short
        Dim stkid As Short
    End Structure

    ''' <summary>The last special check (DRC3 holds spno + 1 of them).</summary>
    Public Const spno As Short = 23

    Public ListErr As New ListBox
    Public ListLLay As New ListBox
    Public ListPLay As New ListBox
    Public ListStack As New ListBox

    Public plynm(63) As String
    ''' <summary>Layer number to its place (from 1) in ACT_SOU_NAME; 0 when not listed.</summary>
    Public llyid(255) As Short
    Public OnOff() As String = {"OFF", "ON"}
    Public rsltyp(3) As Short
    ''' <summary>The stacks in the order of ListStack; entry 5 is read when no mask matches.</summary>
    Public stkmsk(5) As StackMask
    Public spnm(spno) As String
    Public LCount(spno) As Short
    Public Min(spno) As Boolean
    Public Max(spno) As Boolean
    Public LayName(3) As String

    Public Sub New(ByVal base As Object)
        _Base = base
        For Each lst As ListBox In New ListBox() {ListErr, ListLLay, ListPLay, ListStack}
            lst.BackColor = Color.FromArgb(255, 255, 192)
            lst.ItemHeight = 12
            lst.Visible = False
        Next
        ListLLay.SelectionMode = SelectionMode.MultiSimple

        ' Error and suppressed layers: the board's layers as ACT_SOU_NAME names them ("n:name").
        For i As Integer = 1 To SOU_NO_MAX
            ListErr.Items.Add(ACT_SOU_NAME(i))
            ListLLay.Items.Add(ACT_SOU_NAME(i))
            llyid(CInt(Val(Common.StringUtility.SplitGet(ACT_SOU_NAME(i), ":"))) And 255) = CShort(i)
        Next

        ' Planes 1 to PNo - 1, named as the gap window names them.
        For i As Integer = 1 To Math.Min(PL_TBL(0).PNo - 1, 64)
            plynm(i - 1) = "Ｐ " & i.ToString
            ListPLay.Items.Add(plynm(i - 1))
        Next

        Dim names() As String = {"ﾗﾝﾄﾞ&ﾎｰﾙ", "ﾗﾝﾄﾞ", "ﾚｼﾞｽﾄ", "ﾎｰﾙ", "無"}
        Dim masks() As Short = {5, 1, 2, 4, 0}
        For i As Integer = 0 To 4
            stkmsk(i).stknm = names(i)
            stkmsk(i).stkmsk = masks(i)
            ListStack.Items.Add(names(i))
        Next
        stkmsk(5).stknm = ""
        stkmsk(5).stkmsk = -1

        For i As Integer = 0 To spno
            spnm(i) = Common.UpgradeUtility.ResourcesGetString(ResourcesName.m_str_special + i)
            LCount(i) = 1
            Min(i) = True
            Max(i) = True
        Next
        LayName(0) = ""
        LayName(1) = Common.UpgradeUtility.ResourcesGetString(614)
        LayName(2) = Common.UpgradeUtility.ResourcesGetString(3745)
        LayName(3) = Common.UpgradeUtility.ResourcesGetString(3468)
    End Sub

    Public Function GetStackNm(ByVal msk As Short) As String
        Dim i As Integer
        For i = 0 To 4
            If stkmsk(i).stkmsk = msk Then Exit For
        Next i
        Return stkmsk(i).stknm
    End Function
End Class
