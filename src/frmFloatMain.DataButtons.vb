' Shows the fields of one user record on an array of cmdText buttons plus a few separately named
' buttons, so their text can be dragged into another window or pasted from the clipboard. Choosing
' an entry in cmbUsers looks up that record in Users, stores it as gobjCurrentUserInfo and
' refreshes every button through msubSetCaptionTooltip. The selection may then go on to
' fMainForm.subUsersClick. Pressing the left button on a field button reads that button's text
' from ToolTip1, copies it to the clipboard and starts a drag. DefInstance keeps a single shared
' form and builds a new one when the old one is missing or disposed.
Option Strict Off
Option Explicit On
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Partial Friend Class frmFloatMain
    Inherits System.Windows.Forms.Form
#Region "Windows フォーム デザイナで生成されたコード "
#End Region

    ''' <summary>
    ''' Cached shared instance; replaced only in the DefInstance getter or by the setter.
    ''' </summary>
    Private Shared m_vb6FormDefInstance As frmFloatMain
    ''' <summary>
    ''' True only while the DefInstance getter runs the constructor.
    ''' </summary>
    Private Shared m_InitializingDefInstance As Boolean

    ''' <summary>
    ''' While True, a cmbUsers selection change still refreshes the buttons but is not forwarded to
    ''' fMainForm.
    ''' </summary>
    Private mblnIngsubInitUser As Boolean

    Public Shared Property DefInstance() As frmFloatMain
        Get
            ' The disposed check means a closed form is rebuilt rather than handed back unusable.
            If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
                m_InitializingDefInstance = True
                m_vb6FormDefInstance = New frmFloatMain()
                m_InitializingDefInstance = False
            End If
            DefInstance = m_vb6FormDefInstance
        End Get
        Set(ByVal Value As frmFloatMain)
            m_vb6FormDefInstance = Value
        End Set
    End Property

    ''' <summary>
    ''' Fixed index layout of cmdText: 0–2 full name and its two parts, 3–5 kana, 6–8 the same kana
    ''' as katakana, 9–11 romaji, 12 handle, 13–14 jobs, 15–16 zip, 17–22 address, 23–26 telephone,
    ''' 27–29 email; i is advanced to reach each block, so changing one block shifts every later
    ''' index.
    ''' </summary>
    Private Sub msubUpdateUser(ByVal objUser As clsUserInfo)
        With objUser
            Dim i As Integer = 0
            msubSetCaptionTooltip(cmdText.Item(i), .FullName, False)
            msubSetCaptionTooltip(cmdText.Item(i + 1), .Name1, False)
            msubSetCaptionTooltip(cmdText.Item(i + 2), .Name2, False)
            i += 3
            msubSetCaptionTooltip(cmdText.Item(i), .FullNameKana, False)
            msubSetCaptionTooltip(cmdText.Item(i + 1), .NameKana1, False)
            msubSetCaptionTooltip(cmdText.Item(i + 2), .NameKana2, False)
            i += 3
            ' StrConv with VbStrConv.Katakana turns the stored hiragana into katakana; locale 0
            ' uses the default.
            msubSetCaptionTooltip(cmdText.Item(i), StrConv(.FullNameKana, VbStrConv.Katakana, 0), False)
            msubSetCaptionTooltip(cmdText.Item(i + 1), StrConv(.NameKana1, VbStrConv.Katakana, 0), False)
            msubSetCaptionTooltip(cmdText.Item(i + 2), StrConv(.NameKana2, VbStrConv.Katakana, 0), False)
            i += 3
            msubSetCaptionTooltip(cmdText.Item(i), .FullNameRome, False)
            msubSetCaptionTooltip(cmdText.Item(i + 1), .NameRome1, False)
            msubSetCaptionTooltip(cmdText.Item(i + 2), .NameRome2, False)
            i += 3
            msubSetCaptionTooltip(cmdText.Item(i), .HandleName, False) : i += 1
            msubSetCaptionTooltip(cmdText.Item(i), .Job1, False)
            msubSetCaptionTooltip(cmdText.Item(i + 1), .Job2, False) : i += 2
            msubSetCaptionTooltip(cmdText.Item(i), .Zip, False)
            ' The two zip parts are joined with no separator, e.g. "123" and "4567" give
            ' "1234567".
            msubSetCaptionTooltip(cmdText.Item(i + 1), .Zip1 & .Zip2, False) : i += 2
            ' The parts are joined with single spaces, so an empty part leaves a double space.
            msubSetCaptionTooltip(cmdText.Item(i), .Prefecture & " " & .Address1 & " " & _
                                  .Address2 & " " & .Address3, True)
            msubSetCaptionTooltip(cmdText.Item(i + 1), .Address1 & " " & .Address2 & " " & _
                                  .Address3, True)
            msubSetCaptionTooltip(cmdText.Item(i + 2), .Prefecture, False)
            msubSetCaptionTooltip(cmdText.Item(i + 3), .Address1, True)
            msubSetCaptionTooltip(cmdText.Item(i + 4), .Address2, True)
            msubSetCaptionTooltip(cmdText.Item(i + 5), .Address3, True)
            ' Address4 goes to a separately named button, so the i += 6 covers only array slots
            ' 17–22.
            msubSetCaptionTooltip(Me._cmdText_22a, .Address4, True) : i += 6
            msubSetCaptionTooltip(cmdText.Item(i), .Tel, False)
            msubSetCaptionTooltip(cmdText.Item(i + 1), .Tel1, False)
            msubSetCaptionTooltip(cmdText.Item(i + 2), .Tel2, False)
            msubSetCaptionTooltip(cmdText.Item(i + 3), .Tel3, False)
            msubSetCaptionTooltip(Me._cmdText_23m, .MobileTel, False)
            msubSetCaptionTooltip(Me._cmdText_24m, .MobileTel1, False)
            msubSetCaptionTooltip(Me._cmdText_25m, .MobileTel2, False)
            ' Mobile numbers also use named buttons, so i moves only past the four landline slots,
            ' 23–26.
            msubSetCaptionTooltip(Me._cmdText_26m, .MobileTel3, False) : i += 4
            msubSetCaptionTooltip(cmdText.Item(i), .Email, False)
            msubSetCaptionTooltip(cmdText.Item(i + 1), .Email1, False)
            msubSetCaptionTooltip(cmdText.Item(i + 2), .Email2, False)
            msubSetCaptionTooltip(Me._cmdText_27m, .MobileEmail, False)
            msubSetCaptionTooltip(Me._cmdText_28m, .MobileEmail1, False)
            msubSetCaptionTooltip(Me._cmdText_29m, .MobileEmail2, False)
            msubSetCaptionTooltip(Me.cmdTextID, .ID, False)
            msubSetCaptionTooltip(Me.cmdTextPassword, .Password, False)
        End With
    End Sub

    Private Sub cmbUsers_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbUsers.SelectedIndexChanged
        'UPGRADE_WARNING: オブジェクト cmbUsers.ListIndex をオブジェクト cbMinus1() に変換できませんでした。 詳細については次を参照してください:'ms-help://MS.VSCC.v80/dv_commoner/local/redirect.htm?keyword="1EFB6596-857C-4683-A1D2-9D6761FEE5C5"' 
        'UPGRADE_WARNING: オブジェクト Users() の既定のプロパティを解決できませんでした。 詳細については、次を参照してください:'ms-help://MS.VSCC.v80/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"' 
        On Error Resume Next
        ' SelectedIndex is zero-based while Users is indexed from 1, so the first entry (index 0)
        ' reads Users(1); errors from here on are skipped by On Error Resume Next.
        Dim objUser As clsUserInfo = Users(cmbUsers.SelectedIndex + 1)
        gobjCurrentUserInfo = objUser
        msubUpdateUser(objUser)

        Activate()
        ' The selection is passed to fMainForm only when gblnAuto is set and mblnIngsubInitUser is
        ' not. The buttons are still refreshed in either case.
        If Not mblnIngsubInitUser AndAlso gblnAuto Then
            With cmbUsers
                fMainForm.subUsersClick(.SelectedIndex)
            End With
        End If
        ' Focus moves to cmdInput, which can forward the same selection by hand.
        cmdInput.Focus()
    End Sub

    ''' <summary>
    ''' Help text explaining that a field button can be dragged onto a browser input field, or
    ''' pressed and then pasted there with a right-click, and that the five bottom buttons are
    ''' free-text buttons set by right-clicking them.
    ''' </summary>
    Private Sub cmdHelp_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdHelp.Click
        Dim msg As String

        msg = "boardの使い方" & vbCrLf & vbCrLf

        msg = msg & "名前などのボタンを押したまま、IE上の入力したい欄の上まで移動して" & _
              "ボタンを離すと入力されます。(Drag&Drop)" & vbCrLf

        msg = msg & "または名前などのボタンを押してから、IE上の入力したい欄の上で" & _
              "マウスの右ボタンをクリックします。" & vbCrLf

        msg = msg & "出てくるメニューで'貼り付け'を選ぶと入力されます。" & _
              vbCrLf & vbCrLf & vbCrLf

        msg = msg & "一番下の5つのボタンは自由欄です。よくコメントに使うフレーズなどを" & _
              "入れてください。" & vbCrLf

        msg = msg & "ボタンの上でマウスの右ボタンをクリックすると設定できます。" & vbCrLf

        MsgBox(msg)
    End Sub

    Private Sub cmdInput_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdInput.Click
        Activate()
        With cmbUsers
            ' Unlike the selection handler, this forwards the current index without checking
            ' gblnAuto or mblnIngsubInitUser.
            fMainForm.subUsersClick(.SelectedIndex)
        End With
        cmbUsers.Focus()
    End Sub


    ''' <summary>
    ''' A click only returns focus to cmbUsers; the text transfer happens in cmdText_MouseDown.
    ''' </summary>
    Private Sub cmdText_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdText.Click
        Dim Index As Short = cmdText.GetIndex(eventSender)
        Dim s As String = ""
        On Error Resume Next
        cmbUsers.Focus()
    End Sub


    Private Sub cmdText_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles cmdText.MouseDown
        ' Integer division maps MouseButtons to VB6 codes: Left (&H100000) gives 1 and Right
        ' (&H200000) gives 2; Shift divides Keys modifiers by &H10000, so Shift gives 1, Control 2
        ' and Alt 4, summed when combined.
        Dim Button As Short = eventArgs.Button \ &H100000
        Dim Shift As Short = System.Windows.Forms.Control.ModifierKeys \ &H10000
        Dim X As Single = VB6.PixelsToTwipsX(eventArgs.X)
        Dim Y As Single = VB6.PixelsToTwipsY(eventArgs.Y)
        Dim Index As Short = cmdText.GetIndex(eventSender)

        Dim s As String = ""
        On Error Resume Next
        If Button = 1 Then  '左ボタンドラッグ時
            'UPGRADE_ISSUE: DoDrag メソッドは、ドラッグ アンド ドロップのデータ操作方法に置き換えられました。 詳細については、次を参照してください: 'ms-help://MS.VSCC.v80/dv_commoner/local/redirect.htm?keyword="1B236EF2-D60D-40D8-A819-75FE4CA8D08E"'
            Dim objButton As System.Windows.Forms.Button = CType(eventSender, System.Windows.Forms.Button)
            ' The dragged value is the button's tooltip text.
            s = ToolTip1.GetToolTip(objButton)

            ' The clipboard is filled before the drag starts, so the right-click paste route
            ' described in the help works even if no drop happens.
            msubClipBoardSetData(s)
            ' DoDragDrop returns only when the drag ends, letting the target accept the text as
            ' Move or Copy.
            objButton.DoDragDrop(s, Windows.Forms.DragDropEffects.Move Or Windows.Forms.DragDropEffects.Copy)
        End If
    End Sub


    ''' <summary>
    ''' Converts the event values to VB6 form like MouseDown but takes no further action.
    ''' </summary>
    Private Sub cmdText_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles cmdText.MouseUp
        Dim Button As Short = eventArgs.Button \ &H100000
        Dim Shift As Short = System.Windows.Forms.Control.ModifierKeys \ &H10000
        Dim X As Single = VB6.PixelsToTwipsX(eventArgs.X)
        Dim Y As Single = VB6.PixelsToTwipsY(eventArgs.Y)
        Dim Index As Short = cmdText.GetIndex(eventSender)

        On Error Resume Next
    End Sub
	'UPGRADE_WARNING: イベント cmdText.OLEStartDrag の新しいシグニチャがないため、新しいコード用のカスタム モデルでコンバートされます。 'ms-help://MS.VSCC.v80/dv_commoner/local/redirect.htm?keyword="E8B8A34F-E79A-4333-8AEE-BF8F67D65D34"'
	Private Sub cmdText_OLEStartDrag(ByRef Index As Short, ByRef Data As System.Windows.Forms.DataObject, ByRef AllowedEffects As Integer)
        On Error Resume Next
		'UPGRADE_ISSUE: OLEDragData オブジェクトのプロパティ SetData にはサポートされていないプロパティまたはメソッドへの参照があります。 'ms-help://MS.VSCC.v80/dv_commoner/local/redirect.htm?keyword="3EA7F326-1749-4325-845F-D81AF43861A5"'
        Data.SetData(ToolTip1.GetToolTip(cmdText.Item(Index)))
		' 1 is the copy effect, matching DragDropEffects.Copy.
		AllowedEffects = 1
	End Sub

End Class
