Imports melvaTec

''' <summary>
''' Start, the version dialog and the palette's button arrays.
''' </summary>
Public Class StartTests
    Public Sub New()
        Sandbox.Reset()
    End Sub

    <Fact>
    Public Sub VersionDialogShowsFileVersionAndClosesOnOK()
        Dim text As String = Nothing
        Ui.Watch(Function(t) DialogResult.OK,
                 Sub(f)
                     text = CType(f, frmAbout).lblVersion.Text
                     CType(f, frmAbout).cmdOK.PerformClick()
                 End Sub)
        Dim main As New frmMain
        main.mnuVersion_Click(Nothing, EventArgs.Empty)
        Ui.StopWatching()
        Assert.Equal({"frmAbout"}, Ui.Seen)
        Assert.Contains(New clsVersion().ToString(), text)
        Assert.False(frmAbout.DefInstance.Visible)
    End Sub

    <Fact>
    Public Sub PaletteButtonClickReachesItsHandlerThroughTheArray()
        Dim palette As New frmFloatMain
        palette.Show()
        palette.mnuClipBoard.PerformClick()
        palette.Activate()
        Ui.Pump()
        palette.cmdInput.Focus()
        palette.cmdText.Item(5).PerformClick()
        Assert.Same(palette.cmbUsers, palette.ActiveControl)
        Assert.Equal(5, palette.cmdText.GetIndex(palette._cmdText_5))
        palette.Hide()
    End Sub
End Class
