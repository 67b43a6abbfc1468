' Holds the ODBIn form's table storage and its first-time setup. Two integer tables are kept as
' flat arrays and read and written as rows of seven through indexed properties. Matching ReDim
' helpers size those arrays. InitializeStrings fills captions, check boxes, buttons, tooltips and
' the plane combo from resource strings. CotrolsInitialaize clears the layer-name combos, shows
' the input folder, sets tooltips, then sizes the form and centres it on the screen.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports System.Drawing
Imports System.Threading
Imports Common.UpgradeUtility
Imports Common.PathUtility
Imports cad_main有償版.DataSet1TableAdapters

Partial Public Class ODBIn
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reads or writes cell (N, R) at flat index N*7+R, so each row spans seven slots; for example
    ''' N=2, R=3 maps to index 17.
    ''' </summary>
    Private Property RinTbl0(ByVal N As Integer, ByVal R As Integer) As Integer
        Get
            Return _RinTbl0(N * 7 + R)
        End Get
        Set(ByVal value As Integer)
            _RinTbl0(N * 7 + R) = value
        End Set
    End Property

    ''' <summary>
    ''' Sizes _RinTbl0 with upper bound (N+1)*(R+1); passing N=4, R=6 gives 36 elements, which
    ''' covers the largest index 4*7+6=34 used by RinTbl0. With Preserve, existing contents are
    ''' kept; without it, every element resets to zero.
    ''' </summary>
    Private Sub ReDimRinTbl0(ByVal Preserve As Boolean, ByVal N As Integer, ByVal R As Integer)
        If Preserve Then
            ReDim Preserve _RinTbl0((N + 1) * (R + 1))
        Else
            ReDim _RinTbl0((N + 1) * (R + 1))
        End If
    End Sub

    ''' <summary>
    ''' Same flat row-of-seven layout as RinTbl0, but backed by _RinTbl1.
    ''' </summary>
    Private Property RinTbl1(ByVal N As Integer, ByVal R As Integer) As Integer
        Get
            Return _RinTbl1(N * 7 + R)
        End Get
        Set(ByVal value As Integer)
            _RinTbl1(N * 7 + R) = value
        End Set
    End Property

    ''' <summary>
    ''' Same sizing rule as ReDimRinTbl0, applied to _RinTbl1.
    ''' </summary>
    Private Sub ReDimRinTbl1(ByVal Preserve As Boolean, ByVal N As Integer, ByVal R As Integer)
        If Preserve Then
            ReDim Preserve _RinTbl1((N + 1) * (R + 1))
        Else
            ReDim _RinTbl1((N + 1) * (R + 1))
        End If
    End Sub

    ''' <summary>
    ''' Takes every visible caption from the resource table by numeric id, so this must run before
    ''' the form is shown.
    ''' </summary>
    Private Sub InitializeStrings()
        Me.Text = ResourcesGetString(8206)
        Me.Label1.Text = ResourcesGetString(9710)
        Me.Label2.Text = ResourcesGetString(9711)
        Me.Label3.Text = ResourcesGetString(9712)
        Me.Label4.Text = ResourcesGetString(5165)
        Me.BoardCB.Text = ResourcesGetString(9908)
        Me.CompCB.Text = ResourcesGetString(9713)
        Me.Label6.Text = ResourcesGetString(9714)
        ' Clears the list first so a repeat call does not add the three plane entries twice.
        Me.CompPlnCmb.Items.Clear()
        Me.CompPlnCmb.Items.Add(ResourcesGetString(2879))
        Me.CompPlnCmb.Items.Add(ResourcesGetString(6399))
        Me.CompPlnCmb.Items.Add(ResourcesGetString(3745))
        Me.LayerCB.Text = ResourcesGetString(9715)
        Me.Label7.Text = ResourcesGetString(8281)
        Me.Label8.Text = ResourcesGetString(9716)
        Me.Label10.Text = ResourcesGetString(4522)
        Me.DrillCb.Text = ResourcesGetString(9717)
        Me.Label11.Text = ResourcesGetString(8281)
        Me.Label12.Text = ResourcesGetString(9716)
        Me.Label13.Text = ResourcesGetString(7656)
        Me.Label5.Text = ResourcesGetString(8281)
        Me.Label15.Text = ResourcesGetString(9716)
        Me.Label17.Text = ResourcesGetString(8945)
        Me.Label19.Text = ResourcesGetString(4522)
        Me.NetCb.Text = ResourcesGetString(9718)
        Me.ExecBtn.Text = ResourcesGetString(4361)
        Me.CancelBtn.Text = ResourcesGetString(6511)
        Me.ParaGetBtn.Text = ResourcesGetString(2283)
        ' The tooltip reuses the button's own caption.
        Me.ToolTip1.SetToolTip(Me.ParaGetBtn, ResourcesGetString(2283))
        Me.ParaPutBtn.Text = ResourcesGetString(2273)
        Me.ToolTip1.SetToolTip(Me.ParaPutBtn, ResourcesGetString(2273))
        Me.AllData_Del.Text = ResourcesGetString(7377)
        Me.DocCB.Text = ResourcesGetString(9902)
        Me.FldRefBtn.Text = ResourcesGetString(11124)
        Me.ChkBtn.Text = ResourcesGetString(8790)
        Me.StpBtn.Text = ResourcesGetString(8790)
        Me.Label14.Text = ResourcesGetString(10051)
        Me.Label16.Text = ResourcesGetString(9754)
        Me.ALOFFBtn.Text = ResourcesGetString(10055)
        Me.ALONBtn.Text = ResourcesGetString(10054)

    End Sub
    ''' <summary>
    ''' Rno and i are declared here but never read in this method.
    ''' </summary>
    Private Sub CotrolsInitialaize()
        Dim i As Integer
        Dim Rno(255) As Integer
        Me.GaikeiSouNameCmb.Items.Clear()
        Me.SouNameCmb.Items.Clear()
        ' Drops the final character of ODB_DIR before showing it as the input folder.
        Me.InFld.Text = VB.Left(ODB_DIR, ODB_DIR.Length - 1)
        Me.SouNameToolTip.SetToolTip(SouName_0, ResourcesGetString(9719))
        Me.SouNameToolTip.SetToolTip(SouName_1, ResourcesGetString(9719))
        Me.SouNameToolTip.SetToolTip(SouName_2, ResourcesGetString(9719))
        Me.SouNameToolTip.SetToolTip(SouName_3, ResourcesGetString(9719))
        Me.SouNameToolTip.SetToolTip(SouName_4, ResourcesGetString(9719))
        Me.SouNameToolTip.SetToolTip(SouName_5, ResourcesGetString(9719))
        Me.SouNameToolTip.SetToolTip(RSouName_0, ResourcesGetString(9719))
        Me.SouNameToolTip.SetToolTip(RSouName_1, ResourcesGetString(9719))
        Me.SouNameToolTip.SetToolTip(RSouName_2, ResourcesGetString(9719))
        Me.SouNameToolTip.SetToolTip(RSouName_3, ResourcesGetString(9719))
        Me.SouNameToolTip.SetToolTip(RSouName_4, ResourcesGetString(9719))
        Me.SouNameToolTip.SetToolTip(RSouName_5, ResourcesGetString(9719))
        ' The folder browser can only pick an existing folder, not create one.
        Me.FolderDialog.ShowNewFolderButton = False
        ' DocCB stays ticked and cannot be unticked by the user.
        Me.DocCB.Enabled = False
        Me.DocCB.Checked = True
        ' Fits the client area to Panel4's right and bottom edges, plus room for the status strip.
        Me.ClientSize = New System.Drawing.Size(Me.Panel4.Right, Me.Panel4.Bottom + Me.StatusStrip1.Height)
        ' Centres the form vertically on the screen; with a screen height of 1080 at top 0 and a
        ' form height of 600, Top becomes 240.
        Me.Top = CInt(My.Computer.Screen.Bounds.Top + ((My.Computer.Screen.Bounds.Height) - Me.Height) / 2)
        Me.Left = CInt(My.Computer.Screen.Bounds.Left + ((My.Computer.Screen.Bounds.Width) - Me.Width) / 2)
    End Sub
End Class
