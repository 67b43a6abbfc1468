' Sets the localized text and tooltips of this form's controls from numbered resource strings, and
' handles a precision box and an output-layer combo box. The precision box's text is kept in
' bmres, and the Enter key in that box moves focus to cmdLineCut. The combo selection is turned
' into a layer number in outlay. GetLayer reads the number from the part of the item text before
' its colon, and the first combo entry means no layer (0).
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports Common.UpgradeUtility
Partial Friend Class frmPTN_ETC
    Inherits System.Windows.Forms.Form
#Region "Windows フォーム デザイナで生成されたコード "
#End Region
    ''' <summary>
    ''' Holds three string fields for one entry: Signm, ref and pin.
    ''' </summary>
    Private Structure NET_TABLE
        Dim Signm As String
        Dim ref As String
        Dim pin As String
    End Structure
    Private Sub frmPTN_ETC_InitString()
        ' An error on any one assignment below is skipped and the next line runs, so one failed
        ' caption leaves the others still set.
        On Error Resume Next
        ' Option and check controls are indexed control arrays, and each caption comes from
        ' ResourcesGetString with a numeric id. Some ids are shared: 4365 is used by both optSA(2)
        ' and optInner(1), and 7103/7104 by both optSel and optCal.
        optSA(1).Text = _
ResourcesGetString(2945)
        optSA(0).Text = _
            ResourcesGetString(1932)
        optSA(2).Text = _
ResourcesGetString(4365)
        chkBord.Text = _
ResourcesGetString(4146)
        chkPart.Text = _
            ResourcesGetString(6263)
        optInner(1).Text = _
ResourcesGetString(4365)
        optInner(0).Text = _
            ResourcesGetString(4369)
        Label7.Text = _
ResourcesGetString(3387)
        Label6.Text = _
            ResourcesGetString(3423)
        Label5.Text = _
ResourcesGetString(4420)
        optType(0).Text = _
            ResourcesGetString(5816)
        optType(1).Text = _
ResourcesGetString(5019)
        cmdIni.Text = _
            ResourcesGetString(2794)
        cmdList.Text = _
ResourcesGetString(2793)
        Label4.Text = _
ResourcesGetString(5465)
        Label3.Text = _
ResourcesGetString(5460)
        cmdEntryClr.Text = _
ResourcesGetString(5305)
        cmdLineCut.Text = _
ResourcesGetString(524)
        Label2.Text = _
ResourcesGetString(4314)
        Label1.Text = _
            ResourcesGetString(4313)
        Label8.Text = _
            ResourcesGetString(3741)
        cmdChk.Text = _
ResourcesGetString(7684)
        ' Hover hints are set through ToolTip1 with their own resource ids, separate from the
        ' control's caption id.
        ToolTip1.SetToolTip(Me.cmdChk, ResourcesGetString(7693))
        optSel(0).Text = _
ResourcesGetString(7103)
        optSel(1).Text = _
ResourcesGetString(7104)
        optTrm(0).Text = _
            ResourcesGetString(4768)
        optTrm(1).Text = _
ResourcesGetString(3328)
        optCost(0).Text = _
ResourcesGetString(7114)
        optCost(1).Text = _
            ResourcesGetString(7115)
        chkVG.Text = _
ResourcesGetString(7143)
        optModify(0).Text = _
            ResourcesGetString(5374)
        optModify(1).Text = _
ResourcesGetString(1880)
        optModify(2).Text = _
ResourcesGetString(3677)
        optDebugDRC(0).Text = _
ResourcesGetString(7630)
        optDebugDRC(1).Text = _
            ResourcesGetString(7631)
        Label10.Text = _
ResourcesGetString(7172)
        Label11.Text = _
            ResourcesGetString(7941)
        Label12.Text = _
ResourcesGetString(7942)
        Label13.Text = _
            ResourcesGetString(7943)
        optBitmap(0).Text = _
ResourcesGetString(1606)
        optBitmap(1).Text = _
            ResourcesGetString(1592)
        chkUnion.Text = _
ResourcesGetString(7951)
        chkJoint.Text = _
            ResourcesGetString(7952)
        Label14.Text = _
ResourcesGetString(7954)
        Label15.Text = _
            ResourcesGetString(7962)
        Label9.Text = _
ResourcesGetString(7973)
        chkGrid.Text = _
            ResourcesGetString(7974)
        Label16.Text = _
ResourcesGetString(7975)
        Label17.Text = _
            ResourcesGetString(7981)
        chkBundle.Text = _
ResourcesGetString(8300)
        Label18.Text = _
            ResourcesGetString(8301)
        chkPTNid(0).Text = _
ResourcesGetString(8307)
        chkPTNid(1).Text = _
            ResourcesGetString(8308)
        chkPTNr.Text = _
ResourcesGetString(8309)
        ListNet.Text = _
            ResourcesGetString(8530)
        ToolTip1.SetToolTip(Me.ListNet, ResourcesGetString(8531))
        ' Both chkPTNid boxes get the same hint, id 8321.
        ToolTip1.SetToolTip(Me.chkPTNid(0), ResourcesGetString(8321))
        ToolTip1.SetToolTip(Me.chkPTNid(1), ResourcesGetString(8321))
        chkCopy.Text = _
            ResourcesGetString(8371)
        chkDel.Text = _
ResourcesGetString(8704)
        fraOrder.Text = _
ResourcesGetString(8379)
        Label19.Text = _
            ResourcesGetString(8380)
        Label20.Text = _
ResourcesGetString(8381)
        Label21.Text = _
            ResourcesGetString(8382)
        Label22.Text = _
ResourcesGetString(8383)
        cmdNext.Text = _
            ResourcesGetString(8143)
        optCal(0).Text = _
ResourcesGetString(7103)
        optCal(1).Text = _
            ResourcesGetString(7104)
        optKind(0).Text = _
ResourcesGetString(8722)
        optKind(1).Text = _
            ResourcesGetString(7744)
        lblPrec.Text = _
ResourcesGetString(8758)
        lblMsg.Text = _
            ResourcesGetString(8388)
    End Sub
    Private Sub txtPrec_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtPrec.TextChanged
        ' Runs on every edit, so bmres always follows the current text. Val reads only the leading
        ' number: "0.05mm" gives 0.05, and empty or non-numeric text gives 0.
        bmres = Val(txtPrec.Text)
    End Sub
    Private Sub txtPrec_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtPrec.Leave
        ' Passes the box to SelValue when focus leaves it.
        SelValue(txtPrec)
    End Sub
    Private Sub txtPrec_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtPrec.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)

        ' Enter (code 13) moves focus to cmdLineCut. Setting Handled stops the key from being
        ' processed further by the text box.
        If KeyAscii = 13 Then
            cmdLineCut.Focus()
            KeyAscii = 0
            eventArgs.Handled = True
        End If
    End Sub
    Private Sub cmbOLay_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbOLay.SelectedIndexChanged
        Dim s As String
        ' Index 0 stands for no layer. Passing an empty string makes GetLayer return 0 for it.
        If cmbOLay.SelectedIndex = 0 Then
            s = ""
        Else
            s = cmbOLay.Text
        End If
        outlay = GetLayer(s)
    End Sub
    ''' <summary>
    ''' Turns a combo item such as "3 : Top" into its layer number, and returns 0 for an empty
    ''' string.
    ''' </summary>
    Private Function GetLayer(ByVal s As String) As Integer
        Dim i As Integer
        ' The empty case returns early so it never reaches the colon search below.
        If Len(s) = 0 Then GetLayer = 0 : Exit Function
        ' Keeps the text before the first colon and trims it. For "3 : Top", InStr gives 3, Left
        ' takes 2 characters, "3 ", and Trim leaves "3". Non-empty input is expected to contain a
        ' colon.
        s = Trim(VB.Left(s, InStr(s, ":") - 1))
        ' Val turns the prefix into a number, so a prefix with no leading digits gives 0, the same
        ' as no layer.
        i = Val(s)
        GetLayer = i
    End Function
End Class
