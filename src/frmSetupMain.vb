' The form edits a set of people and a set of addresses held in the Persons and Addresses arrays,
' which are read from and written to a private profile file named by profilename. Load first
' checks that this file can be created or written, then calls ReadData and InitFrames, and shows
' slot 0 of each array in the controls. Each selection change first stores the controls into the
' slot being left, then restores the controls from the newly chosen slot. fInitFrames switches
' this off while lists are filled or selections are set from code. OK stores both frames, warns,
' writes the file, refreshes the bars, then saves the comments.
Option Strict Off
Option Explicit On

Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Partial Friend Class frmSetupMain
	Inherits System.Windows.Forms.Form
#Region "Upgrade Support "
	''' <summary>
	''' A single shared instance is created on first use, and again whenever the previous one has
	''' been disposed, for example after Close. m_InitializingDefInstance is True only while the
	''' constructor runs.
	''' </summary>
	Public Shared Property DefInstance() As frmSetupMain
		Get
			If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
				m_InitializingDefInstance = True
				m_vb6FormDefInstance = New frmSetupMain()
				m_InitializingDefInstance = False
			End If
			DefInstance = m_vb6FormDefInstance
		End Get
		Set(ByVal Value As frmSetupMain)
			m_vb6FormDefInstance = Value
		End Set
	End Property
#End Region
	
	''' <summary>
	''' The store must use curAddress, the slot being left, because SelectedIndex already holds the
	''' new choice. When SelectedIndex is -1, curAddress keeps its value and the same slot is
	''' restored.
	''' </summary>
	Private Sub cmbAddressSel_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbAddressSel.SelectedIndexChanged
		Dim Index As Integer
		
		' fInitFrames is False during InitFrames and while cmdTab sets cmbAddressSel from code.
		' This stops a selection made from code from writing the controls over array data.
		If Not fInitFrames Then Exit Sub
		Call StoreAddressFrameData(curAddress)
		
		' change
		Index = cmbAddressSel.SelectedIndex
		If Index >= 0 Then curAddress = Index
		Call RestoreAddressFrameData()
	End Sub
	
	''' <summary>
	''' Works like the address selector, but curPerson takes SelectedIndex without a range check.
	''' </summary>
	Private Sub cmbPerson_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbPerson.SelectedIndexChanged
		If Not fInitFrames Then Exit Sub
		Call StoreFrameData(curPerson)
		
		' change
		curPerson = cmbPerson.SelectedIndex
		
		Call RestoreFrameData()
	End Sub
	
	Private Sub cmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
		Me.Close()
	End Sub
	
	''' <summary>
	''' The built-in icon index wraps around. With UBound 3, moving on from 3 gives 4, which is
	''' above 3, so the index becomes 0.
	''' </summary>
	Private Sub cmdNextIcon_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
		prvBuiltInIcon = prvBuiltInIcon + 1
		If prvBuiltInIcon > fMainForm.imgUserIcon.UBound Then prvBuiltInIcon = 0
		imgIcon.Image = fMainForm.imgUserIcon(prvBuiltInIcon).Image
	End Sub
	
	Private Sub cmdOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOK.Click
		Dim strV As String
		Dim val_Renamed As Object
		Dim UserId As Integer
		Dim addr As clsAddressInfo
		Dim usr As clsUserInfo
		
		' Any failing statement is skipped and the next one runs, so a failed lookup does not stop
		' the rest of the save.
		On Error Resume Next
		
		mblnRedo = False
		' The selected person is read here. The address check further down uses it.
		UserId = cmbPerson.SelectedIndex
		
		' Neither call passes an index, so each uses its combo's current selection. The values on
		' screen reach the arrays before anything is checked or written.
		Call StoreFrameData()
		Call StoreAddressFrameData()
		
		' Choosing OK in either warning leaves the form open without writing anything. The button
		' has no DialogResult of its own: the form is closed only here, once the data is saved.
		If Not CheckVisible Then
			strV = "表示されるユーザがいません。" & vbCr
			strV = strV & "ユーザの設定がされていないと自動入力できません。" & vbCr
			strV = strV & "（表示するには[表示する]チェックボックスをオンにして下さい）" & vbCr & vbCr
			strV = strV & "設定しなおしますか？"
			val_Renamed = MsgBox(strV, MsgBoxStyle.OKCancel)
			' Cancel goes on with the save even though no user is set to be visible.
			If val_Renamed = MsgBoxResult.OK Then
				Exit Sub
			End If
		End If
		
		' SelectedIndex is -1 when no person is chosen. The range check then skips the address
		' check instead of indexing Persons with -1.
		If 0 <= UserId And UserId <= Persons.GetUpperBound(0) Then
			usr = Persons(UserId)
			If Not IsNothing(usr) Then
				addr = Addresses(usr.AddressID)
				' Only the address of the selected person is checked. OK switches to the second
				' tab page and stops. Cancel saves anyway.
				If addr.Prefecture = "" Then
					val_Renamed = MsgBox("住所が設定されていません。設定しますか?", MsgBoxStyle.OKCancel)
					If val_Renamed = MsgBoxResult.OK Then
						TabControl1.SelectedIndex = 1
						Exit Sub
					End If
				End If
			End If
		End If
		
		' The file is written first, then the toolbar and floating bar reload users from it. A
		' failed write has been told to the user and leaves the form open, so the edits stay.
		If Not WriteData() Then Exit Sub
		
		Call fMainForm.UpdateUserData()
		
		' The floating bar is reloaded only when gblnHideBar is set.
		If gblnHideBar Then
			Call frmFloatMain.DefInstance.gsubInitUsers()
		End If
		
		' When StoreComments fails, the data file has already been written but the form stays
		' open.
		If Not StoreComments() Then Exit Sub
		
		mblnOk = True
		Me.DialogResult = System.Windows.Forms.DialogResult.OK
		Me.Close()
	End Sub
	
	''' <summary>
	''' cmdTab is a control array, and the index of the button that was clicked comes from the
	''' sender.
	''' </summary>
	Private Sub cmdTab_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdTab.Click
		Dim Index As Short = cmdTab.GetIndex(CType(eventSender, System.Windows.Forms.Button))
		
		' 前のフレームから移動するときはフレームにデータを転送する。その逆も。
		Select Case curTab
			' With fInitFrames off, the selection handler returns at once. cmbAddressSel then only
			' shows curAddress, and no store or restore takes place.
			Case 1 ' 個人設定 からの移行
				If Index = 2 Then
					fInitFrames = False
					cmbAddressSel.SelectedIndex = curAddress
					fInitFrames = True
				End If
				
			' Leaving the address page flushes the controls into Addresses(curAddress).
			' StoreAddressFrameData also rewrites the cmbAddress items, so the person page lists
			' the new address text.
			Case 2 ' 住所設定 からの移行
				Call StoreAddressFrameData(curAddress)
		End Select
		
		' Only one of frames 1 and 2 is shown. Any other index hides both.
		_frames_1.Visible = Index = 1
		_frames_2.Visible = Index = 2
		curTab = Index
	End Sub
	
	Private Sub frmSetupMain_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		Dim attr As IO.FileAttributes
		Dim f As System.IO.StreamWriter
		
		On Error Resume Next
		
		' The title bar height is measured once, in twips, as window height minus client height. A
		' 6000 twip window with a 5700 twip client area gives 300.
		If glngTitleBarHeight <= 0 Then
			glngTitleBarHeight = VB6.PixelsToTwipsY(Me.Height) - VB6.PixelsToTwipsY(Me.ClientRectangle.Height)
		End If
		
		SetFormFont(Me)
		
		' The flag stays off until InitFrames has filled every list. This keeps the SelectedIndex
		' = 0 assignments from triggering a store or restore.
		fInitFrames = False
		curTab = 1
		
		profilename = UserDataIniFileName
		
		'ﾌｧｲﾙを作成してみる
		If Not System.IO.File.Exists(profilename) Then
			f = System.IO.File.CreateText(profilename)
			f.Close()
			
			'【備考】u2002.6.26  新設ﾕｰｻﾞﾃﾞｰﾀ作成時、作成失敗したときは以後の処理を行わないよう修正
			If Not System.IO.File.Exists(profilename) Then
				MsgBox(profilename & " が作成できないため設定できません。")
				mblnReadOnlyAbort = True
				Me.Close()
				Exit Sub
			Else
				' The probe file is deleted again, so the data file still does not exist when
				' ReadData runs.
				Call System.IO.File.Delete(profilename)
			End If
			
		Else
			' The attributes are set to Normal first. The read-only check below then fires only if
			' that change had no effect, since errors here are skipped.
			Call System.IO.File.SetAttributes(profilename, IO.FileAttributes.Normal)
			attr = System.IO.File.GetAttributes(profilename)
			' Under Option Strict Off, the nonzero result of the And is taken as True.
			If CInt(attr) And IO.FileAttributes.ReadOnly Then
				MsgBox(profilename & " が書き込みできないため設定できません。書き込み禁止を解除してください。")
				Me.Visible = False
				mblnReadOnlyAbort = True
				Me.Close()
				Exit Sub
			End If
		End If
		
		' ReadData must fill the arrays before InitFrames reads FullName and Address to build the
		' combo lists.
		Call ReadData()
		Call InitFrames()
		
		' Both indexes are set to 0 before the restores, so the first selection change stores into
		' slot 0.
		curAddress = 0
		Call RestoreAddressFrameData(0)
		curPerson = 0
		Call RestoreFrameData(0)
		Call RestoreComments()
		
		txtName1.Focus()
	End Sub
	
	Private Sub frmSetupMain_Resize(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Resize
		Dim lngOffset As Short = 20
		' Errors from laying out the controls are skipped on every resize.
		On Error Resume Next
		
		Call PlaceControls()
	End Sub
	
	' アンロードルーチン
	Private Sub frmSetupMain_Closed(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Closed
		
	End Sub
	
	''' <summary>
	''' Each Popup handler only forwards to the matching Click handler.
	''' </summary>
	Public Sub mnuHelpAbout_Popup(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
		mnuHelpAbout_Click(eventSender, eventArgs)
	End Sub
	
	Public Sub mnuHelpAbout_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
	End Sub
	
	Public Sub mnuHelpSearchForHelpOn_Popup(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
		mnuHelpSearchForHelpOn_Click(eventSender, eventArgs)
	End Sub
	
	Public Sub mnuHelpSearchForHelpOn_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
		Dim Dummy As Object
		Dim r As Short
		On Error Resume Next
		' Dummy is an unset Object, and CInt of Nothing is 0. An error raised by the call is shown
		' with its description.
		r = winapi.OSWinHelp(Me.Handle.ToInt32, "aibar.hlp", CShort(&H105), CInt(Dummy))
		If Err.Number Then
			MsgBox(Err.Description)
		End If
	End Sub
	
	Public Sub mnuHelpContents_Popup(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
		mnuHelpContents_Click(eventSender, eventArgs)
	End Sub
	
	Public Sub mnuHelpContents_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
		Dim Dummy As Object
		Dim r As Short
		On Error Resume Next
		r = winapi.OSWinHelp(Me.Handle.ToInt32, "aibar.hlp", 3, CInt(Dummy))
		If Err.Number Then
			MsgBox(Err.Description)
		End If
	End Sub
	
	Public Sub mnuFileExit_Popup(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
		mnuFileExit_Click(eventSender, eventArgs)
	End Sub
	
	Public Sub mnuFileExit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
		Me.Close()
	End Sub
	
	Public Sub mnuFileSend_Popup(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
		mnuFileSend_Click(eventSender, eventArgs)
	End Sub
	
	Public Sub mnuFileSend_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
		MsgBox(" 'mnuFileSend_Click' のｺｰﾄﾞを追加します。")
	End Sub
	
	Public Sub mnuFilePrint_Popup(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
		mnuFilePrint_Click(eventSender, eventArgs)
	End Sub
	
	Public Sub mnuFilePrint_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
		MsgBox(" 'mnuFilePrint_Click' のｺｰﾄﾞを追加します。")
	End Sub
	
	Public Sub mnuFilePrintPreview_Popup(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
		mnuFilePrintPreview_Click(eventSender, eventArgs)
	End Sub
	
	Public Sub mnuFilePrintPreview_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
		MsgBox(" 'mnuFilePrintPreview_Click' のｺｰﾄﾞを追加します。")
	End Sub
	
	Public Sub mnuFilePageSetup_Popup(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
		mnuFilePageSetup_Click(eventSender, eventArgs)
	End Sub
	
	Public Sub mnuFilePageSetup_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
		
	End Sub
	
	Public Sub mnuFileProperties_Popup(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
		mnuFileProperties_Click(eventSender, eventArgs)
	End Sub
	
	Public Sub mnuFileProperties_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
		MsgBox(" 'mnuFileProperties_Click' のｺｰﾄﾞを追加します。")
	End Sub
	
	Public Sub mnuFileSaveAll_Popup(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
		mnuFileSaveAll_Click(eventSender, eventArgs)
	End Sub
	
	Public Sub mnuFileSaveAll_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
		MsgBox(" 'mnuFileSaveAll_Click' のｺｰﾄﾞを追加します。")
	End Sub
	
	Public Sub mnuFileSaveAs_Popup(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
		mnuFileSaveAs_Click(eventSender, eventArgs)
	End Sub
	
	Public Sub mnuFileSaveAs_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
		MsgBox(" 'mnuFileSaveAs_Click' のｺｰﾄﾞを追加します。")
	End Sub
	
	Public Sub mnuFileSave_Popup(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
		mnuFileSave_Click(eventSender, eventArgs)
	End Sub
	
	Public Sub mnuFileSave_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
		MsgBox(" 'mnuFileSave_Click' のｺｰﾄﾞを追加します。")
	End Sub
	
	Public Sub mnuFileClose_Popup(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
		mnuFileClose_Click(eventSender, eventArgs)
	End Sub
	
	Public Sub mnuFileClose_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
		MsgBox(" 'mnuFileClose_Click' のｺｰﾄﾞを追加します。")
	End Sub
	
	Public Sub mnuFileOpen_Popup(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
		mnuFileOpen_Click(eventSender, eventArgs)
	End Sub
	
	Public Sub mnuFileOpen_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
		
	End Sub
	
	Public Sub mnuFileNew_Popup(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
		mnuFileNew_Click(eventSender, eventArgs)
	End Sub
	
	Public Sub mnuFileNew_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
		MsgBox(" 'mnuFileNew_Click' のｺｰﾄﾞを追加します。")
	End Sub
	
	Private Sub tabSetup_Click()
	End Sub
	
	Private Sub InitPerson()
	End Sub
	
	Private Sub InitAddress()
	End Sub
	
	Private Sub InitAdvanced()
	End Sub
	
	''' <summary>
	''' The frames are filled first and the flag is raised last. Nothing is stored or restored
	''' before every list exists.
	''' </summary>
	Private Sub InitFrames()
		InitFrame1()
		InitFrame2()
		InitFrame3()
		fInitFrames = True
	End Sub
	
	Private Sub InitFrame1()
		Dim Item As String
		Dim cnt As Short
		
		_frames_1.Text = ""
		
		' FAMILY_MAX is inclusive, so the list has FAMILY_MAX + 1 entries, and list index i shows
		' Persons(i). StoreFrameData depends on this when it replaces Items(Index).
		For cnt = 0 To FAMILY_MAX
			cmbPerson.Items.Add(CStr(cnt) & " - " & Persons(cnt).FullName)
		Next cnt
		cmbPerson.SelectedIndex = 0
		
		cmbSex.Items.Add("男性")
		cmbSex.Items.Add("女性")
		cmbSex.SelectedIndex = 0
		cmbMarriage.Items.Add("未婚")
		cmbMarriage.Items.Add("既婚")
		cmbMarriage.SelectedIndex = 0
		
		' Each comma-separated piece becomes one item, and empty pieces are included.
		For Each Item In Dic.JOB1_WORDS.Split(","c)
			cmbJob1.Items.Add(Item)
		Next
		cmbJob1.SelectedIndex = 0
		
		For Each Item In Dic.JOB2_WORDS.Split(","c)
			cmbJob2.Items.Add(Item)
		Next
		cmbJob2.SelectedIndex = 0
		
		' The list index is the Addresses slot, because StoreFrameData saves SelectedIndex as
		' AddressID.
		For cnt = 0 To FAMILY_MAX
			cmbAddress.Items.Add(CStr(cnt) & " - " & Addresses(cnt).Address)
		Next cnt
		cmbAddress.SelectedIndex = 0
	End Sub
	
	Private Sub InitFrame2()
		Dim cnt As Integer
		
		_frames_2.Text = ""
		
		' As in cmbAddress, the list index equals the Addresses slot. Both lists are rewritten
		' together in StoreAddressFrameData.
		For cnt = 0 To FAMILY_MAX
			cmbAddressSel.Items.Add(CStr(cnt) & " - " & Addresses(cnt).Address)
		Next cnt
		cmbAddressSel.SelectedIndex = 0
		
		' Prefecture is saved as cmbPref.Text, so the text is kept, not the list position.
		cmbPref.Items.Add("北海道")
		cmbPref.Items.Add("青森県")
		cmbPref.Items.Add("秋田県")
		cmbPref.Items.Add("岩手県")
		cmbPref.Items.Add("山形県")
		cmbPref.Items.Add("宮城県")
		cmbPref.Items.Add("栃木県")
		cmbPref.Items.Add("福島県")
		cmbPref.Items.Add("山梨県")
		cmbPref.Items.Add("群馬県")
		cmbPref.Items.Add("茨城県")
		cmbPref.Items.Add("千葉県")
		cmbPref.Items.Add("埼玉県")
		cmbPref.Items.Add("東京都")
		cmbPref.Items.Add("神奈川県")
		cmbPref.Items.Add("静岡県")
		cmbPref.Items.Add("長野県")
		cmbPref.Items.Add("愛知県")
		cmbPref.Items.Add("岐阜県")
		cmbPref.Items.Add("新潟県")
		cmbPref.Items.Add("富山県")
		cmbPref.Items.Add("石川県")
		cmbPref.Items.Add("福井県")
		cmbPref.Items.Add("滋賀県")
		cmbPref.Items.Add("京都府")
		cmbPref.Items.Add("三重県")
		cmbPref.Items.Add("和歌山県")
		cmbPref.Items.Add("奈良県")
		cmbPref.Items.Add("大阪府")
		cmbPref.Items.Add("兵庫県")
		cmbPref.Items.Add("鳥取県")
		cmbPref.Items.Add("島根県")
		cmbPref.Items.Add("岡山県")
		cmbPref.Items.Add("広島県")
		cmbPref.Items.Add("山口県")
		cmbPref.Items.Add("高知県")
		cmbPref.Items.Add("徳島県")
		cmbPref.Items.Add("香川県")
		cmbPref.Items.Add("愛媛県")
		cmbPref.Items.Add("福岡県")
		cmbPref.Items.Add("佐賀県")
		cmbPref.Items.Add("長崎県")
		cmbPref.Items.Add("熊本県")
		cmbPref.Items.Add("宮崎県")
		cmbPref.Items.Add("大分県")
		cmbPref.Items.Add("鹿児島県")
		cmbPref.Items.Add("沖縄県")
		cmbPref.Items.Add("その他")
	End Sub
	
	Private Sub InitFrame3()
		_frames_3.Text = ""
	End Sub
	
	''' <summary>
	''' GAP is in twips. lstValues fills frame 3 with a GAP margin at the left, right and top, and
	''' leaves room below for txtInput plus two gaps. In a frame 6000 tall with txtInput 300 tall,
	''' the list is 4200 tall and txtInput's top is 5200.
	''' </summary>
	Public Sub PlaceControls()
		Dim GAP As Short = 500
		
		With _frames_3
			lstValues.SetBounds(VB6.TwipsToPixelsX(GAP), VB6.TwipsToPixelsY(GAP), VB6.TwipsToPixelsX(VB6.PixelsToTwipsX(.Width) - GAP * 2), VB6.TwipsToPixelsY(VB6.PixelsToTwipsY(.Height) - GAP * 3 - VB6.PixelsToTwipsY(txtInput.Height)))
			' The height argument is 0 but has no effect, because BoundsSpecified leaves out
			' Height.
			txtInput.SetBounds(VB6.TwipsToPixelsX(GAP), VB6.TwipsToPixelsY(VB6.PixelsToTwipsY(.Height) - VB6.PixelsToTwipsY(txtInput.Height) - GAP), VB6.TwipsToPixelsX(VB6.PixelsToTwipsX(.Width) - GAP * 2), 0, System.Windows.Forms.BoundsSpecified.X Or System.Windows.Forms.BoundsSpecified.Y Or System.Windows.Forms.BoundsSpecified.Width)
		End With
	End Sub
	
	''' <summary>
	''' Slot 0 uses the bare ADDRESS_TAG, and other slots add the index, so slot 2 gets ADDRESS_TAG
	''' &amp; "2". Person tags always add the index, slot 0 included.
	''' </summary>
	Function GetAddressTag(ByVal Index As Short) As String
		If Index = 0 Then
			GetAddressTag = ADDRESS_TAG
		Else
			GetAddressTag = ADDRESS_TAG & CStr(Index)
		End If
	End Function
	
	Function GetPersonTag(ByVal Index As Short) As String
		GetPersonTag = USER_TAG & CStr(Index)
	End Function
	
	Private Sub ReadAnAddressData(ByVal Index As Short)
		' A missing entry is created before its tag is set and it is loaded from the profile.
		If IsNothing(Addresses(Index)) Then Addresses(Index) = New clsAddressInfo
		Addresses(Index).tag = GetAddressTag(Index)
		Addresses(Index).GetFromProfile()
	End Sub
	
	Private Sub ReadAPersonData(ByVal Index As Short)
		Dim p As clsUserInfo
		
		p = Persons(Index)
		If IsNothing(p) Then
			p = New clsUserInfo
			Persons(Index) = p
		End If
		
		Persons(Index).tag = GetPersonTag(Index)
		Persons(Index).GetFromProfile()
	End Sub
	
	''' <summary>
	''' The value is read into a 512 character buffer. Trailing NUL and space characters are then
	''' removed one at a time from the right, so "abc" followed by padding gives "abc". Real
	''' trailing spaces in a stored value are also removed. The returned length is ignored.
	''' </summary>
	Private Function GetProfileStr(ByRef app As String, ByRef key As String) As String
		Dim Length As Object
		Dim Str As Compatibility.VB6.FixedLengthString
		Dim s As String
		Dim c As Short
		
		Str = New Compatibility.VB6.FixedLengthString(512)
		'
		' NT4.0で、lightsを跨がる情報が取れないバグに対処する必要がある
		'
		Length = winapi.GetPrivateProfileString(app, key, "", Str.Value, Len(Str.Value), profilename)
		s = Str.Value
		Do Until s = ""
			c = Asc(Microsoft.VisualBasic.Right(s, 1))
			If c = 0 Or c = 32 Then
				s = Microsoft.VisualBasic.Left(s, Len(s) - 1)
			Else
				Exit Do
			End If
		Loop
		GetProfileStr = s
	End Function
	
	Private Sub WriteAnAddressData(ByVal Index As Short)
		Addresses(Index).WriteToProfile(0)
	End Sub
	
	Private Sub WriteAPersonData(ByVal Index As Short)
		Persons(Index).WriteToProfile(0)
	End Sub
	
	Private Sub WriteProfileStr(ByRef a As String, ByRef key As String, ByRef val_Renamed As String)
		Dim Ret As Object
		Ret = winapi.WritePrivateProfileString(a, key, val_Renamed, profilename)
	End Sub
	
	''' <summary>
	''' When Index is omitted, the current cmbPerson selection is used.
	''' </summary>
	Private Sub StoreFrameData(Optional ByRef Index As Object = Nothing)
		Dim p As clsUserInfo
		
		' With Index -1, the array access fails and p stays Nothing. Every statement in the With
		' block then fails and is skipped, so nothing is stored.
		On Error Resume Next
		
		If IsNothing(Index) Then Index = cmbPerson.SelectedIndex
		
		p = Persons(Index)
		With p
			' The list text is rebuilt only when either name part has changed. The names are
			' assigned in both branches.
			If .Name1 <> txtName1.Text Or .Name2 <> txtName2.Text Then
				.Name1 = txtName1.Text
				.Name2 = txtName2.Text
				cmbPerson.Items(Index) = Index & " - " & .FullName
			Else
				.Name1 = txtName1.Text
				.Name2 = txtName2.Text
			End If
			.Visible = (chkVisible.CheckState = System.Windows.Forms.CheckState.Checked)
			.NameKana1 = txtNameKana1.Text
			.NameKana2 = txtNameKana2.Text
			.NameRome1 = txtNameRome1.Text
			.NameRome2 = txtNameRome2.Text
			.HandleName = txtHandleName.Text
			' Index 1 is the second item added in InitFrame1, so Female and Marriage are True only
			' when that item is chosen.
			.Female = cmbSex.SelectedIndex = 1
			.Marriage = cmbMarriage.SelectedIndex = 1
			.BirthYear = txtBirthYear.Text
			.BirthMonth = txtBirthMonth.Text
			.BirthDay = txtBirthDay.Text
			.Email1 = txtEmail1.Text
			.Email2 = txtEmail2.Text
			.MobileEmail1 = txtMEmail1.Text
			.MobileEmail2 = cmbMEmail2.Text
			.Tel1 = txtTel1.Text
			.Tel2 = txtTel2.Text
			.Tel3 = txtTel3.Text
			.Fax1 = txtFax1.Text
			.Fax2 = txtFax2.Text
			.Fax3 = txtFax3.Text
			.MobileTel1 = txtMTel1.Text
			.MobileTel2 = txtMTel2.Text
			.MobileTel3 = txtMTel3.Text
			.Job1 = cmbJob1.Text
			.Job2 = cmbJob2.Text
			.IconFileName = txtIconFileName.Text
			' The built-in icon index is stored as a string, and IconFileEnabled is always stored
			' as False.
			.BuiltInIcon = CStr(prvBuiltInIcon)
			.IconFileEnabled = False
			' The cmbAddress index is the Addresses slot, because both lists are built from 0 to
			' FAMILY_MAX.
			.AddressID = cmbAddress.SelectedIndex
			.DisplayName = txtDisplayName.Text
			.ID = txtID.Text
			.Password = txtPassword.Text
		End With
	End Sub
	
	Private Sub StoreAddressFrameData(Optional ByRef Index As Object = Nothing)
		Dim cipm As Integer
		
		On Error Resume Next
		
		If IsNothing(Index) Then Index = cmbAddressSel.SelectedIndex
		
		' Index may be -1 when nothing is selected. The bounds check returns before Addresses is
		' touched.
		If Index < 0 Or Index > UBound(Addresses) Then Exit Sub
		
		With Addresses(Index)
			.Zip1 = txtZip1.Text
			.Zip2 = txtZip2.Text
			.Prefecture = cmbPref.Text
			.Address1 = txtAddress1.Text
			.Address2 = txtAddress2.Text
			.Address3 = txtAddress3.Text
			.Address4 = txtAddress4.Text
			' Both address lists are relabelled so they show the edited text.
			cmbAddressSel.Items(Index) = Index & " - " & .Address
			' Removing the item can clear or shift cmbAddress's selection. The index is saved here
			' and set back after the new item is inserted.
			cipm = cmbAddress.SelectedIndex
			cmbAddress.Items.RemoveAt(Index)
			cmbAddress.Items.Insert(Index, Index & " - " & .Address)
			cmbAddress.SelectedIndex = cipm
		End With
	End Sub
End Class
