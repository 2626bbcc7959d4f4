Imports melvaTec

''' <summary>
''' The setup dialog saves persons, addresses and comments to the INI files through the kernel32
''' stand-in; the palette shows what was saved.
''' </summary>
Public Class SetupTests
    ''' <summary>
    ''' xUnit builds a new instance for each test, so every test starts from a reset sandbox with
    ''' V09Message saved as "True" under melvatec/data.
    ''' </summary>
    Public Sub New()
        Sandbox.Reset()
        SaveSetting("melvatec", "data", "V09Message", "True")
    End Sub

    ''' <summary>
    ''' Sets the name, kana, birth year, phone, e-mail, ID and password fields and marks the person
    ''' visible. It then selects tab 1 to set zip, prefecture and address, and leaves the dialog on
    ''' tab 0. Passing "" for pref leaves the prefecture unset.
    ''' </summary>
    Private Shared Sub FillPerson(dlg As frmSetupMain, name1 As String, name2 As String, pref As String)
        dlg.txtName1.Text = name1
        dlg.txtName2.Text = name2
        dlg.txtNameKana1.Text = "やまだ"
        dlg.txtNameKana2.Text = "たろう"
        dlg.txtBirthYear.Text = "1980"
        dlg.txtTel1.Text = "03"
        dlg.txtEmail1.Text = "taro"
        dlg.txtEmail2.Text = "example.com"
        dlg.txtID.Text = "taro01"
        dlg.txtPassword.Text = "secret1"
        dlg.chkVisible.Checked = True
        dlg.TabControl1.SelectedIndex = 1
        dlg.txtZip1.Text = "100"
        dlg.txtZip2.Text = "0001"
        dlg.cmbPref.Text = pref
        dlg.txtAddress1.Text = "千代田区"
        dlg.TabControl1.SelectedIndex = 0
    End Sub

    <Fact>
    Public Sub FirstRunSavesThePersonAndOpensThePaletteWithIt()
        ' Every message box is answered OK, and each form that appears is handed to the Sub. Here
        ' that fills the setup dialog and presses OK, so StartProgram can go on to open the
        ' palette.
        Ui.Watch(Function(t) DialogResult.OK,
                 Sub(f)
                     FillPerson(CType(f, frmSetupMain), "山田", "太郎", "東京都")
                     CType(f, frmSetupMain).cmdOK.PerformClick()
                 End Sub)
        StartProgram()
        Ui.StopWatching()
        ' Seen records the shown items in order: first the register prompt's text, then the setup
        ' form's name.
        Assert.Equal({"名前、住所などの情報を登録してください。", "frmSetupMain"}, Ui.Seen)
        Dim ini = Sandbox.ReadIni("userdata.ini")
        Assert.Contains("[USER0]", ini)
        Assert.Contains("Name1=山田", ini)
        Assert.Contains("Prefecture=東京都", ini)
        Dim palette = gfrmFloatMain
        Assert.Equal("太郎", palette.cmbUsers.Items(0))
        ' The palette buttons carry derived values in their tooltips. Button 0 joins Name1 and
        ' Name2 with a full-width space. Button 6 shows the hiragana kana in katakana. Button 16
        ' joins 100 and 0001 as 1000001. Button 27 joins the e-mail parts with @.
        Assert.Equal("山田　太郎", palette.ToolTip1.GetToolTip(palette.cmdText.Item(0)))
        Assert.Equal("ヤマダ　タロウ", palette.ToolTip1.GetToolTip(palette.cmdText.Item(6)))
        Assert.Equal("1000001", palette.ToolTip1.GetToolTip(palette.cmdText.Item(16)))
        Assert.Equal("taro@example.com", palette.ToolTip1.GetToolTip(palette.cmdText.Item(27)))
        Assert.Equal("secret1", palette.ToolTip1.GetToolTip(palette.cmdTextPassword))
        palette.Hide()
    End Sub

    <Fact>
    Public Sub OKWithNoVisiblePersonAsksAgainAndWritesNothing()
        Dim dlg As New frmSetupMain
        Ui.Watch(Function(t) DialogResult.OK)
        dlg.Show()
        FillPerson(dlg, "山田", "太郎", "東京都")
        ' With the only person hidden, OK is refused: the dialog stays open and no INI file is
        ' created.
        dlg.chkVisible.Checked = False
        dlg.cmdOK.PerformClick()
        Ui.Pump()
        Ui.StopWatching()
        Assert.StartsWith("表示されるユーザがいません。", Ui.Seen(0))
        Assert.True(dlg.Visible)
        Assert.False(IO.File.Exists(UserDataIniFileName))
        dlg.Hide()
    End Sub

    <Fact>
    Public Sub OKWithoutPrefectureOffersTheAddressTab()
        Dim dlg As New frmSetupMain
        Ui.Watch(Function(t) DialogResult.OK)
        dlg.Show()
        ' An empty prefecture makes OK ask about the address. Answering OK moves the dialog to tab
        ' 1, as asserted below, and nothing is saved.
        FillPerson(dlg, "山田", "太郎", "")
        dlg.cmdOK.PerformClick()
        Ui.Pump()
        Ui.StopWatching()
        Assert.Equal({"住所が設定されていません。設定しますか?"}, Ui.Seen)
        Assert.Equal(1, dlg.TabControl1.SelectedIndex)
        Assert.False(IO.File.Exists(UserDataIniFileName))
        dlg.Hide()
    End Sub

    <Fact>
    Public Sub OKWhileTheSettingsFileIsLockedSaysSoAndKeepsTheDialogOpen()
        ' The file already holds one visible person, so the save attempt targets an existing file.
        IO.File.WriteAllText(UserDataIniFileName, "[USER0]" & vbLf & "Visible=True" & vbLf & "Name1=山田" & vbLf)
        Dim dlg As New frmSetupMain
        Ui.Watch(Function(t) DialogResult.OK)
        dlg.Show()
        FillPerson(dlg, "佐藤", "花子", "大阪府")
        ' Holding the file open with only FileShare.Read makes the dialog's write fail while the
        ' Using block lasts.
        Using IO.File.Open(UserDataIniFileName, IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.Read)
            dlg.cmdOK.PerformClick()
            Ui.Pump()
        End Using
        Ui.StopWatching()
        ' Only the text before the first carriage return of each message is compared.
        Assert.Equal({UserDataIniFileName & " に保存できませんでした。"}, Ui.Seen.Select(Function(t) t.Split(CChar(vbCr))(0)))
        Assert.True(dlg.Visible)
        ' Once the lock is released, the file still lacks the second person, so the failed save
        ' left nothing behind.
        Assert.DoesNotContain("佐藤", Sandbox.ReadIni("userdata.ini"))
        dlg.Hide()
    End Sub

    <Fact>
    Public Sub NoVisibleUserAtStartAsksToRegister()
        ' USER0 has no Visible=True line, so at start no person counts as visible and the register
        ' prompt appears.
        IO.File.WriteAllText(UserDataIniFileName, "[USER0]" & vbLf & "Name1=山田" & vbLf)
        Ui.Watch(Function(t) DialogResult.OK,
                 Sub(f)
                     FillPerson(CType(f, frmSetupMain), "佐藤", "花子", "大阪府")
                     CType(f, frmSetupMain).cmdOK.PerformClick()
                 End Sub)
        StartProgram()
        Ui.StopWatching()
        Assert.StartsWith("情報が登録されていません。", Ui.Seen(0))
        Assert.Equal("花子", gfrmFloatMain.cmbUsers.Items(0))
        gfrmFloatMain.Hide()
    End Sub

    <Fact>
    Public Sub SecondPersonAppearsInTheComboAndSwitchesTheButtons()
        IO.File.WriteAllText(UserDataIniFileName, "[USER0]" & vbLf & "Visible=True" & vbLf & "Name1=山田" & vbLf & "Name2=太郎" & vbLf & "[ADDRESS]" & vbLf & "Prefecture=東京都" & vbLf)
        StartProgram()
        Dim palette = gfrmFloatMain
        Ui.Watch(Function(t) DialogResult.OK,
                 Sub(f)
                     Dim dlg = CType(f, frmSetupMain)
                     Assert.Equal("山田", dlg.txtName1.Text)
                     ' Index 1 selects a second person slot, so filling it adds 佐藤 花子 and keeps 山田
                     ' as USER0.
                     dlg.cmbPerson.SelectedIndex = 1
                     FillPerson(dlg, "佐藤", "花子", "大阪府")
                     dlg.cmdOK.PerformClick()
                 End Sub)
        palette.MenuItem4.PerformClick()
        Ui.StopWatching()
        Assert.Equal({"太郎", "花子"}, palette.cmbUsers.Items.Cast(Of String)())
        ' Changing the combo selection switches both the button tooltips and gobjCurrentUserInfo
        ' to the second person.
        palette.cmbUsers.SelectedIndex = 1
        Assert.Equal("佐藤　花子", palette.ToolTip1.GetToolTip(palette.cmdText.Item(0)))
        Assert.Equal("佐藤", gobjCurrentUserInfo.Name1)
        palette.Hide()
    End Sub

    <Fact>
    Public Sub CommentsAreSavedToSystemIniAndShownOnThePalette()
        ' This is one visible person with a prefecture, the same minimal file as the previous
        ' test, so startup reaches the palette.
        IO.File.WriteAllText(UserDataIniFileName, "[USER0]" & vbLf & "Visible=True" & vbLf & "Name2=太郎" & vbLf & "[ADDRESS]" & vbLf & "Prefecture=東京都" & vbLf)
        StartProgram()
        Dim palette = gfrmFloatMain
        Ui.Watch(Function(t) DialogResult.OK,
                 Sub(f)
                     Dim dlg = CType(f, frmSetupMain)
                     dlg.TabControl1.SelectedIndex = 2
                     ' The comment at list index 1 is saved under key CAPTION2 in system.ini. It
                     ' shows on palette button 31, and a new dialog loads it back into the same
                     ' list slot.
                     dlg.lstComments.SelectedIndex = 1
                     dlg.txtSelectedComment.Text = "よろしくお願いします"
                     dlg.cmdOK.PerformClick()
                 End Sub)
        palette.MenuItem4.PerformClick()
        Ui.StopWatching()
        Assert.Contains("CAPTION2=よろしくお願いします", Sandbox.ReadIni("system.ini"))
        Assert.Equal("よろしくお願いします", palette.ToolTip1.GetToolTip(palette.cmdText.Item(31)))
        Dim again As New frmSetupMain
        again.Show()
        Assert.Equal("よろしくお願いします", again.lstComments.Items(1))
        again.Hide()
        palette.Hide()
    End Sub

    <Fact>
    Public Sub PaletteMenusToggleAndAreRemembered()
        Dim palette As New frmFloatMain
        palette.Show()
        ' The clipboard tab starts hidden. Its menu toggles it and stores ShowClipBoard, which the
        ' next palette reads back.
        Assert.False(palette.TabControl1.Visible)
        palette.mnuClipBoard.PerformClick()
        Assert.True(palette.TabControl1.Visible)
        Assert.Equal("True", GetSetting("melvatec", "data", "ShowClipBoard"))
        Dim topMost = palette.mnuTopMost.Checked
        palette.mnuTopMost.PerformClick()
        Assert.NotEqual(topMost, palette.mnuTopMost.Checked)
        palette.mnuAutoInputMode.PerformClick()
        Assert.False(gblnAuto)
        Assert.False(palette.mnuAutoInputMode.Checked)
        palette.Hide()
        ' The saved position is read at one fifteenth of its value: 1500 and 3000 become a
        ' location of (100, 200).
        SaveSetting("melvatec", "data", "FloatMainLeft", "1500")
        SaveSetting("melvatec", "data", "FloatMainTop", "3000")
        Dim next1 As New frmFloatMain
        next1.Show()
        Assert.True(next1.TabControl1.Visible)
        Assert.Equal(New Drawing.Point(100, 200), next1.Location)
        next1.Hide()
    End Sub

    <Fact>
    Public Sub ProfileLookupIgnoresCaseAndKeepsJapaneseText()
        Dim value = "山田 太郎（やまだ）"
        WriteProfileStr(UserDataIniFileName, "User3", "NameKana1", value, "")
        ' The variable passed to WriteProfileStr keeps its text after the write.
        Assert.Equal("山田 太郎（やまだ）", value)
        ' Section and key lookups ignore case. A missing key, or a missing file, returns the
        ' default.
        Assert.Equal(value, GetProfileStr(UserDataIniFileName, "user3", "namekana1", "x"))
        Assert.Equal("x", GetProfileStr(UserDataIniFileName, "USER3", "Missing", "x"))
        Assert.Equal("x", GetProfileStr(Sandbox.Folder & "\none.ini", "USER3", "NameKana1", "x"))
        ' Writing the same key in other casing replaces the entry. The file therefore keeps two
        ' non-blank lines: the section header and one key.
        WriteProfileStr(UserDataIniFileName, "USER3", "NAMEKANA1", "佐藤", "")
        Assert.Equal("佐藤", GetProfileStr(UserDataIniFileName, "User3", "NameKana1", ""))
        Assert.Equal(2, Sandbox.ReadIni("userdata.ini").Split(CChar(vbLf)).Count(Function(l) l.Trim() <> ""))
    End Sub
End Class
