' Stand-in for Microsoft.VisualBasic.Compatibility (VB6 compatibility library), which is not on this machine:
' the control arrays that the parts' designers create, each raising its elements' events with the element as sender.
Imports System.ComponentModel

Namespace Microsoft.VisualBasic.Compatibility.VB6

    Public Class LabelArray
        Inherits BaseControlArray(Of Label)
        Public Sub New()
        End Sub
        Public Sub New(ByVal Container As IContainer)
            MyBase.New(Container)
        End Sub
    End Class

    Public Class TextBoxArray
        Inherits BaseControlArray(Of TextBox)
        Public Sub New()
        End Sub
        Public Sub New(ByVal Container As IContainer)
            MyBase.New(Container)
        End Sub
    End Class

    Public Class ButtonArray
        Inherits BaseControlArray(Of Button)
        Public Sub New()
        End Sub
        Public Sub New(ByVal Container As IContainer)
            MyBase.New(Container)
        End Sub
    End Class

    Public Class CheckBoxArray
        Inherits BaseControlArray(Of CheckBox)
        Public Event CheckStateChanged As EventHandler
        Public Sub New()
        End Sub
        Public Sub New(ByVal Container As IContainer)
            MyBase.New(Container)
        End Sub
        Protected Overrides Sub HookUpControlEvents(ByVal o As Object)
            MyBase.HookUpControlEvents(o)
            ' Only CheckStateChanged is added here. The library's CheckBoxArray also raises
            ' CheckedChanged, which this stub never raises.
            AddHandler CType(o, CheckBox).CheckStateChanged, Sub(s, e) RaiseEvent CheckStateChanged(s, e)
        End Sub
    End Class

    Public Class RadioButtonArray
        Inherits BaseControlArray(Of RadioButton)
        Public Event CheckedChanged As EventHandler
        Public Sub New()
        End Sub
        Public Sub New(ByVal Container As IContainer)
            MyBase.New(Container)
        End Sub
        Protected Overrides Sub HookUpControlEvents(ByVal o As Object)
            MyBase.HookUpControlEvents(o)
            AddHandler CType(o, RadioButton).CheckedChanged, Sub(s, e) RaiseEvent CheckedChanged(s, e)
        End Sub
    End Class

    Public Class ComboBoxArray
        Inherits BaseControlArray(Of ComboBox)
        Public Event SelectedIndexChanged As EventHandler
        Public Sub New()
        End Sub
        Public Sub New(ByVal Container As IContainer)
            MyBase.New(Container)
        End Sub
        Protected Overrides Sub HookUpControlEvents(ByVal o As Object)
            MyBase.HookUpControlEvents(o)
            AddHandler CType(o, ComboBox).SelectedIndexChanged, Sub(s, e) RaiseEvent SelectedIndexChanged(s, e)
        End Sub
    End Class

    Public Class PictureBoxArray
        Inherits BaseControlArray(Of PictureBox)
        Public Sub New()
        End Sub
        Public Sub New(ByVal Container As IContainer)
            MyBase.New(Container)
        End Sub
    End Class

    Public Class GroupBoxArray
        Inherits BaseControlArray(Of GroupBox)
        Public Sub New()
        End Sub
        Public Sub New(ByVal Container As IContainer)
            MyBase.New(Container)
        End Sub
    End Class

    Public Class PanelArray
        Inherits BaseControlArray(Of Panel)
        Public Sub New()
        End Sub
        Public Sub New(ByVal Container As IContainer)
            MyBase.New(Container)
        End Sub
    End Class

    Public Class HScrollBarArray
        Inherits BaseControlArray(Of HScrollBar)
        Public Event Scroll As ScrollEventHandler
        Public Sub New()
        End Sub
        Public Sub New(ByVal Container As IContainer)
            MyBase.New(Container)
        End Sub
        Protected Overrides Sub HookUpControlEvents(ByVal o As Object)
            MyBase.HookUpControlEvents(o)
            AddHandler CType(o, HScrollBar).Scroll, Sub(s, e) RaiseEvent Scroll(s, e)
        End Sub
    End Class

    Public Class VScrollBarArray
        Inherits BaseControlArray(Of VScrollBar)
        Public Event Scroll As ScrollEventHandler
        Public Sub New()
        End Sub
        Public Sub New(ByVal Container As IContainer)
            MyBase.New(Container)
        End Sub
        Protected Overrides Sub HookUpControlEvents(ByVal o As Object)
            MyBase.HookUpControlEvents(o)
            AddHandler CType(o, VScrollBar).Scroll, Sub(s, e) RaiseEvent Scroll(s, e)
        End Sub
    End Class

    ''' <summary>Menu items are no controls: this array holds ToolStripMenuItems and raises their Click.</summary>
    Public Class ToolStripMenuItemArray
        Inherits BaseControlArray
        Public Event Click As EventHandler
        Public Sub New()
        End Sub
        Public Sub New(ByVal Container As IContainer)
            MyBase.New(Container)
        End Sub
        Default Public ReadOnly Property Item(ByVal Index As Short) As ToolStripMenuItem
            Get
                Return CType(BaseGetItem(Index), ToolStripMenuItem)
            End Get
        End Property
        Public Function GetIndex(ByVal o As ToolStripMenuItem) As Short
            Return BaseGetIndex(o)
        End Function
        Public Sub SetIndex(ByVal o As ToolStripMenuItem, ByVal Index As Short)
            BaseSetIndex(o, Index)
        End Sub
        Protected Overrides Function GetControlInstanceType() As Type
            Return GetType(ToolStripMenuItem)
        End Function
        Protected Overrides Sub HookUpControlEvents(ByVal o As Object)
            AddHandler CType(o, ToolStripMenuItem).Click, Sub(s, e) RaiseEvent Click(s, e)
        End Sub
    End Class

End Namespace
