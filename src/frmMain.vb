' Partial Windows Forms class for the main window: declares Win32 imports for screen metrics,
' window z-order and WinHelp, along with layout constants, form state fields and the
' designer-declared controls. The constructor records a shared default instance in the VB6 manner
' before building the designer controls.
Option Strict Off
Option Explicit On
Partial Friend Class frmMain
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' Called with SM_CXSCREEN (0) or SM_CYSCREEN (1), it returns the primary screen's width or
	''' height in pixels.
	''' </summary>
	Private Declare Function GetSystemMetrics Lib "user32" (ByVal nIndex As Integer) As Integer

	''' <summary>
	''' SWP_NOSIZE Or SWP_NOMOVE (1 Or 2 = 3) passed to SetWindowPos keeps the window's size and
	''' position and changes only its z-order.
	''' </summary>
	Private Const SWP_NOSIZE As Short = 1
	Private Const SWP_NOMOVE As Short = 2
	Private Const HWND_TOP As Short = 0
	''' <summary>
	''' These values go in SetWindowPos's hWndInsertAfter: -1 pins the window above non-topmost
	''' windows, -2 releases that, and 0 puts it at the top of its own group.
	''' </summary>
	Private Const HWND_TOPMOST As Short = -1
	Private Const HWND_NOTOPMOST As Short = -2
	Private Const SM_CXSCREEN As Short = 0
	Private Const SM_CYSCREEN As Short = 1

    Private Const FAMILY_MAX As Short = 9
	Private Const UNINIT_CAPTION As String = "未設定"

	''' <summary>
	''' Buttons start 3 down and are 23 tall inside a bar 30 tall, leaving 30 - 3 - 23 = 4 below
	''' each button.
	''' </summary>
	Private Const ButtonTop As Short = 3
	Private Const ButtonHeight As Short = 23

	Private Const LinkButtonWidth As Short = 160
	Private Const UserButtonWidth As Short = 80
	Private Const BarHeight As Short = 30

    Private Const HARDCODELINK_PREFIX As String = "HDLN"
    Private Const OEMLINK_PREFIX As String = "OEM"

    Public Links As Collection
	
	Private Declare Function OSWinHelp Lib "user32"  Alias "WinHelpA"(ByVal hwnd As Integer, ByVal HelpFile As String, ByVal wCommand As Short, ByRef dwData As Integer) As Short
	Private Declare Function SetWindowPos Lib "user32"  (ByVal hwnd As Integer, ByVal hWndInsertAfter As Integer, ByVal x As Integer, ByVal y As Integer, ByVal cx As Integer, ByVal cy As Integer, ByVal wFlags As Integer) As Integer

    Private HitCnt As Short
    ''' <summary>
    ''' VB upper bound 1, so the array holds two images, at indices 0 and 1.
    ''' </summary>
    Private piclist(1) As System.Drawing.Image
    Private cntFlash As Short
    Private Forms As Collection
    Private VERTICAL_GAP As Short
    Private nouser As Boolean
	
	Private UserButtonX As Short
	Private LinkButtonX As Short
	
	Private tppx As Short
	Private tppy As Short
	Private cntTimAnimation As Short

	Private BrowserCount As Integer
	Private LastCreateBrowser As Object

	Private boolJustCreateBrowser As Boolean
	Private boolKenshoMode As Boolean
	
	'設定画面
    Private mfrmSetupMain As frmSetupMain

	'リンクオブジェクト
    Private mobjLink As clsLink

    Public ToolTip1 As System.Windows.Forms.ToolTip
    Public MainMenu1 As System.Windows.Forms.MainMenu
#Region "Windows フォーム デザイナで生成されたコード "

    Private Shared m_vb6FormDefInstance As frmMain
    Private Shared m_InitializingDefInstance As Boolean
	
    Public Sub New()
        MyBase.New()
        ' Only the first qualifying instance becomes the default; later instances leave it
        ' unchanged.
        If m_vb6FormDefInstance Is Nothing Then
            If m_InitializingDefInstance Then
                m_vb6FormDefInstance = Me
            Else
                ' If the entry point or its declaring type cannot be read, the exception is
                ' swallowed, so construction continues without setting a default instance.
                Try 
                    'For the start-up form, the first instance created is the default instance.
                    If System.Reflection.Assembly.GetExecutingAssembly.EntryPoint.DeclaringType Is Me.GetType Then
                        m_vb6FormDefInstance = Me
                    End If
                Catch
                End Try
            End If
        End If
        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub
	
	
    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
        ' Components are released only on an explicit Dispose, not during finalization.
        If Disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub
	
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
	
	Public WithEvents _imgUserIcon_2 As System.Windows.Forms.PictureBox
	Public WithEvents cmdTestOpen As System.Windows.Forms.Button
	Public WithEvents cmdTestDebugInfo As System.Windows.Forms.Button
    Public WithEvents cmdTestInterpret As System.Windows.Forms.Button
    Public WithEvents cmdTestFill As System.Windows.Forms.Button
    Public WithEvents cmbTestURL As System.Windows.Forms.ComboBox
	Public WithEvents _cmdUser_0 As System.Windows.Forms.Button
	
	'フォーム定義
	Public WithEvents cmdBrowser As System.Windows.Forms.Button

    Public WithEvents cmdTestTitle As System.Windows.Forms.Button
    Public WithEvents imgMenu As System.Windows.Forms.PictureBox
    Public WithEvents lblAuto As System.Windows.Forms.Label
	Public WithEvents cmdChanceit As System.Windows.Forms.Button
	
    Public WithEvents picStatus As System.Windows.Forms.PictureBox
    Public WithEvents _picCollection_0 As System.Windows.Forms.PictureBox
    Public WithEvents _picCollection_1 As System.Windows.Forms.PictureBox
    Public WithEvents _ibnUsers_0 As melvaTec.IButton
    Public WithEvents _ibnLinks_0 As melvaTec.IButton
#End Region 
End Class
