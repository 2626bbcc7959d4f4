Imports System.IO
Imports System.Reflection
Imports melvaTec

' Forms, message boxes and the program's globals are shared: the tests run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Points the program's INI files at an empty folder and clears its registry values, as on a first run.
''' </summary>
Friend Module Sandbox
    Public Folder As String

    Public Sub Reset()
        Folder = Path.Combine(Path.GetTempPath(), "melvaTec.Tests." & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(Folder)
        SetField("mstrUserDataIniFileName", Path.Combine(Folder, "userdata.ini"))
        SetField("mstrSystemIniFileName", Path.Combine(Folder, "system.ini"))
        Try
            DeleteSetting("melvatec")
        Catch
        End Try
        Module1.Users = Nothing
        Module1.gobjCurrentUserInfo = Nothing
        Module1.fMainForm = Nothing
        Module1.gblnAuto = True
    End Sub

    Private Sub SetField(name As String, value As String)
        GetType(Module1).GetField(name, BindingFlags.NonPublic Or BindingFlags.Static).SetValue(Nothing, value)
    End Sub

    ''' <summary>Shows the main form as Module1.Main does; its Load opens the palette.</summary>
    Public Sub StartProgram()
        Module1.fMainForm = New frmMain
        Module1.fMainForm.Show()
    End Sub

    Public Function ReadIni(name As String) As String
        Dim file = Path.Combine(Folder, name)
        Return If(IO.File.Exists(file), IO.File.ReadAllText(file), "")
    End Function
End Module

''' <summary>
''' Answers message boxes and handles modal forms as they open, as a user would, from a timer on
''' the test's own thread; Seen records each message text and form type name in order.
''' </summary>
Friend Module Ui
    Public Seen As New List(Of String)
    Private Answer As Func(Of String, DialogResult)
    Private OnForm As Action(Of Form)
    Private Handled As New HashSet(Of Form)
    Private WithEvents Clock As Timer

    Public Sub Watch(answer As Func(Of String, DialogResult), Optional onForm As Action(Of Form) = Nothing)
        Seen.Clear()
        Handled.Clear()
        Ui.Answer = answer
        Ui.OnForm = onForm
        If Clock Is Nothing Then Clock = New Timer With {.Interval = 50}
        Clock.Start()
    End Sub

    Public Sub StopWatching()
        Clock.Stop()
        For Each f As Form In Handled
            If Not f.IsDisposed AndAlso f.Visible AndAlso f.Modal Then f.DialogResult = DialogResult.Cancel
        Next
    End Sub

    Private Sub Clock_Tick(sender As Object, e As EventArgs) Handles Clock.Tick
        For Each f As Form In New List(Of Form)(Application.OpenForms.Cast(Of Form)())
            If Handled.Contains(f) OrElse Not f.Visible OrElse Not f.Modal Then Continue For
            Handled.Add(f)
            Dim text = f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
            If text IsNot Nothing Then
                Seen.Add(CStr(text.GetValue(f)))
                f.DialogResult = Answer(CStr(text.GetValue(f)))
            Else
                Seen.Add(f.GetType().Name)
                Try
                    If OnForm IsNot Nothing Then OnForm(f)
                Catch ex As Exception
                    Seen.Add(ex.Message)
                    f.DialogResult = DialogResult.Cancel
                End Try
            End If
        Next
    End Sub

    ''' <summary>Lets queued window messages and timers run for a while.</summary>
    Public Sub Pump(Optional ms As Integer = 300)
        Dim t = Date.Now.AddMilliseconds(ms)
        Do While Date.Now < t
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop
    End Sub
End Module
