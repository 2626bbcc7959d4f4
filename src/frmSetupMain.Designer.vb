Partial Friend Class frmSetupMain
	Inherits System.Windows.Forms.Form
#Region "Windows フォーム デザイナで生成されたコード "
	Private Shared m_vb6FormDefInstance As frmSetupMain
	Private Shared m_InitializingDefInstance As Boolean
	Private Const FAMILY_MAX As Short = 9
	Private Const YOU As String = "あなた"
	Private Const FAMILY As String = "ご家族"
	Private Const USER_TAG As String = "USER"
	Private Const ADDRESS_TAG As String = "ADDRESS"
	Private Persons(FAMILY_MAX) As clsUserInfo
	Private Addresses(FAMILY_MAX) As clsAddressInfo
	Private curTab As Short
	Private curPerson As Short
	Private curAddress As Short
	Private profilename As String
	Private fInitFrames As Boolean
	Private prvBuiltInIcon As Short
	Private IconFileEnabled As Boolean
	Private mblnOk As Boolean = False
	Private mblnRedo As Boolean
	Private mblnReadOnlyAbort As Boolean = False
	Private mblnSelfCommentChange As Boolean

	Public Sub New()
		MyBase.New()
		If m_vb6FormDefInstance Is Nothing Then
			If m_InitializingDefInstance Then
				m_vb6FormDefInstance = Me
			Else
				Try
					If System.Reflection.Assembly.GetExecutingAssembly.EntryPoint.DeclaringType Is Me.GetType Then
						m_vb6FormDefInstance = Me
					End If
				Catch
				End Try
			End If
		End If
		InitializeComponent()
		mblnOk = False
	End Sub

	Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub

	'Windows フォーム デザイナで必要です。
	Private components As System.ComponentModel.IContainer
	Public ToolTip1 As System.Windows.Forms.ToolTip
	Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents Label16 As System.Windows.Forms.Label
	Friend WithEvents Label14 As System.Windows.Forms.Label
	Friend WithEvents Label13 As System.Windows.Forms.Label
	Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents _Label5_8 As System.Windows.Forms.Label
	Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents _Label5_7 As System.Windows.Forms.Label
    Friend WithEvents _Label5_6 As System.Windows.Forms.Label
    Friend WithEvents _Label7_6 As System.Windows.Forms.Label
    Friend WithEvents _Label5_5 As System.Windows.Forms.Label
    Friend WithEvents _Label5_4 As System.Windows.Forms.Label
    Friend WithEvents _Label7_3 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents _Label7_2 As System.Windows.Forms.Label
	Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents _Label5_3 As System.Windows.Forms.Label
	Friend WithEvents _Label7_1 As System.Windows.Forms.Label
    Friend WithEvents _Label5_2 As System.Windows.Forms.Label
    Friend WithEvents _Label5_1 As System.Windows.Forms.Label
	Friend WithEvents Label9 As System.Windows.Forms.Label
	Friend WithEvents Label8 As System.Windows.Forms.Label
	Friend WithEvents _Label7_0 As System.Windows.Forms.Label
	Friend WithEvents Label6 As System.Windows.Forms.Label
	Friend WithEvents _Label5_0 As System.Windows.Forms.Label
    Public WithEvents mnuFileMRU As Microsoft.VisualBasic.Compatibility.VB6.MenuItemArray
    Friend WithEvents Label4 As System.Windows.Forms.Label
	Friend WithEvents Label3 As System.Windows.Forms.Label
	Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Line2 As System.Windows.Forms.Label
    Friend WithEvents Line1 As System.Windows.Forms.Label
    Friend WithEvents _frames_2 As System.Windows.Forms.GroupBox
    Friend WithEvents _Label7_10 As System.Windows.Forms.Label
    Friend WithEvents _Label7_9 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents txtComment1 As System.Windows.Forms.TextBox
    Friend WithEvents txtComment2 As System.Windows.Forms.TextBox
    Friend WithEvents txtComment3 As System.Windows.Forms.TextBox
    Friend WithEvents txtComment4 As System.Windows.Forms.TextBox
    Friend WithEvents txtComment5 As System.Windows.Forms.TextBox
    Friend WithEvents txtComment10 As System.Windows.Forms.TextBox
    Friend WithEvents txtComment9 As System.Windows.Forms.TextBox
    Friend WithEvents txtComment8 As System.Windows.Forms.TextBox
    Friend WithEvents txtComment7 As System.Windows.Forms.TextBox
    Friend WithEvents txtComment6 As System.Windows.Forms.TextBox
    Friend WithEvents cmbMEmail2 As System.Windows.Forms.ComboBox
    Friend WithEvents lstComments As System.Windows.Forms.ListBox
    Friend WithEvents txtSelectedComment As System.Windows.Forms.TextBox
    Public WithEvents cmdOK As System.Windows.Forms.Button
    Public WithEvents _cmdTab_2 As System.Windows.Forms.Button
    Public WithEvents _cmdTab_1 As System.Windows.Forms.Button
    Public WithEvents txtInput As System.Windows.Forms.TextBox
    Public WithEvents lstValues As System.Windows.Forms.ListBox
    Public WithEvents _frames_3 As System.Windows.Forms.GroupBox
    Public WithEvents cmdCancel As System.Windows.Forms.Button
    Public WithEvents Label5 As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
    Public WithEvents Label7 As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
    Public WithEvents cmdTab As Microsoft.VisualBasic.Compatibility.VB6.ButtonArray
    Public WithEvents frames As Microsoft.VisualBasic.Compatibility.VB6.GroupBoxArray
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Public WithEvents optIcon As Microsoft.VisualBasic.Compatibility.VB6.RadioButtonArray
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Public WithEvents _frames_1 As System.Windows.Forms.GroupBox
    Friend WithEvents fraUserIcon As System.Windows.Forms.GroupBox
    Friend WithEvents _optIcon_0 As System.Windows.Forms.RadioButton
    Friend WithEvents _optIcon_1 As System.Windows.Forms.RadioButton
    Friend WithEvents _Label7_12 As System.Windows.Forms.Label
    Friend WithEvents _Label7_11 As System.Windows.Forms.Label
#End Region 
End Class
