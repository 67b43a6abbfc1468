''' <summary>
''' A ribbon-style menu control: callers register tab names with TabNameSet, add menu entries to a
''' tab by its position with MenuNameSet, then call PCBMainMenuViwe once to build one label per tab
''' in SimpleTab and one panel of MenuButtons per tab in SimpleRibon. Clicking a tab label shows its
''' panel and hides the others. Clicking a menu button records its position in one flat list across
''' all tabs and raises MenuChenge with that position. TabInfo, TabButtons, TabPages and Menus are
''' filled in step and are read by index.
''' </summary>
Public Class PCBMainMenu_TAB

    Public Event MenuChenge(index As Integer)
    ''' <summary>
    ''' True only while PCBMainMenuViwe builds the controls. Menu_Clicked raises no event while it
    ''' is set, and the resize handler also exits.
    ''' </summary>
    Private IsInitializing As Boolean

    Private _SelectTabIndex As Integer
    ''' <summary>
    ''' Position in the flat Menus list, not within a tab. With three menus on tab 0 and two on tab
    ''' 1, the second menu of tab 1 is 4.
    ''' </summary>
    Private _SelectMenuIndex As Integer

    Public Structure TabPara
        Public Text As String
        Public Name As String
        ''' <summary>
        ''' Each registered tab gets a list from Initiaize, so MenuNameSet can add to it without a
        ''' null check.
        ''' </summary>
        Public MenuList As List(Of MenuPara)
        Public Sub Initiaize()
            Name = ""
            MenuList = New List(Of MenuPara)
        End Sub
    End Structure

    Public Structure MenuPara
        Public Name As String
        Public DispText As String
        Public Extension As Boolean
        Public Number As Integer
        Public IconImage As Image
        Public Sub Initiaize()
            Name = ""
            DispText = ""
            IconImage = Nothing
            Extension = False
            Number = 0
        End Sub
        Public Sub SetPara(wName As String, wDtext As String, wIconImage As Image, Optional wEx As Boolean = False, Optional wNumber As Integer = -1)
            Name = wName
            DispText = wDtext
            Extension = wEx
            IconImage = wIconImage
            ' MenuNameSet passes no number, so entries it adds keep the default of -1.
            Number = wNumber
        End Sub

    End Structure

    Dim TabInfo As New List(Of TabPara)

    ''' <summary>
    ''' TabButtons and TabPages are parallel: the label and panel for tab i share index i.
    ''' </summary>
    Dim TabButtons As New List(Of Label)
    Dim TabPages As New List(Of Panel)
    Dim Menus As New List(Of MenuButton)


    ''' <summary>選択タブ番号</summary>
    Public Property SelectTabIndex() As Integer
        Get
            Return _SelectTabIndex
        End Get
        Set(ByVal Value As Integer)
            _SelectTabIndex = Value
        End Set
    End Property

    ''' <summary>タブ活性化</summary>
    Default Public Property TabEnabled(ByVal index As Integer) As Boolean
        Get
            ' An index past the last tab reads as disabled, and a set on it is ignored instead of
            ' throwing.
            If index > TabButtons.Count - 1 Then Return False
            Return TabButtons(index).Enabled
        End Get
        Set(ByVal Value As Boolean)
            If index > TabButtons.Count - 1 Then Exit Property
            TabButtons(index).Enabled = Value
        End Set
    End Property

    ''' <summary>選択タブ名</summary>
    Public ReadOnly Property SelectTabName() As String
        Get
            Return TabInfo(_SelectTabIndex).Name
        End Get
    End Property

    ''' <summary>選択メニュー</summary>
    Public Property SelectMenuIndex() As Integer
        Get
            Return _SelectMenuIndex
        End Get
        Set(ByVal Value As Integer)
            _SelectMenuIndex = Value
        End Set
    End Property

    ''' <summary>メニュー活性化</summary>
    Public Property MenuEnabled(ByVal index As Integer) As Boolean
        Get
            If index > Menus.Count - 1 Then Return False
            Return Menus(index).Enabled
        End Get
        Set(ByVal Value As Boolean)
            If index > Menus.Count - 1 Then Exit Property
            Menus(index).Enabled = Value
        End Set
    End Property

    ''' <summary>選択中メニュー名称</summary>
    Public ReadOnly Property SelectMenuName() As String
        Get
            ' These selection properties read Menus, so they need PCBMainMenuViwe to have run and
            ' a menu to have been chosen.
            Return Menus(_SelectMenuIndex).Name
        End Get
    End Property

    ''' <summary>選択中メニュー位置</summary>
    Public ReadOnly Property SelectMenuPoint() As System.Drawing.Point
        Get
            Return Menus(_SelectMenuIndex).Location
        End Get
    End Property

    ''' <summary>選択中メニューサイズ</summary>
    Public ReadOnly Property SelectMenuSiz() As System.Drawing.Size
        Get
            Return Menus(_SelectMenuIndex).Size
        End Get
    End Property

    ''' <summary>タブクリック</summary>
    Private Sub TabButton_Clicked(sender As Label, e As EventArgs)

        Dim i As Integer = TabButtons.IndexOf(sender)

        SelectTabIndex = i

        ' Shows only the clicked tab's panel and whitens its label. Every other tab is greyed and
        ' its panel hidden.
        For j As Integer = 0 To TabButtons.Count - 1

            If j = i Then
                TabButtons(j).BackColor = Color.White
                TabPages(j).Visible = True
            Else
                TabButtons(j).BackColor = Color.LightGray
                TabPages(j).Visible = False
            End If
        Next
    End Sub

    Private Sub Menu_Clicked(sender As MenuButton, e As EventArgs)
        ' The index counts across all tabs, in the order the buttons were created.
        Dim i As Integer = Menus.IndexOf(sender)
        _SelectMenuIndex = i
        If IsInitializing Then Exit Sub
        RaiseEvent MenuChenge(i)
    End Sub

    Public Sub TabNameSet(TabName As String)
        Dim TabInfo1 As New TabPara
        TabInfo1.Initiaize()

        TabInfo1.Name = TabName

        TabInfo.Add(TabInfo1)
    End Sub
    Public Sub MenuNameSet(No As Integer, menuName As String, menuText As String, IconImage As Image, Optional Ex As Boolean = False)
        Dim TabInfo1 As New TabPara
        Dim MenuInfo1 As New MenuPara
        TabInfo1.Initiaize()
        MenuInfo1.Initiaize()
        ' TabPara is a structure, so this is a copy, but it shares the stored MenuList reference.
        ' The copy is written back below.
        TabInfo1 = TabInfo(No)
        MenuInfo1.SetPara(menuName, menuText, IconImage, Ex)
        TabInfo1.MenuList.Add(MenuInfo1)
        TabInfo(No) = TabInfo1
    End Sub

    Public Sub PCBMainMenuViwe()
        Dim rm As System.Resources.ResourceManager = My.Resources.ResourceManager
        ' Builds only once. A second call returns early once any menu button exists.
        If Menus.Count > 0 Then Exit Sub


        IsInitializing = True
        Dim Tabh = 200

        For i As Integer = 0 To TabInfo.Count - 1
            Dim Tab_Button = New Label

            Tab_Button.Font = New Font("MS UI Gothic", 10)
            Tab_Button.Name = "Tab" & i
            ' Full-width spaces pad the name, so the width taken from PreferredSize leaves a
            ' margin on each side.
            Tab_Button.Text = "　" & TabInfo(i).Name & "　"
            Dim Tw As Integer = Tab_Button.PreferredSize.Width() '中のテキストに合わせる

            Tab_Button.Dock = DockStyle.Left
            Tab_Button.Width = Tw
            Tab_Button.TextAlign = ContentAlignment.MiddleCenter
            AddHandler Tab_Button.Click, AddressOf TabButton_Clicked
            SimpleTab.Controls.Add(Tab_Button)
            ' Docked controls at the front of the z-order dock last. Bringing each new label
            ' forward places it to the right of earlier ones, so tabs run left to right in
            ' registration order. Menu buttons are placed the same way.
            Tab_Button.BringToFront()
            TabButtons.Add(Tab_Button)

            Dim Tab_Panel = New Panel
            Tab_Panel.Visible = False
            Tab_Panel.Dock = DockStyle.Fill
            For k As Integer = 0 To TabInfo(i).MenuList.Count - 1
                Dim Menu_Button = New MenuButton
                Menu_Button.Font = New Font("MS UI Gothic", 9)
                Menu_Button.Name = TabInfo(i).MenuList(k).Name
                Menu_Button.Text = TabInfo(i).MenuList(k).DispText
                Menu_Button.Extension = TabInfo(i).MenuList(k).Extension
                Menu_Button.IconImage = TabInfo(i).MenuList(k).IconImage

                Menu_Button.Width = 80
                Menu_Button.Dock = DockStyle.Left
                AddHandler Menu_Button.Click, AddressOf Menu_Clicked
                Tab_Panel.Controls.Add(Menu_Button)
                Menu_Button.BringToFront()
                ' Menus grows across the nested loops, so tab 0's entries come first, then tab
                ' 1's, and so on. MenuChenge indices follow this order.
                Menus.Add(Menu_Button)

            Next
            Tab_Panel.BackColor = Color.White
            TabPages.Add(Tab_Panel)
            SimpleRibon.Controls.Add(Tab_Panel)

        Next

        ' Selects the first tab so its panel is visible after building. With no tabs registered,
        ' every panel stays hidden.
        If TabButtons.Count > 0 Then
            TabButton_Clicked(TabButtons(0), New EventArgs)
        End If
        IsInitializing = False

    End Sub

    Private Sub PCBMainMenu_TAB_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub


    Private Sub SIMPLE_TAB_SizeChanged(sender As Object, e As EventArgs) Handles MyBase.SizeChanged

        ' Skips resizing during the build or before any menu exists.
        If IsInitializing Or Menus.Count = 0 Then Exit Sub


        Dim TabHi = 100


    End Sub

End Class
