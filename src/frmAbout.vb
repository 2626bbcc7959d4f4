Option Strict Off
Option Explicit On

''' <summary>
''' Version dialog: the program's name and its file version, closed by OK.
''' </summary>
Friend Class frmAbout
	Inherits System.Windows.Forms.Form
#Region "Upgrade Support "
	''' <summary>
	''' Shows a fixed-size version dialog whose controls are built in the constructor, not by a
	''' designer. DefInstance hands out one shared form, rebuilding it on demand. The OK button
	''' carries DialogResult.OK and is the accept button, so clicking it or pressing Enter ends a
	''' modal ShowDialog.
	''' </summary>
	Private Shared m_vb6FormDefInstance As frmAbout
	Public Shared Property DefInstance() As frmAbout
		Get
			' A form that was closed and disposed cannot be shown again, so a fresh one replaces
			' it.
			If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
				m_vb6FormDefInstance = New frmAbout()
			End If
			DefInstance = m_vb6FormDefInstance
		End Get
		Set(ByVal Value As frmAbout)
			m_vb6FormDefInstance = Value
		End Set
	End Property
#End Region
	Friend WithEvents lblVersion As System.Windows.Forms.Label
	Friend WithEvents cmdOK As System.Windows.Forms.Button

	Public Sub New()
		MyBase.New()
		lblVersion = New System.Windows.Forms.Label
		cmdOK = New System.Windows.Forms.Button
		lblVersion.SetBounds(16, 16, 240, 40)
		lblVersion.Text = "melvaTec" & vbCrLf & "バージョン " & New clsVersion().ToString()
		' The button is centred in the 272-pixel client width: (272 - 80) / 2 = 96.
		cmdOK.SetBounds(96, 64, 80, 24)
		cmdOK.Text = "OK"
		cmdOK.DialogResult = System.Windows.Forms.DialogResult.OK
		Me.Text = "バージョン情報"
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
		Me.ClientSize = New System.Drawing.Size(272, 100)
		Me.AcceptButton = cmdOK
		Me.Controls.Add(lblVersion)
		Me.Controls.Add(cmdOK)
	End Sub
End Class
