' Runs the floating window's event handlers. On load it restores the saved window position, lays
' out two columns of copy buttons as a grid measured from each column's first button, and restores
' the clipboard-panel and topmost settings. Each button keeps its full text in its tooltip, and
' its caption is trimmed to fit. Clicking a button copies the tooltip text to the clipboard, and
' buttons wired to cmdTextMouseDown also start a drag carrying it. Each menu toggle flips a flag,
' stores it with SetRegData and updates its menu check. Closing the form saves the position and
' ends the program.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Partial Friend Class frmFloatMain
	Inherits System.Windows.Forms.Form
	
	
	Private Sub frmFloatMain_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        On Error Resume Next

        'フォームの位置 她亜仂埶旊
        Dim fOK As Boolean

        Dim lngX As Integer
        Dim lngY As Integer
        lngX = CInt(GetRegData("FloatMainLeft", "-10000"))
        lngY = CInt(GetRegData("FloatMainTop", "-10000"))
        ' The saved position is in twips and is used only if it lies on the primary screen. At 15
        ' twips per pixel, a 1920-pixel-wide screen is 28800 twips wide, so a stored left of 30000
        ' is rejected. The default "-10000" fails the check too, so the first run falls through to
        ' the default placement.
        If (0 <= lngX) And (lngX < VB6.PixelsToTwipsX(System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width)) _
                And (0 <= lngY) And (lngY < VB6.PixelsToTwipsY(System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height)) Then
            fOK = True
        End If
        If fOK Then
            Me.SetBounds(VB6.TwipsToPixelsX(lngX), VB6.TwipsToPixelsY(lngY), 0, 0, System.Windows.Forms.BoundsSpecified.X Or System.Windows.Forms.BoundsSpecified.Y)
        Else
            ' The default placement puts the form's right edge on the primary screen's right edge
            ' and its top 500 twips down, which is about 33 pixels at 15 twips per pixel.
            Me.SetBounds(VB6.TwipsToPixelsX(VB6.PixelsToTwipsX(System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width) - VB6.PixelsToTwipsX(Me.Width)), VB6.TwipsToPixelsY(500), 0, 0, System.Windows.Forms.BoundsSpecified.X Or System.Windows.Forms.BoundsSpecified.Y)
        End If

        
        'ボタンコントロールの配置
        Dim lngX1 As Long
        Dim lngY1 As Long
        ' The first column's grid comes from _cmdText_0: each row sits one button height lower.
        ' Buttons placed at sngW \ 2 start at the middle of a row they share with a button on the
        ' left. For example, with the anchor at (10,5) and a 100x20 button, _cmdText_2 goes to
        ' (60,25).
        lngX1 = _cmdText_0.Location.X
        lngY1 = _cmdText_0.Location.Y
        Dim sngW As Long
        Dim sngH As Long
        sngW = _cmdText_0.Size.Width
        sngH = _cmdText_0.Size.Height
        _cmdText_1.Location = New System.Drawing.Point(lngX1, lngY1 + sngH * 1)
        _cmdText_2.Location = New System.Drawing.Point(lngX1 + sngW \ 2, lngY1 + sngH * 1)


        _cmdText_3.Location = New System.Drawing.Point(lngX1, lngY1 + sngH * 2)
        _cmdText_4.Location = New System.Drawing.Point(lngX1, lngY1 + sngH * 3)
        _cmdText_5.Location = New System.Drawing.Point(lngX1 + sngW \ 2, lngY1 + sngH * 3)
        _cmdText_6.Location = New System.Drawing.Point(lngX1, lngY1 + sngH * 4)
        _cmdText_7.Location = New System.Drawing.Point(lngX1, lngY1 + sngH * 5)
        _cmdText_8.Location = New System.Drawing.Point(lngX1 + sngW \ 2, lngY1 + sngH * 5)
        _cmdText_9.Location = New System.Drawing.Point(lngX1, lngY1 + sngH * 6)
        _cmdText_10.Location = New System.Drawing.Point(lngX1, lngY1 + sngH * 7)
        _cmdText_11.Location = New System.Drawing.Point(lngX1 + sngW \ 2, lngY1 + sngH * 7)
        _cmdText_12.Location = New System.Drawing.Point(lngX1, lngY1 + sngH * 8)
        _cmdText_13.Location = New System.Drawing.Point(lngX1, lngY1 + sngH * 9)
        _cmdText_14.Location = New System.Drawing.Point(lngX1 + sngW \ 2, lngY1 + sngH * 9)
        _cmdText_15.Location = New System.Drawing.Point(lngX1, lngY1 + sngH * 10)
        _cmdText_16.Location = New System.Drawing.Point(lngX1, lngY1 + sngH * 11)
        _cmdText_17.Location = New System.Drawing.Point(lngX1, lngY1 + sngH * 12)
        _cmdText_18.Location = New System.Drawing.Point(lngX1, lngY1 + sngH * 13)
        _cmdText_19.Location = New System.Drawing.Point(lngX1, lngY1 + sngH * 14)
        _cmdText_20.Location = New System.Drawing.Point(lngX1, lngY1 + sngH * 15)
        _cmdText_21.Location = New System.Drawing.Point(lngX1, lngY1 + sngH * 16)
        _cmdText_22.Location = New System.Drawing.Point(lngX1, lngY1 + sngH * 17)
        _cmdText_22a.Location = New System.Drawing.Point(lngX1, lngY1 + sngH * 18)
        ' The drag handler is added here only to the buttons named with "a" or "m" and to the ID
        ' and password buttons. No other button gets a MouseDown handler in this method.
        AddHandler _cmdText_22a.MouseDown, AddressOf cmdTextMouseDown

        _cmdText_23.Location = New System.Drawing.Point(lngX1, lngY1 + sngH * 19)
        ' Row 20 holds three buttons, each a third of the anchor's width. With sngW = 100 the
        ' width is 33, so _cmdText_25 is centred at offset (100 - 33) \ 2 = 33 and _cmdText_26
        ' ends flush right at offset 67.
        _cmdText_24.Size = New System.Drawing.Size(sngW \ 3, sngH)
        _cmdText_24.Location = New System.Drawing.Point(lngX1, lngY1 + sngH * 20)
        _cmdText_25.Size = _cmdText_24.Size
        _cmdText_25.Location = New System.Drawing.Point(lngX1 + (sngW - _cmdText_25.Size.Width) \ 2, lngY1 + sngH * 20)
        _cmdText_26.Size = _cmdText_24.Size
        _cmdText_26.Location = New System.Drawing.Point(lngX1 + sngW - _cmdText_26.Size.Width, lngY1 + sngH * 20)

        _cmdText_27.Location = New System.Drawing.Point(lngX1, lngY1 + sngH * 21)
        _cmdText_28.Location = New System.Drawing.Point(lngX1, lngY1 + sngH * 22)
        _cmdText_29.Location = New System.Drawing.Point(lngX1, lngY1 + sngH * 23)

        _cmdText_23m.Location = New System.Drawing.Point(lngX1, lngY1 + sngH * 24)
        AddHandler _cmdText_23m.MouseDown, AddressOf cmdTextMouseDown

        _cmdText_24m.Size = _cmdText_24.Size
        _cmdText_24m.Location = New System.Drawing.Point(lngX1, lngY1 + sngH * 25)
        AddHandler _cmdText_24m.MouseDown, AddressOf cmdTextMouseDown

        _cmdText_25m.Size = _cmdText_24.Size
        ' Centring uses _cmdText_25's width, which equals this button's width because both sizes
        ' were copied from _cmdText_24.
        _cmdText_25m.Location = New System.Drawing.Point(lngX1 + (sngW - _cmdText_25.Size.Width) \ 2, lngY1 + sngH * 25)
        AddHandler _cmdText_25m.MouseDown, AddressOf cmdTextMouseDown

        _cmdText_26m.Size = _cmdText_24.Size
        _cmdText_26m.Location = New System.Drawing.Point(lngX1 + sngW - _cmdText_26.Size.Width, lngY1 + sngH * 25)
        AddHandler _cmdText_26m.MouseDown, AddressOf cmdTextMouseDown

        _cmdText_27m.Location = New System.Drawing.Point(lngX1, lngY1 + sngH * 26)
        AddHandler _cmdText_27m.MouseDown, AddressOf cmdTextMouseDown

        _cmdText_28m.Location = New System.Drawing.Point(lngX1, lngY1 + sngH * 27)
        AddHandler _cmdText_28m.MouseDown, AddressOf cmdTextMouseDown

        _cmdText_29m.Location = New System.Drawing.Point(lngX1, lngY1 + sngH * 28)
        AddHandler _cmdText_29m.MouseDown, AddressOf cmdTextMouseDown

        cmdTextID.Location = New System.Drawing.Point(lngX1, lngY1 + sngH * 29)
        AddHandler cmdTextID.MouseDown, AddressOf cmdTextMouseDown

        cmdTextPassword.Location = New System.Drawing.Point(lngX1, lngY1 + sngH * 30)
        AddHandler cmdTextPassword.MouseDown, AddressOf cmdTextMouseDown
        ' The tab control grows so that its first page holds the last row, whatever the rows were
        ' scaled to.
        TabControl1.Height = TabControl1.Height + cmdTextPassword.Bottom - TabPage1.Height

        ' The second column reuses the position and height variables, re-anchored on _cmdText_30.
        ' Its rows are one _cmdText_30 height apart, and sngW keeps the first column's width but
        ' is not read again.
        lngX1 = _cmdText_30.Location.X
        lngY1 = _cmdText_30.Location.Y
        sngH = _cmdText_30.Size.Height
        _cmdText_31.Location = New System.Drawing.Point(lngX1, lngY1 + sngH * 1)

        _cmdText_32.Location = New System.Drawing.Point(lngX1, lngY1 + sngH * 2)
        _cmdText_33.Location = New System.Drawing.Point(lngX1, lngY1 + sngH * 3)
        _cmdText_34.Location = New System.Drawing.Point(lngX1, lngY1 + sngH * 4)
        _cmdText_35.Location = New System.Drawing.Point(lngX1, lngY1 + sngH * 5)
        _cmdText_36.Location = New System.Drawing.Point(lngX1, lngY1 + sngH * 6)
        _cmdText_37.Location = New System.Drawing.Point(lngX1, lngY1 + sngH * 7)
        _cmdText_38.Location = New System.Drawing.Point(lngX1, lngY1 + sngH * 8)
        _cmdText_39.Location = New System.Drawing.Point(lngX1, lngY1 + sngH * 9)
        _cmdText_40.Location = New System.Drawing.Point(lngX1, lngY1 + sngH * 10)
        _cmdText_41.Location = New System.Drawing.Point(lngX1, lngY1 + sngH * 11)

        _cmdText_42.Location = New System.Drawing.Point(lngX1, lngY1 + sngH * 12)
        _cmdText_43.Location = New System.Drawing.Point(lngX1, lngY1 + sngH * 13)
        _cmdText_44.Location = New System.Drawing.Point(lngX1, lngY1 + sngH * 14)
        _cmdText_45.Location = New System.Drawing.Point(lngX1, lngY1 + sngH * 15)
        _cmdText_46.Location = New System.Drawing.Point(lngX1, lngY1 + sngH * 16)
        _cmdText_47.Location = New System.Drawing.Point(lngX1, lngY1 + sngH * 17)
        _cmdText_48.Location = New System.Drawing.Point(lngX1, lngY1 + sngH * 18)
        _cmdText_49.Location = New System.Drawing.Point(lngX1, lngY1 + sngH * 19)
        _cmdText_50.Location = New System.Drawing.Point(lngX1, lngY1 + sngH * 20)
        _cmdText_51.Location = New System.Drawing.Point(lngX1, lngY1 + sngH * 21)
        _cmdText_52.Location = New System.Drawing.Point(lngX1, lngY1 + sngH * 22)
        _cmdText_53.Location = New System.Drawing.Point(lngX1, lngY1 + sngH * 23)
        _cmdText_54.Location = New System.Drawing.Point(lngX1, lngY1 + sngH * 24)
        _cmdText_55.Location = New System.Drawing.Point(lngX1, lngY1 + sngH * 25)
        _cmdText_56.Location = New System.Drawing.Point(lngX1, lngY1 + sngH * 26)
        _cmdText_57.Location = New System.Drawing.Point(lngX1, lngY1 + sngH * 27)
        _cmdText_58.Location = New System.Drawing.Point(lngX1, lngY1 + sngH * 28)
        _cmdText_59.Location = New System.Drawing.Point(lngX1, lngY1 + sngH * 29)


        Dim intTabIndex As Integer
        ' Buttons 31 to 59 get consecutive tab indexes right after _cmdText_30, so tabbing walks
        ' down the second column in row order. The last increment leaves intTabIndex unused.
        intTabIndex = _cmdText_30.TabIndex + 1
        _cmdText_31.TabIndex = intTabIndex
        intTabIndex = intTabIndex + 1
        _cmdText_32.TabIndex = intTabIndex
        intTabIndex = intTabIndex + 1
        _cmdText_33.TabIndex = intTabIndex
        intTabIndex = intTabIndex + 1
        _cmdText_34.TabIndex = intTabIndex
        intTabIndex = intTabIndex + 1
        _cmdText_35.TabIndex = intTabIndex
        intTabIndex = intTabIndex + 1
        _cmdText_36.TabIndex = intTabIndex
        intTabIndex = intTabIndex + 1
        _cmdText_37.TabIndex = intTabIndex
        intTabIndex = intTabIndex + 1
        _cmdText_38.TabIndex = intTabIndex
        intTabIndex = intTabIndex + 1
        _cmdText_39.TabIndex = intTabIndex
        intTabIndex = intTabIndex + 1
        _cmdText_40.TabIndex = intTabIndex
        intTabIndex = intTabIndex + 1
        _cmdText_41.TabIndex = intTabIndex
        intTabIndex = intTabIndex + 1
        _cmdText_42.TabIndex = intTabIndex
        intTabIndex = intTabIndex + 1
        _cmdText_43.TabIndex = intTabIndex
        intTabIndex = intTabIndex + 1
        _cmdText_44.TabIndex = intTabIndex
        intTabIndex = intTabIndex + 1
        _cmdText_45.TabIndex = intTabIndex
        intTabIndex = intTabIndex + 1
        _cmdText_46.TabIndex = intTabIndex
        intTabIndex = intTabIndex + 1
        _cmdText_47.TabIndex = intTabIndex
        intTabIndex = intTabIndex + 1
        _cmdText_48.TabIndex = intTabIndex
        intTabIndex = intTabIndex + 1
        _cmdText_49.TabIndex = intTabIndex
        intTabIndex = intTabIndex + 1
        _cmdText_50.TabIndex = intTabIndex
        intTabIndex = intTabIndex + 1
        _cmdText_51.TabIndex = intTabIndex
        intTabIndex = intTabIndex + 1

        _cmdText_52.TabIndex = intTabIndex
        intTabIndex = intTabIndex + 1

        _cmdText_53.TabIndex = intTabIndex
        intTabIndex = intTabIndex + 1

        _cmdText_54.TabIndex = intTabIndex
        intTabIndex = intTabIndex + 1

        _cmdText_55.TabIndex = intTabIndex
        intTabIndex = intTabIndex + 1

        _cmdText_56.TabIndex = intTabIndex
        intTabIndex = intTabIndex + 1

        _cmdText_57.TabIndex = intTabIndex
        intTabIndex = intTabIndex + 1

        _cmdText_58.TabIndex = intTabIndex
        intTabIndex = intTabIndex + 1

        _cmdText_59.TabIndex = intTabIndex
        intTabIndex = intTabIndex + 1

        SetFormFont(Me)

        Dim lngIE As Integer

        lngIE = 0

        ' gblnAuto is shared with the auto-input label and menu handlers below, so the menu check
        ' starts out matching it.
        mnuAutoInputMode.Checked = gblnAuto
        mblnShowClipBoard = CBool(GetRegData("ShowClipBoard", ""))
        msubShowClipboard()

        ' TopMost is set to the opposite of the stored value because msubTopMost flips it, then
        ' stores and applies it. With the default "True" the form ends up topmost and "True" is
        ' written back.
        Me.TopMost = Not CBool(GetRegData("FloatMainTopMost", CStr(True)))
        msubTopMost()

        msubUpdateComments()

        'ユーザーのコンボボックス
        gsubInitUsers()
    End Sub
    ''' <summary>
    ''' Caption i from the CLIP section of the system ini file goes to cmdText(i + 29), so caption 1
    ''' labels button 30. The captions fill the second column, one after another, for
    ''' COMMENS_COUNT_C buttons.
    ''' </summary>
    Private Sub msubUpdateComments()
        Dim strCaption As String
        Dim intI As Integer
        strCaption = ""
        For intI = 1 To COMMENS_COUNT_C
            strCaption = GetProfileStr(SystemIniFileName, "CLIP", "CAPTION" & CStr(intI), "")
            msubSetCaptionTooltip(cmdText(intI + 30 - 1), strCaption, True)
        Next
    End Sub

    ''' <summary>
    ''' Rebuilds the combo from the 1-based Users collection and selects the first entry.
    ''' mblnIngsubInitUser is True only during the clear, fill and select steps. With no users the
    ''' combo is left empty with nothing selected.
    ''' </summary>
    Public Sub gsubInitUsers()
        Dim intI As Integer
        Dim lclsUserInfo As clsUserInfo

        mblnIngsubInitUser = True
        cmbUsers.Items.Clear()
        For intI = 1 To Users.Count
            lclsUserInfo = CType(Users.Item(intI), clsUserInfo)
            cmbUsers.Items.Add(lclsUserInfo.DisplayName)
        Next
        If Users.Count >= 1 Then
            cmbUsers.SelectedIndex = 0
        End If
        mblnIngsubInitUser = False
    End Sub


    ''' <summary>
    ''' Shortens the caption one character at a time, using lblLenTest's width after its text is set
    ''' as the measure. The text must fit within the button's width minus 10 pixels, both compared
    ''' in twips: a 100-pixel button allows 90 pixels of text. The loop stops at an empty string at
    ''' worst. The tooltip always gets the untrimmed text, and that is what gets copied.
    ''' </summary>
    Public Sub msubSetCaptionTooltip(ByRef cmdXXX As System.Windows.Forms.Button, ByVal vstrText As String, Optional ByVal vblnCut As Boolean = False)
        On Error Resume Next
        Dim intWidth As Integer
        Dim strText As String

        intWidth = VB6.PixelsToTwipsX(cmdXXX.Width) - 10 * VB6.TwipsPerPixelX
        strText = vstrText
        Do
            lblLenTest.Text = strText
            If VB6.PixelsToTwipsX(lblLenTest.Width) <= intWidth Then
                Exit Do
            End If
            strText = VB.Left(strText, Len(strText) - 1)
            If Len(strText) = 0 Then
                Exit Do
            End If
        Loop
        cmdXXX.Text = strText
        ToolTip1.SetToolTip(cmdXXX, vstrText)
    End Sub
    Private Sub frmFloatMain_Closed(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Closed
        On Error Resume Next
        ' The position is saved only when the form is not minimized, because a minimized window's
        ' coordinates are off-screen. Such values would fail the load-time screen check anyway.
        If Me.WindowState <> System.Windows.Forms.FormWindowState.Minimized Then
            SetRegData("FloatMainLeft", CStr(VB6.PixelsToTwipsX(Me.Left)))
            SetRegData("FloatMainTop", CStr(VB6.PixelsToTwipsY(Me.Top)))
        End If
        End
    End Sub


    Private Sub imgHomePage_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles imgHomePage.Click

    End Sub
    Private Sub imgMenu_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles imgMenu.Click
        ' The menu image does not show a menu of its own; it asks fMainForm to show its
        ' right-click menu.
        fMainForm.ShowRightMenu()
    End Sub


    ''' <summary>
    ''' Applies mblnShowClipBoard without storing it. The client height changes, and the tab control
    ''' and every button in cmdText are shown or hidden together.
    ''' </summary>
    Private Sub msubShowClipboard()
        On Error Resume Next
        ' Expanded, the client area ends with the tab control; collapsed, just above it, below the
        ' combo and Go.
        If mblnShowClipBoard Then
            Me.ClientSize = New System.Drawing.Size(Me.ClientSize.Width, TabControl1.Bottom)
        Else
            Me.ClientSize = New System.Drawing.Size(Me.ClientSize.Width, TabControl1.Top)
        End If
        mnuClipBoard.Checked = mblnShowClipBoard
        TabControl1.Visible = mblnShowClipBoard

        Dim lobj As System.Windows.Forms.Button
        For Each lobj In cmdText
            lobj.Visible = mblnShowClipBoard
        Next
    End Sub
    ''' <summary>
    ''' Flips the panel flag, stores it as text for the next load's CBool, and then applies it. The
    ''' menu check is set here as well as inside msubShowClipboard.
    ''' </summary>
    Public Sub gsubClipboard()
        mblnShowClipBoard = Not mblnShowClipBoard
        SetRegData("ShowClipBoard", CStr(mblnShowClipBoard))
        msubShowClipboard()
        mnuClipBoard.Checked = mblnShowClipBoard
    End Sub
    ''' <summary>
    ''' Each call flips TopMost and stores the new state, so it acts as a toggle both from the menu
    ''' and from the load sequence.
    ''' </summary>
    Private Sub msubTopMost()
        Me.TopMost = Not Me.TopMost
        SetRegData("FloatMainTopMost", Me.TopMost.ToString())
        mnuTopMost.Checked = Me.TopMost
    End Sub


    ''' <summary>
    ''' The label and mnuAutoInputMode_Click flip the same global, and both keep the menu check in
    ''' step with it.
    ''' </summary>
    Private Sub lblAuto_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lblAuto.Click
        gblnAuto = Not gblnAuto
        mnuAutoInputMode.Checked = gblnAuto
    End Sub

    Private Sub mnuClipBoard_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuClipBoard.Click
        gsubClipboard()
    End Sub

    ''' <summary>
    ''' Only Nothing is skipped. An empty tooltip string still goes to SetDataObject.
    ''' </summary>
    Private Sub msubClipBoardSetData(ByVal strText As String)
        If IsNothing(strText) = False Then
            Clipboard.SetDataObject(strText)
        End If
    End Sub
    ''' <summary>
    ''' Copies the tooltip rather than the button's Text, so a caption trimmed by
    ''' msubSetCaptionTooltip is still copied whole.
    ''' </summary>
    Private Sub cmdTextClick(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim cmd As Button = CType(sender, Button)

        msubClipBoardSetData(ToolTip1.GetToolTip(cmd))
    End Sub

    ''' <summary>
    ''' End stops the program at once after the examples are written, so the Closed handler's
    ''' position save does not run on this path.
    ''' </summary>
    Private Sub MenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem3.Click
        gsubWriteJobExamples()
        End
    End Sub


    ''' <summary>
    ''' The drag carries the same untrimmed tooltip text that was just copied to the clipboard.
    ''' </summary>
    Private Sub cmdTextMouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim cmd As Windows.Forms.Button
        Dim str As String = ""

        cmd = CType(sender, System.Windows.Forms.Button)
        ' A click copies as the array buttons do, before the drag starts; no Click follows the drag.
        cmdTextClick(sender, e)
        str = ToolTip1.GetToolTip(cmd)
        ' The two effect values are separate flags, so adding them gives the same result as Or:
        ' the drop target may copy or move.
        cmd.DoDragDrop(str, Windows.Forms.DragDropEffects.Copy + _
                                 Windows.Forms.DragDropEffects.Move)
    End Sub


    Private Sub mnuFileOpenIE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFileOpenIE.Click
        On Error Resume Next
        ' Opens gstrKenshoInfoURL with the system's default handler. Any failure is ignored
        ' because of On Error Resume Next.
        System.Diagnostics.Process.Start(gstrKenshoInfoURL)

    End Sub

    Private Sub MenuItem4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem4.Click
        Dim frm As frmSetupMain
        Dim lngIndex As Integer
        frm = New frmSetupMain()
        On Error Resume Next
        ' The selection is read before the dialog because gsubInitUsers resets it to index 0. It
        ' is restored only if that index still exists after the list is rebuilt.
        lngIndex = cmbUsers.SelectedIndex
        frm.ShowDialog()
        ' Only an OK result reloads the user list and the button captions. Any other result leaves
        ' both, and the current selection, as they were.
        If frm.DialogResult = DialogResult.OK Then
            gsubInitUsers()
            msubUpdateComments()
            If (0 <= lngIndex) And (lngIndex <= cmbUsers.Items.Count - 1) Then
                cmbUsers.SelectedIndex = lngIndex
            End If
        End If
    End Sub

    Private Sub mnuTopMost_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuTopMost.Click
        msubTopMost()
    End Sub

    Private Sub MenuItem8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem8.Click
        Dim frm As frmAbout
        frm = New frmAbout()
        On Error Resume Next
        frm.ShowDialog()

    End Sub

    Private Sub mnuHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuHelp.Click
        Dim strFileName As String = ""
        On Error Resume Next
        ' The help file is looked up in the application's folder and opened with its associated
        ' program. Errors are ignored.
        strFileName = VB6.GetPath & "\melvatec.hlp"
        Process.Start(strFileName)
    End Sub

    Private Sub mnuAutoInputMode_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAutoInputMode.Click
        ' The new state is worked out from gblnAuto, not from the menu's current check, so the
        ' flag and the check cannot drift apart even if lblAuto changed the flag.
        Dim MenuAutoInputModeChecked As Boolean
        MenuAutoInputModeChecked = Not gblnAuto
        gblnAuto = MenuAutoInputModeChecked
        mnuAutoInputMode.Checked = MenuAutoInputModeChecked
    End Sub


End Class
