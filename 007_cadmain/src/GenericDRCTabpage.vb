''' <summary>
''' Shows the rows of a DRCList as a vertical stack of controls inside a private black panel, and
''' keeps this control's height matched to that panel. On Load, the list is given the base through
''' FormSet, Colum is placed at panel index 0, and the status controls follow from index 1, each one
''' pixel below the one before. ADD, DEL and CHANGE first edit the list and then rebuild or restack
''' the panel. After that they reread the execute checkboxes, result labels and count from the list,
''' resize, and call UpdateSet. A panel index is always one more than the matching list index.
''' </summary>
Public Class GenericDRCTabpage
    Dim _DRCList As DRCList
    Dim _Base As Object
    Public _ExeCute As New List(Of CheckBox)
    Public _Result As New List(Of Label)
    Public _Count As Integer = 0
    Public _ClrNo As Integer

    Private PanelLayer1 As New Panel

    ''' <summary>
    ''' Finds the marked row, meaning the first panel control whose first child has a black
    ''' background. If there is none, the function ends without a Return and gives 0, which is also
    ''' the Colum slot.
    ''' </summary>
    Public Function GetSelNo() As Integer
        For X As Integer = 0 To PanelLayer1.Controls.Count - 1
            If PanelLayer1.Controls(X).Controls(0).BackColor = Color.Black Then
                Return X
            End If
        Next
    End Function

    Public Sub New()

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化処理を追加してください。

    End Sub

    Public Function UpdateCheck() As Boolean
        Return _DRCList.UpdateCheck()
    End Function

    Public Sub UpdateExec()
        _DRCList.UpdateExec()
    End Sub

    Public Sub UpdateSet()
        _DRCList.Update()
    End Sub

    Public Sub ListInitialize()
        _DRCList.ListDataInit()
    End Sub

    ''' <summary>
    ''' Both overloads store the list and the base but do nothing else with them. The list must be
    ''' set before Load, because Load calls FormSet and Status on it.
    ''' </summary>
    Public Sub New(ByRef myDRCList As DRCList, ByVal base As TabPage)

        Call Me.New()
        _DRCList = myDRCList
        _Base = base

    End Sub

    Public Sub New(ByRef myDRCList As DRCList, ByRef base As Panel)
        Call Me.New()
        _DRCList = myDRCList
        _Base = base
    End Sub

    Public Sub ListRefresh()
        Dim tmp As Integer = PanelLayer1.Left
        PanelLayer1.Left = -PanelLayer1.Width

        ' Removes every control except Colum at index 0. It runs backwards so that each removal
        ' does not shift the indices of controls still to be removed.
        For X As Integer = PanelLayer1.Controls.Count - 1 To 1 Step -1
            PanelLayer1.Controls.RemoveAt(X)
        Next
        ' Adds Count + 1 status controls, so a list with Count 3 fills panel slots 1 to 4.
        For X As Integer = 1 To _DRCList.Count + 1
            PanelLayer1.Controls.Add(_DRCList.Status(X, 0))
            PanelLayer1.Controls(X).Top = PanelLayer1.Controls(X - 1).Bottom + 1
        Next
        PanelLayer1.Height = PanelLayer1.Controls(PanelLayer1.Controls.Count - 1).Bottom
        Me.Height = Me.Controls(0).Height
        PanelLayer1.Left = tmp
        UpdateSet()
    End Sub

    Public Function ParamCount() As Integer
        Return PanelLayer1.Controls.Count - 1
    End Function

    Public Sub ADD()
        ' The new control goes in at index sum, which is the current control count.
        Dim sum As Integer = PanelLayer1.Controls.Count

        PanelLayer1.Controls.Add(_DRCList.Status(sum, 1))
        PanelLayer1.Controls(sum).Top = PanelLayer1.Controls(sum - 1).Bottom + 1
        _ExeCute = _DRCList.GetExecute()
        _Result = _DRCList.GetResult()
        _Count = _DRCList.CCount()
        PanelLayer1.Height = PanelLayer1.Controls(PanelLayer1.Controls.Count - 1).Bottom
        Me.Height = Me.Controls(0).Height
        UpdateSet()
    End Sub

    Public Sub DEL(ByVal index As Integer)
        ' Converts the panel index to a list index. DEL(3) removes list item 2 and panel control
        ' 3.
        _DRCList.RemoveAt(index - 1)
        PanelLayer1.Controls.RemoveAt(index)

        ' Renumbers the text of each later row to its new panel index and closes the gap left by
        ' the removed row.
        For X As Integer = index To PanelLayer1.Controls.Count - 1
            PanelLayer1.Controls(X).Controls(0).Text = X
            PanelLayer1.Controls(X).Top = PanelLayer1.Controls(X - 1).Bottom + 1
        Next

        _ExeCute = _DRCList.GetExecute()
        _Result = _DRCList.GetResult()
        _Count = _DRCList.CCount()
        SelNo = Nothing
        PanelLayer1.Height = PanelLayer1.Controls(PanelLayer1.Controls.Count - 1).Bottom
        Me.Height = Me.Controls(0).Height
        UpdateSet()

    End Sub

    Public Sub LOCK(ByVal index As Integer)
        ' Acts only when the list's exact runtime type is DRCSpecial. A subclass does not match.
        If _DRCList.GetType IsNot GetType(DRCSpecial) Then
            Exit Sub
        End If

        For Each c As Control In PanelLayer1.Controls
            If TypeOf (c) Is UserControl Then
                If c.Name = index.ToString Then
                    ' The execute checkbox is taken from the list at index - 1 and unchecked
                    ' before the row control is disabled.
                    _DRCList.GetExecute(index - 1).Checked = False
                    c.Enabled = False
                    Exit For
                End If
            End If
        Next
    End Sub

    Public Sub CHANGE(ByVal index1 As Integer, ByVal index2 As Integer)

        _DRCList.Changed(index1, index2)

        ' Assumes the panel holds exactly Count + 2 controls, and removes all of them except
        ' Colum.
        For X As Integer = _DRCList.Count + 1 To 1 Step -1
            PanelLayer1.Controls.RemoveAt(X)
        Next

        For X As Integer = 1 To _DRCList.Count + 1
            PanelLayer1.Controls.Add(_DRCList.Status(X, 0))
            PanelLayer1.Controls(X).Top = PanelLayer1.Controls(X - 1).Bottom + 1
        Next
        ' Marks the row for index2 with black and white colours, which is the state GetSelNo looks
        ' for. Its panel slot is index2 + 1.
        PanelLayer1.Controls(index2 + 1).Controls(0).BackColor = Color.Black
        PanelLayer1.Controls(index2 + 1).Controls(0).ForeColor = Color.White
        _ExeCute = _DRCList.GetExecute()
        _Result = _DRCList.GetResult()
        _Count = _DRCList.CCount()
        PanelLayer1.Height = PanelLayer1.Controls(PanelLayer1.Controls.Count - 1).Bottom
        Me.Height = Me.Controls(0).Height
        UpdateSet()
    End Sub

    Private Sub GenericDRCTabpage_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' FormSet must run before Colum and Status are read.
        _DRCList.FormSet(_Base)
        PanelLayer1.Controls.Add(_DRCList.Colum)
        For X As Integer = 1 To _DRCList.Count + 1
            PanelLayer1.Controls.Add(_DRCList.Status(X, 0))
            PanelLayer1.Controls(X).Top = PanelLayer1.Controls(X - 1).Bottom + 1
        Next
        PanelLayer1.BackColor = Color.Black
        ' The panel takes its width from Colum.
        PanelLayer1.Width = PanelLayer1.Controls(0).Width
        PanelLayer1.Height = PanelLayer1.Controls(PanelLayer1.Controls.Count - 1).Bottom
        Me.Controls.Add(PanelLayer1)

        _ExeCute = _DRCList.GetExecute()
        _Result = _DRCList.GetResult()
        _Count = _DRCList.CCount()
        Me.Width = Me.Controls(0).Width
        Me.Height = Me.Controls(0).Height
        Me.BackColor = Color.FromKnownColor(KnownColor.Control)
    End Sub

    Public Property SelNo() As Label
        Get
            Return _DRCList.SelNo
        End Get
        Set(ByVal value As Label)
            _DRCList.SelNo = value
        End Set
    End Property
    Public Sub VISI(ByVal index As Integer, ByVal vis As Boolean)
        Dim ctt As Integer = 0
        ' Changes the visibility of the UserControl named after index. It then restacks all
        ' visible UserControls from top 0, with no one-pixel gaps.
        For Each c As Control In PanelLayer1.Controls
            If TypeOf (c) Is UserControl Then
                If c.Name = index.ToString Then
                    c.Visible = vis
                End If
                If c.Visible Then
                    c.Top = ctt
                    ctt += c.Height
                End If
            End If
        Next
    End Sub

    Public Sub Check()

    End Sub
End Class
