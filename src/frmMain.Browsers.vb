' The partial frmMain code tracks Internet Explorer windows as clsInputForm entries in the shared
' Forms collection and keeps one of them in curForm as the current form. Browsers enter the list
' in two ways: AddBrowser starts a new IE instance, and shell-window registration events pass
' through GetAWindow and CheckWindow. The boolJustCreateBrowser flag and LastCreateBrowser stop a
' browser made by AddBrowser from being added a second time when its own registration event
' arrives. Both paths first prune dead entries with DeleteUnusedForm, then key the new entry "F"
' plus the shared BrowserCount, and end in SelectCurrentForm, which rewrites that browser's status
' bar. InitUser loads the user list from the profile and keeps showing the setup dialog until at
' least one user exists.
Imports System.Runtime.InteropServices
Imports Microsoft.VisualBasic.Compatibility.VB6
Imports System.Windows.Forms

Partial Class frmMain
    Inherits System.Windows.Forms.Form

    Public Sub mnuEditCut_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuEditCut.Click
        MsgBox(" 'mnuEditCut_Click' のｺｰﾄﾞを追加します。")
    End Sub
    ''' <summary>
    ''' Opening this menu runs the same action as clicking it; every Popup handler below forwards to
    ''' its Click handler in the same way.
    ''' </summary>
    Public Sub mnuEditUndo_Popup(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuEditUndo.Popup
        mnuEditUndo_Click(eventSender, eventArgs)
    End Sub
    Public Sub mnuEditUndo_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuEditUndo.Click
        MsgBox(" 'mnuEditUndo_Click' のｺｰﾄﾞを追加します。")
    End Sub
    ''' <summary>
    ''' Because of the forwarding, merely opening this item's popup closes the form, just as a click
    ''' does.
    ''' </summary>
    Public Sub mnuFileExit_Popup(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuFileExit.Popup
        mnuFileExit_Click(eventSender, eventArgs)
    End Sub
    Public Sub mnuFileExit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuFileExit.Click
        Me.Close()
    End Sub
    Public Sub mnuFileSend_Popup(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuFileSend.Popup
        mnuFileSend_Click(eventSender, eventArgs)
    End Sub
    Public Sub mnuFileSend_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuFileSend.Click
        MsgBox(" 'mnuFileSend_Click' のｺｰﾄﾞを追加します。")
    End Sub
    Public Sub mnuFilePrint_Popup(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuFilePrint.Popup
        mnuFilePrint_Click(eventSender, eventArgs)
    End Sub
    Public Sub mnuFilePrint_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuFilePrint.Click
        MsgBox(" 'mnuFilePrint_Click' のｺｰﾄﾞを追加します。")
    End Sub
    Public Sub mnuFilePrintPreview_Popup(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuFilePrintPreview.Popup
        mnuFilePrintPreview_Click(eventSender, eventArgs)
    End Sub
    Public Sub mnuFilePrintPreview_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuFilePrintPreview.Click
        MsgBox(" 'mnuFilePrintPreview_Click' のｺｰﾄﾞを追加します。")
    End Sub
    Public Sub mnuFilePageSetup_Popup(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuFilePageSetup.Popup
        mnuFilePageSetup_Click(eventSender, eventArgs)
    End Sub
    Public Sub mnuFilePageSetup_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuFilePageSetup.Click
    End Sub
    Public Sub mnuFileProperties_Popup(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuFileProperties.Popup
        mnuFileProperties_Click(eventSender, eventArgs)
    End Sub
    Public Sub mnuFileProperties_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuFileProperties.Click
        MsgBox(" 'mnuFileProperties_Click' のｺｰﾄﾞを追加します。")
    End Sub
    Public Sub mnuFileSaveAll_Popup(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuFileSaveAll.Popup
        mnuFileSaveAll_Click(eventSender, eventArgs)
    End Sub
    Public Sub mnuFileSaveAll_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuFileSaveAll.Click
        MsgBox(" 'mnuFileSaveAll_Click' のｺｰﾄﾞを追加します。")
    End Sub
    Public Sub mnuFileSaveAs_Popup(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuFileSaveAs.Popup
        mnuFileSaveAs_Click(eventSender, eventArgs)
    End Sub
    Public Sub mnuFileSaveAs_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuFileSaveAs.Click
        MsgBox(" 'mnuFileSaveAs_Click' のｺｰﾄﾞを追加します。")
    End Sub
    Public Sub mnuFileSave_Popup(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuFileSave.Popup
        mnuFileSave_Click(eventSender, eventArgs)
    End Sub
    Public Sub mnuFileSave_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuFileSave.Click
        MsgBox(" 'mnuFileSave_Click' のｺｰﾄﾞを追加します。")
    End Sub
    Public Sub mnuFileClose_Popup(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuFileClose.Popup
        mnuFileClose_Click(eventSender, eventArgs)
    End Sub
    Public Sub mnuFileClose_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuFileClose.Click
        MsgBox(" 'mnuFileClose_Click' のｺｰﾄﾞを追加します。")
    End Sub
    Public Sub mnuFileOpen_Popup(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuFileOpen.Popup
        mnuFileOpen_Click(eventSender, eventArgs)
    End Sub
    Public Sub mnuFileOpen_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuFileOpen.Click
    End Sub
    Public Sub mnuFileNew_Popup(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuFileNew.Popup
        mnuFileNew_Click(eventSender, eventArgs)
    End Sub
    Public Sub mnuFileNew_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuFileNew.Click
        MsgBox(" 'mnuFileNew_Click' のｺｰﾄﾞを追加します。")
    End Sub
    ''' <summary>
    ''' Each Hit event from the current form adds one to the form-level HitCnt and shows the running
    ''' total; the count is not reset when curForm changes.
    ''' </summary>
    Private Sub curForm_Hit(ByRef level As Object) Handles curForm.Hit
        HitCnt = HitCnt + 1
        Me.lblHitCnt.Text = CStr(HitCnt)
    End Sub
    Private Sub curForm_OnBrowserQuit() Handles curForm.OnBrowserQuit
        If glngBarMode <> 2 Then
        End If
        ' Setting the WithEvents field to Nothing detaches these handlers from the quitting
        ' browser, and the next SelectCurrentForm then takes its Else branch.
        curForm = Nothing
    End Sub
    Private Sub curForm_OnBrowserStatus(ByRef status As Object) Handles curForm.OnBrowserStatus

    End Sub

    ''' <summary>
    ''' GetObject with an empty path and the class name yields an InternetExplorer.Application
    ''' object; returning it through ppDisp hands the new window to that object, which also becomes
    ''' the current form's browser, so curForm must be set.
    ''' </summary>
    Private Sub rootBrowser_NewWindow2(ByRef ppDisp As Object, ByRef Cancel As Boolean)
        'MSDNのサンプルコード
        ppDisp = GetObject("", "InternetExplorer.Application")
        curForm.Browser = ppDisp
    End Sub

    Private Sub TestInit()

    End Sub
    Private Sub PlaceControls()
        On Error Resume Next

    End Sub
    Public Sub Flash()

    End Sub
    Private Sub objShellWindows_WindowRegistered(ByVal lCookie As Integer) Handles objShellWindows.WindowRegistered
        '有効ならば入力ブラウザの位置を設定する
        Dim Positioned As Boolean = False

        On Error Resume Next
        ' With no index, GetAWindow examines only the newest shell window, so each registration
        ' offers just the last window to the tracking list; errors are ignored.
        GetAWindow()

        If gblnExpert And gblnConstEnabled And Positioned Then
            With curForm.Browser
                .Left = glngConstLeft
                .Top = glngConstTop
                .Width = glngConstWidth
                .Height = glngConstHeight
            End With
        End If
    End Sub
    Private Sub objShellWindows_WindowRevoked(ByVal lCookie As Integer) Handles objShellWindows.WindowRevoked
    End Sub
    ''' <summary>
    ''' Returns the new IE object, or Nothing if any step after the cleanup fails.
    ''' </summary>
    Public Function AddBrowser(ByRef orgLink As clsLink, Optional ByVal ChildNoHeader As Boolean = False) As Object
        ' Cleanup errors, including a Forms collection that does not exist yet, are ignored here;
        ' the handler then switches to reporting failures.
        On Error Resume Next

        DeleteUnusedForm()

        On Error GoTo L0

        Dim f As clsInputForm
        Dim l As clsLink
        Dim b

        '新しく追加するオブジェクト分のメモリを確保するための追加記述 2005/02/05
        f = New clsInputForm

        '誰が要求する場合でも同じユーザーリストを必要とするため、1つ目のユーザー固定とする
        If Users.Count > 0 Then
            ' Collection indices start at 1, so this is the first loaded user; when there are no
            ' users, UserInfo is left unset.
            f.UserInfo = CType(Users.Item(1), clsUserInfo)
        End If

        BrowserCount = BrowserCount + 1
        ' BrowserCount is shared with GetAWindow, so keys stay unique across both paths: after
        ' three browsers, the next key is "F4".
        f.key = "F" & CStr(BrowserCount)
        If Forms Is Nothing Then
            Forms = New Collection
        End If

        Forms.Add(f, f.key)

        l = New clsLink
        ' The flags below are set on the new link l, so the caller's orgLink object is left
        ' unchanged.
        orgLink.CopyTo(l)
        If ChildNoHeader Then
            l.NoHeaderFlag = True
            l.ChildNoHeaderFlag = True
        End If
        f.Link = l
        ' The flag must be raised before the IE instance is created, because the window's
        ' registration event reaches CheckWindow, which consumes the flag and skips that window
        ' once.
        boolJustCreateBrowser = True
        b = GetObject("", "InternetExplorer.Application")
        ' CheckWindow also compares windows against LastCreateBrowser, so this browser is
        ' recognised even after the flag is cleared.
        LastCreateBrowser = b
        f.Browser = b
        f.Browser0 = b

        AddBrowser = b
        ' Makes the new form current and rewrites its status bar.
        SelectCurrentForm(f)
        '上記関数内にてstatus barのカスタマイズを行う
        Exit Function
L0:
        ' The form may already be in Forms when this message appears.
        MsgBox(Err.Description)
    End Function
    ''' <summary>
    ''' A form with the same key as curForm leaves curForm unchanged, but the status bar is
    ''' refreshed in every case.
    ''' </summary>
    Public Sub SelectCurrentForm(ByRef Form_Renamed As clsInputForm)
        If Not curForm Is Nothing Then
            If curForm.key <> Form_Renamed.key Then
                curForm = Form_Renamed
            End If
        Else
            curForm = Form_Renamed
        End If
        ModifyBrowserStatusBar(curForm)
    End Sub
    Private Sub toolMain_MouseUp(ByRef Button As Short, ByRef Shift As Short, ByRef x As Single, ByRef y As Single)
        ' Button value 2 is the right mouse button.
        If Button = 2 Then
            mnuRight.Visible = True
        End If
    End Sub

    Private Sub InitToolBar()
        ' Sets the form height to 30 times tppy twips, converted to pixels.
        Height = TwipsToPixelsY(30 * tppy)
    End Sub
    ''' <summary>
    ''' Hides every user button, runs the first-run or one-time announcement setup, then loads
    ''' visible users into Users, looping through the setup dialog until at least one exists.
    ''' </summary>
    Private Sub InitUser()
        Dim cnt As Short
        Dim i As Short
        Dim frmNewSet As frmSetupMain

        On Error Resume Next

        'ユーザーボタンの初期化
        For i = ibnUsers.LBound To ibnUsers.UBound
            ibnUsers.Item(i).Visible = False
        Next

        ' A missing user data file is taken to mean the first run, so the user is sent straight to
        ' the setup dialog.
        If IO.File.Exists(UserDataIniFileName) = False Then
            '初回起動
            MsgBox("名前、住所などの情報を登録してください。")
            frmNewSet = New frmSetupMain
            frmNewSet.ShowDialog()
        Else
            Dim blnAnswer As System.Windows.Forms.DialogResult
            Dim strV09Message As String = GetRegData("V09Message", "")
            Dim m As String = "V0.9.0より新たに携帯電話,ID,パスワード,番地と建物名の分離をサポートしました。情報を登録しますか？"
            ' An empty registry value means the announcement has not been shown yet; it is written
            ' as "True" before asking, so the question appears only once, whatever the answer.
            If strV09Message = "" Then
                Call SetRegData("V09Message", "True")
                blnAnswer = MsgBox(m, MsgBoxStyle.OKCancel)
                If blnAnswer = System.Windows.Forms.DialogResult.OK Then
                    frmNewSet = New frmSetupMain
                    frmNewSet.ShowDialog()
                End If
            End If
        End If

' Reloading restarts here after the setup dialog. Users are rebuilt on every pass; Forms is made
' only once, so the tracked forms are kept when the user data is updated.
NEXT_USER:

        Users = New Collection
        If Forms Is Nothing Then Forms = New Collection

        Dim u As clsUserInfo
        ' The loop is inclusive, giving FAMILY_MAX+1 slots tagged "USER0", "USER1" and so on; only
        ' slots that pass CheckVisible are added, so Users holds 1-based indices with hidden slots
        ' skipped.
        For i = 0 To FAMILY_MAX
            u = New clsUserInfo

            u.tag = "USER" & CStr(i)
            If u.CheckVisible() Then
                '表示してよい
                u.GetFromProfile()

                Users.Add(u)

                cnt = cnt + 1
                If cnt > ibnUsers.Count Then
                End If
            End If
        Next

        ' cnt is not reset on the jump back, but it can only be zero when the loop repeats.
        nouser = (cnt = 0)

        If nouser Then
            Dim blnAnswer As System.Windows.Forms.DialogResult

            blnAnswer = MessageBox.Show("情報が登録されていません。情報が登録されていないと正しく動作しません。登録をしますか?" _
                                        , "melvaTec", MessageBoxButtons.OKCancel)

            ' Cancel ends the whole process immediately with End, skipping normal form closing.
            If blnAnswer = System.Windows.Forms.DialogResult.Cancel Then
                '登録をしない、ということなので、終了する
                End
            End If

            ' If an earlier setup dialog was created above, that instance is shown again rather
            ' than a new one.
            If IsNothing(frmNewSet) Then
                frmNewSet = New frmSetupMain
            End If

            frmNewSet.ShowDialog()
            'インポートしたりして、データを入れてくれた場合、再度ユーザーデータを読み込む
            GoTo NEXT_USER
        End If
    End Sub

    Private Sub InitUserButton()

    End Sub

    Private Sub ReadAPersonData(ByRef user As clsUserInfo, ByRef Index As Short)
    End Sub

    Private Sub ShiftLinks(ByRef cntNewUser As Short)
        Dim ShiftX As Short

        ' Example: if cmdUser(0) is 1200 twips wide and cntNewUser is 2, both buttons move 2400
        ' twips right; a Short result above 32767 raises an overflow.
        ShiftX = PixelsToTwipsX(cmdUser(0).Width) * cntNewUser
        With cmdBrowser
            .Left = TwipsToPixelsX(PixelsToTwipsX(.Left) + ShiftX)
        End With
        With cmdChanceit
            .Left = TwipsToPixelsX(PixelsToTwipsX(.Left) + ShiftX)
        End With
    End Sub

    Private Sub InitTestURL()
    End Sub

    Private Sub DrawVSeparater(ByRef x As Short, ByRef Y1 As Short, ByRef Y2 As Short)
    End Sub

    ''' <summary>
    ''' Builds the status text from the assembly's version Comments field plus a mode label taken
    ''' from the form's link, unless the browser is showing a URL; errors are ignored, so a form
    ''' without a browser is skipped.
    ''' </summary>
    Private Sub ModifyBrowserStatusBar(ByRef fm As clsInputForm)
        Dim sv As String
        Dim nv As String

        On Error Resume Next

        sv = CStr(CObj(fm.Browser).StatusText)

        ' Status text starting with "http" (which also covers "https") is a link URL the browser
        ' is displaying, so it is left untouched.
        If sv.StartsWith("http") = True Then
            '入力ページの場合にはﾘﾝｸ先URLを表示する
            Exit Sub
        End If

        'バージョン情報を入れる
        nv = System.Diagnostics.FileVersionInfo.GetVersionInfo(System.Reflection.Assembly.GetExecutingAssembly.Location).Comments

        If fm.Link Is Nothing = False Then
            '自動入力モードなのか手動入力モードなのかステータスバーに表示する
            Select Case fm.Link.InputMode
                Case clsLink.InputModes.autoinput
                    ' For a blank destination only the mode label is shown; otherwise the
                    ' destination URL follows it, and gblnAuto chooses between the running and
                    ' paused wording.
                    If InStr(fm.DestURL, "about:blank") > 0 Then
                        If gblnAuto Then
                            nv &= "(自動入力モード) "
                        Else
                            nv &= "(自動入力停止中...) "

                        End If
                    Else
                        If gblnAuto Then
                            nv &= "(自動入力モード) " & fm.DestURL
                        Else
                            nv &= "(自動入力停止中...　[Go]ボタンで入力します) " & fm.DestURL
                        End If
                    End If
                Case clsLink.InputModes.manualinput
                    nv &= "(手動入力モード)"
                Case Else
                    nv = nv
            End Select
        End If

        ' The text is written back even when no link is set, in which case it holds the version
        ' comment alone.
        CObj(fm.Browser).StatusText = nv

    End Sub

    ''' <summary>
    ''' Only the form with the given key gets the text, if it has a browser. Loop errors are
    ''' ignored.
    ''' </summary>
    Public Sub SetBrowserStatusBar(ByRef key As String, ByRef txt As String)
        ' If Forms has not been created, the error is swallowed and nothing changes.
        On Error Resume Next

        Dim i As Integer
        For i = 1 To Forms.Count()
            If Forms.Item(i) Is Nothing = False Then
                If Forms.Item(i).key = key And Forms.Item(i).Browser Is Nothing = False Then
                    Forms.Item(i).Browser.StatusText = txt
                    Exit For
                End If
            End If
        Next
    End Sub
    Public Sub RaiseCurrentBrowser()
        Dim i As Integer

        On Error GoTo L0

        ' If reading the handle fails, control jumps to L0, so the status bar is not refreshed.
        i = CInt(CObj(curForm.Browser0).Handle.ToInt32)
        ModifyBrowserStatusBar(curForm)

L0:
    End Sub
    ''' <summary>
    ''' Copies the current browser's geometry into the four arguments; on an error, such as having
    ''' no current form, the remaining arguments keep their incoming values.
    ''' </summary>
    Public Sub GetCurrentBrowserPos(ByRef lngLeft As Integer, ByRef lngTop As Integer, ByRef lngWidth As Integer, ByRef lngHeight As Integer)
        On Error GoTo L0
        With curForm.Browser
            lngLeft = .Left
            lngTop = .Top
            lngWidth = .Width
            lngHeight = .Height
        End With
L0:
    End Sub

    Public Sub UpdateUserData()

        ' Reloads Users through InitUser; tracked forms in Forms survive the reload.
        InitUser()

    End Sub
    ''' <summary>
    ''' Returns a relative ".\icons\" path for a name not yet used in the application's icons
    ''' folder.
    ''' </summary>
    Private Function MakeLocalIconFileName(ByRef FileName As String) As String
        Dim FullPathOfLocalIcon As String
        Dim LocalIconSize As Integer
        Dim FileNameMain As String
        Dim FileNameExt As String
        Dim FileNameSeq As Short
        Dim posExt As Short

        On Error Resume Next

        FullPathOfLocalIcon = Compatibility.VB6.GetPath() & "\icons\" & FileName
        LocalIconSize = 0

        ' With Resume Next active, FileLen failing sets Err instead of jumping; error 53 means the
        ' file is missing, so the plain name is free.
        LocalIconSize = FileLen(FullPathOfLocalIcon)
        '存在しない場合
        If Err.Number = 53 Then
            'ファイルが存在しない
            Err.Clear()
            MakeLocalIconFileName = ".\icons\" & FileName
            Exit Function
        End If
        Err.Clear()
        ' The name is split at the first dot, so "my.file.ico" yields "my" and ".file.ico" and the
        ' candidates become "my0.file.ico", "my1.file.ico" and so on.
        posExt = InStr(FileName, ".")
        If posExt <= 0 Then
            'ファイル名がない
            Exit Function
        End If
        FileNameMain = Microsoft.VisualBasic.Left(FileName, posExt - 1)
        FileNameExt = Microsoft.VisualBasic.Mid(FileName, posExt)

        ' Example: if "a.ico" and "a0.ico" exist but "a1.ico" does not, the result is
        ' ".\icons\a1.ico"; errors other than 53 count as taken, and if all 10000 candidates are
        ' taken the result is Nothing.
        For FileNameSeq = 0 To 9999
            FullPathOfLocalIcon = Compatibility.VB6.GetPath() & "\icons\" & FileNameMain & CStr(FileNameSeq) & FileNameExt
            LocalIconSize = 0
            LocalIconSize = FileLen(FullPathOfLocalIcon)
            '存在しない場合
            If Err.Number = 53 Then
                'ファイルが存在しない
                Err.Clear()
                MakeLocalIconFileName = ".\icons\" & FileNameMain & CStr(FileNameSeq) & FileNameExt
                Exit Function
            End If
            Err.Clear()
        Next

    End Function
    ''' <summary>
    ''' Removes and terminates forms whose browser is gone; if Forms is Nothing the error passes up
    ''' to the caller.
    ''' </summary>
    Private Sub DeleteUnusedForm()
        Dim i As Integer
        Dim s As String
        Dim NullCnt As Integer
        Dim NoBrowserCount As Integer

        '消滅したブラウザに対応するFormのオブジェクトは削除する
        '消滅したフォームも同様。もともと見かけないフォームへのオブジェクトは削除(NULLをいれる)

        For i = Forms.Count() To 1 Step -1
            ' Entries that are Nothing are only counted; they stay in the collection.
            If Forms.Item(i) Is Nothing Then
                NullCnt = NullCnt + 1
            Else
                'フォームはあるがブラウザが入っていない場合
                If Forms.Item(i).Browser Is Nothing Then
                    NoBrowserCount = NoBrowserCount + 1
                    Forms.Item(i).Terminate()
                    Forms.Remove(i)
                End If
            End If
        Next

        s = "Forms " + CStr(Forms.Count()) + " - Nothing " + CStr(NullCnt) + ", NoBrowser " + CStr(NoBrowserCount)
    End Sub

    Private Sub GetAllWindows()
        Dim cnt As Integer
        Dim i As Integer

        cnt = objShellWindows.Count()


        ' ShellWindows items are indexed from 0 to Count-1, unlike the 1-based Forms collection.
        For i = 0 To cnt - 1
            GetAWindow(i)
        Next
    End Sub
    Private Sub GetAWindow(Optional ByVal Index As Integer = -1)
        Dim h As Object
        Dim e As clsInputForm

        On Error Resume Next

        If Index < 0 Then
            ' An index of -1 selects the last shell window, which is normally the one just
            ' registered.
            Index = objShellWindows.Count - 1
        End If

        ' CheckWindow returns True for windows that must not be added, such as ones already
        ' tracked, the one just created by AddBrowser, or a failed lookup.
        If CheckWindow(Index) Then
            Exit Sub
        End If

        DeleteUnusedForm()

        On Error GoTo L0

        '新しく追加するオブジェクト分のメモリを確保する
        e = New clsInputForm
        '誰が要求する場合でも同じユーザーリストを必要とするため、1つ目のユーザー固定とする
        If Users.Count > 0 Then
            e.UserInfo = CType(Users.Item(1), clsUserInfo)
        End If

        'このフォームのID
        '新しいフォームを作る
        BrowserCount = BrowserCount + 1
        e.key = "F" & CStr(BrowserCount)
        Forms.Add(e, e.key)

        Dim l As clsLink
        l = New clsLink
        ' Windows found this way have no originating link, so they get a fresh link with both
        ' no-header flags set.
        l.NoHeaderFlag = True
        l.ChildNoHeaderFlag = True
        e.Link = l

        h = objShellWindows.Item(Index)
        ' The shell window object itself becomes both Browser and Browser0.
        e.Browser = h
        e.Browser0 = h

        SelectCurrentForm(e)

        Exit Sub
L0:
        MsgBox(Err.Description)
    End Sub
    ''' <summary>
    ''' True means the window is skipped; False means GetAWindow should add it to Forms.
    ''' </summary>
    Private Function CheckWindow(ByVal Index As Integer) As Boolean
        Dim h As Object
        Dim i As Integer

        On Error GoTo L0

        h = objShellWindows.Item(Index)

        If IsNothing(h) Then
            ' A missing window is treated as "skip", so no empty form is created for it.
            CheckWindow = True
            Exit Function
        End If

        If h.ReadyState = SHDocVw.tagREADYSTATE.READYSTATE_COMPLETE Then
        End If

        On Error Resume Next
        ' Positioning happens before the skip checks, so in expert mode with fixed placement
        ' enabled, every examined window is moved, including ones that are already tracked or just
        ' created.
        If gblnExpert = True And gblnConstEnabled Then
            With h
                .Left = glngConstLeft
                .Top = glngConstTop
                .Width = glngConstWidth
                .Height = glngConstHeight
            End With
        End If

        ' The flag is consumed here, so only the first window examined after AddBrowser is skipped
        ' this way.
        If boolJustCreateBrowser Then
            boolJustCreateBrowser = False
            CheckWindow = True
            Exit Function
        End If

        '新しく作った場合には間違えてカウントしなくなるようにする。
        If h Is LastCreateBrowser Or boolJustCreateBrowser Then
            CheckWindow = True
            Exit Function
        End If

        ' A window already held by any form is not added again.
        For i = Forms.Count() To 1 Step -1
            If h Is Forms.Item(i).Browser Then
                CheckWindow = True
                Exit Function
            End If
        Next

        ' Reaching this point leaves the default False, so the window is new and gets added.
        Exit Function
L0:
        ' Any error before the positioning step makes the window count as skipped.
        CheckWindow = True
    End Function
End Class
