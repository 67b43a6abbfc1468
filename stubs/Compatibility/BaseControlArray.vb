' Stand-in for Microsoft.VisualBasic.Compatibility (VB6 compatibility library), which is not on this machine:
' the base of VB6 control arrays. Elements are kept by index; Load makes a new element like the first one.
Imports System.ComponentModel

Namespace Microsoft.VisualBasic.Compatibility.VB6

    Public MustInherit Class BaseControlArray
        Inherits Component
        Implements ISupportInitialize

        Private ReadOnly items As New SortedList(Of Short, Object)
        Private ReadOnly indices As New Dictionary(Of Object, Short)(New ReferenceComparer())
        Private ReadOnly hooked As New HashSet(Of Object)(New ReferenceComparer())

        Private Class ReferenceComparer
            Implements IEqualityComparer(Of Object)
            Public Shadows Function Equals(ByVal x As Object, ByVal y As Object) As Boolean Implements IEqualityComparer(Of Object).Equals
                Return x Is y
            End Function
            Public Shadows Function GetHashCode(ByVal obj As Object) As Integer Implements IEqualityComparer(Of Object).GetHashCode
                Return Global.System.Runtime.CompilerServices.RuntimeHelpers.GetHashCode(obj)
            End Function
        End Class

        Public Sub New()
        End Sub

        Public Sub New(ByVal Container As IContainer)
            Me.New()
            If Container IsNot Nothing Then Container.Add(Me)
        End Sub

        ''' <summary>Adds the handlers that raise the array's events with the element as sender.</summary>
        Protected MustOverride Sub HookUpControlEvents(ByVal o As Object)

        ''' <summary>The type Load creates.</summary>
        Protected MustOverride Function GetControlInstanceType() As Type

        Protected Function BaseCanExtend(ByVal target As Object) As Boolean
            Return target IsNot Nothing
        End Function

        Protected Function BaseGetIndex(ByVal o As Object) As Short
            Dim index As Short
            If o IsNot Nothing AndAlso indices.TryGetValue(o, index) Then Return index
            Return -1
        End Function

        Protected Sub BaseSetIndex(ByVal o As Object, ByVal Index As Short, Optional ByVal IsLoading As Boolean = False)
            BaseResetIndex(o)
            Dim old As Object = Nothing
            If items.TryGetValue(Index, old) Then indices.Remove(old)
            items(Index) = o
            indices(o) = Index
            If hooked.Add(o) Then HookUpControlEvents(o)
        End Sub

        Protected Function BaseShouldSerializeIndex(ByVal o As Object) As Boolean
            Return o IsNot Nothing AndAlso indices.ContainsKey(o)
        End Function

        Protected Sub BaseResetIndex(ByVal o As Object)
            Dim index As Short
            If o IsNot Nothing AndAlso indices.TryGetValue(o, index) Then
                indices.Remove(o)
                items.Remove(index)
            End If
        End Sub

        Protected Function BaseGetItem(ByVal Index As Short) As Object
            Dim o As Object = Nothing
            If Not items.TryGetValue(Index, o) Then Throw New IndexOutOfRangeException("Control array element " & Index & " doesn't exist")
            Return o
        End Function

        ''' <summary>VB6's Load: a new, hidden element made like the first one, on the same parent.</summary>
        Public Sub Load(ByVal Index As Short)
            If items.ContainsKey(Index) Then Throw New ArgumentException("Control array element " & Index & " is already loaded")
            If items.Count = 0 Then Throw New InvalidOperationException("Control array has no element to copy")
            Dim src As Object = items.Values(0)
            Dim o As Object = Activator.CreateInstance(GetControlInstanceType())
            For Each pd As PropertyDescriptor In TypeDescriptor.GetProperties(src)
                If pd.IsReadOnly OrElse Not pd.IsBrowsable Then Continue For
                Select Case pd.Name
                    Case "Name", "Visible", "Parent", "Index", "TabIndex"
                        Continue For
                End Select
                Try
                    If pd.ShouldSerializeValue(src) Then pd.SetValue(o, pd.GetValue(src))
                Catch
                End Try
            Next
            SetVisible(o, False)
            If TypeOf src Is Control AndAlso CType(src, Control).Parent IsNot Nothing Then
                Dim parent As Control = CType(src, Control).Parent
                parent.Controls.Add(CType(o, Control))
                ' just above the element it was made from
                parent.Controls.SetChildIndex(CType(o, Control), parent.Controls.GetChildIndex(CType(src, Control)))
            End If
            BaseSetIndex(o, Index)
        End Sub

        ''' <summary>VB6's Unload: the element leaves the array and its parent.</summary>
        Public Sub Unload(ByVal Index As Short)
            Dim o As Object = BaseGetItem(Index)
            BaseResetIndex(o)
            hooked.Remove(o)
            If TypeOf o Is Control AndAlso CType(o, Control).Parent IsNot Nothing Then CType(o, Control).Parent.Controls.Remove(CType(o, Control))
            If TypeOf o Is IDisposable Then CType(o, IDisposable).Dispose()
        End Sub

        Private Shared Sub SetVisible(ByVal o As Object, ByVal value As Boolean)
            Dim pd As PropertyDescriptor = TypeDescriptor.GetProperties(o)("Visible")
            If pd IsNot Nothing AndAlso Not pd.IsReadOnly Then pd.SetValue(o, value)
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub

    End Class

    ''' <summary>A control array of one control type, with the events the parts handle.</summary>
    Public MustInherit Class BaseControlArray(Of T As Control)
        Inherits BaseControlArray

        ''' <summary>
        ''' These ten events are all that this stub's typed arrays forward, apart from the one event
        ''' that a few subclasses add. The library's arrays, such as ButtonArray, also raise the
        ''' control's other events, for example MouseUp and KeyUp, so a handler for one of those is
        ''' never called here.
        ''' </summary>
        Public Event Click As EventHandler
        Public Event Enter As EventHandler
        Public Event Leave As EventHandler
        Public Event LostFocus As EventHandler
        Public Event TextChanged As EventHandler
        Public Event KeyDown As KeyEventHandler
        Public Event KeyPress As KeyPressEventHandler
        Public Event MouseDown As MouseEventHandler
        Public Event MouseMove As MouseEventHandler
        Public Event MouseClick As MouseEventHandler

        Public Sub New()
        End Sub

        Public Sub New(ByVal Container As IContainer)
            MyBase.New(Container)
        End Sub

        Default Public ReadOnly Property Item(ByVal Index As Short) As T
            Get
                Return CType(BaseGetItem(Index), T)
            End Get
        End Property

        Public Function GetIndex(ByVal o As T) As Short
            Return BaseGetIndex(o)
        End Function

        Public Sub SetIndex(ByVal o As T, ByVal Index As Short)
            BaseSetIndex(o, Index)
        End Sub

        Protected Overrides Function GetControlInstanceType() As Type
            Return GetType(T)
        End Function

        Protected Overrides Sub HookUpControlEvents(ByVal o As Object)
            Dim c As T = CType(o, T)
            AddHandler c.Click, Sub(s, e) RaiseEvent Click(s, e)
            AddHandler c.Enter, Sub(s, e) RaiseEvent Enter(s, e)
            AddHandler c.Leave, Sub(s, e) RaiseEvent Leave(s, e)
            AddHandler c.LostFocus, Sub(s, e) RaiseEvent LostFocus(s, e)
            AddHandler c.TextChanged, Sub(s, e) RaiseEvent TextChanged(s, e)
            AddHandler c.KeyDown, Sub(s, e) RaiseEvent KeyDown(s, e)
            AddHandler c.KeyPress, Sub(s, e) RaiseEvent KeyPress(s, e)
            AddHandler c.MouseDown, Sub(s, e) RaiseEvent MouseDown(s, e)
            AddHandler c.MouseMove, Sub(s, e) RaiseEvent MouseMove(s, e)
            AddHandler c.MouseClick, Sub(s, e) RaiseEvent MouseClick(s, e)
        End Sub

    End Class

End Namespace
