' Implements a button-like user control built from a picture child, imgPicture, and two caption
' labels, lblCaption and lblCaptionA, with its raised or pushed state held in m_BorderType. Mouse
' handlers on the control itself, imgPicture and lblCaption turn the WinForms button and modifier
' values into VB6-style small codes and the pixel position into twips. They then call
' MouseDownProc and MouseUpProc, which flip m_BorderType when ButtonType is 0 and re-run the
' layout. IButton_Paint is both the Paint handler and the layout routine that several property
' setters call directly; it places the children by TextAlign and shifts them one pixel while
' pushed. A left release inside imgPicture or lblCaption raises Click, and a right release raises
' RightMenu.
Option Explicit On 
Imports Microsoft.VisualBasic.Compatibility
Friend Class IButton
	Inherits System.Windows.Forms.UserControl

    Private Const m_def_BackColor As Short = 0
    Private Const m_def_ForeColor As Short = 0
    Private Const m_def_Enabled As Short = 0
    Private Const m_def_BackStyle As Short = 0
    Private Const m_def_BorderStyle As Short = 0
    Private Const m_def_BorderType As Short = 0
    Private Const m_def_Appearance As Short = 0
    Private Const m_def_DrawMode As Short = 0
    Private Const m_def_DrawStyle As Short = 0
    Private Const m_def_FontSize As Short = 0
    Private Const m_def_TextAlign As Short = 0
    Dim m_BackColor As Integer
    Dim m_ForeColor As Integer
    Dim m_Enabled As Boolean
    Dim m_Font As System.Drawing.Font
    Dim m_BackStyle As Short
    Dim m_BorderStyle As Short
    Dim m_BorderType As Short
    Dim m_ButtonType As Short
    Dim m_Appearance As Short
    Dim m_DrawMode As Short
    Dim m_DrawStyle As Short
    Dim m_FontSize As Single
    Dim m_Image As System.Drawing.Image
    Dim m_Picture As System.Drawing.Image
    Dim m_TextAlign As Short
    Event MouseMove(ByVal Sender As Object, ByVal e As MouseMoveEventArgs)
    Event RightMenu(ByVal Sender As Object, ByVal e As System.EventArgs)
    Event KeyUp(ByVal Sender As Object, ByVal e As KeyUpEventArgs)
    Event KeyPress(ByVal Sender As Object, ByVal e As KeyPressEventArgs)
    Event KeyDown(ByVal Sender As Object, ByVal e As KeyDownEventArgs)
    Event Click(ByVal Sender As Object, ByVal e As System.EventArgs)
    Event DblClick(ByVal Sender As Object, ByVal e As System.EventArgs)
    Event MouseUp(ByVal Sender As Object, ByVal e As MouseUpEventArgs)
    Event MouseDown(ByVal Sender As Object, ByVal e As MouseDownEventArgs)
    Event DrawStyleChange()
    Event ForeColorChange()
    Event BorderStyleChange()
    Event AppearanceChange()
    Event BorderTypeChange()
    Event FontSizeChange()
    Event PictureChange()
    Event BackStyleChange()
    Event ButtonTypeChange()
    Event BackColorChange()
    Event FontChange()
    Event EnabledChange()
    Event DrawModeChange()
    Event ImageChange()
    ''' <summary>
    ''' Twips per pixel on each axis, rounded into a Short. Paint and the border routines divide by
    ''' these to turn twips back into pixels, so they must be set before any layout runs.
    ''' </summary>
    Dim tppx As Short
    Dim tppy As Short

    Public Sub New()
        MyBase.New()
        InitializeComponent()
        ' Runs after InitializeComponent so the child controls exist before tppx and tppy are
        ' filled in.
        UserControl_Initialize()
    End Sub

    ''' <summary>
    ''' From here to Picture, each setter stores the value in its m_ field first and then raises the
    ''' matching ...Change event, so a handler reading the property sees the new value. Caption and
    ''' TextAlign raise no event.
    ''' </summary>
    Public Shadows Property BackColor() As Integer
        Get
            BackColor = m_BackColor
        End Get
        Set(ByVal Value As Integer)
            m_BackColor = Value
            RaiseEvent BackColorChange()
        End Set
    End Property
    Public Shadows Property ForeColor() As Integer
        Get
            ForeColor = m_ForeColor
        End Get
        Set(ByVal Value As Integer)
            m_ForeColor = Value
            RaiseEvent ForeColorChange()
        End Set
    End Property
    Public Shadows Property Enabled() As Boolean
        Get
            Enabled = m_Enabled
        End Get
        Set(ByVal Value As Boolean)
            m_Enabled = Value
            RaiseEvent EnabledChange()
        End Set
    End Property
    Public Overrides Property Font() As System.Drawing.Font
        Get
            Font = m_Font
        End Get
        Set(ByVal Value As System.Drawing.Font)
            m_Font = Value
            RaiseEvent FontChange()
        End Set
    End Property
    Public Property BackStyle() As Short
        Get
            BackStyle = m_BackStyle
        End Get
        Set(ByVal Value As Short)
            m_BackStyle = Value
            RaiseEvent BackStyleChange()
        End Set
    End Property
    Public Shadows Property BorderStyle() As Short
        Get
            BorderStyle = m_BorderStyle
        End Get
        Set(ByVal Value As Short)
            m_BorderStyle = Value
            RaiseEvent BorderStyleChange()
        End Set
    End Property
    Public Property BorderType() As Short
        Get
            BorderType = m_BorderType
        End Get
        Set(ByVal Value As Short)
            m_BorderType = Value
            RaiseEvent BorderTypeChange()
            ' Re-runs the layout at once so a caller can hold the button pushed (1) or raised (0).
            ' Passing Nothing works because IButton_Paint never reads its event argument.
            Me.IButton_Paint(Me, Nothing)
        End Set
    End Property
    Public Property ButtonType() As Short
        Get
            ButtonType = m_ButtonType
        End Get
        Set(ByVal Value As Short)
            m_ButtonType = Value
            RaiseEvent ButtonTypeChange()
            ' Any value other than 0 makes MouseDownProc and MouseUpProc leave m_BorderType alone,
            ' so presses no longer toggle the look.
            Me.IButton_Paint(Me, Nothing)
        End Set
    End Property
    Public Property Appearance() As Short
        Get
            Appearance = m_Appearance
        End Get
        Set(ByVal Value As Short)
            m_Appearance = Value
            RaiseEvent AppearanceChange()
        End Set
    End Property
    Public Property DrawMode() As Short
        Get
            DrawMode = m_DrawMode
        End Get
        Set(ByVal Value As Short)
            m_DrawMode = Value
            RaiseEvent DrawModeChange()
        End Set
    End Property
    Public Property DrawStyle() As Short
        Get
            DrawStyle = m_DrawStyle
        End Get
        Set(ByVal Value As Short)
            m_DrawStyle = Value
            RaiseEvent DrawStyleChange()
        End Set
    End Property
    Public Property FontSize() As Single
        Get
            FontSize = m_FontSize
        End Get
        Set(ByVal Value As Single)
            m_FontSize = Value
            RaiseEvent FontSizeChange()
        End Set
    End Property
    Public Property Image() As System.Drawing.Image
        Get
            Image = m_Image
        End Get
        Set(ByVal Value As System.Drawing.Image)
            m_Image = Value
            RaiseEvent ImageChange()
        End Set
    End Property
    Public Property Picture() As System.Drawing.Image
        Get
            Picture = m_Picture
        End Get
        Set(ByVal Value As System.Drawing.Image)
            m_Picture = Value
            RaiseEvent PictureChange()
            ' Only Picture reaches the displayed child. Image just stores its value and raises
            ' ImageChange.
            imgPicture.Image = Value
        End Set
    End Property
    Public Property Caption() As String
        Get
            Caption = lblCaption.Text
        End Get
        Set(ByVal Value As String)
            ' lblCaption is the one read back and shown. lblCaptionA gets the same text because
            ' Paint compares its width when TextAlign is 1.
            lblCaption.Text = Value
            lblCaptionA.Text = Value
            Me.IButton_Paint(Me, Nothing)
        End Set
    End Property
    Public Property TextAlign() As Short
        Get
            TextAlign = m_TextAlign
        End Get
        Set(ByVal Value As Short)
            m_TextAlign = Value
            ' Changing the alignment only re-runs the layout and raises no change event.
            Me.IButton_Paint(Me, Nothing)
        End Set
    End Property
    Public Overrides Sub Refresh()
    End Sub

#Region "内部データ・プロシージャ"
    Private Sub imgPicture_MouseDown(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles imgPicture.MouseDown
        ' MouseButtons.Left is &H100000 and Right is &H200000, so integer division gives 1 for
        ' left and 2 for right, the VB6 button codes.
        Dim Button As Short = eventArgs.Button \ &H100000
        ' Keys.Shift, Control and Alt are &H10000, &H20000 and &H40000, so this gives the VB6
        ' mask. For example, Shift plus Ctrl is &H30000, which gives 3.
        Dim Shift As Short = System.Windows.Forms.Control.ModifierKeys \ &H10000
        ' The position is kept in twips because InRect compares it with the child's size converted
        ' the same way.
        Dim x As Single = VB6.PixelsToTwipsX(eventArgs.X)
        Dim y As Single = VB6.PixelsToTwipsY(eventArgs.Y)
        ' Only a left press pushes the button. A right press does nothing here and is handled on
        ' release.
        If Button = 1 Then
            MouseDownProc(Button, Shift, x, y)
        End If
    End Sub
    Private Sub imgPicture_MouseUp(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles imgPicture.MouseUp
        Dim Button As Short = eventArgs.Button \ &H100000
        Dim Shift As Short = System.Windows.Forms.Control.ModifierKeys \ &H10000
        Dim x As Single = VB6.PixelsToTwipsX(eventArgs.X)
        Dim y As Single = VB6.PixelsToTwipsY(eventArgs.Y)
        If Button = 1 Then
            MouseUpProc(Button, Shift, x, y)
            With imgPicture
                ' Counts as a click only if the release is still over the picture. At 15 twips per
                ' pixel, a 16-pixel image spans 0 to 240 twips, so a release at pixel 17 (255
                ' twips) raises no Click.
                If InRect(VB6.PixelsToTwipsX(.Width), VB6.PixelsToTwipsY(.Height), x, y) Then
                    RaiseEvent Click(Me, Nothing)
                End If
            End With
        ElseIf Button = 2 Then
            RaiseEvent RightMenu(Me, Nothing)
        End If
    End Sub
    Private Sub lblcaption_MouseDown(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles lblCaption.MouseDown
        Dim Button As Short = eventArgs.Button \ &H100000
        Dim Shift As Short = System.Windows.Forms.Control.ModifierKeys \ &H10000
        Dim x As Single = VB6.PixelsToTwipsX(eventArgs.X)
        Dim y As Single = VB6.PixelsToTwipsY(eventArgs.Y)
        If Button = 1 Then
            MouseDownProc(Button, Shift, x, y)
        End If
    End Sub
    Private Sub lblcaption_MouseUp(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles lblCaption.MouseUp
        Dim Button As Short = eventArgs.Button \ &H100000
        Dim Shift As Short = System.Windows.Forms.Control.ModifierKeys \ &H10000
        Dim x As Single = VB6.PixelsToTwipsX(eventArgs.X)
        Dim y As Single = VB6.PixelsToTwipsY(eventArgs.Y)
        If Button = 1 Then
            MouseUpProc(Button, Shift, x, y)
            With lblCaption
                ' Same test against the label. At 15 twips per pixel, an 80-pixel label spans 0 to
                ' 1200 twips, so dragging off and releasing at pixel 81 (1215) only restores the
                ' border.
                If InRect(VB6.PixelsToTwipsX(.Width), VB6.PixelsToTwipsY(.Height), x, y) Then
                    RaiseEvent Click(Me, Nothing)
                End If
            End With
        ElseIf Button = 2 Then
            RaiseEvent RightMenu(Me, Nothing)
        End If
    End Sub
    Private Sub UserControl_AmbientChanged(ByRef PropertyName As String)

    End Sub
    Private Sub IButton_Click(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Click

    End Sub
    Private Sub UserControl_Initialize()
        tppx = VB6.TwipsPerPixelX
        tppy = VB6.TwipsPerPixelY
    End Sub
    ''' <summary>
    ''' Writes the fields directly, so no ...Change event fires and no layout runs.
    ''' </summary>
    Private Sub UserControl_InitProperties()
        m_BackColor = 0
        m_ForeColor = 0
        m_Enabled = False
        m_BackStyle = 0
        m_BorderStyle = 0
        m_BorderType = 0
        m_ButtonType = 0
        m_Appearance = 0
        m_DrawMode = 0
        m_DrawStyle = 0
        m_FontSize = 0
        m_Image = System.Drawing.Image.FromFile("")
        m_Picture = System.Drawing.Image.FromFile("")
        m_TextAlign = 0
    End Sub
    Private Sub IButton_MouseDown(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseDown
        Dim Button As Short = eventArgs.Button \ &H100000
        Dim Shift As Short = System.Windows.Forms.Control.ModifierKeys \ &H10000
        Dim x As Single = VB6.PixelsToTwipsX(eventArgs.X)
        Dim y As Single = VB6.PixelsToTwipsY(eventArgs.Y)

        If Button = 1 Then
            ' Presses on the control's own surface, outside the children, push the button just
            ' like presses on the picture or caption.
            MouseDownProc(Button, Shift, x, y)
        End If
    End Sub
    Private Sub IButton_MouseUp(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseUp
        Dim Button As Short = eventArgs.Button \ &H100000
        Dim Shift As Short = System.Windows.Forms.Control.ModifierKeys \ &H10000
        Dim x As Single = VB6.PixelsToTwipsX(eventArgs.X)
        Dim y As Single = VB6.PixelsToTwipsY(eventArgs.Y)

        ' Unlike the picture and caption handlers, a left release on the bare surface restores the
        ' border but raises no Click.
        If Button = 1 Then
            MouseUpProc(Button, Shift, x, y)
        ElseIf Button = 2 Then
            RaiseEvent RightMenu(Me, Nothing)
        End If
    End Sub
    Private Sub IButton_Paint(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        ' Any error while laying out, such as a division by zero if tppx is 0, is skipped and the
        ' next statement runs.
        On Error Resume Next
        ' 0 draws the raised look and 1 the pushed look. Any other value takes neither branch and
        ' also gets no offset below.
        Select Case m_BorderType
            Case 0
                PaintRaiseBorder()
            Case 1
                PaintDownBorder()
        End Select

        Dim offsetx As Short
        Dim offsety As Short
        ' The pushed state shifts the picture and caption by one pixel right and down so the
        ' content appears pressed in.
        Select Case m_BorderType
            Case 0
            Case 1
                offsetx = 1
                offsety = 1
        End Select
        Dim w As Integer
        Dim h As Integer
        Dim pw As Integer
        Dim ph As Integer

        ' Converting pixels to twips and dividing by twips per pixel gives the width back in
        ' pixels. For example, 100 px is 1500 twips, and 1500 \ 15 is 100.
        w = VB6.PixelsToTwipsX(Me.Width) \ tppx
        h = VB6.PixelsToTwipsY(Me.Height) \ tppy
        pw = VB6.PixelsToTwipsX(imgPicture.Width) \ tppx
        ph = VB6.PixelsToTwipsY(imgPicture.Height) \ tppy

        ' 0 places the picture left with the caption beside it, 1 places the picture centered
        ' above the caption, and 2 shows the caption alone without moving the picture. 3, 4 and
        ' any other value leave the children where they are.
        Select Case m_TextAlign
            Case 0
                imgPicture.SetBounds(4 + offsetx, 3 + offsety, 0, 0, System.Windows.Forms.BoundsSpecified.X Or System.Windows.Forms.BoundsSpecified.Y)
                lblCaption.TextAlign = System.Drawing.ContentAlignment.TopLeft
                ' The caption starts 26 pixels in, after the 16-pixel picture at x 4 plus a gap,
                ' and is centered vertically. With w = 100 it is at x 26 and 70 wide when raised,
                ' and at x 27 and 69 wide when pushed, so its right edge stays at 96.
                lblCaption.SetBounds(16 + 10 + offsetx, h \ 2 - lblCaption.Height \ 2 + offsety, w - (16 + 10) - offsetx - 4, 0, System.Windows.Forms.BoundsSpecified.X Or System.Windows.Forms.BoundsSpecified.Y Or System.Windows.Forms.BoundsSpecified.Width)
            Case 1
                imgPicture.SetBounds(w \ 2 - 16 \ 2 + offsetx, 3 + offsety, 0, 0, System.Windows.Forms.BoundsSpecified.X Or System.Windows.Forms.BoundsSpecified.Y)
                ' lblCaptionA holds the same text. If it is wider than w - 7, centering would push
                ' the text off the left edge, so the text is left-aligned instead. For example,
                ' with w = 100, a 95-pixel text exceeds 93.
                If lblCaptionA.Width > w - 7 Then
                    lblCaption.TextAlign = System.Drawing.ContentAlignment.TopLeft
                Else
                    lblCaption.TextAlign = System.Drawing.ContentAlignment.TopCenter
                End If
                ' The caption goes below the 16-pixel picture: y is 3 + 16 + 2 = 21, plus 1 when
                ' pushed. Its width of w - 6 does not shrink with the offset.
                lblCaption.SetBounds(3 + offsetx, 3 + offsety + 16 + 2, w - 6, 0, System.Windows.Forms.BoundsSpecified.X Or System.Windows.Forms.BoundsSpecified.Y Or System.Windows.Forms.BoundsSpecified.Width)
            Case 2
                lblCaption.TextAlign = System.Drawing.ContentAlignment.TopLeft
                ' With no room kept for a picture, the caption starts at x 4 and is centered
                ' vertically as in case 0.
                lblCaption.SetBounds(4 + offsetx, h \ 2 - lblCaption.Height \ 2 + offsety, w - offsetx - 6, 0, System.Windows.Forms.BoundsSpecified.X Or System.Windows.Forms.BoundsSpecified.Y Or System.Windows.Forms.BoundsSpecified.Width)
            Case 3
            Case 4

        End Select
    End Sub
    Private Sub IButton_Resize(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Resize
    End Sub
    Private Sub PaintRaiseBorder()
        Dim w As Integer
        Dim h As Integer

        w = VB6.PixelsToTwipsX(Me.Width) \ tppx
        h = VB6.PixelsToTwipsY(Me.Height) \ tppy
    End Sub
    Private Sub PaintDownBorder()
        Dim w As Integer
        Dim h As Integer

        w = VB6.PixelsToTwipsX(Me.Width) \ tppx
        h = VB6.PixelsToTwipsY(Me.Height) \ tppy
    End Sub
    Private Sub MouseDownProc(ByRef Button As Short, ByRef Shift As Short, ByRef x As Single, ByRef y As Single)
        ' Pushes only from the raised state and only for ButtonType 0. m_BorderType is written
        ' directly, so BorderTypeChange is not raised, and the layout is redone to shift the
        ' children one pixel.
        If Button = 1 And m_BorderType = 0 And ButtonType = 0 Then
            m_BorderType = 1
            Me.IButton_Paint(Me, Nothing)
        End If

    End Sub
    Private Sub MouseUpProc(ByRef Button As Short, ByRef Shift As Short, ByRef x As Single, ByRef y As Single)
        ' The mirror of MouseDownProc. It goes back to raised only if the button is currently
        ' pushed, so a release without a matching press changes nothing.
        If Button = 1 And m_BorderType = 1 And ButtonType = 0 Then
            m_BorderType = 0
            Me.IButton_Paint(Me, Nothing)
        End If
    End Sub
    Public Sub SetToolTipText(ByRef Text As String)
        ' The tip is set on the three children but not on the control itself, so hovering the bare
        ' margin shows no tip.
        ToolTip1.SetToolTip(lblCaption, Text)
        ToolTip1.SetToolTip(lblCaptionA, Text)
        ToolTip1.SetToolTip(imgPicture, Text)
    End Sub
    ''' <summary>
    ''' The bounds and the point are all in twips, and the bounds are inclusive. A point exactly at
    ''' w still counts as inside, and negative coordinates from a release left of or above the part
    ''' fail. The Single coordinates are rounded to Integer on the call.
    ''' </summary>
    Private Function InRect(ByVal w As Integer, ByVal h As Integer, ByVal x As Integer, ByVal y As Integer) As Boolean
        ' When the test fails, InRect is never assigned, so it returns the Boolean default, False.
        If x >= 0 And y >= 0 And x <= w And y <= h Then InRect = True

    End Function
#End Region

    ''' <summary>
    ''' Each argument class below only copies its constructor values into public fields. The ByRef
    ''' parameters are read but never written, so the caller's variables stay unchanged. ProgId
    ''' gives the class a COM name.
    ''' </summary>
    <System.Runtime.InteropServices.ProgId("KeyDownEventArgs_NET.KeyDownEventArgs")> Public NotInheritable Class KeyDownEventArgs
        Inherits System.EventArgs
        Public KeyCode As Short
        Public Shift As Short
        Public Sub New(ByRef KeyCode As Short, ByRef Shift As Short)
            MyBase.New()
            Me.KeyCode = KeyCode
            Me.Shift = Shift
        End Sub
    End Class
    <System.Runtime.InteropServices.ProgId("KeyPressEventArgs_NET.KeyPressEventArgs")> Public NotInheritable Class KeyPressEventArgs
        Inherits System.EventArgs
        Public KeyAscii As Short
        Public Sub New(ByRef KeyAscii As Short)
            MyBase.New()
            Me.KeyAscii = KeyAscii
        End Sub
    End Class
    <System.Runtime.InteropServices.ProgId("KeyUpEventArgs_NET.KeyUpEventArgs")> Public NotInheritable Class KeyUpEventArgs
        Inherits System.EventArgs
        Public KeyCode As Short
        Public Shift As Short
        Public Sub New(ByRef KeyCode As Short, ByRef Shift As Short)
            MyBase.New()
            Me.KeyCode = KeyCode
            Me.Shift = Shift
        End Sub
    End Class
    <System.Runtime.InteropServices.ProgId("MouseDownEventArgs_NET.MouseDownEventArgs")> Public NotInheritable Class MouseDownEventArgs
        Inherits System.EventArgs
        Public Button As Short
        Public Shift As Short
        Public x As Single
        Public y As Single
        Public Sub New(ByRef Button As Short, ByRef Shift As Short, ByRef x As Single, ByRef y As Single)
            MyBase.New()
            Me.Button = Button
            Me.Shift = Shift
            Me.x = x
            Me.y = y
        End Sub
    End Class
    <System.Runtime.InteropServices.ProgId("MouseMoveEventArgs_NET.MouseMoveEventArgs")> Public NotInheritable Class MouseMoveEventArgs
        Inherits System.EventArgs
        Public Button As Short
        Public Shift As Short
        Public x As Single
        Public y As Single
        Public Sub New(ByRef Button As Short, ByRef Shift As Short, ByRef x As Single, ByRef y As Single)
            MyBase.New()
            Me.Button = Button
            Me.Shift = Shift
            Me.x = x
            Me.y = y
        End Sub
    End Class
    <System.Runtime.InteropServices.ProgId("MouseUpEventArgs_NET.MouseUpEventArgs")> Public NotInheritable Class MouseUpEventArgs
        Inherits System.EventArgs
        Public Button As Short
        Public Shift As Short
        Public x As Single
        Public y As Single
        Public Sub New(ByRef Button As Short, ByRef Shift As Short, ByRef x As Single, ByRef y As Single)
            MyBase.New()
            Me.Button = Button
            Me.Shift = Shift
            Me.x = x
            Me.y = y
        End Sub
    End Class
End Class
