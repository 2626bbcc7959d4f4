' Loads and saves the person, address and comment data behind the setup dialog and keeps its
' controls in step. RestoreFrameData and RestoreAddressFrameData copy one entry of Persons or
' Addresses into the controls, and ReadData and WriteData walk entries 0 through FAMILY_MAX
' through per-entry read and write routines. WriteData and StoreComments open the target file for
' writing before their loops. The flags fInitFrames and mblnSelfCommentChange mark changes the
' code makes itself, so handlers that test them skip those changes, and curTab holds the previous
' tab so that leaving the address tab stores its fields.
Imports System.Runtime.InteropServices.Marshal
Partial Friend Class frmSetupMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Controls of the person and address tabs; WithEvents lets the Handles clauses in this class
    ''' attach to them.
    ''' </summary>
    Public WithEvents txtDisplayName As System.Windows.Forms.TextBox
    Public WithEvents cmbMarriage As System.Windows.Forms.ComboBox
    Public WithEvents cmbAddress As System.Windows.Forms.ComboBox
    Public WithEvents txtHandleName As System.Windows.Forms.TextBox
    Public WithEvents txtIconFileName As System.Windows.Forms.TextBox
    Public WithEvents cmdNextIcon As System.Windows.Forms.Button
    Public WithEvents imgIcon As System.Windows.Forms.PictureBox
    Public WithEvents txtNameRome2 As System.Windows.Forms.TextBox
    Public WithEvents txtNameRome1 As System.Windows.Forms.TextBox
    Public WithEvents chkVisible As System.Windows.Forms.CheckBox
    Public WithEvents txtFax3 As System.Windows.Forms.TextBox
    Public WithEvents txtFax2 As System.Windows.Forms.TextBox
    Public WithEvents txtFax1 As System.Windows.Forms.TextBox
    Public WithEvents txtTel3 As System.Windows.Forms.TextBox
    Public WithEvents txtTel2 As System.Windows.Forms.TextBox
    Public WithEvents txtTel1 As System.Windows.Forms.TextBox
    Public WithEvents cmbSex As System.Windows.Forms.ComboBox
    Public WithEvents cmbJob2 As System.Windows.Forms.ComboBox
    Public WithEvents cmbJob1 As System.Windows.Forms.ComboBox
    Public WithEvents txtEmail2 As System.Windows.Forms.TextBox
    Public WithEvents txtEmail1 As System.Windows.Forms.TextBox
    Public WithEvents txtBirthDay As System.Windows.Forms.TextBox
    Public WithEvents txtBirthMonth As System.Windows.Forms.TextBox
    Public WithEvents txtBirthYear As System.Windows.Forms.TextBox
    Public WithEvents txtNameKana1 As System.Windows.Forms.TextBox
    Public WithEvents txtNameKana2 As System.Windows.Forms.TextBox
    Public WithEvents txtName2 As System.Windows.Forms.TextBox
    Public WithEvents txtName1 As System.Windows.Forms.TextBox
    Public WithEvents txtAddress3 As System.Windows.Forms.TextBox
    Public WithEvents txtAddress2 As System.Windows.Forms.TextBox
    Public WithEvents txtAddress1 As System.Windows.Forms.TextBox
    Public WithEvents cmbPref As System.Windows.Forms.ComboBox
    Public WithEvents txtZip2 As System.Windows.Forms.TextBox
    Public WithEvents txtZip1 As System.Windows.Forms.TextBox

    '================================================================================
    Private Sub RestoreFrameData(Optional ByRef Index As Object = Nothing)
        '--------------------------------------------------------------------------------
        Dim curPerson As clsUserInfo

        ' A failing line is skipped: an Index with no entry leaves curPerson Nothing, each
        ' assignment fails, and the controls keep their previous values.
        On Error Resume Next

        ' Index is ByRef, so a caller's variable holding Nothing receives the selected index.
        If IsNothing(Index) Then Index = cmbPerson.SelectedIndex

        curPerson = Persons(Index)
        With curPerson
            txtName1.Text = .Name1
            txtName2.Text = .Name2

            '表示指定をチェック
            If .Visible Then         '専用フィールド
                chkVisible.CheckState = System.Windows.Forms.CheckState.Checked
            Else
                chkVisible.CheckState = System.Windows.Forms.CheckState.Unchecked
            End If

            txtNameKana1.Text = .NameKana1
            txtNameKana2.Text = .NameKana2
            txtNameRome1.Text = .NameRome1
            txtNameRome2.Text = .NameRome2

            txtHandleName.Text = .HandleName

            If .Female Then        '専用フィールド
                ' Index 1 of cmbSex stands for Female and index 0 for not; cmbMarriage below uses
                ' the same 1 and 0 order.
                cmbSex.SelectedIndex = 1
            Else
                cmbSex.SelectedIndex = 0
            End If
            If .Marriage Then        '専用フィールド
                cmbMarriage.SelectedIndex = 1
            Else
                cmbMarriage.SelectedIndex = 0
            End If

            txtBirthYear.Text = .BirthYear
            txtBirthMonth.Text = .BirthMonth
            txtBirthDay.Text = .BirthDay

            txtEmail1.Text = .Email1
            txtEmail2.Text = .Email2
            txtMEmail1.Text = .MobileEmail1
            cmbMEmail2.Text = .MobileEmail2

            txtTel1.Text = .Tel1
            txtTel2.Text = .Tel2
            txtTel3.Text = .Tel3

            txtFax1.Text = .Fax1
            txtFax2.Text = .Fax2
            txtFax3.Text = .Fax3


            txtMTel1.Text = .MobileTel1
            txtMTel2.Text = .MobileTel2
            txtMTel3.Text = .MobileTel3

            cmbJob1.Text = .Job1
            cmbJob2.Text = .Job2

            ' AddressID is used directly as the combo index; a value out of range raises an error
            ' that is skipped, leaving the old selection.
            cmbAddress.SelectedIndex = .AddressID   'この値では、ただし、デフォルトの選択が聞かない

            txtDisplayName.Text = .DisplayName

            txtID.Text = .ID

            txtPassword.Text = .Password

        End With

    End Sub
    '================================================================================
    Private Sub RestoreAddressFrameData(Optional ByRef Index As Object = Nothing)
        '--------------------------------------------------------------------------------
        Dim curAddress As clsAddressInfo

        On Error Resume Next

        ' Same pattern as RestoreFrameData: the index defaults to the address combo's selection,
        ' and failing lines are skipped.
        If IsNothing(Index) Then Index = cmbAddressSel.SelectedIndex

        curAddress = Addresses(Index)

        With curAddress
            txtZip1.Text = .Zip1
            txtZip2.Text = .Zip2
            cmbPref.Text = .Prefecture
            txtAddress1.Text = .Address1
            txtAddress2.Text = .Address2
            txtAddress3.Text = .Address3
            txtAddress4.Text = .Address4

        End With

    End Sub
    '================================================================================
    Private Sub ReadData()
        '--------------------------------------------------------------------------------
        Dim snPerson As Short

        On Error Resume Next

        ' Slots 0 to FAMILY_MAX inclusive; each slot reads a person and the address with the same
        ' index, and a failure is skipped while reading goes on.
        For snPerson = 0 To FAMILY_MAX
            ReadAPersonData(snPerson)
            ReadAnAddressData(snPerson)
        Next
    End Sub
    '================================================================================
    Private Function WriteData() As Boolean
        '--------------------------------------------------------------------------------
        Dim snPerson As Short

        ' A file that cannot be opened for writing, e.g. read-only or locked, is told to the user
        ' and False is returned, so the caller keeps the dialog open with the edits.
        On Error GoTo WriteError
        System.IO.File.OpenWrite(UserDataIniFileName).Close()

        ' The handler stays active during the loop, so a failure in a later write also lands in
        ' WriteError, after the entries before it were written.
        For snPerson = 0 To FAMILY_MAX
            WriteAPersonData(snPerson)
            WriteAnAddressData(snPerson)
        Next
        WriteData = True
        Exit Function
WriteError:
        MsgBox(UserDataIniFileName & " に保存できませんでした。" & vbCr & Err.Description)
    End Function
    '================================================================================
    Private Sub optIcon_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles optIcon.CheckedChanged
        '--------------------------------------------------------------------------------
        If Not eventSender.Checked Then Exit Sub
        ' Only the button being checked does work; the event for the one being unchecked returns
        ' at once, so each switch runs once.
        Dim Index As Short = optIcon.GetIndex(eventSender)

        On Error Resume Next

        Select Case Index
            Case 0
                cmdNextIcon.Enabled = True
                ' Built-in icon: shows the main form's icon at prvBuiltInIcon and enables
                ' cmdNextIcon.
                imgIcon.Image = fMainForm.imgUserIcon.Item(prvBuiltInIcon).Image
            Case 1
                cmdNextIcon.Enabled = False
                imgIcon.Image = Nothing
                ' File icon: with no file name the picture stays empty; a missing file raises an
                ' error that is skipped at each following line, which also leaves it empty.
                If txtIconFileName.Text = "" Then Exit Sub
                ' Image.FromFile keeps the file locked until the image is disposed, so a copy is
                ' shown and the file's image disposed at once.
                Dim imgFile As Image = Image.FromFile(GetFullPath(txtIconFileName.Text))
                imgIcon.Image = New Bitmap(imgFile)
                imgFile.Dispose()
            Case Else

        End Select

    End Sub

    '--------------------------------------------------------------------------------
    'メニューコマンドが強制されたコントロール変更だけでは、でると処理としての事項があるので
    '原則として、名前を登録したことによって表示を指定するのだが
    '================================================================================
    Private Sub txtName1_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        '--------------------------------------------------------------------------------

        If Not fInitFrames Then Exit Sub

        ' Runs only while fInitFrames is True, which TabControl1_Click clears while it sets
        ' controls itself; a non-empty first name then switches Visible on.
        If txtName1.Text <> vbNullString Then chkVisible.CheckState = System.Windows.Forms.CheckState.Checked

    End Sub

    '================================================================================
    Private Function CheckVisible() As Boolean
        '--------------------------------------------------------------------------------
        Dim lngRows As Short

        ' True as soon as any entry in Persons is marked Visible; False only after every entry has
        ' been checked.
        For lngRows = LBound(Persons) To UBound(Persons)
            If Persons(lngRows).Visible Then
                CheckVisible = True
                Exit Function
            End If
        Next
        CheckVisible = False
    End Function

    '================================================================================
    Private Sub _cmdTab_1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _cmdTab_1.Click
        '--------------------------------------------------------------------------------
    End Sub
    Private Sub TabControl1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TabControl1.Click
        ' Tabs are numbered from 1 here to match curTab, which still holds the tab being left.
        Dim Index As Short = sender.selectedindex() + 1

        Select Case curTab
            Case 1
                ' Entering the address tab from tab 1 or 3 selects curAddress in the combo with
                ' fInitFrames off, so handlers that test the flag treat the change as one made by
                ' code.
                If Index = 2 Then
                    fInitFrames = False
                    cmbAddressSel.SelectedIndex = curAddress
                    fInitFrames = True
                End If
            Case 2
                ' Leaving the address tab saves its fields into entry curAddress.
                StoreAddressFrameData(curAddress)
            Case 3
                If Index = 2 Then
                    fInitFrames = False
                    cmbAddressSel.SelectedIndex = curAddress
                    fInitFrames = True
                End If
        End Select

        ' Updated last, so the next click compares against this tab.
        curTab = Index
    End Sub

    '================================================================================
    Private Sub frmSetupMain_Closing(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        '--------------------------------------------------------------------------------
        Dim intAns As MsgBoxResult
        ' mblnRedo cancels exactly one close and then clears itself.
        If mblnRedo Then
            mblnRedo = False
            e.Cancel = True
        ElseIf Not mblnOk And Not mblnReadOnlyAbort Then
            intAns = MsgBox("保存せずに設定を終了してよろしいですか", MsgBoxStyle.OKCancel, Nothing)
            If intAns <> MsgBoxResult.Ok Then
                e.Cancel = True
            End If
        End If
    End Sub


    '================================================================================
    Private Function StoreComments() As Boolean
        '--------------------------------------------------------------------------------
        Dim strItem As String
        Dim intIndex As Integer, strEntry As String
        strItem = ""

        strEntry = SystemIniFileName
        ' As in WriteData, a file that cannot be written is told to the user and False returned.
        On Error GoTo WriteError
        System.IO.File.OpenWrite(strEntry).Close()
        ' Writes COMMENS_COUNT_C entries, CAPTION1 onward, in the CLIP section from list rows 0
        ' onward; a list with fewer rows raises an error that also reaches WriteError.
        For intIndex = 1 To COMMENS_COUNT_C
            strItem = lstComments.Items.Item(intIndex - 1)
            Module1.WriteProfileStr(strEntry, "CLIP", "CAPTION" & CStr(intIndex), strItem, "")
        Next intIndex
        StoreComments = True
        Exit Function
WriteError:
        MsgBox(strEntry & " に保存できませんでした。" & vbCr & Err.Description)
    End Function
    '================================================================================
    Private Sub RestoreComments()
        '--------------------------------------------------------------------------------
        Dim strItem As String
        Dim intIndex As Integer, strEntry As String
        strItem = ""

        strEntry = SystemIniFileName
        lstComments.Items.Clear()
        ' One row is added per key, empty or not, so the list holds exactly COMMENS_COUNT_C rows,
        ' the count StoreComments writes back.
        For intIndex = 1 To COMMENS_COUNT_C
            strItem = Module1.GetProfileStr(strEntry, "CLIP", "CAPTION" & CStr(intIndex), "")
            lstComments.Items.Add(strItem)
        Next intIndex
        ' Selecting the first row raises SelectedIndexChanged, which loads it into
        ' txtSelectedComment.
        lstComments.SelectedIndex = 0

    End Sub

    '--------------------------------------------------------------------------------
    'メニューコマンドが強制されたコントロール変更だけでは、でると処理としての事項があるので
    '原則として、名前を登録したことによって表示を指定するのだが
    '================================================================================
    Private Sub txtName1_TextChanged_1( _
    ByVal sender As System.Object, _
    ByVal e As System.EventArgs _
    ) Handles txtName1.TextChanged
        '--------------------------------------------------------------------------------

        If txtName1.Text <> vbNullString Then _
            If Not chkVisible.Checked Then chkVisible.Checked = True

    End Sub

    '【姓】から、【表示名】へのコピー
    '================================================================================
    Private Sub txtName2_LostFocus( _
        ByVal sender As Object, _
        ByVal e As System.EventArgs _
    ) Handles txtName2.LostFocus
        '--------------------------------------------------------------------------------
        If txtName2.Text = vbNullString Then Exit Sub
        If txtDisplayName.Text = vbNullString Then
            '未入力なら、コピーする
            txtDisplayName.Text = txtName2.Text
        End If
    End Sub

    Private Sub txtMEmail1_TextChanged( _
    ByVal sender As System.Object, _
    ByVal e As System.EventArgs _
  ) Handles txtMEmail1.TextChanged

    End Sub

    '================================================================================
    Private Sub lstComments_SelectedIndexChanged( _
        ByVal sender As System.Object, _
        ByVal e As System.EventArgs _
    ) Handles lstComments.SelectedIndexChanged
        '--------------------------------------------------------------------------------
        Dim intIndex As Integer
        ' Set while txtSelectedComment_TextChanged writes into the list; if replacing the row
        ' raises this event, the box is not reloaded and focus is not moved while the user types.
        If mblnSelfCommentChange Then Exit Sub
        intIndex = lstComments.SelectedIndex
        ' -1 means nothing is selected; the edit box is then cleared and disabled.
        If intIndex >= 0 Then
            txtSelectedComment.Enabled = True
            txtSelectedComment.Text = CType(lstComments.Items.Item(intIndex), String)
            txtSelectedComment.Focus()
        Else
            txtSelectedComment.Enabled = False
            txtSelectedComment.Text = ""
        End If
    End Sub

    '================================================================================
    Private Sub txtSelectedComment_TextChanged( _
        ByVal sender As System.Object, _
        ByVal e As System.EventArgs _
    ) Handles txtSelectedComment.TextChanged
        '--------------------------------------------------------------------------------
        Dim intIndex As Integer
        intIndex = lstComments.SelectedIndex
        ' Each keystroke is copied into the selected row at once; with no selection the typed text
        ' is not stored in the list.
        If intIndex >= 0 Then
            mblnSelfCommentChange = True
            lstComments.Items.Item(intIndex) = txtSelectedComment.Text
            mblnSelfCommentChange = False
        End If
    End Sub

End Class
