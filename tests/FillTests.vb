Imports melvaTec

''' <summary>
''' Filling web forms through the Internet Explorer stand-in: the palette's Go button, the person
''' combo, filling as pages load, frames, windows opened later, mailto links and the status line;
''' then the rules for laying a person's data into the fields of a form.
''' </summary>
Public Class FillTests
    Implements IDisposable

    Private Shared ReadOnly FormFields As String() = {"sei", "mei", "kana_sei", "kana_mei", "year", "month", "day", "sex", "zip1", "zip2", "pref", "address", "tel1", "tel2", "tel3", "email"}
    Private Shared ReadOnly Taro As String() = {"山田", "太郎", "ヤマダ", "タロウ", "1980", "7", "15", "m", "100", "0001", "13", "千代田区千代田1-1", "03", "1234", "5678", "taro@example.com"}
    Private Shared ReadOnly Hanako As String() = {"佐藤", "花子", "サトウ", "ハナコ", "1981", "12", "31", "f", "530", "0001", "27", "大阪市北区梅田1-1", "06", "1111", "2222", "hanako@example.jp"}

    Private ReadOnly Browsers As New List(Of Object)
    Private ReadOnly Passed As New List(Of String)

    Public Sub New()
        ' A main form left by another test still listens to ShellWindows and would attach to the
        ' browsers of this one; windows left open (or opened from IE_STANDIN_PAGES) would be attached.
        For Each f In Application.OpenForms.OfType(Of frmMain)().ToList()
            f.Close()
        Next
        Dim windows As New SHDocVw.ShellWindows
        Do While windows.Count > 0
            windows.Item(0).Quit()
        Loop
        Sandbox.Reset()
        SaveSetting("melvatec", "data", "V09Message", "True")
        ' What Module1.Main sets up before it shows frmMain.
        If Dic.gdicPrefecture.Count = 0 Then Dic.gsubInitDic()
        gblnNoHeader = True
        glngDoEventsCount = 500
        glngWaitTime = 300
        For Each t In {typeBirthDate, typeBirthYear, typeBirthMonth, typeBirthDay, typeAge, typeSex, typeMarriage, typeJob, typePref, typeMobileEmail, typeQuiz, typePet, typePresent}
            typeSelectable(t) = True
        Next
        IO.File.WriteAllText(UserDataIniFileName, String.Join(vbLf, {
            "[USER0]", "Visible=True", "Name1=山田", "Name2=太郎", "NameKana1=やまだ", "NameKana2=たろう",
            "BirthYear=1980", "BirthMonth=7", "BirthDay=15", "Job1=学生", "Tel1=03", "Tel2=1234", "Tel3=5678", "Email1=taro", "Email2=example.com",
            "[USER1]", "Visible=True", "Name1=佐藤", "Name2=花子", "NameKana1=さとう", "NameKana2=はなこ", "Female=True",
            "BirthYear=1981", "BirthMonth=12", "BirthDay=31", "Tel1=06", "Tel2=1111", "Tel3=2222", "Email1=hanako", "Email2=example.jp", "AddressID=1",
            "[ADDRESS]", "Zip1=100", "Zip2=0001", "Prefecture=東京都", "Address1=千代田区千代田1-1",
            "[ADDRESS1]", "Zip1=530", "Zip2=0001", "Prefecture=大阪府", "Address1=大阪市北区梅田1-1"}) & vbLf)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each b In Browsers
            b.Quit()
        Next
        If gfrmFloatMain IsNot Nothing Then gfrmFloatMain.Hide()
        If Module1.fMainForm IsNot Nothing Then Module1.fMainForm.Close()
    End Sub

    Private Shared Function PagePath(name As String) As String
        Return IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "pages", name)
    End Function

    ''' <summary>Opens a visible browser window, as the user does, and navigates it to url if given.</summary>
    Private Function OpenBrowser(Optional url As String = Nothing) As Object
        Dim b = GetObject("", "InternetExplorer.Application")
        Browsers.Add(b)
        b.Visible = True
        If url IsNot Nothing Then b.Navigate(url)
        Return b
    End Function

    ''' <summary>The value of the named control; for a radio group, the value of the checked radio.</summary>
    Private Shared Function Value(doc As Object, name As String) As String
        Dim item As Object = doc.all.namedItem(name)
        If TypeName(item) <> "DispHTMLElementCollection" Then Return item.value
        For Each radio In item
            If radio.checked Then Return radio.value
        Next
        Return ""
    End Function

    Private Shared Function Values(doc As Object, names As String()) As String()
        Return names.Select(Function(n) Value(doc, n)).ToArray()
    End Function

    Private Sub Navigated(URL As String, Flags As Integer, TargetFrameName As String, ByRef PostData As Object, Headers As String, ByRef Cancel As Boolean)
        Passed.Add(URL)
    End Sub

    <Fact>
    Public Sub GoFillsTheFormAndTheComboRefillsItWithAnotherPerson()
        Dim b = OpenBrowser(PagePath("form.html"))
        StartProgram()
        gfrmFloatMain.cmdInput.PerformClick()
        Assert.Equal(Taro, Values(b.Document, FormFields))
        gfrmFloatMain.cmbUsers.SelectedIndex = 1
        Assert.Equal(Hanako, Values(b.Document, FormFields))
        ' A fill for the first person fills with that person, though the combo shows another.
        Module1.fMainForm.subUsersClick(0)
        Assert.Equal(Taro, Values(b.Document, FormFields))
    End Sub

    <Theory>
    <InlineData(True)>
    <InlineData(False)>
    Public Sub PageIsFilledAsItLoadsOnlyInAutoInput(autoInput As Boolean)
        Dim b = OpenBrowser()
        StartProgram()
        If Not autoInput Then gfrmFloatMain.mnuAutoInputMode.PerformClick()
        b.Navigate(PagePath("form.html"))
        Assert.Equal(If(autoInput, {"山田", "taro@example.com"}, {"", ""}), Values(b.Document, {"sei", "email"}))
        If autoInput Then Return
        gfrmFloatMain.cmdInput.PerformClick()
        Assert.Equal({"山田", "taro@example.com"}, Values(b.Document, {"sei", "email"}))
    End Sub

    ''' <summary>The window unloads the pages it leaves, so a page shown again is a new document.</summary>
    <Theory>
    <InlineData("form.html")>
    <InlineData("frames.html")>
    Public Sub PageShownAgainInTheSameWindowIsFilledAgain(page As String)
        Dim b = OpenBrowser()
        StartProgram()
        b.Navigate(PagePath(page))
        b.Navigate(PagePath("one.html"))
        b.Navigate(PagePath(page))
        Dim form = If(page = "frames.html", b.Document.frames(1), b.Document)
        Assert.Equal({"山田", "taro@example.com"}, Values(form, {"sei", "email"}))
    End Sub

    <Fact>
    Public Sub FormInAFrameIsFilled()
        Dim b = OpenBrowser()
        StartProgram()
        b.Navigate(PagePath("frames.html"))
        Assert.Equal({"山田", "taro@example.com"}, Values(b.Document.frames(1), {"sei", "email"}))
        Assert.Equal("", Value(b.Document.frames(0), "sei"))
    End Sub

    <Fact>
    Public Sub WindowOpenedLaterIsAttachedAndGoFillsIt()
        Dim first = OpenBrowser(PagePath("form.html"))
        StartProgram()
        gfrmFloatMain.mnuAutoInputMode.PerformClick()
        Dim later = OpenBrowser(PagePath("form.html"))
        Assert.Equal("", Value(later.Document, "sei"))
        gfrmFloatMain.cmdInput.PerformClick()
        Assert.Equal({"山田", "taro@example.com"}, Values(later.Document, {"sei", "email"}))
        Assert.Equal("", Value(first.Document, "sei"))
    End Sub

    <Fact>
    Public Sub MailtoIsReissuedWithThePersonInTheBody()
        Dim b = OpenBrowser()
        AddHandler CType(b, SHDocVw.WebBrowser_V1).BeforeNavigate, AddressOf Navigated
        StartProgram()
        b.Navigate("mailto:x@example.com")
        Dim url = Assert.Single(Passed)
        Assert.StartsWith("mailto:x@example.com?subject=Present&body=山田%20太郎(やまだ%20たろう)%20%20|%20男%20|%201980/7/15生", url)
        Assert.Contains("|%20taro@example.com%20|%20〒100-0001%20千代田区千代田1-1", url)
        Assert.EndsWith("|%20TEL%2003-1234-5678", url)
    End Sub

    ''' <summary>In manual mode with auto input off, a frame that was never scanned fills nothing.</summary>
    <Fact>
    Public Sub FrameNeverScannedFillsNothingInManualMode()
        Dim b = OpenBrowser(PagePath("form.html"))
        gblnAuto = False
        Dim frame As New clsFrameInfo With {.InputMode = clsLink.InputModes.manualinput, .ParentManager = New clsFrameManager}
        frame.document = b.Document
        Assert.False(frame.Fill())
        Assert.Equal("", Value(b.Document, "sei"))
    End Sub

    <Fact>
    Public Sub StatusLineFollowsTheAutoInputMode()
        Dim b = OpenBrowser()
        StartProgram()
        gfrmFloatMain.mnuAutoInputMode.PerformClick()
        Assert.Contains("(自動入力停止中...　[Go]ボタンで入力します)", b.StatusText)
        gfrmFloatMain.mnuAutoInputMode.PerformClick()
        Assert.Contains("(自動入力モード)", b.StatusText)
    End Sub

    <Fact>
    Public Sub GoOrNextUserWithoutABrowserDoesNothing()
        StartProgram()
        Ui.Watch(Function(t) DialogResult.OK)
        gfrmFloatMain.cmdInput.PerformClick()
        Module1.fMainForm.mnuNextUser_Click(Nothing, EventArgs.Empty)
        Ui.Pump()
        Ui.StopWatching()
        Assert.Empty(Ui.Seen)
    End Sub

    <Fact>
    Public Sub GoOnAPageWithoutAFormLeavesItUnchanged()
        Dim b = OpenBrowser(PagePath("nofill.html"))
        Dim page As String = b.Document.all(0).outerHTML
        StartProgram()
        Ui.Watch(Function(t) DialogResult.OK)
        gfrmFloatMain.cmdInput.PerformClick()
        Ui.Pump()
        Ui.StopWatching()
        Assert.Empty(Ui.Seen)
        Assert.Equal(page, b.Document.all(0).outerHTML)
    End Sub

    ''' <summary>
    ''' Name and kana in one field or two, zip and phone whole or in parts, e-mail whole or split
    ''' at @, birthday selects with units and padded values, sex radios labelled by LABEL, a
    ''' prefecture select keyed by name, an age select of single ages below a range, and after an
    ''' era select the era year in one select or split in two; a job not offered, kana after the
    ''' name parts, unnamed selects and a month list in full-width digits.
    ''' </summary>
    <Theory>
    <InlineData("one.html", "name=山田　太郎", "kana=やまだ　たろう", "zip=100-0001", "tel=03-1234-5678", "mail=taro@example.com")>
    <InlineData("parts.html", "n1=山田", "n2=太郎", "k1=ヤマダ", "k2=タロウ", "z1=100", "z2=0001", "t1=03", "t2=1234", "t3=5678", "m1=taro", "m2=example.com")>
    <InlineData("choices.html", "y=1980", "m=07", "d=15", "s=m", "p=東京都")>
    <InlineData("singleages.html", "a=20")>
    <InlineData("era_year_select.html", "g=昭和", "y=55")>
    <InlineData("era_year_split.html", "g=昭和", "y1=5", "y2=5", "m=7", "d=15")>
    <InlineData("job_not_offered.html", "job=3")>
    <InlineData("kana_after_name_parts.html", "n1=山田", "n2=太郎", "k=ヤマダ　タロウ")>
    <InlineData("unnamed_selects.html", "name=山田　太郎")>
    <InlineData("month_list_full_width.html", "m=７月")>
    Public Sub FieldsAreFilledByTheirLayout(page As String, ParamArray expected As String())
        Dim b = OpenBrowser(PagePath(page))
        StartProgram()
        gfrmFloatMain.cmdInput.PerformClick()
        Dim names = expected.Select(Function(e) e.Split("="c)(0))
        Assert.Equal(expected, names.Select(Function(n) n & "=" & Value(b.Document, n)))
    End Sub

    ''' <summary>A prefecture radio is found by the short name of the person's prefecture, else by its region.</summary>
    <Theory>
    <InlineData("京都府", "prefnames.html", "p=26")>
    <InlineData("岐阜県", "regions.html", "a=tokai")>
    Public Sub PrefectureRadioIsCheckedByNameOrRegion(prefecture As String, page As String, expected As String)
        IO.File.WriteAllText(UserDataIniFileName, IO.File.ReadAllText(UserDataIniFileName).Replace("東京都", prefecture))
        FieldsAreFilledByTheirLayout(page, expected)
    End Sub

    ''' <summary>Four name boxes in one block take the kana in the two boxes that follow the kana word.</summary>
    <Theory>
    <InlineData("フリガナ,<INPUT name=a>,<INPUT name=b>,<INPUT name=c>,<INPUT name=d>", "=NAMEKATAKANA1,=NAMEKATAKANA2,=NAME1,=NAME2")>
    <InlineData("<INPUT name=a>,<INPUT name=b>,フリガナ,<INPUT name=c>,<INPUT name=d>", "=NAME1,=NAME2,=NAMEKATAKANA1,=NAMEKATAKANA2")>
    Public Sub FourNameBoxesTakeTheKanaAfterTheKanaWord(tokens As String, expected As String)
        Dim block As New clsHTMLItemBlock(Nothing)
        Dim tags As New Collection
        For Each token In tokens.Split(","c)
            block.AddToken(token)
        Next
        For Each name In {"a", "b", "c", "d"}
            tags.Add(name)
        Next
        Assert.Equal(expected.Split(","c), block.DecideNameKana4(tags, "NAMEKATAKANA").Cast(Of String)())
    End Sub

    ''' <summary>
    ''' The fillers below the rules select the wanted option, its first candidate included, in one
    ''' select or in each of a pair, check the radio of the wanted value (西暦 for an era type) and
    ''' leave the values alone, and judge each age choice by its own label.
    ''' </summary>
    <Theory>
    <InlineData("FillSelectMulti", "s", "2", "s=2")>
    <InlineData("FillSelectObj", "ss", "2", "ss1=2", "ss2=2")>
    <InlineData("FillRadio", "r", "b", "r=b")>
    <InlineData("FillRadioObj", "r", "b", "r=b")>
    <InlineData("FillBirthYearType", "era", "BIRTHYEARTYPE", "era=西暦")>
    <InlineData("FillAgeObj", "age", "30", "age=1")>
    Public Sub FillersCheckOrSelectTheWantedChoice(filler As String, field As String, wanted As String, ParamArray expected As String())
        Dim b = OpenBrowser(PagePath("choice_fillers.html"))
        StartProgram()
        Dim items As New clsHTMLItems With {.UserInfo = gobjCurrentUserInfo}
        Dim fill = GetType(clsHTMLItems).GetMethod(filler, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        fill.Invoke(items, fill.GetParameters().Select(Function(p) As Object
                                                           Select Case p.Name
                                                               Case "doc" : Return b.Document
                                                               Case "lhs" : Return field
                                                               Case "obj" : Return b.Document.all.namedItem(field)
                                                               Case Else : Return If(p.ParameterType.IsArray, CObj({wanted}), wanted)
                                                           End Select
                                                       End Function).ToArray())
        Dim shown = Function(n As String) As String
                        Dim item As Object = b.Document.all.namedItem(n)
                        If TypeName(item) = "HTMLInputElementClass" AndAlso Not item.checked Then Return n & "="
                        Return n & "=" & Value(b.Document, n)
                    End Function
        Assert.Equal(expected, expected.Select(Function(e) shown(e.Split("="c)(0))))
    End Sub

    ''' <summary>
    ''' A person with only a mobile phone: the number goes into phone parts whose wording allows a
    ''' mobile, in one row or in rows of their own, and only there.
    ''' </summary>
    <Theory>
    <InlineData("tel_parts_mobile_ok.html", "03", "1234", "5678")>
    <InlineData("tel_rows_mobile_ok.html", "03", "1234", "5678")>
    <InlineData("tel_parts.html", "", "", "")>
    Public Sub MobileNumberFillsOnlyPhoneFieldsThatAllowIt(page As String, ParamArray expected As String())
        IO.File.WriteAllText(UserDataIniFileName, IO.File.ReadAllText(UserDataIniFileName).Replace("Tel", "MobileTel"))
        Dim b = OpenBrowser(PagePath(page))
        StartProgram()
        gfrmFloatMain.cmdInput.PerformClick()
        Assert.Equal(expected, Values(b.Document, {"t1", "t2", "t3"}))
    End Sub
End Class
