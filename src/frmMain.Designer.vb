Partial Friend Class frmMain
	Inherits System.Windows.Forms.Form

	'注意: 以下のプロシージャは Windows フォーム デザイナで必要です。
	'Windows フォーム デザイナを使用して変更できます。
	'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmMain))
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
		Me.imgMenu = New System.Windows.Forms.PictureBox
		Me._ibnUsers_0 = New IButton
		Me._ibnLinks_0 = New IButton
		Me._picCollection_1 = New System.Windows.Forms.PictureBox
		Me._picCollection_0 = New System.Windows.Forms.PictureBox
		Me.picStatus = New System.Windows.Forms.PictureBox
		Me.cmdChanceit = New System.Windows.Forms.Button
		Me.cmdTestTitle = New System.Windows.Forms.Button
		Me.cmdBrowser = New System.Windows.Forms.Button
		Me._cmdUser_0 = New System.Windows.Forms.Button
		Me.cmbTestURL = New System.Windows.Forms.ComboBox
		Me.cmdTestFill = New System.Windows.Forms.Button
		Me.cmdTestInterpret = New System.Windows.Forms.Button
		Me.cmdTestDebugInfo = New System.Windows.Forms.Button
		Me.cmdTestOpen = New System.Windows.Forms.Button
		Me.lblAuto = New System.Windows.Forms.Label
		Me._imgUserIcon_2 = New System.Windows.Forms.PictureBox
		Me._imgUserIcon_1 = New System.Windows.Forms.PictureBox
		Me._imgUserIcon_0 = New System.Windows.Forms.PictureBox
		Me.imgBar = New System.Windows.Forms.PictureBox
		Me.imgHomePage = New System.Windows.Forms.PictureBox
		Me.imgAccessDeny = New System.Windows.Forms.PictureBox
		Me._imgReadingPage_1 = New System.Windows.Forms.PictureBox
		Me._imgReadingPage_0 = New System.Windows.Forms.PictureBox
		Me.imgStatus = New System.Windows.Forms.PictureBox
		Me._imgSmiles_2 = New System.Windows.Forms.PictureBox
		Me._imgSmiles_1 = New System.Windows.Forms.PictureBox
		Me._imgSmiles_0 = New System.Windows.Forms.PictureBox
		Me.Label1 = New System.Windows.Forms.Label
		Me.lblTimer = New System.Windows.Forms.Label
		Me.lblHitCnt = New System.Windows.Forms.Label
		Me.cmdUser = New Microsoft.VisualBasic.Compatibility.VB6.ButtonArray(Me.components)
		Me.ibnLinks = New IButtonArray(Me.components)
		Me.ibnUsers = New IButtonArray(Me.components)
		Me.imgReadingPage = New Microsoft.VisualBasic.Compatibility.VB6.PictureBoxArray(Me.components)
		Me.imgSmiles = New Microsoft.VisualBasic.Compatibility.VB6.PictureBoxArray(Me.components)
		Me.imgUserIcon = New Microsoft.VisualBasic.Compatibility.VB6.PictureBoxArray(Me.components)
		Me.mnuFileMRU = New Microsoft.VisualBasic.Compatibility.VB6.MenuItemArray(Me.components)
		Me._mnuFileMRU_1 = New System.Windows.Forms.MenuItem
		Me._mnuFileMRU_2 = New System.Windows.Forms.MenuItem
		Me._mnuFileMRU_3 = New System.Windows.Forms.MenuItem
		Me.MainMenu1 = New System.Windows.Forms.MainMenu
		Me.mnuRight = New System.Windows.Forms.MenuItem
		Me.mnuShellWindows = New System.Windows.Forms.MenuItem
		Me.mnuShellUIHelper = New System.Windows.Forms.MenuItem
		Me.mnuKensho = New System.Windows.Forms.MenuItem
		Me.mnuClickTest = New System.Windows.Forms.MenuItem
		Me.mnuNextUser = New System.Windows.Forms.MenuItem
		Me.mnuAddURL = New System.Windows.Forms.MenuItem
		Me.mnuAddFavorites = New System.Windows.Forms.MenuItem
		Me.mnuEditURL = New System.Windows.Forms.MenuItem
		Me.mnuRightSep1 = New System.Windows.Forms.MenuItem
		Me.mnuClipboard = New System.Windows.Forms.MenuItem
		Me.mnuHist = New System.Windows.Forms.MenuItem
		Me.mnuRightSep5 = New System.Windows.Forms.MenuItem
		Me.mnuExpertSetup = New System.Windows.Forms.MenuItem
		Me.mnuSystemSetup = New System.Windows.Forms.MenuItem
		Me.mnuUserSetup = New System.Windows.Forms.MenuItem
		Me.mnuControlPanel = New System.Windows.Forms.MenuItem
		Me.mnuRightSep4 = New System.Windows.Forms.MenuItem
		Me.mnuKenshoMode = New System.Windows.Forms.MenuItem
		Me.mnuRightSep2 = New System.Windows.Forms.MenuItem
		Me.mnuNewHelp = New System.Windows.Forms.MenuItem
		Me.mnuVersion = New System.Windows.Forms.MenuItem
		Me.mnuRightSep3 = New System.Windows.Forms.MenuItem
		Me.mnuExit = New System.Windows.Forms.MenuItem
		Me.mnuParameter = New System.Windows.Forms.MenuItem
		Me.mnuFile = New System.Windows.Forms.MenuItem
		Me.mnuFileNew = New System.Windows.Forms.MenuItem
		Me.mnuFileOpen = New System.Windows.Forms.MenuItem
		Me.mnuFileClose = New System.Windows.Forms.MenuItem
		Me.mnuFileBar0 = New System.Windows.Forms.MenuItem
		Me.mnuFileSave = New System.Windows.Forms.MenuItem
		Me.mnuFileSaveAs = New System.Windows.Forms.MenuItem
		Me.mnuFileSaveAll = New System.Windows.Forms.MenuItem
		Me.mnuFileBar1 = New System.Windows.Forms.MenuItem
		Me.mnuFileProperties = New System.Windows.Forms.MenuItem
		Me.mnuFileBar2 = New System.Windows.Forms.MenuItem
		Me.mnuFilePageSetup = New System.Windows.Forms.MenuItem
		Me.mnuFilePrintPreview = New System.Windows.Forms.MenuItem
		Me.mnuFilePrint = New System.Windows.Forms.MenuItem
		Me.mnuFileBar3 = New System.Windows.Forms.MenuItem
		Me.mnuFileSend = New System.Windows.Forms.MenuItem
		Me.mnuFileBar4 = New System.Windows.Forms.MenuItem
		Me.mnuFileBar5 = New System.Windows.Forms.MenuItem
		Me.mnuFileExit = New System.Windows.Forms.MenuItem
		Me.mnuEdit = New System.Windows.Forms.MenuItem
		Me.mnuEditUndo = New System.Windows.Forms.MenuItem
		Me.mnuEditBar0 = New System.Windows.Forms.MenuItem
		Me.mnuEditCut = New System.Windows.Forms.MenuItem
		Me.mnuEditCopy = New System.Windows.Forms.MenuItem
		Me.mnuEditPaste = New System.Windows.Forms.MenuItem
		Me.mnuEditPasteSpecial = New System.Windows.Forms.MenuItem
		Me.mnuView = New System.Windows.Forms.MenuItem
		Me.mnuViewToolbar = New System.Windows.Forms.MenuItem
		Me.mnuViewStatusBar = New System.Windows.Forms.MenuItem
		Me.mnuViewBar0 = New System.Windows.Forms.MenuItem
		Me.mnuViewRefresh = New System.Windows.Forms.MenuItem
		Me.mnuViewOptions = New System.Windows.Forms.MenuItem
		Me.mnuViewWebBrowser = New System.Windows.Forms.MenuItem
		Me.mnuTools = New System.Windows.Forms.MenuItem
		Me.mnuToolsOptions = New System.Windows.Forms.MenuItem
		Me.mnuHelp = New System.Windows.Forms.MenuItem
		Me.mnuHelpContents = New System.Windows.Forms.MenuItem
		Me.mnuHelpSearchForHelpOn = New System.Windows.Forms.MenuItem
		Me.mnuHelpBar0 = New System.Windows.Forms.MenuItem
		Me.mnuHelpAbout = New System.Windows.Forms.MenuItem
		CType(Me.cmdUser, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.ibnLinks, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.ibnUsers, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.imgReadingPage, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.imgSmiles, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.imgUserIcon, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.mnuFileMRU, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		'
		'imgMenu
		'
		Me.imgMenu.Cursor = System.Windows.Forms.Cursors.Default
		Me.imgMenu.Location = New System.Drawing.Point(264, 72)
		Me.imgMenu.Name = "imgMenu"
		Me.imgMenu.Size = New System.Drawing.Size(16, 16)
		Me.imgMenu.TabIndex = 18
		Me.imgMenu.TabStop = False
		Me.ToolTip1.SetToolTip(Me.imgMenu, "メニューを表示します")
		'
		'_ibnUsers_0
		'
		Me._ibnUsers_0.Appearance = 0
		Me._ibnUsers_0.BackStyle = 0
		Me._ibnUsers_0.BorderStyle = 0
		Me._ibnUsers_0.BorderType = 0
		Me._ibnUsers_0.ButtonType = 0
		Me._ibnUsers_0.Caption = ""
		Me._ibnUsers_0.DrawMode = 0
		Me._ibnUsers_0.DrawStyle = 0
		Me._ibnUsers_0.Enabled = False
		Me._ibnUsers_0.FontSize = 0!
		Me._ibnUsers_0.Image = Nothing
		Me.ibnUsers.SetIndex(Me._ibnUsers_0, CType(0, Short))
		Me._ibnUsers_0.Location = New System.Drawing.Point(56, 4)
		Me._ibnUsers_0.Name = "_ibnUsers_0"
		Me._ibnUsers_0.Picture = Nothing
		Me._ibnUsers_0.Size = New System.Drawing.Size(80, 28)
		Me._ibnUsers_0.TabIndex = 16
		Me._ibnUsers_0.TextAlign = 0
		'
		'_ibnLinks_0
		'
		Me._ibnLinks_0.Appearance = 0
		Me._ibnLinks_0.BackStyle = 0
		Me._ibnLinks_0.BorderStyle = 0
		Me._ibnLinks_0.BorderType = 0
		Me._ibnLinks_0.ButtonType = 0
		Me._ibnLinks_0.Caption = ""
		Me._ibnLinks_0.DrawMode = 0
		Me._ibnLinks_0.DrawStyle = 0
		Me._ibnLinks_0.Enabled = False
		Me._ibnLinks_0.FontSize = 0!
		Me._ibnLinks_0.Image = Nothing
		Me.ibnLinks.SetIndex(Me._ibnLinks_0, CType(0, Short))
		Me._ibnLinks_0.Location = New System.Drawing.Point(364, 216)
		Me._ibnLinks_0.Name = "_ibnLinks_0"
		Me._ibnLinks_0.Picture = Nothing
		Me._ibnLinks_0.Size = New System.Drawing.Size(160, 28)
		Me._ibnLinks_0.TabIndex = 15
		Me._ibnLinks_0.TextAlign = 0
		Me._ibnLinks_0.Visible = False
		'
		'_picCollection_1
		'
		Me._picCollection_1.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
		Me._picCollection_1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me._picCollection_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._picCollection_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me._picCollection_1.Location = New System.Drawing.Point(68, 116)
		Me._picCollection_1.Name = "_picCollection_1"
		Me._picCollection_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._picCollection_1.Size = New System.Drawing.Size(65, 57)
		Me._picCollection_1.TabIndex = 13
		Me._picCollection_1.TabStop = False
		Me._picCollection_1.Visible = False
		'
		'_picCollection_0
		'
		Me._picCollection_0.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
		Me._picCollection_0.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me._picCollection_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._picCollection_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me._picCollection_0.Location = New System.Drawing.Point(0, 116)
		Me._picCollection_0.Name = "_picCollection_0"
		Me._picCollection_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._picCollection_0.Size = New System.Drawing.Size(65, 57)
		Me._picCollection_0.TabIndex = 12
		Me._picCollection_0.TabStop = False
		Me._picCollection_0.Visible = False
		'
		'picStatus
		'
		Me.picStatus.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.picStatus.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.picStatus.Cursor = System.Windows.Forms.Cursors.Default
		Me.picStatus.ForeColor = System.Drawing.SystemColors.WindowText
		Me.picStatus.Location = New System.Drawing.Point(8, 196)
		Me.picStatus.Name = "picStatus"
		Me.picStatus.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.picStatus.Size = New System.Drawing.Size(32, 27)
		Me.picStatus.TabIndex = 11
		Me.picStatus.TabStop = False
		Me.picStatus.Visible = False
		'
		'cmdChanceit
		'
		Me.cmdChanceit.BackColor = System.Drawing.SystemColors.Control
		Me.cmdChanceit.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdChanceit.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdChanceit.Location = New System.Drawing.Point(220, 196)
		Me.cmdChanceit.Name = "cmdChanceit"
		Me.cmdChanceit.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdChanceit.Size = New System.Drawing.Size(113, 53)
		Me.cmdChanceit.TabIndex = 10
		Me.cmdChanceit.TabStop = False
		Me.cmdChanceit.Visible = False
		'
		'cmdTestTitle
		'
		Me.cmdTestTitle.BackColor = System.Drawing.SystemColors.Control
		Me.cmdTestTitle.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdTestTitle.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdTestTitle.Location = New System.Drawing.Point(408, 176)
		Me.cmdTestTitle.Name = "cmdTestTitle"
		Me.cmdTestTitle.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdTestTitle.Size = New System.Drawing.Size(16, 16)
		Me.cmdTestTitle.TabIndex = 9
		Me.cmdTestTitle.Text = "Title"
		Me.cmdTestTitle.Visible = False
		'
		'cmdBrowser
		'
		Me.cmdBrowser.BackColor = System.Drawing.SystemColors.Control
		Me.cmdBrowser.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdBrowser.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdBrowser.Location = New System.Drawing.Point(144, 196)
		Me.cmdBrowser.Name = "cmdBrowser"
		Me.cmdBrowser.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdBrowser.Size = New System.Drawing.Size(57, 53)
		Me.cmdBrowser.TabIndex = 8
		Me.cmdBrowser.TabStop = False
		Me.cmdBrowser.Text = "IE"
		Me.cmdBrowser.Visible = False
		'
		'_cmdUser_0
		'
		Me._cmdUser_0.BackColor = System.Drawing.SystemColors.Control
		Me._cmdUser_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._cmdUser_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdUser.SetIndex(Me._cmdUser_0, CType(0, Short))
		Me._cmdUser_0.Location = New System.Drawing.Point(72, 200)
		Me._cmdUser_0.Name = "_cmdUser_0"
		Me._cmdUser_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._cmdUser_0.Size = New System.Drawing.Size(57, 53)
		Me._cmdUser_0.TabIndex = 7
		Me._cmdUser_0.TabStop = False
		Me._cmdUser_0.Text = "User 1"
		Me._cmdUser_0.Visible = False
		'
		'cmbTestURL
		'
		Me.cmbTestURL.BackColor = System.Drawing.SystemColors.Window
		Me.cmbTestURL.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmbTestURL.ForeColor = System.Drawing.SystemColors.WindowText
		Me.cmbTestURL.Location = New System.Drawing.Point(716, 4)
		Me.cmbTestURL.Name = "cmbTestURL"
		Me.cmbTestURL.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmbTestURL.Size = New System.Drawing.Size(253, 20)
		Me.cmbTestURL.TabIndex = 4
		Me.cmbTestURL.Visible = False
		'
		'cmdTestFill
		'
		Me.cmdTestFill.BackColor = System.Drawing.SystemColors.Control
		Me.cmdTestFill.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdTestFill.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdTestFill.Location = New System.Drawing.Point(272, 128)
		Me.cmdTestFill.Name = "cmdTestFill"
		Me.cmdTestFill.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdTestFill.Size = New System.Drawing.Size(64, 64)
		Me.cmdTestFill.TabIndex = 3
		Me.cmdTestFill.Text = "Test Fill"
		Me.cmdTestFill.Visible = False
		'
		'cmdTestInterpret
		'
		Me.cmdTestInterpret.BackColor = System.Drawing.SystemColors.Control
		Me.cmdTestInterpret.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdTestInterpret.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdTestInterpret.Location = New System.Drawing.Point(616, 0)
		Me.cmdTestInterpret.Name = "cmdTestInterpret"
		Me.cmdTestInterpret.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdTestInterpret.Size = New System.Drawing.Size(73, 25)
		Me.cmdTestInterpret.TabIndex = 2
		Me.cmdTestInterpret.Text = "Test Intp"
		Me.cmdTestInterpret.Visible = False
		'
		'cmdTestDebugInfo
		'
		Me.cmdTestDebugInfo.BackColor = System.Drawing.SystemColors.Control
		Me.cmdTestDebugInfo.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdTestDebugInfo.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdTestDebugInfo.Location = New System.Drawing.Point(464, 120)
		Me.cmdTestDebugInfo.Name = "cmdTestDebugInfo"
		Me.cmdTestDebugInfo.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdTestDebugInfo.Size = New System.Drawing.Size(73, 33)
		Me.cmdTestDebugInfo.TabIndex = 1
		Me.cmdTestDebugInfo.Text = "Debug Info"
		Me.cmdTestDebugInfo.Visible = False
		'
		'cmdTestOpen
		'
		Me.cmdTestOpen.BackColor = System.Drawing.SystemColors.Control
		Me.cmdTestOpen.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdTestOpen.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdTestOpen.Location = New System.Drawing.Point(500, 128)
		Me.cmdTestOpen.Name = "cmdTestOpen"
		Me.cmdTestOpen.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdTestOpen.Size = New System.Drawing.Size(73, 33)
		Me.cmdTestOpen.TabIndex = 0
		Me.cmdTestOpen.Text = "Test Open"
		Me.cmdTestOpen.Visible = False
		'
		'lblAuto
		'
		Me.lblAuto.BackColor = System.Drawing.Color.Green
		Me.lblAuto.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.lblAuto.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblAuto.ForeColor = System.Drawing.Color.Black
		Me.lblAuto.Location = New System.Drawing.Point(207, 30)
		Me.lblAuto.Name = "lblAuto"
		Me.lblAuto.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblAuto.Size = New System.Drawing.Size(34, 16)
		Me.lblAuto.TabIndex = 17
		Me.lblAuto.Text = "Auto"
		Me.lblAuto.TextAlign = System.Drawing.ContentAlignment.TopCenter
		'
		'_imgUserIcon_2
		'
		Me._imgUserIcon_2.Cursor = System.Windows.Forms.Cursors.Default
		Me.imgUserIcon.SetIndex(Me._imgUserIcon_2, CType(2, Short))
		Me._imgUserIcon_2.Location = New System.Drawing.Point(72, 268)
		Me._imgUserIcon_2.Name = "_imgUserIcon_2"
		Me._imgUserIcon_2.Size = New System.Drawing.Size(16, 16)
		Me._imgUserIcon_2.TabIndex = 19
		Me._imgUserIcon_2.TabStop = False
		'
		'_imgUserIcon_1
		'
		Me._imgUserIcon_1.Cursor = System.Windows.Forms.Cursors.Default
		Me.imgUserIcon.SetIndex(Me._imgUserIcon_1, CType(1, Short))
		Me._imgUserIcon_1.Location = New System.Drawing.Point(48, 268)
		Me._imgUserIcon_1.Name = "_imgUserIcon_1"
		Me._imgUserIcon_1.Size = New System.Drawing.Size(16, 16)
		Me._imgUserIcon_1.TabIndex = 20
		Me._imgUserIcon_1.TabStop = False
		'
		'_imgUserIcon_0
		'
		Me._imgUserIcon_0.Cursor = System.Windows.Forms.Cursors.Default
		Me.imgUserIcon.SetIndex(Me._imgUserIcon_0, CType(0, Short))
		Me._imgUserIcon_0.Location = New System.Drawing.Point(20, 268)
		Me._imgUserIcon_0.Name = "_imgUserIcon_0"
		Me._imgUserIcon_0.Size = New System.Drawing.Size(16, 16)
		Me._imgUserIcon_0.TabIndex = 21
		Me._imgUserIcon_0.TabStop = False
		'
		'imgBar
		'
		Me.imgBar.Cursor = System.Windows.Forms.Cursors.Default
		Me.imgBar.Location = New System.Drawing.Point(368, 172)
		Me.imgBar.Name = "imgBar"
		Me.imgBar.Size = New System.Drawing.Size(24, 22)
		Me.imgBar.TabIndex = 22
		Me.imgBar.TabStop = False
		'
		'imgHomePage
		'
		Me.imgHomePage.Cursor = System.Windows.Forms.Cursors.Default
		Me.imgHomePage.Location = New System.Drawing.Point(596, 148)
		Me.imgHomePage.Name = "imgHomePage"
		Me.imgHomePage.Size = New System.Drawing.Size(16, 16)
		Me.imgHomePage.TabIndex = 23
		Me.imgHomePage.TabStop = False
		'
		'imgAccessDeny
		'
		Me.imgAccessDeny.Cursor = System.Windows.Forms.Cursors.Default
		Me.imgAccessDeny.Location = New System.Drawing.Point(564, 184)
		Me.imgAccessDeny.Name = "imgAccessDeny"
		Me.imgAccessDeny.Size = New System.Drawing.Size(24, 22)
		Me.imgAccessDeny.TabIndex = 24
		Me.imgAccessDeny.TabStop = False
		'
		'_imgReadingPage_1
		'
		Me._imgReadingPage_1.Cursor = System.Windows.Forms.Cursors.Default
		Me.imgReadingPage.SetIndex(Me._imgReadingPage_1, CType(1, Short))
		Me._imgReadingPage_1.Location = New System.Drawing.Point(396, 136)
		Me._imgReadingPage_1.Name = "_imgReadingPage_1"
		Me._imgReadingPage_1.Size = New System.Drawing.Size(24, 22)
		Me._imgReadingPage_1.TabIndex = 25
		Me._imgReadingPage_1.TabStop = False
		'
		'_imgReadingPage_0
		'
		Me._imgReadingPage_0.Cursor = System.Windows.Forms.Cursors.Default
		Me.imgReadingPage.SetIndex(Me._imgReadingPage_0, CType(0, Short))
		Me._imgReadingPage_0.Location = New System.Drawing.Point(360, 136)
		Me._imgReadingPage_0.Name = "_imgReadingPage_0"
		Me._imgReadingPage_0.Size = New System.Drawing.Size(24, 22)
		Me._imgReadingPage_0.TabIndex = 26
		Me._imgReadingPage_0.TabStop = False
		'
		'imgStatus
		'
		Me.imgStatus.Cursor = System.Windows.Forms.Cursors.Default
		Me.imgStatus.Location = New System.Drawing.Point(8, 32)
		Me.imgStatus.Name = "imgStatus"
		Me.imgStatus.Size = New System.Drawing.Size(33, 29)
		Me.imgStatus.TabIndex = 27
		Me.imgStatus.TabStop = False
		'
		'_imgSmiles_2
		'
		Me._imgSmiles_2.Cursor = System.Windows.Forms.Cursors.Default
		Me.imgSmiles.SetIndex(Me._imgSmiles_2, CType(2, Short))
		Me._imgSmiles_2.Location = New System.Drawing.Point(232, 144)
		Me._imgSmiles_2.Name = "_imgSmiles_2"
		Me._imgSmiles_2.Size = New System.Drawing.Size(24, 22)
		Me._imgSmiles_2.TabIndex = 28
		Me._imgSmiles_2.TabStop = False
		'
		'_imgSmiles_1
		'
		Me._imgSmiles_1.Cursor = System.Windows.Forms.Cursors.Default
		Me.imgSmiles.SetIndex(Me._imgSmiles_1, CType(1, Short))
		Me._imgSmiles_1.Location = New System.Drawing.Point(200, 144)
		Me._imgSmiles_1.Name = "_imgSmiles_1"
		Me._imgSmiles_1.Size = New System.Drawing.Size(24, 22)
		Me._imgSmiles_1.TabIndex = 29
		Me._imgSmiles_1.TabStop = False
		'
		'_imgSmiles_0
		'
		Me._imgSmiles_0.Cursor = System.Windows.Forms.Cursors.Default
		Me.imgSmiles.SetIndex(Me._imgSmiles_0, CType(0, Short))
		Me._imgSmiles_0.Location = New System.Drawing.Point(164, 144)
		Me._imgSmiles_0.Name = "_imgSmiles_0"
		Me._imgSmiles_0.Size = New System.Drawing.Size(24, 22)
		Me._imgSmiles_0.TabIndex = 30
		Me._imgSmiles_0.TabStop = False
		'
		'Label1
		'
		Me.Label1.AutoSize = True
		Me.Label1.BackColor = System.Drawing.SystemColors.Control
		Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label1.Location = New System.Drawing.Point(548, 8)
		Me.Label1.Name = "Label1"
		Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label1.Size = New System.Drawing.Size(135, 15)
		Me.Label1.TabIndex = 14
		Me.Label1.Text = "右クリックでメニューがでます"
		Me.Label1.Visible = False
		'
		'lblTimer
		'
		Me.lblTimer.BackColor = System.Drawing.SystemColors.Control
		Me.lblTimer.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.lblTimer.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblTimer.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblTimer.Location = New System.Drawing.Point(508, 124)
		Me.lblTimer.Name = "lblTimer"
		Me.lblTimer.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblTimer.Size = New System.Drawing.Size(73, 25)
		Me.lblTimer.TabIndex = 6
		Me.lblTimer.Visible = False
		'
		'lblHitCnt
		'
		Me.lblHitCnt.BackColor = System.Drawing.SystemColors.Control
		Me.lblHitCnt.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.lblHitCnt.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblHitCnt.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblHitCnt.Location = New System.Drawing.Point(500, 56)
		Me.lblHitCnt.Name = "lblHitCnt"
		Me.lblHitCnt.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblHitCnt.Size = New System.Drawing.Size(57, 25)
		Me.lblHitCnt.TabIndex = 5
		Me.lblHitCnt.Visible = False
		'
		'mnuFileMRU
		'
		Me.mnuFileMRU.SetIndex(Me._mnuFileMRU_1, CType(1, Short))
		Me._mnuFileMRU_1.Index = 16
		Me._mnuFileMRU_1.Text = ""
		Me._mnuFileMRU_1.Visible = False
		Me.mnuFileMRU.SetIndex(Me._mnuFileMRU_2, CType(2, Short))
		Me._mnuFileMRU_2.Index = 17
		Me._mnuFileMRU_2.Text = ""
		Me._mnuFileMRU_2.Visible = False
		Me.mnuFileMRU.SetIndex(Me._mnuFileMRU_3, CType(3, Short))
		Me._mnuFileMRU_3.Index = 18
		Me._mnuFileMRU_3.Text = ""
		Me._mnuFileMRU_3.Visible = False
		'
		'MainMenu1
		'
		Me.MainMenu1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuRight, Me.mnuFile, Me.mnuEdit, Me.mnuView, Me.mnuTools, Me.mnuHelp})
		'
		'mnuRight
		'
		Me.mnuRight.Index = 0
		Me.mnuRight.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuShellWindows, Me.mnuShellUIHelper, Me.mnuKensho, Me.mnuClickTest, Me.mnuNextUser, Me.mnuAddURL, Me.mnuAddFavorites, Me.mnuEditURL, Me.mnuRightSep1, Me.mnuClipboard, Me.mnuHist, Me.mnuRightSep5, Me.mnuExpertSetup, Me.mnuSystemSetup, Me.mnuUserSetup, Me.mnuControlPanel, Me.mnuRightSep4, Me.mnuKenshoMode, Me.mnuRightSep2, Me.mnuNewHelp, Me.mnuVersion, Me.mnuRightSep3, Me.mnuExit, Me.mnuParameter})
		Me.mnuRight.Text = "Right"
		Me.mnuRight.Visible = False
		'
		'mnuShellWindows
		'
		Me.mnuShellWindows.Index = 0
		Me.mnuShellWindows.Text = "ShellWindows"
		Me.mnuShellWindows.Visible = False
		'
		'mnuShellUIHelper
		'
		Me.mnuShellUIHelper.Index = 1
		Me.mnuShellUIHelper.Text = "ShellUIHelper"
		Me.mnuShellUIHelper.Visible = False
		'
		'mnuKensho
		'
		Me.mnuKensho.Index = 2
		Me.mnuKensho.Text = "Kensho"
		Me.mnuKensho.Visible = False
		'
		'mnuClickTest
		'
		Me.mnuClickTest.Index = 3
		Me.mnuClickTest.Text = "Click Test"
		Me.mnuClickTest.Visible = False
		'
		'mnuNextUser
		'
		Me.mnuNextUser.Index = 4
		Me.mnuNextUser.Text = "NextUser"
		Me.mnuNextUser.Visible = False
		'
		'mnuAddURL
		'
		Me.mnuAddURL.Index = 5
		Me.mnuAddURL.Text = "リンク追加"
		'
		'mnuAddFavorites
		'
		Me.mnuAddFavorites.Index = 6
		Me.mnuAddFavorites.Text = "お気に入りに追加"
		'
		'mnuEditURL
		'
		Me.mnuEditURL.Index = 7
		Me.mnuEditURL.Text = "リンク編集"
		'
		'mnuRightSep1
		'
		Me.mnuRightSep1.Index = 8
		Me.mnuRightSep1.Text = "-"
		'
		'mnuClipboard
		'
		Me.mnuClipboard.Index = 9
		Me.mnuClipboard.Text = "Clipboard"
		'
		'mnuHist
		'
		Me.mnuHist.Index = 10
		Me.mnuHist.Text = "応募履歴"
		Me.mnuHist.Visible = False
		'
		'mnuRightSep5
		'
		Me.mnuRightSep5.Index = 11
		Me.mnuRightSep5.Text = "-"
		'
		'mnuExpertSetup
		'
		Me.mnuExpertSetup.Index = 12
		Me.mnuExpertSetup.Text = "Expert設定"
		'
		'mnuSystemSetup
		'
		Me.mnuSystemSetup.Index = 13
		Me.mnuSystemSetup.Text = "システム設定"
		'
		'mnuUserSetup
		'
		Me.mnuUserSetup.Index = 14
		Me.mnuUserSetup.Text = "ユーザ設定"
		'
		'mnuControlPanel
		'
		Me.mnuControlPanel.Index = 15
		Me.mnuControlPanel.Text = "ｺﾝﾄﾛｰﾙﾊﾟﾈﾙ"
		'
		'mnuRightSep4
		'
		Me.mnuRightSep4.Index = 16
		Me.mnuRightSep4.Text = "-"
		'
		'mnuKenshoMode
		'
		Me.mnuKenshoMode.Index = 17
		Me.mnuKenshoMode.Text = "懸賞モード"
		'
		'mnuRightSep2
		'
		Me.mnuRightSep2.Index = 18
		Me.mnuRightSep2.Text = "-"
		'
		'mnuNewHelp
		'
		Me.mnuNewHelp.Index = 19
		Me.mnuNewHelp.Text = "ヘルプ"
		'
		'mnuVersion
		'
		Me.mnuVersion.Index = 20
		Me.mnuVersion.Text = "バージョン情報"
		'
		'mnuRightSep3
		'
		Me.mnuRightSep3.Index = 21
		Me.mnuRightSep3.Text = "-"
		'
		'mnuExit
		'
		Me.mnuExit.Index = 22
		Me.mnuExit.Text = "終了"
		'
		'mnuParameter
		'
		Me.mnuParameter.Index = 23
		Me.mnuParameter.Text = "ﾊﾟﾗﾒｰﾀ"
		Me.mnuParameter.Visible = False
		'
		'mnuFile
		'
		Me.mnuFile.Index = 1
		Me.mnuFile.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuFileNew, Me.mnuFileOpen, Me.mnuFileClose, Me.mnuFileBar0, Me.mnuFileSave, Me.mnuFileSaveAs, Me.mnuFileSaveAll, Me.mnuFileBar1, Me.mnuFileProperties, Me.mnuFileBar2, Me.mnuFilePageSetup, Me.mnuFilePrintPreview, Me.mnuFilePrint, Me.mnuFileBar3, Me.mnuFileSend, Me.mnuFileBar4, Me._mnuFileMRU_1, Me._mnuFileMRU_2, Me._mnuFileMRU_3, Me.mnuFileBar5, Me.mnuFileExit})
		Me.mnuFile.Text = "1000"
		Me.mnuFile.Visible = False
		'
		'mnuFileNew
		'
		Me.mnuFileNew.Index = 0
		Me.mnuFileNew.Shortcut = System.Windows.Forms.Shortcut.CtrlN
		Me.mnuFileNew.Text = "1001"
		'
		'mnuFileOpen
		'
		Me.mnuFileOpen.Index = 1
		Me.mnuFileOpen.Text = "1002"
		'
		'mnuFileClose
		'
		Me.mnuFileClose.Index = 2
		Me.mnuFileClose.Text = "1003"
		'
		'mnuFileBar0
		'
		Me.mnuFileBar0.Index = 3
		Me.mnuFileBar0.Text = "-"
		'
		'mnuFileSave
		'
		Me.mnuFileSave.Index = 4
		Me.mnuFileSave.Text = "1004"
		'
		'mnuFileSaveAs
		'
		Me.mnuFileSaveAs.Index = 5
		Me.mnuFileSaveAs.Text = "1005"
		'
		'mnuFileSaveAll
		'
		Me.mnuFileSaveAll.Index = 6
		Me.mnuFileSaveAll.Text = "1006"
		'
		'mnuFileBar1
		'
		Me.mnuFileBar1.Index = 7
		Me.mnuFileBar1.Text = "-"
		'
		'mnuFileProperties
		'
		Me.mnuFileProperties.Index = 8
		Me.mnuFileProperties.Text = "1007"
		'
		'mnuFileBar2
		'
		Me.mnuFileBar2.Index = 9
		Me.mnuFileBar2.Text = "-"
		'
		'mnuFilePageSetup
		'
		Me.mnuFilePageSetup.Index = 10
		Me.mnuFilePageSetup.Text = "1008"
		'
		'mnuFilePrintPreview
		'
		Me.mnuFilePrintPreview.Index = 11
		Me.mnuFilePrintPreview.Text = "1009"
		'
		'mnuFilePrint
		'
		Me.mnuFilePrint.Index = 12
		Me.mnuFilePrint.Text = "1010"
		'
		'mnuFileBar3
		'
		Me.mnuFileBar3.Index = 13
		Me.mnuFileBar3.Text = "-"
		'
		'mnuFileSend
		'
		Me.mnuFileSend.Index = 14
		Me.mnuFileSend.Text = "1011"
		'
		'mnuFileBar4
		'
		Me.mnuFileBar4.Index = 15
		Me.mnuFileBar4.Text = "-"
		'
		'mnuFileBar5
		'
		Me.mnuFileBar5.Index = 19
		Me.mnuFileBar5.Text = "-"
		Me.mnuFileBar5.Visible = False
		'
		'mnuFileExit
		'
		Me.mnuFileExit.Index = 20
		Me.mnuFileExit.Text = "1012"
		'
		'mnuEdit
		'
		Me.mnuEdit.Index = 2
		Me.mnuEdit.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuEditUndo, Me.mnuEditBar0, Me.mnuEditCut, Me.mnuEditCopy, Me.mnuEditPaste, Me.mnuEditPasteSpecial})
		Me.mnuEdit.Text = "1013"
		Me.mnuEdit.Visible = False
		'
		'mnuEditUndo
		'
		Me.mnuEditUndo.Index = 0
		Me.mnuEditUndo.Text = "1014"
		'
		'mnuEditBar0
		'
		Me.mnuEditBar0.Index = 1
		Me.mnuEditBar0.Text = "-"
		'
		'mnuEditCut
		'
		Me.mnuEditCut.Index = 2
		Me.mnuEditCut.Shortcut = System.Windows.Forms.Shortcut.CtrlX
		Me.mnuEditCut.Text = "1015"
		'
		'mnuEditCopy
		'
		Me.mnuEditCopy.Index = 3
		Me.mnuEditCopy.Shortcut = System.Windows.Forms.Shortcut.CtrlC
		Me.mnuEditCopy.Text = "1016"
		'
		'mnuEditPaste
		'
		Me.mnuEditPaste.Index = 4
		Me.mnuEditPaste.Shortcut = System.Windows.Forms.Shortcut.CtrlV
		Me.mnuEditPaste.Text = "1017"
		'
		'mnuEditPasteSpecial
		'
		Me.mnuEditPasteSpecial.Index = 5
		Me.mnuEditPasteSpecial.Text = "1018"
		'
		'mnuView
		'
		Me.mnuView.Index = 3
		Me.mnuView.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuViewToolbar, Me.mnuViewStatusBar, Me.mnuViewBar0, Me.mnuViewRefresh, Me.mnuViewOptions, Me.mnuViewWebBrowser})
		Me.mnuView.Text = "1019"
		Me.mnuView.Visible = False
		'
		'mnuViewToolbar
		'
		Me.mnuViewToolbar.Index = 0
		Me.mnuViewToolbar.Text = "1020"
		'
		'mnuViewStatusBar
		'
		Me.mnuViewStatusBar.Checked = True
		Me.mnuViewStatusBar.Index = 1
		Me.mnuViewStatusBar.Text = "1021"
		'
		'mnuViewBar0
		'
		Me.mnuViewBar0.Index = 2
		Me.mnuViewBar0.Text = "-"
		'
		'mnuViewRefresh
		'
		Me.mnuViewRefresh.Index = 3
		Me.mnuViewRefresh.Text = "1022"
		'
		'mnuViewOptions
		'
		Me.mnuViewOptions.Index = 4
		Me.mnuViewOptions.Text = "1023"
		'
		'mnuViewWebBrowser
		'
		Me.mnuViewWebBrowser.Index = 5
		Me.mnuViewWebBrowser.Text = "1024"
		'
		'mnuTools
		'
		Me.mnuTools.Index = 4
		Me.mnuTools.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuToolsOptions})
		Me.mnuTools.Text = "1025"
		Me.mnuTools.Visible = False
		'
		'mnuToolsOptions
		'
		Me.mnuToolsOptions.Index = 0
		Me.mnuToolsOptions.Text = "1026"
		'
		'mnuHelp
		'
		Me.mnuHelp.Index = 5
		Me.mnuHelp.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuHelpContents, Me.mnuHelpSearchForHelpOn, Me.mnuHelpBar0, Me.mnuHelpAbout})
		Me.mnuHelp.Text = "1027"
		Me.mnuHelp.Visible = False
		'
		'mnuHelpContents
		'
		Me.mnuHelpContents.Index = 0
		Me.mnuHelpContents.Text = "1028"
		'
		'mnuHelpSearchForHelpOn
		'
		Me.mnuHelpSearchForHelpOn.Index = 1
		Me.mnuHelpSearchForHelpOn.Text = "1029"
		'
		'mnuHelpBar0
		'
		Me.mnuHelpBar0.Index = 2
		Me.mnuHelpBar0.Text = "-"
		'
		'mnuHelpAbout
		'
		Me.mnuHelpAbout.Index = 3
		Me.mnuHelpAbout.Text = "1030"
		'
		'frmMain
		'
		Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.ClientSize = New System.Drawing.Size(6, -135)
		Me.ControlBox = False
		Me.Controls.Add(Me._picCollection_1)
		Me.Controls.Add(Me._picCollection_0)
		Me.Controls.Add(Me.picStatus)
		Me.Controls.Add(Me.cmdChanceit)
		Me.Controls.Add(Me.cmdTestTitle)
		Me.Controls.Add(Me.cmdBrowser)
		Me.Controls.Add(Me._cmdUser_0)
		Me.Controls.Add(Me.cmbTestURL)
		Me.Controls.Add(Me.cmdTestFill)
		Me.Controls.Add(Me.cmdTestInterpret)
		Me.Controls.Add(Me.cmdTestDebugInfo)
		Me.Controls.Add(Me.cmdTestOpen)
		Me.Controls.Add(Me.lblAuto)
		Me.Controls.Add(Me.imgMenu)
		Me.Controls.Add(Me._imgUserIcon_2)
		Me.Controls.Add(Me._imgUserIcon_1)
		Me.Controls.Add(Me._imgUserIcon_0)
		Me.Controls.Add(Me.imgBar)
		Me.Controls.Add(Me.imgHomePage)
		Me.Controls.Add(Me.imgAccessDeny)
		Me.Controls.Add(Me._imgReadingPage_1)
		Me.Controls.Add(Me._imgReadingPage_0)
		Me.Controls.Add(Me.imgStatus)
		Me.Controls.Add(Me._imgSmiles_2)
		Me.Controls.Add(Me._imgSmiles_1)
		Me.Controls.Add(Me._imgSmiles_0)
		Me.Controls.Add(Me.Label1)
		Me.Controls.Add(Me.lblTimer)
		Me.Controls.Add(Me.lblHitCnt)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.Location = New System.Drawing.Point(8, 8)
		Me.MaximizeBox = False
		Me.Menu = Me.MainMenu1
		Me.MinimizeBox = False
		Me.Name = "frmMain"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ShowInTaskbar = False
		CType(Me.cmdUser, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.ibnLinks, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.ibnUsers, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.imgReadingPage, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.imgSmiles, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.imgUserIcon, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.mnuFileMRU, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)

	End Sub
End Class
