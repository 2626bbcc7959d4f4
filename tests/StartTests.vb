Imports melvaTec

''' <summary>
''' Start, the version dialog, the version check and the palette's button arrays.
''' </summary>
Public Class StartTests
    ''' <summary>
    ''' xUnit builds a new instance for each test, so this reset runs before every test and gives it
    ''' fresh INI paths, cleared registry settings and empty globals.
    ''' </summary>
    Public Sub New()
        Sandbox.Reset()
    End Sub

    <Fact>
    Public Sub VersionDialogShowsFileVersionAndClosesOnOK()
        Dim text As String = Nothing
        ' The handler runs from the watcher's timer while the About dialog's modal loop is
        ' running. It copies the label text, then clicks OK.
        Ui.Watch(Function(t) DialogResult.OK,
                 Sub(f)
                     text = CType(f, frmAbout).lblVersion.Text
                     CType(f, frmAbout).cmdOK.PerformClick()
                 End Sub)
        Dim main As New frmMain
        ' The call returns only after the About dialog closes.
        main.mnuVersion_Click(Nothing, EventArgs.Empty)
        ' Stops the timer and cancels any watched modal form that is still open.
        Ui.StopWatching()
        Assert.Equal({"frmAbout"}, Ui.Seen)
        Assert.Contains(New clsVersion().ToString(), text)
        Assert.False(frmAbout.DefInstance.Visible)
    End Sub

    <Fact>
    Public Sub PaletteButtonClickReachesItsHandlerThroughTheArray()
        Dim palette As New frmFloatMain
        palette.Show()
        ' Clipboard view, activation and pumping let the pending focus and layout messages run
        ' before the button is clicked.
        palette.mnuClipBoard.PerformClick()
        palette.Activate()
        Ui.Pump()
        palette.cmdInput.Focus()
        palette.cmdText.Item(5).PerformClick()
        Assert.Same(palette.cmbUsers, palette.ActiveControl)
        ' GetIndex maps the single control back to its slot, so array index 5 is the same button
        ' as `_cmdText_5`.
        Assert.Equal(5, palette.cmdText.GetIndex(palette._cmdText_5))
        palette.Hide()
    End Sub

    ''' <summary>The main bar's IButton places picture and caption in pixels, pressed one pixel in; a release far off is no click.</summary>
    <Fact>
    Public Sub IButtonPlacesItsPartsInPixelsAndClicksOnlyOverThem()
        Dim ib As New IButton With {.Size = New Drawing.Size(80, 28), .Caption = "太郎"}
        Dim h = ib.lblCaption.Height
        ' For an 80 by 28 button, the caption starts at x 26 and is 50 wide, ending at 76. Its top
        ' is 14 minus half its height, which centres it vertically.
        Assert.Equal(New Drawing.Rectangle(26, 14 - h \ 2, 50, h), ib.lblCaption.Bounds)
        ' Calls the protected mouse handlers through reflection, with the left button held, on the
        ' picture rather than the outer control.
        Dim mouse = Sub(name As String, x As Integer, y As Integer) GetType(Control).GetMethod(name, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(ib.imgPicture, {New MouseEventArgs(MouseButtons.Left, 1, x, y, 0)})
        Dim clicks = 0
        AddHandler ib.Click, Sub(s, e) clicks += 1
        mouse("OnMouseDown", 8, 8)
        Assert.Equal(New Drawing.Point(5, 4), ib.imgPicture.Location)
        ' The point (200,200) lies outside the 80 by 28 button, so releasing there must raise no
        ' Click.
        mouse("OnMouseUp", 200, 200)
        Assert.Equal(0, clicks)
        ib.TextAlign = 1
        ' With TextAlign 1 the caption moves below the picture, at y 21, spanning 3 to 77.
        Assert.Equal(New Drawing.Rectangle(3, 21, 74, h), ib.lblCaption.Bounds)
        Assert.Equal(Drawing.ContentAlignment.TopCenter, ib.lblCaption.TextAlign)
        ib.TextAlign = 2
        ' With TextAlign 2 the caption is centred vertically again but spans 4 to 78.
        Assert.Equal(New Drawing.Rectangle(4, 14 - h \ 2, 74, h), ib.lblCaption.Bounds)
    End Sub

    ''' <summary>Collapsed, the combo and Go show whole; in clipboard view the last row of the scaled palette does.</summary>
    <Fact>
    Public Sub PaletteShowsGoCollapsedAndItsLastRowInClipboardView()
        ' Writes one visible user, so the palette has a name to list when it starts.
        IO.File.WriteAllText(UserDataIniFileName, "[USER0]" & vbLf & "Visible=True" & vbLf & "Name2=太郎" & vbLf)
        SaveSetting("melvatec", "data", "V09Message", "True")
        StartProgram()
        Dim palette = gfrmFloatMain
        Assert.True(palette.ClientRectangle.Contains(palette.cmdInput.Bounds))
        palette.mnuClipBoard.PerformClick()
        Dim password = palette.cmdTextPassword
        Assert.True(palette.TabPage1.ClientRectangle.Contains(password.Bounds))
        ' Maps the button's screen rectangle into palette coordinates, so the check proves the
        ' button is inside the form itself and not only inside the tab page.
        Assert.True(palette.ClientRectangle.Contains(palette.RectangleToClient(password.RectangleToScreen(password.ClientRectangle))))
        palette.Hide()
    End Sub

    ''' <summary>The version check at start reads the three parts of the version file; without them, False and zeros.</summary>
    <Fact>
    Public Sub VersionFileGivesMajorMinorAndBuild()
        Dim read = GetType(Module1).GetMethod("mblnGetLatestVersion", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static)
        Dim file = IO.Path.Combine(Sandbox.Folder, "version.xml")
        IO.File.WriteAllText(file, "<version Major=""2"" Minor=""1"" Build=""7""/>")
        ' The three outputs are ByRef, so Invoke writes them back into this array.
        Dim args As Object() = {file, 0L, 0L, 0L}
        Assert.True(CBool(read.Invoke(Nothing, args)))
        Assert.Equal(New Object() {file, 2L, 1L, 7L}, args)
        IO.File.WriteAllText(file, "<version/>")
        args = {file, 9L, 9L, 9L}
        ' A file without the attributes returns False and resets the outputs from 9 to 0.
        Assert.False(CBool(read.Invoke(Nothing, args)))
        Assert.Equal(New Object() {file, 0L, 0L, 0L}, args)
    End Sub

    ''' <summary>A newer version is offered once: it is stored, and compared major first.</summary>
    <Fact>
    Public Sub NewerVersionIsOfferedOnce()
        ' The registry was cleared on reset, so any version counts as new.
        Assert.True(clsVersion.IsNewThanStoredVersion(2, 1, 7))
        clsVersion.StoreVersion(2, 1, 7)
        Assert.False(clsVersion.IsNewThanStoredVersion(2, 1, 7))
        ' The lower minor number decides the result, even though the build 9 is higher.
        Assert.False(clsVersion.IsNewThanStoredVersion(2, 0, 9))
        Assert.True(clsVersion.IsNewThanStoredVersion(3, 0, 0))
    End Sub
End Class
