' Stand-in for the VB6 compatibility library (Microsoft.VisualBasic.Compatibility), written from
' the program's calls: the control arrays that the designers fill with SetIndex.
Namespace Microsoft.VisualBasic.Compatibility.VB6

    ' Holds one control per Short index. Each control's events are hooked exactly once: at EndInit
    ' when it was registered between BeginInit and EndInit, otherwise at once in BaseSetIndex.
    Public MustInherit Class BaseControlArray
        Inherits Component
        Implements ISupportInitialize

        Private controls As New SortedList(Of Short, Object)
        Private hooked As New List(Of Object)
        Private initializing As Boolean

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal Container As IContainer)
            MyBase.New()
            If Container IsNot Nothing Then Container.Add(Me)
        End Sub

        Protected Overridable Sub HookUpControlEvents(ByVal o As Object)
        End Sub

        Protected MustOverride Function GetControlInstanceType() As Type

        Private Sub Hook(ByVal o As Object)
            If hooked.Contains(o) Then Exit Sub
            hooked.Add(o)
            HookUpControlEvents(o)
        End Sub

        Protected Function BaseCanExtend(ByVal target As Object) As Boolean
            Return GetControlInstanceType().IsInstanceOfType(target)
        End Function

        Protected Function BaseGetIndex(ByVal ctl As Object) As Short
            Dim i As Integer = controls.IndexOfValue(ctl)
            If i < 0 Then Return -1
            Return controls.Keys(i)
        End Function

        Protected Sub BaseSetIndex(ByVal ctl As Object, ByVal Index As Short, Optional ByVal fIsDynamic As Boolean = False)
            BaseResetIndex(ctl)
            controls(Index) = ctl
            If Not initializing Then Hook(ctl)
        End Sub

        Protected Function BaseShouldSerializeIndex(ByVal o As Object) As Boolean
            Return controls.ContainsValue(o)
        End Function

        Protected Sub BaseResetIndex(ByVal o As Object)
            Dim i As Integer = controls.IndexOfValue(o)
            If i >= 0 Then controls.RemoveAt(i)
        End Sub

        Protected Function BaseGetItem(ByVal Index As Short) As Object
            Dim o As Object = Nothing
            controls.TryGetValue(Index, o)
            Return o
        End Function

        Public Function LBound() As Short
            If controls.Count = 0 Then Return 0
            Return controls.Keys(0)
        End Function

        Public Function UBound() As Short
            If controls.Count = 0 Then Return -1
            Return controls.Keys(controls.Count - 1)
        End Function

        Public Function Count() As Short
            Return CShort(controls.Count)
        End Function

        Public Function GetEnumerator() As IEnumerator
            Return controls.Values.GetEnumerator()
        End Function

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
            initializing = True
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            initializing = False
            For Each o As Object In controls.Values
                Hook(o)
            Next
        End Sub

        ' The controls belong to their form, which disposes them; the array only lets go.
        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing Then
                controls.Clear()
                hooked.Clear()
            End If
            MyBase.Dispose(disposing)
        End Sub
    End Class

    ' The typed members every array has: SetIndex, GetIndex and Item over one control type.
    Public MustInherit Class ControlArray(Of T)
        Inherits BaseControlArray

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal Container As IContainer)
            MyBase.New(Container)
        End Sub

        Public Sub SetIndex(ByVal o As T, ByVal Index As Short)
            BaseSetIndex(o, Index)
        End Sub

        Public Function GetIndex(ByVal o As T) As Short
            Return BaseGetIndex(o)
        End Function

        Default Public ReadOnly Property Item(ByVal Index As Short) As T
            Get
                Return CType(BaseGetItem(Index), T)
            End Get
        End Property

        Protected Overrides Function GetControlInstanceType() As Type
            Return GetType(T)
        End Function
    End Class

    Public Class ButtonArray
        Inherits ControlArray(Of Button)

        ''' <summary>
        ''' Only Click, MouseDown and MouseUp are forwarded from the buttons here, while the
        ''' library's ButtonArray also raises the buttons' other events, such as the key, focus and
        ''' MouseMove events.
        ''' </summary>
        Public Event Click As EventHandler
        Public Event MouseDown As MouseEventHandler
        Public Event MouseUp As MouseEventHandler

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal Container As IContainer)
            MyBase.New(Container)
        End Sub

        Protected Overrides Sub HookUpControlEvents(ByVal o As Object)
            Dim ctl As Button = CType(o, Button)
            AddHandler ctl.Click, AddressOf HandleClick
            AddHandler ctl.MouseDown, AddressOf HandleMouseDown
            AddHandler ctl.MouseUp, AddressOf HandleMouseUp
        End Sub

        Private Sub HandleClick(ByVal sender As Object, ByVal e As EventArgs)
            RaiseEvent Click(sender, e)
        End Sub

        Private Sub HandleMouseDown(ByVal sender As Object, ByVal e As MouseEventArgs)
            RaiseEvent MouseDown(sender, e)
        End Sub

        Private Sub HandleMouseUp(ByVal sender As Object, ByVal e As MouseEventArgs)
            RaiseEvent MouseUp(sender, e)
        End Sub
    End Class

    ''' <summary>
    ''' No events are forwarded from the labels here, and PictureBoxArray below forwards none from
    ''' its picture boxes either, whereas the library's LabelArray and PictureBoxArray raise their
    ''' controls' events, Click among them.
    ''' </summary>
    Public Class LabelArray
        Inherits ControlArray(Of Label)

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal Container As IContainer)
            MyBase.New(Container)
        End Sub
    End Class

    Public Class PictureBoxArray
        Inherits ControlArray(Of PictureBox)

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal Container As IContainer)
            MyBase.New(Container)
        End Sub
    End Class

    Public Class GroupBoxArray
        Inherits ControlArray(Of GroupBox)

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal Container As IContainer)
            MyBase.New(Container)
        End Sub
    End Class

    Public Class RadioButtonArray
        Inherits ControlArray(Of RadioButton)

        ''' <summary>
        ''' Only CheckedChanged is forwarded here, while the library's RadioButtonArray also raises
        ''' Click and the radio buttons' other events.
        ''' </summary>
        Public Event CheckedChanged As EventHandler

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal Container As IContainer)
            MyBase.New(Container)
        End Sub

        Protected Overrides Sub HookUpControlEvents(ByVal o As Object)
            AddHandler CType(o, RadioButton).CheckedChanged, AddressOf HandleCheckedChanged
        End Sub

        Private Sub HandleCheckedChanged(ByVal sender As Object, ByVal e As EventArgs)
            RaiseEvent CheckedChanged(sender, e)
        End Sub
    End Class

    ' MenuItem is a Component, not a Control; its own Index (the menu position) is left alone.
    Public Class MenuItemArray
        Inherits ControlArray(Of MenuItem)

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal Container As IContainer)
            MyBase.New(Container)
        End Sub
    End Class

End Namespace
