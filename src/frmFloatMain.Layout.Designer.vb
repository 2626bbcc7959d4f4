Partial Class frmFloatMain
    Inherits System.Windows.Forms.Form

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmFloatMain))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.imgHomePage = New System.Windows.Forms.PictureBox
        Me.imgMenu = New System.Windows.Forms.PictureBox
        Me.cmdRec = New System.Windows.Forms.Button
        Me.cmdInput = New System.Windows.Forms.Button
        Me._cmdText_34 = New System.Windows.Forms.Button
        Me._cmdText_33 = New System.Windows.Forms.Button
        Me._cmdText_32 = New System.Windows.Forms.Button
        Me._cmdText_31 = New System.Windows.Forms.Button
        Me._cmdText_30 = New System.Windows.Forms.Button
        Me._cmdText_29 = New System.Windows.Forms.Button
        Me.cmdHelp = New System.Windows.Forms.Button
        Me._cmdText_18 = New System.Windows.Forms.Button
        Me._cmdText_28 = New System.Windows.Forms.Button
        Me._cmdText_27 = New System.Windows.Forms.Button
        Me._cmdText_26 = New System.Windows.Forms.Button
        Me._cmdText_25 = New System.Windows.Forms.Button
        Me._cmdText_24 = New System.Windows.Forms.Button
        Me._cmdText_23 = New System.Windows.Forms.Button
        Me._cmdText_22 = New System.Windows.Forms.Button
        Me._cmdText_21 = New System.Windows.Forms.Button
        Me._cmdText_20 = New System.Windows.Forms.Button
        Me._cmdText_19 = New System.Windows.Forms.Button
        Me._cmdText_15 = New System.Windows.Forms.Button
        Me._cmdText_17 = New System.Windows.Forms.Button
        Me._cmdText_16 = New System.Windows.Forms.Button
        Me._cmdText_13 = New System.Windows.Forms.Button
        Me._cmdText_12 = New System.Windows.Forms.Button
        Me._cmdText_14 = New System.Windows.Forms.Button
        Me._cmdText_11 = New System.Windows.Forms.Button
        Me._cmdText_10 = New System.Windows.Forms.Button
        Me._cmdText_9 = New System.Windows.Forms.Button
        Me._cmdText_8 = New System.Windows.Forms.Button
        Me._cmdText_7 = New System.Windows.Forms.Button
        Me._cmdText_6 = New System.Windows.Forms.Button
        Me._cmdText_5 = New System.Windows.Forms.Button
        Me._cmdText_4 = New System.Windows.Forms.Button
        Me._cmdText_3 = New System.Windows.Forms.Button
        Me._cmdText_2 = New System.Windows.Forms.Button
        Me._cmdText_1 = New System.Windows.Forms.Button
        Me._cmdText_0 = New System.Windows.Forms.Button
        Me.cmbUsers = New System.Windows.Forms.ComboBox
        Me.lblLenTest = New System.Windows.Forms.Label
        Me._lineUp_0 = New System.Windows.Forms.Label
        Me._lineUp_1 = New System.Windows.Forms.Label
        Me.lblAuto = New System.Windows.Forms.Label
        Me.cmdText = New Microsoft.VisualBasic.Compatibility.VB6.ButtonArray(Me.components)
        Me._cmdText_35 = New System.Windows.Forms.Button
        Me._cmdText_36 = New System.Windows.Forms.Button
        Me._cmdText_37 = New System.Windows.Forms.Button
        Me._cmdText_38 = New System.Windows.Forms.Button
        Me._cmdText_39 = New System.Windows.Forms.Button
        Me._cmdText_40 = New System.Windows.Forms.Button
        Me._cmdText_41 = New System.Windows.Forms.Button
        Me._cmdText_42 = New System.Windows.Forms.Button
        Me._cmdText_43 = New System.Windows.Forms.Button
        Me._cmdText_44 = New System.Windows.Forms.Button
        Me._cmdText_45 = New System.Windows.Forms.Button
        Me._cmdText_46 = New System.Windows.Forms.Button
        Me._cmdText_47 = New System.Windows.Forms.Button
        Me._cmdText_48 = New System.Windows.Forms.Button
        Me._cmdText_49 = New System.Windows.Forms.Button
        Me._cmdText_57 = New System.Windows.Forms.Button
        Me._cmdText_58 = New System.Windows.Forms.Button
        Me._cmdText_56 = New System.Windows.Forms.Button
        Me._cmdText_55 = New System.Windows.Forms.Button
        Me._cmdText_54 = New System.Windows.Forms.Button
        Me._cmdText_53 = New System.Windows.Forms.Button
        Me._cmdText_52 = New System.Windows.Forms.Button
        Me._cmdText_51 = New System.Windows.Forms.Button
        Me._cmdText_50 = New System.Windows.Forms.Button
        Me._cmdText_59 = New System.Windows.Forms.Button
        Me.lineUp = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
        Me.MainMenu1 = New System.Windows.Forms.MainMenu
        Me.MenuItem2 = New System.Windows.Forms.MenuItem
        Me.mnuFileOpenIE = New System.Windows.Forms.MenuItem
        Me.MenuItem7 = New System.Windows.Forms.MenuItem
        Me.mnuAutoInputMode = New System.Windows.Forms.MenuItem
        Me.mnuClipBoard = New System.Windows.Forms.MenuItem
        Me.mnuTopMost = New System.Windows.Forms.MenuItem
        Me.MenuItem9 = New System.Windows.Forms.MenuItem
        Me.MenuItem4 = New System.Windows.Forms.MenuItem
        Me.MenuItem5 = New System.Windows.Forms.MenuItem
        Me.MenuItem3 = New System.Windows.Forms.MenuItem
        Me.MenuItem1 = New System.Windows.Forms.MenuItem
        Me.mnuHelp = New System.Windows.Forms.MenuItem
        Me.MenuItem10 = New System.Windows.Forms.MenuItem
        Me.MenuItem8 = New System.Windows.Forms.MenuItem
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.cmdTextPassword = New System.Windows.Forms.Button
        Me.cmdTextID = New System.Windows.Forms.Button
        Me._cmdText_26m = New System.Windows.Forms.Button
        Me._cmdText_25m = New System.Windows.Forms.Button
        Me._cmdText_24m = New System.Windows.Forms.Button
        Me._cmdText_23m = New System.Windows.Forms.Button
        Me._cmdText_29m = New System.Windows.Forms.Button
        Me._cmdText_28m = New System.Windows.Forms.Button
        Me._cmdText_27m = New System.Windows.Forms.Button
        Me._cmdText_22a = New System.Windows.Forms.Button
        Me.TabPage2 = New System.Windows.Forms.TabPage
        CType(Me.cmdText, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lineUp, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.SuspendLayout()
        '
        'imgHomePage
        '
        Me.imgHomePage.Cursor = System.Windows.Forms.Cursors.Default
        Me.imgHomePage.Location = New System.Drawing.Point(592, 40)
        Me.imgHomePage.Name = "imgHomePage"
        Me.imgHomePage.Size = New System.Drawing.Size(16, 16)
        Me.imgHomePage.TabIndex = 43
        Me.imgHomePage.TabStop = False
        Me.ToolTip1.SetToolTip(Me.imgHomePage, "IEを起動します")
        '
        'imgMenu
        '
        Me.imgMenu.Cursor = System.Windows.Forms.Cursors.Default
        Me.imgMenu.Location = New System.Drawing.Point(584, 16)
        Me.imgMenu.Name = "imgMenu"
        Me.imgMenu.Size = New System.Drawing.Size(16, 16)
        Me.imgMenu.TabIndex = 44
        Me.imgMenu.TabStop = False
        Me.ToolTip1.SetToolTip(Me.imgMenu, "メニューを表示します")
        Me.imgMenu.Visible = False
        '
        'cmdRec
        '
        Me.cmdRec.BackColor = System.Drawing.SystemColors.Control
        Me.cmdRec.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdRec.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdRec.Location = New System.Drawing.Point(552, 40)
        Me.cmdRec.Name = "cmdRec"
        Me.cmdRec.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdRec.Size = New System.Drawing.Size(34, 17)
        Me.cmdRec.TabIndex = 39
        Me.cmdRec.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdRec.Visible = False
        '
        'cmdInput
        '
        Me.cmdInput.BackColor = System.Drawing.Color.Blue
        Me.cmdInput.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdInput.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdInput.ForeColor = System.Drawing.Color.White
        Me.cmdInput.Location = New System.Drawing.Point(136, 5)
        Me.cmdInput.Name = "cmdInput"
        Me.cmdInput.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdInput.Size = New System.Drawing.Size(32, 19)
        Me.cmdInput.TabIndex = 38
        Me.cmdInput.TabStop = False
        Me.cmdInput.Text = "Go"
        '
        '_cmdText_34
        '
        Me._cmdText_34.BackColor = System.Drawing.SystemColors.Control
        Me._cmdText_34.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmdText_34.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdText.SetIndex(Me._cmdText_34, CType(34, Short))
        Me._cmdText_34.Location = New System.Drawing.Point(8, 104)
        Me._cmdText_34.Name = "_cmdText_34"
        Me._cmdText_34.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmdText_34.Size = New System.Drawing.Size(160, 20)
        Me._cmdText_34.TabIndex = 36
        Me._cmdText_34.Text = "-"
        '
        '_cmdText_33
        '
        Me._cmdText_33.BackColor = System.Drawing.SystemColors.Control
        Me._cmdText_33.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmdText_33.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdText.SetIndex(Me._cmdText_33, CType(33, Short))
        Me._cmdText_33.Location = New System.Drawing.Point(8, 80)
        Me._cmdText_33.Name = "_cmdText_33"
        Me._cmdText_33.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmdText_33.Size = New System.Drawing.Size(160, 20)
        Me._cmdText_33.TabIndex = 35
        Me._cmdText_33.Text = "-"
        '
        '_cmdText_32
        '
        Me._cmdText_32.BackColor = System.Drawing.SystemColors.Control
        Me._cmdText_32.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmdText_32.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdText.SetIndex(Me._cmdText_32, CType(32, Short))
        Me._cmdText_32.Location = New System.Drawing.Point(8, 56)
        Me._cmdText_32.Name = "_cmdText_32"
        Me._cmdText_32.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmdText_32.Size = New System.Drawing.Size(160, 20)
        Me._cmdText_32.TabIndex = 34
        Me._cmdText_32.Text = "-"
        '
        '_cmdText_31
        '
        Me._cmdText_31.BackColor = System.Drawing.SystemColors.Control
        Me._cmdText_31.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmdText_31.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdText.SetIndex(Me._cmdText_31, CType(31, Short))
        Me._cmdText_31.Location = New System.Drawing.Point(8, 32)
        Me._cmdText_31.Name = "_cmdText_31"
        Me._cmdText_31.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmdText_31.Size = New System.Drawing.Size(160, 20)
        Me._cmdText_31.TabIndex = 33
        Me._cmdText_31.Text = "-"
        '
        '_cmdText_30
        '
        Me._cmdText_30.BackColor = System.Drawing.SystemColors.Control
        Me._cmdText_30.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmdText_30.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdText.SetIndex(Me._cmdText_30, CType(30, Short))
        Me._cmdText_30.Location = New System.Drawing.Point(4, 8)
        Me._cmdText_30.Name = "_cmdText_30"
        Me._cmdText_30.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmdText_30.Size = New System.Drawing.Size(160, 20)
        Me._cmdText_30.TabIndex = 32
        Me._cmdText_30.Text = "-"
        '
        '_cmdText_29
        '
        Me._cmdText_29.BackColor = System.Drawing.SystemColors.Control
        Me._cmdText_29.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmdText_29.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdText.SetIndex(Me._cmdText_29, CType(29, Short))
        Me._cmdText_29.Location = New System.Drawing.Point(8, 448)
        Me._cmdText_29.Name = "_cmdText_29"
        Me._cmdText_29.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmdText_29.Size = New System.Drawing.Size(160, 20)
        Me._cmdText_29.TabIndex = 32
        Me._cmdText_29.Text = "-"
        '
        'cmdHelp
        '
        Me.cmdHelp.BackColor = System.Drawing.SystemColors.Control
        Me.cmdHelp.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdHelp.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdHelp.Location = New System.Drawing.Point(552, 16)
        Me.cmdHelp.Name = "cmdHelp"
        Me.cmdHelp.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdHelp.Size = New System.Drawing.Size(17, 20)
        Me.cmdHelp.TabIndex = 1
        Me.cmdHelp.Text = "?"
        '
        '_cmdText_18
        '
        Me._cmdText_18.BackColor = System.Drawing.SystemColors.Control
        Me._cmdText_18.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmdText_18.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdText.SetIndex(Me._cmdText_18, CType(18, Short))
        Me._cmdText_18.Location = New System.Drawing.Point(8, 264)
        Me._cmdText_18.Name = "_cmdText_18"
        Me._cmdText_18.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmdText_18.Size = New System.Drawing.Size(160, 20)
        Me._cmdText_18.TabIndex = 20
        Me._cmdText_18.Text = "-"
        '
        '_cmdText_28
        '
        Me._cmdText_28.BackColor = System.Drawing.SystemColors.Control
        Me._cmdText_28.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmdText_28.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdText.SetIndex(Me._cmdText_28, CType(28, Short))
        Me._cmdText_28.Location = New System.Drawing.Point(8, 432)
        Me._cmdText_28.Name = "_cmdText_28"
        Me._cmdText_28.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmdText_28.Size = New System.Drawing.Size(160, 20)
        Me._cmdText_28.TabIndex = 31
        Me._cmdText_28.Text = "-"
        '
        '_cmdText_27
        '
        Me._cmdText_27.BackColor = System.Drawing.SystemColors.Control
        Me._cmdText_27.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmdText_27.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdText.SetIndex(Me._cmdText_27, CType(27, Short))
        Me._cmdText_27.Location = New System.Drawing.Point(8, 408)
        Me._cmdText_27.Name = "_cmdText_27"
        Me._cmdText_27.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmdText_27.Size = New System.Drawing.Size(160, 20)
        Me._cmdText_27.TabIndex = 30
        Me._cmdText_27.Text = "-"
        '
        '_cmdText_26
        '
        Me._cmdText_26.BackColor = System.Drawing.SystemColors.Control
        Me._cmdText_26.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmdText_26.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdText.SetIndex(Me._cmdText_26, CType(26, Short))
        Me._cmdText_26.Location = New System.Drawing.Point(112, 392)
        Me._cmdText_26.Name = "_cmdText_26"
        Me._cmdText_26.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmdText_26.Size = New System.Drawing.Size(48, 20)
        Me._cmdText_26.TabIndex = 29
        Me._cmdText_26.Text = "-"
        '
        '_cmdText_25
        '
        Me._cmdText_25.BackColor = System.Drawing.SystemColors.Control
        Me._cmdText_25.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmdText_25.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdText.SetIndex(Me._cmdText_25, CType(25, Short))
        Me._cmdText_25.Location = New System.Drawing.Point(64, 392)
        Me._cmdText_25.Name = "_cmdText_25"
        Me._cmdText_25.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmdText_25.Size = New System.Drawing.Size(48, 20)
        Me._cmdText_25.TabIndex = 28
        Me._cmdText_25.Text = "-"
        '
        '_cmdText_24
        '
        Me._cmdText_24.BackColor = System.Drawing.SystemColors.Control
        Me._cmdText_24.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmdText_24.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdText.SetIndex(Me._cmdText_24, CType(24, Short))
        Me._cmdText_24.Location = New System.Drawing.Point(8, 392)
        Me._cmdText_24.Name = "_cmdText_24"
        Me._cmdText_24.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmdText_24.Size = New System.Drawing.Size(48, 20)
        Me._cmdText_24.TabIndex = 27
        Me._cmdText_24.Text = "-"
        '
        '_cmdText_23
        '
        Me._cmdText_23.BackColor = System.Drawing.SystemColors.Control
        Me._cmdText_23.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmdText_23.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdText.SetIndex(Me._cmdText_23, CType(23, Short))
        Me._cmdText_23.Location = New System.Drawing.Point(8, 368)
        Me._cmdText_23.Name = "_cmdText_23"
        Me._cmdText_23.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmdText_23.Size = New System.Drawing.Size(160, 20)
        Me._cmdText_23.TabIndex = 26
        Me._cmdText_23.Text = "Tel"
        '
        '_cmdText_22
        '
        Me._cmdText_22.BackColor = System.Drawing.SystemColors.Control
        Me._cmdText_22.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmdText_22.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdText.SetIndex(Me._cmdText_22, CType(22, Short))
        Me._cmdText_22.Location = New System.Drawing.Point(8, 328)
        Me._cmdText_22.Name = "_cmdText_22"
        Me._cmdText_22.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmdText_22.Size = New System.Drawing.Size(160, 20)
        Me._cmdText_22.TabIndex = 24
        Me._cmdText_22.Text = "-"
        '
        '_cmdText_21
        '
        Me._cmdText_21.BackColor = System.Drawing.SystemColors.Control
        Me._cmdText_21.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmdText_21.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdText.SetIndex(Me._cmdText_21, CType(21, Short))
        Me._cmdText_21.Location = New System.Drawing.Point(8, 304)
        Me._cmdText_21.Name = "_cmdText_21"
        Me._cmdText_21.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmdText_21.Size = New System.Drawing.Size(160, 20)
        Me._cmdText_21.TabIndex = 23
        Me._cmdText_21.Text = "-"
        '
        '_cmdText_20
        '
        Me._cmdText_20.BackColor = System.Drawing.SystemColors.Control
        Me._cmdText_20.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmdText_20.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdText.SetIndex(Me._cmdText_20, CType(20, Short))
        Me._cmdText_20.Location = New System.Drawing.Point(8, 288)
        Me._cmdText_20.Name = "_cmdText_20"
        Me._cmdText_20.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmdText_20.Size = New System.Drawing.Size(160, 20)
        Me._cmdText_20.TabIndex = 22
        Me._cmdText_20.Text = "-"
        '
        '_cmdText_19
        '
        Me._cmdText_19.BackColor = System.Drawing.SystemColors.Control
        Me._cmdText_19.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmdText_19.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdText.SetIndex(Me._cmdText_19, CType(19, Short))
        Me._cmdText_19.Location = New System.Drawing.Point(8, 264)
        Me._cmdText_19.Name = "_cmdText_19"
        Me._cmdText_19.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmdText_19.Size = New System.Drawing.Size(160, 20)
        Me._cmdText_19.TabIndex = 21
        Me._cmdText_19.Text = "-"
        '
        '_cmdText_15
        '
        Me._cmdText_15.BackColor = System.Drawing.SystemColors.Control
        Me._cmdText_15.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmdText_15.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdText.SetIndex(Me._cmdText_15, CType(15, Short))
        Me._cmdText_15.Location = New System.Drawing.Point(8, 208)
        Me._cmdText_15.Name = "_cmdText_15"
        Me._cmdText_15.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmdText_15.Size = New System.Drawing.Size(160, 20)
        Me._cmdText_15.TabIndex = 17
        Me._cmdText_15.Text = "-"
        '
        '_cmdText_17
        '
        Me._cmdText_17.BackColor = System.Drawing.SystemColors.Control
        Me._cmdText_17.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmdText_17.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdText.SetIndex(Me._cmdText_17, CType(17, Short))
        Me._cmdText_17.Location = New System.Drawing.Point(8, 248)
        Me._cmdText_17.Name = "_cmdText_17"
        Me._cmdText_17.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmdText_17.Size = New System.Drawing.Size(160, 20)
        Me._cmdText_17.TabIndex = 19
        Me._cmdText_17.Text = "-"
        '
        '_cmdText_16
        '
        Me._cmdText_16.BackColor = System.Drawing.SystemColors.Control
        Me._cmdText_16.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmdText_16.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdText.SetIndex(Me._cmdText_16, CType(16, Short))
        Me._cmdText_16.Location = New System.Drawing.Point(8, 224)
        Me._cmdText_16.Name = "_cmdText_16"
        Me._cmdText_16.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmdText_16.Size = New System.Drawing.Size(160, 20)
        Me._cmdText_16.TabIndex = 18
        Me._cmdText_16.Text = "-"
        '
        '_cmdText_13
        '
        Me._cmdText_13.BackColor = System.Drawing.SystemColors.Control
        Me._cmdText_13.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmdText_13.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdText.SetIndex(Me._cmdText_13, CType(13, Short))
        Me._cmdText_13.Location = New System.Drawing.Point(8, 184)
        Me._cmdText_13.Name = "_cmdText_13"
        Me._cmdText_13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmdText_13.Size = New System.Drawing.Size(80, 20)
        Me._cmdText_13.TabIndex = 15
        Me._cmdText_13.Text = "-"
        '
        '_cmdText_12
        '
        Me._cmdText_12.BackColor = System.Drawing.SystemColors.Control
        Me._cmdText_12.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmdText_12.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdText.SetIndex(Me._cmdText_12, CType(12, Short))
        Me._cmdText_12.Location = New System.Drawing.Point(8, 168)
        Me._cmdText_12.Name = "_cmdText_12"
        Me._cmdText_12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmdText_12.Size = New System.Drawing.Size(160, 20)
        Me._cmdText_12.TabIndex = 14
        Me._cmdText_12.Text = "-"
        '
        '_cmdText_14
        '
        Me._cmdText_14.BackColor = System.Drawing.SystemColors.Control
        Me._cmdText_14.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmdText_14.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdText.SetIndex(Me._cmdText_14, CType(14, Short))
        Me._cmdText_14.Location = New System.Drawing.Point(80, 184)
        Me._cmdText_14.Name = "_cmdText_14"
        Me._cmdText_14.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmdText_14.Size = New System.Drawing.Size(80, 20)
        Me._cmdText_14.TabIndex = 16
        Me._cmdText_14.Text = "-"
        '
        '_cmdText_11
        '
        Me._cmdText_11.BackColor = System.Drawing.SystemColors.Control
        Me._cmdText_11.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmdText_11.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdText.SetIndex(Me._cmdText_11, CType(11, Short))
        Me._cmdText_11.Location = New System.Drawing.Point(80, 144)
        Me._cmdText_11.Name = "_cmdText_11"
        Me._cmdText_11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmdText_11.Size = New System.Drawing.Size(80, 20)
        Me._cmdText_11.TabIndex = 13
        Me._cmdText_11.Text = "-"
        '
        '_cmdText_10
        '
        Me._cmdText_10.BackColor = System.Drawing.SystemColors.Control
        Me._cmdText_10.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmdText_10.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdText.SetIndex(Me._cmdText_10, CType(10, Short))
        Me._cmdText_10.Location = New System.Drawing.Point(8, 144)
        Me._cmdText_10.Name = "_cmdText_10"
        Me._cmdText_10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmdText_10.Size = New System.Drawing.Size(80, 20)
        Me._cmdText_10.TabIndex = 12
        Me._cmdText_10.Text = "-"
        '
        '_cmdText_9
        '
        Me._cmdText_9.BackColor = System.Drawing.SystemColors.Control
        Me._cmdText_9.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmdText_9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdText.SetIndex(Me._cmdText_9, CType(9, Short))
        Me._cmdText_9.Location = New System.Drawing.Point(8, 128)
        Me._cmdText_9.Name = "_cmdText_9"
        Me._cmdText_9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmdText_9.Size = New System.Drawing.Size(160, 20)
        Me._cmdText_9.TabIndex = 11
        Me._cmdText_9.Text = "-"
        '
        '_cmdText_8
        '
        Me._cmdText_8.BackColor = System.Drawing.SystemColors.Control
        Me._cmdText_8.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmdText_8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdText.SetIndex(Me._cmdText_8, CType(8, Short))
        Me._cmdText_8.Location = New System.Drawing.Point(80, 104)
        Me._cmdText_8.Name = "_cmdText_8"
        Me._cmdText_8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmdText_8.Size = New System.Drawing.Size(80, 20)
        Me._cmdText_8.TabIndex = 10
        Me._cmdText_8.Text = "-"
        '
        '_cmdText_7
        '
        Me._cmdText_7.BackColor = System.Drawing.SystemColors.Control
        Me._cmdText_7.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmdText_7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdText.SetIndex(Me._cmdText_7, CType(7, Short))
        Me._cmdText_7.Location = New System.Drawing.Point(8, 104)
        Me._cmdText_7.Name = "_cmdText_7"
        Me._cmdText_7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmdText_7.Size = New System.Drawing.Size(80, 20)
        Me._cmdText_7.TabIndex = 9
        Me._cmdText_7.Text = "-"
        '
        '_cmdText_6
        '
        Me._cmdText_6.BackColor = System.Drawing.SystemColors.Control
        Me._cmdText_6.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmdText_6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdText.SetIndex(Me._cmdText_6, CType(6, Short))
        Me._cmdText_6.Location = New System.Drawing.Point(8, 88)
        Me._cmdText_6.Name = "_cmdText_6"
        Me._cmdText_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmdText_6.Size = New System.Drawing.Size(160, 20)
        Me._cmdText_6.TabIndex = 8
        Me._cmdText_6.Text = "-"
        '
        '_cmdText_5
        '
        Me._cmdText_5.BackColor = System.Drawing.SystemColors.Control
        Me._cmdText_5.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmdText_5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdText.SetIndex(Me._cmdText_5, CType(5, Short))
        Me._cmdText_5.Location = New System.Drawing.Point(80, 64)
        Me._cmdText_5.Name = "_cmdText_5"
        Me._cmdText_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmdText_5.Size = New System.Drawing.Size(80, 20)
        Me._cmdText_5.TabIndex = 7
        Me._cmdText_5.Text = "-"
        '
        '_cmdText_4
        '
        Me._cmdText_4.BackColor = System.Drawing.SystemColors.Control
        Me._cmdText_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmdText_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdText.SetIndex(Me._cmdText_4, CType(4, Short))
        Me._cmdText_4.Location = New System.Drawing.Point(8, 64)
        Me._cmdText_4.Name = "_cmdText_4"
        Me._cmdText_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmdText_4.Size = New System.Drawing.Size(80, 20)
        Me._cmdText_4.TabIndex = 6
        Me._cmdText_4.Text = "-"
        '
        '_cmdText_3
        '
        Me._cmdText_3.BackColor = System.Drawing.SystemColors.Control
        Me._cmdText_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmdText_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdText.SetIndex(Me._cmdText_3, CType(3, Short))
        Me._cmdText_3.Location = New System.Drawing.Point(8, 48)
        Me._cmdText_3.Name = "_cmdText_3"
        Me._cmdText_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmdText_3.Size = New System.Drawing.Size(160, 20)
        Me._cmdText_3.TabIndex = 5
        Me._cmdText_3.Text = "-"
        '
        '_cmdText_2
        '
        Me._cmdText_2.BackColor = System.Drawing.SystemColors.Control
        Me._cmdText_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmdText_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdText.SetIndex(Me._cmdText_2, CType(2, Short))
        Me._cmdText_2.Location = New System.Drawing.Point(80, 24)
        Me._cmdText_2.Name = "_cmdText_2"
        Me._cmdText_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmdText_2.Size = New System.Drawing.Size(80, 20)
        Me._cmdText_2.TabIndex = 4
        Me._cmdText_2.Text = "-"
        '
        '_cmdText_1
        '
        Me._cmdText_1.BackColor = System.Drawing.SystemColors.Control
        Me._cmdText_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmdText_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdText.SetIndex(Me._cmdText_1, CType(1, Short))
        Me._cmdText_1.Location = New System.Drawing.Point(8, 24)
        Me._cmdText_1.Name = "_cmdText_1"
        Me._cmdText_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmdText_1.Size = New System.Drawing.Size(80, 20)
        Me._cmdText_1.TabIndex = 3
        Me._cmdText_1.Text = "-"
        '
        '_cmdText_0
        '
        Me._cmdText_0.BackColor = System.Drawing.SystemColors.Control
        Me._cmdText_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmdText_0.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._cmdText_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdText.SetIndex(Me._cmdText_0, CType(0, Short))
        Me._cmdText_0.Location = New System.Drawing.Point(4, 8)
        Me._cmdText_0.Name = "_cmdText_0"
        Me._cmdText_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmdText_0.Size = New System.Drawing.Size(160, 20)
        Me._cmdText_0.TabIndex = 2
        Me._cmdText_0.Text = "-"
        '
        'cmbUsers
        '
        Me.cmbUsers.BackColor = System.Drawing.SystemColors.Window
        Me.cmbUsers.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbUsers.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbUsers.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbUsers.Location = New System.Drawing.Point(3, 5)
        Me.cmbUsers.Name = "cmbUsers"
        Me.cmbUsers.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbUsers.Size = New System.Drawing.Size(133, 20)
        Me.cmbUsers.TabIndex = 0
        '
        'lblLenTest
        '
        Me.lblLenTest.AutoSize = True
        Me.lblLenTest.BackColor = System.Drawing.SystemColors.Control
        Me.lblLenTest.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblLenTest.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblLenTest.Location = New System.Drawing.Point(0, 0)
        Me.lblLenTest.Name = "lblLenTest"
        Me.lblLenTest.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblLenTest.Size = New System.Drawing.Size(0, 15)
        Me.lblLenTest.TabIndex = 40
        Me.lblLenTest.Visible = False
        '
        '_lineUp_0
        '
        Me._lineUp_0.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lineUp.SetIndex(Me._lineUp_0, CType(0, Short))
        Me._lineUp_0.Location = New System.Drawing.Point(536, 72)
        Me._lineUp_0.Name = "_lineUp_0"
        Me._lineUp_0.Size = New System.Drawing.Size(96, 1)
        Me._lineUp_0.TabIndex = 41
        Me._lineUp_0.Visible = False
        '
        '_lineUp_1
        '
        Me._lineUp_1.BackColor = System.Drawing.Color.White
        Me.lineUp.SetIndex(Me._lineUp_1, CType(1, Short))
        Me._lineUp_1.Location = New System.Drawing.Point(40, 40)
        Me._lineUp_1.Name = "_lineUp_1"
        Me._lineUp_1.Size = New System.Drawing.Size(96, 1)
        Me._lineUp_1.TabIndex = 42
        '
        'lblAuto
        '
        Me.lblAuto.BackColor = System.Drawing.Color.Green
        Me.lblAuto.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblAuto.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblAuto.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblAuto.Location = New System.Drawing.Point(544, 24)
        Me.lblAuto.Name = "lblAuto"
        Me.lblAuto.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblAuto.Size = New System.Drawing.Size(34, 14)
        Me.lblAuto.TabIndex = 37
        Me.lblAuto.Text = "Auto"
        Me.lblAuto.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_cmdText_35
        '
        Me._cmdText_35.BackColor = System.Drawing.SystemColors.Control
        Me._cmdText_35.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmdText_35.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdText.SetIndex(Me._cmdText_35, CType(35, Short))
        Me._cmdText_35.Location = New System.Drawing.Point(8, 128)
        Me._cmdText_35.Name = "_cmdText_35"
        Me._cmdText_35.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmdText_35.Size = New System.Drawing.Size(160, 20)
        Me._cmdText_35.TabIndex = 45
        Me._cmdText_35.Text = "-"
        '
        '_cmdText_36
        '
        Me._cmdText_36.BackColor = System.Drawing.SystemColors.Control
        Me._cmdText_36.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmdText_36.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdText.SetIndex(Me._cmdText_36, CType(36, Short))
        Me._cmdText_36.Location = New System.Drawing.Point(8, 152)
        Me._cmdText_36.Name = "_cmdText_36"
        Me._cmdText_36.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmdText_36.Size = New System.Drawing.Size(160, 20)
        Me._cmdText_36.TabIndex = 46
        Me._cmdText_36.Text = "-"
        '
        '_cmdText_37
        '
        Me._cmdText_37.BackColor = System.Drawing.SystemColors.Control
        Me._cmdText_37.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmdText_37.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdText.SetIndex(Me._cmdText_37, CType(37, Short))
        Me._cmdText_37.Location = New System.Drawing.Point(8, 176)
        Me._cmdText_37.Name = "_cmdText_37"
        Me._cmdText_37.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmdText_37.Size = New System.Drawing.Size(160, 20)
        Me._cmdText_37.TabIndex = 47
        Me._cmdText_37.Text = "-"
        '
        '_cmdText_38
        '
        Me._cmdText_38.BackColor = System.Drawing.SystemColors.Control
        Me._cmdText_38.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmdText_38.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdText.SetIndex(Me._cmdText_38, CType(38, Short))
        Me._cmdText_38.Location = New System.Drawing.Point(8, 200)
        Me._cmdText_38.Name = "_cmdText_38"
        Me._cmdText_38.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmdText_38.Size = New System.Drawing.Size(160, 20)
        Me._cmdText_38.TabIndex = 48
        Me._cmdText_38.Text = "-"
        '
        '_cmdText_39
        '
        Me._cmdText_39.BackColor = System.Drawing.SystemColors.Control
        Me._cmdText_39.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmdText_39.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdText.SetIndex(Me._cmdText_39, CType(39, Short))
        Me._cmdText_39.Location = New System.Drawing.Point(8, 224)
        Me._cmdText_39.Name = "_cmdText_39"
        Me._cmdText_39.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmdText_39.Size = New System.Drawing.Size(160, 20)
        Me._cmdText_39.TabIndex = 49
        Me._cmdText_39.Text = "-"
        '
        '_cmdText_40
        '
        Me._cmdText_40.BackColor = System.Drawing.SystemColors.Control
        Me._cmdText_40.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmdText_40.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdText.SetIndex(Me._cmdText_40, CType(40, Short))
        Me._cmdText_40.Location = New System.Drawing.Point(8, 376)
        Me._cmdText_40.Name = "_cmdText_40"
        Me._cmdText_40.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmdText_40.Size = New System.Drawing.Size(160, 20)
        Me._cmdText_40.TabIndex = 59
        Me._cmdText_40.Text = "-"
        '
        '_cmdText_41
        '
        Me._cmdText_41.BackColor = System.Drawing.SystemColors.Control
        Me._cmdText_41.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmdText_41.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdText.SetIndex(Me._cmdText_41, CType(41, Short))
        Me._cmdText_41.Location = New System.Drawing.Point(8, 240)
        Me._cmdText_41.Name = "_cmdText_41"
        Me._cmdText_41.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmdText_41.Size = New System.Drawing.Size(160, 20)
        Me._cmdText_41.TabIndex = 50
        Me._cmdText_41.Text = "-"
        '
        '_cmdText_42
        '
        Me._cmdText_42.BackColor = System.Drawing.SystemColors.Control
        Me._cmdText_42.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmdText_42.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdText.SetIndex(Me._cmdText_42, CType(42, Short))
        Me._cmdText_42.Location = New System.Drawing.Point(8, 256)
        Me._cmdText_42.Name = "_cmdText_42"
        Me._cmdText_42.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmdText_42.Size = New System.Drawing.Size(160, 20)
        Me._cmdText_42.TabIndex = 51
        Me._cmdText_42.Text = "-"
        '
        '_cmdText_43
        '
        Me._cmdText_43.BackColor = System.Drawing.SystemColors.Control
        Me._cmdText_43.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmdText_43.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdText.SetIndex(Me._cmdText_43, CType(43, Short))
        Me._cmdText_43.Location = New System.Drawing.Point(8, 272)
        Me._cmdText_43.Name = "_cmdText_43"
        Me._cmdText_43.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmdText_43.Size = New System.Drawing.Size(160, 20)
        Me._cmdText_43.TabIndex = 52
        Me._cmdText_43.Text = "-"
        '
        '_cmdText_44
        '
        Me._cmdText_44.BackColor = System.Drawing.SystemColors.Control
        Me._cmdText_44.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmdText_44.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdText.SetIndex(Me._cmdText_44, CType(44, Short))
        Me._cmdText_44.Location = New System.Drawing.Point(8, 272)
        Me._cmdText_44.Name = "_cmdText_44"
        Me._cmdText_44.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmdText_44.Size = New System.Drawing.Size(160, 20)
        Me._cmdText_44.TabIndex = 53
        Me._cmdText_44.Text = "-"
        '
        '_cmdText_45
        '
        Me._cmdText_45.BackColor = System.Drawing.SystemColors.Control
        Me._cmdText_45.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmdText_45.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdText.SetIndex(Me._cmdText_45, CType(45, Short))
        Me._cmdText_45.Location = New System.Drawing.Point(3, 280)
        Me._cmdText_45.Name = "_cmdText_45"
        Me._cmdText_45.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmdText_45.Size = New System.Drawing.Size(160, 20)
        Me._cmdText_45.TabIndex = 54
        Me._cmdText_45.Text = "-"
        '
        '_cmdText_46
        '
        Me._cmdText_46.BackColor = System.Drawing.SystemColors.Control
        Me._cmdText_46.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmdText_46.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdText.SetIndex(Me._cmdText_46, CType(46, Short))
        Me._cmdText_46.Location = New System.Drawing.Point(3, 296)
        Me._cmdText_46.Name = "_cmdText_46"
        Me._cmdText_46.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmdText_46.Size = New System.Drawing.Size(160, 20)
        Me._cmdText_46.TabIndex = 55
        Me._cmdText_46.Text = "-"
        '
        '_cmdText_47
        '
        Me._cmdText_47.BackColor = System.Drawing.SystemColors.Control
        Me._cmdText_47.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmdText_47.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdText.SetIndex(Me._cmdText_47, CType(47, Short))
        Me._cmdText_47.Location = New System.Drawing.Point(3, 312)
        Me._cmdText_47.Name = "_cmdText_47"
        Me._cmdText_47.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmdText_47.Size = New System.Drawing.Size(160, 20)
        Me._cmdText_47.TabIndex = 56
        Me._cmdText_47.Text = "-"
        '
        '_cmdText_48
        '
        Me._cmdText_48.BackColor = System.Drawing.SystemColors.Control
        Me._cmdText_48.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmdText_48.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdText.SetIndex(Me._cmdText_48, CType(48, Short))
        Me._cmdText_48.Location = New System.Drawing.Point(3, 336)
        Me._cmdText_48.Name = "_cmdText_48"
        Me._cmdText_48.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmdText_48.Size = New System.Drawing.Size(160, 20)
        Me._cmdText_48.TabIndex = 57
        Me._cmdText_48.Text = "-"
        '
        '_cmdText_49
        '
        Me._cmdText_49.BackColor = System.Drawing.SystemColors.Control
        Me._cmdText_49.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmdText_49.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdText.SetIndex(Me._cmdText_49, CType(49, Short))
        Me._cmdText_49.Location = New System.Drawing.Point(3, 352)
        Me._cmdText_49.Name = "_cmdText_49"
        Me._cmdText_49.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmdText_49.Size = New System.Drawing.Size(160, 20)
        Me._cmdText_49.TabIndex = 58
        Me._cmdText_49.Text = "-"
        '
        '_cmdText_57
        '
        Me._cmdText_57.BackColor = System.Drawing.SystemColors.Control
        Me._cmdText_57.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmdText_57.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdText.SetIndex(Me._cmdText_57, CType(57, Short))
        Me._cmdText_57.Location = New System.Drawing.Point(5, 552)
        Me._cmdText_57.Name = "_cmdText_57"
        Me._cmdText_57.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmdText_57.Size = New System.Drawing.Size(160, 20)
        Me._cmdText_57.TabIndex = 68
        Me._cmdText_57.Text = "-"
        '
        '_cmdText_58
        '
        Me._cmdText_58.BackColor = System.Drawing.SystemColors.Control
        Me._cmdText_58.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmdText_58.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdText.SetIndex(Me._cmdText_58, CType(58, Short))
        Me._cmdText_58.Location = New System.Drawing.Point(5, 576)
        Me._cmdText_58.Name = "_cmdText_58"
        Me._cmdText_58.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmdText_58.Size = New System.Drawing.Size(160, 20)
        Me._cmdText_58.TabIndex = 69
        Me._cmdText_58.Text = "-"
        '
        '_cmdText_56
        '
        Me._cmdText_56.BackColor = System.Drawing.SystemColors.Control
        Me._cmdText_56.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmdText_56.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdText.SetIndex(Me._cmdText_56, CType(56, Short))
        Me._cmdText_56.Location = New System.Drawing.Point(5, 528)
        Me._cmdText_56.Name = "_cmdText_56"
        Me._cmdText_56.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmdText_56.Size = New System.Drawing.Size(160, 20)
        Me._cmdText_56.TabIndex = 67
        Me._cmdText_56.Text = "-"
        '
        '_cmdText_55
        '
        Me._cmdText_55.BackColor = System.Drawing.SystemColors.Control
        Me._cmdText_55.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmdText_55.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdText.SetIndex(Me._cmdText_55, CType(55, Short))
        Me._cmdText_55.Location = New System.Drawing.Point(5, 504)
        Me._cmdText_55.Name = "_cmdText_55"
        Me._cmdText_55.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmdText_55.Size = New System.Drawing.Size(160, 20)
        Me._cmdText_55.TabIndex = 66
        Me._cmdText_55.Text = "-"
        '
        '_cmdText_54
        '
        Me._cmdText_54.BackColor = System.Drawing.SystemColors.Control
        Me._cmdText_54.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmdText_54.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdText.SetIndex(Me._cmdText_54, CType(54, Short))
        Me._cmdText_54.Location = New System.Drawing.Point(5, 480)
        Me._cmdText_54.Name = "_cmdText_54"
        Me._cmdText_54.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmdText_54.Size = New System.Drawing.Size(160, 20)
        Me._cmdText_54.TabIndex = 65
        Me._cmdText_54.Text = "-"
        '
        '_cmdText_53
        '
        Me._cmdText_53.BackColor = System.Drawing.SystemColors.Control
        Me._cmdText_53.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmdText_53.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdText.SetIndex(Me._cmdText_53, CType(53, Short))
        Me._cmdText_53.Location = New System.Drawing.Point(5, 456)
        Me._cmdText_53.Name = "_cmdText_53"
        Me._cmdText_53.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmdText_53.Size = New System.Drawing.Size(160, 20)
        Me._cmdText_53.TabIndex = 64
        Me._cmdText_53.Text = "-"
        '
        '_cmdText_52
        '
        Me._cmdText_52.BackColor = System.Drawing.SystemColors.Control
        Me._cmdText_52.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmdText_52.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdText.SetIndex(Me._cmdText_52, CType(52, Short))
        Me._cmdText_52.Location = New System.Drawing.Point(5, 432)
        Me._cmdText_52.Name = "_cmdText_52"
        Me._cmdText_52.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmdText_52.Size = New System.Drawing.Size(160, 20)
        Me._cmdText_52.TabIndex = 63
        Me._cmdText_52.Text = "-"
        '
        '_cmdText_51
        '
        Me._cmdText_51.BackColor = System.Drawing.SystemColors.Control
        Me._cmdText_51.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmdText_51.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdText.SetIndex(Me._cmdText_51, CType(51, Short))
        Me._cmdText_51.Location = New System.Drawing.Point(5, 408)
        Me._cmdText_51.Name = "_cmdText_51"
        Me._cmdText_51.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmdText_51.Size = New System.Drawing.Size(160, 20)
        Me._cmdText_51.TabIndex = 62
        Me._cmdText_51.Text = "-"
        '
        '_cmdText_50
        '
        Me._cmdText_50.BackColor = System.Drawing.SystemColors.Control
        Me._cmdText_50.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmdText_50.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdText.SetIndex(Me._cmdText_50, CType(50, Short))
        Me._cmdText_50.Location = New System.Drawing.Point(5, 384)
        Me._cmdText_50.Name = "_cmdText_50"
        Me._cmdText_50.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmdText_50.Size = New System.Drawing.Size(160, 20)
        Me._cmdText_50.TabIndex = 61
        Me._cmdText_50.Text = "-"
        '
        '_cmdText_59
        '
        Me._cmdText_59.BackColor = System.Drawing.SystemColors.Control
        Me._cmdText_59.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmdText_59.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdText.SetIndex(Me._cmdText_59, CType(59, Short))
        Me._cmdText_59.Location = New System.Drawing.Point(1, 360)
        Me._cmdText_59.Name = "_cmdText_59"
        Me._cmdText_59.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmdText_59.Size = New System.Drawing.Size(160, 20)
        Me._cmdText_59.TabIndex = 60
        Me._cmdText_59.Text = "-"
        '
        'MainMenu1
        '
        Me.MainMenu1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem2, Me.MenuItem1})
        '
        'MenuItem2
        '
        Me.MenuItem2.Index = 0
        Me.MenuItem2.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuFileOpenIE, Me.MenuItem7, Me.mnuAutoInputMode, Me.mnuClipBoard, Me.mnuTopMost, Me.MenuItem9, Me.MenuItem4, Me.MenuItem5, Me.MenuItem3})
        Me.MenuItem2.Text = "ﾌｧｲﾙ(&F)"
        '
        'mnuFileOpenIE
        '
        Me.mnuFileOpenIE.Index = 0
        Me.mnuFileOpenIE.Text = "&Internet Explorerを開く"
        '
        'MenuItem7
        '
        Me.MenuItem7.Index = 1
        Me.MenuItem7.Text = "-"
        '
        'mnuAutoInputMode
        '
        Me.mnuAutoInputMode.Index = 2
        Me.mnuAutoInputMode.Text = "ページを開いたときに自動入力"
        '
        'mnuClipBoard
        '
        Me.mnuClipBoard.Index = 3
        Me.mnuClipBoard.Text = "クリップボード表示(&C)"
        '
        'mnuTopMost
        '
        Me.mnuTopMost.Index = 4
        Me.mnuTopMost.Text = "最前面に配置(&T)"
        '
        'MenuItem9
        '
        Me.MenuItem9.Index = 5
        Me.MenuItem9.Text = "-"
        '
        'MenuItem4
        '
        Me.MenuItem4.Index = 6
        Me.MenuItem4.Text = "名前、住所などの設定(&S)"
        '
        'MenuItem5
        '
        Me.MenuItem5.Index = 7
        Me.MenuItem5.Text = "-"
        '
        'MenuItem3
        '
        Me.MenuItem3.Index = 8
        Me.MenuItem3.Text = "終了(&E)"
        '
        'MenuItem1
        '
        Me.MenuItem1.Index = 1
        Me.MenuItem1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuHelp, Me.MenuItem10, Me.MenuItem8})
        Me.MenuItem1.Text = "ﾍﾙﾌﾟ(&H)"
        '
        'mnuHelp
        '
        Me.mnuHelp.Index = 0
        Me.mnuHelp.Text = "ヘルプ(&H)"
        '
        'MenuItem10
        '
        Me.MenuItem10.Index = 1
        Me.MenuItem10.Text = "-"
        '
        'MenuItem8
        '
        Me.MenuItem8.Index = 2
        Me.MenuItem8.Text = "バージョン情報(&A)"
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Location = New System.Drawing.Point(1, 32)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(175, 652)
        Me.TabControl1.TabIndex = 50
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.cmdTextPassword)
        Me.TabPage1.Controls.Add(Me.cmdTextID)
        Me.TabPage1.Controls.Add(Me._cmdText_26m)
        Me.TabPage1.Controls.Add(Me._cmdText_25m)
        Me.TabPage1.Controls.Add(Me._cmdText_24m)
        Me.TabPage1.Controls.Add(Me._cmdText_23m)
        Me.TabPage1.Controls.Add(Me._cmdText_29m)
        Me.TabPage1.Controls.Add(Me._cmdText_28m)
        Me.TabPage1.Controls.Add(Me._cmdText_27m)
        Me.TabPage1.Controls.Add(Me._cmdText_22a)
        Me.TabPage1.Controls.Add(Me._cmdText_5)
        Me.TabPage1.Controls.Add(Me._cmdText_1)
        Me.TabPage1.Controls.Add(Me._cmdText_0)
        Me.TabPage1.Controls.Add(Me._cmdText_29)
        Me.TabPage1.Controls.Add(Me._cmdText_18)
        Me.TabPage1.Controls.Add(Me._cmdText_28)
        Me.TabPage1.Controls.Add(Me._cmdText_27)
        Me.TabPage1.Controls.Add(Me._cmdText_26)
        Me.TabPage1.Controls.Add(Me._cmdText_25)
        Me.TabPage1.Controls.Add(Me._cmdText_24)
        Me.TabPage1.Controls.Add(Me._cmdText_23)
        Me.TabPage1.Controls.Add(Me._cmdText_22)
        Me.TabPage1.Controls.Add(Me._cmdText_21)
        Me.TabPage1.Controls.Add(Me._cmdText_20)
        Me.TabPage1.Controls.Add(Me._cmdText_19)
        Me.TabPage1.Controls.Add(Me._cmdText_15)
        Me.TabPage1.Controls.Add(Me._cmdText_17)
        Me.TabPage1.Controls.Add(Me._cmdText_16)
        Me.TabPage1.Controls.Add(Me._cmdText_13)
        Me.TabPage1.Controls.Add(Me._cmdText_12)
        Me.TabPage1.Controls.Add(Me._cmdText_14)
        Me.TabPage1.Controls.Add(Me._cmdText_11)
        Me.TabPage1.Controls.Add(Me._cmdText_10)
        Me.TabPage1.Controls.Add(Me._cmdText_9)
        Me.TabPage1.Controls.Add(Me._cmdText_8)
        Me.TabPage1.Controls.Add(Me._cmdText_7)
        Me.TabPage1.Controls.Add(Me._cmdText_6)
        Me.TabPage1.Controls.Add(Me._cmdText_4)
        Me.TabPage1.Controls.Add(Me._cmdText_3)
        Me.TabPage1.Controls.Add(Me._cmdText_2)
        Me.TabPage1.Controls.Add(Me._lineUp_1)
        Me.TabPage1.Location = New System.Drawing.Point(4, 21)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Size = New System.Drawing.Size(167, 627)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "ユーザ情報"
        '
        'cmdTextPassword
        '
        Me.cmdTextPassword.Location = New System.Drawing.Point(8, 590)
        Me.cmdTextPassword.Name = "cmdTextPassword"
        Me.cmdTextPassword.Size = New System.Drawing.Size(160, 20)
        Me.cmdTextPassword.TabIndex = 41
        Me.cmdTextPassword.Text = "-"
        '
        'cmdTextID
        '
        Me.cmdTextID.Location = New System.Drawing.Point(8, 570)
        Me.cmdTextID.Name = "cmdTextID"
        Me.cmdTextID.Size = New System.Drawing.Size(160, 20)
        Me.cmdTextID.TabIndex = 40
        Me.cmdTextID.Text = "-"
        '
        '_cmdText_26m
        '
        Me._cmdText_26m.BackColor = System.Drawing.SystemColors.Control
        Me._cmdText_26m.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmdText_26m.ForeColor = System.Drawing.SystemColors.ControlText
        Me._cmdText_26m.Location = New System.Drawing.Point(112, 488)
        Me._cmdText_26m.Name = "_cmdText_26m"
        Me._cmdText_26m.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmdText_26m.Size = New System.Drawing.Size(48, 20)
        Me._cmdText_26m.TabIndex = 36
        Me._cmdText_26m.Text = "-"
        '
        '_cmdText_25m
        '
        Me._cmdText_25m.BackColor = System.Drawing.SystemColors.Control
        Me._cmdText_25m.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmdText_25m.ForeColor = System.Drawing.SystemColors.ControlText
        Me._cmdText_25m.Location = New System.Drawing.Point(64, 488)
        Me._cmdText_25m.Name = "_cmdText_25m"
        Me._cmdText_25m.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmdText_25m.Size = New System.Drawing.Size(48, 20)
        Me._cmdText_25m.TabIndex = 35
        Me._cmdText_25m.Text = "-"
        '
        '_cmdText_24m
        '
        Me._cmdText_24m.BackColor = System.Drawing.SystemColors.Control
        Me._cmdText_24m.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmdText_24m.ForeColor = System.Drawing.SystemColors.ControlText
        Me._cmdText_24m.Location = New System.Drawing.Point(8, 488)
        Me._cmdText_24m.Name = "_cmdText_24m"
        Me._cmdText_24m.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmdText_24m.Size = New System.Drawing.Size(48, 20)
        Me._cmdText_24m.TabIndex = 34
        Me._cmdText_24m.Text = "-"
        '
        '_cmdText_23m
        '
        Me._cmdText_23m.BackColor = System.Drawing.SystemColors.Control
        Me._cmdText_23m.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmdText_23m.ForeColor = System.Drawing.SystemColors.ControlText
        Me._cmdText_23m.Location = New System.Drawing.Point(8, 472)
        Me._cmdText_23m.Name = "_cmdText_23m"
        Me._cmdText_23m.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmdText_23m.Size = New System.Drawing.Size(160, 20)
        Me._cmdText_23m.TabIndex = 33
        Me._cmdText_23m.Text = "Tel"
        '
        '_cmdText_29m
        '
        Me._cmdText_29m.BackColor = System.Drawing.SystemColors.Control
        Me._cmdText_29m.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmdText_29m.ForeColor = System.Drawing.SystemColors.ControlText
        Me._cmdText_29m.Location = New System.Drawing.Point(8, 550)
        Me._cmdText_29m.Name = "_cmdText_29m"
        Me._cmdText_29m.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmdText_29m.Size = New System.Drawing.Size(160, 20)
        Me._cmdText_29m.TabIndex = 39
        Me._cmdText_29m.Text = "-"
        '
        '_cmdText_28m
        '
        Me._cmdText_28m.BackColor = System.Drawing.SystemColors.Control
        Me._cmdText_28m.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmdText_28m.ForeColor = System.Drawing.SystemColors.ControlText
        Me._cmdText_28m.Location = New System.Drawing.Point(8, 530)
        Me._cmdText_28m.Name = "_cmdText_28m"
        Me._cmdText_28m.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmdText_28m.Size = New System.Drawing.Size(160, 20)
        Me._cmdText_28m.TabIndex = 38
        Me._cmdText_28m.Text = "-"
        '
        '_cmdText_27m
        '
        Me._cmdText_27m.BackColor = System.Drawing.SystemColors.Control
        Me._cmdText_27m.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmdText_27m.ForeColor = System.Drawing.SystemColors.ControlText
        Me._cmdText_27m.Location = New System.Drawing.Point(8, 512)
        Me._cmdText_27m.Name = "_cmdText_27m"
        Me._cmdText_27m.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmdText_27m.Size = New System.Drawing.Size(160, 20)
        Me._cmdText_27m.TabIndex = 37
        Me._cmdText_27m.Text = "-"
        '
        '_cmdText_22a
        '
        Me._cmdText_22a.BackColor = System.Drawing.SystemColors.Control
        Me._cmdText_22a.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmdText_22a.ForeColor = System.Drawing.SystemColors.ControlText
        Me._cmdText_22a.Location = New System.Drawing.Point(8, 352)
        Me._cmdText_22a.Name = "_cmdText_22a"
        Me._cmdText_22a.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmdText_22a.Size = New System.Drawing.Size(160, 20)
        Me._cmdText_22a.TabIndex = 25
        Me._cmdText_22a.Text = "-"
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me._cmdText_57)
        Me.TabPage2.Controls.Add(Me._cmdText_58)
        Me.TabPage2.Controls.Add(Me._cmdText_56)
        Me.TabPage2.Controls.Add(Me._cmdText_55)
        Me.TabPage2.Controls.Add(Me._cmdText_54)
        Me.TabPage2.Controls.Add(Me._cmdText_53)
        Me.TabPage2.Controls.Add(Me._cmdText_52)
        Me.TabPage2.Controls.Add(Me._cmdText_51)
        Me.TabPage2.Controls.Add(Me._cmdText_50)
        Me.TabPage2.Controls.Add(Me._cmdText_59)
        Me.TabPage2.Controls.Add(Me._cmdText_38)
        Me.TabPage2.Controls.Add(Me._cmdText_39)
        Me.TabPage2.Controls.Add(Me._cmdText_37)
        Me.TabPage2.Controls.Add(Me._cmdText_36)
        Me.TabPage2.Controls.Add(Me._cmdText_35)
        Me.TabPage2.Controls.Add(Me._cmdText_34)
        Me.TabPage2.Controls.Add(Me._cmdText_33)
        Me.TabPage2.Controls.Add(Me._cmdText_32)
        Me.TabPage2.Controls.Add(Me._cmdText_31)
        Me.TabPage2.Controls.Add(Me._cmdText_30)
        Me.TabPage2.Controls.Add(Me._cmdText_48)
        Me.TabPage2.Controls.Add(Me._cmdText_49)
        Me.TabPage2.Controls.Add(Me._cmdText_47)
        Me.TabPage2.Controls.Add(Me._cmdText_46)
        Me.TabPage2.Controls.Add(Me._cmdText_45)
        Me.TabPage2.Controls.Add(Me._cmdText_44)
        Me.TabPage2.Controls.Add(Me._cmdText_43)
        Me.TabPage2.Controls.Add(Me._cmdText_42)
        Me.TabPage2.Controls.Add(Me._cmdText_41)
        Me.TabPage2.Controls.Add(Me._cmdText_40)
        Me.TabPage2.Location = New System.Drawing.Point(4, 21)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Size = New System.Drawing.Size(167, 623)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "コメント"
        '
        'frmFloatMain
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(178, 687)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.cmdRec)
        Me.Controls.Add(Me.cmdInput)
        Me.Controls.Add(Me.cmdHelp)
        Me.Controls.Add(Me.cmbUsers)
        Me.Controls.Add(Me.lblLenTest)
        Me.Controls.Add(Me._lineUp_0)
        Me.Controls.Add(Me.imgHomePage)
        Me.Controls.Add(Me.imgMenu)
        Me.Controls.Add(Me.lblAuto)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(3, 21)
        Me.MaximizeBox = False
        Me.Menu = Me.MainMenu1
        Me.Name = "frmFloatMain"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text = "melvaTec"
        Me.TopMost = True
        CType(Me.cmdText, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lineUp, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
