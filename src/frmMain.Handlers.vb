' Event handlers for a toolbar-style main form that drives external browser windows. User buttons
' fill the current browser's page with stored user data, link buttons open links and navigate, and
' a right-click menu adds favorites and changes settings. The active browser is reached through
' the WithEvents field curForm, and shell windows are enumerated through objShellWindows, which
' Load creates and Closed releases. Much state lives in shared globals such as gblnExpert,
' gblnNoHeader, Users, Links and registry values, so handlers read these rather than taking
' arguments. Option Strict Off allows the late-bound calls here, such as reading hwnd from shell
' window items, and many handlers use On Error Resume Next, so failures are skipped instead of
' raised.
Option Strict Off
Option Explicit On
Imports Microsoft.VisualBasic.Compatibility
Partial Friend Class frmMain
	Inherits System.Windows.Forms.Form
#Region "Upgrade Support "
	''' <summary>
	''' Lazily supplies one shared instance of the form: a new one is built when none exists or the
	''' last one was disposed, so callers never get a disposed form back. m_InitializingDefInstance
	''' is True only around that New call. The setter replaces the stored reference and does nothing
	''' to the previous form.
	''' </summary>
	Public Shared Property DefInstance() As frmMain
		Get
			If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
				m_InitializingDefInstance = True
				m_vb6FormDefInstance = New frmMain()
				m_InitializingDefInstance = False
			End If
			Return m_vb6FormDefInstance
		End Get
		Set(ByVal Value As frmMain)
			m_vb6FormDefInstance = Value
		End Set
	End Property
#End Region 
	''' <summary>
	''' The browser wrapper that the toolbar currently acts on. WithEvents lets this form handle its
	''' AccessDeny, NoHit and OnBeforeNavigate events, and several handlers exit early when it is
	''' Nothing.
	''' </summary>
	Dim WithEvents curForm As clsInputForm
	
	''' <summary>
	''' Shell window collection searched by mobjGetBrowserByHwnd. It is created in frmMain_Load and
	''' set to Nothing in frmMain_Closed.
	''' </summary>
	Public WithEvents objShellWindows As SHDocVw.ShellWindows

    ''' <summary>
    ''' Walks the shell windows and returns the first item whose hwnd equals vlngHwnd, or Nothing
    ''' when none matches. Errors are ignored, so if objShellWindows is Nothing the Count read
    ''' fails, lngNumberOf stays 0 and the loop never runs.
    ''' </summary>
    Friend Function mobjGetBrowserByHwnd(ByVal vlngHwnd As Integer) As Object
        Dim lngNumberOf As Integer
        Dim i As Integer
        Dim tmpObj As Object
        On Error Resume Next
        lngNumberOf = objShellWindows.Count

        ' Items are indexed from zero: with 3 windows the loop checks items 0, 1 and 2.
        For i = 0 To lngNumberOf - 1
            ' Cleared first so that a failed Item call leaves Nothing here instead of the previous
            ' window, which would otherwise be compared a second time.
            tmpObj = Nothing
            tmpObj = objShellWindows.Item(i)

            If Not tmpObj Is Nothing Then
                If tmpObj.hwnd = vlngHwnd Then
                    mobjGetBrowserByHwnd = tmpObj
                    Exit Function
                End If
            End If
        Next
    End Function
	Private Sub cmbTestURL_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbTestURL.TextChanged
		
	End Sub
	
	Private Sub cmbTestURL_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbTestURL.SelectedIndexChanged
		
	End Sub
	
	Private Sub cmdTestFill_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdTestFill.Click
		If curForm Is Nothing Then Exit Sub
		curForm.Fill(Nothing)
	End Sub
	
	Private Sub cmdTestInterpret_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdTestInterpret.Click
		'UPGRADE_NOTE: プロジェクトまたはコントロールのデータにアクセスするコードが含まれています。詳細は、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6BA9B8D2-2A32-4B6E-8D36-44949974A5B4"' をクリックしてください。
		On Error Resume Next
	End Sub
	
	Private Sub cmdTestOpen_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdTestOpen.Click
		' The label is set before the Nothing check, so it changes even when there is no current
		' browser.
		lblTimer.Text = "True"
		
		If curForm Is Nothing Then Exit Sub
		' Hands the text typed or picked in the combo to the current browser through its URL
		' property.
		curForm.URL() = cmbTestURL.Text
	End Sub
	
	Private Sub cmdTestTitle_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdTestTitle.Click
		'UPGRADE_NOTE: プロジェクトまたはコントロールのデータにアクセスするコードが含まれています。詳細は、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6BA9B8D2-2A32-4B6E-8D36-44949974A5B4"' をクリックしてください。
		On Error Resume Next
		' With no current form this statement raises an error that On Error Resume Next swallows,
		' so no message box appears.
		MsgBox(curForm.URL)
	End Sub
	
	Private Sub cmdUser_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdUser.Click
		Dim Index As Short = cmdUser.GetIndex(eventSender)
		
		'UPGRADE_NOTE: プロジェクトまたはコントロールのデータにアクセスするコードが含まれています。詳細は、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6BA9B8D2-2A32-4B6E-8D36-44949974A5B4"' をクリックしてください。
		On Error Resume Next
		' Stops before Users is touched when no user has been set up; the message asks the user to
		' right-click and open user setup.
		If nouser Then
			MsgBox("設定がされていません。右クリックしてユーザ設定をして下さい")
			Exit Sub
		End If
		
		' Button 0 fills with whatever curForm already holds. Other buttons swap in user Index +
		' 1, fill, and then restore user 1, so the first user stays the default. For example,
		' Index 2 fills with Users.Item(3) and then resets UserInfo to Users.Item(1).
		Select Case Index
			Case 0
				curForm.Fill(Nothing)
			Case Else
				curForm.UserInfo = Users.Item(Index + 1)
				curForm.Fill(Nothing)
				curForm.UserInfo = Users.Item(1)
		End Select
	End Sub
	
	Private Sub curForm_AccessDeny() Handles curForm.AccessDeny
		
	End Sub
	
	Public Sub curForm_NoHit() Handles curForm.NoHit
		' On a NoHit event from the current browser, its status bar is updated through
		' ModifyBrowserStatusBar.
		Call ModifyBrowserStatusBar(curForm)
	End Sub
	
	Private Sub curForm_OnBeforeNavigate() Handles curForm.OnBeforeNavigate
		
		
	End Sub
	
	Private Sub frmMain_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		Dim a As Boolean
        a = True
		'UPGRADE_NOTE: プロジェクトまたはコントロールのデータにアクセスするコードが含まれています。詳細は、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6BA9B8D2-2A32-4B6E-8D36-44949974A5B4"' をクリックしてください。
		On Error Resume Next
		
		'UPGRADE_NOTE: プロジェクトまたはコントロールのデータにアクセスするコードが含まれています。詳細は、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6BA9B8D2-2A32-4B6E-8D36-44949974A5B4"' をクリックしてください。
		On Error Resume Next
		
		Dim CPamode As Integer
		' The stored value defaults to "0" when the registry entry is absent, and CInt turns it
		' into the mode number.
		CPamode = CInt(GetRegData("ControlPanelMode", "0"))
        ' The menu starts checked when the stored mode is not 0, as mnuControlPanel_Click leaves it.
        mnuControlPanel.Checked = (CPamode <> 0)
        Call SetFormFont(Me)
		
		' Expert mode additionally exposes the history menu.
		If gblnExpert Then
			' Debug Mode only
			mnuHist.Visible = True
		End If
		
		' Twips-per-pixel factors are cached here because frmMain_Paint uses tppy to turn pixel
		' offsets into twips.
		tppx = VB6.TwipsPerPixelX
		tppy = VB6.TwipsPerPixelY
		' The mode is switched on at every start regardless of its last state, with the check mark
		' and caption matching the On state that mnuKenshoMode_Click sets.
		boolKenshoMode = True
		mnuKenshoMode.Checked = True
		mnuKenshoMode.Text = "メルマガモード On"
		
		imgStatus.Image = imgBar.Image
		Call LoadResStrings(Me)
		
		' In hidden-bar mode the form is hidden and shrunk to a one-twip size at the top-left
		' corner.
		If gblnHideBar Then
			Me.Hide()
			Me.SetBounds(0, 0, VB6.TwipsToPixelsX(1), VB6.TwipsToPixelsY(1))
		End If
		
		Call InitUser()
		
        Call PlaceControls()

		' Created before GetAllWindows is called and before mobjGetBrowserByHwnd can read its
		' Count.
		objShellWindows = New SHDocVw.ShellWindows
		
		Call GetAllWindows()
		
		' a was set True above, so this branch runs on every load: the main form hides and a new
		' frmFloatMain, stored in gfrmFloatMain, is shown in its place.
		If gblnHideBar Or a Then
			Me.Hide()
            gfrmFloatMain = New frmFloatMain
            gfrmFloatMain.Show()
		End If
	End Sub
	
	Private Sub frmMain_MouseUp(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Me.MouseUp
		' Converts .NET button flags to VB6 numbers: MouseButtons.Right is &H200000, and &H200000
		' \ &H100000 = 2, which equals RightButton; the left button gives 1.
		Dim Button As Short = eventArgs.Button \ &H100000
		' Modifier keys are scaled the same way: Keys.Shift &H10000 gives 1, Control &H20000 gives
		' 2, and both together give 3.
		Dim Shift As Short = System.Windows.Forms.Control.ModifierKeys \ &H10000
        Dim X As Single = VB6.PixelsToTwipsX(eventArgs.X)
        Dim Y As Single = VB6.PixelsToTwipsY(eventArgs.Y)

        ' A right-click shows the full menu, making visible again the URL items that ShowRightMenu
        ' hides. The add items are enabled only when a current browser exists.
        If Button = VB6.MouseButtonConstants.RightButton Then
            mnuAddURL.Visible = True
            mnuAddFavorites.Visible = True
            mnuEditURL.Visible = True
            mnuRightSep1.Visible = True

            mnuAddURL.Enabled = False
            mnuAddFavorites.Enabled = False

            If Not curForm Is Nothing Then
                If Not curForm.Browser Is Nothing Then
                    mnuAddURL.Enabled = True
                    mnuAddFavorites.Enabled = True
                End If
            End If
            'UPGRADE_WARNING: オブジェクト mnuRight.PopupMenu メソッドの優先順位を解決できませんでした。'ms-help://MS.VSCC.v90/DFCT/redirect.htm?keyword="6BA9B8D2"' をクリックしてください。
            mnuRight.Visible = True
        End If
    End Sub

    ''' <summary>
    ''' Shows the right-click menu in its short form by hiding the URL, favorites and separator
    ''' items; frmMain_MouseUp makes them visible again.
    ''' </summary>
    Sub ShowRightMenu()

        On Error Resume Next

        mnuAddURL.Visible = False
        mnuAddFavorites.Visible = False
        mnuEditURL.Visible = False
        mnuRightSep1.Visible = False

        'UPGRADE_WARNING: オブジェクト mnuRight.PopupMenu メソッドの優先順位を解決できませんでした。'ms-help://MS.VSCC.v90/DFCT/redirect.htm?keyword="6BA9B8D2"' をクリックしてください。
        mnuRight.Visible = True

    End Sub

    Private Sub frmMain_Paint(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        ' Draws the separators 3 pixels below the top and up to 5 pixels above the bottom, in
        ' twips. For example, with tppy = 15 and a height of 600 twips, it passes 45 and 600 - 75
        ' = 525.
        Call DrawVSeparater(UserButtonX, tppy * 3, VB6.PixelsToTwipsY(Me.Height) - tppy * 5)
        Call DrawVSeparater(LinkButtonX, tppy * 3, VB6.PixelsToTwipsY(Me.Height) - tppy * 5)
    End Sub
	
	Private Sub frmMain_Resize(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Resize

        If VB6.PixelsToTwipsX(Me.Left) <> 0 Or VB6.PixelsToTwipsY(Me.Top) <> 0 Then
            'UPGRADE_ISSUE: オブジェクト Left には既定メンバが含まれます。詳細は、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="92AFAD7E-D20D-4B00-8864-C654B37F055F"' をクリックしてください。
        End If

        ' Layout is recomputed on every size change.
        Call PlaceControls()

    End Sub

    Private Sub frmMain_Closed(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles Me.Closed
        ' 終了時にShellWindowsオブジェクトを消去する
        'UPGRADE_NOTE: プロジェクトまたはコントロールのデータにアクセスするコードが含まれています。詳細は、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6BA9B8D2-2A32-4B6E-8D36-44949974A5B4"' をクリックしてください。
        On Error Resume Next
        'UPGRADE_NOTE: オブジェクト objShellWindows をガベージ コレクトするナルを設定しました。詳細は、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6E35BFF6-CD74-4B09-9689-3E1A43DF8969"' をクリックしてください。
        objShellWindows = Nothing
    End Sub

    Private Sub ibnLinks_Click(ByVal Sender As Object, ByVal e As System.EventArgs) Handles ibnLinks.Click
        Dim Index As Short = ibnLinks.GetIndex(Sender)

        ' The control-array index of the clicked link button selects the entry in Links.
        Call LinkButtonClick(Index)
    End Sub

    ''' <summary>
    ''' Builds or fetches the link for Index, opens a browser for it through AddBrowser and then
    ''' navigates. A negative Index means the link comes from the command line rather than from
    ''' Links.
    ''' </summary>
    Private Sub LinkButtonClick(ByVal Index As Object)

        Dim tmpURL As String
        Dim i As Object
        Dim FrameURL As String
        Dim HeaderURL As String
        Dim FirstPageURL As String
        Dim CurLink As clsLink
        Dim tmpLink As clsLink
        Dim MsgString As String

        'UPGRADE_NOTE: プロジェクトまたはコントロールのデータにアクセスするコードが含まれています。詳細は、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6BA9B8D2-2A32-4B6E-8D36-44949974A5B4"' をクリックしてください。
        On Error Resume Next

        If Index < 0 Then
            CurLink = New clsLink
            ' Expert mode takes the first page and the frame and header pages from helper
            ' functions, and gblnNoHeader sets both no-header flags.
            If gblnExpert Then
                FirstPageURL = gstrGetFirstPageURL()
                FrameURL = gstrGetExpertFrameURL()
                HeaderURL = gstrGetExpertHeaderURL()
                With CurLink
                    .InputMode = GetCommandLineInputMode
                    .URL = FirstPageURL
                    .FrameURL = FrameURL
                    .HeaderURL = HeaderURL
                    If gblnNoHeader Then
                        .ChildNoHeaderFlag = True
                        .NoHeaderFlag = True
                    End If
                End With
            Else
                ' Outside expert mode, the command-line link is given fixed frame and header
                ' pages.
                With CurLink
                    .InputMode = GetCommandLineInputMode
                    .URL = GetCommandLineURL
                    .FrameURL = "http://members.example/~member01/aibar/control02/index.htm"
                    .HeaderURL = "http://members.example/~member01/aibar/control02/header.htm"
                End With
            End If
        Else
            'UPGRADE_WARNING: Links のコレクションの既定のメンバへのアクセスは論理的に行われませんでした。詳細については、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6BA9B8D2-2A32-4B6E-8D36-44949974A5B4"' をクリックしてください。
            CurLink = Links.Item(Index)
            If gblnExpert Then
                FrameURL = gstrGetExpertFrameURL()
                HeaderURL = gstrGetExpertHeaderURL()
                With CurLink
                    .FrameURL = FrameURL
                    .HeaderURL = HeaderURL
                    If gblnNoHeader Then
                        .ChildNoHeaderFlag = True
                        .NoHeaderFlag = True
                    End If
                End With
            End If
        End If

        Select Case CurLink.InputMode
            Case clsLink.InputModes.autoinput
                If Not ibnUsers.Item(0).Visible And False Then
                    MsgString = "ユーザ設定がされていないか、ユーザボタンが表示されていません。"
                    MsgString = MsgString & vbCr & "ユーザ設定をしないと自動入力できません。"
                    MsgString = MsgString & vbCr & vbCr & "ユーザ設定をしますか？"
                    'UPGRADE_WARNING: オブジェクト i の既定プロパティを解決できませんでした。'ms-help://MS.VSCC.v90/DFCT/redirect.htm?keyword="6BA9B8D2"' をクリックしてください。
                    i = MsgBox(MsgString, MsgBoxStyle.OkCancel)
                    If i = MsgBoxResult.Ok Then
                        Call frmSetupMain.DefInstance.Show()
                        Exit Sub
                    End If
                End If
        End Select

        ' AddBrowser runs before any navigation through curForm below.
        Call AddBrowser(CurLink, False)

        tmpURL = CurLink.URL
        tmpLink = CurLink

        ' An autoinput link with headers allowed navigates to its FrameURL and passes the target
        ' URL as the fourth argument. Any other case, including gblnNoHeader being set, assigns
        ' the target URL directly.
        If tmpLink.InputMode = clsLink.InputModes.autoinput And Not gblnNoHeader Then
            Call curForm.Navigate(tmpLink.FrameURL, 0, "", tmpURL)
        Else
            curForm.URL = tmpURL
        End If
        tmpLink = Nothing
    End Sub

    ''' <summary>
    ''' Enables the add items by the same rule as the other menu handlers but leaves Visible alone,
    ''' so the menu keeps whichever layout MouseUp or ShowRightMenu last set.
    ''' </summary>
    Private Sub ibnLinks_RightMenu(ByVal Sender As Object, ByVal e As EventArgs) Handles ibnLinks.RightMenu
        Dim Index As Short = ibnLinks.GetIndex(Sender)

        mnuAddURL.Enabled = False
        mnuAddFavorites.Enabled = False
        If Not curForm Is Nothing Then
            If Not curForm.Browser Is Nothing Then
                mnuAddURL.Enabled = True
                mnuAddFavorites.Enabled = True
            End If
        End If
        'UPGRADE_WARNING: オブジェクト mnuRight.PopupMenu メソッドの優先順位を解決できませんでした。'ms-help://MS.VSCC.v90/DFCT/redirect.htm?keyword="6BA9B8D2"' をクリックしてください。
        mnuRight.Visible = True
    End Sub

    Sub ibnUsers_Click(ByVal Sender As Object, ByVal e As System.EventArgs) Handles ibnUsers.Click
        Dim Index As Short = ibnUsers.GetIndex(Sender)

        Call subUsersClick(Index)
    End Sub

    ''' <summary>
    ''' Forwards text to the current browser; it does nothing when there is no current form, and any
    ''' exception from SendString is discarded.
    ''' </summary>
    Sub gsubSendStringToCurrentBrowser(ByVal vstrText As String)
        'UPGRADE_NOTE: Try/Catch を含む新しいプロジェクトが作成されました。詳細は、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="A9E4979A-37FA-4718-9994-97DD76ED70A7"' をクリックしてください。
        Try
            If curForm Is Nothing Then
                Exit Sub
            End If
            Call curForm.SendString(vstrText)
            'UPGRADE_NOTE: Catch 句が更新されました。詳細は、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="A9E4979A-37FA-4718-9994-97DD76ED70A7"' をクリックしてください。
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Makes user Index + 1 the current form's user and fills the page with that user's data.
    ''' </summary>
    Sub subUsersClick(ByVal Index As Long)

        'UPGRADE_NOTE: プロジェクトまたはコントロールのデータにアクセスするコードが含まれています。詳細は、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6BA9B8D2-2A32-4B6E-8D36-44949974A5B4"' をクリックしてください。
        On Error Resume Next


        If nouser Then
            MsgBox("設定がされていません。メニューからユーザ設定をして下さい")
            Exit Sub
        End If

        If curForm Is Nothing Then
            Exit Sub
        End If

        ' Both branches act the same way, because for Index 0 Users.Item(1) is Users.Item(Index +
        ' 1). For example, Index 3 uses Users.Item(4). Unlike cmdUser_Click, the chosen user stays
        ' as UserInfo afterwards.
        Select Case Index
            Case 0
                curForm.UserInfo = Users.Item(Index + 1)
                'UPGRADE_WARNING: コレクション Users の既定のメンバーの解決に時間がかかる可能性があります。'ms-help://MS.VSCC.v90/DFCT/redirect.htm?keyword="6BA9B8D2"' をクリックしてください。
                curForm.Fill(Users.Item(1))
            Case Else
                curForm.UserInfo = Users.Item(Index + 1)
                'UPGRADE_WARNING: コレクション Users の既定のメンバーの解決に時間がかかる可能性があります。'ms-help://MS.VSCC.v90/DFCT/redirect.htm?keyword="6BA9B8D2"' をクリックしてください。
                curForm.Fill(Users.Item(Index + 1))
        End Select
    End Sub

    ''' <summary>
    ''' The menu image opens the same right-click menu, with the same rule for enabling the add
    ''' items.
    ''' </summary>
    Private Sub imgMenu_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles imgMenu.Click

        mnuAddURL.Enabled = False
        mnuAddFavorites.Enabled = False
        If Not curForm Is Nothing Then
            If Not curForm.Browser Is Nothing Then
                mnuAddURL.Enabled = True
                mnuAddFavorites.Enabled = True
            End If
        End If
        'UPGRADE_WARNING: オブジェクト mnuRight.PopupMenu メソッドの優先順位を解決できませんでした。'ms-help://MS.VSCC.v90/DFCT/redirect.htm?keyword="6BA9B8D2"' をクリックしてください。
        mnuRight.Visible = True
    End Sub

    Private Sub imgStatus_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles imgStatus.Click

        'UPGRADE_NOTE: プロジェクトまたはコントロールのデータにアクセスするコードが含まれています。詳細は、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6BA9B8D2-2A32-4B6E-8D36-44949974A5B4"' をクリックしてください。
        On Error Resume Next
        Call RaiseCurrentBrowser()
    End Sub

    Private Sub imgStatus_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles imgStatus.DoubleClick

    End Sub

    Private Sub lblAuto_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lblAuto.Click
        ' Flips the shared auto flag; nothing on screen is updated here.
        gblnAuto = Not gblnAuto
    End Sub
    ''' <summary>
    ''' Opening this item runs the same code as clicking it, and every _Popup handler below forwards
    ''' to its _Click handler in the same way.
    ''' </summary>
    Public Sub mnuAddFavorites_Popup(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles mnuAddFavorites.Popup
        Call mnuAddFavorites_Click(eventSender, eventArgs)
    End Sub
    ''' <summary>
    ''' Adds the current page, or the destination of an autoinput link, to the favorites. Any error
    ''' jumps to ErrorHandler, which ends the handler silently.
    ''' </summary>
    Public Sub mnuAddFavorites_Click(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles mnuAddFavorites.Click
        'UPGRADE_NOTE: Name は Name_Renamed にアップグレードされました。 '
        Dim Name_Renamed As String
        Dim URL As String
        Dim tmp As SHDocVw.WebBrowser_V1

        On Error GoTo ErrorHandler

        'UPGRADE_WARNING: オブジェクト TypeName() の既定プロパティを解決できませんでした。'ms-help://MS.VSCC.v90/DFCT/redirect.htm?keyword="6BA9B8D2"' をクリックしてください。
        If TypeName(curForm.Browser.Document) = "IShellFolderViewDual" Then
            Exit Sub
        End If

        Call RaiseCurrentBrowser()

        'UPGRADE_WARNING: オブジェクト curForm.Link.InputMode の既定プロパティを解決できませんでした。'ms-help://MS.VSCC.v90/DFCT/redirect.htm?keyword="6BA9B8D2"' をクリックしてください。
        If curForm.Link.InputMode = clsLink.InputModes.autoinput Then
            'UPGRADE_WARNING: オブジェクト curForm.Link.Browser の既定のプロパティを解決できませんでした。詳細については、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6BA9B8D2-2A32-4B6E-8D36-44949974A5B4"' をクリックしてください。
            tmp = curForm.Browser
            Name_Renamed = curForm.DestName
            URL = curForm.DestURL
            ' The fallback applies only when both are empty: with DestName "" and DestURL "", the
            ' browser's location name and URL are used. If only one of them is empty, that value
            ' is kept as it is.
            If Name_Renamed = "" And URL = "" Then
                Name_Renamed = curForm.Browser.LocationName
                URL = curForm.Browser.LocationURL
            End If
            tmp = Nothing
        Else
            tmp = curForm.Browser
            Name_Renamed = tmp.LocationName
            URL = tmp.LocationURL
            tmp = Nothing
        End If

        ' The favorite is added when at least one of the name or the URL is non-empty.
        If Name_Renamed <> "" Or URL <> "" Then
            Call prvAddFavorites(URL, Name_Renamed)
        End If
        Exit Sub

ErrorHandler:
    End Sub
    Public Sub mnuClickTest_Popup(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles mnuClickTest.Popup
        Call mnuClickTest_Click(eventSender, eventArgs)
    End Sub
    Public Sub mnuClickTest_Click(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles mnuClickTest.Click
        Dim objHTMLDocument As Object

        'UPGRADE_WARNING: オブジェクト curForm.Browser.Document の既定プロパティを解決できませんでした。'ms-help://MS.VSCC.v90/DFCT/redirect.htm?keyword="6BA9B8D2"' をクリックしてください。
        'UPGRADE_WARNING: オブジェクト objHTMLDocument をオブジェクト winapi.RefreshDoc(curForm.Browser.Document) に設定します。'ms-help://MS.VSCC.v90/DFCT/redirect.htm?keyword="6BA9B8D2"' をクリックしてください。
        If curForm Is Nothing Then Exit Sub
        ' The current browser's document goes through winapi.RefreshDoc, and the result is kept
        ' only in this local variable.
        objHTMLDocument = winapi.RefreshDoc(curForm.Browser.Document)

    End Sub
    Public Sub mnuClipboard_Popup(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles mnuClipboard.Popup
        Call mnuClipboard_Click(eventSender, eventArgs)
    End Sub
    Public Sub mnuClipboard_Click(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles mnuClipboard.Click
    End Sub
    Public Sub mnuControlPanel_Popup(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles mnuControlPanel.Popup
        Call mnuControlPanel_Click(eventSender, eventArgs)
    End Sub
    ''' <summary>
    ''' Toggles the stored control panel mode between 0 and 1; frmMain_Load reads it, so the change
    ''' applies from the next start.
    ''' </summary>
    Public Sub mnuControlPanel_Click(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles mnuControlPanel.Click
        Dim tmp As Integer

        'UPGRADE_NOTE: プロジェクトまたはコントロールのデータにアクセスするコードが含まれています。詳細は、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6BA9B8D2-2A32-4B6E-8D36-44949974A5B4"' をクリックしてください。
        On Error Resume Next

        tmp = CInt(GetRegData("ControlPanelMode", "0"))

        ' Any non-zero value counts as on, so a stored 2 becomes 0.
        If tmp = 0 Then
            tmp = 1
        Else
            tmp = 0
        End If
        Call SetRegData("ControlPanelMode", CStr(tmp))

        mnuControlPanel.Checked = (tmp <> 0)
        MsgBox("次回の起動時より有効となります。")
    End Sub
    Public Sub mnuExit_Popup(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles mnuExit.Popup
        Call mnuExit_Click(eventSender, eventArgs)
    End Sub
    Public Sub mnuExit_Click(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles mnuExit.Click
        Dim Index As Short

        For Index = cmdUser.UBound To 1 Step -1
        Next Index
        ' Close runs first so that frmMain_Closed releases objShellWindows, and End then stops the
        ' whole program.
        Me.Close()
        End
    End Sub
    Public Sub mnuHelpAbout_Popup(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles mnuHelpAbout.Popup
        Call mnuHelpAbout_Click(eventSender, eventArgs)
    End Sub
    Public Sub mnuHelpAbout_Click(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles mnuHelpAbout.Click

    End Sub
    Public Sub mnuHelpSearchForHelpOn_Popup(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles mnuHelpSearchForHelpOn.Popup
        Call mnuHelpSearchForHelpOn_Click(eventSender, eventArgs)
    End Sub
    Public Sub mnuHelpSearchForHelpOn_Click(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles mnuHelpSearchForHelpOn.Click
        Dim lngResult As Short
        Dim lngReserved As Integer
        Dim _lngAppHwnd As Integer

        'UPGRADE_NOTE: プロジェクトまたはコントロールのデータにアクセスするコードが含まれています。詳細は、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6BA9B8D2-2A32-4B6E-8D36-44949974A5B4"' をクリックしてください。
        On Error Resume Next

        ' The form's window handle is passed as the owner of the help window.
        _lngAppHwnd = Me.Handle.ToInt32

        lngReserved = 0
        lngResult = OSWinHelp(_lngAppHwnd, "aibar.hlp", _
                          261, lngReserved)

        ' The error check works because On Error Resume Next lets the call fail without leaving
        ' the handler, so any failure is shown to the user.
        If Err.Number <> 0 Then
            MsgBox(Err.Description)
        End If

    End Sub
    Public Sub mnuKensho_Popup(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles mnuKensho.Popup
        Call mnuKensho_Click(eventSender, eventArgs)
    End Sub
    Public Sub mnuKensho_Click(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles mnuKensho.Click
        'UPGRADE_NOTE: プロジェクトまたはコントロールのデータにアクセスするコードが含まれています。詳細は、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6BA9B8D2-2A32-4B6E-8D36-44949974A5B4"' をクリックしてください。
        On Error Resume Next
    End Sub
    Public Sub mnuKenshoMode_Popup(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles mnuKenshoMode.Popup
        Call mnuKenshoMode_Click(eventSender, eventArgs)
    End Sub
    Public Sub mnuKenshoMode_Click(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles mnuKenshoMode.Click
        ' The flag, check mark and caption are kept in step, starting from the On state that
        ' frmMain_Load sets.
        boolKenshoMode = Not boolKenshoMode
        mnuKenshoMode.Checked = boolKenshoMode
        If boolKenshoMode Then
            mnuKenshoMode.Text = "メルマガモード On"
        Else
            mnuKenshoMode.Text = "メルマガモード Off"
        End If
    End Sub
    Public Sub mnuNewHelp_Popup(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles mnuNewHelp.Popup
        Call mnuNewHelp_Click(eventSender, eventArgs)
    End Sub
    Public Sub mnuNewHelp_Click(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles mnuNewHelp.Click
        Call ShowHelp()
    End Sub
    Public Sub mnuNextUser_Popup(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles mnuNextUser.Popup
        Call mnuNextUser_Click(eventSender, eventArgs)
    End Sub
    Public Sub mnuNextUser_Click(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles mnuNextUser.Click
        ' Moving on to the next user is left entirely to the current form.
        If curForm Is Nothing Then Exit Sub
        curForm.FillNextUser()
    End Sub
    'UPGRADE_NOTE: Name は Name_Renamed にアップグレードされました。 '
    Private Sub prvAddFavorites(ByRef URL As String, ByRef Name_Renamed As String)
        Dim prvobjShellUIHelper As SHDocVw.ShellUIHelper
        Dim A As Object

        'UPGRADE_NOTE: プロジェクトまたはコントロールのデータにアクセスするコードが含まれています。詳細は、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6BA9B8D2-2A32-4B6E-8D36-44949974A5B4"' をクリックしてください。
        On Error Resume Next

        ' AddFavorite takes the title as an Object passed by reference, so the name goes through A
        ' and is copied back into the caller's ByRef argument.
        prvobjShellUIHelper = New SHDocVw.ShellUIHelper

        A = Name_Renamed
        prvobjShellUIHelper.AddFavorite(URL, A)
        Name_Renamed = A
    End Sub
    Public Sub mnuParameter_Popup(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles mnuParameter.Popup
        Call mnuParameter_Click(eventSender, eventArgs)
    End Sub
    ''' <summary>
    ''' Prompts for two positive whole numbers and stores them in glngDoEventsCount and
    ''' glngWaitTime. An empty answer, for example from Cancel, stops without changing the remaining
    ''' value.
    ''' </summary>
    Public Sub mnuParameter_Click(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles mnuParameter.Click
        Dim tmpParameter As String
        Dim tmpVal As Integer
        ' The prompt is prefilled with the current value, so pressing OK keeps that value.
        tmpParameter = InputBox("ﾊﾟﾗﾒｰﾀ1を入力してください。", , glngDoEventsCount)
        If tmpParameter = "" Then Exit Sub

        If Not IsNumeric(tmpParameter) Then
            MsgBox("数値を入力してください。")
            Exit Sub
        End If

        tmpVal = CInt(tmpParameter)
        ' CInt rounds before this check, so "2.6" is accepted as 3 while "0.3" becomes 0 and is
        ' rejected.
        If tmpVal <= 0 Then
            MsgBox("正の数値を入力してください。")
            Exit Sub
        End If

        ' The first value is stored before the second prompt, so entering 10 and then cancelling
        ' leaves glngDoEventsCount at 10 with glngWaitTime unchanged.
        glngDoEventsCount = tmpVal

        tmpParameter = InputBox("ﾊﾟﾗﾒｰﾀ2を入力してください。", , glngWaitTime)
        If tmpParameter = "" Then Exit Sub

        If Not IsNumeric(tmpParameter) Then
            MsgBox("数値を入力してください。")
            Exit Sub
        End If

        tmpVal = CInt(tmpParameter)
        If tmpVal <= 0 Then
            MsgBox("正の数値を入力してください。")
            Exit Sub
        End If

        glngWaitTime = tmpVal

    End Sub
    Public Sub mnuShellWindows_Popup(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles mnuShellWindows.Popup
        Call mnuShellWindows_Click(eventSender, eventArgs)
    End Sub
    Public Sub mnuShellWindows_Click(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles mnuShellWindows.Click
        Dim tmpShellWindows As SHDocVw.ShellWindows

        tmpShellWindows = New SHDocVw.ShellWindows

    End Sub
    Public Sub mnuSystemSetup_Popup(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles mnuSystemSetup.Popup
        Call mnuSystemSetup_Click(eventSender, eventArgs)
    End Sub
    Public Sub mnuSystemSetup_Click(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles mnuSystemSetup.Click

    End Sub
    Public Sub mnuToolsOptions_Popup(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles mnuToolsOptions.Popup
        Call mnuToolsOptions_Click(eventSender, eventArgs)
    End Sub
    Public Sub mnuToolsOptions_Click(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles mnuToolsOptions.Click


    End Sub
    Public Sub mnuUserSetup_Popup(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles mnuUserSetup.Popup
        Call mnuUserSetup_Click(eventSender, eventArgs)
    End Sub
    Public Sub mnuUserSetup_Click(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles mnuUserSetup.Click
        ' The setup form is shown modeless through its shared default instance, so repeated clicks
        ' reuse the same form while it is alive.
        Call frmSetupMain.DefInstance.Show()
    End Sub
    Public Sub mnuVersion_Popup(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles mnuVersion.Popup
        Call mnuVersion_Click(eventSender, eventArgs)
    End Sub
    Public Sub mnuVersion_Click(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles mnuVersion.Click
        ' The about form is shown modally with this form as its owner.
        Call VB6.ShowForm(frmAbout.DefInstance, VB6.FormShowConstants.Modal, Me)
    End Sub

    Public Sub mnuViewWebBrowser_Popup(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles mnuViewWebBrowser.Popup
        Call mnuViewWebBrowser_Click(eventSender, eventArgs)
    End Sub
    Public Sub mnuViewWebBrowser_Click(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles mnuViewWebBrowser.Click

    End Sub
    Public Sub mnuViewOptions_Popup(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles mnuViewOptions.Popup
        Call mnuViewOptions_Click(eventSender, eventArgs)
    End Sub
    Public Sub mnuViewOptions_Click(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles mnuViewOptions.Click


    End Sub
    Public Sub mnuViewRefresh_Popup(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles mnuViewRefresh.Popup
        Call mnuViewRefresh_Click(eventSender, eventArgs)
    End Sub
    Public Sub mnuViewRefresh_Click(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles mnuViewRefresh.Click
        MsgBox(" 'mnuViewRefresh_Click' のｺｰﾄﾞを追加します。")
    End Sub
    Public Sub mnuViewStatusBar_Popup(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles mnuViewStatusBar.Popup
        Call mnuViewStatusBar_Click(eventSender, eventArgs)
    End Sub
    Public Sub mnuViewStatusBar_Click(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles mnuViewStatusBar.Click

    End Sub
    Public Sub mnuViewToolbar_Popup(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles mnuViewToolbar.Popup
        Call mnuViewToolbar_Click(eventSender, eventArgs)
    End Sub
    Public Sub mnuViewToolbar_Click(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles mnuViewToolbar.Click
        MsgBox(" 'mnuViewToolbar_Click' のｺｰﾄﾞを追加します。")
    End Sub
    Public Sub mnuEditPasteSpecial_Popup(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles mnuEditPasteSpecial.Popup
        Call mnuEditPasteSpecial_Click(eventSender, eventArgs)
    End Sub
    Public Sub mnuEditPasteSpecial_Click(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles mnuEditPasteSpecial.Click
        MsgBox(" 'mnuEditPasteSpecial_Click' のｺｰﾄﾞを追加します。")
    End Sub
    Public Sub mnuEditPaste_Popup(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles mnuEditPaste.Popup
        Call mnuEditPaste_Click(eventSender, eventArgs)
    End Sub
    Public Sub mnuEditPaste_Click(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles mnuEditPaste.Click
        MsgBox(" 'mnuEditPaste_Click' のｺｰﾄﾞを追加します。")
    End Sub
    Public Sub mnuEditCopy_Popup(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles mnuEditCopy.Popup
        Call mnuEditCopy_Click(eventSender, eventArgs)
    End Sub
    Public Sub mnuEditCopy_Click(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles mnuEditCopy.Click
        MsgBox(" 'mnuEditCopy_Click' のｺｰﾄﾞを追加します。")
    End Sub
    Public Sub mnuEditCut_Popup(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles mnuEditCut.Popup
        Call mnuEditCut_Click(eventSender, eventArgs)
    End Sub
End Class
