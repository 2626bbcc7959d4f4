' Drives one browser window for automatic or manual form filling. Navigation events from Browser0
' are intercepted, loaded documents and frame documents are handed to a clsFrameManager, and fill
' results come back as Hit or NoHit events. In auto-input mode, the first navigation away from
' Link.FrameURL is cancelled and FrameURL is loaded instead, with the wanted URL reserved. When
' FrameURL completes, DocumentComplete loads that reserved URL into the aib00contents frame, and
' later top-level navigations are sent to that frame too. BeforeNavigate2 resets
' mcolDownLoadComplete, DownloadComplete fills it, and DocumentComplete reads it to skip documents
' DownloadComplete already added. Sleep drops both browser references and looks them up again
' afterwards by window handle through fMainForm.
Option Strict Off
Option Explicit On

Imports SHDocVw
Imports Microsoft.VisualBasic.Compatibility
Imports mshtml
Friend Class clsInputForm
	' NavigateCompleteイベントを公開します。
    Event OnDocumentComplete()
    Event OnBrowserStatus(ByRef status As Object)
    Event OnBeforeNavigate()
    Event AccessDeny()
    Event CommandStateChange(ByVal Command As Integer, ByVal Enable As Boolean)
    Event HelloMessage(ByRef msg As String)
    Event OnBrowserQuit()
    ''' <summary>
    ''' Raised by Fill and PassFillResult on a False result, and by DownloadComplete whenever the
    ''' download counter is at zero.
    ''' </summary>
    Event NoHit()
    ''' <summary>
    ''' Every RaiseEvent in this class passes 0 as the level.
    ''' </summary>
    Event Hit(ByRef level As Object)

	' シェルブラウザ
    Public WithEvents Browser As SHDocVw.WebBrowser_V1
    ''' <summary>
    ''' Attach sets Browser and Browser0 to the same object, and Detach and Quit clear both. Browser
    ''' is used for navigation and visibility; Browser0 supplies BeforeNavigate2, DocumentComplete
    ''' and the window handle.
    ''' </summary>
    Public WithEvents Browser0 As SHDocVw.WebBrowser
	Private mblnRec As Boolean
	' リクエストされているドキュメントのＵＲＬ
	Private mvarURL As String = ""
	' 現在のドキュメント状態
	Private cntLoadingURL As Integer
	''' <summary>
	''' DownloadComplete decrements this and never takes it below zero.
	''' </summary>
	Private cntDownLoadingURL As Integer
	' ドキュメントが完成しているフラグ
	Private flagInterpret As Boolean
	Private flagAccessDeny As Boolean
	Private mHTMLItemsCollection As Collection
	Private LastFilledHTMLItems As Collection
	''' <summary>
	''' False until the first BeforeNavigate2 passes; only that first auto-input navigation is
	''' redirected to Link.FrameURL by the first branch there.
	''' </summary>
	Private boolFirstNavigate As Boolean
	''' <summary>
	''' Set by Navigate from a non-empty strSubURL. DocumentComplete loads it into aib00contents
	''' once Link.FrameURL finishes, clearing it first. BeforeNavigate2 also uses it to cancel
	''' matching res: navigations.
	''' </summary>
	Private strReservedSubURL As String = ""
	Private prvDocs As New Collection()
	''' <summary>
	''' Incremented for each navigation aimed at a named frame that reaches the last branch of
	''' BeforeNavigate2.
	''' </summary>
	Private cntNaviAfterFill As Integer
	''' <summary>
	''' Created with ParentForm = Me in the constructor; the key and Link setters forward their
	''' values to it, so it must exist before either is set.
	''' </summary>
	Private FrameManager As clsFrameManager
	' URLへアクセスに失敗したか？
	Private mblnCouldNotAccessURL As Boolean = False
	' フィルモード
	Private Enum FillModeConstants
		NoFillMode
		ManualFillMode
		AutoFillMode
	End Enum
	' 状態説明
	Public DestURL As String = ""
	Public DestName As String = ""
	Public AutoFill As Boolean
	' キー
	Private mKey As String = ""
	' Link
	Public mLink As clsLink
	Private FillMode As FillModeConstants
	' メンバー・オブジェクト表示用コレクション
	Private mvarItems As Items
	Public UserInfo As clsUserInfo
	' フレームコレクション
	Private frames As New Collection()
	' 動的に検出されたINPUT TAGの集合
	Private dynframes As Collection
	Private prevdynframes As Collection
	' 動的に検出されたhref部分
	Private hrefitems As Collection
	' 名前と行番号を区切る列
	Private Const DELIMIT As String = ":"
	Private CompleteFlag As Boolean
	Private ValidTRs As Collection
	Private ValidDDs As Collection
	Private ValidPs As Collection
	Private UsedItemNames As String = ""
	Private PreviousTitle As String = ""
	Private OverWrite As Boolean
	Private LastFilledURL As String = ""
	Private LastFilledUser As String = ""
	' Mailto の追加で、前回修正したmailto。
	Private strPrevMailto As String = ""
	''' <summary>
	''' The URL last redirected into aib00contents. NavigateComplete2 fills LastTargetName for it,
	''' and CurrentURL and CurrentName fall back to the pair only when both are non-empty.
	''' </summary>
	Private LastTargetURL As String = ""
	Private LastTargetName As String = ""
	''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
	Private resName As Boolean
	Private resNameKana As Boolean
	Private resAge As Boolean
	Private resSex As Boolean
	Private resBirthYear As Boolean
	Private resBirthMonth As Boolean
	Private resBirthDay As Boolean
	Private resZip As Boolean
	Private resPrefecture As Boolean
	Private resCity As Boolean
	Private resAddress As Boolean
	Private resTel As Boolean
	Private resFax As Boolean
	Private resEmail As Boolean
	Private resJob As Boolean
    ''' <summary>
    ''' URLs whose documents DownloadComplete has already added to the frame manager since the last
    ''' BeforeNavigate2.
    ''' </summary>
    Private mcolDownLoadComplete As Collection
    'called from Sleep function. sleep時に分離し、起きた時に再分離する
    Dim mlngDetachedBrowserHwnd As Integer

	Public Property items() As Items
		Get
			' Created lazily, so the getter never returns Nothing unless Nothing was assigned
			' through the setter and then read before… no: any read after a Nothing assignment
			' creates a new Items.
			If mvarItems Is Nothing Then
				mvarItems = New Items()
			End If
			Return mvarItems
		End Get
		Set(ByVal value As Items)
			mvarItems = value
		End Set
	End Property

	' リクエストされているドキュメントのＵＲＬ
	Public Property URL() As String
		Get
			Return mvarURL
		End Get
		Set(ByVal value As String)
			On Error Resume Next
			' An empty value hides the window, but execution continues: the counter is reset and
			' the empty string is passed to Navigate, with errors ignored. A missing Browser
			' leaves mvarURL unchanged.
			If value = "" Then
				CObj(Browser).Visible = False
			ElseIf Browser Is Nothing Then
				Exit Property
			Else
				' まだ生きているかもしれないので再利用しよう。
				If Browser Is Nothing Then
					Browser = GetObject("", "InternetExplorer.Application")
					CObj(Browser).Visible = True
				Else
					' The loop exits only when setting Visible leaves Err.Number at 0. Otherwise
					' the object is dropped and a new one is fetched with GetObject. Err is
					' cleared before each try.
					Do
						Err.Clear()
						CObj(Browser).Visible = True
						If Err.Number = 0 Then Exit Do
						Browser = Nothing
						Browser = GetObject("", "InternetExplorer.Application")
					Loop
				End If
			End If
			' BeforeNavigate2 increments this counter and DocumentComplete decrements it only
			' while it is positive, so it restarts from zero for each request.
			cntLoadingURL = 0
			mvarURL = value
			' The literal "HOME" goes to the browser's home page instead of being navigated as a
			' URL.
			If value = "HOME" Then
				Browser.GoHome()
			Else
				Browser.Navigate(value)
			End If
		End Set
	End Property

	Public ReadOnly Property mstrURL() As String
		Get
			On Error Resume Next
			' Preset to empty, so an error while reading Document.URL, skipped by Resume Next,
			' yields "".
			mstrURL = ""
			mstrURL = Browser.Document.URL
			If mstrURL = "" Then
				If CObj(Browser).ReadyState >= SHDocVw.tagREADYSTATE.READYSTATE_INTERACTIVE Then
					' The browser's LocationURL is returned instead.
					mstrURL = Browser.LocationURL
				End If
			End If
		End Get
	End Property

	Public Property key() As String
		Get
			Return mKey
		End Get
		Set(ByVal value As String)
			mKey = value
			' FrameManager uses the key as its input form name.
			FrameManager.InputFormName = value
		End Set
	End Property

	Public Property Link() As clsLink
		Get
			Return mLink
		End Get
		Set(ByVal value As clsLink)
			On Error Resume Next
			mLink = value
			' Errors are ignored, so mLink is stored even if forwarding to FrameManager fails.
			FrameManager.Link = value
		End Set
	End Property

	Private Sub Browser0_BeforeNavigate2(ByVal pDisp As Object, ByRef URL As Object, ByRef Flags As Object, ByRef TargetFrameName As Object, ByRef PostData As Object, ByRef Headers As Object, ByRef Cancel As Boolean) Handles Browser0.BeforeNavigate2
		Dim nextURL As String
		Dim retval As Boolean
		Dim strTargetName As String
		strTargetName = ""
		On Error Resume Next
		' A fresh collection at every navigation, so DocumentComplete only skips URLs whose
		' downloads finished after this navigation began.
		mcolDownLoadComplete = New Collection
		Select Case mLink.InputMode
			Case clsLink.InputModes.autoinput
				' The prefix test ignores case, so "MAILTO:x@y" also matches. A URL equal to the
				' last rewritten mailto passes through, so the navigation started below is not
				' rewritten again.
				If StrConv(Left(URL, 7), vbLowerCase) = "mailto:" Then
					If Not (CompareURL(strPrevMailto, URL)) Then
						' mailto が表示段階で実行されようとしているが、無視する。
						retval = FrameManager.CheckActionMailto(URL)
						' When the frame manager's check returns False, the original mailto is
						' cancelled and ModifyMailto's link is navigated instead; that link is
						' stored in strPrevMailto for the check above.
						If retval = False Then
							strPrevMailto = ModifyMailto(URL)
							Cancel = True
							Browser.Navigate(strPrevMailto)
							Exit Sub
						End If
					End If
				End If
		End Select
		' A res: URL whose lowercased text contains the lowercased reserved sub URL is cancelled,
		' except in the case the first test on TargetFrameName picks out.
		If Left(URL, 4) = "res:" Then
			If TargetFrameName Is vbNullString Then
			ElseIf InStr(StrConv(URL, vbLowerCase), StrConv(strReservedSubURL, vbLowerCase)) > 0 Then
				Cancel = True
				Exit Sub
			End If
		End If
		' いちばん典型的なのは、目的頁に遷移するとき。ただし、目的頁内に遷移する場合もある。
		If (Not boolFirstNavigate) AndAlso mLink.InputMode = clsLink.InputModes.autoinput AndAlso Not CompareURL(URL, Link.FrameURL) Then
			If Link.NoHeaderFlag Or gblnNoHeader Then
				' ヘッダー無しでの目的頁以外への飛び先。
			Else
				boolFirstNavigate = True
				Cancel = True
				Navigate(Link.FrameURL, Flags, , URL)
				Exit Sub
			End If
		ElseIf ((TargetFrameName = "" Or TargetFrameName = "new" Or TargetFrameName = "_blank" Or TargetFrameName = "sub") And pDisp Is Browser0 And mLink.InputMode = clsLink.InputModes.autoinput) AndAlso Not CompareURL(URL, Link.FrameURL) Then
			If Link.NoHeaderFlag Or gblnNoHeader Then
			Else
				boolFirstNavigate = True
				Cancel = True
				If Not CompareURL(LastTargetURL, URL) Then
					Navigate(URL, Flags, "aib00contents")
				End If
				LastTargetURL = URL
				LastTargetName = ""
			End If
		ElseIf TargetFrameName <> "" Then
			If TargetFrameName = "aib00contents" Then
				LastTargetURL = URL
				LastTargetName = ""
			End If
			cntNaviAfterFill = cntNaviAfterFill + 1
			boolFirstNavigate = True
			Flags = Flags
		End If
		' Only navigations that were not cancelled above reach this counter and the ActiveClear
		' call.
		cntLoadingURL = cntLoadingURL + 1
		boolFirstNavigate = True
		Select Case mLink.InputMode
			Case clsLink.InputModes.autoinput
				FrameManager.ActiveClear()
		End Select
	End Sub

	Private Sub Browser_BeforeNavigate(ByVal URL As String, ByVal Flags As Integer, ByVal TargetFrameName As String, ByRef PostData As Object, ByVal Headers As String, ByRef Cancel As Boolean) Handles Browser.BeforeNavigate
		' Sleep detaches both browser references, waits 10 units of gsubSleep, and reattaches
		' through the stored window handle.
		Sleep(10)
	End Sub

	Private Sub browser_CommandStateChange(ByVal Command_Renamed As Integer, ByVal Enable As Boolean) Handles Browser.CommandStateChange
		' Any command state change makes the main form select this form.
		fMainForm.SelectCurrentForm(Me)
	End Sub

	''' <summary>
	''' Lets outside code report a fill result through the same Hit(0) or NoHit events that Fill
	''' raises.
	''' </summary>
	Public Sub PassFillResult(ByVal res As Boolean)
		If res Then
			RaiseEvent Hit(0)
		Else
			RaiseEvent NoHit()
		End If
	End Sub

	Private Sub Browser0_DocumentComplete(ByVal pDisp As Object, ByRef URL As Object) Handles Browser0.DocumentComplete
        Const gstrSearchFrameName As String = ""
		Dim strCurrentTitle As String
        Dim avarDocs(1024) As Object
		Dim doc As Object
		Dim intCntFramesLength As Integer
		Dim i As Integer
		Dim strPreviousURL As String
		Dim blnDone As Boolean
		Dim messages As Object
		Dim strSubURL As String = ""
		On Error Resume Next
		' The counter drops only for events with a non-empty URL and never goes below zero.
		If ((cntLoadingURL > 0) And (Not (URL = ""))) Then
			cntLoadingURL = cntLoadingURL - 1
		End If
		doc = Browser0.Document
		intCntFramesLength = GetFramesLength(doc)
        If Not (doc Is Nothing) Then
            ' When the top document's URL differs from the event URL and the page has frames, the
            ' matching frame document is searched for recursively. For example, if frame B of a
            ' two-frame page completes, B's document is used. If no frame matches, the event is
            ' ignored.
            If Not (CompareURL(doc.URL, URL) Or (intCntFramesLength <= 0 Or (URL = ""))) Then
                doc = mobjSearchDoc(doc, URL, intCntFramesLength)
                If Not doc Is Nothing Then
                Else
                    ' フレームオブジェクトが取得できなかった場合は反応しない。
                    Exit Sub
                End If
            End If
        End If
        Dim i2 As Integer
		Dim txt As String
		blnDone = False
		txt = ""
		' A URL that DownloadComplete already recorded sets blnDone, which stops auto-input mode
		' from adding the same document again.
		For i2 = 1 To mcolDownLoadComplete.Count
			txt = mcolDownLoadComplete(i2)
			If CompareURL(txt, URL) Then
				blnDone = True
				Exit For
			End If
		Next
		Select Case mLink.InputMode
			Case clsLink.InputModes.manualinput
				' マニュアルモードではクリアは１度でいい。
				' 複数のドキュメントが到着するのはオートモード。
				FrameManager.Clear()
				' フレームマネージャモードの決定
				FrameManager.InputMode = mLink.InputMode
				FrameManager.DebugPrint()
			Case clsLink.InputModes.autoinput
                If Not blnDone Then
                    ' フレームマネージャモードの決定
                    FrameManager.InputMode = mLink.InputMode
                    ' フレームマネージャーへ追加する。
                    FrameManager.AddFrame(doc)
                    ' フレームマネージャーの状態を出力する。
                    FrameManager.DebugPrint()
                End If
		End Select
		' Once FrameURL itself completes, the reserved sub URL is cleared before it is loaded into
		' aib00contents, so a second completion of FrameURL does not load it again. Header-less
		' links keep the reservation.
		If mLink.InputMode = clsLink.InputModes.autoinput And Not (IsNothing(mLink.FrameURL)) Then
            If CompareURL(URL, mLink.FrameURL.ToString()) Then
                ' strSubURLから、サブフレーミングの可能性をチェック。
                strSubURL = strReservedSubURL
                If Not (strSubURL = "") And Not Link.NoHeaderFlag And Not gblnNoHeader Then
                    strReservedSubURL = ""
                    Navigate(strSubURL, 0, "aib00contents")
                End If
            End If
        End If
	End Sub

	Private Sub Browser0_DownloadComplete() Handles Browser0.DownloadComplete
		Dim temp As String
		Dim p As Object
		' Any error jumps straight to the end, so the steps after it are skipped.
		On Error GoTo ErrorHandler
		If cntDownLoadingURL > 0 Then
			cntDownLoadingURL = cntDownLoadingURL - 1
		End If
		' NoHit is raised whenever the counter is zero after this step, including when it was
		' already zero.
		If cntDownLoadingURL = 0 Then
			RaiseEvent NoHit()
		End If
		Select Case mLink.InputMode
			Case clsLink.InputModes.autoinput
				temp = mstrURL
				' The frames of the top document are searched for the current URL; when nothing
				' matches, the top document itself is added.
				p = mobjSearchDoc(Browser.Document, temp, 0)
				If IsNothing(p) Then
					p = Browser.Document '//変！要観察ポイント。
				End If
				If Not (p Is Nothing) Then
					FrameManager.InputMode = mLink.InputMode
					FrameManager.AddFrame(p)
					FrameManager.DebugPrint()
					If mcolDownLoadComplete Is Nothing Then
						mcolDownLoadComplete = New Collection
					End If
					' Recording the URL makes DocumentComplete skip AddFrame for this document.
					mcolDownLoadComplete.Add(temp)
				End If
		End Select
ErrorHandler:
	End Sub

	Private Sub Browser0_FileDownload(ByRef Cancel As Boolean) Handles Browser0.FileDownload
	End Sub

	Private Sub Browser0_NavigateComplete2(ByVal pDisp As Object, ByRef URL As Object) Handles Browser0.NavigateComplete2
		' WS2ではパラメータの二番目のＵＲＬが与えられない。
		On Error Resume Next
		' Gives the last redirected target its name from the browser object that completed the
		' navigation.
		If LastTargetURL = URL Then
			LastTargetName = pDisp.LocationName
		End If
	End Sub

	Private Sub Browser0_NewWindow2(ByRef ppDisp As Object, ByRef Cancel As Boolean) Handles Browser0.NewWindow2
		' The object from fMainForm.AddBrowser, built for this link with its child header flag,
		' becomes the window the new page opens in.
		ppDisp = fMainForm.AddBrowser((Me.Link), Me.Link.ChildNoHeaderFlag)
	End Sub

	Private Sub Browser_Quit(ByRef Cancel As Boolean) Handles Browser.Quit
        ' Both references point at the quitting browser, so both are dropped before listeners hear
        ' OnBrowserQuit.
        Browser = Nothing
        Browser0 = Nothing
		RaiseEvent OnBrowserQuit()
	End Sub

	Private Sub Browser_WindowActivate() Handles Browser.WindowActivate
	End Sub

	Private Sub Browser_WindowMove() Handles Browser.WindowMove
	End Sub

	Private Sub Browser_WindowResize() Handles Browser.WindowResize
	End Sub

	Private Sub Class_Initialize_Renamed()
		ValidTRs = New Collection
		ValidDDs = New Collection
		ValidPs = New Collection
		FrameManager = New clsFrameManager()
		FrameManager.ParentForm = Me
		' Makes the next auto-input navigation eligible for the FrameURL redirect in
		' BeforeNavigate2.
		boolFirstNavigate = False
		cntNaviAfterFill = 0
	End Sub

	Sub New()
		MyBase.New()
        Class_Initialize_Renamed()
	End Sub

	Private Sub Class_Terminate_Renamed()
		frames = Nothing
		dynframes = Nothing
		hrefitems = Nothing
		mvarItems = Nothing
	End Sub

    Public Sub OutputDebugInfo(ByRef category As String)
    End Sub

	Public Function WaitBrowserReady() As Boolean
	End Function

	Public Sub Fill(Optional ByRef argUserInfo As Object = Nothing)
		' 自動フィルのモードへ遷移
		If FrameManager.InputMode = clsLink.InputModes.noinput Then
			FrameManager.InputMode = mLink.InputMode
		End If
		Dim res As Boolean
		res = FrameManager.Fill(argUserInfo)
		If res Then
			RaiseEvent Hit(0)
		Else
			RaiseEvent NoHit()
		End If
	End Sub

	Public Sub Refresh()
	End Sub

    Public Sub SendString(ByVal vstrText As String)
		Dim lngRet As Integer
        Dim i As Integer
        Dim strChar As String
		Dim lngCharCode As Integer
        Try
			' WM_SETFOCUS is sent once to the browser window before the characters. Failures are
			' swallowed by the Catch.
			lngRet = SendMessage(Browser0.HWND, WM_SETFOCUS, 0, 0)
			For i = 1 To Len(vstrText)
				strChar = Mid(vstrText, i, 1)
				' Each character is sent as its Asc code in WM_CHAR messages; a double-byte code
				' goes as its lead byte, then its trail byte.
				lngCharCode = Asc(strChar)
				' Example: a code of 33440 is sent as 33440 \ 256 = 130, then 33440 And 255 = 160.
				If lngCharCode > 255 Then lngRet = SendMessage(Browser0.HWND, WM_CHAR, lngCharCode \ 256, 0)
				lngRet = SendMessage(Browser0.HWND, WM_CHAR, lngCharCode And 255, 0)
			Next
		Catch ex As Exception
		End Try
	End Sub

	' 以下独立して入力する項目
	Private Function SearchItemsDyn(ByRef doc As Object) As Boolean
		Dim InputTagCount As Integer
		Dim hoge As Boolean
        Dim strItemNames As String
        Dim strDocElement As String
		Dim strTemp As String
		Dim strCurrentTitle As String
		Dim PreviousURL As String
		Dim CollectionCount As Integer
		Dim ExistThisFrame As Boolean
		Dim tmpFrame As clsFrame
		On Error Resume Next
		tmpFrame = New clsFrame()
		InputTagCount = doc.All.tags("INPUT").length
		' An auto-input link records the frame even with no INPUT tags. An error while counting
		' leaves the count at 0, and the return value tells whether doc was added to dynframes.
		If (InputTagCount > 0 Or mLink.InputMode = clsLink.InputModes.autoinput) Then
			ExistThisFrame = True
			tmpFrame.document = doc
			If dynframes Is Nothing Then
				dynframes = New Collection
			End If
			dynframes.Add(tmpFrame)
		End If
		SearchItemsDyn = ExistThisFrame
	End Function

	Private Function InstrEx(Optional ByRef p As Object = Nothing, Optional ByRef string1 As String = "", Optional ByRef target As String = "")
		If IsNothing(p) Then
			p = 1
		End If
	End Function

    Private Sub ModifyBrowserStatusBar(ByRef msg As String)
		On Error Resume Next
        If Not Browser Is Nothing Then
            ' Errors, for example from a closed window, are ignored.
            CObj(Browser).StatusText = msg
        End If
	End Sub

	Private Function objTestSubmit_onclick() As Boolean
	End Function

    ''' <summary>
    ''' Uses the same browser reuse as the URL setter, and also passes flags and a target frame. A
    ''' non-empty strSubURL replaces the reservation; an empty one leaves any earlier reservation in
    ''' place.
    ''' </summary>
    Public Sub Navigate(ByRef strURL As String, Optional ByVal flag As Integer = 0, Optional ByRef targetframe As String = "", Optional ByRef strSubURL As String = "")
        On Error Resume Next
        If strURL = "" Then
            CObj(Browser).Visible = False
        ElseIf Browser Is Nothing Then
            Exit Sub
        Else
            ' まだ生きているかもしれないので再利用しよう。
            If Browser Is Nothing Then
                Browser = GetObject("", "InternetExplorer.Application")
                CObj(Browser).Visible = True
            Else
                ' Repeats until setting Visible raises no error, fetching a new browser object
                ' with GetObject after each failure.
                Do
                    Err.Clear()
                    CObj(Browser).Visible = True
                    If Err.Number = 0 Then Exit Do
                    Browser = Nothing
                    Browser = GetObject("", "InternetExplorer.Application")
                Loop
            End If
        End If
        cntLoadingURL = 0
        mvarURL = strURL
        If strURL = "HOME" Then
            Browser.GoHome()
        Else
            Browser.Navigate(strURL, flag, targetframe)
        End If
        If strSubURL <> "" Then
            strReservedSubURL = strSubURL
        End If
    End Sub

    Public Sub Click(ByRef FrameURL As String, ByRef nexturl As String)
    End Sub

    Public Sub BackToPrevForm()
    End Sub

    Public Sub FillNextUser()
    End Sub

    Private Sub HeaderProc(ByRef doc As Object, ByVal URL As String)
    End Sub

    Public Sub SetHeaderTitleColor()
    End Sub

    Public Sub Terminate()
        ' Forwards termination to the frame manager.
        FrameManager.Terminate()
    End Sub

    Public Function ModifyMailto(ByVal org As String) As String
        ' A Static local in an instance method, so the count is kept per object. It grows by one
        ' per rewrite and picks users in turn; past 1000, links come back unchanged.
        Static c As Short
        Dim bodyflag As Boolean
        Dim subjectflag As Boolean
        Dim newstring As String
        Dim retstr As String
        retstr = ""
        On Error GoTo errHandler
        If c > 1000 Then
            ModifyMailto = org
            Exit Function
        End If
        newstring = "Present"
        ' Subject and body are looked for in a lowercased copy; the link itself keeps its case.
        ' errHandler returns the link as it came, for example when Users.Count is 0 and Mod
        ' divides by zero.
        retstr = org
        org = StrConv(org, vbLowerCase)
        If InStr(org, "?subject") > 0 Then
            subjectflag = True
            If InStr(org, "&body") > 0 Then
                bodyflag = True
            End If
        ElseIf InStr(org, "?body") > 0 Then
            bodyflag = True
        End If
        Dim idx As Short
        ' Users are taken in rotation, 1-based. With 3 users and c = 4, 4 Mod 3 = 1, so
        ' Users.Item(2) is used.
        idx = c Mod Users.Count
        ' "mailto:a@b" becomes "mailto:a@b?subject=Present&body=" followed by the mail info, with
        ' "&" for "?" when the link has other parameters. When a subject exists, a body is
        ' appended. When a body exists, "%20:" and the info are appended to the end of the string.
        If (Not (subjectflag) And (Not (bodyflag))) Then
            retstr = retstr & IIf(InStr(org, "?") > 0, "&", "?") & "subject=" & newstring & "&body=" & Users.Item(idx + 1).GetMailInfo
        ElseIf subjectflag And (Not (bodyflag)) Then
            retstr = retstr & "&body=" & Users.Item(idx + 1).GetMailInfo
        ElseIf subjectflag And bodyflag Then
            retstr = retstr & "%20:" & Users.Item(idx + 1).GetMailInfo
        ElseIf (Not (subjectflag) And bodyflag) Then
            ' The "?body=" match ignores case. For example, "mailto:a@b?body=hi" becomes
            ' "mailto:a@b?subject=Present&body=hi%20:" followed by the mail info.
            retstr = Replace(retstr, "?body=", "?subject=" & newstring & "&body=", , , CompareMethod.Text)
            retstr = retstr & "%20:" & Users.Item(idx + 1).GetMailInfo
        Else
            ModifyMailto = vbNullString
            Exit Function
        End If
        c = c + 1
        ModifyMailto = retstr
        Exit Function
errHandler:
        ModifyMailto = retstr
    End Function

    ''' <summary>
    ''' Searches depth-first for a frame document whose URL matches per CompareURL. At each level,
    ''' GetMultiDoc10 yields at most ten frame documents; each is compared, and a non-matching one
    ''' that has frames is searched recursively. The first match is passed to WaitDocReady and
    ''' returned; Nothing means no frame matched.
    ''' </summary>
    Private Function mobjSearchDoc(ByVal doc As Object, ByVal URL As String, ByVal cntfraorg As Integer) As Object
        Dim i As Integer
        Dim cntfra As Integer
        Dim cntfra0 As Integer
        Dim dimdoc(20) As Object
        Dim returndoc As Object
        Dim n As Integer
        cntfra = GetMultiDoc10(doc, dimdoc(0), dimdoc(1), dimdoc(2), dimdoc(3), dimdoc(4), dimdoc(5), dimdoc(6), dimdoc(7), dimdoc(8), dimdoc(9))
        If cntfra > 10 Then
            ' ＶＢで一回にGETできる上限は１０だから、ココで頭押さえ。
            cntfra = 10
        End If
        For i = 0 To (cntfra - 1)
            returndoc = dimdoc(i)
            If IsNothing(returndoc) Then
            ElseIf CompareURL(returndoc.URL, URL) Then
                ' 初期化
                For n = 0 To dimdoc.GetUpperBound(0)
                    dimdoc(n) = Nothing
                Next
                mobjSearchDoc = returndoc
                WaitDocReady(returndoc)
                Exit Function
            Else
                cntfra0 = GetFramesLength(returndoc)
                If cntfra0 > 10 Then
                    ' ＶＢで一回にGETできる上限は１０だから、ココで頭押さえ。
                    cntfra0 = 10
                End If
                If cntfra0 > 0 Then
                    returndoc = mobjSearchDoc(returndoc, URL, cntfra0)
                    If Not IsNothing(returndoc) Then
                        ' 初期化
                        For n = 0 To dimdoc.GetUpperBound(0)
                            dimdoc(n) = Nothing
                        Next
                        mobjSearchDoc = returndoc
                        WaitDocReady(returndoc)
                        Exit Function
                    End If
                End If
            End If
        Next
        ' 初期化
        For n = 0 To dimdoc.GetUpperBound(0)
            dimdoc(n) = Nothing
        Next
        mobjSearchDoc = Nothing
        Exit Function
    End Function

    Public Sub WaitDocReady(ByRef objDoc As Object)
        Dim loopt As Integer
        Dim MyReadyState As String
        MyReadyState = ""

        On Error Resume Next
        Return
        loopt = GetTickCount()
        Do While Math.Abs(GetTickCount() - loopt) <= 300000
            MyReadyState = ""
            MyReadyState = objDoc.ReadyState
            Select Case MyReadyState
                Case "interactive", "complete"
                    Exit Sub
                Case "loading", "uninitialized"
                    Sleep(glngWaitTime)
                Case ""
                    Sleep(glngWaitTime)
                Case Else
                    Sleep(glngWaitTime)
            End Select
            System.Windows.Forms.Application.DoEvents()
        Loop
    End Sub

    Public Function CurrentURL() As String
        ' Header-less browsing reports the browser's real location. Otherwise DestURL is used,
        ' with the last redirected target as a fallback once it has a name.
        If Link.NoHeaderFlag Or gblnNoHeader Then
            CurrentURL = Browser.LocationURL
        Else
            CurrentURL = DestURL
            If DestURL = "" And Not (LastTargetURL = "") And Not (LastTargetName = "") Then
                CurrentURL = LastTargetURL
            End If
        End If
    End Function

    Public Function CurrentName() As String
        Dim txt As String
        Dim HWnd As Integer
        Dim r As Integer
        Dim strCaption As String
        On Error Resume Next
        If Link.NoHeaderFlag Or gblnNoHeader Then
            CurrentName = Browser.LocationName
            ' When the page has no title, the name is taken from the window caption, which ends
            ' at the first null character. The text before "- Microsoft Internet" is kept.
            If CurrentName = Browser.LocationURL Then
                CurrentName = ""
                ' The 1024-character buffer limits how much of the caption GetWindowText can
                ' return.
                strCaption = New String(Chr(0), 1024)
                HWnd = Browser0.HWND
                r = GetWindowText(HWnd, strCaption, Len(strCaption))
                r = InStr(strCaption, Chr(0))
                If r > 0 Then strCaption = Left(strCaption, r - 1)
                r = InStr(strCaption, "- Microsoft Internet")
                If r > 0 Then
                    strCaption = Left(strCaption, r - 1)
                End If
                CurrentName = strCaption
            End If
        Else
            ' Uses the same fallback rule as CurrentURL, so the name and the URL come from the
            ' same source.
            CurrentName = DestName
            If DestName = "" And Not (LastTargetURL = "") And Not (LastTargetName = "") Then
                CurrentName = LastTargetName
            End If
        End If
    End Function

    Public Sub Sleep(ByVal vlngTime As Integer)
        On Error Resume Next
        Dim retval As Boolean
        ' Detach stores the window handle and drops both references. Attach then looks the browser
        ' up again through fMainForm; if that lookup fails, both references stay Nothing.
        Me.Detach()
        Call gsubSleep(vlngTime)
        retval = Me.Attach
    End Sub

    Friend Function Attach() As Boolean
        On Error Resume Next
        If (mlngDetachedBrowserHwnd <> 0) Then
            Dim objBrowser As Object
            objBrowser = fMainForm.mobjGetBrowserByHwnd(mlngDetachedBrowserHwnd)
            If (objBrowser Is Nothing = False) Then
                Browser = objBrowser
                Browser0 = objBrowser
                Attach = True
            Else
                Attach = False
            End If
            ' The handle is reset to 0, so a second Attach without a new Detach returns False.
            mlngDetachedBrowserHwnd = Nothing
        Else
            Attach = False
        End If
    End Function

    'called from Sleep function. sleep時に分離する
    Friend Function Detach() As Boolean
        On Error Resume Next
        ' The handle is read before the references are cleared, because Attach finds the browser
        ' again only through it.
        mlngDetachedBrowserHwnd = CObj(Browser).hwnd
        Browser = Nothing
        Browser0 = Nothing
        Detach = True
    End Function

    Structure MyArrayStruct
        ''' <summary>
        ''' Each element is marshalled as an IDispatch interface when the structure is passed to
        ''' native code.
        ''' </summary>
        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.IDispatch)> Dim BrowserBuf() As Object
    End Structure
End Class
