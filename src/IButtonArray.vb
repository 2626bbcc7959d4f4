' Groups IButton controls into one indexed control array: the designer adds an Index property to
' each IButton, and code reads members back by that Index through Item. When the base class hooks
' a control, HookUpControlEvents subscribes to that control's events. The private Handle methods
' then re-raise each event from the array with the original sender. A single handler can therefore
' serve every button and use GetIndex(sender) to tell them apart. Only events that already have a
' subscriber on the array at hook time are forwarded from that control.
Option Strict Off
Option Explicit On
''' <summary>
''' ProvideProperty shows Index on each IButton in the designer, which then reads and writes it
''' through the GetIndex, SetIndex, ShouldSerializeIndex and ResetIndex methods by naming
''' convention.
''' </summary>
<System.ComponentModel.ProvideProperty("Index", GetType(IButton))> _
Friend Class IButtonArray
	Inherits Microsoft.VisualBasic.Compatibility.VB6.BaseControlArray
	Implements System.ComponentModel.IExtenderProvider
	
	''' <summary>
	''' These events mirror the IButton events; the sender of each is the individual button, not the
	''' array.
	''' </summary>
	Public Event MouseMove As IButton.MouseMoveEventHandler
	Public Event KeyUp As IButton.KeyUpEventHandler
	Public Event MouseDown As IButton.MouseDownEventHandler
	Public Event KeyPress As IButton.KeyPressEventHandler
	Public Shadows Event Enter As System.EventHandler
	Public Shadows Event MouseHover As System.EventHandler
	Public Shadows Event SystemColorsChanged As System.EventHandler
	Public Shadows Event KeyDown As IButton.KeyDownEventHandler
	Public Shadows Event Leave As System.EventHandler
	Public Shadows Event GotFocus As System.EventHandler
	Public Shadows Event Validating As System.ComponentModel.CancelEventHandler
	Public Shadows Event DblClick As System.EventHandler
	Public Event MouseUp As IButton.MouseUpEventHandler
	Public Event RightMenu As System.EventHandler
	Public Shadows Event Click As System.EventHandler
	Public Shadows Event Paint As System.Windows.Forms.PaintEventHandler
	Public Shadows Event Resize As System.EventHandler
	Public Shadows Event LostFocus As System.EventHandler
	
	Public Sub New()
		MyBase.New()
	End Sub
	
	Public Sub New(ByVal Container As System.ComponentModel.IContainer)
		MyBase.New(Container)
	End Sub
	
	''' <summary>
	''' Any target that is not an IButton leaves the function result at its default False, so only
	''' buttons get the Index property; for buttons the base class decides.
	''' </summary>
	Public Function CanExtend(ByVal Target As Object) As Boolean Implements System.ComponentModel.IExtenderProvider.CanExtend
		If TypeOf Target Is IButton Then
			CanExtend = BaseCanExtend(Target)
		End If
	End Function
	
	''' <summary>
	''' Indexes are Short, matching the Item property, so every lookup and assignment stays within
	''' the Short range.
	''' </summary>
	Public Function GetIndex(ByVal o As IButton) As Short
		GetIndex = BaseGetIndex(o)
	End Function
	
	Public Sub SetIndex(ByVal o As IButton, ByVal Index As Short)
		BaseSetIndex(CObj(o), Index)
	End Sub
	
	Public Function ShouldSerializeIndex(ByVal o As IButton) As Boolean
		ShouldSerializeIndex = BaseShouldSerializeIndex(CObj(o))
	End Function
	
	Public Sub ResetIndex(ByVal o As IButton)
		BaseResetIndex(CObj(o))
	End Sub
	
	''' <summary>
	''' The result is the base lookup cast to IButton, so callers get a typed button without
	''' casting.
	''' </summary>
	Default Public ReadOnly Property Item(ByVal Index As Short) As IButton
		Get
			Item = CType(BaseGetItem(Index), IButton)
		End Get
	End Property
	
	''' <summary>
	''' Runs once per control; each If subscribes to one control event only when the matching array
	''' event has at least one handler, so no unused forwarding is wired up.
	''' </summary>
	Protected Overrides Sub HookUpControlEvents(ByVal o As Object)
		Dim ctl As IButton = CType(o, IButton)
		' PaintEvent is the hidden delegate field Visual Basic keeps for the Paint event; it is
		' Nothing while no one has added a handler to the array's Paint.
		If Not IsNothing(PaintEvent) Then
			AddHandler ctl.Paint, New System.Windows.Forms.PaintEventHandler(AddressOf HandlePaint)
		End If
		If Not IsNothing(ResizeEvent) Then
			AddHandler ctl.Resize, New System.EventHandler(AddressOf HandleResize)
		End If
		If Not IsNothing(EnterEvent) Then
			AddHandler ctl.Enter, New System.EventHandler(AddressOf HandleEnter)
		End If
		If Not IsNothing(LeaveEvent) Then
			AddHandler ctl.Leave, New System.EventHandler(AddressOf HandleLeave)
		End If
		If Not IsNothing(LostFocusEvent) Then
			AddHandler ctl.LostFocus, New System.EventHandler(AddressOf HandleLostFocus)
		End If
		If Not IsNothing(GotFocusEvent) Then
			AddHandler ctl.GotFocus, New System.EventHandler(AddressOf HandleGotFocus)
		End If
		If Not IsNothing(ValidatingEvent) Then
			AddHandler ctl.Validating, New System.ComponentModel.CancelEventHandler(AddressOf HandleValidating)
		End If
		If Not IsNothing(RightMenuEvent) Then
			' The control's RightMenu uses IButton's own delegate type, while the array exposes it
			' as a plain EventHandler through HandleRightMenu.
			AddHandler ctl.RightMenu, New IButton.RightMenuEventHandler(AddressOf HandleRightMenu)
		End If
		If Not IsNothing(KeyPressEvent) Then
			AddHandler ctl.KeyPress, New IButton.KeyPressEventHandler(AddressOf HandleKeyPress)
		End If
		If Not IsNothing(KeyUpEvent) Then
			AddHandler ctl.KeyUp, New IButton.KeyUpEventHandler(AddressOf HandleKeyUp)
		End If
		If Not IsNothing(MouseDownEvent) Then
			AddHandler ctl.MouseDown, New IButton.MouseDownEventHandler(AddressOf HandleMouseDown)
		End If
		If Not IsNothing(MouseUpEvent) Then
			AddHandler ctl.MouseUp, New IButton.MouseUpEventHandler(AddressOf HandleMouseUp)
		End If
		If Not IsNothing(ClickEvent) Then
			AddHandler ctl.Click, New IButton.ClickEventHandler(AddressOf HandleClick)
		End If
		If Not IsNothing(KeyDownEvent) Then
			AddHandler ctl.KeyDown, New IButton.KeyDownEventHandler(AddressOf HandleKeyDown)
		End If
		If Not IsNothing(DblClickEvent) Then
			AddHandler ctl.DblClick, New IButton.DblClickEventHandler(AddressOf HandleDblClick)
		End If
		If Not IsNothing(MouseMoveEvent) Then
			AddHandler ctl.MouseMove, New IButton.MouseMoveEventHandler(AddressOf HandleMouseMove)
		End If
	End Sub
	
	''' <summary>
	''' Passing sender through unchanged lets the listener identify which button fired.
	''' </summary>
	Private Sub HandlePaint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs)
		RaiseEvent Paint(sender, e)
	End Sub
	
	Private Sub HandleResize(ByVal sender As Object, ByVal e As System.EventArgs)
		RaiseEvent Resize(sender, e)
	End Sub
	
	Private Sub HandleEnter(ByVal sender As Object, ByVal e As System.EventArgs)
		RaiseEvent Enter(sender, e)
	End Sub
	
	Private Sub HandleLeave(ByVal sender As Object, ByVal e As System.EventArgs)
		RaiseEvent Leave(sender, e)
	End Sub
	
	Private Sub HandleLostFocus(ByVal sender As Object, ByVal e As System.EventArgs)
		RaiseEvent LostFocus(sender, e)
	End Sub
	
	Private Sub HandleGotFocus(ByVal sender As Object, ByVal e As System.EventArgs)
		RaiseEvent GotFocus(sender, e)
	End Sub
	
	Private Sub HandleValidating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)
		' The same CancelEventArgs object is forwarded, so setting Cancel in the array's
		' Validating handler cancels validation on the button itself.
		RaiseEvent Validating(sender, e)
	End Sub
	
	Private Sub HandleRightMenu(ByVal sender As Object, ByVal e As System.EventArgs)
		RaiseEvent RightMenu(sender, e)
	End Sub
	
	Private Sub HandleKeyPress(ByVal sender As Object, ByVal e As IButton.KeyPressEventArgs)
		RaiseEvent KeyPress(sender, e)
	End Sub
	
	Private Sub HandleKeyUp(ByVal sender As Object, ByVal e As IButton.KeyUpEventArgs)
		RaiseEvent KeyUp(sender, e)
	End Sub
	
	Private Sub HandleMouseDown(ByVal sender As Object, ByVal e As IButton.MouseDownEventArgs)
		RaiseEvent MouseDown(sender, e)
	End Sub
	
	Private Sub HandleMouseUp(ByVal sender As Object, ByVal e As IButton.MouseUpEventArgs)
		RaiseEvent MouseUp(sender, e)
	End Sub
	
	Private Sub HandleClick(ByVal sender As Object, ByVal e As System.EventArgs)
		RaiseEvent Click(sender, e)
	End Sub
	
	Private Sub HandleKeyDown(ByVal sender As Object, ByVal e As IButton.KeyDownEventArgs)
		RaiseEvent KeyDown(sender, e)
	End Sub
	
	Private Sub HandleDblClick(ByVal sender As Object, ByVal e As System.EventArgs)
		RaiseEvent DblClick(sender, e)
	End Sub
	
	Private Sub HandleMouseMove(ByVal sender As Object, ByVal e As IButton.MouseMoveEventArgs)
		RaiseEvent MouseMove(sender, e)
	End Sub
	
	''' <summary>
	''' Tells the base class which control type belongs to this array, so it only manages IButton
	''' instances.
	''' </summary>
	Protected Overrides Function GetControlInstanceType() As System.Type
		GetControlInstanceType = GetType(IButton)
	End Function
End Class
